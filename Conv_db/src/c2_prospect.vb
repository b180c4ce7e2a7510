Option Strict Off
Option Explicit On
''' <summary>
''' Builds and runs ALTER TABLE statements that add foreign keys, check rules, primary keys and
''' column defaults to seventeen tables, with one public function per table and a ctype code picking
''' which kind of constraint goes out. Each function overwrites the shared cmd with a fresh "Alter
''' table &lt;name&gt; " prefix and appends one branch's clauses. It then runs DoEvents, sends the
''' text once through ODBC32.SQLExecDirect on the shared ghstmt, and either passes ghdbc and ghstmt
''' to DescribeError on SQL_ERROR or closes the cursor with SQLFreeStmt and sets a true result. The
''' dialect for column defaults, and for donor's key, is read from Form1.DefInstance.Option1(3) at
''' call time, so that option has to be set before these run. A table's ctype 6 call must come
''' before any ctype 3 call whose foreign keys point at it, and each ' ' default that sits on a
''' foreign key column needs a ' ' code in the referenced table.
''' </summary>
Module c2_prospect
	
	''' <summary>
	''' Builds and runs one ALTER TABLE on actions. ctype picks the part: 3 adds foreign keys, 1
	''' check rules, 6 the primary key, 2 column defaults. Constraint names can be added only once,
	''' so running the same ctype twice fails on the second run. The MODIFY form of the defaults is
	''' the only branch that can be repeated. ctype is only read, never changed.
	''' </summary>
	Public Function actions_constraints(ByRef ctype_Renamed As Short) As Short
		
		' cmd is shared state, so this assignment replaces whatever text the previous constraint
		' call left behind. Every branch below only appends to what this line starts, and no
		' branch resets cmd part way through.
		cmd = "Alter table actions "
		' The ctype tests are plain If/ElseIf with no Else. Any value other than 3, 1, 6 or 2
		' matches no branch, and the bare "Alter table actions " prefix still goes to
		' SQLExecDirect below; the server's answer then decides whether the result is -1 or 0.
		If ctype_Renamed = 3 Then
			' The foreign key, check and key branches append the same str_nocheck text and a
			' closing string whichever dialect is chosen. Only the defaults branch splits on
			' Option1(3).
			cmd = cmd & Membership.str_nocheck
			' Every referenced column (here corebio.coreid and each lookup's table_code) must
			' already carry a primary key or unique constraint when this runs. Both databases
			' refuse a foreign key otherwise, so the key step for those tables has to run before
			' this one.
			cmd = cmd & " constraint fk_actid     foreign key (actid)     References corebio(coreid),"
			' Each lookup clause has the same shape: actlookN points at table_code in
			' actions_lookupN. A single-column foreign key is not tested when the referencing
			' value is NULL, so a row that leaves actlook1 NULL is accepted whatever
			' actions_lookup1 holds.
			cmd = cmd & " constraint fk_actlook1 foreign  key (actlook1)  References actions_lookup1(table_code),"
			' The double space in "foreign  key" on the lookup lines is only whitespace and reads
			' the same as the single-spaced clauses around it.
			cmd = cmd & " constraint fk_actlook2 foreign  key (actlook2)  References actions_lookup2(table_code),"
			cmd = cmd & " constraint fk_actlook3 foreign  key (actlook3)  References actions_lookup3(table_code),"
			' source_types is also the target of the source column in most of the other functions
			' in this module. It has to be keyed on table_code before any of those foreign key
			' steps runs, and one ' ' code there covers every ' ' source default that points at
			' it.
			cmd = cmd & " constraint fk_actsource foreign key (actsource) References source_types(table_code),"
			' campaigns is shared with plannedgifts.plancamp, proposal.propcamp, rating.ratecamp
			' and screener.scrncamp, and each of those columns defaults to ' ' like actcamp.
			cmd = cmd & " constraint fk_actcamp   foreign key (actcamp)   References campaigns(table_code),"
			' division is shared with plannedgifts.plandiv and proposal.propdiv. All three columns
			' default to ' ', so one ' ' code in division serves defaulted rows in all three
			' tables.
			cmd = cmd & " constraint fk_actdivis  foreign key (actdivis)  References division(table_code),"
			' acttype points at action_type. tasks uses a separate tasks_type table for its own
			' type column, so codes added to one are not visible to the other.
			cmd = cmd & " constraint fk_acttype   foreign key (acttype)   References action_type(table_code),"
			' actlook4 to actlook6, like actlook1 to actlook3, are given no default in either
			' defaults list. They only have to match a lookup code when a value is actually stored
			' in them.
			cmd = cmd & " constraint fk_actlook4 foreign  key (actlook4)  References actions_lookup4(table_code),"
			cmd = cmd & " constraint fk_actlook5 foreign  key (actlook5)  References actions_lookup5(table_code),"
			' actlook6 is the second-to-last clause and keeps its comma, because fk_actprior still
			' follows it.
			cmd = cmd & " constraint fk_actlook6 foreign  key (actlook6)  References actions_lookup6(table_code),"
			' Only the last clause goes without a comma, because createtables1.paren is appended
			' right after it. A clause added below this one needs a comma put on this line.
			cmd = cmd & " constraint fk_actprior  foreign key (actprior)  References priority(table_code)"
			
			' The foreign key branch and the check branch of every function here end with
			' createtables1.paren, and every key branch ends with paren2. That closing text is
			' appended right after the last clause with no separator of its own.
			cmd = cmd & createtables1.paren
			
		ElseIf ctype_Renamed = 1 Then 
			' Check rules go out in their own statement, apart from the foreign keys, so ctype 1
			' can run before or after ctype 3 without one depending on the other.
			cmd = cmd & Membership.str_nocheck
			' Every actions row must have actfnum '11'. The default for actfnum in both default
			' lists supplies the same literal. Change the check and both defaults together, or
			' inserts that leave actfnum out are rejected.
			cmd = cmd & " CONSTRAINT ck_actfnum     CHECK (actfnum = '11'),"
			' A check rejects a row only when its test is false, so a NULL flag passes every Y/N
			' rule here. The 'N' defaults given to these flags in the defaults branch pass them.
			cmd = cmd & " constraint ck_actyesno   CHECK (actyesno in ('Y','N')),"
			' actchk1 to actchk10 each get the same Y/N rule and a matching 'N' default in both
			' defaults lists. A new chk column therefore needs a check clause here, a df_ clause
			' in the SQL Server list and an entry in the MODIFY list. For example, a row that
			' stores 'X' in actchk3 is refused.
			cmd = cmd & " constraint ck_actchk1  CHECK (actchk1 in ('Y','N')),"
			cmd = cmd & " constraint ck_actchk2  CHECK (actchk2 in ('Y','N')),"
			cmd = cmd & " constraint ck_actchk3  CHECK (actchk3 in ('Y','N')),"
			cmd = cmd & " constraint ck_actchk4  CHECK (actchk4 in ('Y','N')),"
			cmd = cmd & " constraint ck_actchk5  CHECK (actchk5 in ('Y','N')),"
			cmd = cmd & " constraint ck_actchk6  CHECK (actchk6 in ('Y','N')),"
			' The chk rules differ only by column number, and each ck_ name has to be unique
			' within the database, so a copied line needs both the name and the column changed.
			cmd = cmd & " constraint ck_actchk7  CHECK (actchk7 in ('Y','N')),"
			cmd = cmd & " constraint ck_actchk8  CHECK (actchk8 in ('Y','N')),"
			cmd = cmd & " constraint ck_actchk9  CHECK (actchk9 in ('Y','N')),"
			' actchk10 keeps its comma because ck_actcompflg still follows it.
			cmd = cmd & " constraint ck_actchk10 CHECK (actchk10 in ('Y','N')),"
			' ck_actcompflg is the last check clause, so it ends with a space instead of a comma
			' before paren is appended.
			cmd = cmd & " CONSTRAINT ck_actcompflg  CHECK (actcompflg in ('Y','N')) "
			' This closes the check list the same way the foreign key list is closed. With
			' thirteen clauses in one statement, one clause the server refuses stops all thirteen.
			cmd = cmd & createtables1.paren
			
		ElseIf ctype_Renamed = 6 Then 
			' This branch uses str_nocheck unqualified, while the other branches here write
			' Membership.str_nocheck. In both cases the text is appended at the same place, right
			' after the table name.
			cmd = cmd & str_nocheck
			' The key is on actkey. This branch closes with paren2, not paren; keep that pairing
			' if clauses are added here.
			cmd = cmd & " constraint pk_actions primary key " & Membership.str_nonclustered & " (actkey)"
			' For example, ctype 6 gives "Alter table actions " & str_nocheck & " constraint
			' pk_actions primary key " & str_nonclustered & " (actkey)" & paren2: one statement
			' with one clause. It fails if two rows share an actkey value.
			cmd = cmd & createtables1.paren2
			
		ElseIf ctype_Renamed = 2 Then 
			' Checked builds SQL Server's "CONSTRAINT name DEFAULT (v) FOR col" clauses. Unchecked
			' builds "MODIFY (col DEFAULT v)", which names no constraint and can be run again. The
			' two lists must carry the same columns and values, or the two databases end up with
			' different defaults.
			If Form1.DefInstance.Option1(3).Checked = True Then
				' This prefix opens the SQL Server path in all four branches, so whatever it holds
				' must fit in front of foreign key, CHECK, primary key and DEFAULT ... FOR clauses
				' alike.
				cmd = cmd & str_nocheck
				' vbLf only breaks the statement text into lines; the server reads it as
				' whitespace.
				cmd = cmd & " constraint df_actyesno   DEFAULT ('N')  for actyesno," & vbLf
				' str_df_date and str_df_user are spliced inside the parentheses as they stand.
				' Each must hold an expression the chosen dialect accepts as a column default.
				cmd = cmd & " CONSTRAINT df_actdate    DEFAULT (" & str_df_date & ")    FOR actdate, " & vbLf
				' Every user-id default in this module takes str_df_user, so a single change to
				' that string changes the user default of every table at once.
				cmd = cmd & " CONSTRAINT df_actuserid  DEFAULT (" & str_df_user & ") FOR actuserid, " & vbLf
				' actugroup's default is a one-character space string, not NULL, so a column that
				' is left out on insert still holds a value.
				cmd = cmd & " CONSTRAINT df_actugroup  DEFAULT (' ')  FOR actugroup, " & vbLf
				' actdoc gets an 'N' default but no rule in the check branch, so any value that
				' fits the column is accepted for it.
				cmd = cmd & " CONSTRAINT df_actdoc     DEFAULT ('N')  FOR actdoc, " & vbLf
				' ' ' is a real value, not NULL, in both databases. A row that takes this default
				' passes fk_actprior only if priority holds a table_code of ' '. The same holds
				' for actdivis, acttype, actcamp and actsource against their lookup tables.
				cmd = cmd & " CONSTRAINT df_actprior   DEFAULT (' ')  FOR actprior, " & vbLf
				cmd = cmd & " CONSTRAINT df_actdivis   DEFAULT (' ')  FOR actdivis, " & vbLf
				cmd = cmd & " CONSTRAINT df_acttype    DEFAULT (' ')  FOR acttype, " & vbLf
				' actrelkey, and actjntkey further down, default to the number 0 and carry no
				' foreign key or check, so nothing here ties them to other tables' keys.
				cmd = cmd & " CONSTRAINT df_actrelkey  DEFAULT (0)    FOR actrelkey, " & vbLf
				cmd = cmd & " CONSTRAINT df_actcamp    DEFAULT (' ')  FOR actcamp, " & vbLf
				cmd = cmd & " CONSTRAINT df_actsource  DEFAULT (' ')  FOR actsource, " & vbLf
				' actcrdate takes the same str_df_date expression as actdate, so a row inserted
				' without either column gets the same default expression for both.
				cmd = cmd & " CONSTRAINT df_actcrdate  DEFAULT (" & str_df_date & ")    FOR actcrdate, " & vbLf
				' Must stay '11' to satisfy ck_actfnum.
				cmd = cmd & " CONSTRAINT df_actfnum    DEFAULT ('11')     FOR actfnum, " & vbLf
				' The 'N' default for actcompflg passes ck_actcompflg in the check branch.
				cmd = cmd & " CONSTRAINT df_actcompflg DEFAULT ('N')  FOR actcompflg, " & vbLf
				' actjntid defaults to ' ' and, unlike actid, has no foreign key to corebio, so
				' the blank value needs no matching row.
				cmd = cmd & " CONSTRAINT df_actjntid   DEFAULT (' ')  FOR actjntid, " & vbLf
				cmd = cmd & " CONSTRAINT df_actjntkey   DEFAULT (0)  FOR actjntkey, " & vbLf
				' The ten chk defaults line up one to one with ck_actchk1 to ck_actchk10, so each
				' flag starts out as a value its check accepts.
				cmd = cmd & " constraint df_actchk1   DEFAULT ('N') for actchk1," & vbLf
				cmd = cmd & " constraint df_actchk2   DEFAULT ('N') for actchk2," & vbLf
				cmd = cmd & " constraint df_actchk3   DEFAULT ('N') for actchk3," & vbLf
				cmd = cmd & " constraint df_actchk4   DEFAULT ('N') for actchk4," & vbLf
				cmd = cmd & " constraint df_actchk5   DEFAULT ('N') for actchk5," & vbLf
				cmd = cmd & " constraint df_actchk6   DEFAULT ('N') for actchk6," & vbLf
				cmd = cmd & " constraint df_actchk7   DEFAULT ('N') for actchk7," & vbLf
				cmd = cmd & " constraint df_actchk8   DEFAULT ('N') for actchk8," & vbLf
				cmd = cmd & " constraint df_actchk9   DEFAULT ('N') for actchk9," & vbLf
				' actchk10 keeps its comma because df_acttaskflg still follows it.
				cmd = cmd & " constraint df_actchk10  DEFAULT ('N') for actchk10," & vbLf
				' The SQL Server default list ends here with no comma and no closing string.
				cmd = cmd & " CONSTRAINT df_acttaskflg DEFAULT ('N')  FOR acttaskflg "
			Else
				' MODIFY opens its own parenthesis and the last line of this list closes it, so
				' this branch adds neither str_nocheck nor paren.
				cmd = cmd & "MODIFY ("
				' Entries in the MODIFY list are separated by commas inside the single MODIFY
				' parenthesis. Every entry carries one except acttaskflg, which closes the list.
				cmd = cmd & " actyesno   DEFAULT ('N'),"
				' The parentheses around str_df_date are part of the literal text, so the date
				' expression is wrapped the same way as in the SQL Server list. The same applies
				' to str_df_user on the next entry.
				cmd = cmd & " actdate    DEFAULT (" & str_df_date & "),"
				cmd = cmd & " actuserid  DEFAULT (" & str_df_user & "),"
				cmd = cmd & " actugroup  DEFAULT (' ') ,"
				cmd = cmd & " actdoc     DEFAULT ('N') ,"
				cmd = cmd & " actprior   DEFAULT (' ') ,"
				cmd = cmd & " actdivis   DEFAULT (' ') ,"
				cmd = cmd & " acttype    DEFAULT (' ') ,"
				' actrelkey and actjntkey take the number 0 without quotes, while the flag and
				' code columns take quoted text.
				cmd = cmd & " actrelkey  DEFAULT (0)   ,"
				cmd = cmd & " actcamp    DEFAULT (' ') ,"
				cmd = cmd & " actsource  DEFAULT (' ')  ,"
				cmd = cmd & " actcrdate  DEFAULT (" & str_df_date & ") ,"
				' This literal and the one in df_actfnum are the only places, besides ck_actfnum,
				' where '11' appears for actions.
				cmd = cmd & " actfnum    DEFAULT ('11') ,"
				cmd = cmd & " actcompflg DEFAULT ('N'), "
				cmd = cmd & " actjntid   DEFAULT (' '),"
				cmd = cmd & " actjntkey  DEFAULT (0),"
				cmd = cmd & " actchk1   DEFAULT ('N'),"
				cmd = cmd & " actchk2   DEFAULT ('N'),"
				cmd = cmd & " actchk3   DEFAULT ('N'),"
				cmd = cmd & " actchk4   DEFAULT ('N'),"
				cmd = cmd & " actchk5   DEFAULT ('N'),"
				cmd = cmd & " actchk6   DEFAULT ('N'),"
				cmd = cmd & " actchk7   DEFAULT ('N'),"
				cmd = cmd & " actchk8   DEFAULT ('N'),"
				cmd = cmd & " actchk9   DEFAULT ('N'),"
				cmd = cmd & " actchk10  DEFAULT ('N'),"
				' The closing parenthesis matches the one opened by "MODIFY (".
				cmd = cmd & " acttaskflg DEFAULT ('N')  )"
			End If
		End If
		
		' Lets the form repaint and handle queued messages before SQLExecDirect blocks. cmd is not
		' declared in this function, so an event handler that runs here and builds another
		' statement would replace the text about to be sent.
		System.Windows.Forms.Application.DoEvents()
		' The whole list goes out as one ALTER TABLE statement. One bad clause, such as a missing
		' lookup table or a constraint name that already exists, fails the statement as a whole,
		' not just that clause.
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		
		' Only SQL_ERROR is treated as failure. SQL_SUCCESS_WITH_INFO and every other return code
		' take the success path.
		If retcode = ODBC32.SQL_ERROR Then
			' ghstmt is not closed on this path, which leaves its diagnostic records in place for
			' DescribeError to read. Any other ODBC call on ghstmt made first would clear them.
			DescribeError(ghdbc, ghstmt)
		Else
			' Option 0 is SQL_CLOSE. It discards any pending results but keeps ghstmt allocated,
			' so the next constraint function can reuse the same handle. Its own return code
			' overwrites retcode and is not checked.
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			' The result is declared Short, so under Option Strict Off True is stored as -1.
			' Callers see -1 when the statement ran and 0, the untouched default, when
			' DescribeError was called instead.
			actions_constraints = True
		End If
		
	End Function
	
	''' <summary>
	''' Builds and runs one ALTER TABLE on correspondence. ctype 3 adds foreign keys, 1 checks, 6
	''' the key and 2 defaults. Returns -1 on success and 0 on failure, like actions_constraints.
	''' </summary>
	Public Function correspondence_constraints(ByRef ctype_Renamed As Short) As Short
		
		' The four ctype codes work as in actions_constraints; only the table, its columns and the
		' pinned fnum value '22' differ here.
		cmd = "Alter table correspondence "
		' As in every function here, a ctype with no matching branch still sends the bare "Alter
		' table correspondence " prefix.
		If ctype_Renamed = 3 Then
			' Opens a list of ten foreign key clauses, the last of which carries no comma.
			cmd = cmd & Membership.str_nocheck
			
			' corebio(coreid) and every lookup code column named below must already be keyed
			' before this runs.
			cmd = cmd & " constraint fk_corrid     foreign key (corrid)     References corebio(coreid),"
			' corrsource, like the other source columns, points at source_types. A missing
			' source_types table makes this whole statement fail, including the nine clauses
			' unrelated to it.
			cmd = cmd & " constraint fk_corrsource foreign key (corrsource) References source_types(table_code),"
			' correspondence_name and correspondence_type are referenced only from this table
			' within this module.
			cmd = cmd & " constraint fk_corrname   foreign key (corrname)   References correspondence_name(table_code),"
			cmd = cmd & " constraint fk_corrtype   foreign key (corrtype)   References correspondence_type(table_code),"
			cmd = cmd & " constraint fk_corrresp   foreign key (corrresp)   References response_type(table_code),"
			' corrsolic references solicitations by sol_code, not table_code. sol_code must
			' already be that table's primary key or unique column.
			cmd = cmd & " constraint fk_corrsolic  foreign key (corrsolic)  References solicitations(sol_code),"
			' corrlook1 to corrlook3 get no default in either defaults list, so they are checked
			' against their lookup tables only when a value is stored.
			cmd = cmd & " constraint fk_corrlook1  foreign key (corrlook1)  References correspondence_lookup1(table_code),"
			cmd = cmd & " constraint fk_corrlook2  foreign key (corrlook2)  References correspondence_lookup2(table_code),"
			cmd = cmd & " constraint fk_corrlook3  foreign key (corrlook3)  References correspondence_lookup3(table_code),"
			' corrmethod ends the list with no comma. It also defaults to ' ' in both defaults
			' lists, so response_method needs a ' ' code for rows that keep that default.
			cmd = cmd & " constraint fk_corrmethod foreign key (corrmethod) References response_method(table_code)"
			' This closes the foreign key list in the same way as the check branch below.
			cmd = cmd & createtables1.paren
			
		ElseIf ctype_Renamed = 1 Then 
			' The check list that follows has twelve rules: corryesno, the ten chk flags and
			' corrfnum.
			cmd = cmd & str_nocheck
			' corryesno's 'N' default, set in both defaults lists, passes this rule.
			cmd = cmd & " constraint ck_corryesno   CHECK (corryesno in ('Y','N')),"
			' corrchk1 to corrchk10 pair one to one with df_corrchk1 to df_corrchk10 in the
			' defaults branch. For example, a row with corrchk4 = 'X' is refused.
			cmd = cmd & " constraint ck_corrchk1  CHECK (corrchk1 in ('Y','N')),"
			cmd = cmd & " constraint ck_corrchk2  CHECK (corrchk2 in ('Y','N')),"
			cmd = cmd & " constraint ck_corrchk3  CHECK (corrchk3 in ('Y','N')),"
			cmd = cmd & " constraint ck_corrchk4  CHECK (corrchk4 in ('Y','N')),"
			cmd = cmd & " constraint ck_corrchk5  CHECK (corrchk5 in ('Y','N')),"
			cmd = cmd & " constraint ck_corrchk6  CHECK (corrchk6 in ('Y','N')),"
			cmd = cmd & " constraint ck_corrchk7  CHECK (corrchk7 in ('Y','N')),"
			cmd = cmd & " constraint ck_corrchk8  CHECK (corrchk8 in ('Y','N')),"
			cmd = cmd & " constraint ck_corrchk9  CHECK (corrchk9 in ('Y','N')),"
			' corrchk10 keeps its comma because ck_corrfnum still follows it.
			cmd = cmd & " constraint ck_corrchk10 CHECK (corrchk10 in ('Y','N')),"
			' Pins every row to corrfnum '22'. The corrfnum default in both default lists must
			' stay the same literal.
			cmd = cmd & " CONSTRAINT ck_corrfnum  CHECK (corrfnum = '22') "
			' This closes the check list, and the next clause is ck_corrfnum, which ends with a
			' space instead of a comma.
			cmd = cmd & createtables1.paren
			
		ElseIf ctype_Renamed = 6 Then 
			' As in actions_constraints, the key branch writes str_nocheck unqualified.
			cmd = cmd & str_nocheck
			' The key is on corrkey, so each corrkey value can occur only once once this is added.
			cmd = cmd & " constraint pk_correspondence primary key " & str_nonclustered & " (corrkey)"
			' Like every key branch here, this one ends with paren2 rather than paren.
			cmd = cmd & createtables1.paren2
			
		ElseIf ctype_Renamed = 2 Then 
			' Chooses the SQL Server clause form or the MODIFY form; both lists must name the same
			' columns with the same values.
			If Form1.DefInstance.Option1(3).Checked = True Then
				' This SQL Server list, unlike the actions list, has no vbLf breaks. The server
				' reads the text the same way either way.
				cmd = cmd & str_nocheck
				' corrdoc gets a default but no rule in the check branch, so values other than Y
				' and N are not refused.
				cmd = cmd & " CONSTRAINT df_corrdoc    DEFAULT ('N')  FOR corrdoc, "
				' corrdate, corrsentdt and corrcrdate all take str_df_date, so all three get the
				' same default expression on insert.
				cmd = cmd & " CONSTRAINT df_corrdate   DEFAULT (" & str_df_date & ")    FOR corrdate, "
				cmd = cmd & " CONSTRAINT df_corruserid DEFAULT (" & str_df_user & ")     FOR corruserid, "
				' The group column is corrugrp in this table. Other tables spell it ugroup, ugrp
				' or usergrp, so each name has to be taken from that table's own list.
				cmd = cmd & " CONSTRAINT df_corrugrp   DEFAULT (' ')  FOR corrugrp, "
				cmd = cmd & " CONSTRAINT df_corrname   DEFAULT (' ')  FOR corrname, "
				cmd = cmd & " CONSTRAINT df_corrtype   DEFAULT (' ')  FOR corrtype, "
				cmd = cmd & " CONSTRAINT df_corrsentdt DEFAULT (" & str_df_date & ")    FOR corrsentdt, "
				' corrdept defaults to ' ' and has no foreign key, so no lookup table needs a
				' blank code for it.
				cmd = cmd & " CONSTRAINT df_corrdept   DEFAULT (' ')  FOR corrdept, "
				' corrlnkkey defaults to the number 0 and carries no key or check.
				cmd = cmd & " CONSTRAINT df_corrlnkkey DEFAULT (0)    FOR corrlnkkey, "
				cmd = cmd & " CONSTRAINT df_corrfnum   DEFAULT ('22')     FOR corrfnum, "
				cmd = cmd & " CONSTRAINT df_corrcrdate DEFAULT (" & str_df_date & ")    FOR corrcrdate, "
				cmd = cmd & " CONSTRAINT df_corrsource DEFAULT (' ')  FOR corrsource, "
				' corrsource, corrresp, corrsolic, corrname and corrtype default to ' '. Those
				' rows pass their foreign keys only if the referenced table holds a ' ' code.
				cmd = cmd & " CONSTRAINT df_corrresp   DEFAULT (' ')  FOR corrresp, "
				' corryesno comes before corrsolic here but after it in the MODIFY list. Order
				' makes no difference to the server, so the two lists have to be compared by
				' column name, not by position.
				cmd = cmd & " constraint df_corryesno  DEFAULT ('N') for corryesno,"
				cmd = cmd & " CONSTRAINT df_corrsolic  DEFAULT (' ')  FOR corrsolic, "
				' corrchk1 to corrchk10 take 'N', matching the ten chk rules in the check branch.
				cmd = cmd & " constraint df_corrchk1   DEFAULT ('N') for corrchk1,"
				cmd = cmd & " constraint df_corrchk2   DEFAULT ('N') for corrchk2,"
				cmd = cmd & " constraint df_corrchk3   DEFAULT ('N') for corrchk3,"
				cmd = cmd & " constraint df_corrchk4   DEFAULT ('N') for corrchk4,"
				cmd = cmd & " constraint df_corrchk5   DEFAULT ('N') for corrchk5,"
				cmd = cmd & " constraint df_corrchk6   DEFAULT ('N') for corrchk6,"
				cmd = cmd & " constraint df_corrchk7   DEFAULT ('N') for corrchk7,"
				cmd = cmd & " constraint df_corrchk8   DEFAULT ('N') for corrchk8,"
				cmd = cmd & " constraint df_corrchk9   DEFAULT ('N') for corrchk9,"
				cmd = cmd & " constraint df_corrchk10  DEFAULT ('N') for corrchk10,"
				' Last clause of the SQL Server list, so no comma.
				cmd = cmd & " CONSTRAINT df_corrmethod DEFAULT (' ')  FOR corrmethod "
			Else
				' There is no space before MODIFY; the trailing space of "Alter table
				' correspondence " keeps it apart from the table name.
				cmd = cmd & "MODIFY ("
				cmd = cmd & " corrdoc    DEFAULT ('N') ,"
				cmd = cmd & " corrdate   DEFAULT (" & str_df_date & ") ,"
				cmd = cmd & " corruserid DEFAULT (" & str_df_user & ") ,"
				cmd = cmd & " corrugrp   DEFAULT (' ') ,"
				cmd = cmd & " corrname   DEFAULT (' ') ,"
				cmd = cmd & " corrtype   DEFAULT (' ') ,"
				cmd = cmd & " corrsentdt DEFAULT (" & str_df_date & ") ,"
				cmd = cmd & " corrdept   DEFAULT (' '),"
				cmd = cmd & " corrlnkkey DEFAULT (0)  ,"
				' corrfnum's '22' here, the SQL Server default and ck_corrfnum all carry the same
				' value.
				cmd = cmd & " corrfnum   DEFAULT ('22') ,"
				cmd = cmd & " corrcrdate DEFAULT (" & str_df_date & ")   ,"
				cmd = cmd & " corrsource DEFAULT (' '),"
				cmd = cmd & " corrresp   DEFAULT (' '),"
				cmd = cmd & " corrsolic  DEFAULT (' '),"
				cmd = cmd & " corryesno  DEFAULT ('N'),"
				cmd = cmd & " corrchk1   DEFAULT ('N'),"
				cmd = cmd & " corrchk2   DEFAULT ('N'),"
				cmd = cmd & " corrchk3   DEFAULT ('N'),"
				cmd = cmd & " corrchk4   DEFAULT ('N'),"
				cmd = cmd & " corrchk5   DEFAULT ('N'),"
				cmd = cmd & " corrchk6   DEFAULT ('N'),"
				cmd = cmd & " corrchk7   DEFAULT ('N'),"
				cmd = cmd & " corrchk8   DEFAULT ('N'),"
				cmd = cmd & " corrchk9   DEFAULT ('N'),"
				cmd = cmd & " corrchk10  DEFAULT ('N'),"
				' The closing parenthesis after DEFAULT (' ') ends both the corrmethod entry and
				' the MODIFY list.
				cmd = cmd & " corrmethod DEFAULT (' ') )"
			End If
			
		End If
		
		' The form gets a chance to repaint between building the statement and sending it, as in
		' every function here.
		System.Windows.Forms.Application.DoEvents()
		' Len(cmd) passes the character count of the finished text to SQLExecDirect as the
		' statement length.
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		
		' On the failure path the function result stays 0, and cmd still holds the refused text
		' until the next constraint call overwrites it.
		If retcode = ODBC32.SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			' SQL_CLOSE leaves ghstmt ready for the next statement. The return value of this call
			' replaces the one from SQLExecDirect in retcode.
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			' True becomes -1 in this Short result. A caller testing the value with If treats -1
			' as true and the untouched 0 as false.
			correspondence_constraints = True
		End If
		
	End Function
	
	''' <summary>
	''' Builds and runs one ALTER TABLE on customprospect. ctype 3 adds foreign keys, 1 checks, 6
	''' the key and 2 defaults.
	''' </summary>
	Public Function customprospect_constraints(ByRef ctype_Renamed As Short) As Short
		
		' Starts the customprospect statement; the fnum value pinned here is '70'.
		cmd = "Alter table customprospect "
		' This branch adds nine foreign key clauses in one statement.
		If ctype_Renamed = 3 Then
			cmd = cmd & Membership.str_nocheck
			' Once this clause is added, cprsid must match an existing corebio coreid or be NULL.
			cmd = cmd & " constraint fk_cprsid    foreign key (cprsid)    References corebio(coreid),"
			' cprsadesrc references ade_source by table_val, not table_code. That column must be
			' keyed in ade_source before this runs.
			cmd = cmd & " constraint fk_cprsadesrc foreign  key (cprsadesrc)  References ade_source(table_val),"
			' cprslook5 to cprslook7 are listed before cprslook1 to cprslook4. Clause order makes
			' no difference to the server, so only the commas matter when lines are moved.
			cmd = cmd & " constraint fk_cprslook5 foreign  key (cprslook5)  References customprospect_lookup5(table_code),"
			cmd = cmd & " constraint fk_cprslook6 foreign  key (cprslook6)  References customprospect_lookup6(table_code),"
			cmd = cmd & " constraint fk_cprslook7 foreign  key (cprslook7)  References customprospect_lookup7(table_code),"
			' None of cprslook1 to cprslook7 gets a default in either defaults list. cprssource
			' gets a ' ' default but no foreign key, unlike the source columns of most other
			' tables here.
			cmd = cmd & " constraint fk_cprslook1 foreign key (cprslook1) References customprospect_lookup1(table_code),"
			cmd = cmd & " constraint fk_cprslook2 foreign key (cprslook2) References customprospect_lookup2(table_code),"
			cmd = cmd & " constraint fk_cprslook3 foreign key (cprslook3) References customprospect_lookup3(table_code),"
			' cprslook4 is the last clause, so it has no comma.
			cmd = cmd & " constraint fk_cprslook4 foreign key (cprslook4) References customprospect_lookup4(table_code)"
			' This closes the nine-clause foreign key list.
			cmd = cmd & createtables1.paren
			
		ElseIf ctype_Renamed = 1 Then 
			' The check list has fifteen rules: cprsfnum, three flags, cprspend and ten chk flags.
			cmd = cmd & str_nocheck
			' Every row must have cprsfnum '70'. The cprsfnum default in both default lists
			' supplies that literal, so the three must change together.
			cmd = cmd & " CONSTRAINT ck_cprsfnum   CHECK (cprsfnum = '70'), "
			' cprsflag1 to cprsflag3 and cprspend default to 'N', which passes these rules. A NULL
			' also passes.
			cmd = cmd & " CONSTRAINT ck_cprsflag1  CHECK (cprsflag1 in ('Y','N')), "
			cmd = cmd & " CONSTRAINT ck_cprsflag2  CHECK (cprsflag2 in ('Y','N')), "
			' cprspend is checked between the flags and the chk columns, and its 'N' default is
			' df_cprspend.
			cmd = cmd & " CONSTRAINT ck_cprspend  CHECK (cprspend in ('Y','N')), "
			' cprschk1 to cprschk10 each have a matching 'N' default in both defaults lists.
			cmd = cmd & " constraint ck_cprschk1  CHECK (cprschk1 in ('Y','N')),"
			cmd = cmd & " constraint ck_cprschk2  CHECK (cprschk2 in ('Y','N')),"
			cmd = cmd & " constraint ck_cprschk3  CHECK (cprschk3 in ('Y','N')),"
			cmd = cmd & " constraint ck_cprschk4  CHECK (cprschk4 in ('Y','N')),"
			cmd = cmd & " constraint ck_cprschk5  CHECK (cprschk5 in ('Y','N')),"
			cmd = cmd & " constraint ck_cprschk6  CHECK (cprschk6 in ('Y','N')),"
			cmd = cmd & " constraint ck_cprschk7  CHECK (cprschk7 in ('Y','N')),"
			cmd = cmd & " constraint ck_cprschk8  CHECK (cprschk8 in ('Y','N')),"
			cmd = cmd & " constraint ck_cprschk9  CHECK (cprschk9 in ('Y','N')),"
			' cprschk10 keeps its comma because ck_cprsflag3 still follows it.
			cmd = cmd & " constraint ck_cprschk10 CHECK (cprschk10 in ('Y','N')),"
			' cprsflag3 is checked after the chk rules and ends the list without a comma.
			cmd = cmd & " CONSTRAINT ck_cprsflag3  CHECK (cprsflag3 in ('Y','N')) "
			cmd = cmd & createtables1.paren
			
		ElseIf ctype_Renamed = 6 Then 
			cmd = cmd & str_nocheck
			' The key is on cprskey.
			cmd = cmd & " constraint pk_customprospect primary key " & str_nonclustered & " (cprskey)"
			' This key branch closes with paren2, as every key branch here does.
			cmd = cmd & createtables1.paren2
			
		ElseIf ctype_Renamed = 2 Then 
			' Option1(3) is read on each call, so changing the option between calls changes the
			' dialect of the next defaults statement only, not of defaults that are already in
			' place.
			If Form1.DefInstance.Option1(3).Checked = True Then
				cmd = cmd & str_nocheck
				' cprsdoc gets a default but no check rule, so values other than Y and N are
				' accepted.
				cmd = cmd & " CONSTRAINT df_cprsdoc     DEFAULT ('N')  FOR cprsdoc, "
				' cprsdate and cprscrdate both take str_df_date; cprscrdate closes this list.
				cmd = cmd & " CONSTRAINT df_cprsdate    DEFAULT (" & str_df_date & ")    FOR cprsdate, "
				cmd = cmd & " CONSTRAINT df_cprsuserid  DEFAULT (" & str_df_user & ")     FOR cprsuserid, "
				cmd = cmd & " CONSTRAINT df_cprsugroup  DEFAULT (' ')  FOR cprsugroup, "
				cmd = cmd & " CONSTRAINT df_cprsflag1   DEFAULT ('N')  FOR cprsflag1, "
				cmd = cmd & " CONSTRAINT df_cprsflag2   DEFAULT ('N')  FOR cprsflag2, "
				cmd = cmd & " CONSTRAINT df_cprsflag3   DEFAULT ('N')  FOR cprsflag3, "
				cmd = cmd & " CONSTRAINT df_cprspend    DEFAULT ('N')  FOR cprspend, "
				' cprssource defaults to ' ' and has no foreign key, so no lookup table needs a
				' blank code for it.
				cmd = cmd & " CONSTRAINT df_cprssource  DEFAULT (' ')  FOR cprssource, "
				cmd = cmd & " CONSTRAINT df_cprsfnum    DEFAULT ('70') FOR cprsfnum, "
				' The ten chk defaults match the ten chk check rules one to one.
				cmd = cmd & " constraint df_cprschk1   DEFAULT ('N') for cprschk1,"
				cmd = cmd & " constraint df_cprschk2   DEFAULT ('N') for cprschk2,"
				cmd = cmd & " constraint df_cprschk3   DEFAULT ('N') for cprschk3,"
				cmd = cmd & " constraint df_cprschk4   DEFAULT ('N') for cprschk4,"
				cmd = cmd & " constraint df_cprschk5   DEFAULT ('N') for cprschk5,"
				cmd = cmd & " constraint df_cprschk6   DEFAULT ('N') for cprschk6,"
				cmd = cmd & " constraint df_cprschk7   DEFAULT ('N') for cprschk7,"
				cmd = cmd & " constraint df_cprschk8   DEFAULT ('N') for cprschk8,"
				cmd = cmd & " constraint df_cprschk9   DEFAULT ('N') for cprschk9,"
				cmd = cmd & " constraint df_cprschk10  DEFAULT ('N') for cprschk10,"
				' cprscrdate ends the SQL Server list, so it has no comma.
				cmd = cmd & " CONSTRAINT df_cprscrdate  DEFAULT (" & str_df_date & ")    FOR cprscrdate "
			Else
				' The leading space before MODIFY keeps it apart from the table name already in
				' cmd.
				cmd = cmd & " MODIFY ("
				' The MODIFY entries match the SQL Server list one for one, in the same order,
				' which makes the two lists easy to compare line by line.
				cmd = cmd & " cprsdoc     DEFAULT ('N'),"
				cmd = cmd & " cprsdate    DEFAULT (" & str_df_date & "),"
				cmd = cmd & " cprsuserid  DEFAULT (" & str_df_user & "),"
				cmd = cmd & " cprsugroup  DEFAULT (' '),"
				cmd = cmd & " cprsflag1   DEFAULT ('N'),"
				cmd = cmd & " cprsflag2   DEFAULT ('N'),"
				cmd = cmd & " cprsflag3   DEFAULT ('N'),"
				cmd = cmd & " cprspend    DEFAULT ('N'),"
				cmd = cmd & " cprssource  DEFAULT (' '),"
				cmd = cmd & " cprsfnum    DEFAULT ('70'),"
				cmd = cmd & " cprschk1   DEFAULT ('N'),"
				cmd = cmd & " cprschk2   DEFAULT ('N'),"
				cmd = cmd & " cprschk3   DEFAULT ('N'),"
				cmd = cmd & " cprschk4   DEFAULT ('N'),"
				cmd = cmd & " cprschk5   DEFAULT ('N'),"
				cmd = cmd & " cprschk6   DEFAULT ('N'),"
				cmd = cmd & " cprschk7   DEFAULT ('N'),"
				cmd = cmd & " cprschk8   DEFAULT ('N'),"
				cmd = cmd & " cprschk9   DEFAULT ('N'),"
				cmd = cmd & " cprschk10  DEFAULT ('N'),"
				' Two closing parentheses: the first ends DEFAULT (...) and the second ends MODIFY
				' (.
				cmd = cmd & " cprscrdate  DEFAULT (" & str_df_date & "))"
			End If
		End If
		
		' As in the other functions, queued form events run before the blocking ODBC call.
		System.Windows.Forms.Application.DoEvents()
		' Whatever branch built cmd, or none, the text is sent here in one call.
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		
		' Only this return code leads to DescribeError; any other leaves the result true.
		If retcode = ODBC32.SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			' The cursor is closed, not freed, so ghstmt stays usable for the next call.
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			customprospect_constraints = True
		End If
		
	End Function
	
	''' <summary>
	''' Builds and runs one ALTER TABLE on zipcodes. Unlike the other functions here it is declared
	''' Boolean, so success returns True rather than -1, and failure returns False.
	''' </summary>
	Public Function zipcodes_constraints(ByRef ctype_Renamed As Short) As Boolean
		
		' cmd starts as a single space, so the text sent begins " Alter table zipcodes ". Leading
		' whitespace does not change the statement.
		cmd = " "
		cmd = cmd & "Alter table zipcodes "
		' zipcodes gets three foreign keys and no link to corebio.
		If ctype_Renamed = 3 Then
			cmd = cmd & Membership.str_nocheck
			
			' zip_territ, zip_zone and zip_dstrct default to ' '. A row relying on those defaults
			' passes these keys only if territory, address_zone and districts each hold a ' '
			' code.
			cmd = cmd & " constraint fk1_ziptable foreign key (zip_territ) References territory(table_code),"
			' These constraints are named fk1_ziptable to fk3_ziptable, not fk_ plus the column as
			' in other tables, so anything that looks them up by name has to use these names.
			cmd = cmd & " constraint fk2_ziptable foreign key (zip_zone)   References address_zone(table_code),"
			' zip_dstrct is the last clause, so it has no comma.
			cmd = cmd & " constraint fk3_ziptable foreign key (zip_dstrct) References districts(table_code)"
			' This closes the three-clause foreign key list.
			cmd = cmd & createtables1.paren
			
		ElseIf ctype_Renamed = 1 Then 
			' zipcodes has no check rules. ctype 1 reports success without sending anything to the
			' database.
			zipcodes_constraints = True
			' This path leaves before DoEvents and SQLExecDirect, so ghstmt and retcode keep
			' whatever the previous call left in them.
			Exit Function
		ElseIf ctype_Renamed = 6 Then 
			cmd = cmd & str_nocheck
			' The key is on zip_zip, so each zip value can be stored only once.
			cmd = cmd & " constraint pk_zipcodes primary key " & str_nonclustered & " (zip_zip) "
			' The space after "(zip_zip)" is only whitespace before paren2.
			cmd = cmd & createtables1.paren2
		ElseIf ctype_Renamed = 2 Then 
			' Both forms below set defaults for the same fourteen columns, in the same order.
			If Form1.DefInstance.Option1(3).Checked = True Then
				cmd = cmd & str_nocheck
				' zip_city, zip_state and zip_county default to ' ' and have no foreign key or
				' check.
				cmd = cmd & " CONSTRAINT df_zip_city   DEFAULT (' ')  FOR zip_city, "
				cmd = cmd & " CONSTRAINT df_zip_state  DEFAULT (' ')  FOR zip_state, "
				cmd = cmd & " CONSTRAINT df_zip_county DEFAULT (' ')  FOR zip_county, "
				cmd = cmd & " CONSTRAINT df_zip_dstrct DEFAULT (' ')  FOR zip_dstrct, "
				' zip_rgion1 also defaults to ' ' and has no foreign key, unlike zip_dstrct,
				' zip_territ and zip_zone.
				cmd = cmd & " CONSTRAINT df_zip_rgion1 DEFAULT (' ')  FOR zip_rgion1, "
				cmd = cmd & " CONSTRAINT df_zip_territ DEFAULT (' ')  FOR zip_territ, "
				' The four group columns share the default 67108863 in both dialects. A change to
				' one list has to be made in the other.
				cmd = cmd & " CONSTRAINT df_zip_mgp1   DEFAULT (67108863)     FOR zip_mgp1, "
				cmd = cmd & " CONSTRAINT df_zip_mgp2   DEFAULT (67108863)     FOR zip_mgp2, "
				cmd = cmd & " CONSTRAINT df_zip_agp1   DEFAULT (67108863)     FOR zip_agp1, "
				cmd = cmd & " CONSTRAINT df_zip_agp2   DEFAULT (67108863)     FOR zip_agp2, "
				' zip_date and zip_user take str_df_date and str_df_user. No crdate default is set
				' for this table, unlike most tables here.
				cmd = cmd & " CONSTRAINT df_zip_date   DEFAULT (" & str_df_date & ")    FOR zip_date, "
				cmd = cmd & " CONSTRAINT df_zip_user   DEFAULT (" & str_df_user & ")     FOR zip_user, "
				cmd = cmd & " CONSTRAINT df_zip_ugrp   DEFAULT (' ')  FOR zip_ugrp, "
				' zip_zone ends the SQL Server list without a comma.
				cmd = cmd & " CONSTRAINT df_zip_zone   DEFAULT (' ')  FOR zip_zone "
			Else
				' A leading space before MODIFY, as in customprospect, keeps it apart from the
				' table name even though cmd already ends with one.
				cmd = cmd & " MODIFY ("
				cmd = cmd & " zip_city   DEFAULT (' '),"
				cmd = cmd & " zip_state  DEFAULT (' '),"
				cmd = cmd & " zip_county DEFAULT (' '),"
				cmd = cmd & " zip_dstrct DEFAULT (' ') ,"
				cmd = cmd & " zip_rgion1 DEFAULT (' ') ,"
				cmd = cmd & " zip_territ DEFAULT (' '),"
				cmd = cmd & " zip_mgp1   DEFAULT (67108863),"
				cmd = cmd & " zip_mgp2   DEFAULT (67108863),"
				cmd = cmd & " zip_agp1   DEFAULT (67108863),"
				cmd = cmd & " zip_agp2   DEFAULT (67108863),"
				cmd = cmd & " zip_date   DEFAULT (" & str_df_date & ") ,"
				cmd = cmd & " zip_user   DEFAULT (" & str_df_user & ") ,"
				cmd = cmd & " zip_ugrp   DEFAULT (' '),"
				' The final "))" closes the DEFAULT value and the MODIFY list together.
				cmd = cmd & " zip_zone   DEFAULT (' '))"
			End If
		End If
		
		System.Windows.Forms.Application.DoEvents()
		' A ctype other than 1, 2, 3 or 6 reaches this call with only " Alter table zipcodes " in
		' cmd.
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		
		If retcode = ODBC32.SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			zipcodes_constraints = True
		End If
	End Function
	
	''' <summary>
	''' Builds and runs one ALTER TABLE on tasks. ctype 3 adds foreign keys, 1 checks, 6 the key and
	''' 2 defaults.
	''' </summary>
	Public Function tasks_constraints(ByRef ctype_Renamed As Short) As Short
		
		' Starts the tasks statement; the fnum value pinned here is '12'.
		cmd = "Alter table tasks "
		
		' This branch adds eleven foreign key clauses in one statement.
		If ctype_Renamed = 3 Then
			cmd = cmd & Membership.str_nocheck
			' taskid must match an existing corebio coreid or be NULL once this key exists.
			' corebio must already be keyed on coreid.
			cmd = cmd & "  constraint fk_taskid     foreign key (taskid)     References corebio(coreid),"
			' tasklook1 to tasklook6 get no default in either defaults list, so they are checked
			' only when a value is stored.
			cmd = cmd & " constraint fk_tasklook1 foreign  key (tasklook1)  References tasks_lookup1(table_code),"
			cmd = cmd & " constraint fk_tasklook2 foreign  key (tasklook2)  References tasks_lookup2(table_code),"
			cmd = cmd & " constraint fk_tasklook3 foreign  key (tasklook3)  References tasks_lookup3(table_code),"
			' The extra leading space on some clauses is only whitespace.
			cmd = cmd & "  constraint fk_tasksource foreign key (tasksource) References source_types(table_code),"
			cmd = cmd & "  constraint fk_taskstatus foreign key (taskstatus) References task_status(table_code),"
			cmd = cmd & " constraint fk_tasklook4 foreign  key (tasklook4)  References tasks_lookup4(table_code),"
			cmd = cmd & " constraint fk_tasklook5 foreign  key (tasklook5)  References tasks_lookup5(table_code),"
			cmd = cmd & " constraint fk_tasklook6 foreign  key (tasklook6)  References tasks_lookup6(table_code),"
			' tasktype points at tasks_type, not at action_type, which actions uses for its own
			' type column.
			cmd = cmd & " constraint fk_tasktype foreign  key (tasktype)    References tasks_type(table_code),"
			' priority is shared with actions.actprior. Both columns default to ' ', so one ' '
			' code there serves defaulted rows in both tables.
			cmd = cmd & "  constraint fk_taskprior  foreign key (taskprior)  References priority(table_code)"
			
			' This closes the eleven-clause foreign key list.
			cmd = cmd & createtables1.paren
		ElseIf ctype_Renamed = 1 Then 
			cmd = cmd & Membership.str_nocheck
			' Pins taskfnum to '12'. The default in both default lists carries the same literal
			' and must change with it.
			cmd = cmd & " CONSTRAINT ck_taskfnum   CHECK (taskfnum = '12'), "
			' taskyesno defaults to 'N' in both defaults lists, which this rule accepts.
			cmd = cmd & " constraint ck_taskyesno   CHECK (taskyesno in ('Y','N')),"
			' taskchk1 to taskchk10 pair with df_taskchk1 to df_taskchk10. For example, a row with
			' taskchk2 = 'X' is refused.
			cmd = cmd & " constraint ck_taskchk1  CHECK (taskchk1 in ('Y','N')),"
			cmd = cmd & " constraint ck_taskchk2  CHECK (taskchk2 in ('Y','N')),"
			cmd = cmd & " constraint ck_taskchk3  CHECK (taskchk3 in ('Y','N')),"
			cmd = cmd & " constraint ck_taskchk4  CHECK (taskchk4 in ('Y','N')),"
			cmd = cmd & " constraint ck_taskchk5  CHECK (taskchk5 in ('Y','N')),"
			cmd = cmd & " constraint ck_taskchk6  CHECK (taskchk6 in ('Y','N')),"
			cmd = cmd & " constraint ck_taskchk7  CHECK (taskchk7 in ('Y','N')),"
			cmd = cmd & " constraint ck_taskchk8  CHECK (taskchk8 in ('Y','N')),"
			cmd = cmd & " constraint ck_taskchk9  CHECK (taskchk9 in ('Y','N')),"
			cmd = cmd & " constraint ck_taskchk10 CHECK (taskchk10 in ('Y','N')),"
			' taskcompfl defaults to 'N', which this rule accepts.
			cmd = cmd & " CONSTRAINT ck_taskcompfl CHECK (taskcompfl in ('Y','N') ) "
			' This closes the check list after ck_taskcompfl, which has no comma.
			cmd = cmd & createtables1.paren
		ElseIf ctype_Renamed = 6 Then 
			cmd = cmd & Membership.str_nocheck
			' The key is on taskkey.
			cmd = cmd & " constraint pk_tasks primary key " & Membership.str_nonclustered & " (taskkey) "
			' The key branch closes with paren2.
			cmd = cmd & createtables1.paren2
			
		ElseIf ctype_Renamed = 2 Then 
			' The dialect for this defaults statement is chosen here from Option1(3).
			If Form1.DefInstance.Option1(3).Checked = True Then
				cmd = cmd & Membership.str_nocheck
				' taskdoc gets a default but no check rule.
				cmd = cmd & " CONSTRAINT df_taskdoc    DEFAULT ('N')  FOR taskdoc, "
				cmd = cmd & " CONSTRAINT df_taskdate   DEFAULT (" & Membership.str_df_date & ")    FOR taskdate, "
				cmd = cmd & " CONSTRAINT df_taskuserid DEFAULT (" & Membership.str_df_user & ")     FOR taskuserid, "
				cmd = cmd & " CONSTRAINT df_taskugroup DEFAULT (' ')  FOR taskugroup, "
				' taskactkey defaults to 0, and no foreign key to actions is added for it here.
				cmd = cmd & " CONSTRAINT df_taskactkey DEFAULT (0)    FOR taskactkey, "
				' taskstatus, taskprior, tasksource and tasktype default to ' '. Rows that keep
				' those defaults need a ' ' code in the referenced lookup tables.
				cmd = cmd & " CONSTRAINT df_taskstatus DEFAULT (' ')  FOR taskstatus, "
				cmd = cmd & " CONSTRAINT df_taskprior  DEFAULT (' ')  FOR taskprior, "
				cmd = cmd & " CONSTRAINT df_tasksource DEFAULT (' ')  FOR tasksource, "
				cmd = cmd & " CONSTRAINT df_tasktype   DEFAULT (' ')  FOR tasktype, "
				cmd = cmd & " CONSTRAINT df_taskcrdate DEFAULT (" & Membership.str_df_date & ")    FOR taskcrdate, "
				cmd = cmd & " CONSTRAINT df_taskcompfl DEFAULT ('N')  FOR taskcompfl, "
				cmd = cmd & " constraint df_taskyesno   DEFAULT ('N') for taskyesno,"
				cmd = cmd & " constraint df_taskchk1   DEFAULT ('N') for taskchk1,"
				cmd = cmd & " constraint df_taskchk2   DEFAULT ('N') for taskchk2,"
				cmd = cmd & " constraint df_taskchk3   DEFAULT ('N') for taskchk3,"
				cmd = cmd & " constraint df_taskchk4   DEFAULT ('N') for taskchk4,"
				cmd = cmd & " constraint df_taskchk5   DEFAULT ('N') for taskchk5,"
				cmd = cmd & " constraint df_taskchk6   DEFAULT ('N') for taskchk6,"
				cmd = cmd & " constraint df_taskchk7   DEFAULT ('N') for taskchk7,"
				cmd = cmd & " constraint df_taskchk8   DEFAULT ('N') for taskchk8,"
				cmd = cmd & " constraint df_taskchk9   DEFAULT ('N') for taskchk9,"
				cmd = cmd & " constraint df_taskchk10  DEFAULT ('N') for taskchk10,"
				' taskfnum ends the SQL Server list, so it has no comma.
				cmd = cmd & " CONSTRAINT df_taskfnum   DEFAULT ('12')     FOR taskfnum "
			Else
				cmd = cmd & " MODIFY ("
				' The MODIFY entries follow the SQL Server list in the same order with the same
				' values.
				cmd = cmd & " taskdoc        DEFAULT ('N') ,"
				cmd = cmd & " taskdate       DEFAULT (" & Membership.str_df_date & "),"
				cmd = cmd & " taskuserid     DEFAULT (" & Membership.str_df_user & "),"
				cmd = cmd & " taskugroup     DEFAULT (' '),"
				cmd = cmd & " taskactkey     DEFAULT (0),"
				cmd = cmd & " taskstatus     DEFAULT (' ') ,"
				cmd = cmd & " taskprior      DEFAULT (' ') ,"
				cmd = cmd & " tasksource     DEFAULT (' '),"
				cmd = cmd & " tasktype       DEFAULT (' '),"
				cmd = cmd & " taskcrdate     DEFAULT (" & Membership.str_df_date & ")  ,"
				cmd = cmd & " taskcompfl     DEFAULT ('N'),"
				cmd = cmd & " taskyesno      DEFAULT ('N'),"
				cmd = cmd & " taskchk1   DEFAULT ('N'),"
				cmd = cmd & " taskchk2   DEFAULT ('N'),"
				cmd = cmd & " taskchk3   DEFAULT ('N'),"
				cmd = cmd & " taskchk4   DEFAULT ('N'),"
				cmd = cmd & " taskchk5   DEFAULT ('N'),"
				cmd = cmd & " taskchk6   DEFAULT ('N'),"
				cmd = cmd & " taskchk7   DEFAULT ('N'),"
				cmd = cmd & " taskchk8   DEFAULT ('N'),"
				cmd = cmd & " taskchk9   DEFAULT ('N'),"
				cmd = cmd & " taskchk10  DEFAULT ('N'),"
				' The "))" closes taskfnum's DEFAULT value and then the MODIFY list.
				cmd = cmd & " taskfnum       DEFAULT ('12'))"
			End If
		End If
		
		System.Windows.Forms.Application.DoEvents()
		' The finished tasks statement is sent once; any clause the server refuses stops the whole
		' list.
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		
		' On SQL_ERROR the result stays 0 and nothing is freed before DescribeError runs.
		If retcode = ODBC32.SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			tasks_constraints = True
		End If
		
	End Function
	
	''' <summary>
	''' Builds and runs one ALTER TABLE on attachments. ctype 1 adds its single check, 6 the key on
	''' dockey and 2 the defaults.
	''' </summary>
	Public Function attachments_constraints(ByRef ctype_Renamed As Short) As Short
		
		' The leading space in the prefix only adds whitespace to the text sent.
		cmd = " Alter table attachments "
		
		' ctype 3 is tested first, so the function leaves before any text is added to cmd.
		If ctype_Renamed = 3 Then 
			' attachments gets no foreign keys. ctype 3 leaves without sending anything, and the
			' result stays 0, the same value a failed statement returns.
			Exit Function
		ElseIf ctype_Renamed = 1 Then 
			cmd = cmd & Membership.str_nocheck
			' docisphoto defaults to 'N', which this rule accepts.
			cmd = cmd & " CONSTRAINT ck_docisphoto   CHECK (docisphoto in ('Y','N')) "
			' The single check clause has no comma before paren.
			cmd = cmd & createtables1.paren
		ElseIf ctype_Renamed = 6 Then 
			cmd = cmd & Membership.str_nocheck
			' pk_attachments gets no tablespace clause in either dialect; only donor's key branch
			' adds one.
			cmd = cmd & " constraint pk_attachments primary key " & Membership.str_nonclustered & " (dockey) "
			cmd = cmd & createtables1.paren2
		ElseIf ctype_Renamed = 2 Then 
			' Both forms below set the same seven defaults, in the same order.
			If Form1.DefInstance.Option1(3).Checked = True Then
				cmd = cmd & Membership.str_nocheck
				' docid defaults to ' '. attachments gets no foreign keys here, so no other table
				' has to hold a blank id for it.
				cmd = cmd & " CONSTRAINT df_docid   DEFAULT (' ') FOR docid,"
				cmd = cmd & " CONSTRAINT df_docdate     DEFAULT (" & Membership.str_df_date & ") FOR docdate,"
				' The space before the comma is only whitespace.
				cmd = cmd & " CONSTRAINT df_docuserid   DEFAULT (" & Membership.str_df_user & ") FOR docuserid ,"
				cmd = cmd & " CONSTRAINT df_docugroup   DEFAULT (' ') FOR docugroup,"
				' docjntkey and doclnkkey default to the number 0 and carry no key or check.
				cmd = cmd & " CONSTRAINT df_docjntkey   DEFAULT (0) FOR docjntkey,"
				cmd = cmd & " CONSTRAINT df_doclnkkey   DEFAULT (0) FOR doclnkkey,"
				' Last SQL Server clause, so no comma.
				cmd = cmd & " CONSTRAINT df_docisphoto   DEFAULT ('N') FOR docisphoto"
			Else
				cmd = cmd & " MODIFY ("
				cmd = cmd & " docid       DEFAULT (' '),"
				cmd = cmd & " docdate     DEFAULT (" & Membership.str_df_date & "),"
				cmd = cmd & " docuserid   DEFAULT (" & Membership.str_df_user & "),"
				cmd = cmd & " docugroup   DEFAULT (' '),"
				cmd = cmd & " docjntkey   DEFAULT (0),"
				cmd = cmd & " doclnkkey   DEFAULT (0),"
				' The final "(' ') )" closes docisphoto's DEFAULT value and then the MODIFY list.
				cmd = cmd & " docisphoto  DEFAULT ('N') )"
			End If
			
		End If
		
		System.Windows.Forms.Application.DoEvents()
		' ctype values other than 1, 2 and 6 that are not 3 send only the prefix.
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		
		' The failure result is 0, the same value the ctype 3 early exit returns, so a caller
		' cannot tell the two apart from the result alone.
		If retcode = ODBC32.SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			attachments_constraints = True
		End If
		
	End Function
	
	''' <summary>
	''' Builds and runs one ALTER TABLE on research_source. ctype 3 adds foreign keys, 1 checks, 6
	''' the key and 2 defaults.
	''' </summary>
	Public Function research_source_constraints(ByRef ctype_Renamed As Short) As Short
		
		' cmd starts as a single space before the ALTER TABLE text, which only adds leading
		' whitespace.
		cmd = " "
		cmd = cmd & "Alter table research_source "
		
		' This branch adds seven foreign key clauses in one statement.
		If ctype_Renamed = 3 Then
			cmd = cmd & Membership.str_nocheck
			' "corebio (coreid)", with a space before the parenthesis, is read the same as
			' "corebio(coreid)".
			cmd = cmd & " constraint fk_resid      foreign key (resid)      References corebio (coreid),"
			' reslook1 to reslook3 get no default in either defaults list.
			cmd = cmd & " constraint fk_reslook1 foreign  key (reslook1)  References research_source_lookup1(table_code),"
			cmd = cmd & " constraint fk_reslook2 foreign  key (reslook2)  References research_source_lookup2(table_code),"
			cmd = cmd & " constraint fk_reslook3 foreign  key (reslook3)  References research_source_lookup3(table_code),"
			cmd = cmd & " constraint fk_ressource  foreign key (ressource)  References source_types (table_code),"
			' resadesrc references ade_source by table_val, which must already be keyed there.
			cmd = cmd & " constraint fk_resadesrc foreign  key (resadesrc)  References ade_source(table_val),"
			' resresourc is the last clause, so it has no comma.
			cmd = cmd & " constraint fk_resresourc foreign key (resresourc) References resource_name (table_code)"
			' This closes the seven-clause foreign key list.
			cmd = cmd & createtables1.paren
			
		ElseIf ctype_Renamed = 1 Then 
			cmd = cmd & Membership.str_nocheck
			' "= 'N' or (= 'Y')" is the same test as IN ('Y','N'), and a NULL passes either form.
			cmd = cmd & " CONSTRAINT ck_reschecked    CHECK (reschecked = 'N' or (reschecked = 'Y')), "
			' resinfofnd uses the same two-way test as reschecked, and both default to 'N' in both
			' defaults lists.
			cmd = cmd & " CONSTRAINT ck_resinfofnd    CHECK (resinfofnd = 'N' or (resinfofnd = 'Y')), "
			' resyesno and respend both default to 'N' in both defaults lists.
			cmd = cmd & " constraint ck_resyesno  CHECK (resyesno in ('Y','N')),"
			cmd = cmd & " constraint ck_respend   CHECK (respend in ('Y','N')),"
			' reschk1 to reschk10 pair with df_reschk1 to df_reschk10.
			cmd = cmd & " constraint ck_reschk1  CHECK (reschk1 in ('Y','N')),"
			cmd = cmd & " constraint ck_reschk2  CHECK (reschk2 in ('Y','N')),"
			cmd = cmd & " constraint ck_reschk3  CHECK (reschk3 in ('Y','N')),"
			cmd = cmd & " constraint ck_reschk4  CHECK (reschk4 in ('Y','N')),"
			cmd = cmd & " constraint ck_reschk5  CHECK (reschk5 in ('Y','N')),"
			cmd = cmd & " constraint ck_reschk6  CHECK (reschk6 in ('Y','N')),"
			cmd = cmd & " constraint ck_reschk7  CHECK (reschk7 in ('Y','N')),"
			cmd = cmd & " constraint ck_reschk8  CHECK (reschk8 in ('Y','N')),"
			cmd = cmd & " constraint ck_reschk9  CHECK (reschk9 in ('Y','N')),"
			cmd = cmd & " constraint ck_reschk10 CHECK (reschk10 in ('Y','N')),"
			' Pins resfnum to '27'. The default in both default lists uses the same literal.
			cmd = cmd & " CONSTRAINT ck_resfnum   CHECK (resfnum = '27') "
			' This closes the check list after ck_resfnum, which has no comma.
			cmd = cmd & createtables1.paren
		ElseIf ctype_Renamed = 6 Then 
			cmd = cmd & Membership.str_nocheck
			' The key is on reskey.
			cmd = cmd & " constraint pk_research_source primary key " & Membership.str_nonclustered & " (reskey)"
			' The key branch closes with paren2.
			cmd = cmd & createtables1.paren2
			
		ElseIf ctype_Renamed = 2 Then 
			' Both forms below set defaults for the same 23 columns, in the same order.
			If Form1.DefInstance.Option1(3).Checked = True Then
				cmd = cmd & Membership.str_nocheck
				' resdoc gets a default but no check rule.
				cmd = cmd & " CONSTRAINT df_resdoc     DEFAULT ('N')  FOR resdoc, "
				cmd = cmd & " CONSTRAINT df_resdate    DEFAULT (" & Membership.str_df_date & ")    FOR resdate, "
				cmd = cmd & " CONSTRAINT df_resuserid  DEFAULT (" & Membership.str_df_user & ")     FOR resuserid, "
				' The group column is resusergrp in this table.
				cmd = cmd & " CONSTRAINT df_resusergrp     DEFAULT (' ')  FOR resusergrp, "
				cmd = cmd & " CONSTRAINT df_reschecked     DEFAULT ('N')  FOR reschecked, "
				cmd = cmd & " CONSTRAINT df_resinfofnd     DEFAULT ('N')  FOR resinfofnd, "
				' resresourc and ressource default to ' '. A row relying on that needs a ' ' code
				' in resource_name and source_types to pass the foreign keys.
				cmd = cmd & " CONSTRAINT df_resresourc     DEFAULT (' ')  FOR resresourc, "
				' resdonrkey defaults to 0 and has no foreign key in this module.
				cmd = cmd & " CONSTRAINT df_resdonrkey     DEFAULT (0)    FOR resdonrkey, "
				cmd = cmd & " CONSTRAINT df_resfnum    DEFAULT ('27')     FOR resfnum, "
				cmd = cmd & " CONSTRAINT df_rescrdate  DEFAULT (" & Membership.str_df_date & ")    FOR rescrdate, "
				cmd = cmd & " constraint df_resyesno   DEFAULT ('N') for resyesno,"
				cmd = cmd & " constraint df_respend   DEFAULT ('N') for respend,"
				cmd = cmd & " constraint df_reschk1   DEFAULT ('N') for reschk1,"
				cmd = cmd & " constraint df_reschk2   DEFAULT ('N') for reschk2,"
				cmd = cmd & " constraint df_reschk3   DEFAULT ('N') for reschk3,"
				cmd = cmd & " constraint df_reschk4   DEFAULT ('N') for reschk4,"
				cmd = cmd & " constraint df_reschk5   DEFAULT ('N') for reschk5,"
				cmd = cmd & " constraint df_reschk6   DEFAULT ('N') for reschk6,"
				cmd = cmd & " constraint df_reschk7   DEFAULT ('N') for reschk7,"
				cmd = cmd & " constraint df_reschk8   DEFAULT ('N') for reschk8,"
				cmd = cmd & " constraint df_reschk9   DEFAULT ('N') for reschk9,"
				cmd = cmd & " constraint df_reschk10  DEFAULT ('N') for reschk10,"
				' ressource ends the SQL Server list without a comma.
				cmd = cmd & " CONSTRAINT df_ressource  DEFAULT (' ')  FOR ressource "
			Else
				cmd = cmd & "MODIFY ("
				cmd = cmd & " resdoc     DEFAULT ('N') ,"
				cmd = cmd & " resdate    DEFAULT (" & Membership.str_df_date & "),"
				' The spaces around the comma are only whitespace.
				cmd = cmd & " resuserid  DEFAULT (" & Membership.str_df_user & ") , "
				cmd = cmd & " resusergrp     DEFAULT (' '),"
				cmd = cmd & " reschecked     DEFAULT ('N'),"
				cmd = cmd & " resinfofnd     DEFAULT ('N'),"
				cmd = cmd & " resresourc     DEFAULT (' '),"
				cmd = cmd & " resdonrkey     DEFAULT (0)  ,"
				cmd = cmd & " resfnum    DEFAULT ('27')   ,"
				cmd = cmd & " rescrdate  DEFAULT (" & Membership.str_df_date & ") ,"
				cmd = cmd & " resyesno   DEFAULT ('N'),"
				cmd = cmd & " respend   DEFAULT ('N'),"
				cmd = cmd & " reschk1   DEFAULT ('N'),"
				cmd = cmd & " reschk2   DEFAULT ('N'),"
				cmd = cmd & " reschk3   DEFAULT ('N'),"
				cmd = cmd & " reschk4   DEFAULT ('N'),"
				cmd = cmd & " reschk5   DEFAULT ('N'),"
				cmd = cmd & " reschk6   DEFAULT ('N'),"
				cmd = cmd & " reschk7   DEFAULT ('N'),"
				cmd = cmd & " reschk8   DEFAULT ('N'),"
				cmd = cmd & " reschk9   DEFAULT ('N'),"
				cmd = cmd & " reschk10  DEFAULT ('N'),"
				' The "))" closes ressource's DEFAULT value and then the MODIFY list.
				cmd = cmd & " ressource  DEFAULT (' '))"
			End If
		End If
		
		System.Windows.Forms.Application.DoEvents()
		' The research_source statement goes out in one call.
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		
		If retcode = ODBC32.SQL_ERROR Then
			' DescribeError reads the diagnostics that the failed call left on ghstmt.
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			research_source_constraints = True
		End If
		
	End Function
	
	''' <summary>
	''' Builds and runs one ALTER TABLE on demogrph. ctype 3 adds foreign keys, 1 checks, 6 the key
	''' and 2 defaults.
	''' </summary>
	Public Function demogrph_constraints(ByRef ctype_Renamed As Short) As Short
		
		' Starts the demogrph statement; the fnum value pinned here is '20'.
		cmd = "Alter table demogrph "
		
		' This branch adds nine foreign key clauses in one statement.
		If ctype_Renamed = 3 Then
			cmd = cmd & Membership.str_nocheck
			cmd = cmd & " constraint fk_demoid     foreign key (demoid)     References corebio(coreid),"
			cmd = cmd & " constraint fk_demosource foreign key (demosource) References source_types(table_code),"
			' demotype and demosegmnt default to ' ', so demographic_type and demographic_segments
			' need a ' ' code for rows that keep those defaults.
			cmd = cmd & " constraint fk_demotype   foreign key (demotype)   References demographic_type(table_code),"
			cmd = cmd & " constraint fk_demosegmnt foreign key (demosegmnt) References demographic_segments(table_code),"
			' The lookup tables are named demograph_lookup1 to demograph_lookup3, not
			' demogrph_lookupN, and the names must be written exactly as shown.
			cmd = cmd & " constraint fk_demolook1 foreign  key (demolook1)  References demograph_lookup1(table_code),"
			cmd = cmd & " constraint fk_demolook2 foreign  key (demolook2)  References demograph_lookup2(table_code),"
			cmd = cmd & " constraint fk_demolook3 foreign  key (demolook3)  References demograph_lookup3(table_code),"
			' demoadesrc references ade_source by table_val, not table_code.
			cmd = cmd & " constraint fk_demoadesrc foreign  key (demoadesrc)  References ade_source(table_val),"
			' demortngco references rating_companies, the same table finance.finratcomp
			' references. Both default to ' ', so one ' ' code there would serve both.
			cmd = cmd & " constraint fk_demortngco foreign key (demortngco) References rating_companies(table_code)"
			' This closes the nine-clause foreign key list.
			cmd = cmd & createtables1.paren
		
		ElseIf ctype_Renamed = 1 Then 
			cmd = cmd & Membership.str_nocheck
			' demoyesno and demopend default to 'N' in both defaults lists.
			cmd = cmd & " constraint ck_demoyesno   CHECK (demoyesno in ('Y','N')),"
			cmd = cmd & " constraint ck_demopend   CHECK (demopend in ('Y','N')),"
			' demochk1 to demochk10 pair with the ten chk defaults.
			cmd = cmd & " constraint ck_demochk1  CHECK (demochk1 in ('Y','N')),"
			cmd = cmd & " constraint ck_demochk2  CHECK (demochk2 in ('Y','N')),"
			cmd = cmd & " constraint ck_demochk3  CHECK (demochk3 in ('Y','N')),"
			cmd = cmd & " constraint ck_demochk4  CHECK (demochk4 in ('Y','N')),"
			cmd = cmd & " constraint ck_demochk5  CHECK (demochk5 in ('Y','N')),"
			cmd = cmd & " constraint ck_demochk6  CHECK (demochk6 in ('Y','N')),"
			cmd = cmd & " constraint ck_demochk7  CHECK (demochk7 in ('Y','N')),"
			cmd = cmd & " constraint ck_demochk8  CHECK (demochk8 in ('Y','N')),"
			cmd = cmd & " constraint ck_demochk9  CHECK (demochk9 in ('Y','N')),"
			cmd = cmd & " constraint ck_demochk10 CHECK (demochk10 in ('Y','N')),"
			' demoactive defaults to 'N', which this rule accepts.
			cmd = cmd & " constraint ck_demoactive CHECK (demoactive in ('Y','N')),"
			' Pins demofnum to '20'. The default in both default lists supplies it.
			cmd = cmd & " CONSTRAINT ck_demofnum  CHECK (demofnum = '20') "
			' This closes the check list after ck_demofnum.
			cmd = cmd & createtables1.paren
		
		ElseIf ctype_Renamed = 6 Then 
			cmd = cmd & Membership.str_nocheck
			' The key is on demokey.
			cmd = cmd & " constraint pk_demogrph primary key " & Membership.str_nonclustered & " (demokey) "
			' The key branch closes with paren2.
			cmd = cmd & createtables1.paren2
		
		ElseIf ctype_Renamed = 2 Then 
			' Both forms below set defaults for the same 25 columns, in the same order.
			If Form1.DefInstance.Option1(3).Checked = True Then
				cmd = cmd & Membership.str_nocheck
				' demodoc gets a default but no check rule.
				cmd = cmd & " CONSTRAINT df_demodoc    DEFAULT ('N')  FOR demodoc, "
				cmd = cmd & " CONSTRAINT df_demodate   DEFAULT (" & Membership.str_df_date & ")    FOR demodate, "
				cmd = cmd & " CONSTRAINT df_demouserid DEFAULT (" & Membership.str_df_user & ")     FOR demouserid, "
				cmd = cmd & " CONSTRAINT df_demougroup DEFAULT (' ')  FOR demougroup, "
				cmd = cmd & " CONSTRAINT df_demotype   DEFAULT (' ')  FOR demotype, "
				cmd = cmd & " CONSTRAINT df_demortngco DEFAULT (' ')  FOR demortngco, "
				cmd = cmd & " CONSTRAINT df_demosegmnt DEFAULT (' ')  FOR demosegmnt, "
				cmd = cmd & " CONSTRAINT df_demosource DEFAULT (' ')  FOR demosource, "
				cmd = cmd & " CONSTRAINT df_demofnum   DEFAULT ('20')     FOR demofnum, "
				cmd = cmd & " constraint df_demoyesno  DEFAULT ('N') for demoyesno,"
				cmd = cmd & " constraint df_demopend   DEFAULT ('N') for demopend,"
				' demojntid (' ') and demojntkey (0) carry no key or check.
				cmd = cmd & " CONSTRAINT df_demojntid  DEFAULT (' ') FOR demojntid,"
				cmd = cmd & " CONSTRAINT df_demojntkey DEFAULT (0)  FOR demojntkey,"
				cmd = cmd & " constraint df_demochk1   DEFAULT ('N') for demochk1,"
				cmd = cmd & " constraint df_demochk2   DEFAULT ('N') for demochk2,"
				cmd = cmd & " constraint df_demochk3   DEFAULT ('N') for demochk3,"
				cmd = cmd & " constraint df_demochk4   DEFAULT ('N') for demochk4,"
				cmd = cmd & " constraint df_demochk5   DEFAULT ('N') for demochk5,"
				cmd = cmd & " constraint df_demochk6   DEFAULT ('N') for demochk6,"
				cmd = cmd & " constraint df_demochk7   DEFAULT ('N') for demochk7,"
				cmd = cmd & " constraint df_demochk8   DEFAULT ('N') for demochk8,"
				cmd = cmd & " constraint df_demochk9   DEFAULT ('N') for demochk9,"
				cmd = cmd & " constraint df_demochk10  DEFAULT ('N') for demochk10,"
				cmd = cmd & " constraint df_demoactive  DEFAULT ('N') for demoactive,"
				' democrdate ends the SQL Server list without a comma.
				cmd = cmd & " CONSTRAINT df_democrdate DEFAULT (" & Membership.str_df_date & ")    FOR democrdate "
			Else
				cmd = cmd & "MODIFY ("
				cmd = cmd & " demodoc     DEFAULT ('N'),"
				cmd = cmd & " demodate    DEFAULT (" & Membership.str_df_date & "),"
				cmd = cmd & " demouserid  DEFAULT (" & Membership.str_df_user & "),"
				cmd = cmd & " demougroup  DEFAULT (' '),"
				cmd = cmd & " demotype    DEFAULT (' ') ,"
				cmd = cmd & " demortngco  DEFAULT (' '),"
				cmd = cmd & " demosegmnt  DEFAULT (' ') ,"
				cmd = cmd & " demosource  DEFAULT (' ') ,"
				cmd = cmd & " demofnum    DEFAULT ('20')  ,"
				cmd = cmd & " demoyesno   DEFAULT ('N'),"
				cmd = cmd & " demopend    DEFAULT ('N'),"
				cmd = cmd & " demojntid   DEFAULT (' '),"
				cmd = cmd & " demojntkey  DEFAULT (0),"
				cmd = cmd & " demochk1   DEFAULT ('N'),"
				cmd = cmd & " demochk2   DEFAULT ('N'),"
				cmd = cmd & " demochk3   DEFAULT ('N'),"
				cmd = cmd & " demochk4   DEFAULT ('N'),"
				cmd = cmd & " demochk5   DEFAULT ('N'),"
				cmd = cmd & " demochk6   DEFAULT ('N'),"
				cmd = cmd & " demochk7   DEFAULT ('N'),"
				cmd = cmd & " demochk8   DEFAULT ('N'),"
				cmd = cmd & " demochk9   DEFAULT ('N'),"
				cmd = cmd & " demochk10  DEFAULT ('N'),"
				cmd = cmd & " demoactive  DEFAULT ('N'),"
				' The closing text ends democrdate's DEFAULT value and then the MODIFY list.
				cmd = cmd & " democrdate  DEFAULT (" & Membership.str_df_date & ") )"
			End If
		End If
		
		System.Windows.Forms.Application.DoEvents()
		' The demogrph statement goes out in one call; one refused clause stops the rest.
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		
		If retcode = ODBC32.SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			demogrph_constraints = True
		End If
		
	End Function
	
	''' <summary>
	''' Builds and runs one ALTER TABLE on finance. ctype 3 adds foreign keys, 1 checks, 6 the key
	''' and 2 defaults.
	''' </summary>
	Public Function finance_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = " "
		cmd = cmd & "Alter table finance "
		
		' This branch adds eight foreign key clauses in one statement.
		If ctype_Renamed = 3 Then 
			cmd = cmd & Membership.str_nocheck
			cmd = cmd & " constraint fk_finid     foreign key (finid)     References corebio(coreid),"
			cmd = cmd & " constraint fk_finsource foreign key (finsource) References source_types(table_code),"
			cmd = cmd & " constraint fk_finlook1 foreign  key (finlook1)  References finance_lookup1(table_code),"
			cmd = cmd & " constraint fk_finlook2 foreign  key (finlook2)  References finance_lookup2(table_code),"
			cmd = cmd & " constraint fk_finlook3 foreign  key (finlook3)  References finance_lookup3(table_code),"
			cmd = cmd & " constraint fk_finratcomp foreign key (finratcomp) References rating_companies(table_code),"
			' finadesrc references ade_source by table_val.
			cmd = cmd & " constraint fk_finadesrc foreign  key (finadesrc)  References ade_source(table_val),"
			' fintype defaults to ' ', so financial_types needs a ' ' code for rows that keep that
			' default.
			cmd = cmd & " constraint fk_fintype   foreign key (fintype)   References financial_types(table_code)"
			' This closes the eight-clause foreign key list.
			cmd = cmd & createtables1.paren
			
		ElseIf ctype_Renamed = 1 Then 
			cmd = cmd & Membership.str_nocheck
			' finyesno, finpend and finactive each default to 'N' in both defaults lists.
			cmd = cmd & " constraint ck_finyesno   CHECK (finyesno in ('Y','N')),"
			cmd = cmd & " constraint ck_finpend   CHECK (finpend in ('Y','N')),"
			cmd = cmd & " constraint ck_finchk1  CHECK (finchk1 in ('Y','N')),"
			cmd = cmd & " constraint ck_finchk2  CHECK (finchk2 in ('Y','N')),"
			cmd = cmd & " constraint ck_finchk3  CHECK (finchk3 in ('Y','N')),"
			cmd = cmd & " constraint ck_finchk4  CHECK (finchk4 in ('Y','N')),"
			cmd = cmd & " constraint ck_finchk5  CHECK (finchk5 in ('Y','N')),"
			cmd = cmd & " constraint ck_finchk6  CHECK (finchk6 in ('Y','N')),"
			cmd = cmd & " constraint ck_finchk7  CHECK (finchk7 in ('Y','N')),"
			cmd = cmd & " constraint ck_finchk8  CHECK (finchk8 in ('Y','N')),"
			cmd = cmd & " constraint ck_finchk9  CHECK (finchk9 in ('Y','N')),"
			cmd = cmd & " constraint ck_finchk10 CHECK (finchk10 in ('Y','N')),"
			' finactive is checked after the chk flags and keeps its comma because ck_finfnum
			' follows it.
			cmd = cmd & " constraint ck_finactive CHECK (finactive in ('Y','N')),"
			' Pins finfnum to '19'. The finfnum default in both default lists must stay equal to
			' it.
			cmd = cmd & " CONSTRAINT ck_finfnum   CHECK (finfnum = '19') "
			' This closes the check list.
			cmd = cmd & createtables1.paren
			
		ElseIf ctype_Renamed = 6 Then 
			cmd = cmd & Membership.str_nocheck
			' The key is on finkey.
			cmd = cmd & " constraint pk_finance primary key " & Membership.str_nonclustered & " (finkey) "
			' The key branch closes with paren2.
			cmd = cmd & createtables1.paren2
			
		ElseIf ctype_Renamed = 2 Then 
			' Both forms below set defaults for the same 25 columns, in the same order.
			If Form1.DefInstance.Option1(3).Checked = True Then
				cmd = cmd & Membership.str_nocheck
				' findoc gets a default but no check rule.
				cmd = cmd & " CONSTRAINT df_findoc     DEFAULT ('N')  FOR findoc, "
				cmd = cmd & " CONSTRAINT df_findate    DEFAULT (" & Membership.str_df_date & ")    FOR findate, "
				cmd = cmd & " CONSTRAINT df_finuserid  DEFAULT (" & Membership.str_df_user & ")     FOR finuserid, "
				cmd = cmd & " CONSTRAINT df_finugroup  DEFAULT (' ')  FOR finugroup, "
				cmd = cmd & " CONSTRAINT df_fintype    DEFAULT (' ')  FOR fintype, "
				' finamount defaults to 0; no check limits its range.
				cmd = cmd & " CONSTRAINT df_finamount  DEFAULT (0)    FOR finamount, "
				cmd = cmd & " CONSTRAINT df_finsource  DEFAULT (' ')  FOR finsource, "
				cmd = cmd & " CONSTRAINT df_finfnum    DEFAULT ('19')     FOR finfnum, "
				cmd = cmd & " constraint df_finyesno   DEFAULT ('N') for finyesno,"
				cmd = cmd & " constraint df_finpend    DEFAULT ('N') for finpend,"
				' finjntid (' ') and finjntkey (0) carry no key or check.
				cmd = cmd & " CONSTRAINT df_finjntid   DEFAULT (' ') FOR finjntid,"
				cmd = cmd & " CONSTRAINT df_finjntkey  DEFAULT (0) FOR finjntkey,"
				cmd = cmd & " constraint df_finchk1   DEFAULT ('N') for finchk1,"
				cmd = cmd & " constraint df_finchk2   DEFAULT ('N') for finchk2,"
				cmd = cmd & " constraint df_finchk3   DEFAULT ('N') for finchk3,"
				cmd = cmd & " constraint df_finchk4   DEFAULT ('N') for finchk4,"
				cmd = cmd & " constraint df_finchk5   DEFAULT ('N') for finchk5,"
				cmd = cmd & " constraint df_finchk6   DEFAULT ('N') for finchk6,"
				cmd = cmd & " constraint df_finchk7   DEFAULT ('N') for finchk7,"
				cmd = cmd & " constraint df_finchk8   DEFAULT ('N') for finchk8,"
				cmd = cmd & " constraint df_finchk9   DEFAULT ('N') for finchk9,"
				cmd = cmd & " constraint df_finchk10  DEFAULT ('N') for finchk10,"
				cmd = cmd & " constraint df_finactive  DEFAULT ('N') for finactive,"
				cmd = cmd & " constraint df_finratcomp DEFAULT (' ') for finratcomp,"
				' fincrdate ends the SQL Server list without a comma or trailing space.
				cmd = cmd & " CONSTRAINT df_fincrdate  DEFAULT (" & Membership.str_df_date & ")    FOR fincrdate"
			Else
				cmd = cmd & "MODIFY ("
				cmd = cmd & " findoc     DEFAULT ('N'),"
				cmd = cmd & " findate    DEFAULT (" & Membership.str_df_date & "),"
				cmd = cmd & " finuserid  DEFAULT (" & Membership.str_df_user & "),"
				cmd = cmd & " finugroup  DEFAULT (' ') ,"
				cmd = cmd & " fintype    DEFAULT (' '),"
				cmd = cmd & " finamount  DEFAULT (0)  ,"
				cmd = cmd & " finsource  DEFAULT (' ') ,"
				cmd = cmd & " finfnum    DEFAULT ('19') ,"
				cmd = cmd & " finyesno   DEFAULT ('N'),"
				cmd = cmd & " finpend   DEFAULT ('N'),"
				cmd = cmd & " finjntid   DEFAULT (' '),"
				cmd = cmd & " finjntkey  DEFAULT (0),"
				cmd = cmd & " finchk1   DEFAULT ('N'),"
				cmd = cmd & " finchk2   DEFAULT ('N'),"
				cmd = cmd & " finchk3   DEFAULT ('N'),"
				cmd = cmd & " finchk4   DEFAULT ('N'),"
				cmd = cmd & " finchk5   DEFAULT ('N'),"
				cmd = cmd & " finchk6   DEFAULT ('N'),"
				cmd = cmd & " finchk7   DEFAULT ('N'),"
				cmd = cmd & " finchk8   DEFAULT ('N'),"
				cmd = cmd & " finchk9   DEFAULT ('N'),"
				cmd = cmd & " finchk10  DEFAULT ('N'),"
				cmd = cmd & " finactive  DEFAULT ('N'),"
				cmd = cmd & " finratcomp DEFAULT (' '),"
				' The closing text ends fincrdate's DEFAULT value and then the MODIFY list.
				cmd = cmd & " fincrdate  DEFAULT (" & Membership.str_df_date & ") )"
			End If
		End If
		
		System.Windows.Forms.Application.DoEvents()
		' The finance statement goes out in one call.
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		
		If retcode = ODBC32.SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			finance_constraints = True
		End If
		
	End Function
	
	''' <summary>
	''' Builds and runs one ALTER TABLE on memories. ctype 3 adds foreign keys, 1 checks, 6 the key
	''' and 2 defaults.
	''' </summary>
	Public Function memories_constraints(ByRef ctype_Renamed As Short) As Short
		
		' The leading space in the prefix only adds whitespace; the fnum value pinned for memories
		' is '18'.
		cmd = " Alter table memories "
		
		' This branch adds six foreign key clauses in one statement.
		If ctype_Renamed = 3 Then
			cmd = cmd & Membership.str_nocheck
			cmd = cmd & " constraint fk_memid      foreign key (memid)      References corebio(coreid),"
			' memdescrp gets no default in either defaults list.
			cmd = cmd & " constraint fk_memdescrp  foreign key (memdescrp)  References memory_descriptors(table_code),"
			' The lookup columns here are named memlookup1 to memlookup3, spelled differently from
			' the lookN columns of other tables.
			cmd = cmd & " constraint fk_memlookup1 foreign key (memlookup1) References memories_lookup1(table_code),"
			cmd = cmd & " constraint fk_memlookup2 foreign key (memlookup2) References memories_lookup2(table_code),"
			cmd = cmd & " constraint fk_memlookup3 foreign key (memlookup3) References memories_lookup3(table_code),"
			' memname defaults to ' '. A row relying on that passes this key only if memory_names
			' holds a ' ' code.
			cmd = cmd & " constraint fk_memname    foreign key (memname)    References memory_names(table_code)"
			' This closes the six-clause foreign key list.
			cmd = cmd & createtables1.paren
			
		ElseIf ctype_Renamed = 1 Then 
			cmd = cmd & Membership.str_nocheck
			' memories has four yes/no flags and no chk columns. All four default to 'N', which
			' these rules accept.
			cmd = cmd & " CONSTRAINT ck_memyesno1   CHECK (memyesno1 in ('Y','N')), "
			cmd = cmd & " CONSTRAINT ck_memyesno2   CHECK (memyesno2 in ('Y','N')), "
			cmd = cmd & " CONSTRAINT ck_memyesno3   CHECK (memyesno3 in ('Y','N')), "
			cmd = cmd & " CONSTRAINT ck_memyesno4   CHECK (memyesno4 in ('Y','N')), "
			' Pins memfnum to '18'. The default in both default lists supplies the same value.
			cmd = cmd & " CONSTRAINT ck_memfnum     CHECK (memfnum = '18') "
			' This closes the check list after ck_memfnum.
			cmd = cmd & createtables1.paren
		ElseIf ctype_Renamed = 6 Then 
			cmd = cmd & Membership.str_nocheck
			' The key is on memkey.
			cmd = cmd & " constraint pk_memories primary key " & Membership.str_nonclustered & " (memkey) "
			' The key branch closes with paren2.
			cmd = cmd & createtables1.paren2
		ElseIf ctype_Renamed = 2 Then 
			' Both forms below set the same thirteen defaults, in the same order.
			If Form1.DefInstance.Option1(3).Checked = True Then
				cmd = cmd & Membership.str_nocheck
				cmd = cmd & " CONSTRAINT df_memdoc     DEFAULT ('N')  FOR memdoc, "
				cmd = cmd & " CONSTRAINT df_memdate    DEFAULT (" & Membership.str_df_date & ")    FOR memdate, "
				cmd = cmd & " CONSTRAINT df_memuserid  DEFAULT (" & Membership.str_df_user & ")     FOR memuserid, "
				cmd = cmd & " CONSTRAINT df_memugroup  DEFAULT (' ')  FOR memugroup, "
				cmd = cmd & " CONSTRAINT df_memname    DEFAULT (' ')  FOR memname, "
				' memdisp defaults to ' ' and has no foreign key.
				cmd = cmd & " CONSTRAINT df_memdisp    DEFAULT (' ')  FOR memdisp, "
				' memamount defaults to 0 and has no check on its range.
				cmd = cmd & " CONSTRAINT df_memamount  DEFAULT (0)    FOR memamount, "
				cmd = cmd & " CONSTRAINT df_memcrdate  DEFAULT (" & Membership.str_df_date & ")    FOR memcrdate, "
				cmd = cmd & " CONSTRAINT df_memfnum    DEFAULT ('18')     FOR memfnum, "
				cmd = cmd & " CONSTRAINT df_memyesno1 DEFAULT ('N') FOR memyesno1,"
				cmd = cmd & " CONSTRAINT df_memyesno2 DEFAULT ('N') FOR memyesno2,"
				cmd = cmd & " CONSTRAINT df_memyesno3 DEFAULT ('N') FOR memyesno3,"
				' memyesno4 ends the SQL Server list, so it has no comma.
				cmd = cmd & " CONSTRAINT df_memyesno4 DEFAULT ('N') FOR memyesno4 "
			Else
				cmd = cmd & "MODIFY ("
				cmd = cmd & " memdoc     DEFAULT ('N'),"
				cmd = cmd & " memdate    DEFAULT (" & Membership.str_df_date & "),"
				cmd = cmd & " memuserid  DEFAULT (" & Membership.str_df_user & "),"
				cmd = cmd & " memugroup  DEFAULT (' '),"
				cmd = cmd & " memname    DEFAULT (' '),"
				cmd = cmd & " memdisp    DEFAULT (' '),"
				cmd = cmd & " memamount  DEFAULT (0)  ,"
				cmd = cmd & " memcrdate  DEFAULT (" & Membership.str_df_date & ") ,"
				cmd = cmd & " memfnum    DEFAULT ('18'), "
				cmd = cmd & " memyesno1  DEFAULT ('N'),"
				cmd = cmd & " memyesno2  DEFAULT ('N'),"
				cmd = cmd & " memyesno3  DEFAULT ('N'),"
				' The closing text ends memyesno4's DEFAULT value and then the MODIFY list.
				cmd = cmd & " memyesno4  DEFAULT ('N') )"
			End If
		End If
		
		System.Windows.Forms.Application.DoEvents()
		' The memories statement goes out in one call.
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		
		If retcode = ODBC32.SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			memories_constraints = True
		End If
		
	End Function
	
	''' <summary>
	''' Builds and runs one ALTER TABLE on plannedgifts. ctype 3 adds foreign keys, 1 checks, 6 the
	''' key and 2 defaults.
	''' </summary>
	Public Function plannedgifts_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = " "
		cmd = cmd & "Alter table plannedgifts "
		
		' This branch adds nineteen foreign key clauses in one statement, the longest list in this
		' module. A single missing lookup table stops all nineteen.
		If ctype_Renamed = 3 Then
			cmd = cmd & Membership.str_nocheck
			cmd = cmd & " constraint fk_planid     foreign key (planid)     References corebio(coreid),"
			cmd = cmd & " constraint fk_planlook1 foreign  key (planlook1)  References plannedgifts_lookup1(table_code),"
			cmd = cmd & " constraint fk_planlook2 foreign  key (planlook2)  References plannedgifts_lookup2(table_code),"
			cmd = cmd & " constraint fk_planlook3 foreign  key (planlook3)  References plannedgifts_lookup3(table_code),"
			cmd = cmd & " constraint fk_plansource foreign key (plansource) References source_types(table_code),"
			' plansol references solicitations by sol_code.
			cmd = cmd & " constraint fk_plansol    foreign key (plansol)    References solicitations(sol_code),"
			cmd = cmd & " constraint fk_plancamp   foreign key (plancamp)   References campaigns(table_code),"
			' campaign_goals is shared with proposal.propgoal; both columns default to ' '.
			cmd = cmd & " constraint fk_plangoal   foreign key (plangoal)   References campaign_goals(table_code),"
			cmd = cmd & " constraint fk_plandiv    foreign key (plandiv)    References division(table_code),"
			' plantype references plan_gift_type, the same table proposal.proptype references.
			cmd = cmd & " constraint fk_plantype   foreign key (plantype)   References plan_gift_type(table_code),"
			' instrument, and stewardship_type below, are also referenced by proposal's propinstru
			' and propstew.
			cmd = cmd & " constraint fk_planinstru foreign key (planinstru) References instrument(table_code),"
			cmd = cmd & " constraint fk_planlook4 foreign  key (planlook4)  References plannedgifts_lookup4(table_code),"
			cmd = cmd & " constraint fk_planlook5 foreign  key (planlook5)  References plannedgifts_lookup5(table_code),"
			cmd = cmd & " constraint fk_planlook6 foreign  key (planlook6)  References plannedgifts_lookup6(table_code),"
			cmd = cmd & " constraint fk_planstew   foreign key (planstew)   References stewardship_type(table_code),"
			' planrest references chart_of_accounts by chart_code. planrest defaults to ' ', so
			' defaulted rows need a ' ' chart_code there.
			cmd = cmd & " constraint fk_planrest   foreign key (planrest)   References chart_of_accounts(chart_code),"
			' account_groups, department and account_cae are shared with proposal's propacctgp,
			' propacdprt and propacctcf.
			cmd = cmd & " constraint fk_planacctgp foreign key (planacctgp)   References account_groups (table_code),"
			cmd = cmd & " constraint fk_planacdprt foreign key (planacdprt)   References department (table_code),"
			' planacctcf is the last clause, so it has no comma.
			cmd = cmd & " constraint fk_planacctcf foreign key (planacctcf)   References account_cae (table_code)"
			' This closes the nineteen-clause foreign key list.
			cmd = cmd & createtables1.paren
		ElseIf ctype_Renamed = 1 Then 
			cmd = cmd & Membership.str_nocheck
			' planacctnt and the other flags checked in this "= 'N' or = 'Y'" form default to 'N'.
			' NULL also passes.
			cmd = cmd & " CONSTRAINT ck_planacctnt   CHECK (planacctnt = 'N' or (planacctnt = 'Y')), "
			' plandoc is checked here, as is propdoc in proposal; the doc columns of the other
			' tables get no check.
			cmd = cmd & " CONSTRAINT ck_plandoc    CHECK (plandoc = 'N' or (plandoc = 'Y')), "
			cmd = cmd & " CONSTRAINT ck_planpropfl CHECK (planpropfl = 'N' or (planpropfl = 'Y')), "
			cmd = cmd & " CONSTRAINT ck_plangflag  CHECK (plangflag = 'N' or (plangflag = 'Y')), "
			cmd = cmd & " CONSTRAINT ck_planrelflg CHECK (planrelflg = 'N' or (planrelflg = 'Y')), "
			cmd = cmd & " CONSTRAINT ck_planactflg CHECK (planactflg = 'N' or (planactflg = 'Y')), "
			cmd = cmd & " CONSTRAINT ck_planpgrflg CHECK (planpgrflg = 'N' or (planpgrflg = 'Y')), "
			' planyesno defaults to 'N' in both defaults lists.
			cmd = cmd & " constraint ck_planyesno   CHECK (planyesno in ('Y','N')),"
			cmd = cmd & " constraint ck_planchk1  CHECK (planchk1 in ('Y','N')),"
			cmd = cmd & " constraint ck_planchk2  CHECK (planchk2 in ('Y','N')),"
			cmd = cmd & " constraint ck_planchk3  CHECK (planchk3 in ('Y','N')),"
			cmd = cmd & " constraint ck_planchk4  CHECK (planchk4 in ('Y','N')),"
			cmd = cmd & " constraint ck_planchk5  CHECK (planchk5 in ('Y','N')),"
			cmd = cmd & " constraint ck_planchk6  CHECK (planchk6 in ('Y','N')),"
			cmd = cmd & " constraint ck_planchk7  CHECK (planchk7 in ('Y','N')),"
			cmd = cmd & " constraint ck_planchk8  CHECK (planchk8 in ('Y','N')),"
			cmd = cmd & " constraint ck_planchk9  CHECK (planchk9 in ('Y','N')),"
			cmd = cmd & " constraint ck_planchk10 CHECK (planchk10 in ('Y','N')),"
			' plannedgifts has twelve chk columns, not ten. planchk11 and planchk12 also get 'N'
			' defaults in both default lists.
			cmd = cmd & " constraint ck_planchk11 CHECK (planchk11 in ('Y','N')),"
			cmd = cmd & " constraint ck_planchk12 CHECK (planchk12 in ('Y','N')),"
			' Pins planfnum to '16'. The planfnum default in both default lists carries the same
			' literal.
			cmd = cmd & " CONSTRAINT ck_planfnum   CHECK (planfnum = '16') "
			' This closes the check list after ck_planfnum.
			cmd = cmd & createtables1.paren
			
		ElseIf ctype_Renamed = 6 Then 
			cmd = cmd & Membership.str_nocheck
			' The key is on plankey.
			cmd = cmd & " constraint pk_plannedgifts primary key " & Membership.str_nonclustered & " (plankey) "
			' The key branch closes with paren2.
			cmd = cmd & createtables1.paren2
		ElseIf ctype_Renamed = 2 Then 
			' Both forms below set defaults for the same 43 columns, in the same order.
			If Form1.DefInstance.Option1(3).Checked = True Then
				cmd = cmd & Membership.str_nocheck
				' The extra spaces after the comma are only whitespace in the statement.
				cmd = cmd & " constraint df_planrest   DEFAULT (' ')  FOR planrest,    "
				' planacctgp and planacctcf, and planacdprt below, default to ' ', so
				' account_groups, account_cae and department each need a ' ' code for defaulted
				' rows.
				cmd = cmd & " constraint df_planacctgp DEFAULT (' ')  FOR planacctgp,"
				cmd = cmd & " constraint df_planacctcf DEFAULT (' ')  FOR planacctcf,"
				cmd = cmd & " constraint df_planacctnt DEFAULT ('N')  FOR planacctnt,"
				cmd = cmd & " constraint df_planacdprt DEFAULT (' ')  FOR planacdprt,"
				cmd = cmd & " CONSTRAINT df_plandoc    DEFAULT ('N')  FOR plandoc, "
				cmd = cmd & " CONSTRAINT df_plandate   DEFAULT (" & Membership.str_df_date & ")    FOR plandate, "
				cmd = cmd & " CONSTRAINT df_planuserid DEFAULT (" & Membership.str_df_user & ")  FOR planuserid, "
				cmd = cmd & " CONSTRAINT df_planugroup DEFAULT (' ')  FOR planugroup, "
				cmd = cmd & " CONSTRAINT df_plansol    DEFAULT (' ')  FOR plansol, "
				cmd = cmd & " CONSTRAINT df_plancamp   DEFAULT (' ')  FOR plancamp, "
				cmd = cmd & " CONSTRAINT df_plangoal   DEFAULT (' ')  FOR plangoal, "
				cmd = cmd & " CONSTRAINT df_plandiv    DEFAULT (' ')  FOR plandiv, "
				' planratamt, planaskamt and planfndamt default to 0 with no range check.
				cmd = cmd & " CONSTRAINT df_planratamt DEFAULT (0)    FOR planratamt, "
				cmd = cmd & " CONSTRAINT df_planaskamt DEFAULT (0)    FOR planaskamt, "
				cmd = cmd & " CONSTRAINT df_planfndamt DEFAULT (0)    FOR planfndamt, "
				cmd = cmd & " CONSTRAINT df_plantype   DEFAULT (' ')  FOR plantype, "
				cmd = cmd & " CONSTRAINT df_planinstru DEFAULT (' ')  FOR planinstru, "
				cmd = cmd & " CONSTRAINT df_planstew   DEFAULT (' ')  FOR planstew, "
				cmd = cmd & " CONSTRAINT df_planpropfl DEFAULT ('N')  FOR planpropfl, "
				cmd = cmd & " CONSTRAINT df_plangflag  DEFAULT ('N')  FOR plangflag, "
				cmd = cmd & " CONSTRAINT df_planrelflg DEFAULT ('N')  FOR planrelflg, "
				cmd = cmd & " CONSTRAINT df_planactflg DEFAULT ('N')  FOR planactflg, "
				cmd = cmd & " CONSTRAINT df_planpgrflg DEFAULT ('N')  FOR planpgrflg, "
				cmd = cmd & " CONSTRAINT df_plansource DEFAULT (' ')  FOR plansource, "
				cmd = cmd & " CONSTRAINT df_plancrdate DEFAULT (" & Membership.str_df_date & ")    FOR plancrdate, "
				cmd = cmd & " constraint df_planyesno   DEFAULT ('N') for planyesno,"
				' planfnum sits in the middle of this list, not at the end.
				cmd = cmd & " CONSTRAINT df_planfnum   DEFAULT ('16')     FOR planfnum, "
				cmd = cmd & " constraint df_planjntid   DEFAULT (' ') for planjntid,"
				cmd = cmd & " constraint df_planjntkey  DEFAULT (0)   for planjntkey,"
				cmd = cmd & " constraint df_planchk1   DEFAULT ('N') for planchk1,"
				cmd = cmd & " constraint df_planchk2   DEFAULT ('N') for planchk2,"
				cmd = cmd & " constraint df_planchk3   DEFAULT ('N') for planchk3,"
				cmd = cmd & " constraint df_planchk4   DEFAULT ('N') for planchk4,"
				cmd = cmd & " constraint df_planchk5   DEFAULT ('N') for planchk5,"
				cmd = cmd & " constraint df_planchk6   DEFAULT ('N') for planchk6,"
				cmd = cmd & " constraint df_planchk7   DEFAULT ('N') for planchk7,"
				cmd = cmd & " constraint df_planchk8   DEFAULT ('N') for planchk8,"
				cmd = cmd & " constraint df_planchk9   DEFAULT ('N') for planchk9,"
				cmd = cmd & " constraint df_planchk10  DEFAULT ('N') for planchk10,"
				cmd = cmd & " constraint df_planchk11  DEFAULT ('N') for planchk11,"
				cmd = cmd & " constraint df_planchk12  DEFAULT ('N') for planchk12,"
				' Last SQL Server clause, so no comma.
				cmd = cmd & " CONSTRAINT df_planpdistr DEFAULT (0)    for planpdistr"
			Else
				cmd = cmd & "MODIFY ("
				cmd = cmd & " planrest   DEFAULT (' '),"
				cmd = cmd & " planacctgp DEFAULT (' '),"
				cmd = cmd & " planacctcf DEFAULT (' '),"
				cmd = cmd & " planacctnt DEFAULT ('N'),"
				cmd = cmd & " planacdprt DEFAULT (' '),"
				cmd = cmd & " plandoc    DEFAULT ('N'),"
				cmd = cmd & " plandate   DEFAULT (" & Membership.str_df_date & "),"
				cmd = cmd & " planuserid DEFAULT (" & Membership.str_df_user & "),"
				cmd = cmd & " planugroup DEFAULT (' ') ,"
				cmd = cmd & " plansol    DEFAULT (' '),"
				cmd = cmd & " plancamp   DEFAULT (' '),"
				cmd = cmd & " plangoal   DEFAULT (' ') ,"
				cmd = cmd & " plandiv    DEFAULT (' '),"
				cmd = cmd & " planratamt DEFAULT (0)  ,"
				cmd = cmd & " planaskamt DEFAULT (0)  ,"
				cmd = cmd & " planfndamt DEFAULT (0)  ,"
				cmd = cmd & " plantype   DEFAULT (' '),"
				cmd = cmd & " planinstru DEFAULT (' '),"
				cmd = cmd & " planstew   DEFAULT (' '),"
				cmd = cmd & " planpropfl DEFAULT ('N'),"
				cmd = cmd & " plangflag  DEFAULT ('N') ,"
				cmd = cmd & " planrelflg DEFAULT ('N') ,"
				cmd = cmd & " planactflg DEFAULT ('N'),"
				cmd = cmd & " planpgrflg DEFAULT ('N'), "
				cmd = cmd & " plansource DEFAULT (' '),"
				cmd = cmd & " plancrdate DEFAULT (" & Membership.str_df_date & ") ,"
				cmd = cmd & " planyesno  DEFAULT ('N'),"
				cmd = cmd & " planfnum   DEFAULT ('16'),"
				cmd = cmd & " planjntid  DEFAULT (' '),"
				cmd = cmd & " planjntkey DEFAULT (0),"
				cmd = cmd & " planchk1   DEFAULT ('N'),"
				cmd = cmd & " planchk2   DEFAULT ('N'),"
				cmd = cmd & " planchk3   DEFAULT ('N'),"
				cmd = cmd & " planchk4   DEFAULT ('N'),"
				cmd = cmd & " planchk5   DEFAULT ('N'),"
				cmd = cmd & " planchk6   DEFAULT ('N'),"
				cmd = cmd & " planchk7   DEFAULT ('N'),"
				cmd = cmd & " planchk8   DEFAULT ('N'),"
				cmd = cmd & " planchk9   DEFAULT ('N'),"
				cmd = cmd & " planchk10  DEFAULT ('N'),"
				cmd = cmd & " planchk11  DEFAULT ('N'),"
				cmd = cmd & " planchk12  DEFAULT ('N'),"
				' planpdistr ends both lists; the "(0) )" closes its DEFAULT value and the MODIFY
				' list.
				cmd = cmd & " planpdistr DEFAULT (0) )"
			End If
		End If
		
		System.Windows.Forms.Application.DoEvents()
		' The plannedgifts statement goes out in one call.
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		
		If retcode = ODBC32.SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			plannedgifts_constraints = True
		End If
		
	End Function
	''' <summary>
	''' Builds and runs one ALTER TABLE on proposal. ctype 3 adds foreign keys, 1 checks, 6 the key
	''' and 2 defaults.
	''' </summary>
	Public Function proposal_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table proposal "
		' This branch adds nineteen foreign key clauses, mirroring plannedgifts, in one statement.
		If ctype_Renamed = 3 Then
			cmd = cmd & Membership.str_nocheck
			cmd = cmd & " constraint fk_propid     foreign key (propid)      References corebio(coreid),"
			cmd = cmd & " constraint fk_proplook1 foreign  key (proplook1)  References proposal_lookup1(table_code),"
			cmd = cmd & " constraint fk_proplook2 foreign  key (proplook2)  References proposal_lookup2(table_code),"
			cmd = cmd & " constraint fk_proplook3 foreign  key (proplook3)  References proposal_lookup3(table_code),"
			cmd = cmd & " constraint fk_propsource foreign key (propsource)  References source_types(table_code),"
			cmd = cmd & " constraint fk_propsol    foreign key (propsol)     References solicitations(sol_code),"
			cmd = cmd & " constraint fk_propcamp   foreign key (propcamp)    References campaigns(table_code),"
			cmd = cmd & " constraint fk_propgoal   foreign key (propgoal)    References campaign_goals(table_code),"
			cmd = cmd & " constraint fk_propdiv    foreign key (propdiv)     References division(table_code),"
			' A ' ' code in plan_gift_type serves the ' ' defaults of both proptype and
			' plannedgifts.plantype.
			cmd = cmd & " constraint fk_proptype   foreign key (proptype)    References plan_gift_type(table_code),"
			cmd = cmd & " constraint fk_propinstru foreign key (propinstru)  References instrument(table_code),"
			cmd = cmd & " constraint fk_propstew   foreign key (propstew)    References stewardship_type(table_code),"
			' proprest references chart_of_accounts by chart_code, and propsol references
			' solicitations by sol_code. Both columns default to ' '.
			cmd = cmd & " constraint fk_proprest foreign key (proprest)   References chart_of_accounts (chart_code),"
			cmd = cmd & " constraint fk_propacctgp foreign key (propacctgp)   References account_groups (table_code),"
			cmd = cmd & " constraint fk_propacdprt foreign key (propacdprt)   References department (table_code),"
			cmd = cmd & " constraint fk_proplook4 foreign  key (proplook4)  References proposal_lookup4(table_code),"
			cmd = cmd & " constraint fk_proplook5 foreign  key (proplook5)  References proposal_lookup5(table_code),"
			cmd = cmd & " constraint fk_proplook6 foreign  key (proplook6)  References proposal_lookup6(table_code),"
			' propacctcf is the last clause, so it has no comma.
			cmd = cmd & " constraint fk_propacctcf foreign key (propacctcf)   References account_cae (table_code)"
			' This closes the nineteen-clause foreign key list.
			cmd = cmd & createtables1.paren
		ElseIf ctype_Renamed = 1 Then 
			cmd = cmd & Membership.str_nocheck
			' propacctnt defaults to 'N' in both defaults lists.
			cmd = cmd & " CONSTRAINT ck_propacctnt   CHECK (propacctnt = 'N' or (propacctnt = 'Y')), "
			cmd = cmd & " CONSTRAINT ck_propdoc    CHECK (propdoc = 'N' or (propdoc = 'Y')), "
			' proppropfl alone also accepts ' ' besides Y and N. Its default is still 'N'.
			cmd = cmd & " CONSTRAINT ck_proppropfl CHECK (proppropfl = 'N' or (proppropfl = 'Y') or (proppropfl = ' ')), "
			' The other flag rules accept only N or Y, so a ' ' value, which ck_proppropfl allows,
			' is refused for propgflag and the flags after it.
			cmd = cmd & " CONSTRAINT ck_propgflag  CHECK (propgflag = 'N' or (propgflag = 'Y')), "
			cmd = cmd & " CONSTRAINT ck_proprelflg CHECK (proprelflg = 'N' or (proprelflg = 'Y')), "
			cmd = cmd & " CONSTRAINT ck_propactflg CHECK (propactflg = 'N' or (propactflg = 'Y')), "
			cmd = cmd & " CONSTRAINT ck_proppgrflg CHECK (proppgrflg = 'N' or (proppgrflg = 'Y')), "
			cmd = cmd & " constraint ck_propyesno   CHECK (propyesno in ('Y','N')),"
			cmd = cmd & " constraint ck_propchk1  CHECK (propchk1 in ('Y','N')),"
			cmd = cmd & " constraint ck_propchk2  CHECK (propchk2 in ('Y','N')),"
			cmd = cmd & " constraint ck_propchk3  CHECK (propchk3 in ('Y','N')),"
			cmd = cmd & " constraint ck_propchk4  CHECK (propchk4 in ('Y','N')),"
			cmd = cmd & " constraint ck_propchk5  CHECK (propchk5 in ('Y','N')),"
			cmd = cmd & " constraint ck_propchk6  CHECK (propchk6 in ('Y','N')),"
			cmd = cmd & " constraint ck_propchk7  CHECK (propchk7 in ('Y','N')),"
			cmd = cmd & " constraint ck_propchk8  CHECK (propchk8 in ('Y','N')),"
			cmd = cmd & " constraint ck_propchk9  CHECK (propchk9 in ('Y','N')),"
			cmd = cmd & " constraint ck_propchk10 CHECK (propchk10 in ('Y','N')),"
			' Pins propfnum to '42'. The default in both default lists must match it.
			cmd = cmd & " CONSTRAINT ck_propfnum   CHECK (propfnum = '42') "
			' This closes the check list after ck_propfnum.
			cmd = cmd & createtables1.paren
			
		ElseIf ctype_Renamed = 6 Then 
			cmd = cmd & Membership.str_nocheck
			' The key is on propkey.
			cmd = cmd & " constraint pk_proposal primary key " & Membership.str_nonclustered & " (propkey)"
			' The key branch closes with paren2.
			cmd = cmd & createtables1.paren2
			
		ElseIf ctype_Renamed = 2 Then 
			' Both forms below set defaults for the same 41 columns, though proppdistr and
			' propfnum sit in different places in the two lists.
			If Form1.DefInstance.Option1(3).Checked = True Then
				cmd = cmd & Membership.str_nocheck
				cmd = cmd & " constraint df_proprest   DEFAULT (' ')  FOR proprest,    "
				cmd = cmd & " constraint df_propacctgp DEFAULT (' ')  FOR propacctgp,"
				cmd = cmd & " constraint df_propacctcf DEFAULT (' ')  FOR propacctcf,"
				cmd = cmd & " constraint df_propacctnt DEFAULT ('N')  FOR propacctnt,"
				cmd = cmd & " constraint df_propacdprt DEFAULT (' ')  FOR propacdprt,"
				cmd = cmd & " CONSTRAINT df_propdoc    DEFAULT ('N')  FOR propdoc, "
				cmd = cmd & " CONSTRAINT df_propdate   DEFAULT (" & Membership.str_df_date & ")    FOR propdate, "
				cmd = cmd & " CONSTRAINT df_propuserid DEFAULT (" & Membership.str_df_user & ")  FOR propuserid, "
				cmd = cmd & " CONSTRAINT df_propugroup DEFAULT (' ')  FOR propugroup, "
				cmd = cmd & " CONSTRAINT df_propsol    DEFAULT (' ')  FOR propsol, "
				cmd = cmd & " CONSTRAINT df_propcamp   DEFAULT (' ')  FOR propcamp, "
				cmd = cmd & " CONSTRAINT df_propgoal   DEFAULT (' ')  FOR propgoal, "
				cmd = cmd & " CONSTRAINT df_propdiv    DEFAULT (' ')  FOR propdiv, "
				cmd = cmd & " CONSTRAINT df_propratamt DEFAULT (0)    FOR propratamt, "
				cmd = cmd & " CONSTRAINT df_propaskamt DEFAULT (0)    FOR propaskamt, "
				cmd = cmd & " CONSTRAINT df_propfndamt DEFAULT (0)    FOR propfndamt, "
				cmd = cmd & " CONSTRAINT df_proptype   DEFAULT (' ')  FOR proptype, "
				cmd = cmd & " CONSTRAINT df_propinstru DEFAULT (' ')  FOR propinstru, "
				cmd = cmd & " CONSTRAINT df_propstew   DEFAULT (' ')  FOR propstew, "
				' The 'N' default passes ck_proppropfl.
				cmd = cmd & " CONSTRAINT df_proppropfl DEFAULT ('N')  FOR proppropfl, "
				cmd = cmd & " CONSTRAINT df_propgflag  DEFAULT ('N')  FOR propgflag, "
				cmd = cmd & " CONSTRAINT df_proprelflg DEFAULT ('N')  FOR proprelflg, "
				cmd = cmd & " CONSTRAINT df_propactflg DEFAULT ('N')  FOR propactflg, "
				cmd = cmd & " CONSTRAINT df_proppgrflg DEFAULT ('N')  FOR proppgrflg, "
				cmd = cmd & " CONSTRAINT df_propsource DEFAULT (' ')  FOR propsource, "
				cmd = cmd & " CONSTRAINT df_propcrdate DEFAULT (" & Membership.str_df_date & ")    FOR propcrdate, "
				cmd = cmd & " constraint df_propyesno   DEFAULT ('N') for propyesno,"
				cmd = cmd & " CONSTRAINT df_propfnum   DEFAULT ('42') FOR propfnum, "
				cmd = cmd & " constraint df_propjntid   DEFAULT (' ') for propjntid,"
				cmd = cmd & " constraint df_propjntkey  DEFAULT (0)   for propjntkey,"
				cmd = cmd & " constraint df_propchk1   DEFAULT ('N') for propchk1,"
				cmd = cmd & " constraint df_propchk2   DEFAULT ('N') for propchk2,"
				cmd = cmd & " constraint df_propchk3   DEFAULT ('N') for propchk3,"
				cmd = cmd & " constraint df_propchk4   DEFAULT ('N') for propchk4,"
				cmd = cmd & " constraint df_propchk5   DEFAULT ('N') for propchk5,"
				cmd = cmd & " constraint df_propchk6   DEFAULT ('N') for propchk6,"
				cmd = cmd & " constraint df_propchk7   DEFAULT ('N') for propchk7,"
				cmd = cmd & " constraint df_propchk8   DEFAULT ('N') for propchk8,"
				cmd = cmd & " constraint df_propchk9   DEFAULT ('N') for propchk9,"
				cmd = cmd & " constraint df_propchk10  DEFAULT ('N') for propchk10,"
				' proppdistr ends the SQL Server list without a comma.
				cmd = cmd & " CONSTRAINT df_proppdistr DEFAULT (0)    for proppdistr"
			Else
				cmd = cmd & "MODIFY ("
				cmd = cmd & " proprest   DEFAULT (' '),"
				cmd = cmd & " propacctgp DEFAULT (' '),"
				cmd = cmd & " propacctcf DEFAULT (' '),"
				cmd = cmd & " propacctnt DEFAULT ('N'),"
				cmd = cmd & " propacdprt DEFAULT (' '),"
				cmd = cmd & " propdoc    DEFAULT ('N'),"
				cmd = cmd & " propdate   DEFAULT (" & Membership.str_df_date & ") ,"
				cmd = cmd & " propuserid DEFAULT (" & Membership.str_df_user & "),"
				cmd = cmd & " propugroup DEFAULT (' '),"
				cmd = cmd & " propsol    DEFAULT (' '),"
				cmd = cmd & " propcamp   DEFAULT (' '),"
				cmd = cmd & " propgoal   DEFAULT (' '),"
				cmd = cmd & " propdiv    DEFAULT (' '),"
				cmd = cmd & " propratamt DEFAULT (0)  ,"
				cmd = cmd & " propaskamt DEFAULT (0)   ,"
				cmd = cmd & " propfndamt DEFAULT (0)   ,"
				cmd = cmd & " proptype   DEFAULT (' '),"
				cmd = cmd & " propinstru DEFAULT (' '),"
				cmd = cmd & " propstew   DEFAULT (' '),"
				cmd = cmd & " proppropfl DEFAULT ('N'),"
				cmd = cmd & " propgflag  DEFAULT ('N'),"
				cmd = cmd & " proprelflg DEFAULT ('N'),"
				cmd = cmd & " propactflg DEFAULT ('N'),"
				cmd = cmd & " proppgrflg DEFAULT ('N') ,"
				cmd = cmd & " propsource DEFAULT (' '),"
				cmd = cmd & " propcrdate DEFAULT (" & Membership.str_df_date & "),"
				cmd = cmd & " propyesno   DEFAULT ('N'),"
				' MODIFY names each column, so moving proppdistr earlier in this list than in the
				' SQL Server list does not change the result.
				cmd = cmd & " proppdistr  DEFAULT (0),"
				cmd = cmd & " propjntid   DEFAULT (' '),"
				cmd = cmd & " propjntkey  DEFAULT (0),"
				cmd = cmd & " propchk1   DEFAULT ('N'),"
				cmd = cmd & " propchk2   DEFAULT ('N'),"
				cmd = cmd & " propchk3   DEFAULT ('N'),"
				cmd = cmd & " propchk4   DEFAULT ('N'),"
				cmd = cmd & " propchk5   DEFAULT ('N'),"
				cmd = cmd & " propchk6   DEFAULT ('N'),"
				cmd = cmd & " propchk7   DEFAULT ('N'),"
				cmd = cmd & " propchk8   DEFAULT ('N'),"
				cmd = cmd & " propchk9   DEFAULT ('N'),"
				cmd = cmd & " propchk10  DEFAULT ('N'),"
				' propfnum ends the MODIFY list, while proppdistr ends the SQL Server list.
				cmd = cmd & " propfnum    DEFAULT ('42') )"
			End If
		End If
		
		System.Windows.Forms.Application.DoEvents()
		' The proposal statement goes out in one call.
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		
		If retcode = ODBC32.SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			proposal_constraints = True
		End If
		
	End Function
	''' <summary>
	''' Builds and runs one ALTER TABLE on rating. ctype 3 adds foreign keys, 1 checks, 6 the key
	''' and 2 defaults.
	''' </summary>
	Public Function rating_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = " "
		cmd = cmd & "Alter table rating "
		
		' This branch adds fourteen foreign key clauses in one statement.
		If ctype_Renamed = 3 Then
			cmd = cmd & Membership.str_nocheck
			
			cmd = cmd & " constraint fk_rateid     foreign key (rateid)      References corebio(coreid),"
			cmd = cmd & " constraint fk_ratelook1 foreign  key (ratelook1)  References rating_lookup1(table_code),"
			cmd = cmd & " constraint fk_ratelook2 foreign  key (ratelook2)  References rating_lookup2(table_code),"
			cmd = cmd & " constraint fk_ratelook3 foreign  key (ratelook3)  References rating_lookup3(table_code),"
			cmd = cmd & " constraint fk_ratesource foreign key (ratesource)  References source_types(table_code),"
			cmd = cmd & " constraint fk_ratecamp   foreign key (ratecamp)    References campaigns(table_code),"
			' rateaskrat references donor_rating, the same table screener.scrndrrtng references.
			cmd = cmd & " constraint fk_rateaskrat foreign key (rateaskrat)  References donor_rating(table_code),"
			' cultivation is shared with pgrating.pgrcult; both columns default to ' '.
			cmd = cmd & " constraint fk_ratecultiv foreign key (ratecultiv)  References cultivation(table_code),"
			cmd = cmd & " constraint fk_ratelook4 foreign  key (ratelook4)  References rating_lookup4(table_code),"
			cmd = cmd & " constraint fk_ratelook5 foreign  key (ratelook5)  References rating_lookup5(table_code),"
			cmd = cmd & " constraint fk_ratelook6 foreign  key (ratelook6)  References rating_lookup6(table_code),"
			' rateadesrc references ade_source by table_val.
			cmd = cmd & " constraint fk_rateadesrc foreign  key (rateadesrc)  References ade_source(table_val),"
			' campaign_division is referenced only from rating in this module.
			cmd = cmd & " constraint fk_ratecmpdiv foreign key (ratecmpdiv)   References campaign_division(table_code),"
			' ratestatus is the last clause, so it has no comma.
			cmd = cmd & " constraint fk_ratestatus foreign key (ratestatus)  References rating_status(table_code)"
			
			' This closes the fourteen-clause foreign key list.
			cmd = cmd & createtables1.paren
			
		ElseIf ctype_Renamed = 1 Then 
			cmd = cmd & Membership.str_nocheck
			' rateyesno and ratepend default to 'N' in both defaults lists.
			cmd = cmd & " constraint ck_rateyesno   CHECK (rateyesno in ('Y','N')),"
			cmd = cmd & " constraint ck_ratepend    CHECK (ratepend in ('Y','N')),"
			cmd = cmd & " constraint ck_ratechk1  CHECK (ratechk1 in ('Y','N')),"
			cmd = cmd & " constraint ck_ratechk2  CHECK (ratechk2 in ('Y','N')),"
			cmd = cmd & " constraint ck_ratechk3  CHECK (ratechk3 in ('Y','N')),"
			cmd = cmd & " constraint ck_ratechk4  CHECK (ratechk4 in ('Y','N')),"
			cmd = cmd & " constraint ck_ratechk5  CHECK (ratechk5 in ('Y','N')),"
			cmd = cmd & " constraint ck_ratechk6  CHECK (ratechk6 in ('Y','N')),"
			cmd = cmd & " constraint ck_ratechk7  CHECK (ratechk7 in ('Y','N')),"
			cmd = cmd & " constraint ck_ratechk8  CHECK (ratechk8 in ('Y','N')),"
			cmd = cmd & " constraint ck_ratechk9  CHECK (ratechk9 in ('Y','N')),"
			cmd = cmd & " constraint ck_ratechk10 CHECK (ratechk10 in ('Y','N')),"
			' Pins ratefnum to '15'. The default in both default lists uses the same literal.
			cmd = cmd & " CONSTRAINT ck_ratefnum    CHECK (ratefnum = '15') "
			' This closes the check list after ck_ratefnum.
			cmd = cmd & createtables1.paren
			
		ElseIf ctype_Renamed = 6 Then 
			cmd = cmd & Membership.str_nocheck
			' The key is on ratekey.
			cmd = cmd & " constraint pk_rating primary key " & Membership.str_nonclustered & " (ratekey)"
			' The key branch closes with paren2.
			cmd = cmd & createtables1.paren2
			
		ElseIf ctype_Renamed = 2 Then 
			' Both forms below set defaults for the same 28 columns, in the same order.
			If Form1.DefInstance.Option1(3).Checked = True Then
				cmd = cmd & Membership.str_nocheck
				cmd = cmd & " CONSTRAINT df_ratedoc    DEFAULT ('N')  FOR ratedoc, "
				cmd = cmd & " CONSTRAINT df_ratedate   DEFAULT (" & Membership.str_df_date & ")    FOR ratedate, "
				cmd = cmd & " CONSTRAINT df_rateuserid DEFAULT (" & Membership.str_df_user & ")     FOR rateuserid, "
				cmd = cmd & " CONSTRAINT df_rateugrp   DEFAULT (' ')  FOR rateugrp, "
				cmd = cmd & " CONSTRAINT df_ratecamp   DEFAULT (' ')  FOR ratecamp, "
				cmd = cmd & " CONSTRAINT df_rateaskamt DEFAULT (0)    FOR rateaskamt, "
				cmd = cmd & " CONSTRAINT df_rateaskrat DEFAULT (' ')  FOR rateaskrat, "
				cmd = cmd & " CONSTRAINT df_ratecultiv DEFAULT (' ')  FOR ratecultiv, "
				cmd = cmd & " CONSTRAINT df_ratestatus DEFAULT (' ')  FOR ratestatus, "
				' rateflag defaults to 'N' in both default lists.
				cmd = cmd & " CONSTRAINT df_rateflag   DEFAULT ('N')  FOR rateflag, "
				cmd = cmd & " CONSTRAINT df_ratesource DEFAULT (' ')  FOR ratesource, "
				cmd = cmd & " CONSTRAINT df_ratefnum   DEFAULT ('15') FOR ratefnum, "
				cmd = cmd & " constraint df_rateyesno   DEFAULT ('N') for rateyesno,"
				cmd = cmd & " constraint df_ratepend    DEFAULT ('N') for ratepend,"
				cmd = cmd & " constraint df_ratejntid   DEFAULT (' ') for ratejntid,"
				cmd = cmd & " constraint df_ratejntkey  DEFAULT (0) for ratejntkey,"
				cmd = cmd & " constraint df_ratechk1   DEFAULT ('N') for ratechk1,"
				cmd = cmd & " constraint df_ratechk2   DEFAULT ('N') for ratechk2,"
				cmd = cmd & " constraint df_ratechk3   DEFAULT ('N') for ratechk3,"
				cmd = cmd & " constraint df_ratechk4   DEFAULT ('N') for ratechk4,"
				cmd = cmd & " constraint df_ratechk5   DEFAULT ('N') for ratechk5,"
				cmd = cmd & " constraint df_ratechk6   DEFAULT ('N') for ratechk6,"
				cmd = cmd & " constraint df_ratechk7   DEFAULT ('N') for ratechk7,"
				cmd = cmd & " constraint df_ratechk8   DEFAULT ('N') for ratechk8,"
				cmd = cmd & " constraint df_ratechk9   DEFAULT ('N') for ratechk9,"
				cmd = cmd & " constraint df_ratechk10  DEFAULT ('N') for ratechk10,"
				' ratecmpdiv defaults to ' ', so campaign_division needs a ' ' code for defaulted
				' rows.
				cmd = cmd & " constraint df_ratecmpdiv  DEFAULT (' ') for ratecmpdiv,"
				' ratecrdate ends the SQL Server list without a comma.
				cmd = cmd & " CONSTRAINT df_ratecrdate DEFAULT (" & Membership.str_df_date & ")    FOR ratecrdate "
			Else
				cmd = cmd & "MODIFY ("
				cmd = cmd & " ratedoc    DEFAULT ('N'),"
				cmd = cmd & " ratedate   DEFAULT (" & Membership.str_df_date & "),"
				cmd = cmd & " rateuserid DEFAULT (" & Membership.str_df_user & "),"
				cmd = cmd & " rateugrp   DEFAULT (' '),"
				cmd = cmd & " ratecamp   DEFAULT (' '),"
				cmd = cmd & " rateaskamt DEFAULT (0)  ,"
				cmd = cmd & " rateaskrat DEFAULT (' '),"
				cmd = cmd & " ratecultiv DEFAULT (' ') ,"
				cmd = cmd & " ratestatus DEFAULT (' ') ,"
				' rateflag has a default in both lists but no rule in the check branch.
				cmd = cmd & " rateflag   DEFAULT ('N') ,"
				cmd = cmd & " ratesource DEFAULT (' ') ,"
				cmd = cmd & " ratefnum   DEFAULT ('15') ,"
				cmd = cmd & " rateyesno   DEFAULT ('N'),"
				cmd = cmd & " ratepend    DEFAULT ('N'),"
				cmd = cmd & " ratejntid   DEFAULT (' '),"
				cmd = cmd & " ratejntkey  DEFAULT (0),"
				cmd = cmd & " ratechk1   DEFAULT ('N'),"
				cmd = cmd & " ratechk2   DEFAULT ('N'),"
				cmd = cmd & " ratechk3   DEFAULT ('N'),"
				cmd = cmd & " ratechk4   DEFAULT ('N'),"
				cmd = cmd & " ratechk5   DEFAULT ('N'),"
				cmd = cmd & " ratechk6   DEFAULT ('N'),"
				cmd = cmd & " ratechk7   DEFAULT ('N'),"
				cmd = cmd & " ratechk8   DEFAULT ('N'),"
				cmd = cmd & " ratechk9   DEFAULT ('N'),"
				cmd = cmd & " ratechk10  DEFAULT ('N'),"
				cmd = cmd & " ratecmpdiv DEFAULT (' '),"
				' The "))" closes ratecrdate's DEFAULT value and then the MODIFY list.
				cmd = cmd & " ratecrdate DEFAULT (" & Membership.str_df_date & "))"
			End If
		End If
		
		System.Windows.Forms.Application.DoEvents()
		' The rating statement goes out in one call.
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		
		If retcode = ODBC32.SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			rating_constraints = True
		End If
		
	End Function
	
	''' <summary>
	''' Builds and runs one ALTER TABLE on screener. ctype 3 adds foreign keys, 1 checks, 6 the key
	''' and 2 defaults.
	''' </summary>
	Public Function screener_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = " "
		cmd = cmd & "Alter table screener "
		' This branch adds ten foreign key clauses in one statement.
		If ctype_Renamed = 3 Then
			cmd = cmd & Membership.str_nocheck
			
			cmd = cmd & " constraint fk_scrnid     foreign key (scrnid)     References corebio(coreid),"
			cmd = cmd & " constraint fk_scrnlook1 foreign  key (scrnlook1)  References screener_lookup1(table_code),"
			cmd = cmd & " constraint fk_scrnlook2 foreign  key (scrnlook2)  References screener_lookup2(table_code),"
			cmd = cmd & " constraint fk_scrnlook3 foreign  key (scrnlook3)  References screener_lookup3(table_code),"
			' scrnscrnid is a second reference into corebio beside scrnid. Each must hold an
			' existing coreid or be NULL.
			cmd = cmd & " constraint fk_scrnscrnid foreign key (scrnscrnid) References corebio(coreid),"
			cmd = cmd & " constraint fk_scrnsource foreign key (scrnsource) References source_types(table_code),"
			cmd = cmd & " constraint fk_scrncamp   foreign key (scrncamp)   References campaigns(table_code),"
			' scrnsess, and scrnfamil below, default to ' ', so screener_session and
			' screener_familiarity need ' ' codes for defaulted rows.
			cmd = cmd & " constraint fk_scrnsess   foreign key (scrnsess)   References screener_session(table_code),"
			' donor_rating is shared with rating.rateaskrat; one ' ' code there serves both
			' defaults.
			cmd = cmd & " constraint fk_scrndrrtng foreign key (scrndrrtng) References donor_rating(table_code),"
			' scrnfamil is the last clause, so it has no comma.
			cmd = cmd & " constraint fk_scrnfamil  foreign key (scrnfamil)  References screener_familiarity(table_code)"
			
			' This closes the ten-clause foreign key list.
			cmd = cmd & createtables1.paren
			
		ElseIf ctype_Renamed = 1 Then 
			cmd = cmd & Membership.str_nocheck
			cmd = cmd & " constraint ck_scrnyesno   CHECK (scrnyesno in ('Y','N')),"
			cmd = cmd & " constraint ck_scrnchk1  CHECK (scrnchk1 in ('Y','N')),"
			cmd = cmd & " constraint ck_scrnchk2  CHECK (scrnchk2 in ('Y','N')),"
			cmd = cmd & " constraint ck_scrnchk3  CHECK (scrnchk3 in ('Y','N')),"
			cmd = cmd & " constraint ck_scrnchk4  CHECK (scrnchk4 in ('Y','N')),"
			cmd = cmd & " constraint ck_scrnchk5  CHECK (scrnchk5 in ('Y','N')),"
			cmd = cmd & " constraint ck_scrnchk6  CHECK (scrnchk6 in ('Y','N')),"
			cmd = cmd & " constraint ck_scrnchk7  CHECK (scrnchk7 in ('Y','N')),"
			cmd = cmd & " constraint ck_scrnchk8  CHECK (scrnchk8 in ('Y','N')),"
			cmd = cmd & " constraint ck_scrnchk9  CHECK (scrnchk9 in ('Y','N')),"
			cmd = cmd & " constraint ck_scrnchk10 CHECK (scrnchk10 in ('Y','N')),"
			' Pins scrnfnum to '14'. The default in both default lists supplies it.
			cmd = cmd & " CONSTRAINT ck_scrnfnum  CHECK (scrnfnum = '14') "
			' This closes the check list after ck_scrnfnum.
			cmd = cmd & createtables1.paren
			
		ElseIf ctype_Renamed = 6 Then 
			cmd = cmd & Membership.str_nocheck
			' The key is on scrnkey.
			cmd = cmd & " constraint pk_screener primary key " & Membership.str_nonclustered & " (scrnkey) "
			' The key branch closes with paren2.
			cmd = cmd & createtables1.paren2
			
		ElseIf ctype_Renamed = 2 Then 
			' Both forms below set defaults for the same 25 columns; scrnscrnid gets no default in
			' either.
			If Form1.DefInstance.Option1(3).Checked = True Then
				cmd = cmd & Membership.str_nocheck
				cmd = cmd & " CONSTRAINT df_scrndoc    DEFAULT ('N')  FOR scrndoc, "
				cmd = cmd & " CONSTRAINT df_scrndate   DEFAULT (" & Membership.str_df_date & ")    FOR scrndate, "
				cmd = cmd & " CONSTRAINT df_scrnuserid     DEFAULT (" & Membership.str_df_user & ")     FOR scrnuserid, "
				cmd = cmd & " CONSTRAINT df_scrnugrp   DEFAULT (' ')  FOR scrnugrp, "
				' scrnscrnfg defaults to 'N' in both default lists.
				cmd = cmd & " CONSTRAINT df_scrnscrnfg     DEFAULT ('N')  FOR scrnscrnfg, "
				' scrnopamt defaults to 0 with no range check.
				cmd = cmd & " CONSTRAINT df_scrnopamt  DEFAULT (0)    FOR scrnopamt, "
				cmd = cmd & " CONSTRAINT df_scrncamp   DEFAULT (' ')  FOR scrncamp, "
				cmd = cmd & " CONSTRAINT df_scrnsess   DEFAULT (' ')  FOR scrnsess, "
				cmd = cmd & " CONSTRAINT df_scrndrrtng     DEFAULT (' ')  FOR scrndrrtng, "
				' scrnaltkey defaults to 0 and has no foreign key.
				cmd = cmd & " CONSTRAINT df_scrnaltkey     DEFAULT (0)    FOR scrnaltkey, "
				cmd = cmd & " CONSTRAINT df_scrnsource     DEFAULT (' ')  FOR scrnsource, "
				cmd = cmd & " CONSTRAINT df_scrncrdate     DEFAULT (" & Membership.str_df_date & ")    FOR scrncrdate, "
				cmd = cmd & " CONSTRAINT df_scrnfnum   DEFAULT ('14')     FOR scrnfnum, "
				cmd = cmd & " constraint df_scrnyesno   DEFAULT ('N') for scrnyesno,"
				cmd = cmd & " constraint df_scrnchk1   DEFAULT ('N') for scrnchk1,"
				cmd = cmd & " constraint df_scrnchk2   DEFAULT ('N') for scrnchk2,"
				cmd = cmd & " constraint df_scrnchk3   DEFAULT ('N') for scrnchk3,"
				cmd = cmd & " constraint df_scrnchk4   DEFAULT ('N') for scrnchk4,"
				cmd = cmd & " constraint df_scrnchk5   DEFAULT ('N') for scrnchk5,"
				cmd = cmd & " constraint df_scrnchk6   DEFAULT ('N') for scrnchk6,"
				cmd = cmd & " constraint df_scrnchk7   DEFAULT ('N') for scrnchk7,"
				cmd = cmd & " constraint df_scrnchk8   DEFAULT ('N') for scrnchk8,"
				cmd = cmd & " constraint df_scrnchk9   DEFAULT ('N') for scrnchk9,"
				cmd = cmd & " constraint df_scrnchk10  DEFAULT ('N') for scrnchk10,"
				' scrnfamil ends the SQL Server list without a comma.
				cmd = cmd & " CONSTRAINT df_scrnfamil  DEFAULT (' ')  FOR scrnfamil "
			Else
				cmd = cmd & "MODIFY ("
				cmd = cmd & " scrndoc     DEFAULT ('N') ,"
				cmd = cmd & " scrndate    DEFAULT (" & Membership.str_df_date & ") ,"
				cmd = cmd & " scrnuserid     DEFAULT (" & Membership.str_df_user & "),"
				cmd = cmd & " scrnugrp    DEFAULT (' '),"
				cmd = cmd & " scrnscrnfg     DEFAULT ('N') ,"
				cmd = cmd & " scrnopamt   DEFAULT (0)  ,"
				cmd = cmd & " scrncamp    DEFAULT (' ') ,"
				cmd = cmd & " scrnsess    DEFAULT (' ') ,"
				cmd = cmd & " scrndrrtng     DEFAULT (' '), "
				cmd = cmd & " scrnaltkey     DEFAULT (0)  ,"
				cmd = cmd & " scrnsource     DEFAULT (' '),"
				cmd = cmd & " scrncrdate     DEFAULT (" & Membership.str_df_date & ") ,"
				cmd = cmd & " scrnfnum    DEFAULT ('14') ,"
				cmd = cmd & " scrnyesno   DEFAULT ('N'),"
				cmd = cmd & " scrnchk1   DEFAULT ('N'),"
				cmd = cmd & " scrnchk2   DEFAULT ('N'),"
				cmd = cmd & " scrnchk3   DEFAULT ('N'),"
				cmd = cmd & " scrnchk4   DEFAULT ('N'),"
				cmd = cmd & " scrnchk5   DEFAULT ('N'),"
				cmd = cmd & " scrnchk6   DEFAULT ('N'),"
				cmd = cmd & " scrnchk7   DEFAULT ('N'),"
				cmd = cmd & " scrnchk8   DEFAULT ('N'),"
				cmd = cmd & " scrnchk9   DEFAULT ('N'),"
				cmd = cmd & " scrnchk10  DEFAULT ('N'),"
				' The closing text ends scrnfamil's DEFAULT value and then the MODIFY list.
				cmd = cmd & " scrnfamil   DEFAULT (' ') )"
			End If
		End If
		
		System.Windows.Forms.Application.DoEvents()
		' The screener statement goes out in one call.
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		
		If retcode = ODBC32.SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			screener_constraints = True
		End If
		
	End Function
	
	''' <summary>
	''' Builds and runs one ALTER TABLE on media. ctype 3 adds foreign keys, 1 checks, 6 the key and
	''' 2 defaults.
	''' </summary>
	Public Function media_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = " "
		cmd = cmd & "Alter table media "
		' This branch adds seven foreign key clauses in one statement.
		If ctype_Renamed = 3 Then
			cmd = cmd & Membership.str_nocheck
			
			cmd = cmd & " constraint fk_mediaid     foreign key (mediaid)     References corebio(coreid),"
			' The source column is spelled mediasourc in this table.
			cmd = cmd & " constraint fk_mediasourc  foreign key (mediasourc) References source_types(table_code),"
			' mediarftyp and mediaref default to ' '. Rows that keep those defaults need a ' '
			' code in reference_type and reference_name.
			cmd = cmd & " constraint fk_mediarftyp  foreign key (mediarftyp)  References reference_type(table_code),"
			cmd = cmd & " constraint fk_medialook1 foreign  key (medialook1)  References media_lookup1(table_code),"
			cmd = cmd & " constraint fk_medialook2 foreign  key (medialook2)  References media_lookup2(table_code),"
			cmd = cmd & " constraint fk_medialook3 foreign  key (medialook3)  References media_lookup3(table_code),"
			' mediaref is the last clause, so it has no comma.
			cmd = cmd & " constraint fk_mediaref    foreign key (mediaref)    References reference_name(table_code)"
			
			cmd = cmd & createtables1.paren
			
		ElseIf ctype_Renamed = 1 Then 
			cmd = cmd & Membership.str_nocheck
			' mediayesno and mediapend default to 'N' in both defaults lists.
			cmd = cmd & " constraint ck_mediayesno   CHECK (mediayesno in ('Y','N')),"
			cmd = cmd & " constraint ck_mediapend   CHECK (mediapend in ('Y','N')),"
			cmd = cmd & " constraint ck_mediachk1  CHECK (mediachk1 in ('Y','N')),"
			cmd = cmd & " constraint ck_mediachk2  CHECK (mediachk2 in ('Y','N')),"
			cmd = cmd & " constraint ck_mediachk3  CHECK (mediachk3 in ('Y','N')),"
			cmd = cmd & " constraint ck_mediachk4  CHECK (mediachk4 in ('Y','N')),"
			cmd = cmd & " constraint ck_mediachk5  CHECK (mediachk5 in ('Y','N')),"
			cmd = cmd & " constraint ck_mediachk6  CHECK (mediachk6 in ('Y','N')),"
			cmd = cmd & " constraint ck_mediachk7  CHECK (mediachk7 in ('Y','N')),"
			cmd = cmd & " constraint ck_mediachk8  CHECK (mediachk8 in ('Y','N')),"
			cmd = cmd & " constraint ck_mediachk9  CHECK (mediachk9 in ('Y','N')),"
			cmd = cmd & " constraint ck_mediachk10 CHECK (mediachk10 in ('Y','N')),"
			' Pins mediafnum to '13'. The default in both default lists must match it.
			cmd = cmd & " CONSTRAINT ck_mediafnum CHECK (mediafnum = '13')"
			' This closes the check list; ck_mediafnum has no trailing space before it.
			cmd = cmd & createtables1.paren
			
		ElseIf ctype_Renamed = 6 Then 
			cmd = cmd & Membership.str_nocheck
			' The key is on mediakey.
			cmd = cmd & " constraint pk_media primary key " & Membership.str_nonclustered & " (mediakey) "
			' The key branch closes with paren2.
			cmd = cmd & createtables1.paren2
			
		ElseIf ctype_Renamed = 2 Then 
			' Both forms below set defaults for the same 21 columns, in the same order.
			If Form1.DefInstance.Option1(3).Checked = True Then
				cmd = cmd & Membership.str_nocheck
				cmd = cmd & " CONSTRAINT df_mediadoc   DEFAULT ('N')  FOR mediadoc, "
				cmd = cmd & " CONSTRAINT df_mediadate  DEFAULT (" & Membership.str_df_date & ")    FOR mediadate, "
				' The user column here is mediauid.
				cmd = cmd & " CONSTRAINT df_mediauid   DEFAULT (" & Membership.str_df_user & ")     FOR mediauid, "
				cmd = cmd & " CONSTRAINT df_mediaugrp  DEFAULT (' ')  FOR mediaugrp, "
				cmd = cmd & " CONSTRAINT df_mediaref   DEFAULT (' ')  FOR mediaref, "
				cmd = cmd & " CONSTRAINT df_mediarftyp DEFAULT (' ')  FOR mediarftyp, "
				cmd = cmd & " CONSTRAINT df_mediasourc DEFAULT (' ')  FOR mediasourc, "
				cmd = cmd & " CONSTRAINT df_mediafnum  DEFAULT ('13')     FOR mediafnum, "
				cmd = cmd & " constraint df_mediayesno   DEFAULT ('N') for mediayesno,"
				cmd = cmd & " constraint df_mediapend    DEFAULT ('N') for mediapend,"
				cmd = cmd & " constraint df_mediachk1   DEFAULT ('N') for mediachk1,"
				cmd = cmd & " constraint df_mediachk2   DEFAULT ('N') for mediachk2,"
				cmd = cmd & " constraint df_mediachk3   DEFAULT ('N') for mediachk3,"
				cmd = cmd & " constraint df_mediachk4   DEFAULT ('N') for mediachk4,"
				cmd = cmd & " constraint df_mediachk5   DEFAULT ('N') for mediachk5,"
				cmd = cmd & " constraint df_mediachk6   DEFAULT ('N') for mediachk6,"
				cmd = cmd & " constraint df_mediachk7   DEFAULT ('N') for mediachk7,"
				cmd = cmd & " constraint df_mediachk8   DEFAULT ('N') for mediachk8,"
				cmd = cmd & " constraint df_mediachk9   DEFAULT ('N') for mediachk9,"
				cmd = cmd & " constraint df_mediachk10  DEFAULT ('N') for mediachk10,"
				' The create-date column is spelled mediacrdat here, and it ends the SQL Server
				' list.
				cmd = cmd & " CONSTRAINT df_mediacrdat DEFAULT (" & Membership.str_df_date & ")    FOR mediacrdat "
			Else
				cmd = cmd & " MODIFY ("
				cmd = cmd & " mediadoc   DEFAULT ('N'),"
				cmd = cmd & " mediadate  DEFAULT (" & Membership.str_df_date & ") ,"
				cmd = cmd & " mediauid   DEFAULT (" & Membership.str_df_user & ") ,"
				cmd = cmd & " mediaugrp  DEFAULT (' ') ,"
				cmd = cmd & " mediaref   DEFAULT (' ') ,"
				cmd = cmd & " mediarftyp DEFAULT (' '),"
				cmd = cmd & " mediasourc DEFAULT (' ') ,"
				cmd = cmd & " mediafnum  DEFAULT ('13')  ,"
				cmd = cmd & " mediayesno   DEFAULT ('N'),"
				cmd = cmd & " mediapend   DEFAULT ('N'),"
				cmd = cmd & " mediachk1   DEFAULT ('N'),"
				cmd = cmd & " mediachk2   DEFAULT ('N'),"
				cmd = cmd & " mediachk3   DEFAULT ('N'),"
				cmd = cmd & " mediachk4   DEFAULT ('N'),"
				cmd = cmd & " mediachk5   DEFAULT ('N'),"
				cmd = cmd & " mediachk6   DEFAULT ('N'),"
				cmd = cmd & " mediachk7   DEFAULT ('N'),"
				cmd = cmd & " mediachk8   DEFAULT ('N'),"
				cmd = cmd & " mediachk9   DEFAULT ('N'),"
				cmd = cmd & " mediachk10  DEFAULT ('N'),"
				' The closing text ends mediacrdat's DEFAULT value and then the MODIFY list.
				cmd = cmd & " mediacrdat DEFAULT (" & Membership.str_df_date & ") )"
			End If
		End If
		
		System.Windows.Forms.Application.DoEvents()
		' The media statement goes out in one call.
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		
		If retcode = ODBC32.SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			media_constraints = True
		End If
		
	End Function
	
	''' <summary>
	''' Builds and runs one ALTER TABLE on donor. ctype 3 adds foreign keys, 1 checks, 6 the key
	''' plus a unique rule on donrid, and 2 defaults.
	''' </summary>
	Public Function donor_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = " "
		cmd = cmd & "Alter table donor "
		' This branch adds ten foreign key clauses in one statement.
		If ctype_Renamed = 3 Then
			cmd = cmd & Membership.str_nocheck
			
			' donrid gets this foreign key and, in the key branch, a unique rule, so each coreid
			' is used by at most one donor row.
			cmd = cmd & " constraint fk_donrid     foreign key (donrid)     References corebio(coreid),"
			cmd = cmd & " constraint fk_donrsource foreign key (donrsource) References source_types(table_code),"
			cmd = cmd & " constraint fk_donrlook1 foreign  key (donrlook1)  References donor_lookup1(table_code),"
			cmd = cmd & " constraint fk_donrlook2 foreign  key (donrlook2)  References donor_lookup2(table_code),"
			cmd = cmd & " constraint fk_donrlook3 foreign  key (donrlook3)  References donor_lookup3(table_code),"
			cmd = cmd & " constraint fk_donrlook4 foreign  key (donrlook4)  References donor_lookup4(table_code),"
			cmd = cmd & " constraint fk_donrlook5 foreign  key (donrlook5)  References donor_lookup5(table_code),"
			cmd = cmd & " constraint fk_donrlook6 foreign  key (donrlook6)  References donor_lookup6(table_code),"
			' donradesrc references ade_source by table_val.
			cmd = cmd & " constraint fk_donradesrc foreign  key (donradesrc)  References ade_source(table_val),"
			' donrreslvl defaults to ' ', so research_level needs a ' ' code for defaulted rows.
			cmd = cmd & " constraint fk_donrreslvl foreign key (donrreslvl) References research_level(table_code)"
			
			' This closes the ten-clause foreign key list.
			cmd = cmd & createtables1.paren
			
		ElseIf ctype_Renamed = 1 Then 
			cmd = cmd & Membership.str_nocheck
			cmd = cmd & " constraint ck_donryesno   CHECK (donryesno in ('Y','N')),"
			cmd = cmd & " constraint ck_donrpend    CHECK (donrpend in ('Y','N')),"
			cmd = cmd & " constraint ck_donrchk1  CHECK (donrchk1 in ('Y','N')),"
			cmd = cmd & " constraint ck_donrchk2  CHECK (donrchk2 in ('Y','N')),"
			cmd = cmd & " constraint ck_donrchk3  CHECK (donrchk3 in ('Y','N')),"
			cmd = cmd & " constraint ck_donrchk4  CHECK (donrchk4 in ('Y','N')),"
			cmd = cmd & " constraint ck_donrchk5  CHECK (donrchk5 in ('Y','N')),"
			cmd = cmd & " constraint ck_donrchk6  CHECK (donrchk6 in ('Y','N')),"
			cmd = cmd & " constraint ck_donrchk7  CHECK (donrchk7 in ('Y','N')),"
			cmd = cmd & " constraint ck_donrchk8  CHECK (donrchk8 in ('Y','N')),"
			cmd = cmd & " constraint ck_donrchk9  CHECK (donrchk9 in ('Y','N')),"
			cmd = cmd & " constraint ck_donrchk10 CHECK (donrchk10 in ('Y','N')),"
			' Pins donrfnum to '10'. The default in both default lists carries the same literal.
			cmd = cmd & " CONSTRAINT ck_donrfnum    CHECK (donrfnum = '10') "
			' This closes the check list after ck_donrfnum.
			cmd = cmd & createtables1.paren
			
		ElseIf ctype_Renamed = 6 Then 
			cmd = cmd & Membership.str_nocheck
			' Option1(3) decides both the key name and whether the tablespace clause is added, so
			' this branch must agree with the choice made for the defaults below.
			If Form1.DefInstance.Option1(3).Checked = True Then
				' The key is named pk_donorh under the SQL Server form and pk_donor under the
				' other form. Anything that later drops or looks up this key by name must use the
				' name that matches the dialect the database was built with. The trailing comma
				' separates it from uq_donrid below.
				cmd = cmd & " constraint pk_donorh primary key " & Membership.str_nonclustered & " (donrkey),"
			Else
				' For example, with Option1(3) unchecked and Text2 holding a tablespace name T,
				' this branch yields " constraint pk_donor primary key " & str_nonclustered & "
				' (donrkey) USING INDEX tablespace T," before uq_donrid.
				cmd = cmd & " constraint pk_donor primary key " & Membership.str_nonclustered & " (donrkey)"
				' Text2 is trimmed and spliced in without quoting. If the box is blank, the
				' statement reads "USING INDEX tablespace ," and the server rejects it, so
				' uq_donrid after it is not added either. The trailing comma is what lets the
				' unique constraint follow in the same list.
				cmd = cmd & " USING INDEX tablespace " & Trim(Form1.DefInstance.Text2.Text) & ","
			End If
			' This clause goes out in the same statement as the primary key, so if either one
			' fails, neither is added by this call. Only the primary key gets a tablespace clause;
			' this unique constraint takes none in either dialect. Once it exists, each non-null
			' donrid value can appear in only one donor row.
			cmd = cmd & " constraint uq_donrid UNIQUE " & Membership.str_nonclustered & " (donrid)"
			' paren2 ends the two-clause list of primary key and unique rule.
			cmd = cmd & createtables1.paren2
		ElseIf ctype_Renamed = 2 Then 
			' Both forms below set defaults for the same 27 columns, in the same order.
			If Form1.DefInstance.Option1(3).Checked = True Then
				cmd = cmd & Membership.str_nocheck
				cmd = cmd & " CONSTRAINT df_donrdoc    DEFAULT ('N')  FOR donrdoc, "
				cmd = cmd & " CONSTRAINT df_donrdate   DEFAULT (" & Membership.str_df_date & ")    FOR donrdate, "
				cmd = cmd & " CONSTRAINT df_donruid    DEFAULT (" & Membership.str_df_user & ")     FOR donruid, "
				cmd = cmd & " CONSTRAINT df_donrugrp   DEFAULT (' ')  FOR donrugrp, "
				cmd = cmd & " CONSTRAINT df_donrreslvl     DEFAULT (' ')  FOR donrreslvl, "
				' donrcpcity defaults to 0 with no range check.
				cmd = cmd & " CONSTRAINT df_donrcpcity     DEFAULT (0)    FOR donrcpcity, "
				cmd = cmd & " CONSTRAINT df_donrcrdate     DEFAULT (" & Membership.str_df_date & ")    FOR donrcrdate, "
				cmd = cmd & " CONSTRAINT df_donrsource     DEFAULT (' ')  FOR donrsource, "
				cmd = cmd & " CONSTRAINT df_donrfnum   DEFAULT ('10')     FOR donrfnum, "
				' donrlattr, donrlrel, donrtrack and donrresfl default to 'N' in both default
				' lists.
				cmd = cmd & " CONSTRAINT df_donrlattr  DEFAULT ('N')  FOR donrlattr, "
				cmd = cmd & " CONSTRAINT df_donrlrel   DEFAULT ('N')  FOR donrlrel, "
				cmd = cmd & " CONSTRAINT df_donrtrack  DEFAULT ('N')  FOR donrtrack, "
				cmd = cmd & " constraint df_donryesno   DEFAULT ('N') for donryesno,"
				cmd = cmd & " constraint df_donrpend   DEFAULT ('N') for donrpend,"
				cmd = cmd & " CONSTRAINT df_donrjntid  DEFAULT (' ') FOR donrjntid,"
				cmd = cmd & " CONSTRAINT df_donrjntkey  DEFAULT (0) FOR donrjntkey,"
				cmd = cmd & " constraint df_donrchk1   DEFAULT ('N') for donrchk1,"
				cmd = cmd & " constraint df_donrchk2   DEFAULT ('N') for donrchk2,"
				cmd = cmd & " constraint df_donrchk3   DEFAULT ('N') for donrchk3,"
				cmd = cmd & " constraint df_donrchk4   DEFAULT ('N') for donrchk4,"
				cmd = cmd & " constraint df_donrchk5   DEFAULT ('N') for donrchk5,"
				cmd = cmd & " constraint df_donrchk6   DEFAULT ('N') for donrchk6,"
				cmd = cmd & " constraint df_donrchk7   DEFAULT ('N') for donrchk7,"
				cmd = cmd & " constraint df_donrchk8   DEFAULT ('N') for donrchk8,"
				cmd = cmd & " constraint df_donrchk9   DEFAULT ('N') for donrchk9,"
				cmd = cmd & " constraint df_donrchk10  DEFAULT ('N') for donrchk10,"
				' donrresfl ends the SQL Server list without a comma.
				cmd = cmd & " CONSTRAINT df_donrresfl  DEFAULT ('N')  FOR donrresfl "
			Else
				cmd = cmd & "MODIFY ("
				cmd = cmd & " donrdoc    DEFAULT ('N'),"
				cmd = cmd & " donrdate   DEFAULT (" & Membership.str_df_date & ") ,"
				cmd = cmd & " donruid    DEFAULT (" & Membership.str_df_user & "),"
				cmd = cmd & " donrugrp   DEFAULT (' ') ,"
				cmd = cmd & " donrreslvl DEFAULT (' '),"
				cmd = cmd & " donrcpcity DEFAULT (0)  ,"
				cmd = cmd & " donrcrdate DEFAULT (" & Membership.str_df_date & "),"
				cmd = cmd & " donrsource DEFAULT (' '),"
				cmd = cmd & " donrfnum   DEFAULT ('10')   ,"
				cmd = cmd & " donrlattr  DEFAULT ('N') ,"
				cmd = cmd & " donrlrel   DEFAULT ('N') ,"
				cmd = cmd & " donrtrack  DEFAULT ('N') ,"
				cmd = cmd & " donryesno  DEFAULT ('N'),"
				cmd = cmd & " donrpend  DEFAULT ('N'),"
				cmd = cmd & " donrjntid  DEFAULT (' '),"
				cmd = cmd & " donrjntkey DEFAULT (0),"
				cmd = cmd & " donrchk1   DEFAULT ('N'),"
				cmd = cmd & " donrchk2   DEFAULT ('N'),"
				cmd = cmd & " donrchk3   DEFAULT ('N'),"
				cmd = cmd & " donrchk4   DEFAULT ('N'),"
				cmd = cmd & " donrchk5   DEFAULT ('N'),"
				cmd = cmd & " donrchk6   DEFAULT ('N'),"
				cmd = cmd & " donrchk7   DEFAULT ('N'),"
				cmd = cmd & " donrchk8   DEFAULT ('N'),"
				cmd = cmd & " donrchk9   DEFAULT ('N'),"
				cmd = cmd & " donrchk10  DEFAULT ('N'),"
				' The closing text ends donrresfl's DEFAULT value and then the MODIFY list.
				cmd = cmd & " donrresfl  DEFAULT ('N') )"
			End If
		End If
		
		System.Windows.Forms.Application.DoEvents()
		' The donor statement goes out in one call.
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		
		If retcode = ODBC32.SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			donor_constraints = True
		End If
		
	End Function
	
	''' <summary>
	''' Builds and runs one ALTER TABLE on pgrating. ctype 3 adds foreign keys, 1 checks, 6 the key
	''' and 2 defaults.
	''' </summary>
	Public Function pgrating_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = " "
		cmd = cmd & "Alter table pgrating "
		' This branch adds eight foreign key clauses in one statement.
		If ctype_Renamed = 3 Then
			cmd = cmd & Membership.str_nocheck
			cmd = cmd & " constraint fk_pgrid     foreign key (pgrid)     References corebio(coreid),"
			cmd = cmd & " constraint fk_pgrlook1 foreign  key (pgrlook1)  References pgrating_lookup1(table_code),"
			cmd = cmd & " constraint fk_pgrlook2 foreign  key (pgrlook2)  References pgrating_lookup2(table_code),"
			cmd = cmd & " constraint fk_pgrlook3 foreign  key (pgrlook3)  References pgrating_lookup3(table_code),"
			cmd = cmd & " constraint fk_pgrsource foreign key (pgrsource) References source_types(table_code),"
			cmd = cmd & " constraint fk_pgrcult   foreign key (pgrcult)   References cultivation(table_code),"
			' pgrstatus defaults to ' ', so plangift_status needs a ' ' code for defaulted rows.
			cmd = cmd & " constraint fk_pgrstatus foreign key (pgrstatus) References plangift_status(table_code),"
			' The pgrating column shares the table's name; the constraint is fk_pgrating and its
			' default df_pgrating. The column defaults to ' ', so defaulted rows need a ' ' code
			' in plangift_rating.
			cmd = cmd & " constraint fk_pgrating  foreign key (pgrating)  References plangift_rating(table_code)"
			
			' This closes the eight-clause foreign key list.
			cmd = cmd & createtables1.paren
			
		ElseIf ctype_Renamed = 1 Then 
			cmd = cmd & Membership.str_nocheck
			cmd = cmd & " constraint ck_pgryesno   CHECK (pgryesno in ('Y','N')),"
			cmd = cmd & " constraint ck_pgrchk1  CHECK (pgrchk1 in ('Y','N')),"
			cmd = cmd & " constraint ck_pgrchk2  CHECK (pgrchk2 in ('Y','N')),"
			cmd = cmd & " constraint ck_pgrchk3  CHECK (pgrchk3 in ('Y','N')),"
			cmd = cmd & " constraint ck_pgrchk4  CHECK (pgrchk4 in ('Y','N')),"
			cmd = cmd & " constraint ck_pgrchk5  CHECK (pgrchk5 in ('Y','N')),"
			cmd = cmd & " constraint ck_pgrchk6  CHECK (pgrchk6 in ('Y','N')),"
			cmd = cmd & " constraint ck_pgrchk7  CHECK (pgrchk7 in ('Y','N')),"
			cmd = cmd & " constraint ck_pgrchk8  CHECK (pgrchk8 in ('Y','N')),"
			cmd = cmd & " constraint ck_pgrchk9  CHECK (pgrchk9 in ('Y','N')),"
			cmd = cmd & " constraint ck_pgrchk10 CHECK (pgrchk10 in ('Y','N')),"
			' Pins pgrfnum to '30'. The default in both default lists must stay the same.
			cmd = cmd & " CONSTRAINT ck_pgrfnum   CHECK (pgrfnum = '30') "
			' This closes the check list after ck_pgrfnum.
			cmd = cmd & createtables1.paren
			
		ElseIf ctype_Renamed = 6 Then 
			cmd = cmd & Membership.str_nocheck
			' The key is on pgrkey.
			cmd = cmd & " constraint pk_pgrating primary key " & Membership.str_nonclustered & " (pgrkey)"
			' The key branch closes with paren2.
			cmd = cmd & createtables1.paren2
			
		ElseIf ctype_Renamed = 2 Then 
			' Both forms below set defaults for the same 22 columns, in the same order.
			If Form1.DefInstance.Option1(3).Checked = True Then
				cmd = cmd & Membership.str_nocheck
				cmd = cmd & " CONSTRAINT df_pgrdoc     DEFAULT ('N')  FOR pgrdoc, "
				cmd = cmd & " CONSTRAINT df_pgrdate    DEFAULT (" & Membership.str_df_date & ")    FOR pgrdate, "
				cmd = cmd & " CONSTRAINT df_pgruserid  DEFAULT (" & Membership.str_df_user & ")  FOR pgruserid, "
				cmd = cmd & " CONSTRAINT df_pgrugroup  DEFAULT (' ')  FOR pgrugroup, "
				cmd = cmd & " CONSTRAINT df_pgrating   DEFAULT (' ')  FOR pgrating, "
				cmd = cmd & " CONSTRAINT df_pgrcult    DEFAULT (' ')  FOR pgrcult, "
				cmd = cmd & " CONSTRAINT df_pgrstatus  DEFAULT (' ')  FOR pgrstatus, "
				cmd = cmd & " CONSTRAINT df_pgrsource  DEFAULT (' ')  FOR pgrsource, "
				' pgrflag defaults to 'N' in both default lists.
				cmd = cmd & " CONSTRAINT df_pgrflag    DEFAULT ('N')  FOR pgrflag, "
				cmd = cmd & " CONSTRAINT df_pgrfnum    DEFAULT ('30')     FOR pgrfnum, "
				cmd = cmd & " constraint df_pgryesno   DEFAULT ('N') for pgryesno,"
				cmd = cmd & " constraint df_pgrchk1   DEFAULT ('N') for pgrchk1,"
				cmd = cmd & " constraint df_pgrchk2   DEFAULT ('N') for pgrchk2,"
				cmd = cmd & " constraint df_pgrchk3   DEFAULT ('N') for pgrchk3,"
				cmd = cmd & " constraint df_pgrchk4   DEFAULT ('N') for pgrchk4,"
				cmd = cmd & " constraint df_pgrchk5   DEFAULT ('N') for pgrchk5,"
				cmd = cmd & " constraint df_pgrchk6   DEFAULT ('N') for pgrchk6,"
				cmd = cmd & " constraint df_pgrchk7   DEFAULT ('N') for pgrchk7,"
				cmd = cmd & " constraint df_pgrchk8   DEFAULT ('N') for pgrchk8,"
				cmd = cmd & " constraint df_pgrchk9   DEFAULT ('N') for pgrchk9,"
				cmd = cmd & " constraint df_pgrchk10  DEFAULT ('N') for pgrchk10,"
				' pgrcrdate ends the SQL Server list without a comma.
				cmd = cmd & " CONSTRAINT df_pgrcrdate  DEFAULT (" & Membership.str_df_date & ")    FOR pgrcrdate "
			Else
				cmd = cmd & "MODIFY ("
				cmd = cmd & " pgrdoc     DEFAULT ('N'),"
				cmd = cmd & " pgrdate    DEFAULT (" & Membership.str_df_date & "), "
				cmd = cmd & " pgruserid  DEFAULT (" & Membership.str_df_user & "), "
				cmd = cmd & " pgrugroup  DEFAULT (' '),"
				cmd = cmd & " pgrating   DEFAULT (' '),"
				cmd = cmd & " pgrcult    DEFAULT (' '),"
				cmd = cmd & " pgrstatus  DEFAULT (' '),"
				cmd = cmd & " pgrsource  DEFAULT (' '),"
				' pgrflag, like pgrdoc, has a default but no rule in the check branch.
				cmd = cmd & " pgrflag    DEFAULT ('N'),"
				cmd = cmd & " pgrfnum    DEFAULT ('30') ,"
				cmd = cmd & " pgryesno   DEFAULT ('N'),"
				cmd = cmd & " pgrchk1   DEFAULT ('N'),"
				cmd = cmd & " pgrchk2   DEFAULT ('N'),"
				cmd = cmd & " pgrchk3   DEFAULT ('N'),"
				cmd = cmd & " pgrchk4   DEFAULT ('N'),"
				cmd = cmd & " pgrchk5   DEFAULT ('N'),"
				cmd = cmd & " pgrchk6   DEFAULT ('N'),"
				cmd = cmd & " pgrchk7   DEFAULT ('N'),"
				cmd = cmd & " pgrchk8   DEFAULT ('N'),"
				cmd = cmd & " pgrchk9   DEFAULT ('N'),"
				cmd = cmd & " pgrchk10  DEFAULT ('N'),"
				' The "))" closes pgrcrdate's DEFAULT value and then the MODIFY list.
				cmd = cmd & " pgrcrdate  DEFAULT (" & Membership.str_df_date & "))"
			End If
		End If
		
		System.Windows.Forms.Application.DoEvents()
		' The pgrating statement goes out in one call; one refused clause stops the rest.
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		
		If retcode = ODBC32.SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			pgrating_constraints = True
		End If
		
	End Function
	
End Module
