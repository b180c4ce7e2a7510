' Builds and runs CREATE TABLE statements for three tables, solicitations, serialreceipt and
' serialreceipt_payment, through ODBC calls on the shared statement handle ghstmt. Each routine
' assembles its DDL piece by piece in the module-level cmd string. It splices in type-name strings
' (str_numeric, str_money, str_date, str_varchar, str_identity) and a trailing str_tablespdata
' clause held elsewhere in the module, so the column layout stays fixed while the type spelling
' comes from those shared values. An SQL_ERROR result is reported through DescribeError with ghdbc
' and ghstmt, and SQLFreeStmt with SQL_CLOSE closes the statement before the handle is used again.
' Only the solicitations routine can go on to insert one placeholder row, and only when creation
' did not fail and the mnuBlanks menu item on Form1 is checked.
Option Strict Off
Option Explicit On
Partial Module Profiles
    ''' <summary>
    ''' Creates the solicitations table and, when asked through the menu, seeds it with one blank
    ''' row.
    ''' </summary>
    Function solicitations_create(Optional ByRef ctype_Renamed As Short = 0) As Short
        cmd = "create table solicitations( "
        ' Every column fragment ends with a comma except the last one (sol_accnt), because the
        ' closing parenthesis is appended straight after it; adding a column after sol_accnt means
        ' adding a comma to that line first.
        cmd = cmd & "sol_code                        char(6)               not null,"
        cmd = cmd & "sol_val                         char(65)              null    ,"
        cmd = cmd & "sol_type                        char(6)               not null,"
        cmd = cmd & "sol_pieces                      " & str_numeric & "(10,0)         not null," '0
        cmd = cmd & "sol_cost                        " & str_money & "                 not null," '0
        cmd = cmd & "sol_ldate                       " & str_date & "               null    ,"
        cmd = cmd & "sol_print                       " & str_money & "                 not null," '0
        cmd = cmd & "sol_other                       " & str_money & "                 not null," '0
        cmd = cmd & "sol_postge                      " & str_money & "                 not null," '0
        cmd = cmd & "sol_tlcost                      " & str_money & "                 not null," '0
        cmd = cmd & "sol_dprint                      " & str_date & "               null    ,"
        cmd = cmd & "sol_dother                      " & str_date & "               null    ,"
        cmd = cmd & "sol_dpostg                      " & str_date & "               null    ,"
        cmd = cmd & "sol_amt1                        " & str_money & "                 not null," '0
        cmd = cmd & "sol_amt2                        " & str_money & "                 not null," '0
        ' The four mgp/agp counts are not null like the money columns, but the blank row below
        ' fills them with 67108863 rather than 0.
        cmd = cmd & "sol_mgp1                        " & str_numeric & "(10,0)         not null,"
        cmd = cmd & "sol_mgp2                        " & str_numeric & "(10,0)         not null,"
        cmd = cmd & "sol_agp1                        " & str_numeric & "(10,0)         not null,"
        cmd = cmd & "sol_agp2                        " & str_numeric & "(10,0)         not null,"
        cmd = cmd & "sol_date                        " & str_date & "               null    ,"
        cmd = cmd & "sol_user                        " & str_varchar & "(30)           null    ,"
        cmd = cmd & "sol_ugrp                        char(1)               null    ,"
        cmd = cmd & "sol_active                      char(1)               null    ,"
        cmd = cmd & "sol_managr                      char(50)              null    ,"
        cmd = cmd & "sol_close                       " & str_date & "               null    ,"
        cmd = cmd & "sol_camp                        char(6)               not null,"
        cmd = cmd & "sol_campyr                      char(4)               null    ,"
        cmd = cmd & "sol_mand                        char(1)               not null,"
        cmd = cmd & "sol_comm                        " & str_varchar & "(255)          null,"
        cmd = cmd & "sol_div                         char(6)               not null,    "
        cmd = cmd & "sol_benflg                      char(1)               not null,"
        cmd = cmd & "sol_benopt                      char(1)               not null,"
        cmd = cmd & "sol_pubflg                      char(1)               not null,"
        cmd = cmd & "sol_pubopt                      char(1)               not null,"
        cmd = cmd & "sol_accnt                       " & str_varchar & "(30) null"
        cmd = cmd & ")  "
        ' str_tablespdata is appended after the closing parenthesis, so whatever it holds lands
        ' after the column list of the statement.
        cmd = cmd & str_tablespdata

        ' Len(cmd) passes the length of the whole statement; only SQL_ERROR counts as failure, so
        ' any other return code goes to the Else branch.
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            ' Closes the DDL statement on the shared handle so the insert below starts on a closed
            ' statement.
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            ' The blank row is written only when creation did not fail and mnuBlanks is checked; a
            ' failed create never inserts.
            If Form1.DefInstance.mnuBlanks.Checked = True Then
                ' The column list names every not null column. The nine nullable columns it leaves
                ' out (sol_ldate, sol_dprint, sol_dother, sol_dpostg, sol_managr, sol_close,
                ' sol_campyr, sol_comm, sol_accnt) are left null.
                cmd = "insert into solicitations"
                cmd = cmd & "(sol_code,sol_val,sol_type,"
                cmd = cmd & "sol_pieces,sol_cost,sol_print,sol_other,sol_postge,sol_tlcost,"
                cmd = cmd & "sol_amt1,sol_amt2,sol_mgp1,sol_mgp2,"
                cmd = cmd & "sol_agp1,sol_agp2,sol_date,sol_user,sol_ugrp,sol_active,"
                cmd = cmd & "sol_camp,sol_mand,sol_div,"
                cmd = cmd & "sol_benflg,sol_benopt,sol_pubflg,sol_pubopt"
                cmd = cmd & ")"
                cmd = cmd & "values"
                ' Values pair with columns by position: sol_code, sol_val and sol_type each get a
                ' single space, and the next line gives the six piece and cost columns 0.
                cmd = cmd & "(' ',' ',' ',"
                cmd = cmd & "0,0,0,0,0,0,"
                ' Traced by position: sol_amt1 and sol_amt2 get 0, and sol_mgp1, sol_mgp2,
                ' sol_agp1 and sol_agp2 each get 67108863, eight digits, which fits numeric(10,0).
                ' sol_date gets whatever literal str_df_date holds, then sol_user gets 'conv',
                ' sol_ugrp 'A' and sol_active 'Y'.
                cmd = cmd & "0,0,67108863,67108863,67108863,67108863," & str_df_date & ",'conv','A','Y',"
                cmd = cmd & "' ','N',' ',"
                ' sol_benflg, sol_benopt, sol_pubflg and sol_pubopt all get 'N', as sol_mand does
                ' on the line above.
                cmd = cmd & "'N','N','N','N'"
                cmd = cmd & ")"
                retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                ' An insert failure is reported, but the statement is not closed here, so ghstmt
                ' is left in whatever state the insert produced.
                If retcode = SQL_ERROR Then DescribeError(ghdbc, ghstmt)
            End If
        End If
    End Function
    ''' <summary>
    ''' Creates serialreceipt with no seed row; unlike solicitations_create, the statement is closed
    ''' after the execute whether or not it failed.
    ''' </summary>
    Sub serialreceipt_create()
        cmd = " Create table serialreceipt ("
        ' sreckey alone is marked with str_identity, placed between its numeric(13,0) type and not
        ' null.
        cmd = cmd & " sreckey       " & str_numeric & "(13,0) " & str_identity & " not null,"
        cmd = cmd & " srecid        char(10)          not null    ,"
        cmd = cmd & " srecdoc       char(1)               null    ,"
        cmd = cmd & " srecdate      " & str_date & "      null    ,"
        cmd = cmd & " srecuserid    " & str_varchar & "(30)           null    ,"
        cmd = cmd & " srecugroup    char(1)               null    ,"
        ' vbTab is only whitespace inside the DDL text and does not change the column definition.
        cmd = cmd & " srecprefix  char(4)" & vbTab & "     not null, "
        cmd = cmd & " srecnumber  char(10)     not null,   "
        cmd = cmd & " srecamount  " & str_money & "         not null, "
        cmd = cmd & " srectotal   " & str_money & "         not null, "
        cmd = cmd & " srecnonttl  " & str_money & "         not null, "
        cmd = cmd & " srecmindte  " & str_date & "     null, "
        cmd = cmd & " srecmaxdte  " & str_date & "     null, "
        cmd = cmd & " srecyear    char(4)      null,  "
        cmd = cmd & " sreccount   " & str_numeric & "(8,0)      not null, "
        cmd = cmd & " srecgendte  " & str_date & "     null, "
        cmd = cmd & " srecprntdt  " & str_date & "     null, "
        cmd = cmd & " srecprntct  " & str_numeric & "(8,0)      not null, "
        cmd = cmd & " srecvoid    char(1)      not null, "
        cmd = cmd & " srecrunnmb  char(10)      not null, "
        cmd = cmd & " srecmanual  char(1)      not null, "
        cmd = cmd & " srecsource       char(6)           not null,"
        cmd = cmd & " srecfnum         char(2)               null,"
        cmd = cmd & " sreccrdate       " & str_date & "              null,"
        cmd = cmd & " sreccruser       " & str_varchar & "(30)           null    ,"
        cmd = cmd & " sreccomm         " & str_varchar & "(4000)         null,"
        cmd = cmd & " srecdate1        " & str_date & "              null,"
        cmd = cmd & " srecdate2        " & str_date & "              null,"
        cmd = cmd & " srecmny1         " & str_money & "                 null,"
        cmd = cmd & " srecmny2         " & str_money & "                 null,"
        cmd = cmd & " srecnum1         " & str_numeric & " (10,0)        null,"
        cmd = cmd & " srecnum2         " & str_numeric & " (10,0)        null,"
        cmd = cmd & " srecyesno        char(1)           not null,"
        cmd = cmd & " sreclook1        char(6)               null,"
        cmd = cmd & " sreclook2        char(6)               null,"
        cmd = cmd & " sreclook3        char(6)               null,"

        ' From srectext on, the fragments lack a leading space; the comma that ends each earlier
        ' fragment still separates the definitions, so the statement parses the same.
        cmd = cmd & " srectext         " & str_varchar & " (255)         null,"
        ' The numbered groups continue the 1 and 2 columns above, up to 12. The date names switch
        ' to "dte" from 10 onward (srecdte10 to srecdte12), so code reading them must use these
        ' exact spellings.
        cmd = cmd & "srecdate3    " & str_date & "   null,"
        cmd = cmd & "srecdate4    " & str_date & "   null,"
        cmd = cmd & "srecdate5    " & str_date & "   null,"
        cmd = cmd & "srecdate6    " & str_date & "   null,"
        cmd = cmd & "srecdate7    " & str_date & "   null,"
        cmd = cmd & "srecdate8    " & str_date & "   null,"
        cmd = cmd & "srecdate9    " & str_date & "   null,"
        cmd = cmd & "srecdte10    " & str_date & "   null,"
        cmd = cmd & "srecdte11    " & str_date & "   null,"
        cmd = cmd & "srecdte12    " & str_date & "   null,"

        cmd = cmd & "srecmny3     " & str_money & "   null,"
        cmd = cmd & "srecmny4     " & str_money & "   null,"
        cmd = cmd & "srecmny5     " & str_money & "   null,"
        cmd = cmd & "srecmny6     " & str_money & "   null,"
        cmd = cmd & "srecmny7     " & str_money & "   null,"
        cmd = cmd & "srecmny8     " & str_money & "   null,"
        cmd = cmd & "srecmny9     " & str_money & "   null,"
        cmd = cmd & "srecmny10    " & str_money & "   null,"
        cmd = cmd & "srecmny11    " & str_money & "   null,"
        cmd = cmd & "srecmny12    " & str_money & "   null,"

        cmd = cmd & "srecnum3     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "srecnum4     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "srecnum5     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "srecnum6     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "srecnum7     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "srecnum8     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "srecnum9     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "srecnum10    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "srecnum11    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "srecnum12    " & str_numeric & "(10,0)   null,"

        ' All ten check columns are char(1) not null with no default given here, so every insert
        ' into serialreceipt must supply srecchk1 through srecchk10, along with srecyesno and the
        ' other not null columns.
        cmd = cmd & "srecchk1     char(1)     not null,"
        cmd = cmd & "srecchk2     char(1)     not null,"
        cmd = cmd & "srecchk3     char(1)     not null,"
        cmd = cmd & "srecchk4     char(1)     not null,"
        cmd = cmd & "srecchk5     char(1)     not null,"
        cmd = cmd & "srecchk6     char(1)     not null,"
        cmd = cmd & "srecchk7     char(1)     not null,"
        cmd = cmd & "srecchk8     char(1)     not null,"
        cmd = cmd & "srecchk9     char(1)     not null,"
        cmd = cmd & "srecchk10    char(1)     not null,"

        cmd = cmd & "srectxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "srectxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "srectxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "srectxt4     " & str_varchar & "(255)   null,"
        ' srectxt5 is the last column and so carries no trailing comma before the closing
        ' parenthesis.
        cmd = cmd & "srectxt5     " & str_varchar & "(255)   null"


        cmd = cmd & " ) "
        cmd = cmd & str_tablespdata

        ' Only SQL_ERROR triggers DescribeError; the close on the next line runs in either case,
        ' so ghstmt is closed for the next routine even after a failed create.
        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
    End Sub

    ''' <summary>
    ''' Creates serialreceipt_payment using the same execute, report and close pattern as
    ''' serialreceipt_create, with no seed row.
    ''' </summary>
    Sub serialreceipt_payment_create()

        cmd = " Create table serialreceipt_payment ("
        ' spaykey is the identity column here, with the same numeric(13,0) type and str_identity
        ' placement as sreckey.
        cmd = cmd & " spaykey       " & str_numeric & "(13,0) " & str_identity & " not null,"
        cmd = cmd & " spayid        char(10)          not null    ,"
        cmd = cmd & " spaydoc       char(1)               null    ,"
        cmd = cmd & " spaydate      " & str_date & "      null    ,"
        cmd = cmd & " spayuserid    " & str_varchar & "(30)           null    ,"
        cmd = cmd & " spayugroup    char(1)               null    ,"
        ' spaylnkfil and spaylnkkey pair a two-character code with a numeric(13,0) key. No foreign
        ' key is declared in this DDL, so keeping the values matched is up to the code that writes
        ' rows.
        cmd = cmd & " spaylnkfil  char(2)       not null,"
        cmd = cmd & " spaylnkkey  " & str_numeric & "(13,0) not null,"
        cmd = cmd & " spaytype    char(6)       not null, "
        ' spayrctky has the same numeric(13,0) type as serialreceipt.sreckey, and spayrctnm the
        ' same char(10) width as srecnumber. No constraint in this DDL links them.
        cmd = cmd & " spayrctky  " & str_numeric & "(13,0) not null,"
        cmd = cmd & " spayrctnm  char(10)      null,    "
        cmd = cmd & " spayamount " & str_money & "         not null,"
        cmd = cmd & " spayrctamt " & str_money & "         not null,"
        cmd = cmd & " spaynonrct " & str_money & "         not null,"
        cmd = cmd & " spayjrnlfl char(1)       not null,  "
        cmd = cmd & " spaysource       char(6)           not null,"
        cmd = cmd & " spayfnum         char(2)               null,"
        cmd = cmd & " spaycrdate       " & str_date & "      null,"
        cmd = cmd & " spaycruser       " & str_varchar & "(30)   null    ,"
        cmd = cmd & " spaycomm         " & str_varchar & "(4000) null,"
        ' spaypaykey is the last column, so it has no trailing comma; like the other key columns
        ' it is not null.
        cmd = cmd & " spaypaykey  " & str_numeric & "(13,0) not null"
        cmd = cmd & " ) "
        cmd = cmd & str_tablespdata

        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
    End Sub

End Module
