Option Strict Off
Option Explicit On

''' <summary>
''' File > Start against the database stand-in (stubs/odbc: its cluster started, env.sh sourced),
''' the data-source prompt answering with DSNPROMPT_DSN. The stand-in refuses each dialect's own
''' syntax, and those refusals come back through DescribeError into the log (errormode 1).
''' </summary>
Public Class StartTests

	Private Shared errors As Integer
	Private Shared logged As String()

	''' <summary>
	''' Ticks every action, selects tables and presses Start; returns how many message boxes the
	''' run raised.
	''' </summary>
	Private Shared Function Run(ByVal dsn As String, ByVal sqlServer As Boolean, ByVal tables As String(), Optional ByVal arrange As Action(Of Form1) = Nothing) As Integer
		Dim boxes As Integer
		Environment.SetEnvironmentVariable("DSNPROMPT_DSN", dsn)
		Dim f As Form1 = OpenForm()
		Try
			errormode = 1
			f._Option1_2.Checked = Not sqlServer
			f._Option1_3.Checked = sqlServer
			For i As Short = 0 To 13
				f.Check1(i).Checked = True
			Next
			For i As Integer = 0 To f.lstTablename.Items.Count - 1
				f.lstTablename.SetSelected(i, tables.Contains(Trim(f.lstTablename.Items(i).ToString())))
			Next
			If arrange IsNot Nothing Then arrange(f)
			Dim before As Integer = errcnt
			boxes = AnswerBoxes(Sub() f.mnuStart.PerformClick())
			errors = errcnt - before
			Assert.True(f.mnuStart.Enabled)
		Finally
			f.Close()
		End Try
		' This window's part of the log, which Close has just closed.
		Dim lines As String() = IO.File.ReadAllLines(logfile)
		logged = lines.Skip(Array.FindLastIndex(lines, Function(l) l.StartsWith("createtables start"))).ToArray()
		Return boxes
	End Function

	<Fact>
	Public Sub EveryActionRunsToCompleteForSqlServer()
		' The one box is the closing message.
		Assert.Equal(1, Run("mill", True, {"phone", "jobs"}))
		Assert.False(stopprog)
		Assert.NotEqual(0, errors)
		' The last step switches to millreports.
		Assert.Contains(logged, Function(l) l.Contains("near ""use"""))
	End Sub

	<Fact>
	Public Sub EveryActionRunsToCompleteForOracle()
		Assert.Equal(1, Run("millora", False, {"phone", "jobs"}))
		Assert.False(stopprog)
		Assert.NotEqual(0, errors)
	End Sub

	<Fact>
	Public Sub StopEndsTheRun()
		' Stop is pressed as soon as the run shows its first table.
		Assert.Equal(1, Run("mill", True, {"phone", "jobs"}, Sub(f) AddHandler f.lblStatus.TextChanged, Sub() If f.mnustop.Enabled And f.lblStatus.Text <> "" Then f.mnustop.PerformClick()))
		Assert.True(stopprog)
		Assert.DoesNotContain(logged, Function(l) l.Contains("near ""use"""))
	End Sub

	<Fact>
	Public Sub TheDropStepsRunBeforeTheTableIsCreated()
		Run("millora", False, {"jobs"})
		' Drop Index reads USER_INDEXES; the Oracle create of jobs is refused for its number type.
		Dim lastDrop As Integer = Array.FindLastIndex(logged, Function(l) l.Contains("""user_indexes"""))
		Dim create As Integer = Array.FindIndex(logged, Function(l) l.Contains("type ""number"""))
		Assert.InRange(lastDrop, 1, create - 1)
	End Sub
End Class
