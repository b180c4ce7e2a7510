' Creates the audit_gifts table when it is absent, then sets its giftacctno column to char(30).
' Whether the table exists is judged by common.checkforcolumn on the giftkey column. When that
' check fails, one CREATE TABLE statement is built in the shared cmd string from fixed column
' texts and the type strings str_numeric, str_identity, str_date, str_varchar and str_money, then
' run with SQLExecDirect on ghstmt. The checkbox Form1.DefInstance.Option1(3) is read twice: it
' picks money or numeric(19,2) for five total columns, and it picks "alter column" or
' "modify(...)" syntax for the later change. A failed create ends the procedure at getout, while a
' failed alter is only reported through DescribeError.
Option Strict Off
Option Explicit On
Partial Module audit_tables

	''' <summary>
	''' Takes no arguments and returns nothing; its results show only in the database and through
	''' DescribeError. It can be called again and again, since once giftkey exists only the alter
	''' step runs.
	''' </summary>
	Sub audit_gifts_create()

        ' colvalue and tblvalue only carry the arguments for checkforcolumn; both are set again
        ' before the second check, so each call gets the same pair.
        Dim colvalue As String
        Dim tblvalue As String
		colvalue = "giftkey"
		tblvalue = "audit_gifts"
		' A missing giftkey column is taken to mean a missing table; if the table existed without
		' that column, CREATE TABLE would hit an existing name and the error path below would run.
		If Not common.checkforcolumn(colvalue, tblvalue) Then
			' cmd is not declared in this procedure; it is shared string state that is overwritten
			' here from scratch, so no text from an earlier statement carries over.
			cmd = "create table audit_gifts ("
			' primarykey is the only column declared not null and takes str_identity, so the
			' database supplies its values; numeric(13,0) holds whole numbers of up to 13 digits,
			' at most 9999999999999.
			cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
			' The change columns come before the copied gift columns; every column after
			' primarykey is nullable, so an audit row may fill any subset of them.
			cmd = cmd & " changetype            char(6)                  null,"
			cmd = cmd & " changerowtype         char(6)                  null,"
            cmd = cmd & " changedate            " & str_date & "         null,"
            cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"

			cmd = cmd & " giftkey      " & str_numeric & "(13,0)     null,"
			cmd = cmd & " giftid       char(10)                      null,"
			cmd = cmd & " giftdoc      char(1)                       null,"
            cmd = cmd & " giftdate     " & str_date & "              null,"
            cmd = cmd & " giftuserid   " & str_varchar & "(30)       null,"
			cmd = cmd & " giftugroup   char(1)                       null,"
            cmd = cmd & " giftprocdt   " & str_date & "              null,"
            cmd = cmd & " gifteffdat   " & str_date & "              null,"
            cmd = cmd & " gifttrnum   " & str_numeric & "(10,0)      null,"
			cmd = cmd & " giftbatch    char(10)              null,"
			cmd = cmd & " gifttender   char(6)               null,"
			cmd = cmd & " giftcamp     char(6)               null,"
			cmd = cmd & " giftcampyr   char(4)               null    ,"
			cmd = cmd & " giftsolic    char(6)               null,"
			cmd = cmd & " giftacctno   char(30)              null    ,"
			cmd = cmd & " giftacctid   char(10)              null    ,"
			cmd = cmd & " giftacctnt   char(1)               null    ,"
			cmd = cmd & " giftacctgl   char(6)               null,"
			cmd = cmd & " giftacctcf   char(1)               null    ,"
			cmd = cmd & " giftacctdv   char(6)               null,"
            cmd = cmd & " giftamount   " & str_money & "                 null,"
            cmd = cmd & " giftamtplg   " & str_money & "                 null,"
            cmd = cmd & " giftasset    " & str_money & "                 null,"
			cmd = cmd & " giftcurr     char(6)               null,"
			cmd = cmd & " giftanon     char(1)                   null,"
			cmd = cmd & " giftpotflg   char(1)                   null,"
			cmd = cmd & " gifthnrmkr   char(1)               null    ,"
            cmd = cmd & " gifthnrkey   " & str_numeric & "(13,0)         null,"
			cmd = cmd & " giftjntid    char(10)              null    ,"
            cmd = cmd & " giftjntkey   " & str_numeric & "(13,0)         null,"
            cmd = cmd & " giftjntamt   " & str_money & "                 null,"
            ' numeric(4,3) keeps three decimals and one integer digit, so the largest value is
            ' 9.999 and a rate of 0.5 is stored as 0.500.
            cmd = cmd & " giftjntrat   " & str_numeric & "(4,3)          null,"
			cmd = cmd & " giftmtchid   char(10)              null    ,"
            cmd = cmd & " giftmtchky   " & str_numeric & "(13,0)         null,"
            cmd = cmd & " giftdeduct   " & str_money & "                 null,"
            cmd = cmd & " giftnonded   " & str_money & "                 null,"
			cmd = cmd & " giftmrcvd    char(1)               null    ,"
            cmd = cmd & " giftplgkey   " & str_numeric & "(13,0)         null,"
            cmd = cmd & " giftjnlkey   " & str_numeric & "(13,0)         null,"
			cmd = cmd & " giftstatus   char(1)               null    ,"
			cmd = cmd & " giftchckno   char(12)              null    ,"
			cmd = cmd & " giftsecure   char(1)               null    ,"
			cmd = cmd & " giftlgrflg   char(1)                   null,"
            cmd = cmd & " giftldgrdt   " & str_date & "              null    ,"
			cmd = cmd & " giftnhonr    char(1)               null    ,"
			cmd = cmd & " giftsource   char(6)               null,"
            cmd = cmd & " giftcrdkey   " & str_numeric & "(13,0)         null,"
			cmd = cmd & " giftspmflg   char(1)                   null,"
			cmd = cmd & " gifttype     char(6)               null,"
			cmd = cmd & " giftrest     char(6)               null,"
			cmd = cmd & " giftaba      char(10)              null    ,"
			cmd = cmd & " giftdepost   char(10)              null    ,"
			cmd = cmd & " giftcrdate   " & str_date & "              null    ,"
			cmd = cmd & " giftcruser   " & str_varchar & "(30)           null    ,"
			cmd = cmd & " giftconst    char(6)               null,"
			cmd = cmd & " giftclass1   char(6)               null,"
			cmd = cmd & " giftclass2   char(6)               null,"
			cmd = cmd & " giftpoint   " & str_numeric & "(10,0)          null    ,"
			cmd = cmd & " giftrevoke   char(1)                           null,"
            cmd = cmd & " giftnetpv    " & str_money & "                 null,"
            cmd = cmd & " giftfrnamt   " & str_money & "                 null,"
			cmd = cmd & " giftbnkact   " & str_varchar & "(240)          null    ,"
			cmd = cmd & " giftbnkaty   char(6)                           null,"
			cmd = cmd & " giftccflag   char(1)                           null    ,"
			cmd = cmd & " giftquidfl   char(1)                           null    ,"
			cmd = cmd & " giftsecflg   char(1)                           null    ,"
			cmd = cmd & " giftgikflg   char(1)                           null    ,"
			cmd = cmd & " giftrecflg   char(1)                           null    ,"
			cmd = cmd & " giftackflg   char(1)                           null    ,"
			cmd = cmd & " giftsolflg   char(1)                           null    ,"
			cmd = cmd & " giftacctgp   char(6)                           null,"
			' numeric(10,5) splits into five integer and five decimal digits, so the largest value
			' is 99999.99999.
			cmd = cmd & " giftexrate   " & str_numeric & "(10,5)         null    ,"
            cmd = cmd & " giftsumkey   " & str_numeric & "(13,0)         null,"
			cmd = cmd & " giftfnum     char(2)                           null    ,"
            cmd = cmd & " giftcomm     " & str_varchar & "(4000)         null    ,"
            cmd = cmd & " giftsec1     " & str_varchar & "(26)           null,"
            cmd = cmd & " giftsec2     " & str_varchar & "(26)           null,"
			cmd = cmd & " giftlnkfil   char (2)                          NULL ,"
            cmd = cmd & " giftlnkkey   " & str_numeric & "(13, 0)        NULL ,"
			cmd = cmd & " giftplgtyp   char (6)                          NULL ,"
            cmd = cmd & " giftpaycnt   " & str_numeric & "(3, 0)         NULL ,"
            cmd = cmd & " giftpstrty   char (4)                          NULL ,"
            cmd = cmd & " giftpstrtm   char (2)                          NULL,"
			cmd = cmd & " giftgiveid   char (10)                         NULL,"
			cmd = cmd & " giftsolid    char (10)                         NULL,"
			cmd = cmd & " gifthonrid   char (10)                         NULL,"
			cmd = cmd & " giftcredid   char(10)                          null,"
			cmd = cmd & " giftcorres   char(6)                           null,"
            ' When checked, these five totals use str_money; otherwise each becomes numeric(19,2),
            ' which allows 17 integer digits and two decimals, such as 12345.67.
            If Form1.DefInstance.Option1(3).Checked Then
                cmd = cmd & " giftalloc    " & str_money & "                 null  ,"
                cmd = cmd & " giftmctotl   " & str_money & "                 null  ,"
                cmd = cmd & " giftmdtotl   " & str_money & "                 null  ,"
                cmd = cmd & " giftmptotl   " & str_money & "                 null  ,"
                cmd = cmd & " gifttotal    " & str_money & "                 null  ,"
            Else
                cmd = cmd & " giftalloc     " & str_numeric & "(19,2)         null  ,"
                cmd = cmd & " giftmctotl    " & str_numeric & "(19,2)         null  ,"
                cmd = cmd & " giftmdtotl    " & str_numeric & "(19,2)         null  ,"
                cmd = cmd & " giftmptotl    " & str_numeric & "(19,2)         null  ,"
                cmd = cmd & " gifttotal     " & str_numeric & "(19,2)         null  ,"
            End If
            ' Unlike the five totals above, these use str_money whatever the option says.
            cmd = cmd & " gifttpledg   " & str_money & "          null    ,"
            cmd = cmd & " gifttasset   " & str_money & "          null  ,"
            cmd = cmd & " gifttdeduc   " & str_money & "          null  ,"
            cmd = cmd & " gifttnonde   " & str_money & "          null  ,"
            cmd = cmd & " gifttnetpv   " & str_money & "          null  ,"
			cmd = cmd & " giftopenfl   char(1)                    null,"
            cmd = cmd & " giftallkey   " & str_numeric & "(13, 0) NULL,"
			cmd = cmd & " giftallflg   char(1)                    null,"
			cmd = cmd & " gift8020     char(1)                    null,"
            cmd = cmd & " giftacctnm   " & str_varchar & "(80)    null,"
            cmd = cmd & " giftsolnam   " & str_varchar & "(65)    null,"
			cmd = cmd & " giftbclose   char(1)                    null,    "
			cmd = cmd & " giftdiscod   char(6)                    null,    "
            cmd = cmd & " giftdiscnt   " & str_money & "          null,"
            cmd = cmd & " giftdate1    " & str_date & "           null,"
            cmd = cmd & " giftdate2    " & str_date & "           null,"
            cmd = cmd & " giftmny1     " & str_money & "          null,"
            cmd = cmd & " giftmny2     " & str_money & "          null,"
            cmd = cmd & " giftnum1     " & str_numeric & " (10,0) null,"
            cmd = cmd & " giftnum2     " & str_numeric & " (10,0) null,"
			cmd = cmd & " giftyesno     char(1)                 null,"
			cmd = cmd & " giftlook1     char(6)                 null,"
			cmd = cmd & " giftlook2     char(6)                 null,"
			cmd = cmd & " giftlook3     char(6)                 null,"
            cmd = cmd & " gifttext    " & str_varchar & " (255) null,"
			cmd = cmd & " giftacdprt    char(6)                 null,"
            cmd = cmd & " giftjcrkey  " & str_numeric & "(13,0) null,"
            cmd = cmd & " giftorigpl  " & str_money & "         null,"
			cmd = cmd & " giftcontfl         char(1)            null,"
			cmd = cmd & " giftpstrtd         char(2)            null,"
			cmd = cmd & " giftcrdtyp         char(6)            NULL,"
            cmd = cmd & " giftccfail  " & str_numeric & "(2,0)  null,"
            ' These fragments have no leading space; the joined text still parses because the
            ' previous fragment ends in a comma, giving "null,giftdate3".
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
            cmd = cmd & "giftchk1     char(1)                     null,"
            cmd = cmd & "giftchk2     char(1)                     null,"
            cmd = cmd & "giftchk3     char(1)                     null,"
            cmd = cmd & "giftchk4     char(1)                     null,"
            cmd = cmd & "giftchk5     char(1)                     null,"
            cmd = cmd & "giftchk6     char(1)                     null,"
            cmd = cmd & "giftchk7     char(1)                     null,"
            cmd = cmd & "giftchk8     char(1)                     null,"
            cmd = cmd & "giftchk9     char(1)                     null,"
            cmd = cmd & "giftchk10    char(1)                     null,"
            cmd = cmd & "gifttxt1     " & str_varchar & "(255)   null,"
            cmd = cmd & "gifttxt2     " & str_varchar & "(255)   null,"
            cmd = cmd & "gifttxt3     " & str_varchar & "(255)   null,"
            cmd = cmd & "gifttxt4     " & str_varchar & "(255)   null,"
            ' From here the separating comma moves to the start of each fragment; every column
            ' must still be separated by exactly one comma, and the last fragment closes the list
            ' with ")" with no comma before it.
            cmd = cmd & "gifttxt5     " & str_varchar & "(255)   null"
            cmd = cmd & ",giftlook4    char(6)                   null,"
            cmd = cmd & "giftlook5    char(6)                    null,"
            cmd = cmd & "giftlook6    char(6)                    null,"
            ' The gap between name and type here includes a tab, which SQL treats like a space.
            cmd = cmd & "giftadesrc	  char(30)                   null"
            cmd = cmd & ",giftttlpay " & str_money & "           null"
            cmd = cmd & ",giftcntpay  " & str_numeric & " (5,0)  null"
            cmd = cmd & ",giftttlcrd " & str_money & "           null"
            cmd = cmd & ",giftcntcrd  " & str_numeric & " (5,0)  null"
            cmd = cmd & ",giftttlwrt " & str_money & "           null"
            cmd = cmd & ",giftcntwrt  " & str_numeric & " (5,0)  null )"

            ' str_tablespdata is appended after the closing parenthesis, so whatever it holds
            ' becomes a clause following the column list.
            cmd = cmd & str_tablespdata

            ' The statement runs directly, without a prepare step, on the shared handle ghstmt;
            ' Len(cmd) passes its length in characters.
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))

            ' Only SQL_ERROR counts as failure; any other return code, including success with
            ' info, goes on to the free and the alter step.
            If retcode = SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
                ' Jumping to getout ends the procedure without the SQLFreeStmt call below and
                ' without the giftacctno alter.
                GoTo getout
            End If
            ' Option 0 is SQL_CLOSE in ODBC, which closes any open cursor on ghstmt so the same
            ' handle can run the next statement.
            retcode = SQLFreeStmt(ghstmt, 0)
        End If

		' The column is checked again so that the alter runs both for a table just created and for
		' one that already existed; for a fresh table giftacctno is already char(30), so its type
		' stays the same.
		colvalue = "giftkey"
		tblvalue = "audit_gifts"
		If common.checkforcolumn(colvalue, tblvalue) Then
            ' The same option that chose str_money above chooses the "alter column" form here, and
            ' the "modify(...)" form otherwise, so the two branches must be kept in step with the
            ' type choice.
            If Form1.DefInstance.Option1(3).Checked Then
                cmd = "alter table audit_gifts"
                cmd = cmd & " alter column giftacctno char(30)"
            Else
                cmd = "alter table audit_gifts"
                cmd = cmd & " modify(giftacctno char(30))"
            End If
			retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))

			' A failed alter is reported but does not stop the procedure; the statement is freed
			' either way.
			If retcode = SQL_ERROR Then
				Call DescribeError(ghdbc, ghstmt)
			End If
			retcode = SQLFreeStmt(ghstmt, 0)

		End If
' getout is the single exit point; it is reached after the alter block in normal flow, or by the
' jump when the create fails.
getout:
	End Sub

End Module
