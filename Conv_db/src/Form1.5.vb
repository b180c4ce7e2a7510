' Adds schema-upgrade steps to the main form for a conversion that targets either SQL Server or
' Oracle, chosen by whether the form's Option1(3) button is checked. Both methods build text in
' the shared cmd, run it with SQLExecDirect on the shared ghstmt handle, then close the cursor
' with SQLFreeStmt so the next statement can reuse that handle. Progress goes to the fnum2 log and
' to lblStatus.
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class Form1
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns 0 on every path; statement failures are reported through DescribeError or ignored,
    ''' never returned. The sysinfo update runs on both platforms, the role grants only on the SQL
    ''' Server path.
    ''' </summary>
    Public Function modify_system_tables() As Short
        modify_system_tables = 0
        PrintLine(fnum2, "Update version to 2013 - table sysinfo")
        lblStatus.Text = "Update version - table sysinfo"
        cmd = " update sysinfo set version = '2013', display_type = 'C'"
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        End If
        retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        If (Form1.DefInstance.Option1(3).Checked = True) Then
            PrintLine(fnum2, "Add millennium_admin to server role sysadmin")
            lblStatus.Text = "Add millennium_admin to server role sysadmin"
            cmd = "EXEC sp_addsrvrolemember 'millennium_admin','sysadmin'"
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)

            PrintLine(fnum2, "Add millennium_admin to role db_owner")
            lblStatus.Text = "Add millennium_admin to role db_owner"
            cmd = "exec sp_addrolemember 'db_owner', 'millennium_admin'"
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)

        End If

        ' sqlversion is compared as text, so "2008" passes and "2000" does not; the ordering holds
        ' only while versions are four-digit strings.
        If Form1.DefInstance.Option1(3).Checked = True And sqlversion >= "2005" Then
            PrintLine(fnum2, "GRANT View Definition in SQL 2005/2008 to database")
            lblStatus.Text = "GRANT View Definition in SQL 2005/2008"
            grant_sql2005_milldata()
        End If

        updateViewlist()
        cmd = "Delete from fieldlst where table_name = 'structure_node'"
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)

        If Form1.DefInstance.Option1(3).Checked = True Then
            ' On SQL Server the drop is guarded by an existence check on ti_structure_node, so a
            ' database without that trigger raises no error; the result is discarded either way.
            cmd = "if exists (select * from sysobjects where id = object_id('ti_structure_node') and sysstat & 0xf = 8)" & vbLf
            cmd = cmd & "    drop trigger ti_structure_node"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) <> SQL_SUCCESS Then
            End If
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        Else
            ' The other platform drops the trigger unconditionally and ignores a failure, so a
            ' missing trigger does not stop the upgrade.
            cmd = "drop trigger ti_structure_node"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) <> SQL_SUCCESS Then
            End If
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

        cmd = "update report_groups set table_val = 'Mobile Reports' where table_val = 'PDA Reports' and table_code = 'pda'"
        If (SQLExecDirect(ghstmt, cmd, Len(cmd)) <> SQL_SUCCESS) Then
            Call DescribeError(ghdbc, ghstmt)
        End If
        retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        '-- Need to drop trigger for Oracle because of new age pub_price field change from numeric 10, 4 to 7, 2
        If Form1.DefInstance.Option1(3).Checked = False Then
            PrintLine(fnum2, "drop trigger in Oracle")
            lblStatus.Text = "drop trigger in Oracle"
            cmd = "drop trigger ta_research_source"
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            ' Commits the earlier sysinfo, fieldlst and report_groups changes on the Oracle path;
            ' the SQL Server path issues no commit here.
            cmd = "commit"
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Function
    ''' <summary>
    ''' Mode 0 disables and mode 1 enables every trigger on tablename, using Oracle's ALL TRIGGERS
    ''' or SQL Server's TRIGGER ALL. Any other mode leaves cmd holding the previously built
    ''' statement, which is then executed again.
    ''' </summary>
    Public Sub altertriggers(ByRef tablename As String, ByRef mode As Short)
        If Form1.DefInstance.Option1(3).Checked = False Then
            If mode = 0 Then
                cmd = "alter table " & Trim(tablename) & " disable ALL TRIGGERS"
            End If
            If mode = 1 Then
                cmd = "alter table " & Trim(tablename) & " enable  ALL TRIGGERS"
            End If
        ElseIf Form1.DefInstance.Option1(3).Checked = True Then
            If mode = 0 Then
                cmd = "alter table " & Trim(tablename) & " disable TRIGGER ALL"
            End If
            If mode = 1 Then
                cmd = "alter table " & Trim(tablename) & " enable  TRIGGER ALL"
            End If
        End If
        ' A failed enable or disable is reported through DescribeError.
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        End If
        retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
    End Sub
	
	Private Sub Frame2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Frame2.Enter
		
	End Sub
End Class
