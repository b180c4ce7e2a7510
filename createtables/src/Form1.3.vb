' Runs the database actions ticked on the form against SQL Server or Oracle, with Option1(3)
' choosing SQL Server. start_it fills shared dialect strings, opens an ODBC connection and
' statement handle, and checks the login. It then walks the selected entries of lstTablename once
' for each ticked action, in a fixed order: drops, then table rebuilds, views, defaults, indexes,
' checks, keys, stored procedures and triggers. Each call for a table gets the item's trimmed
' text, its ItemData number, or both. The stopprog flag is tested between tables and phases, and
' every stop jumps to the stopped label, which frees the ODBC handles and restores the controls.
Option Strict Off
Option Explicit On
Partial Class Form1
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Drives one whole run from the Start action and holds the UI locked until it ends. Each phase
	''' repeats the selection scan, so a table selected for several actions is handled once per
	''' phase rather than all at once.
	''' </summary>
	Sub start_it()
		
		Dim orclconn As Boolean
		Dim create_oraview As Boolean
		Dim create_oratrigger As Boolean
		Dim odbccmd As String
        Dim i As Short
        Dim octr As Short
		Dim long_tablename As String
		Dim action As String
		Dim owner As String
		Dim closecode As Short
		Dim restar As Object
        Dim retcodestr As String
        Dim notfound As Short

		Dim cb As Boolean
		cb = True
		' Cleared at the start so a stop left over from an earlier run does not end this run at
		' its first check.
		stopprog = False
		
		' All fourteen action boxes, indexes 0 through 13, are tested here. If every one is
		' unchecked, the method returns before it connects to anything.
		If Check1(8).CheckState = 0 And Check1(9).CheckState = 0 And Check1(10).CheckState = 0 And Check1(11).CheckState = 0 And Check1(12).CheckState = 0 And Check1(0).CheckState = 0 And Check1(2).CheckState = 0 And Check1(4).CheckState = 0 And Check1(1).CheckState = 0 And Check1(6).CheckState = 0 And Check1(3).CheckState = 0 And Check1(7).CheckState = 0 And Check1(5).CheckState = 0 And Check1(13).CheckState = 0 Then
			MsgBox("No Action has been selected")
			Exit Sub
		End If
		
		' Sets the shared dialect strings for the chosen server before any statement is built.
		' Paired values differ per server, for example " ADD (" with paren ")" on Oracle, and "
		' ADD " with an empty paren on SQL Server.
		Select Case Form1.DefInstance.Option1(3).Checked
			Case False
				str_varchar = "varchar2"
				str_numeric = " number"
				str_date = "    date"
				str_money = "number(16,2)"
				str_identity = ""
				str_df_user = "user"
				str_df_date = "sysdate"
				str_tablespdata = "tablespace " & Trim(Form1.DefInstance.Text1.Text)
				' This must come before paren2, which embeds it. With Text2 = "IDX",
				' str_tablespindex becomes "tablespace IDX", so paren2 becomes " USING INDEX
				' tablespace IDX)".
				str_tablespindex = "tablespace " & Trim(Form1.DefInstance.Text2.Text)
				str_tablespreports = "tablespace millreports"
				str_nonclustered = ""
				str_nocheck = " ADD ("
				str_SQLNull = ""
				str_OracleNull = "null"
				millreports = ""
				paren = ")"
				paren2 = " USING INDEX " & Trim(str_tablespindex) & ")"
			Case True 'sqlserver
				str_varchar = " varchar"
				str_numeric = "numeric"
				str_date = "datetime"
				str_money = "money"
				' Identity columns on SQL Server start at 5001 and step by 1; the Oracle branch
				' leaves this string empty.
				str_identity = "identity(5001,1) "
				str_df_user = "SUSER_SNAME()"
				str_df_date = "getdate()"
				str_tablespdata = ""
				str_tablespindex = ""
				str_nonclustered = "NONCLUSTERED"
				' The database prefix has an empty owner part ("db.."), so SQL Server resolves the
				' object with the default owner. Oracle uses the millreports tablespace string
				' instead.
				millreports = "millreports.."
				str_tablespreports = ""
				str_SQLNull = "null"
				str_OracleNull = ""
				paren = ""
				paren2 = ""
				str_nocheck = " ADD "
		End Select
		
		InitializeDatabaseConnection()
		' A zero connection handle means the connection failed, so nothing has been locked yet and
		' the method simply returns.
		If ghdbc = 0 Then Exit Sub
		
		If Form1.DefInstance.Option1(3).Checked = True Then
			' Reads the three characters that follow "UID=" in the connect string. For example,
			' "DSN=x;UID=sa;PWD=y" yields "sa;". The semicolon is part of the comparison, so the
			' user name must match exactly rather than only start with "sa".
			If LCase(Mid(gsConnectString.Value, InStr(gsConnectString.Value, "UID=") + 4, 3)) <> "sa;" Then
				MsgBox("You must login as sa to run Database Utilities against Harborline Donor SQL Server")
				CloseDatabaseConnection()
				Exit Sub
			End If
		Else
			' Same check as the SQL Server one, with eight characters compared in upper case.
			' "UID=millora;" passes as "MILLORA;".
			If UCase(Mid(gsConnectString.Value, InStr(gsConnectString.Value, "UID=") + 4, 8)) <> "MILLORA;" Then
				MsgBox("You must login as MILLORA to run Database Utilities against Harborline Donor Oracle")
				CloseDatabaseConnection()
				Exit Sub
			End If
		End If
		
		ghstmt = InitializeStatementHandle(ghdbc)
		' A zero statement handle ends the run before the controls below are disabled.
		If ghstmt = 0 Then Exit Sub
		
		
		' Disables every frame and menu except Stop, so the selection and the chosen server cannot
		' change while the loops below read them.
		Frame2.Enabled = False
		Frame3.Enabled = False
		Frame4.Enabled = False
		Frame5.Enabled = False
		mnuActionMain.Enabled = False
		mnuStart.Enabled = False
		mnuExit.Enabled = False
		mnustop.Enabled = True
		
		Refresh()
		
		' Drops come first, in this order: codes C, D and F, then indexes, then code K. Foreign
		' keys are removed before the keys they reference, because the server refuses to drop a
		' key that is still referenced.
		If Check1(8).CheckState Then
			For index = 0 To lstTablename.Items.Count - 1
				If stopprog = True Then GoTo stopped
				If lstTablename.GetSelected(index) Then 'see if item is selected
					long_tablename = Trim(lstTablename.Items.Item(index).ToString())
					action = "C"
					' The extra parentheses pass copies of the arguments, so drop_constraints
					' cannot change these locals even if its parameters are ByRef.
					Call drop_constraints((long_tablename), (action))
				End If
			Next 
		End If
		
		lblStatus.Text = ""
		If Check1(9).CheckState Then
			For index = 0 To lstTablename.Items.Count - 1
				If stopprog = True Then GoTo stopped
				If lstTablename.GetSelected(index) Then
					long_tablename = Trim(lstTablename.Items.Item(index).ToString())
					action = "D"
					Call drop_constraints((long_tablename), (action))
				End If
			Next 
		End If
		
		lblStatus.Text = ""
		If Check1(10).CheckState Then
			For index = 0 To lstTablename.Items.Count - 1
				If stopprog = True Then GoTo stopped
				If lstTablename.GetSelected(index) Then
					long_tablename = Trim(lstTablename.Items.Item(index).ToString())
					action = "F"
					Call drop_constraints((long_tablename), (action))
				End If
			Next 
			' A stop during the last table of this phase is caught here, before the index drops
			' begin.
			If stopprog = True Then GoTo stopped
		End If
		
		lblStatus.Text = ""
		If Check1(11).CheckState Then
			For index = 0 To lstTablename.Items.Count - 1
				If stopprog = True Then GoTo stopped
				If lstTablename.GetSelected(index) Then
					lblStatus.Text = "Drop Index " & Trim(lstTablename.Items.Item(index).ToString())
					long_tablename = Trim(lstTablename.Items.Item(index).ToString())
					Call drop_index((long_tablename))
				End If
			Next 
		End If
		
		lblStatus.Text = ""
		If Check1(12).CheckState Then
			For index = 0 To lstTablename.Items.Count - 1
				If stopprog = True Then GoTo stopped
				If lstTablename.GetSelected(index) Then
					long_tablename = Trim(lstTablename.Items.Item(index).ToString())
					action = "K"
					Call drop_constraints((long_tablename), (action))
				End If
			Next 
		End If
		
		lblStatus.Text = ""
		' Rebuilds each selected table: it is dropped, recreated from its ItemData number, and
		' given its grants again through the routine for the chosen server.
		If Check1(0).CheckState Then
			
			For index = 0 To lstTablename.Items.Count - 1
				If stopprog = True Then GoTo stopped
				If lstTablename.GetSelected(index) Then
					lblStatus.Text = Trim(lstTablename.Items.Item(index).ToString())
					long_tablename = Trim(lstTablename.Items.Item(index).ToString())
					action = "Y"
					Call droptables((long_tablename), (action), lstTablename.Items.Item(index).ItemData)
					Call createtables(lstTablename.Items.Item(index).ItemData, 0)
					
					Select Case Form1.DefInstance.Option1(3).Checked
						Case True
                            long_tablename = Trim(lstTablename.Items.Item(index).ToString())
                            Call grant_sqlserver((long_tablename), lstTablename.Items.Item(index).ItemData, 0)
						Case False
                            long_tablename = Trim(lstTablename.Items.Item(index).ToString())
                            Call grant_oracle((long_tablename), lstTablename.Items.Item(index).ItemData, 0)
					End Select
				End If
			Next 
		End If
		
		lblStatus.Text = ""
		
		' Views are built after the tables have been rebuilt, with a different routine for each
		' server.
		If Check1(13).CheckState Then
			For index = 0 To lstTablename.Items.Count - 1
				If stopprog = True Then GoTo stopped
				If lstTablename.GetSelected(index) Then
					Select Case Form1.DefInstance.Option1(3).Checked
						Case False
							Me.create_oracleview(Trim(lstTablename.Items.Item(index).ToString()), lstTablename.Items.Item(index).ItemData)
						Case True
							Me.Create_sqlview(Trim(lstTablename.Items.Item(index).ToString()), lstTablename.Items.Item(index).ItemData)
					End Select
				End If
			Next 
		End If
		
		lblStatus.Text = ""
		If Check1(2).CheckState Then
			For index = 0 To lstTablename.Items.Count - 1
				If stopprog = True Then GoTo stopped
				If lstTablename.GetSelected(index) Then
					lblStatus.Text = "Create Defaults " & Trim(lstTablename.Items.Item(index).ToString())
                    ' On SQL Server, existing defaults (code D) are dropped before being recreated
                    ' with type 2. The Oracle path goes straight to the create call.
                    If Form1.DefInstance.Option1(3).Checked = True Then
                        long_tablename = Trim(lstTablename.Items.Item(index).ToString())
                        action = "D"
                        Call drop_constraints(long_tablename, action)
                    End If
                    Call createconstraints(lstTablename.Items.Item(index).ItemData, 2, Trim(lstTablename.Items.Item(index).ToString()))
                End If
			Next 
		End If
		
		lblStatus.Text = ""
		' Indexes are created after defaults and before any constraint.
		If Check1(4).CheckState Then
			For index = 0 To lstTablename.Items.Count - 1
				If stopprog = True Then GoTo stopped
				If lstTablename.GetSelected(index) Then
					lblStatus.Text = "Create Index " & Trim(lstTablename.Items.Item(index).ToString())
					
					Call createindex(lstTablename.Items.Item(index).ItemData, Trim(lstTablename.Items.Item(index).ToString()))
				End If
			Next 
		End If
		
		lblStatus.Text = ""
		If Check1(1).CheckState Then
			For index = 0 To lstTablename.Items.Count - 1
				If stopprog = True Then GoTo stopped
				If lstTablename.GetSelected(index) Then
					lblStatus.Text = "Create Check " & Trim(lstTablename.Items.Item(index).ToString())
					long_tablename = Trim(lstTablename.Items.Item(index).ToString())
					' Check constraints (code C) are always dropped first, so running this action
					' again does not fail on an existing constraint. They are then recreated with
					' type 1.
					action = "C"
                    Call drop_constraints(long_tablename, action)
                    Call createconstraints(lstTablename.Items.Item(index).ItemData, 1, Trim(lstTablename.Items.Item(index).ToString()))
                End If
			Next 
		End If
		
		lblStatus.Text = ""
		' Primary keys (type 6) are created before foreign keys (type 3), because a foreign key
		' needs the key it references to exist already.
		If Check1(6).CheckState Then
			For index = 0 To lstTablename.Items.Count - 1
				If stopprog = True Then GoTo stopped
				If lstTablename.GetSelected(index) Then
					lblStatus.Text = "Create Primary Keys " & Trim(lstTablename.Items.Item(index).ToString())

                    Call createconstraints(lstTablename.Items.Item(index).ItemData, 6, Trim(lstTablename.Items.Item(index).ToString()))
                End If
			Next 
		End If
		
		lblStatus.Text = ""
		If Check1(3).CheckState Then
			For index = 0 To lstTablename.Items.Count - 1
				If stopprog = True Then GoTo stopped
				If lstTablename.GetSelected(index) Then
					lblStatus.Text = "Create Foreign Keys " & Trim(lstTablename.Items.Item(index).ToString())

                    Call createconstraints(lstTablename.Items.Item(index).ItemData, 3, Trim(lstTablename.Items.Item(index).ToString()))
                End If
			Next 
		End If
		
		lblStatus.Text = ""
		' The stored procedure work below runs once for the whole database, not once per table, so
		' stop is checked once here.
		If stopprog = True Then GoTo stopped
		If Check1(7).CheckState Then
			Select Case Form1.DefInstance.Option1(3).Checked
				
				
				Case True
					lblStatus.Text = "Create stored procedures"
					Form1.DefInstance.Refresh()
                    ' The scripts run in the listed order, which is not numeric. Keep that order
                    ' when adding files.
                    Call create_stored_procedures(homedir & "\triggers\proc27.sql")
                    Call create_stored_procedures(homedir & "\triggers\proc13.sql")
                    Call create_stored_procedures(homedir & "\triggers\proc99.sql")
                    Call create_stored_procedures(homedir & "\triggers\proc1.sql")
                    Call create_stored_procedures(homedir & "\triggers\proc2.sql")
                    Call create_stored_procedures(homedir & "\triggers\proc3.sql")
                    Call create_stored_procedures(homedir & "\triggers\proc5.sql")
                    Call create_stored_procedures(homedir & "\triggers\proc6.sql")
                    Call create_stored_procedures(homedir & "\triggers\proc7.sql")
                    Call create_stored_procedures(homedir & "\triggers\proc4.sql")
                    Call create_stored_procedures(homedir & "\triggers\proc8.sql")
                    Call create_stored_procedures(homedir & "\triggers\proc9.sql")
                    Call create_stored_procedures(homedir & "\triggers\proc10.sql")
                    Call create_stored_procedures(homedir & "\triggers\proc11.sql")
                    Call create_stored_procedures(homedir & "\triggers\proc12.sql")
                    Call create_stored_procedures(homedir & "\triggers\proc14.sql")
                    Call create_stored_procedures(homedir & "\triggers\proc15.sql")
                    Call create_stored_procedures(homedir & "\triggers\proc18.sql")
                    Call create_stored_procedures(homedir & "\triggers\proc21.sql")
                    Call create_stored_procedures(homedir & "\triggers\proc16.sql")
                    Call create_stored_procedures(homedir & "\triggers\proc17.sql")
                    Call create_stored_procedures(homedir & "\triggers\proc19.sql")
                    Call create_stored_procedures(homedir & "\triggers\proc20.sql")
                    Call create_stored_procedures(homedir & "\triggers\proc25.sql")
                    Call create_stored_procedures(homedir & "\triggers\proc24.sql")
                    Call create_stored_procedures(homedir & "\triggers\proc23.sql")
                    Call create_stored_procedures(homedir & "\triggers\proc22.sql")
                    Call create_stored_procedures(homedir & "\triggers\proc26.sql")
                    Call create_stored_procedures(homedir & "\triggers\proc28.sql")
                    Call create_stored_procedures(homedir & "\triggers\proc29.sql")
                    cmd = " grant execute on mergeid to millennium_admin"
                    ' Each statement follows the same pattern. An error is reported through
                    ' DescribeError and the run carries on. SQLFreeStmt with SQL_CLOSE then closes
                    ' any open cursor, so ghstmt can be reused for the next statement.
                    If (SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR) Then
                        Call DescribeError(ghdbc, ghstmt)
                    End If
                    retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)

                    cmd = " grant execute on corebio_delete to public"
                    If (SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR) Then
                        Call DescribeError(ghdbc, ghstmt)
                    End If
                    retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)

                    Call createscripts_sql(homedir & "\SQL scripts\delete work table by ownership.sql")
				Case Else
			End Select
		Else
		End If
		If stopprog = True Then GoTo stopped
		' The Oracle procedures sit in a separate block with their own script folder and extra
		' lettered files. Exactly one of the two blocks runs, depending on Option1(3).
		If Check1(7).CheckState Then
			Select Case Form1.DefInstance.Option1(3).Checked
				Case False
						'do oracle
						lblStatus.Text = "Create stored procedures"
						Form1.DefInstance.Refresh()
                        Call create_stored_procedures(homedir & "\trigorcl\proc27.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc27a.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc13.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc1.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc2.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc3.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc5.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc6.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc6a.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc6b.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc6c.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc6d.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc6e.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc6f.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc7.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc7a.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc4.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc4a.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc8.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc9.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc10.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc10a.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc11.sql")

                        Call create_stored_procedures(homedir & "\trigorcl\proc11a.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc12.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc14.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc15.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc18.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc21.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc21a.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc16.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc16a.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc17.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc17a.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc19.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc05c.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc08c.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc20.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc25.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc24.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc23.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc22.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc26.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc28.sql")
                        Call create_stored_procedures(homedir & "\trigorcl\proc29.sql")
                        ' This script is run before the synonym for transfer_reporting_ownership
                        ' is dropped and recreated below.
                        Call createscripts_oracle(homedir & "\Oraclescripts\transfer_reporting_ownership.sql")
                        DefInstance.lblStatus.Text = "grant execute on corebio_delete"
                        cmd = "  grant execute on corebio_delete to PUBLIC"
                        ' DoEvents lets the status label repaint before a statement that may take
                        ' a while.
                        System.Windows.Forms.Application.DoEvents()
                        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                        If retcode = SQL_ERROR Then Call DescribeError(ghdbc, ghstmt)
                        retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)

                        ' The synonym is dropped before it is created, because creating one that
                        ' already exists is an error. On a first run the drop fails instead;
                        ' DescribeError reports it and the create still runs.
                        cmd = "  drop public synonym corebio_delete"

                        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then Call DescribeError(ghdbc, ghstmt)
                        retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)

                        cmd = "  create public synonym corebio_delete for corebio_delete"

                        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then Call DescribeError(ghdbc, ghstmt)
                        retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)

                        cmd = "  drop public synonym transfer_reporting_ownership"

                        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then Call DescribeError(ghdbc, ghstmt)
                        retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)

                        cmd = "  create public synonym transfer_reporting_ownership for transfer_reporting_ownership"

                        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then Call DescribeError(ghdbc, ghstmt)
                        retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)

                        DefInstance.lblStatus.Text = "grant execute on mergeid to millennium_admin"
                        cmd = "  grant execute on mergeid to millennium_admin"
                        System.Windows.Forms.Application.DoEvents()
                        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))

                        If retcode = SQL_ERROR Then Call DescribeError(ghdbc, ghstmt)
                        retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)

                        cmd = ""
                        cmd = cmd & "  drop public synonym mergeid"
                        System.Windows.Forms.Application.DoEvents()
                        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))

                        If retcode = SQL_ERROR Then Call DescribeError(ghdbc, ghstmt)
                        retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)

                        cmd = ""
                        cmd = cmd & "  create public synonym mergeid for mergeid"
                        System.Windows.Forms.Application.DoEvents()
                        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))

                        If retcode = SQL_ERROR Then Call DescribeError(ghdbc, ghstmt)
                        retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
			End Select
		End If
		
		lblStatus.Text = ""
		If stopprog = True Then GoTo stopped
		If Check1(5).CheckState Then
			Select Case Form1.DefInstance.Option1(3).Checked
				
				Case True
					lblStatus.Text = "Create triggers"
					Form1.DefInstance.Refresh()
					For index = 0 To lstTablename.Items.Count - 1
						If stopprog = True Then GoTo stopped
						If lstTablename.GetSelected(index) Then
							lblStatus.Text = "Create triggers for " & Trim(lstTablename.Items.Item(index).ToString())
                            ' Selected items on SQL Server are split by ItemData. A number of 7000
                            ' or more uses the lookup trigger routine, except 9920, 9962 and 9969.
                            ' For example, 7100 goes to createtriggers_lookupsSQL, while 9920 or
                            ' 150 goes to createtriggers.
                            If lstTablename.Items.Item(index).ItemData >= 7000 And lstTablename.Items.Item(index).ItemData <> 9920 And lstTablename.Items.Item(index).ItemData <> 9962 And lstTablename.Items.Item(index).ItemData <> 9969 Then
                                Call createtriggers_lookupsSQL(CStr(lstTablename.Items.Item(index).ToString()), lstTablename.Items.Item(index).ItemData)
                            Else
                                Call createtriggers(lstTablename.Items.Item(index).ItemData)
                            End If
                        End If
					Next 
				Case False
					If stopprog = True Then GoTo stopped
					
					For index = 0 To lstTablename.Items.Count - 1
						If stopprog = True Then GoTo stopped
						If lstTablename.GetSelected(index) Then
							lblStatus.Text = "Create triggers for " & Trim(lstTablename.Items.Item(index).ToString())
							' Oracle uses the same 7000 split and adds a band from 300 to 399 for
							' trigger_audit_orcl. For example, 350 takes the audit routine and
							' 7100 takes the lookup one. The 7000 test runs first, and the two
							' ranges cannot overlap.
							If lstTablename.Items.Item(index).ItemData >= 7000 And lstTablename.Items.Item(index).ItemData <> 9920 And lstTablename.Items.Item(index).ItemData <> 9962 And lstTablename.Items.Item(index).ItemData <> 9969 Then
								Call createtriggers_lookupsORA(CStr(lstTablename.Items.Item(index).ToString()), lstTablename.Items.Item(index).ItemData)

							ElseIf lstTablename.Items.Item(index).ItemData >= 300 And lstTablename.Items.Item(index).ItemData <= 399 Then
								Call trigger_audit_orcl(lstTablename.Items.Item(index).ItemData)
							Else
								Call createtriggers_orcl(lstTablename.Items.Item(index).ItemData)
							End If
						End If
					Next
			End Select

		End If
		
		lblStatus.Text = ""
		' A third pass over the stored procedures box, made after the triggers. It runs only on
		' SQL Server.
		If Check1(7).CheckState Then
			Select Case Form1.DefInstance.Option1(3).Checked
				Case True
					lblStatus.Text = "Create MILLREPORTS stored procedures"
					Form1.DefInstance.Refresh()
					
					' "use millreports" switches the connection's current database. That is why
					' this block comes last: any later statement on this connection would run in
					' millreports.
					cmd = " use millreports"
					If (SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR) Then
                        Call DescribeError(ghdbc, ghstmt)
                    End If
					retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
					Call createscripts_sql(homedir & "\SQL scripts\transfer table ownership.sql")
				Case Else
					
			End Select
		Else
		End If
		
' Every stop and the normal end arrive here. The handles are freed from child to parent, statement
' before connection before environment, as ODBC requires. Return codes are collected but not
' checked.
stopped: 
		lblStatus.Text = ""
		Refresh()
		
		closecode = SQLFreeStmt(ghstmt, SQL_DROP)
		closecode = SQLDisconnect(ghdbc)
		closecode = SQLFreeConnect(ghdbc)
		closecode = SQLFreeEnv(ghenv)
		' stopprog tells which message to show: it is still True only when a stop ended the run
		' early.
		If stopprog = True Then
			MsgBox("Create stopped by user.")
		Else
			MsgBox("Create complete.")
		End If
		' Restores the controls disabled before the run, with Stop turned off again until the next
		' start.
		Frame2.Enabled = True
		Frame3.Enabled = True
		Frame4.Enabled = True
		Frame5.Enabled = True
		mnuActionMain.Enabled = True
		mnuStart.Enabled = True
		mnuExit.Enabled = True
		mnustop.Enabled = False
	End Sub
End Class
