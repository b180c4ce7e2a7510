Option Strict Off
Option Explicit On

''' <summary>
''' The main window's own jobs: it opens, the Tables menu lists a group, Start asks for an
''' action, Exit closes.
''' </summary>
Public Class FormTests

	<Fact>
	Public Sub StartOpensTheWindowWithEveryTableListed()
		Dim f As Form1 = OpenForm()
		Try
			Assert.True(f.Visible)
			' OpenForm clears DefInstance before opening, so this holds only if opening the window
			' registers it again as the default instance.
			Assert.Same(f, Form1.DefInstance)
			Assert.True(f.mnuAll.Checked)
			Assert.Contains("corebio", Listed(f))
			Assert.Contains("audit_corebio", Listed(f))
		Finally
			f.Close()
		End Try
	End Sub

	<Fact>
	Public Sub NoActionTickedAsksForOne()
		Dim f As Form1 = OpenForm()
		Try
			' AnswerBoxes counts every window other than Form1 that its timer closed, so exactly
			' one message box must appear when no action is ticked, and Start must stay usable
			' afterwards.
			Assert.Equal(1, AnswerBoxes(Sub() f.mnuStart.PerformClick()))
			Assert.True(f.mnuStart.Enabled)
		Finally
			f.Close()
		End Try
	End Sub

	<Fact>
	Public Sub EachTablesMenuItemListsItsGroup()
		' One table of each group, in the order of the Tables menu items below.
		Dim samples As String() = {"countries", "circles_lookup1", "corebio", "event", "membership", "report_clipboard", "userlist", "audit_corebio", "corebio_pending"}
		Dim f As Form1 = OpenForm()
		Try
			Dim items As MenuItem() = {f.mnuLookups, f.mnucustom, f.mnuprofiles, f.mnuEvents, f.mnumembership, f.mnuReport, f.mnusystem, f.mnuaudit, f.mnuPending}
			For g As Integer = 0 To items.Length - 1
				items(g).PerformClick()
				Dim names As List(Of String) = Listed(f)
				For s As Integer = 0 To samples.Length - 1
					' A sample must be listed exactly when its index equals the clicked item's, so
					' each group shows its own table and none of the other groups' tables.
					Assert.Equal(s = g, names.Contains(samples(s)))
				Next
				' Only one Tables menu item may be checked at a time.
				Assert.Equal(1, f.mnutable.MenuItems.Cast(Of MenuItem).Count(Function(m) m.Checked))
				Assert.True(items(g).Checked)
			Next
			' All must bring every group's sample back into the list.
			f.mnuAll.PerformClick()
			Assert.True(samples.All(Function(n) Listed(f).Contains(n)))
		Finally
			f.Close()
		End Try
	End Sub

	<Fact>
	Public Sub ExitClosesTheWindow()
		Dim f As Form1 = OpenForm()
		f.mnuExit.PerformClick()
		' Exit disposes the window itself, so there is nothing left for a Finally to close.
		Assert.True(f.IsDisposed)
	End Sub

	Private Shared Function Listed(ByVal f As Form1) As List(Of String)
		' Items are trimmed so that padded entries still compare equal to plain table names.
		Return f.lstTablename.Items.Cast(Of Object).Select(Function(o) Trim(o.ToString())).ToList()
	End Function
End Class
