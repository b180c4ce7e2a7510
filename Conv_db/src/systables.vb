' Brings an existing database schema up to the current layout over ODBC. Each routine checks for a
' marker column with common.checkforcolumn and then creates a table, adds columns, renames a
' column or rewrites rows only where that column's presence or absence calls for it, so a second
' run finds the marker and skips the change. The SQL text is built in the shared field
' shared_Renamed.cmd and run on the shared statement handle ghstmt. A failure is reported through
' DescribeError, and the cursor is closed with SQLFreeStmt before the next statement reuses the
' handle. Column type words come from Membership fields, and where the syntax differs, checking
' Option1 item 3 on Form1 picks the SQL Server form (sp_rename, substring, +) and leaving it clear
' picks the Oracle form (RENAME COLUMN, MODIFY, substr, ||).
Option Strict Off
Option Explicit On
Module systables
	
	Public Function login_audit_create() As Short
		
		
	End Function
	
	Public Function we_clientid_create() As Short
		
		
		
	End Function
	
	Public Function table_options_create() As Short
		
		'---Setup each table as created, set the previous version number as its default
		If common.checkforcolumn("options_removable", "table_options") = False Then
			common.droptables("table_options", "Y")
			shared_Renamed.cmd = " create table table_options ("
			shared_Renamed.cmd = shared_Renamed.cmd & " options_tablenum           char(2)         not null,"
			shared_Renamed.cmd = shared_Renamed.cmd & " options_name          " & Membership.str_varchar & "(30) not null,"
			shared_Renamed.cmd = shared_Renamed.cmd & " options_display       " & Membership.str_varchar & "(30) not null,"
			shared_Renamed.cmd = shared_Renamed.cmd & " options_removed       char(1)         not null,"
			shared_Renamed.cmd = shared_Renamed.cmd & " options_removable     char(1)         not null"
			shared_Renamed.cmd = shared_Renamed.cmd & " ) "
			shared_Renamed.cmd = shared_Renamed.cmd & Membership.str_tablespdata
			' shared_Renamed.cmd and shared_Renamed.retcode are module-wide state, so every
			' routine here overwrites them. Nothing may depend on their values once another
			' routine has run.
			shared_Renamed.retcode = ODBC32.SQLExecDirect(ghstmt, shared_Renamed.cmd, Len(shared_Renamed.cmd))
			If (shared_Renamed.retcode = ODBC32.SQL_ERROR) Then
				DescribeError(ghdbc, ghstmt)
				' A failed CREATE jumps past update_table_options and past the tablenum update
				' below, so no further statement is sent against a table that may not exist.
				GoTo exitit
			End If
			' Closes the CREATE cursor so update_table_options gets ghstmt free.
			shared_Renamed.retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
			
			shared_Renamed.update_table_options()
			
			' Both handles are closed after update_table_options so that neither is left with an
			' open cursor for the statements that follow.
			shared_Renamed.retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
			shared_Renamed.retcode = ODBC32.SQLFreeStmt(ghstmt2, ODBC32.SQL_CLOSE)
		End If
		' Runs on every call, whether or not the table was just rebuilt. A repeat run matches no
		' rows, because rows already moved to '58' no longer satisfy the '21' condition.
		shared_Renamed.cmd = "update table_options set options_tablenum = '58' where options_tablenum = '21' and options_display = 'Event Log'"
		If ODBC32.SQLExecDirect(ghstmt, shared_Renamed.cmd, Len(shared_Renamed.cmd)) = ODBC32.SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		shared_Renamed.retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
		shared_Renamed.retcode = ODBC32.SQLFreeStmt(ghstmt2, ODBC32.SQL_CLOSE)
