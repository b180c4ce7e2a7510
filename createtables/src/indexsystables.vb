' Creates the secondary indexes for the application's system, pending and audit tables by sending
' one CREATE INDEX statement at a time through the ODBC API. Each public routine handles one
' table. It builds the statement text in the shared cmd variable, appends str_tablespindex, runs
' it with SQLExecDirect on the shared statement handle ghstmt, and closes that handle's cursor
' with SQLFreeStmt before the next statement reuses it. A result of SQL_ERROR is passed to
' DescribeError along with the connection and statement handles. Most routines then go on to their
' next index, but the fieldlst, advisories, account services log and merchant account routines
' return at the first failure. The routines never call one another, so each can run on its own,
' but ghstmt must already be open on a connection and each target table must already exist.
Option Strict Off
Option Explicit On
''' <summary>
''' Every routine depends on module-wide variables rather than parameters: cmd holds the statement
''' text, retcode receives return codes, ghstmt and ghdbc are the ODBC statement and connection
''' handles, and str_tablespindex is appended to each statement. Because all routines write the same
''' cmd and reuse the same ghstmt, they have to run one after another and never interleave on that
''' handle.
''' </summary>
Module indexsystables
	'************************************************************************************
	'***   Name:      indexsystables.bas
	'***   Date:      04/23/03
	'***   Purpose:   Module to creates indexes on application system tables
	'************************************************************************************


	Public Sub prototype_name_index()
		' Builds three single-column indexes on prototype_name: protouserid, protolnkfil and
		' protolnkkey. str_tablespindex is joined directly after the closing parenthesis with no
		' separator, so any clause it carries must start with its own space. For example, a suffix
		' " T" would give create index prototype_name01 on prototype_name (protouserid) T.
		cmd = "create index prototype_name01 on prototype_name (protouserid)" & str_tablespindex
		' The SQLExecDirect result is tested inline and not stored, so retcode still holds the
		' value from the previous SQLFreeStmt. Only SQL_ERROR counts as failure.
		' SQL_SUCCESS_WITH_INFO, SQL_INVALID_HANDLE and any other code pass without a report.
		' After an error the routine does not return; it goes on to the next index.
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		' SQLFreeStmt with SQL_CLOSE closes any open cursor and discards pending results on ghstmt
		' but keeps the handle allocated. This lets the next SQLExecDirect reuse it. The call runs
		' whether or not the create succeeded, and its result goes into retcode without being
		' checked.
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)

		' Index names are the table name plus a two-digit sequence, so a further index on this
		' table would be prototype_name04. If this routine runs against a database where
		' prototype_name02 already exists, this statement fails with SQL_ERROR, is reported, and
		' the routine moves on to 03.
		cmd = "create index prototype_name02 on prototype_name (protolnkfil)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)

		cmd = "create index prototype_name03 on prototype_name (protolnkkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub
	Public Sub systemplate_Index()

	End Sub


	Public Sub export_tables_index()


	End Sub
	Public Sub memory_definitions_index()

	End Sub
	Public Sub report_options_index()

	End Sub
	Public Sub report_parameters_index()

	End Sub
	Public Sub report_agent_index()

	End Sub
	Public Sub report_servers_index()

	End Sub
	Public Sub report_criteria_index()

	End Sub
	Public Sub report_printers_index()

	End Sub
	Public Sub report_descripts_index()

	End Sub

	Public Sub autoid_index()

	End Sub
	''' <summary>
	''' Adds two indexes to fieldlst: fieldlst02 on column_alias alone, and fieldlst03 on the pair
	''' table_name, column_name. Unlike most routines here, each step stores its result in retcode
	''' and leaves the sub on SQL_ERROR. If fieldlst02 fails, fieldlst03 is never attempted.
	''' </summary>
	Public Sub fieldlst_index()
		'08/23/06 add performance index
		cmd = "  CREATE  INDEX fieldlst02 ON fieldlst(column_alias)"
		' The suffix is added in a separate assignment. The resulting text is the same as the
		' single-expression form used by the pending and audit routines, so both styles can be
		' edited the same way.
		cmd = cmd & str_tablespindex
		' Len(cmd) passes the character count as the text-length argument, so the driver does not
		' depend on a terminating null. The fieldlst02 literal, counting its two leading spaces
		' and the two spaces after CREATE, is 52 characters, so the length sent is 52 plus the
		' length of str_tablespindex.
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
			' Returning here also skips the SQLFreeStmt on the next line, so ghstmt is left as the
			' failed call left it. The second fieldlst index is not attempted.
			Exit Sub
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		' With table_name leading, this composite index serves lookups on table_name alone as well
		' as on table_name and column_name together. Swapping the column order would change which
		' searches it can help.
		cmd = "  create index fieldlst03 on fieldlst (table_name,column_name)"
		cmd = cmd & str_tablespindex
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
			Exit Sub
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub
	Public Sub filters_index()

	End Sub
	''' <summary>
	''' Creates four indexes on advisories: a composite adv01 on advdkey and advfile, then
	''' single-column indexes on advstat, advtime and advuser. Each step exits on SQL_ERROR and the
	''' steps run in order adv01 to adv04, so a failure on adv02 means adv03 and adv04 are also
	''' missing afterwards.
	''' </summary>
	Public Sub advisories_index()
		' advdkey leads the composite, so this index also covers searches on advdkey alone but not
		' searches on advfile alone.
		cmd = "create index adv01 on advisories (advdkey,advfile)"
		cmd = cmd & str_tablespindex
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
			Exit Sub
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index adv02 on advisories (advstat)"
		cmd = cmd & str_tablespindex
		' The adv02 literal is 42 characters long, so Len(cmd) here is 42 plus the length of the
		' suffix.
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
			Exit Sub
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		' advtime and advuser each get their own index instead of one composite, so each can serve
		' a search on that single column.
		cmd = "create index adv03 on advisories (advtime)"
		cmd = cmd & str_tablespindex
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
			Exit Sub
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index adv04 on advisories (advuser)"
		cmd = cmd & str_tablespindex
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
			Exit Sub
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	'Upgrade to version 4.3
	'10/08/07 Create indexes for account services log
	Public Sub account_services_log_index()

		' Builds the single index log01 on account_services_log, with log_lnkkey before
		' log_lnkfil. On SQL_ERROR the sub returns at once and the SQLFreeStmt below is skipped.
		' On success the handle is closed as usual.
		cmd = "create index log01 on account_services_log (log_lnkkey,log_lnkfil)"
		cmd = cmd & str_tablespindex
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
			Exit Sub
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)

	End Sub

	Public Sub merchant_account_index()

		' Single index mer01 on merid. It uses the same store-result-and-exit-on-error form as the
		' fieldlst, advisories and account services log routines. With only one statement, the
		' early return only affects whether the handle is closed.
		cmd = "create index mer01 on merchant_account (merid)"
		cmd = cmd & str_tablespindex
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
			Exit Sub
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)

	End Sub


	''' <summary>
	''' Indexes jobs_pending on jobsid, jobsupkey and jobsadesrc. This is the three-index shape most
	''' pending tables share: the id column as 01, the upkey column as 02 and the adesrc column as
	''' 03. Each error is reported and the next statement still runs.
	''' </summary>
	Public Sub jobs_pending_index()
		cmd = "create index jobs_pending01 on jobs_pending (jobsid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index jobs_pending02 on jobs_pending (jobsupkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index jobs_pending03 on jobs_pending (jobsadesrc)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	''' <summary>
	''' address_pending gets the same id, upkey and adesrc trio with the addr column prefix. Because
	''' failures are only reported, a run where all three index names already exist reports three
	''' errors and creates nothing.
	''' </summary>
	Public Sub address_pending_index()
		cmd = "create index address_pending01 on address_pending (addrid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index address_pending02 on address_pending (addrupkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index address_pending03 on address_pending (addradesrc)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub


	''' <summary>
	''' Creates express_reports01 on report_table and report_owner. When the Option1 entry at index
	''' 3 on Form1 is checked, a use millreports statement runs first so the index is created in
	''' that database. Otherwise it goes into whichever database the connection is already using.
	''' </summary>
	Public Sub express_reports_index()
		If Form1.DefInstance.Option1(3).Checked = True Then
			' The use statement changes the current database for the connection behind ghstmt.
			' This routine does not switch back, so anything sent afterwards on the same
			' connection also targets millreports.
			cmd = "use millreports"
			' DoEvents lets the form handle pending window messages, such as repaints, before the
			' blocking database call begins.
			System.Windows.Forms.Application.DoEvents()
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				DescribeError(ghdbc, ghstmt)
			End If
			' The handle is closed after the use statement whether or not it failed. A failed
			' switch does not stop the create below, which then runs against the current database.
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		' report_table leads the composite, so the index serves searches by report_table alone or
		' by report_table with report_owner, but not by report_owner alone. The space before the
		' closing parenthesis is ordinary whitespace in the SQL.
		cmd = "create index express_reports01 on express_reports (report_table,report_owner )" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub attribute_pending_index()
		' attribute_pending gets attr-prefixed id, upkey and adesrc indexes, numbered 01 to 03. A
		' fourth index here would continue as attribute_pending04.
		cmd = "create index attribute_pending01 on attribute_pending (attrid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index attribute_pending02 on attribute_pending (attrupkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index attribute_pending03 on attribute_pending (attradesrc)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub corebio_pending_index()
		' Indexes corebio_pending on coreid, coreupkey and coreadesrc. Each statement stands
		' alone, so a column that does not exist makes only its own statement fail, and the other
		' two indexes are still created.
		cmd = "create index corebio_pending01 on corebio_pending (coreid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index corebio_pending02 on corebio_pending (coreupkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index corebio_pending03 on corebio_pending (coreadesrc)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub name_pending_index()
		' name_pending follows the same trio with nameid, nameupkey and nameadesrc. The handle is
		' closed after every statement, which is what lets all three calls share ghstmt.
		cmd = "create index name_pending01 on name_pending (nameid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index name_pending02 on name_pending (nameupkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index name_pending03 on name_pending (nameadesrc)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub phone_pending_index()
		' phone_pending uses the phn prefix for phnid, phnupkey and phnadesrc. Column names are
		' sent exactly as written, so they must match the table definition. A misspelt column
		' fails only its own index.
		cmd = "create index phone_pending01 on phone_pending (phnid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index phone_pending02 on phone_pending (phnupkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index phone_pending03 on phone_pending (phnadesrc)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub relation_pending_index()
		' relation_pending is indexed on relid, relupkey and reladesrc. None of these statements
		' says UNIQUE, so duplicate values in these columns do not stop an index from being built.
		cmd = "create index relation_pending01 on relation_pending (relid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index relation_pending02 on relation_pending (relupkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index relation_pending03 on relation_pending (reladesrc)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub school_pending_index()
		' school_pending gets one single-column index each on schlid, schlupkey and schladesrc
		' rather than one composite, so any of the three columns can be searched on its own.
		cmd = "create index school_pending01 on school_pending (schlid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index school_pending02 on school_pending (schlupkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index school_pending03 on school_pending (schladesrc)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub comments_pending_index()
		' comments_pending is indexed on commid, commupkey and commadesrc. As elsewhere, only
		' SQL_ERROR triggers DescribeError; a SQL_INVALID_HANDLE result passes the check without
		' any report.
		cmd = "create index comments_pending01 on comments_pending (commid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index comments_pending02 on comments_pending (commupkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index comments_pending03 on comments_pending (commadesrc)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub research_source_pending_index()
		' research_source_pending uses the res prefix for its id, upkey and adesrc columns. Each
		' index name carries the full table name, so these names stay distinct from the
		' audit_research_source indexes that have the same numbering.
		cmd = "create index research_source_pending01 on research_source_pending (resid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index research_source_pending02 on research_source_pending (resupkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index research_source_pending03 on research_source_pending (resadesrc)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub rating_pending_index()
		' rating_pending is indexed on rateid, rateupkey and rateadesrc, in that order. Since each
		' statement stands alone, the order only decides which number each index name gets.
		cmd = "create index rating_pending01 on rating_pending (rateid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index rating_pending02 on rating_pending (rateupkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index rating_pending03 on rating_pending (rateadesrc)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub media_pending_index()
		' media_pending gets indexes on mediaid and mediaupkey. The third index is on the column
		' named mediaadesr, which is sent to the database exactly as written.
		cmd = "create index media_pending01 on media_pending (mediaid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index media_pending02 on media_pending (mediaupkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index media_pending03 on media_pending (mediaadesr)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub finance_pending_index()
		' finance_pending is indexed on finid, finupkey and finadesrc. DescribeError does not stop
		' the remaining statements, so one run can produce up to three reports here.
		cmd = "create index finance_pending01 on finance_pending (finid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index finance_pending02 on finance_pending (finupkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index finance_pending03 on finance_pending (finadesrc)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub demogrph_pending_index()
		' demogrph_pending is indexed on demoid, demoupkey and demoadesrc. The table name and the
		' column prefix differ, demogrph against demo, so both have to be checked against the
		' schema when editing.
		cmd = "create index demogrph_pending01 on demogrph_pending (demoid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index demogrph_pending02 on demogrph_pending (demoupkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index demogrph_pending03 on demogrph_pending (demoadesrc)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub customprospect_pending_index()
		' customprospect_pending uses the cprs prefix for its id, upkey and adesrc columns, giving
		' indexes 01 to 03 after the full table name.
		cmd = "create index customprospect_pending01 on customprospect_pending (cprsid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index customprospect_pending02 on customprospect_pending (cprsupkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index customprospect_pending03 on customprospect_pending (cprsadesrc)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub custombio_pending_index()
		' custombio_pending is indexed on cbioid, cbioupkey and cbioadesrc. The column prefix cbio
		' differs from the table name, as with several other pending tables.
		cmd = "create index custombio_pending01 on custombio_pending (cbioid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index custombio_pending02 on custombio_pending (cbioupkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index custombio_pending03 on custombio_pending (cbioadesrc)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub internetaddress_pending_index()
		' internetaddress_pending uses the int prefix: intid, intupkey and intadesrc, each as its
		' own single-column index.
		cmd = "create index internetaddress_pending01 on internetaddress_pending (intid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index internetaddress_pending02 on internetaddress_pending (intupkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index internetaddress_pending03 on internetaddress_pending (intadesrc)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub attendance_pending_index()
		' attendance_pending gets five indexes instead of three. The id and upkey columns are 01
		' and 02, attevcode and attactvity are 03 and 04, and the adesrc column is 05. Here the
		' adesrc index is numbered 05, not 03 as in most other pending tables.
		cmd = "create index attendance_pending01 on attendance_pending (attid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index attendance_pending02 on attendance_pending (attupkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index attendance_pending03 on attendance_pending (attevcode)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index attendance_pending04 on attendance_pending (attactvity)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index attendance_pending05 on attendance_pending (attadesrc)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub registration_pending_index()
		' registration_pending starts with regevncode instead of an id column, then regupkey and
		' regadesrc. This routine creates no index on a registration id column.
		cmd = "create index registration_pending01 on registration_pending (regevncode)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index registration_pending02 on registration_pending (regupkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index registration_pending03 on registration_pending (regadesrc)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub event_guest_pending_index()
		' event_guest_pending gets five indexes, numbered 01 to 05: guestid, guestupkey,
		' guestevncd, guestregid and guestadesr. Each one is reported and skipped on its own if it
		' fails, so a partial set is possible after one run.
		cmd = "create index event_guest_pending01 on event_guest_pending (guestid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index event_guest_pending02 on event_guest_pending (guestupkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index event_guest_pending03 on event_guest_pending (guestevncd)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index event_guest_pending04 on event_guest_pending (guestregid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index event_guest_pending05 on event_guest_pending (guestadesr)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub event_income_pending_index()
		' event_income_pending starts with eincevncod, then eincupkey and eincadesrc. Like
		' registration_pending, it has no index on an id column.
		cmd = "create index event_income_pending01 on event_income_pending (eincevncod)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index event_income_pending02 on event_income_pending (eincupkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index event_income_pending03 on event_income_pending (eincadesrc)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub guest_items_pending_index()
		' guest_items_pending is indexed on gitemevncd, gitemupkey and gitemadesr. As with
		' event_income_pending, the event-code column comes first and there is no id index.
		cmd = "create index guest_items_pending01 on guest_items_pending (gitemevncd)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index guest_items_pending02 on guest_items_pending (gitemupkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index guest_items_pending03 on guest_items_pending (gitemadesr)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub donor_pending_index()
		' donor_pending is indexed on donrid, donrupkey and donradesrc, using the donr prefix for
		' all three columns.
		cmd = "create index donor_pending01 on donor_pending (donrid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index donor_pending02 on donor_pending (donrupkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index donor_pending03 on donor_pending (donradesrc)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub creditcard_pending_index()
	End Sub
	Public Sub honoree_pending_index()

	End Sub

	Public Sub ecommerce_pending_index()
		' ecommerce_pending has only two indexes, on ecomid and ecomadesrc. There is no upkey
		' index, so the adesrc index takes the number 02.
		cmd = "create index ecommerce_pending01 on ecommerce_pending (ecomid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index ecommerce_pending02 on ecommerce_pending (ecomadesrc)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub


	Public Sub login_audit_index()
		' login_audit is indexed separately on user_name and IP_address. The mixed-case IP_address
		' is passed through as written, so whether it matches the stored column depends on the
		' database's rules for identifier case.
		cmd = "create index login_audit01 on login_audit (user_name)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		' A separate index on IP_address, rather than a composite with user_name, lets lookups by
		' address work without knowing the user.
		cmd = "create index login_audit02 on login_audit (IP_address)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)


	End Sub


	Public Sub workflow_index()

	End Sub

	Public Sub assignments_index()

	End Sub


	Public Sub sorts_index()

	End Sub

	Public Sub sysinfo_index()


	End Sub

	Public Sub userlist_index()

	End Sub
	Public Sub viewlist_index()

	End Sub

	Public Sub userview_index()

	End Sub
	'Build indexes on audit tables for V4
	Public Sub audit_corebio_index()
		' Every audit-table routine builds four indexes in the same order: the key column, the id
		' column, changeuser and changedate, numbered 01 to 04. For audit_corebio these are
		' corekey and coreid. As in the pending routines, each error is reported and the next
		' statement still runs.
		cmd = "create index audit_corebio01 on audit_corebio (corekey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_corebio02 on audit_corebio (coreid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_corebio03 on audit_corebio (changeuser)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		' changedate gets its own index, separate from changeuser, so date-range searches over
		' audit rows do not need a user filter, and user searches do not need a date.
		cmd = "create index audit_corebio04 on audit_corebio (changedate)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub audit_name_index()
		' audit_name uses namekey and nameid, then the shared changeuser and changedate columns.
		' The index names start with audit_name, so they cannot clash with the name_pending
		' indexes created earlier.
		cmd = "create index audit_name01 on audit_name (namekey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_name02 on audit_name (nameid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_name03 on audit_name (changeuser)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_name04 on audit_name (changedate)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub


	Public Sub audit_address_index()
		' audit_address is indexed on addrkey and addrid. addrid is also indexed in
		' address_pending, but the two indexes have different names and sit on different tables.
		cmd = "create index audit_address01 on audit_address (addrkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_address02 on audit_address (addrid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_address03 on audit_address (changeuser)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_address04 on audit_address (changedate)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub


	Public Sub audit_attribute_index()
		' audit_attribute uses attrkey and attrid. If changeuser is missing from this table, only
		' audit_attribute03 fails and audit_attribute04 is still attempted.
		cmd = "create index audit_attribute01 on audit_attribute (attrkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_attribute02 on audit_attribute (attrid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_attribute03 on audit_attribute (changeuser)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_attribute04 on audit_attribute (changedate)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub audit_relation_index()
		' audit_relation is indexed on relkey and relid, followed by changeuser and changedate.
		cmd = "create index audit_relation01 on audit_relation (relkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_relation02 on audit_relation (relid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_relation03 on audit_relation (changeuser)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_relation04 on audit_relation (changedate)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub


	Public Sub audit_gifts_index()
		' audit_gifts uses giftkey and giftid. No pending gifts table is indexed in this module,
		' so these four indexes are the only gift-related ones here.
		cmd = "create index audit_gifts01 on audit_gifts (giftkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_gifts02 on audit_gifts (giftid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_gifts03 on audit_gifts (changeuser)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_gifts04 on audit_gifts (changedate)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub audit_jobs_index()
		' audit_jobs is indexed on jobskey and jobsid. jobsid also appears in the jobs_pending
		' indexes, each on its own table.
		cmd = "create index audit_jobs01 on audit_jobs (jobskey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_jobs02 on audit_jobs (jobsid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_jobs03 on audit_jobs (changeuser)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_jobs04 on audit_jobs (changedate)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub


	Public Sub audit_school_index()
		' audit_school uses schlkey and schlid, then changeuser and changedate, with the same 01
		' to 04 numbering.
		cmd = "create index audit_school01 on audit_school (schlkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_school02 on audit_school (schlid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_school03 on audit_school (changeuser)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_school04 on audit_school (changedate)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub audit_dues_index()
		' audit_dues is indexed on dueskey and duesid. The first statement's literal is 49
		' characters, so Len(cmd) passes 49 plus the suffix length.
		cmd = "create index audit_dues01 on audit_dues (dueskey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_dues02 on audit_dues (duesid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_dues03 on audit_dues (changeuser)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_dues04 on audit_dues (changedate)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub


	Public Sub audit_comments_index()
		' audit_comments uses commkey and commid. A failure on any one of the four statements is
		' reported and does not stop the rest.
		cmd = "create index audit_comments01 on audit_comments (commkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_comments02 on audit_comments (commid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_comments03 on audit_comments (changeuser)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_comments04 on audit_comments (changedate)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub


	Public Sub audit_donor_index()
		' audit_donor is indexed on donrkey and donrid, using the same donr prefix as
		' donor_pending.
		cmd = "create index audit_donor01 on audit_donor (donrkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_donor02 on audit_donor (donrid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_donor03 on audit_donor (changeuser)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_donor04 on audit_donor (changedate)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub


	Public Sub audit_actions_index()
		' audit_actions uses actkey and actid. Only the audit routine for this table appears in
		' this module; there is no pending counterpart.
		cmd = "create index audit_actions01 on audit_actions (actkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_actions02 on audit_actions (actid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_actions03 on audit_actions (changeuser)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_actions04 on audit_actions (changedate)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub audit_tasks_index()
		' audit_tasks is indexed on taskkey and taskid, then changeuser and changedate.
		cmd = "create index audit_tasks01 on audit_tasks (taskkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_tasks02 on audit_tasks (taskid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_tasks03 on audit_tasks (changeuser)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_tasks04 on audit_tasks (changedate)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub audit_media_index()
		' audit_media uses mediakey and mediaid. Unlike media_pending, it has no index on any
		' adesr or adesrc column.
		cmd = "create index audit_media01 on audit_media (mediakey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_media02 on audit_media (mediaid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_media03 on audit_media (changeuser)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_media04 on audit_media (changedate)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub audit_screener_index()
		' audit_screener is indexed on scrnkey and scrnid, using the scrn prefix.
		cmd = "create index audit_screener01 on audit_screener (scrnkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_screener02 on audit_screener (scrnid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_screener03 on audit_screener (changeuser)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_screener04 on audit_screener (changedate)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub


	Public Sub audit_rating_index()
		' audit_rating uses ratekey and rateid, the same rate prefix as rating_pending.
		cmd = "create index audit_rating01 on audit_rating (ratekey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_rating02 on audit_rating (rateid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_rating03 on audit_rating (changeuser)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_rating04 on audit_rating (changedate)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub audit_plannedgifts_index()
		' audit_plannedgifts is indexed on plankey and planid. Its column prefix plan is shorter
		' than the table name.
		cmd = "create index audit_plannedgifts01 on audit_plannedgifts (plankey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_plannedgifts02 on audit_plannedgifts (planid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_plannedgifts03 on audit_plannedgifts (changeuser)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_plannedgifts04 on audit_plannedgifts (changedate)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub


	Public Sub audit_death_index()
		' audit_death uses deathkey and deathid, then the two shared change columns.
		cmd = "create index audit_death01 on audit_death (deathkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_death02 on audit_death (deathid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_death03 on audit_death (changeuser)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_death04 on audit_death (changedate)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub audit_finance_index()
		' audit_finance is indexed on finkey and finid. Each handle close happens even after a
		' failed create, so all four statements always get a clean handle.
		cmd = "create index audit_finance01 on audit_finance (finkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_finance02 on audit_finance (finid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_finance03 on audit_finance (changeuser)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_finance04 on audit_finance (changedate)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub


	Public Sub audit_demogrph_index()
		' audit_demogrph uses demokey and demoid. As in demogrph_pending, the column prefix demo
		' differs from the table name.
		cmd = "create index audit_demogrph01 on audit_demogrph (demokey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_demogrph02 on audit_demogrph (demoid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_demogrph03 on audit_demogrph (changeuser)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_demogrph04 on audit_demogrph (changedate)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub audit_correspondence_index()
		' audit_correspondence is indexed on corrkey and corrid, then changeuser and changedate.
		cmd = "create index audit_correspondence01 on audit_correspondence (corrkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_correspondence02 on audit_correspondence (corrid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_correspondence03 on audit_correspondence (changeuser)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_correspondence04 on audit_correspondence (changedate)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub


	Public Sub audit_nationality_index()
		' audit_nationality uses natkey and natid. This routine runs on its own; nothing in it
		' depends on any other audit routine having run first.
		cmd = "create index audit_nationality01 on audit_nationality (natkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_nationality02 on audit_nationality (natid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_nationality03 on audit_nationality (changeuser)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_nationality04 on audit_nationality (changedate)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub


	Public Sub audit_phone_index()
		' audit_phone is indexed on phnkey and phnid. The last statement's literal is 54
		' characters, so Len(cmd) there is 54 plus the suffix length.
		cmd = "create index audit_phone01 on audit_phone (phnkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_phone02 on audit_phone (phnid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_phone03 on audit_phone (changeuser)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_phone04 on audit_phone (changedate)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub audit_research_source_index()
		' audit_research_source uses reskey and resid, with index names built from the full audit
		' table name.
		cmd = "create index audit_research_source01 on audit_research_source (reskey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_research_source02 on audit_research_source (resid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_research_source03 on audit_research_source (changeuser)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_research_source04 on audit_research_source (changedate)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub audit_membership_index()
		' audit_membership is indexed on membkey and membid, then changeuser and changedate.
		cmd = "create index audit_membership01 on audit_membership (membkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_membership02 on audit_membership (membid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_membership03 on audit_membership (changeuser)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_membership04 on audit_membership (changedate)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub


	Public Sub audit_pgrating_index()
		' audit_pgrating uses pgrkey and pgrid. As everywhere else in the module, the pgr prefix
		' is sent to the database exactly as written.
		cmd = "create index audit_pgrating01 on audit_pgrating (pgrkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_pgrating02 on audit_pgrating (pgrid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_pgrating03 on audit_pgrating (changeuser)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_pgrating04 on audit_pgrating (changedate)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub audit_proposal_index()
		' audit_proposal is indexed on propkey and propid, following the same key, id, user, date
		' order.
		cmd = "create index audit_proposal01 on audit_proposal (propkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_proposal02 on audit_proposal (propid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_proposal03 on audit_proposal (changeuser)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_proposal04 on audit_proposal (changedate)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub


	Public Sub audit_attendance_index()
		' audit_attendance uses attkey and attid. It has only the four audit indexes, not the five
		' that attendance_pending gets.
		cmd = "create index audit_attendance01 on audit_attendance (attkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_attendance02 on audit_attendance (attid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_attendance03 on audit_attendance (changeuser)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_attendance04 on audit_attendance (changedate)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub


	Public Sub audit_event_guest_index()
		' audit_event_guest is indexed on guestkey and guestid. The event-code and registration
		' columns indexed in event_guest_pending are not indexed here.
		cmd = "create index audit_event_guest01 on audit_event_guest (guestkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_event_guest02 on audit_event_guest (guestid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_event_guest03 on audit_event_guest (changeuser)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_event_guest04 on audit_event_guest (changedate)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub


	Public Sub audit_registration_index()
		' audit_registration uses regkey and, as its id column, regregid. The pending registration
		' routine instead starts with regevncode.
		cmd = "create index audit_registration01 on audit_registration (regkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_registration02 on audit_registration (regregid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_registration03 on audit_registration (changeuser)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_registration04 on audit_registration (changedate)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub audit_custombio_index()
		' audit_custombio is indexed on cbiokey and cbioid, matching the cbio prefix of
		' custombio_pending.
		cmd = "create index audit_custombio01 on audit_custombio (cbiokey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_custombio02 on audit_custombio (cbioid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_custombio03 on audit_custombio (changeuser)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_custombio04 on audit_custombio (changedate)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub audit_customprospect_index()
		' audit_customprospect uses cprskey and cprsid, then changeuser and changedate.
		cmd = "create index audit_customprospect01 on audit_customprospect (cprskey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_customprospect02 on audit_customprospect (cprsid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_customprospect03 on audit_customprospect (changeuser)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_customprospect04 on audit_customprospect (changedate)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	Public Sub audit_internetaddress_index()
		' audit_internetaddress is indexed on intkey and intid. Like every audit routine, it
		' closes ghstmt after each of its four statements.
		cmd = "create index audit_internetaddress01 on audit_internetaddress (intkey)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_internetaddress02 on audit_internetaddress (intid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_internetaddress03 on audit_internetaddress (changeuser)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		cmd = "create index audit_internetaddress04 on audit_internetaddress (changedate)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

End Module
