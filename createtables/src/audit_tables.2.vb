' Builds and runs two CREATE TABLE statements through ODBC, one for audit_address and one for
' audit_attribute. Each procedure assembles its DDL in the shared variable cmd and splices in
' type-name strings (str_numeric, str_date, str_varchar, str_money, str_identity) so that the text
' follows whatever dialect those strings hold. It then appends the trailing clause str_tablespdata
' and executes the text on the shared statement handle ghstmt. Both tables begin with the same
' five audit columns, followed by their own nullable data columns. The connection and statement
' handles (ghdbc, ghstmt) must already be allocated before either procedure is called.
Option Strict Off
Option Explicit On
Partial Module audit_tables
    ''' <summary>
    ''' The statement is built one column fragment at a time, so the order of the appends is the
    ''' column order of the created table. Every fragment except the last one ends with a comma,
    ''' because the closing parenthesis is appended separately afterwards.
    ''' </summary>
    Public Sub audit_address_create()
        'Creates the audit address table

        cmd = "create table audit_address ("

        ' primarykey is the only NOT NULL column. str_identity makes the database generate its
        ' values. A precision of (13,0) allows whole numbers up to 13 digits, for example
        ' 9999999999999, with no decimal places.
        cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
        ' These four columns, with primarykey, form the audit header that audit_attribute_create
        ' also builds with the same names and types, so both audit tables share one layout at the
        ' front.
        cmd = cmd & " changetype            char(6)                  null,"
        cmd = cmd & " changerowtype         char(6)                  null,"
        cmd = cmd & " changedate            " & str_date & "         null,"
        cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"

        ' The address data columns start here. addrkey uses the same (13,0) width as primarykey,
        ' so any value primarykey can hold also fits here.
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
        cmd = cmd & " addrjan                         char(1)               null,"
        ' Twelve one-character columns follow, named after the months in calendar order, addrjan
        ' through addrdec.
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
        ' Twenty one-character columns follow, addrmc1 through addrmc20, each declared the same
        ' way.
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
        ' addrlnkadd and addrlnkjob use the same (13,0) width as the key columns, so a value from
        ' a 13-digit key fits here without truncation.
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
        ' A (10,0) numeric holds whole numbers of up to 10 digits, for example 9999999999. This is
        ' narrower than the 13-digit key columns.
        cmd = cmd & " addrpoint                       " & str_numeric & "(10,0)                   null    ,"
        cmd = cmd & " addrtmzone                      char(3)               null    ,"
        cmd = cmd & " addraddrdt                      " & str_date & "               null,"
        cmd = cmd & " addrstart                       " & str_date & "               null    ,"
        cmd = cmd & " addrstop                        " & str_date & "               null    ,"
        cmd = cmd & " addrfnum                        char(2)               null,"
        cmd = cmd & " addrcrdate                      " & str_date & "               null,"
        cmd = cmd & " addrlat                         " & str_varchar & "(6)         null,"
        cmd = cmd & " addrlong                        " & str_varchar & "(6)         null,"
        ' addrcomm is the widest column in the table, a variable-length text of up to 4000
        ' characters. The other text columns stop at 255.
        cmd = cmd & " addrcomm                        " & str_varchar & "(4000)      null,"
        cmd = cmd & " addrterrit                      char(6)                   null,"
        cmd = cmd & " addrzone                        char(6)                   null,"
        cmd = cmd & " addrdate1                        " & str_date & "      null,"
        cmd = cmd & " addrdate2                        " & str_date & "      null,"
        cmd = cmd & " addrmny1                         " & str_money & "     null,"
        cmd = cmd & " addrmny2                         " & str_money & "     null,"
        ' The space between the type string and "(10,0)" is harmless, because SQL allows
        ' whitespace between a type name and its precision.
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

        ' SQL keywords are not case-sensitive, so "NULL" here means the same as the lowercase
        ' "null" used elsewhere.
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

        ' From here the fragments have no leading space. They still parse, because every previous
        ' fragment ends in a comma and a comma is a token separator in SQL.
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
        ' This fragment has no trailing comma, so the separator is placed at the start of the next
        ' fragment instead. Adding a comma here without removing the leading one on the next line
        ' would produce ",," and a syntax error.
        cmd = cmd & "addrtxt5     " & str_varchar & "(255)   null"
        ' The leading comma is what separates addrtxt5 from addrlook4. Dropping it would run the
        ' two column definitions together.
        cmd = cmd & ",addrlook4    char(6)                   null,"
        cmd = cmd & "addrlook5    char(6)                    null,"
        cmd = cmd & "addrlook6    char(6)                    null,"

        ' Chr(9) inserts a tab character, which SQL treats as whitespace. It separates the column
        ' name from its type just as the spaces do in the other fragments.
        cmd = cmd & "addrdpv" & Chr(9) & "    char(1)     null,"
        cmd = cmd & "addrnostat" & Chr(9) & "char(1)         null,"
        cmd = cmd & "addrdpvcnt" & Chr(9) & "char(1)         null,"
        cmd = cmd & "addrlacsch" & Chr(9) & "char(1)       null,"
        cmd = cmd & "addrmovtyp" & Chr(9) & "char(1)        null,"
        ' "Null" in mixed case is still the NULL keyword.
        cmd = cmd & "addrcaupdt    " & str_date & " Null,"
        cmd = cmd & "addrlacsdt    " & str_date & " Null,"
        cmd = cmd & "addrccupdt    " & str_date & " Null,"

        cmd = cmd & "addrcoamtc" & Chr(9) & "char(1)        null,"
        cmd = cmd & "addrsupprs" & Chr(9) & "char(14)   null,"

        ' This is the last column definition, so it carries no trailing comma. Any new column
        ' appended after it needs a comma added here first.
        cmd = cmd & "addradesrc" & Chr(9) & "char(30)   null"

        ' Closes the column list. The spaces on both sides keep the parenthesis apart from the
        ' last column and from the clause appended next.
        cmd = cmd & " ) "

        ' str_tablespdata is added after the closing parenthesis, so its text has to be something
        ' the database accepts after a column list.
        cmd = cmd & str_tablespdata

        ' SQLExecDirect runs the text in one call, without a separate prepare step. Len(cmd)
        ' passes the statement length in characters, and the ODBC return code is kept in retcode.
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))

        ' Only SQL_ERROR takes the error branch. Any other return code, including
        ' SQL_SUCCESS_WITH_INFO, goes to the Else branch.
        If retcode = ODBC32.SQL_ERROR Then
            ' Both the connection handle and the statement handle are passed, so the error report
            ' can draw on either one.
            DescribeError(ghdbc, ghstmt)
            ' Leaves the procedure straight away, so SQLFreeStmt is not called on this path.
            Exit Sub
        Else
            ' SQL_CLOSE closes any cursor and discards pending results on ghstmt but keeps the
            ' handle allocated. The next statement, for example the one from
            ' audit_attribute_create, can then run on the same handle.
            retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
        End If

    End Sub

    ''' <summary>
    ''' Follows the same steps as audit_address_create: reset cmd, append the five audit header
    ''' columns, append the attribute columns, append str_tablespdata, execute, then close or
    ''' report. Only the table name and the data columns differ.
    ''' </summary>
    Public Sub audit_attribute_create()

        ' Assigning instead of appending drops the address statement that may still be in cmd from
        ' the previous procedure.
        cmd = "create table audit_attribute ("

        ' These five header fragments match the ones in audit_address_create. Any change here
        ' should also be made there to keep the two audit tables aligned.
        cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
        cmd = cmd & " changetype            char(6)                  null,"
        cmd = cmd & " changerowtype         char(6)                  null,"
        cmd = cmd & " changedate            " & str_date & "         null,"
        cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"

        ' The attribute data columns start here. attrkey uses the same (13,0) width as primarykey.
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
        cmd = cmd & " attrlnkfil   char(2)               null    ,"
        cmd = cmd & " attrlnkkey   " & str_numeric & "(13,0)         null,"
        cmd = cmd & " attrdescr1   char(6)               null,"
        cmd = cmd & " attrdescr2   char(6)               null,"
        cmd = cmd & " attrpositn   char(30)              null    ,"
        cmd = cmd & " attrfnum     char(2)               null,"
        cmd = cmd & " attrcrdate   " & str_date & "              null,"
        ' attrcomm is the widest column here, matching the 4000-character width of addrcomm in the
        ' address audit table.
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
        ' attrjntid has the same char(10) width as attrid, and attrjntkey on the next line has the
        ' same (13,0) width as attrkey, so values copied between these pairs fit unchanged.
        cmd = cmd & " attrjntid    char(10)            null,"
        cmd = cmd & " attrjntkey   " & str_numeric & "(13,0)  null,"
        cmd = cmd & " attrupkey     " & str_numeric & "(13,0)         null,"
        ' No leading space is needed here, because the previous fragment ends with a comma.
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
        ' Ten one-character columns follow, attrchk1 through attrchk10, mirroring addrchk1 to
        ' addrchk10 in the address audit table.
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
        ' As in the address statement, the comma after attrtxt5 is supplied by the leading comma
        ' of the next fragment. Only one of the two places may hold it.
        cmd = cmd & "attrtxt5     " & str_varchar & "(255)   null"
        cmd = cmd & ",attrlook4    char(6)                   null,"
        cmd = cmd & "attrlook5    char(6)                    null,"
        cmd = cmd & "attrlook6    char(6)                    null,"
        ' Unlike the address statement, this last column fragment also closes the column list
        ' itself. A new column after attradesrc needs a comma before the ")" and must go inside
        ' it.
        cmd = cmd & "attradesrc" & Chr(9) & "  char(30)                   null )"

        ' Nothing separates ")" from str_tablespdata here. That still parses, because a closing
        ' parenthesis ends a token in SQL.
        cmd = cmd & str_tablespdata

        ' Executes on the same ghstmt that audit_address_create closed with SQL_CLOSE, so the
        ' handle is reused rather than reallocated.
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))

        ' As before, only SQL_ERROR is routed to the error report. Every other return code counts
        ' as success.
        If retcode = ODBC32.SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
            Exit Sub
        Else
            ' Closes any cursor on ghstmt and keeps the handle available for whatever statement
            ' runs next.
            retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
        End If


    End Sub

End Module
