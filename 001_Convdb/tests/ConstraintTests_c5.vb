Option Strict Off
Option Explicit On
Imports System.Text.RegularExpressions

''' <summary>
''' The system tables Start passes to createconstraints: the defaults put back after the "D" drop
''' and the keys put back after the "K" drop. The statement handle is left unconnected while a
''' routine runs, so cmd keeps the text it built and sent.
''' </summary>
Public Class ConstraintTests_c5

	Private Shared Function Sent(ByVal filenum As Short, ByVal kind As Short, ByVal tablename As String) As String
		Dim saved As Integer = ghstmt
		ghstmt = 0
		Try
			cmd = "(nothing built)"
			Form1.DefInstance.createconstraints(filenum, kind, tablename)
			Return Regex.Replace(Trim(cmd), "\s+", " ")
		Finally
			ghstmt = saved
		End Try
	End Function

	<Fact>
	Public Sub StartPutsBackTheSystemTableConstraints()
		' The SQL Server strings Form1.3.vb sets when Option1(3) is checked.
		Form1.DefInstance.Option1(3).Checked = True
		str_nocheck = " ADD "
		str_nonclustered = "NONCLUSTERED"
		paren = ""
		paren2 = ""
		Assert.Equal("Alter table userlist ADD CONSTRAINT df_user_pinboard DEFAULT (' ') FOR user_pinboard, CONSTRAINT df_user_serialreceipts DEFAULT ('0') FOR user_serialreceipts", Sent(281, 2, "userlist"))
		Assert.Equal("Alter table online_import_mapping ADD CONSTRAINT df_autorunexam DEFAULT ('" & New String("0"c, 60) & "') FOR autorunexam", Sent(118, 2, "online_import_mapping"))
		Assert.Equal("Alter table keyvalue ADD constraint pk_keyvalue primary key NONCLUSTERED (kvuser, kvkey)", Sent(401, 6, "keyvalue"))
		Assert.Equal("Alter table serialreceipt_run ADD constraint pk_serialreceipt_run primary key NONCLUSTERED (srunkey)", Sent(400, 6, "serialreceipt_run"))
	End Sub
End Class
