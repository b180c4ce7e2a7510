' Builds and runs the DDL for two audit tables, audit_corebio and audit_name. Each table is made
' from one long CREATE TABLE string assembled in the shared variable cmd. Column types come from
' string members such as str_numeric, str_date, str_varchar, str_money and str_identity, and the
' storage suffix comes from str_tablespdata, so the type spelling emitted is whatever those
' members hold. Each routine sends its finished text through the ODBC call SQLExecDirect on the
' shared statement handle ghstmt; it reports a failure through DescribeError with the connection
' handle ghdbc, and otherwise closes the statement. Because cmd, retcode and ghstmt are shared,
' the handles must be allocated before either routine runs, and the two must not run at the same
' time.
Option Strict Off
Option Explicit On

Partial Module audit_tables
	
	
	
	''' <summary>
	''' Creates audit_corebio in a single statement and returns nothing. Nothing here checks whether
	''' the table already exists, so a second run depends on the database's answer, which goes to
	''' DescribeError when it is SQL_ERROR.
	''' </summary>
	Public Sub audit_corebio_create()
		
		' create the audit_corebio table. 
		cmd = "create table audit_corebio ("
		' The first five columns form an audit header that audit_name repeats. primarykey is the
		' only NOT NULL column, and its value comes from the identity clause in str_identity, so
		' inserts should leave it out. numeric(13,0) holds whole numbers of up to 13 digits, that
		' is, up to 9,999,999,999,999.
		cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
		' char(6) is fixed width: a shorter value is stored padded with trailing spaces to six
		' characters. Comparisons or joins against these codes must therefore allow for the
		' padding.
		cmd = cmd & " changetype            char(6)                  null,"
		cmd = cmd & " changerowtype         char(6)                  null,"
		cmd = cmd & " changedate            " & str_date & "         null,"
		cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
		' corekey uses the same numeric(13,0) width as primarykey, so any key of up to 13 digits
		' fits without loss.
		cmd = cmd & " corekey               " & str_numeric & "(13,0) null,"
		cmd = cmd & " coreid                char(10)                  null,"
		cmd = cmd & " coredoc               char(1)                   null,"
		cmd = cmd & " coredate              " & str_date & "          null,"
		cmd = cmd & " coreuserid            " & str_varchar & "(30)   null,"
		cmd = cmd & " coreugroup            char(1)                   null,"
		cmd = cmd & " coreconst             char(6)                   null,"
		cmd = cmd & " coresex               char(1)                   null    ,"
		cmd = cmd & " coremaritl            char(6)                   null,"
		cmd = cmd & " corechflag            char(2)                   null    ,"
		cmd = cmd & " corechnum             char(2)                   null    ,"
		cmd = cmd & " corebirthd            " & str_date & "          null    ,"
		cmd = cmd & " coressnum             " & str_varchar & "(240)  null,"
		cmd = cmd & " corealtid             char(20)                  null    ,"
		cmd = cmd & " coreparpyr            char(4)                   null    ,"
		cmd = cmd & " coreparsch            char(6)                   null,"
		cmd = cmd & " coreprefyr            char(4)                   null    ,"
		cmd = cmd & " coreprfsch            char(6)                   null,"
		cmd = cmd & " coreethnic            char(6)                   null,"
		cmd = cmd & " coreindust            char(6)                   null,"
		cmd = cmd & " corefntype            char(6)                   null,"
		' numeric(10,0) accepts whole numbers up to 9,999,999,999; a scale of 0 leaves no room for
		' decimal places.
		cmd = cmd & " coretotemp            " & str_numeric & "(10,0) null,"
		cmd = cmd & " corekwnemp            " & str_numeric & "(10,0) null,"
		cmd = cmd & " corealmemp            " & str_numeric & "(10,0) null,"
		cmd = cmd & " corerlkey1            " & str_numeric & "(13,0) null,"
		cmd = cmd & " corerlkey2            " & str_numeric & "(13,0) null,"
		cmd = cmd & " corecorpid            char(10)                  null    ,"
		cmd = cmd & " coreallsub            " & str_numeric & "(10,0) null,"
		cmd = cmd & " corekwnsub            " & str_numeric & "(10,0) null,"
		cmd = cmd & " corepropm1            char(2)               null    ,"
		cmd = cmd & " corepropd1            char(2)               null    ,"
		cmd = cmd & " corepropm2            char(2)               null    ,"
		cmd = cmd & " corepropd2            char(2)               null    ,"
		cmd = cmd & " corepropm3            char(2)               null    ,"
		cmd = cmd & " corepropd3            char(2)               null    ,"
		cmd = cmd & " corepropm4            char(2)               null    ,"
		cmd = cmd & " corepropd4            char(2)               null    ,"
		cmd = cmd & " corecrdate            " & str_date & "          null    ,"
		cmd = cmd & " corecfae              char(6)                   null,"
		cmd = cmd & " coresource            char(6)                   null,"
		cmd = cmd & " coremduem1            char(2)               null    ,"
		cmd = cmd & " coremdued1            char(2)               null    ,"
		cmd = cmd & " coremduem2            char(2)               null    ,"
		cmd = cmd & " coremdued2            char(2)               null    ,"
		cmd = cmd & " coremduem3            char(2)               null    ,"
		cmd = cmd & " coremdued3            char(2)               null    ,"
		cmd = cmd & " coremduem4            char(2)               null    ,"
		cmd = cmd & " coremdued4            char(2)               null    ,"
		cmd = cmd & " corerest              char(6)                   null,"
		cmd = cmd & " corettlbar            char(60)              null    ,"
		cmd = cmd & " corepoint             " & str_numeric & "(10,0) null    ,"
		' Amount columns take their whole type text from str_money, so their precision is whatever
		' that member names, not something fixed here.
		cmd = cmd & " coremxamt1            " & str_money & "         null    ,"
		cmd = cmd & " coremnamt1            " & str_money & "         null    ,"
		cmd = cmd & " coremrat1             char(3)               null    ,"
		cmd = cmd & " coremnamt2            " & str_money & "         null    ,"
		cmd = cmd & " coremxamt2            " & str_money & "         null    ,"
		cmd = cmd & " coremrat2             char(3)                   null    ,"
		cmd = cmd & " coremnamt3            " & str_money & "         null    ,"
		cmd = cmd & " coremxamt3            " & str_money & "         null    ,"
		cmd = cmd & " coremrat3             char(3)                   null    ,"
		cmd = cmd & " corelattr             char(1)                   null,"
		cmd = cmd & " corebcntry            char(6)                   null,"
		cmd = cmd & " coretbltyp            char(6)                   null,"
		cmd = cmd & " coreanon              char(1)               null,"
		cmd = cmd & " corefnum              char(2)               null,"
		' The length is written into each fragment after str_varchar, so str_varchar supplies only
		' the type name. Changing a width, such as 4000 here, means editing this fragment alone.
		cmd = cmd & " corecomm              " & str_varchar & "(4000) null,"
		cmd = cmd & " matchcomm             " & str_varchar & "(255)  null,"
		cmd = cmd & " coreactive            char(1)                   null,"
		cmd = cmd & " corequidm             char(1)                   null,"
		cmd = cmd & " coregrnpyr            char(4)                   null,"
		cmd = cmd & " coreacctnm            " & str_varchar & "(80)   null,"
		cmd = cmd & " coredate1             " & str_date & "          null,"
		cmd = cmd & " coredate2             " & str_date & "          null,"
		cmd = cmd & " coremny1              " & str_money & "         null,"
		cmd = cmd & " coremny2              " & str_money & "         null,"
		cmd = cmd & " corenum1              " & str_numeric & "(10,0) null,"
		cmd = cmd & " corenum2              " & str_numeric & "(10,0) null,"
		cmd = cmd & " coreyesno             char(1)               null,"
		cmd = cmd & " corelook1             char(6)               null,"
		cmd = cmd & " corelook2             char(6)               null,"
		cmd = cmd & " corelook3             char(6)               null,"
		' The space between str_varchar and "(255)" yields the type name, a space, then the
		' length, which SQL still reads as a length on the type.
		cmd = cmd & " coretext              " & str_varchar & " (255) null,"
		cmd = cmd & " corepublsh            char(1)               null, "
		cmd = cmd & " coremtchid            char(10)              null,"
		cmd = cmd & " coreuserec            char(30)   null,"
		cmd = cmd & " corepwdec             " & str_varchar & "(240)   null,"
		cmd = cmd & " corepub00             char(1)        null,"
		cmd = cmd & " corepub01             char(1)        null,"
		cmd = cmd & " corepub02             char(1)        null,"
		cmd = cmd & " corepub03             char(1)        null,"
		cmd = cmd & " corepub04             char(1)        null,"
		cmd = cmd & " corepub05             char(1)        null,"
		cmd = cmd & " corepub06             char(1)        null,"
		cmd = cmd & " corepub07             char(1)        null,"
		cmd = cmd & " corepub08             char(1)        null,"
		cmd = cmd & " corepub26             char(1)        null,"
		cmd = cmd & " corepub28             char(1)        null,"
		cmd = cmd & " corejoint             char(1)        null,"
		cmd = cmd & " corespcrd             char(1)        null,"
		cmd = cmd & " coreothcrd            char(1)        null, "
		cmd = cmd & " coreretmfl            char(1)        null,"
		cmd = cmd & " corespmfl             char(1)        null,"
		cmd = cmd & " corempkey             " & str_numeric & " (13,0)    null,"
		cmd = cmd & " corebrthyr            char(4)  null,"
		cmd = cmd & " corebrthmn            char(2)  null,"
		cmd = cmd & " corebrthdy            char(2)  null,"
		cmd = cmd & " corehintec            " & str_varchar & "(60)  null,"
		cmd = cmd & " coreanswec            " & str_varchar & "(30)  null,"
		cmd = cmd & " coreupkey             " & str_numeric & "(13,0) null,"
		cmd = cmd & " corepend              char(1)          null,"
		cmd = cmd & " core1passw            char(1)          null, "
		cmd = cmd & " coreltmout            " & str_date & "     null,"
		cmd = cmd & " corestmout            " & str_date & "     null,"
		cmd = cmd & " coreattmpt            " & str_numeric & "(3,0)     null,"
		cmd = cmd & " corepub09             char(1)        null,"
		cmd = cmd & " corepub81             char(1)        null,"
		cmd = cmd & " corepub69             char(1)        null,"
		
		' From here on, the fragments carry no leading space. They still parse because each
		' previous fragment ends with a comma, which separates the column definitions on its own.
		' A new fragment added after one that ends without a comma would need its own leading
		' space or comma.
		cmd = cmd & "coredate3    " & str_date & "   null,"
		cmd = cmd & "coredate4    " & str_date & "   null,"
		cmd = cmd & "coredate5    " & str_date & "   null,"
		cmd = cmd & "coredate6    " & str_date & "   null,"
		cmd = cmd & "coredate7    " & str_date & "   null,"
		cmd = cmd & "coredate8    " & str_date & "   null,"
		cmd = cmd & "coredate9    " & str_date & "   null,"
		cmd = cmd & "coredte10    " & str_date & "   null,"
		cmd = cmd & "coredte11    " & str_date & "   null,"
		cmd = cmd & "coredte12    " & str_date & "   null,"
		cmd = cmd & "coremny3     " & str_money & "   null,"
		cmd = cmd & "coremny4     " & str_money & "   null,"
		cmd = cmd & "coremny5     " & str_money & "   null,"
		cmd = cmd & "coremny6     " & str_money & "   null,"
		cmd = cmd & "coremny7     " & str_money & "   null,"
		cmd = cmd & "coremny8     " & str_money & "   null,"
		cmd = cmd & "coremny9     " & str_money & "   null,"
		cmd = cmd & "coremny10    " & str_money & "   null,"
		cmd = cmd & "coremny11    " & str_money & "   null,"
		cmd = cmd & "coremny12    " & str_money & "   null,"
		cmd = cmd & "corenum3     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "corenum4     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "corenum5     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "corenum6     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "corenum7     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "corenum8     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "corenum9     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "corenum10    " & str_numeric & "(10,0)   null,"
		cmd = cmd & "corenum11    " & str_numeric & "(10,0)   null,"
		cmd = cmd & "corenum12    " & str_numeric & "(10,0)   null,"
		cmd = cmd & "corechk1     char(1)           null,"
		cmd = cmd & "corechk2     char(1)           null,"
		cmd = cmd & "corechk3     char(1)           null,"
		cmd = cmd & "corechk4     char(1)           null,"
		cmd = cmd & "corechk5     char(1)           null,"
		cmd = cmd & "corechk6     char(1)           null,"
		cmd = cmd & "corechk7     char(1)           null,"
		cmd = cmd & "corechk8     char(1)           null,"
		cmd = cmd & "corechk9     char(1)           null,"
		cmd = cmd & "corechk10    char(1)           null,"
		cmd = cmd & "coretxt1     " & str_varchar & "(255)   null,"
		cmd = cmd & "coretxt2     " & str_varchar & "(255)   null,"
		cmd = cmd & "coretxt3     " & str_varchar & "(255)   null,"
		cmd = cmd & "coretxt4     " & str_varchar & "(255)   null,"
		' coretxt5 ends without a comma, and the next fragment starts with one, so the separator
		' is still present. When moving or removing either line, keep the pair together.
		cmd = cmd & "coretxt5     " & str_varchar & "(255)   null"
		cmd = cmd & ",corelook4    char(6)                   null,"
		cmd = cmd & "corelook5    char(6)                    null,"
		cmd = cmd & "corelook6    char(6)                    null,"
		
		' Blank source lines add nothing to cmd; the column list continues straight on from
		' corelook6.
		cmd = cmd & "coreocdin    " & str_date & "     null,"
		cmd = cmd & " corealtid2            char(20)                  null    ,"
		cmd = cmd & " corealtid3            char(10)                  null    ,"
		cmd = cmd & " corealtid4            char(10)                  null    ,"
		cmd = cmd & " corealtid5            char(20)                  null    ,"
		
		' The gaps inside these strings are tab characters, which SQL treats as ordinary
		' whitespace between the column name and its type.
		cmd = cmd & " coreadesrc	char(30)    null,"
		cmd = cmd & " coreuserip	char(40)    null,"
		cmd = cmd & " corephoto     char(1)     null,"
		cmd = cmd & "coreyercpt  char(1)    null,"
		cmd = cmd & "corecolsta	 Char(6)	null,"
		cmd = cmd & "coredefdiv	 Char(12)	null,"
		cmd = cmd & "coreisrcpt	 Char(1)	null,"
		cmd = cmd & "corelang	 Char(6)	null,"
		cmd = cmd & "corestatdt	 " & str_date & " null,"
		cmd = cmd & "corestatus	 Char(6)	null,"
		' coreddivnm is the last column and has no trailing comma, since a comma just before the
		' closing parenthesis would make the statement invalid. A column appended after it must
		' add a comma to this fragment.
		cmd = cmd & "coreddivnm  " & str_varchar & "(120)  null "
		
		cmd = cmd & ")"
		' str_tablespdata is appended after the closing parenthesis so that whatever clause it
		' holds applies to the table as a whole, rather than being read as another column.
		cmd = cmd & str_tablespdata
		' DoEvents lets the form process pending window messages before SQLExecDirect, which
		' blocks the calling thread until the database answers.
		System.Windows.Forms.Application.DoEvents()
		' SQLExecDirect prepares and runs the text in one call. Len(cmd) gives the statement
		' length in characters, so the length sent always matches the concatenated string, however
		' many fragments it has.
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		' Only SQL_ERROR counts as failure; any other return code, including success with
		' information, takes the Else branch.
		If retcode = SQL_ERROR Then
			' DescribeError receives both the connection and statement handles so it can read the
			' diagnostics for this failed call. The statement is not closed on this path.
			DescribeError(ghdbc, ghstmt)
		Else
			' SQLFreeStmt with option 0 (SQL_CLOSE in ODBC) closes any open cursor and discards
			' pending results on ghstmt while keeping the handle, so the next command can reuse
			' it. retcode now holds the result of this call rather than of the execute.
			retcode = SQLFreeStmt(ghstmt, 0)
		End If
		
	End Sub
	
	
	''' <summary>
	''' Builds audit_name the same way as audit_corebio: the same five leading audit columns, then
	''' columns prefixed name, then the storage suffix and a single execute.
	''' </summary>
	Public Sub audit_name_create()
		
		' create the audit_name table. 
		cmd = " create table audit_name("
		' Same header as audit_corebio, including the generated, NOT NULL primarykey, so both
		' audit tables can be read through the same header columns.
		cmd = cmd & " primarykey       " & str_numeric & "(13,0) " & str_identity & "     not null,"
		cmd = cmd & " changetype       char(6)                  null,"
		cmd = cmd & " changerowtype    char(6)                  null,"
		cmd = cmd & " changedate       " & str_date & "         null,"
		cmd = cmd & " changeuser       " & str_varchar & "(30)  null,"
		' namekey matches the numeric(13,0) width used for keys elsewhere in this module.
		cmd = cmd & " namekey          " & str_numeric & "(13,0) null,"
		cmd = cmd & " nameid           char(10)                  null,"
		cmd = cmd & " namedoc          char(1)               null,"
		cmd = cmd & " namedate         " & str_date & "            null,"
		cmd = cmd & " nameuserid       " & str_varchar & "(30)     null,"
		cmd = cmd & " nameugroup       char(1)               null,"
		cmd = cmd & " nametitle        char(30)              null,"
		' namelast is char(55), while the other name parts are char(30). Being fixed width, a
		' 5-character surname is stored as those 5 characters followed by 50 spaces.
		cmd = cmd & " namelast         char(55)              null,"
		cmd = cmd & " namefirst        char(30)              null,"
		cmd = cmd & " namemiddle       char(30)              null,"
		cmd = cmd & " namesuffix       char(30)              null,"
		cmd = cmd & " nametype         char(6)                   null,"
		cmd = cmd & " namesmashd       char(30)              null    ,"
		cmd = cmd & " namekeyflg       char(1)                   null,"
		cmd = cmd & " namesource       char(6)                   null,"
		cmd = cmd & " namesndex        char(6)               null    ,"
		cmd = cmd & " namepoint        " & str_numeric & "(10,0)    null    ,"
		cmd = cmd & " namedflag        char(1)               null,"
		cmd = cmd & " nameformn        " & str_varchar & "(110)     null    ,"
		cmd = cmd & " namefnum         char(2)               null,"
		cmd = cmd & " namecrdate       " & str_date & "             null,"
		' namecomm and nametext are the variable-length free-text columns. nametext allows 500
		' characters, against 255 for coretext in audit_corebio.
		cmd = cmd & " namecomm         " & str_varchar & "(4000)    null,"
		cmd = cmd & " nameplural       " & str_varchar & "(110)     null    ,"
		cmd = cmd & " nameflag1        char(1)                   null,"
		cmd = cmd & " nameflag2        char(1)                   null,"
		cmd = cmd & " namesalut        " & str_varchar & "(110)     null,"
		cmd = cmd & " namecsalut       " & str_varchar & "(110)     null,"
		cmd = cmd & " nameflag3        char(1)                   null,"
		cmd = cmd & " nameflag4        char(1)                   null,"
		cmd = cmd & " namedate1        " & str_date & "      null,"
		cmd = cmd & " namedate2        " & str_date & "      null,"
		cmd = cmd & " namemny1         " & str_money & "     null,"
		cmd = cmd & " namemny2         " & str_money & "     null,"
		cmd = cmd & " namenum1         " & str_numeric & " (10,0) null,"
		cmd = cmd & " namenum2         " & str_numeric & " (10,0) null,"
		cmd = cmd & " nameyesno        char(1)               null,"
		cmd = cmd & " namelook1        char(6)               null,"
		cmd = cmd & " namelook2        char(6)               null,"
		cmd = cmd & " namelook3        char(6)               null,"
		cmd = cmd & " nametext         " & str_varchar & " (500)  null,"
		cmd = cmd & " namepend         char(1)                null,"
		cmd = cmd & " namepubfl        char(1)                null,"
		cmd = cmd & " nameupkey        " & str_numeric & " (13,0) null,"
		
		' As in audit_corebio, these fragments start without a space and rely on the trailing
		' comma of the preceding fragment to separate them.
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
		cmd = cmd & "namechk1     char(1)         null,"
		cmd = cmd & "namechk2     char(1)         null,"
		cmd = cmd & "namechk3     char(1)         null,"
		cmd = cmd & "namechk4     char(1)         null,"
		cmd = cmd & "namechk5     char(1)         null,"
		cmd = cmd & "namechk6     char(1)         null,"
		cmd = cmd & "namechk7     char(1)         null,"
		cmd = cmd & "namechk8     char(1)         null,"
		cmd = cmd & "namechk9     char(1)         null,"
		cmd = cmd & "namechk10    char(1)         null,"
		cmd = cmd & "nametxt1     " & str_varchar & "(255)   null,"
		cmd = cmd & "nametxt2     " & str_varchar & "(255)   null,"
		cmd = cmd & "nametxt3     " & str_varchar & "(255)   null,"
		cmd = cmd & "nametxt4     " & str_varchar & "(255)   null,"
		cmd = cmd & "nametxt5     " & str_varchar & "(255)   null,"
		' nameadesrc is the last column here, so it ends without a comma; the tab inside the
		' string is just whitespace.
		cmd = cmd & " nameadesrc	char(30)    null"
		
		cmd = cmd & ")"
		' As in audit_corebio, the storage suffix must follow the closing parenthesis to apply to
		' the whole table.
		cmd = cmd & str_tablespdata
		
			' No DoEvents runs before this call, so the interface does not process messages
			' between building the text and executing it. Len(cmd) again sends the full length of
			' the assembled text.
			retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
			' Same handling as audit_corebio: only SQL_ERROR goes to DescribeError and leaves the
			' statement open, while every other code closes it.
			If retcode = SQL_ERROR Then
				DescribeError(ghdbc, ghstmt)
			Else
				' Option 0 closes the cursor on ghstmt so the shared handle is ready for the next
				' statement.
				retcode = SQLFreeStmt(ghstmt, 0)
			End If
		
	End Sub
End Module
