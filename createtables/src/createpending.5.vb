' Builds and runs the CREATE TABLE statements for three pending tables, and each sub takes the
' same path. It first reassigns the shared cmd string, so no text from an earlier call carries
' into the next statement. It then appends one column definition per fragment, closes the list
' with a primary key on the identity key column, and appends the storage suffix. It runs the
' statement once through ODBC on the global statement handle and, unless the driver reports
' SQL_ERROR, closes that statement and calls grant_default_tables with the table name. Column
' types, identity and nullability text come from the str_ tokens rather than literals, so the SQL
' produced depends on their values when the sub runs.
Imports Microsoft.VisualBasic.Compatibility

Partial Module createpending


    ''' <summary>
    ''' Creates research_source_pending. The statement is built in cmd, and cmd, retcode and ghstmt
    ''' are all shared with the other two subs.
    ''' </summary>
    Public Sub research_source_pending_create()

        ' Assigning rather than appending starts a fresh statement, and every later fragment
        ' relies on this opening parenthesis being present.
        cmd = " create table research_source_pending("
        cmd = cmd & " reskey                          " & str_numeric & "(13,0)         " & str_identity & " not null,"
        cmd = cmd & " resid                           char(10)              null    ,"
        cmd = cmd & " resdoc                          char(1)               null,"
        cmd = cmd & " resdate                         " & str_date & "               null,"
        ' No literal null or not null is written for this column; its nullability comes only from
        ' str_SQLNull before the default clause and str_OracleNull after it. The default
        ' expression is str_df_user, spliced inside default(...).
        cmd = cmd & " resuserid                       " & str_varchar & "(30) " & str_SQLNull & " default(" & str_df_user & ") " & str_OracleNull & ","
        cmd = cmd & " resusergrp                      char(1)               null,"
        cmd = cmd & " reschecked                      char(1)               null,"
        cmd = cmd & " rescheckdt                      " & str_date & "               null    ,"
        cmd = cmd & " resinfofnd                      char(1)               null,"
        cmd = cmd & " resresourc                      char(6)               null,"
        cmd = cmd & " resrefdate                      " & str_date & "               null    ,"
        cmd = cmd & " resissue                        " & str_varchar & "(10)           null    ,"
        cmd = cmd & " resvol                          " & str_varchar & "(10)           null    ,"
        cmd = cmd & " respage                         " & str_varchar & "(10)           null    ,"
        cmd = cmd & " resname                         " & str_varchar & "(50)           null    ,"
        cmd = cmd & " resreqdate                      " & str_date & "               null    ,"
        cmd = cmd & " resreqby                        " & str_varchar & "(50)           null    ,"
        cmd = cmd & " rescompdt                       " & str_date & "               null    ,"
        cmd = cmd & " resdonrkey                      " & str_numeric & "(13,0)         null,"
        cmd = cmd & " respoint                        " & str_numeric & "(10,0)                   null    ,"
        cmd = cmd & " resfnum                         char(2)               null,"
        cmd = cmd & " rescrdate                       " & str_date & "               null,"
        ' This is the widest text column in the table; the fixed-name varchar columns elsewhere in
        ' the table use 10, 30, 50 or 255.
        cmd = cmd & " rescomm                         " & str_varchar & "(4000)          null    ,"
       cmd = cmd & " ressource                       char(6)               null," 
        cmd = cmd & " resdate1                        " & str_date & "      null,"
        cmd = cmd & " resdate2                        " & str_date & "      null,"
        cmd = cmd & " resmny1                         " & str_money & "     null,"
        cmd = cmd & " resmny2                         " & str_money & "     null,"
        ' str_numeric is followed by a space before the precision, giving text such as "<type>
        ' (10,0)". SQL treats that whitespace as insignificant, so it matches the spacing-free
        ' form used further down.
        cmd = cmd & " resnum1                         " & str_numeric & " (10,0) null,"
        cmd = cmd & " resnum2                         " & str_numeric & " (10,0) null,"
        cmd = cmd & " resyesno                        char(1)           null,"
        cmd = cmd & " reslook1                        char(6)               null,"
        cmd = cmd & " reslook2                        char(6)               null,"
        cmd = cmd & " reslook3                        char(6)               null,"
      ' The extra spaces after the comma are harmless because whitespace between column
      ' definitions is ignored.
      cmd = cmd & " restext                         " & str_varchar & " (255) null,   "
          cmd = cmd & " respend         char(1)                    null,"
        cmd = cmd & " resupkey        " & str_numeric & " (13,0) null,"

        ' These fragments have no leading space. The previous fragment ends with "null,", so the
        ' comma alone separates the tokens, and the resulting text reads "null,resdate3".
        cmd = cmd & "resdate3    " & str_date & "   null,"
        cmd = cmd & "resdate4    " & str_date & "   null,"
        cmd = cmd & "resdate5    " & str_date & "   null,"
        cmd = cmd & "resdate6    " & str_date & "   null,"
        cmd = cmd & "resdate7    " & str_date & "   null,"
        cmd = cmd & "resdate8    " & str_date & "   null,"
        cmd = cmd & "resdate9    " & str_date & "   null,"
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

        ' default('N') only fills the column when an insert omits it. Because the column is still
        ' declared null, an insert that passes NULL explicitly stores NULL, not 'N'.
        cmd = cmd & "reschk1     char(1) default('N')     null,"
        cmd = cmd & "reschk2     char(1) default('N')     null,"
        cmd = cmd & "reschk3     char(1) default('N')     null,"
        cmd = cmd & "reschk4     char(1) default('N')     null,"
        cmd = cmd & "reschk5     char(1) default('N')     null,"
        cmd = cmd & "reschk6     char(1) default('N')     null,"
        cmd = cmd & "reschk7     char(1) default('N')     null,"
        cmd = cmd & "reschk8     char(1) default('N')     null,"
        cmd = cmd & "reschk9     char(1) default('N')     null,"
        cmd = cmd & "reschk10    char(1) default('N')     null,"

        cmd = cmd & "restxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "restxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "restxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "restxt4     " & str_varchar & "(255)   null,"
        cmd = cmd & "restxt5     " & str_varchar & "(255)   null,"
        ' The gap between the name and the type is a tab character, which SQL accepts as
        ' whitespace. Because this is the last column, it keeps a trailing comma so the constraint
        ' clause can follow.
        cmd = cmd & "resadesrc	char(30)    null,"
        ' The constraint holds the only closing parenthesis of the column list. Anything appended
        ' after this line lands outside the table definition.
        cmd = cmd & " constraint pk_research_source_pending primary key (reskey))"


        ' The storage suffix goes after the closing parenthesis, where table-level clauses belong.
        ' Whatever str_tablespdata holds is sent exactly as is.
        cmd = cmd & str_tablespdata

        ' Len(cmd) passes the exact character count of the built statement as the text length. The
        ' statement runs directly, with no prepare step and no parameters.
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' Only SQL_ERROR counts as failure. Every other return code, including success with info,
        ' goes to the Else branch and so gets the close and grant steps.
        If retcode = ODBC32.SQL_ERROR Then
            ' On failure the error is reported through the connection and statement handles, and
            ' grant_default_tables is not called, so no grants are attempted on a table that may
            ' not exist.
            DescribeError(ghdbc, ghstmt)
        Else
            ' In the ODBC standard, option 0 of SQLFreeStmt is SQL_CLOSE. It closes any open
            ' cursor on ghstmt but keeps the handle allocated, so the next create sub can reuse
            ' it.
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)

            Call createtables.grant_default_tables("research_source_pending")

        End If

    End Sub

    ''' <summary>
    ''' Creates demogrph_pending using the same build, execute, close and grant sequence as
    ''' research_source_pending_create, with demo-prefixed columns.
    ''' </summary>
    Public Sub demogrph_pending_create()

        ' Reassigning cmd throws away the statement left over from any earlier sub.
        cmd = " create table demogrph_pending("
        cmd = cmd & " demokey                         " & str_numeric & "(13,0)         " & str_identity & " not null,"
        cmd = cmd & " demoid                          char(10)               null,"
        cmd = cmd & " demodoc                         char(1)               null    ,"
        cmd = cmd & " demodate                        " & str_date & "               null    ,"
        ' As in the other tables, the user column's nullability comes only from the two null
        ' tokens placed around the default clause.
        cmd = cmd & " demouserid                      " & str_varchar & "(30) " & str_SQLNull & " default(" & str_df_user & ") " & str_OracleNull & ","
        cmd = cmd & " demougroup                      char(1)                null    ,"
        cmd = cmd & " demotype                        char(6)                null,"
        cmd = cmd & " demovalue                       char(25)               null    ,"
        cmd = cmd & " demortngco                      char(6)                null,"
        cmd = cmd & " demordate                       " & str_date & "       null    ,"
        cmd = cmd & " demosegmnt                      char(6)                null,"
        cmd = cmd & " demosource                      char(6)                null,"
        cmd = cmd & " demopoint                       " & str_numeric & "(10,0)      null    ,"
        cmd = cmd & " demofnum                        char(2)                null    ,"
        cmd = cmd & " democrdate                      " & str_date & "       null    ,"

        cmd = cmd & " democomm                        " & str_varchar & "(4000)      null,"
        cmd = cmd & " demodate1                        " & str_date & "      null,"
        cmd = cmd & " demodate2                        " & str_date & "      null,"
        cmd = cmd & " demomny1                         " & str_money & "     null,"
        cmd = cmd & " demomny2                         " & str_money & "     null,"
        cmd = cmd & " demonum1                         " & str_numeric & " (10,0) null,"
        cmd = cmd & " demonum2                         " & str_numeric & " (10,0) null,"
        cmd = cmd & " demoyesno                        char(1)               null,"
        cmd = cmd & " demolook1                        char(6)               null,"
        cmd = cmd & " demolook2                        char(6)               null,"
        cmd = cmd & " demolook3                        char(6)               null,"
        cmd = cmd & " demotext                         " & str_varchar & " (255)  null,"
        cmd = cmd & " demojntid                        char(10)                   null,   "
        cmd = cmd & " demojntkey                       " & str_numeric & " (13,0) null,   "
                cmd = cmd & " demopend         char(1)                    null,"
             cmd = cmd & " demoupkey        " & str_numeric & " (13,0) null,"
        ' From here on the fragments start without a space and rely on the preceding comma to
        ' separate tokens.
        cmd = cmd & "demodate3    " & str_date & "   null,"
        cmd = cmd & "demodate4    " & str_date & "   null,"
        cmd = cmd & "demodate5    " & str_date & "   null,"
        cmd = cmd & "demodate6    " & str_date & "   null,"
        cmd = cmd & "demodate7    " & str_date & "   null,"
        cmd = cmd & "demodate8    " & str_date & "   null,"
        cmd = cmd & "demodate9    " & str_date & "   null,"
        ' The tenth to twelfth date columns are spelled demodte rather than demodate. Queries must
        ' use these exact names.
        cmd = cmd & "demodte10    " & str_date & "   null,"
        cmd = cmd & "demodte11    " & str_date & "   null,"
        cmd = cmd & "demodte12    " & str_date & "   null,"

        cmd = cmd & "demomny3     " & str_money & "   null,"
        cmd = cmd & "demomny4     " & str_money & "   null,"
        cmd = cmd & "demomny5     " & str_money & "   null,"
        cmd = cmd & "demomny6     " & str_money & "   null,"
        cmd = cmd & "demomny7     " & str_money & "   null,"
        cmd = cmd & "demomny8     " & str_money & "   null,"
        cmd = cmd & "demomny9     " & str_money & "   null,"
        cmd = cmd & "demomny10    " & str_money & "   null,"
        cmd = cmd & "demomny11    " & str_money & "   null,"
        cmd = cmd & "demomny12    " & str_money & "   null,"

        cmd = cmd & "demonum3     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "demonum4     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "demonum5     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "demonum6     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "demonum7     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "demonum8     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "demonum9     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "demonum10    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "demonum11    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "demonum12    " & str_numeric & "(10,0)   null,"

        ' Each check column defaults to 'N' only when an insert omits it; an explicit NULL is
        ' still allowed.
        cmd = cmd & "demochk1     char(1) default('N')     null,"
        cmd = cmd & "demochk2     char(1) default('N')     null,"
        cmd = cmd & "demochk3     char(1) default('N')     null,"
        cmd = cmd & "demochk4     char(1) default('N')     null,"
        cmd = cmd & "demochk5     char(1) default('N')     null,"
        cmd = cmd & "demochk6     char(1) default('N')     null,"
        cmd = cmd & "demochk7     char(1) default('N')     null,"
        cmd = cmd & "demochk8     char(1) default('N')     null,"
        cmd = cmd & "demochk9     char(1) default('N')     null,"
        cmd = cmd & "demochk10    char(1) default('N')     null,"

        cmd = cmd & "demotxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "demotxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "demotxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "demotxt4     " & str_varchar & "(255)   null,"
        cmd = cmd & "demotxt5     " & str_varchar & "(255)   null,"
      ' &= appends just as cmd = cmd & does in the surrounding lines.
      cmd &= " demoactive    char(1)                  NULL,"

        ' The tab between the name and the type is plain whitespace to SQL. The trailing comma is
        ' needed because the constraint clause comes next.
        cmd = cmd & " demoadesrc	char(30)                 null,"
        ' The constraint closes the column list, and the storage suffix is appended after it on
        ' the next line.
        cmd = cmd & " constraint pk_demogrph_pending primary key (demokey))"
        cmd = cmd & str_tablespdata

        ' The statement runs once, and its length is taken from Len(cmd).
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' Only SQL_ERROR stops the grants; every other return code counts as success.
        If retcode = ODBC32.SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            ' Closing the statement frees ghstmt for the next create sub before the grants run.
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            Call createtables.grant_default_tables("demogrph_pending")


        End If

    End Sub

    ''' <summary>
    ''' Creates customprospect_pending. It follows the same sequence as the other two subs, but its
    ''' columns are grouped differently and numbered in several runs.
    ''' </summary>
    Public Sub customprospect_pending_create()

        ' Unlike the other two subs, this opening string has no leading space, which makes no
        ' difference to the SQL.
        cmd = "create table customprospect_pending("
        ' + binds tighter than &, so "(13,0) " + str_identity is joined first. Because both
        ' operands are strings, the result is the same text that & would produce.
        cmd = cmd & " cprskey                          " & str_numeric & "(13,0) " + str_identity & " not null,"
        cmd = cmd & " cprsid                           char(10)                 null,"
        cmd = cmd & " cprsdoc                          char(1)                 null    ,"
        cmd = cmd & " cprsdate                         " & str_date & "        null    ,"
        cmd = cmd & " cprsuserid                       " & str_varchar & "(30) " & str_SQLNull & " default(" & str_df_user & ") " & str_OracleNull & ","
        cmd = cmd & " cprsugroup                       char(1)                 null    ,"

        cmd = cmd & " cprsmoney1       " & str_money & "       null,"
        cmd = cmd & " cprsmoney2       " & str_money & "       null,"
        cmd = cmd & " cprsmoney3       " & str_money & "       null,"


        cmd = cmd & " cprsdate1        " & str_date & "        null    ,"
        cmd = cmd & " cprsdate2        " & str_date & "        null    ,"
        cmd = cmd & " cprsdate3        " & str_date & "        null    ,"

        cmd = cmd & " cprsnum1         " & str_numeric & "(10,0) null,"
        cmd = cmd & " cprsnum2         " & str_numeric & "(10,0) null,"
        cmd = cmd & " cprsnum3         " & str_numeric & "(10,0) null,"

        cmd = cmd & " cprsflag1        char(1)                  null,"
        cmd = cmd & " cprsflag2        char(1)                  null,"
        cmd = cmd & " cprsflag3        char(1)                  null,"


        cmd = cmd & " cprslook1        char(6)                  null,"
        cmd = cmd & " cprslook2        char(6)                  null,"
        cmd = cmd & " cprslook3        char(6)                  null,"
        cmd = cmd & " cprslook4        char(6)                  null,"


        cmd = cmd & " cprstext1        " & str_varchar & "(255)  null,"
        cmd = cmd & " cprstext2        " & str_varchar & "(255)  null,"

        cmd = cmd & " cprssource       char(6)                    null,"
        cmd = cmd & " cprsfnum         char(2)                   null,"
        cmd = cmd & " cprscrdate       " & str_date & "          null,"

        cmd = cmd & " cprscomm         " & str_varchar & "(4000) null,"
        cmd = cmd & " cprstext3        " & str_varchar & "(255)  null,"

        ' cprspend and cprsupkey sit in the same position as respend/resupkey and
        ' demopend/demoupkey in the other two tables.
        cmd = cmd & " cprspend         char(1)                   null,"
                cmd = cmd & " cprsupkey        " & str_numeric & " (13,0) null,"
        cmd = cmd & "cprsdate4    " & str_date & "   null,"
        cmd = cmd & "cprsdate5    " & str_date & "   null,"
        cmd = cmd & "cprsdate6    " & str_date & "   null,"
        cmd = cmd & "cprsdate7    " & str_date & "   null,"
        cmd = cmd & "cprsdate8    " & str_date & "   null,"
        cmd = cmd & "cprsdate9    " & str_date & "   null,"
        cmd = cmd & "cprsdte10    " & str_date & "   null,"
        cmd = cmd & "cprsdte11    " & str_date & "   null,"
        cmd = cmd & "cprsdte12    " & str_date & "   null,"
        cmd = cmd & "cprsdte13    " & str_date & "   null,"

        ' This run starts at cprsmny3; there is no cprsmny1 or cprsmny2 in this statement.
        cmd = cmd & "cprsmny3     " & str_money & "   null,"
        cmd = cmd & "cprsmny4     " & str_money & "   null,"
        cmd = cmd & "cprsmny5     " & str_money & "   null,"
        cmd = cmd & "cprsmny6     " & str_money & "   null,"
        cmd = cmd & "cprsmny7     " & str_money & "   null,"
        cmd = cmd & "cprsmny8     " & str_money & "   null,"
        cmd = cmd & "cprsmny9     " & str_money & "   null,"
        cmd = cmd & "cprsmny10    " & str_money & "   null,"
        cmd = cmd & "cprsmny11    " & str_money & "   null,"
        cmd = cmd & "cprsmny12    " & str_money & "   null,"

        cmd = cmd & "cprsnum4     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cprsnum5     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cprsnum6     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cprsnum7     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cprsnum8     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cprsnum9     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cprsnum10    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cprsnum11    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cprsnum12    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cprsnum13    " & str_numeric & "(10,0)   null,"

        ' The check columns default to 'N' only on inserts that omit them; they remain nullable.
        cmd = cmd & "cprschk1     char(1) default('N')     null,"
        cmd = cmd & "cprschk2     char(1) default('N')     null,"
        cmd = cmd & "cprschk3     char(1) default('N')     null,"
        cmd = cmd & "cprschk4     char(1) default('N')     null,"
        cmd = cmd & "cprschk5     char(1) default('N')     null,"
        cmd = cmd & "cprschk6     char(1) default('N')     null,"
        cmd = cmd & "cprschk7     char(1) default('N')     null,"
        cmd = cmd & "cprschk8     char(1) default('N')     null,"
        cmd = cmd & "cprschk9     char(1) default('N')     null,"
        cmd = cmd & "cprschk10    char(1) default('N')     null,"

        cmd = cmd & "cprstxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "cprstxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "cprstxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "cprstxt4     " & str_varchar & "(255)   null,"
        cmd = cmd & "cprstxt5     " & str_varchar & "(255)   null"


        cmd = cmd & ",cprslook5    char(6)                   null,"
        cmd = cmd & "cprslook6    char(6)                    null,"
        cmd = cmd & "cprslook7    char(6)                    null,"


        ' The tab separates the name from the type, and the trailing comma lets the constraint
        ' clause follow.
        cmd = cmd & "cprsadesrc	char(30)    null,"

        ' The primary key on cprskey closes the column list. str_tablespdata is appended after it,
        ' just as in the other two tables.
        cmd = cmd & " constraint pk_customprospect_pending primary key (cprskey))"
        cmd = cmd & str_tablespdata

        ' The statement runs once on the shared ghstmt, and Len(cmd) gives its length.
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' On SQL_ERROR the error is reported and nothing else happens; every other return code
        ' falls through to the close and grant steps.
        If retcode = ODBC32.SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)

            Call createtables.grant_default_tables("customprospect_pending")

        End If

    End Sub

End Module
