Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Module common
	
	Function checkforconstraint(ByRef constraintname As String, ByRef tablename As String) As Boolean
		'========================================================================
		'    Function Name: checkforconstraint
		'            Input: constraint name and table name
		'           Output: true - if constraint exists
		'                     false - constraint does not exist
		'========================================================================
		Dim cbvalue As Integer
		Dim buf As New VB6.FixedLengthString(256)
		Dim colnum As Short
		Dim bindparm(256) As Object
		
		'get ready to check table
		
		checkforconstraint = False
		
		' Option1(3) selects SQL Server; otherwise the Oracle dictionary is queried, where
		' unquoted names are stored in upper case, hence the UCase on that side. Quotes are
		' doubled so a name containing an apostrophe stays inside its literal.
		If Form1.DefInstance.Option1(3).Checked = True Then
			cmd = "select CONSTRAINT_NAME from INFORMATION_SCHEMA.TABLE_CONSTRAINTS "
			cmd = cmd & " where  TABLE_NAME = '" & Replace(Trim(tablename), "'", "''") & "'"
			cmd = cmd & " and CONSTRAINT_NAME = '" & Replace(Trim(constraintname), "'", "''") & "'"
		Else
			cmd = "select CONSTRAINT_NAME from ALL_CONSTRAINTS "
			cmd = cmd & " where  TABLE_NAME = '" & Replace(UCase(Trim(tablename)), "'", "''") & "'"
			cmd = cmd & " and CONSTRAINT_NAME = '" & Replace(UCase(Trim(constraintname)), "'", "''") & "'"
		End If
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = ODBC32.SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			Do
				'make the api call for the next row of data
				retcode = ODBC32.SQLFetch(ghstmt)
				'check if we reach end of file
				If retcode = ODBC32.SQL_NO_DATA Then
					' A SQL_NO_DATA only ends the current result set. The loop stops only when
					' SQLMoreResults also reports SQL_NO_DATA, so a statement returning several
					' sets is read to the end.
					retcode = ODBC32.SQLMoreResults(ghstmt) 'must add this to close out the cursor
					If retcode = ODBC32.SQL_NO_DATA Then
						Exit Do
					End If
				Else
					' A fetch error ends the loop without a report. The cursor is still closed
					' after the loop and the result stays False.
					If retcode = ODBC32.SQL_ERROR Then
						Exit Do
					End If
					'make the api call to get the data from the column
					'only get data when we are positioned on a row of data
					buf.Value = New String(Microsoft.VisualBasic.ChrW(0), colnum)
					retcode = ODBC32.SQLGetData(ghstmt, 1, 1, buf.Value, 256, cbvalue)
					' A failed read is reported, but the buffer is still compared below.
					If retcode <> ODBC32.SQL_SUCCESS Then
						DescribeError(ghdbc, ghstmt)
					End If
					Dim cu_tabschm As String = StripNullStrings(buf.Value)
					If UCase(cu_tabschm) = UCase(constraintname) Then
						checkforconstraint = True
						' The cursor on the shared ghstmt is closed before the early return, so
						' the next routine can execute on the same handle.
						retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
						Exit Function
					End If
				End If
			Loop
			retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
		End If
	End Function
	
	Function checkforindex(ByRef indexname As String, ByRef tablename As String) As Boolean
		'========================================================================
		'    Function Name: checkforindex
		'            Input: index name and table name
		'           Output: true - if index exists
		'                     false - index does not exist
		'========================================================================
		Dim cbvalue As Integer
		Dim buf As New VB6.FixedLengthString(256)
		Dim colnum As Short
		Dim bindparm(256) As Object
		
		'get ready to check table
		
		checkforindex = False
		
		If Form1.DefInstance.Option1(3).Checked = True Then
			' Neither query filters on tablename, so an index of this name on any table returns
			' True.
			cmd = "select name from sysindexes "
			cmd = cmd & " where name = '" & Replace(Trim(indexname), "'", "''") & "'"
		Else
			cmd = "select INDEX_NAME from ALL_INDEXES "
			cmd = cmd & "where INDEX_NAME = '" & Replace(UCase(Trim(indexname)), "'", "''") & "'"
		End If
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = ODBC32.SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			Do
				'make the api call for the next row of data
				retcode = ODBC32.SQLFetch(ghstmt)
				'check if we reach end of file
				If retcode = ODBC32.SQL_NO_DATA Then
					retcode = ODBC32.SQLMoreResults(ghstmt) 'must add this to close out the cursor
					If retcode = ODBC32.SQL_NO_DATA Then
						Exit Do
					End If
				Else
					If retcode = ODBC32.SQL_ERROR Then
						Exit Do
					End If
					'make the api call to get the data from the column
					'only get data when we are positioned on a row of data
					buf.Value = New String(Microsoft.VisualBasic.ChrW(0), colnum)
					retcode = ODBC32.SQLGetData(ghstmt, 1, 1, buf.Value, 256, cbvalue)
					If retcode <> ODBC32.SQL_SUCCESS Then
						DescribeError(ghdbc, ghstmt)
					End If
					Dim cu_tabschm As String = StripNullStrings(buf.Value)
					If UCase(cu_tabschm) = UCase(indexname) Then
						checkforindex = True
						retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
						Exit Function
					End If
				End If
			Loop
			retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
		End If
	End Function
	
	''' <summary>
	''' Only the Oracle ALL_TAB_COLUMNS view is queried; Option1(3) is not checked here. It returns
	''' False when no row matches.
	''' </summary>
	Function checknullable(ByRef columnname As String, ByRef tablename As String) As Boolean
		'========================================================================
		'    Function Name: checknullable
		'            Input: column name and table name
		'           Output: nullable indicator
		'========================================================================
		Dim cbvalue As Integer
		Dim buf As New VB6.FixedLengthString(256)
		Dim colnum As Short
		
		'get ready to check table
		
		checknullable = False
		cmd = "select NULLABLE from ALL_TAB_COLUMNS "
		cmd = cmd & " where TABLE_NAME = '" & Replace(UCase(Trim(tablename)), "'", "''") & "' and COLUMN_NAME = '" & Replace(UCase(Trim(columnname)), "'", "''") & "'"
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = ODBC32.SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			Do
				'make the api call for the next row of data
				retcode = ODBC32.SQLFetch(ghstmt)
				'check if we reach end of file
				If retcode = ODBC32.SQL_NO_DATA Then
					retcode = ODBC32.SQLMoreResults(ghstmt) 'must add this to close out the cursor
					If retcode = ODBC32.SQL_NO_DATA Then
						Exit Do
					End If
				Else
					If retcode = ODBC32.SQL_ERROR Then
						Exit Do
					End If
					'make the api call to get the data from the column
					'only get data when we are positioned on a row of data
					buf.Value = New String(Microsoft.VisualBasic.ChrW(0), colnum)
					retcode = ODBC32.SQLGetData(ghstmt, 1, 1, buf.Value, 256, cbvalue)
					If retcode <> ODBC32.SQL_SUCCESS Then
						DescribeError(ghdbc, ghstmt)
					End If
					Dim cu_tabschm As String = StripNullStrings(buf.Value)
					' Only "Y" counts as nullable. "N", an empty value or a missing column all
					' give False.
					If UCase(cu_tabschm) = "Y" Then
						checknullable = True
						retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
						Exit Function
					End If
				End If
			Loop
			retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
		End If
	End Function
	
	Function checkforcolumn_millreports(ByRef columnname As String, ByRef tablename As String) As Boolean
		'========================================================================
		'    Function Name: checkforcolumn_millreports
		'            Input: column name and table name
		'           Output: true - if column exists
		'                     false - column does not exist
		'========================================================================
		Dim cbvalue As Integer
		Dim buf As New VB6.FixedLengthString(256)
		Dim colnum As Integer
		
		'get ready to check table
		
		checkforcolumn_millreports = False
		' PrintLine needs file number fnum2 to be open already, or it throws.
		PrintLine(fnum2, "Check for millreports column " & Trim(columnname) & " in table " & Trim(tablename) & " for create/modify")
		Form1.DefInstance.lblStatus.Text = "Check for millreports column " & Trim(columnname) & " in table " & Trim(tablename) & " for create/modify"
		If Form1.DefInstance.Option1(3).Checked = True Then
			' The three-part name reads millreports' catalog whatever database the connection is
			' using. The Oracle branch is the same as in checkforcolumn.
			cmd = "select COLUMN_NAME from millreports.INFORMATION_SCHEMA.COLUMNS "
			cmd = cmd & "where TABLE_NAME = '" & Replace(Trim(tablename), "'", "''") & "'"
			cmd = cmd & " and COLUMN_NAME = '" & Replace(Trim(columnname), "'", "''") & "'"
		Else
			cmd = "select COLUMN_NAME from ALL_COL_COMMENTS "
			cmd = cmd & "where TABLE_NAME = '" & Replace(UCase(Trim(tablename)), "'", "''") & "'"
			cmd = cmd & " and COLUMN_NAME = '" & Replace(UCase(Trim(columnname)), "'", "''") & "'"
		End If
		' Lets the form repaint the status label before the possibly slow database call.
		Application.DoEvents()
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = ODBC32.SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			Do
				'make the api call for the next row of data
				retcode = ODBC32.SQLFetch(ghstmt)
				'check if we reach end of file
				If retcode = ODBC32.SQL_NO_DATA Then
					retcode = ODBC32.SQLMoreResults(ghstmt) 'must add this to close out the cursor
					If retcode = ODBC32.SQL_NO_DATA Then
						Exit Do
					End If
				Else
					If retcode = ODBC32.SQL_ERROR Then
						Exit Do
					End If
					'make the api call to get the data from the column
					'only get data when we are positioned on a row of data
					buf.Value = New String(Microsoft.VisualBasic.ChrW(0), colnum)
					retcode = ODBC32.SQLGetData(ghstmt, 1, 1, buf.Value, 256, cbvalue)
					If retcode <> ODBC32.SQL_SUCCESS Then
						DescribeError(ghdbc, ghstmt)
					End If
					Dim cu_tabschm As String = StripNullStrings(buf.Value)
					If UCase(cu_tabschm) = UCase(columnname) Then
						checkforcolumn_millreports = True
						retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
						Exit Function
					End If
				End If
			Loop
			retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
		End If
	End Function
	
	''' <summary>
	''' contype is "K" (primary/unique key), "F" (foreign key), "D" (default) or "C" (check). Any
	''' other value shows no status and, on Oracle, leaves the statement without a type condition.
	''' </summary>
	Sub drop_constraints(ByRef tablename As String, ByRef contype As String)
		'========================================================================
		'    Function Name: drop_constraints
		'            Input: table name and constraint type
		'    Calls Routines: DescribeError
		'========================================================================
		Dim cbvalue As Integer
		Dim buf As New VB6.FixedLengthString(256)
		Dim colnum As Short
		' Holds indexes 0 to 256. A 258th constraint name raises an IndexOutOfRangeException.
		Dim cons_array(256) As String
		Dim x, cu_size As Short
		Dim cu_type, cu_scale As Short
		Dim cu_prec As Integer
		Dim cu_null As Short
		Dim ss As Short
		
		'get ready to drop constraints
		Form1.DefInstance.Refresh()
		Select Case contype
			Case "K"
				Form1.DefInstance.lblStatus.Text = "Drop Primary/Unique Key " & Trim(tablename)
			Case "F"
				Form1.DefInstance.lblStatus.Text = "Drop Foreign Key " & Trim(tablename)
			Case "D"
				Form1.DefInstance.lblStatus.Text = "Drop Default Constraints " & Trim(tablename)
			Case "C"
				Form1.DefInstance.lblStatus.Text = "Drop Check Constraints " & Trim(tablename)
		End Select
		If Form1.DefInstance.Option1(3).Checked = True Then
			' Tables whose names start with report_ or express_reports, except report_groups, are
			' looked up in millreports. The USE stays in effect on the connection after this sub
			' returns.
			If (LCase(Mid(tablename, 1, 7)) = "report_" Or LCase(Mid(tablename, 1, 15)) = "express_reports") And tablename <> "report_groups" Then
				cmd = "use millreports"
				Application.DoEvents()
				If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then
					DescribeError(ghdbc, ghstmt)
					Exit Sub
				End If
				retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
			End If
			' sp_helpconstraint runs only when object_id finds a matching sysobjects row, so a
			' missing table yields no result set instead of an error.
			cmd = "if exists (select * from sysobjects where id = object_id('" & Replace(tablename, "'", "''") & "') "
			cmd = cmd & " and sysstat & 0xf = 3)"
			cmd = cmd & " exec sp_helpconstraint " & Trim(tablename)
		Else
			'If there are no default constraints, skip this table
			If contype = "D" Then
				Exit Sub
			End If
			cmd = "select Constraint_Name from USER_CONSTRAINTS"
			cmd = cmd & " where Table_Name ='" & Replace(UCase(tablename), "'", "''") & "'"
			cmd = cmd & "   and Constraint_Type "
			Select Case contype
				Case "C"
					' Oracle also stores NOT NULL as type C. The CK_ prefix limits the drop to
					' check constraints with that naming.
					cmd = cmd & " = 'C' and substr(Constraint_Name,1,3) = 'CK_'"
				Case "F"
					' Oracle marks foreign keys as type R (referential).
					cmd = cmd & " = 'R'"
				Case "K"
					' P is primary key and U is unique.
					cmd = cmd & " in ('P','U')"
			End Select
		End If
		Application.DoEvents()
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = ODBC32.SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			Do
				'make the api call for the next row of data
				retcode = ODBC32.SQLFetch(ghstmt)
				'check if we reach end of file
				If retcode = ODBC32.SQL_NO_DATA Then
					retcode = ODBC32.SQLMoreResults(ghstmt) 'must add this to close out the cursor
					If retcode = ODBC32.SQL_NO_DATA Then
						Exit Do
					End If
				Else
					If retcode = ODBC32.SQL_ERROR Then
						Exit Do
					End If
					buf.Value = New String(Microsoft.VisualBasic.ChrW(0), colnum)
					' sp_helpconstraint returns several result sets. Only the one whose first
					' column is named exactly "constraint_type" lists constraints, and rows of
					' other sets are skipped. On Oracle every row is taken.
					retcode = ODBC32.SQLDescribeCol(ghstmt, 1, buf.Value, 256, cu_size, cu_type, cu_prec, cu_scale, cu_null)
					If retcode <> ODBC32.SQL_SUCCESS Then
						DescribeError(ghdbc, ghstmt)
					End If
					If StripNullStrings(buf.Value) = "constraint_type" Or Not Form1.DefInstance.Option1(3).Checked Then
						If Form1.DefInstance.Option1(3).Checked Then
							buf.Value = New String(Microsoft.VisualBasic.ChrW(0), colnum)
							retcode = ODBC32.SQLGetData(ghstmt, 1, 1, buf.Value, 256, cbvalue)
							If retcode = ODBC32.SQL_ERROR Then
								DescribeError(ghdbc, ghstmt)
							End If
							' The kind is matched by the leading text of constraint_type. "K"
							' accepts either a PRIMARY KEY or a UNIQUE prefix.
							Select Case contype
								Case "F"
									If UCase(Mid(StripNullStrings(buf.Value), 1, 11)) <> "FOREIGN KEY" Then
										' Skips this row and fetches the next one.
										GoTo getnext
									End If
								Case "C"
									If UCase(Mid(StripNullStrings(buf.Value), 1, 5)) <> "CHECK" Then
										GoTo getnext
									End If
								Case "D"
									If UCase(Mid(StripNullStrings(buf.Value), 1, 7)) <> "DEFAULT" Then
										GoTo getnext
									End If
								Case "K"
									If UCase(Mid(StripNullStrings(buf.Value), 1, 11)) <> "PRIMARY KEY" And UCase(Mid(StripNullStrings(buf.Value), 1, 6)) <> "UNIQUE" Then
										GoTo getnext
									End If
							End Select
							'make the api call to get the data from the column
							'only get data when we are positioned on a row of data
							buf.Value = New String(Microsoft.VisualBasic.ChrW(0), colnum)
							' In this result set, column 2 holds the constraint name.
							retcode = ODBC32.SQLGetData(ghstmt, 2, 1, buf.Value, 256, cbvalue)
							If retcode <> ODBC32.SQL_SUCCESS Then
								DescribeError(ghdbc, ghstmt)
							End If
							cons_array(x) = StripNullStrings(buf.Value)
							x = x + 1
						Else
							buf.Value = New String(Microsoft.VisualBasic.ChrW(0), colnum)
							retcode = ODBC32.SQLGetData(ghstmt, 1, 1, buf.Value, 256, cbvalue)
							If retcode <> ODBC32.SQL_SUCCESS Then
								DescribeError(ghdbc, ghstmt)
							End If
							cons_array(x) = StripNullStrings(buf.Value)
							x = x + 1
						End If
					End If
				End If