exitit: 
		
	End Function
	
	Public Function pepcounters_create() As Short
		
		' The table is created only if it is missing, and an existing table is never dropped. The
		' key column uses Membership.str_identity, so the database assigns pepkey values.
		If common.checkforcolumn("pepkey", "pepcounters") = False Then
			shared_Renamed.cmd = " create table pepcounters ("
			shared_Renamed.cmd = shared_Renamed.cmd & " pepkey          " & Membership.str_numeric & "(13,0) " & Membership.str_identity & " not null,"
			shared_Renamed.cmd = shared_Renamed.cmd & " pepname           char(60)         not null,"
			shared_Renamed.cmd = shared_Renamed.cmd & " pepuserid         char(30)         not null,"
			shared_Renamed.cmd = shared_Renamed.cmd & " pepcrdate         " & Membership.str_date & " null,"
			shared_Renamed.cmd = shared_Renamed.cmd & " pepcomm           char(255)        null"
			shared_Renamed.cmd = shared_Renamed.cmd & " ) "
			shared_Renamed.cmd = shared_Renamed.cmd & Membership.str_tablespdata
			shared_Renamed.retcode = ODBC32.SQLExecDirect(ghstmt, shared_Renamed.cmd, Len(shared_Renamed.cmd))
			' SQLFreeStmt is only called when the CREATE succeeds, so after an error the statement
			' stays as DescribeError found it.
			If (shared_Renamed.retcode = ODBC32.SQL_ERROR) Then
				DescribeError(ghdbc, ghstmt)
			Else
				shared_Renamed.retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
			End If
		End If
		
	End Function
	
	Public Function workflow_create() As Short
		
		' Follows the same create-if-missing pattern as pepcounters_create. workflow_name is the
		' marker column, and an existing workflow table is left untouched.
		If common.checkforcolumn("workflow_name", "workflow") = False Then
			shared_Renamed.cmd = " create table workflow ("
			shared_Renamed.cmd = shared_Renamed.cmd & " workflow_name     " & Membership.str_varchar & "(30)   not null,"
			shared_Renamed.cmd = shared_Renamed.cmd & " position          " & Membership.str_numeric & "(5,0)  not null,"
			shared_Renamed.cmd = shared_Renamed.cmd & " workflow_type     char(2)          not null,"
			shared_Renamed.cmd = shared_Renamed.cmd & " active            char(1)          not null,"
			shared_Renamed.cmd = shared_Renamed.cmd & " table_num         char(2)          not null,"
			shared_Renamed.cmd = shared_Renamed.cmd & " table_name        char(20)         null,"
			shared_Renamed.cmd = shared_Renamed.cmd & " link_file         char(2)          null,"
			shared_Renamed.cmd = shared_Renamed.cmd & " proto_key         " & Membership.str_numeric & "(13,0) not null,"
			shared_Renamed.cmd = shared_Renamed.cmd & " optional          char(1)          not null"
			shared_Renamed.cmd = shared_Renamed.cmd & " ) "
			shared_Renamed.cmd = shared_Renamed.cmd & Membership.str_tablespdata
			shared_Renamed.retcode = ODBC32.SQLExecDirect(ghstmt, shared_Renamed.cmd, Len(shared_Renamed.cmd))
			If (shared_Renamed.retcode = ODBC32.SQL_ERROR) Then
				DescribeError(ghdbc, ghstmt)
			Else
				shared_Renamed.retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
			End If
		End If
		
	End Function
	
	Public Function account_services_log_create(ByRef ctype_Renamed As Short) As Short
		
		
	End Function
	
	Public Function merchant_account_create(ByRef ctype_Renamed As Short) As Short
		
		
	End Function
	
	Public Function utility_settings_create() As Short
		
		
	End Function
	
	Public Function alerts_create(ByRef ctype_Renamed As Short) As Short
		
		
	End Function
	
	Public Function edirectoryinfo_create(ByRef ctype_Renamed As Short) As Short
		
		
	End Function
	
	Public Function user_settings_create(ByRef ctype_Renamed As Short) As Short
		
		' Both columns are added in one ALTER, so snap_sort43 alone stands for the pair. If it
		' exists, snap_filter43 is taken to exist as well.
		If common.checkforcolumn("snap_sort43", "user_settings") = False Then
			' createtables1.leftparen and createtables1.paren wrap the added column list. Every
			' ALTER in this module uses this pair instead of literal brackets.
			shared_Renamed.cmd = " alter table user_settings add " & createtables1.leftparen
			shared_Renamed.cmd = shared_Renamed.cmd & " snap_sort43          " & Membership.str_numeric & "(13,0) null,"
			shared_Renamed.cmd = shared_Renamed.cmd & " snap_filter43        " & Membership.str_numeric & "(13,0) null"
			shared_Renamed.cmd = shared_Renamed.cmd & createtables1.paren
			If ODBC32.SQLExecDirect(ghstmt, shared_Renamed.cmd, Len(shared_Renamed.cmd)) = ODBC32.SQL_ERROR Then
				DescribeError(ghdbc, ghstmt)
			End If
			shared_Renamed.retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
		End If
		
	End Function
	
	Public Function online_import_mapping_create(ByRef ctype_Renamed As Short) As Short
		
		If common.checkforcolumn("autorunexam", "online_import_mapping") = False Then
			shared_Renamed.cmd = " alter table online_import_mapping add " & createtables1.leftparen
			' The default holds 60 zero characters, which fills the char(60) width exactly.
			' Because the column is NOT NULL with a default, existing rows are filled in when it
			' is added.
			shared_Renamed.cmd = shared_Renamed.cmd & " autorunexam          char(60)  default('000000000000000000000000000000000000000000000000000000000000') NOT NULL"
			shared_Renamed.cmd = shared_Renamed.cmd & createtables1.paren
			If ODBC32.SQLExecDirect(ghstmt, shared_Renamed.cmd, Len(shared_Renamed.cmd)) = ODBC32.SQL_ERROR Then
				DescribeError(ghdbc, ghstmt)
			End If
			shared_Renamed.retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
			
		End If
		
	End Function
	
	
	Public Function pendingid_create(ByRef ctype_Renamed As Short) As Short
		
	End Function
	
	Public Sub fieldlst_run_updatescript()
		
		Dim cmd As String
		Dim ff As Short
		
		' Resume Next only covers the FreeFile and FileOpen calls. Err is checked right after them
		' and error handling is then reset, so a failure later in the loop raises normally.
		On Error Resume Next
		PrintLine(createtables1.fnum2, "fieldlst - running 2013 update script")
		Form1.DefInstance.lblStatus.Text = "fieldlst - running 2013 update script"
		System.Windows.Forms.Application.DoEvents()
		
		ff = FreeFile
		
		Select Case Form1.DefInstance.Option1.Item(3).Checked
			Case True
				' The same script name is read from a different folder under triggers.homedir for
				' each dialect, so both folders must contain a file with that name.
				FileOpen(ff, Trim(triggers.homedir) & "\SQL scripts\fieldlst update 80.sql", OpenMode.Input, , OpenShare.Shared)
			Case Else
				FileOpen(ff, Trim(triggers.homedir) & "\Oraclescripts\fieldlst update 80.sql", OpenMode.Input, , OpenShare.Shared)
		End Select
		
		If Err.Number > 0 Then
			MsgBox("Error:" & ErrorToString(Err.Number) & " on File: fieldlst update 80.sql")
			On Error GoTo 0
			Exit Sub
		Else
			On Error GoTo 0
		End If
		Do 
			Application.DoEvents()
			cmd = ""
			' Each line is sent as one complete statement. A statement in the script must
			' therefore fit on a single line, and no terminator-based splitting is done.
			cmd = LineInput(ff)
			
			'-- take out any blank lines or comments
			If Trim(cmd) = "" Then GoTo nextline
			If Mid(cmd, 1, 2) = "/*" Then GoTo nextline
			
			shared_Renamed.retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
			
			' Any nonzero return code triggers DescribeError, not just SQL_ERROR. Under standard
			' ODBC codes that includes SQL_SUCCESS_WITH_INFO (1) and SQL_NO_DATA (100), as well as
			' SQL_ERROR (-1). A failing line does not stop the script, and the loop goes on with
			' the next line.
			If shared_Renamed.retcode Then DescribeError(ghdbc, ghstmt)
			
			shared_Renamed.retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
			
