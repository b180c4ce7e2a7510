' Creates the secondary indexes for a series of tables by sending CREATE INDEX statements through
' ODBC on one shared statement handle. Every routine follows the same chain: build the statement
' in the shared cmd string, append str_tablespindex, run it with SQLExecDirect on ghstmt, and on
' SQL_ERROR pass ghdbc and ghstmt to DescribeError; otherwise close the statement with SQLFreeStmt
' before the next one. The routines share cmd, retcode and the handles, so they must run one at a
' time, after the connection is open and after the indexed table has been created.
Option Strict Off
Option Explicit On
''' <summary>
''' The routines take no arguments and return nothing, so success or failure shows only through the
''' shared retcode and whatever DescribeError reports.
''' </summary>
Module indexTracking
	
	''' <summary>
	''' Builds two indexes on pgrating: a single-column one on pgrid and a composite one on
	''' pgrlnkkey then pgrlnkfil. The second is attempted only when the first succeeds.
	''' </summary>
	Public Sub pgrating_index()
        'Indexes for the PGRATING table
        cmd = "create index pgrating02 on pgrating (pgrid)"


        ' The tablespace text is appended with no separator added here, so any spacing or keyword
        ' it needs must come from str_tablespindex itself.
        cmd = cmd & str_tablespindex
        ' SQLExecDirect prepares and runs the text in one call; the third argument is the
        ' character length of cmd, taken with Len, so the driver reads exactly that many
        ' characters.
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		' Only SQL_ERROR counts as failure; any other return, such as a success-with-info result,
		' falls into the Else branch and the chain carries on.
		If retcode = SQL_ERROR Then 
			' On failure the statement is not closed and no later index for this table is tried;
			' the routine returns once the error has been described.
			Call DescribeError(ghdbc, ghstmt)
        Else 'Release the resource on the line.
            ' SQL_CLOSE closes any open cursor and discards pending results on ghstmt while
            ' keeping the handle allocated, so the same handle can run the next statement.
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            ' Column order matters in this composite index: it serves lookups on pgrlnkkey alone
            ' or on both columns, but cannot be led by pgrlnkfil alone.
            cmd = "create index pgrating03 on pgrating (pgrlnkkey, pgrlnkfil)"


            cmd = cmd & str_tablespindex
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            Else 'Release the resource on the line.
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Single-statement routine: one index on cprsid, followed by a close of the statement on
    ''' success.
    ''' </summary>
    Sub customprospect_index()

        'Indexes for the CUSTOMPROSPECT table
        cmd = " create index customprospect02 on customprospect (cprsid)"

        cmd = cmd & str_tablespindex 'if present, add tablespace clause to index
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call DescribeError(ghdbc, ghstmt)
        Else 'Release the resource on the line.
            ' The close matters even after a single statement, because the next routine the caller
            ' runs reuses ghstmt.
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If
    End Sub

    ''' <summary>
    ''' Creates three indexes on attachments in nesting order 02, 03, 04. A failure at any level
    ''' skips the ones nested below it, so attachments04 exists only if 02 and 03 were both created.
    ''' </summary>
    Public Sub attachments_index()

        'Indexes for the ATTACHMENTS table
        cmd = "create index attachments02 on attachments (docid)"

        cmd = cmd & str_tablespindex
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call DescribeError(ghdbc, ghstmt)
        Else 'Release the resource on the line.
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            ' The SQL parser ignores the leading space in the statement text, so statements
            ' written with and without it behave the same.
            cmd = " create index attachments03 on attachments (doclnkkey, doclnkfil)"

            cmd = cmd & str_tablespindex
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            Else 'Release the resource on the line.
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                ' docjntkey gets an index of its own, separate from the composite doclnkkey and
                ' doclnkfil index above.
                cmd = " create index attachments04 on attachments (docjntkey)"

                cmd = cmd & str_tablespindex
                retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                If retcode = SQL_ERROR Then
                    Call DescribeError(ghdbc, ghstmt)
                Else 'Release the resource on the line.
                    retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds donor03 and donor04. Numbering here starts at 03, and the routine creates no index
    ''' named donor02.
    ''' </summary>
    Sub donor_index()

        'Indexes for the DONOR table
        cmd = "create index donor03 on donor (donrjntkey)"

        cmd = cmd & str_tablespindex
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call DescribeError(ghdbc, ghstmt)
        Else 'Release the resource on the line.
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            cmd = " create index donor04 on donor (donrjntid)"

            cmd = cmd & str_tablespindex
            ' Here the return of SQLExecDirect is tested inline and not stored, so when the error
            ' branch runs, retcode still holds the result of the preceding SQLFreeStmt.
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            Else 'Release the resource on the line.
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Creates two indexes on research_source, on resid and on resdonrkey. The index names use the
    ''' prefix research, not the full table name.
    ''' </summary>
    Sub research_source_index()

        'Indexes for the RESEARCH_SOURCE table
        cmd = "create index research02 on research_source (resid)"

        cmd = cmd & str_tablespindex
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call DescribeError(ghdbc, ghstmt)
        Else 'Release the resource on the line.
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            cmd = "create index research03 on research_source (resdonrkey)"

            cmd = cmd & str_tablespindex
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            Else 'Release the resource on the line.
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates three indexes on demogrph, on demoid, demojntkey and demojntid. Each one is chained
    ''' so that it runs only if the one before it succeeded.
    ''' </summary>
    Public Sub demogrph_index()

        cmd = "create index demogrph02 on demogrph (demoid)"

        cmd = cmd & str_tablespindex
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call DescribeError(ghdbc, ghstmt)
        Else 'Release the resource on the line.
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)

            cmd = "create index demogrph03 on demogrph (demojntkey)"

            cmd = cmd & str_tablespindex
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            Else 'Release the resource on the line.
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                cmd = " create index demogrph04 on demogrph (demojntid)"

                cmd = cmd & str_tablespindex
                If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                    Call DescribeError(ghdbc, ghstmt)
                Else 'Release the resource on the line. 
                    retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Follows the same three-level pattern as demogrph_index, applied to finance: finid, then
    ''' finjntkey, then finjntid.
    ''' </summary>
    Sub finance_index()

        cmd = "create index finance02 on finance (finid)"

        cmd = cmd & str_tablespindex
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call DescribeError(ghdbc, ghstmt)
        Else 'Release the resource on the line.
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            cmd = "create index finance03 on finance (finjntkey)"

            cmd = cmd & str_tablespindex
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            Else 'Release the resource on the line.
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                cmd = " create index finance04 on finance (finjntid)"

                cmd = cmd & str_tablespindex
                If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                    Call DescribeError(ghdbc, ghstmt)
                Else 'Release the resource on the line.
                    retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Indexes memid, memname and memamount on memories. Each CREATE INDEX runs only if the
    ''' previous one did not return SQL_ERROR.
    ''' </summary>
    Public Sub memories_index()

        cmd = "create index memories02 on memories (memid)"

        cmd = cmd & str_tablespindex
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call DescribeError(ghdbc, ghstmt)
        Else 'Release the resource on the line.
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            cmd = "create index memories03 on memories (memname)"

            cmd = cmd & str_tablespindex
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            Else 'Release the resource on the line.
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                cmd = " create index memories04 on memories (memamount)"

                cmd = cmd & str_tablespindex
                retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                If retcode = SQL_ERROR Then
                    Call DescribeError(ghdbc, ghstmt)
                Else 'Release the resource on the line.
                    retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Creates five indexes on plannedgifts, plangift02 to plangift06, nested five deep. For
    ''' example, if plangift04 on plancrdate fails, plangift05 and plangift06 are never attempted
    ''' and ghstmt is left open.
    ''' </summary>
    Sub plannedgifts_index()

        cmd = " create index plangift02 on plannedgifts (planid)"
        cmd = cmd & str_tablespindex
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call DescribeError(ghdbc, ghstmt)
        Else 'Release the resource on the line.
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            cmd = "create index plangift03 on plannedgifts (plansol)"
            cmd = cmd & str_tablespindex
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            Else 'Release the resource on the line.
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                cmd = "create index plangift04 on plannedgifts (plancrdate)"
                cmd = cmd & str_tablespindex
                retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                If retcode = SQL_ERROR Then
                    Call DescribeError(ghdbc, ghstmt)
                Else 'Release the resource on the line.
                    retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                    cmd = "create index plangift05 on plannedgifts (planjntkey)"
                    cmd = cmd & str_tablespindex
                    retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                    If retcode = SQL_ERROR Then
                        Call DescribeError(ghdbc, ghstmt)
                    Else 'Release the resource on the line.
                        retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                        cmd = " create index plangift06 on plannedgifts (planjntid)"
                        cmd = cmd & str_tablespindex
                        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                            Call DescribeError(ghdbc, ghstmt)
                        Else 'Release the resource on the line.
                            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors plannedgifts_index column for column on proposal (propid, propsol, propcrdate,
    ''' propjntkey, propjntid), with the same five-deep chain.
    ''' </summary>
    Sub proposal_index()

        cmd = " create index proposal02 on proposal (propid)"
        cmd = cmd & str_tablespindex
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call DescribeError(ghdbc, ghstmt)
        Else 'Release the resource on the line.
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            cmd = " create index proposal03 on proposal (propsol)"
            cmd = cmd & str_tablespindex
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            Else 'Release the resource on the line.
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)

                cmd = "create index proposal04 on proposal (propcrdate)"
                cmd = cmd & str_tablespindex
                retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                If retcode = SQL_ERROR Then
                    Call DescribeError(ghdbc, ghstmt)
                Else 'Release the resource on the line.
                    retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                    cmd = "create index proposal05 on proposal (propjntkey)"
                    cmd = cmd & str_tablespindex
                    retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                    If retcode = SQL_ERROR Then
                        Call DescribeError(ghdbc, ghstmt)
                    Else 'Release the resource on the line.
                        retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                        cmd = " create index proposal06 on proposal (propjntid)"
                        cmd = cmd & str_tablespindex
                        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                            Call DescribeError(ghdbc, ghstmt)
                        Else 'Release the resource on the line.
                            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                        End If
                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Unlike the other routines, only the first statement gates the rest here. Once rate02
    ''' succeeds, rate03, rate04 and rate05 are each attempted whatever the outcome of the one
    ''' before.
    ''' </summary>
    Sub rating_index()


        cmd = " create index rate02 on rating (rateid)"
        cmd = cmd & str_tablespindex
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call DescribeError(ghdbc, ghstmt)
        Else 'Release the resource on the line.
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            cmd = "create index rate03 on rating (ratedate)"
            cmd = cmd & str_tablespindex
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            ' There is no Else here. After an error the code falls through to the SQLFreeStmt
            ' below, so the handle is closed on both outcomes before rate04 runs.
            If retcode = SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            End If

            ' Closing the statement after a failed execution as well clears it for the next
            ' SQLExecDirect on the same handle.
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            cmd = "create index rate04 on rating (ratejntkey)"
            cmd = cmd & str_tablespindex
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            End If

            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            cmd = " create index rate05 on rating (ratejntid)"
            cmd = cmd & str_tablespindex
            ' The last statement returns to the usual form and closes ghstmt only on success.
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            Else 'Release the resource on the line.
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Creates three indexes on screener, on scrnid, scrncamp and scrnscrnid. They are nested, so a
    ''' failure stops the chain at that point.
    ''' </summary>
    Sub screener_index()

        'INDEXES for the SCREENER table
        cmd = " create index screener02 on screener (scrnid)"
        cmd = cmd & str_tablespindex 'if present, add tablespace clause to index
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call DescribeError(ghdbc, ghstmt)
        Else 'Release the resource on the line.
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)

            cmd = "create index screener03 on screener (scrncamp)"
            cmd = cmd & str_tablespindex 'if present, add tablespace clause to index
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            Else 'Release the resource on the line.
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                cmd = "create index screener04 on screener (scrnscrnid)"
                cmd = cmd & str_tablespindex 'if present, add tablespace clause to index
                retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                If retcode = SQL_ERROR Then
                    Call DescribeError(ghdbc, ghstmt)
                Else 'Release the resource on the line.
                    retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates a single index on mediaid and closes the statement on success.
    ''' </summary>
    Sub media_index()


        cmd = " create index media02 on media (mediaid)"
        cmd = cmd & str_tablespindex
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call DescribeError(ghdbc, ghstmt)
        Else 'Release the resource on the line.
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If
    End Sub

    ''' <summary>
    ''' This is the deepest chain: seven indexes, tasks02 through tasks08, each nested in the
    ''' success branch of the one before. For example, an error on tasks05 (taskduedat) means
    ''' tasks06, tasks07 and tasks08 are not attempted.
    ''' </summary>
    Sub tasks_index()
        cmd = " create index tasks02 on tasks (taskid)"
        cmd = cmd & str_tablespindex
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call DescribeError(ghdbc, ghstmt)
        Else 'Release the resource on the line.
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)

            ' taskactid and taskactkey are indexed separately, each as its own single-column
            ' index, not as one composite.
            cmd = " create index tasks03 on tasks (taskactid)"
            cmd = cmd & str_tablespindex
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            Else 'Release the resource on the line.
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)

                cmd = " create index tasks04 on tasks (taskactkey)"
                cmd = cmd & str_tablespindex
                retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                If retcode = SQL_ERROR Then
                    Call DescribeError(ghdbc, ghstmt)
                Else 'Release the resource on the line.
                    retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)

                    cmd = " create index tasks05 on tasks (taskduedat)"
                    cmd = cmd & str_tablespindex
                    retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                    If retcode = SQL_ERROR Then
                        Call DescribeError(ghdbc, ghstmt)
                    Else 'Release the resource on the line.
                        retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                        cmd = " create index tasks06 on tasks (taskstrtdt)"
                        cmd = cmd & str_tablespindex
                        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                        If retcode = SQL_ERROR Then
                            Call DescribeError(ghdbc, ghstmt)
                        Else 'Release the resource on the line.
                            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)

                            cmd = " create index tasks07 on tasks (taskremdat)"
                            cmd = cmd & str_tablespindex
                            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                            If retcode = SQL_ERROR Then
                                Call DescribeError(ghdbc, ghstmt)
                            Else 'Release the resource on the line.
                                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                                ' As the last step in the chain, taskuserid is indexed only when
                                ' all six earlier statements succeeded.
                                cmd = "create index tasks08 on tasks (taskuserid)"
                                cmd = cmd & str_tablespindex
                                retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                                If retcode = SQL_ERROR Then
                                    Call DescribeError(ghdbc, ghstmt)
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
    ''' Creates four indexes on correspondence and repaints the form between statements.
    ''' </summary>
    Sub correspondence_index()


        ' Repaints the default instance of Form1. The call is repeated before each later
        ' statement, so the window is redrawn between the blocking ODBC calls.
        Form1.DefInstance.Refresh()

        ' The statement text ends with a space, so the appended tablespace text is separated from
        ' the closing parenthesis.
        cmd = " create index corr02 on correspondence (corrid) "                '06/11/13 758 add insure tablespaces included
        cmd = cmd & str_tablespindex
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))

        If retcode = SQL_ERROR Then
            Call DescribeError(ghdbc, ghstmt)
        Else 'Release the resource on the line.
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)

            Form1.DefInstance.Refresh()

            ' Column order differs from the other link indexes in this module: corrlnkfil comes
            ' first, so this index serves lookups on corrlnkfil alone or on both columns.
            cmd = " create index corr03 on correspondence (corrlnkfil, corrlnkkey) "   '06/11/13 758 add insure tablespaces included, fix syntax
            cmd = cmd & str_tablespindex
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))

            If retcode = SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            Else 'Release the resource on the line.
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)

                Form1.DefInstance.Refresh()

                cmd = " create index corr04 on correspondence (corrsentid) " '06/11/13 758 add insure tablespaces included
                cmd = cmd & str_tablespindex
                retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))

                If retcode = SQL_ERROR Then
                    Call DescribeError(ghdbc, ghstmt)
                Else 'Release the resource on the line.
                    retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)

                    Form1.DefInstance.Refresh()

                    cmd = " create index corr05 on correspondence (corrname) "  '06/11/13 758 add insure tablespaces included
                    cmd = cmd & str_tablespindex
                    retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))

                    If retcode = SQL_ERROR Then
                        Call DescribeError(ghdbc, ghstmt)
                    Else 'Release the resource on the line.
                        retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Creates seven indexes on actions, actions02 to actions08, in the same nested success chain.
    ''' actions05 is composite, on actrelkey then actrelfil.
    ''' </summary>
    Sub actions_index()
        cmd = " create index actions02 on actions (actid)"
        cmd = cmd & str_tablespindex
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call DescribeError(ghdbc, ghstmt)
        Else 'Release the resource on the line.
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            cmd = " create index actions03 on actions (actdivis)"
            cmd = cmd & str_tablespindex
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            Else 'Release the resource on the line.
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                cmd = " create index actions04 on actions (actduedate)"
                cmd = cmd & str_tablespindex
                retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                If retcode = SQL_ERROR Then
                    Call DescribeError(ghdbc, ghstmt)
                Else 'Release the resource on the line.
                    retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                    cmd = " create index actions05 on actions (actrelkey, actrelfil)"
                    cmd = cmd & str_tablespindex
                    retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                    If retcode = SQL_ERROR Then
                        Call DescribeError(ghdbc, ghstmt)
                    Else 'Release the resource on the line.
                        retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                        cmd = " create index actions06 on actions (actcompdat)"
                        cmd = cmd & str_tablespindex
                        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                        If retcode = SQL_ERROR Then
                            Call DescribeError(ghdbc, ghstmt)
                        Else 'Release the resource on the line.
                            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                            ' actjntkey and actjntid each get a separate single-column index, as
                            ' the jntkey and jntid pairs do in donor, demogrph, finance,
                            ' plannedgifts, proposal and rating.
                            cmd = " create index actions07 on actions (actjntkey)"
                            cmd = cmd & str_tablespindex
                            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                            If retcode = SQL_ERROR Then
                                Call DescribeError(ghdbc, ghstmt)
                            Else 'Release the resource on the line.
                                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                                cmd = " create index actions08 on actions (actjntid)"
                                cmd = cmd & str_tablespindex
                                If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                                    Call DescribeError(ghdbc, ghstmt)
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

    'create indexes for saving time
    Public Sub zipcodes_index()
        ' Creates one composite index with zip_state first. Queries filtering by state, or by
        ' state and city, can use it, but a filter on city alone cannot.
        cmd = " create index zipcode02 on zipcodes (zip_state,zip_city)"
        cmd = cmd & str_tablespindex
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call DescribeError(ghdbc, ghstmt)
        Else 'Release the resource on the line.
            ' Leaves ghstmt closed and ready for whatever statement the caller issues next.
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If
    End Sub
End Module
