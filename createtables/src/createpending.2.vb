' Builds and runs the CREATE TABLE statements for relation_pending and corebio_pending, then
' grants default access on each new table. Each sub assembles its statement in the shared variable
' cmd, one column at a time. Type names, identity syntax and the trailing storage clause come from
' Profiles strings, so the same code produces DDL for whichever database profile is active. The
' statement then runs through ODBC32.SQLExecDirect on the shared statement handle ghstmt, and any
' SQL_ERROR is reported through DescribeError. Both subs then release the statement with
' SQLFreeStmt and call grant_default_tables, so they rely on ghdbc and ghstmt already being
' connected and allocated.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module createpending
	
	''' <summary>
	''' Creates relation_pending with relkey as its identity primary key. All other columns are
	''' nullable, including the generic date, money, number, check and text slots. The DDL is run
	''' once and is not checked for existence first, so a second call fails in the database and is
	''' only reported through DescribeError.
	''' </summary>
	Public Sub relation_pending_create()
		' Plain assignment rather than appending, so whatever text the previous statement left in
		' the shared cmd is discarded here.
		cmd = "create table relation_pending("
		' The identity keyword from Profiles sits between the numeric(13,0) type and not null.
		' This makes relkey the only non-nullable column and the one the primary key constraint at
		' the end refers to.
		cmd = cmd & " relkey      " & Profiles.str_numeric & "(13,0)         " & Profiles.str_identity & " not null,"
		cmd = cmd & " relid       char(10)              null,"
		cmd = cmd & " reldoc      char(1)               null,"
		cmd = cmd & " reldate     " & Profiles.str_date & "              null,"
		' Unlike the other columns, nullability here comes from two Profiles strings, one placed
		' before the default clause and one after it, instead of a literal null. The default value
		' is Membership.str_df_user, pasted verbatim inside default(...), so it must already be a
		' valid SQL expression.
		cmd = cmd & " reluserid   char(30) " & Profiles.str_SQLNull & " default(" & Membership.str_df_user & ") " & Profiles.str_OracleNull & ","
		cmd = cmd & " relugroup   char(1)               null,"
		cmd = cmd & " relrelatid  char(10)              null    ,"
		cmd = cmd & " relrevkey   " & Profiles.str_numeric & "(13,0)         null,"
		cmd = cmd & " relisa      char(6)               null,"
		cmd = cmd & " relwhose    char(6)               null,"
		cmd = cmd & " rellinkfil  char(2)               null    ,"
		cmd = cmd & " rellinkkey  " & Profiles.str_numeric & "(13,0)         null,"
		cmd = cmd & " relchldflg  char(1)               null,"
		cmd = cmd & " relrecruit  char(6)               null,"
		cmd = cmd & " relbirthdt  " & Profiles.str_date & "              null    ,"
		cmd = cmd & " relsex      char(1)               null    ,"
		cmd = cmd & " relstrtdat  " & Profiles.str_date & "              null,"
		cmd = cmd & " relstopdat  " & Profiles.str_date & "              null    ,"
		cmd = cmd & " relisagrp   char(6)               null,"
		cmd = cmd & " relwhogrp   char(6)               null,"
		cmd = cmd & " relsource   char(6)               null,"
		cmd = cmd & " reldnrflag  char(1)               null    ,"
		' Extra spaces inside a fragment are harmless to the SQL parser; only the comma at the end
		' of each fragment separates the columns.
		cmd = cmd & " relpoint    " & Profiles.str_numeric & "(10,0)                   null,"
		cmd = cmd & " reltitle    char(30)              null    ,"
		cmd = cmd & " rellast     char(55)              null    ,"
		cmd = cmd & " relfirst    char(30)              null    ,"
		cmd = cmd & " relmiddle   char(30)              null    ,"
		cmd = cmd & " relsuffix   char(30)              null    ,"
		cmd = cmd & " reltype     char(6)               null    ,"
		cmd = cmd & " relsortnam  char(30)              null    ,"
		cmd = cmd & " relfnum     char(2)               null,"
		cmd = cmd & " relcrdate   " & Profiles.str_date & "              null,"
		cmd = cmd & " relcomm     " & Profiles.str_varchar & "(4000)          null    ,"
		cmd = cmd & " reldate1    " & Profiles.str_date & "              null,"
		cmd = cmd & " reldate2    " & Profiles.str_date & "              null,"
		cmd = cmd & " relmny1     " & Profiles.str_money & "                 null,"
		cmd = cmd & " relmny2     " & Profiles.str_money & "                 null,"
		cmd = cmd & " relnum1     " & Profiles.str_numeric & "(10,0)         null,"
		cmd = cmd & " relnum2     " & Profiles.str_numeric & "(10,0)         null,"
		cmd = cmd & " relyesno    char(1)   null,"
		cmd = cmd & " rellook1    char(6)               null,"
		cmd = cmd & " rellook2    char(6)               null,"
		cmd = cmd & " rellook3    char(6)               null,"
		cmd = cmd & " reltext     " & Profiles.str_varchar & "(255)          null,"
		cmd = cmd & " relpend         char(1)                       null,"
		cmd = cmd & " relpubfl    char(1)                null,"
		cmd = cmd & " relothcrd   char(1)   null,"
		cmd = cmd & " relcontfl   char(1)               null,"
		cmd = cmd & " reljntid    char(10)              null,"
		cmd = cmd & " reljntkey   " & Profiles.str_numeric & "(13,0)         null,"
		cmd = cmd & " relbirthyr  char(4)  null,"
		cmd = cmd & " relbirthmn  char(2)  null,"
		cmd = cmd & " relbirthdy  char(2)  null,"
		cmd = cmd & " relupkey    " & Profiles.str_numeric & "(13,0)         null,"
		' From here on the fragments have no leading space. They still parse only because every
		' preceding fragment ends with a comma, so the comma alone separates the tokens.
		cmd = cmd & "reldate3    " & Profiles.str_date & "   null,"
		cmd = cmd & "reldate4    " & Profiles.str_date & "   null,"
		cmd = cmd & "reldate5    " & Profiles.str_date & "   null,"
		cmd = cmd & "reldate6    " & Profiles.str_date & "   null,"
		cmd = cmd & "reldate7    " & Profiles.str_date & "   null,"
		cmd = cmd & "reldate8    " & Profiles.str_date & "   null,"
		cmd = cmd & "reldate9    " & Profiles.str_date & "   null,"
		cmd = cmd & "reldte10    " & Profiles.str_date & "   null,"
		cmd = cmd & "reldte11    " & Profiles.str_date & "   null,"
		cmd = cmd & "reldte12    " & Profiles.str_date & "   null,"
		cmd = cmd & "relmny3     " & Profiles.str_money & "   null,"
		cmd = cmd & "relmny4     " & Profiles.str_money & "   null,"
		cmd = cmd & "relmny5     " & Profiles.str_money & "   null,"
		cmd = cmd & "relmny6     " & Profiles.str_money & "   null,"
		cmd = cmd & "relmny7     " & Profiles.str_money & "   null,"
		cmd = cmd & "relmny8     " & Profiles.str_money & "   null,"
		cmd = cmd & "relmny9     " & Profiles.str_money & "   null,"
		cmd = cmd & "relmny10    " & Profiles.str_money & "   null,"
		cmd = cmd & "relmny11    " & Profiles.str_money & "   null,"
		cmd = cmd & "relmny12    " & Profiles.str_money & "   null,"
		cmd = cmd & "relnum3     " & Profiles.str_numeric & "(10,0)   null,"
		cmd = cmd & "relnum4     " & Profiles.str_numeric & "(10,0)   null,"
		cmd = cmd & "relnum5     " & Profiles.str_numeric & "(10,0)   null,"
		cmd = cmd & "relnum6     " & Profiles.str_numeric & "(10,0)   null,"
		cmd = cmd & "relnum7     " & Profiles.str_numeric & "(10,0)   null,"
		cmd = cmd & "relnum8     " & Profiles.str_numeric & "(10,0)   null,"
		cmd = cmd & "relnum9     " & Profiles.str_numeric & "(10,0)   null,"
		cmd = cmd & "relnum10    " & Profiles.str_numeric & "(10,0)   null,"
		cmd = cmd & "relnum11    " & Profiles.str_numeric & "(10,0)   null,"
		cmd = cmd & "relnum12    " & Profiles.str_numeric & "(10,0)   null,"
		' Each check column defaults to 'N', so an insert that omits it stores 'N' rather than
		' null. The default clause comes before null, an order that works for the dialects
		' Profiles targets.
		cmd = cmd & "relchk1     char(1) default('N')     null,"
		cmd = cmd & "relchk2     char(1) default('N')     null,"
		cmd = cmd & "relchk3     char(1) default('N')     null,"
		cmd = cmd & "relchk4     char(1) default('N')     null,"
		cmd = cmd & "relchk5     char(1) default('N')     null,"
		cmd = cmd & "relchk6     char(1) default('N')     null,"
		cmd = cmd & "relchk7     char(1) default('N')     null,"
		cmd = cmd & "relchk8     char(1) default('N')     null,"
		cmd = cmd & "relchk9     char(1) default('N')     null,"
		cmd = cmd & "relchk10    char(1) default('N')     null,"
		cmd = cmd & "reltxt1     " & Profiles.str_varchar & "(255)   null,"
		cmd = cmd & "reltxt2     " & Profiles.str_varchar & "(255)   null,"
		cmd = cmd & "reltxt3     " & Profiles.str_varchar & "(255)   null,"
		cmd = cmd & "reltxt4     " & Profiles.str_varchar & "(255)   null,"
		cmd = cmd & "reltxt5     " & Profiles.str_varchar & "(255)   null,"
		' Chr(9) inserts a tab between the column name and its type; SQL treats a tab as ordinary
		' whitespace, so it works like the spaces used elsewhere.
		cmd = cmd & "reladesrc" & Chr(9) & "char(30)    null,"
		cmd = cmd & "relrank    char(1)     null,"
		' The last column fragment ended with a comma, so the constraint clause follows as another
		' table element. Its closing parenthesis ends the column list, which the opening "create
		' table relation_pending(" started.
		cmd = cmd & " constraint pk_relation_pending primary key (relkey) )"
		' The storage clause from Profiles is appended after the closing parenthesis, so it must
		' be text that is valid after a table definition for the active database.
		cmd = cmd & Profiles.str_tablespdata
		' The full statement and its character length go to SQLExecDirect in one call; no
		' parameters are bound, so every value is inlined in the text.
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		' Only SQL_ERROR is treated as a failure; any other return code, such as success with
		' information, passes on silently.
		If retcode = ODBC32.SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		' SQLFreeStmt with option 0 closes the statement but keeps the handle. The next sub can
		' then reuse ghstmt without allocating a new one.
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
		' Runs whether or not the create succeeded, because retcode is not checked again; if the
		' table was not created, the grant call is attempted on a missing table.
		grant_default_tables("relation_pending")
	End Sub
	''' <summary>
	''' Creates corebio_pending with corekey as its identity primary key. It follows the same build,
	''' run, free and grant sequence as relation_pending_create, using the same shared cmd, retcode
	''' and ghstmt.
	''' </summary>
	Public Sub corebio_pending_create()
		cmd = "create table corebio_pending ("
		cmd = cmd & " corekey      " & Profiles.str_numeric & "(13,0) " & Profiles.str_identity & " not null,"
		cmd = cmd & " coreid       char(10)              null,"
		cmd = cmd & " coredoc      char(1)               null,"
		cmd = cmd & " coredate     " & Profiles.str_date & "      null,"
		' Here the user column uses the varchar type from Profiles with a literal null after the
		' default, rather than the two Profiles nullability strings used for reluserid.
		cmd = cmd & " coreuserid   " & Profiles.str_varchar & "(30)  default(" & Membership.str_df_user & ") null,"
		cmd = cmd & " coreugroup   char(1)               null,"
		cmd = cmd & " coreconst    char(6)               null,"
		cmd = cmd & " coresex      char(1)               null    ,"
		cmd = cmd & " coremaritl   char(6)               null,"
		cmd = cmd & " corechflag   char(2)               null    ,"
		cmd = cmd & " corechnum    char(2)               null    ,"
		cmd = cmd & " corebirthd   " & Profiles.str_date & "      null    ,"
		cmd = cmd & " coressnum    " & Profiles.str_varchar & "(240)               null    ,"
		cmd = cmd & " corealtid    char(20)              null    ,"
		cmd = cmd & " coreparpyr   char(4)               null    ,"
		cmd = cmd & " coreparsch   char(6)               null,"
		cmd = cmd & " coreprefyr   char(4)               null    ,"
		cmd = cmd & " coreprfsch   char(6)               null,"
		cmd = cmd & " coreethnic   char(6)               null,"
		cmd = cmd & " coreindust   char(6)               null,"
		cmd = cmd & " corefntype   char(6)               null,"
		cmd = cmd & " coretotemp   " & Profiles.str_numeric & "(10,0)               null,"
		cmd = cmd & " corekwnemp   " & Profiles.str_numeric & "(10,0)               null,"
		cmd = cmd & " corealmemp   " & Profiles.str_numeric & "(10,0)               null,"
		cmd = cmd & " corerlkey1   " & Profiles.str_numeric & "(13,0)         null,"
		cmd = cmd & " corerlkey2   " & Profiles.str_numeric & "(13,0)         null,"
		cmd = cmd & " corecorpid   char(10)              null    ,"
		cmd = cmd & " coreallsub   " & Profiles.str_numeric & "(10,0)               null,"
		cmd = cmd & " corekwnsub   " & Profiles.str_numeric & "(10,0)               null,"
		cmd = cmd & " corepropm1   char(2)               null    ,"
		cmd = cmd & " corepropd1   char(2)               null    ,"
		cmd = cmd & " corepropm2   char(2)               null    ,"
		cmd = cmd & " corepropd2   char(2)               null    ,"
		cmd = cmd & " corepropm3   char(2)               null    ,"
		cmd = cmd & " corepropd3   char(2)               null    ,"
		cmd = cmd & " corepropm4   char(2)               null    ,"
		cmd = cmd & " corepropd4   char(2)               null    ,"
		cmd = cmd & " corecrdate   " & Profiles.str_date & "              null    ,"
		cmd = cmd & " corecfae     char(6)               null,"
		cmd = cmd & " coresource   char(6)               null,"
		cmd = cmd & " coremduem1   char(2)               null    ,"
		cmd = cmd & " coremdued1   char(2)               null    ,"
		cmd = cmd & " coremduem2   char(2)               null    ,"
		cmd = cmd & " coremdued2   char(2)               null    ,"
		cmd = cmd & " coremduem3   char(2)               null    ,"
		cmd = cmd & " coremdued3   char(2)               null    ,"
		cmd = cmd & " coremduem4   char(2)               null    ,"
		cmd = cmd & " coremdued4   char(2)               null    ,"
		cmd = cmd & " corerest     char(6)               null,"
		cmd = cmd & " corettlbar   char(60)              null    ,"
		cmd = cmd & " corepoint    " & Profiles.str_numeric & "(10,0)               null    ,"
		cmd = cmd & " coremxamt1   " & Profiles.str_money & "                 null    ,"
		cmd = cmd & " coremnamt1   " & Profiles.str_money & "                 null    ,"
		cmd = cmd & " coremrat1    char(3)               null    ,"
		cmd = cmd & " coremnamt2   " & Profiles.str_money & "                 null    ,"
		cmd = cmd & " coremxamt2   " & Profiles.str_money & "                 null    ,"
		cmd = cmd & " coremrat2    char(3)               null    ,"
		cmd = cmd & " coremnamt3   " & Profiles.str_money & "                 null    ,"
		cmd = cmd & " coremxamt3   " & Profiles.str_money & "                 null    ,"
		cmd = cmd & " coremrat3    char(3)               null    ,"
		cmd = cmd & " corelattr    char(1)               null,"
		cmd = cmd & " corebcntry   char(6)               null,"
		cmd = cmd & " coretbltyp   char(6)               null,"
		cmd = cmd & " coreanon     char(1)               null,"
		cmd = cmd & " corefnum     char(2)               null,"
		cmd = cmd & " corecomm   " & Profiles.str_varchar & "(4000)            null,"
		cmd = cmd & " matchcomm  " & Profiles.str_varchar & "(255)             null,"
		cmd = cmd & " coreactive char(1)                  null,"
		cmd = cmd & " corequidm  char(1)                  null,"
		cmd = cmd & " coregrnpyr char(4)                  null,"
		cmd = cmd & " coreacctnm " & Profiles.str_varchar & "(80)              null,"
		cmd = cmd & " coredate1 " & Profiles.str_date & "     null,"
		cmd = cmd & " coredate2 " & Profiles.str_date & "      null,"
		cmd = cmd & " coremny1  " & Profiles.str_money & "     null,"
		cmd = cmd & " coremny2  " & Profiles.str_money & "     null,"
		' The space between the numeric type name and (10,0) is accepted by SQL, so this defines
		' the same type as the other (10,0) columns.
		cmd = cmd & " corenum1  " & Profiles.str_numeric & " (10,0) null,"
		cmd = cmd & " corenum2  " & Profiles.str_numeric & " (10,0) null,"
		cmd = cmd & " coreyesno     char(1)      null,"
		cmd = cmd & " corelook1     char(6)      null,"
		cmd = cmd & " corelook2     char(6)      null,"
		cmd = cmd & " corelook3     char(6)      null,"
		' Trailing spaces after the comma only pad the text; they do not change the statement.
		cmd = cmd & " coretext      " & Profiles.str_varchar & "(255) null,   "
		cmd = cmd & " corepublsh    char(1)      null,"
		cmd = cmd & " coremtchid    char(10)         null,   "
		cmd = cmd & " coreuserec            char(30)   null,"
		cmd = cmd & " corepwdec     " & Profiles.str_varchar & "(240)   null,"
		cmd = cmd & " corepub00     char(1)      null,"
		cmd = cmd & " corepub01     char(1)      null,"
		cmd = cmd & " corepub02     char(1)      null,"
		cmd = cmd & " corepub03     char(1)      null,"
		cmd = cmd & " corepub04     char(1)      null,"
		cmd = cmd & " corepub05     char(1)      null,"
		cmd = cmd & " corepub06     char(1)      null,"
		cmd = cmd & " corepub07     char(1)      null,"
		cmd = cmd & " corepub08     char(1)      null,"
		cmd = cmd & " corepub26     char(1)      null,"
		cmd = cmd & " corepub28     char(1)      null,"
		cmd = cmd & " corejoint     char(1)      null,"
		cmd = cmd & " corespcrd     char(1)      null,"
		cmd = cmd & " coreothcrd    char(1)      null,"
		cmd = cmd & " coreretmfl    char(1)      null,"
		cmd = cmd & " corespmfl     char(1)      null,"
		' Spaces before a precision in parentheses are valid, so this is numeric(13,0) like the
		' other key columns.
		cmd = cmd & " corempkey     " & Profiles.str_numeric & " (13,0)    null,"
		cmd = cmd & " corebrthyr    char(4)  null,"
		cmd = cmd & " corebrthmn    char(2)  null,"
		cmd = cmd & " corebrthdy    char(2)  null,"
		cmd = cmd & " corehintec    " & Profiles.str_varchar & "(60)  null,"
		cmd = cmd & " coreanswec    " & Profiles.str_varchar & "(30)  null,"
		cmd = cmd & " coreupkey     " & Profiles.str_numeric & "(13,0)         null,"
		cmd = cmd & " corepend      char(1)      null,"
		cmd = cmd & " core1passw    char(1)      null,"
		cmd = cmd & " coreltmout    " & Profiles.str_date & "     null,"
		cmd = cmd & " corestmout    " & Profiles.str_date & "     null,"
		cmd = cmd & " coreattmpt    " & Profiles.str_numeric & "(3,0) null,"
		cmd = cmd & " corepub09     char(1)      null,"
		cmd = cmd & " corepub81     char(1)      null,"
		cmd = cmd & " corepub69     char(1)      null,"
		cmd = cmd & "coredate3    " & Profiles.str_date & "   null,"
		cmd = cmd & "coredate4    " & Profiles.str_date & "   null,"
		cmd = cmd & "coredate5    " & Profiles.str_date & "   null,"
		cmd = cmd & "coredate6    " & Profiles.str_date & "   null,"
		cmd = cmd & "coredate7    " & Profiles.str_date & "   null,"
		cmd = cmd & "coredate8    " & Profiles.str_date & "   null,"
		cmd = cmd & "coredate9    " & Profiles.str_date & "   null,"
		cmd = cmd & "coredte10    " & Profiles.str_date & "   null,"
		cmd = cmd & "coredte11    " & Profiles.str_date & "   null,"
		cmd = cmd & "coredte12    " & Profiles.str_date & "   null,"
		cmd = cmd & "coremny3     " & Profiles.str_money & "   null,"
		cmd = cmd & "coremny4     " & Profiles.str_money & "   null,"
		cmd = cmd & "coremny5     " & Profiles.str_money & "   null,"
		cmd = cmd & "coremny6     " & Profiles.str_money & "   null,"
		cmd = cmd & "coremny7     " & Profiles.str_money & "   null,"
		cmd = cmd & "coremny8     " & Profiles.str_money & "   null,"
		cmd = cmd & "coremny9     " & Profiles.str_money & "   null,"
		cmd = cmd & "coremny10    " & Profiles.str_money & "   null,"
		cmd = cmd & "coremny11    " & Profiles.str_money & "   null,"
		cmd = cmd & "coremny12    " & Profiles.str_money & "   null,"
		cmd = cmd & "corenum3     " & Profiles.str_numeric & "(10,0)   null,"
		cmd = cmd & "corenum4     " & Profiles.str_numeric & "(10,0)   null,"
		cmd = cmd & "corenum5     " & Profiles.str_numeric & "(10,0)   null,"
		cmd = cmd & "corenum6     " & Profiles.str_numeric & "(10,0)   null,"
		cmd = cmd & "corenum7     " & Profiles.str_numeric & "(10,0)   null,"
		cmd = cmd & "corenum8     " & Profiles.str_numeric & "(10,0)   null,"
		cmd = cmd & "corenum9     " & Profiles.str_numeric & "(10,0)   null,"
		cmd = cmd & "corenum10    " & Profiles.str_numeric & "(10,0)   null,"
		cmd = cmd & "corenum11    " & Profiles.str_numeric & "(10,0)   null,"
		cmd = cmd & "corenum12    " & Profiles.str_numeric & "(10,0)   null,"
		' As in relation_pending, the ten check columns default to 'N' and stay nullable.
		cmd = cmd & "corechk1     char(1) default('N')      null,"
		cmd = cmd & "corechk2     char(1) default('N')      null,"
		cmd = cmd & "corechk3     char(1) default('N')      null,"
		cmd = cmd & "corechk4     char(1) default('N')      null,"
		cmd = cmd & "corechk5     char(1) default('N')      null,"
		cmd = cmd & "corechk6     char(1) default('N')      null,"
		cmd = cmd & "corechk7     char(1) default('N')      null,"
		cmd = cmd & "corechk8     char(1) default('N')      null,"
		cmd = cmd & "corechk9     char(1) default('N')      null,"
		cmd = cmd & "corechk10    char(1) default('N')      null,"
		cmd = cmd & "coretxt1     " & Profiles.str_varchar & "(255)   null,"
		cmd = cmd & "coretxt2     " & Profiles.str_varchar & "(255)   null,"
		cmd = cmd & "coretxt3     " & Profiles.str_varchar & "(255)   null,"
		cmd = cmd & "coretxt4     " & Profiles.str_varchar & "(255)   null,"
		' This fragment ends without a comma, and the next one starts with it. A column inserted
		' between these two lines must keep exactly one comma on each side, or the statement will
		' not parse.
		cmd = cmd & "coretxt5     " & Profiles.str_varchar & "(255)   null"
		cmd = cmd & ",corelook4    char(6)                   null,"
		cmd = cmd & "corelook5    char(6)                    null,"
		cmd = cmd & "corelook6    char(6)                    null,"
		cmd = cmd & "coreocdin    " & Profiles.str_date & "     null,"
		cmd = cmd & " corealtid2            char(20)                  null    ,"
		cmd = cmd & " corealtid3            char(10)                  null    ,"
		cmd = cmd & " corealtid4            char(10)                  null    ,"
		cmd = cmd & " corealtid5            char(20)                  null,    "
		' A tab separates the name from the type in these columns; the database reads it as plain
		' whitespace.
		cmd = cmd & " coreadesrc" & Chr(9) & "char(30)    null,"
		cmd = cmd & " coreuserip" & Chr(9) & "char(40)    null,"
		cmd = cmd & " corephoto     char(1)     null,"
		cmd = cmd & "coreyercpt  char(1)    null,"
		' Tabs appear on both sides of the type, and the type name is written as Char with a
		' capital C. SQL keywords are not case sensitive, so this is the same char type as
		' elsewhere.
		cmd = cmd & "corecolsta" & Chr(9) & " Char(6)" & Chr(9) & "null,"
		cmd = cmd & "coredefdiv" & Chr(9) & " Char(12)" & Chr(9) & "null,"
		cmd = cmd & "coreisrcpt" & Chr(9) & " Char(1)" & Chr(9) & "null,"
		cmd = cmd & "corelang" & Chr(9) & " Char(6)" & Chr(9) & "null,"
		' The date type from Profiles is wrapped in a tab and spaces, so the same date type is
		' used on every profile.
		cmd = cmd & "corestatdt" & Chr(9) & " " & Profiles.str_date & " null,"
		cmd = cmd & "corestatus" & Chr(9) & " Char(6)" & Chr(9) & "null,"
		' The last column ends with a comma, which the constraint clause that follows needs as its
		' separator.
		cmd = cmd & "coreddivnm  " & Profiles.str_varchar & "(120)  null, "

		' Closes both the primary key column list and the table's column list, so the two closing
		' parentheses are required together.
		cmd = cmd & " constraint pk_corebio_pending primary key (corekey))"
		cmd = cmd & Profiles.str_tablespdata
		' DoEvents runs pending Windows Forms messages before the call that may block, keeping the
		' window responsive. Any handler that runs here shares cmd, retcode and ghstmt, so it must
		' not start another statement on this handle.
		System.Windows.Forms.Application.DoEvents()
		' Runs the whole corebio_pending DDL in one call, passing its length the same way as
		' relation_pending_create.
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		' As above, only SQL_ERROR goes to DescribeError, which receives both the connection and
		' statement handles for the error details.
		If retcode = ODBC32.SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		' Closes the statement with option 0 so ghstmt stays allocated for whatever statement runs
		' next on it.
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
		' Grants are applied even after a failed create, because the create's return code is not
		' checked before this call.
		grant_default_tables("corebio_pending")
	End Sub
End Module
