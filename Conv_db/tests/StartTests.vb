Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' Start, Stop and Allfix run through the File menu against the database stand-in (stubs/odbc:
''' start-db.sh, then env.sh; DSNPROMPT_DSN picks the data source the prompt answers with), with
''' errors logged only. The boxes Start shows are closed as they open, as a user would close them.
''' </summary>
Public Class StartTests

	''' <summary>Runs File > Start and returns conv2013.log.</summary>
	Private Shared Function RunStart(ByVal dsn As String, ByVal oracle As Boolean, Optional ByVal allfix As Boolean = False, Optional ByVal clickStop As Boolean = False) As String
		Environment.SetEnvironmentVariable("DSNPROMPT_DSN", dsn)
		Dim f As Form1 = OpenForm()
		If oracle Then f._Option1_2.Checked = True
		f._Option2_1.Checked = True
		If allfix Then f.mnuAllfix.PerformClick()
		Dim logdir As String = Path.Combine(My.Application.Info.DirectoryPath, "log")
		If Directory.Exists(logdir) Then Directory.Delete(logdir, True)

		Using boxes As New Timer With {.Interval = 50}
			AddHandler boxes.Tick, Sub()
									   For Each box As Form In Application.OpenForms.Cast(Of Form)().ToList()
										   If Not TypeOf box Is Form1 Then box.Close()
									   Next
									   If clickStop AndAlso f.mnustop.Enabled Then f.mnustop.PerformClick()
								   End Sub
			boxes.Start()
			f.mnuStart.PerformClick()
		End Using
		' What End does before it ends the process (Form1_Closed), so the log can be read and reopened.
		GetType(FileSystem).GetMethod("CloseAllFiles", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static, Nothing, {GetType(Reflection.Assembly)}, Nothing).Invoke(Nothing, {GetType(Form1).Assembly})
		Return File.ReadAllText(Path.Combine(logdir, "conv2013.log"))
	End Function

	Private Shared Sub AssertEveryStep(ByVal log As String)
		For Each stepLine As String In {"Checking for correct database version", "table corebio start", "Grants on table serialreceipt", "Drop/Create Primary Keys Table, keyvalue", "2013 Data Fix Section", "Add Standard Lookups", "update fieldlst table stop", "Update systemplate table script start", "create triggers/stored procedures start", "Create standard reports", "conv2013 stop - "}
			Assert.Contains(stepLine, log)
		Next
		Assert.DoesNotContain("stopped before complete", log)
	End Sub

	<Fact>
	Public Sub StartRunsEveryStepToCompleteOnSqlServer()
		Dim log As String = RunStart("mill", False)
		AssertEveryStep(log)
		Assert.Contains("conv2013 running against SQL Database", log)
		Assert.Contains("Check Duplicate Transaction Numbers Gifts start", log)
	End Sub

	<Fact>
	Public Sub StartRunsEveryStepToCompleteOnOracle()
		Dim log As String = RunStart("millora", True)
		AssertEveryStep(log)
		Assert.Contains("conv2013 running against Oracle", log)
		Assert.Contains("Create packages for", log)
	End Sub

	<Fact>
	Public Sub StopEndsTheRunBetweenSteps()
		Dim log As String = RunStart("mill", False, clickStop:=True)
		Assert.Contains("conv2013 running against SQL Database", log)
		Assert.Contains("conv2013 stopped before complete", log)
		Assert.DoesNotContain("2013 Data Fix Section", log)
	End Sub

	<Fact>
	Public Sub AllfixSkipsTheDataFixes()
		Dim log As String = RunStart("mill", False, allfix:=True)
		Assert.Equal(9, Regex.Matches(log, "DISABLED").Count)
		Assert.DoesNotContain("Gift Payment Totals  start", log)
		Assert.Contains("conv2013 stop - ", log)
	End Sub

	<Fact>
	Public Sub StartStopsBeforeAnyChangeOnADatabaseOlderThan79()
		Dim log As String = RunStart("mill78", False)
		Assert.Contains("Incorrect database schema, missing sps_url in sysinfo table.", log)
		Assert.Contains("conv2013 stopped before complete", log)
		Assert.DoesNotContain("table corebio start", log)
	End Sub

	''' <summary>
	''' The dispatchers Start calls, with the statement handle unconnected so cmd keeps the last
	''' statement the routine built.
	''' </summary>
	<Fact>
	Public Sub DispatchersRouteStartsTablesToTheirRoutines()
		Dim f As Form1 = OpenForm()
		Dim saved As Integer = ghstmt
		ghstmt = 0
		Try
			str_tablespindex = "ON [default]"
			f.createindex(44, "serialreceipt_payment")
			Assert.StartsWith(" create index serialreceipt_payment04 on serialreceipt_payment", cmd)
			cmd = ""
			f.createindex(298, "pepcounters")
			Assert.Equal("", cmd)
			f.createindex_new(0, "corebio")
			Assert.Equal(" create index corebio09 on corebio (corealtid)ON [default]", cmd)
			f.createconstraints(8206, 2, "collection_status")
			Assert.Contains("collection_status", cmd)
			' The SQL Server strings Form1.3.vb sets when Option1(3) is checked.
			f.Option1(3).Checked = True
			str_nocheck = " ADD "
			str_nonclustered = "NONCLUSTERED"
			paren = ""
			f.createconstraints(401, 6, "keyvalue")
			Assert.Equal("Alter table keyvalue ADD constraint pk_keyvalue primary key NONCLUSTERED (kvuser, kvkey)", Regex.Replace(Trim(cmd), "\s+", " "))
			f.createconstraints(118, 2, "online_import_mapping")
			Assert.StartsWith("Alter table online_import_mapping ADD CONSTRAINT df_autorunexam DEFAULT ('0", Regex.Replace(Trim(cmd), "\s+", " "))
			cmd = ""
			f.createconstraints(6928, 2, "ecommerce_pending")
			Assert.Equal("", cmd)
		Finally
			ghstmt = saved
		End Try
	End Sub
End Class
