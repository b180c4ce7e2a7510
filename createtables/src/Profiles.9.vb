' Builds and runs CREATE TABLE statements for three tables, honoree, solicitor and giftinkind, one
' function per table. Each function assembles the DDL text piece by piece in the shared cmd
' string, splicing in the type-name strings str_numeric, str_date, str_varchar, str_money and
' str_identity plus the trailing clause str_tablespdata, so the SQL dialect produced depends on
' those values rather than on anything written here. The finished text goes straight to ODBC
' SQLExecDirect on the shared statement handle ghstmt, so a connection and statement handle must
' already be open before any of these functions is called. Each function resets cmd before
' building, so they can run in any order.
Option Strict Off
Option Explicit On
Partial Module Profiles
	
	''' <summary>
	''' Creates the honoree table. The whole body sits behind the ctype_Renamed check, so the SQL is
	''' built and sent only when that argument is 0.
	''' </summary>
	Function honoree_create(ByRef ctype_Renamed As Short) As Short
		
		' Only the value 0 triggers creation; with any other ctype_Renamed the function falls
		' straight through and nothing reaches the database.
		If ctype_Renamed = 0 Then
			' Plain assignment replaces whatever a previous call left in the shared cmd, so no
			' earlier statement text carries into this one.
			cmd = "create table honoree("
            ' The key takes its type from str_numeric with precision 13 and scale 0, and
            ' str_identity is placed between the type and NOT NULL so whatever auto-numbering
            ' clause it holds applies to this column.
            cmd = cmd & " honkey                          " & str_numeric & "(13,0)         " & str_identity & " not null,"
			cmd = cmd & " honid                           char(10)              not null    ,"
			cmd = cmd & " hondoc                          char(1)               null    ,"
			cmd = cmd & " hondate                         " & str_date & "               null    ,"
			cmd = cmd & " honuserid                       " & str_varchar & "(30)           null    ,"
			cmd = cmd & " honusergrp                      char(1)               null    ,"
			cmd = cmd & " honlinkfil                      char(2)               null    ,"
			cmd = cmd & " honlinkkey                      " & str_numeric & "(13,0)         null    ,"
			' honhontype and honsource are NOT NULL with no default declared, so every insert must
			' supply them along with honid, honyesno, honjrnlfl and the ten check columns.
			cmd = cmd & " honhontype                      char(3)               not null,"
			cmd = cmd & " hontitle                        char(30)              null    ,"
			cmd = cmd & " honlast                         char(55)              null    ,"
			cmd = cmd & " honfirst                        char(30)              null    ,"
			cmd = cmd & " honmiddle                       char(30)              null    ,"
			cmd = cmd & " honsuffix                       char(30)              null    ,"
			cmd = cmd & " honntype                        char(6)               null    ,"
			cmd = cmd & " honsource                       char(6)               not null,"
			cmd = cmd & " honpoint                        " & str_numeric & "(10,0)                   null    ,"
			cmd = cmd & " honcrdate                       " & str_date & "               null    ,"
			cmd = cmd & " honfnum                         char(2)               null    ,"
            ' At 4000 characters this is the widest text column in the table; the other varchar
            ' text columns stop at 255.
            cmd = cmd & " honcomm                         " & str_varchar & "(4000)      null,"
			cmd = cmd & " hondate1                        " & str_date & "      null,"
			cmd = cmd & " hondate2                        " & str_date & "      null,"
			cmd = cmd & " honmny1                         " & str_money & "     null,"
			cmd = cmd & " honmny2                         " & str_money & "     null,"
			cmd = cmd & " honnum1                         " & str_numeric & " (10,0) null,"
			cmd = cmd & " honnum2                         " & str_numeric & " (10,0) null,"
			cmd = cmd & " honyesno                        char(1)           not null,"
			cmd = cmd & " honlook1                        char(6)               null,"
			cmd = cmd & " honlook2                        char(6)               null,"
			cmd = cmd & " honlook3                        char(6)               null,"
			cmd = cmd & " hontext                         " & str_varchar & " (255) null,"
            ' The journal flag is NOT NULL while its companion date just below is nullable, so a
            ' row can carry a flag value with no date.
            cmd = cmd & " honjrnlfl                       Char(1)  NOT NULL ,"
            cmd = cmd & " honjrnldt                       " & str_date & "     NULL,"
            ' From here the fragments drop their leading space; the comma that ends the previous
            ' fragment still separates the column definitions, so the SQL stays valid. This block
            ' adds ten date, ten money and ten numeric columns numbered 3 to 12, continuing the 1
            ' and 2 columns above, with the date names switching from date to dte at 10.
            cmd = cmd & "hondate3    " & str_date & "   null,"
            cmd = cmd & "hondate4    " & str_date & "   null,"
            cmd = cmd & "hondate5    " & str_date & "   null,"
            cmd = cmd & "hondate6    " & str_date & "   null,"
            cmd = cmd & "hondate7    " & str_date & "   null,"
            cmd = cmd & "hondate8    " & str_date & "   null,"
            cmd = cmd & "hondate9    " & str_date & "   null,"
            cmd = cmd & "hondte10    " & str_date & "   null,"
            cmd = cmd & "hondte11    " & str_date & "   null,"
            cmd = cmd & "hondte12    " & str_date & "   null,"
            cmd = cmd & "honmny3     " & str_money & "   null,"
            cmd = cmd & "honmny4     " & str_money & "   null,"
            cmd = cmd & "honmny5     " & str_money & "   null,"
            cmd = cmd & "honmny6     " & str_money & "   null,"
            cmd = cmd & "honmny7     " & str_money & "   null,"
            cmd = cmd & "honmny8     " & str_money & "   null,"
            cmd = cmd & "honmny9     " & str_money & "   null,"
            cmd = cmd & "honmny10    " & str_money & "   null,"
            cmd = cmd & "honmny11    " & str_money & "   null,"
            cmd = cmd & "honmny12    " & str_money & "   null,"
            cmd = cmd & "honnum3     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "honnum4     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "honnum5     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "honnum6     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "honnum7     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "honnum8     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "honnum9     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "honnum10    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "honnum11    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "honnum12    " & str_numeric & "(10,0)   null,"
            ' All ten check columns are NOT NULL with no default here, so an insert must give each
            ' of them a value.
            cmd = cmd & "honchk1     char(1)     not null,"
            cmd = cmd & "honchk2     char(1)     not null,"
            cmd = cmd & "honchk3     char(1)     not null,"
            cmd = cmd & "honchk4     char(1)     not null,"
            cmd = cmd & "honchk5     char(1)     not null,"
            cmd = cmd & "honchk6     char(1)     not null,"
            cmd = cmd & "honchk7     char(1)     not null,"
            cmd = cmd & "honchk8     char(1)     not null,"
            cmd = cmd & "honchk9     char(1)     not null,"
            cmd = cmd & "honchk10    char(1)     not null,"
            cmd = cmd & "hontxt1     " & str_varchar & "(255)   null,"
            cmd = cmd & "hontxt2     " & str_varchar & "(255)   null,"
            cmd = cmd & "hontxt3     " & str_varchar & "(255)   null,"
            cmd = cmd & "hontxt4     " & str_varchar & "(255)   null,"
            ' This last column has no trailing comma because the closing parenthesis comes next;
            ' adding a column after it means adding a comma to this fragment.
            cmd = cmd & "hontxt5     " & str_varchar & "(255)   null"
			cmd = cmd & ") "
			' str_tablespdata is appended after the closing parenthesis, so it must hold something
			' the target database accepts at the very end of a CREATE TABLE statement.
			cmd = cmd & str_tablespdata
			' Len(cmd) is passed as the text length, so the driver reads exactly the built string
			' without needing a terminator; the DDL runs at once with no separate prepare step.
			retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
			' Only -1, ODBC's SQL_ERROR, is treated as failure; success with info (1) and any
			' other code take the Else branch.
			If retcode = -1 Then
				DescribeError(ghdbc, ghstmt)
			Else
				' Option 0 is SQL_CLOSE, which closes any open cursor and discards pending results
				' while leaving ghstmt allocated, so the next create function can reuse the same
				' handle.
				retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			End If
		End If
	End Function
	
	''' <summary>
	''' Creates the solicitor table under the same ctype_Renamed rule as honoree_create, using the
	''' same pattern of identity key, id, header, link and name columns followed by the shared
	''' numbered block.
	''' </summary>
	Function solicitor_create(ByRef ctype_Renamed As Short) As Short
		
		If ctype_Renamed = 0 Then
			' cmd is cleared and then appended to, giving the same clean start as the direct
			' assignment in honoree_create; the leading space before create does not affect the
			' SQL.
			cmd = ""
			cmd = cmd & " create table solicitor("
            cmd = cmd & " gsolkey                         " & str_numeric & "(13,0)         " & str_identity & " not null,"
			cmd = cmd & " gsolid                          char(10)              not null    ,"
			cmd = cmd & " gsoldoc                         char(1)               null    ,"
			cmd = cmd & " gsoldate                        " & str_date & "               null    ,"
			cmd = cmd & " gsoluserid                      " & str_varchar & "(30)           null    ,"
			' Several header names differ from honoree beyond the prefix (gsolugroup against
			' honusergrp, gsollnkfil and gsollnkkey against honlinkfil and honlinkkey), so code
			' moving data between the tables must map columns by name, not by swapping prefixes.
			cmd = cmd & " gsolugroup                      char(1)               null,"
			cmd = cmd & " gsollnkfil                      char(2)               null    ,"
			cmd = cmd & " gsollnkkey                      " & str_numeric & "(13,0)         null,"
			' This sits where honoree has its NOT NULL honhontype but is nullable, so a solicitor
			' insert needs only gsolid, gsolsource, gsolyesno, gsoljrnlfl and the ten check flags.
			cmd = cmd & " gsolsolid                       char(10)              null    ,"
			cmd = cmd & " gsoltitle                       char(30)              null    ,"
			cmd = cmd & " gsollast                        char(55)              null    ,"
			cmd = cmd & " gsolfirst                       char(30)              null    ,"
			cmd = cmd & " gsolmiddle                      char(30)              null    ,"
			cmd = cmd & " gsolsuffix                      char(30)              null    ,"
			cmd = cmd & " gsolntype                       char(6)               null    ,"
			cmd = cmd & " gsolsource                      char(6)               not null,"
			cmd = cmd & " gsolpoint                       " & str_numeric & "(10,0)                   null    ,"
			cmd = cmd & " gsolcrdate                      " & str_date & "               null,"
			cmd = cmd & " gsolfnum                        char(2)               null,"
            cmd = cmd & " gsolcomm                        " & str_varchar & "(4000)      null,"
			cmd = cmd & " gsoldate1                        " & str_date & "      null,"
			cmd = cmd & " gsoldate2                        " & str_date & "      null,"
			cmd = cmd & " gsolmny1                         " & str_money & "     null,"
			cmd = cmd & " gsolmny2                         " & str_money & "     null,"
			cmd = cmd & " gsolnum1                         " & str_numeric & " (10,0) null,"
			cmd = cmd & " gsolnum2                         " & str_numeric & " (10,0) null,"
			cmd = cmd & " gsolyesno                        char(1)           not null,"
			cmd = cmd & " gsollook1                        char(6)               null,"
			cmd = cmd & " gsollook2                        char(6)               null,"
			cmd = cmd & " gsollook3                        char(6)               null,"
			cmd = cmd & " gsoltext                         " & str_varchar & " (255) null, "
			' The journal flag and date pair matches honoree: flag NOT NULL, date nullable.
			cmd = cmd & " gsoljrnlfl                       Char(1)          NOT NULL,"
			cmd = cmd & " gsoljrnldt                       " & str_date & "     NULL,"
            ' The numbered date, money, numeric, check and text columns repeat the honoree block
            ' exactly under the gsol prefix, keeping suffixes 3 through 12 aligned across tables.
            cmd = cmd & "gsoldate3    " & str_date & "   null,"
            cmd = cmd & "gsoldate4    " & str_date & "   null,"
            cmd = cmd & "gsoldate5    " & str_date & "   null,"
            cmd = cmd & "gsoldate6    " & str_date & "   null,"
            cmd = cmd & "gsoldate7    " & str_date & "   null,"
            cmd = cmd & "gsoldate8    " & str_date & "   null,"
            cmd = cmd & "gsoldate9    " & str_date & "   null,"
            cmd = cmd & "gsoldte10    " & str_date & "   null,"
            cmd = cmd & "gsoldte11    " & str_date & "   null,"
            cmd = cmd & "gsoldte12    " & str_date & "   null,"
            cmd = cmd & "gsolmny3     " & str_money & "   null,"
            cmd = cmd & "gsolmny4     " & str_money & "   null,"
            cmd = cmd & "gsolmny5     " & str_money & "   null,"
            cmd = cmd & "gsolmny6     " & str_money & "   null,"
            cmd = cmd & "gsolmny7     " & str_money & "   null,"
            cmd = cmd & "gsolmny8     " & str_money & "   null,"
            cmd = cmd & "gsolmny9     " & str_money & "   null,"
            cmd = cmd & "gsolmny10    " & str_money & "   null,"
            cmd = cmd & "gsolmny11    " & str_money & "   null,"
            cmd = cmd & "gsolmny12    " & str_money & "   null,"
            cmd = cmd & "gsolnum3     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "gsolnum4     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "gsolnum5     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "gsolnum6     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "gsolnum7     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "gsolnum8     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "gsolnum9     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "gsolnum10    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "gsolnum11    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "gsolnum12    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "gsolchk1     char(1)     not null,"
            cmd = cmd & "gsolchk2     char(1)     not null,"
            cmd = cmd & "gsolchk3     char(1)     not null,"
            cmd = cmd & "gsolchk4     char(1)     not null,"
            cmd = cmd & "gsolchk5     char(1)     not null,"
            cmd = cmd & "gsolchk6     char(1)     not null,"
            cmd = cmd & "gsolchk7     char(1)     not null,"
            cmd = cmd & "gsolchk8     char(1)     not null,"
            cmd = cmd & "gsolchk9     char(1)     not null,"
            cmd = cmd & "gsolchk10    char(1)     not null,"
            cmd = cmd & "gsoltxt1     " & str_varchar & "(255)   null,"
            cmd = cmd & "gsoltxt2     " & str_varchar & "(255)   null,"
            cmd = cmd & "gsoltxt3     " & str_varchar & "(255)   null,"
            cmd = cmd & "gsoltxt4     " & str_varchar & "(255)   null,"
	        ' As in honoree, the final column omits the comma and the next fragment closes the
	        ' column list before str_tablespdata is added.
	        cmd = cmd & "gsoltxt5     " & str_varchar & "(255)   null"
			cmd = cmd & ")  "
			cmd = cmd & str_tablespdata
			' Execution, the -1 check and the SQL_CLOSE cleanup follow the same steps as in
			' honoree_create, sharing the same ghstmt handle.
			retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
			If retcode = -1 Then
				DescribeError(ghdbc, ghstmt)
			Else
				retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			End If
		End If
	End Function
	
	''' <summary>
	''' Creates the giftinkind table under the same ctype_Renamed rule. In place of the name columns
	''' it has giktype, gikapval and a group of varchar columns from gikappname to gikdesc, and from
	''' gikcomm onward it repeats the numbered column block of the other two tables.
	''' </summary>
	Function giftinkind_create(ByRef ctype_Renamed As Short) As Short
		
		If ctype_Renamed = 0 Then
			cmd = ""
			cmd = cmd & " create table giftinkind("
            ' The key keeps the same 13-digit type and str_identity clause as the other two
            ' tables; only the padding before the type differs, which the SQL ignores.
            cmd = cmd & " gikkey        " & str_numeric & "(13,0)         " & str_identity & " not null,"
			cmd = cmd & " gikid            char(10)              not null    ,"
			cmd = cmd & " gikdoc           char(1)               null    ,"
			cmd = cmd & " gikdate       " & str_date & "               null    ,"
			cmd = cmd & " gikuserid     " & str_varchar & "(30)           null    ,"
			cmd = cmd & " gikusergrp       char(1)               null    ,"
			' giktype and gikapval are both NOT NULL, so an insert must give a type code and an
			' amount besides gikid, giksource, gikyesno, gikjrnlfl and the ten check flags.
			cmd = cmd & " giktype          char(6)               not null,"
			' gikapval is the only money column in the three tables declared NOT NULL; every other
			' str_money column here is nullable.
			cmd = cmd & " gikapval      " & str_money & "                 not null,"
			cmd = cmd & " gikappname    " & str_varchar & "(60)           null    ,"
			cmd = cmd & " gikphone      " & str_varchar & "(30)           null    ,"
			cmd = cmd & " gikappcpny    " & str_varchar & "(60)           null    ,"
			cmd = cmd & " gikappdate    " & str_date & "               null    ,"
			' gikdispos and gikdesc are varchar(255), the same width as the numbered text columns,
			' while gikcomm below allows 4000.
			cmd = cmd & " gikdispos     " & str_varchar & "(255)          null    ,"
			cmd = cmd & " gikdesc       " & str_varchar & "(255)          null    ,"
			cmd = cmd & " giklinkfil       char(2)               null    ,"
			cmd = cmd & " giklinkkey    " & str_numeric & "(13,0)         null    ,"
			cmd = cmd & " giksource        char(6)               not null,"
			cmd = cmd & " gikpoint      " & str_numeric & "(10,0)                   null    ,"
			cmd = cmd & " gikfnum          char(2)               null    ,"
			cmd = cmd & " gikcrdate     " & str_date & "               null    ,"
            cmd = cmd & " gikcomm       " & str_varchar & "(4000)          null,"
			cmd = cmd & " gikdate1      " & str_date & "      null,"
			cmd = cmd & " gikdate2      " & str_date & "      null,"
			cmd = cmd & " gikmny1       " & str_money & "     null,"
			cmd = cmd & " gikmny2       " & str_money & "     null,"
			cmd = cmd & " giknum1       " & str_numeric & " (10,0) null,"
			cmd = cmd & " giknum2       " & str_numeric & " (10,0) null,"
			cmd = cmd & " gikyesno      char(1)           not null,"
			cmd = cmd & " giklook1      char(6)               null,"
			cmd = cmd & " giklook2      char(6)               null,"
			cmd = cmd & " giklook3      char(6)               null,"
			cmd = cmd & " giktext       " & str_varchar & " (255) null,"
			cmd = cmd & " gikjrnlfl     Char(1)  NOT NULL ,"
			cmd = cmd & " gikjrnldt     " & str_date & "     NULL,"
            ' The blank source lines inside this block add nothing to cmd; only the concatenated
            ' fragments form the SQL.
            cmd = cmd & "gikdate3    " & str_date & "   null,"
            cmd = cmd & "gikdate4    " & str_date & "   null,"
            cmd = cmd & "gikdate5    " & str_date & "   null,"
            cmd = cmd & "gikdate6    " & str_date & "   null,"
            cmd = cmd & "gikdate7    " & str_date & "   null,"
            cmd = cmd & "gikdate8    " & str_date & "   null,"
            cmd = cmd & "gikdate9    " & str_date & "   null,"
            cmd = cmd & "gikdte10    " & str_date & "   null,"
            cmd = cmd & "gikdte11    " & str_date & "   null,"
            cmd = cmd & "gikdte12    " & str_date & "   null,"

            cmd = cmd & "gikmny3     " & str_money & "   null,"
            cmd = cmd & "gikmny4     " & str_money & "   null,"
            cmd = cmd & "gikmny5     " & str_money & "   null,"
            cmd = cmd & "gikmny6     " & str_money & "   null,"
            cmd = cmd & "gikmny7     " & str_money & "   null,"
            cmd = cmd & "gikmny8     " & str_money & "   null,"
            cmd = cmd & "gikmny9     " & str_money & "   null,"
            cmd = cmd & "gikmny10    " & str_money & "   null,"
            cmd = cmd & "gikmny11    " & str_money & "   null,"
            cmd = cmd & "gikmny12    " & str_money & "   null,"

            cmd = cmd & "giknum3     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "giknum4     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "giknum5     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "giknum6     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "giknum7     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "giknum8     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "giknum9     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "giknum10    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "giknum11    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "giknum12    " & str_numeric & "(10,0)   null,"
            ' The check columns are NOT NULL here as in the other tables, so every insert must
            ' supply all ten.
            cmd = cmd & "gikchk1     char(1)     not null,"
            cmd = cmd & "gikchk2     char(1)     not null,"
            cmd = cmd & "gikchk3     char(1)     not null,"
            cmd = cmd & "gikchk4     char(1)     not null,"
            cmd = cmd & "gikchk5     char(1)     not null,"
            cmd = cmd & "gikchk6     char(1)     not null,"
            cmd = cmd & "gikchk7     char(1)     not null,"
            cmd = cmd & "gikchk8     char(1)     not null,"
            cmd = cmd & "gikchk9     char(1)     not null,"
            cmd = cmd & "gikchk10    char(1)     not null,"

            cmd = cmd & "giktxt1     " & str_varchar & "(255)   null,"
            cmd = cmd & "giktxt2     " & str_varchar & "(255)   null,"
            cmd = cmd & "giktxt3     " & str_varchar & "(255)   null,"
            cmd = cmd & "giktxt4     " & str_varchar & "(255)   null,"
	        ' Last column again has no trailing comma, since the closing parenthesis is appended
	        ' next.
	        cmd = cmd & "giktxt5     " & str_varchar & "(255)   null"
			cmd = cmd & ") "
			' The same trailing clause as the other two tables is appended, so all three tables
			' get identical table-level options.
			cmd = cmd & str_tablespdata
			retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
			' Only SQL_ERROR (-1) is reported; any other return code takes the cleanup branch.
			If retcode = -1 Then
				DescribeError(ghdbc, ghstmt)
			Else
				' SQL_CLOSE releases the results of this statement but keeps ghstmt allocated for
				' whatever statement the caller sends next.
				retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			End If
		End If
	End Function
End Module
