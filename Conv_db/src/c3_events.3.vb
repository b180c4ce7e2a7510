Option Strict Off
Option Explicit On
Partial Module c3_events

    ''' <summary>
    ''' Builds and sends one ALTER TABLE for event_type, chosen by ctype_Renamed: 1 adds the
    ''' table_actv check, 6 the primary key, 2 the column defaults, and 3 sends nothing. The
    ''' five functions below repeat this text with only the table name changed, so an edit to
    ''' any clause belongs in all six.
    ''' </summary>
    Public Function event_type_constraints(ByRef ctype_Renamed As Short) As Short 'event types table
        ' cmd is not local to this function, so it is reset at the start. Otherwise the text
        ' of the previous statement would be carried into this one.
        cmd = " "
        cmd = cmd & "Alter table event_type "
        'depending on the type of constraint we will need to include appropriate statements
        If ctype_Renamed = 3 Then '3 = del
            ' 3 skips the build, the DoEvents call and the execute alike, so this function
            ' never drops a constraint.
            GoTo EventExitSub
        ElseIf ctype_Renamed = 1 Then '1 = check
            cmd = cmd & Conv_db.Membership.str_nocheck
            ' A NULL table_actv still passes this check, because IN gives unknown rather than
            ' false for NULL. Only non-null values other than 'Y' and 'N' are refused.
            cmd = cmd & " CONSTRAINT ck_event_type_actv CHECK (table_actv in ('Y','N')) "
            cmd = cmd & Conv_db.createtables1.paren
        ElseIf ctype_Renamed = 6 Then '6=PK
            cmd = cmd & Conv_db.Membership.str_nocheck
            ' A primary key needs table_code to be unique and non-null. Adding it fails if
            ' current rows hold duplicate or NULL codes, and the error then arrives through
            ' DescribeError.
            cmd = cmd & " constraint pk_event_type primary key " & Conv_db.Membership.str_nonclustered & " (table_code) "
            cmd = cmd & Conv_db.createtables1.paren2 'a null field statement
        ElseIf ctype_Renamed = 2 Then '2=DF
            ' The edition option is read from the form on every call, so the syntax follows
            ' whatever is selected at that moment, and Form1's default instance must exist.
            ' Checked builds named DEFAULT ... FOR clauses; anything else builds the MODIFY
            ' list below.
            If Form1.DefInstance.Option1(3).Checked = True Then 'enterprise edition
                cmd = cmd & Conv_db.Membership.str_nocheck
                ' Each default is a separate named constraint, separated by commas, with no
                ' comma after the last one. Names carry the table name so they do not clash
                ' between the six tables.
                cmd = cmd & " CONSTRAINT df_event_type_type DEFAULT (' ') for table_type,"
                cmd = cmd & " CONSTRAINT df_event_type_amt1 DEFAULT (0) for table_amt1,"
                cmd = cmd & " CONSTRAINT df_event_type_amt2 DEFAULT (0) for table_amt2,"
                ' The four group columns share this default. Keep it equal to the value in the
                ' MODIFY list below.
                cmd = cmd & " CONSTRAINT df_event_type_mgp1 DEFAULT (67108863) for table_mgp1,"
                cmd = cmd & " CONSTRAINT df_event_type_mgp2 DEFAULT (67108863) for table_mgp2,"
                cmd = cmd & " CONSTRAINT df_event_type_agp1 DEFAULT (67108863) for table_agp1,"
                cmd = cmd & " CONSTRAINT df_event_type_agp2 DEFAULT (67108863) for table_agp2,"
                cmd = cmd & " CONSTRAINT df_event_type_date DEFAULT (" & Conv_db.Membership.str_df_date & ") for table_date,"
                cmd = cmd & " CONSTRAINT df_event_type_user DEFAULT (" & Conv_db.Membership.str_df_user & ") for table_user,"
                cmd = cmd & " CONSTRAINT df_event_type_ugrp DEFAULT (' ') for table_ugrp,"
                ' 'N' must stay inside the set allowed by ck_event_type_actv, or rows inserted
                ' without table_actv would be refused once both constraints exist.
                cmd = cmd & " CONSTRAINT df_event_type_actv DEFAULT ('N') for table_actv"
            Else
                ' This form lists the columns inside one MODIFY ( ... ) with no constraint
                ' names and no str_nocheck prefix. Both branches must give the same values for
                ' the same eleven columns. Every item but the last ends in a comma, and the
                ' last one closes the parenthesis.
                cmd = cmd & "MODIFY ("
                cmd = cmd & " table_type DEFAULT (' '),"
                cmd = cmd & " table_amt1 DEFAULT (0),"
                cmd = cmd & " table_amt2 DEFAULT (0),"
                cmd = cmd & " table_mgp1 DEFAULT (67108863),"
                cmd = cmd & " table_mgp2 DEFAULT (67108863),"
                cmd = cmd & " table_agp1 DEFAULT (67108863),"
                cmd = cmd & " table_agp2 DEFAULT (67108863),"
                cmd = cmd & " table_date DEFAULT (" & Conv_db.Membership.str_df_date & "),"
                cmd = cmd & " table_user DEFAULT (" & Conv_db.Membership.str_df_user & "),"
                cmd = cmd & " table_ugrp DEFAULT (' '),"
                cmd = cmd & " table_actv DEFAULT ('N') )"
            End If
        End If
        ' SQLExecDirect blocks until the server answers, so pending paint messages are handled
        ' first. Queued clicks can also run here, and they must not change cmd, because it is
        ' sent right after.
        System.Windows.Forms.Application.DoEvents() 'refresh the controls on the form
        ' Only -1 (SQL_ERROR) counts as failure. Any other code, such as success with info or
        ' an invalid handle, takes the Else path and closes the statement.
        If Conv_db.ODBC32.SQLExecDirect(Conv_db.odbcutil.ghstmt, cmd, Len(cmd)) = -1 Then
            ' Diagnostics stay attached to ghstmt only until the next ODBC call on that
            ' handle. They must be read here, before the statement is freed or reused.
            Call Conv_db.odbcutil.DescribeError(Conv_db.odbcutil.ghdbc, Conv_db.odbcutil.ghstmt)
        Else
            ' Option 0 is SQL_CLOSE: it discards pending results but keeps ghstmt allocated,
            ' so the same handle serves the next statement. It is skipped after an error,
            ' which leaves the handle as DescribeError found it.
            retcode = Conv_db.ODBC32.SQLFreeStmt(Conv_db.odbcutil.ghstmt, 0)
        End If
