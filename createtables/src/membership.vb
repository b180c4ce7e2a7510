' Creates the membership, benefit, subscription, publication and card tables over an ODBC
' connection. Each function builds one CREATE TABLE statement in the shared cmd string and splices
' in column-type words (str_numeric, str_date, str_money, str_varchar, str_identity) plus a
' trailing storage clause from str_tablespdata, then runs it on ghstmt. A return of -1 from
' SQLExecDirect sends both handles to DescribeError; otherwise SQLFreeStmt closes the statement so
' the next function can reuse ghstmt. The lookup-style tables are then granted to each user group,
' using numberofgroups, which the first such call fills from get_usergroups and later calls reuse.
' None of the statements declares keys between tables, so the DDL does not force these functions
' to run in any particular order.
Option Strict Off
Option Explicit On
''' <summary>
''' Every function here writes the same shared cmd, retcode and ghstmt, so calls must run one at a
''' time. Each builds its statement from scratch, so nothing from an earlier call leaks into the SQL
''' text.
''' </summary>
Module Membership
    Public index As Short
    Public str_nonclustered As String = ""
    Public str_df_user As String
    Public str_df_date As String
    Public str_nocheck As String
    ''' <summary>
    ''' Loop counter shared by every grant loop in this module. Because it is module-level, it keeps
    ''' its final value after a call. For example, with numberofgroups = 3 it ends at 4. As a Short
    ''' it cannot count past 32767.
    ''' </summary>
    Private group As Short
    ''' <summary>
    ''' Builds and runs CREATE TABLE benefits. Unlike most functions here, it never looks at
    ''' ctype_Renamed, so every call sends the CREATE; when the table already exists the database
    ''' rejects it and the error goes to DescribeError. The Short result is never assigned, so
    ''' callers always get 0 and learn of failure only through DescribeError.
    ''' </summary>
    Public Function benefits_create(ByRef ctype_Renamed As Short) As Short
        ' Assigning instead of appending discards whatever text the previous function left in cmd.
        ' Every column piece after this ends in a comma except the last, which is what keeps the
        ' column list valid.
        cmd = "create table benefits("
        ' Auto-numbered key. numeric(13,0) holds up to 13 digits (at most 9999999999999), and
        ' str_identity supplies the auto-numbering phrase for the target database, so the server
        ' assigns this value.
        cmd = cmd & " benkey                          " & str_numeric & "(13,0) " & str_identity & " not null,"
        ' The type words come from str_* strings, so the spacing inside these literals only lines
        ' them up for reading; SQL treats the runs of spaces as one separator.
        cmd = cmd & " benid                           char(10)                  not null    ,"
        cmd = cmd & " bendoc                          char(1)                   null    ,"
        cmd = cmd & " bendate                         " & str_date & "          null    ,"
        cmd = cmd & " benuserid                       " & str_varchar & "(30)   null    ,"
        cmd = cmd & " benugroup                       char(1)                   null    ,"
        ' NOT NULL with no DEFAULT clause anywhere in this table, so an insert must supply
        ' bentype, bennumber, bensource and every other not-null column below, or the database
        ' refuses the row.
        cmd = cmd & " bentype                         char(6)                   not null,"
        cmd = cmd & " benstartdt                      " & str_date & "          null    ,"
        cmd = cmd & " benstopdt                       " & str_date & "          null    ,"
        cmd = cmd & " bennumber                       " & str_numeric & "(10,0) not null,"
        cmd = cmd & " bensource                       char(6)                   not null,"
        ' Same numeric(13,0) width as membership.membkey, so any member key fits. No foreign key
        ' is declared, so only the program keeps this link valid, and the column may also be left
        ' null.
        cmd = cmd & " benmembkey                      " & str_numeric & "(13,0) null    ,"
        cmd = cmd & " benpoint                        " & str_numeric & "(10,0) null    ,"
        cmd = cmd & " bencrdate                       " & str_date & "          null    ,"
        cmd = cmd & " benfnum                         char(2)                   null    ,"
        ' Free-text comment of up to 4000 characters. The same width is used for the comment
        ' columns of benefitlevel, subscriptionlevel, subscription, membershipcards, membership
        ' and membership_type.
        cmd = cmd & " bencomm                         " & str_varchar & "(4000)  null    ,"
        cmd = cmd & " benmemb                         char(6)                   not null,"
        cmd = cmd & " benmembid                       char(10)                  not null,"
        ' Sized numeric(13,0) to match benefitlevel.benlkey, the identity column of that table. As
        ' with benmembkey, no constraint links them, but unlike benmembkey this one is NOT NULL.
        cmd = cmd & " benbenlky                       " & str_numeric & "(13,0) not null,"
        ' benvalue and bentvalue are money columns and both are NOT NULL, so even a row with no
        ' value needs an explicit amount.
        cmd = cmd & " benvalue                        " & str_money & "         not null,"
        cmd = cmd & " bentvalue                       " & str_money & "         not null,"
        cmd = cmd & " benreceive                      char(1)                   not null,"
        cmd = cmd & " benaccptdt                      " & str_date & "          null    ,"
        ' The trailing spaces inside this literal are harmless; only the comma matters for the
        ' column list.
        cmd = cmd & " benactive                       char(1)                   not null,    "
        ' A block of spare columns starts here: two dates, two money amounts, two numbers, a
        ' yes/no flag, three six-character lookups and a text field. benefitlevel,
        ' subscriptionlevel, subscription, membershipcards and membership repeat the same layout
        ' under their own prefixes.
        cmd = cmd & " bendate1                        " & str_date & "   null,"
        cmd = cmd & " bendate2                        " & str_date & "   null,"
        cmd = cmd & " benmny1                         " & str_money & "  null,"
        cmd = cmd & " benmny2                         " & str_money & "  null,"
        cmd = cmd & " bennum1                         " & str_numeric & "(10,0)  null,"
        cmd = cmd & " bennum2                         " & str_numeric & "(10,0)  null,"
        ' benyesno is the only NOT NULL column in this spare block, so inserts must fill it even
        ' when the other spare columns stay null.
        cmd = cmd & " benyesno                        char(1)            not null,"
        cmd = cmd & " benlook1                        char(6)            null,"
        cmd = cmd & " benlook2                        char(6)            null,"
        cmd = cmd & " benlook3                        char(6)            null,"
        cmd = cmd & " bentext                         " & str_varchar & "(255)       null,"
        ' bensentdt sits between the first spare block and the second. It is the one column in
        ' this table with no counterpart in the sibling spare layouts.
        cmd = cmd & " bensentdt                       " & str_date & "   null,"
        ' The second spare block starts here and the literals drop the leading space and wide
        ' padding. SQL does not care, because the comma on the previous piece already separates
        ' the columns.
        cmd = cmd & "bendate3    " & str_date & "   null,"
        cmd = cmd & "bendate4    " & str_date & "   null,"
        cmd = cmd & "bendate5    " & str_date & "   null,"
        cmd = cmd & "bendate6    " & str_date & "   null,"
        cmd = cmd & "bendate7    " & str_date & "   null,"
        cmd = cmd & "bendate8    " & str_date & "   null,"
        cmd = cmd & "bendate9    " & str_date & "   null,"
        ' The tenth to twelfth date columns are spelled bendte10, bendte11 and bendte12, not
        ' bendate10, so any query or insert must use these exact names. Money and number columns
        ' keep their full prefix up to 12.
        cmd = cmd & "bendte10    " & str_date & "   null,"
        cmd = cmd & "bendte11    " & str_date & "   null,"
        cmd = cmd & "bendte12    " & str_date & "   null,"
        ' Ten more money columns, benmny3 to benmny12, all nullable. Together with benmny1 and
        ' benmny2 they give twelve in all.
        cmd = cmd & "benmny3     " & str_money & "   null,"
        cmd = cmd & "benmny4     " & str_money & "   null,"
        cmd = cmd & "benmny5     " & str_money & "   null,"
        cmd = cmd & "benmny6     " & str_money & "   null,"
        cmd = cmd & "benmny7     " & str_money & "   null,"
        cmd = cmd & "benmny8     " & str_money & "   null,"
        cmd = cmd & "benmny9     " & str_money & "   null,"
        cmd = cmd & "benmny10    " & str_money & "   null,"
        cmd = cmd & "benmny11    " & str_money & "   null,"
        cmd = cmd & "benmny12    " & str_money & "   null,"
        ' Ten more numeric(10,0) columns, each holding up to 10 digits. Together with bennum1 and
        ' bennum2 they make twelve.
        cmd = cmd & "bennum3     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "bennum4     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "bennum5     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "bennum6     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "bennum7     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "bennum8     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "bennum9     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "bennum10    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "bennum11    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "bennum12    " & str_numeric & "(10,0)   null,"
        ' Ten single-character check columns, all NOT NULL and without defaults. An insert that
        ' names its columns must give each one a value, and one that omits any of them fails.
        cmd = cmd & "benchk1     char(1)     not null,"
        cmd = cmd & "benchk2     char(1)     not null,"
        cmd = cmd & "benchk3     char(1)     not null,"
        cmd = cmd & "benchk4     char(1)     not null,"
        cmd = cmd & "benchk5     char(1)     not null,"
        cmd = cmd & "benchk6     char(1)     not null,"
        cmd = cmd & "benchk7     char(1)     not null,"
        cmd = cmd & "benchk8     char(1)     not null,"
        cmd = cmd & "benchk9     char(1)     not null,"
        cmd = cmd & "benchk10    char(1)     not null,"
        ' Five 255-character text columns close the table. All five are nullable.
        cmd = cmd & "bentxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "bentxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "bentxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "bentxt4     " & str_varchar & "(255)   null,"
        ' Last column, so it has no trailing comma. Adding a column after it means putting a comma
        ' at the end of this piece first, or the CREATE fails with a syntax error.
        cmd = cmd & "bentxt5     " & str_varchar & "(255)   null"
        ' The closing parenthesis is padded with spaces before str_tablespdata. Every table in
        ' this module ends with that same storage clause.
        cmd = cmd & " ) " & str_tablespdata
        ' Len(cmd) passes the statement's character count as its length instead of relying on a
        ' terminator. The text is sent as one direct execution with no parameters.
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' In ODBC, -1 is SQL_ERROR. Any other code, including SQL_SUCCESS_WITH_INFO (1), takes the
        ' Else branch and counts as success.
        If retcode = -1 Then
            ' Both the connection handle and the statement handle go to DescribeError. This
            ' function takes no further step on this path.
            DescribeError(ghdbc, ghstmt)
        Else
            ' Option 0 is SQL_CLOSE. It closes any pending result on ghstmt so the next statement
            ' in this module can be executed on the same handle.
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
        End If
    End Function

    ''' <summary>
    ''' Creates benefitlevel only when ctype_Renamed is 0; any other value returns at once without
    ''' sending anything. ctype_Renamed is passed ByRef but never written, so the caller's variable
    ''' is left unchanged. The Short result is never assigned and stays 0.
    ''' </summary>
    Public Function benefitlevel_create(ByRef ctype_Renamed As Short) As Short
        If ctype_Renamed = 0 Then
            ' Clearing cmd and then appending produces the same text as a direct assignment. The
            ' leading space before "create" is ignored by SQL.
            cmd = ""
            cmd = cmd & " create table benefitlevel("
            ' Identity key in the same numeric(13,0) form as benefits.benkey. benefits.benbenlky
            ' is sized to hold these values.
            cmd = cmd & " benlkey                          " & str_numeric & "(13,0)         " & str_identity & " not null,"
            cmd = cmd & " benlid                           char(10)                  not null    ,"
            cmd = cmd & " benldoc                          char(1)                   null    ,"
            cmd = cmd & " benldate                         " & str_date & "          null    ,"
            cmd = cmd & " benluserid                       " & str_varchar & "(30)   null    ,"
            cmd = cmd & " benlugroup                       char(1)                   null    ,"
            cmd = cmd & " benltype                         char(6)                   null,"
            ' benlmemb is a six-character NOT NULL code. benlmembky, just below, holds the
            ' matching numeric(13,0) member key but is nullable, so a row can carry the code
            ' without the key.
            cmd = cmd & " benlmemb                         char(6)                   not null,"
            cmd = cmd & " benlmembky                       " & str_numeric & "(13,0) null    ,"
            ' Three six-digit counts, each from -999999 to 999999. The table holds them
            ' independently, so nothing in the schema keeps them consistent with each other.
            cmd = cmd & " benlnumber                       " & str_numeric & "(6,0)  null    ,"
            cmd = cmd & " benlused                         " & str_numeric & "(6,0)  null    ,"
            cmd = cmd & " benlavail                        " & str_numeric & "(6,0)  null    ,"
            ' Both money totals are nullable here, whereas the matching benvalue and bentvalue in
            ' benefits are NOT NULL.
            cmd = cmd & " benlvalue                        " & str_money & "         null    ,"
            cmd = cmd & " benltvalue                       " & str_money & "         null    ,"
            ' benlquid, benlactive and benlsource are NOT NULL with no default, so every insert
            ' into benefitlevel must provide them.
            cmd = cmd & " benlquid                         char(1)                   not null,"
            cmd = cmd & " benlactive                       char(1)                   not null,"
            cmd = cmd & " benlsource                       char(6)                   not null,"
            cmd = cmd & " benlcrdate                       " & str_date & "          null    ,"
            cmd = cmd & " benlfnum                         char(2)                   null    ,"
            ' 4000-character comment; the trailing comma keeps the list open for benlmemben.
            cmd = cmd & " benlcomm                         " & str_varchar & "(4000)  null,"
            ' benlmemben and benlaccept are both NOT NULL. The padding and trailing space inside
            ' the literal have no effect on the SQL.
            cmd = cmd & " benlmemben                       char(6)        not null, "
            cmd = cmd & " benlaccept                       char(1)        not null, "
            cmd = cmd & " benldate1                        " & str_date & "   null,"
            cmd = cmd & " benldate2                        " & str_date & "   null,"
            cmd = cmd & " benlmny1                         " & str_money & "  null,"
            cmd = cmd & " benlmny2                         " & str_money & "  null,"
            cmd = cmd & " benlnum1                         " & str_numeric & "(10,0)  null,"
            cmd = cmd & " benlnum2                         " & str_numeric & "(10,0)  null,"
            ' As in benefits, benlyesno is the only NOT NULL column among the first spare block.
            cmd = cmd & " benlyesno                        char(1)            not null,"
            cmd = cmd & " benllook1                        char(6)            null,"
            cmd = cmd & " benllook2                        char(6)            null,"
            cmd = cmd & " benllook3                        char(6)            null,"
            cmd = cmd & " benltext                         " & str_varchar & "(255)       null,"
            ' Second spare block with compact spacing. Its layout matches the one in benefits
            ' column for column, apart from the benl prefix.
            cmd = cmd & "benldate3    " & str_date & "   null,"
            cmd = cmd & "benldate4    " & str_date & "   null,"
            cmd = cmd & "benldate5    " & str_date & "   null,"
            cmd = cmd & "benldate6    " & str_date & "   null,"
            cmd = cmd & "benldate7    " & str_date & "   null,"
            cmd = cmd & "benldate8    " & str_date & "   null,"
            cmd = cmd & "benldate9    " & str_date & "   null,"
            ' Dates 10 to 12 are named benldte10 to benldte12, so code that generates these names
            ' in a loop must switch spelling after benldate9.
            cmd = cmd & "benldte10    " & str_date & "   null,"
            cmd = cmd & "benldte11    " & str_date & "   null,"
            cmd = cmd & "benldte12    " & str_date & "   null,"
            cmd = cmd & "benlmny3     " & str_money & "   null,"
            cmd = cmd & "benlmny4     " & str_money & "   null,"
            cmd = cmd & "benlmny5     " & str_money & "   null,"
            cmd = cmd & "benlmny6     " & str_money & "   null,"
            cmd = cmd & "benlmny7     " & str_money & "   null,"
            cmd = cmd & "benlmny8     " & str_money & "   null,"
            cmd = cmd & "benlmny9     " & str_money & "   null,"
            cmd = cmd & "benlmny10    " & str_money & "   null,"
            cmd = cmd & "benlmny11    " & str_money & "   null,"
            cmd = cmd & "benlmny12    " & str_money & "   null,"
            cmd = cmd & "benlnum3     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "benlnum4     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "benlnum5     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "benlnum6     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "benlnum7     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "benlnum8     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "benlnum9     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "benlnum10    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "benlnum11    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "benlnum12    " & str_numeric & "(10,0)   null,"
            ' Ten NOT NULL check columns without defaults; inserts must supply all ten.
            cmd = cmd & "benlchk1     char(1)     not null,"
            cmd = cmd & "benlchk2     char(1)     not null,"
            cmd = cmd & "benlchk3     char(1)     not null,"
            cmd = cmd & "benlchk4     char(1)     not null,"
            cmd = cmd & "benlchk5     char(1)     not null,"
            cmd = cmd & "benlchk6     char(1)     not null,"
            cmd = cmd & "benlchk7     char(1)     not null,"
            cmd = cmd & "benlchk8     char(1)     not null,"
            cmd = cmd & "benlchk9     char(1)     not null,"
            cmd = cmd & "benlchk10    char(1)     not null,"
            cmd = cmd & "benltxt1     " & str_varchar & "(255)   null,"
            cmd = cmd & "benltxt2     " & str_varchar & "(255)   null,"
            cmd = cmd & "benltxt3     " & str_varchar & "(255)   null,"
            cmd = cmd & "benltxt4     " & str_varchar & "(255)   null,"
            ' Last column, with no trailing comma; a new column added after it needs a comma here.
            cmd = cmd & "benltxt5     " & str_varchar & "(255)   null"
            cmd = cmd & " ) " & str_tablespdata
            ' Same run-and-check pattern as benefits_create: a return of -1 goes to DescribeError,
            ' and anything else is closed with SQL_CLOSE so ghstmt is free again.
            retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = -1 Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            End If
        End If
    End Function

    ''' <summary>
    ''' Creates the membership_benefits lookup table when ctype_Renamed is 0 and then grants access
    ''' to each user group. The grants are issued only when the CREATE succeeds, so if the table
    ''' already exists this call adds no grants. The result is never assigned and stays 0.
    ''' </summary>
    Public Function membership_benefits_create(ByRef ctype_Renamed As Short) As Short
        If ctype_Renamed = 0 Then
            ' numberofgroups is shared state, and 0 means the groups have not been loaded yet. The
            ' first granting function to run asks get_usergroups and later ones reuse the count.
            ' If get_usergroups returns 0, the grant loop is skipped and the next call asks again.
            If numberofgroups = 0 Then
                numberofgroups = get_usergroups()
            End If
            ' table_code through table_comm are the 14 columns shared with
            ' membership_publications, membership_classification, publication_name and
            ' benefit_type. membership_type repeats the same 14 with a mem_ prefix. Columns after
            ' table_comm are specific to this table.
            cmd = " CREATE TABLE membership_benefits"
            cmd = cmd & " ( table_code char (6) NOT NULL ,"
            cmd = cmd & "   table_val char (65) NOT NULL ,"
            cmd = cmd & "   table_type char (6) NOT NULL,"
            ' Both amount columns and the four numeric(10,0) columns after them are NOT NULL with
            ' no default, so every row must carry explicit values, even zeros.
            cmd = cmd & "   table_amt1 " & str_money & "    NOT NULL,"
            cmd = cmd & "   table_amt2 " & str_money & "    NOT NULL,"
            cmd = cmd & "   table_mgp1 " & str_numeric & "(10,0) NOT NULL,"
            cmd = cmd & "   table_mgp2 " & str_numeric & "(10,0) NOT NULL,"
            cmd = cmd & "   table_agp1 " & str_numeric & "(10,0) NOT NULL,"
            cmd = cmd & "   table_agp2 " & str_numeric & "(10,0) NOT NULL,"
            ' table_date is NOT NULL here, while table_user and table_ugrp right after it may stay
            ' null.
            cmd = cmd & "   table_date " & str_date & "  NOT NULL,"
            cmd = cmd & "   table_user " & str_varchar & "(30) NULL,"
            cmd = cmd & "   table_ugrp char (1) NULL,"
            cmd = cmd & "   table_actv char (1) NOT NULL,"
            ' The space between the str_varchar word and "(255)" is accepted by SQL, so the column
            ' type is varchar-style with 255 characters.
            cmd = cmd & "   table_comm " & str_varchar & " (255) NULL,"
            cmd = cmd & "   table_memb char (6) NOT NULL,"
            ' table_ben, table_vben, table_nben and table_tben are the columns that set this table
            ' apart from the other lookup tables. table_nben is numeric(6,0), at most 999999.
            cmd = cmd & "   table_ben  char (6) NOT NULL,"
            cmd = cmd & "   table_vben " & str_money & "    NOT NULL,"
            cmd = cmd & "   table_nben " & str_numeric & "(6,0) NOT NULL,"
            cmd = cmd & "   table_tben " & str_money & "    NOT NULL,"
            cmd = cmd & "   table_flag char (1) NOT NULL,"
            ' table_quid also appears in benefit_type but not in membership_publications.
            cmd = cmd & "   table_quid char (1) NOT NULL,"
            cmd = cmd & "   table_sol  char (6) NOT NULL,"
            ' This column uses the literal word varchar rather than str_varchar, so its type does
            ' not follow the dialect word used for the other text columns. membership_publications
            ' does the same.
            cmd = cmd & "   table_soln varchar (65) NULL,"
            ' Last column, with no trailing comma; add the comma here before appending another
            ' column.
            cmd = cmd & "   table_one char (1) NOT NULL"
            cmd = cmd & " )"
            ' str_tablespdata is appended right after ")" with no space in between, so the clause
            ' is placed exactly as that string holds it.
            cmd = cmd & str_tablespdata
            ' Pumps the Windows Forms message queue before the DDL call so the window can repaint.
            ' Any queued UI events also run at this point, before the statement is sent.
            System.Windows.Forms.Application.DoEvents()
            ' The return code is tested inline rather than stored, so on this failure path retcode
            ' still holds the value from the previous call.
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            Else
                ' Closes the CREATE statement so ghstmt is free for the GRANT statements that
                ' follow.
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                ' Runs once for each group from 1 to numberofgroups. With 3 groups it sends three
                ' GRANT statements and leaves group at 4. With 0 groups the body never runs.
                For group = 1 To numberofgroups
                    ' Each group name is joined straight into the SQL text, so it must be a valid
                    ' grantee identifier as stored. The inner parentheses make group an
                    ' expression, so it cannot be written back through a ByRef parameter.
                    cmd = "grant select,insert,update,delete on membership_benefits to " & group_name((group))
                    System.Windows.Forms.Application.DoEvents()
                    retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
                    ' A failed grant is reported and the loop moves on, so one bad group name does
                    ' not stop grants to the remaining groups.
                    If retcode = -1 Then
                        DescribeError(ghdbc, ghstmt)
                    End If
                    ' Closed whether or not the grant failed, so every pass starts with ghstmt
                    ' closed.
                    retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                Next group
            End If
        End If
    End Function

    ''' <summary>
    ''' Follows the same create-then-grant sequence as membership_benefits_create, for
    ''' membership_publications. After the 14 shared lookup columns it adds table_pub, table_vsub,
    ''' table_nsub and table_tsub, and it has no table_quid.
    ''' </summary>
    Public Function membership_publications_create(ByRef ctype_Renamed As Short) As Short
        If ctype_Renamed = 0 Then
            ' Uses the same shared numberofgroups as the other granting functions, so if an
            ' earlier one already loaded the groups, get_usergroups is not called again.
            If numberofgroups = 0 Then
                numberofgroups = get_usergroups()
            End If
            ' No leading space before CREATE here, unlike membership_benefits; SQL accepts both
            ' forms.
            cmd = "CREATE TABLE membership_publications"
            cmd = cmd & " ( table_code char (6) NOT NULL ,"
            cmd = cmd & "   table_val char (65) NOT NULL ,"
            cmd = cmd & "   table_type char (6) NOT NULL,"
            cmd = cmd & "   table_amt1 " & str_money & "    NOT NULL,"
            cmd = cmd & "   table_amt2 " & str_money & "    NOT NULL,"
            cmd = cmd & "   table_mgp1 " & str_numeric & "(10,0) NOT NULL,"
            cmd = cmd & "   table_mgp2 " & str_numeric & "(10,0) NOT NULL,"
            cmd = cmd & "   table_agp1 " & str_numeric & "(10,0) NOT NULL,"
            cmd = cmd & "   table_agp2 " & str_numeric & "(10,0) NOT NULL,"
            cmd = cmd & "   table_date " & str_date & "  NOT NULL,"
            cmd = cmd & "   table_user " & str_varchar & "(30) NULL,"
            cmd = cmd & "   table_ugrp char (1) NULL,"
            cmd = cmd & "   table_actv char (1) NOT NULL,"
            cmd = cmd & "   table_comm " & str_varchar & " (255) NULL,"
            cmd = cmd & "   table_memb char (6) NOT NULL,"
            cmd = cmd & "   table_pub  char (6) NOT NULL,"
            cmd = cmd & "   table_vsub " & str_money & "    NOT NULL,"
            ' numeric(6,0), so table_nsub holds at most 999999.
            cmd = cmd & "   table_nsub " & str_numeric & "(6,0) NOT NULL,"
            cmd = cmd & "   table_tsub " & str_money & "    NOT NULL,"
            cmd = cmd & "   table_flag char (1) NOT NULL,"
            cmd = cmd & "   table_sol  char (6) NOT NULL,"
            ' Literal varchar, as in membership_benefits, so this column ignores str_varchar.
            cmd = cmd & "   table_soln varchar (65) NULL,"
            ' Last column, with no trailing comma.
            cmd = cmd & "   table_one char (1) NOT NULL"
            cmd = cmd & " )"
            cmd = cmd & str_tablespdata
            System.Windows.Forms.Application.DoEvents()
            ' A return of -1 skips the grants entirely, so a table that is already there keeps
            ' whatever grants it had.
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                ' One GRANT per group, in group order from 1 up; the counter is the module-level
                ' group shared with the other loops.
                For group = 1 To numberofgroups
                    cmd = "grant select,insert,update,delete on membership_publications to " & group_name((group))
                    System.Windows.Forms.Application.DoEvents()
                    retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
                    ' A grant error is only reported, and the loop still continues with the next
                    ' group.
                    If retcode = -1 Then
                        DescribeError(ghdbc, ghstmt)
                    End If
                    retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                Next group
            End If
        End If
    End Function

    ''' <summary>
    ''' Creates membership_classification with only the 14 shared lookup columns and nothing
    ''' specific to it. The grant steps are the same as in membership_benefits_create.
    ''' </summary>
    Public Function membership_classification_create(ByRef ctype_Renamed As Short) As Short
        If ctype_Renamed = 0 Then
            ' Loads the group count on first use, exactly as the other granting functions do.
            If numberofgroups = 0 Then
                numberofgroups = get_usergroups()
            End If
            cmd = "CREATE TABLE membership_classification"
            cmd = cmd & " ( table_code char (6) NOT NULL ,"
            cmd = cmd & "   table_val char (65) NOT NULL ,"
            cmd = cmd & "   table_type char (6) NOT NULL,"
            cmd = cmd & "   table_amt1 " & str_money & "    NOT NULL,"
            cmd = cmd & "   table_amt2 " & str_money & "    NOT NULL,"
            cmd = cmd & "   table_mgp1 " & str_numeric & "(10,0) NOT NULL,"
            cmd = cmd & "   table_mgp2 " & str_numeric & "(10,0) NOT NULL,"
            cmd = cmd & "   table_agp1 " & str_numeric & "(10,0) NOT NULL,"
            cmd = cmd & "   table_agp2 " & str_numeric & "(10,0) NOT NULL,"
            cmd = cmd & "   table_date " & str_date & "  NOT NULL,"
            cmd = cmd & "   table_user " & str_varchar & "(30) NULL,"
            cmd = cmd & "   table_ugrp char (1) NULL,"
            cmd = cmd & "   table_actv char (1) NOT NULL,"
            ' table_comm is the last column here, so this piece has no trailing comma, while in
            ' the sibling tables it is followed by more columns.
            cmd = cmd & "   table_comm " & str_varchar & " (255) NULL"
            cmd = cmd & " )"
            cmd = cmd & str_tablespdata
            System.Windows.Forms.Application.DoEvents()
            ' Same inline check: -1 means SQL_ERROR and skips the grants.
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                ' The grant loop runs only after a successful CREATE, once for each group.
                For group = 1 To numberofgroups
                    cmd = "grant select,insert,update,delete on membership_classification to " & group_name((group))
                    System.Windows.Forms.Application.DoEvents()
                    retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
                    If retcode = -1 Then
                        DescribeError(ghdbc, ghstmt)
                    End If
                    retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                Next group
            End If
        End If
    End Function

    ''' <summary>
    ''' Creates publication_name: the 14 shared lookup columns plus a rate, availability and usage
    ''' counts, and table_one. The create-then-grant steps match membership_benefits_create.
    ''' </summary>
    Public Function publication_name_create(ByRef ctype_Renamed As Short) As Short
        If ctype_Renamed = 0 Then
            ' Lazy load of the shared group count.
            If numberofgroups = 0 Then
                numberofgroups = get_usergroups()
            End If
            cmd = "CREATE TABLE publication_name"
            cmd = cmd & " ( table_code char (6) NOT NULL ,"
            cmd = cmd & "   table_val char (65) NOT NULL ,"
            cmd = cmd & "   table_type char (6) NOT NULL,"
            cmd = cmd & "   table_amt1 " & str_money & "    NOT NULL,"
            cmd = cmd & "   table_amt2 " & str_money & "    NOT NULL,"
            cmd = cmd & "   table_mgp1 " & str_numeric & "(10,0) NOT NULL,"
            cmd = cmd & "   table_mgp2 " & str_numeric & "(10,0) NOT NULL,"
            cmd = cmd & "   table_agp1 " & str_numeric & "(10,0) NOT NULL,"
            cmd = cmd & "   table_agp2 " & str_numeric & "(10,0) NOT NULL,"
            cmd = cmd & "   table_date " & str_date & "  NOT NULL,"
            cmd = cmd & "   table_user " & str_varchar & "(30) NULL,"
            cmd = cmd & "   table_ugrp char (1) NULL,"
            cmd = cmd & "   table_actv char (1) NOT NULL,"
            cmd = cmd & "   table_comm " & str_varchar & " (255) NULL,"
            ' table_rate is a NOT NULL money column, so every row needs an explicit rate.
            cmd = cmd & "   table_rate " & str_money & " NOT NULL,"
            ' numeric(9,0) allows up to 999999999, wider than the (6,0) of the same columns in
            ' benefit_type, so values copied from here into benefit_type can overflow.
            cmd = cmd & "   table_avai " & str_numeric & " (9,0) NOT NULL,"
            cmd = cmd & "   table_used " & str_numeric & " (9,0) NOT NULL,"
            ' Last column, with no trailing comma.
            cmd = cmd & "   table_one  char(1) NOT NULL"
            cmd = cmd & " )"
            cmd = cmd & str_tablespdata
            System.Windows.Forms.Application.DoEvents()
            ' On SQL_ERROR the grants below are skipped.
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                ' One GRANT per group; group ends at numberofgroups + 1.
                For group = 1 To numberofgroups
                    cmd = "grant select,insert,update,delete on publication_name to " & group_name((group))
                    System.Windows.Forms.Application.DoEvents()
                    retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
                    If retcode = -1 Then
                        DescribeError(ghdbc, ghstmt)
                    End If
                    retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                Next group
            End If
        End If
    End Function

    ''' <summary>
    ''' Creates subscriptionlevel only when ctype_Renamed is 0. It mirrors benefitlevel with a subl
    ''' prefix: subltsubsc stands where benlnumber does, sublmempub where benlmemben does, and there
    ''' is no column matching benlquid. Like benefitlevel, it issues no grants.
    ''' </summary>
    Public Function subscriptionlevel_create(ByRef ctype_Renamed As Short) As Short
        If ctype_Renamed = 0 Then
            cmd = ""
            cmd = cmd & " create table subscriptionlevel("
            ' Identity key. subscription.subsublky uses the same numeric(13,0) width to hold these
            ' values.
            cmd = cmd & " sublkey                          " & str_numeric & "(13,0)         " & str_identity & " not null,"
            cmd = cmd & " sublid                           char(10)                  not null    ,"
            cmd = cmd & " subldoc                          char(1)                   null    ,"
            cmd = cmd & " subldate                         " & str_date & "          null    ,"
            cmd = cmd & " subluserid                       " & str_varchar & "(30)   null    ,"
            cmd = cmd & " sublugroup                       char(1)                   null    ,"
            cmd = cmd & " subltype                         char(6)                   null,"
            cmd = cmd & " sublmemb                         char(6)                   not null,"
            ' Nullable member key with the width of membership.membkey. No constraint ties the two
            ' together.
            cmd = cmd & " sublmembky                       " & str_numeric & "(13,0) null    ,"
            ' Three six-digit counts, each bounded at 999999 in magnitude.
            cmd = cmd & " subltsubsc                       " & str_numeric & "(6,0)  null    ,"
            cmd = cmd & " sublused                         " & str_numeric & "(6,0)  null    ,"
            cmd = cmd & " sublavail                        " & str_numeric & "(6,0)  null    ,"
            cmd = cmd & " sublvalue                        " & str_money & "         null    ,"
            cmd = cmd & " subltvalue                       " & str_money & "         null    ,"
            ' sublsource and sublactive are NOT NULL, while sublcrdate and sublfnum right after
            ' may stay null.
            cmd = cmd & " sublsource                       char(6)                   not null,"
            cmd = cmd & " sublactive                       char(1)                   not null,"
            cmd = cmd & " sublcrdate                       " & str_date & "          null    ,"
            cmd = cmd & " sublfnum                         char(2)                   null    ,"
            cmd = cmd & " sublcomm                         " & str_varchar & "(4000)  null   ,"
            ' "Char" in capitals is the same type as char, because SQL type words are
            ' case-insensitive.
            cmd = cmd & " sublmempub                       Char(6)              not null, "
            cmd = cmd & " sublaccept                       char(1)              not null, "
            cmd = cmd & " subldate1                        " & str_date & "   null,"
            cmd = cmd & " subldate2                        " & str_date & "   null,"
            cmd = cmd & " sublmny1                         " & str_money & "  null,"
            cmd = cmd & " sublmny2                         " & str_money & "  null,"
            cmd = cmd & " sublnum1                         " & str_numeric & "(10,0)  null,"
            cmd = cmd & " sublnum2                         " & str_numeric & "(10,0)  null,"
            cmd = cmd & " sublyesno                        char(1)            not null,"
            cmd = cmd & " subllook1                        char(6)            null,"
            cmd = cmd & " subllook2                        char(6)            null,"
            cmd = cmd & " subllook3                        char(6)            null,"
            cmd = cmd & " subltext                         " & str_varchar & "(255)       null,"
            cmd = cmd & "subldate3    " & str_date & "   null,"
            cmd = cmd & "subldate4    " & str_date & "   null,"
            cmd = cmd & "subldate5    " & str_date & "   null,"
            cmd = cmd & "subldate6    " & str_date & "   null,"
            cmd = cmd & "subldate7    " & str_date & "   null,"
            cmd = cmd & "subldate8    " & str_date & "   null,"
            cmd = cmd & "subldate9    " & str_date & "   null,"
            ' Dates 10 to 12 use the dte spelling, as in the other tables.
            cmd = cmd & "subldte10    " & str_date & "   null,"
            cmd = cmd & "subldte11    " & str_date & "   null,"
            cmd = cmd & "subldte12    " & str_date & "   null,"
            cmd = cmd & "sublmny3     " & str_money & "   null,"
            cmd = cmd & "sublmny4     " & str_money & "   null,"
            cmd = cmd & "sublmny5     " & str_money & "   null,"
            cmd = cmd & "sublmny6     " & str_money & "   null,"
            cmd = cmd & "sublmny7     " & str_money & "   null,"
            cmd = cmd & "sublmny8     " & str_money & "   null,"
            cmd = cmd & "sublmny9     " & str_money & "   null,"
            cmd = cmd & "sublmny10    " & str_money & "   null,"
            cmd = cmd & "sublmny11    " & str_money & "   null,"
            cmd = cmd & "sublmny12    " & str_money & "   null,"
            cmd = cmd & "sublnum3     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "sublnum4     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "sublnum5     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "sublnum6     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "sublnum7     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "sublnum8     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "sublnum9     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "sublnum10    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "sublnum11    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "sublnum12    " & str_numeric & "(10,0)   null,"
            ' Ten NOT NULL check columns without defaults.
            cmd = cmd & "sublchk1     char(1)     not null,"
            cmd = cmd & "sublchk2     char(1)     not null,"
            cmd = cmd & "sublchk3     char(1)     not null,"
            cmd = cmd & "sublchk4     char(1)     not null,"
            cmd = cmd & "sublchk5     char(1)     not null,"
            cmd = cmd & "sublchk6     char(1)     not null,"
            cmd = cmd & "sublchk7     char(1)     not null,"
            cmd = cmd & "sublchk8     char(1)     not null,"
            cmd = cmd & "sublchk9     char(1)     not null,"
            cmd = cmd & "sublchk10    char(1)     not null,"
            cmd = cmd & "subltxt1     " & str_varchar & "(255)   null,"
            cmd = cmd & "subltxt2     " & str_varchar & "(255)   null,"
            cmd = cmd & "subltxt3     " & str_varchar & "(255)   null,"
            cmd = cmd & "subltxt4     " & str_varchar & "(255)   null,"
            ' Last column, with no trailing comma.
            cmd = cmd & "subltxt5     " & str_varchar & "(255)   null"
            cmd = cmd & " ) "
            ' The storage clause follows the closing parenthesis, which is padded with spaces on
            ' both sides.
            cmd = cmd & str_tablespdata
            ' Runs the statement. On -1 the handles go to DescribeError; otherwise ghstmt is
            ' closed.
            retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = -1 Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            End If
        End If
    End Function

    ''' <summary>
    ''' Creates membership_type when ctype_Renamed is 0 and then grants it to each group. Its first
    ''' 14 columns follow the shared lookup layout under a mem_ prefix, and the rest are membership
    ''' settings. The result is never assigned and stays 0.
    ''' </summary>
    Public Function membership_type_create(ByRef ctype_Renamed As Short) As Short
        If ctype_Renamed = 0 Then
            ' Reuses or loads the shared group count, as the other granting functions do.
            If numberofgroups = 0 Then
                numberofgroups = get_usergroups()
            End If
            cmd = "CREATE TABLE membership_type"
            cmd = cmd & " ( mem_code char (6) NOT NULL ,"
            cmd = cmd & "   mem_val  char (65) NOT NULL ,"
            cmd = cmd & "   mem_type char (6) NOT NULL,"
            cmd = cmd & "   mem_amt1 " & str_money & "    NOT NULL,"
            cmd = cmd & "   mem_amt2 " & str_money & "    NOT NULL,"
            cmd = cmd & "   mem_mgp1 " & str_numeric & "(10,0) NOT NULL,"
            cmd = cmd & "   mem_mgp2 " & str_numeric & "(10,0) NOT NULL,"
            cmd = cmd & "   mem_agp1 " & str_numeric & "(10,0) NOT NULL,"
            cmd = cmd & "   mem_agp2 " & str_numeric & "(10,0) NOT NULL,"
            cmd = cmd & "   mem_date " & str_date & "  NOT NULL,"
            cmd = cmd & "   mem_user " & str_varchar & "(30) NULL,"
            cmd = cmd & "   mem_ugrp   char (1) NULL,"
            cmd = cmd & "   mem_actv   char (1) NOT NULL,"
            ' The comment column here allows 4000 characters, where the other lookup tables allow
            ' 255.
            cmd = cmd & "   mem_comm   " & str_varchar & " (4000) NULL,"
            cmd = cmd & "   mem_struct char (1) NOT NULL,"
            ' Maximum, minimum and deduction amounts are NOT NULL money columns. The schema does
            ' not check that mem_minamt stays below mem_maxamt.
            cmd = cmd & "   mem_maxamt " & str_money & " NOT NULL,"
            cmd = cmd & "   mem_minamt " & str_money & " NOT NULL,"
            cmd = cmd & "   mem_deduct " & str_money & " NOT NULL,"
            cmd = cmd & "   mem_class  char (6) NOT NULL,"
            ' Three six-digit numeric columns, each NOT NULL and at most 999999.
            cmd = cmd & "   mem_durat  " & str_numeric & "(6,0) NOT NULL,"
            cmd = cmd & "   mem_lapse  " & str_numeric & "(6,0) NOT NULL,"
            cmd = cmd & "   mem_rejoin " & str_numeric & "(6,0) NOT NULL,"
            ' mem_renew must be present, while mem_upday, of the same char(2) width, may be null.
            cmd = cmd & "   mem_renew  char (2) NOT NULL,"
            cmd = cmd & "   mem_upday  char (2) NULL,"
            ' mem_numcrd and mem_level are NOT NULL numeric(6,0) columns.
            cmd = cmd & "   mem_numcrd " & str_numeric & "(6,0) NOT NULL,"
            cmd = cmd & "   mem_level  " & str_numeric & "(6,0) NOT NULL,"
            cmd = cmd & "   mem_estbdt " & str_date & "  NULL,"
            cmd = cmd & "   mem_closdt " & str_date & "  NULL,"
            ' Four single-character flag columns, all NOT NULL without defaults, followed by three
            ' more below.
            cmd = cmd & "   mem_benflg char (1) NOT NULL,"
            cmd = cmd & "   mem_benopt char (1) NOT NULL,"
            cmd = cmd & "   mem_pubflg char (1) NOT NULL,"
            cmd = cmd & "   mem_pubopt char (1) NOT NULL, "
            cmd = cmd & "   mem_match  char (1) NOT NULL, "
            cmd = cmd & "   mem_pledge char (1) NOT NULL, "
            ' mem_fymnth is char(2) and NOT NULL. The lowercase "not null" means the same as the
            ' uppercase form used around it.
            cmd = cmd & "   mem_fymnth char (2) not null, "
            ' Last column, with no trailing comma.
            cmd = cmd & "   mem_lifefl char (1) NOT NULL"
            cmd = cmd & " )"
            cmd = cmd & str_tablespdata
            System.Windows.Forms.Application.DoEvents()
            ' SQL_ERROR skips the grants.
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                For group = 1 To numberofgroups
                    ' Grants all four data operations on membership_type to the current group.
                    cmd = "grant select,insert,update,delete on membership_type to " & group_name((group))
                    System.Windows.Forms.Application.DoEvents()
                    retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
                    If retcode = -1 Then
                        DescribeError(ghdbc, ghstmt)
                    End If
                    retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                Next group
            End If
        End If
    End Function

    ''' <summary>
    ''' Creates benefit_type when ctype_Renamed is 0 and then grants it to each group. It has the 14
    ''' shared lookup columns plus rate, availability, usage, table_quid and table_one.
    ''' </summary>
    Public Function benefit_type_create(ByRef ctype_Renamed As Short) As Short
        If ctype_Renamed = 0 Then
            ' Loads the group count only if no earlier call has done so.
            If numberofgroups = 0 Then
                numberofgroups = get_usergroups()
            End If
            cmd = "CREATE TABLE benefit_type"
            cmd = cmd & " ( table_code char (6) NOT NULL ,"
            cmd = cmd & "   table_val char (65) NOT NULL ,"
            cmd = cmd & "   table_type char (6) NOT NULL,"
            cmd = cmd & "   table_amt1 " & str_money & "    NOT NULL,"
            cmd = cmd & "   table_amt2 " & str_money & "    NOT NULL,"
            cmd = cmd & "   table_mgp1 " & str_numeric & "(10,0) NOT NULL,"
            cmd = cmd & "   table_mgp2 " & str_numeric & "(10,0) NOT NULL,"
            cmd = cmd & "   table_agp1 " & str_numeric & "(10,0) NOT NULL,"
            cmd = cmd & "   table_agp2 " & str_numeric & "(10,0) NOT NULL,"
            cmd = cmd & "   table_date " & str_date & "  NOT NULL,"
            cmd = cmd & "   table_user " & str_varchar & "(30) NULL,"
            cmd = cmd & "   table_ugrp char (1) NULL,"
            cmd = cmd & "   table_actv char (1) NOT NULL,"
            cmd = cmd & "   table_comm " & str_varchar & " (255) NULL,"
            cmd = cmd & "   table_rate " & str_money & " NOT NULL,"
            ' numeric(6,0) here, against (9,0) in publication_name, so availability and usage top
            ' out at 999999 in this table.
            cmd = cmd & "   table_avai " & str_numeric & " (6,0) NOT NULL,"
            cmd = cmd & "   table_used " & str_numeric & " (6,0) NOT NULL,"
            cmd = cmd & "   table_quid  char(1) not null,"
            ' Last column, with no trailing comma.
            cmd = cmd & "   table_one  char(1) not null"
            cmd = cmd & " )"
            cmd = cmd & str_tablespdata
            System.Windows.Forms.Application.DoEvents()
            ' SQL_ERROR skips the grant loop.
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                ' One GRANT per group, from 1 to numberofgroups.
                For group = 1 To numberofgroups
                    cmd = "grant select,insert,update,delete on benefit_type to " & group_name((group))
                    System.Windows.Forms.Application.DoEvents()
                    retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
                    If retcode = -1 Then
                        DescribeError(ghdbc, ghstmt)
                    End If
                    retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                Next group
            End If
        End If
    End Function

    ''' <summary>
    ''' Creates the subscription table. Like benefits_create, it never reads ctype_Renamed, so it
    ''' sends the CREATE on every call. Several columns that are nullable in benefits are NOT NULL
    ''' here. The result stays 0.
    ''' </summary>
    Public Function subscription_create(ByRef ctype_Renamed As Short) As Short
        cmd = "create table subscription("
        cmd = cmd & " subkey                          " & str_numeric & "(13,0)  " & str_identity & " not null,"
        cmd = cmd & " subid                           char(10)                   not null,"
        cmd = cmd & " subdoc                          char(1)                    null    ,"
        ' subdate is NOT NULL, whereas bendate in benefits is nullable, so every subscription row
        ' needs a date.
        cmd = cmd & " subdate                         " & str_date & "           not null,"
        cmd = cmd & " subuserid                       " & str_varchar & "(30)    null    ,"
        cmd = cmd & " subugroup                       char(1)                    null    ,"
        ' The six-character publication code is required.
        cmd = cmd & " subpublica                      char(6)                    not null,"
        cmd = cmd & " substartdt                      " & str_date & "           null    ,"
        cmd = cmd & " substopdt                       " & str_date & "           null    ,"
        cmd = cmd & " subissues                       " & str_numeric & "(10,0)  not null,"
        cmd = cmd & " subsource                       char(6)                    not null,"
        ' Member key with the same width as membership.membkey. Unlike benmembkey it is NOT NULL,
        ' so every subscription row must name a member.
        cmd = cmd & " submembkey                      " & str_numeric & "(13,0)  not null,"
        cmd = cmd & " subpoint                        " & str_numeric & "(10,0)  null    ,"
        ' subcrdate and subfnum are NOT NULL, whereas benefits leaves the matching columns
        ' nullable.
        cmd = cmd & " subcrdate                       " & str_date & "           not null,"
        cmd = cmd & " subfnum                         char(2)                    not null,"
        cmd = cmd & " subcomm                         " & str_varchar & "(4000)   null    ,"
        cmd = cmd & " submemb                         char(6)                    not null,"
        cmd = cmd & " submembid                       char(10)                   not null,"
        ' Holds a subscriptionlevel.sublkey value; same numeric(13,0) width, NOT NULL.
        cmd = cmd & " subsublky                       " & str_numeric & "(13,0)  not null,"
        ' "NOT null" in mixed case is the same constraint as "not null".
        cmd = cmd & " subaccept                       char(1)                    NOT null,"
        cmd = cmd & " subaccptdt                      " & str_date & "           null,"
        cmd = cmd & " subactive                       char(1)                    NOT null,"
        cmd = cmd & " subdate1                        " & str_date & "   null,"
        cmd = cmd & " subdate2                        " & str_date & "   null,"
        cmd = cmd & " submny1                         " & str_money & "  null,"
        cmd = cmd & " submny2                         " & str_money & "  null,"
        cmd = cmd & " subnum1                         " & str_numeric & "(10,0)  null,"
        cmd = cmd & " subnum2                         " & str_numeric & "(10,0)  null,"
        cmd = cmd & " subyesno                        char(1)            not null,"
        cmd = cmd & " sublook1                        char(6)            null,"
        cmd = cmd & " sublook2                        char(6)            null,"
        cmd = cmd & " sublook3                        char(6)            null,"
        cmd = cmd & " subtext                         " & str_varchar & "(255)       null,"
        cmd = cmd & "subdate3    " & str_date & "   null,"
        cmd = cmd & "subdate4    " & str_date & "   null,"
        cmd = cmd & "subdate5    " & str_date & "   null,"
        cmd = cmd & "subdate6    " & str_date & "   null,"
        cmd = cmd & "subdate7    " & str_date & "   null,"
        cmd = cmd & "subdate8    " & str_date & "   null,"
        cmd = cmd & "subdate9    " & str_date & "   null,"
        ' The tenth to twelfth dates are spelled subdte10 to subdte12.
        cmd = cmd & "subdte10    " & str_date & "   null,"
        cmd = cmd & "subdte11    " & str_date & "   null,"
        cmd = cmd & "subdte12    " & str_date & "   null,"
        cmd = cmd & "submny3     " & str_money & "   null,"
        cmd = cmd & "submny4     " & str_money & "   null,"
        cmd = cmd & "submny5     " & str_money & "   null,"
        cmd = cmd & "submny6     " & str_money & "   null,"
        cmd = cmd & "submny7     " & str_money & "   null,"
        cmd = cmd & "submny8     " & str_money & "   null,"
        cmd = cmd & "submny9     " & str_money & "   null,"
        cmd = cmd & "submny10    " & str_money & "   null,"
        cmd = cmd & "submny11    " & str_money & "   null,"
        cmd = cmd & "submny12    " & str_money & "   null,"
        cmd = cmd & "subnum3     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "subnum4     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "subnum5     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "subnum6     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "subnum7     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "subnum8     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "subnum9     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "subnum10    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "subnum11    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "subnum12    " & str_numeric & "(10,0)   null,"
        ' Ten NOT NULL check columns without defaults; inserts must supply every one.
        cmd = cmd & "subchk1     char(1)     not null,"
        cmd = cmd & "subchk2     char(1)     not null,"
        cmd = cmd & "subchk3     char(1)     not null,"
        cmd = cmd & "subchk4     char(1)     not null,"
        cmd = cmd & "subchk5     char(1)     not null,"
        cmd = cmd & "subchk6     char(1)     not null,"
        cmd = cmd & "subchk7     char(1)     not null,"
        cmd = cmd & "subchk8     char(1)     not null,"
        cmd = cmd & "subchk9     char(1)     not null,"
        cmd = cmd & "subchk10    char(1)     not null,"
        cmd = cmd & "subtxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "subtxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "subtxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "subtxt4     " & str_varchar & "(255)   null,"
        ' Last column, with no trailing comma.
        cmd = cmd & "subtxt5     " & str_varchar & "(255)   null"
        cmd = cmd & " )  "
        cmd = cmd & str_tablespdata
        ' Same execute and error pattern as benefits_create.
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = -1 Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
        End If
    End Function

    ''' <summary>
    ''' Creates membershipcards only when ctype_Renamed is 0. It holds the card text lines, print
    ''' and active flags, and the owning member key, followed by the standard spare-column layout.
    ''' </summary>
    Public Function membershipcards_create(ByRef ctype_Renamed As Short) As Short
        If ctype_Renamed = 0 Then
            cmd = "create table membershipcards("
            ' Identity key with the same 13-digit width as the other tables' keys.
            cmd = cmd & " cardkey                          " & str_numeric & "(13,0) " & str_identity & " not null,"
            cmd = cmd & " cardid                           char(10)                not null    ,"
            cmd = cmd & " carddoc                          char(1)                 null    ,"
            cmd = cmd & " carddate                         " & str_date & "        null    ,"
            cmd = cmd & " carduserid                       " & str_varchar & "(30) null    ,"
            cmd = cmd & " cardugroup                       char(1)                 null    ,"
            ' Three 255-character text lines. All three may be null.
            cmd = cmd & " cardname                         " & str_varchar & "(255) null, "
            cmd = cmd & " cardline2                        " & str_varchar & "(255) null, "
            cmd = cmd & " cardline3                        " & str_varchar & "(255) null, "
            ' cardprint and cardactive are NOT NULL flags with no default.
            cmd = cmd & " cardprint                        char(1)                 not null, "
            cmd = cmd & " cardactive                       char(1)                 not null, "
            cmd = cmd & " cardsource                       char(6)                 not null,"
            cmd = cmd & " cardcrdate                       " & str_date & "        null    ,"
            cmd = cmd & " cardfnum                         char(2)                 null    ,"
            cmd = cmd & " cardcomm                         " & str_varchar & "(4000) null,  "
            ' NOT NULL member key sized like membership.membkey, so every card row must point at a
            ' member value, though no foreign key enforces it.
            cmd = cmd & " cardmembky                       " & str_numeric & "(13,0) not null, "
            cmd = cmd & " carddate1                        " & str_date & "   null,"
            cmd = cmd & " carddate2                        " & str_date & "   null,"
            cmd = cmd & " cardmny1                         " & str_money & "  null,"
            cmd = cmd & " cardmny2                         " & str_money & "  null,"
            cmd = cmd & " cardnum1                         " & str_numeric & "(10,0)  null,"
            cmd = cmd & " cardnum2                         " & str_numeric & "(10,0)  null,"
            ' cardyesno is the one NOT NULL column in the first spare block.
            cmd = cmd & " cardyesno                        char(1)            not null,"
            cmd = cmd & " cardlook1                        char(6)            null,"
            cmd = cmd & " cardlook2                        char(6)            null,"
            cmd = cmd & " cardlook3                        char(6)            null,"
            cmd = cmd & " cardtext                         " & str_varchar & "(255)       null,"
            cmd = cmd & "carddate3    " & str_date & "   null,"
            cmd = cmd & "carddate4    " & str_date & "   null,"
            cmd = cmd & "carddate5    " & str_date & "   null,"
            cmd = cmd & "carddate6    " & str_date & "   null,"
            cmd = cmd & "carddate7    " & str_date & "   null,"
            cmd = cmd & "carddate8    " & str_date & "   null,"
            cmd = cmd & "carddate9    " & str_date & "   null,"
            ' Dates 10 to 12 use the dte spelling: carddte10 to carddte12.
            cmd = cmd & "carddte10    " & str_date & "   null,"
            cmd = cmd & "carddte11    " & str_date & "   null,"
            cmd = cmd & "carddte12    " & str_date & "   null,"
            cmd = cmd & "cardmny3     " & str_money & "   null,"
            cmd = cmd & "cardmny4     " & str_money & "   null,"
            cmd = cmd & "cardmny5     " & str_money & "   null,"
            cmd = cmd & "cardmny6     " & str_money & "   null,"
            cmd = cmd & "cardmny7     " & str_money & "   null,"
            cmd = cmd & "cardmny8     " & str_money & "   null,"
            cmd = cmd & "cardmny9     " & str_money & "   null,"
            cmd = cmd & "cardmny10    " & str_money & "   null,"
            cmd = cmd & "cardmny11    " & str_money & "   null,"
            cmd = cmd & "cardmny12    " & str_money & "   null,"
            cmd = cmd & "cardnum3     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "cardnum4     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "cardnum5     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "cardnum6     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "cardnum7     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "cardnum8     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "cardnum9     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "cardnum10    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "cardnum11    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "cardnum12    " & str_numeric & "(10,0)   null,"
            ' Ten NOT NULL check columns without defaults.
            cmd = cmd & "cardchk1     char(1)     not null,"
            cmd = cmd & "cardchk2     char(1)     not null,"
            cmd = cmd & "cardchk3     char(1)     not null,"
            cmd = cmd & "cardchk4     char(1)     not null,"
            cmd = cmd & "cardchk5     char(1)     not null,"
            cmd = cmd & "cardchk6     char(1)     not null,"
            cmd = cmd & "cardchk7     char(1)     not null,"
            cmd = cmd & "cardchk8     char(1)     not null,"
            cmd = cmd & "cardchk9     char(1)     not null,"
            cmd = cmd & "cardchk10    char(1)     not null,"
            cmd = cmd & "cardtxt1     " & str_varchar & "(255)   null,"
            cmd = cmd & "cardtxt2     " & str_varchar & "(255)   null,"
            cmd = cmd & "cardtxt3     " & str_varchar & "(255)   null,"
            cmd = cmd & "cardtxt4     " & str_varchar & "(255)   null,"
            ' Last column, with no trailing comma.
            cmd = cmd & "cardtxt5     " & str_varchar & "(255)   null"
            ' ")" has no surrounding spaces here, and str_tablespdata follows it directly.
            cmd = cmd & ")"
            cmd = cmd & str_tablespdata
            ' Runs the CREATE. On -1 it reports; otherwise it closes ghstmt.
            retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = -1 Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            End If
        End If
    End Function

    ''' <summary>
    ''' Creates the membership table only when ctype_Renamed is 0. It has the identity key whose
    ''' width the member-key columns elsewhere copy, member names and dates, status flags, and link
    ''' keys. The spare-column layout follows, and three extra lookups come after the text columns.
    ''' The result stays 0.
    ''' </summary>
    Public Function membership_create(ByRef ctype_Renamed As Short) As Short
        If ctype_Renamed = 0 Then
            cmd = ""
            cmd = cmd & "create table membership("
            ' membkey is the identity column. benmembkey, benlmembky, sublmembky, submembkey and
            ' cardmembky are all numeric(13,0), so they can hold any of its values.
            cmd = cmd & "membkey      " & str_numeric & "(13,0)         " & str_identity & " not null,"
            cmd = cmd & "membid       char(10)              not null    ,"
            cmd = cmd & "membdoc      char(1)                   null    ,"
            cmd = cmd & "membdate     " & str_date & "          null    ,"
            cmd = cmd & "membuserid   " & str_varchar & "(30)   null    ,"
            cmd = cmd & "membugroup   char(1)                   null    ,"
            ' membtype and membstatus are six-character codes and both NOT NULL.
            cmd = cmd & "membtype     char(6)                   not null,"
            cmd = cmd & "membjoindt   " & str_date & "          null    ,"
            cmd = cmd & "membrnewdt   " & str_date & "          null    ,"
            cmd = cmd & "membstatus   char(6)                   not null,"
            ' Same char(10) width as membid, so it can hold an id of that size.
            cmd = cmd & "membgiveid   char(10)                  null    ,"
            cmd = cmd & "membtitle    " & str_varchar & "(30)   null    ,"
            ' memblast allows 55 characters; the other name parts allow 30.
            cmd = cmd & "memblast     " & str_varchar & "(55)   null    ,"
            cmd = cmd & "membfirst    " & str_varchar & "(30)   null    ,"
            cmd = cmd & "membmiddle   " & str_varchar & "(30)   null    ,"
            cmd = cmd & "membsuffix   " & str_varchar & "(30)   null    ,"
            cmd = cmd & "membntype    char(6)                   null    ,"
            cmd = cmd & "membsortnm   " & str_varchar & "(30)   null    ,"
            ' Five NOT NULL single-character flags without defaults, one after another. Each
            ' insert must set all of them.
            cmd = cmd & "membnotice   char(1)               not null,"
            cmd = cmd & "membactive   char(1)               not null,"
            cmd = cmd & "membsource   char(6)               not null,"
            cmd = cmd & "membsubflg   char(1)               not null,"
            cmd = cmd & "membbenflg   char(1)               not null,"
            cmd = cmd & "membpoint    " & str_numeric & "(10,0) null    ,"
            cmd = cmd & "membcrdate   " & str_date & "          null    ,"
            cmd = cmd & "membfnum     char(2)                   null    ,"
            cmd = cmd & "membcomm     " & str_varchar & "(4000)  null,"
            ' membstruct and membclass are required six-character codes.
            cmd = cmd & "membstruct   char(6)                   not null,"
            cmd = cmd & "membclass    char(6)                   not null,"
            cmd = cmd & "memblevel    " & str_numeric & "(6,0)  null    ,"
            cmd = cmd & "membinitdt   " & str_date & "          null    ,"
            cmd = cmd & "membtypddt   " & str_date & "          null    ,"
            cmd = cmd & "membrcntdt   " & str_date & "          null    ,"
            cmd = cmd & "membexprdt   " & str_date & "          null    ,"
            ' membamount is NOT NULL money, so even a zero amount must be given explicitly.
            cmd = cmd & "membamount   " & str_money & "         not null,"
            cmd = cmd & "membcrdnum   " & str_numeric & "(6,0)  null    ,"
            ' Four more NOT NULL one-character flags in a row.
            cmd = cmd & "membcrdnam   char(1)                   not null,"
            cmd = cmd & "membgiveby   char(1)                   not null,"
            cmd = cmd & "membgiftfl   char(1)                   not null,"
            cmd = cmd & "membduesfl   char(1)                   not null, "
            ' memblnkkey and membmemkey are NOT NULL numeric(13,0) keys, and memblnkfil is a
            ' required two-character field. No constraint is declared on any of them.
            cmd = cmd & "memblnkkey   " & str_numeric & "(13,0) not null,  "
            cmd = cmd & "memblnkfil   char(2)                   not null, "
            cmd = cmd & "membsol      char(6)                   null, "
            cmd = cmd & "membsolnm    " & str_varchar & "(65)   null, "
            cmd = cmd & "membmemkey   " & str_numeric & "(13,0) not null,  "
            ' membcrugrp is nullable, but membpend and membpubfl just after it are NOT NULL.
            cmd = cmd & "membcrugrp   char(1)                   null,"
            cmd = cmd & "membpend    char(1)                   not null,"
            cmd = cmd & "membpubfl   char(1)                   not null,"
            cmd = cmd & " membdate1        " & str_date & "   null,"
            cmd = cmd & " membdate2        " & str_date & "   null,"
            cmd = cmd & " membmny1         " & str_money & "  null,"
            cmd = cmd & " membmny2         " & str_money & "  null,"
            cmd = cmd & " membnum1         " & str_numeric & "(10,0)  null,"
            cmd = cmd & " membnum2         " & str_numeric & "(10,0)  null,"
            ' membyesno is the only NOT NULL column in the first spare block.
            cmd = cmd & " membyesno        char(1)            not null,"
            cmd = cmd & " memblook1        char(6)            null,"
            cmd = cmd & " memblook2        char(6)            null,"
            cmd = cmd & " memblook3        char(6)            null,"
            cmd = cmd & " membtext         " & str_varchar & "(255)       null,"
            ' membexpdt2 and membactiv2 sit between the first spare block and the second, and
            ' membactiv2 is NOT NULL.
            cmd = cmd & "membexpdt2   " & str_date & "          null,"
            cmd = cmd & "membactiv2   char(1)               not null,"
            cmd = cmd & "membdate3    " & str_date & "   null,"
            cmd = cmd & "membdate4    " & str_date & "   null,"
            cmd = cmd & "membdate5    " & str_date & "   null,"
            cmd = cmd & "membdate6    " & str_date & "   null,"
            cmd = cmd & "membdate7    " & str_date & "   null,"
            cmd = cmd & "membdate8    " & str_date & "   null,"
            cmd = cmd & "membdate9    " & str_date & "   null,"
            ' Dates 10 to 12 use the dte spelling: membdte10 to membdte12.
            cmd = cmd & "membdte10    " & str_date & "   null,"
            cmd = cmd & "membdte11    " & str_date & "   null,"
            cmd = cmd & "membdte12    " & str_date & "   null,"
            cmd = cmd & "membmny3     " & str_money & "   null,"
            cmd = cmd & "membmny4     " & str_money & "   null,"
            cmd = cmd & "membmny5     " & str_money & "   null,"
            cmd = cmd & "membmny6     " & str_money & "   null,"
            cmd = cmd & "membmny7     " & str_money & "   null,"
            cmd = cmd & "membmny8     " & str_money & "   null,"
            cmd = cmd & "membmny9     " & str_money & "   null,"
            cmd = cmd & "membmny10    " & str_money & "   null,"
            cmd = cmd & "membmny11    " & str_money & "   null,"
            cmd = cmd & "membmny12    " & str_money & "   null,"
            cmd = cmd & "membnum3     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "membnum4     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "membnum5     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "membnum6     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "membnum7     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "membnum8     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "membnum9     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "membnum10    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "membnum11    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "membnum12    " & str_numeric & "(10,0)   null,"
            ' Ten NOT NULL check columns without defaults.
            cmd = cmd & "membchk1     char(1)     not null,"
            cmd = cmd & "membchk2     char(1)     not null,"
            cmd = cmd & "membchk3     char(1)     not null,"
            cmd = cmd & "membchk4     char(1)     not null,"
            cmd = cmd & "membchk5     char(1)     not null,"
            cmd = cmd & "membchk6     char(1)     not null,"
            cmd = cmd & "membchk7     char(1)     not null,"
            cmd = cmd & "membchk8     char(1)     not null,"
            cmd = cmd & "membchk9     char(1)     not null,"
            cmd = cmd & "membchk10    char(1)     not null,"
            cmd = cmd & "membtxt1     " & str_varchar & "(255)   null,"
            cmd = cmd & "membtxt2     " & str_varchar & "(255)   null,"
            cmd = cmd & "membtxt3     " & str_varchar & "(255)   null,"
            cmd = cmd & "membtxt4     " & str_varchar & "(255)   null,"
            ' This piece ends without a comma because the next piece opens with one. Keep that
            ' comma at the start of the next line if the order changes.
            cmd = cmd & "membtxt5     " & str_varchar & "(255)   null"
            ' The leading comma joins memblook4 to the list, so these three lookups follow the
            ' text columns. All three are nullable.
            cmd = cmd & ",memblook4    char(6)                   null,"
            cmd = cmd & "memblook5    char(6)                    null,"
            ' Last column, with no trailing comma.
            cmd = cmd & "memblook6    char(6)                    null"
            ' The padded closing parenthesis is followed by the shared storage clause.
            cmd = cmd & "   ) "
            cmd = cmd & str_tablespdata
            ' Runs the CREATE. On -1 it reports through DescribeError; otherwise it closes ghstmt
            ' for the next caller.
            retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = -1 Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            End If
        End If
    End Function
End Module
