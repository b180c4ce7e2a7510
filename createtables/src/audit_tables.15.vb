' Builds and runs SQL CREATE TABLE statements for two audit tables, audit_registration and
' audit_customprospect, with one procedure per table. Each procedure assembles its DDL text piece
' by piece in the shared cmd string. The column type names, the text after the primary key's type
' and a trailing clause come from fields of Profiles, so the emitted SQL depends on what those
' fields hold at call time. The finished text goes to ODBC through the shared statement handle
' ghstmt. Both tables open with the same five bookkeeping columns, followed by nullable columns
' with a reg or cprs prefix; because cmd and retcode are shared, the two procedures must run one
' after the other.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module audit_tables
	
	''' <summary>
	''' Creates audit_registration. The plain assignment on the next line resets cmd, discarding
	''' anything an earlier call left in it, and every later line appends with &amp;. The text is
	''' executed only once, at the end, so a syntax slip in any fragment makes the whole CREATE fail
	''' rather than leaving a partial table.
	''' </summary>
	Public Sub audit_registration_create()
        cmd = "create table audit_registration ("
        ' primarykey is the only column declared not null, and its numeric(13,0) type is followed
        ' by Profiles.str_identity. Every other column in both tables accepts null, so a row can
        ' be inserted with only the columns a change supplies. numeric(13,0) holds whole numbers
        ' of up to 13 digits, such as 9999999999999.
        cmd = cmd & " primarykey            " & Profiles.str_numeric & "(13,0) " & Profiles.str_identity & "     not null,"
        ' These four change columns and primarykey appear with the same names, order and types in
        ' audit_customprospect, so code reading either table can treat its first five columns
        ' alike.
        cmd = cmd & " changetype            char(6)                  null,"
        cmd = cmd & " changerowtype         char(6)                  null,"
        cmd = cmd & " changedate            " & Profiles.str_date & "         null,"
        cmd = cmd & " changeuser            " & Profiles.str_varchar & "(30)  null,"
        ' From here on each column carries the reg prefix. regkey uses the same 13-digit width as
        ' primarykey.
        cmd = cmd & " regkey               " & Profiles.str_numeric & "(13,0) null,"
        cmd = cmd & " regdoc               char(1)                    null,"
        cmd = cmd & " regdate              " & Profiles.str_date & "           null,"
        cmd = cmd & " reguserid            " & Profiles.str_varchar & "(30)    null,"
        cmd = cmd & " regugroup            char(1)                    null,"
        cmd = cmd & " regevncode           char(10)                   null,"
        cmd = cmd & " regevent             " & Profiles.str_varchar & "(110)   null,"
        cmd = cmd & " regstatus            char(6)                    null,"
        cmd = cmd & " regcost              " & Profiles.str_money & "          null,"
        cmd = cmd & " regpaid              " & Profiles.str_money & "          null,"
        cmd = cmd & " regbalance           " & Profiles.str_money & "          null,"
        cmd = cmd & " regregid             char(10)                   null,"
        ' char(n) columns are fixed width: a 5-letter value stored in regtitle char(30) comes back
        ' padded with 25 trailing spaces, which matters when comparing or concatenating values
        ' read from it.
        cmd = cmd & " regtitle             char(30)              null    ,"
        cmd = cmd & " reglast              char(55)              null    ,"
        cmd = cmd & " regfirst             char(30)              null    ,"
        cmd = cmd & " regmiddle            char(30)              null    ,"
        cmd = cmd & " regsuffix            char(30)              null    ,"
        cmd = cmd & " regntype             char(6)               null    ,"
        cmd = cmd & " regsortnam           char(30)              null    ,"
        cmd = cmd & " regtickets           " & Profiles.str_numeric & "(10,0)  null,"
        cmd = cmd & " regrsvp              char(6)                    null,"
        cmd = cmd & " regincmflg           char(1)                    null,"
        cmd = cmd & " regguestfl           char(1)                    null,"
        cmd = cmd & " regsolflg            char(1)                    null,"
        cmd = cmd & " reggiftfl            char(1)                    null,"
        cmd = cmd & " reglnkfil            char(2)                    null,"
        cmd = cmd & " reglnkkey            " & Profiles.str_numeric & "(13,0)  null,"
        cmd = cmd & " regfnum              char(2)                    null,"
        ' The padding inside these literals is cosmetic. SQL treats any run of spaces as one
        ' separator, so the uneven alignment has no effect on the statement.
        cmd = cmd & " regcrdate            " & Profiles.str_date & "                   null,"
        cmd = cmd & " regcomm              " & Profiles.str_varchar & "(4000)              null ,"
        cmd = cmd & " regothrfl            char(1)            null,"
        cmd = cmd & " regcorrfl            char(1)            null,"
        cmd = cmd & " regesolkey           " & Profiles.str_numeric & "(13,0)      null,"
        cmd = cmd & " regpledge            " & Profiles.str_money & "              null,"
        cmd = cmd & " regrcvddat           " & Profiles.str_date & "           null,"
        cmd = cmd & " regesolid            char(10)           null,"
        cmd = cmd & " regsource            char(6)            null,"
        cmd = cmd & " regdate1             " & Profiles.str_date & "              null,"
        cmd = cmd & " regdate2             " & Profiles.str_date & "              null,"
        cmd = cmd & " regmny1              " & Profiles.str_money & "                 null,"
        cmd = cmd & " regmny2              " & Profiles.str_money & "                 null,"
        cmd = cmd & " regnum1              " & Profiles.str_numeric & "(10,0)         null,"
        cmd = cmd & " regnum2              " & Profiles.str_numeric & "(10,0)         null,"
        cmd = cmd & " regyesno             char(1)               null,"
        cmd = cmd & " reglook1             char(6)               null,"
        cmd = cmd & " reglook2             char(6)               null,"
        cmd = cmd & " reglook3             char(6)               null,"
        cmd = cmd & " regtext              " & Profiles.str_varchar & "(255)          null,"
        cmd = cmd & " regpend         char(1)                    null,"
        ' The space between the numeric type name and (13,0) is ordinary whitespace before the
        ' precision list, so regupkey gets the same 13-digit type as regkey.
        cmd = cmd & " regupkey        " & Profiles.str_numeric & " (13,0) null,"
        ' The fragments from here on have no leading space. They still separate correctly because
        ' each previous fragment ends with a comma, producing text such as "null,regdate3". A new
        ' fragment inserted after one that does not end in a comma would need its own leading
        ' space.
        cmd = cmd & "regdate3    " & Profiles.str_date & "   null,"
        cmd = cmd & "regdate4    " & Profiles.str_date & "   null,"
        cmd = cmd & "regdate5    " & Profiles.str_date & "   null,"
        cmd = cmd & "regdate6    " & Profiles.str_date & "   null,"
        cmd = cmd & "regdate7    " & Profiles.str_date & "   null,"
        cmd = cmd & "regdate8    " & Profiles.str_date & "   null,"
        cmd = cmd & "regdate9    " & Profiles.str_date & "   null,"
        ' The numbered date columns change spelling at ten: regdate1 to regdate9, then regdte10 to
        ' regdte12. Code that builds these names in a loop must switch the stem after 9.
        cmd = cmd & "regdte10    " & Profiles.str_date & "   null,"
        cmd = cmd & "regdte11    " & Profiles.str_date & "   null,"
        cmd = cmd & "regdte12    " & Profiles.str_date & "   null,"
        ' regmny3 onwards continues the numbering begun by regmny1 and regmny2 earlier in the
        ' list, giving a run from 1 to 12. regnum3 to regnum12 likewise continue regnum1 and
        ' regnum2.
        cmd = cmd & "regmny3     " & Profiles.str_money & "   null,"
        cmd = cmd & "regmny4     " & Profiles.str_money & "   null,"
        cmd = cmd & "regmny5     " & Profiles.str_money & "   null,"
        cmd = cmd & "regmny6     " & Profiles.str_money & "   null,"
        cmd = cmd & "regmny7     " & Profiles.str_money & "   null,"
        cmd = cmd & "regmny8     " & Profiles.str_money & "   null,"
        cmd = cmd & "regmny9     " & Profiles.str_money & "   null,"
        cmd = cmd & "regmny10    " & Profiles.str_money & "   null,"
        cmd = cmd & "regmny11    " & Profiles.str_money & "   null,"
        cmd = cmd & "regmny12    " & Profiles.str_money & "   null,"
        cmd = cmd & "regnum3     " & Profiles.str_numeric & "(10,0)   null,"
        cmd = cmd & "regnum4     " & Profiles.str_numeric & "(10,0)   null,"
        cmd = cmd & "regnum5     " & Profiles.str_numeric & "(10,0)   null,"
        cmd = cmd & "regnum6     " & Profiles.str_numeric & "(10,0)   null,"
        cmd = cmd & "regnum7     " & Profiles.str_numeric & "(10,0)   null,"
        cmd = cmd & "regnum8     " & Profiles.str_numeric & "(10,0)   null,"
        cmd = cmd & "regnum9     " & Profiles.str_numeric & "(10,0)   null,"
        cmd = cmd & "regnum10    " & Profiles.str_numeric & "(10,0)   null,"
        cmd = cmd & "regnum11    " & Profiles.str_numeric & "(10,0)   null,"
        cmd = cmd & "regnum12    " & Profiles.str_numeric & "(10,0)   null,"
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
        cmd = cmd & "regtxt1     " & Profiles.str_varchar & "(255)   null,"
        cmd = cmd & "regtxt2     " & Profiles.str_varchar & "(255)   null,"
        cmd = cmd & "regtxt3     " & Profiles.str_varchar & "(255)   null,"
        cmd = cmd & "regtxt4     " & Profiles.str_varchar & "(255)   null,"
        cmd = cmd & "regtxt5     " & Profiles.str_varchar & "(255)   null,"
        ' regadesrc is the last column, so its fragment ends without a comma. Appending a column
        ' after it means adding a comma here first, or the statement fails to parse. The vbTab
        ' between the name and the type is plain whitespace to SQL.
        cmd = cmd & "regadesrc" & vbTab & " char(30)    null"
        cmd = cmd & ")"
        ' Profiles.str_tablespdata is appended straight after the closing parenthesis with no
        ' separating space, so whatever it holds must supply its own leading space if it needs
        ' one.
        cmd = cmd & Profiles.str_tablespdata
        ' SQLExecDirect sends the finished text in one call, with Len(cmd), the string's length in
        ' characters, as the text-length argument.
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' Only -1, the ODBC error return, is routed to DescribeError, which receives both the
        ' connection handle and the statement handle. Any other return, such as 1 for success with
        ' information, takes the Else branch. Creating a table that already exists makes the
        ' database reject the CREATE, which lands here.
        If retcode = -1 Then
            Call DescribeError(ghdbc, ghstmt)
        Else
            ' SQLFreeStmt with option 0 closes the statement and discards pending results while
            ' keeping ghstmt allocated, so the next create procedure can reuse the same handle.
            ' retcode is overwritten here, so after a successful call it holds the close result,
            ' not the execute result.
            retcode = SQLFreeStmt(ghstmt, 0)
        End If
    End Sub
	
	''' <summary>
	''' Creates audit_customprospect by the same steps as audit_registration_create, sharing cmd,
	''' retcode and ghstmt with it. Its columns after the five change columns use the cprs prefix.
	''' </summary>
	Public Sub audit_customprospect_create()
        cmd = "create table audit_customprospect("
        cmd = cmd & " primarykey            " & Profiles.str_numeric & "(13,0) " & Profiles.str_identity & "     not null,"
        cmd = cmd & " changetype            char(6)                  null,"
        cmd = cmd & " changerowtype         char(6)                  null,"
        cmd = cmd & " changedate            " & Profiles.str_date & "         null,"
        cmd = cmd & " changeuser            " & Profiles.str_varchar & "(30)  null,"
        ' cprskey and cprsupkey use the 13-digit key width, while the cprsnum columns use 10
        ' digits. A value such as 10000000000 (11 digits) therefore fits the keys but not the
        ' numbered number columns.
        cmd = cmd & " cprskey      " & Profiles.str_numeric & "(13,0)         null,"
        cmd = cmd & " cprsid       char(10)                null,"
        cmd = cmd & " cprsdoc      char(1)                 null    ,"
        cmd = cmd & " cprsdate     " & Profiles.str_date & "                null    ,"
        cmd = cmd & " cprsuserid   " & Profiles.str_varchar & "(30) null,"
        cmd = cmd & " cprsugroup   char(1)                 null    ,"
        ' cprsmoney1 to cprsmoney3 are separate from the cprsmny3 to cprsmny12 run further down.
        ' cprsmoney3 and cprsmny3 are two distinct column names, so the CREATE does not fail on a
        ' duplicate, and both exist in the table.
        cmd = cmd & " cprsmoney1   " & Profiles.str_money & "       null,"
        cmd = cmd & " cprsmoney2   " & Profiles.str_money & "       null,"
        cmd = cmd & " cprsmoney3   " & Profiles.str_money & "       null,"
        cmd = cmd & " cprsdate1    " & Profiles.str_date & "        null    ,"
        cmd = cmd & " cprsdate2    " & Profiles.str_date & "        null    ,"
        cmd = cmd & " cprsdate3    " & Profiles.str_date & "        null    ,"
        cmd = cmd & " cprsnum1     " & Profiles.str_numeric & "(10,0) null,"
        cmd = cmd & " cprsnum2     " & Profiles.str_numeric & "(10,0) null,"
        cmd = cmd & " cprsnum3     " & Profiles.str_numeric & "(10,0) null,"
        cmd = cmd & " cprsflag1    char(1)                  null,"
        cmd = cmd & " cprsflag2    char(1)                  null,"
        cmd = cmd & " cprsflag3    char(1)                  null,"
        cmd = cmd & " cprslook1    char(6)                  null,"
        cmd = cmd & " cprslook2    char(6)                  null,"
        cmd = cmd & " cprslook3    char(6)                  null,"
        cmd = cmd & " cprslook4    char(6)                  null,"
        cmd = cmd & " cprstext1    " & Profiles.str_varchar & "(255)  null    ,"
        cmd = cmd & " cprstext2    " & Profiles.str_varchar & "(255)  null    ,"
        cmd = cmd & " cprssource   char(6)                   null,"
        cmd = cmd & " cprsfnum     char(2)                   null    ,"
        cmd = cmd & " cprscrdate   " & Profiles.str_date & "          null    ,"
        ' The spaces after this comma are harmless whitespace; the comma alone separates cprscomm
        ' from cprstext3.
        cmd = cmd & " cprscomm     " & Profiles.str_varchar & "(4000) null,  "
        cmd = cmd & " cprstext3    " & Profiles.str_varchar & "(255)  null    ,"
        cmd = cmd & " cprspend         char(1)               null,"
        cmd = cmd & " cprsupkey        " & Profiles.str_numeric & " (13,0) null,"
        cmd = cmd & "cprsdate4    " & Profiles.str_date & "   null,"
        cmd = cmd & "cprsdate5    " & Profiles.str_date & "   null,"
        cmd = cmd & "cprsdate6    " & Profiles.str_date & "   null,"
        cmd = cmd & "cprsdate7    " & Profiles.str_date & "   null,"
        cmd = cmd & "cprsdate8    " & Profiles.str_date & "   null,"
        cmd = cmd & "cprsdate9    " & Profiles.str_date & "   null,"
        ' As in audit_registration, the date names change from cprsdate to cprsdte at ten, here
        ' running from cprsdte10 to cprsdte13. The cprsnum run likewise reaches 13.
        cmd = cmd & "cprsdte10    " & Profiles.str_date & "   null,"
        cmd = cmd & "cprsdte11    " & Profiles.str_date & "   null,"
        cmd = cmd & "cprsdte12    " & Profiles.str_date & "   null,"
        cmd = cmd & "cprsdte13    " & Profiles.str_date & "   null,"
        cmd = cmd & "cprsmny3     " & Profiles.str_money & "   null,"
        cmd = cmd & "cprsmny4     " & Profiles.str_money & "   null,"
        cmd = cmd & "cprsmny5     " & Profiles.str_money & "   null,"
        cmd = cmd & "cprsmny6     " & Profiles.str_money & "   null,"
        cmd = cmd & "cprsmny7     " & Profiles.str_money & "   null,"
        cmd = cmd & "cprsmny8     " & Profiles.str_money & "   null,"
        cmd = cmd & "cprsmny9     " & Profiles.str_money & "   null,"
        cmd = cmd & "cprsmny10    " & Profiles.str_money & "   null,"
        cmd = cmd & "cprsmny11    " & Profiles.str_money & "   null,"
        cmd = cmd & "cprsmny12    " & Profiles.str_money & "   null,"
        cmd = cmd & "cprsnum4     " & Profiles.str_numeric & "(10,0)   null,"
        cmd = cmd & "cprsnum5     " & Profiles.str_numeric & "(10,0)   null,"
        cmd = cmd & "cprsnum6     " & Profiles.str_numeric & "(10,0)   null,"
        cmd = cmd & "cprsnum7     " & Profiles.str_numeric & "(10,0)   null,"
        cmd = cmd & "cprsnum8     " & Profiles.str_numeric & "(10,0)   null,"
        cmd = cmd & "cprsnum9     " & Profiles.str_numeric & "(10,0)   null,"
        cmd = cmd & "cprsnum10    " & Profiles.str_numeric & "(10,0)   null,"
        cmd = cmd & "cprsnum11    " & Profiles.str_numeric & "(10,0)   null,"
        cmd = cmd & "cprsnum12    " & Profiles.str_numeric & "(10,0)   null,"
        cmd = cmd & "cprsnum13    " & Profiles.str_numeric & "(10,0)   null,"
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
        cmd = cmd & "cprstxt1     " & Profiles.str_varchar & "(255)   null,"
        cmd = cmd & "cprstxt2     " & Profiles.str_varchar & "(255)   null,"
        cmd = cmd & "cprstxt3     " & Profiles.str_varchar & "(255)   null,"
        cmd = cmd & "cprstxt4     " & Profiles.str_varchar & "(255)   null,"
        ' cprstxt5 ends without a comma, and the following fragment begins with one. The separator
        ' therefore lives at the start of the cprslook5 text, and removing either fragment means
        ' moving that comma.
        cmd = cmd & "cprstxt5     " & Profiles.str_varchar & "(255)   null"
        cmd = cmd & ",cprslook5    char(6)                   null,"
        cmd = cmd & "cprslook6    char(6)                    null,"
        cmd = cmd & "cprslook7    char(6)                    null,"
        ' cprsadesrc is the last column and ends without a comma. Any column added after it needs
        ' a comma placed here.
        cmd = cmd & "cprsadesrc" & vbTab & "char(30)    null"
        cmd = cmd & ")"
        cmd = cmd & Profiles.str_tablespdata
        ' The execute, error and close sequence is the same as in audit_registration_create,
        ' including which return codes reach DescribeError.
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = -1 Then
            Call DescribeError(ghdbc, ghstmt)
        Else
            ' On success retcode ends up holding the SQLFreeStmt result, and ghstmt stays
            ' allocated for whatever statement the module runs next.
            retcode = SQLFreeStmt(ghstmt, 0)
        End If
    End Sub
End Module
