' Creates two staging tables, custombio_pending and attendance_pending, by building a CREATE TABLE
' statement in the shared cmd string and running it over ODBC. Both subs follow the same path:
' assemble the column list from dialect fragments such as str_numeric, str_date, str_money and
' str_varchar, add the primary key and str_tablespdata, execute on ghstmt, then either report the
' error or close the cursor and grant default rights. They share module state (cmd, retcode,
' ghstmt, ghdbc), so the connection and statement handle must be open before either is called, and
' cmd is rebuilt from scratch on each call.
Imports VB = Microsoft.VisualBasic
Partial Module createpending
    ''' <summary>
    ''' Builds and runs the DDL for custombio_pending; the table is created and granted only when
    ''' execution does not return SQL_ERROR.
    ''' </summary>
    Public Sub custombio_pending_create()
        Dim tableName As String
        ' Plain assignment, not append, so any text left in cmd by an earlier statement is
        ' discarded before this table's columns are added.
        cmd = "create table custombio_pending("

        ' Key column of numeric(13,0), which holds whole numbers up to 9,999,999,999,999;
        ' str_identity is spliced in so the database generates the value, and it is the only
        ' column declared not null.
        cmd = cmd & " cbiokey                          " & str_numeric & "(13,0) " & str_identity & " not null,"
        cmd = cmd & " cbioid                           char(10)                null,"
        cmd = cmd & " cbiodoc                          char(1)                 null    ,"
        cmd = cmd & " cbiodate                         " & str_date & "        null    ,"
        ' The nullability text is split into str_SQLNull before the default clause and
        ' str_OracleNull after it, with str_df_user as the default expression, so the same line
        ' can be emitted for more than one database syntax.
        cmd = cmd & " cbiouserid                       " & str_varchar & "(30) " & str_SQLNull & " default(" & str_df_user & ") " & str_OracleNull & ","
        cmd = cmd & " cbiougroup                       char(1)                 null    ,"
        cmd = cmd & " cbiomoney1                       " & str_money & "       null,"
        cmd = cmd & " cbiomoney2                       " & str_money & "       null,"
        cmd = cmd & " cbiomoney3                       " & str_money & "       null,"
        cmd = cmd & " cbiodate1                        " & str_date & "        null    ,"
        cmd = cmd & " cbiodate2                        " & str_date & "        null    ,"
        cmd = cmd & " cbiodate3                        " & str_date & "        null    ,"
        ' numeric(10,0) columns hold whole numbers up to 9,999,999,999 with no decimal places.
        cmd = cmd & " cbionum1                         " & str_numeric & "(10,0) null,"
        cmd = cmd & " cbionum2                         " & str_numeric & "(10,0) null,"
        cmd = cmd & " cbionum3                         " & str_numeric & "(10,0) null,"
        cmd = cmd & " cbioflag1                        char(1)                 null,"
        cmd = cmd & " cbioflag2                        char(1)                 null,"
        cmd = cmd & " cbioflag3                        char(1)                 null,"
        cmd = cmd & " cbiolook1                        char(6)                  null,"
        cmd = cmd & " cbiolook2                        char(6)                  null,"
        cmd = cmd & " cbiolook3                        char(6)                  null,"
        cmd = cmd & " cbiolook4                        char(6)                  null,"
        cmd = cmd & " cbiotext1                        " & str_varchar & "(255)  null,"
        cmd = cmd & " cbiotext2                        " & str_varchar & "(255)  null,"
        cmd = cmd & " cbiosource                       char(6)                   null,"
        cmd = cmd & " cbiofnum                         char(2)                   null,"
        cmd = cmd & " cbiocrdate                       " & str_date & "          null,"
        cmd = cmd & " cbiocomm                         " & str_varchar & "(4000) null,"
        cmd = cmd & " cbiotext3                        " & str_varchar & "(255)  null,   "
        cmd = cmd & " cbiopend         char(1)           null,"
        cmd = cmd & " cbiopubfl        char(1)           null,"
        ' The space before (13,0) is harmless because the SQL parser ignores whitespace between a
        ' type name and its precision.
        cmd = cmd & " cbioupkey        " & str_numeric & " (13,0) null,"
        cmd = cmd & "cbiodate4    " & str_date & "   null,"
        cmd = cmd & "cbiodate5    " & str_date & "   null,"
        cmd = cmd & "cbiodate6    " & str_date & "   null,"
        cmd = cmd & "cbiodate7    " & str_date & "   null,"
        cmd = cmd & "cbiodate8    " & str_date & "   null,"
        cmd = cmd & "cbiodate9    " & str_date & "   null,"
        cmd = cmd & "cbiodte10    " & str_date & "   null,"
        cmd = cmd & "cbiodte11    " & str_date & "   null,"
        cmd = cmd & "cbiodte12    " & str_date & "   null,"
        cmd = cmd & "cbiodte13    " & str_date & "   null,"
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
        ' Each check column defaults to 'N', so a row inserted without these columns gets 'N'
        ' rather than NULL, yet the column still accepts an explicit NULL.
        cmd = cmd & "cbiochk1     char(1) default('N')     null,"
        cmd = cmd & "cbiochk2     char(1) default('N')     null,"
        cmd = cmd & "cbiochk3     char(1) default('N')     null,"
        cmd = cmd & "cbiochk4     char(1) default('N')     null,"
        cmd = cmd & "cbiochk5     char(1) default('N')     null,"
        cmd = cmd & "cbiochk6     char(1) default('N')     null,"
        cmd = cmd & "cbiochk7     char(1) default('N')     null,"
        cmd = cmd & "cbiochk8     char(1) default('N')     null,"
        cmd = cmd & "cbiochk9     char(1) default('N')     null,"
        cmd = cmd & "cbiochk10    char(1) default('N')     null,"
        cmd = cmd & "cbiotxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "cbiotxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "cbiotxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "cbiotxt4     " & str_varchar & "(255)   null,"
        ' This fragment ends with no comma and the next one starts with one, so the separator
        ' moves between the two lines; deleting or reordering either of them leaves two commas or
        ' none.
        cmd = cmd & "cbiotxt5     " & str_varchar & "(255)   null"
        cmd = cmd & ",cbiolook5    char(6)                   null,"
        cmd = cmd & "cbiolook6    char(6)                    null,"
        cmd = cmd & "cbiolook7    char(6)                    null,"
        ' A tab separates the column name from its type, which SQL treats like a space; the
        ' trailing comma is needed because the constraint clause follows as another list item.
        cmd = cmd & "cbioadesrc" & vbTab & "char(30)    null,"

        ' The closing parenthesis here ends the column list, so any new column must be added above
        ' this line with its own trailing comma.
        cmd = cmd & " constraint pk_custombio_pending primary key (cbiokey))"
        ' str_tablespdata is appended after the closing parenthesis, so it can only hold a
        ' table-level storage clause or be empty.
        cmd = cmd & str_tablespdata

        ' Len(cmd) passes the statement length in characters; if the table already exists the
        ' database rejects the CREATE and the call returns SQL_ERROR.
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' Only SQL_ERROR counts as failure; any other return code, including success with info,
        ' falls to the grant branch.
        If retcode = ODBC32.SQL_ERROR Then
            Call DescribeError(ghdbc, ghstmt)
        Else
            ' Closes the statement's cursor so that ghstmt can be reused by the next DDL or grant
            ' call.
            retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)

            tableName = "custombio_pending"
            ' Grants are applied only after a create that did not fail, so a table that was never
            ' made gets no grant attempt.
            Call grant_default_tables(tableName)
        End If
    End Sub
    ''' <summary>
    ''' Builds and runs the DDL for attendance_pending using the same order of steps as the
    ''' custombio sub: build, execute, report or close, then grant.
    ''' </summary>
    Public Sub attendance_pending_create()
        Dim tableName As String

        ' Resets cmd to the start of a new statement; the leading space does not affect the SQL.
        cmd = " create table attendance_pending ("
        ' Identity key numeric(13,0), the only not-null column and the sole member of the primary
        ' key declared below.
        cmd = cmd & " attkey               " & str_numeric & "(13,0) " & str_identity & " not null,"
        cmd = cmd & " attdoc               char(1)                    null,"
        cmd = cmd & " attdate              " & str_date & "           null,"
        ' Uses the same str_SQLNull / default(str_df_user) / str_OracleNull pattern as the user
        ' column of the custombio table, so both tables behave alike on each database.
        cmd = cmd & " attuserid            " & str_varchar & "(30)    " & str_SQLNull & " default(" & str_df_user & ") " & str_OracleNull & ","
        cmd = cmd & " attugroup            char(1)                    null,"
        cmd = cmd & " attevcode            char(10)                   null,"
        cmd = cmd & " attevent             " & str_varchar & "(110)   null,"
        cmd = cmd & " attactvity           " & str_varchar & "(110)   null,"
        ' These four columns use a literal varchar instead of str_varchar, so their type text does
        ' not change with the dialect fragments.
        cmd = cmd & " atttable             varchar(65)                null,"
        cmd = cmd & " attrow               varchar(65)                null,"
        cmd = cmd & " attseat              varchar(65)                null,"
        cmd = cmd & " attsectn             varchar(65)                null,"
        cmd = cmd & " attattnded            char(1)                   null,"
        cmd = cmd & " attgitemfl           char(1)                    null,"
        cmd = cmd & " attguestky           " & str_numeric & "(13,0)  null,"
        cmd = cmd & " attregkey            " & str_numeric & "(13,0)  null,"
        cmd = cmd & " attlnkfil            char(2)                    null,"
        cmd = cmd & " attlnkkey            " & str_numeric & "(13,0)  null,"
        cmd = cmd & " attfnum              char(2)                    null,"
        cmd = cmd & " attcrdate            " & str_date & "           null,"
        cmd = cmd & " attcomm              " & str_varchar & "(4000)  null, "
        cmd = cmd & " attothrfl            char(1)                    null,"
        cmd = cmd & " attfee               " & str_money & "          null,"
        cmd = cmd & " attsource            char(6)                    null,"

        cmd = cmd & " attdate1                        " & str_date & "      null,"
        cmd = cmd & " attdate2                        " & str_date & "      null,"
        cmd = cmd & " attmny1                         " & str_money & "     null,"
        cmd = cmd & " attmny2                         " & str_money & "     null,"
        ' The space between str_numeric and (10,0) is allowed by SQL and gives the same column
        ' type as the unspaced lines below.
        cmd = cmd & " attnum1                         " & str_numeric & " (10,0) null,"
        cmd = cmd & " attnum2                         " & str_numeric & " (10,0) null,"
        cmd = cmd & " attyesno                        char(1)           null,"
        cmd = cmd & " attlook1                        char(6)           null,"
        cmd = cmd & " attlook2                        char(6)           null,"
        cmd = cmd & " attlook3                        char(6)           null,"
        cmd = cmd & " atttext                         " & str_varchar & " (255) null,   "
        cmd = cmd & " attseatkey                      " & str_numeric & " (13,0) null,"
        cmd = cmd & " attid                           char(10)   NULL,"

        cmd = cmd & " attpend                         char(1)                    null,"
        cmd = cmd & " attupkey                        " & str_numeric & " (13,0) null,"

        cmd = cmd & "attdate3    " & str_date & "   null,"
        cmd = cmd & "attdate4    " & str_date & "   null,"
        cmd = cmd & "attdate5    " & str_date & "   null,"
        cmd = cmd & "attdate6    " & str_date & "   null,"
        cmd = cmd & "attdate7    " & str_date & "   null,"
        cmd = cmd & "attdate8    " & str_date & "   null,"
        cmd = cmd & "attdate9    " & str_date & "   null,"
        cmd = cmd & "attdte10    " & str_date & "   null,"
        cmd = cmd & "attdte11    " & str_date & "   null,"
        cmd = cmd & "attdte12    " & str_date & "   null,"
        cmd = cmd & "attmny3     " & str_money & "   null,"
        cmd = cmd & "attmny4     " & str_money & "   null,"
        cmd = cmd & "attmny5     " & str_money & "   null,"
        cmd = cmd & "attmny6     " & str_money & "   null,"
        cmd = cmd & "attmny7     " & str_money & "   null,"
        cmd = cmd & "attmny8     " & str_money & "   null,"
        cmd = cmd & "attmny9     " & str_money & "   null,"
        cmd = cmd & "attmny10    " & str_money & "   null,"
        cmd = cmd & "attmny11    " & str_money & "   null,"
        cmd = cmd & "attmny12    " & str_money & "   null,"
        cmd = cmd & "attnum3     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attnum4     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attnum5     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attnum6     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attnum7     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attnum8     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attnum9     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attnum10    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attnum11    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attnum12    " & str_numeric & "(10,0)   null,"
        ' As in the custombio table, check columns default to 'N' when an insert omits them.
        cmd = cmd & "attchk1     char(1) default('N')     null,"
        cmd = cmd & "attchk2     char(1) default('N')     null,"
        cmd = cmd & "attchk3     char(1) default('N')     null,"
        cmd = cmd & "attchk4     char(1) default('N')     null,"
        cmd = cmd & "attchk5     char(1) default('N')     null,"
        cmd = cmd & "attchk6     char(1) default('N')     null,"
        cmd = cmd & "attchk7     char(1) default('N')     null,"
        cmd = cmd & "attchk8     char(1) default('N')     null,"
        cmd = cmd & "attchk9     char(1) default('N')     null,"
        cmd = cmd & "attchk10    char(1) default('N')     null,"
        cmd = cmd & "atttxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "atttxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "atttxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "atttxt4     " & str_varchar & "(255)   null,"
        ' Same comma hand-off as in the custombio statement: this line has no trailing comma and
        ' the next one supplies it as a leading one.
        cmd = cmd & "atttxt5     " & str_varchar & "(255)   null"
        cmd = cmd & ",attlook4    char(6)                   null,"
        cmd = cmd & "attlook5    char(6)                    null,"
        cmd = cmd & "attlook6    char(6)                    null,"
        ' Tab-separated name and type, followed by the comma that the constraint clause requires.
        cmd = cmd & "attadesrc" & vbTab & "char(30)    null,"

        ' The constraint name must be unique in the schema, which is why each table has its own
        ' pk_ name.
        cmd = cmd & " constraint pk_attendance_pending primary key (attkey))"
        cmd = cmd & str_tablespdata

        ' Runs the finished statement on the shared statement handle; the result code in retcode
        ' decides whether grants follow.
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = ODBC32.SQL_ERROR Then
            Call DescribeError(ghdbc, ghstmt)
        Else
            ' The cursor is closed on this branch only, before the grant call reuses the handle.
            retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)

            tableName = "attendance_pending"

            ' Passes the exact name used in the CREATE statement so the grants target the table
            ' just made.
            Call grant_default_tables(tableName)
        End If

    End Sub
End Module
