''' <summary>
''' Builds database indexes for membership, benefit, subscription and lookup tables by sending
''' CREATE INDEX text through ODBC. Every routine reuses the shared cmd string, retcode and the
''' ghstmt and ghdbc handles, and appends str_tablespindex to each statement before SQLExecDirect
''' runs it. Routines that make several indexes nest each step inside the previous step's success
''' branch. They close the statement with SQLFreeStmt before reusing it, so one SQL_ERROR is
''' reported through DescribeError and ends that routine. No routine calls another, and each needs
''' the handles ready before it runs.
''' </summary>
Module IndexMemb
    ''' <summary>
    ''' Creates ben01, ben02 and ben03 in that order. If ben02 fails, ben01 stays in place and ben03
    ''' is never tried, and a rerun starts again at ben01.
    ''' </summary>
    Public Sub benefits_index()
        ' ODBC defines 0 as the SQL_CLOSE option of SQLFreeStmt. It closes any open cursor and
        ' drops pending results so the same handle can run the next command, and it does not
        ' commit anything despite the constant's name.
        Const SQL_COMMIT As Short = 0
        cmd = " create index ben01 on benefits (benid)"
        ' str_tablespindex is joined directly after the closing parenthesis, so whatever clause it
        ' holds becomes the tail of every CREATE INDEX in this module.
        cmd = cmd & str_tablespindex
        ' Len(cmd) passes the exact character count as the text length, so the driver reads the
        ' whole statement including the appended suffix.
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' Only SQL_ERROR stops the chain. SQL_SUCCESS_WITH_INFO or any other return code falls
        ' through to the Else branch, and the next index is attempted.
        If retcode = SQL_ERROR Then
            Call DescribeError(ghdbc, ghstmt)
        Else
            ' Closing here lets ghstmt be reused for ben02. The close's own return code goes into
            ' retcode and is overwritten by the next execute without being checked.
            retcode = SQLFreeStmt(ghstmt, SQL_COMMIT)
            cmd = " create index ben02 on benefits (benmembkey)"
            cmd = cmd & str_tablespindex
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            Else
                retcode = SQLFreeStmt(ghstmt, SQL_COMMIT)
                cmd = " create index ben03 on benefits (benbenlky)"
                cmd = cmd & str_tablespindex
                retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                If retcode = SQL_ERROR Then
                    Call DescribeError(ghdbc, ghstmt)
                Else
                    retcode = SQLFreeStmt(ghstmt, SQL_COMMIT)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs the same three-step chain as benefits_index, for benl01 through benl03 on benefitlevel.
    ''' </summary>
    Public Sub benefitlevel_index()
        Const SQL_COMMIT As Short = 0
        cmd = " create index benl01 on benefitlevel (benlid)"
        cmd = cmd & str_tablespindex
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_COMMIT)
            cmd = " create index benl02 on benefitlevel (benlmembky)"
            cmd = cmd & str_tablespindex
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            Else
                retcode = SQLFreeStmt(ghstmt, SQL_COMMIT)
                cmd = " create index benl03 on benefitlevel (benltype)"
                cmd = cmd & str_tablespindex
                retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                If retcode = SQL_ERROR Then
                    Call DescribeError(ghdbc, ghstmt)
                Else
                    retcode = SQLFreeStmt(ghstmt, SQL_COMMIT)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Creates a single index and only reports a failure, with no SQLFreeStmt afterwards. The
    ''' execute result is tested directly instead of being stored, so retcode keeps whatever an
    ''' earlier call left in it.
    ''' </summary>
    Public Sub membership_benefits_index()
        cmd = " create index membership_benefits02 on membership_benefits (table_val)"
        cmd = cmd & str_tablespindex
        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            Call DescribeError(ghdbc, ghstmt)
        End If
    End Sub

    Public Sub membership_publications_index()
        cmd = " create index membership_publications02 on membership_publications (table_val)"
        cmd = cmd & str_tablespindex
        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            Call DescribeError(ghdbc, ghstmt)
        End If
    End Sub
    Public Sub membership_classification_index()
        cmd = " create index memb_classification02 on membership_classification (table_val)"
        cmd = cmd & str_tablespindex
        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            Call DescribeError(ghdbc, ghstmt)
        End If
    End Sub
    Public Sub publication_name_index()
        cmd = " create index publication_name02 on publication_name (table_val)"
        cmd = cmd & str_tablespindex
        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            Call DescribeError(ghdbc, ghstmt)
        End If
    End Sub
    ''' <summary>
    ''' Runs the chain for subl01 to subl03. The third statement lacks the leading space the others
    ''' have, which does not change the SQL.
    ''' </summary>
    Public Sub subscriptionlevel_index()
        Const SQL_COMMIT As Short = 0
        cmd = " create index subl01 on subscriptionlevel (sublid)"
        cmd = cmd & str_tablespindex
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_COMMIT)
            cmd = " create index subl02 on subscriptionlevel (sublmembky)"
            cmd = cmd & str_tablespindex
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            Else
                retcode = SQLFreeStmt(ghstmt, SQL_COMMIT)
                cmd = "create index subl03 on subscriptionlevel (subltype)"
                cmd = cmd & str_tablespindex
                retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                If retcode = SQL_ERROR Then
                    Call DescribeError(ghdbc, ghstmt)
                Else
                    retcode = SQLFreeStmt(ghstmt, SQL_COMMIT)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Indexes mem_val, while the other single-index lookup routines here index table_val.
    ''' </summary>
    Public Sub membership_type_index()
        cmd = " create index membership_type02 on membership_type (mem_val)"
        cmd = cmd & str_tablespindex
        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            Call DescribeError(ghdbc, ghstmt)
        End If
    End Sub
    Public Sub benefit_type_index()
        cmd = " create index benefit_type02 on benefit_type (table_val)"
        cmd = cmd & str_tablespindex
        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            Call DescribeError(ghdbc, ghstmt)
        End If
    End Sub

    ''' <summary>
    ''' Runs the chain for sub01 to sub03 on subscription. A failure at sub02 leaves sub01 created
    ''' and skips sub03.
    ''' </summary>
    Public Sub subscription_index()
        Const SQL_COMMIT As Short = 0
        cmd = " create index sub01 on subscription (subid)"
        cmd = cmd & str_tablespindex
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_COMMIT)
            cmd = "create index sub02 on subscription (submembkey)"
            cmd = cmd & str_tablespindex
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            Else
                retcode = SQLFreeStmt(ghstmt, SQL_COMMIT)
                cmd = " create index sub03 on subscription (subsublky)"
                cmd = cmd & str_tablespindex
                retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                If retcode = SQL_ERROR Then
                    Call DescribeError(ghdbc, ghstmt)
                Else
                    retcode = SQLFreeStmt(ghstmt, SQL_COMMIT)
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Builds only one index, yet still closes the statement after success, as the chained routines
    ''' do.
    ''' </summary>
    Public Sub membershipcards_index()
        Const SQL_COMMIT As Short = 0
        cmd = "create index card01 on membershipcards (cardid)"
        cmd = cmd & str_tablespindex
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_COMMIT)
        End If

    End Sub
    ''' <summary>
    ''' Runs the longest chain, memb01 to memb05, and tries each index only if no earlier one
    ''' returned SQL_ERROR. For example, a failure at memb03 leaves memb01 and memb02 in place and
    ''' skips memb04 and memb05.
    ''' </summary>
    Public Sub membership_index()
        Const SQL_COMMIT As Short = 0
        cmd = "create index memb01 on membership (membid)"
        cmd = cmd & str_tablespindex
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_COMMIT)
            ' Composite index whose column order matters: lookups filtering on memblnkkey alone
            ' can use it, but filtering on memblnkfil alone generally cannot.
            cmd = "create index memb02 on membership (memblnkkey,memblnkfil)"
            cmd = cmd & str_tablespindex
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            Else
                retcode = SQLFreeStmt(ghstmt, SQL_COMMIT)
                cmd = "create index memb03 on membership (membtype)"
                cmd = cmd & str_tablespindex
                retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                If retcode = SQL_ERROR Then
                    Call DescribeError(ghdbc, ghstmt)
                Else
                    retcode = SQLFreeStmt(ghstmt, SQL_COMMIT)
                    cmd = "create index memb04 on membership (membcrdate)"
                    cmd = cmd & str_tablespindex
                    retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                    If retcode = SQL_ERROR Then
                        Call DescribeError(ghdbc, ghstmt)
                    Else
                        retcode = SQLFreeStmt(ghstmt, SQL_COMMIT)
                        cmd = "create index memb05 on membership (membmemkey)"
                        cmd = cmd & str_tablespindex
                        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                        If retcode = SQL_ERROR Then
                            Call DescribeError(ghdbc, ghstmt)
                        Else
                            ' The final close leaves ghstmt ready for whichever routine runs next.
                            retcode = SQLFreeStmt(ghstmt, SQL_COMMIT)
                        End If
                    End If
                End If
            End If
        End If

    End Sub
End Module