EventExitSub:
        ' Every path returns 0, whether the statement ran, failed or was skipped. Failure is
        ' reported only through DescribeError, so callers cannot learn the outcome from the
        ' result. ctype_Renamed is never assigned even though it is passed ByRef.
        Return 0
    End Function


    ''' <summary>
    ''' Same statements as event_type_constraints, applied to expense_type. Constraint names use
    ''' the expense_type prefix.
    ''' </summary>
    Public Function expense_type_constraints(ByRef ctype_Renamed As Short) As Short 'edit expense_type table
        cmd = " "
        cmd = cmd & "Alter table expense_type "
        'depending on the type of constraint we will need to include appropriate statements
        If ctype_Renamed = 3 Then '3 = del
            GoTo EventExitSub
        ElseIf ctype_Renamed = 1 Then '1 = check
            cmd = cmd & Conv_db.Membership.str_nocheck
            cmd = cmd & " CONSTRAINT ck_expense_type_actv CHECK (table_actv in ('Y','N')) "
            cmd = cmd & Conv_db.createtables1.paren
        ElseIf ctype_Renamed = 6 Then '6=PK
            cmd = cmd & Conv_db.Membership.str_nocheck
            cmd = cmd & " constraint pk_expense_type primary key " & Conv_db.Membership.str_nonclustered & " (table_code) "
            cmd = cmd & Conv_db.createtables1.paren2 'a null field statement
        ElseIf ctype_Renamed = 2 Then '2=DF
            If Form1.DefInstance.Option1(3).Checked = True Then 'enterprise edition
                cmd = cmd & Conv_db.Membership.str_nocheck
                cmd = cmd & " CONSTRAINT df_expense_type_type DEFAULT (' ') for table_type,"
                cmd = cmd & " CONSTRAINT df_expense_type_amt1 DEFAULT (0) for table_amt1,"
                cmd = cmd & " CONSTRAINT df_expense_type_amt2 DEFAULT (0) for table_amt2,"
                cmd = cmd & " CONSTRAINT df_expense_type_mgp1 DEFAULT (67108863) for table_mgp1,"
                cmd = cmd & " CONSTRAINT df_expense_type_mgp2 DEFAULT (67108863) for table_mgp2,"
                cmd = cmd & " CONSTRAINT df_expense_type_agp1 DEFAULT (67108863) for table_agp1,"
                cmd = cmd & " CONSTRAINT df_expense_type_agp2 DEFAULT (67108863) for table_agp2,"
                cmd = cmd & " CONSTRAINT df_expense_type_date DEFAULT (" & Conv_db.Membership.str_df_date & ") for table_date,"
                cmd = cmd & " CONSTRAINT df_expense_type_user DEFAULT (" & Conv_db.Membership.str_df_user & ") for table_user,"
                cmd = cmd & " CONSTRAINT df_expense_type_ugrp DEFAULT (' ') for table_ugrp,"
                cmd = cmd & " CONSTRAINT df_expense_type_actv DEFAULT ('N') for table_actv"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " table_type DEFAULT (' '),"
                cmd = cmd & " table_amt1 DEFAULT (0),"
                cmd = cmd & " table_amt2 DEFAULT (0),"
                cmd = cmd & " table_mgp1 DEFAULT (67108863),"
                cmd = cmd & " table_mgp2 DEFAULT (67108863),"
                cmd = cmd & " table_agp1 DEFAULT (67108863),"
                cmd = cmd & " table_agp2 DEFAULT (67108863),"
                cmd = cmd & " table_date DEFAULT (" & Conv_db.Membership.str_df_date & "),"
                cmd = cmd & " table_user DEFAULT (" & Conv_db.Membership.str_df_user & "),"
                cmd = cmd & " table_ugrp DEFAULT (' '),"
                cmd = cmd & " table_actv DEFAULT ('N') )"
            End If
        End If
        System.Windows.Forms.Application.DoEvents() 'refresh the controls on the form
        If Conv_db.ODBC32.SQLExecDirect(Conv_db.odbcutil.ghstmt, cmd, Len(cmd)) = -1 Then
            Call Conv_db.odbcutil.DescribeError(Conv_db.odbcutil.ghdbc, Conv_db.odbcutil.ghstmt)
        Else
            retcode = Conv_db.ODBC32.SQLFreeStmt(Conv_db.odbcutil.ghstmt, 0)
        End If
