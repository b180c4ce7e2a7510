' Builds and runs one ALTER TABLE statement against the custombio table, choosing by a numeric
' code whether it adds foreign keys, check constraints, the primary key or column defaults. The
' text is built up in the shared cmd string and sent through the shared ODBC statement handle
' ghstmt with SQLExecDirect, and the outcome is left in the shared retcode. Defaults come in two
' SQL dialects, chosen by the Form1 option button at index 3. On failure the error goes to
' DescribeError; on success the statement is closed so ghstmt can serve the next command.
Imports Microsoft.Win32
Imports VB = Microsoft.VisualBasic
Partial Module c1_Profiles

    ''' <summary>
    ''' [ctype] picks the kind of constraint: 3 gives foreign keys, 1 gives checks, 6 gives the
    ''' primary key and 2 gives defaults. Any other value appends nothing after the prefix, so only
    ''' the bare ALTER TABLE text is executed.
    ''' </summary>
    Sub custombio_constraints(ByRef [ctype] As Short)

        ' cmd is reset on every call, so text from an earlier command never carries into this one.
        cmd = " Alter table custombio "
        If [ctype] = 3 Then
            cmd = cmd & str_nocheck
            ' Every clause ends in a comma except the last one, fk_cbiolook7. A foreign key added
            ' at the end must also give the clause before it a comma.
            cmd = cmd & " constraint fk_cbioid    foreign key (cbioid)    References corebio(coreid),"
            cmd = cmd & " constraint fk_cbiolook1 foreign key (cbiolook1) References custombio_lookup1(table_code),"
            cmd = cmd & " constraint fk_cbiolook2 foreign key (cbiolook2) References custombio_lookup2(table_code),"
            cmd = cmd & " constraint fk_cbiolook3 foreign key (cbiolook3) References custombio_lookup3(table_code),"
            cmd = cmd & " constraint fk_cbiolook4 foreign  key (cbiolook4)  References custombio_lookup4(table_code),"
            cmd = cmd & " constraint fk_cbiolook5 foreign  key (cbiolook5)  References custombio_lookup5(table_code),"
            cmd = cmd & " constraint fk_cbiolook6 foreign  key (cbiolook6)  References custombio_lookup6(table_code),"
            cmd = cmd & " constraint fk_cbioadesrc foreign  key (cbioadesrc)  References ade_source(table_val),"
            cmd = cmd & " constraint fk_cbiolook7 foreign key (cbiolook7) References custombio_lookup7(table_code)"
            cmd = cmd & paren
        ElseIf [ctype] = 1 Then
            cmd = cmd & str_nocheck
            ' cbiofnum may hold only '69', which matches its default in both default branches
            ' below. Changing one of these values means changing the others too.
            cmd = cmd & " CONSTRAINT ck_cbiofnum   CHECK (cbiofnum = '69'), "
            cmd = cmd & " CONSTRAINT ck_cbioflag1  CHECK (cbioflag1 in ('Y','N')), "
            cmd = cmd & " CONSTRAINT ck_cbioflag2  CHECK (cbioflag2 in ('Y','N')), "
            cmd = cmd & " constraint ck_cbiochk1  CHECK (cbiochk1 in ('Y','N')),"
            cmd = cmd & " constraint ck_cbiochk2  CHECK (cbiochk2 in ('Y','N')),"
            cmd = cmd & " constraint ck_cbiochk3  CHECK (cbiochk3 in ('Y','N')),"
            cmd = cmd & " constraint ck_cbiochk4  CHECK (cbiochk4 in ('Y','N')),"
            cmd = cmd & " constraint ck_cbiochk5  CHECK (cbiochk5 in ('Y','N')),"
            cmd = cmd & " constraint ck_cbiochk6  CHECK (cbiochk6 in ('Y','N')),"
            cmd = cmd & " constraint ck_cbiochk7  CHECK (cbiochk7 in ('Y','N')),"
            cmd = cmd & " constraint ck_cbiochk8  CHECK (cbiochk8 in ('Y','N')),"
            cmd = cmd & " constraint ck_cbiochk9  CHECK (cbiochk9 in ('Y','N')),"
            cmd = cmd & " constraint ck_cbiochk10 CHECK (cbiochk10 in ('Y','N')),"
            cmd = cmd & " CONSTRAINT ck_cbioflag3  CHECK (cbioflag3 in ('Y','N')) "
            cmd = cmd & paren
        ElseIf [ctype] = 6 Then
            cmd = cmd & str_nocheck
            ' The primary key is on cbiokey alone, not on cbioid, which is the foreign key to
            ' corebio. This branch closes with paren2 rather than paren.
            cmd = cmd & " constraint pk_custombio primary key " & str_nonclustered & _
                                       " (cbiokey)"
            cmd = cmd & paren2
        ElseIf [ctype] = 2 Then
            ' Checked emits named DEFAULT ... FOR column constraints, which is SQL Server syntax.
            ' Unchecked emits the MODIFY (column DEFAULT ...) form, which is Oracle syntax. The
            ' two lists must stay in step, column for column.
            If Form1.DefInstance.Option1(3).Checked Then
                cmd = cmd & str_nocheck
                cmd = cmd & " CONSTRAINT df_cbiodoc     DEFAULT ('N')  FOR cbiodoc, "
                ' str_df_date and str_df_user are spliced in without quotes, so each must already
                ' be a valid SQL expression for the target database.
                cmd = cmd & " CONSTRAINT df_cbiodate    DEFAULT (" & str_df_date & ")    FOR cbiodate, "
                cmd = cmd & " CONSTRAINT df_cbiouserid  DEFAULT (" & str_df_user & ")     FOR cbiouserid, "
                cmd = cmd & " CONSTRAINT df_cbiougroup  DEFAULT (' ')  FOR cbiougroup, "
                cmd = cmd & " CONSTRAINT df_cbioflag1   DEFAULT ('N')  FOR cbioflag1, "
                cmd = cmd & " CONSTRAINT df_cbioflag2   DEFAULT ('N')  FOR cbioflag2, "
                cmd = cmd & " CONSTRAINT df_cbioflag3   DEFAULT ('N')  FOR cbioflag3, "
                cmd = cmd & " CONSTRAINT df_cbiopend    DEFAULT ('N')  FOR cbiopend, "
                cmd = cmd & " CONSTRAINT df_cbiopubfl    DEFAULT ('N')  FOR cbiopubfl, "
                cmd = cmd & " CONSTRAINT df_cbiosource  DEFAULT (' ')  FOR cbiosource, "
                cmd = cmd & " CONSTRAINT df_cbiofnum    DEFAULT ('69') FOR cbiofnum, "

                cmd = cmd & " constraint df_cbiochk1   DEFAULT ('N') for cbiochk1,"
                cmd = cmd & " constraint df_cbiochk2   DEFAULT ('N') for cbiochk2,"
                cmd = cmd & " constraint df_cbiochk3   DEFAULT ('N') for cbiochk3,"
                cmd = cmd & " constraint df_cbiochk4   DEFAULT ('N') for cbiochk4,"
                cmd = cmd & " constraint df_cbiochk5   DEFAULT ('N') for cbiochk5,"
                cmd = cmd & " constraint df_cbiochk6   DEFAULT ('N') for cbiochk6,"
                cmd = cmd & " constraint df_cbiochk7   DEFAULT ('N') for cbiochk7,"
                cmd = cmd & " constraint df_cbiochk8   DEFAULT ('N') for cbiochk8,"
                cmd = cmd & " constraint df_cbiochk9   DEFAULT ('N') for cbiochk9,"
                cmd = cmd & " constraint df_cbiochk10  DEFAULT ('N') for cbiochk10,"

                ' cbiocrdate comes last, so it has no trailing comma, and this form adds no
                ' closing parenthesis.
                cmd = cmd & " CONSTRAINT df_cbiocrdate  DEFAULT (" & str_df_date & ")    FOR cbiocrdate "
            Else
                cmd = cmd & " MODIFY ("
                cmd = cmd & " cbiodoc     DEFAULT ('N'),"
                cmd = cmd & " cbiodate    DEFAULT (" & str_df_date & "),"
                cmd = cmd & " cbiouserid  DEFAULT (" & str_df_user & "),"
                cmd = cmd & " cbiougroup  DEFAULT (' '),"
                cmd = cmd & " cbioflag1   DEFAULT ('N'),"
                cmd = cmd & " cbioflag2   DEFAULT ('N'),"
                cmd = cmd & " cbioflag3   DEFAULT ('N'),"
                cmd = cmd & " cbiopend    DEFAULT ('N'),"
                cmd = cmd & " cbiopubfl    DEFAULT ('N'),"
                cmd = cmd & " cbiosource  DEFAULT (' '),"
                cmd = cmd & " cbiofnum    DEFAULT ('69'),"

                cmd = cmd & " cbiochk1   DEFAULT ('N'),"
                cmd = cmd & " cbiochk2   DEFAULT ('N'),"
                cmd = cmd & " cbiochk3   DEFAULT ('N'),"
                cmd = cmd & " cbiochk4   DEFAULT ('N'),"
                cmd = cmd & " cbiochk5   DEFAULT ('N'),"
                cmd = cmd & " cbiochk6   DEFAULT ('N'),"
                cmd = cmd & " cbiochk7   DEFAULT ('N'),"
                cmd = cmd & " cbiochk8   DEFAULT ('N'),"
                cmd = cmd & " cbiochk9   DEFAULT ('N'),"
                cmd = cmd & " cbiochk10  DEFAULT ('N'),"
                ' The two closing parentheses end the DEFAULT expression and the MODIFY list
                ' opened above.
                cmd = cmd & " cbiocrdate  DEFAULT (" & str_df_date & "))"
            End If
        End If
        ' Lets the form handle pending messages before the blocking database call.
        Application.DoEvents()
        ' Len(cmd) passes the exact length of the text to the driver.
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' Only SQL_ERROR counts as failure. Any other result, including success with information,
        ' goes on to the close below.
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            ' SQL_CLOSE closes the cursor and discards pending results but keeps ghstmt allocated
            ' for reuse.
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Sub

End Module
