Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module c1_Profiles
	
	''' <summary>
	''' Builds and runs one ALTER TABLE statement per call that adds foreign keys, checks, a primary
	''' key or defaults to the securities, quidpro or jobs table. Each function picks a clause set
	''' from ctype (3 foreign keys, 1 checks, 6 primary key, 2 defaults) and concatenates it into
	''' the module-level cmd string. It then sends that string through the shared ODBC statement
	''' handle ghstmt. For defaults, the Checked state of Form1's Option1(3) control chooses between
	''' named DEFAULT ... FOR constraints and a MODIFY column list. Success closes the statement
	''' cursor and returns True; an SQL_ERROR goes to DescribeError and leaves the result 0. Because
	''' cmd and ghstmt are shared, calls must run one at a time.
	''' </summary>
	Function securities_constraints(ByRef [ctype] As Short) As Short
		
		' cmd is shared module state, so it is reset here rather than appended to. The trailing
		' space in the prefix is what separates it from whatever fragment follows.
		cmd = "Alter table securities "
		' Foreign keys. Each referenced column (corebio.coreid and the lookup tables' table_code)
		' must already be a primary or unique key, so this call has to come after those tables and
		' their keys exist.
		If [ctype] = 3 Then
			' The list sits between str_nocheck and paren. Items are comma separated and the final
			' item carries no comma, so adding a key also means adding a comma to the line that
			' was previously last.
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint  fk_secid     foreign key (secid)     References corebio(coreid),"
			cmd = cmd & " constraint fk_seclook1 foreign  key (seclook1)  References securities_lookup1(table_code),"
			cmd = cmd & " constraint fk_seclook2 foreign  key (seclook2)  References securities_lookup2(table_code),"
			cmd = cmd & " constraint fk_seclook3 foreign  key (seclook3)  References securities_lookup3(table_code),"
			cmd = cmd & " constraint  fk_secsource foreign key (secsource) References source_types(table_code)"
			cmd = cmd & paren
		ElseIf [ctype] = 1 Then 
			cmd = cmd & str_nocheck
			' Flag columns accept only 'Y' or 'N'. The 'N' defaults added under ctype 2 satisfy
			' these checks, so the two sets must change together.
			cmd = cmd & " CONSTRAINT ck_secrcvd   CHECK (secrcvd = 'Y' or (secrcvd = 'N')), "
			cmd = cmd & " CONSTRAINT ck_secjrnlfl CHECK (secjrnlfl in ('Y','N')),"
			cmd = cmd & " constraint ck_secyesno  CHECK (secyesno in ('Y','N')),"
			cmd = cmd & " constraint ck_secchk1  CHECK (secchk1 in ('Y','N')),"
			cmd = cmd & " constraint ck_secchk2  CHECK (secchk2 in ('Y','N')),"
			cmd = cmd & " constraint ck_secchk3  CHECK (secchk3 in ('Y','N')),"
			cmd = cmd & " constraint ck_secchk4  CHECK (secchk4 in ('Y','N')),"
			cmd = cmd & " constraint ck_secchk5  CHECK (secchk5 in ('Y','N')),"
			cmd = cmd & " constraint ck_secchk6  CHECK (secchk6 in ('Y','N')),"
			cmd = cmd & " constraint ck_secchk7  CHECK (secchk7 in ('Y','N')),"
			cmd = cmd & " constraint ck_secchk8  CHECK (secchk8 in ('Y','N')),"
			cmd = cmd & " constraint ck_secchk9  CHECK (secchk9 in ('Y','N')),"
			cmd = cmd & " constraint ck_secchk10 CHECK (secchk10 in ('Y','N')),"
			' secfnum is pinned to the literal '31', the same value its ctype 2 default supplies.
			' If the default became '32' without changing this check, every insert that omits
			' secfnum would be rejected.
			cmd = cmd & " CONSTRAINT ck_secfnum   CHECK (secfnum = '31') "
			cmd = cmd & paren
		ElseIf [ctype] = 6 Then 
			cmd = cmd & str_nocheck
			' Produces "constraint pk_securities primary key" followed by str_nonclustered and
			' "(seckey)". The clause is closed by paren2 rather than paren.
			cmd = cmd & " constraint pk_securities primary key " & str_nonclustered & " (seckey)"
			cmd = cmd & paren2
			
		ElseIf [ctype] = 2 Then 
			' The control is read when the statement is built, so toggling it between calls gives
			' different tables different default syntaxes.
			If Form1.DefInstance.Option1(3).Checked = True Then
				' Named default constraints, one per column via FOR. No closing fragment is
				' appended in this branch, so the statement ends at the last FOR clause, which has
				' no trailing comma.
				cmd = cmd & str_nocheck
				cmd = cmd & " CONSTRAINT df_secdoc     DEFAULT ('N')  FOR secdoc, "
				' str_df_date and str_df_user are spliced in as default expressions. They must
				' therefore hold SQL that the target database evaluates, not quoted literal
				' values.
				cmd = cmd & " CONSTRAINT df_secdate    DEFAULT (" & str_df_date & ")    FOR secdate, "
				cmd = cmd & " CONSTRAINT df_secuserid  DEFAULT (" & str_df_user & ")     FOR secuserid, "
				cmd = cmd & " CONSTRAINT df_secugroup  DEFAULT (' ')  FOR secugroup, "
				cmd = cmd & " CONSTRAINT df_secpar     DEFAULT (0)    FOR secpar, "
				cmd = cmd & " CONSTRAINT df_secshares  DEFAULT (0)    FOR secshares, "
				cmd = cmd & " CONSTRAINT df_secamount  DEFAULT (0)    FOR secamount, "
				cmd = cmd & " CONSTRAINT df_secrcvd    DEFAULT ('N')  FOR secrcvd, "
				cmd = cmd & " CONSTRAINT df_seclinkkey DEFAULT (0)    FOR seclinkkey, "
				' secsource defaults to a single space but is a foreign key to source_types under
				' ctype 3. A row left at this default needs a ' ' code in source_types whenever
				' that key is enforced.
				cmd = cmd & " CONSTRAINT df_secsource  DEFAULT (' ')  FOR secsource, "
				cmd = cmd & " CONSTRAINT df_secfnum    DEFAULT ('31')     FOR secfnum, "
				cmd = cmd & " CONSTRAINT df_secjrnlfl  DEFAULT ('N') for secjrnlfl,"
				cmd = cmd & " constraint df_secyesno   DEFAULT ('N') for secyesno,"
				cmd = cmd & " constraint df_secchk1   DEFAULT ('N') for secchk1,"
				cmd = cmd & " constraint df_secchk2   DEFAULT ('N') for secchk2,"
				cmd = cmd & " constraint df_secchk3   DEFAULT ('N') for secchk3,"
				cmd = cmd & " constraint df_secchk4   DEFAULT ('N') for secchk4,"
				cmd = cmd & " constraint df_secchk5   DEFAULT ('N') for secchk5,"
				cmd = cmd & " constraint df_secchk6   DEFAULT ('N') for secchk6,"
				cmd = cmd & " constraint df_secchk7   DEFAULT ('N') for secchk7,"
				cmd = cmd & " constraint df_secchk8   DEFAULT ('N') for secchk8,"
				cmd = cmd & " constraint df_secchk9   DEFAULT ('N') for secchk9,"
				cmd = cmd & " constraint df_secchk10  DEFAULT ('N') for secchk10,"
				cmd = cmd & " CONSTRAINT df_seccrdate  DEFAULT (" & str_df_date & ")    FOR seccrdate "
			Else
				' The MODIFY form opens its own parenthesis and closes it on the last column line,
				' so it does not use paren. It has no leading space and depends on the space at
				' the end of the prefix.
				cmd = cmd & "MODIFY ("
				cmd = cmd & " secdoc     DEFAULT ('N'),"
				cmd = cmd & " secdate    DEFAULT (" & str_df_date & "),"
				cmd = cmd & " secuserid  DEFAULT (" & str_df_user & "),"
				cmd = cmd & " secugroup  DEFAULT (' ') ,"
				cmd = cmd & " secpar     DEFAULT (0)   ,"
				cmd = cmd & " secshares  DEFAULT (0)   ,"
				cmd = cmd & " secamount  DEFAULT (0)   ,"
				cmd = cmd & " secrcvd    DEFAULT ('N') ,"
				cmd = cmd & " seclinkkey DEFAULT (0)   ,"
				cmd = cmd & " secsource  DEFAULT (' ') ,"
				cmd = cmd & " secfnum    DEFAULT ('31') ,"
				cmd = cmd & " secyesno   DEFAULT ('N'),"
				cmd = cmd & " secjrnlfl  DEFAULT ('N'),"
				cmd = cmd & " secchk1   DEFAULT ('N'),"
				cmd = cmd & " secchk2   DEFAULT ('N'),"
				cmd = cmd & " secchk3   DEFAULT ('N'),"
				cmd = cmd & " secchk4   DEFAULT ('N'),"
				cmd = cmd & " secchk5   DEFAULT ('N'),"
				cmd = cmd & " secchk6   DEFAULT ('N'),"
				cmd = cmd & " secchk7   DEFAULT ('N'),"
				cmd = cmd & " secchk8   DEFAULT ('N'),"
				cmd = cmd & " secchk9   DEFAULT ('N'),"
				cmd = cmd & " secchk10  DEFAULT ('N'),"
				cmd = cmd & " seccrdate  DEFAULT (" & str_df_date & "))"
			End If
		End If
		
		' Any ctype other than 1, 2, 3 or 6 leaves cmd as the bare "Alter table securities "
		' prefix, which is still sent. DoEvents lets the form handle pending messages before the
		' blocking execute.
		Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		
		' Only SQL_ERROR counts as failure. SQL_SUCCESS_WITH_INFO and other codes take the success
		' branch.
		If retcode = SQL_ERROR Then
			' The function result stays at its default of 0, and ghstmt is not freed on this path.
			DescribeError(ghdbc, ghstmt)
		Else
			' Option 0 is SQL_CLOSE, which closes any cursor on ghstmt so the next builder can
			' reuse the handle. The return value overwrites retcode and is not checked.
			retcode = SQLFreeStmt(ghstmt, 0)
			' Under Option Strict Off, True converts to -1 in a Short, so callers see -1 for
			' success and 0 for failure.
			securities_constraints = True
		End If
		
	End Function
	
	Function quidpro_constraints(ByRef [ctype] As Short) As Short
		
		' Follows the same ctype layout and execution steps as securities_constraints. Only the
		' table, column names and fnum value differ.
		cmd = "Alter table quidpro "
		' Six foreign keys. quidtype points at quid_pro_quo_items, and the other lookups use their
		' own quidpro_lookup tables plus the shared corebio and source_types.
		If [ctype] = 3 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint fk_quidid     foreign key (quidid)     References corebio(coreid),"
			cmd = cmd & " constraint fk_quidlook1 foreign  key (quidlook1)  References quidpro_lookup1(table_code),"
			cmd = cmd & " constraint fk_quidlook2 foreign  key (quidlook2)  References quidpro_lookup2(table_code),"
			cmd = cmd & " constraint fk_quidlook3 foreign  key (quidlook3)  References quidpro_lookup3(table_code),"
			cmd = cmd & " constraint fk_quidsource foreign key (quidsource) References source_types(table_code),"
			' This is the final list item, so it has no comma before paren.
			cmd = cmd & " constraint fk_quidtype   foreign key (quidtype)   References quid_pro_quo_items(table_code)"
			cmd = cmd & paren
		ElseIf [ctype] = 1 Then 
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint ck_quidyesno   CHECK (quidyesno in ('Y','N')),"
			cmd = cmd & " CONSTRAINT ck_quidjrnlfl  CHECK (quidjrnlfl in ('Y','N')),"
			cmd = cmd & " constraint ck_quidchk1  CHECK (quidchk1 in ('Y','N')),"
			cmd = cmd & " constraint ck_quidchk2  CHECK (quidchk2 in ('Y','N')),"
			cmd = cmd & " constraint ck_quidchk3  CHECK (quidchk3 in ('Y','N')),"
			cmd = cmd & " constraint ck_quidchk4  CHECK (quidchk4 in ('Y','N')),"
			cmd = cmd & " constraint ck_quidchk5  CHECK (quidchk5 in ('Y','N')),"
			cmd = cmd & " constraint ck_quidchk6  CHECK (quidchk6 in ('Y','N')),"
			cmd = cmd & " constraint ck_quidchk7  CHECK (quidchk7 in ('Y','N')),"
			cmd = cmd & " constraint ck_quidchk8  CHECK (quidchk8 in ('Y','N')),"
			cmd = cmd & " constraint ck_quidchk9  CHECK (quidchk9 in ('Y','N')),"
			cmd = cmd & " constraint ck_quidchk10 CHECK (quidchk10 in ('Y','N')),"
			' quidfnum must equal '29', which matches its ctype 2 default. A change to either
			' value must be made to both.
			cmd = cmd & " CONSTRAINT ck_quidfnum  CHECK (quidfnum = '29') "
			cmd = cmd & paren
		ElseIf [ctype] = 6 Then 
			cmd = cmd & str_nocheck
			' The primary key is on quidkey and uses the same nonclustered fragment and paren2
			' closing as the other tables.
			cmd = cmd & " constraint pk_quidpro primary key " & str_nonclustered & " (quidkey)"
			cmd = cmd & paren2
		ElseIf [ctype] = 2 Then 
			If Form1.DefInstance.Option1(3).Checked = True Then
				cmd = cmd & str_nocheck
				cmd = cmd & " CONSTRAINT df_quiddoc    DEFAULT ('N')  FOR quiddoc, "
				cmd = cmd & " CONSTRAINT df_quiddate   DEFAULT (" & str_df_date & ")    FOR quiddate, "
				cmd = cmd & " CONSTRAINT df_quiduserid DEFAULT (" & str_df_user & ")     FOR quiduserid, "
				cmd = cmd & " CONSTRAINT df_quidugroup DEFAULT (' ')  FOR quidugroup, "
				' quidtype defaults to ' ' while ctype 3 makes it a foreign key. Defaulted rows
				' therefore depend on quid_pro_quo_items holding a ' ' code.
				cmd = cmd & " CONSTRAINT df_quidtype   DEFAULT (' ')  FOR quidtype, "
				cmd = cmd & " CONSTRAINT df_quidvalue  DEFAULT (0)    FOR quidvalue, "
				cmd = cmd & " CONSTRAINT df_quidlnkky  DEFAULT (0)    FOR quidlnkky, "
				cmd = cmd & " CONSTRAINT df_quidsource DEFAULT (' ')  FOR quidsource, "
				cmd = cmd & " CONSTRAINT df_quidaccept DEFAULT ('N')  FOR quidaccept, "
				cmd = cmd & " CONSTRAINT df_quidcrdate DEFAULT (" & str_df_date & ")    FOR quidcrdate, "
				cmd = cmd & " constraint df_quidyesno   DEFAULT ('N') for quidyesno,"
				cmd = cmd & " CONSTRAINT df_quidjrnlfl  DEFAULT ('N') for quidjrnlfl,"
				cmd = cmd & " constraint df_quidchk1   DEFAULT ('N') for quidchk1,"
				cmd = cmd & " constraint df_quidchk2   DEFAULT ('N') for quidchk2,"
				cmd = cmd & " constraint df_quidchk3   DEFAULT ('N') for quidchk3,"
				cmd = cmd & " constraint df_quidchk4   DEFAULT ('N') for quidchk4,"
				cmd = cmd & " constraint df_quidchk5   DEFAULT ('N') for quidchk5,"
				cmd = cmd & " constraint df_quidchk6   DEFAULT ('N') for quidchk6,"
				cmd = cmd & " constraint df_quidchk7   DEFAULT ('N') for quidchk7,"
				cmd = cmd & " constraint df_quidchk8   DEFAULT ('N') for quidchk8,"
				cmd = cmd & " constraint df_quidchk9   DEFAULT ('N') for quidchk9,"
				cmd = cmd & " constraint df_quidchk10  DEFAULT ('N') for quidchk10,"
				' Last named default, with no trailing comma. Its order in the list has no effect
				' on the result.
				cmd = cmd & " CONSTRAINT df_quidfnum   DEFAULT ('29')     FOR quidfnum "
			Else
				' The MODIFY list starts with a space here, unlike the securities version. Both
				' forms work because the prefix already ends in a space.
				cmd = cmd & " MODIFY ("
				cmd = cmd & " quiddoc    DEFAULT ('N'),"
				cmd = cmd & " quiddate   DEFAULT (" & str_df_date & "),"
				cmd = cmd & " quiduserid DEFAULT (" & str_df_user & "),"
				cmd = cmd & " quidugroup DEFAULT (' '),"
				cmd = cmd & " quidtype   DEFAULT (' '),"
				cmd = cmd & " quidvalue  DEFAULT (0),"
				cmd = cmd & " quidlnkky  DEFAULT (0) ,"
				cmd = cmd & " quidaccept DEFAULT ('N'),"
				cmd = cmd & " quidsource DEFAULT (' '),"
				cmd = cmd & " quidcrdate DEFAULT (" & str_df_date & "),"
				cmd = cmd & " quidyesno   DEFAULT ('N'),"
				cmd = cmd & " quidjrnlfl  DEFAULT ('N'),"
				cmd = cmd & " quidchk1   DEFAULT ('N'),"
				cmd = cmd & " quidchk2   DEFAULT ('N'),"
				cmd = cmd & " quidchk3   DEFAULT ('N'),"
				cmd = cmd & " quidchk4   DEFAULT ('N'),"
				cmd = cmd & " quidchk5   DEFAULT ('N'),"
				cmd = cmd & " quidchk6   DEFAULT ('N'),"
				cmd = cmd & " quidchk7   DEFAULT ('N'),"
				cmd = cmd & " quidchk8   DEFAULT ('N'),"
				cmd = cmd & " quidchk9   DEFAULT ('N'),"
				cmd = cmd & " quidchk10  DEFAULT ('N'),"
				' The closing parenthesis inside this string ends the MODIFY list. Without it the
				' statement would be unterminated, because this branch appends no paren.
				cmd = cmd & " quidfnum   DEFAULT ('29') )"
			End If
		End If
		
		Application.DoEvents()
		' Runs the same way as securities: the explicit Len(cmd) gives the text length, and the
		' result is judged only against SQL_ERROR.
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			' Returns -1 on success. An error leaves 0 and reports through DescribeError with the
			' shared connection and statement handles.
			quidpro_constraints = True
		End If
		
	End Function
	
	Function jobs_constraints(ByRef [ctype] As Short) As Short
		
		cmd = "Alter table jobs "
		' Thirteen foreign keys. jobsadesrc references ade_source(table_val) rather than
		' table_code, so ade_source must have table_val as a primary or unique key before this
		' runs.
		If [ctype] = 3 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint fk_jobsid     foreign key (jobsid)      References corebio(coreid),"
			cmd = cmd & " constraint fk_jobssource foreign key (jobssource)  References source_types(table_code),"
			cmd = cmd & " constraint fk_jobssalcls foreign key (jobssalcls)  References salary_class(table_code),"
			cmd = cmd & " constraint fk_jobsstatus foreign key (jobsstatus)  References job_status(table_code),"
			cmd = cmd & " constraint fk_jobsdescr1 foreign key (jobsdescr1)  References job_descriptors(table_code),"
			cmd = cmd & " constraint fk_jobsdescr2 foreign key (jobsdescr2)  References job_descriptors2(table_code),"
			cmd = cmd & " constraint fk_jobsoccup  foreign key (jobsoccup)   References occupations(table_code),"
			cmd = cmd & " constraint fk_jobsindust foreign key (jobsindust)  References industries(table_code),"
			cmd = cmd & " constraint fk_jobslook1 foreign  key (jobslook1)  References jobs_lookup1(table_code),"
			cmd = cmd & " constraint fk_jobslook2 foreign  key (jobslook2)  References jobs_lookup2(table_code),"
			cmd = cmd & " constraint fk_jobslook3 foreign  key (jobslook3)  References jobs_lookup3(table_code),"
			cmd = cmd & " constraint fk_jobsadesrc foreign  key (jobsadesrc)  References ade_source(table_val),"
			' Final foreign key, with no comma before paren.
			cmd = cmd & " constraint fk_jobsdescr3 foreign key (jobsdescr3)  References job_descriptors3(table_code)"
			cmd = cmd & paren
		ElseIf [ctype] = 1 Then 
			cmd = cmd & str_nocheck
			' Y/N checks cover jobsyesno, jobspend, jobspubfl, the ten chk columns and jobsprimry.
			' jobsmflag and jobslattr receive 'N' defaults under ctype 2 but have no check here,
			' so they accept any value.
			cmd = cmd & " constraint ck_jobsyesno   CHECK (jobsyesno in ('Y','N')),"
			cmd = cmd & " constraint ck_jobspend    CHECK (jobspend  in ('Y','N')),"
			cmd = cmd & " constraint ck_jobspubfl   CHECK (jobspubfl in ('Y','N')),"
			cmd = cmd & " constraint ck_jobschk1  CHECK (jobschk1 in ('Y','N')),"
			cmd = cmd & " constraint ck_jobschk2  CHECK (jobschk2 in ('Y','N')),"
			cmd = cmd & " constraint ck_jobschk3  CHECK (jobschk3 in ('Y','N')),"
			cmd = cmd & " constraint ck_jobschk4  CHECK (jobschk4 in ('Y','N')),"
			cmd = cmd & " constraint ck_jobschk5  CHECK (jobschk5 in ('Y','N')),"
			cmd = cmd & " constraint ck_jobschk6  CHECK (jobschk6 in ('Y','N')),"
			cmd = cmd & " constraint ck_jobschk7  CHECK (jobschk7 in ('Y','N')),"
			cmd = cmd & " constraint ck_jobschk8  CHECK (jobschk8 in ('Y','N')),"
			cmd = cmd & " constraint ck_jobschk9  CHECK (jobschk9 in ('Y','N')),"
			cmd = cmd & " constraint ck_jobschk10 CHECK (jobschk10 in ('Y','N')),"
			cmd = cmd & " constraint ck_jobsprimry CHECK (jobsprimry in ('Y','N')),"
			' The comparison is against the string '06', so a value of '6' fails. The ctype 2
			' default supplies the matching '06'.
			cmd = cmd & " CONSTRAINT ck_jobsfnum    CHECK (jobsfnum = '06' ) "
			cmd = cmd & paren
		ElseIf [ctype] = 6 Then 
			cmd = cmd & str_nocheck
			' Defines the nonclustered primary key on jobskey, closed by paren2.
			cmd = cmd & " constraint pk_jobs primary key " & str_nonclustered & " (jobskey) "
			cmd = cmd & paren2
		ElseIf [ctype] = 2 Then 
			If Form1.DefInstance.Option1(3).Checked = True Then
				cmd = cmd & str_nocheck
				cmd = cmd & " CONSTRAINT df_jobsdoc    DEFAULT ('N')  FOR jobsdoc, "
				cmd = cmd & " CONSTRAINT df_jobsdate   DEFAULT (" & str_df_date & ")    FOR jobsdate, "
				cmd = cmd & " CONSTRAINT df_jobsuserid DEFAULT (" & str_df_user & ")     FOR jobsuserid, "
				cmd = cmd & " CONSTRAINT df_jobsugroup  DEFAULT (' ')  FOR jobsugroup, "
				' Several foreign-key columns (occupation, industry, status, descriptors, salary
				' class, source) default to ' '. Each referenced table needs a ' ' code for
				' defaulted rows when the keys are enforced.
				cmd = cmd & " CONSTRAINT df_jobsoccup  DEFAULT (' ')  FOR jobsoccup, "
				cmd = cmd & " CONSTRAINT df_jobsindust DEFAULT (' ')  FOR jobsindust, "
				cmd = cmd & " CONSTRAINT df_jobsstatus DEFAULT (' ')  FOR jobsstatus, "
				cmd = cmd & " CONSTRAINT df_jobsdescr1 DEFAULT (' ')  FOR jobsdescr1, "
				cmd = cmd & " CONSTRAINT df_jobsdescr2 DEFAULT (' ')  FOR jobsdescr2, "
				cmd = cmd & " CONSTRAINT df_jobsdescr3 DEFAULT (' ')  FOR jobsdescr3, "
				' Key columns jobsaddrky, jobsrelky1 and jobsrelky2 default to 0 and have no
				' foreign key in this function.
				cmd = cmd & " CONSTRAINT df_jobsaddrky DEFAULT (0)    FOR jobsaddrky, "
				cmd = cmd & " CONSTRAINT df_jobsrelky1 DEFAULT (0)    FOR jobsrelky1, "
				cmd = cmd & " CONSTRAINT df_jobsrelky2 DEFAULT (0)    FOR jobsrelky2, "
				cmd = cmd & " CONSTRAINT df_jobssalcls DEFAULT (' ')  FOR jobssalcls, "
				cmd = cmd & " CONSTRAINT df_jobsmflag  DEFAULT ('N')  FOR jobsmflag,     "
				cmd = cmd & " CONSTRAINT df_jobssource DEFAULT (' ')  FOR jobssource, "
				cmd = cmd & " CONSTRAINT df_jobsfnum   DEFAULT ('06') FOR jobsfnum, "
				cmd = cmd & " CONSTRAINT df_jobscrdate DEFAULT (" & str_df_date & ")    FOR jobscrdate, "
				cmd = cmd & " constraint df_jobsyesno   DEFAULT ('N') for jobsyesno,"
				cmd = cmd & " constraint df_jobspend    DEFAULT ('N') for jobspend,"
				cmd = cmd & " constraint df_jobspubfl   DEFAULT ('N') for jobspubfl,"
				cmd = cmd & " constraint df_jobschk1   DEFAULT ('N') for jobschk1,"
				cmd = cmd & " constraint df_jobschk2   DEFAULT ('N') for jobschk2,"
				cmd = cmd & " constraint df_jobschk3   DEFAULT ('N') for jobschk3,"
				cmd = cmd & " constraint df_jobschk4   DEFAULT ('N') for jobschk4,"
				cmd = cmd & " constraint df_jobschk5   DEFAULT ('N') for jobschk5,"
				cmd = cmd & " constraint df_jobschk6   DEFAULT ('N') for jobschk6,"
				cmd = cmd & " constraint df_jobschk7   DEFAULT ('N') for jobschk7,"
				cmd = cmd & " constraint df_jobschk8   DEFAULT ('N') for jobschk8,"
				cmd = cmd & " constraint df_jobschk9   DEFAULT ('N') for jobschk9,"
				cmd = cmd & " constraint df_jobschk10  DEFAULT ('N') for jobschk10,"
				cmd = cmd & " constraint df_jobsprimry  DEFAULT ('N') for jobsprimry,"
				' Last named default, with no trailing comma and no closing fragment after it.
				cmd = cmd & " CONSTRAINT df_jobslattr  DEFAULT ('N')  FOR jobslattr "
			Else
				' The MODIFY list is self-contained; it opens here and closes at the end of the
				' jobslattr line.
				cmd = cmd & " MODIFY ("
				cmd = cmd & " jobsdoc    DEFAULT ('N'),"
				cmd = cmd & " jobsdate   DEFAULT (" & str_df_date & "),"
				cmd = cmd & " jobsuserid DEFAULT (" & str_df_user & "),"
				cmd = cmd & " jobsugroup  DEFAULT (' ') ,"
				cmd = cmd & " jobsoccup  DEFAULT (' ') ,"
				cmd = cmd & " jobsindust DEFAULT (' ') ,"
				cmd = cmd & " jobsstatus DEFAULT (' ') ,"
				cmd = cmd & " jobsdescr1 DEFAULT (' ') ,"
				cmd = cmd & " jobsdescr2 DEFAULT (' ') ,"
				cmd = cmd & " jobsdescr3 DEFAULT (' ') ,"
				cmd = cmd & " jobsaddrky DEFAULT (0)   ,"
				cmd = cmd & " jobsrelky1 DEFAULT (0)   ,"
				cmd = cmd & " jobsrelky2 DEFAULT (0)   ,"
				cmd = cmd & " jobssalcls DEFAULT (' ') ,"
				cmd = cmd & " jobsmflag  DEFAULT ('N'),"
				cmd = cmd & " jobssource DEFAULT (' ') ,"
				cmd = cmd & " jobsfnum   DEFAULT ('06'),"
				cmd = cmd & " jobscrdate DEFAULT (" & str_df_date & "),"
				cmd = cmd & " jobsyesno   DEFAULT ('N'),"
				cmd = cmd & " jobspend    DEFAULT ('N'),"
				cmd = cmd & " jobspubfl   DEFAULT ('N'),"
				cmd = cmd & " jobschk1   DEFAULT ('N'),"
				cmd = cmd & " jobschk2   DEFAULT ('N'),"
				cmd = cmd & " jobschk3   DEFAULT ('N'),"
				cmd = cmd & " jobschk4   DEFAULT ('N'),"
				cmd = cmd & " jobschk5   DEFAULT ('N'),"
				cmd = cmd & " jobschk6   DEFAULT ('N'),"
				cmd = cmd & " jobschk7   DEFAULT ('N'),"
				cmd = cmd & " jobschk8   DEFAULT ('N'),"
				cmd = cmd & " jobschk9   DEFAULT ('N'),"
				cmd = cmd & " jobschk10  DEFAULT ('N'),"
				cmd = cmd & " jobsprimry DEFAULT ('N'),"
				' The closing parenthesis ends the column list and the statement.
				cmd = cmd & " jobslattr  DEFAULT ('N') )"
			End If
		End If
		
		' An unmatched ctype sends the bare "Alter table jobs " prefix. DoEvents keeps the form
		' responsive before the execute.
		Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		
		' Failure is reported and 0 is returned. Success closes the cursor with SQL_CLOSE and
		' returns -1.
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			jobs_constraints = True
		End If
		
	End Function
	
End Module
