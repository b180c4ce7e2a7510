''' <summary>
''' Creates two audit tables, audit_jobs and audit_school, in the connected database, each only when
''' a lookup says the table is not already there. Each routine first asks checkforcolumn whether the
''' table's key column exists, and skips everything if it does. Otherwise it builds a CREATE TABLE
''' statement in the shared cmd string. Column types come from the shared str_numeric, str_identity,
''' str_date, str_varchar and str_money fragments, and a str_tablespdata suffix follows the column
''' list. It then runs the statement through the ODBC handles ghstmt and ghdbc, sending any error to
''' DescribeError.
''' </summary>
Module audit_tables

	''' <summary>
	''' Builds and runs the 94-column audit_jobs definition. The first five columns record the
	''' change, and the remaining 89 carry the jobs-prefixed data fields. Calling it a second time
	''' does nothing, because the guard below finds jobskey.
	''' </summary>
	Public Sub audit_jobs_create()
		' The presence of the jobskey column stands in for a table-existence test. Only a False
		' result leads to the CREATE statement, so the routine can run on every conversion without
		' recreating the table.
		If checkforcolumn("jobskey", "audit_jobs") = False Then

			' Create the audit_jobs table
			cmd = "create table audit_jobs ("
			' The identity column is the only NOT NULL column. Every other column in this table
			' accepts nulls, so audit rows can be written with any subset of fields filled.
			cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
			cmd = cmd & " changetype            char(6)                  null,"
			cmd = cmd & " changerowtype         char(6)                  null,"
			cmd = cmd & " changedate            " & str_date & "         null,"
			cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
			' From here on the columns hold copies of the jobs fields. jobskey is the column the
			' guard above checks for.
			cmd = cmd & " jobskey      " & str_numeric & "(13,0)         null,"
			cmd = cmd & " jobsid       char(10)                          null,"
			cmd = cmd & " jobsdoc      char(1)                           null,"
			cmd = cmd & " jobsdate     " & str_date & "                  null,"
			cmd = cmd & " jobsuserid   " & str_varchar & "(30)           null,"
			cmd = cmd & " jobsugroup   char(1)               null    ,"
			cmd = cmd & " jobsoccup    char(6)               null,"
			cmd = cmd & " jobsindust   char(6)               null,"
			cmd = cmd & " jobsstrtdt   " & str_date & "              null    ,"
			cmd = cmd & " jobsstopdt   " & str_date & "              null    ,"
			cmd = cmd & " jobscpnyid   char(10)              null,"
			cmd = cmd & " jobsconame   " & str_varchar & "(75)       null    ,"
			cmd = cmd & " jobstitle    char(50)              null,"
			cmd = cmd & " jobsstatus   char(6)               null,"
			cmd = cmd & " jobsdescr1   char(6)               null,"
			cmd = cmd & " jobsdescr2   char(6)               null,"
			cmd = cmd & " jobsdescr3   char(6)               null,"
			cmd = cmd & " jobsaddrky   " & str_numeric & "(13,0)         null,"
			cmd = cmd & " jobsrelky1   " & str_numeric & "(13,0)         null,"
			cmd = cmd & " jobsrelky2   " & str_numeric & "(13,0)         null,"
			cmd = cmd & " jobsmflag    char(1)                   null,"
			cmd = cmd & " jobssalcls   char(6)               null,"
			cmd = cmd & " jobssource   char(6)               null,"
			cmd = cmd & " jobscodiv    " & str_varchar & "(60)              null    ,"
			cmd = cmd & " jobspoint    " & str_numeric & "(10,0)            null    ,"
			cmd = cmd & " jobsfnum     char(2)               null,"
			cmd = cmd & " jobscrdate   " & str_date & "              null,"
			' jobscomm is far wider than the other text columns. Values stored here can run to
			' 4000 characters, against 255 for jobstext and jobstxt1 to jobstxt5.
			cmd = cmd & " jobscomm     " & str_varchar & "(4000)          null,"
			cmd = cmd & " jobslattr    char(1)               null,"
			cmd = cmd & " jobsdate1    " & str_date & "              null,"
			cmd = cmd & " jobsdate2    " & str_date & "               null,"
			cmd = cmd & " jobsmny1     " & str_money & "                 null,"
			cmd = cmd & " jobsmny2     " & str_money & "                 null,"
			cmd = cmd & " jobsnum1     " & str_numeric & "(10,0)         null,"
			cmd = cmd & " jobsnum2     " & str_numeric & "(10,0)         null,"
			cmd = cmd & " jobsyesno     char(1)                          null,"
			cmd = cmd & " jobslook1     char(6)               null,"
			cmd = cmd & " jobslook2     char(6)               null,"
			cmd = cmd & " jobslook3     char(6)               null,"
			cmd = cmd & " jobstext      " & str_varchar & " (255)         null,   "
			cmd = cmd & " jobspend         char(1)             null,"
			cmd = cmd & " jobspubfl     char(1)                null,"
			cmd = cmd & " jobsupkey     " & str_numeric & "(13,0)         null,"
			' These fragments have no leading space. That is harmless because every earlier
			' fragment ends with a comma, so the SQL reads ",jobsdate3 ...", which is still a
			' valid list separator.
			cmd = cmd & "jobsdate3    " & str_date & "   null,"
			cmd = cmd & "jobsdate4    " & str_date & "   null,"
			cmd = cmd & "jobsdate5    " & str_date & "   null,"
			cmd = cmd & "jobsdate6    " & str_date & "   null,"
			cmd = cmd & "jobsdate7    " & str_date & "   null,"
			cmd = cmd & "jobsdate8    " & str_date & "   null,"
			cmd = cmd & "jobsdate9    " & str_date & "   null,"
			cmd = cmd & "jobsdte10    " & str_date & "   null,"
			cmd = cmd & "jobsdte11    " & str_date & "   null,"
			cmd = cmd & "jobsdte12    " & str_date & "   null,"
			cmd = cmd & "jobsmny3     " & str_money & "   null,"
			cmd = cmd & "jobsmny4     " & str_money & "   null,"
			cmd = cmd & "jobsmny5     " & str_money & "   null,"
			cmd = cmd & "jobsmny6     " & str_money & "   null,"
			cmd = cmd & "jobsmny7     " & str_money & "   null,"
			cmd = cmd & "jobsmny8     " & str_money & "   null,"
			cmd = cmd & "jobsmny9     " & str_money & "   null,"
			cmd = cmd & "jobsmny10    " & str_money & "   null,"
			cmd = cmd & "jobsmny11    " & str_money & "   null,"
			cmd = cmd & "jobsmny12    " & str_money & "   null,"
			cmd = cmd & "jobsnum3     " & str_numeric & "(10,0)   null,"
			cmd = cmd & "jobsnum4     " & str_numeric & "(10,0)   null,"
			cmd = cmd & "jobsnum5     " & str_numeric & "(10,0)   null,"
			cmd = cmd & "jobsnum6     " & str_numeric & "(10,0)   null,"
			cmd = cmd & "jobsnum7     " & str_numeric & "(10,0)   null,"
			cmd = cmd & "jobsnum8     " & str_numeric & "(10,0)   null,"
			cmd = cmd & "jobsnum9     " & str_numeric & "(10,0)   null,"
			cmd = cmd & "jobsnum10    " & str_numeric & "(10,0)   null,"
			cmd = cmd & "jobsnum11    " & str_numeric & "(10,0)   null,"
			cmd = cmd & "jobsnum12    " & str_numeric & "(10,0)   null,"
			cmd = cmd & "jobschk1     char(1)                   null,"
			cmd = cmd & "jobschk2     char(1)                   null,"
			cmd = cmd & "jobschk3     char(1)                   null,"
			cmd = cmd & "jobschk4     char(1)                   null,"
			cmd = cmd & "jobschk5     char(1)                   null,"
			cmd = cmd & "jobschk6     char(1)                   null,"
			cmd = cmd & "jobschk7     char(1)                   null,"
			cmd = cmd & "jobschk8     char(1)                   null,"
			cmd = cmd & "jobschk9     char(1)                   null,"
			cmd = cmd & "jobschk10    char(1)                   null,"
			cmd = cmd & "jobstxt1     " & str_varchar & "(255)   null,"
			cmd = cmd & "jobstxt2     " & str_varchar & "(255)   null,"
			cmd = cmd & "jobstxt3     " & str_varchar & "(255)   null,"
			cmd = cmd & "jobstxt4     " & str_varchar & "(255)   null,"
			cmd = cmd & "jobstxt5     " & str_varchar & "(255)   null,"
			' The last column ends with a tab and the closing parenthesis instead of a comma.
			' str_tablespdata is appended after the parenthesis, so whatever it holds must be a
			' clause the database accepts after a column list.
			cmd = cmd & "jobsadesrc" & vbTab & "char(30)    null )"
			cmd = cmd & str_tablespdata

			' Len(cmd) passes the character count of the full statement as the text length. The
			' statement therefore runs exactly as built, with no null terminator needed.
			retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))

			' In ODBC, -1 is SQL_ERROR. Other codes, such as success with information, take no
			' branch and produce no message. DescribeError runs before SQLFreeStmt because any
			' later call on the handle clears its diagnostic records.
			If retcode = -1 Then
				DescribeError(ghdbc, ghstmt)
			End If

			' Option 0 is SQL_CLOSE. It closes the statement so the shared ghstmt can be reused by
			' the next routine. In this routine it runs whether the create succeeded or not.
			retcode = SQLFreeStmt(ghstmt, 0)

		End If ' check to see if the table has already been created.

	End Sub

	''' <summary>
	''' Builds and runs the 98-column audit_school definition. It uses the same five change-tracking
	''' columns as audit_jobs, followed by school-prefixed data fields, and ends with three extra
	''' lookup columns that audit_jobs does not have.
	''' </summary>
	Public Sub audit_school_create()
		' As in audit_jobs_create, schlkey being present is taken to mean the table exists. When
		' it is, the routine returns without touching cmd or the statement handle.
		If checkforcolumn("schlkey", "audit_school") = False Then

			' Create the audit_school table
			cmd = "create table audit_school ("
			' The identity key and the four change columns match those in audit_jobs in name, type
			' and order. Code that writes both audit tables can therefore fill these five columns
			' in the same way.
			cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
			cmd = cmd & " changetype            char(6)                  null,"
			cmd = cmd & " changerowtype         char(6)                  null,"
			cmd = cmd & " changedate            " & str_date & "         null,"
			cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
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
			' The degree date and the preferred date are each stored as three separate character
			' columns: year as char(4), month as char(2) and day as char(2). They are not single
			' date columns.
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
			cmd = cmd & " schlpoint   " & str_numeric & "(10,0)                   null    ,"
			cmd = cmd & " schldept    char(6)               null,"
			cmd = cmd & " schllattr   char(1)               null,"
			cmd = cmd & " schlfnum    char(2)               null,"
			cmd = cmd & " schlcrdate  " & str_date & "      null,"
			' schlcomm allows up to 4000 characters. schlinstnm allows up to 65.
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
			' This fragment has no trailing comma. The next fragment starts with one, so the
			' joined text still separates schltxt5 from schllook4 correctly. Any column inserted
			' between them must keep exactly one comma at the join.
			cmd = cmd & "schltxt5     " & str_varchar & "(255)   null"
			cmd = cmd & ",schllook4    char(6)                   null,"
			cmd = cmd & "schllook5    char(6)                    null,"
			cmd = cmd & "schllook6    char(6)                    null,"
			' The list closes after schladesrc. The same str_tablespdata suffix used for
			' audit_jobs follows it, so both tables get identical storage options.
			cmd = cmd & "schladesrc" & vbTab & "char(30)    null  )"
			cmd = cmd & str_tablespdata

			' The statement runs on the same shared statement handle as audit_jobs. If both
			' routines are called, the earlier one must leave ghstmt closed first.
			retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))

			' A -1 (SQL_ERROR) result goes straight to DescribeError. Any other return code is
			' treated as success.
			If retcode = -1 Then
				DescribeError(ghdbc, ghstmt)
			Else
				' Unlike audit_jobs_create, this routine closes the statement only on the
				' non-error branch. After a failed create, ghstmt is left as SQLExecDirect
				' returned it.
				retcode = SQLFreeStmt(ghstmt, 0)
			End If

		End If

	End Sub

End Module
