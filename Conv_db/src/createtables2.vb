' Adds missing columns to existing tables, running each ALTER TABLE only after
' common.checkforcolumn reports the column absent, so the module can run again on a database it
' has already updated. Each statement is built in the shared cmd string, sent through the shared
' ODBC handle ghstmt, and then closed before the next one runs. ODBC errors go to DescribeError
' and do not stop the remaining steps. Only attachments_create and rating_create contain
' statements, and no function assigns a return value.
Option Strict Off
Option Explicit On

Imports odbc32

Module createtables2
    ''' <summary>
    ''' Because this body is empty and no value is assigned, the function returns 0. No function in
    ''' this module reads ctype_Renamed.
    ''' </summary>
    Public Function pgrating_create(ByRef ctype_Renamed As Short) As Short


    End Function

    Public Function correspondence_create(ByRef ctype_Renamed As Short) As Short


    End Function
    Public Function attachments_create(ByRef ctype_Renamed As Short) As Short

        ' The column check makes the call repeatable: on a second run the column already exists
        ' and no SQL is sent.
        If Not common.checkforcolumn("docisphoto", "attachments") Then
            cmd = " alter table attachments add " & leftparen
            ' The default lets the database fill existing rows, which a NOT NULL column added to a
            ' populated table needs.
            cmd = cmd & "docisphoto  char(1)          default('N') not null"
            cmd = cmd & paren
            ' A failure is only reported. The function still returns 0, so callers cannot detect
            ' it.
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            ' Closing the statement on ghstmt lets the next SQLExecDirect reuse the handle. This
            ' runs whether or not the execution failed.
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Function


    Public Function donor_create(ByRef ctype_Renamed As Short) As Short

    End Function

    Public Function customprospect_create(ByRef ctype_Renamed As Short) As Short


    End Function
    Public Function research_source_create(ByRef ctype_Renamed As Short) As Short

    End Function
    Public Function demogrph_create(ByRef ctype_Renamed As Short) As Short

    End Function

    Public Function finance_create(ByRef ctype_Renamed As Short) As Short

    End Function

    Public Function memories_create(ByRef ctype_Renamed As Short) As Short

    End Function
    Public Function plannedgifts_create(ByRef ctype_Renamed As Short) As Short


    End Function
    Public Function proposal_create(ByRef ctype_Renamed As Short) As Short


    End Function

    Public Function rating_create(ByRef ctype_Renamed As Short) As Short

        ' Only ratecmpdiv is checked, so if it exists but ratecmpdnm does not, ratecmpdnm is never
        ' added.
        If Not common.checkforcolumn("ratecmpdiv", "rating") Then
            cmd = " alter table rating add " & leftparen
            ' Only the rating table gets NOT NULL with a default. The def_rating, audit_rating and
            ' rating_pending tables get the same two columns as nullable.
            cmd = cmd & "ratecmpdiv  char(12)      default(' ') not null,"
            cmd = cmd & "ratecmpdnm  " & str_varchar & "(120)  null "
            cmd = cmd & paren
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

        ' Each table is checked separately, so a table that already has the column is skipped
        ' without affecting the others.
        If Not common.checkforcolumn("ratecmpdiv", "def_rating") Then
            cmd = " alter table def_rating add " & leftparen
            cmd = cmd & "ratecmpdiv  char(12)       null,"
            cmd = cmd & "ratecmpdnm  " & str_varchar & "(120)  null "
            cmd = cmd & paren
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

        If Not common.checkforcolumn("ratecmpdiv", "audit_rating") Then
            cmd = " alter table audit_rating add " & leftparen
            cmd = cmd & "ratecmpdiv  char(12)       null,"
            cmd = cmd & "ratecmpdnm  " & str_varchar & "(120)  null "
            cmd = cmd & paren
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

        If Not common.checkforcolumn("ratecmpdiv", "rating_pending") Then
            cmd = " alter table rating_pending add " & leftparen
            cmd = cmd & "ratecmpdiv  char(12)       null,"
            cmd = cmd & "ratecmpdnm  " & str_varchar & "(120)  null "
            cmd = cmd & paren
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Function

    Public Function media_create(ByRef ctype_Renamed As Short) As Short


    End Function
    Public Function screener_create(ByRef ctype_Renamed As Short) As Short


    End Function
    Public Function tasks_create(ByRef ctype_Renamed As Short) As Short


    End Function
    Public Function actions_create(ByRef ctype_Renamed As Short) As Short


    End Function

    ''' <summary>
    ''' Like the other empty functions, this returns 0 without touching the database.
    ''' </summary>
    Public Function zipcodes_create(ByRef ctype_Renamed As Short) As Short

    End Function
End Module