EventExitSub:
        Return 0
    End Function


    ''' <summary>
    ''' Same statements as event_type_constraints, applied to success_rating. Constraint names
    ''' use the success_rating prefix.
    ''' </summary>
    Public Function success_rating_constraints(ByRef ctype_Renamed As Short) As Short 'edit success_rating table
        cmd = " "
        cmd = cmd & "Alter table success_rating "
        'depending on the type of constraint we will need to include appropriate statements
        If ctype_Renamed = 3 Then '3 = del
            GoTo EventExitSub
        ElseIf ctype_Renamed = 1 Then '1 = check
            cmd = cmd & Conv_db.Membership.str_nocheck
            cmd = cmd & " CONSTRAINT ck_success_rating_actv CHECK (table_actv in ('Y','N')) "
            cmd = cmd & Conv_db.createtables1.paren
        ElseIf ctype_Renamed = 6 Then '6=PK
            cmd = cmd & Conv_db.Membership.str_nocheck
            cmd = cmd & " constraint pk_success_rating primary key " & Conv_db.Membership.str_nonclustered & " (table_code) "
            cmd = cmd & Conv_db.createtables1.paren2 'a null field statement
        ElseIf ctype_Renamed = 2 Then '2=DF
            If Form1.DefInstance.Option1(3).Checked = True Then 'enterprise edition
                cmd = cmd & Conv_db.Membership.str_nocheck
                cmd = cmd & " CONSTRAINT df_success_rating_type DEFAULT (' ') for table_type,"
                cmd = cmd & " CONSTRAINT df_success_rating_amt1 DEFAULT (0) for table_amt1,"
                cmd = cmd & " CONSTRAINT df_success_rating_amt2 DEFAULT (0) for table_amt2,"
                cmd = cmd & " CONSTRAINT df_success_rating_mgp1 DEFAULT (67108863) for table_mgp1,"
                cmd = cmd & " CONSTRAINT df_success_rating_mgp2 DEFAULT (67108863) for table_mgp2,"
                cmd = cmd & " CONSTRAINT df_success_rating_agp1 DEFAULT (67108863) for table_agp1,"
                cmd = cmd & " CONSTRAINT df_success_rating_agp2 DEFAULT (67108863) for table_agp2,"
                cmd = cmd & " CONSTRAINT df_success_rating_date DEFAULT (" & Conv_db.Membership.str_df_date & ") for table_date,"
                cmd = cmd & " CONSTRAINT df_success_rating_user DEFAULT (" & Conv_db.Membership.str_df_user & ") for table_user,"
                cmd = cmd & " CONSTRAINT df_success_rating_ugrp DEFAULT (' ') for table_ugrp,"
                cmd = cmd & " CONSTRAINT df_success_rating_actv DEFAULT ('N') for table_actv"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " table_type DEFAULT (' '),"
                cmd = cmd & " table_amt1 DEFAULT (0),"
                cmd = cmd & " table_amt2 DEFAULT (0),"
                cmd = cmd & " table_mgp1 DEFAULT (67108863),"
                cmd = cmd & " table_mgp2 DEFAULT (67108863),"
                cmd = cmd & " table_agp1 DEFAULT (67108863),"
                cmd = cmd & " table_agp2 DEFAULT (67108863),"
                cmd = cmd & " table_date DEFAULT (" & Conv_db.Membership.str_df_date & "),"
                cmd = cmd & " table_user DEFAULT (" & Conv_db.Membership.str_df_user & "),"
                cmd = cmd & " table_ugrp DEFAULT (' '),"
                cmd = cmd & " table_actv DEFAULT ('N') )"
            End If
        End If
        System.Windows.Forms.Application.DoEvents() 'refresh the controls on the form
        If Conv_db.ODBC32.SQLExecDirect(Conv_db.odbcutil.ghstmt, cmd, Len(cmd)) = -1 Then
            Call Conv_db.odbcutil.DescribeError(Conv_db.odbcutil.ghdbc, Conv_db.odbcutil.ghstmt)
        Else
            retcode = Conv_db.ODBC32.SQLFreeStmt(Conv_db.odbcutil.ghstmt, 0)
        End If
