' Runs a one-way database upgrade against either SQL Server or Oracle, chosen by Option1(3),
' writing progress to a log file and to lblStatus as it goes. It first checks that sysinfo already
' has the sps_url column, then works in phases: it loads the table lists, alters tables,
' constraints, views, grants, indexes and keys, fixes data, adds standard lookups, runs update
' scripts, creates packages, procedures and triggers, and finally builds report data and standard
' reports. Most phases walk lstTablename and choose work by each item's ItemData code, calling
' helpers that share the global ODBC handles ghenv, ghdbc, ghdbc2, ghstmt and ghstmt2. The shared
' stopprog flag is checked between phases, and a set flag jumps to Ending, which releases the ODBC
' handles and reports whether the run finished.
Partial Friend Class Form1
	Inherits System.Windows.Forms.Form


  Sub Start_it()
    Dim gi As Boolean = True
    Dim rc As Short
    Try
      ' Lets pending window messages run before the long synchronous work starts. The whole run is
      ' on the UI thread, so later status changes are followed by Refresh calls to repaint the
      ' form.
      Application.DoEvents()

      ' fnum2 is shared state: it takes the next free file number, and every PrintLine in the run
      ' writes to it. createtables1 also receives the same log path, so that component logs to the
      ' same file.
      fnum2 = FreeFile()
      Dim logfile As String = homedir & "\log\conv2013.log"
      createtables1.logfile = logfile
      Try
        FileOpen(fnum2, createtables1.logfile, OpenMode.Append)
      Catch ex As System.IO.DirectoryNotFoundException ' error 76, directory does not exist
        ' Append mode cannot create the missing log folder, so the folder is made and the open is
        ' tried once more. A second failure falls through to the outer Catch.
        MkDir(homedir & "\log")
        FileOpen(fnum2, createtables1.logfile, OpenMode.Append)
      End Try
      PrintLine(fnum2, "*************************************************")
      PrintLine(fnum2, "conv2013 start - " & Now.ToString)

      lblStatus.Text = "Checking for correct database version"
      PrintLine(fnum2, "Checking for correct database version")
      Dim fieldname As String = "sps_url"
      ' The presence of sps_url in sysinfo is the only schema gate. If it fails, stopprog is set
      ' and control jumps straight to cleanup before any change is made.
      Dim result As Boolean = checkforcolumn(fieldname, "sysinfo")

      If result = False Then
        PrintLine(fnum2, "Incorrect database schema, missing sps_url in sysinfo table.")
        MsgBox("You must have version 7.9.x of Sage Millennium installed before upgrading to 2013")
        stopprog = True

        GoTo Ending
      Else

        ' check database type
        If Form1.DefInstance.Option1(3).Checked = True Then
          ' do sql server

          retcode = SQLGetInfoString(ghdbc, 16, databasename, 256, 0)
          ' A return of -1 from the ODBC call sends the connection and statement handles to
          ' DescribeError. The run still continues, so databasename may be empty in the log line.
          If (retcode = -1) Then
            DescribeError(ghdbc, ghstmt)

          End If
          ' databasename was filled into a 256-character buffer, so the nulls and padding are
          ' stripped before it is logged. sqlversion is kept for the later "2005" check before the
          ' millreports grants.
          databasename = Trim(StripNullStrings(databasename))
          sqlversion = get_sql_version()
          PrintLine(fnum2, "conv2013 running against SQL Database - " & Trim(databasename) & " version of SQL - " & sqlversion)
        Else
          PrintLine(fnum2, "conv2013 running against Oracle")
        End If

        ' The loaders and modify_system_tables run once, before any loop over lstTablename. Every
        ' later per-table phase depends on the order of the items in that list and on their
        ' ItemData codes.
        load_lookups()
        load_lookups_custom()
        load_profiles()
        load_events()
        load_membership()
        load_report_tables()
        load_systemtables()
        load_audittables()
        load_pendingtables()

        modify_system_tables()
        ' need to drop constraints on the tables we are going to drop prim key on
        For index = 0 To lstTablename.Items.Count - 1
          ' Each table loop tests stopprog at the top of an iteration. A stop raised during one
          ' table takes effect before the next table, and the table already in progress is not
          ' rolled back.
          If stopprog = True Then
            GoTo Ending
          End If
          ' Foreign-key style constraints ("F") are dropped here for codes 0, 15, 43 and 44. They
          ' stay dropped through the table changes and the data fixes, and are recreated only in
          ' the loop after the standard lookups.
          Select Case lstTablename.Items(index).ItemData
            Case 0, 15, 43, 44
              drop_constraints(Trim(lstTablename.Items(index).ToString), "F")
          End Select
        Next index

        If Form1.DefInstance.Option1(3).Checked = True Then
          ' The rename uses the syntax native to each engine, and its return code is not checked.
          ' If the table was already renamed, the run goes on, and campaign_division is later
          ' given standard lookups.
          cmd = "sp_rename 'structure_node','campaign_division'"
          retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
          retcode = SQLFreeStmt(ghstmt, 0)

        Else
          cmd = "rename structure_node to campaign_division"
          retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
          retcode = SQLFreeStmt(ghstmt, 0)
        End If

        ' Drop corebio09, corebio22, corebio25 indexes
        drop_index_new("corebio", "corebio09")
        drop_index_new("corebio", "corebio22")
        drop_index_new("corebio", "corebio25")

        For index = 0 To lstTablename.Items.Count - 1
          If stopprog = True Then
            GoTo Ending
          End If

          Select Case lstTablename.Items(index).ItemData
            ' Only the listed codes are altered. For example, an item with ItemData 8205 is
            ' altered here, granted below, and given the primary-key rebuild, while an item with
            ' code 15 is only altered.
            Case 0, 4, 5, 6, 8, 15, 41, 43, 44, 118, 121, 281, 286, 293, 296, 298, 299, 400, 401, 6928, 9969, 8205, 8206, 8207, 8208, 8204
              lblStatus.Text = "Create/Modify Table, " & Trim(lstTablename.Items(index).ToString)
              Form1.DefInstance.Refresh()
              PrintLine(fnum2, "table " & Trim(lstTablename.Items(index).ToString) & " start - " & Now.ToString)
              ' For each altered table the order is: trigger call 0, the create/modify routine,
              ' trigger call 1, then drop "D" constraints and create mode 2, then drop "C"
              ' constraints and create mode 1. Each drop comes directly before its matching
              ' create, so no kind of constraint is left missing after the step.
              altertriggers(Trim(lstTablename.Items(index).ToString), 0)
              ' call create table routine to add/modify fields
              createtables(lstTablename.Items(index).ItemData, 0, Trim(lstTablename.Items(index).ToString))
              altertriggers(Trim(lstTablename.Items(index).ToString), 1)
              drop_constraints(Trim(lstTablename.Items(index).ToString), "D")
              createconstraints(lstTablename.Items(index).ItemData, 2, Trim(lstTablename.Items(index).ToString))
              drop_constraints(Trim(lstTablename.Items(index).ToString), "C")
              createconstraints(lstTablename.Items(index).ItemData, 1, Trim(lstTablename.Items(index).ToString))

              ' Views are rebuilt per table with the engine-specific routine, using the same name
              ' and ItemData that drove the alteration above.
              Select Case Form1.DefInstance.Option1(3).Checked
                Case True
                  view_sqlserver(Trim(lstTablename.Items(index).ToString), lstTablename.Items(index).ItemData)
                Case False
                  view_oracle_new(Trim(lstTablename.Items(index).ToString), lstTablename.Items(index).ItemData)
              End Select

          End Select
          Select Case lstTablename.Items(index).ItemData
            ' Grant codes are a separate list from the alteration list. Code 4, for example, is
            ' altered but not granted. Each engine gets a normal grant with mode 1, then a
            ' pending-table grant.
            Case 43, 44, 400, 401, 121, 296, 298, 299, 8205, 8206, 8207, 8208
              lblStatus.Text = "Grants on table " & Trim(lstTablename.Items(index).ToString)
              PrintLine(fnum2, "Grants on table " & Trim(lstTablename.Items(index).ToString))

              Select Case Form1.DefInstance.Option1(3).Checked
                Case True
                  grant_sqlserver(Trim(lstTablename.Items(index).ToString), lstTablename.Items(index).ItemData, 1)
                  grant_pending_sqlserver(Trim(lstTablename.Items(index).ToString), lstTablename.Items(index).ItemData)
                Case False
                  grant_oracle(Trim(lstTablename.Items(index).ToString), lstTablename.Items(index).ItemData, 1)
                  grant_pending_oracle(Trim(lstTablename.Items(index).ToString), lstTablename.Items(index).ItemData)
              End Select

          End Select

          Select Case lstTablename.Items(index).ItemData
            ' Select Case takes only the first Case that matches. Codes 43 and 44 therefore get
            ' the drop-and-recreate of indexes here and do not reach the primary-key branch below,
            ' even though that list names them too.
            Case 43, 44
              lblStatus.Text = "Drop/Create Indexes Table, " & Trim(lstTablename.Items(index).ToString)
              PrintLine(fnum2, "Drop/Create Indexes Table, " & Trim(lstTablename.Items(index).ToString))
              drop_index(Trim(lstTablename.Items(index).ToString))
              createindex(lstTablename.Items(index).ItemData, Trim(lstTablename.Items(index).ToString))

            Case 0
              lblStatus.Text = "Drop/Create New Indexes Table, " & Trim(lstTablename.Items(index).ToString)
              PrintLine(fnum2, "Drop/Create New Indexes Table, " & Trim(lstTablename.Items(index).ToString))
              ' Code 0 only gets new indexes created. There is no drop_index call first, unlike
              ' the other two branches.
              createindex_new(lstTablename.Items(index).ItemData, Trim(lstTablename.Items(index).ToString))

            Case 43, 44, 400, 401, 296, 298, 299, 8205, 8206, 8207, 8208
              lblStatus.Text = "Drop/Create Primary Keys Table, " & Trim(lstTablename.Items(index).ToString)
              PrintLine(fnum2, "Drop/Create Primary Keys Table, " & Trim(lstTablename.Items(index).ToString))

              ' For the remaining key codes, the old primary key ("K") is dropped and recreated
              ' with mode 6. The indexes are then dropped and rebuilt, so the new indexes follow
              ' the new key.
              drop_constraints(Trim(lstTablename.Items(index).ToString), "K")
              createconstraints(lstTablename.Items(index).ItemData, 6, Trim(lstTablename.Items(index).ToString))
              drop_index(Trim(lstTablename.Items(index).ToString))
              createindex(lstTablename.Items(index).ItemData, Trim(lstTablename.Items(index).ToString))
          End Select
        Next index

        If stopprog = True Then GoTo Ending

        lblStatus.Text = "2013 Data Fix Section"
        PrintLine(fnum2, "2013 Data Fix Section")

        ' Each data fix is wrapped in altertriggers 0 and 1 on the tables it writes. Both
        ' statement handles are then freed so the next fix starts with clean statements.
        ' research_source is wrapped together with donor, so both trigger calls must stay around
        ' update_research_source.
        altertriggers("donor", 0)
        altertriggers("research_source", 0)
        update_research_source()
        altertriggers("donor", 1)
        altertriggers("research_source", 1)
        retcode = SQLFreeStmt(ghstmt, 0)
        retcode = SQLFreeStmt(ghstmt2, 0)

        altertriggers("gift_types", 0)
        update_gift_types()
        altertriggers("gift_types", 1)
        retcode = SQLFreeStmt(ghstmt, 0)
        retcode = SQLFreeStmt(ghstmt2, 0)

        altertriggers("dues_types", 0)
        update_dues_types()
        altertriggers("dues_types", 1)
        retcode = SQLFreeStmt(ghstmt, 0)
        retcode = SQLFreeStmt(ghstmt2, 0)

        altertriggers("quid_pro_quo_items", 0)
        update_quid_pro_type_items()
        altertriggers("quid_pro_quo_items", 1)
        retcode = SQLFreeStmt(ghstmt, 0)
        retcode = SQLFreeStmt(ghstmt2, 0)

        altertriggers("relationships", 0)
        update_pm_code()
        altertriggers("relationships", 1)
        retcode = SQLFreeStmt(ghstmt, 0)
        retcode = SQLFreeStmt(ghstmt2, 0)

        altertriggers("assignments", 0)
        update_assignments()
        altertriggers("assignments", 1)
        retcode = SQLFreeStmt(ghstmt, 0)
        retcode = SQLFreeStmt(ghstmt2, 0)

        altertriggers("userlist", 0)
        update_qlikView_Group()
        altertriggers("userlist", 1)
        retcode = SQLFreeStmt(ghstmt, 0)
        retcode = SQLFreeStmt(ghstmt2, 0)

        altertriggers("gifts", 0)
        ' The gifts and dues fixes each run three steps in a fixed order: check for duplicate
        ' transaction numbers, apply the joint pledge credit fix, then recompute the payment
        ' totals. ghstmt is freed between the steps because each one reuses it.
        check_for_duplicate_transaction_numbers_gifts()
        retcode = SQLFreeStmt(ghstmt, 0)
        gifts_joint_pledge_credit_fix()
        retcode = SQLFreeStmt(ghstmt, 0)
        gifts_payment_totals()
        altertriggers("gifts", 1)
        retcode = SQLFreeStmt(ghstmt, 0)
        retcode = SQLFreeStmt(ghstmt2, 0)

        altertriggers("dues", 0)
        check_for_duplicate_transaction_numbers_dues()
        retcode = SQLFreeStmt(ghstmt, 0)
        dues_joint_pledge_credit_fix()
        retcode = SQLFreeStmt(ghstmt, 0)
        dues_payment_totals()
        altertriggers("dues", 1)
        retcode = SQLFreeStmt(ghstmt, 0)
        retcode = SQLFreeStmt(ghstmt2, 0)

        altertriggers("sustainerpayments", 0)
        update_sustainerpayments()
        altertriggers("sustainerpayments", 1)
        retcode = SQLFreeStmt(ghstmt, 0)
        retcode = SQLFreeStmt(ghstmt2, 0)

        altertriggers("report_descripts", 0)
        Report_template_dup_delete()
        altertriggers("report_descripts", 1)
        retcode = SQLFreeStmt(ghstmt, 0)
        retcode = SQLFreeStmt(ghstmt2, 0)

        ' srcpath from get_report_path is passed to report_options_populate. On SQL Server the
        ' connection is still on the main database at this point, so report_options is named
        ' through millreports with a three-part name.
        Dim srcpath As String = get_report_path()
        Select Case Form1.DefInstance.Option1(3).Checked
          Case True

            altertriggers("millreports..report_options", 0)
          Case False
            altertriggers("report_options", 0)
        End Select
        report_options_populate(srcpath)

        Select Case Form1.DefInstance.Option1(3).Checked
          Case True

            altertriggers("millreports..report_options", 1)
          Case False
            altertriggers("report_options", 1)
        End Select
        retcode = SQLFreeStmt(ghstmt, 0)
        retcode = SQLFreeStmt(ghstmt2, 0)


        lblStatus.Text = "Add Standard Lookups"
        PrintLine(fnum2, "Add Standard Lookups")
        ' The five lookup groups get the same blank arguments and differ only in the fourth flag.
        ' item_name is the only one given "N".
        add_new_standard_lookups("item_name", " ", " ", "N", " ")
        add_new_standard_lookups("collection_status", " ", " ", "Y", " ")
        add_new_standard_lookups("campaign_division", " ", " ", "Y", " ")
        add_new_standard_lookups("language_preference", " ", " ", "Y", " ")
        add_new_standard_lookups("status", " ", " ", "Y", " ")

        ' need to drop constraints on the tables we are going to drop primary key and index on
        For index = 0 To lstTablename.Items.Count - 1
          If stopprog = True Then
            GoTo Ending
          End If
          Select Case lstTablename.Items(index).ItemData
            Case 0, 15, 43, 44
              drop_constraints(Trim(lstTablename.Items(index).ToString), "F")
              createconstraints(lstTablename.Items(index).ItemData, 3, Trim(lstTablename.Items(index).ToString))
          End Select
        Next index
        If stopprog = True Then
          GoTo Ending
        End If
        PrintLine(fnum2, "update fieldlst table start - " & Now.ToString)
        lblStatus.Text = "Update fieldlst table"
        Form1.DefInstance.Refresh()
        ' The fieldlst update procedure runs before its update script, and the phase is timed in
        ' the log with start and stop lines.
        fieldlst_update_proc()
        fieldlst_run_updatescript()
        PrintLine(fnum2, "update fieldlst table stop - " & Now.ToString)

        If stopprog = True Then GoTo Ending
        PrintLine(fnum2, "Update systemplate table script start - " & Now.ToString)
        lblStatus.Text = "Update systemplate table script"
        Form1.DefInstance.Refresh()
        ' update systemplate script
        Select Case Form1.DefInstance.Option1(3).Checked
          Case True
            ' The systemplate script is a per-engine file read from homedir. The two paths differ
            ' in both folder and file name.
            createscripts_sql(homedir & "\SQL scripts\systemplate update_80.sql")
          Case False
            createscripts_oracle(homedir & "\Oraclescripts\systemplate update_80ora.sql")
        End Select

        lblStatus.Text = ""

        ' create global packages

        If Form1.DefInstance.Option1(3).Checked = False Then
          If stopprog = True Then GoTo Ending
          PrintLine(fnum2, "Create global packages ")
          lblStatus.Text = "Create Global Packages"
          Form1.DefInstance.Refresh()

          create_global_package(homedir & "\trigorcl\pkg_dels.sql")
          create_global_package(homedir & "\trigorcl\pkg_holder.sql")

          For index = 0 To lstTablename.Items.Count - 1
            If stopprog = True Then
              GoTo Ending
            End If
            lblStatus.Text = "Create packages for " & Trim(lstTablename.Items(index).ToString)
            PrintLine(fnum2, "Create packages for " & Trim(lstTablename.Items(index).ToString))
            create_packages(lstTablename.Items(index).ItemData)

          Next index
        End If
        lblStatus.Text = ""
        If stopprog = True Then GoTo Ending
        PrintLine(fnum2, "create triggers/stored procedures start - " & Now.ToString)

        Select Case Form1.DefInstance.Option1(3).Checked
          Case False
            If stopprog = True Then GoTo Ending

            lblStatus.Text = "Create stored procedures"
            Form1.DefInstance.Refresh()

            ' Procedure files run in the listed order from the Oracle folder. The execute grants
            ' follow, and only once the files have run. A grant failure is described but does not
            ' stop the run.
            create_stored_procedures(homedir & "\trigorcl\proc20.sql")
            create_stored_procedures(homedir & "\trigorcl\proc23.sql")
            create_stored_procedures(homedir & "\trigorcl\proc27.sql")
            create_stored_procedures(homedir & "\trigorcl\proc27a.sql")


            create_stored_procedures(homedir & "\trigorcl\proc6d.sql")
            create_stored_procedures(homedir & "\trigorcl\proc6d.sql")
            create_stored_procedures(homedir & "\trigorcl\proc6b.sql")
            create_stored_procedures(homedir & "\trigorcl\proc6c.sql")
            create_stored_procedures(homedir & "\trigorcl\proc6f.sql")

            create_stored_procedures(homedir & "\trigorcl\proc8.sql")
            create_stored_procedures(homedir & "\trigorcl\proc4.sql")
            create_stored_procedures(homedir & "\trigorcl\proc4a.sql")
            create_stored_procedures(homedir & "\trigorcl\proc12.sql")
            create_stored_procedures(homedir & "\trigorcl\def_05.sql")
            create_stored_procedures(homedir & "\trigorcl\def_08.sql")
            create_stored_procedures(homedir & "\trigorcl\proc10.sql")

            create_stored_procedures(homedir & "\trigorcl\proc10a.sql")
            create_stored_procedures(homedir & "\trigorcl\proc05c.sql")
            create_stored_procedures(homedir & "\trigorcl\proc08c.sql")
            create_stored_procedures(homedir & "\trigorcl\proc11.sql")
            create_stored_procedures(homedir & "\trigorcl\proc11a.sql")

            create_stored_procedures(homedir & "\trigorcl\proc22.sql")
            create_stored_procedures(homedir & "\trigorcl\proc17.sql")
            create_stored_procedures(homedir & "\trigorcl\proc17a.sql")
            create_stored_procedures(homedir & "\trigorcl\proc29.sql")

            create_stored_procedures(homedir & "\trigorcl\def_00.sql")
            create_stored_procedures(homedir & "\trigorcl\def_15.sql")
            create_stored_procedures(homedir & "\trigorcl\def_03.sql")
            create_stored_procedures(homedir & "\trigorcl\def_05.sql")
            create_stored_procedures(homedir & "\trigorcl\def_07.sql")
            create_stored_procedures(homedir & "\trigorcl\def_08.sql")
            create_stored_procedures(homedir & "\trigorcl\def_16.sql")
            create_stored_procedures(homedir & "\trigorcl\def_42.sql")
            cmd = "  grant execute on corebio_delete to PUBLIC"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
              DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, 0)

            cmd = "  grant execute on mergeid to millennium_admin"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
              DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, 0)

          Case True
            lblStatus.Text = "Create stored procedures"
            Form1.DefInstance.Refresh()

            ' The SQL Server branch loads its own set of procedure files from the triggers folder.
            ' The two grants at the end are the same as on Oracle, issued in the opposite order.
            create_stored_procedures(homedir & "\triggers\proc20.sql")

            create_stored_procedures(homedir & "\triggers\proc27.sql")
            create_stored_procedures(homedir & "\triggers\proc23.sql")

            create_stored_procedures(homedir & "\triggers\proc6.sql")

            create_stored_procedures(homedir & "\triggers\proc8.sql")
            create_stored_procedures(homedir & "\triggers\proc4.sql")
            create_stored_procedures(homedir & "\triggers\proc12.sql")
            create_stored_procedures(homedir & "\triggers\proc10.sql")
            create_stored_procedures(homedir & "\triggers\proc11.sql")

            create_stored_procedures(homedir & "\triggers\proc22.sql")
            create_stored_procedures(homedir & "\triggers\proc17.sql")
            create_stored_procedures(homedir & "\triggers\proc29.sql")

            create_stored_procedures(homedir & "\triggers\def_00.sql")
            create_stored_procedures(homedir & "\triggers\def_03.sql")
            create_stored_procedures(homedir & "\triggers\def_05.sql")
            create_stored_procedures(homedir & "\triggers\def_07.sql")
            create_stored_procedures(homedir & "\triggers\def_08.sql")
            create_stored_procedures(homedir & "\triggers\def_16.sql")
            create_stored_procedures(homedir & "\triggers\def_42.sql")
            create_stored_procedures(homedir & "\triggers\def_15.sql")
            cmd = " grant execute on mergeid to millennium_admin"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
              DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, 0)

            cmd = " grant execute on corebio_delete to public"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
              DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, 0)
        End Select
        lblStatus.Text = ""
        Select Case Form1.DefInstance.Option1(3).Checked
          Case False
            'create triggers
            For index = 0 To lstTablename.Items.Count - 1
              If stopprog = True Then
                GoTo Ending
              End If
              lblStatus.Text = "Create triggers for " & Trim(lstTablename.Items(index).ToString)
              PrintLine(fnum2, "Create triggers for " & Trim(lstTablename.Items(index).ToString))
              ' Trigger choice by code: 8205 is 7000 or more and not excluded, so it gets lookup
              ' triggers. 9969 is excluded, so it falls to the standard triggers. 350 is between
              ' 300 and 399, so it gets audit triggers. The audit range is handled on Oracle only.
              If lstTablename.Items(index).ItemData >= 7000 And lstTablename.Items(index).ItemData <> 9920 And lstTablename.Items(index).ItemData <> 9962 And lstTablename.Items(index).ItemData <> 9969 Then
                createtriggers_lookupsORA(lstTablename.Items(index).ToString, lstTablename.Items(index).ItemData)
              ElseIf lstTablename.Items(index).ItemData >= 300 And lstTablename.Items(index).ItemData <= 399 Then
                trigger_audit_orcl(lstTablename.Items(index).ItemData)
              Else
                createtriggers_orcl(lstTablename.Items(index).ItemData)
              End If

            Next index
            PrintLine(fnum2, "create triggers/stored procedures stop - " & Now.ToString)
          Case True
            Form1.DefInstance.Refresh()
            For index = 0 To lstTablename.Items.Count - 1
              If stopprog = True Then
                GoTo Ending
              End If
              lblStatus.Text = "Create triggers for " & Trim(lstTablename.Items(index).ToString)
              PrintLine(fnum2, "Create triggers for " & Trim(lstTablename.Items(index).ToString))
              ' On SQL Server there is no audit-range case, so a code such as 350 gets the
              ' standard createtriggers.
              If lstTablename.Items(index).ItemData >= 7000 And lstTablename.Items(index).ItemData <> 9920 And lstTablename.Items(index).ItemData <> 9962 And lstTablename.Items(index).ItemData <> 9969 Then
                createtriggers_lookupsSQL(lstTablename.Items(index).ToString, lstTablename.Items(index).ItemData)
              Else
                createtriggers(lstTablename.Items(index).ItemData)
              End If

            Next index
        End Select


        If Form1.DefInstance.Option1(3).Checked = True Then
          ' Each engine drops a different userlist trigger name. The return code is ignored, so a
          ' trigger that is missing does not stop the run.
          cmd = "drop trigger ti_userlist"
          retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
          retcode = SQLFreeStmt(ghstmt, 0)
        Else
          cmd = "drop trigger tb_userlist"
          retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
          retcode = SQLFreeStmt(ghstmt, 0)
        End If
        If stopprog = True Then GoTo Ending


        If Form1.DefInstance.Option1(3).Checked = True Then

          PrintLine(fnum2, "switch to millreports database")
          Form1.DefInstance.lblStatus.Text = "switch to millreports database"

          ' From here on, the SQL Server connection works inside millreports. That is why
          ' report_options below needs no database prefix, and why the standard report scripts run
          ' in that database.
          cmd = "use millreports"
          If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
            DescribeError(ghdbc, ghstmt)
          End If
          retcode = SQLFreeStmt(ghstmt, 0)
        End If

        ' sqlversion is compared as the exact string "2005" taken from get_sql_version. Any other
        ' value skips this grant.
        If Form1.DefInstance.Option1(3).Checked = True And sqlversion = "2005" Then
          PrintLine(fnum2, "GRANT View Definition in SQL 2005 to millreports db")
          lblStatus.Text = "GRANT View Definition in SQL 2005 - millreports"
          grant_sql2005_millreports()

        End If

        ' After the database switch, report_options is wrapped in trigger calls 0 and 1 under its
        ' plain name for both engines, around update_report_options.
        altertriggers("report_options", 0)
        update_report_options()
        altertriggers("report_options", 1)
        retcode = SQLFreeStmt(ghstmt, 0)
        retcode = SQLFreeStmt(ghstmt2, 0)
        If stopprog = True Then
          GoTo Ending
        End If

        ' The standard report scripts are loaded per engine from homedir. The Oracle list loads
        ' Prospect Tracking before Pledge, while the SQL Server list loads them the other way
        ' round.
        If Form1.DefInstance.Option1(3).Checked = True Then
          ' sql
          PrintLine(fnum2, "Create standard reports - " & Now.ToString)
          Form1.DefInstance.lblStatus.Text = "Create standard reports"
          createscripts_sql(homedir & "\SQL scripts\PDA Reports.SQL")
          createscripts_sql(homedir & "\SQL scripts\Bio Reports.SQL")
          createscripts_sql(homedir & "\SQL scripts\Daily Reports.SQL")
          createscripts_sql(homedir & "\SQL scripts\Events Reports.SQL")
          createscripts_sql(homedir & "\SQL scripts\Pledge Reports.sql")
          createscripts_sql(homedir & "\SQL scripts\Prospect Tracking Reports.SQL")
          Form1.DefInstance.lblStatus.Text = " "
        Else

          PrintLine(fnum2, "Create standard reports - " & Now.ToString)
          Form1.DefInstance.lblStatus.Text = "Create standard reports"
          createscripts_oracle(homedir & "\Oraclescripts\Oracle - PDA Reports.SQL")
          createscripts_oracle(homedir & "\Oraclescripts\Oracle - Bio Reports.SQL")
          createscripts_oracle(homedir & "\Oraclescripts\Oracle - Daily Reports.SQL")
          createscripts_oracle(homedir & "\Oraclescripts\Oracle - Events Reports.SQL")
          createscripts_oracle(homedir & "\Oraclescripts\Oracle - Prospect Tracking reports.sql")
          createscripts_oracle(homedir & "\Oraclescripts\Oracle - Pledge Reports.sql")
          Form1.DefInstance.lblStatus.Text = " "

        End If
        If stopprog = True Then

        End If
      End If
