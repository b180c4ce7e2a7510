' Builds and runs the CREATE TABLE statements for sixteen event-related tables, with one public
' function per table, each sent as a single DDL command through ODBC. Every function writes its
' statement into the shared cmd variable column by column. Type names come from str_numeric,
' str_date, str_varchar and str_money, the key's clause from str_identity, and str_tablespdata is
' appended after the closing parenthesis. The text goes to ODBC32.SQLExecDirect on the shared
' statement handle ghstmt. On a -1 result the handles go to odbcutil.DescribeError; otherwise
' SQLFreeStmt closes the statement so the next function can reuse ghstmt. Because cmd, ghstmt and
' retcode are shared, calls must run one at a time; eleven functions act only when ctype_Renamed
' is 0, and five ignore it.
Option Strict Off
Option Explicit On
''' <summary>
''' The module holds no fields of its own, so each create function starts from whatever the shared
''' cmd, retcode and handle variables hold. Callers invoke the functions directly by name, in any
''' order, but only one at a time.
''' </summary>
Module Events

    ''' <summary>
    ''' Builds the expenses table only when ctype_Renamed is 0. Any other value skips straight to
    ''' the True assignment, so the caller gets -1 (True as a Short) without any SQL being sent. A
    ''' failed execute jumps past that assignment and leaves the result at 0. That makes this the
    ''' one function here whose return value tells success from failure. The argument is never
    ''' written, so passing it ByRef has no effect on the caller's variable.
    ''' </summary>
    Public Function expenses_create(ByRef ctype_Renamed As Short) As Short
        If ctype_Renamed = 0 Then
            ' The following lines only append, so this reset is what keeps the previous table's
            ' text out of the statement. Without it, the shared cmd would still hold the last
            ' statement built by another function, and the two would be sent to the database as
            ' one command.
            cmd = ""
            cmd = cmd & " create table expenses ("
            ' Key column pattern used by every table here: str_numeric supplies the type name and
            ' "(13,0)" gives up to 13 digits with no decimals, e.g. 9,999,999,999,999.
            ' str_identity is spliced between the precision and "not null", so whatever clause
            ' that variable holds decides how expkey gets its values.
            cmd = cmd & " expkey               " & str_numeric & "(13,0) " & str_identity & " not null,"
            cmd = cmd & " expdoc               char(1)                    null,"
            cmd = cmd & " expdate              " & str_date & "           null,"
            cmd = cmd & " expuserid            " & str_varchar & "(30)    null,"
            cmd = cmd & " expugroup            char(1)                    null,"
            ' exptype is one of the required char(6) code columns. A value shorter than six
            ' characters is stored space-padded to six, as char is fixed-length.
            cmd = cmd & " exptype              char(6)                    not null,"
            cmd = cmd & " expitem              " & str_varchar & "(65)    null,"
            ' expcost, and expestcost further down, are money columns declared not null with no
            ' DEFAULT in the statement. Every insert must therefore supply a value for them, even
            ' if it is zero.
            cmd = cmd & " expcost              " & str_money & "          not null,"
            cmd = cmd & " expexpdate           " & str_date & "           null,"
            cmd = cmd & " expvendor            " & str_varchar & "(110)   null,"
            cmd = cmd & " expaccount           " & str_varchar & "(30)    null,"
            ' explnkfil and explnkkey form a pair: a two-character code and a numeric(13,0) value,
            ' both required in this table. explnkkey has the same precision as the identity keys,
            ' so any key value fits. Several other tables in this module let their two-character
            ' link column be null.
            cmd = cmd & " explnkfil            char(2)                    not null,"
            cmd = cmd & " explnkkey            " & str_numeric & "(13,0)  not null,"
            cmd = cmd & " expfnum              char(2)                    null,"
            cmd = cmd & " expcrdate            " & str_date & "           null,"
            ' Comment text is capped at 4000 characters by the declared varchar length. The
            ' trailing space after the comma inside the literal has no effect on the parsed column
            ' list.
            cmd = cmd & " expcomm              " & str_varchar & "(4000)   null, "
            cmd = cmd & " expothrfl            char(1)                    not null,"
            cmd = cmd & " expestcost           " & str_money & "          not null,"
            ' expevncode is char(10) not null, the same width as evntcode in event_create, so a
            ' code copied from an event row fits without truncation.
            cmd = cmd & " expevncode           char(10)                   not null,"
            cmd = cmd & " expevent             " & str_varchar & "(110)   null,"
            cmd = cmd & " expactvty            " & str_varchar & "(110)   null,"
            ' The first generic block starts here: two dates, two money values, two numbers, a
            ' yes/no flag, three lookup codes and a text column. The wide padding inside these
            ' literals changes only the layout of the generated SQL text, not its meaning.
            cmd = cmd & " expdate1             " & str_date & "      null,"
            cmd = cmd & " expdate2                        " & str_date & "      null,"
            cmd = cmd & " expmny1                         " & str_money & "     null,"
            cmd = cmd & " expmny2                         " & str_money & "     null,"
            ' A space between the type name and " (10,0)" is accepted by SQL parsers.
            ' numeric(10,0) holds whole numbers up to 9,999,999,999.
            cmd = cmd & " expnum1                         " & str_numeric & " (10,0) null,"
            cmd = cmd & " expnum2                         " & str_numeric & " (10,0) null,"
            ' expyesno is required, while the generic date, money and number columns around it are
            ' nullable. An insert that fills only the generic values must still provide this flag.
            cmd = cmd & " expyesno                        char(1)           not null,"
            cmd = cmd & " explook1                        char(6)               null,"
            cmd = cmd & " explook2                        char(6)               null,"
            cmd = cmd & " explook3                        char(6)               null,"
            ' This literal ends with a comma and spaces, and the following literals start with no
            ' space. The comma alone separates the columns, so "null,   expdate3" and
            ' "null,expdate3" parse the same. Dropping the comma from any line would merge the
            ' next column name into the previous definition.
            cmd = cmd & " exptext                         " & str_varchar & " (255) null,   "
            ' Second generic block: date3 to date9, then dte10 to dte12, so the table has twelve
            ' date columns in all. Code that builds names as "expdate" plus a number will not find
            ' the last three.
            cmd = cmd & "expdate3    " & str_date & "   null,"
            cmd = cmd & "expdate4    " & str_date & "   null,"
            cmd = cmd & "expdate5    " & str_date & "   null,"
            cmd = cmd & "expdate6    " & str_date & "   null,"
            cmd = cmd & "expdate7    " & str_date & "   null,"
            cmd = cmd & "expdate8    " & str_date & "   null,"
            cmd = cmd & "expdate9    " & str_date & "   null,"
            cmd = cmd & "expdte10    " & str_date & "   null,"
            cmd = cmd & "expdte11    " & str_date & "   null,"
            cmd = cmd & "expdte12    " & str_date & "   null,"
            ' mny3 to mny12 extend mny1 and mny2 to twelve nullable money columns.
            cmd = cmd & "expmny3     " & str_money & "   null,"
            cmd = cmd & "expmny4     " & str_money & "   null,"
            cmd = cmd & "expmny5     " & str_money & "   null,"
            cmd = cmd & "expmny6     " & str_money & "   null,"
            cmd = cmd & "expmny7     " & str_money & "   null,"
            cmd = cmd & "expmny8     " & str_money & "   null,"
            cmd = cmd & "expmny9     " & str_money & "   null,"
            cmd = cmd & "expmny10    " & str_money & "   null,"
            cmd = cmd & "expmny11    " & str_money & "   null,"
            cmd = cmd & "expmny12    " & str_money & "   null,"
            ' num3 to num12 extend num1 and num2 to twelve nullable numeric(10,0) columns.
            cmd = cmd & "expnum3     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "expnum4     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "expnum5     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "expnum6     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "expnum7     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "expnum8     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "expnum9     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "expnum10    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "expnum11    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "expnum12    " & str_numeric & "(10,0)   null,"
            ' The ten check columns are char(1) not null with no defaults. Any INSERT into
            ' expenses must supply all ten, along with the other required columns, or the database
            ' rejects the row.
            cmd = cmd & "expchk1     char(1)     not null,"
            cmd = cmd & "expchk2     char(1)     not null,"
            cmd = cmd & "expchk3     char(1)     not null,"
            cmd = cmd & "expchk4     char(1)     not null,"
            cmd = cmd & "expchk5     char(1)     not null,"
            cmd = cmd & "expchk6     char(1)     not null,"
            cmd = cmd & "expchk7     char(1)     not null,"
            cmd = cmd & "expchk8     char(1)     not null,"
            cmd = cmd & "expchk9     char(1)     not null,"
            cmd = cmd & "expchk10    char(1)     not null,"
            ' Five nullable free-text columns of up to 255 characters each close the generic
            ' block.
            cmd = cmd & "exptxt1     " & str_varchar & "(255)   null,"
            cmd = cmd & "exptxt2     " & str_varchar & "(255)   null,"
            cmd = cmd & "exptxt3     " & str_varchar & "(255)   null,"
            cmd = cmd & "exptxt4     " & str_varchar & "(255)   null,"
            ' This is the last column, so it has no trailing comma, and the ")" on the next line
            ' closes the list. To add a column after it, put a comma here, or start the new
            ' literal with one as event_create does.
            cmd = cmd & "exptxt5     " & str_varchar & "(255)   null"
            cmd = cmd & ")"

            ' Whatever text str_tablespdata holds is placed after the closing parenthesis. It must
            ' be valid at the end of a CREATE TABLE statement for the connected database.
            cmd = cmd & str_tablespdata
            ' SQLExecDirect gets the statement handle, the full text and its character count from
            ' Len(cmd). In ODBC, -1 is SQL_ERROR. Every other return, including
            ' SQL_SUCCESS_WITH_INFO (1), takes the Else branch.
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                ' After the handles are reported, the GoTo skips both SQLFreeStmt and the True
                ' assignment, so the function returns 0. The handle is left as the failed execute
                ' left it.
                odbcutil.DescribeError(ghdbc, ghstmt)
                GoTo evnt_expenses_exit
            Else
                ' Option 0 of SQLFreeStmt is SQL_CLOSE. It closes any cursor and discards pending
                ' results but keeps the handle allocated, so the next create function can execute
                ' on the same ghstmt. The returned code lands in retcode and is not examined here.
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            End If
        End If
        ' Reached either after a successful execute or when ctype_Renamed is nonzero. Under Option
        ' Strict Off, True converts to -1 in the Short result.
        expenses_create = True
