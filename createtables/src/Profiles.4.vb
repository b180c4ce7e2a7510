' Builds and runs DDL through a shared ODBC statement handle. One routine finds and drops a
' table's constraints of one kind, and three routines create the bookmarks, relation_pairs and
' address tables. Every routine puts its SQL in the module-level cmd and runs it on ghstmt with
' SQLExecDirect. It reports failures with DescribeError against ghdbc and closes the cursor with
' SQLFreeStmt(SQL_CLOSE), so the handle is ready for the next statement. Form1's Option1(3) picks
' between the sysobjects/sp_helpconstraint lookup and the USER_CONSTRAINTS lookup on each call.
' Column types in the create statements come from the str_ module variables.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Module Profiles
	
    ''' <summary>
    ''' Drops every constraint of one kind from tablename: contype "K" means primary and unique
    ''' keys, "F" foreign keys, "D" defaults and "C" check constraints. It first lists the matching
    ''' constraint names and closes that result. It then issues one ALTER TABLE ... DROP CONSTRAINT
    ''' per name. Tables whose names end in _pending, in any letter case, are left untouched.
    ''' </summary>
    Public Sub drop_constraints(ByRef tablename As String, ByRef contype As String)

        ' Receives column names and values from ODBC; its 256 characters match the buffer length
        ' passed to SQLDescribeCol and SQLGetData.
        Dim junkey As New VB6.FixedLengthString(256)

        ' Constraint names collected during the fetch loop, filled at indexes 0 to k - 1; the
        ' array has slots 0 through 256.
        Dim cntrnts(256) As String
        Dim k As Short
        Dim i As Short
        Dim padlen As Short
        Dim collen As Short
        Dim coltype As Short
        Dim colsize As Integer
        Dim coldec As Short
        Dim colnull As Short
        Dim datalen As Integer

        Form1.DefInstance.Refresh()
        ' Status text for the progress label; a contype outside K, F, D and C leaves the previous
        ' text in place.
        Select Case contype
            Case "K"
                Form1.DefInstance.lblStatus.Text = "Drop Primary/Unique Key " & VB.Trim(tablename)
            Case "F"
                Form1.DefInstance.lblStatus.Text = "Drop Foreign Key " & VB.Trim(tablename)
            Case "D"
                Form1.DefInstance.lblStatus.Text = "Drop Default Constraints " & VB.Trim(tablename)
            Case "C"
                Form1.DefInstance.lblStatus.Text = "Drop Check Constraints " & VB.Trim(tablename)
        End Select
        'don't do any constraints with pending
        If VB.LCase(VB.Right(tablename, 8)) = "_pending" Then Exit Sub
        ' When Option1(3) is checked, the constraints are read through sysobjects and
        ' sp_helpconstraint; when it is unchecked, they are read from USER_CONSTRAINTS.
        If Form1.DefInstance.Option1(3).Checked = True Then
            ' Tables starting report_ or express_reports, in any case, are looked up in the
            ' millreports database. The report_groups exclusion is an exact, case-sensitive match.
            ' Example: report_sales switches databases, report_groups does not, and REPORT_GROUPS
            ' does.
            If (VB.LCase(VB.Mid(tablename, 1, 7)) = "report_" Or VB.LCase(VB.Mid(tablename, 1, 15)) = "express_reports") And (tablename <> "report_groups") Then
                cmd = System.Convert.ToString("use millreports")
                System.Windows.Forms.Application.DoEvents()
                ' A failure to switch databases ends the method before any constraint is touched.
                ' Nothing here switches back, so the USE stays in effect on the connection
                ' afterwards.
                If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then
                    DescribeError(ghdbc, ghstmt)
                    Exit Sub
                End If
                ' Closes the USE statement's cursor so ghstmt can run the lookup.
                retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
            End If
            ' Runs sp_helpconstraint only when the object exists and the low four bits of sysstat
            ' equal 3. Single quotes are doubled so the name stays inside the object_id literal,
            ' e.g. o'brien becomes 'o''brien'.
            cmd = System.Convert.ToString("if exists (select * from sysobjects where id = object_id('" & VB.Replace(tablename, "'", "''") & "') ")
            cmd = cmd & " and sysstat & 0xf = 3)" & Chr(10)
            cmd = cmd & " exec sp_helpconstraint " & VB.Trim(tablename)
        Else
            ' Oracle keeps no default constraints, so there is nothing to drop for "D".
            If contype = "D" Then Exit Sub
            ' Oracle's catalog stores unquoted names in upper case, hence UCase on the table name
            ' before it is matched as a quoted literal.
            cmd = System.Convert.ToString("select Constraint_Name from USER_CONSTRAINTS")
            cmd = cmd & " where Table_Name ='" & VB.Replace(VB.UCase(tablename), "'", "''") & "'"
            cmd = cmd & "   and Constraint_Type "
            Select Case contype
                Case "C" 'check constraints
                    ' Only check constraints named with a CK_ prefix are listed, so other type C
                    ' entries, such as those Oracle records for NOT NULL columns, are kept.
                    cmd = cmd & " = 'C' and substr(Constraint_Name,1,3) = 'CK_'"
                Case "F" 'foreign keys
                    ' 'R' is Oracle's type code for referential, that is foreign key, constraints.
                    cmd = cmd & " = 'R'"
                Case "K" 'primary and unique
                    cmd = cmd & " in ('P','U')"
            End Select
        End If
        System.Windows.Forms.Application.DoEvents()
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = ODBC32.SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
            Exit Sub
        End If
        ' Reads every row of every result set. When one set is exhausted, SQLMoreResults moves to
        ' the next, and the loop ends when no set remains or a fetch fails. sp_helpconstraint
        ' returns more than one result set, which is why this step is needed.
        Do
            retcode = ODBC32.SQLFetch(ghstmt)
            If retcode = ODBC32.SQL_NO_DATA_FOUND Then
                retcode = ODBC32.SQLMoreResults(ghstmt)
                If retcode = ODBC32.SQL_NO_DATA_FOUND Then
                    Exit Do
                End If
            ElseIf retcode = ODBC32.SQL_ERROR Then
                ' A fetch error ends the loop without a report; names already collected are still
                ' dropped below.
                Exit Do
            Else

                junkey.Value = New String(Chr(0), padlen)
                ' Reads the name of column 1 of the current result set, so each row can be tested
                ' against the result set it came from.
                retcode = ODBC32.SQLDescribeCol(ghstmt, 1, junkey.Value, 256, collen, coltype, colsize, coldec, colnull)
                If retcode <> ODBC32.SQL_SUCCESS Then
                    DescribeError(ghdbc, ghstmt)
                End If

                ' In the sysobjects branch, only rows from a result set whose first column is
                ' constraint_type are used, and rows of any other set fall through to the next
                ' fetch. In the USER_CONSTRAINTS branch, every row is a constraint name.
                If StripNullStrings(junkey.Value) = "constraint_type" Or Form1.DefInstance.Option1(3).Checked = False Then

                    If Form1.DefInstance.Option1(3).Checked = True Then
                        junkey.Value = New String(Chr(0), padlen)
                        ' In sp_helpconstraint's constraint rows, column 1 holds the type
                        ' description and column 2 the constraint name. A read error is reported,
                        ' but the row is still filtered.
                        retcode = ODBC32.SQLGetData(ghstmt, 1, 1, junkey.Value, 256, datalen)
                        If retcode = ODBC32.SQL_ERROR Then
                            DescribeError(ghdbc, ghstmt)
                        End If

                        ' Keeps the row only when the type text starts with the word for the
                        ' requested kind, compared in upper case. Example: for contype D, "DEFAULT
                        ' on column addrpend" has DEFAULT as its first seven characters and is
                        ' kept, while "CHECK on column addrpend" jumps to getnextone.
                        Select Case contype
                            Case "F"
                                If Not VB.UCase(VB.Mid(StripNullStrings(junkey.Value), 1, 11)) = "FOREIGN KEY" Then
                                    GoTo getnextone
                                End If
                            Case "C"
                                If Not VB.UCase(VB.Mid(StripNullStrings(junkey.Value), 1, 5)) = "CHECK" Then
                                    GoTo getnextone
                                End If
                            Case "D"
                                If Not VB.UCase(VB.Mid(StripNullStrings(junkey.Value), 1, 7)) = "DEFAULT" Then
                                    GoTo getnextone
                                End If
                            Case "K"
                                ' Skips only when the text starts with neither PRIMARY KEY nor
                                ' UNIQUE, so both kinds are collected for "K".
                                If Not VB.UCase(VB.Mid(StripNullStrings(junkey.Value), 1, 11)) = "PRIMARY KEY" And Not VB.UCase(VB.Mid(StripNullStrings(junkey.Value), 1, 6)) = "UNIQUE" Then
                                    GoTo getnextone
                                End If
                        End Select

                        junkey.Value = New String(Chr(0), padlen)
                        ' An error reading the name is reported, but whatever the buffer holds is
                        ' still stored and counted.
                        retcode = ODBC32.SQLGetData(ghstmt, 2, 1, junkey.Value, 256, datalen)
                        If retcode <> ODBC32.SQL_SUCCESS Then
                            DescribeError(ghdbc, ghstmt)
                        End If
                        ' k counts the collected names; after the loop it equals the number of
                        ' ALTER statements to run.
                        cntrnts(k) = StripNullStrings(junkey.Value)
                        k = k + 1
                    Else
                        junkey.Value = New String(Chr(0), padlen)
                        ' The USER_CONSTRAINTS query returns a single column, the constraint name.
                        retcode = ODBC32.SQLGetData(ghstmt, 1, 1, junkey.Value, 256, datalen)
                        If retcode <> ODBC32.SQL_SUCCESS Then
                            DescribeError(ghdbc, ghstmt)
                        End If
                        cntrnts(k) = StripNullStrings(junkey.Value)
                        k = k + 1
                    End If
                End If
            End If
