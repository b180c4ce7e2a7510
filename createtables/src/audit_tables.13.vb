' Creates two audit tables, audit_pgrating and audit_proposal, by building a CREATE TABLE
' statement as text and running it once through ODBC. Each table starts with the same five audit
' columns (an identity primary key, change type, changed row type, change date and change user),
' followed by a nullable copy of a source record's columns. Type names come from shared strings
' (str_numeric, str_identity, str_date, str_varchar, str_money), and str_tablespdata is appended
' after the column list. Both Subs use the same non-local cmd and retcode variables and the shared
' handles ghstmt and ghdbc. A Sub closes the statement with SQLFreeStmt only when execution did
' not return SQL_ERROR.
Partial Module audit_tables
    Public Sub audit_pgrating_create()


        ' Plain assignment rather than concatenation, so any statement text left in the shared cmd
        ' by an earlier call is discarded before this table's definition is built.
        cmd = "create table audit_pgrating ("
        ' This is the only NOT NULL column. str_identity follows the numeric(13,0) type so the
        ' database generates the key, and a precision of 13 with scale 0 allows whole numbers of
        ' up to 13 digits.
        cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
        ' The four audit columns from here to changeuser are nullable and filled by whatever
        ' writes audit rows. char(6) is fixed width, so shorter codes are stored space-padded to
        ' six characters.
        cmd = cmd & " changetype            char(6)                  null,"
        cmd = cmd & " changerowtype         char(6)                  null,"
        cmd = cmd & " changedate            " & str_date & "         null,"
        cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
        ' Uses the same numeric(13,0) precision as primarykey, so any 13-digit key value fits here
        ' unchanged.
        cmd = cmd & " pgrkey      " & str_numeric & "(13,0)          null,"
        cmd = cmd & " pgrid       char(10)              null,"
        cmd = cmd & " pgrdoc      char(1)               null,"
        cmd = cmd & " pgrdate     " & str_date & "              null,"
        cmd = cmd & " pgruserid   " & str_varchar & "(30)       null,"
        cmd = cmd & " pgrugroup   char(1)               null,"
        cmd = cmd & " pgrating    char(6)               null,"
        cmd = cmd & " pgrcult     char(6)               null,"
        cmd = cmd & " pgrstatus   char(6)               null,"
        cmd = cmd & " pgrbegdate  " & str_date & "              null    ,"
        cmd = cmd & " pgrenddate  " & str_date & "              null    ,"
        cmd = cmd & " pgrflag     char(1)               null    ,"
        cmd = cmd & " pgrlnkfil   char(2)               null    ,"
        cmd = cmd & " pgrlnkkey   " & str_numeric & "(13,0)         null    ,"
        cmd = cmd & " pgrsource     char(6)             null,"
        cmd = cmd & " pgrpoint    " & str_numeric & "(10,0)                   null    ,"
        cmd = cmd & " pgrfnum     char(2)               null,"
        cmd = cmd & " pgrcrdate   " & str_date & "              null,"
        ' At 4000 characters this is the widest text column in the table. Its length is set in the
        ' statement itself, not by str_varchar.
        cmd = cmd & " pgrcomm     " & str_varchar & "(4000)          null,"
        cmd = cmd & " pgrdate1    " & str_date & "              null,"
        cmd = cmd & " pgrdate2    " & str_date & "              null,"
        cmd = cmd & " pgrmny1     " & str_money & "                 null,"
        cmd = cmd & " pgrmny2     " & str_money & "                 null,"
        cmd = cmd & " pgrnum1     " & str_numeric & "(10,0)         null,"
        cmd = cmd & " pgrnum2     " & str_numeric & "(10,0)         null,"
        cmd = cmd & " pgryesno    char(1)               null,"
        cmd = cmd & " pgrlook1    char(6)               null,"
        cmd = cmd & " pgrlook2    char(6)               null,"
        cmd = cmd & " pgrlook3    char(6)               null,"
        cmd = cmd & " pgrtext     " & str_varchar & "(255)          null,"
        ' From here on the fragments have no leading space. That is still valid because the
        ' previous fragment ends in a comma, which gives text such as "null,pgrdate3".
        cmd = cmd & "pgrdate3    " & str_date & "   null,"
        cmd = cmd & "pgrdate4    " & str_date & "   null,"
        cmd = cmd & "pgrdate5    " & str_date & "   null,"
        cmd = cmd & "pgrdate6    " & str_date & "   null,"
        cmd = cmd & "pgrdate7    " & str_date & "   null,"
        cmd = cmd & "pgrdate8    " & str_date & "   null,"
        cmd = cmd & "pgrdate9    " & str_date & "   null,"
        ' Numbering switches from pgrdate9 to pgrdte10 here, but pgrmny10 and pgrnum10 keep the
        ' full stem. Anything that reads or writes these columns must use the names exactly as
        ' written.
        cmd = cmd & "pgrdte10    " & str_date & "   null,"
        cmd = cmd & "pgrdte11    " & str_date & "   null,"
        cmd = cmd & "pgrdte12    " & str_date & "   null,"
        cmd = cmd & "pgrmny3     " & str_money & "   null,"
        cmd = cmd & "pgrmny4     " & str_money & "   null,"
        cmd = cmd & "pgrmny5     " & str_money & "   null,"
        cmd = cmd & "pgrmny6     " & str_money & "   null,"
        cmd = cmd & "pgrmny7     " & str_money & "   null,"
        cmd = cmd & "pgrmny8     " & str_money & "   null,"
        cmd = cmd & "pgrmny9     " & str_money & "   null,"
        cmd = cmd & "pgrmny10    " & str_money & "   null,"
        cmd = cmd & "pgrmny11    " & str_money & "   null,"
        cmd = cmd & "pgrmny12    " & str_money & "   null,"
        ' The numbered numeric columns are all numeric(10,0), which means whole numbers of up to
        ' ten digits. A value such as 12345678901 would be rejected.
        cmd = cmd & "pgrnum3     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "pgrnum4     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "pgrnum5     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "pgrnum6     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "pgrnum7     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "pgrnum8     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "pgrnum9     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "pgrnum10    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "pgrnum11    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "pgrnum12    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "pgrchk1     char(1)                  null,"
        cmd = cmd & "pgrchk2     char(1)                  null,"
        cmd = cmd & "pgrchk3     char(1)                  null,"
        cmd = cmd & "pgrchk4     char(1)                  null,"
        cmd = cmd & "pgrchk5     char(1)                  null,"
        cmd = cmd & "pgrchk6     char(1)                  null,"
        cmd = cmd & "pgrchk7     char(1)                  null,"
        cmd = cmd & "pgrchk8     char(1)                  null,"
        cmd = cmd & "pgrchk9     char(1)                  null,"
        cmd = cmd & "pgrchk10    char(1)                  null,"
        cmd = cmd & "pgrtxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "pgrtxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "pgrtxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "pgrtxt4     " & str_varchar & "(255)   null,"
        ' This is the last column, so it has no trailing comma before the closing parenthesis
        ' appended next. Adding a column after it means adding a comma here.
        cmd = cmd & "pgrtxt5     " & str_varchar & "(255)   null"

        cmd = cmd & ")"
        ' Concatenated straight after the closing parenthesis with no separator, so whatever
        ' str_tablespdata holds must be valid SQL in that position for every target database.
        cmd = cmd & str_tablespdata
        ' Len(cmd) passes the statement's character count as the text length argument. The
        ' statement runs directly, with no prepare step and no parameters.
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' Only SQL_ERROR is treated as failure. Other return codes, such as SQL_SUCCESS_WITH_INFO,
        ' continue on to the close below.
        If retcode = ODBC32.SQL_ERROR Then
            Call DescribeError(ghdbc, ghstmt)
            ' Returns without calling SQLFreeStmt. The Sub has no return value, so a caller learns
            ' of the failure only through what DescribeError reports.
            Return
        End If
        ' SQL_CLOSE closes any cursor and discards pending results but keeps ghstmt allocated, so
        ' the next create Sub can reuse the same handle. The retcode from this call is not
        ' examined.
        retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
    End Sub
    ''' <summary>
    ''' Builds and runs the CREATE TABLE for audit_proposal in the same way as
    ''' audit_pgrating_create: the same five audit columns, then a nullable copy of the proposal
    ''' columns, then the same error handling and close.
    ''' </summary>
    Public Sub audit_proposal_create()
        ' Overwrites cmd instead of appending to it, so no text left from the pgrating statement
        ' or any other earlier statement leaks into this one.
        cmd = "create table audit_proposal ("
        ' This is the same identity key definition as in audit_pgrating, and again the only column
        ' declared NOT NULL.
        cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
        cmd = cmd & " changetype            char(6)                  null,"
        cmd = cmd & " changerowtype         char(6)                  null,"
        cmd = cmd & " changedate            " & str_date & "         null,"
        cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
        ' numeric(13,0), the same precision as primarykey, so a 13-digit key from the source row
        ' fits here.
        cmd = cmd & " propkey     " & str_numeric & "(13,0)          null,"
        cmd = cmd & " propid      char(10)              null,"
        cmd = cmd & " propdoc     char(1)               null,"
        cmd = cmd & " propdate    " & str_date & "              null,"
        cmd = cmd & " propuserid  " & str_varchar & "(30)       null,"
        cmd = cmd & " propugroup    char(1)                     null,"
        cmd = cmd & " propratedt  " & str_date & "              null    ,"
        cmd = cmd & " propaskdt   " & str_date & "              null    ,"
        cmd = cmd & " propfunddt  " & str_date & "              null    ,"
        cmd = cmd & " propdecdat  " & str_date & "              null    ,"
        ' The fixed char(50) pads shorter purpose text with spaces to 50 characters. Longer text
        ' is not truncated here.
        cmd = cmd & " proppurpos  char(50)              null    ,"
        cmd = cmd & " propcampyr  char(4)               null    ,"
        cmd = cmd & " propsol     char(6)               null,"
        cmd = cmd & " propcamp    char(6)               null,"
        cmd = cmd & " propgoal    char(6)               null,"
        cmd = cmd & " propdiv     char(6)               null,"
        ' The three amount columns use str_money, so their precision and scale depend on whatever
        ' type name that string supplies.
        cmd = cmd & " propratamt  " & str_money & "                 null,"
        cmd = cmd & " propaskamt  " & str_money & "                 null,"
        cmd = cmd & " propfndamt  " & str_money & "                 null,"
        cmd = cmd & " proptype    char(6)               null,"
        cmd = cmd & " propinstru  char(6)               null,"
        cmd = cmd & " propstew    char(6)               null,"
        cmd = cmd & " propstewyr  char(4)               null    ,"
        cmd = cmd & " propstrtyr  char(4)               null    ,"
        cmd = cmd & " propstrtmn  char(2)               null    ,"
        cmd = cmd & " proppropfl  char(1)               null,"
        cmd = cmd & " propgflag   char(1)               null,"
        cmd = cmd & " proprelflg  char(1)               null,"
        cmd = cmd & " propactflg   char(1)              null,"
        cmd = cmd & " proppgrflg   char(1)              null,"
        cmd = cmd & " propsource  char(6)               null,"
        cmd = cmd & " proppoint   " & str_numeric & "(10,0)                   null    ,"
        cmd = cmd & " propcrdate  " & str_date & "              null,"
        cmd = cmd & " propfnum    char(2)               null,"
        cmd = cmd & " propcomm    " & str_varchar & "(4000)          null    ,"
        cmd = cmd & " propsolnam   " & str_varchar & "(65)          null    ,"
        cmd = cmd & " propdate1    " & str_date & "              null,"
        cmd = cmd & " propdate2    " & str_date & "              null,"
        cmd = cmd & " propmny1     " & str_money & "                 null,"
        cmd = cmd & " propmny2     " & str_money & "                 null,"
        cmd = cmd & " propnum1     " & str_numeric & "(10,0)         null,"
        cmd = cmd & " propnum2     " & str_numeric & "(10,0)         null,"
        cmd = cmd & " propyesno    char(1)               null,"
        cmd = cmd & " proplook1    char(6)               null,"
        cmd = cmd & " proplook2    char(6)               null,"
        cmd = cmd & " proplook3    char(6)               null,"
        cmd = cmd & " proptext     " & str_varchar & "(255)          null,"
        ' This is the only column with a scale: precision 10 and scale 5 leave five digits before
        ' the decimal point. For example, 12345.67891 fits, while 123456.0 exceeds the integer
        ' part.
        cmd = cmd & " proppdistr   " & str_numeric & "(10,5)         null,"
        cmd = cmd & " propjntid    char(10)                   null,"
        ' Sized like the other 13-digit key columns, so it can hold any value from a numeric(13,0)
        ' key.
        cmd = cmd & " propjntkey   " & str_numeric & "(13,0)  null,"
        cmd = cmd & " proprest        char(6)               null,"
        cmd = cmd & " propacctnm  " & str_varchar & "(80)  null,"
        cmd = cmd & " propacctno     char(30)              null    ,"
        cmd = cmd & " propacctcf     char(1)               null    ,"
        cmd = cmd & " propacctid     char(10)              null    ,"
        cmd = cmd & " propacctnt     char(1)               null    ,"
        ' The space in "char (6)" is ordinary SQL whitespace between a type name and its length,
        ' so this declares the same type as char(6).
        cmd = cmd & " propacctgp     char (6)             null,"
        cmd = cmd & " propacdprt     char (6)             null,"
        cmd = cmd & "propdate3    " & str_date & "   null,"
        cmd = cmd & "propdate4    " & str_date & "   null,"
        cmd = cmd & "propdate5    " & str_date & "   null,"
        cmd = cmd & "propdate6    " & str_date & "   null,"
        cmd = cmd & "propdate7    " & str_date & "   null,"
        cmd = cmd & "propdate8    " & str_date & "   null,"
        cmd = cmd & "propdate9    " & str_date & "   null,"
        ' As in audit_pgrating, the names change from propdate9 to propdte10 while the money and
        ' numeric columns keep their full stems. Code that references these columns must match
        ' these exact spellings.
        cmd = cmd & "propdte10    " & str_date & "   null,"
        cmd = cmd & "propdte11    " & str_date & "   null,"
        cmd = cmd & "propdte12    " & str_date & "   null,"
        cmd = cmd & "propmny3     " & str_money & "   null,"
        cmd = cmd & "propmny4     " & str_money & "   null,"
        cmd = cmd & "propmny5     " & str_money & "   null,"
        cmd = cmd & "propmny6     " & str_money & "   null,"
        cmd = cmd & "propmny7     " & str_money & "   null,"
        cmd = cmd & "propmny8     " & str_money & "   null,"
        cmd = cmd & "propmny9     " & str_money & "   null,"
        cmd = cmd & "propmny10    " & str_money & "   null,"
        cmd = cmd & "propmny11    " & str_money & "   null,"
        cmd = cmd & "propmny12    " & str_money & "   null,"
        cmd = cmd & "propnum3     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "propnum4     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "propnum5     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "propnum6     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "propnum7     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "propnum8     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "propnum9     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "propnum10    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "propnum11    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "propnum12    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "propchk1     char(1)                  null,"
        cmd = cmd & "propchk2     char(1)                  null,"
        cmd = cmd & "propchk3     char(1)                  null,"
        cmd = cmd & "propchk4     char(1)                  null,"
        cmd = cmd & "propchk5     char(1)                  null,"
        cmd = cmd & "propchk6     char(1)                  null,"
        cmd = cmd & "propchk7     char(1)                  null,"
        cmd = cmd & "propchk8     char(1)                  null,"
        cmd = cmd & "propchk9     char(1)                  null,"
        cmd = cmd & "propchk10    char(1)                  null,"
        cmd = cmd & "proptxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "proptxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "proptxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "proptxt4     " & str_varchar & "(255)   null,"
        ' This fragment has no trailing comma. The next fragment starts with the comma instead, so
        ' the three lookup columns can be joined on here.
        cmd = cmd & "proptxt5     " & str_varchar & "(255)   null"

        ' The leading comma separates proptxt5 from proplook4. If this fragment is removed,
        ' proptxt5 becomes the final column, which is valid only because it has no trailing comma
        ' of its own.
        cmd = cmd & ",proplook4    char(6)                   null,"
        cmd = cmd & "proplook5    char(6)                    null,"
        ' This is the final column, so it has no comma before the closing parenthesis appended
        ' next.
        cmd = cmd & "proplook6    char(6)                    null"
        cmd = cmd & ")"
        ' This is the same storage suffix as in audit_pgrating, placed directly after the closing
        ' parenthesis.
        cmd = cmd & str_tablespdata

        ' The whole statement is sent at once on the shared ghstmt, so it must not still be in use
        ' by an unclosed earlier statement.
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = ODBC32.SQL_ERROR Then
            Call DescribeError(ghdbc, ghstmt)
            ' As in audit_pgrating_create, this leaves without closing ghstmt, and the only report
            ' of the error is the one made by DescribeError.
            Return
        End If
        ' Closes the statement's cursor so ghstmt is ready for whichever create Sub runs next. The
        ' return code is stored but not checked.
        retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
    End Sub
End Module
