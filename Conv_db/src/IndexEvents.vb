' Creates secondary indexes on the event-related tables by sending one CREATE INDEX statement at a
' time through ODBC. Every sub shares the cmd text buffer, the statement handle ghstmt, the
' connection handle ghdbc and retcode, all declared outside this module, so the handles must
' already be valid and the subs run one at a time. Each statement gets str_tablespindex appended
' as a common suffix, goes to SQLExecDirect, and an SQL_ERROR result is handed to DescribeError
' with both handles. Subs that build several indexes stop at the first failing statement, so the
' indexes after it in that sub are not attempted.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
''' <summary>
''' The module keeps no state of its own; every sub writes the shared cmd and, for multi-index subs,
''' retcode, so a caller must not expect either to survive a call.
''' </summary>
Module IndexEvents
    ''' <summary>
    ''' Builds the single index event_type02 on the table_val column. Only SQL_ERROR is treated as
    ''' failure, so any other return code from the driver passes without a message.
    ''' </summary>
    Public Sub event_type_index()
        cmd = " create index event_type02 on event_type (table_val)"
        cmd = cmd & str_tablespindex
        ' Len(cmd) passes the character count of the finished text, suffix included, so the driver
        ' reads exactly that many characters rather than looking for a terminator.
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        End If
    End Sub
    ''' <summary>
    ''' Same single-statement shape as event_type_index: indexes expense_type.table_val as
    ''' expense_type02 and reports only an SQL_ERROR result.
    ''' </summary>
    Public Sub expense_type_index()
        cmd = " create index expense_type02 on expense_type (table_val)"
        cmd = cmd & str_tablespindex
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        End If
    End Sub
    ''' <summary>
    ''' Indexes success_rating.table_val as success_rating02; on failure DescribeError gets both the
    ''' connection and statement handles, and the sub simply ends.
    ''' </summary>
    Public Sub success_rating_index()
        cmd = " create index success_rating02 on success_rating (table_val)"
        cmd = cmd & str_tablespindex
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        End If
    End Sub
    ''' <summary>
    ''' Indexes organizer_type.table_val as organizer_type02 with the shared suffix; nothing is
    ''' returned, so callers learn of failure only through DescribeError.
    ''' </summary>
    Public Sub organizer_type_index()
        cmd = " create index organizer_type02 on organizer_type (table_val)"
        cmd = cmd & str_tablespindex
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        End If
    End Sub
    ''' <summary>
    ''' Indexes other_lookup.table_val as other_lookup02; one statement, one error check, no close
    ''' of ghstmt afterwards.
    ''' </summary>
    Public Sub other_lookup_index()
        cmd = " create index other_lookup02 on other_lookup (table_val)"
        cmd = cmd & str_tablespindex
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        End If
    End Sub
    ''' <summary>
    ''' Indexes item_name.table_val as item_name02 in the same one-statement pattern as the other
    ''' lookup tables above.
    ''' </summary>
    Public Sub item_name_index()
        cmd = " create index item_name02 on item_name (table_val)"
        cmd = cmd & str_tablespindex
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        End If
    End Sub
    ''' <summary>
    ''' Indexes registration_status.table_val as registration_status02 using the shared cmd buffer,
    ''' which is overwritten on each call.
    ''' </summary>
    Public Sub registration_status_index()
        cmd = " create index registration_status02 on registration_status (table_val)"
        cmd = cmd & str_tablespindex
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        End If
    End Sub
    ''' <summary>
    ''' Indexes item_color.table_val as item_color02; the result of SQLExecDirect is compared inline
    ''' and not kept in retcode.
    ''' </summary>
    Public Sub item_color_index()
        cmd = " create index item_color02 on item_color (table_val)"
        cmd = cmd & str_tablespindex
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        End If
    End Sub
    ''' <summary>
    ''' Indexes activity_type.table_val as activity_type02, the last of the single-column table_val
    ''' lookups in this module.
    ''' </summary>
    Public Sub activity_type_index()
        cmd = " create index activity_type02 on activity_type (table_val)"
        cmd = cmd & str_tablespindex
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        End If
    End Sub
    ''' <summary>
    ''' Creates expense02, expense03 and expense04 on expenses in that order. Unlike the nested-Else
    ''' subs it uses Exit Sub after each error, which gives the same rule: a failure on expense03,
    ''' for example, reports the error and leaves expense04 uncreated.
    ''' </summary>
    Public Sub expenses_index()
        cmd = " create index expense02 on expenses (expevncode)"
        cmd = cmd & str_tablespindex
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
            Exit Sub
        End If
        ' SQL_CLOSE closes any cursor or pending results on ghstmt while keeping the handle
        ' allocated, so the same handle can take the next CREATE INDEX; the value put into retcode
        ' is never checked.
        retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
        ' Second index, on the item column; reached only when expense02 did not return SQL_ERROR.
        cmd = " create index expense03 on expenses (expitem)"
        cmd = cmd & str_tablespindex
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
            Exit Sub
        End If
        retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
        ' Third index, on the user id column; after it succeeds the statement is closed once more
        ' before the sub returns.
        cmd = " create index expense04 on expenses (expuserid)"
        cmd = cmd & str_tablespindex
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
            Exit Sub
        End If
        retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
    End Sub
    ''' <summary>
    ''' Creates five indexes on event_guest, event_guest02 through event_guest06, each inside the
    ''' Else of the one before. If event_guest03 fails, say because that index already exists,
    ''' DescribeError runs and 04, 05 and 06 are never sent, so a rerun needs the earlier statements
    ''' to succeed first.
    ''' </summary>
    Public Sub event_guest_index()
        cmd = " create index event_guest02 on event_guest (guestid)"
        cmd = cmd & str_tablespindex
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            ' Sent straight after event_guest02 on the same handle, without an SQL_CLOSE call in
            ' between.
            cmd = " create index event_guest03 on event_guest (guestlname)"
            cmd = cmd & str_tablespindex
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                ' From here on each success closes ghstmt before the next statement is built.
                cmd = " create index event_guest04 on event_guest (guestregid)"
                cmd = cmd & str_tablespindex
                If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                    DescribeError(ghdbc, ghstmt)
                Else
                    retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                    cmd = " create index event_guest05 on event_guest (guestdate)"
                    cmd = cmd & str_tablespindex
                    If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                        DescribeError(ghdbc, ghstmt)
                    Else
                        retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                        ' Last step; the close after it leaves ghstmt closed for whatever the
                        ' caller runs next.
                        cmd = " create index event_guest06 on event_guest (guestuid)"
                        cmd = cmd & str_tablespindex
                        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                            DescribeError(ghdbc, ghstmt)
                        Else
                            retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Two indexes on event, event02 on the name column then event03 on the user id column; event03
    ''' is attempted only if event02 did not return SQL_ERROR.
    ''' </summary>
    Public Sub event_index()
        cmd = " create index event02 on event (evntname)"
        cmd = cmd & str_tablespindex
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
            cmd = " create index event03 on event (evntuserid)"
            cmd = cmd & str_tablespindex
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Seven indexes on registration, registration02 through registration08, chained so each runs
    ''' only after the previous one returned anything other than SQL_ERROR.
    ''' </summary>
    Public Sub registration_index()
        cmd = " create index registration02 on registration (regevent)"
        cmd = cmd & str_tablespindex
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            ' Sent directly after registration02 with no SQL_CLOSE call between them.
            cmd = " create index registration03 on registration (regregid)"
            cmd = cmd & str_tablespindex
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                cmd = " create index registration04 on registration (regesolid)"
                cmd = cmd & str_tablespindex
                If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                    DescribeError(ghdbc, ghstmt)
                Else
                    retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                    cmd = " create index registration05 on registration (regesolkey)"
                    cmd = cmd & str_tablespindex
                    If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                        DescribeError(ghdbc, ghstmt)
                    Else
                        retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                        cmd = " create index registration06 on registration (regdate)"
                        cmd = cmd & str_tablespindex
                        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                            DescribeError(ghdbc, ghstmt)
                        Else
                            retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                            ' A composite index with reglnkkey first: it can serve lookups on
                            ' reglnkkey alone or on both columns together, but not on reglnkfil by
                            ' itself.
                            cmd = " create index registration07 on registration (reglnkkey, reglnkfil)"
                            cmd = cmd & str_tablespindex
                            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                                DescribeError(ghdbc, ghstmt)
                            Else
                                retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                                ' Last registration index; reaching it means all six before it
                                ' passed the SQL_ERROR check.
                                cmd = " create index registration08 on registration (reguserid)"
                                cmd = cmd & str_tablespindex
                                If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                                    DescribeError(ghdbc, ghstmt)
                                Else
                                    retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Six indexes on event_actions, event_actions02 through 07. Here each SQLExecDirect result is
    ''' stored in retcode before the test, and the following SQLFreeStmt overwrites it, so retcode
    ''' ends up holding the last close result, or the SQL_ERROR that stopped the chain.
    ''' </summary>
    Public Sub event_actions_index()
        cmd = " create index event_actions02 on event_actions (eactevncd)"
        cmd = cmd & str_tablespindex
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
            ' This text has no leading space, unlike the others; SQL ignores leading whitespace,
            ' so the statement is the same.
            cmd = "create index event_actions03 on event_actions (eactdivis)"
            cmd = cmd & str_tablespindex
            retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                cmd = "create index event_actions04 on event_actions (eactduedat)"
                cmd = cmd & str_tablespindex
                retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
                If retcode = SQL_ERROR Then
                    DescribeError(ghdbc, ghstmt)
                Else
                    retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                    ' Composite on eactlnkkey then eactlnkfil; lookups that filter only on
                    ' eactlnkfil cannot use this index through its leading column.
                    cmd = "create index event_actions05 on event_actions (eactlnkkey, eactlnkfil)"
                    cmd = cmd & str_tablespindex
                    retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
                    If retcode = SQL_ERROR Then
                        DescribeError(ghdbc, ghstmt)
                    Else
                        retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                        cmd = " create index event_actions06 on event_actions (eactcompdt)"
                        cmd = cmd & str_tablespindex
                        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
                        If retcode = SQL_ERROR Then
                            DescribeError(ghdbc, ghstmt)
                        Else
                            retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                            ' Final step; if any earlier statement failed, retcode still holds
                            ' SQL_ERROR when the sub returns.
                            cmd = " create index event_actions07 on event_actions (eactuserid)"
                            cmd = cmd & str_tablespindex
                            retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
                            If retcode = SQL_ERROR Then
                                DescribeError(ghdbc, ghstmt)
                            Else
                                retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Four indexes on activity, activity02 through activity05; the first three run back to back on
    ''' ghstmt, and SQL_CLOSE is called only from the third success onward.
    ''' </summary>
    Public Sub activity_index()
        cmd = " create index activity02 on activity (actvevcode)"
        cmd = cmd & str_tablespindex
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            cmd = " create index activity03 on activity (actvname)"
            cmd = cmd & str_tablespindex
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            Else
                ' Composite on actvlnkkey then actvlnkfil, written without a space after the
                ' comma, which SQL accepts.
                cmd = " create index activity04 on activity (actvlnkkey,actvlnkfil)"
                cmd = cmd & str_tablespindex
                If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                    DescribeError(ghdbc, ghstmt)
                Else
                    retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                    cmd = " create index activity05 on activity (actvuserid)"
                    cmd = cmd & str_tablespindex
                    If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                        DescribeError(ghdbc, ghstmt)
                    Else
                        retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Six indexes on attendance, attendance02 through attendance07. Steps 02 to 06 are sent one
    ''' after another without closing ghstmt; the close comes only after attendance06 and again
    ''' after attendance07.
    ''' </summary>
    Public Sub attendance_index()
        cmd = " create index attendance02 on attendance (attevcode)"
        cmd = cmd & str_tablespindex
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            cmd = " create index attendance03 on attendance (attactvity)"
            cmd = cmd & str_tablespindex
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            Else
                ' Composite on attlnkkey then attlnkfil; its column order fixes which lookups it
                ' can serve.
                cmd = " create index attendance04 on attendance (attlnkkey,attlnkfil)"
                cmd = cmd & str_tablespindex
                If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                    DescribeError(ghdbc, ghstmt)
                Else
                    cmd = " create index attendance05 on attendance (attguestky)"
                    cmd = cmd & str_tablespindex
                    If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                        DescribeError(ghdbc, ghstmt)
                    Else
                        cmd = " create index attendance06 on attendance (attregkey)"
                        cmd = cmd & str_tablespindex
                        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                            DescribeError(ghdbc, ghstmt)
                        Else
                            retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                            ' Reached only when all five earlier attendance indexes passed the
                            ' SQL_ERROR check.
                            cmd = " create index attendance07 on attendance (attuserid)"
                            cmd = cmd & str_tablespindex
                            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                                DescribeError(ghdbc, ghstmt)
                            Else
                                retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Four indexes on seating_layout; each statement and its suffix are joined in one expression,
    ''' which gives the same text as the two-line form used elsewhere.
    ''' </summary>
    Public Sub seating_layout_index()
        cmd = " create index seating_layout02 on seating_layout (layevcode)" & str_tablespindex
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            cmd = " create index seating_layout03 on seating_layout (layactvity)" & str_tablespindex
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            Else
                ' Composite on laylnkkey then laylnkfil; a success here is followed by the first
                ' SQL_CLOSE in this sub.
                cmd = " create index seating_layout04 on seating_layout (laylnkkey,laylnkfil)" & str_tablespindex
                If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                    DescribeError(ghdbc, ghstmt)
                Else
                    retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                    cmd = " create index seating_layout05 on seating_layout (layuserid)" & str_tablespindex
                    If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                        DescribeError(ghdbc, ghstmt)
                    Else
                        retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Three indexes on event_solicitor, on the solicitor id, the event code and the user id in
    ''' that order, closing ghstmt after each success.
    ''' </summary>
    Public Sub event_solicitor_index()
        cmd = " create index event_solicitor02 on event_solicitor (esolsolid)"
        cmd = cmd & str_tablespindex
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
            cmd = " create index event_solicitor03 on event_solicitor (esolevcode)"
            cmd = cmd & str_tablespindex
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                cmd = " create index event_solicitor04 on event_solicitor (esoluserid)"
                cmd = cmd & str_tablespindex
                If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                    DescribeError(ghdbc, ghstmt)
                Else
                    retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Four indexes on organizer, organizer02 through organizer05; the first two are sent with no
    ''' close between them.
    ''' </summary>
    Public Sub organizer_index()
        cmd = " create index organizer02 on organizer (orgevncode)"
        cmd = cmd & str_tablespindex
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            cmd = " create index organizer03 on organizer (orgorgid)"
            cmd = cmd & str_tablespindex
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                ' Composite on orglnkkey then orglnkfil, attempted only once organizer02 and
                ' organizer03 both avoided SQL_ERROR.
                cmd = " create index organizer04 on organizer (orglnkkey,orglnkfil)"
                cmd = cmd & str_tablespindex
                If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                    DescribeError(ghdbc, ghstmt)
                Else
                    retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                    cmd = " create index organizer05 on organizer (orguserid)"
                    cmd = cmd & str_tablespindex
                    If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                        DescribeError(ghdbc, ghstmt)
                    Else
                        retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Three indexes on guest_items; here the composite on gitemlnkky then gitemlnkfl comes first,
    ''' so if it fails neither the event-code nor the user-id index is created.
    ''' </summary>
    Public Sub guest_items_index()
        cmd = " create index guest_items02 on guest_items (gitemlnkky,gitemlnkfl)"
        cmd = cmd & str_tablespindex
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
            cmd = " create index guest_items03 on guest_items (gitemevncd)"
            cmd = cmd & str_tablespindex
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                cmd = " create index guest_items04 on guest_items (gitemuid)"
                cmd = cmd & str_tablespindex
                If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                    DescribeError(ghdbc, ghstmt)
                Else
                    retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Four indexes on items: composite on itemlnkky then itemlnkfl, then the name, the event code
    ''' and the user id, each closed on success before the next.
    ''' </summary>
    Public Sub items_index()
        cmd = " create index items02 on items (itemlnkky,itemlnkfl)"
        cmd = cmd & str_tablespindex
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
            cmd = " create index items03 on items (itemname)"
            cmd = cmd & str_tablespindex
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                cmd = " create index items04 on items (itemevncd)"
                cmd = cmd & str_tablespindex
                If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                    DescribeError(ghdbc, ghstmt)
                Else
                    retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                    cmd = " create index items05 on items (itemuserid)"
                    cmd = cmd & str_tablespindex
                    If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                        DescribeError(ghdbc, ghstmt)
                    Else
                        retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Six indexes on speaker, speaker02 through speaker07, in the same close-then-next chain; one
    ''' SQL_ERROR anywhere ends the sub, with the rest left uncreated.
    ''' </summary>
    Public Sub speaker_index()
        cmd = " create index speaker02 on speaker (spkrlnkky,spkrlnkfl)"
        cmd = cmd & str_tablespindex
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
            ' Indexes spkrsortnm, attempted only after the composite link index speaker02 did not
            ' fail.
            cmd = " create index speaker03 on speaker (spkrsortnm)"
            cmd = cmd & str_tablespindex
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                cmd = " create index speaker04 on speaker (spkrevncd)"
                cmd = cmd & str_tablespindex
                If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                    DescribeError(ghdbc, ghstmt)
                Else
                    retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                    cmd = " create index speaker05 on speaker (spkractvty)"
                    cmd = cmd & str_tablespindex
                    If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                        DescribeError(ghdbc, ghstmt)
                    Else
                        retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                        ' speaker06 on spkrid is a plain index, so duplicate spkrid values are
                        ' still allowed.
                        cmd = " create index speaker06 on speaker (spkrid)"
                        cmd = cmd & str_tablespindex
                        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                            DescribeError(ghdbc, ghstmt)
                        Else
                            retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                            cmd = " create index speaker07 on speaker (spkruserid)"
                            cmd = cmd & str_tablespindex
                            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                                DescribeError(ghdbc, ghstmt)
                            Else
                                retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Four indexes on event_income, built as single-expression statements; the first three run
    ''' back to back, and SQL_CLOSE follows only from event_income04 onward.
    ''' </summary>
    Public Sub event_income_index()
        cmd = " create index event_income02 on event_income (eincevncod)" & str_tablespindex
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            ' Composite on einclnkky then einclnkfl; a failure here also blocks the gift-key and
            ' user-id indexes after it.
            cmd = " create index event_income03 on event_income (einclnkky,einclnkfl)" & str_tablespindex
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            Else
                cmd = " create index event_income04 on event_income (eincgiftky)" & str_tablespindex
                If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                    DescribeError(ghdbc, ghstmt)
                Else
                    retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                    cmd = " create index event_income05 on event_income (eincuserid)" & str_tablespindex
                    If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                        DescribeError(ghdbc, ghstmt)
                    Else
                        retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Three indexes on other_info: composite on oinfolnkky then oinfolnkfl, then the event code,
    ''' then the user id, closing ghstmt after each success.
    ''' </summary>
    Public Sub other_info_index()
        cmd = " create index other_info02 on other_info (oinfolnkky,oinfolnkfl)"
        cmd = cmd & str_tablespindex
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
            cmd = " create index other_info03 on other_info (oinfoevncd)"
            cmd = cmd & str_tablespindex
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                cmd = " create index other_info04 on other_info (oinfouid)"
                cmd = cmd & str_tablespindex
                If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                    DescribeError(ghdbc, ghstmt)
                Else
                    retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Two indexes on registration_level, on the event code then the name; the second is sent
    ''' straight after the first without a close, and ghstmt is closed only when both succeed.
    ''' </summary>
    Public Sub registration_level_index()
        cmd = " create index registration_level02 on registration_level (rlvlevncod)"
        cmd = cmd & str_tablespindex
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            cmd = " create index registration_level03 on registration_level (rlvlname)"
            cmd = cmd & str_tablespindex
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = ODBC32.SQLFreeStmt(ghstmt, SQL_CLOSE)
            End If
        End If
    End Sub
End Module