' Target of the error jump. Arriving here by GoTo skips the assignment above, so the result keeps
' its default of 0.
evnt_expenses_exit:

    End Function

    ''' <summary>
    ''' Always builds and runs the event_guest statement, because ctype_Renamed is never read:
    ''' unlike expenses_create, a nonzero value does not skip anything. No value is ever assigned to
    ''' the function name, so its Short result is 0 on every path. A caller cannot tell from it
    ''' whether the table was created.
    ''' </summary>
    Public Function event_guest_create(ByRef ctype_Renamed As Short) As Short
        ' Assigning rather than appending both discards whatever the shared cmd held from the
        ' previous call and starts this statement, so no separate reset is needed.
        cmd = "create table event_guest ("
        ' Same identity key pattern as expenses: numeric(13,0) with the str_identity clause
        ' inserted before "not null".
        cmd = cmd & " guestkey               " & str_numeric & "(13,0) " & str_identity & " not null,"
        cmd = cmd & " guestdoc               char(1)                    null,"
        cmd = cmd & " guestdate              " & str_date & "           null,"
        cmd = cmd & " guestuid               " & str_varchar & "(30)    null,"
        cmd = cmd & " guestugrp              char(1)                    null,"
        ' Both the event code and the event name are required here. Their widths, 10 and 110,
        ' match evntcode and evntname in the event table.
        cmd = cmd & " guestevncd             char(10)                   not null,"
        cmd = cmd & " guestevent             " & str_varchar & "(110)   not null,"
        ' guestpldge is a required money column with no default, so every insert must supply a
        ' value.
        cmd = cmd & " guestpldge             " & str_money & "          not null,"
        cmd = cmd & " guestid                char(10)                   null,"
        cmd = cmd & " guesttitle             char(30)                   null,"
        ' The name parts are fixed-width char columns, so a short surname is stored space-padded
        ' to 55 characters. Code reading these columns back gets the padded width unless the
        ' database or driver trims it.
        cmd = cmd & " guestlname             char(55)                   null,"
        cmd = cmd & " guestfname             char(30)                   null,"
        cmd = cmd & " guestmname             char(30)                   null,"
        cmd = cmd & " guestsuffx             char(30)                   null,"
        cmd = cmd & " guestsmash             char(30)                   null,"
        cmd = cmd & " guestntype             char(6)                    null,"
        ' The address lines use str_varchar. The extra spaces before each comma are only
        ' whitespace.
        cmd = cmd & " guestaddr1             " & str_varchar & "(60)    null    ,"
        cmd = cmd & " guestaddr2             " & str_varchar & "(60)    null    ,"
        cmd = cmd & " guestaddr3             " & str_varchar & "(60)    null    ,"
        cmd = cmd & " guestcity              " & str_varchar & "(40)    null    ,"
        cmd = cmd & " gueststate             char(6)               null    ,"
        cmd = cmd & " guestzipcd             char(15)              null    ,"
        ' These three tag columns are written with a literal varchar(65) instead of str_varchar.
        ' Whatever type text str_varchar holds does not apply to them.
        cmd = cmd & " guestntag1             varchar(65)                null,"
        cmd = cmd & " guestntag2             varchar(65)                null,"
        cmd = cmd & " guestntag3             varchar(65)                null,"
        ' guestnprnt and guestattnd are required single-character flags. Together with the other
        ' not-null flags below, they must appear in every insert.
        cmd = cmd & " guestnprnt             char(1)                    not null,"
        cmd = cmd & " guestattnd             char(1)                    not null,"
        cmd = cmd & " guestrepof             " & str_varchar & "(110)   null,"
        cmd = cmd & " guestlnkfl             char(2)                    null,"
        ' The link key is required while the two-character link column above may be null, so a row
        ' can carry a key value without its code.
        cmd = cmd & " guestlnkky             " & str_numeric & "(13,0)  not null,"
        cmd = cmd & " guestfnum              char(2)                    null,"
        cmd = cmd & " guestcrdat             " & str_date & "           null,"
        cmd = cmd & " guestcomm              " & str_varchar & "(4000)   null,"
        cmd = cmd & " guestothfl             char(1)                    not null,"
        cmd = cmd & " guestattfl             char(1)                    not null,"
        cmd = cmd & " guestphone             " & str_varchar & "(30)    null,"
        cmd = cmd & " guestdupfl             char(1)                    not null,"
        cmd = cmd & " guestregid             char(10)                   null,"
        cmd = cmd & " guestgitmf             char(1)                    not null,"
        cmd = cmd & " guesttype              char(6)                    null,"
        ' The country code is required here, unlike the nullable state and zip code columns above.
        cmd = cmd & " guestcntry             char(6)                    not null,"
        ' guestemail is a fixed char(200), so every stored address is padded to 200 characters.
        cmd = cmd & " guestemail             char(200)                  null,"
        cmd = cmd & " guestdate1                        " & str_date & "      null,"
        cmd = cmd & " guestdate2                        " & str_date & "      null,"
        cmd = cmd & " guestmny1                         " & str_money & "     null,"
        cmd = cmd & " guestmny2                         " & str_money & "     null,"
        cmd = cmd & " guestnum1                         " & str_numeric & " (10,0) null,"
        cmd = cmd & " guestnum2                         " & str_numeric & " (10,0) null,"
        cmd = cmd & " guestyesno                        char(1)           not null,"
        cmd = cmd & " guestlook1                        char(6)               null,"
        cmd = cmd & " guestlook2                        char(6)               null,"
        cmd = cmd & " guestlook3                        char(6)               null,"
        ' The generic text column ends with a comma and trailing spaces. The pending flag and
        ' update key are added here before the second generic block.
        cmd = cmd & " guesttext                         " & str_varchar & " (255) null,   "
        ' guestpend is a required flag. guestupkey is a nullable numeric(13,0), the same shape as
        ' the identity keys.
        cmd = cmd & " guestpend         char(1)            not null,"
        cmd = cmd & " guestupkey        " & str_numeric & " (13,0) null,"
        ' Second generic block, with the same dte10 to dte12 spelling break as in expenses.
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
        ' Ten required check flags, so inserts into event_guest must supply each of them.
        cmd = cmd & "guestchk1     char(1)    not null,"
        cmd = cmd & "guestchk2     char(1)    not null,"
        cmd = cmd & "guestchk3     char(1)    not null,"
        cmd = cmd & "guestchk4     char(1)    not null,"
        cmd = cmd & "guestchk5     char(1)    not null,"
        cmd = cmd & "guestchk6     char(1)    not null,"
        cmd = cmd & "guestchk7     char(1)    not null,"
        cmd = cmd & "guestchk8     char(1)    not null,"
        cmd = cmd & "guestchk9     char(1)    not null,"
        cmd = cmd & "guestchk10    char(1)    not null,"
        ' Text columns one to four. The fifth, on the next line but three, keeps its comma because
        ' one more column follows it.
        cmd = cmd & "guesttxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "guesttxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "guesttxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "guesttxt4     " & str_varchar & "(255)   null,"
        ' Unlike the tables that end with txt5, this comma is required because guestadesr is
        ' appended after it.
        cmd = cmd & "guesttxt5     " & str_varchar & "(255)   null,"
        ' Final column, so no trailing comma before the closing parenthesis.
        cmd = cmd & "guestadesr char(30)    null"
        cmd = cmd & ")"

        ' The table-level suffix is appended exactly as in expenses_create.
        cmd = cmd & str_tablespdata
        ' Only a -1 return counts as failure, and nothing from this test reaches the caller, since
        ' the function result stays 0.
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
            ' On failure the handles are reported and control falls to End Function. SQLFreeStmt
            ' is not called on this path.
            odbcutil.DescribeError(ghdbc, ghstmt)
        Else
            ' SQL_CLOSE keeps ghstmt allocated for the next create call.
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
        End If

    End Function

    ''' <summary>
    ''' Creates the event table only when ctype_Renamed is 0. Otherwise it returns without touching
    ''' cmd or the database. The result is never assigned, so it is 0 either way.
    ''' </summary>
    Public Function event_create(ByRef ctype_Renamed As Short) As Short
        If ctype_Renamed = 0 Then
            ' Clears the shared command text before the appends that follow.
            cmd = ""
            cmd = cmd & " create table event ("
            cmd = cmd & " evntkey               " & str_numeric & "(13,0) " & str_identity & " not null,"
            cmd = cmd & " evntdoc               char(1)                    null,"
            cmd = cmd & " evntdate              " & str_date & "           null,"
            cmd = cmd & " evntuserid            " & str_varchar & "(30)    null,"
            cmd = cmd & " evntugroup            char(1)                    null,"
            ' evntcode char(10) sets the width that the event-code columns in the other tables
            ' here repeat.
            cmd = cmd & " evntcode              char(10)                   not null,"
            cmd = cmd & " evntname              " & str_varchar & "(110)   not null,"
            cmd = cmd & " evnttype              char(6)                    not null,"
            cmd = cmd & " evntlocat             " & str_varchar & "(55)    null,"
            cmd = cmd & " evntstart             " & str_date & "           null,"
            cmd = cmd & " evntend               " & str_date & "           null,"
            ' Cost, income and profit-or-loss are three independent required money columns. The
            ' statement declares no computed column or check tying one to the others.
            cmd = cmd & " evntcost              " & str_money & "          not null,"
            cmd = cmd & " evntincome            " & str_money & "          not null,"
            cmd = cmd & " evntprloss            " & str_money & "          not null,"
            ' Counts are numeric(10,0) not null, so each holds whole numbers up to 9,999,999,999
            ' and must be supplied.
            cmd = cmd & " evntttlreg            " & str_numeric & "(10,0)  not null,"
            cmd = cmd & " evntregdue            " & str_money & "          not null,"
            cmd = cmd & " evntregpd             " & str_money & "          not null,"
            cmd = cmd & " evnttguest            " & str_numeric & "(10,0)  not null,"
            cmd = cmd & " evnttattnd            " & str_numeric & "(10,0)  not null,"
            ' The b-prefixed set mirrors the first set column for column in type: three money
            ' values, then three numeric(10,0) counts, all required.
            cmd = cmd & " evntbcost             " & str_money & "          not null,"
            cmd = cmd & " evntbincom            " & str_money & "          not null,"
            cmd = cmd & " evntbprlos            " & str_money & "          not null,"
            cmd = cmd & " evntbreg              " & str_numeric & "(10,0)  not null,"
            cmd = cmd & " evntbguest            " & str_numeric & "(10,0)  not null,"
            cmd = cmd & " evntbattnd            " & str_numeric & "(10,0)  not null,"
            ' evntsucces is a required six-character code. evntyear is a nullable four-character
            ' text value, not a numeric or date type.
            cmd = cmd & " evntsucces            char(6)                    not null,"
            cmd = cmd & " evntyear              char(4)                    null,"
            cmd = cmd & " evntaddr1             " & str_varchar & "(60)    null,"
            cmd = cmd & " evntaddr2             " & str_varchar & "(60)    null,"
            cmd = cmd & " evntaddr3             " & str_varchar & "(60)    null,"
            cmd = cmd & " evntcity              " & str_varchar & "(40)    null,"
            cmd = cmd & " evntstate             char(6)                    null,"
            cmd = cmd & " evntzipcod            char(15)                   null,"
            ' Eight required single-character flags follow. An insert must supply each of them.
            cmd = cmd & " evntorgflg            char(1)                    not null,"
            cmd = cmd & " evntexpflg            char(1)                    not null,"
            cmd = cmd & " evntactvfl            char(1)                    not null,"
            cmd = cmd & " evntregflg            char(1)                    not null,"
            cmd = cmd & " evntitemfl            char(1)                    not null,"
            cmd = cmd & " evntactfl             char(1)                    not null,"
            cmd = cmd & " evntrlvlfl            char(1)                    not null,"
            cmd = cmd & " evntvolflg            char(1)                    not null,"
            cmd = cmd & " evntfnum              char(2)                    null,"
            cmd = cmd & " evntcrdate            " & str_date & "           null,"
            cmd = cmd & " evntcomm              " & str_varchar & "(4000)   null,"
            cmd = cmd & " evntothrfl            char(1)                    not null,"
            cmd = cmd & " evntsmash             " & str_varchar & "(110)    null,"
            cmd = cmd & " evntcorrfl            char(1)                    not null,"
            ' Start and end times are stored as char(8) text, separate from the date columns, so
            ' any time format rules are up to the code that writes them.
            cmd = cmd & " evntstrttm            char(8)                    null,"
            cmd = cmd & " evntendtm             char(8)                    null,"
            cmd = cmd & " evntesolfl            char(1)                    not null,"
            cmd = cmd & " evntspkrfl            char(1)                    not null,"
            ' evntcntry is required, while the address parts above are all nullable.
            cmd = cmd & " evntcntry             char(6)                    not null,"
            cmd = cmd & " evntdate1                        " & str_date & "      null,"
            cmd = cmd & " evntdate2                        " & str_date & "      null,"
            cmd = cmd & " evntmny1                         " & str_money & "     null,"
            cmd = cmd & " evntmny2                         " & str_money & "     null,"
            cmd = cmd & " evntnum1                         " & str_numeric & " (10,0) null,"
            cmd = cmd & " evntnum2                         " & str_numeric & " (10,0) null,"
            cmd = cmd & " evntyesno                        char(1)           not null,"
            cmd = cmd & " evntlook1                        char(6)               null,"
            cmd = cmd & " evntlook2                        char(6)               null,"
            cmd = cmd & " evntlook3                        char(6)               null,"
            cmd = cmd & " evnttext                         " & str_varchar & " (255) null,"
            ' numeric(3,0) holds whole numbers from -999 to 999. All four of these columns are
            ' required.
            cmd = cmd & " evntlodg      " & str_numeric & "(3,0)     not null,"
            cmd = cmd & " evntspec      " & str_numeric & "(3,0)     not null,"
            cmd = cmd & " evnttrans     " & str_numeric & "(3,0)     not null,"
            cmd = cmd & " evnttourn     " & str_numeric & "(3,0)     not null,"
            ' evntdeactv is a required flag. The comma with a trailing space lets the unspaced
            ' literals that follow start directly with a column name.
            cmd = cmd & " evntdeactv            char(1)              not null, "
            ' Second generic block with the usual dte10 to dte12 spelling.
            cmd = cmd & "evntdate3    " & str_date & "   null,"
            cmd = cmd & "evntdate4    " & str_date & "   null,"
            cmd = cmd & "evntdate5    " & str_date & "   null,"
            cmd = cmd & "evntdate6    " & str_date & "   null,"
            cmd = cmd & "evntdate7    " & str_date & "   null,"
            cmd = cmd & "evntdate8    " & str_date & "   null,"
            cmd = cmd & "evntdate9    " & str_date & "   null,"
            cmd = cmd & "evntdte10    " & str_date & "   null,"
            cmd = cmd & "evntdte11    " & str_date & "   null,"
            cmd = cmd & "evntdte12    " & str_date & "   null,"
            cmd = cmd & "evntmny3     " & str_money & "   null,"
            cmd = cmd & "evntmny4     " & str_money & "   null,"
            cmd = cmd & "evntmny5     " & str_money & "   null,"
            cmd = cmd & "evntmny6     " & str_money & "   null,"
            cmd = cmd & "evntmny7     " & str_money & "   null,"
            cmd = cmd & "evntmny8     " & str_money & "   null,"
            cmd = cmd & "evntmny9     " & str_money & "   null,"
            cmd = cmd & "evntmny10    " & str_money & "   null,"
            cmd = cmd & "evntmny11    " & str_money & "   null,"
            cmd = cmd & "evntmny12    " & str_money & "   null,"
            cmd = cmd & "evntnum3     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "evntnum4     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "evntnum5     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "evntnum6     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "evntnum7     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "evntnum8     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "evntnum9     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "evntnum10    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "evntnum11    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "evntnum12    " & str_numeric & "(10,0)   null,"
            ' Ten required check flags.
            cmd = cmd & "evntchk1     char(1)     not null,"
            cmd = cmd & "evntchk2     char(1)     not null,"
            cmd = cmd & "evntchk3     char(1)     not null,"
            cmd = cmd & "evntchk4     char(1)     not null,"
            cmd = cmd & "evntchk5     char(1)     not null,"
            cmd = cmd & "evntchk6     char(1)     not null,"
            cmd = cmd & "evntchk7     char(1)     not null,"
            cmd = cmd & "evntchk8     char(1)     not null,"
            cmd = cmd & "evntchk9     char(1)     not null,"
            cmd = cmd & "evntchk10    char(1)     not null,"
            cmd = cmd & "evnttxt1     " & str_varchar & "(255)   null,"
            cmd = cmd & "evnttxt2     " & str_varchar & "(255)   null,"
            cmd = cmd & "evnttxt3     " & str_varchar & "(255)   null,"
            cmd = cmd & "evnttxt4     " & str_varchar & "(255)   null,"
            ' No comma here, because the next literal supplies it at its start.
            cmd = cmd & "evnttxt5     " & str_varchar & "(255)   null"
            ' The leading comma keeps the column list valid. The three extra lookup columns give
            ' the event table six lookup codes, where most tables here have three.
            cmd = cmd & ",evntlook4    char(6)                   null,"
            cmd = cmd & "evntlook5    char(6)                    null,"
            ' Last column, no trailing comma.
            cmd = cmd & "evntlook6    char(6)                    null"
            cmd = cmd & ")"

            ' The suffix from str_tablespdata follows the closing parenthesis.
            cmd = cmd & str_tablespdata
            ' Same success test as elsewhere: only -1 is treated as failure.
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                ' Error path: the handles are reported and the statement is not closed.
                odbcutil.DescribeError(ghdbc, ghstmt)
            Else
                ' SQL_CLOSE lets the shared handle be reused by the next call.
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            End If
        End If
    End Function

    ''' <summary>
    ''' Builds registration on every call, since ctype_Renamed is not consulted, and always returns
    ''' 0 because the function name is never assigned.
    ''' </summary>
    Public Function registration_create(ByRef ctype_Renamed As Short) As Short
        ' Direct assignment resets the shared cmd and starts the statement in one step.
        cmd = "create table registration ("
        cmd = cmd & " regkey               " & str_numeric & "(13,0) " & str_identity & " not null,"
        cmd = cmd & " regdoc               char(1)                    null,"
        cmd = cmd & " regdate              " & str_date & "           null,"
        cmd = cmd & " reguserid            " & str_varchar & "(30)    null,"
        cmd = cmd & " regugroup            char(1)                    null,"
        ' The event code and event name are required, with the widths used by the event table.
        cmd = cmd & " regevncode           char(10)             not null,"
        cmd = cmd & " regevent             " & str_varchar & "(110)   not null,"
        cmd = cmd & " regstatus            char(6)                    not null,"
        ' Cost, paid and balance are separate required money columns. The statement declares no
        ' rule that balance equals cost minus paid, so whatever writes these rows must keep them
        ' consistent.
        cmd = cmd & " regcost              " & str_money & "          not null,"
        cmd = cmd & " regpaid              " & str_money & "          not null,"
        cmd = cmd & " regbalance           " & str_money & "          not null,"
        ' The name fields from here are fixed-width char columns, stored space-padded.
        cmd = cmd & " regregid             char(10)                   null,"
        cmd = cmd & " regtitle             char(30)              null    ,"
        cmd = cmd & " reglast              char(55)              null    ,"
        cmd = cmd & " regfirst             char(30)              null    ,"
        cmd = cmd & " regmiddle            char(30)              null    ,"
        cmd = cmd & " regsuffix            char(30)              null    ,"
        cmd = cmd & " regntype             char(6)               null    ,"
        cmd = cmd & " regsortnam           char(30)              null    ,"
        ' regtickets is a required whole number up to ten digits.
        cmd = cmd & " regtickets           " & str_numeric & "(10,0)  not null,"
        ' regrsvp is a required six-character code, and the four flags that follow are required
        ' single characters.
        cmd = cmd & " regrsvp              char(6)                    not null,"
        cmd = cmd & " regincmflg           char(1)                    not null,"
        cmd = cmd & " regguestfl           char(1)                    not null,"
        cmd = cmd & " regsolflg            char(1)                    not null,"
        cmd = cmd & " reggiftfl            char(1)                    not null,"
        cmd = cmd & " reglnkfil            char(2)                    null,"
        ' Required link key with a nullable two-character link code, the same arrangement as in
        ' event_guest.
        cmd = cmd & " reglnkkey            " & str_numeric & "(13,0)  not null,"
        cmd = cmd & " regfnum              char(2)                    null,"
        cmd = cmd & " regcrdate            " & str_date & "           null,"
        cmd = cmd & " regcomm              " & str_varchar & "(4000)   null, "
        cmd = cmd & " regothrfl            char(1)                    not null,"
        cmd = cmd & " regcorrfl            char(1)                    not null,"
        ' regesolkey has the numeric(13,0) shape of the identity keys, so a key value from another
        ' table here fits. It is required.
        cmd = cmd & " regesolkey           " & str_numeric & "(13,0)  not null,"
        ' regpledge is required money. regrcvddat is a nullable date.
        cmd = cmd & " regpledge            " & str_money & "          not null,"
        cmd = cmd & " regrcvddat           " & str_date & "           null,"
        cmd = cmd & " regesolid            char(10)                   null,"
        ' regsource is a required six-character code.
        cmd = cmd & " regsource            char(6)                    not null,"
        cmd = cmd & " regdate1                        " & str_date & "      null,"
        cmd = cmd & " regdate2                        " & str_date & "      null,"
        cmd = cmd & " regmny1                         " & str_money & "     null,"
        cmd = cmd & " regmny2                         " & str_money & "     null,"
        cmd = cmd & " regnum1                         " & str_numeric & " (10,0) null,"
        cmd = cmd & " regnum2                         " & str_numeric & " (10,0) null,"
        cmd = cmd & " regyesno                        char(1)           not null,"
        cmd = cmd & " reglook1                        char(6)               null,"
        cmd = cmd & " reglook2                        char(6)               null,"
        cmd = cmd & " reglook3                        char(6)               null,"
        cmd = cmd & " regtext                         " & str_varchar & " (255) null,   "
        ' Pending flag and optional update key, the same pair as in event_guest.
        cmd = cmd & " regpend         char(1)            not null,"
        cmd = cmd & " regupkey        " & str_numeric & " (13,0) null,"
        ' Second generic block: dates, money, numbers, checks and text.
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
        ' Ten required check flags.
        cmd = cmd & "regchk1     char(1)     not null,"
        cmd = cmd & "regchk2     char(1)     not null,"
        cmd = cmd & "regchk3     char(1)     not null,"
        cmd = cmd & "regchk4     char(1)     not null,"
        cmd = cmd & "regchk5     char(1)     not null,"
        cmd = cmd & "regchk6     char(1)     not null,"
        cmd = cmd & "regchk7     char(1)     not null,"
        cmd = cmd & "regchk8     char(1)     not null,"
        cmd = cmd & "regchk9     char(1)     not null,"
        cmd = cmd & "regchk10    char(1)     not null,"
        cmd = cmd & "regtxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "regtxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "regtxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "regtxt4     " & str_varchar & "(255)   null,"
        ' Keeps its comma because regadesrc is appended after it.
        cmd = cmd & "regtxt5     " & str_varchar & "(255)   null,"
        ' vbTab is the only separator between the column name and its type, since the literal has
        ' no space. SQL treats the tab as whitespace. Removing it would join the name and the type
        ' into one word and break the statement.
        cmd = cmd & "regadesrc" & vbTab & "char(30)    null"
        ' The space before the parenthesis is only whitespace.
        cmd = cmd & " )"

        ' Table suffix appended after the column list.
        cmd = cmd & str_tablespdata
        ' A -1 return is reported. The function result stays 0 regardless.
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
            ' Failure path: the statement is not closed.
            odbcutil.DescribeError(ghdbc, ghstmt)
        Else
            ' Closing the statement readies ghstmt for the next function.
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
        End If

    End Function

    ''' <summary>
    ''' Creates event_actions only when ctype_Renamed is 0, and returns 0 on every path.
    ''' </summary>
    Public Function event_actions_create(ByRef ctype_Renamed As Short) As Short
        If ctype_Renamed = 0 Then
            ' Assignment resets cmd. There is no space before "(", but the parenthesis already
            ' separates the table name from the column list.
            cmd = "create table event_actions("
            ' Here no space is added after "(13,0)", but the closing parenthesis ends the token,
            ' so the identity clause is still read separately.
            cmd = cmd & " eactkey               " & str_numeric & "(13,0)" & str_identity & " not null,"
            cmd = cmd & " eactdoc               char(1)               null    ,"
            cmd = cmd & " eactdate              " & str_date & "               null,"
            cmd = cmd & " eactuserid            " & str_varchar & "(30)           null,"
            cmd = cmd & " eactugroup            char(1)               null,"
            ' The event code is required here, while the event and activity names may be null.
            cmd = cmd & " eactevncd             char(10)              not null,"
            cmd = cmd & " eactevent             " & str_varchar & "(110)   null,"
            cmd = cmd & " eactactvty            " & str_varchar & "(110)   null,"
            ' Completion and due dates are both nullable.
            cmd = cmd & " eactcompdt           " & str_date & "           null,"
            cmd = cmd & " eactduedat           " & str_date & "           null,"
            cmd = cmd & " eactlocatn            " & str_varchar & "(55)    null,"
            ' Priority, division and type are required six-character codes.
            cmd = cmd & " eactprior             char(6)               not null,"
            cmd = cmd & " eactdivis             char(6)               not null,"
            cmd = cmd & " eacttype              char(6)               not null,"
            cmd = cmd & " eactlnkfil            char(2)               null    ,"
            cmd = cmd & " eactlnkkey            " & str_numeric & "(13,0) not null,"
            ' eactcamp is a required code. eactcampyr is nullable four-character text.
            cmd = cmd & " eactcamp              char(6)               not null,"
            cmd = cmd & " eactcampyr            char(4)               null    ,"
            ' In this table the first generic block comes before the task flags and audit columns,
            ' not after them. Only the column order differs; the types are the same.
            cmd = cmd & " eactdate1             " & str_date & "              null,"
            cmd = cmd & " eactdate2             " & str_date & "              null,"
            cmd = cmd & " eactmny1              " & str_money & "                 null,"
            cmd = cmd & " eactmny2              " & str_money & "                 null,"
            cmd = cmd & " eactnum1              " & str_numeric & "(10,0)         null,"
            cmd = cmd & " eactnum2              " & str_numeric & "(10,0)         null,"
            cmd = cmd & " eactyesno             char(1)           not null,"
            cmd = cmd & " eactlook1             char(6)               null,"
            cmd = cmd & " eactlook2             char(6)               null,"
            cmd = cmd & " eactlook3             char(6)               null,"
            cmd = cmd & " eacttext              " & str_varchar & "(255)          null,"
            ' Unlike most flags in this module, eacttaskfl and eactcompfl are nullable.
            cmd = cmd & " eacttaskfl           char(1)               null,"
            cmd = cmd & " eactcompfl           char(1)               null,"
            ' eactsource is a required six-character code.
            cmd = cmd & " eactsource            char(6)               not null,"
            cmd = cmd & " eactcrdate            " & str_date & "      null,"
            cmd = cmd & " eactfnum              char(2)               null,"
            ' The comment column closes the first part with a comma, ready for the second generic
            ' block.
            cmd = cmd & " eactcomm              " & str_varchar & "(4000) null,"
            ' Second generic block.
            cmd = cmd & "eactdate3    " & str_date & "   null,"
            cmd = cmd & "eactdate4    " & str_date & "   null,"
            cmd = cmd & "eactdate5    " & str_date & "   null,"
            cmd = cmd & "eactdate6    " & str_date & "   null,"
            cmd = cmd & "eactdate7    " & str_date & "   null,"
            cmd = cmd & "eactdate8    " & str_date & "   null,"
            cmd = cmd & "eactdate9    " & str_date & "   null,"
            cmd = cmd & "eactdte10    " & str_date & "   null,"
            cmd = cmd & "eactdte11    " & str_date & "   null,"
            cmd = cmd & "eactdte12    " & str_date & "   null,"
            cmd = cmd & "eactmny3     " & str_money & "   null,"
            cmd = cmd & "eactmny4     " & str_money & "   null,"
            cmd = cmd & "eactmny5     " & str_money & "   null,"
            cmd = cmd & "eactmny6     " & str_money & "   null,"
            cmd = cmd & "eactmny7     " & str_money & "   null,"
            cmd = cmd & "eactmny8     " & str_money & "   null,"
            cmd = cmd & "eactmny9     " & str_money & "   null,"
            cmd = cmd & "eactmny10    " & str_money & "   null,"
            cmd = cmd & "eactmny11    " & str_money & "   null,"
            cmd = cmd & "eactmny12    " & str_money & "   null,"
            cmd = cmd & "eactnum3     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "eactnum4     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "eactnum5     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "eactnum6     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "eactnum7     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "eactnum8     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "eactnum9     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "eactnum10    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "eactnum11    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "eactnum12    " & str_numeric & "(10,0)   null,"
            ' Ten required check flags.
            cmd = cmd & "eactchk1     char(1)     not null,"
            cmd = cmd & "eactchk2     char(1)     not null,"
            cmd = cmd & "eactchk3     char(1)     not null,"
            cmd = cmd & "eactchk4     char(1)     not null,"
            cmd = cmd & "eactchk5     char(1)     not null,"
            cmd = cmd & "eactchk6     char(1)     not null,"
            cmd = cmd & "eactchk7     char(1)     not null,"
            cmd = cmd & "eactchk8     char(1)     not null,"
            cmd = cmd & "eactchk9     char(1)     not null,"
            cmd = cmd & "eactchk10    char(1)     not null,"
            cmd = cmd & "eacttxt1     " & str_varchar & "(255)   null,"
            cmd = cmd & "eacttxt2     " & str_varchar & "(255)   null,"
            cmd = cmd & "eacttxt3     " & str_varchar & "(255)   null,"
            cmd = cmd & "eacttxt4     " & str_varchar & "(255)   null,"
            ' Last column, no comma.
            cmd = cmd & "eacttxt5     " & str_varchar & "(255)   null"
            ' Closing parenthesis, with surrounding spaces that are only whitespace.
            cmd = cmd & " ) "

            ' Suffix appended after the column list.
            cmd = cmd & str_tablespdata
            ' Only this function stores the execute result in retcode before testing it. On
            ' success that value is overwritten by SQLFreeStmt's result, so afterwards retcode
            ' holds -1 after a failure or the close result after success.
            retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
            ' Same -1 test as the other functions, read from retcode instead of inline.
            If retcode = -1 Then
                ' Error path leaves the statement unclosed.
                odbcutil.DescribeError(ghdbc, ghstmt)
            Else
                ' Replaces the execute result in retcode with the close result.
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            End If
        End If
    End Function

    ''' <summary>
    ''' ctype_Renamed is Optional with a default of 0, so a caller that omits it still gets the
    ''' table built. Any nonzero value skips creation. The result is never assigned and stays 0.
    ''' </summary>
    Public Function activity_create(Optional ByRef ctype_Renamed As Short = 0) As Short
        If ctype_Renamed = 0 Then
            ' Clears the shared command text.
            cmd = ""
            ' Reads the checked state of entry 3 of Form1's Option1 control array.
            ' Form1.DefInstance must therefore be usable when this runs. This is the only function
            ' here whose SQL depends on user-interface state.
            If Form1.DefInstance.Option1(3).Checked = True Then
                ' Square brackets make "activity" a delimited identifier, so the name is read as a
                ' name whatever the parser makes of the bare word.
                cmd = cmd & " create table [activity] ("
            Else
                ' Without the option, the name is sent unquoted.
                cmd = cmd & " create table activity ("
            End If
            ' Identity key in the same form as the other tables.
            cmd = cmd & " actvkey               " & str_numeric & "(13,0) " & str_identity & " not null,"
            cmd = cmd & " actvdoc               char(1)                    null,"
            cmd = cmd & " actvdate              " & str_date & "           null,"
            cmd = cmd & " actvuserid            " & str_varchar & "(30)    null,"
            cmd = cmd & " actvugroup            char(1)                    null,"
            ' Event code, event name and activity name are all required.
            cmd = cmd & " actvevcode            char(10)                   not null,"
            cmd = cmd & " actvevent             " & str_varchar & "(110)   not null,"
            cmd = cmd & " actvname              " & str_varchar & "(110)   not null,"
            cmd = cmd & " actvtype              char(6)                    not null,"
            cmd = cmd & " actvlocat             " & str_varchar & "(55)    null,"
            cmd = cmd & " actvstart             " & str_date & "           null,"
            cmd = cmd & " actvend               " & str_date & "           null,"
            ' Invited and attended counts are required numeric(10,0) values.
            cmd = cmd & " actvinvite            " & str_numeric & "(10,0)   not null,"
            cmd = cmd & " actvattend            " & str_numeric & "(10,0)   not null,"
            ' Four required money columns: cost, goal, profit-or-loss and income. No check relates
            ' them to each other.
            cmd = cmd & " actvcost              " & str_money & "          not null,"
            cmd = cmd & " actvgoal              " & str_money & "          not null,"
            cmd = cmd & " actvprloss            " & str_money & "          not null,"
            cmd = cmd & " actvincome            " & str_money & "          not null,"
            cmd = cmd & " actvtguest            " & str_numeric & "(10,0)  not null,"
            ' The b-prefixed columns mirror the first set in type.
            cmd = cmd & " actvbcost             " & str_money & "          not null,"
            cmd = cmd & " actvbincom            " & str_money & "          not null,"
            cmd = cmd & " actvbprlos            " & str_money & "          not null,"
            cmd = cmd & " actvbguest            " & str_numeric & "(10,0)  not null,"
            cmd = cmd & " actvbattnd            " & str_numeric & "(10,0)  not null,"
            ' Two more required whole-number counts. Together with the ones above, inserts must
            ' fill them all.
            cmd = cmd & " actvmngues            " & str_numeric & "(10,0)  not null,"
            cmd = cmd & " actvmxgues            " & str_numeric & "(10,0)  not null,"
            cmd = cmd & " actvsucces            char(6)                    not null,"
            cmd = cmd & " actvaddr1             " & str_varchar & "(60)    null,"
            cmd = cmd & " actvaddr2             " & str_varchar & "(60)    null,"
            cmd = cmd & " actvaddr3             " & str_varchar & "(60)    null,"
            cmd = cmd & " actvcity              " & str_varchar & "(40)    null,"
            cmd = cmd & " actvstate             char(6)                    null,"
            cmd = cmd & " actvzipcod            char(15)                   null,"
            ' Nullable link code with a required link key.
            cmd = cmd & " actvlnkfil            char(2)                    null,"
            cmd = cmd & " actvlnkkey            " & str_numeric & "(13,0)  not null,"
            ' Five required single-character flags.
            cmd = cmd & " actvexpflg            char(1)                    not null,"
            cmd = cmd & " actvorgflg            char(1)                    not null,"
            cmd = cmd & " actvitemfl            char(1)                    not null,"
            cmd = cmd & " actvvolflg            char(1)                    not null,"
            cmd = cmd & " actvgstflg            char(1)                    not null,"
            cmd = cmd & " actvfnum              char(2)                    null,"
            cmd = cmd & " actvcrdate            " & str_date & "           null,"
            cmd = cmd & " actvcomm              " & str_varchar & "(4000)   null,"
            cmd = cmd & " actvothrfl            char(1)                    not null,"
            ' Uppercase NULL means the same as lowercase null, since SQL keywords are
            ' case-insensitive.
            cmd = cmd & " actvsmash             " & str_varchar & "(30)                NULL,"
            cmd = cmd & " actvcorrfl            char(1)                    not null,"
            cmd = cmd & " actvstrttm            char(8)                    NULL,"
            cmd = cmd & " actvendtm             char(8)                    NULL,"
            cmd = cmd & " actvactflg            char(1)                    not null,"
            ' actvfee is required money.
            cmd = cmd & " actvfee               " & str_money & "          not null,"
            cmd = cmd & " actvdate1                        " & str_date & "      null,"
            cmd = cmd & " actvdate2                        " & str_date & "      null,"
            cmd = cmd & " actvmny1                         " & str_money & "     null,"
            cmd = cmd & " actvmny2                         " & str_money & "     null,"
            cmd = cmd & " actvnum1                         " & str_numeric & " (10,0) null,"
            cmd = cmd & " actvnum2                         " & str_numeric & " (10,0) null,"
            cmd = cmd & " actvyesno                        char(1)           not null,"
            cmd = cmd & " actvlook1                        char(6)               null,"
            cmd = cmd & " actvlook2                        char(6)               null,"
            cmd = cmd & " actvlook3                        char(6)               null,"
            ' Generic text column, followed by the country code and two flags, all required.
            cmd = cmd & " actvtext                         " & str_varchar & " (255) null,   "
            cmd = cmd & " actvcntry             char(6)                    not null, "
            cmd = cmd & " actvspkrfl            char(1)                    not null, "
            cmd = cmd & " actvseatfl            char(1)                    not null,"
            ' The numeric(3,0) columns hold -999 to 999, and actvorder on the third line below
            ' uses the same type. All of them are required.
            cmd = cmd & " actvspec      " & str_numeric & "(3,0)           not null,"
            cmd = cmd & " actvtourn     " & str_numeric & "(3,0)           not null,"
            cmd = cmd & " actvstndrd    char(1)                            not null,"
            cmd = cmd & " actvorder     " & str_numeric & "(3,0)           not null,"
            ' Second generic block.
            cmd = cmd & "actvdate3    " & str_date & "   null,"
            cmd = cmd & "actvdate4    " & str_date & "   null,"
            cmd = cmd & "actvdate5    " & str_date & "   null,"
            cmd = cmd & "actvdate6    " & str_date & "   null,"
            cmd = cmd & "actvdate7    " & str_date & "   null,"
            cmd = cmd & "actvdate8    " & str_date & "   null,"
            cmd = cmd & "actvdate9    " & str_date & "   null,"
            cmd = cmd & "actvdte10    " & str_date & "   null,"
            cmd = cmd & "actvdte11    " & str_date & "   null,"
            cmd = cmd & "actvdte12    " & str_date & "   null,"
            cmd = cmd & "actvmny3     " & str_money & "   null,"
            cmd = cmd & "actvmny4     " & str_money & "   null,"
            cmd = cmd & "actvmny5     " & str_money & "   null,"
            cmd = cmd & "actvmny6     " & str_money & "   null,"
            cmd = cmd & "actvmny7     " & str_money & "   null,"
            cmd = cmd & "actvmny8     " & str_money & "   null,"
            cmd = cmd & "actvmny9     " & str_money & "   null,"
            cmd = cmd & "actvmny10    " & str_money & "   null,"
            cmd = cmd & "actvmny11    " & str_money & "   null,"
            cmd = cmd & "actvmny12    " & str_money & "   null,"
            cmd = cmd & "actvnum3     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "actvnum4     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "actvnum5     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "actvnum6     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "actvnum7     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "actvnum8     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "actvnum9     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "actvnum10    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "actvnum11    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "actvnum12    " & str_numeric & "(10,0)   null,"
            ' Ten required check flags.
            cmd = cmd & "actvchk1     char(1)     not null,"
            cmd = cmd & "actvchk2     char(1)     not null,"
            cmd = cmd & "actvchk3     char(1)     not null,"
            cmd = cmd & "actvchk4     char(1)     not null,"
            cmd = cmd & "actvchk5     char(1)     not null,"
            cmd = cmd & "actvchk6     char(1)     not null,"
            cmd = cmd & "actvchk7     char(1)     not null,"
            cmd = cmd & "actvchk8     char(1)     not null,"
            cmd = cmd & "actvchk9     char(1)     not null,"
            cmd = cmd & "actvchk10    char(1)     not null,"
            cmd = cmd & "actvtxt1     " & str_varchar & "(255)   null,"
            cmd = cmd & "actvtxt2     " & str_varchar & "(255)   null,"
            cmd = cmd & "actvtxt3     " & str_varchar & "(255)   null,"
            cmd = cmd & "actvtxt4     " & str_varchar & "(255)   null,"
            ' Keeps its comma because actvstdium follows.
            cmd = cmd & "actvtxt5     " & str_varchar & "(255)   null,"
            ' Last column, a required single-character flag.
            cmd = cmd & "actvstdium   char(1)    not null"
            cmd = cmd & ")"
            ' Suffix appended directly after the closing parenthesis.
            cmd = cmd & str_tablespdata
            ' Only -1 is treated as failure.
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                ' Handles reported; the statement is not closed on this path.
                odbcutil.DescribeError(ghdbc, ghstmt)
            Else
                ' SQL_CLOSE keeps the handle for reuse.
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            End If
        End If
    End Function

    ''' <summary>
    ''' Always creates attendance, because ctype_Renamed is ignored, and returns 0 whatever happens.
    ''' </summary>
    Public Function attendance_create(ByRef ctype_Renamed As Short) As Short
        ' Assignment resets cmd and starts the statement.
        cmd = "create table attendance ("
        cmd = cmd & " attkey               " & str_numeric & "(13,0) " & str_identity & " not null,"
        cmd = cmd & " attdoc               char(1)                    null,"
        cmd = cmd & " attdate              " & str_date & "           null,"
        cmd = cmd & " attuserid            " & str_varchar & "(30)    null,"
        cmd = cmd & " attugroup            char(1)                    null,"
        ' Event code, event name and activity name are all required.
        cmd = cmd & " attevcode            char(10)                   not null,"
        cmd = cmd & " attevent             " & str_varchar & "(110)   not null,"
        cmd = cmd & " attactvity           " & str_varchar & "(110)   not null,"
        ' The table, row, seat and section columns use a literal varchar(65). The corresponding
        ' seating_layout columns use str_varchar with the same length of 65.
        cmd = cmd & " atttable             varchar(65)                null,"
        cmd = cmd & " attrow               varchar(65)                null,"
        cmd = cmd & " attseat              varchar(65)                null,"
        cmd = cmd & " attsectn             varchar(65)                null,"
        ' Two required flags.
        cmd = cmd & " attattnded            char(1)                    not null,"
        cmd = cmd & " attgitemfl           char(1)                    not null,"
        ' The guest and registration keys are required and share the numeric(13,0) shape of the
        ' identity keys.
        cmd = cmd & " attguestky           " & str_numeric & "(13,0)  not null,"
        cmd = cmd & " attregkey            " & str_numeric & "(13,0)  not null,"
        cmd = cmd & " attlnkfil            char(2)                    null,"
        cmd = cmd & " attlnkkey            " & str_numeric & "(13,0)  not null,"
        cmd = cmd & " attfnum              char(2)                    null,"
        cmd = cmd & " attcrdate            " & str_date & "           null,"
        cmd = cmd & " attcomm              " & str_varchar & "(4000)  null, "
        cmd = cmd & " attothrfl            char(1)                    not null,"
        ' The fee is required money, and the source code is a required six-character value.
        cmd = cmd & " attfee               " & str_money & "          not null,"
        cmd = cmd & " attsource            char(6)                    not null,"
        cmd = cmd & " attdate1                        " & str_date & "      null,"
        cmd = cmd & " attdate2                        " & str_date & "      null,"
        cmd = cmd & " attmny1                         " & str_money & "     null,"
        cmd = cmd & " attmny2                         " & str_money & "     null,"
        cmd = cmd & " attnum1                         " & str_numeric & " (10,0) null,"
        cmd = cmd & " attnum2                         " & str_numeric & " (10,0) null,"
        cmd = cmd & " attyesno                        char(1)           not null,"
        cmd = cmd & " attlook1                        char(6)               null,"
        cmd = cmd & " attlook2                        char(6)               null,"
        cmd = cmd & " attlook3                        char(6)               null,"
        cmd = cmd & " atttext                         " & str_varchar & " (255) null,   "
        ' attseatkey is also a required numeric(13,0).
        cmd = cmd & " attseatkey                      " & str_numeric & " (13,0) not null,"
        ' attid is a nullable ten-character code.
        cmd = cmd & " attid                char(10)   NULL,"
        ' Pending flag and optional update key.
        cmd = cmd & " attpend              char(1)    not null,"
        cmd = cmd & " attupkey             " & str_numeric & "(13,0)  null,"
        ' Second generic block.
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
        ' Ten required check flags.
        cmd = cmd & "attchk1     char(1)     not null,"
        cmd = cmd & "attchk2     char(1)     not null,"
        cmd = cmd & "attchk3     char(1)     not null,"
        cmd = cmd & "attchk4     char(1)     not null,"
        cmd = cmd & "attchk5     char(1)     not null,"
        cmd = cmd & "attchk6     char(1)     not null,"
        cmd = cmd & "attchk7     char(1)     not null,"
        cmd = cmd & "attchk8     char(1)     not null,"
        cmd = cmd & "attchk9     char(1)     not null,"
        cmd = cmd & "attchk10    char(1)     not null,"
        cmd = cmd & "atttxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "atttxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "atttxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "atttxt4     " & str_varchar & "(255)   null,"
        ' No comma here; the next literal starts with one.
        cmd = cmd & "atttxt5     " & str_varchar & "(255)   null"
        ' The leading comma continues the list. Three extra lookup columns, then attadesrc, give
        ' this table six lookups.
        cmd = cmd & ",attlook4    char(6)                   null,"
        cmd = cmd & "attlook5    char(6)                    null,"
        cmd = cmd & "attlook6    char(6)                    null,"
        ' The tab separates the column name from its type, as in registration_create.
        cmd = cmd & "attadesrc" & vbTab & "char(30)    null"
        cmd = cmd & ")"

        ' Suffix after the column list.
        cmd = cmd & str_tablespdata
        ' Failure is reported. The result stays 0.
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
            ' Error path without closing the statement.
            odbcutil.DescribeError(ghdbc, ghstmt)
        Else
            ' Closes the statement for the next call.
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
        End If

    End Function

    ''' <summary>
    ''' Creates seating_layout only when ctype_Renamed is 0, and returns 0 in every case.
    ''' </summary>
    Public Function seating_layout_create(ByRef ctype_Renamed As Short) As Short
        If ctype_Renamed = 0 Then
            ' Clears cmd before appending.
            cmd = ""
            cmd = cmd & " create table seating_layout ("
            cmd = cmd & " laykey               " & str_numeric & "(13,0) " & str_identity & " not null,"
            cmd = cmd & " laydoc               char(1)                    null,"
            cmd = cmd & " laydate              " & str_date & "           null,"
            cmd = cmd & " layuserid            " & str_varchar & "(30)    null,"
            cmd = cmd & " layugroup            char(1)                    null,"
            ' Event code, event name and activity name are required.
            cmd = cmd & " layevcode            char(10)                   not null,"
            cmd = cmd & " layevent             " & str_varchar & "(110)   not null,"
            cmd = cmd & " layactvity           " & str_varchar & "(110)   not null,"
            ' These use str_varchar(65), while the matching columns in attendance are literal
            ' varchar(65). Changing str_varchar affects only this table's versions.
            cmd = cmd & " laytable             " & str_varchar & "(65)    null,"
            cmd = cmd & " layrow               " & str_varchar & "(65)    null,"
            cmd = cmd & " laysectn             " & str_varchar & "(65)    null,"
            ' Seat count and available count are required numeric(10,0) values, and the price on
            ' the second line below is required money. No check keeps the available count within
            ' the seat count.
            cmd = cmd & " laynumseat           " & str_numeric & "(10,0)  not null,"
            ' layshape is a nullable six-character code.
            cmd = cmd & " layshape             char(6)                    null,"
            cmd = cmd & " layprice             " & str_money & "          not null,"
            cmd = cmd & " layavail             " & str_numeric & "(10,0)  not null,"
            cmd = cmd & " laylnkfil            char(2)                    null,"
            cmd = cmd & " laylnkkey            " & str_numeric & "(13,0)  not null,"
            cmd = cmd & " layothrfl            char(1)                    not null,"
            cmd = cmd & " laysource            char(6)                    not null,"
            cmd = cmd & " laydate1             " & str_date & "      null,"
            cmd = cmd & " laydate2             " & str_date & "      null,"
            cmd = cmd & " laymny1              " & str_money & "     null,"
            cmd = cmd & " laymny2              " & str_money & "     null,"
            cmd = cmd & " laynum1              " & str_numeric & " (10,0) null,"
            cmd = cmd & " laynum2              " & str_numeric & " (10,0) null,"
            cmd = cmd & " layyesno             char(1)           not null,"
            cmd = cmd & " laylook1             char(6)               null,"
            cmd = cmd & " laylook2             char(6)               null,"
            cmd = cmd & " laylook3             char(6)               null,"
            cmd = cmd & " laytext              " & str_varchar & " (255) null,   "
            cmd = cmd & " layfnum              char(2)                    null,"
            cmd = cmd & " laycrdate            " & str_date & "           null,"
            cmd = cmd & " laycomm              " & str_varchar & "(4000)  null,"
            ' laytblname is nullable text up to 30 characters.
            cmd = cmd & " laytblname           " & str_varchar & "(30)  null,"
            ' The position columns use the literal type integer instead of a str_ variable, so
            ' their type text never changes with those settings.
            cmd = cmd & " layposx              integer  null,"
            cmd = cmd & " layposy              integer  null,"
            ' Second generic block.
            cmd = cmd & "laydate3    " & str_date & "   null,"
            cmd = cmd & "laydate4    " & str_date & "   null,"
            cmd = cmd & "laydate5    " & str_date & "   null,"
            cmd = cmd & "laydate6    " & str_date & "   null,"
            cmd = cmd & "laydate7    " & str_date & "   null,"
            cmd = cmd & "laydate8    " & str_date & "   null,"
            cmd = cmd & "laydate9    " & str_date & "   null,"
            cmd = cmd & "laydte10    " & str_date & "   null,"
            cmd = cmd & "laydte11    " & str_date & "   null,"
            cmd = cmd & "laydte12    " & str_date & "   null,"
            cmd = cmd & "laymny3     " & str_money & "   null,"
            cmd = cmd & "laymny4     " & str_money & "   null,"
            cmd = cmd & "laymny5     " & str_money & "   null,"
            cmd = cmd & "laymny6     " & str_money & "   null,"
            cmd = cmd & "laymny7     " & str_money & "   null,"
            cmd = cmd & "laymny8     " & str_money & "   null,"
            cmd = cmd & "laymny9     " & str_money & "   null,"
            cmd = cmd & "laymny10    " & str_money & "   null,"
            cmd = cmd & "laymny11    " & str_money & "   null,"
            cmd = cmd & "laymny12    " & str_money & "   null,"
            cmd = cmd & "laynum3     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "laynum4     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "laynum5     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "laynum6     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "laynum7     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "laynum8     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "laynum9     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "laynum10    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "laynum11    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "laynum12    " & str_numeric & "(10,0)   null,"
            ' Ten required check flags.
            cmd = cmd & "laychk1     char(1)     not null,"
            cmd = cmd & "laychk2     char(1)     not null,"
            cmd = cmd & "laychk3     char(1)     not null,"
            cmd = cmd & "laychk4     char(1)     not null,"
            cmd = cmd & "laychk5     char(1)     not null,"
            cmd = cmd & "laychk6     char(1)     not null,"
            cmd = cmd & "laychk7     char(1)     not null,"
            cmd = cmd & "laychk8     char(1)     not null,"
            cmd = cmd & "laychk9     char(1)     not null,"
            cmd = cmd & "laychk10    char(1)     not null,"
            cmd = cmd & "laytxt1     " & str_varchar & "(255)   null,"
            cmd = cmd & "laytxt2     " & str_varchar & "(255)   null,"
            cmd = cmd & "laytxt3     " & str_varchar & "(255)   null,"
            cmd = cmd & "laytxt4     " & str_varchar & "(255)   null,"
            ' Last column, no comma.
            cmd = cmd & "laytxt5     " & str_varchar & "(255)   null"
            cmd = cmd & ")"
            ' Suffix after the closing parenthesis.
            cmd = cmd & str_tablespdata
            ' Only -1 counts as failure.
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                ' Error path without closing.
                odbcutil.DescribeError(ghdbc, ghstmt)
            Else
                ' Closes the statement for reuse.
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            End If
        End If
    End Function

    ''' <summary>
    ''' Creates event_solicitor only when ctype_Renamed is 0. The result is always 0.
    ''' </summary>
    Public Function event_solicitor_create(ByRef ctype_Renamed As Short) As Short
        If ctype_Renamed = 0 Then
            ' Clears cmd.
            cmd = ""
            cmd = cmd & " create table event_solicitor ("
            cmd = cmd & " esolkey                " & str_numeric & "(13,0) " & str_identity & " not null,"
            cmd = cmd & " esoldoc                char(1)                   null    ,"
            cmd = cmd & " esoldate               " & str_date & "          null    ,"
            cmd = cmd & " esoluserid             " & str_varchar & "(30)   null    ,"
            cmd = cmd & " esolugroup             char(1)                   null,"
            ' The event code is required here, but the event name may be null.
            cmd = cmd & " esolevcode             char(10)                  not null,"
            cmd = cmd & " esolevent              " & str_varchar & "(110)  null,"
            ' esolgoal is numeric(19,2) instead of str_money: an exact decimal with two fractional
            ' digits and up to 17 integer digits.
            cmd = cmd & " esolgoal               " & str_numeric & "(19,2) not null,"
            ' Ten-character identifier, nullable.
            cmd = cmd & " esolsolid              char(10)                  null,"
            ' Name parts as fixed-width char, space-padded on storage.
            cmd = cmd & " esoltitle              char(30)              null    ,"
            cmd = cmd & " esollast               char(55)              null    ,"
            cmd = cmd & " esolfirst              char(30)              null    ,"
            cmd = cmd & " esolmiddle             char(30)              null    ,"
            cmd = cmd & " esolsuffix             char(30)              null    ,"
            cmd = cmd & " esolntype              char(6)               null    ,"
            cmd = cmd & " esollnkfil             char(2)                   null    ,"
            ' Required link key with nullable link code.
            cmd = cmd & " esollnkkey             " & str_numeric & "(13,0) not null,"
            cmd = cmd & " esolcrdate             " & str_date & "          null,"
            cmd = cmd & " esolfnum               char(2)                   null,"
            cmd = cmd & " esolcomm               " & str_varchar & "(4000)  null,  "
            cmd = cmd & " esolothrfl             char(1)                   not null,"
            ' Two required flags, with the sort name, a nullable varchar(30), between them.
            cmd = cmd & " esolregflg             char(1)                   not null,"
            cmd = cmd & " esolsortnm             " & str_varchar & "(30)   null,"
            cmd = cmd & " esolgoalfl             char(1)                   not null,"
            ' First generic block.
            cmd = cmd & " esoldate1                        " & str_date & "      null,"
            cmd = cmd & " esoldate2                        " & str_date & "      null,"
            cmd = cmd & " esolmny1                         " & str_money & "     null,"
            cmd = cmd & " esolmny2                         " & str_money & "     null,"
            cmd = cmd & " esolnum1                         " & str_numeric & " (10,0) null,"
            cmd = cmd & " esolnum2                         " & str_numeric & " (10,0) null,"
            cmd = cmd & " esolyesno                        char(1)           not null,"
            cmd = cmd & " esollook1                        char(6)               null,"
            cmd = cmd & " esollook2                        char(6)               null,"
            cmd = cmd & " esollook3                        char(6)               null,"
            cmd = cmd & " esoltext                         " & str_varchar & " (255) null,   "
            ' Second generic block.
            cmd = cmd & "esoldate3    " & str_date & "   null,"
            cmd = cmd & "esoldate4    " & str_date & "   null,"
            cmd = cmd & "esoldate5    " & str_date & "   null,"
            cmd = cmd & "esoldate6    " & str_date & "   null,"
            cmd = cmd & "esoldate7    " & str_date & "   null,"
            cmd = cmd & "esoldate8    " & str_date & "   null,"
            cmd = cmd & "esoldate9    " & str_date & "   null,"
            cmd = cmd & "esoldte10    " & str_date & "   null,"
            cmd = cmd & "esoldte11    " & str_date & "   null,"
            cmd = cmd & "esoldte12    " & str_date & "   null,"
            cmd = cmd & "esolmny3     " & str_money & "   null,"
            cmd = cmd & "esolmny4     " & str_money & "   null,"
            cmd = cmd & "esolmny5     " & str_money & "   null,"
            cmd = cmd & "esolmny6     " & str_money & "   null,"
            cmd = cmd & "esolmny7     " & str_money & "   null,"
            cmd = cmd & "esolmny8     " & str_money & "   null,"
            cmd = cmd & "esolmny9     " & str_money & "   null,"
            cmd = cmd & "esolmny10    " & str_money & "   null,"
            cmd = cmd & "esolmny11    " & str_money & "   null,"
            cmd = cmd & "esolmny12    " & str_money & "   null,"
            cmd = cmd & "esolnum3     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "esolnum4     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "esolnum5     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "esolnum6     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "esolnum7     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "esolnum8     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "esolnum9     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "esolnum10    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "esolnum11    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "esolnum12    " & str_numeric & "(10,0)   null,"
            ' Ten required check flags.
            cmd = cmd & "esolchk1     char(1)     not null,"
            cmd = cmd & "esolchk2     char(1)     not null,"
            cmd = cmd & "esolchk3     char(1)     not null,"
            cmd = cmd & "esolchk4     char(1)     not null,"
            cmd = cmd & "esolchk5     char(1)     not null,"
            cmd = cmd & "esolchk6     char(1)     not null,"
            cmd = cmd & "esolchk7     char(1)     not null,"
            cmd = cmd & "esolchk8     char(1)     not null,"
            cmd = cmd & "esolchk9     char(1)     not null,"
            cmd = cmd & "esolchk10    char(1)     not null,"
            cmd = cmd & "esoltxt1     " & str_varchar & "(255)   null,"
            cmd = cmd & "esoltxt2     " & str_varchar & "(255)   null,"
            cmd = cmd & "esoltxt3     " & str_varchar & "(255)   null,"
            cmd = cmd & "esoltxt4     " & str_varchar & "(255)   null,"
            ' Last column, no comma.
            cmd = cmd & "esoltxt5     " & str_varchar & "(255)   null"
            cmd = cmd & ")"

            ' Suffix appended.
            cmd = cmd & str_tablespdata
            ' Execute and test for -1.
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                ' Reports the error without closing the statement.
                odbcutil.DescribeError(ghdbc, ghstmt)
            Else
                ' SQL_CLOSE on success.
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            End If
        End If
    End Function

    ''' <summary>
    ''' Creates organizer only when ctype_Renamed is 0. The result is always 0.
    ''' </summary>
    Public Function organizer_create(ByRef ctype_Renamed As Short) As Short
        If ctype_Renamed = 0 Then
            ' Direct assignment resets cmd.
            cmd = "create table organizer ("
            cmd = cmd & " orgkey         " & str_numeric & "(13,0) " & str_identity & " not null,"
            ' Mixed-case type names such as Char are accepted because SQL type keywords are
            ' case-insensitive.
            cmd = cmd & " orgdoc         Char(1)                    null,"
            cmd = cmd & " orgdate        " & str_date & "           null,"
            ' orguserid uses a literal VarChar(30), while the other tables build their user-id
            ' column with str_varchar.
            cmd = cmd & " orguserid      VarChar(30)                null,"
            cmd = cmd & " orgugroup      Char(1)                    null,"
            cmd = cmd & " orgevncode     Char(10)                   not null,"
            cmd = cmd & " orgevent       " & str_varchar & "(110)   null,"
            ' Start and stop dates, both nullable.
            cmd = cmd & " orgstrtdat     " & str_date & "           null,"
            cmd = cmd & " orgstopdat     " & str_date & "           null,"
            ' Two nullable codes: six and ten characters.
            cmd = cmd & " orgorgtype     Char(6)                    null,"
            cmd = cmd & " orgorgid       Char(10)                   null,"
            ' Here the name parts are variable-length str_varchar columns, while registration and
            ' event_solicitor use fixed-width char for the same kind of fields.
            cmd = cmd & " orgtitle       " & str_varchar & "(30)    null,"
            cmd = cmd & " orglast        " & str_varchar & "(55)    null,"
            cmd = cmd & " orgfirst       " & str_varchar & "(30)    null,"
            cmd = cmd & " orgmiddle      " & str_varchar & "(30)    null,"
            cmd = cmd & " orgsuffix      " & str_varchar & "(30)    null,"
            cmd = cmd & " orgntype       Char(6)                    null,"
            cmd = cmd & " orgsortnam     " & str_varchar & "(30)    null,"
            cmd = cmd & " orglnkfil      Char(2)                    null,"
            ' The link key is written as a literal Numeric(13, 0). The space after the comma is
            ' valid, and the type does not follow str_numeric.
            cmd = cmd & " orglnkkey      Numeric(13, 0)             not null,"
            cmd = cmd & " orgfnum        Char(2)                    null,"
            cmd = cmd & " orgcrdate      " & str_date & "           null,"
            cmd = cmd & " orgcomm        " & str_varchar & "(4000)   null, "
            ' Required flag, followed by a nullable activity name.
            cmd = cmd & " orgothrfl      char(1)                    not null,"
            cmd = cmd & " orgactvty      " & str_varchar & "(110)   null,"
            ' First generic block.
            cmd = cmd & " orgdate1       " & str_date & "      null,"
            cmd = cmd & " orgdate2       " & str_date & "      null,"
            cmd = cmd & " orgmny1        " & str_money & "     null,"
            cmd = cmd & " orgmny2        " & str_money & "     null,"
            cmd = cmd & " orgnum1        " & str_numeric & " (10,0) null,"
            cmd = cmd & " orgnum2        " & str_numeric & " (10,0) null,"
            cmd = cmd & " orgyesno       char(1)           not null,"
            cmd = cmd & " orglook1       char(6)               null,"
            cmd = cmd & " orglook2       char(6)               null,"
            cmd = cmd & " orglook3       char(6)               null,"
            ' The space before the comma is only whitespace.
            cmd = cmd & " orgtext        " & str_varchar & " (255) null ,  "
            ' Second generic block.
            cmd = cmd & "orgdate3    " & str_date & "   null,"
            cmd = cmd & "orgdate4    " & str_date & "   null,"
            cmd = cmd & "orgdate5    " & str_date & "   null,"
            cmd = cmd & "orgdate6    " & str_date & "   null,"
            cmd = cmd & "orgdate7    " & str_date & "   null,"
            cmd = cmd & "orgdate8    " & str_date & "   null,"
            cmd = cmd & "orgdate9    " & str_date & "   null,"
            cmd = cmd & "orgdte10    " & str_date & "   null,"
            cmd = cmd & "orgdte11    " & str_date & "   null,"
            cmd = cmd & "orgdte12    " & str_date & "   null,"
            cmd = cmd & "orgmny3     " & str_money & "   null,"
            cmd = cmd & "orgmny4     " & str_money & "   null,"
            cmd = cmd & "orgmny5     " & str_money & "   null,"
            cmd = cmd & "orgmny6     " & str_money & "   null,"
            cmd = cmd & "orgmny7     " & str_money & "   null,"
            cmd = cmd & "orgmny8     " & str_money & "   null,"
            cmd = cmd & "orgmny9     " & str_money & "   null,"
            cmd = cmd & "orgmny10    " & str_money & "   null,"
            cmd = cmd & "orgmny11    " & str_money & "   null,"
            cmd = cmd & "orgmny12    " & str_money & "   null,"
            cmd = cmd & "orgnum3     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "orgnum4     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "orgnum5     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "orgnum6     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "orgnum7     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "orgnum8     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "orgnum9     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "orgnum10    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "orgnum11    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "orgnum12    " & str_numeric & "(10,0)   null,"
            ' Ten required check flags.
            cmd = cmd & "orgchk1     char(1)     not null,"
            cmd = cmd & "orgchk2     char(1)     not null,"
            cmd = cmd & "orgchk3     char(1)     not null,"
            cmd = cmd & "orgchk4     char(1)     not null,"
            cmd = cmd & "orgchk5     char(1)     not null,"
            cmd = cmd & "orgchk6     char(1)     not null,"
            cmd = cmd & "orgchk7     char(1)     not null,"
            cmd = cmd & "orgchk8     char(1)     not null,"
            cmd = cmd & "orgchk9     char(1)     not null,"
            cmd = cmd & "orgchk10    char(1)     not null,"
            cmd = cmd & "orgtxt1     " & str_varchar & "(255)   null,"
            cmd = cmd & "orgtxt2     " & str_varchar & "(255)   null,"
            cmd = cmd & "orgtxt3     " & str_varchar & "(255)   null,"
            cmd = cmd & "orgtxt4     " & str_varchar & "(255)   null,"
            ' Last column, no comma.
            cmd = cmd & "orgtxt5     " & str_varchar & "(255)   null"
            cmd = cmd & ")"

            ' Suffix appended.
            cmd = cmd & str_tablespdata
            ' Only -1 is treated as failure.
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                ' Error path without closing.
                odbcutil.DescribeError(ghdbc, ghstmt)
            Else
                ' Closes the statement for reuse.
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            End If
        End If
    End Function

    ''' <summary>
    ''' Always creates guest_items, since ctype_Renamed is ignored, and returns 0 on every path.
    ''' </summary>
    Public Function guest_items_create(ByRef ctype_Renamed As Short) As Short
        ' Assignment resets cmd.
        cmd = "create table guest_items ("
        cmd = cmd & " gitemkey               " & str_numeric & "(13,0) " & str_identity & " not null,"
        cmd = cmd & " gitemdoc               char(1)                    null,"
        cmd = cmd & " gitemdate              " & str_date & "           null,"
        cmd = cmd & " gitemuid               " & str_varchar & "(30)    null,"
        cmd = cmd & " gitemugrp              char(1)                    null,"
        ' gitemname is a required six-character code, the same width as itemname in the items
        ' table.
        cmd = cmd & " gitemname              char(6)                    not null,"
        cmd = cmd & " gitemsize              " & str_varchar & "(65)    null,"
        ' The color code is required, as are the two flags around the value column.
        cmd = cmd & " gitemcolor             char(6)                    not null,"
        cmd = cmd & " gitemdecln             char(1)                    not null,"
        ' gitemvalue is required money.
        cmd = cmd & " gitemvalue             " & str_money & "          not null,"
        cmd = cmd & " gitemdistr             char(1)                    not null,"
        ' gitemitmky is a required numeric(13,0), the same shape as the identity keys.
        cmd = cmd & " gitemitmky             " & str_numeric & "(13,0)  not null,"
        ' Here both link columns are required, unlike event_guest, where the link code may be
        ' null.
        cmd = cmd & " gitemlnkfl             char(2)                    not null,"
        cmd = cmd & " gitemlnkky             " & str_numeric & "(13,0)  not null,"
        cmd = cmd & " gitemfnum              char(2)                    null,"
        ' This column is spelled gitemcrdt, not the crdate or crdat forms used elsewhere. Code
        ' that builds column names by pattern must use this spelling.
        cmd = cmd & " gitemcrdt              " & str_date & "           null,"
        cmd = cmd & " gitemcomm              " & str_varchar & "(4000)   null, "
        cmd = cmd & " gitemothfl             char(1)                    not null,"
        ' The event code is required; the event name is not.
        cmd = cmd & " gitemevncd             char(10)                   not null,"
        cmd = cmd & " gitemevent             " & str_varchar & "(110)   null,"
        cmd = cmd & " gitemdate1             " & str_date & "      null,"
        cmd = cmd & " gitemdate2             " & str_date & "      null,"
        cmd = cmd & " gitemmny1              " & str_money & "     null,"
        cmd = cmd & " gitemmny2              " & str_money & "     null,"
        cmd = cmd & " gitemnum1              " & str_numeric & " (10,0) null,"
        cmd = cmd & " gitemnum2              " & str_numeric & " (10,0) null,"
        cmd = cmd & " gitemyesno             char(1)           not null,"
        cmd = cmd & " gitemlook1             char(6)               null,"
        cmd = cmd & " gitemlook2             char(6)               null,"
        cmd = cmd & " gitemlook3             char(6)               null,"
        cmd = cmd & " gitemtext              " & str_varchar & " (255) null,   "
        ' Pending flag and optional update key.
        cmd = cmd & " gitempend         char(1)            not null,"
        cmd = cmd & " gitemupkey        " & str_numeric & " (13,0) null,"
        ' Second generic block.
        cmd = cmd & "gitemdate3    " & str_date & "   null,"
        cmd = cmd & "gitemdate4    " & str_date & "   null,"
        cmd = cmd & "gitemdate5    " & str_date & "   null,"
        cmd = cmd & "gitemdate6    " & str_date & "   null,"
        cmd = cmd & "gitemdate7    " & str_date & "   null,"
        cmd = cmd & "gitemdate8    " & str_date & "   null,"
        cmd = cmd & "gitemdate9    " & str_date & "   null,"
        cmd = cmd & "gitemdte10    " & str_date & "   null,"
        cmd = cmd & "gitemdte11    " & str_date & "   null,"
        cmd = cmd & "gitemdte12    " & str_date & "   null,"
        cmd = cmd & "gitemmny3     " & str_money & "   null,"
        cmd = cmd & "gitemmny4     " & str_money & "   null,"
        cmd = cmd & "gitemmny5     " & str_money & "   null,"
        cmd = cmd & "gitemmny6     " & str_money & "   null,"
        cmd = cmd & "gitemmny7     " & str_money & "   null,"
        cmd = cmd & "gitemmny8     " & str_money & "   null,"
        cmd = cmd & "gitemmny9     " & str_money & "   null,"
        cmd = cmd & "gitemmny10    " & str_money & "   null,"
        cmd = cmd & "gitemmny11    " & str_money & "   null,"
        cmd = cmd & "gitemmny12    " & str_money & "   null,"
        cmd = cmd & "gitemnum3     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "gitemnum4     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "gitemnum5     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "gitemnum6     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "gitemnum7     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "gitemnum8     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "gitemnum9     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "gitemnum10    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "gitemnum11    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "gitemnum12    " & str_numeric & "(10,0)   null,"
        ' Ten required check flags.
        cmd = cmd & "gitemchk1     char(1)    not null,"
        cmd = cmd & "gitemchk2     char(1)    not null,"
        cmd = cmd & "gitemchk3     char(1)    not null,"
        cmd = cmd & "gitemchk4     char(1)    not null,"
        cmd = cmd & "gitemchk5     char(1)    not null,"
        cmd = cmd & "gitemchk6     char(1)    not null,"
        cmd = cmd & "gitemchk7     char(1)    not null,"
        cmd = cmd & "gitemchk8     char(1)    not null,"
        cmd = cmd & "gitemchk9     char(1)    not null,"
        cmd = cmd & "gitemchk10    char(1)    not null,"
        cmd = cmd & "gitemtxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "gitemtxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "gitemtxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "gitemtxt4     " & str_varchar & "(255)   null,"
        ' Keeps its comma because gitemadesr follows.
        cmd = cmd & "gitemtxt5     " & str_varchar & "(255)   null,"
        ' The tab is the separator between the column name and its type.
        cmd = cmd & "gitemadesr" & vbTab & "char(30)    null"
        cmd = cmd & ")"

        ' Suffix appended.
        cmd = cmd & str_tablespdata
        ' A -1 is reported. The result stays 0.
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
            ' Error path without closing.
            odbcutil.DescribeError(ghdbc, ghstmt)
        Else
            ' Closes the statement.
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
        End If

    End Function

    ''' <summary>
    ''' Creates items only when ctype_Renamed is 0. The result is always 0.
    ''' </summary>
    Public Function items_create(ByRef ctype_Renamed As Short) As Short
        If ctype_Renamed = 0 Then
            ' Clears cmd.
            cmd = ""
            cmd = cmd & " create table items ("
            cmd = cmd & " itemkey               " & str_numeric & "(13,0) " & str_identity & " not null,"
            cmd = cmd & " itemdoc               char(1)                    null,"
            cmd = cmd & " itemdate              " & str_date & "           null,"
            cmd = cmd & " itemuserid            " & str_varchar & "(30)    null,"
            cmd = cmd & " itemugroup            char(1)                    null,"
            ' Name and color are required six-character codes.
            cmd = cmd & " itemname              char(6)                    not null,"
            cmd = cmd & " itemsize              " & str_varchar & "(65)    null,"
            cmd = cmd & " itemcolor             char(6)                    not null,"
            ' itemcost is required money.
            cmd = cmd & " itemcost              " & str_money & "          not null,"
            ' Three required whole-number counts stored independently. No computed column or check
            ' relates them.
            cmd = cmd & " itemavail             " & str_numeric & "(10,0)  not null,"
            cmd = cmd & " itemused              " & str_numeric & "(10,0)  not null,"
            cmd = cmd & " itemtavail            " & str_numeric & "(10,0)  not null,"
            ' Both link columns are required.
            cmd = cmd & " itemlnkfl             char(2)                    not null,"
            cmd = cmd & " itemlnkky             " & str_numeric & "(13,0)  not null,"
            cmd = cmd & " itemfnum              char(2)                    null,"
            cmd = cmd & " itemcrdate            " & str_date & "           null,"
            cmd = cmd & " itemcomm              " & str_varchar & "(4000)   null, "
            cmd = cmd & " itemothrfl            char(1)                    not null,"
            ' The event code is required; the event and activity names are optional.
            cmd = cmd & " itemevncd             char(10)                   not null,"
            cmd = cmd & " itemevent             " & str_varchar & "(110)   null,"
            cmd = cmd & " itemactvty            " & str_varchar & "(110)   null,"
            ' First generic block.
            cmd = cmd & " itemdate1             " & str_date & "      null,"
            cmd = cmd & " itemdate2             " & str_date & "      null,"
            cmd = cmd & " itemmny1              " & str_money & "     null,"
            cmd = cmd & " itemmny2              " & str_money & "     null,"
            cmd = cmd & " itemnum1              " & str_numeric & " (10,0) null,"
            cmd = cmd & " itemnum2              " & str_numeric & " (10,0) null,"
            cmd = cmd & " itemyesno             char(1)           not null,"
            cmd = cmd & " itemlook1             char(6)               null,"
            cmd = cmd & " itemlook2             char(6)               null,"
            cmd = cmd & " itemlook3             char(6)               null,"
            cmd = cmd & " itemtext              " & str_varchar & " (255) null,   "
            ' A required type code and a required flag close the first part.
            cmd = cmd & " itemtype              char(6)               not null,"
            cmd = cmd & " itemstndrd            char(1)               not null,"
            ' Second generic block.
            cmd = cmd & "itemdate3    " & str_date & "   null,"
            cmd = cmd & "itemdate4    " & str_date & "   null,"
            cmd = cmd & "itemdate5    " & str_date & "   null,"
            cmd = cmd & "itemdate6    " & str_date & "   null,"
            cmd = cmd & "itemdate7    " & str_date & "   null,"
            cmd = cmd & "itemdate8    " & str_date & "   null,"
            cmd = cmd & "itemdate9    " & str_date & "   null,"
            cmd = cmd & "itemdte10    " & str_date & "   null,"
            cmd = cmd & "itemdte11    " & str_date & "   null,"
            cmd = cmd & "itemdte12    " & str_date & "   null,"
            cmd = cmd & "itemmny3     " & str_money & "   null,"
            cmd = cmd & "itemmny4     " & str_money & "   null,"
            cmd = cmd & "itemmny5     " & str_money & "   null,"
            cmd = cmd & "itemmny6     " & str_money & "   null,"
            cmd = cmd & "itemmny7     " & str_money & "   null,"
            cmd = cmd & "itemmny8     " & str_money & "   null,"
            cmd = cmd & "itemmny9     " & str_money & "   null,"
            cmd = cmd & "itemmny10    " & str_money & "   null,"
            cmd = cmd & "itemmny11    " & str_money & "   null,"
            cmd = cmd & "itemmny12    " & str_money & "   null,"
            cmd = cmd & "itemnum3     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "itemnum4     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "itemnum5     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "itemnum6     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "itemnum7     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "itemnum8     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "itemnum9     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "itemnum10    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "itemnum11    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "itemnum12    " & str_numeric & "(10,0)   null,"
            ' Ten required check flags.
            cmd = cmd & "itemchk1     char(1)     not null,"
            cmd = cmd & "itemchk2     char(1)     not null,"
            cmd = cmd & "itemchk3     char(1)     not null,"
            cmd = cmd & "itemchk4     char(1)     not null,"
            cmd = cmd & "itemchk5     char(1)     not null,"
            cmd = cmd & "itemchk6     char(1)     not null,"
            cmd = cmd & "itemchk7     char(1)     not null,"
            cmd = cmd & "itemchk8     char(1)     not null,"
            cmd = cmd & "itemchk9     char(1)     not null,"
            cmd = cmd & "itemchk10    char(1)     not null,"
            cmd = cmd & "itemtxt1     " & str_varchar & "(255)   null,"
            cmd = cmd & "itemtxt2     " & str_varchar & "(255)   null,"
            cmd = cmd & "itemtxt3     " & str_varchar & "(255)   null,"
            cmd = cmd & "itemtxt4     " & str_varchar & "(255)   null,"
            ' Last column, no comma.
            cmd = cmd & "itemtxt5     " & str_varchar & "(255)   null"
            cmd = cmd & ")"
            ' Suffix appended.
            cmd = cmd & str_tablespdata
            ' Only -1 counts as failure.
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                ' Error path without closing.
                odbcutil.DescribeError(ghdbc, ghstmt)
            Else
                ' SQL_CLOSE for reuse.
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            End If
        End If
    End Function

    ''' <summary>
    ''' Creates speaker only when ctype_Renamed is 0, and returns 0 in all cases.
    ''' </summary>
    Public Function speaker_create(ByRef ctype_Renamed As Short) As Short
        If ctype_Renamed = 0 Then
            ' Clears cmd.
            cmd = ""
            cmd = cmd & " create table speaker ("
            cmd = cmd & " spkrkey               " & str_numeric & "(13,0) " & str_identity & " not null,"
            cmd = cmd & " spkrdoc               char(1)               null,"
            cmd = cmd & " spkrdate              " & str_date & "      null,"
            cmd = cmd & " spkruserid            " & str_varchar & "(30)    null,"
            cmd = cmd & " spkrugroup            char(1)               null,"
            ' The event code is required; the event and activity names are optional.
            cmd = cmd & " spkrevncd             char(10)              not null,"
            cmd = cmd & " spkrevent             " & str_varchar & "(110)   null,"
            cmd = cmd & " spkractvty            " & str_varchar & "(110)   null,"
            ' Nullable ten-character identifier.
            cmd = cmd & " spkrid                char(10)              null,"
            ' Name parts as variable-length str_varchar columns.
            cmd = cmd & " spkrtitle             " & str_varchar & "(30)    null,"
            cmd = cmd & " spkrlast              " & str_varchar & "(55)    null,"
            cmd = cmd & " spkrfirst             " & str_varchar & "(30)    null,"
            cmd = cmd & " spkrmiddle            " & str_varchar & "(30)    null,"
            cmd = cmd & " spkrsuffix            " & str_varchar & "(30)    null,"
            cmd = cmd & " spkrntype             char(6)                    null,"
            cmd = cmd & " spkrsortnm            " & str_varchar & "(30)    null,"
            cmd = cmd & " spkrlocatn            " & str_varchar & "(55)    null,"
            cmd = cmd & " spkraddr1             " & str_varchar & "(60)    null,"
            cmd = cmd & " spkraddr2             " & str_varchar & "(60)    null,"
            cmd = cmd & " spkraddr3             " & str_varchar & "(60)    null,"
            cmd = cmd & " spkrcity              " & str_varchar & "(40)    null,"
            cmd = cmd & " spkrstate             char(6)                    null,"
            cmd = cmd & " spkrzipcod            char(15)                   null,"
            ' The country code here is nullable, unlike the required country columns in
            ' event_guest, event and activity.
            cmd = cmd & " spkrcntry             char(6)                    null,"
            ' The two phone columns and the email column use literal varchar types of 30, 70 and
            ' 200, not str_varchar.
            cmd = cmd & " spkrphone             varchar(30)                null,"
            cmd = cmd & " spkrphone2            varchar(70)                null,"
            cmd = cmd & " spkremail             varchar(200)                null,"
            ' Start and end dates are nullable date columns. Times and duration are char(8) text.
            cmd = cmd & " spkrstart             " & str_date & "           null,"
            cmd = cmd & " spkrend               " & str_date & "           null,"
            cmd = cmd & " spkrstrttm            char(8)                    null,"
            cmd = cmd & " spkrendtm             char(8)                    null,"
            cmd = cmd & " spkrduratn            char(8)                    null,"
            ' Three required six-character codes, plus a required flag.
            cmd = cmd & " spkrequip1            char(6)                not null,"
            cmd = cmd & " spkrequip2            char(6)                not null,"
            cmd = cmd & " spkrequip3            char(6)                not null,"
            cmd = cmd & " spkrothrfl            char(1)                not null,"
            ' First generic block.
            cmd = cmd & " spkrdate1             " & str_date & "              null,"
            cmd = cmd & " spkrdate2             " & str_date & "              null,"
            cmd = cmd & " spkrmny1              " & str_money & "             null,"
            cmd = cmd & " spkrmny2              " & str_money & "             null,"
            cmd = cmd & " spkrnum1              " & str_numeric & "(10,0)     null,"
            cmd = cmd & " spkrnum2              " & str_numeric & "(10,0)     null,"
            cmd = cmd & " spkryesno             char(1)           not null,"
            cmd = cmd & " spkrlook1             char(6)               null,"
            cmd = cmd & " spkrlook2             char(6)               null,"
            cmd = cmd & " spkrlook3             char(6)               null,"
            cmd = cmd & " spkrtext              " & str_varchar & "(255)          null,"
            ' Both link columns are required.
            cmd = cmd & " spkrlnkfl             char(2)               not null,"
            cmd = cmd & " spkrlnkky             " & str_numeric & "(13,0)  not null,"
            cmd = cmd & " spkrfnum              char(2)               null,"
            cmd = cmd & " spkrcrdate            " & str_date & "      null,"
            ' The comment column's trailing comma leads into the second generic block.
            cmd = cmd & " spkrcomm              " & str_varchar & "(4000)  null, "
            ' Second generic block.
            cmd = cmd & "spkrdate3    " & str_date & "   null,"
            cmd = cmd & "spkrdate4    " & str_date & "   null,"
            cmd = cmd & "spkrdate5    " & str_date & "   null,"
            cmd = cmd & "spkrdate6    " & str_date & "   null,"
            cmd = cmd & "spkrdate7    " & str_date & "   null,"
            cmd = cmd & "spkrdate8    " & str_date & "   null,"
            cmd = cmd & "spkrdate9    " & str_date & "   null,"
            cmd = cmd & "spkrdte10    " & str_date & "   null,"
            cmd = cmd & "spkrdte11    " & str_date & "   null,"
            cmd = cmd & "spkrdte12    " & str_date & "   null,"
            cmd = cmd & "spkrmny3     " & str_money & "   null,"
            cmd = cmd & "spkrmny4     " & str_money & "   null,"
            cmd = cmd & "spkrmny5     " & str_money & "   null,"
            cmd = cmd & "spkrmny6     " & str_money & "   null,"
            cmd = cmd & "spkrmny7     " & str_money & "   null,"
            cmd = cmd & "spkrmny8     " & str_money & "   null,"
            cmd = cmd & "spkrmny9     " & str_money & "   null,"
            cmd = cmd & "spkrmny10    " & str_money & "   null,"
            cmd = cmd & "spkrmny11    " & str_money & "   null,"
            cmd = cmd & "spkrmny12    " & str_money & "   null,"
            cmd = cmd & "spkrnum3     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "spkrnum4     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "spkrnum5     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "spkrnum6     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "spkrnum7     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "spkrnum8     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "spkrnum9     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "spkrnum10    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "spkrnum11    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "spkrnum12    " & str_numeric & "(10,0)   null,"
            ' Ten required check flags.
            cmd = cmd & "spkrchk1     char(1)     not null,"
            cmd = cmd & "spkrchk2     char(1)     not null,"
            cmd = cmd & "spkrchk3     char(1)     not null,"
            cmd = cmd & "spkrchk4     char(1)     not null,"
            cmd = cmd & "spkrchk5     char(1)     not null,"
            cmd = cmd & "spkrchk6     char(1)     not null,"
            cmd = cmd & "spkrchk7     char(1)     not null,"
            cmd = cmd & "spkrchk8     char(1)     not null,"
            cmd = cmd & "spkrchk9     char(1)     not null,"
            cmd = cmd & "spkrchk10    char(1)     not null,"
            cmd = cmd & "spkrtxt1     " & str_varchar & "(255)   null,"
            cmd = cmd & "spkrtxt2     " & str_varchar & "(255)   null,"
            cmd = cmd & "spkrtxt3     " & str_varchar & "(255)   null,"
            cmd = cmd & "spkrtxt4     " & str_varchar & "(255)   null,"
            ' Last column, no comma.
            cmd = cmd & "spkrtxt5     " & str_varchar & "(255)   null"
            cmd = cmd & ")"

            ' Suffix appended.
            cmd = cmd & str_tablespdata
            ' Execute and test for -1.
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                ' Error path without closing.
                odbcutil.DescribeError(ghdbc, ghstmt)
            Else
                ' Closes the statement.
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            End If
        End If
    End Function

    ''' <summary>
    ''' Always creates event_income, since ctype_Renamed is never read. The function returns 0
    ''' whatever the outcome.
    ''' </summary>
    Public Function event_income_create(ByRef ctype_Renamed As Short) As Short
        ' Assignment resets cmd.
        cmd = "create table event_income ("
        cmd = cmd & " einckey               " & str_numeric & "(13,0) " & str_identity & " not null,"
        cmd = cmd & " eincdoc               char(1)                    null,"
        cmd = cmd & " eincdate              " & str_date & "           null,"
        cmd = cmd & " eincuserid            " & str_varchar & "(30)    null,"
        cmd = cmd & " eincugroup            char(1)                    null,"
        ' The event code is required.
        cmd = cmd & " eincevncod            char(10)                    not null,"
        cmd = cmd & " eincevent             " & str_varchar & "(110)   null,"
        ' eincpaid is required money. The paid date on the next line may be null.
        cmd = cmd & " eincpaid              " & str_money & "          not null,"
        cmd = cmd & " eincpddate            " & str_date & "           null,"
        ' eincgiftky is a required numeric(13,0), the same shape as the identity keys.
        cmd = cmd & " eincgiftky            " & str_numeric & "(13,0)  not null,"
        cmd = cmd & " einclnkfl             char(2)                    null,"
        cmd = cmd & " einclnkky             " & str_numeric & "(13,0)  not null,"
        cmd = cmd & " eincfnum              char(2)                    null,"
        cmd = cmd & " einccrdate            " & str_date & "           null,"
        cmd = cmd & " einccomm              " & str_varchar & "(4000)   null,"
        cmd = cmd & " eincothrfl            char(1)                    not null,"
        ' A required six-character tender code and a required single-character flag.
        cmd = cmd & " einctender            char(6)                    not null,"
        cmd = cmd & " eincccflag            char(1)                    not null,"
        ' Three nullable fixed-width text columns of 12, 10 and 10 characters. As char, they are
        ' stored space-padded.
        cmd = cmd & " eincchckno            char(12)                   null    ,"
        cmd = cmd & " eincaba               char(10)                   null    ,"
        cmd = cmd & " eincdepost            char(10)                   null    ,"
        cmd = cmd & " eincdate1             " & str_date & "      null,"
        cmd = cmd & " eincdate2             " & str_date & "      null,"
        cmd = cmd & " eincmny1              " & str_money & "     null,"
        cmd = cmd & " eincmny2              " & str_money & "     null,"
        cmd = cmd & " eincnum1              " & str_numeric & " (10,0) null,"
        cmd = cmd & " eincnum2              " & str_numeric & " (10,0) null,"
        cmd = cmd & " eincyesno             char(1)           not null,"
        cmd = cmd & " einclook1             char(6)               null,"
        cmd = cmd & " einclook2             char(6)               null,"
        cmd = cmd & " einclook3             char(6)               null,"
        cmd = cmd & " einctext              " & str_varchar & " (255) null,   "
        ' Four required flags. NOT NULL in capitals means the same as lowercase.
        cmd = cmd & " eincsecflg            char(1) NOT NULL, "
        cmd = cmd & " eincgikflg            char(1) NOT NULL,"
        cmd = cmd & " eincgiftfl            char(1)    not null,"
        cmd = cmd & " eincduesfl            char(1)    not null,"
        ' Pending flag and optional update key.
        cmd = cmd & " eincpend         char(1)            not null,"
        cmd = cmd & " eincupkey        " & str_numeric & " (13,0) null,"
        ' numeric(2,0) holds whole numbers from -99 to 99, and this column may be null.
        cmd = cmd & " eincccfail         " & str_numeric & "(2,0) null,"
        ' Second generic block.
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
        ' Ten required check flags.
        cmd = cmd & "eincchk1     char(1)     not null,"
        cmd = cmd & "eincchk2     char(1)     not null,"
        cmd = cmd & "eincchk3     char(1)     not null,"
        cmd = cmd & "eincchk4     char(1)     not null,"
        cmd = cmd & "eincchk5     char(1)     not null,"
        cmd = cmd & "eincchk6     char(1)     not null,"
        cmd = cmd & "eincchk7     char(1)     not null,"
        cmd = cmd & "eincchk8     char(1)     not null,"
        cmd = cmd & "eincchk9     char(1)     not null,"
        cmd = cmd & "eincchk10    char(1)     not null,"
        cmd = cmd & "einctxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "einctxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "einctxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "einctxt4     " & str_varchar & "(255)   null,"
        ' Keeps its comma because eincadesrc follows.
        cmd = cmd & "einctxt5     " & str_varchar & "(255)   null,"
        ' The tab separates the name from the type.
        cmd = cmd & "eincadesrc" & vbTab & "char(30)    null"
        cmd = cmd & ")"

        ' Suffix appended.
        cmd = cmd & str_tablespdata
        ' A -1 is reported. The result stays 0.
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
            ' Error path without closing.
            odbcutil.DescribeError(ghdbc, ghstmt)
        Else
            ' Closes the statement.
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
        End If

    End Function

    ''' <summary>
    ''' Creates other_info only when ctype_Renamed is 0, and returns 0. This table has its own small
    ''' set of columns and none of the generic date, money, number, check or text blocks.
    ''' </summary>
    Public Function other_info_create(ByRef ctype_Renamed As Short) As Short
        If ctype_Renamed = 0 Then
            ' Clears cmd.
            cmd = ""
            cmd = cmd & " create table other_info ("
            cmd = cmd & " oinfokey              " & str_numeric & "(13,0) " & str_identity & " not null,"
            cmd = cmd & " oinfodoc              char(1)                    null,"
            cmd = cmd & " oinfodate             " & str_date & "           null,"
            cmd = cmd & " oinfouid              " & str_varchar & "(30)    null,"
            cmd = cmd & " oinfougrp             char(1)                    null,"
            ' numeric(19,4) keeps four decimal places and up to 15 integer digits.
            cmd = cmd & " oinfonum1             " & str_numeric & "(19,4)  null,"
            cmd = cmd & " oinfonum2             " & str_numeric & "(19,4)  null,"
            cmd = cmd & " oinfodate1            " & str_date & "           null,"
            cmd = cmd & " oinfodate2            " & str_date & "           null,"
            ' Two required type codes. Two more appear further down.
            cmd = cmd & " oinfotype1             char(6)                   not null,"
            cmd = cmd & " oinfotype2             char(6)                   not null,"
            ' Free-text columns up to 255 characters. col3 to col5 are added later in the list.
            cmd = cmd & " oinfocol1              " & str_varchar & "(255)   null,"
            cmd = cmd & " oinfocol2              " & str_varchar & "(255)   null,"
            cmd = cmd & " oinfolnkfl             char(2)                    null,"
            cmd = cmd & " oinfolnkky             " & str_numeric & "(13,0)  not null,"
            cmd = cmd & " oinfofnum              char(2)                    null,"
            cmd = cmd & " oinfocrdat             " & str_date & "           null,"
            cmd = cmd & " oinfocomm              " & str_varchar & "(4000)   null,"
            ' Four start and end times as nullable char(8) text.
            cmd = cmd & " oinfostim1             char(8)                    null,"
            cmd = cmd & " oinfoetim1             char(8)                    null,"
            cmd = cmd & " oinfostim2             char(8)                    null,"
            cmd = cmd & " oinfoetim2             char(8)                    null,"
            ' The event code is required here.
            cmd = cmd & " oinfoevncd             char(10)                   not null,"
            cmd = cmd & " oinfoevent             " & str_varchar & "(110)   null,"
            cmd = cmd & " oinfoactvt             " & str_varchar & "(110)   null,"
            ' oinfotempl is a required six-character code.
            cmd = cmd & " oinfotempl             char(6)                    not null,"
            cmd = cmd & " oinfocol3              " & str_varchar & "(255)   null,"
            ' These three yes/no columns are nullable, unlike the required yesno flags in the
            ' other tables.
            cmd = cmd & " oinfoyn1               char(1) NULL,"
            cmd = cmd & " oinfoyn2               char(1) NULL,"
            cmd = cmd & " oinfoyn3               char(1) NULL,"
            ' The third and fourth type codes are also required.
            cmd = cmd & " oinfotype3             char(6) NOT NULL,"
            cmd = cmd & " oinfotype4             char(6) NOT NULL,"
            ' A single nullable money column.
            cmd = cmd & " oinfomny1              " & str_money & "   NULL,"
            cmd = cmd & " oinfocol4              " & str_varchar & "(255) NULL,"
            cmd = cmd & " oinfocol5              " & str_varchar & "(255) NULL,"
            ' Last column, no comma, before the closing parenthesis on the next line.
            cmd = cmd & " oinfoid                char(10)                   null"
            cmd = cmd & ")"

            ' Suffix appended.
            cmd = cmd & str_tablespdata
            ' Only -1 counts as failure.
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                ' Error path without closing.
                odbcutil.DescribeError(ghdbc, ghstmt)
            Else
                ' SQL_CLOSE for reuse.
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            End If
        End If
    End Function

    ''' <summary>
    ''' Creates registration_level only when ctype_Renamed is 0, and returns 0. It is the shortest
    ''' table here, with no generic column blocks.
    ''' </summary>
    Public Function registration_level_create(ByRef ctype_Renamed As Short) As Short
        If ctype_Renamed = 0 Then
            ' Clears cmd.
            cmd = ""
            cmd = cmd & " create table registration_level ("
            cmd = cmd & " rlvlkey               " & str_numeric & "(13,0) " & str_identity & " not null,"
            cmd = cmd & " rlvldoc               char(1)                    null,"
            cmd = cmd & " rlvldate              " & str_date & "           null,"
            cmd = cmd & " rlvluserid            " & str_varchar & "(30)    null,"
            cmd = cmd & " rlvlugroup            char(1)                    null,"
            ' The event code is required; the event, level and activity names are optional.
            cmd = cmd & " rlvlevncod            char(10)                    not null,"
            cmd = cmd & " rlvlevent             " & str_varchar & "(110)   null,"
            cmd = cmd & " rlvlname              " & str_varchar & "(110)   null,"
            cmd = cmd & " rlvlactvty            " & str_varchar & "(110)   null,"
            ' rlvlnumber is a required numeric(19,2): two decimals and up to 17 integer digits.
            cmd = cmd & " rlvlnumber            " & str_numeric & "(19,2)  not null,"
            cmd = cmd & " rlvllnkfl             char(2)                    null,"
            cmd = cmd & " rlvllnkky             " & str_numeric & "(13,0)  not null,"
            cmd = cmd & " rlvlfnum              char(2)                    null,"
            cmd = cmd & " rlvlcrdate            " & str_date & "           null,"
            cmd = cmd & " rlvlcomm              " & str_varchar & "(4000)   null, "
            ' The closing parenthesis sits inside this literal, so there is no separate cmd & ")"
            ' step. A new column must go before the ")", with a comma added after "not null".
            cmd = cmd & " rlvlothrfl            char(1)                    not null  )  "

            ' Suffix appended after the embedded closing parenthesis.
            cmd = cmd & str_tablespdata
            ' Execute and test for -1.
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                ' Error path without closing the statement.
                odbcutil.DescribeError(ghdbc, ghstmt)
            Else
                ' Closes the statement so ghstmt is ready for whatever runs next.
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            End If
        End If
    End Function
End Module
