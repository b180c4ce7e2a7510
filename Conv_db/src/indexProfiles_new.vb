' Rebuilds three indexes on the corebio table by first dropping any existing index with the same
' name and then issuing CREATE INDEX with the shared tablespace suffix. drop_index_new lists the
' table's indexes through ODBC, using sp_statistics when Option1(3) is checked (SQL Server) and
' USER_INDEXES otherwise, then drops each matching name. Both routines share the module-level cmd,
' retcode and ghstmt, so every successful statement is closed with SQLFreeStmt before the next one
' runs.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Module indexProfiles_new
	
    Public Sub corebio_index_new()

        ' Dropping first keeps CREATE INDEX from failing because the name is already taken.
        Call drop_index_new("corebio", "corebio22")

        cmd = " create index corebio22 on corebio (corealtid2)" & str_tablespindex

        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then

            Call DescribeError(ghdbc, ghstmt)
            ' A failure here ends the sub, so corebio25 and corebio09 are not attempted.
            Exit Sub

        Else

            retcode = SQLFreeStmt(ghstmt, SQL_USE_OPT.SQL_CLOSE)

        End If

        Call drop_index_new("corebio", "corebio25")

        cmd = " create index corebio25 on corebio (corealtid5)" & str_tablespindex

        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then

            Call DescribeError(ghdbc, ghstmt)
            Exit Sub

        Else

            retcode = SQLFreeStmt(ghstmt, SQL_USE_OPT.SQL_CLOSE)

        End If

        Call drop_index_new("corebio", "corebio09")

        cmd = " create index corebio09 on corebio (corealtid)" & str_tablespindex

        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then

            Call DescribeError(ghdbc, ghstmt)

        Else

            retcode = SQLFreeStmt(ghstmt, SQL_USE_OPT.SQL_CLOSE)

        End If

    End Sub
    Public Sub drop_index_new(ByRef tablename As String, ByRef indexnew As String)
        ' Change to index new name
        Dim cursorname As String
        Dim index_str As New VB6.FixedLengthString(256)
        Dim indexsplit() As String
        Dim indexmaxnum, indexindcntr, buffersize As Integer
        Dim ProfileSize As Integer
        ' Array slots run from 0 to 256, so at most 257 names can be collected.
        indexsplit = New String(256) {}
        'bugfix 16
        If Form1.DefInstance.Option1(3).Checked = True Then
            'sqlserver
            If Trim(tablename) = "express_reports" Then
                ' This switches the connection's current database to millreports, so sp_statistics
                ' looks up the table there.
                cmd = "use millreports"
                retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                If retcode = -1 Then
                    DescribeError(ghdbc, ghstmt)
                    Exit Sub
                End If
                retcode = SQLFreeStmt(ghstmt, SQL_USE_OPT.SQL_CLOSE)
            End If
            ' Doubling the apostrophes keeps a name that contains a quote inside the string
            ' literal.
            cmd = " sp_statistics '" & Replace(tablename, "'", "''") & "'"
        Else
            cmd = ""
            cmd = cmd & " select Index_Name from USER_INDEXES "
            cmd = cmd & " where Table_Name = '" & Replace(UCase(tablename), "'", "''") & "'"
            cmd = cmd & " and substr(Index_Name,1,3) not in ('PK_','UQ_')"
        End If
        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))

        If retcode = -1 Then

            Call DescribeError(ghdbc, ghstmt)
            Exit Sub

        End If

        index_str.Value = New String(CChar(Chr(0)), buffersize)

        Do

            retcode = SQLFetch(ghstmt)

            ' Any non-zero fetch result ends the loop, including the end of the rows, and this is
            ' the loop's only exit.
            If retcode <> 0 Then

                Call DescribeError(ghdbc, ghstmt)
                Exit Do

            End If

            ' sp_statistics returns the index name in its sixth column, while the USER_INDEXES
            ' query selects it as column 1.
            If Form1.DefInstance.Option1(3).Checked = True Then
                'sqlserver
                retcode = SQLGetData(ghstmt, 6, SQL_C_CHAR, index_str.Value, 256, ProfileSize)
            Else
                retcode = SQLGetData(ghstmt, 1, SQL_C_CHAR, index_str.Value, 256, ProfileSize)
            End If

            If retcode Then

                Call DescribeError(ghdbc, ghstmt)

            End If

            cursorname = Trim(StripNullStrings(index_str.Value))

            ' Just check that the index to be is NOT primary key.

            If Trim(LCase(cursorname)) = Trim(LCase(indexnew)) AndAlso (Mid(cursorname, 1, 3) <> "pk_" And Mid(cursorname, 1, 3) <> "uq_" And Trim(cursorname) > "") Then
                ' Only the previous entry is compared, because sp_statistics returns one row per
                ' indexed column. For example, rows corebio22 and corebio22 are stored once.
                If indexindcntr > 0 Then
                    If Trim(indexsplit(indexindcntr - 1)) <> Trim(cursorname) Then
                        indexsplit(indexindcntr) = Trim(cursorname)
                        indexindcntr = indexindcntr + 1
                    End If
                Else
                    indexsplit(indexindcntr) = Trim(cursorname)
                    indexindcntr = indexindcntr + 1
                End If
            End If

        Loop

        retcode = SQLFreeStmt(ghstmt, SQL_USE_OPT.SQL_CLOSE)
        ' Only names equal to indexnew pass the filter, so this loop normally runs zero or one
        ' time.
        For indexmaxnum = 0 To indexindcntr - 1
            cmd = ""
            ' SQL Server needs the table.index form, while the other branch drops by the bare
            ' index name.
            If Form1.DefInstance.Option1(3).Checked = True Then
                'sqlserver
                cmd = cmd & " drop index " & tablename & "." & indexsplit(indexmaxnum)
            Else
                cmd = cmd & " drop index " & indexsplit(indexmaxnum)
            End If
            System.Windows.Forms.Application.DoEvents()
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))

            If retcode = -1 Then

                Call DescribeError(ghdbc, ghstmt)
                Exit Sub

            End If
        Next indexmaxnum
        ' Closing the statement frees ghstmt for the caller's next SQLExecDirect.
        retcode = SQLFreeStmt(ghstmt, SQL_USE_OPT.SQL_CLOSE)

    End Sub
End Module
