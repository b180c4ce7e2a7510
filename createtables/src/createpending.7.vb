' Builds and runs the CREATE TABLE statements for two tables, event_guest_pending and
' event_income_pending, and both follow one pattern. Each table has an identity key, a set of
' named columns, a block of numbered spare date, money, number, check and text columns, and a
' trailing storage fragment. Each routine assembles its DDL in the shared cmd string, splicing in
' dialect-dependent type and clause text from the str_* variables, then runs it with ODBC
' SQLExecDirect on the shared statement handle ghstmt. On error it reports through DescribeError;
' otherwise it closes the statement and calls grant_default_tables for the new table. Both
' routines need ghdbc and ghstmt to be allocated and connected beforehand, and both overwrite cmd
' and retcode.
Partial Module createpending

    ''' <summary>
    ''' Creates event_guest_pending; if the table already exists, the create statement fails, the
    ''' error goes to DescribeError and no grant is attempted.
    ''' </summary>
    Public Sub event_guest_pending_create()
        ' cmd is assigned here rather than appended to, which discards any text left from an
        ' earlier statement; every later line appends, and each column fragment ends with a comma
        ' so the next one can follow.
        cmd = " create table event_guest_pending ("
        ' The key's generation syntax comes from str_identity, and it is declared not null because
        ' the constraint at the end makes it the primary key.
        cmd = cmd & " guestkey               " & str_numeric & "(13,0) " & str_identity & " not null,"
        cmd = cmd & " guestdoc               char(1)                    null,"
        cmd = cmd & " guestdate              " & str_date & "           null,"
        ' The null keyword for guestuid comes from two variables, one before the default clause
        ' and one after it, so where nullability appears relative to the default depends on which
        ' variable carries text; the default expression itself is whatever str_df_user holds.
        cmd = cmd & " guestuid               " & str_varchar & "(30)    " & str_SQLNull & " default(" & str_df_user & ") " & str_OracleNull & ","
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
        cmd = cmd & " guestntag1             varchar(65)                null,"
        cmd = cmd & " guestntag2             varchar(65)                null,"
        cmd = cmd & " guestntag3             varchar(65)                null,"
        cmd = cmd & " guestnprnt             char(1)                    null,"
        cmd = cmd & " guestattnd             char(1)                    null,"
        cmd = cmd & " guestrepof             " & str_varchar & "(110)   null,"
        cmd = cmd & " guestlnkfl             char(2)                    null,"
        ' guestlnkky uses the same numeric(13,0) as guestkey, so any value generated for guestkey
        ' fits in it.
        cmd = cmd & " guestlnkky             " & str_numeric & "(13,0)  null,"
        cmd = cmd & " guestfnum              char(2)                    null,"
        cmd = cmd & " guestcrdat             " & str_date & "           null,"
        cmd = cmd & " guestcomm              " & str_varchar & "(4000)   null,"
        cmd = cmd & " guestothfl             char(1)                    null,"
        cmd = cmd & " guestattfl             char(1)                    null,"
        cmd = cmd & " guestphone             " & str_varchar & "(30)    null,"
        cmd = cmd & " guestdupfl             char(1)                    null,"
        cmd = cmd & " guestregid             char(10)                   null,"
        cmd = cmd & " guestgitmf             char(1)                    null,"
        cmd = cmd & " guesttype              char(6)                    null,"
        cmd = cmd & " guestcntry             char(6)                    null,"
        cmd = cmd & " guestemail             char(200)                   null,"
        ' From here on the columns use generic numbered names; dates, money and numbers 1 and 2
        ' start series that continue below from 3 through 12.
        cmd = cmd & " guestdate1                        " & str_date & "      null,"
        cmd = cmd & " guestdate2                        " & str_date & "      null,"
        cmd = cmd & " guestmny1                         " & str_money & "     null,"
        cmd = cmd & " guestmny2                         " & str_money & "     null,"
        cmd = cmd & " guestnum1                         " & str_numeric & " (10,0) null,"
        cmd = cmd & " guestnum2                         " & str_numeric & " (10,0) null,"
        cmd = cmd & " guestyesno                        char(1)               null,"
        cmd = cmd & " guestlook1                        char(6)               null,"
        cmd = cmd & " guestlook2                        char(6)               null,"
        cmd = cmd & " guestlook3                        char(6)               null,"
        cmd = cmd & " guesttext                         " & str_varchar & " (255) null,   "
        cmd = cmd & " guestpend                         char(1)                   null,"
        ' guestupkey is also numeric(13,0), matching the width of the identity key.
        cmd = cmd & " guestupkey                        " & str_numeric & " (13,0) null,"
        ' These fragments have no leading space, which still gives valid SQL because the previous
        ' fragment ends with a comma; from ten onward the name shortens to guestdte10, which keeps
        ' it at ten characters like guestmny10 and guestnum10.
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
        ' The ten check columns take 'N' when an insert omits them, but they stay nullable, so an
        ' explicit null is still stored as null.
        cmd = cmd & "guestchk1     char(1) default('N')     null,"
        cmd = cmd & "guestchk2     char(1) default('N')     null,"
        cmd = cmd & "guestchk3     char(1) default('N')     null,"
        cmd = cmd & "guestchk4     char(1) default('N')     null,"
        cmd = cmd & "guestchk5     char(1) default('N')     null,"
        cmd = cmd & "guestchk6     char(1) default('N')     null,"
        cmd = cmd & "guestchk7     char(1) default('N')     null,"
        cmd = cmd & "guestchk8     char(1) default('N')     null,"
        cmd = cmd & "guestchk9     char(1) default('N')     null,"
        cmd = cmd & "guestchk10    char(1) default('N')     null,"
        cmd = cmd & "guesttxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "guesttxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "guesttxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "guesttxt4     " & str_varchar & "(255)   null,"
        cmd = cmd & "guesttxt5     " & str_varchar & "(255)   null,"
        ' A vbTab separates name and type here, which SQL reads as ordinary whitespace; this is
        ' the last column and keeps the trailing comma that the constraint clause after it needs.
        cmd = cmd & "guestadesr" & vbTab & "char(30)    null,"
        ' The first closing parenthesis ends the key column list and the second closes the column
        ' list opened by the create table text.
        cmd = cmd & " constraint pk_event_guest_pending primary key (guestkey))"
        ' str_tablespdata is appended after the column list has closed, which is where table-level
        ' storage options belong.
        cmd = cmd & str_tablespdata

        ' The statement length is passed explicitly with Len(cmd), and the text runs at once on
        ' ghstmt with no separate prepare step.
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' -1 is the ODBC SQL_ERROR code; any other return, including success with info, takes the
        ' Else branch.
        If retcode = -1 Then
            ' DescribeError receives both the connection and statement handles, and on this path
            ' the statement is not closed.
            Call DescribeError(ghdbc, ghstmt)

        Else
            ' Option 0 is SQL_CLOSE, which closes any open cursor and discards pending results so
            ' ghstmt can be reused; the returned code is stored but not checked.
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)

            ' Privileges are granted only on this branch, so a failed create never tries to grant
            ' on a table that does not exist.
            grant_default_tables("event_guest_pending")
        End If

    End Sub
    ''' <summary>
    ''' Creates event_income_pending with the same pattern as the guest table: identity key, user
    ''' default, named columns, numbered spare columns, storage fragment, then the same execute,
    ''' error and grant handling.
    ''' </summary>
    Public Sub event_income_pending_create()
        cmd = " create table event_income_pending ("
        ' einckey is generated the same way as guestkey and is likewise the only column named in
        ' the primary key.
        cmd = cmd & " einckey               " & str_numeric & "(13,0) " & str_identity & " not null,"
        cmd = cmd & " eincdoc               char(1)                    null,"
        cmd = cmd & " eincdate              " & str_date & "           null,"
        ' eincuserid gets the same user default and the same split null keyword as guestuid.
        cmd = cmd & " eincuserid            " & str_varchar & "(30)    " & str_SQLNull & " default(" & str_df_user & ") " & str_OracleNull & ","
        cmd = cmd & " eincugroup            char(1)                    null,"
        cmd = cmd & " eincevncod            char(10)                    null,"
        cmd = cmd & " eincevent             " & str_varchar & "(110)   null,"
        cmd = cmd & " eincpaid              " & str_money & "          null,"
        cmd = cmd & " eincpddate            " & str_date & "           null,"
        ' eincgiftky and einclnkky are numeric(13,0), the same width as the identity keys, so key
        ' values of that size fit.
        cmd = cmd & " eincgiftky            " & str_numeric & "(13,0)  null,"
        cmd = cmd & " einclnkfl             char(2)                    null,"
        cmd = cmd & " einclnkky             " & str_numeric & "(13,0)  null,"
        cmd = cmd & " eincfnum              char(2)                    null,"
        cmd = cmd & " einccrdate            " & str_date & "           null,"
        cmd = cmd & " einccomm              " & str_varchar & "(4000)   null,"
        cmd = cmd & " eincothrfl            char(1)                    null,"
        cmd = cmd & " einctender            char(6)                    null,"
        cmd = cmd & " eincccflag            char(1)                    null,"
        cmd = cmd & " eincchckno            char(12)                   null    ,"
        cmd = cmd & " eincaba               char(10)                   null    ,"
        cmd = cmd & " eincdepost            char(10)                   null    ,"
        cmd = cmd & " eincdate1             " & str_date & "      null,"
        cmd = cmd & " eincdate2             " & str_date & "      null,"
        cmd = cmd & " eincmny1              " & str_money & "     null,"
        cmd = cmd & " eincmny2              " & str_money & "     null,"
        cmd = cmd & " eincnum1              " & str_numeric & " (10,0) null,"
        cmd = cmd & " eincnum2              " & str_numeric & " (10,0) null,"
        cmd = cmd & " eincyesno             char(1)               null,"
        cmd = cmd & " einclook1             char(6)               null,"
        cmd = cmd & " einclook2             char(6)               null,"
        cmd = cmd & " einclook3             char(6)               null,"
        cmd = cmd & " einctext              " & str_varchar & " (255) null,   "
        cmd = cmd & " eincsecflg            char(1)    null, "
        cmd = cmd & " eincgikflg            char(1)    null,"
        cmd = cmd & " eincgiftfl            char(1)    null,"
        cmd = cmd & " eincduesfl            char(1)    null,   "
        cmd = cmd & " eincpend              char(1)                          null,"
        cmd = cmd & " eincupkey             " & str_numeric & " (13,0)       null,"
        ' numeric(2,0) allows whole numbers from -99 to 99 only, so a larger count would be
        ' rejected by the database.
        cmd = cmd & " eincccfail         " & str_numeric & "(2,0) null,"
        ' As in the guest table, these fragments rely on the preceding comma instead of a leading
        ' space, and from ten onward the names switch to eincdte10 to stay at ten characters.
        cmd = cmd & "eincdate3    " & str_date & "   null,"
        cmd = cmd & "eincdate4    " & str_date & "   null,"
        cmd = cmd & "eincdate5    " & str_date & "   null,"
        cmd = cmd & "eincdate6    " & str_date & "   null,"
        cmd = cmd & "eincdate7    " & str_date & "   null,"
        cmd = cmd & "eincdate8    " & str_date & "   null,"
        cmd = cmd & "eincdate9    " & str_date & "   null,"
        cmd = cmd & "eincdte10    " & str_date & "   null,"
        cmd = cmd & "eincdte11    " & str_date & "   null,"
        cmd = cmd & "eincdte12    " & str_date & "   null,"
        cmd = cmd & "eincmny3     " & str_money & "   null,"
        cmd = cmd & "eincmny4     " & str_money & "   null,"
        cmd = cmd & "eincmny5     " & str_money & "   null,"
        cmd = cmd & "eincmny6     " & str_money & "   null,"
        cmd = cmd & "eincmny7     " & str_money & "   null,"
        cmd = cmd & "eincmny8     " & str_money & "   null,"
        cmd = cmd & "eincmny9     " & str_money & "   null,"
        cmd = cmd & "eincmny10    " & str_money & "   null,"
        cmd = cmd & "eincmny11    " & str_money & "   null,"
        cmd = cmd & "eincmny12    " & str_money & "   null,"
        cmd = cmd & "eincnum3     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "eincnum4     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "eincnum5     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "eincnum6     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "eincnum7     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "eincnum8     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "eincnum9     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "eincnum10    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "eincnum11    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "eincnum12    " & str_numeric & "(10,0)   null,"
        ' These checks use the same nullable 'N' default as guestchk1 through guestchk10.
        cmd = cmd & "eincchk1     char(1) default('N')     null,"
        cmd = cmd & "eincchk2     char(1) default('N')     null,"
        cmd = cmd & "eincchk3     char(1) default('N')     null,"
        cmd = cmd & "eincchk4     char(1) default('N')     null,"
        cmd = cmd & "eincchk5     char(1) default('N')     null,"
        cmd = cmd & "eincchk6     char(1) default('N')     null,"
        cmd = cmd & "eincchk7     char(1) default('N')     null,"
        cmd = cmd & "eincchk8     char(1) default('N')     null,"
        cmd = cmd & "eincchk9     char(1) default('N')     null,"
        cmd = cmd & "eincchk10    char(1) default('N')     null,"
        cmd = cmd & "einctxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "einctxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "einctxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "einctxt4     " & str_varchar & "(255)   null,"
        cmd = cmd & "einctxt5     " & str_varchar & "(255)   null,"
        ' This is the last column, so its trailing comma is what lets the constraint clause
        ' follow, exactly as with guestadesr.
        cmd = cmd & "eincadesrc" & vbTab & "char(30)    null,"
        ' The constraint name differs from pk_event_guest_pending, so the two tables can coexist
        ' without a name clash; the double parenthesis closes the key list and then the column
        ' list.
        cmd = cmd & " constraint pk_event_income_pending primary key (einckey))"
        ' The same storage fragment as the guest table is appended after the closing parenthesis.
        cmd = cmd & str_tablespdata

        ' The shared handle ghstmt is reused here, which depends on any earlier statement having
        ' been closed with SQLFreeStmt first.
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' Only -1 counts as failure; every other return code is handled as success.
        If retcode = -1 Then
            Call DescribeError(ghdbc, ghstmt)

        Else
            ' Closing the statement here leaves ghstmt ready for whatever statement the caller
            ' runs next.
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)

            ' The grant runs only after a successful create of event_income_pending.
            grant_default_tables("event_income_pending")
        End If

    End Sub
End Module
