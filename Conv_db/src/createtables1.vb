' Brings an existing database up to a newer table layout by sending DDL text through ODBC. Each
' routine named for a table first asks checkforcolumn whether a key column is already there, and
' only adds columns or creates the table when it is not, so running the routines again skips work
' already done. Statements are built in cmd, run on ghstmt with SQLExecDirect, reported through
' DescribeError when they return SQL_ERROR, and then closed with SQLFreeStmt so the handle can
' take the next statement. Column types come from the str_date, str_varchar, str_money,
' str_numeric and str_identity strings, and Form1's option 3 chooses between "alter column" and
' "modify(...)" syntax wherever a column is resized. Most columns added to a base table carry a
' default and not null, while the def_, _pending and audit_ copies get the same columns as
' nullable.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Module createtables1

    ''' <summary>
    ''' Public fields of a Module are visible to the whole project, so any code can change them
    ''' between calls, and a routine sees whatever value was stored last.
    ''' </summary>
    Public line1 As String
    Public line2 As String
    Public line3 As String
    Public line4 As String
    Public line5 As String
    Public line6 As String
    Public fnum As Short
    Public fnum2 As Short
    Public errcnt As Short
    Public logfile As String
    Public errormode As Short
    ''' <summary>
    ''' paren closes the column list of every "alter table ... add" statement below. Its text is
    ''' pasted in unchanged, so it must hold the right closing text before any routine here runs.
    ''' </summary>
    Public paren As String
    Public paren2 As String
    ''' <summary>
    ''' leftparen opens the column list that paren closes. The two are always used as a pair in this
    ''' module, so changing one without the other would unbalance every add statement.
    ''' </summary>
    Public leftparen As String
    Public regcode As String
    Public sitecode As String
    Public SPS_DEBUG As Boolean

    ''' <summary>
    ''' This body is empty, so calling it sends no SQL. The same holds for each other routine here
    ''' whose body holds only comments.
    ''' </summary>
    Public Sub bookmarks_create()
        'Changes in release 8.30
        'no changes to this table in release 8.30
    End Sub
    Public Sub contactinfo_create()
        'Changes in release 8.30
        'no changes to this table in release 8.30
    End Sub
    Public Sub sustainerpayments_create()
        'Changes in release 8.30
        'no changes to this table in release 8.30
    End Sub
    Public Sub custombio_create()
        'Changes in release 8.30
        'no changes to this table in release 8.30
    End Sub
    ''' <summary>
    ''' Adds the one-character relrank column to relation and to its three companion tables. Each
    ''' table has its own checkforcolumn guard, so a table that already has the column is skipped
    ''' while the others are still handled.
    ''' </summary>
    Public Sub relation_create()
        'Changes in release 8.30
        'no changes to this table in release 8.30

        'Changes in release 8.0
        If Not checkforcolumn("relrank", "relation") Then
            ' On the base table the new column defaults to a blank and is not null, so rows that
            ' already exist are given ' ' instead of breaking the not-null rule.
            cmd = " alter table relation add " & leftparen
            cmd = cmd & "relrank  char(1)          default(' ') not null"
            cmd = cmd & paren
            ' A failed add is reported but does not stop the routine; the remaining tables are
            ' still tried.
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            ' An option of 0 is SQL_CLOSE, which closes any open cursor on ghstmt so the next
            ' SQLExecDirect can reuse the handle. The return code is stored in retcode but not
            ' tested.
            retcode = SQLFreeStmt(ghstmt, 0)
        End If
        If Not checkforcolumn("relrank", "def_relation") Then
            ' The def_relation copy takes the column as nullable with no default, which is the
            ' pattern every def_ table in this module follows.
            cmd = " alter table def_relation add " & leftparen
            cmd = cmd & "relrank  char(1)          null"
            cmd = cmd & paren
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, 0)
        End If
        ' relation_pending is handled the same way as def_relation: nullable, no default.
        If Not checkforcolumn("relrank", "relation_pending") Then
            cmd = " alter table relation_pending add " & leftparen
            cmd = cmd & "relrank  char(1)          null"
            cmd = cmd & paren
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, 0)
        End If
        ' audit_relation is handled the same way: nullable, no default.
        If Not checkforcolumn("relrank", "audit_relation") Then
            cmd = " alter table audit_relation add " & leftparen
            cmd = cmd & "relrank  char(1)          null"
            cmd = cmd & paren
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, 0)
        End If

    End Sub
    Public Sub receipts_create()
        'Changes in release 8.30
        'no changes to this table in release 8.30
    End Sub
    ''' <summary>
    ''' corebio, def_corebio, corebio_pending and audit_corebio each go through three guarded steps
    ''' keyed on corephoto, coreyercpt and coreddivnm, then four column resizes run with no guard.
    ''' </summary>
    Public Sub corebio_create()
        'Changes in release 8.30
        'no changes to this table in release 8.30

        'Changes in release 8.0
        ' revision date:  6/29/2003
        'If column coreyercpt does not exist in corebio, 
        ' corebio columns:corephoto, coreyercpt, corecolsta, coredefdiv, 
        '  corestatdt,coreisrcpt, corelang, corestatus

        If Not checkforcolumn("corephoto", "corebio") Then
            ' This runs only when corephoto is absent, and it adds all nine columns in one
            ' statement. After it succeeds, coreyercpt and coreddivnm exist too, so the two blocks
            ' that follow both test false.
            cmd = " alter table corebio add " & leftparen
            cmd = cmd & "corephoto  char(1)          default('N') not null,"
            cmd = cmd & "coreyercpt  char(1)    default('N') not null,"
            cmd = cmd & "corecolsta	 Char(6)	default(' ') not null,"
            cmd = cmd & "coredefdiv	 Char(12)	default(' ') not null,"
            cmd = cmd & "coreisrcpt	 Char(1)	default('N') not null,"
            cmd = cmd & "corelang	 Char(6)	default(' ') not null,"
            ' corestatdt and coreddivnm have no default and allow null, so rows that already exist
            ' hold null in them. The other added columns are filled with 'N' or a blank.
            cmd = cmd & "corestatdt	 " & str_date & " null,"
            cmd = cmd & "corestatus	 Char(6)	default(' ') not null,"
            ' This is the last column, so it has no trailing comma and paren follows straight
            ' after it.
            cmd = cmd & "coreddivnm  " & str_varchar & "(120)  null "
            cmd = cmd & paren
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, 0)
        End If
        ' VB And does not short-circuit, so both lookups always run. The block acts only for a
        ' table that has corephoto but not coreyercpt, and adds the remaining eight columns. For
        ' example, a table with corephoto only gets coreyercpt through coreddivnm here, and the
        ' next block then finds coreddivnm present and skips.
        If checkforcolumn("corephoto", "corebio") = True And
        Not checkforcolumn("coreyercpt", "corebio") Then
            cmd = " alter table corebio add " & leftparen
            cmd = cmd & "coreyercpt  char(1)    default('N') not null,"
            cmd = cmd & "corecolsta	 Char(6)	default(' ') not null,"
            cmd = cmd & "coredefdiv	 Char(12)	default(' ') not null,"
            cmd = cmd & "coreisrcpt	 Char(1)	default('N') not null,"
            cmd = cmd & "corelang	 Char(6)	default(' ') not null,"
            cmd = cmd & "corestatdt	 " & str_date & " null,"
            cmd = cmd & "corestatus	 Char(6)	default(' ') not null,"
            cmd = cmd & "coreddivnm  " & str_varchar & "(120)  null "
            cmd = cmd & paren
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, 0)
        End If
        ' This handles the last stage, where a table has coreyercpt but still lacks coreddivnm,
        ' and adds only that column. If the first or second block failed, coreyercpt is absent and
        ' this test is false as well.
        If checkforcolumn("coreyercpt", "corebio") = True And
        Not checkforcolumn("coreddivnm", "corebio") Then
            cmd = " alter table corebio add " & leftparen
            cmd = cmd & "coreddivnm  " & str_varchar & "(120)  null "
            cmd = cmd & paren
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, 0)
        End If
        ' def_corebio goes through the same three stages, but every column is nullable and has no
        ' default.
        If Not checkforcolumn("corephoto", "def_corebio") Then
            cmd = " alter table def_corebio add " & leftparen
            cmd = cmd & "corephoto  char(1)          null,"
            cmd = cmd & "coreyercpt  char(1)    null,"
            cmd = cmd & "corecolsta	 Char(6)	null,"
            cmd = cmd & "coredefdiv	 Char(12)	null,"
            cmd = cmd & "coreisrcpt	 Char(1)	null,"
            cmd = cmd & "corelang	 Char(6)	null,"
            cmd = cmd & "corestatdt	 " & str_date & " null,"
            cmd = cmd & "corestatus	 Char(6)	null,"
            cmd = cmd & "coreddivnm  " & str_varchar & "(120)  null "
            cmd = cmd & paren
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, 0)
        End If
        ' This second stage for def_corebio runs only when corephoto exists and coreyercpt does
        ' not.
        If checkforcolumn("corephoto", "def_corebio") = True And
        Not checkforcolumn("coreyercpt", "def_corebio") Then
            cmd = " alter table def_corebio add " & leftparen
            cmd = cmd & "coreyercpt  char(1)    null,"
            cmd = cmd & "corecolsta	 Char(6)	null,"
            cmd = cmd & "coredefdiv	 Char(12)	null,"
            cmd = cmd & "coreisrcpt	 Char(1)	null,"
            cmd = cmd & "corelang	 Char(6)	null,"
            cmd = cmd & "corestatdt	 " & str_date & " null,"
            cmd = cmd & "corestatus	 Char(6)	null,"
            cmd = cmd & "coreddivnm  " & str_varchar & "(120)  null "
            cmd = cmd & paren
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, 0)
        End If

        ' This third stage for def_corebio adds only coreddivnm.
        If checkforcolumn("coreyercpt", "def_corebio") = True And
       Not checkforcolumn("coreddivnm", "def_corebio") Then
            cmd = " alter table def_corebio add " & leftparen
            cmd = cmd & "coreddivnm  " & str_varchar & "(120)  null "
            cmd = cmd & paren
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, 0)
        End If

        ' corebio_pending goes through the same three stages with nullable columns.
        If Not checkforcolumn("corephoto", "corebio_pending") Then
            cmd = " alter table corebio_pending add " & leftparen
            cmd = cmd & "corephoto  char(1)          null,"
            cmd = cmd & "coreyercpt  char(1)    null,"
            cmd = cmd & "corecolsta	 Char(6)	null,"
            cmd = cmd & "coredefdiv	 Char(12)	null,"
            cmd = cmd & "coreisrcpt	 Char(1)	null,"
            cmd = cmd & "corelang	 Char(6)	null,"
            cmd = cmd & "corestatdt	 " & str_date & " null,"
            cmd = cmd & "corestatus	 Char(6)	null,"
            cmd = cmd & "coreddivnm  " & str_varchar & "(120)  null "
            cmd = cmd & paren
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, 0)
        End If
        ' This second stage for corebio_pending adds eight columns when only corephoto is present.
        If checkforcolumn("corephoto", "corebio_pending") = True And
        Not checkforcolumn("coreyercpt", "corebio_pending") Then
            cmd = " alter table corebio_pending add " & leftparen
            cmd = cmd & "coreyercpt  char(1)    null,"
            cmd = cmd & "corecolsta	 Char(6)	null,"
            cmd = cmd & "coredefdiv	 Char(12)	null,"
            cmd = cmd & "coreisrcpt	 Char(1)	null,"
            cmd = cmd & "corelang	 Char(6)	null,"
            cmd = cmd & "corestatdt	 " & str_date & " null,"
            cmd = cmd & "corestatus	 Char(6)	null,"
            cmd = cmd & "coreddivnm  " & str_varchar & "(120)  null "
            cmd = cmd & paren
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, 0)
        End If
        ' This third stage for corebio_pending adds only coreddivnm.
        If checkforcolumn("coreyercpt", "corebio_pending") = True And
           Not checkforcolumn("coreddivnm", "corebio_pending") Then
            cmd = " alter table corebio_pending add " & leftparen
            cmd = cmd & "coreddivnm  " & str_varchar & "(120)  null "
            cmd = cmd & paren
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, 0)
        End If


        ' audit_corebio goes through the same three stages with nullable columns.
        If Not checkforcolumn("corephoto", "audit_corebio") Then
            cmd = " alter table audit_corebio add " & leftparen
            cmd = cmd & "corephoto  char(1)          null,"
            cmd = cmd & "coreyercpt  char(1)    null,"
            cmd = cmd & "corecolsta	 Char(6)	null,"
            cmd = cmd & "coredefdiv	 Char(12)	null,"
            cmd = cmd & "coreisrcpt	 Char(1)	null,"
            cmd = cmd & "corelang	 Char(6)	null,"
            cmd = cmd & "corestatdt	 " & str_date & " null,"
            cmd = cmd & "corestatus	 Char(6)	null,"
            cmd = cmd & "coreddivnm  " & str_varchar & "(120)  null "
            cmd = cmd & paren
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, 0)
        End If
        ' This second stage for audit_corebio adds eight columns when only corephoto is present.
        If checkforcolumn("corephoto", "audit_corebio") = True And
       Not checkforcolumn("coreyercpt", "audit_corebio") Then
            cmd = " alter table audit_corebio add " & leftparen
            cmd = cmd & "coreyercpt  char(1)    null,"
            cmd = cmd & "corecolsta	 Char(6)	null,"
            cmd = cmd & "coredefdiv	 Char(12)	null,"
            cmd = cmd & "coreisrcpt	 Char(1)	null,"
            cmd = cmd & "corelang	 Char(6)	null,"
            cmd = cmd & "corestatdt	 " & str_date & " null,"
            cmd = cmd & "corestatus	 Char(6)	null,"
            cmd = cmd & "coreddivnm  " & str_varchar & "(120)  null "
            cmd = cmd & paren
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, 0)
        End If
        ' This third stage for audit_corebio adds only coreddivnm.
        If checkforcolumn("coreyercpt", "audit_corebio") = True And
     Not checkforcolumn("coreddivnm", "audit_corebio") Then
            cmd = " alter table audit_corebio add " & leftparen
            cmd = cmd & "coreddivnm  " & str_varchar & "(120)  null "
            cmd = cmd & paren
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, 0)
        End If
        ' The resizes run on every call with no checkforcolumn test, setting corealtid,
        ' corealtid2, corealtid5 and coreddivnm to fixed widths. coreddivnm was added above as
        ' str_varchar(120), and this step changes it to char(120). With option 3 checked, four
        ' "alter column" statements go out in one batch separated by semicolons.
        If Form1.DefInstance.Option1(3).Checked = True Then
            cmd = "alter table corebio alter column corealtid char(20); "
            cmd = cmd & "alter table corebio alter column corealtid2 char(20); "
            cmd = cmd & "alter table corebio alter column corealtid5 char(20); "
            cmd = cmd & "alter table corebio alter column coreddivnm char(120); "
        Else
            ' Without option 3, one "modify(...)" statement lists all four columns in parentheses.
            cmd = "alter table corebio modify(corealtid char(20), corealtid2 char(20), corealtid5 char(20), coreddivnm char(120))"
        End If
        ' If any of the four columns is missing, for example because an add above failed, the
        ' statement returns SQL_ERROR. The error is reported and the routine goes on to the next
        ' table.
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        retcode = SQLFreeStmt(ghstmt, 0)
        ' def_corebio gets the same four resizes, chosen by the same option.
        If Form1.DefInstance.Option1(3).Checked = True Then
            cmd = "alter table def_corebio alter column corealtid char(20); "
            cmd = cmd & "alter table def_corebio alter column corealtid2 char(20); "
            cmd = cmd & "alter table def_corebio alter column corealtid5 char(20); "
            cmd = cmd & "alter table def_corebio alter column coreddivnm char(120); "
        Else
            cmd = "alter table def_corebio modify(corealtid char(20), corealtid2 char(20), corealtid5 char(20), coreddivnm char(120))"
        End If
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        retcode = SQLFreeStmt(ghstmt, 0)
        ' audit_corebio gets the same four resizes.
        If Form1.DefInstance.Option1(3).Checked = True Then
            cmd = "alter table audit_corebio alter column corealtid char(20); "
            cmd = cmd & "alter table audit_corebio alter column corealtid2 char(20); "
            cmd = cmd & "alter table audit_corebio alter column corealtid5 char(20); "
            cmd = cmd & "alter table audit_corebio alter column coreddivnm char(120); "
        Else
            cmd = "alter table audit_corebio modify(corealtid char(20), corealtid2 char(20), corealtid5 char(20),coreddivnm char(120))"
        End If
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        retcode = SQLFreeStmt(ghstmt, 0)
        ' corebio_pending is resized last. It also runs unguarded, so it is attempted on every
        ' call.
        If Form1.DefInstance.Option1(3).Checked = True Then
            cmd = "alter table corebio_pending alter column corealtid char(20); "
            cmd = cmd & "alter table corebio_pending alter column corealtid2 char(20); "
            cmd = cmd & "alter table corebio_pending alter column corealtid5 char(20); "
            cmd = cmd & "alter table corebio_pending alter column coreddivnm char(120); "
        Else
            cmd = "alter table corebio_pending modify(corealtid char(20), corealtid2 char(20), corealtid5 char(20),coreddivnm char(120))"
        End If
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then DescribeError(ghdbc, ghstmt)
        retcode = SQLFreeStmt(ghstmt, 0)
    End Sub
    Public Sub dues_batch_number_create()
        'Changes in release 8.30
        'no changes to this table in release 8.30
    End Sub
    Public Sub gift_batch_number_create()
        'Changes in release 8.30
        'no changes to this table in release 8.30
    End Sub
    Public Sub name_create()
        'Changes in release 8.30
        'no changes to this table in release 8.30
    End Sub
    Public Sub solicitations_create()
        'Changes in release 8.30
        'no changes to this table in release 8.30
    End Sub
    ''' <summary>
    ''' Adds duesisrcpt to dues, def_dues and audit_dues. No _pending table is touched here.
    ''' </summary>
    Public Sub dues_create()
        'Changes in release 8.30
        'no changes to this table in release 8.30

        If Not checkforcolumn("duesisrcpt", "dues") Then
            cmd = " alter table dues add " & leftparen
            ' The column defaults to 'N' and is not null, so dues rows that already exist read
            ' 'N'.
            cmd = cmd & "duesisrcpt  char(1)          default('N') not null"
            cmd = cmd & paren
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, 0)
        End If
        If Not checkforcolumn("duesisrcpt", "def_dues") Then
            cmd = " alter table def_dues add " & leftparen
            ' The def_ and audit_ copies take the column as nullable with no default.
            cmd = cmd & "duesisrcpt  char(1)          null"
            cmd = cmd & paren
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, 0)
        End If
        If Not checkforcolumn("duesisrcpt", "audit_dues") Then
            cmd = " alter table audit_dues add " & leftparen
            cmd = cmd & "duesisrcpt  char(1)          null"
            cmd = cmd & paren
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, 0)
        End If

    End Sub
    ''' <summary>
    ''' Adds giftisrcpt to gifts, def_gifts and audit_gifts, each behind its own guard, following
    ''' the same pattern as dues_create.
    ''' </summary>
    Public Sub gifts_create()
        'Changes in release 8.30
        'no changes to this table in release 8.30

        If Not checkforcolumn("giftisrcpt", "gifts") Then
            cmd = " alter table gifts add " & leftparen
            ' The base column defaults to 'N' and is not null, so gift rows that already exist
            ' read 'N'.
            cmd = cmd & "giftisrcpt  char(1)          default('N') not null"
            cmd = cmd & paren
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, 0)
        End If
        If Not checkforcolumn("giftisrcpt", "def_gifts") Then
            cmd = " alter table def_gifts add " & leftparen
            ' The def_gifts and audit_gifts copies are nullable with no default.
            cmd = cmd & "giftisrcpt  char(1)         null"
            cmd = cmd & paren
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, 0)
        End If
        If Not checkforcolumn("giftisrcpt", "audit_gifts") Then
            cmd = " alter table audit_gifts add " & leftparen
            cmd = cmd & "giftisrcpt  char(1)          null"
            cmd = cmd & paren
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, 0)
        End If

    End Sub
    ''' <summary>
    ''' The body has no statements, so the function returns False, the default for Boolean, and
    ''' ctype_Renamed is left unchanged.
    ''' </summary>
    Public Function relation_pairs_create(ByRef ctype_Renamed As Short) As Boolean
        'Changes in release 8.30
        'no changes to this table in release 8.30

    End Function
    ''' <summary>
    ''' tablenum selects the work to do. 9969 only adds table_pm to the relationships table and
    ''' ignores tablename. Any other number creates the lookup table named by tablename when it
    ''' lacks table_val, and 8205 then also resizes campaign_division.
    ''' </summary>
    Public Sub lookuptables_create(ByRef ctype_Renamed As Short, ByRef tablename As String, ByRef tablenum As Short)
        'Changes in release 8.30
        'no changes to this table in release 8.30
        If tablenum = 9969 Then
            ' The new column defaults to a blank and is not null, so rows that already exist
            ' receive ' '.
            If Not checkforcolumn("table_pm", "relationships") Then
                cmd = " alter table relationships add " & leftparen
                cmd = cmd & "table_pm  char(6)      default(' ') NOT null"
                cmd = cmd & paren
                If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                    DescribeError(ghdbc, ghstmt)
                End If
                retcode = SQLFreeStmt(ghstmt, 0)
            End If
        Else
            ' Checking for table_val is how this branch decides whether the table exists at all.
            ' Trim strips padding from the name, so a name passed with trailing spaces is looked
            ' up and created under its trimmed form.
            If Not checkforcolumn("table_val", Trim(tablename)) Then

                cmd = "CREATE TABLE " & Trim(tablename)
                ' The first columns depend on tablenum. 8209 gets only table_val char(30) with no
                ' table_code, 8205 gets a 12-wide code and a 120-wide value, and every other
                ' number gets a 6-wide code and a 65-wide value. For example, 8209 builds "CREATE
                ' TABLE name ( table_val char (30) NOT NULL , table_type ...".
                Select Case tablenum
                    Case 8209
                        cmd = cmd & " ( table_val char (30) NOT NULL ,"
                    Case 8205
                        cmd = cmd & " ( table_code char (12) NOT NULL ,"
                        cmd = cmd & "  table_val char (120) NOT NULL ,"
                    Case Else
                        cmd = cmd & " ( table_code char (6) NOT NULL ,"
                        cmd = cmd & "  table_val char (65) NOT NULL ,"

                End Select
                ' The columns shared by every lookup table follow. Each ends with a comma except
                ' table_comm, which ends the base list.
                cmd = cmd & "     table_type char (6) NOT NULL,"
                cmd = cmd & "     table_amt1 " & str_money & " NOT NULL,"
                cmd = cmd & "     table_amt2 " & str_money & " NOT NULL,"
                cmd = cmd & "     table_mgp1 " & str_numeric & "(10,0) NOT NULL,"
                cmd = cmd & "     table_mgp2 " & str_numeric & "(10,0) NOT NULL,"
                cmd = cmd & "     table_agp1 " & str_numeric & "(10,0) NOT NULL,"
                cmd = cmd & "     table_agp2 " & str_numeric & "(10,0) NOT NULL,"
                cmd = cmd & "     table_date " & str_date & "  NOT NULL,"
                cmd = cmd & "     table_user " & str_varchar & "(30) NULL,"
                cmd = cmd & "     table_ugrp char (1) NULL,"
                cmd = cmd & "     table_actv char (1) NOT NULL,"
                cmd = cmd & "     table_comm " & str_varchar & " (255) NULL"
                ' Extra columns begin with a comma because table_comm has none. 9919 gets both
                ' table_ecom and table_cfae, the numbers listed in the next case get table_ecom
                ' only, and any other number gets no extra column.
                Select Case tablenum
                    Case 9919
                        cmd = cmd & ",table_ecom char(1)  NULL"
                        cmd = cmd & ",table_cfae char(1)  NULL"
                    Case 9904, 9923, 9952, 9969, 9917, 9992, 9993, 9959
                        cmd = cmd & ",table_ecom char(1)  NULL"
                End Select

                ' The closing parenthesis comes before str_tablespdata, so whatever that string
                ' holds is appended after the column list.
                cmd = cmd & " ) "
                cmd = cmd & str_tablespdata
                ' DoEvents lets the form handle pending window messages, such as repainting,
                ' before the blocking SQLExecDirect call.
                System.Windows.Forms.Application.DoEvents()
                retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                ' When the create fails, Exit Sub leaves at once. That skips SQLFreeStmt on ghstmt
                ' and also skips the campaign_division resize below.
                If retcode = SQL_ERROR Then
                    DescribeError(ghdbc, ghstmt)
                    Exit Sub
                End If
                retcode = SQLFreeStmt(ghstmt, 0)

            End If
            ' For 8205 the resize runs even when the table already existed. It names
            ' campaign_division directly instead of using tablename, and widens table_val to
            ' char(120) in the syntax chosen by option 3.
            If tablenum = 8205 Then
                If Form1.DefInstance.Option1(3).Checked = True Then
                    cmd = "alter table campaign_division alter column table_val char(120); "
                Else
                    cmd = "alter table campaign_division modify(table_val char(120) )"
                End If
                retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
                ' A failed resize is reported, and the handle is still closed on the next line.
                If retcode = SQL_ERROR Then DescribeError(ghdbc, ghstmt)
                retcode = SQLFreeStmt(ghstmt, 0)
            End If
        End If
    End Sub
    Public Sub circles_create()
        'Changes in release 8.30
        'no changes to this table in release 8.30
    End Sub
    Public Sub circle_definition_create()
        'Changes in release 8.30
        'no changes to this table in release 8.30
    End Sub

    Public Sub address_create()
        'no validation for this table as of 8.30
    End Sub

    ''' <summary>
    ''' The body is empty, so the function returns 0, the default Short value. Every other function
    ''' here with an empty body returns the same way.
    ''' </summary>
    Public Function internetaddress_create(ByRef ctype_Renamed As Short) As Short
        'no validation for this table as of 8.30

    End Function

    Public Function nationality_create(ByRef ctype_Renamed As Short) As Short
        'no validation for this table as of 8.30

    End Function

    Public Function phone_create(ByRef ctype_Renamed As Short) As Short
        'no validation for this table as of 8.30

    End Function
    Public Function payments_create(ByRef ctype_Renamed As Short) As Short
        'Changes in release 8.30
        'no changes to this table in release 8.30

    End Function
    Public Function creditcard_create(ByRef ctype_Renamed As Short) As Short
        'Changes in release 8.30
        'no changes to this table in release 8.30

    End Function
    Public Function honoree_create(ByRef ctype_Renamed As Short) As Short
        'Changes in release 8.30
        'no changes to this table in release 8.30

    End Function
    Public Function solicitor_create(ByRef ctype_Renamed As Short) As Short
        'Changes in release 8.30
        'no changes to this table in release 8.30

    End Function
    Public Function giftinkind_create(ByRef ctype_Renamed As Short) As Short
        'Changes in release 8.30
        'no changes to this table in release 8.30

    End Function
    Public Function securities_create(ByRef ctype_Renamed As Short) As Short
        'Changes in release 8.30
        'no changes to this table in release 8.30

    End Function
    Public Function quidpro_create(ByRef ctype_Renamed As Short) As Short
        'Changes in release 8.30
        'no changes to this table in release 8.30

    End Function

    ''' <summary>
    ''' Adds jobsprimry to jobs, def_jobs, jobs_pending and audit_jobs, each behind its own guard.
    ''' Nothing assigns the result, so the function returns 0 whether or not the statements succeed.
    ''' </summary>
    Public Function jobs_create(ByRef ctype_Renamed As Short) As Short
        'Changes in release 8.30
        'no changes to this table in release 8.30

        'Changes in release 8.0
        If Not checkforcolumn("jobsprimry", "jobs") Then
            cmd = " alter table jobs add " & leftparen
            ' The base column defaults to 'N' and is not null, so existing jobs rows read 'N'.
            cmd = cmd & "jobsprimry  char(1)          default('N') not null"
            cmd = cmd & paren
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, 0)
        End If
        If Not checkforcolumn("jobsprimry", "def_jobs") Then
            cmd = " alter table def_jobs add " & leftparen
            ' The def_jobs, jobs_pending and audit_jobs copies take the column as nullable with no
            ' default.
            cmd = cmd & "jobsprimry  char(1)          null"
            cmd = cmd & paren
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, 0)
        End If
        If Not checkforcolumn("jobsprimry", "jobs_pending") Then
            cmd = " alter table jobs_pending add " & leftparen
            cmd = cmd & "jobsprimry  char(1)          null"
            cmd = cmd & paren
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, 0)
        End If
        If Not checkforcolumn("jobsprimry", "audit_jobs") Then
            cmd = " alter table audit_jobs add " & leftparen
            cmd = cmd & "jobsprimry  char(1)          null"
            cmd = cmd & paren
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, 0)
        End If

    End Function

    Public Function school_create(ByRef ctype_Renamed As Short) As Short
        'Changes in release 8.30
        'no changes to this table in release 8.30

    End Function

    Public Function attribute_create(ByRef ctype_Renamed As Short) As Short
        'Changes in release 8.30
        'no changes to this table in release 8.30

    End Function

    Public Function death_create(ByRef ctype_Renamed As Short) As Short
        'Changes in release 8.30
        'no changes to this table in release 8.30

    End Function

    Public Function comments_create(ByRef ctype_Renamed As Short) As Short
        'Changes in release 8.30
        'no changes to this table in release 8.30

    End Function

    Public Function chart_create(ByRef ctype_Renamed As Short) As Short
        'Changes in release 8.30
        'no changes to this table in release 8.30

    End Function

    Public Function matchparent_create(ByRef ctype_Renamed As Short) As Short
        'Changes in release 8.30
        'no changes to this table in release 8.30

    End Function

    Public Function matchsubsidiary_create(ByRef ctype_Renamed As Short) As Short

    End Function
    Public Function matchfoundation_create(ByRef ctype_Renamed As Short) As Short
        'Changes in release 8.30
        'no changes to this table in release 8.30

    End Function
    Public Sub tasks_type_create()
        'Changes in release 8.30
        'no changes to this table in release 8.30

    End Sub
    ''' <summary>
    ''' The routine first resizes sreccount and srecprntct in tables that already have them. It then
    ''' creates serialreceipt and def_serialreceipt if they are missing, and on every run that is
    ''' not cut short by a failed create, it grants on def_serialreceipt and sets up its triggers.
    ''' </summary>
    Public Sub serialreceipt_create()
        'revision 7.20.0.7
        If checkforcolumn("sreccount", "serialreceipt") = True Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                ' The two "alter column" statements go out as one batch, separated by a semicolon
                ' and a line feed.
                cmd = "alter table serialreceipt alter column sreccount numeric(8,0); " & vbLf
                cmd = cmd & "alter table serialreceipt alter column srecprntct numeric(8,0);"
            Else
                ' The modify form uses number(8,0) where the other form uses numeric(8,0), which
                ' matches the type names each syntax expects.
                cmd = "alter table serialreceipt modify(sreccount number(8,0), srecprntct number(8,0))"
            End If
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then DescribeError(ghdbc, ghstmt)
            retcode = SQLFreeStmt(ghstmt, 0)
        End If
        ' def_serialreceipt gets the same resize under its own guard.
        If checkforcolumn("sreccount", "def_serialreceipt") = True Then
            If Form1.DefInstance.Option1(3).Checked = True Then
                cmd = "alter table def_serialreceipt alter column sreccount numeric(8,0); " & vbLf
                cmd = cmd & "alter table def_serialreceipt alter column srecprntct numeric(8,0);"
            Else
                cmd = "alter table def_serialreceipt modify(sreccount number(8,0), srecprntct number(8,0))"
            End If
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then DescribeError(ghdbc, ghstmt)
            retcode = SQLFreeStmt(ghstmt, 0)
        End If

        ' The absence of sreckey is taken to mean the table does not exist. This base table is
        ' created without a primary key constraint, unlike def_serialreceipt below.
        If Not checkforcolumn("sreckey", "serialreceipt") Then
            cmd = " Create table serialreceipt ("
            ' sreckey places the str_identity text between its numeric(13,0) type and not null.
            cmd = cmd & " sreckey       " & str_numeric & "(13,0) " & str_identity & " not null,"
            cmd = cmd & " srecid        char(10)          not null    ,"
            cmd = cmd & " srecdoc       char(1)               null    ,"
            cmd = cmd & " srecdate      " & str_date & "      null    ,"
            cmd = cmd & " srecuserid    " & str_varchar & "(30)           null    ,"
            cmd = cmd & " srecugroup    char(1)               null    ,"   'revision 812
            cmd = cmd & " srecprefix  char(4)	     not null, "   'revision 812
            cmd = cmd & " srecnumber  char(10)     not null,   "   'revision 812
            cmd = cmd & " srecamount  " & str_money & "         not null, "
            cmd = cmd & " srectotal   " & str_money & "         not null, "
            cmd = cmd & " srecnonttl  " & str_money & "         not null, "
            cmd = cmd & " srecmindte  " & str_date & "     null, "
            cmd = cmd & " srecmaxdte  " & str_date & "     null, "
            cmd = cmd & " srecyear    char(4)      null,  "
            'new
            cmd = cmd & " sreccount   " & str_numeric & "(8,0)      not null, "
            cmd = cmd & " srecgendte  " & str_date & "     null, "
            cmd = cmd & " srecprntdt  " & str_date & "     null, "
            cmd = cmd & " srecprntct  " & str_numeric & "(8,0)      not null, "
            cmd = cmd & " srecvoid    char(1)      not null, "
            cmd = cmd & " srecrunnmb  char(10)     not null, "
            cmd = cmd & " srecmanual  char(1)      not null, "
            cmd = cmd & " srecsource       char(6)           not null,"
            cmd = cmd & " srecfnum         char(2)               null,"
            cmd = cmd & " sreccrdate       " & str_date & "              null,"
            cmd = cmd & " sreccruser       " & str_varchar & "(30)           null    ,"
            cmd = cmd & " sreccomm         " & str_varchar & "(4000)         null,"
            cmd = cmd & " srecdate1        " & str_date & "              null,"
            cmd = cmd & " srecdate2        " & str_date & "              null,"
            cmd = cmd & " srecmny1         " & str_money & "                 null,"
            cmd = cmd & " srecmny2         " & str_money & "                 null,"
            cmd = cmd & " srecnum1         " & str_numeric & " (10,0)        null,"
            cmd = cmd & " srecnum2         " & str_numeric & " (10,0)        null,"
            cmd = cmd & " srecyesno        char(1)           not null,"
            cmd = cmd & " sreclook1        char(6)               null,"
            cmd = cmd & " sreclook2        char(6)               null,"
            cmd = cmd & " sreclook3        char(6)               null,"
            cmd = cmd & " srectext         " & str_varchar & " (255)         null,"
            '------------------------------------------------------------------------
            '-----6.32 changes near here
            '------------------------------------------------------------------------
            cmd = cmd & "srecdate3    " & str_date & "   null,"
            cmd = cmd & "srecdate4    " & str_date & "   null,"
            cmd = cmd & "srecdate5    " & str_date & "   null,"
            cmd = cmd & "srecdate6    " & str_date & "   null," 'revision 827
            cmd = cmd & "srecdate7    " & str_date & "   null," 'revision 827
            cmd = cmd & "srecdate8    " & str_date & "   null,"
            cmd = cmd & "srecdate9    " & str_date & "   null,"
            cmd = cmd & "srecdte10    " & str_date & "   null,"
            cmd = cmd & "srecdte11    " & str_date & "   null,"
            cmd = cmd & "srecdte12    " & str_date & "   null,"
            cmd = cmd & "srecmny3     " & str_money & "   null,"
            cmd = cmd & "srecmny4     " & str_money & "   null,"
            cmd = cmd & "srecmny5     " & str_money & "   null,"
            cmd = cmd & "srecmny6     " & str_money & "   null,"
            cmd = cmd & "srecmny7     " & str_money & "   null,"
            cmd = cmd & "srecmny8     " & str_money & "   null,"
            cmd = cmd & "srecmny9     " & str_money & "   null,"
            cmd = cmd & "srecmny10    " & str_money & "   null," 'revision 827
            cmd = cmd & "srecmny11    " & str_money & "   null," 'revision 827
            cmd = cmd & "srecmny12    " & str_money & "   null,"
            cmd = cmd & "srecnum3     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "srecnum4     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "srecnum5     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "srecnum6     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "srecnum7     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "srecnum8     " & str_numeric & "(10,0)   null," 'revision 827
            cmd = cmd & "srecnum9     " & str_numeric & "(10,0)   null," 'revision 827
            cmd = cmd & "srecnum10    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "srecnum11    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "srecnum12    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "srecchk1     char(1)     not null,"
            cmd = cmd & "srecchk2     char(1)     not null,"
            cmd = cmd & "srecchk3     char(1)     not null,"
            cmd = cmd & "srecchk4     char(1)     not null,"
            cmd = cmd & "srecchk5     char(1)     not null,"
            cmd = cmd & "srecchk6     char(1)     not null,"
            cmd = cmd & "srecchk7     char(1)     not null,"
            cmd = cmd & "srecchk8     char(1)     not null,"
            cmd = cmd & "srecchk9     char(1)     not null," 'revision 827
            cmd = cmd & "srecchk10    char(1)     not null," 'revision 827
            cmd = cmd & "srectxt1     " & str_varchar & "(255)   null,"
            cmd = cmd & "srectxt2     " & str_varchar & "(255)   null,"
            cmd = cmd & "srectxt3     " & str_varchar & "(255)   null,"
            cmd = cmd & "srectxt4     " & str_varchar & "(255)   null,"
            ' srectxt5 is the last column, so it has no trailing comma before the closing
            ' parenthesis.
            cmd = cmd & "srectxt5     " & str_varchar & "(255)   null"
            '------------------------------------------------------------------------
            '-----6.32 pk changes near here
            '------------------------------------------------------------------------
            cmd = cmd & " ) "
            ' str_tablespdata is appended after the closing parenthesis, the same way as in
            ' lookuptables_create.
            cmd = cmd & str_tablespdata

            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            ' On failure, GoTo done jumps to the end of the routine. That skips the display
            ' updates, the def_serialreceipt create, the grant and the trigger setup, and leaves
            ' ghstmt unfreed.
            If retcode = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
                GoTo done
            Else
                ' Only after a fresh create does the routine run the three display updates. Each
                ' one is bracketed by altertriggers with 0 before it and 1 after it on userlist,
                ' user_settings and systemplate in turn.
                retcode = SQLFreeStmt(ghstmt, 0)
                Form1.altertriggers("userlist", 0) 'turn off triggers
                update_defdisplay()
                Form1.altertriggers("userlist", 1) 'turn on triggers
                ' Both ghstmt and ghstmt2 are closed after each update, so the next update starts
                ' with neither handle holding a cursor.
                retcode = SQLFreeStmt(ghstmt, 0)
                retcode = SQLFreeStmt(ghstmt2, 0)
                Form1.altertriggers("user_settings", 0) 'turn off triggers
                update_snapdefdisplay()
                Form1.altertriggers("user_settings", 1) 'turn on triggers
                retcode = SQLFreeStmt(ghstmt, 0)
                retcode = SQLFreeStmt(ghstmt2, 0)
                Form1.altertriggers("systemplate", 0) 'turn off triggers
                update_onescreendisplay()
                Form1.altertriggers("systemplate", 1) 'turn on triggers
                retcode = SQLFreeStmt(ghstmt, 0)
                retcode = SQLFreeStmt(ghstmt2, 0)
            End If
        End If
        ' The def_ copy has every column nullable, including sreckey, and declares
        ' pk_def_serialreceipt on sreckey inside the column list.
        If Not checkforcolumn("sreckey", "def_serialreceipt") Then
            cmd = " Create table def_serialreceipt ("
            cmd = cmd & " sreckey       " & str_numeric & "(13,0) " & str_identity & " not null,"
            cmd = cmd & " srecid        char(10)          null    ,"
            cmd = cmd & " srecdoc       char(1)               null    ,"
            cmd = cmd & " srecdate      " & str_date & "      null    ,"
            cmd = cmd & " srecuserid    " & str_varchar & "(30)           null    ,"
            cmd = cmd & " srecugroup    char(1)               null    ,"   'revision 812
            cmd = cmd & " srecprefix  char(4)	     null, "   'revision 812
            cmd = cmd & " srecnumber  char(10)     null,   "   'revision 812
            cmd = cmd & " srecamount  " & str_money & "         null, "
            cmd = cmd & " srectotal   " & str_money & "         null, "
            cmd = cmd & " srecnonttl  " & str_money & "         null, "
            cmd = cmd & " srecmindte  " & str_date & "     null, "
            cmd = cmd & " srecmaxdte  " & str_date & "     null, "
            cmd = cmd & " srecyear    char(4)      null,  "
            'new
            cmd = cmd & " sreccount   " & str_numeric & "(8,0)      null, "
            cmd = cmd & " srecgendte  " & str_date & "     null, "
            cmd = cmd & " srecprntdt  " & str_date & "     null, "
            cmd = cmd & " srecprntct  " & str_numeric & "(8,0)      null, "
            cmd = cmd & " srecvoid    char(1)      null, "
            cmd = cmd & " srecrunnmb  char(10)     null, "
            cmd = cmd & " srecmanual  char(1)      null, "
            cmd = cmd & " srecsource       char(6)               null,"
            cmd = cmd & " srecfnum         char(2)               null,"
            cmd = cmd & " sreccrdate       " & str_date & "              null,"
            cmd = cmd & " sreccruser       " & str_varchar & "(30)           null    ,"
            cmd = cmd & " sreccomm         " & str_varchar & "(4000)         null,"
            cmd = cmd & " srecdate1        " & str_date & "              null,"
            cmd = cmd & " srecdate2        " & str_date & "              null,"
            cmd = cmd & " srecmny1         " & str_money & "                 null,"
            cmd = cmd & " srecmny2         " & str_money & "                 null,"
            cmd = cmd & " srecnum1         " & str_numeric & " (10,0)        null,"
            cmd = cmd & " srecnum2         " & str_numeric & " (10,0)        null,"
            cmd = cmd & " srecyesno        char(1)               null,"
            cmd = cmd & " sreclook1        char(6)               null,"
            cmd = cmd & " sreclook2        char(6)               null,"
            cmd = cmd & " sreclook3        char(6)               null,"
            cmd = cmd & " srectext         " & str_varchar & " (255)         null,"
            '------------------------------------------------------------------------
            '-----6.32 changes near here
            '------------------------------------------------------------------------
            cmd = cmd & "srecdate3    " & str_date & "   null,"
            cmd = cmd & "srecdate4    " & str_date & "   null,"
            cmd = cmd & "srecdate5    " & str_date & "   null,"
            cmd = cmd & "srecdate6    " & str_date & "   null,"
            cmd = cmd & "srecdate7    " & str_date & "   null,"
            cmd = cmd & "srecdate8    " & str_date & "   null,"
            cmd = cmd & "srecdate9    " & str_date & "   null,"
            cmd = cmd & "srecdte10    " & str_date & "   null,"
            cmd = cmd & "srecdte11    " & str_date & "   null,"
            cmd = cmd & "srecdte12    " & str_date & "   null,"
            cmd = cmd & "srecmny3     " & str_money & "   null,"
            cmd = cmd & "srecmny4     " & str_money & "   null,"
            cmd = cmd & "srecmny5     " & str_money & "   null,"
            cmd = cmd & "srecmny6     " & str_money & "   null,"
            cmd = cmd & "srecmny7     " & str_money & "   null,"
            cmd = cmd & "srecmny8     " & str_money & "   null,"
            cmd = cmd & "srecmny9     " & str_money & "   null,"
            cmd = cmd & "srecmny10    " & str_money & "   null,"
            cmd = cmd & "srecmny11    " & str_money & "   null,"
            cmd = cmd & "srecmny12    " & str_money & "   null,"
            cmd = cmd & "srecnum3     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "srecnum4     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "srecnum5     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "srecnum6     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "srecnum7     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "srecnum8     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "srecnum9     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "srecnum10    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "srecnum11    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "srecnum12    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "srecchk1     char(1)      null,"
            cmd = cmd & "srecchk2     char(1)      null,"
            cmd = cmd & "srecchk3     char(1)      null,"
            cmd = cmd & "srecchk4     char(1)      null,"
            cmd = cmd & "srecchk5     char(1)      null,"
            cmd = cmd & "srecchk6     char(1)      null,"
            cmd = cmd & "srecchk7     char(1)      null,"
            cmd = cmd & "srecchk8     char(1)      null,"
            cmd = cmd & "srecchk9     char(1)      null,"
            cmd = cmd & "srecchk10    char(1)      null,"
            cmd = cmd & "srectxt1     " & str_varchar & "(255)   null,"
            cmd = cmd & "srectxt2     " & str_varchar & "(255)   null,"
            cmd = cmd & "srectxt3     " & str_varchar & "(255)   null,"
            cmd = cmd & "srectxt4     " & str_varchar & "(255)   null,"
            cmd = cmd & "srectxt5     " & str_varchar & "(255)   null,"
            ' The constraint also closes the column list, so there is no separate ") " as there is
            ' for the base table.
            cmd = cmd & " constraint pk_def_serialreceipt primary key (sreckey))"
            '------------------------------------------------------------------------
            '-----6.32 pk changes near here
            '------------------------------------------------------------------------
            cmd = cmd & str_tablespdata

            ' A failure here is reported, and execution still falls through to the grant and
            ' trigger steps.
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then DescribeError(ghdbc, ghstmt)
            retcode = SQLFreeStmt(ghstmt, 0)

        End If
        ' The grant and trigger setup run on every call that reaches this point, whether
        ' def_serialreceipt was just created or already existed.
        grant_default_tables("def_serialreceipt")
        ' Option 3 calls trigger_def_SQL and any other choice calls trigger_def_orcl. Both are
        ' passed "43".
        If Form1.DefInstance.Option1(3).Checked = True Then
            trigger_def_SQL("43")
        Else
            trigger_def_orcl("43")
        End If
