Option Strict Off
Option Explicit On
''' <summary>
''' Constraint routines for the profile tables that createconstraints (Form1.4.vb) routes here.
''' Each call sends one ALTER TABLE for the group in ctype_Renamed: 3 foreign keys, 1 checks,
''' 6 primary key, 2 defaults (SQL Server form when Option1(3) is checked, Oracle MODIFY form
''' otherwise). A group the table's create routine gives nothing for sends no statement.
''' </summary>
Partial Module c1_Profiles

    Public Function address_constraints(ByRef ctype_Renamed As Short) As Short

        cmd = "Alter table address "

        If ctype_Renamed = 3 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint fk_addrid foreign key (addrid) References corebio(coreid),"
            cmd = cmd & " constraint fk_addrplace foreign key (addrplace) References places(table_code),"
            cmd = cmd & " constraint fk_addrregion foreign key (addrregion) References regions(table_code),"
            cmd = cmd & " constraint fk_addrdstrct foreign key (addrdstrct) References districts(table_code),"
            cmd = cmd & " constraint fk_addrlocatr foreign key (addrlocatr) References locators(table_code),"
            cmd = cmd & " constraint fk_addrtype foreign key (addrtype) References address_types(table_code),"
            cmd = cmd & " constraint fk_addrsource foreign key (addrsource) References source_types(table_code),"
            cmd = cmd & " constraint fk_addrph1rst foreign key (addrph1rst) References phone_restrictions(table_code),"
            cmd = cmd & " constraint fk_addrph2rst foreign key (addrph2rst) References phone_restrictions(table_code),"
            cmd = cmd & " constraint fk_addrph3rst foreign key (addrph3rst) References phone_restrictions(table_code),"
            cmd = cmd & " constraint fk_addrcntry foreign key (addrcntry) References countries(table_code),"
            cmd = cmd & " constraint fk_addrterrit foreign key (addrterrit) References territory(table_code),"
            cmd = cmd & " constraint fk_addrzone foreign key (addrzone) References address_zone(table_code),"
            cmd = cmd & " constraint fk_addrlook1 foreign key (addrlook1) References address_lookup1(table_code),"
            cmd = cmd & " constraint fk_addrlook2 foreign key (addrlook2) References address_lookup2(table_code),"
            cmd = cmd & " constraint fk_addrlook3 foreign key (addrlook3) References address_lookup3(table_code),"
            cmd = cmd & " constraint fk_addrlook4 foreign key (addrlook4) References address_lookup4(table_code),"
            cmd = cmd & " constraint fk_addrlook5 foreign key (addrlook5) References address_lookup5(table_code),"
            cmd = cmd & " constraint fk_addrlook6 foreign key (addrlook6) References address_lookup6(table_code),"
            cmd = cmd & " constraint fk_addradesrc foreign key (addradesrc) References ade_source(table_val)"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 1 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint ck_addryesno CHECK (addryesno in ('Y','N')),"
            cmd = cmd & " constraint ck_addrccert CHECK (addrccert in ('Y','N')),"
            cmd = cmd & " constraint ck_addrpend CHECK (addrpend in ('Y','N')),"
            cmd = cmd & " constraint ck_addrpubfl CHECK (addrpubfl in ('Y','N')),"
            cmd = cmd & " constraint ck_addrphnfl CHECK (addrphnfl in ('Y','N')),"
            cmd = cmd & " constraint ck_addrdncflg CHECK (addrdncflg in ('Y','N')),"
            cmd = cmd & " constraint ck_addrchk1 CHECK (addrchk1 in ('Y','N')),"
            cmd = cmd & " constraint ck_addrchk2 CHECK (addrchk2 in ('Y','N')),"
            cmd = cmd & " constraint ck_addrchk3 CHECK (addrchk3 in ('Y','N')),"
            cmd = cmd & " constraint ck_addrchk4 CHECK (addrchk4 in ('Y','N')),"
            cmd = cmd & " constraint ck_addrchk5 CHECK (addrchk5 in ('Y','N')),"
            cmd = cmd & " constraint ck_addrchk6 CHECK (addrchk6 in ('Y','N')),"
            cmd = cmd & " constraint ck_addrchk7 CHECK (addrchk7 in ('Y','N')),"
            cmd = cmd & " constraint ck_addrchk8 CHECK (addrchk8 in ('Y','N')),"
            cmd = cmd & " constraint ck_addrchk9 CHECK (addrchk9 in ('Y','N')),"
            cmd = cmd & " constraint ck_addrchk10 CHECK (addrchk10 in ('Y','N')),"
            cmd = cmd & " constraint ck_addrfnum CHECK (addrfnum = '02')"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint pk_address primary key " & str_nonclustered & " (addrkey) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " constraint df_addrdoc DEFAULT ('N') FOR addrdoc,"
                cmd = cmd & " constraint df_addrdate DEFAULT (" & str_df_date & ") FOR addrdate,"
                cmd = cmd & " constraint df_addruserid DEFAULT (" & str_df_user & ") FOR addruserid,"
                cmd = cmd & " constraint df_addrugroup DEFAULT (' ') FOR addrugroup,"
                cmd = cmd & " constraint df_addrplace DEFAULT (' ') FOR addrplace,"
                cmd = cmd & " constraint df_addrregion DEFAULT (' ') FOR addrregion,"
                cmd = cmd & " constraint df_addrdstrct DEFAULT (' ') FOR addrdstrct,"
                cmd = cmd & " constraint df_addrlocatr DEFAULT (' ') FOR addrlocatr,"
                cmd = cmd & " constraint df_addrtype DEFAULT (' ') FOR addrtype,"
                cmd = cmd & " constraint df_addrjan DEFAULT ('N') FOR addrjan,"
                cmd = cmd & " constraint df_addrfeb DEFAULT ('N') FOR addrfeb,"
                cmd = cmd & " constraint df_addrmar DEFAULT ('N') FOR addrmar,"
                cmd = cmd & " constraint df_addrapr DEFAULT ('N') FOR addrapr,"
                cmd = cmd & " constraint df_addrmay DEFAULT ('N') FOR addrmay,"
                cmd = cmd & " constraint df_addrjun DEFAULT ('N') FOR addrjun,"
                cmd = cmd & " constraint df_addrjul DEFAULT ('N') FOR addrjul,"
                cmd = cmd & " constraint df_addraug DEFAULT ('N') FOR addraug,"
                cmd = cmd & " constraint df_addrsep DEFAULT ('N') FOR addrsep,"
                cmd = cmd & " constraint df_addroct DEFAULT ('N') FOR addroct,"
                cmd = cmd & " constraint df_addrnov DEFAULT ('N') FOR addrnov,"
                cmd = cmd & " constraint df_addrdec DEFAULT ('N') FOR addrdec,"
                cmd = cmd & " constraint df_addrforign DEFAULT ('N') FOR addrforign,"
                cmd = cmd & " constraint df_addrmc1 DEFAULT ('N') FOR addrmc1,"
                cmd = cmd & " constraint df_addrmc2 DEFAULT ('N') FOR addrmc2,"
                cmd = cmd & " constraint df_addrmc3 DEFAULT ('N') FOR addrmc3,"
                cmd = cmd & " constraint df_addrmc4 DEFAULT ('N') FOR addrmc4,"
                cmd = cmd & " constraint df_addrmc5 DEFAULT ('N') FOR addrmc5,"
                cmd = cmd & " constraint df_addrmc6 DEFAULT ('N') FOR addrmc6,"
                cmd = cmd & " constraint df_addrmc7 DEFAULT ('N') FOR addrmc7,"
                cmd = cmd & " constraint df_addrmc8 DEFAULT ('N') FOR addrmc8,"
                cmd = cmd & " constraint df_addrmc9 DEFAULT ('N') FOR addrmc9,"
                cmd = cmd & " constraint df_addrmc10 DEFAULT ('N') FOR addrmc10,"
                cmd = cmd & " constraint df_addrmc11 DEFAULT ('N') FOR addrmc11,"
                cmd = cmd & " constraint df_addrmc12 DEFAULT ('N') FOR addrmc12,"
                cmd = cmd & " constraint df_addrmc13 DEFAULT ('N') FOR addrmc13,"
                cmd = cmd & " constraint df_addrmc14 DEFAULT ('N') FOR addrmc14,"
                cmd = cmd & " constraint df_addrmc15 DEFAULT ('N') FOR addrmc15,"
                cmd = cmd & " constraint df_addrmc16 DEFAULT ('N') FOR addrmc16,"
                cmd = cmd & " constraint df_addrmc17 DEFAULT ('N') FOR addrmc17,"
                cmd = cmd & " constraint df_addrmc18 DEFAULT ('N') FOR addrmc18,"
                cmd = cmd & " constraint df_addrmc19 DEFAULT ('N') FOR addrmc19,"
                cmd = cmd & " constraint df_addrmc20 DEFAULT ('N') FOR addrmc20,"
                cmd = cmd & " constraint df_addrlnkadd DEFAULT (0) FOR addrlnkadd,"
                cmd = cmd & " constraint df_addrlnkjob DEFAULT (0) FOR addrlnkjob,"
                cmd = cmd & " constraint df_addrsource DEFAULT (' ') FOR addrsource,"
                cmd = cmd & " constraint df_addrph1rst DEFAULT (' ') FOR addrph1rst,"
                cmd = cmd & " constraint df_addrph2rst DEFAULT (' ') FOR addrph2rst,"
                cmd = cmd & " constraint df_addrph3rst DEFAULT (' ') FOR addrph3rst,"
                cmd = cmd & " constraint df_addrcounty DEFAULT (' ') FOR addrcounty,"
                cmd = cmd & " constraint df_addrcntry DEFAULT (' ') FOR addrcntry,"
                cmd = cmd & " constraint df_addrfnum DEFAULT ('02') FOR addrfnum,"
                cmd = cmd & " constraint df_addrcrdate DEFAULT (" & str_df_date & ") FOR addrcrdate,"
                cmd = cmd & " constraint df_addrterrit DEFAULT (' ') FOR addrterrit,"
                cmd = cmd & " constraint df_addrzone DEFAULT (' ') FOR addrzone,"
                cmd = cmd & " constraint df_addryesno DEFAULT ('N') FOR addryesno,"
                cmd = cmd & " constraint df_addrccert DEFAULT ('N') FOR addrccert,"
                cmd = cmd & " constraint df_addrpend DEFAULT ('N') FOR addrpend,"
                cmd = cmd & " constraint df_addrpubfl DEFAULT ('N') FOR addrpubfl,"
                cmd = cmd & " constraint df_addrphnfl DEFAULT ('N') FOR addrphnfl,"
                cmd = cmd & " constraint df_addrdncflg DEFAULT ('N') FOR addrdncflg,"
                cmd = cmd & " constraint df_addrchk1 DEFAULT ('N') FOR addrchk1,"
                cmd = cmd & " constraint df_addrchk2 DEFAULT ('N') FOR addrchk2,"
                cmd = cmd & " constraint df_addrchk3 DEFAULT ('N') FOR addrchk3,"
                cmd = cmd & " constraint df_addrchk4 DEFAULT ('N') FOR addrchk4,"
                cmd = cmd & " constraint df_addrchk5 DEFAULT ('N') FOR addrchk5,"
                cmd = cmd & " constraint df_addrchk6 DEFAULT ('N') FOR addrchk6,"
                cmd = cmd & " constraint df_addrchk7 DEFAULT ('N') FOR addrchk7,"
                cmd = cmd & " constraint df_addrchk8 DEFAULT ('N') FOR addrchk8,"
                cmd = cmd & " constraint df_addrchk9 DEFAULT ('N') FOR addrchk9,"
                cmd = cmd & " constraint df_addrchk10 DEFAULT ('N') FOR addrchk10,"
                cmd = cmd & " constraint df_addrdpv DEFAULT (' ') FOR addrdpv,"
                cmd = cmd & " constraint df_addrnostat DEFAULT (' ') FOR addrnostat,"
                cmd = cmd & " constraint df_addrdpvcnt DEFAULT (' ') FOR addrdpvcnt,"
                cmd = cmd & " constraint df_addrlacsch DEFAULT (' ') FOR addrlacsch,"
                cmd = cmd & " constraint df_addrmovtyp DEFAULT (' ') FOR addrmovtyp,"
                cmd = cmd & " constraint df_addrcoamtc DEFAULT (' ') FOR addrcoamtc"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " addrdoc DEFAULT ('N'),"
                cmd = cmd & " addrdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " addruserid DEFAULT (" & str_df_user & "),"
                cmd = cmd & " addrugroup DEFAULT (' '),"
                cmd = cmd & " addrplace DEFAULT (' '),"
                cmd = cmd & " addrregion DEFAULT (' '),"
                cmd = cmd & " addrdstrct DEFAULT (' '),"
                cmd = cmd & " addrlocatr DEFAULT (' '),"
                cmd = cmd & " addrtype DEFAULT (' '),"
                cmd = cmd & " addrjan DEFAULT ('N'),"
                cmd = cmd & " addrfeb DEFAULT ('N'),"
                cmd = cmd & " addrmar DEFAULT ('N'),"
                cmd = cmd & " addrapr DEFAULT ('N'),"
                cmd = cmd & " addrmay DEFAULT ('N'),"
                cmd = cmd & " addrjun DEFAULT ('N'),"
                cmd = cmd & " addrjul DEFAULT ('N'),"
                cmd = cmd & " addraug DEFAULT ('N'),"
                cmd = cmd & " addrsep DEFAULT ('N'),"
                cmd = cmd & " addroct DEFAULT ('N'),"
                cmd = cmd & " addrnov DEFAULT ('N'),"
                cmd = cmd & " addrdec DEFAULT ('N'),"
                cmd = cmd & " addrforign DEFAULT ('N'),"
                cmd = cmd & " addrmc1 DEFAULT ('N'),"
                cmd = cmd & " addrmc2 DEFAULT ('N'),"
                cmd = cmd & " addrmc3 DEFAULT ('N'),"
                cmd = cmd & " addrmc4 DEFAULT ('N'),"
                cmd = cmd & " addrmc5 DEFAULT ('N'),"
                cmd = cmd & " addrmc6 DEFAULT ('N'),"
                cmd = cmd & " addrmc7 DEFAULT ('N'),"
                cmd = cmd & " addrmc8 DEFAULT ('N'),"
                cmd = cmd & " addrmc9 DEFAULT ('N'),"
                cmd = cmd & " addrmc10 DEFAULT ('N'),"
                cmd = cmd & " addrmc11 DEFAULT ('N'),"
                cmd = cmd & " addrmc12 DEFAULT ('N'),"
                cmd = cmd & " addrmc13 DEFAULT ('N'),"
                cmd = cmd & " addrmc14 DEFAULT ('N'),"
                cmd = cmd & " addrmc15 DEFAULT ('N'),"
                cmd = cmd & " addrmc16 DEFAULT ('N'),"
                cmd = cmd & " addrmc17 DEFAULT ('N'),"
                cmd = cmd & " addrmc18 DEFAULT ('N'),"
                cmd = cmd & " addrmc19 DEFAULT ('N'),"
                cmd = cmd & " addrmc20 DEFAULT ('N'),"
                cmd = cmd & " addrlnkadd DEFAULT (0),"
                cmd = cmd & " addrlnkjob DEFAULT (0),"
                cmd = cmd & " addrsource DEFAULT (' '),"
                cmd = cmd & " addrph1rst DEFAULT (' '),"
                cmd = cmd & " addrph2rst DEFAULT (' '),"
                cmd = cmd & " addrph3rst DEFAULT (' '),"
                cmd = cmd & " addrcounty DEFAULT (' '),"
                cmd = cmd & " addrcntry DEFAULT (' '),"
                cmd = cmd & " addrfnum DEFAULT ('02'),"
                cmd = cmd & " addrcrdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " addrterrit DEFAULT (' '),"
                cmd = cmd & " addrzone DEFAULT (' '),"
                cmd = cmd & " addryesno DEFAULT ('N'),"
                cmd = cmd & " addrccert DEFAULT ('N'),"
                cmd = cmd & " addrpend DEFAULT ('N'),"
                cmd = cmd & " addrpubfl DEFAULT ('N'),"
                cmd = cmd & " addrphnfl DEFAULT ('N'),"
                cmd = cmd & " addrdncflg DEFAULT ('N'),"
                cmd = cmd & " addrchk1 DEFAULT ('N'),"
                cmd = cmd & " addrchk2 DEFAULT ('N'),"
                cmd = cmd & " addrchk3 DEFAULT ('N'),"
                cmd = cmd & " addrchk4 DEFAULT ('N'),"
                cmd = cmd & " addrchk5 DEFAULT ('N'),"
                cmd = cmd & " addrchk6 DEFAULT ('N'),"
                cmd = cmd & " addrchk7 DEFAULT ('N'),"
                cmd = cmd & " addrchk8 DEFAULT ('N'),"
                cmd = cmd & " addrchk9 DEFAULT ('N'),"
                cmd = cmd & " addrchk10 DEFAULT ('N'),"
                cmd = cmd & " addrdpv DEFAULT (' '),"
                cmd = cmd & " addrnostat DEFAULT (' '),"
                cmd = cmd & " addrdpvcnt DEFAULT (' '),"
                cmd = cmd & " addrlacsch DEFAULT (' '),"
                cmd = cmd & " addrmovtyp DEFAULT (' '),"
                cmd = cmd & " addrcoamtc DEFAULT (' '))"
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

    Public Function relation_constraints(ByRef ctype_Renamed As Short) As Short

        cmd = "Alter table relation "

        If ctype_Renamed = 3 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint fk_relid foreign key (relid) References corebio(coreid),"
            cmd = cmd & " constraint fk_relisa foreign key (relisa) References relationships(table_code),"
            cmd = cmd & " constraint fk_relwhose foreign key (relwhose) References relationships(table_code),"
            cmd = cmd & " constraint fk_relsource foreign key (relsource) References source_types(table_code),"
            cmd = cmd & " constraint fk_rellook1 foreign key (rellook1) References relation_lookup1(table_code),"
            cmd = cmd & " constraint fk_rellook2 foreign key (rellook2) References relation_lookup2(table_code),"
            cmd = cmd & " constraint fk_rellook3 foreign key (rellook3) References relation_lookup3(table_code),"
            cmd = cmd & " constraint fk_reladesrc foreign key (reladesrc) References ade_source(table_val)"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 1 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint ck_relyesno CHECK (relyesno in ('Y','N')),"
            cmd = cmd & " constraint ck_relpend CHECK (relpend in ('Y','N')),"
            cmd = cmd & " constraint ck_relpubfl CHECK (relpubfl in ('Y','N')),"
            cmd = cmd & " constraint ck_relothcrd CHECK (relothcrd in ('Y','N')),"
            cmd = cmd & " constraint ck_relcontfl CHECK (relcontfl in ('Y','N')),"
            cmd = cmd & " constraint ck_relchk1 CHECK (relchk1 in ('Y','N')),"
            cmd = cmd & " constraint ck_relchk2 CHECK (relchk2 in ('Y','N')),"
            cmd = cmd & " constraint ck_relchk3 CHECK (relchk3 in ('Y','N')),"
            cmd = cmd & " constraint ck_relchk4 CHECK (relchk4 in ('Y','N')),"
            cmd = cmd & " constraint ck_relchk5 CHECK (relchk5 in ('Y','N')),"
            cmd = cmd & " constraint ck_relchk6 CHECK (relchk6 in ('Y','N')),"
            cmd = cmd & " constraint ck_relchk7 CHECK (relchk7 in ('Y','N')),"
            cmd = cmd & " constraint ck_relchk8 CHECK (relchk8 in ('Y','N')),"
            cmd = cmd & " constraint ck_relchk9 CHECK (relchk9 in ('Y','N')),"
            cmd = cmd & " constraint ck_relchk10 CHECK (relchk10 in ('Y','N')),"
            cmd = cmd & " constraint ck_relfnum CHECK (relfnum = '04')"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint pk_relation primary key " & str_nonclustered & " (relkey) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " constraint df_reldoc DEFAULT ('N') FOR reldoc,"
                cmd = cmd & " constraint df_reldate DEFAULT (" & str_df_date & ") FOR reldate,"
                cmd = cmd & " constraint df_reluserid DEFAULT (" & str_df_user & ") FOR reluserid,"
                cmd = cmd & " constraint df_relugroup DEFAULT (' ') FOR relugroup,"
                cmd = cmd & " constraint df_relrevkey DEFAULT (0) FOR relrevkey,"
                cmd = cmd & " constraint df_relisa DEFAULT (' ') FOR relisa,"
                cmd = cmd & " constraint df_relwhose DEFAULT (' ') FOR relwhose,"
                cmd = cmd & " constraint df_rellinkfil DEFAULT (' ') FOR rellinkfil,"
                cmd = cmd & " constraint df_rellinkkey DEFAULT (0) FOR rellinkkey,"
                cmd = cmd & " constraint df_relchldflg DEFAULT ('N') FOR relchldflg,"
                cmd = cmd & " constraint df_relrecruit DEFAULT (' ') FOR relrecruit,"
                cmd = cmd & " constraint df_relisagrp DEFAULT (' ') FOR relisagrp,"
                cmd = cmd & " constraint df_relwhogrp DEFAULT (' ') FOR relwhogrp,"
                cmd = cmd & " constraint df_relfnum DEFAULT ('04') FOR relfnum,"
                cmd = cmd & " constraint df_relcrdate DEFAULT (" & str_df_date & ") FOR relcrdate,"
                cmd = cmd & " constraint df_relyesno DEFAULT ('N') FOR relyesno,"
                cmd = cmd & " constraint df_relpend DEFAULT ('N') FOR relpend,"
                cmd = cmd & " constraint df_relpubfl DEFAULT ('N') FOR relpubfl,"
                cmd = cmd & " constraint df_relothcrd DEFAULT ('N') FOR relothcrd,"
                cmd = cmd & " constraint df_relcontfl DEFAULT ('N') FOR relcontfl,"
                cmd = cmd & " constraint df_reljntid DEFAULT (' ') FOR reljntid,"
                cmd = cmd & " constraint df_reljntkey DEFAULT (0) FOR reljntkey,"
                cmd = cmd & " constraint df_relchk1 DEFAULT ('N') FOR relchk1,"
                cmd = cmd & " constraint df_relchk2 DEFAULT ('N') FOR relchk2,"
                cmd = cmd & " constraint df_relchk3 DEFAULT ('N') FOR relchk3,"
                cmd = cmd & " constraint df_relchk4 DEFAULT ('N') FOR relchk4,"
                cmd = cmd & " constraint df_relchk5 DEFAULT ('N') FOR relchk5,"
                cmd = cmd & " constraint df_relchk6 DEFAULT ('N') FOR relchk6,"
                cmd = cmd & " constraint df_relchk7 DEFAULT ('N') FOR relchk7,"
                cmd = cmd & " constraint df_relchk8 DEFAULT ('N') FOR relchk8,"
                cmd = cmd & " constraint df_relchk9 DEFAULT ('N') FOR relchk9,"
                cmd = cmd & " constraint df_relchk10 DEFAULT ('N') FOR relchk10,"
                cmd = cmd & " constraint df_relrank DEFAULT (' ') FOR relrank"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " reldoc DEFAULT ('N'),"
                cmd = cmd & " reldate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " reluserid DEFAULT (" & str_df_user & "),"
                cmd = cmd & " relugroup DEFAULT (' '),"
                cmd = cmd & " relrevkey DEFAULT (0),"
                cmd = cmd & " relisa DEFAULT (' '),"
                cmd = cmd & " relwhose DEFAULT (' '),"
                cmd = cmd & " rellinkfil DEFAULT (' '),"
                cmd = cmd & " rellinkkey DEFAULT (0),"
                cmd = cmd & " relchldflg DEFAULT ('N'),"
                cmd = cmd & " relrecruit DEFAULT (' '),"
                cmd = cmd & " relisagrp DEFAULT (' '),"
                cmd = cmd & " relwhogrp DEFAULT (' '),"
                cmd = cmd & " relfnum DEFAULT ('04'),"
                cmd = cmd & " relcrdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " relyesno DEFAULT ('N'),"
                cmd = cmd & " relpend DEFAULT ('N'),"
                cmd = cmd & " relpubfl DEFAULT ('N'),"
                cmd = cmd & " relothcrd DEFAULT ('N'),"
                cmd = cmd & " relcontfl DEFAULT ('N'),"
                cmd = cmd & " reljntid DEFAULT (' '),"
                cmd = cmd & " reljntkey DEFAULT (0),"
                cmd = cmd & " relchk1 DEFAULT ('N'),"
                cmd = cmd & " relchk2 DEFAULT ('N'),"
                cmd = cmd & " relchk3 DEFAULT ('N'),"
                cmd = cmd & " relchk4 DEFAULT ('N'),"
                cmd = cmd & " relchk5 DEFAULT ('N'),"
                cmd = cmd & " relchk6 DEFAULT ('N'),"
                cmd = cmd & " relchk7 DEFAULT ('N'),"
                cmd = cmd & " relchk8 DEFAULT ('N'),"
                cmd = cmd & " relchk9 DEFAULT ('N'),"
                cmd = cmd & " relchk10 DEFAULT ('N'),"
                cmd = cmd & " relrank DEFAULT (' '))"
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

    Public Function gifts_constraints(ByRef ctype_Renamed As Short) As Short

        cmd = "Alter table gifts "

        If ctype_Renamed = 3 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint fk_giftid foreign key (giftid) References corebio(coreid),"
            cmd = cmd & " constraint fk_giftsource foreign key (giftsource) References source_types(table_code),"
            cmd = cmd & " constraint fk_gifttender foreign key (gifttender) References tender(table_code),"
            cmd = cmd & " constraint fk_giftcamp foreign key (giftcamp) References campaigns(table_code),"
            cmd = cmd & " constraint fk_giftacctgl foreign key (giftacctgl) References campaign_goals(table_code),"
            cmd = cmd & " constraint fk_giftsolic foreign key (giftsolic) References solicitations(sol_code),"
            cmd = cmd & " constraint fk_giftacctdv foreign key (giftacctdv) References division(table_code),"
            cmd = cmd & " constraint fk_giftcurr foreign key (giftcurr) References currency(table_code),"
            cmd = cmd & " constraint fk_giftrest foreign key (giftrest) References chart_of_accounts(chart_code),"
            cmd = cmd & " constraint fk_gifttype foreign key (gifttype) References gift_types(table_code),"
            cmd = cmd & " constraint fk_giftbnkaty foreign key (giftbnkaty) References bank_account_type(table_code),"
            cmd = cmd & " constraint fk_giftclass1 foreign key (giftclass1) References transaction_class(table_code),"
            cmd = cmd & " constraint fk_giftclass2 foreign key (giftclass2) References transaction_class2(table_code),"
            cmd = cmd & " constraint fk_giftbatch foreign key (giftbatch) References gift_batch_number(table_val),"
            cmd = cmd & " constraint fk_giftlook1 foreign key (giftlook1) References gifts_lookup1(table_code),"
            cmd = cmd & " constraint fk_giftlook2 foreign key (giftlook2) References gifts_lookup2(table_code),"
            cmd = cmd & " constraint fk_giftlook3 foreign key (giftlook3) References gifts_lookup3(table_code),"
            cmd = cmd & " constraint fk_giftcrdtyp foreign key (giftcrdtyp) References credit_types(table_code),"
            cmd = cmd & " constraint fk_giftlook4 foreign key (giftlook4) References gifts_lookup4(table_code),"
            cmd = cmd & " constraint fk_giftlook5 foreign key (giftlook5) References gifts_lookup5(table_code),"
            cmd = cmd & " constraint fk_giftlook6 foreign key (giftlook6) References gifts_lookup6(table_code),"
            cmd = cmd & " constraint fk_giftadesrc foreign key (giftadesrc) References ade_source(table_val)"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 1 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint ck_giftccflag CHECK (giftccflag in ('Y','N')),"
            cmd = cmd & " constraint ck_giftquidfl CHECK (giftquidfl in ('Y','N')),"
            cmd = cmd & " constraint ck_giftsecflg CHECK (giftsecflg in ('Y','N')),"
            cmd = cmd & " constraint ck_giftgikflg CHECK (giftgikflg in ('Y','N')),"
            cmd = cmd & " constraint ck_giftrecflg CHECK (giftrecflg in ('Y','N')),"
            cmd = cmd & " constraint ck_giftackflg CHECK (giftackflg in ('Y','N')),"
            cmd = cmd & " constraint ck_giftsolflg CHECK (giftsolflg in ('Y','N')),"
            cmd = cmd & " constraint ck_giftlgrflg CHECK (giftlgrflg in ('Y','N')),"
            cmd = cmd & " constraint ck_giftyesno CHECK (giftyesno in ('Y','N')),"
            cmd = cmd & " constraint ck_giftcontfl CHECK (giftcontfl in ('Y','N')),"
            cmd = cmd & " constraint ck_giftchk1 CHECK (giftchk1 in ('Y','N')),"
            cmd = cmd & " constraint ck_giftchk2 CHECK (giftchk2 in ('Y','N')),"
            cmd = cmd & " constraint ck_giftchk3 CHECK (giftchk3 in ('Y','N')),"
            cmd = cmd & " constraint ck_giftchk4 CHECK (giftchk4 in ('Y','N')),"
            cmd = cmd & " constraint ck_giftchk5 CHECK (giftchk5 in ('Y','N')),"
            cmd = cmd & " constraint ck_giftchk6 CHECK (giftchk6 in ('Y','N')),"
            cmd = cmd & " constraint ck_giftchk7 CHECK (giftchk7 in ('Y','N')),"
            cmd = cmd & " constraint ck_giftchk8 CHECK (giftchk8 in ('Y','N')),"
            cmd = cmd & " constraint ck_giftchk9 CHECK (giftchk9 in ('Y','N')),"
            cmd = cmd & " constraint ck_giftchk10 CHECK (giftchk10 in ('Y','N')),"
            cmd = cmd & " constraint ck_giftfnum CHECK (giftfnum = '05')"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint pk_gifts primary key " & str_nonclustered & " (giftkey) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " constraint df_giftdoc DEFAULT ('N') FOR giftdoc,"
                cmd = cmd & " constraint df_giftdate DEFAULT (" & str_df_date & ") FOR giftdate,"
                cmd = cmd & " constraint df_giftuserid DEFAULT (" & str_df_user & ") FOR giftuserid,"
                cmd = cmd & " constraint df_giftugroup DEFAULT (' ') FOR giftugroup,"
                cmd = cmd & " constraint df_giftprocdt DEFAULT (" & str_df_date & ") FOR giftprocdt,"
                cmd = cmd & " constraint df_gifteffdat DEFAULT (" & str_df_date & ") FOR gifteffdat,"
                cmd = cmd & " constraint df_gifttrnum DEFAULT (0) FOR gifttrnum,"
                cmd = cmd & " constraint df_giftbatch DEFAULT (' ') FOR giftbatch,"
                cmd = cmd & " constraint df_gifttender DEFAULT (' ') FOR gifttender,"
                cmd = cmd & " constraint df_giftcamp DEFAULT (' ') FOR giftcamp,"
                cmd = cmd & " constraint df_giftsolic DEFAULT (' ') FOR giftsolic,"
                cmd = cmd & " constraint df_giftacctnt DEFAULT ('N') FOR giftacctnt,"
                cmd = cmd & " constraint df_giftacctgl DEFAULT (' ') FOR giftacctgl,"
                cmd = cmd & " constraint df_giftacctdv DEFAULT (' ') FOR giftacctdv,"
                cmd = cmd & " constraint df_giftamount DEFAULT (0) FOR giftamount,"
                cmd = cmd & " constraint df_giftamtplg DEFAULT (0) FOR giftamtplg,"
                cmd = cmd & " constraint df_giftasset DEFAULT (99999999999999.99) FOR giftasset,"
                cmd = cmd & " constraint df_giftcurr DEFAULT (' ') FOR giftcurr,"
                cmd = cmd & " constraint df_giftanon DEFAULT ('N') FOR giftanon,"
                cmd = cmd & " constraint df_giftpotflg DEFAULT ('N') FOR giftpotflg,"
                cmd = cmd & " constraint df_gifthnrkey DEFAULT (0) FOR gifthnrkey,"
                cmd = cmd & " constraint df_giftjntkey DEFAULT (0) FOR giftjntkey,"
                cmd = cmd & " constraint df_giftjntamt DEFAULT (0) FOR giftjntamt,"
                cmd = cmd & " constraint df_giftjntrat DEFAULT (1) FOR giftjntrat,"
                cmd = cmd & " constraint df_giftmtchky DEFAULT (0) FOR giftmtchky,"
                cmd = cmd & " constraint df_giftdeduct DEFAULT (99999999999999.99) FOR giftdeduct,"
                cmd = cmd & " constraint df_giftnonded DEFAULT (0) FOR giftnonded,"
                cmd = cmd & " constraint df_giftmrcvd DEFAULT (' ') FOR giftmrcvd,"
                cmd = cmd & " constraint df_giftplgkey DEFAULT (0) FOR giftplgkey,"
                cmd = cmd & " constraint df_giftjnlkey DEFAULT (0) FOR giftjnlkey,"
                cmd = cmd & " constraint df_giftsecure DEFAULT ('N') FOR giftsecure,"
                cmd = cmd & " constraint df_giftlgrflg DEFAULT ('N') FOR giftlgrflg,"
                cmd = cmd & " constraint df_giftnhonr DEFAULT ('N') FOR giftnhonr,"
                cmd = cmd & " constraint df_giftsource DEFAULT (' ') FOR giftsource,"
                cmd = cmd & " constraint df_giftcrdkey DEFAULT (0) FOR giftcrdkey,"
                cmd = cmd & " constraint df_giftspmflg DEFAULT ('N') FOR giftspmflg,"
                cmd = cmd & " constraint df_gifttype DEFAULT (' ') FOR gifttype,"
                cmd = cmd & " constraint df_giftrest DEFAULT (' ') FOR giftrest,"
                cmd = cmd & " constraint df_giftcrdate DEFAULT (" & str_df_date & ") FOR giftcrdate,"
                cmd = cmd & " constraint df_giftcruser DEFAULT (" & str_df_user & ") FOR giftcruser,"
                cmd = cmd & " constraint df_giftconst DEFAULT (' ') FOR giftconst,"
                cmd = cmd & " constraint df_giftclass1 DEFAULT (' ') FOR giftclass1,"
                cmd = cmd & " constraint df_giftclass2 DEFAULT (' ') FOR giftclass2,"
                cmd = cmd & " constraint df_giftrevoke DEFAULT ('N') FOR giftrevoke,"
                cmd = cmd & " constraint df_giftnetpv DEFAULT (99999999999999.99) FOR giftnetpv,"
                cmd = cmd & " constraint df_giftfrnamt DEFAULT (0) FOR giftfrnamt,"
                cmd = cmd & " constraint df_giftbnkaty DEFAULT (' ') FOR giftbnkaty,"
                cmd = cmd & " constraint df_giftccflag DEFAULT ('N') FOR giftccflag,"
                cmd = cmd & " constraint df_giftquidfl DEFAULT ('N') FOR giftquidfl,"
                cmd = cmd & " constraint df_giftsecflg DEFAULT ('N') FOR giftsecflg,"
                cmd = cmd & " constraint df_giftgikflg DEFAULT ('N') FOR giftgikflg,"
                cmd = cmd & " constraint df_giftrecflg DEFAULT ('N') FOR giftrecflg,"
                cmd = cmd & " constraint df_giftackflg DEFAULT ('N') FOR giftackflg,"
                cmd = cmd & " constraint df_giftsolflg DEFAULT ('N') FOR giftsolflg,"
                cmd = cmd & " constraint df_giftacctgp DEFAULT (' ') FOR giftacctgp,"
                cmd = cmd & " constraint df_giftexrate DEFAULT (1) FOR giftexrate,"
                cmd = cmd & " constraint df_giftsumkey DEFAULT (0) FOR giftsumkey,"
                cmd = cmd & " constraint df_giftfnum DEFAULT ('05') FOR giftfnum,"
                cmd = cmd & " constraint df_giftsec1 DEFAULT ('ABCDEFGHIJKLMNOPQRSTUVWXYZ') FOR giftsec1,"
                cmd = cmd & " constraint df_giftsec2 DEFAULT ('abcdefghijklmnopqrstuvwxyz') FOR giftsec2,"
                cmd = cmd & " constraint df_giftalloc DEFAULT (0) FOR giftalloc,"
                cmd = cmd & " constraint df_giftmctotl DEFAULT (0) FOR giftmctotl,"
                cmd = cmd & " constraint df_giftmdtotl DEFAULT (0) FOR giftmdtotl,"
                cmd = cmd & " constraint df_giftmptotl DEFAULT (0) FOR giftmptotl,"
                cmd = cmd & " constraint df_gifttotal DEFAULT (0) FOR gifttotal,"
                cmd = cmd & " constraint df_gifttpledg DEFAULT (0) FOR gifttpledg,"
                cmd = cmd & " constraint df_gifttasset DEFAULT (0) FOR gifttasset,"
                cmd = cmd & " constraint df_gifttdeduc DEFAULT (0) FOR gifttdeduc,"
                cmd = cmd & " constraint df_gifttnonde DEFAULT (0) FOR gifttnonde,"
                cmd = cmd & " constraint df_gifttnetpv DEFAULT (0) FOR gifttnetpv,"
                cmd = cmd & " constraint df_giftallflg DEFAULT ('N') FOR giftallflg,"
                cmd = cmd & " constraint df_gift8020 DEFAULT ('N') FOR gift8020,"
                cmd = cmd & " constraint df_giftbclose DEFAULT ('N') FOR giftbclose,"
                cmd = cmd & " constraint df_giftopenfl DEFAULT ('N') FOR giftopenfl,"
                cmd = cmd & " constraint df_giftyesno DEFAULT ('N') FOR giftyesno,"
                cmd = cmd & " constraint df_giftacdprt DEFAULT (' ') FOR giftacdprt,"
                cmd = cmd & " constraint df_giftcrdtyp DEFAULT (' ') FOR giftcrdtyp,"
                cmd = cmd & " constraint df_giftjcrkey DEFAULT (0) FOR giftjcrkey,"
                cmd = cmd & " constraint df_giftdiscnt DEFAULT (0) FOR giftdiscnt,"
                cmd = cmd & " constraint df_giftcontfl DEFAULT ('N') FOR giftcontfl,"
                cmd = cmd & " constraint df_giftchk1 DEFAULT ('N') FOR giftchk1,"
                cmd = cmd & " constraint df_giftchk2 DEFAULT ('N') FOR giftchk2,"
                cmd = cmd & " constraint df_giftchk3 DEFAULT ('N') FOR giftchk3,"
                cmd = cmd & " constraint df_giftchk4 DEFAULT ('N') FOR giftchk4,"
                cmd = cmd & " constraint df_giftchk5 DEFAULT ('N') FOR giftchk5,"
                cmd = cmd & " constraint df_giftchk6 DEFAULT ('N') FOR giftchk6,"
                cmd = cmd & " constraint df_giftchk7 DEFAULT ('N') FOR giftchk7,"
                cmd = cmd & " constraint df_giftchk8 DEFAULT ('N') FOR giftchk8,"
                cmd = cmd & " constraint df_giftchk9 DEFAULT ('N') FOR giftchk9,"
                cmd = cmd & " constraint df_giftchk10 DEFAULT ('N') FOR giftchk10,"
                cmd = cmd & " constraint df_giftttlpay DEFAULT (0) FOR giftttlpay,"
                cmd = cmd & " constraint df_giftcntpay DEFAULT (0) FOR giftcntpay,"
                cmd = cmd & " constraint df_giftttlcrd DEFAULT (0) FOR giftttlcrd,"
                cmd = cmd & " constraint df_giftcntcrd DEFAULT (0) FOR giftcntcrd,"
                cmd = cmd & " constraint df_giftttlwrt DEFAULT (0) FOR giftttlwrt,"
                cmd = cmd & " constraint df_giftcntwrt DEFAULT (0) FOR giftcntwrt,"
                cmd = cmd & " constraint df_giftisrcpt DEFAULT ('N') FOR giftisrcpt,"
                cmd = cmd & " constraint df_giftorigpl DEFAULT (0) FOR giftorigpl"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " giftdoc DEFAULT ('N'),"
                cmd = cmd & " giftdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " giftuserid DEFAULT (" & str_df_user & "),"
                cmd = cmd & " giftugroup DEFAULT (' '),"
                cmd = cmd & " giftprocdt DEFAULT (" & str_df_date & "),"
                cmd = cmd & " gifteffdat DEFAULT (" & str_df_date & "),"
                cmd = cmd & " gifttrnum DEFAULT (0),"
                cmd = cmd & " giftbatch DEFAULT (' '),"
                cmd = cmd & " gifttender DEFAULT (' '),"
                cmd = cmd & " giftcamp DEFAULT (' '),"
                cmd = cmd & " giftsolic DEFAULT (' '),"
                cmd = cmd & " giftacctnt DEFAULT ('N'),"
                cmd = cmd & " giftacctgl DEFAULT (' '),"
                cmd = cmd & " giftacctdv DEFAULT (' '),"
                cmd = cmd & " giftamount DEFAULT (0),"
                cmd = cmd & " giftamtplg DEFAULT (0),"
                cmd = cmd & " giftasset DEFAULT (99999999999999.99),"
                cmd = cmd & " giftcurr DEFAULT (' '),"
                cmd = cmd & " giftanon DEFAULT ('N'),"
                cmd = cmd & " giftpotflg DEFAULT ('N'),"
                cmd = cmd & " gifthnrkey DEFAULT (0),"
                cmd = cmd & " giftjntkey DEFAULT (0),"
                cmd = cmd & " giftjntamt DEFAULT (0),"
                cmd = cmd & " giftjntrat DEFAULT (1),"
                cmd = cmd & " giftmtchky DEFAULT (0),"
                cmd = cmd & " giftdeduct DEFAULT (99999999999999.99),"
                cmd = cmd & " giftnonded DEFAULT (0),"
                cmd = cmd & " giftmrcvd DEFAULT (' '),"
                cmd = cmd & " giftplgkey DEFAULT (0),"
                cmd = cmd & " giftjnlkey DEFAULT (0),"
                cmd = cmd & " giftsecure DEFAULT ('N'),"
                cmd = cmd & " giftlgrflg DEFAULT ('N'),"
                cmd = cmd & " giftnhonr DEFAULT ('N'),"
                cmd = cmd & " giftsource DEFAULT (' '),"
                cmd = cmd & " giftcrdkey DEFAULT (0),"
                cmd = cmd & " giftspmflg DEFAULT ('N'),"
                cmd = cmd & " gifttype DEFAULT (' '),"
                cmd = cmd & " giftrest DEFAULT (' '),"
                cmd = cmd & " giftcrdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " giftcruser DEFAULT (" & str_df_user & "),"
                cmd = cmd & " giftconst DEFAULT (' '),"
                cmd = cmd & " giftclass1 DEFAULT (' '),"
                cmd = cmd & " giftclass2 DEFAULT (' '),"
                cmd = cmd & " giftrevoke DEFAULT ('N'),"
                cmd = cmd & " giftnetpv DEFAULT (99999999999999.99),"
                cmd = cmd & " giftfrnamt DEFAULT (0),"
                cmd = cmd & " giftbnkaty DEFAULT (' '),"
                cmd = cmd & " giftccflag DEFAULT ('N'),"
                cmd = cmd & " giftquidfl DEFAULT ('N'),"
                cmd = cmd & " giftsecflg DEFAULT ('N'),"
                cmd = cmd & " giftgikflg DEFAULT ('N'),"
                cmd = cmd & " giftrecflg DEFAULT ('N'),"
                cmd = cmd & " giftackflg DEFAULT ('N'),"
                cmd = cmd & " giftsolflg DEFAULT ('N'),"
                cmd = cmd & " giftacctgp DEFAULT (' '),"
                cmd = cmd & " giftexrate DEFAULT (1),"
                cmd = cmd & " giftsumkey DEFAULT (0),"
                cmd = cmd & " giftfnum DEFAULT ('05'),"
                cmd = cmd & " giftsec1 DEFAULT ('ABCDEFGHIJKLMNOPQRSTUVWXYZ'),"
                cmd = cmd & " giftsec2 DEFAULT ('abcdefghijklmnopqrstuvwxyz'),"
                cmd = cmd & " giftalloc DEFAULT (0),"
                cmd = cmd & " giftmctotl DEFAULT (0),"
                cmd = cmd & " giftmdtotl DEFAULT (0),"
                cmd = cmd & " giftmptotl DEFAULT (0),"
                cmd = cmd & " gifttotal DEFAULT (0),"
                cmd = cmd & " gifttpledg DEFAULT (0),"
                cmd = cmd & " gifttasset DEFAULT (0),"
                cmd = cmd & " gifttdeduc DEFAULT (0),"
                cmd = cmd & " gifttnonde DEFAULT (0),"
                cmd = cmd & " gifttnetpv DEFAULT (0),"
                cmd = cmd & " giftallflg DEFAULT ('N'),"
                cmd = cmd & " gift8020 DEFAULT ('N'),"
                cmd = cmd & " giftbclose DEFAULT ('N'),"
                cmd = cmd & " giftopenfl DEFAULT ('N'),"
                cmd = cmd & " giftyesno DEFAULT ('N'),"
                cmd = cmd & " giftacdprt DEFAULT (' '),"
                cmd = cmd & " giftcrdtyp DEFAULT (' '),"
                cmd = cmd & " giftjcrkey DEFAULT (0),"
                cmd = cmd & " giftdiscnt DEFAULT (0),"
                cmd = cmd & " giftcontfl DEFAULT ('N'),"
                cmd = cmd & " giftchk1 DEFAULT ('N'),"
                cmd = cmd & " giftchk2 DEFAULT ('N'),"
                cmd = cmd & " giftchk3 DEFAULT ('N'),"
                cmd = cmd & " giftchk4 DEFAULT ('N'),"
                cmd = cmd & " giftchk5 DEFAULT ('N'),"
                cmd = cmd & " giftchk6 DEFAULT ('N'),"
                cmd = cmd & " giftchk7 DEFAULT ('N'),"
                cmd = cmd & " giftchk8 DEFAULT ('N'),"
                cmd = cmd & " giftchk9 DEFAULT ('N'),"
                cmd = cmd & " giftchk10 DEFAULT ('N'),"
                cmd = cmd & " giftttlpay DEFAULT (0),"
                cmd = cmd & " giftcntpay DEFAULT (0),"
                cmd = cmd & " giftttlcrd DEFAULT (0),"
                cmd = cmd & " giftcntcrd DEFAULT (0),"
                cmd = cmd & " giftttlwrt DEFAULT (0),"
                cmd = cmd & " giftcntwrt DEFAULT (0),"
                cmd = cmd & " giftisrcpt DEFAULT ('N'),"
                cmd = cmd & " giftorigpl DEFAULT (0))"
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

    Public Function school_constraints(ByRef ctype_Renamed As Short) As Short

        cmd = "Alter table school "

        If ctype_Renamed = 3 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint fk_schlid foreign key (schlid) References corebio(coreid),"
            cmd = cmd & " constraint fk_schlinstit foreign key (schlinstit) References institutions(table_code),"
            cmd = cmd & " constraint fk_schlschool foreign key (schlschool) References school_names(table_code),"
            cmd = cmd & " constraint fk_schlcon1 foreign key (schlcon1) References concentrations(table_code),"
            cmd = cmd & " constraint fk_schlcon2 foreign key (schlcon2) References concentrations(table_code),"
            cmd = cmd & " constraint fk_schlcon3 foreign key (schlcon3) References concentrations(table_code),"
            cmd = cmd & " constraint fk_schlcon4 foreign key (schlcon4) References concentrations(table_code),"
            cmd = cmd & " constraint fk_schldegree foreign key (schldegree) References degrees(table_code),"
            cmd = cmd & " constraint fk_schlsource foreign key (schlsource) References source_types(table_code),"
            cmd = cmd & " constraint fk_schlcampus foreign key (schlcampus) References campuses(table_code),"
            cmd = cmd & " constraint fk_schldept foreign key (schldept) References department(table_code),"
            cmd = cmd & " constraint fk_schllook1 foreign key (schllook1) References school_lookup1(table_code),"
            cmd = cmd & " constraint fk_schllook2 foreign key (schllook2) References school_lookup2(table_code),"
            cmd = cmd & " constraint fk_schllook3 foreign key (schllook3) References school_lookup3(table_code),"
            cmd = cmd & " constraint fk_schllook4 foreign key (schllook4) References school_lookup4(table_code),"
            cmd = cmd & " constraint fk_schllook5 foreign key (schllook5) References school_lookup5(table_code),"
            cmd = cmd & " constraint fk_schllook6 foreign key (schllook6) References school_lookup6(table_code),"
            cmd = cmd & " constraint fk_schladesrc foreign key (schladesrc) References ade_source(table_val)"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 1 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint ck_schlyesno CHECK (schlyesno in ('Y','N')),"
            cmd = cmd & " constraint ck_schlpend CHECK (schlpend in ('Y','N')),"
            cmd = cmd & " constraint ck_schlpubfl CHECK (schlpubfl in ('Y','N')),"
            cmd = cmd & " constraint ck_schlchk1 CHECK (schlchk1 in ('Y','N')),"
            cmd = cmd & " constraint ck_schlchk2 CHECK (schlchk2 in ('Y','N')),"
            cmd = cmd & " constraint ck_schlchk3 CHECK (schlchk3 in ('Y','N')),"
            cmd = cmd & " constraint ck_schlchk4 CHECK (schlchk4 in ('Y','N')),"
            cmd = cmd & " constraint ck_schlchk5 CHECK (schlchk5 in ('Y','N')),"
            cmd = cmd & " constraint ck_schlchk6 CHECK (schlchk6 in ('Y','N')),"
            cmd = cmd & " constraint ck_schlchk7 CHECK (schlchk7 in ('Y','N')),"
            cmd = cmd & " constraint ck_schlchk8 CHECK (schlchk8 in ('Y','N')),"
            cmd = cmd & " constraint ck_schlchk9 CHECK (schlchk9 in ('Y','N')),"
            cmd = cmd & " constraint ck_schlchk10 CHECK (schlchk10 in ('Y','N')),"
            cmd = cmd & " constraint ck_schlfnum CHECK (schlfnum = '07')"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint pk_school primary key " & str_nonclustered & " (schlkey) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " constraint df_schldoc DEFAULT ('N') FOR schldoc,"
                cmd = cmd & " constraint df_schldate DEFAULT (" & str_df_date & ") FOR schldate,"
                cmd = cmd & " constraint df_schluid DEFAULT (" & str_df_user & ") FOR schluid,"
                cmd = cmd & " constraint df_schlugrp DEFAULT (' ') FOR schlugrp,"
                cmd = cmd & " constraint df_schlinstit DEFAULT (' ') FOR schlinstit,"
                cmd = cmd & " constraint df_schlschool DEFAULT (' ') FOR schlschool,"
                cmd = cmd & " constraint df_schlcon1 DEFAULT (' ') FOR schlcon1,"
                cmd = cmd & " constraint df_schlcon2 DEFAULT (' ') FOR schlcon2,"
                cmd = cmd & " constraint df_schlcon3 DEFAULT (' ') FOR schlcon3,"
                cmd = cmd & " constraint df_schlcon4 DEFAULT (' ') FOR schlcon4,"
                cmd = cmd & " constraint df_schldegree DEFAULT (' ') FOR schldegree,"
                cmd = cmd & " constraint df_schlsource DEFAULT (' ') FOR schlsource,"
                cmd = cmd & " constraint df_schlcampus DEFAULT (' ') FOR schlcampus,"
                cmd = cmd & " constraint df_schldept DEFAULT (' ') FOR schldept,"
                cmd = cmd & " constraint df_schllattr DEFAULT ('N') FOR schllattr,"
                cmd = cmd & " constraint df_schlfnum DEFAULT ('07') FOR schlfnum,"
                cmd = cmd & " constraint df_schlcrdate DEFAULT (" & str_df_date & ") FOR schlcrdate,"
                cmd = cmd & " constraint df_schlyesno DEFAULT ('N') FOR schlyesno,"
                cmd = cmd & " constraint df_schlpend DEFAULT ('N') FOR schlpend,"
                cmd = cmd & " constraint df_schlpubfl DEFAULT ('N') FOR schlpubfl,"
                cmd = cmd & " constraint df_schlchk1 DEFAULT ('N') FOR schlchk1,"
                cmd = cmd & " constraint df_schlchk2 DEFAULT ('N') FOR schlchk2,"
                cmd = cmd & " constraint df_schlchk3 DEFAULT ('N') FOR schlchk3,"
                cmd = cmd & " constraint df_schlchk4 DEFAULT ('N') FOR schlchk4,"
                cmd = cmd & " constraint df_schlchk5 DEFAULT ('N') FOR schlchk5,"
                cmd = cmd & " constraint df_schlchk6 DEFAULT ('N') FOR schlchk6,"
                cmd = cmd & " constraint df_schlchk7 DEFAULT ('N') FOR schlchk7,"
                cmd = cmd & " constraint df_schlchk8 DEFAULT ('N') FOR schlchk8,"
                cmd = cmd & " constraint df_schlchk9 DEFAULT ('N') FOR schlchk9,"
                cmd = cmd & " constraint df_schlchk10 DEFAULT ('N') FOR schlchk10"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " schldoc DEFAULT ('N'),"
                cmd = cmd & " schldate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " schluid DEFAULT (" & str_df_user & "),"
                cmd = cmd & " schlugrp DEFAULT (' '),"
                cmd = cmd & " schlinstit DEFAULT (' '),"
                cmd = cmd & " schlschool DEFAULT (' '),"
                cmd = cmd & " schlcon1 DEFAULT (' '),"
                cmd = cmd & " schlcon2 DEFAULT (' '),"
                cmd = cmd & " schlcon3 DEFAULT (' '),"
                cmd = cmd & " schlcon4 DEFAULT (' '),"
                cmd = cmd & " schldegree DEFAULT (' '),"
                cmd = cmd & " schlsource DEFAULT (' '),"
                cmd = cmd & " schlcampus DEFAULT (' '),"
                cmd = cmd & " schldept DEFAULT (' '),"
                cmd = cmd & " schllattr DEFAULT ('N'),"
                cmd = cmd & " schlfnum DEFAULT ('07'),"
                cmd = cmd & " schlcrdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " schlyesno DEFAULT ('N'),"
                cmd = cmd & " schlpend DEFAULT ('N'),"
                cmd = cmd & " schlpubfl DEFAULT ('N'),"
                cmd = cmd & " schlchk1 DEFAULT ('N'),"
                cmd = cmd & " schlchk2 DEFAULT ('N'),"
                cmd = cmd & " schlchk3 DEFAULT ('N'),"
                cmd = cmd & " schlchk4 DEFAULT ('N'),"
                cmd = cmd & " schlchk5 DEFAULT ('N'),"
                cmd = cmd & " schlchk6 DEFAULT ('N'),"
                cmd = cmd & " schlchk7 DEFAULT ('N'),"
                cmd = cmd & " schlchk8 DEFAULT ('N'),"
                cmd = cmd & " schlchk9 DEFAULT ('N'),"
                cmd = cmd & " schlchk10 DEFAULT ('N'))"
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

    Public Function comments_constraints(ByRef ctype_Renamed As Short) As Short

        cmd = "Alter table comments "

        If ctype_Renamed = 3 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint fk_commid foreign key (commid) References corebio(coreid),"
            cmd = cmd & " constraint fk_commtype foreign key (commtype) References comment_types(table_code),"
            cmd = cmd & " constraint fk_commsource foreign key (commsource) References source_types(table_code),"
            cmd = cmd & " constraint fk_commlook1 foreign key (commlook1) References comments_lookup1(table_code),"
            cmd = cmd & " constraint fk_commlook2 foreign key (commlook2) References comments_lookup2(table_code),"
            cmd = cmd & " constraint fk_commlook3 foreign key (commlook3) References comments_lookup3(table_code),"
            cmd = cmd & " constraint fk_commadesrc foreign key (commadesrc) References ade_source(table_val)"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 1 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint ck_commyesno CHECK (commyesno in ('Y','N')),"
            cmd = cmd & " constraint ck_commpend CHECK (commpend in ('Y','N')),"
            cmd = cmd & " constraint ck_commpubfl CHECK (commpubfl in ('Y','N')),"
            cmd = cmd & " constraint ck_commchk1 CHECK (commchk1 in ('Y','N')),"
            cmd = cmd & " constraint ck_commchk2 CHECK (commchk2 in ('Y','N')),"
            cmd = cmd & " constraint ck_commchk3 CHECK (commchk3 in ('Y','N')),"
            cmd = cmd & " constraint ck_commchk4 CHECK (commchk4 in ('Y','N')),"
            cmd = cmd & " constraint ck_commchk5 CHECK (commchk5 in ('Y','N')),"
            cmd = cmd & " constraint ck_commchk6 CHECK (commchk6 in ('Y','N')),"
            cmd = cmd & " constraint ck_commchk7 CHECK (commchk7 in ('Y','N')),"
            cmd = cmd & " constraint ck_commchk8 CHECK (commchk8 in ('Y','N')),"
            cmd = cmd & " constraint ck_commchk9 CHECK (commchk9 in ('Y','N')),"
            cmd = cmd & " constraint ck_commchk10 CHECK (commchk10 in ('Y','N')),"
            cmd = cmd & " constraint ck_commfnum CHECK (commfnum = '09')"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint pk_comments primary key " & str_nonclustered & " (commkey) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " constraint df_commdoc DEFAULT ('N') FOR commdoc,"
                cmd = cmd & " constraint df_commdate DEFAULT (" & str_df_date & ") FOR commdate,"
                cmd = cmd & " constraint df_commuserid DEFAULT (" & str_df_user & ") FOR commuserid,"
                cmd = cmd & " constraint df_commugroup DEFAULT (' ') FOR commugroup,"
                cmd = cmd & " constraint df_commtype DEFAULT (' ') FOR commtype,"
                cmd = cmd & " constraint df_commsource DEFAULT (' ') FOR commsource,"
                cmd = cmd & " constraint df_commfnum DEFAULT ('09') FOR commfnum,"
                cmd = cmd & " constraint df_commcrdate DEFAULT (" & str_df_date & ") FOR commcrdate,"
                cmd = cmd & " constraint df_commyesno DEFAULT ('N') FOR commyesno,"
                cmd = cmd & " constraint df_commjntid DEFAULT (' ') FOR commjntid,"
                cmd = cmd & " constraint df_commjntkey DEFAULT (0) FOR commjntkey,"
                cmd = cmd & " constraint df_commowngrp DEFAULT (' ') FOR commowngrp,"
                cmd = cmd & " constraint df_commpend DEFAULT ('N') FOR commpend,"
                cmd = cmd & " constraint df_commpubfl DEFAULT ('N') FOR commpubfl,"
                cmd = cmd & " constraint df_commchk1 DEFAULT ('N') FOR commchk1,"
                cmd = cmd & " constraint df_commchk2 DEFAULT ('N') FOR commchk2,"
                cmd = cmd & " constraint df_commchk3 DEFAULT ('N') FOR commchk3,"
                cmd = cmd & " constraint df_commchk4 DEFAULT ('N') FOR commchk4,"
                cmd = cmd & " constraint df_commchk5 DEFAULT ('N') FOR commchk5,"
                cmd = cmd & " constraint df_commchk6 DEFAULT ('N') FOR commchk6,"
                cmd = cmd & " constraint df_commchk7 DEFAULT ('N') FOR commchk7,"
                cmd = cmd & " constraint df_commchk8 DEFAULT ('N') FOR commchk8,"
                cmd = cmd & " constraint df_commchk9 DEFAULT ('N') FOR commchk9,"
                cmd = cmd & " constraint df_commchk10 DEFAULT ('N') FOR commchk10"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " commdoc DEFAULT ('N'),"
                cmd = cmd & " commdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " commuserid DEFAULT (" & str_df_user & "),"
                cmd = cmd & " commugroup DEFAULT (' '),"
                cmd = cmd & " commtype DEFAULT (' '),"
                cmd = cmd & " commsource DEFAULT (' '),"
                cmd = cmd & " commfnum DEFAULT ('09'),"
                cmd = cmd & " commcrdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " commyesno DEFAULT ('N'),"
                cmd = cmd & " commjntid DEFAULT (' '),"
                cmd = cmd & " commjntkey DEFAULT (0),"
                cmd = cmd & " commowngrp DEFAULT (' '),"
                cmd = cmd & " commpend DEFAULT ('N'),"
                cmd = cmd & " commpubfl DEFAULT ('N'),"
                cmd = cmd & " commchk1 DEFAULT ('N'),"
                cmd = cmd & " commchk2 DEFAULT ('N'),"
                cmd = cmd & " commchk3 DEFAULT ('N'),"
                cmd = cmd & " commchk4 DEFAULT ('N'),"
                cmd = cmd & " commchk5 DEFAULT ('N'),"
                cmd = cmd & " commchk6 DEFAULT ('N'),"
                cmd = cmd & " commchk7 DEFAULT ('N'),"
                cmd = cmd & " commchk8 DEFAULT ('N'),"
                cmd = cmd & " commchk9 DEFAULT ('N'),"
                cmd = cmd & " commchk10 DEFAULT ('N'))"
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

    Public Function death_constraints(ByRef ctype_Renamed As Short) As Short

        cmd = "Alter table death "

        If ctype_Renamed = 3 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint fk_deathid foreign key (deathid) References corebio(coreid),"
            cmd = cmd & " constraint fk_deathplace foreign key (deathplace) References places(table_code),"
            cmd = cmd & " constraint fk_deathcntry foreign key (deathcntry) References countries(table_code),"
            cmd = cmd & " constraint fk_deathlook1 foreign key (deathlook1) References death_lookup1(table_code),"
            cmd = cmd & " constraint fk_deathlook2 foreign key (deathlook2) References death_lookup2(table_code),"
            cmd = cmd & " constraint fk_deathlook3 foreign key (deathlook3) References death_lookup3(table_code),"
            cmd = cmd & " constraint fk_deathsrce foreign key (deathsrce) References source_types(table_code)"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 1 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint ck_deathyesno CHECK (deathyesno in ('Y','N')),"
            cmd = cmd & " constraint ck_deathchk1 CHECK (deathchk1 in ('Y','N')),"
            cmd = cmd & " constraint ck_deathchk2 CHECK (deathchk2 in ('Y','N')),"
            cmd = cmd & " constraint ck_deathchk3 CHECK (deathchk3 in ('Y','N')),"
            cmd = cmd & " constraint ck_deathchk4 CHECK (deathchk4 in ('Y','N')),"
            cmd = cmd & " constraint ck_deathchk5 CHECK (deathchk5 in ('Y','N')),"
            cmd = cmd & " constraint ck_deathchk6 CHECK (deathchk6 in ('Y','N')),"
            cmd = cmd & " constraint ck_deathchk7 CHECK (deathchk7 in ('Y','N')),"
            cmd = cmd & " constraint ck_deathchk8 CHECK (deathchk8 in ('Y','N')),"
            cmd = cmd & " constraint ck_deathchk9 CHECK (deathchk9 in ('Y','N')),"
            cmd = cmd & " constraint ck_deathchk10 CHECK (deathchk10 in ('Y','N')),"
            cmd = cmd & " constraint ck_deathfnum CHECK (deathfnum = '17')"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint pk_death primary key " & str_nonclustered & " (deathkey) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " constraint df_deathdoc DEFAULT ('N') FOR deathdoc,"
                cmd = cmd & " constraint df_deathdate DEFAULT (" & str_df_date & ") FOR deathdate,"
                cmd = cmd & " constraint df_deathuid DEFAULT (" & str_df_user & ") FOR deathuid,"
                cmd = cmd & " constraint df_deathugrp DEFAULT (' ') FOR deathugrp,"
                cmd = cmd & " constraint df_deathplace DEFAULT (' ') FOR deathplace,"
                cmd = cmd & " constraint df_deathcntry DEFAULT (' ') FOR deathcntry,"
                cmd = cmd & " constraint df_deathfnum DEFAULT ('17') FOR deathfnum,"
                cmd = cmd & " constraint df_deathcrdat DEFAULT (" & str_df_date & ") FOR deathcrdat,"
                cmd = cmd & " constraint df_deathyesno DEFAULT ('N') FOR deathyesno,"
                cmd = cmd & " constraint df_deathchk1 DEFAULT ('N') FOR deathchk1,"
                cmd = cmd & " constraint df_deathchk2 DEFAULT ('N') FOR deathchk2,"
                cmd = cmd & " constraint df_deathchk3 DEFAULT ('N') FOR deathchk3,"
                cmd = cmd & " constraint df_deathchk4 DEFAULT ('N') FOR deathchk4,"
                cmd = cmd & " constraint df_deathchk5 DEFAULT ('N') FOR deathchk5,"
                cmd = cmd & " constraint df_deathchk6 DEFAULT ('N') FOR deathchk6,"
                cmd = cmd & " constraint df_deathchk7 DEFAULT ('N') FOR deathchk7,"
                cmd = cmd & " constraint df_deathchk8 DEFAULT ('N') FOR deathchk8,"
                cmd = cmd & " constraint df_deathchk9 DEFAULT ('N') FOR deathchk9,"
                cmd = cmd & " constraint df_deathchk10 DEFAULT ('N') FOR deathchk10"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " deathdoc DEFAULT ('N'),"
                cmd = cmd & " deathdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " deathuid DEFAULT (" & str_df_user & "),"
                cmd = cmd & " deathugrp DEFAULT (' '),"
                cmd = cmd & " deathplace DEFAULT (' '),"
                cmd = cmd & " deathcntry DEFAULT (' '),"
                cmd = cmd & " deathfnum DEFAULT ('17'),"
                cmd = cmd & " deathcrdat DEFAULT (" & str_df_date & "),"
                cmd = cmd & " deathyesno DEFAULT ('N'),"
                cmd = cmd & " deathchk1 DEFAULT ('N'),"
                cmd = cmd & " deathchk2 DEFAULT ('N'),"
                cmd = cmd & " deathchk3 DEFAULT ('N'),"
                cmd = cmd & " deathchk4 DEFAULT ('N'),"
                cmd = cmd & " deathchk5 DEFAULT ('N'),"
                cmd = cmd & " deathchk6 DEFAULT ('N'),"
                cmd = cmd & " deathchk7 DEFAULT ('N'),"
                cmd = cmd & " deathchk8 DEFAULT ('N'),"
                cmd = cmd & " deathchk9 DEFAULT ('N'),"
                cmd = cmd & " deathchk10 DEFAULT ('N'))"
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

    Public Function receipts_constraints(ByRef ctype_Renamed As Short) As Short

        cmd = "Alter table receipts "

        If ctype_Renamed = 3 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint fk_recptid foreign key (recptid) References corebio(coreid),"
            cmd = cmd & " constraint fk_recptsourc foreign key (recptsourc) References source_types(table_code),"
            cmd = cmd & " constraint fk_recptlook1 foreign key (recptlook1) References receipts_lookup1(table_code),"
            cmd = cmd & " constraint fk_recptlook2 foreign key (recptlook2) References receipts_lookup2(table_code),"
            cmd = cmd & " constraint fk_recptlook3 foreign key (recptlook3) References receipts_lookup3(table_code)"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 1 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint ck_recptyesno CHECK (recptyesno in ('Y','N')),"
            cmd = cmd & " constraint ck_recptjrnfl CHECK (recptjrnfl in ('Y','N')),"
            cmd = cmd & " constraint ck_recptchk1 CHECK (recptchk1 in ('Y','N')),"
            cmd = cmd & " constraint ck_recptchk2 CHECK (recptchk2 in ('Y','N')),"
            cmd = cmd & " constraint ck_recptchk3 CHECK (recptchk3 in ('Y','N')),"
            cmd = cmd & " constraint ck_recptchk4 CHECK (recptchk4 in ('Y','N')),"
            cmd = cmd & " constraint ck_recptchk5 CHECK (recptchk5 in ('Y','N')),"
            cmd = cmd & " constraint ck_recptchk6 CHECK (recptchk6 in ('Y','N')),"
            cmd = cmd & " constraint ck_recptchk7 CHECK (recptchk7 in ('Y','N')),"
            cmd = cmd & " constraint ck_recptchk8 CHECK (recptchk8 in ('Y','N')),"
            cmd = cmd & " constraint ck_recptchk9 CHECK (recptchk9 in ('Y','N')),"
            cmd = cmd & " constraint ck_recptchk10 CHECK (recptchk10 in ('Y','N')),"
            cmd = cmd & " constraint ck_recptfnum CHECK (recptfnum = '24')"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint pk_receipts primary key " & str_nonclustered & " (recptkey) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " constraint df_recptdoc DEFAULT ('N') FOR recptdoc,"
                cmd = cmd & " constraint df_recptdate DEFAULT (" & str_df_date & ") FOR recptdate,"
                cmd = cmd & " constraint df_recptuid DEFAULT (" & str_df_user & ") FOR recptuid,"
                cmd = cmd & " constraint df_recptugrp DEFAULT (' ') FOR recptugrp,"
                cmd = cmd & " constraint df_recptvoid DEFAULT ('N') FOR recptvoid,"
                cmd = cmd & " constraint df_recptsourc DEFAULT (' ') FOR recptsourc,"
                cmd = cmd & " constraint df_recptfnum DEFAULT ('24') FOR recptfnum,"
                cmd = cmd & " constraint df_recptcrdat DEFAULT (" & str_df_date & ") FOR recptcrdat,"
                cmd = cmd & " constraint df_recptlnkfl DEFAULT (' ') FOR recptlnkfl,"
                cmd = cmd & " constraint df_recptlnkky DEFAULT (0) FOR recptlnkky,"
                cmd = cmd & " constraint df_recptyesno DEFAULT ('N') FOR recptyesno,"
                cmd = cmd & " constraint df_recptjrnfl DEFAULT ('N') FOR recptjrnfl,"
                cmd = cmd & " constraint df_recptchk1 DEFAULT ('N') FOR recptchk1,"
                cmd = cmd & " constraint df_recptchk2 DEFAULT ('N') FOR recptchk2,"
                cmd = cmd & " constraint df_recptchk3 DEFAULT ('N') FOR recptchk3,"
                cmd = cmd & " constraint df_recptchk4 DEFAULT ('N') FOR recptchk4,"
                cmd = cmd & " constraint df_recptchk5 DEFAULT ('N') FOR recptchk5,"
                cmd = cmd & " constraint df_recptchk6 DEFAULT ('N') FOR recptchk6,"
                cmd = cmd & " constraint df_recptchk7 DEFAULT ('N') FOR recptchk7,"
                cmd = cmd & " constraint df_recptchk8 DEFAULT ('N') FOR recptchk8,"
                cmd = cmd & " constraint df_recptchk9 DEFAULT ('N') FOR recptchk9,"
                cmd = cmd & " constraint df_recptchk10 DEFAULT ('N') FOR recptchk10"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " recptdoc DEFAULT ('N'),"
                cmd = cmd & " recptdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " recptuid DEFAULT (" & str_df_user & "),"
                cmd = cmd & " recptugrp DEFAULT (' '),"
                cmd = cmd & " recptvoid DEFAULT ('N'),"
                cmd = cmd & " recptsourc DEFAULT (' '),"
                cmd = cmd & " recptfnum DEFAULT ('24'),"
                cmd = cmd & " recptcrdat DEFAULT (" & str_df_date & "),"
                cmd = cmd & " recptlnkfl DEFAULT (' '),"
                cmd = cmd & " recptlnkky DEFAULT (0),"
                cmd = cmd & " recptyesno DEFAULT ('N'),"
                cmd = cmd & " recptjrnfl DEFAULT ('N'),"
                cmd = cmd & " recptchk1 DEFAULT ('N'),"
                cmd = cmd & " recptchk2 DEFAULT ('N'),"
                cmd = cmd & " recptchk3 DEFAULT ('N'),"
                cmd = cmd & " recptchk4 DEFAULT ('N'),"
                cmd = cmd & " recptchk5 DEFAULT ('N'),"
                cmd = cmd & " recptchk6 DEFAULT ('N'),"
                cmd = cmd & " recptchk7 DEFAULT ('N'),"
                cmd = cmd & " recptchk8 DEFAULT ('N'),"
                cmd = cmd & " recptchk9 DEFAULT ('N'),"
                cmd = cmd & " recptchk10 DEFAULT ('N'))"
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

    Public Function nationality_constraints(ByRef ctype_Renamed As Short) As Short

        cmd = "Alter table nationality "

        If ctype_Renamed = 3 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint fk_natid foreign key (natid) References corebio(coreid),"
            cmd = cmd & " constraint fk_nattype foreign key (nattype) References citizenship_types(table_code),"
            cmd = cmd & " constraint fk_natcntry foreign key (natcntry) References countries(table_code),"
            cmd = cmd & " constraint fk_natsource foreign key (natsource) References source_types(table_code),"
            cmd = cmd & " constraint fk_natlook1 foreign key (natlook1) References nationality_lookup1(table_code),"
            cmd = cmd & " constraint fk_natlook2 foreign key (natlook2) References nationality_lookup2(table_code),"
            cmd = cmd & " constraint fk_natlook3 foreign key (natlook3) References nationality_lookup3(table_code)"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 1 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint ck_natyesno CHECK (natyesno in ('Y','N')),"
            cmd = cmd & " constraint ck_natchk1 CHECK (natchk1 in ('Y','N')),"
            cmd = cmd & " constraint ck_natchk2 CHECK (natchk2 in ('Y','N')),"
            cmd = cmd & " constraint ck_natchk3 CHECK (natchk3 in ('Y','N')),"
            cmd = cmd & " constraint ck_natchk4 CHECK (natchk4 in ('Y','N')),"
            cmd = cmd & " constraint ck_natchk5 CHECK (natchk5 in ('Y','N')),"
            cmd = cmd & " constraint ck_natchk6 CHECK (natchk6 in ('Y','N')),"
            cmd = cmd & " constraint ck_natchk7 CHECK (natchk7 in ('Y','N')),"
            cmd = cmd & " constraint ck_natchk8 CHECK (natchk8 in ('Y','N')),"
            cmd = cmd & " constraint ck_natchk9 CHECK (natchk9 in ('Y','N')),"
            cmd = cmd & " constraint ck_natchk10 CHECK (natchk10 in ('Y','N')),"
            cmd = cmd & " constraint ck_natfnum CHECK (natfnum = '25')"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint pk_nationality primary key " & str_nonclustered & " (natkey) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " constraint df_natdoc DEFAULT ('N') FOR natdoc,"
                cmd = cmd & " constraint df_natdate DEFAULT (" & str_df_date & ") FOR natdate,"
                cmd = cmd & " constraint df_natuserid DEFAULT (" & str_df_user & ") FOR natuserid,"
                cmd = cmd & " constraint df_natugroup DEFAULT (' ') FOR natugroup,"
                cmd = cmd & " constraint df_nattype DEFAULT (' ') FOR nattype,"
                cmd = cmd & " constraint df_natcntry DEFAULT (' ') FOR natcntry,"
                cmd = cmd & " constraint df_natsource DEFAULT (' ') FOR natsource,"
                cmd = cmd & " constraint df_natfnum DEFAULT ('25') FOR natfnum,"
                cmd = cmd & " constraint df_natcrdate DEFAULT (" & str_df_date & ") FOR natcrdate,"
                cmd = cmd & " constraint df_natyesno DEFAULT ('N') FOR natyesno,"
                cmd = cmd & " constraint df_natchk1 DEFAULT ('N') FOR natchk1,"
                cmd = cmd & " constraint df_natchk2 DEFAULT ('N') FOR natchk2,"
                cmd = cmd & " constraint df_natchk3 DEFAULT ('N') FOR natchk3,"
                cmd = cmd & " constraint df_natchk4 DEFAULT ('N') FOR natchk4,"
                cmd = cmd & " constraint df_natchk5 DEFAULT ('N') FOR natchk5,"
                cmd = cmd & " constraint df_natchk6 DEFAULT ('N') FOR natchk6,"
                cmd = cmd & " constraint df_natchk7 DEFAULT ('N') FOR natchk7,"
                cmd = cmd & " constraint df_natchk8 DEFAULT ('N') FOR natchk8,"
                cmd = cmd & " constraint df_natchk9 DEFAULT ('N') FOR natchk9,"
                cmd = cmd & " constraint df_natchk10 DEFAULT ('N') FOR natchk10"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " natdoc DEFAULT ('N'),"
                cmd = cmd & " natdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " natuserid DEFAULT (" & str_df_user & "),"
                cmd = cmd & " natugroup DEFAULT (' '),"
                cmd = cmd & " nattype DEFAULT (' '),"
                cmd = cmd & " natcntry DEFAULT (' '),"
                cmd = cmd & " natsource DEFAULT (' '),"
                cmd = cmd & " natfnum DEFAULT ('25'),"
                cmd = cmd & " natcrdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " natyesno DEFAULT ('N'),"
                cmd = cmd & " natchk1 DEFAULT ('N'),"
                cmd = cmd & " natchk2 DEFAULT ('N'),"
                cmd = cmd & " natchk3 DEFAULT ('N'),"
                cmd = cmd & " natchk4 DEFAULT ('N'),"
                cmd = cmd & " natchk5 DEFAULT ('N'),"
                cmd = cmd & " natchk6 DEFAULT ('N'),"
                cmd = cmd & " natchk7 DEFAULT ('N'),"
                cmd = cmd & " natchk8 DEFAULT ('N'),"
                cmd = cmd & " natchk9 DEFAULT ('N'),"
                cmd = cmd & " natchk10 DEFAULT ('N'))"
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

    Public Function phone_constraints(ByRef ctype_Renamed As Short) As Short

        cmd = "Alter table phone "

        If ctype_Renamed = 3 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint fk_phnid foreign key (phnid) References corebio(coreid),"
            cmd = cmd & " constraint fk_phntype foreign key (phntype) References phone_type(table_code),"
            cmd = cmd & " constraint fk_phnrest foreign key (phnrest) References phone_restrictions(table_code),"
            cmd = cmd & " constraint fk_phnsource foreign key (phnsource) References source_types(table_code),"
            cmd = cmd & " constraint fk_phnlook1 foreign key (phnlook1) References phone_lookup1(table_code),"
            cmd = cmd & " constraint fk_phnlook2 foreign key (phnlook2) References phone_lookup2(table_code),"
            cmd = cmd & " constraint fk_phnlook3 foreign key (phnlook3) References phone_lookup3(table_code),"
            cmd = cmd & " constraint fk_phnadesrc foreign key (phnadesrc) References ade_source(table_val)"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 1 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint ck_phnyesno CHECK (phnyesno in ('Y','N')),"
            cmd = cmd & " constraint ck_phnpend CHECK (phnpend in ('Y','N')),"
            cmd = cmd & " constraint ck_phnpubfl CHECK (phnpubfl in ('Y','N')),"
            cmd = cmd & " constraint ck_phndncflg CHECK (phndncflg in ('Y','N')),"
            cmd = cmd & " constraint ck_phnchk1 CHECK (phnchk1 in ('Y','N')),"
            cmd = cmd & " constraint ck_phnchk2 CHECK (phnchk2 in ('Y','N')),"
            cmd = cmd & " constraint ck_phnchk3 CHECK (phnchk3 in ('Y','N')),"
            cmd = cmd & " constraint ck_phnchk4 CHECK (phnchk4 in ('Y','N')),"
            cmd = cmd & " constraint ck_phnchk5 CHECK (phnchk5 in ('Y','N')),"
            cmd = cmd & " constraint ck_phnchk6 CHECK (phnchk6 in ('Y','N')),"
            cmd = cmd & " constraint ck_phnchk7 CHECK (phnchk7 in ('Y','N')),"
            cmd = cmd & " constraint ck_phnchk8 CHECK (phnchk8 in ('Y','N')),"
            cmd = cmd & " constraint ck_phnchk9 CHECK (phnchk9 in ('Y','N')),"
            cmd = cmd & " constraint ck_phnchk10 CHECK (phnchk10 in ('Y','N')),"
            cmd = cmd & " constraint ck_phnfnum CHECK (phnfnum = '26')"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint pk_phone primary key " & str_nonclustered & " (phnkey) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " constraint df_phndoc DEFAULT ('N') FOR phndoc,"
                cmd = cmd & " constraint df_phndate DEFAULT (" & str_df_date & ") FOR phndate,"
                cmd = cmd & " constraint df_phnuserid DEFAULT (" & str_df_user & ") FOR phnuserid,"
                cmd = cmd & " constraint df_phnugroup DEFAULT (' ') FOR phnugroup,"
                cmd = cmd & " constraint df_phnrest DEFAULT (' ') FOR phnrest,"
                cmd = cmd & " constraint df_phnsource DEFAULT (' ') FOR phnsource,"
                cmd = cmd & " constraint df_phnfnum DEFAULT ('26') FOR phnfnum,"
                cmd = cmd & " constraint df_phncrdate DEFAULT (" & str_df_date & ") FOR phncrdate,"
                cmd = cmd & " constraint df_phnyesno DEFAULT ('N') FOR phnyesno,"
                cmd = cmd & " constraint df_phnpend DEFAULT ('N') FOR phnpend,"
                cmd = cmd & " constraint df_phnpubfl DEFAULT ('N') FOR phnpubfl,"
                cmd = cmd & " constraint df_phnaddrkey DEFAULT (0) FOR phnaddrkey,"
                cmd = cmd & " constraint df_phnlnkphn DEFAULT (0) FOR phnlnkphn,"
                cmd = cmd & " constraint df_phndncflg DEFAULT ('N') FOR phndncflg,"
                cmd = cmd & " constraint df_phnchk1 DEFAULT ('N') FOR phnchk1,"
                cmd = cmd & " constraint df_phnchk2 DEFAULT ('N') FOR phnchk2,"
                cmd = cmd & " constraint df_phnchk3 DEFAULT ('N') FOR phnchk3,"
                cmd = cmd & " constraint df_phnchk4 DEFAULT ('N') FOR phnchk4,"
                cmd = cmd & " constraint df_phnchk5 DEFAULT ('N') FOR phnchk5,"
                cmd = cmd & " constraint df_phnchk6 DEFAULT ('N') FOR phnchk6,"
                cmd = cmd & " constraint df_phnchk7 DEFAULT ('N') FOR phnchk7,"
                cmd = cmd & " constraint df_phnchk8 DEFAULT ('N') FOR phnchk8,"
                cmd = cmd & " constraint df_phnchk9 DEFAULT ('N') FOR phnchk9,"
                cmd = cmd & " constraint df_phnchk10 DEFAULT ('N') FOR phnchk10"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " phndoc DEFAULT ('N'),"
                cmd = cmd & " phndate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " phnuserid DEFAULT (" & str_df_user & "),"
                cmd = cmd & " phnugroup DEFAULT (' '),"
                cmd = cmd & " phnrest DEFAULT (' '),"
                cmd = cmd & " phnsource DEFAULT (' '),"
                cmd = cmd & " phnfnum DEFAULT ('26'),"
                cmd = cmd & " phncrdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " phnyesno DEFAULT ('N'),"
                cmd = cmd & " phnpend DEFAULT ('N'),"
                cmd = cmd & " phnpubfl DEFAULT ('N'),"
                cmd = cmd & " phnaddrkey DEFAULT (0),"
                cmd = cmd & " phnlnkphn DEFAULT (0),"
                cmd = cmd & " phndncflg DEFAULT ('N'),"
                cmd = cmd & " phnchk1 DEFAULT ('N'),"
                cmd = cmd & " phnchk2 DEFAULT ('N'),"
                cmd = cmd & " phnchk3 DEFAULT ('N'),"
                cmd = cmd & " phnchk4 DEFAULT ('N'),"
                cmd = cmd & " phnchk5 DEFAULT ('N'),"
                cmd = cmd & " phnchk6 DEFAULT ('N'),"
                cmd = cmd & " phnchk7 DEFAULT ('N'),"
                cmd = cmd & " phnchk8 DEFAULT ('N'),"
                cmd = cmd & " phnchk9 DEFAULT ('N'),"
                cmd = cmd & " phnchk10 DEFAULT ('N'))"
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

    Public Function giftinkind_constraints(ByRef ctype_Renamed As Short) As Short

        cmd = "Alter table giftinkind "

        If ctype_Renamed = 3 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint fk_gikid foreign key (gikid) References corebio(coreid),"
            cmd = cmd & " constraint fk_giktype foreign key (giktype) References giftinkind_type(table_code),"
            cmd = cmd & " constraint fk_giksource foreign key (giksource) References source_types(table_code),"
            cmd = cmd & " constraint fk_giklook1 foreign key (giklook1) References giftinkind_lookup1(table_code),"
            cmd = cmd & " constraint fk_giklook2 foreign key (giklook2) References giftinkind_lookup2(table_code),"
            cmd = cmd & " constraint fk_giklook3 foreign key (giklook3) References giftinkind_lookup3(table_code)"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 1 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint ck_gikyesno CHECK (gikyesno in ('Y','N')),"
            cmd = cmd & " constraint ck_gikjrnlfl CHECK (gikjrnlfl in ('Y','N')),"
            cmd = cmd & " constraint ck_gikchk1 CHECK (gikchk1 in ('Y','N')),"
            cmd = cmd & " constraint ck_gikchk2 CHECK (gikchk2 in ('Y','N')),"
            cmd = cmd & " constraint ck_gikchk3 CHECK (gikchk3 in ('Y','N')),"
            cmd = cmd & " constraint ck_gikchk4 CHECK (gikchk4 in ('Y','N')),"
            cmd = cmd & " constraint ck_gikchk5 CHECK (gikchk5 in ('Y','N')),"
            cmd = cmd & " constraint ck_gikchk6 CHECK (gikchk6 in ('Y','N')),"
            cmd = cmd & " constraint ck_gikchk7 CHECK (gikchk7 in ('Y','N')),"
            cmd = cmd & " constraint ck_gikchk8 CHECK (gikchk8 in ('Y','N')),"
            cmd = cmd & " constraint ck_gikchk9 CHECK (gikchk9 in ('Y','N')),"
            cmd = cmd & " constraint ck_gikchk10 CHECK (gikchk10 in ('Y','N')),"
            cmd = cmd & " constraint ck_gikfnum CHECK (gikfnum = '32')"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint pk_giftinkind primary key " & str_nonclustered & " (gikkey) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " constraint df_gikdoc DEFAULT ('N') FOR gikdoc,"
                cmd = cmd & " constraint df_gikdate DEFAULT (" & str_df_date & ") FOR gikdate,"
                cmd = cmd & " constraint df_gikuserid DEFAULT (" & str_df_user & ") FOR gikuserid,"
                cmd = cmd & " constraint df_gikusergrp DEFAULT (' ') FOR gikusergrp,"
                cmd = cmd & " constraint df_giktype DEFAULT (' ') FOR giktype,"
                cmd = cmd & " constraint df_gikapval DEFAULT (0) FOR gikapval,"
                cmd = cmd & " constraint df_giklinkfil DEFAULT (' ') FOR giklinkfil,"
                cmd = cmd & " constraint df_giklinkkey DEFAULT (0) FOR giklinkkey,"
                cmd = cmd & " constraint df_giksource DEFAULT (' ') FOR giksource,"
                cmd = cmd & " constraint df_gikfnum DEFAULT ('32') FOR gikfnum,"
                cmd = cmd & " constraint df_gikcrdate DEFAULT (" & str_df_date & ") FOR gikcrdate,"
                cmd = cmd & " constraint df_gikyesno DEFAULT ('N') FOR gikyesno,"
                cmd = cmd & " constraint df_gikjrnlfl DEFAULT ('N') FOR gikjrnlfl,"
                cmd = cmd & " constraint df_gikchk1 DEFAULT ('N') FOR gikchk1,"
                cmd = cmd & " constraint df_gikchk2 DEFAULT ('N') FOR gikchk2,"
                cmd = cmd & " constraint df_gikchk3 DEFAULT ('N') FOR gikchk3,"
                cmd = cmd & " constraint df_gikchk4 DEFAULT ('N') FOR gikchk4,"
                cmd = cmd & " constraint df_gikchk5 DEFAULT ('N') FOR gikchk5,"
                cmd = cmd & " constraint df_gikchk6 DEFAULT ('N') FOR gikchk6,"
                cmd = cmd & " constraint df_gikchk7 DEFAULT ('N') FOR gikchk7,"
                cmd = cmd & " constraint df_gikchk8 DEFAULT ('N') FOR gikchk8,"
                cmd = cmd & " constraint df_gikchk9 DEFAULT ('N') FOR gikchk9,"
                cmd = cmd & " constraint df_gikchk10 DEFAULT ('N') FOR gikchk10"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " gikdoc DEFAULT ('N'),"
                cmd = cmd & " gikdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " gikuserid DEFAULT (" & str_df_user & "),"
                cmd = cmd & " gikusergrp DEFAULT (' '),"
                cmd = cmd & " giktype DEFAULT (' '),"
                cmd = cmd & " gikapval DEFAULT (0),"
                cmd = cmd & " giklinkfil DEFAULT (' '),"
                cmd = cmd & " giklinkkey DEFAULT (0),"
                cmd = cmd & " giksource DEFAULT (' '),"
                cmd = cmd & " gikfnum DEFAULT ('32'),"
                cmd = cmd & " gikcrdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " gikyesno DEFAULT ('N'),"
                cmd = cmd & " gikjrnlfl DEFAULT ('N'),"
                cmd = cmd & " gikchk1 DEFAULT ('N'),"
                cmd = cmd & " gikchk2 DEFAULT ('N'),"
                cmd = cmd & " gikchk3 DEFAULT ('N'),"
                cmd = cmd & " gikchk4 DEFAULT ('N'),"
                cmd = cmd & " gikchk5 DEFAULT ('N'),"
                cmd = cmd & " gikchk6 DEFAULT ('N'),"
                cmd = cmd & " gikchk7 DEFAULT ('N'),"
                cmd = cmd & " gikchk8 DEFAULT ('N'),"
                cmd = cmd & " gikchk9 DEFAULT ('N'),"
                cmd = cmd & " gikchk10 DEFAULT ('N'))"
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

    Public Function solicitor_constraints(ByRef ctype_Renamed As Short) As Short

        cmd = "Alter table solicitor "

        If ctype_Renamed = 3 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint fk_gsolid foreign key (gsolid) References corebio(coreid),"
            cmd = cmd & " constraint fk_gsolntype foreign key (gsolntype) References name_types(table_code),"
            cmd = cmd & " constraint fk_gsolsource foreign key (gsolsource) References source_types(table_code),"
            cmd = cmd & " constraint fk_gsollook1 foreign key (gsollook1) References solicitor_lookup1(table_code),"
            cmd = cmd & " constraint fk_gsollook2 foreign key (gsollook2) References solicitor_lookup2(table_code),"
            cmd = cmd & " constraint fk_gsollook3 foreign key (gsollook3) References solicitor_lookup3(table_code)"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 1 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint ck_gsolyesno CHECK (gsolyesno in ('Y','N')),"
            cmd = cmd & " constraint ck_gsoljrnlfl CHECK (gsoljrnlfl in ('Y','N')),"
            cmd = cmd & " constraint ck_gsolchk1 CHECK (gsolchk1 in ('Y','N')),"
            cmd = cmd & " constraint ck_gsolchk2 CHECK (gsolchk2 in ('Y','N')),"
            cmd = cmd & " constraint ck_gsolchk3 CHECK (gsolchk3 in ('Y','N')),"
            cmd = cmd & " constraint ck_gsolchk4 CHECK (gsolchk4 in ('Y','N')),"
            cmd = cmd & " constraint ck_gsolchk5 CHECK (gsolchk5 in ('Y','N')),"
            cmd = cmd & " constraint ck_gsolchk6 CHECK (gsolchk6 in ('Y','N')),"
            cmd = cmd & " constraint ck_gsolchk7 CHECK (gsolchk7 in ('Y','N')),"
            cmd = cmd & " constraint ck_gsolchk8 CHECK (gsolchk8 in ('Y','N')),"
            cmd = cmd & " constraint ck_gsolchk9 CHECK (gsolchk9 in ('Y','N')),"
            cmd = cmd & " constraint ck_gsolchk10 CHECK (gsolchk10 in ('Y','N')),"
            cmd = cmd & " constraint ck_gsolfnum CHECK (gsolfnum = '33')"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint pk_solicitor primary key " & str_nonclustered & " (gsolkey) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " constraint df_gsoldoc DEFAULT ('N') FOR gsoldoc,"
                cmd = cmd & " constraint df_gsoldate DEFAULT (" & str_df_date & ") FOR gsoldate,"
                cmd = cmd & " constraint df_gsoluserid DEFAULT (" & str_df_user & ") FOR gsoluserid,"
                cmd = cmd & " constraint df_gsolugroup DEFAULT (' ') FOR gsolugroup,"
                cmd = cmd & " constraint df_gsollnkfil DEFAULT (' ') FOR gsollnkfil,"
                cmd = cmd & " constraint df_gsollnkkey DEFAULT (0) FOR gsollnkkey,"
                cmd = cmd & " constraint df_gsolsource DEFAULT (' ') FOR gsolsource,"
                cmd = cmd & " constraint df_gsolcrdate DEFAULT (" & str_df_date & ") FOR gsolcrdate,"
                cmd = cmd & " constraint df_gsolfnum DEFAULT ('33') FOR gsolfnum,"
                cmd = cmd & " constraint df_gsolyesno DEFAULT ('N') FOR gsolyesno,"
                cmd = cmd & " constraint df_gsoljrnlfl DEFAULT ('N') FOR gsoljrnlfl,"
                cmd = cmd & " constraint df_gsolchk1 DEFAULT ('N') FOR gsolchk1,"
                cmd = cmd & " constraint df_gsolchk2 DEFAULT ('N') FOR gsolchk2,"
                cmd = cmd & " constraint df_gsolchk3 DEFAULT ('N') FOR gsolchk3,"
                cmd = cmd & " constraint df_gsolchk4 DEFAULT ('N') FOR gsolchk4,"
                cmd = cmd & " constraint df_gsolchk5 DEFAULT ('N') FOR gsolchk5,"
                cmd = cmd & " constraint df_gsolchk6 DEFAULT ('N') FOR gsolchk6,"
                cmd = cmd & " constraint df_gsolchk7 DEFAULT ('N') FOR gsolchk7,"
                cmd = cmd & " constraint df_gsolchk8 DEFAULT ('N') FOR gsolchk8,"
                cmd = cmd & " constraint df_gsolchk9 DEFAULT ('N') FOR gsolchk9,"
                cmd = cmd & " constraint df_gsolchk10 DEFAULT ('N') FOR gsolchk10"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " gsoldoc DEFAULT ('N'),"
                cmd = cmd & " gsoldate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " gsoluserid DEFAULT (" & str_df_user & "),"
                cmd = cmd & " gsolugroup DEFAULT (' '),"
                cmd = cmd & " gsollnkfil DEFAULT (' '),"
                cmd = cmd & " gsollnkkey DEFAULT (0),"
                cmd = cmd & " gsolsource DEFAULT (' '),"
                cmd = cmd & " gsolcrdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " gsolfnum DEFAULT ('33'),"
                cmd = cmd & " gsolyesno DEFAULT ('N'),"
                cmd = cmd & " gsoljrnlfl DEFAULT ('N'),"
                cmd = cmd & " gsolchk1 DEFAULT ('N'),"
                cmd = cmd & " gsolchk2 DEFAULT ('N'),"
                cmd = cmd & " gsolchk3 DEFAULT ('N'),"
                cmd = cmd & " gsolchk4 DEFAULT ('N'),"
                cmd = cmd & " gsolchk5 DEFAULT ('N'),"
                cmd = cmd & " gsolchk6 DEFAULT ('N'),"
                cmd = cmd & " gsolchk7 DEFAULT ('N'),"
                cmd = cmd & " gsolchk8 DEFAULT ('N'),"
                cmd = cmd & " gsolchk9 DEFAULT ('N'),"
                cmd = cmd & " gsolchk10 DEFAULT ('N'))"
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

    Public Function honoree_constraints(ByRef ctype_Renamed As Short) As Short

        cmd = "Alter table honoree "

        If ctype_Renamed = 3 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint fk_honid foreign key (honid) References corebio(coreid),"
            cmd = cmd & " constraint fk_honntype foreign key (honntype) References name_types(table_code),"
            cmd = cmd & " constraint fk_honsource foreign key (honsource) References source_types(table_code),"
            cmd = cmd & " constraint fk_honlook1 foreign key (honlook1) References honoree_lookup1(table_code),"
            cmd = cmd & " constraint fk_honlook2 foreign key (honlook2) References honoree_lookup2(table_code),"
            cmd = cmd & " constraint fk_honlook3 foreign key (honlook3) References honoree_lookup3(table_code)"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 1 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint ck_honyesno CHECK (honyesno in ('Y','N')),"
            cmd = cmd & " constraint ck_honjrnlfl CHECK (honjrnlfl in ('Y','N')),"
            cmd = cmd & " constraint ck_honchk1 CHECK (honchk1 in ('Y','N')),"
            cmd = cmd & " constraint ck_honchk2 CHECK (honchk2 in ('Y','N')),"
            cmd = cmd & " constraint ck_honchk3 CHECK (honchk3 in ('Y','N')),"
            cmd = cmd & " constraint ck_honchk4 CHECK (honchk4 in ('Y','N')),"
            cmd = cmd & " constraint ck_honchk5 CHECK (honchk5 in ('Y','N')),"
            cmd = cmd & " constraint ck_honchk6 CHECK (honchk6 in ('Y','N')),"
            cmd = cmd & " constraint ck_honchk7 CHECK (honchk7 in ('Y','N')),"
            cmd = cmd & " constraint ck_honchk8 CHECK (honchk8 in ('Y','N')),"
            cmd = cmd & " constraint ck_honchk9 CHECK (honchk9 in ('Y','N')),"
            cmd = cmd & " constraint ck_honchk10 CHECK (honchk10 in ('Y','N')),"
            cmd = cmd & " constraint ck_honfnum CHECK (honfnum = '34')"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint pk_honoree primary key " & str_nonclustered & " (honkey) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " constraint df_hondoc DEFAULT ('N') FOR hondoc,"
                cmd = cmd & " constraint df_hondate DEFAULT (" & str_df_date & ") FOR hondate,"
                cmd = cmd & " constraint df_honuserid DEFAULT (" & str_df_user & ") FOR honuserid,"
                cmd = cmd & " constraint df_honusergrp DEFAULT (' ') FOR honusergrp,"
                cmd = cmd & " constraint df_honlinkfil DEFAULT (' ') FOR honlinkfil,"
                cmd = cmd & " constraint df_honlinkkey DEFAULT (0) FOR honlinkkey,"
                cmd = cmd & " constraint df_honhontype DEFAULT (' ') FOR honhontype,"
                cmd = cmd & " constraint df_honsource DEFAULT (' ') FOR honsource,"
                cmd = cmd & " constraint df_honcrdate DEFAULT (" & str_df_date & ") FOR honcrdate,"
                cmd = cmd & " constraint df_honfnum DEFAULT ('34') FOR honfnum,"
                cmd = cmd & " constraint df_honyesno DEFAULT ('N') FOR honyesno,"
                cmd = cmd & " constraint df_honjrnlfl DEFAULT ('N') FOR honjrnlfl,"
                cmd = cmd & " constraint df_honchk1 DEFAULT ('N') FOR honchk1,"
                cmd = cmd & " constraint df_honchk2 DEFAULT ('N') FOR honchk2,"
                cmd = cmd & " constraint df_honchk3 DEFAULT ('N') FOR honchk3,"
                cmd = cmd & " constraint df_honchk4 DEFAULT ('N') FOR honchk4,"
                cmd = cmd & " constraint df_honchk5 DEFAULT ('N') FOR honchk5,"
                cmd = cmd & " constraint df_honchk6 DEFAULT ('N') FOR honchk6,"
                cmd = cmd & " constraint df_honchk7 DEFAULT ('N') FOR honchk7,"
                cmd = cmd & " constraint df_honchk8 DEFAULT ('N') FOR honchk8,"
                cmd = cmd & " constraint df_honchk9 DEFAULT ('N') FOR honchk9,"
                cmd = cmd & " constraint df_honchk10 DEFAULT ('N') FOR honchk10"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " hondoc DEFAULT ('N'),"
                cmd = cmd & " hondate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " honuserid DEFAULT (" & str_df_user & "),"
                cmd = cmd & " honusergrp DEFAULT (' '),"
                cmd = cmd & " honlinkfil DEFAULT (' '),"
                cmd = cmd & " honlinkkey DEFAULT (0),"
                cmd = cmd & " honhontype DEFAULT (' '),"
                cmd = cmd & " honsource DEFAULT (' '),"
                cmd = cmd & " honcrdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " honfnum DEFAULT ('34'),"
                cmd = cmd & " honyesno DEFAULT ('N'),"
                cmd = cmd & " honjrnlfl DEFAULT ('N'),"
                cmd = cmd & " honchk1 DEFAULT ('N'),"
                cmd = cmd & " honchk2 DEFAULT ('N'),"
                cmd = cmd & " honchk3 DEFAULT ('N'),"
                cmd = cmd & " honchk4 DEFAULT ('N'),"
                cmd = cmd & " honchk5 DEFAULT ('N'),"
                cmd = cmd & " honchk6 DEFAULT ('N'),"
                cmd = cmd & " honchk7 DEFAULT ('N'),"
                cmd = cmd & " honchk8 DEFAULT ('N'),"
                cmd = cmd & " honchk9 DEFAULT ('N'),"
                cmd = cmd & " honchk10 DEFAULT ('N'))"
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

    Public Function creditcard_constraints(ByRef ctype_Renamed As Short) As Short

        cmd = "Alter table creditcard "

        If ctype_Renamed = 3 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint fk_credid foreign key (credid) References corebio(coreid),"
            cmd = cmd & " constraint fk_credcctype foreign key (credcctype) References credit_card_types(table_code),"
            cmd = cmd & " constraint fk_credsource foreign key (credsource) References source_types(table_code),"
            cmd = cmd & " constraint fk_credlook1 foreign key (credlook1) References creditcard_lookup1(table_code),"
            cmd = cmd & " constraint fk_credlook2 foreign key (credlook2) References creditcard_lookup2(table_code),"
            cmd = cmd & " constraint fk_credlook3 foreign key (credlook3) References creditcard_lookup3(table_code),"
            cmd = cmd & " constraint fk_credtender foreign key (credtender) References tender(table_code),"
            cmd = cmd & " constraint fk_credbnktyp foreign key (credbnktyp) References bank_account_type(table_code),"
            cmd = cmd & " constraint fk_credstate foreign key (credstate) References places(table_code),"
            cmd = cmd & " constraint fk_credcntry foreign key (credcntry) References countries(table_code)"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 1 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint ck_credyesno CHECK (credyesno in ('Y','N')),"
            cmd = cmd & " constraint ck_credjrnlfl CHECK (credjrnlfl in ('Y','N')),"
            cmd = cmd & " constraint ck_credsave CHECK (credsave in ('Y','N')),"
            cmd = cmd & " constraint ck_credchk1 CHECK (credchk1 in ('Y','N')),"
            cmd = cmd & " constraint ck_credchk2 CHECK (credchk2 in ('Y','N')),"
            cmd = cmd & " constraint ck_credchk3 CHECK (credchk3 in ('Y','N')),"
            cmd = cmd & " constraint ck_credchk4 CHECK (credchk4 in ('Y','N')),"
            cmd = cmd & " constraint ck_credchk5 CHECK (credchk5 in ('Y','N')),"
            cmd = cmd & " constraint ck_credchk6 CHECK (credchk6 in ('Y','N')),"
            cmd = cmd & " constraint ck_credchk7 CHECK (credchk7 in ('Y','N')),"
            cmd = cmd & " constraint ck_credchk8 CHECK (credchk8 in ('Y','N')),"
            cmd = cmd & " constraint ck_credchk9 CHECK (credchk9 in ('Y','N')),"
            cmd = cmd & " constraint ck_credchk10 CHECK (credchk10 in ('Y','N')),"
            cmd = cmd & " constraint ck_credfnum CHECK (credfnum = '37')"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint pk_creditcard primary key " & str_nonclustered & " (credkey) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " constraint df_creddoc DEFAULT ('N') FOR creddoc,"
                cmd = cmd & " constraint df_creddate DEFAULT (" & str_df_date & ") FOR creddate,"
                cmd = cmd & " constraint df_creduserid DEFAULT (" & str_df_user & ") FOR creduserid,"
                cmd = cmd & " constraint df_credugrp DEFAULT (' ') FOR credugrp,"
                cmd = cmd & " constraint df_credcctype DEFAULT (' ') FOR credcctype,"
                cmd = cmd & " constraint df_credflag DEFAULT (' ') FOR credflag,"
                cmd = cmd & " constraint df_credlnkfil DEFAULT (' ') FOR credlnkfil,"
                cmd = cmd & " constraint df_credlnkkey DEFAULT (0) FOR credlnkkey,"
                cmd = cmd & " constraint df_credsource DEFAULT (' ') FOR credsource,"
                cmd = cmd & " constraint df_credcrdate DEFAULT (" & str_df_date & ") FOR credcrdate,"
                cmd = cmd & " constraint df_credfnum DEFAULT ('37') FOR credfnum,"
                cmd = cmd & " constraint df_credyesno DEFAULT ('N') FOR credyesno,"
                cmd = cmd & " constraint df_credjrnlfl DEFAULT ('N') FOR credjrnlfl,"
                cmd = cmd & " constraint df_credtender DEFAULT (' ') FOR credtender,"
                cmd = cmd & " constraint df_credsave DEFAULT ('N') FOR credsave,"
                cmd = cmd & " constraint df_credacctty DEFAULT (' ') FOR credacctty,"
                cmd = cmd & " constraint df_credcustty DEFAULT (' ') FOR credcustty,"
                cmd = cmd & " constraint df_credchk1 DEFAULT ('N') FOR credchk1,"
                cmd = cmd & " constraint df_credchk2 DEFAULT ('N') FOR credchk2,"
                cmd = cmd & " constraint df_credchk3 DEFAULT ('N') FOR credchk3,"
                cmd = cmd & " constraint df_credchk4 DEFAULT ('N') FOR credchk4,"
                cmd = cmd & " constraint df_credchk5 DEFAULT ('N') FOR credchk5,"
                cmd = cmd & " constraint df_credchk6 DEFAULT ('N') FOR credchk6,"
                cmd = cmd & " constraint df_credchk7 DEFAULT ('N') FOR credchk7,"
                cmd = cmd & " constraint df_credchk8 DEFAULT ('N') FOR credchk8,"
                cmd = cmd & " constraint df_credchk9 DEFAULT ('N') FOR credchk9,"
                cmd = cmd & " constraint df_credchk10 DEFAULT ('N') FOR credchk10"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " creddoc DEFAULT ('N'),"
                cmd = cmd & " creddate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " creduserid DEFAULT (" & str_df_user & "),"
                cmd = cmd & " credugrp DEFAULT (' '),"
                cmd = cmd & " credcctype DEFAULT (' '),"
                cmd = cmd & " credflag DEFAULT (' '),"
                cmd = cmd & " credlnkfil DEFAULT (' '),"
                cmd = cmd & " credlnkkey DEFAULT (0),"
                cmd = cmd & " credsource DEFAULT (' '),"
                cmd = cmd & " credcrdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " credfnum DEFAULT ('37'),"
                cmd = cmd & " credyesno DEFAULT ('N'),"
                cmd = cmd & " credjrnlfl DEFAULT ('N'),"
                cmd = cmd & " credtender DEFAULT (' '),"
                cmd = cmd & " credsave DEFAULT ('N'),"
                cmd = cmd & " credacctty DEFAULT (' '),"
                cmd = cmd & " credcustty DEFAULT (' '),"
                cmd = cmd & " credchk1 DEFAULT ('N'),"
                cmd = cmd & " credchk2 DEFAULT ('N'),"
                cmd = cmd & " credchk3 DEFAULT ('N'),"
                cmd = cmd & " credchk4 DEFAULT ('N'),"
                cmd = cmd & " credchk5 DEFAULT ('N'),"
                cmd = cmd & " credchk6 DEFAULT ('N'),"
                cmd = cmd & " credchk7 DEFAULT ('N'),"
                cmd = cmd & " credchk8 DEFAULT ('N'),"
                cmd = cmd & " credchk9 DEFAULT ('N'),"
                cmd = cmd & " credchk10 DEFAULT ('N'))"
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

    Public Function payments_constraints(ByRef ctype_Renamed As Short) As Short

        cmd = "Alter table payments "

        If ctype_Renamed = 3 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint fk_payid foreign key (payid) References corebio(coreid),"
            cmd = cmd & " constraint fk_paysource foreign key (paysource) References source_types(table_code),"
            cmd = cmd & " constraint fk_paylook1 foreign key (paylook1) References payments_lookup1(table_code),"
            cmd = cmd & " constraint fk_paylook2 foreign key (paylook2) References payments_lookup2(table_code),"
            cmd = cmd & " constraint fk_paylook3 foreign key (paylook3) References payments_lookup3(table_code)"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 1 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint ck_payyesno CHECK (payyesno in ('Y','N')),"
            cmd = cmd & " constraint ck_payjrnlfl CHECK (payjrnlfl in ('Y','N')),"
            cmd = cmd & " constraint ck_paychk1 CHECK (paychk1 in ('Y','N')),"
            cmd = cmd & " constraint ck_paychk2 CHECK (paychk2 in ('Y','N')),"
            cmd = cmd & " constraint ck_paychk3 CHECK (paychk3 in ('Y','N')),"
            cmd = cmd & " constraint ck_paychk4 CHECK (paychk4 in ('Y','N')),"
            cmd = cmd & " constraint ck_paychk5 CHECK (paychk5 in ('Y','N')),"
            cmd = cmd & " constraint ck_paychk6 CHECK (paychk6 in ('Y','N')),"
            cmd = cmd & " constraint ck_paychk7 CHECK (paychk7 in ('Y','N')),"
            cmd = cmd & " constraint ck_paychk8 CHECK (paychk8 in ('Y','N')),"
            cmd = cmd & " constraint ck_paychk9 CHECK (paychk9 in ('Y','N')),"
            cmd = cmd & " constraint ck_paychk10 CHECK (paychk10 in ('Y','N')),"
            cmd = cmd & " constraint ck_payfnum CHECK (payfnum = '38')"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint pk_payments primary key " & str_nonclustered & " (paykey) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " constraint df_paydoc DEFAULT ('N') FOR paydoc,"
                cmd = cmd & " constraint df_paydate DEFAULT (" & str_df_date & ") FOR paydate,"
                cmd = cmd & " constraint df_payuserid DEFAULT (" & str_df_user & ") FOR payuserid,"
                cmd = cmd & " constraint df_payusergrp DEFAULT (' ') FOR payusergrp,"
                cmd = cmd & " constraint df_paydueamt DEFAULT (0) FOR paydueamt,"
                cmd = cmd & " constraint df_paybalamt DEFAULT (0) FOR paybalamt,"
                cmd = cmd & " constraint df_paybilling DEFAULT (' ') FOR paybilling,"
                cmd = cmd & " constraint df_paylinkfil DEFAULT (' ') FOR paylinkfil,"
                cmd = cmd & " constraint df_paylinkkey DEFAULT (0) FOR paylinkkey,"
                cmd = cmd & " constraint df_paysource DEFAULT (' ') FOR paysource,"
                cmd = cmd & " constraint df_paycrdate DEFAULT (" & str_df_date & ") FOR paycrdate,"
                cmd = cmd & " constraint df_payfnum DEFAULT ('38') FOR payfnum,"
                cmd = cmd & " constraint df_payyesno DEFAULT ('N') FOR payyesno,"
                cmd = cmd & " constraint df_payjrnlfl DEFAULT ('N') FOR payjrnlfl,"
                cmd = cmd & " constraint df_paychk1 DEFAULT ('N') FOR paychk1,"
                cmd = cmd & " constraint df_paychk2 DEFAULT ('N') FOR paychk2,"
                cmd = cmd & " constraint df_paychk3 DEFAULT ('N') FOR paychk3,"
                cmd = cmd & " constraint df_paychk4 DEFAULT ('N') FOR paychk4,"
                cmd = cmd & " constraint df_paychk5 DEFAULT ('N') FOR paychk5,"
                cmd = cmd & " constraint df_paychk6 DEFAULT ('N') FOR paychk6,"
                cmd = cmd & " constraint df_paychk7 DEFAULT ('N') FOR paychk7,"
                cmd = cmd & " constraint df_paychk8 DEFAULT ('N') FOR paychk8,"
                cmd = cmd & " constraint df_paychk9 DEFAULT ('N') FOR paychk9,"
                cmd = cmd & " constraint df_paychk10 DEFAULT ('N') FOR paychk10"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " paydoc DEFAULT ('N'),"
                cmd = cmd & " paydate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " payuserid DEFAULT (" & str_df_user & "),"
                cmd = cmd & " payusergrp DEFAULT (' '),"
                cmd = cmd & " paydueamt DEFAULT (0),"
                cmd = cmd & " paybalamt DEFAULT (0),"
                cmd = cmd & " paybilling DEFAULT (' '),"
                cmd = cmd & " paylinkfil DEFAULT (' '),"
                cmd = cmd & " paylinkkey DEFAULT (0),"
                cmd = cmd & " paysource DEFAULT (' '),"
                cmd = cmd & " paycrdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " payfnum DEFAULT ('38'),"
                cmd = cmd & " payyesno DEFAULT ('N'),"
                cmd = cmd & " payjrnlfl DEFAULT ('N'),"
                cmd = cmd & " paychk1 DEFAULT ('N'),"
                cmd = cmd & " paychk2 DEFAULT ('N'),"
                cmd = cmd & " paychk3 DEFAULT ('N'),"
                cmd = cmd & " paychk4 DEFAULT ('N'),"
                cmd = cmd & " paychk5 DEFAULT ('N'),"
                cmd = cmd & " paychk6 DEFAULT ('N'),"
                cmd = cmd & " paychk7 DEFAULT ('N'),"
                cmd = cmd & " paychk8 DEFAULT ('N'),"
                cmd = cmd & " paychk9 DEFAULT ('N'),"
                cmd = cmd & " paychk10 DEFAULT ('N'))"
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

    Public Function sustainerpayments_constraints(ByRef ctype_Renamed As Short) As Short

        cmd = "Alter table sustainerpayments "

        If ctype_Renamed = 3 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint fk_susid foreign key (susid) References corebio(coreid),"
            cmd = cmd & " constraint fk_sussource foreign key (sussource) References source_types(table_code),"
            cmd = cmd & " constraint fk_suslook1 foreign key (suslook1) References sustainerpayments_lookup1(table_code),"
            cmd = cmd & " constraint fk_suslook2 foreign key (suslook2) References sustainerpayments_lookup2(table_code),"
            cmd = cmd & " constraint fk_suslook3 foreign key (suslook3) References sustainerpayments_lookup3(table_code)"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 1 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint ck_susactive CHECK (susactive in ('Y','N')),"
            cmd = cmd & " constraint ck_susyesno CHECK (susyesno in ('Y','N')),"
            cmd = cmd & " constraint ck_susjrnlfl CHECK (susjrnlfl in ('Y','N')),"
            cmd = cmd & " constraint ck_suschk1 CHECK (suschk1 in ('Y','N')),"
            cmd = cmd & " constraint ck_suschk2 CHECK (suschk2 in ('Y','N')),"
            cmd = cmd & " constraint ck_suschk3 CHECK (suschk3 in ('Y','N')),"
            cmd = cmd & " constraint ck_suschk4 CHECK (suschk4 in ('Y','N')),"
            cmd = cmd & " constraint ck_suschk5 CHECK (suschk5 in ('Y','N')),"
            cmd = cmd & " constraint ck_suschk6 CHECK (suschk6 in ('Y','N')),"
            cmd = cmd & " constraint ck_suschk7 CHECK (suschk7 in ('Y','N')),"
            cmd = cmd & " constraint ck_suschk8 CHECK (suschk8 in ('Y','N')),"
            cmd = cmd & " constraint ck_suschk9 CHECK (suschk9 in ('Y','N')),"
            cmd = cmd & " constraint ck_suschk10 CHECK (suschk10 in ('Y','N')),"
            cmd = cmd & " constraint ck_susfnum CHECK (susfnum = '71')"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint pk_sustainerpayments primary key " & str_nonclustered & " (suskey) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " constraint df_susdoc DEFAULT ('N') FOR susdoc,"
                cmd = cmd & " constraint df_susdate DEFAULT (" & str_df_date & ") FOR susdate,"
                cmd = cmd & " constraint df_sususerid DEFAULT (" & str_df_user & ") FOR sususerid,"
                cmd = cmd & " constraint df_sususergrp DEFAULT (' ') FOR sususergrp,"
                cmd = cmd & " constraint df_susdueamt DEFAULT (0) FOR susdueamt,"
                cmd = cmd & " constraint df_susactive DEFAULT ('N') FOR susactive,"
                cmd = cmd & " constraint df_susbilling DEFAULT (' ') FOR susbilling,"
                cmd = cmd & " constraint df_suslinkfil DEFAULT (' ') FOR suslinkfil,"
                cmd = cmd & " constraint df_suslinkkey DEFAULT (0) FOR suslinkkey,"
                cmd = cmd & " constraint df_sussource DEFAULT (' ') FOR sussource,"
                cmd = cmd & " constraint df_suscrdate DEFAULT (" & str_df_date & ") FOR suscrdate,"
                cmd = cmd & " constraint df_susfnum DEFAULT ('71') FOR susfnum,"
                cmd = cmd & " constraint df_susyesno DEFAULT ('N') FOR susyesno,"
                cmd = cmd & " constraint df_susjrnlfl DEFAULT ('N') FOR susjrnlfl,"
                cmd = cmd & " constraint df_suschk1 DEFAULT ('N') FOR suschk1,"
                cmd = cmd & " constraint df_suschk2 DEFAULT ('N') FOR suschk2,"
                cmd = cmd & " constraint df_suschk3 DEFAULT ('N') FOR suschk3,"
                cmd = cmd & " constraint df_suschk4 DEFAULT ('N') FOR suschk4,"
                cmd = cmd & " constraint df_suschk5 DEFAULT ('N') FOR suschk5,"
                cmd = cmd & " constraint df_suschk6 DEFAULT ('N') FOR suschk6,"
                cmd = cmd & " constraint df_suschk7 DEFAULT ('N') FOR suschk7,"
                cmd = cmd & " constraint df_suschk8 DEFAULT ('N') FOR suschk8,"
                cmd = cmd & " constraint df_suschk9 DEFAULT ('N') FOR suschk9,"
                cmd = cmd & " constraint df_suschk10 DEFAULT ('N') FOR suschk10"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " susdoc DEFAULT ('N'),"
                cmd = cmd & " susdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " sususerid DEFAULT (" & str_df_user & "),"
                cmd = cmd & " sususergrp DEFAULT (' '),"
                cmd = cmd & " susdueamt DEFAULT (0),"
                cmd = cmd & " susactive DEFAULT ('N'),"
                cmd = cmd & " susbilling DEFAULT (' '),"
                cmd = cmd & " suslinkfil DEFAULT (' '),"
                cmd = cmd & " suslinkkey DEFAULT (0),"
                cmd = cmd & " sussource DEFAULT (' '),"
                cmd = cmd & " suscrdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " susfnum DEFAULT ('71'),"
                cmd = cmd & " susyesno DEFAULT ('N'),"
                cmd = cmd & " susjrnlfl DEFAULT ('N'),"
                cmd = cmd & " suschk1 DEFAULT ('N'),"
                cmd = cmd & " suschk2 DEFAULT ('N'),"
                cmd = cmd & " suschk3 DEFAULT ('N'),"
                cmd = cmd & " suschk4 DEFAULT ('N'),"
                cmd = cmd & " suschk5 DEFAULT ('N'),"
                cmd = cmd & " suschk6 DEFAULT ('N'),"
                cmd = cmd & " suschk7 DEFAULT ('N'),"
                cmd = cmd & " suschk8 DEFAULT ('N'),"
                cmd = cmd & " suschk9 DEFAULT ('N'),"
                cmd = cmd & " suschk10 DEFAULT ('N'))"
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

    Public Function bookmarks_constraints(ByRef ctype_Renamed As Short) As Short

        cmd = "Alter table bookmarks "

        If ctype_Renamed = 3 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint fk_bkmid foreign key (bkmid) References corebio(coreid)"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 1 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint ck_bkmfnum CHECK (bkmfnum = '80')"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint pk_bookmarks primary key " & str_nonclustered & " (bkmkey) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " constraint df_bkmdate DEFAULT (" & str_df_date & ") FOR bkmdate,"
                cmd = cmd & " constraint df_bkmuserid DEFAULT (" & str_df_user & ") FOR bkmuserid,"
                cmd = cmd & " constraint df_bkmugroup DEFAULT (' ') FOR bkmugroup,"
                cmd = cmd & " constraint df_bkmfnum DEFAULT ('80') FOR bkmfnum,"
                cmd = cmd & " constraint df_bkmcrdate DEFAULT (" & str_df_date & ") FOR bkmcrdate"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " bkmdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " bkmuserid DEFAULT (" & str_df_user & "),"
                cmd = cmd & " bkmugroup DEFAULT (' '),"
                cmd = cmd & " bkmfnum DEFAULT ('80'),"
                cmd = cmd & " bkmcrdate DEFAULT (" & str_df_date & "))"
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

    Public Function internetaddress_constraints(ByRef ctype_Renamed As Short) As Short

        cmd = "Alter table internetaddress "

        If ctype_Renamed = 3 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint fk_intid foreign key (intid) References corebio(coreid),"
            cmd = cmd & " constraint fk_inttype foreign key (inttype) References internetaddress_type(table_code),"
            cmd = cmd & " constraint fk_intsource foreign key (intsource) References source_types(table_code),"
            cmd = cmd & " constraint fk_intlook1 foreign key (intlook1) References internetaddress_lookup1(table_code),"
            cmd = cmd & " constraint fk_intlook2 foreign key (intlook2) References internetaddress_lookup2(table_code),"
            cmd = cmd & " constraint fk_intlook3 foreign key (intlook3) References internetaddress_lookup3(table_code),"
            cmd = cmd & " constraint fk_intrest foreign key (intrest) References phone_restrictions(table_code),"
            cmd = cmd & " constraint fk_intadesrc foreign key (intadesrc) References ade_source(table_val)"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 1 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint ck_intyesno CHECK (intyesno in ('Y','N')),"
            cmd = cmd & " constraint ck_intpend CHECK (intpend in ('Y','N')),"
            cmd = cmd & " constraint ck_intpubfl CHECK (intpubfl in ('Y','N')),"
            cmd = cmd & " constraint ck_intpref CHECK (intpref in ('Y','N')),"
            cmd = cmd & " constraint ck_intchk1 CHECK (intchk1 in ('Y','N')),"
            cmd = cmd & " constraint ck_intchk2 CHECK (intchk2 in ('Y','N')),"
            cmd = cmd & " constraint ck_intchk3 CHECK (intchk3 in ('Y','N')),"
            cmd = cmd & " constraint ck_intchk4 CHECK (intchk4 in ('Y','N')),"
            cmd = cmd & " constraint ck_intchk5 CHECK (intchk5 in ('Y','N')),"
            cmd = cmd & " constraint ck_intchk6 CHECK (intchk6 in ('Y','N')),"
            cmd = cmd & " constraint ck_intchk7 CHECK (intchk7 in ('Y','N')),"
            cmd = cmd & " constraint ck_intchk8 CHECK (intchk8 in ('Y','N')),"
            cmd = cmd & " constraint ck_intchk9 CHECK (intchk9 in ('Y','N')),"
            cmd = cmd & " constraint ck_intchk10 CHECK (intchk10 in ('Y','N')),"
            cmd = cmd & " constraint ck_intfnum CHECK (intfnum = '81')"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint pk_internetaddress primary key " & str_nonclustered & " (intkey) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " constraint df_intdoc DEFAULT ('N') FOR intdoc,"
                cmd = cmd & " constraint df_intdate DEFAULT (" & str_df_date & ") FOR intdate,"
                cmd = cmd & " constraint df_intuserid DEFAULT (" & str_df_user & ") FOR intuserid,"
                cmd = cmd & " constraint df_intugroup DEFAULT (' ') FOR intugroup,"
                cmd = cmd & " constraint df_inttype DEFAULT (' ') FOR inttype,"
                cmd = cmd & " constraint df_intsource DEFAULT (' ') FOR intsource,"
                cmd = cmd & " constraint df_intfnum DEFAULT ('81') FOR intfnum,"
                cmd = cmd & " constraint df_intcrdate DEFAULT (" & str_df_date & ") FOR intcrdate,"
                cmd = cmd & " constraint df_intyesno DEFAULT ('N') FOR intyesno,"
                cmd = cmd & " constraint df_intpend DEFAULT ('N') FOR intpend,"
                cmd = cmd & " constraint df_intpubfl DEFAULT ('N') FOR intpubfl,"
                cmd = cmd & " constraint df_intrest DEFAULT (' ') FOR intrest,"
                cmd = cmd & " constraint df_intpref DEFAULT ('N') FOR intpref,"
                cmd = cmd & " constraint df_intchk1 DEFAULT ('N') FOR intchk1,"
                cmd = cmd & " constraint df_intchk2 DEFAULT ('N') FOR intchk2,"
                cmd = cmd & " constraint df_intchk3 DEFAULT ('N') FOR intchk3,"
                cmd = cmd & " constraint df_intchk4 DEFAULT ('N') FOR intchk4,"
                cmd = cmd & " constraint df_intchk5 DEFAULT ('N') FOR intchk5,"
                cmd = cmd & " constraint df_intchk6 DEFAULT ('N') FOR intchk6,"
                cmd = cmd & " constraint df_intchk7 DEFAULT ('N') FOR intchk7,"
                cmd = cmd & " constraint df_intchk8 DEFAULT ('N') FOR intchk8,"
                cmd = cmd & " constraint df_intchk9 DEFAULT ('N') FOR intchk9,"
                cmd = cmd & " constraint df_intchk10 DEFAULT ('N') FOR intchk10"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " intdoc DEFAULT ('N'),"
                cmd = cmd & " intdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " intuserid DEFAULT (" & str_df_user & "),"
                cmd = cmd & " intugroup DEFAULT (' '),"
                cmd = cmd & " inttype DEFAULT (' '),"
                cmd = cmd & " intsource DEFAULT (' '),"
                cmd = cmd & " intfnum DEFAULT ('81'),"
                cmd = cmd & " intcrdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " intyesno DEFAULT ('N'),"
                cmd = cmd & " intpend DEFAULT ('N'),"
                cmd = cmd & " intpubfl DEFAULT ('N'),"
                cmd = cmd & " intrest DEFAULT (' '),"
                cmd = cmd & " intpref DEFAULT ('N'),"
                cmd = cmd & " intchk1 DEFAULT ('N'),"
                cmd = cmd & " intchk2 DEFAULT ('N'),"
                cmd = cmd & " intchk3 DEFAULT ('N'),"
                cmd = cmd & " intchk4 DEFAULT ('N'),"
                cmd = cmd & " intchk5 DEFAULT ('N'),"
                cmd = cmd & " intchk6 DEFAULT ('N'),"
                cmd = cmd & " intchk7 DEFAULT ('N'),"
                cmd = cmd & " intchk8 DEFAULT ('N'),"
                cmd = cmd & " intchk9 DEFAULT ('N'),"
                cmd = cmd & " intchk10 DEFAULT ('N'))"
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

    Public Function chart_constraints(ByRef ctype_Renamed As Short) As Short

        cmd = "Alter table chart_of_accounts "

        If ctype_Renamed = 3 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint fk_chart_div foreign key (chart_div) References division(table_code),"
            cmd = cmd & " constraint fk_chart_goal foreign key (chart_goal) References campaign_goals(table_code),"
            cmd = cmd & " constraint fk_chart_camp foreign key (chart_camp) References campaigns(table_code),"
            cmd = cmd & " constraint fk_chart_lku1 foreign key (chart_lku1) References chart_lookup1(table_code),"
            cmd = cmd & " constraint fk_chart_lku2 foreign key (chart_lku2) References chart_lookup2(table_code),"
            cmd = cmd & " constraint fk_chart_lku3 foreign key (chart_lku3) References chart_lookup3(table_code),"
            cmd = cmd & " constraint fk_chart_dprt foreign key (chart_dprt) References department(table_code),"
            cmd = cmd & " constraint fk_chart_lku4 foreign key (chart_lku4) References chart_lookup4(table_code),"
            cmd = cmd & " constraint fk_chart_lku5 foreign key (chart_lku5) References chart_lookup5(table_code),"
            cmd = cmd & " constraint fk_chart_lku6 foreign key (chart_lku6) References chart_lookup6(table_code)"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 1 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint ck_chart_actv CHECK (chart_actv in ('Y','N')),"
            cmd = cmd & " constraint ck_chart_mand CHECK (chart_mand in ('Y','N')),"
            cmd = cmd & " constraint ck_chart_qu20 CHECK (chart_qu20 in ('Y','N')),"
            cmd = cmd & " constraint ck_chart_chck CHECK (chart_chck in ('Y','N')),"
            cmd = cmd & " constraint ck_chart_ecom CHECK (chart_ecom in ('Y','N')),"
            cmd = cmd & " constraint ck_chart_chk1 CHECK (chart_chk1 in ('Y','N')),"
            cmd = cmd & " constraint ck_chart_chk2 CHECK (chart_chk2 in ('Y','N')),"
            cmd = cmd & " constraint ck_chart_chk3 CHECK (chart_chk3 in ('Y','N')),"
            cmd = cmd & " constraint ck_chart_chk4 CHECK (chart_chk4 in ('Y','N')),"
            cmd = cmd & " constraint ck_chart_chk5 CHECK (chart_chk5 in ('Y','N')),"
            cmd = cmd & " constraint ck_chart_chk6 CHECK (chart_chk6 in ('Y','N')),"
            cmd = cmd & " constraint ck_chart_chk7 CHECK (chart_chk7 in ('Y','N')),"
            cmd = cmd & " constraint ck_chart_chk8 CHECK (chart_chk8 in ('Y','N')),"
            cmd = cmd & " constraint ck_chart_chk9 CHECK (chart_chk9 in ('Y','N')),"
            cmd = cmd & " constraint ck_chart_ch10 CHECK (chart_ch10 in ('Y','N'))"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint pk_chart_of_accounts primary key " & str_nonclustered & " (chart_code) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " constraint df_chart_type DEFAULT (' ') FOR chart_type,"
                cmd = cmd & " constraint df_chart_div DEFAULT (' ') FOR chart_div,"
                cmd = cmd & " constraint df_chart_amt1 DEFAULT (0) FOR chart_amt1,"
                cmd = cmd & " constraint df_chart_amt2 DEFAULT (0) FOR chart_amt2,"
                cmd = cmd & " constraint df_chart_mgp1 DEFAULT (67108863) FOR chart_mgp1,"
                cmd = cmd & " constraint df_chart_mgp2 DEFAULT (67108863) FOR chart_mgp2,"
                cmd = cmd & " constraint df_chart_agp1 DEFAULT (67108863) FOR chart_agp1,"
                cmd = cmd & " constraint df_chart_agp2 DEFAULT (67108863) FOR chart_agp2,"
                cmd = cmd & " constraint df_chart_date DEFAULT (" & str_df_date & ") FOR chart_date,"
                cmd = cmd & " constraint df_chart_user DEFAULT (" & str_df_user & ") FOR chart_user,"
                cmd = cmd & " constraint df_chart_ugrp DEFAULT (' ') FOR chart_ugrp,"
                cmd = cmd & " constraint df_chart_goal DEFAULT (' ') FOR chart_goal,"
                cmd = cmd & " constraint df_chart_actv DEFAULT ('N') FOR chart_actv,"
                cmd = cmd & " constraint df_chart_camp DEFAULT (' ') FOR chart_camp,"
                cmd = cmd & " constraint df_chart_mand DEFAULT ('N') FOR chart_mand,"
                cmd = cmd & " constraint df_chart_macc DEFAULT (' ') FOR chart_macc,"
                cmd = cmd & " constraint df_chart_grp DEFAULT (' ') FOR chart_grp,"
                cmd = cmd & " constraint df_chart_doc DEFAULT ('N') FOR chart_doc,"
                cmd = cmd & " constraint df_chart_qu20 DEFAULT ('N') FOR chart_qu20,"
                cmd = cmd & " constraint df_chart_chck DEFAULT ('N') FOR chart_chck,"
                cmd = cmd & " constraint df_chart_dprt DEFAULT (' ') FOR chart_dprt,"
                cmd = cmd & " constraint df_chart_ecom DEFAULT ('N') FOR chart_ecom,"
                cmd = cmd & " constraint df_chart_chk1 DEFAULT ('N') FOR chart_chk1,"
                cmd = cmd & " constraint df_chart_chk2 DEFAULT ('N') FOR chart_chk2,"
                cmd = cmd & " constraint df_chart_chk3 DEFAULT ('N') FOR chart_chk3,"
                cmd = cmd & " constraint df_chart_chk4 DEFAULT ('N') FOR chart_chk4,"
                cmd = cmd & " constraint df_chart_chk5 DEFAULT ('N') FOR chart_chk5,"
                cmd = cmd & " constraint df_chart_chk6 DEFAULT ('N') FOR chart_chk6,"
                cmd = cmd & " constraint df_chart_chk7 DEFAULT ('N') FOR chart_chk7,"
                cmd = cmd & " constraint df_chart_chk8 DEFAULT ('N') FOR chart_chk8,"
                cmd = cmd & " constraint df_chart_chk9 DEFAULT ('N') FOR chart_chk9,"
                cmd = cmd & " constraint df_chart_ch10 DEFAULT ('N') FOR chart_ch10"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " chart_type DEFAULT (' '),"
                cmd = cmd & " chart_div DEFAULT (' '),"
                cmd = cmd & " chart_amt1 DEFAULT (0),"
                cmd = cmd & " chart_amt2 DEFAULT (0),"
                cmd = cmd & " chart_mgp1 DEFAULT (67108863),"
                cmd = cmd & " chart_mgp2 DEFAULT (67108863),"
                cmd = cmd & " chart_agp1 DEFAULT (67108863),"
                cmd = cmd & " chart_agp2 DEFAULT (67108863),"
                cmd = cmd & " chart_date DEFAULT (" & str_df_date & "),"
                cmd = cmd & " chart_user DEFAULT (" & str_df_user & "),"
                cmd = cmd & " chart_ugrp DEFAULT (' '),"
                cmd = cmd & " chart_goal DEFAULT (' '),"
                cmd = cmd & " chart_actv DEFAULT ('N'),"
                cmd = cmd & " chart_camp DEFAULT (' '),"
                cmd = cmd & " chart_mand DEFAULT ('N'),"
                cmd = cmd & " chart_macc DEFAULT (' '),"
                cmd = cmd & " chart_grp DEFAULT (' '),"
                cmd = cmd & " chart_doc DEFAULT ('N'),"
                cmd = cmd & " chart_qu20 DEFAULT ('N'),"
                cmd = cmd & " chart_chck DEFAULT ('N'),"
                cmd = cmd & " chart_dprt DEFAULT (' '),"
                cmd = cmd & " chart_ecom DEFAULT ('N'),"
                cmd = cmd & " chart_chk1 DEFAULT ('N'),"
                cmd = cmd & " chart_chk2 DEFAULT ('N'),"
                cmd = cmd & " chart_chk3 DEFAULT ('N'),"
                cmd = cmd & " chart_chk4 DEFAULT ('N'),"
                cmd = cmd & " chart_chk5 DEFAULT ('N'),"
                cmd = cmd & " chart_chk6 DEFAULT ('N'),"
                cmd = cmd & " chart_chk7 DEFAULT ('N'),"
                cmd = cmd & " chart_chk8 DEFAULT ('N'),"
                cmd = cmd & " chart_chk9 DEFAULT ('N'),"
                cmd = cmd & " chart_ch10 DEFAULT ('N'))"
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

    Public Function solicitation_constraints(ByRef ctype_Renamed As Short) As Short

        cmd = "Alter table solicitations "

        If ctype_Renamed = 3 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint fk_sol_camp foreign key (sol_camp) References campaigns(table_code),"
            cmd = cmd & " constraint fk_sol_div foreign key (sol_div) References division(table_code)"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 1 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint ck_sol_active CHECK (sol_active in ('Y','N')),"
            cmd = cmd & " constraint ck_sol_mand CHECK (sol_mand in ('Y','N')),"
            cmd = cmd & " constraint ck_sol_benflg CHECK (sol_benflg in ('Y','N')),"
            cmd = cmd & " constraint ck_sol_benopt CHECK (sol_benopt in ('Y','N')),"
            cmd = cmd & " constraint ck_sol_pubflg CHECK (sol_pubflg in ('Y','N')),"
            cmd = cmd & " constraint ck_sol_pubopt CHECK (sol_pubopt in ('Y','N'))"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint pk_solicitations primary key " & str_nonclustered & " (sol_code) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " constraint df_sol_type DEFAULT (' ') FOR sol_type,"
                cmd = cmd & " constraint df_sol_pieces DEFAULT (0) FOR sol_pieces,"
                cmd = cmd & " constraint df_sol_cost DEFAULT (0) FOR sol_cost,"
                cmd = cmd & " constraint df_sol_print DEFAULT (0) FOR sol_print,"
                cmd = cmd & " constraint df_sol_other DEFAULT (0) FOR sol_other,"
                cmd = cmd & " constraint df_sol_postge DEFAULT (0) FOR sol_postge,"
                cmd = cmd & " constraint df_sol_tlcost DEFAULT (0) FOR sol_tlcost,"
                cmd = cmd & " constraint df_sol_amt1 DEFAULT (0) FOR sol_amt1,"
                cmd = cmd & " constraint df_sol_amt2 DEFAULT (0) FOR sol_amt2,"
                cmd = cmd & " constraint df_sol_mgp1 DEFAULT (67108863) FOR sol_mgp1,"
                cmd = cmd & " constraint df_sol_mgp2 DEFAULT (67108863) FOR sol_mgp2,"
                cmd = cmd & " constraint df_sol_agp1 DEFAULT (67108863) FOR sol_agp1,"
                cmd = cmd & " constraint df_sol_agp2 DEFAULT (67108863) FOR sol_agp2,"
                cmd = cmd & " constraint df_sol_date DEFAULT (" & str_df_date & ") FOR sol_date,"
                cmd = cmd & " constraint df_sol_user DEFAULT (" & str_df_user & ") FOR sol_user,"
                cmd = cmd & " constraint df_sol_ugrp DEFAULT (' ') FOR sol_ugrp,"
                cmd = cmd & " constraint df_sol_active DEFAULT ('N') FOR sol_active,"
                cmd = cmd & " constraint df_sol_camp DEFAULT (' ') FOR sol_camp,"
                cmd = cmd & " constraint df_sol_mand DEFAULT ('N') FOR sol_mand,"
                cmd = cmd & " constraint df_sol_div DEFAULT (' ') FOR sol_div,"
                cmd = cmd & " constraint df_sol_benflg DEFAULT ('N') FOR sol_benflg,"
                cmd = cmd & " constraint df_sol_benopt DEFAULT ('N') FOR sol_benopt,"
                cmd = cmd & " constraint df_sol_pubflg DEFAULT ('N') FOR sol_pubflg,"
                cmd = cmd & " constraint df_sol_pubopt DEFAULT ('N') FOR sol_pubopt"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " sol_type DEFAULT (' '),"
                cmd = cmd & " sol_pieces DEFAULT (0),"
                cmd = cmd & " sol_cost DEFAULT (0),"
                cmd = cmd & " sol_print DEFAULT (0),"
                cmd = cmd & " sol_other DEFAULT (0),"
                cmd = cmd & " sol_postge DEFAULT (0),"
                cmd = cmd & " sol_tlcost DEFAULT (0),"
                cmd = cmd & " sol_amt1 DEFAULT (0),"
                cmd = cmd & " sol_amt2 DEFAULT (0),"
                cmd = cmd & " sol_mgp1 DEFAULT (67108863),"
                cmd = cmd & " sol_mgp2 DEFAULT (67108863),"
                cmd = cmd & " sol_agp1 DEFAULT (67108863),"
                cmd = cmd & " sol_agp2 DEFAULT (67108863),"
                cmd = cmd & " sol_date DEFAULT (" & str_df_date & "),"
                cmd = cmd & " sol_user DEFAULT (" & str_df_user & "),"
                cmd = cmd & " sol_ugrp DEFAULT (' '),"
                cmd = cmd & " sol_active DEFAULT ('N'),"
                cmd = cmd & " sol_camp DEFAULT (' '),"
                cmd = cmd & " sol_mand DEFAULT ('N'),"
                cmd = cmd & " sol_div DEFAULT (' '),"
                cmd = cmd & " sol_benflg DEFAULT ('N'),"
                cmd = cmd & " sol_benopt DEFAULT ('N'),"
                cmd = cmd & " sol_pubflg DEFAULT ('N'),"
                cmd = cmd & " sol_pubopt DEFAULT ('N'))"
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

    Public Function relation_pairs_constraints(ByRef ctype_Renamed As Short) As Short

        cmd = "Alter table relation_pairs "

        If ctype_Renamed = 3 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint fk_relp_isa foreign key (relp_isa) References relationships(table_code),"
            cmd = cmd & " constraint fk_relp_whose foreign key (relp_whose) References relationships(table_code)"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 1 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint ck_relp_actv CHECK (relp_actv in ('Y','N'))"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint pk_relation_pairs primary key " & str_nonclustered & " (relp_key) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " constraint df_relp_isa DEFAULT (' ') FOR relp_isa,"
                cmd = cmd & " constraint df_relp_whose DEFAULT (' ') FOR relp_whose,"
                cmd = cmd & " constraint df_relp_amt1 DEFAULT (0) FOR relp_amt1,"
                cmd = cmd & " constraint df_relp_amt2 DEFAULT (0) FOR relp_amt2,"
                cmd = cmd & " constraint df_relp_mgp1 DEFAULT (67108863) FOR relp_mgp1,"
                cmd = cmd & " constraint df_relp_mgp2 DEFAULT (67108863) FOR relp_mgp2,"
                cmd = cmd & " constraint df_relp_agp1 DEFAULT (67108863) FOR relp_agp1,"
                cmd = cmd & " constraint df_relp_agp2 DEFAULT (67108863) FOR relp_agp2,"
                cmd = cmd & " constraint df_relp_date DEFAULT (" & str_df_date & ") FOR relp_date,"
                cmd = cmd & " constraint df_relp_user DEFAULT (" & str_df_user & ") FOR relp_user,"
                cmd = cmd & " constraint df_relp_ugrp DEFAULT (' ') FOR relp_ugrp,"
                cmd = cmd & " constraint df_relp_actv DEFAULT ('N') FOR relp_actv"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " relp_isa DEFAULT (' '),"
                cmd = cmd & " relp_whose DEFAULT (' '),"
                cmd = cmd & " relp_amt1 DEFAULT (0),"
                cmd = cmd & " relp_amt2 DEFAULT (0),"
                cmd = cmd & " relp_mgp1 DEFAULT (67108863),"
                cmd = cmd & " relp_mgp2 DEFAULT (67108863),"
                cmd = cmd & " relp_agp1 DEFAULT (67108863),"
                cmd = cmd & " relp_agp2 DEFAULT (67108863),"
                cmd = cmd & " relp_date DEFAULT (" & str_df_date & "),"
                cmd = cmd & " relp_user DEFAULT (" & str_df_user & "),"
                cmd = cmd & " relp_ugrp DEFAULT (' '),"
                cmd = cmd & " relp_actv DEFAULT ('N'))"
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

    Public Function matchparent_constraints(ByRef ctype_Renamed As Short) As Short

        cmd = "Alter table matchparent "

        If ctype_Renamed = 3 Then
            Exit Function
        ElseIf ctype_Renamed = 1 Then
            Exit Function
        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint pk_matchparent primary key " & str_nonclustered & " (mpkey) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " constraint df_mpdate DEFAULT (" & str_df_date & ") FOR mpdate,"
                cmd = cmd & " constraint df_mpcrdate DEFAULT (" & str_df_date & ") FOR mpcrdate,"
                cmd = cmd & " constraint df_mpcruser DEFAULT (" & str_df_user & ") FOR mpcruser"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " mpdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " mpcrdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " mpcruser DEFAULT (" & str_df_user & "))"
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

    Public Function matchsubsidiary_constraints(ByRef ctype_Renamed As Short) As Short

        cmd = "Alter table matchsubsidiary "

        If ctype_Renamed = 3 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint fk_msmpkey foreign key (msmpkey) References matchparent(mpkey)"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 1 Then
            Exit Function
        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint pk_matchsubsidiary primary key " & str_nonclustered & " (mskey) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " constraint df_msdate DEFAULT (" & str_df_date & ") FOR msdate,"
                cmd = cmd & " constraint df_mscrdate DEFAULT (" & str_df_date & ") FOR mscrdate,"
                cmd = cmd & " constraint df_mscruser DEFAULT (" & str_df_user & ") FOR mscruser"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " msdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " mscrdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " mscruser DEFAULT (" & str_df_user & "))"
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

    Public Function matchfoundation_constraints(ByRef ctype_Renamed As Short) As Short

        cmd = "Alter table matchfoundation "

        If ctype_Renamed = 3 Then
            Exit Function
        ElseIf ctype_Renamed = 1 Then
            Exit Function
        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint pk_matchfoundation primary key " & str_nonclustered & " (mfkey) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " constraint df_mfdate DEFAULT (" & str_df_date & ") FOR mfdate,"
                cmd = cmd & " constraint df_mfcrdate DEFAULT (" & str_df_date & ") FOR mfcrdate,"
                cmd = cmd & " constraint df_mfcruser DEFAULT (" & str_df_user & ") FOR mfcruser"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " mfdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " mfcrdate DEFAULT (" & str_df_date & "),"
                cmd = cmd & " mfcruser DEFAULT (" & str_df_user & "))"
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
