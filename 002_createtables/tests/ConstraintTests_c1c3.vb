Option Strict Off
Option Explicit On
Imports System.Text.RegularExpressions

''' <summary>
''' Profile and event tables through createconstraints as createtables' Check, Default, FK and
''' Unique/PK actions call it. The statement handle is left unconnected while a routine runs, so
''' cmd keeps the text it built and sent for the table, ctype and database choice.
''' </summary>
Public Class ConstraintTests_c1c3

	' The dialect strings the Start handler (Form1.3.vb) sets for each choice of Option1.
	Private Shared Sub UseDatabase(ByVal sqlServer As Boolean)
		Form1.DefInstance.Option1(2).Checked = Not sqlServer
		Form1.DefInstance.Option1(3).Checked = sqlServer
		If sqlServer Then
			str_df_user = "SUSER_SNAME()"
			str_df_date = "getdate()"
			str_tablespindex = ""
			str_nonclustered = "NONCLUSTERED"
			paren = ""
			paren2 = ""
			str_nocheck = " ADD "
		Else
			str_df_user = "user"
			str_df_date = "sysdate"
			str_tablespindex = "tablespace IDX"
			str_nonclustered = ""
			paren = ")"
			paren2 = " USING INDEX " & Trim(str_tablespindex) & ")"
			str_nocheck = " ADD ("
		End If
	End Sub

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
	Public Sub KeysChecksAndReferencesFollowTheDatabaseChoice()
		UseDatabase(True)
		Assert.Equal("Alter table phone ADD constraint pk_phone primary key NONCLUSTERED (phnkey)", Sent(26, 6, "phone"))
		Assert.Equal("Alter table registration ADD constraint pk_registration primary key NONCLUSTERED (regkey)", Sent(56, 6, "registration"))
		Dim fk As String = Sent(26, 3, "phone")
		Assert.StartsWith("Alter table phone ADD constraint fk_phnid foreign key (phnid) References corebio(coreid),", fk)
		Assert.Contains(" constraint fk_phnlook3 foreign key (phnlook3) References phone_lookup3(table_code),", fk)
		Assert.EndsWith("References ade_source(table_val)", fk)
		Assert.EndsWith(" constraint ck_regfnum CHECK (regfnum = '56')", Sent(56, 1, "registration"))

		UseDatabase(False)
		Assert.Equal("Alter table phone ADD ( constraint pk_phone primary key (phnkey) USING INDEX tablespace IDX)", Sent(26, 6, "phone"))
		Assert.Equal("Alter table registration ADD ( constraint pk_registration primary key (regkey) USING INDEX tablespace IDX)", Sent(56, 6, "registration"))
		Assert.EndsWith("References ade_source(table_val))", Sent(26, 3, "phone"))
		Assert.EndsWith(" constraint ck_regfnum CHECK (regfnum = '56'))", Sent(56, 1, "registration"))
	End Sub

	<Fact>
	Public Sub DefaultsTakeTheFormOfTheChosenDatabase()
		UseDatabase(True)
		Assert.Equal("Alter table bookmarks ADD constraint df_bkmdate DEFAULT (getdate()) FOR bkmdate, constraint df_bkmuserid DEFAULT (SUSER_SNAME()) FOR bkmuserid, constraint df_bkmugroup DEFAULT (' ') FOR bkmugroup, constraint df_bkmfnum DEFAULT ('80') FOR bkmfnum, constraint df_bkmcrdate DEFAULT (getdate()) FOR bkmcrdate", Sent(80, 2, "bookmarks"))
		Assert.EndsWith(" constraint df_item_name_actv DEFAULT ('N') FOR table_actv", Sent(5502, 2, "item_name"))

		UseDatabase(False)
		Assert.Equal("Alter table bookmarks MODIFY ( bkmdate DEFAULT (sysdate), bkmuserid DEFAULT (user), bkmugroup DEFAULT (' '), bkmfnum DEFAULT ('80'), bkmcrdate DEFAULT (sysdate))", Sent(80, 2, "bookmarks"))
		Assert.EndsWith(" table_actv DEFAULT ('N'))", Sent(5502, 2, "item_name"))
	End Sub

	<Fact>
	Public Sub GroupsTheCreateRoutineGivesNothingForSendNothing()
		UseDatabase(True)
		' matchparent's create routine gives a key and dated columns, but no reference or check.
		Assert.Equal("Alter table matchparent", Sent(5997, 3, "matchparent"))
		Assert.Equal("Alter table matchparent", Sent(5997, 1, "matchparent"))
		' A lookup of the event module has no references either.
		Assert.Equal("Alter table registration_status", Sent(5602, 3, "registration_status"))
	End Sub
End Class
