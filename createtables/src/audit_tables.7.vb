' Builds and runs the SQL statements that create two audit tables, audit_nationality and
' audit_phone, each as one long CREATE TABLE string. Both subs follow the same steps. Each sets
' the cmd variable to the table header, appends one column definition per line, and appends
' str_tablespdata after the closing parenthesis. It then sends the text through the ODBC
' SQLExecDirect call on the ghstmt statement handle. Date, money, variable text and numeric types
' and the identity marker come from the str_ variables, so the SQL produced depends on how those
' are set before either sub runs.
Option Strict Off
Option Explicit On
Partial Module audit_tables

    '   AUDIT_NATIONALITY

    Public Sub audit_nationality_create()

        ' cmd is not declared in this sub, so it is state shared beyond it; this plain assignment
        ' resets it, which keeps text from any earlier statement out of this one.
        cmd = "create table audit_nationality ("
        ' The key is the only column declared not null. numeric(13,0) holds whole numbers of up to
        ' 13 digits, for example 9999999999999, with no decimal places. Whatever str_identity
        ' holds is placed between the type and the not null constraint.
        cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"

        ' standard audit fields

        cmd = cmd & " changetype            char(6)                  null,"
        ' changetype and changerowtype are fixed-width char(6), so under standard char rules a
        ' shorter value such as a three-letter code is stored padded with trailing blanks to six
        ' characters.
        cmd = cmd & " changerowtype         char(6)                  null,"
        cmd = cmd & " changedate            " & str_date & "         null,"
        ' Every fragment ends in a comma that separates it from the next column. Adding or
        ' removing a column means keeping that comma on every line except the last one before the
        ' closing parenthesis.
        cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"

        ' table specific fields

        cmd = cmd & " natkey       " & str_numeric & "(13,0)         null,"
        ' natid is fixed at 10 characters, while natuserid below is variable length up to 30, the
        ' same size as the changeuser audit column.
        cmd = cmd & " natid        char(10)              null,"
        cmd = cmd & " natdoc       char(1)               null    ,"
        cmd = cmd & " natdate      " & str_date & "              null    ,"
        cmd = cmd & " natuserid    " & str_varchar & "(30)       null,"
        cmd = cmd & " natugroup    char(1)               null    ,"
        cmd = cmd & " nattype      char(6)               null,"
        cmd = cmd & " natcntry     char(6)               null,"
        cmd = cmd & " natstart     " & str_date & "      null    ,"
        cmd = cmd & " natstop      " & str_date & "      null    ,"
        cmd = cmd & " natsource    char(6)               null,"
        ' numeric(10,0) allows integers up to 9999999999, three digits fewer than the 13-digit key
        ' columns, so a key value cannot always be stored here.
        cmd = cmd & " natpoint    " & str_numeric & "(10,0) null    ,"
        cmd = cmd & " natfnum      char(2)               null    ,"
        cmd = cmd & " natcrdate    " & str_date & "              null    ,"
        ' natcomm allows up to 4000 characters, far wider than the 255-character text columns that
        ' follow.
        cmd = cmd & " natcomm      " & str_varchar & "(4000)          null    ,"
        cmd = cmd & " natdate1     " & str_date & "              null,"
        cmd = cmd & " natdate2     " & str_date & "              null,"
        cmd = cmd & " natmny1      " & str_money & "                 null,"
        cmd = cmd & " natmny2      " & str_money & "                 null,"
        cmd = cmd & " natnum1      " & str_numeric & "(10,0)         null,"
        cmd = cmd & " natnum2      " & str_numeric & "(10,0)         null,"
        cmd = cmd & " natyesno     char(1)               null,"
        cmd = cmd & " natlook1     char(6)               null,"
        cmd = cmd & " natlook2     char(6)               null,"
        cmd = cmd & " natlook3     char(6)               null,"
        cmd = cmd & " nattext      " & str_varchar & "(255)          null,"
        ' From here the fragments have no leading space. The SQL still parses because the previous
        ' fragment ends in a comma, which the column name follows directly.
        cmd = cmd & "natdate3    " & str_date & "   null,"
        cmd = cmd & "natdate4    " & str_date & "   null,"
        cmd = cmd & "natdate5    " & str_date & "   null,"
        cmd = cmd & "natdate6    " & str_date & "   null,"
        cmd = cmd & "natdate7    " & str_date & "   null,"
        cmd = cmd & "natdate8    " & str_date & "   null,"
        cmd = cmd & "natdate9    " & str_date & "   null,"
        ' The tenth to twelfth date columns are spelled natdte10 to natdte12, so names built by
        ' continuing the natdate1 pattern would not match them.
        cmd = cmd & "natdte10    " & str_date & "   null,"
        cmd = cmd & "natdte11    " & str_date & "   null,"
        cmd = cmd & "natdte12    " & str_date & "   null,"
        cmd = cmd & "natmny3     " & str_money & "   null,"
        cmd = cmd & "natmny4     " & str_money & "   null,"
        cmd = cmd & "natmny5     " & str_money & "   null,"
        cmd = cmd & "natmny6     " & str_money & "   null,"
        cmd = cmd & "natmny7     " & str_money & "   null,"
        cmd = cmd & "natmny8     " & str_money & "   null,"
        cmd = cmd & "natmny9     " & str_money & "   null,"
        cmd = cmd & "natmny10    " & str_money & "   null,"
        cmd = cmd & "natmny11    " & str_money & "   null,"
        cmd = cmd & "natmny12    " & str_money & "   null,"
        cmd = cmd & "natnum3     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "natnum4     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "natnum5     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "natnum6     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "natnum7     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "natnum8     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "natnum9     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "natnum10    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "natnum11    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "natnum12    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "natchk1     char(1)                   null,"
        cmd = cmd & "natchk2     char(1)                   null,"
        cmd = cmd & "natchk3     char(1)                   null,"
        cmd = cmd & "natchk4     char(1)                   null,"
        cmd = cmd & "natchk5     char(1)                   null,"
        cmd = cmd & "natchk6     char(1)                   null,"
        cmd = cmd & "natchk7     char(1)                   null,"
        cmd = cmd & "natchk8     char(1)                   null,"
        cmd = cmd & "natchk9     char(1)                   null,"
        cmd = cmd & "natchk10    char(1)                   null,"
        cmd = cmd & "nattxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "nattxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "nattxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "nattxt4     " & str_varchar & "(255)   null,"
        ' The last column ends with the closing parenthesis instead of a comma; a trailing comma
        ' here would make the CREATE TABLE statement fail.
        cmd = cmd & "nattxt5     " & str_varchar & "(255)   null  )"
        ' str_tablespdata is appended after the column list, so whatever it holds must be valid
        ' after the closing parenthesis of a CREATE TABLE statement.
        cmd = cmd & str_tablespdata

        ' Len(cmd) passes the character count of the whole statement as its length, so the
        ' complete string runs in one execution on ghstmt.
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))

        ' Only SQL_ERROR is treated as failure. Other return codes, such as SQL_SUCCESS_WITH_INFO,
        ' fall to the Else branch and are handled like success.
        If retcode = SQL_ERROR Then
            ' On failure the error goes to DescribeError with both the connection and statement
            ' handles, and SQLFreeStmt is skipped. The sub returns no status, so the caller learns
            ' of the failure only through what DescribeError does.
            DescribeError(ghdbc, ghstmt)
        Else
            ' Option 0 is SQL_CLOSE, which closes any open cursor and discards pending results on
            ' ghstmt while keeping the handle allocated for the next statement.
            retcode = SQLFreeStmt(ghstmt, 0)
        End If

    End Sub

    '   AUDIT_PHONE

    Public Sub audit_phone_create()

        ' Follows the same build-and-execute steps as audit_nationality_create, again reusing cmd
        ' and ghstmt. The two subs differ only in table name and table-specific columns.
        cmd = "create table audit_phone ("
        cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"

        ' standard audit fields

        cmd = cmd & " changetype            char(6)                  null,"
        cmd = cmd & " changerowtype         char(6)                  null,"
        cmd = cmd & " changedate            " & str_date & "         null,"
        cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"

        ' table specific fields

        cmd = cmd & " phnkey       " & str_numeric & "(13,0)         null,"
        ' The phone columns up to phntext follow the same order and sizes as the matching
        ' nationality columns, except that phnnumber, phnrest and phntzone stand where the
        ' nationality table has its country and start and stop date columns.
        cmd = cmd & " phnid        char(10)              null,"
        cmd = cmd & " phndoc       char(1)               null,"
        cmd = cmd & " phndate      " & str_date & "      null,"
        cmd = cmd & " phnuserid    " & str_varchar & "(30)       null,"
        cmd = cmd & " phnugroup    char(1)               null,"
        ' phnnumber is fixed-width char(70), so a short number is stored blank-padded to 70
        ' characters.
        cmd = cmd & " phnnumber    char(70)              null    ,"
        cmd = cmd & " phntype      char(6)               null,"
        cmd = cmd & " phnrest      char(6)               null,"
        cmd = cmd & " phntzone     char(3)               null    ,"
        cmd = cmd & " phnsource    char(6)               null,"
        cmd = cmd & " phnpoint     " & str_numeric & "(10,0) null    ,"
        cmd = cmd & " phnfnum      char(2)               null,"
        cmd = cmd & " phncrdate    " & str_date & "      null,"
        cmd = cmd & " phncomm      " & str_varchar & "(4000)     null,"
        cmd = cmd & " phndate1     " & str_date & "      null,"
        cmd = cmd & " phndate2     " & str_date & "      null,"
        cmd = cmd & " phnmny1      " & str_money & "                 null,"
        cmd = cmd & " phnmny2      " & str_money & "                 null,"
        cmd = cmd & " phnnum1      " & str_numeric & "(10,0)         null,"
        cmd = cmd & " phnnum2      " & str_numeric & "(10,0)         null,"
        cmd = cmd & " phnyesno     char(1)               null,"
        cmd = cmd & " phnlook1     char(6)               null,"
        cmd = cmd & " phnlook2     char(6)               null,"
        cmd = cmd & " phnlook3     char(6)               null,"
        cmd = cmd & " phntext      " & str_varchar & "(255)          null,"
        cmd = cmd & " phnpend      char(1)             null,"
        cmd = cmd & " phnpubfl     char(1)             null,"
        ' phnupkey, phnaddrkey and phnlnkphn use numeric(13,0), the same precision as the key
        ' columns, so any 13-digit key value fits without loss.
        cmd = cmd & " phnupkey     " & str_numeric & "(13,0)         null,"
        cmd = cmd & " phnaddrkey   " & str_numeric & "(13,0)         null,"
        cmd = cmd & " phnlnkphn    " & str_numeric & "(13,0)         null,"
        cmd = cmd & " phndncflg    char(1)           null,"
        ' Twenty single-character columns phnmc1 to phnmc20 follow. The wider spacing from phnmc3
        ' on changes nothing, because whitespace between a column name and its type is not
        ' significant.
        cmd = cmd & " phnmc1       char(1)                        null,"
        cmd = cmd & " phnmc2       char(1)                        null,"
        cmd = cmd & " phnmc3                char(1)                        null,"
        cmd = cmd & " phnmc4                char(1)                        null,"
        cmd = cmd & " phnmc5                char(1)                        null,"
        cmd = cmd & " phnmc6                char(1)                        null,"
        cmd = cmd & " phnmc7                char(1)                        null,"
        cmd = cmd & " phnmc8                char(1)                        null,"
        cmd = cmd & " phnmc9                char(1)                        null,"
        cmd = cmd & " phnmc10               char(1)                        null,"
        cmd = cmd & " phnmc11               char(1)                        null,"
        cmd = cmd & " phnmc12               char(1)                        null,"
        cmd = cmd & " phnmc13               char(1)                        null,"
        cmd = cmd & " phnmc14               char(1)                        null,"
        cmd = cmd & " phnmc15               char(1)                        null,"
        cmd = cmd & " phnmc16               char(1)                        null,"
        cmd = cmd & " phnmc17               char(1)                        null,"
        cmd = cmd & " phnmc18               char(1)                        null,"
        cmd = cmd & " phnmc19               char(1)                        null,"
        cmd = cmd & " phnmc20               char(1)                        null,"
        ' As in audit_nationality, fragments from here have no leading space and rely on the comma
        ' that ends the previous fragment.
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
        cmd = cmd & "phnchk1     char(1)                   null,"
        cmd = cmd & "phnchk2     char(1)                   null,"
        cmd = cmd & "phnchk3     char(1)                   null,"
        cmd = cmd & "phnchk4     char(1)                   null,"
        cmd = cmd & "phnchk5     char(1)                   null,"
        cmd = cmd & "phnchk6     char(1)                   null,"
        cmd = cmd & "phnchk7     char(1)                   null,"
        cmd = cmd & "phnchk8     char(1)                   null,"
        cmd = cmd & "phnchk9     char(1)                   null,"
        cmd = cmd & "phnchk10    char(1)                   null,"
        cmd = cmd & "phntxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "phntxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "phntxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "phntxt4     " & str_varchar & "(255)   null,"
        cmd = cmd & "phntxt5     " & str_varchar & "(255)   null,"
        ' vbTab puts a tab between phnadesrc and its type, which SQL treats as whitespace like the
        ' spaces elsewhere. This column also carries the closing parenthesis, so a new column must
        ' go before it, with a comma added here.
        cmd = cmd & "phnadesrc" & vbTab & "char(30)    null   )"
        ' The same str_tablespdata clause as the nationality table is appended, so both audit
        ' tables get identical trailing options.
        cmd = cmd & str_tablespdata

        ' Runs the statement on the same ghstmt handle used by audit_nationality_create.
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))

        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            ' As in the first sub, the statement is closed only after success, leaving ghstmt
            ' ready for later statements.
            retcode = SQLFreeStmt(ghstmt, 0)
        End If

    End Sub

End Module
