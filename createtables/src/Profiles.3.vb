' Builds and runs the SQL that creates two tables, corebio and name, by appending column
' definitions to the shared cmd string and passing the finished text to the ODBC statement handle
' ghstmt. The types for identity, numeric, date, varchar and money columns come from shared
' strings, so changing one of those strings changes every column built from it. str_tablespdata is
' added after the closing parenthesis of each statement. Both functions overwrite the shared cmd
' and retcode, and they need ghstmt and ghdbc to be allocated and connected before the call. On an
' ODBC error the details go to DescribeError; otherwise the statement is closed so ghstmt can be
' reused.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.FileIO


Partial Module Profiles

    ''' <summary>
    ''' Creates the corebio table in a single statement. Nothing is checked first, so if the table
    ''' already exists the create fails and the error is reported through DescribeError. The ODBC
    ''' outcome is left in the shared retcode: the SQLExecDirect code on error, otherwise the
    ''' SQLFreeStmt code.
    ''' </summary>
    Function corebio_create(Optional ByRef ctype_Renamed As Short = 0) As Short
        ' Assigning instead of appending throws away whatever an earlier builder left in cmd, so
        ' the statement always starts fresh.
        cmd = "create table corebio ("

        ' The key is str_numeric(13,0) followed by the str_identity clause, so how key values are
        ' generated depends on the text of that shared string.
        cmd = cmd & " corekey               " & str_numeric & "(13,0) " & str_identity & " not null,"
        ' Each column marked not null with no default must be given a value by every insert, or
        ' the insert is rejected. In corebio this covers coreid, the six-character code columns
        ' such as coreconst and coremaritl, and the one-character flag columns further down.
        cmd = cmd & " coreid                char(10)              not null,"
        cmd = cmd & " coredoc               char(1)                   null,"
        cmd = cmd & " coredate              " & str_date & "          null,"
        cmd = cmd & " coreuserid            " & str_varchar & "(30)   null,"
        cmd = cmd & " coreugroup            char(1)                   null,"
        cmd = cmd & " coreconst             char(6)               not null,"
        cmd = cmd & " coresex               char(1)                   null    ,"
        cmd = cmd & " coremaritl            char(6)               not null,"
        cmd = cmd & " corechflag            char(2)                   null    ,"
        cmd = cmd & " corechnum             char(2)                   null    ,"
        cmd = cmd & " corebirthd            " & str_date & "          null    ,"
        cmd = cmd & " coressnum             " & str_varchar & "(240)  null,"

        cmd = cmd & " corealtid             char(20)                  null    ,"

        cmd = cmd & " coreparpyr            char(4)                   null    ,"
        cmd = cmd & " coreparsch            char(6)               not null,"


        cmd = cmd & " coreprefyr            char(4)               null    ,"
        cmd = cmd & " coreprfsch            char(6)               not null,"

        cmd = cmd & " coreethnic            char(6)               not null,"
        cmd = cmd & " coreindust            char(6)               not null,"
        cmd = cmd & " corefntype            char(6)               not null,"

        cmd = cmd & " coretotemp            " & str_numeric & "(10,0) null,"
        cmd = cmd & " corekwnemp            " & str_numeric & "(10,0) null,"
        cmd = cmd & " corealmemp            " & str_numeric & "(10,0) null,"
        ' These two columns use the same numeric(13,0) size as corekey, so they can hold any value
        ' corekey can.
        cmd = cmd & " corerlkey1            " & str_numeric & "(13,0) null,"
        cmd = cmd & " corerlkey2            " & str_numeric & "(13,0) null,"
        cmd = cmd & " corecorpid            char(10)                  null    ,"
        cmd = cmd & " coreallsub            " & str_numeric & "(10,0) null,"
        cmd = cmd & " corekwnsub            " & str_numeric & "(10,0) null,"
        cmd = cmd & " corepropm1            char(2)               null    ,"
        cmd = cmd & " corepropd1            char(2)               null    ,"
        cmd = cmd & " corepropm2            char(2)               null    ,"
        cmd = cmd & " corepropd2            char(2)               null    ,"
        cmd = cmd & " corepropm3            char(2)               null    ,"
        cmd = cmd & " corepropd3            char(2)               null    ,"
        cmd = cmd & " corepropm4            char(2)               null    ,"
        cmd = cmd & " corepropd4            char(2)               null    ,"
        cmd = cmd & " corecrdate            " & str_date & "          null    ,"
        cmd = cmd & " corecfae              char(6)               not null,"
        cmd = cmd & " coresource            char(6)               not null,"

        cmd = cmd & " coremduem1            char(2)               null    ,"
        cmd = cmd & " coremdued1            char(2)               null    ,"
        cmd = cmd & " coremduem2            char(2)               null    ,"
        cmd = cmd & " coremdued2            char(2)               null    ,"
        cmd = cmd & " coremduem3            char(2)               null    ,"
        cmd = cmd & " coremdued3            char(2)               null    ,"
        cmd = cmd & " coremduem4            char(2)               null    ,"
        cmd = cmd & " coremdued4            char(2)               null    ,"

        cmd = cmd & " corerest              char(6)               not null,"
        cmd = cmd & " corettlbar            char(60)              null    ,"

        cmd = cmd & " corepoint             " & str_numeric & "(10,0) null    ,"

        ' Columns are created in the order they are appended, so positional inserts or readers
        ' that use column position depend on this sequence. The first amount group lists max
        ' before min, while groups 2 and 3 list min before max.
        cmd = cmd & " coremxamt1            " & str_money & "         null    ,"
        cmd = cmd & " coremnamt1            " & str_money & "         null    ,"
        cmd = cmd & " coremrat1             char(3)               null    ,"

        cmd = cmd & " coremnamt2            " & str_money & "         null    ,"
        cmd = cmd & " coremxamt2            " & str_money & "         null    ,"
        cmd = cmd & " coremrat2             char(3)                   null    ,"

        cmd = cmd & " coremnamt3            " & str_money & "         null    ,"
        cmd = cmd & " coremxamt3            " & str_money & "         null    ,"
        cmd = cmd & " coremrat3             char(3)                   null    ,"
        cmd = cmd & " corelattr             char(1)                   null,"
        cmd = cmd & " corebcntry            char(6)               not null,"
        cmd = cmd & " coretbltyp            char(6)               not null,"

        cmd = cmd & " coreanon              char(1)               null,"
        cmd = cmd & " corefnum              char(2)               null,"
        ' varchar(4000) is the widest text column in this table; the other free-text columns are
        ' limited to 255 characters or less.
        cmd = cmd & " corecomm              " & str_varchar & "(4000) null,"

        cmd = cmd & " matchcomm             " & str_varchar & "(255)  null,"
        cmd = cmd & " coreactive            char(1)                   null,"
        cmd = cmd & " corequidm             char(1)                   null,"
        cmd = cmd & " coregrnpyr            char(4)                   null,"
        cmd = cmd & " coreacctnm            " & str_varchar & "(80)   null,"
        cmd = cmd & " coredate1             " & str_date & "          null,"
        cmd = cmd & " coredate2             " & str_date & "          null,"
        cmd = cmd & " coremny1              " & str_money & "         null,"
        cmd = cmd & " coremny2              " & str_money & "         null,"
        cmd = cmd & " corenum1              " & str_numeric & "(10,0) null,"
        cmd = cmd & " corenum2              " & str_numeric & "(10,0) null,"
        cmd = cmd & " coreyesno             char(1)           not null,"
        cmd = cmd & " corelook1             char(6)               null,"
        cmd = cmd & " corelook2             char(6)               null,"
        cmd = cmd & " corelook3             char(6)               null,"
        cmd = cmd & " coretext              " & str_varchar & " (255) null,"
        ' The space after the comma is ignored by SQL, so this fragment joins to the next one the
        ' same way as the rest.
        cmd = cmd & " corepublsh            char(1)           not null, "
        cmd = cmd & " coremtchid            char(10)              null,"

        cmd = cmd & " coreuserec            char(30)   null,"
        cmd = cmd & " corepwdec             " & str_varchar & "(240)   null,"
        ' None of these one-character pub flags has a default, so each insert must supply every
        ' one of them.
        cmd = cmd & " corepub00             char(1)    not null,"
        cmd = cmd & " corepub01             char(1)    not null,"
        cmd = cmd & " corepub02             char(1)    not null,"
        cmd = cmd & " corepub03             char(1)    not null,"
        cmd = cmd & " corepub04             char(1)    not null,"
        cmd = cmd & " corepub05             char(1)    not null,"
        cmd = cmd & " corepub06             char(1)    not null,"
        cmd = cmd & " corepub07             char(1)    not null,"
        cmd = cmd & " corepub08             char(1)    not null,"
        cmd = cmd & " corepub26             char(1)    not null,"
        cmd = cmd & " corepub28             char(1)    not null,"
        cmd = cmd & " corejoint             char(1)    not null,"
        cmd = cmd & " corespcrd             char(1)    not null,"
        cmd = cmd & " coreothcrd            char(1)    not null, "
        cmd = cmd & " coreretmfl            char(1)    not null,"
        cmd = cmd & " corespmfl             char(1)    not null,"
        cmd = cmd & " corempkey             " & str_numeric & " (13,0)    null,"
        cmd = cmd & " corebrthyr            char(4)  null,"
        cmd = cmd & " corebrthmn            char(2)  null,"
        cmd = cmd & " corebrthdy            char(2)  null,"
        cmd = cmd & " corehintec            " & str_varchar & "(60)  null,"
        cmd = cmd & " coreanswec            " & str_varchar & "(30)  null,"
        cmd = cmd & " coreupkey             " & str_numeric & "(13,0) null,"
        cmd = cmd & " corepend              char(1)      not null,"
        cmd = cmd & " core1passw            char(1)      not null, "
        cmd = cmd & " coreltmout            " & str_date & "     null,"
        cmd = cmd & " corestmout            " & str_date & "     null,"
        ' numeric(3,0) holds whole numbers from -999 to 999, and not null without a default means
        ' each insert must set this counter explicitly.
        cmd = cmd & " coreattmpt            " & str_numeric & "(3,0) not null,"

        cmd = cmd & " corepub09             char(1)    not null,"
        cmd = cmd & " corepub81             char(1)    NOT NULL,"
        cmd = cmd & " corepub69             char(1)    not null,"
        ' From here the fragments have no leading space. The comma that ends the previous fragment
        ' is enough to separate the definitions, so the generated SQL is still valid.
        cmd = cmd & "coredate3    " & str_date & "   null,"
        cmd = cmd & "coredate4    " & str_date & "   null,"
        cmd = cmd & "coredate5    " & str_date & "   null,"
        cmd = cmd & "coredate6    " & str_date & "   null,"
        cmd = cmd & "coredate7    " & str_date & "   null,"
        cmd = cmd & "coredate8    " & str_date & "   null,"
        cmd = cmd & "coredate9    " & str_date & "   null,"
        ' The numbered date series changes spelling at ten, going from coredate9 to coredte10, so
        ' code that names these columns must use each exact spelling.
        cmd = cmd & "coredte10    " & str_date & "   null,"
        cmd = cmd & "coredte11    " & str_date & "   null,"
        cmd = cmd & "coredte12    " & str_date & "   null,"

        cmd = cmd & "coremny3     " & str_money & "   null,"
        cmd = cmd & "coremny4     " & str_money & "   null,"
        cmd = cmd & "coremny5     " & str_money & "   null,"
        cmd = cmd & "coremny6     " & str_money & "   null,"
        cmd = cmd & "coremny7     " & str_money & "   null,"
        cmd = cmd & "coremny8     " & str_money & "   null,"
        cmd = cmd & "coremny9     " & str_money & "   null,"
        cmd = cmd & "coremny10    " & str_money & "   null,"
        cmd = cmd & "coremny11    " & str_money & "   null,"
        cmd = cmd & "coremny12    " & str_money & "   null,"

        cmd = cmd & "corenum3     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "corenum4     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "corenum5     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "corenum6     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "corenum7     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "corenum8     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "corenum9     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "corenum10    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "corenum11    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "corenum12    " & str_numeric & "(10,0)   null,"

        ' Like the pub flags, these ten check columns are not null and have no default.
        cmd = cmd & "corechk1     char(1)       not null,"
        cmd = cmd & "corechk2     char(1)       not null,"
        cmd = cmd & "corechk3     char(1)       not null,"
        cmd = cmd & "corechk4     char(1)       not null,"
        cmd = cmd & "corechk5     char(1)       not null,"
        cmd = cmd & "corechk6     char(1)       not null,"
        cmd = cmd & "corechk7     char(1)       not null,"
        cmd = cmd & "corechk8     char(1)       not null,"
        cmd = cmd & "corechk9     char(1)       not null,"
        cmd = cmd & "corechk10    char(1)       not null,"

        cmd = cmd & "coretxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "coretxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "coretxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "coretxt4     " & str_varchar & "(255)   null,"
        ' This fragment has no trailing comma, and the next one starts with a comma instead. A
        ' column inserted between them must keep exactly one comma between the two definitions.
        cmd = cmd & "coretxt5     " & str_varchar & "(255)   null"

        ' corelook4 through corelook6 extend the corelook1 to corelook3 series that appears
        ' earlier, but they are placed later in the column order.
        cmd = cmd & ",corelook4    char(6)                   null,"
        cmd = cmd & "corelook5    char(6)                    null,"
        cmd = cmd & "corelook6    char(6)                    null,"
        cmd = cmd & "coreocdin    " & str_date & "     null,"

        cmd = cmd & " corealtid2            char(20)                  null    ,"
        cmd = cmd & " corealtid3            char(10)                  null    ,"
        cmd = cmd & " corealtid4            char(10)                  null    ,"
        cmd = cmd & " corealtid5            char(20)                  null    ,"
        ' vbTab acts as ordinary whitespace between the column name and its type in the SQL text.
        cmd = cmd & " coreadesrc" & vbTab & "char(30)    null,"
        cmd = cmd & " coreuserip" & vbTab & "char(40)    null,"
        cmd = cmd & " corephoto     char(1) not null,"

        ' These columns declare a default before not null, so an insert that leaves them out gets
        ' 'N' or a single space instead of failing, unlike the earlier not null columns that have
        ' no default.
        cmd = cmd & "coreyercpt  char(1)    default('N') not null,"
        cmd = cmd & "corecolsta" & vbTab & " Char(6)" & vbTab & "default(' ') not null,"
        cmd = cmd & "coredefdiv" & vbTab & " Char(12)" & vbTab & "default(' ') not null,"
        cmd = cmd & "coreisrcpt" & vbTab & " Char(1)" & vbTab & "default('N') not null,"
        cmd = cmd & "corelang" & vbTab & " Char(6)" & vbTab & "default(' ') not null,"
        ' corestatdt is the only column in this defaulted group that allows null and has no
        ' default.
        cmd = cmd & "corestatdt" & vbTab & " " & str_date & " null,"
        cmd = cmd & "corestatus" & vbTab & " Char(6)" & vbTab & "default(' ') not null,"
        ' This is the last column, so it has no trailing comma; any column appended after it must
        ' add a comma first.
        cmd = cmd & "coreddivnm  " & str_varchar & "(120)  null "
        cmd = cmd & ")"
        ' str_tablespdata is appended after the closing parenthesis, so whatever it holds must be
        ' valid text following a table's column list.
        cmd = cmd & str_tablespdata
        ' Lets the Windows Forms message loop handle pending events before the blocking ODBC call,
        ' so the interface can repaint. name_create does not do this.
        Application.DoEvents()

        ' Len(cmd) passes the exact character length of the statement instead of relying on a
        ' terminator.
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' Only SQL_ERROR counts as failure; any other return code, including success with
        ' information, goes to the else branch.
        If retcode = ODBC32.RETCODE.SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            ' SQL_CLOSE closes any open cursor and drops pending results so ghstmt can run the
            ' next statement. This is skipped on the error path.
            retcode = SQLFreeStmt(ghstmt, ODBC32.STMT.SQL_CLOSE)
        End If
    End Function

    ''' <summary>
    ''' Creates the name table in the same way as corebio_create: it builds the full DDL in cmd,
    ''' runs it on ghstmt, reports SQL_ERROR through DescribeError, and otherwise closes the
    ''' statement. The ODBC outcome is left in retcode.
    ''' </summary>
    Function name_create(Optional ByRef ctype_Renamed As Short = 0) As Short
        ' Clearing cmd before appending gives the same fresh start that corebio_create gets by
        ' assigning directly; the leading space before create is ignored by SQL.
        cmd = ""
        cmd = cmd & " create table name("

        ' Same identity key pattern as corekey: numeric(13,0) followed by the shared str_identity
        ' clause.
        cmd = cmd & " namekey          " & str_numeric & "(13,0)         " & str_identity & " not null,"
        cmd = cmd & " nameid           char(10)              not null,"
        cmd = cmd & " namedoc          char(1)               null,"
        cmd = cmd & " namedate         " & str_date & "            null,"
        cmd = cmd & " nameuserid       " & str_varchar & "(30)     null,"
        cmd = cmd & " nameugroup       char(1)               null,"
        cmd = cmd & " nametitle        char(30)              null,"
        ' char columns are fixed length, so stored names are padded with blanks to 55 or 30
        ' characters, and readers comparing values may need to trim them.
        cmd = cmd & " namelast         char(55)              null,"
        cmd = cmd & " namefirst        char(30)              null,"
        cmd = cmd & " namemiddle       char(30)              null,"
        cmd = cmd & " namesuffix       char(30)              null,"

        ' nametype, namekeyflg and namesource are not null with no default, so every insert must
        ' set them.
        cmd = cmd & " nametype         char(6)               not null,"

        cmd = cmd & " namesmashd       char(30)              null    ,"
        cmd = cmd & " namekeyflg       char(1)               not null,"
        cmd = cmd & " namesource       char(6)               not null,"
        cmd = cmd & " namesndex        char(6)               null    ,"
        cmd = cmd & " namepoint        " & str_numeric & "(10,0)    null    ,"
        cmd = cmd & " namedflag        char(1)               null,"
        cmd = cmd & " nameformn        " & str_varchar & "(110)     null    ,"
        cmd = cmd & " namefnum         char(2)               null,"
        cmd = cmd & " namecrdate       " & str_date & "             null,"

        cmd = cmd & " namecomm         " & str_varchar & "(4000)    null,"
        cmd = cmd & " nameplural       " & str_varchar & "(110)     null    ,"
        ' The four numbered flags are not null with no default, along with nameyesno, namepend,
        ' namepubfl and the ten namechk columns below.
        cmd = cmd & " nameflag1        char(1)               not null,"
        cmd = cmd & " nameflag2        char(1)               not null,"
        cmd = cmd & " namesalut        " & str_varchar & "(110)     null,"
        cmd = cmd & " namecsalut       " & str_varchar & "(110)     null,"
        cmd = cmd & " nameflag3        char(1)               not null,"
        cmd = cmd & " nameflag4        char(1)               not null,"
        cmd = cmd & " namedate1        " & str_date & "      null,"
        cmd = cmd & " namedate2        " & str_date & "      null,"
        cmd = cmd & " namemny1         " & str_money & "     null,"
        cmd = cmd & " namemny2         " & str_money & "     null,"
        ' The space between the type string and (10,0) is allowed in SQL, so these columns get the
        ' same precision as the ones without it.
        cmd = cmd & " namenum1         " & str_numeric & " (10,0) null,"
        cmd = cmd & " namenum2         " & str_numeric & " (10,0) null,"
        cmd = cmd & " nameyesno        char(1)           not null,"
        cmd = cmd & " namelook1        char(6)               null,"
        cmd = cmd & " namelook2        char(6)               null,"
        cmd = cmd & " namelook3        char(6)               null,"
        cmd = cmd & " nametext         " & str_varchar & " (500)  null,"
        cmd = cmd & " namepend         char(1)            not null,"
        cmd = cmd & " namepubfl        char(1)            not null,"
        cmd = cmd & " nameupkey        " & str_numeric & " (13,0) null,"

        ' As in corebio, these fragments have no leading space, and the comma ending the previous
        ' line separates the definitions.
        cmd = cmd & "namedate3    " & str_date & "   null,"
        cmd = cmd & "namedate4    " & str_date & "   null,"
        cmd = cmd & "namedate5    " & str_date & "   null,"
        cmd = cmd & "namedate6    " & str_date & "   null,"
        cmd = cmd & "namedate7    " & str_date & "   null,"
        cmd = cmd & "namedate8    " & str_date & "   null,"
        cmd = cmd & "namedate9    " & str_date & "   null,"
        ' The date names switch from namedate9 to namedte10 here, matching the corebio pattern.
        cmd = cmd & "namedte10    " & str_date & "   null,"
        cmd = cmd & "namedte11    " & str_date & "   null,"
        cmd = cmd & "namedte12    " & str_date & "   null,"

        cmd = cmd & "namemny3     " & str_money & "   null,"
        cmd = cmd & "namemny4     " & str_money & "   null,"
        cmd = cmd & "namemny5     " & str_money & "   null,"
        cmd = cmd & "namemny6     " & str_money & "   null,"
        cmd = cmd & "namemny7     " & str_money & "   null,"
        cmd = cmd & "namemny8     " & str_money & "   null,"
        cmd = cmd & "namemny9     " & str_money & "   null,"
        cmd = cmd & "namemny10    " & str_money & "   null,"
        cmd = cmd & "namemny11    " & str_money & "   null,"
        cmd = cmd & "namemny12    " & str_money & "   null,"

        cmd = cmd & "namenum3     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "namenum4     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "namenum5     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "namenum6     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "namenum7     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "namenum8     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "namenum9     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "namenum10    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "namenum11    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "namenum12    " & str_numeric & "(10,0)   null,"

        ' All ten check columns are not null with no default, the same as the corechk series.
        cmd = cmd & "namechk1     char(1)     not null,"
        cmd = cmd & "namechk2     char(1)     not null,"
        cmd = cmd & "namechk3     char(1)     not null,"
        cmd = cmd & "namechk4     char(1)     not null,"
        cmd = cmd & "namechk5     char(1)     not null,"
        cmd = cmd & "namechk6     char(1)     not null,"
        cmd = cmd & "namechk7     char(1)     not null,"
        cmd = cmd & "namechk8     char(1)     not null,"
        cmd = cmd & "namechk9     char(1)     not null,"
        cmd = cmd & "namechk10    char(1)     not null,"

        cmd = cmd & "nametxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "nametxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "nametxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "nametxt4     " & str_varchar & "(255)   null,"
        cmd = cmd & "nametxt5     " & str_varchar & "(255)   null,"
        ' nameadesrc is the last column and has no trailing comma, so adding a column after it
        ' means putting a comma first. It has the same char(30) width as coreadesrc.
        cmd = cmd & " nameadesrc" & vbTab & "char(30)    null"


        cmd = cmd & ")"
        ' The same str_tablespdata suffix as corebio, so both tables get the same trailing clause.
        cmd = cmd & str_tablespdata

        ' Unlike corebio_create, this runs with no DoEvents call first.
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' As in corebio_create, only SQL_ERROR is treated as failure and reported with both
        ' handles.
        If retcode = ODBC32.RETCODE.SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            ' Closing ghstmt here leaves it free for whatever statement the caller runs next.
            retcode = SQLFreeStmt(ghstmt, ODBC32.STMT.SQL_CLOSE)
        End If
    End Function
End Module
