' Creates two database tables, phone and dues, by building each CREATE TABLE statement as text in
' the shared cmd variable and running it through ODBC on the shared statement handle ghstmt.
' Column types that differ between databases come from module-level strings such as str_numeric,
' str_date, str_varchar, str_money and str_identity, and str_tablespdata is appended after the
' closing parenthesis, so all of these must be set before either routine runs. Each routine runs
' its statement once. On SQL_ERROR it passes the connection and statement handles to
' DescribeError; otherwise it closes the statement with SQLFreeStmt so the handle can take the
' next command. dues_create also reads a check state from the main form to choose the type of five
' total columns.
Option Strict Off
Option Explicit On
Partial Module Profiles
	
    ''' <summary>
    ''' Returns True, which is -1 as a Short under Option Strict Off, only when the statement runs
    ''' without SQL_ERROR. On the error path the function result is never assigned and keeps its
    ''' default of 0, so callers can test the result for nonzero.
    ''' </summary>
    Function phone_create(ByRef ctype_Renamed As Short) As Short
        ' Assigning instead of appending discards whatever statement the shared cmd held from an
        ' earlier call. Every later line appends to it, so the order of these lines is the column
        ' order of the table.
        cmd = "create table phone("
        ' str_identity sits between the numeric(13,0) type and not null, so whatever clause it
        ' holds applies only to this key column. numeric(13,0) holds whole numbers up to
        ' 9,999,999,999,999.
        cmd = cmd & " phnkey          " & str_numeric & "(13,0)         " & str_identity & " not null,"
        cmd = cmd & " phnid           char(10)              not null,"
        cmd = cmd & " phndoc          char(1)               null,"
        ' Dates use str_date rather than a literal type name, so the date type follows the dialect
        ' strings set elsewhere in the module.
        cmd = cmd & " phndate         " & str_date & "      null,"
        cmd = cmd & " phnuserid       " & str_varchar & "(30) null,"
        cmd = cmd & " phnugroup       char(1)               null,"
        ' The padding blanks inside these fragments only align the source text; SQL treats any run
        ' of whitespace as one separator.
        cmd = cmd & " phnnumber       char(70)              null    ,"
        cmd = cmd & " phntype         char(6)               null,"
        ' The statement declares no DEFAULT clauses, so inserts must supply a value for every not
        ' null column such as this one and phnsource.
        cmd = cmd & " phnrest         char(6)           not null,"
        cmd = cmd & " phntzone        char(3)               null    ,"
        cmd = cmd & " phnsource       char(6)           not null,"
        ' numeric(10,0) holds whole numbers up to 9,999,999,999.
        cmd = cmd & " phnpoint        " & str_numeric & "(10,0)   null    ,"
        cmd = cmd & " phnfnum         char(2)               null,"
        cmd = cmd & " phncrdate       " & str_date & "      null,"
        cmd = cmd & " phncomm         " & str_varchar & "(4000)  null,"
        cmd = cmd & " phndate1        " & str_date & "      null,"
        cmd = cmd & " phndate2        " & str_date & "      null,"
        cmd = cmd & " phnmny1         " & str_money & "     null,"
        cmd = cmd & " phnmny2         " & str_money & "     null,"
        ' The space between the type string and "(10,0)" is allowed by SQL, so this produces the
        ' same kind of definition as the unspaced lines.
        cmd = cmd & " phnnum1         " & str_numeric & " (10,0) null,"
        cmd = cmd & " phnnum2         " & str_numeric & " (10,0) null,"
        cmd = cmd & " phnyesno        char(1)           not null,"
        cmd = cmd & " phnlook1        char(6)               null,"
        cmd = cmd & " phnlook2        char(6)               null,"
        cmd = cmd & " phnlook3        char(6)               null,"
        cmd = cmd & " phntext         " & str_varchar & " (255) null,"
        cmd = cmd & " phnpend         char(1)            not null,"
        cmd = cmd & " phnpubfl        char(1)            not null,"
        cmd = cmd & " phnupkey        " & str_numeric & " (13,0) null,"
        ' phnaddrkey and phnlnkphn use the same numeric(13,0) precision as phnkey and are not
        ' null, so inserts must always fill them.
        cmd = cmd & " phnaddrkey      " & str_numeric & " (13,0) not null,"
        cmd = cmd & " phnlnkphn       " & str_numeric & " (13,0) not null,"
        cmd = cmd & " phndncflg       char(1)            not null,"
        ' Twenty one-character nullable columns, phnmc1 through phnmc20, follow with identical
        ' definitions.
        cmd = cmd & " phnmc1                          char(1)               null,"
        cmd = cmd & " phnmc2                          char(1)               null,"
        cmd = cmd & " phnmc3                          char(1)               null,"
        cmd = cmd & " phnmc4                          char(1)               null,"
        cmd = cmd & " phnmc5                          char(1)               null,"
        cmd = cmd & " phnmc6                          char(1)               null,"
        cmd = cmd & " phnmc7                          char(1)               null,"
        cmd = cmd & " phnmc8                          char(1)               null,"
        cmd = cmd & " phnmc9                          char(1)               null,"
        cmd = cmd & " phnmc10                         char(1)               null,"
        cmd = cmd & " phnmc11                         char(1)               null,"
        cmd = cmd & " phnmc12                         char(1)               null,"
        cmd = cmd & " phnmc13                         char(1)               null,"
        cmd = cmd & " phnmc14                         char(1)               null,"
        cmd = cmd & " phnmc15                         char(1)               null,"
        cmd = cmd & " phnmc16                         char(1)               null,"
        cmd = cmd & " phnmc17                         char(1)               null,"
        cmd = cmd & " phnmc18                         char(1)               null,"
        cmd = cmd & " phnmc19                         char(1)               null,"
        cmd = cmd & " phnmc20                         char(1)               null,"
        ' From here the fragments have no leading space. That still parses because each earlier
        ' fragment ends with a comma, which separates the tokens by itself.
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
        ' The numbered money columns continue from phnmny1 and phnmny2 declared above, running 3
        ' through 12, all nullable.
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
        ' The numbered numeric(10,0) columns continue from phnnum1 and phnnum2, running 3 through
        ' 12.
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
        ' The ten phnchk columns are char(1) and not null, so every insert must provide each of
        ' them.
        cmd = cmd & "phnchk1     char(1)     not null,"
        cmd = cmd & "phnchk2     char(1)     not null,"
        cmd = cmd & "phnchk3     char(1)     not null,"
        cmd = cmd & "phnchk4     char(1)     not null,"
        cmd = cmd & "phnchk5     char(1)     not null,"
        cmd = cmd & "phnchk6     char(1)     not null,"
        cmd = cmd & "phnchk7     char(1)     not null,"
        cmd = cmd & "phnchk8     char(1)     not null,"
        cmd = cmd & "phnchk9     char(1)     not null,"
        cmd = cmd & "phnchk10    char(1)     not null,"
        cmd = cmd & "phntxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "phntxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "phntxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "phntxt4     " & str_varchar & "(255)   null,"
        cmd = cmd & "phntxt5     " & str_varchar & "(255)   null,"
        ' The last column has no trailing comma because the next fragment closes the column list.
        ' vbTab separates the name from the type, and SQL treats it like a space.
        cmd = cmd & "phnadesrc" & vbTab & "char(30)    null"
        cmd = cmd & ") "
        ' str_tablespdata goes after the closing parenthesis, so it may only hold clauses that are
        ' valid after a column list in the target database.
        cmd = cmd & str_tablespdata
        ' The length argument is the character count of cmd, which tells the driver exactly how
        ' much of the text to run.
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' Only SQL_ERROR counts as failure. Any other return code, including ODBC's
        ' success-with-info, takes the success branch.
        If retcode = SQL_ERROR Then
            ' DescribeError gets both the connection and the statement handle so it can report the
            ' diagnostics of this statement. The function result stays 0 on this path.
            DescribeError(gHdbc, ghstmt)
        Else
            ' Option 0 is SQL_CLOSE in ODBC. It closes the statement and discards any pending
            ' results so ghstmt can run the next create statement.
            retcode = SQLFreeStmt(ghstmt, 0)
            ' Assigning True to a Short result stores -1.
            phone_create = True
        End If
    End Function
    ''' <summary>
    ''' Builds and runs the CREATE TABLE for dues in the same way phone_create does. As a Sub it
    ''' returns nothing, so the only sign of failure is the DescribeError call.
    ''' </summary>
    Public Sub dues_create()
        cmd = "create table dues("
        ' This key column is built the same way as phnkey: str_identity goes between the 13-digit
        ' numeric type and not null.
        cmd = cmd & " dueskey                         " & str_numeric & "(13,0)         " & str_identity & " not null,"
        cmd = cmd & " duesid                          char(10)              not null    ,"
        cmd = cmd & " duesdoc                         char(1)               null    ,"
        cmd = cmd & " duesdate                        " & str_date & "               null    ,"
        cmd = cmd & " duesuserid                      char(30)              null    ,"
        cmd = cmd & " duesugroup                      char(1)               null    ,"
        cmd = cmd & " duesprocdt                      " & str_date & "               null    ,"
        cmd = cmd & " dueseffdat                      " & str_date & "               null    ,"
        ' duestrnum is a not null whole number up to 9,999,999,999, so inserts must always supply
        ' it.
        cmd = cmd & " duestrnum                       " & str_numeric & "(10,0)                   not null,"
        cmd = cmd & " duesbatch                       char(10)              not null,"
        cmd = cmd & " duestender                      char(6)               not null,"
        cmd = cmd & " duescamp                        char(6)               not null,"
        cmd = cmd & " duescampyr                      char(4)               null    ,"
        cmd = cmd & " duessolic                       char(6)               not null,"
        cmd = cmd & " duesacctno                      char(30)              null    ,"
        cmd = cmd & " duesacctid                      char(10)              null    ,"
        cmd = cmd & " duesacctnt                      char(1)               null    ,"
        cmd = cmd & " duesacctgl                      char(6)               not null,"
        cmd = cmd & " duesacctcf                      char(1)               null    ,"
        cmd = cmd & " duesacctdv                      char(6)               not null,"
        ' Amount columns declared with str_money and not null must always be given a value on
        ' insert, because no defaults are declared.
        cmd = cmd & " duesamount                      " & str_money & "                 not null,"
        cmd = cmd & " duesamtplg                      " & str_money & "                 not null,"
        cmd = cmd & " duesasset                       " & str_money & "                 not null,"
        cmd = cmd & " duescurr                        char(6)               not null,"
        cmd = cmd & " duesanon                        char(1)               null    ,"
        cmd = cmd & " duespotflg                      char(1)               null    ,"
        cmd = cmd & " dueshnrmkr                      char(1)               null    ,"
        cmd = cmd & " dueshnrkey                      " & str_numeric & "(13,0)         not null,"
        cmd = cmd & " duesjntid                       char(10)              null    ,"
        cmd = cmd & " duesjntkey                      " & str_numeric & "(13,0)         not null,"
        cmd = cmd & " duesjntamt                      " & str_money & "                 not null,"
        ' numeric(4,3) keeps three decimals and one integer digit, so values run from -9.999 to
        ' 9.999. For example, 0.5 is stored as 0.500, while 12.5 does not fit.
        cmd = cmd & " duesjntrat                      " & str_numeric & "(4,3)          not null,"
        cmd = cmd & " duesmtchid                      char(10)              null    ,"
        cmd = cmd & " duesmtchky                      " & str_numeric & "(13,0)         not null,"
        cmd = cmd & " duesdeduct                      " & str_money & "                 not null,"
        cmd = cmd & " duesnonded                      " & str_money & "                 not null,"
        cmd = cmd & " duesmrcvd                       char(1)               null    ,"
        cmd = cmd & " duesplgkey                      " & str_numeric & "(13,0)         not null,"
        cmd = cmd & " duesjnlkey                      " & str_numeric & "(13,0)         not null,"
        cmd = cmd & " duesstatus                      char(1)               null    ,"
        cmd = cmd & " dueschckno                      char(12)              null    ,"
        cmd = cmd & " duessecure                      char(1)               null    ,"
        cmd = cmd & " dueslgrflg                      char(1)               not null    ,"
        cmd = cmd & " duesldgrdt                      " & str_date & "               null    ,"
        cmd = cmd & " duesnhonr                       char(1)               null    ,"
        cmd = cmd & " duessource                      char(6)               not null,"
        cmd = cmd & " duescrdkey                      " & str_numeric & "(13,0)         not null,"
        cmd = cmd & " duesspmflg                      char(1)               null    ,"
        cmd = cmd & " duestype                        char(6)               not null,"
        cmd = cmd & " duesrest                        char(6)               not null,"
        cmd = cmd & " duesaba                         char(10)              null    ,"
        cmd = cmd & " duesdepost                      char(10)              null    ,"
        cmd = cmd & " duescrdate                      " & str_date & "               null    ,"
        cmd = cmd & " duescruser                      " & str_varchar & "(30)           null    ,"
        cmd = cmd & " duesconst                       char(6)               not null,"
        cmd = cmd & " duesclass1                      char(6)               not null,"
        cmd = cmd & " duesclass2                      char(6)               not null,"
        cmd = cmd & " duespoint                       " & str_numeric & "(10,0)                   null    ,"
        cmd = cmd & " duesrevoke                      char(1)               null    ,"
        cmd = cmd & " duesnetpv                       " & str_money & "                 not null,"
        cmd = cmd & " duesfrnamt                      " & str_money & "                 not null,"
        ' duesbnkact is a varchar of up to 240 characters and may be null.
        cmd = cmd & " duesbnkact                      " & str_varchar & "(240)              null    ,"
        cmd = cmd & " duesbnkaty                      char(6)               not null,"
        cmd = cmd & " duesccflag                      char(1)               null    ,"
        cmd = cmd & " duesquidfl                      char(1)               null    ,"
        cmd = cmd & " duessecflg                      char(1)               null    ,"
        cmd = cmd & " duesgikflg                      char(1)               null    ,"
        cmd = cmd & " duesrecflg                      char(1)               null    ,"
        cmd = cmd & " duesackflg                      char(1)               null    ,"
        cmd = cmd & " duessolflg                      char(1)               null    ,"
        cmd = cmd & " duesacctgp                      char(6)               not null,"
        ' numeric(10,5) keeps five integer and five decimal digits. For example, 1.25 is stored as
        ' 1.25000, and the largest value is 99999.99999.
        cmd = cmd & " duesexrate                      " & str_numeric & "(10,5) null,"
        cmd = cmd & " duessumkey                      " & str_numeric & "(13,0) not null,"
        cmd = cmd & " duesfnum                        char(2)                   null    ,"
        cmd = cmd & " duescomm                        " & str_varchar & "(4000) null    ,"
        cmd = cmd & " duessec1                        " & str_varchar & "(26)   not null,"
        cmd = cmd & " duessec2                        " & str_varchar & "(26)   not null,"
        ' Writing "char (2)" with a space and NULL in upper case is accepted by SQL and produces
        ' the same kind of definition as the other lines.
        cmd = cmd & " dueslnkfil                      char (2)              NULL ,"
        ' The space inside "(13, 0)" is also accepted, so this column has the same precision as
        ' the other 13-digit keys.
        cmd = cmd & " dueslnkkey                      " & str_numeric & "(13, 0)        NULL ,"
        cmd = cmd & " duesplgtyp                      char (6)              NULL ,"
        ' numeric(3,0) holds whole numbers up to 999.
        cmd = cmd & " duespaycnt                      " & str_numeric & "(3, 0)         NULL ,"
        cmd = cmd & " duespstrty                      char (4)              NULL ,"
        cmd = cmd & " duespstrtm                      char (2)              NULL,"
        cmd = cmd & " duesgiveid                      char (10)             NULL,"
        cmd = cmd & " duessolid                       char (10)             NULL,"
        cmd = cmd & " dueshonrid                      char (10)             NULL,"
        cmd = cmd & " duescredid                      char(10)              null, "
        cmd = cmd & " duescorres                      char(6)               null,"
        ' The fourth entry (index 3) of the Option1 control array on the main form's default
        ' instance decides the type of the five total columns. When it is checked they use
        ' str_money; otherwise they use numeric(19,2). The state is read at the moment the
        ' statement is built, so the choice must be made on the form before this runs.
        If (Form1.DefInstance.Option1(3).Checked = True) Then
            cmd = cmd & " duesalloc                       " & str_money & "   not null  ,"
            cmd = cmd & " duesmctotl                      " & str_money & "   not null  ,"
            cmd = cmd & " duesmdtotl                      " & str_money & "   not null  ,"
            cmd = cmd & " duesmptotl                      " & str_money & "   not null  ,"
            cmd = cmd & " duestotal                       " & str_money & "   not null  ,"
        Else
            ' numeric(19,2) keeps two decimals and up to seventeen integer digits; for example,
            ' 1234.56 is stored exactly.
            cmd = cmd & " duesalloc                       " & str_numeric & "(19,2)   not null  ,"
            cmd = cmd & " duesmctotl                      " & str_numeric & "(19,2)   not null  ,"
            cmd = cmd & " duesmdtotl                      " & str_numeric & "(19,2)   not null  ,"
            cmd = cmd & " duesmptotl                      " & str_numeric & "(19,2)   not null  ,"
            cmd = cmd & " duestotal                       " & str_numeric & "(19,2)   not null  ,"
        End If
        ' These remaining totals always use str_money, whatever the form option says.
        cmd = cmd & " duestpledg                      " & str_money & "     not null ,"
        cmd = cmd & " duestasset                      " & str_money & "     not null ,"
        cmd = cmd & " duestdeduc                      " & str_money & "     not null ,"
        cmd = cmd & " duestnonde                      " & str_money & "     not null ,"
        cmd = cmd & " duestnetpv                      " & str_money & "     not null, "
        '******************* start of new fields for version 2.0
        cmd = cmd & " duesopenfl                      char(1)               not null, "
        ' duesallkey allows null, while the flags around it are not null and must be supplied on
        ' insert.
        cmd = cmd & " duesallkey                      " & str_numeric & "(13, 0)        NULL,"
        cmd = cmd & " duesallflg                      char(1)               not null, "
        cmd = cmd & " dues8020                        char(1)               not null, "
        cmd = cmd & " duesacctnm                      " & str_varchar & "(80)  null,"

        'changed from 25 to 65
        cmd = cmd & " duessolnam                      " & str_varchar & "(65)  null,"
        cmd = cmd & " duesbclose                      char(1)               not null,"
        cmd = cmd & " duesdiscod                      char(6)               null,    "
        cmd = cmd & " duesdiscnt                      " & str_money & "     not null,"
        ' The extra leading blanks in these names are just whitespace before the column name and
        ' do not change it.
        cmd = cmd & " duesdate1                        " & str_date & "      null,"
        cmd = cmd & " duesdate2                        " & str_date & "      null,"
        cmd = cmd & " duesmny1                         " & str_money & "     null,"
        cmd = cmd & " duesmny2                         " & str_money & "     null,"
        cmd = cmd & " duesnum1                         " & str_numeric & " (10,0) null,"
        cmd = cmd & " duesnum2                         " & str_numeric & " (10,0) null,"
        cmd = cmd & " duesyesno                        char(1)           not null,"
        cmd = cmd & " dueslook1                        char(6)               null,"
        cmd = cmd & " dueslook2                        char(6)               null,"
        cmd = cmd & " dueslook3                        char(6)               null,"
        cmd = cmd & " duestext                         " & str_varchar & " (255) null,   "
        cmd = cmd & " duesacdprt                       char(6)           not null,"
        ' This type is spelled out as numeric(13,0) instead of going through str_numeric, so
        ' changing str_numeric for another database does not change this column.
        cmd = cmd & " duesjcrkey                       numeric(13,0)     not null,"
        cmd = cmd & " duesorigpl                        " & str_money & "     null,"
        cmd = cmd & " duescontfl                        char(1)           not null,"

        'fields in profile for credit card processing.
        cmd = cmd & " duespstrtd         char(2)                  null,"
        cmd = cmd & " duescrdtyp         char(6)                  null,"
        ' numeric(2,0) holds whole numbers up to 99.
        cmd = cmd & " duesccfail         " & str_numeric & "(2,0) null,"
        ' As in phone_create, these fragments have no leading space and rely on the comma ending
        ' the previous fragment.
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
        ' The ten dueschk columns are char(1) and not null, so every insert must provide each of
        ' them.
        cmd = cmd & "dueschk1     char(1)     not null,"
        cmd = cmd & "dueschk2     char(1)     not null,"
        cmd = cmd & "dueschk3     char(1)     not null,"
        cmd = cmd & "dueschk4     char(1)     not null,"
        cmd = cmd & "dueschk5     char(1)     not null,"
        cmd = cmd & "dueschk6     char(1)     not null,"
        cmd = cmd & "dueschk7     char(1)     not null,"
        cmd = cmd & "dueschk8     char(1)     not null,"
        cmd = cmd & "dueschk9     char(1)     not null,"
        cmd = cmd & "dueschk10    char(1)     not null,"
        cmd = cmd & "duestxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "duestxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "duestxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "duestxt4     " & str_varchar & "(255)   null,"
        ' duestxt5 ends without a comma. From the next line on, each fragment starts with the
        ' comma that separates it from the column before, so the list never ends with a stray
        ' comma before the closing parenthesis.
        cmd = cmd & "duestxt5     " & str_varchar & "(255)   null"
        cmd = cmd & ",dueslook4    char(6)                   null,"
        cmd = cmd & "dueslook5    char(6)                    null,"
        cmd = cmd & "dueslook6    char(6)                    null,"
        ' vbTab separates the name from the type here, and SQL treats it like any other
        ' whitespace.
        cmd = cmd & "duesadesrc" & vbTab & "  char(30)                   null "
        cmd = cmd & ",duesttlpay " & str_money & "   NOT null"
        ' numeric(5,0) holds whole numbers up to 99,999. These count columns are paired with the
        ' money totals around them, and all of them are not null.
        cmd = cmd & ",duescntpay  " & str_numeric & " (5,0)           NOT null"
        cmd = cmd & ",duesttlcrd " & str_money & "   NOT null"
        cmd = cmd & ",duescntcrd  " & str_numeric & " (5,0)           NOT null"
        cmd = cmd & ",duesttlwrt " & str_money & "   NOT null"
        cmd = cmd & ",duescntwrt  " & str_numeric & " (5,0)           NOT null"
        ' duesisrcpt is the last column, so no comma follows it before the closing parenthesis.
        cmd = cmd & ",duesisrcpt  char(1)          not null"
        ' Unlike phone_create's ") ", no space follows the parenthesis, so str_tablespdata is
        ' joined directly to it. SQL still parses this because ")" is a delimiter.
        cmd = cmd & ")"
        cmd = cmd & str_tablespdata
        ' The statement runs on the same shared handle as phone_create, which is why the success
        ' path below must close it before another command uses ghstmt.
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            ' On failure the diagnostics for this statement are reported through DescribeError,
            ' and the statement is not closed on this path.
            DescribeError(gHdbc, ghstmt)
        Else
            ' Option 0 (SQL_CLOSE) closes the statement so ghstmt can take the next command.
            retcode = SQLFreeStmt(ghstmt, 0)
        End If

    End Sub

End Module
