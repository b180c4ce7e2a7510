Option Strict Off
Option Explicit On
Partial Module c3_events
    ''' <summary>
    ''' Builds one ALTER TABLE on activity for the group picked by ctype_Renamed (3 foreign keys, 1
    ''' checks, 6 primary key, 2 defaults) and runs it. The result is -1 on success, because True
    ''' stored in a Short is -1, and 0 when the statement returns SQL_ERROR.
    ''' </summary>
    Public Function activity_constraints(ByRef ctype_Renamed As Short) As Short
        cmd = " "


        cmd = cmd & "Alter table activity "
        If ctype_Renamed = 3 Then
            ' str_nocheck follows the table name in every group except the Oracle MODIFY form,
            ' which opens its own clause.
            cmd = cmd & str_nocheck
            ' All keys go into one statement, so a single bad reference stops the whole group.
            ' Clauses are joined by commas and the last has none; adding a key at the end means
            ' moving the comma.
            cmd = cmd & " constraint fk_actvcntry  foreign key (actvcntry)  References countries(table_code)," & " constraint fk_actvtype   foreign key (actvtype)   References activity_type(table_code)," & " constraint fk_actvlook1 foreign  key (actvlook1)  References activity_lookup1(table_code)," & " constraint fk_actvlook2 foreign  key (actvlook2)  References activity_lookup2(table_code)," & " constraint fk_actvlook3 foreign  key (actvlook3)  References activity_lookup3(table_code)," & " constraint fk_actvsucces foreign key (actvsucces) References success_rating(table_code)" & paren

        ElseIf ctype_Renamed = 1 Then
            cmd = cmd & str_nocheck
            ' Flag columns admit only 'Y' or 'N'. The type 2 defaults give them 'N', so an insert
            ' that omits a flag still passes. actvfnum is pinned to '52', the same value as its
            ' default.
            cmd = cmd & " CONSTRAINT ck_actv_fnum  CHECK (actvfnum = '52'), " & " CONSTRAINT ck_actvname   CHECK (actvname > '!')," & " CONSTRAINT ck_actlnkkey  CHECK (actvlnkkey > 0)," & " CONSTRAINT ck_actvorgflg CHECK (actvorgflg in ('Y','N'))," & " CONSTRAINT ck_actvexpflg CHECK (actvexpflg in ('Y','N'))," & " CONSTRAINT ck_actvvolflg CHECK (actvvolflg in ('Y','N'))," & " CONSTRAINT ck_actvgstflg CHECK (actvgstflg in ('Y','N'))," & " CONSTRAINT ck_actvothrfl CHECK (actvothrfl in ('Y','N'))," & " CONSTRAINT ck_actvcorrfl CHECK (actvcorrfl in ('Y','N'))," & " CONSTRAINT ck_actvactflg CHECK (actvactflg in ('Y','N'))," & " CONSTRAINT ck_actvspkrfl CHECK (actvspkrfl in ('Y','N')), " & " constraint ck_actvyesno  CHECK (actvyesno in ('Y','N'))," & " CONSTRAINT ck_actvseatfl CHECK (actvseatfl in ('Y','N'))," & " CONSTRAINT ck_actvstndrd CHECK (actvstndrd in ('Y','N')),"

            cmd = cmd & " constraint ck_actvchk1  CHECK (actvchk1 in ('Y','N')),"
            cmd = cmd & " constraint ck_actvchk2  CHECK (actvchk2 in ('Y','N')),"
            cmd = cmd & " constraint ck_actvchk3  CHECK (actvchk3 in ('Y','N')),"
            cmd = cmd & " constraint ck_actvchk4  CHECK (actvchk4 in ('Y','N')),"
            cmd = cmd & " constraint ck_actvchk5  CHECK (actvchk5 in ('Y','N')),"
            cmd = cmd & " constraint ck_actvchk6  CHECK (actvchk6 in ('Y','N')),"
            cmd = cmd & " constraint ck_actvchk7  CHECK (actvchk7 in ('Y','N')),"
            cmd = cmd & " constraint ck_actvchk8  CHECK (actvchk8 in ('Y','N')),"
            cmd = cmd & " constraint ck_actvchk9  CHECK (actvchk9 in ('Y','N')),"
            cmd = cmd & " constraint ck_actvchk10 CHECK (actvchk10 in ('Y','N')),"

            ' This is the last check clause, so it carries no trailing comma before paren.
            cmd = cmd & " CONSTRAINT ck_actvitemfl CHECK (actvitemfl in ('Y','N'))," & " CONSTRAINT ck_actvstdium CHECK (actvstdium in ('Y','N')) " & paren

        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            ' str_nonclustered sits between PRIMARY KEY and the column list. This group closes
            ' with paren2, not paren.
            cmd = cmd & " constraint pk_activity primary key " & str_nonclustered & " (actvkey) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            ' A checked Option1(3) gives the SQL Server form "CONSTRAINT name DEFAULT (v) FOR
            ' col"; otherwise the Oracle MODIFY form is built. Both lists carry the same columns
            ' in the same order with the same values, so a change to one must be made to the
            ' other.
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " CONSTRAINT df_actvdoc    DEFAULT ('N')      FOR actvdoc, "
                ' str_df_date and str_df_user are spliced in without quotes, so they go in as
                ' expressions rather than literals.
                cmd = cmd & " CONSTRAINT df_actvdate   DEFAULT (" & str_df_date & ")  FOR actvdate, "
                cmd = cmd & " CONSTRAINT df_actvuserid DEFAULT (" & str_df_user & ")  FOR actvuserid, "
                cmd = cmd & " CONSTRAINT df_actvugroup DEFAULT (' ')      FOR actvugroup, "
                cmd = cmd & " CONSTRAINT df_actvevcode DEFAULT (' ')      FOR actvevcode, "
                cmd = cmd & " CONSTRAINT df_actvevent  DEFAULT (' ')      FOR actvevent, "
                cmd = cmd & " CONSTRAINT df_actvname   DEFAULT (' ')      FOR actvname, "
                cmd = cmd & " CONSTRAINT df_actvtype   DEFAULT (' ')      FOR actvtype, "
                cmd = cmd & " CONSTRAINT df_actvinvite DEFAULT (0)        FOR actvinvite, "
                cmd = cmd & " CONSTRAINT df_actvattend DEFAULT (0)        FOR actvattend, "
                cmd = cmd & " CONSTRAINT df_actvcost   DEFAULT (0)        FOR actvcost, "
                cmd = cmd & " CONSTRAINT df_actvgoal   DEFAULT (0)        FOR actvgoal, "
                cmd = cmd & " CONSTRAINT df_actvprloss DEFAULT (0)        FOR actvprloss, "
                cmd = cmd & " CONSTRAINT df_actvincome DEFAULT (0)        FOR actvincome, "
                cmd = cmd & " CONSTRAINT df_actvtguest DEFAULT (0)        FOR actvtguest, "
                cmd = cmd & " CONSTRAINT df_actvbcost  DEFAULT (0)        FOR actvbcost, "
                cmd = cmd & " CONSTRAINT df_actvbincom DEFAULT (0)        FOR actvbincom, "
                cmd = cmd & " CONSTRAINT df_actvbprlos DEFAULT (0)        FOR actvbprlos, "
                cmd = cmd & " CONSTRAINT df_actvbguest DEFAULT (0)        FOR actvbguest, "
                cmd = cmd & " CONSTRAINT df_actvbattnd DEFAULT (0)        FOR actvbattnd, "
                cmd = cmd & " CONSTRAINT df_actvmngues DEFAULT (0)        FOR actvmngues, "
                cmd = cmd & " CONSTRAINT df_actvmxgues DEFAULT (0)        FOR actvmxgues, "
                cmd = cmd & " CONSTRAINT df_actvsucces DEFAULT (' ')      FOR actvsucces,"
                cmd = cmd & " CONSTRAINT df_actvorgflg DEFAULT ('N')      FOR actvorgflg,"
                cmd = cmd & " CONSTRAINT df_actvexpflg DEFAULT ('N')      FOR actvexpflg,"
                cmd = cmd & " CONSTRAINT df_actvitemfl DEFAULT ('N')      FOR actvitemfl,"
                cmd = cmd & " CONSTRAINT df_actvvolflg DEFAULT ('N')      FOR actvvolflg,"
                cmd = cmd & " CONSTRAINT df_actvgstflg DEFAULT ('N')      FOR actvgstflg,"
                cmd = cmd & " CONSTRAINT df_actvothrfl DEFAULT ('N')      FOR actvothrfl,"
                cmd = cmd & " CONSTRAINT df_actvcorrfl DEFAULT ('N')      FOR actvcorrfl,"
                cmd = cmd & " CONSTRAINT df_actvactflg DEFAULT ('N')      FOR actvactflg,"
                ' This default must keep matching ck_actv_fnum, or every insert that leaves
                ' actvfnum out fails the check.
                cmd = cmd & " CONSTRAINT df_actvfnum   DEFAULT ('52')     FOR actvfnum, "
                cmd = cmd & " CONSTRAINT df_actvfee    DEFAULT (0)        FOR actvfee, "
                cmd = cmd & " CONSTRAINT df_actvcntry  DEFAULT (' ')      FOR actvcntry,"
                cmd = cmd & " CONSTRAINT df_actvspkrfl DEFAULT ('N')      FOR actvspkrfl,"
                cmd = cmd & " constraint df_actvyesno  DEFAULT ('N')      FOR actvyesno,"
                cmd = cmd & " CONSTRAINT df_actvseatfl DEFAULT ('N')      FOR actvseatfl,"
                cmd = cmd & " CONSTRAINT df_actvspec    DEFAULT (0)   for actvspec, "
                cmd = cmd & " CONSTRAINT df_actvtourn    DEFAULT (0)  for actvtourn, "
                cmd = cmd & " CONSTRAINT df_actvstndrd DEFAULT ('N')  for actvstndrd,"
                cmd = cmd & " CONSTRAINT df_actvorder    DEFAULT (0)  for actvorder, "

                cmd = cmd & " constraint df_actvchk1   DEFAULT ('N') for actvchk1,"
                cmd = cmd & " constraint df_actvchk2   DEFAULT ('N') for actvchk2,"
                cmd = cmd & " constraint df_actvchk3   DEFAULT ('N') for actvchk3,"
                cmd = cmd & " constraint df_actvchk4   DEFAULT ('N') for actvchk4,"
                cmd = cmd & " constraint df_actvchk5   DEFAULT ('N') for actvchk5,"
                cmd = cmd & " constraint df_actvchk6   DEFAULT ('N') for actvchk6,"
                cmd = cmd & " constraint df_actvchk7   DEFAULT ('N') for actvchk7,"
                cmd = cmd & " constraint df_actvchk8   DEFAULT ('N') for actvchk8,"
                cmd = cmd & " constraint df_actvchk9   DEFAULT ('N') for actvchk9,"
                cmd = cmd & " constraint df_actvchk10  DEFAULT ('N') for actvchk10,"
                cmd = cmd & " constraint df_actvstdium DEFAULT ('N') for actvstdium,"

                ' This is the last default, so it has no trailing comma, and the SQL Server list
                ' adds no closing text after it.
                cmd = cmd & " CONSTRAINT df_actvcrdate DEFAULT (" & str_df_date & ")  FOR actvcrdate "

            Else
                ' The Oracle form has no constraint names and no str_nocheck. The parenthesis
                ' opened here is closed on the final column.
                cmd = cmd & "MODIFY ("
                cmd = cmd & " actvdoc    DEFAULT ('N'),"
                cmd = cmd & " actvdate   DEFAULT (" & str_df_date & "),"
                cmd = cmd & " actvuserid DEFAULT (" & str_df_user & "),"
                cmd = cmd & " actvugroup DEFAULT (' '),"
                cmd = cmd & " actvevcode DEFAULT (' '),"
                cmd = cmd & " actvevent  DEFAULT (' '),"
                cmd = cmd & " actvname   DEFAULT (' '),"
                cmd = cmd & " actvtype   DEFAULT (' '),"
                cmd = cmd & " actvinvite DEFAULT (0),"
                cmd = cmd & " actvattend DEFAULT (0),"
                cmd = cmd & " actvcost   DEFAULT (0),"
                cmd = cmd & " actvgoal   DEFAULT (0),"
                cmd = cmd & " actvprloss DEFAULT (0),"
                cmd = cmd & " actvincome DEFAULT (0),"
                cmd = cmd & " actvtguest DEFAULT (0),"
                cmd = cmd & " actvbcost  DEFAULT (0) ,"
                cmd = cmd & " actvbincom DEFAULT (0) ,"
                cmd = cmd & " actvbprlos DEFAULT (0) ,"
                cmd = cmd & " actvbguest DEFAULT (0),"
                cmd = cmd & " actvbattnd DEFAULT (0),"
                cmd = cmd & " actvmngues DEFAULT (0),"
                cmd = cmd & " actvmxgues DEFAULT (0), "
                cmd = cmd & " actvsucces DEFAULT (' '),"
                cmd = cmd & " actvorgflg DEFAULT ('N'),"
                cmd = cmd & " actvexpflg DEFAULT ('N'),"
                cmd = cmd & " actvitemfl DEFAULT ('N'),"
                cmd = cmd & " actvvolflg DEFAULT ('N'),"
                cmd = cmd & " actvgstflg DEFAULT ('N'),"
                cmd = cmd & " actvothrfl DEFAULT ('N'),"
                cmd = cmd & " actvcorrfl DEFAULT ('N'),"
                cmd = cmd & " actvactflg DEFAULT ('N'),"
                cmd = cmd & " actvfnum   DEFAULT ('52'), "
                cmd = cmd & " actvfee    DEFAULT (0),"
                cmd = cmd & " actvcntry  DEFAULT (' '),"
                cmd = cmd & " actvspkrfl DEFAULT ('N'),"
                cmd = cmd & " actvyesno   DEFAULT ('N'),"
                cmd = cmd & " actvseatfl  DEFAULT ('N'),"
                cmd = cmd & " actvspec    DEFAULT (0),"
                cmd = cmd & " actvtourn   DEFAULT (0),"
                cmd = cmd & " actvstndrd  DEFAULT ('N'),"
                cmd = cmd & " actvorder   DEFAULT (0),"
                cmd = cmd & " actvchk1   DEFAULT ('N'),"
                cmd = cmd & " actvchk2   DEFAULT ('N'),"
                cmd = cmd & " actvchk3   DEFAULT ('N'),"
                cmd = cmd & " actvchk4   DEFAULT ('N'),"
                cmd = cmd & " actvchk5   DEFAULT ('N'),"
                cmd = cmd & " actvchk6   DEFAULT ('N'),"
                cmd = cmd & " actvchk7   DEFAULT ('N'),"
                cmd = cmd & " actvchk8   DEFAULT ('N'),"
                cmd = cmd & " actvchk9   DEFAULT ('N'),"
                cmd = cmd & " actvchk10  DEFAULT ('N'),"

                cmd = cmd & " actvstdium DEFAULT ('N'),"
                ' The closing parenthesis of the MODIFY list must stay on whichever column comes
                ' last.
                cmd = cmd & " actvcrdate DEFAULT (" & str_df_date & ") )"
            End If
        End If


        ' Lets the form process pending messages and repaint before the blocking ODBC call.
        System.Windows.Forms.Application.DoEvents()
        ' Only SQL_ERROR counts as failure; any other return code takes the success path. Len(cmd)
        ' passes the length of the text in characters.
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then
            Call DescribeError(ghdbc, ghstmt)
        Else
            ' Closes the cursor on ghstmt so the next call can reuse the same handle; retcode is
            ' not checked afterward.
            retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
            activity_constraints = True
        End If


    End Function
    ''' <summary>
    ''' Same group codes and return values as activity_constraints, applied to the attendance table.
    ''' </summary>
    Public Function attendance_constraints(ByRef ctype_Renamed As Short) As Short
        cmd = "Alter table attendance "
        If ctype_Renamed = 3 Then
            cmd = cmd & str_nocheck
            ' fk_attadesrc references ade_source(table_val), unlike every other key here, which
            ' uses table_code. All eight keys run as one statement.
            cmd = cmd & " constraint fk_attlook1 foreign  key (attlook1)  References attendance_lookup1(table_code)," & " constraint fk_attlook2 foreign  key (attlook2)  References attendance_lookup2(table_code)," & " constraint fk_attlook3 foreign  key (attlook3)  References attendance_lookup3(table_code)," & " constraint fk_attlook4 foreign  key (attlook4)  References attendance_lookup4(table_code)," & " constraint fk_attlook5 foreign  key (attlook5)  References attendance_lookup5(table_code)," & " constraint fk_attlook6 foreign  key (attlook6)  References attendance_lookup6(table_code)," & " constraint fk_attadesrc foreign  key (attadesrc)  References ade_source(table_val)," & " constraint fk_attsource foreign key (attsource) References source_types(table_code)" & paren

        ElseIf ctype_Renamed = 1 Then
            cmd = cmd & str_nocheck
            ' attfnum is pinned to '53', the same value as its default. All flag columns admit
            ' only 'Y' or 'N', and their defaults are 'N'.
            cmd = cmd & " CONSTRAINT ck_attfnum     CHECK (attfnum = '53'), " & " CONSTRAINT ck_attattnded  CHECK (attattnded in ('Y','N'))," & " CONSTRAINT ck_attothrfl   CHECK (attothrfl in ('Y','N'))," & " constraint ck_attyesno    CHECK (attyesno in ('Y','N'))," & " constraint ck_attpend     CHECK (attpend in ('Y','N'))," & " constraint ck_attchk1  CHECK (attchk1 in ('Y','N'))," & " constraint ck_attchk2  CHECK (attchk2 in ('Y','N'))," & " constraint ck_attchk3  CHECK (attchk3 in ('Y','N'))," & " constraint ck_attchk4  CHECK (attchk4 in ('Y','N'))," & " constraint ck_attchk5  CHECK (attchk5 in ('Y','N'))," & " constraint ck_attchk6  CHECK (attchk6 in ('Y','N'))," & " constraint ck_attchk7  CHECK (attchk7 in ('Y','N'))," & " constraint ck_attchk8  CHECK (attchk8 in ('Y','N'))," & " constraint ck_attchk9  CHECK (attchk9 in ('Y','N'))," & " constraint ck_attchk10 CHECK (attchk10 in ('Y','N'))," & " CONSTRAINT ck_attgitemfl  CHECK (attgitemfl in ('Y','N'))" & paren

        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            ' str_nonclustered and paren2 are placed as in the activity primary key.
            cmd = cmd & " constraint pk_attendance primary key " & str_nonclustered & " (attkey) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            ' Option1(3) chooses SQL Server syntax here as well. The MODIFY list below must match
            ' this one column for column.
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " CONSTRAINT df_attdoc    DEFAULT ('N')      FOR attdoc, "
                cmd = cmd & " CONSTRAINT df_attdate   DEFAULT (" & str_df_date & ")  FOR attdate, "
                cmd = cmd & " CONSTRAINT df_attuserid DEFAULT (" & str_df_user & ")  FOR attuserid, "
                cmd = cmd & " CONSTRAINT df_attugroup DEFAULT (' ')      FOR attugroup, "
                cmd = cmd & " CONSTRAINT df_attattnded DEFAULT ('N')     FOR attattnded,"
                cmd = cmd & " CONSTRAINT df_attgitemfl DEFAULT ('N')     FOR attgitemfl,"
                cmd = cmd & " CONSTRAINT df_attothrfl DEFAULT  ('N')     FOR attothrfl,"
                cmd = cmd & " CONSTRAINT df_attguestky DEFAULT (0)       FOR attguestky,"
                cmd = cmd & " CONSTRAINT df_attregkey DEFAULT  (0)       FOR attregkey,"
                cmd = cmd & " CONSTRAINT df_attlnkkey DEFAULT  (0)       FOR attlnkkey,"
                cmd = cmd & " CONSTRAINT df_attfee    DEFAULT  (0)       FOR attfee, "
                ' This default must keep matching ck_attfnum, or inserts that omit attfnum fail
                ' the check.
                cmd = cmd & " CONSTRAINT df_attfnum   DEFAULT  ('53')    FOR attfnum, "
                cmd = cmd & " CONSTRAINT df_attcrdate  DEFAULT  (" & str_df_date & ")  FOR attcrdate, "
                cmd = cmd & " CONSTRAINT df_attevcode  DEFAULT  (' ')    FOR attevcode,"
                cmd = cmd & " CONSTRAINT df_attevent   DEFAULT  (' ')    FOR attevent,"
                cmd = cmd & " CONSTRAINT df_attsource  DEFAULT  (' ')    FOR attsource,"

                cmd = cmd & " constraint df_attyesno   DEFAULT ('N') for attyesno,"
                cmd = cmd & " constraint df_attpend    DEFAULT ('N') for attpend,"
                cmd = cmd & " CONSTRAINT df_attseatkey DEFAULT (0) for attseatkey,"
                cmd = cmd & " constraint df_attchk1   DEFAULT ('N') for attchk1,"
                cmd = cmd & " constraint df_attchk2   DEFAULT ('N') for attchk2,"
                cmd = cmd & " constraint df_attchk3   DEFAULT ('N') for attchk3,"
                cmd = cmd & " constraint df_attchk4   DEFAULT ('N') for attchk4,"
                cmd = cmd & " constraint df_attchk5   DEFAULT ('N') for attchk5,"
                cmd = cmd & " constraint df_attchk6   DEFAULT ('N') for attchk6,"
                cmd = cmd & " constraint df_attchk7   DEFAULT ('N') for attchk7,"
                cmd = cmd & " constraint df_attchk8   DEFAULT ('N') for attchk8,"
                cmd = cmd & " constraint df_attchk9   DEFAULT ('N') for attchk9,"
                cmd = cmd & " constraint df_attchk10  DEFAULT ('N') for attchk10,"


                ' This is the last default, so it has no trailing comma. A new entry added after
                ' it needs a comma put on this line.
                cmd = cmd & " CONSTRAINT df_attactvity DEFAULT  (' ')    FOR attactvity"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " attdoc     DEFAULT ('N'),"
                cmd = cmd & " attdate    DEFAULT (" & str_df_date & "),"
                cmd = cmd & " attuserid  DEFAULT (" & str_df_user & "),"
                cmd = cmd & " attugroup  DEFAULT (' '),"
                cmd = cmd & " attattnded DEFAULT ('N'),"
                cmd = cmd & " attgitemfl DEFAULT ('N'),"
                cmd = cmd & " attothrfl  DEFAULT ('N'),"
                cmd = cmd & " attguestky DEFAULT (0),"
                cmd = cmd & " attregkey  DEFAULT (0),"
                cmd = cmd & " attlnkkey  DEFAULT (0),"
                cmd = cmd & " attfee     DEFAULT (0),"
                cmd = cmd & " attfnum    DEFAULT ('53'),"
                cmd = cmd & " attcrdate  DEFAULT (" & str_df_date & "),"
                cmd = cmd & " attevcode  DEFAULT (' '),"
                cmd = cmd & " attevent   DEFAULT (' '),"
                cmd = cmd & " attsource  DEFAULT (' '),"
                cmd = cmd & " attyesno   DEFAULT ('N'),"
                cmd = cmd & " attpend    DEFAULT ('N'),"
                cmd = cmd & " attseatkey DEFAULT (0),"
                cmd = cmd & " attchk1   DEFAULT ('N'),"
                cmd = cmd & " attchk2   DEFAULT ('N'),"
                cmd = cmd & " attchk3   DEFAULT ('N'),"
                cmd = cmd & " attchk4   DEFAULT ('N'),"
                cmd = cmd & " attchk5   DEFAULT ('N'),"
                cmd = cmd & " attchk6   DEFAULT ('N'),"
                cmd = cmd & " attchk7   DEFAULT ('N'),"
                cmd = cmd & " attchk8   DEFAULT ('N'),"
                cmd = cmd & " attchk9   DEFAULT ('N'),"
                cmd = cmd & " attchk10  DEFAULT ('N'),"
                ' The closing parenthesis of the MODIFY list stays on the last column.
                cmd = cmd & " attactvity DEFAULT (' ') )"
            End If
        End If


        ' Lets the form repaint before the blocking call.
        System.Windows.Forms.Application.DoEvents()
        ' As in activity_constraints, only SQL_ERROR counts as failure, and the function then
        ' returns 0.
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then
            Call DescribeError(ghdbc, ghstmt)
        Else
            ' Closes the cursor so ghstmt is ready for the next statement.
            retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
            attendance_constraints = True
        End If

    End Function
End Module
