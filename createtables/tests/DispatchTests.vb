Option Strict Off
Option Explicit On

''' <summary>
''' The rules Start's steps rest on: the Tables groups, and the routing of a listed table to the
''' routines that build its indexes. The statement handle is left unconnected, so cmd keeps
''' the last statement a routine built.
''' </summary>
Public Class DispatchTests

	<Fact>
	Public Sub AllListsEveryGroupOnce()
		Dim f As Form1 = OpenForm()
		Try
			Dim total As Integer = 0
			For g As Short = 0 To 8
				f.load_listbox(g)
				total += f.lstTablename.Items.Count
			Next
			f.load_listbox(9)
			Assert.Equal(total, f.lstTablename.Items.Count)
		Finally
			f.Close()
		End Try
	End Sub

	<Fact>
	Public Sub EveryIndexBuiltIsOnTheListedTable()
		Dim f As Form1 = OpenForm()
		Try
			Dim built As Integer = 0
			ghstmt = 0
			errormode = 1
			For Each t As Object In f.lstTablename.Items
				cmd = ""
				f.createindex(t.ItemData, Trim(t.ToString()))
				If cmd <> "" Then built += 1
				If cmd <> "" Then Assert.Matches("(?i)^\s*create (unique )?(clustered )?index \w+ on " & Trim(t.ToString()) & "\s*\(", cmd)
			Next
			Assert.NotEqual(0, built)
		Finally
			f.Close()
		End Try
	End Sub

	<Fact>
	Public Sub NationalityIsBuiltAndSentOnlyForTypeZero()
		ghstmt = 0
		cmd = "select 1"
		retcode = 0
		nationality_create(1)
		' Nothing was sent: a send on the unconnected handle returns SQL_INVALID_HANDLE.
		Assert.Equal(0, retcode)
		Assert.Equal("select 1", cmd)
		nationality_create(0)
		Assert.NotEqual(0, retcode)
		Assert.StartsWith("create table nationality(", cmd)
	End Sub
End Class
