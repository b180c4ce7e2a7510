' Creates database objects for one table at a time: its constraints, its SQL Server permissions,
' and its views with public synonyms. Each statement goes into the shared cmd string, runs on the
' shared ghstmt handle through SQLExecDirect, and is followed by SQLFreeStmt with SQL_CLOSE so the
' same handle can take the next statement. Failures are reported through DescribeError on ghdbc
' and ghstmt, but DROP statements are allowed to fail silently. Application.DoEvents is called
' between statements to let the form repaint during long runs.
Option Strict Off
Option Explicit On
Partial Friend Class Form1
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Routes a table number to its constraint routine in one of the c1 to c5 modules and passes
	''' ctype_Renamed through unchanged. Numbers that are not listed fall to Case Else and are
	''' handled as lookup tables. Listed cases with an empty body create nothing. Whatever branch
	''' runs, the statement handle is closed at the end.
	''' </summary>
	Public Sub createconstraints(ByRef filenum As Short, ByRef ctype_Renamed As Short, ByRef tablename As String)
		Select Case filenum
				
			' These numbers are listed with an empty body so they get no constraints here. Without
			' this case they would reach Case Else and be treated as lookup tables. For example,
			' 6905 is not listed, so it still goes to lookuptables_constraints.
			Case 6900, 6901, 6902, 6903, 6904, 6906, 6907, 6909, 6910, 6913, 6915, 6919, 6920, 6926, 6927, 6928, 6953, 6954, 6956, 6957, 6960, 6969, 6970, 6981
				
			Case 97
				c1_Profiles.chart_constraints(ctype_Renamed)
			Case 96
				c1_Profiles.solicitation_constraints(ctype_Renamed)
			Case 280
				c5_systemtables.fieldlst_constraints(ctype_Renamed)
			Case 281
				c5_systemtables.userlist_constraints(ctype_Renamed)
			Case 282
				c5_systemtables.userview_constraints(ctype_Renamed)
			Case 283
				c5_systemtables.viewlist_constraints(ctype_Renamed)
			Case 284
				c5_systemtables.sorts_constraints(ctype_Renamed)
			Case 285
				c5_systemtables.filters_constraints(ctype_Renamed)
			Case 286
				c5_systemtables.sysinfo_constraints(ctype_Renamed)
			Case 287
				c5_systemtables.autoid_constraints(ctype_Renamed)
			' Table 288 is deliberately a no-op; leaving it out would send it to the lookup-table
			' routine.
			Case 288
				
			Case 289
				c5_systemtables.themes_constraints(ctype_Renamed)
			Case 290
				c5_systemtables.pendingid_constraints(ctype_Renamed)
			Case 291
				c5_systemtables.alerts_constraints(ctype_Renamed)
			Case 292
				c5_systemtables.edirectoryinfo_constraints(ctype_Renamed)
			Case 293
				c5_systemtables.user_settings_constraints(ctype_Renamed)
			Case 294
				c5_systemtables.utility_settings_constraints(ctype_Renamed)
			Case 295
				c5_systemtables.login_audit_constraints(ctype_Renamed)
			Case 296
				c5_systemtables.workflow_constraints(ctype_Renamed)
			Case 297
				c5_systemtables.we_clientid_constraints(ctype_Renamed)
			Case 298
				c5_systemtables.pepcounters_constraints(ctype_Renamed)
			Case 299
				c5_systemtables.table_options_constraints(ctype_Renamed)
			Case 400
				c5_systemtables.serialreceipt_run_constraints(ctype_Renamed)
			Case 401
				c5_systemtables.keyvalue_constraints(ctype_Renamed)
			Case 188
				c5_systemtables.report_clipboard_constraints(ctype_Renamed)
			Case 189
				c5_systemtables.report_descripts_constraints(ctype_Renamed)
			Case 190
				c5_systemtables.report_options_constraints(ctype_Renamed)
			Case 191
				c5_systemtables.report_parameters_constraints(ctype_Renamed)
			Case 192
				c5_systemtables.report_printers_constraints(ctype_Renamed)
			Case 193
				c5_systemtables.report_servers_constraints(ctype_Renamed)
			Case 194
				c5_systemtables.report_criteria_constraints(ctype_Renamed)
			Case 195
				c5_systemtables.express_reports_constraints(ctype_Renamed)
			Case 199
				c5_systemtables.report_agent_constraints(ctype_Renamed)
			Case 100
				c5_systemtables.assignments_constraints(ctype_Renamed)
			Case 101
				c5_systemtables.advisories_constraints(ctype_Renamed)
			Case 102
				c5_systemtables.memory_definitions_constraints(ctype_Renamed)
			Case 115
				c5_systemtables.memory_field_definitions_constraints(ctype_Renamed)
				
				'   It is taking too long to handle these
				'   Property sheets tables and special cases
			Case 103, 104, 105, 106, 107, 108, 109, 110, 111, 112, 113, 114, 116, 121
				
			Case 117
				c5_systemtables.prototype_name_constraints(ctype_Renamed)
			Case 118
				c5_systemtables.online_import_mapping_constraints(ctype_Renamed)
			' Table 119 is handled like 117 and 118, even though it sits inside the 100–119 range
			' that other routines treat as a block.
			Case 119
				
				c5_systemtables.account_services_log_constraints(ctype_Renamed)
			Case 120
				c5_systemtables.merchant_account_constraints(ctype_Renamed)
			Case 0
				c1_Profiles.corebio_constraints(ctype_Renamed)
			Case 1
				c1_Profiles.name_constraints(ctype_Renamed)
			Case 2
				c1_Profiles.address_constraints(ctype_Renamed)
			Case 3
				c1_Profiles.attribute_constraints(ctype_Renamed)
			Case 4
				c1_Profiles.relation_constraints(ctype_Renamed)
			Case 5
				c1_Profiles.gifts_constraints(ctype_Renamed)
			Case 6
				c1_Profiles.jobs_constraints(ctype_Renamed)
			Case 7
				c1_Profiles.school_constraints(ctype_Renamed)
			Case 8
				c1_Profiles.dues_constraints(ctype_Renamed)
			Case 9
				c1_Profiles.comments_constraints(ctype_Renamed)
			Case 10
				c2_prospect.donor_constraints(ctype_Renamed)
			Case 11
				c2_prospect.actions_constraints(ctype_Renamed)
			Case 12
				c2_prospect.tasks_constraints(ctype_Renamed)
			Case 13
				c2_prospect.media_constraints(ctype_Renamed)
			Case 14
				c2_prospect.screener_constraints(ctype_Renamed)
			Case 15
				c2_prospect.rating_constraints(ctype_Renamed)
			Case 16
				c2_prospect.plannedgifts_constraints(ctype_Renamed)
			Case 17
				c1_Profiles.death_constraints(ctype_Renamed)
			Case 18
				c2_prospect.memories_constraints(ctype_Renamed)
			Case 19
				c2_prospect.finance_constraints(ctype_Renamed)
			Case 20
				c2_prospect.demogrph_constraints(ctype_Renamed)
			Case 22
				c2_prospect.correspondence_constraints(ctype_Renamed)
			Case 24
				c1_Profiles.receipts_constraints(ctype_Renamed)
			Case 25
				c1_Profiles.nationality_constraints(ctype_Renamed)
			Case 26
				c1_Profiles.phone_constraints(ctype_Renamed)
			Case 27
				c2_prospect.research_source_constraints(ctype_Renamed)
			Case 28
				c4_membership.membership_constraints(ctype_Renamed)
			Case 29
				c1_Profiles.quidpro_constraints(ctype_Renamed)
			Case 30
				c2_prospect.pgrating_constraints(ctype_Renamed)
			Case 31
				c1_Profiles.securities_constraints(ctype_Renamed)
			Case 32
				c1_Profiles.giftinkind_constraints(ctype_Renamed)
			Case 33
				c1_Profiles.solicitor_constraints(ctype_Renamed)
			Case 34
				c1_Profiles.honoree_constraints(ctype_Renamed)
			Case 37
				c1_Profiles.creditcard_constraints(ctype_Renamed)
			Case 38
				c1_Profiles.payments_constraints(ctype_Renamed)
			Case 39
				c4_membership.subscription_constraints(ctype_Renamed)
			Case 40
				c4_membership.benefits_constraints(ctype_Renamed)
			Case 41
				c2_prospect.attachments_constraints(ctype_Renamed)
			Case 42
				c2_prospect.proposal_constraints(ctype_Renamed)
			Case 43
				c1_Profiles.serialreceipt_constraints(ctype_Renamed)
			Case 44
				c1_Profiles.serialreceipt_payment_constraints(ctype_Renamed)
			Case 69
				c1_Profiles.custombio_constraints(ctype_Renamed)
			Case 70
				c2_prospect.customprospect_constraints(ctype_Renamed)
			Case 21
				c3_events.event_constraints(ctype_Renamed)
			Case 51
				c3_events.expenses_constraints(ctype_Renamed)
			Case 52
				c3_events.activity_constraints(ctype_Renamed)
			Case 53
				c3_events.attendance_constraints(ctype_Renamed)
			Case 54
				c3_events.event_guest_constraints(ctype_Renamed)
			Case 55
				c3_events.items_constraints(ctype_Renamed)
			Case 56
				c3_events.registration_constraints(ctype_Renamed)
			Case 57
				c3_events.guest_items_constraints(ctype_Renamed)
			Case 58
				c3_events.organizer_constraints(ctype_Renamed)
			Case 59
				c3_events.event_solicitor_constraints(ctype_Renamed)
			Case 60
				c3_events.event_income_constraints(ctype_Renamed)
			Case 61
				c3_events.registration_level_constraints(ctype_Renamed)
			Case 62
				c3_events.other_info_constraints(ctype_Renamed)
			Case 63
				c4_membership.benefitlevel_constraints(ctype_Renamed)
			Case 64
				c4_membership.subscriptionlevel_constraints(ctype_Renamed)
			Case 65
				c4_membership.membershipcards_constraints(ctype_Renamed)
			Case 66
				c3_events.event_actions_constraints(ctype_Renamed)
			Case 67
				c3_events.speaker_constraints(ctype_Renamed)
			Case 68
				c3_events.seating_layout_constraints(ctype_Renamed)
			Case 71
				c1_Profiles.sustainerpayments_constraints(ctype_Renamed)
			Case 79
				c1_Profiles.contactinfo_constraints(ctype_Renamed)
			Case 80
				c1_Profiles.bookmarks_constraints(ctype_Renamed)
			Case 81
				c1_Profiles.internetaddress_constraints(ctype_Renamed)
			Case 82
				c1_Profiles.circles_constraints(ctype_Renamed)
			Case 5003
				c3_events.event_type_constraints(ctype_Renamed)
			Case 5004
				c3_events.success_rating_constraints(ctype_Renamed)
			Case 5102
				c3_events.expense_type_constraints(ctype_Renamed)
			Case 5203
				c3_events.activity_type_constraints(ctype_Renamed)
			Case 5502
				c3_events.item_name_constraints(ctype_Renamed)
			Case 5503
				c3_events.item_color_constraints(ctype_Renamed)
			Case 5602
				c3_events.registration_status_constraints(ctype_Renamed)
			Case 5802
				c3_events.organizer_type_constraints(ctype_Renamed)
			Case 6202
				c3_events.other_lookup_constraints(ctype_Renamed)
			Case 2802
				c4_membership.membership_type_constraints(ctype_Renamed)
			Case 2803
				c4_membership.benefit_type_constraints(ctype_Renamed)
			Case 2804
				c4_membership.publication_name_constraints(ctype_Renamed)
			Case 2805
				c4_membership.membership_benefits_constraints(ctype_Renamed)
			Case 2806
				c4_membership.membership_publications_constraints(ctype_Renamed)
			Case 2807
				c4_membership.membership_classification_constraints(ctype_Renamed)
			Case 2808
				c1_Profiles.relation_pairs_constraints(ctype_Renamed)
			Case 2809
				c1_Profiles.circle_definition_constraints(ctype_Renamed)
				
			Case 5997
				c1_Profiles.matchparent_constraints(ctype_Renamed)
			Case 5998
				c1_Profiles.matchsubsidiary_constraints(ctype_Renamed)
			Case 5999
				c1_Profiles.matchfoundation_constraints(ctype_Renamed)
			Case 300
				c5_systemtables.audit_corebio_constraints(ctype_Renamed)
			Case 301
				c5_systemtables.audit_name_constraints(ctype_Renamed)
			Case 302
				c5_systemtables.audit_address_constraints(ctype_Renamed)
			Case 303
				c5_systemtables.audit_attribute_constraints(ctype_Renamed)
			Case 304
				c5_systemtables.audit_relation_constraints(ctype_Renamed)
			Case 305
				c5_systemtables.audit_gifts_constraints(ctype_Renamed)
			Case 306
				c5_systemtables.audit_jobs_constraints(ctype_Renamed)
			Case 307
				c5_systemtables.audit_school_constraints(ctype_Renamed)
			Case 308
				c5_systemtables.audit_dues_constraints(ctype_Renamed)
			Case 309
				c5_systemtables.audit_comments_constraints(ctype_Renamed)
			Case 310
				c5_systemtables.audit_donor_constraints(ctype_Renamed)
			Case 311
				c5_systemtables.audit_actions_constraints(ctype_Renamed)
			Case 312
				c5_systemtables.audit_tasks_constraints(ctype_Renamed)
			Case 313
				c5_systemtables.audit_media_constraints(ctype_Renamed)
			Case 314
				c5_systemtables.audit_screener_constraints(ctype_Renamed)
			Case 315
				c5_systemtables.audit_rating_constraints(ctype_Renamed)
			Case 316
				c5_systemtables.audit_plannedgifts_constraints(ctype_Renamed)
			Case 317
				c5_systemtables.audit_death_constraints(ctype_Renamed)
			Case 319
				c5_systemtables.audit_finance_constraints(ctype_Renamed)
			Case 320
				c5_systemtables.audit_demogrph_constraints(ctype_Renamed)
			Case 322
				c5_systemtables.audit_correspondence_constraints(ctype_Renamed)
			Case 325
				c5_systemtables.audit_nationality_constraints(ctype_Renamed)
			Case 326
				c5_systemtables.audit_phone_constraints(ctype_Renamed)
			Case 327
				c5_systemtables.audit_research_source_constraints(ctype_Renamed)
			Case 328
				c5_systemtables.audit_membership_constraints(ctype_Renamed)
			Case 330
				c5_systemtables.audit_pgrating_constraints(ctype_Renamed)
			Case 342
				c5_systemtables.audit_proposal_constraints(ctype_Renamed)
			Case 353
				c5_systemtables.audit_attendance_constraints(ctype_Renamed)
			Case 354
				c5_systemtables.audit_event_guest_constraints(ctype_Renamed)
			Case 356
				c5_systemtables.audit_registration_constraints(ctype_Renamed)
			Case 369
				c5_systemtables.audit_custombio_constraints(ctype_Renamed)
			Case 370
				c5_systemtables.audit_customprospect_constraints(ctype_Renamed)
			Case 381
				c5_systemtables.audit_internetaddress_constraints(ctype_Renamed)
			Case 98
				c2_prospect.zipcodes_constraints(ctype_Renamed)
			' This is the fallback for any unlisted number, such as 2801 or 5001. It is the only
			' call that also receives tablename and filenum, because the lookup-table routine
			' works generically from them rather than from a fixed table.
			Case Else
				c1_Profiles.lookuptables_constraints(ctype_Renamed, tablename, filenum)
		End Select
		
		' Runs after every branch, including the empty ones, so the statement handle is left
		' closed for the next caller.
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub
	''' <summary>
	''' Issues GRANT statements for one table, chosen by number range. Report tables 188–199 get
	''' nothing. Tables 6900–6999 are passed to grant_pending_sqlserver. Tables numbered 280 and up,
	''' or 100–119, get grants built here. All other numbers, such as the profile tables below 100,
	''' are left without grants by this routine.
	''' </summary>
	Public Sub grant_sqlserver_old(ByRef tablename As String, ByRef tablenum As Short)
		
		Dim loc1, loc2 As Short
		Dim group As String
		Dim permission As String
		
		' The 6900–6999 test must come before the ">= 280" test, because those numbers would
		' otherwise take the group-grant path.
		If tablenum >= 188 And tablenum <= 199 Then
			
			
		ElseIf tablenum >= 6900 And tablenum <= 6999 Then 
			
			Call grant_pending_sqlserver(tablename, tablenum)
			
		ElseIf tablenum >= 280 Or (tablenum >= 100 And tablenum <= 119) Then 
			
			' For table 287, only cmd is built at this point. It is executed once, after the
			' branches, by the check on tablenum = 287 further down.
			If tablenum = 287 Then
				
				cmd = "  grant insert, update on " & Trim(tablename) & " to mill"
				
			ElseIf tablenum >= 281 And tablenum <= 283 Or tablenum = 291 Or tablenum = 292 Or tablenum = 293 Then 
				
				' This branch is reached for 281–283, 291, 292 and 293, because VB's And binds
				' tighter than Or. These tables get full rights for millennium_admin only; the
				' group list is not consulted.
				cmd = "  grant select,insert,update,delete on " & Trim(tablename) & " to millennium_admin"
				
				System.Windows.Forms.Application.DoEvents()
				
				retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
				If retcode = SQL_ERROR Then
					DescribeError(ghdbc, ghstmt)
				End If
				retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
				
			Else
				
				' get_all_groups fills strGroupNames and strPermissions as parallel tab-terminated
				' lists. Each pass of the loop takes the first entry from both lists. The loop
				' stops when no tab remains in the group list, so a last group without a trailing
				' tab is skipped. The permission list needs a tab for every group, or Left
				' receives a negative length.
				Call get_all_groups("SQL", strGroupNames, strPermissions)
				
				' Example: groups "MILL<tab>SALES<tab>" and permissions "1<tab>0<tab>". MILL is
				' forced to "2" and gets full rights. SALES gets "0", so no grant is issued for
				' it.
				loc1 = InStr(strGroupNames, vbTab)
				loc2 = InStr(strPermissions, vbTab)
				While loc1 > 0
					
					group = Microsoft.VisualBasic.Left(strGroupNames, loc1 - 1)
					strGroupNames = Mid(strGroupNames, loc1 + 1)
					permission = Microsoft.VisualBasic.Left(strPermissions, loc2 - 1)
					strPermissions = Mid(strPermissions, loc2 + 1)
					
					loc1 = InStr(strGroupNames, vbTab)
					loc2 = InStr(strPermissions, vbTab)
					' The MILL group always receives full rights, whatever permission is listed
					' for it.
					If UCase(group) = "MILL" Then
						permission = CStr(2)
					End If
					
					' For tables 100–119, every group is forced to full rights, so the listed
					' permissions are ignored for these tables.
					If tablenum >= 100 And tablenum <= 119 Then 
						
						permission = CStr(2)
						
					End If
					
					' "1" grants read-only access and "2" grants select, insert, update and
					' delete. Any other value skips execution, but the jump still lands on the
					' SQLFreeStmt call below.
					Select Case permission
						Case CStr(1)
							cmd = "grant select on " & Trim(tablename) & " to " & Trim(group)
						Case CStr(2)
							cmd = "grant select,insert,update,delete on " & Trim(tablename) & " to " & Trim(group)
						Case Else
							GoTo grant_sqlserver_old_continue
					End Select
					
					System.Windows.Forms.Application.DoEvents()
					
					retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
					If retcode = SQL_ERROR Then
						DescribeError(ghdbc, ghstmt)
					End If
