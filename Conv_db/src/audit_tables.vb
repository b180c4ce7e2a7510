' Creates two audit tables, audit_corebio and audit_name, over an ODBC connection. Each procedure
' builds one CREATE TABLE statement as text and runs it directly. First, each asks checkforcolumn
' whether the table's key column already exists and returns at once if it does, so a repeat call
' on a set-up database does nothing. Column types come from the shared strings str_numeric,
' str_identity, str_date, str_varchar and str_money, plus a closing clause str_tablespdata, so
' these must suit the connected database before either procedure runs. Both write the shared cmd
' and retcode and run on the shared statement handle ghstmt, and neither calls the other, so they
' can run in either order.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Module audit_tables
	
	' audit_table procedures

    Public Sub audit_corebio_create()
        ' Returns before building anything when audit_corebio already has a corekey column. The
        ' test is on that one column, so a table that exists without corekey falls through to
        ' CREATE TABLE, and the database's refusal is then reported by the error branch below.
        If checkforcolumn("corekey", "audit_corebio") = True Then Exit Sub

        ' Assigning rather than appending resets cmd, so any text left in the shared variable by
        ' an earlier statement is discarded; every later line grows this string in column order.
        cmd = "create table audit_corebio ("
        ' Every audit row opens with the same five bookkeeping columns, primarykey then
        ' changetype, changerowtype, changedate and changeuser. primarykey takes the str_identity
        ' clause and is the only not null column; every other column accepts nulls. numeric(13,0)
        ' holds whole numbers of up to 13 digits, so the largest key is 9,999,999,999,999.
        cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
        cmd = cmd & " changetype            char(6)                  null,"
        cmd = cmd & " changerowtype         char(6)                  null,"
        cmd = cmd & " changedate            " & str_date & "         null,"
        cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
        ' From corekey onward the columns carry the core prefix; corekey has the same
        ' numeric(13,0) shape as primarykey, so any 13-digit key value fits here too.
        cmd = cmd & " corekey               " & str_numeric & "(13,0) null,"
        cmd = cmd & " coreid                char(10)                  null,"
        cmd = cmd & " coredoc               char(1)                   null,"
        cmd = cmd & " coredate              " & str_date & "          null,"
        cmd = cmd & " coreuserid            " & str_varchar & "(30)   null,"
        cmd = cmd & " coreugroup            char(1)                   null,"
        cmd = cmd & " coreconst             char(6)                   null,"
        cmd = cmd & " coresex               char(1)                   null    ,"
        cmd = cmd & " coremaritl            char(6)                   null,"
        cmd = cmd & " corechflag            char(2)                   null    ,"
        cmd = cmd & " corechnum             char(2)                   null    ,"
        cmd = cmd & " corebirthd            " & str_date & "          null    ,"
        cmd = cmd & " coressnum             " & str_varchar & "(240)  null,"
        cmd = cmd & " corealtid             char(20)                  null    ,"
        cmd = cmd & " coreparpyr            char(4)                   null    ,"
        cmd = cmd & " coreparsch            char(6)                   null,"
        cmd = cmd & " coreprefyr            char(4)                   null    ,"
        cmd = cmd & " coreprfsch            char(6)                   null,"
        cmd = cmd & " coreethnic            char(6)                   null,"
        cmd = cmd & " coreindust            char(6)                   null,"
        cmd = cmd & " corefntype            char(6)                   null,"
        ' numeric(10,0) columns hold whole numbers up to 9,999,999,999, ten digits with no
        ' fraction; an eleven-digit value does not fit.
        cmd = cmd & " coretotemp            " & str_numeric & "(10,0) null,"
        cmd = cmd & " corekwnemp            " & str_numeric & "(10,0) null,"
        cmd = cmd & " corealmemp            " & str_numeric & "(10,0) null,"
        cmd = cmd & " corerlkey1            " & str_numeric & "(13,0) null,"
        cmd = cmd & " corerlkey2            " & str_numeric & "(13,0) null,"
        cmd = cmd & " corecorpid            char(10)                  null    ,"
        cmd = cmd & " coreallsub            " & str_numeric & "(10,0) null,"
        cmd = cmd & " corekwnsub            " & str_numeric & "(10,0) null,"
        ' char columns are fixed width, so a one-character value stored in these char(2) fields is
        ' padded with a trailing space to length 2.
        cmd = cmd & " corepropm1            char(2)               null    ,"
        cmd = cmd & " corepropd1            char(2)               null    ,"
        cmd = cmd & " corepropm2            char(2)               null    ,"
        cmd = cmd & " corepropd2            char(2)               null    ,"
        cmd = cmd & " corepropm3            char(2)               null    ,"
        cmd = cmd & " corepropd3            char(2)               null    ,"
        cmd = cmd & " corepropm4            char(2)               null    ,"
        cmd = cmd & " corepropd4            char(2)               null    ,"
        cmd = cmd & " corecrdate            " & str_date & "          null    ,"
        cmd = cmd & " corecfae              char(6)                   null,"
        cmd = cmd & " coresource            char(6)                   null,"
        cmd = cmd & " coremduem1            char(2)               null    ,"
        cmd = cmd & " coremdued1            char(2)               null    ,"
        cmd = cmd & " coremduem2            char(2)               null    ,"
        cmd = cmd & " coremdued2            char(2)               null    ,"
        cmd = cmd & " coremduem3            char(2)               null    ,"
        cmd = cmd & " coremdued3            char(2)               null    ,"
        cmd = cmd & " coremduem4            char(2)               null    ,"
        cmd = cmd & " coremdued4            char(2)               null    ,"
        cmd = cmd & " corerest              char(6)                   null,"
        cmd = cmd & " corettlbar            char(60)              null    ,"
        cmd = cmd & " corepoint             " & str_numeric & "(10,0) null    ,"
        ' Money columns take str_money with no size appended, unlike the numeric and varchar
        ' columns, whose precision or length follows the type string.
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
        cmd = cmd & " corebcntry            char(6)                   null,"
        cmd = cmd & " coretbltyp            char(6)                   null,"
        cmd = cmd & " coreanon              char(1)               null,"
        cmd = cmd & " corefnum              char(2)               null,"
        ' corecomm, at varchar(4000), is the widest column in this table.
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
        cmd = cmd & " coreyesno             char(1)               null,"
        cmd = cmd & " corelook1             char(6)               null,"
        cmd = cmd & " corelook2             char(6)               null,"
        cmd = cmd & " corelook3             char(6)               null,"
        ' The space between the type string and (255) still leaves the size attached to the type
        ' in SQL, so this column gets the same 255 length as the unspaced text columns; corempkey
        ' below works the same way.
        cmd = cmd & " coretext              " & str_varchar & " (255) null,"
        cmd = cmd & " corepublsh            char(1)               null, "
        cmd = cmd & " coremtchid            char(10)              null,"
        cmd = cmd & " coreuserec            char(30)   null,"
        cmd = cmd & " corepwdec             " & str_varchar & "(240)   null,"
        cmd = cmd & " corepub00             char(1)        null,"
        cmd = cmd & " corepub01             char(1)        null,"
        cmd = cmd & " corepub02             char(1)        null,"
        cmd = cmd & " corepub03             char(1)        null,"
        cmd = cmd & " corepub04             char(1)        null,"
        cmd = cmd & " corepub05             char(1)        null,"
        cmd = cmd & " corepub06             char(1)        null,"
        cmd = cmd & " corepub07             char(1)        null,"
        cmd = cmd & " corepub08             char(1)        null,"
        cmd = cmd & " corepub26             char(1)        null,"
        cmd = cmd & " corepub28             char(1)        null,"
        cmd = cmd & " corejoint             char(1)        null,"
        cmd = cmd & " corespcrd             char(1)        null,"
        cmd = cmd & " coreothcrd            char(1)        null, "
        cmd = cmd & " coreretmfl            char(1)        null,"
        cmd = cmd & " corespmfl             char(1)        null,"
        cmd = cmd & " corempkey             " & str_numeric & " (13,0)    null,"
        cmd = cmd & " corebrthyr            char(4)  null,"
        cmd = cmd & " corebrthmn            char(2)  null,"
        cmd = cmd & " corebrthdy            char(2)  null,"
        cmd = cmd & " corehintec            " & str_varchar & "(60)  null,"
        cmd = cmd & " coreanswec            " & str_varchar & "(30)  null,"
        cmd = cmd & " coreupkey             " & str_numeric & "(13,0) null,"
        cmd = cmd & " corepend              char(1)          null,"
        cmd = cmd & " core1passw            char(1)          null, "
        cmd = cmd & " coreltmout            " & str_date & "     null,"
        cmd = cmd & " corestmout            " & str_date & "     null,"
        ' numeric(3,0) caps coreattmpt at 999.
        cmd = cmd & " coreattmpt            " & str_numeric & "(3,0)     null,"
        cmd = cmd & " corepub09             char(1)        null,"
        cmd = cmd & " corepub81             char(1)        null,"
        cmd = cmd & " corepub69             char(1)        null,"
        ' From here the pieces have no leading space; the SQL still parses because each earlier
        ' piece ends in a comma, which separates column definitions without needing whitespace.
        cmd = cmd & "coredate3    " & str_date & "   null,"
        cmd = cmd & "coredate4    " & str_date & "   null,"
        cmd = cmd & "coredate5    " & str_date & "   null,"
        cmd = cmd & "coredate6    " & str_date & "   null,"
        cmd = cmd & "coredate7    " & str_date & "   null,"
        cmd = cmd & "coredate8    " & str_date & "   null,"
        cmd = cmd & "coredate9    " & str_date & "   null,"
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
        cmd = cmd & "corechk1     char(1)           null,"
        cmd = cmd & "corechk2     char(1)           null,"
        cmd = cmd & "corechk3     char(1)           null,"
        cmd = cmd & "corechk4     char(1)           null,"
        cmd = cmd & "corechk5     char(1)           null,"
        cmd = cmd & "corechk6     char(1)           null,"
        cmd = cmd & "corechk7     char(1)           null,"
        cmd = cmd & "corechk8     char(1)           null,"
        cmd = cmd & "corechk9     char(1)           null,"
        cmd = cmd & "corechk10    char(1)           null,"
        cmd = cmd & "coretxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "coretxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "coretxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "coretxt4     " & str_varchar & "(255)   null,"
        ' coretxt5 ends without a comma; the next piece opens with its own comma to continue the
        ' list, so a column inserted between them must keep exactly one comma between definitions.
        cmd = cmd & "coretxt5     " & str_varchar & "(255)   null"
        '>>fix fields
        cmd = cmd & ",corelook4    char(6)                   null,"
        cmd = cmd & "corelook5    char(6)                    null,"
        cmd = cmd & "corelook6    char(6)                    null,"
        cmd = cmd & "coreocdin    " & str_date & "     null,"
        ' Of the extra alternate ids, corealtid2 and corealtid5 share corealtid's char(20) width,
        ' while corealtid3 and corealtid4 are char(10).
        cmd = cmd & " corealtid2            char(20)                  null    ,"
        cmd = cmd & " corealtid3            char(10)                  null    ,"
        cmd = cmd & " corealtid4            char(10)                  null    ,"
        cmd = cmd & " corealtid5            char(20)                  null    ,"
        ' A vbTab separates the column name from its type here; SQL treats a tab as whitespace,
        ' just like the spaces elsewhere.
        cmd = cmd & " coreadesrc" & vbTab & "char(30)    null,"
        ' coreuserip is the last column and so takes no comma; a comma left before the closing
        ' parenthesis would make the CREATE TABLE fail.
        cmd = cmd & " coreuserip" & vbTab & "char(40)    null"
        '<<fix fields
        cmd = cmd & ")"
        ' str_tablespdata goes after the closing parenthesis, so whatever clause it holds applies
        ' to the table as a whole rather than to a column.
        cmd = cmd & str_tablespdata
        ' DoEvents lets the Windows Forms message loop handle pending events once before the ODBC
        ' call blocks; audit_name_create has no such step.
        System.Windows.Forms.Application.DoEvents()
        '------------------------------------------------------------------------

        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' Only -1, ODBC's SQL_ERROR code, counts as failure; any other return code, including
        ' success with info, goes on to SQLFreeStmt.
        If retcode = -1 Then
            ' DescribeError receives both the connection and the statement handle to report the
            ' failure. Since this is a Sub that then exits, callers get no status back and see the
            ' failure only through that report.
            DescribeError(ghdbc, ghstmt)
            Exit Sub
        End If

        ' Option 0 is ODBC's SQL_CLOSE, which closes any cursor on ghstmt but keeps the handle
        ' allocated so later statements can reuse it; the code stores the result in retcode and
        ' does not check it.
        retcode = ODBC32.SQLFreeStmt(ghstmt, 0)

    End Sub
    ''' <summary>
    ''' Builds and runs audit_name in the same steps as audit_corebio: the same five leading audit
    ''' columns, then columns with the name prefix, executed on ghstmt and closed with SQLFreeStmt
    ''' on success.
    ''' </summary>
    Public Sub audit_name_create()

        ' Here the existence test is on namekey in audit_name; as with the core table, a table
        ' that lacks that column is not seen as existing.
        If checkforcolumn("namekey", "audit_name") = True Then Exit Sub

        ' The leading space before create is harmless to the SQL parser.
        cmd = " create table audit_name("

        cmd = cmd & " primarykey       " & str_numeric & "(13,0) " & str_identity & "     not null,"
        cmd = cmd & " changetype       char(6)                  null,"
        cmd = cmd & " changerowtype    char(6)                  null,"
        cmd = cmd & " changedate       " & str_date & "         null,"
        cmd = cmd & " changeuser       " & str_varchar & "(30)  null,"
        cmd = cmd & " namekey          " & str_numeric & "(13,0) null,"
        cmd = cmd & " nameid           char(10)                  null,"
        cmd = cmd & " namedoc          char(1)               null,"
        cmd = cmd & " namedate         " & str_date & "            null,"
        cmd = cmd & " nameuserid       " & str_varchar & "(30)     null,"
        cmd = cmd & " nameugroup       char(1)               null,"
        cmd = cmd & " nametitle        char(30)              null,"
        ' namelast is char(55), wider than the char(30) title, first, middle and suffix parts.
        cmd = cmd & " namelast         char(55)              null,"
        cmd = cmd & " namefirst        char(30)              null,"
        cmd = cmd & " namemiddle       char(30)              null,"
        cmd = cmd & " namesuffix       char(30)              null,"
        cmd = cmd & " nametype         char(6)                   null,"
        cmd = cmd & " namesmashd       char(30)              null    ,"
        cmd = cmd & " namekeyflg       char(1)                   null,"
        cmd = cmd & " namesource       char(6)                   null,"
        cmd = cmd & " namesndex        char(6)               null    ,"
        cmd = cmd & " namepoint        " & str_numeric & "(10,0)    null    ,"
        cmd = cmd & " namedflag        char(1)               null,"
        ' nameformn, nameplural, namesalut and namecsalut all share varchar(110).
        cmd = cmd & " nameformn        " & str_varchar & "(110)     null    ,"
        cmd = cmd & " namefnum         char(2)               null,"
        cmd = cmd & " namecrdate       " & str_date & "             null,"
        cmd = cmd & " namecomm         " & str_varchar & "(4000)    null,"
        cmd = cmd & " nameplural       " & str_varchar & "(110)     null    ,"
        cmd = cmd & " nameflag1        char(1)                   null,"
        cmd = cmd & " nameflag2        char(1)                   null,"
        cmd = cmd & " namesalut        " & str_varchar & "(110)     null,"
        cmd = cmd & " namecsalut       " & str_varchar & "(110)     null,"
        cmd = cmd & " nameflag3        char(1)                   null,"
        cmd = cmd & " nameflag4        char(1)                   null,"
        cmd = cmd & " namedate1        " & str_date & "      null,"
        cmd = cmd & " namedate2        " & str_date & "      null,"
        cmd = cmd & " namemny1         " & str_money & "     null,"
        cmd = cmd & " namemny2         " & str_money & "     null,"
        ' As with the spaced sizes in the core table, the space before (10,0) does not change the
        ' column's precision.
        cmd = cmd & " namenum1         " & str_numeric & " (10,0) null,"
        cmd = cmd & " namenum2         " & str_numeric & " (10,0) null,"
        cmd = cmd & " nameyesno        char(1)               null,"
        cmd = cmd & " namelook1        char(6)               null,"
        cmd = cmd & " namelook2        char(6)               null,"
        cmd = cmd & " namelook3        char(6)               null,"
        ' nametext is varchar(500), twice the 255 given to coretext in audit_corebio.
        cmd = cmd & " nametext         " & str_varchar & " (500)  null,"
        cmd = cmd & " namepend         char(1)                null,"
        cmd = cmd & " namepubfl        char(1)                null,"
        cmd = cmd & " nameupkey        " & str_numeric & " (13,0) null,"
        ' The numbered groups from here mirror audit_corebio: dates 3 to 12 (spelled dte for 10 to
        ' 12), money 3 to 12, numbers 3 to 12, checks 1 to 10 and texts 1 to 5.
        cmd = cmd & "namedate3    " & str_date & "   null,"
        cmd = cmd & "namedate4    " & str_date & "   null,"
        cmd = cmd & "namedate5    " & str_date & "   null,"
        cmd = cmd & "namedate6    " & str_date & "   null,"
        cmd = cmd & "namedate7    " & str_date & "   null,"
        cmd = cmd & "namedate8    " & str_date & "   null,"
        cmd = cmd & "namedate9    " & str_date & "   null,"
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
        cmd = cmd & "namechk1     char(1)         null,"
        cmd = cmd & "namechk2     char(1)         null,"
        cmd = cmd & "namechk3     char(1)         null,"
        cmd = cmd & "namechk4     char(1)         null,"
        cmd = cmd & "namechk5     char(1)         null,"
        cmd = cmd & "namechk6     char(1)         null,"
        cmd = cmd & "namechk7     char(1)         null,"
        cmd = cmd & "namechk8     char(1)         null,"
        cmd = cmd & "namechk9     char(1)         null,"
        cmd = cmd & "namechk10    char(1)         null,"
        cmd = cmd & "nametxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "nametxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "nametxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "nametxt4     " & str_varchar & "(255)   null,"
        ' Unlike coretxt5, nametxt5 keeps its trailing comma, because the next piece does not
        ' supply a leading one.
        cmd = cmd & "nametxt5     " & str_varchar & "(255)   null,"
        '>> fix fields 11/17/00
        cmd = cmd & " nameadesrc" & vbTab & "char(30)    null"
        cmd = cmd & ")"
        ' Both tables take the same str_tablespdata clause after their column list.
        cmd = cmd & str_tablespdata
        ''------------------------------------------------------------------------

        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, VB.Len(cmd))

        ' As in audit_corebio, only a -1 return is treated as failure.
        If retcode = -1 Then
            DescribeError(ghdbc, ghstmt)
            Exit Sub
        End If

        ' This close runs only when execution did not return -1, leaving ghstmt allocated for the
        ' next statement that uses it.
        retcode = ODBC32.SQLFreeStmt(ghstmt, 0)

    End Sub
End Module
