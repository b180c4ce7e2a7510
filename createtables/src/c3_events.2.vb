' Six functions, each for one lookup table with the same column layout, add a constraint chosen by
' ctype_Renamed to that table. Each function builds an ALTER TABLE statement in the module-level
' string cmd and sends it through the shared ODBC statement handle ghstmt. If it fails,
' DescribeError is called; if it succeeds, the cursor is closed for reuse. Because cmd and ghstmt
' are shared, calls have to run one at a time. A checkbox on Form1, Option1(3), chooses which of
' two syntaxes the default-value clause uses.
Option Strict Off
Option Explicit On
Partial Module c3_events
	
	''' <summary>
	''' ctype_Renamed picks the clause: 1 adds the table_actv check, 6 the primary key on table_code
	''' and 2 the column defaults. The function only reads the argument, even though it is passed
	''' ByRef.
	''' </summary>
	Public Function event_type_constraints(ByRef ctype_Renamed As Short) As Short

		' cmd is module-level and still holds the previous statement, so it has to be reset before
		' anything is appended.
		cmd = " "
		
		cmd = cmd & "Alter table event_type " 
		
		' Value 3 skips the whole block, so no SQL is built past the table name and no ODBC call
		' is made.
		If ctype_Renamed = 3 Then
		Else
			If ctype_Renamed = 1 Then 'check constraint 
				' Each branch that adds a named constraint first appends str_nocheck, whose text
				' comes from module state.
				cmd = cmd & str_nocheck
				
				' For ctype 1, cmd becomes " Alter table event_type " plus str_nocheck, then "
				' CONSTRAINT ck_event_type_actv CHECK (table_actv in ('Y','N')) ", then paren, so
				' table_actv accepts only 'Y' or 'N'.
				cmd = cmd & " CONSTRAINT ck_event_type_actv CHECK (table_actv in ('Y','N')) "
				' paren ends the check statement, while the primary-key branch ends with paren2,
				' so the two closings can differ.
				cmd = cmd & paren
			ElseIf ctype_Renamed = 6 Then 'pk constraint
				cmd = cmd & str_nocheck
				
				' The key covers table_code alone, and str_nonclustered sits between "primary key"
				' and the column list, so that string decides the index kind.
				cmd = cmd & " constraint pk_event_type primary key " & str_nonclustered & " (table_code) " 
				cmd = cmd & paren2
			ElseIf ctype_Renamed = 2 Then 'default value constraint
				' When checked, each default is a named constraint written as "DEFAULT (...) for
				' column". Otherwise all defaults go in one unnamed MODIFY column list.
				If Form1.DefInstance.Option1(3).Checked = True Then
					cmd = cmd & str_nocheck
					
					' Every clause except the last ends with a comma, so adding or dropping a
					' column means moving that comma too.
					cmd = cmd & " CONSTRAINT df_event_type_type DEFAULT (' ') for table_type,"
					cmd = cmd & " CONSTRAINT df_event_type_amt1 DEFAULT (0) for table_amt1,"
					cmd = cmd & " CONSTRAINT df_event_type_amt2 DEFAULT (0) for table_amt2,"
					' The four group columns mgp1, mgp2, agp1 and agp2 all get the same numeric
					' default, both here and in the MODIFY branch.
					cmd = cmd & " CONSTRAINT df_event_type_mgp1 DEFAULT (67108863) for table_mgp1,"
					cmd = cmd & " CONSTRAINT df_event_type_mgp2 DEFAULT (67108863) for table_mgp2,"
					cmd = cmd & " CONSTRAINT df_event_type_agp1 DEFAULT (67108863) for table_agp1,"
					cmd = cmd & " CONSTRAINT df_event_type_agp2 DEFAULT (67108863) for table_agp2,"
					' The date and user defaults are whatever expressions str_df_date and
					' str_df_user hold, placed inside the parentheses as they are.
					cmd = cmd & " CONSTRAINT df_event_type_date DEFAULT (" & str_df_date & ") for table_date,"
					cmd = cmd & " CONSTRAINT df_event_type_user DEFAULT (" & str_df_user & ") for table_user,"
					cmd = cmd & " CONSTRAINT df_event_type_ugrp DEFAULT (' ') for table_ugrp,"
					' 'N' falls inside the 'Y'/'N' set that the ctype 1 check allows, so new rows
					' pass that check.
					cmd = cmd & " CONSTRAINT df_event_type_actv DEFAULT ('N') for table_actv"
				Else
					' This one opening parenthesis is closed only by the final table_actv line.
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
					cmd = cmd & " table_actv DEFAULT ('N') )"
				End If
			End If
			
			' DoEvents lets the form handle pending messages before the blocking execute call.
			System.Windows.Forms.Application.DoEvents()
			
			' SQLExecDirect runs the text with Len(cmd) as its length. An SQL_ERROR result is
			' passed to DescribeError with both the connection and statement handles.
			If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call DescribeError(ghdbc, ghstmt)
			Else 
				' SQL_CLOSE closes the cursor so ghstmt can take the next statement. The return
				' value goes to the shared retcode and is not checked here.
				retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
			End If
		End If
	End Function
	
	''' <summary>
	''' Builds the same statements as the event_type function but for expense_type, so a change to
	''' the shared column layout has to be repeated in each of these functions.
	''' </summary>
	Public Function expense_type_constraints(ByRef ctype_Renamed As Short) As Short

		cmd = " "
		
		cmd = cmd & "Alter table expense_type " 
		
		If ctype_Renamed = 3 Then
		Else
			If ctype_Renamed = 1 Then 'check constraint 
				cmd = cmd & str_nocheck
				
				cmd = cmd & " CONSTRAINT ck_expense_type_actv CHECK (table_actv in ('Y','N')) "
				cmd = cmd & paren
			ElseIf ctype_Renamed = 6 Then 'pk constraint
				cmd = cmd & str_nocheck
				
				' As for every table here, the key is table_code alone, named after this table.
				cmd = cmd & " constraint pk_expense_type primary key " & str_nonclustered & " (table_code) " 
				cmd = cmd & paren2
			ElseIf ctype_Renamed = 2 Then 'default value constraint
				If Form1.DefInstance.Option1(3).Checked = True Then
					cmd = cmd & str_nocheck
					
					cmd = cmd & " CONSTRAINT df_expense_type_type DEFAULT (' ') for table_type,"
					cmd = cmd & " CONSTRAINT df_expense_type_amt1 DEFAULT (0) for table_amt1,"
					cmd = cmd & " CONSTRAINT df_expense_type_amt2 DEFAULT (0) for table_amt2,"
					cmd = cmd & " CONSTRAINT df_expense_type_mgp1 DEFAULT (67108863) for table_mgp1,"
					cmd = cmd & " CONSTRAINT df_expense_type_mgp2 DEFAULT (67108863) for table_mgp2,"
					cmd = cmd & " CONSTRAINT df_expense_type_agp1 DEFAULT (67108863) for table_agp1,"
					cmd = cmd & " CONSTRAINT df_expense_type_agp2 DEFAULT (67108863) for table_agp2,"
					cmd = cmd & " CONSTRAINT df_expense_type_date DEFAULT (" & str_df_date & ") for table_date,"
					cmd = cmd & " CONSTRAINT df_expense_type_user DEFAULT (" & str_df_user & ") for table_user,"
					cmd = cmd & " CONSTRAINT df_expense_type_ugrp DEFAULT (' ') for table_ugrp,"
					' This last clause has no trailing comma, which keeps the list valid.
					cmd = cmd & " CONSTRAINT df_expense_type_actv DEFAULT ('N') for table_actv"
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
					cmd = cmd & " table_actv DEFAULT ('N') )"
				End If
			End If
			
			System.Windows.Forms.Application.DoEvents()
			
			' Uses the same error path: on SQL_ERROR the statement handle is described, not
			' closed.
			If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call DescribeError(ghdbc, ghstmt)
			Else 
				retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
			End If
		End If
	End Function
	
	''' <summary>
	''' Targets success_rating with the same ctype values. The constraint names carry the
	''' success_rating prefix, so they stay distinct from the other tables' names.
	''' </summary>
	Public Function success_rating_constraints(ByRef ctype_Renamed As Short) As Short

		cmd = " "
		
		cmd = cmd & "Alter table success_rating " 
		
		If ctype_Renamed = 3 Then
		Else
			If ctype_Renamed = 1 Then 'check constraint 
				cmd = cmd & str_nocheck
				
				cmd = cmd & " CONSTRAINT ck_success_rating_actv CHECK (table_actv in ('Y','N')) "
				cmd = cmd & paren
			ElseIf ctype_Renamed = 6 Then 'pk constraint
				cmd = cmd & str_nocheck
				
				cmd = cmd & " constraint pk_success_rating primary key " & str_nonclustered & " (table_code) " 
				cmd = cmd & paren2
			ElseIf ctype_Renamed = 2 Then 'default value constraint
				' Option1(3) is read when the call runs, so the syntax can change between calls if
				' the checkbox changes.
				If Form1.DefInstance.Option1(3).Checked = True Then
					cmd = cmd & str_nocheck
					
					cmd = cmd & " CONSTRAINT df_success_rating_type DEFAULT (' ') for table_type,"
					cmd = cmd & " CONSTRAINT df_success_rating_amt1 DEFAULT (0) for table_amt1,"
					cmd = cmd & " CONSTRAINT df_success_rating_amt2 DEFAULT (0) for table_amt2,"
					cmd = cmd & " CONSTRAINT df_success_rating_mgp1 DEFAULT (67108863) for table_mgp1,"
					cmd = cmd & " CONSTRAINT df_success_rating_mgp2 DEFAULT (67108863) for table_mgp2,"
					cmd = cmd & " CONSTRAINT df_success_rating_agp1 DEFAULT (67108863) for table_agp1,"
					cmd = cmd & " CONSTRAINT df_success_rating_agp2 DEFAULT (67108863) for table_agp2,"
					cmd = cmd & " CONSTRAINT df_success_rating_date DEFAULT (" & str_df_date & ") for table_date,"
					cmd = cmd & " CONSTRAINT df_success_rating_user DEFAULT (" & str_df_user & ") for table_user,"
					cmd = cmd & " CONSTRAINT df_success_rating_ugrp DEFAULT (' ') for table_ugrp,"
					cmd = cmd & " CONSTRAINT df_success_rating_actv DEFAULT ('N') for table_actv"
				Else
					' The MODIFY form has no constraint names, so nothing table-specific appears
					' in it apart from the ALTER TABLE target.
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
					cmd = cmd & " table_actv DEFAULT ('N') )"
				End If
			End If
			
			System.Windows.Forms.Application.DoEvents()
			
			' Runs only after cmd is fully built, since the one string holds the whole statement.
			If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call DescribeError(ghdbc, ghstmt)
			Else 
				retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
			End If
		End If
	End Function
	
	''' <summary>
	''' Targets organizer_type. The clause choice and the execute step match the functions above
	''' line for line.
	''' </summary>
	Public Function organizer_type_constraints(ByRef ctype_Renamed As Short) As Short

		cmd = " "
		
		cmd = cmd & "Alter table organizer_type " 
		
		If ctype_Renamed = 3 Then
		Else
			If ctype_Renamed = 1 Then 'check constraint 
				cmd = cmd & str_nocheck
				
				cmd = cmd & " CONSTRAINT ck_organizer_type_actv CHECK (table_actv in ('Y','N')) "
				cmd = cmd & paren
			ElseIf ctype_Renamed = 6 Then 'pk constraint
				cmd = cmd & str_nocheck
				
				cmd = cmd & " constraint pk_organizer_type primary key " & str_nonclustered & " (table_code) " 
				' Uses paren2 here, as in every primary-key branch, not the paren used after check
				' constraints.
				cmd = cmd & paren2
			ElseIf ctype_Renamed = 2 Then 'default value constraint
				If Form1.DefInstance.Option1(3).Checked = True Then
					cmd = cmd & str_nocheck
					
					cmd = cmd & " CONSTRAINT df_organizer_type_type DEFAULT (' ') for table_type,"
					cmd = cmd & " CONSTRAINT df_organizer_type_amt1 DEFAULT (0) for table_amt1,"
					cmd = cmd & " CONSTRAINT df_organizer_type_amt2 DEFAULT (0) for table_amt2,"
					cmd = cmd & " CONSTRAINT df_organizer_type_mgp1 DEFAULT (67108863) for table_mgp1,"
					cmd = cmd & " CONSTRAINT df_organizer_type_mgp2 DEFAULT (67108863) for table_mgp2,"
					cmd = cmd & " CONSTRAINT df_organizer_type_agp1 DEFAULT (67108863) for table_agp1,"
					cmd = cmd & " CONSTRAINT df_organizer_type_agp2 DEFAULT (67108863) for table_agp2,"
					cmd = cmd & " CONSTRAINT df_organizer_type_date DEFAULT (" & str_df_date & ") for table_date,"
					cmd = cmd & " CONSTRAINT df_organizer_type_user DEFAULT (" & str_df_user & ") for table_user,"
					cmd = cmd & " CONSTRAINT df_organizer_type_ugrp DEFAULT (' ') for table_ugrp,"
					cmd = cmd & " CONSTRAINT df_organizer_type_actv DEFAULT ('N') for table_actv"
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
					cmd = cmd & " table_actv DEFAULT ('N') )"
				End If
			End If
			
			System.Windows.Forms.Application.DoEvents()
			
			If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				' Reports the failure but does not stop the caller, which gets the function's
				' return value either way.
				Call DescribeError(ghdbc, ghstmt)
			Else 
				retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
			End If
		End If
	End Function
	
	''' <summary>
	''' Targets other_lookup, which shares the same table_ columns, so the same defaults and check
	''' apply.
	''' </summary>
	Public Function other_lookup_constraints(ByRef ctype_Renamed As Short) As Short

		cmd = " "
		
		cmd = cmd & "Alter table other_lookup " 
		
		If ctype_Renamed = 3 Then
		Else
			If ctype_Renamed = 1 Then 'check constraint 
				cmd = cmd & str_nocheck
				
				' The check limits table_actv to 'Y' or 'N', matching the 'N' default set by ctype
				' 2.
				cmd = cmd & " CONSTRAINT ck_other_lookup_actv CHECK (table_actv in ('Y','N')) "
				cmd = cmd & paren
			ElseIf ctype_Renamed = 6 Then 'pk constraint
				cmd = cmd & str_nocheck
				
				cmd = cmd & " constraint pk_other_lookup primary key " & str_nonclustered & " (table_code) " 
				cmd = cmd & paren2
			ElseIf ctype_Renamed = 2 Then 'default value constraint
				If Form1.DefInstance.Option1(3).Checked = True Then
					cmd = cmd & str_nocheck
					
					cmd = cmd & " CONSTRAINT df_other_lookup_type DEFAULT (' ') for table_type,"
					cmd = cmd & " CONSTRAINT df_other_lookup_amt1 DEFAULT (0) for table_amt1,"
					cmd = cmd & " CONSTRAINT df_other_lookup_amt2 DEFAULT (0) for table_amt2,"
					cmd = cmd & " CONSTRAINT df_other_lookup_mgp1 DEFAULT (67108863) for table_mgp1,"
					cmd = cmd & " CONSTRAINT df_other_lookup_mgp2 DEFAULT (67108863) for table_mgp2,"
					cmd = cmd & " CONSTRAINT df_other_lookup_agp1 DEFAULT (67108863) for table_agp1,"
					cmd = cmd & " CONSTRAINT df_other_lookup_agp2 DEFAULT (67108863) for table_agp2,"
					cmd = cmd & " CONSTRAINT df_other_lookup_date DEFAULT (" & str_df_date & ") for table_date,"
					cmd = cmd & " CONSTRAINT df_other_lookup_user DEFAULT (" & str_df_user & ") for table_user,"
					cmd = cmd & " CONSTRAINT df_other_lookup_ugrp DEFAULT (' ') for table_ugrp,"
					cmd = cmd & " CONSTRAINT df_other_lookup_actv DEFAULT ('N') for table_actv"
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
					cmd = cmd & " table_actv DEFAULT ('N') )"
				End If
			End If
			
			System.Windows.Forms.Application.DoEvents()
			
			If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call DescribeError(ghdbc, ghstmt)
			Else 
				' The cursor is closed only after a run that did not return SQL_ERROR.
				retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
			End If
		End If
	End Function
	
	''' <summary>
	''' Targets activity_type in the same way. Value 3 again leaves the table unchanged.
	''' </summary>
	Public Function activity_type_constraints(ByRef ctype_Renamed As Short) As Short

		cmd = " "
		
		cmd = cmd & "Alter table activity_type " 
		
		If ctype_Renamed = 3 Then
		Else
			If ctype_Renamed = 1 Then 'check constraint 
				cmd = cmd & str_nocheck
				
				cmd = cmd & " CONSTRAINT ck_activity_type_actv CHECK (table_actv in ('Y','N')) "
				cmd = cmd & paren
			ElseIf ctype_Renamed = 6 Then 'pk constraint
				cmd = cmd & str_nocheck
				
				cmd = cmd & " constraint pk_activity_type primary key " & str_nonclustered & " (table_code) " 
				cmd = cmd & paren2
			ElseIf ctype_Renamed = 2 Then 'default value constraint
				' The same checkbox decides the syntax for this table as for the other five.
				If Form1.DefInstance.Option1(3).Checked = True Then
					cmd = cmd & str_nocheck
					
					cmd = cmd & " CONSTRAINT df_activity_type_type DEFAULT (' ') for table_type,"
					cmd = cmd & " CONSTRAINT df_activity_type_amt1 DEFAULT (0) for table_amt1,"
					cmd = cmd & " CONSTRAINT df_activity_type_amt2 DEFAULT (0) for table_amt2,"
					cmd = cmd & " CONSTRAINT df_activity_type_mgp1 DEFAULT (67108863) for table_mgp1,"
					cmd = cmd & " CONSTRAINT df_activity_type_mgp2 DEFAULT (67108863) for table_mgp2,"
					cmd = cmd & " CONSTRAINT df_activity_type_agp1 DEFAULT (67108863) for table_agp1,"
					cmd = cmd & " CONSTRAINT df_activity_type_agp2 DEFAULT (67108863) for table_agp2,"
					cmd = cmd & " CONSTRAINT df_activity_type_date DEFAULT (" & str_df_date & ") for table_date,"
					cmd = cmd & " CONSTRAINT df_activity_type_user DEFAULT (" & str_df_user & ") for table_user,"
					cmd = cmd & " CONSTRAINT df_activity_type_ugrp DEFAULT (' ') for table_ugrp,"
					cmd = cmd & " CONSTRAINT df_activity_type_actv DEFAULT ('N') for table_actv"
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
					cmd = cmd & " table_actv DEFAULT ('N') )"
				End If
			End If
			
			System.Windows.Forms.Application.DoEvents()
			
			If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call DescribeError(ghdbc, ghstmt)
			Else 
				' Frees the cursor so that the next call, on any of these tables, can reuse
				' ghstmt.
				retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
			End If
		End If
	End Function
End Module
