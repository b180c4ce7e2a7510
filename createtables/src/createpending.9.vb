' Builds and runs the CREATE TABLE statements for two staging tables, address_pending and
' phone_pending, with one Sub for each. Both Subs assemble the SQL in the shared cmd string and
' splice in module-level type fragments such as str_numeric, str_date, str_money, str_varchar and
' str_identity, so the same text can suit different database engines. Each then runs the statement
' once through ODBC on the shared handle ghstmt, reports a failure through DescribeError, closes
' the handle and calls grant_default_tables with the new table's name. Because cmd, retcode and
' ghstmt are shared, each Sub rebuilds cmd from scratch and leaves ghstmt closed for whichever
' statement runs next.
Partial Module createpending

    ''' <summary>
    ''' Creates address_pending, whose columns pair with the phone_pending columns further down: a
    ''' generated numeric key, document, date, user and group fields, then address lines, flag sets,
    ''' numbered spare dates, amounts, numbers, checks, texts and lookups.
    ''' </summary>
    Public Sub address_pending_create()
        ' Plain assignment rather than appending, so nothing left in the shared cmd by an earlier
        ' statement leaks into this one.
        cmd = " create table address_pending ("
        ' The key is a 13-digit integer that the database fills through the str_identity fragment,
        ' and it is made the primary key by the constraint that closes the column list.
        cmd = cmd & " addrkey      " & str_numeric & "(13,0)         " & str_identity & " not null,"
        cmd = cmd & " addrid       char(10)              null    ,"
        cmd = cmd & " addrdoc      char(1)               null,"
        cmd = cmd & " addrdate     " & str_date & "      null,"
        ' The str_SQLNull and str_OracleNull fragments sit on either side of the default clause,
        ' so the text around the str_df_user default can differ per target engine while the
        ' default itself stays in the middle.
        cmd = cmd & " addruserid   " & str_varchar & "(30) " & str_SQLNull & " default(" & str_df_user & ") " & str_OracleNull & ","
        cmd = cmd & " addrugroup   char(1)               null,"
        cmd = cmd & " addrline1    char(60)              null    ,"
        cmd = cmd & " addrline2    char(60)              null    ,"
        cmd = cmd & " addrline3    char(60)              null    ,"
        cmd = cmd & " addrcity     char(30)              null    ,"
        cmd = cmd & " addrplace    char(6)               null,"
        cmd = cmd & " addrzipcod   char(15)              null    ,"
        cmd = cmd & " addrregion   char(6)               null,"
        cmd = cmd & " addrdstrct   char(6)               null,"
        cmd = cmd & " addrlocatr   char(6)               null,"
        cmd = cmd & " addrtype     char(6)               null,"
        ' Twelve one-character columns follow, one per month from addrjan to addrdec, each holding
        ' a single code or flag.
        cmd = cmd & " addrjan      char(1)               null,"
        cmd = cmd & " addrfeb      char(1)               null,"
        cmd = cmd & " addrmar      char(1)               null,"
        cmd = cmd & " addrapr      char(1)               null,"
        cmd = cmd & " addrmay      char(1)               null,"
        cmd = cmd & " addrjun      char(1)               null,"
        cmd = cmd & " addrjul      char(1)               null,"
        cmd = cmd & " addraug      char(1)               null,"
        cmd = cmd & " addrsep      char(1)               null,"
        cmd = cmd & " addroct      char(1)               null,"
        cmd = cmd & " addrnov      char(1)               null,"
        cmd = cmd & " addrdec      char(1)               null,"
        cmd = cmd & " addraltph    char(30)              null    ,"
        cmd = cmd & " addrforign   char(1)               null,"
        ' Twenty one-character columns, addrmc1 to addrmc20, all nullable and with no default.
        cmd = cmd & " addrmc1      char(1)               null,"
        cmd = cmd & " addrmc2      char(1)               null,"
        cmd = cmd & " addrmc3      char(1)               null,"
        cmd = cmd & " addrmc4      char(1)               null,"
        cmd = cmd & " addrmc5      char(1)               null,"
        cmd = cmd & " addrmc6      char(1)               null,"
        cmd = cmd & " addrmc7      char(1)               null,"
        cmd = cmd & " addrmc8      char(1)               null,"
        cmd = cmd & " addrmc9      char(1)               null,"
        cmd = cmd & " addrmc10      char(1)              null,"
        cmd = cmd & " addrmc11      char(1)              null,"
        cmd = cmd & " addrmc12      char(1)              null,"
        cmd = cmd & " addrmc13      char(1)              null,"
        cmd = cmd & " addrmc14      char(1)              null,"
        cmd = cmd & " addrmc15      char(1)              null,"
        cmd = cmd & " addrmc16      char(1)              null,"
        cmd = cmd & " addrmc17      char(1)              null,"
        cmd = cmd & " addrmc18      char(1)              null,"
        cmd = cmd & " addrmc19      char(1)               null,"
        cmd = cmd & " addrmc20      char(1)               null,"
        ' addrlnkadd and addrlnkjob have the same numeric(13,0) width as addrkey, so either can
        ' hold any value the identity key produces.
        cmd = cmd & " addrlnkadd   " & str_numeric & "(13,0)         null,"
        cmd = cmd & " addrlnkjob   " & str_numeric & "(13,0)         null,"
        cmd = cmd & " addrsource   char(6)               null,"
        cmd = cmd & " addrph1rst   char(6)               null,"
        cmd = cmd & " addrph2rst   char(6)               null,"
        cmd = cmd & " addrph3rst   char(6)               null,"
        cmd = cmd & " addrcounty   char(30)              null,"
        cmd = cmd & " addrphone    char(30)              null    ,"
        cmd = cmd & " addrfaxph    char(30)              null    ,"
        cmd = cmd & " addrcntry    char(6)               null,"
        cmd = cmd & " addrcrrte    char(6)               null    ,"
        cmd = cmd & " addrpoint   " & str_numeric & "(10,0)          null    ,"
        cmd = cmd & " addrtmzone   char(3)               null    ,"
        cmd = cmd & " addraddrdt   " & str_date & "              null,"
        cmd = cmd & " addrstart    " & str_date & "              null    ,"
        cmd = cmd & " addrstop     " & str_date & "              null    ,"
        cmd = cmd & " addrfnum     char(2)               null,"
        cmd = cmd & " addrcrdate   " & str_date & "              null,"
        cmd = cmd & " addrlat      " & str_varchar & "(6)            null,"
        cmd = cmd & " addrlong     " & str_varchar & "(6)            null,"
        ' At 4000 characters this is the widest column in the table, and its length is passed
        ' through str_varchar just like the shorter text columns.
        cmd = cmd & " addrcomm     " & str_varchar & "(4000)         null,"
        cmd = cmd & " addrterrit   char(6)               null,"
        cmd = cmd & " addrzone     char(6)               null,"
        cmd = cmd & " addrdate1    " & str_date & "              null,"
        cmd = cmd & " addrdate2    " & str_date & "              null,"
        cmd = cmd & " addrmny1     " & str_money & "                 null,"
        cmd = cmd & " addrmny2     " & str_money & "                 null,"
        cmd = cmd & " addrnum1     " & str_numeric & "(10,0)         null,"
        cmd = cmd & " addrnum2     " & str_numeric & "(10,0)         null,"
        cmd = cmd & " addryesno    char(1)    null,"
        cmd = cmd & " addrlook1    char(6)    null,"
        cmd = cmd & " addrlook2    char(6)    null,"
        cmd = cmd & " addrlook3    char(6)    null,"
        cmd = cmd & " addrtext     " & str_varchar & "(255)          null,   "
        cmd = cmd & " addrbarcde   char(4)    null,"
        cmd = cmd & " addrlot      char(5)    null,"
        cmd = cmd & " addrncoa     char(4)    null,"
        cmd = cmd & " addrncoadt   " & str_date & "              null,"
        cmd = cmd & " addrcass1    char (60)  NULL ,"
        cmd = cmd & " addrcass2    char (60)  NULL ,"
        cmd = cmd & " addrcass3    char (60)  NULL ,"
        cmd = cmd & " addrccity    char (30)  NULL ,"
        cmd = cmd & " addrcplace   char (6)   NULL ,"
        cmd = cmd & " addrccert    char (1)   null,"
        cmd = cmd & " addrpend     char(1)                           null,"
        cmd = cmd & " addrpubfl    char(1)    null,"
        ' addrupkey also uses the 13-digit key width, but no foreign key is declared, so the
        ' schema does not tie it to any other row.
        cmd = cmd & " addrupkey    " & str_numeric & "(13,0)         null,"
        cmd = cmd & " addrphnfl        char(1)         null,"
        cmd = cmd & " addrdncflg       char(1)         null,"

        ' Fragments from here on have no leading space. The comma that ends each earlier fragment
        ' already separates the column definitions, so each fragment must keep its trailing comma
        ' or two definitions run together.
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

        ' These check columns default to 'N' but remain nullable, so an insert that leaves them
        ' out stores 'N', while an insert that supplies NULL explicitly still stores NULL.
        cmd = cmd & "addrchk1     char(1) default('N')     null,"
        cmd = cmd & "addrchk2     char(1) default('N')     null,"
        cmd = cmd & "addrchk3     char(1) default('N')     null,"
        cmd = cmd & "addrchk4     char(1) default('N')     null,"
        cmd = cmd & "addrchk5     char(1) default('N')     null,"
        cmd = cmd & "addrchk6     char(1) default('N')     null,"
        cmd = cmd & "addrchk7     char(1) default('N')     null,"
        cmd = cmd & "addrchk8     char(1) default('N')     null,"
        cmd = cmd & "addrchk9     char(1) default('N')     null,"
        cmd = cmd & "addrchk10    char(1) default('N')     null,"
        cmd = cmd & "addrtxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "addrtxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "addrtxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "addrtxt4     " & str_varchar & "(255)   null,"
        ' This fragment has no trailing comma and the next one opens with a comma, so the list
        ' stays well formed only while both stay as they are.
        cmd = cmd & "addrtxt5     " & str_varchar & "(255)   null"
        cmd = cmd & ",addrlook4    char(6)                   null,"
        cmd = cmd & "addrlook5    char(6)                    null,"
        cmd = cmd & "addrlook6    char(6)                    null,"

        ' vbTab serves only as whitespace between the column name and its type, the same as the
        ' runs of spaces elsewhere.
        cmd = cmd & "addrdpv" & vbTab & "    char(1)     null,"
        cmd = cmd & "addrnostat" & vbTab & "char(1)     null,"
        cmd = cmd & "addrdpvcnt" & vbTab & "char(1)     null,"
        cmd = cmd & "addrlacsch" & vbTab & "char(1)     null,"
        cmd = cmd & "addrmovtyp" & vbTab & "char(1)     null,"
        cmd = cmd & "addrcaupdt    " & str_date & " Null,"
        cmd = cmd & "addrlacsdt    " & str_date & " Null,"

        cmd = cmd & "addrccupdt    " & str_date & " Null,"
        cmd = cmd & "addrcoamtc" & vbTab & "char(1)     null,"
        ' addrsupprs is the only 14-character column in the table.
        cmd = cmd & "addrsupprs" & vbTab & "char(14)   null,"
        ' The last column keeps a trailing comma because the primary key constraint follows as one
        ' more item in the same parenthesised list.
        cmd = cmd & "addradesrc" & vbTab & "char(30)   null,"

        ' The closing parenthesis here ends the column list, and the constraint names the key
        ' explicitly as pk_address_pending.
        cmd = cmd & " constraint pk_address_pending primary key (addrkey) )"
        ' str_tablespdata is appended after the column list has closed, so whatever it holds
        ' applies to the whole table rather than to any column.
        cmd = cmd & str_tablespdata

        ' The statement is sent once with no prepare step, and Len(cmd) supplies the exact length
        ' of the text.
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' Only -1, the ODBC SQL_ERROR code, is reported. Success-with-information and other codes
        ' pass silently, and execution continues either way.
        If retcode = -1 Then
            DescribeError(ghdbc, ghstmt)
        End If
        ' Option 0 is SQL_CLOSE, which closes any cursor and discards pending results so the
        ' shared ghstmt can be reused. It runs whether or not the create succeeded.
        retcode = SQLFreeStmt(ghstmt, 0)

        ' Grants are issued only after the create has been attempted, and they are still attempted
        ' when the create reported an error.
        grant_default_tables("address_pending")
    End Sub

    ''' <summary>
    ''' Creates phone_pending with the same build, execute, close and grant steps as
    ''' address_pending_create. It has its own generated key, a 70-character number field, and links
    ''' held in phnaddrkey and phnlnkphn.
    ''' </summary>
    Public Sub phone_pending_create()
        cmd = "create table phone_pending("
        ' Like addrkey, phnkey is a 13-digit identity column and becomes the primary key through
        ' pk_phone_pending.
        cmd = cmd & " phnkey       " & str_numeric & "(13,0)         " & str_identity & " not null,"
        cmd = cmd & " phnid        char(10)              null,"
        cmd = cmd & " phndoc       char(1)               null,"
        cmd = cmd & " phndate      " & str_date & "              null,"
        ' Uses the same str_SQLNull, str_df_user and str_OracleNull arrangement as addruserid, so
        ' both tables get the same user default on any target engine.
        cmd = cmd & " phnuserid    " & str_varchar & "(30) " & str_SQLNull & " default(" & str_df_user & ") " & str_OracleNull & ","
        cmd = cmd & " phnugroup    char(1)               null,"
        ' The number column is 70 characters wide, much wider than the 30-character phone columns
        ' in address_pending.
        cmd = cmd & " phnnumber    char(70)              null    ,"
        cmd = cmd & " phntype      char(6)               null,"
        cmd = cmd & " phnrest      char(6)               null,"
        cmd = cmd & " phntzone     char(3)               null    ,"
        cmd = cmd & " phnsource    char(6)               null,"
        cmd = cmd & " phnpoint     " & str_numeric & "(10,0) null    ,"
        cmd = cmd & " phnfnum      char(2)               null,"
        cmd = cmd & " phncrdate    " & str_date & "              null,"
        cmd = cmd & " phncomm      " & str_varchar & "(4000)          null,"
        cmd = cmd & " phndate1     " & str_date & "              null,"
        cmd = cmd & " phndate2     " & str_date & "              null,"
        cmd = cmd & " phnmny1      " & str_money & "                 null,"
        cmd = cmd & " phnmny2      " & str_money & "                 null,"
        cmd = cmd & " phnnum1      " & str_numeric & "(10,0)         null,"
        cmd = cmd & " phnnum2      " & str_numeric & "(10,0)         null,"
        cmd = cmd & " phnyesno     char(1)   null,"
        cmd = cmd & " phnlook1     char(6)               null,"
        cmd = cmd & " phnlook2     char(6)               null,"
        cmd = cmd & " phnlook3     char(6)               null,"
        cmd = cmd & " phntext      " & str_varchar & "(255)          null,"
        cmd = cmd & " phnpend      char(1)                           null,"
        cmd = cmd & " phnpubfl     char(1)             null,"
        cmd = cmd & " phnupkey     " & str_numeric & "(13,0)         null,"
        ' phnaddrkey and phnlnkphn match the numeric(13,0) width of the identity keys. The space
        ' before the precision is ordinary SQL whitespace, and no foreign key constrains either
        ' column.
        cmd = cmd & " phnaddrkey      " & str_numeric & " (13,0)    null,"
        cmd = cmd & " phnlnkphn       " & str_numeric & " (13,0)    null,"
        cmd = cmd & " phndncflg    char(1)                          null,"
        ' Twenty one-character columns, phnmc1 to phnmc20, mirroring addrmc1 to addrmc20.
        cmd = cmd & " phnmc1                char(1)      null,"
        cmd = cmd & " phnmc2                char(1)      null,"
        cmd = cmd & " phnmc3                char(1)      null,"
        cmd = cmd & " phnmc4                char(1)      null,"
        cmd = cmd & " phnmc5                char(1)      null,"
        cmd = cmd & " phnmc6                char(1)      null,"
        cmd = cmd & " phnmc7                char(1)      null,"
        cmd = cmd & " phnmc8                char(1)      null,"
        cmd = cmd & " phnmc9                char(1)      null,"
        cmd = cmd & " phnmc10               char(1)      null,"
        cmd = cmd & " phnmc11               char(1)      null,"
        cmd = cmd & " phnmc12               char(1)      null,"
        cmd = cmd & " phnmc13               char(1)      null,"
        cmd = cmd & " phnmc14               char(1)      null,"
        cmd = cmd & " phnmc15               char(1)      null,"
        cmd = cmd & " phnmc16               char(1)      null,"
        cmd = cmd & " phnmc17               char(1)      null,"
        cmd = cmd & " phnmc18               char(1)      null,"
        cmd = cmd & " phnmc19               char(1)      null,"
        cmd = cmd & " phnmc20               char(1)      null,"

        ' This block mirrors the spare columns of address_pending: ten more dates, with names
        ' shortened to phndte from 10 upward, followed by ten amounts and ten numbers, each
        ' numbered 3 to 12.
        cmd = cmd & "phndate3    " & str_date & "   null,"
        cmd = cmd & "phndate4    " & str_date & "   null,"
        cmd = cmd & "phndate5    " & str_date & "   null,"
        cmd = cmd & "phndate6    " & str_date & "   null,"
        cmd = cmd & "phndate7    " & str_date & "   null,"
        cmd = cmd & "phndate8    " & str_date & "   null,"
        cmd = cmd & "phndate9    " & str_date & "   null,"
        cmd = cmd & "phndte10    " & str_date & "   null,"
        cmd = cmd & "phndte11    " & str_date & "   null,"
        cmd = cmd & "phndte12    " & str_date & "   null,"
        cmd = cmd & "phnmny3     " & str_money & "   null,"
        cmd = cmd & "phnmny4     " & str_money & "   null,"
        cmd = cmd & "phnmny5     " & str_money & "   null,"
        cmd = cmd & "phnmny6     " & str_money & "   null,"
        cmd = cmd & "phnmny7     " & str_money & "   null,"
        cmd = cmd & "phnmny8     " & str_money & "   null,"
        cmd = cmd & "phnmny9     " & str_money & "   null,"
        cmd = cmd & "phnmny10    " & str_money & "   null,"
        cmd = cmd & "phnmny11    " & str_money & "   null,"
        cmd = cmd & "phnmny12    " & str_money & "   null,"
        cmd = cmd & "phnnum3     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "phnnum4     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "phnnum5     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "phnnum6     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "phnnum7     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "phnnum8     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "phnnum9     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "phnnum10    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "phnnum11    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "phnnum12    " & str_numeric & "(10,0)   null,"

        ' These defaults behave like the addrchk columns: 'N' is filled in only when the column is
        ' left out of an insert.
        cmd = cmd & "phnchk1     char(1) default('N')     null,"
        cmd = cmd & "phnchk2     char(1) default('N')     null,"
        cmd = cmd & "phnchk3     char(1) default('N')     null,"
        cmd = cmd & "phnchk4     char(1) default('N')     null,"
        cmd = cmd & "phnchk5     char(1) default('N')     null,"
        cmd = cmd & "phnchk6     char(1) default('N')     null,"
        cmd = cmd & "phnchk7     char(1) default('N')     null,"
        cmd = cmd & "phnchk8     char(1) default('N')     null,"
        cmd = cmd & "phnchk9     char(1) default('N')     null,"
        cmd = cmd & "phnchk10    char(1) default('N')     null,"
        cmd = cmd & "phntxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "phntxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "phntxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "phntxt4     " & str_varchar & "(255)   null,"
        ' Unlike addrtxt5, this fragment ends with its own comma, because the fragment after it
        ' does not begin with one.
        cmd = cmd & "phntxt5     " & str_varchar & "(255)   null,"

        ' phnadesrc is the last column, and its trailing comma is required because the constraint
        ' follows in the same list.
        cmd = cmd & "phnadesrc" & vbTab & "char(30)    null,"
        cmd = cmd & " constraint pk_phone_pending primary key (phnkey) )"
        ' Gives phone_pending the same table-level clause as address_pending.
        cmd = cmd & str_tablespdata

        ' Same run, error report and close sequence as the address table, so a failed create here
        ' also reaches the close and the grant.
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = -1 Then
            DescribeError(ghdbc, ghstmt)
        End If
        retcode = SQLFreeStmt(ghstmt, 0)

        ' The table name passed here has to match the name in the CREATE TABLE text above, or the
        ' grants go to a different object.
        grant_default_tables("phone_pending")
    End Sub

End Module
