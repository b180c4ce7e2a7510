' Prepares database tables for the application over ODBC. It seeds table_options, fills Form1's
' table list with name and number pairs, and for one table at a time grants rights, creates
' sequences and public synonyms, and builds _full views. The grant routines branch on the table
' number and read groups from userlist through get_all_groups or get_all_groups_pending into two
' parallel tab-terminated strings. They then walk those strings in lockstep, issuing one GRANT per
' group. Every statement goes through the single handle ghstmt and the module field cmd, and most
' are followed by SQLFreeStmt(ghstmt, 0), which is SQL_CLOSE, so the handle can run the next
' statement; errors go to DescribeError and processing mostly carries on.
Imports Microsoft.VisualBasic.Compatibility
Module shared_Renamed
    ''' <summary>
    ''' Status of the last ODBC call made through this module. Each routine tests it right after the
    ''' call that set it, because the next call anywhere in the module overwrites it.
    ''' </summary>
    Public retcode As Integer
    ''' <summary>
    ''' SQL text shared by every routine: each statement is built here and handed to SQLExecDirect
    ''' with Len(cmd) as its length. get_all_groups and get_all_groups_pending also overwrite it, so
    ''' a grant routine always builds cmd afresh after calling them instead of relying on what it
    ''' held before.
    ''' </summary>
    Public cmd As String
    Public sqlversion As String = Space(256)
    Public databasename As String = Space(256)
    ''' <summary>
    ''' Parallel tab-terminated lists filled by get_all_groups or get_all_groups_pending and
    ''' consumed by the grant loops, which cut one entry off the front of each list per pass. Entry
    ''' n of strGroupNames belongs with entry n of strPermissions. A loop finishes with both lists
    ''' empty, which matters because get_all_groups_pending appends instead of resetting them.
    ''' </summary>
    Public strPermissions, strGroupNames As String
    ' set up value to pass into SQL Server to turn on Trusted Connections
    Public strTrust As String = "YOUR_TRUST_KEY"

    ''' <summary>
    ''' Seeds table_options with one row per profile section: a two-character table number, the
    ''' internal name, the display label, '0' in options_removed and a removable flag. The flag is
    ''' '0' for corebio, name, address and relation ('04') and '1' for every other row here. Each
    ''' insert runs on ghstmt directly after the previous one, with no SQLFreeStmt between them.
    ''' </summary>
    Sub update_table_options()
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('00','corebio','Basic Data','0','0')"
        ' Only SQL_ERROR counts as failure: DescribeError reports it and the routine goes on to
        ' the next insert. Nothing here deletes or checks existing rows, so a second run inserts
        ' every row again unless a constraint on table_options rejects the duplicates, in which
        ' case each rejection is reported and the remaining inserts still run.
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('01','name','Name','0','0')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('02','address','Address','0','0')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('03','attribute','Attribute','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('04','relation','Relation','0','0')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        ' Same options_name 'relation' as row '04'; only options_tablenum and the display label
        ' tell these rows apart. The same pattern recurs below for gifts ('05', '83', '91') and
        ' dues ('08', '84', '92').
        cmd &= " values ('45','relation','Relation Tree','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('50','relation','Prospect Tree','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('05','gifts','Giving Detail','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('83','gifts','Giving Tree','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('91','gifts','Giving Trends','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('06','jobs','Employment','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('07','school','Education','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('08','dues','Dues Detail','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('84','dues','Dues Tree','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('92','dues','Dues Trends','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('09','comments','Comment','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('10','donor','Tracking','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('11','actions','Actions','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('12','tasks','Tasks','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('13','media','Media','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('14','screener','Screening','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('15','rating','Ratings','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('16','plannedgifts','Planned Gifts','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('17','death','Death','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('18','memories','Summaries','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('19','finance','Financial','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('20','demogrph','Demographic','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        'event_log added by Items conversion
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('58','event','Event Log','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        'correspondence added by Items conversion
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('22','correspondence','Correspondence','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        'nationality added by Items conversion
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('25','nationality','Citizenship','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        'phone added by Items conversion
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('26','phone','Phone Numbers','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        'research_source added by Items conversion
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('27','research_source','Research Source','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        'membership added by Items conversion
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('28','membership','Membership','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('39','subscriptions','Subscriptions Received','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('40','benefits','Benefits Received','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        'proposal added by Event conversion
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('42','proposal','Proposals','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        'serialreceipt added by Items conversion
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('43','serialreceipt','Serial Receipt','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        'custombio added by Items conversion
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('69','custombio','Custom Profile','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        'customprospect added by Items conversion
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('70','customprospect','Custom Prospect','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        'internetaddress added by Items conversion
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('81','internetaddress','Internet Address','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        'circles added by Items conversion
        cmd = "insert into table_options (options_tablenum, options_name, options_display, options_removed, options_removable)"
        cmd &= " values ('82','circles','Circle','0','1')"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
    End Sub

    Public Sub updatestatistics(ByVal tablename As String)

    End Sub

    ''' <summary>
    ''' Grants rights on a pending table for the Oracle path. It first grants SELECT with grant
    ''' option to millennium_admin, then grants 'all' to each group whose pending permission
    ''' character is '1'. grant_oracle sends numbers 6900 to 6999 here, which are the numbers
    ''' load_pendingtables gives its _pending tables.
    ''' </summary>
    Sub grant_pending_oracle(ByRef tablename As String, ByRef tablenum As Short)
        Dim pos1, pos2 As Short
        Dim grpname As String
        Dim permission As New VB6.FixedLengthString(1)

        ' Numbers outside 6900..6999 return before any statement runs, so a direct call with
        ' another number does nothing; for example, 6901 (name_pending) proceeds and 1 (name) does
        ' not.
        If tablenum < 6900 Or tablenum > 6999 Then Exit Sub

        ''grant default

        cmd = "grant SELECT on " & Trim(tablename) & " to millennium_admin with grant option"
        ' Whatever this grant returns, the routine goes on to the group grants; only the group
        ' grants below report SQL_ERROR.
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = ODBC32.SQL_ERROR Then
        End If
        ' Option 0 is SQL_CLOSE in ODBC: it closes any open cursor on ghstmt so that the select in
        ' get_all_groups_pending can run on the same handle.
        retcode = ODBC32.SQLFreeStmt(ghstmt, 0)

        ' Fills the lists with one entry per group, the permission being the fourth character of
        ' user_security. That routine appends without clearing, so the loop below relies on the
        ' lists being empty beforehand, as they are once any earlier grant loop has consumed them.
        get_all_groups_pending("Oracle", strGroupNames, strPermissions)

        ' Worked example: with strGroupNames = 'mill<tab>staff<tab>' and strPermissions =
        ' '2<tab>1<tab>', pos1 = 5 and pos2 = 2. The first pass takes 'mill' and '2' and leaves
        ' 'staff<tab>' and '1<tab>' with pos1 = 6. The second pass takes 'staff' and '1', leaves
        ' both lists empty and sets pos1 = 0, which ends the loop.
        pos1 = InStr(strGroupNames, vbTab)
        pos2 = InStr(strPermissions, vbTab)

        ' Empty lists give pos1 = 0 and no grants. Left(strPermissions, pos2 - 1) needs pos2 to be
        ' at least 1 whenever pos1 is, which holds because the list builders add one tab to each
        ' list for every fetched row.
        Do Until (pos1 <= 0)
            grpname = Left(strGroupNames, pos1 - 1)
            strGroupNames = Mid(strGroupNames, pos1 + 1)
            ' permission is a one-character fixed-length string, so only the first character of
            ' the entry is kept.
            permission.Value = Left(strPermissions, pos2 - 1)
            strPermissions = Mid(strPermissions, pos2 + 1)

            ' Positions are recomputed right after cutting and before the grant runs. The test at
            ' the top of the next pass therefore sees the shortened list, and the last group is
            ' still granted on the pass that empties the lists.
            pos1 = InStr(strGroupNames, vbTab)
            pos2 = InStr(strPermissions, vbTab)

            ' The one-character permission is compared with "1" as text, so only groups whose
            ' pending code is "1" get rights. Any other code skips ahead to freeing the handle.
            Select Case permission.Value
                Case "1"
                    cmd = "grant all on " & Trim(tablename) & " to " & Trim(grpname)

                Case Else
                    GoTo skip_group
            End Select

            ' DoEvents lets the form process queued events between statements during a long run.
            ' cmd, retcode and the two lists are module fields, so anything those events run in
            ' this module works on the same values.
            Application.DoEvents()
            retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = ODBC32.SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
' Skipped groups jump here, so ghstmt is closed before the next pass exactly as it is after an
' executed grant.
skip_group:
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
        Loop
    End Sub

    ''' <summary>
    ''' Reads every row of userlist whose user_id# is 'group' and builds the two lists: the trimmed
    ''' user_name and the first character of user_security, each followed by a tab. Both lists are
    ''' cleared first, so each call replaces whatever the caller passed in; the callers pass the
    ''' module fields, so those are reset too.
    ''' </summary>
    Public Sub get_all_groups(ByRef database As String, ByRef strGroupNames As String, ByRef strPermissions As String)

        Dim ptrOrigText As Integer
        Dim i As Short
        Dim i32 As Integer
        Dim l32 As Integer
        Dim l16 As Short
        Dim s16 As New VB6.FixedLengthString(256)
        strGroupNames = ""
        strPermissions = ""

        cmd = "select user_name, user_security from userlist where user_id# = 'group'"
        Application.DoEvents()
        ' If the select does not return exactly SQL_SUCCESS, no error is reported and the caller
        ' gets the single group 'mill' with the permission text '228'. A one-character
        ' fixed-length string keeps only '2' of that, and in grant_oracle and grant_sqlserver the
        ' name 'mill' sets the permission to 2 anyway.
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) <> ODBC32.SQL_SUCCESS Then
            strGroupNames = "mill" & vbTab
            strPermissions = "228" & vbTab
            Return
        End If
        Do
            Application.DoEvents()
            ' Rows are fetched until SQL_NO_DATA. Any other status besides SQL_SUCCESS, including
            ' SQL_SUCCESS_WITH_INFO, is reported and stops the fetch, and the entries already
            ' collected are kept.
            retcode = ODBC32.SQLFetch(ghstmt)
            If retcode = ODBC32.SQL_NO_DATA Then
                Exit Do
            End If
            If retcode <> ODBC32.SQL_SUCCESS Then
                DescribeError(ghdbc, ghstmt)
                Exit Do
            End If

            ' Bind columns 1 and 2 for C char

            For i = 1 To 2
                ' l16 is never assigned in this routine and stays 0, so this resets the buffer's
                ' value to an empty string before each column is read.
                s16.Value = New String(Chr(0), l16)
                ' Reads column i as C character data into s16 through a 256-byte buffer; the
                ' length or NULL indicator goes into l32.
                retcode = ODBC32.SQLGetData(ghstmt, i, ODBC32.SQL_C_CHAR, s16.Value, 256, l32)
                If retcode <> ODBC32.SQL_SUCCESS Then
                    ' That's ok... If it's NULL, you'll get SQL_SUCCESS_WITH_INFO and SQL_NULL_DATA (-1) back in l32.
                    DescribeError(ghdbc, ghstmt)
                End If
                Select Case i
                    Case 1
                        ' Column 1 gives the group name, trimmed and then followed by a tab.
                        strGroupNames &= Trim(StripNullStrings(s16.Value)) & vbTab
                    Case 2
                        ' Column 2 keeps only the first character of user_security, so '2xy' gives
                        ' '2'. An empty value still appends a bare tab, which keeps the two lists
                        ' at the same number of entries.
                        strPermissions &= Mid(StripNullStrings(s16.Value), 1, 1) & vbTab
                End Select
            Next i

        Loop

        ' Free the statement handle, and re-Prepare() on next loop. I don't know if this is needed,
        ' but I have the same problem in C-code with ODBC.

        retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
    End Sub

    ''' <summary>
    ''' Builds the same two lists as get_all_groups from the same query, with two differences: it
    ''' keeps the fourth character of user_security as the permission, and it appends to the lists
    ''' without clearing them. If the select fails, the error is reported and the lists are left as
    ''' they were, with no 'mill' fallback, so the pending grant loops then have nothing to walk.
    ''' </summary>
    Sub get_all_groups_pending(ByRef database As String, ByRef strGroupNames As String, ByRef strPermissions As String)

        Dim ptrOrigText As Integer
        Dim i As Short
        Dim i32 As Integer
        Dim l32 As Integer
        Dim l16 As Short
        Dim s16 As New VB6.FixedLengthString(256)

        cmd = "select user_name, user_security from userlist where user_id# = 'group'"
        Application.DoEvents()
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) <> ODBC32.SQL_SUCCESS Then
            DescribeError(ghdbc, ghstmt)
            Return
        End If
        Do
            Application.DoEvents()
            retcode = ODBC32.SQLFetch(ghstmt)
            If retcode = ODBC32.SQL_NO_DATA Then
                Exit Do
            End If
            If retcode <> ODBC32.SQL_SUCCESS Then
                DescribeError(ghdbc, ghstmt)
                Exit Do
            End If
            ' Bind columns 1 and 2 for C char

            For i = 1 To 2
                s16.Value = New String(Chr(0), l16)
                retcode = ODBC32.SQLGetData(ghstmt, i, ODBC32.SQL_C_CHAR, s16.Value, 256, l32)
                If retcode <> ODBC32.SQL_SUCCESS Then
                    ' That's ok... If it's NULL, you'll get SQL_SUCCESS_WITH_INFO and SQL_NULL_DATA (-1) back in l32.
                    DescribeError(ghdbc, ghstmt)
                End If
                Select Case i
                    Case 1
                        strGroupNames &= Trim(StripNullStrings(s16.Value)) & vbTab
                    Case 2
                        ' Keeps the fourth character only, so '1201' gives '1'. A value shorter
                        ' than four characters gives an empty entry, which never matches '1' in
                        ' the pending loops, so that group gets no pending grant.
                        strPermissions &= Mid(StripNullStrings(s16.Value), 4, 1) & vbTab
                End Select
            Next i
        Loop

        ' Free the statement handle, and re-Prepare() on next loop. I don't know if this is needed,
        ' but I have the same problem in C-code with ODBC.

        retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
    End Sub

    ''' <summary>
    ''' Sets up the default rights for one table. With Option1(3) checked, it grants select, insert,
    ''' update and delete to every group from userlist. Otherwise it recreates the table's sequence
    ''' and public synonym and then grants all to every group. Tables whose names end in 'pending'
    ''' get no group grants in either branch, but the unchecked branch still recreates their
    ''' sequence and synonym.
    ''' </summary>
    Sub grant_default_tables(ByRef tablename As String)
        Dim pos1, pos2 As Short
        Dim grpname As String
        Dim permission As New VB6.FixedLengthString(1)
        ' Option1(3) chooses between the two statement sets; load_report_tables tests the same
        ' option to decide whether report tables 105 to 114 are listed.
        If Form1.DefInstance.Option1(3).Checked = True Then
            ' Right(tablename, 7) compares the last seven characters, so 'name_pending' is
            ' excluded and 'pendingid' is not.
            If Right(tablename, 7) <> "pending" Then
                get_all_groups("SQL", strGroupNames, strPermissions)

                pos1 = InStr(strGroupNames, vbTab)
                pos2 = InStr(strPermissions, vbTab)

                Do Until (pos1 <= 0)
                    grpname = Left(strGroupNames, pos1 - 1)
                    strGroupNames = Mid(strGroupNames, pos1 + 1)
                    ' The permission entry is cut off only to keep strPermissions in step with
                    ' strGroupNames; its value has no effect on the grant below.
                    strPermissions = Mid(strPermissions, pos2 + 1)

                    pos1 = InStr(strGroupNames, vbTab)
                    pos2 = InStr(strPermissions, vbTab)

                    ' Every group receives the same four rights, whatever its user_security value.
                    cmd = "grant select,insert,update,delete on " & Trim(tablename) & " to " & Trim(grpname)
                    Application.DoEvents()
                    retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
                    If retcode = ODBC32.SQL_ERROR Then
                        DescribeError(ghdbc, ghstmt)
                    End If
                    retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                Loop
            End If
        Else
            ' Dropping first lets the create below start the sequence afresh. When no sequence
            ' exists yet, the drop fails, DescribeError reports it, and the create still runs.
            cmd = " drop sequence seq_" & Trim(tablename)
            Application.DoEvents()
            retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = ODBC32.SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            ' The new sequence counts up by 1 from 5001, stops at 9999999999999 and hands out
            ' values in order.
            cmd = "Create sequence seq_" & Trim(tablename)
            cmd &= " increment by 1"
            cmd &= " start with 5001"
            cmd &= " maxvalue 9999999999999"
            cmd &= " order"
            Application.DoEvents()
            retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = ODBC32.SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If

            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)

            ' The public synonym follows the same drop-then-create pattern and carries the table's
            ' own name, so the table can be referred to without a schema prefix.
            cmd = " drop PUBLIC synonym " & Trim(tablename)
            Application.DoEvents()
            retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = ODBC32.SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            cmd = "Create PUBLIC synonym " & Trim(tablename) & " FOR " & Trim(tablename)
            Application.DoEvents()
            retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = ODBC32.SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)

            If Right(tablename, 7) <> "pending" Then
                get_all_groups("Oracle", strGroupNames, strPermissions)

                pos1 = InStr(strGroupNames, vbTab)
                pos2 = InStr(strPermissions, vbTab)

                Do Until (pos1 <= 0)
                    grpname = Left(strGroupNames, pos1 - 1)
                    strGroupNames = Mid(strGroupNames, pos1 + 1)
                    permission.Value = Left(strPermissions, pos2 - 1)
                    strPermissions = Mid(strPermissions, pos2 + 1)

                    pos1 = InStr(strGroupNames, vbTab)
                    pos2 = InStr(strPermissions, vbTab)

                    ' The permission character is read into permission but not tested: each group
                    ' gets 'grant all'.
                    cmd = "grant all on " & Trim(tablename) & " to " & Trim(grpname)

                    Application.DoEvents()
                    retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
                    If retcode = ODBC32.SQL_ERROR Then
                        DescribeError(ghdbc, ghstmt)
                    End If
                    retcode = ODBC32.SQLFreeStmt(ghstmt, 0)

                Loop
            End If

        End If
    End Sub

    ''' <summary>
    ''' Applies the Oracle setup for one table, chosen by its number. The steps are group or
    ''' fixed-account grants, a sequence, a public synonym, and, for numbers below 90 with view
    ''' nonzero, a &lt;name&gt;_full view with its own grants and synonym. Numbers 105 to 114 return
    ''' at once and 6900 to 6999 go to grant_pending_oracle; every other number reaches the synonym
    ''' step. tablename is ByRef and is rewritten to 'national' when tablenum is 25.
    ''' </summary>
    Sub grant_oracle(ByRef tablename As String, ByRef tablenum As Short, ByRef view As Short)
        Dim pos1, pos2 As Short
        Dim grpname As String
        Dim permission As New VB6.FixedLengthString(1)
        ' Numbers 188 to 199 take this empty branch, so they get no grants. They still reach the
        ' sequence step (which creates one only for 188 and 199) and the synonym step, then stop
        ' at the tablenum >= 90 check.
        If tablenum >= 188 And tablenum <= 199 Then
        ElseIf tablenum >= 105 And tablenum <= 114 Then
            ' Numbers 105 to 114 get nothing on this path; these are the report tables that
            ' load_report_tables lists only when Option1(3) is checked.
            Exit Sub
        ElseIf tablenum >= 6900 And tablenum <= 6999 Then
            ' Pending tables are handled entirely by grant_pending_oracle and get no sequence or
            ' synonym from this routine.
            grant_pending_oracle(tablename, tablenum)
            Exit Sub
        ElseIf tablenum = 80 Or tablenum >= 280 Or (tablenum >= 100 And tablenum <= 121) Then
            If tablenum = 287 Then
                ' autoid (287 in load_systemtables) gets only insert and update, and only for
                ' MILL; the statuses of this grant are not checked.
                cmd = "  grant insert, update on " & Trim(tablename) & " to MILL"
                retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            ElseIf tablenum = 80 Or tablenum > 290 And tablenum < 451 Or (tablenum > 280 And tablenum < 284) Then
                cmd = "  grant all on " & Trim(tablename) & " to millennium_admin"
                retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            Else
                ' In this loop, group rights come from the first character of each group's
                ' user_security.
                get_all_groups("Oracle", strGroupNames, strPermissions)

                pos1 = InStr(strGroupNames, vbTab)
                pos2 = InStr(strPermissions, vbTab)

                Do Until (pos1 <= 0)
                    grpname = Left(strGroupNames, pos1 - 1)
                    strGroupNames = Mid(strGroupNames, pos1 + 1)
                    permission.Value = Left(strPermissions, pos2 - 1)
                    strPermissions = Mid(strPermissions, pos2 + 1)

                    pos1 = InStr(strGroupNames, vbTab)
                    pos2 = InStr(strPermissions, vbTab)

                    ' The MILL group, compared without regard to case, is always raised to
                    ' permission 2, which means 'grant all'.
                    If UCase(grpname) = "MILL" Then
                        permission.Value = 2
                    End If

                    ' For 100 to 120 every group is raised to 2; 121 lies outside this range and
                    ' keeps each group's own value.
                    If tablenum >= 100 And tablenum <= 120 Then
                        permission.Value = 2
                    End If

                    ' The one-character text is compared with the numbers 1 and 2: '1' grants
                    ' select, '2' grants all, and any other digit skips the group.
                    Select Case permission.Value
                        Case 1
                            cmd = "grant select on " & Trim(tablename) & " to " & Trim(grpname)
                        Case 2
                            cmd = "grant all on " & Trim(tablename) & " to " & Trim(grpname)
                        Case Else
                            GoTo skip_group
                    End Select

                    Application.DoEvents()
                    ' Failures of these group grants are not reported; the handle is closed and
                    ' the next group follows.
                    retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
skip_group:
                    retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                Loop
            End If
        End If

        ' Sequences are created for numbers below 90 and for 100, 101, 117 to 120, 188, 199, 284,
        ' 285, 291 to 450 and 2808, but never for 296. For example, 25 creates seq_national, 300
        ' creates seq_audit_corebio, and 287 or 9901 create none. No drop comes first, so when the
        ' sequence already exists the create fails, and its status is not checked.
        If tablenum <> 296 And (tablenum < 90 Or tablenum = 284 Or tablenum = 285 Or tablenum = 2808 Or tablenum = 100 Or tablenum = 101 Or tablenum = 199 Or tablenum = 188 Or (tablenum >= 117 And tablenum <= 120) Or (tablenum >= 291 And tablenum <= 450)) Then
            'create sequence for each table
            If tablenum = 25 Then
                ' Table 25 gets a sequence named seq_national rather than one built from its table
                ' name.
                cmd = "Create sequence seq_national"
            Else
                cmd = "Create sequence seq_" & Trim(tablename)
            End If

            cmd &= " increment by 1"
            cmd &= " start with 5001"
            cmd &= " maxvalue 9999999999999"
            cmd &= " order"
            Application.DoEvents()
            retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
        End If

        ' The synonym is dropped and recreated for every table that reaches this point. The drop's
        ' status is ignored, so a missing synonym does not stop the create, whose failure is
        ' reported.
        cmd = "Drop PUBLIC synonym " & Trim(tablename)
        Application.DoEvents()
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        retcode = ODBC32.SQLFreeStmt(ghstmt, 0)

        cmd = "Create PUBLIC synonym " & Trim(tablename) & " FOR " & Trim(tablename)
        Application.DoEvents()
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = ODBC32.SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        End If
        retcode = ODBC32.SQLFreeStmt(ghstmt, 0)

        ' From here on only numbers below 90 continue, and only when view is nonzero, to build the
        ' <name>_full view.
        If tablenum >= 90 Then Exit Sub

        If view = 0 Then Exit Sub

        'create view
        If tablenum = 25 Then
            ' tablename is ByRef, so the caller's variable also becomes 'national' from here on,
            ' and the view and its synonym are named national_full.
            tablename = "national"
        End If

        ' The statuses of the view and synonym drops are ignored, so a first run, with neither
        ' object present, goes on to the create.
        cmd = "DROP view " & Trim(tablename) & "_full"
        Application.DoEvents()
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        retcode = ODBC32.SQLFreeStmt(ghstmt, 0)

        cmd = "DROP PUBLIC synonym " & Trim(tablename) & "_full"
        Application.DoEvents()
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        retcode = ODBC32.SQLFreeStmt(ghstmt, 0)

        ' For 25 the view selects from nationality; for every other number it selects all columns
        ' of the table itself.
        cmd = "Create view " & Trim(tablename) & "_full  as"
        If tablenum = 25 Then
            cmd &= " select * from nationality"
        Else
            cmd &= " select * from " & Trim(tablename)
        End If
        Application.DoEvents()
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' If the view cannot be created, the routine reports it and returns without closing ghstmt
        ' and without the grants or synonym below.
        If retcode = ODBC32.SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
            Exit Sub
        End If


        retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
        ' The lists are rebuilt for this loop, and every group then gets all rights on the view
        ' whatever its permission character.
        get_all_groups("Oracle", strGroupNames, strPermissions)

        pos1 = InStr(strGroupNames, vbTab)
        pos2 = InStr(strPermissions, vbTab)

        Do Until (pos1 <= 0)
            grpname = Left(strGroupNames, pos1 - 1)
            strGroupNames = Mid(strGroupNames, pos1 + 1)
            permission.Value = Left(strPermissions, pos2 - 1)
            strPermissions = Mid(strPermissions, pos2 + 1)

            pos1 = InStr(strGroupNames, vbTab)
            pos2 = InStr(strPermissions, vbTab)

            cmd = "grant all on " & Trim(tablename) & "_full to " & Trim(grpname)
            Application.DoEvents()

            retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
            ' A failed grant on the view is not reported; the loop goes on with the next group.
            If retcode = ODBC32.SQL_ERROR Then
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            End If
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
        Loop

        ' millennium_admin gets SELECT on the view WITH GRANT OPTION, so it can pass that right on
        ' to others.
        cmd = "GRANT SELECT on  " & Trim(tablename) & "_full to millennium_admin with grant option"
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        End If

        retcode = ODBC32.SQLFreeStmt(ghstmt, 0)

        Application.DoEvents()
        ' This create pairs with the drop made before the view was built, so the synonym always
        ' points at the newly created view.
        cmd = "Create PUBLIC synonym " & Trim(tablename) & "_full FOR " & Trim(tablename) & "_full"
        Application.DoEvents()
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = ODBC32.SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        End If
        retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
    End Sub

    ''' <summary>
    ''' SQL Server counterpart of grant_pending_oracle. For pending numbers 6900 to 6999, it grants
    ''' select, insert, update and delete to each group whose pending permission character is '1'.
    ''' Unlike the Oracle routine, it grants nothing to millennium_admin first.
    ''' </summary>
    Sub grant_pending_sqlserver(ByRef tablename As String, ByRef tablenum As Short)
        Dim pos1, pos2 As Short
        Dim grpname, permission As String

        If tablenum < 6900 Or tablenum > 6999 Then Exit Sub

        ' The permission used here is the fourth character of user_security, not the first
        ' character used for ordinary tables.
        get_all_groups_pending("SQL", strGroupNames, strPermissions)

        pos1 = InStr(strGroupNames, vbTab)
        pos2 = InStr(strPermissions, vbTab)

        Do Until (pos1 <= 0)
            grpname = Left(strGroupNames, pos1 - 1)
            strGroupNames = Mid(strGroupNames, pos1 + 1)
            permission = Left(strPermissions, pos2 - 1)
            strPermissions = Mid(strPermissions, pos2 + 1)

            pos1 = InStr(strGroupNames, vbTab)
            pos2 = InStr(strPermissions, vbTab)

            ' permission is a String compared with "1" as text, so only "1" matches.
            Select Case permission
                Case "1"
                    cmd = "grant select,insert,update,delete on " & Trim(tablename) & " to " & Trim(grpname)
                Case Else
                    GoTo skip_group
            End Select

            Application.DoEvents()
            retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = ODBC32.SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
skip_group:
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
        Loop
    End Sub

    ''' <summary>
    ''' Applies the SQL Server setup for one table, chosen by its number. Report numbers 188 to 199
    ''' return at once and pending numbers go to grant_pending_sqlserver. 100 to 121 and 280 upward
    ''' get table grants and stop. Other numbers below 90 with view nonzero get a &lt;name&gt;_full
    ''' view granted to every group. It creates no sequences or synonyms, and numbers below 100 get
    ''' no table-level grants.
    ''' </summary>
    Sub grant_sqlserver(ByRef tablename As String, ByRef tablenum As Short, ByRef view As Short)
        Dim pos1, pos2 As Short
        Dim grpname, permission As String

        ' Unlike grant_oracle, report tables 188 to 199 get nothing here. Numbers 105 to 114 are
        ' not excluded either; they fall in the 100 to 121 range below.
        If tablenum >= 188 And tablenum <= 199 Then Exit Sub
        If tablenum >= 6900 And tablenum <= 6999 Then
            grant_pending_sqlserver(tablename, tablenum)
            Exit Sub
        End If

        If tablenum >= 280 Or (tablenum >= 100 And tablenum <= 121) Then
            If tablenum = 287 Then
                ' autoid (287) gets insert and update, for mill only.
                cmd = "  grant insert, update on " & Trim(tablename) & " to mill"
                Application.DoEvents()
                retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
                If retcode = ODBC32.SQL_ERROR Then
                    DescribeError(ghdbc, ghstmt)
                End If
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            ElseIf tablenum >= 281 And tablenum <= 283 Or (tablenum >= 291 And tablenum <= 450) Then
                cmd = "  grant select,insert,update,delete on " & Trim(tablename) & " to millennium_admin"
                Application.DoEvents()
                retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
                If retcode = ODBC32.SQL_ERROR Then
                    DescribeError(ghdbc, ghstmt)
                End If
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            Else
                get_all_groups("SQL", strGroupNames, strPermissions)

                pos1 = InStr(strGroupNames, vbTab)
                pos2 = InStr(strPermissions, vbTab)

                Do Until (pos1 <= 0)
                    grpname = Left(strGroupNames, pos1 - 1)
                    strGroupNames = Mid(strGroupNames, pos1 + 1)
                    ' Here permission keeps the whole entry, such as '228' from the get_all_groups
                    ' fallback, but that entry belongs to 'mill', which the next check sets to 2.
                    permission = Left(strPermissions, pos2 - 1)
                    strPermissions = Mid(strPermissions, pos2 + 1)

                    pos1 = InStr(strGroupNames, vbTab)
                    pos2 = InStr(strPermissions, vbTab)

                    If UCase(grpname) = "MILL" Then
                        ' Assigning 2 to the String stores the text '2'.
                        permission = 2
                    End If

                    If tablenum >= 100 And tablenum <= 120 Then
                        permission = 2
                    End If

                    ' The text is compared with the numbers 1 and 2: '1' gives select only, '2'
                    ' gives the four rights, and other digits skip the group.
                    Select Case permission
                        Case 1
                            cmd = "grant select on " & Trim(tablename) & " to " & Trim(grpname)
                        Case 2
                            cmd = "grant select,insert,update,delete on " & Trim(tablename) & " to " & Trim(grpname)
                        Case Else
                            GoTo skip_group
                    End Select

                    Application.DoEvents()
                    retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
                    If retcode = ODBC32.SQL_ERROR Then
                        DescribeError(ghdbc, ghstmt)
                    End If
skip_group:
                    retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                Loop
            End If

            ' Every table in these ranges stops here, so none of them gets a _full view on SQL
            ' Server.
            Exit Sub
        End If

        ' Numbers of 90 and above not handled earlier, such as 94 to 98, 122 to 187 and 200 to
        ' 279, get nothing.
        If tablenum >= 90 Then Exit Sub

        'create view
        If view = 0 Then Exit Sub

        ' The drop runs only when sysobjects holds a view of that name, so a first run raises no
        ' error; the status of this batch is not acted on either way.
        cmd = "if exists (select * from sysobjects where id = object_id('" & Trim(tablename) & "_full') "
        cmd &= " and OBJECTPROPERTY(id, 'IsView') = 1)"
        cmd &= "   drop view " & Trim(tablename) & "_full"
        Application.DoEvents()
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = ODBC32.SQL_ERROR Then

        End If
        retcode = ODBC32.SQLFreeStmt(ghstmt, 0)


        ' <name>_full selects every column of the table; a failed create is reported, and the
        ' group grants below still run.
        cmd = " create view " & Trim(tablename) & "_full as"
        cmd &= "  select * from " & Trim(tablename)

        Application.DoEvents()
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = ODBC32.SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        End If
        retcode = ODBC32.SQLFreeStmt(ghstmt, 0)

        get_all_groups("SQL", strGroupNames, strPermissions)

        pos1 = InStr(strGroupNames, vbTab)
        pos2 = InStr(strPermissions, vbTab)

        Do Until (pos1 <= 0)
            grpname = Left(strGroupNames, pos1 - 1)
            strGroupNames = Mid(strGroupNames, pos1 + 1)
            permission = Left(strPermissions, pos2 - 1)
            strPermissions = Mid(strPermissions, pos2 + 1)

            pos1 = InStr(strGroupNames, vbTab)
            pos2 = InStr(strPermissions, vbTab)

            ' Every group gets the four rights on the view, whatever its permission character.
            cmd = "grant select,insert,update,delete on " & Trim(tablename) & "_full to " & Trim(grpname)
            Application.DoEvents()
            retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = ODBC32.SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
        Loop

    End Sub

    ''' <summary>
    ''' Adds the event tables to Form1's table list as name and number pairs. other_info (62) and
    ''' seating_layout (68) are left out when the running assembly's name starts with 'prototyp' in
    ''' any letter case.
    ''' </summary>
    Sub load_events()
        With Form1.lstTablename.Items
            .Add(New tableslist("event", 21))
            .Add(New tableslist("expenses", 51))
            .Add(New tableslist("activity", 52))
            .Add(New tableslist("attendance", 53))
            .Add(New tableslist("event_guest", 54))
            .Add(New tableslist("items", 55))
            .Add(New tableslist("registration", 56))
            .Add(New tableslist("guest_items", 57))
            .Add(New tableslist("organizer", 58))
            .Add(New tableslist("event_solicitor", 59))
            .Add(New tableslist("event_income", 60))
            .Add(New tableslist("registration_level", 61))
            ' Mid takes the first eight characters of the assembly name, or the whole name when it
            ' is shorter, and LCase makes the test case-insensitive; load_profiles repeats the
            ' same test.
            If LCase(Mid((System.Reflection.Assembly.GetExecutingAssembly.GetName.Name), 1, 8)) <> "prototyp" Then
                .Add(New tableslist("other_info", 62))
            End If
            .Add(New tableslist("event_actions", 66))
            .Add(New tableslist("speaker", 67))
            If LCase(Mid((System.Reflection.Assembly.GetExecutingAssembly.GetName.Name), 1, 8)) <> "prototyp" Then
                .Add(New tableslist("seating_layout", 68))
            End If
        End With

    End Sub

    ''' <summary>
    ''' Adds the membership tables. Their numbers are below 90, so grant_oracle gives them a
    ''' sequence, and with view nonzero both grant routines build a _full view.
    ''' </summary>
    Sub load_membership()
        With Form1.lstTablename.Items
            .Add(New tableslist("membership", 28))
            .Add(New tableslist("subscription", 39))
            .Add(New tableslist("benefits", 40))
            .Add(New tableslist("benefitlevel", 63))
            .Add(New tableslist("subscriptionlevel", 64))
            .Add(New tableslist("membershipcards", 65))
        End With

    End Sub

    ''' <summary>
    ''' Adds the _pending tables, numbered 6900 to 6999, which is the range grant_oracle and
    ''' grant_sqlserver pass to their pending routines. Where a base table of the same name is
    ''' listed elsewhere in this module, the last two digits repeat its number: name_pending is 6901
    ''' against name 1, and attendance_pending is 6953 against attendance 53.
    ''' </summary>
    Sub load_pendingtables()
        With Form1.lstTablename.Items
            .Add(New tableslist("corebio_pending", 6900))
            .Add(New tableslist("name_pending", 6901))
            .Add(New tableslist("address_pending", 6902))
            .Add(New tableslist("attribute_pending", 6903))
            .Add(New tableslist("relation_pending", 6904))
            .Add(New tableslist("jobs_pending", 6906))
            .Add(New tableslist("school_pending", 6907))
            .Add(New tableslist("comments_pending", 6909))
            .Add(New tableslist("phone_pending", 6926))
            .Add(New tableslist("internetaddress_pending", 6981))
            .Add(New tableslist("custombio_pending", 6969))
            .Add(New tableslist("donor_pending", 6910))
            .Add(New tableslist("research_source_pending", 6927))
            .Add(New tableslist("rating_pending", 6915))
            .Add(New tableslist("media_pending", 6913))
            .Add(New tableslist("finance_pending", 6919))
            .Add(New tableslist("demogrph_pending", 6920))
            .Add(New tableslist("customprospect_pending", 6970))
            .Add(New tableslist("attendance_pending", 6953))
            .Add(New tableslist("event_guest_pending", 6954))
            .Add(New tableslist("registration_pending", 6956))
            .Add(New tableslist("guest_items_pending", 6957))
            .Add(New tableslist("event_income_pending", 6960))
            .Add(New tableslist("ecommerce_pending", 6928))
        End With
    End Sub

    ''' <summary>
    ''' Adds the main profile tables, numbered 0 to 82. memories, attachments and bookmarks are left
    ''' out under the 'prototyp' assembly-name test. Every number is below 90, so both grant
    ''' routines may give these tables a _full view, and on the Oracle path bookmarks (80) also gets
    ''' 'grant all' for millennium_admin.
    ''' </summary>
    Sub load_profiles()
        With Form1.lstTablename.Items
            .Add(New tableslist("corebio", 0))
            .Add(New tableslist("name", 1))
            .Add(New tableslist("address", 2))
            .Add(New tableslist("attribute", 3))
            .Add(New tableslist("relation", 4))
            .Add(New tableslist("gifts", 5))
            .Add(New tableslist("jobs", 6))
            .Add(New tableslist("school", 7))
            .Add(New tableslist("dues", 8))
            .Add(New tableslist("comments", 9))
            .Add(New tableslist("donor", 10))
            .Add(New tableslist("actions", 11))
            .Add(New tableslist("tasks", 12))
            .Add(New tableslist("media", 13))
            .Add(New tableslist("screener", 14))
            .Add(New tableslist("rating", 15))
            .Add(New tableslist("plannedgifts", 16))
            .Add(New tableslist("death", 17))
            If LCase(Mid((System.Reflection.Assembly.GetExecutingAssembly.GetName.Name), 1, 8)) <> "prototyp" Then
                .Add(New tableslist("memories", 18))
            End If
            .Add(New tableslist("finance", 19))
            .Add(New tableslist("demogrph", 20))
            .Add(New tableslist("correspondence", 22))
            .Add(New tableslist("receipts", 24))
            .Add(New tableslist("nationality", 25))
            .Add(New tableslist("phone", 26))
            .Add(New tableslist("research_source", 27))
            .Add(New tableslist("quidpro", 29))
            .Add(New tableslist("pgrating", 30))
            .Add(New tableslist("securities", 31))
            .Add(New tableslist("giftinkind", 32))
            .Add(New tableslist("solicitor", 33))
            .Add(New tableslist("honoree", 34))
            .Add(New tableslist("creditcard", 37))
            .Add(New tableslist("payments", 38))
            If LCase(Mid((System.Reflection.Assembly.GetExecutingAssembly.GetName.Name), 1, 8)) <> "prototyp" Then
                .Add(New tableslist("attachments", 41))
            End If
            .Add(New tableslist("proposal", 42))
            .Add(New tableslist("serialreceipt", 43))
            .Add(New tableslist("serialreceipt_payment", 44))
            .Add(New tableslist("custombio", 69))
            .Add(New tableslist("customprospect", 70))
            .Add(New tableslist("sustainerpayments", 71))
            .Add(New tableslist("contactinfo", 79))
            If LCase(Mid((System.Reflection.Assembly.GetExecutingAssembly.GetName.Name), 1, 8)) <> "prototyp" Then
                .Add(New tableslist("bookmarks", 80))
            End If
            .Add(New tableslist("internetaddress", 81))
            .Add(New tableslist("circles", 82))
        End With

    End Sub

    ''' <summary>
    ''' Adds the lookup tables. Most use numbers from 2802 upward, which send grant_oracle and
    ''' grant_sqlserver to the group-permission loop. chart_of_accounts (97) and the 94 to 98
    ''' entries at the end fall in 90 to 99, which gets no table grants on either path and only a
    ''' public synonym on the Oracle path.
    ''' </summary>
    Sub load_lookups()
        With Form1.lstTablename.Items

            .Add(New tableslist("chart_of_accounts", 97))
            .Add(New tableslist("relation_pairs", 2808))
            .Add(New tableslist("internetaddress_type", 9992))
            .Add(New tableslist("phone_type", 9993))
            .Add(New tableslist("credit_types", 9994))
            .Add(New tableslist("circle_types", 8202))
            .Add(New tableslist("circle_position", 8203))
            .Add(New tableslist("circle_definition", 2809))
            .Add(New tableslist("tasks_type", 8204))
            .Add(New tableslist("campaign_division", 8205))
            .Add(New tableslist("collection_status", 8206))
            .Add(New tableslist("language_preference", 8207))
            .Add(New tableslist("status", 8208))
            .Add(New tableslist("ade_source", 8209))
            .Add(New tableslist("matchparent", 5997))
            .Add(New tableslist("matchsubsidiary", 5998))
            .Add(New tableslist("matchfoundation", 5999))
            .Add(New tableslist("font_names", 9910))
            .Add(New tableslist("report_groups", 9991))
            .Add(New tableslist("seating_shape", 7803))

            .Add(New tableslist("account_cae", 9901))
            .Add(New tableslist("account_groups", 9902))
            .Add(New tableslist("action_type", 9903))
            .Add(New tableslist("address_types", 9904))
            .Add(New tableslist("address_utilization", 9905))
            .Add(New tableslist("address_zone", 9906))
            .Add(New tableslist("attribute_descriptors", 9907))
            .Add(New tableslist("attribute_types", 9908))
            .Add(New tableslist("bank_account_type", 9909))
            .Add(New tableslist("cae_categories", 9911))
            .Add(New tableslist("campaign_goals", 9912))
            .Add(New tableslist("campaigns", 9913))
            .Add(New tableslist("campuses", 9914))
            .Add(New tableslist("citizenship_types", 9916))
            .Add(New tableslist("comment_types", 9917))
            .Add(New tableslist("concentrations", 9918))
            .Add(New tableslist("constituent_types", 9919))
            .Add(New tableslist("correspondence_name", 9920))
            .Add(New tableslist("correspondence_type", 9921))
            .Add(New tableslist("countries", 9922))
            .Add(New tableslist("credit_card_types", 9923))
            .Add(New tableslist("cultivation", 9924))
            .Add(New tableslist("currency", 9925))
            .Add(New tableslist("degrees", 9926))
            .Add(New tableslist("demographic_segments", 9927))
            ' The grant routines apply Trim to tablename wherever they build SQL, so a trailing
            ' space like the one in this name does not appear in their statements.
            .Add(New tableslist("demographic_type ", 9928))
            .Add(New tableslist("department", 9929))
            .Add(New tableslist("districts", 9930))
            .Add(New tableslist("division", 9931))
            .Add(New tableslist("donor_rating", 9932))
            .Add(New tableslist("dues_types", 9934))
            .Add(New tableslist("ethnic_groups", 9935))
            .Add(New tableslist("financial_types", 9936))
            .Add(New tableslist("foundation_types", 9937))

            .Add(New tableslist("gift_types", 9939))
            .Add(New tableslist("giftinkind_type", 9940))
            .Add(New tableslist("industries", 9941))
            .Add(New tableslist("institutions", 9942))
            .Add(New tableslist("instrument", 9943))
            .Add(New tableslist("job_descriptors", 9944))
            .Add(New tableslist("job_status", 9945))
            .Add(New tableslist("locators", 9946))
            .Add(New tableslist("marital_status", 9947))


            .Add(New tableslist("memory_descriptors", 9950))
            .Add(New tableslist("memory_names", 9951))
            .Add(New tableslist("name_types", 9952))
            .Add(New tableslist("occupations", 9953))
            .Add(New tableslist("phone_restrictions", 9954))
            .Add(New tableslist("places", 9955))
            .Add(New tableslist("plan_gift_type", 9956))
            .Add(New tableslist("plangift_rating", 9957))
            .Add(New tableslist("plangift_status", 9958))
            .Add(New tableslist("pledge_types", 9959))
            .Add(New tableslist("priority", 9960))
            .Add(New tableslist("quid_pro_quo_items", 9962))
            .Add(New tableslist("rating_companies", 9963))
            .Add(New tableslist("rating_status", 9964))
            .Add(New tableslist("reference_name", 9965))
            .Add(New tableslist("reference_type", 9966))
            .Add(New tableslist("regions", 9967))
            .Add(New tableslist("relations_status", 9968))
            .Add(New tableslist("relationships", 9969))
            .Add(New tableslist("research_level", 9970))
            .Add(New tableslist("resource_name", 9971))
            .Add(New tableslist("response_method", 9972))
            .Add(New tableslist("response_type", 9973))
            .Add(New tableslist("salary_class", 9974))

            .Add(New tableslist("school_names", 9975))
            .Add(New tableslist("screener_familiarity", 9976))
            .Add(New tableslist("screener_session", 9977))
            .Add(New tableslist("source_types", 9978))
            .Add(New tableslist("stewardship_type", 9979))
            .Add(New tableslist("table_groups", 9980))
            .Add(New tableslist("task_status", 9981))
            .Add(New tableslist("tender", 9982))
            .Add(New tableslist("territory", 9983))
            .Add(New tableslist("titles", 9984))
            .Add(New tableslist("transaction_class", 9985))
            .Add(New tableslist("transaction_class2", 9986))
            .Add(New tableslist("job_descriptors2", 9987))
            .Add(New tableslist("job_descriptors3", 9988))
            .Add(New tableslist("attribute_descriptors2", 9989))

            'these tables are not used and can be deleted
            .Add(New tableslist("membership_status", 9948))
            .Add(New tableslist("membership_discount", 9949))
            .Add(New tableslist("equipment", 9990))

            'these tables now added for Membership conversion
            .Add(New tableslist("membership_classification", 2807))
            .Add(New tableslist("membership_type", 2802))
            .Add(New tableslist("benefit_type", 2803))
            .Add(New tableslist("publication_name", 2804))
            .Add(New tableslist("membership_benefits", 2805))
            .Add(New tableslist("membership_publications", 2806))

            'these tables added for Items conversion
            .Add(New tableslist("event_type", 5003))
            .Add(New tableslist("success_rating", 5004))
            .Add(New tableslist("expense_type", 5102))
            .Add(New tableslist("activity_type", 5203))
            .Add(New tableslist("item_name", 5502))
            .Add(New tableslist("item_color", 5503))
            .Add(New tableslist("registration_status", 5602))
            .Add(New tableslist("organizer_type", 5802))
            .Add(New tableslist("other_lookup", 6202))
            .Add(New tableslist("zipcodes", 98))
            .Add(New tableslist("solicitations", 96))
            .Add(New tableslist("dues_batch_number", 94))
            .Add(New tableslist("gift_batch_number", 95))
        End With
    End Sub

    ''' <summary>
    ''' Adds the custom lookup tables. load_lookups_custom_77 runs first, so its entries come before
    ''' these in the list.
    ''' </summary>
    Sub load_lookups_custom()
        load_lookups_custom_77()
        With Form1.lstTablename.Items
            .Add(New tableslist("circles_lookup1", 9869))
            .Add(New tableslist("circles_lookup2", 9870))
            .Add(New tableslist("circles_lookup3", 9871))
            .Add(New tableslist("circle_def_lookup1", 9872))
            .Add(New tableslist("circle_def_lookup2", 9873))
            .Add(New tableslist("circle_def_lookup3", 9874))
            .Add(New tableslist("chart_lookup1", 9860))
            .Add(New tableslist("chart_lookup2", 9861))
            .Add(New tableslist("chart_lookup3", 9862))
            .Add(New tableslist("internetaddress_lookup1", 9863))
            .Add(New tableslist("internetaddress_lookup2", 9864))
            .Add(New tableslist("internetaddress_lookup3", 9865))
            .Add(New tableslist("contactinfo_lookup1", 7804))
            .Add(New tableslist("contactinfo_lookup2", 7805))
            .Add(New tableslist("contactinfo_lookup3", 7806))
            .Add(New tableslist("memories_lookup1", 7800))
            .Add(New tableslist("memories_lookup2", 7801))
            .Add(New tableslist("memories_lookup3", 7802))


            .Add(New tableslist("membership_lookup1", 7807))
            .Add(New tableslist("membership_lookup2", 7808))
            .Add(New tableslist("membership_lookup3", 7809))
            .Add(New tableslist("subscription_lookup1", 7810))
            .Add(New tableslist("subscription_lookup2", 7811))
            .Add(New tableslist("subscription_lookup3", 7812))
            .Add(New tableslist("subscriptionlevel_lookup1", 7813))
            .Add(New tableslist("subscriptionlevel_lookup2", 7814))
            .Add(New tableslist("subscriptionlevel_lookup3", 7815))
            .Add(New tableslist("benefits_lookup1", 7816))
            .Add(New tableslist("benefits_lookup2", 7817))
            .Add(New tableslist("benefits_lookup3", 7818))
            .Add(New tableslist("benefitlevel_lookup1", 7819))
            .Add(New tableslist("benefitlevel_lookup2", 7820))
            .Add(New tableslist("benefitlevel_lookup3", 7821))
            .Add(New tableslist("membershipcards_lookup1", 7822))
            .Add(New tableslist("membershipcards_lookup2", 7823))
            .Add(New tableslist("membershipcards_lookup3", 7824))

            .Add(New tableslist("corebio_lookup1", 7701))
            .Add(New tableslist("corebio_lookup2", 7702))
            .Add(New tableslist("corebio_lookup3", 7703))
            .Add(New tableslist("name_lookup1", 7704))
            .Add(New tableslist("name_lookup2", 7705))
            .Add(New tableslist("name_lookup3", 7706))
            .Add(New tableslist("address_lookup1", 7707))
            .Add(New tableslist("address_lookup2", 7708))
            .Add(New tableslist("address_lookup3", 7709))
            .Add(New tableslist("attribute_lookup1", 7710))
            .Add(New tableslist("attribute_lookup2", 7711))
            .Add(New tableslist("attribute_lookup3", 7712))
            .Add(New tableslist("relation_lookup1", 7713))
            .Add(New tableslist("relation_lookup2", 7714))
            .Add(New tableslist("relation_lookup3", 7715))
            .Add(New tableslist("gifts_lookup1", 7716))
            .Add(New tableslist("gifts_lookup2", 7717))
            .Add(New tableslist("gifts_lookup3", 7718))
            .Add(New tableslist("jobs_lookup1", 7719))
            .Add(New tableslist("jobs_lookup2", 7720))
            .Add(New tableslist("jobs_lookup3", 7721))
            .Add(New tableslist("school_lookup1", 7722))
            .Add(New tableslist("school_lookup2", 7723))
            .Add(New tableslist("school_lookup3", 7724))
            .Add(New tableslist("dues_lookup1", 7725))
            .Add(New tableslist("dues_lookup2", 7726))
            .Add(New tableslist("dues_lookup3", 7727))
            .Add(New tableslist("comments_lookup1", 7728))
            .Add(New tableslist("comments_lookup2", 7729))
            .Add(New tableslist("comments_lookup3", 7730))
            .Add(New tableslist("donor_lookup1", 7731))
            .Add(New tableslist("donor_lookup2", 7732))
            .Add(New tableslist("donor_lookup3", 7733))
            .Add(New tableslist("actions_lookup1", 7734))
            .Add(New tableslist("actions_lookup2", 7735))
            .Add(New tableslist("actions_lookup3", 7736))
            .Add(New tableslist("tasks_lookup1", 7737))
            .Add(New tableslist("tasks_lookup2", 7738))
            .Add(New tableslist("tasks_lookup3", 7739))
            .Add(New tableslist("media_lookup1", 7740))
            .Add(New tableslist("media_lookup2", 7741))
            .Add(New tableslist("media_lookup3", 7742))
            .Add(New tableslist("screener_lookup1", 7743))
            .Add(New tableslist("screener_lookup2", 7744))
            .Add(New tableslist("screener_lookup3", 7745))
            .Add(New tableslist("rating_lookup1", 7746))
            .Add(New tableslist("rating_lookup2", 7747))
            .Add(New tableslist("rating_lookup3", 7748))
            .Add(New tableslist("plannedgifts_lookup1", 7749))
            .Add(New tableslist("plannedgifts_lookup2", 7750))
            .Add(New tableslist("plannedgifts_lookup3", 7751))
            .Add(New tableslist("death_lookup1", 7752))
            .Add(New tableslist("death_lookup2", 7753))
            .Add(New tableslist("death_lookup3", 7754))
            .Add(New tableslist("finance_lookup1", 7755))
            .Add(New tableslist("finance_lookup2", 7756))
            .Add(New tableslist("finance_lookup3", 7757))
            .Add(New tableslist("demograph_lookup1", 7758))
            .Add(New tableslist("demograph_lookup2", 7759))
            .Add(New tableslist("demograph_lookup3", 7760))
            .Add(New tableslist("event_lookup1", 7761))
            .Add(New tableslist("event_lookup2", 7762))
            .Add(New tableslist("event_lookup3", 7763))
            .Add(New tableslist("correspondence_lookup1", 7764))
            .Add(New tableslist("correspondence_lookup2", 7765))
            .Add(New tableslist("correspondence_lookup3", 7766))
            .Add(New tableslist("receipts_lookup1", 7767))
            .Add(New tableslist("receipts_lookup2", 7768))
            .Add(New tableslist("receipts_lookup3", 7769))
            .Add(New tableslist("nationality_lookup1", 7770))
            .Add(New tableslist("nationality_lookup2", 7771))
            .Add(New tableslist("nationality_lookup3", 7772))
            .Add(New tableslist("phone_lookup1", 7773))
            .Add(New tableslist("phone_lookup2", 7774))
            .Add(New tableslist("phone_lookup3", 7775))
            .Add(New tableslist("research_source_lookup1", 7776))
            .Add(New tableslist("research_source_lookup2", 7777))
            .Add(New tableslist("research_source_lookup3", 7778))
            .Add(New tableslist("quidpro_lookup1", 7782))
            .Add(New tableslist("quidpro_lookup2", 7783))
            .Add(New tableslist("quidpro_lookup3", 7784))
            .Add(New tableslist("pgrating_lookup1", 7785))
            .Add(New tableslist("pgrating_lookup2", 7786))
            .Add(New tableslist("pgrating_lookup3", 7787))
            .Add(New tableslist("securities_lookup1", 7788))
            .Add(New tableslist("securities_lookup2", 7789))
            .Add(New tableslist("securities_lookup3", 7790))
            .Add(New tableslist("giftinkind_lookup1", 7791))
            .Add(New tableslist("giftinkind_lookup2", 7792))
            .Add(New tableslist("giftinkind_lookup3", 7793))
            .Add(New tableslist("solicitor_lookup1", 7794))
            .Add(New tableslist("solicitor_lookup2", 7795))
            .Add(New tableslist("solicitor_lookup3", 7796))
            .Add(New tableslist("honoree_lookup1", 7797))
            .Add(New tableslist("honoree_lookup2", 7798))
            .Add(New tableslist("honoree_lookup3", 7799))
            .Add(New tableslist("creditcard_lookup1", 9800))
            .Add(New tableslist("creditcard_lookup2", 9801))
            .Add(New tableslist("creditcard_lookup3", 9802))
            .Add(New tableslist("payments_lookup1", 9803))
            .Add(New tableslist("payments_lookup2", 9804))
            .Add(New tableslist("payments_lookup3", 9805))

            'added with Event conversion
            .Add(New tableslist("proposal_lookup1", 9812))
            .Add(New tableslist("proposal_lookup2", 9813))
            .Add(New tableslist("proposal_lookup3", 9814))
            .Add(New tableslist("expenses_lookup1", 9815))
            .Add(New tableslist("expenses_lookup2", 9816))
            .Add(New tableslist("expenses_lookup3", 9817))
            .Add(New tableslist("activity_lookup1", 9818))
            .Add(New tableslist("activity_lookup2", 9819))
            .Add(New tableslist("activity_lookup3", 9820))
            .Add(New tableslist("attendance_lookup1", 9821))
            .Add(New tableslist("attendance_lookup2", 9822))
            .Add(New tableslist("attendance_lookup3", 9823))
            .Add(New tableslist("event_guest_lookup1", 9824))
            .Add(New tableslist("event_guest_lookup2", 9825))
            .Add(New tableslist("event_guest_lookup3", 9826))
            .Add(New tableslist("items_lookup1", 9827))
            .Add(New tableslist("items_lookup2", 9828))
            .Add(New tableslist("items_lookup3", 9829))
            .Add(New tableslist("registration_lookup1", 9830))
            .Add(New tableslist("registration_lookup2", 9831))
            .Add(New tableslist("registration_lookup3", 9832))
            .Add(New tableslist("guest_items_lookup1", 9833))
            .Add(New tableslist("guest_items_lookup2", 9834))
            .Add(New tableslist("guest_items_lookup3", 9835))
            .Add(New tableslist("organizer_lookup1", 9836))
            .Add(New tableslist("organizer_lookup2", 9837))
            .Add(New tableslist("organizer_lookup3", 9838))
            .Add(New tableslist("event_solicitor_lookup1", 9839))
            .Add(New tableslist("event_solicitor_lookup2", 9840))
            .Add(New tableslist("event_solicitor_lookup3", 9841))
            .Add(New tableslist("event_income_lookup1", 9842))
            .Add(New tableslist("event_income_lookup2", 9843))
            .Add(New tableslist("event_income_lookup3", 9844))
            .Add(New tableslist("event_actions_lookup1", 9848))
            .Add(New tableslist("event_actions_lookup2", 9849))
            .Add(New tableslist("event_actions_lookup3", 9850))
            .Add(New tableslist("speaker_lookup1", 9851))
            .Add(New tableslist("speaker_lookup2", 9852))
            .Add(New tableslist("speaker_lookup3", 9853))
            .Add(New tableslist("seating_layout_lookup1", 9854))
            .Add(New tableslist("seating_layout_lookup2", 9855))
            .Add(New tableslist("seating_layout_lookup3", 9856))

            'added with Merge conversion
            .Add(New tableslist("sustainerpayments_lookup1", 9857))
            .Add(New tableslist("sustainerpayments_lookup2", 9858))
            .Add(New tableslist("sustainerpayments_lookup3", 9859))

            .Add(New tableslist("custombio_lookup1", 7701))
            .Add(New tableslist("custombio_lookup2", 7702))
            .Add(New tableslist("custombio_lookup3", 7703))
            .Add(New tableslist("custombio_lookup4", 7704))
            .Add(New tableslist("customprospect_lookup1", 7705))
            .Add(New tableslist("customprospect_lookup2", 7706))
            .Add(New tableslist("customprospect_lookup3", 7707))
            .Add(New tableslist("customprospect_lookup4", 7708))

        End With
    End Sub

    ''' <summary>
    ''' Adds the lookup4 to lookup6 series, plus custombio and customprospect lookup5 to lookup7,
    ''' numbered 7825 to 7875 and 9866 to 9868. All of these are four-digit numbers from 280 up, so
    ''' both grant routines send them through the group-permission loop.
    ''' </summary>
    Sub load_lookups_custom_77()
        With Form1.lstTablename.Items
            .Add(New tableslist("corebio_lookup4", 7825))
            .Add(New tableslist("corebio_lookup5", 7826))
            .Add(New tableslist("corebio_lookup6", 7827))
            .Add(New tableslist("address_lookup4", 7828))
            .Add(New tableslist("address_lookup5", 7829))
            .Add(New tableslist("address_lookup6", 7830))
            .Add(New tableslist("attribute_lookup4", 7831))
            .Add(New tableslist("attribute_lookup5", 7832))
            .Add(New tableslist("attribute_lookup6", 7833))
            .Add(New tableslist("gifts_lookup4", 7834))
            .Add(New tableslist("gifts_lookup5", 7835))
            .Add(New tableslist("gifts_lookup6", 7836))
            .Add(New tableslist("school_lookup4", 7837))
            .Add(New tableslist("school_lookup5", 7838))
            .Add(New tableslist("school_lookup6", 7839))
            .Add(New tableslist("dues_lookup4", 7840))
            .Add(New tableslist("dues_lookup5", 7841))
            .Add(New tableslist("dues_lookup6", 7842))
            .Add(New tableslist("actions_lookup4", 7843))
            .Add(New tableslist("actions_lookup5", 7844))
            .Add(New tableslist("actions_lookup6", 7845))
            .Add(New tableslist("tasks_lookup4", 7846))
            .Add(New tableslist("tasks_lookup5", 7847))
            .Add(New tableslist("tasks_lookup6", 7848))
            .Add(New tableslist("plannedgifts_lookup4", 7849))
            .Add(New tableslist("plannedgifts_lookup5", 7850))
            .Add(New tableslist("plannedgifts_lookup6", 7851))
            .Add(New tableslist("rating_lookup4", 7852))
            .Add(New tableslist("rating_lookup5", 7853))
            .Add(New tableslist("rating_lookup6", 7854))
            .Add(New tableslist("event_lookup4", 7855))
            .Add(New tableslist("event_lookup5", 7856))
            .Add(New tableslist("event_lookup6", 7857))
            .Add(New tableslist("proposal_lookup4", 7858))
            .Add(New tableslist("proposal_lookup5", 7859))
            .Add(New tableslist("proposal_lookup6", 7860))
            .Add(New tableslist("donor_lookup4", 7873))
            .Add(New tableslist("donor_lookup5", 7874))
            .Add(New tableslist("donor_lookup6", 7875))
            .Add(New tableslist("attendance_lookup4", 7861))
            .Add(New tableslist("attendance_lookup5", 7862))
            .Add(New tableslist("attendance_lookup6", 7863))

            .Add(New tableslist("custombio_lookup5", 7864))
            .Add(New tableslist("custombio_lookup6", 7865))
            .Add(New tableslist("custombio_lookup7", 7866))
            .Add(New tableslist("customprospect_lookup5", 7867))
            .Add(New tableslist("customprospect_lookup6", 7868))
            .Add(New tableslist("customprospect_lookup7", 7869))

            .Add(New tableslist("membership_lookup4", 7870))
            .Add(New tableslist("membership_lookup5", 7871))
            .Add(New tableslist("membership_lookup6", 7872))
            .Add(New tableslist("chart_lookup4", 9866))
            .Add(New tableslist("chart_lookup5", 9867))
            .Add(New tableslist("chart_lookup6", 9868))

        End With
    End Sub

    ''' <summary>
    ''' Adds the system tables, most numbered 280 to 299 or 400 and 401. The numbers 100, 101 and
    ''' 117 to 120 place assignments, advisories and the online-giving tables in the range where
    ''' every group is raised to full rights. On the Oracle path, userlist (281) and keyvalue (401)
    ''' go to millennium_admin only, autoid (287) gets insert and update for MILL, workflow (296)
    ''' gets no sequence, and fieldlst (280) uses the group loop.
    ''' </summary>
    Sub load_systemtables()
        With Form1.lstTablename.Items
            .Add(New tableslist("fieldlst", 280))
            .Add(New tableslist("userlist", 281))
            .Add(New tableslist("userview", 282))
            .Add(New tableslist("viewlist", 283))
            .Add(New tableslist("sorts", 284))
            .Add(New tableslist("filters", 285))
            .Add(New tableslist("sysinfo", 286))
            .Add(New tableslist("autoid", 287))
            .Add(New tableslist("systemplate", 288))
            .Add(New tableslist("themes", 289))
            .Add(New tableslist("pendingid", 290))
            .Add(New tableslist("alerts", 291))
            .Add(New tableslist("edirectoryinfo", 292))
            .Add(New tableslist("user_settings", 293))
            .Add(New tableslist("utility_settings", 294))
            .Add(New tableslist("login_audit", 295))
            'world conversion
            .Add(New tableslist("workflow", 296))
            .Add(New tableslist("we_clientid", 297))
            .Add(New tableslist("pepcounters", 298))
            'speed demon
            .Add(New tableslist("table_options", 299))
            'EOY Matching Gift
            .Add(New tableslist("serialreceipt_run", 400))
            'General key-value store
            .Add(New tableslist("keyvalue", 401))
            'prospecting conversion
            .Add(New tableslist("assignments", 100))
            'other conversion
            .Add(New tableslist("advisories", 101))
            .Add(New tableslist("prototype_name", 117))
            .Add(New tableslist("online_import_mapping", 118))
            'v10 pro (online giving)
            .Add(New tableslist("account_services_log", 119))
            'launchpad -store mulitple merchant account info for online giving
            .Add(New tableslist("merchant_account", 120))
        End With
    End Sub

    ''' <summary>
    ''' Adds the audit tables, numbered 300 to 381, all inside 291 to 450. On either path only
    ''' millennium_admin receives rights on them, and on the Oracle path each one also gets a
    ''' sequence.
    ''' </summary>
    Sub load_audittables()

        With Form1.lstTablename.Items
            .Add(New tableslist("audit_corebio", 300))
            .Add(New tableslist("audit_name", 301))
            .Add(New tableslist("audit_address", 302))
            .Add(New tableslist("audit_attribute", 303))
            .Add(New tableslist("audit_relation", 304))
            .Add(New tableslist("audit_gifts", 305))
            .Add(New tableslist("audit_jobs", 306))
            .Add(New tableslist("audit_school", 307))
            .Add(New tableslist("audit_dues", 308))
            .Add(New tableslist("audit_comments", 309))
            .Add(New tableslist("audit_death", 317))
            .Add(New tableslist("audit_correspondence", 322))
            .Add(New tableslist("audit_nationality", 325))
            .Add(New tableslist("audit_phone", 326))
            .Add(New tableslist("audit_membership", 328))
            .Add(New tableslist("audit_custombio", 369))
            .Add(New tableslist("audit_internetaddress", 381))

            .Add(New tableslist("audit_donor", 310))
            .Add(New tableslist("audit_actions", 311))
            .Add(New tableslist("audit_tasks", 312))
            .Add(New tableslist("audit_media", 313))
            .Add(New tableslist("audit_screener", 314))
            .Add(New tableslist("audit_rating", 315))
            .Add(New tableslist("audit_plannedgifts", 316))
            .Add(New tableslist("audit_finance", 319))
            .Add(New tableslist("audit_demogrph", 320))
            .Add(New tableslist("audit_research_source", 327))
            .Add(New tableslist("audit_pgrating", 330))
            .Add(New tableslist("audit_proposal", 342))
            .Add(New tableslist("audit_attendance", 353))
            .Add(New tableslist("audit_event_guest", 354))
            .Add(New tableslist("audit_registration", 356))
            .Add(New tableslist("audit_customprospect", 370))
        End With

    End Sub
    ''' <summary>
    ''' Adds report tables 188 to 199 and the XAP tables. On the Oracle path 188 to 199 get only a
    ''' synonym, plus a sequence for 188 and 199; on SQL Server they are skipped entirely. The XAP
    ''' numbers 102 to 104, 115 and 116 take the group loop, and 102 to 104 and 115 are raised to
    ''' full rights there; 121 keeps each group's own permission.
    ''' </summary>
    Sub load_report_tables()

        With Form1.lstTablename.Items
            .Add(New tableslist("report_clipboard", 188))    'v3.1
            .Add(New tableslist("report_descripts", 189))
            .Add(New tableslist("report_options", 190))
            .Add(New tableslist("report_parameters", 191))
            .Add(New tableslist("report_printers", 192))
            .Add(New tableslist("report_servers", 193))
            .Add(New tableslist("report_criteria", 194))
            .Add(New tableslist("express_reports", 195))
            .Add(New tableslist("report_agent", 199))
            'XAP conversion
            .Add(New tableslist("memory_definitions", 102))
            .Add(New tableslist("memory_field_definitions", 115))
            .Add(New tableslist("GENERIC", 103))
            .Add(New tableslist("GENERIC_EVENT", 104))
            .Add(New tableslist("GENERIC_ECOMM", 116))
            .Add(New tableslist("FAVORITES", 121))
            ' The tables numbered 105 to 114 are listed only when Option1(3) is checked, and
            ' grant_oracle returns at once for them.
            If Form1.DefInstance.Option1(3).Checked = True Then
                .Add(New tableslist("BIOGRAPHIC", 105))
                .Add(New tableslist("BIOJOBS", 106))
                .Add(New tableslist("BIORELATIONS", 107))
                .Add(New tableslist("BIOSPOUSE", 108))
                .Add(New tableslist("COMPARISON", 109))
                .Add(New tableslist("DAILY", 110))
                .Add(New tableslist("FINANCIAL", 111))
                .Add(New tableslist("MAILINGS", 112))
                .Add(New tableslist("NAMELIST", 113))
                .Add(New tableslist("PHONENUM", 114))
            End If
        End With

    End Sub

    ''' <summary>
    ''' Returns report_path from sysinfo, trimmed. If the select fails or returns no row, the result
    ''' is a single space rather than an empty string; with several rows, the last one fetched wins.
    ''' </summary>
    Function get_report_path() As String

        Dim pos1 As Integer
        Dim ptrOrigText As Integer
        Dim u16 As Long
        Dim s16 As New VB6.FixedLengthString(256)
        Dim i As Integer
        Dim l16 As Short
        Dim rptpath As String
        rptpath = " "

        cmd = "select report_path from sysinfo"
        Application.DoEvents()
        ' On a failed select the space is returned at once, without DescribeError and without
        ' closing ghstmt.
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) <> ODBC32.SQL_SUCCESS Then
            Return rptpath
        End If

        Do
            Application.DoEvents()
            u16 = ODBC32.SQLFetch(ghstmt)
            If u16 = ODBC32.SQL_NO_DATA Then
                Exit Do
            End If
            ' Unlike get_all_groups, a fetch status other than SQL_SUCCESS ends the loop without
            ' any report.
            If u16 <> ODBC32.SQL_SUCCESS Then
                Exit Do
            End If

            ' Bind column 1 for C char
            For i = 1 To 1
                s16.Value = New String(Chr(0), l16)
                ' A failed read is reported, and the loop still goes on to use the buffer as it
                ' stands.
                u16 = ODBC32.SQLGetData(ghstmt, i, ODBC32.SQL_C_CHAR, s16.Value, 256, ptrOrigText)
                If u16 <> ODBC32.SQL_SUCCESS Then
                    DescribeError(ghdbc, ghstmt)
                End If
                rptpath = Trim(StripNullStrings(s16.Value))
            Next i
        Loop
        ' Closes the cursor so the next routine can reuse ghstmt; the early return above never
        ' reaches this line.
        u16 = ODBC32.SQLFreeStmt(ghstmt, 0)
        Return (rptpath)
    End Function

End Module