EventExitSub:
        Return 0
    End Function


    ''' <summary>
    ''' Same statements as event_type_constraints, applied to organizer_type. Constraint names
    ''' use the organizer_type prefix.
    ''' </summary>
    Public Function organizer_type_constraints(ByRef ctype_Renamed As Short) As Short 'edit organizer_type table
        cmd = " "
        cmd = cmd & "Alter table organizer_type "
        'depending on the type of constraint we will need to include appropriate statements
        If ctype_Renamed = 3 Then '3 = del
            GoTo EventExitSub
        ElseIf ctype_Renamed = 1 Then '1 = check
            cmd = cmd & Conv_db.Membership.str_nocheck
            cmd = cmd & " CONSTRAINT ck_organizer_type_actv CHECK (table_actv in ('Y','N')) "
            cmd = cmd & Conv_db.createtables1.paren
        ElseIf ctype_Renamed = 6 Then '6=PK
            cmd = cmd & Conv_db.Membership.str_nocheck
            cmd = cmd & " constraint pk_organizer_type primary key " & Conv_db.Membership.str_nonclustered & " (table_code) "
            cmd = cmd & Conv_db.createtables1.paren2 'a null field statement
        ElseIf ctype_Renamed = 2 Then '2=DF
            If Form1.DefInstance.Option1(3).Checked = True Then 'enterprise edition
                cmd = cmd & Conv_db.Membership.str_nocheck
                cmd = cmd & " CONSTRAINT df_organizer_type_type DEFAULT (' ') for table_type,"
                cmd = cmd & " CONSTRAINT df_organizer_type_amt1 DEFAULT (0) for table_amt1,"
                cmd = cmd & " CONSTRAINT df_organizer_type_amt2 DEFAULT (0) for table_amt2,"
                cmd = cmd & " CONSTRAINT df_organizer_type_mgp1 DEFAULT (67108863) for table_mgp1,"
                cmd = cmd & " CONSTRAINT df_organizer_type_mgp2 DEFAULT (67108863) for table_mgp2,"
                cmd = cmd & " CONSTRAINT df_organizer_type_agp1 DEFAULT (67108863) for table_agp1,"
                cmd = cmd & " CONSTRAINT df_organizer_type_agp2 DEFAULT (67108863) for table_agp2,"
                cmd = cmd & " CONSTRAINT df_organizer_type_date DEFAULT (" & Conv_db.Membership.str_df_date & ") for table_date,"
                cmd = cmd & " CONSTRAINT df_organizer_type_user DEFAULT (" & Conv_db.Membership.str_df_user & ") for table_user,"
                cmd = cmd & " CONSTRAINT df_organizer_type_ugrp DEFAULT (' ') for table_ugrp,"
                cmd = cmd & " CONSTRAINT df_organizer_type_actv DEFAULT ('N') for table_actv"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " table_type DEFAULT (' '),"
                cmd = cmd & " table_amt1 DEFAULT (0),"
                cmd = cmd & " table_amt2 DEFAULT (0),"
                cmd = cmd & " table_mgp1 DEFAULT (67108863),"
                cmd = cmd & " table_mgp2 DEFAULT (67108863),"
                cmd = cmd & " table_agp1 DEFAULT (67108863),"
                cmd = cmd & " table_agp2 DEFAULT (67108863),"
                cmd = cmd & " table_date DEFAULT (" & Conv_db.Membership.str_df_date & "),"
                cmd = cmd & " table_user DEFAULT (" & Conv_db.Membership.str_df_user & "),"
                cmd = cmd & " table_ugrp DEFAULT (' '),"
                cmd = cmd & " table_actv DEFAULT ('N') )"
            End If
        End If
        System.Windows.Forms.Application.DoEvents() 'refresh the controls on the form
        If Conv_db.ODBC32.SQLExecDirect(Conv_db.odbcutil.ghstmt, cmd, Len(cmd)) = -1 Then
            Call Conv_db.odbcutil.DescribeError(Conv_db.odbcutil.ghdbc, Conv_db.odbcutil.ghstmt)
        Else
            retcode = Conv_db.ODBC32.SQLFreeStmt(Conv_db.odbcutil.ghstmt, 0)
        End If
