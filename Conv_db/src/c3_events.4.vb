Option Strict Off
Option Explicit On
''' <summary>
''' Constraint routines for the event tables that createconstraints (Form1.4.vb) routes here.
''' Same ctype_Renamed codes and dialect choice as the c1_Profiles routines.
''' </summary>
Partial Module c3_events

    Public Function expenses_constraints(ByRef ctype_Renamed As Short) As Short

        cmd = "Alter table expenses "

        If ctype_Renamed = 3 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint fk_exptype foreign key (exptype) References expense_type(table_code),"
            cmd = cmd & " constraint fk_explook1 foreign key (explook1) References expenses_lookup1(table_code),"
            cmd = cmd & " constraint fk_explook2 foreign key (explook2) References expenses_lookup2(table_code),"
            cmd = cmd & " constraint fk_explook3 foreign key (explook3) References expenses_lookup3(table_code)"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 1 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint ck_expothrfl CHECK (expothrfl in ('Y','N')),"
            cmd = cmd & " constraint ck_expyesno CHECK (expyesno in ('Y','N')),"
            cmd = cmd & " constraint ck_expchk1 CHECK (expchk1 in ('Y','N')),"
            cmd = cmd & " constraint ck_expchk2 CHECK (expchk2 in ('Y','N')),"
            cmd = cmd & " constraint ck_expchk3 CHECK (expchk3 in ('Y','N')),"
            cmd = cmd & " constraint ck_expchk4 CHECK (expchk4 in ('Y','N')),"
            cmd = cmd & " constraint ck_expchk5 CHECK (expchk5 in ('Y','N')),"
            cmd = cmd & " constraint ck_expchk6 CHECK (expchk6 in ('Y','N')),"
            cmd = cmd & " constraint ck_expchk7 CHECK (expchk7 in ('Y','N')),"
            cmd = cmd & " constraint ck_expchk8 CHECK (expchk8 in ('Y','N')),"
            cmd = cmd & " constraint ck_expchk9 CHECK (expchk9 in ('Y','N')),"
            cmd = cmd & " constraint ck_expchk10 CHECK (expchk10 in ('Y','N')),"
            cmd = cmd & " constraint ck_expfnum CHECK (expfnum = '51')"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint pk_expenses primary key " & str_nonclustered & " (expkey) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " constraint df_expdoc DEFAULT ('N') FOR expdoc,"
                cmd = cmd & " constraint df_expdate DEFAULT (" & str_df_date & ") FOR expdate,"
                cmd = cmd & " constraint df_expuserid DEFAULT (" & str_df_user & ") FOR expuserid,"
                cmd = cmd & " constraint df_expugroup DEFAULT (' ') FOR expugroup,"
                cmd = cmd & " constraint df_exptype DEFAULT (' ') FOR exptype,"
                cmd = cmd & " constraint df_expcost DEFAULT (0) FOR expcost,"
                cmd = cmd & " constraint df_explnkfil DEFAULT (' ') FOR explnkfil,"
                cmd = cmd & " constraint df_explnkkey DEFAULT (0) FOR explnkkey,"
                cmd = cmd & " constraint df_expfnum DEFAULT ('51') FOR expfnum,"
                cmd = cmd & " constraint df_expcrdate DEFAULT (" & str_df_date & ") FOR expcrdate,"
                cmd = cmd & " constraint df_expothrfl DEFAULT ('N') FOR expothrfl,"
                cmd = cmd & " constraint df_expestcost DEFAULT (0) FOR expestcost,"
                cmd = cmd & " constraint df_expevncode DEFAULT (' ') FOR expevncode,"
                cmd = cmd & " constraint df_expyesno DEFAULT ('N') FOR expyesno,"
                cmd = cmd & " constraint df_expchk1 DEFAULT ('N') FOR expchk1,"
                cmd = cmd & " constraint df_expchk2 DEFAULT ('N') FOR expchk2,"
                cmd = cmd & " constraint df_expchk3 DEFAULT ('N') FOR expchk3,"
                cmd = cmd & " constraint df_expchk4 DEFAULT ('N') FOR expchk4,"
                cmd = cmd & " constraint df_expchk5 DEFAULT ('N') FOR expchk5,"
                cmd = cmd & " constraint df_expchk6 DEFAULT ('N') FOR expchk6,"
                cmd = cmd & " constraint df_expchk7 DEFAULT ('N') FOR expchk7,"
                cmd = cmd & " constraint df_expchk8 DEFAULT ('N') FOR expchk8,"
                cmd = cmd & " constraint df_expchk9 DEFAULT ('N') FOR expchk9,"
                cmd = cmd & " constraint df_expchk10 DEFAULT ('N') FOR expchk10"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " expdoc DEFAULT ('N'),"
                cmd = cmd & " expdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " expuserid DEFAULT (" & str_df_user & "),"
                cmd = cmd & " expugroup DEFAULT (' '),"
                cmd = cmd & " exptype DEFAULT (' '),"
                cmd = cmd & " expcost DEFAULT (0),"
                cmd = cmd & " explnkfil DEFAULT (' '),"
                cmd = cmd & " explnkkey DEFAULT (0),"
                cmd = cmd & " expfnum DEFAULT ('51'),"
                cmd = cmd & " expcrdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " expothrfl DEFAULT ('N'),"
                cmd = cmd & " expestcost DEFAULT (0),"
                cmd = cmd & " expevncode DEFAULT (' '),"
                cmd = cmd & " expyesno DEFAULT ('N'),"
                cmd = cmd & " expchk1 DEFAULT ('N'),"
                cmd = cmd & " expchk2 DEFAULT ('N'),"
                cmd = cmd & " expchk3 DEFAULT ('N'),"
                cmd = cmd & " expchk4 DEFAULT ('N'),"
                cmd = cmd & " expchk5 DEFAULT ('N'),"
                cmd = cmd & " expchk6 DEFAULT ('N'),"
                cmd = cmd & " expchk7 DEFAULT ('N'),"
                cmd = cmd & " expchk8 DEFAULT ('N'),"
                cmd = cmd & " expchk9 DEFAULT ('N'),"
                cmd = cmd & " expchk10 DEFAULT ('N'))"
            End If
        End If

        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Function

    Public Function event_guest_constraints(ByRef ctype_Renamed As Short) As Short

        cmd = "Alter table event_guest "

        If ctype_Renamed = 3 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint fk_guestntype foreign key (guestntype) References name_types(table_code),"
            cmd = cmd & " constraint fk_gueststate foreign key (gueststate) References places(table_code),"
            cmd = cmd & " constraint fk_guestcntry foreign key (guestcntry) References countries(table_code),"
            cmd = cmd & " constraint fk_guestlook1 foreign key (guestlook1) References event_guest_lookup1(table_code),"
            cmd = cmd & " constraint fk_guestlook2 foreign key (guestlook2) References event_guest_lookup2(table_code),"
            cmd = cmd & " constraint fk_guestlook3 foreign key (guestlook3) References event_guest_lookup3(table_code),"
            cmd = cmd & " constraint fk_guestadesr foreign key (guestadesr) References ade_source(table_val)"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 1 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint ck_guestnprnt CHECK (guestnprnt in ('Y','N')),"
            cmd = cmd & " constraint ck_guestattnd CHECK (guestattnd in ('Y','N')),"
            cmd = cmd & " constraint ck_guestothfl CHECK (guestothfl in ('Y','N')),"
            cmd = cmd & " constraint ck_guestattfl CHECK (guestattfl in ('Y','N')),"
            cmd = cmd & " constraint ck_guestdupfl CHECK (guestdupfl in ('Y','N')),"
            cmd = cmd & " constraint ck_guestgitmf CHECK (guestgitmf in ('Y','N')),"
            cmd = cmd & " constraint ck_guestyesno CHECK (guestyesno in ('Y','N')),"
            cmd = cmd & " constraint ck_guestpend CHECK (guestpend in ('Y','N')),"
            cmd = cmd & " constraint ck_guestchk1 CHECK (guestchk1 in ('Y','N')),"
            cmd = cmd & " constraint ck_guestchk2 CHECK (guestchk2 in ('Y','N')),"
            cmd = cmd & " constraint ck_guestchk3 CHECK (guestchk3 in ('Y','N')),"
            cmd = cmd & " constraint ck_guestchk4 CHECK (guestchk4 in ('Y','N')),"
            cmd = cmd & " constraint ck_guestchk5 CHECK (guestchk5 in ('Y','N')),"
            cmd = cmd & " constraint ck_guestchk6 CHECK (guestchk6 in ('Y','N')),"
            cmd = cmd & " constraint ck_guestchk7 CHECK (guestchk7 in ('Y','N')),"
            cmd = cmd & " constraint ck_guestchk8 CHECK (guestchk8 in ('Y','N')),"
            cmd = cmd & " constraint ck_guestchk9 CHECK (guestchk9 in ('Y','N')),"
            cmd = cmd & " constraint ck_guestchk10 CHECK (guestchk10 in ('Y','N')),"
            cmd = cmd & " constraint ck_guestfnum CHECK (guestfnum = '54')"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint pk_event_guest primary key " & str_nonclustered & " (guestkey) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " constraint df_guestdoc DEFAULT ('N') FOR guestdoc,"
                cmd = cmd & " constraint df_guestdate DEFAULT (" & str_df_date & ") FOR guestdate,"
                cmd = cmd & " constraint df_guestuid DEFAULT (" & str_df_user & ") FOR guestuid,"
                cmd = cmd & " constraint df_guestugrp DEFAULT (' ') FOR guestugrp,"
                cmd = cmd & " constraint df_guestevncd DEFAULT (' ') FOR guestevncd,"
                cmd = cmd & " constraint df_guestevent DEFAULT (' ') FOR guestevent,"
                cmd = cmd & " constraint df_guestpldge DEFAULT (0) FOR guestpldge,"
                cmd = cmd & " constraint df_guestnprnt DEFAULT ('N') FOR guestnprnt,"
                cmd = cmd & " constraint df_guestattnd DEFAULT ('N') FOR guestattnd,"
                cmd = cmd & " constraint df_guestlnkfl DEFAULT (' ') FOR guestlnkfl,"
                cmd = cmd & " constraint df_guestlnkky DEFAULT (0) FOR guestlnkky,"
                cmd = cmd & " constraint df_guestfnum DEFAULT ('54') FOR guestfnum,"
                cmd = cmd & " constraint df_guestcrdat DEFAULT (" & str_df_date & ") FOR guestcrdat,"
                cmd = cmd & " constraint df_guestothfl DEFAULT ('N') FOR guestothfl,"
                cmd = cmd & " constraint df_guestattfl DEFAULT ('N') FOR guestattfl,"
                cmd = cmd & " constraint df_guestdupfl DEFAULT ('N') FOR guestdupfl,"
                cmd = cmd & " constraint df_guestgitmf DEFAULT ('N') FOR guestgitmf,"
                cmd = cmd & " constraint df_guestcntry DEFAULT (' ') FOR guestcntry,"
                cmd = cmd & " constraint df_guestyesno DEFAULT ('N') FOR guestyesno,"
                cmd = cmd & " constraint df_guestpend DEFAULT ('N') FOR guestpend,"
                cmd = cmd & " constraint df_guestchk1 DEFAULT ('N') FOR guestchk1,"
                cmd = cmd & " constraint df_guestchk2 DEFAULT ('N') FOR guestchk2,"
                cmd = cmd & " constraint df_guestchk3 DEFAULT ('N') FOR guestchk3,"
                cmd = cmd & " constraint df_guestchk4 DEFAULT ('N') FOR guestchk4,"
                cmd = cmd & " constraint df_guestchk5 DEFAULT ('N') FOR guestchk5,"
                cmd = cmd & " constraint df_guestchk6 DEFAULT ('N') FOR guestchk6,"
                cmd = cmd & " constraint df_guestchk7 DEFAULT ('N') FOR guestchk7,"
                cmd = cmd & " constraint df_guestchk8 DEFAULT ('N') FOR guestchk8,"
                cmd = cmd & " constraint df_guestchk9 DEFAULT ('N') FOR guestchk9,"
                cmd = cmd & " constraint df_guestchk10 DEFAULT ('N') FOR guestchk10"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " guestdoc DEFAULT ('N'),"
                cmd = cmd & " guestdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " guestuid DEFAULT (" & str_df_user & "),"
                cmd = cmd & " guestugrp DEFAULT (' '),"
                cmd = cmd & " guestevncd DEFAULT (' '),"
                cmd = cmd & " guestevent DEFAULT (' '),"
                cmd = cmd & " guestpldge DEFAULT (0),"
                cmd = cmd & " guestnprnt DEFAULT ('N'),"
                cmd = cmd & " guestattnd DEFAULT ('N'),"
                cmd = cmd & " guestlnkfl DEFAULT (' '),"
                cmd = cmd & " guestlnkky DEFAULT (0),"
                cmd = cmd & " guestfnum DEFAULT ('54'),"
                cmd = cmd & " guestcrdat DEFAULT (" & str_df_date & "),"
                cmd = cmd & " guestothfl DEFAULT ('N'),"
                cmd = cmd & " guestattfl DEFAULT ('N'),"
                cmd = cmd & " guestdupfl DEFAULT ('N'),"
                cmd = cmd & " guestgitmf DEFAULT ('N'),"
                cmd = cmd & " guestcntry DEFAULT (' '),"
                cmd = cmd & " guestyesno DEFAULT ('N'),"
                cmd = cmd & " guestpend DEFAULT ('N'),"
                cmd = cmd & " guestchk1 DEFAULT ('N'),"
                cmd = cmd & " guestchk2 DEFAULT ('N'),"
                cmd = cmd & " guestchk3 DEFAULT ('N'),"
                cmd = cmd & " guestchk4 DEFAULT ('N'),"
                cmd = cmd & " guestchk5 DEFAULT ('N'),"
                cmd = cmd & " guestchk6 DEFAULT ('N'),"
                cmd = cmd & " guestchk7 DEFAULT ('N'),"
                cmd = cmd & " guestchk8 DEFAULT ('N'),"
                cmd = cmd & " guestchk9 DEFAULT ('N'),"
                cmd = cmd & " guestchk10 DEFAULT ('N'))"
            End If
        End If

        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Function

    Public Function registration_constraints(ByRef ctype_Renamed As Short) As Short

        cmd = "Alter table registration "

        If ctype_Renamed = 3 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint fk_regstatus foreign key (regstatus) References registration_status(table_code),"
            cmd = cmd & " constraint fk_regntype foreign key (regntype) References name_types(table_code),"
            cmd = cmd & " constraint fk_regsource foreign key (regsource) References source_types(table_code),"
            cmd = cmd & " constraint fk_reglook1 foreign key (reglook1) References registration_lookup1(table_code),"
            cmd = cmd & " constraint fk_reglook2 foreign key (reglook2) References registration_lookup2(table_code),"
            cmd = cmd & " constraint fk_reglook3 foreign key (reglook3) References registration_lookup3(table_code),"
            cmd = cmd & " constraint fk_regadesrc foreign key (regadesrc) References ade_source(table_val)"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 1 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint ck_regincmflg CHECK (regincmflg in ('Y','N')),"
            cmd = cmd & " constraint ck_regguestfl CHECK (regguestfl in ('Y','N')),"
            cmd = cmd & " constraint ck_regsolflg CHECK (regsolflg in ('Y','N')),"
            cmd = cmd & " constraint ck_reggiftfl CHECK (reggiftfl in ('Y','N')),"
            cmd = cmd & " constraint ck_regothrfl CHECK (regothrfl in ('Y','N')),"
            cmd = cmd & " constraint ck_regcorrfl CHECK (regcorrfl in ('Y','N')),"
            cmd = cmd & " constraint ck_regyesno CHECK (regyesno in ('Y','N')),"
            cmd = cmd & " constraint ck_regpend CHECK (regpend in ('Y','N')),"
            cmd = cmd & " constraint ck_regchk1 CHECK (regchk1 in ('Y','N')),"
            cmd = cmd & " constraint ck_regchk2 CHECK (regchk2 in ('Y','N')),"
            cmd = cmd & " constraint ck_regchk3 CHECK (regchk3 in ('Y','N')),"
            cmd = cmd & " constraint ck_regchk4 CHECK (regchk4 in ('Y','N')),"
            cmd = cmd & " constraint ck_regchk5 CHECK (regchk5 in ('Y','N')),"
            cmd = cmd & " constraint ck_regchk6 CHECK (regchk6 in ('Y','N')),"
            cmd = cmd & " constraint ck_regchk7 CHECK (regchk7 in ('Y','N')),"
            cmd = cmd & " constraint ck_regchk8 CHECK (regchk8 in ('Y','N')),"
            cmd = cmd & " constraint ck_regchk9 CHECK (regchk9 in ('Y','N')),"
            cmd = cmd & " constraint ck_regchk10 CHECK (regchk10 in ('Y','N')),"
            cmd = cmd & " constraint ck_regfnum CHECK (regfnum = '56')"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint pk_registration primary key " & str_nonclustered & " (regkey) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " constraint df_regdoc DEFAULT ('N') FOR regdoc,"
                cmd = cmd & " constraint df_regdate DEFAULT (" & str_df_date & ") FOR regdate,"
                cmd = cmd & " constraint df_reguserid DEFAULT (" & str_df_user & ") FOR reguserid,"
                cmd = cmd & " constraint df_regugroup DEFAULT (' ') FOR regugroup,"
                cmd = cmd & " constraint df_regevncode DEFAULT (' ') FOR regevncode,"
                cmd = cmd & " constraint df_regevent DEFAULT (' ') FOR regevent,"
                cmd = cmd & " constraint df_regstatus DEFAULT (' ') FOR regstatus,"
                cmd = cmd & " constraint df_regcost DEFAULT (0) FOR regcost,"
                cmd = cmd & " constraint df_regpaid DEFAULT (0) FOR regpaid,"
                cmd = cmd & " constraint df_regbalance DEFAULT (0) FOR regbalance,"
                cmd = cmd & " constraint df_regtickets DEFAULT (0) FOR regtickets,"
                cmd = cmd & " constraint df_regrsvp DEFAULT (' ') FOR regrsvp,"
                cmd = cmd & " constraint df_regincmflg DEFAULT ('N') FOR regincmflg,"
                cmd = cmd & " constraint df_regguestfl DEFAULT ('N') FOR regguestfl,"
                cmd = cmd & " constraint df_regsolflg DEFAULT ('N') FOR regsolflg,"
                cmd = cmd & " constraint df_reggiftfl DEFAULT ('N') FOR reggiftfl,"
                cmd = cmd & " constraint df_reglnkfil DEFAULT (' ') FOR reglnkfil,"
                cmd = cmd & " constraint df_reglnkkey DEFAULT (0) FOR reglnkkey,"
                cmd = cmd & " constraint df_regfnum DEFAULT ('56') FOR regfnum,"
                cmd = cmd & " constraint df_regcrdate DEFAULT (" & str_df_date & ") FOR regcrdate,"
                cmd = cmd & " constraint df_regothrfl DEFAULT ('N') FOR regothrfl,"
                cmd = cmd & " constraint df_regcorrfl DEFAULT ('N') FOR regcorrfl,"
                cmd = cmd & " constraint df_regesolkey DEFAULT (0) FOR regesolkey,"
                cmd = cmd & " constraint df_regpledge DEFAULT (0) FOR regpledge,"
                cmd = cmd & " constraint df_regsource DEFAULT (' ') FOR regsource,"
                cmd = cmd & " constraint df_regyesno DEFAULT ('N') FOR regyesno,"
                cmd = cmd & " constraint df_regpend DEFAULT ('N') FOR regpend,"
                cmd = cmd & " constraint df_regchk1 DEFAULT ('N') FOR regchk1,"
                cmd = cmd & " constraint df_regchk2 DEFAULT ('N') FOR regchk2,"
                cmd = cmd & " constraint df_regchk3 DEFAULT ('N') FOR regchk3,"
                cmd = cmd & " constraint df_regchk4 DEFAULT ('N') FOR regchk4,"
                cmd = cmd & " constraint df_regchk5 DEFAULT ('N') FOR regchk5,"
                cmd = cmd & " constraint df_regchk6 DEFAULT ('N') FOR regchk6,"
                cmd = cmd & " constraint df_regchk7 DEFAULT ('N') FOR regchk7,"
                cmd = cmd & " constraint df_regchk8 DEFAULT ('N') FOR regchk8,"
                cmd = cmd & " constraint df_regchk9 DEFAULT ('N') FOR regchk9,"
                cmd = cmd & " constraint df_regchk10 DEFAULT ('N') FOR regchk10"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " regdoc DEFAULT ('N'),"
                cmd = cmd & " regdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " reguserid DEFAULT (" & str_df_user & "),"
                cmd = cmd & " regugroup DEFAULT (' '),"
                cmd = cmd & " regevncode DEFAULT (' '),"
                cmd = cmd & " regevent DEFAULT (' '),"
                cmd = cmd & " regstatus DEFAULT (' '),"
                cmd = cmd & " regcost DEFAULT (0),"
                cmd = cmd & " regpaid DEFAULT (0),"
                cmd = cmd & " regbalance DEFAULT (0),"
                cmd = cmd & " regtickets DEFAULT (0),"
                cmd = cmd & " regrsvp DEFAULT (' '),"
                cmd = cmd & " regincmflg DEFAULT ('N'),"
                cmd = cmd & " regguestfl DEFAULT ('N'),"
                cmd = cmd & " regsolflg DEFAULT ('N'),"
                cmd = cmd & " reggiftfl DEFAULT ('N'),"
                cmd = cmd & " reglnkfil DEFAULT (' '),"
                cmd = cmd & " reglnkkey DEFAULT (0),"
                cmd = cmd & " regfnum DEFAULT ('56'),"
                cmd = cmd & " regcrdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " regothrfl DEFAULT ('N'),"
                cmd = cmd & " regcorrfl DEFAULT ('N'),"
                cmd = cmd & " regesolkey DEFAULT (0),"
                cmd = cmd & " regpledge DEFAULT (0),"
                cmd = cmd & " regsource DEFAULT (' '),"
                cmd = cmd & " regyesno DEFAULT ('N'),"
                cmd = cmd & " regpend DEFAULT ('N'),"
                cmd = cmd & " regchk1 DEFAULT ('N'),"
                cmd = cmd & " regchk2 DEFAULT ('N'),"
                cmd = cmd & " regchk3 DEFAULT ('N'),"
                cmd = cmd & " regchk4 DEFAULT ('N'),"
                cmd = cmd & " regchk5 DEFAULT ('N'),"
                cmd = cmd & " regchk6 DEFAULT ('N'),"
                cmd = cmd & " regchk7 DEFAULT ('N'),"
                cmd = cmd & " regchk8 DEFAULT ('N'),"
                cmd = cmd & " regchk9 DEFAULT ('N'),"
                cmd = cmd & " regchk10 DEFAULT ('N'))"
            End If
        End If

        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Function

    Public Function organizer_constraints(ByRef ctype_Renamed As Short) As Short

        cmd = "Alter table organizer "

        If ctype_Renamed = 3 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint fk_orgorgtype foreign key (orgorgtype) References organizer_type(table_code),"
            cmd = cmd & " constraint fk_orgntype foreign key (orgntype) References name_types(table_code),"
            cmd = cmd & " constraint fk_orglook1 foreign key (orglook1) References organizer_lookup1(table_code),"
            cmd = cmd & " constraint fk_orglook2 foreign key (orglook2) References organizer_lookup2(table_code),"
            cmd = cmd & " constraint fk_orglook3 foreign key (orglook3) References organizer_lookup3(table_code)"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 1 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint ck_orgothrfl CHECK (orgothrfl in ('Y','N')),"
            cmd = cmd & " constraint ck_orgyesno CHECK (orgyesno in ('Y','N')),"
            cmd = cmd & " constraint ck_orgchk1 CHECK (orgchk1 in ('Y','N')),"
            cmd = cmd & " constraint ck_orgchk2 CHECK (orgchk2 in ('Y','N')),"
            cmd = cmd & " constraint ck_orgchk3 CHECK (orgchk3 in ('Y','N')),"
            cmd = cmd & " constraint ck_orgchk4 CHECK (orgchk4 in ('Y','N')),"
            cmd = cmd & " constraint ck_orgchk5 CHECK (orgchk5 in ('Y','N')),"
            cmd = cmd & " constraint ck_orgchk6 CHECK (orgchk6 in ('Y','N')),"
            cmd = cmd & " constraint ck_orgchk7 CHECK (orgchk7 in ('Y','N')),"
            cmd = cmd & " constraint ck_orgchk8 CHECK (orgchk8 in ('Y','N')),"
            cmd = cmd & " constraint ck_orgchk9 CHECK (orgchk9 in ('Y','N')),"
            cmd = cmd & " constraint ck_orgchk10 CHECK (orgchk10 in ('Y','N')),"
            cmd = cmd & " constraint ck_orgfnum CHECK (orgfnum = '58')"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint pk_organizer primary key " & str_nonclustered & " (orgkey) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " constraint df_orgdoc DEFAULT ('N') FOR orgdoc,"
                cmd = cmd & " constraint df_orgdate DEFAULT (" & str_df_date & ") FOR orgdate,"
                cmd = cmd & " constraint df_orguserid DEFAULT (" & str_df_user & ") FOR orguserid,"
                cmd = cmd & " constraint df_orgugroup DEFAULT (' ') FOR orgugroup,"
                cmd = cmd & " constraint df_orgevncode DEFAULT (' ') FOR orgevncode,"
                cmd = cmd & " constraint df_orglnkfil DEFAULT (' ') FOR orglnkfil,"
                cmd = cmd & " constraint df_orglnkkey DEFAULT (0) FOR orglnkkey,"
                cmd = cmd & " constraint df_orgfnum DEFAULT ('58') FOR orgfnum,"
                cmd = cmd & " constraint df_orgcrdate DEFAULT (" & str_df_date & ") FOR orgcrdate,"
                cmd = cmd & " constraint df_orgothrfl DEFAULT ('N') FOR orgothrfl,"
                cmd = cmd & " constraint df_orgyesno DEFAULT ('N') FOR orgyesno,"
                cmd = cmd & " constraint df_orgchk1 DEFAULT ('N') FOR orgchk1,"
                cmd = cmd & " constraint df_orgchk2 DEFAULT ('N') FOR orgchk2,"
                cmd = cmd & " constraint df_orgchk3 DEFAULT ('N') FOR orgchk3,"
                cmd = cmd & " constraint df_orgchk4 DEFAULT ('N') FOR orgchk4,"
                cmd = cmd & " constraint df_orgchk5 DEFAULT ('N') FOR orgchk5,"
                cmd = cmd & " constraint df_orgchk6 DEFAULT ('N') FOR orgchk6,"
                cmd = cmd & " constraint df_orgchk7 DEFAULT ('N') FOR orgchk7,"
                cmd = cmd & " constraint df_orgchk8 DEFAULT ('N') FOR orgchk8,"
                cmd = cmd & " constraint df_orgchk9 DEFAULT ('N') FOR orgchk9,"
                cmd = cmd & " constraint df_orgchk10 DEFAULT ('N') FOR orgchk10"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " orgdoc DEFAULT ('N'),"
                cmd = cmd & " orgdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " orguserid DEFAULT (" & str_df_user & "),"
                cmd = cmd & " orgugroup DEFAULT (' '),"
                cmd = cmd & " orgevncode DEFAULT (' '),"
                cmd = cmd & " orglnkfil DEFAULT (' '),"
                cmd = cmd & " orglnkkey DEFAULT (0),"
                cmd = cmd & " orgfnum DEFAULT ('58'),"
                cmd = cmd & " orgcrdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " orgothrfl DEFAULT ('N'),"
                cmd = cmd & " orgyesno DEFAULT ('N'),"
                cmd = cmd & " orgchk1 DEFAULT ('N'),"
                cmd = cmd & " orgchk2 DEFAULT ('N'),"
                cmd = cmd & " orgchk3 DEFAULT ('N'),"
                cmd = cmd & " orgchk4 DEFAULT ('N'),"
                cmd = cmd & " orgchk5 DEFAULT ('N'),"
                cmd = cmd & " orgchk6 DEFAULT ('N'),"
                cmd = cmd & " orgchk7 DEFAULT ('N'),"
                cmd = cmd & " orgchk8 DEFAULT ('N'),"
                cmd = cmd & " orgchk9 DEFAULT ('N'),"
                cmd = cmd & " orgchk10 DEFAULT ('N'))"
            End If
        End If

        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Function

    Public Function event_solicitor_constraints(ByRef ctype_Renamed As Short) As Short

        cmd = "Alter table event_solicitor "

        If ctype_Renamed = 3 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint fk_esolntype foreign key (esolntype) References name_types(table_code),"
            cmd = cmd & " constraint fk_esollook1 foreign key (esollook1) References event_solicitor_lookup1(table_code),"
            cmd = cmd & " constraint fk_esollook2 foreign key (esollook2) References event_solicitor_lookup2(table_code),"
            cmd = cmd & " constraint fk_esollook3 foreign key (esollook3) References event_solicitor_lookup3(table_code)"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 1 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint ck_esolothrfl CHECK (esolothrfl in ('Y','N')),"
            cmd = cmd & " constraint ck_esolregflg CHECK (esolregflg in ('Y','N')),"
            cmd = cmd & " constraint ck_esolgoalfl CHECK (esolgoalfl in ('Y','N')),"
            cmd = cmd & " constraint ck_esolyesno CHECK (esolyesno in ('Y','N')),"
            cmd = cmd & " constraint ck_esolchk1 CHECK (esolchk1 in ('Y','N')),"
            cmd = cmd & " constraint ck_esolchk2 CHECK (esolchk2 in ('Y','N')),"
            cmd = cmd & " constraint ck_esolchk3 CHECK (esolchk3 in ('Y','N')),"
            cmd = cmd & " constraint ck_esolchk4 CHECK (esolchk4 in ('Y','N')),"
            cmd = cmd & " constraint ck_esolchk5 CHECK (esolchk5 in ('Y','N')),"
            cmd = cmd & " constraint ck_esolchk6 CHECK (esolchk6 in ('Y','N')),"
            cmd = cmd & " constraint ck_esolchk7 CHECK (esolchk7 in ('Y','N')),"
            cmd = cmd & " constraint ck_esolchk8 CHECK (esolchk8 in ('Y','N')),"
            cmd = cmd & " constraint ck_esolchk9 CHECK (esolchk9 in ('Y','N')),"
            cmd = cmd & " constraint ck_esolchk10 CHECK (esolchk10 in ('Y','N')),"
            cmd = cmd & " constraint ck_esolfnum CHECK (esolfnum = '59')"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint pk_event_solicitor primary key " & str_nonclustered & " (esolkey) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " constraint df_esoldoc DEFAULT ('N') FOR esoldoc,"
                cmd = cmd & " constraint df_esoldate DEFAULT (" & str_df_date & ") FOR esoldate,"
                cmd = cmd & " constraint df_esoluserid DEFAULT (" & str_df_user & ") FOR esoluserid,"
                cmd = cmd & " constraint df_esolugroup DEFAULT (' ') FOR esolugroup,"
                cmd = cmd & " constraint df_esolevcode DEFAULT (' ') FOR esolevcode,"
                cmd = cmd & " constraint df_esolgoal DEFAULT (0) FOR esolgoal,"
                cmd = cmd & " constraint df_esollnkfil DEFAULT (' ') FOR esollnkfil,"
                cmd = cmd & " constraint df_esollnkkey DEFAULT (0) FOR esollnkkey,"
                cmd = cmd & " constraint df_esolcrdate DEFAULT (" & str_df_date & ") FOR esolcrdate,"
                cmd = cmd & " constraint df_esolfnum DEFAULT ('59') FOR esolfnum,"
                cmd = cmd & " constraint df_esolothrfl DEFAULT ('N') FOR esolothrfl,"
                cmd = cmd & " constraint df_esolregflg DEFAULT ('N') FOR esolregflg,"
                cmd = cmd & " constraint df_esolgoalfl DEFAULT ('N') FOR esolgoalfl,"
                cmd = cmd & " constraint df_esolyesno DEFAULT ('N') FOR esolyesno,"
                cmd = cmd & " constraint df_esolchk1 DEFAULT ('N') FOR esolchk1,"
                cmd = cmd & " constraint df_esolchk2 DEFAULT ('N') FOR esolchk2,"
                cmd = cmd & " constraint df_esolchk3 DEFAULT ('N') FOR esolchk3,"
                cmd = cmd & " constraint df_esolchk4 DEFAULT ('N') FOR esolchk4,"
                cmd = cmd & " constraint df_esolchk5 DEFAULT ('N') FOR esolchk5,"
                cmd = cmd & " constraint df_esolchk6 DEFAULT ('N') FOR esolchk6,"
                cmd = cmd & " constraint df_esolchk7 DEFAULT ('N') FOR esolchk7,"
                cmd = cmd & " constraint df_esolchk8 DEFAULT ('N') FOR esolchk8,"
                cmd = cmd & " constraint df_esolchk9 DEFAULT ('N') FOR esolchk9,"
                cmd = cmd & " constraint df_esolchk10 DEFAULT ('N') FOR esolchk10"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " esoldoc DEFAULT ('N'),"
                cmd = cmd & " esoldate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " esoluserid DEFAULT (" & str_df_user & "),"
                cmd = cmd & " esolugroup DEFAULT (' '),"
                cmd = cmd & " esolevcode DEFAULT (' '),"
                cmd = cmd & " esolgoal DEFAULT (0),"
                cmd = cmd & " esollnkfil DEFAULT (' '),"
                cmd = cmd & " esollnkkey DEFAULT (0),"
                cmd = cmd & " esolcrdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " esolfnum DEFAULT ('59'),"
                cmd = cmd & " esolothrfl DEFAULT ('N'),"
                cmd = cmd & " esolregflg DEFAULT ('N'),"
                cmd = cmd & " esolgoalfl DEFAULT ('N'),"
                cmd = cmd & " esolyesno DEFAULT ('N'),"
                cmd = cmd & " esolchk1 DEFAULT ('N'),"
                cmd = cmd & " esolchk2 DEFAULT ('N'),"
                cmd = cmd & " esolchk3 DEFAULT ('N'),"
                cmd = cmd & " esolchk4 DEFAULT ('N'),"
                cmd = cmd & " esolchk5 DEFAULT ('N'),"
                cmd = cmd & " esolchk6 DEFAULT ('N'),"
                cmd = cmd & " esolchk7 DEFAULT ('N'),"
                cmd = cmd & " esolchk8 DEFAULT ('N'),"
                cmd = cmd & " esolchk9 DEFAULT ('N'),"
                cmd = cmd & " esolchk10 DEFAULT ('N'))"
            End If
        End If

        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Function

    Public Function event_income_constraints(ByRef ctype_Renamed As Short) As Short

        cmd = "Alter table event_income "

        If ctype_Renamed = 3 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint fk_einctender foreign key (einctender) References tender(table_code),"
            cmd = cmd & " constraint fk_einclook1 foreign key (einclook1) References event_income_lookup1(table_code),"
            cmd = cmd & " constraint fk_einclook2 foreign key (einclook2) References event_income_lookup2(table_code),"
            cmd = cmd & " constraint fk_einclook3 foreign key (einclook3) References event_income_lookup3(table_code),"
            cmd = cmd & " constraint fk_eincadesrc foreign key (eincadesrc) References ade_source(table_val)"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 1 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint ck_eincothrfl CHECK (eincothrfl in ('Y','N')),"
            cmd = cmd & " constraint ck_eincccflag CHECK (eincccflag in ('Y','N')),"
            cmd = cmd & " constraint ck_eincyesno CHECK (eincyesno in ('Y','N')),"
            cmd = cmd & " constraint ck_eincsecflg CHECK (eincsecflg in ('Y','N')),"
            cmd = cmd & " constraint ck_eincgikflg CHECK (eincgikflg in ('Y','N')),"
            cmd = cmd & " constraint ck_eincgiftfl CHECK (eincgiftfl in ('Y','N')),"
            cmd = cmd & " constraint ck_eincduesfl CHECK (eincduesfl in ('Y','N')),"
            cmd = cmd & " constraint ck_eincpend CHECK (eincpend in ('Y','N')),"
            cmd = cmd & " constraint ck_eincchk1 CHECK (eincchk1 in ('Y','N')),"
            cmd = cmd & " constraint ck_eincchk2 CHECK (eincchk2 in ('Y','N')),"
            cmd = cmd & " constraint ck_eincchk3 CHECK (eincchk3 in ('Y','N')),"
            cmd = cmd & " constraint ck_eincchk4 CHECK (eincchk4 in ('Y','N')),"
            cmd = cmd & " constraint ck_eincchk5 CHECK (eincchk5 in ('Y','N')),"
            cmd = cmd & " constraint ck_eincchk6 CHECK (eincchk6 in ('Y','N')),"
            cmd = cmd & " constraint ck_eincchk7 CHECK (eincchk7 in ('Y','N')),"
            cmd = cmd & " constraint ck_eincchk8 CHECK (eincchk8 in ('Y','N')),"
            cmd = cmd & " constraint ck_eincchk9 CHECK (eincchk9 in ('Y','N')),"
            cmd = cmd & " constraint ck_eincchk10 CHECK (eincchk10 in ('Y','N')),"
            cmd = cmd & " constraint ck_eincfnum CHECK (eincfnum = '60')"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint pk_event_income primary key " & str_nonclustered & " (einckey) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " constraint df_eincdoc DEFAULT ('N') FOR eincdoc,"
                cmd = cmd & " constraint df_eincdate DEFAULT (" & str_df_date & ") FOR eincdate,"
                cmd = cmd & " constraint df_eincuserid DEFAULT (" & str_df_user & ") FOR eincuserid,"
                cmd = cmd & " constraint df_eincugroup DEFAULT (' ') FOR eincugroup,"
                cmd = cmd & " constraint df_eincevncod DEFAULT (' ') FOR eincevncod,"
                cmd = cmd & " constraint df_eincpaid DEFAULT (0) FOR eincpaid,"
                cmd = cmd & " constraint df_eincgiftky DEFAULT (0) FOR eincgiftky,"
                cmd = cmd & " constraint df_einclnkfl DEFAULT (' ') FOR einclnkfl,"
                cmd = cmd & " constraint df_einclnkky DEFAULT (0) FOR einclnkky,"
                cmd = cmd & " constraint df_eincfnum DEFAULT ('60') FOR eincfnum,"
                cmd = cmd & " constraint df_einccrdate DEFAULT (" & str_df_date & ") FOR einccrdate,"
                cmd = cmd & " constraint df_eincothrfl DEFAULT ('N') FOR eincothrfl,"
                cmd = cmd & " constraint df_einctender DEFAULT (' ') FOR einctender,"
                cmd = cmd & " constraint df_eincccflag DEFAULT ('N') FOR eincccflag,"
                cmd = cmd & " constraint df_eincyesno DEFAULT ('N') FOR eincyesno,"
                cmd = cmd & " constraint df_eincsecflg DEFAULT ('N') FOR eincsecflg,"
                cmd = cmd & " constraint df_eincgikflg DEFAULT ('N') FOR eincgikflg,"
                cmd = cmd & " constraint df_eincgiftfl DEFAULT ('N') FOR eincgiftfl,"
                cmd = cmd & " constraint df_eincduesfl DEFAULT ('N') FOR eincduesfl,"
                cmd = cmd & " constraint df_eincpend DEFAULT ('N') FOR eincpend,"
                cmd = cmd & " constraint df_eincchk1 DEFAULT ('N') FOR eincchk1,"
                cmd = cmd & " constraint df_eincchk2 DEFAULT ('N') FOR eincchk2,"
                cmd = cmd & " constraint df_eincchk3 DEFAULT ('N') FOR eincchk3,"
                cmd = cmd & " constraint df_eincchk4 DEFAULT ('N') FOR eincchk4,"
                cmd = cmd & " constraint df_eincchk5 DEFAULT ('N') FOR eincchk5,"
                cmd = cmd & " constraint df_eincchk6 DEFAULT ('N') FOR eincchk6,"
                cmd = cmd & " constraint df_eincchk7 DEFAULT ('N') FOR eincchk7,"
                cmd = cmd & " constraint df_eincchk8 DEFAULT ('N') FOR eincchk8,"
                cmd = cmd & " constraint df_eincchk9 DEFAULT ('N') FOR eincchk9,"
                cmd = cmd & " constraint df_eincchk10 DEFAULT ('N') FOR eincchk10"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " eincdoc DEFAULT ('N'),"
                cmd = cmd & " eincdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " eincuserid DEFAULT (" & str_df_user & "),"
                cmd = cmd & " eincugroup DEFAULT (' '),"
                cmd = cmd & " eincevncod DEFAULT (' '),"
                cmd = cmd & " eincpaid DEFAULT (0),"
                cmd = cmd & " eincgiftky DEFAULT (0),"
                cmd = cmd & " einclnkfl DEFAULT (' '),"
                cmd = cmd & " einclnkky DEFAULT (0),"
                cmd = cmd & " eincfnum DEFAULT ('60'),"
                cmd = cmd & " einccrdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " eincothrfl DEFAULT ('N'),"
                cmd = cmd & " einctender DEFAULT (' '),"
                cmd = cmd & " eincccflag DEFAULT ('N'),"
                cmd = cmd & " eincyesno DEFAULT ('N'),"
                cmd = cmd & " eincsecflg DEFAULT ('N'),"
                cmd = cmd & " eincgikflg DEFAULT ('N'),"
                cmd = cmd & " eincgiftfl DEFAULT ('N'),"
                cmd = cmd & " eincduesfl DEFAULT ('N'),"
                cmd = cmd & " eincpend DEFAULT ('N'),"
                cmd = cmd & " eincchk1 DEFAULT ('N'),"
                cmd = cmd & " eincchk2 DEFAULT ('N'),"
                cmd = cmd & " eincchk3 DEFAULT ('N'),"
                cmd = cmd & " eincchk4 DEFAULT ('N'),"
                cmd = cmd & " eincchk5 DEFAULT ('N'),"
                cmd = cmd & " eincchk6 DEFAULT ('N'),"
                cmd = cmd & " eincchk7 DEFAULT ('N'),"
                cmd = cmd & " eincchk8 DEFAULT ('N'),"
                cmd = cmd & " eincchk9 DEFAULT ('N'),"
                cmd = cmd & " eincchk10 DEFAULT ('N'))"
            End If
        End If

        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Function

    Public Function event_actions_constraints(ByRef ctype_Renamed As Short) As Short

        cmd = "Alter table event_actions "

        If ctype_Renamed = 3 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint fk_eactprior foreign key (eactprior) References priority(table_code),"
            cmd = cmd & " constraint fk_eactdivis foreign key (eactdivis) References division(table_code),"
            cmd = cmd & " constraint fk_eacttype foreign key (eacttype) References action_type(table_code),"
            cmd = cmd & " constraint fk_eactcamp foreign key (eactcamp) References campaigns(table_code),"
            cmd = cmd & " constraint fk_eactlook1 foreign key (eactlook1) References event_actions_lookup1(table_code),"
            cmd = cmd & " constraint fk_eactlook2 foreign key (eactlook2) References event_actions_lookup2(table_code),"
            cmd = cmd & " constraint fk_eactlook3 foreign key (eactlook3) References event_actions_lookup3(table_code),"
            cmd = cmd & " constraint fk_eactsource foreign key (eactsource) References source_types(table_code)"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 1 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint ck_eactyesno CHECK (eactyesno in ('Y','N')),"
            cmd = cmd & " constraint ck_eactcompfl CHECK (eactcompfl in ('Y','N')),"
            cmd = cmd & " constraint ck_eactchk1 CHECK (eactchk1 in ('Y','N')),"
            cmd = cmd & " constraint ck_eactchk2 CHECK (eactchk2 in ('Y','N')),"
            cmd = cmd & " constraint ck_eactchk3 CHECK (eactchk3 in ('Y','N')),"
            cmd = cmd & " constraint ck_eactchk4 CHECK (eactchk4 in ('Y','N')),"
            cmd = cmd & " constraint ck_eactchk5 CHECK (eactchk5 in ('Y','N')),"
            cmd = cmd & " constraint ck_eactchk6 CHECK (eactchk6 in ('Y','N')),"
            cmd = cmd & " constraint ck_eactchk7 CHECK (eactchk7 in ('Y','N')),"
            cmd = cmd & " constraint ck_eactchk8 CHECK (eactchk8 in ('Y','N')),"
            cmd = cmd & " constraint ck_eactchk9 CHECK (eactchk9 in ('Y','N')),"
            cmd = cmd & " constraint ck_eactchk10 CHECK (eactchk10 in ('Y','N')),"
            cmd = cmd & " constraint ck_eactfnum CHECK (eactfnum = '66')"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint pk_event_actions primary key " & str_nonclustered & " (eactkey) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " constraint df_eactdoc DEFAULT ('N') FOR eactdoc,"
                cmd = cmd & " constraint df_eactdate DEFAULT (" & str_df_date & ") FOR eactdate,"
                cmd = cmd & " constraint df_eactuserid DEFAULT (" & str_df_user & ") FOR eactuserid,"
                cmd = cmd & " constraint df_eactugroup DEFAULT (' ') FOR eactugroup,"
                cmd = cmd & " constraint df_eactevncd DEFAULT (' ') FOR eactevncd,"
                cmd = cmd & " constraint df_eactprior DEFAULT (' ') FOR eactprior,"
                cmd = cmd & " constraint df_eactdivis DEFAULT (' ') FOR eactdivis,"
                cmd = cmd & " constraint df_eacttype DEFAULT (' ') FOR eacttype,"
                cmd = cmd & " constraint df_eactlnkfil DEFAULT (' ') FOR eactlnkfil,"
                cmd = cmd & " constraint df_eactlnkkey DEFAULT (0) FOR eactlnkkey,"
                cmd = cmd & " constraint df_eactcamp DEFAULT (' ') FOR eactcamp,"
                cmd = cmd & " constraint df_eactyesno DEFAULT ('N') FOR eactyesno,"
                cmd = cmd & " constraint df_eacttaskfl DEFAULT ('N') FOR eacttaskfl,"
                cmd = cmd & " constraint df_eactcompfl DEFAULT ('N') FOR eactcompfl,"
                cmd = cmd & " constraint df_eactsource DEFAULT (' ') FOR eactsource,"
                cmd = cmd & " constraint df_eactcrdate DEFAULT (" & str_df_date & ") FOR eactcrdate,"
                cmd = cmd & " constraint df_eactfnum DEFAULT ('66') FOR eactfnum,"
                cmd = cmd & " constraint df_eactchk1 DEFAULT ('N') FOR eactchk1,"
                cmd = cmd & " constraint df_eactchk2 DEFAULT ('N') FOR eactchk2,"
                cmd = cmd & " constraint df_eactchk3 DEFAULT ('N') FOR eactchk3,"
                cmd = cmd & " constraint df_eactchk4 DEFAULT ('N') FOR eactchk4,"
                cmd = cmd & " constraint df_eactchk5 DEFAULT ('N') FOR eactchk5,"
                cmd = cmd & " constraint df_eactchk6 DEFAULT ('N') FOR eactchk6,"
                cmd = cmd & " constraint df_eactchk7 DEFAULT ('N') FOR eactchk7,"
                cmd = cmd & " constraint df_eactchk8 DEFAULT ('N') FOR eactchk8,"
                cmd = cmd & " constraint df_eactchk9 DEFAULT ('N') FOR eactchk9,"
                cmd = cmd & " constraint df_eactchk10 DEFAULT ('N') FOR eactchk10"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " eactdoc DEFAULT ('N'),"
                cmd = cmd & " eactdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " eactuserid DEFAULT (" & str_df_user & "),"
                cmd = cmd & " eactugroup DEFAULT (' '),"
                cmd = cmd & " eactevncd DEFAULT (' '),"
                cmd = cmd & " eactprior DEFAULT (' '),"
                cmd = cmd & " eactdivis DEFAULT (' '),"
                cmd = cmd & " eacttype DEFAULT (' '),"
                cmd = cmd & " eactlnkfil DEFAULT (' '),"
                cmd = cmd & " eactlnkkey DEFAULT (0),"
                cmd = cmd & " eactcamp DEFAULT (' '),"
                cmd = cmd & " eactyesno DEFAULT ('N'),"
                cmd = cmd & " eacttaskfl DEFAULT ('N'),"
                cmd = cmd & " eactcompfl DEFAULT ('N'),"
                cmd = cmd & " eactsource DEFAULT (' '),"
                cmd = cmd & " eactcrdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " eactfnum DEFAULT ('66'),"
                cmd = cmd & " eactchk1 DEFAULT ('N'),"
                cmd = cmd & " eactchk2 DEFAULT ('N'),"
                cmd = cmd & " eactchk3 DEFAULT ('N'),"
                cmd = cmd & " eactchk4 DEFAULT ('N'),"
                cmd = cmd & " eactchk5 DEFAULT ('N'),"
                cmd = cmd & " eactchk6 DEFAULT ('N'),"
                cmd = cmd & " eactchk7 DEFAULT ('N'),"
                cmd = cmd & " eactchk8 DEFAULT ('N'),"
                cmd = cmd & " eactchk9 DEFAULT ('N'),"
                cmd = cmd & " eactchk10 DEFAULT ('N'))"
            End If
        End If

        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Function

    Public Function seating_layout_constraints(ByRef ctype_Renamed As Short) As Short

        cmd = "Alter table seating_layout "

        If ctype_Renamed = 3 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint fk_layshape foreign key (layshape) References seating_shape(table_code),"
            cmd = cmd & " constraint fk_laysource foreign key (laysource) References source_types(table_code),"
            cmd = cmd & " constraint fk_laylook1 foreign key (laylook1) References seating_layout_lookup1(table_code),"
            cmd = cmd & " constraint fk_laylook2 foreign key (laylook2) References seating_layout_lookup2(table_code),"
            cmd = cmd & " constraint fk_laylook3 foreign key (laylook3) References seating_layout_lookup3(table_code)"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 1 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint ck_layothrfl CHECK (layothrfl in ('Y','N')),"
            cmd = cmd & " constraint ck_layyesno CHECK (layyesno in ('Y','N')),"
            cmd = cmd & " constraint ck_laychk1 CHECK (laychk1 in ('Y','N')),"
            cmd = cmd & " constraint ck_laychk2 CHECK (laychk2 in ('Y','N')),"
            cmd = cmd & " constraint ck_laychk3 CHECK (laychk3 in ('Y','N')),"
            cmd = cmd & " constraint ck_laychk4 CHECK (laychk4 in ('Y','N')),"
            cmd = cmd & " constraint ck_laychk5 CHECK (laychk5 in ('Y','N')),"
            cmd = cmd & " constraint ck_laychk6 CHECK (laychk6 in ('Y','N')),"
            cmd = cmd & " constraint ck_laychk7 CHECK (laychk7 in ('Y','N')),"
            cmd = cmd & " constraint ck_laychk8 CHECK (laychk8 in ('Y','N')),"
            cmd = cmd & " constraint ck_laychk9 CHECK (laychk9 in ('Y','N')),"
            cmd = cmd & " constraint ck_laychk10 CHECK (laychk10 in ('Y','N')),"
            cmd = cmd & " constraint ck_layfnum CHECK (layfnum = '68')"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint pk_seating_layout primary key " & str_nonclustered & " (laykey) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " constraint df_laydoc DEFAULT ('N') FOR laydoc,"
                cmd = cmd & " constraint df_laydate DEFAULT (" & str_df_date & ") FOR laydate,"
                cmd = cmd & " constraint df_layuserid DEFAULT (" & str_df_user & ") FOR layuserid,"
                cmd = cmd & " constraint df_layugroup DEFAULT (' ') FOR layugroup,"
                cmd = cmd & " constraint df_layevcode DEFAULT (' ') FOR layevcode,"
                cmd = cmd & " constraint df_layevent DEFAULT (' ') FOR layevent,"
                cmd = cmd & " constraint df_layactvity DEFAULT (' ') FOR layactvity,"
                cmd = cmd & " constraint df_laynumseat DEFAULT (0) FOR laynumseat,"
                cmd = cmd & " constraint df_layprice DEFAULT (0) FOR layprice,"
                cmd = cmd & " constraint df_layavail DEFAULT (0) FOR layavail,"
                cmd = cmd & " constraint df_laylnkfil DEFAULT (' ') FOR laylnkfil,"
                cmd = cmd & " constraint df_laylnkkey DEFAULT (0) FOR laylnkkey,"
                cmd = cmd & " constraint df_layothrfl DEFAULT ('N') FOR layothrfl,"
                cmd = cmd & " constraint df_laysource DEFAULT (' ') FOR laysource,"
                cmd = cmd & " constraint df_layyesno DEFAULT ('N') FOR layyesno,"
                cmd = cmd & " constraint df_layfnum DEFAULT ('68') FOR layfnum,"
                cmd = cmd & " constraint df_laycrdate DEFAULT (" & str_df_date & ") FOR laycrdate,"
                cmd = cmd & " constraint df_laychk1 DEFAULT ('N') FOR laychk1,"
                cmd = cmd & " constraint df_laychk2 DEFAULT ('N') FOR laychk2,"
                cmd = cmd & " constraint df_laychk3 DEFAULT ('N') FOR laychk3,"
                cmd = cmd & " constraint df_laychk4 DEFAULT ('N') FOR laychk4,"
                cmd = cmd & " constraint df_laychk5 DEFAULT ('N') FOR laychk5,"
                cmd = cmd & " constraint df_laychk6 DEFAULT ('N') FOR laychk6,"
                cmd = cmd & " constraint df_laychk7 DEFAULT ('N') FOR laychk7,"
                cmd = cmd & " constraint df_laychk8 DEFAULT ('N') FOR laychk8,"
                cmd = cmd & " constraint df_laychk9 DEFAULT ('N') FOR laychk9,"
                cmd = cmd & " constraint df_laychk10 DEFAULT ('N') FOR laychk10"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " laydoc DEFAULT ('N'),"
                cmd = cmd & " laydate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " layuserid DEFAULT (" & str_df_user & "),"
                cmd = cmd & " layugroup DEFAULT (' '),"
                cmd = cmd & " layevcode DEFAULT (' '),"
                cmd = cmd & " layevent DEFAULT (' '),"
                cmd = cmd & " layactvity DEFAULT (' '),"
                cmd = cmd & " laynumseat DEFAULT (0),"
                cmd = cmd & " layprice DEFAULT (0),"
                cmd = cmd & " layavail DEFAULT (0),"
                cmd = cmd & " laylnkfil DEFAULT (' '),"
                cmd = cmd & " laylnkkey DEFAULT (0),"
                cmd = cmd & " layothrfl DEFAULT ('N'),"
                cmd = cmd & " laysource DEFAULT (' '),"
                cmd = cmd & " layyesno DEFAULT ('N'),"
                cmd = cmd & " layfnum DEFAULT ('68'),"
                cmd = cmd & " laycrdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " laychk1 DEFAULT ('N'),"
                cmd = cmd & " laychk2 DEFAULT ('N'),"
                cmd = cmd & " laychk3 DEFAULT ('N'),"
                cmd = cmd & " laychk4 DEFAULT ('N'),"
                cmd = cmd & " laychk5 DEFAULT ('N'),"
                cmd = cmd & " laychk6 DEFAULT ('N'),"
                cmd = cmd & " laychk7 DEFAULT ('N'),"
                cmd = cmd & " laychk8 DEFAULT ('N'),"
                cmd = cmd & " laychk9 DEFAULT ('N'),"
                cmd = cmd & " laychk10 DEFAULT ('N'))"
            End If
        End If

        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Function

    Public Function item_name_constraints(ByRef ctype_Renamed As Short) As Short

        cmd = "Alter table item_name "

        If ctype_Renamed = 3 Then
            Exit Function
        ElseIf ctype_Renamed = 1 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint ck_item_name_actv CHECK (table_actv in ('Y','N'))"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint pk_item_name primary key " & str_nonclustered & " (table_code) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " constraint df_item_name_type DEFAULT (' ') FOR table_type,"
                cmd = cmd & " constraint df_item_name_amt1 DEFAULT (0) FOR table_amt1,"
                cmd = cmd & " constraint df_item_name_amt2 DEFAULT (0) FOR table_amt2,"
                cmd = cmd & " constraint df_item_name_mgp1 DEFAULT (67108863) FOR table_mgp1,"
                cmd = cmd & " constraint df_item_name_mgp2 DEFAULT (67108863) FOR table_mgp2,"
                cmd = cmd & " constraint df_item_name_agp1 DEFAULT (67108863) FOR table_agp1,"
                cmd = cmd & " constraint df_item_name_agp2 DEFAULT (67108863) FOR table_agp2,"
                cmd = cmd & " constraint df_item_name_date DEFAULT (" & str_df_date & ") FOR table_date,"
                cmd = cmd & " constraint df_item_name_user DEFAULT (" & str_df_user & ") FOR table_user,"
                cmd = cmd & " constraint df_item_name_ugrp DEFAULT (' ') FOR table_ugrp,"
                cmd = cmd & " constraint df_item_name_actv DEFAULT ('N') FOR table_actv"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " table_type DEFAULT (' '),"
                cmd = cmd & " table_amt1 DEFAULT (0),"
                cmd = cmd & " table_amt2 DEFAULT (0),"
                cmd = cmd & " table_mgp1 DEFAULT (67108863),"
                cmd = cmd & " table_mgp2 DEFAULT (67108863),"
                cmd = cmd & " table_agp1 DEFAULT (67108863),"
                cmd = cmd & " table_agp2 DEFAULT (67108863),"
                cmd = cmd & " table_date DEFAULT (" & str_df_date & "),"
                cmd = cmd & " table_user DEFAULT (" & str_df_user & "),"
                cmd = cmd & " table_ugrp DEFAULT (' '),"
                cmd = cmd & " table_actv DEFAULT ('N'))"
            End If
        End If

        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Function

    Public Function registration_status_constraints(ByRef ctype_Renamed As Short) As Short

        cmd = "Alter table registration_status "

        If ctype_Renamed = 3 Then
            Exit Function
        ElseIf ctype_Renamed = 1 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint ck_registration_status_actv CHECK (table_actv in ('Y','N'))"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint pk_registration_status primary key " & str_nonclustered & " (table_code) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " constraint df_registration_status_type DEFAULT (' ') FOR table_type,"
                cmd = cmd & " constraint df_registration_status_amt1 DEFAULT (0) FOR table_amt1,"
                cmd = cmd & " constraint df_registration_status_amt2 DEFAULT (0) FOR table_amt2,"
                cmd = cmd & " constraint df_registration_status_mgp1 DEFAULT (67108863) FOR table_mgp1,"
                cmd = cmd & " constraint df_registration_status_mgp2 DEFAULT (67108863) FOR table_mgp2,"
                cmd = cmd & " constraint df_registration_status_agp1 DEFAULT (67108863) FOR table_agp1,"
                cmd = cmd & " constraint df_registration_status_agp2 DEFAULT (67108863) FOR table_agp2,"
                cmd = cmd & " constraint df_registration_status_date DEFAULT (" & str_df_date & ") FOR table_date,"
                cmd = cmd & " constraint df_registration_status_user DEFAULT (" & str_df_user & ") FOR table_user,"
                cmd = cmd & " constraint df_registration_status_ugrp DEFAULT (' ') FOR table_ugrp,"
                cmd = cmd & " constraint df_registration_status_actv DEFAULT ('N') FOR table_actv"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " table_type DEFAULT (' '),"
                cmd = cmd & " table_amt1 DEFAULT (0),"
                cmd = cmd & " table_amt2 DEFAULT (0),"
                cmd = cmd & " table_mgp1 DEFAULT (67108863),"
                cmd = cmd & " table_mgp2 DEFAULT (67108863),"
                cmd = cmd & " table_agp1 DEFAULT (67108863),"
                cmd = cmd & " table_agp2 DEFAULT (67108863),"
                cmd = cmd & " table_date DEFAULT (" & str_df_date & "),"
                cmd = cmd & " table_user DEFAULT (" & str_df_user & "),"
                cmd = cmd & " table_ugrp DEFAULT (' '),"
                cmd = cmd & " table_actv DEFAULT ('N'))"
            End If
        End If

        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Function

End Module
