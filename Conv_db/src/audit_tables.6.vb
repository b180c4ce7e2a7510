' Creates the audit_dues and audit_comments tables in the database reached through the ODBC
' handles ghdbc and ghstmt, but only when checkforcolumn reports that the key column is absent.
' Each sub builds one CREATE TABLE statement in the shared cmd string. Column types come from the
' str_numeric, str_date, str_varchar, str_money and str_identity values, and str_tablespdata is
' appended after the column list, so the same code produces DDL for whatever dialect those values
' describe. The statement runs through SQLExecDirect on ghstmt, a SQL_ERROR result is passed to
' DescribeError, and the statement is then closed with SQLFreeStmt. Because cmd, retcode and
' ghstmt are shared rather than local, the two subs must run one at a time on an allocated
' statement handle.
Option Strict Off
Option Explicit On
Partial Module audit_tables
	
    '
    '***************************************************************
    '                       CREATE schema for AUDIT DUES table
    '***************************************************************
    '
    Public Sub audit_dues_create()
        ' added holds checkforcolumn's answer, and True is taken to mean the table is already
        ' built. Nothing is executed in that case, so the sub can be called on every run without
        ' trying to create the table twice.
        Dim added As Boolean
        Const tabname As String = "audit_dues"
        Const colname As String = "dueskey"
        ' The test is made on one named column, so whether the table gets created depends only on
        ' whether dueskey is reported for audit_dues.
        added = checkforcolumn(colname, tabname)
        '
        ' Check to see if the column exists. If not, then this table needs to be created.
        '
        If Not added Then
            '
            cmd = "create table audit_dues ("
            ' primarykey is the only column declared not null, and str_identity sits between its
            ' type and that constraint. numeric(13,0) holds whole numbers of up to 13 digits, so
            ' the largest is 9,999,999,999,999.
            cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
            ' These four change* columns match audit_comments word for word. Every column after
            ' them carries the table's own dues prefix.
            cmd = cmd & " changetype            char(6)                  null,"
            cmd = cmd & " changerowtype         char(6)                  null,"
            cmd = cmd & " changedate            " & str_date & "         null,"
            cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
            ' dueskey is the column named in colname. If it is renamed here without also changing
            ' colname, the probe will look for a column this table no longer has.
            cmd = cmd & " dueskey      " & str_numeric & "(13,0) null,"
            cmd = cmd & " duesid       char(10)              null    ,"
            cmd = cmd & " duesdoc      char(1)               null    ,"
            cmd = cmd & " duesdate     " & str_date & "      null    ,"
            cmd = cmd & " duesuserid   " & str_varchar & "(30) null,"
            cmd = cmd & " duesugroup   char(1)               null    ,"
            cmd = cmd & " duesprocdt   " & str_date & "      null    ,"
            cmd = cmd & " dueseffdat   " & str_date & "      null    ,"
            cmd = cmd & " duestrnum   " & str_numeric & "(10,0)  null,"
            cmd = cmd & " duesbatch    char(10)              null,"
            cmd = cmd & " duestender   char(6)               null,"
            cmd = cmd & " duescamp     char(6)               null,"
            cmd = cmd & " duescampyr   char(4)               null    ,"
            cmd = cmd & " duessolic    char(6)               null,"
            cmd = cmd & " duesacctno   char(30)              null    ,"
            cmd = cmd & " duesacctid   char(10)              null    ,"
            cmd = cmd & " duesacctnt   char(1)               null    ,"
            cmd = cmd & " duesacctgl   char(6)               null,"
            cmd = cmd & " duesacctcf   char(1)               null    ,"
            cmd = cmd & " duesacctdv   char(6)               null,"
            cmd = cmd & " duesamount   " & str_money & "     null,"
            cmd = cmd & " duesamtplg   " & str_money & "     null,"
            cmd = cmd & " duesasset    " & str_money & "     null,"
            cmd = cmd & " duescurr     char(6)               null,"
            cmd = cmd & " duesanon     char(1)                   null,"
            cmd = cmd & " duespotflg   char(1)                   null,"
            cmd = cmd & " dueshnrmkr   char(1)               null    ,"
            cmd = cmd & " dueshnrkey   " & str_numeric & "(13,0)         null,"
            cmd = cmd & " duesjntid    char(10)              null    ,"
            cmd = cmd & " duesjntkey   " & str_numeric & "(13,0)         null,"
            cmd = cmd & " duesjntamt   " & str_money & "                 null,"
            ' numeric(4,3) has one digit before the point and three after. For example, 0.500 and
            ' 9.999 fit, but 10.000 does not.
            cmd = cmd & " duesjntrat   " & str_numeric & "(4,3)          null,"
            cmd = cmd & " duesmtchid   char(10)              null    ,"
            cmd = cmd & " duesmtchky   " & str_numeric & "(13,0)         null,"
            cmd = cmd & " duesdeduct   " & str_money & "                 null,"
            cmd = cmd & " duesnonded   " & str_money & "                 null,"
            cmd = cmd & " duesmrcvd    char(1)               null    ,"
            cmd = cmd & " duesplgkey   " & str_numeric & "(13,0)         null,"
            cmd = cmd & " duesjnlkey   " & str_numeric & "(13,0)         null,"
            cmd = cmd & " duesstatus   char(1)               null    ,"
            cmd = cmd & " dueschckno   char(12)              null    ,"
            cmd = cmd & " duessecure   char(1)               null    ,"
            cmd = cmd & " dueslgrflg   char(1)                   null,"
            cmd = cmd & " duesldgrdt   " & str_date & "              null    ,"
            cmd = cmd & " duesnhonr    char(1)               null    ,"
            cmd = cmd & " duessource   char(6)               null,"
            cmd = cmd & " duescrdkey   " & str_numeric & "(13,0)         null,"
            cmd = cmd & " duesspmflg   char(1)                   null,"
            cmd = cmd & " duestype     char(6)               null,"
            cmd = cmd & " duesrest     char(6)               null,"
            cmd = cmd & " duesaba      char(10)              null    ,"
            cmd = cmd & " duesdepost   char(10)              null    ,"
            cmd = cmd & " duescrdate   " & str_date & "              null    ,"
            cmd = cmd & " duescruser   " & str_varchar & "(30)           null    ,"
            cmd = cmd & " duesconst    char(6)               null,"
            cmd = cmd & " duesclass1   char(6)               null,"
            cmd = cmd & " duesclass2   char(6)               null,"
            cmd = cmd & " duespoint   " & str_numeric & "(10,0)                   null    ,"
            cmd = cmd & " duesrevoke   char(1)                   null,"
            cmd = cmd & " duesnetpv    " & str_money & "                 null,"
            cmd = cmd & " duesfrnamt   " & str_money & "                 null,"
            cmd = cmd & " duesbnkact   " & str_varchar & "(240)          null    ,"
            cmd = cmd & " duesbnkaty   char(6)               null,"
            cmd = cmd & " duesccflag   char(1)               null    ,"
            cmd = cmd & " duesquidfl   char(1)               null    ,"
            cmd = cmd & " duessecflg   char(1)               null    ,"
            cmd = cmd & " duesgikflg   char(1)               null    ,"
            cmd = cmd & " duesrecflg   char(1)               null    ,"
            cmd = cmd & " duesackflg   char(1)               null    ,"
            cmd = cmd & " duessolflg   char(1)               null    ,"
            cmd = cmd & " duesacctgp   char(6)               null,"
            ' numeric(10,5) splits its ten digits evenly, five before the point and five after, so
            ' 12345.67891 is the largest positive value.
            cmd = cmd & " duesexrate   " & str_numeric & "(10,5)         null,"
            cmd = cmd & " duessumkey   " & str_numeric & "(13,0)         null,"
            cmd = cmd & " duesfnum     char(2)               null    ,"
            ' varchar(4000) is the widest text column in the table, and comment text longer than
            ' 4000 characters will not fit it.
            cmd = cmd & " duescomm     " & str_varchar & "(4000)          null    ,"
            cmd = cmd & " duessec1     " & str_varchar & "(26)           null,"
            cmd = cmd & " duessec2     " & str_varchar & "(26)           null,"

            ' From here the lines use uppercase NULL and put a space between the type and its
            ' length. SQL keywords are not case sensitive and "char (2)" parses like "char(2)", so
            ' this change in style does not change the table.
            cmd = cmd & " dueslnkfil   char (2)              NULL ,"
            cmd = cmd & " dueslnkkey   " & str_numeric & "(13, 0)        NULL ,"
            cmd = cmd & " duesplgtyp   char (6)              NULL ,"
            cmd = cmd & " duespaycnt   " & str_numeric & "(3, 0)         NULL ,"
            cmd = cmd & " duespstrty   char (4)              NULL ,"
            cmd = cmd & " duespstrtm   char (2)              NULL,"
            cmd = cmd & " duesgiveid   char (10)             NULL,"
            cmd = cmd & " duessolid    char (10)             NULL,"
            cmd = cmd & " dueshonrid   char (10)             NULL,"
            cmd = cmd & " duescredid   char(10)              null,"
            cmd = cmd & " duescorres   char(6)               null,"
            ' The checked state of Option1(3) on Form1 decides the type of the next five total
            ' columns: the str_money type when it is checked, numeric(19,2) otherwise.
            ' Form1.DefInstance is read at this point, so the form's option state must already be
            ' set when the sub runs.
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & " duesalloc    " & str_money & "         null  ,"
                cmd = cmd & " duesmctotl   " & str_money & "         null  ,"
                cmd = cmd & " duesmdtotl   " & str_money & "         null  ,"
                cmd = cmd & " duesmptotl   " & str_money & "         null  ,"
                cmd = cmd & " duestotal    " & str_money & "         null  ,"
            Else
                ' numeric(19,2) keeps 17 digits before the point and 2 after, so the largest value
                ' is 99,999,999,999,999,999.99.
                cmd = cmd & " duesalloc    " & str_numeric & "(19,2)         null  ,"
                cmd = cmd & " duesmctotl   " & str_numeric & "(19,2)         null  ,"
                cmd = cmd & " duesmdtotl   " & str_numeric & "(19,2)         null  ,"
                cmd = cmd & " duesmptotl   " & str_numeric & "(19,2)         null  ,"
                cmd = cmd & " duestotal    " & str_numeric & "(19,2)         null  ,"
            End If
            ' From here on the money columns use str_money regardless of the Option1(3) choice.
            cmd = cmd & " duestpledg   " & str_money & "                 null    ,"
            cmd = cmd & " duestasset   " & str_money & "       null  ,"
            cmd = cmd & " duestdeduc   " & str_money & "       null  ,"
            cmd = cmd & " duestnonde   " & str_money & "       null  ,"
            cmd = cmd & " duestnetpv   " & str_money & "       null  ,"
            cmd = cmd & " duesopenfl   char(1)     null, "

            cmd = cmd & " duesallkey   " & str_numeric & "(13, 0)        NULL,"
            cmd = cmd & " duesallflg   char(1)     null,"
            cmd = cmd & " dues8020     char(1)     null,"
            cmd = cmd & " duesacctnm   " & str_varchar & "(80) null,"
            cmd = cmd & " duessolnam   " & str_varchar & "(65) null,"
            cmd = cmd & " duesbclose   char(1)     null,"
            cmd = cmd & " duesdiscod   char(6)     null,"
            cmd = cmd & " duesdiscnt   " & str_money & "       null,"

            cmd = cmd & " duesdate1    " & str_date & "    null,"
            cmd = cmd & " duesdate2    " & str_date & "    null,"
            cmd = cmd & " duesmny1     " & str_money & "       null,"
            cmd = cmd & " duesmny2     " & str_money & "       null,"
            cmd = cmd & " duesnum1     " & str_numeric & " (10,0) null,"
            cmd = cmd & " duesnum2     " & str_numeric & " (10,0) null,"
            cmd = cmd & " duesyesno    char(1)       null,"
            cmd = cmd & " dueslook1    char(6)       null,"
            cmd = cmd & " dueslook2    char(6)       null,"
            cmd = cmd & " dueslook3    char(6)       null,"
            ' The spaces after the comma are plain whitespace inside the statement and have no
            ' effect.
            cmd = cmd & " duestext     " & str_varchar & " (255) null,   "
            cmd = cmd & " duesacdprt   char(6)       null,"
            cmd = cmd & " duesjcrkey   " & str_numeric & "(13,0) null,"
            cmd = cmd & " duesorigpl   " & str_money & "     null,"
            cmd = cmd & " duescontfl char(1)                    null,"

            cmd = cmd & " duespstrtd         char(2)                  null,"
            cmd = cmd & " duescrdtyp         char(6)                  null,"
            cmd = cmd & " duesccfail         " & str_numeric & "(2,0) null,"
            ' From here the pieces start with no leading space. That works only because every
            ' piece before ends in a comma, and SQL needs no whitespace after a comma. A new line
            ' here that lacks its trailing comma would run two column definitions together.
            cmd = cmd & "duesdate3    " & str_date & "   null,"
            cmd = cmd & "duesdate4    " & str_date & "   null,"
            cmd = cmd & "duesdate5    " & str_date & "   null,"
            cmd = cmd & "duesdate6    " & str_date & "   null,"
            cmd = cmd & "duesdate7    " & str_date & "   null,"
            cmd = cmd & "duesdate8    " & str_date & "   null,"
            cmd = cmd & "duesdate9    " & str_date & "   null,"
            cmd = cmd & "duesdte10    " & str_date & "   null,"
            cmd = cmd & "duesdte11    " & str_date & "   null,"
            cmd = cmd & "duesdte12    " & str_date & "   null,"
            cmd = cmd & "duesmny3     " & str_money & "   null,"
            cmd = cmd & "duesmny4     " & str_money & "   null,"
            cmd = cmd & "duesmny5     " & str_money & "   null,"
            cmd = cmd & "duesmny6     " & str_money & "   null,"
            cmd = cmd & "duesmny7     " & str_money & "   null,"
            cmd = cmd & "duesmny8     " & str_money & "   null,"
            cmd = cmd & "duesmny9     " & str_money & "   null,"
            cmd = cmd & "duesmny10    " & str_money & "   null,"
            cmd = cmd & "duesmny11    " & str_money & "   null,"
            cmd = cmd & "duesmny12    " & str_money & "   null,"
            cmd = cmd & "duesnum3     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "duesnum4     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "duesnum5     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "duesnum6     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "duesnum7     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "duesnum8     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "duesnum9     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "duesnum10    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "duesnum11    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "duesnum12    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "dueschk1     char(1)                   null,"
            cmd = cmd & "dueschk2     char(1)                   null,"
            cmd = cmd & "dueschk3     char(1)                   null,"
            cmd = cmd & "dueschk4     char(1)                   null,"
            cmd = cmd & "dueschk5     char(1)                   null,"
            cmd = cmd & "dueschk6     char(1)                   null,"
            cmd = cmd & "dueschk7     char(1)                   null,"
            cmd = cmd & "dueschk8     char(1)                   null,"
            cmd = cmd & "dueschk9     char(1)                   null,"
            cmd = cmd & "dueschk10    char(1)                   null,"
            cmd = cmd & "duestxt1     " & str_varchar & "(255)   null,"
            cmd = cmd & "duestxt2     " & str_varchar & "(255)   null,"
            cmd = cmd & "duestxt3     " & str_varchar & "(255)   null,"
            cmd = cmd & "duestxt4     " & str_varchar & "(255)   null,"
            ' This piece ends without a comma and the next one starts with it, so the comma style
            ' flips at this point. A column inserted on either side must keep exactly one comma
            ' between definitions.
            cmd = cmd & "duestxt5     " & str_varchar & "(255)   null"

            ' Each remaining piece carries its separating comma at its start, so appending a
            ' column means starting the new piece with a comma.
            cmd = cmd & ",dueslook4    char(6)                   null,"
            cmd = cmd & "dueslook5    char(6)                    null,"
            cmd = cmd & "dueslook6    char(6)                    null,"
            ' vbTab puts a tab character between the column name and its type, which SQL treats
            ' the same as a space.
            cmd = cmd & "duesadesrc" & vbTab & "  char(30)           null"
            cmd = cmd & ",duesttlpay " & str_money & "    null"
            cmd = cmd & ",duescntpay  " & str_numeric & " (5,0)           null"
            cmd = cmd & ",duesttlcrd " & str_money & "    null"
            cmd = cmd & ",duescntcrd  " & str_numeric & " (5,0)           null"
            cmd = cmd & ",duesttlwrt " & str_money & "    null"
            ' This piece closes the column list with the parenthesis, so any column added after it
            ' would fall outside the definition.
            cmd = cmd & ",duescntwrt  " & str_numeric & " (5,0)           null  )"
            ' str_tablespdata is appended after the closing parenthesis, so it must hold text the
            ' target dialect accepts after a CREATE TABLE column list.
            cmd = cmd & str_tablespdata
            
            ' SQLExecDirect prepares and executes cmd in one call on ghstmt. Len(cmd) passes the
            ' length of the statement text.
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            ' Only SQL_ERROR is acted on. Any other return code, including SQL_SUCCESS_WITH_INFO,
            ' passes without a report.
            If retcode = SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            End If
            ' The SQL_CLOSE option closes the cursor on ghstmt and discards pending results. This
            ' runs whether or not the create failed.
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            
        End If
    End Sub


    '
    '***************************************************************
    '                   CREATE  audit table for COMMENT file
    '***************************************************************
    '
    Public Sub audit_comments_create()
        ' This sub uses the same probe-then-create pattern as audit_dues_create, but for the
        ' comments audit table keyed on commkey.
        Dim added As Boolean
        Const tabname As String = "audit_comments"
        Const colname As String = "commkey"
        ' checkforcolumn is asked about commkey in audit_comments, and a True answer skips the
        ' whole create branch.
        added = checkforcolumn(colname, tabname)
        If Not added Then
            cmd = "create table audit_comments ("
            ' The first five columns, primarykey and the four change* columns, are built exactly
            ' as in audit_dues.
            cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
            cmd = cmd & " changetype            char(6)                  null,"
            cmd = cmd & " changerowtype         char(6)                  null,"
            cmd = cmd & " changedate            " & str_date & "         null,"
            cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
            cmd = cmd & " commkey      " & str_numeric & "(13,0)  null,"
            cmd = cmd & " commid       char(10)              null,"
            cmd = cmd & " commdoc      char(1)               null,"
            cmd = cmd & " commdate     " & str_date & "      null,"
            cmd = cmd & " commuserid   " & str_varchar & "(30) null,"
            cmd = cmd & " commugroup   char(1)               null,"
            cmd = cmd & " commtype     char(6)               null,"
            ' varchar(4000) is again the widest column here, and comment text longer than that
            ' will not fit.
            cmd = cmd & " commcommnt   " & str_varchar & "(4000)          null    ,"
            cmd = cmd & " commsource   char(6)               null,"
            cmd = cmd & " commpoint    " & str_numeric & "(10,0) null    ,"
            cmd = cmd & " commfnum     char(2)               null,"
            cmd = cmd & " commcrdate   " & str_date & "      null,"
            cmd = cmd & " commdate1    " & str_date & "      null,"
            cmd = cmd & " commdate2    " & str_date & "      null,"
            cmd = cmd & " commmny1      " & str_money & "     null,"
            cmd = cmd & " commmny2      " & str_money & "     null,"
            cmd = cmd & " commnum1      " & str_numeric & " (10,0) null,"
            cmd = cmd & " commnum2      " & str_numeric & " (10,0) null,"
            cmd = cmd & " commyesno     char(1)                   null,"
            cmd = cmd & " commlook1     char(6)               null,"
            cmd = cmd & " commlook2     char(6)               null,"
            cmd = cmd & " commlook3     char(6)               null,"
            ' The trailing spaces after the comma are plain whitespace and do not affect parsing.
            cmd = cmd & " commtext      " & str_varchar & " (255) null,   "
            cmd = cmd & " commjntid    char(10)  null,"
            cmd = cmd & " commjntkey   " & str_numeric & "(13,0)  null,"
            cmd = cmd & " commowner   " & str_varchar & "(30) NULL,"
            cmd = cmd & " commowngrp  Char(1)     NULL,"
            cmd = cmd & " commtblnum  Char(2)     NULL,"
            cmd = cmd & " commstrtdt  " & str_date & "    NULL,"
            cmd = cmd & " commstopdt  " & str_date & "    NULL,"
            cmd = cmd & " commpend         char(1)             null,"
            cmd = cmd & " commpubfl        char(1)             null,"
            cmd = cmd & " commupkey        " & str_numeric & " (13,0) null,"
            ' From here the pieces have no leading space, so each one before must keep its
            ' trailing comma to separate the definitions.
            cmd = cmd & "commdate3    " & str_date & "   null,"
            cmd = cmd & "commdate4    " & str_date & "   null,"
            cmd = cmd & "commdate5    " & str_date & "   null,"
            cmd = cmd & "commdate6    " & str_date & "   null,"
            cmd = cmd & "commdate7    " & str_date & "   null,"
            cmd = cmd & "commdate8    " & str_date & "   null,"
            cmd = cmd & "commdate9    " & str_date & "   null,"
            cmd = cmd & "commdte10    " & str_date & "   null,"
            cmd = cmd & "commdte11    " & str_date & "   null,"
            cmd = cmd & "commdte12    " & str_date & "   null,"
            cmd = cmd & "commmny3     " & str_money & "   null,"
            cmd = cmd & "commmny4     " & str_money & "   null,"
            cmd = cmd & "commmny5     " & str_money & "   null,"
            cmd = cmd & "commmny6     " & str_money & "   null,"
            cmd = cmd & "commmny7     " & str_money & "   null,"
            cmd = cmd & "commmny8     " & str_money & "   null,"
            cmd = cmd & "commmny9     " & str_money & "   null,"
            cmd = cmd & "commmny10    " & str_money & "   null,"
            cmd = cmd & "commmny11    " & str_money & "   null,"
            cmd = cmd & "commmny12    " & str_money & "   null,"
            cmd = cmd & "commnum3     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "commnum4     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "commnum5     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "commnum6     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "commnum7     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "commnum8     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "commnum9     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "commnum10    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "commnum11    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "commnum12    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "commchk1     char(1)                   null,"
            cmd = cmd & "commchk2     char(1)                   null,"
            cmd = cmd & "commchk3     char(1)                   null,"
            cmd = cmd & "commchk4     char(1)                   null,"
            cmd = cmd & "commchk5     char(1)                   null,"
            cmd = cmd & "commchk6     char(1)                   null,"
            cmd = cmd & "commchk7     char(1)                   null,"
            cmd = cmd & "commchk8     char(1)                   null,"
            cmd = cmd & "commchk9     char(1)                   null,"
            cmd = cmd & "commchk10    char(1)                   null,"
            cmd = cmd & "commtxt1     " & str_varchar & "(255)   null,"
            cmd = cmd & "commtxt2     " & str_varchar & "(255)   null,"
            cmd = cmd & "commtxt3     " & str_varchar & "(255)   null,"
            cmd = cmd & "commtxt4     " & str_varchar & "(255)   null,"
            cmd = cmd & "commtxt5     " & str_varchar & "(255)   null,"
            ' This single piece ends the column list: a tab as the name/type gap, then the closing
            ' parenthesis. A new column must be added before it, with a comma after the previous
            ' definition.
            cmd = cmd & "commadesrc" & vbTab & "char(30)    null   )"
            ' As in audit_dues, str_tablespdata follows the closing parenthesis and must be text
            ' the dialect accepts at the end of CREATE TABLE.
            cmd = cmd & str_tablespdata
            
            ' DoEvents processes pending window messages before the blocking ODBC call, so the
            ' form can repaint. Any event handlers fired here run while cmd already holds the
            ' finished statement and before it is executed.
            Application.DoEvents()
            ' SQLExecDirect executes the whole CREATE TABLE text on ghstmt in one call, with
            ' Len(cmd) as its length.
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            Else
                ' In this sub, SQLFreeStmt with SQL_CLOSE runs only in the branch where the create
                ' did not return SQL_ERROR. After an error, DescribeError is the last call made on
                ' ghstmt here.
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            End If
        End If
        
    End Sub
	
End Module