' Blank and comment lines jump here, so they skip both the execute and the SQLFreeStmt. The loop
' body runs once before EOF is first tested.
nextline: 
		Loop Until EOF(ff)
		
		FileClose(ff)
		Form1.DefInstance.lblStatus.Text = ""
		
	End Sub
	
	Public Function memory_definitions_create(ByRef ctype_Renamed As Short) As Short
		
		
		
	End Function
	
	Public Function systemplate_create(ByRef ctype_Renamed As Short) As Short
		
		
	End Function
	
	Public Function advisories_create(ByRef ctype_Renamed As Short) As Short
		
		
		
	End Function
	
	Public Sub userlist_create()
		
		' The three userlist columns are added as a chain. Each later step also requires the
		' previous column to be present, so if one ALTER fails, every step after it is skipped and
		' picked up on the next run.
		If common.checkforcolumn("user_pinboard", "userlist") = False Then
			shared_Renamed.cmd = " alter table userlist add " & createtables1.leftparen
			shared_Renamed.cmd = shared_Renamed.cmd & " user_pinboard      " & Membership.str_varchar & "(255)  default(' ') not null"
			shared_Renamed.cmd = shared_Renamed.cmd & createtables1.paren
			If ODBC32.SQLExecDirect(ghstmt, shared_Renamed.cmd, Len(shared_Renamed.cmd)) = ODBC32.SQL_ERROR Then
				DescribeError(ghdbc, ghstmt)
			End If
			shared_Renamed.retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
		End If
		' checkforcolumn is queried again here instead of reusing the earlier result, so a
		' user_pinboard column added just above lets this step run in the same call.
		If common.checkforcolumn("user_qvgrp", "userlist") = False And common.checkforcolumn("user_pinboard", "userlist") = True Then
			shared_Renamed.cmd = " alter table userlist add " & createtables1.leftparen
			shared_Renamed.cmd = shared_Renamed.cmd & " user_qvgrp      char(30) null"
			shared_Renamed.cmd = shared_Renamed.cmd & createtables1.paren
			If ODBC32.SQLExecDirect(ghstmt, shared_Renamed.cmd, Len(shared_Renamed.cmd)) = ODBC32.SQL_ERROR Then
				DescribeError(ghdbc, ghstmt)
			End If
			shared_Renamed.retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
		End If
		If common.checkforcolumn("user_serialreceipts", "userlist") = False And common.checkforcolumn("user_qvgrp", "userlist") = True Then
			shared_Renamed.cmd = " alter table userlist add " & createtables1.leftparen
			shared_Renamed.cmd = shared_Renamed.cmd & " user_serialreceipts      char(1) default('0') not null"
			shared_Renamed.cmd = shared_Renamed.cmd & createtables1.paren
			If ODBC32.SQLExecDirect(ghstmt, shared_Renamed.cmd, Len(shared_Renamed.cmd)) = ODBC32.SQL_ERROR Then
				DescribeError(ghdbc, ghstmt)
			End If
			shared_Renamed.retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
		End If
	End Sub
	
	Public Sub userview_create()
		
		
		
		
	End Sub
	
	Public Sub themes_create()
		
		
		
		
		
		
		
		
	End Sub
	
	Public Function prototype_name_create(ByRef ctype_Renamed As Short) As Short
		
		
	End Function
	
	Public Function sysinfo_create(ByRef ctype_Renamed As Short) As Short
		
		' The sysinfo columns form a chain in this order: photo_path, pepdata, text_formatting,
		' then the three serialreceipt columns together, then serialreceipt_run_prefix. Each step
		' requires the one before it to be present.
		If common.checkforcolumn("photo_path", "sysinfo") = False Then
			shared_Renamed.cmd = " alter table sysinfo add " & createtables1.leftparen
			shared_Renamed.cmd = shared_Renamed.cmd & " photo_path          " & Membership.str_varchar & " (75)  default(' ') NOT NULL"
			shared_Renamed.cmd = shared_Renamed.cmd & createtables1.paren
			If ODBC32.SQLExecDirect(ghstmt, shared_Renamed.cmd, Len(shared_Renamed.cmd)) = ODBC32.SQL_ERROR Then
				DescribeError(ghdbc, ghstmt)
			End If
			shared_Renamed.retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
		End If
		If common.checkforcolumn("photo_path", "sysinfo") = True And common.checkforcolumn("pepdata", "sysinfo") = False Then
			shared_Renamed.cmd = " alter table sysinfo add " & createtables1.leftparen
			shared_Renamed.cmd = shared_Renamed.cmd & " pepdata  char(1)  default('1') NOT NULL"
			shared_Renamed.cmd = shared_Renamed.cmd & createtables1.paren
			If ODBC32.SQLExecDirect(ghstmt, shared_Renamed.cmd, Len(shared_Renamed.cmd)) = ODBC32.SQL_ERROR Then
				DescribeError(ghdbc, ghstmt)
			End If
			shared_Renamed.retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
		End If
		If common.checkforcolumn("pepdata", "sysinfo") = True And common.checkforcolumn("text_formatting", "sysinfo") = False Then
			shared_Renamed.cmd = " alter table sysinfo add " & createtables1.leftparen
			shared_Renamed.cmd = shared_Renamed.cmd & " text_formatting  char(1)  default('0') NOT NULL"
			shared_Renamed.cmd = shared_Renamed.cmd & createtables1.paren
			If ODBC32.SQLExecDirect(ghstmt, shared_Renamed.cmd, Len(shared_Renamed.cmd)) = ODBC32.SQL_ERROR Then
				DescribeError(ghdbc, ghstmt)
			End If
			shared_Renamed.retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
		End If
		If common.checkforcolumn("text_formatting", "sysinfo") = True And common.checkforcolumn("serialreceipt_use", "sysinfo") = False Then
			shared_Renamed.cmd = " alter table sysinfo add " & createtables1.leftparen
			' These three columns go in one ALTER, so the next step checks
			' serialreceipt_next_number, and this step checks serialreceipt_use, to stand for the
			' whole group.
			shared_Renamed.cmd = shared_Renamed.cmd & " serialreceipt_run_table  char(30)  NULL,"
			shared_Renamed.cmd = shared_Renamed.cmd & " serialreceipt_use  char(1)  default('0') NOT NULL,"
			shared_Renamed.cmd = shared_Renamed.cmd & " serialreceipt_next_number char(10)  NULL"
			shared_Renamed.cmd = shared_Renamed.cmd & createtables1.paren
			If ODBC32.SQLExecDirect(ghstmt, shared_Renamed.cmd, Len(shared_Renamed.cmd)) = ODBC32.SQL_ERROR Then
				DescribeError(ghdbc, ghstmt)
			End If
			shared_Renamed.retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
		End If
		If common.checkforcolumn("serialreceipt_next_number", "sysinfo") = True And common.checkforcolumn("serialreceipt_run_prefix", "sysinfo") = False Then
			shared_Renamed.cmd = " alter table sysinfo add " & createtables1.leftparen
			shared_Renamed.cmd = shared_Renamed.cmd & " serialreceipt_run_prefix  char(10)  NULL"
			shared_Renamed.cmd = shared_Renamed.cmd & createtables1.paren
			If ODBC32.SQLExecDirect(ghstmt, shared_Renamed.cmd, Len(shared_Renamed.cmd)) = ODBC32.SQL_ERROR Then
				DescribeError(ghdbc, ghstmt)
			End If
			shared_Renamed.retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
		End If
		' This step runs whenever a column named serialreceipt_run_userid is present, independent
		' of the chain above. It renames the column to serialreceipt_run_table using the syntax of
		' the selected dialect.
		If common.checkforcolumn("serialreceipt_run_userid", "sysinfo") = True Then
			If Form1.DefInstance.Option1.Item(3).Checked = True Then
				shared_Renamed.cmd = " sp_rename 'sysinfo.serialreceipt_run_userid', 'serialreceipt_run_table', 'COLUMN' "
			Else
				shared_Renamed.cmd = " alter table sysinfo Rename column serialreceipt_run_userid TO serialreceipt_run_table;"
			End If
			If ODBC32.SQLExecDirect(ghstmt, shared_Renamed.cmd, Len(shared_Renamed.cmd)) = ODBC32.SQL_ERROR Then
				DescribeError(ghdbc, ghstmt)
			End If
			shared_Renamed.retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
		End If
		
	End Function
	
	Public Sub filters_create()
		
		
	End Sub
	
	Public Sub sorts_create()
		
		
		
		
	End Sub
	
	Public Function assignments_create(ByRef ctype_Renamed As Short) As Short
		
		
		
	End Function
	
	Public Sub serialreceipt_run_create()
		' When the table exists (srunkey is present) but lacks srunmanual, it is dropped with all
		' its rows. The srunkey check below then sees it missing and recreates it with the full
		' column list.
		If common.checkforcolumn("srunmanual", "serialreceipt_run") = False And common.checkforcolumn("srunkey", "serialreceipt_run") = True Then
			common.droptables("serialreceipt_run", "Y")
		End If
		If common.checkforcolumn("srunkey", "serialreceipt_run") = False Then
			shared_Renamed.cmd = " Create table serialreceipt_run ("
			shared_Renamed.cmd = shared_Renamed.cmd & " srunkey       " & Membership.str_numeric & "(13,0) " & Membership.str_identity & " not null,"
			shared_Renamed.cmd = shared_Renamed.cmd & " srunnumber  char(10)       not null,"
			shared_Renamed.cmd = shared_Renamed.cmd & " srunstrtnm  char(10)       null,"
			shared_Renamed.cmd = shared_Renamed.cmd & " srunendnum  char(10)       null,"
			' The start and end key columns have the same numeric(13,0) width as the identity key
			' srunkey.
			shared_Renamed.cmd = shared_Renamed.cmd & " srunstrtky  " & Membership.str_numeric & "(13,0)  not null,"
			shared_Renamed.cmd = shared_Renamed.cmd & " srunendkey  " & Membership.str_numeric & "(13,0)  not null,"
			shared_Renamed.cmd = shared_Renamed.cmd & " srunrundte  " & Membership.str_date & "       null,"
			shared_Renamed.cmd = shared_Renamed.cmd & " sruncount   " & Membership.str_numeric & "(8,0)    not null,"
			shared_Renamed.cmd = shared_Renamed.cmd & " srunpaycnt  " & Membership.str_numeric & "(8,0)    not null, "
			shared_Renamed.cmd = shared_Renamed.cmd & " srunmanual  char(1)            not null,"
			shared_Renamed.cmd = shared_Renamed.cmd & " srunuser    char(30)           not null,"
			shared_Renamed.cmd = shared_Renamed.cmd & " srunprefix  char(4)            not null"
			shared_Renamed.cmd = shared_Renamed.cmd & " ) "
			shared_Renamed.cmd = shared_Renamed.cmd & Membership.str_tablespdata
			If ODBC32.SQLExecDirect(ghstmt, shared_Renamed.cmd, Len(shared_Renamed.cmd)) = ODBC32.SQL_ERROR Then
				DescribeError(ghdbc, ghstmt)
			End If
			shared_Renamed.retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
		End If
		' This retype runs on every call once sruncount exists, not only when the current type
		' differs. It sets both counters to numeric(8,0), the same type the CREATE above gives
		' them.
		If common.checkforcolumn("sruncount", "serialreceipt_run") = True Then
			
			If Form1.DefInstance.Option1.Item(3).Checked = True Then
				' For SQL Server the two ALTER COLUMN statements go in one batch, separated by a
				' semicolon and a line feed. Oracle changes both columns in a single MODIFY
				' clause.
				shared_Renamed.cmd = "alter table serialreceipt_run alter column sruncount numeric(8,0) not null; " & vbLf
				shared_Renamed.cmd = shared_Renamed.cmd & "alter table serialreceipt_run alter column srunpaycnt numeric(8,0) not null;"
			Else
				shared_Renamed.cmd = "alter table serialreceipt_run modify(sruncount number(8,0), srunpaycnt number(8,0))"
			End If
			
			shared_Renamed.retcode = ODBC32.SQLExecDirect(ghstmt, shared_Renamed.cmd, Len(shared_Renamed.cmd))
			If shared_Renamed.retcode = ODBC32.SQL_ERROR Then
				DescribeError(ghdbc, ghstmt)
			End If
			shared_Renamed.retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
		End If
	End Sub
	
	Public Sub keyvalue_create()
		
		' table_code marks an older keyvalue layout. That table is dropped, and any error from the
		' DROP is ignored, so that the kvuser check below finds the column absent and creates the
		' new layout.
		If common.checkforcolumn("table_code", "keyvalue") = True Then
			shared_Renamed.cmd = "DROP TABLE keyvalue"
			If ODBC32.SQLExecDirect(ghstmt, shared_Renamed.cmd, Len(shared_Renamed.cmd)) = ODBC32.SQL_ERROR Then
			End If
			shared_Renamed.retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
		End If
		If common.checkforcolumn("kvuser", "keyvalue") = False Then
			shared_Renamed.cmd = " CREATE TABLE keyvalue("
			shared_Renamed.cmd = shared_Renamed.cmd & "kvuser char(30) NOT NULL,"
			shared_Renamed.cmd = shared_Renamed.cmd & "kvkey char(45) NOT NULL,"
			' kvvalue is the only column of variable width, up to 4000 characters. kvuser and
			' kvkey are fixed-width char columns.
			shared_Renamed.cmd = shared_Renamed.cmd & "kvvalue " & Membership.str_varchar & "(4000) NOT NULL"
			shared_Renamed.cmd = shared_Renamed.cmd & " ) "
			shared_Renamed.cmd = shared_Renamed.cmd & Membership.str_tablespdata
			If ODBC32.SQLExecDirect(ghstmt, shared_Renamed.cmd, Len(shared_Renamed.cmd)) = ODBC32.SQL_ERROR Then
				DescribeError(ghdbc, ghstmt)
			End If
			shared_Renamed.retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
		End If
	End Sub
	
	Public Sub updateViewlist()
		
		PrintLine(createtables1.fnum2, "Update userview and viewlist - new tables")
		Form1.DefInstance.lblStatus.Text = "Update userview and viewlist - new tables"
		' Deleting both codes before inserting them keeps viewlist from getting duplicate rows
		' when this routine runs again.
		shared_Renamed.cmd = "delete  viewlist where vlist_code in ('sre000','spa000')"
		' Return codes in this routine are overwritten by the SQLFreeStmt call without being
		' inspected. A failed statement is therefore not reported and does not stop the ones after
		' it.
		shared_Renamed.retcode = ODBC32.SQLExecDirect(ghstmt, shared_Renamed.cmd, Len(shared_Renamed.cmd))
		shared_Renamed.retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
		shared_Renamed.cmd = "Insert into viewlist (vlist_code, vlist_tnum, vlist_name) values('sre000', '43', 'serialreceipt_full')"
		shared_Renamed.retcode = ODBC32.SQLExecDirect(ghstmt, shared_Renamed.cmd, Len(shared_Renamed.cmd))
		shared_Renamed.retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
		shared_Renamed.cmd = "Insert into viewlist (vlist_code, vlist_tnum, vlist_name) values('spa000', '44', 'serialreceipt_payment_full')"
		shared_Renamed.retcode = ODBC32.SQLExecDirect(ghstmt, shared_Renamed.cmd, Len(shared_Renamed.cmd))
		shared_Renamed.retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
		If Form1.DefInstance.Option1.Item(3).Checked = True Then
			' uviews4 is treated as a row of 6-character slots. Characters 19 to 54 (36
			' characters, six slots) are replaced by three 'sre000' and three 'spa000'. Characters
			' 1 to 18 are kept, and up to 500 characters from position 55 are appended.
			shared_Renamed.cmd = "update userview set uviews4 = substring(uviews4,1,18)+'sre000sre000sre000spa000spa000spa000'+substring(uviews4,55,500) "
			' Only rows whose six slots still hold '(none)' are changed, so user choices already
			' made are kept and a repeat run changes nothing.
			shared_Renamed.cmd = shared_Renamed.cmd & " where substring(uviews4,19,36)='(none)(none)(none)(none)(none)(none)'"
			shared_Renamed.retcode = ODBC32.SQLExecDirect(ghstmt, shared_Renamed.cmd, Len(shared_Renamed.cmd))
			shared_Renamed.retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
			' The same slot scheme applies to uvinsert. Characters 259 to 270 (two 6-character
			' slots) become 'sre000spa000', and only rows where both slots still read '(none)' are
			' changed.
			shared_Renamed.cmd = "update userview set uvinsert = substring(uvinsert,1,258)+'sre000spa000'+substring(uvinsert,271,500) "
			shared_Renamed.cmd = shared_Renamed.cmd & " where substring(uvinsert,259,12)='(none)(none)'"
			shared_Renamed.retcode = ODBC32.SQLExecDirect(ghstmt, shared_Renamed.cmd, Len(shared_Renamed.cmd))
			shared_Renamed.retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
		Else
			' This is the Oracle form of the SQL Server update above, using substr and || for the
			' same 1-based positions.
			shared_Renamed.cmd = "update userview set uviews4 = substr(uviews4,1,18)||'sre000sre000sre000spa000spa000spa000'||substr(uviews4,55,500) "
			shared_Renamed.cmd = shared_Renamed.cmd & " where substr(uviews4,19,36)='(none)(none)(none)(none)(none)(none)'"
			shared_Renamed.retcode = ODBC32.SQLExecDirect(ghstmt, shared_Renamed.cmd, Len(shared_Renamed.cmd))
			shared_Renamed.retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
			shared_Renamed.cmd = "update userview set uvinsert = substr(uvinsert,1,258)||'sre000spa000'||substr(uvinsert,271,500) "
			shared_Renamed.cmd = shared_Renamed.cmd & " where substr(uvinsert,259,12)='(none)(none)'"
			shared_Renamed.retcode = ODBC32.SQLExecDirect(ghstmt, shared_Renamed.cmd, Len(shared_Renamed.cmd))
			shared_Renamed.retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
		End If
	End Sub
End Module