' Both the normal end and every GoTo on stopprog arrive here. The main statement handle is
' released with a different option than the 0 used after each command. Both connections are then
' disconnected and freed, and finally the environment.
Ending:

      lblStatus.Text = ""
      Me.Refresh()


      rc = SQLFreeStmt(ghstmt, 1)
      rc = SQLDisconnect(ghdbc)
      rc = SQLFreeConnect(ghdbc)

      rc = SQLDisconnect(ghdbc2)
      rc = SQLFreeConnect(ghdbc2)

      rc = SQLFreeEnv(ghenv)

      ' stopprog decides which closing message and log line are shown. A schema failure that
      ' already showed its own message still gets the stopped-before-complete message here.
      If stopprog = True Then
        PrintLine(fnum2, "conv2013 stopped before complete - " & Now.ToString)
        MsgBox("Conversion Utility 2013 stopped before complete.  Your Database may not be properly configured for 2013")

      Else
        PrintLine(fnum2, "conv2013 stop - " & Now.ToString)

        MsgBox("Conversion Utility 2013 complete." & vbLf & vbLf & "You will need to restart your IIS for the new Standard Lookup codes to take effect.")

      End If


    Catch ex As Exception


      ' An exception anywhere in the outer Try jumps here, past Ending. On this path the handle
      ' release and the final log line are not run; only this error dialog is shown.
      MessageBox.Show("Conversion Utility 2013 stopped before complete. Your Database may not be properly configured for 2013" & vbCrLf & vbCrLf & " You may not be logged on to the server as a user who has right permissions, check the LOG directory.", "Data Base update - conv2013 Utility", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Try

    ' The form closes after both the normal path and the exception path, so each run of Start_it
    ' ends the window.
    Form1.DefInstance.Close()

  End Sub


End Class
