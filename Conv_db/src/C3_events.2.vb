' Adds constraints to the speaker, item_color and event tables by building one ALTER TABLE
' statement per call and running it over ODBC. The ctype argument picks the kind: 1 builds check
' constraints, 2 column defaults, 6 the primary key, and 3 foreign keys for speaker and event. The
' text builds up in the module-level cmd string from fixed clauses and shared fragments such as
' str_nocheck, paren, paren2, str_nonclustered, str_df_date and str_df_user. It then goes to
' SQLExecDirect on the shared ghstmt handle. Option1(3) on Form1 chooses the SQL form for defaults
' and, for event, for the primary key. Because cmd, ghstmt and retcode are shared, calls must run
' one at a time.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module c3_events
	
	''' <summary>
	''' Builds the speaker statement for the chosen ctype and executes it. A ctype other than 1, 2,
	''' 3 or 6 adds no clause, so the bare "Alter table speaker " prefix is sent as it stands. The
	''' declared Short result is never assigned in the body.
	''' </summary>
	Public Function speaker_constraints(ByRef ctype_Renamed As Short) As Short
		
		' Assigning instead of appending discards whatever statement a previous call left in the
		' shared cmd.
		cmd = "Alter table speaker "
		
		If ctype_Renamed = 3 Then
			'DELETE
			cmd = cmd & str_nocheck
			
			' Every foreign key clause except the last ends with a comma. A key added to this list
			' needs a comma, and the final clause must stay without one.
			cmd = cmd & " constraint fk_spkrstate  foreign  key (spkrstate)  References places(table_code),"
			cmd = cmd & " constraint fk_spkrequip1 foreign  key (spkrequip1) References equipment(table_code),"
			cmd = cmd & " constraint fk_spkrequip2 foreign  key (spkrequip2) References equipment(table_code),"
			cmd = cmd & " constraint fk_spkrequip3 foreign  key (spkrequip3) References equipment(table_code),"
			cmd = cmd & " constraint fk_spkrlook1  foreign  key (spkrlook1)  References speaker_lookup1(table_code),"
			cmd = cmd & " constraint fk_spkrlook2  foreign  key (spkrlook2)  References speaker_lookup2(table_code),"
			cmd = cmd & " constraint fk_spkrlook3  foreign  key (spkrlook3)  References speaker_lookup3(table_code),"
			' Country codes are checked against countries.table_code, the same table the event
			' foreign keys use for evntcntry.
			cmd = cmd & " constraint fk_spkrcntry  foreign  key (spkrcntry)  References countries(table_code)"
			' The check and foreign key lists are closed with paren, while the primary key branch
			' uses paren2.
			cmd = cmd & paren
			
		ElseIf ctype_Renamed = 1 Then 
			'CHECK
			cmd = cmd & str_nocheck
			
			' The check clauses are comma-separated, and the list ends at ck_spkrfnum, which has
			' no trailing comma before paren.
			cmd = cmd & " CONSTRAINT ck_spkrlnkky       CHECK (spkrlnkky > 0),"
			
			' Flag columns accept only 'Y' or 'N'. The default branch gives each of these flags
			' 'N', so rows that rely on the defaults pass these checks.
			cmd = cmd & " CONSTRAINT ck_spkrothrfl      CHECK (spkrothrfl in ('Y','N')),"
			cmd = cmd & " CONSTRAINT ck_spkryesno       CHECK (spkryesno in ('Y','N')),"
			
			cmd = cmd & " constraint ck_spkrchk1  CHECK (spkrchk1 in ('Y','N')),"
			cmd = cmd & " constraint ck_spkrchk2  CHECK (spkrchk2 in ('Y','N')),"
			cmd = cmd & " constraint ck_spkrchk3  CHECK (spkrchk3 in ('Y','N')),"
			cmd = cmd & " constraint ck_spkrchk4  CHECK (spkrchk4 in ('Y','N')),"
			cmd = cmd & " constraint ck_spkrchk5  CHECK (spkrchk5 in ('Y','N')),"
			cmd = cmd & " constraint ck_spkrchk6  CHECK (spkrchk6 in ('Y','N')),"
			cmd = cmd & " constraint ck_spkrchk7  CHECK (spkrchk7 in ('Y','N')),"
			cmd = cmd & " constraint ck_spkrchk8  CHECK (spkrchk8 in ('Y','N')),"
			cmd = cmd & " constraint ck_spkrchk9  CHECK (spkrchk9 in ('Y','N')),"
			cmd = cmd & " constraint ck_spkrchk10 CHECK (spkrchk10 in ('Y','N')),"
			
			' The fixed value '67' must match the '67' default set for spkrfnum in both default
			' forms. If one of them changes, the others must change with it, or rows using the
			' default would fail the check.
			cmd = cmd & " CONSTRAINT ck_spkrfnum        CHECK (spkrfnum = '67') "
			
			cmd = cmd & paren
			
			
		ElseIf ctype_Renamed = 6 Then 
			'PRIMARY_KEY
			
			cmd = cmd & str_nocheck
			
			' The key is built on spkrkey with the str_nonclustered fragment placed between
			' "primary key" and the column list.
			cmd = cmd & " constraint pk_speaker primary key " & str_nonclustered & " (spkrkey) "
			
			cmd = cmd & paren2
			
		ElseIf ctype_Renamed = 2 Then 
			
			'DEFAULT
			If Form1.DefInstance.Option1(3).Checked Then
				
				' When Option1(3) is checked, each default is added as its own named CONSTRAINT
				' ... DEFAULT ... FOR clause. When it is not, the Else branch sets every default
				' inside a single MODIFY ( ... ) list.
				cmd = cmd & str_nocheck
				
				' The columns given defaults here match, column for column, the MODIFY list in the
				' Else branch. A column added to one form must also be added to the other.
				cmd = cmd & " CONSTRAINT df_spkrdoc    DEFAULT ('N')                  FOR spkrdoc, "
				
				' str_df_date and str_df_user are placed inside the parentheses as given, so each
				' must already be a valid default expression in the target SQL form.
				cmd = cmd & " CONSTRAINT df_spkrdate   DEFAULT (" & str_df_date & ")  FOR spkrdate, "
				cmd = cmd & " CONSTRAINT df_spkruserid DEFAULT (" & str_df_user & ")  FOR spkruserid, "
				
				cmd = cmd & " CONSTRAINT df_spkrugroup DEFAULT (' ')                  FOR spkrugroup, "
				cmd = cmd & " CONSTRAINT df_spkrevncd  DEFAULT (' ')                  FOR spkrevncd, "
				cmd = cmd & " CONSTRAINT df_spkrid     DEFAULT (' ')                  FOR spkrid, "
				
				cmd = cmd & " CONSTRAINT df_spkrequip1 DEFAULT (' ')                  FOR spkrequip1,"
				cmd = cmd & " CONSTRAINT df_spkrequip2 DEFAULT (' ')                  FOR spkrequip2,"
				cmd = cmd & " CONSTRAINT df_spkrequip3 DEFAULT (' ')                  FOR spkrequip3,"
				cmd = cmd & " CONSTRAINT df_spkrcntry  DEFAULT (' ')                  FOR spkrcntry,"
				
				cmd = cmd & " CONSTRAINT df_spkryesno  DEFAULT ('N')                  FOR spkryesno,"
				' The '67' default matches the ck_spkrfnum check, so rows inserted without
				' spkrfnum satisfy that check.
				cmd = cmd & " CONSTRAINT df_spkrfnum   DEFAULT ('67')                 FOR spkrfnum, "
				
				cmd = cmd & " CONSTRAINT df_spkrothrfl DEFAULT ('N')                  FOR spkrothrfl, "
				
				cmd = cmd & " CONSTRAINT df_spkrlnkfl  DEFAULT (' ')                  FOR spkrlnkfl,"
				cmd = cmd & " CONSTRAINT df_spkrlnkky  DEFAULT (0)                    FOR spkrlnkky,"
				
				
				
				cmd = cmd & " constraint df_spkrchk1   DEFAULT ('N') for spkrchk1,"
				cmd = cmd & " constraint df_spkrchk2   DEFAULT ('N') for spkrchk2,"
				cmd = cmd & " constraint df_spkrchk3   DEFAULT ('N') for spkrchk3,"
				cmd = cmd & " constraint df_spkrchk4   DEFAULT ('N') for spkrchk4,"
				cmd = cmd & " constraint df_spkrchk5   DEFAULT ('N') for spkrchk5,"
				cmd = cmd & " constraint df_spkrchk6   DEFAULT ('N') for spkrchk6,"
				cmd = cmd & " constraint df_spkrchk7   DEFAULT ('N') for spkrchk7,"
				cmd = cmd & " constraint df_spkrchk8   DEFAULT ('N') for spkrchk8,"
				cmd = cmd & " constraint df_spkrchk9   DEFAULT ('N') for spkrchk9,"
				cmd = cmd & " constraint df_spkrchk10  DEFAULT ('N') for spkrchk10,"
				
				' The last named default has no trailing comma, and no closing fragment is
				' appended after it.
				cmd = cmd & " CONSTRAINT df_spkrcrdate DEFAULT (" & str_df_date & ")  FOR spkrcrdate "
				
			Else
				
				'MODIFY
				cmd = cmd & "MODIFY ("
				
				' The MODIFY form lists column DEFAULT (value) pairs separated by commas. The list
				' is closed by the ")" written with the final spkrcrdate entry.
				cmd = cmd & " spkrdoc      DEFAULT ('N'),"
				
				cmd = cmd & " spkrdate     DEFAULT (" & str_df_date & "),"
				cmd = cmd & " spkruserid   DEFAULT (" & str_df_user & "),"
				
				cmd = cmd & " spkrugroup   DEFAULT (' '),"
				cmd = cmd & " spkrevncd    DEFAULT (' '),"
				cmd = cmd & " spkrid       DEFAULT (' '),"
				
				cmd = cmd & " spkrequip1   DEFAULT (' '),"
				cmd = cmd & " spkrequip2   DEFAULT (' '),"
				cmd = cmd & " spkrequip3   DEFAULT (' '),"
				cmd = cmd & " spkrcntry    DEFAULT (' '),"
				
				cmd = cmd & " spkryesno    DEFAULT ('N'),"
				cmd = cmd & " spkrfnum     DEFAULT ('67'),"
				
				cmd = cmd & " spkrothrfl   DEFAULT ('N'),"
				
				cmd = cmd & " spkrlnkfl    DEFAULT (' '),"
				cmd = cmd & " spkrlnkky    DEFAULT (0),"
				
				cmd = cmd & " spkrchk1   DEFAULT ('N'),"
				cmd = cmd & " spkrchk2   DEFAULT ('N'),"
				cmd = cmd & " spkrchk3   DEFAULT ('N'),"
				cmd = cmd & " spkrchk4   DEFAULT ('N'),"
				cmd = cmd & " spkrchk5   DEFAULT ('N'),"
				cmd = cmd & " spkrchk6   DEFAULT ('N'),"
				cmd = cmd & " spkrchk7   DEFAULT ('N'),"
				cmd = cmd & " spkrchk8   DEFAULT ('N'),"
				cmd = cmd & " spkrchk9   DEFAULT ('N'),"
				cmd = cmd & " spkrchk10  DEFAULT ('N'),"
				
				' The second closing parenthesis here ends the MODIFY list opened above.
				cmd = cmd & " spkrcrdate   DEFAULT (" & str_df_date & "))"
				
			End If
			
		End If
		
		' Lets pending window messages run before the blocking ODBC call, so the form stays
		' responsive while a series of these statements runs.
		Application.DoEvents()
		
		' Only the exact SQL_ERROR return is treated as failure. Any other return code, including
		' success with information, goes to the else branch.
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then
			' On error the statement handle is left as it is, and DescribeError reports the
			' diagnostics for this connection and statement.
			DescribeError(ghdbc, ghstmt)
		Else
			' Option 0 is SQL_CLOSE in ODBC, which closes any open cursor on ghstmt so the next
			' function can reuse the handle.
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		End If
		
	End Function
	
	''' <summary>
	''' Builds and runs the item_color statement. When ctype is 3, no statement is built or
	''' executed, because the execute call sits inside the Else branch.
	''' </summary>
	Public Function item_color_constraints(ByRef ctype_Renamed As Short) As Short
		
		' The leading space comes before "Alter table", so the text sent always starts with "
		' Alter table item_color ".
		cmd = " "
		cmd = cmd & "Alter table item_color "
		
		' The empty branch means ctype 3 skips both the DoEvents call and the ODBC call for this
		' table.
		If ctype_Renamed = 3 Then
			'DELETE
			
		Else
			' A ctype other than 1, 2 or 6 still reaches the execute call below, with only the
			' ALTER TABLE prefix in cmd.
			If ctype_Renamed = 1 Then
				'CHECK
				cmd = cmd & str_nocheck
				
				' This single check is the whole list, so it has no trailing comma before paren.
				cmd = cmd & " CONSTRAINT ck_item_color_actv CHECK (table_actv in ('Y','N')) "
				
				
				cmd = cmd & paren
				
			ElseIf ctype_Renamed = 6 Then 
				'PRIMARY_KEY
				
				cmd = cmd & str_nocheck
				
				' For this table the primary key is table_code.
				cmd = cmd & " constraint pk_item_color primary key " & str_nonclustered & " (table_code) "
				
				cmd = cmd & paren2
				
			ElseIf ctype_Renamed = 2 Then 
				
				'DEFAULT
				If Form1.DefInstance.Option1(3).Checked Then
					
					' The named-default form is used when Option1(3) is checked, and the Else
					' branch uses the MODIFY form. Both must list the same eleven columns with the
					' same values.
					cmd = cmd & str_nocheck
					
					cmd = cmd & " CONSTRAINT df_item_color_type DEFAULT (' ') for table_type,"
					cmd = cmd & " CONSTRAINT df_item_color_amt1 DEFAULT (0) for table_amt1,"
					cmd = cmd & " CONSTRAINT df_item_color_amt2 DEFAULT (0) for table_amt2,"
					' The four mgp and agp columns all take 67108863 here and in the MODIFY
					' branch. A change to this value must be made in all eight places.
					cmd = cmd & " CONSTRAINT df_item_color_mgp1 DEFAULT (67108863) for table_mgp1,"
					cmd = cmd & " CONSTRAINT df_item_color_mgp2 DEFAULT (67108863) for table_mgp2,"
					cmd = cmd & " CONSTRAINT df_item_color_agp1 DEFAULT (67108863) for table_agp1,"
					cmd = cmd & " CONSTRAINT df_item_color_agp2 DEFAULT (67108863) for table_agp2,"
					cmd = cmd & " CONSTRAINT df_item_color_date DEFAULT (" & str_df_date & ") for table_date,"
					cmd = cmd & " CONSTRAINT df_item_color_user DEFAULT (" & str_df_user & ") for table_user,"
					cmd = cmd & " CONSTRAINT df_item_color_ugrp DEFAULT (' ') for table_ugrp,"
					cmd = cmd & " CONSTRAINT df_item_color_actv DEFAULT ('N') for table_actv"
					
				Else
					
					'MODIFY
					cmd = cmd & "MODIFY ("
					' Each entry is column DEFAULT (value) followed by a comma, except the last
					' one.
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
					' The ")" at the end closes the MODIFY list.
					cmd = cmd & " table_actv DEFAULT ('N') )"
				End If
			End If
			
			' Runs for every ctype except 3, so the UI gets a chance to repaint before the
			' synchronous execute.
			Application.DoEvents()
			
			' The same execute pattern is used in all three functions: report on SQL_ERROR,
			' otherwise close the statement.
			If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then
				DescribeError(ghdbc, ghstmt)
			Else
				retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			End If
		End If
		
	End Function
	
	''' <summary>
	''' Builds and runs the event statement. Here ctype 6 adds both the primary key and a unique key
	''' on evntcode, and when Option1(3) is unchecked it also places the key's index in a
	''' tablespace.
	''' </summary>
	Public Function event_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = " "
		cmd = cmd & "Alter table event "
		
		' A ctype outside 1, 2, 3 and 6 leaves only " Alter table event " in cmd, which is still
		' executed below.
		If ctype_Renamed = 3 Then
			'DELETE
			cmd = cmd & str_nocheck 
			
			' Nine foreign keys tie event columns to lookup tables, each through table_code. The
			' last one, fk_evntsucces, has no trailing comma before paren.
			cmd = cmd & " constraint fk_evnttype   foreign  key (evnttype)    References event_type(table_code),"
			cmd = cmd & " constraint fk_evntlook1 foreign  key (evntlook1)  References event_lookup1(table_code),"
			cmd = cmd & " constraint fk_evntlook2 foreign  key (evntlook2)  References event_lookup2(table_code),"
			cmd = cmd & " constraint fk_evntlook3 foreign  key (evntlook3)  References event_lookup3(table_code),"
			cmd = cmd & " constraint fk_evntcntry foreign  key (evntcntry)  References countries(table_code),"
			cmd = cmd & " constraint fk_evntlook4 foreign  key (evntlook4)  References event_lookup4(table_code),"
			cmd = cmd & " constraint fk_evntlook5 foreign  key (evntlook5)  References event_lookup5(table_code),"
			cmd = cmd & " constraint fk_evntlook6 foreign  key (evntlook6)  References event_lookup6(table_code),"
			cmd = cmd & " constraint fk_evntsucces foreign  key (evntsucces)  References success_rating(table_code)"
			cmd = cmd & paren
			
		ElseIf ctype_Renamed = 1 Then 
			'CHECK
			cmd = cmd & str_nocheck
			
			' The fixed value '21' must match the '21' default given to evntfnum in both default
			' forms.
			cmd = cmd & " CONSTRAINT ck_evntfnum    CHECK (evntfnum = '21'), "
			' Checks of the form > ' ' accept only values that sort above a single space, so a
			' code or name of just ' ' is rejected.
			cmd = cmd & " CONSTRAINT ck_evntcode  CHECK (evntcode > ' '),"
			cmd = cmd & " CONSTRAINT ck_evntname  CHECK (evntname > ' '),"
			
			cmd = cmd & " CONSTRAINT ck_evntdeactv  CHECK (evntdeactv in ('Y','N')),"
			cmd = cmd & " CONSTRAINT ck_evntexpflg  CHECK (evntexpflg in ('Y','N')),"
			cmd = cmd & " CONSTRAINT ck_evntactvfl  CHECK (evntactvfl in ('Y','N')),"
			cmd = cmd & " CONSTRAINT ck_evntitemfl  CHECK (evntitemfl in ('Y','N')),"
			cmd = cmd & " CONSTRAINT ck_evntactfl   CHECK (evntactfl in ('Y','N')),"
			cmd = cmd & " CONSTRAINT ck_evntrlvlfl  CHECK (evntrlvlfl in ('Y','N')),"
			cmd = cmd & " CONSTRAINT ck_evntvolflg  CHECK (evntvolflg in ('Y','N')),"
			cmd = cmd & " CONSTRAINT ck_evntothrfl  CHECK (evntothrfl in ('Y','N')),"
			cmd = cmd & " CONSTRAINT ck_evntcorrfl  CHECK (evntcorrfl in ('Y','N')),"
			cmd = cmd & " CONSTRAINT ck_evntesolfl  CHECK (evntesolfl in ('Y','N')),"
			cmd = cmd & " CONSTRAINT ck_evntspkrfl  CHECK (evntspkrfl in ('Y','N')),"
			cmd = cmd & " constraint ck_evntyesno   CHECK (evntyesno in ('Y','N')),"
			
			cmd = cmd & " constraint ck_evntchk1  CHECK (evntchk1 in ('Y','N')),"
			cmd = cmd & " constraint ck_evntchk2  CHECK (evntchk2 in ('Y','N')),"
			cmd = cmd & " constraint ck_evntchk3  CHECK (evntchk3 in ('Y','N')),"
			cmd = cmd & " constraint ck_evntchk4  CHECK (evntchk4 in ('Y','N')),"
			cmd = cmd & " constraint ck_evntchk5  CHECK (evntchk5 in ('Y','N')),"
			cmd = cmd & " constraint ck_evntchk6  CHECK (evntchk6 in ('Y','N')),"
			cmd = cmd & " constraint ck_evntchk7  CHECK (evntchk7 in ('Y','N')),"
			cmd = cmd & " constraint ck_evntchk8  CHECK (evntchk8 in ('Y','N')),"
			cmd = cmd & " constraint ck_evntchk9  CHECK (evntchk9 in ('Y','N')),"
			cmd = cmd & " constraint ck_evntchk10 CHECK (evntchk10 in ('Y','N')),"
			
			' The check list ends with ck_evntregflg and no trailing comma before paren.
			cmd = cmd & " CONSTRAINT ck_evntregflg  CHECK (evntregflg in ('Y','N')) "
			
			cmd = cmd & paren
			
		ElseIf ctype_Renamed = 6 Then 
			'PRIMARY_KEY
			
			cmd = cmd & str_nocheck
			
			' The primary key clause ends with a comma in both branches, because the unique key
			' clause follows it.
			If Form1.DefInstance.Option1(3).Checked Then
				' With Option1(3) checked, the key is declared without any storage clause.
				cmd = cmd & " constraint pk_event primary key " & str_nonclustered & " (evntkey),"
			Else
				cmd = cmd & " constraint pk_event primary key " & str_nonclustered & " (evntkey)"
				' The tablespace name is taken from Text2 after trimming, and the regular
				' expression removes every character that is not a letter, digit, underscore, $ or
				' #. For example, " idx-space 1 " becomes "idxspace1" before it is concatenated
				' into the SQL.
				cmd = cmd & " USING INDEX tablespace " & System.Text.RegularExpressions.Regex.Replace(Trim(Form1.DefInstance.Text2.Text), "[^A-Za-z0-9_$#]", "") & ","
			End If
			
			' The unique constraint makes evntcode distinct across rows and uses the same
			' str_nonclustered fragment as the key. It is the last clause before paren2.
			cmd = cmd & " constraint uq_evntcode UNIQUE " & str_nonclustered & " (evntcode)"
			
			cmd = cmd & paren2
			
		ElseIf ctype_Renamed = 2 Then 
			
			'DEFAULT
			If Form1.DefInstance.Option1(3).Checked Then
				
				' This is the named-default form chosen by Option1(3). The MODIFY branch below
				' must keep the same set of columns and values, although the order of the entries
				' differs.
				cmd = cmd & str_nocheck
				
				
				cmd = cmd & " CONSTRAINT df_evntdoc     DEFAULT ('N') FOR evntdoc, "
				
				cmd = cmd & " CONSTRAINT df_evntdate    DEFAULT (" & str_df_date & ")  FOR evntdate, "
				cmd = cmd & " CONSTRAINT df_evntuserid  DEFAULT (" & str_df_user & ")  FOR evntuserid, "
				
				cmd = cmd & " CONSTRAINT df_evntugroup  DEFAULT (' ') FOR evntugroup, "
				cmd = cmd & " CONSTRAINT df_evntname    DEFAULT (' ') FOR evntname, "
				
				cmd = cmd & " CONSTRAINT df_evnttype    DEFAULT (' ') FOR evnttype, "
				cmd = cmd & " CONSTRAINT df_evntcost    DEFAULT (0)   FOR evntcost, "
				cmd = cmd & " CONSTRAINT df_evntincome  DEFAULT (0)  FOR evntincome, "
				cmd = cmd & " CONSTRAINT df_evntprloss  DEFAULT (0)  FOR evntprloss, "
				
				cmd = cmd & " CONSTRAINT df_evntttlreg  DEFAULT (0)  FOR evntttlreg, "
				cmd = cmd & " CONSTRAINT df_evntregdue  DEFAULT (0)  FOR evntregdue, "
				cmd = cmd & " CONSTRAINT df_evntregpd   DEFAULT (0)  FOR evntregpd, "
				cmd = cmd & " CONSTRAINT df_evnttguest  DEFAULT (0)  FOR evnttguest, "
				cmd = cmd & " CONSTRAINT df_evnttattnd  DEFAULT (0)  FOR evnttattnd, "
				
				cmd = cmd & " CONSTRAINT df_evntbcost   DEFAULT (0)  FOR evntbcost, "
				cmd = cmd & " CONSTRAINT df_evntbincom  DEFAULT (0)  FOR evntbincom, "
				cmd = cmd & " CONSTRAINT df_evntbprlos  DEFAULT (0)  FOR evntbprlos, "
				cmd = cmd & " CONSTRAINT df_evntbreg    DEFAULT (0)  FOR evntbreg, "
				cmd = cmd & " CONSTRAINT df_evntbguest  DEFAULT (0)  FOR evntbguest, "
				cmd = cmd & " CONSTRAINT df_evntbattnd  DEFAULT (0)  FOR evntbattnd, "
				
				cmd = cmd & " CONSTRAINT df_evntsucces  DEFAULT (' ') FOR evntsucces, "
				
				cmd = cmd & " CONSTRAINT df_evntorgflg  DEFAULT ('N') FOR evntorgflg, "
				
				cmd = cmd & " CONSTRAINT df_evntexpflg  DEFAULT ('N') FOR evntexpflg, "
				cmd = cmd & " CONSTRAINT df_evntactvfl  DEFAULT ('N') FOR evntactvfl, "
				cmd = cmd & " CONSTRAINT df_evntregflg  DEFAULT ('N') FOR evntregflg, "
				cmd = cmd & " CONSTRAINT df_evntitemfl  DEFAULT ('N') FOR evntitemfl, "
				cmd = cmd & " CONSTRAINT df_evntactfl   DEFAULT ('N') FOR evntactfl, "
				cmd = cmd & " CONSTRAINT df_evntrlvlfl  DEFAULT ('N') FOR evntrlvlfl, "
				cmd = cmd & " CONSTRAINT df_evntvolflg  DEFAULT ('N') FOR evntvolflg, "
				cmd = cmd & " CONSTRAINT df_evntothrfl  DEFAULT ('N') FOR evntothrfl, "
				cmd = cmd & " CONSTRAINT df_evntcorrfl  DEFAULT ('N') FOR evntcorrfl, "
				cmd = cmd & " CONSTRAINT df_evntesolfl  DEFAULT ('N') FOR evntesolfl, "
				cmd = cmd & " CONSTRAINT df_evntspkrfl  DEFAULT ('N') FOR evntspkrfl, "
				' The '21' default satisfies ck_evntfnum, so rows inserted without evntfnum pass
				' that check.
				cmd = cmd & " CONSTRAINT df_evntfnum    DEFAULT ('21')FOR evntfnum, "
				cmd = cmd & " CONSTRAINT df_evntdeactv  DEFAULT ('N') FOR evntdeactv,"
				cmd = cmd & " constraint df_evntyesno   DEFAULT ('N') for evntyesno,"
				
				cmd = cmd & " constraint df_evntcntry   DEFAULT (' ') for evntcntry,"
				cmd = cmd & " CONSTRAINT df_evntlodg    DEFAULT (0)   for evntlodg, "
				cmd = cmd & " CONSTRAINT df_evntspec    DEFAULT (0)   for evntspec, "
				cmd = cmd & " CONSTRAINT df_evnttrans    DEFAULT (0)  for evnttrans, "
				cmd = cmd & " CONSTRAINT df_evnttourn    DEFAULT (0)  for evnttourn, "
				
				cmd = cmd & " constraint df_evntchk1   DEFAULT ('N') for evntchk1,"
				cmd = cmd & " constraint df_evntchk2   DEFAULT ('N') for evntchk2,"
				cmd = cmd & " constraint df_evntchk3   DEFAULT ('N') for evntchk3,"
				cmd = cmd & " constraint df_evntchk4   DEFAULT ('N') for evntchk4,"
				cmd = cmd & " constraint df_evntchk5   DEFAULT ('N') for evntchk5,"
				cmd = cmd & " constraint df_evntchk6   DEFAULT ('N') for evntchk6,"
				cmd = cmd & " constraint df_evntchk7   DEFAULT ('N') for evntchk7,"
				cmd = cmd & " constraint df_evntchk8   DEFAULT ('N') for evntchk8,"
				cmd = cmd & " constraint df_evntchk9   DEFAULT ('N') for evntchk9,"
				cmd = cmd & " constraint df_evntchk10  DEFAULT ('N') for evntchk10,"
				
				' The final named default has no trailing comma and no closing fragment after it.
				cmd = cmd & " CONSTRAINT df_evntcrdate  DEFAULT (" & str_df_date & ")  FOR evntcrdate "
				
			Else
				
				'MODIFY
				cmd = cmd & "MODIFY ("
				
				' The MODIFY list holds the same columns as the named form in a slightly different
				' order. The order has no effect on the result, but missing entries do.
				cmd = cmd & " evntdoc    DEFAULT ('N'),"
				cmd = cmd & " evntdate   DEFAULT (" & str_df_date & "),"
				cmd = cmd & " evntuserid DEFAULT (" & str_df_user & "),"
				
				cmd = cmd & " evntugroup DEFAULT (' '),"
				cmd = cmd & " evntname   DEFAULT (' '),"
				
				cmd = cmd & " evnttype   DEFAULT (' '),"
				cmd = cmd & " evntcost   DEFAULT (0),"
				cmd = cmd & " evntincome DEFAULT (0),"
				cmd = cmd & " evntprloss DEFAULT (0),"
				
				cmd = cmd & " evntttlreg DEFAULT (0),"
				cmd = cmd & " evntregdue DEFAULT (0),"
				cmd = cmd & " evntregpd  DEFAULT (0),"
				cmd = cmd & " evnttguest DEFAULT (0),"
				cmd = cmd & " evnttattnd DEFAULT (0),"
				
				cmd = cmd & " evntbcost  DEFAULT (0),"
				cmd = cmd & " evntbincom DEFAULT (0),"
				cmd = cmd & " evntbprlos DEFAULT (0),"
				cmd = cmd & " evntbreg   DEFAULT (0),"
				cmd = cmd & " evntbguest DEFAULT (0),"
				cmd = cmd & " evntbattnd DEFAULT (0),"
				
				cmd = cmd & " evntsucces DEFAULT (' '),"
				
				cmd = cmd & " evntorgflg DEFAULT ('N'),"
				
				cmd = cmd & " evntexpflg DEFAULT ('N'),"
				cmd = cmd & " evntactvfl DEFAULT ('N'),"
				cmd = cmd & " evntregflg DEFAULT ('N'),"
				cmd = cmd & " evntitemfl DEFAULT ('N'),"
				cmd = cmd & " evntactfl  DEFAULT ('N'),"
				cmd = cmd & " evntrlvlfl DEFAULT ('N'),"
				cmd = cmd & " evntvolflg DEFAULT ('N'),"
				' The evntfnum default stays '21' here as well, matching the check constraint and
				' the named-default branch.
				cmd = cmd & " evntfnum   DEFAULT ('21'), "
				cmd = cmd & " evntothrfl DEFAULT ('N'),"
				cmd = cmd & " evntcorrfl DEFAULT ('N'),"
				cmd = cmd & " evntesolfl DEFAULT ('N'),"
				cmd = cmd & " evntspkrfl DEFAULT ('N'),"
				cmd = cmd & " evntyesno   DEFAULT ('N'),"
				cmd = cmd & " evntdeactv  DEFAULT ('N'),"
				
				cmd = cmd & " evntcntry   DEFAULT (' '),"
				cmd = cmd & " evntlodg    DEFAULT (0),"
				cmd = cmd & " evntspec    DEFAULT (0),"
				cmd = cmd & " evnttrans   DEFAULT (0),"
				cmd = cmd & " evnttourn   DEFAULT (0),"
				
				cmd = cmd & " evntchk1   DEFAULT ('N'),"
				cmd = cmd & " evntchk2   DEFAULT ('N'),"
				cmd = cmd & " evntchk3   DEFAULT ('N'),"
				cmd = cmd & " evntchk4   DEFAULT ('N'),"
				cmd = cmd & " evntchk5   DEFAULT ('N'),"
				cmd = cmd & " evntchk6   DEFAULT ('N'),"
				cmd = cmd & " evntchk7   DEFAULT ('N'),"
				cmd = cmd & " evntchk8   DEFAULT ('N'),"
				cmd = cmd & " evntchk9   DEFAULT ('N'),"
				cmd = cmd & " evntchk10  DEFAULT ('N'),"
				
				' The " )" closes the MODIFY list opened above, and no closing fragment is
				' appended.
				cmd = cmd & " evntcrdate DEFAULT (" & str_df_date & ") )"
			End If
		End If
		
		' This runs for every ctype, so even an unrecognised ctype reaches the execute call with
		' just the prefix.
		Application.DoEvents()
		
		' Any return other than SQL_ERROR closes the cursor on ghstmt so the shared handle is
		' ready for the next call.
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		End If
		
	End Function
End Module
