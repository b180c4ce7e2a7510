' Builds and runs the SQL statements that create two tables, audit_membership and audit_custombio,
' each by appending one column definition after another to the shared cmd string. Type text for
' dates, money, variable-length strings, numerics and the identity clause comes from the
' module-level variables str_date, str_money, str_varchar, str_numeric and str_identity, and
' str_tablespdata is appended after the closing parenthesis. Each finished statement goes through
' ODBC SQLExecDirect on ghstmt, and the result code in retcode decides whether the handles go to
' DescribeError or the statement is closed with SQLFreeStmt. cmd, retcode, ghstmt and ghdbc are
' not declared in this part of the module, so ghstmt must already be allocated before either
' routine is called.
Option Strict Off
Option Explicit On
Partial Module audit_tables

    ''' <summary>
    ''' Every column after primarykey is nullable, so audit rows can be inserted with any subset of
    ''' the membership columns filled in.
    ''' </summary>
    Public Sub audit_membership_create()

        ' Assigning rather than appending here discards whatever statement text a previous caller
        ' left in the shared cmd.
        cmd = "create table audit_membership ("
        ' primarykey is the only column declared not null in either table. The str_identity text
        ' sits between the type and the not null, so whatever clause it holds applies to this
        ' column alone. (13,0) allows at most 13 whole digits, i.e. up to 9,999,999,999,999.
        cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
        ' The five change columns from here through changeuser are repeated unchanged at the top
        ' of audit_custombio, so both tables share the same header layout.
        cmd = cmd & " changetype            char(6)                  null,"
        cmd = cmd & " changerowtype         char(6)                  null,"
        cmd = cmd & " changedate            " & str_date & "         null,"
        cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"


        ' No leading space is needed because the previous fragment ends in a comma: "null," &
        ' "membkey ..." becomes "null,membkey ...", which SQL still reads as two separate tokens.
        ' The padding spaces inside each fragment only align the source and do not affect the
        ' statement.
        cmd = cmd & "membkey      " & str_numeric & "(13,0)          null,"
        cmd = cmd & "membid       char(10)          null    ,"
        cmd = cmd & "membdoc      char(1)           null    ,"
        cmd = cmd & "membdate     " & str_date & "          null    ,"
        cmd = cmd & "membuserid   " & str_varchar & "(30)   null,"
        cmd = cmd & "membugroup   char(1)           null    ,"
        cmd = cmd & "membtype     char(6)           null,"
        cmd = cmd & "membjoindt   " & str_date & "          null    ,"
        cmd = cmd & "membrnewdt   " & str_date & "          null    ,"
        cmd = cmd & "membstatus   char(6)           null,"
        cmd = cmd & "membgiveid   char(10)          null    ,"
        cmd = cmd & "membtitle    " & str_varchar & "(30)       null    ,"
        cmd = cmd & "memblast     " & str_varchar & "(55)       null    ,"
        cmd = cmd & "membfirst    " & str_varchar & "(30)       null    ,"
        cmd = cmd & "membmiddle   " & str_varchar & "(30)       null    ,"
        cmd = cmd & "membsuffix   " & str_varchar & "(30)       null    ,"
        cmd = cmd & "membntype    char(6)           null    ,"
        cmd = cmd & "membsortnm   " & str_varchar & "(30)       null    ,"
        cmd = cmd & "membnotice   char(1)           null,"
        cmd = cmd & "membactive   char(1)           null,"
        cmd = cmd & "membsource   char(6)           null,"
        cmd = cmd & "membsubflg   char(1)           null,"
        cmd = cmd & "membbenflg   char(1)           null,"
        ' numeric(10,0) holds whole numbers up to 9,999,999,999; the same width is used for every
        ' membnum column below.
        cmd = cmd & "membpoint    " & str_numeric & "(10,0)     null    ,"
        cmd = cmd & "membcrdate   " & str_date & "          null    ,"
        cmd = cmd & "membfnum     char(2)           null    ,"
        ' membcomm is the widest column in the table at 4000 characters, matching cbiocomm in the
        ' second table.
        cmd = cmd & "membcomm     " & str_varchar & "(4000)     null,"
        cmd = cmd & "membstruct   char(6)           null,"
        cmd = cmd & "membclass    char(6)           null,"
        cmd = cmd & "memblevel    " & str_numeric & "(6,0)      null    ,"
        cmd = cmd & "membinitdt   " & str_date & "          null    ,"
        cmd = cmd & "membtypddt   " & str_date & "          null    ,"
        cmd = cmd & "membrcntdt   " & str_date & "          null    ,"
        cmd = cmd & "membexprdt   " & str_date & "          null    ,"
        cmd = cmd & "membamount   " & str_money & "             null,"
        cmd = cmd & "membcrdnum   " & str_numeric & "(6,0)      null    ,"
        cmd = cmd & "membcrdnam   char(1)             null,"
        cmd = cmd & "membgiveby   char(1)             null,"
        cmd = cmd & "membgiftfl   char(1)             null,"
        cmd = cmd & "membduesfl   char(1)             null, "
        cmd = cmd & "memblnkkey   " & str_numeric & "(13,0)       null,  "
        cmd = cmd & "memblnkfil   char(2)             null, "
        cmd = cmd & "membsol      char(6)             null, "
        cmd = cmd & "membsolnm    " & str_varchar & "(65)         null, "
        ' membmemkey uses the same (13,0) width as membkey and primarykey, so any 13-digit key
        ' value can be stored here without overflow.
        cmd = cmd & "membmemkey   " & str_numeric & "(13,0)       null,  "		'V8.33.00 TTP# 11401
        cmd = cmd & "membcrugrp   char(1)             null,    "		'V8.35.00
        cmd = cmd & " membpend         char(1)            null,"
        cmd = cmd & " membpubfl        char(1)        null,"

        cmd = cmd & " membdate1        " & str_date & "   null,"
        cmd = cmd & " membdate2        " & str_date & "   null,"

        cmd = cmd & " membmny1         " & str_money & "  null,"
        cmd = cmd & " membmny2         " & str_money & "  null,"

        cmd = cmd & " membnum1         " & str_numeric & "(10,0)  null,"
        cmd = cmd & " membnum2         " & str_numeric & "(10,0)  null,"

        cmd = cmd & " membyesno        char(1)            null,"

        cmd = cmd & " memblook1        char(6)            null,"
        cmd = cmd & " memblook2        char(6)            null,"
        cmd = cmd & " memblook3        char(6)            null,"

        cmd = cmd & " membtext         " & str_varchar & "(255)       null,"
        cmd = cmd & " membexpdt2   " & str_date & "          null,"
        cmd = cmd & " membactiv2   char(1)                   null,"

        cmd = cmd & "membdate3    " & str_date & "   null,"
        cmd = cmd & "membdate4    " & str_date & "   null,"
        cmd = cmd & "membdate5    " & str_date & "   null,"
        cmd = cmd & "membdate6    " & str_date & "   null,"
        cmd = cmd & "membdate7    " & str_date & "   null,"
        cmd = cmd & "membdate8    " & str_date & "   null,"
        cmd = cmd & "membdate9    " & str_date & "   null,"
        ' From the tenth date onward the names switch to membdte10 through membdte12, and
        ' membmny/membnum continue as membmny10 and membnum10. Any code that reads these columns
        ' must use the exact spellings shown here.
        cmd = cmd & "membdte10    " & str_date & "   null,"
        cmd = cmd & "membdte11    " & str_date & "   null,"
        cmd = cmd & "membdte12    " & str_date & "   null,"

        cmd = cmd & "membmny3     " & str_money & "   null,"
        cmd = cmd & "membmny4     " & str_money & "   null,"
        cmd = cmd & "membmny5     " & str_money & "   null,"
        cmd = cmd & "membmny6     " & str_money & "   null,"
        cmd = cmd & "membmny7     " & str_money & "   null,"
        cmd = cmd & "membmny8     " & str_money & "   null,"
        cmd = cmd & "membmny9     " & str_money & "   null,"
        cmd = cmd & "membmny10    " & str_money & "   null,"
        cmd = cmd & "membmny11    " & str_money & "   null,"
        cmd = cmd & "membmny12    " & str_money & "   null,"

        cmd = cmd & "membnum3     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "membnum4     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "membnum5     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "membnum6     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "membnum7     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "membnum8     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "membnum9     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "membnum10    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "membnum11    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "membnum12    " & str_numeric & "(10,0)   null,"

        cmd = cmd & "membchk1     char(1)                   null,"
        cmd = cmd & "membchk2     char(1)                   null,"
        cmd = cmd & "membchk3     char(1)                   null,"
        cmd = cmd & "membchk4     char(1)                   null,"
        cmd = cmd & "membchk5     char(1)                   null,"
        cmd = cmd & "membchk6     char(1)                   null,"
        cmd = cmd & "membchk7     char(1)                   null,"
        cmd = cmd & "membchk8     char(1)                   null,"
        cmd = cmd & "membchk9     char(1)                   null,"
        cmd = cmd & "membchk10    char(1)                   null,"

        cmd = cmd & "membtxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "membtxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "membtxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "membtxt4     " & str_varchar & "(255)   null,"
        ' This fragment has no trailing comma because the next one begins with the comma. When
        ' columns are inserted or moved here, exactly one comma must remain between each pair of
        ' definitions.
        cmd = cmd & "membtxt5     " & str_varchar & "(255)   null"

        cmd = cmd & ",memblook4    char(6)                   null,"
        cmd = cmd & "memblook5    char(6)                    null,"

        ' The last column closes the column list with ")". A trailing comma before it would make
        ' the create statement fail.
        cmd = cmd & "memblook6    char(6)                    null  )"

        cmd = cmd & str_tablespdata
        ' Len(cmd) passes the exact character count of the statement, so the driver does not need
        ' a terminator to find its end.
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' -1 is the ODBC SQL_ERROR code. Every other result, including success with information,
        ' takes the Else branch.
        If retcode = -1 Then
            ' On this path SQLFreeStmt is not called, so ghstmt is left as the failed execute left
            ' it, and DescribeError receives both the connection and the statement handle.
            Call DescribeError(ghdbc, ghstmt)
        Else
            ' Option 0 is SQL_CLOSE: it closes any open cursor and discards pending results but
            ' keeps ghstmt allocated for the next statement built in cmd.
            retcode = SQLFreeStmt(ghstmt, 0)
        End If
    End Sub
    ''' <summary>
    ''' Follows the same steps as audit_membership_create against the same shared cmd, retcode and
    ''' ghstmt, so the two routines must not run at the same time on one statement handle.
    ''' </summary>
    Public Sub audit_custombio_create()
        cmd = "create table audit_custombio ("
        ' As in audit_membership, primarykey is the only not-null column and the only one that
        ' receives the str_identity text.
        cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
        cmd = cmd & " changetype            char(6)                  null,"
        cmd = cmd & " changerowtype         char(6)                  null,"
        cmd = cmd & " changedate            " & str_date & "         null,"
        cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"

        ' cbiokey has the same (13,0) width as the key columns in audit_membership.
        cmd = cmd & " cbiokey       " & str_numeric & "(13,0)        null,"
        cmd = cmd & " cbioid        char(10)                null,"
        cmd = cmd & " cbiodoc       char(1)                 null    ,"
        cmd = cmd & " cbiodate      " & str_date & "        null    ,"
        cmd = cmd & " cbiouserid    " & str_varchar & "(30) null,"
        cmd = cmd & " cbiougroup    char(1)                 null    ,"
        cmd = cmd & " cbiomoney1    " & str_money & "       null,"
        cmd = cmd & " cbiomoney2    " & str_money & "       null,"
        cmd = cmd & " cbiomoney3    " & str_money & "       null,"
        cmd = cmd & " cbiodate1     " & str_date & "        null    ,"
        cmd = cmd & " cbiodate2     " & str_date & "        null    ,"
        cmd = cmd & " cbiodate3     " & str_date & "        null    ,"
        cmd = cmd & " cbionum1      " & str_numeric & "(10,0) null,"
        cmd = cmd & " cbionum2      " & str_numeric & "(10,0) null,"
        cmd = cmd & " cbionum3      " & str_numeric & "(10,0) null,"
        cmd = cmd & " cbioflag1     char(1)                   null,"
        cmd = cmd & " cbioflag2     char(1)                   null,"
        cmd = cmd & " cbioflag3     char(1)                  null,"
        cmd = cmd & " cbiolook1     char(6)                  null,"
        cmd = cmd & " cbiolook2     char(6)                  null,"
        cmd = cmd & " cbiolook3     char(6)                  null,"
        cmd = cmd & " cbiolook4     char(6)                  null,"
        cmd = cmd & " cbiotext1     " & str_varchar & "(255)  null    ,"
        cmd = cmd & " cbiotext2     " & str_varchar & "(255)  null    ,"
        cmd = cmd & " cbiosource    char(6)                   null,"
        cmd = cmd & " cbiofnum      char(2)                   null    ,"
        cmd = cmd & " cbiocrdate    " & str_date & "          null    ,"
        cmd = cmd & " cbiocomm      " & str_varchar & "(4000) null,  "

        cmd = cmd & " cbiotext3     " & str_varchar & "(255)  null    ,"
        cmd = cmd & " cbiopend         char(1)         null,"		'V7.1.02
        cmd = cmd & " cbiopubfl        char(1)         null,"		'V7.1.02
        ' The space before (13,0) is allowed by SQL between a type name and its precision, so this
        ' column gets the same 13-digit width as cbiokey.
        cmd = cmd & " cbioupkey        " & str_numeric & " (13,0) null,"
        'V8.35.00 chg
        cmd = cmd & "cbiodate4    " & str_date & "   null,"
        cmd = cmd & "cbiodate5    " & str_date & "   null,"
        cmd = cmd & "cbiodate6    " & str_date & "   null,"
        cmd = cmd & "cbiodate7    " & str_date & "   null,"
        cmd = cmd & "cbiodate8    " & str_date & "   null,"
        cmd = cmd & "cbiodate9    " & str_date & "   null,"
        ' Dates 10 through 13 are named cbiodte10 through cbiodte13, while money and number
        ' columns keep their full prefixes as cbiomny10 and cbionum10.
        cmd = cmd & "cbiodte10    " & str_date & "   null,"
        cmd = cmd & "cbiodte11    " & str_date & "   null,"
        cmd = cmd & "cbiodte12    " & str_date & "   null,"
        cmd = cmd & "cbiodte13    " & str_date & "   null,"

        cmd = cmd & "cbiomny3     " & str_money & "   null,"
        cmd = cmd & "cbiomny4     " & str_money & "   null,"
        cmd = cmd & "cbiomny5     " & str_money & "   null,"
        cmd = cmd & "cbiomny6     " & str_money & "   null,"
        cmd = cmd & "cbiomny7     " & str_money & "   null,"
        cmd = cmd & "cbiomny8     " & str_money & "   null,"
        cmd = cmd & "cbiomny9     " & str_money & "   null,"
        cmd = cmd & "cbiomny10    " & str_money & "   null,"
        cmd = cmd & "cbiomny11    " & str_money & "   null,"
        cmd = cmd & "cbiomny12    " & str_money & "   null,"

        cmd = cmd & "cbionum4     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cbionum5     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cbionum6     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cbionum7     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cbionum8     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cbionum9     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cbionum10    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cbionum11    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cbionum12    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cbionum13    " & str_numeric & "(10,0)   null,"

        cmd = cmd & "cbiochk1     char(1)                   null,"
        cmd = cmd & "cbiochk2     char(1)                   null,"
        cmd = cmd & "cbiochk3     char(1)                   null,"
        cmd = cmd & "cbiochk4     char(1)                   null,"
        cmd = cmd & "cbiochk5     char(1)                   null,"
        cmd = cmd & "cbiochk6     char(1)                   null,"
        cmd = cmd & "cbiochk7     char(1)                   null,"
        cmd = cmd & "cbiochk8     char(1)                   null,"
        cmd = cmd & "cbiochk9     char(1)                   null,"
        cmd = cmd & "cbiochk10    char(1)                   null,"

        cmd = cmd & "cbiotxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "cbiotxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "cbiotxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "cbiotxt4     " & str_varchar & "(255)   null,"
        ' As in the membership table, the comma for this column sits at the start of the next
        ' fragment, so the list still has exactly one separator between definitions.
        cmd = cmd & "cbiotxt5     " & str_varchar & "(255)   null"
        cmd = cmd & ",cbiolook5    char(6)                   null,"
        cmd = cmd & "cbiolook6    char(6)                    null,"
        cmd = cmd & "cbiolook7    char(6)                    null,"
        ' vbTab separates the column name from its type. SQL treats the tab as ordinary
        ' whitespace, and the ")" closes the column list before str_tablespdata is appended.
        cmd = cmd & "cbioadesrc" & vbTab & "char(30)    null  )"
        'V8.35.00 End chg
        cmd = cmd & str_tablespdata
        ' The statement is sent with its exact length, the same way as in audit_membership_create.
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' Only SQL_ERROR (-1) is routed to DescribeError; any other code, including warnings,
        ' leads to SQLFreeStmt.
        If retcode = -1 Then
            Call DescribeError(ghdbc, ghstmt)
        Else
            ' Closing with option 0 frees ghstmt for the next statement while keeping the handle
            ' itself allocated.
            retcode = SQLFreeStmt(ghstmt, 0)
        End If

    End Sub

End Module
