' Builds and runs the CREATE TABLE statements for two audit tables, audit_rating and
' audit_plannedgifts, each holding a header of change columns followed by a nullable copy of the
' tracked row's columns. Each sub concatenates its column list into the shared cmd variable,
' splicing in str_numeric, str_date, str_varchar, str_money, str_identity and str_tablespdata, so
' the column types and trailing clauses come from those variables rather than being fixed here.
' The finished text goes once through the ODBC statement handle ghstmt. On SQL_ERROR the failure
' is passed to DescribeError with the connection handle ghdbc; otherwise the statement is closed
' so ghstmt can take the next command. Because cmd, retcode and the handles are shared, the
' handles must be allocated and the str_ variables set before either sub runs, and calls must not
' overlap.
Option Strict Off
Option Explicit On
Partial Module audit_tables
	
	''' <summary>
	''' Creates audit_rating. It only issues the DDL, so if the table already exists the server's
	''' error is reported through DescribeError and nothing else happens.
	''' </summary>
	Public Sub audit_rating_create()
		
		' Assigning rather than appending here discards whatever an earlier sub left in the shared
		' cmd.
		cmd = "create table audit_rating ("
		' The first five columns form the audit header, and the same five open audit_plannedgifts.
		' primarykey combines a numeric type with the identity clause, so the database supplies
		' its value, and it is the only NOT NULL column.
		cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
		' Every column after the key is nullable, so an audit row can be written with only part of
		' the copied row filled in.
		cmd = cmd & " changetype            char(6)                  null,"
		cmd = cmd & " changerowtype         char(6)                  null,"
		cmd = cmd & " changedate            " & str_date & "         null,"
		cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
		' From here on, the columns copy the rated record's own fields. numeric(13,0) holds whole
		' numbers of up to 13 digits, the same size as the audit primarykey.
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
		' ratecomm is the widest column at 4000 characters; the target database's varchar limit
		' must allow that length.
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
		' The space between the type and "(13,0)" is harmless in SQL. Every piece ends with a
		' comma, so the following pieces, which have no leading space, still split cleanly into
		' separate column definitions.
		cmd = cmd & " rateupkey        " & str_numeric & " (13,0) null,"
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
		' This piece ends without a comma and the next one starts with one, so the joined text
		' still has exactly one separator between ratetxt5 and ratelook4.
		cmd = cmd & "ratetxt5     " & str_varchar & "(255)   null"
		cmd = cmd & ",ratelook4    char(6)                   null,"
		cmd = cmd & "ratelook5    char(6)                    null,"
		cmd = cmd & "ratelook6    char(6)                    null,"
		' The tab inside the string acts as ordinary whitespace in the DDL.
		cmd = cmd & "rateadesrc	char(30)    null,"
		cmd = cmd & "ratecmpdiv  char(12)       null,"
		' The closing parenthesis ends the column list. No comma may precede it, or the statement
		' becomes invalid.
		cmd = cmd & "ratecmpdnm  " & str_varchar & "(120)  null  )"
		
		' str_tablespdata is appended after the closing parenthesis, so it must hold a table-level
		' clause, such as a storage option, or an empty string.
		cmd = cmd & str_tablespdata
		' Len(cmd) passes the character count of the whole statement as its length, so the full
		' text is sent in one execution.
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		' Only SQL_ERROR counts as failure. SQL_SUCCESS_WITH_INFO and other codes fall through to
		' the Else branch.
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else 
			' An option value of 0 is SQL_CLOSE in ODBC. It closes the statement's cursor state
			' but keeps ghstmt allocated for the next command.
			retcode = SQLFreeStmt(ghstmt, 0)
		End If
		
	End Sub
	
	''' <summary>
	''' Creates audit_plannedgifts with the same audit header and the same execute-and-report steps
	''' as audit_rating, but with the planned-gift record's columns.
	''' </summary>
	Public Sub audit_plannedgifts_create()
		
		' This resets the shared cmd in the same way as the start of audit_rating.
		cmd = "create table audit_plannedgifts ("
		' The audit header matches audit_rating column for column, so code that reads changetype,
		' changedate and similar columns can treat both tables alike.
		cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
		cmd = cmd & " changetype            char(6)                  null,"
		cmd = cmd & " changerowtype         char(6)                  null,"
		cmd = cmd & " changedate            " & str_date & "         null,"
		cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
		' The plan columns start here and copy the planned-gift record.
		cmd = cmd & " plankey     " & str_numeric & "(13,0)          null,"
		cmd = cmd & " planid      char(10)              null,"
		cmd = cmd & " plandoc     char(1)               null    ,"
		cmd = cmd & " plandate    " & str_date & "              null    ,"
		cmd = cmd & " planuserid  " & str_varchar & "(30)       null,"
		cmd = cmd & " planugroup    char(1)             null    ,"
		cmd = cmd & " planratedt  " & str_date & "              null    ,"
		cmd = cmd & " planaskdt   " & str_date & "              null    ,"
		cmd = cmd & " planfunddt  " & str_date & "              null    ,"
		cmd = cmd & " plandecdat  " & str_date & "              null    ,"
		cmd = cmd & " planpurpos  char(50)              null    ,"
		cmd = cmd & " plancampyr  char(4)               null    ,"
		cmd = cmd & " plansol     char(6)               null,"
		cmd = cmd & " plancamp    char(6)               null,"
		cmd = cmd & " plangoal    char(6)               null,"
		cmd = cmd & " plandiv     char(6)               null,"
		cmd = cmd & " planratamt  " & str_money & "                 null,"
		cmd = cmd & " planaskamt  " & str_money & "                 null,"
		cmd = cmd & " planfndamt  " & str_money & "                 null,"
		cmd = cmd & " plantype    char(6)               null,"
		cmd = cmd & " planinstru  char(6)               null,"
		cmd = cmd & " planstew    char(6)               null,"
		cmd = cmd & " planstewyr  char(4)               null    ,"
		cmd = cmd & " planstrtyr  char(4)               null    ,"
		cmd = cmd & " planstrtmn  char(2)               null    ,"
		cmd = cmd & " planpropfl  char(1)               null,"
		cmd = cmd & " plangflag   char(1)               null,"
		cmd = cmd & " planrelflg  char(1)               null,"
		cmd = cmd & " planactflg   char(1)              null,"
		cmd = cmd & " planpgrflg   char(1)              null,"
		cmd = cmd & " plansource  char(6)               null,"
		cmd = cmd & " planpoint   " & str_numeric & "(10,0)                   null    ,"
		cmd = cmd & " plancrdate  " & str_date & "              null    ,"
		cmd = cmd & " planfnum    char(2)               null    ,"
		cmd = cmd & " plancomm    " & str_varchar & "(4000)          null    ,"
		cmd = cmd & " plansolnam  " & str_varchar & "(65)          null    ,"
		cmd = cmd & " plandate1    " & str_date & "              null,"
		cmd = cmd & " plandate2    " & str_date & "              null,"
		cmd = cmd & " planmny1     " & str_money & "                 null,"
		cmd = cmd & " planmny2     " & str_money & "                 null,"
		cmd = cmd & " plannum1     " & str_numeric & "(10,0)         null,"
		cmd = cmd & " plannum2     " & str_numeric & "(10,0)         null,"
		cmd = cmd & " planyesno    char(1)               null,"
		cmd = cmd & " planlook1    char(6)               null,"
		cmd = cmd & " planlook2    char(6)               null,"
		cmd = cmd & " planlook3    char(6)               null,"
		cmd = cmd & " plantext     " & str_varchar & "(255)          null,"
		' numeric(10,5) keeps five digits after the decimal point and five before it, so the
		' largest value it can hold is 99999.99999. Every other numeric column here is
		' whole-number only.
		cmd = cmd & " planpdistr   " & str_numeric & "(10,5)         null,"
		cmd = cmd & " planjntid    char(10)                   null,"
		cmd = cmd & " planjntkey   " & str_numeric & "(13,0)  null,"
		cmd = cmd & " planrest        char(6)               null,"
		cmd = cmd & " planacctnm  " & str_varchar & "(80)  null,"
		cmd = cmd & " planacctno     char(30)              null    ,"
		cmd = cmd & " planacctcf     char(1)               null    ,"
		cmd = cmd & " planacctid     char(10)              null    ,"
		cmd = cmd & " planacctnt     char(1)              null    ,"
		' "char (6)" with a space is accepted as the same type as char(6).
		cmd = cmd & " planacctgp     char (6)             null,"
		cmd = cmd & " planacdprt     char (6)             null,"
		cmd = cmd & "plandate3    " & str_date & "   null,"
		cmd = cmd & "plandate4    " & str_date & "   null,"
		cmd = cmd & "plandate5    " & str_date & "   null,"
		cmd = cmd & "plandate6    " & str_date & "   null,"
		cmd = cmd & "plandate7    " & str_date & "   null,"
		cmd = cmd & "plandate8    " & str_date & "   null,"
		cmd = cmd & "plandate9    " & str_date & "   null,"
		cmd = cmd & "plandte10    " & str_date & "   null,"
		cmd = cmd & "plandte11    " & str_date & "   null,"
		cmd = cmd & "plandte12    " & str_date & "   null,"
		cmd = cmd & "planmny3     " & str_money & "   null,"
		cmd = cmd & "planmny4     " & str_money & "   null,"
		cmd = cmd & "planmny5     " & str_money & "   null,"
		cmd = cmd & "planmny6     " & str_money & "   null,"
		cmd = cmd & "planmny7     " & str_money & "   null,"
		cmd = cmd & "planmny8     " & str_money & "   null,"
		cmd = cmd & "planmny9     " & str_money & "   null,"
		cmd = cmd & "planmny10    " & str_money & "   null,"
		cmd = cmd & "planmny11    " & str_money & "   null,"
		cmd = cmd & "planmny12    " & str_money & "   null,"
		cmd = cmd & "plannum3     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "plannum4     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "plannum5     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "plannum6     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "plannum7     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "plannum8     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "plannum9     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "plannum10    " & str_numeric & "(10,0)   null,"
		cmd = cmd & "plannum11    " & str_numeric & "(10,0)   null,"
		cmd = cmd & "plannum12    " & str_numeric & "(10,0)   null,"
		cmd = cmd & "planchk1     char(1)                  null,"
		cmd = cmd & "planchk2     char(1)                  null,"
		cmd = cmd & "planchk3     char(1)                  null,"
		cmd = cmd & "planchk4     char(1)                  null,"
		cmd = cmd & "planchk5     char(1)                  null,"
		cmd = cmd & "planchk6     char(1)                  null,"
		cmd = cmd & "planchk7     char(1)                  null,"
		cmd = cmd & "planchk8     char(1)                  null,"
		cmd = cmd & "planchk9     char(1)                  null,"
		cmd = cmd & "planchk10    char(1)                  null,"
		cmd = cmd & "planchk11    char(1)                  null,"
		cmd = cmd & "planchk12    char(1)                  null,"
		cmd = cmd & "plantxt1     " & str_varchar & "(255)   null,"
		cmd = cmd & "plantxt2     " & str_varchar & "(255)   null,"
		cmd = cmd & "plantxt3     " & str_varchar & "(255)   null,"
		cmd = cmd & "plantxt4     " & str_varchar & "(255)   null,"
		' As in audit_rating, the separator for the next column is placed at the start of the
		' following piece instead of at the end of this one.
		cmd = cmd & "plantxt5     " & str_varchar & "(255)   null"
		cmd = cmd & ",planlook4    char(6)                   null,"
		cmd = cmd & "planlook5    char(6)                    null,"
		' This closes the column list. Columns added later must go before this parenthesis, and
		' the line before them must end with a comma.
		cmd = cmd & "planlook6    char(6)                    null )"
		
		' The same trailing clause used for audit_rating is applied, so both tables are created
		' under identical table-level options.
		cmd = cmd & str_tablespdata
		' This reuses the same shared statement handle, which the SQLFreeStmt call in audit_rating
		' left closed, so the two subs can run back to back.
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else 
			' The statement is closed only after a successful run. After an error, DescribeError
			' is the only call made.
			retcode = SQLFreeStmt(ghstmt, 0)
		End If
		
	End Sub
End Module
