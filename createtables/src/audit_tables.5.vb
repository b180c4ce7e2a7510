' Builds and runs the CREATE TABLE statements for two audit tables, one for school records and one
' for dues records. Each routine assembles its SQL text piece by piece in the shared cmd variable
' and executes it once through ODBC on the shared statement handle ghstmt. Column types come from
' type-name strings such as str_numeric, str_date, str_varchar and str_money set outside this
' module, and str_tablespdata is appended after the column list, so the same code emits whatever
' type names and trailing clause those strings hold. Both tables open with the same five header
' columns, an identity key plus change type, row type, date and user, followed by the record's own
' fields, all nullable. The two routines do not call each other and can run in either order, but
' both expect ghstmt to be an allocated statement handle on the connection ghdbc.
#Disable Warning IDE1006 ' Naming Styles
Option Strict Off
Option Explicit On
''' <summary>
''' The module keeps no state of its own; cmd and retcode are declared elsewhere, so each routine
''' overwrites whatever a previous statement left in them, and the caller sees only the last return
''' code stored in retcode.
''' </summary>
Module audit_tables

	''' <summary>
	''' Creates audit_school in one SQLExecDirect call; there is no return value, so success or
	''' failure is only visible through DescribeError output and the value left in retcode.
	''' </summary>
	Public Sub audit_school_create()

        '---------------------------------------------------------------------------------------------------
        'this routine creates the audit file of school information
        '---------------------------------------------------------------------------------------------------
		
        'set the sql statement
        cmd = "create table audit_school (" & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
        ' Audit header shared with audit_dues: primarykey is the only not-null column and gets its
        ' value from the identity clause, while these four describe the change being logged; the
        ' char(6) widths limit change-type codes to six characters.
        cmd = cmd & " changetype            char(6)                  null,"
        cmd = cmd & " changerowtype         char(6)                  null,"
        cmd = cmd & " changedate            " & str_date & "         null,"
        cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
		
        ' From here the columns mirror the school record's fields; every one is nullable, so an
        ' insert only has to supply the columns it knows.
        cmd = cmd & " schlkey     " & str_numeric & "(13,0)          null,"
        cmd = cmd & " schlid      char(10)              null,"
        cmd = cmd & " schldoc     char(1)               null    ,"
        cmd = cmd & " schldate    " & str_date & "              null,"
        cmd = cmd & " schluid     " & str_varchar & "(30)       null,"
        cmd = cmd & " schlugrp    char(1)               null,"
        cmd = cmd & " schlinstit  char(6)               null,"
        cmd = cmd & " schlschool  char(6)               null,"
        cmd = cmd & " schlcon1    char(6)               null,"
        cmd = cmd & " schlcon2    char(6)               null,"
        cmd = cmd & " schlcon3    char(6)               null,"
        cmd = cmd & " schlcon4    char(6)               null,"
        cmd = cmd & " schldegree  char(6)               null,"
        cmd = cmd & " schldegyr   char(4)               null    ,"
        cmd = cmd & " schldegmn   char(2)               null    ,"
        cmd = cmd & " schldegdy   char(2)               null    ,"
        cmd = cmd & " schlprefyr  char(4)               null    ,"
        cmd = cmd & " schlprefmn  char(2)               null    ,"
        cmd = cmd & " schlprefdy  char(2)               null    ,"
        cmd = cmd & " schlsource  char(6)               null,"
        cmd = cmd & " schlcampus  char(6)               null,"
        cmd = cmd & " schlattstr  char(4)               null    ,"
        cmd = cmd & " schlattend  char(4)               null    ,"
        ' numeric(10,0) holds whole numbers of up to ten digits, e.g. 9999999999 fits but
        ' 10000000000 overflows the column.
        cmd = cmd & " schlpoint   " & str_numeric & "(10,0)                   null    ,"
        cmd = cmd & " schldept    char(6)               null,"
        cmd = cmd & " schllattr   char(1)               null,"
        cmd = cmd & " schlfnum    char(2)               null,"
        cmd = cmd & " schlcrdate  " & str_date & "      null,"
        ' A 4000-character varchar for free text; whether that length is accepted depends on the
        ' type name held in str_varchar.
        cmd = cmd & " schlcomm    " & str_varchar & "(4000)          null    ,"
        cmd = cmd & " schlinstnm  " & str_varchar & "(65)            null    ,"
        cmd = cmd & " schldate1    " & str_date & "                  null,"
        cmd = cmd & " schldate2    " & str_date & "                  null,"
        cmd = cmd & " schlmny1     " & str_money & "                 null,"
        cmd = cmd & " schlmny2     " & str_money & "                 null,"
        cmd = cmd & " schlnum1     " & str_numeric & "(10,0)         null,"
        cmd = cmd & " schlnum2     " & str_numeric & "(10,0)         null,"
        cmd = cmd & " schlyesno    char(1)               null,"
        cmd = cmd & " schllook1    char(6)               null,"
        cmd = cmd & " schllook2    char(6)               null,"
        cmd = cmd & " schllook3    char(6)               null,"
        cmd = cmd & " schltext     " & str_varchar & "(255)          null,"
        cmd = cmd & " schlpend     char(1)             null,"
        cmd = cmd & " schlpubfl    char(1)             null,"
        cmd = cmd & " schlupkey     " & str_numeric & "(13,0)        null,"
        ' From here fragments have no leading space; that still parses because each earlier
        ' fragment ends with a comma, which separates the column definitions by itself.
        cmd = cmd & "schldate3    " & str_date & "   null,"
        cmd = cmd & "schldate4    " & str_date & "   null,"
        cmd = cmd & "schldate5    " & str_date & "   null,"
        cmd = cmd & "schldate6    " & str_date & "   null,"
        cmd = cmd & "schldate7    " & str_date & "   null,"
        cmd = cmd & "schldate8    " & str_date & "   null,"
        cmd = cmd & "schldate9    " & str_date & "   null,"
        cmd = cmd & "schldte10    " & str_date & "   null,"
        cmd = cmd & "schldte11    " & str_date & "   null,"
        cmd = cmd & "schldte12    " & str_date & "   null,"
        cmd = cmd & "schlmny3     " & str_money & "   null,"
        cmd = cmd & "schlmny4     " & str_money & "   null,"
        cmd = cmd & "schlmny5     " & str_money & "   null,"
        cmd = cmd & "schlmny6     " & str_money & "   null,"
        cmd = cmd & "schlmny7     " & str_money & "   null,"
        cmd = cmd & "schlmny8     " & str_money & "   null,"
        cmd = cmd & "schlmny9     " & str_money & "   null,"
        cmd = cmd & "schlmny10    " & str_money & "   null,"
        cmd = cmd & "schlmny11    " & str_money & "   null,"
        cmd = cmd & "schlmny12    " & str_money & "   null,"
        cmd = cmd & "schlnum3     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "schlnum4     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "schlnum5     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "schlnum6     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "schlnum7     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "schlnum8     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "schlnum9     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "schlnum10    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "schlnum11    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "schlnum12    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "schlchk1     char(1)                   null,"
        cmd = cmd & "schlchk2     char(1)                   null,"
        cmd = cmd & "schlchk3     char(1)                   null,"
        cmd = cmd & "schlchk4     char(1)                   null,"
        cmd = cmd & "schlchk5     char(1)                   null,"
        cmd = cmd & "schlchk6     char(1)                   null,"
        cmd = cmd & "schlchk7     char(1)                   null,"
        cmd = cmd & "schlchk8     char(1)                   null,"
        cmd = cmd & "schlchk9     char(1)                   null,"
        cmd = cmd & "schlchk10    char(1)                   null,"
        cmd = cmd & "schltxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "schltxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "schltxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "schltxt4     " & str_varchar & "(255)   null,"
        ' This fragment ends without a comma and the next begins with one, so exactly one comma
        ' still sits between definitions; when adding columns keep one separator between each pair
        ' and none before the closing parenthesis.
        cmd = cmd & "schltxt5     " & str_varchar & "(255)   null"
        cmd = cmd & ",schllook4    char(6)                   null,"
        cmd = cmd & "schllook5    char(6)                    null,"
        cmd = cmd & "schllook6    char(6)                    null,"
        ' A tab separates the column name from its type, which SQL treats as ordinary whitespace;
        ' the closing parenthesis here ends the column list.
        cmd = cmd & "schladesrc" & vbTab & "char(30)    null  )"
        ' Appended after the closing parenthesis, so whatever str_tablespdata holds becomes a
        ' clause of the CREATE TABLE statement itself rather than a column definition.
        cmd = cmd & str_tablespdata

        'create the table
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' A failure such as the table already existing comes back as SQL_ERROR; DescribeError
        ' reports it using both handles, and retcode keeps the SQL_ERROR value after this routine
        ' returns.
        If retcode = ODBC32.SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            ' Return codes other than SQL_ERROR, including success with info, reach this branch;
            ' option 0 is SQL_CLOSE, which closes any cursor on ghstmt so the handle can carry the
            ' next statement.
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
        End If

    End Sub
	''' <summary>
	''' Creates audit_dues in one SQLExecDirect call; the column list depends on a form option, so
	''' the resulting table shape varies with the user's choice on Form1 when this runs.
	''' </summary>
	Public Sub audit_dues_create()

        '---------------------------------------------------------------------------------------------------
        'this routine creates the audit file of dues information
        '---------------------------------------------------------------------------------------------------

        'set the sql statement
        cmd = "create table audit_dues (" & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
        ' Same five-column audit header as audit_school, with the identity primarykey as the only
        ' not-null column.
        cmd = cmd & " changetype            char(6)                  null,"
        cmd = cmd & " changerowtype         char(6)                  null,"
        cmd = cmd & " changedate            " & str_date & "         null,"
        cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
		
        ' From here the columns mirror the dues record's fields; all are nullable, so an audit
        ' insert may leave any of them empty.
        cmd = cmd & " dueskey      " & str_numeric & "(13,0) null,"
        cmd = cmd & " duesid       char(10)              null    ,"
        cmd = cmd & " duesdoc      char(1)               null    ,"
        cmd = cmd & " duesdate     " & str_date & "      null    ,"
        cmd = cmd & " duesuserid   " & str_varchar & "(30) null,"
        cmd = cmd & " duesugroup   char(1)               null    ,"
        cmd = cmd & " duesprocdt   " & str_date & "      null    ,"
        cmd = cmd & " dueseffdat   " & str_date & "      null    ,"
        ' Whole-number column of up to ten digits; the 13-digit key columns below allow values up
        ' to 9999999999999.
        cmd = cmd & " duestrnum   " & str_numeric & "(10,0)  null,"
        cmd = cmd & " duesbatch    char(10)              null,"
        cmd = cmd & " duestender   char(6)               null,"
        cmd = cmd & " duescamp     char(6)               null,"
        cmd = cmd & " duescampyr   char(4)               null    ,"
        cmd = cmd & " duessolic    char(6)               null,"
        cmd = cmd & " duesacctno   char(30)              null    ,"
        cmd = cmd & " duesacctid   char(10)              null    ,"
        cmd = cmd & " duesacctnt   char(1)               null    ,"
        cmd = cmd & " duesacctgl   char(6)               null,"
        cmd = cmd & " duesacctcf   char(1)               null    ,"
        cmd = cmd & " duesacctdv   char(6)               null,"
        cmd = cmd & " duesamount   " & str_money & "     null,"
        cmd = cmd & " duesamtplg   " & str_money & "     null,"
        cmd = cmd & " duesasset    " & str_money & "     null,"
        cmd = cmd & " duescurr     char(6)               null,"
        cmd = cmd & " duesanon     char(1)                   null,"
        cmd = cmd & " duespotflg   char(1)                   null,"
        cmd = cmd & " dueshnrmkr   char(1)               null    ,"
        cmd = cmd & " dueshnrkey   " & str_numeric & "(13,0)         null,"
        cmd = cmd & " duesjntid    char(10)              null    ,"
        cmd = cmd & " duesjntkey   " & str_numeric & "(13,0)         null,"
        cmd = cmd & " duesjntamt   " & str_money & "                 null,"
        ' numeric(4,3) keeps three decimal places and one integer digit, so the largest value is
        ' 9.999; a ratio of 10 or more would overflow.
        cmd = cmd & " duesjntrat   " & str_numeric & "(4,3)          null,"
        cmd = cmd & " duesmtchid   char(10)              null    ,"
        cmd = cmd & " duesmtchky   " & str_numeric & "(13,0)         null,"
        cmd = cmd & " duesdeduct   " & str_money & "                 null,"
        cmd = cmd & " duesnonded   " & str_money & "                 null,"
        cmd = cmd & " duesmrcvd    char(1)               null    ,"
        cmd = cmd & " duesplgkey   " & str_numeric & "(13,0)         null,"
        cmd = cmd & " duesjnlkey   " & str_numeric & "(13,0)         null,"
        cmd = cmd & " duesstatus   char(1)               null    ,"
        cmd = cmd & " dueschckno   char(12)              null    ,"
        cmd = cmd & " duessecure   char(1)               null    ,"
        cmd = cmd & " dueslgrflg   char(1)                   null,"
        cmd = cmd & " duesldgrdt   " & str_date & "              null    ,"
        cmd = cmd & " duesnhonr    char(1)               null    ,"
        cmd = cmd & " duessource   char(6)               null,"
        cmd = cmd & " duescrdkey   " & str_numeric & "(13,0)         null,"
        cmd = cmd & " duesspmflg   char(1)                   null,"
        cmd = cmd & " duestype     char(6)               null,"
        cmd = cmd & " duesrest     char(6)               null,"
        cmd = cmd & " duesaba      char(10)              null    ,"
        cmd = cmd & " duesdepost   char(10)              null    ,"
        cmd = cmd & " duescrdate   " & str_date & "              null    ,"
        cmd = cmd & " duescruser   " & str_varchar & "(30)           null    ,"
        cmd = cmd & " duesconst    char(6)               null,"
        cmd = cmd & " duesclass1   char(6)               null,"
        cmd = cmd & " duesclass2   char(6)               null,"
        cmd = cmd & " duespoint   " & str_numeric & "(10,0)                   null    ,"
        cmd = cmd & " duesrevoke   char(1)                   null,"
        cmd = cmd & " duesnetpv    " & str_money & "                 null,"
        cmd = cmd & " duesfrnamt   " & str_money & "                 null,"
        cmd = cmd & " duesbnkact   " & str_varchar & "(240)          null    ,"
        cmd = cmd & " duesbnkaty   char(6)               null,"
        cmd = cmd & " duesccflag   char(1)               null    ,"
        cmd = cmd & " duesquidfl   char(1)               null    ,"
        cmd = cmd & " duessecflg   char(1)               null    ,"
        cmd = cmd & " duesgikflg   char(1)               null    ,"
        cmd = cmd & " duesrecflg   char(1)               null    ,"
        cmd = cmd & " duesackflg   char(1)               null    ,"
        cmd = cmd & " duessolflg   char(1)               null    ,"
        cmd = cmd & " duesacctgp   char(6)               null,"
        ' numeric(10,5) allows five integer digits and five decimals, e.g. 12345.67891 fits but
        ' 123456.1 does not.
        cmd = cmd & " duesexrate   " & str_numeric & "(10,5)         null,"
        cmd = cmd & " duessumkey   " & str_numeric & "(13,0)         null,"
        cmd = cmd & " duesfnum     char(2)               null    ,"
        cmd = cmd & " duescomm     " & str_varchar & "(4000)          null    ,"
        cmd = cmd & " duessec1     " & str_varchar & "(26)           null,"
        cmd = cmd & " duessec2     " & str_varchar & "(26)           null,"
        ' The space between char and (2) is ordinary whitespace in the DDL text and does not
        ' change the declared length.
        cmd = cmd & " dueslnkfil   char (2)              NULL ,"
        cmd = cmd & " dueslnkkey   " & str_numeric & "(13, 0)        NULL ,"
        cmd = cmd & " duesplgtyp   char (6)              NULL ,"
        ' Three-digit count, so 999 is the largest value; numeric(2,0) further down caps its
        ' column at 99.
        cmd = cmd & " duespaycnt   " & str_numeric & "(3, 0)         NULL ,"
        cmd = cmd & " duespstrty   char (4)              NULL ,"
        cmd = cmd & " duespstrtm   char (2)              NULL,"
        cmd = cmd & " duesgiveid   char (10)             NULL,"
        cmd = cmd & " duessolid    char (10)             NULL,"
        cmd = cmd & " dueshonrid   char (10)             NULL,"
        cmd = cmd & " duescredid   char(10)              null,"
        cmd = cmd & " duescorres   char(6)               null,"
        ' Reads the fourth radio button of Option1 on the default Form1 instance while building
        ' the DDL, so the form must already exist; its state alone decides the type of the five
        ' columns in each branch.
        If Form1.DefInstance.Option1(3).Checked = True Then
            ' When the option is checked these five totals take the money type named by str_money.
            cmd = cmd & " duesalloc    " & str_money & "         null  ,"
            cmd = cmd & " duesmctotl   " & str_money & "         null  ,"
            cmd = cmd & " duesmdtotl   " & str_money & "         null  ,"
            cmd = cmd & " duesmptotl   " & str_money & "         null  ,"
            cmd = cmd & " duestotal    " & str_money & "         null  ,"
        Else
            ' Otherwise the same five columns become numeric(19,2): up to 17 integer digits and
            ' two decimals, e.g. 12345678901234567.89 is the largest positive value.
            cmd = cmd & " duesalloc    " & str_numeric & "(19,2)         null  ,"
            cmd = cmd & " duesmctotl   " & str_numeric & "(19,2)         null  ,"
            cmd = cmd & " duesmdtotl   " & str_numeric & "(19,2)         null  ,"
            cmd = cmd & " duesmptotl   " & str_numeric & "(19,2)         null  ,"
            cmd = cmd & " duestotal    " & str_numeric & "(19,2)         null  ,"
        End If
        ' From here the column list is the same whichever branch ran above, so the two shapes
        ' differ only in those five types.
        cmd = cmd & " duestpledg   " & str_money & "                 null    ,"
        cmd = cmd & " duestasset   " & str_money & "       null  ,"
        cmd = cmd & " duestdeduc   " & str_money & "       null  ,"
        cmd = cmd & " duestnonde   " & str_money & "       null  ,"
        cmd = cmd & " duestnetpv   " & str_money & "       null  ,"
        cmd = cmd & " duesopenfl   char(1)     null, "
        cmd = cmd & " duesallkey   " & str_numeric & "(13, 0)        NULL,"
        cmd = cmd & " duesallflg   char(1)     null,"
        cmd = cmd & " dues8020     char(1)     null,"
        cmd = cmd & " duesacctnm   " & str_varchar & "(80) null,"
        cmd = cmd & " duessolnam   " & str_varchar & "(65) null,"
        cmd = cmd & " duesbclose   char(1)     null,"
        cmd = cmd & " duesdiscod   char(6)     null,"
        cmd = cmd & " duesdiscnt   " & str_money & "       null,"
        cmd = cmd & " duesdate1    " & str_date & "    null,"
        cmd = cmd & " duesdate2    " & str_date & "    null,"
        cmd = cmd & " duesmny1     " & str_money & "       null,"
        cmd = cmd & " duesmny2     " & str_money & "       null,"
        ' The space between the type string and (10,0) is ordinary whitespace in the SQL text and
        ' does not change the precision.
        cmd = cmd & " duesnum1     " & str_numeric & " (10,0) null,"
        cmd = cmd & " duesnum2     " & str_numeric & " (10,0) null,"
        cmd = cmd & " duesyesno    char(1)       null,"
        cmd = cmd & " dueslook1    char(6)       null,"
        cmd = cmd & " dueslook2    char(6)       null,"
        cmd = cmd & " dueslook3    char(6)       null,"
        ' The trailing spaces after the comma are whitespace inside the SQL text and are harmless
        ' to the statement.
        cmd = cmd & " duestext     " & str_varchar & " (255) null,   "
        cmd = cmd & " duesacdprt   char(6)       null,"
        cmd = cmd & " duesjcrkey   " & str_numeric & "(13,0) null,"
        cmd = cmd & " duesorigpl   " & str_money & "     null,"
        cmd = cmd & " duescontfl char(1)                    null,"
        cmd = cmd & " duespstrtd         char(2)                  null,"
        cmd = cmd & " duescrdtyp         char(6)                  null,"

        ' Two-digit counter, holding 0 to 99; the following fragments drop the leading space
        ' because the previous comma already separates them.
        cmd = cmd & " duesccfail         " & str_numeric & "(2,0) null,"
        cmd = cmd & "duesdate3    " & str_date & "   null,"
        cmd = cmd & "duesdate4    " & str_date & "   null,"
        cmd = cmd & "duesdate5    " & str_date & "   null,"
        cmd = cmd & "duesdate6    " & str_date & "   null,"
        cmd = cmd & "duesdate7    " & str_date & "   null,"
        cmd = cmd & "duesdate8    " & str_date & "   null,"
        cmd = cmd & "duesdate9    " & str_date & "   null,"
        cmd = cmd & "duesdte10    " & str_date & "   null,"
        cmd = cmd & "duesdte11    " & str_date & "   null,"
        cmd = cmd & "duesdte12    " & str_date & "   null,"
        cmd = cmd & "duesmny3     " & str_money & "   null,"
        cmd = cmd & "duesmny4     " & str_money & "   null,"
        cmd = cmd & "duesmny5     " & str_money & "   null,"
        cmd = cmd & "duesmny6     " & str_money & "   null,"
        cmd = cmd & "duesmny7     " & str_money & "   null,"
        cmd = cmd & "duesmny8     " & str_money & "   null,"
        cmd = cmd & "duesmny9     " & str_money & "   null,"
        cmd = cmd & "duesmny10    " & str_money & "   null,"
        cmd = cmd & "duesmny11    " & str_money & "   null,"
        cmd = cmd & "duesmny12    " & str_money & "   null,"
        cmd = cmd & "duesnum3     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "duesnum4     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "duesnum5     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "duesnum6     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "duesnum7     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "duesnum8     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "duesnum9     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "duesnum10    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "duesnum11    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "duesnum12    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "dueschk1     char(1)                   null,"
        cmd = cmd & "dueschk2     char(1)                   null,"
        cmd = cmd & "dueschk3     char(1)                   null,"
        cmd = cmd & "dueschk4     char(1)                   null,"
        cmd = cmd & "dueschk5     char(1)                   null,"
        cmd = cmd & "dueschk6     char(1)                   null,"
        cmd = cmd & "dueschk7     char(1)                   null,"
        cmd = cmd & "dueschk8     char(1)                   null,"
        cmd = cmd & "dueschk9     char(1)                   null,"
        cmd = cmd & "dueschk10    char(1)                   null,"
        cmd = cmd & "duestxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "duestxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "duestxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "duestxt4     " & str_varchar & "(255)   null,"
        ' Last fragment of this run has no trailing comma; the next begins with one, so every
        ' definition still has exactly one separator.
        cmd = cmd & "duestxt5     " & str_varchar & "(255)   null"
        cmd = cmd & ",dueslook4    char(6)                   null,"
        cmd = cmd & "dueslook5    char(6)                    null,"
        cmd = cmd & "dueslook6    char(6)                    null,"
        ' The tab splits the name from its type as whitespace; unlike audit_school the list
        ' continues past this column, so the closing parenthesis comes later.
        cmd = cmd & "duesadesrc" & vbTab & "  char(30)           null"
        ' Each of these fragments starts with its own comma, so the column before them must not
        ' end in one.
        cmd = cmd & ",duesttlpay " & str_money & "    null"
        cmd = cmd & ",duescntpay  " & str_numeric & " (5,0)           null"
        cmd = cmd & ",duesttlcrd " & str_money & "    null"
        cmd = cmd & ",duescntcrd  " & str_numeric & " (5,0)           null"
        cmd = cmd & ",duesttlwrt " & str_money & "    null"
        ' numeric(5,0) counts hold up to 99999.
        cmd = cmd & ",duescntwrt  " & str_numeric & " (5,0)           null  "
        ' The closing parenthesis ends the column list here, after which str_tablespdata is
        ' appended as part of the same statement.
        cmd = cmd & ",duesisrcpt  char(1)                     null )"
        ' Appends the clause held in str_tablespdata after the column list; it must stay after the
        ' closing parenthesis.
        cmd = cmd & str_tablespdata

        'create the table
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' SQL_ERROR, for example when audit_dues already exists, is reported through DescribeError
        ' with the connection and statement handles.
        If retcode = ODBC32.SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        End If
        ' Runs whether or not the create failed, closing ghstmt with option 0 (SQL_CLOSE); retcode
        ' then holds this call's result, not the SQLExecDirect result.
        retcode = ODBC32.SQLFreeStmt(ghstmt, 0)


    End Sub
End Module