' Target of the kind filter: control returns to the top of the loop to fetch the next row.
getnextone:
        Loop

        ' The listing's cursor has to be closed before ghstmt can execute the ALTER statements,
        ' which is why names are gathered first and dropped afterwards.
        retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
        ' With k = 0 the body never runs. With k = 2, the two names are dropped in the order they
        ' were fetched, one ALTER TABLE statement each.
        For i = 0 To k - 1
            cmd = System.Convert.ToString("Alter table " & tablename)
            cmd = cmd & " drop constraint " & VB.Trim(cntrnts(i))
            System.Windows.Forms.Application.DoEvents()
            retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
            ' The first failed drop ends the method, leaving the later constraints in place and
            ' this cursor unclosed by this method.
            If retcode = ODBC32.SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
                Exit Sub
            End If
        Next

        ' Closes the last ALTER statement's cursor, leaving ghstmt ready for the caller.
        retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)


    End Sub
    Public Function checkforcolumn(ByRef v1 As String, ByRef v2 As String) As Boolean

    End Function

    ''' <summary>
    ''' Creates the bookmarks table only when ctype_Renamed is 0, its default; any other value does
    ''' nothing. The key column combines the type text in str_numeric with the identity clause in
    ''' str_identity. The other types come from str_date and str_varchar.
    ''' </summary>
    Public Function bookmarks_create(Optional ByRef ctype_Renamed As Short = 0) As Short


        If ctype_Renamed = 0 Then

            cmd = System.Convert.ToString(" create table bookmarks (")
            ' Each piece ends in a comma except the last column, because the pieces are joined
            ' with no separator of their own.
            cmd = cmd & " bkmkey          " & str_numeric & "(13,0)         " & str_identity & " not null,"

            cmd = cmd & " bkmid           char(10)              not null,"
            cmd = cmd & " bkmdate         " & str_date & "      null,"
            cmd = cmd & " bkmuserid       char(30)              null,"
            cmd = cmd & " bkmugroup       char(1)               null,"
            cmd = cmd & " bkmrelatid      char(10)              null    ,"
            cmd = cmd & " bkmfnum         char(2)               null,"

            cmd = cmd & " bkmcrdate       " & str_date & "      null,"
            cmd = cmd & " bkmcomm         " & str_varchar & "(4000)      null"
            cmd = cmd & ") "

            ' The text in str_tablespdata is appended after the closing parenthesis as a
            ' table-level clause.
            cmd = cmd & str_tablespdata
            ' On failure the error is reported and the cursor is left as it is; on success the
            ' cursor is closed so ghstmt can be reused.
            retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = ODBC32.SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)

            Else
                retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)

            End If
        End If

    End Function

    ''' <summary>
    ''' Creates relation_pairs in one statement: an identity key, two char(6) codes, paired money
    ''' and numeric columns, a date, user, group, active flag and comment. The type spellings come
    ''' from the str_ module variables, so the text follows whatever those variables hold.
    ''' </summary>
    Public Function relation_pairs_create(ByRef ctype_Renamed As Short) As Short

        cmd = System.Convert.ToString("CREATE TABLE relation_pairs")
        cmd = cmd & " (   relp_key " & str_numeric & "(13,0) " & str_identity & " not null,"

        cmd = cmd & "     relp_isa   char (6) NOT NULL ,"
        cmd = cmd & "     relp_whose char (6) NOT NULL,"
        cmd = cmd & "     relp_amt1 " & str_money & " NOT NULL,"
        cmd = cmd & "     relp_amt2 " & str_money & " NOT NULL,"
        cmd = cmd & "     relp_mgp1 " & str_numeric & "(10,0) NOT NULL,"
        cmd = cmd & "     relp_mgp2 " & str_numeric & "(10,0) NOT NULL,"
        cmd = cmd & "     relp_agp1 " & str_numeric & "(10,0) NOT NULL,"
        cmd = cmd & "     relp_agp2 " & str_numeric & "(10,0) NOT NULL,"
        cmd = cmd & "     relp_date " & str_date & "  NOT NULL,"
        cmd = cmd & "     relp_user " & str_varchar & "(30) NULL,"
        cmd = cmd & "     relp_ugrp char (1) NULL,"
        cmd = cmd & "     relp_actv char (1) NOT NULL,"
        cmd = cmd & "     relp_comm " & str_varchar & " (255) NULL"
        cmd = cmd & " ) "

        cmd = cmd & str_tablespdata
        ' Lets the window process pending messages before the statement runs.
        System.Windows.Forms.Application.DoEvents()
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = ODBC32.SQL_ERROR Then
            ' Same outcome handling as bookmarks_create: report on error, otherwise close the
            ' cursor.
            DescribeError(ghdbc, ghstmt)

        Else
            retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)

        End If
    End Function

    ''' <summary>
    ''' Creates the address table with one CREATE TABLE statement built piece by piece in cmd;
    ''' ctype_Renamed does not change the statement. When adding a column, keep the comma rules:
    ''' every column but the last is followed by a comma.
    ''' </summary>
    Public Function address_create(Optional ByRef ctype_Renamed As Short = 0) As Short

        cmd = System.Convert.ToString("create table address (")
        cmd = cmd & " addrkey                         " & str_numeric & "(13,0) " & str_identity & " not null,"
        cmd = cmd & " addrid                          char(10)              not null    ,"
        cmd = cmd & " addrdoc                         char(1)               null,"
        cmd = cmd & " addrdate                        " & str_date & "               null,"
        cmd = cmd & " addruserid                      " & str_varchar & "(30)        null,"
        cmd = cmd & " addrugroup                      char(1)               null,"
        cmd = cmd & " addrline1                       char(60)              null    ,"
        cmd = cmd & " addrline2                       char(60)              null    ,"
        cmd = cmd & " addrline3                       char(60)              null    ,"
        cmd = cmd & " addrcity                        char(30)              null    ,"
        cmd = cmd & " addrplace                       char(6)               not null,"
        cmd = cmd & " addrzipcod                      char(15)              null    ,"
        cmd = cmd & " addrregion                      char(6)               not null,"
        cmd = cmd & " addrdstrct                      char(6)               not null,"
        cmd = cmd & " addrlocatr                      char(6)               not null,"
        cmd = cmd & " addrtype                        char(6)               not null,"

        ' Twelve nullable one-character columns, one per month from addrjan to addrdec.
        cmd = cmd & " addrjan                         char(1)               null,"
        cmd = cmd & " addrfeb                         char(1)               null,"
        cmd = cmd & " addrmar                         char(1)               null,"
        cmd = cmd & " addrapr                         char(1)               null,"
        cmd = cmd & " addrmay                         char(1)               null,"
        cmd = cmd & " addrjun                         char(1)               null,"
        cmd = cmd & " addrjul                         char(1)               null,"
        cmd = cmd & " addraug                         char(1)               null,"
        cmd = cmd & " addrsep                         char(1)               null,"
        cmd = cmd & " addroct                         char(1)               null,"
        cmd = cmd & " addrnov                         char(1)               null,"
        cmd = cmd & " addrdec                         char(1)               null,"

        cmd = cmd & " addraltph                       char(30)              null    ,"
        cmd = cmd & " addrforign                      char(1)               null,"
        ' addrmc1 through addrmc20 are twenty nullable char(1) columns.
        cmd = cmd & " addrmc1                         char(1)               null,"
        cmd = cmd & " addrmc2                         char(1)               null,"
        cmd = cmd & " addrmc3                         char(1)               null,"
        cmd = cmd & " addrmc4                         char(1)               null,"

        cmd = cmd & " addrmc5                         char(1)               null,"
        cmd = cmd & " addrmc6                         char(1)               null,"
        cmd = cmd & " addrmc7                         char(1)               null,"
        cmd = cmd & " addrmc8                         char(1)               null,"
        cmd = cmd & " addrmc9                         char(1)               null,"
        cmd = cmd & " addrmc10                         char(1)               null,"
        cmd = cmd & " addrmc11                         char(1)               null,"
        cmd = cmd & " addrmc12                         char(1)               null,"
        cmd = cmd & " addrmc13                         char(1)               null,"
        cmd = cmd & " addrmc14                         char(1)               null,"
        cmd = cmd & " addrmc15                         char(1)               null,"
        cmd = cmd & " addrmc16                         char(1)               null,"
        cmd = cmd & " addrmc17                         char(1)               null,"
        cmd = cmd & " addrmc18                         char(1)               null,"
        cmd = cmd & " addrmc19                         char(1)               null,"
        cmd = cmd & " addrmc20                         char(1)               null,"

        cmd = cmd & " addrlnkadd                      " & str_numeric & "(13,0)         null,"
        cmd = cmd & " addrlnkjob                      " & str_numeric & "(13,0)         null,"
        cmd = cmd & " addrsource                      char(6)               not null,"

        ' The three char(6) addrph*rst columns and the other char(6) codes in this table are
        ' declared not null, so inserts must supply them.
        cmd = cmd & " addrph1rst                      char(6)               not null,"
        cmd = cmd & " addrph2rst                      char(6)               not null,"
        cmd = cmd & " addrph3rst                      char(6)               not null,"
        cmd = cmd & " addrcounty                      char(30)               not null,"
        cmd = cmd & " addrphone                       char(30)               null    ,"
        cmd = cmd & " addrfaxph                       char(30)              null    ,"
        cmd = cmd & " addrcntry                       char(6)               not null,"
        cmd = cmd & " addrcrrte                       char(6)               null    ,"

        cmd = cmd & " addrpoint                       " & str_numeric & "(10,0)                   null    ,"

        cmd = cmd & " addrtmzone                      char(3)               null    ,"
        cmd = cmd & " addraddrdt                      " & str_date & "               null,"
        cmd = cmd & " addrstart                       " & str_date & "               null    ,"
        cmd = cmd & " addrstop                        " & str_date & "               null    ,"
        cmd = cmd & " addrfnum                        char(2)               null,"

        cmd = cmd & " addrcrdate                      " & str_date & "               null,"

        cmd = cmd & " addrlat                         " & str_varchar & "(6)         null,"
        cmd = cmd & " addrlong                        " & str_varchar & "(6)         null,"
        cmd = cmd & " addrcomm                        " & str_varchar & "(4000)      null,"

        cmd = cmd & " addrterrit                      char(6)               not null,"
        cmd = cmd & " addrzone                        char(6)               not null,"

        cmd = cmd & " addrdate1                        " & str_date & "      null,"
        cmd = cmd & " addrdate2                        " & str_date & "      null,"
        cmd = cmd & " addrmny1                         " & str_money & "     null,"
        cmd = cmd & " addrmny2                         " & str_money & "     null,"
        cmd = cmd & " addrnum1                         " & str_numeric & " (10,0) null,"
        cmd = cmd & " addrnum2                         " & str_numeric & " (10,0) null,"
        cmd = cmd & " addryesno                        char(1)           not null,"

        cmd = cmd & " addrlook1                        char(6)               null,"
        cmd = cmd & " addrlook2                        char(6)               null,"
        cmd = cmd & " addrlook3                        char(6)               null,"

        cmd = cmd & " addrtext                         " & str_varchar & " (255) null,"
        cmd = cmd & " addrbarcde                       char(4)               null,"
        cmd = cmd & " addrlot                          char(5)               null,"
        cmd = cmd & " addrncoa                         char(4)               null,"
        cmd = cmd & " addrncoadt                       " & str_date & "      null,"
        cmd = cmd & " addrcass1        char (60)             NULL ,"
        cmd = cmd & " addrcass2        char (60)             NULL ,"
        cmd = cmd & " addrcass3        char (60)             NULL ,"
        cmd = cmd & " addrccity        char (30)             NULL ,"
        cmd = cmd & " addrcplace       char (6)              NULL ,"
        cmd = cmd & " addrccert        char (1)           Not Null,"

        cmd = cmd & " addrpend         char(1)            not null,"
        cmd = cmd & " addrpubfl        char(1)            not null,"
        cmd = cmd & " addrupkey        " & str_numeric & " (13,0)              null,"

        cmd = cmd & " addrphnfl        char(1)            not null,"
        cmd = cmd & " addrdncflg       char(1)            not null,"
        ' From here the pieces have no leading space; the SQL still separates correctly because
        ' each previous piece ends with a comma.
        cmd = cmd & "addrdate3    " & str_date & "   null,"
        cmd = cmd & "addrdate4    " & str_date & "   null,"
        cmd = cmd & "addrdate5    " & str_date & "   null,"
        cmd = cmd & "addrdate6    " & str_date & "   null,"
        cmd = cmd & "addrdate7    " & str_date & "   null,"
        cmd = cmd & "addrdate8    " & str_date & "   null,"
        cmd = cmd & "addrdate9    " & str_date & "   null,"
        cmd = cmd & "addrdte10    " & str_date & "   null,"
        cmd = cmd & "addrdte11    " & str_date & "   null,"
        cmd = cmd & "addrdte12    " & str_date & "   null,"


        cmd = cmd & "addrmny3     " & str_money & "   null,"
        cmd = cmd & "addrmny4     " & str_money & "   null,"
        cmd = cmd & "addrmny5     " & str_money & "   null,"
        cmd = cmd & "addrmny6     " & str_money & "   null,"
        cmd = cmd & "addrmny7     " & str_money & "   null,"
        cmd = cmd & "addrmny8     " & str_money & "   null,"
        cmd = cmd & "addrmny9     " & str_money & "   null,"
        cmd = cmd & "addrmny10    " & str_money & "   null,"
        cmd = cmd & "addrmny11    " & str_money & "   null,"
        cmd = cmd & "addrmny12    " & str_money & "   null,"

        cmd = cmd & "addrnum3     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "addrnum4     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "addrnum5     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "addrnum6     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "addrnum7     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "addrnum8     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "addrnum9     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "addrnum10    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "addrnum11    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "addrnum12    " & str_numeric & "(10,0)   null,"

        ' addrchk1 to addrchk10 are not null, and no default is declared in this statement.
        cmd = cmd & "addrchk1     char(1)     not null,"
        cmd = cmd & "addrchk2     char(1)     not null,"
        cmd = cmd & "addrchk3     char(1)     not null,"
        cmd = cmd & "addrchk4     char(1)     not null,"
        cmd = cmd & "addrchk5     char(1)     not null,"
        cmd = cmd & "addrchk6     char(1)     not null,"
        cmd = cmd & "addrchk7     char(1)     not null,"
        cmd = cmd & "addrchk8     char(1)     not null,"
        cmd = cmd & "addrchk9     char(1)     not null,"
        cmd = cmd & "addrchk10    char(1)     not null,"

        cmd = cmd & "addrtxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "addrtxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "addrtxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "addrtxt4     " & str_varchar & "(255)   null,"
        ' This piece ends without a comma and the next begins with one, so the column list still
        ' joins correctly.
        cmd = cmd & "addrtxt5     " & str_varchar & "(255)   null"
        cmd = cmd & ",addrlook4    char(6)                   null,"
        cmd = cmd & "addrlook5    char(6)                    null,"
        cmd = cmd & "addrlook6    char(6)                    null,"
        ' vbTab separates the name from the type in these pieces; SQL treats the tab as ordinary
        ' whitespace.
        cmd = cmd & "addrdpv" & vbTab & "    char(1)                  not null,"
        cmd = cmd & "addrnostat" & vbTab & "char(1)                  not null,"
        cmd = cmd & "addrdpvcnt" & vbTab & "char(1)                  not null,"
        cmd = cmd & "addrlacsch" & vbTab & "char(1)                  not null,"
        cmd = cmd & "addrmovtyp" & vbTab & "char(1)                  not null,"
        cmd = cmd & "addrcaupdt    " & str_date & " Null,"
        cmd = cmd & "addrlacsdt    " & str_date & " Null,"
        cmd = cmd & "addrccupdt    " & str_date & " Null,"
        cmd = cmd & "addrcoamtc" & vbTab & "char(1)                  not null,"
        cmd = cmd & "addrsupprs" & vbTab & "char(14)   null,"
        cmd = cmd & "addradesrc" & vbTab & "char(30)   null"
        cmd = cmd & " ) "

        ' As in the other create routines, the storage suffix follows the closing parenthesis, and
        ' the result is either reported as an error or the cursor is closed.
        cmd = cmd & str_tablespdata
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = ODBC32.SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)

        Else
            retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)

        End If
    End Function

End Module
