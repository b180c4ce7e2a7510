' Form1 holds the Oracle view maintenance routines and the menu, option and lifecycle handlers
' that drive a database conversion run. mnuStart_Click picks the SQL dialect strings for Oracle or
' SQL Server from the Option1 buttons. It then opens the connection, checks the login and gets the
' statement handles before locking the form and calling Start_it. The view routines share the
' ghstmt statement handle and the cmd buffer, and they log to createtables1.fnum2. Menu Popup
' handlers just forward to their Click handlers, and stopprog is the shared flag that mnustop sets
' to ask a running job to halt.
Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Grants SELECT with grant option to millennium_admin on every view that the viewlist table
    ''' maps to the given table number.
    ''' </summary>
    Sub view_oracle_millennium_admin(ByRef tablename As String, ByRef tablenum As Short)
        Dim tabcount As Short
        Dim byteloc As Integer
        Dim vtablemne As String
        Dim x As Short
        Dim varray() As String
        Dim varray1() As String
        Dim vdimcount As Short
        Dim viewtablemne As New VB6.FixedLengthString(256)
		
        ReDim varray(512)
        ReDim varray1(512)
	
        ' Table numbers of 90 and above are skipped.
        If tablenum >= 90 Then
            Exit Sub
        End If
        Form1.DefInstance.lblStatus.Text = "Grant on Views for table " & Trim(tablename)
        Form1.DefInstance.Refresh()
        PrintLine(createtables1.fnum2, "Grant on Views for table " & Trim(tablename))
        cmd = "select VIEW_NAME from dba_views, viewlist "
        cmd = cmd & " where rtrim(VIEW_NAME) = rtrim(upper(vlist_name)) "
        ' The table number is compared as two-digit text, so 7 becomes '07'.
        cmd = cmd & "   and vlist_tnum = '" & tablenum.ToString("00") & "'"

        System.Windows.Forms.Application.DoEvents()
        If SQLExecDirect(ghstmt, cmd, Len(cmd)) <> SQL_SUCCESS Then
            PrintLine(createtables1.fnum2, "**ERROR - Views for table " & Trim(tablename) & " not refreshed, verify MILLORA is DBA.")
            DescribeError(ghdbc, ghstmt)
            Exit Sub
        End If
        Do
            System.Windows.Forms.Application.DoEvents()
            retcode = SQLFetch(ghstmt)
            If retcode <> SQL_SUCCESS Then
                If retcode = SQL_NO_DATA_FOUND Then
                    Exit Do
                Else
                    DescribeError(ghdbc, ghstmt)
                    Exit Do
                End If
            End If
            ' Rows are stored from index 1 upward, so tabcount ends as both the row count and the
            ' last filled slot.
            tabcount = tabcount + 1
            For x = 1 To 1
                viewtablemne.Value = New String(Chr(0), vdimcount)
                ' Only column 1 (VIEW_NAME) is read, into a 256-byte buffer. The trailing nulls
                ' are then stripped before the name is stored.
                retcode = SQLGetData(ghstmt, x, SQL_C_CHAR, viewtablemne.Value, 256, byteloc)
                If retcode <> SQL_SUCCESS Then
                    DescribeError(ghdbc, ghstmt)
                End If
                Select Case x
                    Case 1
                        varray(tabcount) = StripNullStrings(viewtablemne.Value)
                End Select
            Next x
        Loop 
       
        ' The cursor must be closed before ghstmt can run the GRANT statements on the same handle.
        retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        If tabcount = 0 Then
            Exit Sub
        End If
        ' A failed grant is reported through DescribeError, but the loop goes on to the next view.
        ' The handle is closed after each statement so it can be reused.
        For x = 1 To tabcount
            vtablemne = "GRANT SELECT on " & RTrim(varray(x)) & " to millennium_admin with grant option"
            If SQLExecDirect(ghstmt, vtablemne, Len(vtablemne)) <> SQL_SUCCESS Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        Next x
    End Sub
	
    ''' <summary>
    ''' Recompiles every view that viewlist maps to table number num, in one anonymous PL/SQL block
    ''' run through a single SQLExecDirect.
    ''' </summary>
    Sub view_oracle_new(ByRef tablename As String, ByRef num As Short)
        Dim vnum As String
        Dim tabcount As Short
        Dim byteloc As Integer
        Dim vtablemne As String
        Dim x As Short
        Dim varray As Object
        Dim varray1 As Object
        Dim vdimcount As Short
		
        If num >= 90 Then Exit Sub
	
        vnum = num.ToString("00")
        Form1.DefInstance.lblStatus.Text = "Refresh Views for table " & Trim(tablename)
        Form1.DefInstance.Refresh()
        PrintLine(createtables1.fnum2, "Refresh Views for table " & Trim(tablename))

        ' The block walks the matching views in name order. It starts with MIN(VIEW_NAME) and then
        ' takes the smallest name greater than the current one, until MIN returns null and nvl
        ' turns it into ' '.
        cmd = "begin" & vbLf
        cmd = cmd & "declare" & vbLf
        cmd = cmd & "  viewname$      varchar2(32);" & vbLf
        cmd = cmd & "  viewtext       long;" & vbLf
        cmd = cmd & "  compiletext    long;" & vbLf
        cmd = cmd & "  startpos       integer;" & vbLf
        cmd = cmd & "  v_CursorID     integer;" & vbLf
        cmd = cmd & "  v_dummy        integer;" & vbLf
        cmd = cmd & "  viewfailed     boolean := false;" & vbLf
        cmd = cmd & "begin" & vbLf
        cmd = cmd & "v_CursorID := DBMS_SQL.OPEN_CURSOR;" & vbLf
        cmd = cmd & "select MIN(VIEW_NAME) into viewname$ from dba_views,viewlist" & vbLf
        cmd = cmd & " Where RTrim(VIEW_NAME) = RTrim(upper(vlist_name))" & vbLf
        cmd = cmd & "   and vlist_tnum = '" & vnum & "';" & vbLf
        cmd = cmd & "while nvl(viewname$,' ') > ' ' loop" & vbLf
        cmd = cmd & "  select TEXT into viewtext from dba_views where VIEW_NAME = viewname$;" & vbLf
        ' Each view is rebuilt as Select * from its first FROM onward. For example, the text
        ' (select a,b from t where c=1) becomes Create or replace view V as (Select * from t where
        ' c=1), and the leading parenthesis is kept.
        cmd = cmd & "  startpos := instr(upper(viewtext),'FROM',1);" & vbLf
        cmd = cmd & "  If startPos > 0 Then" & vbLf
        cmd = cmd & "    if substr(viewtext,1,1) = '(' then" & vbLf
        cmd = cmd & "      compiletext := 'Create or replace view ' || rtrim(viewname$) || ' as (Select * ' || substr(viewtext,startpos);" & vbLf
        cmd = cmd & "    else " & vbLf
        cmd = cmd & "      compiletext := 'Create or replace view ' || rtrim(viewname$) || ' as Select * ' || substr(viewtext,startpos);" & vbLf
        cmd = cmd & "    end if; " & vbLf
        cmd = cmd & "    begin" & vbLf
        cmd = cmd & "      DBMS_SQL.PARSE(v_CursorID,compiletext,DBMS_SQL.native);" & vbLf
        cmd = cmd & "      v_dummy := DBMS_SQL.EXECUTE(v_CursorID);" & vbLf
        ' A failing view only sets viewfailed, so the other views are still recompiled.
        cmd = cmd & "    exception when others then viewfailed := true;" & vbLf
        cmd = cmd & "    end;" & vbLf
        cmd = cmd & "  end if;" & vbLf
        cmd = cmd & "select MIN(VIEW_NAME) into viewname$ from dba_views,viewlist" & vbLf
        cmd = cmd & " Where RTrim(VIEW_NAME) = RTrim(upper(vlist_name))" & vbLf
        cmd = cmd & "   and vlist_tnum = '" & vnum & "'" & vbLf
        cmd = cmd & "   and VIEW_NAME > viewname$;" & vbLf
        cmd = cmd & "end loop;" & vbLf
        cmd = cmd & "DBMS_SQL.CLOSE_CURSOR(v_CursorID);" & vbLf
        cmd = cmd & "commit;" & vbLf
        ' The error is raised after the commit, so the views that did compile are kept while
        ' SQLExecDirect still reports failure and the caller logs it.
        cmd = cmd & "if viewfailed then raise_application_error(-20001, 'One or more views could not be recompiled.'); end if;" & vbLf
        cmd = cmd & "end;" & vbLf
        cmd = cmd & "end;"

        System.Windows.Forms.Application.DoEvents()
        If SQLExecDirect(ghstmt, cmd, Len(cmd)) <> SQL_SUCCESS Then
            PrintLine(createtables1.fnum2, "**ERROR - Views for table " & Trim(tablename) & " not refreshed, verify MILLORA as DBA.")
            DescribeError(ghdbc, ghstmt)
        End If

    End Sub
    ''' <summary>
    ''' Reads command-line switches. /X turns on debug mode, and /D followed by 2 (as in /D2)
    ''' selects Option1 index 2. It also stores the program folder in homedir.
    ''' </summary>
    Private Sub Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim lenhomedir As Short
        Dim lencom As Short
        Dim d As Short
	
        createtables1.SPS_DEBUG = False
        If Trim(Command()) > "" Then
            lencom = InStr(Command(), "/X")
            d = InStr(Command(), "/D")
            If lencom > 0 Then
                createtables1.SPS_DEBUG = True
            End If
            If d > 0 Then
                If Mid(Command(), d + 2, 1) = "2" Then
                    _Option1_2.Checked = True
                End If
            End If
        End If
        homedir = My.Application.Info.DirectoryPath
	
        lenhomedir = Len(homedir)
        ' A trailing backslash is turned into a space and then trimmed away, so C:\App\ becomes
        ' C:\App.
        If Mid(homedir, lenhomedir, 1) = "\" Then Mid(homedir, lenhomedir, 1) = " "
        homedir = Trim(homedir)
        lblStatus.Text = ""

    End Sub
	
    Private Sub Form1_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
    End Sub
	
    ''' <summary>
    ''' On Error Resume Next lets shutdown go ahead even if closing the log file fails. End then
    ''' terminates the whole application.
    ''' </summary>
    Private Sub Form1_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
        On Error Resume Next

        If errcnt > 0 Then
            MsgBox("Messages have been written to conversion log, please see " & vbLf & Trim(logfile) & ".")
        End If

        FileClose(fnum2)
        Form1.DefInstance = Nothing
        End
    End Sub
	
    ''' <summary>
    ''' The Popup handlers forward to the Click handlers, so opening these menus toggles or runs the
    ''' same action.
    ''' </summary>
    Public Sub mnuAllfix_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAllfix.Popup
        mnuAllfix_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuAllfix_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAllfix.Click
        Form1.DefInstance.mnuAllfix.Checked = Not Form1.DefInstance.mnuAllfix.Checked
    End Sub
    Public Sub mnuduptrnum_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuduptrnum.Popup
        mnuduptrnum_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuduptrnum_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuduptrnum.Click
        Form1.DefInstance.mnuduptrnum.Checked = Not Form1.DefInstance.mnuduptrnum.Checked
    End Sub
    Public Sub mnuExit_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExit.Popup
        mnuExit_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExit.Click
        Form1.DefInstance.Close()
    End Sub
	
    Public Sub mnuStart_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuStart.Popup
        mnuStart_Click(eventSender, eventArgs)
    End Sub
    ''' <summary>
    ''' Sets the global type, default and storage strings that the table-building code splices into
    ''' its DDL. The choice depends on whether Option1(3) selects SQL Server or the other path
    ''' selects Oracle.
    ''' </summary>
    Public Sub mnuStart_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuStart.Click
	
        Dim paradox As Boolean
        Dim comparedb As String
        paradox = True
	
        stopprog = False

        ' paradox is always True here, so the second Case matches when the SQL Server option is
        ' checked.
        Select Case Form1.DefInstance.Option1(3).Checked
            Case False
                comparedb = ""
                str_varchar = "varchar2"
                str_numeric = " number"
                str_date = "    date"
                str_money = "number(16,2)"
                str_identity = ""
                str_df_user = "user"
                str_df_date = "sysdate"
                str_tablespdata = "tablespace " & Trim(Form1.DefInstance.Text1.Text)
                str_tablespindex = "tablespace " & Trim(Form1.DefInstance.Text2.Text)
                str_tablespreports = "tablespace millreports"
                str_nonclustered = ""
                str_nocheck = " ADD ("
                paren = ")"
                ' On Oracle, index storage is attached to constraints through USING INDEX plus a
                ' closing parenthesis. On SQL Server, paren2 stays empty.
                paren2 = " USING INDEX " & Trim(str_tablespindex) & ")"
                str_SQLNull = ""
                str_OracleNull = "null"
                leftparen = "("
            Case paradox
                comparedb = "millreports.."
                str_varchar = " varchar"
                str_numeric = "numeric"
                str_date = "datetime"
                str_money = "money"
                str_identity = "identity(5001,1) "
                str_df_user = "SUSER_SNAME()"
                str_df_date = "getdate()"
                str_tablespdata = "ON [" & Trim(Form1.DefInstance.Text1.Text) & "]"
                str_tablespindex = "ON [" & Trim(Form1.DefInstance.Text2.Text) & "]"
                str_tablespreports = ""
                str_nonclustered = "NONCLUSTERED"
                paren = ""
                paren2 = ""
                leftparen = ""
                str_SQLNull = "null"
                str_OracleNull = ""
                str_nocheck = " ADD "
        End Select
        Call InitializeDatabaseConnection()
	
        ' A zero connection handle means the connection failed, so nothing else is set up.
        If ghdbc = 0 Then
            Exit Sub
        End If
        If Form1.DefInstance.Option1(3).Checked = True Then
            ' The text after UID= is compared together with its semicolon, so the login must be
            ' exactly sa, and a longer name such as sa2 is rejected.
            If LCase(Mid(gsConnectString.Value, InStr(gsConnectString.Value, "UID=") + 4, 3)) <> "sa;" Then
                MsgBox("You must login as sa to run Database Utilities against Sage Millennium SQL Server")
                CloseDatabaseConnection()
                Exit Sub
            End If
        Else
            ' MILLORA; is compared the same way, eight characters including the semicolon, in
            ' upper case.
            If UCase(Mid(gsConnectString.Value, InStr(gsConnectString.Value, "UID=") + 4, 8)) <> "MILLORA;" Then
                MsgBox("You must login as MILLORA to run Database Utilities against Sage Millennium Oracle")
                CloseDatabaseConnection()
                Exit Sub
            End If
        End If
	
        ghstmt = InitializeStatementHandle(ghdbc)
	
        If ghstmt = 0 Then
            Exit Sub
        End If
	
        ' A second statement handle is taken on ghdbc2. If either handle is zero, the run stops
        ' before the form is locked.
        ghstmt2 = InitializeStatementHandle(ghdbc2)
        If ghstmt2 = 0 Then
            Exit Sub
        End If
	
        ' Settings and other menu items are disabled for the run, and only Stop is left active.
        Frame4.Enabled = False
        Frame5.Enabled = False
        mnuStart.Enabled = False
        Frame2.Enabled = False
        mnuAllfix.Enabled = False
        mnuduptrnum.Enabled = False
        mnuExit.Enabled = False
        mnustop.Enabled = True
        Call Start_it()
	
    End Sub
	
    Public Sub mnustop_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnustop.Popup
        mnustop_Click(eventSender, eventArgs)
    End Sub
    ''' <summary>
    ''' Sets only the shared stop flag and disables Stop, so a stop request is made at most once per
    ''' run.
    ''' </summary>
    Public Sub mnustop_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnustop.Click
        stopprog = True
        mnustop.Enabled = False
		
    End Sub
	
    Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option1.CheckedChanged
        ' CheckedChanged also fires for the button that becomes unchecked, so only the newly
        ' checked button is handled.
        If eventSender.Checked Then
            Dim iIndex As Short = Option1.GetIndex(eventSender)
            ' Index 2 fills in the Oracle tablespace defaults, and index 3 fills in the SQL Server
            ' filegroup defaults. These boxes feed str_tablespdata and str_tablespindex at start.
            If iIndex = 2 Then
                Frame5.Text = "Tablespace"
                Text1.Text = "milldata"
                Text2.Text = "millindex"
            End If
            If iIndex = 3 Then
                Frame5.Text = "Filegroup"
                Text1.Text = "default"
                Text2.Text = "default"
            End If
        End If
    End Sub
	
    Private Sub Option2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option2.CheckedChanged
        If eventSender.Checked Then
            Dim iIndex As Short = Option2.GetIndex(eventSender)
            ' The checked Option2 button sets errormode to 0 or 1.
            If Option2(0).Checked Then
                errormode = 0
            End If
            If Option2(1).Checked Then
                errormode = 1
            End If
        End If
    End Sub
End Class
