' Drops and creates database tables by building SQL text in the shared cmd string and sending it
' through ODBC on the shared statement handle ghstmt. After each execution, any error is reported
' with DescribeError. The handle is then released with SQLFreeStmt so the next statement can reuse
' it. lookuptables_create first calls droptables, then creates a lookup table whose columns depend
' on tablenum, grants access to each user group, and can insert one blank row.
' internetaddress_create builds one fixed wide table with no drop, grants or seed row. Column
' types come from dialect-dependent strings such as str_money and str_date, so the same code
' serves more than one database.
Imports Microsoft.VisualBasic.Compatibility
Partial Module Profiles

    ''' <summary>
    ''' Removes a table and its companion objects. Which SQL is used depends on the Option1(3) radio
    ''' button. When it is unchecked, up to three separate statements run: drop table, optionally
    ''' drop sequence, then drop public synonym. Each failure is reported but does not stop the
    ''' later drops, so a missing object is harmless.
    ''' </summary>
    Sub droptables(ByRef tablename As String, ByRef flag As String, ByRef tablenum As Short)

            ' This branch is the synonym-and-sequence form of the drops.
            If Form1.DefInstance.Option1(3).Checked = False Then
                ' tablename is used untrimmed here, while the sequence and synonym names below are
                ' trimmed. Callers that pass padded names therefore depend on the database
                ' tolerating trailing blanks.
                cmd = " drop table " & tablename
                ' DoEvents keeps the form responsive between the many statements a full run sends.
                System.Windows.Forms.Application.DoEvents()
                retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
                If retcode = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
                ' Option 0 is SQL_CLOSE. It closes any open cursor on ghstmt so the same handle
                ' can run the next statement.
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                ' Only some tables have sequences. These are numbers below 80 when flag is "Y",
                ' plus the fixed list here whatever the flag is. lookuptables_create passes "N",
                ' so a lookup table gets a sequence drop only if its number is in the list. For
                ' example, tablenum 50 with flag "N" skips this block.
                If (flag = "Y" And tablenum < 80) Or tablenum = 100 Or tablenum = 101 Or tablenum = 288 Or tablenum = 199 Or tablenum = 117 Or tablenum = 118 Or tablenum = 119 Then
                    'table 25 uses a differently named sequence
                    If tablenum = 25 Then
                        cmd = "drop sequence seq_national"
                    Else
                        ' For any other table the sequence name is seq_ followed by the trimmed
                        ' table name, for example seq_mytable.
                        cmd = "drop sequence seq_" & Trim(tablename)
                    End If
                    System.Windows.Forms.Application.DoEvents()
                    retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
                    If retcode = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
                    retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                End If

                cmd = " drop public synonym " & Trim(tablename)
                System.Windows.Forms.Application.DoEvents()
                retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
                If retcode = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)

            ElseIf Form1.DefInstance.Option1(3).Checked = True Then
                ' This branch uses conditional drop syntax, so nothing is dropped when the table
                ' is absent. Sequences and synonyms are not touched, and errors are not passed to
                ' DescribeError.
                Select Case tablenum
                    ' These table numbers are qualified with the millreports database prefix. The
                    ' existence test for them counts rows in the table itself rather than looking
                    ' it up in sysobjects.
                    Case 188, 189, 190, 191, 192, 193, 194, 195, 199, 102, 115
                        cmd = "if exists (select count(*) from millreports.." & tablename & ") "
                        cmd = cmd & "    drop table millreports.." & tablename
                    Case Else
                        cmd = "if exists (select * from sysobjects where id = object_id('" & tablename & "')) "
                        cmd = cmd & "    drop table " & tablename
                End Select
                System.Windows.Forms.Application.DoEvents()
                retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            End If

    End Sub
    ''' <summary>
    ''' Recreates the lookup table tablename and returns without doing anything when ctype_Renamed
    ''' is nonzero. Every variant shares the same block of common columns. Only the key columns at
    ''' the front and some extra columns at the end change with tablenum. Create, grants and the
    ''' optional blank row must run in that order, because the grants and the insert need the table
    ''' to exist.
    ''' </summary>
    Function lookuptables_create(ByRef ctype_Renamed As Short, ByRef tablename As String, ByRef tablenum As Short) As Boolean

        Dim i As Short
        If ctype_Renamed Then Exit Function
        ' Group names are loaded once and cached in numberofgroups and group_name. Later calls
        ' skip get_usergroups unless the count is still zero.
        If numberofgroups = 0 Then
            numberofgroups = get_usergroups()
        End If
        ' Flag "N" limits the sequence drop to the fixed table list in droptables.
        droptables(Trim(tablename), "N", tablenum)

        '**************      TABLE CREATION SQL BELOW

        cmd = "CREATE TABLE " & Trim(tablename)
        ' Tables 94, 95, 9984, 8209 and 9910 get table_val with no table_code column. The
        ' blank-row insert below leaves table_code out for exactly these numbers. The default case
        ' gives table_code char(6) and table_val char(65). Two tables get their own widths: 9901
        ' has a 1-character code and 8205 has a 12-character code with a 120-character value.
        Select Case tablenum
            Case 94, 95      'medical COPA interface
                cmd = cmd & " ( table_val char (10) NOT NULL ,"
            Case 9984, 8209     'MS and Newspaper source
                cmd = cmd & " ( table_val char (30) NOT NULL ,"
            Case 9910           'Standing Order Rejection Codes
                cmd = cmd & " ( table_val " & str_varchar & "(65) NOT NULL ,"
            Case 9901           'Assessments
                cmd = cmd & " ( table_code char (1) NOT NULL ,"
                cmd = cmd & "  table_val char (65) NOT NULL ,"
            Case 8205
                cmd = cmd & " ( table_code char (12) NOT NULL ,"
                cmd = cmd & "  table_val char (120) NOT NULL ,"
            Case Else
                cmd = cmd & " ( table_code char (6) NOT NULL ,"
                cmd = cmd & "  table_val char (65) NOT NULL ,"
        End Select
        ' Every variant shares the columns from table_type to table_comm. table_comm has no
        ' trailing comma, so each extra column below must begin with its own leading comma.
        cmd = cmd & "     table_type char (6) NOT NULL,"
        cmd = cmd & "     table_amt1 " & str_money & " NOT NULL,"
        cmd = cmd & "     table_amt2 " & str_money & " NOT NULL,"
        cmd = cmd & "     table_mgp1 " & str_numeric & "(10,0) NOT NULL,"
        cmd = cmd & "     table_mgp2 " & str_numeric & "(10,0) NOT NULL,"
        cmd = cmd & "     table_agp1 " & str_numeric & "(10,0) NOT NULL,"
        cmd = cmd & "     table_agp2 " & str_numeric & "(10,0) NOT NULL,"
        cmd = cmd & "     table_date " & str_date & "  NOT NULL,"
        cmd = cmd & "     table_user " & str_varchar & "(30) NULL,"
        cmd = cmd & "     table_ugrp char (1) NULL,"
        cmd = cmd & "     table_actv char (1) NOT NULL,"
        cmd = cmd & "     table_comm " & str_varchar & " (255) NULL"

        'additional fields

        Select Case tablenum
            Case 94, 95      'medical COPA interface
                cmd = cmd & ",table_hash " & str_money & "       NULL,"
                cmd = cmd & "table_memb char(1) not null ,"
                cmd = cmd & "table_ack  char(1) not null, "
                cmd = cmd & "table_cldt " & str_date & " Null"
            Case 9920
                cmd = cmd & ",table_sol char(6)  NOT NULL,"
                cmd = cmd & " table_soln " & str_varchar & "(65)  NULL"
            Case 9925
                cmd = cmd & ",table_rate " & str_numeric & "(10,5)  NOT NULL"
            Case 9908
                cmd = cmd & ",table_00 char(1)  NOT NULL"
                cmd = cmd & ",table_03 char(1)  NOT NULL"
                cmd = cmd & ",table_06 char(1)  NOT NULL"
                cmd = cmd & ",table_07 char(1)  NOT NULL"
                cmd = cmd & ",table_10 char(1)  NOT NULL "
                cmd = cmd & ",table_ecom char(1)  NULL "
            Case 9922
                ' str_SQLNull and str_OracleNull surround the default clause, so one line yields a
                ' valid column definition in each dialect. Each of these four columns defaults to
                ' a single blank.
                cmd = cmd & ",table_dist     char(6)    " & str_SQLNull & " default(' ') " & str_OracleNull
                cmd = cmd & ",table_terr     char(6)    " & str_SQLNull & " default(' ') " & str_OracleNull
                cmd = cmd & ",table_regn     char(6)    " & str_SQLNull & " default(' ') " & str_OracleNull
                cmd = cmd & ",table_zone     char(6)    " & str_SQLNull & " default(' ') " & str_OracleNull
            Case 9913           'elect
                cmd = cmd & ",table_ecom char(1)  NULL"
                cmd = cmd & ",table_ack " & str_varchar & "(4000)  NULL"
            Case 9919           'cofae payment options
                cmd = cmd & ",table_ecom char(1)  NULL"                 'added to allow editing of ecom flag
                cmd = cmd & ",table_cfae char(6)  not NULL"          'codes a-z for incentives and payments
            Case 9904, 9952, 9917, 9992, 9993, 9913, 9923, 9959
                'bill exempt reasons, medical, Classified Product Pricing,
                'Classified Inserts, elect, Inserts, internet frequency
                cmd = cmd & ",table_ecom char(1)  NULL"
            Case 9969           'canned comments
                cmd = cmd & ",table_ecom char(1)  NULL"       'internal letters
                cmd = cmd & ",table_pm char(6)    NOT NULL"   'Points & Miles
            Case 8204
                cmd = cmd & ",table_otlk char(1)  NOT NULL"
        End Select

        ' str_tablespdata is appended after the closing parenthesis, so any dialect-specific
        ' storage clause ends the CREATE statement.
        cmd = cmd & " ) "
        cmd = cmd & str_tablespdata

        System.Windows.Forms.Application.DoEvents()
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' If the create fails, the function leaves before granting or inserting, because those
        ' statements would only fail against a missing table.
        If retcode = ODBC32.SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            Exit Function
        End If
        retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
        ' Each group from index 1 to numberofgroups gets full data rights. A failed grant is
        ' reported and the loop goes on to the next group.
        For i = 1 To numberofgroups
            cmd = "grant select,insert,update,delete on " & Trim(tablename) & " to " & group_name(i)
            System.Windows.Forms.Application.DoEvents()
            retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = ODBC32.SQL_ERROR Then DescribeError(ghdbc, ghstmt)
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
        Next


        ' The blank row is added only when the mnuBlanks menu item is checked.
        If Form1.DefInstance.mnuBlanks.Checked = True Then
            '**************      POPULATE TABLES SQL BELOW


            cmd = "insert into " & Trim(tablename)
            ' The column list must match the CREATE above. Tables without table_code start
            ' directly at table_val. Both branches open the parenthesis.
            Select Case tablenum
                Case 94, 95, 9910, 9984, 8209      'medical COPA interface, MS and Newspaper source
                    cmd = cmd & "("
                Case Else
                    cmd = cmd & "("
                    cmd = cmd & "table_code,"
            End Select
            cmd = cmd & "table_val,table_type,table_amt1,table_amt2,table_mgp1,table_mgp2,"
            cmd = cmd & "table_agp1,table_agp2,table_date,table_user,table_ugrp,table_actv"
            ' Only columns declared NOT NULL without a default need to appear here. Nullable
            ' extras such as table_hash and table_cldt for 94/95, or table_ack for 9913, are left
            ' out and stay null.
            Select Case tablenum
                Case 9908                ''TMT service definitions
                    cmd = cmd & ",table_00,table_03,table_06,table_07,table_10, table_ecom"
                Case 9920
                    cmd = cmd & ",table_sol,table_soln"
                Case 9925                ''subs table
                    cmd = cmd & ",table_rate "
                Case 94, 95      'medical COPA interface
                    cmd = cmd & ",table_ack,table_memb "
                Case 9922        ''GL
                    cmd = cmd & ",table_dist, table_terr, table_regn, table_zone"
                Case 9919        ''CoFAE payment options
                    cmd = cmd & ",table_ecom, table_cfae "
                Case 9913, 9904, 9952, 9917, 9992, 9993, 9923, 9913, 9959      'Elect/Classified Ecom
                    'Bill Exempt Reasons
                    'Rejection Codes
                    cmd = cmd & ",table_ecom "
                Case 9969
                    cmd = cmd & ",table_ecom, table_pm "
                Case 8204
                    cmd = cmd & ",table_otlk "
            End Select
            cmd = cmd & ")"
            cmd = cmd & "values"
            ' The values must line up with the column list. For 94/95, table_val is a blank and
            ' table_type is 'open'. For 9984, 9910 and 8209, both are blank. Every other table
            ' gets blanks for table_code, table_val and table_type.
            Select Case tablenum
                Case 94, 95                       'medical COPA interface
                    cmd = cmd & "(' ','open',"
                Case 9984, 9910, 8209                    '  Various SO reject and Open,close blanks)
                    cmd = cmd & "(' ',' ',"
                Case Else
                    cmd = cmd & "("
                    cmd = cmd & "' ',' ',' ',"
            End Select
            ' The common values are: both amounts 0, all four group columns 67108863, the date
            ' from str_df_date, user 'conv', group 'A', and active 'Y'. For example, a
            ' default-case table ends up with the values (' ',' ','
            ' ',0,0,67108863,67108863,67108863,67108863,<date>,'conv','A','Y').
            cmd = cmd & "0,0,67108863,67108863,67108863,67108863," & str_df_date & ",'conv','A','Y'"
            ' Each branch supplies exactly as many values as its column-list branch above. Table
            ' 9908 gets six 'Y' flags. Table 9919 gets ecom 'Y' and a blank cfae code.
            Select Case tablenum
                Case 9908 '' TMT service definitions
                    cmd = cmd & ",'Y','Y','Y','Y','Y','Y'"
                Case 9920
                    cmd = cmd & ",' ',' '"
                Case 9925                 ''subs table
                    cmd = cmd & ",0 "
                Case 94, 95      'medical COPA interface
                    cmd = cmd & ",'N','N' "
                Case 9922        ''GL
                    cmd = cmd & ",' ', ' ', ' ', ' '"
                Case 9919        ''CoFAE payment options
                    cmd = cmd & ",'Y', ' ' "
                Case 9913, 9904, 9952, 9917, 9992, 9993, 9923, 9913, 9959      'Elect/Classified Ecom
                    'Bill Exempt Reasons
                    'Medical
                    'Classified Product Pricing
                    'Classified Inserts
                    'Inserts
                    'Rejection Codes
                    cmd = cmd & ",'Y' "
                Case 9969
                    cmd = cmd & ",'Y',' ' "
                Case 8204
                    cmd = cmd & ",'N' "
            End Select
            cmd = cmd & ")"

            ' There is no DoEvents before the insert. An error is reported and the handle is still
            ' freed.
            retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = ODBC32.SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)

        End If


    End Function
    ''' <summary>
    ''' Creates the internetaddress table in a single statement, and ctype_Renamed is not read. No
    ''' table is dropped first, so the create is reported as an error if the table already exists.
    ''' No grants are issued and no row is inserted.
    ''' </summary>
    Function internetaddress_create(ByRef ctype_Renamed As Short) As Short

        cmd = " create table internetaddress ("
        ' str_identity gives intkey the dialect's identity clause. The database fills the key
        ' itself, so inserts need not supply it.
        cmd = cmd & " intkey          " & str_numeric & "(13,0)         " & str_identity & " not null,"
        cmd = cmd & " intid           char(10)              not null,"
        cmd = cmd & " intdoc          char(1)               null,"
        cmd = cmd & " intdate         " & str_date & "      null,"
        cmd = cmd & " intuserid       " & str_varchar & "(30)              null,"
        cmd = cmd & " intugroup       char(1)               null,"
        cmd = cmd & " intaddress      " & str_varchar & "(200) null,"
        cmd = cmd & " inttype         char(6)               not null,"
        cmd = cmd & " intsource       char(6)               not null,"
        cmd = cmd & " intfnum         char(2)               null,"
        cmd = cmd & " intcrdate       " & str_date & "      null,"
        cmd = cmd & " intcomm         " & str_varchar & "(4000)      null,"
        cmd = cmd & " intdate1        " & str_date & "      null,"
        cmd = cmd & " intdate2        " & str_date & "      null,"
        cmd = cmd & " intmny1         " & str_money & "      null,"
        cmd = cmd & " intmny2         " & str_money & "      null,"
        cmd = cmd & " intnum1         " & str_numeric & " (10,0) null,"
        cmd = cmd & " intnum2         " & str_numeric & " (10,0) null,"
        cmd = cmd & " intyesno        char(1)           not null,"
        cmd = cmd & " intlook1        char(6)               null,"
        cmd = cmd & " intlook2        char(6)               null,"
        cmd = cmd & " intlook3        char(6)               null,"
        cmd = cmd & " inttext         " & str_varchar & " (255) null,"
        cmd = cmd & " intpend         char(1)            not null,"
        cmd = cmd & " intpubfl        char(1)            not null,"
        cmd = cmd & " intupkey        " & str_numeric & " (13,0)              null,"
        cmd = cmd & " intrest         char(6)            not null,"
        cmd = cmd & " intpref         char(1)            not null,"
        cmd = cmd & " intstart        " & str_date & "      null,"
        cmd = cmd & " intstop         " & str_date & "      null,"
        ' The twenty intmc flags are nullable. The ten intchk flags further down are NOT NULL, so
        ' every insert has to supply them.
        cmd = cmd & " intmc1                          char(1)               null,"
        cmd = cmd & " intmc2                          char(1)               null,"
        cmd = cmd & " intmc3                          char(1)               null,"
        cmd = cmd & " intmc4                          char(1)               null,"
        cmd = cmd & " intmc5                          char(1)               null,"
        cmd = cmd & " intmc6                          char(1)               null,"
        cmd = cmd & " intmc7                          char(1)               null,"
        cmd = cmd & " intmc8                          char(1)               null,"
        cmd = cmd & " intmc9                          char(1)               null,"
        cmd = cmd & " intmc10                         char(1)               null,"
        cmd = cmd & " intmc11                         char(1)               null,"
        cmd = cmd & " intmc12                         char(1)               null,"
        cmd = cmd & " intmc13                         char(1)               null,"
        cmd = cmd & " intmc14                         char(1)               null,"
        cmd = cmd & " intmc15                         char(1)               null,"
        cmd = cmd & " intmc16                         char(1)               null,"
        cmd = cmd & " intmc17                         char(1)               null,"
        cmd = cmd & " intmc18                         char(1)               null,"
        cmd = cmd & " intmc19                         char(1)               null,"
        cmd = cmd & " intmc20                         char(1)               null,"
        ' The extra numbered groups (dates 3 to 12, amounts 3 to 12, numbers 3 to 12, texts 1 to
        ' 5) are all nullable.
        cmd = cmd & "intdate3    " & str_date & "   null,"
        cmd = cmd & "intdate4    " & str_date & "   null,"
        cmd = cmd & "intdate5    " & str_date & "   null,"
        cmd = cmd & "intdate6    " & str_date & "   null,"
        cmd = cmd & "intdate7    " & str_date & "   null,"
        cmd = cmd & "intdate8    " & str_date & "   null,"
        cmd = cmd & "intdate9    " & str_date & "   null,"
        cmd = cmd & "intdte10    " & str_date & "   null,"
        cmd = cmd & "intdte11    " & str_date & "   null,"
        cmd = cmd & "intdte12    " & str_date & "   null,"
        cmd = cmd & "intmny3     " & str_money & "   null,"
        cmd = cmd & "intmny4     " & str_money & "   null,"
        cmd = cmd & "intmny5     " & str_money & "   null,"
        cmd = cmd & "intmny6     " & str_money & "   null,"
        cmd = cmd & "intmny7     " & str_money & "   null,"
        cmd = cmd & "intmny8     " & str_money & "   null,"
        cmd = cmd & "intmny9     " & str_money & "   null,"
        cmd = cmd & "intmny10    " & str_money & "   null,"
        cmd = cmd & "intmny11    " & str_money & "   null,"
        cmd = cmd & "intmny12    " & str_money & "   null,"
        cmd = cmd & "intnum3     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "intnum4     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "intnum5     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "intnum6     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "intnum7     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "intnum8     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "intnum9     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "intnum10    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "intnum11    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "intnum12    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "intchk1     char(1)     not null,"
        cmd = cmd & "intchk2     char(1)     not null,"
        cmd = cmd & "intchk3     char(1)     not null,"
        cmd = cmd & "intchk4     char(1)     not null,"
        cmd = cmd & "intchk5     char(1)     not null,"
        cmd = cmd & "intchk6     char(1)     not null,"
        cmd = cmd & "intchk7     char(1)     not null,"
        cmd = cmd & "intchk8     char(1)     not null,"
        cmd = cmd & "intchk9     char(1)     not null,"
        cmd = cmd & "intchk10    char(1)     not null,"
        cmd = cmd & "inttxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "inttxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "inttxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "inttxt4     " & str_varchar & "(255)   null,"
        cmd = cmd & "inttxt5     " & str_varchar & "(255)   null,"
        ' The last column has no trailing comma because the closing parenthesis follows. The tab
        ' works as ordinary whitespace between the name and its type.
        cmd = cmd & "intadesrc" & vbTab & "char(30)    null"
        cmd = cmd & ") "
        cmd = cmd & str_tablespdata

        ' Both branches free the statement handle, so ghstmt is left ready for the next statement
        ' whether the create succeeds or fails.
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = ODBC32.SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
        Else
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
        End If

    End Function
End Module
