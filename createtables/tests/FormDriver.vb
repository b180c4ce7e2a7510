Option Strict Off
Option Explicit On

''' <summary>
''' Drives createtables' main window the way its user does, on the test's own thread.
''' </summary>
Friend Module FormDriver

	''' <summary>
	''' Opens the start-up window as the program's Main does, through the default form instance.
	''' </summary>
	Function OpenForm() As Form1
		Form1.DefInstance = Nothing
		Dim f As Form1 = Global.createtables.My.Forms.Form1
		f.Show()
		Application.DoEvents()
		' The runner may load the program from a shadow copy; the scripts are beside the tests.
		homedir = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c, "\"c)
		Return f
	End Function

	''' <summary>
	''' Runs action while a timer closes each message box it raises, so no test waits on one.
	''' Returns how many it closed.
	''' </summary>
	Function AnswerBoxes(ByVal action As Action) As Integer
		Dim boxes As Integer = 0
		Dim t As New Timer()
		t.Interval = 50
		AddHandler t.Tick, Sub()
			For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
				If TypeOf frm IsNot Form1 Then
					boxes += 1
					frm.Close()
				End If
			Next
		End Sub
		t.Start()
		Try
			action()
		Finally
			t.Stop()
			t.Dispose()
		End Try
		Return boxes
	End Function
End Module
