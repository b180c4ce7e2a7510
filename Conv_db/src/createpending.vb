' Finishes the pending tables of the conversion. pending_constraints maps a numeric table code to
' a pending table and its user-id and pending-flag columns, then issues one ALTER that gives the
' user-id column the str_df_user default and the flag column a default of 'N', in SQL Server or
' Oracle syntax depending on Option1(3). ecommerce_pending_create adds the ecomisrcpt column when
' it is absent; the other creation routines have no body. All SQL runs on the shared ghstmt handle
' with the result in the shared retcode.
Option Strict Off
Option Explicit On
Module createpending
    
    ''' <summary>
    ''' Returns 0 on every path, including errors, so callers learn of failure only through
    ''' DescribeError. A code with no Case, or 6934 whose Case is empty, leaves pendtable blank and
    ''' exits before any SQL runs.
    ''' </summary>
    Function pending_constraints(ByRef tablenum As Short) As Short
        Dim ptable As String
        ' The fixed-length buffers pad with spaces to their width, which is why every use is
        ' trimmed; a longer value would be cut, and the longest user-id names assigned fill
        ' exactly 10 characters.
        Dim userfield As New VB6.FixedLengthString(10)
        Dim pendfield As New VB6.FixedLengthString(10)
        Dim pendtable As New VB6.FixedLengthString(32)

        ' Blanked first so an unmatched code is caught by the Trim test below.
        pendtable.Value = ""

        Select Case tablenum
            Case 6900
                pendtable.Value = "corebio_pending"
                userfield.Value = "coreuserid"
                pendfield.Value = "corepend"
            Case 6901
                pendtable.Value = "name_pending"
                userfield.Value = "nameuserid"
                pendfield.Value = "namepend"
            Case 6902
                pendtable.Value = "address_pending"
                userfield.Value = "addruserid"
                pendfield.Value = "addrpend"
            Case 6903
                pendtable.Value = "attribute_pending"
                userfield.Value = "attruserid"
                pendfield.Value = "attrpend"
            Case 6904
                pendtable.Value = "relation_pending"
                userfield.Value = "reluserid"
                pendfield.Value = "relpend"
            Case 6906
                pendtable.Value = "jobs_pending"
                userfield.Value = "jobsuserid"
                pendfield.Value = "jobspend"
            Case 6907
                pendtable.Value = "school_pending"
                userfield.Value = "schluserid"
                pendfield.Value = "schlpend"
            Case 6909
                pendtable.Value = "comments_pending"
                userfield.Value = "commuserid"
                pendfield.Value = "commpend"
            Case 6920
                pendtable.Value = "demogrph_pending"
                userfield.Value = "demouserid"
                pendfield.Value = "demopend"
            Case 6919
                pendtable.Value = "finance_pending"
                userfield.Value = "finuserid"
                pendfield.Value = "finpend"
            Case 6913
                pendtable.Value = "media_pending"
                userfield.Value = "mediauid"
                pendfield.Value = "mediapend"
            Case 6915
                pendtable.Value = "rating_pending"
                userfield.Value = "rateuserid"
                pendfield.Value = "ratepend"
            Case 6927
                pendtable.Value = "research_source_pending"
                userfield.Value = "resuserid"
                pendfield.Value = "respend"
            Case 6910
                pendtable.Value = "donor_pending"
                userfield.Value = "donruid"
                pendfield.Value = "donrpend"
            Case 6926
                pendtable.Value = "phone_pending"
                userfield.Value = "phnuserid"
                pendfield.Value = "phnpend"
            Case 6928
                pendtable.Value = "ecommerce_pending"
                userfield.Value = "ecomuserid"
                pendfield.Value = "ecomdoc"
            Case 6953
                pendtable.Value = "attendance_pending"
                userfield.Value = "attuserid"
                pendfield.Value = "attpend"
            Case 6954
                pendtable.Value = "event_guest_pending"
                userfield.Value = "guestuid"
                pendfield.Value = "guestpend"
            Case 6956
                pendtable.Value = "registration_pending"
                userfield.Value = "reguserid"
                pendfield.Value = "regpend"
            Case 6957
                pendtable.Value = "guest_items_pending"
                userfield.Value = "gitemuid"
                pendfield.Value = "gitempend"
            Case 6960
                pendtable.Value = "event_income_pending"
                userfield.Value = "eincuserid"
                pendfield.Value = "eincpend"
            Case 6969
                pendtable.Value = "custombio_pending"
                userfield.Value = "cbiouserid"
                pendfield.Value = "cbiopend"
            Case 6970
                pendtable.Value = "customprospect_pending"
                userfield.Value = "cprsuserid"
                pendfield.Value = "cprspend"
            Case 6981
                pendtable.Value = "internetaddress_pending"
                userfield.Value = "intuserid"
                pendfield.Value = "intpend"
            Case 6934
        End Select
        '--------------------------------------------------
        ' DO PENDING ALTERS HERE
        '  ADD USERID
        '  ADD PENDING
        '  COREPEND
        If Trim(pendtable.Value) = "" Then
            Exit Function
        End If
        ' Worked example for code 6902: the SQL Server form is Alter table address_pending
        ' followed by str_nocheck, DEFAULT (str_df_user) FOR addruserid, DEFAULT ('N') FOR
        ' addrpend; the Oracle form is Alter table address_pending MODIFY ( addruserid DEFAULT
        ' (str_df_user),addrpend DEFAULT ('N')).
        cmd = "Alter table " & Trim(pendtable.Value) & " "
        ' Checked selects SQL Server syntax, which attaches column defaults with DEFAULT ... FOR;
        ' unchecked uses Oracle's MODIFY to change the columns' defaults.
        If Form1.DefInstance.Option1(3).Checked = True Then
            cmd = cmd & str_nocheck
            cmd = cmd & " DEFAULT (" & str_df_user & ")     FOR " & Trim(userfield.Value) & ","
            cmd = cmd & " DEFAULT ('N')     FOR " & Trim(pendfield.Value) & ""
        Else
            cmd = cmd & " MODIFY ( "
            cmd = cmd & Trim(userfield.Value) & " DEFAULT (" & str_df_user & "),"
            cmd = cmd & Trim(pendfield.Value) & " DEFAULT ('N')"
            cmd = cmd & ")"
        End If
        ' Lets the form process pending messages and repaint the status before the blocking
        ' database call.
        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' SQLFreeStmt is called only when the ALTER did not return SQL_ERROR.
        If (retcode = SQL_ERROR) Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If
    End Function
    ''' <summary>
    ''' This and the other pending creation routines have no body; the functions return the Short
    ''' default of 0.
    ''' </summary>
    Sub custombio_pending_create()
    End Sub
	
	Public Function internetaddress_pending_create() As Short
	End Function
	
	Public Function event_income_pending_create() As Short
	End Function
	
	Public Function guest_items_pending_create() As Short
	End Function
	
	Public Function attendance_pending_create() As Short
	End Function
	
	Public Function event_guest_pending_create() As Short
	End Function
	
	Public Function finance_pending_create() As Short
	End Function
	
	Public Function rating_pending_create() As Short
		
	End Function
	
	Public Function registration_pending_create() As Short
		
	End Function
	
	Public Function media_pending_create() As Short
		
	End Function
	
	Public Function donor_pending_create() As Short
	End Function
	
	Public Function research_source_pending_create() As Short
		
	End Function
	
	Public Function demogrph_pending_create() As Short
		
	End Function
	
	Public Function customprospect_pending_create() As Short
		
	End Function
	
	Public Sub comments_pending_create()
	End Sub
	
	''' <summary>
	''' The column is added only when checkforcolumn returns False, so a table that already has
	''' ecomisrcpt gets no ALTER.
	''' </summary>
	Public Sub ecommerce_pending_create()
		
		'-- Alter pending table to make sure you have the new ecomisrcpt field
		
		Dim fieldname As String
		Dim tablename As String
		fieldname = "ecomisrcpt"
		tablename = "ecommerce_pending"
		
		If checkforcolumn(fieldname, tablename) = False Then
			' The column definition sits between the shared leftparen and paren fragments, so the
			' statement's bracketing follows their current values.
			cmd = " alter table ecommerce_pending add " & leftparen
			cmd = cmd & "ecomisrcpt  char(1)          null"
			cmd = cmd & paren
			' A failure is reported through DescribeError, and the cursor is closed either way so
			' ghstmt can be reused.
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				DescribeError(ghdbc, ghstmt)
			End If
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
		End If
	End Sub
	
	Public Sub relation_pending_create()
		
	End Sub
	
	Public Sub corebio_pending_create()
	End Sub
	
	Public Sub name_pending_create()
	End Sub
	
	Public Sub address_pending_create()
	End Sub
	
	Public Sub phone_pending_create()
	End Sub
	
	Public Sub jobs_pending_create()
	End Sub
	
	Public Sub school_pending_create()
	End Sub
	
	Public Sub attribute_pending_create()
	End Sub
End Module
