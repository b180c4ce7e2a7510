Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices
Imports System.Text

''' <summary>
''' The ODBC API as the programs call it (odbc32.dll; Mono maps it to unixODBC's libodbc.so.2).
''' The callers keep every handle in a 32-bit Integer, while the driver manager's handles are
''' pointers, so each handle is given a small Integer number here and looked up on each call
''' (0 stays the null handle). Character buffers come back as a Declare's ByRef String does.
''' </summary>
Public Class ODBC32

	Public Const SQL_SUCCESS As Short = 0
	Public Const SQL_SUCCESS_WITH_INFO As Short = 1
	''' <summary>
	''' Both names carry 100, so callers that test SQL_NO_DATA_FOUND after SQLFetch and code that
	''' tests SQL_NO_DATA see the same end-of-rows code.
	''' </summary>
	Public Const SQL_NO_DATA As Short = 100
	Public Const SQL_NO_DATA_FOUND As Short = 100
	Public Const SQL_ERROR As Short = -1
	Public Const SQL_INVALID_HANDLE As Short = -2
	''' <summary>
	''' Every wrapper that sends a string passes SQL_NTS in place of a length, so the driver
	''' measures the text up to the NUL that Bytes appends, and the callers' own length arguments
	''' have no effect.
	''' </summary>
	Public Const SQL_NTS As Integer = -3
	''' <summary>
	''' SQL_CLOSE ends a statement's open cursor but keeps the handle for the next statement, while
	''' SQL_DROP frees the handle and its number.
	''' </summary>
	Public Const SQL_CLOSE As Short = 0
	Public Const SQL_DROP As Short = 1
	Public Const SQL_C_CHAR As Short = 1
	Public Const SQL_VARCHAR As Short = 12
	Public Const SQL_PARAM_INPUT As Short = 1
	Public Const SQL_DRIVER_NOPROMPT As Short = 0
	Public Const SQL_DRIVER_COMPLETE As Short = 1
	Public Const SQL_TXN_ISOLATION As Short = 108
	Public Const SQL_NUMERIC As Short = 2
	Public Const SQL_DECIMAL As Short = 3
	Public Const SQL_INTEGER As Short = 4
	Public Const SQL_SMALLINT As Short = 5
	Public Const SQL_FLOAT As Short = 6
	Public Const SQL_DOUBLE As Short = 8
	Public Const SQL_TIMESTAMP As Short = 11

	''' <summary>
	''' Mirrors the Short return-code constants above, with the same values.
	''' </summary>
	Public Enum RETCODE As Short
		SQL_SUCCESS = 0
		SQL_SUCCESS_WITH_INFO = 1
		SQL_NO_DATA = 100
		SQL_ERROR = -1
		SQL_INVALID_HANDLE = -2
	End Enum

	''' <summary>
	''' STMT and SQL_USE_OPT repeat the SQLFreeStmt options with identical values, and SQLFreeStmt
	''' below compares against SQL_USE_OPT.SQL_RESET_PARAMS.
	''' </summary>
	Public Enum STMT As Short
		SQL_CLOSE = 0
		SQL_DROP = 1
		SQL_UNBIND = 2
		SQL_RESET_PARAMS = 3
	End Enum

	Public Enum SQL_USE_OPT As Short
		SQL_CLOSE = 0
		SQL_DROP = 1
		SQL_UNBIND = 2
		SQL_RESET_PARAMS = 3
	End Enum

	''' <summary>
	''' Handles are declared as IntPtr so they keep their full pointer width, and text goes in and
	''' out as Byte() so the wrappers choose the UTF-8 encoding and the NUL termination themselves.
	''' </summary>
	Private Declare Ansi Function NativeAllocEnv Lib "odbc32.dll" Alias "SQLAllocEnv" (ByRef henv As IntPtr) As Short
	Private Declare Ansi Function NativeAllocConnect Lib "odbc32.dll" Alias "SQLAllocConnect" (ByVal henv As IntPtr, ByRef hdbc As IntPtr) As Short
	Private Declare Ansi Function NativeAllocStmt Lib "odbc32.dll" Alias "SQLAllocStmt" (ByVal hdbc As IntPtr, ByRef hstmt As IntPtr) As Short
	Private Declare Ansi Function NativeSetConnectOption Lib "odbc32.dll" Alias "SQLSetConnectOption" (ByVal hdbc As IntPtr, ByVal fOption As UShort, ByVal vParam As IntPtr) As Short
	Private Declare Ansi Function NativeDriverConnect Lib "odbc32.dll" Alias "SQLDriverConnect" (ByVal hdbc As IntPtr, ByVal hwnd As IntPtr, ByVal szConnStrIn As Byte(), ByVal cbConnStrIn As Short, ByVal szConnStrOut As Byte(), ByVal cbConnStrOutMax As Short, ByRef pcbConnStrOut As Short, ByVal fDriverCompletion As UShort) As Short
	Private Declare Ansi Function NativeExecDirect Lib "odbc32.dll" Alias "SQLExecDirect" (ByVal hstmt As IntPtr, ByVal szSqlStr As Byte(), ByVal cbSqlStr As Integer) As Short
	Private Declare Ansi Function NativeFetch Lib "odbc32.dll" Alias "SQLFetch" (ByVal hstmt As IntPtr) As Short
	Private Declare Ansi Function NativeMoreResults Lib "odbc32.dll" Alias "SQLMoreResults" (ByVal hstmt As IntPtr) As Short
	''' <summary>
	''' cbValueMax and pcbValue are pointer-sized here because the ODBC length type (SQLLEN) has the
	''' width of a pointer.
	''' </summary>
	Private Declare Ansi Function NativeGetData Lib "odbc32.dll" Alias "SQLGetData" (ByVal hstmt As IntPtr, ByVal icol As UShort, ByVal fCType As Short, ByVal rgbValue As Byte(), ByVal cbValueMax As IntPtr, ByRef pcbValue As IntPtr) As Short
	Private Declare Ansi Function NativeDescribeCol Lib "odbc32.dll" Alias "SQLDescribeCol" (ByVal hstmt As IntPtr, ByVal icol As UShort, ByVal szColName As Byte(), ByVal cbColNameMax As Short, ByRef pcbColName As Short, ByRef pfSqlType As Short, ByRef pcbColDef As IntPtr, ByRef pibScale As Short, ByRef pfNullable As Short) As Short
	Private Declare Ansi Function NativeGetInfo Lib "odbc32.dll" Alias "SQLGetInfo" (ByVal hdbc As IntPtr, ByVal fInfoType As UShort, ByVal rgbInfoValue As Byte(), ByVal cbInfoValueMax As Short, ByRef pcbInfoValue As Short) As Short
	Private Declare Ansi Function NativeError Lib "odbc32.dll" Alias "SQLError" (ByVal henv As IntPtr, ByVal hdbc As IntPtr, ByVal hstmt As IntPtr, ByVal szSqlState As Byte(), ByRef pfNativeError As Integer, ByVal szErrorMsg As Byte(), ByVal cbErrorMsgMax As Short, ByRef pcbErrorMsg As Short) As Short
	Private Declare Ansi Function NativeBindParameter Lib "odbc32.dll" Alias "SQLBindParameter" (ByVal hstmt As IntPtr, ByVal ipar As UShort, ByVal fParamType As Short, ByVal fCType As Short, ByVal fSqlType As Short, ByVal cbColDef As IntPtr, ByVal ibScale As Short, ByVal rgbValue As IntPtr, ByVal cbValueMax As IntPtr, ByVal pcbValue As IntPtr) As Short
	Private Declare Ansi Function NativeFreeStmt Lib "odbc32.dll" Alias "SQLFreeStmt" (ByVal hstmt As IntPtr, ByVal fOption As UShort) As Short
	Private Declare Ansi Function NativeDisconnect Lib "odbc32.dll" Alias "SQLDisconnect" (ByVal hdbc As IntPtr) As Short
	Private Declare Ansi Function NativeFreeConnect Lib "odbc32.dll" Alias "SQLFreeConnect" (ByVal hdbc As IntPtr) As Short
	Private Declare Ansi Function NativeFreeEnv Lib "odbc32.dll" Alias "SQLFreeEnv" (ByVal henv As IntPtr) As Short

	' Handle number -> driver manager handle; number 0 is the null handle.
	Private Shared ReadOnly HandleTable As New Dictionary(Of Integer, IntPtr)
	''' <summary>
	''' Numbers only count up and are never handed out again, so a number whose handle was freed
	''' maps to no handle rather than to a newer one.
	''' </summary>
	Private Shared NextHandle As Integer = 0

	''' <summary>
	''' A failed allocation leaves a null pointer, which becomes number 0, so callers can test the
	''' handle for 0. For example, the first environment, connection and statement become 1, 2 and
	''' 3.
	''' </summary>
	Private Shared Function AddHandle(ByVal h As IntPtr) As Integer
		If h = IntPtr.Zero Then Return 0
		NextHandle += 1
		HandleTable(NextHandle) = h
		Return NextHandle
	End Function

	''' <summary>
	''' Returns IntPtr.Zero for 0 or for any number not in the table. ODBC answers a null handle
	''' with SQL_INVALID_HANDLE.
	''' </summary>
	Private Shared Function H(ByVal number As Integer) As IntPtr
		Dim p As IntPtr
		If HandleTable.TryGetValue(number, p) Then Return p
		Return IntPtr.Zero
	End Function

	''' <summary>
	''' SQL_SUCCESS_WITH_INFO counts as success, so a handle freed with a warning is still removed
	''' from the table.
	''' </summary>
	Private Shared Function Succeeded(ByVal rc As Short) As Boolean
		Return rc = SQL_SUCCESS Or rc = SQL_SUCCESS_WITH_INFO
	End Function

	''' <summary>
	''' Nothing is treated as an empty string, and a NUL is appended, so "07" becomes 3 bytes.
	''' </summary>
	Private Shared Function Bytes(ByVal s As String) As Byte()
		Return Encoding.UTF8.GetBytes(If(s, "") & vbNullChar)
	End Function

	' The text of a NUL-terminated buffer.
	Private Shared Function Text(ByVal buffer As Byte()) As String
		' Decoding stops at the first NUL, or at the end of the buffer if there is none.
		Dim n As Integer = Array.IndexOf(buffer, CByte(0))
		If n < 0 Then n = buffer.Length
		Return Encoding.UTF8.GetString(buffer, 0, n)
	End Function

	' A ByRef String buffer is handed on as a Declare does it: the caller's text, in room for at
	' least cbMax bytes, and back as a string of the caller's length holding what the call wrote,
	' with its terminating NUL, followed by the rest of the caller's text (hence StripNullStrings).
	Private Shared Function InBuffer(ByVal s As String, ByVal cbMax As Integer) As Byte()
		Dim textBytes As Byte() = Encoding.UTF8.GetBytes(If(s, ""))
		' The buffer is the larger of cbMax and the caller's text plus one byte. For example, 256
		' NULs with cbMax 256 give a 257-byte buffer, so the caller's text always fits with room
		' for a terminator.
		Dim buffer(Math.Max(cbMax, textBytes.Length + 1) - 1) As Byte
		textBytes.CopyTo(buffer, 0)
		Return buffer
	End Function

	''' <summary>
	''' The result always has the caller's length. For example, with caller text "XXXXXXXX" and a
	''' driver that wrote "AB", the result is "AB" &amp; NUL &amp; "XXXXX". An empty caller string
	''' gets nothing back.
	''' </summary>
	Private Shared Function OutText(ByVal buffer As Byte(), ByVal s As String) As String
		s = If(s, "")
		Dim written As String = Text(buffer) & vbNullChar
		If written.Length < s.Length Then written &= s.Substring(written.Length)
		Return written.Substring(0, s.Length)
	End Function

	Public Shared Function SQLAllocEnv(ByRef henv As Integer) As Short
		Dim p As IntPtr
		SQLAllocEnv = NativeAllocEnv(p)
		' A failed allocation leaves henv as 0, and the native return code is passed on unchanged.
		henv = AddHandle(p)
	End Function

	Public Shared Function SQLAllocConnect(ByVal henv As Integer, ByRef hdbc As Integer) As Short
		Dim p As IntPtr
		SQLAllocConnect = NativeAllocConnect(H(henv), p)
		hdbc = AddHandle(p)
	End Function

	Public Shared Function SQLAllocStmt(ByVal hdbc As Integer, ByRef hstmt As Integer) As Short
		Dim p As IntPtr
		SQLAllocStmt = NativeAllocStmt(H(hdbc), p)
		hstmt = AddHandle(p)
	End Function

	Public Shared Function SQLSetConnectnumOption(ByVal hdbc As Integer, ByVal fOption As Short, ByVal vParam As Integer) As Short
		' The Integer option value is widened to a pointer-sized argument, as the native call
		' expects.
		Return NativeSetConnectOption(H(hdbc), CUShort(fOption), New IntPtr(vParam))
	End Function

	' unixODBC takes a window handle as a pointer to its ODBCINSTWND (char szUI[FILENAME_MAX]; HWND hWnd)
	' and reads the prompt plug-in's name from it, so the caller's window is handed on in one, with
	' szUI empty (the plug-in named by ODBCINSTUI is used).
	Private Const FILENAME_MAX As Integer = 4096

	' The connect string goes in up to its trailing blanks (a fixed-length string is padded).
	Public Shared Function SQLDriverConnect(ByVal hdbc As Integer, ByVal hwnd As Integer, ByVal szConnStrIn As String, ByVal cbConnStrIn As Short, ByRef szConnStrOut As String, ByVal cbConnStrOutMax As Short, ByRef pcbConnStrOut As Short, ByVal fDriverCompletion As Short) As Short
		Dim outBuffer As Byte() = InBuffer(szConnStrOut, cbConnStrOutMax)
		Dim window As IntPtr = IntPtr.Zero
		' With no window, a null pointer is passed, and no block is allocated or freed.
		If hwnd <> 0 Then
			window = Marshal.AllocHGlobal(FILENAME_MAX + IntPtr.Size)
			Marshal.Copy(New Byte(FILENAME_MAX - 1) {}, 0, window, FILENAME_MAX)
			Marshal.WriteIntPtr(window, FILENAME_MAX, New IntPtr(hwnd))
		End If
		' Finally releases the block even if the native call throws.
		Try
			' RTrim removes the padding of a fixed-length connect string before it is sent.
			SQLDriverConnect = NativeDriverConnect(H(hdbc), window, Bytes(RTrim(szConnStrIn)), SQL_NTS, outBuffer, cbConnStrOutMax, pcbConnStrOut, CUShort(fDriverCompletion))
		Finally
			If window <> IntPtr.Zero Then Marshal.FreeHGlobal(window)
		End Try
		' The completed connect string comes back in the caller's string at its original length,
		' so it is cut or padded as in OutText.
		szConnStrOut = OutText(outBuffer, szConnStrOut)
	End Function

	Public Shared Function SQLExecDirect(ByVal hstmt As Integer, ByVal szSqlStr As String, ByVal cbSqlStr As Integer) As Short
		' The statement text is copied and NUL-terminated on every call, and nothing of it is kept
		' after the call returns.
		Return NativeExecDirect(H(hstmt), Bytes(szSqlStr), SQL_NTS)
	End Function

	Public Shared Function SQLFetch(ByVal hstmt As Integer) As Short
		Return NativeFetch(H(hstmt))
	End Function

	Public Shared Function SQLMoreResults(ByVal hstmt As Integer) As Short
		Return NativeMoreResults(H(hstmt))
	End Function

	Public Shared Function SQLGetData(ByVal hstmt As Integer, ByVal icol As Integer, ByVal fCType As Short, ByRef rgbValue As String, ByVal cbValueMax As Integer, ByRef pcbValue As Integer) As Short
		Dim buffer As Byte() = InBuffer(rgbValue, cbValueMax)
		' The indicator starts from the caller's value. On return it holds the length the driver
		' reported, or SQL_NULL_DATA (-1) for a null column.
		Dim indicator As New IntPtr(pcbValue)
		' The driver is told the buffer holds cbValueMax bytes, so it writes no further even when
		' InBuffer made the buffer larger.
		SQLGetData = NativeGetData(H(hstmt), CUShort(icol), fCType, buffer, New IntPtr(cbValueMax), indicator)
		pcbValue = CInt(indicator.ToInt64())
		rgbValue = OutText(buffer, rgbValue)
	End Function

	Public Shared Function SQLDescribeCol(ByVal hstmt As Integer, ByVal icol As Integer, ByRef szColName As String, ByVal cbColNameMax As Integer, ByRef pcbColName As Short, ByRef pfSqlType As Short, ByRef pcbColDef As Integer, ByRef pibScale As Short, ByRef pfNullable As Short) As Short
		Dim buffer As Byte() = InBuffer(szColName, cbColNameMax)
		Dim colDef As New IntPtr(pcbColDef)
		' The name size is capped at Short.MaxValue because the native argument is a 16-bit size.
		' The reported column size is then capped to fit an Integer.
		SQLDescribeCol = NativeDescribeCol(H(hstmt), CUShort(icol), buffer, CShort(Math.Min(cbColNameMax, Short.MaxValue)), pcbColName, pfSqlType, colDef, pibScale, pfNullable)
		pcbColDef = CInt(Math.Min(colDef.ToInt64(), Integer.MaxValue))
		szColName = OutText(buffer, szColName)
	End Function

	''' <summary>SQLGetInfo for the information types that answer with a string.</summary>
	Public Shared Function SQLGetInfoString(ByVal hdbc As Integer, ByVal fInfoType As Short, ByRef rgbInfoValue As String, ByVal cbInfoValueMax As Short, ByRef pcbInfoValue As Short) As Short
		Dim buffer As Byte() = InBuffer(rgbInfoValue, cbInfoValueMax)
		SQLGetInfoString = NativeGetInfo(H(hdbc), CUShort(fInfoType), buffer, cbInfoValueMax, pcbInfoValue)
		rgbInfoValue = OutText(buffer, rgbInfoValue)
	End Function

	Public Shared Function SQLError(ByVal henv As Integer, ByVal hdbc As Integer, ByVal hstmt As Integer, ByRef szSqlState As String, ByRef pfNativeError As Integer, ByRef szErrorMsg As String, ByVal cbErrorMsgMax As Short, ByRef pcbErrorMsg As Short) As Short
		' A SQLSTATE is five characters plus a NUL, so the state buffer gets at least 6 bytes.
		Dim state As Byte() = InBuffer(szSqlState, 6)
		Dim message As Byte() = InBuffer(szErrorMsg, cbErrorMsgMax)
		SQLError = NativeError(H(henv), H(hdbc), H(hstmt), state, pfNativeError, message, cbErrorMsgMax, pcbErrorMsg)
		szSqlState = OutText(state, szSqlState)
		szErrorMsg = OutText(message, szErrorMsg)
	End Function

	' A bound parameter's value and length must stay in place until the statement runs: kept per
	' statement until its parameters are reset or it is dropped.
	Private Shared ReadOnly ParamBuffers As New Dictionary(Of Integer, List(Of IntPtr))

	''' <summary>Binds input parameter ipar (a ? in the statement) to a copy of a character value.</summary>
	Public Shared Function SQLBindParameter(ByVal hstmt As Integer, ByVal ipar As Short, ByVal rgbValue As String) As Short
		Dim data As Byte() = Bytes(rgbValue)
		' The value is copied into unmanaged memory because the driver reads it only when the
		' statement executes, after this call has returned.
		Dim buffer As IntPtr = Marshal.AllocHGlobal(data.Length)
		Dim indicator As IntPtr = Marshal.AllocHGlobal(IntPtr.Size)
		Marshal.Copy(data, 0, buffer, data.Length)
		' SQL_NTS in the indicator makes the driver read the value up to its NUL.
		Marshal.WriteIntPtr(indicator, New IntPtr(SQL_NTS))
		' Buffers are kept per statement number. Binding again on the same statement adds more
		' buffers, and they are all released together.
		If Not ParamBuffers.ContainsKey(hstmt) Then ParamBuffers(hstmt) = New List(Of IntPtr)
		ParamBuffers(hstmt).AddRange(New IntPtr() {buffer, indicator})
		' The column size is the text length without its NUL, at least 1. For example, "07" is
		' bound with size 2 and a 3-byte buffer, and an empty string gets size 1.
		Return NativeBindParameter(H(hstmt), CUShort(ipar), SQL_PARAM_INPUT, SQL_C_CHAR, SQL_VARCHAR, New IntPtr(Math.Max(data.Length - 1, 1)), 0, buffer, New IntPtr(data.Length), indicator)
	End Function

	Public Shared Function SQLFreeStmt(ByVal hstmt As Integer, ByVal fOption As Short) As Short
		SQLFreeStmt = NativeFreeStmt(H(hstmt), CUShort(fOption))
		' The parameter memory is released only for DROP or RESET_PARAMS, after the native call
		' and whatever it returned. SQL_CLOSE keeps the bindings.
		If (fOption = SQL_DROP Or fOption = SQL_USE_OPT.SQL_RESET_PARAMS) And ParamBuffers.ContainsKey(hstmt) Then
			ParamBuffers(hstmt).ForEach(AddressOf Marshal.FreeHGlobal)
			ParamBuffers.Remove(hstmt)
		End If
		' The number is forgotten only after a successful drop, so after a failed drop it still
		' refers to the same handle.
		If fOption = SQL_DROP And Succeeded(SQLFreeStmt) Then HandleTable.Remove(hstmt)
	End Function

	Public Shared Function SQLDisconnect(ByVal hdbc As Integer) As Short
		' Disconnecting keeps the connection's number valid, since only SQLFreeConnect removes it.
		Return NativeDisconnect(H(hdbc))
	End Function

	Public Shared Function SQLFreeConnect(ByVal hdbc As Integer) As Short
		SQLFreeConnect = NativeFreeConnect(H(hdbc))
		If Succeeded(SQLFreeConnect) Then HandleTable.Remove(hdbc)
	End Function

	Public Shared Function SQLFreeEnv(ByVal henv As Integer) As Short
		SQLFreeEnv = NativeFreeEnv(H(henv))
		' As with connections, the environment's number is removed only when the free succeeds.
		If Succeeded(SQLFreeEnv) Then HandleTable.Remove(henv)
	End Function
End Class