EventExitSub:
        Return 0
    End Function


    ''' <summary>
    ''' Same statements as event_type_constraints, applied to other_lookup. Constraint names use
    ''' the other_lookup prefix.
    ''' </summary>
    Public Function other_lookup_constraints(ByRef ctype_Renamed As Short) As Short 'edit other_lookup table
        cmd = " "
        cmd = cmd & "Alter table other_lookup "
        'depending on the type of constraint we will need to include appropriate statements
        If ctype_Renamed = 3 Then '3 = del
            GoTo EventExitSub
        ElseIf ctype_Renamed = 1 Then '1 = check
            cmd = cmd & Conv_db.Membership.str_nocheck
            cmd = cmd & " CONSTRAINT ck_other_lookup_actv CHECK (table_actv in ('Y','N')) "
            cmd = cmd & Conv_db.createtables1.paren
        ElseIf ctype_Renamed = 6 Then '6=PK
            cmd = cmd & Conv_db.Membership.str_nocheck
            cmd = cmd & " constraint pk_other_lookup primary key " & Conv_db.Membership.str_nonclustered & " (table_code) "
            cmd = cmd & Conv_db.createtables1.paren2 'a null field statement
        ElseIf ctype_Renamed = 2 Then '2=DF
            If Form1.DefInstance.Option1(3).Checked = True Then 'enterprise edition
                cmd = cmd & Conv_db.Membership.str_nocheck
                cmd = cmd & " CONSTRAINT df_other_lookup_type DEFAULT (' ') for table_type,"
                cmd = cmd & " CONSTRAINT df_other_lookup_amt1 DEFAULT (0) for table_amt1,"
                cmd = cmd & " CONSTRAINT df_other_lookup_amt2 DEFAULT (0) for table_amt2,"
                cmd = cmd & " CONSTRAINT df_other_lookup_mgp1 DEFAULT (67108863) for table_mgp1,"
                cmd = cmd & " CONSTRAINT df_other_lookup_mgp2 DEFAULT (67108863) for table_mgp2,"
                cmd = cmd & " CONSTRAINT df_other_lookup_agp1 DEFAULT (67108863) for table_agp1,"
                cmd = cmd & " CONSTRAINT df_other_lookup_agp2 DEFAULT (67108863) for table_agp2,"
                cmd = cmd & " CONSTRAINT df_other_lookup_date DEFAULT (" & Conv_db.Membership.str_df_date & ") for table_date,"
                cmd = cmd & " CONSTRAINT df_other_lookup_user DEFAULT (" & Conv_db.Membership.str_df_user & ") for table_user,"
                cmd = cmd & " CONSTRAINT df_other_lookup_ugrp DEFAULT (' ') for table_ugrp,"
                cmd = cmd & " CONSTRAINT df_other_lookup_actv DEFAULT ('N') for table_actv"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " table_type DEFAULT (' '),"
                cmd = cmd & " table_amt1 DEFAULT (0),"
                cmd = cmd & " table_amt2 DEFAULT (0),"
                cmd = cmd & " table_mgp1 DEFAULT (67108863),"
                cmd = cmd & " table_mgp2 DEFAULT (67108863),"
                cmd = cmd & " table_agp1 DEFAULT (67108863),"
                cmd = cmd & " table_agp2 DEFAULT (67108863),"
                cmd = cmd & " table_date DEFAULT (" & Conv_db.Membership.str_df_date & "),"
                cmd = cmd & " table_user DEFAULT (" & Conv_db.Membership.str_df_user & "),"
                cmd = cmd & " table_ugrp DEFAULT (' '),"
                cmd = cmd & " table_actv DEFAULT ('N') )"
            End If
        End If
        System.Windows.Forms.Application.DoEvents() 'refresh the controls on the form
        If Conv_db.ODBC32.SQLExecDirect(Conv_db.odbcutil.ghstmt, cmd, Len(cmd)) = -1 Then
            Call Conv_db.odbcutil.DescribeError(Conv_db.odbcutil.ghdbc, Conv_db.odbcutil.ghstmt)
        Else
            retcode = Conv_db.ODBC32.SQLFreeStmt(Conv_db.odbcutil.ghstmt, 0)
        End If
