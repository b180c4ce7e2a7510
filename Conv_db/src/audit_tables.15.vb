' Creates two audit tables, audit_registration and audit_customprospect, on the connected ODBC
' database when they are not already there. Each subroutine first asks checkforcolumn whether the
' table's key column exists. Only if it does not, the subroutine builds one CREATE TABLE statement
' in the shared cmd string from fragments that splice in database-specific type names such as
' str_numeric, str_date and str_money. The finished statement runs through SQLExecDirect on the
' shared statement handle ghstmt. An error is reported through DescribeError, while success closes
' the statement so the handle is ready for the next command.
Option Strict On
Option Explicit On

Partial Module audit_tables

    ''' <summary>
    ''' Lays out the audit copy of the reg-prefixed fields. An identity primarykey and four change
    ''' columns (changetype, changerowtype, changedate, changeuser) come first, then the reg
    ''' columns, all nullable. Calling it again once the table has regkey does nothing.
    ''' </summary>
    Public Sub audit_registration_create()
        ' The test looks for the regkey column, not for the table itself. An existing
        ' audit_registration that already has regkey is left untouched, and columns added to this
        ' statement later only reach databases where the table is created fresh.
        If Not checkforcolumn("regkey", "audit_registration") Then
            ' Each following fragment ends with a comma that separates it from the next column
            ' definition. When inserting a column, keep a trailing comma on every definition
            ' except the last one before the closing parenthesis.
            cmd = "create table audit_registration ("
            ' numeric(13,0) holds whole numbers of up to 13 digits, at most 9,999,999,999,999.
            ' str_identity is spliced in so the database fills primarykey itself, which is why
            ' this is the only not null column.
            cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
            cmd = cmd & " changetype            char(6)                  null,"
            cmd = cmd & " changerowtype         char(6)                  null,"
            cmd = cmd & " changedate            " & str_date & "         null,"
            cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
            ' regkey is the column checkforcolumn probes above. Renaming or removing it here would
            ' make the create run again on every call, and once the table exists that attempt
            ' fails and goes through DescribeError.
            cmd = cmd & " regkey               " & str_numeric & "(13,0) null,"
            cmd = cmd & " regdoc               char(1)                    null,"
            cmd = cmd & " regdate              " & str_date & "           null,"
            cmd = cmd & " reguserid            " & str_varchar & "(30)    null,"
            cmd = cmd & " regugroup            char(1)                    null,"
            cmd = cmd & " regevncode           char(10)                   null,"
            cmd = cmd & " regevent             " & str_varchar & "(110)   null,"
            cmd = cmd & " regstatus            char(6)                    null,"
            cmd = cmd & " regcost              " & str_money & "          null,"
            cmd = cmd & " regpaid              " & str_money & "          null,"
            cmd = cmd & " regbalance           " & str_money & "          null,"
            cmd = cmd & " regregid             char(10)                   null,"
            ' The name fields use fixed-width char, so stored values are padded with spaces to the
            ' declared length; a 5-letter surname in reglast is kept as 55 characters.
            cmd = cmd & " regtitle             char(30)              null    ,"
            cmd = cmd & " reglast              char(55)              null    ,"
            cmd = cmd & " regfirst             char(30)              null    ,"
            cmd = cmd & " regmiddle            char(30)              null    ,"
            cmd = cmd & " regsuffix            char(30)              null    ,"
            cmd = cmd & " regntype             char(6)               null    ,"
            cmd = cmd & " regsortnam           char(30)              null    ,"
            ' regtickets and the numbered regnum columns use numeric(10,0), which holds whole
            ' numbers up to 9,999,999,999.
            cmd = cmd & " regtickets           " & str_numeric & "(10,0)  null,"
            cmd = cmd & " regrsvp              char(6)                    null,"
            cmd = cmd & " regincmflg           char(1)                    null,"
            cmd = cmd & " regguestfl           char(1)                    null,"
            cmd = cmd & " regsolflg            char(1)                    null,"
            cmd = cmd & " reggiftfl            char(1)                    null,"
            cmd = cmd & " reglnkfil            char(2)                    null,"
            cmd = cmd & " reglnkkey            " & str_numeric & "(13,0)  null,"
            cmd = cmd & " regfnum              char(2)                    null,"
            cmd = cmd & " regcrdate            " & str_date & "                   null,"
            ' The varchar(4000) comment column is the widest text field in this table, so text
            ' longer than 4000 characters cannot be stored in it.
            cmd = cmd & " regcomm              " & str_varchar & "(4000)              null ,"
            cmd = cmd & " regothrfl            char(1)            null,"
            cmd = cmd & " regcorrfl            char(1)            null,"
            cmd = cmd & " regesolkey           " & str_numeric & "(13,0)      null,"
            cmd = cmd & " regpledge            " & str_money & "              null,"
            cmd = cmd & " regrcvddat           " & str_date & "           null,"
            cmd = cmd & " regesolid            char(10)           null,"
            cmd = cmd & " regsource            char(6)            null,"
            cmd = cmd & " regdate1             " & str_date & "              null,"
            cmd = cmd & " regdate2             " & str_date & "              null,"
            cmd = cmd & " regmny1              " & str_money & "                 null,"
            cmd = cmd & " regmny2              " & str_money & "                 null,"
            cmd = cmd & " regnum1              " & str_numeric & "(10,0)         null,"
            cmd = cmd & " regnum2              " & str_numeric & "(10,0)         null,"
            cmd = cmd & " regyesno             char(1)               null,"
            cmd = cmd & " reglook1             char(6)               null,"
            cmd = cmd & " reglook2             char(6)               null,"
            cmd = cmd & " reglook3             char(6)               null,"
            cmd = cmd & " regtext              " & str_varchar & "(255)          null,"
            cmd = cmd & " regpend         char(1)                    null,"
            ' The space between str_numeric and (13,0) is harmless, because SQL allows whitespace
            ' before a type's precision.
            cmd = cmd & " regupkey        " & str_numeric & " (13,0) null,"
            ' From here the fragments start without a leading space. The comma that ends the
            ' previous fragment still keeps the column names from running together.
            cmd = cmd & "regdate3    " & str_date & "   null,"
            cmd = cmd & "regdate4    " & str_date & "   null,"
            cmd = cmd & "regdate5    " & str_date & "   null,"
            cmd = cmd & "regdate6    " & str_date & "   null,"
            cmd = cmd & "regdate7    " & str_date & "   null,"
            cmd = cmd & "regdate8    " & str_date & "   null,"
            cmd = cmd & "regdate9    " & str_date & "   null,"
            cmd = cmd & "regdte10    " & str_date & "   null,"
            cmd = cmd & "regdte11    " & str_date & "   null,"
            cmd = cmd & "regdte12    " & str_date & "   null,"
            cmd = cmd & "regmny3     " & str_money & "   null,"
            cmd = cmd & "regmny4     " & str_money & "   null,"
            cmd = cmd & "regmny5     " & str_money & "   null,"
            cmd = cmd & "regmny6     " & str_money & "   null,"
            cmd = cmd & "regmny7     " & str_money & "   null,"
            cmd = cmd & "regmny8     " & str_money & "   null,"
            cmd = cmd & "regmny9     " & str_money & "   null,"
            cmd = cmd & "regmny10    " & str_money & "   null,"
            cmd = cmd & "regmny11    " & str_money & "   null,"
            cmd = cmd & "regmny12    " & str_money & "   null,"
            cmd = cmd & "regnum3     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "regnum4     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "regnum5     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "regnum6     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "regnum7     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "regnum8     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "regnum9     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "regnum10    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "regnum11    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "regnum12    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "regchk1     char(1)                  null,"
            cmd = cmd & "regchk2     char(1)                  null,"
            cmd = cmd & "regchk3     char(1)                  null,"
            cmd = cmd & "regchk4     char(1)                  null,"
            cmd = cmd & "regchk5     char(1)                  null,"
            cmd = cmd & "regchk6     char(1)                  null,"
            cmd = cmd & "regchk7     char(1)                  null,"
            cmd = cmd & "regchk8     char(1)                  null,"
            cmd = cmd & "regchk9     char(1)                  null,"
            cmd = cmd & "regchk10    char(1)                  null,"
            cmd = cmd & "regtxt1     " & str_varchar & "(255)   null,"
            cmd = cmd & "regtxt2     " & str_varchar & "(255)   null,"
            cmd = cmd & "regtxt3     " & str_varchar & "(255)   null,"
            cmd = cmd & "regtxt4     " & str_varchar & "(255)   null,"
            cmd = cmd & "regtxt5     " & str_varchar & "(255)   null,"
            ' The last column uses a tab as its separator, which SQL treats as ordinary
            ' whitespace. It carries no trailing comma because the closing parenthesis follows
            ' directly.
            cmd = cmd & "regadesrc" & vbTab & " char(30)    null"
            cmd = cmd & ")"
            ' str_tablespdata is appended after the closing parenthesis, so whatever it holds must
            ' be a clause the target database accepts after a column list.
            cmd = cmd & str_tablespdata
            ' Len(cmd) passes the statement length in characters as the text-length argument, so
            ' the whole concatenated string is sent in one call.
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            ' Only SQL_ERROR counts as failure. Other return codes, such as success with
            ' information, fall through to the close branch.
            If retcode = SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            Else
                ' Closing the statement releases any pending results on ghstmt, so the next caller
                ' can reuse the shared handle. The error branch does not make this call.
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Follows the same pattern as audit_registration_create for the cprs-prefixed fields. The same
    ''' identity key and four change columns come first, and the key column cprskey doubles as the
    ''' existence marker.
    ''' </summary>
    Public Sub audit_customprospect_create()
        ' As with the registration table, an existing audit_customprospect that already has
        ' cprskey is left as it is. Columns added to this statement only appear in newly created
        ' tables.
        If Not checkforcolumn("cprskey", "audit_customprospect") Then
            cmd = "create table audit_customprospect("
            ' This is the same identity primarykey as in the registration audit table, so each row
            ' gets its own generated number even when several rows share one cprskey value.
            cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
            cmd = cmd & " changetype            char(6)                  null,"
            cmd = cmd & " changerowtype         char(6)                  null,"
            cmd = cmd & " changedate            " & str_date & "         null,"
            cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
            cmd = cmd & " cprskey      " & str_numeric & "(13,0)         null,"
            cmd = cmd & " cprsid       char(10)                null,"
            cmd = cmd & " cprsdoc      char(1)                 null    ,"
            cmd = cmd & " cprsdate     " & str_date & "                null    ,"
            cmd = cmd & " cprsuserid   " & str_varchar & "(30) null,"
            cmd = cmd & " cprsugroup   char(1)                 null    ,"
            cmd = cmd & " cprsmoney1   " & str_money & "       null,"
            cmd = cmd & " cprsmoney2   " & str_money & "       null,"
            cmd = cmd & " cprsmoney3   " & str_money & "       null,"
            cmd = cmd & " cprsdate1    " & str_date & "        null    ,"
            cmd = cmd & " cprsdate2    " & str_date & "        null    ,"
            cmd = cmd & " cprsdate3    " & str_date & "        null    ,"
            cmd = cmd & " cprsnum1     " & str_numeric & "(10,0) null,"
            cmd = cmd & " cprsnum2     " & str_numeric & "(10,0) null,"
            cmd = cmd & " cprsnum3     " & str_numeric & "(10,0) null,"
            cmd = cmd & " cprsflag1    char(1)                  null,"
            cmd = cmd & " cprsflag2    char(1)                  null,"
            cmd = cmd & " cprsflag3    char(1)                  null,"
            cmd = cmd & " cprslook1    char(6)                  null,"
            cmd = cmd & " cprslook2    char(6)                  null,"
            cmd = cmd & " cprslook3    char(6)                  null,"
            cmd = cmd & " cprslook4    char(6)                  null,"
            cmd = cmd & " cprstext1    " & str_varchar & "(255)  null    ,"
            cmd = cmd & " cprstext2    " & str_varchar & "(255)  null    ,"
            cmd = cmd & " cprssource   char(6)                   null,"
            cmd = cmd & " cprsfnum     char(2)                   null    ,"
            cmd = cmd & " cprscrdate   " & str_date & "          null    ,"
            ' The two spaces after this comma are only whitespace, and the statement still parses
            ' as one column definition followed by the next.
            cmd = cmd & " cprscomm     " & str_varchar & "(4000) null,  "
            cmd = cmd & " cprstext3    " & str_varchar & "(255)  null    ,"
            cmd = cmd & " cprspend         char(1)               null,"
            cmd = cmd & " cprsupkey        " & str_numeric & " (13,0) null,"
            cmd = cmd & "cprsdate4    " & str_date & "   null,"
            cmd = cmd & "cprsdate5    " & str_date & "   null,"
            cmd = cmd & "cprsdate6    " & str_date & "   null,"
            cmd = cmd & "cprsdate7    " & str_date & "   null,"
            cmd = cmd & "cprsdate8    " & str_date & "   null,"
            cmd = cmd & "cprsdate9    " & str_date & "   null,"
            cmd = cmd & "cprsdte10    " & str_date & "   null,"
            cmd = cmd & "cprsdte11    " & str_date & "   null,"
            cmd = cmd & "cprsdte12    " & str_date & "   null,"
            cmd = cmd & "cprsdte13    " & str_date & "   null,"
            cmd = cmd & "cprsmny3     " & str_money & "   null,"
            cmd = cmd & "cprsmny4     " & str_money & "   null,"
            cmd = cmd & "cprsmny5     " & str_money & "   null,"
            cmd = cmd & "cprsmny6     " & str_money & "   null,"
            cmd = cmd & "cprsmny7     " & str_money & "   null,"
            cmd = cmd & "cprsmny8     " & str_money & "   null,"
            cmd = cmd & "cprsmny9     " & str_money & "   null,"
            cmd = cmd & "cprsmny10    " & str_money & "   null,"
            cmd = cmd & "cprsmny11    " & str_money & "   null,"
            cmd = cmd & "cprsmny12    " & str_money & "   null,"
            cmd = cmd & "cprsnum4     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "cprsnum5     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "cprsnum6     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "cprsnum7     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "cprsnum8     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "cprsnum9     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "cprsnum10    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "cprsnum11    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "cprsnum12    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "cprsnum13    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "cprschk1     char(1)                  null,"
            cmd = cmd & "cprschk2     char(1)                  null,"
            cmd = cmd & "cprschk3     char(1)                  null,"
            cmd = cmd & "cprschk4     char(1)                  null,"
            cmd = cmd & "cprschk5     char(1)                  null,"
            cmd = cmd & "cprschk6     char(1)                  null,"
            cmd = cmd & "cprschk7     char(1)                  null,"
            cmd = cmd & "cprschk8     char(1)                  null,"
            cmd = cmd & "cprschk9     char(1)                  null,"
            cmd = cmd & "cprschk10    char(1)                  null,"
            cmd = cmd & "cprstxt1     " & str_varchar & "(255)   null,"
            cmd = cmd & "cprstxt2     " & str_varchar & "(255)   null,"
            cmd = cmd & "cprstxt3     " & str_varchar & "(255)   null,"
            cmd = cmd & "cprstxt4     " & str_varchar & "(255)   null,"
            ' This fragment ends without a comma because the next fragment supplies it at its
            ' start. Anyone reordering these lines has to keep exactly one comma between cprstxt5
            ' and cprslook5.
            cmd = cmd & "cprstxt5     " & str_varchar & "(255)   null"
            cmd = cmd & ",cprslook5    char(6)                   null,"
            cmd = cmd & "cprslook6    char(6)                    null,"
            cmd = cmd & "cprslook7    char(6)                    null,"
            ' cprsadesrc is the final column, so it has no comma, and the tab before char(30) acts
            ' as plain whitespace.
            cmd = cmd & "cprsadesrc" & vbTab & "char(30)    null"
            cmd = cmd & ")"
            cmd = cmd & str_tablespdata
            ' Execution reuses cmd, ghstmt and retcode just as audit_registration_create does. The
            ' two subs must therefore run one after another on the shared handle, never at the
            ' same time.
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                ' DescribeError receives both the connection and statement handles. After it
                ' returns the sub simply ends, so a failed create is not retried here.
                Call DescribeError(ghdbc, ghstmt)
            Else
                ' A successful create closes ghstmt, leaving it ready for whatever statement the
                ' caller runs next.
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            End If
        End If
    End Sub

End Module
