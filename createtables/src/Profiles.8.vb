' Builds and runs the SQL CREATE TABLE statements for three tables: payments, sustainerpayments
' and creditcard. Each function assembles its statement piece by piece in the shared module-level
' string cmd. It splices in the type fragments str_numeric, str_date, str_varchar, str_money and
' str_identity, so one column list serves whatever database those fragments describe, and appends
' str_tablespdata after the closing parenthesis. The finished text goes to the ODBC call
' SQLExecDirect on the shared statement handle ghstmt, and retcode holds the outcome. Because cmd,
' retcode and ghstmt are shared, these functions must run one at a time, and each one overwrites
' what the previous one left in cmd.
Option Strict Off
Option Explicit On

Partial Module Profiles


    ''' <summary>
    ''' Creates the payments table. Only a ctype_Renamed of 0 does anything. The argument is passed
    ''' ByRef but never changed, so the caller's variable keeps its value.
    ''' </summary>
    Public Function payments_create(ByRef ctype_Renamed As Short) As Short
        ' Any value other than 0 skips the whole block, so no SQL is sent and retcode and cmd keep
        ' whatever an earlier call left in them.
        If ctype_Renamed = 0 Then


            ' cmd is shared module state, so it must be cleared first or this statement would be
            ' appended to the previous table's text.
            cmd = ""
            ' Each early piece starts with a space, so the concatenated text stays one valid
            ' statement even though the pieces are written on separate lines.
            cmd = cmd & " create table payments("
            ' The key is numeric(13,0), so it holds whole numbers of up to 13 digits, up to
            ' 9,999,999,999,999, with no decimals. The str_identity fragment sits between the type
            ' and not null.
            cmd = cmd & " paykey                          " & str_numeric & "(13,0)         " & str_identity & " not null,"
            cmd = cmd & " payid                           char(10)              not null    ,"
            cmd = cmd & " paydoc                          char(1)               null    ,"
            cmd = cmd & " paydate                         " & str_date & "               null    ,"
            cmd = cmd & " payuserid                       " & str_varchar & "(30)           null    ,"
            cmd = cmd & " payusergrp                      char(1)               null    ,"
            ' Both amount columns are not null, so any insert into payments must supply a due
            ' amount and a balance amount even when the balance is zero.
            cmd = cmd & " paydueamt                       " & str_money & "                 not null,"
            cmd = cmd & " payduedate                      " & str_date & "               null    ,"
            cmd = cmd & " paybalamt                       " & str_money & "                 not null,"
            cmd = cmd & " paybilling                      char(1)               not null,"
            ' paylinkfil and paylinkkey are both required. The key uses the same numeric(13,0)
            ' shape as paykey, so a 13-digit key from a linked table fits without truncation.
            cmd = cmd & " paylinkfil                      char(2)               not null,"
            cmd = cmd & " paylinkkey                      " & str_numeric & "(13,0)         not null,"
            cmd = cmd & " paysource                       char(6)               not null,"
            ' numeric(10,0) allows up to 10 whole digits, so 9,999,999,999 is the largest value
            ' that fits.
            cmd = cmd & " paypoint                        " & str_numeric & "(10,0)               null    ,"
            cmd = cmd & " paycrdate                       " & str_date & "               null    ,"
            cmd = cmd & " payfnum                         char(2)               null    ,"
            ' The comment column allows up to 4000 characters through str_varchar, far wider than
            ' the 255-character paytext further down.
            cmd = cmd & " paycomm                         " & str_varchar & "(4000)     null,"
            cmd = cmd & " paydate1                        " & str_date & "      null,"
            cmd = cmd & " paydate2                        " & str_date & "      null,"
            cmd = cmd & " paymny1                         " & str_money & "     null,"
            cmd = cmd & " paymny2                         " & str_money & "     null,"
            cmd = cmd & " paynum1                         " & str_numeric & " (10,0) null,"
            cmd = cmd & " paynum2                         " & str_numeric & " (10,0) null,"
            ' payyesno and payjrnlfl are char(1) not null, so inserts must always supply a single
            ' character for each of them.
            cmd = cmd & " payyesno                        char(1)           not null,"
            cmd = cmd & " paylook1                        char(6)               null,"
            cmd = cmd & " paylook2                        char(6)               null,"
            cmd = cmd & " paylook3                        char(6)               null,"
            cmd = cmd & " paytext                         " & str_varchar & " (255) null,"
            cmd = cmd & " payjrnlfl                       Char(1)  NOT NULL, "
            cmd = cmd & " payjrnldt                       " & str_date & "     NULL,"
            'This is the new stuff
            cmd = cmd & "paydate3    " & str_date & "   null,"
            ' From here on the pieces have no leading space. The comma that ends the previous
            ' piece is the only separator, which the SQL parser accepts, so each piece except the
            ' last must keep its trailing comma.
            cmd = cmd & "paydate4    " & str_date & "   null,"
            cmd = cmd & "paydate5    " & str_date & "   null,"
            cmd = cmd & "paydate6    " & str_date & "   null,"
            cmd = cmd & "paydate7    " & str_date & "   null,"
            cmd = cmd & "paydate8    " & str_date & "   null,"
            cmd = cmd & "paydate9    " & str_date & "   null,"
            ' Numbering switches spelling here: columns 10 to 12 are paydte10 to paydte12, not
            ' paydate10, so queries against them must use the dte form.
            cmd = cmd & "paydte10    " & str_date & "   null,"
            cmd = cmd & "paydte11    " & str_date & "   null,"
            cmd = cmd & "paydte12    " & str_date & "   null,"
            cmd = cmd & "paymny3     " & str_money & "   null,"
            cmd = cmd & "paymny4     " & str_money & "   null,"
            cmd = cmd & "paymny5     " & str_money & "   null,"
            cmd = cmd & "paymny6     " & str_money & "   null,"
            cmd = cmd & "paymny7     " & str_money & "   null,"
            cmd = cmd & "paymny8     " & str_money & "   null,"
            cmd = cmd & "paymny9     " & str_money & "   null,"
            cmd = cmd & "paymny10    " & str_money & "   null,"
            cmd = cmd & "paymny11    " & str_money & "   null,"
            cmd = cmd & "paymny12    " & str_money & "   null,"
            cmd = cmd & "paynum3     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "paynum4     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "paynum5     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "paynum6     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "paynum7     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "paynum8     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "paynum9     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "paynum10    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "paynum11    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "paynum12    " & str_numeric & "(10,0)   null,"
            ' Unlike the sustainerpayments flags, the ten paychk columns are not null. Any insert
            ' that leaves one out fails unless the database supplies a value.
            cmd = cmd & "paychk1     char(1)     not null,"
            cmd = cmd & "paychk2     char(1)     not null,"
            cmd = cmd & "paychk3     char(1)     not null,"
            cmd = cmd & "paychk4     char(1)     not null,"
            cmd = cmd & "paychk5     char(1)     not null,"
            cmd = cmd & "paychk6     char(1)     not null,"
            cmd = cmd & "paychk7     char(1)     not null,"
            cmd = cmd & "paychk8     char(1)     not null,"
            cmd = cmd & "paychk9     char(1)     not null,"
            cmd = cmd & "paychk10    char(1)     not null,"
            cmd = cmd & "paytxt1     " & str_varchar & "(255)   null,"
            cmd = cmd & "paytxt2     " & str_varchar & "(255)   null,"
            cmd = cmd & "paytxt3     " & str_varchar & "(255)   null,"
            cmd = cmd & "paytxt4     " & str_varchar & "(255)   null,"
            ' This is the last column, so its piece has no trailing comma. A column added after it
            ' must add a comma here.
            cmd = cmd & "paytxt5     " & str_varchar & "(255)   null"
            ' The trailing spaces after the closing parenthesis keep str_tablespdata from running
            ' into it.
            cmd = cmd & ")  "
            cmd = cmd & str_tablespdata

            ' The statement is executed immediately with no prepare step. Len(cmd) passes the
            ' exact character count of the assembled text.
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            ' On SQL_ERROR, DescribeError reports against both handles. Otherwise SQLFreeStmt with
            ' option 0 (SQL_CLOSE) closes the statement's cursor so ghstmt can be reused by the
            ' next create call.
            If retcode = SQL_ERROR Then Call DescribeError(ghdbc, ghstmt) Else retcode = SQLFreeStmt(ghstmt, 0)

        End If

    End Function
    ''' <summary>
    ''' Creates sustainerpayments. The parameter is Optional with a default of 0, so a call with no
    ''' argument creates the table.
    ''' </summary>
    Public Function sustainerpayments_create(Optional ByRef ctype_Renamed As Short = 0) As Short
        ' As in payments_create, only 0 builds and runs the statement. Other values return without
        ' touching the database.
        If ctype_Renamed = 0 Then


            cmd = ""
            cmd = cmd & " create table sustainerpayments("
            ' The key has the same numeric(13,0) shape and str_identity placement as paykey in
            ' payments.
            cmd = cmd & " suskey       " & str_numeric & "(13,0) " & str_identity & " not null,"
            cmd = cmd & " susid        char(10)                not null    ,"
            cmd = cmd & " susdoc       char(1)                 null    ,"
            cmd = cmd & " susdate      " & str_date & "        null    ,"
            cmd = cmd & " sususerid    " & str_varchar & "(30) null    ,"
            cmd = cmd & " sususergrp   char(1)               null    ,"
            ' The due amount is required, as paydueamt is in payments, but there is no balance
            ' column in this table.
            cmd = cmd & " susdueamt    " & str_money & "     not null,"
            ' The due month and due day are stored as char(2) text rather than a date, so a value
            ' like 07 fits exactly. Under fixed-length char rules a single character such as 7 is
            ' padded with a trailing blank.
            cmd = cmd & " susduemnth   char(2)               null    ,"
            cmd = cmd & " susdueday    char(2)               null    ,"
            ' susactive is char(1) not null, so every row must state a one-character active flag.
            cmd = cmd & " susactive    char(1)               not null,"
            cmd = cmd & " susbilling   char(1)               not null,"
            cmd = cmd & " suslinkfil   char(2)               not null,"
            cmd = cmd & " suslinkkey   " & str_numeric & "(13,0) not null,"
            cmd = cmd & " sussource    char(6)               not null,"
            cmd = cmd & " suscrdate    " & str_date & "          null    ,"
            cmd = cmd & " susfnum      char(2)               null    ,"
            cmd = cmd & " suscomm      " & str_varchar & "(4000) null,"
            cmd = cmd & " susdate1     " & str_date & "      null,"
            cmd = cmd & " susdate2     " & str_date & "      null,"
            cmd = cmd & " susmny1      " & str_money & "     null,"
            cmd = cmd & " susmny2      " & str_money & "     null,"
            cmd = cmd & " susnum1      " & str_numeric & " (10,0) null,"
            cmd = cmd & " susnum2      " & str_numeric & " (10,0) null,"
            cmd = cmd & " susyesno     char(1)               not null,"
            cmd = cmd & " suslook1     char(6)               null,"
            cmd = cmd & " suslook2     char(6)               null,"
            cmd = cmd & " suslook3     char(6)               null,"
            ' The spaces after the comma fall outside any name or type and do not affect the
            ' statement.
            cmd = cmd & " sustext      " & str_varchar & " (255) null,   "
            cmd = cmd & " susjrnlfl    Char(1)           NOT NULL,"
            cmd = cmd & " susjrnldt    " & str_date & "      NULL,"
            'This is the new stuff
            cmd = cmd & "susdate3    " & str_date & "   null,"
            cmd = cmd & "susdate4    " & str_date & "   null,"
            cmd = cmd & "susdate5    " & str_date & "   null,"
            cmd = cmd & "susdate6    " & str_date & "   null,"
            cmd = cmd & "susdate7    " & str_date & "   null,"
            cmd = cmd & "susdate8    " & str_date & "   null,"
            cmd = cmd & "susdate9    " & str_date & "   null,"
            ' The date columns again switch to the dte spelling from 10 to 12: susdte10, susdte11
            ' and susdte12.
            cmd = cmd & "susdte10    " & str_date & "   null,"
            cmd = cmd & "susdte11    " & str_date & "   null,"
            cmd = cmd & "susdte12    " & str_date & "   null,"
            cmd = cmd & "susmny3     " & str_money & "   null,"
            cmd = cmd & "susmny4     " & str_money & "   null,"
            cmd = cmd & "susmny5     " & str_money & "   null,"
            cmd = cmd & "susmny6     " & str_money & "   null,"
            cmd = cmd & "susmny7     " & str_money & "   null,"
            cmd = cmd & "susmny8     " & str_money & "   null,"
            cmd = cmd & "susmny9     " & str_money & "   null,"
            cmd = cmd & "susmny10    " & str_money & "   null,"
            cmd = cmd & "susmny11    " & str_money & "   null,"
            cmd = cmd & "susmny12    " & str_money & "   null,"
            cmd = cmd & "susnum3     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "susnum4     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "susnum5     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "susnum6     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "susnum7     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "susnum8     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "susnum9     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "susnum10    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "susnum11    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "susnum12    " & str_numeric & "(10,0)   null,"
            ' In this table the ten check columns allow null, unlike paychk and credchk, so
            ' inserts may leave them out.
            cmd = cmd & "suschk1     char(1)      null,"
            cmd = cmd & "suschk2     char(1)      null,"
            cmd = cmd & "suschk3     char(1)      null,"
            cmd = cmd & "suschk4     char(1)      null,"
            cmd = cmd & "suschk5     char(1)      null,"
            cmd = cmd & "suschk6     char(1)      null,"
            cmd = cmd & "suschk7     char(1)      null,"
            cmd = cmd & "suschk8     char(1)      null,"
            cmd = cmd & "suschk9     char(1)      null,"
            cmd = cmd & "suschk10    char(1)      null,"
            cmd = cmd & "sustxt1     " & str_varchar & "(255)   null,"
            cmd = cmd & "sustxt2     " & str_varchar & "(255)   null,"
            cmd = cmd & "sustxt3     " & str_varchar & "(255)   null,"
            cmd = cmd & "sustxt4     " & str_varchar & "(255)   null,"
            cmd = cmd & "sustxt5     " & str_varchar & "(255)   null,"
            ' susprocdte is the final column here, so it carries no trailing comma. Its leading
            ' space is only a separator.
            cmd = cmd & " susprocdte " & str_date & "   null"
            cmd = cmd & ")  "
            ' As in payments, str_tablespdata follows the closing parenthesis and the spaces after
            ' it.
            cmd = cmd & str_tablespdata

            ' Same execution path as payments, through the shared ghstmt handle and retcode.
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            ' A failure is reported through DescribeError but does not stop the caller, because
            ' the function continues and returns normally either way.
            If retcode = SQL_ERROR Then Call DescribeError(ghdbc, ghstmt) Else retcode = SQLFreeStmt(ghstmt, 0)

        End If

    End Function
    ''' <summary>
    ''' Creates the creditcard table. As with payments, only a ctype_Renamed of 0 builds and runs
    ''' the statement.
    ''' </summary>
    Public Function creditcard_create(ByRef ctype_Renamed As Short) As Short
        ' Any value other than 0 skips the block, so nothing is built or sent to the database.
        If ctype_Renamed = 0 Then
            ' A direct assignment rather than an append, so whatever an earlier call left in cmd
            ' is discarded without a separate reset.
            cmd = "create table creditcard("
            ' credkey follows the same numeric(13,0) plus str_identity pattern as the other two
            ' tables' keys.
            cmd = cmd & " credkey          " & str_numeric & "(13,0)         " & str_identity & " not null," 'key field for creditcard
            cmd = cmd & " credid           char(10)              not null    ," 'id from contni record
            cmd = cmd & " creddoc          char(1)               null    ,"
            cmd = cmd & " creddate         " & str_date & "               null    ,"
            cmd = cmd & " creduserid       " & str_varchar & "(30)           null    ,"
            cmd = cmd & " credugrp         char(1)               null    ,"
            cmd = cmd & " credcctype       char(6)               not null," 'visa
            ' credccnum is a 240-character varchar, much wider than the 4-character credlast4 and
            ' the 6-character credfirst6 further down.
            cmd = cmd & " credccnum        " & str_varchar & "(240)              null    ," 'cc number
            cmd = cmd & " credexpyr        char(4)               null    ," 'year of expiration
            cmd = cmd & " credexpmn        char(2)               null    ," 'month of expiration
            cmd = cmd & " credapprov       char(15)              null    ," 'numerical # provided by bank
            cmd = cmd & " credflag         char(1)               not null," 'cc or local
            cmd = cmd & " credlnkfil       char(2)               null    ," 'link back to file
            cmd = cmd & " credlnkkey       " & str_numeric & "(13,0)         null    ," 'link back to key
            cmd = cmd & " credsource       char(6)               not null," 'where record comes from
            cmd = cmd & " credpoint        " & str_numeric & "(10,0)                   null    ," 'paper number
            cmd = cmd & " credcrdate       " & str_date & "               null    ," 'date credit card created
            ' Although the trailing comment marks this field as deprecated, it is still not null,
            ' so inserts must keep supplying a two-character value.
            cmd = cmd & " credfnum         char(2)               not null," 'depreciated
            cmd = cmd & " credcomm         " & str_varchar & "(4000) null,"
            cmd = cmd & " creddate1         " & str_date & "      null,"
            cmd = cmd & " creddate2         " & str_date & "      null,"
            cmd = cmd & " credmny1          " & str_money & "     null,"
            cmd = cmd & " credmny2          " & str_money & "     null,"
            cmd = cmd & " crednum1          " & str_numeric & " (10,0) null,"
            cmd = cmd & " crednum2          " & str_numeric & " (10,0) null,"
            ' credyesno and, below, credjrnlfl are required single characters, matching the yesno
            ' and journal flag pattern of the other tables.
            cmd = cmd & " credyesno         char(1)           not null,"
            cmd = cmd & " credlook1         char(6)                    null,"
            cmd = cmd & " credlook2         char(6)                    null,"
            cmd = cmd & " credlook3         char(6)                    null,"
            cmd = cmd & " credtext          " & str_varchar & " (255)  null,"
            cmd = cmd & " credjrnlfl        Char(1)           NOT NULL ,"
            cmd = cmd & " credjrnldt        " & str_date & "           NULL,"
            cmd = cmd & " credverif         char(4)                    null," 'card verification value and perhaps avs not really sure yet
            cmd = cmd & " credccnm          " & str_varchar & "(150)   null," ' the cc name of ut for verification purposes
            cmd = cmd & " credguid          char(32)                   null," ' transaction Identifier from wepay should be unique most of the time
            ' credtender is required, so every row must say which tender it uses.
            cmd = cmd & " credtender        char(6)                not null,    " ' Can be a credit card or ach transaction
            cmd = cmd & " credroute         char(10)                   null," ' the ABA or routing number for a bank
            cmd = cmd & " credbnktyp        char(6)                    null," ' bank acct type
            ' The colon is a statement separator that lets the trailing comment follow the
            ' statement. It has no effect on the SQL text.
            cmd = cmd & " credbanknm        " & str_varchar & "(200)               null," : 'the name of the bank 
            cmd = cmd & " credaddrl1        " & str_varchar & "(100)               null," : 'as far as i can tell in the vt only one address field is needed
            cmd = cmd & " credaddrl2        " & str_varchar & "(100)               null," : 'but a second will be provided if this is wrong feel free to 
            cmd = cmd & " credcity          char(30)                   null," : 'adjust as needed
            cmd = cmd & " credstate         char(6)                    null,"
            cmd = cmd & " credcntry         char(6)                    null,"
            cmd = cmd & " credzip           char(15)                   null,"
            cmd = cmd & " credemail         char(200)                  null,"
            cmd = cmd & " credmethod        char(1)                    null,"
            cmd = cmd & " credprocdt        " & str_date & "           null,"
            cmd = cmd & " credstatus        char(1)                    null,"
            ' credsave, credacctty and credcustty are among the not null columns, so inserts must
            ' fill them in every case.
            cmd = cmd & " credsave          char(1)                not null,"
            cmd = cmd & " credlast4         char(4)                    null,"
            cmd = cmd & " credacctty        char(3)                not null ,"
            cmd = cmd & " credcustty        char(3)                not null ,"
            cmd = cmd & " credssnum         char(240)                    null,"
            cmd = cmd & " creddstate        char(6)                    null," : 'Drivers license state
            cmd = cmd & " creddlnum         char(15)                   null," : 'Drivers license number
            cmd = cmd & " credbdate         " & str_date & "           null," : 'Date of Birth
            cmd = cmd & " credhphone        char(15)                   null," : 'home phone used with DL & Buyer Birthday purchases
            cmd = cmd & " credein           char(11)                   null," : 'EIN number for business
            ' The charged or credited amount is an optional money column, separate from the
            ' generic credmny columns.
            cmd = cmd & " credamount        " & str_money & "          null, " : 'TransAmount Charged or Credited
            ' The check number is char(12) text rather than a number, so leading zeros survive. A
            ' value such as 000123 is stored as written instead of becoming 123.
            cmd = cmd & " credchckno        char(12)                   null," : 'Check Number up to 12 digits
            cmd = cmd & " credexdate        " & str_date & "           null," : 'Expiration Date of card allows for Re-use date
            cmd = cmd & " credref           char(10)                   null," : 'Optional field that can contain word REFERENCE
            cmd = cmd & " credmerid         char(12)                   null," : 'Merchant Terminal number contains the bankacct
            cmd = cmd & " credmerkey        char(12)                   null," : 'SWIPE Device key found on text stream on card
            ' The void flag is one character and can be null, so rows never voided may leave it
            ' empty.
            cmd = cmd & " credvoidfl        char(1)                    null," : 'Voided System Use only Y or N
            cmd = cmd & " credvoiddt        " & str_date & "           null," : 'Voided Date cleared with nextprocessdate
            cmd = cmd & " credvoidrf        char(10)                   null," : 'Contain text VOID transaction was voided
            'This is the new stuff
            cmd = cmd & "creddate3    " & str_date & "   null,"
            cmd = cmd & "creddate4    " & str_date & "   null,"
            cmd = cmd & "creddate5    " & str_date & "   null,"
            cmd = cmd & "creddate6    " & str_date & "   null,"
            cmd = cmd & "creddate7    " & str_date & "   null,"
            cmd = cmd & "creddate8    " & str_date & "   null,"
            cmd = cmd & "creddate9    " & str_date & "   null,"
            ' As in the other tables, the date columns from 10 to 12 are spelled creddte10 to
            ' creddte12.
            cmd = cmd & "creddte10    " & str_date & "   null,"
            cmd = cmd & "creddte11    " & str_date & "   null,"
            cmd = cmd & "creddte12    " & str_date & "   null,"
            cmd = cmd & "credmny3     " & str_money & "   null,"
            cmd = cmd & "credmny4     " & str_money & "   null,"
            cmd = cmd & "credmny5     " & str_money & "   null,"
            cmd = cmd & "credmny6     " & str_money & "   null,"
            cmd = cmd & "credmny7     " & str_money & "   null,"
            cmd = cmd & "credmny8     " & str_money & "   null,"
            cmd = cmd & "credmny9     " & str_money & "   null,"
            cmd = cmd & "credmny10    " & str_money & "   null,"
            cmd = cmd & "credmny11    " & str_money & "   null,"
            cmd = cmd & "credmny12    " & str_money & "   null,"
            cmd = cmd & "crednum3     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "crednum4     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "crednum5     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "crednum6     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "crednum7     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "crednum8     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "crednum9     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "crednum10    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "crednum11    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "crednum12    " & str_numeric & "(10,0)   null,"
            ' The ten credchk flags are not null here, matching payments rather than
            ' sustainerpayments.
            cmd = cmd & "credchk1     char(1)     not null,"
            cmd = cmd & "credchk2     char(1)     not null,"
            cmd = cmd & "credchk3     char(1)     not null,"
            cmd = cmd & "credchk4     char(1)     not null,"
            cmd = cmd & "credchk5     char(1)     not null,"
            cmd = cmd & "credchk6     char(1)     not null,"
            cmd = cmd & "credchk7     char(1)     not null,"
            cmd = cmd & "credchk8     char(1)     not null,"
            cmd = cmd & "credchk9     char(1)     not null,"
            cmd = cmd & "credchk10    char(1)     not null,"
            cmd = cmd & "credtxt1     " & str_varchar & "(255)   null,"
            cmd = cmd & "credtxt2     " & str_varchar & "(255)   null,"
            cmd = cmd & "credtxt3     " & str_varchar & "(255)   null,"
            cmd = cmd & "credtxt4     " & str_varchar & "(255)   null,"
            cmd = cmd & "credtxt5     " & str_varchar & "(255)   null,"

            'This is for the reporting system in production.
            cmd = cmd & "credfirst6" & vbTab & "char(6)  Null," 'Holds first 6 of card numbers
            ' These reporting columns use a tab instead of spaces to separate name from type. The
            ' tab serves as whitespace in the SQL text.
            cmd = cmd & "credspsid" & vbTab & str_varchar & "(50) Null," 'sero payments ID
            cmd = cmd & "credmasked" & vbTab & str_varchar & "(16) Null," 'Holds the masked ccnum
            ' credmkey is the last column and has no trailing comma. A column added after it must
            ' add a comma to this piece.
            cmd = cmd & "credmkey" & vbTab & str_numeric & "(13,0) Null" 'Holds the pending key from 3rd party
            ' No space follows the closing parenthesis here, so any separation before the appended
            ' clause comes from str_tablespdata itself.
            cmd = cmd & " )"
            cmd = cmd & str_tablespdata
            ' DoEvents processes pending window messages before the blocking SQLExecDirect call,
            ' so the user interface can repaint first.
            System.Windows.Forms.Application.DoEvents()

            ' Executes the assembled creditcard definition on the shared ghstmt handle, exactly as
            ' the other two functions do.
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            ' Same outcome handling as the other tables: describe the error on SQL_ERROR, or close
            ' the statement with SQL_CLOSE so the handle can be reused.
            If retcode = SQL_ERROR Then Call DescribeError(ghdbc, ghstmt) Else retcode = SQLFreeStmt(ghstmt, 0)

        End If

    End Function

End Module
