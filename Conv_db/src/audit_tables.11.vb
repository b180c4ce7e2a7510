' Builds and runs CREATE TABLE statements through ODBC for two audit tables, audit_screener and
' audit_rating. Each sub first asks checkforcolumn about the table's key column (scrnkey or
' ratekey) and returns at once on True, so a repeat run leaves the table alone. The statement text
' accumulates in the shared variable cmd. Column types come from the str_numeric, str_date,
' str_varchar, str_money and str_identity strings, and the trailing clause comes from
' str_tablespdata, so the SQL sent follows whatever those hold. After execution, retcode decides
' between DescribeError on failure and SQLFreeStmt otherwise.
Option Strict Off
Option Explicit On
Partial Module audit_tables

''' <summary>
''' Needs ghstmt to be an allocated statement handle on connection ghdbc before it is called, since
''' it takes no arguments and works only on that shared state.
''' </summary>
Sub audit_screener_create()
Dim a, b As String
a = "scrnkey"
b = "audit_screener"
' Only a True result skips creation; False or any other value lets the CREATE below run.
If checkforcolumn(a, b) = True Then Exit Sub
'
'*************************************************************************************************
'                               *** CREATE audit_screener table ***
'**************************************************************************************************
cmd = "create table audit_screener ("
' Audit rows get their own identity key, so the copied scrnkey further down can repeat across many
' audit rows of one screener record. numeric(13,0) holds whole numbers of up to 13 digits, e.g.
' 9999999999999.
cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
' changetype, changerowtype, changedate and changeuser describe the audited change. Nothing in
' this DDL limits the char(6) codes, so their values are whatever the writer of the rows supplies.
cmd = cmd & " changetype            char(6)                  null,"
cmd = cmd & " changerowtype         char(6)                  null,"
cmd = cmd & " changedate            " & str_date & "         null,"
cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
' From here on the columns copy the screener record itself. Each is nullable, so an insert may
' leave any of them out.
cmd = cmd & " scrnkey     " & str_numeric & "(13,0)          null,"
cmd = cmd & " scrnid      char(10)              null,"
cmd = cmd & " scrndoc     char(1)               null    ,"
cmd = cmd & " scrndate    " & str_date & "              null    ,"
cmd = cmd & " scrnuserid  " & str_varchar & "(30)       null,"
cmd = cmd & " scrnugrp    char(1)               null    ,"
cmd = cmd & " scrnscrnid  char(10)              null    ,"
cmd = cmd & " scrnscrnfg  char(1)               null,"
cmd = cmd & " scrnopamt   " & str_money & "             null    ,"
cmd = cmd & " scrnopndat  " & str_date & "              null    ,"
cmd = cmd & " scrncamp    char(6)               null,"
cmd = cmd & " scrnsess    char(6)               null,"
cmd = cmd & " scrndrrtng  char(6)               null,"
cmd = cmd & " scrnaltkey  " & str_numeric & "(13,0)         null    ,"
cmd = cmd & " scrnsource  char(6)               null,"
cmd = cmd & " scrnpoint   " & str_numeric & "(10,0)                   null    ,"
cmd = cmd & " scrncrdate  " & str_date & "              null    ,"
cmd = cmd & " scrnfnum    char(2)               null    ,"
cmd = cmd & " scrncomm    " & str_varchar & "(4000)          null    ,"
cmd = cmd & " scrnfamil   char(6)               null,"
cmd = cmd & " scrndate1    " & str_date & "              null,"
cmd = cmd & " scrndate2    " & str_date & "              null,"
cmd = cmd & " scrnmny1     " & str_money & "                 null,"
cmd = cmd & " scrnmny2     " & str_money & "                 null,"
cmd = cmd & " scrnnum1     " & str_numeric & "(10,0)         null,"
cmd = cmd & " scrnnum2     " & str_numeric & "(10,0)         null,"
cmd = cmd & " scrnyesno    char(1)               null,"
cmd = cmd & " scrnlook1    char(6)               null,"
cmd = cmd & " scrnlook2    char(6)               null,"
cmd = cmd & " scrnlook3    char(6)               null,"
cmd = cmd & " scrntext     " & str_varchar & "(255)          null,"
' The generic numbered fields continue the date1/date2, mny1/mny2 and num1/num2 series above.
' Dates 10 to 12 are spelled dte10 to dte12 while money and number use mny10 and num10, so code
' that builds these names from a counter must handle that spelling change.
cmd = cmd & "scrndate3    " & str_date & "   null,"
cmd = cmd & "scrndate4    " & str_date & "   null,"
cmd = cmd & "scrndate5    " & str_date & "   null,"
cmd = cmd & "scrndate6    " & str_date & "   null,"
cmd = cmd & "scrndate7    " & str_date & "   null,"
cmd = cmd & "scrndate8    " & str_date & "   null,"
cmd = cmd & "scrndate9    " & str_date & "   null,"
cmd = cmd & "scrndte10    " & str_date & "   null,"
cmd = cmd & "scrndte11    " & str_date & "   null,"
cmd = cmd & "scrndte12    " & str_date & "   null,"
cmd = cmd & "scrnmny3     " & str_money & "   null,"
cmd = cmd & "scrnmny4     " & str_money & "   null,"
cmd = cmd & "scrnmny5     " & str_money & "   null,"
cmd = cmd & "scrnmny6     " & str_money & "   null,"
cmd = cmd & "scrnmny7     " & str_money & "   null,"
cmd = cmd & "scrnmny8     " & str_money & "   null,"
cmd = cmd & "scrnmny9     " & str_money & "   null,"
cmd = cmd & "scrnmny10    " & str_money & "   null,"
cmd = cmd & "scrnmny11    " & str_money & "   null,"
cmd = cmd & "scrnmny12    " & str_money & "   null,"
cmd = cmd & "scrnnum3     " & str_numeric & "(10,0)   null,"
cmd = cmd & "scrnnum4     " & str_numeric & "(10,0)   null,"
cmd = cmd & "scrnnum5     " & str_numeric & "(10,0)   null,"
cmd = cmd & "scrnnum6     " & str_numeric & "(10,0)   null,"
cmd = cmd & "scrnnum7     " & str_numeric & "(10,0)   null,"
cmd = cmd & "scrnnum8     " & str_numeric & "(10,0)   null,"
cmd = cmd & "scrnnum9     " & str_numeric & "(10,0)   null,"
cmd = cmd & "scrnnum10    " & str_numeric & "(10,0)   null,"
cmd = cmd & "scrnnum11    " & str_numeric & "(10,0)   null,"
cmd = cmd & "scrnnum12    " & str_numeric & "(10,0)   null,"
cmd = cmd & "scrnchk1     char(1)                  null,"
cmd = cmd & "scrnchk2     char(1)                  null,"
cmd = cmd & "scrnchk3     char(1)                  null,"
cmd = cmd & "scrnchk4     char(1)                  null,"
cmd = cmd & "scrnchk5     char(1)                  null,"
cmd = cmd & "scrnchk6     char(1)                  null,"
cmd = cmd & "scrnchk7     char(1)                  null,"
cmd = cmd & "scrnchk8     char(1)                  null,"
cmd = cmd & "scrnchk9     char(1)                  null,"
cmd = cmd & "scrnchk10    char(1)                  null,"
cmd = cmd & "scrntxt1     " & str_varchar & "(255)   null,"
cmd = cmd & "scrntxt2     " & str_varchar & "(255)   null,"
cmd = cmd & "scrntxt3     " & str_varchar & "(255)   null,"
cmd = cmd & "scrntxt4     " & str_varchar & "(255)   null,"
' The closing parenthesis ends the column list at 81 columns: primarykey, the four change columns
' and 76 copied ones. Anything in str_tablespdata lands after it, so it must be a table-level
' clause or empty.
cmd = cmd & "scrntxt5     " & str_varchar & "(255)   null )"
cmd = cmd & str_tablespdata

	' SQLExecDirect runs the text in one step without a separate prepare. Len(cmd) passes the
	' exact length of the built string.
	retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))

	' -1 is ODBC's SQL_ERROR. SQL_SUCCESS_WITH_INFO and other non-error codes take the Else branch
	' as success.
	If retcode = -1 Then
		DescribeError(ghdbc, ghstmt)
	Else
		' Option 0 is SQL_CLOSE, which closes any cursor and discards pending results while
		' keeping the handle for the next statement; retcode is overwritten with this result.
		retcode = SQLFreeStmt(ghstmt, 0)
	End If