done:
    End Sub

    ''' <summary>
    ''' Creates serialreceipt_payment and def_serialreceipt_payment when their spaykey column is
    ''' missing, then adds spaypaykey to either table that lacks it. It always finishes with a grant
    ''' on the def_ table and its trigger setup.
    ''' </summary>
    Public Sub serialreceipt_payment_create()
        ' When the table is missing, it is created with spaypaykey already in it. The follow-up
        ' add below then finds the column present and skips.
        If Not checkforcolumn("spaykey", "serialreceipt_payment") Then
            cmd = " Create table serialreceipt_payment ("
            cmd = cmd & " spaykey       " & str_numeric & "(13,0) " & str_identity & " not null,"
            cmd = cmd & " spayid        char(10)          not null    ,"
            cmd = cmd & " spaydoc       char(1)               null    ,"
            cmd = cmd & " spaydate      " & str_date & "      null    ,"
            cmd = cmd & " spayuserid    " & str_varchar & "(30)           null    ,"
            cmd = cmd & " spayugroup    char(1)               null    ,"
            cmd = cmd & " spaylnkfil  char(2)       not null,"
            cmd = cmd & " spaylnkkey  " & str_numeric & "(13,0) not null,"
            cmd = cmd & " spaytype    char(6)       not null, "
            cmd = cmd & " spayrctky  " & str_numeric & "(13,0) not null,"
            cmd = cmd & " spayrctnm  char(10)      null,    "
            cmd = cmd & " spayamount " & str_money & "         not null,"
            cmd = cmd & " spayrctamt " & str_money & "         not null,"
            cmd = cmd & " spaynonrct " & str_money & "         not null,"
            cmd = cmd & " spayjrnlfl       char(1)       not null,  "
            cmd = cmd & " spaysource       char(6)           not null,"
            cmd = cmd & " spayfnum         char(2)               null,"
            cmd = cmd & " spaycrdate       " & str_date & "      null,"
            cmd = cmd & " spaycruser       " & str_varchar & "(30)   null    ,"
            cmd = cmd & " spaycomm         " & str_varchar & "(4000) null,"
            ' spaypaykey is the last column, so it has no trailing comma.
            cmd = cmd & " spaypaykey  " & str_numeric & "(13,0)  not null"
            cmd = cmd & " ) "
            cmd = cmd & str_tablespdata

            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            ' A failed create is reported, and the routine still goes on; unlike
            ' serialreceipt_create, there is no early exit here.
            If retcode = SQL_ERROR Then DescribeError(ghdbc, ghstmt)
            retcode = SQLFreeStmt(ghstmt, 0)
        End If
        ' This covers a table that exists but predates spaypaykey. For example, a table that has
        ' spaykey but not spaypaykey gets the column, while a table just created above fails the
        ' second test.
        If checkforcolumn("spaykey", "serialreceipt_payment") = True And
    Not checkforcolumn("spaypaykey", "serialreceipt_payment") Then
            cmd = " alter table serialreceipt_payment add " & leftparen
            ' The default of 0 with not null gives existing payment rows 0 in spaypaykey.
            cmd = cmd & " spaypaykey  " & str_numeric & "(13,0)  default(0) not null"
            cmd = cmd & paren
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, 0)
        End If

        ' The def_ copy has every column nullable and declares pk_def_serialreceipt_payment on
        ' spaykey.
        If Not checkforcolumn("spaykey", "def_serialreceipt_payment") Then
            cmd = " Create table def_serialreceipt_payment ("
            cmd = cmd & " spaykey       " & str_numeric & "(13,0) " & str_identity & " not null,"
            cmd = cmd & " spayid        char(10)          null    ,"
            cmd = cmd & " spaydoc       char(1)               null    ,"
            cmd = cmd & " spaydate      " & str_date & "      null    ,"
            cmd = cmd & " spayuserid    " & str_varchar & "(30)           null    ,"
            cmd = cmd & " spayugroup    char(1)               null    ,"
            cmd = cmd & " spaylnkfil  char(2)       null,"
            cmd = cmd & " spaylnkkey  " & str_numeric & "(13,0) null,"
            cmd = cmd & " spaytype    char(6)       null, "
            cmd = cmd & " spayrctky  " & str_numeric & "(13,0) null,"
            cmd = cmd & " spayrctnm  char(10)      null,    "
            cmd = cmd & " spayamount " & str_money & "         null,"
            cmd = cmd & " spayrctamt " & str_money & "         null,"
            cmd = cmd & " spaynonrct " & str_money & "         null,"
            cmd = cmd & " spayjrnlfl       char(1)             null,  "
            cmd = cmd & " spaysource       char(6)           null,"
            cmd = cmd & " spayfnum         char(2)               null,"
            cmd = cmd & " spaycrdate       " & str_date & "      null,"
            cmd = cmd & " spaycruser       " & str_varchar & "(30)   null    ,"
            cmd = cmd & " spaycomm         " & str_varchar & "(4000) null,"
            cmd = cmd & " spaypaykey  " & str_numeric & "(13,0) null,"
            cmd = cmd & " constraint pk_def_serialreceipt_payment primary key (spaykey))"
            cmd = cmd & str_tablespdata

            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then DescribeError(ghdbc, ghstmt)
            retcode = SQLFreeStmt(ghstmt, 0)

        End If
        ' An older def_ table that lacks spaypaykey gets it as nullable with no default.
        If checkforcolumn("spaykey", "def_serialreceipt_payment") = True And
         Not checkforcolumn("spaypaykey", "def_serialreceipt_payment") Then
            cmd = " alter table def_serialreceipt_payment add " & leftparen
            cmd = cmd & " spaypaykey  " & str_numeric & "(13,0)   null"
            cmd = cmd & paren
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, 0)
        End If
        ' The grant and trigger setup run on every call, even when the creates above failed.
        grant_default_tables("def_serialreceipt_payment")
        ' Option 3 calls trigger_def_SQL and any other choice calls trigger_def_orcl. Both are
        ' passed "44".
        If Form1.DefInstance.Option1(3).Checked = True Then
            trigger_def_SQL("44")
        Else
            trigger_def_orcl("44")
        End If
    End Sub
End Module
