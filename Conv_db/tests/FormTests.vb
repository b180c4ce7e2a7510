Option Strict Off
Option Explicit On

''' <summary>
''' Opens Form1 the way conv2013 starts it: My.Forms' instance, which its constructor makes the
''' DefInstance the modules use. Closing is refused, because Form1_Closed ends the process.
''' </summary>
Friend Module FormHost
	''' <summary>
	''' Shared across tests, so ExitClosesTheWindow compares the count before and after its own
	''' click rather than against zero.
	''' </summary>
	Public CloseRequests As Integer

	Function OpenForm() As Form1
		' Both the My.Forms slot and DefInstance are cleared, so reading the slot next builds a
		' fresh Form1 instead of returning one an earlier test left open.
		Global.Conv_db.My.MyProject.Forms.Form1 = Nothing
		Form1.DefInstance = Nothing
		Dim f As Form1 = Global.Conv_db.My.MyProject.Forms.Form1
		AddHandler f.FormClosing, Sub(s As Object, e As FormClosingEventArgs)
									  CloseRequests += 1
									  e.Cancel = True
								  End Sub
		f.Show()
		' Processes the window messages queued by Show before the test reads the form's state.
		Application.DoEvents()
		Return f
	End Function
End Module

Public Class FormTests

	<Fact>
	Public Sub StartOpensTheWindowWithItsMenuAndSqlServerChosen()
		Dim f As Form1 = OpenForm()
		Assert.Same(f, Form1.DefInstance)
		Assert.True(f.Visible)
		Dim shown As New List(Of String)
		For Each m As MenuItem In f.Menu.MenuItems(0).MenuItems
			' Separator items have the text "-" and are skipped, and access-key ampersands are
			' removed, so "&Start" compares as "Start".
			If m.Visible And m.Text <> "-" Then shown.Add(m.Text.Replace("&", ""))
		Next
		Assert.Equal(New String() {"Start", "Stop", "Allfix", "duptrnum", "Exit"}, shown.ToArray())
		Assert.False(f.mnustop.Enabled)
		Assert.True(f.Option1(3).Checked)
		Assert.Equal("default", f.Text1.Text)
		Assert.Equal("", f.lblStatus.Text)
		Assert.Equal(My.Application.Info.DirectoryPath, homedir)
	End Sub

	<Fact>
	Public Sub DatabaseAndErrorModeChoicesSetWhatStartReads()
		Dim f As Form1 = OpenForm()
		f._Option1_2.Checked = True
		Assert.Equal("Tablespace", f.Frame5.Text)
		Assert.Equal("milldata", f.Text1.Text)
		Assert.Equal("millindex", f.Text2.Text)
		' Switching back to SQL Server also resets Text2 from "millindex" to "default".
		f._Option1_3.Checked = True
		Assert.Equal("Filegroup", f.Frame5.Text)
		Assert.Equal("default", f.Text2.Text)

		f._Option2_1.Checked = True
		' errormode is a shared field, so the option handler's change is read here directly.
		Assert.Equal(1, createtables1.errormode)
		f._Option2_0.Checked = True
		Assert.Equal(0, createtables1.errormode)
	End Sub

	<Fact>
	Public Sub ExitClosesTheWindow()
		Dim f As Form1 = OpenForm()
		Dim before As Integer = CloseRequests
		f.mnuExit.PerformClick()
		Application.DoEvents()
		' Exactly one close request is expected from the Exit click, and the cancelling handler
		' keeps the form open.
		Assert.Equal(before + 1, CloseRequests)
	End Sub
End Class
