Option Strict Off
Option Explicit On
''' <summary>
''' Adds the constraints of the system, report and audit tables, one ALTER TABLE per call, in the
''' same shape as the other *_constraints modules. ctype_Renamed picks the group: 3 foreign keys, 1
''' checks, 6 the primary key, 2 defaults. A checked Option1(3) on Form1 writes the SQL Server
''' default form, otherwise the Oracle MODIFY form; the key and reference forms take the dialect
''' from str_nocheck, paren, paren2 and str_nonclustered. What each table gets follows its create
''' routine: the identity or naming key columns, the defaults it declares, and the columns that name
''' another table's key. A group the create routine gives nothing for sends nothing, and none of
''' these tables declares a check rule. The report tables are addressed through millreports, which
''' names the millreports database on SQL Server and is empty on Oracle.
''' </summary>
Module c5_systemtables
	
	''' <summary>
	''' fieldlst is rebuilt from the fieldlst update script and its create routine gives no key column,
	''' default or reference, so the routine sends nothing.
	''' </summary>
	Public Function fieldlst_constraints(ByRef ctype_Renamed As Short) As Short
		
	End Function
	
	''' <summary>
	''' userlist has one row per user or group, named by user_name, which user_settings and userview
	''' refer to. The two defaults are the ones the upgrade gives user_pinboard and user_serialreceipts
	''' when it adds them as NOT NULL columns.
	''' </summary>
	Public Function userlist_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table userlist "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_userlist primary key " & str_nonclustered & " (user_name) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			If Form1.DefInstance.Option1(3).Checked = True Then
				cmd = cmd & str_nocheck
				cmd = cmd & " CONSTRAINT df_user_pinboard       DEFAULT (' ') FOR user_pinboard,"
				cmd = cmd & " CONSTRAINT df_user_serialreceipts DEFAULT ('0') FOR user_serialreceipts"
			Else
				cmd = cmd & " MODIFY ("
				cmd = cmd & " user_pinboard       DEFAULT (' '),"
				cmd = cmd & " user_serialreceipts DEFAULT ('0') )"
			End If
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' userview holds one row of view strings per user_name of userlist.
	''' </summary>
	Public Function userview_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table userview "
		
		If ctype_Renamed = 3 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint fk_uv_user foreign key (uv_user) References userlist(user_name)"
			cmd = cmd & paren
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_userview primary key " & str_nonclustered & " (uv_user) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' viewlist is keyed by vlist_code, its only NOT NULL column.
	''' </summary>
	Public Function viewlist_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table viewlist "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_viewlist primary key " & str_nonclustered & " (vlist_code) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' sorts is keyed by its identity column primarykey.
	''' </summary>
	Public Function sorts_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table sorts "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_sorts primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' filters is keyed by its identity column primarykey.
	''' </summary>
	Public Function filters_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table filters "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_filters primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' sysinfo is a single-row table with no key. The defaults are the ones the upgrade gives
	''' photo_path, pepdata, text_formatting and serialreceipt_use when it adds them as NOT NULL
	''' columns.
	''' </summary>
	Public Function sysinfo_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table sysinfo "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			Exit Function
		ElseIf ctype_Renamed = 2 Then
			If Form1.DefInstance.Option1(3).Checked = True Then
				cmd = cmd & str_nocheck
				cmd = cmd & " CONSTRAINT df_photo_path        DEFAULT (' ') FOR photo_path,"
				cmd = cmd & " CONSTRAINT df_pepdata           DEFAULT ('1') FOR pepdata,"
				cmd = cmd & " CONSTRAINT df_text_formatting   DEFAULT ('0') FOR text_formatting,"
				cmd = cmd & " CONSTRAINT df_serialreceipt_use DEFAULT ('0') FOR serialreceipt_use"
			Else
				cmd = cmd & " MODIFY ("
				cmd = cmd & " photo_path        DEFAULT (' '),"
				cmd = cmd & " pepdata           DEFAULT ('1'),"
				cmd = cmd & " text_formatting   DEFAULT ('0'),"
				cmd = cmd & " serialreceipt_use DEFAULT ('0') )"
			End If
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' autoid is a single-row counter with no key, default or reference, so the routine sends nothing.
	''' </summary>
	Public Function autoid_constraints(ByRef ctype_Renamed As Short) As Short
		
	End Function
	
	''' <summary>
	''' themes holds one row per theme name and user. The defaults are the DEFAULT ('N') its create
	''' routine puts on the twelve bold and slant flags, sent again after the Default action has
	''' dropped them.
	''' </summary>
	Public Function themes_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table themes "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_themes primary key " & str_nonclustered & " (theme_name, theme_user) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			If Form1.DefInstance.Option1(3).Checked = True Then
				cmd = cmd & str_nocheck
				cmd = cmd & " CONSTRAINT df_secheadbold  DEFAULT ('N') FOR secheadbold,"
				cmd = cmd & " CONSTRAINT df_secheadslant DEFAULT ('N') FOR secheadslant,"
				cmd = cmd & " CONSTRAINT df_hilitebold   DEFAULT ('N') FOR hilitebold,"
				cmd = cmd & " CONSTRAINT df_hiliteslant  DEFAULT ('N') FOR hiliteslant,"
				cmd = cmd & " CONSTRAINT df_accentbold   DEFAULT ('N') FOR accentbold,"
				cmd = cmd & " CONSTRAINT df_accentslant  DEFAULT ('N') FOR accentslant,"
				cmd = cmd & " CONSTRAINT df_buttonbold   DEFAULT ('N') FOR buttonbold,"
				cmd = cmd & " CONSTRAINT df_buttonslant  DEFAULT ('N') FOR buttonslant,"
				cmd = cmd & " CONSTRAINT df_tblheadbold  DEFAULT ('N') FOR tblheadbold,"
				cmd = cmd & " CONSTRAINT df_tblheadslant DEFAULT ('N') FOR tblheadslant,"
				cmd = cmd & " CONSTRAINT df_navbold      DEFAULT ('N') FOR navbold,"
				cmd = cmd & " CONSTRAINT df_navslant     DEFAULT ('N') FOR navslant"
			Else
				cmd = cmd & " MODIFY ("
				cmd = cmd & " secheadbold  DEFAULT ('N'),"
				cmd = cmd & " secheadslant DEFAULT ('N'),"
				cmd = cmd & " hilitebold   DEFAULT ('N'),"
				cmd = cmd & " hiliteslant  DEFAULT ('N'),"
				cmd = cmd & " accentbold   DEFAULT ('N'),"
				cmd = cmd & " accentslant  DEFAULT ('N'),"
				cmd = cmd & " buttonbold   DEFAULT ('N'),"
				cmd = cmd & " buttonslant  DEFAULT ('N'),"
				cmd = cmd & " tblheadbold  DEFAULT ('N'),"
				cmd = cmd & " tblheadslant DEFAULT ('N'),"
				cmd = cmd & " navbold      DEFAULT ('N'),"
				cmd = cmd & " navslant     DEFAULT ('N') )"
			End If
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' pendingid is a single-row counter with no key, default or reference, so the routine sends
	''' nothing.
	''' </summary>
	Public Function pendingid_constraints(ByRef ctype_Renamed As Short) As Short
		
	End Function
	
	''' <summary>
	''' alerts is keyed by its identity column alertkey.
	''' </summary>
	Public Function alerts_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table alerts "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_alerts primary key " & str_nonclustered & " (alertkey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' edirectoryinfo is keyed by its identity column einfokey.
	''' </summary>
	Public Function edirectoryinfo_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table edirectoryinfo "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_edirectoryinfo primary key " & str_nonclustered & " (einfokey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' user_settings is keyed by its identity column primarykey, and its user_name names a userlist
	''' user.
	''' </summary>
	Public Function user_settings_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table user_settings "
		
		If ctype_Renamed = 3 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint fk_user_settings_name foreign key (user_name) References userlist(user_name)"
			cmd = cmd & paren
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_user_settings primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' utility_settings is keyed by utilname, its only NOT NULL column.
	''' </summary>
	Public Function utility_settings_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table utility_settings "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_utility_settings primary key " & str_nonclustered & " (utilname) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' login_audit is keyed by its identity column audit_key. user_name is logged as typed, also for
	''' failed logins, so it refers to no table.
	''' </summary>
	Public Function login_audit_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table login_audit "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_login_audit primary key " & str_nonclustered & " (audit_key) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' workflow holds the numbered steps of each named workflow, and proto_key names a prototype_name
	''' row.
	''' </summary>
	Public Function workflow_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table workflow "
		
		If ctype_Renamed = 3 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint fk_workflow_proto foreign key (proto_key) References prototype_name(protokey)"
			cmd = cmd & paren
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_workflow primary key " & str_nonclustered & " (workflow_name, position) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' we_clientid is keyed by client_id.
	''' </summary>
	Public Function we_clientid_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table we_clientid "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_we_clientid primary key " & str_nonclustered & " (client_id) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' pepcounters is keyed by its identity column pepkey.
	''' </summary>
	Public Function pepcounters_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table pepcounters "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_pepcounters primary key " & str_nonclustered & " (pepkey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' table_options holds one row per table number, options_tablenum.
	''' </summary>
	Public Function table_options_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table table_options "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_table_options primary key " & str_nonclustered & " (options_tablenum) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' serialreceipt_run is keyed by its identity column srunkey.
	''' </summary>
	Public Function serialreceipt_run_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table serialreceipt_run "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_serialreceipt_run primary key " & str_nonclustered & " (srunkey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' keyvalue holds one value per user and key.
	''' </summary>
	Public Function keyvalue_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table keyvalue "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_keyvalue primary key " & str_nonclustered & " (kvuser, kvkey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' report_clipboard is keyed by its identity column clipkey.
	''' </summary>
	Public Function report_clipboard_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table " & millreports & "report_clipboard "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_report_clipboard primary key " & str_nonclustered & " (clipkey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' report_descripts has no key column. Its create routine puts these defaults on before the stock
	''' report scripts are loaded, so the rows they insert get the creation date, the loading user, no
	''' group and all group bits.
	''' </summary>
	Public Function report_descripts_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table " & millreports & "report_descripts "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			Exit Function
		ElseIf ctype_Renamed = 2 Then
			If Form1.DefInstance.Option1(3).Checked = True Then
				cmd = cmd & str_nocheck
				cmd = cmd & " CONSTRAINT df_report_created  DEFAULT (" & str_df_date & ") FOR report_created,"
				cmd = cmd & " CONSTRAINT df_report_run_user DEFAULT (" & str_df_user & ") FOR report_run_user,"
				cmd = cmd & " CONSTRAINT df_report_groups   DEFAULT (' ') FOR report_groups,"
				cmd = cmd & " CONSTRAINT df_report_mgp1     DEFAULT (67108863) FOR report_mgp1,"
				cmd = cmd & " CONSTRAINT df_report_mgp2     DEFAULT (67108863) FOR report_mgp2,"
				cmd = cmd & " CONSTRAINT df_report_agp1     DEFAULT (67108863) FOR report_agp1,"
				cmd = cmd & " CONSTRAINT df_report_agp2     DEFAULT (67108863) FOR report_agp2"
			Else
				cmd = cmd & " MODIFY ("
				cmd = cmd & " report_created  DEFAULT (" & str_df_date & "),"
				cmd = cmd & " report_run_user DEFAULT (" & str_df_user & "),"
				cmd = cmd & " report_groups   DEFAULT (' '),"
				cmd = cmd & " report_mgp1     DEFAULT (67108863),"
				cmd = cmd & " report_mgp2     DEFAULT (67108863),"
				cmd = cmd & " report_agp1     DEFAULT (67108863),"
				cmd = cmd & " report_agp2     DEFAULT (67108863) )"
			End If
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' report_options holds one row of report settings per userid.
	''' </summary>
	Public Function report_options_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table " & millreports & "report_options "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_report_options primary key " & str_nonclustered & " (userid) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' report_parameters holds one row per parameter_name.
	''' </summary>
	Public Function report_parameters_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table " & millreports & "report_parameters "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_report_parameters primary key " & str_nonclustered & " (parameter_name) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' report_printers has no key column, default or reference, so the routine sends nothing.
	''' </summary>
	Public Function report_printers_constraints(ByRef ctype_Renamed As Short) As Short
		
	End Function
	
	''' <summary>
	''' report_servers holds one row per server_desc.
	''' </summary>
	Public Function report_servers_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table " & millreports & "report_servers "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_report_servers primary key " & str_nonclustered & " (server_desc) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' report_criteria has no key column, default or reference, so the routine sends nothing.
	''' </summary>
	Public Function report_criteria_constraints(ByRef ctype_Renamed As Short) As Short
		
	End Function
	
	''' <summary>
	''' express_reports has no key column, default or reference, so the routine sends nothing.
	''' </summary>
	Public Function express_reports_constraints(ByRef ctype_Renamed As Short) As Short
		
	End Function
	
	''' <summary>
	''' report_agent is keyed by its identity column agentkey.
	''' </summary>
	Public Function report_agent_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table " & millreports & "report_agent "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_report_agent primary key " & str_nonclustered & " (agentkey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' assignments is keyed by its identity column asgnkey.
	''' </summary>
	Public Function assignments_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table assignments "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_assignments primary key " & str_nonclustered & " (asgnkey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' advisories is keyed by its identity column advkey.
	''' </summary>
	Public Function advisories_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table advisories "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_advisories primary key " & str_nonclustered & " (advkey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' memory_definitions has no key column, default or reference, so the routine sends nothing.
	''' </summary>
	Public Function memory_definitions_constraints(ByRef ctype_Renamed As Short) As Short
		
	End Function
	
	''' <summary>
	''' memory_field_definitions has no key column, default or reference, so the routine sends nothing.
	''' </summary>
	Public Function memory_field_definitions_constraints(ByRef ctype_Renamed As Short) As Short
		
	End Function
	
	''' <summary>
	''' prototype_name is keyed by its identity column protokey, which workflow refers to.
	''' </summary>
	Public Function prototype_name_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table prototype_name "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_prototype_name primary key " & str_nonclustered & " (protokey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' online_import_mapping is keyed by its identity column mapkey. The default is the one the
	''' upgrade gives autorunexam when it adds it as a NOT NULL column.
	''' </summary>
	Public Function online_import_mapping_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table online_import_mapping "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_online_import_mapping primary key " & str_nonclustered & " (mapkey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			If Form1.DefInstance.Option1(3).Checked = True Then
				cmd = cmd & str_nocheck
				cmd = cmd & " CONSTRAINT df_autorunexam DEFAULT ('000000000000000000000000000000000000000000000000000000000000') FOR autorunexam"
			Else
				cmd = cmd & " MODIFY ("
				cmd = cmd & " autorunexam DEFAULT ('000000000000000000000000000000000000000000000000000000000000') )"
			End If
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' account_services_log is keyed by its identity column log_key.
	''' </summary>
	Public Function account_services_log_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table account_services_log "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_account_services_log primary key " & str_nonclustered & " (log_key) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' merchant_account is keyed by its identity column merprimkey.
	''' </summary>
	Public Function merchant_account_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table merchant_account "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_merchant_account primary key " & str_nonclustered & " (merprimkey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' audit_corebio is keyed by its identity column primarykey. Its other columns are all null, with
	''' no default or reference.
	''' </summary>
	Public Function audit_corebio_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table audit_corebio "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_audit_corebio primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' audit_name is keyed by its identity column primarykey. Its other columns are all null, with no
	''' default or reference.
	''' </summary>
	Public Function audit_name_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table audit_name "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_audit_name primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' audit_address is keyed by its identity column primarykey. Its other columns are all null, with
	''' no default or reference.
	''' </summary>
	Public Function audit_address_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table audit_address "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_audit_address primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' audit_attribute is keyed by its identity column primarykey. Its other columns are all null,
	''' with no default or reference.
	''' </summary>
	Public Function audit_attribute_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table audit_attribute "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_audit_attribute primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' audit_relation is keyed by its identity column primarykey. Its other columns are all null, with
	''' no default or reference.
	''' </summary>
	Public Function audit_relation_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table audit_relation "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_audit_relation primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' audit_gifts is keyed by its identity column primarykey. Its other columns are all null, with no
	''' default or reference.
	''' </summary>
	Public Function audit_gifts_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table audit_gifts "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_audit_gifts primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' audit_jobs is keyed by its identity column primarykey. Its other columns are all null, with no
	''' default or reference.
	''' </summary>
	Public Function audit_jobs_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table audit_jobs "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_audit_jobs primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' audit_school is keyed by its identity column primarykey. Its other columns are all null, with
	''' no default or reference.
	''' </summary>
	Public Function audit_school_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table audit_school "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_audit_school primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' audit_dues is keyed by its identity column primarykey. Its other columns are all null, with no
	''' default or reference.
	''' </summary>
	Public Function audit_dues_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table audit_dues "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_audit_dues primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' audit_comments is keyed by its identity column primarykey. Its other columns are all null, with
	''' no default or reference.
	''' </summary>
	Public Function audit_comments_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table audit_comments "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_audit_comments primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' audit_donor is keyed by its identity column primarykey. Its other columns are all null, with no
	''' default or reference.
	''' </summary>
	Public Function audit_donor_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table audit_donor "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_audit_donor primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' audit_actions is keyed by its identity column primarykey. Its other columns are all null, with
	''' no default or reference.
	''' </summary>
	Public Function audit_actions_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table audit_actions "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_audit_actions primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' audit_tasks is keyed by its identity column primarykey. Its other columns are all null, with no
	''' default or reference.
	''' </summary>
	Public Function audit_tasks_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table audit_tasks "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_audit_tasks primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' audit_media is keyed by its identity column primarykey. Its other columns are all null, with no
	''' default or reference.
	''' </summary>
	Public Function audit_media_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table audit_media "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_audit_media primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' audit_screener is keyed by its identity column primarykey. Its other columns are all null, with
	''' no default or reference.
	''' </summary>
	Public Function audit_screener_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table audit_screener "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_audit_screener primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' audit_rating is keyed by its identity column primarykey. Its other columns are all null, with
	''' no default or reference.
	''' </summary>
	Public Function audit_rating_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table audit_rating "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_audit_rating primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' audit_plannedgifts is keyed by its identity column primarykey. Its other columns are all null,
	''' with no default or reference.
	''' </summary>
	Public Function audit_plannedgifts_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table audit_plannedgifts "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_audit_plannedgifts primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' audit_death is keyed by its identity column primarykey. Its other columns are all null, with no
	''' default or reference.
	''' </summary>
	Public Function audit_death_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table audit_death "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_audit_death primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' audit_finance is keyed by its identity column primarykey. Its other columns are all null, with
	''' no default or reference.
	''' </summary>
	Public Function audit_finance_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table audit_finance "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_audit_finance primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' audit_demogrph is keyed by its identity column primarykey. Its other columns are all null, with
	''' no default or reference.
	''' </summary>
	Public Function audit_demogrph_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table audit_demogrph "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_audit_demogrph primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' audit_correspondence is keyed by its identity column primarykey. Its other columns are all
	''' null, with no default or reference.
	''' </summary>
	Public Function audit_correspondence_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table audit_correspondence "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_audit_correspondence primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' audit_nationality is keyed by its identity column primarykey. Its other columns are all null,
	''' with no default or reference.
	''' </summary>
	Public Function audit_nationality_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table audit_nationality "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_audit_nationality primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' audit_phone is keyed by its identity column primarykey. Its other columns are all null, with no
	''' default or reference.
	''' </summary>
	Public Function audit_phone_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table audit_phone "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_audit_phone primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' audit_research_source is keyed by its identity column primarykey. Its other columns are all
	''' null, with no default or reference.
	''' </summary>
	Public Function audit_research_source_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table audit_research_source "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_audit_research_source primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' audit_membership is keyed by its identity column primarykey. Its other columns are all null,
	''' with no default or reference.
	''' </summary>
	Public Function audit_membership_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table audit_membership "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_audit_membership primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' audit_pgrating is keyed by its identity column primarykey. Its other columns are all null, with
	''' no default or reference.
	''' </summary>
	Public Function audit_pgrating_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table audit_pgrating "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_audit_pgrating primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' audit_proposal is keyed by its identity column primarykey. Its other columns are all null, with
	''' no default or reference.
	''' </summary>
	Public Function audit_proposal_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table audit_proposal "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_audit_proposal primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' audit_attendance is keyed by its identity column primarykey. Its other columns are all null,
	''' with no default or reference.
	''' </summary>
	Public Function audit_attendance_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table audit_attendance "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_audit_attendance primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' audit_event_guest is keyed by its identity column primarykey. Its other columns are all null,
	''' with no default or reference.
	''' </summary>
	Public Function audit_event_guest_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table audit_event_guest "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_audit_event_guest primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' audit_registration is keyed by its identity column primarykey. Its other columns are all null,
	''' with no default or reference.
	''' </summary>
	Public Function audit_registration_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table audit_registration "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_audit_registration primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' audit_custombio is keyed by its identity column primarykey. Its other columns are all null,
	''' with no default or reference.
	''' </summary>
	Public Function audit_custombio_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table audit_custombio "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_audit_custombio primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' audit_customprospect is keyed by its identity column primarykey. Its other columns are all
	''' null, with no default or reference.
	''' </summary>
	Public Function audit_customprospect_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table audit_customprospect "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_audit_customprospect primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
	
	''' <summary>
	''' audit_internetaddress is keyed by its identity column primarykey. Its other columns are all
	''' null, with no default or reference.
	''' </summary>
	Public Function audit_internetaddress_constraints(ByRef ctype_Renamed As Short) As Short
		
		cmd = "Alter table audit_internetaddress "
		
		If ctype_Renamed = 3 Then
			Exit Function
		ElseIf ctype_Renamed = 1 Then
			Exit Function
		ElseIf ctype_Renamed = 6 Then
			cmd = cmd & str_nocheck
			cmd = cmd & " constraint pk_audit_internetaddress primary key " & str_nonclustered & " (primarykey) "
			cmd = cmd & paren2
		ElseIf ctype_Renamed = 2 Then
			Exit Function
		End If
		
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
		
	End Function
End Module