getnext:
			Loop
			' The names are collected first and the cursor is closed before any ALTER TABLE,
			' because the drops run on the same ghstmt.
			retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
			' With no matching constraints x is 0 and nothing is dropped.
			For ss = 0 To x - 1
				cmd = "Alter table " & tablename 'drop the constraint
				cmd = cmd & " drop constraint " & cons_array(ss)
				Application.DoEvents()
				retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
				If retcode = ODBC32.SQL_ERROR Then
					DescribeError(ghdbc, ghstmt)
					' The first failed drop stops the sub, so any later constraints in the list
					' stay in place.
					Exit Sub
				End If
			Next
			retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
		End If
	End Sub
	
	''' <summary>
	''' flag "Y" also drops the Oracle sequence seq_&lt;table&gt;. On SQL Server the flag is not
	''' used.
	''' </summary>
	Sub droptables(ByRef tablename As String, ByRef flag As String)
		'========================================================================
		'    Function Name: droptables
		'            Input: table name and flag for identity table or not
		'    Calls Routines: DescribeError
		'========================================================================
		Dim sqlserver As Boolean = True
		Dim mssql As Boolean
		mssql = Form1.DefInstance.Option1(3).Checked
		' On Oracle the table, the sequence and the public synonym are dropped in turn. A failure
		' is reported but does not stop the next step.
		If Not mssql Then
			'drop the table
			cmd = "drop table " & tablename
			Application.DoEvents()
			retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
			If retcode = ODBC32.SQL_ERROR Then
				DescribeError(ghdbc, ghstmt)
			End If
			retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
			If flag = "Y" Then
				'drop the sequence
				cmd = "drop sequence seq_" & Trim(tablename)
				Application.DoEvents()
				retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
				If retcode = ODBC32.SQL_ERROR Then
					DescribeError(ghdbc, ghstmt)
				End If
				retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
			End If
			'drop the public synonym
			cmd = "drop public synonym " & Trim(tablename)
			Application.DoEvents()
			retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
			If retcode = ODBC32.SQL_ERROR Then
				DescribeError(ghdbc, ghstmt)
			End If
			retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
		Else
			If mssql = sqlserver Then
				' The table is dropped only when object_id finds a matching sysobjects row, so a
				' missing table is skipped without an error.
				cmd = "if exists (select * from sysobjects where id = object_id('" & Replace(tablename, "'", "''") & "') "
				cmd = cmd & " and sysstat & 0xf = 3)"
				cmd = cmd & "    drop table " & tablename
				Application.DoEvents()
				retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
				If retcode = ODBC32.SQL_ERROR Then
					DescribeError(ghdbc, ghstmt)
				End If
				retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
			End If
		End If
	End Sub
End Module
