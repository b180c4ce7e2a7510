' Creates two audit tables, audit_phone and audit_membership, by building each create table
' statement in the shared cmd string and sending it through ODBC. Each sub first calls
' checkforcolumn with its key column and table name and stops if that returns True, so calling it
' again issues no second create. Every statement starts with five audit columns (an identity
' primarykey plus change type, row type, date and user), then the data columns, then
' str_tablespdata after the closing parenthesis. Most column types come from the shared
' str_numeric, str_date, str_varchar, str_money and str_identity strings, while fixed-width
' columns use char directly. The handles ghstmt and ghdbc and the variables cmd and retcode are
' declared outside these subs, so the two calls share them and must not interleave.
Partial Module audit_tables

    Sub audit_phone_create()
        ' The key column and the table passed to checkforcolumn. Keep these in step with the
        ' statement below, because the guard and the create refer to the same table only through
        ' these two strings.
        Dim ccc As String = "phnkey"
        Dim ddd As String = "audit_phone"

        ' A True result ends the sub before any SQL is built or sent, so repeat runs do not try to
        ' create audit_phone a second time.
        If checkforcolumn(ccc, ddd) Then Exit Sub

        ' Plain assignment, not concatenation, so whatever an earlier statement left in the shared
        ' cmd is discarded before this one is built.
        cmd = "create table audit_phone ("
        ' *******************************************************************
        ' audit fields
        ' *******************************************************************
        cmd = cmd + " primarykey            " + str_numeric + "(13,0) " + str_identity + "     not null,"
        cmd = cmd + " changetype            char(6)                  null,"
        cmd = cmd + " changerowtype         char(6)                  null,"
        cmd = cmd + " changedate            " + str_date + "         null,"
        cmd = cmd + " changeuser            " + str_varchar + "(30)  null,"
        ' *******************************************************************
        ' table fields
        ' *******************************************************************
        cmd = cmd + " phnkey       " + str_numeric + "(13,0)         null,"
        cmd = cmd + " phnid        char(10)              null,"
        cmd = cmd + " phndoc       char(1)               null,"
        cmd = cmd + " phndate      " + str_date + "      null,"
        cmd = cmd + " phnuserid    " + str_varchar + "(30)       null,"
        cmd = cmd + " phnugroup    char(1)               null,"
        ' Extra spaces before a comma are ignored by SQL, so the uneven padding in these fragments
        ' has no effect on the table.
        cmd = cmd + " phnnumber    char(70)              null    ,"
        cmd = cmd + " phntype      char(6)               null,"
        cmd = cmd + " phnrest      char(6)               null,"
        cmd = cmd + " phntzone     char(3)               null    ,"
        cmd = cmd + " phnsource    char(6)               null,"
        ' (10,0) holds whole numbers up to 9,999,999,999, three digits fewer than the key columns.
        cmd = cmd + " phnpoint     " + str_numeric + "(10,0) null    ,"
        cmd = cmd + " phnfnum      char(2)               null,"

        cmd = cmd + " phncrdate    " + str_date + "      null,"
        ' The widest column in the table: a variable-length text of up to 4000 characters.
        cmd = cmd + " phncomm      " + str_varchar + "(4000)     null,"
        cmd = cmd + " phndate1     " + str_date + "      null,"
        cmd = cmd + " phndate2     " + str_date + "      null,"
        cmd = cmd + " phnmny1      " + str_money + "                 null,"
        cmd = cmd + " phnmny2      " + str_money + "                 null,"
        cmd = cmd + " phnnum1      " + str_numeric + "(10,0)         null,"
        cmd = cmd + " phnnum2      " + str_numeric + "(10,0)         null,"
        cmd = cmd + " phnyesno     char(1)               null,"
        cmd = cmd + " phnlook1     char(6)               null,"
        cmd = cmd + " phnlook2     char(6)               null,"
        cmd = cmd + " phnlook3     char(6)               null,"
        cmd = cmd + " phntext      " + str_varchar + "(255)          null,"
        cmd = cmd + " phnpend      char(1)             null,"
        cmd = cmd + " phnpubfl     char(1)             null,"

        ' These three (13,0) columns have the same width as phnkey, so they can hold values of the
        ' same key range.
        cmd = cmd + " phnupkey     " + str_numeric + "(13,0)         null,"
        cmd = cmd + " phnaddrkey   " + str_numeric + "(13,0)         null,"
        cmd = cmd + " phnlnkphn    " + str_numeric + "(13,0)         null,"
        cmd = cmd + " phndncflg    char(1)           null,"
        cmd = cmd + " phnmc1       char(1)                        null,"
        cmd = cmd + " phnmc2       char(1)                        null,"
        cmd = cmd + " phnmc3                char(1)                        null,"
        cmd = cmd + " phnmc4                char(1)                        null,"
        cmd = cmd + " phnmc5                char(1)                        null,"
        cmd = cmd + " phnmc6                char(1)                        null,"
        cmd = cmd + " phnmc7                char(1)                        null,"
        cmd = cmd + " phnmc8                char(1)                        null,"
        cmd = cmd + " phnmc9                char(1)                        null,"
        cmd = cmd + " phnmc10               char(1)                        null,"
        cmd = cmd + " phnmc11               char(1)                        null,"
        cmd = cmd + " phnmc12               char(1)                        null,"
        cmd = cmd + " phnmc13               char(1)                        null,"
        cmd = cmd + " phnmc14               char(1)                        null,"
        cmd = cmd + " phnmc15               char(1)                        null,"

        cmd = cmd + " phnmc16               char(1)                        null,"
        cmd = cmd + " phnmc17               char(1)                        null,"
        cmd = cmd + " phnmc18               char(1)                        null,"
        cmd = cmd + " phnmc19               char(1)                        null,"
        cmd = cmd + " phnmc20               char(1)                        null,"

        ' From here on the fragments drop the leading space. Separation still works because the
        ' previous fragment ends in a comma, which gives text such as "null,phndate3".
        cmd = cmd + "phndate3    " + str_date + "   null,"
        cmd = cmd + "phndate4    " + str_date + "   null,"
        cmd = cmd + "phndate5    " + str_date + "   null,"
        cmd = cmd + "phndate6    " + str_date + "   null,"
        cmd = cmd + "phndate7    " + str_date + "   null,"
        cmd = cmd + "phndate8    " + str_date + "   null,"
        cmd = cmd + "phndate9    " + str_date + "   null,"
        cmd = cmd + "phndte10    " + str_date + "   null,"
        cmd = cmd + "phndte11    " + str_date + "   null,"
        cmd = cmd + "phndte12    " + str_date + "   null,"

        cmd = cmd + "phnmny3     " + str_money + "   null,"
        cmd = cmd + "phnmny4     " + str_money + "   null,"
        cmd = cmd + "phnmny5     " + str_money + "   null,"
        cmd = cmd + "phnmny6     " + str_money + "   null,"
        cmd = cmd + "phnmny7     " + str_money + "   null,"
        cmd = cmd + "phnmny8     " + str_money + "   null,"
        cmd = cmd + "phnmny9     " + str_money + "   null,"
        cmd = cmd + "phnmny10    " + str_money + "   null,"
        cmd = cmd + "phnmny11    " + str_money + "   null,"
        cmd = cmd + "phnmny12    " + str_money + "   null,"

        cmd = cmd + "phnnum3     " + str_numeric + "(10,0)   null,"
        cmd = cmd + "phnnum4     " + str_numeric + "(10,0)   null,"
        cmd = cmd + "phnnum5     " + str_numeric + "(10,0)   null,"
        cmd = cmd + "phnnum6     " + str_numeric + "(10,0)   null,"
        cmd = cmd + "phnnum7     " + str_numeric + "(10,0)   null,"
        cmd = cmd + "phnnum8     " + str_numeric + "(10,0)   null,"
        cmd = cmd + "phnnum9     " + str_numeric + "(10,0)   null,"
        cmd = cmd + "phnnum10    " + str_numeric + "(10,0)   null,"
        cmd = cmd + "phnnum11    " + str_numeric + "(10,0)   null,"
        cmd = cmd + "phnnum12    " + str_numeric + "(10,0)   null,"

        cmd = cmd + "phnchk1     char(1)                   null,"
        cmd = cmd + "phnchk2     char(1)                   null,"
        cmd = cmd + "phnchk3     char(1)                   null,"
        cmd = cmd + "phnchk4     char(1)                   null,"
        cmd = cmd + "phnchk5     char(1)                   null,"
        cmd = cmd + "phnchk6     char(1)                   null,"
        cmd = cmd + "phnchk7     char(1)                   null,"
        cmd = cmd + "phnchk8     char(1)                   null,"
        cmd = cmd + "phnchk9     char(1)                   null,"
        cmd = cmd + "phnchk10    char(1)                   null,"

        cmd = cmd + "phntxt1     " + str_varchar + "(255)   null,"
        cmd = cmd + "phntxt2     " + str_varchar + "(255)   null,"
        cmd = cmd + "phntxt3     " + str_varchar + "(255)   null,"
        cmd = cmd + "phntxt4     " + str_varchar + "(255)   null,"
        cmd = cmd + "phntxt5     " + str_varchar + "(255)   null,"
        ' The last column has no trailing comma and closes the column list. The gap after
        ' phnadesrc is a tab, which SQL treats like a space. To add a column here, this fragment
        ' must gain a comma and the ")" must move to the new last fragment.
        cmd = cmd + "phnadesrc	char(30)    null   )"
        ' Appended after the closing parenthesis, so it must hold a table-level clause or nothing,
        ' never a column definition.
        cmd = cmd + str_tablespdata

        ' Sends the finished text in one ODBC call on the shared statement handle. Len(cmd) passes
        ' its length in characters.
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))

        ' On SQL_ERROR, DescribeError receives both the connection handle and the statement handle
        ' to report the failure, and the sub returns before SQLFreeStmt. Other codes, such as
        ' SQL_SUCCESS_WITH_INFO, fall through and are handled like success.
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
            Exit Sub
        End If
        ' Option 0 is ODBC's SQL_CLOSE. It closes any open cursor and drops pending results but
        ' keeps ghstmt allocated, so the next statement can reuse the handle.
        retcode = SQLFreeStmt(ghstmt, 0)
        ' Same effect as Exit Sub. It is the normal end after a successful create.
        Return
    End Sub

    Sub audit_membership_create()
        ' *******************************************************************
        ' if table is already here, do not run
        ' *******************************************************************
        Dim ccc As String = "membkey"
        ' The guard pair for this table: key column membkey in audit_membership.
        Dim ddd As String = "audit_membership"

        ' Same guard as in audit_phone. A True result skips both building and executing the
        ' statement.
        If checkforcolumn(ccc, ddd) Then Exit Sub

        ' Again a fresh assignment, so text left over from audit_phone_create in the shared cmd
        ' cannot leak into this statement.
        cmd = "create table audit_membership ("
        ' *******************************************************************
        ' audit fields
        ' *******************************************************************
        cmd = cmd + " primarykey            " + str_numeric + "(13,0) " + str_identity + "     not null,"
        cmd = cmd + " changetype            char(6)                  null,"
        cmd = cmd + " changerowtype         char(6)                  null,"
        cmd = cmd + " changedate            " + str_date + "         null,"
        cmd = cmd + " changeuser            " + str_varchar + "(30)  null,"
        ' *******************************************************************
        ' table fields
        ' *******************************************************************

        cmd = cmd + "membkey      " + str_numeric + "(13,0)          null,"
        cmd = cmd + "membid       char(10)          null    ,"
        cmd = cmd + "membdoc      char(1)           null    ,"
        cmd = cmd + "membdate     " + str_date + "          null    ,"
        cmd = cmd + "membuserid   " + str_varchar + "(30)   null,"
        cmd = cmd + "membugroup   char(1)           null    ,"
        cmd = cmd + "membtype     char(6)           null,"
        cmd = cmd + "membjoindt   " + str_date + "          null    ,"
        cmd = cmd + "membrnewdt   " + str_date + "          null    ,"
        cmd = cmd + "membstatus   char(6)           null,"
        cmd = cmd + "membgiveid   char(10)          null    ,"
        cmd = cmd + "membtitle    " + str_varchar + "(30)       null    ,"
        cmd = cmd + "memblast     " + str_varchar + "(55)       null    ,"
        cmd = cmd + "membfirst    " + str_varchar + "(30)       null    ,"
        cmd = cmd + "membmiddle   " + str_varchar + "(30)       null    ,"
        cmd = cmd + "membsuffix   " + str_varchar + "(30)       null    ,"
        cmd = cmd + "membntype    char(6)           null    ,"
        cmd = cmd + "membsortnm   " + str_varchar + "(30)       null    ,"
        cmd = cmd + "membnotice   char(1)           null,"
        cmd = cmd + "membactive   char(1)           null,"
        cmd = cmd + "membsource   char(6)           null,"
        cmd = cmd + "membsubflg   char(1)           null,"
        cmd = cmd + "membbenflg   char(1)           null,"
        ' (10,0) holds whole numbers up to 9,999,999,999.
        cmd = cmd + "membpoint    " + str_numeric + "(10,0)     null    ,"
        cmd = cmd + "membcrdate   " + str_date + "          null    ,"
        cmd = cmd + "membfnum     char(2)           null    ,"

        cmd = cmd + "membcomm     " + str_varchar + "(4000)     null,"
        cmd = cmd + "membstruct   char(6)           null,"
        cmd = cmd + "membclass    char(6)           null,"
        ' (6,0) holds whole numbers up to 999,999, the same width as membcrdnum below.
        cmd = cmd + "memblevel    " + str_numeric + "(6,0)      null    ,"
        cmd = cmd + "membinitdt   " + str_date + "          null    ,"
        cmd = cmd + "membtypddt   " + str_date + "          null    ,"
        cmd = cmd + "membrcntdt   " + str_date + "          null    ,"
        cmd = cmd + "membexprdt   " + str_date + "          null    ,"
        ' Uses the shared money type, as all the membmny columns do, so its precision depends on
        ' str_money and not on a literal here.
        cmd = cmd + "membamount   " + str_money + "             null,"
        cmd = cmd + "membcrdnum   " + str_numeric + "(6,0)      null    ,"
        cmd = cmd + "membcrdnam   char(1)             null,"
        cmd = cmd + "membgiveby   char(1)             null,"
        cmd = cmd + "membgiftfl   char(1)             null,"
        ' Spaces after the comma, here and in the next few fragments, are ignored by SQL and
        ' change nothing in the table.
        cmd = cmd + "membduesfl   char(1)             null, "
        ' memblnkkey and membmemkey use (13,0), the same width as membkey.
        cmd = cmd + "memblnkkey   " + str_numeric + "(13,0)       null,  "
        cmd = cmd + "memblnkfil   char(2)             null, "
        cmd = cmd + "membsol      char(6)             null, "
        cmd = cmd + "membsolnm    " + str_varchar + "(65)         null, "
        cmd = cmd + "membmemkey   " + str_numeric + "(13,0)       null,  "
        cmd = cmd + "membcrugrp   char(1)             null,    "

        cmd = cmd + " membpend         char(1)            null,"
        cmd = cmd + " membpubfl        char(1)        null,"

        ' Each numbered group below repeats one type for every slot, for example membdate1 through
        ' membdte12 all use str_date. A new slot in a group should keep that group's type.
        cmd = cmd + " membdate1        " + str_date + "   null,"
        cmd = cmd + " membdate2        " + str_date + "   null,"
        cmd = cmd + " membmny1         " + str_money + "  null,"
        cmd = cmd + " membmny2         " + str_money + "  null,"
        cmd = cmd + " membnum1         " + str_numeric + "(10,0)  null,"
        cmd = cmd + " membnum2         " + str_numeric + "(10,0)  null,"
        cmd = cmd + " membyesno        char(1)            null,"
        cmd = cmd + " memblook1        char(6)            null,"
        cmd = cmd + " memblook2        char(6)            null,"
        cmd = cmd + " memblook3        char(6)            null,"
        cmd = cmd + " membtext         " + str_varchar + "(255)       null,"

        cmd = cmd + " membexpdt2   " + str_date + "          null,"
        cmd = cmd + " membactiv2   char(1)                   null,"
        cmd = cmd + "membdate3    " + str_date + "   null,"
        cmd = cmd + "membdate4    " + str_date + "   null,"
        cmd = cmd + "membdate5    " + str_date + "   null,"
        cmd = cmd + "membdate6    " + str_date + "   null,"
        cmd = cmd + "membdate7    " + str_date + "   null,"
        cmd = cmd + "membdate8    " + str_date + "   null,"
        cmd = cmd + "membdate9    " + str_date + "   null,"
        cmd = cmd + "membdte10    " + str_date + "   null,"
        cmd = cmd + "membdte11    " + str_date + "   null,"
        cmd = cmd + "membdte12    " + str_date + "   null,"

        cmd = cmd + "membmny3     " + str_money + "   null,"
        cmd = cmd + "membmny4     " + str_money + "   null,"
        cmd = cmd + "membmny5     " + str_money + "   null,"
        cmd = cmd + "membmny6     " + str_money + "   null,"
        cmd = cmd + "membmny7     " + str_money + "   null,"
        cmd = cmd + "membmny8     " + str_money + "   null,"
        cmd = cmd + "membmny9     " + str_money + "   null,"
        cmd = cmd + "membmny10    " + str_money + "   null,"
        cmd = cmd + "membmny11    " + str_money + "   null,"
        cmd = cmd + "membmny12    " + str_money + "   null,"

        cmd = cmd + "membnum3     " + str_numeric + "(10,0)   null,"
        cmd = cmd + "membnum4     " + str_numeric + "(10,0)   null,"
        cmd = cmd + "membnum5     " + str_numeric + "(10,0)   null,"
        cmd = cmd + "membnum6     " + str_numeric + "(10,0)   null,"
        cmd = cmd + "membnum7     " + str_numeric + "(10,0)   null,"
        cmd = cmd + "membnum8     " + str_numeric + "(10,0)   null,"
        cmd = cmd + "membnum9     " + str_numeric + "(10,0)   null,"
        cmd = cmd + "membnum10    " + str_numeric + "(10,0)   null,"
        cmd = cmd + "membnum11    " + str_numeric + "(10,0)   null,"
        cmd = cmd + "membnum12    " + str_numeric + "(10,0)   null,"

        cmd = cmd + "membchk1     char(1)                   null,"
        cmd = cmd + "membchk2     char(1)                   null,"
        cmd = cmd + "membchk3     char(1)                   null,"
        cmd = cmd + "membchk4     char(1)                   null,"
        cmd = cmd + "membchk5     char(1)                   null,"
        cmd = cmd + "membchk6     char(1)                   null,"
        cmd = cmd + "membchk7     char(1)                   null,"
        cmd = cmd + "membchk8     char(1)                   null,"
        cmd = cmd + "membchk9     char(1)                   null,"
        cmd = cmd + "membchk10    char(1)                   null,"

        cmd = cmd + "membtxt1     " + str_varchar + "(255)   null,"
        cmd = cmd + "membtxt2     " + str_varchar + "(255)   null,"
        cmd = cmd + "membtxt3     " + str_varchar + "(255)   null,"
        cmd = cmd + "membtxt4     " + str_varchar + "(255)   null,"
        ' membtxt5 has no trailing comma. The separator moves to the start of the next fragment,
        ' which gives "null,memblook4". A column inserted between these two needs its own comma on
        ' one side.
        cmd = cmd + "membtxt5     " + str_varchar + "(255)   null"
        cmd = cmd + ",memblook4    char(6)                   null,"
        cmd = cmd + "memblook5    char(6)                    null,"
        ' Closes the column list. It is the only fragment that ends in ")", so any new column goes
        ' before it, and the comma and parenthesis must be adjusted.
        cmd = cmd + "memblook6    char(6)                    null  )"

        ' As in audit_phone, this is appended after the closing parenthesis and must be a
        ' table-level clause or nothing.
        cmd = cmd + str_tablespdata

        ' Executes the whole statement in one ODBC call on the shared handle ghstmt.
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' On error the failure is reported and the sub returns before the statement is closed.
        ' Every other return code counts as success.
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
            Exit Sub
        End If
        ' SQL_CLOSE (option 0) keeps the handle allocated, so later code can reuse ghstmt for its
        ' next statement.
        retcode = SQLFreeStmt(ghstmt, 0)
        Return
    End Sub

End Module
