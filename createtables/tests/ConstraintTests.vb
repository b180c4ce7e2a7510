Option Strict Off
Option Explicit On
Imports System.Text.RegularExpressions

''' <summary>
''' A table of each constraint module (c1_Profiles, c3_events, c5_systemtables) through
''' createconstraints as createtables' Check, Default, FK and Unique/PK actions call it. The
''' statement handle is left unconnected while a routine runs, so cmd keeps the text it built and
''' sent for the table, ctype and database choice.
''' </summary>
Public Class ConstraintTests

	' The dialect strings the Start handler (Form1.3.vb) sets for each choice of Option1.
	Private Shared Sub UseDatabase(ByVal sqlServer As Boolean)
		Form1.DefInstance.Option1(2).Checked = Not sqlServer
		Form1.DefInstance.Option1(3).Checked = sqlServer
		If sqlServer Then
			str_df_user = "SUSER_SNAME()"
			str_df_date = "getdate()"
			str_tablespindex = ""
			str_nonclustered = "NONCLUSTERED"
			millreports = "millreports.."
			paren = ""
			paren2 = ""
			str_nocheck = " ADD "
		Else
			str_df_user = "user"
			str_df_date = "sysdate"
			str_tablespindex = "tablespace IDX"
			str_nonclustered = ""
			millreports = ""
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
		Assert.Equal("Alter table pepcounters ADD constraint pk_pepcounters primary key NONCLUSTERED (pepkey)", Sent(298, 6, "pepcounters"))
		Assert.Equal("Alter table millreports..report_agent ADD constraint pk_report_agent primary key NONCLUSTERED (agentkey)", Sent(199, 6, "report_agent"))
		Assert.Equal("Alter table audit_corebio ADD constraint pk_audit_corebio primary key NONCLUSTERED (primarykey)", Sent(300, 6, "audit_corebio"))
		Assert.Equal("Alter table workflow ADD constraint fk_workflow_proto foreign key (proto_key) References prototype_name(protokey)", Sent(296, 3, "workflow"))

		UseDatabase(False)
		Assert.Equal("Alter table phone ADD ( constraint pk_phone primary key (phnkey) USING INDEX tablespace IDX)", Sent(26, 6, "phone"))
		Assert.Equal("Alter table registration ADD ( constraint pk_registration primary key (regkey) USING INDEX tablespace IDX)", Sent(56, 6, "registration"))
		Assert.EndsWith("References ade_source(table_val))", Sent(26, 3, "phone"))
		Assert.EndsWith(" constraint ck_regfnum CHECK (regfnum = '56'))", Sent(56, 1, "registration"))
		Assert.Equal("Alter table pepcounters ADD ( constraint pk_pepcounters primary key (pepkey) USING INDEX tablespace IDX)", Sent(298, 6, "pepcounters"))
		Assert.Equal("Alter table report_agent ADD ( constraint pk_report_agent primary key (agentkey) USING INDEX tablespace IDX)", Sent(199, 6, "report_agent"))
		Assert.Equal("Alter table workflow ADD ( constraint fk_workflow_proto foreign key (proto_key) References prototype_name(protokey))", Sent(296, 3, "workflow"))
	End Sub

	<Fact>
	Public Sub DefaultsTakeTheFormOfTheChosenDatabase()
		UseDatabase(True)
		Assert.Equal("Alter table bookmarks ADD constraint df_bkmdate DEFAULT (getdate()) FOR bkmdate, constraint df_bkmuserid DEFAULT (SUSER_SNAME()) FOR bkmuserid, constraint df_bkmugroup DEFAULT (' ') FOR bkmugroup, constraint df_bkmfnum DEFAULT ('80') FOR bkmfnum, constraint df_bkmcrdate DEFAULT (getdate()) FOR bkmcrdate", Sent(80, 2, "bookmarks"))
		Assert.EndsWith(" constraint df_item_name_actv DEFAULT ('N') FOR table_actv", Sent(5502, 2, "item_name"))
		Assert.Equal("Alter table userlist ADD CONSTRAINT df_user_pinboard DEFAULT (' ') FOR user_pinboard, CONSTRAINT df_user_serialreceipts DEFAULT ('0') FOR user_serialreceipts", Sent(281, 2, "userlist"))
		Assert.Contains("CONSTRAINT df_report_run_user DEFAULT (SUSER_SNAME()) FOR report_run_user,", Sent(189, 2, "report_descripts"))
		' The lookup of number 9922 has four more blank-filled columns, on both databases.
		Assert.Contains(" CONSTRAINT df_countries_zone DEFAULT (' ') for table_zone,", Sent(9922, 2, "countries"))

		UseDatabase(False)
		Assert.Equal("Alter table bookmarks MODIFY ( bkmdate DEFAULT (sysdate), bkmuserid DEFAULT (user), bkmugroup DEFAULT (' '), bkmfnum DEFAULT ('80'), bkmcrdate DEFAULT (sysdate))", Sent(80, 2, "bookmarks"))
		Assert.EndsWith(" table_actv DEFAULT ('N'))", Sent(5502, 2, "item_name"))
		Assert.Equal("Alter table userlist MODIFY ( user_pinboard DEFAULT (' '), user_serialreceipts DEFAULT ('0') )", Sent(281, 2, "userlist"))
		Assert.Contains(" report_run_user DEFAULT (user),", Sent(189, 2, "report_descripts"))
	End Sub

	<Fact>
	Public Sub GroupsTheCreateRoutineGivesNothingForSendNothing()
		UseDatabase(True)
		' matchparent's create routine gives a key and dated columns, but no reference or check.
		Assert.Equal("Alter table matchparent", Sent(5997, 3, "matchparent"))
		Assert.Equal("Alter table matchparent", Sent(5997, 1, "matchparent"))
		' A lookup of the event module has no references either.
		Assert.Equal("Alter table registration_status", Sent(5602, 3, "registration_status"))
		' pepcounters has only its key: the other groups stop before any clause is added.
		For Each kind As Short In New Short() {1, 2, 3}
			Assert.Equal("Alter table pepcounters", Sent(298, kind, "pepcounters"))
		Next
		' fieldlst has no key, default or reference at all.
		Assert.Equal("(nothing built)", Sent(280, 6, "fieldlst"))
	End Sub
End Class
