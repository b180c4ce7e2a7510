Option Strict Off
Option Explicit On
Partial Friend Class Form1
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Routes one table to the routine that adds its constraints, as createtables' own dispatcher
	''' does in the sibling create utility; only the tables Start_it passes are listed. ctype_Renamed
	''' is C_CHECK, C_DEFAULT, C_FKEYS or C_PKEYS, passed through unchanged.
	''' </summary>
	Public Sub createconstraints(ByRef filenum As Short, ByRef ctype_Renamed As Short, ByRef tablename As String)
		Select Case filenum
			' Listed on purpose with no body, so they do not fall to the lookup tables in Case Else.
			Case 121, 6928

			Case 0
				c1_Profiles.corebio_constraints(ctype_Renamed)
			Case 4
				c1_Profiles.relation_constraints(ctype_Renamed)
			Case 5
				c1_Profiles.gifts_constraints(ctype_Renamed)
			Case 6
				c1_Profiles.jobs_constraints(ctype_Renamed)
			Case 8
				c1_Profiles.dues_constraints(ctype_Renamed)
			Case 15
				c2_prospect.rating_constraints(ctype_Renamed)
			Case 41
				c2_prospect.attachments_constraints(ctype_Renamed)
			Case 43
				c1_Profiles.serialreceipt_constraints(ctype_Renamed)
			Case 44
				c1_Profiles.serialreceipt_payment_constraints(ctype_Renamed)
			Case 118
				c5_systemtables.online_import_mapping_constraints(ctype_Renamed)
			Case 281
				c5_systemtables.userlist_constraints(ctype_Renamed)
			Case 286
				c5_systemtables.sysinfo_constraints(ctype_Renamed)
			Case 293
				c5_systemtables.user_settings_constraints(ctype_Renamed)
			Case 296
				c5_systemtables.workflow_constraints(ctype_Renamed)
			Case 298
				c5_systemtables.pepcounters_constraints(ctype_Renamed)
			Case 299
				c5_systemtables.table_options_constraints(ctype_Renamed)
			Case 400
				c5_systemtables.serialreceipt_run_constraints(ctype_Renamed)
			Case 401
				c5_systemtables.keyvalue_constraints(ctype_Renamed)
			' Any number not listed is a lookup table (8204-8208, 9969).
			Case Else
				c1_Profiles.lookuptables_constraints(ctype_Renamed, tablename, filenum)
		End Select

		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	''' <summary>
	''' Routes one table to its *_index routine. The other tables Start_it passes have no index
	''' routine and get none.
	''' </summary>
	Public Sub createindex(ByRef filenum As Short, ByRef tablename As String)
		Select Case filenum
			Case 43
				indexprofiles.serialreceipt_index()
			Case 44
				indexprofiles.serialreceipt_payment_index()
			Case 296
				indexsystables.workflow_index()
		End Select

		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	''' <summary>
	''' The new corebio indexes (corebio22, corebio25, corebio09).
	''' </summary>
	Public Sub createindex_new(ByRef filenum As Short, ByRef tablename As String)
		Select Case filenum
			Case 0
				indexProfiles_new.corebio_index_new()
		End Select
	End Sub

	''' <summary>
	''' SQL Server twin of view_oracle_new: refreshes every viewlist view of the table, so views
	''' built on it see the changed columns. Tables numbered 90 and above have none.
	''' </summary>
	Sub view_sqlserver(ByRef tablename As String, ByRef num As Short)
		Dim vnum As String

		If num >= 90 Then Exit Sub

		vnum = num.ToString("00")
		Form1.DefInstance.lblStatus.Text = "Refresh Views for table " & Trim(tablename)
		Form1.DefInstance.Refresh()
		PrintLine(createtables1.fnum2, "Refresh Views for table " & Trim(tablename))

		' Views are walked in name order by taking MIN(name) greater than the previous name; the
		' table number is the statement's one parameter.
		cmd = "declare @viewname varchar(128), @tnum varchar(2)" & vbLf
		cmd = cmd & "select @tnum = ?" & vbLf
		cmd = cmd & "select @viewname = MIN(name) from sysobjects, viewlist" & vbLf
		cmd = cmd & " where type = 'V' and rtrim(name) = rtrim(vlist_name)" & vbLf
		cmd = cmd & "   and vlist_tnum = @tnum" & vbLf
		cmd = cmd & "while isnull(@viewname,' ') > ' '" & vbLf
		cmd = cmd & "begin" & vbLf
		cmd = cmd & "  exec sp_refreshview @viewname" & vbLf
		cmd = cmd & "  select @viewname = MIN(name) from sysobjects, viewlist" & vbLf
		cmd = cmd & "   where type = 'V' and rtrim(name) = rtrim(vlist_name)" & vbLf
		cmd = cmd & "     and vlist_tnum = @tnum and name > @viewname" & vbLf
		cmd = cmd & "end"

		System.Windows.Forms.Application.DoEvents()
		retcode = SQLBindParameter(ghstmt, 1, vnum)
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) <> SQL_SUCCESS Then
			PrintLine(createtables1.fnum2, "**ERROR - Views for table " & Trim(tablename) & " not refreshed.")
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		retcode = SQLFreeStmt(ghstmt, SQL_USE_OPT.SQL_RESET_PARAMS)

	End Sub
End Class
