' Builds database views through raw ODBC calls on the shared statement handle ghstmt, and handles
' the menu choice for the audit table group. For table number 2808, Create_sqlview first builds a
' view that lists relation pairs in both directions. It then returns for any table number of 90 or
' above. For lower numbers it drops and recreates a "_full" view over the table and grants access
' on it. After each statement runs, SQLFreeStmt frees ghstmt before the handle is used again.
Option Strict Off
Option Explicit On

Partial Friend Class Form1
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' tablename is passed ByRef, so the rename for table 25 below also changes the caller's
	''' variable.
	''' </summary>
	Public Sub Create_sqlview(ByRef tablename As String, ByRef tablenum As Short)
		
		' x is only ever True, so the ElseIf below matches exactly when useSqlServer is True.
		Dim x As Boolean
		x = True
		
		'*****************************************************
		'** special case for relationships, create 
		'*** an acceptable_relationships view
		'*****************************************************
		If tablenum = 2808 Then
			Dim useSqlServer As Boolean
			' When option button 3 is checked, the SQL Server branch runs; otherwise the CREATE OR
			' REPLACE form is used, which needs no separate drop.
			useSqlServer = DefInstance.Option1(3).Checked
			If useSqlServer = False Then
				cmd = "create or replace view acceptable_relationships AS" & vbLf
			ElseIf useSqlServer = x Then 
				' This branch has no CREATE OR REPLACE, so an existing view is found through
				' INFORMATION_SCHEMA and dropped first.
				cmd = "IF EXISTS (SELECT TABLE_NAME From INFORMATION_SCHEMA.VIEWS Where TABLE_NAME = 'acceptable_relationships')"
				cmd = cmd & " DROP VIEW acceptable_relationships"
				If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
					Call DescribeError(ghdbc, ghstmt)
				End If 
				retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
				cmd = "create view acceptable_relationships AS" & vbLf
			End If 
			cmd = cmd & " Select relp_key, relp_isa, relp_whose,table_val, relp_amt1," & vbLf
			cmd = cmd & " relp_amt2, relp_mgp1, relp_mgp2, relp_agp1, relp_agp2, relp_date, relp_user, relp_ugrp, relp_actv, relp_comm" & vbLf
			cmd = cmd & " FROM relation_pairs left join relationships on relp_whose = table_code" & vbLf
			cmd = cmd & " UNION" & vbLf
			' The second SELECT swaps relp_isa and relp_whose, so each pair appears from both
			' sides, and table_val comes from the swapped relp_whose column; UNION also removes
			' duplicate rows.
			cmd = cmd & " Select relp_key, relp_whose AS relp_isa, relp_isa AS relp_whose,table_val, relp_amt1," & vbLf
			cmd = cmd & " relp_amt2, relp_mgp1, relp_mgp2, relp_agp1, relp_agp2, relp_date, relp_user, relp_ugrp, relp_actv, relp_comm" & vbLf
			cmd = cmd & " FROM relation_pairs left join relationships on relp_isa = table_code"
			If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
				Call DescribeError(ghdbc, ghstmt)
			End If 
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		End If 
		
		'********************************************************
		If tablenum >= 90 Then Exit Sub
		'********************************************************
		
		lblStatus.Text = Trim(lstTablename.Items.Item(Membership.index).ToString) & " - create view"
		
		' Table 25 gets its view named national_full, but that view selects from the nationality
		' table.
		If tablenum = 25 Then
			tablename = "national"
		End If 
		
		'** drop view first
		cmd = "if exists (select * from sysobjects where id = object_id('" & Trim(tablename) & "_full') "
		cmd = cmd & " and OBJECTPROPERTY(id, 'IsView') = 1)"
		cmd = cmd & "   drop view " & Trim(tablename) & "_full"
		' DoEvents lets the form repaint the status label before the ODBC call blocks.
		System.Windows.Forms.Application.DoEvents()
		
		' The result of the drop is not checked; errors are reported only for the create and grant
		' steps.
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
		
		'*****************************************************
		'** now add the statement
		'*****************************************************
		cmd = "create view " & Trim(tablename) & "_full as"
		If tablenum = 25 Then
			cmd = cmd & " select * from nationality"
		Else
			cmd = cmd & " select * from " & Trim(tablename)
		End If 
		
		System.Windows.Forms.Application.DoEvents()
		
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If 
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
		'*****************************************************
		'** add the grant permissions
		'*****************************************************
		cmd = "  grant select,insert,update,delete on " & Trim(tablename) & "_full to mill"
		
		System.Windows.Forms.Application.DoEvents()
		
		' The grant gives full row access on the new view to mill.
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			Call DescribeError(ghdbc, ghstmt)
		End If 
		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		
	End Sub
	Private Sub lstTablename_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstTablename.SelectedIndexChanged
		
	End Sub
	
	Private Sub _Option1_2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option1_2.CheckedChanged
		
	End Sub
	
	Private Sub mnuaudit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaudit.Click
		' Clicking an audit item that is already checked does nothing, so the list is not
		' reloaded.
		If mnuaudit.Checked = True Then
			Exit Sub
		End If 
		
		' Loads list group 7, then unchecks every other group menu item so only audit stays
		' checked.
		Call load_listbox((7))
		mnuAll.Checked = False
		mnuEvents.Checked = False
		mnuprofiles.Checked = False
		mnuLookups.Checked = False
		mnuPending.Checked = False
		mnumembership.Checked = False
		mnucustom.Checked = False
		mnusystem.Checked = False
		mnuaudit.Checked = True
		mnuReport.Checked = False
		
		' Check boxes 7 and 13 are enabled each time the audit group is chosen.
		Check1(7).Enabled = True
		Check1(13).Enabled = True
		
	End Sub
	
	Private Sub Check2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check2.CheckedChanged
		
	End Sub
	
	Private Sub _Option1_3_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option1_3.CheckedChanged
		
		
	End Sub
End Class
