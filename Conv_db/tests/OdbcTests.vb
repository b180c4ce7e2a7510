Option Strict Off
Option Explicit On
Imports System.IO

''' <summary>
''' The ODBC layer as File > Start uses it, against the database stand-in (stubs/odbc: start-db.sh,
''' then env.sh): the data-source dialog is answered by the prompt plug-in with DSNPROMPT_DSN.
''' Errors are logged only, to a temporary file opened as the program's fnum2.
''' </summary>
Public Class OdbcTests
	Implements IDisposable

	Private ReadOnly logPath As String = Path.GetTempFileName()

	''' <summary>Connects as mnuStart_Click does, with the data source the dialog answers with.</summary>
	Private Sub Connect(ByVal dsn As String, Optional ByVal oracle As Boolean = False)
		Environment.SetEnvironmentVariable("DSNPROMPT_DSN", dsn)
		Dim f As Form1 = OpenForm()
		If oracle Then f._Option1_2.Checked = True
		f._Option2_1.Checked = True
		createtables1.errcnt = 0
		OpenProgramLog(logPath)
		InitializeDatabaseConnection()
		ghstmt = InitializeStatementHandle(ghdbc)
		ghstmt2 = InitializeStatementHandle(ghdbc2)
	End Sub

	''' <summary>Frees the handles as Start_it's Ending does.</summary>
	Private Sub Disconnect()
		SQLFreeStmt(ghstmt, 1)
		SQLDisconnect(ghdbc)
		SQLFreeConnect(ghdbc)
		SQLFreeStmt(ghstmt2, 1)
		SQLDisconnect(ghdbc2)
		SQLFreeConnect(ghdbc2)
		SQLFreeEnv(ghenv)
	End Sub

	Public Sub Dispose() Implements IDisposable.Dispose
		Disconnect()
		CloseProgramFiles()
		File.Delete(logPath)
	End Sub

	<Fact>
	Public Sub StartConnectsThroughTheDataSourceDialogAsTheLoginItChecks()
		Connect("mill")
		Assert.StartsWith("DSN=mill;", gsConnectString.Value)
		Assert.Contains("UID=sa;", gsConnectString.Value)
		Assert.NotEqual(0, ghstmt)
		Assert.NotEqual(0, ghstmt2)
		Disconnect()

		Connect("millora", oracle:=True)
		Assert.Contains("UID=MILLORA;", gsConnectString.Value)
		Assert.NotEqual(0, ghstmt2)
	End Sub

	<Fact>
	Public Sub CheckforcolumnFindsSpsUrlOnlyInA79Database()
		Connect("mill")
		Assert.True(checkforcolumn("sps_url", "sysinfo"))
		Disconnect()

		Connect("mill78")
		Assert.False(checkforcolumn("sps_url", "sysinfo"))
		Assert.True(checkforcolumn("version", "sysinfo"))
		Assert.Equal(0, createtables1.errcnt)
	End Sub

	<Fact>
	Public Sub ARejectedStatementIsLoggedWithTheServersStateAndMessage()
		Connect("mill")
		Dim groups As String = "", permissions As String = ""
		' The stand-in's server reads the # of user_id# as an operator.
		get_all_groups_pending("", groups, permissions)
		Assert.Equal(1, createtables1.errcnt)
		CloseProgramFiles()
		Assert.Contains("1 - 42601 - ERROR: syntax error at or near ""=""", File.ReadAllText(logPath))
	End Sub
End Class
