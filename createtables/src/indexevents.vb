' Builds and runs CREATE INDEX statements for a set of lookup and event-related tables through the
' ODBC statement handle ghstmt, with one public Sub per table. Each Sub writes the statement text
' into the shared cmd variable, appends the shared str_tablespindex suffix, and passes the text to
' SQLExecDirect with its character count from Len. A result of SQL_ERROR sends the connection and
' statement handles to DescribeError and ends that Sub, so later indexes of the same table are not
' attempted. Any other result lets a multi-index Sub go on to its next index, in most steps after
' SQLFreeStmt with option 0 (SQL_CLOSE) closes the handle's pending results. The Subs take no
' arguments and none calls another. Each one needs ghstmt and ghdbc allocated and str_tablespindex
' set beforehand, and each overwrites cmd and retcode.
Option Strict Off
Option Explicit On

Module IndexEvents
	
	''' <summary>
	''' Creates one index, event_type02, on the table_val column of event_type. On success it does
	''' not call SQLFreeStmt, so ghstmt is left as SQLExecDirect left it for whatever runs next.
	''' </summary>
	Public Sub event_type_index()
		
		cmd = " create index event_type02 on event_type (table_val)"
		' The suffix is joined with no separator, so any text in str_tablespindex must begin with
		' its own space. If it held " X", the statement would read "... (table_val) X".
		cmd = cmd & str_tablespindex
		
		' Only SQL_ERROR counts as failure here, so SQL_SUCCESS_WITH_INFO or any other code is
		' treated as success and reported nowhere.
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		
	End Sub
	
	''' <summary>
	''' Uses the same single-statement pattern as event_type_index, here for expense_type02 on
	''' expense_type (table_val).
	''' </summary>
	Public Sub expense_type_index()
		
		cmd = " create index expense_type02 on expense_type (table_val)"
		cmd = cmd & str_tablespindex
		
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		
	End Sub
	
	''' <summary>
	''' Uses the single-statement pattern for success_rating02 on success_rating (table_val).
	''' </summary>
	Public Sub success_rating_index()
		
		cmd = " create index success_rating02 on success_rating (table_val)"
		cmd = cmd & str_tablespindex
		
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		
	End Sub
	
	''' <summary>
	''' Uses the single-statement pattern for organizer_type02 on organizer_type (table_val).
	''' </summary>
	Public Sub organizer_type_index()
		
		cmd = " create index organizer_type02 on organizer_type (table_val)"
		cmd = cmd & str_tablespindex
		
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		
	End Sub
	
	''' <summary>
	''' Uses the single-statement pattern for other_lookup02 on other_lookup (table_val).
	''' </summary>
	Public Sub other_lookup_index()
		
		cmd = " create index other_lookup02 on other_lookup (table_val)"
		cmd = cmd & str_tablespindex
		
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		
	End Sub
	
	''' <summary>
	''' Uses the single-statement pattern for item_name02 on item_name (table_val).
	''' </summary>
	Public Sub item_name_index()
		
		cmd = " create index item_name02 on item_name (table_val)"
		cmd = cmd & str_tablespindex
		
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		
	End Sub
	
	''' <summary>
	''' Uses the single-statement pattern for registration_status02 on registration_status
	''' (table_val).
	''' </summary>
	Public Sub registration_status_index()
		
		cmd = " create index registration_status02 on registration_status (table_val)"
		cmd = cmd & str_tablespindex
		
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		
	End Sub
	
	''' <summary>
	''' Uses the single-statement pattern for item_color02 on item_color (table_val).
	''' </summary>
	Public Sub item_color_index()
		
		cmd = " create index item_color02 on item_color (table_val)"
		cmd = cmd & str_tablespindex
		
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		
	End Sub
	
	''' <summary>
	''' Uses the single-statement pattern for activity_type02 on activity_type (table_val).
	''' </summary>
	Public Sub activity_type_index()
		
		cmd = " create index activity_type02 on activity_type (table_val)"
		cmd = cmd & str_tablespindex
		
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call DescribeError(ghdbc, ghstmt)
		End If
		
	End Sub
	
	''' <summary>
	''' Creates expense02 to expense04 on expenses as a chain of three steps, each nested in the
	''' Else of the one before it. If expense02 returns SQL_ERROR, for example because the index
	''' already exists, DescribeError runs once and expense03 and expense04 are never tried.
	''' </summary>
	Public Sub expenses_index()
		
		cmd = " create index expense02 on expenses (expevncode)"
		cmd = cmd & str_tablespindex
		
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call DescribeError(ghdbc, ghstmt)
		Else
			' Closes the previous statement's results on ghstmt before the handle is reused for
			' the next CREATE INDEX. The return code lands in retcode but is not tested.
			retcode = SQLFreeStmt(ghstmt, 0)
			cmd = " create index expense03 on expenses (expitem)"
			cmd = cmd & str_tablespindex
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				cmd = " create index expense04 on expenses (expuserid)"
				cmd = cmd & str_tablespindex
				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
					Call DescribeError(ghdbc, ghstmt)
				Else
					' The final SQLFreeStmt leaves ghstmt closed after a fully successful run. On
					' any failure path the handle is left as the failed SQLExecDirect left it.
					retcode = SQLFreeStmt(ghstmt, 0)
				End If
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Chains five indexes on event_guest, numbered event_guest02 to event_guest06, over guestid,
	''' guestlname, guestregid, guestdate and guestuid in that order. The first SQL_ERROR stops the
	''' remaining steps.
	''' </summary>
	Public Sub event_guest_index()
		
		cmd = " create index event_guest02 on event_guest (guestid)"
		cmd = cmd & str_tablespindex
		
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call DescribeError(ghdbc, ghstmt)
		Else
			cmd = " create index event_guest03 on event_guest (guestlname)"
			cmd = cmd & str_tablespindex
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				cmd = " create index event_guest04 on event_guest (guestregid)"
				cmd = cmd & str_tablespindex
				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
					Call DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
					cmd = " create index event_guest05 on event_guest (guestdate)"
					cmd = cmd & str_tablespindex
					If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
						Call DescribeError(ghdbc, ghstmt)
					Else
						retcode = SQLFreeStmt(ghstmt, 0)
						cmd = " create index event_guest06 on event_guest (guestuid)"
						cmd = cmd & str_tablespindex
						If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
							Call DescribeError(ghdbc, ghstmt)
						Else
							retcode = SQLFreeStmt(ghstmt, 0)
						End If
					End If
				End If
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Creates event02 on evntname and then event03 on evntuserid. The second is attempted only
	''' when the first does not return SQL_ERROR.
	''' </summary>
	Public Sub event_index()
		
		cmd = " create index event02 on event (evntname)"
		cmd = cmd & str_tablespindex
		
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			cmd = " create index event03 on event (evntuserid)"
			cmd = cmd & str_tablespindex
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Chains seven indexes, registration02 to registration08, so a failure at step k leaves every
	''' index after it uncreated. For example, an error on registration04 means 05 through 08 are
	''' not attempted.
	''' </summary>
	Public Sub registration_index()
		
		cmd = " create index registration02 on registration (regevent)"
		cmd = cmd & str_tablespindex
		
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            Call DescribeError(ghdbc, ghstmt)
        Else
            cmd = " create index registration03 on registration (regregid)"
            cmd = cmd & str_tablespindex
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            Else
                retcode = SQLFreeStmt(ghstmt, 0)
                cmd = " create index registration04 on registration (regesolid)"
                cmd = cmd & str_tablespindex
                If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                    Call DescribeError(ghdbc, ghstmt)
                Else
                    retcode = SQLFreeStmt(ghstmt, 0)
                    cmd = " create index registration05 on registration (regesolkey)"
                    cmd = cmd & str_tablespindex
                    If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                        Call DescribeError(ghdbc, ghstmt)
                    Else
                        retcode = SQLFreeStmt(ghstmt, 0)
                        cmd = " create index registration06 on registration (regdate)"
                        cmd = cmd & str_tablespindex
                        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                            Call DescribeError(ghdbc, ghstmt)
                        Else
                            retcode = SQLFreeStmt(ghstmt, 0)
                            ' Builds a composite index whose key order follows the column list,
                            ' reglnkkey first and then reglnkfil.
                            cmd = " create index registration07 on registration (reglnkkey, reglnkfil)"
                            cmd = cmd & str_tablespindex
                            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                                Call DescribeError(ghdbc, ghstmt)
                            Else
                                retcode = SQLFreeStmt(ghstmt, 0)
                                cmd = " create index registration08 on registration (reguserid)"
                                cmd = cmd & str_tablespindex
                                If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                                    Call DescribeError(ghdbc, ghstmt)
                                Else
                                    retcode = SQLFreeStmt(ghstmt, 0)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
		
	End Sub
	
	''' <summary>
	''' Chains six indexes on event_actions. Unlike the other Subs, it stores each SQLExecDirect
	''' result in the shared retcode before testing it, so retcode holds SQL_ERROR at the moment
	''' DescribeError is called.
	''' </summary>
	Public Sub event_actions_index()
		
		cmd = " create index event_actions02 on event_actions (eactevncd)"
		cmd = cmd & str_tablespindex
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		
		If retcode = SQL_ERROR Then
			Call DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			' This text has no leading space, unlike most statements here. The statement still
			' starts with "create", so the concatenated suffix sits in the same place.
			cmd = "create index event_actions03 on event_actions (eactdivis)"
			cmd = cmd & str_tablespindex
			retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
			If retcode = SQL_ERROR Then
				Call DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				cmd = "create index event_actions04 on event_actions (eactduedat)"
				cmd = cmd & str_tablespindex
				retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
				If retcode = SQL_ERROR Then
					Call DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
					' Builds a composite index keyed on eactlnkkey and then eactlnkfil, in that
					' column order.
					cmd = "create index event_actions05 on event_actions (eactlnkkey, eactlnkfil)"
					cmd = cmd & str_tablespindex
					retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
					If retcode = SQL_ERROR Then
						Call DescribeError(ghdbc, ghstmt)
					Else
						retcode = SQLFreeStmt(ghstmt, 0)
						cmd = " create index event_actions06 on event_actions (eactcompdt)"
						cmd = cmd & str_tablespindex
						retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
						If retcode = SQL_ERROR Then
							Call DescribeError(ghdbc, ghstmt)
						Else
							retcode = SQLFreeStmt(ghstmt, 0)
							cmd = " create index event_actions07 on event_actions (eactuserid)"
							cmd = cmd & str_tablespindex
							retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
							If retcode = SQL_ERROR Then
								Call DescribeError(ghdbc, ghstmt)
							Else
								retcode = SQLFreeStmt(ghstmt, 0)
							End If
						End If
					End If
				End If
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Chains four indexes on activity: event code, name, the composite (actvlnkkey, actvlnkfil),
	''' and user id. SQLFreeStmt runs only before the last step and after it.
	''' </summary>
	Public Sub activity_index()
		
		cmd = " create index activity02 on activity (actvevcode)"
		cmd = cmd & str_tablespindex
		
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call DescribeError(ghdbc, ghstmt)
		Else
			cmd = " create index activity03 on activity (actvname)"
			cmd = cmd & str_tablespindex
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call DescribeError(ghdbc, ghstmt)
			Else
				' The column list has no space after the comma, which SQL accepts. The composite
				' key order is actvlnkkey and then actvlnkfil.
				cmd = " create index activity04 on activity (actvlnkkey,actvlnkfil)"
				cmd = cmd & str_tablespindex
				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
					Call DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
					cmd = " create index activity05 on activity (actvuserid)"
					cmd = cmd & str_tablespindex
					If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
						Call DescribeError(ghdbc, ghstmt)
					Else
						retcode = SQLFreeStmt(ghstmt, 0)
					End If
				End If
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Chains six indexes on attendance, attendance02 to attendance07. The first four steps follow
	''' one another directly on ghstmt, and SQLFreeStmt appears only before attendance07 and after
	''' it.
	''' </summary>
	Public Sub attendance_index()
		
		cmd = " create index attendance02 on attendance (attevcode)"
		cmd = cmd & str_tablespindex
		
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call DescribeError(ghdbc, ghstmt)
		Else
			cmd = " create index attendance03 on attendance (attactvity)"
			cmd = cmd & str_tablespindex
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call DescribeError(ghdbc, ghstmt)
			Else
				' Builds a composite index on attlnkkey and then attlnkfil. Its name,
				' attendance04, follows the 02-upward sequence used for every table in this
				' module.
				cmd = " create index attendance04 on attendance (attlnkkey,attlnkfil)"
				cmd = cmd & str_tablespindex
				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
					Call DescribeError(ghdbc, ghstmt)
				Else
					cmd = " create index attendance05 on attendance (attguestky)"
					cmd = cmd & str_tablespindex
					If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
						Call DescribeError(ghdbc, ghstmt)
					Else
						cmd = " create index attendance06 on attendance (attregkey)"
						cmd = cmd & str_tablespindex
						If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
							Call DescribeError(ghdbc, ghstmt)
						Else
							retcode = SQLFreeStmt(ghstmt, 0)
							cmd = " create index attendance07 on attendance (attuserid)"
							cmd = cmd & str_tablespindex
							If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
								Call DescribeError(ghdbc, ghstmt)
							Else
								retcode = SQLFreeStmt(ghstmt, 0)
							End If
						End If
					End If
				End If
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Builds each statement and its suffix in one expression instead of two assignments. This
	''' yields the same text as the two-step form used elsewhere.
	''' </summary>
	Public Sub seating_layout_index()
		
		cmd = " create index seating_layout02 on seating_layout (layevcode)" & str_tablespindex
		
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call DescribeError(ghdbc, ghstmt)
		Else
			cmd = " create index seating_layout03 on seating_layout (layactvity)" & str_tablespindex
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call DescribeError(ghdbc, ghstmt)
			Else
				' Builds a composite index keyed on laylnkkey and then laylnkfil.
				cmd = " create index seating_layout04 on seating_layout (laylnkkey,laylnkfil)" & str_tablespindex
				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
					Call DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
					cmd = " create index seating_layout05 on seating_layout (layuserid)" & str_tablespindex
					If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
						Call DescribeError(ghdbc, ghstmt)
					Else
						retcode = SQLFreeStmt(ghstmt, 0)
					End If
				End If
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Chains three indexes on event_solicitor, over the solicitor id, event code and user id.
	''' ghstmt is closed with SQLFreeStmt before each later step and after the last one.
	''' </summary>
	Public Sub event_solicitor_index()
		
		cmd = " create index event_solicitor02 on event_solicitor (esolsolid)"
		cmd = cmd & str_tablespindex
		
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			cmd = " create index event_solicitor03 on event_solicitor (esolevcode)"
			cmd = cmd & str_tablespindex
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				cmd = " create index event_solicitor04 on event_solicitor (esoluserid)"
				cmd = cmd & str_tablespindex
				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
					Call DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
				End If
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Chains four indexes on organizer, over the event code, organizer id, the composite link pair
	''' and user id. The first SQL_ERROR ends the chain.
	''' </summary>
	Public Sub organizer_index()
		
		cmd = " create index organizer02 on organizer (orgevncode)"
		cmd = cmd & str_tablespindex
		
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call DescribeError(ghdbc, ghstmt)
		Else
			cmd = " create index organizer03 on organizer (orgorgid)"
			cmd = cmd & str_tablespindex
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				' Builds a composite index keyed on orglnkkey and then orglnkfil.
				cmd = " create index organizer04 on organizer (orglnkkey,orglnkfil)"
				cmd = cmd & str_tablespindex
				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
					Call DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
					cmd = " create index organizer05 on organizer (orguserid)"
					cmd = cmd & str_tablespindex
					If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
						Call DescribeError(ghdbc, ghstmt)
					Else
						retcode = SQLFreeStmt(ghstmt, 0)
					End If
				End If
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Chains three indexes on guest_items and starts with the composite (gitemlnkky, gitemlnkfl),
	''' so a failure there also blocks the event-code and uid indexes.
	''' </summary>
	Public Sub guest_items_index()
		
		cmd = " create index guest_items02 on guest_items (gitemlnkky,gitemlnkfl)"
		cmd = cmd & str_tablespindex
		
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			cmd = " create index guest_items03 on guest_items (gitemevncd)"
			cmd = cmd & str_tablespindex
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				cmd = " create index guest_items04 on guest_items (gitemuid)"
				cmd = cmd & str_tablespindex
				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
					Call DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
				End If
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Chains four indexes on items: the composite link pair, itemname, itemevncd and itemuserid.
	''' Each is attempted only after the previous one succeeds.
	''' </summary>
	Public Sub items_index()
		
		cmd = " create index items02 on items (itemlnkky,itemlnkfl)"
		cmd = cmd & str_tablespindex
		
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			cmd = " create index items03 on items (itemname)"
			cmd = cmd & str_tablespindex
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				cmd = " create index items04 on items (itemevncd)"
				cmd = cmd & str_tablespindex
				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
					Call DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
					cmd = " create index items05 on items (itemuserid)"
					cmd = cmd & str_tablespindex
					If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
						Call DescribeError(ghdbc, ghstmt)
					Else
						retcode = SQLFreeStmt(ghstmt, 0)
					End If
				End If
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Chains six indexes on speaker, numbered speaker02 to speaker07. It begins with the composite
	''' (spkrlnkky, spkrlnkfl) and ends with spkruserid.
	''' </summary>
	Public Sub speaker_index()
		
		cmd = " create index speaker02 on speaker (spkrlnkky,spkrlnkfl)"
		cmd = cmd & str_tablespindex
		
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			cmd = " create index speaker03 on speaker (spkrsortnm)"
			cmd = cmd & str_tablespindex
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				cmd = " create index speaker04 on speaker (spkrevncd)"
				cmd = cmd & str_tablespindex
				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
					Call DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
					cmd = " create index speaker05 on speaker (spkractvty)"
					cmd = cmd & str_tablespindex
					If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
						Call DescribeError(ghdbc, ghstmt)
					Else
						retcode = SQLFreeStmt(ghstmt, 0)
						cmd = " create index speaker06 on speaker (spkrid)"
						cmd = cmd & str_tablespindex
						If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
							Call DescribeError(ghdbc, ghstmt)
						Else
							retcode = SQLFreeStmt(ghstmt, 0)
							cmd = " create index speaker07 on speaker (spkruserid)"
							cmd = cmd & str_tablespindex
							If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
								Call DescribeError(ghdbc, ghstmt)
							Else
								retcode = SQLFreeStmt(ghstmt, 0)
							End If
						End If
					End If
				End If
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Chains four indexes on event_income, building each statement in one concatenation as
	''' seating_layout_index does. SQLFreeStmt appears only before event_income05 and after it.
	''' </summary>
	Public Sub event_income_index()
		
		cmd = " create index event_income02 on event_income (eincevncod)" & str_tablespindex
		
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call DescribeError(ghdbc, ghstmt)
		Else
			' Builds a composite index keyed on einclnkky and then einclnkfl.
			cmd = " create index event_income03 on event_income (einclnkky,einclnkfl)" & str_tablespindex
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call DescribeError(ghdbc, ghstmt)
			Else
				cmd = " create index event_income04 on event_income (eincgiftky)" & str_tablespindex
				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
					Call DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
					cmd = " create index event_income05 on event_income (eincuserid)" & str_tablespindex
					If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
						Call DescribeError(ghdbc, ghstmt)
					Else
						retcode = SQLFreeStmt(ghstmt, 0)
					End If
				End If
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Chains three indexes on other_info, starting with the composite (oinfolnkky, oinfolnkfl),
	''' then oinfoevncd and oinfouid.
	''' </summary>
	Public Sub other_info_index()
		
		cmd = " create index other_info02 on other_info (oinfolnkky,oinfolnkfl)"
		cmd = cmd & str_tablespindex
		
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			cmd = " create index other_info03 on other_info (oinfoevncd)"
			cmd = cmd & str_tablespindex
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				cmd = " create index other_info04 on other_info (oinfouid)"
				cmd = cmd & str_tablespindex
				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
					Call DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
				End If
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Creates registration_level02 on rlvlevncod and then registration_level03 on rlvlname.
	''' SQLFreeStmt runs only after the second index succeeds.
	''' </summary>
	Public Sub registration_level_index()
		
		cmd = " create index registration_level02 on registration_level (rlvlevncod)"
		cmd = cmd & str_tablespindex
		
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call DescribeError(ghdbc, ghstmt)
		Else
			cmd = " create index registration_level03 on registration_level (rlvlname)"
			cmd = cmd & str_tablespindex
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
			End If
		End If
		
	End Sub
End Module
