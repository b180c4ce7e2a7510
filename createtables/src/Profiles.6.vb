' Builds the full CREATE TABLE statement for the gifts table as one string in the module-level
' variable cmd, then runs it once through the shared ODBC statement handle ghstmt. Column types
' are not written out directly: the text in str_numeric, str_date, str_money, str_varchar and
' str_identity is spliced in where each type name goes, and str_tablespdata is appended after the
' column list. Option 1(3) on Form1 decides whether five total columns use the str_money type or
' numeric(19,2). The handles ghstmt and ghdbc must already be allocated and connected before
' gifts_create is called, because it only uses them. On failure the error is passed to
' DescribeError; on success the statement is closed so the handle can take the next command.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module Profiles
	
	Sub gifts_create()
        ' Plain assignment, not concatenation, so any text left in cmd from an earlier table's
        ' statement is dropped before this one is built.
        cmd = "create table gifts("
        ' The str_identity text sits between the numeric(13,0) type and the not null constraint,
        ' so whatever it holds becomes part of this one column's definition.
        cmd = cmd & " giftkey                         " & str_numeric & "(13,0)         " & str_identity & " not null,"
        cmd = cmd & " giftid                          char(10)              not null,"
        cmd = cmd & " giftdoc                         char(1)               null    ,"
        ' Each str_date column gets its type name from that shared variable, so changing the
        ' variable changes every date column here at once.
        cmd = cmd & " giftdate                        " & str_date & "               null    ,"
        cmd = cmd & " giftuserid                      " & str_varchar & "(30)           null    ,"
        cmd = cmd & " giftugroup                      char(1)               null    ,"
        cmd = cmd & " giftprocdt                      " & str_date & "               null    ,"
        cmd = cmd & " gifteffdat                      " & str_date & "               null    ,"
        ' numeric(10,0) holds whole numbers of up to ten digits, so the largest value this column
        ' accepts is 9999999999.
        cmd = cmd & " gifttrnum                       " & str_numeric & "(10,0)         not null,"
        cmd = cmd & " giftbatch                       char(10)              not null,"
        cmd = cmd & " gifttender                      char(6)               not null,"
        cmd = cmd & " giftcamp                        char(6)               not null,"
        cmd = cmd & " giftcampyr                      char(4)               null    ,"
        cmd = cmd & " giftsolic                       char(6)               not null,"
        cmd = cmd & " giftacctno                      char(30)              null    ,"
        cmd = cmd & " giftacctid                      char(10)              null    ,"
        cmd = cmd & " giftacctnt                      char(1)               null    ,"
        cmd = cmd & " giftacctgl                      char(6)               not null,"
        cmd = cmd & " giftacctcf                      char(1)               null    ,"
        cmd = cmd & " giftacctdv                      char(6)               not null,"
        ' The money columns take their type text from str_money, which carries no precision in
        ' this statement, so the type named there must not need a (p,s) suffix.
        cmd = cmd & " giftamount                      " & str_money & "                 not null,"
        cmd = cmd & " giftamtplg                      " & str_money & "                 not null,"
        cmd = cmd & " giftasset                       " & str_money & "                 not null,"
        cmd = cmd & " giftcurr                        char(6)               not null,"
        cmd = cmd & " giftanon                        char(1)               null    ,"
        cmd = cmd & " giftpotflg                      char(1)               null    ,"
        cmd = cmd & " gifthnrmkr                      char(1)               null    ,"
        cmd = cmd & " gifthnrkey                      " & str_numeric & "(13,0)         not null,"
        cmd = cmd & " giftjntid                       char(10)              null    ,"
        cmd = cmd & " giftjntkey                      " & str_numeric & "(13,0)         not null,"
        cmd = cmd & " giftjntamt                      " & str_money & "                 not null,"
        ' numeric(4,3) keeps three digits after the point and one before it, so the range is
        ' -9.999 to 9.999; a value like 0.5 is stored as 0.500, and 12.5 would not fit.
        cmd = cmd & " giftjntrat                      " & str_numeric & "(4,3)          not null,"
        cmd = cmd & " giftmtchid                      char(10)              null    ,"
        cmd = cmd & " giftmtchky                      " & str_numeric & "(13,0)         not null,"
        cmd = cmd & " giftdeduct                      " & str_money & "                 not null,"
        cmd = cmd & " giftnonded                      " & str_money & "                 not null,"
        cmd = cmd & " giftmrcvd                       char(1)               null    ,"
        cmd = cmd & " giftplgkey                      " & str_numeric & "(13,0)         not null,"
        cmd = cmd & " giftjnlkey                      " & str_numeric & "(13,0)         not null,"
        cmd = cmd & " giftstatus                      char(1)               null    ,"
        cmd = cmd & " giftchckno                      char(12)              null    ,"
        cmd = cmd & " giftsecure                      char(1)               null    ,"
        cmd = cmd & " giftlgrflg                      char(1)               not null    ,"
        cmd = cmd & " giftldgrdt                      " & str_date & "               null    ,"
        cmd = cmd & " giftnhonr                       char(1)               null    ,"
        cmd = cmd & " giftsource                      char(6)               not null,"
        cmd = cmd & " giftcrdkey                      " & str_numeric & "(13,0)         not null,"
        cmd = cmd & " giftspmflg                      char(1)               null    ,"
        cmd = cmd & " gifttype                        char(6)               not null,"
        cmd = cmd & " giftrest                        char(6)               not null,"
        cmd = cmd & " giftaba                         char(10)              null    ,"
        cmd = cmd & " giftdepost                      char(10)              null    ,"
        cmd = cmd & " giftcrdate                      " & str_date & "               null    ,"
        cmd = cmd & " giftcruser                      " & str_varchar & "(30)           null    ,"
        cmd = cmd & " giftconst                       char(6)               not null,"
        cmd = cmd & " giftclass1                      char(6)               not null,"
        cmd = cmd & " giftclass2                      char(6)               not null,"
        ' The extra spacing before null does not matter to SQL; only the words and their order
        ' count.
        cmd = cmd & " giftpoint                       " & str_numeric & "(10,0)                   null    ,"
        cmd = cmd & " giftrevoke                      char(1)               null    ,"
        cmd = cmd & " giftnetpv                       " & str_money & "                 not null,"
        cmd = cmd & " giftfrnamt                      " & str_money & "                 not null,"
        cmd = cmd & " giftbnkact                      " & str_varchar & "(240)              null    ,"
        cmd = cmd & " giftbnkaty                      char(6)               not null,"
        cmd = cmd & " giftccflag                      char(1)               null    ,"
        cmd = cmd & " giftquidfl                      char(1)               null    ,"
        cmd = cmd & " giftsecflg                      char(1)               null    ,"
        cmd = cmd & " giftgikflg                      char(1)               null    ,"
        cmd = cmd & " giftrecflg                      char(1)               null    ,"
        cmd = cmd & " giftackflg                      char(1)               null    ,"
        cmd = cmd & " giftsolflg                      char(1)               null    ,"
        cmd = cmd & " giftacctgp                      char(6)               not null,"
        ' numeric(10,5) splits into five whole digits and five decimals, so 1.23456 fits but
        ' 123456.0 exceeds the precision.
        cmd = cmd & " giftexrate                      " & str_numeric & "(10,5)         null    ,"
        cmd = cmd & " giftsumkey                      " & str_numeric & "(13,0)         not null,"
        cmd = cmd & " giftfnum                        char(2)               null    ,"
        ' str_varchar is followed by an explicit length in every use, here 4000, so the variable
        ' must hold only the type name.
        cmd = cmd & " giftcomm                        " & str_varchar & "(4000)          null    ,"
        cmd = cmd & " giftsec1                        " & str_varchar & "(26)           not null,"
        cmd = cmd & " giftsec2                        " & str_varchar & "(26)           not null,"
        ' A space between a type name and its parentheses, as in "char (2)" or "(13, 0)", is
        ' accepted by SQL and means the same as the unspaced form.
        cmd = cmd & " giftlnkfil                      char (2)              NULL ,"
        cmd = cmd & " giftlnkkey                      " & str_numeric & "(13, 0)        NULL ,"
        cmd = cmd & " giftplgtyp                      char (6)              NULL ,"
        cmd = cmd & " giftpaycnt                      " & str_numeric & "(3, 0)         NULL ,"
        cmd = cmd & " giftpstrty                      char (4)              NULL ,"
        cmd = cmd & " giftpstrtm                      char (2)              NULL,"
        cmd = cmd & " giftgiveid                      char (10)             NULL,"
        cmd = cmd & " giftsolid                       char (10)             NULL,"
        cmd = cmd & " gifthonrid                      char (10)             NULL,"
        cmd = cmd & " giftcredid                      char(10)              null,"
        cmd = cmd & " giftcorres                      char(6)               null, "
        ' When the fourth option button on the form is checked, these five columns use the
        ' str_money type; otherwise they become numeric(19,2). Only these five columns depend on
        ' the choice.
        If Form1.DefInstance.Option1(3).Checked = True Then
            cmd = cmd & " giftalloc                       " & str_money & "   not null  ,"
            cmd = cmd & " giftmctotl                      " & str_money & "   not null  ,"
            cmd = cmd & " giftmdtotl                      " & str_money & "   not null  ,"
            cmd = cmd & " giftmptotl                      " & str_money & "   not null  ,"
            cmd = cmd & " gifttotal                       " & str_money & "   not null  ,"
        Else
            ' numeric(19,2) keeps two decimals and seventeen whole digits, so the largest value is
            ' 99999999999999999.99.
            cmd = cmd & " giftalloc                       " & str_numeric & "(19,2)   not null  ,"
            cmd = cmd & " giftmctotl                      " & str_numeric & "(19,2)   not null  ,"
            cmd = cmd & " giftmdtotl                      " & str_numeric & "(19,2)   not null  ,"
            cmd = cmd & " giftmptotl                      " & str_numeric & "(19,2)   not null  ,"
            cmd = cmd & " gifttotal                       " & str_numeric & "(19,2)   not null  ,"
        End If
        ' From here on the pledge, asset, deduction and net totals use str_money whatever the
        ' option button says.
        cmd = cmd & " gifttpledg                      " & str_money & "     not null  ,"
        cmd = cmd & " gifttasset                      " & str_money & "     not null  ,"
        cmd = cmd & " gifttdeduc                      " & str_money & "     not null,"
        cmd = cmd & " gifttnonde                      " & str_money & "     not null,"
        cmd = cmd & " gifttnetpv                      " & str_money & "     not null,"
        ' The trailing space after the comma is harmless, since SQL ignores extra whitespace
        ' between column definitions.
        cmd = cmd & " giftopenfl                      char(1)               not null, "
        cmd = cmd & " giftallkey                      " & str_numeric & "(13, 0)        NULL,"
        cmd = cmd & " giftallflg                      char(1)               not null,"
        cmd = cmd & " gift8020                        char(1)               not null,"

        cmd = cmd & " giftacctnm                      " & str_varchar & "(80)  null,"
        cmd = cmd & " giftsolnam                      " & str_varchar & "(65)  null,"
        cmd = cmd & " giftbclose                      char(1)               not null,"
        cmd = cmd & " giftdiscod                      char(6)               null,    "
        cmd = cmd & " giftdiscnt                      " & str_money & "     not null,"
        ' The column names are padded with spaces for alignment only; the padding width has no
        ' effect on the statement.
        cmd = cmd & " giftdate1                        " & str_date & "      null,"
        cmd = cmd & " giftdate2                        " & str_date & "      null,"
        cmd = cmd & " giftmny1                         " & str_money & "     null,"
        cmd = cmd & " giftmny2                         " & str_money & "     null,"
        cmd = cmd & " giftnum1                         " & str_numeric & " (10,0) null,"
        cmd = cmd & " giftnum2                         " & str_numeric & " (10,0) null,"
        cmd = cmd & " giftyesno                        char(1)           not null,"
        cmd = cmd & " giftlook1                        char(6)               null,"
        cmd = cmd & " giftlook2                        char(6)               null,"
        cmd = cmd & " giftlook3                        char(6)               null,"
        cmd = cmd & " gifttext                         " & str_varchar & " (255) null,   "
        cmd = cmd & " giftacdprt                       char(6)           not null,"
        ' This type name is written literally as numeric rather than taken from str_numeric, so
        ' changing str_numeric does not change this column.
        cmd = cmd & " giftjcrkey                       numeric(13,0)     not null,"
        cmd = cmd & " giftorigpl                       " & str_money & "     null,"
        cmd = cmd & " giftcontfl                        char(1)           not null,"
        cmd = cmd & " giftpstrtd         char(2)                  null,"
        cmd = cmd & " giftcrdtyp         char(6)                  NULL,"
        ' numeric(2,0) limits the column to whole numbers from -99 to 99.
        cmd = cmd & " giftccfail         " & str_numeric & "(2,0) null,"
        ' From here on, fragments start directly with the column name and have no leading space;
        ' the comma at the end of the previous fragment is enough to separate them.
        cmd = cmd & "giftdate3    " & str_date & "   null,"
        cmd = cmd & "giftdate4    " & str_date & "   null,"
        cmd = cmd & "giftdate5    " & str_date & "   null,"
        cmd = cmd & "giftdate6    " & str_date & "   null,"
        cmd = cmd & "giftdate7    " & str_date & "   null,"
        cmd = cmd & "giftdate8    " & str_date & "   null,"
        cmd = cmd & "giftdate9    " & str_date & "   null,"
        cmd = cmd & "giftdte10    " & str_date & "   null,"
        cmd = cmd & "giftdte11    " & str_date & "   null,"
        cmd = cmd & "giftdte12    " & str_date & "   null,"
        cmd = cmd & "giftmny3     " & str_money & "   null,"
        cmd = cmd & "giftmny4     " & str_money & "   null,"
        cmd = cmd & "giftmny5     " & str_money & "   null,"
        cmd = cmd & "giftmny6     " & str_money & "   null,"
        cmd = cmd & "giftmny7     " & str_money & "   null,"
        cmd = cmd & "giftmny8     " & str_money & "   null,"
        cmd = cmd & "giftmny9     " & str_money & "   null,"
        cmd = cmd & "giftmny10    " & str_money & "   null,"
        cmd = cmd & "giftmny11    " & str_money & "   null,"
        cmd = cmd & "giftmny12    " & str_money & "   null,"
        cmd = cmd & "giftnum3     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "giftnum4     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "giftnum5     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "giftnum6     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "giftnum7     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "giftnum8     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "giftnum9     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "giftnum10    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "giftnum11    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "giftnum12    " & str_numeric & "(10,0)   null,"
        ' None of these char(1) not null columns has a DEFAULT clause, so every insert into gifts
        ' must supply a value for each of them or it will be rejected.
        cmd = cmd & "giftchk1     char(1)     not null,"
        cmd = cmd & "giftchk2     char(1)     not null,"
        cmd = cmd & "giftchk3     char(1)     not null,"
        cmd = cmd & "giftchk4     char(1)     not null,"
        cmd = cmd & "giftchk5     char(1)     not null,"
        cmd = cmd & "giftchk6     char(1)     not null,"
        cmd = cmd & "giftchk7     char(1)     not null,"
        cmd = cmd & "giftchk8     char(1)     not null,"
        cmd = cmd & "giftchk9     char(1)     not null,"
        cmd = cmd & "giftchk10    char(1)     not null,"
        cmd = cmd & "gifttxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "gifttxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "gifttxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "gifttxt4     " & str_varchar & "(255)   null,"
        ' The separator moves here: this fragment ends with no comma and the next one starts with
        ' it. Joined, they read "(255)   null,giftlook4", which is still a valid column list.
        cmd = cmd & "gifttxt5     " & str_varchar & "(255)   null"
        cmd = cmd & ",giftlook4    char(6)                   null,"
        cmd = cmd & "giftlook5    char(6)                    null,"
        cmd = cmd & "giftlook6    char(6)                    null,"
        ' vbTab adds a tab character between the column name and its type; SQL treats the tab as
        ' ordinary whitespace.
        cmd = cmd & "giftadesrc" & vbTab & "  char(30)                   null"
        cmd = cmd & ",giftttlpay " & str_money & "   NOT null"
        ' numeric(5,0) counts go up to 99999. Each count column follows a matching str_money total
        ' column.
        cmd = cmd & ",giftcntpay  " & str_numeric & " (5,0)           NOT null"
        cmd = cmd & ",giftttlcrd " & str_money & "    NOT null"
        cmd = cmd & ",giftcntcrd  " & str_numeric & " (5,0)           NOT null"
        cmd = cmd & ",giftttlwrt " & str_money & "   NOT null"
        cmd = cmd & ",giftcntwrt  " & str_numeric & " (5,0)          NOT null"
        cmd = cmd & ",giftisrcpt  char(1)          not null"
        ' The closing parenthesis ends the column list. It must come before str_tablespdata so
        ' that the appended text falls outside the column definitions.
        cmd = cmd & ")"
        ' Whatever str_tablespdata holds is added after the column list, where it applies to the
        ' table as a whole rather than to any single column.
        cmd = cmd & str_tablespdata
        ' The whole statement goes to the server in one SQLExecDirect call on the shared handle
        ' ghstmt, with Len(cmd) as the explicit text length, so a syntax error in any fragment
        ' fails the entire CREATE TABLE.
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' Only SQL_ERROR is treated as failure; any other return code, including success with
        ' warnings, takes the Else branch.
        If retcode = ODBC32.SQL_ERROR Then
            ' DescribeError receives both the connection handle and the statement handle, so it
            ' has what it needs to read the diagnostics for this call.
            DescribeError(ghdbc, ghstmt)
        Else
            ' Option 0 is SQL_CLOSE, which closes any cursor and drops pending results but leaves
            ' ghstmt allocated, so the same handle can run the next statement.
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
        End If
    End Sub

End Module
