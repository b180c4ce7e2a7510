Option Strict Off
Option Explicit On
''' <summary>
''' Builds and runs one ALTER TABLE statement per call for the membership, card, benefit,
''' publication and subscription tables. Every function takes a pass code in ctype_Renamed: 3 adds
''' foreign keys, 1 adds checks, 6 adds the primary key and 2 adds column defaults. A checked
''' Option1(3) on Form1 selects SQL Server syntax, otherwise Oracle syntax is written. cmd and
''' retcode are not locals, so each function overwrites the same strings and only one statement can
''' be built at a time.
''' </summary>
Module c4_membership
	
	
	''' <summary>
	''' Adds one group of constraints to membershipcards, chosen by ctype_Renamed. The return value
	''' is never assigned, so it is always 0 whether the statement succeeds or fails; failures show
	''' up only through DescribeError.
	''' </summary>
	Function membershipcards_constraints(ByRef ctype_Renamed As Short) As Short
        ' cmd is shared by every function in this module, so it is reset before each statement;
        ' without this the text of the previous statement would be sent again in front of this
        ' one.
        cmd = " "
		cmd = cmd & "Alter table membershipcards "
		
		If ctype_Renamed = 3 Then
			' Every constraint list sits between str_nocheck and paren (or paren2), so the items
			' are comma-separated and the last item takes no trailing comma. The whole list is one
			' statement, so one bad item stops every constraint in it from being added.
			cmd = cmd & str_nocheck
			' A foreign key may only reference a primary key or unique column in both SQL Server
			' and Oracle, so corebio, the three card lookups and source_types must already have
			' keys on these columns before this pass runs.
			cmd = cmd & " constraint fk_cardid      foreign key (cardid)      References corebio(coreid),"
			cmd = cmd & " constraint fk_cardlook1   foreign key (cardlook1)   References membershipcards_lookup1(table_code),"
			cmd = cmd & " constraint fk_cardlook2   foreign key (cardlook2)   References membershipcards_lookup2(table_code),"
			cmd = cmd & " constraint fk_cardlook3   foreign key (cardlook3)   References membershipcards_lookup3(table_code),"
			cmd = cmd & " constraint fk_cardsource  foreign key (cardsource)  References source_types(table_code)"
			cmd = cmd & paren
			
		ElseIf ctype_Renamed = 1 Then 
			cmd = cmd & str_nocheck
			' A CHECK constraint rejects only a false result, so NULL passes these Y/N tests
			' unless the column itself is NOT NULL. The "= 'Y' or = 'N'" form and the "in
			' ('Y','N')" form further down accept the same values.
			cmd = cmd & " CONSTRAINT ck_carddoc    CHECK (carddoc = 'Y' or (carddoc = 'N')), "
			cmd = cmd & " CONSTRAINT ck_cardprint  CHECK (cardprint = 'Y' or (cardprint = 'N')), "
			cmd = cmd & " CONSTRAINT ck_cardactive CHECK (cardactive = 'Y' or (cardactive = 'N')), "
			cmd = cmd & " constraint ck_cardchk1  CHECK (cardchk1 in ('Y','N')),"
			cmd = cmd & " constraint ck_cardchk2  CHECK (cardchk2 in ('Y','N')),"
			cmd = cmd & " constraint ck_cardchk3  CHECK (cardchk3 in ('Y','N')),"
			cmd = cmd & " constraint ck_cardchk4  CHECK (cardchk4 in ('Y','N')),"
			cmd = cmd & " constraint ck_cardchk5  CHECK (cardchk5 in ('Y','N')),"
			cmd = cmd & " constraint ck_cardchk6  CHECK (cardchk6 in ('Y','N')),"
			cmd = cmd & " constraint ck_cardchk7  CHECK (cardchk7 in ('Y','N')),"
			cmd = cmd & " constraint ck_cardchk8  CHECK (cardchk8 in ('Y','N')),"
			cmd = cmd & " constraint ck_cardchk9  CHECK (cardchk9 in ('Y','N')),"
			cmd = cmd & " constraint ck_cardchk10 CHECK (cardchk10 in ('Y','N')),"
			' cardfnum may hold only '65'. The pass 2 default supplies the same '65' in both
			' dialects; the three must change together or inserts that omit the column fail this
			' check.
			cmd = cmd & " CONSTRAINT ck_cardfnum   CHECK (cardfnum = '65') "
			cmd = cmd & paren
			
		ElseIf ctype_Renamed = 6 Then 
			cmd = cmd & str_nocheck
			' str_nonclustered is spliced between PRIMARY KEY and the column list, so it must be
			' text valid at that point in the selected dialect.
			cmd = cmd & " constraint pk_membershipcards primary key " & str_nonclustered & " (cardkey)"
			cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            ' A checked Option1(3) writes the SQL Server form, one named ADD CONSTRAINT ...
            ' DEFAULT ... FOR column per column. The other branch writes the Oracle MODIFY (column
            ' DEFAULT ...) form, where defaults are column properties with no names, so the df_
            ' names exist only on SQL Server. Both lists must name the same columns with the same
            ' values or the two databases drift apart.
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " CONSTRAINT df_carddoc     DEFAULT ('N')  FOR carddoc, "
                ' str_df_date and str_df_user are spliced in unquoted inside DEFAULT (...), so
                ' each must already be a default expression valid in the selected dialect.
                cmd = cmd & " CONSTRAINT df_carddate    DEFAULT (" & str_df_date & ")    FOR carddate, "
                cmd = cmd & " CONSTRAINT df_carduserid  DEFAULT (" & str_df_user & ")    FOR carduserid, "
                cmd = cmd & " CONSTRAINT df_cardugroup  DEFAULT (' ')  FOR cardugroup, "
                cmd = cmd & " CONSTRAINT df_cardprint   DEFAULT ('N')  FOR cardprint, "
                cmd = cmd & " CONSTRAINT df_cardactive   DEFAULT ('N')  FOR cardactive, "
                ' Rows that omit cardsource get ' ', which the fk_cardsource foreign key accepts
                ' only when source_types holds a row with code ' '.
                cmd = cmd & " CONSTRAINT df_cardsource  DEFAULT (' ')  FOR cardsource, "
                cmd = cmd & " CONSTRAINT df_cardcrdate  DEFAULT (" & str_df_date & ")    FOR cardcrdate, "
                cmd = cmd & " CONSTRAINT df_cardmembky  DEFAULT (0)     FOR cardmembky, "
                cmd = cmd & " CONSTRAINT df_cardyesno   DEFAULT ('N')  FOR cardyesno, "
                cmd = cmd & " constraint df_cardchk1   DEFAULT ('N') for cardchk1,"
                cmd = cmd & " constraint df_cardchk2   DEFAULT ('N') for cardchk2,"
                cmd = cmd & " constraint df_cardchk3   DEFAULT ('N') for cardchk3,"
                cmd = cmd & " constraint df_cardchk4   DEFAULT ('N') for cardchk4,"
                cmd = cmd & " constraint df_cardchk5   DEFAULT ('N') for cardchk5,"
                cmd = cmd & " constraint df_cardchk6   DEFAULT ('N') for cardchk6,"
                cmd = cmd & " constraint df_cardchk7   DEFAULT ('N') for cardchk7,"
                cmd = cmd & " constraint df_cardchk8   DEFAULT ('N') for cardchk8,"
                cmd = cmd & " constraint df_cardchk9   DEFAULT ('N') for cardchk9,"
                cmd = cmd & " constraint df_cardchk10  DEFAULT ('N') for cardchk10,"
                ' This branch appends no paren, so this item ends the statement and must have no
                ' trailing comma.
                cmd = cmd & " CONSTRAINT df_cardfnum    DEFAULT ('65')  FOR cardfnum "
            Else
                ' Defaults set here, as in the SQL Server branch, apply only to rows inserted
                ' later; existing rows keep their current values.
                cmd = cmd & "MODIFY ("
                cmd = cmd & " carddoc     DEFAULT ('N'),"
                cmd = cmd & " carddate    DEFAULT (" & str_df_date & "),"
                cmd = cmd & " carduserid  DEFAULT (" & str_df_user & ") ,"
                cmd = cmd & " cardugroup  DEFAULT (' '),"
                cmd = cmd & " cardprint   DEFAULT ('N'),"
                cmd = cmd & " cardactive  DEFAULT ('N'),"
                cmd = cmd & " cardsource  DEFAULT (' '),"
                cmd = cmd & " cardcrdate  DEFAULT (" & str_df_date & ") ,"
                cmd = cmd & " cardmembky  DEFAULT (0),    "
                cmd = cmd & " cardyesno   DEFAULT ('N'),"
                cmd = cmd & " cardchk1   DEFAULT ('N'),"
                cmd = cmd & " cardchk2   DEFAULT ('N'),"
                cmd = cmd & " cardchk3   DEFAULT ('N'),"
                cmd = cmd & " cardchk4   DEFAULT ('N'),"
                cmd = cmd & " cardchk5   DEFAULT ('N'),"
                cmd = cmd & " cardchk6   DEFAULT ('N'),"
                cmd = cmd & " cardchk7   DEFAULT ('N'),"
                cmd = cmd & " cardchk8   DEFAULT ('N'),"
                cmd = cmd & " cardchk9   DEFAULT ('N'),"
                cmd = cmd & " cardchk10  DEFAULT ('N'),"
                cmd = cmd & " cardfnum    DEFAULT ('65') )"
            End If
            
        End If
        
        ' Lets the form repaint and handle pending messages before the blocking ODBC call.
        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        
        ' Only SQL_ERROR is reported; SQL_SUCCESS_WITH_INFO and every other code take the close
        ' path as if they succeeded. DescribeError is called before anything else touches ghstmt
        ' because ODBC clears a handle's diagnostic records on the next call made on it. The
        ' parentheses around ghdbc and ghstmt pass copies, so DescribeError cannot replace the
        ' shared handles even if its parameters are ByRef.
        If retcode = SQL_ERROR Then
            Call DescribeError((ghdbc), (ghstmt))
        Else
            ' SQL_CLOSE discards any pending results so the next function can reuse ghstmt; the
            ' handle itself stays allocated.
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If
		
	End Function
	
	''' <summary>
	''' Adds one group of constraints to membership_publications, chosen by ctype_Renamed. The
	''' return value is never assigned, so it is always 0.
	''' </summary>
	Function membership_publications_constraints(ByRef ctype_Renamed As Short) As Short
        cmd = " "
		cmd = cmd & "Alter table membership_publications "
		
		If ctype_Renamed = 3 Then
			cmd = cmd & str_nocheck
			' Constraint names must be unique in the schema, so these take the suffix 2 while
			' membership_benefits uses fk_table_memb1 and fk_table_sol1 for the same columns.
			' pk_membership_type must already exist, because the reference is to mem_code.
			cmd = cmd & " constraint fk_table_memb2   foreign key (table_memb)    References membership_type(mem_code),"
			cmd = cmd & " constraint fk_table_sol2    foreign key (table_sol)    References solicitations(sol_code)"
			cmd = cmd & paren
			
		ElseIf ctype_Renamed = 1 Then 
			cmd = cmd & str_nocheck
			' table_flag allows only 'S' or 'O'; the pass 2 default 'S' has to stay inside that
			' set.
			cmd = cmd & " CONSTRAINT ck_memb_publications_flag CHECK (table_flag in ('S','O')),"
			cmd = cmd & " CONSTRAINT ck_memb_publications_one  CHECK (table_one in ('Y','N')),"
			cmd = cmd & " CONSTRAINT ck_memb_publications_actv CHECK (table_actv in ('Y','N')) "
			cmd = cmd & paren
			
		ElseIf ctype_Renamed = 6 Then 
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_memb_publications primary key " & str_nonclustered & " (table_code) "
			cmd = cmd & paren2
			
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " CONSTRAINT df_memb_publications_type DEFAULT (' ') for table_type,"
                cmd = cmd & " CONSTRAINT df_memb_publications_amt1 DEFAULT (0) for table_amt1,"
                cmd = cmd & " CONSTRAINT df_memb_publications_amt2 DEFAULT (0) for table_amt2,"
                ' The same 67108863 is used for every mgp1, mgp2, agp1 and agp2 column in the
                ' lookup tables here and in membership_type, in both dialects; changing it in one
                ' place leaves the tables out of step.
                cmd = cmd & " CONSTRAINT df_memb_publications_mgp1 DEFAULT (67108863) for table_mgp1,"
                cmd = cmd & " CONSTRAINT df_memb_publications_mgp2 DEFAULT (67108863) for table_mgp2,"
                cmd = cmd & " CONSTRAINT df_memb_publications_agp1 DEFAULT (67108863) for table_agp1,"
                cmd = cmd & " CONSTRAINT df_memb_publications_agp2 DEFAULT (67108863) for table_agp2,"
                cmd = cmd & " CONSTRAINT df_memb_publications_date DEFAULT (" & str_df_date & ") for table_date,"
                cmd = cmd & " CONSTRAINT df_memb_publications_user DEFAULT (" & str_df_user & ") for table_user,"
                cmd = cmd & " CONSTRAINT df_memb_publications_ugrp DEFAULT (' ') for table_ugrp,"
                cmd = cmd & " CONSTRAINT df_memb_publications_actv DEFAULT ('N') for table_actv,"
                ' table_memb and table_sol default to ' ', which the pass 3 foreign keys accept
                ' only when membership_type and solicitations hold a row with code ' '.
                cmd = cmd & " CONSTRAINT df_memb_publications_memb DEFAULT (' ') for table_memb,"
                cmd = cmd & " CONSTRAINT df_memb_publications_pub  DEFAULT (' ') for table_pub,"
                cmd = cmd & " CONSTRAINT df_memb_publications_vsub DEFAULT (0) for table_vsub,"
                cmd = cmd & " CONSTRAINT df_memb_publications_nsub DEFAULT (0) for table_nsub,"
                cmd = cmd & " CONSTRAINT df_memb_publications_tsub DEFAULT (0) for table_tsub,"
                cmd = cmd & " CONSTRAINT df_memb_publications_sol  DEFAULT (' ') for table_sol,"
                cmd = cmd & " CONSTRAINT df_memb_publications_one  DEFAULT ('N') for table_one,"
                cmd = cmd & " CONSTRAINT df_memb_publications_flag DEFAULT ('S') for table_flag"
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
                cmd = cmd & " table_actv DEFAULT ('N'),"
                cmd = cmd & " table_memb DEFAULT (' '),"
                cmd = cmd & " table_pub  DEFAULT (' '),"
                cmd = cmd & " table_vsub DEFAULT (0),"
                cmd = cmd & " table_nsub DEFAULT (0),"
                cmd = cmd & " table_tsub DEFAULT (0),"
                cmd = cmd & " table_sol  DEFAULT (' '),"
                cmd = cmd & " table_one  DEFAULT ('N'),"
                cmd = cmd & " table_flag DEFAULT ('S') )"
            End If
		End If
        
        System.Windows.Forms.Application.DoEvents()
        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            Call DescribeError((ghdbc), (ghstmt))
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If
	End Function
	
	''' <summary>
	''' Adds one group of constraints to membership_classification. The table has no foreign keys,
	''' and the return value is never assigned, so every pass returns 0.
	''' </summary>
	Function membership_classification_constraints(ByRef ctype_Renamed As Short) As Short
        cmd = " "
		cmd = cmd & "Alter table membership_classification "
		
		If ctype_Renamed = 3 Then
			' Nothing is sent for pass 3; cmd is left holding only the ALTER TABLE prefix.
			Exit Function
		ElseIf ctype_Renamed = 1 Then 
			cmd = cmd & str_nocheck
			cmd = cmd & " CONSTRAINT ck_memb_classification_actv CHECK (table_actv in ('Y','N')) "
			cmd = cmd & paren
			
		ElseIf ctype_Renamed = 6 Then 
			cmd = cmd & str_nocheck
			' membership_type's fk_mem_class references table_code, so this key must exist before
			' pass 3 runs on membership_type.
			cmd = cmd & " constraint pk_memb_classification primary key " & str_nonclustered & " (table_code) "
			cmd = cmd & paren2
			
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " CONSTRAINT df_memb_classification_type DEFAULT (' ') for table_type,"
                cmd = cmd & " CONSTRAINT df_memb_classification_amt1 DEFAULT (0) for table_amt1,"
                cmd = cmd & " CONSTRAINT df_memb_classification_amt2 DEFAULT (0) for table_amt2,"
                cmd = cmd & " CONSTRAINT df_memb_classification_mgp1 DEFAULT (67108863) for table_mgp1,"
                cmd = cmd & " CONSTRAINT df_memb_classification_mgp2 DEFAULT (67108863) for table_mgp2,"
                cmd = cmd & " CONSTRAINT df_memb_classification_agp1 DEFAULT (67108863) for table_agp1,"
                cmd = cmd & " CONSTRAINT df_memb_classification_agp2 DEFAULT (67108863) for table_agp2,"
                cmd = cmd & " CONSTRAINT df_memb_classification_date DEFAULT (" & str_df_date & ") for table_date,"
                cmd = cmd & " CONSTRAINT df_memb_classification_user DEFAULT (" & str_df_user & ") for table_user,"
                cmd = cmd & " CONSTRAINT df_memb_classification_ugrp DEFAULT (' ') for table_ugrp,"
                cmd = cmd & " CONSTRAINT df_memb_classification_actv DEFAULT ('N') for table_actv"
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
        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            Call DescribeError((ghdbc), (ghstmt))
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If
		
	End Function
	
	''' <summary>
	''' Adds one group of constraints to membership, chosen by ctype_Renamed. The return value is
	''' never assigned, so it is always 0.
	''' </summary>
	Function membership_constraints(ByRef ctype_Renamed As Short) As Short
        cmd = " "
		cmd = cmd & "Alter table membership "
		
		
		If ctype_Renamed = 3 Then
            cmd = cmd & str_nocheck
            ' The referenced columns must already carry primary keys; for membtype that means
            ' pk_membership_type on mem_code, added by the pass 6 of membership_type_constraints.
            cmd = cmd & " constraint fk_membid     foreign key (membid)      References corebio(coreid),"
            cmd = cmd & " constraint fk_membsource foreign key (membsource)  References source_types(table_code),"
            cmd = cmd & " constraint fk_membstatus foreign key (membstatus)  References membership_status(table_code),"
            cmd = cmd & " constraint fk_memblook1  foreign key (memblook1)   References membership_lookup1(table_code),"
            cmd = cmd & " constraint fk_memblook2  foreign key (memblook2)   References membership_lookup2(table_code),"
            cmd = cmd & " constraint fk_memblook3  foreign key (memblook3)   References membership_lookup3(table_code),"
            cmd = cmd & " constraint fk_memblook4 foreign  key (memblook4)  References membership_lookup4(table_code),"
            cmd = cmd & " constraint fk_memblook5 foreign  key (memblook5)  References membership_lookup5(table_code),"
            cmd = cmd & " constraint fk_memblook6 foreign  key (memblook6)  References membership_lookup6(table_code),"
            cmd = cmd & " constraint fk_membtype   foreign key (membtype)    References membership_type(mem_code)"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 1 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " CONSTRAINT ck_membdoc     CHECK (membdoc = 'Y' or (membdoc = 'N')), "
            cmd = cmd & " CONSTRAINT ck_membnotice  CHECK (membnotice = 'N' or (membnotice = 'Y')), "
            cmd = cmd & " CONSTRAINT ck_membactive  CHECK (membactive = 'N' or (membactive = 'Y')), "
            cmd = cmd & " CONSTRAINT ck_membactiv2  CHECK (membactiv2 = 'N' or (membactiv2 = 'Y')), "
            cmd = cmd & " CONSTRAINT ck_membsubflg  CHECK (membsubflg = 'N' or (membsubflg = 'Y')), "
            cmd = cmd & " CONSTRAINT ck_membbenflg  CHECK (membbenflg = 'Y' or (membbenflg = 'N')), "
            ' membfnum may hold only '28'; the pass 2 default gives the same value in both
            ' dialects and must change with it.
            cmd = cmd & " CONSTRAINT ck_membfnum    CHECK (membfnum = '28'), "
            cmd = cmd & " constraint ck_membpend    CHECK (membpend in ('Y','N')),"
            cmd = cmd & " constraint ck_membpubfl   CHECK (membpubfl in ('Y','N')),"
            cmd = cmd & " CONSTRAINT ck_membcrdnam  CHECK (membcrdnam in ('Y','N')),"
            cmd = cmd & " CONSTRAINT ck_membgiveby  CHECK (membgiveby in ('Y','N')),"
            cmd = cmd & " constraint ck_membchk1  CHECK (membchk1 in ('Y','N')),"
            cmd = cmd & " constraint ck_membchk2  CHECK (membchk2 in ('Y','N')),"
            cmd = cmd & " constraint ck_membchk3  CHECK (membchk3 in ('Y','N')),"
            cmd = cmd & " constraint ck_membchk4  CHECK (membchk4 in ('Y','N')),"
            cmd = cmd & " constraint ck_membchk5  CHECK (membchk5 in ('Y','N')),"
            cmd = cmd & " constraint ck_membchk6  CHECK (membchk6 in ('Y','N')),"
            cmd = cmd & " constraint ck_membchk7  CHECK (membchk7 in ('Y','N')),"
            cmd = cmd & " constraint ck_membchk8  CHECK (membchk8 in ('Y','N')),"
            cmd = cmd & " constraint ck_membchk9  CHECK (membchk9 in ('Y','N')),"
            cmd = cmd & " constraint ck_membchk10 CHECK (membchk10 in ('Y','N')),"
            cmd = cmd & " CONSTRAINT ck_membgiftfl  CHECK (membgiftfl in ('Y','N')),"
            cmd = cmd & " CONSTRAINT ck_membduesfl  CHECK (membduesfl in ('Y','N'))"
            cmd = cmd & paren
		ElseIf ctype_Renamed = 6 Then 
            cmd = cmd & str_nocheck
            ' Duplicate or NULL membkey values already in the table make this statement fail,
            ' since a primary key needs unique non-null values.
            cmd = cmd & " constraint pk_membership primary key " & str_nonclustered & " (membkey)"
            cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " CONSTRAINT df_membdoc    DEFAULT ('N')  FOR membdoc, "
                cmd = cmd & " CONSTRAINT df_membdate   DEFAULT (" & str_df_date & ")    FOR membdate, "
                cmd = cmd & " CONSTRAINT df_membuserid DEFAULT (" & str_df_user & ") FOR membuserid, "
                cmd = cmd & " CONSTRAINT df_membugroup DEFAULT (' ')  FOR membugroup, "
                cmd = cmd & " CONSTRAINT df_membcrugrp DEFAULT (' ')  FOR membcrugrp, "
                ' membtype, membstatus and membsource default to ' ', so inserts that leave them
                ' out satisfy the foreign keys only when membership_type, membership_status and
                ' source_types each have a ' ' row.
                cmd = cmd & " CONSTRAINT df_membtype   DEFAULT (' ')  FOR membtype, "
                cmd = cmd & " CONSTRAINT df_membstatus DEFAULT (' ')  FOR membstatus, "
                cmd = cmd & " CONSTRAINT df_membnotice DEFAULT ('N')  FOR membnotice, "
                cmd = cmd & " CONSTRAINT df_membactive DEFAULT ('N')  FOR membactive, "
                cmd = cmd & " CONSTRAINT df_membactiv2 DEFAULT ('N')  FOR membactiv2, "
                cmd = cmd & " CONSTRAINT df_membsource     DEFAULT (' ')  FOR membsource, "
                cmd = cmd & " CONSTRAINT df_membsubflg     DEFAULT ('N')  FOR membsubflg, "
                cmd = cmd & " CONSTRAINT df_membbenflg     DEFAULT ('N')  FOR membbenflg, "
                cmd = cmd & " CONSTRAINT df_membcrdate     DEFAULT (" & str_df_date & ")    FOR membcrdate, "
                cmd = cmd & " CONSTRAINT df_membfnum    DEFAULT ('28')     FOR membfnum, "
                cmd = cmd & " constraint df_membstruct  DEFAULT (' ') FOR membstruct,"
                cmd = cmd & " constraint df_membclass   DEFAULT (' ') FOR membclass,"

                cmd = cmd & " CONSTRAINT df_membcrdnam  DEFAULT ('N') FOR membcrdnam,"
                cmd = cmd & " CONSTRAINT df_membgiveby  DEFAULT ('N') FOR membgiveby,"
                cmd = cmd & " CONSTRAINT df_membamount  DEFAULT (0)   FOR membamount,"
                cmd = cmd & " CONSTRAINT df_membgiftfl  DEFAULT ('N') FOR membgiftfl,"
                cmd = cmd & " CONSTRAINT df_membduesfl  DEFAULT ('N') FOR membduesfl, "
                cmd = cmd & " CONSTRAINT df_memblnkkey  DEFAULT (0)   FOR memblnkkey,"
                cmd = cmd & " CONSTRAINT df_memblnkfil  DEFAULT (' ') FOR memblnkfil,"
                cmd = cmd & " CONSTRAINT df_membsol     DEFAULT (' ') FOR membsol,"
                cmd = cmd & " constraint df_membpend    DEFAULT ('N') for membpend,"
                cmd = cmd & " constraint df_membpubfl   DEFAULT ('N') for membpubfl,"
                cmd = cmd & " constraint df_membyesno   DEFAULT ('N') for membyesno,"

                cmd = cmd & " constraint df_membchk1   DEFAULT ('N') for membchk1,"
                cmd = cmd & " constraint df_membchk2   DEFAULT ('N') for membchk2,"
                cmd = cmd & " constraint df_membchk3   DEFAULT ('N') for membchk3,"
                cmd = cmd & " constraint df_membchk4   DEFAULT ('N') for membchk4,"
                cmd = cmd & " constraint df_membchk5   DEFAULT ('N') for membchk5,"
                cmd = cmd & " constraint df_membchk6   DEFAULT ('N') for membchk6,"
                cmd = cmd & " constraint df_membchk7   DEFAULT ('N') for membchk7,"
                cmd = cmd & " constraint df_membchk8   DEFAULT ('N') for membchk8,"
                cmd = cmd & " constraint df_membchk9   DEFAULT ('N') for membchk9,"
                cmd = cmd & " constraint df_membchk10  DEFAULT ('N') for membchk10,"

                cmd = cmd & " CONSTRAINT df_membmemkey  DEFAULT (0)   FOR membmemkey "
            Else
                cmd = cmd & " MODIFY ("
                cmd = cmd & " membdoc       DEFAULT ('N'),"
                cmd = cmd & " membdate      DEFAULT (" & str_df_date & "),"
                cmd = cmd & " membuserid    DEFAULT (" & str_df_user & "),"
                cmd = cmd & " membugroup    DEFAULT (' '),"
                cmd = cmd & " membcrugrp    DEFAULT (' '),"
                cmd = cmd & " membtype      DEFAULT (' ') ,"
                cmd = cmd & " membstatus    DEFAULT (' '),"
                cmd = cmd & " membnotice    DEFAULT ('N') ,"
                cmd = cmd & " membactive    DEFAULT ('N'),"
                cmd = cmd & " membactiv2    DEFAULT ('N'),"
                cmd = cmd & " membsource    DEFAULT (' '),"
                cmd = cmd & " membsubflg    DEFAULT ('N'),"
                cmd = cmd & " membbenflg    DEFAULT ('N'),"
                cmd = cmd & " membcrdate    DEFAULT (" & str_df_date & "),"
                cmd = cmd & " membfnum      DEFAULT ('28'),"
                cmd = cmd & " membstruct    DEFAULT (' '),"
                cmd = cmd & " membclass     DEFAULT (' '),"
                cmd = cmd & " membcrdnam    DEFAULT ('N'),"
                cmd = cmd & " membgiveby    DEFAULT ('N'),"
                cmd = cmd & " membamount    DEFAULT (0),"
                cmd = cmd & " membgiftfl    DEFAULT ('N'),"
                cmd = cmd & " membduesfl    DEFAULT ('N'),"
                cmd = cmd & " memblnkkey    DEFAULT (0),"
                cmd = cmd & " memblnkfil    DEFAULT (' '),"
                cmd = cmd & " membsol       DEFAULT (' '),"
                cmd = cmd & " membpend      DEFAULT ('N'),"
                cmd = cmd & " membpubfl     DEFAULT ('N'),"
                cmd = cmd & " membyesno     DEFAULT ('N'),"
                cmd = cmd & " membchk1   DEFAULT ('N'),"
                cmd = cmd & " membchk2   DEFAULT ('N'),"
                cmd = cmd & " membchk3   DEFAULT ('N'),"
                cmd = cmd & " membchk4   DEFAULT ('N'),"
                cmd = cmd & " membchk5   DEFAULT ('N'),"
                cmd = cmd & " membchk6   DEFAULT ('N'),"
                cmd = cmd & " membchk7   DEFAULT ('N'),"
                cmd = cmd & " membchk8   DEFAULT ('N'),"
                cmd = cmd & " membchk9   DEFAULT ('N'),"
                cmd = cmd & " membchk10  DEFAULT ('N'),"
                cmd = cmd & " membmemkey    DEFAULT (0) )"
            End If
		End If
		
        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call DescribeError((ghdbc), (ghstmt))
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If
	End Function
	
	''' <summary>
	''' Adds one group of constraints to benefits. Returns -1 (True converted to Short under Option
	''' Strict Off) when the statement does not return SQL_ERROR; otherwise the result stays 0, and
	''' pass 3, 1, 6 or 2 all report the same way.
	''' </summary>
	Function benefits_constraints(ByRef ctype_Renamed As Short) As Short
        cmd = " "
		cmd = cmd & "Alter table benefits "
		
		If ctype_Renamed = 3 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint fk_benid     foreign key (benid)    References corebio(coreid),"
			cmd = cmd & " constraint fk_bensource foreign key (bensource) References source_types(table_code),"
			cmd = cmd & " constraint fk_benlook1  foreign key (benlook1)  References benefits_lookup1(table_code),"
			cmd = cmd & " constraint fk_benlook2  foreign key (benlook2)  References benefits_lookup2(table_code),"
			cmd = cmd & " constraint fk_benlook3  foreign key (benlook3)  References benefits_lookup3(table_code),"
			' bentype references benefit_type(table_code), so pk_benefit_type must be added before
			' this pass.
			cmd = cmd & " constraint fk_bentype foreign key (bentype)    References benefit_type(table_code)"
			cmd = cmd & paren
			
		ElseIf ctype_Renamed = 1 Then 
			cmd = cmd & str_nocheck
			cmd = cmd & " CONSTRAINT ck_bendoc     CHECK (bendoc = 'Y' or (bendoc = 'N')), "
			cmd = cmd & " CONSTRAINT ck_benreceive CHECK (benreceive = 'Y' or (benreceive = 'N')), "
			cmd = cmd & " CONSTRAINT ck_benactive  CHECK (benactive = 'Y' or (benactive = 'N')), "
			cmd = cmd & " constraint ck_benchk1  CHECK (benchk1 in ('Y','N')),"
			cmd = cmd & " constraint ck_benchk2  CHECK (benchk2 in ('Y','N')),"
			cmd = cmd & " constraint ck_benchk3  CHECK (benchk3 in ('Y','N')),"
			cmd = cmd & " constraint ck_benchk4  CHECK (benchk4 in ('Y','N')),"
			cmd = cmd & " constraint ck_benchk5  CHECK (benchk5 in ('Y','N')),"
			cmd = cmd & " constraint ck_benchk6  CHECK (benchk6 in ('Y','N')),"
			cmd = cmd & " constraint ck_benchk7  CHECK (benchk7 in ('Y','N')),"
			cmd = cmd & " constraint ck_benchk8  CHECK (benchk8 in ('Y','N')),"
			cmd = cmd & " constraint ck_benchk9  CHECK (benchk9 in ('Y','N')),"
			cmd = cmd & " constraint ck_benchk10 CHECK (benchk10 in ('Y','N')),"
			' benfnum may hold only '40'; the pass 2 default supplies the same value.
			cmd = cmd & " CONSTRAINT ck_benfnum    CHECK (benfnum = '40') "
			cmd = cmd & paren
			
		ElseIf ctype_Renamed = 6 Then 
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_benefits primary key " & str_nonclustered & " (benkey)"
			cmd = cmd & paren2
			
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " CONSTRAINT df_bendoc     DEFAULT ('N')  FOR bendoc, "
                cmd = cmd & " CONSTRAINT df_bendate    DEFAULT (" & str_df_date & ")    FOR bendate, "
                cmd = cmd & " CONSTRAINT df_benuserid  DEFAULT (" & str_df_user & ")     FOR benuserid, "
                cmd = cmd & " CONSTRAINT df_benugroup  DEFAULT (' ')  FOR benugroup, "
                ' bentype and bensource default to ' ', which the pass 3 foreign keys accept only
                ' when benefit_type and source_types have a ' ' row.
                cmd = cmd & " CONSTRAINT df_bentype    DEFAULT (' ')  FOR bentype, "
                cmd = cmd & " CONSTRAINT df_bennumber  DEFAULT (0)    FOR bennumber, "
                cmd = cmd & " CONSTRAINT df_bensource  DEFAULT (' ')  FOR bensource, "
                cmd = cmd & " CONSTRAINT df_benmembkey DEFAULT (0)    FOR benmembkey, "
                cmd = cmd & " CONSTRAINT df_bencrdate  DEFAULT (" & str_df_date & ")    FOR bencrdate, "
                cmd = cmd & " CONSTRAINT df_benfnum    DEFAULT ('40')     FOR benfnum, "
                cmd = cmd & " CONSTRAINT df_benmemb    DEFAULT (' ')      FOR benmemb, "
                cmd = cmd & " CONSTRAINT df_benmembid  DEFAULT (' ')      FOR benmembid, "
                cmd = cmd & " CONSTRAINT df_benbenlky  DEFAULT (0)        FOR benbenlky, "
                cmd = cmd & " CONSTRAINT df_benvalue   DEFAULT (0)        FOR benvalue, "
                cmd = cmd & " CONSTRAINT df_bentvalue  DEFAULT (0)        FOR bentvalue, "
                cmd = cmd & " CONSTRAINT df_benreceive DEFAULT ('N')      FOR benreceive, "
                cmd = cmd & " CONSTRAINT df_benactive  DEFAULT ('N')      FOR benactive, "
                cmd = cmd & " constraint df_benyesno   DEFAULT ('N')      FOR benyesno,"
                cmd = cmd & " constraint df_benchk1   DEFAULT ('N') for benchk1,"
                cmd = cmd & " constraint df_benchk2   DEFAULT ('N') for benchk2,"
                cmd = cmd & " constraint df_benchk3   DEFAULT ('N') for benchk3,"
                cmd = cmd & " constraint df_benchk4   DEFAULT ('N') for benchk4,"
                cmd = cmd & " constraint df_benchk5   DEFAULT ('N') for benchk5,"
                cmd = cmd & " constraint df_benchk6   DEFAULT ('N') for benchk6,"
                cmd = cmd & " constraint df_benchk7   DEFAULT ('N') for benchk7,"
                cmd = cmd & " constraint df_benchk8   DEFAULT ('N') for benchk8,"
                cmd = cmd & " constraint df_benchk9   DEFAULT ('N') for benchk9,"
                cmd = cmd & " constraint df_benchk10  DEFAULT ('N') for benchk10,"
                cmd = cmd & " CONSTRAINT df_benaccptdt DEFAULT (" & str_df_date & ") FOR benaccptdt"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " bendoc     DEFAULT ('N'),"
                cmd = cmd & " bendate    DEFAULT (" & str_df_date & "),"
                cmd = cmd & " benuserid  DEFAULT (" & str_df_user & "),"
                cmd = cmd & " benugroup  DEFAULT (' '),"
                cmd = cmd & " bentype    DEFAULT (' '),"
                cmd = cmd & " bennumber  DEFAULT (0)  ,"
                cmd = cmd & " bensource  DEFAULT (' '),"
                cmd = cmd & " benmembkey DEFAULT (0),"
                cmd = cmd & " bencrdate  DEFAULT (" & str_df_date & "),"
                cmd = cmd & " benfnum    DEFAULT ('40'),"
                cmd = cmd & " benmemb    DEFAULT (' '),"
                cmd = cmd & " benmembid  DEFAULT (' '),"
                cmd = cmd & " benbenlky  DEFAULT (0),"
                cmd = cmd & " benvalue   DEFAULT (0),"
                cmd = cmd & " bentvalue  DEFAULT (0),"
                cmd = cmd & " benreceive DEFAULT ('N'),"
                cmd = cmd & " benactive  DEFAULT ('N'),"
                cmd = cmd & " benyesno   DEFAULT ('N'),"

                cmd = cmd & " benchk1   DEFAULT ('N'),"
                cmd = cmd & " benchk2   DEFAULT ('N'),"
                cmd = cmd & " benchk3   DEFAULT ('N'),"
                cmd = cmd & " benchk4   DEFAULT ('N'),"
                cmd = cmd & " benchk5   DEFAULT ('N'),"
                cmd = cmd & " benchk6   DEFAULT ('N'),"
                cmd = cmd & " benchk7   DEFAULT ('N'),"
                cmd = cmd & " benchk8   DEFAULT ('N'),"
                cmd = cmd & " benchk9   DEFAULT ('N'),"
                cmd = cmd & " benchk10  DEFAULT ('N'),"

                cmd = cmd & " benaccptdt DEFAULT (" & str_df_date & ")"
                cmd = cmd & " )"
            End If
		End If
		
        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call DescribeError((ghdbc), (ghstmt))
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            ' True becomes -1 when stored in a Short; the error path leaves the initial 0.
            benefits_constraints = True
        End If
	End Function
	
	''' <summary>
	''' Adds one group of constraints to benefit_type. There are no foreign keys, and the return
	''' value is never assigned, so it is always 0.
	''' </summary>
	Function benefit_type_constraints(ByRef ctype_Renamed As Short) As Short
        cmd = " "
		cmd = cmd & "Alter table benefit_type "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then 
			cmd = cmd & str_nocheck
			' table_quid, table_one and table_actv are Y/N; the pass 2 defaults of 'N' must stay
			' within that set.
			cmd = cmd & " CONSTRAINT ck_benefit_type_quid CHECK (table_quid in ('Y','N')),"
			cmd = cmd & " CONSTRAINT ck_benefit_type_one  CHECK (table_one in ('Y','N')),"
			cmd = cmd & " CONSTRAINT ck_benefit_type_actv CHECK (table_actv in ('Y','N')) "
			cmd = cmd & paren
			
		ElseIf ctype_Renamed = 6 Then 
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_benefit_type primary key " & str_nonclustered & " (table_code) "
			cmd = cmd & paren2
			
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " CONSTRAINT df_benefit_type_type DEFAULT (' ') for table_type,"
                cmd = cmd & " CONSTRAINT df_benefit_type_amt1 DEFAULT (0) for table_amt1,"
                cmd = cmd & " CONSTRAINT df_benefit_type_amt2 DEFAULT (0) for table_amt2,"
                cmd = cmd & " CONSTRAINT df_benefit_type_mgp1 DEFAULT (67108863) for table_mgp1,"
                cmd = cmd & " CONSTRAINT df_benefit_type_mgp2 DEFAULT (67108863) for table_mgp2,"
                cmd = cmd & " CONSTRAINT df_benefit_type_agp1 DEFAULT (67108863) for table_agp1,"
                cmd = cmd & " CONSTRAINT df_benefit_type_agp2 DEFAULT (67108863) for table_agp2,"
                cmd = cmd & " CONSTRAINT df_benefit_type_date DEFAULT (" & str_df_date & ") for table_date,"
                cmd = cmd & " CONSTRAINT df_benefit_type_user DEFAULT (" & str_df_user & ") for table_user,"
                cmd = cmd & " CONSTRAINT df_benefit_type_ugrp DEFAULT (' ') for table_ugrp,"
                cmd = cmd & " CONSTRAINT df_benefit_type_actv DEFAULT ('N') for table_actv,"
                ' This default is named df_benefit_type_valu although it sets table_rate; dropping
                ' it on SQL Server needs that name.
                cmd = cmd & " CONSTRAINT df_benefit_type_valu DEFAULT (0) for table_rate,"
                cmd = cmd & " CONSTRAINT df_benefit_type_avai DEFAULT (0) for table_avai,"
                cmd = cmd & " CONSTRAINT df_benefit_type_used DEFAULT (0) for table_used,"
                cmd = cmd & " CONSTRAINT df_benefit_type_one DEFAULT ('N') for table_one,"
                cmd = cmd & " CONSTRAINT df_benefit_type_quid DEFAULT ('N') for table_quid"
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
                cmd = cmd & " table_actv DEFAULT ('N'),"
                cmd = cmd & " table_rate DEFAULT (0),"
                cmd = cmd & " table_avai DEFAULT (0),"
                cmd = cmd & " table_used DEFAULT (0),"
                cmd = cmd & " table_one DEFAULT ('N'),"
                cmd = cmd & " table_quid DEFAULT ('N') )"
            End If
        End If
        
        System.Windows.Forms.Application.DoEvents()
        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            Call DescribeError((ghdbc), (ghstmt))
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If
    End Function
	
	''' <summary>
	''' Adds one group of constraints to benefitlevel. Returns -1 when the statement does not return
	''' SQL_ERROR, otherwise 0.
	''' </summary>
	Function benefitlevel_constraints(ByRef ctype_Renamed As Short) As Short
        cmd = "Alter table benefitlevel "
		
		If ctype_Renamed = 3 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint fk_benlid     foreign key (benlid)     References corebio(coreid),"
			' benlmemben references membership_benefits(table_code), so pk_membership_benefits
			' must already exist.
			cmd = cmd & " constraint fk_benlmemben foreign key (benlmemben) References membership_benefits(table_code),"
			cmd = cmd & " constraint fk_benllook1  foreign key (benllook1)  References benefitlevel_lookup1(table_code),"
			cmd = cmd & " constraint fk_benllook2  foreign key (benllook2)  References benefitlevel_lookup2(table_code),"
			cmd = cmd & " constraint fk_benllook3  foreign key (benllook3)  References benefitlevel_lookup3(table_code),"
			cmd = cmd & " constraint fk_benlsource foreign key (benlsource) References source_types(table_code)"
			cmd = cmd & paren
			
		ElseIf ctype_Renamed = 1 Then 
			cmd = cmd & str_nocheck
			cmd = cmd & " CONSTRAINT ck_benldoc    CHECK (benldoc  = 'Y' or (benldoc = 'N')), "
			cmd = cmd & " CONSTRAINT ck_benlquid   CHECK (benlquid = 'Y' or (benlquid = 'N')), "
			' benlfnum may hold only '63'; the pass 2 default in both dialects must stay equal to
			' it.
			cmd = cmd & " CONSTRAINT ck_benlfnum   CHECK (benlfnum = '63'), "
			cmd = cmd & " CONSTRAINT ck_benlaccept CHECK (benlaccept in ('Y','N')),    "
			cmd = cmd & " constraint ck_benlchk1  CHECK (benlchk1 in ('Y','N')),"
			cmd = cmd & " constraint ck_benlchk2  CHECK (benlchk2 in ('Y','N')),"
			cmd = cmd & " constraint ck_benlchk3  CHECK (benlchk3 in ('Y','N')),"
			cmd = cmd & " constraint ck_benlchk4  CHECK (benlchk4 in ('Y','N')),"
			cmd = cmd & " constraint ck_benlchk5  CHECK (benlchk5 in ('Y','N')),"
			cmd = cmd & " constraint ck_benlchk6  CHECK (benlchk6 in ('Y','N')),"
			cmd = cmd & " constraint ck_benlchk7  CHECK (benlchk7 in ('Y','N')),"
			cmd = cmd & " constraint ck_benlchk8  CHECK (benlchk8 in ('Y','N')),"
			cmd = cmd & " constraint ck_benlchk9  CHECK (benlchk9 in ('Y','N')),"
			cmd = cmd & " constraint ck_benlchk10 CHECK (benlchk10 in ('Y','N')),"
			cmd = cmd & " CONSTRAINT ck_benlactive CHECK (benlactive in ('Y','N'))"
			cmd = cmd & paren
			
		ElseIf ctype_Renamed = 6 Then 
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_benefitlevel primary key " & str_nonclustered & " (benlkey)"
			cmd = cmd & paren2
			
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " CONSTRAINT df_benldoc     DEFAULT ('N')  FOR benldoc, "
                cmd = cmd & " CONSTRAINT df_benldate    DEFAULT (" & str_df_date & ")  FOR benldate, "
                cmd = cmd & " CONSTRAINT df_benluserid  DEFAULT (" & str_df_user & ")  FOR benluserid, "
                cmd = cmd & " CONSTRAINT df_benlugroup  DEFAULT (' ')  FOR benlugroup, "
                cmd = cmd & " CONSTRAINT df_benlmemb    DEFAULT (' ')  FOR benlmemb,   "
                cmd = cmd & " CONSTRAINT df_benlnumber  DEFAULT (0)    FOR benlnumber, "
                cmd = cmd & " CONSTRAINT df_benlused    DEFAULT (0)    FOR benlused,   "
                cmd = cmd & " CONSTRAINT df_benlavail   DEFAULT (0)    FOR benlavail,  "
                cmd = cmd & " CONSTRAINT df_benlvalue   DEFAULT (0)    FOR benlvalue,  "
                cmd = cmd & " CONSTRAINT df_benltvalue  DEFAULT (0)    FOR benltvalue, "
                cmd = cmd & " CONSTRAINT df_benlsource  DEFAULT (' ')  FOR benlsource, "
                cmd = cmd & " CONSTRAINT df_benlactive  DEFAULT ('N')  FOR benlactive, "
                cmd = cmd & " CONSTRAINT df_benlaccept  DEFAULT ('N')  FOR benlaccept, "
                cmd = cmd & " CONSTRAINT df_benlquid    DEFAULT ('N')  FOR benlquid,   "
                cmd = cmd & " CONSTRAINT df_benlmembky  DEFAULT (0)    FOR benlmembky, "
                cmd = cmd & " CONSTRAINT df_benlcrdate  DEFAULT (" & str_df_date & ")  FOR benlcrdate, "
                cmd = cmd & " CONSTRAINT df_benlfnum    DEFAULT ('63') FOR benlfnum, "
                cmd = cmd & " constraint df_benlyesno   DEFAULT ('N')  FOR benlyesno,"
                cmd = cmd & " constraint df_benlchk1   DEFAULT ('N') for benlchk1,"
                cmd = cmd & " constraint df_benlchk2   DEFAULT ('N') for benlchk2,"
                cmd = cmd & " constraint df_benlchk3   DEFAULT ('N') for benlchk3,"
                cmd = cmd & " constraint df_benlchk4   DEFAULT ('N') for benlchk4,"
                cmd = cmd & " constraint df_benlchk5   DEFAULT ('N') for benlchk5,"
                cmd = cmd & " constraint df_benlchk6   DEFAULT ('N') for benlchk6,"
                cmd = cmd & " constraint df_benlchk7   DEFAULT ('N') for benlchk7,"
                cmd = cmd & " constraint df_benlchk8   DEFAULT ('N') for benlchk8,"
                cmd = cmd & " constraint df_benlchk9   DEFAULT ('N') for benlchk9,"
                cmd = cmd & " constraint df_benlchk10  DEFAULT ('N') for benlchk10,"
                ' benlmemben defaults to ' ', which fk_benlmemben accepts only when
                ' membership_benefits has a ' ' code.
                cmd = cmd & " CONSTRAINT df_benlmemben  DEFAULT (' ') for benlmemben"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " benldoc     DEFAULT ('N'),"
                cmd = cmd & " benldate    DEFAULT (" & str_df_date & "),"
                cmd = cmd & " benluserid  DEFAULT (" & str_df_user & "),"
                cmd = cmd & " benlugroup  DEFAULT (' '),"
                cmd = cmd & " benlmemb    DEFAULT (' '),"
                cmd = cmd & " benlnumber  DEFAULT (0),"
                cmd = cmd & " benlused    DEFAULT (0),"
                cmd = cmd & " benlavail   DEFAULT (0),"
                cmd = cmd & " benlvalue   DEFAULT (0),"
                cmd = cmd & " benltvalue  DEFAULT (0),"
                cmd = cmd & " benlsource  DEFAULT (' '),"
                cmd = cmd & " benlquid    DEFAULT ('N'),"
                cmd = cmd & " benlmembky  DEFAULT (0),"
                cmd = cmd & " benlcrdate  DEFAULT (" & str_df_date & "),"
                cmd = cmd & " benlfnum    DEFAULT ('63'),"
                cmd = cmd & " benlactive  DEFAULT ('N'),"
                cmd = cmd & " benlaccept  DEFAULT ('N'),"
                cmd = cmd & " benlyesno  DEFAULT ('N'),"
                cmd = cmd & " benlchk1   DEFAULT ('N'),"
                cmd = cmd & " benlchk2   DEFAULT ('N'),"
                cmd = cmd & " benlchk3   DEFAULT ('N'),"
                cmd = cmd & " benlchk4   DEFAULT ('N'),"
                cmd = cmd & " benlchk5   DEFAULT ('N'),"
                cmd = cmd & " benlchk6   DEFAULT ('N'),"
                cmd = cmd & " benlchk7   DEFAULT ('N'),"
                cmd = cmd & " benlchk8   DEFAULT ('N'),"
                cmd = cmd & " benlchk9   DEFAULT ('N'),"
                cmd = cmd & " benlchk10  DEFAULT ('N'),"
                cmd = cmd & " benlmemben  DEFAULT (' '))"
            End If
        End If
        
        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
         If retcode = SQL_ERROR Then
            Call DescribeError((ghdbc), (ghstmt))
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            benefitlevel_constraints = True
        End If
	End Function
	
	''' <summary>
	''' Adds one group of constraints to subscriptionlevel. Returns -1 when the statement does not
	''' return SQL_ERROR, otherwise 0.
	''' </summary>
	Function subscriptionlevel_constraints(ByRef ctype_Renamed As Short) As Short
        cmd = " "
		cmd = cmd & "Alter table subscriptionlevel "
		
		If ctype_Renamed = 3 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint fk_sublid     foreign key (sublid)     References corebio(coreid),"
			' sublmempub references membership_publications(table_code), so pk_memb_publications
			' must already exist.
			cmd = cmd & " constraint fk_sublmempub foreign key (sublmempub) References membership_publications(table_code),"
			cmd = cmd & " constraint fk_subllook1  foreign key (subllook1)  References subscriptionlevel_lookup1(table_code),"
			cmd = cmd & " constraint fk_subllook2  foreign key (subllook2)  References subscriptionlevel_lookup2(table_code),"
			cmd = cmd & " constraint fk_subllook3  foreign key (subllook3)  References subscriptionlevel_lookup3(table_code),"
			cmd = cmd & " constraint fk_sublsource foreign key (sublsource) References source_types(table_code)"
			cmd = cmd & paren
			
		ElseIf ctype_Renamed = 1 Then 
			cmd = cmd & str_nocheck
			cmd = cmd & " CONSTRAINT ck_subldoc    CHECK (subldoc  = 'Y' or (subldoc = 'N')), "
			' sublfnum may hold only '64'; the pass 2 default gives the same value.
			cmd = cmd & " CONSTRAINT ck_sublfnum   CHECK (sublfnum = '64') ,"
			cmd = cmd & " CONSTRAINT ck_sublaccept CHECK (sublaccept in ('Y','N')),"
			cmd = cmd & " constraint ck_sublchk1  CHECK (sublchk1 in ('Y','N')),"
			cmd = cmd & " constraint ck_sublchk2  CHECK (sublchk2 in ('Y','N')),"
			cmd = cmd & " constraint ck_sublchk3  CHECK (sublchk3 in ('Y','N')),"
			cmd = cmd & " constraint ck_sublchk4  CHECK (sublchk4 in ('Y','N')),"
			cmd = cmd & " constraint ck_sublchk5  CHECK (sublchk5 in ('Y','N')),"
			cmd = cmd & " constraint ck_sublchk6  CHECK (sublchk6 in ('Y','N')),"
			cmd = cmd & " constraint ck_sublchk7  CHECK (sublchk7 in ('Y','N')),"
			cmd = cmd & " constraint ck_sublchk8  CHECK (sublchk8 in ('Y','N')),"
			cmd = cmd & " constraint ck_sublchk9  CHECK (sublchk9 in ('Y','N')),"
			cmd = cmd & " constraint ck_sublchk10 CHECK (sublchk10 in ('Y','N')),"
			cmd = cmd & " CONSTRAINT ck_sublactive CHECK (sublactive in ('Y','N'))"
			cmd = cmd & paren
			
		ElseIf ctype_Renamed = 6 Then 
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_subscriptionlevel primary key " & str_nonclustered & " (sublkey)"
			cmd = cmd & paren2
			
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " CONSTRAINT df_subldoc     DEFAULT ('N')  FOR subldoc, "
                cmd = cmd & " CONSTRAINT df_subldate    DEFAULT (" & str_df_date & ")  FOR subldate, "
                cmd = cmd & " CONSTRAINT df_subluserid  DEFAULT (" & str_df_user & ")  FOR subluserid, "
                cmd = cmd & " CONSTRAINT df_sublugroup  DEFAULT (' ')  FOR sublugroup, "
                cmd = cmd & " CONSTRAINT df_sublmemb    DEFAULT (' ')  FOR sublmemb,   "
                cmd = cmd & " CONSTRAINT df_subltsubsc  DEFAULT (0)    FOR subltsubsc, "
                cmd = cmd & " CONSTRAINT df_sublused    DEFAULT (0)    FOR sublused,   "
                cmd = cmd & " CONSTRAINT df_sublavail   DEFAULT (0)    FOR sublavail,  "
                cmd = cmd & " CONSTRAINT df_sublvalue   DEFAULT (0)    FOR sublvalue,  "
                cmd = cmd & " CONSTRAINT df_subltvalue  DEFAULT (0)    FOR subltvalue, "
                cmd = cmd & " CONSTRAINT df_sublsource  DEFAULT (' ')  FOR sublsource, "
                cmd = cmd & " CONSTRAINT df_sublmembky  DEFAULT (0)    FOR sublmembky, "
                cmd = cmd & " CONSTRAINT df_sublcrdate  DEFAULT (" & str_df_date & ")  FOR sublcrdate, "
                cmd = cmd & " CONSTRAINT df_sublfnum    DEFAULT ('64') FOR sublfnum, "
                cmd = cmd & " CONSTRAINT df_sublactive  DEFAULT ('N') FOR sublactive,"
                cmd = cmd & " CONSTRAINT df_sublaccept  DEFAULT ('N') FOR sublaccept,"
                cmd = cmd & " CONSTRAINT df_sublyesno  DEFAULT ('N') FOR sublyesno,"
                cmd = cmd & " constraint df_sublchk1   DEFAULT ('N') for sublchk1,"
                cmd = cmd & " constraint df_sublchk2   DEFAULT ('N') for sublchk2,"
                cmd = cmd & " constraint df_sublchk3   DEFAULT ('N') for sublchk3,"
                cmd = cmd & " constraint df_sublchk4   DEFAULT ('N') for sublchk4,"
                cmd = cmd & " constraint df_sublchk5   DEFAULT ('N') for sublchk5,"
                cmd = cmd & " constraint df_sublchk6   DEFAULT ('N') for sublchk6,"
                cmd = cmd & " constraint df_sublchk7   DEFAULT ('N') for sublchk7,"
                cmd = cmd & " constraint df_sublchk8   DEFAULT ('N') for sublchk8,"
                cmd = cmd & " constraint df_sublchk9   DEFAULT ('N') for sublchk9,"
                cmd = cmd & " constraint df_sublchk10  DEFAULT ('N') for sublchk10,"
                ' sublmempub defaults to ' ', which fk_sublmempub accepts only when
                ' membership_publications has a ' ' code.
                cmd = cmd & " CONSTRAINT df_sublmempub  DEFAULT (' ') for sublmempub"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " subldoc     DEFAULT ('N'),"
                cmd = cmd & " subldate    DEFAULT (" & str_df_date & "),"
                cmd = cmd & " subluserid  DEFAULT (" & str_df_user & "),"
                cmd = cmd & " sublugroup  DEFAULT (' '),"
                cmd = cmd & " sublmemb    DEFAULT (' '),"
                cmd = cmd & " subltsubsc  DEFAULT (0),"
                cmd = cmd & " sublused    DEFAULT (0),"
                cmd = cmd & " sublavail   DEFAULT (0),"
                cmd = cmd & " sublvalue   DEFAULT (0),"
                cmd = cmd & " subltvalue  DEFAULT (0),"
                cmd = cmd & " sublsource  DEFAULT (' '),"
                cmd = cmd & " sublmembky  DEFAULT (0),"
                cmd = cmd & " sublcrdate  DEFAULT (" & str_df_date & "),"
                cmd = cmd & " sublfnum    DEFAULT ('64'),"
                cmd = cmd & " sublactive  DEFAULT ('N'),"
                cmd = cmd & " sublaccept  DEFAULT ('N'),"
                cmd = cmd & " sublyesno   DEFAULT ('N'),"
                cmd = cmd & " sublchk1   DEFAULT ('N'),"
                cmd = cmd & " sublchk2   DEFAULT ('N'),"
                cmd = cmd & " sublchk3   DEFAULT ('N'),"
                cmd = cmd & " sublchk4   DEFAULT ('N'),"
                cmd = cmd & " sublchk5   DEFAULT ('N'),"
                cmd = cmd & " sublchk6   DEFAULT ('N'),"
                cmd = cmd & " sublchk7   DEFAULT ('N'),"
                cmd = cmd & " sublchk8   DEFAULT ('N'),"
                cmd = cmd & " sublchk9   DEFAULT ('N'),"
                cmd = cmd & " sublchk10  DEFAULT ('N'),"
                cmd = cmd & " sublmempub  DEFAULT (' '))"
            End If
        End If
        
        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
         If retcode = SQL_ERROR Then
            Call DescribeError((ghdbc), (ghstmt))
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            subscriptionlevel_constraints = True
        End If
	End Function
	
	''' <summary>
	''' Adds one group of constraints to membership_type, the table that membership,
	''' membership_benefits and membership_publications reference through mem_code. Its pass 6 must
	''' run before their pass 3. The return value is never assigned, so it is always 0.
	''' </summary>
	Function membership_type_constraints(ByRef ctype_Renamed As Short) As Short
        cmd = "Alter table membership_type "
		
		If ctype_Renamed = 3 Then
			cmd = cmd & str_nocheck
			' fk_mem_class needs pk_memb_classification on membership_classification(table_code)
			' to exist first.
			cmd = cmd & " constraint fk_mem_class foreign key (mem_class) References membership_classification(table_code)"
			cmd = cmd & paren
		ElseIf ctype_Renamed = 1 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " CONSTRAINT ck_mem_struct  CHECK (mem_struct in ('P','S')),"
			' The pass 2 default 'RF' must stay in this list, or inserts that omit mem_renew fail
			' the check.
			cmd = cmd & " CONSTRAINT ck_mem_renew   CHECK (mem_renew in ('RE','CE','RF','CF','RS','CS','FE','RW','RB')),    "
			cmd = cmd & " CONSTRAINT ck_mem_actv    CHECK (mem_actv in ('Y','N')), "
			cmd = cmd & " CONSTRAINT ck_mem_benflg  CHECK (mem_benflg in ('Y','N')), "
			cmd = cmd & " CONSTRAINT ck_mem_benopt  CHECK (mem_benopt in ('Y','N')), "
			cmd = cmd & " CONSTRAINT ck_mem_pubflg  CHECK (mem_pubflg in ('Y','N')), "
			cmd = cmd & " CONSTRAINT ck_mem_pubopt  CHECK (mem_pubopt in ('Y','N')), "
			cmd = cmd & " CONSTRAINT ck_mem_match   CHECK (mem_match in ('Y','N')),"
			cmd = cmd & " CONSTRAINT ck_mem_lifefl  CHECK (mem_lifefl in ('Y','N')),"
            ' The mem_fymnth check is added only for SQL Server because convert(integer, ...) is
            ' T-SQL; Oracle's CONVERT changes character sets and would reject this form. With the
            ' default '01' the check computes 1, inside 1 to 12. A mem_fymnth that is not numeric
            ' raises a conversion error on SQL Server rather than simply failing the check.
            If Form1.DefInstance.Option1(3).Checked = True Then
                ' Both the line before and this item end with a comma, so the list stays valid
                ' with or without this item. mem_pledge must stay last because it carries no comma
                ' before paren.
                cmd = cmd & " CONSTRAINT ck_mem_fymnth  CHECK (convert(integer,mem_fymnth) between 1 and 12),"
            End If
			
            ' mem_pledge defaults to '1', which must stay in this list.
            cmd = cmd & " CONSTRAINT ck_mem_pledge  CHECK (mem_pledge in ('1','2','3'))"
			cmd = cmd & paren
			
		ElseIf ctype_Renamed = 6 Then 
			cmd = cmd & str_nocheck
            ' The SQL Server form puts the comma straight after the key; the Oracle form adds
            ' USING INDEX tablespace first, so its comma follows the tablespace name.
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & " constraint pk_membership_type primary key " & str_nonclustered & " (mem_code), "
            Else
                cmd = cmd & " constraint pk_membership_type primary key " & str_nonclustered & " (mem_code)"
                ' Text2 is trimmed and spliced in unquoted, so it must hold a bare tablespace
                ' name.
                cmd = cmd & " USING INDEX tablespace " & Trim(Form1.DefInstance.Text2.Text) & ","
            End If
			' The primary key and this unique key are added in one statement; duplicate mem_code
			' or mem_level values already present make both fail.
			cmd = cmd & " constraint uq_mem_level UNIQUE " & str_nonclustered & " (mem_level)"
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			If Form1.DefInstance.Option1(3).Checked = True Then
				cmd = cmd & str_nocheck
				cmd = cmd & " CONSTRAINT df_mem_type DEFAULT (' ') for mem_type,"
				cmd = cmd & " CONSTRAINT df_mem_amt1 DEFAULT (0) for mem_amt1,"
				cmd = cmd & " CONSTRAINT df_mem_amt2 DEFAULT (0) for mem_amt2,"
				cmd = cmd & " CONSTRAINT df_mem_mgp1 DEFAULT (67108863) for mem_mgp1,"
				cmd = cmd & " CONSTRAINT df_mem_mgp2 DEFAULT (67108863) for mem_mgp2,"
				cmd = cmd & " CONSTRAINT df_mem_agp1 DEFAULT (67108863) for mem_agp1,"
				cmd = cmd & " CONSTRAINT df_mem_agp2 DEFAULT (67108863) for mem_agp2,"
				cmd = cmd & " CONSTRAINT df_mem_date DEFAULT (" & str_df_date & ") for mem_date,"
				cmd = cmd & " CONSTRAINT df_mem_user DEFAULT (" & str_df_user & ") for mem_user,"
				cmd = cmd & " CONSTRAINT df_mem_ugrp DEFAULT (' ') for mem_ugrp,"
				cmd = cmd & " CONSTRAINT df_mem_actv DEFAULT ('N') for mem_actv,"
				cmd = cmd & " CONSTRAINT df_mem_benflg DEFAULT ('N') for mem_benflg,"
				cmd = cmd & " CONSTRAINT df_mem_benopt DEFAULT ('N') for mem_benopt,"
				cmd = cmd & " CONSTRAINT df_mem_pubflg DEFAULT ('N') for mem_pubflg,"
				cmd = cmd & " CONSTRAINT df_mem_pubopt DEFAULT ('N') for mem_pubopt,"
				cmd = cmd & " CONSTRAINT df_mem_struct DEFAULT ('P') for mem_struct,"
				cmd = cmd & " CONSTRAINT df_mem_maxamt DEFAULT (0) for mem_maxamt,"
				cmd = cmd & " CONSTRAINT df_mem_minamt DEFAULT (0) for mem_minamt,"
				cmd = cmd & " CONSTRAINT df_mem_deduct DEFAULT (0) for mem_deduct,"
				cmd = cmd & " CONSTRAINT df_mem_class  DEFAULT (' ') for mem_class,"
				cmd = cmd & " CONSTRAINT df_mem_durat  DEFAULT (12) for mem_durat,"
				cmd = cmd & " CONSTRAINT df_mem_lapse  DEFAULT (0) for mem_lapse,"
				cmd = cmd & " CONSTRAINT df_mem_rejoin DEFAULT (0) for mem_rejoin,"
				cmd = cmd & " CONSTRAINT df_mem_renew  DEFAULT ('RF') for mem_renew,"
				cmd = cmd & " CONSTRAINT df_mem_numcrd DEFAULT (1) for mem_numcrd,"
				cmd = cmd & " CONSTRAINT df_mem_match  DEFAULT ('N')for mem_match,"
				' Stored as the text '01'; the SQL Server check converts it to 1.
				cmd = cmd & " CONSTRAINT df_mem_fymnth DEFAULT ('01') FOR mem_fymnth,"
				cmd = cmd & " CONSTRAINT df_mem_lifefl DEFAULT ('N') for mem_lifefl,"
				cmd = cmd & " CONSTRAINT df_mem_pledge DEFAULT ('1') for mem_pledge"
			Else
				cmd = cmd & "MODIFY ("
				cmd = cmd & " mem_type   DEFAULT (' '),"
				cmd = cmd & " mem_amt1   DEFAULT (0),"
				cmd = cmd & " mem_amt2   DEFAULT (0),"
				cmd = cmd & " mem_mgp1   DEFAULT (67108863),"
				cmd = cmd & " mem_mgp2   DEFAULT (67108863),"
				cmd = cmd & " mem_agp1   DEFAULT (67108863),"
				cmd = cmd & " mem_agp2   DEFAULT (67108863),"
				cmd = cmd & " mem_date   DEFAULT (" & str_df_date & "),"
				cmd = cmd & " mem_user   DEFAULT (" & str_df_user & "),"
				cmd = cmd & " mem_ugrp   DEFAULT (' '),"
				cmd = cmd & " mem_actv   DEFAULT ('N'),"
				cmd = cmd & " mem_benflg DEFAULT ('N'),"
				cmd = cmd & " mem_benopt DEFAULT ('N'),"
				cmd = cmd & " mem_pubflg DEFAULT ('N'),"
				cmd = cmd & " mem_pubopt DEFAULT ('N'),"
				cmd = cmd & " mem_struct DEFAULT ('P'),"
				cmd = cmd & " mem_maxamt DEFAULT (0),"
				cmd = cmd & " mem_minamt DEFAULT (0),"
				cmd = cmd & " mem_deduct DEFAULT (0),"
				cmd = cmd & " mem_class  DEFAULT (' '),"
				cmd = cmd & " mem_durat  DEFAULT (12),"
				cmd = cmd & " mem_lapse  DEFAULT (0),"
				cmd = cmd & " mem_rejoin DEFAULT (0),"
				cmd = cmd & " mem_renew  DEFAULT ('RF'),"
				cmd = cmd & " mem_numcrd DEFAULT (1) ,"
				cmd = cmd & " mem_match  DEFAULT ('N'),"
				cmd = cmd & " mem_fymnth DEFAULT ('01'),"
				cmd = cmd & " mem_lifefl DEFAULT ('N'),"
				cmd = cmd & " mem_pledge DEFAULT ('1') ) "
			End If
		End If
		
        System.Windows.Forms.Application.DoEvents()
        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            Call DescribeError((ghdbc), (ghstmt))
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If
    End Function
    ''' <summary>
    ''' Adds one group of constraints to membership_benefits. The return value is never assigned, so
    ''' it is always 0.
    ''' </summary>
    Function membership_benefits_constraints(ByRef ctype_Renamed As Short) As Short
        cmd = " "
        cmd = cmd & "Alter table membership_benefits "
		
		If ctype_Renamed = 3 Then
			cmd = cmd & str_nocheck
			' Suffix 1 keeps these names apart from fk_table_memb2 and fk_table_sol2 on
			' membership_publications; both need pk_membership_type and the solicitations key to
			' exist first.
			cmd = cmd & " constraint fk_table_memb1   foreign key (table_memb)    References membership_type(mem_code),"
			cmd = cmd & " constraint fk_table_sol1    foreign key (table_sol)    References solicitations(sol_code)"
			cmd = cmd & paren
		ElseIf ctype_Renamed = 1 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " CONSTRAINT ck_membership_benefits_quid CHECK (table_quid in ('Y','N')),"
			' table_flag allows only 'S' or 'O', and the pass 2 default is 'S'.
			cmd = cmd & " CONSTRAINT ck_membership_benefits_flag CHECK (table_flag in ('S','O')),"
			cmd = cmd & " CONSTRAINT ck_membership_benefits_one  CHECK (table_one in ('Y','N')),"
			cmd = cmd & " CONSTRAINT ck_membership_benefits_actv CHECK (table_actv in ('Y','N')) "
			cmd = cmd & paren			
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_membership_benefits primary key " & str_nonclustered & " (table_code) "
			cmd = cmd & paren2			
		ElseIf ctype_Renamed = 2 Then
			If Form1.DefInstance.Option1(3).Checked = True Then
				cmd = cmd & str_nocheck
				cmd = cmd & " CONSTRAINT df_membership_benefits_type DEFAULT (' ') for table_type,"
				cmd = cmd & " CONSTRAINT df_membership_benefits_amt1 DEFAULT (0) for table_amt1,"
				cmd = cmd & " CONSTRAINT df_membership_benefits_amt2 DEFAULT (0) for table_amt2,"
				cmd = cmd & " CONSTRAINT df_membership_benefits_mgp1 DEFAULT (67108863) for table_mgp1,"
				cmd = cmd & " CONSTRAINT df_membership_benefits_mgp2 DEFAULT (67108863) for table_mgp2,"
				cmd = cmd & " CONSTRAINT df_membership_benefits_agp1 DEFAULT (67108863) for table_agp1,"
				cmd = cmd & " CONSTRAINT df_membership_benefits_agp2 DEFAULT (67108863) for table_agp2,"
				cmd = cmd & " CONSTRAINT df_membership_benefits_date DEFAULT (" & str_df_date & ") for table_date,"
				cmd = cmd & " CONSTRAINT df_membership_benefits_user DEFAULT (" & str_df_user & ") for table_user,"
				cmd = cmd & " CONSTRAINT df_membership_benefits_ugrp DEFAULT (' ') for table_ugrp,"
				cmd = cmd & " CONSTRAINT df_membership_benefits_actv DEFAULT ('N') for table_actv,"
				cmd = cmd & " CONSTRAINT df_membership_benefits_quid DEFAULT ('N') for table_quid,"
				' table_memb and table_sol default to ' ', so inserts that omit them need ' ' rows
				' in membership_type and solicitations while the foreign keys are enforced.
				cmd = cmd & " CONSTRAINT df_membership_benefits_memb DEFAULT (' ') for table_memb,"
				cmd = cmd & " CONSTRAINT df_membership_benefits_ben  DEFAULT (' ') for table_ben,"
				cmd = cmd & " CONSTRAINT df_membership_benefits_vben DEFAULT (0) for table_vben,"
				cmd = cmd & " CONSTRAINT df_membership_benefits_nben DEFAULT (0) for table_nben,"
				cmd = cmd & " CONSTRAINT df_membership_benefits_tben DEFAULT (0) for table_tben,"
				cmd = cmd & " CONSTRAINT df_membership_benefits_sol  DEFAULT (' ') for table_sol,"
				cmd = cmd & " CONSTRAINT df_membership_benefits_one  DEFAULT ('N') for table_one,"
				cmd = cmd & " CONSTRAINT df_membership_benefits_flag DEFAULT ('S') for table_flag"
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
				cmd = cmd & " table_actv DEFAULT ('N'),"
				cmd = cmd & " table_quid DEFAULT ('N'),"
				cmd = cmd & " table_memb DEFAULT (' '),"
				cmd = cmd & " table_ben  DEFAULT (' '),"
				cmd = cmd & " table_vben DEFAULT (0),"
				cmd = cmd & " table_nben DEFAULT (0),"
				cmd = cmd & " table_tben DEFAULT (0),"
				cmd = cmd & " table_sol  DEFAULT (' '),"
				cmd = cmd & " table_one  DEFAULT ('N'),"
				cmd = cmd & " table_flag DEFAULT ('S') )"
			End If
		End If
		
        System.Windows.Forms.Application.DoEvents()
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            Call DescribeError((ghdbc), (ghstmt))
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
	End Function
	
	''' <summary>
	''' Adds one group of constraints to publication_name. There are no foreign keys, and the return
	''' value is never assigned, so it is always 0.
	''' </summary>
	Function publication_name_constraints(ByRef ctype_Renamed As Short) As Short
        cmd = " "
		cmd = cmd & "Alter table publication_name "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then 
			cmd = cmd & str_nocheck
			cmd = cmd & " CONSTRAINT ck_publication_name_one CHECK (table_one in ('Y','N')),"
			cmd = cmd & " CONSTRAINT ck_publication_name_actv CHECK (table_actv in ('Y','N')) "
			cmd = cmd & paren
			
		ElseIf ctype_Renamed = 6 Then 
			cmd = cmd & str_nocheck
			' subscription's fk_subpublica references this key, so it must be added before that
			' pass 3.
			cmd = cmd & " constraint pk_publication_name primary key " & str_nonclustered & " (table_code) "
			cmd = cmd & paren2
			
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " CONSTRAINT df_publication_name_type DEFAULT (' ') for table_type,"
                cmd = cmd & " CONSTRAINT df_publication_name_amt1 DEFAULT (0) for table_amt1,"
                cmd = cmd & " CONSTRAINT df_publication_name_amt2 DEFAULT (0) for table_amt2,"
                cmd = cmd & " CONSTRAINT df_publication_name_mgp1 DEFAULT (67108863) for table_mgp1,"
                cmd = cmd & " CONSTRAINT df_publication_name_mgp2 DEFAULT (67108863) for table_mgp2,"
                cmd = cmd & " CONSTRAINT df_publication_name_agp1 DEFAULT (67108863) for table_agp1,"
                cmd = cmd & " CONSTRAINT df_publication_name_agp2 DEFAULT (67108863) for table_agp2,"
                cmd = cmd & " CONSTRAINT df_publication_name_date DEFAULT (" & str_df_date & ") for table_date,"
                cmd = cmd & " CONSTRAINT df_publication_name_user DEFAULT (" & str_df_user & ") for table_user,"
                cmd = cmd & " CONSTRAINT df_publication_name_ugrp DEFAULT (' ') for table_ugrp,"
                cmd = cmd & " CONSTRAINT df_publication_name_actv DEFAULT ('N') for table_actv,"
                ' This default is named df_publication_name_valu although it sets table_rate;
                ' dropping it on SQL Server needs that name.
                cmd = cmd & " CONSTRAINT df_publication_name_valu DEFAULT (0) for table_rate,"
                cmd = cmd & " CONSTRAINT df_publication_name_avai DEFAULT (0) for table_avai,"
                cmd = cmd & " CONSTRAINT df_publication_name_one DEFAULT ('N') for table_one,"
                cmd = cmd & " CONSTRAINT df_publication_name_used DEFAULT (0) for table_used"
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
                cmd = cmd & " table_actv DEFAULT ('N'),"
                cmd = cmd & " table_rate DEFAULT (0),"
                cmd = cmd & " table_avai DEFAULT (0),"
                cmd = cmd & " table_one  DEFAULT ('N'),"
                cmd = cmd & " table_used DEFAULT (0) )"
            End If
        End If
        
        System.Windows.Forms.Application.DoEvents()
        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            Call DescribeError((ghdbc), (ghstmt))
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If
    End Function
    ''' <summary>
    ''' Adds one group of constraints to subscription. The return value is never assigned, so it is
    ''' always 0.
    ''' </summary>
    Function subscription_constraints(ByRef ctype_Renamed As Short) As Short
        cmd = " Alter table subscription "
		
		If ctype_Renamed = 3 Then
			cmd = cmd & str_nocheck
            cmd = cmd & " constraint fk_subid      foreign key (subid)      References corebio(coreid),"
			' subpublica references publication_name(table_code), so pk_publication_name must
			' already exist.
			cmd = cmd & " constraint fk_subpublica foreign key (subpublica) References publication_name(table_code),"
			cmd = cmd & " constraint fk_sublook1   foreign key (sublook1)   References subscription_lookup1(table_code),"
			cmd = cmd & " constraint fk_sublook2   foreign key (sublook2)   References subscription_lookup2(table_code),"
			cmd = cmd & " constraint fk_sublook3   foreign key (sublook3)   References subscription_lookup3(table_code),"
			cmd = cmd & " constraint fk_subsource  foreign key (subsource)  References source_types(table_code)"
			cmd = cmd & paren
			
		ElseIf ctype_Renamed = 1 Then 
			cmd = cmd & str_nocheck
            cmd = cmd & " CONSTRAINT ck_subdoc    CHECK (subdoc = 'Y' or (subdoc = 'N')), "
			cmd = cmd & " CONSTRAINT ck_subaccept CHECK (subaccept = 'Y' or (subaccept = 'N')), "
			cmd = cmd & " CONSTRAINT ck_subactive CHECK (subactive = 'Y' or (subactive = 'N')), "
			cmd = cmd & " constraint ck_subchk1  CHECK (subchk1 in ('Y','N')),"
			cmd = cmd & " constraint ck_subchk2  CHECK (subchk2 in ('Y','N')),"
			cmd = cmd & " constraint ck_subchk3  CHECK (subchk3 in ('Y','N')),"
			cmd = cmd & " constraint ck_subchk4  CHECK (subchk4 in ('Y','N')),"
			cmd = cmd & " constraint ck_subchk5  CHECK (subchk5 in ('Y','N')),"
			cmd = cmd & " constraint ck_subchk6  CHECK (subchk6 in ('Y','N')),"
			cmd = cmd & " constraint ck_subchk7  CHECK (subchk7 in ('Y','N')),"
			cmd = cmd & " constraint ck_subchk8  CHECK (subchk8 in ('Y','N')),"
			cmd = cmd & " constraint ck_subchk9  CHECK (subchk9 in ('Y','N')),"
			cmd = cmd & " constraint ck_subchk10 CHECK (subchk10 in ('Y','N')),"
			' subfnum may hold only '39'; the pass 2 default in both dialects must stay equal to
			' it.
			cmd = cmd & " CONSTRAINT ck_subfnum   CHECK (subfnum = '39') "
			cmd = cmd & paren
			
		ElseIf ctype_Renamed = 6 Then 
			cmd = cmd & str_nocheck
            cmd = cmd & " constraint pk_subscription primary key " & str_nonclustered & " (subkey)"
			cmd = cmd & paren2
			
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = cmd & str_nocheck
                cmd = cmd & " CONSTRAINT df_subdoc     DEFAULT ('N')  FOR subdoc, "
                cmd = cmd & " CONSTRAINT df_subdate    DEFAULT (" & str_df_date & ")    FOR subdate, "
                cmd = cmd & " CONSTRAINT df_subuserid  DEFAULT (" & str_df_user & ")    FOR subuserid, "
                cmd = cmd & " CONSTRAINT df_subugroup  DEFAULT (' ')  FOR subugroup, "
                ' subpublica and subsource default to ' ', which the pass 3 foreign keys accept
                ' only when publication_name and source_types have a ' ' row.
                cmd = cmd & " CONSTRAINT df_subpublica DEFAULT (' ')  FOR subpublica, "
                cmd = cmd & " CONSTRAINT df_subissues  DEFAULT (0)    FOR subissues, "
                cmd = cmd & " CONSTRAINT df_subsource  DEFAULT (' ')  FOR subsource, "
                cmd = cmd & " CONSTRAINT df_submembkey DEFAULT (0)    FOR submembkey, "
                cmd = cmd & " CONSTRAINT df_subcrdate  DEFAULT (" & str_df_date & ")    FOR subcrdate, "
                cmd = cmd & " CONSTRAINT df_subfnum    DEFAULT ('39')  FOR subfnum, "
                cmd = cmd & " CONSTRAINT df_submemb    DEFAULT (' ')   FOR submemb, "
                cmd = cmd & " CONSTRAINT df_submembid  DEFAULT (' ')   FOR submembid, "
                cmd = cmd & " CONSTRAINT df_subsublky  DEFAULT (0)     FOR subsublky, "
                cmd = cmd & " CONSTRAINT df_subaccept  DEFAULT ('N')   FOR subaccept, "
                cmd = cmd & " CONSTRAINT df_subactive  DEFAULT ('N')   FOR subactive, "
                cmd = cmd & " constraint df_subyesno   DEFAULT ('N')   FOR subyesno,"
                cmd = cmd & " constraint df_subchk1   DEFAULT ('N') for subchk1,"
                cmd = cmd & " constraint df_subchk2   DEFAULT ('N') for subchk2,"
                cmd = cmd & " constraint df_subchk3   DEFAULT ('N') for subchk3,"
                cmd = cmd & " constraint df_subchk4   DEFAULT ('N') for subchk4,"
                cmd = cmd & " constraint df_subchk5   DEFAULT ('N') for subchk5,"
                cmd = cmd & " constraint df_subchk6   DEFAULT ('N') for subchk6,"
                cmd = cmd & " constraint df_subchk7   DEFAULT ('N') for subchk7,"
                cmd = cmd & " constraint df_subchk8   DEFAULT ('N') for subchk8,"
                cmd = cmd & " constraint df_subchk9   DEFAULT ('N') for subchk9,"
                cmd = cmd & " constraint df_subchk10  DEFAULT ('N') for subchk10,"
                cmd = cmd & " CONSTRAINT df_subaccptdt DEFAULT (" & str_df_date & ") FOR subaccptdt"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " subdoc     DEFAULT ('N') ,"
                cmd = cmd & " subdate    DEFAULT (" & str_df_date & "),"
                cmd = cmd & " subuserid  DEFAULT (" & str_df_user & ") ,"
                cmd = cmd & " subugroup  DEFAULT (' '),"
                cmd = cmd & " subpublica DEFAULT (' '),"
                cmd = cmd & " subissues  DEFAULT (0)  ,"
                cmd = cmd & " subsource  DEFAULT (' '),"
                cmd = cmd & " submembkey DEFAULT (0)  ,"
                cmd = cmd & " subcrdate  DEFAULT (" & str_df_date & ") ,"
                cmd = cmd & " subfnum    DEFAULT ('39'),"
                cmd = cmd & " submemb    DEFAULT (' '),"
                cmd = cmd & " submembid  DEFAULT (' '),"
                cmd = cmd & " subsublky  DEFAULT (0),"
                cmd = cmd & " subaccept  DEFAULT ('N'),"
                cmd = cmd & " subactive  DEFAULT ('N'),"
                cmd = cmd & " subyesno   DEFAULT ('N'),"
                cmd = cmd & " subchk1   DEFAULT ('N'),"
                cmd = cmd & " subchk2   DEFAULT ('N'),"
                cmd = cmd & " subchk3   DEFAULT ('N'),"
                cmd = cmd & " subchk4   DEFAULT ('N'),"
                cmd = cmd & " subchk5   DEFAULT ('N'),"
                cmd = cmd & " subchk6   DEFAULT ('N'),"
                cmd = cmd & " subchk7   DEFAULT ('N'),"
                cmd = cmd & " subchk8   DEFAULT ('N'),"
                cmd = cmd & " subchk9   DEFAULT ('N'),"
                cmd = cmd & " subchk10  DEFAULT ('N'),"
                cmd = cmd & " subaccptdt DEFAULT (" & str_df_date & ")"
                cmd = cmd & " )"
            End If
        End If
        
        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call DescribeError((ghdbc), (ghstmt))
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If
    End Function
End Module
