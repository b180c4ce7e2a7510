' Builds and runs CREATE TABLE statements for three audit tables: audit_tasks, audit_media and
' audit_screener. Each sub rebuilds the shared module-level string cmd column by column, appends
' str_tablespdata, and runs it through SQLExecDirect on the shared statement handle ghstmt. On
' SQL_ERROR it hands both handles to DescribeError; otherwise it frees the statement so the next
' call can reuse it. Column types come from shared strings (str_numeric, str_date, str_varchar,
' str_money, str_identity), so the same code emits whatever type names those hold. Because cmd,
' retcode and ghstmt are shared, the subs must run one at a time, though their relative order does
' not matter.
Option Strict Off
Option Explicit On
Partial Module audit_tables
	''' <summary>
	''' Creates audit_tasks. It has the five change-tracking columns common to all three tables,
	''' then copies of the task columns, then generic slots, then a few trailing columns.
	''' </summary>
	Public Sub audit_tasks_create()
		
		' Plain assignment rather than append, so any text a previous sub left in the shared cmd
		' is discarded before this statement is built.
		cmd = "create table audit_tasks ("
		' primarykey is the only NOT NULL column, and it is generated by the database through
		' str_identity. Every other column in all three tables accepts null, so an audit row can
		' hold any subset of values.
		cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
		' changetype, changerowtype, changedate and changeuser open all three tables with the same
		' names, types and order. Code that writes audit rows generically depends on that shared
		' layout, so changes to it should be made in all three subs.
		cmd = cmd & " changetype            char(6)                  null,"
		cmd = cmd & " changerowtype         char(6)                  null,"
		cmd = cmd & " changedate            " & str_date & "         null,"
		cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
		' Uses the same numeric(13,0) shape as primarykey, so any value primarykey can hold also
		' fits here.
		cmd = cmd & " taskkey     " & str_numeric & "(13,0)         null,"
		cmd = cmd & " taskid      char(10)              null    ,"
		cmd = cmd & " taskdoc     char(1)               null    ,"
		cmd = cmd & " taskdate    " & str_date & "              null    ,"
		cmd = cmd & " taskuserid  " & str_varchar & "(30)       null,"
		cmd = cmd & " taskugroup  char(1)               null    ,"
		cmd = cmd & " taskactid   char(10)              null    ,"
		cmd = cmd & " taskactkey  " & str_numeric & "(13,0)     null,"
		cmd = cmd & " taskduedat  " & str_date & "              null    ,"
		cmd = cmd & " taskremdat  " & str_date & "              null    ,"
		cmd = cmd & " taskstrtdt  " & str_date & "              null    ,"
		cmd = cmd & " taskcompdt  " & str_date & "              null    ,"
		cmd = cmd & " taskstatus  char(6)               null,"
		cmd = cmd & " taskprior   char(6)               null,"
		cmd = cmd & " tasksubjct  " & str_varchar & "(160)           null    ,"
		cmd = cmd & " taskpoint   " & str_numeric & "(10,0)          null    ,"
		cmd = cmd & " tasksource  char(6)               null,"
		cmd = cmd & " taskcrdate  " & str_date & "      null    ,"
		cmd = cmd & " taskfnum    char(2)               null    ,"
		' At 4000 characters this is the widest column in the table. Other free-text columns are
		' capped at 255 or 160.
		cmd = cmd & " taskcomm    " & str_varchar & "(4000)          null    ,"
		cmd = cmd & " taskcompfl  char(1)               null    ,"
		' The generic slots start here with only two each of dates, money and numbers. They
		' continue below from taskdate3 and taskmny3, so each family ends up with twelve columns.
		cmd = cmd & " taskdate1    " & str_date & "              null,"
		cmd = cmd & " taskdate2    " & str_date & "              null,"
		cmd = cmd & " taskmny1     " & str_money & "                 null,"
		cmd = cmd & " taskmny2     " & str_money & "                 null,"
		cmd = cmd & " tasknum1     " & str_numeric & "(10,0)         null,"
		cmd = cmd & " tasknum2     " & str_numeric & "(10,0)         null,"
		cmd = cmd & " taskyesno    char(1)               null,"
		cmd = cmd & " tasklook1    char(6)               null,"
		cmd = cmd & " tasklook2    char(6)               null,"
		cmd = cmd & " tasklook3    char(6)               null,"
		cmd = cmd & " tasktext     " & str_varchar & "(255)          null,"
		cmd = cmd & " taskactfil   char(2)               null,"
		' The trailing spaces after the comma are harmless. From the next line on, fragments carry
		' no leading space, which still parses because the comma already ends the previous column:
		' "...null,  taskdate3 ...".
		cmd = cmd & " taskstrttm   char(8)                null,  "
		cmd = cmd & " taskduetim   char(8)                null,  "
		' Dates 3 to 9 are spelled taskdateN, but 10 to 12 are spelled taskdteN. Any code that
		' reads or writes these columns must use those exact spellings.
		cmd = cmd & "taskdate3    " & str_date & "   null,"
		cmd = cmd & "taskdate4    " & str_date & "   null,"
		cmd = cmd & "taskdate5    " & str_date & "   null,"
		cmd = cmd & "taskdate6    " & str_date & "   null,"
		cmd = cmd & "taskdate7    " & str_date & "   null,"
		cmd = cmd & "taskdate8    " & str_date & "   null,"
		cmd = cmd & "taskdate9    " & str_date & "   null,"
		cmd = cmd & "taskdte10    " & str_date & "   null,"
		cmd = cmd & "taskdte11    " & str_date & "   null,"
		cmd = cmd & "taskdte12    " & str_date & "   null,"
		cmd = cmd & "taskmny3     " & str_money & "   null,"
		cmd = cmd & "taskmny4     " & str_money & "   null,"
		cmd = cmd & "taskmny5     " & str_money & "   null,"
		cmd = cmd & "taskmny6     " & str_money & "   null,"
		cmd = cmd & "taskmny7     " & str_money & "   null,"
		cmd = cmd & "taskmny8     " & str_money & "   null,"
		cmd = cmd & "taskmny9     " & str_money & "   null,"
		cmd = cmd & "taskmny10    " & str_money & "   null,"
		cmd = cmd & "taskmny11    " & str_money & "   null,"
		cmd = cmd & "taskmny12    " & str_money & "   null,"
		cmd = cmd & "tasknum3     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "tasknum4     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "tasknum5     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "tasknum6     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "tasknum7     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "tasknum8     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "tasknum9     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "tasknum10    " & str_numeric & "(10,0)   null,"
		cmd = cmd & "tasknum11    " & str_numeric & "(10,0)   null,"
		cmd = cmd & "tasknum12    " & str_numeric & "(10,0)   null,"
		' Ten one-character check columns follow, then five varchar(255) text slots.
		cmd = cmd & "taskchk1     char(1)                  null,"
		cmd = cmd & "taskchk2     char(1)                  null,"
		cmd = cmd & "taskchk3     char(1)                  null,"
		cmd = cmd & "taskchk4     char(1)                  null,"
		cmd = cmd & "taskchk5     char(1)                  null,"
		cmd = cmd & "taskchk6     char(1)                  null,"
		cmd = cmd & "taskchk7     char(1)                  null,"
		cmd = cmd & "taskchk8     char(1)                  null,"
		cmd = cmd & "taskchk9     char(1)                  null,"
		cmd = cmd & "taskchk10    char(1)                  null,"
		cmd = cmd & "tasktxt1     " & str_varchar & "(255)   null,"
		cmd = cmd & "tasktxt2     " & str_varchar & "(255)   null,"
		cmd = cmd & "tasktxt3     " & str_varchar & "(255)   null,"
		cmd = cmd & "tasktxt4     " & str_varchar & "(255)   null,"
		' This fragment has no trailing comma. The next one begins with the comma instead, so the
		' joined text is still "null,tasklook4". If a fragment is inserted between these two
		' lines, it needs its own commas.
		cmd = cmd & "tasktxt5     " & str_varchar & "(255)   null"
		cmd = cmd & ",tasklook4    char(6)                   null,"
		cmd = cmd & "tasklook5    char(6)                    null,"
		cmd = cmd & "tasklook6    char(6)                    null,"
		' The last columns are written in upper-case NULL, which SQL treats the same as the
		' lower-case null used above.
		cmd = cmd & " tasktype            char(6)       NULL,"
		cmd = cmd & " taskremtim          char(8)       NULL,"
		' The closing parenthesis ends the column list here, so str_tablespdata lands after the
		' list and not inside it.
		cmd = cmd & " tasklocatn          char(50)      NULL )"
		' The value is appended with no separator after ")". Any space or clause it needs must
		' already be part of str_tablespdata.
		cmd = cmd & str_tablespdata
		
		
		' Len(cmd) passes the string's character count as the statement length, so the whole built
		' text is sent in one call.
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		' Only SQL_ERROR is treated as failure. SQL_SUCCESS_WITH_INFO and other non-error codes
		' fall through to the free branch like a plain success.
		If retcode = SQL_ERROR Then
			' Receives both the connection and the statement handle, so diagnostics can be read at
			' either level. The sub then ends without raising anything, so callers do not learn
			' that the table was not created.
			DescribeError(ghdbc, ghstmt)
		Else
			' Option 0 is ODBC's SQL_CLOSE. It closes any pending results on ghstmt but keeps the
			' handle allocated for the next statement. retcode is overwritten and not checked
			' afterwards.
			retcode = SQLFreeStmt(ghstmt, 0)
		End If
		
	End Sub
	''' <summary>
	''' Creates audit_media with the same five change columns, the media columns and the same
	''' generic slot layout as the other tables. It ends with mediaadesr instead of the
	''' task-specific trailing columns.
	''' </summary>
	Public Sub audit_media_create()
		
		cmd = "create table audit_media ("
		cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
		cmd = cmd & " changetype            char(6)                  null,"
		cmd = cmd & " changerowtype         char(6)                  null,"
		cmd = cmd & " changedate            " & str_date & "         null,"
		cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
		' mediakey has the same numeric(13,0) shape as primarykey.
		cmd = cmd & " mediakey    " & str_numeric & "(13,0)          null,"
		cmd = cmd & " mediaid     char(10)              null,"
		cmd = cmd & " mediadoc    char(1)               null    ,"
		cmd = cmd & " mediadate   " & str_date & "              null,"
		cmd = cmd & " mediauid    " & str_varchar & "(30)       null,"
		cmd = cmd & " mediaugrp   char(1)               null    ,"
		cmd = cmd & " mediaref    char(6)               null,"
		cmd = cmd & " mediarefdt  " & str_date & "              null    ,"
		cmd = cmd & " mediarftyp  char(6)               null,"
		cmd = cmd & " mediaissue  char(10)              null    ,"
		cmd = cmd & " mediavol    char(10)              null    ,"
		cmd = cmd & " mediapage   char(10)              null    ,"
		cmd = cmd & " mediasourc  char(6)               null,"
		cmd = cmd & " mediapoint  " & str_numeric & "(10,0)     null    ,"
		cmd = cmd & " mediafnum   char(2)               null    ,"
		cmd = cmd & " mediacrdat  " & str_date & "              null    ,"
		cmd = cmd & " mediacomm   " & str_varchar & "(4000)          null    ,"
		cmd = cmd & " mediadate1    " & str_date & "              null,"
		cmd = cmd & " mediadate2    " & str_date & "              null,"
		cmd = cmd & " mediamny1     " & str_money & "                 null,"
		cmd = cmd & " mediamny2     " & str_money & "                 null,"
		cmd = cmd & " medianum1     " & str_numeric & "(10,0)         null,"
		cmd = cmd & " medianum2     " & str_numeric & "(10,0)         null,"
		cmd = cmd & " mediayesno    char(1)               null,"
		cmd = cmd & " medialook1    char(6)               null,"
		cmd = cmd & " medialook2    char(6)               null,"
		cmd = cmd & " medialook3    char(6)               null,"
		cmd = cmd & " mediatext     " & str_varchar & "(255)          null,"
		' mediapend and mediaupkey sit between the first slot group and dates 3 to 12. This
		' table's column order therefore differs from the other two at this point, which matters
		' to any code that addresses columns by position.
		cmd = cmd & " mediapend         char(1)           null,"
		' The space between str_numeric and "(13,0)" produces text such as "numeric (13,0)". SQL
		' accepts whitespace before the precision list, so this column gets the same type as
		' mediakey.
		cmd = cmd & " mediaupkey        " & str_numeric & " (13,0) null,"
		' The fragments from here on start without a space. They rely on the previous fragment
		' ending with a comma, exactly as in audit_tasks.
		cmd = cmd & "mediadate3    " & str_date & "   null,"
		cmd = cmd & "mediadate4    " & str_date & "   null,"
		cmd = cmd & "mediadate5    " & str_date & "   null,"
		cmd = cmd & "mediadate6    " & str_date & "   null,"
		cmd = cmd & "mediadate7    " & str_date & "   null,"
		cmd = cmd & "mediadate8    " & str_date & "   null,"
		cmd = cmd & "mediadate9    " & str_date & "   null,"
		' The same taskdte-style spelling is used here: mediadte10 to mediadte12 after mediadate9.
		cmd = cmd & "mediadte10    " & str_date & "   null,"
		cmd = cmd & "mediadte11    " & str_date & "   null,"
		cmd = cmd & "mediadte12    " & str_date & "   null,"
		cmd = cmd & "mediamny3     " & str_money & "   null,"
		cmd = cmd & "mediamny4     " & str_money & "   null,"
		cmd = cmd & "mediamny5     " & str_money & "   null,"
		cmd = cmd & "mediamny6     " & str_money & "   null,"
		cmd = cmd & "mediamny7     " & str_money & "   null,"
		cmd = cmd & "mediamny8     " & str_money & "   null,"
		cmd = cmd & "mediamny9     " & str_money & "   null,"
		cmd = cmd & "mediamny10    " & str_money & "   null,"
		cmd = cmd & "mediamny11    " & str_money & "   null,"
		cmd = cmd & "mediamny12    " & str_money & "   null,"
		cmd = cmd & "medianum3     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "medianum4     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "medianum5     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "medianum6     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "medianum7     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "medianum8     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "medianum9     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "medianum10    " & str_numeric & "(10,0)   null,"
		cmd = cmd & "medianum11    " & str_numeric & "(10,0)   null,"
		cmd = cmd & "medianum12    " & str_numeric & "(10,0)   null,"
		cmd = cmd & "mediachk1     char(1)                  null,"
		cmd = cmd & "mediachk2     char(1)                  null,"
		cmd = cmd & "mediachk3     char(1)                  null,"
		cmd = cmd & "mediachk4     char(1)                  null,"
		cmd = cmd & "mediachk5     char(1)                  null,"
		cmd = cmd & "mediachk6     char(1)                  null,"
		cmd = cmd & "mediachk7     char(1)                  null,"
		cmd = cmd & "mediachk8     char(1)                  null,"
		cmd = cmd & "mediachk9     char(1)                  null,"
		cmd = cmd & "mediachk10    char(1)                  null,"
		cmd = cmd & "mediatxt1     " & str_varchar & "(255)   null,"
		cmd = cmd & "mediatxt2     " & str_varchar & "(255)   null,"
		cmd = cmd & "mediatxt3     " & str_varchar & "(255)   null,"
		cmd = cmd & "mediatxt4     " & str_varchar & "(255)   null,"
		cmd = cmd & "mediatxt5     " & str_varchar & "(255)   null,"
		' A tab separates the name from its type. SQL treats it like a space. The closing
		' parenthesis ends the column list before the tablespace text is appended.
		cmd = cmd & "mediaadesr	char(30)    null  )"
		cmd = cmd & str_tablespdata
		
		
		' Uses the same execute, error-report and free sequence as audit_tasks_create, on the same
		' shared handles.
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
		End If
	End Sub
	
	''' <summary>
	''' Creates audit_screener with the standard change columns, the screener columns and the
	''' generic slot block. It has no trailing extra columns: the list closes right after scrntxt5.
	''' </summary>
	Public Sub audit_screener_create()
		cmd = "create table audit_screener ("
		cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
		cmd = cmd & " changetype            char(6)                  null,"
		cmd = cmd & " changerowtype         char(6)                  null,"
		cmd = cmd & " changedate            " & str_date & "         null,"
		cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
		' scrnkey and scrnaltkey are both numeric(13,0), the same shape as primarykey.
		cmd = cmd & " scrnkey     " & str_numeric & "(13,0)          null,"
		cmd = cmd & " scrnid      char(10)              null,"
		cmd = cmd & " scrndoc     char(1)               null    ,"
		cmd = cmd & " scrndate    " & str_date & "              null    ,"
		cmd = cmd & " scrnuserid  " & str_varchar & "(30)       null,"
		cmd = cmd & " scrnugrp    char(1)               null    ,"
		cmd = cmd & " scrnscrnid  char(10)              null    ,"
		cmd = cmd & " scrnscrnfg  char(1)               null,"
		' scrnopamt uses the shared money type, like the mny slots further down.
		cmd = cmd & " scrnopamt   " & str_money & "             null    ,"
		cmd = cmd & " scrnopndat  " & str_date & "              null    ,"
		cmd = cmd & " scrncamp    char(6)               null,"
		cmd = cmd & " scrnsess    char(6)               null,"
		cmd = cmd & " scrndrrtng  char(6)               null,"
		cmd = cmd & " scrnaltkey  " & str_numeric & "(13,0)         null    ,"
		cmd = cmd & " scrnsource  char(6)               null,"
		' scrnpoint is numeric(10,0), narrower than the 13-digit key columns. It matches taskpoint
		' and mediapoint.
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
		' From here the generic dates, money, numbers, checks and texts mirror the other two
		' tables, including the scrndteN spelling for dates 10 to 12.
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
		' This is the last column, so the fragment ends with ")" and no comma. Adding a column
		' after it means adding a comma here and moving the parenthesis.
		cmd = cmd & "scrntxt5     " & str_varchar & "(255)   null )"
		' str_tablespdata is appended as in the other two subs, directly after the closing
		' parenthesis.
		cmd = cmd & str_tablespdata
		
		
		' The statement is run on the shared ghstmt. The previous sub's free call must already
		' have completed, which holds as long as the subs run one after another.
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		' If the table already exists or the DDL is rejected, the error is reported here and the
		' sub returns normally.
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
		End If
		
	End Sub
End Module
