' Builds and runs the CREATE TABLE statements for three tables: school, relation and attribute.
' Each function builds its DDL in the shared cmd string, one fragment at a time. It splices in the
' module-level type fragments str_numeric, str_identity, str_date, str_varchar and str_money, then
' appends str_tablespdata after the closing parenthesis. The finished text goes to ODBC through
' SQLExecDirect on the shared statement handle ghstmt, with ghdbc as the connection. Those handles
' and fragments must be set before any function here is called, and because cmd and retcode are
' shared, calls must not overlap.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Module Profiles
	
	
	''' <summary>
	''' Creates the school table. ODBC status ends up in the shared retcode, and errors are routed
	''' to DescribeError instead of being raised.
	''' </summary>
	Public Function school_create(ByRef ctype_Renamed As Short) As Short
		
		' Assignment, not append, so any earlier statement text left in cmd is discarded before
		' the new DDL is built.
		cmd = "create table school("
		' The surrogate key is numeric(13,0), meaning up to 13 digits and no decimals.
		' str_identity sits between the type and NOT NULL, so whatever it holds must be valid
		' column-attribute syntax at that spot for the target database.
		cmd = cmd & " schlkey         " & str_numeric & "(13,0)  " & str_identity & "  not null,"
		cmd = cmd & " schlid          char(10)              not null,"
		cmd = cmd & " schldoc         char(1)               null    ,"
		' Date columns take their type from str_date, so the same definition renders for whichever
		' backend the fragments were set up for.
		cmd = cmd & " schldate        " & str_date & "               null,"
		cmd = cmd & " schluid         " & str_varchar & "(30)           null,"
		cmd = cmd & " schlugrp        char(1)               null,"
		cmd = cmd & " schlinstit      char(6)               not null,"
		cmd = cmd & " schlschool      char(6)               not null,"
		cmd = cmd & " schlcon1        char(6)               not null,"
		cmd = cmd & " schlcon2        char(6)               not null,"
		cmd = cmd & " schlcon3        char(6)               not null,"
		cmd = cmd & " schlcon4        char(6)               not null,"
		cmd = cmd & " schldegree      char(6)               not null,"
		' Year, month and day are kept as separate char columns, each nullable. This lets a
		' partial value, such as a year with month and day left null, be stored, which a single
		' str_date column could not hold.
		cmd = cmd & " schldegyr       char(4)               null    ,"
		cmd = cmd & " schldegmn       char(2)               null    ,"
		cmd = cmd & " schldegdy       char(2)               null    ,"
		cmd = cmd & " schlprefyr      char(4)               null    ,"
		cmd = cmd & " schlprefmn      char(2)               null    ,"
		cmd = cmd & " schlprefdy      char(2)               null    ,"
		cmd = cmd & " schlsource      char(6)               not null,"
		cmd = cmd & " schlcampus      char(6)               not null,"
		cmd = cmd & " schlattstr      char(4)               null    ,"
		cmd = cmd & " schlattend      char(4)               null    ,"
		cmd = cmd & " schlpoint       " & str_numeric & "(10,0)   null    ,"
		cmd = cmd & " schldept        char(6)               not null,"
		cmd = cmd & " schllattr       char(1)               null,"
		cmd = cmd & " schlfnum        char(2)               null,"
		cmd = cmd & " schlcrdate      " & str_date & "         null,"
		' The long free-text column uses str_varchar(4000); the trailing spaces inside this
		' fragment are harmless whitespace in the SQL.
		cmd = cmd & " schlcomm        " & str_varchar & "(4000) null,  "
		cmd = cmd & " schlinstnm      " & str_varchar & "(65)  null, "
		cmd = cmd & " schldate1       " & str_date & "      null,"
		cmd = cmd & " schldate2       " & str_date & "      null,"
		cmd = cmd & " schlmny1        " & str_money & "     null,"
		cmd = cmd & " schlmny2        " & str_money & "     null,"
		cmd = cmd & " schlnum1        " & str_numeric & " (10,0) null,"
		cmd = cmd & " schlnum2        " & str_numeric & " (10,0) null,"
		' NOT NULL with no DEFAULT declared, so every insert into school must supply this flag or
		' the database rejects the row.
		cmd = cmd & " schlyesno       char(1)           not null,"
		cmd = cmd & " schllook1       char(6)               null,"
		cmd = cmd & " schllook2       char(6)               null,"
		cmd = cmd & " schllook3       char(6)               null,"
		cmd = cmd & " schltext        " & str_varchar & " (255) null,"
		' Like schlyesno, these single-character flags are NOT NULL with no default, so inserts
		' must give them explicitly.
		cmd = cmd & " schlpend        char(1)            not null,"
		cmd = cmd & " schlpubfl       char(1)            not null,"
		cmd = cmd & " schlupkey        " & str_numeric & " (13,0) null,"
		' From here the fragments drop the leading space. Concatenation still yields valid SQL
		' only because each previous fragment ends in a comma.
		cmd = cmd & "schldate3    " & str_date & "   null,"
		cmd = cmd & "schldate4    " & str_date & "   null,"
		cmd = cmd & "schldate5    " & str_date & "   null,"
		cmd = cmd & "schldate6    " & str_date & "   null,"
		cmd = cmd & "schldate7    " & str_date & "   null,"
		cmd = cmd & "schldate8    " & str_date & "   null,"
		cmd = cmd & "schldate9    " & str_date & "   null,"
		' Column names switch from date to dte at 10 (schldte10, schldte11, schldte12). Any code
		' that reads these columns must use that exact spelling.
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
		' All ten check flags are NOT NULL with no default, so any insert must supply all ten
		' values.
		cmd = cmd & "schlchk1     char(1)     not null,"
		cmd = cmd & "schlchk2     char(1)     not null,"
		cmd = cmd & "schlchk3     char(1)     not null,"
		cmd = cmd & "schlchk4     char(1)     not null,"
		cmd = cmd & "schlchk5     char(1)     not null,"
		cmd = cmd & "schlchk6     char(1)     not null,"
		cmd = cmd & "schlchk7     char(1)     not null,"
		cmd = cmd & "schlchk8     char(1)     not null,"
		cmd = cmd & "schlchk9     char(1)     not null,"
		cmd = cmd & "schlchk10    char(1)     not null,"
		cmd = cmd & "schltxt1     " & str_varchar & "(255)   null,"
		cmd = cmd & "schltxt2     " & str_varchar & "(255)   null,"
		cmd = cmd & "schltxt3     " & str_varchar & "(255)   null,"
		cmd = cmd & "schltxt4     " & str_varchar & "(255)   null,"
		' This fragment has no trailing comma; the separator is carried at the start of the next
		' fragment instead. When inserting a column between them, keep exactly one comma between
		' definitions.
		cmd = cmd & "schltxt5     " & str_varchar & "(255)   null"
		cmd = cmd & ",schllook4    char(6)                   null,"
		cmd = cmd & "schllook5    char(6)                    null,"
		cmd = cmd & "schllook6    char(6)                    null,"
		' A tab separates the column name from its type, which SQL treats as ordinary whitespace.
		' As the last column it has no trailing comma; a comma before the closing parenthesis
		' would be a syntax error.
		cmd = cmd & "schladesrc" & vbTab & "char(30)    null"
		cmd = cmd & " ) "
		' str_tablespdata is appended after the column list, so it must hold syntax that is valid
		' as a table-level clause following CREATE TABLE (...).
		cmd = cmd & str_tablespdata
		' SQLExecDirect runs the text at once without a separate prepare step, with Len(cmd)
		' passed as the statement length.
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		' -1 is the ODBC SQL_ERROR code. Every other code, including success-with-info, takes the
		' Else branch.
		If retcode = -1 Then
			' Both the connection and statement handles are passed so diagnostics can be read from
			' either. On this path the statement is not freed.
			DescribeError(ghdbc, ghstmt)
		Else
			' Option 0 is SQL_CLOSE, which closes any cursor and discards pending results so
			' ghstmt can be reused by the next create call. It also overwrites retcode with the
			' status of the free call.
			retcode = SQLFreeStmt(ghstmt, 0)
		End If
		
	End Function
	
	''' <summary>
	''' Creates the relation table. Unlike the other two functions, its parameter is Optional with a
	''' default of 0, so it can be called with no argument.
	''' </summary>
	Public Function relation_create(Optional ByRef ctype_Renamed As Short = 0) As Short
		
		cmd = "create table relation ("
		' Same identity-key pattern as schlkey: numeric(13,0) plus the str_identity fragment.
		cmd = cmd & " relkey          " & str_numeric & "(13,0)         " & str_identity & " not null,"
		cmd = cmd & " relid           char(10)              not null,"
		cmd = cmd & " reldoc          char(1)               null,"
		cmd = cmd & " reldate         " & str_date & "      null,"
		' Unlike the user columns in school and attribute, this one is fixed char(30). Under
		' standard CHAR semantics, stored values are padded with trailing spaces.
		cmd = cmd & " reluserid       char(30)              null,"
		cmd = cmd & " relugroup       char(1)               null,"
		cmd = cmd & " relrelatid      char(10)              null    ,"
		' relrevkey has the same numeric(13,0) width as relkey and is nullable.
		cmd = cmd & " relrevkey       " & str_numeric & "(13,0) null,"
		cmd = cmd & " relisa          char(6)               not null,"
		cmd = cmd & " relwhose        char(6)               not null,"
		cmd = cmd & " rellinkfil      char(2)               null    ,"
		' rellinkfil (char(2)) and rellinkkey (numeric(13,0)) form a nullable pair, matching the
		' layout of attrlnkfil and attrlnkkey in the attribute table.
		cmd = cmd & " rellinkkey      " & str_numeric & "(13,0) null,"
		cmd = cmd & " relchldflg      char(1)               null,"
		cmd = cmd & " relrecruit      char(6)               not null,"
		' The birth date is held twice: here as a str_date, and in relbirthyr, relbirthmn and
		' relbirthdy as char parts that can hold a partial value. Nothing in this DDL keeps the
		' two in step.
		cmd = cmd & " relbirthdt      " & str_date & "      null    ,"
		cmd = cmd & " relsex          char(1)               null    ,"
		cmd = cmd & " relstrtdat      " & str_date & "      null,"
		cmd = cmd & " relstopdat      " & str_date & "      null    ,"
		cmd = cmd & " relisagrp       char(6)               not null,"
		cmd = cmd & " relwhogrp       char(6)               not null,"
		cmd = cmd & " relsource       char(6)               null,"
		cmd = cmd & " reldnrflag      char(1)               null    ,"
		cmd = cmd & " relpoint        " & str_numeric & "(10,0)   null,"
		cmd = cmd & " reltitle        char(30)              null    ,"
		cmd = cmd & " rellast         char(55)              null    ,"
		cmd = cmd & " relfirst        char(30)              null    ,"
		cmd = cmd & " relmiddle       char(30)              null    ,"
		cmd = cmd & " relsuffix       char(30)              null    ,"
		cmd = cmd & " reltype         char(6)               null    ,"
		cmd = cmd & " relsortnam      char(30)              null    ,"
		cmd = cmd & " relfnum         char(2)               null,"
		cmd = cmd & " relcrdate       " & str_date & "      null,"
		cmd = cmd & " relcomm         " & str_varchar & "(4000)      null,"
		cmd = cmd & " reldate1        " & str_date & "      null,"
		cmd = cmd & " reldate2        " & str_date & "      null,"
		cmd = cmd & " relmny1         " & str_money & "     null,"
		cmd = cmd & " relmny2         " & str_money & "     null,"
		cmd = cmd & " relnum1         " & str_numeric & " (10,0) null,"
		cmd = cmd & " relnum2         " & str_numeric & " (10,0) null,"
		' NOT NULL with no default, so inserts must supply it, as with the flags that follow.
		cmd = cmd & " relyesno        char(1)           not null,"
		cmd = cmd & " rellook1        char(6)               null,"
		cmd = cmd & " rellook2        char(6)               null,"
		cmd = cmd & " rellook3        char(6)               null,"
		cmd = cmd & " reltext         " & str_varchar & " (255) null,"
		cmd = cmd & " relpend         char(1)            not null,"
		cmd = cmd & " relpubfl        char(1)            not null,"
		cmd = cmd & " relothcrd       char(1)            not null,"
		cmd = cmd & " relcontfl       char(1)            not null,"
		' reljntid and reljntkey match the widths of relid and relkey, and both are NOT NULL.
		' Every relation row must therefore carry values for them.
		cmd = cmd & " reljntid        char(10)           not NULL,"
		cmd = cmd & " reljntkey       " & str_numeric & "(13,0) not null,"
		cmd = cmd & " relbirthyr      char(4)  null,"
		cmd = cmd & " relbirthmn      char(2)  null,"
		cmd = cmd & " relbirthdy      char(2)  null,"
		cmd = cmd & " relupkey        " & str_numeric & " (13,0) null,"
		' The numbered date, money, number, check and text blocks repeat the school layout. The
		' dte spelling again starts at 10.
		cmd = cmd & "reldate3    " & str_date & "   null,"
		cmd = cmd & "reldate4    " & str_date & "   null,"
		cmd = cmd & "reldate5    " & str_date & "   null,"
		cmd = cmd & "reldate6    " & str_date & "   null,"
		cmd = cmd & "reldate7    " & str_date & "   null,"
		cmd = cmd & "reldate8    " & str_date & "   null,"
		cmd = cmd & "reldate9    " & str_date & "   null,"
		cmd = cmd & "reldte10    " & str_date & "   null,"
		cmd = cmd & "reldte11    " & str_date & "   null,"
		cmd = cmd & "reldte12    " & str_date & "   null,"
		cmd = cmd & "relmny3     " & str_money & "   null,"
		cmd = cmd & "relmny4     " & str_money & "   null,"
		cmd = cmd & "relmny5     " & str_money & "   null,"
		cmd = cmd & "relmny6     " & str_money & "   null,"
		cmd = cmd & "relmny7     " & str_money & "   null,"
		cmd = cmd & "relmny8     " & str_money & "   null,"
		cmd = cmd & "relmny9     " & str_money & "   null,"
		cmd = cmd & "relmny10    " & str_money & "   null,"
		cmd = cmd & "relmny11    " & str_money & "   null,"
		cmd = cmd & "relmny12    " & str_money & "   null,"
		cmd = cmd & "relnum3     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "relnum4     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "relnum5     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "relnum6     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "relnum7     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "relnum8     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "relnum9     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "relnum10    " & str_numeric & "(10,0)   null,"
		cmd = cmd & "relnum11    " & str_numeric & "(10,0)   null,"
		cmd = cmd & "relnum12    " & str_numeric & "(10,0)   null,"
		cmd = cmd & "relchk1     char(1)     not null,"
		cmd = cmd & "relchk2     char(1)     not null,"
		cmd = cmd & "relchk3     char(1)     not null,"
		cmd = cmd & "relchk4     char(1)     not null,"
		cmd = cmd & "relchk5     char(1)     not null,"
		cmd = cmd & "relchk6     char(1)     not null,"
		cmd = cmd & "relchk7     char(1)     not null,"
		cmd = cmd & "relchk8     char(1)     not null,"
		cmd = cmd & "relchk9     char(1)     not null,"
		cmd = cmd & "relchk10    char(1)     not null,"
		cmd = cmd & "reltxt1     " & str_varchar & "(255)   null,"
		cmd = cmd & "reltxt2     " & str_varchar & "(255)   null,"
		cmd = cmd & "reltxt3     " & str_varchar & "(255)   null,"
		cmd = cmd & "reltxt4     " & str_varchar & "(255)   null,"
		' Unlike school, txt5 ends with a normal trailing comma because further columns follow.
		cmd = cmd & "reltxt5     " & str_varchar & "(255)   null,"
		cmd = cmd & "reladesrc" & vbTab & "char(30)    null,"
		' relrank is the last column, so it carries no comma. It is NOT NULL without a default,
		' and relation has no look4 to look6 columns, unlike the other two tables.
		cmd = cmd & "relrank    char(1)     not null"
		cmd = cmd & ") "
		cmd = cmd & str_tablespdata
		' Same execute, check and free sequence as school_create, sharing cmd, retcode and ghstmt.
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = -1 Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
		End If
		
	End Function
	
	''' <summary>
	''' Creates the attribute table, following the same build-and-execute pattern as the other two
	''' functions.
	''' </summary>
	Public Function attribute_create(ByRef ctype_Renamed As Short) As Short
		
		' The leading space before CREATE is ignored by SQL.
		cmd = " create table attribute("
		' Same identity-key pattern as the other tables.
		cmd = cmd & " attrkey                         " & str_numeric & "(13,0)         " & str_identity & " not null,"
		cmd = cmd & " attrid                          char(10)              not null,"
		cmd = cmd & " attrdoc                         char(1)               null,"
		cmd = cmd & " attrdate                        " & str_date & "               null,"
		cmd = cmd & " attruserid                      " & str_varchar & "(30)           null,"
		cmd = cmd & " attrugroup                      char(1)               null,"
		cmd = cmd & " attrtype                        char(6)               not null,"
		cmd = cmd & " attrgroup                       char(6)               not null,"
		cmd = cmd & " attrstrt                        " & str_date & "               null    ,"
		cmd = cmd & " attrstop                        " & str_date & "               null    ,"
		cmd = cmd & " attrsource                      char(6)               not null,"
		cmd = cmd & " attrpoint                       " & str_numeric & "(10,0)                   null    ,"
		cmd = cmd & " attrlnkfil                      char(2)               null    ,"
		cmd = cmd & " attrlnkkey                      " & str_numeric & "(13,0)         null,"
		' Both description codes are NOT NULL char(6), so every attribute row must supply them.
		cmd = cmd & " attrdescr1                      char(6)                   not null,"
		cmd = cmd & " attrdescr2                      char(6)                   not null,"
		cmd = cmd & " attrpositn                      char(30)                  null    ,"
		cmd = cmd & " attrfnum                        char(2)                   null,"
		cmd = cmd & " attrcrdate                      " & str_date & "          null,"
		cmd = cmd & " attrcomm                        " & str_varchar & "(4000)  null,"
		cmd = cmd & " attrtypenm                      " & str_varchar & " (65)  null,"
		cmd = cmd & " attrdate1                        " & str_date & "      null,"
		cmd = cmd & " attrdate2                        " & str_date & "      null,"
		cmd = cmd & " attrmny1                         " & str_money & "     null,"
		cmd = cmd & " attrmny2                         " & str_money & "     null,"
		cmd = cmd & " attrnum1                         " & str_numeric & " (10,0) null,"
		cmd = cmd & " attrnum2         " & str_numeric & " (10,0) null,"
		cmd = cmd & " attryesno        char(1)           not null,"
		cmd = cmd & " attrlook1        char(6)               null,"
		cmd = cmd & " attrlook2        char(6)               null,"
		cmd = cmd & " attrlook3        char(6)               null,"
		cmd = cmd & " attrtext         " & str_varchar & " (255) null,"
		cmd = cmd & " attrpend         char(1)            not null,"
		cmd = cmd & " attrpubfl        char(1)            not null,"
		' As in relation, attrjntid and attrjntkey are NOT NULL and match the widths of attrid and
		' attrkey.
		cmd = cmd & " attrjntid        char(10)           not NULL,"
		cmd = cmd & " attrjntkey       " & str_numeric & "(13,0) not null,"
		cmd = cmd & " attrupkey        " & str_numeric & " (13,0) null,"
		cmd = cmd & "attrdate3    " & str_date & "   null,"
		cmd = cmd & "attrdate4    " & str_date & "   null,"
		cmd = cmd & "attrdate5    " & str_date & "   null,"
		cmd = cmd & "attrdate6    " & str_date & "   null,"
		cmd = cmd & "attrdate7    " & str_date & "   null,"
		cmd = cmd & "attrdate8    " & str_date & "   null,"
		cmd = cmd & "attrdate9    " & str_date & "   null,"
		' Names switch to dte from 10 here too (attrdte10 to attrdte12).
		cmd = cmd & "attrdte10    " & str_date & "   null,"
		cmd = cmd & "attrdte11    " & str_date & "   null,"
		cmd = cmd & "attrdte12    " & str_date & "   null,"
		cmd = cmd & "attrmny3     " & str_money & "   null,"
		cmd = cmd & "attrmny4     " & str_money & "   null,"
		cmd = cmd & "attrmny5     " & str_money & "   null,"
		cmd = cmd & "attrmny6     " & str_money & "   null,"
		cmd = cmd & "attrmny7     " & str_money & "   null,"
		cmd = cmd & "attrmny8     " & str_money & "   null,"
		cmd = cmd & "attrmny9     " & str_money & "   null,"
		cmd = cmd & "attrmny10    " & str_money & "   null,"
		cmd = cmd & "attrmny11    " & str_money & "   null,"
		cmd = cmd & "attrmny12    " & str_money & "   null,"
		cmd = cmd & "attrnum3     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "attrnum4     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "attrnum5     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "attrnum6     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "attrnum7     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "attrnum8     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "attrnum9     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "attrnum10    " & str_numeric & "(10,0)   null,"
		cmd = cmd & "attrnum11    " & str_numeric & "(10,0)   null,"
		cmd = cmd & "attrnum12    " & str_numeric & "(10,0)   null,"
		cmd = cmd & "attrchk1     char(1)     not null,"
		cmd = cmd & "attrchk2     char(1)     not null,"
		cmd = cmd & "attrchk3     char(1)     not null,"
		cmd = cmd & "attrchk4     char(1)     not null,"
		cmd = cmd & "attrchk5     char(1)     not null,"
		cmd = cmd & "attrchk6     char(1)     not null,"
		cmd = cmd & "attrchk7     char(1)     not null,"
		cmd = cmd & "attrchk8     char(1)     not null,"
		cmd = cmd & "attrchk9     char(1)     not null,"
		cmd = cmd & "attrchk10    char(1)     not null,"
		cmd = cmd & "attrtxt1     " & str_varchar & "(255)   null,"
		cmd = cmd & "attrtxt2     " & str_varchar & "(255)   null,"
		cmd = cmd & "attrtxt3     " & str_varchar & "(255)   null,"
		cmd = cmd & "attrtxt4     " & str_varchar & "(255)   null,"
		' Same comma convention as school: no trailing comma here, with the separator leading the
		' next fragment.
		cmd = cmd & "attrtxt5     " & str_varchar & "(255)   null"
		cmd = cmd & ",attrlook4    char(6)                   null,"
		cmd = cmd & "attrlook5    char(6)                    null,"
		cmd = cmd & "attrlook6    char(6)                    null,"
		' A tab plus spaces separate the name and type. As the final column it has no trailing
		' comma.
		cmd = cmd & "attradesrc" & vbTab & "  char(30)    null"
		cmd = cmd & ")"
		cmd = cmd & str_tablespdata
		' Executes the DDL. On SQL_ERROR (-1) the handles go to DescribeError; otherwise SQL_CLOSE
		' readies ghstmt for reuse.
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = -1 Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
		End If
		
	End Function
End Module
