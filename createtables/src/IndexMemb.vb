' Creates the secondary indexes for the membership, benefit and subscription tables by building
' CREATE INDEX text and running it through ODBC. Each routine puts its statement in the shared cmd
' variable, appends the shared str_tablespindex suffix, and runs it with SQLExecDirect on the
' shared statement handle ghstmt. A result of -1 sends both handles to DescribeError. In the
' multi-index routines, each later index is attempted only after the previous one succeeded and
' ghstmt was closed. The handles must already be allocated and connected before any routine here
' is called.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Module IndexMemb
    ''' <summary>
    ''' This is the option passed to SQLFreeStmt; in ODBC, 0 is SQL_CLOSE, which closes any pending
    ''' cursor or results on ghstmt but keeps the handle allocated so the next statement can reuse
    ''' it.
    ''' </summary>
    Const i_SQL_CLOSE As Short = 0
    ''' <summary>
    ''' Creates three benefits indexes in a fixed chain, where the first failure stops the rest. For
    ''' example, if ben02 fails, ben03 is never attempted and the routine ends right after
    ''' DescribeError.
    ''' </summary>
    Public Sub benefits_index()
        cmd = " create index ben01 on benefits (benid)"
        ' The suffix is appended straight after the closing parenthesis with no separator, so
        ' str_tablespindex must supply its own leading space or keyword; every index in this
        ' module gets the same suffix.
        cmd = cmd & str_tablespindex

        ' Len(cmd) passes the command length explicitly. Only -1 (SQL_ERROR) counts as failure, so
        ' other return codes such as 1 (SQL_SUCCESS_WITH_INFO) take the success branch.
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = -1 Then
            ' No SQLFreeStmt runs on this path, and none of the remaining benefits indexes are
            ' attempted.
            DescribeError(ghdbc, ghstmt)
        Else
            ' The statement is closed before ghstmt is reused for ben02, so the next SQLExecDirect
            ' starts on a handle with no pending state.
            retcode = SQLFreeStmt(ghstmt, i_SQL_CLOSE)

            cmd = " create index ben02 on benefits (benmembkey)"
            cmd = cmd & str_tablespindex

            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = -1 Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = SQLFreeStmt(ghstmt, i_SQL_CLOSE)

                cmd = " create index ben03 on benefits (benbenlky)"
                cmd = cmd & str_tablespindex

                retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                If retcode = -1 Then
                    Call DescribeError(ghdbc, ghstmt)
                Else
                    retcode = SQLFreeStmt(ghstmt, i_SQL_CLOSE)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Follows the same three-step chain as benefits_index, with benl01 through benl03 on
    ''' benefitlevel.
    ''' </summary>
    Public Sub benefitlevel_index()
        cmd = " create index benl01 on benefitlevel (benlid)"
        cmd = cmd & str_tablespindex

        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = -1 Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, i_SQL_CLOSE)

            cmd = " create index benl02 on benefitlevel (benlmembky)"
            cmd = cmd & str_tablespindex

            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = -1 Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = SQLFreeStmt(ghstmt, i_SQL_CLOSE)

                cmd = " create index benl03 on benefitlevel (benltype)"
                cmd = cmd & str_tablespindex

                retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                If retcode = -1 Then
                    Call DescribeError(ghdbc, ghstmt)
                Else
                    retcode = SQLFreeStmt(ghstmt, i_SQL_CLOSE)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Single-index routines check the result inline. They leave retcode unassigned, so anything
    ''' reading retcode afterwards sees the value from an earlier call, and on success they return
    ''' without calling SQLFreeStmt.
    ''' </summary>
    Public Sub membership_benefits_index()
        cmd = " create index membership_benefits02 on membership_benefits (table_val)"
        cmd = cmd & str_tablespindex

        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
            DescribeError(ghdbc, ghstmt)
            Exit Sub
        End If
    End Sub
    Public Sub membership_publications_index()
        cmd = " create index membership_publications02 on membership_publications (table_val)"
        cmd = cmd & str_tablespindex

        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
            DescribeError(ghdbc, ghstmt)
            Exit Sub
        End If
    End Sub
    Public Sub membership_classification_index()
        cmd = " create index memb_classification02 on membership_classification (table_val)"
        cmd = cmd & str_tablespindex

        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
            DescribeError(ghdbc, ghstmt)
            Exit Sub
        End If
    End Sub
    Public Sub publication_name_index()
        cmd = " create index publication_name02 on publication_name (table_val)"
        cmd = cmd & str_tablespindex

        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
            DescribeError(ghdbc, ghstmt)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Follows the same three-step chain for subscriptionlevel; a failure at subl01 leaves subl02
    ''' and subl03 uncreated.
    ''' </summary>
    Public Sub subscriptionlevel_index()
        cmd = " create index subl01 on subscriptionlevel (sublid)"
        cmd = cmd & str_tablespindex

        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = -1 Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, i_SQL_CLOSE)

            cmd = " create index subl02 on subscriptionlevel (sublmembky)"
            cmd = cmd & str_tablespindex

            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = -1 Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = SQLFreeStmt(ghstmt, i_SQL_CLOSE)

                cmd = "create index subl03 on subscriptionlevel (subltype)"
                cmd = cmd & str_tablespindex

                retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                If retcode = -1 Then
                    Call DescribeError(ghdbc, ghstmt)
                Else
                    retcode = SQLFreeStmt(ghstmt, i_SQL_CLOSE)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' This lookup table is indexed on mem_val, while the other single-index routines index
    ''' table_val.
    ''' </summary>
    Public Sub membership_type_index()
        cmd = " create index membership_type02 on membership_type (mem_val)"
        cmd = cmd & str_tablespindex

        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
            DescribeError(ghdbc, ghstmt)
            Exit Sub
        End If
    End Sub
    Public Sub benefit_type_index()
        cmd = " create index benefit_type02 on benefit_type (table_val)"
        cmd = cmd & str_tablespindex

        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
            DescribeError(ghdbc, ghstmt)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Follows the same three-step chain for subscription, with sub01 through sub03.
    ''' </summary>
    Public Sub subscription_index()
        cmd = " create index sub01 on subscription (subid)"
        cmd = cmd & str_tablespindex

        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = -1 Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, i_SQL_CLOSE)

            cmd = "create index sub02 on subscription (submembkey)"
            cmd = cmd & str_tablespindex

            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = -1 Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = SQLFreeStmt(ghstmt, i_SQL_CLOSE)

                cmd = " create index sub03 on subscription (subsublky)"
                cmd = cmd & str_tablespindex

                retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                If retcode = -1 Then
                    Call DescribeError(ghdbc, ghstmt)
                Else
                    retcode = SQLFreeStmt(ghstmt, i_SQL_CLOSE)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Although this routine creates only one index, it uses the retcode form, so on success it
    ''' closes ghstmt.
    ''' </summary>
    Public Sub membershipcards_index()
        cmd = "create index card01 on membershipcards (cardid)"
        cmd = cmd & str_tablespindex

        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = -1 Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, i_SQL_CLOSE)
        End If
    End Sub
    ''' <summary>
    ''' Creates five membership indexes as a nested chain. The failing step and every step after it
    ''' are left uncreated; for example, a failure on memb03 means memb04 and memb05 are never
    ''' created.
    ''' </summary>
    Public Sub membership_index()
        cmd = "create index memb01 on membership (membid)"
        cmd = cmd & str_tablespindex

        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = -1 Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, i_SQL_CLOSE)

            ' This composite index keeps its columns in this order, so it can serve lookups on
            ' memblnkkey alone or on both columns, but not on memblnkfil alone.
            cmd = "create index memb02 on membership (memblnkkey,memblnkfil)"
            cmd = cmd & str_tablespindex

            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = -1 Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = SQLFreeStmt(ghstmt, i_SQL_CLOSE)

                cmd = "create index memb03 on membership (membtype)"
                cmd = cmd & str_tablespindex

                retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                If retcode = -1 Then
                    DescribeError(ghdbc, ghstmt)
                Else
                    retcode = SQLFreeStmt(ghstmt, i_SQL_CLOSE)

                    cmd = "create index memb04 on membership (membcrdate)"
                    cmd = cmd & str_tablespindex

                    retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                    If retcode = -1 Then
                        DescribeError(ghdbc, ghstmt)
                    Else
                        retcode = SQLFreeStmt(ghstmt, i_SQL_CLOSE)

                        cmd = "create index memb05 on membership (membmemkey)"
                        cmd = cmd & str_tablespindex

                        ' This is the deepest step, reached only after memb01 through memb04 have
                        ' all succeeded.
                        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                        If retcode = -1 Then
                            Call DescribeError(ghdbc, ghstmt)
                        Else
                            ' This final close leaves ghstmt ready for whichever index routine the
                            ' caller runs next.
                            retcode = SQLFreeStmt(ghstmt, i_SQL_CLOSE)
                        End If
                    End If
                End If
            End If
        End If
    End Sub

End Module
