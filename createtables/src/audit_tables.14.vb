' Builds and runs SQL CREATE TABLE statements for two audit tables, one per public Sub, by
' appending text fragments to the module-level string cmd and passing it to ODBC. Date, money,
' variable-length text, numeric and identity types are not written literally; each is spliced in
' from a str_ variable, so the same code produces DDL for whatever database those variables
' describe. Both Subs share cmd, retcode and the ghstmt/ghdbc handles, so they must run one at a
' time, with those variables and the connection set beforehand. Each table starts with the same
' five change columns, followed by one column per field of the record it audits.
Partial Module audit_tables
    Public Sub audit_attendance_create()
        ' Assigning rather than appending discards any text left in the shared cmd by an earlier
        ' statement. Every later line appends to it.
        cmd = "create table audit_attendance ("
        ' primarykey is the only NOT NULL column. Its numeric(13,0) type holds up to 13 whole
        ' digits, and str_identity lets the database generate the value for each inserted audit
        ' row.
        cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
        ' These four columns and primarykey form the header that audit_event_guest repeats
        ' exactly. char(n) columns are fixed width and padded with spaces, so comparisons against
        ' them may need trimming.
        cmd = cmd & " changetype            char(6)                  null,"
        cmd = cmd & " changerowtype         char(6)                  null,"
        cmd = cmd & " changedate            " & str_date & "         null,"
        cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
        ' From here on, the columns carry the attendance record's fields. Every one is nullable,
        ' so an audit row can hold any subset of them. Widths here need to match the audited
        ' record; a copied value longer than its column is rejected or cut off, depending on the
        ' database.
        cmd = cmd & " attkey               " & str_numeric & "(13,0) null,"
        cmd = cmd & " attdoc               char(1)                    null,"
        cmd = cmd & " attdate              " & str_date & "           null,"
        cmd = cmd & " attuserid            " & str_varchar & "(30)    null, "
        cmd = cmd & " attugroup            char(1)                    null,"
        cmd = cmd & " attevcode            char(10)                   null,"
        cmd = cmd & " attevent             " & str_varchar & "(110)   null,"
        cmd = cmd & " attactvity           " & str_varchar & "(110)   null,"
        cmd = cmd & " atttable             " & str_varchar & "(65)                null,"
        cmd = cmd & " attrow               " & str_varchar & "(65)                null,"
        cmd = cmd & " attseat              " & str_varchar & "(65)                null,"
        cmd = cmd & " attsectn             " & str_varchar & "(65)                null,"
        cmd = cmd & " attattnded            char(1)                    null,"
        cmd = cmd & " attgitemfl           char(1)                    null,"
        cmd = cmd & " attguestky           " & str_numeric & "(13,0)  null,"
        cmd = cmd & " attregkey            " & str_numeric & "(13,0)  null,"
        cmd = cmd & " attlnkfil            char(2)                    null,"
        cmd = cmd & " attlnkkey            " & str_numeric & "(13,0)  null,"
        cmd = cmd & " attfnum              char(2)                    null,"
        cmd = cmd & " attcrdate            " & str_date & "           null,"
        cmd = cmd & " attcomm              " & str_varchar & "(4000)   null,"
        cmd = cmd & " attothrfl            char(1)         null,"
        cmd = cmd & " attfee               " & str_money & "           null,"
        cmd = cmd & " attsource            char(6)         null,"
        cmd = cmd & " attdate1             " & str_date & "              null,"
        cmd = cmd & " attdate2             " & str_date & "              null,"
        cmd = cmd & " attmny1              " & str_money & "                 null,"
        cmd = cmd & " attmny2              " & str_money & "                 null,"
        cmd = cmd & " attnum1              " & str_numeric & "(10,0)         null,"
        cmd = cmd & " attnum2              " & str_numeric & "(10,0)         null,"
        cmd = cmd & " attyesno             char(1)                null,"
        cmd = cmd & " attlook1             char(6)               null,"
        cmd = cmd & " attlook2             char(6)               null,"
        cmd = cmd & " attlook3             char(6)               null,"
        cmd = cmd & " atttext              " & str_varchar & "(255)          null,"
        ' The space between str_numeric and "(13,0)" is harmless, because SQL allows whitespace
        ' before a precision.
        cmd = cmd & " attseatkey           " & str_numeric & " (13,0) null,"
        cmd = cmd & " attid                char(10)   NULL,"
        cmd = cmd & " attpend              char(1)     null,"
        cmd = cmd & " attupkey   " & str_numeric & "(13,0)  null,"
        ' From here, fragments have no leading space. They still parse because the previous
        ' fragment ends in a comma, giving text such as "null,attdate3", which is a valid
        ' separator.
        cmd = cmd & "attdate3    " & str_date & "   null,"
        cmd = cmd & "attdate4    " & str_date & "   null,"
        cmd = cmd & "attdate5    " & str_date & "   null,"
        cmd = cmd & "attdate6    " & str_date & "   null,"
        cmd = cmd & "attdate7    " & str_date & "   null,"
        cmd = cmd & "attdate8    " & str_date & "   null,"
        cmd = cmd & "attdate9    " & str_date & "   null,"
        cmd = cmd & "attdte10    " & str_date & "   null,"
        cmd = cmd & "attdte11    " & str_date & "   null,"
        cmd = cmd & "attdte12    " & str_date & "   null,"
        cmd = cmd & "attmny3     " & str_money & "   null,"
        cmd = cmd & "attmny4     " & str_money & "   null,"
        cmd = cmd & "attmny5     " & str_money & "   null,"
        cmd = cmd & "attmny6     " & str_money & "   null,"
        cmd = cmd & "attmny7     " & str_money & "   null,"
        cmd = cmd & "attmny8     " & str_money & "   null,"
        cmd = cmd & "attmny9     " & str_money & "   null,"
        cmd = cmd & "attmny10    " & str_money & "   null,"
        cmd = cmd & "attmny11    " & str_money & "   null,"
        cmd = cmd & "attmny12    " & str_money & "   null,"
        cmd = cmd & "attnum3     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attnum4     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attnum5     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attnum6     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attnum7     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attnum8     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attnum9     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attnum10    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attnum11    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attnum12    " & str_numeric & "(10,0)   null,"
        ' The ten attchk columns are single characters, the same width as attyesno and the other
        ' one-character flag columns above.
        cmd = cmd & "attchk1     char(1)                  null,"
        cmd = cmd & "attchk2     char(1)                  null,"
        cmd = cmd & "attchk3     char(1)                  null,"
        cmd = cmd & "attchk4     char(1)                  null,"
        cmd = cmd & "attchk5     char(1)                  null,"
        cmd = cmd & "attchk6     char(1)                  null,"
        cmd = cmd & "attchk7     char(1)                  null,"
        cmd = cmd & "attchk8     char(1)                  null,"
        cmd = cmd & "attchk9     char(1)                  null,"
        cmd = cmd & "attchk10    char(1)                  null,"
        cmd = cmd & "atttxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "atttxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "atttxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "atttxt4     " & str_varchar & "(255)   null,"
        ' Unlike its neighbours, this fragment has no trailing comma. The separator for the next
        ' column comes at the start of the next line instead, so moving or removing either line
        ' alone leaves the column list with a missing or doubled comma.
        cmd = cmd & "atttxt5     " & str_varchar & "(255)   null"
        cmd = cmd & ",attlook4    char(6)                   null,"
        cmd = cmd & "attlook5    char(6)                    null,"
        cmd = cmd & "attlook6    char(6)                    null,"
        ' The name and type are separated by a tab, which SQL treats as whitespace. There is no
        ' trailing comma because the next fragment closes the column list; a column added after
        ' this one needs a comma here.
        cmd = cmd & "attadesrc" & vbTab & "char(30)    null"
        cmd = cmd & ")"
        ' str_tablespdata is appended after the closing parenthesis, so it must be empty or text
        ' the database accepts after a CREATE TABLE column list.
        cmd = cmd & str_tablespdata
        ' Len(cmd) passes the statement length as the text-length argument, so the whole string is
        ' sent. The result code is stored in the shared retcode.
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' On SQL_ERROR, the connection and statement handles go to DescribeError and the statement
        ' is not closed. On any other code, SQLFreeStmt with option 0 (SQL_CLOSE in ODBC) closes
        ' the cursor and drops pending results so ghstmt can be reused by the next statement. The
        ' Sub returns nothing, so callers only see the outcome through retcode.
        If retcode = SQL_ERROR Then DescribeError(ghdbc, ghstmt) Else retcode = SQLFreeStmt(ghstmt, 0)
    End Sub

    ''' <summary>
    ''' Creates audit_event_guest using the same build, execute and close sequence as
    ''' audit_attendance. Calling it when the table already exists ends in the SQL_ERROR branch at
    ''' the bottom.
    ''' </summary>
    Public Sub audit_event_guest_create()
        cmd = "create table audit_event_guest ("
        ' The five header columns are identical to audit_attendance, so code reading the change
        ' details can treat both audit tables alike.
        cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
        cmd = cmd & " changetype            char(6)                  null,"
        cmd = cmd & " changerowtype         char(6)                  null,"
        cmd = cmd & " changedate            " & str_date & "         null,"
        cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
        ' From here on, the columns carry the guest record's fields, all nullable. Name parts and
        ' several codes are fixed-width char, so stored values come back padded to the declared
        ' width.
        cmd = cmd & " guestkey               " & str_numeric & "(13,0)  null,"
        cmd = cmd & " guestdoc               char(1)                    null,"
        cmd = cmd & " guestdate              " & str_date & "           null,"
        cmd = cmd & " guestuid               " & str_varchar & "(30)    null,"
        cmd = cmd & " guestugrp              char(1)                    null,"
        cmd = cmd & " guestevncd             char(10)                   null,"
        cmd = cmd & " guestevent             " & str_varchar & "(110)   null,"
        cmd = cmd & " guestpldge             " & str_money & "          null,"
        cmd = cmd & " guestid                char(10)                   null,"
        cmd = cmd & " guesttitle             char(30)                   null,"
        cmd = cmd & " guestlname             char(55)                   null,"
        cmd = cmd & " guestfname             char(30)                   null,"
        cmd = cmd & " guestmname             char(30)                   null,"
        cmd = cmd & " guestsuffx             char(30)                   null,"
        cmd = cmd & " guestsmash             char(30)                   null,"
        cmd = cmd & " guestntype             char(6)                    null,"
        cmd = cmd & " guestaddr1             " & str_varchar & "(60)    null    ,"
        cmd = cmd & " guestaddr2             " & str_varchar & "(60)    null    ,"
        cmd = cmd & " guestaddr3             " & str_varchar & "(60)    null    ,"
        cmd = cmd & " guestcity              " & str_varchar & "(40)    null    ,"
        cmd = cmd & " gueststate             char(6)               null    ,"
        cmd = cmd & " guestzipcd             char(15)              null    ,"
        cmd = cmd & " guestntag1             " & str_varchar & "(65)                null,"
        cmd = cmd & " guestntag2             " & str_varchar & "(65)                null,"
        cmd = cmd & " guestntag3             " & str_varchar & "(65)                null,"
        cmd = cmd & " guestnprnt             char(1)                    null,"
        cmd = cmd & " guestattnd             char(1)                    null,"
        cmd = cmd & " guestrepof             " & str_varchar & "(110)   null,"
        cmd = cmd & " guestlnkfl             char(2)                    null,"
        cmd = cmd & " guestlnkky             " & str_numeric & "(13,0)  null,"
        cmd = cmd & " guestfnum              char(2)                    null,"
        cmd = cmd & " guestcrdat             " & str_date & "           null,"
        cmd = cmd & " guestcomm              " & str_varchar & "(4000)      null,"
        cmd = cmd & " guestothfl             char(1)         null,"
        cmd = cmd & " guestattfl             char(1)         null,"
        cmd = cmd & " guestphone             " & str_varchar & "(30)     null,"
        cmd = cmd & " guestdupfl             char(1)         null,"
        cmd = cmd & " guestregid             char(10)        null,"
        cmd = cmd & " guestgitmf             char(1)         null,"
        cmd = cmd & " guesttype              char(6)         null,"
        cmd = cmd & " guestcntry             char(6)         null,"
        ' guestemail is char(200), not varchar, so every stored address is padded with spaces to
        ' 200 characters.
        cmd = cmd & " guestemail             char(200)        null,"
        cmd = cmd & " guestdate1    " & str_date & "              null,"
        cmd = cmd & " guestdate2    " & str_date & "              null,"
        cmd = cmd & " guestmny1     " & str_money & "                 null,"
        cmd = cmd & " guestmny2     " & str_money & "                 null,"
        cmd = cmd & " guestnum1     " & str_numeric & "(10,0)         null,"
        cmd = cmd & " guestnum2     " & str_numeric & "(10,0)         null,"
        cmd = cmd & " guestyesno    char(1)               null,"
        cmd = cmd & " guestlook1    char(6)               null,"
        cmd = cmd & " guestlook2    char(6)               null,"
        cmd = cmd & " guestlook3    char(6)               null,"
        cmd = cmd & " guesttext     " & str_varchar & "(255)          null,"
        cmd = cmd & " guestpend         char(1)             null,"
        ' As in the attendance table, the space before "(13,0)" is accepted by SQL, and the
        ' fragments after this line drop their leading space and rely on the preceding comma.
        cmd = cmd & " guestupkey        " & str_numeric & " (13,0) null,"
        cmd = cmd & "guestdate3    " & str_date & "   null,"
        cmd = cmd & "guestdate4    " & str_date & "   null,"
        cmd = cmd & "guestdate5    " & str_date & "   null,"
        cmd = cmd & "guestdate6    " & str_date & "   null,"
        cmd = cmd & "guestdate7    " & str_date & "   null,"
        cmd = cmd & "guestdate8    " & str_date & "   null,"
        cmd = cmd & "guestdate9    " & str_date & "   null,"
        cmd = cmd & "guestdte10    " & str_date & "   null,"
        cmd = cmd & "guestdte11    " & str_date & "   null,"
        cmd = cmd & "guestdte12    " & str_date & "   null,"
        cmd = cmd & "guestmny3     " & str_money & "   null,"
        cmd = cmd & "guestmny4     " & str_money & "   null,"
        cmd = cmd & "guestmny5     " & str_money & "   null,"
        cmd = cmd & "guestmny6     " & str_money & "   null,"
        cmd = cmd & "guestmny7     " & str_money & "   null,"
        cmd = cmd & "guestmny8     " & str_money & "   null,"
        cmd = cmd & "guestmny9     " & str_money & "   null,"
        cmd = cmd & "guestmny10    " & str_money & "   null,"
        cmd = cmd & "guestmny11    " & str_money & "   null,"
        cmd = cmd & "guestmny12    " & str_money & "   null,"
        cmd = cmd & "guestnum3     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "guestnum4     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "guestnum5     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "guestnum6     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "guestnum7     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "guestnum8     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "guestnum9     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "guestnum10    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "guestnum11    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "guestnum12    " & str_numeric & "(10,0)   null,"
        ' The ten guestchk columns are one-character columns, matching attchk1 to attchk10 in the
        ' attendance table.
        cmd = cmd & "guestchk1     char(1)                  null,"
        cmd = cmd & "guestchk2     char(1)                  null,"
        cmd = cmd & "guestchk3     char(1)                  null,"
        cmd = cmd & "guestchk4     char(1)                  null,"
        cmd = cmd & "guestchk5     char(1)                  null,"
        cmd = cmd & "guestchk6     char(1)                  null,"
        cmd = cmd & "guestchk7     char(1)                  null,"
        cmd = cmd & "guestchk8     char(1)                  null,"
        cmd = cmd & "guestchk9     char(1)                  null,"
        cmd = cmd & "guestchk10    char(1)                  null,"
        cmd = cmd & "guesttxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "guesttxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "guesttxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "guesttxt4     " & str_varchar & "(255)   null,"
        ' Here the comma stays at the end of guesttxt5, unlike the split comma in
        ' audit_attendance, so guestadesr follows directly as the last column.
        cmd = cmd & "guesttxt5     " & str_varchar & "(255)   null,"
        ' The tab plus spaces between name and type is plain whitespace to SQL. No comma follows
        ' because the next fragment closes the column list.
        cmd = cmd & "guestadesr" & vbTab & "   char(30)    null"
        cmd = cmd & ")"
        ' The same table suffix as audit_attendance is appended, so both tables get identical
        ' storage text after their column lists.
        cmd = cmd & str_tablespdata
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' Error handling matches audit_attendance: DescribeError on failure, otherwise the
        ' statement is closed with option 0 so ghstmt is ready for the next statement.
        If retcode = SQL_ERROR Then DescribeError(ghdbc, ghstmt) Else retcode = SQLFreeStmt(ghstmt, 0)
    End Sub

End Module
