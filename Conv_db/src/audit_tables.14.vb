''' <summary>
''' Creates two tables, audit_attendance and audit_event_guest, but only when a check on each
''' table's key column reports that the column does not exist yet. Each procedure writes its CREATE
''' TABLE text into the shared cmd variable, one column at a time. The column types come from shared
''' strings (str_numeric, str_date, str_varchar, str_money, str_identity), and str_tablespdata is
''' added after the closing parenthesis. The statement is then run through ODBC on the shared
''' handles ghstmt and ghdbc. Neither procedure returns a value, so callers see an error only
''' through DescribeError, and retcode keeps the last ODBC result.
''' </summary>
Module audit_tables
    ''' <summary>
    ''' Runs at most one CREATE TABLE per call. On a first run the guard reports the column as
    ''' missing and the table is built; on a second run the column exists and nothing happens, so
    ''' calling this again is harmless.
    ''' </summary>
    Public Sub audit_attendance_create()


        ' The test is on the attkey column, not the table name. If audit_attendance already exists
        ' without attkey, the create statement below fails and goes down the error path.
        If Not common.checkforcolumn("attkey", "audit_attendance") Then
            ' cmd is a shared variable, and this assignment replaces whatever text an earlier
            ' statement left in it. Each later line appends one column definition, including its
            ' trailing comma.
            cmd = "create table audit_attendance ("
            ' primarykey is the only NOT NULL column. The identity keyword from str_identity goes
            ' straight after the numeric(13,0) type, so the database numbers audit rows itself and
            ' inserts should leave this column out.
            cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
            ' The four change columns together with primarykey form the fixed audit header. The
            ' att-prefixed columns that follow hold the row data.
            cmd = cmd & " changetype            char(6)                  null,"
            cmd = cmd & " changerowtype         char(6)                  null,"
            cmd = cmd & " changedate            " & str_date & "         null,"
            cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
            cmd = cmd & " attkey               " & str_numeric & "(13,0) null,"
            ' The char(n) columns are fixed-width, so shorter values are padded to n characters
            ' when stored.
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
            ' At 4000 characters this is the widest text column in the table. The exact limit the
            ' varchar type allows depends on what str_varchar expands to.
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
            ' The space between the type and "(13,0)" is accepted by SQL, so attseatkey gets the
            ' same numeric(13,0) type as the other key columns.
            cmd = cmd & " attseatkey           " & str_numeric & " (13,0) null,"
            cmd = cmd & " attid                char(10)   NULL,"
            cmd = cmd & " attpend              char(1)     null,"
            cmd = cmd & " attupkey   " & str_numeric & "(13,0)  null,"
            ' From here the fragments have no leading space. They still parse because the previous
            ' fragment ends in a comma: "null," & "attdate3" gives "null,attdate3".
            cmd = cmd & "attdate3    " & str_date & "   null,"
            cmd = cmd & "attdate4    " & str_date & "   null,"
            cmd = cmd & "attdate5    " & str_date & "   null,"
            cmd = cmd & "attdate6    " & str_date & "   null,"
            cmd = cmd & "attdate7    " & str_date & "   null,"
            cmd = cmd & "attdate8    " & str_date & "   null,"
            cmd = cmd & "attdate9    " & str_date & "   null,"
            ' Together with attdate1 and attdate2, these make twelve date columns. Numbers 10 to
            ' 12 are spelled attdte, not attdate, and insert or select code must use these exact
            ' spellings.
            cmd = cmd & "attdte10    " & str_date & "   null,"
            cmd = cmd & "attdte11    " & str_date & "   null,"
            cmd = cmd & "attdte12    " & str_date & "   null,"

            ' attmny3 to attmny12 continue the two money columns declared above, for twelve money
            ' columns in all.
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
            ' attnum3 to attnum12 continue attnum1 and attnum2 with the same numeric(10,0) type,
            ' which means whole numbers only.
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
            ' attchk1 to attchk10 are ten single-character columns.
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
            ' atttxt1 to atttxt5 are five varchar(255) columns, separate from the single atttext
            ' column above.
            cmd = cmd & "atttxt1     " & str_varchar & "(255)   null,"
            cmd = cmd & "atttxt2     " & str_varchar & "(255)   null,"
            cmd = cmd & "atttxt3     " & str_varchar & "(255)   null,"
            cmd = cmd & "atttxt4     " & str_varchar & "(255)   null,"
            ' This fragment has no trailing comma because the next fragment supplies it: "null" &
            ' ",attlook4" gives "null,attlook4". If you remove the comma from either line, the
            ' statement breaks.
            cmd = cmd & "atttxt5     " & str_varchar & "(255)   null"
            cmd = cmd & ",attlook4    char(6)                   null,"
            cmd = cmd & "attlook5    char(6)                    null,"
            cmd = cmd & "attlook6    char(6)                    null,"
            ' A tab character separates the name from the type, which SQL treats like a space.
            ' This is the last column, so it has no comma before the closing parenthesis on the
            ' next line.
            cmd = cmd & "attadesrc" & vbTab & "char(30)    null"
            cmd = cmd & ")"
            ' str_tablespdata comes after the closing parenthesis, so whatever it holds is placed
            ' in the table-options position of the statement. The + operator joins two strings the
            ' same way & does.
            cmd = cmd + str_tablespdata
            ' Runs the whole statement at once. Len(cmd) passes the text length explicitly, so the
            ' driver does not need a terminator to find the end of the string.
            retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
            ' -1 is SQL_ERROR in ODBC. Every other return code, including success with
            ' informational messages, goes to the Else branch.
            If retcode = -1 Then
                ' DescribeError receives both the connection and statement handles so it can read
                ' the diagnostics recorded for the failed statement.
                DescribeError(ghdbc, ghstmt)
            Else
                ' Option 0 is SQL_CLOSE. It closes any open cursor on ghstmt but keeps the handle,
                ' so the next procedure can use it again. retcode ends up holding this call's
                ' result instead of the execute result.
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the same pattern as audit_attendance_create, with the same audit header and the same
    ''' ODBC error handling, but guarded on the guestkey column of audit_event_guest.
    ''' </summary>
    Public Sub audit_event_guest_create()
        ' As above, the check is on a column, not the table. A table that exists without guestkey
        ' leads to a failed create that is reported through DescribeError.
        If Not common.checkforcolumn("guestkey", "audit_event_guest") Then
            cmd = "create table audit_event_guest ("
            ' This is the same five-column audit header as in audit_attendance, with the identity
            ' primarykey as the only NOT NULL column.
            cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
            cmd = cmd & " changetype            char(6)                  null,"
            cmd = cmd & " changerowtype         char(6)                  null,"
            cmd = cmd & " changedate            " & str_date & "         null,"
            cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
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
            ' The name parts are fixed-width char columns, so a stored value like a 10-letter
            ' surname is padded to 55 characters and may need trimming when read.
            cmd = cmd & " guestlname             char(55)                   null,"
            cmd = cmd & " guestfname             char(30)                   null,"
            cmd = cmd & " guestmname             char(30)                   null,"
            cmd = cmd & " guestsuffx             char(30)                   null,"
            cmd = cmd & " guestsmash             char(30)                   null,"
            cmd = cmd & " guestntype             char(6)                    null,"
            ' The address lines and city are varchar, but state and postal code are fixed-width
            ' char(6) and char(15).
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
            ' guestemail is char(200), not varchar, so every stored address takes up the full 200
            ' characters with padding.
            cmd = cmd & " guestemail             char(200)        null,"

            cmd = cmd & " guestdate1    " & str_date & "              null,"   ' user definable date
            cmd = cmd & " guestdate2    " & str_date & "              null,"   ' user definable date
            cmd = cmd & " guestmny1     " & str_money & "                 null,"   ' user definable dollars
            cmd = cmd & " guestmny2     " & str_money & "                 null,"   ' user definable dollars
            cmd = cmd & " guestnum1     " & str_numeric & "(10,0)         null,"   ' user definable integer
            cmd = cmd & " guestnum2     " & str_numeric & "(10,0)         null,"   ' user definable integer
            cmd = cmd & " guestyesno    char(1)               null,"   ' user definable yesno (default to no)
            cmd = cmd & " guestlook1    char(6)               null,"   ' user definable lookup
            cmd = cmd & " guestlook2    char(6)               null,"   ' user definable lookup
            cmd = cmd & " guestlook3    char(6)               null,"   ' user definable lookup
            cmd = cmd & " guesttext     " & str_varchar & "(255)          null,"   ' user definable text
            cmd = cmd & " guestpend         char(1)             null,"
            ' As in the attendance table, the space before "(13,0)" does no harm, and guestupkey
            ' is a numeric(13,0) column.
            cmd = cmd & " guestupkey        " & str_numeric & " (13,0) null,"
            ' The fragments lose their leading space here and rely on the trailing comma of the
            ' line before, as in the attendance table.
            cmd = cmd & "guestdate3    " & str_date & "   null,"
            cmd = cmd & "guestdate4    " & str_date & "   null,"
            cmd = cmd & "guestdate5    " & str_date & "   null,"
            cmd = cmd & "guestdate6    " & str_date & "   null,"
            cmd = cmd & "guestdate7    " & str_date & "   null,"
            cmd = cmd & "guestdate8    " & str_date & "   null,"
            cmd = cmd & "guestdate9    " & str_date & "   null,"
            ' The tenth to twelfth dates are spelled guestdte, not guestdate, and any code that
            ' names these columns must match that spelling.
            cmd = cmd & "guestdte10    " & str_date & "   null,"
            cmd = cmd & "guestdte11    " & str_date & "   null,"
            cmd = cmd & "guestdte12    " & str_date & "   null,"

            ' guestmny3 to guestmny12 extend the two money columns above to twelve.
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
            ' guestnum3 to guestnum12 bring the numeric(10,0) columns to twelve.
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
            ' guestchk1 to guestchk10 are ten single-character columns.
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
            ' guesttxt1 to guesttxt5 are five varchar(255) columns, apart from guesttext.
            cmd = cmd & "guesttxt1     " & str_varchar & "(255)   null,"
            cmd = cmd & "guesttxt2     " & str_varchar & "(255)   null,"
            cmd = cmd & "guesttxt3     " & str_varchar & "(255)   null,"
            cmd = cmd & "guesttxt4     " & str_varchar & "(255)   null,"
            cmd = cmd & "guesttxt5     " & str_varchar & "(255)   null,"
            ' The tab and spaces only separate the name from its type. As the final column it has
            ' no comma, because the next line closes the list.
            cmd = cmd & "guestadesr" & vbTab & "   char(30)    null"
            cmd = cmd & ")"
            ' The same table-options text used for audit_attendance goes after the closing
            ' parenthesis here.
            cmd = cmd + str_tablespdata
            retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
            ' The only return value treated as a failure is -1 (SQL_ERROR).
            If retcode = -1 Then
                DescribeError(ghdbc, ghstmt)
            Else
                ' SQL_CLOSE (option 0) leaves ghstmt allocated and ready for whatever statement
                ' the caller runs next.
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            End If

        End If
    End Sub
End Module
