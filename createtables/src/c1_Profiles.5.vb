Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports System.Text.RegularExpressions
Partial Module c1_Profiles
    Function corebio_constraints(ByRef ctype_Renamed As Short) As Short

        Dim check As Boolean

        check = True

        cmd = "Alter table corebio "
        If ctype_Renamed = 3 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint fk_coresource foreign key (coresource) References source_types(table_code),"
            cmd = cmd & " constraint fk_corecfae   foreign key (corecfae)   References cae_categories(table_code),"
            cmd = cmd & " constraint fk_coremaritl foreign key (coremaritl) References marital_status(table_code),"
            cmd = cmd & " constraint fk_coreparsch foreign key (coreparsch) References school_names(table_code),"
            cmd = cmd & " constraint fk_coreprfsch foreign key (coreprfsch) References school_names(table_code),"
            cmd = cmd & " constraint fk_coreethnic foreign key (coreethnic) References ethnic_groups(table_code),"
            cmd = cmd & " constraint fk_coreindust foreign key (coreindust) References industries(table_code),"
            cmd = cmd & " constraint fk_corefntype foreign key (corefntype) References foundation_types(table_code),"
            cmd = cmd & " constraint fk_corebcntry foreign key (corebcntry) References countries(table_code),"
            cmd = cmd & " constraint fk_coreconst  foreign key (coreconst)  References constituent_types(table_code),"
            cmd = cmd & " constraint fk_corelook1 foreign  key (corelook1)  References corebio_lookup1(table_code),"
            cmd = cmd & " constraint fk_corelook2 foreign  key (corelook2)  References corebio_lookup2(table_code),"
            cmd = cmd & " constraint fk_corelook3 foreign  key (corelook3)  References corebio_lookup3(table_code),"
            cmd = cmd & " constraint fk_corelook4 foreign  key (corelook4)  References corebio_lookup4(table_code),"
            cmd = cmd & " constraint fk_corelook5 foreign  key (corelook5)  References corebio_lookup5(table_code),"
            cmd = cmd & " constraint fk_corelook6 foreign  key (corelook6)  References corebio_lookup6(table_code),"
            cmd = cmd & " constraint fk_coreadesrc foreign  key (coreadesrc)  References ade_source(table_val),"
            cmd = cmd & " constraint fk_corerest   foreign key (corerest)   References chart_of_accounts(chart_code),"
            cmd = cmd & " constraint fk_corestatus   foreign key (corestatus)   References status(table_code),"
            cmd = cmd & " constraint fk_corelang   foreign key (corelang)   References language_preference(table_code),"
            cmd = cmd & " constraint fk_coredefdiv   foreign key (coredefdiv)   References campaign_division(table_code),"
            cmd = cmd & " constraint fk_corecolsta   foreign key (corecolsta)   References collection_status(table_code)"
            cmd = cmd & paren

        ElseIf ctype_Renamed = 1 Then

            cmd = cmd & str_nocheck
            cmd = cmd & " CONSTRAINT ck_coresex    CHECK (coresex in (' ','F','M','C')),"
            cmd = cmd & " CONSTRAINT ck_corechflag CHECK (corechflag in (' ','=','>=')),"
            cmd = cmd & " CONSTRAINT ck_corelattr  CHECK (corelattr in ('Y','N')), "
            cmd = cmd & " CONSTRAINT ck_coreanon   CHECK (coreanon in ('Y','N')), "
            cmd = cmd & " CONSTRAINT ck_corefnum   CHECK (corefnum = '00'), "
            cmd = cmd & " CONSTRAINT ck_coreactive CHECK (coreactive in ('Y','N')), "
            cmd = cmd & " constraint ck_coreyesno CHECK (coreyesno in ('Y','N')),"

            cmd = cmd & " constraint ck_corechk1  CHECK (corechk1 in ('Y','N')),"
            cmd = cmd & " constraint ck_corechk2  CHECK (corechk2 in ('Y','N')),"
            cmd = cmd & " constraint ck_corechk3  CHECK (corechk3 in ('Y','N')),"
            cmd = cmd & " constraint ck_corechk4  CHECK (corechk4 in ('Y','N')),"
            cmd = cmd & " constraint ck_corechk5  CHECK (corechk5 in ('Y','N')),"
            cmd = cmd & " constraint ck_corechk6  CHECK (corechk6 in ('Y','N')),"
            cmd = cmd & " constraint ck_corechk7  CHECK (corechk7 in ('Y','N')),"
            cmd = cmd & " constraint ck_corechk8  CHECK (corechk8 in ('Y','N')),"
            cmd = cmd & " constraint ck_corechk9  CHECK (corechk9 in ('Y','N')),"
            cmd = cmd & " constraint ck_corechk10 CHECK (corechk10 in ('Y','N')),"

            cmd = cmd & " CONSTRAINT ck_corepublsh CHECK (corepublsh in ('Y','N')),"
            cmd = cmd & " CONSTRAINT ck_corequidm CHECK (corequidm in ('Y','N')), "
            cmd = cmd & " CONSTRAINT ck_corepub00 CHECK (corepub00 in ('Y','N')),"
            cmd = cmd & " CONSTRAINT ck_corepub01 CHECK (corepub01 in ('Y','N')),"
            cmd = cmd & " CONSTRAINT ck_corepub02 CHECK (corepub02 in ('0','1','2')),"
            cmd = cmd & " CONSTRAINT ck_corepub03 CHECK (corepub03 in ('Y','N')),"
            cmd = cmd & " CONSTRAINT ck_corepub04 CHECK (corepub04 in ('Y','N')),"
            cmd = cmd & " CONSTRAINT ck_corepub05 CHECK (corepub05 in ('Y','N')),"
            cmd = cmd & " CONSTRAINT ck_corepub06 CHECK (corepub06 in ('Y','N')),"
            cmd = cmd & " CONSTRAINT ck_corepub07 CHECK (corepub07 in ('Y','N')),"
            cmd = cmd & " CONSTRAINT ck_corepub08 CHECK (corepub08 in ('Y','N')),"
            cmd = cmd & " CONSTRAINT ck_corepub09 CHECK (corepub09 in ('Y','N')),"

            cmd = cmd & " CONSTRAINT ck_corepub26 CHECK (corepub26 in ('Y','N')),"
            cmd = cmd & " CONSTRAINT ck_corepub28 CHECK (corepub28 in ('Y','N')),"
            cmd = cmd & " CONSTRAINT ck_corepub81 CHECK (corepub81 in ('Y','N')),"
            cmd = cmd & " CONSTRAINT ck_corepub69 CHECK (corepub69 in ('Y','N')),"
            cmd = cmd & " CONSTRAINT ck_corejoint CHECK (corejoint in ('Y','N')),"
            cmd = cmd & " CONSTRAINT ck_coreretmfl CHECK (coreretmfl in ('Y','N')),"
            cmd = cmd & " CONSTRAINT ck_corespmfl CHECK (corespmfl in ('Y','N')),"
            cmd = cmd & " CONSTRAINT ck_corespcrd CHECK (corespcrd in ('Y','N')),"
            cmd = cmd & " CONSTRAINT ck_corepend CHECK (corepend in ('Y','N')),"
            cmd = cmd & " CONSTRAINT ck_core1passw CHECK (core1passw in ('Y','N')),"
            cmd = cmd & " CONSTRAINT ck_corephoto CHECK (corephoto in ('Y','N')),"
            If Form1.DefInstance.Option1(3).Checked Then
                cmd = cmd & " CONSTRAINT ck_corebrthmn CHECK ((convert(int,corebrthmn) between 0 and 12) or corebrthmn is null),"
                cmd = cmd & " CONSTRAINT ck_corebrthdy CHECK ((convert(int,corebrthdy) between 0 and 31) or corebrthdy is null),"
                cmd = cmd & " CONSTRAINT ck_corebrthyr CHECK (convert(int,corebrthyr) between 1600 and 2200 or corebrthyr is null or corebrthyr = ' '),"
            End If
            cmd = cmd & " CONSTRAINT ck_coreothcrd CHECK (coreothcrd in ('Y','N')),"
            cmd = cmd & " CONSTRAINT ck_coreyercpt CHECK (coreyercpt in ('Y','N')),"
            cmd = cmd & " CONSTRAINT ck_coreisrcpt CHECK (coreisrcpt in ('Y','N','H'))"
            cmd = cmd & paren

        ElseIf ctype_Renamed = 6 Then
            cmd = cmd & str_nocheck
            If Form1.DefInstance.Option1(3).Checked Then

                cmd = cmd & " constraint pk_corebio primary key " & str_nonclustered & " (corekey),"
            Else
                cmd = cmd & " constraint pk_corebio primary key " & str_nonclustered & " (corekey)"
                cmd = cmd & " USING INDEX tablespace " & Regex.Replace(Trim(Form1.DefInstance.Text2.Text), "[^A-Za-z0-9_$#]", "") & ","
            End If
            cmd = cmd & " constraint uq_coreid UNIQUE " & str_nonclustered & " (coreid)"
            cmd = cmd & paren2

        ElseIf ctype_Renamed = 2 Then
            Select Case Form1.DefInstance.Option1(3).Checked
                Case False
                    'Modify Mode
                    cmd = cmd & " MODIFY ("
                    cmd = cmd & "coredoc      default 'N',"
                    cmd = cmd & "coredate    default " & str_df_date & " ,"
                    cmd = cmd & "coreuserid  default " & str_df_user & " ,"
                    cmd = cmd & "coreugroup  Default ' ' ,"
                    cmd = cmd & "coreconst   Default ' ' ,"
                    cmd = cmd & "coresex     Default ' ' ,"
                    cmd = cmd & "coremaritl  Default ' ' ,"
                    cmd = cmd & "corechflag  Default ' ' ,"
                    cmd = cmd & "coreparsch  Default ' ' ,"
                    cmd = cmd & "coreprfsch  Default ' ' ,"
                    cmd = cmd & "coreethnic  Default ' ' ,"
                    cmd = cmd & "coreindust  Default ' ' ,"
                    cmd = cmd & "corefntype  Default ' ' ,"
                    cmd = cmd & "coretotemp  default 0 ,"
                    cmd = cmd & "corekwnemp  default 0 ,"
                    cmd = cmd & "corealmemp  default 0 ,"
                    cmd = cmd & "corerlkey1  default 0 ,"
                    cmd = cmd & "corerlkey2  default 0 ,"
                    cmd = cmd & "corecrdate  default " & str_df_date & " ,"
                    cmd = cmd & "corecfae    Default ' ' ,"
                    cmd = cmd & "coresource  Default ' ' ,"
                    cmd = cmd & "corerest    Default ' ' ,"
                    cmd = cmd & "coremxamt1  default 0 ,"
                    cmd = cmd & "coremnamt1  default 0 ,"
                    cmd = cmd & "coremnamt2  default 0 ,"
                    cmd = cmd & "coremxamt2  default 0 ,"
                    cmd = cmd & "coremnamt3  default 0 ,"
                    cmd = cmd & "coremxamt3  default 0 ,"
                    cmd = cmd & "corelattr   Default 'N' ,"
                    cmd = cmd & "corebcntry  Default ' ' ,"
                    cmd = cmd & "coretbltyp  Default ' ' ,"
                    cmd = cmd & "coreanon    Default 'N' ,"
                    cmd = cmd & "corefnum    Default '00' ,"
                    cmd = cmd & "coreactive  Default 'N' ,"
                    cmd = cmd & "coreyesno   DEFAULT 'N' ,"
                    cmd = cmd & "corepublsh   DEFAULT 'N' ,"
                    cmd = cmd & "corequidm   Default 'N' ,"
                    cmd = cmd & "corepub00 DEFAULT ('N'),"
                    cmd = cmd & "corepub01 DEFAULT ('N'),"
                    cmd = cmd & "corepub02 DEFAULT ('0'),"
                    cmd = cmd & "corepub03 DEFAULT ('N'),"
                    cmd = cmd & "corepub04 DEFAULT ('N'),"
                    cmd = cmd & "corepub05 DEFAULT ('N'),"
                    cmd = cmd & "corepub06 DEFAULT ('N'),"
                    cmd = cmd & "corepub07 DEFAULT ('N'),"
                    cmd = cmd & "corepub08 DEFAULT ('N'),"
                    cmd = cmd & "corepub09 DEFAULT ('N'),"
                    cmd = cmd & "corepub69 DEFAULT ('N'),"
                    cmd = cmd & "corepub26 DEFAULT ('N'),"
                    cmd = cmd & "corepub28 DEFAULT ('N'),"
                    cmd = cmd & "corepub81 DEFAULT ('N'),"
                    cmd = cmd & "corepend  DEFAULT ('N'),"
                    cmd = cmd & "core1passw DEFAULT ('Y'),"
                    cmd = cmd & "coreattmpt DEFAULT (0),"
                    cmd = cmd & "corejoint  DEFAULT ('N'),"

                    cmd = cmd & " corechk1   DEFAULT ('N'),"
                    cmd = cmd & " corechk2   DEFAULT ('N'),"
                    cmd = cmd & " corechk3   DEFAULT ('N'),"
                    cmd = cmd & " corechk4   DEFAULT ('N'),"
                    cmd = cmd & " corechk5   DEFAULT ('N'),"
                    cmd = cmd & " corechk6   DEFAULT ('N'),"
                    cmd = cmd & " corechk7   DEFAULT ('N'),"
                    cmd = cmd & " corechk8   DEFAULT ('N'),"
                    cmd = cmd & " corechk9   DEFAULT ('N'),"
                    cmd = cmd & " corechk10  DEFAULT ('N'),"

                    cmd = cmd & "coreretmfl DEFAULT ('N'),"
                    cmd = cmd & "corespmfl  DEFAULT ('N'),"
                    cmd = cmd & "corespcrd  DEFAULT ('N'),"
                    cmd = cmd & "corephoto  DEFAULT ('N'),"
                    cmd = cmd & "coreothcrd DEFAULT ('N'),"
                    cmd = cmd & "coreyercpt DEFAULT ('N'),"
                    cmd = cmd & "corecolsta DEFAULT (' '),"
                    cmd = cmd & "coredefdiv DEFAULT (' '),"
                    cmd = cmd & "coreisrcpt DEFAULT ('N'),"
                    cmd = cmd & "corelang   DEFAULT (' '),"
                    cmd = cmd & "corestatus DEFAULT (' ') "
                    cmd = cmd & " )"
                Case check
                    cmd = cmd & str_nocheck
                    cmd = cmd & " CONSTRAINT df_coredoc      default 'N' FOR coredoc "
                    cmd = cmd & ", CONSTRAINT df_coredate    default " & str_df_date & " FOR coredate "
                    cmd = cmd & ", CONSTRAINT df_coreuserid  default " & str_df_user & " FOR coreuserid "
                    cmd = cmd & ", CONSTRAINT df_coreugroup  Default ' ' FOR coreugroup "
                    cmd = cmd & ", CONSTRAINT df_coreconst   Default ' ' FOR coreconst "
                    cmd = cmd & ", CONSTRAINT df_coresex     Default ' ' FOR coresex "
                    cmd = cmd & ", CONSTRAINT df_coremaritl  Default ' ' FOR coremaritl "
                    cmd = cmd & ", CONSTRAINT df_corechflag  Default ' ' FOR corechflag "
                    cmd = cmd & ", CONSTRAINT df_coreparsch  Default ' ' FOR coreparsch "
                    cmd = cmd & ", CONSTRAINT df_coreprfsch  Default ' ' FOR coreprfsch "
                    cmd = cmd & ", CONSTRAINT df_coreethnic  Default ' ' FOR coreethnic "
                    cmd = cmd & ", CONSTRAINT df_coreindust  Default ' ' FOR coreindust "
                    cmd = cmd & ", CONSTRAINT df_corefntype  Default ' ' FOR corefntype "
                    cmd = cmd & ", CONSTRAINT df_coretotemp  default 0 FOR coretotemp "
                    cmd = cmd & ", CONSTRAINT df_corekwnemp  default 0 FOR corekwnemp "
                    cmd = cmd & ", CONSTRAINT df_corealmemp  default 0 FOR corealmemp "
                    cmd = cmd & ", CONSTRAINT df_corerlkey1  default 0 FOR corerlkey1 "
                    cmd = cmd & ", CONSTRAINT df_corerlkey2  default 0 FOR corerlkey2 "
                    cmd = cmd & ", CONSTRAINT df_corecrdate  default " & str_df_date & " FOR corecrdate "
                    cmd = cmd & ", CONSTRAINT df_corecfae    Default ' ' FOR corecfae "
                    cmd = cmd & ", CONSTRAINT df_coresource  Default ' ' FOR coresource "
                    cmd = cmd & ", CONSTRAINT df_corerest    Default ' 'FOR corerest "
                    cmd = cmd & ", CONSTRAINT df_coremxamt1  default 0 FOR coremxamt1 "
                    cmd = cmd & ", CONSTRAINT df_coremnamt1  default 0 FOR coremnamt1 "
                    cmd = cmd & ", CONSTRAINT df_coremnamt2  default 0 FOR coremnamt2 "
                    cmd = cmd & ", CONSTRAINT df_coremxamt2  default 0 FOR coremxamt2 "
                    cmd = cmd & ", CONSTRAINT df_coremnamt3  default 0 FOR coremnamt3 "
                    cmd = cmd & ", CONSTRAINT df_coremxamt3  default 0 FOR coremxamt3 "
                    cmd = cmd & ", CONSTRAINT df_corelattr   Default 'N' FOR corelattr "
                    cmd = cmd & ", CONSTRAINT df_corebcntry  Default ' ' FOR corebcntry "
                    cmd = cmd & ", CONSTRAINT df_coretbltyp  Default ' ' FOR coretbltyp "
                    cmd = cmd & ", CONSTRAINT df_coreanon    Default 'N' FOR coreanon "
                    cmd = cmd & ", CONSTRAINT df_corefnum    Default '00' FOR corefnum "
                    cmd = cmd & ", CONSTRAINT df_coreactive  Default 'N' FOR coreactive "
                    cmd = cmd & ", CONSTRAINT df_corequidm   Default 'N' FOR corequidm "
                    cmd = cmd & ", CONSTRAINT df_corepublsh   DEFAULT ('N') FOR corepublsh"
                    cmd = cmd & ", constraint df_coreyesno   DEFAULT ('N') for coreyesno"

                    cmd = cmd & ",  CONSTRAINT df_corepub00 DEFAULT ('N') for corepub00,"
                    cmd = cmd & "  CONSTRAINT df_corepub01 DEFAULT ('N') for corepub01,"
                    cmd = cmd & "  CONSTRAINT df_corepub02 DEFAULT ('0') for corepub02,"
                    cmd = cmd & "  CONSTRAINT df_corepub03 DEFAULT ('N') for corepub03,"
                    cmd = cmd & "  CONSTRAINT df_corepub04 DEFAULT ('N') for corepub04,"
                    cmd = cmd & "  CONSTRAINT df_corepub05 DEFAULT ('N') for corepub05,"
                    cmd = cmd & "  CONSTRAINT df_corepub06 DEFAULT ('N') for corepub06,"
                    cmd = cmd & "  CONSTRAINT df_corepub07 DEFAULT ('N') for corepub07,"
                    cmd = cmd & "  CONSTRAINT df_corepub08 DEFAULT ('N') for corepub08,"
                    cmd = cmd & "  CONSTRAINT df_corepub09 DEFAULT ('N') for corepub09,"
                    cmd = cmd & "  CONSTRAINT df_corepub69 DEFAULT ('N') for corepub69,"
                    cmd = cmd & "  CONSTRAINT df_corepub26 DEFAULT ('N') for corepub26,"
                    cmd = cmd & "  CONSTRAINT df_corepub28 DEFAULT ('N') for corepub28,"
                    cmd = cmd & "  CONSTRAINT df_corepub81 DEFAULT ('N') for corepub81,"
                    cmd = cmd & "  CONSTRAINT df_corepend DEFAULT ('N') for corepend,"
                    cmd = cmd & "  CONSTRAINT df_core1passw DEFAULT ('Y') for core1passw,"
                    cmd = cmd & "  CONSTRAINT df_coreattmpt DEFAULT (0) for coreattmpt,"

                    cmd = cmd & " constraint df_corechk1   DEFAULT ('N') for corechk1,"
                    cmd = cmd & " constraint df_corechk2   DEFAULT ('N') for corechk2,"
                    cmd = cmd & " constraint df_corechk3   DEFAULT ('N') for corechk3,"
                    cmd = cmd & " constraint df_corechk4   DEFAULT ('N') for corechk4,"
                    cmd = cmd & " constraint df_corechk5   DEFAULT ('N') for corechk5,"
                    cmd = cmd & " constraint df_corechk6   DEFAULT ('N') for corechk6,"
                    cmd = cmd & " constraint df_corechk7   DEFAULT ('N') for corechk7,"
                    cmd = cmd & " constraint df_corechk8   DEFAULT ('N') for corechk8,"
                    cmd = cmd & " constraint df_corechk9   DEFAULT ('N') for corechk9,"
                    cmd = cmd & " constraint df_corechk10  DEFAULT ('N') for corechk10,"

                    cmd = cmd & " CONSTRAINT df_corejoint DEFAULT ('N') for corejoint,"
                    cmd = cmd & " CONSTRAINT df_coreretmfl DEFAULT ('N') for coreretmfl,"
                    cmd = cmd & " CONSTRAINT df_corespmfl DEFAULT ('N') for corespmfl,"
                    cmd = cmd & " CONSTRAINT df_corespcrd DEFAULT ('N') for corespcrd,"
                    cmd = cmd & " CONSTRAINT df_corephoto DEFAULT ('N') for corephoto,"
                    cmd = cmd & " CONSTRAINT df_coreothcrd DEFAULT ('N') for coreothcrd,"
                    cmd = cmd & " CONSTRAINT df_coreyercpt DEFAULT ('N') for coreyercpt,"
                    cmd = cmd & " CONSTRAINT df_corecolsta DEFAULT (' ') for corecolsta,"
                    cmd = cmd & " CONSTRAINT df_coredefdiv DEFAULT (' ') for coredefdiv,"
                    cmd = cmd & " CONSTRAINT df_coreisrcpt DEFAULT ('N') for coreisrcpt,"
                    cmd = cmd & " CONSTRAINT df_corelang DEFAULT (' ') for corelang,"
                    cmd = cmd & " CONSTRAINT df_corestatus DEFAULT (' ') for corestatus"
            End Select
        End If

        System.Windows.Forms.Application.DoEvents()

        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))

        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            corebio_constraints = True
        End If
    End Function
End Module