End Sub


''' <summary>
''' Follows the same pattern for audit_rating and shares the same cmd, retcode and handle variables
''' with the sub above, so the two must not run at the same time.
''' </summary>
Sub audit_rating_create()
Dim a, b As String
a = "ratekey"
b = "audit_rating"
' The probe here is the ratekey column of audit_rating; again only True skips the CREATE.
If checkforcolumn(a, b) = True Then Exit Sub
'
'*************************************************************************************************
'                               *** CREATE audit_rating table ***
'**************************************************************************************************
cmd = "create table audit_rating ("
' Same identity key and four change-tracking columns as audit_screener, so audit readers can treat
' both tables alike for these fields.
cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
cmd = cmd & " changetype            char(6)                  null,"
cmd = cmd & " changerowtype         char(6)                  null,"
cmd = cmd & " changedate            " & str_date & "         null,"
cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
' The copied rating record starts here. Compared with the screener audit, it has no screener-flag,
' amount or family columns and adds ratejntid, ratejntkey, ratepend and rateupkey before the
' numbered fields.
cmd = cmd & " ratekey     " & str_numeric & "(13,0)          null,"
cmd = cmd & " rateid      char(10)              null,"
cmd = cmd & " ratedoc     char(1)               null    ,"
cmd = cmd & " ratedate    " & str_date & "              null    ,"
cmd = cmd & " rateuserid  " & str_varchar & "(30)       null,"
cmd = cmd & " rateugrp    char(1)               null    ,"
cmd = cmd & " ratecamp    char(6)               null,"
cmd = cmd & " ratecampyr  char(4)               null    ,"
cmd = cmd & " rateaskamt  " & str_money & "                 null    ,"
cmd = cmd & " rateaskrat  char(6)               null,"
cmd = cmd & " ratecultiv  char(6)               null,"
cmd = cmd & " ratestatus  char(6)               null,"
cmd = cmd & " ratebegin   " & str_date & "      null    ,"
cmd = cmd & " rateend     " & str_date & "      null    ,"
cmd = cmd & " rateflag    char(1)               null,"
cmd = cmd & " ratesource  char(6)               null,"
cmd = cmd & " ratepoint   " & str_numeric & "(10,0)          null    ,"
cmd = cmd & " ratefnum    char(2)               null    ,"
cmd = cmd & " ratecrdate  " & str_date & "      null    ,"
cmd = cmd & " ratecomm    " & str_varchar & "(4000)          null    ,"
cmd = cmd & " ratedate1    " & str_date & "              null,"
cmd = cmd & " ratedate2    " & str_date & "              null,"
cmd = cmd & " ratemny1     " & str_money & "                 null,"
cmd = cmd & " ratemny2     " & str_money & "                 null,"
cmd = cmd & " ratenum1     " & str_numeric & "(10,0)         null,"
cmd = cmd & " ratenum2     " & str_numeric & "(10,0)         null,"
cmd = cmd & " rateyesno    char(1)               null,"
cmd = cmd & " ratelook1    char(6)               null,"
cmd = cmd & " ratelook2    char(6)               null,"
cmd = cmd & " ratelook3    char(6)               null,"
cmd = cmd & " ratetext     " & str_varchar & "(255)   null,"
cmd = cmd & " ratejntid    char(10)                   null,"
cmd = cmd & " ratejntkey   " & str_numeric & "(13,0)  null,"
cmd = cmd & " ratepend         char(1)                null,"
cmd = cmd & " rateupkey        " & str_numeric & " (13,0) null,"
' The numbered series repeats the screener layout, including the dte10 to dte12 spelling for the
' later dates.
cmd = cmd & "ratedate3    " & str_date & "   null,"
cmd = cmd & "ratedate4    " & str_date & "   null,"
cmd = cmd & "ratedate5    " & str_date & "   null,"
cmd = cmd & "ratedate6    " & str_date & "   null,"
cmd = cmd & "ratedate7    " & str_date & "   null,"
cmd = cmd & "ratedate8    " & str_date & "   null,"
cmd = cmd & "ratedate9    " & str_date & "   null,"
cmd = cmd & "ratedte10    " & str_date & "   null,"
cmd = cmd & "ratedte11    " & str_date & "   null,"
cmd = cmd & "ratedte12    " & str_date & "   null,"
cmd = cmd & "ratemny3     " & str_money & "   null,"
cmd = cmd & "ratemny4     " & str_money & "   null,"
cmd = cmd & "ratemny5     " & str_money & "   null,"
cmd = cmd & "ratemny6     " & str_money & "   null,"
cmd = cmd & "ratemny7     " & str_money & "   null,"
cmd = cmd & "ratemny8     " & str_money & "   null,"
cmd = cmd & "ratemny9     " & str_money & "   null,"
cmd = cmd & "ratemny10    " & str_money & "   null,"
cmd = cmd & "ratemny11    " & str_money & "   null,"
cmd = cmd & "ratemny12    " & str_money & "   null,"
cmd = cmd & "ratenum3     " & str_numeric & "(10,0)   null,"
cmd = cmd & "ratenum4     " & str_numeric & "(10,0)   null,"
cmd = cmd & "ratenum5     " & str_numeric & "(10,0)   null,"
cmd = cmd & "ratenum6     " & str_numeric & "(10,0)   null,"
cmd = cmd & "ratenum7     " & str_numeric & "(10,0)   null,"
cmd = cmd & "ratenum8     " & str_numeric & "(10,0)   null,"
cmd = cmd & "ratenum9     " & str_numeric & "(10,0)   null,"
cmd = cmd & "ratenum10    " & str_numeric & "(10,0)   null,"
cmd = cmd & "ratenum11    " & str_numeric & "(10,0)   null,"
cmd = cmd & "ratenum12    " & str_numeric & "(10,0)   null,"
cmd = cmd & "ratechk1     char(1)                  null,"
cmd = cmd & "ratechk2     char(1)                  null,"
cmd = cmd & "ratechk3     char(1)                  null,"
cmd = cmd & "ratechk4     char(1)                  null,"
cmd = cmd & "ratechk5     char(1)                  null,"
cmd = cmd & "ratechk6     char(1)                  null,"
cmd = cmd & "ratechk7     char(1)                  null,"
cmd = cmd & "ratechk8     char(1)                  null,"
cmd = cmd & "ratechk9     char(1)                  null,"
cmd = cmd & "ratechk10    char(1)                  null,"
cmd = cmd & "ratetxt1     " & str_varchar & "(255)   null,"
cmd = cmd & "ratetxt2     " & str_varchar & "(255)   null,"
cmd = cmd & "ratetxt3     " & str_varchar & "(255)   null,"
cmd = cmd & "ratetxt4     " & str_varchar & "(255)   null,"
' ratetxt5 ends without a comma and the next piece opens with one. A column inserted between them
' needs that comma moved as well.
cmd = cmd & "ratetxt5     " & str_varchar & "(255)   null"
cmd = cmd & ",ratelook4    char(6)                   null,"
cmd = cmd & "ratelook5    char(6)                    null,"
cmd = cmd & "ratelook6    char(6)                    null,"
' vbTab separates the name from its type and acts as ordinary whitespace in SQL. This column
' closes the list at 89 columns in all.
cmd = cmd & "rateadesrc" & vbTab & "char(30)    null )"
' Appended after the closing parenthesis, exactly as for audit_screener.
cmd = cmd & str_tablespdata

	' Same execute-and-check sequence as audit_screener_create, on the same shared statement
	' handle.
	retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))

	If retcode = -1 Then
		DescribeError(ghdbc, ghstmt)
	Else
		' Closes the statement so ghstmt can take the next command; this happens only on the
		' non-error path.
		retcode = SQLFreeStmt(ghstmt, 0)
	End If

End Sub

End Module
