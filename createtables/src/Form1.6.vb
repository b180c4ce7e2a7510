Option Strict Off
Option Explicit On
Partial Friend Class Form1
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Creates the table of list entry index (the loop counter start_it shares) through the shared
	''' dispatcher. That one leaves the numbers below empty, as the conversion has nothing to change
	''' in them; here they are created like every other table.
	''' </summary>
	Public Sub createtables(ByRef filenum As Short, ByRef ctype_Renamed As Short)
		' Only the numbers listed here have their own create routine. For example, filenum 105 is
		' one of the workfiles and reaches export_tables_create(ctype_Renamed, 105), while 281
		' matches no case and goes to Case Else.
		Select Case filenum
			Case 280
				fieldlst_create(ctype_Renamed)
			Case 282
				userview_create(ctype_Renamed)
			Case 283
				viewlist_create(ctype_Renamed)
			Case 287
				autoid_create(ctype_Renamed)
			Case 288
				systemplate_create(ctype_Renamed)
			Case 191
				report_parameters_create(ctype_Renamed)
			Case 193
				report_servers_create(ctype_Renamed)
			Case 199
				report_agent_create(ctype_Renamed)
			Case 102
				memory_definitions_create(ctype_Renamed)
			' The report workfiles: the shared dispatcher passes their name where ctype goes here.
			Case 103, 104, 105, 106, 107, 108, 109, 110, 111, 112, 113, 114, 116, 121
				' This is the only call here that also passes filenum, so one routine can serve
				' all fourteen workfile numbers.
				export_tables_create(ctype_Renamed, filenum)
			Case Else
				' Every other number goes to the three-argument overload, with the table name read
				' from lstTablename at position index. index must therefore point at the list row
				' for this filenum. An index outside the list's range makes the Items indexer
				' throw ArgumentOutOfRangeException.
				createtables(filenum, ctype_Renamed, Trim(lstTablename.Items.Item(index).ToString()))
		End Select
		' The statement is closed after every dispatch, whichever branch ran, so the next table's
		' statement can use the same ghstmt. Under ODBC, SQL_CLOSE on a statement with no open
		' cursor has no effect, so closing again after a routine has already closed it does no
		' harm.
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	''' <summary>
	''' These three are lookup tables here, built by lookuptables_create.
	''' </summary>
	Sub dues_batch_number_create()
		' All three pass 0 as the first argument and differ only in table name and number. Another
		' lookup of this kind would follow the same pattern.
		lookuptables_create(0, "dues_batch_number", 94)
	End Sub
	Sub gift_batch_number_create()
		lookuptables_create(0, "gift_batch_number", 95)
	End Sub
	Sub tasks_type_create()
		lookuptables_create(0, "tasks_type", 8204)
	End Sub

	''' <summary>
	''' Routes one table to its *_index routine. Tables with no routine, the lookups among them,
	''' get no index.
	''' </summary>
	Public Sub createindex(ByRef filenum As Short, ByRef tablename As String)
		' A number with no case, such as 94 for dues_batch_number, runs nothing in the Select and
		' only reaches the SQLFreeStmt below.
		Select Case filenum
			Case 0
				corebio_index()
			Case 1
				name_index()
			Case 2
				address_index()
			Case 3
				attribute_index()
			Case 4
				relation_index()
			Case 5
				gifts_index()
			Case 6
				jobs_index()
			Case 7
				school_index()
			Case 8
				dues_index()
			Case 9
				comments_index()
			Case 10
				donor_index()
			Case 11
				actions_index()
			Case 12
				tasks_index()
			Case 13
				media_index()
			Case 14
				screener_index()
			Case 15
				rating_index()
			Case 16
				plannedgifts_index()
			Case 17
				death_index()
			Case 18
				memories_index()
			Case 19
				finance_index()
			Case 20
				demogrph_index()
			Case 21
				event_index()
			Case 22
				correspondence_index()
			Case 24
				receipts_index()
			Case 25
				nationality_index()
			Case 26
				phone_index()
			Case 27
				research_source_index()
			Case 28
				membership_index()
			Case 29
				quidpro_index()
			Case 30
				pgrating_index()
			Case 31
				securities_index()
			Case 32
				giftinkind_index()
			Case 33
				solicitor_index()
			Case 34
				honoree_index()
			Case 37
				creditcard_index()
			Case 38
				payments_index()
			Case 39
				subscription_index()
			Case 40
				benefits_index()
			Case 41
				attachments_index()
			Case 42
				proposal_index()
			Case 43
				serialreceipt_index()
			Case 44
				serialreceipt_payment_index()
			Case 51
				expenses_index()
			Case 52
				activity_index()
			Case 53
				attendance_index()
			Case 54
				event_guest_index()
			Case 55
				items_index()
			Case 56
				registration_index()
			Case 57
				guest_items_index()
			Case 58
				organizer_index()
			Case 59
				event_solicitor_index()
			Case 60
				event_income_index()
			Case 61
				registration_level_index()
			Case 62
				other_info_index()
			Case 63
				benefitlevel_index()
			Case 64
				subscriptionlevel_index()
			Case 65
				membershipcards_index()
			Case 66
				event_actions_index()
			Case 67
				speaker_index()
			Case 68
				seating_layout_index()
			Case 69
				custombio_index()
			Case 70
				customprospect_index()
			Case 71
				sustainerpayments_index()
			Case 79
				contactinfo_index()
			Case 80
				bookmarks_index()
			Case 81
				internetaddress_index()
			Case 82
				circles_index()
			Case 96
				solicitations_index()
			Case 97
				chart_index()
			Case 98
				zipcodes_index()
			Case 100
				assignments_index()
			Case 101
				advisories_index()
			Case 102
				memory_definitions_index()
			Case 117
				prototype_name_index()
			Case 119
				account_services_log_index()
			Case 120
				merchant_account_index()
			Case 189
				report_descripts_index()
			Case 190
				report_options_index()
			Case 191
				report_parameters_index()
			Case 192
				report_printers_index()
			Case 193
				report_servers_index()
			Case 194
				report_criteria_index()
			Case 195
				express_reports_index()
			Case 199
				report_agent_index()
			Case 280
				fieldlst_index()
			Case 281
				userlist_index()
			Case 282
				userview_index()
			Case 283
				viewlist_index()
			Case 284
				sorts_index()
			Case 285
				filters_index()
			Case 286
				sysinfo_index()
			Case 287
				autoid_index()
			Case 288
				systemplate_Index()
			Case 295
				login_audit_index()
			Case 296
				workflow_index()
			Case 300
				audit_corebio_index()
			Case 301
				audit_name_index()
			Case 302
				audit_address_index()
			Case 303
				audit_attribute_index()
			Case 304
				audit_relation_index()
			Case 305
				audit_gifts_index()
			Case 306
				audit_jobs_index()
			Case 307
				audit_school_index()
			Case 308
				audit_dues_index()
			Case 309
				audit_comments_index()
			Case 310
				audit_donor_index()
			Case 311
				audit_actions_index()
			Case 312
				audit_tasks_index()
			Case 313
				audit_media_index()
			Case 314
				audit_screener_index()
			Case 315
				audit_rating_index()
			Case 316
				audit_plannedgifts_index()
			Case 317
				audit_death_index()
			Case 319
				audit_finance_index()
			Case 320
				audit_demogrph_index()
			Case 322
				audit_correspondence_index()
			Case 325
				audit_nationality_index()
			Case 326
				audit_phone_index()
			Case 327
				audit_research_source_index()
			Case 328
				audit_membership_index()
			Case 330
				audit_pgrating_index()
			Case 342
				audit_proposal_index()
			Case 353
				audit_attendance_index()
			Case 354
				audit_event_guest_index()
			Case 356
				audit_registration_index()
			Case 369
				audit_custombio_index()
			Case 370
				audit_customprospect_index()
			Case 381
				audit_internetaddress_index()
			Case 2802
				membership_type_index()
			Case 2803
				benefit_type_index()
			Case 2804
				publication_name_index()
			Case 2805
				membership_benefits_index()
			Case 2806
				membership_publications_index()
			Case 2807
				membership_classification_index()
			Case 2808
				relation_pairs_index()
			Case 5003
				event_type_index()
			Case 5004
				success_rating_index()
			Case 5102
				expense_type_index()
			Case 5203
				activity_type_index()
			Case 5502
				item_name_index()
			Case 5503
				item_color_index()
			Case 5602
				registration_status_index()
			Case 5802
				organizer_type_index()
			Case 5997
				matchparent_index()
			Case 5998
				matchsubsidiary_index()
			Case 5999
				matchfoundation_index()
			Case 6202
				other_lookup_index()
			Case 6900
				corebio_pending_index()
			Case 6901
				name_pending_index()
			Case 6902
				address_pending_index()
			Case 6903
				attribute_pending_index()
			Case 6904
				relation_pending_index()
			Case 6906
				jobs_pending_index()
			Case 6907
				school_pending_index()
			Case 6909
				comments_pending_index()
			Case 6910
				donor_pending_index()
			Case 6913
				media_pending_index()
			Case 6915
				rating_pending_index()
			Case 6919
				finance_pending_index()
			Case 6920
				demogrph_pending_index()
			Case 6926
				phone_pending_index()
			Case 6927
				research_source_pending_index()
			Case 6928
				ecommerce_pending_index()
			Case 6953
				attendance_pending_index()
			Case 6954
				event_guest_pending_index()
			Case 6956
				registration_pending_index()
			Case 6957
				guest_items_pending_index()
			Case 6960
				event_income_pending_index()
			Case 6969
				custombio_pending_index()
			Case 6970
				customprospect_pending_index()
			Case 6981
				internetaddress_pending_index()
		End Select

		' As in createtables, the close runs for every number, including those that matched no
		' case.
		retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
	End Sub

	''' <summary>
	''' Fills lstTablename with one Tables menu group: 0 lookups, 1 custom lookups, 2 profiles,
	''' 3 events, 4 membership, 5 report, 6 system, 7 audit, 8 pending tables; 9 is all of them.
	''' </summary>
	Sub load_listbox(ByRef group As Short)
		' The list is cleared first, so switching groups replaces the entries instead of adding to
		' them. A group outside 0 to 9 matches none of the tests and leaves the list empty.
		lstTablename.Items.Clear()
		' For group 9 every test is true, so all nine loaders append their tables in this order,
		' from lookups through pending tables.
		If group = 0 Or group = 9 Then load_lookups()
		If group = 1 Or group = 9 Then load_lookups_custom()
		If group = 2 Or group = 9 Then load_profiles()
		If group = 3 Or group = 9 Then load_events()
		If group = 4 Or group = 9 Then load_membership()
		If group = 5 Or group = 9 Then load_report_tables()
		If group = 6 Or group = 9 Then load_systemtables()
		If group = 7 Or group = 9 Then load_audittables()
		If group = 8 Or group = 9 Then load_pendingtables()
	End Sub

	''' <summary>
	''' The Tables menu items other than Audit, which has its own handler: each lists its group, as
	''' mnuaudit_Click does for the audit tables.
	''' </summary>
	Private Sub mnutables_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuLookups.Click, mnucustom.Click, mnuprofiles.Click, mnuEvents.Click, mnumembership.Click, mnuReport.Click, mnusystem.Click, mnuPending.Click, mnuAll.Click
		' Option Strict Off lets Checked be read late-bound on the Object sender. Choosing the
		' group already ticked returns here, so the list is not reloaded.
		If eventSender.Checked = True Then
			Exit Sub
		End If

		' The array's positions are the group numbers load_listbox expects. mnuaudit stays at
		' position 7 even though it has its own handler, so later items keep their numbers. For
		' example, mnuPending is at 8 and loads the pending tables, and mnuAll is at 9 and loads
		' everything. Each handled sender is in the array, so IndexOf does not return -1 here.
		Call load_listbox(Array.IndexOf(New Object() {mnuLookups, mnucustom, mnuprofiles, mnuEvents, mnumembership, mnuReport, mnusystem, mnuaudit, mnuPending, mnuAll}, eventSender))
		' Each item under mnutable is unchecked except the sender, so only one group shows a tick.
		For Each item As System.Windows.Forms.MenuItem In mnutable.MenuItems
			item.Checked = item Is eventSender
		Next

		Check1(7).Enabled = True
		Check1(13).Enabled = True
	End Sub

	Private Sub Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim lenhomedir As Short

		homedir = My.Application.Info.DirectoryPath
		' The length is needed to find the last character for the backslash test below.
		lenhomedir = Len(homedir)
		' A trailing backslash is blanked and then trimmed, so "C:\App\" becomes "C:\App".
		If Mid(homedir, lenhomedir, 1) = "\" Then Mid(homedir, lenhomedir, 1) = " "
		homedir = Trim(homedir)

		' The log DescribeError writes every SQL error to.
		fnum2 = FreeFile()
		' The log lives in a log folder under the application directory.
		logfile = homedir & "\log\createtables.log"
		' Dir returns an empty string when the folder is missing, and only then is it created.
		' MkDir makes just this last level, which works because homedir is the existing
		' application folder.
		If Dir(homedir & "\log", FileAttribute.Directory) = "" Then MkDir(homedir & "\log")
		' Append mode creates the file if needed and keeps the lines of earlier runs. fnum2 stays
		' open until Form1_Closed closes it.
		FileOpen(fnum2, logfile, OpenMode.Append)
		' The timestamped start line separates this run's entries from earlier ones in the shared
		' log.
		PrintLine(fnum2, "createtables start - " & Now.ToString)

		' All is checked at the start, so the list starts with every table.
		Call load_listbox(9)
		lblStatus.Text = ""
	End Sub

	Private Sub Form1_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
		' Closing the file number flushes and releases the log opened in Form1_Load.
		FileClose(fnum2)
		' Clearing the shared default makes the next read of DefInstance build a fresh Form1,
		' because the getter finds Nothing.
		Form1.DefInstance = Nothing
	End Sub

	''' <summary>
	''' The handler runs for every button in the Option1 array. Both the button losing its check and
	''' the one gaining it raise the event, so Frame5 ends up matching the final state of
	''' _Option1_2.
	''' </summary>
	Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option1.CheckedChanged
		' The tablespace names apply to Oracle only.
		Frame5.Visible = _Option1_2.Checked
	End Sub

	''' <summary>
	''' Opening a menu item also runs its Click handler.
	''' </summary>
	Private Sub mnu_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAll.Popup, mnuBlanks.Popup, mnuEvents.Popup, mnuExit.Popup, mnuLookups.Popup, mnuPending.Popup, mnuReport.Popup, mnuStart.Popup, mnuSuppress.Popup, mnuaction.Popup, mnucustom.Popup, mnumembership.Popup, mnuprofiles.Popup, mnustop.Popup, mnusystem.Popup
		' PerformClick raises the item's Click event, so the matching Click handler above runs.
		' For the table items, that handler returns early when the item is already checked.
		eventSender.PerformClick()
	End Sub

	Private Sub mnuStart_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuStart.Click
		Call start_it()
	End Sub

	Private Sub mnustop_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnustop.Click
		' start_it acts on the flag at its next test of stopprog.
		stopprog = True
		mnustop.Enabled = False
	End Sub

	Private Sub mnuExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExit.Click
		' Closing raises Closed, which runs Form1_Closed and closes the log.
		Me.Close()
	End Sub

	Private Sub mnuSuppress_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSuppress.Click
		' Checked, SQL errors go to the log only, without a message box each.
		mnuSuppress.Checked = Not mnuSuppress.Checked
		' IIf returns an Object, 1 or 0, which is converted on assignment. Toggling twice brings
		' errormode back to 0.
		errormode = IIf(mnuSuppress.Checked, 1, 0)
	End Sub

	Private Sub mnuBlanks_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuBlanks.Click
		mnuBlanks.Checked = Not mnuBlanks.Checked
	End Sub

	''' <summary>
	''' The Action menu ticks the Action check box of the same index.
	''' </summary>
	Private Sub mnuaction_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaction.Click
		' GetIndex gives the sender's position in the menu array, for example 3 for _mnuaction_3,
		' which then drives Check1(3). The menu array has items 0 to 11, so check boxes 12 and 13
		' have no menu item.
		Dim Index As Short = mnuaction.GetIndex(eventSender)
		eventSender.Checked = Not eventSender.Checked
		' The box copies the menu item's new state rather than toggling on its own, so the two
		' stay in step.
		Check1(Index).Checked = eventSender.Checked
	End Sub
End Class
