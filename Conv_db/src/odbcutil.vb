Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
''' <summary>
''' Module-level handles and connection strings here are shared by every caller, so one environment
''' and two connections serve the whole program.
''' </summary>
Module odbcutil
	
	'*****************************************************************************
	'* O D B C U T I L - ODBC-specific utilities for ODBC-Based Applications
	'*****************************************************************************
	
	'------------------------------------------------------------------------------
	' WARNING! Do not change the name of this file!!!!
	'------------------------------------------------------------------------------
	
	Public Const MAX_DATA_BUFFER As Short = 255
	''' <summary>
	''' Size of the single read buffer in GetODBCWorkString; a column value longer than this is cut
	''' to this length.
	''' </summary>
	Public Const MAX_LONG_DATA_BUFFER As Short = 4096
	
	
	'------------------------------------------------------------------------------
	' Array of stuff needed to generate parameter lists.
	'------------------------------------------------------------------------------
	Public Structure ODBCArrayType
		Dim nCDataType As Short 'Temporary Variable for C DataType for parameters
		Dim nSQLDataType As Short 'Temporary Variable for SQL DataType for parameters
		Dim nPrecision As Short 'Temporary Variable for Precision
		Dim nScale As Short 'Temporary Variable for Scale
		Dim vVariableValue As Object 'Temporary VAriable for holding variable Value for parameters
	End Structure
	
	'------------------------------------------------------------------------------
	' It is highly recomended that you use the following constants for calculating
	' precision and scale for decimal data in your apps:
	' For calculations, you should consult your database documentation
	'------------------------------------------------------------------------------
	Public Const SQL_MAX_DECIMAL_SCALE As Short = 4
	Public Const SQL_MAX_DECIMAL_PRECISION As Short = 15
	
	Public aParmList() As ODBCArrayType
	
	Public Declare Function GetFocus Lib "user32"  () As Integer
	Public Declare Function GetParent Lib "user32"  (ByVal hWnd As Integer) As Integer
	Public gsDataSourceName As String
	Public gsUserName As String
	Public gsPassword As String
	Public gsDatabase As String
	Public gsConnectString As New VB6.FixedLengthString(255)
	''' <summary>
	''' Fixed-length strings are padded with spaces to 255 characters, which is why the completed
	''' connect string is trimmed before reuse.
	''' </summary>
	Public gsResultString As New VB6.FixedLengthString(255)
	Public Const SBufferLen As Short = 256
	Public ghenv As Integer 'environment handle
	Public ghdbc As Integer 'connection handle
	Public ghdbc2 As Integer 'connection handle
	Public ghstmt As Integer
	Public ghstmt2 As Integer
	
	'------------------------------------------------------------------------------
	' Function StripNullStrings - given a zero-length terminated string, strips
	' all stuff after the NULL and returns the resulting string
	'------------------------------------------------------------------------------
	Function StripNullStrings(ByRef sStuff As String) As String
		
		' The caller's string is passed ByRef, so it is trimmed in place as well as returned.
		Dim i As Short
		
		i = InStr(sStuff, vbNullChar)
		If i > 1 Then
			sStuff = Left(sStuff, i - 1)
		End If
		
		StripNullStrings = sStuff
		
	End Function
	
	'------------------------------------------------------------------------------
	' Function GetODBCWorkString - extracts a string as either Long or short Data
	'    PARAMETERS:
	'       HDBC - database connection handle
	'       hstmt - recordSet handle
	'       i - column number to use for SQLGetData
	'    RETURNS:
	'       the object's contents as a string
	'
	'------------------------------------------------------------------------------
	Public Function GetODBCWorkString(ByRef HDBC As Integer, ByRef hstmt As Integer, ByRef i As Short) As String
		
		Dim BufferSize, nFetchedDataLen As Integer
		Dim nSQLDataType, retcode, nDecimalDigits, nDataTypeSigned As Short
		Dim OdbcWorkString As String
		Dim GetDataText As New VB6.FixedLengthString(MAX_LONG_DATA_BUFFER)
		
		'First we must find out what sort of data this is that we are retrieving
		retcode = SQLDescribeCol(hstmt, i, GetDataText.Value, Len(GetDataText.Value), 4096, nSQLDataType, nFetchedDataLen, nDecimalDigits, nDataTypeSigned)
		If retcode Then
			DescribeError(HDBC, hstmt)
			' A failure returns the literal text "Null", while a NULL column returns "", so
			' callers can tell the two apart.
			GetODBCWorkString = "Null"
			Exit Function
		End If
		
		'---------------------------------------------------------------------------
		' Do a dummy-retrieve of the property value to get its lenght.
		' In ODBC, it is not possible to preallocate a string buffer
		' for use later. SQLDescribeCol only returns the length of string-data
		' types. For all other types you do not know how much buffer space to allocate
		' to hold the acutal data.
		'---------------------------------------------------------------------------
		
		GetDataText.Value = Space(0)
		' A single SQLGetData call is made, so the result never holds more than one 4096-character
		' buffer.
		retcode = SQLGetData(hstmt, i, 1, GetDataText.Value, MAX_LONG_DATA_BUFFER, BufferSize)
		'---------------------------------------------------------------------------
		' When we use SQL_C_CHAR as our format, an extra byte is added for the null
		' terminator. Therefore we know that we have extra data if the data length
		' is greater than our buffer size minus 2. If it IS longer than this size,
		' we must begin appending it a buffer at a time until we have it all - to
		' create a fixed-size buffer that is longer than BufferSize, just declare
		' BufferSize as a variable and then declare the variable string to that length
		'---------------------------------------------------------------------------
		
		Select Case retcode
			' 0 is SQL_SUCCESS and 1 is SQL_SUCCESS_WITH_INFO, which includes a value truncated to
			' the buffer.
			Case 0, 1
			'---------------------------------------------------------
			'success - continue after select.
			'---------------------------------------------------------
			Case Else
			DescribeError(HDBC, hstmt)
			GetODBCWorkString = "Null"
			Exit Function
		End Select
		
		'---------------------------------------------------------------------------
		' if we reach here then we have the first part of the data
		'---------------------------------------------------------------------------
		If BufferSize = -1 Then
			OdbcWorkString = "" 'This is NULL data
		Else
			' When the value was truncated, BufferSize exceeds the buffer length and Left returns
			' the whole buffer.
			OdbcWorkString = Left(GetDataText.Value, BufferSize)
		End If
		
		
		' Types not listed here, such as character columns, pass through unformatted apart from
		' the trailing trim.
		Select Case nSQLDataType
			Case SQL_INTEGER 'Integer Types
			' The sections are positive;negative;zero;null, so "12.7" becomes "13" and "-3" stays
			' "-3".
			If OdbcWorkString <> "" Then OdbcWorkString = VB6.Format(OdbcWorkString, "0;-0;0;#")
			Case SQL_NUMERIC
			If OdbcWorkString <> "" Then
				If nDecimalDigits Then
					' Any nonzero scale gives exactly two decimals in the current locale, so
					' "1.2345" becomes "1.23" and "1234.5" becomes "1234.50".
					OdbcWorkString = VB6.Format(OdbcWorkString, "0.00;-0.00;0.00;#")
				Else
					OdbcWorkString = VB6.Format(OdbcWorkString, "0;-0;0;#")
				End If
			End If
			Case SQL_DECIMAL
			If OdbcWorkString <> "" Then
				If nDecimalDigits Then
					OdbcWorkString = VB6.Format(OdbcWorkString, "0.00;-0.00;0.00;#")
				Else
					OdbcWorkString = VB6.Format(OdbcWorkString, "0;-0;0;#")
				End If
			End If
			Case SQL_DOUBLE
			If OdbcWorkString <> "" Then
				If nDecimalDigits Then
					OdbcWorkString = VB6.Format(OdbcWorkString, "0.00;-0.00;0.00;#")
				Else
					OdbcWorkString = VB6.Format(OdbcWorkString, "0;-0;0;#")
				End If
			End If
			Case SQL_SMALLINT
			If OdbcWorkString <> "" Then OdbcWorkString = VB6.Format(OdbcWorkString, "0;-0;0;#")
			Case SQL_FLOAT 'Floating Numeric Types
			If OdbcWorkString <> "" Then
				If nDecimalDigits Then
					OdbcWorkString = VB6.Format(OdbcWorkString, "0.00;-0.00;0.00;#")
				Else
					OdbcWorkString = VB6.Format(OdbcWorkString, "0;-0;0;#")
				End If
			End If
			Case SQL_TIMESTAMP 'Date Types
			If OdbcWorkString <> "" Then
				' Takes characters 6-7 as month, 9-10 as day and 1-4 as year, giving mm/dd/yyyy
				' and dropping any time part.
				OdbcWorkString = Mid(OdbcWorkString, 6, 2) & "/" & Mid(OdbcWorkString, 9, 2) & "/" & Left(OdbcWorkString, 4)
			End If
			' This date is returned as an empty value.
			If OdbcWorkString = "01/01/1900" Then OdbcWorkString = ""
		End Select
		' Removes the trailing blanks that fixed-width character columns carry.
		GetODBCWorkString = RTrim(OdbcWorkString)
	End Function
	
	'------------------------------------------------------------------------------
	' Sub waitcursor - changes the watch cursor on or off
	'    PARAMETERS:
	'       Pointer State - true for hourglass on - FALSE for pointer off.
	'------------------------------------------------------------------------------
	Public Sub waitcursor(ByRef PointerState As Short)
		
		' True converts to -1, so only -1 turns the wait cursor on; any other value, including 1,
		' restores the default.
		If PointerState = True Then
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		Else
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		End If
		
	End Sub
	
	'------------------------------------------------------------------------------
	' Sub DescribeError - generates an error message based on the ODBC information
	'    PARAMETERS:
	'      HDBC - database connection handle
	'      hstmt - statement handle
	' NOTES:
	'    This routine will cycle through the errors in the diagnostic error
	'    stack and report each error as a standard Visual Basic error
	'------------------------------------------------------------------------------
	Public Sub DescribeError(ByVal HDBC As Integer, ByVal hstmt As Integer)
		
		
		Dim ErrorMessageText As New VB6.FixedLengthString(1024)
		Dim pcbErrorMessage As Short
		Dim fErrorType As Integer
		Dim retcode As Short
		Dim szSqlState As New VB6.FixedLengthString(16)
		
		Do 
			
			' The driver is told the message buffer is 256 characters long even though it holds
			' 1024, so longer messages are cut.
			retcode = SQLError(0, HDBC, hstmt, szSqlState.Value, fErrorType, ErrorMessageText.Value, SBufferLen, pcbErrorMessage)
			
			' These native error numbers end the loop before anything is shown, logged or counted,
			' and later records are not read.
			If fErrorType = 1244 Or fErrorType = 2289 Or fErrorType = 3621 Or fErrorType = 1432 Or fErrorType = 942 Then
				Exit Do
			End If
			
			' Only the first five characters are compared because the state buffer is padded to
			' 16.
			If fErrorType = 0 And Mid(szSqlState.Value, 1, 5) = "08S01" Then
				MsgBox("Communication link failure (08S01) - Program will end.")
				Form1.DefInstance.Close()
			End If
			
			If retcode = 0 Or retcode = 1 Then
				If pcbErrorMessage = 0 Then
					' Mode 1 logs silently; any other mode also shows a message box. Both paths
					' write to file number fnum2, so that file must be open.
					If createtables1.errormode = 1 Then
						PrintLine(CShort(createtables1.fnum2), "Error -- No error information available")
						createtables1.errcnt = CShort(createtables1.errcnt + 1)
					Else
						MsgBox("Error -- No error information available", MsgBoxStyle.OkOnly, "SQL Error")
						PrintLine(CShort(createtables1.fnum2), "Error -- No error information available")
						createtables1.errcnt = CShort(createtables1.errcnt + 1)
					End If
				Else 'Print error message
					' Native error 1708 is neither shown, logged nor counted.
					If fErrorType <> 1708 Then
						If createtables1.errormode = 1 Then
							' Entries take the form "native error - SQLSTATE - message".
							PrintLine(CShort(createtables1.fnum2), VB6.Format(fErrorType, "") & " - " & StripNullStrings(szSqlState.Value) & " - " & Left(ErrorMessageText.Value, CInt(pcbErrorMessage)))
							createtables1.errcnt = CShort(createtables1.errcnt + 1)
						Else
							MsgBox(VB6.Format(fErrorType, "") & " - " & StripNullStrings(szSqlState.Value) & " - " & Left(ErrorMessageText.Value, CInt(pcbErrorMessage)), MsgBoxStyle.OkOnly, "SQL Error")
							PrintLine(CShort(createtables1.fnum2), VB6.Format(fErrorType, "") & " - " & StripNullStrings(szSqlState.Value) & " - " & Left(ErrorMessageText.Value, CInt(pcbErrorMessage)))
							createtables1.errcnt = CShort(createtables1.errcnt + 1)
						End If
					End If
				End If
			End If
		Loop Until retcode <> 0
		
	End Sub
	
	'------------------------------------------------------------------------------
	' Function InitializeDatabaseConnection - establishes database and ODBC
	' shared memory connection handles
	'------------------------------------------------------------------------------
	Public Sub InitializeDatabaseConnection()
		' VB runtime errors in this routine are ignored and execution continues with the next
		' line.
		On Error Resume Next
		
		Dim retcode, nDummy As Short
		
		'---------------------------------------------------------------------------
		' allocate an ODBC to Microsoft Access connection-handle and get a general
		' environment pointer
		'---------------------------------------------------------------------------
		retcode = SQLAllocEnv(ghenv)
		
		' Without an environment handle the program ends at once.
		If retcode Then
			DescribeError(ghenv, 0)
			End
		End If
		
		' An empty connect string with SQL_DRIVER_COMPLETE makes the driver manager prompt for a
		' data source, using Form1 as the dialog's parent.
		gsConnectString.Value = ""
		
		'---------------------------------------------------------------------------
		' allocate a database connection ODBC connection handle
		'---------------------------------------------------------------------------
		retcode = SQLAllocConnect(ghenv, ghdbc)
		If retcode Then
			DescribeError(ghdbc, 0)
			Exit Sub
		End If
		
		retcode = SQLAllocConnect(ghenv, ghdbc2)
		If retcode Then
			DescribeError(ghdbc2, 0)
			Exit Sub
		End If
		
		'---------------------------------------------------------------------------
		' set txn isolation mode to serializable and establish a database connection
		' using our generic subroutine
		'---------------------------------------------------------------------------
		nDummy = 8
		retcode = SQLSetConnectnumOption(ghdbc, SQL_TXN_ISOLATION, nDummy)
		' nDummy is overwritten here with the length of the completed connect string.
		retcode = SQLDriverConnect(ghdbc, Form1.DefInstance.Handle.ToInt32, gsConnectString.Value, Len(gsConnectString.Value), gsResultString.Value, Len(gsResultString.Value), nDummy, SQL_DRIVER_COMPLETE)
		Application.DoEvents()
		' The completed string must be saved before the second connect, so both connections open
		' the same data source.
		gsConnectString.Value = Trim(gsResultString.Value)
		
		' 100 is SQL_NO_DATA, returned when the user cancels the dialog; -1 is SQL_ERROR.
		If retcode = 100 Or retcode = -1 Then
			MsgBox("ODBC Logon failed.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "ODBC Encapsulation")
			retcode = SQLFreeConnect(ghdbc)
			retcode = SQLFreeEnv(ghenv)
			' Callers can test for zero handles to see that no connection exists.
			ghdbc = 0
			ghenv = 0
			Exit Sub
		End If
		retcode = SQLDriverConnect(ghdbc2, Form1.DefInstance.Handle.ToInt32, gsConnectString.Value, Len(gsConnectString.Value), gsResultString.Value, Len(gsResultString.Value), nDummy, SQL_DRIVER_COMPLETE)
		Application.DoEvents()
		
		If retcode = 100 Or retcode = -1 Then
			MsgBox("ODBC Logon failed.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "ODBC Encapsulation")
			retcode = SQLFreeConnect(ghdbc)
			retcode = SQLFreeConnect(ghdbc2)
			retcode = SQLFreeEnv(ghenv)
			ghdbc = 0
			ghenv = 0
			Exit Sub
		Else
		End If
	End Sub
	
	''' <summary>
	''' Undoes InitializeDatabaseConnection: both connections are disconnected and freed, then the
	''' environment.
	''' </summary>
	Public Sub CloseDatabaseConnection()
		Dim retcode As Short
		retcode = SQLDisconnect(ghdbc)
		retcode = SQLFreeConnect(ghdbc)
		retcode = SQLDisconnect(ghdbc2)
		retcode = SQLFreeConnect(ghdbc2)
		retcode = SQLFreeEnv(ghenv)
	End Sub
	
	''' <summary>
	''' The parameter shadows the module-level ghdbc, so the handle passed in is used, not the
	''' global one.
	''' </summary>
	Public Function InitializeStatementHandle(ByRef ghdbc As Integer) As Integer
		
		Dim hstmt As Integer
		Dim rc As Short
		
		hstmt = 0
		
		rc = SQLAllocStmt(ghdbc, hstmt)
		
		' The result stays 0 unless allocation succeeds, so 0 signals failure.
		If Not rc = SQL_SUCCESS And Not rc = SQL_SUCCESS_WITH_INFO Then
			DescribeError(ghdbc, hstmt)
		Else
			InitializeStatementHandle = hstmt
		End If
	End Function
	
End Module
