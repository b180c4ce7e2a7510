' Builds the system tables for a new database by assembling CREATE TABLE text in the shared cmd
' string and sending it through ODBC SQLExecDirect on the shared ghstmt handle. Several tables are
' then seeded with starting rows. Column types come from the shared dialect strings (str_numeric,
' str_varchar, str_date, str_identity, str_money), and every statement ends with str_tablespdata.
' As a result, one body of code serves both branches selected by Form1's Option1(3). Failures go
' to DescribeError with ghdbc and ghstmt, and most routines close the statement with SQLFreeStmt
' before the next one reuses the handle. Because cmd and retcode are shared, routines must run one
' after another, and get_usergroups reads back the group row that userlist_create seeds.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Module systemtables
	''' <summary>
	''' Filled by get_usergroups starting at index 1, so index 0 stays unused. With bounds 0 to 500
	''' it holds at most 500 names. Entries past the count that get_usergroups returns keep whatever
	''' an earlier call stored, so readers should stop at that count.
	''' </summary>
	Public group_name(500) As String
	''' <summary>
	''' Creates account_services_log with log_key as the identity key and every other column
	''' nullable, so a log row can be written with any subset of its fields. Nothing is seeded. The
	''' statement is closed only on success; after an error it is left as DescribeError found it.
	''' </summary>
	Public Sub account_services_log_create(ByRef ctype_Renamed As Short)
		' The statement is built by appending literals to the shared cmd string. The padding
		' spaces inside each literal are only whitespace to the server, so columns can be
		' realigned freely. However, every column except the last must end with a comma and the
		' last must not.
		cmd = " create table account_services_log ("
		' The key's type is str_numeric with precision 13 and scale 0, followed by the
		' str_identity text, so one line produces an auto-numbered key under either dialect
		' without branching here.
		cmd = cmd & " log_key          " & str_numeric & "(13,0) " & str_identity & " not null,"
		cmd = cmd & " log_id          char(10)                   null,"
		cmd = cmd & " log_lnkkey      " & str_numeric & "(13,0)  null,"
		cmd = cmd & " log_lnkfil      char(2)                    null,"
		cmd = cmd & " log_tender      char(6)                    null,"
		' log_message is the only variable-length text column in this table, up to 200 characters.
		' The fixed char columns around it pad shorter values with spaces to their declared width.
		cmd = cmd & " log_message     " & str_varchar & "(200)               null,"
		cmd = cmd & " log_reference   char(10)                   null,"
		cmd = cmd & " log_errorcode   char(6)                    null,"
		cmd = cmd & " log_indicator   char(1)                    null,"
		cmd = cmd & " log_userid      " & str_varchar & "(30)    null,"
		cmd = cmd & " log_date        " & str_date & "           null,"
		' log_batchkey is the one 14-digit numeric here, a digit wider than log_key and
		' log_lnkkey. As the last column it carries no trailing comma.
		cmd = cmd & " log_batchkey    " & str_numeric & "(14,0)  null"
		cmd = cmd & " ) "
		' str_tablespdata is appended after the closing parenthesis, so whatever it holds must be
		' valid at the end of a CREATE TABLE statement in the active dialect. Every creator in
		' this module appends it the same way.
		cmd = cmd & str_tablespdata
		' SQLExecDirect receives the text and its length from Len(cmd). retcode is a shared
		' variable that later routines overwrite, so its value only describes the most recent
		' call.
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		' Only SQL_ERROR counts as failure here. A success-with-info result, or any other code,
		' falls into the Else branch and is treated as success.
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			' SQLFreeStmt with option 0 closes the statement so ghstmt can take the next command.
			' The handle itself stays allocated for the rest of the run.
			retcode = SQLFreeStmt(ghstmt, 0)
		End If
	End Sub
	
	''' <summary>
	''' Creates table_options and, only when the CREATE succeeds, fills it through
	''' update_table_options. A failed CREATE, for example against a table that already exists,
	''' reports the error and skips the fill, so existing rows are left untouched.
	''' </summary>
	Public Sub table_options_create()
		cmd = " create table table_options ("
		' All five columns are NOT NULL, so every row that update_table_options writes must supply
		' each of them.
		cmd = cmd & " options_tablenum           char(2)         not null,"
		cmd = cmd & " options_name          " & str_varchar & "(30) not null,"
		cmd = cmd & " options_display       " & str_varchar & "(30) not null,"
		cmd = cmd & " options_removed       char(1)         not null,"
		cmd = cmd & " options_removable     char(1)         not null"
		cmd = cmd & " ) "
		cmd = cmd & str_tablespdata
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			' The CREATE statement is closed before update_table_options runs, so that routine
			' starts with ghstmt free.
			retcode = SQLFreeStmt(ghstmt, 0)
			update_table_options()
			' Both ghstmt and ghstmt2 are closed after update_table_options returns. Whichever
			' handle was left with an open cursor is therefore reset before the next routine
			' reuses it.
			retcode = SQLFreeStmt(ghstmt, 0)
			retcode = SQLFreeStmt(ghstmt2, 0)
		End If
	End Sub
	
	''' <summary>
	''' Creates pepcounters with an identity pepkey and two required text fields, pepname and
	''' pepuserid. Unlike most creators here it takes no argument, and it seeds nothing.
	''' </summary>
	Public Sub pepcounters_create()
		cmd = " create table pepcounters ("
		cmd = cmd & " pepkey          " & str_numeric & "(13,0) " & str_identity & " not null,"
		cmd = cmd & " pepname           char(60)         not null,"
		cmd = cmd & " pepuserid         char(30)         not null,"
		cmd = cmd & " pepcrdate         " & str_date & " null,"
		' pepcomm is a fixed char(255), so stored comments are padded with spaces to 255
		' characters and readers comparing values should trim them.
		cmd = cmd & " pepcomm           char(255)        null"
		cmd = cmd & " ) "
		cmd = cmd & str_tablespdata
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
		End If
	End Sub
	
	''' <summary>
	''' Creates merchant_account, in which merkey and merid are fixed 12-character NOT NULL codes.
	''' The identity column merprimkey comes last rather than first, which matters only to INSERTs
	''' that give no column list.
	''' </summary>
	Public Sub merchant_account_create(ByRef ctype_Renamed As Short)
		cmd = " create table merchant_account ("
		cmd = cmd & " merkey         char(12)     not null,"
		cmd = cmd & " merid          char(12)     not null,"
		cmd = cmd & " mername        char(60)     not null,"
		cmd = cmd & " merccsave      char(1)                    null,"
		cmd = cmd & " merdefault     char(1)                    null,"
		cmd = cmd & " merevents      char(1)                    null,"
		cmd = cmd & " meruserid      " & str_varchar & "(30)    null,"
		cmd = cmd & " merdate        " & str_date & "           null,"
		cmd = cmd & " mervault     char(1)                      null,"
		' merprimkey is the final column, so it has no trailing comma. A column added after it
		' needs a comma added to this line.
		cmd = cmd & " merprimkey      " & str_numeric & "(13,0) " & str_identity & " not null"
		cmd = cmd & " ) "
		cmd = cmd & str_tablespdata
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
		End If
	End Sub
	
	''' <summary>
	''' Creates themes and, if the CREATE succeeds, seeds one row named 'Browser Default'. The early
	''' style columns are NOT NULL with no default. The later section, button, table-header and
	''' navigation flags carry DEFAULT ('N'). The menu columns state no NULL clause at all and take
	''' the server's default nullability.
	''' </summary>
	Public Sub themes_create()
		cmd = " create table themes ("
		cmd = cmd & "theme_name          " & str_varchar & "(30)      not null,"
		cmd = cmd & " theme_user          " & str_varchar & "(30)      not null,"
		cmd = cmd & " bg_color            " & str_varchar & "(20)      not null,"
		cmd = cmd & " bg_image            " & str_varchar & "(50)      not null,"
		' The five menu_ columns state neither NULL nor NOT NULL, which is why the seed INSERT
		' below can leave them out.
		cmd = cmd & " menu_font           " & str_varchar & "(65),"
		cmd = cmd & " menu_size           char(15),"
		cmd = cmd & " menu_color          " & str_varchar & "(20),"
		cmd = cmd & " menu_bold           char(1),"
		cmd = cmd & " menu_slant          char(1),"
		cmd = cmd & " head_font           " & str_varchar & "(65)      not null,"
		cmd = cmd & " head_size           char(15)         not null,"
		cmd = cmd & " head_color          " & str_varchar & "(20)      not null,"
		cmd = cmd & " head_bold           char(1)          not null,"
		cmd = cmd & " head_slant          char(1)          not null,"
		cmd = cmd & " labelfont           " & str_varchar & "(65)      not null,"
		cmd = cmd & " labelsize           char(15)         not null,"
		cmd = cmd & " labelcolor          " & str_varchar & "(20)      not null,"
		cmd = cmd & " labelbold           char(1)          not null,"
		cmd = cmd & " labelslant          char(1)          not null,"
		cmd = cmd & " datafont            " & str_varchar & "(65)      not null,"
		cmd = cmd & " datasize            char(15)         not null,"
		cmd = cmd & " datacolor           " & str_varchar & "(20)      not null,"
		cmd = cmd & " databold            char(1)          not null,"
		cmd = cmd & " dataslant           char(1)          not null,"
		cmd = cmd & " datahilite          " & str_varchar & "(20)      not null,"
		cmd = cmd & " dataaccent          " & str_varchar & "(20)      not null, "
		' From here on the literals have no leading space. Adjacent parts are still separated by
		' the comma that ends each previous part, so that trailing comma must be kept when
		' editing.
		cmd = cmd & "secheadfont " & str_varchar & "(65)    NULL,"
		cmd = cmd & "secheadsize char(15)                   NULL,"
		cmd = cmd & "secheadcolor " & str_varchar & "(20)   NULL,"
		' The bold and slant flags in this section are NOT NULL with DEFAULT ('N'), so an insert
		' that omits them still satisfies the constraint.
		cmd = cmd & "secheadbold char(1)        DEFAULT ('N') NOT NULL ,"
		cmd = cmd & "secheadslant char(1)       DEFAULT ('N') NOT NULL ,"
		cmd = cmd & "hilitefont " & str_varchar & "(65)     NULL,"
		cmd = cmd & "hilitesize char(15)                    NULL,"
		cmd = cmd & "hilitebold char(1)         DEFAULT ('N') NOT NULL,"
		cmd = cmd & "hiliteslant char(1)        DEFAULT ('N') NOT NULL,"
		cmd = cmd & "accentfont " & str_varchar & "(65)     NULL,"
		cmd = cmd & "accentsize char(15)                    NULL,"
		cmd = cmd & "accentbold char(1)         DEFAULT ('N') NOT NULL,"
		cmd = cmd & "accentslant char(1)        DEFAULT ('N') NOT NULL,"
		cmd = cmd & "buttonfont " & str_varchar & "(65)     NULL,"
		cmd = cmd & "buttonsize char(15)                    NULL,"
		cmd = cmd & "buttoncolor " & str_varchar & "(20)    NULL,"
		cmd = cmd & "buttonbgcolor " & str_varchar & "(20)  NULL,"
		cmd = cmd & "buttonbold char(1)         DEFAULT ('N') NOT NULL,"
		cmd = cmd & "buttonslant char(1)        DEFAULT ('N') NOT NULL,"
		cmd = cmd & "evenrowbgcolor " & str_varchar & "(20) NULL,"
		cmd = cmd & "oddrowbgcolor " & str_varchar & "(20)  NULL,"
		cmd = cmd & "tblheadfont " & str_varchar & "(65)    NULL,"
		cmd = cmd & "tblheadsize char(15)                   NULL,"
		cmd = cmd & "tblheadcolor " & str_varchar & "(20)   NULL,"
		cmd = cmd & "tblheadbgcolor " & str_varchar & "(20) NULL,"
		cmd = cmd & "tblheadbold char(1)        DEFAULT ('N') NOT NULL,"
		cmd = cmd & "tblheadslant char(1)       DEFAULT ('N') NOT NULL,"
		cmd = cmd & "navfont " & str_varchar & "(65)        NULL,"
		cmd = cmd & "navsize char(15)                       NULL,"
		cmd = cmd & "navbold char(1)            DEFAULT ('N') NOT NULL,"
		cmd = cmd & "navslant char(1)           DEFAULT ('N') NOT NULL,"
		cmd = cmd & "navbgcolor " & str_varchar & "(20)     NULL,"
		cmd = cmd & "navregcolor " & str_varchar & "(20)    NULL,"
		cmd = cmd & "navhilitecolor " & str_varchar & "(20) NULL,"
		' navactivecolor is the last column, so it ends without a comma before the closing
		' parenthesis.
		cmd = cmd & "navactivecolor " & str_varchar & "(20) NULL"
		cmd = cmd & " ) "
		cmd = cmd & str_tablespdata
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		' Seeding happens only inside the success branch, so rerunning against an existing themes
		' table adds no second default row.
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			' The seed names 33 columns and must supply 33 values in the same order. Nullable
			' font, size and colour columns of the later sections are not named and stay NULL.
			' labelslant is listed before labelbold, the reverse of the table order; both receive
			' 'N', so the swap has no effect.
			cmd = "insert into themes (theme_name, theme_user,bg_color, bg_image, head_font, head_size, head_color, head_bold,head_slant,"
			cmd = cmd & "labelfont, labelsize, labelcolor,labelslant,labelbold, datafont, datasize, datacolor, databold,dataslant, datahilite,"
			cmd = cmd & "dataaccent,secheadbold,secheadslant,hilitebold,hiliteslant,accentbold,accentslant,buttonbold,buttonslant,tblheadbold,"
			cmd = cmd & "tblheadslant,navbold,navslant)"
			' str_df_user is concatenated without quotes, so it must already be a complete SQL
			' value such as a quoted literal or an expression. bg_color is NOT NULL and receives a
			' single space rather than a colour name.
			cmd = cmd & " values('Browser Default'," & str_df_user & ", ' ', '/mill/images/backgrounds/Backgrnd.gif', 'Times New Roman', '16pt', '#000060', 'N','N',"
			' databold is the one label or data flag seeded as 'Y'. datahilite gets 'Red' here,
			' and dataaccent gets 'Green' at the start of the next line.
			cmd = cmd & "'Courier New', '10pt', 'Black','N','N', 'Courier New', '10pt', 'Black', 'Y','N', 'Red',"
			' The twelve trailing 'N' values fill the bold and slant flags from secheadbold
			' through navslant, the same value their column defaults would supply.
			cmd = cmd & "'Green','N','N','N','N','N','N','N','N','N','N','N','N')"
			retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
			If retcode = SQL_ERROR Then
				DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
			End If
		End If
	End Sub
	
	''' <summary>
	''' Creates systemplate, then recreates seq_systemplate and calls createtriggers_orcl(288). The
	''' sequence and trigger steps run only if the CREATE TABLE succeeds. Because the sequence is
	''' dropped first, a fresh build always restarts numbering at the sequence's start value.
	''' </summary>
	Public Sub systemplate_create_oracle(ByRef ctype_Renamed As Short)
		cmd = "create table systemplate("
		cmd = cmd & "syskey      " & str_numeric & "(13,0) " & str_identity & " not null,"
		cmd = cmd & "sysworld   char(30)      null,"
		cmd = cmd & "sysuser    " & str_varchar & "(30)   null,"
		cmd = cmd & "sysdefault char(1)       null,"
		cmd = cmd & "sysdispnm  " & str_varchar & "(30)   null,"
		cmd = cmd & "systable   char(4)       null,"
		cmd = cmd & "sysmode    " & str_varchar & "(30)   null,"
		cmd = cmd & "systype    char(6)       null,"
		' sysstring takes up to 4000 characters through str_varchar and is the widest column in
		' this table.
		cmd = cmd & "sysstring  " & str_varchar & "(4000) null"
		cmd = cmd & ")"
		cmd = cmd & str_tablespdata
		' The CREATE result is tested directly instead of through retcode, so retcode still holds
		' whatever the previous routine left in it.
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			cmd = "drop sequence seq_systemplate"
			' DoEvents lets the form repaint and process pending messages between the DDL calls,
			' which can be slow on the server.
			System.Windows.Forms.Application.DoEvents()
			' The DROP result is not acted on, since the If body is empty. A sequence that does
			' not exist yet, as on a first build, therefore neither stops the routine nor calls
			' DescribeError.
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			End If
			retcode = SQLFreeStmt(ghstmt, 0)
			' seq_systemplate starts at 5001 and steps by 1. Its maxvalue, 9999999999999, has 13
			' digits, the same width as syskey's numeric(13,0), so every value the sequence can
			' issue fits that column. ORDER makes values come out in request order.
			cmd = "Create sequence seq_systemplate"
			cmd = cmd & " increment by 1"
			cmd = cmd & " start with 5001"
			cmd = cmd & " maxvalue 9999999999999"
			cmd = cmd & " order"
			System.Windows.Forms.Application.DoEvents()
			' Unlike the DROP, a failed CREATE SEQUENCE is reported. The routine still goes on to
			' close the statement and create the triggers.
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				DescribeError(ghdbc, ghstmt)
			End If
			retcode = SQLFreeStmt(ghstmt, 0)
			' Triggers are created last, after the table and the sequence exist. This call runs
			' even when the CREATE SEQUENCE above reported an error.
			createtriggers_orcl(288)
		End If
	End Sub
	''' <summary>
	''' Picks how systemplate is built. With Option1(3) checked, it only hands the 'SQL scripts'
	''' file to createscripts_sql and never runs the inline CREATE. Otherwise it builds the table,
	''' sequence and triggers through systemplate_create_oracle, then passes the 'Oraclescripts'
	''' file to createscripts_oracle.
	''' </summary>
	Public Sub systemplate_create(ByRef ctype_Renamed As Short)
		Dim fname As String
		If Form1.DefInstance.Option1(3).Checked Then
			fname = homedir & "\SQL scripts\systemplate create table.sql"
			createscripts_sql(fname)
		Else
			systemplate_create_oracle(ctype_Renamed)
			fname = homedir & "\Oraclescripts\systemplate.sql"
			' The script runs after systemplate_create_oracle returns, whether or not that routine
			' reported an error, so on a clean build the table, sequence and triggers already
			' exist when it starts.
			createscripts_oracle(fname)
		End If
	End Sub
	
	''' <summary>
	''' Creates the single-column autoid table and seeds it with one row holding 1, inserted only if
	''' the CREATE succeeded. Neither statement is closed here, so the next routine picks up ghstmt
	''' as left. numeric(10,0) caps the stored value at 9999999999.
	''' </summary>
	Public Sub autoid_create(ByRef ctype_Renamed As Short)
		cmd = "create table autoid("
		cmd = cmd & "autoid " & str_numeric & "(10,0) not null"
		cmd = cmd & ")"
		cmd = cmd & str_tablespdata
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			' One seed row means a fresh build holds exactly one autoid value. A rerun fails at
			' the CREATE and so adds no second row.
			cmd = "insert into autoid (autoid) values (1) "
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				DescribeError(ghdbc, ghstmt)
			End If
		End If
	End Sub
	
	''' <summary>
	''' Same pattern as autoid_create for pendingid: one numeric(10,0) column and one seed row of 1,
	''' inserted only after a successful CREATE, so a rerun against an existing table adds nothing.
	''' </summary>
	Public Sub pendingid_create(ByRef ctype_Renamed As Short)
		cmd = "create table pendingid("
		cmd = cmd & "pendingid " & str_numeric & "(10,0) not null"
		cmd = cmd & ")"
		cmd = cmd & str_tablespdata
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			cmd = "insert into pendingid (pendingid) values (1) "
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				DescribeError(ghdbc, ghstmt)
			End If
		End If
	End Sub
	
	''' <summary>
	''' Creates fieldlst, fills it through fieldlst_sql or fieldlst_oracle depending on Option1(3),
	''' and then replays 'fieldlst update.sql' from the matching scripts folder one line at a time.
	''' A failed CREATE returns at once, so neither the fill nor the script touches an existing
	''' table.
	''' </summary>
	Public Sub fieldlst_create(ByRef ctype_Renamed As Short)
		cmd = "create table fieldlst("
		' table_name and column_name are the only NOT NULL columns. Every other attribute may be
		' left NULL by the fill routines and the update script.
		cmd = cmd & " table_name   " & str_varchar & "(128) NOT NULL ,"
		cmd = cmd & " column_name  " & str_varchar & "(128) NOT NULL ,"
		cmd = cmd & " datatype     " & str_varchar & "(128) NULL ,"
		cmd = cmd & " prec         " & str_numeric & "(5,0) NULL ,"
		cmd = cmd & " scale        " & str_numeric & "(10,0) NULL ,"
		cmd = cmd & " length       " & str_numeric & "(5,0) NULL ,"
		cmd = cmd & " nullable     " & str_numeric & "(5,0) NULL ,"
		cmd = cmd & " identcol     " & str_numeric & "(5,0) NULL ,"
		cmd = cmd & " reference    " & str_varchar & "(128) NULL ,"
		cmd = cmd & " column_alias " & str_varchar & "(128) NULL ,"
		cmd = cmd & " displaytype  " & str_varchar & "(1) NULL ,"
		cmd = cmd & " colid        " & str_numeric & "(5,0) NULL ,"
		cmd = cmd & " syscolind    " & str_varchar & "(1) NULL )"
		cmd = cmd & str_tablespdata
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
			Exit Sub
		End If
		' The CREATE statement is closed before the fill routine runs, so that routine starts on a
		' free ghstmt.
		retcode = SQLFreeStmt(ghstmt, 0)
		' The same Option1(3) test picks both the fill routine here and the script folder below,
		' so the two always come from the same branch.
		If Form1.DefInstance.Option1(3).Checked Then
			fieldlst_sql()
		Else
			fieldlst_oracle()
		End If
		' The status label shows which step is running. It is cleared only on normal completion,
		' so the early exit for a missing script leaves this text on screen.
		Form1.DefInstance.lblStatus.Text = "fieldlst - running update script"
		System.Windows.Forms.Application.DoEvents()
		Dim fnum As Short
		' FreeFile returns the next unused file number. That number is actually taken only once
		' FileOpen succeeds.
		fnum = FreeFile
		' Resume Next covers just the FileOpen call. A missing or locked script sets Err instead
		' of raising, and the test below turns that into a message box and an early return.
		On Error Resume Next
		If Form1.DefInstance.Option1(3).Checked Then
			' homedir is trimmed here before the folder and file name are appended. The file is
			' opened shared for reading only.
			FileOpen(fnum, Trim(homedir) & "\SQL scripts\fieldlst update.sql", OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
		Else
			FileOpen(fnum, Trim(homedir) & "\Oraclescripts\fieldlst update.sql", OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
		End If
		' A positive Err.Number means FileOpen failed. The routine stops before reading, and
		' fieldlst keeps whatever the fill routine wrote.
		If Err.Number > 0 Then
			MsgBox("Error:" & ErrorToString(Err.Number) & "on File: fieldlst update.sql")
			Exit Sub
		End If
		' Normal error handling is restored so that failures inside the read loop raise instead of
		' being skipped silently.
		On Error GoTo 0
		Dim scriptline As String
		' Each script line is treated as one complete statement. Lines are never joined, so a
		' statement split over several lines would be sent as separate fragments.
		Do While Not EOF(fnum)
			System.Windows.Forms.Application.DoEvents()
			scriptline = ""
			scriptline = LineInput(fnum) ' read a whole line.
			' Blank and whitespace-only lines are skipped without any call to the server.
			If Trim(scriptline) = "" Then
				GoTo nextline
			End If
			If Mid(scriptline, 1, 2) = "/*" Then
				GoTo nextline
			End If
			' The line goes to the server exactly as read, including any trailing terminator it
			' contains, so script lines must be acceptable to the ODBC driver in that form.
			retcode = SQLExecDirect(ghstmt, scriptline, Len(scriptline))
			' Any nonzero result, including success-with-info, goes to DescribeError. The loop
			' then carries on with the next line, so one failing statement does not stop the
			' script.
			If retcode Then
				DescribeError(ghdbc, ghstmt)
			End If
			' Closing the statement after every line keeps ghstmt reusable even when a script line
			' returned a result set.
			retcode = SQLFreeStmt(ghstmt, 0)
nextline:
		Loop
		' The file is closed only on this path. The earlier early return happens before any file
		' was opened, so nothing is left open there.
		FileClose(fnum)
		Form1.DefInstance.lblStatus.Text = ""
	End Sub
	
	''' <summary>
	''' Builds filters only when ctype_Renamed is 0, which is also its default. A call with no
	''' argument creates the table, and any other value does nothing. No result is assigned, so the
	''' function returns 0.
	''' </summary>
	Public Function filters_create(Optional ByRef ctype_Renamed As Short = 0) As Short
		If ctype_Renamed = 0 Then
			cmd = "CREATE TABLE filters ("
			cmd = cmd & "user_name   " & str_varchar & " (30)  NOT NULL ,"
			cmd = cmd & "filter_name " & str_varchar & " (30)  NOT NULL ,"
			cmd = cmd & "file_number " & str_varchar & " (2)   NOT NULL ,"
			cmd = cmd & "line_number " & str_numeric & "(4, 0) NOT NULL ,"
			cmd = cmd & "criteria    " & str_varchar & " (150) NOT NULL ,"
			cmd = cmd & "details     " & str_varchar & " (200) NOT NULL ,"
			' The identity column sits after details rather than first. Its position matters only
			' to INSERTs that omit a column list.
			cmd = cmd & "primarykey      " & str_numeric & "(13,0) " & str_identity & " not null,"
			cmd = cmd & "profiles_active        char(1)      not null,"
			cmd = cmd & "snapshot_active        char(1)      not null,"
			cmd = cmd & "link_file  " & str_varchar & " (2)  NULL "
			cmd = cmd & ")"
			cmd = cmd & str_tablespdata
			' There is no SQLFreeStmt after this on either outcome, so the next routine uses
			' ghstmt as it stands.
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				DescribeError(ghdbc, ghstmt)
			End If
		End If
	End Function
	''' <summary>
	''' Creates prototype_name. protoactive is the one NOT NULL column besides the identity
	''' protokey, so every insert must supply it. No result is assigned, so the function returns 0.
	''' </summary>
	Public Function prototype_name_create(ByRef ctype_Renamed As Short) As Short
		cmd = " create table prototype_name ("
		cmd = cmd & " protokey          " & str_numeric & "(13,0) " & str_identity & " not null,"
		cmd = cmd & " protodate         " & str_date & "              null,"
		cmd = cmd & " protouserid       " & str_varchar & "(30)       null,"
		cmd = cmd & " protoname         " & str_varchar & "(100)      NULL,"
		cmd = cmd & " protolnkfil       char(2)                       null,"
		cmd = cmd & " protolnkkey       " & str_numeric & "(13,0)     null,"
		cmd = cmd & " protoactive       Char(1)                       not null,"
		cmd = cmd & " protorowtype      char(6)                       null"
		cmd = cmd & " ) "
		cmd = cmd & str_tablespdata
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
		End If
	End Function
	''' <summary>
	''' Creates online_import_mapping, in which every column except infldnum and mapuserid is
	''' required. No result is assigned, so the function returns 0.
	''' </summary>
	Public Function online_import_mapping_create(ByRef ctype_Renamed As Short) As Short
		cmd = " create table online_import_mapping ("
		cmd = cmd & " mapkey          " & str_numeric & "(13,0) " & str_identity & " not null,"
		cmd = cmd & " mapname         char(100) not null,"
		cmd = cmd & " millfnum        " & str_numeric & "(10,0) not null,"
		cmd = cmd & " millfield       char(10) not null,"
		cmd = cmd & " special         char(10) not null,"
		cmd = cmd & " infldname       char(255) not null,"
		cmd = cmd & " infldnum        " & str_numeric & "(10, 0) null,"
		cmd = cmd & " mapuserid       " & str_varchar & "(30) null,"
		' pendingrownum is written literally as integer instead of through a dialect string, so
		' the same type name is sent to both server branches.
		cmd = cmd & " pendingrownum   integer       NOT NULL,"
		cmd = cmd & " infilename      " & str_varchar & "(255)  NOT NULL,"
		cmd = cmd & " autorunexam          char(60)  not null"
		cmd = cmd & " ) "
		cmd = cmd & str_tablespdata
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
		End If
	End Function
	
	''' <summary>
	''' Creates alerts with a 4000-character alerttext and three str_date columns. alertlock is the
	''' only required column apart from the identity alertkey. No result is assigned, so the
	''' function returns 0.
	''' </summary>
	Public Function alerts_create(ByRef ctype_Renamed As Short) As Short
		cmd = " create table alerts ("
		cmd = cmd & " alertkey        " & str_numeric & "(13,0) " & str_identity & " not null,"
		cmd = cmd & " alertstart      " & str_date & "  null,"
		cmd = cmd & " alertstop       " & str_date & "  null,"
		cmd = cmd & " alerttext       " & str_varchar & "(4000)               null,"
		cmd = cmd & " alertactv       char(1)                    null,"
		cmd = cmd & " alertcrdt       " & str_date & "  null,"
		cmd = cmd & " alertlock       char(1)           not null"
		cmd = cmd & " ) "
		cmd = cmd & str_tablespdata
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
		End If
	End Function
	''' <summary>
	''' Creates edirectoryinfo: an identity key plus three nullable columns, with the message text
	''' taking up to 4000 characters. Nothing is seeded, and the function returns 0.
	''' </summary>
	Public Function edirectoryinfo_create(ByRef ctype_Renamed As Short) As Short
		cmd = " create table edirectoryinfo ("
		cmd = cmd & " einfokey               " & str_numeric & "(13,0) " & str_identity & " not null,"
		cmd = cmd & " einfoemail             " & str_varchar & "(200)  null,"
		cmd = cmd & " einfomessagetype       char(6)   null,"
		cmd = cmd & " einfomessage           " & str_varchar & "(4000)  null"
		cmd = cmd & " ) "
		cmd = cmd & str_tablespdata
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
		End If
	End Function
	
	''' <summary>
	''' Creates advisories with 26 columns, all nullable except the identity advkey. advamount takes
	''' its type from str_money, and advtime and advcheck take theirs from str_date. The statement
	''' is not closed afterwards on either outcome.
	''' </summary>
	Public Sub advisories_create(ByRef ctype_Renamed As Short)
		cmd = "create table advisories("
		cmd = cmd & "advkey      " & str_numeric & "(13,0) " & str_identity & " not null,"
		cmd = cmd & "advname     char(50)       null,"
		cmd = cmd & "advuser     char(30)       null,"
		cmd = cmd & "advcat      char(6)        null,"
		cmd = cmd & "advstat     char(30)       null,"
		cmd = cmd & "advaflag    char(1)        null,"
		cmd = cmd & "adveflag    char(1)        null,"
		cmd = cmd & "advlflag    char(1)        null,"
		cmd = cmd & "advrflag    char(1)        null,"
		cmd = cmd & "advtflag    char(1)        null,"
		cmd = cmd & "advemail    char(255)      null,"
		cmd = cmd & "advfile     char(3)        null,"
		cmd = cmd & "advtype     char(6)        null,"
		cmd = cmd & "advdoc      char(255)      null,"
		cmd = cmd & "advrept     char(100)      null,"
		cmd = cmd & "advresp     char(30)       null,"
		cmd = cmd & "advdkey     " & str_numeric & "(13,0) null,"
		cmd = cmd & "advid       char(10)       null,"
		cmd = cmd & "advcname    char(200)      null,"
		cmd = cmd & "advsmash    char(30)       null,"
		cmd = cmd & "advamount   " & str_money & " null,"
		cmd = cmd & "advmsg      char(255)      null,"
		cmd = cmd & "advtime     " & str_date & " null,"
		cmd = cmd & "advsnzint   " & str_numeric & "(13,0) null,"
		cmd = cmd & "advcheck    " & str_date & " null,"
		' advdecode is char(300), the widest fixed-width text here. A char column pads stored
		' values with spaces to its width, so readers comparing values should trim them.
		cmd = cmd & "advdecode   char(300) null"
		cmd = cmd & ")"
		cmd = cmd & str_tablespdata
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
	End Sub
	''' <summary>
	''' Builds assignments only when ctype_Renamed is 0. Unlike filters_create the argument is
	''' required, so a caller must pass 0 explicitly to get the table. asgncoluse and asgnactive are
	''' the only NOT NULL columns besides the identity key.
	''' </summary>
	Public Function assignments_create(ByRef ctype_Renamed As Short) As Short
		If ctype_Renamed = 0 Then
			cmd = "create table assignments("
			cmd = cmd & "asgnkey     " & str_numeric & "(13,0) " & str_identity & " not null,"
			cmd = cmd & "asgnname    char(50)       null,"
			cmd = cmd & "asgnuser    char(30)       null,"
			cmd = cmd & "asgnpwd     char(255)      null,"
			cmd = cmd & "asgncat     char(6)        null,"
			cmd = cmd & "asgnstatus  char(30)       null,"
			cmd = cmd & "asgnrunint  " & str_numeric & "(13,0) null,"
			' asgnstate holds up to 4000 characters through str_varchar, while asgncodes and
			' asgndecode use fixed char widths of 200 and 600.
			cmd = cmd & "asgnstate   " & str_varchar & "(4000) null,"
			cmd = cmd & "asgnaflag   char(1)        null,"
			cmd = cmd & "asgneflag   char(1)        null,"
			cmd = cmd & "asgnlflag   char(1)        null,"
			cmd = cmd & "asgnrflag   char(1)        null,"
			cmd = cmd & "asgntflag   char(1)        null,"
			cmd = cmd & "asgnfile    char(3)        null,"
			cmd = cmd & "asgnid      char(10)       null,"
			cmd = cmd & "asgntype    char(6)        null,"
			cmd = cmd & "asgndoc     char(255)      null,"
			cmd = cmd & "asgnrept    char(100)      null,"
			cmd = cmd & "asgnresp    char(30)       null,"
			cmd = cmd & "asgnmsg     char(255)      null,"
			cmd = cmd & "asgnemail   char(255)      null,"
			' asgntarget here and asgnamount below both use str_money, so both follow whatever
			' money type the active dialect defines.
			cmd = cmd & "asgntarget  " & str_money & " null,"
			cmd = cmd & "asgnamount  " & str_money & " null,"
			cmd = cmd & "asgntime    " & str_date & " null,"
			cmd = cmd & "asgnrun     char(30)       null,"
			cmd = cmd & "asgndur     " & str_numeric & "(13,0) null,"
			cmd = cmd & "asgncodes   char(200)      null,"
			cmd = cmd & "asgndecode  char(600)      null,"
			cmd = cmd & "asgnworktb  char(30)            null,"
			cmd = cmd & "asgncoluse  char(20)        not null,"
			cmd = cmd & "asgnpmdate  " & str_date & "    null,"
			cmd = cmd & "asgnactive  char(1)         not null"
			cmd = cmd & ")"
			cmd = cmd & str_tablespdata
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				DescribeError(ghdbc, ghstmt)
			End If
		End If
	End Function
	
	''' <summary>
	''' Creates sorts when ctype_Renamed is 0 or omitted. A row stores up to five sort fields, each
	''' with a one-character order flag, all nullable, so a sort can use fewer than five keys.
	''' userid, filenum, sort_name and the two active flags are required.
	''' </summary>
	Public Function sorts_create(Optional ByRef ctype_Renamed As Short = 0) As Short
		If ctype_Renamed = 0 Then
			cmd = "CREATE TABLE sorts ("
			cmd = cmd & "userid     " & str_varchar & " (30) NOT NULL ,"
			cmd = cmd & "filenum    " & str_varchar & " (2)  NOT NULL ,"
			' The space between the type and its length, as in ' (10)', is accepted by SQL and
			' changes nothing.
			cmd = cmd & "sortfield1 " & str_varchar & " (10) NULL ,"
			cmd = cmd & "order1     " & str_varchar & " (1)  NULL ,"
			cmd = cmd & "sortfield2 " & str_varchar & " (10) NULL ,"
			cmd = cmd & "order2     " & str_varchar & " (1)  NULL ,"
			cmd = cmd & "sortfield3 " & str_varchar & " (10) NULL ,"
			cmd = cmd & "order3     " & str_varchar & " (1)  NULL ,"
			cmd = cmd & "sortfield4 " & str_varchar & " (10) NULL ,"
			cmd = cmd & "order4     " & str_varchar & " (1)  NULL ,"
			cmd = cmd & "sortfield5 " & str_varchar & " (10) NULL ,"
			cmd = cmd & "order5     " & str_varchar & " (1)  NULL ,"
			' The identity column sits between the sort fields and sort_name. Only INSERTs without
			' a column list depend on that position.
			cmd = cmd & "primarykey " & str_numeric & "(13,0) " & str_identity & " not null,"
			cmd = cmd & "sort_name  " & str_varchar & "(30)  not null,"
			cmd = cmd & "profiles_active        char(1)      not null,"
			cmd = cmd & "snapshot_active        char(1)      not null,"
			cmd = cmd & "link_file  " & str_varchar & " (2)  NULL "
			cmd = cmd & ")"
			cmd = cmd & str_tablespdata
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				DescribeError(ghdbc, ghstmt)
			End If
		End If
	End Function

	''' <summary>
	''' Creates sysinfo, the wide settings table, and on success inserts its single starting row.
	''' Most flag columns are NOT NULL with no default, so the seed INSERT names each of them.
	''' Nullable columns such as search_col7 to 20 and the slist, plist and ade columns past the
	''' sixth stay NULL.
	''' </summary>
	Public Sub sysinfo_create(ByRef ctype_Renamed As Short)
		Dim rennames As Boolean
		' rennames is set to True and never changed, so the 'Case rennames' branch below is the
		' one taken when Option1(3) is checked.
		rennames = True
		cmd = "CREATE TABLE sysinfo ("
		' The path columns are 75-character varchar values and NOT NULL. The seed fills them with
		' network paths that differ between the two branches.
		cmd = cmd & "report_path         " & str_varchar & " (75)  NOT NULL ,"
		cmd = cmd & "report_output       " & str_varchar & " (75)  NOT NULL ,"
		cmd = cmd & "template_path       " & str_varchar & " (75)  NOT NULL ,"
		cmd = cmd & "institution_name    " & str_varchar & " (60)  NOT NULL ,"
		cmd = cmd & "mill_internet_path  " & str_varchar & " (75)  NOT NULL ,"
		cmd = cmd & "sql_database        " & str_varchar & " (30)  NOT NULL,"
		cmd = cmd & "version             " & str_varchar & " (30)  NULL,"
		cmd = cmd & "registration        " & str_varchar & " (30)  NULL,"
		cmd = cmd & "max_frequency       " & str_numeric & " (6,0) NULL,"
		cmd = cmd & "GNP_search          char(1)               NOT NULL,"
		cmd = cmd & "default_UNC         " & str_varchar & " (128) NULL,"
		cmd = cmd & "site_license        " & str_varchar & " (35)    null,"
		cmd = cmd & "site_code           " & str_varchar & " (20)    null,"
		cmd = cmd & "site_replicate      char(1)        not null,"
		cmd = cmd & "site_repl_server    " & str_varchar & " (128)   null,"
		' match_tender_default is a required char(6) and is seeded with a single space.
		cmd = cmd & "match_tender_default     char(6)    not null,"
		cmd = cmd & "super_delete_warning     char(1)    not null,"
		cmd = cmd & "ecomm_pub_00             char(1)    not null,"
		cmd = cmd & "ecomm_upd_00             char(1)    not null,"
		cmd = cmd & "ecomm_pub_01             char(1)    not null,"
		cmd = cmd & "ecomm_upd_01             char(1)    not null,"
		cmd = cmd & "ecomm_pub_02             char(1)    not null,"
		cmd = cmd & "ecomm_upd_02             char(1)    not null,"
		cmd = cmd & "ecomm_pub_03             char(1)    not null,"
		cmd = cmd & "ecomm_upd_03             char(1)    not null,"
		cmd = cmd & "ecomm_pub_04             char(1)    not null,"
		cmd = cmd & "ecomm_upd_04             char(1)    not null,"
		cmd = cmd & "ecomm_pub_05             char(1)    not null,"
		cmd = cmd & "ecomm_upd_05             char(1)    not null,"
		cmd = cmd & "ecomm_pub_06             char(1)    not null,"
		cmd = cmd & "ecomm_upd_06             char(1)    not null,"
		cmd = cmd & "ecomm_pub_07             char(1)    not null,"
		cmd = cmd & "ecomm_upd_07             char(1)    not null,"
		cmd = cmd & "ecomm_pub_08             char(1)    not null,"
		cmd = cmd & "ecomm_upd_08             char(1)    not null,"
		' ecomm flags exist only for 00 to 09, 26, 28, 69 and 81, each as a pub and upd pair; the
		' last three pairs are declared further down. The seed gives every pub column '0' and
		' every upd column 'N'.
		cmd = cmd & "ecomm_pub_26             char(1)    not null,"
		cmd = cmd & "ecomm_upd_26             char(1)    not null,"
		cmd = cmd & "ecomm_pub_28             char(1)    not null,"
		cmd = cmd & "ecomm_upd_28             char(1)    not null,"
		cmd = cmd & "display_type             char(1)    not null,"
		cmd = cmd & "update_directly          char(1)    not null,"
		' degree_of_separation is numeric(3,0), so it holds 0 to 999, and it is seeded with 5.
		cmd = cmd & "degree_of_separation     " & str_numeric & " (3,0)    not null,"
		' The twenty search_col columns are char(11). Seeded codes such as 'coreconst v' fill all
		' eleven characters, and shorter codes are space-padded to that width by the column type.
		cmd = cmd & " search_col1            char(11) null,"
		cmd = cmd & " search_col2            char(11) null,"
		cmd = cmd & " search_col3            char(11) null,"
		cmd = cmd & " search_col4            char(11) null,"
		cmd = cmd & " search_col5            char(11) null,"
		cmd = cmd & " search_col6            char(11) null,"
		cmd = cmd & " search_col7            char(11) null,"
		cmd = cmd & " search_col8            char(11) null,"
		cmd = cmd & " search_col9            char(11) null,"
		cmd = cmd & " search_col10           char(11) null,"
		cmd = cmd & " search_col11           char(11) null,"
		cmd = cmd & " search_col12           char(11) null,"
		cmd = cmd & " search_col13           char(11) null,"
		cmd = cmd & " search_col14           char(11) null,"
		cmd = cmd & " search_col15           char(11) null,"
		cmd = cmd & " search_col16           char(11) null,"
		cmd = cmd & " search_col17           char(11) null,"
		cmd = cmd & " search_col18           char(11) null,"
		cmd = cmd & " search_col19           char(11) null,"
		cmd = cmd & " search_col20           char(11) null,"
		cmd = cmd & " ecomm_email            char(70) null,"
		cmd = cmd & " password_user_change   char(1) NOT NULL,"
		' The password rules are plain integers, all required. The seed sets frequency 0, minimum
		' length 6, minimum numeric 2 and minimum alpha 4, with capital and special minimums 0.
		cmd = cmd & " password_frequency     integer NOT NULL,"
		cmd = cmd & " password_min_length    integer NOT NULL,"
		cmd = cmd & " password_min_numeric   integer NOT NULL,"
		cmd = cmd & " pref_address_check     char(1) NOT NULL, "
		cmd = cmd & " journal_credithonor    char(1) NOT NULL,"
		cmd = cmd & " password_min_alpha     integer NOT NULL,"
		cmd = cmd & " ecomm_pub_09           char(1)    not null,"
		cmd = cmd & " ecomm_upd_09           char(1)    not null,"
		' Each mask's width equals its seeded length: '#####9999' is 9 characters for char(9), the
		' card mask is 16 for char(16), and the bank-account mask is 20 for char(20). A longer
		' mask would not fit its column.
		cmd = cmd & " ssn_display_mask       char(9)    not null,"
		cmd = cmd & " cc_display_mask        char(16)   not null,"
		cmd = cmd & " bankaccnt_display_mask char(20)   not null,"
		cmd = cmd & " update_linked_trans    char(1)    NOT NULL, "
		cmd = cmd & " update_payment_trans   char(1)    NOT NULL, "
		cmd = cmd & " screen_resolution      char(1)    NOT NULL, "
		' The six match_level integers are seeded as 1, 0, 2, 11, 4 and 13, in the order level1_a,
		' level1_b, level2_a, level2_b, level3_a, level3_b.
		cmd = cmd & " match_level1_a         integer    NOT NULL, "
		cmd = cmd & " match_level1_b         integer    NOT NULL, "
		cmd = cmd & " match_level2_a         integer    NOT NULL, "
		cmd = cmd & " match_level2_b         integer    NOT NULL, "
		cmd = cmd & " match_level3_a         integer    NOT NULL, "
		cmd = cmd & " match_level3_b         integer    NOT NULL, "
		cmd = cmd & " matchautol1            char(1)    NOT NULL ,"
		cmd = cmd & " matchautol2            char(1)    NOT NULL ,"
		cmd = cmd & " matchautol3            char(1)    NOT NULL ,"
		cmd = cmd & " benefitdeliverydate    integer    NOT NULL,"
		cmd = cmd & " spouse_button_label    char(1)    NOT NULL,"
		cmd = cmd & " verus_id               char(12)        NULL,"
		cmd = cmd & " verus_key              char(12)        NULL,"
		cmd = cmd & " verus_allow_ccsave     char(1)     not NULL, "
		cmd = cmd & " comment_formatting     char(1)     not null,"
		cmd = cmd & " ecomm_pub_81           char(1)     not NULL,"
		cmd = cmd & " ecomm_upd_81           char(1)     not NULL,"
		cmd = cmd & " old_match_through          char(1)    not null,"
		cmd = cmd & " mp_schedule_auto_create    char(1)    not null,"
		cmd = cmd & " ecomm_pub_69           char(1)     not NULL,"
		cmd = cmd & " ecomm_upd_69           char(1)     not NULL,"
		cmd = cmd & " copy_to_clipboard      char(1)     not NULL,  "
		' fy_start_month is char(2), so the seed stores '01' as text, keeping its leading zero.
		cmd = cmd & " fy_start_month         char(2)     not NULL,  "
		' login_lockouts and lockout_minutes are both seeded as 0.
		cmd = cmd & " login_lockouts       integer    NOT NULL,"
		cmd = cmd & " lockout_minutes      integer    NOT NULL,"
		cmd = cmd & " enable_audits        char(1)    not NULL,  "
		cmd = cmd & " password_min_capital integer    NOT NULL,"
		cmd = cmd & " password_min_special integer    NOT NULL,"
		cmd = cmd & " display_honor_insert char(1)    not NULL,  "
		cmd = cmd & " slist_col1           char(11)        NULL , "
		cmd = cmd & " slist_col2           char(11)        NULL , "
		cmd = cmd & " slist_col3           char(11)        NULL , "
		cmd = cmd & " slist_col4           char(11)        NULL , "
		cmd = cmd & " slist_col5           char(11)        NULL , "
		cmd = cmd & " slist_col6           char(11)        NULL , "
		cmd = cmd & " slist_col7           char(11)        NULL , "
		cmd = cmd & " slist_col8           char(11)        NULL , "
		cmd = cmd & " slist_col9           char(11)        NULL , "
		cmd = cmd & " slist_col10           char(11)        NULL , "
		cmd = cmd & " slist_col11           char(11)        NULL ,"
		cmd = cmd & " slist_col12           char(11)        NULL , "
		cmd = cmd & " slist_col13           char(11)        NULL , "
		cmd = cmd & " slist_col14           char(11)        NULL , "
		cmd = cmd & " slist_col15           char(11)        NULL , "
		cmd = cmd & " slist_col16           char(11)        NULL , "
		cmd = cmd & " slist_col17           char(11)        NULL , "
		cmd = cmd & " slist_col18           char(11)        NULL , "
		cmd = cmd & " slist_col19           char(11)        NULL ,"
		cmd = cmd & " slist_col20          char(11)        NULL , "
		cmd = cmd & " plist_col1           char(11)        NULL , "
		cmd = cmd & " plist_col2           char(11)        NULL , "
		cmd = cmd & " plist_col3           char(11)        NULL , "
		cmd = cmd & " plist_col4           char(11)        NULL , "
		cmd = cmd & " plist_col5           char(11)        NULL , "
		cmd = cmd & " plist_col6           char(11)        NULL , "
		cmd = cmd & " plist_col7           char(11)        NULL , "
		cmd = cmd & " plist_col8           char(11)        NULL , "
		cmd = cmd & " plist_col9           char(11)        NULL , "
		cmd = cmd & " plist_col10           char(11)        NULL , "
		cmd = cmd & " plist_col11           char(11)        NULL ,"
		cmd = cmd & " plist_col12           char(11)        NULL , "
		cmd = cmd & " plist_col13           char(11)        NULL , "
		cmd = cmd & " plist_col14           char(11)        NULL , "
		cmd = cmd & " plist_col15           char(11)        NULL , "
		cmd = cmd & " plist_col16           char(11)        NULL , "
		cmd = cmd & " plist_col17           char(11)        NULL , "
		cmd = cmd & " plist_col18           char(11)        NULL , "
		cmd = cmd & " plist_col19           char(11)        NULL ,"
		cmd = cmd & " plist_col20           char(11)        NULL ,"
		' Only prospect_list_filter1 to 4 and prospect_number_label are seeded;
		' prospect_list_filter5 stays NULL.
		cmd = cmd & " prospect_list_filter1 char(10)        NULL ,"
		cmd = cmd & " prospect_list_filter2 char(10)        NULL ,"
		cmd = cmd & " prospect_list_filter3 char(10)        NULL ,"
		cmd = cmd & " prospect_list_filter4 char(10)        NULL ,"
		cmd = cmd & " prospect_list_filter5 char(10)        NULL ,"
		cmd = cmd & " prospect_number_label char(30)        NULL ,"
		cmd = cmd & " ade_col1           char(11)        NULL , "
		cmd = cmd & " ade_col2           char(11)        NULL , "
		cmd = cmd & " ade_col3           char(11)        NULL , "
		cmd = cmd & " ade_col4           char(11)        NULL , "
		cmd = cmd & " ade_col5           char(11)        NULL , "
		cmd = cmd & " ade_col6           char(11)        NULL , "
		cmd = cmd & " ade_col7           char(11)        NULL , "
		cmd = cmd & " ade_col8           char(11)        NULL , "
		cmd = cmd & " ade_col9           char(11)        NULL , "
		cmd = cmd & " ade_col10           char(11)        NULL , "
		cmd = cmd & " ade_col11           char(11)        NULL ,"
		cmd = cmd & " ade_col12           char(11)        NULL , "
		cmd = cmd & " ade_col13           char(11)        NULL , "
		cmd = cmd & " ade_col14           char(11)        NULL , "
		cmd = cmd & " ade_col15           char(11)        NULL , "
		cmd = cmd & " ade_col16           char(11)        NULL , "
		cmd = cmd & " ade_col17           char(11)        NULL , "
		cmd = cmd & " ade_col18           char(11)        NULL , "
		cmd = cmd & " ade_col19           char(11)        NULL ,"
		cmd = cmd & " ade_col20           char(11)        NULL ,"
		' Audit flags exist for 33 table numbers, with gaps such as 18, 21 and 23. The seed lists
		' the same 33 names and supplies 33 '0' values over four lines of 8, 8, 8 and 9.
		cmd = cmd & " audit_00            char(1)  Not Null,"
		cmd = cmd & " audit_01            char(1)  Not Null,"
		cmd = cmd & " audit_02            char(1)  Not Null ,"
		cmd = cmd & " audit_03            char(1)  Not Null,"
		cmd = cmd & " audit_04            char(1)  Not Null,"
		cmd = cmd & " audit_05            char(1)  Not Null,"
		cmd = cmd & " audit_06            char(1)  Not Null,"
		cmd = cmd & " audit_07            char(1)  Not Null,"
		cmd = cmd & " audit_08            char(1)  Not Null,"
		cmd = cmd & " audit_09            char(1)  Not Null,"
		cmd = cmd & " audit_10            char(1)  Not Null,"
		cmd = cmd & " audit_11            char(1)  Not Null,"
		cmd = cmd & " audit_12            char(1)  Not Null,"
		cmd = cmd & " audit_13            char(1)  Not Null,"
		cmd = cmd & " audit_14            char(1)  Not Null,"
		cmd = cmd & " audit_15            char(1)  Not Null,"
		cmd = cmd & " audit_16            char(1)  Not Null,"
		cmd = cmd & " audit_17            char(1)  Not Null,"
		cmd = cmd & " audit_19            char(1)  Not Null,"
		cmd = cmd & " audit_20            char(1)  Not Null,"
		cmd = cmd & " audit_22            char(1)  Not Null,"
		cmd = cmd & " audit_25            char(1)  Not Null,"
		cmd = cmd & " audit_26            char(1)  Not Null,"
		cmd = cmd & " audit_27            char(1)  Not Null,"
		cmd = cmd & " audit_28            char(1)  Not Null,"
		cmd = cmd & " audit_30            char(1)  Not Null,"
		cmd = cmd & " audit_42            char(1)  Not Null,"
		cmd = cmd & " audit_53            char(1)  Not Null,"
		cmd = cmd & " audit_54            char(1)  Not Null,"
		cmd = cmd & " audit_56            char(1)  Not Null,"
		cmd = cmd & " audit_69            char(1)  Not Null,"
		cmd = cmd & " audit_70            char(1)  Not Null,"
		cmd = cmd & " audit_81            char(1)  Not Null,"
		cmd = cmd & " we_id               char(30)    Null,"
		cmd = cmd & " we_password         char(30)    Null,"
		cmd = cmd & " we_import_opts      char(100)   Null, "
		cmd = cmd & " outlook_integration char(1)  not NULL, "
		cmd = cmd & " enable_contact_upload char(1) not null,"
		cmd = cmd & " sps_url             char(80)    null,"
		' photo_path is the only path column declared this far down, and being NOT NULL it must be
		' named in the seed.
		cmd = cmd & " photo_path          " & str_varchar & " (75)  NOT NULL,"
		cmd = cmd & " pepdata             char(1)   NOT NULL,"
		cmd = cmd & " text_formatting     char(1)   NOT NULL,"
		cmd = cmd & " serialreceipt_run_table  char(30)  NULL,"
		cmd = cmd & " serialreceipt_use  char(1)   NOT NULL,"
		cmd = cmd & " serialreceipt_next_number char(10)  NULL,"
		cmd = cmd & " serialreceipt_run_prefix  char(10)  NULL"
		cmd = cmd & ")"
		cmd = cmd & str_tablespdata
		' Only a successful CREATE leads to the seed INSERT. After a failure no row is added and
		' any existing sysinfo row is left as it was.
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			' Case False handles an unchecked box and Case rennames handles a checked one. The two
			' branches differ only in the network path prefix, the sql_database label and one
			' trailing space, so any change to the column list or values must be made in both.
			Select Case Form1.DefInstance.Option1(3).Checked
				Case False
					' Column order here fixes value order. For example, super_delete_warning takes
					' 'N', then ecomm_pub_00 '0' and ecomm_upd_00 'N', alternating in that way
					' through ecomm_upd_28.
					cmd = "insert into sysinfo ("
					cmd = cmd & "report_path, report_output,display_type,"
					cmd = cmd & "template_path, institution_name, mill_internet_path,"
					cmd = cmd & "sql_database, version, max_frequency, GNP_search,site_replicate,match_tender_default,"
					cmd = cmd & "super_delete_warning,ecomm_pub_00,ecomm_upd_00,ecomm_pub_01,ecomm_upd_01,ecomm_pub_02,ecomm_upd_02,"
					cmd = cmd & "ecomm_pub_03,ecomm_upd_03,ecomm_pub_04,ecomm_upd_04,ecomm_pub_05,ecomm_upd_05,ecomm_pub_06,ecomm_upd_06,"
					cmd = cmd & "ecomm_pub_07,ecomm_upd_07,ecomm_pub_08,ecomm_upd_08,ecomm_pub_26,ecomm_upd_26,ecomm_pub_28,ecomm_upd_28,"
					cmd = cmd & "update_directly, degree_of_separation, search_col1,search_col2, search_col3, search_col4,"
					cmd = cmd & "search_col5, search_col6,password_user_change,"
					cmd = cmd & "password_frequency,password_min_length,password_min_numeric,"
					cmd = cmd & "pref_address_check,journal_credithonor,password_min_alpha,ecomm_pub_09,ecomm_upd_09,"
					cmd = cmd & "ssn_display_mask, cc_display_mask, bankaccnt_display_mask, update_linked_trans,"
					cmd = cmd & "update_payment_trans, screen_resolution, match_level1_a, match_level1_b, match_level2_a,"
					cmd = cmd & "match_level2_b, match_level3_a, match_level3_b,"
					cmd = cmd & "matchautol1, matchautol2,matchautol3,benefitdeliverydate,spouse_button_label,verus_allow_ccsave,comment_formatting,"
					cmd = cmd & "ecomm_pub_81,ecomm_upd_81,old_match_through,mp_schedule_auto_create,ecomm_pub_69,ecomm_upd_69,copy_to_clipboard,fy_start_month,"
					cmd = cmd & "login_lockouts,lockout_minutes,enable_audits,password_min_capital,password_min_special,"
					cmd = cmd & "prospect_list_filter1,prospect_list_filter2,prospect_list_filter3,prospect_list_filter4,prospect_number_label,"
					cmd = cmd & "slist_col1,slist_col2,slist_col3,slist_col4,slist_col5,slist_col6,"
					cmd = cmd & "plist_col1,plist_col2,plist_col3,plist_col4,plist_col5,plist_col6,display_honor_insert,"
					cmd = cmd & "ade_col1,ade_col2,ade_col3,ade_col4,ade_col5,ade_col6,"
					cmd = cmd & "audit_00, audit_01, audit_02, audit_03, audit_04, audit_05, audit_06, audit_07,"
					cmd = cmd & "audit_08, audit_09, audit_10, audit_11, audit_12, audit_13, audit_14, audit_15,"
					cmd = cmd & "audit_16, audit_17, audit_19, audit_20, audit_22, audit_25, audit_26, audit_27,"
					cmd = cmd & "audit_28, audit_30, audit_42, audit_53, audit_54, audit_56, audit_69, audit_70, audit_81,"
					cmd = cmd & "outlook_integration,enable_contact_upload, photo_path,pepdata,text_formatting,serialreceipt_use)"
					cmd = cmd & "values"
					' The first three values fill report_path, report_output and display_type
					' ('C'). The next three fill template_path, institution_name and
					' mill_internet_path.
					cmd = cmd & "('\\MILLORA\c\inetpub\wwwroot\mill\formats\bio', '\\MILLORA\c\inetpub\wwwroot\mill\reports','C',"
					cmd = cmd & "'\\MILLORA\c\inetpub\wwwroot\mill\formats', 'Institution_Name', 'C:\INETPUB\WWWROOT\MILL',"
					' sql_database receives the server label, then version, max_frequency 240,
					' GNP_search and site_replicate 'N', and match_tender_default a single space.
					cmd = cmd & "'Oracle Server', '2013',240,'N','N',' ', "
					cmd = cmd & "'N','0','N','0','N','0','N',"
					cmd = cmd & "'0','N','0','N','0','N','0','N',"
					cmd = cmd & "'0','N','0','N','0','N','0','N',"
					' 'N' and 5 fill update_directly and degree_of_separation. The six quoted
					' codes that start here and finish on the next line fill search_col1 to
					' search_col6.
					cmd = cmd & "'N',5, 'coreid','nameformn','addrline1','zipline',"
					' After the last two search codes come password_user_change 'N',
					' password_frequency 0, password_min_length 6 and password_min_numeric 2.
					cmd = cmd & "'coreconst v','coreprefyr','N',0,6,2,"
					' pref_address_check and journal_credithonor are 'N', password_min_alpha is 4,
					' then ecomm_pub_09 gets '0' and ecomm_upd_09 'N'.
					cmd = cmd & "'N','N',4,'0','N',"
					cmd = cmd & " '#####9999', '############9999', '################9999', 'Y',"
					cmd = cmd & " 'N', 'L', 1, 0, 2,"
					cmd = cmd & " 11, 4, 13,"
					' These fifteen values run from the three matchautol flags ('N' each) and
					' benefitdeliverydate 0 through copy_to_clipboard '1' and fy_start_month '01',
					' matching the fifteen names on the ecomm_pub_81 and matchautol lines of the
					' column list.
					cmd = cmd & " 'N', 'N', 'N',0,'1','0','0','0','N','0','0','0','N','1','01',"
					cmd = cmd & " 0,0,'0',0,0,"
					cmd = cmd & " 'addrregion','ratecamp','ratecultiv','ratestatus','# of Prospects',"
					cmd = cmd & " 'coreid','nameformn','jobstitle','relisa    v','intaddress','addrphone',"
					' The sixth plist code is followed by '0' for display_honor_insert, which the
					' column list places right after plist_col6.
					cmd = cmd & " 'coreid','nameformn','zipline','relisa    v','donrcpcity','donrresdt','0',"
					cmd = cmd & " 'coreid','nameformn','addrline1','zipline','coreconst v','coreprefyr',"
					cmd = cmd & " '0','0','0','0','0','0','0','0',"
					cmd = cmd & " '0','0','0','0','0','0','0','0',"
					cmd = cmd & " '0','0','0','0','0','0','0','0',"
					cmd = cmd & " '0','0','0','0','0','0','0','0','0',"
					' The last six values fill outlook_integration, enable_contact_upload,
					' photo_path, pepdata, text_formatting and serialreceipt_use.
					cmd = cmd & "'0','0','\\MILLORA\c\inetpub\wwwroot\mill\photos','0','0','0')"
				' This branch mirrors Case False value for value. Keep the two in step when adding
				' or reordering a column.
				Case rennames
					cmd = "insert into sysinfo (report_path, report_output,display_type,"
					cmd = cmd & "template_path, institution_name, mill_internet_path,"
					cmd = cmd & "sql_database, version, max_frequency, GNP_search,site_replicate,match_tender_default,"
					cmd = cmd & "super_delete_warning,ecomm_pub_00,ecomm_upd_00,ecomm_pub_01,ecomm_upd_01,ecomm_pub_02,ecomm_upd_02,"
					cmd = cmd & "ecomm_pub_03,ecomm_upd_03,ecomm_pub_04,ecomm_upd_04,ecomm_pub_05,ecomm_upd_05,ecomm_pub_06,ecomm_upd_06,"
					cmd = cmd & "ecomm_pub_07,ecomm_upd_07,ecomm_pub_08,ecomm_upd_08,ecomm_pub_26,ecomm_upd_26,ecomm_pub_28,ecomm_upd_28,"
					cmd = cmd & "update_directly, degree_of_separation, search_col1, search_col2, search_col3, search_col4,"
					cmd = cmd & "search_col5, search_col6,password_user_change,"
					cmd = cmd & "password_frequency,password_min_length,password_min_numeric,"
					cmd = cmd & "pref_address_check,journal_credithonor,password_min_alpha, ecomm_pub_09,ecomm_upd_09,"
					cmd = cmd & "ssn_display_mask, cc_display_mask, bankaccnt_display_mask, update_linked_trans,"
					cmd = cmd & "update_payment_trans, screen_resolution, match_level1_a, match_level1_b, match_level2_a,"
					cmd = cmd & "match_level2_b, match_level3_a, match_level3_b,"
					cmd = cmd & "matchautol1, matchautol2,matchautol3,benefitdeliverydate,spouse_button_label,verus_allow_ccsave,comment_formatting,"
					cmd = cmd & "ecomm_pub_81,ecomm_upd_81,old_match_through,mp_schedule_auto_create,ecomm_pub_69,ecomm_upd_69,copy_to_clipboard,fy_start_month,"
					cmd = cmd & "login_lockouts,lockout_minutes,enable_audits,password_min_capital,password_min_special,"
					cmd = cmd & "prospect_list_filter1,prospect_list_filter2,prospect_list_filter3,prospect_list_filter4,prospect_number_label,"
					cmd = cmd & "slist_col1,slist_col2,slist_col3,slist_col4,slist_col5,slist_col6,"
					cmd = cmd & "plist_col1,plist_col2,plist_col3,plist_col4,plist_col5,plist_col6,display_honor_insert,"
					cmd = cmd & "ade_col1,ade_col2,ade_col3,ade_col4,ade_col5,ade_col6,"
					cmd = cmd & "audit_00, audit_01, audit_02, audit_03, audit_04, audit_05, audit_06, audit_07,"
					cmd = cmd & "audit_08, audit_09, audit_10, audit_11, audit_12, audit_13, audit_14, audit_15,"
					cmd = cmd & "audit_16, audit_17, audit_19, audit_20, audit_22, audit_25, audit_26, audit_27,"
					cmd = cmd & "audit_28, audit_30, audit_42, audit_53, audit_54, audit_56, audit_69, audit_70, audit_81,"
					cmd = cmd & "outlook_integration,enable_contact_upload,photo_path,pepdata, text_formatting,serialreceipt_use)"
					cmd = cmd & "values"
					cmd = cmd & "('\\MILLSQL\c\inetpub\wwwroot\mill\formats\bio', '\\MILLSQL\c\inetpub\wwwroot\mill\reports','C',"
					cmd = cmd & "'\\MILLSQL\c\inetpub\wwwroot\mill\formats', 'Institution_Name', 'C:\INETPUB\WWWROOT\MILL',"
					cmd = cmd & "'MS SQL Server', '2013',240,'N','N',' ',"
					cmd = cmd & "'N','0','N','0','N','0','N',"
					cmd = cmd & "'0','N','0','N','0','N','0','N',"
					cmd = cmd & "'0','N','0','N','0','N','0','N',"
					cmd = cmd & "'N',5, 'coreid','nameformn','addrline1','zipline',"
					cmd = cmd & "'coreconst v','coreprefyr','N',0,6,2,"
					cmd = cmd & "'N','N',4,'0','N',"
					cmd = cmd & " '#####9999', '############9999', '################9999', 'Y',"
					cmd = cmd & " 'N', 'L', 1, 0, 2,"
					cmd = cmd & " 11, 4, 13,"
					cmd = cmd & " 'N', 'N', 'N',0,'1','0','0','0','N','0','0','0','N','1','01',"
					cmd = cmd & " 0,0,'0',0,0,"
					cmd = cmd & " 'addrregion','ratecamp','ratecultiv','ratestatus','# of Prospects',"
					cmd = cmd & " 'coreid','nameformn','jobstitle','relisa    v','intaddress','addrphone',"
					cmd = cmd & " 'coreid','nameformn','zipline','relisa    v','donrcpcity','donrresdt','0',"
					cmd = cmd & " 'coreid','nameformn','addrline1','zipline','coreconst v','coreprefyr',"
					cmd = cmd & " '0','0','0','0','0','0','0','0',"
					cmd = cmd & " '0','0','0','0','0','0','0','0',"
					cmd = cmd & " '0','0','0','0','0','0','0','0',"
					cmd = cmd & " '0','0','0','0','0','0','0','0','0',"
					cmd = cmd & "'0','0','\\MILLSQL\c\inetpub\wwwroot\mill\photos','0','0','0')"
			End Select
			' The seed INSERT is not followed by SQLFreeStmt. A failure is only reported, leaving
			' sysinfo created but with no row.
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				DescribeError(ghdbc, ghstmt)
			End If
		End If
	End Sub
	
	''' <summary>
	''' Creates workflow, where every column except table_name and link_file is required. proto_key
	''' is numeric(13,0), the same width as the identity keys elsewhere in this module. Nothing is
	''' seeded.
	''' </summary>
	Public Sub workflow_create()
		cmd = " create table workflow ("
		cmd = cmd & " workflow_name     " & str_varchar & "(30)   not null,"
		' position is numeric(5,0), so it holds whole numbers up to 99999.
		cmd = cmd & " position          " & str_numeric & "(5,0)  not null,"
		cmd = cmd & " workflow_type     char(2)          not null,"
		cmd = cmd & " active            char(1)          not null,"
		cmd = cmd & " table_num         char(2)          not null,"
		cmd = cmd & " table_name        char(20)         null,"
		cmd = cmd & " link_file         char(2)          null,"
		cmd = cmd & " proto_key         " & str_numeric & "(13,0) not null,"
		cmd = cmd & " optional          char(1)          not null"
		cmd = cmd & " ) "
		cmd = cmd & str_tablespdata
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
		End If
	End Sub
	
	''' <summary>
	''' Creates utility_settings. utilname is the only required column, and no key or unique
	''' constraint is declared, so duplicate names are accepted.
	''' </summary>
	Public Sub utility_settings_create()
		cmd = " create table utility_settings ("
		cmd = cmd & " utilname       " & str_varchar & "(120)     not null,"
		cmd = cmd & " utilpath       " & str_varchar & "(250)         null,"
		cmd = cmd & " utildescr      " & str_varchar & "(2000)        null,"
		cmd = cmd & " utilpassword   " & str_varchar & "(240)         null"
		cmd = cmd & " ) "
		cmd = cmd & str_tablespdata
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
		End If
	End Sub
	
	
	''' <summary>
	''' Creates user_settings with one snap_sort and snap_filter pair for each listed table number,
	''' 44 pairs in all, plus twenty copy_col columns and display options. No pair exists for
	''' numbers such as 21, 23, 35, 36 and 41, and pair 43 sits at the end out of order. Code that
	''' builds these column names from a table number must use only numbers that have a pair.
	''' </summary>
	Public Sub user_settings_create(ByRef ctype_Renamed As Short)
		cmd = " create table user_settings ("
		cmd = cmd & " primarykey             " & str_numeric & "(13,0) " & str_identity & " not null,"
		cmd = cmd & " user_name              char (30) NOT NULL ,"
		cmd = cmd & " snap_defdisplay        char (200) NULL ,"
		cmd = cmd & " snap_sort00            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter00          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort01            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter01          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort02            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter02          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort03            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter03          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort04            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter04          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort05            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter05          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort06            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter06          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort07            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter07          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort08            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter08          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort09            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter09          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort10            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter10          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort11            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter11          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort12            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter12          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort13            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter13          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort14            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter14          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort15            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter15          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort16            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter16          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort17            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter17          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort18            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter18          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort19            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter19          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort20            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter20          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort22            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter22          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort24            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter24          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort25            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter25          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort26            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter26          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort27            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter27          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort28            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter28          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort29            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter29          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort30            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter30          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort31            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter31          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort32            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter32          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort33            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter33          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort34            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter34          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort37            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter37          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort38            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter38          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort39            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter39          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort40            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter40          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort42            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter42          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort69            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter69          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort70            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter70          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort71            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter71          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort79            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter79          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_sort81            " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter81          " & str_numeric & "(13,0) null,"
		' copy_col1 to copy_col20 are char(11), the same width as the search_col columns of
		' sysinfo.
		cmd = cmd & " copy_col1            char(11) null,"
		cmd = cmd & " copy_col2            char(11) null,"
		cmd = cmd & " copy_col3            char(11) null,"
		cmd = cmd & " copy_col4            char(11) null,"
		cmd = cmd & " copy_col5            char(11) null,"
		cmd = cmd & " copy_col6            char(11) null,"
		cmd = cmd & " copy_col7            char(11) null,"
		cmd = cmd & " copy_col8            char(11) null,"
		cmd = cmd & " copy_col9            char(11) null,"
		cmd = cmd & " copy_col10           char(11) null,"
		cmd = cmd & " copy_col11           char(11) null,"
		cmd = cmd & " copy_col12           char(11) null,"
		cmd = cmd & " copy_col13           char(11) null,"
		cmd = cmd & " copy_col14           char(11) null,"
		cmd = cmd & " copy_col15           char(11) null,"
		cmd = cmd & " copy_col16           char(11) null,"
		cmd = cmd & " copy_col17           char(11) null,"
		cmd = cmd & " copy_col18           char(11) null,"
		cmd = cmd & " copy_col19           char(11) null,"
		cmd = cmd & " copy_col20           char(11) null,"
		cmd = cmd & " headers              char(100) null,"
		cmd = cmd & " separators           char(100) null,"
		cmd = cmd & " copy_match           char(1)   null,"
		cmd = cmd & " popup_menus          char(1)  null,"
		cmd = cmd & " linked_data          char(1)  null, "
		cmd = cmd & " snap_sort43          " & str_numeric & "(13,0) null,"
		cmd = cmd & " snap_filter43        " & str_numeric & "(13,0) null"
		cmd = cmd & " ) "
		cmd = cmd & str_tablespdata
		' No row is seeded, so user_settings stays empty until other code writes to it.
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
		End If
	End Sub
	
	''' <summary>
	''' Creates login_audit with an identity key, a 40-character IP_address, a str_date timestamp
	''' and a one-character success flag. Every column except the key is nullable.
	''' </summary>
	Public Sub login_audit_create()
		cmd = " create table login_audit ("
		cmd = cmd & " audit_key         " & str_numeric & "(13,0) " & str_identity & " not null,"
		cmd = cmd & " user_name         char(30)          null,"
		cmd = cmd & " IP_address        char(40)          null,"
		cmd = cmd & " login_date_time   " & str_date & "  null,"
		cmd = cmd & " login_success     char(1)           null"
		cmd = cmd & " ) "
		cmd = cmd & str_tablespdata
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
		End If
	End Sub
	
	''' <summary>
	''' Creates userlist and seeds three users for the selected branch. It then grants the admin
	''' login elevated rights and sets display and info defaults on every row. Each seed insert runs
	''' only if the one before it succeeded, and a failed insert exits the routine before the grants
	''' and updates.
	''' </summary>
	Public Sub userlist_create(Optional ByRef ctype_Renamed As Short = 0)
		cmd = "Create table userlist ("
		cmd = cmd & "    user_name       char (30) NOT NULL ,"
		cmd = cmd & "    user_date       " & str_date & " NOT NULL ,"
		cmd = cmd & "    user_postuser   char (30) NOT NULL ,"
		cmd = cmd & "    user_group      char (1)  NOT NULL ,"
		cmd = cmd & "    user_gtnum      " & str_numeric & "(10, 0) NOT NULL ,"
		cmd = cmd & "    user_dtnum      " & str_numeric & "(10, 0) NOT NULL ,"
		cmd = cmd & "    user_defdisplay char (200) NULL ,"
		cmd = cmd & "    user_shortlong  char (100) NULL ,"
		cmd = cmd & "    user_sort       char (104) NULL ,"
		cmd = cmd & "    user_filter     char (104) NULL ,"
		cmd = cmd & "    user_info       char (200) NULL ,"
		cmd = cmd & "    user_security   char (200) NULL ,"
		' user_id# holds 'group' on the seed row that get_usergroups later returns. The '#' is
		' part of the column name and is written as-is in every statement.
		cmd = cmd & "    user_id#        char (10)  NULL ,"
		cmd = cmd & "    user_sql_group  char (30)  NULL ,"
		cmd = cmd & "    user_comm       char (255) NULL,"
		cmd = cmd & "    user_logontime  " & str_date & " NULL,"
		cmd = cmd & "    user_logofftime " & str_date & " NULL,"
		cmd = cmd & "    user_crdate     " & str_date & " NULL, "
		' Four 240-character password slots; none of them is filled by the seed rows.
		cmd = cmd & " user_password1     " & str_varchar & "(240)    NULL,"
		cmd = cmd & " user_password2     " & str_varchar & "(240)    NULL,"
		cmd = cmd & " user_password3     " & str_varchar & "(240)    NULL,"
		cmd = cmd & " user_passchngdt    " & str_date & " NULL, "
		cmd = cmd & " user_passchngnow    char(1)    NOT NULL, "
		' user_alertkey is a required numeric(13,0), and every seed row sets it to 0.
		cmd = cmd & " user_alertkey       " & str_numeric & "(13, 0) NOT NULL ,"
		cmd = cmd & " user_qlikview       char(1)    NOT Null,"
		cmd = cmd & " user_qlikview_admin char(1)    NOT Null,"
		cmd = cmd & " user_mill_admin     char(1)   not null,"
		cmd = cmd & " user_password4     " & str_varchar & "(240)    NULL,"
		cmd = cmd & " user_theme         " & str_varchar & "(25)     Null,"
		cmd = cmd & " user_outlook            char(20)               null,"
		cmd = cmd & " user_we_import      char(1)                not null,"
		cmd = cmd & " user_link_sort        char(20)   null,"
		cmd = cmd & " user_link_filter      char(20)   null,"
		cmd = cmd & " user_show_site_footer char(1)   not null,"
		cmd = cmd & " user_we_clientid     char(30)   null,"
		' user_pinboard is a required varchar, and each seed row gives it a single space.
		cmd = cmd & " user_pinboard      " & str_varchar & "(255) not null,"
		cmd = cmd & " user_qvgrp           char(30)   null,"
		cmd = cmd & " user_serialreceipts  char(1)  not null"
		cmd = cmd & ")"
		cmd = cmd & str_tablespdata
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			
			' A checked Option1(3) selects SQL Server here and throughout the module, as getdate()
			' and the 'SQL scripts' paths show. Unchecked means Oracle, with sysdate and
			' 'Oraclescripts'.
			If Form1.DefInstance.Option1(3).Checked Then
				' This insert uses the 'Insert userlist(...)' form without INTO and getdate() for
				' user_date. The row 'mill' carries user_sql_group 'mill', user_id# 'group' and
				' user_security '0080', and is the row get_usergroups finds in this branch.
				cmd = "Insert userlist(user_name, user_postuser, user_date,user_group, user_gtnum, user_dtnum, user_sql_group, "
				cmd = cmd & "user_id#,user_passchngnow, user_alertkey,user_security,user_qlikview,user_qlikview_admin,user_mill_admin,"
				cmd = cmd & "user_we_import,user_show_site_footer,user_pinboard,user_serialreceipts)"
				cmd = cmd & "values ('mill', 'sa', getdate(),'A', 1, 1, 'mill', 'group','N',0,'0080','0','0','0','0','Y',' ','1')"
				
				' A failed insert reports the error and leaves the routine, so the remaining
				' inserts, the role grants and the three UPDATE statements are all skipped.
				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
					DescribeError(ghdbc, ghstmt)
					Exit Sub
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
					
					' 'sa' gets user_sql_group 'mill' but no user_id#. The three flag columns
					' after user_alertkey are '1', as are user_we_import and user_serialreceipts.
					cmd = "Insert userlist(user_name, user_postuser, user_date,user_group, user_gtnum, user_dtnum, user_sql_group,"
					cmd = cmd & "user_passchngnow, user_alertkey,user_qlikview,user_qlikview_admin,user_mill_admin,"
					cmd = cmd & "user_we_import,user_show_site_footer,user_pinboard,user_serialreceipts)"
					cmd = cmd & "values ('sa', 'sa', getdate(),'A', 1, 1, 'mill','N',0,'1','1','1','1','Y',' ','1')"
					
					If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
						DescribeError(ghdbc, ghstmt)
						Exit Sub
					Else
						retcode = SQLFreeStmt(ghstmt, 0)
						' 'ecommerce' gets user_id# 'millecom' and no user_sql_group. Its
						' permission flags are all '0', user_show_site_footer is 'N' and
						' user_serialreceipts is '0'.
						cmd = "Insert userlist(user_name, user_postuser, user_date,user_group, user_gtnum, user_dtnum, "
						cmd = cmd & "user_id#,user_passchngnow,user_alertkey,user_qlikview,user_qlikview_admin,user_mill_admin,"
						cmd = cmd & "user_we_import,user_show_site_footer,user_pinboard,user_serialreceipts)"
						cmd = cmd & "values ('ecommerce', 'sa', getdate(),'A', 1, 1, 'millecom','N',0,'0','0','0','0','N',' ','0')"
						If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
							DescribeError(ghdbc, ghstmt)
							Exit Sub
						Else
							retcode = SQLFreeStmt(ghstmt, 0)
							
							If Form1.DefInstance.Option1(3).Checked Then
								' sp_addrolemember adds the admin login to the db_owner database
								' role. A failure is reported, but the routine continues to the
								' server-role grant.
								cmd = "exec sp_addrolemember 'db_owner', 'millennium_admin'"
								retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
								If retcode = SQL_ERROR Then
									DescribeError(ghdbc, ghstmt)
								End If
								retcode = SQLFreeStmt(ghstmt, 0)
								
								' sp_addsrvrolemember adds the same login to the sysadmin server
								' role. Both procedures need the connected login to hold
								' sufficient rights itself, and an error here does not stop the
								' updates that follow.
								cmd = "exec sp_addsrvrolemember 'millennium_admin','sysadmin'"
								retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
								If retcode = SQL_ERROR Then
									DescribeError(ghdbc, ghstmt)
								End If
								retcode = SQLFreeStmt(ghstmt, 0)
							Else
								cmd = "GRANT DBA to millennium_admin"
								retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
								If retcode = SQL_ERROR Then
									DescribeError(ghdbc, ghstmt)
								End If
								retcode = SQLFreeStmt(ghstmt, 0)
							End If
						End If
					End If
				End If
			Else
				' The Oracle inserts use INSERT INTO and sysdate. Here the row carrying user_id#
				' 'group' and user_security '0080' is 'MILL', inserted second, so get_usergroups
				' returns the uppercase name in this branch.
				cmd = "insert into userlist(user_name, user_postuser, user_date,user_group, user_gtnum,"
				cmd = cmd & "user_dtnum, user_sql_group,user_passchngnow,user_alertkey,user_qlikview,user_qlikview_admin,user_mill_admin,"
				cmd = cmd & "user_we_import,user_show_site_footer,user_pinboard,user_serialreceipts)"
				cmd = cmd & " values ('MILLORA', 'MILLORA', sysdate,'A', 1, 1, 'MILL','N',0,'1','1','1','1','Y',' ','1') "
				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
					DescribeError(ghdbc, ghstmt)
					Exit Sub
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
					
					cmd = "insert into userlist(user_name, user_postuser, user_date,user_group, user_gtnum, user_dtnum,"
					cmd = cmd & "user_sql_group, user_id#,user_passchngnow,user_alertkey,user_security,user_qlikview,user_qlikview_admin,"
					cmd = cmd & "user_mill_admin,user_we_import,user_show_site_footer,user_pinboard,user_serialreceipts)"
					cmd = cmd & "values ('MILL', 'MILLORA', sysdate,'A', 1, 1, 'MILL', 'group','N',0,'0080','1','1','1','1','Y',' ','1') "
					
					If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
						DescribeError(ghdbc, ghstmt)
						Exit Sub
					Else
						retcode = SQLFreeStmt(ghstmt, 0)
						cmd = "Insert into userlist(user_name, user_postuser, user_date,user_group, user_gtnum, user_dtnum,"
						cmd = cmd & "user_id#,user_passchngnow,user_alertkey,user_qlikview,user_qlikview_admin,user_mill_admin,user_we_import,"
						cmd = cmd & "user_show_site_footer,user_pinboard,user_serialreceipts)"
						cmd = cmd & "values ('ecommerce', 'MILLORA', sysdate,'A', 1, 1, 'millecom','N',0,'0','0','0','0','Y',' ','0')"
						If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
							DescribeError(ghdbc, ghstmt)
							Exit Sub
						Else
							retcode = SQLFreeStmt(ghstmt, 0)
							' GRANT DBA gives the admin login the DBA role. An error is reported,
							' and the routine still goes on to the shared updates.
							cmd = "GRANT DBA to millennium_admin"
							retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
							If retcode = SQL_ERROR Then
								DescribeError(ghdbc, ghstmt)
							End If
							retcode = SQLFreeStmt(ghstmt, 0)
						End If
					End If
				End If
			End If
			
			
			' These updates have no WHERE clause, so every userlist row, including all three
			' seeds, gets user_defdisplay '0098' and the same user_info text. Each runs only if
			' the one before succeeded.
			cmd = "update userlist set user_defdisplay = '0098'"
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				' user_info is char(200), so this literal is stored with space padding out to 200
				' characters.
				cmd = "update userlist set user_info = '111  11111                              111       ALL   111       ALL   '"
				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
					DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
					
					' Only rows whose user_sort begins with '1' are cleared. The seed inserts
					' never set user_sort, so on a fresh table it is NULL, matches nothing and no
					' row changes.
					cmd = "update userlist set user_sort = NULL where user_sort like '1%'"
					If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
						DescribeError(ghdbc, ghstmt)
					Else
						retcode = SQLFreeStmt(ghstmt, 0)
					End If
				End If
			End If
			
		End If
	End Sub
	
	''' <summary>
	''' Creates viewlist and seeds one row per view, each pairing a six-character vlist_code with a
	''' two-digit table number and a view name. The inserts are nested so each runs only after the
	''' one before succeeded, and the first failure skips every later insert, leaving a partly
	''' filled table.
	''' </summary>
	Public Sub viewlist_create(ByRef ctype_Renamed As Short)
		cmd = " CREATE TABLE viewlist ("
		' vlist_code is char(6) and the only NOT NULL column. The userview strings written by
		' userview_create are built from six-character codes of this same form.
		cmd = cmd & " vlist_code char(6) not null, "
		cmd = cmd & " vlist_tnum char(2),"
		cmd = cmd & " vlist_name Char(30)"
		cmd = cmd & ")"
		cmd = cmd & str_tablespdata
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			' Table numbers start at '00' and skip 23, 43 to 45, 49, 50 and 72 to 78. vlist_tnum
			' is char(2), so numbers are stored as zero-padded text and sort as strings.
			cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('cor000', '00', 'corebio_full')"
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				DescribeError(ghdbc, ghstmt)
			Else
				cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('nam000', '01', 'name_full')"
				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
					DescribeError(ghdbc, ghstmt)
				Else
					cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('add000', '02', 'address_full')"
					If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
						DescribeError(ghdbc, ghstmt)
					Else
						cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('att000', '03', 'attribute_full')"
						If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
							DescribeError(ghdbc, ghstmt)
						Else
							cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('rel000', '04', 'relation_full')"
							If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
								DescribeError(ghdbc, ghstmt)
							Else
								cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('gif000', '05', 'gifts_full')"
								If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
									DescribeError(ghdbc, ghstmt)
								Else
									cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('job000', '06', 'jobs_full')"
									If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
										DescribeError(ghdbc, ghstmt)
									Else
										cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('sch000', '07', 'school_full')"
										If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
											DescribeError(ghdbc, ghstmt)
										Else
											cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('due000', '08', 'dues_full')"
											If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
												DescribeError(ghdbc, ghstmt)
											Else
												cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('com000', '09', 'comments_full')"
												If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
													DescribeError(ghdbc, ghstmt)
												Else
													cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('don000', '10', 'donor_full')"
													If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
														DescribeError(ghdbc, ghstmt)
													Else
														cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('act000', '11', 'actions_full')"
														If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
															DescribeError(ghdbc, ghstmt)
														Else
															cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('tas000', '12', 'tasks_full')"
															If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																DescribeError(ghdbc, ghstmt)
															Else
																cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('med000', '13', 'media_full')"
																If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																	DescribeError(ghdbc, ghstmt)
																Else
																	cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('scr000', '14', 'screener_full')"
																	If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																		DescribeError(ghdbc, ghstmt)
																	Else
																		cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('rat000', '15', 'rating_full')"
																		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																			DescribeError(ghdbc, ghstmt)
																		Else
																			cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('pla000', '16', 'plannedgifts_full')"
																			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																				DescribeError(ghdbc, ghstmt)
																			Else
																				cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('dea000', '17', 'death_full')"
																				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																					DescribeError(ghdbc, ghstmt)
																				Else
																					cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('mem000', '18', 'memories_full')"
																					If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																						DescribeError(ghdbc, ghstmt)
																					Else
																						cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('fin000', '19', 'finance_full')"
																						If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																							DescribeError(ghdbc, ghstmt)
																						Else
																							cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('dem000', '20', 'demogrph_full')"
																							If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																								DescribeError(ghdbc, ghstmt)
																							Else
																								' This and several later inserts omit the space
																								' before values(...); SQL accepts either form.
																								cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values('eve000', '21', 'event_full')"
																								If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																									DescribeError(ghdbc, ghstmt)
																								Else
																									cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('crr000', '22', 'correspondence_full')"
																									If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																										DescribeError(ghdbc, ghstmt)
																									Else
																										cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('rec000', '24', 'receipts_full')"
																										If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																											DescribeError(ghdbc, ghstmt)
																										Else
																											cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('nat000', '25', 'national_full')"
																											If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																												DescribeError(ghdbc, ghstmt)
																											Else
																												cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('pho000', '26', 'phone_full')"
																												If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																													DescribeError(ghdbc, ghstmt)
																												Else
																													cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('res000', '27', 'research_source_full')"
																													If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																														DescribeError(ghdbc, ghstmt)
																													Else
																														cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('mmb000', '28', 'membership_full')"
																														If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																															DescribeError(ghdbc, ghstmt)
																														Else
																															cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('qui000', '29', 'quidpro_full')"
																															If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																DescribeError(ghdbc, ghstmt)
																															Else
																																cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('pgr000', '30', 'pgrating_full')"
																																If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																	DescribeError(ghdbc, ghstmt)
																																Else
																																	cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('sec000', '31', 'securities_full')"
																																	If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																		DescribeError(ghdbc, ghstmt)
																																	Else
																																		cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('gff000', '32', 'giftinkind_full')"
																																		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																			DescribeError(ghdbc, ghstmt)
																																		Else
																																			cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('sol000', '33', 'solicitor_full')"
																																			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																				DescribeError(ghdbc, ghstmt)
																																			Else
																																				cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('hon000', '34', 'honoree_full')"
																																				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																					DescribeError(ghdbc, ghstmt)
																																				Else
																																					cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('gft000', '35', 'gift_summary_full')"
																																					If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																						DescribeError(ghdbc, ghstmt)
																																					Else
																																						cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('dss000', '36', 'dues_summary_full')"
																																						If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																							DescribeError(ghdbc, ghstmt)
																																						Else
																																							cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('cre000', '37', 'creditcard_full')"
																																							If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																								DescribeError(ghdbc, ghstmt)
																																							Else
																																								cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('pay000', '38', 'payments_full')"
																																								If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																									DescribeError(ghdbc, ghstmt)
																																								Else
																																									cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('sub000', '39', 'subscription_full')"
																																									If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																										DescribeError(ghdbc, ghstmt)
																																									Else
																																										cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('ben000', '40', 'benefits_full')"
																																										If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																											DescribeError(ghdbc, ghstmt)
																																										Else
																																											cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('ata000', '41', 'attachments_full')"
																																											If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																												DescribeError(ghdbc, ghstmt)
																																											Else
																																												cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values ('pro000', '42', 'proposal_full')"
																																												If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																													DescribeError(ghdbc, ghstmt)
																																												Else
																																													' From here some codes end in 001 instead of 000.
																																													' Each code is stored exactly as written, and
																																													' userview refers to these entries by the same
																																													' spelling, such as trb001.
																																													cmd = "Insert into viewlist (vlist_code, vlist_tnum, vlist_name) values('trb001', '46', 'tribute_reason_full')"
																																													If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																														DescribeError(ghdbc, ghstmt)
																																													Else
																																														cmd = "Insert into viewlist (vlist_code, vlist_tnum, vlist_name) values('ntf001', '47', 'notifications_full')"
																																														If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																															DescribeError(ghdbc, ghstmt)
																																														Else
																																															cmd = "Insert into viewlist (vlist_code, vlist_tnum, vlist_name) values('trc001', '48', 'tribute_cards_full')"
																																															If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																																DescribeError(ghdbc, ghstmt)
																																															Else
																																																cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values('exp000', '51', 'expenses_full')"
																																																If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																																	DescribeError(ghdbc, ghstmt)
																																																Else
																																																	cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values('acv000', '52', 'activity_full')"
																																																	If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																																		DescribeError(ghdbc, ghstmt)
																																																	Else
																																																		cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values('eat000', '53', 'attendance_full')"
																																																		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																																			DescribeError(ghdbc, ghstmt)
																																																		Else
																																																			cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values('evg000', '54', 'event_guest_full')"
																																																			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																																				DescribeError(ghdbc, ghstmt)
																																																			Else
																																																				cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values('ite000', '55', 'items_full')"
																																																				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																																					DescribeError(ghdbc, ghstmt)
																																																				Else
																																																					cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values('reg000', '56', 'registration_full')"
																																																					If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																																						DescribeError(ghdbc, ghstmt)
																																																					Else
																																																						cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values('gue000', '57', 'guest_items_full')"
																																																						If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																																							DescribeError(ghdbc, ghstmt)
																																																						Else
																																																							cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values('org000', '58', 'organizer_full')"
																																																							If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																																								DescribeError(ghdbc, ghstmt)
																																																							Else
																																																								cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values('eso000', '59', 'event_solicitor_full')"
																																																								If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																																									DescribeError(ghdbc, ghstmt)
																																																								Else
																																																									cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values('ein000', '60', 'event_income_full')"
																																																									If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																																										DescribeError(ghdbc, ghstmt)
																																																									Else
																																																										cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values('rlv000', '61', 'registration_level_full')"
																																																										If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																																											DescribeError(ghdbc, ghstmt)
																																																										Else
																																																											cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values('oth000', '62', 'other_info_full')"
																																																											If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																																												DescribeError(ghdbc, ghstmt)
																																																											Else
																																																												cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values('blv000', '63', 'benefitlevel_full')"
																																																												If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																																													DescribeError(ghdbc, ghstmt)
																																																												Else
																																																													cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values('slv000', '64', 'subscriptionlevel_full')"
																																																													If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																																														DescribeError(ghdbc, ghstmt)
																																																													Else
																																																														cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values('mcd000', '65', 'membershipcards_full')"
																																																														If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																																															DescribeError(ghdbc, ghstmt)
																																																														Else
																																																															cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values('eac000', '66', 'event_actions_full')"
																																																															If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																																																DescribeError(ghdbc, ghstmt)
																																																															Else
																																																																cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values('spk000', '67', 'speaker_full')"
																																																																If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																																																	DescribeError(ghdbc, ghstmt)
																																																																Else
																																																																	cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values('lay000', '68', 'seating_layout_full')"
																																																																	If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																																																		DescribeError(ghdbc, ghstmt)
																																																																	Else
																																																																		cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values('cbi000', '69', 'custombio_full')"
																																																																		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																																																			DescribeError(ghdbc, ghstmt)
																																																																		Else
																																																																			cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values('cpr000', '70', 'customprospect_full')"
																																																																			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																																																				DescribeError(ghdbc, ghstmt)
																																																																			Else
																																																																				cmd = "insert into viewlist (vlist_code, vlist_tnum, vlist_name) values('sus000', '71', 'sustainerpayments_full')"
																																																																				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																																																					DescribeError(ghdbc, ghstmt)
																																																																				Else
																																																																					cmd = "Insert into viewlist (vlist_code, vlist_tnum, vlist_name) values('cot001', '79', 'contactinfo_full')"
																																																																					If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																																																						DescribeError(ghdbc, ghstmt)
																																																																					Else
																																																																						cmd = "Insert into viewlist (vlist_code, vlist_tnum, vlist_name) values('bkm001', '80', 'bookmarks_full')"
																																																																						If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																																																							DescribeError(ghdbc, ghstmt)
																																																																						Else
																																																																							cmd = "Insert into viewlist (vlist_code, vlist_tnum, vlist_name) values('int001', '81', 'internetaddress_full')"
																																																																							If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																																																								DescribeError(ghdbc, ghstmt)
																																																																							Else
																																																																								' circles_full with table number 82 is the last
																																																																								' seeded row. Another view would be added by nesting
																																																																								' one more insert inside this branch's Else.
																																																																								cmd = "Insert into viewlist (vlist_code, vlist_tnum, vlist_name) values('cir001', '82', 'circles_full')"
																																																																								If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																																																																									DescribeError(ghdbc, ghstmt)
																																																																								End If
																																																																							End If
																																																																						End If
																																																																					End If
																																																																				End If
																																																																			End If
																																																																		End If
																																																																	End If
																																																																End If
																																																															End If
																																																														End If
																																																													End If
																																																												End If
																																																											End If
																																																										End If
																																																									End If
																																																								End If
																																																							End If
																																																						End If
																																																					End If
																																																				End If
																																																			End If
																																																		End If
																																																	End If
																																																End If
																																															End If
																																														End If
																																													End If
																																												End If
																																											End If
																																										End If
																																									End If
																																								End If
																																							End If
																																						End If
																																					End If
																																				End If
																																			End If
																																		End If
																																	End If
																																End If
																															End If
																														End If
																													End If
																												End If
																											End If
																										End If
																									End If
																								End If
																							End If
																						End If
																					End If
																				End If
																			End If
																		End If
																	End If
																End If
															End If
														End If
													End If
												End If
											End If
										End If
									End If
								End If
							End If
						End If
					End If
				End If
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Creates userview, inserts a row for the default user ('mill' or 'MILL' by branch), and fills
	''' that row's six uviews columns and uvinsert with strings of six-character view codes. The
	''' UPDATE is keyed on the same name as the INSERT, so the two literals must match.
	''' </summary>
	Public Sub userview_create(ByRef ctype_Renamed As Short)
		cmd = " CREATE TABLE userview ("
		cmd = cmd & "    uv_user char (30)  NOT NULL ,"
		cmd = cmd & "    uviews1 char (252) NULL ,"
		cmd = cmd & "    uviews2 char (252) NULL ,"
		cmd = cmd & "    uviews3 char (252) NULL ,"
		cmd = cmd & "    uviews4 char (252) NULL ,"
		cmd = cmd & "    uviews5 char (252) NULL ,"
		cmd = cmd & "    uviews6 char (252) NULL ,"
		cmd = cmd & "    uvinsert char (504) NULL"
		cmd = cmd & ")"
		cmd = cmd & str_tablespdata
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			If Form1.DefInstance.Option1(3).Checked Then
				cmd = "INSERT into userview (uv_user) values ('mill')"
			Else
				cmd = "INSERT into userview (uv_user) values ('MILL')"
			End If
			retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
			If retcode = SQL_ERROR Then
				DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				cmd = "UPDATE userview SET "
				' Each uviews string is 14 groups of three codes: 14 × 3 × 6 = 252 characters,
				' exactly filling char(252). Groups follow table number, so uviews1 covers 0 to 13
				' (cor000 for '00' through med000 for '13'), uviews2 covers 14 to 27, and uviews4
				' begins with pro000 for '42'. '(none)' is also six characters and fills numbers
				' with no view.
				cmd = cmd & " uviews1 = 'cor000cor000cor000nam000nam000nam000add000add000add000att000att000att000rel000rel000rel000gif000gif000gif000job000job000job000sch000sch000sch000due000due000due000com000com000com000don000don000don000act000act000act000tas000tas000tas000med000med000med000',"
				cmd = cmd & " uviews2 = 'scr000scr000scr000rat000rat000rat000pla000pla000pla000dea000dea000dea000mem000mem000mem000fin000fin000fin000dem000dem000dem000eve000eve000eve000crr000crr000crr000vol000vol000vol000rec000rec000rec000nat000nat000nat000pho000pho000pho000res000res000res000',"
				cmd = cmd & " uviews3 = 'mmb000mmb000mmb000qui000qui000qui000pgr000pgr000pgr000sec000sec000sec000gff000gff000gff000sol000sol000sol000hon000hon000hon000gft000gft000gft000dss000dss000dss000cre000cre000cre000pay000pay000pay000sub000sub000sub000ben000ben000ben000ata000ata000ata000',"
				cmd = cmd & " uviews4 = 'pro000pro000pro000(none)(none)(none)(none)(none)(none)(none)(none)(none)trb001trb001trb001ntf001ntf001ntf001trc001trc001trc001(none)(none)(none)(none)(none)(none)exp000exp000exp000acv000acv000acv000eat000eat000eat000evg000evg000evg000ite000ite000ite000',"
				cmd = cmd & " uviews5 = 'reg000reg000reg000gue000gue000gue000org000org000org000eso000eso000eso000ein000ein000ein000rlv000rlv000rlv000oth000oth000oth000blv000blv000blv000slv000slv000slv000mcd000mcd000mcd000eac000eac000eac000spk000spk000spk000lay000lay000lay000cbi000cbi000cbi000',"
				cmd = cmd & " uviews6 = 'cpr000cpr000cpr000sus000sus000sus000(none)(none)(none)(none)(none)(none)(none)(none)(none)(none)(none)(none)(none)(none)(none)(none)(none)(none)(none)(none)(none)cot001cot001cot001bkm001bkm001bkm001int001int001int001cir001cir001cir001(none)(none)(none)',"
				' uvinsert holds one code for each table number from 0 to 83: 84 slots × 6 = 504
				' characters, filling char(504) exactly. For example, slot 43 is pro000 for '42',
				' and slots 73 to 79 are '(none)' for numbers 72 to 78.
				cmd = cmd & " uvinsert = 'cor000nam000add000att000rel000gif000job000sch000due000com000don000act000tas000med000scr000rat000pla000dea000mem000fin000dem000eve000crr000vol000rec000nat000pho000res000mmb000qui000pgr000sec000gff000sol000hon000gft000dss000cre000pay000sub000ben000ata000pro000(none)(none)(none)(none)(none)(none)(none)(none)exp000acv000eat000evg000ite000reg000gue000org000eso000ein000rlv000oth000blv000slv000mcd000eac000spk000lay000cbi000cpr000sus000(none)(none)(none)(none)(none)(none)(none)cot001bkm001int001cir001(none)'"
				' The WHERE value uses the same spelling as the insert above, so the update
				' reaches exactly the row just created.
				If Form1.DefInstance.Option1(3).Checked Then
					cmd = cmd & " WHERE uv_user = 'mill'"
				Else
					cmd = cmd & " WHERE uv_user = 'MILL'"
				End If
				retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
				If retcode = SQL_ERROR Then
					DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
				End If
			End If
		End If
	End Sub
	
	''' <summary>
	''' Creates we_clientid with two required 30-character fields and no key. Nothing is seeded.
	''' </summary>
	Public Sub we_clientid_create()
		cmd = " create table we_clientid ("
		cmd = cmd & " client_id            char(30)          not null,"
		cmd = cmd & " client_password      char(30)          not null"
		cmd = cmd & " ) "
		cmd = cmd & str_tablespdata
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
		End If
	End Sub
	
	''' <summary>
	''' Creates serialreceipt_run with an identity srunkey. srunprefix is a required char(4), while
	''' sysinfo's serialreceipt_run_prefix is char(10).
	''' </summary>
	Public Sub serialreceipt_run_create()
		cmd = " Create table serialreceipt_run ("
		cmd = cmd & " srunkey       " & str_numeric & "(13,0) " & str_identity & " not null,"
		cmd = cmd & " srunnumber  char(10)       not null,"
		cmd = cmd & " srunstrtnm  char(10)       null,"
		cmd = cmd & " srunendnum  char(10)       null,"
		cmd = cmd & " srunstrtky  " & str_numeric & "(13,0)  not null,"
		cmd = cmd & " srunendkey  " & str_numeric & "(13,0)  not null,"
		cmd = cmd & " srunrundte  " & str_date & "       null,"
		' sruncount and srunpaycnt are numeric(8,0), so each counts up to 99999999.
		cmd = cmd & " sruncount   " & str_numeric & "(8,0)    not null,"
		cmd = cmd & " srunpaycnt  " & str_numeric & "(8,0)    not null, "
		cmd = cmd & " srunmanual  char(1)            not null,"
		cmd = cmd & " srunuser    char(30)           not null,"
		cmd = cmd & " srunprefix  char(4)            not null"
		cmd = cmd & " ) "
		cmd = cmd & str_tablespdata
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		' The statement is closed whatever the outcome, unlike the creators that close it only on
		' success.
		retcode = SQLFreeStmt(ghstmt, 0)
	End Sub
	
	''' <summary>
	''' Creates keyvalue with three required columns: kvuser char(10), kvkey char(45) and kvvalue up
	''' to 4000 characters. No key constraint is declared, so duplicate kvuser and kvkey pairs are
	''' accepted.
	''' </summary>
	Public Sub keyvalue_create()
		cmd = " CREATE TABLE keyvalue("
		cmd = cmd & "kvuser char(10) NOT NULL,"
		cmd = cmd & "kvkey char(45) NOT NULL,"
		cmd = cmd & "kvvalue " & str_varchar & "(4000) NOT NULL"
		cmd = cmd & " ) "
		cmd = cmd & str_tablespdata
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, 0)
	End Sub
	
	''' <summary>
	''' Returns how many userlist rows have user_id# 'group' and stores their trimmed user_name
	''' values from group_name(1) on. If the query fails or finds no rows, it stores 'mill' in
	''' group_name(1) and returns 1, so callers always get at least one name. After a fresh
	''' userlist_create this returns 1 with 'mill' or 'MILL', depending on the branch.
	''' </summary>
	Public Function get_usergroups() As Short
		Dim count_group, i, j As Short
		Dim indicator As Integer
		' The buffer is 512 × 8 = 4096 characters, but SQLGetData is told it holds 256. A returned
		' name is therefore limited by that figure, well above the 30 characters of user_name.
		Dim userstuff As New VB6.FixedLengthString(512 * 8)
		cmd = "select user_name from userlist where user_id# = 'group'"
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		' Any nonzero result from the SELECT is treated as failure. The fetch loop is then skipped
		' and the fallback below applies.
		If retcode Then
			DescribeError(ghdbc, ghstmt)
		Else
			count_group = 0
			While True
				' DoEvents runs once per row so the form stays responsive while rows are fetched.
				System.Windows.Forms.Application.DoEvents()
				retcode = SQLFetch(ghstmt)
				If retcode Then
					' 100 is the ODBC no-data result that ends a result set normally. Any other
					' nonzero result is reported before leaving the loop, keeping the names stored
					' so far.
					If retcode = 100 Then
						Exit While
					End If
					DescribeError(ghdbc, ghstmt)
					Exit While
				End If
				' i selects column 1, the only column the SELECT returns.
				i = 1
				' j is never assigned, so it is 0 and this sets the buffer from a zero-length
				' string before each row is read.
				userstuff.Value = New String(Chr(0), j)
				' user_name is NOT NULL in userlist, so every fetched row yields a name. A read
				' failure is reported and ends the loop without counting that row.
				retcode = SQLGetData(ghstmt, i, 1, userstuff.Value, 256, indicator)
				If retcode Then
					DescribeError(ghdbc, ghstmt)
					Exit While
				End If
				' The counter rises before the store, so the first name lands in group_name(1).
				' The array's upper bound of 500 limits how many group rows can be held.
				count_group = count_group + 1
				' Trim strips the padding from the char(30) column and the buffer, so the stored
				' value is, for example, 'mill' rather than a 30-character padded string.
				group_name(count_group) = Trim(userstuff.Value)
			End While
		End If
		' The statement is closed on every path, including after a failed SELECT, so ghstmt is
		' free for the caller.
		retcode = SQLFreeStmt(ghstmt, 0)
		' The fallback name is lowercase 'mill' whichever branch built userlist, and it applies
		' both when no group rows exist and when the query failed.
		If count_group = 0 Then
			count_group = 1
			group_name(count_group) = "mill"
		End If
		get_usergroups = count_group
	End Function
End Module