EventExitSub:
        Return 0
    End Function


    ''' <summary>
    ''' Same statements as event_type_constraints, applied to activity_type. Constraint names
    ''' use the activity_type prefix.
    ''' </summary>
    Public Function activity_type_constraints(ByRef ctype_Renamed As Short) As Short 'activity types table
        cmd = " "
        cmd = cmd & "Alter table activity_type "
        'depending on the type of constraint we will need to include appropriate statements
        If ctype_Renamed = 3 Then '3 = del
            GoTo EventExitSub
        ElseIf ctype_Renamed = 1 Then '1 = check
            cmd = cmd & Conv_db.Membership.str_nocheck
            cmd = cmd & " CONSTRAINT ck_activity_type_actv CHECK (table_actv in ('Y','N')) "
            cmd = cmd & Conv_db.createtables1.paren
        ElseIf ctype_Renamed = 6 Then '6=PK
            cmd = cmd & Conv_db.Membership.str_nocheck
            cmd = cmd & " constraint pk_activity_type primary key " & Conv_db.Membership.str_nonclustered & " (table_code) "
            cmd = cmd & Conv_db.createtables1.paren2 'a null field statement
        ElseIf ctype_Renamed = 2 Then '2=DF
            If Form1.DefInstance.Option1(3).Checked = True Then 'enterprise edition
                cmd = cmd & Conv_db.Membership.str_nocheck
                cmd = cmd & " CONSTRAINT df_activity_type_type DEFAULT (' ') for table_type,"
                cmd = cmd & " CONSTRAINT df_activity_type_amt1 DEFAULT (0) for table_amt1,"
                cmd = cmd & " CONSTRAINT df_activity_type_amt2 DEFAULT (0) for table_amt2,"
                cmd = cmd & " CONSTRAINT df_activity_type_mgp1 DEFAULT (67108863) for table_mgp1,"
                cmd = cmd & " CONSTRAINT df_activity_type_mgp2 DEFAULT (67108863) for table_mgp2,"
                cmd = cmd & " CONSTRAINT df_activity_type_agp1 DEFAULT (67108863) for table_agp1,"
                cmd = cmd & " CONSTRAINT df_activity_type_agp2 DEFAULT (67108863) for table_agp2,"
                cmd = cmd & " CONSTRAINT df_activity_type_date DEFAULT (" & Conv_db.Membership.str_df_date & ") for table_date,"
                cmd = cmd & " CONSTRAINT df_activity_type_user DEFAULT (" & Conv_db.Membership.str_df_user & ") for table_user,"
                cmd = cmd & " CONSTRAINT df_activity_type_ugrp DEFAULT (' ') for table_ugrp,"
                cmd = cmd & " CONSTRAINT df_activity_type_actv DEFAULT ('N') for table_actv"
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " table_type DEFAULT (' '),"
                cmd = cmd & " table_amt1 DEFAULT (0),"
                cmd = cmd & " table_amt2 DEFAULT (0),"
                cmd = cmd & " table_mgp1 DEFAULT (67108863),"
                cmd = cmd & " table_mgp2 DEFAULT (67108863),"
                cmd = cmd & " table_agp1 DEFAULT (67108863),"
                cmd = cmd & " table_agp2 DEFAULT (67108863),"
                cmd = cmd & " table_date DEFAULT (" & Conv_db.Membership.str_df_date & "),"
                cmd = cmd & " table_user DEFAULT (" & Conv_db.Membership.str_df_user & "),"
                cmd = cmd & " table_ugrp DEFAULT (' '),"
                cmd = cmd & " table_actv DEFAULT ('N') )"
            End If
        End If
        System.Windows.Forms.Application.DoEvents() 'refresh the controls on the form
        If Conv_db.ODBC32.SQLExecDirect(Conv_db.odbcutil.ghstmt, cmd, Len(cmd)) = -1 Then
            Call Conv_db.odbcutil.DescribeError(Conv_db.odbcutil.ghdbc, Conv_db.odbcutil.ghstmt)
        Else
            retcode = Conv_db.ODBC32.SQLFreeStmt(Conv_db.odbcutil.ghstmt, 0)
        End If
EventExitSub:
        Return 0
    End Function
End Module
