' Creates secondary indexes on a series of tables, sending one CREATE INDEX statement at a time
' through ODBC. Each public sub builds its statement in the shared cmd variable, appends the
' str_tablespindex suffix, runs it on the statement handle ghstmt with SQLExecDirect, and then
' closes that handle with SQLFreeStmt(SQL_CLOSE) so it can be reused for the next statement. A
' result of SQL_ERROR is passed to DescribeError with the connection and statement handles. In
' every sub except rating_index, an error also ends that sub, so the table's later indexes are not
' attempted. The subs assume ghstmt is already allocated on an open connection.
Option Strict Off
Option Explicit On
Module indexTracking
    ''' <summary>
    ''' Builds two indexes on pgrating: first on pgrid, then a composite on pgrlnkkey and pgrlnkfil.
    ''' The second is attempted only if the first does not return SQL_ERROR.
    ''' </summary>
    Public Sub pgrating_index()
        cmd = "create index pgrating02 on pgrating (pgrid)"
        ' The suffix is joined with no separator, so any text it holds must begin with its own
        ' space. For example, the base statement here is 43 characters long, and the combined
        ' string is 43 plus the suffix length.
        cmd = cmd + str_tablespindex
        ' Len(cmd) gives the exact statement length, so the driver does not need a terminator. The
        ' return code is kept in the shared retcode for the check below.
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' Only SQL_ERROR counts as failure here. Other codes, such as SQL_SUCCESS_WITH_INFO, take
        ' the Else branch and continue the chain.
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            ' Closing the statement before the next SQLExecDirect releases any pending state on
            ' the handle. The error branch skips this close and leaves the sub.
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            ' In a composite index the leading column decides which lookups it serves. This one
            ' helps searches on pgrlnkkey alone or on pgrlnkkey with pgrlnkfil, but not on
            ' pgrlnkfil alone.
            cmd = "create index pgrating03 on pgrating (pgrlnkkey, pgrlnkfil)"
            cmd = cmd + str_tablespindex
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Creates a single index on customprospect(cprsid). It reports any error and closes the handle
    ''' only on success.
    ''' </summary>
    Public Sub customprospect_index()
        ' The leading space does not matter to the SQL parser. It only adds one to Len(cmd).
        cmd = " create index customprospect02 on customprospect (cprsid)"
        cmd = cmd + str_tablespindex
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If
    End Sub
    ''' <summary>
    ''' Creates three attachments indexes as a nested chain. For example, if attachments03 fails,
    ''' DescribeError runs and attachments04 is never sent.
    ''' </summary>
    Public Sub attachments_index()
        cmd = "create index attachments02 on attachments (docid)"
        cmd = cmd + str_tablespindex
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            ' Composite index with doclnkkey leading and doclnkfil second, the same order as the
            ' pgrating link index.
            cmd = " create index attachments03 on attachments (doclnkkey, doclnkfil)"
            cmd = cmd + str_tablespindex
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                cmd = " create index attachments04 on attachments (docjntkey)"
                cmd = cmd + str_tablespindex
                retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                If retcode = SQL_ERROR Then
                    DescribeError(ghdbc, ghstmt)
                Else
                    retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Creates donor03 on donrjntkey and then donor04 on donrjntid. The second runs only after the
    ''' first succeeds.
    ''' </summary>
    Public Sub donor_index()
        cmd = "create index donor03 on donor (donrjntkey)"
        cmd = cmd + str_tablespindex
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            ' With both operands strings, & gives the same text as the + form used elsewhere. The
            ' suffix is appended in the same step that builds the statement.
            cmd = " create index donor04 on donor (donrjntid)" & str_tablespindex
            ' This result is tested inline and not stored. On the error path, retcode still holds
            ' the SQLFreeStmt result from just above, not SQL_ERROR.
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Indexes research_source on resid and then on resdonrkey. The index names use the prefix
    ''' research rather than the full table name.
    ''' </summary>
    Public Sub research_source_index()
        cmd = "create index research02 on research_source (resid)"
        cmd = cmd + str_tablespindex
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            cmd = "create index research03 on research_source (resdonrkey)"
            cmd = cmd + str_tablespindex
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Creates three demogrph indexes (demoid, demojntkey, demojntid) in order. The first error
    ''' stops the rest.
    ''' </summary>
    Public Sub demogrph_index()
        cmd = "create index demogrph02 on demogrph (demoid)"
        cmd = cmd + str_tablespindex
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            cmd = "create index demogrph03 on demogrph (demojntkey)"
            cmd = cmd + str_tablespindex
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                ' As in donor_index, the jntid step builds and checks its statement inline.
                ' retcode is not updated by this SQLExecDirect call.
                cmd = " create index demogrph04 on demogrph (demojntid)" & str_tablespindex
                If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                    DescribeError(ghdbc, ghstmt)
                Else
                    retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Creates finance02, finance03 and finance04 on finid, finjntkey and finjntid. It follows the
    ''' same stop-on-first-error nesting as demogrph_index.
    ''' </summary>
    Public Sub finance_index()
        cmd = "create index finance02 on finance (finid)"
        cmd = cmd + str_tablespindex
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            cmd = "create index finance03 on finance (finjntkey)"
            cmd = cmd + str_tablespindex
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                cmd = " create index finance04 on finance (finjntid)" & str_tablespindex
                If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                    DescribeError(ghdbc, ghstmt)
                Else
                    retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates three memories indexes, on memid, memname and memamount. Each is attempted only
    ''' after the previous one succeeds.
    ''' </summary>
    Public Sub memories_index()
        cmd = "create index memories02 on memories (memid)"
        cmd = cmd + str_tablespindex
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            cmd = "create index memories03 on memories (memname)"
            cmd = cmd + str_tablespindex
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                cmd = " create index memories04 on memories (memamount)"
                cmd = cmd + str_tablespindex
                retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                If retcode = SQL_ERROR Then
                    DescribeError(ghdbc, ghstmt)
                Else
                    retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Creates five plannedgifts indexes, plangift02 through plangift06, nested five levels deep.
    ''' An error at step k leaves steps k+1 to 5 unsent. For example, a failure on plancrdate
    ''' (plangift04) skips both the planjntkey and planjntid indexes.
    ''' </summary>
    Public Sub plannedgifts_index()
        cmd = " create index plangift02 on plannedgifts (planid)"
        cmd = cmd + str_tablespindex
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            cmd = "create index plangift03 on plannedgifts (plansol)"
            cmd = cmd + str_tablespindex
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                cmd = "create index plangift04 on plannedgifts (plancrdate)"
                cmd = cmd + str_tablespindex
                retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                If retcode = SQL_ERROR Then
                    DescribeError(ghdbc, ghstmt)
                Else
                    retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                    cmd = "create index plangift05 on plannedgifts (planjntkey)"
                    cmd = cmd + str_tablespindex
                    retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                    If retcode = SQL_ERROR Then
                        DescribeError(ghdbc, ghstmt)
                    Else
                        retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                        ' Final step. The statement is built and executed inline, so the last
                        ' retcode value comes from SQLFreeStmt only when this call succeeds.
                        cmd = " create index plangift06 on plannedgifts (planjntid)" & str_tablespindex
                        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                            DescribeError(ghdbc, ghstmt)
                        Else
                            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Creates proposal02 to proposal06 on propid, propsol, propcrdate, propjntkey and propjntid.
    ''' It uses the same nesting and inline final step as plannedgifts_index.
    ''' </summary>
    Public Sub proposal_index()
        cmd = " create index proposal02 on proposal (propid)"
        cmd = cmd + str_tablespindex
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            cmd = " create index proposal03 on proposal (propsol)"
            cmd = cmd + str_tablespindex
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                cmd = "create index proposal04 on proposal (propcrdate)"
                cmd = cmd + str_tablespindex
                retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                If retcode = SQL_ERROR Then
                    DescribeError(ghdbc, ghstmt)
                Else
                    retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                    cmd = "create index proposal05 on proposal (propjntkey)"
                    cmd = cmd + str_tablespindex
                    retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                    If retcode = SQL_ERROR Then
                        DescribeError(ghdbc, ghstmt)
                    Else
                        retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                        cmd = " create index proposal06 on proposal (propjntid)" & str_tablespindex
                        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                            DescribeError(ghdbc, ghstmt)
                        Else
                            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Unlike the other subs, only a failure of rate02 stops this sub. Failures of rate03 and
    ''' rate04 are reported but do not stop later steps. For example, if rate03 fails, rate04 and
    ''' rate05 are still sent.
    ''' </summary>
    Public Sub rating_index()
        cmd = " create index rate02 on rating (rateid)"
        cmd = cmd + str_tablespindex
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            cmd = "create index rate03 on rating (ratedate)"
            cmd = cmd + str_tablespindex
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            ' No Else here: the handle is closed on both success and failure of rate03, so rate04
            ' starts on a closed handle either way.
            If retcode = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            ' This close runs unconditionally. It replaces the SQL_ERROR value just tested, so
            ' retcode does not keep the rate03 outcome.
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            cmd = "create index rate04 on rating (ratejntkey)"
            cmd = cmd + str_tablespindex
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            ' Again an unconditional close after rate04, before rate05 is tried.
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            cmd = " create index rate05 on rating (ratejntid)" & str_tablespindex
            ' Only this last step closes the handle conditionally. After a rate05 error the handle
            ' is left as SQLExecDirect left it.
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Creates screener indexes on scrnid, scrncamp and scrnscrnid in that order. The first error
    ''' stops the rest.
    ''' </summary>
    Public Sub screener_index()
        cmd = " create index screener02 on screener (scrnid)"
        cmd = cmd + str_tablespindex
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            cmd = "create index screener03 on screener (scrncamp)"
            cmd = cmd + str_tablespindex
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                cmd = "create index screener04 on screener (scrnscrnid)"
                cmd = cmd + str_tablespindex
                retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                If retcode = SQL_ERROR Then
                    DescribeError(ghdbc, ghstmt)
                Else
                    retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Creates a single index on media(mediaid). The handle is closed only when creation does not
    ''' return SQL_ERROR.
    ''' </summary>
    Public Sub media_index()
        cmd = " create index media02 on media (mediaid)"
        cmd = cmd + str_tablespindex
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)

        End If
    End Sub

    ''' <summary>
    ''' Creates seven tasks indexes, tasks02 to tasks08, nested one inside the next. For example, if
    ''' tasks05 (taskduedat) fails, the taskstrtdt, taskremdat and taskuserid indexes are not
    ''' attempted. Callers cannot tell from this sub how far it got, apart from what DescribeError
    ''' reports.
    ''' </summary>
    Public Sub tasks_index()
        cmd = " create index tasks02 on tasks (taskid)"
        cmd = cmd + str_tablespindex
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            cmd = " create index tasks03 on tasks (taskactid)"
            cmd = cmd + str_tablespindex
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                cmd = " create index tasks04 on tasks (taskactkey)"
                cmd = cmd + str_tablespindex
                retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                If retcode = SQL_ERROR Then
                    DescribeError(ghdbc, ghstmt)
                Else
                    retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                    cmd = " create index tasks05 on tasks (taskduedat)"
                    cmd = cmd + str_tablespindex
                    retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                    If retcode = SQL_ERROR Then
                        DescribeError(ghdbc, ghstmt)
                    Else
                        retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                        cmd = " create index tasks06 on tasks (taskstrtdt)"
                        cmd = cmd + str_tablespindex
                        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                        If retcode = SQL_ERROR Then
                            DescribeError(ghdbc, ghstmt)
                        Else
                            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                            cmd = " create index tasks07 on tasks (taskremdat)"
                            cmd = cmd + str_tablespindex
                            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                            If retcode = SQL_ERROR Then
                                DescribeError(ghdbc, ghstmt)
                            Else
                                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                                cmd = "create index tasks08 on tasks (taskuserid)"
                                cmd = cmd + str_tablespindex
                                retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                                If retcode = SQL_ERROR Then
                                    DescribeError(ghdbc, ghstmt)
                                Else
                                    retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates four correspondence indexes and repaints the main form before each statement. These
    ''' statements are written with a trailing space before the suffix, unlike the other subs.
    ''' </summary>
    Public Sub correspondence_index()
        ' Refresh repaints the form immediately, so the window is redrawn before each index build
        ' runs.
        Form1.DefInstance.Refresh()
        cmd = " create index corr02 on correspondence (corrid) " + str_tablespindex
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            Form1.DefInstance.Refresh()
            ' Column order here is corrlnkfil then corrlnkkey, the reverse of the link indexes on
            ' pgrating and attachments. This index serves lookups that start from the link file
            ' column.
            cmd = " create index corr03 on correspondence (corrlnkfil, corrlnkkey) " + str_tablespindex
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                Form1.DefInstance.Refresh()
                ' Each repaint happens only after the previous index succeeded and the handle was
                ' closed. After an error, no further refresh occurs.
                cmd = " create index corr04 on correspondence (corrsentid) " + str_tablespindex
                retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                If retcode = SQL_ERROR Then
                    DescribeError(ghdbc, ghstmt)
                Else
                    retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                    Form1.DefInstance.Refresh()
                    cmd = " create index corr05 on correspondence (corrname) " + str_tablespindex
                    retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                    If retcode = SQL_ERROR Then
                        DescribeError(ghdbc, ghstmt)
                    Else
                        retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Creates seven actions indexes, actions02 to actions08, covering id, division, due date, the
    ''' actrelkey/actrelfil pair, completion date and the two jnt columns. The first error stops the
    ''' chain.
    ''' </summary>
    Public Sub actions_index()
        cmd = " create index actions02 on actions (actid)"
        cmd = cmd + str_tablespindex
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            cmd = " create index actions03 on actions (actdivis)"
            cmd = cmd + str_tablespindex
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                cmd = " create index actions04 on actions (actduedate)"
                cmd = cmd + str_tablespindex
                retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                If retcode = SQL_ERROR Then
                    DescribeError(ghdbc, ghstmt)
                Else
                    retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                    cmd = " create index actions05 on actions (actrelkey, actrelfil)"
                    cmd = cmd + str_tablespindex
                    retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                    If retcode = SQL_ERROR Then
                        DescribeError(ghdbc, ghstmt)
                    Else
                        retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                        cmd = " create index actions06 on actions (actcompdat)"
                        cmd = cmd + str_tablespindex
                        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                        If retcode = SQL_ERROR Then
                            DescribeError(ghdbc, ghstmt)
                        Else
                            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                            ' This step stores the result in retcode, unlike the inline check used
                            ' for actions08 below.
                            cmd = " create index actions07 on actions (actjntkey)" & str_tablespindex
                            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                            If retcode = SQL_ERROR Then
                                DescribeError(ghdbc, ghstmt)
                            Else
                                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                                cmd = " create index actions08 on actions (actjntid)" & str_tablespindex
                                If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                                    DescribeError(ghdbc, ghstmt)
                                Else
                                    retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Creates one composite index on zipcodes, with zip_state first and zip_city second. It serves
    ''' lookups by state alone or by state and city.
    ''' </summary>
    Public Sub zipcodes_index()
        cmd = " create index zipcode02 on zipcodes (zip_state,zip_city)"
        cmd = cmd + str_tablespindex
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If
    End Sub

End Module
