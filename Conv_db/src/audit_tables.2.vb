' Builds and runs CREATE TABLE statements for two audit tables, audit_address and audit_attribute.
' Both procedures follow the same steps. First they ask checkforcolumn about the table's key
' column and stop if it returns True. Otherwise they assemble the DDL in the shared string cmd,
' append the shared clause str_tablespdata, and execute it through ODBC SQLExecDirect on the
' shared statement handle ghstmt. Column types are spliced in from shared type-name strings such
' as str_numeric, str_date, str_varchar, str_money and str_identity, so the emitted SQL depends on
' their values when the procedures run. Because cmd, retcode and the handles are shared, calls
' must not overlap, and ghstmt must be a usable statement handle before either runs.
Partial Module audit_tables
    ''' <summary>
    ''' Takes no arguments and returns nothing; failure is reported only through DescribeError. Once
    ''' a call has created the table, later calls find addrkey and execute no SQL.
    ''' </summary>
    Public Sub audit_address_create()

        Dim holdcol_name = "addrkey"
        Dim holdttab_name = "audit_address"
        ' A True result means checkforcolumn found addrkey in audit_address, so the procedure
        ' jumps to leave and nothing is built or executed; only this one column is probed, not the
        ' table as a whole.
        Dim ret_column As Boolean = checkforcolumn(holdcol_name, holdttab_name)
        If ret_column = True Then
            GoTo leave
        End If

        ' cmd is overwritten here rather than appended to, so earlier contents are discarded.
        ' Every later fragment is glued on with no separator, so each fragment must supply its own
        ' spacing and trailing comma.
        cmd = "create table audit_address ("
        ' primarykey is the only NOT NULL column, and its value comes from whatever identity
        ' syntax str_identity holds. numeric(13,0) allows whole numbers of up to 13 digits, for
        ' example 9999999999999.
        cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
        ' The five change* columns come first and match those in audit_attribute. char(6) pads
        ' shorter values, so 'ABC' is stored as 'ABC' followed by three spaces.
        cmd = cmd & " changetype            char(6)                  null,"
        cmd = cmd & " changerowtype         char(6)                  null,"
        cmd = cmd & " changedate            " & str_date & "         null,"
        cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
        ' addrkey has the same numeric(13,0) shape as primarykey, and no unique constraint is
        ' declared, so many audit rows can carry the same addrkey. It is also the column probed by
        ' checkforcolumn above.
        cmd = cmd & " addrkey               " & str_numeric & "(13,0) null,"
        cmd = cmd & " addrid                          char(10)                  null    ,"
        cmd = cmd & " addrdoc                         char(1)               null,"
        cmd = cmd & " addrdate                        " & str_date & "               null,"
        cmd = cmd & " addruserid                      " & str_varchar & "(30)        null,"
        cmd = cmd & " addrugroup                      char(1)               null,"
        cmd = cmd & " addrline1                       char(60)              null    ,"
        cmd = cmd & " addrline2                       char(60)              null    ,"
        cmd = cmd & " addrline3                       char(60)              null    ,"
        cmd = cmd & " addrcity                        char(30)              null    ,"
        cmd = cmd & " addrplace                       char(6)                   null,"
        cmd = cmd & " addrzipcod                      char(15)              null    ,"
        cmd = cmd & " addrregion                      char(6)                   null,"
        cmd = cmd & " addrdstrct                      char(6)                   null,"
        cmd = cmd & " addrlocatr                      char(6)                   null,"
        cmd = cmd & " addrtype                        char(6)                   null,"
        ' Twelve one-character flags follow, named jan through dec.
        cmd = cmd & " addrjan                         char(1)               null,"
        cmd = cmd & " addrfeb                         char(1)               null,"
        cmd = cmd & " addrmar                         char(1)               null,"
        cmd = cmd & " addrapr                         char(1)               null,"
        cmd = cmd & " addrmay                         char(1)               null,"
        cmd = cmd & " addrjun                         char(1)               null,"
        cmd = cmd & " addrjul                         char(1)               null,"
        cmd = cmd & " addraug                         char(1)               null,"
        cmd = cmd & " addrsep                         char(1)               null,"
        cmd = cmd & " addroct                         char(1)               null,"
        cmd = cmd & " addrnov                         char(1)               null,"
        cmd = cmd & " addrdec                         char(1)               null,"
        cmd = cmd & " addraltph                       char(30)              null    ,"
        cmd = cmd & " addrforign                      char(1)               null,"
        ' Twenty one-character flags follow, addrmc1 to addrmc20, numbered without zero padding.
        cmd = cmd & " addrmc1                         char(1)               null,"
        cmd = cmd & " addrmc2                         char(1)               null,"
        cmd = cmd & " addrmc3                         char(1)               null,"
        cmd = cmd & " addrmc4                         char(1)               null,"
        cmd = cmd & " addrmc5                         char(1)               null,"
        cmd = cmd & " addrmc6                         char(1)               null,"
        cmd = cmd & " addrmc7                         char(1)               null,"
        cmd = cmd & " addrmc8                         char(1)               null,"
        cmd = cmd & " addrmc9                         char(1)               null,"
        cmd = cmd & " addrmc10                         char(1)               null,"
        cmd = cmd & " addrmc11                         char(1)               null,"
        cmd = cmd & " addrmc12                         char(1)               null,"
        cmd = cmd & " addrmc13                         char(1)               null,"
        cmd = cmd & " addrmc14                         char(1)               null,"
        cmd = cmd & " addrmc15                         char(1)               null,"
        cmd = cmd & " addrmc16                         char(1)               null,"
        cmd = cmd & " addrmc17                         char(1)               null,"
        cmd = cmd & " addrmc18                         char(1)               null,"
        cmd = cmd & " addrmc19                         char(1)               null,"
        cmd = cmd & " addrmc20                         char(1)               null,"
        cmd = cmd & " addrlnkadd                      " & str_numeric & "(13,0)         null,"
        cmd = cmd & " addrlnkjob                      " & str_numeric & "(13,0)         null,"
        cmd = cmd & " addrsource                      char(6)                   null,"
        cmd = cmd & " addrph1rst                      char(6)                   null,"
        cmd = cmd & " addrph2rst                      char(6)                   null,"
        cmd = cmd & " addrph3rst                      char(6)                   null,"
        cmd = cmd & " addrcounty                      char(30)                   null,"
        cmd = cmd & " addrphone                       char(30)               null    ,"
        cmd = cmd & " addrfaxph                       char(30)              null    ,"
        cmd = cmd & " addrcntry                       char(6)                   null,"
        cmd = cmd & " addrcrrte                       char(6)               null    ,"
        ' numeric(10,0) holds whole numbers of up to 10 digits, so 1234567890 fits within the
        ' declared precision.
        cmd = cmd & " addrpoint                       " & str_numeric & "(10,0)                   null    ,"
        cmd = cmd & " addrtmzone                      char(3)               null    ,"
        cmd = cmd & " addraddrdt                      " & str_date & "               null,"
        cmd = cmd & " addrstart                       " & str_date & "               null    ,"
        cmd = cmd & " addrstop                        " & str_date & "               null    ,"
        cmd = cmd & " addrfnum                        char(2)               null,"
        cmd = cmd & " addrcrdate                      " & str_date & "               null,"
        cmd = cmd & " addrlat                         " & str_varchar & "(6)         null,"
        cmd = cmd & " addrlong                        " & str_varchar & "(6)         null,"
        ' At varchar(4000), addrcomm is the widest column in this table; the other variable-length
        ' text fields stop at 255.
        cmd = cmd & " addrcomm                        " & str_varchar & "(4000)      null,"
        cmd = cmd & " addrterrit                      char(6)                   null,"
        cmd = cmd & " addrzone                        char(6)                   null,"
        cmd = cmd & " addrdate1                        " & str_date & "      null,"
        cmd = cmd & " addrdate2                        " & str_date & "      null,"
        cmd = cmd & " addrmny1                         " & str_money & "     null,"
        cmd = cmd & " addrmny2                         " & str_money & "     null,"
        ' The space between the type string and (10,0) is just whitespace in the SQL, so this
        ' gives the same type as addrnum3 to addrnum12 below.
        cmd = cmd & " addrnum1                         " & str_numeric & " (10,0) null,"
        cmd = cmd & " addrnum2                         " & str_numeric & " (10,0) null,"
        cmd = cmd & " addryesno                        char(1)               null,"
        cmd = cmd & " addrlook1                        char(6)               null,"
        cmd = cmd & " addrlook2                        char(6)               null,"
        cmd = cmd & " addrlook3                        char(6)               null,"
        cmd = cmd & " addrtext                         " & str_varchar & " (255) null,"
        cmd = cmd & " addrbarcde                       char(4)               null,"
        cmd = cmd & " addrlot                          char(5)               null,"
        cmd = cmd & " addrncoa                         char(4)               null,"
        cmd = cmd & " addrncoadt                       " & str_date & "      null,"
        cmd = cmd & " addrcass1        char (60)             NULL ,"
        cmd = cmd & " addrcass2        char (60)             NULL ,"
        cmd = cmd & " addrcass3        char (60)             NULL ,"
        cmd = cmd & " addrccity        char (30)             NULL ,"
        cmd = cmd & " addrcplace       char (6)              NULL ,"
        cmd = cmd & " addrccert        char (1)               null,"
        cmd = cmd & " addrpend         char(1)                null,"
        cmd = cmd & " addrpubfl        char(1)                null,"
        cmd = cmd & " addrupkey        " & str_numeric & " (13,0)              null,"
        cmd = cmd & " addrphnfl        char(1)                null,"
        cmd = cmd & " addrdncflg       char(1)                null,"
        ' From here the fragments have no leading space. This still parses because the previous
        ' fragment ends in a comma, and SQL needs no whitespace after one. Dates continue as
        ' addrdate3 to addrdate9 and then addrdte10 to addrdte12. Together with addrdate1 and
        ' addrdate2 that gives twelve date slots, matching the twelve money and twelve number
        ' slots.
        cmd = cmd & "addrdate3    " & str_date & "   null,"
        cmd = cmd & "addrdate4    " & str_date & "   null,"
        cmd = cmd & "addrdate5    " & str_date & "   null,"
        cmd = cmd & "addrdate6    " & str_date & "   null,"
        cmd = cmd & "addrdate7    " & str_date & "   null,"
        cmd = cmd & "addrdate8    " & str_date & "   null,"
        cmd = cmd & "addrdate9    " & str_date & "   null,"
        cmd = cmd & "addrdte10    " & str_date & "   null,"
        cmd = cmd & "addrdte11    " & str_date & "   null,"
        cmd = cmd & "addrdte12    " & str_date & "   null,"
        cmd = cmd & "addrmny3     " & str_money & "   null,"
        cmd = cmd & "addrmny4     " & str_money & "   null,"
        cmd = cmd & "addrmny5     " & str_money & "   null,"
        cmd = cmd & "addrmny6     " & str_money & "   null,"
        cmd = cmd & "addrmny7     " & str_money & "   null,"
        cmd = cmd & "addrmny8     " & str_money & "   null,"
        cmd = cmd & "addrmny9     " & str_money & "   null,"
        cmd = cmd & "addrmny10    " & str_money & "   null,"
        cmd = cmd & "addrmny11    " & str_money & "   null,"
        cmd = cmd & "addrmny12    " & str_money & "   null,"
        cmd = cmd & "addrnum3     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "addrnum4     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "addrnum5     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "addrnum6     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "addrnum7     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "addrnum8     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "addrnum9     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "addrnum10    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "addrnum11    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "addrnum12    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "addrchk1     char(1)         null,"
        cmd = cmd & "addrchk2     char(1)         null,"
        cmd = cmd & "addrchk3     char(1)         null,"
        cmd = cmd & "addrchk4     char(1)         null,"
        cmd = cmd & "addrchk5     char(1)         null,"
        cmd = cmd & "addrchk6     char(1)         null,"
        cmd = cmd & "addrchk7     char(1)         null,"
        cmd = cmd & "addrchk8     char(1)         null,"
        cmd = cmd & "addrchk9     char(1)         null,"
        cmd = cmd & "addrchk10    char(1)         null,"
        cmd = cmd & "addrtxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "addrtxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "addrtxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "addrtxt4     " & str_varchar & "(255)   null,"
        ' addrtxt5 has no trailing comma; its separator is the leading comma of the next fragment,
        ' so removing or reordering either line produces invalid SQL.
        cmd = cmd & "addrtxt5     " & str_varchar & "(255)   null"
        cmd = cmd & ",addrlook4    char(6)                   null,"
        cmd = cmd & "addrlook5    char(6)                    null,"
        cmd = cmd & "addrlook6    char(6)                    null,"
        ' The gaps inside these fragments are tab characters, which SQL treats as ordinary
        ' whitespace.
        cmd = cmd & "addrdpv	    char(1)     null,"
        cmd = cmd & "addrnostat	char(1)         null,"
        cmd = cmd & "addrdpvcnt	char(1)         null,"
        cmd = cmd & "addrlacsch	char(1)       null,"
        cmd = cmd & "addrmovtyp	char(1)        null,"
        cmd = cmd & "addrcaupdt    " & str_date & " Null,"
        cmd = cmd & "addrlacsdt    " & str_date & " Null,"
        cmd = cmd & "addrccupdt    " & str_date & " Null,"
        cmd = cmd & "addrcoamtc	char(1)        null,"
        cmd = cmd & "addrsupprs	char(14)   null,"
        ' addradesrc is the last column and must not end with a comma, because the next fragment
        ' closes the column list.
        cmd = cmd & "addradesrc	char(30)   null"

        cmd = cmd & " ) "
        ' str_tablespdata is appended after the closing parenthesis, so whatever text it holds
        ' must be a clause the database accepts after a column list.
        cmd = cmd & str_tablespdata
        ' Runs the statement through ODBC; Len(cmd) passes the exact character count of the
        ' assembled text.
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' Only -1, the ODBC SQL_ERROR code, counts as failure. Any other code, including 1 for
        ' success with information, takes the else branch.
        If retcode = -1 Then
            DescribeError(ghdbc, ghstmt)
        Else
            ' Option 0 is SQL_CLOSE, which closes any open cursor on the shared ghstmt. Only the
            ' success branch makes this call.
            retcode = SQLFreeStmt(ghstmt, 0)
        End If

