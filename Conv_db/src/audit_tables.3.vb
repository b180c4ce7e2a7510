' Creates the audit_relation table the first time it is needed by building one CREATE TABLE
' statement in the shared cmd string and running it on the module's ODBC statement handle. The
' first five columns describe the change itself: an identity key, two change-type codes, a date
' and a user. These are followed by a long run of nullable rel-prefixed data columns.
' Backend-specific type names (str_numeric, str_identity, str_date, str_varchar, str_money) and a
' trailing storage clause are spliced in, so the same text adapts to whichever database those
' variables were configured for. Errors go to DescribeError, and the statement is released
' afterwards either way.
Option Strict Off
Option Explicit On
Partial Module audit_tables

    ''' <summary>
    ''' Executes directly on ghstmt and reports errors against ghdbc, so both handles must already
    ''' be allocated on an open connection before this is called.
    ''' </summary>
    Sub audit_relation_create()

        'Create empty file
        If checkforcolumn("relkey", "audit_relation") = False Then
            ' cmd is shared state and is overwritten here, discarding whatever an earlier routine
            ' left in it.
            cmd = "create table audit_relation ("
            ' The identity key is the only column declared not null. Every other column accepts
            ' nulls, so an audit row may carry only some of the values.
            cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
            cmd = cmd & " changetype            char(6)                  null,"
            cmd = cmd & " changerowtype         char(6)                  null,"
            cmd = cmd & " changedate            " & str_date & "         null,"
            cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
            ' This is the column probed by the existence check above; renaming or removing it
            ' would make the table be recreated on every run.
            cmd = cmd & " relkey      " & str_numeric & "(13,0)          null,"
            cmd = cmd & " relid       char(10)              null,"
            cmd = cmd & " reldoc      char(1)               null,"
            cmd = cmd & " reldate     " & str_date & "      null,"
            cmd = cmd & " reluserid   char(30)              null,"
            cmd = cmd & " relugroup   char(1)               null,"
            cmd = cmd & " relrelatid  char(10)              null    ,"
            cmd = cmd & " relrevkey   " & str_numeric & "(13,0)         null,"
            cmd = cmd & " relisa      char(6)               null,"
            cmd = cmd & " relwhose    char(6)               null,"
            cmd = cmd & " rellinkfil  char(2)               null    ,"
            cmd = cmd & " rellinkkey  " & str_numeric & "(13,0)         null,"
            cmd = cmd & " relchldflg  char(1)                   null,"
            cmd = cmd & " relrecruit  char(6)               null,"
            cmd = cmd & " relbirthdt  " & str_date & "              null    ,"
            cmd = cmd & " relsex      char(1)               null    ,"
            cmd = cmd & " relstrtdat  " & str_date & "              null,"
            cmd = cmd & " relstopdat  " & str_date & "              null    ,"
            cmd = cmd & " relisagrp   char(6)               null,"
            cmd = cmd & " relwhogrp   char(6)               null,"
            cmd = cmd & " relsource   char(6)               null,"
            cmd = cmd & " reldnrflag  char(1)               null    ,"
            ' relpoint and the relnumN counters use precision 10, while the key-like columns
            ' (relkey, relrevkey, rellinkkey, reljntkey, relupkey) use 13.
            cmd = cmd & " relpoint    " & str_numeric & "(10,0)                   null,"
            cmd = cmd & " reltitle    char(30)              null    ,"
            cmd = cmd & " rellast     char(55)              null    ,"
            cmd = cmd & " relfirst    char(30)              null    ,"
            cmd = cmd & " relmiddle   char(30)              null    ,"
            cmd = cmd & " relsuffix   char(30)              null    ,"
            cmd = cmd & " reltype     char(6)               null    ,"
            cmd = cmd & " relsortnam  char(30)              null    ,"
            cmd = cmd & " relfnum     char(2)               null,"
            cmd = cmd & " relcrdate   " & str_date & "              null,"
            ' relcomm is the widest column, at varchar 4000, which the backend's row or varchar
            ' limits must allow.
            cmd = cmd & " relcomm     " & str_varchar & "(4000)          null    ,"
            cmd = cmd & " reldate1    " & str_date & "              null,"
            cmd = cmd & " reldate2    " & str_date & "              null,"
            cmd = cmd & " relmny1     " & str_money & "                 null,"
            cmd = cmd & " relmny2     " & str_money & "                 null,"
            cmd = cmd & " relnum1     " & str_numeric & "(10,0)         null,"
            cmd = cmd & " relnum2     " & str_numeric & "(10,0)         null,"
            cmd = cmd & " relyesno    char(1)                           null,"
            cmd = cmd & " rellook1    char(6)               null,"
            cmd = cmd & " rellook2    char(6)               null,"
            cmd = cmd & " rellook3    char(6)               null,"
            cmd = cmd & " reltext     " & str_varchar & "(255)          null,"
            cmd = cmd & " relpend         char(1)            null,"
            cmd = cmd & " relpubfl    char(1)                           null,"
            cmd = cmd & " relothcrd   char(1)                           null,"
            cmd = cmd & " relcontfl   char(1)               null,"
            cmd = cmd & " reljntid    char(10)              null,"
            cmd = cmd & " reljntkey   " & str_numeric & "(13,0)         null,"
            cmd = cmd & " relbirthyr      char(4)  null,"
            cmd = cmd & " relbirthmn      char(2)  null,"
            cmd = cmd & " relbirthdy      char(2)  null,"
            cmd = cmd & " relupkey     " & str_numeric & "(13,0)         null,"
            ' From here the fragments have no leading space; they still parse because each
            ' preceding fragment ends with a comma that separates the column definitions.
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
            cmd = cmd & "relchk1     char(1)      null,"
            cmd = cmd & "relchk2     char(1)      null,"
            cmd = cmd & "relchk3     char(1)      null,"
            cmd = cmd & "relchk4     char(1)      null,"
            cmd = cmd & "relchk5     char(1)      null,"
            cmd = cmd & "relchk6     char(1)      null,"
            cmd = cmd & "relchk7     char(1)      null,"
            cmd = cmd & "relchk8     char(1)      null,"
            cmd = cmd & "relchk9     char(1)      null,"
            cmd = cmd & "relchk10    char(1)      null,"
            cmd = cmd & "reltxt1     " & str_varchar & "(255)   null,"
            cmd = cmd & "reltxt2     " & str_varchar & "(255)   null,"
            cmd = cmd & "reltxt3     " & str_varchar & "(255)   null,"
            cmd = cmd & "reltxt4     " & str_varchar & "(255)   null,"
            cmd = cmd & "reltxt5     " & str_varchar & "(255)   null,"
            ' The last column closes the parenthesis and has no trailing comma, which the CREATE
            ' TABLE syntax requires. A tab rather than spaces separates the name from its type
            ' here.
            cmd = cmd & "reladesrc" & vbTab & "char(30)    null  )"
            ' The storage clause is appended after the closing parenthesis, so anything it holds
            ' applies to the table as a whole rather than to a column.
            cmd = cmd & str_tablespdata
            ' The full statement text and its length are passed in one call, so the whole table is
            ' created in a single round trip.
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            ' Only -1 (ODBC SQL_ERROR) is reported. Success-with-info or other return codes pass
            ' without any message.
            If retcode = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
            ' Option 0 is SQL_CLOSE, which closes the statement but keeps ghstmt allocated for
            ' later callers. It runs whether or not the create failed.
            retcode = SQLFreeStmt(ghstmt, 0)
        End If


    End Sub

End Module