' The loop continues here whether or not a grant ran, so the handle is closed on every pass.
grant_sqlserver_old_continue: 
					retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
					
				End While
				
			End If
			
			System.Windows.Forms.Application.DoEvents()
			
			' Sends cmd only for table 287. This is the only time its
			' grant is executed.
			If tablenum = 287 AndAlso SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				DescribeError(ghdbc, ghstmt)
			End If
			' Closes the handle for all three sub-branches of the group/system-table arm, even
			' when nothing was executed after the loop.
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
			
			
		End If
		
	End Sub
	''' <summary>
	''' Builds views for a table. Table 2808 gets the acceptable_relationships view and its public
	''' synonym. Then, only for table numbers below 90, it recreates a "&lt;table&gt;_full" view
	''' over the base table, grants MILL full rights on it, and publishes it through a public
	''' synonym.
	''' </summary>
	Public Sub create_oracleview(ByRef tablename As String, ByRef tablenum As Short)
		Dim ret As Boolean
		Dim val0 As Boolean
		
		val0 = True
		If tablenum = 2808 Then
			
			' The fourth Option1 button chooses the statement style. When it is unchecked, CREATE
			' OR REPLACE VIEW replaces any existing view in one statement. When it is checked, an
			' IF EXISTS/INFORMATION_SCHEMA check drops the view first, because a plain CREATE VIEW
			' would fail on an existing name.
			ret = DefInstance.Option1.Item(3).Checked
			If ret = False Then
				cmd = "create or replace view acceptable_relationships AS" & Chr(10)
			ElseIf ret = val0 Then 
				cmd = "IF EXISTS (SELECT TABLE_NAME From INFORMATION_SCHEMA.VIEWS Where TABLE_NAME = 'acceptable_relationships')"
				cmd = cmd & " DROP VIEW acceptable_relationships"
				If (SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR) Then
					DescribeError(ghdbc, ghstmt)
				End If
				retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
				cmd = "create view acceptable_relationships AS" & Chr(10)
			End If
			
			' The two SELECTs return each relation pair once as stored and once with relp_isa and
			' relp_whose swapped, so a pair can be found from either side. Each half joins
			' relationships on the code that ends up in the output relp_whose, so table_val always
			' describes that column. UNION also removes duplicate rows.
			cmd = cmd & " Select relp_key, relp_isa, relp_whose,table_val, relp_amt1," & Chr(10)
			cmd = cmd & " relp_amt2, relp_mgp1, relp_mgp2, relp_agp1, relp_agp2, relp_date, relp_user, relp_ugrp, relp_actv, relp_comm" & Chr(10)
			cmd = cmd & " FROM relation_pairs left join relationships on relp_whose = table_code" & Chr(10)
			cmd = cmd & " UNION" & Chr(10)
			cmd = cmd & " Select relp_key, relp_whose AS relp_isa, relp_isa AS relp_whose,table_val, relp_amt1," & Chr(10)
			cmd = cmd & " relp_amt2, relp_mgp1, relp_mgp2, relp_agp1, relp_agp2, relp_date, relp_user, relp_ugrp, relp_actv, relp_comm" & Chr(10)
			cmd = cmd & " FROM relation_pairs left join relationships on relp_isa = table_code"
			
			
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				DescribeError(ghdbc, ghstmt)
			End If
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
			' The result of dropping the synonym is not checked, so a missing synonym on the first
			' run does not stop the create that follows.
			cmd = "DROP PUBLIC synonym acceptable_relationships"
			System.Windows.Forms.Application.DoEvents()
			retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
			cmd = "Create PUBLIC synonym acceptable_relationships FOR acceptable_relationships"
			System.Windows.Forms.Application.DoEvents()
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				DescribeError(ghdbc, ghstmt)
			End If
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
		' This return covers 2808 as well, so that table gets only the relationships view and
		' never a _full view. Only table numbers 0 to 89 continue.
		If tablenum >= 90 Then
			Return 
		End If
		
		' The label text comes from the list entry at Membership.index, not from tablenum.
		DefInstance.lblStatus.Text = Trim(lstTablename.Items.Item(Membership.index).ToString()) & " - create view"
		
		' tablename is ByRef, so renaming table 25 here also changes the caller's variable. The
		' view becomes national_full, while its source stays the nationality table.
		If tablenum = 25 Then
			tablename = "national"
		End If
		
		' The previous view and synonym are dropped without reporting errors, so a first-time
		' creation goes ahead. Recreating them keeps a re-run from failing on existing names.
		cmd = "DROP view " & Trim(tablename) & "_full"
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		
		cmd = "DROP PUBLIC synonym " & Trim(tablename) & "_full"
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		
		' Example: for tablenum 3 and tablename "attribute", this builds "Create view
		' attribute_full  as select * from attribute".
		cmd = "Create view " & Trim(tablename) & "_full  as"
		If tablenum = 25 Then
			cmd = cmd & " select * from nationality"
		Else
			cmd = cmd & " select * from " & Trim(tablename)
		End If
		
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		
		' The grant runs after the view exists and before the synonym is created. An error here is
		' reported, but the remaining steps still run.
		cmd = "GRANT select, insert,update,delete on  " & Trim(tablename) & "_full to MILL"
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		
		System.Windows.Forms.Application.DoEvents()
		
		' The public synonym uses the same name as the view, so users can refer to "<table>_full"
		' without naming the schema.
		cmd = "Create PUBLIC synonym " & Trim(tablename) & "_full FOR " & Trim(tablename) & "_full"
		System.Windows.Forms.Application.DoEvents()
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		End If
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		
		
	End Sub
End Class
