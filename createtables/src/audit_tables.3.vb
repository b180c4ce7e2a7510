' Builds a SQL CREATE TABLE statement for audit_relation as one string and runs it through the
' ODBC statement handle ghstmt. The text is accumulated in the shared cmd variable. Column type
' names come from Profiles, which supplies the numeric, identity, date, varchar and money
' spellings plus a trailing table-space clause, so the same code can emit DDL for more than one
' database dialect. The status of the execute call is held in the shared retcode and passed on to
' DescribeError when it fails. The handle is closed afterwards in either case.
Partial Module audit_tables
    Public Sub audit_relation_create()
        ' Assigning rather than appending discards whatever an earlier routine left in the shared
        ' cmd, so the statement starts clean on every call.
        cmd = "create table audit_relation ("

        ' The identity key is the only column declared not null; every other column accepts null.
        ' A precision and scale of (13,0) gives integers of up to 13 digits. Mixing + and & is
        ' harmless here: + binds tighter and both sides are strings, so the result is the same
        ' concatenation.
        cmd = cmd & " primarykey            " & Profiles.str_numeric + "(13,0) " & Profiles.str_identity & "     not null,"

        ' These four change columns precede the rel-prefixed columns and have no rel prefix
        ' themselves. The spacing inside each literal only pads the text; the SQL parser ignores
        ' it.
        cmd = cmd & " changetype            char(6)                  null,"
        cmd = cmd & " changerowtype         char(6)                  null,"
        cmd = cmd & " changedate            " & Profiles.str_date & "         null,"
        cmd = cmd & " changeuser            " & Profiles.str_varchar & "(30)  null,"
        cmd = cmd & " relkey      " & Profiles.str_numeric + "(13,0)          null,"
        cmd = cmd & " relid       char(10)              null,"
        cmd = cmd & " reldoc      char(1)               null,"
        cmd = cmd & " reldate     " & Profiles.str_date & "      null,"
        cmd = cmd & " reluserid   char(30)              null,"
        cmd = cmd & " relugroup   char(1)               null,"
        cmd = cmd & " relrelatid  char(10)              null    ,"
        cmd = cmd & " relrevkey   " & Profiles.str_numeric + "(13,0)         null,"
        cmd = cmd & " relisa      char(6)               null,"
        cmd = cmd & " relwhose    char(6)               null,"
        cmd = cmd & " rellinkfil  char(2)               null    ,"
        cmd = cmd & " rellinkkey  " & Profiles.str_numeric + "(13,0)         null,"
        cmd = cmd & " relchldflg  char(1)                   null,"
        cmd = cmd & " relrecruit  char(6)               null,"
        ' The stray spaces before the comma here and on similar lines do not affect parsing,
        ' because SQL allows whitespace before a separator.
        cmd = cmd & " relbirthdt  " & Profiles.str_date & "              null    ,"
        cmd = cmd & " relsex      char(1)               null    ,"
        cmd = cmd & " relstrtdat  " & Profiles.str_date & "              null,"
        cmd = cmd & " relstopdat  " & Profiles.str_date & "              null    ,"
        cmd = cmd & " relisagrp   char(6)               null,"
        cmd = cmd & " relwhogrp   char(6)               null,"
        cmd = cmd & " relsource   char(6)               null,"
        cmd = cmd & " reldnrflag  char(1)               null    ,"
        cmd = cmd & " relpoint    " & Profiles.str_numeric + "(10,0)                   null,"
        cmd = cmd & " reltitle    char(30)              null    ,"
        cmd = cmd & " rellast     char(55)              null    ,"
        cmd = cmd & " relfirst    char(30)              null    ,"
        cmd = cmd & " relmiddle   char(30)              null    ,"
        cmd = cmd & " relsuffix   char(30)              null    ,"
        cmd = cmd & " reltype     char(6)               null    ,"
        cmd = cmd & " relsortnam  char(30)              null    ,"
        cmd = cmd & " relfnum     char(2)               null,"
        cmd = cmd & " relcrdate   " & Profiles.str_date & "              null,"
        ' At 4000 characters relcomm is the widest text column. The other free-text columns stop
        ' at 255.
        cmd = cmd & " relcomm     " & Profiles.str_varchar + "(4000)          null    ,"
        cmd = cmd & " reldate1    " & Profiles.str_date & "              null,"
        cmd = cmd & " reldate2    " & Profiles.str_date & "              null,"
        cmd = cmd & " relmny1     " & Profiles.str_money & "                 null,"
        cmd = cmd & " relmny2     " & Profiles.str_money & "                 null,"
        cmd = cmd & " relnum1     " & Profiles.str_numeric + "(10,0)         null,"
        cmd = cmd & " relnum2     " & Profiles.str_numeric + "(10,0)         null,"
        cmd = cmd & " relyesno    char(1)                           null,"
        cmd = cmd & " rellook1    char(6)               null,"
        cmd = cmd & " rellook2    char(6)               null,"
        cmd = cmd & " rellook3    char(6)               null,"
        cmd = cmd & " reltext     " & Profiles.str_varchar + "(255)          null,"
        cmd = cmd & " relpend         char(1)            null,"
        cmd = cmd & " relpubfl    char(1)                           null,"
        cmd = cmd & " relothcrd   char(1)                           null,"
        cmd = cmd & " relcontfl   char(1)               null,"
        cmd = cmd & " reljntid    char(10)              null,"
        cmd = cmd & " reljntkey   " & Profiles.str_numeric + "(13,0)         null,"
        ' Year, month and day are stored as separate char fields, alongside the full relbirthdt
        ' date column defined above.
        cmd = cmd & " relbirthyr      char(4)  null,"
        cmd = cmd & " relbirthmn      char(2)  null,"
        cmd = cmd & " relbirthdy      char(2)  null,"
        cmd = cmd & " relupkey     " & Profiles.str_numeric + "(13,0)         null,"
        ' From here the fragments have no leading space. This is safe because every prior fragment
        ' ends in a comma, so the joined text reads "null,reldate3" and the tokens stay separated.
        cmd = cmd & "reldate3    " & Profiles.str_date & "   null,"
        cmd = cmd & "reldate4    " & Profiles.str_date & "   null,"
        cmd = cmd & "reldate5    " & Profiles.str_date & "   null,"
        cmd = cmd & "reldate6    " & Profiles.str_date & "   null,"
        cmd = cmd & "reldate7    " & Profiles.str_date & "   null,"
        cmd = cmd & "reldate8    " & Profiles.str_date & "   null,"
        cmd = cmd & "reldate9    " & Profiles.str_date & "   null,"
        cmd = cmd & "reldte10    " & Profiles.str_date & "   null,"
        cmd = cmd & "reldte11    " & Profiles.str_date & "   null,"
        cmd = cmd & "reldte12    " & Profiles.str_date & "   null,"
        cmd = cmd & "relmny3     " & Profiles.str_money & "   null,"
        cmd = cmd & "relmny4     " & Profiles.str_money & "   null,"
        cmd = cmd & "relmny5     " & Profiles.str_money & "   null,"
        cmd = cmd & "relmny6     " & Profiles.str_money & "   null,"
        cmd = cmd & "relmny7     " & Profiles.str_money & "   null,"
        cmd = cmd & "relmny8     " & Profiles.str_money & "   null,"
        cmd = cmd & "relmny9     " & Profiles.str_money & "   null,"
        cmd = cmd & "relmny10    " & Profiles.str_money & "   null,"
        cmd = cmd & "relmny11    " & Profiles.str_money & "   null,"
        cmd = cmd & "relmny12    " & Profiles.str_money & "   null,"
        cmd = cmd & "relnum3     " & Profiles.str_numeric + "(10,0)   null,"
        cmd = cmd & "relnum4     " & Profiles.str_numeric + "(10,0)   null,"
        cmd = cmd & "relnum5     " & Profiles.str_numeric + "(10,0)   null,"
        cmd = cmd & "relnum6     " & Profiles.str_numeric + "(10,0)   null,"
        cmd = cmd & "relnum7     " & Profiles.str_numeric + "(10,0)   null,"
        cmd = cmd & "relnum8     " & Profiles.str_numeric + "(10,0)   null,"
        cmd = cmd & "relnum9     " & Profiles.str_numeric + "(10,0)   null,"
        cmd = cmd & "relnum10    " & Profiles.str_numeric + "(10,0)   null,"
        cmd = cmd & "relnum11    " & Profiles.str_numeric + "(10,0)   null,"
        cmd = cmd & "relnum12    " & Profiles.str_numeric + "(10,0)   null,"
        cmd = cmd & "relchk1     char(1)      null,"
        cmd = cmd & "relchk2     char(1)      null,"
        cmd = cmd & "relchk3     char(1)      null,"
        cmd = cmd & "relchk4     char(1)      null,"
        cmd = cmd & "relchk5     char(1)      null,"
        cmd = cmd & "relchk6     char(1)      null,"
        cmd = cmd & "relchk7     char(1)      null,"
        cmd = cmd & "relchk8     char(1)      null,"
        cmd = cmd & "relchk9     char(1)      null,"
        cmd = cmd & "relchk10    char(1)      null,"
        cmd = cmd & "reltxt1     " & Profiles.str_varchar + "(255)   null,"
        cmd = cmd & "reltxt2     " & Profiles.str_varchar + "(255)   null,"
        cmd = cmd & "reltxt3     " & Profiles.str_varchar + "(255)   null,"
        cmd = cmd & "reltxt4     " & Profiles.str_varchar + "(255)   null,"
        cmd = cmd & "reltxt5     " & Profiles.str_varchar + "(255)   null,"
        ' A tab separates the column name from its type here. The parser treats it as ordinary
        ' whitespace.
        cmd = cmd & "reladesrc" & vbTab & "char(30)    null,  "
        ' The last column must have no trailing comma, otherwise the closing parenthesis appended
        ' next would follow a dangling separator and the CREATE would fail.
        cmd = cmd & "relrank    char(1)     null"
        cmd = cmd & ")"
        ' The Profiles clause is joined straight after the closing parenthesis, so any space
        ' needed before it must come from that string itself.
        cmd = cmd & Profiles.str_tablespdata

        ' The length passed is the character count of cmd, which must match the text handed over.
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))

        ' Only SQL_ERROR triggers the error report. Other return codes pass through without a
        ' message.
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        End If

        ' This runs whether or not the create succeeded. An option of 0 is SQL_CLOSE in ODBC,
        ' which closes any open cursor on ghstmt so the handle can run its next statement.
        retcode = SQLFreeStmt(ghstmt, 0)

    End Sub
End Module
