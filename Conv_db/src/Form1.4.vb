' Takes a numeric table identifier and calls the routine that creates the matching database table.
' Routines that accept it get the type code `ctype_Renamed`, and the generic export and lookup
' builders also get the trimmed table name. Before the dispatch, the form is repainted and the
' message queue is drained so the window stays current while tables are created one after another.
' After the chosen routine returns, both shared ODBC statement handles, `ghstmt` and `ghstmt2`,
' are closed, so the next call starts without an open cursor. An identifier that no case or audit
' test matches falls through to the lookup-table builder.
Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Partial Friend Class Form1
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both parameters are passed ByRef but only read here. `ctype_Renamed` goes through unchanged
    ''' to the creators that take it, and `tablename` is used only by the export group and the
    ''' lookup-table fallback. The routine returns nothing; success or failure is left to the called
    ''' creators and to the shared `retcode`.
    ''' </summary>
    Sub createtables(ByRef filenum As Short, ByRef ctype_Renamed As Short, ByRef tablename As String)
        ' Repaints the default form instance and then lets queued window messages run. This way,
        ' any progress shown on the form updates before a possibly long create call blocks the UI
        ' thread.
        DefInstance.Refresh()
        System.Windows.Forms.Application.DoEvents()

        ' Select Case takes the first matching case, so the unsorted order of these cases changes
        ' nothing. Identifiers that are not listed reach Case Else.
        Select Case filenum
            Case 97 ' chart
                Call chart_create(ctype_Renamed)
                ' Chart and solicitations close `ghstmt` immediately after creation, and it is
                ' closed again at the end of the routine. In ODBC, SQL_CLOSE on a statement with
                ' no open cursor has no effect, so the second close is harmless.
                retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
            Case 96 ' solicitations
                Call solicitations_create()
                retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
            ' Unlike most identifiers here, 8204 is outside every numeric block. Its creator takes
            ' no type code.
            Case 8204 ' tasks_type
                Call tasks_type_create()
            ' An empty case such as 280 still counts as a match. That identifier creates nothing
            ' and does not fall through to the lookup builder; only the final handle closes run
            ' for it.
            Case 280 ' webphoto
            Case 281 ' userlist
                Call userlist_create()
            Case 282 ' pepreports
            Case 283 ' txs
            Case 284 ' sorts
                Call sorts_create()
            Case 285 ' filters
                Call filters_create()
            Case 286 ' sysinfo
                Call sysinfo_create(ctype_Renamed)
            Case 287 ' PACkey
            Case 288 ' pgbrowse
            Case 289 ' themes
                Call themes_create()
            Case 290 ' pendingid
                Call pendingid_create(ctype_Renamed)
            Case 291 ' alerts
                Call alerts_create(ctype_Renamed)
            Case 292 ' EDIrectoryinfo
                Call edirectoryinfo_create(ctype_Renamed)
            Case 293 ' user_settings
                Call user_settings_create(ctype_Renamed)
            Case 294 ' utility_settings
                Call utility_settings_create()
            Case 295 ' login_audit
                Call login_audit_create()
            Case 296 ' workflow
                Call workflow_create()
            Case 297 ' we_clientid
                Call we_clientid_create()
            Case 298 ' pepcounters
                Call pepcounters_create()
            Case 299 ' table_options
                Call table_options_create()
            Case 400 ' serialreceipt_run
                Call serialreceipt_run_create()
            ' Identifier 401 follows 400 in the same block of administrative tables and is handled
            ' by `keyvalue_create`.
            Case 401
                Call keyvalue_create()
            ' The report tables occupy 188 through 195. Identifiers 191 and 193 are matched but
            ' create nothing.
            Case 188 'report_clipboard
                Call report_clipboard_create(ctype_Renamed)
            Case 189 'report_descripts
                Call report_descripts_create(ctype_Renamed)
            Case 190 'report_options
                Call report_options_create(ctype_Renamed)
            Case 191 'report_selections
            Case 192 'report_printers
                Call report_printers_create()
            Case 193 'reportoptions
            Case 194 'report_criteria
                Call report_criteria_create(ctype_Renamed)
            Case 195 ' express reports
                Call express_reports_create(ctype_Renamed)

            ' Identifiers 199 and 102 are matched with empty bodies, so they are kept away from
            ' the lookup-table fallback.
            Case 199 ' corebioedit
            Case 100 ' Assignments
                Call assignments_create(ctype_Renamed)
            Case 101 ' Advisories
                Call advisories_create(ctype_Renamed)
            Case 102 ' Merges
            Case 115 'memory_field_definitions
                Call memory_field_definitions_create(ctype_Renamed)

            ' These fourteen identifiers share one creator, which receives the trimmed table name
            ' and the identifier so it can tell the tables apart. For example, a tablename of "
            ' abc " with filenum 110 arrives as `export_tables_create("abc", 110)`. Identifier
            ' 115, which sits inside this numeric range, has its own creator above.
            Case 103, 104, 105, 106, 107, 108, 109, 110, 111, 112, 113, 114, 116, 121 ' corebio, name conversions/defaults, lookup Currencies, states, countries, city, office, source, constituency, title, pgstatus, memberlevel, nametitle, industry, export_tables
                Call export_tables_create(Trim(tablename), filenum)

            Case 117 ' Prototype Names
                Call prototype_name_create(ctype_Renamed)
            Case 118 ' Online Import Mapping Table
                Call online_import_mapping_create(ctype_Renamed)
            Case 119 ' Account Services Log
                Call account_services_log_create(ctype_Renamed)
            Case 120 ' Merchant Account
                Call merchant_account_create(ctype_Renamed)

            ' Base record tables run from 0 to 44 with gaps. Identifier 23, for instance, matches
            ' no case and no audit test, so it reaches `lookuptables_create` through Case Else.
            Case 0 ' corebio
                Call corebio_create()
            Case 1 ' name
                Call name_create()
            Case 2 ' Address
                Call address_create()
            Case 3 ' attribute
                Call attribute_create(ctype_Renamed)
            Case 4 ' relation
                Call relation_create()
            Case 5 ' gifts
                Call gifts_create()
            Case 6 ' jobs
                Call jobs_create(ctype_Renamed)
            Case 7 ' school
                Call school_create(ctype_Renamed)
            Case 8 ' dues
                Call dues_create()
            Case 9 ' comments
                Call comments_create(ctype_Renamed)
            Case 10 ' donor
                Call donor_create(ctype_Renamed)
            Case 11 ' actions
                Call actions_create(ctype_Renamed)
            Case 12 ' tasks
                Call tasks_create(ctype_Renamed)
            Case 13 ' media
                Call media_create(ctype_Renamed)
            Case 14 ' screener
                Call screener_create(ctype_Renamed)
            Case 15 ' rating
                Call rating_create(ctype_Renamed)
            Case 16 ' plannedgifts
                Call plannedgifts_create(ctype_Renamed)
            Case 17 ' death
                Call death_create(ctype_Renamed)
            Case 18 ' memories
                Call memories_create(ctype_Renamed)
            Case 19 ' finance
                Call finance_create(ctype_Renamed)
            Case 20 ' demogrph
                Call demogrph_create(ctype_Renamed)
            Case 22 ' correspondence
                Call correspondence_create(ctype_Renamed)
            Case 24 ' receipts
                ' Receipts is one of the base tables whose creator takes no type code, like
                ' corebio, name, address, relation, gifts and dues.
                Call receipts_create()
            Case 25 ' nationality
                Call nationality_create(ctype_Renamed)
            Case 26 ' phone
                Call phone_create(ctype_Renamed)
            Case 27 ' research_source
                Call research_source_create(ctype_Renamed)
            Case 28 ' membership
                Call membership_create(ctype_Renamed)
            Case 29 ' quidpro
                Call quidpro_create(ctype_Renamed)
            Case 30 ' pgrating
                Call pgrating_create(ctype_Renamed)
            Case 31 ' securities
                Call securities_create(ctype_Renamed)
            Case 32 ' giftinkind
                Call giftinkind_create(ctype_Renamed)
            Case 33 ' solicitor
                Call solicitor_create(ctype_Renamed)
            Case 34 ' honoree
                Call honoree_create(ctype_Renamed)
            Case 37 ' credit_card
                Call creditcard_create(ctype_Renamed)
            Case 38 ' payments
                Call payments_create(ctype_Renamed)
            Case 39 ' subscription
                Call subscription_create(ctype_Renamed)
            Case 40 ' benefits
                Call benefits_create(ctype_Renamed)
            Case 41 ' attachments
                Call attachments_create(ctype_Renamed)
            Case 42 ' proposal
                Call proposal_create(ctype_Renamed)
            Case 43 ' serialreceipt
                Call serialreceipt_create()
            Case 44 ' serialreceipt_payment
                Call serialreceipt_payment_create()

            ' Event-related tables are identifier 21 plus the block 51 through 68. All of them
            ' pass the type code except activity.
            Case 21 ' events
                Call event_create(ctype_Renamed)
            Case 51 ' expenses
                Call expenses_create(ctype_Renamed)
            Case 52 ' activity
                Call activity_create()
            Case 53 ' attendance
                Call attendance_create(ctype_Renamed)
            Case 54 ' event_guest
                Call event_guest_create(ctype_Renamed)
            Case 55 ' items
                Call items_create(ctype_Renamed)
            Case 56 ' registration
                Call registration_create(ctype_Renamed)
            Case 57 ' guest_items
                Call guest_items_create(ctype_Renamed)
            Case 58 ' organizer
                Call organizer_create(ctype_Renamed)
            Case 59 ' event_solicitor
                Call event_solicitor_create(ctype_Renamed)
            Case 60 ' event_income
                Call event_income_create(ctype_Renamed)
            Case 61 ' registration_level
                Call registration_level_create(ctype_Renamed)
            Case 62 ' other_info
                Call other_info_create(ctype_Renamed)
            Case 63 ' benefitlevel
                Call benefitlevel_create(ctype_Renamed)
            Case 64 ' subscriptionlevel
                Call subscriptionlevel_create(ctype_Renamed)
            Case 65 ' membershipcards
                Call membershipcards_create(ctype_Renamed)
            Case 66 ' event_actions
                Call event_actions_create(ctype_Renamed)
            Case 67 ' speaker
                Call speaker_create(ctype_Renamed)
            Case 68 ' seating_layout
                Call seating_layout_create(ctype_Renamed)

            ' Custom bio and custom prospect are 69 and 70. Their pending tables below are 6969
            ' and 6970, and their audit tables are 369 and 370.
            Case 69 ' custombio
                Call custombio_create()
            Case 70 'customprospect
                Call customprospect_create(ctype_Renamed)

            Case 71 ' SustainerPayments
                Call sustainerpayments_create()

            Case 79 ' contact_info
                Call contactinfo_create()
            Case 80 ' bookmarks
                Call bookmarks_create()
            Case 81 ' internetaddress
                Call internetaddress_create(ctype_Renamed)
            Case 82 ' circles
                Call circles_create()
            ' Identifiers 2802 through 2808 are handled here, while 2809 (`circle_definition`)
            ' appears after the pending block. Because Select Case matches by value, that
            ' placement has no effect.
            Case 2802 ' membership_type
                Call membership_type_create(ctype_Renamed)
            Case 2803 ' benefit_Type
                Call benefit_Type_create(ctype_Renamed)
            Case 2804 ' Publication Name
                Call publication_name_create(ctype_Renamed)
            Case 2805 ' Membership Benefits
                Call membership_benefits_create(ctype_Renamed)
            Case 2806 ' Membership Publications
                Call membership_publications_create(ctype_Renamed)
            Case 2807 ' Membership Classification
                Call membership_classification_create(ctype_Renamed)
            Case 2808 'relation pairs
                Call relation_pairs_create(ctype_Renamed)
            ' The three match tables are 5997, 5998 and 5999, and each receives the type code.
            Case 5997 'matchparent
                Call matchparent_create(ctype_Renamed)
            Case 5998 'matchsubsidiary
                Call matchsubsidiary_create(ctype_Renamed)
            Case 5999 'matchfoundation
                Call matchfoundation_create(ctype_Renamed)

            ' Most pending identifiers are 6900 plus the base table's number; for example, 6926
            ' phonepending pairs with 26 phone. Exceptions include 6928, 6934 and 6937, whose
            ' labels do not match base tables 28, 34 and 37. No pending creator takes the type
            ' code.
            Case 6900 ' corebiopending
                Call corebio_pending_create()
            Case 6901 ' namepending
                Call name_pending_create()
            Case 6902 ' addresspending
                Call address_pending_create()
            Case 6903 ' attributepending
                Call attribute_pending_create()
            Case 6904 ' relationpending
                Call relation_pending_create()
            ' Commentspending is 6909 (6900 plus comments 9) even though it is listed before 6906.
            ' Order does not matter in Select Case.
            Case 6909 ' commentspending
                Call comments_pending_create()
            Case 6906 ' jobspending
                Call jobs_pending_create()
            Case 6907 ' schoolpending
                Call school_pending_create()
            Case 6910 ' donorpending
                Call donor_pending_create()
            Case 6913 ' mediapending
                Call media_pending_create()
            Case 6915 ' ratingpending
                Call rating_pending_create()
            Case 6919 ' financepending
                Call finance_pending_create()
            Case 6920 ' demogrphpending
                Call demogrph_pending_create()
            Case 6926 ' phonepending
                Call phone_pending_create()
            Case 6927 ' researchsourcepending
                Call research_source_pending_create()
            Case 6928 ' ecommercepending
                Call ecommerce_pending_create()
            ' Identifiers 6934 and 6937 are matched with empty bodies. They create nothing and
            ' skip the lookup fallback.
            Case 6934 ' plannedgiftspending
            Case 6937 ' benefitspending
            Case 6953 ' attendancepending
                Call attendance_pending_create()
            Case 6954 ' eventguestpending
                Call event_guest_pending_create()
            Case 6956 ' registrationpending
                Call registration_pending_create()
            Case 6957 ' guestitemspending
                Call guest_items_pending_create()
            Case 6960 ' eventincomepending
                Call event_income_pending_create()
            Case 6969 ' custombiopending
                Call custombio_pending_create()
            Case 6970 ' customprosepending
                Call customprospect_pending_create()
            Case 6981 ' Pending Internet Addresses
                Call internetaddress_pending_create()
            ' The last explicit cases are 2809, 94, 95 and 98. Zipcodes (98) is the only one of
            ' these that passes the type code.
            Case 2809 'circle_definition
                Call circle_definition_create()
            Case 94  'dues_batch_number
                Call dues_batch_number_create()
            Case 95  'gift_batch_number
                Call gift_batch_number_create()
            Case 98  'zipcodes
                Call zipcodes_create(ctype_Renamed)
            ' Everything not matched above lands here. The audit tables are tested first, and
            ' anything else becomes a lookup table.
            Case Else

                ' Each audit identifier shown equals 300 plus its base table's number; for
                ' example, 326 audit_phone pairs with 26 phone. Gaps in the sequence are not audit
                ' tables. For example, 318 or 321 fails every test below and goes to
                ' `lookuptables_create`. No audit creator receives the type code or table name.
                If filenum = 300 Then   'audit_corebio
                    Call audit_corebio_create()
                ElseIf filenum = 301 Then   'audit_name
                    Call audit_name_create()
                ElseIf filenum = 302 Then   'audit_address
                    Call audit_address_create()
                ElseIf filenum = 303 Then   'audit_attribute
                    Call audit_attribute_create()
                ElseIf filenum = 304 Then   'audit_relation
                    Call audit_relation_create()
                ElseIf filenum = 305 Then   'audit_gifts
                    Call audit_gifts_create()
                ElseIf filenum = 306 Then   'audit_jobs
                    Call audit_jobs_create()
                ElseIf filenum = 307 Then   'audit_school
                    Call audit_school_create()
                ElseIf filenum = 308 Then   'audit_dues
                    Call audit_dues_create()
                ElseIf filenum = 309 Then   'audit_comments
                    Call audit_comments_create()
                ElseIf filenum = 310 Then   'audit_donor
                    Call audit_donor_create()
                ElseIf filenum = 311 Then   'audit_actions
                    Call audit_actions_create()
                ElseIf filenum = 312 Then   'audit_tasks
                    Call audit_tasks_create()
                ElseIf filenum = 313 Then   'audit_media
                    ' Proposal's audit table is 342, matching base identifier 42. It is the only
                    ' audit entry between 330 and 353.
                    Call audit_media_create()
                ElseIf filenum = 314 Then   'audit_screener
                    Call audit_screener_create()
                ElseIf filenum = 315 Then   'audit_rating
                    Call audit_rating_create()
                ElseIf filenum = 316 Then   'audit_plannedgifts
                    Call audit_plannedgifts_create()
                ElseIf filenum = 317 Then   'audit_death
                    Call audit_death_create()
                ElseIf filenum = 319 Then   'audit_finance
                    Call audit_finance_create()
                ElseIf filenum = 320 Then   'audit_demogrph
                    Call audit_demogrph_create()
                ElseIf filenum = 322 Then   'audit_correspondence
                    Call audit_correspondence_create()
                ElseIf filenum = 325 Then   'audit_nationality
                    Call audit_nationality_create()
                ElseIf filenum = 326 Then   'audit_phone
                    Call audit_phone_create()
                ElseIf filenum = 327 Then   'Audit_research_source
                    Call audit_research_source_create()
                ElseIf filenum = 328 Then   'Audit Membership
                    Call audit_membership_create()
                ElseIf filenum = 330 Then   'audit pgrating
                    Call audit_pgrating_create()
                ElseIf filenum = 342 Then   'audit proposal
                    Call audit_proposal_create()
                ElseIf filenum = 353 Then   'audit_attendance
                    Call audit_attendance_create()
                ElseIf filenum = 354 Then   'audit_event_guest
                    Call audit_event_guest_create()
                ElseIf filenum = 356 Then   'audit_registration
                    Call audit_registration_create()
                ElseIf filenum = 369 Then   'audit_custombio
                    Call audit_custombio_create()
                ElseIf filenum = 370 Then   'audit_customprospect
                    Call audit_customprospect_create()
                ElseIf filenum = 381 Then   'audit_internetaddress
                    Call audit_internetaddress_create()
                Else
                    ' This is the catch-all path. Any identifier matched by no case and no audit
                    ' test is treated as a lookup table and built from the type code, the trimmed
                    ' table name and the identifier. For example, filenum 500 with tablename "xyz
                    ' " becomes `lookuptables_create(ctype_Renamed, "xyz", 500)`.
                    Call lookuptables_create(ctype_Renamed, Trim(tablename), filenum)
                End If
        End Select
        ' These closes run after every branch, including the empty ones. They discard any cursor
        ' or pending results a creator left on the shared handles. Without them, the next
        ' statement executed on a handle with an open cursor would fail with an invalid cursor
        ' state.
        retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
        ' `retcode` is overwritten by each close, so after the routine returns it holds the result
        ' of the `ghstmt2` close, not the creation's status.
        retcode = ODBC32.SQLFreeStmt(ghstmt2, ODBC32.SQL_CLOSE)
    End Sub
End Class
