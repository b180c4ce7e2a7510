' Creates three database tables with the same layout: an identity key that is the primary key, a
' user-id column with a default, and banks of spare date, money, number, check-flag and text
' columns. Each Sub builds one CREATE TABLE statement in the shared cmd string from type fragments
' such as str_numeric, str_date, str_money and str_varchar. It then runs the statement through
' ODBC SQLExecDirect on the shared ghstmt handle and reports failures through DescribeError.
' Finally it closes the statement and grants default access with grant_default_tables. The Subs do
' not depend on one another, but ghstmt and ghdbc must belong to an open connection before any of
' them runs.
Option Strict Off
Option Explicit On
Module createpending
	
	''' <summary>
	''' Creates name_pending. Unlike the other two Subs, it frees the statement and applies grants
	''' even after a failed create.
	''' </summary>
	Public Sub name_pending_create()
		
		' Plain assignment, not concatenation, so text left in cmd by an earlier Sub is discarded.
		cmd = " create table name_pending ("
		' With zero scale, the 13-digit precision lets identity values reach 9,999,999,999,999.
		' str_identity sits between the type and not null, so it must hold valid SQL for that
		' spot.
		cmd = cmd & " namekey      " & str_numeric & "(13,0)         " & str_identity & " not null,"
		cmd = cmd & " nameid       char(10)              null,"
		cmd = cmd & " namedoc      char(1)               null,"
		' Every str_date column takes the date type the str_date fragment supplies, so changing
		' that fragment changes every date column in all three tables.
		cmd = cmd & " namedate     " & str_date & "              null,"
		' The default expression is pasted in from Membership.str_df_user, so that value must
		' already be valid SQL for a default clause. Keep the default between the two null
		' fragments.
		cmd = cmd & " nameuserid   " & str_varchar & "(30) " & str_SQLNull & " default(" & Membership.str_df_user & ") " & str_OracleNull & ","
		cmd = cmd & " nameugroup   char(1)               null,"
		cmd = cmd & " nametitle    char(30)              null,"
		cmd = cmd & " namelast     char(55)              null,"
		cmd = cmd & " namefirst    char(30)              null,"
		cmd = cmd & " namemiddle   char(30)              null,"
		cmd = cmd & " namesuffix   char(30)              null,"
		cmd = cmd & " nametype     char(6)               null,"
		cmd = cmd & " namesmashd   char(30)              null    ,"
		cmd = cmd & " namekeyflg   char(1)               null,"
		cmd = cmd & " namesource   char(6)               null,"
		cmd = cmd & " namesndex    char(6)               null    ,"
		' Reference fields such as namepoint use 10 digits, while key-sized fields (namekey,
		' nameupkey) use 13.
		cmd = cmd & " namepoint   " & str_numeric & "(10,0)                   null    ,"
		cmd = cmd & " namedflag    char(1)               null,"
		cmd = cmd & " nameformn    " & str_varchar & "(110)          null    ,"
		cmd = cmd & " namefnum     char(2)               null,"
		cmd = cmd & " namecrdate   " & str_date & "              null,"
		' A 4000-character varchar; the matching comment fields in the other two tables use the
		' same width.
		cmd = cmd & " namecomm     " & str_varchar & "(4000)          null,"
		cmd = cmd & " nameplural   " & str_varchar & "(110)          null    ,"
		cmd = cmd & " nameflag1    char(1)               null,"
		cmd = cmd & " nameflag2    char(1)               null,"
		cmd = cmd & " namesalut    " & str_varchar & "(110)          null,"
		cmd = cmd & " namecsalut   " & str_varchar & "(110)          null,"
		cmd = cmd & " nameflag3    char(1)               null,"
		cmd = cmd & " nameflag4    char(1)               null,"
		
		cmd = cmd & " namedate1     " & str_date & "              null,"
		cmd = cmd & " namedate2     " & str_date & "              null,"
		
		' Every money column uses the str_money fragment, so all of them share one type in all
		' three tables.
		cmd = cmd & " namemny1      " & str_money & "                 null,"
		cmd = cmd & " namemny2      " & str_money & "                 null,"
		
		cmd = cmd & " namenum1      " & str_numeric & "(10,0)         null,"
		cmd = cmd & " namenum2      " & str_numeric & "(10,0)         null,"
		
		cmd = cmd & " nameyesno     char(1)   null,"
		
		cmd = cmd & " namelook1     char(6)               null,"
		cmd = cmd & " namelook2     char(6)               null,"
		cmd = cmd & " namelook3     char(6)               null,"
		
		cmd = cmd & " nametext      " & str_varchar & "(500)          null,"
		cmd = cmd & " namepend      char(1)                           null,"
		cmd = cmd & " namepubfl     char(1)               null,"
		' Sized like namekey at 13 digits, so it can hold any value the identity column produces.
		cmd = cmd & " nameupkey    " & str_numeric & "(13,0)         null,"
		
		' From here the fragments have no leading space. That is harmless because each earlier
		' fragment ends in a comma, so the text reads "...null,namedate3 ...".
		cmd = cmd & "namedate3    " & str_date & "   null,"
		cmd = cmd & "namedate4    " & str_date & "   null,"
		cmd = cmd & "namedate5    " & str_date & "   null,"
		cmd = cmd & "namedate6    " & str_date & "   null,"
		cmd = cmd & "namedate7    " & str_date & "   null,"
		cmd = cmd & "namedate8    " & str_date & "   null,"
		cmd = cmd & "namedate9    " & str_date & "   null,"
		cmd = cmd & "namedte10    " & str_date & "   null,"
		cmd = cmd & "namedte11    " & str_date & "   null,"
		cmd = cmd & "namedte12    " & str_date & "   null,"
		
		cmd = cmd & "namemny3     " & str_money & "   null,"
		cmd = cmd & "namemny4     " & str_money & "   null,"
		cmd = cmd & "namemny5     " & str_money & "   null,"
		cmd = cmd & "namemny6     " & str_money & "   null,"
		cmd = cmd & "namemny7     " & str_money & "   null,"
		cmd = cmd & "namemny8     " & str_money & "   null,"
		cmd = cmd & "namemny9     " & str_money & "   null,"
		cmd = cmd & "namemny10    " & str_money & "   null,"
		cmd = cmd & "namemny11    " & str_money & "   null,"
		cmd = cmd & "namemny12    " & str_money & "   null,"
		
		' Together with namenum1 and namenum2 this gives twelve number columns, matching the
		' twelve dates and twelve money columns.
		cmd = cmd & "namenum3     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "namenum4     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "namenum5     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "namenum6     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "namenum7     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "namenum8     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "namenum9     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "namenum10    " & str_numeric & "(10,0)   null,"
		cmd = cmd & "namenum11    " & str_numeric & "(10,0)   null,"
		cmd = cmd & "namenum12    " & str_numeric & "(10,0)   null,"
		
		' The ten check columns default to 'N' but stay nullable, so an insert that omits them
		' gets 'N', while an explicit NULL is still stored.
		cmd = cmd & "namechk1     char(1) default('N')     null,"
		cmd = cmd & "namechk2     char(1) default('N')     null,"
		cmd = cmd & "namechk3     char(1) default('N')     null,"
		cmd = cmd & "namechk4     char(1) default('N')     null,"
		cmd = cmd & "namechk5     char(1) default('N')     null,"
		cmd = cmd & "namechk6     char(1) default('N')     null,"
		cmd = cmd & "namechk7     char(1) default('N')     null,"
		cmd = cmd & "namechk8     char(1) default('N')     null,"
		cmd = cmd & "namechk9     char(1) default('N')     null,"
		cmd = cmd & "namechk10    char(1) default('N')     null,"
		
		' Five text columns of 255 characters, the same in all three tables.
		cmd = cmd & "nametxt1     " & str_varchar & "(255)   null,"
		cmd = cmd & "nametxt2     " & str_varchar & "(255)   null,"
		cmd = cmd & "nametxt3     " & str_varchar & "(255)   null,"
		cmd = cmd & "nametxt4     " & str_varchar & "(255)   null,"
		cmd = cmd & "nametxt5     " & str_varchar & "(255)   null,"
		' Chr(9) puts a tab between the column name and its type. SQL treats a tab as whitespace,
		' so the result matches the space-separated columns.
		cmd = cmd & "nameadesrc" & Chr(9) & "char(30)    null,"
		
		' The closing parenthesis here ends the column list. Any column added later must go before
		' this line and end with a comma.
		cmd = cmd & "     constraint pk_name_pending primary key (namekey) )"
		' str_tablespdata is appended after the closing parenthesis, so it must be text that is
		' valid after a table definition, such as a storage clause.
		cmd = cmd & str_tablespdata
		
		' Lets the Windows Forms message loop handle pending events before the blocking database
		' call.
		System.Windows.Forms.Application.DoEvents()
		' Sends the whole statement in one call, with Len(cmd) as the text length. retcode is
		' shared, so it is overwritten on each call.
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		' Only SQL_ERROR counts as failure. Other return codes, such as success with information,
		' fall through as success.
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		' Option 0 is the ODBC close option, which closes the statement so ghstmt can be reused by
		' the next Sub.
		retcode = SQLFreeStmt(ghstmt, 0)
		' The table name passed here must match the name in the create statement, or grants go to
		' another table.
		grant_default_tables("name_pending")
		
	End Sub
	
	''' <summary>
	''' Builds comments_pending with the same shape as name_pending. Here the statement is freed and
	''' grants applied only when execution does not return SQL_ERROR.
	''' </summary>
	Public Sub comments_pending_create()
		
		' Assignment resets cmd, as in the other Subs.
		cmd = "create table comments_pending ("
		cmd = cmd & " commkey      " & str_numeric & "(13,0)         " & str_identity & " not null,"
		cmd = cmd & " commid       char(10)              null,"
		cmd = cmd & " commdoc      char(1)               null,"
		cmd = cmd & " commdate     " & str_date & "      null,"
		' Uses the same user-id default and null-fragment placement as nameuserid, so a change to
		' Membership.str_df_user affects all three tables.
		cmd = cmd & " commuserid   " & str_varchar & "(30) " & str_SQLNull & " default(" & Membership.str_df_user & ") " & str_OracleNull & ","
		cmd = cmd & " commugroup   char(1)               null,"
		cmd = cmd & " commtype     char(6)               null,"
		cmd = cmd & " commcommnt   " & str_varchar & "(4000)          null    ,"
		cmd = cmd & " commsource   char(6)               null,"
		cmd = cmd & " commpoint    " & str_numeric & "(10,0) null    ,"
		cmd = cmd & " commfnum     char(2)               null,"
		cmd = cmd & " commcrdate   " & str_date & "      null,"
		cmd = cmd & " commdate1    " & str_date & "      null,"
		cmd = cmd & " commdate2    " & str_date & "      null,"
		cmd = cmd & " commmny1      " & str_money & "     null,"
		cmd = cmd & " commmny2      " & str_money & "     null,"
		' The space before "(10,0)" still yields a valid type, because SQL allows whitespace
		' between a type name and its precision.
		cmd = cmd & " commnum1      " & str_numeric & " (10,0) null,"
		cmd = cmd & " commnum2      " & str_numeric & " (10,0) null,"
		cmd = cmd & " commyesno     char(1)               null,"
		cmd = cmd & " commlook1     char(6)               null,"
		cmd = cmd & " commlook2     char(6)               null,"
		cmd = cmd & " commlook3     char(6)               null,"
		cmd = cmd & " commtext      " & str_varchar & " (255) null,   "
		' commjntid and commjntkey use the same widths as an id (char(10)) and a 13-digit key, so
		' they can hold those values from another row.
		cmd = cmd & " commjntid    char(10)  null,"
		cmd = cmd & " commjntkey   " & str_numeric & "(13,0)  null,"
		' commowner and commowngrp have the same widths as commuserid and commugroup: 30
		' characters and one character.
		cmd = cmd & " commowner   " & str_varchar & "(30) NULL,"
		cmd = cmd & " commowngrp  Char(1)     NULL,"
		cmd = cmd & " commtblnum  Char(2)     NULL,"
		cmd = cmd & " commstrtdt  " & str_date & "    NULL,"
		cmd = cmd & " commstopdt  " & str_date & "    NULL,"
		cmd = cmd & " commpend         char(1)              null,"
		cmd = cmd & " commpubfl        char(1)            null,"
		cmd = cmd & " commupkey        " & str_numeric & " (13,0) null,"
		cmd = cmd & "commdate3    " & str_date & "   null,"
		cmd = cmd & "commdate4    " & str_date & "   null,"
		cmd = cmd & "commdate5    " & str_date & "   null,"
		cmd = cmd & "commdate6    " & str_date & "   null,"
		cmd = cmd & "commdate7    " & str_date & "   null,"
		cmd = cmd & "commdate8    " & str_date & "   null,"
		cmd = cmd & "commdate9    " & str_date & "   null,"
		cmd = cmd & "commdte10    " & str_date & "   null,"
		cmd = cmd & "commdte11    " & str_date & "   null,"
		cmd = cmd & "commdte12    " & str_date & "   null,"
		
		cmd = cmd & "commmny3     " & str_money & "   null,"
		cmd = cmd & "commmny4     " & str_money & "   null,"
		cmd = cmd & "commmny5     " & str_money & "   null,"
		cmd = cmd & "commmny6     " & str_money & "   null,"
		cmd = cmd & "commmny7     " & str_money & "   null,"
		cmd = cmd & "commmny8     " & str_money & "   null,"
		cmd = cmd & "commmny9     " & str_money & "   null,"
		cmd = cmd & "commmny10    " & str_money & "   null,"
		cmd = cmd & "commmny11    " & str_money & "   null,"
		cmd = cmd & "commmny12    " & str_money & "   null,"
		
		cmd = cmd & "commnum3     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "commnum4     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "commnum5     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "commnum6     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "commnum7     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "commnum8     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "commnum9     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "commnum10    " & str_numeric & "(10,0)   null,"
		cmd = cmd & "commnum11    " & str_numeric & "(10,0)   null,"
		cmd = cmd & "commnum12    " & str_numeric & "(10,0)   null,"
		
		cmd = cmd & "commchk1     char(1) default('N')     null,"
		cmd = cmd & "commchk2     char(1) default('N')     null,"
		cmd = cmd & "commchk3     char(1) default('N')     null,"
		cmd = cmd & "commchk4     char(1) default('N')     null,"
		cmd = cmd & "commchk5     char(1) default('N')     null,"
		cmd = cmd & "commchk6     char(1) default('N')     null,"
		cmd = cmd & "commchk7     char(1) default('N')     null,"
		cmd = cmd & "commchk8     char(1) default('N')     null,"
		cmd = cmd & "commchk9     char(1) default('N')     null,"
		cmd = cmd & "commchk10    char(1) default('N')     null,"
		
		cmd = cmd & "commtxt1     " & str_varchar & "(255)   null,"
		cmd = cmd & "commtxt2     " & str_varchar & "(255)   null,"
		cmd = cmd & "commtxt3     " & str_varchar & "(255)   null,"
		cmd = cmd & "commtxt4     " & str_varchar & "(255)   null,"
		cmd = cmd & "commtxt5     " & str_varchar & "(255)   null,"
		cmd = cmd & "commadesrc" & Chr(9) & "char(30)    null,"
		' Ends the column list and names the primary key constraint after the table, so each table
		' needs its own constraint name.
		cmd = cmd & " constraint pk_comments_pending primary key (commkey))"
		cmd = cmd & str_tablespdata
		
		' Same message pump as in name_pending before the blocking call.
		System.Windows.Forms.Application.DoEvents()
		' Same single-call execution; on failure the error is reported and the grants are skipped.
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			' Runs only on the success path, so after a failure the statement is left as it was
			' and no grants are applied.
			retcode = SQLFreeStmt(ghstmt, 0)
			grant_default_tables("comments_pending")
		End If
		
	End Sub
	
	''' <summary>
	''' Builds finance_pending. Success and failure are handled as in comments_pending, but there is
	''' no DoEvents call before execution.
	''' </summary>
	Public Sub finance_pending_create()
		
		cmd = "create table finance_pending("
		' Same 13-digit identity key used as the primary key, as in the other two tables.
		cmd = cmd & " finkey                          " & str_numeric & "(13,0)         " & str_identity & " not null,"
		cmd = cmd & " finid                           char(10)              null    ,"
		cmd = cmd & " findoc                          char(1)               null    ,"
		cmd = cmd & " findate                         " & str_date & "               null    ,"
		cmd = cmd & " finuserid                       " & str_varchar & "(30) " & str_SQLNull & " default(" & Membership.str_df_user & ") " & str_OracleNull & ","
		cmd = cmd & " finugroup                       char(1)               null    ,"
		cmd = cmd & " fintype                         char(6)               null,"
		' finamount uses the shared str_money type, so it stores values the same way as the finmny
		' columns.
		cmd = cmd & " finamount                       " & str_money & "                 null    ,"
		cmd = cmd & " finevaldt                       " & str_date & "               null    ,"
		cmd = cmd & " finacqdt                        " & str_date & "               null    ,"
		cmd = cmd & " findescr                        char(50)              null    ,"
		cmd = cmd & " finsource                       char(6)               null,"
		cmd = cmd & " finpoint                        " & str_numeric & "(10,0)                   null    ,"
		cmd = cmd & " finfnum                         char(2)               null    ,"
		cmd = cmd & " fincrdate                       " & str_date & "               null    ,"
		cmd = cmd & " fincomm                         " & str_varchar & "(4000)      null,"
		cmd = cmd & " findate1                        " & str_date & "      null,"
		cmd = cmd & " findate2                        " & str_date & "      null,"
		cmd = cmd & " finmny1                         " & str_money & "     null,"
		cmd = cmd & " finmny2                         " & str_money & "     null,"
		cmd = cmd & " finnum1                         " & str_numeric & " (10,0) null,"
		cmd = cmd & " finnum2                         " & str_numeric & " (10,0) null,"
		cmd = cmd & " finyesno                        char(1)           null,"
		cmd = cmd & " finlook1                        char(6)               null,"
		cmd = cmd & " finlook2                        char(6)               null,"
		cmd = cmd & " finlook3                        char(6)               null,"
		cmd = cmd & " fintext                         " & str_varchar & " (255) null,   "
		' The trailing spaces after the comma do not affect the statement.
		cmd = cmd & " finjntid                        char(10)                   null,   "
		cmd = cmd & " finjntkey                       " & str_numeric & " (13,0) null,   "
		cmd = cmd & " finpend         char(1)                    null,"
		cmd = cmd & " finupkey        " & str_numeric & " (13,0) null,"
		cmd = cmd & "findate3    " & str_date & "   null,"
		cmd = cmd & "findate4    " & str_date & "   null,"
		cmd = cmd & "findate5    " & str_date & "   null,"
		cmd = cmd & "findate6    " & str_date & "   null,"
		cmd = cmd & "findate7    " & str_date & "   null,"
		cmd = cmd & "findate8    " & str_date & "   null,"
		cmd = cmd & "findate9    " & str_date & "   null,"
		cmd = cmd & "findte10    " & str_date & "   null,"
		cmd = cmd & "findte11    " & str_date & "   null,"
		cmd = cmd & "findte12    " & str_date & "   null,"
		
		cmd = cmd & "finmny3     " & str_money & "   null,"
		cmd = cmd & "finmny4     " & str_money & "   null,"
		cmd = cmd & "finmny5     " & str_money & "   null,"
		cmd = cmd & "finmny6     " & str_money & "   null,"
		cmd = cmd & "finmny7     " & str_money & "   null,"
		cmd = cmd & "finmny8     " & str_money & "   null,"
		cmd = cmd & "finmny9     " & str_money & "   null,"
		cmd = cmd & "finmny10    " & str_money & "   null,"
		cmd = cmd & "finmny11    " & str_money & "   null,"
		cmd = cmd & "finmny12    " & str_money & "   null,"
		
		cmd = cmd & "finnum3     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "finnum4     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "finnum5     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "finnum6     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "finnum7     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "finnum8     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "finnum9     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "finnum10    " & str_numeric & "(10,0)   null,"
		cmd = cmd & "finnum11    " & str_numeric & "(10,0)   null,"
		cmd = cmd & "finnum12    " & str_numeric & "(10,0)   null,"
		
		cmd = cmd & "finchk1     char(1) default('N')     null,"
		cmd = cmd & "finchk2     char(1) default('N')     null,"
		cmd = cmd & "finchk3     char(1) default('N')     null,"
		cmd = cmd & "finchk4     char(1) default('N')     null,"
		cmd = cmd & "finchk5     char(1) default('N')     null,"
		cmd = cmd & "finchk6     char(1) default('N')     null,"
		cmd = cmd & "finchk7     char(1) default('N')     null,"
		cmd = cmd & "finchk8     char(1) default('N')     null,"
		cmd = cmd & "finchk9     char(1) default('N')     null,"
		cmd = cmd & "finchk10    char(1) default('N')     null,"
		
		cmd = cmd & "fintxt1     " & str_varchar & "(255)   null,"
		cmd = cmd & "fintxt2     " & str_varchar & "(255)   null,"
		cmd = cmd & "fintxt3     " & str_varchar & "(255)   null,"
		cmd = cmd & "fintxt4     " & str_varchar & "(255)   null,"
		cmd = cmd & "fintxt5     " & str_varchar & "(255)   null,"
		' These two columns appear only in this table and come after the text columns, just before
		' finadesrc.
		cmd = cmd & " finratcomp         char(6)          NULL,"
		cmd = cmd & " finactive          char(1)          NULL,"
		' A tab plus spaces separates the name from its type; both are whitespace to SQL.
		cmd = cmd & " finadesrc" & Chr(9) & "         char(30)           null,"
		' Closes the column list, and str_tablespdata follows as in the other tables.
		cmd = cmd & " constraint pk_finance_pending primary key (finkey))"
		cmd = cmd & str_tablespdata
		
		' Runs with no message pump first, so the UI does not process events while this create is
		' running.
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			' Grants are applied only after a create that did not return SQL_ERROR.
			grant_default_tables("finance_pending")
		End If
		
	End Sub
End Module