' This is the target of the early exit; nothing follows it, so jumping here simply ends the
' procedure.
leave:
    End Sub
    ''' <summary>
    ''' Same guard, audit prefix, execution and error handling as audit_address_create, with only
    ''' the mirrored columns differing.
    ''' </summary>
    Public Sub audit_attribute_create()

        Dim holdcol_name = "attrkey"
        Dim holdttab_name = "audit_attribute"
        ' Probes attrkey in audit_attribute; a True result skips everything below, so calling this
        ' once the table exists executes no SQL.
        Dim ret_column As Boolean = checkforcolumn(holdcol_name, holdttab_name)
        If ret_column = True Then
            GoTo leave
        End If

        ' Resets cmd; the identity primarykey and the five change* columns are declared exactly as
        ' in audit_address.
        cmd = "create table audit_attribute ("
        cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
        cmd = cmd & " changetype            char(6)                  null,"
        cmd = cmd & " changerowtype         char(6)                  null,"
        cmd = cmd & " changedate            " & str_date & "         null,"
        cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
        ' attrkey, attrlnkkey, attrjntkey and attrupkey all use numeric(13,0), the same width as
        ' the primarykey column.
        cmd = cmd & " attrkey      " & str_numeric & "(13,0)         null,"
        cmd = cmd & " attrid       char(10)              null,"
        cmd = cmd & " attrdoc      char(1)               null,"
        cmd = cmd & " attrdate     " & str_date & "              null,"
        cmd = cmd & " attruserid   " & str_varchar & "(30) null,"
        cmd = cmd & " attrugroup   char(1)               null,"
        cmd = cmd & " attrtype     char(6)               null,"
        cmd = cmd & " attrgroup    char(6)               null,"
        cmd = cmd & " attrstrt     " & str_date & "              null    ,"
        cmd = cmd & " attrstop     " & str_date & "              null    ,"
        cmd = cmd & " attrsource   char(6)               null,"
        cmd = cmd & " attrpoint    " & str_numeric & "(10,0)         null    ,"
        ' attrlnkfil is a two-character code stored alongside the 13-digit attrlnkkey on the next
        ' line.
        cmd = cmd & " attrlnkfil   char(2)               null    ,"
        cmd = cmd & " attrlnkkey   " & str_numeric & "(13,0)         null,"
        cmd = cmd & " attrdescr1   char(6)               null,"
        cmd = cmd & " attrdescr2   char(6)               null,"
        cmd = cmd & " attrpositn   char(30)              null    ,"
        cmd = cmd & " attrfnum     char(2)               null,"
        cmd = cmd & " attrcrdate   " & str_date & "              null,"
        ' At varchar(4000), attrcomm is the widest column here; attrtypenm at 65 is the only
        ' variable-length width that is neither 4000 nor 255.
        cmd = cmd & " attrcomm     " & str_varchar & "(4000)     null,"
        cmd = cmd & " attrtypenm   " & str_varchar & "(65)       null,"
        cmd = cmd & " attrdate1    " & str_date & "              null,"
        cmd = cmd & " attrdate2    " & str_date & "              null,"
        cmd = cmd & " attrmny1     " & str_money & "             null,"
        cmd = cmd & " attrmny2     " & str_money & "             null,"
        cmd = cmd & " attrnum1     " & str_numeric & "(10,0) null,"
        cmd = cmd & " attrnum2     " & str_numeric & "(10,0) null,"
        cmd = cmd & " attryesno     char(1)                  null,"
        cmd = cmd & " attrlook1     char(6)                  null,"
        cmd = cmd & " attrlook2     char(6)                  null,"
        cmd = cmd & " attrlook3     char(6)                  null,"
        cmd = cmd & " attrtext      " & str_varchar & "(255) null,"
        cmd = cmd & " attrpend      char(1)            null,"
        cmd = cmd & " attrpubfl     char(1)            null,"
        cmd = cmd & " attrjntid    char(10)            null,"
        cmd = cmd & " attrjntkey   " & str_numeric & "(13,0)  null,"
        cmd = cmd & " attrupkey     " & str_numeric & "(13,0)         null,"
        ' As in audit_address, attrdate3 to attrdate9 and attrdte10 to attrdte12 bring the date
        ' slots to twelve, matching twelve money and twelve number slots.
        cmd = cmd & "attrdate3    " & str_date & "   null,"
        cmd = cmd & "attrdate4    " & str_date & "   null,"
        cmd = cmd & "attrdate5    " & str_date & "   null,"
        cmd = cmd & "attrdate6    " & str_date & "   null,"
        cmd = cmd & "attrdate7    " & str_date & "   null,"
        cmd = cmd & "attrdate8    " & str_date & "   null,"
        cmd = cmd & "attrdate9    " & str_date & "   null,"
        cmd = cmd & "attrdte10    " & str_date & "   null,"
        cmd = cmd & "attrdte11    " & str_date & "   null,"
        cmd = cmd & "attrdte12    " & str_date & "   null,"
        cmd = cmd & "attrmny3     " & str_money & "   null,"
        cmd = cmd & "attrmny4     " & str_money & "   null,"
        cmd = cmd & "attrmny5     " & str_money & "   null,"
        cmd = cmd & "attrmny6     " & str_money & "   null,"
        cmd = cmd & "attrmny7     " & str_money & "   null,"
        cmd = cmd & "attrmny8     " & str_money & "   null,"
        cmd = cmd & "attrmny9     " & str_money & "   null,"
        cmd = cmd & "attrmny10    " & str_money & "   null,"
        cmd = cmd & "attrmny11    " & str_money & "   null,"
        cmd = cmd & "attrmny12    " & str_money & "   null,"
        cmd = cmd & "attrnum3     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attrnum4     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attrnum5     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attrnum6     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attrnum7     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attrnum8     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attrnum9     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attrnum10    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attrnum11    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attrnum12    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attrchk1     char(1)                   null,"
        cmd = cmd & "attrchk2     char(1)                   null,"
        cmd = cmd & "attrchk3     char(1)                   null,"
        cmd = cmd & "attrchk4     char(1)                   null,"
        cmd = cmd & "attrchk5     char(1)                   null,"
        cmd = cmd & "attrchk6     char(1)                   null,"
        cmd = cmd & "attrchk7     char(1)                   null,"
        cmd = cmd & "attrchk8     char(1)                   null,"
        cmd = cmd & "attrchk9     char(1)                   null,"
        cmd = cmd & "attrchk10    char(1)                   null,"
        cmd = cmd & "attrtxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "attrtxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "attrtxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "attrtxt4     " & str_varchar & "(255)   null,"
        ' attrtxt5 ends without a comma because the next fragment opens with one; both lines must
        ' change together.
        cmd = cmd & "attrtxt5     " & str_varchar & "(255)   null"
        cmd = cmd & ",attrlook4    char(6)                   null,"
        cmd = cmd & "attrlook5    char(6)                    null,"
        cmd = cmd & "attrlook6    char(6)                    null,"
        ' Unlike audit_address_create, the closing parenthesis sits inside this fragment, so
        ' str_tablespdata is appended directly after it. The gap after attradesrc is a tab.
        cmd = cmd & "attradesrc	  char(30)                   null )"
        cmd = cmd & str_tablespdata
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' -1 passes both the connection and statement handles to DescribeError. Any other code
        ' goes to SQLFreeStmt with option 0.
        If retcode = -1 Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, 0)
        End If

' This is the early-exit target; reaching it ends the procedure with no further work.
leave:
    End Sub

End Module
