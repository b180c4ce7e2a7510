Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module Profiles
	
	''' <summary>
	''' Builds the CREATE TABLE for nationality and runs it on the shared statement handle ghstmt.
	''' </summary>
	Public Function nationality_create(ByRef ctype_Renamed As Short) As Short
		
		' The statement is built and run only when ctype_Renamed is 0.
		If ctype_Renamed = 0 Then
			
			' cmd is shared module state, and the next line appends to it, so it is emptied first
			' to keep text left over from an earlier statement out of this CREATE TABLE.
			cmd = ""
			cmd = cmd & "create table nationality("
			' Key of up to 13 digits with no decimal places, e.g. 9999999999999 at most.
			cmd = cmd & " natkey                          " & str_numeric & "(13,0)         " & str_identity & " not null,"
			' char(10) is fixed width, so shorter ids are stored padded with trailing spaces.
			cmd = cmd & " natid                           char(10)              not null,"
			cmd = cmd & " natdoc                          char(1)               null    ,"
			' The column type is whatever text str_date holds when this runs, so the actual date
			' type depends on that value, not on this line.
			cmd = cmd & " natdate                         " & str_date & "               null    ,"
			cmd = cmd & " natuserid                       " & str_varchar & "(30)           null    ,"
			cmd = cmd & " natugroup                       char(1)               null    ,"
			cmd = cmd & " nattype                         char(6)               not null,"
			cmd = cmd & " natcntry                        char(6)               not null,"
			cmd = cmd & " natstart                        " & str_date & "               null    ,"
			cmd = cmd & " natstop                         " & str_date & "               null    ,"
			cmd = cmd & " natsource                       char(6)               not null,"
			' numeric(10,0) holds whole numbers of up to 10 digits, so 9999999999 is the largest
			' value that fits.
			cmd = cmd & " natpoint                        " & str_numeric & "(10,0)                   null    ,"
			cmd = cmd & " natfnum                         char(2)               null    ,"
			cmd = cmd & " natcrdate                       " & str_date & "               null    ,"
			' natcomm is the only wide text column here, at up to 4000 characters, against 255 for
			' nattext and nattxt1 to nattxt5.
			cmd = cmd & " natcomm                         " & str_varchar & "(4000)      null,"
			cmd = cmd & " natdate1                        " & str_date & "      null,"
			cmd = cmd & " natdate2                        " & str_date & "      null,"
			cmd = cmd & " natmny1                         " & str_money & "     null,"
			cmd = cmd & " natmny2                         " & str_money & "     null,"
			' The space between the type and "(10,0)" is only whitespace to SQL, so natnum1 gets
			' the same type as natnum3 to natnum12.
			cmd = cmd & " natnum1                         " & str_numeric & " (10,0) null,"
			cmd = cmd & " natnum2                         " & str_numeric & " (10,0) null,"
			' Like natid, nattype, natcntry, natsource and natchk1 to natchk10, this column is not
			' null and has no default, so every insert must supply a value for it.
			cmd = cmd & " natyesno                        char(1)           not null,"
			' The three lookup columns have the same char(6) width as nattype, natcntry and
			' natsource.
			cmd = cmd & " natlook1                        char(6)               null,"
			cmd = cmd & " natlook2                        char(6)               null,"
			cmd = cmd & " natlook3                        char(6)               null,"
			' The fragments below start with no space, and a comma alone already separates
			' columns, so the spaces after this comma only pad the text.
			cmd = cmd & " nattext                         " & str_varchar & " (255) null,   "
			' From here each fragment starts with the column name and relies on the previous
			' fragment ending in a comma.
			cmd = cmd & "natdate3    " & str_date & "   null,"
			cmd = cmd & "natdate4    " & str_date & "   null,"
			cmd = cmd & "natdate5    " & str_date & "   null,"
			cmd = cmd & "natdate6    " & str_date & "   null,"
			cmd = cmd & "natdate7    " & str_date & "   null,"
			cmd = cmd & "natdate8    " & str_date & "   null,"
			cmd = cmd & "natdate9    " & str_date & "   null,"
			' Numbering goes on as natdte10 to natdte12, not natdate10, so queries must use these
			' exact names.
			cmd = cmd & "natdte10    " & str_date & "   null,"
			cmd = cmd & "natdte11    " & str_date & "   null,"
			cmd = cmd & "natdte12    " & str_date & "   null,"
			' The money columns start at natmny3 because natmny1 and natmny2 are declared above,
			' giving twelve in all.
			cmd = cmd & "natmny3     " & str_money & "   null,"
			cmd = cmd & "natmny4     " & str_money & "   null,"
			cmd = cmd & "natmny5     " & str_money & "   null,"
			cmd = cmd & "natmny6     " & str_money & "   null,"
			cmd = cmd & "natmny7     " & str_money & "   null,"
			cmd = cmd & "natmny8     " & str_money & "   null,"
			cmd = cmd & "natmny9     " & str_money & "   null,"
			cmd = cmd & "natmny10    " & str_money & "   null,"
			cmd = cmd & "natmny11    " & str_money & "   null,"
			cmd = cmd & "natmny12    " & str_money & "   null,"
			' natnum3 to natnum12 follow natnum1 and natnum2 from above and share their
			' numeric(10,0) type.
			cmd = cmd & "natnum3     " & str_numeric & "(10,0)   null,"
			cmd = cmd & "natnum4     " & str_numeric & "(10,0)   null,"
			cmd = cmd & "natnum5     " & str_numeric & "(10,0)   null,"
			cmd = cmd & "natnum6     " & str_numeric & "(10,0)   null,"
			cmd = cmd & "natnum7     " & str_numeric & "(10,0)   null,"
			cmd = cmd & "natnum8     " & str_numeric & "(10,0)   null,"
			cmd = cmd & "natnum9     " & str_numeric & "(10,0)   null,"
			cmd = cmd & "natnum10    " & str_numeric & "(10,0)   null,"
			cmd = cmd & "natnum11    " & str_numeric & "(10,0)   null,"
			cmd = cmd & "natnum12    " & str_numeric & "(10,0)   null,"
			' Unlike the other numbered groups, the check columns are not null, so each insert
			' must give all ten.
			cmd = cmd & "natchk1     char(1)     not null,"
			cmd = cmd & "natchk2     char(1)     not null,"
			cmd = cmd & "natchk3     char(1)     not null,"
			cmd = cmd & "natchk4     char(1)     not null,"
			cmd = cmd & "natchk5     char(1)     not null,"
			cmd = cmd & "natchk6     char(1)     not null,"
			cmd = cmd & "natchk7     char(1)     not null,"
			cmd = cmd & "natchk8     char(1)     not null,"
			cmd = cmd & "natchk9     char(1)     not null,"
			cmd = cmd & "natchk10    char(1)     not null,"
			cmd = cmd & "nattxt1     " & str_varchar & "(255)   null,"
			cmd = cmd & "nattxt2     " & str_varchar & "(255)   null,"
			cmd = cmd & "nattxt3     " & str_varchar & "(255)   null,"
			cmd = cmd & "nattxt4     " & str_varchar & "(255)   null,"
			' The last column carries no trailing comma; a column added after it needs a comma
			' here first.
			cmd = cmd & "nattxt5     " & str_varchar & "(255)   null"
			' This closes the column list, and the spaces after it keep the storage clause in
			' str_tablespdata apart from the parenthesis.
			cmd = cmd & ")  "
			' str_tablespdata is appended as it stands, so its value decides whether any storage
			' clause follows.
			cmd = cmd & str_tablespdata
			
			
		
        ' Len(cmd) passes the length of the whole statement in characters.
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' Only SQL_ERROR is reported; any other return code, such as success with info, takes the
        ' close path.
        If retcode = ODBC32.SQL_ERROR Then
            ' On an error the handle is not closed here. The function never assigns its result, so
            ' callers get 0 either way.
            DescribeError(ghdbc, ghstmt)
        Else
            ' SQL_CLOSE closes any open cursor on ghstmt so the next statement can reuse the same
            ' handle.
            retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
        End If
		End If
		
	End Function
	
	''' <summary>
	''' Builds and runs CREATE TABLE custombio. ctype_Renamed is not read, so every type gets the
	''' same statement.
	''' </summary>
	Function custombio_create(Optional ByRef ctype_Renamed As Short = 0) As Short
		' Assigning cmd directly, not appending, drops any text left from an earlier statement.
		cmd = "create table custombio("
		
		' The key is numeric(13,0) with the identity fragment, the same as natkey in nationality.
		cmd = cmd & " cbiokey                          " & str_numeric & "(13,0) " & str_identity & " not null,"
		cmd = cmd & " cbioid                           char(10)                not null,"
		cmd = cmd & " cbiodoc                          char(1)                 null    ,"
		cmd = cmd & " cbiodate                         " & str_date & "        null    ,"
		cmd = cmd & " cbiouserid                       " & str_varchar & "(30) null    ,"
		cmd = cmd & " cbiougroup                       char(1)                 null    ,"
		' cbiomoney1 to cbiomoney3 are different names from cbiomny3 to cbiomny12 below, so
		' cbiomoney3 and cbiomny3 are two separate columns.
		cmd = cmd & " cbiomoney1                       " & str_money & "       null,"
		cmd = cmd & " cbiomoney2                       " & str_money & "       null,"
		cmd = cmd & " cbiomoney3                       " & str_money & "       null,"
		cmd = cmd & " cbiodate1                        " & str_date & "        null    ,"
		cmd = cmd & " cbiodate2                        " & str_date & "        null    ,"
		cmd = cmd & " cbiodate3                        " & str_date & "        null    ,"
		' cbionum1 to cbionum3 start a series that goes on at cbionum4 further down.
		cmd = cmd & " cbionum1                         " & str_numeric & "(10,0) null,"
		cmd = cmd & " cbionum2                         " & str_numeric & "(10,0) null,"
		cmd = cmd & " cbionum3                         " & str_numeric & "(10,0) null,"
		' Like cbioid, cbiosource and cbiochk1 to cbiochk10, the flag columns are not null with no
		' default, so inserts must supply them.
		cmd = cmd & " cbioflag1                        char(1)                 not null,"
		' The three flags are char(1), so each holds a single character.
		cmd = cmd & " cbioflag2                        char(1)                 not null,"
		cmd = cmd & " cbioflag3                        char(1)                 not null,"
		' cbiolook1 to cbiolook4 go on as cbiolook5 to cbiolook7 near the end of the statement.
		cmd = cmd & " cbiolook1                        char(6)                  null,"
		cmd = cmd & " cbiolook2                        char(6)                  null,"
		cmd = cmd & " cbiolook3                        char(6)                  null,"
		cmd = cmd & " cbiolook4                        char(6)                  null,"
		cmd = cmd & " cbiotext1                        " & str_varchar & "(255)  null,"
		cmd = cmd & " cbiotext2                        " & str_varchar & "(255)  null,"
		cmd = cmd & " cbiosource                       char(6)                   not null,"
		cmd = cmd & " cbiofnum                         char(2)                   null,"
		cmd = cmd & " cbiocrdate                       " & str_date & "          null,"
		cmd = cmd & " cbiocomm                         " & str_varchar & "(4000) null,"
		' cbiotext3 is not the same column as cbiotxt3 below; both names exist in the table.
		cmd = cmd & " cbiotext3                        " & str_varchar & "(255)  null,   "
		' cbiopend and cbiopubfl accept null here, while addrpend and addrpubfl in the address
		' table are declared not null.
		cmd = cmd & " cbiopend         char(1)         null,"
		cmd = cmd & " cbiopubfl        char(1)         null,"
		' cbioupkey has the same numeric(13,0) type as cbiokey, so it can hold any key value of
		' that size.
		cmd = cmd & " cbioupkey        " & str_numeric & " (13,0) null,"
		' As in nationality_create, these fragments have no leading space and depend on the comma
		' that ends the previous one.
		cmd = cmd & "cbiodate4    " & str_date & "   null,"
		cmd = cmd & "cbiodate5    " & str_date & "   null,"
		cmd = cmd & "cbiodate6    " & str_date & "   null,"
		cmd = cmd & "cbiodate7    " & str_date & "   null,"
		cmd = cmd & "cbiodate8    " & str_date & "   null,"
		cmd = cmd & "cbiodate9    " & str_date & "   null,"
		' Past cbiodate9 the names change to cbiodte10 to cbiodte13, so the date series runs to 13
		' while the money series stops at 12.
		cmd = cmd & "cbiodte10    " & str_date & "   null,"
		cmd = cmd & "cbiodte11    " & str_date & "   null,"
		cmd = cmd & "cbiodte12    " & str_date & "   null,"
		cmd = cmd & "cbiodte13    " & str_date & "   null,"
		' The money series starts at 3 and ends at cbiomny12, ten columns, next to the three
		' cbiomoney columns.
		cmd = cmd & "cbiomny3     " & str_money & "   null,"
		cmd = cmd & "cbiomny4     " & str_money & "   null,"
		cmd = cmd & "cbiomny5     " & str_money & "   null,"
		cmd = cmd & "cbiomny6     " & str_money & "   null,"
		cmd = cmd & "cbiomny7     " & str_money & "   null,"
		cmd = cmd & "cbiomny8     " & str_money & "   null,"
		cmd = cmd & "cbiomny9     " & str_money & "   null,"
		cmd = cmd & "cbiomny10    " & str_money & "   null,"
		cmd = cmd & "cbiomny11    " & str_money & "   null,"
		cmd = cmd & "cbiomny12    " & str_money & "   null,"
		' cbionum4 to cbionum13 go on from cbionum3 above. The extra spaces in the cbionum13
		' fragment are only whitespace.
		cmd = cmd & "cbionum4     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "cbionum5     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "cbionum6     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "cbionum7     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "cbionum8     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "cbionum9     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "cbionum10    " & str_numeric & "(10,0)   null,"
		cmd = cmd & "cbionum11    " & str_numeric & "(10,0)   null,"
		cmd = cmd & "cbionum12    " & str_numeric & "(10,0)   null,"
		cmd = cmd & "cbionum13     " & str_numeric & "(10,0)   null,"
		' All ten check columns are not null with no default, like the flag columns above.
		cmd = cmd & "cbiochk1     char(1)     not null,"
		cmd = cmd & "cbiochk2     char(1)     not null,"
		cmd = cmd & "cbiochk3     char(1)     not null,"
		cmd = cmd & "cbiochk4     char(1)     not null,"
		cmd = cmd & "cbiochk5     char(1)     not null,"
		cmd = cmd & "cbiochk6     char(1)     not null,"
		cmd = cmd & "cbiochk7     char(1)     not null,"
		cmd = cmd & "cbiochk8     char(1)     not null,"
		cmd = cmd & "cbiochk9     char(1)     not null,"
		cmd = cmd & "cbiochk10    char(1)     not null,"
		' cbiotxt1 to cbiotxt5 are separate from cbiotext1 to cbiotext3, though all are
		' varchar(255).
		cmd = cmd & "cbiotxt1     " & str_varchar & "(255)   null,"
		cmd = cmd & "cbiotxt2     " & str_varchar & "(255)   null,"
		cmd = cmd & "cbiotxt3     " & str_varchar & "(255)   null,"
		cmd = cmd & "cbiotxt4     " & str_varchar & "(255)   null,"
		' The comma before the next column starts the following line instead of ending this one;
		' keep exactly one comma between columns when inserting or moving lines.
		cmd = cmd & "cbiotxt5     " & str_varchar & "(255)   null"
		' The leading comma here closes off cbiotxt5, so this fragment must stay right after it.
		cmd = cmd & ",cbiolook5    char(6)                   null,"
		cmd = cmd & "cbiolook6    char(6)                    null,"
		cmd = cmd & "cbiolook7    char(6)                    null,"
		' The tab only separates the column name from its type.
		cmd = cmd & "cbioadesrc" & vbTab & "char(30)    null"
		' The last column, cbioadesrc, carries no trailing comma, so this parenthesis closes the
		' list directly.
		cmd = cmd & ")  "
		' The storage text is appended after the closing parenthesis, as in the other create
		' functions.
		cmd = cmd & str_tablespdata
		
        ' Handled like nationality_create, except that the result of the execute is not kept in
        ' retcode.
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then
            ' DescribeError is given both the connection and statement handles, and the statement
            ' is not closed on this path.
            DescribeError(ghdbc, ghstmt)
        Else
            ' Closing the cursor with SQL_CLOSE lets the shared ghstmt run the next statement.
            retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
        End If
		
	End Function
End Module
