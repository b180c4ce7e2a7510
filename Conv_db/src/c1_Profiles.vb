' Builds and runs one ALTER TABLE statement per call to add constraints to one of three tables:
' circles, circle_definition or contactinfo. Each routine starts the shared module-level cmd
' string with its table prefix and picks one constraint family by the ctype_Renamed code: 3 for
' foreign keys, 1 for Y/N and fixed-value checks, 6 for primary and unique keys, 2 for column
' defaults. It then sends the text through the shared ODBC handles ghstmt and ghdbc. Form1's
' Option1(3) choice switches between T-SQL style DEFAULT ... FOR syntax and Oracle style MODIFY
' (...) and USING INDEX tablespace syntax. Because cmd and retcode are shared, each call
' overwrites what the previous call left there.
Option Strict Off
Option Explicit On
Partial Module c1_Profiles

    ''' <summary>
    ''' Adds one family of constraints to circles, chosen by ctype_Renamed. The parameter is ByRef
    ''' but is only read here. A code other than 3, 1, 6 or 2 adds no clause, so the bare "Alter
    ''' table circles " prefix is still sent to the driver.
    ''' </summary>
    Public Sub circles_constraints(ByRef ctype_Renamed As Short)

        ' cmd is rebuilt from scratch on every call, so leftover text from an earlier table never
        ' leaks into this statement.
        cmd = "Alter table circles "

        ' Code 3 adds foreign keys. str_nocheck and paren wrap the clause list; their text is
        ' defined elsewhere, so any change to the clause separators must stay consistent with
        ' them.
        If ctype_Renamed = 3 Then
            cmd = cmd & str_nocheck
            ' cirid must match a corebio.coreid. Every other key here points at the table_code
            ' column of a lookup table, or at circle_definition.cir_code for circircle.
            cmd = cmd & " constraint fk_cirid      foreign  key (cirid)     References corebio(coreid),"
            cmd = cmd & " constraint fk_cirsource  foreign  key (cirsource) References source_types(table_code),"
            cmd = cmd & " constraint fk_circircle  foreign  key (circircle) references circle_definition(cir_code),"
            cmd = cmd & " constraint fk_cirtype    foreign  key (cirtype)   References circle_types(table_code),"
            cmd = cmd & " constraint fk_cirpositn  foreign  key (cirpositn)    References circle_position(table_code),"
            cmd = cmd & " constraint fk_cirlook1   foreign  key (cirlook1)    References circles_lookup1(table_code),"
            cmd = cmd & " constraint fk_cirlook2   foreign  key (cirlook2)    References circles_lookup2(table_code),"
            ' The last clause has no trailing comma because paren is appended right after it.
            ' Adding a constraint below this one means adding a comma here.
            cmd = cmd & " constraint fk_cirlook3   foreign  key (cirlook3)    References circles_lookup3(table_code)"
            cmd = cmd & paren


        ElseIf ctype_Renamed = 1 Then
            ' Code 1 adds check constraints. Every flag column is limited to 'Y' or 'N', which
            ' matches the 'N' defaults added under code 2.
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint ck_ciractive CHECK (ciractive in ('Y','N')),"
            cmd = cmd & " constraint ck_ciryesno CHECK (ciryesno in ('Y','N')),"
            cmd = cmd & " constraint ck_circhk1  CHECK (circhk1 in ('Y','N')),"
            cmd = cmd & " constraint ck_circhk2  CHECK (circhk2 in ('Y','N')),"
            cmd = cmd & " constraint ck_circhk3  CHECK (circhk3 in ('Y','N')),"
            cmd = cmd & " constraint ck_circhk4  CHECK (circhk4 in ('Y','N')),"
            cmd = cmd & " constraint ck_circhk5  CHECK (circhk5 in ('Y','N')),"
            cmd = cmd & " constraint ck_circhk6  CHECK (circhk6 in ('Y','N')),"
            cmd = cmd & " constraint ck_circhk7  CHECK (circhk7 in ('Y','N')),"
            cmd = cmd & " constraint ck_circhk8  CHECK (circhk8 in ('Y','N')),"
            cmd = cmd & " constraint ck_circhk9  CHECK (circhk9 in ('Y','N')),"
            cmd = cmd & " constraint ck_circhk10 CHECK (circhk10 in ('Y','N')),"
            ' cirfnum may hold only '82'. The code 2 default supplies that same value, so rows
            ' inserted without cirfnum still pass this check.
            cmd = cmd & " CONSTRAint ck_cirfnum  CHECK (cirfnum = '82') "
            cmd = cmd & paren
        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            ' When Option1(3) is checked, the primary key clause ends right here with a comma.
            ' Otherwise an Oracle style USING INDEX tablespace clause follows it, and the comma
            ' moves to the end of that clause.
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & " constraint pk_circles primary key " & str_nonclustered & " (cirkey),"
            Else
                cmd = cmd & " constraint pk_circles primary key " & str_nonclustered & " (cirkey)"
                ' The tablespace name comes from Form1's Text2, trimmed. An empty box leaves
                ' nothing after "tablespace", and the statement then fails at the driver.
                cmd = cmd & " USING INDEX tablespace " & Trim(Form1.DefInstance.Text2.Text) & ","
            End If
            ' The unique key stops a circle code from being repeated for the same cirid. For
            ' example, two rows with the same cirid and circircle values would be rejected.
            cmd = cmd & " constraint uq_circles UNIQUE " & str_nonclustered & " (cirid, circircle)"

            ' Key constraints end with paren2, not paren, so the closing text for this family can
            ' differ from the foreign key and check families.
            cmd = cmd & paren2

        ElseIf ctype_Renamed = 2 Then
            ' Code 2 adds defaults. T-SQL adds each default as a named constraint with DEFAULT
            ' (...) FOR column. Oracle instead changes the columns in place with MODIFY, where
            ' defaults have no constraint names.
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " CONSTRAINT df_cirdoc    DEFAULT ('N')  FOR cirdoc, "
                ' str_df_date and str_df_user are spliced in unquoted, so they must hold valid SQL
                ' expressions for the target database, not literal values.
                cmd = cmd & " CONSTRAINT df_cirdate   DEFAULT (" & str_df_date & ")    FOR cirdate, "
                cmd = cmd & " CONSTRAINT df_ciruserid DEFAULT (" & str_df_user & ")     FOR ciruserid, "
                cmd = cmd & " CONSTRAINT df_cirugroup DEFAULT (' ')  FOR cirugroup, "
                cmd = cmd & " CONSTRAINT df_circircle DEFAULT (' ')  FOR circircle, "
                cmd = cmd & " CONSTRAINT df_cirtype   DEFAULT (' ')  FOR cirtype, "
                cmd = cmd & " CONSTRAINT df_ciractive   DEFAULT ('N')  FOR ciractive, "
                cmd = cmd & " CONSTRAINT df_cirsource DEFAULT (' ')  FOR cirsource, "
                ' This default of '82' keeps inserts consistent with the ck_cirfnum check from
                ' code 1.
                cmd = cmd & " CONSTRAINT df_cirfnum   DEFAULT ('82')      FOR cirfnum, "
                cmd = cmd & " CONSTRAINT df_circrdate DEFAULT (" & str_df_date & ") FOR circrdate, "
                cmd = cmd & " CONSTRAINT df_circruser DEFAULT (" & str_df_user & ")     FOR circruser, "
                cmd = cmd & " CONSTRAINT df_ciryesno  DEFAULT ('N') for ciryesno,"
                cmd = cmd & " CONSTRAINT df_circhk1   DEFAULT ('N') for circhk1,"
                cmd = cmd & " CONSTRAINT df_circhk2   DEFAULT ('N') for circhk2,"
                cmd = cmd & " CONSTRAINT df_circhk3   DEFAULT ('N') for circhk3,"
                cmd = cmd & " CONSTRAINT df_circhk4   DEFAULT ('N') for circhk4,"
                cmd = cmd & " CONSTRAINT df_circhk5   DEFAULT ('N') for circhk5,"
                cmd = cmd & " CONSTRAINT df_circhk6   DEFAULT ('N') for circhk6,"
                cmd = cmd & " CONSTRAINT df_circhk7   DEFAULT ('N') for circhk7,"
                cmd = cmd & " CONSTRAINT df_circhk8   DEFAULT ('N') for circhk8,"
                cmd = cmd & " CONSTRAINT df_circhk9   DEFAULT ('N') for circhk9,"
                ' The T-SQL default list has no closing text appended after its last item; only
                ' the MODIFY branch adds a closing parenthesis.
                cmd = cmd & " CONSTRAINT df_circhk10  DEFAULT ('N') for circhk10"
            Else
                ' "MODIFY (" is appended with no leading space. It relies on the trailing space in
                ' the "Alter table circles " prefix.
                cmd = cmd & "MODIFY ("
                cmd = cmd & " cirdoc    DEFAULT ('N'),"
                cmd = cmd & " cirdate   DEFAULT (" & str_df_date & "),"
                cmd = cmd & " ciruserid DEFAULT (" & str_df_user & "),"
                cmd = cmd & " cirugroup DEFAULT (' ') , "
                cmd = cmd & " circircle DEFAULT (' '),"
                cmd = cmd & " cirtype   DEFAULT (' '),"
                cmd = cmd & " ciractive   DEFAULT ('N'), "
                cmd = cmd & " cirsource DEFAULT (' '),"
                cmd = cmd & " cirfnum   DEFAULT ('82'),"
                cmd = cmd & " circrdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " circruser DEFAULT (" & str_df_user & "),"
                cmd = cmd & " ciryesno  DEFAULT ('N'),"
                cmd = cmd & " circhk1   DEFAULT ('N'),"
                cmd = cmd & " circhk2   DEFAULT ('N'),"
                cmd = cmd & " circhk3   DEFAULT ('N'),"
                cmd = cmd & " circhk4   DEFAULT ('N'),"
                cmd = cmd & " circhk5   DEFAULT ('N'),"
                cmd = cmd & " circhk6   DEFAULT ('N'),"
                cmd = cmd & " circhk7   DEFAULT ('N'),"
                cmd = cmd & " circhk8   DEFAULT ('N'),"
                cmd = cmd & " circhk9   DEFAULT ('N'),"
                ' The parenthesis opened by "MODIFY (" is closed here, inside the same literal as
                ' the last column.
                cmd = cmd & " circhk10  DEFAULT ('N') )"
            End If
        End If
        ' Processes pending window messages so the form can repaint before the synchronous ODBC
        ' call blocks the UI thread.
        System.Windows.Forms.Application.DoEvents()
        ' The full statement and its length go straight to SQLExecDirect on the shared statement
        ' handle. The result is kept in the module-level retcode.
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' Only SQL_ERROR is routed to DescribeError. Other return codes, such as success with
        ' info, fall through to the SQLFreeStmt branch.
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            ' Option 0 is SQL_CLOSE in ODBC. It closes any cursor but keeps the handle, so the
            ' next routine can reuse ghstmt. This branch runs only when execution did not return
            ' SQL_ERROR.
            retcode = SQLFreeStmt(ghstmt, 0)
        End If
    End Sub

    ''' <summary>
    ''' Same code scheme as circles_constraints, applied to circle_definition. Here the statement
    ''' handle is freed whatever the execution result.
    ''' </summary>
    Public Sub circle_definition_constraints(ByRef ctype_Renamed As Short)

        cmd = "Alter table circle_definition "

        ' Code 3 keys cir_ctype, cir_type and the three cir_lku columns to table_code in their
        ' lookup tables. Note that cir_type points at table_groups.
        If ctype_Renamed = 3 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint fk_cir_ctype foreign key (cir_ctype) References circle_types(table_code),"
            cmd = cmd & " constraint fk_cir_type foreign key (cir_type) References table_groups(table_code),"
            cmd = cmd & " constraint fk_cir_lku1 foreign key (cir_lku1) References circle_def_lookup1(table_code),"
            cmd = cmd & " constraint fk_cir_lku2 foreign key (cir_lku2) References circle_def_lookup2(table_code),"
            ' The last foreign key has no trailing comma because paren follows it.
            cmd = cmd & " constraint fk_cir_lku3 foreign key (cir_lku3) References circle_def_lookup3(table_code)"
            cmd = cmd & paren


        ElseIf ctype_Renamed = 1 Then
            ' Code 1 limits each listed flag column to 'Y' or 'N'. cir_chck gets a default under
            ' code 2 but no check here.
            cmd = cmd & str_nocheck
            cmd = cmd & " CONSTRAINT ck_cir_dspfin  CHECK (cir_dspfin in ('Y','N')),"
            cmd = cmd & " CONSTRAINT ck_cir_actv    CHECK (cir_actv in ('Y','N')), "
            cmd = cmd & " constraint ck_cir_chk1  CHECK (cir_chk1 in ('Y','N')),"
            cmd = cmd & " constraint ck_cir_chk2  CHECK (cir_chk2 in ('Y','N')),"
            cmd = cmd & " constraint ck_cir_chk3  CHECK (cir_chk3 in ('Y','N')),"
            cmd = cmd & " constraint ck_cir_chk4  CHECK (cir_chk4 in ('Y','N')),"
            cmd = cmd & " constraint ck_cir_chk5  CHECK (cir_chk5 in ('Y','N')),"
            cmd = cmd & " constraint ck_cir_chk6  CHECK (cir_chk6 in ('Y','N')),"
            cmd = cmd & " constraint ck_cir_chk7  CHECK (cir_chk7 in ('Y','N')),"
            cmd = cmd & " constraint ck_cir_chk8  CHECK (cir_chk8 in ('Y','N')),"
            cmd = cmd & " constraint ck_cir_chk9  CHECK (cir_chk9 in ('Y','N')),"
            cmd = cmd & " constraint ck_cir_ch10 CHECK (cir_ch10 in ('Y','N')),"
            ' The last check has no trailing comma before paren.
            cmd = cmd & " CONSTRAINT ck_cir_relnet  CHECK (cir_relnet in ('Y','N'))"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 6 Then
            ' Code 6 adds only the primary key on cir_code. That is the column circles.circircle
            ' refers to through fk_circircle, so the two foreign key routines depend on this key
            ' existing first on most databases.
            cmd = cmd & str_nocheck
            ' Unlike circles and contactinfo, no USING INDEX tablespace clause is added for Oracle
            ' here, so the key index goes wherever the database places it by default.
            cmd = cmd & " constraint pk_cir_code primary key " & str_nonclustered & " (cir_code) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            ' The two default lists cover the same columns in the same order. A column added to
            ' one list must also be added to the other.
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " CONSTRAINT df_cir_type DEFAULT (' ') for cir_type,"
                cmd = cmd & " CONSTRAINT df_cir_ctype DEFAULT (' ') for cir_ctype,"
                cmd = cmd & " CONSTRAINT df_cir_amt1 DEFAULT (0) for cir_amt1,"
                cmd = cmd & " CONSTRAINT df_cir_amt2 DEFAULT (0) for cir_amt2,"
                ' The four mgp and agp columns share the same numeric default in both syntax
                ' branches. Keep these values equal when changing either branch.
                cmd = cmd & " CONSTRAINT df_cir_mgp1 DEFAULT (67108863) for cir_mgp1,"
                cmd = cmd & " CONSTRAINT df_cir_mgp2 DEFAULT (67108863) for cir_mgp2,"
                cmd = cmd & " CONSTRAINT df_cir_agp1 DEFAULT (67108863) for cir_agp1,"
                cmd = cmd & " CONSTRAINT df_cir_agp2 DEFAULT (67108863) for cir_agp2,"
                ' The date and user defaults reuse the shared str_df_date and str_df_user
                ' expressions, so all three tables get matching audit defaults.
                cmd = cmd & " CONSTRAINT df_cir_date DEFAULT (" & str_df_date & ") for cir_date,"
                cmd = cmd & " CONSTRAINT df_cir_user DEFAULT (" & str_df_user & ") for cir_user,"
                cmd = cmd & " CONSTRAINT df_cir_ugrp DEFAULT (' ') for cir_ugrp,"
                cmd = cmd & " CONSTRAINT df_cir_dspfin DEFAULT ('N') for cir_dspfin,"
                cmd = cmd & " CONSTRAINT df_cir_relnet DEFAULT ('N') for cir_relnet,"
                cmd = cmd & " CONSTRAINT df_cir_chck DEFAULT ('N') for cir_chck,"
                cmd = cmd & " CONSTRAINT df_cir_chk1 DEFAULT ('N') for cir_chk1,"
                cmd = cmd & " CONSTRAINT df_cir_chk2 DEFAULT ('N') for cir_chk2,"
                cmd = cmd & " CONSTRAINT df_cir_chk3 DEFAULT ('N') for cir_chk3,"
                cmd = cmd & " CONSTRAINT df_cir_chk4 DEFAULT ('N') for cir_chk4,"
                cmd = cmd & " CONSTRAINT df_cir_chk5 DEFAULT ('N') for cir_chk5,"
                cmd = cmd & " CONSTRAINT df_cir_chk6 DEFAULT ('N') for cir_chk6,"
                cmd = cmd & " CONSTRAINT df_cir_chk7 DEFAULT ('N') for cir_chk7,"
                cmd = cmd & " CONSTRAINT df_cir_chk8 DEFAULT ('N') for cir_chk8,"
                cmd = cmd & " CONSTRAINT df_cir_chk9 DEFAULT ('N') for cir_chk9,"
                cmd = cmd & " CONSTRAINT df_cir_ch10 DEFAULT ('N') for cir_ch10,"
                ' The last T-SQL default carries no comma and no closing text.
                cmd = cmd & " CONSTRAINT df_cir_actv DEFAULT ('N') for cir_actv"
            Else
                ' "MODIFY (" again relies on the space at the end of the "Alter table
                ' circle_definition " prefix.
                cmd = cmd & "MODIFY ("
                cmd = cmd & " cir_type  DEFAULT (' '),"
                cmd = cmd & " cir_ctype DEFAULT (' '),"
                cmd = cmd & " cir_amt1 DEFAULT (0),"
                cmd = cmd & " cir_amt2 DEFAULT (0),"
                cmd = cmd & " cir_mgp1 DEFAULT (67108863),"
                cmd = cmd & " cir_mgp2 DEFAULT (67108863),"
                cmd = cmd & " cir_agp1 DEFAULT (67108863),"
                cmd = cmd & " cir_agp2 DEFAULT (67108863),"
                cmd = cmd & " cir_date DEFAULT (" & str_df_date & "),"
                cmd = cmd & " cir_user DEFAULT (" & str_df_user & "),"
                cmd = cmd & " cir_ugrp DEFAULT (' '),"
                cmd = cmd & " cir_dspfin DEFAULT ('N'),"
                cmd = cmd & " cir_relnet DEFAULT ('N'),"
                cmd = cmd & " cir_chck DEFAULT ('N'),"
                cmd = cmd & " cir_chk1 DEFAULT ('N'),"
                cmd = cmd & " cir_chk2 DEFAULT ('N'),"
                cmd = cmd & " cir_chk3 DEFAULT ('N'),"
                cmd = cmd & " cir_chk4 DEFAULT ('N'),"
                cmd = cmd & " cir_chk5 DEFAULT ('N'),"
                cmd = cmd & " cir_chk6 DEFAULT ('N'),"
                cmd = cmd & " cir_chk7 DEFAULT ('N'),"
                cmd = cmd & " cir_chk8 DEFAULT ('N'),"
                cmd = cmd & " cir_chk9 DEFAULT ('N'),"
                cmd = cmd & " cir_ch10 DEFAULT ('N'),"
                ' This literal closes the MODIFY list.
                cmd = cmd & " cir_actv DEFAULT ('N') )"
            End If
        End If
        System.Windows.Forms.Application.DoEvents()
        ' The result is checked inline instead of being stored, so retcode does not hold the
        ' execution result after this line.
        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        ' SQLFreeStmt runs even after an error, unlike in the other two routines. It runs after
        ' DescribeError has already used the handle.
        retcode = SQLFreeStmt(ghstmt, 0)
    End Sub

    ''' <summary>
    ''' Adds one constraint family to contactinfo, using the same code scheme. Error handling
    ''' matches circles_constraints.
    ''' </summary>
    Public Sub contactinfo_constraints(ByRef ctype_Renamed As Short)

        ' The trailing space in the prefix is needed when "MODIFY (" is appended directly after
        ' it.
        cmd = "Alter table contactinfo "

        ' Code 3 links contid to corebio and the place, region, district, territory, country,
        ' lookup and zone columns to table_code in their tables.
        If ctype_Renamed = 3 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint fk_contid     foreign  key (contid)      References corebio(coreid),"
            cmd = cmd & " constraint fk_contsource foreign  key (contsource)  References source_types(table_code),"
            cmd = cmd & " constraint fk_contplace  foreign  key (contplace)   References places(table_code),"
            cmd = cmd & " constraint fk_contterrit foreign  key (contterrit)  References territory(table_code),"
            cmd = cmd & " constraint fk_contdstrct foreign  key (contdstrct)  References districts(table_code),"
            cmd = cmd & " constraint fk_contregion foreign  key (contregion)  References regions(table_code),"
            cmd = cmd & " constraint fk_contcntry  foreign  key (contcntry)   References countries(table_code),"
            cmd = cmd & " constraint fk_contlook1 foreign  key (contlook1)    References contactinfo_lookup1(table_code),"
            cmd = cmd & " constraint fk_contlook2 foreign  key (contlook2)    References contactinfo_lookup2(table_code),"
            cmd = cmd & " constraint fk_contlook3 foreign  key (contlook3)    References contactinfo_lookup3(table_code),"
            ' fk_contzone is last, so it has no trailing comma before paren.
            cmd = cmd & " constraint fk_contzone   foreign key (contzone)     References address_zone(table_code)"
            cmd = cmd & paren


        ElseIf ctype_Renamed = 1 Then
            ' Code 1 limits all flag, check and yes/no columns to 'Y' or 'N'. contdoc gets an 'N'
            ' default under code 2 but no check here.
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint ck_contaddrfl  CHECK (contaddrfl in ('Y','N')),"
            cmd = cmd & " constraint ck_contsalflg  CHECK (contsalflg in ('Y','N')),"
            cmd = cmd & " constraint ck_contflag1  CHECK (contflag1 in ('Y','N')),"
            cmd = cmd & " constraint ck_contflag2  CHECK (contflag2 in ('Y','N')),"
            cmd = cmd & " constraint ck_contflag3  CHECK (contflag3 in ('Y','N')),"
            cmd = cmd & " constraint ck_contflag4  CHECK (contflag4 in ('Y','N')),"
            cmd = cmd & " constraint ck_contflag5  CHECK (contflag5 in ('Y','N')),"
            cmd = cmd & " constraint ck_contflag6  CHECK (contflag6 in ('Y','N')),"
            cmd = cmd & " constraint ck_contflag7  CHECK (contflag7 in ('Y','N')),"
            cmd = cmd & " constraint ck_contflag8  CHECK (contflag8 in ('Y','N')),"
            cmd = cmd & " constraint ck_contflag9  CHECK (contflag9 in ('Y','N')),"
            cmd = cmd & " constraint ck_contflag10  CHECK (contflag10 in ('Y','N')),"
            cmd = cmd & " constraint ck_contyesno  CHECK (contyesno in ('Y','N')),"
            cmd = cmd & " constraint ck_contchk1  CHECK (contchk1 in ('Y','N')),"
            cmd = cmd & " constraint ck_contchk2  CHECK (contchk2 in ('Y','N')),"
            cmd = cmd & " constraint ck_contchk3  CHECK (contchk3 in ('Y','N')),"
            cmd = cmd & " constraint ck_contchk4  CHECK (contchk4 in ('Y','N')),"
            cmd = cmd & " constraint ck_contchk5  CHECK (contchk5 in ('Y','N')),"
            cmd = cmd & " constraint ck_contchk6  CHECK (contchk6 in ('Y','N')),"
            cmd = cmd & " constraint ck_contchk7  CHECK (contchk7 in ('Y','N')),"
            cmd = cmd & " constraint ck_contchk8  CHECK (contchk8 in ('Y','N')),"
            cmd = cmd & " constraint ck_contchk9  CHECK (contchk9 in ('Y','N')),"
            cmd = cmd & " constraint ck_contchk10 CHECK (contchk10 in ('Y','N')),"
            ' contfnum may hold only '79'. The code 2 default supplies that value, so rows that
            ' omit it still pass the check.
            cmd = cmd & " CONSTRAINT ck_contfnum   CHECK (contfnum = '79') "
            cmd = cmd & paren

        ElseIf ctype_Renamed = 6 Then
            ' Code 6 adds only the primary key on contkey, with no unique key and no tablespace
            ' clause in either syntax branch.
            cmd = cmd & str_nocheck
            ' The clause is built in three pieces, giving "primary key " plus str_nonclustered
            ' plus " (contkey) ". The spaces around each piece keep the words apart whatever
            ' str_nonclustered holds.
            cmd = cmd & " constraint pk_contactinfo primary key "
            cmd = cmd & str_nonclustered
            cmd = cmd & " (contkey) "
            ' paren2 closes the key clause, as in the other key branches.
            cmd = cmd & paren2

        ElseIf ctype_Renamed = 2 Then


            ' Both branches must list the same columns. contcounty and contzone appear in both
            ' branches but have no foreign key or check under codes 3 and 1.
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " CONSTRAINT df_contdoc    DEFAULT ('N')  FOR contdoc, "
                cmd = cmd & " CONSTRAINT df_contdate   DEFAULT (" & str_df_date & ")    FOR contdate, "
                cmd = cmd & " CONSTRAINT df_contuserid DEFAULT (" & str_df_user & ")     FOR contuserid, "
                cmd = cmd & " CONSTRAINT df_contugroup DEFAULT (' ')  FOR contugroup, "
                cmd = cmd & " CONSTRAINT df_contplace  DEFAULT (' ')  FOR contplace, "
                cmd = cmd & " CONSTRAINT df_contregion DEFAULT (' ')  FOR contregion, "
                cmd = cmd & " CONSTRAINT df_contdstrct DEFAULT (' ')  FOR contdstrct, "
                ' contlnkkey and contaddrky are the only numeric defaults in this table, both 0.
                cmd = cmd & " CONSTRAINT df_contlnkkey DEFAULT (0)    FOR contlnkkey, "
                cmd = cmd & " CONSTRAINT df_contsource DEFAULT (' ')  FOR contsource, "
                cmd = cmd & " CONSTRAINT df_contcntry  DEFAULT (' ')  FOR contcntry, "
                ' This default of '79' pairs with the ck_contfnum check under code 1.
                cmd = cmd & " CONSTRAINT df_contfnum   DEFAULT ('79')      FOR contfnum, "
                cmd = cmd & " CONSTRAINT df_contcrdate  DEFAULT (" & str_df_date & ") FOR contcrdate, "
                cmd = cmd & " CONSTRAINT df_contterrit  DEFAULT (' ')  FOR contterrit, "
                cmd = cmd & " constraint df_contsalflg  DEFAULT ('N') FOR contsalflg,"
                cmd = cmd & " constraint df_contflag1   DEFAULT ('N') FOR contflag1,"
                cmd = cmd & " constraint df_contflag2   DEFAULT ('N') FOR contflag2,"
                cmd = cmd & " constraint df_contflag3   DEFAULT ('N') FOR contflag3,"
                cmd = cmd & " constraint df_contflag4   DEFAULT ('N') FOR contflag4,"
                cmd = cmd & " constraint df_contflag5   DEFAULT ('N') FOR contflag5,"
                cmd = cmd & " constraint df_contflag6   DEFAULT ('N') FOR contflag6,"
                cmd = cmd & " constraint df_contflag7   DEFAULT ('N') FOR contflag7,"
                cmd = cmd & " constraint df_contflag8   DEFAULT ('N') FOR contflag8,"
                cmd = cmd & " constraint df_contflag9   DEFAULT ('N') FOR contflag9,"
                cmd = cmd & " constraint df_contflag10  DEFAULT ('N') FOR contflag10,"
                ' contaddrky defaults to 0 while its flag, contaddrfl, defaults to 'N'.
                cmd = cmd & " constraint df_contaddrky  DEFAULT (0) FOR contaddrky,"
                cmd = cmd & " constraint df_contaddrfl  DEFAULT ('N') FOR contaddrfl,"
                cmd = cmd & " constraint df_contyesno   DEFAULT ('N') for contyesno,"
                ' contcounty defaults to a single space, like the other lookup-style code columns.
                cmd = cmd & " CONSTRAINT df_contcounty  DEFAULT (' ') FOR contcounty, "
                cmd = cmd & " constraint df_contchk1   DEFAULT ('N') for contchk1,"
                cmd = cmd & " constraint df_contchk2   DEFAULT ('N') for contchk2,"
                cmd = cmd & " constraint df_contchk3   DEFAULT ('N') for contchk3,"
                cmd = cmd & " constraint df_contchk4   DEFAULT ('N') for contchk4,"
                cmd = cmd & " constraint df_contchk5   DEFAULT ('N') for contchk5,"
                cmd = cmd & " constraint df_contchk6   DEFAULT ('N') for contchk6,"
                cmd = cmd & " constraint df_contchk7   DEFAULT ('N') for contchk7,"
                cmd = cmd & " constraint df_contchk8   DEFAULT ('N') for contchk8,"
                cmd = cmd & " constraint df_contchk9   DEFAULT ('N') for contchk9,"
                cmd = cmd & " constraint df_contchk10  DEFAULT ('N') for contchk10,"
                ' The last T-SQL default has no trailing comma.
                cmd = cmd & " CONSTRAINT df_contzone    DEFAULT (' ') FOR contzone "
            Else
                ' Oracle form: the columns are changed in place inside one MODIFY list.
                cmd = cmd & "MODIFY ("
                cmd = cmd & " contdoc DEFAULT ('N'),"
                cmd = cmd & " contdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " contuserid DEFAULT (" & str_df_user & "),"
                cmd = cmd & " contugroup DEFAULT (' ') , "
                cmd = cmd & " contplace  DEFAULT (' '), "
                cmd = cmd & " contregion DEFAULT (' '),"
                cmd = cmd & " contdstrct DEFAULT (' '),"
                cmd = cmd & " contlnkkey DEFAULT (0),"
                cmd = cmd & " contsource DEFAULT (' '),"
                cmd = cmd & " contcntry  DEFAULT (' '),"
                cmd = cmd & " contfnum   DEFAULT ('79'),"
                cmd = cmd & " contcrdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " contterrit DEFAULT (' '),"
                cmd = cmd & " contsalflg  DEFAULT ('N'),"
                cmd = cmd & " contflag1   DEFAULT ('N'),"
                cmd = cmd & " contflag2   DEFAULT ('N'),"
                cmd = cmd & " contflag3   DEFAULT ('N'),"
                cmd = cmd & " contflag4   DEFAULT ('N'),"
                cmd = cmd & " contflag5   DEFAULT ('N'),"
                cmd = cmd & " contflag6   DEFAULT ('N'),"
                cmd = cmd & " contflag7   DEFAULT ('N'),"
                cmd = cmd & " contflag8   DEFAULT ('N'),"
                cmd = cmd & " contflag9   DEFAULT ('N'),"
                cmd = cmd & " contflag10  DEFAULT ('N'),"
                cmd = cmd & " contaddrky  DEFAULT (0),"
                cmd = cmd & " contaddrfl  DEFAULT ('N'),"
                cmd = cmd & " contyesno  DEFAULT ('N'),"
                cmd = cmd & " contcounty   DEFAULT (' '), "
                cmd = cmd & " contchk1   DEFAULT ('N'),"
                cmd = cmd & " contchk2   DEFAULT ('N'),"
                cmd = cmd & " contchk3   DEFAULT ('N'),"
                cmd = cmd & " contchk4   DEFAULT ('N'),"
                cmd = cmd & " contchk5   DEFAULT ('N'),"
                cmd = cmd & " contchk6   DEFAULT ('N'),"
                cmd = cmd & " contchk7   DEFAULT ('N'),"
                cmd = cmd & " contchk8   DEFAULT ('N'),"
                cmd = cmd & " contchk9   DEFAULT ('N'),"
                cmd = cmd & " contchk10  DEFAULT ('N'),"
                ' The closing parenthesis of the MODIFY list is part of the last item's literal.
                cmd = cmd & " contzone   DEFAULT (' ') )"
            End If
        End If
        ' Lets the form update before the blocking execute, as in the other two routines.
        System.Windows.Forms.Application.DoEvents()
        ' retcode keeps this result, so the check below and any caller that reads the shared value
        ' afterwards see it.
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            ' The statement is closed for reuse only after a non-error result. After an error,
            ' ghstmt is left as DescribeError found it.
            retcode = SQLFreeStmt(ghstmt, 0)
        End If
    End Sub

End Module
