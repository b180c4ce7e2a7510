' Creates three audit tables in the connected database. Each one is built as a CREATE TABLE
' statement, assembled column by column in the shared command string and sent through the ODBC
' statement handle ghstmt. All three subs use one layout: an identity primarykey, four
' change-tracking columns (changetype, changerowtype, changedate, changeuser), then a
' table-specific set of nullable columns, closed by ')' and the str_tablespdata suffix. Column
' types come from the shared str_numeric, str_identity, str_date, str_varchar and str_money
' fragments rather than literal type names. Each sub reports an execution error through
' DescribeError and otherwise closes the statement so ghstmt can be reused; the subs do not depend
' on one another, but each needs the connection and statement handle ready beforehand.
Option Strict Off
Option Explicit On

''' <summary>
''' The subs are Public members of a Module, so other code calls them without qualifying them by
''' audit_tables.
''' </summary>
Module audit_tables

    ''' <summary>
    ''' Builds and runs the DDL for audit_internetaddress. Running it again against the same
    ''' database fails at the database, because a table with that name already exists, and the error
    ''' goes to DescribeError.
    ''' </summary>
    Public Sub audit_internetaddress_create()
        ' The first assignment replaces whatever text an earlier call left in shared_renamed.cmd.
        ' Every later line reads cmd and appends to it, so the statement only accumulates while
        ' the unqualified cmd names that same shared variable.
        shared_renamed.cmd = "create table audit_internetaddress ("
        ' primarykey is the only column declared not null. str_identity sits between the
        ' numeric(13,0) type and not null, so whatever column attribute it holds applies to
        ' primarykey alone. numeric(13,0) allows whole numbers of up to 13 digits.
        shared_renamed.cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
        ' changetype and changerowtype are fixed-width char(6). A shorter value is padded with
        ' trailing spaces, so a three-letter code is stored as three letters plus three blanks.
        shared_renamed.cmd = cmd & " changetype            char(6)                  null,"
        shared_renamed.cmd = cmd & " changerowtype         char(6)                  null,"
        shared_renamed.cmd = cmd & " changedate            " & str_date & "         null,"
        shared_renamed.cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
        ' From here the columns carry the int prefix. The runs of spaces inside the literals only
        ' align the source text and make no difference to the SQL sent.
        shared_renamed.cmd = cmd & " intkey          " & str_numeric & "(13,0)      null,"
        shared_renamed.cmd = cmd & " intid           char(10)               null,"
        shared_renamed.cmd = cmd & " intdoc          char(1)               null,"
        shared_renamed.cmd = cmd & " intdate         " & str_date & "      null,"
        shared_renamed.cmd = cmd & " intuserid       " & str_varchar & "(30)        null,"
        shared_renamed.cmd = cmd & " intugroup       char(1)               null,"
        shared_renamed.cmd = cmd & " intaddress      " & str_varchar & "(200) null,"
        shared_renamed.cmd = cmd & " inttype         char(6)                null,"
        shared_renamed.cmd = cmd & " intsource       char(6)                null,"
        shared_renamed.cmd = cmd & " intfnum         char(2)               null,"
        shared_renamed.cmd = cmd & " intcrdate       " & str_date & "      null,"
        ' varchar(4000) is the widest column in this table. varchar stores only the characters
        ' given, whereas the char columns are space-padded to their full width.
        shared_renamed.cmd = cmd & " intcomm         " & str_varchar & "(4000)      null,"
        shared_renamed.cmd = cmd & " intdate1        " & str_date & "      null,"
        shared_renamed.cmd = cmd & " intdate2        " & str_date & "      null,"
        shared_renamed.cmd = cmd & " intmny1         " & str_money & "      null,"
        shared_renamed.cmd = cmd & " intmny2         " & str_money & "      null,"
        ' The space before (10,0) is harmless, because SQL reads a type name followed by a space
        ' and (10,0) the same as without the space. (10,0) allows whole numbers of up to ten
        ' digits.
        shared_renamed.cmd = cmd & " intnum1         " & str_numeric & " (10,0) null,"
        shared_renamed.cmd = cmd & " intnum2         " & str_numeric & " (10,0) null,"
        shared_renamed.cmd = cmd & " intyesno        char(1)               null,"
        shared_renamed.cmd = cmd & " intlook1        char(6)               null,"
        shared_renamed.cmd = cmd & " intlook2        char(6)               null,"
        shared_renamed.cmd = cmd & " intlook3        char(6)               null,"
        shared_renamed.cmd = cmd & " inttext         " & str_varchar & " (255) null,"
        shared_renamed.cmd = cmd & " intpend         char(1)             null,"
        shared_renamed.cmd = cmd & " intpubfl        char(1)             null,"
        shared_renamed.cmd = cmd & " intupkey        " & str_numeric & " (13,0)              null,"
        shared_renamed.cmd = cmd & " intrest         char(6)             null,"
        shared_renamed.cmd = cmd & " intpref         char(1)              null,"
        shared_renamed.cmd = cmd & " intstart        " & str_date & "      null,"
        shared_renamed.cmd = cmd & " intstop         " & str_date & "      null,"
        ' intmc1 through intmc20 are twenty one-character columns. Adding another only needs one
        ' more line of the same form ending in a comma.
        shared_renamed.cmd = cmd & " intmc1                char(1)                            null,"
        shared_renamed.cmd = cmd & " intmc2                char(1)                            null,"
        shared_renamed.cmd = cmd & " intmc3                char(1)                            null,"
        shared_renamed.cmd = cmd & " intmc4                char(1)                            null,"
        shared_renamed.cmd = cmd & " intmc5                char(1)                            null,"
        shared_renamed.cmd = cmd & " intmc6                char(1)                            null,"
        shared_renamed.cmd = cmd & " intmc7                char(1)                            null,"
        shared_renamed.cmd = cmd & " intmc8                char(1)                            null,"
        shared_renamed.cmd = cmd & " intmc9                char(1)                            null,"
        shared_renamed.cmd = cmd & " intmc10               char(1)                            null,"
        shared_renamed.cmd = cmd & " intmc11               char(1)                            null,"
        shared_renamed.cmd = cmd & " intmc12               char(1)                            null,"
        shared_renamed.cmd = cmd & " intmc13               char(1)                            null,"
        shared_renamed.cmd = cmd & " intmc14               char(1)                            null,"
        shared_renamed.cmd = cmd & " intmc15               char(1)                            null,"
        shared_renamed.cmd = cmd & " intmc16               char(1)                            null,"
        shared_renamed.cmd = cmd & " intmc17               char(1)                            null,"
        shared_renamed.cmd = cmd & " intmc18               char(1)                            null,"
        shared_renamed.cmd = cmd & " intmc19               char(1)                            null,"
        shared_renamed.cmd = cmd & " intmc20               char(1)                            null,"
        ' These lines start without a leading space and rely on the previous line's trailing comma
        ' as the separator, so the text reads null,intdate3. Dropping that comma would merge two
        ' column definitions into invalid SQL.
        shared_renamed.cmd = cmd & "intdate3    " & str_date & "   null,"
        shared_renamed.cmd = cmd & "intdate4    " & str_date & "   null,"
        shared_renamed.cmd = cmd & "intdate5    " & str_date & "   null,"
        shared_renamed.cmd = cmd & "intdate6    " & str_date & "   null,"
        shared_renamed.cmd = cmd & "intdate7    " & str_date & "   null,"
        shared_renamed.cmd = cmd & "intdate8    " & str_date & "   null,"
        shared_renamed.cmd = cmd & "intdate9    " & str_date & "   null,"
        ' The numbered date columns change spelling at ten, so intdate9 is followed by intdte10,
        ' intdte11 and intdte12; any query must use these exact names.
        shared_renamed.cmd = cmd & "intdte10    " & str_date & "   null,"
        shared_renamed.cmd = cmd & "intdte11    " & str_date & "   null,"
        shared_renamed.cmd = cmd & "intdte12    " & str_date & "   null,"
        ' intmny3 to intmny12 continue the money columns begun by intmny1 and intmny2, and all of
        ' them take their type from str_money.
        shared_renamed.cmd = cmd & "intmny3     " & str_money & "   null,"
        shared_renamed.cmd = cmd & "intmny4     " & str_money & "   null,"
        shared_renamed.cmd = cmd & "intmny5     " & str_money & "   null,"
        shared_renamed.cmd = cmd & "intmny6     " & str_money & "   null,"
        shared_renamed.cmd = cmd & "intmny7     " & str_money & "   null,"
        shared_renamed.cmd = cmd & "intmny8     " & str_money & "   null,"
        shared_renamed.cmd = cmd & "intmny9     " & str_money & "   null,"
        shared_renamed.cmd = cmd & "intmny10    " & str_money & "   null,"
        shared_renamed.cmd = cmd & "intmny11    " & str_money & "   null,"
        shared_renamed.cmd = cmd & "intmny12    " & str_money & "   null,"
        shared_renamed.cmd = cmd & "intnum3     " & str_numeric & "(10,0)   null,"
        shared_renamed.cmd = cmd & "intnum4     " & str_numeric & "(10,0)   null,"
        shared_renamed.cmd = cmd & "intnum5     " & str_numeric & "(10,0)   null,"
        shared_renamed.cmd = cmd & "intnum6     " & str_numeric & "(10,0)   null,"
        shared_renamed.cmd = cmd & "intnum7     " & str_numeric & "(10,0)   null,"
        shared_renamed.cmd = cmd & "intnum8     " & str_numeric & "(10,0)   null,"
        shared_renamed.cmd = cmd & "intnum9     " & str_numeric & "(10,0)   null,"
        shared_renamed.cmd = cmd & "intnum10    " & str_numeric & "(10,0)   null,"
        shared_renamed.cmd = cmd & "intnum11    " & str_numeric & "(10,0)   null,"
        shared_renamed.cmd = cmd & "intnum12    " & str_numeric & "(10,0)   null,"
        ' intchk1 to intchk10 each hold a single character, like the intmc columns above.
        shared_renamed.cmd = cmd & "intchk1     char(1)                   null,"
        shared_renamed.cmd = cmd & "intchk2     char(1)                   null,"
        shared_renamed.cmd = cmd & "intchk3     char(1)                   null,"
        shared_renamed.cmd = cmd & "intchk4     char(1)                   null,"
        shared_renamed.cmd = cmd & "intchk5     char(1)                   null,"
        shared_renamed.cmd = cmd & "intchk6     char(1)                   null,"
        shared_renamed.cmd = cmd & "intchk7     char(1)                   null,"
        shared_renamed.cmd = cmd & "intchk8     char(1)                   null,"
        shared_renamed.cmd = cmd & "intchk9     char(1)                   null,"
        shared_renamed.cmd = cmd & "intchk10    char(1)                   null,"
        ' inttxt1 to inttxt5 hold up to 255 characters each, the same width as inttext.
        shared_renamed.cmd = cmd & "inttxt1     " & str_varchar & "(255)   null,"
        shared_renamed.cmd = cmd & "inttxt2     " & str_varchar & "(255)   null,"
        shared_renamed.cmd = cmd & "inttxt3     " & str_varchar & "(255)   null,"
        shared_renamed.cmd = cmd & "inttxt4     " & str_varchar & "(255)   null,"
        shared_renamed.cmd = cmd & "inttxt5     " & str_varchar & "(255)   null,"
        ' Chr(9) inserts a tab, which SQL treats as whitespace between the column name and
        ' char(30). This is the last column, so it ends with null and the closing parenthesis
        ' instead of a comma. A column added after it means moving the ')' and giving this line a
        ' comma.
        shared_renamed.cmd = cmd & "intadesrc" & Chr(9) & "char(30)    null  )"
        ' str_tablespdata is appended after the closing parenthesis, so it can only carry
        ' table-level text that follows the column list. No separator is added here, so any
        ' leading space has to be part of the fragment itself.
        shared_renamed.cmd = cmd & str_tablespdata
        ' SQLExecDirect sends the whole statement in one call, with Len(cmd) as the text length,
        ' so the command must be complete before this line runs.
        shared_renamed.retcode = SQLExecDirect(ghstmt, shared_renamed.cmd, Len(shared_renamed.cmd))
        ' Only SQL_ERROR counts as failure. Every other return code, including success with
        ' information, takes the Else branch.
        If shared_renamed.retcode = SQL_ERROR Then
            ' DescribeError receives both the connection and the statement handle to report the
            ' failure. The statement is not closed on this path.
            DescribeError(ghdbc, ghstmt)
        Else
            ' SQLFreeStmt with SQL_CLOSE closes any open cursor and discards pending results but
            ' keeps ghstmt allocated, so the next create sub can run on the same handle. Its
            ' return code overwrites retcode and is not checked.
            shared_renamed.retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If
    End Sub

    ''' <summary>
    ''' Builds and runs the DDL for audit_donor. It uses the same five leading audit columns and the
    ''' same execution steps as audit_internetaddress, followed by the donr-prefixed columns.
    ''' </summary>
    Public Sub audit_donor_create()
        shared_renamed.cmd = "create table audit_donor ("
        shared_renamed.cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
        shared_renamed.cmd = cmd & " changetype            char(6)                  null,"
        shared_renamed.cmd = cmd & " changerowtype         char(6)                  null,"
        shared_renamed.cmd = cmd & " changedate            " & str_date & "         null,"
        shared_renamed.cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
        ' donrkey is numeric(13,0) and nullable, unlike primarykey. Nothing here makes it unique,
        ' so the audit table can hold many rows with the same donrkey.
        shared_renamed.cmd = cmd & " donrkey     " & str_numeric & "(13,0)     null,"
        shared_renamed.cmd = cmd & " donrid      char(10)              null,"
        shared_renamed.cmd = cmd & " donrdoc     char(1)               null,"
        shared_renamed.cmd = cmd & " donrdate    " & str_date & "              null,"
        shared_renamed.cmd = cmd & " donruid     " & str_varchar & "(30)       null,"
        shared_renamed.cmd = cmd & " donrugrp    char(1)               null,"
        shared_renamed.cmd = cmd & " donrreslvl  char(6)               null,"
        ' The spaces before the trailing comma are layout only; the comma still separates this
        ' definition from the next.
        shared_renamed.cmd = cmd & " donrresdt   " & str_date & "              null    ,"
        shared_renamed.cmd = cmd & " donrcpcity  " & str_money & "                 null,"
        shared_renamed.cmd = cmd & " donrcrdate  " & str_date & "              null,"
        shared_renamed.cmd = cmd & " donrsource  char(6)               null,"
        ' donrpoint is numeric(10,0), which holds whole numbers from -9999999999 to 9999999999
        ' with no decimals.
        shared_renamed.cmd = cmd & " donrpoint   " & str_numeric & "(10,0)                   null    ,"
        shared_renamed.cmd = cmd & " donrfnum    char(2)               null,"
        shared_renamed.cmd = cmd & " donrcomm    " & str_varchar & "(4000)          null,"
        shared_renamed.cmd = cmd & " donrlattr   char(1)               null,"
        shared_renamed.cmd = cmd & " donrlrel    char(1)               null,"
        shared_renamed.cmd = cmd & " donrtrack   char(1)                  null,"
        shared_renamed.cmd = cmd & " donrresfl   char(1)               null,"
        shared_renamed.cmd = cmd & " donrdate1    " & str_date & "              null,"
        shared_renamed.cmd = cmd & " donrdate2    " & str_date & "              null,"
        shared_renamed.cmd = cmd & " donrmny1     " & str_money & "                 null,"
        shared_renamed.cmd = cmd & " donrmny2     " & str_money & "                 null,"
        shared_renamed.cmd = cmd & " donrnum1     " & str_numeric & "(10,0)         null,"
        shared_renamed.cmd = cmd & " donrnum2     " & str_numeric & "(10,0)         null,"
        shared_renamed.cmd = cmd & " donryesno    char(1)               null,"
        shared_renamed.cmd = cmd & " donrlook1    char(6)               null,"
        shared_renamed.cmd = cmd & " donrlook2    char(6)               null,"
        shared_renamed.cmd = cmd & " donrlook3    char(6)               null,"
        shared_renamed.cmd = cmd & " donrtext     " & str_varchar & "(255)          null,"
        ' donrjntid and donrjntkey have the same widths as donrid and donrkey above: char(10) and
        ' numeric(13,0).
        shared_renamed.cmd = cmd & " donrjntid    char(10)  null,"
        shared_renamed.cmd = cmd & " donrjntkey   " & str_numeric & "(13,0)  null,"
        shared_renamed.cmd = cmd & " donrpend         char(1)                null,"
        shared_renamed.cmd = cmd & " donrupkey        " & str_numeric & " (13,0) null,"
        shared_renamed.cmd = cmd & "donrdate3    " & str_date & "   null,"
        shared_renamed.cmd = cmd & "donrdate4    " & str_date & "   null,"
        shared_renamed.cmd = cmd & "donrdate5    " & str_date & "   null,"
        shared_renamed.cmd = cmd & "donrdate6    " & str_date & "   null,"
        shared_renamed.cmd = cmd & "donrdate7    " & str_date & "   null,"
        shared_renamed.cmd = cmd & "donrdate8    " & str_date & "   null,"
        shared_renamed.cmd = cmd & "donrdate9    " & str_date & "   null,"
        shared_renamed.cmd = cmd & "donrdte10    " & str_date & "   null,"
        shared_renamed.cmd = cmd & "donrdte11    " & str_date & "   null,"
        shared_renamed.cmd = cmd & "donrdte12    " & str_date & "   null,"
        shared_renamed.cmd = cmd & "donrmny3     " & str_money & "   null,"
        shared_renamed.cmd = cmd & "donrmny4     " & str_money & "   null,"
        shared_renamed.cmd = cmd & "donrmny5     " & str_money & "   null,"
        shared_renamed.cmd = cmd & "donrmny6     " & str_money & "   null,"
        shared_renamed.cmd = cmd & "donrmny7     " & str_money & "   null,"
        shared_renamed.cmd = cmd & "donrmny8     " & str_money & "   null,"
        shared_renamed.cmd = cmd & "donrmny9     " & str_money & "   null,"
        shared_renamed.cmd = cmd & "donrmny10    " & str_money & "   null,"
        shared_renamed.cmd = cmd & "donrmny11    " & str_money & "   null,"
        shared_renamed.cmd = cmd & "donrmny12    " & str_money & "   null,"
        shared_renamed.cmd = cmd & "donrnum3     " & str_numeric & "(10,0)   null,"
        shared_renamed.cmd = cmd & "donrnum4     " & str_numeric & "(10,0)   null,"
        shared_renamed.cmd = cmd & "donrnum5     " & str_numeric & "(10,0)   null,"
        shared_renamed.cmd = cmd & "donrnum6     " & str_numeric & "(10,0)   null,"
        shared_renamed.cmd = cmd & "donrnum7     " & str_numeric & "(10,0)   null,"
        shared_renamed.cmd = cmd & "donrnum8     " & str_numeric & "(10,0)   null,"
        shared_renamed.cmd = cmd & "donrnum9     " & str_numeric & "(10,0)   null,"
        shared_renamed.cmd = cmd & "donrnum10    " & str_numeric & "(10,0)   null,"
        shared_renamed.cmd = cmd & "donrnum11    " & str_numeric & "(10,0)   null,"
        shared_renamed.cmd = cmd & "donrnum12    " & str_numeric & "(10,0)   null,"
        shared_renamed.cmd = cmd & "donrchk1     char(1)                  null,"
        shared_renamed.cmd = cmd & "donrchk2     char(1)                  null,"
        shared_renamed.cmd = cmd & "donrchk3     char(1)                  null,"
        shared_renamed.cmd = cmd & "donrchk4     char(1)                  null,"
        shared_renamed.cmd = cmd & "donrchk5     char(1)                  null,"
        shared_renamed.cmd = cmd & "donrchk6     char(1)                  null,"
        shared_renamed.cmd = cmd & "donrchk7     char(1)                  null,"
        shared_renamed.cmd = cmd & "donrchk8     char(1)                  null,"
        shared_renamed.cmd = cmd & "donrchk9     char(1)                  null,"
        shared_renamed.cmd = cmd & "donrchk10    char(1)                  null,"
        shared_renamed.cmd = cmd & "donrtxt1     " & str_varchar & "(255)   null,"
        shared_renamed.cmd = cmd & "donrtxt2     " & str_varchar & "(255)   null,"
        shared_renamed.cmd = cmd & "donrtxt3     " & str_varchar & "(255)   null,"
        shared_renamed.cmd = cmd & "donrtxt4     " & str_varchar & "(255)   null,"
        ' Here the separator moves: this line ends without a comma and the next begins with one,
        ' which still produces null,donrlook4. When editing, keep exactly one of the two commas.
        shared_renamed.cmd = cmd & "donrtxt5     " & str_varchar & "(255)   null"
        shared_renamed.cmd = cmd & ",donrlook4    char(6)                   null,"
        shared_renamed.cmd = cmd & "donrlook5    char(6)                    null,"
        shared_renamed.cmd = cmd & "donrlook6    char(6)                    null,"
        ' This is the last column, and the ')' closes the column list. Chr(9) is a tab separating
        ' the name from char(30), and values shorter than 30 characters are space-padded.
        shared_renamed.cmd = cmd & "donradesrc" & Chr(9) & "char(30)    null )"
        ' The same table-level suffix as the internet address table is appended, so both
        ' statements end identically.
        shared_renamed.cmd = cmd & str_tablespdata
        shared_renamed.retcode = SQLExecDirect(ghstmt, shared_renamed.cmd, Len(shared_renamed.cmd))
        If shared_renamed.retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            ' Closing the statement here frees ghstmt for audit_actions_create or any later
            ' command on the handle.
            shared_renamed.retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If
    End Sub

    ''' <summary>
    ''' Builds and runs the DDL for audit_actions. Unlike the other two subs it has no final
    ''' char(30) column, so its column list closes right after actlook6.
    ''' </summary>
    Public Sub audit_actions_create()

        shared_renamed.cmd = "create table audit_actions ("
        shared_renamed.cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
        shared_renamed.cmd = cmd & " changetype            char(6)                  null,"
        shared_renamed.cmd = cmd & " changerowtype         char(6)                  null,"
        shared_renamed.cmd = cmd & " changedate            " & str_date & "         null,"
        shared_renamed.cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
        ' actkey starts the act-prefixed columns, which follow the same key, id, doc, date and
        ' user order as the other two tables.
        shared_renamed.cmd = cmd & " actkey      " & str_numeric & "(13,0)          null,"
        shared_renamed.cmd = cmd & " actid       char(10)              null    ,"
        shared_renamed.cmd = cmd & " actdoc      char(1)               null    ,"
        shared_renamed.cmd = cmd & " actdate     " & str_date & "              null,"
        shared_renamed.cmd = cmd & " actuserid   " & str_varchar & "(30)       null,"
        shared_renamed.cmd = cmd & " actugroup   char(1)               null,"
        shared_renamed.cmd = cmd & " actcompdat  " & str_date & "              null    ,"
        shared_renamed.cmd = cmd & " actduedate  " & str_date & "              null    ,"
        shared_renamed.cmd = cmd & " actlocatn   char(50)              null    ,"
        shared_renamed.cmd = cmd & " actprior    char(6)               null,"
        shared_renamed.cmd = cmd & " actdivis    char(6)               null,"
        shared_renamed.cmd = cmd & " acttype     char(6)               null,"
        ' actrelfil has the same char(2) width as actfnum, and actrelkey below uses the same
        ' numeric(13,0) as actkey.
        shared_renamed.cmd = cmd & " actrelfil   char(2)               null    ,"
        shared_renamed.cmd = cmd & " actrelkey   " & str_numeric & "(13,0)         null,"
        shared_renamed.cmd = cmd & " actcamp     char(6)               null,"
        ' actcampyr is char(4), so a four-character value fills it exactly and a shorter one is
        ' space-padded.
        shared_renamed.cmd = cmd & " actcampyr   char(4)               null    ,"
        shared_renamed.cmd = cmd & " actsource   char(6)               null,"
        ' actpoint allows whole numbers of up to ten digits and no fractional part, like
        ' donrpoint.
        shared_renamed.cmd = cmd & " actpoint    " & str_numeric & "(10,0)                   null    ,"
        shared_renamed.cmd = cmd & " actcrdate   " & str_date & "              null,"
        shared_renamed.cmd = cmd & " actfnum     char(2)               null,"
        shared_renamed.cmd = cmd & " actcomm     " & str_varchar & "(4000)          null    ,"
        shared_renamed.cmd = cmd & " acttaskflg  char(1)               null,"
        shared_renamed.cmd = cmd & " actcompflg  char(1)               null    ,"
        shared_renamed.cmd = cmd & " actdate1    " & str_date & "              null,"
        shared_renamed.cmd = cmd & " actdate2    " & str_date & "              null,"
        shared_renamed.cmd = cmd & " actmny1     " & str_money & "                 null,"
        shared_renamed.cmd = cmd & " actmny2     " & str_money & "                 null,"
        shared_renamed.cmd = cmd & " actnum1     " & str_numeric & "(10,0)         null,"
        shared_renamed.cmd = cmd & " actnum2     " & str_numeric & "(10,0)         null,"
        shared_renamed.cmd = cmd & " actyesno    char(1)               null,"
        shared_renamed.cmd = cmd & " actlook1    char(6)               null,"
        shared_renamed.cmd = cmd & " actlook2    char(6)               null,"
        shared_renamed.cmd = cmd & " actlook3    char(6)               null,"
        shared_renamed.cmd = cmd & " acttext     " & str_varchar & "(255)          null,"
        shared_renamed.cmd = cmd & " actjntid    char(10)              null,"
        ' actjntkey closes the leading block. The numbered date, money, number, check and text
        ' columns that follow mirror those in the other two tables.
        shared_renamed.cmd = cmd & " actjntkey   " & str_numeric & "(13,0)  null,"
        shared_renamed.cmd = cmd & "actdate3    " & str_date & "   null,"
        shared_renamed.cmd = cmd & "actdate4    " & str_date & "   null,"
        shared_renamed.cmd = cmd & "actdate5    " & str_date & "   null,"
        shared_renamed.cmd = cmd & "actdate6    " & str_date & "   null,"
        shared_renamed.cmd = cmd & "actdate7    " & str_date & "   null,"
        shared_renamed.cmd = cmd & "actdate8    " & str_date & "   null,"
        shared_renamed.cmd = cmd & "actdate9    " & str_date & "   null,"
        shared_renamed.cmd = cmd & "actdte10    " & str_date & "   null,"
        shared_renamed.cmd = cmd & "actdte11    " & str_date & "   null,"
        shared_renamed.cmd = cmd & "actdte12    " & str_date & "   null,"
        shared_renamed.cmd = cmd & "actmny3     " & str_money & "   null,"
        shared_renamed.cmd = cmd & "actmny4     " & str_money & "   null,"
        shared_renamed.cmd = cmd & "actmny5     " & str_money & "   null,"
        shared_renamed.cmd = cmd & "actmny6     " & str_money & "   null,"
        shared_renamed.cmd = cmd & "actmny7     " & str_money & "   null,"
        shared_renamed.cmd = cmd & "actmny8     " & str_money & "   null,"
        shared_renamed.cmd = cmd & "actmny9     " & str_money & "   null,"
        shared_renamed.cmd = cmd & "actmny10    " & str_money & "   null,"
        shared_renamed.cmd = cmd & "actmny11    " & str_money & "   null,"
        shared_renamed.cmd = cmd & "actmny12    " & str_money & "   null,"
        shared_renamed.cmd = cmd & "actnum3     " & str_numeric & "(10,0)   null,"
        shared_renamed.cmd = cmd & "actnum4     " & str_numeric & "(10,0)   null,"
        shared_renamed.cmd = cmd & "actnum5     " & str_numeric & "(10,0)   null,"
        shared_renamed.cmd = cmd & "actnum6     " & str_numeric & "(10,0)   null,"
        shared_renamed.cmd = cmd & "actnum7     " & str_numeric & "(10,0)   null,"
        shared_renamed.cmd = cmd & "actnum8     " & str_numeric & "(10,0)   null,"
        shared_renamed.cmd = cmd & "actnum9     " & str_numeric & "(10,0)   null,"
        shared_renamed.cmd = cmd & "actnum10    " & str_numeric & "(10,0)   null,"
        shared_renamed.cmd = cmd & "actnum11    " & str_numeric & "(10,0)   null,"
        shared_renamed.cmd = cmd & "actnum12    " & str_numeric & "(10,0)   null,"
        shared_renamed.cmd = cmd & "actchk1     char(1)                 null,"
        shared_renamed.cmd = cmd & "actchk2     char(1)                 null,"
        shared_renamed.cmd = cmd & "actchk3     char(1)                 null,"
        shared_renamed.cmd = cmd & "actchk4     char(1)                 null,"
        shared_renamed.cmd = cmd & "actchk5     char(1)                 null,"
        shared_renamed.cmd = cmd & "actchk6     char(1)                 null,"
        shared_renamed.cmd = cmd & "actchk7     char(1)                 null,"
        shared_renamed.cmd = cmd & "actchk8     char(1)                 null,"
        shared_renamed.cmd = cmd & "actchk9     char(1)                 null,"
        shared_renamed.cmd = cmd & "actchk10    char(1)                 null,"
        shared_renamed.cmd = cmd & "acttxt1     " & str_varchar & "(255)   null,"
        shared_renamed.cmd = cmd & "acttxt2     " & str_varchar & "(255)   null,"
        shared_renamed.cmd = cmd & "acttxt3     " & str_varchar & "(255)   null,"
        shared_renamed.cmd = cmd & "acttxt4     " & str_varchar & "(255)   null,"
        ' This uses the same split separator as audit_donor: no trailing comma here, and a leading
        ' comma on the next line.
        shared_renamed.cmd = cmd & "acttxt5     " & str_varchar & "(255)   null"
        shared_renamed.cmd = cmd & ",actlook4    char(6)                   null,"
        shared_renamed.cmd = cmd & "actlook5    char(6)                    null,"
        ' actlook6 ends the column list with ')'. New columns go before it, or this line must gain
        ' a comma and lose the parenthesis.
        shared_renamed.cmd = cmd & "actlook6    char(6)                    null )"
        ' The suffix goes directly after ')', exactly as in the other two subs.
        shared_renamed.cmd = cmd & str_tablespdata
        shared_renamed.retcode = SQLExecDirect(ghstmt, shared_renamed.cmd, Len(shared_renamed.cmd))
        ' As in the other subs, only SQL_ERROR goes to DescribeError, and the statement stays open
        ' on that path.
        If shared_renamed.retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            ' On success the cursor state is cleared, so ghstmt is ready for the next statement
            ' the program sends.
            shared_renamed.retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If
    End Sub

End Module
