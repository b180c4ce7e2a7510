Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Partial Module common
	Function checkforcolumn(ByRef columnname As String, ByRef tablename As String) As Boolean
		'========================================================================
		'    Function Name: checkforcolumn
		'            Input: column name and table name
		'           Output: true - if column exists
		'                     false - column does not exist
		'========================================================================
		Dim cbvalue As Integer
		Dim buf As String
		
		buf = Space(256)
		'get ready to check table
		
		checkforcolumn = False
		PrintLine(fnum2, "Check for column " & Trim(columnname) & " in table " & Trim(tablename) & " for create/modify")
		Form1.DefInstance.lblStatus.Text = "Check for column " & Trim(columnname) & " in table " & Trim(tablename) & " for create/modify"
		Form1.DefInstance.Refresh()
		If Form1.DefInstance.Option1(3).Checked = True Then
			cmd = "select COLUMN_NAME from INFORMATION_SCHEMA.COLUMNS "
			cmd = cmd & "where TABLE_NAME = '" & Replace(Trim(tablename), "'", "''") & "'"
			cmd = cmd & " and COLUMN_NAME = '" & Replace(Trim(columnname), "'", "''") & "'"
		Else
			cmd = "select COLUMN_NAME from ALL_COL_COMMENTS "
			cmd = cmd & "where TABLE_NAME = '" & Replace(UCase(Trim(tablename)), "'", "''") & "'"
			cmd = cmd & " and COLUMN_NAME = '" & Replace(UCase(Trim(columnname)), "'", "''") & "'"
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
					'make the api call to get the data from the column
					'only get data when we are positioned on a row of data
					retcode = ODBC32.SQLGetData(ghstmt, 1, 1, buf, 256, cbvalue)
					If retcode <> ODBC32.SQL_SUCCESS Then
						DescribeError(ghdbc, ghstmt)
					End If
					If UCase(StripNullStrings(buf)) = UCase(columnname) Then
						checkforcolumn = True
						retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
						Exit Function
					End If
				End If
			Loop
			retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
		End If
	End Function
End Module
