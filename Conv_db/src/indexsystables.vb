' Creates secondary indexes on a fixed set of tables through the ODBC API. Each table has one
' public routine that builds every CREATE INDEX statement in the shared cmd string, appends
' str_tablespindex, and runs it with SQLExecDirect on the statement handle ghstmt of connection
' ghdbc. A result of -1 (SQL_ERROR) passes both handles to DescribeError. Most routines still
' attempt every statement and close ghstmt with SQLFreeStmt after each one, but fieldlst_index,
' advisories_index, account_services_log_index and merchant_account_index stop at the first
' failure. The handles must be allocated and connected before any routine runs.
' express_reports_index can send a USE statement that changes the connection's current database,
' which also affects every routine called after it.
Option Strict Off
Option Explicit On
''' <summary>
''' None of the routines takes parameters or returns a value. The SQL text fixes which table and
''' columns are indexed, and failures are reported by calling DescribeError rather than through a
''' result.
''' </summary>
Module indexsystables
	''' <summary>
	''' Creates three single-column indexes on prototype_name, named prototype_name01 to
	''' prototype_name03. Each statement is attempted whether or not the previous one failed,
	''' because the failure branch only reports the error and then falls through to the close and
	''' the next CREATE.
	''' </summary>
	Public Sub prototype_name_index()
		
		' str_tablespindex is appended straight after the closing parenthesis, so any clause it
		' holds must be valid SQL at that position. It is also counted in the length passed on the
		' next line.
		cmd = "create index prototype_name01 on prototype_name (protouserid)" & str_tablespindex
		' The length argument is the character count of cmd including the suffix, not a
		' null-terminated marker. Only -1, the ODBC SQL_ERROR code, counts as failure;
		' SQL_SUCCESS_WITH_INFO (1) or any other value is treated as success.
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			' DescribeError is called before SQLFreeStmt because every ODBC call on a handle
			' clears that handle's earlier diagnostic records. Closing first would discard any
			' details of the failed CREATE that DescribeError could read.
			Call DescribeError(ghdbc, ghstmt)
		End If
		' Option 0 is SQL_CLOSE. It closes any open cursor and discards pending results but keeps
		' ghstmt allocated, so the same handle can run the next CREATE. retcode receives the close
		' result and is not checked.
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		' If an index named prototype_name02 already exists, the server rejects this statement.
		' The error is reported and the routine still moves on to prototype_name03.
		cmd = "create index prototype_name02 on prototype_name (protolnkfil)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index prototype_name03 on prototype_name (protolnkkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	Public Sub systemplate_Index()
	End Sub
	Public Sub export_tables_index()
	End Sub
	Public Sub memory_definitions_index()
	End Sub
	Public Sub report_options_index()
	End Sub
	Public Sub report_parameters_index()
	End Sub
	Public Sub report_agent_index()
	End Sub
	Public Sub report_servers_index()
	End Sub
	Public Sub report_criteria_index()
	End Sub
	Public Sub report_printers_index()
	End Sub
	Public Sub report_descripts_index()
	End Sub
	Public Sub autoid_index()
	End Sub
	''' <summary>
	''' Creates fieldlst02 and fieldlst03 as a nested chain. The second CREATE runs only if the
	''' first did not return -1, and SQLFreeStmt runs only on the success branch. After a failure
	''' the routine returns right after DescribeError.
	''' </summary>
	Public Sub fieldlst_index()
		
		' The leading and doubled spaces are part of cmd and are counted by Len(cmd). This base
		' text is 52 characters, so the length passed is 52 plus the length of str_tablespindex.
		' The server reads the extra whitespace as ordinary separators.
		cmd = "  CREATE  INDEX fieldlst02 ON fieldlst(column_alias)"
		cmd = cmd & str_tablespindex
		' Unlike the routines that test SQLExecDirect inline, this one stores the result in
		' retcode, and the If below reads it.
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			' This is a composite index keyed on table_name, then column_name. It serves lookups
			' on table_name alone or on both columns together.
			cmd = "  create index fieldlst03 on fieldlst (table_name,column_name)"
			cmd = cmd & str_tablespindex
			retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
			If retcode = -1 Then
				Call DescribeError(ghdbc, ghstmt)
			Else
				' Reached only when both CREATE statements returned something other than -1.
				retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			End If
		End If
		
	End Sub
	Public Sub filters_index()
	End Sub
	''' <summary>
	''' Creates adv01 to adv04 on advisories as a four-level nested chain. Each level closes ghstmt
	''' and issues the next CREATE only when the previous one did not return -1, so the first
	''' failure ends the routine. For example, if adv02 fails, adv03 and adv04 are never attempted.
	''' </summary>
	Public Sub advisories_index()
		
		' adv01 is composite, keyed on advdkey, then advfile. It serves lookups by advdkey alone
		' or by both columns together.
		cmd = "create index adv01 on advisories (advdkey,advfile)"
		cmd = cmd & str_tablespindex
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			' Len(cmd) includes the suffix. The base text "create index adv02 on advisories
			' (advstat)" is 42 characters, so the length sent is 42 plus the length of
			' str_tablespindex.
			cmd = "create index adv02 on advisories (advstat)"
			cmd = cmd & str_tablespindex
			retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
			If retcode = -1 Then
				Call DescribeError(ghdbc, ghstmt)
			Else
				retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
				' Third level, reached only after adv01 and adv02 both returned something other
				' than -1.
				cmd = "create index adv03 on advisories (advtime)"
				cmd = cmd & str_tablespindex
				retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
				If retcode = -1 Then
					Call DescribeError(ghdbc, ghstmt)
				Else
					retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
					' Last statement of the chain. It is attempted only when adv01, adv02 and
					' adv03 all passed the -1 check.
					cmd = "create index adv04 on advisories (advuser)"
					cmd = cmd & str_tablespindex
					retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
					If retcode = -1 Then
						Call DescribeError(ghdbc, ghstmt)
					Else
						retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
					End If
				End If
			End If
		End If
		
	End Sub
	''' <summary>
	''' Creates the single composite index log01 on account_services_log, keyed on log_lnkkey, then
	''' log_lnkfil. The statement is closed only when the CREATE did not return -1.
	''' </summary>
	Public Sub account_services_log_index()
		
		cmd = "create index log01 on account_services_log (log_lnkkey,log_lnkfil)"
		cmd = cmd & str_tablespindex
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		End If
		
	End Sub
	''' <summary>
	''' Creates mer01 on merchant_account (merid) with the same single-statement shape as
	''' account_services_log_index: the result goes to retcode, and SQLFreeStmt runs only on the
	''' success branch.
	''' </summary>
	Public Sub merchant_account_index()
		
		' The base text "create index mer01 on merchant_account (merid)" is 46 characters, so
		' Len(cmd) passes 46 plus the length of the appended suffix.
		cmd = "create index mer01 on merchant_account (merid)"
		cmd = cmd & str_tablespindex
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		End If
		
	End Sub
	''' <summary>
	''' Creates jobs_pending01 to jobs_pending03 on jobsid, jobsupkey and jobsadesrc. Most of the
	''' other pending routines repeat this id, upkey and adesrc pattern with their own column
	''' prefix. All three CREATEs are attempted regardless of earlier failures.
	''' </summary>
	Public Sub jobs_pending_index()
		
		
		' Index names are the table name plus a two-digit sequence. A name already present in the
		' database makes the CREATE fail, so rerunning this routine reports one error per existing
		' index and creates nothing new.
		cmd = "create index jobs_pending01 on jobs_pending (jobsid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		' jobsid is indexed again on audit_jobs by audit_jobs_index, under the name audit_jobs02.
		cmd = "create index jobs_pending02 on jobs_pending (jobsupkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index jobs_pending03 on jobs_pending (jobsadesrc)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
	End Sub
	''' <summary>
	''' Creates address_pending01 to address_pending03 on addrid, addrupkey and addradesrc. Each
	''' statement is independent, so a failure on address_pending01 still leaves 02 and 03 to be
	''' attempted.
	''' </summary>
	Public Sub address_pending_index()
		
		cmd = "create index address_pending01 on address_pending (addrid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		' The close on the previous line runs even after a failure, so this CREATE always starts
		' on a freshly closed ghstmt.
		cmd = "create index address_pending02 on address_pending (addrupkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index address_pending03 on address_pending (addradesrc)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
	End Sub
	''' <summary>
	''' Creates express_reports01 on express_reports, first switching the connection's database when
	''' a form option is checked. The USE step and the CREATE are independent, so a failed USE is
	''' reported and the CREATE is still sent against whatever database is then current.
	''' </summary>
	Public Sub express_reports_index()
		
		' Reads the Checked state of element 3 of the Option1 control array on Form1.DefInstance.
		' When it is unchecked, no USE is sent and the index goes into the connection's current
		' database.
		If Form1.DefInstance.Option1(3).Checked = True Then
			' USE changes the current database of the whole connection ghdbc, not just this
			' statement. Every later statement on that connection, including those of routines
			' called afterwards, runs in millreports until another USE is sent.
			cmd = "use millreports"
			' DoEvents processes pending window messages before the statement is sent, so the form
			' stays responsive. Any handler that runs during this call must not change cmd, which
			' is already set and is read right after.
			System.Windows.Forms.Application.DoEvents()
			If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
				Call DescribeError(ghdbc, ghstmt)
			End If
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		End If
		' Composite key report_table, then report_owner. The space before the closing parenthesis
		' is ordinary whitespace that the server ignores.
		cmd = "create index express_reports01 on express_reports (report_table,report_owner )" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Creates attribute_pending01 to attribute_pending03 over attrid, attrupkey and attradesrc.
	''' Each runs its own execute, report and close cycle, so one failure affects only that index.
	''' </summary>
	Public Sub attribute_pending_index()
		
		cmd = "create index attribute_pending01 on attribute_pending (attrid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index attribute_pending02 on attribute_pending (attrupkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index attribute_pending03 on attribute_pending (attradesrc)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Creates corebio_pending01 to corebio_pending03 on coreid, coreupkey and coreadesrc. The
	''' coreid column is also indexed on audit_corebio, as audit_corebio02.
	''' </summary>
	Public Sub corebio_pending_index()
		
		cmd = "create index corebio_pending01 on corebio_pending (coreid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index corebio_pending02 on corebio_pending (coreupkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index corebio_pending03 on corebio_pending (coreadesrc)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Three indexes on name_pending: nameid, nameupkey and nameadesrc. The same nameid column name
	''' is indexed on audit_name as audit_name02.
	''' </summary>
	Public Sub name_pending_index()
		
		cmd = "create index name_pending01 on name_pending (nameid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index name_pending02 on name_pending (nameupkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index name_pending03 on name_pending (nameadesrc)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Creates phone_pending01 to phone_pending03 on phnid, phnupkey and phnadesrc. phnid is also
	''' indexed on audit_phone, as audit_phone02.
	''' </summary>
	Public Sub phone_pending_index()
		
		cmd = "create index phone_pending01 on phone_pending (phnid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index phone_pending02 on phone_pending (phnupkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index phone_pending03 on phone_pending (phnadesrc)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Creates relation_pending01 to relation_pending03 on relid, relupkey and reladesrc.
	''' audit_relation_index indexes relid on audit_relation under the name audit_relation02.
	''' </summary>
	Public Sub relation_pending_index()
		
		cmd = "create index relation_pending01 on relation_pending (relid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index relation_pending02 on relation_pending (relupkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index relation_pending03 on relation_pending (reladesrc)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Creates school_pending01 to school_pending03 on schlid, schlupkey and schladesrc. schlid
	''' appears again as audit_school02 on audit_school.
	''' </summary>
	Public Sub school_pending_index()
		
		cmd = "create index school_pending01 on school_pending (schlid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index school_pending02 on school_pending (schlupkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index school_pending03 on school_pending (schladesrc)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
	End Sub
	''' <summary>
	''' Creates comments_pending01 to comments_pending03 on commid, commupkey and commadesrc. commid
	''' is indexed on audit_comments as audit_comments02.
	''' </summary>
	Public Sub comments_pending_index()
		
		cmd = "create index comments_pending01 on comments_pending (commid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index comments_pending02 on comments_pending (commupkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index comments_pending03 on comments_pending (commadesrc)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Creates research_source_pending01 to research_source_pending03 on resid, resupkey and
	''' resadesrc. The matching audit table indexes resid as audit_research_source02.
	''' </summary>
	Public Sub research_source_pending_index()
		
		cmd = "create index research_source_pending01 on research_source_pending (resid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index research_source_pending02 on research_source_pending (resupkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index research_source_pending03 on research_source_pending (resadesrc)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Creates rating_pending01 to rating_pending03 on rateid, rateupkey and rateadesrc. rateid is
	''' also indexed on audit_rating, as audit_rating02.
	''' </summary>
	Public Sub rating_pending_index()
		
		cmd = "create index rating_pending01 on rating_pending (rateid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index rating_pending02 on rating_pending (rateupkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index rating_pending03 on rating_pending (rateadesrc)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Creates media_pending01 to media_pending03 on mediaid, mediaupkey and a third column whose
	''' name differs from the adesrc suffix used by its siblings.
	''' </summary>
	Public Sub media_pending_index()
		
		cmd = "create index media_pending01 on media_pending (mediaid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index media_pending02 on media_pending (mediaupkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		' The column is written mediaadesr, not mediaadesrc. The statement uses the name exactly
		' as written, so it must match the column in media_pending; renaming it to follow the
		' sibling pattern changes which column is sought.
		cmd = "create index media_pending03 on media_pending (mediaadesr)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Creates finance_pending01 to finance_pending03 on finid, finupkey and finadesrc. finid is
	''' indexed on audit_finance too, as audit_finance02.
	''' </summary>
	Public Sub finance_pending_index()
		
		cmd = "create index finance_pending01 on finance_pending (finid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index finance_pending02 on finance_pending (finupkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index finance_pending03 on finance_pending (finadesrc)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Creates demogrph_pending01 to demogrph_pending03 on demoid, demoupkey and demoadesrc. demoid
	''' recurs as audit_demogrph02 on audit_demogrph.
	''' </summary>
	Public Sub demogrph_pending_index()
		
		cmd = "create index demogrph_pending01 on demogrph_pending (demoid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index demogrph_pending02 on demogrph_pending (demoupkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index demogrph_pending03 on demogrph_pending (demoadesrc)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Creates customprospect_pending01 to customprospect_pending03 on cprsid, cprsupkey and
	''' cprsadesrc. cprsid is also indexed on audit_customprospect, as audit_customprospect02.
	''' </summary>
	Public Sub customprospect_pending_index()
		
		cmd = "create index customprospect_pending01 on customprospect_pending (cprsid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index customprospect_pending02 on customprospect_pending (cprsupkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index customprospect_pending03 on customprospect_pending (cprsadesrc)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Creates custombio_pending01 to custombio_pending03 on cbioid, cbioupkey and cbioadesrc. The
	''' matching audit table indexes cbioid as audit_custombio02.
	''' </summary>
	Public Sub custombio_pending_index()
		
		cmd = "create index custombio_pending01 on custombio_pending (cbioid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index custombio_pending02 on custombio_pending (cbioupkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index custombio_pending03 on custombio_pending (cbioadesrc)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Creates internetaddress_pending01 to internetaddress_pending03 on intid, intupkey and
	''' intadesrc. intid is indexed on audit_internetaddress as audit_internetaddress02.
	''' </summary>
	Public Sub internetaddress_pending_index()
		
		cmd = "create index internetaddress_pending01 on internetaddress_pending (intid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index internetaddress_pending02 on internetaddress_pending (intupkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index internetaddress_pending03 on internetaddress_pending (intadesrc)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Creates five indexes instead of three. Between the id and upkey indexes and the adesrc index
	''' sit two extra ones, on attevcode and attactvity. adesrc therefore takes slot 05 here, not
	''' 03.
	''' </summary>
	Public Sub attendance_pending_index()
		
		cmd = "create index attendance_pending01 on attendance_pending (attid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index attendance_pending02 on attendance_pending (attupkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		' attevcode gets its own single-column index, so lookups on it alone can use an index
		' without involving attid.
		cmd = "create index attendance_pending03 on attendance_pending (attevcode)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		' The column name is used exactly as spelled, attactvity. It must match the column in
		' attendance_pending for the CREATE to succeed.
		cmd = "create index attendance_pending04 on attendance_pending (attactvity)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		' The fifth and last index. It is still attempted if either of the two extra indexes above
		' failed.
		cmd = "create index attendance_pending05 on attendance_pending (attadesrc)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Creates registration_pending01 to registration_pending03. Slot 01 holds regevncode rather
	''' than an id column, and no id column of registration_pending is indexed here.
	''' audit_registration_index indexes regregid on the audit table instead.
	''' </summary>
	Public Sub registration_pending_index()
		
		' regevncode leads the numbering, so registration_pending01 is the index on this column,
		' not on an id.
		cmd = "create index registration_pending01 on registration_pending (regevncode)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index registration_pending02 on registration_pending (regupkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index registration_pending03 on registration_pending (regadesrc)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Creates five indexes on event_guest_pending. Besides guestid, guestupkey and guestadesr, it
	''' indexes guestevncd and guestregid in slots 03 and 04.
	''' </summary>
	Public Sub event_guest_pending_index()
		
		cmd = "create index event_guest_pending01 on event_guest_pending (guestid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index event_guest_pending02 on event_guest_pending (guestupkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index event_guest_pending03 on event_guest_pending (guestevncd)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		' guestregid gets its own index in slot 04. Each column here has a separate single-column
		' index rather than a composite.
		cmd = "create index event_guest_pending04 on event_guest_pending (guestregid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		' The fifth column is written guestadesr, shorter than the adesrc suffix of most pending
		' routines. It must match the column exactly as it exists in event_guest_pending.
		cmd = "create index event_guest_pending05 on event_guest_pending (guestadesr)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Creates event_income_pending01 to event_income_pending03 on eincevncod, eincupkey and
	''' eincadesrc. As in registration_pending_index, slot 01 holds an event-code column and no id
	''' column is indexed.
	''' </summary>
	Public Sub event_income_pending_index()
		
		cmd = "create index event_income_pending01 on event_income_pending (eincevncod)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index event_income_pending02 on event_income_pending (eincupkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index event_income_pending03 on event_income_pending (eincadesrc)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Creates guest_items_pending01 to guest_items_pending03 on gitemevncd, gitemupkey and
	''' gitemadesr. Slot 01 is again an event-code column, and the third column uses the shorter
	''' adesr ending.
	''' </summary>
	Public Sub guest_items_pending_index()
		
		cmd = "create index guest_items_pending01 on guest_items_pending (gitemevncd)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index guest_items_pending02 on guest_items_pending (gitemupkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index guest_items_pending03 on guest_items_pending (gitemadesr)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Creates donor_pending01 to donor_pending03 on donrid, donrupkey and donradesrc. donrid is
	''' indexed on audit_donor as well, as audit_donor02.
	''' </summary>
	Public Sub donor_pending_index()
		
		cmd = "create index donor_pending01 on donor_pending (donrid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index donor_pending02 on donor_pending (donrupkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index donor_pending03 on donor_pending (donradesrc)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	Public Sub creditcard_pending_index()
		
	End Sub
	Public Sub honoree_pending_index()
		
	End Sub
	''' <summary>
	''' Creates only two indexes, on ecomid and ecomadesrc. No upkey column is indexed, so the
	''' adesrc index takes slot 02 rather than 03.
	''' </summary>
	Public Sub ecommerce_pending_index()
		
		cmd = "create index ecommerce_pending01 on ecommerce_pending (ecomid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		' Attempted even if ecommerce_pending01 failed, because the failure branch only reports
		' the error.
		cmd = "create index ecommerce_pending02 on ecommerce_pending (ecomadesrc)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Creates login_audit01 on user_name and login_audit02 on IP_address as two independent
	''' single-column indexes. A failure on the first does not prevent the second.
	''' </summary>
	Public Sub login_audit_index()
		
		cmd = "create index login_audit01 on login_audit (user_name)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index login_audit02 on login_audit (IP_address)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	Public Sub workflow_index()
	End Sub
	Public Sub assignments_index()
	End Sub
	Public Sub sorts_index()
	End Sub
	Public Sub sysinfo_index()
	End Sub
	Public Sub userlist_index()
	End Sub
	Public Sub viewlist_index()
	End Sub
	Public Sub userview_index()
	End Sub
	''' <summary>
	''' Creates four single-column indexes on audit_corebio: slot 01 on the key column corekey, 02
	''' on coreid, 03 on changeuser and 04 on changedate. All the audit routines below use this
	''' four-slot layout with their own key and id columns, so in every audit table the suffix
	''' number identifies the column role.
	''' </summary>
	Public Sub audit_corebio_index()
		
		cmd = "create index audit_corebio01 on audit_corebio (corekey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_corebio02 on audit_corebio (coreid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		' changeuser and changedate get separate indexes rather than one composite, so a filter on
		' either column alone can use its own index.
		cmd = "create index audit_corebio03 on audit_corebio (changeuser)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		' The last of the four statements. A failure in any earlier slot does not stop it from
		' being attempted.
		cmd = "create index audit_corebio04 on audit_corebio (changedate)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Same four-slot layout on audit_name: namekey, nameid, changeuser, changedate. Slot 02 uses
	''' the nameid column that name_pending01 also indexes.
	''' </summary>
	Public Sub audit_name_index()
		
		cmd = "create index audit_name01 on audit_name (namekey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_name02 on audit_name (nameid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_name03 on audit_name (changeuser)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_name04 on audit_name (changedate)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Four indexes on audit_address: addrkey, addrid, changeuser and changedate. addrid is also
	''' the column of address_pending01.
	''' </summary>
	Public Sub audit_address_index()
		
		cmd = "create index audit_address01 on audit_address (addrkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_address02 on audit_address (addrid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_address03 on audit_address (changeuser)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_address04 on audit_address (changedate)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Four indexes on audit_attribute: attrkey, attrid, changeuser and changedate. attrid is
	''' shared with attribute_pending01.
	''' </summary>
	Public Sub audit_attribute_index()
		
		cmd = "create index audit_attribute01 on audit_attribute (attrkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_attribute02 on audit_attribute (attrid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_attribute03 on audit_attribute (changeuser)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_attribute04 on audit_attribute (changedate)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Four indexes on audit_relation: relkey, relid, changeuser and changedate. relid is also
	''' indexed on relation_pending.
	''' </summary>
	Public Sub audit_relation_index()
		
		cmd = "create index audit_relation01 on audit_relation (relkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_relation02 on audit_relation (relid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_relation03 on audit_relation (changeuser)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_relation04 on audit_relation (changedate)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Four indexes on audit_gifts: giftkey, giftid, changeuser and changedate. No pending-table
	''' routine in this module indexes giftid.
	''' </summary>
	Public Sub audit_gifts_index()
		
		cmd = "create index audit_gifts01 on audit_gifts (giftkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_gifts02 on audit_gifts (giftid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_gifts03 on audit_gifts (changeuser)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_gifts04 on audit_gifts (changedate)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Four indexes on audit_jobs: jobskey, jobsid, changeuser and changedate. jobsid is also
	''' jobs_pending01's column.
	''' </summary>
	Public Sub audit_jobs_index()
		
		cmd = "create index audit_jobs01 on audit_jobs (jobskey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_jobs02 on audit_jobs (jobsid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_jobs03 on audit_jobs (changeuser)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_jobs04 on audit_jobs (changedate)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Four indexes on audit_school: schlkey, schlid, changeuser and changedate. schlid matches
	''' school_pending01.
	''' </summary>
	Public Sub audit_school_index()
		
		cmd = "create index audit_school01 on audit_school (schlkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_school02 on audit_school (schlid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_school03 on audit_school (changeuser)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_school04 on audit_school (changedate)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Four indexes on audit_dues: dueskey, duesid, changeuser and changedate. No pending routine
	''' here indexes duesid.
	''' </summary>
	Public Sub audit_dues_index()
		
		cmd = "create index audit_dues01 on audit_dues (dueskey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_dues02 on audit_dues (duesid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_dues03 on audit_dues (changeuser)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_dues04 on audit_dues (changedate)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Four indexes on audit_comments: commkey, commid, changeuser and changedate. commid is shared
	''' with comments_pending01.
	''' </summary>
	Public Sub audit_comments_index()
		
		cmd = "create index audit_comments01 on audit_comments (commkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_comments02 on audit_comments (commid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_comments03 on audit_comments (changeuser)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_comments04 on audit_comments (changedate)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Four indexes on audit_donor: donrkey, donrid, changeuser and changedate. donrid is also
	''' donor_pending01's column.
	''' </summary>
	Public Sub audit_donor_index()
		
		cmd = "create index audit_donor01 on audit_donor (donrkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_donor02 on audit_donor (donrid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_donor03 on audit_donor (changeuser)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_donor04 on audit_donor (changedate)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Four indexes on audit_actions: actkey, actid, changeuser and changedate. No other routine in
	''' this module indexes actid.
	''' </summary>
	Public Sub audit_actions_index()
		
		cmd = "create index audit_actions01 on audit_actions (actkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_actions02 on audit_actions (actid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_actions03 on audit_actions (changeuser)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_actions04 on audit_actions (changedate)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Four indexes on audit_tasks: taskkey, taskid, changeuser and changedate, each attempted
	''' independently.
	''' </summary>
	Public Sub audit_tasks_index()
		
		cmd = "create index audit_tasks01 on audit_tasks (taskkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_tasks02 on audit_tasks (taskid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_tasks03 on audit_tasks (changeuser)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_tasks04 on audit_tasks (changedate)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Four indexes on audit_media: mediakey, mediaid, changeuser and changedate. mediaid is also
	''' media_pending01's column.
	''' </summary>
	Public Sub audit_media_index()
		
		cmd = "create index audit_media01 on audit_media (mediakey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_media02 on audit_media (mediaid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_media03 on audit_media (changeuser)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_media04 on audit_media (changedate)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Four indexes on audit_screener: scrnkey, scrnid, changeuser and changedate. No pending
	''' routine in this module indexes scrnid.
	''' </summary>
	Public Sub audit_screener_index()
		
		cmd = "create index audit_screener01 on audit_screener (scrnkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_screener02 on audit_screener (scrnid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_screener03 on audit_screener (changeuser)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_screener04 on audit_screener (changedate)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Four indexes on audit_rating: ratekey, rateid, changeuser and changedate. rateid matches
	''' rating_pending01.
	''' </summary>
	Public Sub audit_rating_index()
		
		cmd = "create index audit_rating01 on audit_rating (ratekey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_rating02 on audit_rating (rateid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_rating03 on audit_rating (changeuser)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_rating04 on audit_rating (changedate)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Four indexes on audit_plannedgifts: plankey, planid, changeuser and changedate.
	''' </summary>
	Public Sub audit_plannedgifts_index()
		
		cmd = "create index audit_plannedgifts01 on audit_plannedgifts (plankey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_plannedgifts02 on audit_plannedgifts (planid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_plannedgifts03 on audit_plannedgifts (changeuser)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_plannedgifts04 on audit_plannedgifts (changedate)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Four indexes on audit_death: deathkey, deathid, changeuser and changedate, each attempted
	''' regardless of earlier failures.
	''' </summary>
	Public Sub audit_death_index()
		
		cmd = "create index audit_death01 on audit_death (deathkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_death02 on audit_death (deathid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_death03 on audit_death (changeuser)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_death04 on audit_death (changedate)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Four indexes on audit_finance: finkey, finid, changeuser and changedate. finid is also
	''' indexed as finance_pending01.
	''' </summary>
	Public Sub audit_finance_index()
		
		cmd = "create index audit_finance01 on audit_finance (finkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_finance02 on audit_finance (finid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_finance03 on audit_finance (changeuser)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_finance04 on audit_finance (changedate)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Four indexes on audit_demogrph: demokey, demoid, changeuser and changedate. demoid matches
	''' demogrph_pending01.
	''' </summary>
	Public Sub audit_demogrph_index()
		
		cmd = "create index audit_demogrph01 on audit_demogrph (demokey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_demogrph02 on audit_demogrph (demoid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_demogrph03 on audit_demogrph (changeuser)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_demogrph04 on audit_demogrph (changedate)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Four indexes on audit_correspondence: corrkey, corrid, changeuser and changedate. No pending
	''' routine here covers correspondence.
	''' </summary>
	Public Sub audit_correspondence_index()
		
		cmd = "create index audit_correspondence01 on audit_correspondence (corrkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_correspondence02 on audit_correspondence (corrid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_correspondence03 on audit_correspondence (changeuser)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_correspondence04 on audit_correspondence (changedate)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
		
	End Sub
	''' <summary>
	''' Four indexes on audit_nationality: natkey, natid, changeuser and changedate.
	''' </summary>
	Public Sub audit_nationality_index()
		
		cmd = "create index audit_nationality01 on audit_nationality (natkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_nationality02 on audit_nationality (natid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_nationality03 on audit_nationality (changeuser)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_nationality04 on audit_nationality (changedate)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
		
	End Sub
	''' <summary>
	''' Four indexes on audit_phone: phnkey, phnid, changeuser and changedate. phnid is also
	''' phone_pending01's column.
	''' </summary>
	Public Sub audit_phone_index()
		
		cmd = "create index audit_phone01 on audit_phone (phnkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_phone02 on audit_phone (phnid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_phone03 on audit_phone (changeuser)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_phone04 on audit_phone (changedate)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
		
	End Sub
	''' <summary>
	''' Four indexes on audit_research_source: reskey, resid, changeuser and changedate. resid is
	''' shared with research_source_pending01.
	''' </summary>
	Public Sub audit_research_source_index()
		
		cmd = "create index audit_research_source01 on audit_research_source (reskey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_research_source02 on audit_research_source (resid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_research_source03 on audit_research_source (changeuser)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_research_source04 on audit_research_source (changedate)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Four indexes on audit_membership: membkey, membid, changeuser and changedate. No pending
	''' routine in this module indexes membid.
	''' </summary>
	Public Sub audit_membership_index()
		
		
		cmd = "create index audit_membership01 on audit_membership (membkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_membership02 on audit_membership (membid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_membership03 on audit_membership (changeuser)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_membership04 on audit_membership (changedate)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
		
	End Sub
	''' <summary>
	''' Four indexes on audit_pgrating: pgrkey, pgrid, changeuser and changedate.
	''' </summary>
	Public Sub audit_pgrating_index()
		
		cmd = "create index audit_pgrating01 on audit_pgrating (pgrkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_pgrating02 on audit_pgrating (pgrid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_pgrating03 on audit_pgrating (changeuser)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_pgrating04 on audit_pgrating (changedate)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Four indexes on audit_proposal: propkey, propid, changeuser and changedate.
	''' </summary>
	Public Sub audit_proposal_index()
		
		cmd = "create index audit_proposal01 on audit_proposal (propkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_proposal02 on audit_proposal (propid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_proposal03 on audit_proposal (changeuser)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_proposal04 on audit_proposal (changedate)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Four indexes on audit_attendance: attkey, attid, changeuser and changedate. Unlike
	''' attendance_pending, no event-code or activity column is indexed here.
	''' </summary>
	Public Sub audit_attendance_index()
		
		cmd = "create index audit_attendance01 on audit_attendance (attkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_attendance02 on audit_attendance (attid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_attendance03 on audit_attendance (changeuser)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_attendance04 on audit_attendance (changedate)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Four indexes on audit_event_guest: guestkey, guestid, changeuser and changedate. The
	''' guestevncd and guestregid columns indexed on event_guest_pending are not indexed here.
	''' </summary>
	Public Sub audit_event_guest_index()
		
		cmd = "create index audit_event_guest01 on audit_event_guest (guestkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_event_guest02 on audit_event_guest (guestid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_event_guest03 on audit_event_guest (changeuser)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_event_guest04 on audit_event_guest (changedate)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Four indexes on audit_registration. Slot 02 is regregid rather than the regevncode column
	''' that registration_pending01 uses.
	''' </summary>
	Public Sub audit_registration_index()
		
		cmd = "create index audit_registration01 on audit_registration (regkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		' regregid fills the id slot for this table. It is the only audit routine whose slot 02
		' column is not the pending table's leading index column.
		cmd = "create index audit_registration02 on audit_registration (regregid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_registration03 on audit_registration (changeuser)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_registration04 on audit_registration (changedate)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Four indexes on audit_custombio: cbiokey, cbioid, changeuser and changedate. cbioid matches
	''' custombio_pending01.
	''' </summary>
	Public Sub audit_custombio_index()
		
		cmd = "create index audit_custombio01 on audit_custombio (cbiokey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_custombio02 on audit_custombio (cbioid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_custombio03 on audit_custombio (changeuser)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_custombio04 on audit_custombio (changedate)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Four indexes on audit_customprospect: cprskey, cprsid, changeuser and changedate. cprsid is
	''' also customprospect_pending01's column.
	''' </summary>
	Public Sub audit_customprospect_index()
		
		cmd = "create index audit_customprospect01 on audit_customprospect (cprskey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_customprospect02 on audit_customprospect (cprsid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_customprospect03 on audit_customprospect (changeuser)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_customprospect04 on audit_customprospect (changedate)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	''' <summary>
	''' Four indexes on audit_internetaddress: intkey, intid, changeuser and changedate. intid is
	''' shared with internetaddress_pending01.
	''' </summary>
	Public Sub audit_internetaddress_index()
		
		cmd = "create index audit_internetaddress01 on audit_internetaddress (intkey)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_internetaddress02 on audit_internetaddress (intid)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		cmd = "create index audit_internetaddress03 on audit_internetaddress (changeuser)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		' The last statement in the module. Like every flat routine, it closes ghstmt afterwards
		' whether or not the CREATE failed, so the handle is left closed for the caller.
		cmd = "create index audit_internetaddress04 on audit_internetaddress (changedate)" & str_tablespindex
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
End Module
