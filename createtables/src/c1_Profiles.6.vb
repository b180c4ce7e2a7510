Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Module c1_Profiles

    ''' <summary>
    ''' Builds one ALTER TABLE statement on name for the rule set picked by ctype and runs it. 1
    ''' adds checks, 2 adds defaults, 3 adds foreign keys and 6 adds the primary key. Returns -1
    ''' when the statement runs and 0 when it fails.
    ''' </summary>
    Public Function name_constraints(ByRef [ctype] As Short) As Short
        ' cmd is shared at module level and is reset here, so no text from an earlier statement is
        ' carried over.
        cmd = "Alter table name "
        Dim nret As Short

        If [ctype] = 3 Then 'enable
            cmd = cmd & str_nocheck

            ' A foreign key needs the referenced column to be a primary or unique key. corebio and
            ' each lookup table must have that key before ctype 3 runs.
            cmd = cmd & " constraint fk_nameid     foreign key (nameid)     References corebio(coreid),"

            cmd = cmd & " constraint fk_namesource foreign key (namesource) References source_types(table_code),"
            cmd = cmd & " constraint fk_nametype   foreign key (nametype)   References name_types(table_code),"
            cmd = cmd & " constraint fk_namelook1 foreign  key (namelook1)  References name_lookup1(table_code),"
            cmd = cmd & " constraint fk_namelook2 foreign  key (namelook2)  References name_lookup2(table_code),"
            cmd = cmd & " constraint fk_namelook3 foreign  key (namelook3)  References name_lookup3(table_code),"
            cmd = cmd & " constraint fk_nameadesrc foreign  key (nameadesrc)  References ade_source(table_val),"
            ' Every clause but the last ends with a comma. A new clause goes above this one, or
            ' this line needs a comma added.
            cmd = cmd & " constraint fk_nametitle  foreign key (nametitle)  References titles(table_val)"

            cmd = cmd & paren
        ElseIf [ctype] = 1 Then 'create
            cmd = cmd & str_nocheck
            ' namedflag alone also allows 'D'. Its default 'N' fits the check.
            cmd = cmd & " constraint ck_namedflag  CHECK (namedflag in ('Y','N','D')),"
            cmd = cmd & " constraint ck_namekeyflg CHECK (namekeyflg in ('Y','N')),"

            ' namefnum may only hold '01', and its defaults on both servers are also '01'. Change
            ' all three together, or every row that takes the default breaks this check.
            cmd = cmd & " constraint ck_namefnum   CHECK (namefnum = '01'), "

            cmd = cmd & " constraint ck_nameflag1  CHECK (nameflag1 in ('N','Y')),"
            cmd = cmd & " constraint ck_nameflag2  CHECK (nameflag2 in ('N','Y')),"
            cmd = cmd & " constraint ck_nameflag3  CHECK (nameflag3 in ('N','Y')),"
            cmd = cmd & " constraint ck_nameflag4  CHECK (nameflag4 in ('N','Y')),"

            cmd = cmd & " constraint ck_namepend   CHECK (namepend  in ('N','Y')),"
            cmd = cmd & " constraint ck_namepubfl  CHECK (namepubfl  in ('Y','N')),"

            ' The Y/N checks here match the 'N' defaults added under ctype 2, so rows that take a
            ' default pass the check.
            cmd = cmd & " constraint ck_namechk1  CHECK (namechk1 in ('Y','N')),"
            cmd = cmd & " constraint ck_namechk2  CHECK (namechk2 in ('Y','N')),"
            cmd = cmd & " constraint ck_namechk3  CHECK (namechk3 in ('Y','N')),"
            cmd = cmd & " constraint ck_namechk4  CHECK (namechk4 in ('Y','N')),"
            cmd = cmd & " constraint ck_namechk5  CHECK (namechk5 in ('Y','N')),"
            cmd = cmd & " constraint ck_namechk6  CHECK (namechk6 in ('Y','N')),"
            cmd = cmd & " constraint ck_namechk7  CHECK (namechk7 in ('Y','N')),"
            cmd = cmd & " constraint ck_namechk8  CHECK (namechk8 in ('Y','N')),"
            cmd = cmd & " constraint ck_namechk9  CHECK (namechk9 in ('Y','N')),"
            cmd = cmd & " constraint ck_namechk10 CHECK (namechk10 in ('Y','N')),"
            cmd = cmd & " constraint ck_nameyesno  CHECK (nameyesno in ('Y','N'))"
            cmd = cmd & paren

        ElseIf [ctype] = 6 Then 'primary
            cmd = cmd & str_nocheck

            ' The primary key clause ends with paren2, not paren like the other rule sets.
            cmd = cmd & " constraint pk_name primary key " & str_nonclustered & " (namekey)"
            cmd = cmd & paren2

        ElseIf [ctype] = 2 Then
            'add defaults
            If Form1.DefInstance.Option1(3).Checked = True Then
                ' This branch runs when Option1(3) is checked. It uses the SQL Server form, with
                ' one named DEFAULT ... FOR constraint per column. The Else branch gives the same
                ' values in the Oracle MODIFY form, so a default changed here must be changed
                ' there too.
                cmd = cmd & str_nocheck

                cmd = cmd & " CONSTRAINT df_namedoc    DEFAULT ('N') FOR namedoc, "
                cmd = cmd & " CONSTRAINT df_namedate   DEFAULT (" & str_df_date & ") FOR namedate, "
                cmd = cmd & " CONSTRAINT df_nameuserid DEFAULT (" & str_df_user & ") FOR nameuserid, "
                cmd = cmd & " CONSTRAINT df_nameugroup DEFAULT (' ') FOR nameugroup, "
                ' nametitle defaults to a space but links to titles(table_val). A row that takes
                ' this default is only accepted once the keys are enabled if titles holds a ' '
                ' value.
                cmd = cmd & " CONSTRAINT df_nametitle  DEFAULT (' ') FOR nametitle, "
                cmd = cmd & " CONSTRAINT df_namelast   DEFAULT (' ') FOR namelast, "
                cmd = cmd & " CONSTRAINT df_namefirst  DEFAULT (' ') FOR namefirst, "
                cmd = cmd & " CONSTRAINT df_namemiddle DEFAULT (' ') FOR namemiddle, "
                cmd = cmd & " CONSTRAINT df_namesuffix DEFAULT (' ') FOR namesuffix, "
                ' nametype and namesource also default to a space under foreign keys. name_types
                ' and source_types need a ' ' code for rows that rely on these defaults.
                cmd = cmd & " CONSTRAINT df_nametype   DEFAULT (' ') FOR nametype, "
                cmd = cmd & " CONSTRAINT df_namekeyflg DEFAULT ('N') FOR namekeyflg, "
                cmd = cmd & " CONSTRAINT df_namesource DEFAULT (' ') FOR namesource, "
                cmd = cmd & " CONSTRAINT df_namedflag  DEFAULT ('N') FOR namedflag, "
                cmd = cmd & " CONSTRAINT df_namefnum   DEFAULT ('01') FOR namefnum, "
                cmd = cmd & " CONSTRAINT df_nameflag1  DEFAULT ('N') FOR nameflag1, "
                cmd = cmd & " CONSTRAINT df_nameflag2  DEFAULT ('N') FOR nameflag2, "
                cmd = cmd & " CONSTRAINT df_nameflag3  DEFAULT ('N') FOR nameflag3, "
                cmd = cmd & " CONSTRAINT df_nameflag4  DEFAULT ('N') FOR nameflag4, "
                cmd = cmd & " constraint df_nameyesno   DEFAULT ('N') for nameyesno,"

                cmd = cmd & " constraint df_namepend   DEFAULT ('N') for namepend,"
                cmd = cmd & " constraint df_namepubfl   DEFAULT ('N') for namepubfl,"

                cmd = cmd & " constraint df_namechk1   DEFAULT ('N') for namechk1,"
                cmd = cmd & " constraint df_namechk2   DEFAULT ('N') for namechk2,"
                cmd = cmd & " constraint df_namechk3   DEFAULT ('N') for namechk3,"
                cmd = cmd & " constraint df_namechk4   DEFAULT ('N') for namechk4,"
                cmd = cmd & " constraint df_namechk5   DEFAULT ('N') for namechk5,"
                cmd = cmd & " constraint df_namechk6   DEFAULT ('N') for namechk6,"
                cmd = cmd & " constraint df_namechk7   DEFAULT ('N') for namechk7,"
                cmd = cmd & " constraint df_namechk8   DEFAULT ('N') for namechk8,"
                cmd = cmd & " constraint df_namechk9   DEFAULT ('N') for namechk9,"
                cmd = cmd & " constraint df_namechk10  DEFAULT ('N') for namechk10,"

                ' The last default carries no comma. A new default goes above it, or this line
                ' needs a comma added.
                cmd = cmd & " CONSTRAINT df_namecrdate DEFAULT (" & str_df_date & ") FOR namecrdate "
            Else
                'add defaults
                cmd = cmd & " MODIFY ("

                ' Oracle form: defaults are column attributes inside one MODIFY list, without
                ' constraint names.
                cmd = cmd & " namedoc    DEFAULT ('N'),"
                cmd = cmd & " namedate   DEFAULT (" & str_df_date & ") ,"
                cmd = cmd & " nameuserid DEFAULT (" & str_df_user & ") ,"
                cmd = cmd & " nameugroup DEFAULT (' ') ,"
                cmd = cmd & " nametitle  DEFAULT (' ') ,"
                cmd = cmd & " namelast   DEFAULT (' ') ,"
                cmd = cmd & " namefirst  DEFAULT (' ') ,"
                cmd = cmd & " namemiddle DEFAULT (' ') ,"
                cmd = cmd & " namesuffix DEFAULT (' ') ,"
                cmd = cmd & " nametype   DEFAULT (' ') ,"
                cmd = cmd & " namekeyflg DEFAULT ('N') ,"
                cmd = cmd & " namesource DEFAULT (' ') ,"
                cmd = cmd & " namedflag  DEFAULT ('N') ,"
                cmd = cmd & " namefnum   DEFAULT ('01') ,"
                cmd = cmd & " nameflag1  DEFAULT ('N') ,"
                cmd = cmd & " nameflag2  DEFAULT ('N') ,"
                cmd = cmd & " nameflag3  DEFAULT ('N') ,"
                cmd = cmd & " nameflag4  DEFAULT ('N') ,"
                cmd = cmd & " nameyesno  DEFAULT ('N'),"

                cmd = cmd & " namepend   DEFAULT ('N'),"
                cmd = cmd & " namepubfl  DEFAULT ('N'),"

                cmd = cmd & " namechk1   DEFAULT ('N'),"
                cmd = cmd & " namechk2   DEFAULT ('N'),"
                cmd = cmd & " namechk3   DEFAULT ('N'),"
                cmd = cmd & " namechk4   DEFAULT ('N'),"
                cmd = cmd & " namechk5   DEFAULT ('N'),"
                cmd = cmd & " namechk6   DEFAULT ('N'),"
                cmd = cmd & " namechk7   DEFAULT ('N'),"
                cmd = cmd & " namechk8   DEFAULT ('N'),"
                cmd = cmd & " namechk9   DEFAULT ('N'),"
                cmd = cmd & " namechk10  DEFAULT ('N'),"
                ' The Oracle list closes its own parenthesis here, unlike the other branches,
                ' which end with paren.
                cmd = cmd & " namecrdate DEFAULT (" & str_df_date & ") )"

            End If
        End If

        ' Lets the form repaint and handle events before the ODBC call blocks while the statement
        ' runs.
        Application.DoEvents()
        ' Len(cmd) passes the length of the statement text.
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))

        ' -1 is SQL_ERROR. The error goes to DescribeError, and nret keeps its starting value of
        ' 0.
        If (retcode = -1) Then
            DescribeError(ghdbc, ghstmt)
        Else
            ' Option 0 is SQL_CLOSE. It closes any open cursor on the shared ghstmt so the next
            ' statement can use it. Only the success path makes this call.
            retcode = SQLFreeStmt(ghstmt, 0)
            nret = -1
        End If

        name_constraints = nret
    End Function

    ''' <summary>
    ''' Builds and runs one ALTER TABLE on serialreceipt, with the same ctype codes as
    ''' name_constraints.
    ''' </summary>
    Public Function serialreceipt_constraints(ByRef [ctype] As Short) As Short
        cmd = "Alter table serialreceipt "
        If [ctype] = 3 Then 'enable
            cmd = cmd & str_nocheck

            ' srecid must match an existing corebio.coreid once this key is in place.
            cmd = cmd & " constraint fk_srecid     foreign key (srecid)      References corebio(coreid),"

            cmd = cmd & " constraint fk_sreclook1 foreign  key (sreclook1)  References receipts_lookup1(table_code),"
            cmd = cmd & " constraint fk_sreclook2 foreign  key (sreclook2)  References receipts_lookup2(table_code),"
            cmd = cmd & " constraint fk_sreclook3 foreign  key (sreclook3)  References receipts_lookup3(table_code),"
            cmd = cmd & " constraint fk_srecsource foreign key (srecsource)  References source_types(table_code)"
            cmd = cmd & paren
        ElseIf [ctype] = 1 Then 'create
            cmd = cmd & str_nocheck

            ' Each Y/N check here has an 'N' default under ctype 2, which satisfies it.
            cmd = cmd & " constraint ck_srecyesno CHECK (srecyesno in ('Y','N')),"
            cmd = cmd & " constraint ck_srecchk1  CHECK (srecchk1 in ('Y','N')),"
            cmd = cmd & " constraint ck_srecchk2  CHECK (srecchk2 in ('Y','N')),"
            cmd = cmd & " constraint ck_srecchk3  CHECK (srecchk3 in ('Y','N')),"
            cmd = cmd & " constraint ck_srecchk4  CHECK (srecchk4 in ('Y','N')),"
            cmd = cmd & " constraint ck_srecchk5  CHECK (srecchk5 in ('Y','N')),"
            cmd = cmd & " constraint ck_srecchk6  CHECK (srecchk6 in ('Y','N')),"
            cmd = cmd & " constraint ck_srecchk7  CHECK (srecchk7 in ('Y','N')),"
            cmd = cmd & " constraint ck_srecchk8  CHECK (srecchk8 in ('Y','N')),"
            cmd = cmd & " constraint ck_srecchk9  CHECK (srecchk9 in ('Y','N')),"
            cmd = cmd & " constraint ck_srecchk10 CHECK (srecchk10 in ('Y','N')),"
            ' srecfnum may only hold '43', and its defaults on both servers are also '43'. Change
            ' all three together, or rows that take the default fail this check.
            cmd = cmd & " CONSTRAINT ck_srecfnum  CHECK (srecfnum = '43') "
            cmd = cmd & paren

        ElseIf [ctype] = 6 Then 'primary
            cmd = cmd & str_nocheck

            cmd = cmd & " constraint pk_serialreceipt primary key " & str_nonclustered & " (sreckey) "
            cmd = cmd & paren2

        ElseIf [ctype] = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck


                cmd = cmd & " CONSTRAINT df_srecdoc     DEFAULT ('N')  FOR srecdoc, "
                cmd = cmd & " CONSTRAINT df_srecdate    DEFAULT (" & str_df_date & ")    FOR srecdate, "
                cmd = cmd & " CONSTRAINT df_srecuserid  DEFAULT (" & str_df_user & ")    FOR srecuserid, "
                cmd = cmd & " CONSTRAINT df_srecugroup  DEFAULT (' ')  FOR srecugroup, "
                cmd = cmd & " CONSTRAINT df_srecnumber  DEFAULT (' ')  FOR srecnumber,"
                ' Amounts, totals and counts default to 0 rather than a space.
                cmd = cmd & " CONSTRAINT df_srecamount  DEFAULT (0)  FOR srecamount,"
                cmd = cmd & " CONSTRAINT df_srectotal   DEFAULT (0)  FOR srectotal,"
                cmd = cmd & " CONSTRAINT df_srecnonttl  DEFAULT (0)  FOR srecnonttl,"
                cmd = cmd & " CONSTRAINT df_sreccount   DEFAULT (0)  FOR sreccount,"
                cmd = cmd & " CONSTRAINT df_srecprntct  DEFAULT (0)  FOR srecprntct,"
                cmd = cmd & " CONSTRAINT df_srecvoid    DEFAULT ('N')  FOR srecvoid,"
                cmd = cmd & " CONSTRAINT df_srecrunnmb  DEFAULT (' ')  FOR srecrunnmb,"
                cmd = cmd & " CONSTRAINT df_srecmanual  DEFAULT ('N')  FOR srecmanual,"
                ' srecsource defaults to a space but links to source_types(table_code), so that
                ' table needs a ' ' code for rows that take the default.
                cmd = cmd & " CONSTRAINT df_srecsource  DEFAULT (' ')  FOR srecsource, "
                cmd = cmd & " CONSTRAINT df_srecfnum    DEFAULT ('43') FOR srecfnum, "
                cmd = cmd & " constraint df_srecyesno   DEFAULT ('N') for srecyesno,"
                cmd = cmd & " constraint df_srecchk1   DEFAULT ('N') for srecchk1,"
                cmd = cmd & " constraint df_srecchk2   DEFAULT ('N') for srecchk2,"
                cmd = cmd & " constraint df_srecchk3   DEFAULT ('N') for srecchk3,"
                cmd = cmd & " constraint df_srecchk4   DEFAULT ('N') for srecchk4,"
                cmd = cmd & " constraint df_srecchk5   DEFAULT ('N') for srecchk5,"
                cmd = cmd & " constraint df_srecchk6   DEFAULT ('N') for srecchk6,"
                cmd = cmd & " constraint df_srecchk7   DEFAULT ('N') for srecchk7,"
                cmd = cmd & " constraint df_srecchk8   DEFAULT ('N') for srecchk8,"
                cmd = cmd & " constraint df_srecchk9   DEFAULT ('N') for srecchk9,"
                cmd = cmd & " constraint df_srecchk10  DEFAULT ('N') for srecchk10,"

                ' sreccruser and srecuserid both take str_df_user as their default.
                cmd = cmd & " CONSTRAINT df_sreccruser DEFAULT (" & str_df_user & ")    FOR sreccruser, "
                cmd = cmd & " CONSTRAINT df_sreccrdate DEFAULT (" & str_df_date & ")    FOR sreccrdate "
            Else
                'add defaults
                cmd = cmd & " MODIFY ("

                cmd = cmd & " srecdoc     DEFAULT ('N'),"
                cmd = cmd & " srecdate    DEFAULT (" & str_df_date & "),"
                cmd = cmd & " srecuserid  DEFAULT (" & str_df_user & "),"
                cmd = cmd & " srecugroup  DEFAULT (' '),"
                cmd = cmd & " srecnumber  DEFAULT (' '),"
                cmd = cmd & " srecamount  DEFAULT (0),"
                cmd = cmd & " srectotal   DEFAULT (0),"
                cmd = cmd & " srecnonttl  DEFAULT (0),"
                cmd = cmd & " sreccount   DEFAULT (0),"
                cmd = cmd & " srecprntct  DEFAULT (0),"
                cmd = cmd & " srecvoid    DEFAULT ('N'),"
                cmd = cmd & " srecrunnmb  DEFAULT (' '),"
                cmd = cmd & " srecmanual  DEFAULT ('N'),"
                cmd = cmd & " srecsource  DEFAULT (' '),"
                cmd = cmd & " srecfnum    DEFAULT ('43'),"
                cmd = cmd & " srecyesno   DEFAULT ('N'),"
                cmd = cmd & " srecchk1   DEFAULT ('N'),"
                cmd = cmd & " srecchk2   DEFAULT ('N'),"
                cmd = cmd & " srecchk3   DEFAULT ('N'),"
                cmd = cmd & " srecchk4   DEFAULT ('N'),"
                cmd = cmd & " srecchk5   DEFAULT ('N'),"
                cmd = cmd & " srecchk6   DEFAULT ('N'),"
                cmd = cmd & " srecchk7   DEFAULT ('N'),"
                cmd = cmd & " srecchk8   DEFAULT ('N'),"
                cmd = cmd & " srecchk9   DEFAULT ('N'),"
                cmd = cmd & " srecchk10  DEFAULT ('N'),"
                cmd = cmd & " sreccruser DEFAULT (" & str_df_user & "),"
                ' The Oracle list closes its own parenthesis here.
                cmd = cmd & " sreccrdate  DEFAULT (" & str_df_date & ") )"

            End If
        End If

        Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))

        ' A failing statement is reported through DescribeError. Only the success path calls
        ' SQLFreeStmt.
        If (retcode = -1) Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, 0)
        End If

    End Function

    ''' <summary>
    ''' Builds and runs one ALTER TABLE on serialreceipt_payment, with the same ctype codes as
    ''' name_constraints.
    ''' </summary>
    Public Function serialreceipt_payment_constraints(ByRef [ctype] As Short) As Short
        cmd = "Alter table serialreceipt_payment "
        If [ctype] = 3 Then 'enable
            cmd = cmd & str_nocheck

            ' spayid must match an existing corebio.coreid once this key is in place.
            cmd = cmd & " constraint fk_spayid     foreign key (spayid)      References corebio(coreid),"

            cmd = cmd & " constraint fk_spaysource foreign key (spaysource)  References source_types(table_code)"
            cmd = cmd & paren
        ElseIf [ctype] = 1 Then 'create
            cmd = cmd & str_nocheck
            ' spayfnum may only hold '44', and its defaults on both servers are also '44'. Change
            ' all three together.
            cmd = cmd & " CONSTRAINT ck_spayfnum    CHECK (spayfnum = '44') "
            cmd = cmd & paren

        ElseIf [ctype] = 6 Then 'primary
            cmd = cmd & str_nocheck

            cmd = cmd & " constraint pk_serialreceipt_payment primary key " & str_nonclustered & " (spaykey) "
            cmd = cmd & paren2

        ElseIf [ctype] = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck

                cmd = cmd & " CONSTRAINT df_spaydoc     DEFAULT ('N')  FOR spaydoc, "
                cmd = cmd & " CONSTRAINT df_spaydate    DEFAULT (" & str_df_date & ")    FOR spaydate, "
                cmd = cmd & " CONSTRAINT df_spayuserid  DEFAULT (" & str_df_user & ")    FOR spayuserid, "
                cmd = cmd & " CONSTRAINT df_spayugroup  DEFAULT (' ')  FOR spayugroup, "
                ' The link and key columns default to 0 rather than a space.
                cmd = cmd & " CONSTRAINT df_spaylnkkey  DEFAULT (0)  FOR spaylnkkey, "
                cmd = cmd & " CONSTRAINT df_spaytype  DEFAULT (' ')  FOR spaytype, "
                cmd = cmd & " CONSTRAINT df_spayrctky  DEFAULT (0)  FOR spayrctky, "
                cmd = cmd & " CONSTRAINT df_spayamount  DEFAULT (0)  FOR spayamount, "
                cmd = cmd & " CONSTRAINT df_spayrctamt  DEFAULT (0)  FOR spayrctamt, "
                cmd = cmd & " CONSTRAINT df_spaynonrct  DEFAULT (0)  FOR spaynonrct, "
                cmd = cmd & " CONSTRAINT df_spayjrnlfl   DEFAULT ('N') FOR spayjrnlfl, "
                ' spaysource defaults to a space but links to source_types(table_code), so that
                ' table needs a ' ' code for rows that take the default.
                cmd = cmd & " CONSTRAINT df_spaysource  DEFAULT (' ')  FOR spaysource, "
                cmd = cmd & " CONSTRAINT df_spayfnum    DEFAULT ('44') FOR spayfnum, "
                cmd = cmd & " CONSTRAINT df_spaypaykey  DEFAULT (0)  FOR spaypaykey, "

                cmd = cmd & " CONSTRAINT df_spaycruser DEFAULT (" & str_df_user & ")    FOR spaycruser, "
                cmd = cmd & " CONSTRAINT df_spaycrdate DEFAULT (" & str_df_date & ")    FOR spaycrdate "
            Else
                'add defaults
                cmd = cmd & " MODIFY ("

                cmd = cmd & " spaydoc     DEFAULT ('N'),"
                cmd = cmd & " spaydate    DEFAULT (" & str_df_date & "),"
                cmd = cmd & " spayuserid  DEFAULT (" & str_df_user & "),"
                cmd = cmd & " spayugroup  DEFAULT (' '),"
                cmd = cmd & " spaylnkkey  DEFAULT (0),"
                cmd = cmd & " spaytype    DEFAULT (' '),"
                cmd = cmd & " spayrctky   DEFAULT (0),"
                cmd = cmd & " spayamount  DEFAULT (0),"
                cmd = cmd & " spayrctamt  DEFAULT (0),"
                cmd = cmd & " spaynonrct  DEFAULT (0),"
                cmd = cmd & " spayjrnlfl   DEFAULT ('N'), "
                cmd = cmd & " spaysource  DEFAULT (' '),"
                cmd = cmd & " spayfnum    DEFAULT ('44'),"
                cmd = cmd & " spaypaykey  DEFAULT (0),"
                cmd = cmd & " spaycruser DEFAULT (" & str_df_user & "),"
                ' The Oracle list closes its own parenthesis here.
                cmd = cmd & " spaycrdate  DEFAULT (" & str_df_date & ") )"

            End If
        End If

        Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))

        ' A failing statement is reported through DescribeError. Only the success path calls
        ' SQLFreeStmt.
        If (retcode = -1) Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, 0)
        End If

    End Function


End Module
