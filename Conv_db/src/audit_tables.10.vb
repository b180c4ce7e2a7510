' Creates three audit tables, each holding a copy of a source row's columns behind a common block
' of change-tracking columns, but only when a probe for that table's key column finds it missing.
' Each sub takes one path: probe with checkforcolumn, build a CREATE TABLE text in the shared cmd
' variable, append the str_tablespdata suffix, run it on the shared ghstmt handle with
' SQLExecDirect, then either report through DescribeError or close the statement's cursor with
' SQLFreeStmt. Because cmd, retcode and ghstmt are shared rather than local, each call overwrites
' them, and the ODBC handles must already be allocated and connected before any of these runs. The
' subs do not depend on one another and can be called in any order.
Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Module audit_tables
	
	''' <summary>
	''' Builds and runs the DDL for audit_actions; a second call after the table exists does
	''' nothing, because the guard then finds actkey.
	''' </summary>
	Public Sub audit_actions_create()
		
		' Existence is judged by this one column: when checkforcolumn reports actkey present in
		' audit_actions, the whole create is skipped, so rerunning is harmless, but a column added
		' to this text later will not appear in a table that already exists.
		If checkforcolumn("actkey", "audit_actions") = False Then
			' The plain assignment, not an append, throws away whatever text an earlier call left
			' in cmd.
			cmd = "create table audit_actions ("
			
			' These five leading fragments form the audit header that all three tables repeat in
			' their own copies, so keep them identical if one changes. primarykey gets the
			' str_identity text after its type and is the only column declared not null. All types
			' come from the str_ variables, so the text holds whatever type names those contain at
			' run time.
			cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
			cmd = cmd & " changetype            char(6)                  null,"
			cmd = cmd & " changerowtype         char(6)                  null,"
			cmd = cmd & " changedate            " & str_date & "         null,"
			cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
			
			' From here the columns copy an activity row's fields; every one is nullable, so an
			' insert may leave any of them out.
			cmd = cmd & " actkey      " & str_numeric & "(13,0)          null,"
			cmd = cmd & " actid       char(10)              null    ,"
			cmd = cmd & " actdoc      char(1)               null    ,"
			cmd = cmd & " actdate     " & str_date & "              null,"
			cmd = cmd & " actuserid   " & str_varchar & "(30)       null,"
			cmd = cmd & " actugroup   char(1)               null,"
			cmd = cmd & " actcompdat  " & str_date & "              null    ,"
			cmd = cmd & " actduedate  " & str_date & "              null    ,"
			cmd = cmd & " actlocatn   char(50)              null    ,"
			cmd = cmd & " actprior    char(6)               null,"
			cmd = cmd & " actdivis    char(6)               null,"
			cmd = cmd & " acttype     char(6)               null,"
			cmd = cmd & " actrelfil   char(2)               null    ,"
			cmd = cmd & " actrelkey   " & str_numeric & "(13,0)         null,"
			cmd = cmd & " actcamp     char(6)               null,"
			cmd = cmd & " actcampyr   char(4)               null    ,"
			cmd = cmd & " actsource   char(6)               null,"
			cmd = cmd & " actpoint    " & str_numeric & "(10,0)                   null    ,"
			cmd = cmd & " actcrdate   " & str_date & "              null,"
			cmd = cmd & " actfnum     char(2)               null,"
			cmd = cmd & " actcomm     " & str_varchar & "(4000)          null    ,"
			cmd = cmd & " acttaskflg  char(1)               null,"
			cmd = cmd & " actcompflg  char(1)               null    ,"
			
			
			' Numbered date, money, number, check and text slots start here and continue after
			' actjntkey from actdate3 on; once a number reaches two digits some stems shorten
			' (actdte10, not actdate10), so any insert or copy must use these exact spellings.
			cmd = cmd & " actdate1    " & str_date & "              null,"
			cmd = cmd & " actdate2    " & str_date & "              null,"
			cmd = cmd & " actmny1     " & str_money & "                 null,"
			cmd = cmd & " actmny2     " & str_money & "                 null,"
			cmd = cmd & " actnum1     " & str_numeric & "(10,0)         null,"
			cmd = cmd & " actnum2     " & str_numeric & "(10,0)         null,"
			
			cmd = cmd & " actyesno    char(1)               null,"
			cmd = cmd & " actlook1    char(6)               null,"
			cmd = cmd & " actlook2    char(6)               null,"
			cmd = cmd & " actlook3    char(6)               null,"
			cmd = cmd & " acttext     " & str_varchar & "(255)          null,"
			
			cmd = cmd & " actjntid    char(10)              null,"
			cmd = cmd & " actjntkey   " & str_numeric & "(13,0)  null,"
			
			
			' These fragments have no leading space; they still parse because the previous
			' fragment ends with a comma, e.g. "...null," & "actdate3 ..." gives "null,actdate3",
			' and SQL needs no space after a comma.
			cmd = cmd & "actdate3    " & str_date & "   null,"
			cmd = cmd & "actdate4    " & str_date & "   null,"
			cmd = cmd & "actdate5    " & str_date & "   null,"
			cmd = cmd & "actdate6    " & str_date & "   null,"
			cmd = cmd & "actdate7    " & str_date & "   null,"
			cmd = cmd & "actdate8    " & str_date & "   null,"
			cmd = cmd & "actdate9    " & str_date & "   null,"
			cmd = cmd & "actdte10    " & str_date & "   null,"
			cmd = cmd & "actdte11    " & str_date & "   null,"
			cmd = cmd & "actdte12    " & str_date & "   null,"
			
			cmd = cmd & "actmny3     " & str_money & "   null,"
			cmd = cmd & "actmny4     " & str_money & "   null,"
			cmd = cmd & "actmny5     " & str_money & "   null,"
			cmd = cmd & "actmny6     " & str_money & "   null,"
			cmd = cmd & "actmny7     " & str_money & "   null,"
			cmd = cmd & "actmny8     " & str_money & "   null,"
			cmd = cmd & "actmny9     " & str_money & "   null,"
			cmd = cmd & "actmny10    " & str_money & "   null,"
			cmd = cmd & "actmny11    " & str_money & "   null,"
			cmd = cmd & "actmny12    " & str_money & "   null,"
			
			cmd = cmd & "actnum3     " & str_numeric & "(10,0)   null,"
			cmd = cmd & "actnum4     " & str_numeric & "(10,0)   null,"
			cmd = cmd & "actnum5     " & str_numeric & "(10,0)   null,"
			cmd = cmd & "actnum6     " & str_numeric & "(10,0)   null,"
			cmd = cmd & "actnum7     " & str_numeric & "(10,0)   null,"
			cmd = cmd & "actnum8     " & str_numeric & "(10,0)   null,"
			cmd = cmd & "actnum9     " & str_numeric & "(10,0)   null,"
			cmd = cmd & "actnum10    " & str_numeric & "(10,0)   null,"
			cmd = cmd & "actnum11    " & str_numeric & "(10,0)   null,"
			cmd = cmd & "actnum12    " & str_numeric & "(10,0)   null,"
			
			cmd = cmd & "actchk1     char(1)                 null,"
			cmd = cmd & "actchk2     char(1)                 null,"
			cmd = cmd & "actchk3     char(1)                 null,"
			cmd = cmd & "actchk4     char(1)                 null,"
			cmd = cmd & "actchk5     char(1)                 null,"
			cmd = cmd & "actchk6     char(1)                 null,"
			cmd = cmd & "actchk7     char(1)                 null,"
			cmd = cmd & "actchk8     char(1)                 null,"
			cmd = cmd & "actchk9     char(1)                 null,"
			cmd = cmd & "actchk10    char(1)                 null,"
			
			cmd = cmd & "acttxt1     " & str_varchar & "(255)   null,"
			cmd = cmd & "acttxt2     " & str_varchar & "(255)   null,"
			cmd = cmd & "acttxt3     " & str_varchar & "(255)   null,"
			cmd = cmd & "acttxt4     " & str_varchar & "(255)   null,"
			cmd = cmd & "acttxt5     " & str_varchar & "(255)   null"
			' acttxt5 ends without a comma and this fragment supplies it at its start, so the list
			' still has exactly one comma between columns; when adding or moving columns keep
			' that, with no comma before the closing parenthesis on actlook6.
			cmd = cmd & ",actlook4    char(6)                   null,"
			cmd = cmd & "actlook5    char(6)                    null,"
			cmd = cmd & "actlook6    char(6)                    null )"
			
			
			' str_tablespdata is joined directly after the closing parenthesis with no separator,
			' so any space it needs has to be inside its own text.
			cmd = cmd & str_tablespdata
			
			' The statement runs at once with no prepare step, and Len(cmd) passes its length in
			' characters as the text length argument.
			retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
			
			' Only SQL_ERROR counts as failure; any other return code, such as success with
			' information, falls to the Else branch and closes the statement.
			If retcode = SQL_ERROR Then
				' The extra parentheses turn each handle into an expression, so DescribeError
				' receives copies and cannot change ghdbc or ghstmt even if its parameters are
				' ByRef.
				DescribeError((ghdbc), (ghstmt))
				
			Else
				' SQL_CLOSE closes any open cursor and discards pending results but leaves the
				' statement handle allocated, so ghstmt stays usable for the next create; the
				' retcode from this call is not checked.
				retcode = SQLFreeStmt(ghstmt, SQL_CLOSE) ' Free the statement's resources                     
				
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Same pattern for audit_tasks, guarded by taskkey; the list adds times held as char(8) and
	''' ends with tasktype, taskremtim and tasklocatn after the numbered slots.
	''' </summary>
	Public Sub audit_tasks_create()
		
		' As with activities, only taskkey is probed, so a table that already exists keeps its
		' columns even if this list grows.
		If checkforcolumn("taskkey", "audit_tasks") = False Then
			cmd = "create table audit_tasks ("
			
			cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
			cmd = cmd & " changetype            char(6)                  null,"
			cmd = cmd & " changerowtype         char(6)                  null,"
			cmd = cmd & " changedate            " & str_date & "         null,"
			cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
			
			' Task fields follow the header; taskactid and taskactkey have the same char(10) and
			' numeric(13,0) types as actid and actkey in audit_actions, so a width change to one
			' pair may need the other.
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
			cmd = cmd & " taskcomm    " & str_varchar & "(4000)          null    ,"
			cmd = cmd & " taskcompfl  char(1)               null    ,"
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
			' Times are stored as eight-character text rather than a date type; the spaces after
			' the comma are only whitespace.
			cmd = cmd & " taskstrttm   char(8)                null,  "
			cmd = cmd & " taskduetim   char(8)                null,  "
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
			' Same comma split as in audit_actions: tasktxt5 has no trailing comma and tasklook4
			' opens with one.
			cmd = cmd & "tasktxt5     " & str_varchar & "(255)   null"
			cmd = cmd & ",tasklook4    char(6)                   null,"
			cmd = cmd & "tasklook5    char(6)                    null,"
			cmd = cmd & "tasklook6    char(6)                    null,"
			
			' These last three columns end the list, with the closing parenthesis on tasklocatn; a
			' column added after them must move that parenthesis and add a comma after tasklocatn.
			cmd = cmd & " tasktype            char(6)       NULL,"
			cmd = cmd & " taskremtim          char(8)       NULL,"
			cmd = cmd & " tasklocatn          char(50)      NULL )"
			
			cmd = cmd & str_tablespdata
			
			retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
			
			' Failure reporting and cleanup match audit_actions_create: on SQL_ERROR the handles
			' go to DescribeError as copies, otherwise the cursor on ghstmt is closed.
			If retcode = SQL_ERROR Then
				DescribeError((ghdbc), (ghstmt))
				
			Else
				retcode = SQLFreeStmt(ghstmt, SQL_CLOSE) ' Free the statement's resources                     
				
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Builds audit_media the same way, guarded by mediakey.
	''' </summary>
	Public Sub audit_media_create()
		
		' Probed by mediakey alone, so an existing audit_media is left untouched whatever columns
		' it has.
		If checkforcolumn("mediakey", "audit_media") = False Then
			cmd = "create table audit_media ("
			
			' Same five-column audit header as the other two tables, repeated here as its own
			' copy, so a change to one header must be made in all three.
			cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
			cmd = cmd & " changetype            char(6)                  null,"
			cmd = cmd & " changerowtype         char(6)                  null,"
			cmd = cmd & " changedate            " & str_date & "         null,"
			cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
			
			' Media fields follow the header, with mediakey as numeric(13,0) like the other key
			' columns.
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
			cmd = cmd & " mediapend         char(1)           null,"
			' mediapend and mediaupkey sit between the first group of numbered slots and
			' mediadate3, so column order here differs from the activity and task tables.
			cmd = cmd & " mediaupkey        " & str_numeric & " (13,0) null,"
			cmd = cmd & "mediadate3    " & str_date & "   null,"
			cmd = cmd & "mediadate4    " & str_date & "   null,"
			cmd = cmd & "mediadate5    " & str_date & "   null,"
			cmd = cmd & "mediadate6    " & str_date & "   null,"
			cmd = cmd & "mediadate7    " & str_date & "   null,"
			cmd = cmd & "mediadate8    " & str_date & "   null,"
			cmd = cmd & "mediadate9    " & str_date & "   null,"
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
			' vbTab separates the column name from its type here instead of spaces, and SQL treats
			' it as whitespace too; this column closes the list, so new media columns go before it
			' or take over its parenthesis.
			cmd = cmd & "mediaadesr" & vbTab & "char(30)    null  )"
			
			
			' As in the other two subs, the suffix follows the closing parenthesis with no
			' separator.
			cmd = cmd & str_tablespdata
			
			retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
			
			' Same handling as the other two subs; since all three share ghstmt, closing it here
			' leaves it ready for whichever create is called next.
			If retcode = SQL_ERROR Then
				DescribeError((ghdbc), (ghstmt))
				
			Else
				retcode = SQLFreeStmt(ghstmt, SQL_CLOSE) ' Free the statement's resources                     
				
			End If
		End If
		
	End Sub
End Module
