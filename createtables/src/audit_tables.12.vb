' Creates three audit tables, one per public sub. Each sub builds a CREATE TABLE statement in the
' shared cmd string and runs it on the ODBC statement handle ghstmt. Every table starts with a
' generated primarykey and four change columns, followed by nullable columns that mirror one
' record layout. Column types come from the shared str_numeric, str_date, str_varchar, str_money
' and str_identity strings, and str_tablespdata follows the closing parenthesis. The connection
' ghdbc and statement ghstmt must be allocated before any sub runs; the subs can then run in any
' order, since each one resets cmd and overwrites retcode.
Option Strict Off
Option Explicit On
Partial Module audit_tables
    ''' <summary>
    ''' Builds and executes the audit_finance DDL. A failure is reported through DescribeError
    ''' rather than raised, so afterwards the caller can only inspect retcode, which holds the last
    ''' ODBC result.
    ''' </summary>
    Public Sub audit_finance_create()
        ' Plain assignment rather than appending resets cmd, so text left over from an earlier
        ' create sub cannot leak into this statement.
        cmd = "create table audit_finance ("
        ' The str_identity clause lets the database generate primarykey values, so inserts into
        ' the audit table should leave this column out; numeric(13,0) allows up to 13 whole
        ' digits.
        cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"


        ' These four change columns come before the copied record columns in each of the three
        ' tables built here; changedate takes whatever date type str_date names.
        cmd = cmd & " changetype            char(6)                  null,"
        cmd = cmd & " changerowtype         char(6)                  null,"
        cmd = cmd & " changedate            " & str_date & "         null,"
        cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"

        '- customerinfo
        cmd = cmd & " finkey      " & str_numeric & "(13,0)          null,"
        cmd = cmd & " finid       char(10)              null    ,"
        cmd = cmd & " findoc      char(1)               null    ,"
        cmd = cmd & " findate     " & str_date & "              null    ,"
        cmd = cmd & " finuserid   " & str_varchar & "(30)       null,"
        cmd = cmd & " finugroup   char(1)               null    ,"

        '- customerinfo
        cmd = cmd & " fintype     char(6)               null,"  'match
        cmd = cmd & " finamount   " & str_money & "                 null    ,"
        cmd = cmd & " finevaldt   " & str_date & "              null    ,"
        cmd = cmd & " finacqdt    " & str_date & "              null    ,"
        cmd = cmd & " findescr    char(50)              null    ,"
        cmd = cmd & " finsource   char(6)               null,"
        cmd = cmd & " finpoint    " & str_numeric & "(10,0)                   null    ,"
        cmd = cmd & " finfnum     char(2)               null    ,"
        cmd = cmd & " fincrdate   " & str_date & "              null    ,"
        ' At 4000 characters this is the widest column in the table; the other free-text columns
        ' stop at 255.
        cmd = cmd & " fincomm     " & str_varchar & "(4000)          null    ,"

        'FsArc changes
        cmd = cmd & " findate1    " & str_date & "              null,"
        cmd = cmd & " findate2    " & str_date & "              null,"
        cmd = cmd & " finmny1     " & str_money & "                 null,"
        cmd = cmd & " finmny2     " & str_money & "                 null,"
        cmd = cmd & " finnum1     " & str_numeric & "(10,0)         null,"
        cmd = cmd & " finnum2     " & str_numeric & "(10,0)         null,"
        cmd = cmd & " finyesno    char(1)               null,"
        cmd = cmd & " finlook1    char(6)               null,"
        cmd = cmd & " finlook2    char(6)               null,"
        cmd = cmd & " finlook3    char(6)               null,"
        cmd = cmd & " fintext     " & str_varchar & "(255)          null,"
        ' Switching between + and & gives the same string here because every operand is text;
        ' under Option Strict Off, + with a numeric operand would attempt arithmetic instead.
        cmd = cmd + " finjntid    char(10)  null,"
        cmd = cmd + " finjntkey   " & str_numeric & "(13,0)  null,"

        cmd = cmd & " finpend         char(1)            null,"

        'VIP Upgrade
        cmd = cmd & " finupkey        " & str_numeric & " (13,0) null,"

        '- Aug2005
        ' DATES
        cmd = cmd + "findate3    " & str_date & "   null,"
        cmd = cmd + "findate4    " & str_date & "   null,"
        cmd = cmd + "findate5    " & str_date & "   null,"
        cmd = cmd + "findate6    " & str_date & "   null,"
        cmd = cmd + "findate7    " & str_date & "   null,"
        cmd = cmd + "findate8    " & str_date & "   null,"
        cmd = cmd + "findate9    " & str_date & "   null,"
        ' From the tenth date on, the columns are spelled findte rather than findate, so code
        ' referring to dates 10 to 12 must use that spelling.
        cmd = cmd + "findte10    " & str_date & "   null,"
        cmd = cmd + "findte11    " & str_date & "   null,"
        cmd = cmd + "findte12    " & str_date & "   null,"

        ' NUMERIC
        cmd = cmd + "finmny3     " & str_money & "   null,"
        cmd = cmd + "finmny4     " & str_money & "   null,"
        cmd = cmd + "finmny5     " & str_money & "   null,"
        cmd = cmd + "finmny6     " & str_money & "   null,"
        cmd = cmd + "finmny7     " & str_money & "   null,"
        cmd = cmd + "finmny8     " & str_money & "   null,"
        cmd = cmd + "finmny9     " & str_money & "   null,"
        cmd = cmd + "finmny10    " & str_money & "   null,"
        cmd = cmd + "finmny11    " & str_money & "   null,"
        cmd = cmd + "finmny12    " & str_money & "   null,"

        ' INTEGER
        cmd = cmd + "finnum3     " & str_numeric & "(10,0)   null,"
        cmd = cmd + "finnum4     " & str_numeric & "(10,0)   null,"
        cmd = cmd + "finnum5     " & str_numeric & "(10,0)   null,"
        cmd = cmd + "finnum6     " & str_numeric & "(10,0)   null,"
        cmd = cmd + "finnum7     " & str_numeric & "(10,0)   null,"
        cmd = cmd + "finnum8     " & str_numeric & "(10,0)   null,"
        cmd = cmd + "finnum9     " & str_numeric & "(10,0)   null,"
        cmd = cmd + "finnum10    " & str_numeric & "(10,0)   null,"
        cmd = cmd + "finnum11    " & str_numeric & "(10,0)   null,"
        cmd = cmd + "finnum12    " & str_numeric & "(10,0)   null,"

        ' FLAGS
        cmd = cmd + "finchk1     char(1)                  null,"
        cmd = cmd + "finchk2     char(1)                  null,"
        cmd = cmd + "finchk3     char(1)                  null,"
        cmd = cmd + "finchk4     char(1)                  null,"
        cmd = cmd + "finchk5     char(1)                  null,"
        cmd = cmd + "finchk6     char(1)                  null,"
        cmd = cmd + "finchk7     char(1)                  null,"
        cmd = cmd + "finchk8     char(1)                  null,"
        cmd = cmd + "finchk9     char(1)                  null,"
        cmd = cmd + "finchk10    char(1)                  null,"

        ' TEXT
        cmd = cmd + "fintxt1     " & str_varchar & "(255)   null,"
        cmd = cmd + "fintxt2     " & str_varchar & "(255)   null,"
        cmd = cmd + "fintxt3     " & str_varchar & "(255)   null,"
        cmd = cmd + "fintxt4     " & str_varchar & "(255)   null,"
        cmd = cmd + "fintxt5     " & str_varchar & "(255)   null,"

        ' The table's last three columns; only the final one, finadesrc, carries the closing
        ' parenthesis.
        cmd = cmd & " finratcomp         char(6)            NULL,"
        cmd = cmd & " finactive          char(1)            NULL," 'RateComp (N or Y)
        ' vbTab is whitespace to SQL, so it separates the column name from its type just as spaces
        ' do; the ) ends the column list.
        cmd = cmd & " finadesrc" & vbTab & "         char(30)           null )"
        ' str_tablespdata is appended right after the closing parenthesis with no separator, so
        ' any clause it carries must supply its own leading space.
        cmd = cmd + str_tablespdata

        ' SQLExecDirect runs the text without a prepare step; Len(cmd) passes its exact character
        ' count as the statement length.
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' Only SQL_ERROR goes to the error branch; any other return code, such as success with
        ' info, takes the Else path.
        If retcode = ODBC32.SQL_ERROR Then
            ' DescribeError is called before any other call on ghstmt, because ODBC clears a
            ' handle's diagnostic records when the next function uses that handle.
            DescribeError(ghdbc, ghstmt)
        Else
            ' Option 0 is SQL_CLOSE, which closes any cursor and discards pending results but
            ' keeps ghstmt allocated, so the next create sub can reuse it. The error branch skips
            ' this call.
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
        End If

    End Sub
    ''' <summary>
    ''' Same build, execute and report pattern as audit_finance, with demo-prefixed columns, no
    ''' rate-company column, and demovalue as char(25) text instead of a money amount.
    ''' </summary>
    Public Sub audit_demogrph_create()
        ' Resets cmd for this statement, as in the finance sub.
        cmd = "create table audit_demogrph ("
        cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"


        cmd = cmd & " changetype            char(6)                  null,"
        cmd = cmd & " changerowtype         char(6)                  null,"
        cmd = cmd & " changedate            " & str_date & "         null,"
        cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"

        '- demo customerinfo
        cmd = cmd & " demokey     " & str_numeric & "(13,0)          null,"
        cmd = cmd & " demoid      char(10)              null,"
        cmd = cmd & " demodoc     char(1)               null    ,"
        cmd = cmd & " demodate    " & str_date & "              null    ,"
        cmd = cmd & " demouserid  " & str_varchar & "(30)       null,"
        cmd = cmd & " demougroup  char(1)               null    ,"
        '- demo customerinfo
        cmd = cmd & " demotype    char(6)               null,"  'match
        ' demovalue is fixed-width text, so any value it stores is compared as a space-padded
        ' string rather than a number.
        cmd = cmd & " demovalue   char(25)              null    ,"
        cmd = cmd & " demortngco  char(6)               null,"
        cmd = cmd & " demordate   " & str_date & "              null    ,"
        cmd = cmd & " demosegmnt  char(6)               null,"
        cmd = cmd & " demosource  char(6)               null,"
        cmd = cmd & " demopoint   " & str_numeric & "(10,0)                   null    ,"
        cmd = cmd & " demofnum    char(2)               null    ,"
        cmd = cmd & " democrdate  " & str_date & "              null    ,"
        cmd = cmd & " democomm    " & str_varchar & "(4000)          null    ,"
        'FsArc changes
        cmd = cmd & " demodate1    " & str_date & "              null,"
        cmd = cmd & " demodate2    " & str_date & "              null,"
        cmd = cmd & " demomny1     " & str_money & "                 null,"
        cmd = cmd & " demomny2     " & str_money & "                 null,"
        cmd = cmd & " demonum1     " & str_numeric & "(10,0)         null,"
        cmd = cmd & " demonum2     " & str_numeric & "(10,0)         null,"
        cmd = cmd & " demoyesno    char(1)               null,"
        cmd = cmd & " demolook1    char(6)               null,"
        cmd = cmd & " demolook2    char(6)               null,"
        cmd = cmd & " demolook3    char(6)               null,"
        cmd = cmd & " demotext     " & str_varchar & "(255)          null,"
        ' As in the finance sub, + and & both concatenate text here.
        cmd = cmd + " demojntid    char(10)  null,"
        cmd = cmd + " demojntkey   " & str_numeric & "(13,0)  null,"

        cmd = cmd & " demopend         char(1)                null,"

        'VIP Upgrade
        cmd = cmd & " demoupkey    " & str_numeric & " (13,0) null,"

        '- Aug2005
        ' DATES
        cmd = cmd + "demodate3    " & str_date & "   null,"
        cmd = cmd + "demodate4    " & str_date & "   null,"
        cmd = cmd + "demodate5    " & str_date & "   null,"
        cmd = cmd + "demodate6    " & str_date & "   null,"
        cmd = cmd + "demodate7    " & str_date & "   null,"
        cmd = cmd + "demodate8    " & str_date & "   null,"
        cmd = cmd + "demodate9    " & str_date & "   null,"
        ' Dates 10 to 12 use the shortened dte spelling, matching the finance table's pattern.
        cmd = cmd + "demodte10    " & str_date & "   null,"
        cmd = cmd + "demodte11    " & str_date & "   null,"
        cmd = cmd + "demodte12    " & str_date & "   null,"

        ' NUMERIC
        cmd = cmd + "demomny3     " & str_money & "   null,"
        cmd = cmd + "demomny4     " & str_money & "   null,"
        cmd = cmd + "demomny5     " & str_money & "   null,"
        cmd = cmd + "demomny6     " & str_money & "   null,"
        cmd = cmd + "demomny7     " & str_money & "   null,"
        cmd = cmd + "demomny8     " & str_money & "   null,"
        cmd = cmd + "demomny9     " & str_money & "   null,"
        cmd = cmd + "demomny10    " & str_money & "   null,"
        cmd = cmd + "demomny11    " & str_money & "   null,"
        cmd = cmd + "demomny12    " & str_money & "   null,"

        ' INTEGER
        cmd = cmd + "demonum3     " & str_numeric & "(10,0)   null,"
        cmd = cmd + "demonum4     " & str_numeric & "(10,0)   null,"
        cmd = cmd + "demonum5     " & str_numeric & "(10,0)   null,"
        cmd = cmd + "demonum6     " & str_numeric & "(10,0)   null,"
        cmd = cmd + "demonum7     " & str_numeric & "(10,0)   null,"
        cmd = cmd + "demonum8     " & str_numeric & "(10,0)   null,"
        cmd = cmd + "demonum9     " & str_numeric & "(10,0)   null,"
        cmd = cmd + "demonum10    " & str_numeric & "(10,0)   null,"
        cmd = cmd + "demonum11    " & str_numeric & "(10,0)   null,"
        cmd = cmd + "demonum12    " & str_numeric & "(10,0)   null,"

        ' FLAGS
        cmd = cmd + "demochk1     char(1)                  null,"
        cmd = cmd + "demochk2     char(1)                  null,"
        cmd = cmd + "demochk3     char(1)                  null,"
        cmd = cmd + "demochk4     char(1)                  null,"
        cmd = cmd + "demochk5     char(1)                  null,"
        cmd = cmd + "demochk6     char(1)                  null,"
        cmd = cmd + "demochk7     char(1)                  null,"
        cmd = cmd + "demochk8     char(1)                  null,"
        cmd = cmd + "demochk9     char(1)                  null,"
        cmd = cmd + "demochk10    char(1)                  null,"

        ' TEXT
        cmd = cmd + "demotxt1     " & str_varchar & "(255)   null,"
        cmd = cmd + "demotxt2     " & str_varchar & "(255)   null,"
        cmd = cmd + "demotxt3     " & str_varchar & "(255)   null,"
        cmd = cmd + "demotxt4     " & str_varchar & "(255)   null,"
        cmd = cmd + "demotxt5     " & str_varchar & "(255)   null,"

        ' demoactive is the second-to-last column, so it still ends with a comma.
        cmd = cmd & " demoactive    char(1)                  NULL," 'DemoComp (N or Y)
        ' The tab separates name from type, and the closing parenthesis here ends the column list
        ' before the storage clause is appended.
        cmd = cmd & " demoadesrc" & vbTab & "char(30)                 null )"
        cmd = cmd + str_tablespdata
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = ODBC32.SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
        End If

    End Sub
    ''' <summary>
    ''' Same pattern again for the research_source table. The section comments and the joint-id
    ''' columns found in the other two tables are absent here, but the same Aug2005 blocks of dates,
    ''' money, integers, flags and text follow.
    ''' </summary>
    Public Sub audit_research_source_create()
        ' Resets cmd so nothing from an earlier sub remains.
        cmd = "create table audit_research_source ("
        cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"


        cmd = cmd & " changetype            char(6)                  null,"
        cmd = cmd & " changerowtype         char(6)                  null,"
        cmd = cmd & " changedate            " & str_date & "         null,"
        cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
        ' The res columns are appended with +, which concatenates because every operand is text.
        cmd = cmd + " reskey      " & str_numeric & "(13,0)          null,"
        cmd = cmd + " resid       char(10)              null    ,"
        cmd = cmd + " resdoc      char(1)               null,"
        cmd = cmd + " resdate     " & str_date & "              null,"
        cmd = cmd + " resuserid   " & str_varchar & "(30)       null,"
        ' resusergrp is the counterpart of finugroup and demougroup, spelled differently, so
        ' queries spanning the tables must use each name as it stands.
        cmd = cmd + " resusergrp  char(1)               null,"
        cmd = cmd + " reschecked  char(1)               null,"
        cmd = cmd + " rescheckdt  " & str_date & "      null    ,"
        cmd = cmd + " resinfofnd  char(1)               null,"
        cmd = cmd + " resresourc  char(6)               null,"
        cmd = cmd + " resrefdate  " & str_date & "      null    ,"
        ' Issue, volume and page are varchar(10) text, so non-numeric values fit and ordering is
        ' by string, not number.
        cmd = cmd + " resissue    " & str_varchar & "(10)           null    ,"
        cmd = cmd + " resvol      " & str_varchar & "(10)           null    ,"
        cmd = cmd + " respage     " & str_varchar & "(10)           null    ,"
        cmd = cmd + " resname     " & str_varchar & "(50)           null    ,"
        cmd = cmd + " resreqdate  " & str_date & "                  null    ,"
        cmd = cmd + " resreqby    " & str_varchar & "(50)           null    ,"
        cmd = cmd + " rescompdt   " & str_date & "                  null    ,"
        ' resdonrkey has the same 13-digit precision as the key columns.
        cmd = cmd + " resdonrkey  " & str_numeric & "(13,0)         null,"
        cmd = cmd + " respoint    " & str_numeric & "(10,0)         null    ,"
        cmd = cmd + " resfnum     char(2)                       null,"
        cmd = cmd + " rescrdate   " & str_date & "              null,"
        cmd = cmd + " rescomm     " & str_varchar & "(4000)     null    ,"
        cmd = cmd + " ressource   char(6)               null,"
        'FsArc changes
        cmd = cmd & " resdate1    " & str_date & "              null,"
        cmd = cmd & " resdate2    " & str_date & "              null,"
        cmd = cmd & " resmny1     " & str_money & "                 null,"
        cmd = cmd & " resmny2     " & str_money & "                 null,"
        cmd = cmd & " resnum1     " & str_numeric & "(10,0)         null,"
        cmd = cmd & " resnum2     " & str_numeric & "(10,0)         null,"
        cmd = cmd & " resyesno    char(1)               null,"
        cmd = cmd & " reslook1    char(6)               null,"
        cmd = cmd & " reslook2    char(6)               null,"
        cmd = cmd & " reslook3    char(6)               null,"
        cmd = cmd & " restext     " & str_varchar & "(255)          null,"
        ' respend and resupkey follow directly, without the section comments used in the other two
        ' tables.
        cmd = cmd & " respend         char(1)           null,"
        cmd = cmd & " resupkey        " & str_numeric & " (13,0) null,"

        '- Aug2005
        ' DATES
        cmd = cmd + "resdate3    " & str_date & "   null,"
        cmd = cmd + "resdate4    " & str_date & "   null,"
        cmd = cmd + "resdate5    " & str_date & "   null,"
        cmd = cmd + "resdate6    " & str_date & "   null,"
        cmd = cmd + "resdate7    " & str_date & "   null,"
        cmd = cmd + "resdate8    " & str_date & "   null,"
        cmd = cmd + "resdate9    " & str_date & "   null,"
        cmd = cmd + "resdte10    " & str_date & "   null,"
        cmd = cmd + "resdte11    " & str_date & "   null,"
        cmd = cmd + "resdte12    " & str_date & "   null,"

        ' NUMERIC
        cmd = cmd + "resmny3     " & str_money & "   null,"
        cmd = cmd + "resmny4     " & str_money & "   null,"
        cmd = cmd + "resmny5     " & str_money & "   null,"
        cmd = cmd + "resmny6     " & str_money & "   null,"
        cmd = cmd + "resmny7     " & str_money & "   null,"
        cmd = cmd + "resmny8     " & str_money & "   null,"
        cmd = cmd + "resmny9     " & str_money & "   null,"
        cmd = cmd + "resmny10    " & str_money & "   null,"
        cmd = cmd + "resmny11    " & str_money & "   null,"
        cmd = cmd + "resmny12    " & str_money & "   null,"

        ' INTEGER
        cmd = cmd + "resnum3     " & str_numeric & "(10,0)   null,"
        cmd = cmd + "resnum4     " & str_numeric & "(10,0)   null,"
        cmd = cmd + "resnum5     " & str_numeric & "(10,0)   null,"
        cmd = cmd + "resnum6     " & str_numeric & "(10,0)   null,"
        cmd = cmd + "resnum7     " & str_numeric & "(10,0)   null,"
        cmd = cmd + "resnum8     " & str_numeric & "(10,0)   null,"
        cmd = cmd + "resnum9     " & str_numeric & "(10,0)   null,"
        cmd = cmd + "resnum10    " & str_numeric & "(10,0)   null,"
        cmd = cmd + "resnum11    " & str_numeric & "(10,0)   null,"
        cmd = cmd + "resnum12    " & str_numeric & "(10,0)   null,"

        ' FLAGS
        cmd = cmd + "reschk1     char(1)                  null,"
        cmd = cmd + "reschk2     char(1)                  null,"
        cmd = cmd + "reschk3     char(1)                  null,"
        cmd = cmd + "reschk4     char(1)                  null,"
        cmd = cmd + "reschk5     char(1)                  null,"
        cmd = cmd + "reschk6     char(1)                  null,"
        cmd = cmd + "reschk7     char(1)                  null,"
        cmd = cmd + "reschk8     char(1)                  null,"
        cmd = cmd + "reschk9     char(1)                  null,"
        cmd = cmd + "reschk10    char(1)                  null,"

        ' TEXT
        cmd = cmd + "restxt1     " & str_varchar & "(255)   null,"
        cmd = cmd + "restxt2     " & str_varchar & "(255)   null,"
        cmd = cmd + "restxt3     " & str_varchar & "(255)   null,"
        cmd = cmd + "restxt4     " & str_varchar & "(255)   null,"
        cmd = cmd + "restxt5     " & str_varchar & "(255)   null,"

        ' The final column has no trailing comma; the closing parenthesis is appended on the next
        ' line, which gives the same text as closing it here.
        cmd = cmd & "resadesrc" & vbTab & "char(30)    null"
        cmd = cmd & ")"
        ' The storage clause follows the parenthesis directly, so it must supply its own leading
        ' space.
        cmd = cmd + str_tablespdata
        ' Executes the finished statement with its character length, as in the other two subs.
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = ODBC32.SQL_ERROR Then
            ' Reports the error before any other call touches ghstmt, so its diagnostic records
            ' are still available.
            DescribeError(ghdbc, ghstmt)
        Else
            ' SQL_CLOSE leaves the handle allocated for whatever statement runs next.
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
        End If

    End Sub
End Module
