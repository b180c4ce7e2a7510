' Creates three audit tables over ODBC, one public sub per table, and each sub issues its CREATE
' TABLE only when checkforcolumn returns False for that table's key column. Every sub takes the
' same path: it builds one statement in the shared cmd variable, appends str_tablespdata, and runs
' it with SQLExecDirect on ghstmt. On SQL_ERROR it calls DescribeError; otherwise it closes the
' statement with SQLFreeStmt. Column types are spliced in from str_numeric, str_date, str_varchar,
' str_money and str_identity, so the same code yields whatever SQL those strings hold. cmd,
' retcode and ghstmt are not local, so each call overwrites the text and return code the last one
' left, and the three subs can run in any order.
Partial Module audit_tables


    ''' <summary>
    ''' Builds audit_research_source from 88 columns, one per concatenation line: five
    ''' change-tracking columns followed by 83 columns prefixed res. Nothing is returned; a failure
    ''' surfaces only through DescribeError.
    ''' </summary>
    Public Sub audit_research_source_create()

        ' The guard checks the reskey column in the target table, so the DDL runs only while
        ' checkforcolumn returns False for that pair; once it returns True, calling the sub again
        ' does nothing.
        If checkforcolumn("reskey", "audit_research_source") = False Then

            ' cmd is assigned here rather than appended to, which discards any text an earlier
            ' call left in the shared variable.
            cmd = "create table audit_research_source ("
            ' primarykey is the only NOT NULL column and the only one given str_identity;
            ' numeric(13,0) holds whole numbers of up to 13 digits, so 9,999,999,999,999 is the
            ' largest value that fits.
            cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
            ' The same four change columns, with the same order and widths, follow primarykey in
            ' all three tables; char(6) is fixed width, so a four-character value is stored padded
            ' with two blanks.
            cmd = cmd & " changetype            char(6)                  null,"
            cmd = cmd & " changerowtype         char(6)                  null,"
            cmd = cmd & " changedate            " & str_date & "         null,"
            cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
            ' From here on every column is nullable, so an insert need only name the columns it
            ' has values for.
            cmd = cmd & " reskey      " & str_numeric & "(13,0)          null,"
            cmd = cmd & " resid       char(10)              null    ,"
            cmd = cmd & " resdoc      char(1)               null,"
            cmd = cmd & " resdate     " & str_date & "              null,"
            cmd = cmd & " resuserid   " & str_varchar & "(30)       null,"
            cmd = cmd & " resusergrp  char(1)               null,"
            cmd = cmd & " reschecked  char(1)               null,"
            cmd = cmd & " rescheckdt  " & str_date & "      null    ,"
            cmd = cmd & " resinfofnd  char(1)               null,"
            cmd = cmd & " resresourc  char(6)               null,"
            cmd = cmd & " resrefdate  " & str_date & "      null    ,"
            cmd = cmd & " resissue    " & str_varchar & "(10)           null    ,"
            cmd = cmd & " resvol      " & str_varchar & "(10)           null    ,"
            cmd = cmd & " respage     " & str_varchar & "(10)           null    ,"
            cmd = cmd & " resname     " & str_varchar & "(50)           null    ,"
            cmd = cmd & " resreqdate  " & str_date & "                  null    ,"
            cmd = cmd & " resreqby    " & str_varchar & "(50)           null    ,"
            cmd = cmd & " rescompdt   " & str_date & "                  null    ,"
            cmd = cmd & " resdonrkey  " & str_numeric & "(13,0)         null,"
            cmd = cmd & " respoint    " & str_numeric & "(10,0)         null    ,"
            cmd = cmd & " resfnum     char(2)                       null,"
            cmd = cmd & " rescrdate   " & str_date & "              null,"
            ' rescomm at varchar(4000) is the widest text column in this table; restext and
            ' restxt1 to restxt5 are capped at 255 characters.
            cmd = cmd & " rescomm     " & str_varchar & "(4000)     null    ,"
            cmd = cmd & " ressource   char(6)               null,"
            cmd = cmd & " resdate1    " & str_date & "              null,"
            cmd = cmd & " resdate2    " & str_date & "              null,"
            ' str_money supplies the whole type, so money columns carry no precision suffix,
            ' unlike the numeric columns that append (13,0) or (10,0).
            cmd = cmd & " resmny1     " & str_money & "                 null,"
            cmd = cmd & " resmny2     " & str_money & "                 null,"
            ' numeric(10,0) allows whole numbers up to 9,999,999,999, three digits fewer than the
            ' 13-digit key columns.
            cmd = cmd & " resnum1     " & str_numeric & "(10,0)         null,"
            cmd = cmd & " resnum2     " & str_numeric & "(10,0)         null,"
            cmd = cmd & " resyesno    char(1)               null,"
            cmd = cmd & " reslook1    char(6)               null,"
            cmd = cmd & " reslook2    char(6)               null,"
            cmd = cmd & " reslook3    char(6)               null,"
            cmd = cmd & " restext     " & str_varchar & "(255)          null,"
            cmd = cmd & " respend         char(1)           null,"
            cmd = cmd & " resupkey        " & str_numeric & " (13,0) null,"
            cmd = cmd & "resdate3    " & str_date & "   null,"
            cmd = cmd & "resdate4    " & str_date & "   null,"
            cmd = cmd & "resdate5    " & str_date & "   null,"
            cmd = cmd & "resdate6    " & str_date & "   null,"
            cmd = cmd & "resdate7    " & str_date & "   null,"
            cmd = cmd & "resdate8    " & str_date & "   null,"
            cmd = cmd & "resdate9    " & str_date & "   null,"
            ' Dates 10 to 12 are spelled resdte10 to resdte12, which keeps each name at eight
            ' characters, the same as resdate9; any code that builds these names from a number has
            ' to switch spelling at 10. The money, number, check and text columns keep their full
            ' spelling at every number.
            cmd = cmd & "resdte10    " & str_date & "   null,"
            cmd = cmd & "resdte11    " & str_date & "   null,"
            cmd = cmd & "resdte12    " & str_date & "   null,"
            cmd = cmd & "resmny3     " & str_money & "   null,"
            cmd = cmd & "resmny4     " & str_money & "   null,"
            cmd = cmd & "resmny5     " & str_money & "   null,"
            cmd = cmd & "resmny6     " & str_money & "   null,"
            cmd = cmd & "resmny7     " & str_money & "   null,"
            cmd = cmd & "resmny8     " & str_money & "   null,"
            cmd = cmd & "resmny9     " & str_money & "   null,"
            cmd = cmd & "resmny10    " & str_money & "   null,"
            cmd = cmd & "resmny11    " & str_money & "   null,"
            cmd = cmd & "resmny12    " & str_money & "   null,"
            cmd = cmd & "resnum3     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "resnum4     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "resnum5     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "resnum6     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "resnum7     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "resnum8     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "resnum9     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "resnum10    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "resnum11    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "resnum12    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "reschk1     char(1)                  null,"
            cmd = cmd & "reschk2     char(1)                  null,"
            cmd = cmd & "reschk3     char(1)                  null,"
            cmd = cmd & "reschk4     char(1)                  null,"
            cmd = cmd & "reschk5     char(1)                  null,"
            cmd = cmd & "reschk6     char(1)                  null,"
            cmd = cmd & "reschk7     char(1)                  null,"
            cmd = cmd & "reschk8     char(1)                  null,"
            cmd = cmd & "reschk9     char(1)                  null,"
            cmd = cmd & "reschk10    char(1)                  null,"
            cmd = cmd & "restxt1     " & str_varchar & "(255)   null,"
            cmd = cmd & "restxt2     " & str_varchar & "(255)   null,"
            cmd = cmd & "restxt3     " & str_varchar & "(255)   null,"
            cmd = cmd & "restxt4     " & str_varchar & "(255)   null,"
            cmd = cmd & "restxt5     " & str_varchar & "(255)   null,"
            ' resadesrc is the last column, so it has no trailing comma, and vbTab separates its
            ' name from its type; a column added after it needs a comma added here first.
            cmd = cmd & "resadesrc" & vbTab & "char(30)    null"
            ' The column list closes before str_tablespdata is appended, so whatever that string
            ' holds lands after the parenthesis rather than inside the column list.
            cmd = cmd & ")"

            cmd = cmd & str_tablespdata

            ' Len(cmd) passes the character count of the finished statement as the text length
            ' argument.
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))

            ' Only SQL_ERROR counts as failure; every other return code, SQL_SUCCESS_WITH_INFO
            ' included, takes the Else branch.
            If retcode = SQL_ERROR Then
                ' The error is reported with the connection and statement handles read through
                ' odbcutil, and this branch then leaves the sub without calling SQLFreeStmt.
                DescribeError(odbcutil.ghdbc, odbcutil.ghstmt)
            Else
                ' Under ODBC, SQLFreeStmt with SQL_CLOSE closes any open cursor and discards
                ' pending results but keeps the handle allocated, so later statements can run on
                ' ghstmt; its return code replaces retcode and is not checked.
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            End If

        End If

    End Sub
    ''' <summary>
    ''' Builds audit_pgrating in the same way from 80 columns: the five change columns, then 75
    ''' columns prefixed pgr.
    ''' </summary>
    Public Sub audit_pgrating_create()

        ' The guard checks pgrkey in audit_pgrating, so this table is created independently of the
        ' other two.
        If checkforcolumn("pgrkey", "audit_pgrating") = False Then

            cmd = "create table audit_pgrating ("
            ' primarykey and the four change columns repeat the layout of audit_research_source
            ' exactly.
            cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
            cmd = cmd & " changetype            char(6)                  null,"
            cmd = cmd & " changerowtype         char(6)                  null,"
            cmd = cmd & " changedate            " & str_date & "         null,"
            cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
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
            ' pgrlnkfil char(2) and pgrlnkkey numeric(13,0) share their widths with pgrfnum and
            ' pgrkey.
            cmd = cmd & " pgrlnkfil   char(2)               null    ,"
            cmd = cmd & " pgrlnkkey   " & str_numeric & "(13,0)         null    ,"
            cmd = cmd & " pgrsource     char(6)             null,"
            ' pgrpoint is numeric(10,0), the same width as respoint and proppoint.
            cmd = cmd & " pgrpoint    " & str_numeric & "(10,0)                   null    ,"
            cmd = cmd & " pgrfnum     char(2)               null,"
            cmd = cmd & " pgrcrdate   " & str_date & "              null,"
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
            cmd = cmd & "pgrdate3    " & str_date & "   null,"
            cmd = cmd & "pgrdate4    " & str_date & "   null,"
            cmd = cmd & "pgrdate5    " & str_date & "   null,"
            cmd = cmd & "pgrdate6    " & str_date & "   null,"
            cmd = cmd & "pgrdate7    " & str_date & "   null,"
            cmd = cmd & "pgrdate8    " & str_date & "   null,"
            cmd = cmd & "pgrdate9    " & str_date & "   null,"
            ' As in the other tables, dates 10 to 12 drop the "a" (pgrdte10 to pgrdte12), while
            ' money and number columns keep the full prefix.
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
            ' pgrtxt5 is the last column and ends without a comma, so adding a column after it
            ' means adding that comma here.
            cmd = cmd & "pgrtxt5     " & str_varchar & "(255)   null"
            cmd = cmd & ")"

            ' The same str_tablespdata suffix is appended as for the other two tables.
            cmd = cmd & str_tablespdata

            ' Execution and error handling match audit_research_source_create line for line, apart
            ' from the table built.
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))

            If retcode = SQL_ERROR Then
                DescribeError(odbcutil.ghdbc, odbcutil.ghstmt)
            Else
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            End If

        End If

    End Sub
    ''' <summary>
    ''' Builds audit_proposal, the widest of the three at 111 columns: the five change columns plus
    ''' 106 columns prefixed prop.
    ''' </summary>
    Public Sub audit_proposal_create()


        ' The guard checks propkey in audit_proposal; a False result is the only case that builds
        ' and runs the statement.
        If checkforcolumn("propkey", "audit_proposal") = False Then

            cmd = "create table audit_proposal ("
            ' The identity key and the four change columns keep the same layout as in the other
            ' two audit tables.
            cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
            cmd = cmd & " changetype            char(6)                  null,"
            cmd = cmd & " changerowtype         char(6)                  null,"
            cmd = cmd & " changedate            " & str_date & "         null,"
            cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
            ' propkey and propjntkey both use numeric(13,0), matching the key width used
            ' throughout the module.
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
            ' proppurpos is char(50), so a 10-character value is stored with 40 trailing blanks,
            ' unlike the varchar columns, which keep only what is given.
            cmd = cmd & " proppurpos  char(50)              null    ,"
            ' The four-character year columns (propcampyr, propstewyr, propstrtyr) hold values
            ' such as a four-digit year; propstrtmn at char(2) holds two characters.
            cmd = cmd & " propcampyr  char(4)               null    ,"
            cmd = cmd & " propsol     char(6)               null,"
            cmd = cmd & " propcamp    char(6)               null,"
            cmd = cmd & " propgoal    char(6)               null,"
            cmd = cmd & " propdiv     char(6)               null,"
            ' propratamt, propaskamt and propfndamt take their whole type from str_money, with no
            ' precision suffix.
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
            ' propsolnam at varchar(65) and propacctnm at varchar(80) are the only mid-width text
            ' columns; the other text columns are 255 or 4000.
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
            ' proppdistr is numeric(10,5): ten digits with five after the point, so 12345.67891
            ' fits, but 100000 does not, because only five digits remain before the point.
            cmd = cmd & " proppdistr   " & str_numeric & "(10,5)         null,"
            cmd = cmd & " propjntid    char(10)                   null,"
            cmd = cmd & " propjntkey   " & str_numeric & "(13,0)  null,"
            cmd = cmd & " proprest        char(6)               null,"
            cmd = cmd & " propacctnm  " & str_varchar & "(80)  null,"
            ' The propacct columns are fixed-width char, so values are blank-padded to 30, 1, 10,
            ' 1, 6 and 6 characters.
            cmd = cmd & " propacctno     char(30)              null    ,"
            cmd = cmd & " propacctcf     char(1)               null    ,"
            cmd = cmd & " propacctid     char(10)              null    ,"
            cmd = cmd & " propacctnt     char(1)               null    ,"
            cmd = cmd & " propacctgp     char (6)             null,"
            cmd = cmd & " propacdprt     char (6)             null,"
            cmd = cmd & "propdate3    " & str_date & "   null,"
            cmd = cmd & "propdate4    " & str_date & "   null,"
            cmd = cmd & "propdate5    " & str_date & "   null,"
            cmd = cmd & "propdate6    " & str_date & "   null,"
            cmd = cmd & "propdate7    " & str_date & "   null,"
            cmd = cmd & "propdate8    " & str_date & "   null,"
            cmd = cmd & "propdate9    " & str_date & "   null,"
            ' propdte10 to propdte12 follow the same eight-character spelling as the dates in the
            ' other two tables.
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
            ' proptxt5 has no trailing comma and the next line opens with one instead, so the list
            ' stays comma separated; adding a comma at the end of this line as well would put ",,"
            ' in the statement.
            cmd = cmd & "proptxt5     " & str_varchar & "(255)   null"
            cmd = cmd & ",proplook4    char(6)                   null,"
            cmd = cmd & "proplook5    char(6)                    null,"
            ' proplook6 is the last column and takes no comma before the closing parenthesis,
            ' which makes this table's list end differently from the other two.
            cmd = cmd & "proplook6    char(6)                    null"
            cmd = cmd & ")"

            ' str_tablespdata again goes after the closing parenthesis, exactly as in the other
            ' two subs.
            cmd = cmd & str_tablespdata

            ' The statement runs on the shared ghstmt, so it must not be called while another
            ' statement on that handle still has pending results.
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))

            If retcode = SQL_ERROR Then
                DescribeError(odbcutil.ghdbc, odbcutil.ghstmt)
            Else
                ' On success the statement is closed; the handle stays allocated for whichever
                ' create sub runs next.
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            End If

        End If

    End Sub

End Module
