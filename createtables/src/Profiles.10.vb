' Creates three profile tables, securities, quidpro and jobs, by building one CREATE TABLE
' statement per table in the shared cmd string and running it on the shared statement handle
' ghstmt. Type names and the trailing storage clause come from module-level strings such as
' str_numeric, str_date, str_money, str_varchar, str_identity and str_tablespdata, so the same
' text can suit the target database. An SQL_ERROR result goes to DescribeError with the connection
' and statement handles, and any other result closes the statement so ghstmt can be used again.
' The handles must be allocated before any of these functions is called. Calls must not overlap,
' because all three overwrite cmd and retcode.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Module Profiles




	'       SUBROUTINE TO CREATE SECURITIES PROFILE TABLE
	'
	Public Function securities_create(ByRef [ctype] As Short) As Short
		' Builds the securities DDL from scratch, and assigning rather than appending discards
		' whatever an earlier call left in cmd. The ctype argument is not read here, so the create
		' runs on every call. The function's own value is never assigned, so it returns 0 whatever
		' happens, and retcode carries the ODBC result instead.
		cmd = "create table securities("
		' $page
		cmd = cmd & " seckey                          " & str_numeric & "(13,0)         " & str_identity & " not null,"
		' secid is fixed-width char(10) and required, and char columns pad shorter values with
		' trailing spaces, so comparisons against it should allow for padding.
		cmd = cmd & " secid                           char(10)              not null    ,"
		cmd = cmd & " secdoc                          char(1)               null    ,"
		cmd = cmd & " secdate                         " & str_date & "               null    ,"
		cmd = cmd & " secuserid                       " & str_varchar & "(30)           null    ,"
		cmd = cmd & " secugroup                       char(1)               null    ,"
		cmd = cmd & " secticker                       " & str_varchar & "(10)           null    ,"
		cmd = cmd & " sectype                         " & str_varchar & "(60)           null    ,"
		' A scale of 5 keeps five decimal places, so numeric(17,5) allows 12 digits before the
		' point, as in 123456789012.12345, while secshares at (15,5) allows 10.
		cmd = cmd & " secpar                          " & str_numeric & "(17,5)         null    ,"
		cmd = cmd & " secshares                       " & str_numeric & "(15,5)                   null    ,"
		cmd = cmd & " secrcvdt                        " & str_date & "               null    ,"
		cmd = cmd & " sectransdt                      " & str_date & "               null    ,"
		cmd = cmd & " secamount                       " & str_money & "                 null    ,"
		cmd = cmd & " secbroker                       " & str_varchar & "(60)           null    ,"
		cmd = cmd & " seccontact                      " & str_varchar & "(60)           null    ,"
		cmd = cmd & " secconpnum                      " & str_varchar & "(30)           null    ,"
		cmd = cmd & " secdispos                       " & str_varchar & "(255)          null    ,"
		cmd = cmd & " secrcvd                         char(1)               null    ,"
		cmd = cmd & " seclinkfil                      char(2)               null    ,"
		cmd = cmd & " seclinkkey                      " & str_numeric & "(13,0)         null    ,"
		' secsource is NOT NULL with no default declared, so every insert must supply it. The same
		' holds for secyesno, secjrnlfl and secchk1 to secchk10.
		cmd = cmd & " secsource                       char(6)               not null,"
		cmd = cmd & " secpoint                        " & str_numeric & "(10,0)                   null    ,"
		cmd = cmd & " secfnum                         char(2)               null    ,"
		cmd = cmd & " seccrdate                       " & str_date & "               null    ,"
		' The 4000-length comment is the widest column. The uneven spacing in these pieces only
		' affects layout, since SQL treats any run of spaces as one separator.
		cmd = cmd & " seccomm                         " & str_varchar & "(4000)      null,"
		' Generic slots in fixed groups start here: dates 1 to 12, money 1 to 12, numbers 1 to 12,
		' ten required check flags and five 255-length texts. Only the first two of each numbered
		' group come before secyesno.
		cmd = cmd & " secdate1                        " & str_date & "      null,"
		cmd = cmd & " secdate2                        " & str_date & "      null,"
		cmd = cmd & " secmny1                         " & str_money & "     null,"
		cmd = cmd & " secmny2                         " & str_money & "     null,"
		' A space between the type text and (10,0) is still valid SQL, so these lines differ from
		' the later numeric columns only in layout.
		cmd = cmd & " secnum1                         " & str_numeric & " (10,0) null,"
		cmd = cmd & " secnum2                         " & str_numeric & " (10,0) null,"
		cmd = cmd & " secyesno                        char(1)           not null,"
		cmd = cmd & " seclook1                        char(6)               null,"
		cmd = cmd & " seclook2                        char(6)               null,"
		cmd = cmd & " seclook3                        char(6)               null,"
		cmd = cmd & " sectext                         " & str_varchar & " (255) null,"
		cmd = cmd & " secjrnlfl                       Char(1)           NOT NULL,"
		cmd = cmd & " secjrnldt                       " & str_date & "      NULL," ' $page
		' These pieces have no leading space and rely on the comma that ends the previous piece to
		' separate the columns.
		cmd = cmd & "secdate3    " & str_date & "   null,"
		cmd = cmd & "secdate4    " & str_date & "   null,"
		cmd = cmd & "secdate5    " & str_date & "   null,"
		cmd = cmd & "secdate6    " & str_date & "   null,"
		cmd = cmd & "secdate7    " & str_date & "   null,"
		cmd = cmd & "secdate8    " & str_date & "   null,"
		cmd = cmd & "secdate9    " & str_date & "   null,"
		' Slots 10 to 12 are spelled dte rather than date, so any code that builds these names
		' from a counter must switch spelling after slot 9.
		cmd = cmd & "secdte10    " & str_date & "   null,"
		cmd = cmd & "secdte11    " & str_date & "   null,"
		cmd = cmd & "secdte12    " & str_date & "   null,"
		cmd = cmd & "secmny3     " & str_money & "   null,"
		cmd = cmd & "secmny4     " & str_money & "   null,"
		cmd = cmd & "secmny5     " & str_money & "   null,"
		cmd = cmd & "secmny6     " & str_money & "   null,"
		cmd = cmd & "secmny7     " & str_money & "   null,"
		cmd = cmd & "secmny8     " & str_money & "   null,"
		cmd = cmd & "secmny9     " & str_money & "   null,"
		cmd = cmd & "secmny10    " & str_money & "   null,"
		cmd = cmd & "secmny11    " & str_money & "   null,"
		cmd = cmd & "secmny12    " & str_money & "   null,"
		cmd = cmd & "secnum3     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "secnum4     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "secnum5     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "secnum6     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "secnum7     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "secnum8     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "secnum9     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "secnum10    " & str_numeric & "(10,0)   null,"
		cmd = cmd & "secnum11    " & str_numeric & "(10,0)   null,"
		cmd = cmd & "secnum12    " & str_numeric & "(10,0)   null,"
		cmd = cmd & "secchk1     char(1)     not null,"
		cmd = cmd & "secchk2     char(1)     not null,"
		cmd = cmd & "secchk3     char(1)     not null,"
		cmd = cmd & "secchk4     char(1)     not null,"
		cmd = cmd & "secchk5     char(1)     not null,"
		cmd = cmd & "secchk6     char(1)     not null,"
		cmd = cmd & "secchk7     char(1)     not null,"
		cmd = cmd & "secchk8     char(1)     not null,"
		cmd = cmd & "secchk9     char(1)     not null,"
		cmd = cmd & "secchk10    char(1)     not null,"
		cmd = cmd & "sectxt1     " & str_varchar & "(255)   null,"
		cmd = cmd & "sectxt2     " & str_varchar & "(255)   null,"
		cmd = cmd & "sectxt3     " & str_varchar & "(255)   null,"
		cmd = cmd & "sectxt4     " & str_varchar & "(255)   null,"
		' The last column has no trailing comma because the closing parenthesis comes next. To add
		' a column after it, put a comma on this line and leave it off the new last line.
		cmd = cmd & "sectxt5     " & str_varchar & "(255)   null" ' $page
		cmd = cmd & ")  "
		' The storage clause is appended after the closing parenthesis and its trailing spaces, so
		' it becomes the final part of the statement.
		cmd = cmd & str_tablespdata
		' Len(cmd) gives the driver the exact statement length, so it does not have to look for a
		' terminator.
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		' Only SQL_ERROR is reported here. Every other return code, including success with
		' information, takes the Else branch like plain success.
		If retcode = SQL_ERROR Then
			' The extra parentheses pass copies of the two handles, so DescribeError cannot change
			' the shared ghdbc or ghstmt even if it takes them by reference.
			DescribeError((ghdbc), (ghstmt))
		Else
			' SQL_CLOSE closes the cursor but keeps ghstmt allocated for the next SQLExecDirect.
			' Its result overwrites retcode, so the create result is no longer visible after this
			' line.
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	
	'       SUBROUTINE TO CREATE QUIDPRO PROFILE TABLE
	'
	Public Function quidpro_create(ByRef [ctype] As Short) As Short
		' Unlike the other two creators, this one builds and runs its DDL only when ctype is 0.
		' Any other value returns at once without touching cmd, retcode or the database, and the
		' return value is 0 either way.
		If [ctype] = 0 Then
			' Clearing cmd and then appending gives the same start as the direct assignment used
			' in the other two functions.
			cmd = ""
			
			cmd = cmd & "create table quidpro("
			cmd = cmd & " quidkey       " & str_numeric & "(13,0)" & str_identity & " not null,"
			cmd = cmd & " quidid        char(10)          not null,"
			cmd = cmd & " quiddoc       char(1)               null,"
			cmd = cmd & " quiddate      " & str_date & "      null,"
			cmd = cmd & " quiduserid    " & str_varchar & "(30) null," ' $page
			cmd = cmd & " quidugroup    char(1)               null,"
			' quidtype and quidsource are required char(6) columns, the same width as the three
			' lookup columns further down.
			cmd = cmd & " quidtype      char(6)           not null,"
			cmd = cmd & " quidvalue     " & str_money & "     null,"
			cmd = cmd & " quidedate     " & str_date & "      null    ,"
			cmd = cmd & " quidaccept    char(1)               null    ," ' $page
			cmd = cmd & " quidlnkfl     char(2)               null    ,"
			' quidlnkfl and quidlnkky pair a two-character code with a numeric(13,0) value, the
			' same width as the identity keys.
			cmd = cmd & " quidlnkky     " & str_numeric & "(13,0) null,"
			cmd = cmd & " quidsource    char(6)           not null,"
			cmd = cmd & " quidpoint     " & str_numeric & "(10,0) null    ,"
			cmd = cmd & " quidcrdate    " & str_date & "      null,"
			cmd = cmd & " quidfnum      char(2)               null,"
			cmd = cmd & " quidcomm      " & str_varchar & "(4000) null,"
			cmd = cmd & " quiddate1     " & str_date & "      null,"
			cmd = cmd & " quiddate2     " & str_date & "      null,"
			cmd = cmd & " quidmny1      " & str_money & "     null,"
			cmd = cmd & " quidmny2      " & str_money & "     null,"
			cmd = cmd & " quidnum1      " & str_numeric & " (10,0) null,"
			cmd = cmd & " quidnum2      " & str_numeric & " (10,0) null,"
			cmd = cmd & " quidyesno     char(1)           not null,"
			cmd = cmd & " quidlook1     char(6)               null,"
			cmd = cmd & " quidlook2     char(6)               null,"
			cmd = cmd & " quidlook3     char(6)               null,"
			cmd = cmd & " quidtext      " & str_varchar & " (255) null,"
			cmd = cmd & " quidjrnlfl    Char(1)           NOT NULL,"
			' As in securities, the generic slot block follows the journal flag and date, with the
			' same slot names apart from the quid prefix.
			cmd = cmd & " quidjrnldt    " & str_date & "      NULL," ' $page
			cmd = cmd & "quiddate3    " & str_date & "   null,"
			cmd = cmd & "quiddate4    " & str_date & "   null,"
			cmd = cmd & "quiddate5    " & str_date & "   null,"
			cmd = cmd & "quiddate6    " & str_date & "   null,"
			cmd = cmd & "quiddate7    " & str_date & "   null,"
			cmd = cmd & "quiddate8    " & str_date & "   null,"
			cmd = cmd & "quiddate9    " & str_date & "   null,"
			cmd = cmd & "quiddte10    " & str_date & "   null,"
			cmd = cmd & "quiddte11    " & str_date & "   null,"
			cmd = cmd & "quiddte12    " & str_date & "   null,"
			cmd = cmd & "quidmny3     " & str_money & "   null,"
			cmd = cmd & "quidmny4     " & str_money & "   null,"
			cmd = cmd & "quidmny5     " & str_money & "   null,"
			cmd = cmd & "quidmny6     " & str_money & "   null,"
			cmd = cmd & "quidmny7     " & str_money & "   null,"
			cmd = cmd & "quidmny8     " & str_money & "   null,"
			cmd = cmd & "quidmny9     " & str_money & "   null,"
			cmd = cmd & "quidmny10    " & str_money & "   null,"
			cmd = cmd & "quidmny11    " & str_money & "   null,"
			cmd = cmd & "quidmny12    " & str_money & "   null,"
			cmd = cmd & "quidnum3     " & str_numeric & "(10,0)   null,"
			cmd = cmd & "quidnum4     " & str_numeric & "(10,0)   null,"
			cmd = cmd & "quidnum5     " & str_numeric & "(10,0)   null,"
			cmd = cmd & "quidnum6     " & str_numeric & "(10,0)   null,"
			cmd = cmd & "quidnum7     " & str_numeric & "(10,0)   null,"
			cmd = cmd & "quidnum8     " & str_numeric & "(10,0)   null,"
			cmd = cmd & "quidnum9     " & str_numeric & "(10,0)   null,"
			cmd = cmd & "quidnum10    " & str_numeric & "(10,0)   null,"
			cmd = cmd & "quidnum11    " & str_numeric & "(10,0)   null,"
			cmd = cmd & "quidnum12    " & str_numeric & "(10,0)   null,"
			cmd = cmd & "quidchk1     char(1)     not null,"
			cmd = cmd & "quidchk2     char(1)     not null,"
			cmd = cmd & "quidchk3     char(1)     not null,"
			cmd = cmd & "quidchk4     char(1)     not null,"
			cmd = cmd & "quidchk5     char(1)     not null,"
			cmd = cmd & "quidchk6     char(1)     not null,"
			cmd = cmd & "quidchk7     char(1)     not null,"
			cmd = cmd & "quidchk8     char(1)     not null,"
			cmd = cmd & "quidchk9     char(1)     not null,"
			cmd = cmd & "quidchk10    char(1)     not null,"
			cmd = cmd & "quidtxt1     " & str_varchar & "(255)   null,"
			cmd = cmd & "quidtxt2     " & str_varchar & "(255)   null,"
			cmd = cmd & "quidtxt3     " & str_varchar & "(255)   null,"
			cmd = cmd & "quidtxt4     " & str_varchar & "(255)   null,"
			' This is the last column, so it has no comma, and the closing parenthesis on the next
			' piece ends the column list.
			cmd = cmd & "quidtxt5     " & str_varchar & "(255)   null"
			cmd = cmd & ")   "
			cmd = cmd & str_tablespdata
			' Execution and cleanup are the same as in securities_create but run only inside the
			' ctype = 0 branch.
			retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
			If retcode = SQL_ERROR Then
				DescribeError((ghdbc), (ghstmt))
			Else
				retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
			End If
			
		End If
		' $page
	End Function
	'
	'       SUBROUTINE TO CREATE JOBS PROFILE TABLE
	'
	Public Function jobs_create(ByRef [ctype] As Short) As Short
		' jobs_create ignores ctype, like securities_create, and assigns cmd directly. It has more
		' required char(6) columns than the other two: jobsoccup, jobsindust, jobsstatus,
		' jobsdescr1 to jobsdescr3, jobssalcls and jobssource, so every insert must supply each of
		' them.
		cmd = "create table jobs("
		cmd = cmd & " jobskey         " & str_numeric & "(13,0)         " & str_identity & " not null,"
		cmd = cmd & " jobsid          char(10)              not null,"
		cmd = cmd & " jobsdoc         char(1)               null,"
		cmd = cmd & " jobsdate        " & str_date & "               null,"
		cmd = cmd & " jobsuserid      " & str_varchar & "(30)           null,"
		cmd = cmd & " jobsugroup      char(1)               null    ,"
		cmd = cmd & " jobsoccup       char(6)               not null,"
		cmd = cmd & " jobsindust      char(6)               not null,"
		cmd = cmd & " jobsstrtdt      " & str_date & "               null    ,"
		cmd = cmd & " jobsstopdt      " & str_date & "               null    ,"
		' jobscpnyid has the same char(10) width as the id columns, while jobsconame below holds
		' up to 75 characters.
		cmd = cmd & " jobscpnyid      char(10)              null," ' $page
		cmd = cmd & " jobsconame      " & str_varchar & "(75)       null    ,"
		cmd = cmd & " jobstitle       char(50)              null    ,"
		cmd = cmd & " jobsstatus      char(6)               not null,"
		cmd = cmd & " jobsdescr1      char(6)               not null," ' 6%
		cmd = cmd & " jobsdescr2      char(6)               not null," ' 6%
		cmd = cmd & " jobsdescr3      char(6)               not null," ' 6%
		' Three optional numeric(13,0) columns follow, each with the same width as the identity
		' key.
		cmd = cmd & " jobsaddrky      " & str_numeric & "(13,0)         null,"
		cmd = cmd & " jobsrelky1      " & str_numeric & "(13,0)         null,"
		cmd = cmd & " jobsrelky2      " & str_numeric & "(13,0)         null,"
		cmd = cmd & " jobsmflag       char(1)               null    ,"
		cmd = cmd & " jobssalcls      char(6)               not null,"
		cmd = cmd & " jobssource      char(6)               not null,"
		cmd = cmd & " jobscodiv       " & str_varchar & "(60)        null    ,"
		cmd = cmd & " jobspoint       " & str_numeric & "(10,0)   null    ,"
		cmd = cmd & " jobsfnum        char(2)               null,"
		cmd = cmd & " jobscrdate      " & str_date & "               null,"
		cmd = cmd & " jobscomm        " & str_varchar & "(4000)          null,"
		cmd = cmd & " jobslattr       char(1)               null," ' $page
		cmd = cmd & " jobsdate1        " & str_date & "      null,"
		cmd = cmd & " jobsdate2        " & str_date & "      null,"
		cmd = cmd & " jobsmny1         " & str_money & "     null,"
		cmd = cmd & " jobsmny2         " & str_money & "     null,"
		cmd = cmd & " jobsnum1         " & str_numeric & " (10,0) null,"
		cmd = cmd & " jobsnum2         " & str_numeric & " (10,0) null,"
		cmd = cmd & " jobsyesno        char(1)           not null,"
		cmd = cmd & " jobslook1        char(6)               null,"
		cmd = cmd & " jobslook2        char(6)               null,"
		cmd = cmd & " jobslook3        char(6)               null,"
		cmd = cmd & " jobstext         " & str_varchar & " (255) null,"
		cmd = cmd & " jobspend         char(1)            not null,"
		cmd = cmd & " jobspubfl        char(1)            not null,"
		' jobsupkey uses the 13-digit key width. The generic slot block starts right after it,
		' with no journal flag and date columns between them as the other two tables have.
		cmd = cmd & " jobsupkey        " & str_numeric & " (13,0) null,"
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
		cmd = cmd & "jobschk1     char(1)     not null,"
		cmd = cmd & "jobschk2     char(1)     not null,"
		cmd = cmd & "jobschk3     char(1)     not null,"
		cmd = cmd & "jobschk4     char(1)     not null,"
		cmd = cmd & "jobschk5     char(1)     not null,"
		cmd = cmd & "jobschk6     char(1)     not null,"
		cmd = cmd & "jobschk7     char(1)     not null,"
		cmd = cmd & "jobschk8     char(1)     not null,"
		cmd = cmd & "jobschk9     char(1)     not null,"
		cmd = cmd & "jobschk10    char(1)     not null,"
		cmd = cmd & "jobstxt1     " & str_varchar & "(255)   null,"
		cmd = cmd & "jobstxt2     " & str_varchar & "(255)   null,"
		cmd = cmd & "jobstxt3     " & str_varchar & "(255)   null,"
		cmd = cmd & "jobstxt4     " & str_varchar & "(255)   null,"
		cmd = cmd & "jobstxt5     " & str_varchar & "(255)   null,"
		' A tab instead of spaces separates this column name from its type, and SQL accepts it as
		' whitespace.
		cmd = cmd & "jobsadesrc" & vbTab & "char(30)      null," ' $page
		' jobsprimry is the last column and has no trailing comma. It is NOT NULL with no default,
		' so every insert must set it.
		cmd = cmd & "jobsprimry  char(1)      not null"
		cmd = cmd & " )"
		' Here str_tablespdata is appended straight after the closing parenthesis, with no
		' trailing space between them.
		cmd = cmd & str_tablespdata
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError((ghdbc), (ghstmt))
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	' $page
	' $page
End Module
