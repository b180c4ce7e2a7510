' Creates the audit_gifts and audit_jobs tables. Each sub builds one CREATE TABLE statement in the
' shared cmd string and sends it through the ODBC call SQLExecDirect on the statement handle
' ghstmt. Column types are not written literally; they come from module-level strings such as
' str_numeric, str_date, str_money, str_varchar and str_identity, and each statement ends with
' str_tablespdata. Each table starts with an identity key and four change columns, followed by
' nullable copies of the source row's fields. Both subs overwrite cmd and retcode and reuse ghstmt
' and ghdbc, so those handles must already be allocated before either sub is called.
Partial Module audit_tables

    'CREATE AUDIT_GIFTS TABLE AND SPECIFY COLUMNS ----------------
    ' 11/24/10  TFS# 3421 Add Gift Acount Currency fields
    ' 5/1/10    TFS# 3690 Increase segment length to 80
    '           These fields failed under SQL 2008 R2 64 bit OS
    ' 6/1/16    TFS5640 Adding Payplan type and Asset info
    '           Enhancing soft credit
    Public Sub audit_gifts_create()

        ' Plain assignment rather than += clears whatever the previous statement left in the
        ' shared cmd buffer; every following line appends to it, so this line must stay first.
        cmd = "create table audit_gifts ("
        ' This is the audit table's own surrogate key. str_identity makes the database number each
        ' audit row, so inserts can leave this column out. It is the only column declared not
        ' null; the gift's own key is held separately in giftkey.
        cmd += " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
        ' changetype, changerowtype, changedate and changeuser describe the audited change, and
        ' all are nullable, so the table itself does not force an insert to fill them in.
        cmd += " changetype            char(6)                  null,"
        cmd += " changerowtype         char(6)                  null,"
        cmd += " changedate            " & str_date & "         null,"
        cmd += " changeuser            " & str_varchar & "(30)  null,"
        ' From here on the columns mirror a gift row field by field. A numeric(13,0) key holds
        ' whole numbers of up to 13 digits, such as 9999999999999, with no fractional part.
        cmd += " giftkey      " & str_numeric & "(13,0)     null,"
        cmd += " giftid       char(10)                      null,"
        cmd += " giftdoc      char(1)                       null,"
        cmd += " giftdate     " & str_date & "              null,"
        cmd += " giftuserid   " & str_varchar & "(30)       null,"
        cmd += " giftugroup   char(1)                       null,"
        cmd += " giftprocdt   " & str_date & "              null,"
        cmd += " gifteffdat   " & str_date & "              null,"
        cmd += " gifttrnum   " & str_numeric & "(10,0)      null,"
        cmd += " giftbatch    char(10)              null,"
        cmd += " gifttender   char(6)               null,"
        cmd += " giftcamp     char(6)               null,"
        cmd += " giftcampyr   char(4)               null    ,"
        cmd += " giftsolic    char(6)               null,"
        cmd += " giftacctno   char(30)              null    ,"
        cmd += " giftacctid   char(10)              null    ,"
        cmd += " giftacctnt   char(1)               null    ,"
        cmd += " giftacctgl   char(6)               null,"
        cmd += " giftacctcf   char(1)               null    ,"
        cmd += " giftacctdv   char(6)               null,"
        ' Money amounts use the str_money type string, while a few amount-like columns further
        ' down use explicit numeric precision instead.
        cmd += " giftamount   " & str_money & "                 null,"
        cmd += " giftamtplg   " & str_money & "                 null,"
        cmd += " giftasset    " & str_money & "                 null,"
        cmd += " giftcurr     char(6)               null,"
        cmd += " giftanon     char(1)                   null,"
        cmd += " giftpotflg   char(1)                   null,"
        cmd += " gifthnrmkr   char(1)               null    ,"
        cmd += " gifthnrkey   " & str_numeric & "(13,0)         null,"
        cmd += " giftjntid    char(10)              null    ,"
        cmd += " giftjntkey   " & str_numeric & "(13,0)         null,"
        cmd += " giftjntamt   " & str_money & "                 null,"
        ' numeric(4,3) keeps three digits after the point and one before it, so the largest value
        ' it can store is 9.999, and a ratio of 0.5 is stored as 0.500.
        cmd += " giftjntrat   " & str_numeric & "(4,3)          null,"
        cmd += " giftmtchid   char(10)              null    ,"
        cmd += " giftmtchky   " & str_numeric & "(13,0)         null,"
        cmd += " giftdeduct   " & str_money & "                 null,"
        cmd += " giftnonded   " & str_money & "                 null,"
        cmd += " giftmrcvd    char(1)               null    ,"
        cmd += " giftplgkey   " & str_numeric & "(13,0)         null,"
        cmd += " giftjnlkey   " & str_numeric & "(13,0)         null,"
        cmd += " giftstatus   char(1)               null    ,"
        cmd += " giftchckno   char(12)              null    ,"
        cmd += " giftsecure   char(1)               null    ,"
        cmd += " giftlgrflg   char(1)                   null,"
        cmd += " giftldgrdt   " & str_date & "              null    ,"
        cmd += " giftnhonr    char(1)               null    ,"
        cmd += " giftsource   char(6)               null,"
        cmd += " giftcrdkey   " & str_numeric & "(13,0)         null,"
        cmd += " giftspmflg   char(1)                   null,"
        cmd += " gifttype     char(6)               null,"
        cmd += " giftrest     char(6)               null,"
        cmd += " giftaba      char(10)              null    ,"
        cmd += " giftdepost   char(10)              null    ,"
        cmd += " giftcrdate   " & str_date & "              null    ,"
        cmd += " giftcruser   " & str_varchar & "(30)           null    ,"
        cmd += " giftconst    char(6)               null,"
        cmd += " giftclass1   char(6)               null,"
        cmd += " giftclass2   char(6)               null,"
        cmd += " giftpoint   " & str_numeric & "(10,0)          null    ,"
        cmd += " giftrevoke   char(1)                           null,"
        cmd += " giftnetpv    " & str_money & "                 null,"
        cmd += " giftfrnamt   " & str_money & "                 null,"
        cmd += " giftbnkact   " & str_varchar & "(240)          null    ,"
        cmd += " giftbnkaty   char(6)                           null,"
        cmd += " giftccflag   char(1)                           null    ,"
        cmd += " giftquidfl   char(1)                           null    ,"
        cmd += " giftsecflg   char(1)                           null    ,"
        cmd += " giftgikflg   char(1)                           null    ,"
        cmd += " giftrecflg   char(1)                           null    ,"
        cmd += " giftackflg   char(1)                           null    ,"
        cmd += " giftsolflg   char(1)                           null    ,"
        cmd += " giftacctgp   char(6)                           null,"
        ' numeric(10,5) allows five integer digits and five fractional digits, so values reach at
        ' most 99999.99999.
        cmd += " giftexrate   " & str_numeric & "(10,5)         null    ,"
        cmd += " giftsumkey   " & str_numeric & "(13,0)         null,"
        cmd += " giftfnum     char(2)                           null    ,"
        ' The declared lengths here bound what later inserts can store, and this code does not
        ' check them itself. A length of 4000 is the widest varchar in this statement.
        cmd += " giftcomm     " & str_varchar & "(4000)         null    ,"
        cmd += " giftsec1     " & str_varchar & "(26)           null,"
        cmd += " giftsec2     " & str_varchar & "(26)           null,"
        cmd += " giftlnkfil   char (2)                          NULL ,"
        cmd += " giftlnkkey   " & str_numeric & "(13, 0)        NULL ,"
        cmd += " giftplgtyp   char (6)                          NULL ,"
        ' numeric(3,0) caps this count at 999.
        cmd += " giftpaycnt   " & str_numeric & "(3, 0)         NULL ,"
        cmd += " giftpstrty   char (4)                          NULL ,"
        cmd += " giftpstrtm   char (2)                          NULL,"
        cmd += " giftgiveid   char (10)                         NULL,"
        cmd += " giftsolid    char (10)                         NULL,"
        cmd += " gifthonrid   char (10)                         NULL,"
        cmd += " giftcredid   char(10)                          null,"
        cmd += " giftcorres   char(6)                           null,"
        ' The Checked state of Option1(3) on the form picks the type for the five total columns:
        ' str_money when it is checked, explicit numeric(19,2) otherwise. Only these five columns
        ' depend on the form, so the rest of the layout is the same either way.
        If Form1.DefInstance.Option1(3).Checked = True Then
            cmd += " giftalloc    " & str_money & "                 null  ,"
            cmd += " giftmctotl   " & str_money & "                 null  ,"
            cmd += " giftmdtotl   " & str_money & "                 null  ,"
            cmd += " giftmptotl   " & str_money & "                 null  ,"
            cmd += " gifttotal    " & str_money & "                 null  ,"
        Else
            ' numeric(19,2) keeps two decimal places and up to 17 digits before the point, so
            ' 1234.5 is stored as 1234.50. Each column in this branch ends with a comma, as in the
            ' other branch, because gifttpledg follows in both cases.
            cmd += " giftalloc     " & str_numeric & "(19,2)         null  ,"
            cmd += " giftmctotl    " & str_numeric & "(19,2)         null  ,"
            cmd += " giftmdtotl    " & str_numeric & "(19,2)         null  ,"
            cmd += " giftmptotl    " & str_numeric & "(19,2)         null  ,"
            cmd += " gifttotal     " & str_numeric & "(19,2)         null  ,"
        End If
        ' These pledge, asset, deduction and net totals always use str_money, whatever the form
        ' option above is set to.
        cmd += " gifttpledg   " & str_money & "          null    ,"
        cmd += " gifttasset   " & str_money & "          null  ,"
        cmd += " gifttdeduc   " & str_money & "          null  ,"
        cmd += " gifttnonde   " & str_money & "          null  ,"
        cmd += " gifttnetpv   " & str_money & "          null  ,"
        cmd += " giftopenfl   char(1)                    null,"
        cmd += " giftallkey   " & str_numeric & "(13, 0) NULL,"
        cmd += " giftallflg   char(1)                    null,"
        cmd += " gift8020     char(1)                    null,"
        cmd += " giftacctnm   " & str_varchar & "(80)    null,"
        cmd += " giftsolnam   " & str_varchar & "(65)    null,"
        cmd += " giftbclose   char(1)                    null,    "
        cmd += " giftdiscod   char(6)                    null,    "
        cmd += " giftdiscnt   " & str_money & "          null,"
        cmd += " giftdate1    " & str_date & "           null,"
        cmd += " giftdate2    " & str_date & "           null,"
        cmd += " giftmny1     " & str_money & "          null,"
        cmd += " giftmny2     " & str_money & "          null,"
        ' The space between the type string and its precision is ordinary SQL whitespace, so
        ' str_numeric followed by (10,0) still forms one type.
        cmd += " giftnum1     " & str_numeric & " (10,0) null,"
        cmd += " giftnum2     " & str_numeric & " (10,0) null,"
        cmd += " giftyesno     char(1)                 null,"
        cmd += " giftlook1     char(6)                 null,"
        cmd += " giftlook2     char(6)                 null,"
        cmd += " giftlook3     char(6)                 null,"
        cmd += " gifttext    " & str_varchar & " (255) null,"
        cmd += " giftacdprt    char(6)                 null,"
        cmd += " giftjcrkey  " & str_numeric & "(13,0) null,"
        cmd += " giftorigpl  " & str_money & "         null,"
        cmd += " giftcontfl         char(1)            null,"
        cmd += " giftpstrtd         char(2)            null,"
        cmd += " giftcrdtyp         char(6)            NULL,"
        ' numeric(2,0) holds whole values from -99 through 99.
        cmd += " giftccfail  " & str_numeric & "(2,0)  null,"
        ' The numbered date, money, number, check and text groups below repeat one pattern. When
        ' adding a member, keep the comma placement the same as its neighbours so that exactly one
        ' comma separates each pair of columns.
        cmd += "giftdate3    " & str_date & "   null,"
        cmd += "giftdate4    " & str_date & "   null,"
        cmd += "giftdate5    " & str_date & "   null,"
        cmd += "giftdate6    " & str_date & "   null,"
        cmd += "giftdate7    " & str_date & "   null,"
        cmd += "giftdate8    " & str_date & "   null,"
        cmd += "giftdate9    " & str_date & "   null,"
        cmd += "giftdte10    " & str_date & "   null,"
        cmd += "giftdte11    " & str_date & "   null,"
        cmd += "giftdte12    " & str_date & "   null,"
        cmd += "giftmny3     " & str_money & "   null,"
        cmd += "giftmny4     " & str_money & "   null,"
        cmd += "giftmny5     " & str_money & "   null,"
        cmd += "giftmny6     " & str_money & "   null,"
        cmd += "giftmny7     " & str_money & "   null,"
        cmd += "giftmny8     " & str_money & "   null,"
        cmd += "giftmny9     " & str_money & "   null,"
        cmd += "giftmny10    " & str_money & "   null,"
        cmd += "giftmny11    " & str_money & "   null,"
        cmd += "giftmny12    " & str_money & "   null,"
        cmd += "giftnum3     " & str_numeric & "(10,0)   null,"
        cmd += "giftnum4     " & str_numeric & "(10,0)   null,"
        cmd += "giftnum5     " & str_numeric & "(10,0)   null,"
        cmd += "giftnum6     " & str_numeric & "(10,0)   null,"
        cmd += "giftnum7     " & str_numeric & "(10,0)   null,"
        cmd += "giftnum8     " & str_numeric & "(10,0)   null,"
        cmd += "giftnum9     " & str_numeric & "(10,0)   null,"
        cmd += "giftnum10    " & str_numeric & "(10,0)   null,"
        cmd += "giftnum11    " & str_numeric & "(10,0)   null,"
        cmd += "giftnum12    " & str_numeric & "(10,0)   null,"
        cmd += "giftchk1     char(1)                     null,"
        cmd += "giftchk2     char(1)                     null,"
        cmd += "giftchk3     char(1)                     null,"
        cmd += "giftchk4     char(1)                     null,"
        cmd += "giftchk5     char(1)                     null,"
        cmd += "giftchk6     char(1)                     null,"
        cmd += "giftchk7     char(1)                     null,"
        cmd += "giftchk8     char(1)                     null,"
        cmd += "giftchk9     char(1)                     null,"
        cmd += "giftchk10    char(1)                     null,"
        cmd += "gifttxt1     " & str_varchar & "(255)   null,"
        cmd += "gifttxt2     " & str_varchar & "(255)   null,"
        cmd += "gifttxt3     " & str_varchar & "(255)   null,"
        cmd += "gifttxt4     " & str_varchar & "(255)   null,"
        ' This column ends without a comma. The lines that follow carry the separator at their
        ' start instead, so moving or deleting one of them must still leave exactly one comma
        ' between columns.
        cmd += "gifttxt5     " & str_varchar & "(255)   null"
        cmd += ",giftlook4    char(6)                   null,"
        cmd += "giftlook5    char(6)                    null,"
        cmd += "giftlook6    char(6)                    null,"
        ' vbTab inserts a tab character, which SQL treats as ordinary whitespace between the
        ' column name and its type.
        cmd += "giftadesrc" & vbTab & "  char(30)                   null"
        ' These paired total and count columns each lead with a comma; numeric(5,0) counts hold at
        ' most 99999.
        cmd += ",giftttlpay " & str_money & "           null"
        cmd += ",giftcntpay  " & str_numeric & " (5,0)  null"
        cmd += ",giftttlcrd " & str_money & "           null"
        cmd += ",giftcntcrd  " & str_numeric & " (5,0)  null"
        cmd += ",giftttlwrt " & str_money & "           null"
        cmd += ",giftcntwrt  " & str_numeric & " (5,0)  null "
        ' The closing parenthesis ends the column list, so any new column must be placed before
        ' this line.
        cmd += ",giftisrcpt  char(1)                     null )"
        ' str_tablespdata is appended after the closing parenthesis, so it must hold table-level
        ' clause text, not a column definition.
        cmd += str_tablespdata

        ' Sends the finished statement through ODBC on the shared handle ghstmt, passing the
        ' string's length as the text length.
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))

        ' A return code of -1 is ODBC's SQL_ERROR. Any other result, including success with info,
        ' takes the Else branch.
        If retcode = -1 Then
            ' DescribeError receives both the connection handle and the statement handle, so it
            ' has what it needs to read the diagnostics for the failed statement.
            DescribeError(ghdbc, ghstmt)
        Else
            ' SQLFreeStmt with option 0, SQL_CLOSE, closes the statement so ghstmt can be reused
            ' by the next call. In this sub that happens only when the execute did not return -1,
            ' while audit_jobs_create frees the statement regardless of the result.
            retcode = SQLFreeStmt(ghstmt, 0)
        End If

    End Sub

    'CREATE AUDIT_JOBS TABLE AND SPECIFY COLUMNS -----------------
    Public Sub audit_jobs_create()

        ' The table name is kept in a local constant and spliced into the CREATE statement.
        Const TABLE_NAME As String = "audit_jobs"

        ' Resets the shared cmd buffer, as audit_gifts_create does, before any column text is
        ' appended.
        cmd = "create table " & TABLE_NAME & " ("
        ' These are the same five bookkeeping columns as in audit_gifts, with the same types and
        ' order. Changing the leading columns of one table without the other would make the two
        ' audit layouts differ.
        cmd += " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
        cmd += " changetype            char(6)                  null,"
        cmd += " changerowtype         char(6)                  null,"
        cmd += " changedate            " & str_date & "         null,"
        cmd += " changeuser            " & str_varchar & "(30)  null,"
        ' The remaining columns mirror a jobs row. Unlike audit_gifts, none of them depend on a
        ' form option.
        cmd += " jobskey      " & str_numeric & "(13,0)         null,"
        cmd += " jobsid       char(10)                          null,"
        cmd += " jobsdoc      char(1)                           null,"
        cmd += " jobsdate     " & str_date & "                  null,"
        cmd += " jobsuserid   " & str_varchar & "(30)           null,"
        cmd += " jobsugroup   char(1)               null    ,"
        cmd += " jobsoccup    char(6)               null,"
        cmd += " jobsindust   char(6)               null,"
        cmd += " jobsstrtdt   " & str_date & "              null    ,"
        cmd += " jobsstopdt   " & str_date & "              null    ,"
        cmd += " jobscpnyid   char(10)              null,"
        cmd += " jobsconame   " & str_varchar & "(75)       null    ,"
        cmd += " jobstitle    char(50)              null,"
        cmd += " jobsstatus   char(6)               null,"
        cmd += " jobsdescr1   char(6)               null,"
        cmd += " jobsdescr2   char(6)               null,"
        cmd += " jobsdescr3   char(6)               null,"
        cmd += " jobsaddrky   " & str_numeric & "(13,0)         null,"
        cmd += " jobsrelky1   " & str_numeric & "(13,0)         null,"
        cmd += " jobsrelky2   " & str_numeric & "(13,0)         null,"
        cmd += " jobsmflag    char(1)                   null,"
        cmd += " jobssalcls   char(6)               null,"
        cmd += " jobssource   char(6)               null,"
        ' The varchar columns store only the characters given, while the char(n) columns are
        ' padded to their fixed width.
        cmd += " jobscodiv    " & str_varchar & "(60)              null    ,"
        cmd += " jobspoint    " & str_numeric & "(10,0)            null    ,"
        cmd += " jobsfnum     char(2)               null,"
        cmd += " jobscrdate   " & str_date & "              null,"
        cmd += " jobscomm     " & str_varchar & "(4000)          null,"
        cmd += " jobslattr    char(1)               null,"
        cmd += " jobsdate1    " & str_date & "              null,"
        cmd += " jobsdate2    " & str_date & "               null,"
        cmd += " jobsmny1     " & str_money & "                 null,"
        cmd += " jobsmny2     " & str_money & "                 null,"
        cmd += " jobsnum1     " & str_numeric & "(10,0)         null,"
        cmd += " jobsnum2     " & str_numeric & "(10,0)         null,"
        cmd += " jobsyesno     char(1)                          null,"
        cmd += " jobslook1     char(6)               null,"
        cmd += " jobslook2     char(6)               null,"
        cmd += " jobslook3     char(6)               null,"
        cmd += " jobstext      " & str_varchar & " (255)         null,   "
        cmd += " jobspend         char(1)             null,"
        cmd += " jobspubfl     char(1)                null,"
        ' This column ends with a comma, and the next group starts with no leading space. That is
        ' still valid SQL, because the comma alone separates the tokens.
        cmd += " jobsupkey     " & str_numeric & "(13,0)         null,"

        ' The numbered user-field groups repeat the same date, money, number, check and text
        ' pattern used in audit_gifts, with the same types and sizes.
        cmd += "jobsdate3    " & str_date & "   null,"
        cmd += "jobsdate4    " & str_date & "   null,"
        cmd += "jobsdate5    " & str_date & "   null,"
        cmd += "jobsdate6    " & str_date & "   null,"
        cmd += "jobsdate7    " & str_date & "   null,"
        cmd += "jobsdate8    " & str_date & "   null,"
        cmd += "jobsdate9    " & str_date & "   null,"
        cmd += "jobsdte10    " & str_date & "   null,"
        cmd += "jobsdte11    " & str_date & "   null,"
        cmd += "jobsdte12    " & str_date & "   null,"
        cmd += "jobsmny3     " & str_money & "   null,"
        cmd += "jobsmny4     " & str_money & "   null,"
        cmd += "jobsmny5     " & str_money & "   null,"
        cmd += "jobsmny6     " & str_money & "   null,"
        cmd += "jobsmny7     " & str_money & "   null,"
        cmd += "jobsmny8     " & str_money & "   null,"
        cmd += "jobsmny9     " & str_money & "   null,"
        cmd += "jobsmny10    " & str_money & "   null,"
        cmd += "jobsmny11    " & str_money & "   null,"
        cmd += "jobsmny12    " & str_money & "   null,"
        cmd += "jobsnum3     " & str_numeric & "(10,0)   null,"
        cmd += "jobsnum4     " & str_numeric & "(10,0)   null,"
        cmd += "jobsnum5     " & str_numeric & "(10,0)   null,"
        cmd += "jobsnum6     " & str_numeric & "(10,0)   null,"
        cmd += "jobsnum7     " & str_numeric & "(10,0)   null,"
        cmd += "jobsnum8     " & str_numeric & "(10,0)   null,"
        cmd += "jobsnum9     " & str_numeric & "(10,0)   null,"
        cmd += "jobsnum10    " & str_numeric & "(10,0)   null,"
        cmd += "jobsnum11    " & str_numeric & "(10,0)   null,"
        cmd += "jobsnum12    " & str_numeric & "(10,0)   null,"
        cmd += "jobschk1     char(1)                   null,"
        cmd += "jobschk2     char(1)                   null,"
        cmd += "jobschk3     char(1)                   null,"
        cmd += "jobschk4     char(1)                   null,"
        cmd += "jobschk5     char(1)                   null,"
        cmd += "jobschk6     char(1)                   null,"
        cmd += "jobschk7     char(1)                   null,"
        cmd += "jobschk8     char(1)                   null,"
        cmd += "jobschk9     char(1)                   null,"
        cmd += "jobschk10    char(1)                   null,"
        cmd += "jobstxt1     " & str_varchar & "(255)   null,"
        cmd += "jobstxt2     " & str_varchar & "(255)   null,"
        cmd += "jobstxt3     " & str_varchar & "(255)   null,"
        cmd += "jobstxt4     " & str_varchar & "(255)   null,"
        cmd += "jobstxt5     " & str_varchar & "(255)   null,"
        ' The tab before char(30) is whitespace. This column keeps its trailing comma, so the
        ' closing column that follows must not add another one.
        cmd += "jobsadesrc" & vbTab & "char(30)    null, "
        ' This is the last column, and its closing parenthesis ends the list; str_tablespdata is
        ' appended right after it.
        cmd += "jobsprimry  char(1)    null  )"
        cmd += str_tablespdata

        ' Executes the statement on the shared ghstmt handle, as audit_gifts_create does.
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))

        ' On SQL_ERROR (-1) the diagnostics are reported, and control then goes on to the
        ' statement free below.
        If retcode = -1 Then
            DescribeError(ghdbc, ghstmt)
        End If
        ' This runs on every path, including after an error, so ghstmt is closed before the next
        ' statement uses it. retcode is overwritten with the result of the free, so the execute
        ' result is not kept after this line.
        retcode = SQLFreeStmt(ghstmt, 0)

    End Sub

End Module
