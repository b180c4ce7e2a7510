''' <summary>
''' Maintains the fieldlst table, which holds one row per database column with its table, name,
''' type, length, precision, scale, nullability, identity flag, referenced table and column id,
''' filled by reading the database's own catalog. Each routine builds one SQL Server batch or one
''' Oracle anonymous PL/SQL block in the shared cmd string. It runs that through SQLExecDirect on
''' ghstmt, reports a SQL_ERROR through DescribeError, and then closes the handle with SQLFreeStmt.
''' fieldlst_sql and fieldlst_oracle fill the table for fixed table lists. fieldlst_update_proc
''' sends fixed table and column pairs through fieldlst_update_new_columns, which picks the back end
''' from the fourth Option1 button and then either adds one column or rebuilds one table's rows.
''' Progress goes to Form1's status label, and the update routines also write it to file number
''' fnum2.
''' </summary>
Module Fieldlist
    ''' <summary>
    ''' A non-empty columnname adds that one column, and an empty one rebuilds every fieldlst row of
    ''' the table. When Option1(3) is checked the SQL Server routines run, and otherwise the Oracle
    ''' ones run. The arguments are wrapped in parentheses, so the ByRef callees receive copies and
    ''' cannot change the caller's strings.
    ''' </summary>
    Sub fieldlst_update_new_columns(ByRef tablename As String, ByRef columnname As String)
        If columnname > "" Then
            Select Case Form1.DefInstance.Option1(3).Checked
                Case False
                    fieldlst_update_new_columns_oracle((tablename), (columnname))
                Case True
                    fieldlst_update_new_columns_sql((tablename), (columnname))
            End Select
        Else
            Select Case Form1.DefInstance.Option1(3).Checked
                Case True
                    fieldlst_update_table_sql((tablename))
                Case False
                    fieldlst_update_table_oracle((tablename))
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Adds one column's row to fieldlst on Oracle. It runs a PL/SQL block that reads the column
    ''' from user_tab_columns, resolves its foreign key target, and inserts a row only if fieldlst
    ''' has none for that table and column. Names are uppercased for the dictionary lookup and
    ''' lowercased again before the insert. If the dictionary has no such column, the first fetch
    ''' finds nothing and the block exits without writing.
    ''' </summary>
    Sub fieldlst_update_new_columns_oracle(ByRef tablename As String, ByRef columnname As String)
        Form1.DefInstance.lblStatus.Text = "fieldlst - add new column, " + Trim(columnname)
        PrintLine(fnum2, "fieldlst - add new column, " + Trim(columnname))
        System.Windows.Forms.Application.DoEvents()
        ' The fragments are joined with no line breaks, so the whole block is one long line. The
        ' leading spaces in each fragment are what keep adjacent tokens apart, and dropping one
        ' would fuse two words.
        cmd = "declare"
        cmd = cmd & "     nullable        integer ;"
        cmd += "       const_name        varchar2(50) ;"
        cmd += "     refer           varchar2(128) ;"
        cmd = cmd & "     ident           integer ;"
        cmd = cmd & "     countum         integer ;"
        cmd += "     v_tablename     user_tab_columns.table_name%TYPE ;"
        cmd += "     v_columnname    user_tab_columns.column_name%TYPE ;"
        cmd += "     v_datatype      user_tab_columns.data_type%TYPE ;"
        cmd += "     v_datalength    user_tab_columns.data_length%TYPE ;"
        cmd += "     v_dataprecision user_tab_columns.data_precision%TYPE ;"
        cmd += "     v_datascale     user_tab_columns.data_scale%TYPE ;"
        cmd += "     v_nullable      user_tab_columns.nullable%TYPE ;"
        cmd += "     v_column_id     user_tab_columns.column_id%TYPE ;"
        cmd += "     cursor c_user_tab_columns is"
        cmd += "     select table_name, column_name, data_type, data_length,"
        cmd += "         data_precision , data_scale, nullable,column_id"
        cmd += "       from user_tab_columns where"
        ' Quotes are doubled so that a name containing an apostrophe stays inside the literal.
        ' UCase matches the uppercase form in which Oracle's dictionary stores unquoted names.
        cmd += "         table_name = '" & Replace(UCase(tablename), "'", "''") & "' "
        cmd += "       and column_name = '" & Replace(UCase(columnname), "'", "''") & "';"
        ' Looks up foreign keys on this table's column, and only among constraints whose names begin
        ' with FK.
        cmd += "     cursor c_user_cons_columns is"
        cmd += "     select constraint_name from"
        ' This cursor binds v_columnname and v_tablename when it is opened. It must therefore be
        ' opened after the outer fetch fills them and before they are lowercased further down,
        ' while they still match the dictionary's uppercase names.
        cmd += "         user_cons_columns where column_name=v_columnname and table_name=v_tablename"
        cmd += "         and constraint_name like 'FK%' ;"
        cmd += " begin"
        cmd += "     open c_user_tab_columns ;"
        cmd += "     Loop"
        cmd += "         fetch c_user_tab_columns into v_tablename,"
        cmd += "             v_columnname, v_datatype, v_datalength,"
        cmd += "             v_dataprecision, v_datascale, v_nullable, v_column_id;"
        cmd += "         exit when c_user_tab_columns%NOTFOUND ;"
        ' refer is reset for each fetched column, so a column without a foreign key stores null
        ' instead of the previous column's target.
        cmd += "         refer := null ;"
        cmd += "         open c_user_cons_columns ;"
        ' Only the first matching constraint is used. Its r_constraint_name names the referenced
        ' key, and that key's owning table, lowercased, becomes refer. For example, an FK on DUES
        ' pointing at a key of COREBIO stores 'corebio'.
        cmd += "         fetch c_user_cons_columns into const_name ;"
        cmd += "         if c_user_cons_columns%FOUND then"
        cmd += "             select r_constraint_name into const_name from"
        cmd += "                 user_constraints where constraint_name=const_name ;"
        cmd += "             select table_name into refer from"
        cmd += "                 user_constraints where constraint_name=const_name ;"
        cmd += "             refer := lower(refer) ;"
        cmd += "         end if ;"
        cmd += "         close c_user_cons_columns ;"
        cmd += "         v_tablename := lower(v_tablename) ;"
        cmd += "         v_columnname := lower(v_columnname) ;"
        cmd += "         v_datatype := lower(v_datatype) ;"
        ' Oracle type names are mapped to the names the SQL Server routines store: VARCHAR2
        ' becomes varchar, NUMBER becomes numeric and DATE becomes datetime. Any other type is
        ' kept, only lowercased.
        cmd += "         if v_datatype = 'varchar2' then"
        cmd += "             v_datatype := 'varchar' ;"
        cmd += "         elsif v_datatype = 'number' then"
        cmd += "             v_datatype := 'numeric' ;"
        cmd += "         elsif v_datatype = 'date' then"
        cmd += "             v_datatype := 'datetime' ;"
        cmd += "         end if ;"
        ' A dictionary nullable of 'N' gives 0 and anything else gives 1, the same 0/1 form the
        ' SQL Server path derives from status bits. ident is always 0 because this block has no
        ' identity test.
        cmd = cmd & "         if v_nullable = 'N' then"
        cmd = cmd & "             nullable := 0 ;"
        cmd += "         Else"
        cmd = cmd & "             nullable := 1 ;"
        cmd = cmd & "         end if ;"
        cmd = cmd & "         ident := 0 ;"
        ' The count guard keeps repeated runs from adding a second row for the same column. An
        ' existing row is left as it is, not refreshed with current dictionary values.
        cmd = cmd & "         select count(*) into countum from fieldlst where table_name= v_tablename and column_name = v_columnname;"
        cmd = cmd & "         if countum = 0 then "
        ' column_alias starts out equal to the column name and syscolind is always 'Y', the same
        ' values the SQL Server insert writes.
        cmd += "          insert into fieldlst (table_name, column_name, datatype, length, prec, scale, column_alias,nullable, reference, identcol,colid,syscolind)"
        cmd += "          values (v_tablename, v_columnname, v_datatype, v_datalength, v_dataprecision, v_datascale, v_columnname, nullable, refer, ident, v_column_id,'Y') ;"
        cmd = cmd & "         end if;"
        cmd += "     end loop ;"
        cmd += "     close c_user_tab_columns ;"
        cmd += " end ;"
        ' DoEvents lets the status label repaint before SQLExecDirect blocks the thread for the
        ' whole block.
        System.Windows.Forms.Application.DoEvents()
        ' A failure is reported but not raised, so a caller such as fieldlst_update_proc carries
        ' on with the next pair.
        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        End If
        ' SQL_CLOSE closes any cursor left open on the shared ghstmt so the next routine can
        ' execute on it. It runs whether or not the execute failed.
        retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)

    End Sub
    ''' <summary>
    ''' Applies a fixed sequence of fieldlst updates, reusing table_name and column_name for each
    ''' call. Entries with a column add that column, and entries with an empty column rebuild the
    ''' whole table. Each call completes, including its own error report, before the next one
    ''' starts.
    ''' </summary>
    Sub fieldlst_update_proc()
        Dim table_name As String
        Dim column_name As String
        ' corebio corephoto docisphoto table_pm relrank coreyercpt corecolsta coredefdiv coreisrcpt corelang
        table_name = "corebio"
        column_name = "corephoto"
        Call fieldlst_update_new_columns((table_name), (column_name))

        table_name = "attachments"
        column_name = "docisphoto"
        Call fieldlst_update_new_columns((table_name), (column_name))

        table_name = "relationships"
        column_name = "table_pm"
        Call fieldlst_update_new_columns((table_name), (column_name))

        table_name = "relation"
        column_name = "relrank"
        Call fieldlst_update_new_columns((table_name), (column_name))

        table_name = "corebio"
        column_name = "coreyercpt"
        Call fieldlst_update_new_columns((table_name), (column_name))
        'corebio corecolsta coredefdiv coreisrcpt
        table_name = "corebio"
        column_name = "corecolsta"
        Call fieldlst_update_new_columns((table_name), (column_name))

        table_name = "corebio"
        column_name = "coredefdiv"
        Call fieldlst_update_new_columns((table_name), (column_name))
        table_name = "corebio"
        column_name = "coreisrcpt"
        Call fieldlst_update_new_columns((table_name), (column_name))
        table_name = "corebio"
        column_name = "corelang"
        Call fieldlst_update_new_columns((table_name), (column_name))
        table_name = "corebio"
        column_name = "corestatdt"
        Call fieldlst_update_new_columns((table_name), (column_name))
        table_name = "corebio"
        column_name = "corestatus"
        Call fieldlst_update_new_columns((table_name), (column_name))
        table_name = "corebio"
        column_name = "coreddivnm"
        Call fieldlst_update_new_columns((table_name), (column_name))
        table_name = "gifts"
        column_name = "giftisrcpt"
        Call fieldlst_update_new_columns((table_name), (column_name))


        table_name = "dues"
        column_name = "duesisrcpt"
        Call fieldlst_update_new_columns((table_name), (column_name))

        table_name = "ecommerce_pending"
        column_name = "ecomisrcpt"
        Call fieldlst_update_new_columns((table_name), (column_name))

        table_name = "jobs"
        column_name = "jobsprimry"
        Call fieldlst_update_new_columns((table_name), (column_name))

        table_name = "rating"
        column_name = "ratecmpdiv"
        Call fieldlst_update_new_columns((table_name), (column_name))

        table_name = "rating"
        column_name = "ratecmpdnm"
        Call fieldlst_update_new_columns((table_name), (column_name))
        ' An empty column_name sends campaign_division, serialreceipt and serialreceipt_payment
        ' through the whole-table rebuild path instead of the single-column path.
        table_name = "campaign_division"
        column_name = ""
        Call fieldlst_update_new_columns((table_name), (column_name))

        table_name = "serialreceipt"
        column_name = ""
        Call fieldlst_update_new_columns((table_name), (column_name))
        table_name = "serialreceipt_payment"
        column_name = ""
        Call fieldlst_update_new_columns((table_name), (column_name))

        ' This runs after serialreceipt_payment was rebuilt just above. If the column exists, it
        ' is already listed, so the duplicate guard in either back end inserts nothing and the
        ' call only logs progress.
        table_name = "serialreceipt_payment"
        column_name = "spaypaykey"
        Call fieldlst_update_new_columns((table_name), (column_name))

    End Sub
    ''' <summary>
    ''' Rebuilds one table's fieldlst rows on Oracle. It first deletes the table's existing rows,
    ''' then runs the single-column block without the column filter, inserting a row for each column
    ''' the dictionary lists for the table.
    ''' </summary>
    Sub fieldlst_update_table_oracle(ByRef tablename As String)
        Form1.DefInstance.lblStatus.Text = "fieldlst - add new table, " + Trim(tablename)
        PrintLine(fnum2, "fieldlst - add new table, " + Trim(tablename))
        System.Windows.Forms.Application.DoEvents()

        ' account_groups is special-cased: its delete also clears every standard_lookup row. The
        ' insert block below reads only account_groups, so standard_lookup rows are not put back
        ' by this call.
        If Trim(tablename) = "account_groups" Then
            cmd = "delete fieldlst where table_name in ('" + Replace(Trim(tablename), "'", "''") + "', 'standard_lookup')"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)

        Else
            ' The delete is executed and closed as its own statement before the insert block is
            ' built. If the delete fails, the error is reported and the block still runs, and its
            ' count guard then skips the columns whose rows survived.
            cmd = "delete fieldlst where table_name = '" & Replace(Trim(tablename), "'", "''") & "' "
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)

        End If
        cmd = "declare"
        cmd = cmd & "     nullable        integer ;"
        cmd += "       const_name        varchar2(50) ;"
        cmd += "     refer           varchar2(128) ;"
        cmd = cmd & "     ident           integer ;"
        cmd = cmd & "     countum         integer ;"
        cmd += "     v_tablename     user_tab_columns.table_name%TYPE ;"
        cmd += "     v_columnname    user_tab_columns.column_name%TYPE ;"
        cmd += "     v_datatype      user_tab_columns.data_type%TYPE ;"
        cmd += "     v_datalength    user_tab_columns.data_length%TYPE ;"
        cmd += "     v_dataprecision user_tab_columns.data_precision%TYPE ;"
        cmd += "     v_datascale     user_tab_columns.data_scale%TYPE ;"
        cmd += "     v_nullable      user_tab_columns.nullable%TYPE ;"
        cmd += "     v_column_id     user_tab_columns.column_id%TYPE ;"
        cmd += "     cursor c_user_tab_columns is"
        cmd += "     select table_name, column_name, data_type, data_length,"
        cmd += "         data_precision , data_scale, nullable,column_id"
        cmd += "       from user_tab_columns where"
        ' With no column filter, the cursor walks every column of the table. Rows are stored
        ' lowercased, with the same type mapping and foreign key lookup as the single-column
        ' block.
        cmd += "        table_name = '" & Replace(UCase(tablename), "'", "''") & "';"
        cmd += "     cursor c_user_cons_columns is"
        cmd += "     select constraint_name from"
        cmd += "         user_cons_columns where column_name=v_columnname and table_name=v_tablename"
        cmd += "         and constraint_name like 'FK%' ;"
        cmd += " begin"
        cmd += "     open c_user_tab_columns ;"
        cmd += "     Loop"
        cmd += "         fetch c_user_tab_columns into v_tablename,"
        cmd += "             v_columnname, v_datatype, v_datalength,"
        cmd += "             v_dataprecision, v_datascale, v_nullable, v_column_id;"
        cmd += "         exit when c_user_tab_columns%NOTFOUND ;"
        cmd += "         refer := null ;"
        cmd += "         open c_user_cons_columns ;"
        cmd += "         fetch c_user_cons_columns into const_name ;"
        cmd += "         if c_user_cons_columns%FOUND then"
        cmd += "             select r_constraint_name into const_name from"
        cmd += "                 user_constraints where constraint_name=const_name ;"
        cmd += "             select table_name into refer from"
        cmd += "                 user_constraints where constraint_name=const_name ;"
        cmd += "             refer := lower(refer) ;"
        cmd += "         end if ;"
        cmd += "         close c_user_cons_columns ;"
        cmd += "         v_tablename := lower(v_tablename) ;"
        cmd += "         v_columnname := lower(v_columnname) ;"
        cmd += "         v_datatype := lower(v_datatype) ;"
        cmd += "         if v_datatype = 'varchar2' then"
        cmd += "             v_datatype := 'varchar' ;"
        cmd += "         elsif v_datatype = 'number' then"
        cmd += "             v_datatype := 'numeric' ;"
        cmd += "         elsif v_datatype = 'date' then"
        cmd += "             v_datatype := 'datetime' ;"
        cmd += "         end if ;"
        cmd = cmd & "         if v_nullable = 'N' then"
        cmd = cmd & "             nullable := 0 ;"
        cmd += "         Else"
        cmd = cmd & "             nullable := 1 ;"
        cmd = cmd & "         end if ;"
        cmd = cmd & "         ident := 0 ;"
        cmd = cmd & "         select count(*) into countum from fieldlst where table_name= v_tablename and column_name = v_columnname;"
        cmd = cmd & "         if countum = 0 then "
        cmd += "          insert into fieldlst (table_name, column_name, datatype, length, prec, scale, column_alias,nullable, reference, identcol,colid, syscolind)"
        cmd += "          values (v_tablename, v_columnname, v_datatype, v_datalength, v_dataprecision, v_datascale,v_columnname, nullable, refer, ident, v_column_id, 'Y') ;"
        cmd = cmd & "         end if;"
        cmd += "     end loop ;"
        cmd += "     close c_user_tab_columns ;"
        cmd += " end ;"
        System.Windows.Forms.Application.DoEvents()
        ' If the delete succeeded but this block fails, the table has no fieldlst rows until a
        ' later rebuild succeeds.
        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        End If

        retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
    End Sub
    ''' <summary>
    ''' Rebuilds one table's fieldlst rows on SQL Server in one T-SQL batch. The batch deletes the
    ''' old rows, selects the table's columns with type names and foreign key targets into #temp1,
    ''' inserts from #temp1, and drops it. The whole batch goes through a single SQLExecDirect call,
    ''' with its statements separated only by spaces.
    ''' </summary>
    Sub fieldlst_update_table_sql(ByRef tablename As String)
        Form1.DefInstance.lblStatus.Text = "fieldlst - add new table, " + Trim(tablename)
        PrintLine(fnum2, "fieldlst - add new table, " + Trim(tablename))
        System.Windows.Forms.Application.DoEvents()
        If Trim(tablename) = "account_groups" Then
            ' For account_groups the delete also clears standard_lookup. The select below still
            ' reads only account_groups, so standard_lookup rows are not recreated here.
            cmd = "delete fieldlst where table_name in ('" + Replace(Trim(tablename), "'", "''") + "', 'standard_lookup') "
        Else
            cmd = "delete fieldlst where table_name = '" & Replace(Trim(tablename), "'", "''") & "' "

        End If
        ' The select is appended to the delete text already in cmd, so the delete, select into,
        ' insert and drop all run as one batch.
        cmd = cmd + " select t1.name table_name, t2.name column_name,t2.name column_alias,"
        cmd = cmd + "          t3.name datatype, t2.prec, t2.scale,  t2.length,"
        ' Each & mask picks one bit of syscolumns.status, and converting to bit turns any nonzero
        ' result into 1. Status 136 gives 136&8 = 8, so nullable is 1, and 136&128 = 128, so
        ' identcol is 1. Status 0 gives 0 for both.
        cmd = cmd + "         convert(smallint, convert(bit, t2.status&8)) nullable,"
        cmd = cmd + "         convert(smallint, convert(bit, t2.status&128)) identcol,t4.rkeyid, ' ' displaytype,  t2.colid, 'Y' syscolind"
        cmd = cmd + " into #temp1"
        cmd = cmd + "    from sysobjects t1, "
        ' The left outer join keeps columns with no foreign key, leaving rkeyid null. It matches a
        ' foreign key only on fkey1, the first key column, so a column holding a later position of
        ' a multi-column key gets no reference.
        cmd = cmd + "         syscolumns t2 left outer join sysreferences t4 on t2.colid = t4.fkey1 and t2.id = t4.fkeyid,"
        cmd = cmd + "          systypes t3 "
        cmd = cmd + "    where t1.name = '" & Replace(Trim(tablename), "'", "''") & "'"
        cmd = cmd + "     and t1.id = t2.id"
        ' Type 'U' limits the match to user tables, and the usertype join supplies the type name
        ' that is stored as datatype.
        cmd = cmd + "     and  t1.type = 'U'"
        cmd = cmd + "     and  t2.usertype = t3.usertype"
        cmd = cmd + "    order by table_name,  t2.colid"
        cmd = cmd + "  insert into fieldlst (table_name, column_name, datatype, prec,"
        cmd = cmd + "        scale, length, nullable, identcol, reference, column_alias, displaytype, colid, syscolind)"
        cmd = cmd + "  select table_name, column_name, datatype, prec,"
        cmd = cmd + "        scale, length, nullable, identcol, name reference, column_alias, displaytype, colid, syscolind"
        ' The right outer join turns rkeyid, the referenced table's object id, into that table's
        ' name while keeping every #temp1 row, so unreferenced columns get a null reference. The
        ' filter skips any table whose name begins with tmp_.
        cmd = cmd + "   from sysobjects right outer join #temp1 on rkeyid = id "
        cmd = cmd + "   where substring(table_name,1,4) <> 'tmp_'"
        ' #temp1 is dropped at the end of the batch so that a later batch on the same connection
        ' can create it again with select into.
        cmd = cmd + " drop table #temp1"
        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        End If

        retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
    End Sub
    ''' <summary>
    ''' Adds one column's fieldlst row on SQL Server. It uses the same #temp1 batch as the table
    ''' rebuild, narrowed to one column and with no delete.
    ''' </summary>
    Sub fieldlst_update_new_columns_sql(ByRef tablename As String, ByRef columnname As String)
        Form1.DefInstance.lblStatus.Text = "fieldlst - add new column, " + Trim(columnname)
        PrintLine(fnum2, "fieldlst - add new column, " + Trim(columnname))
        System.Windows.Forms.Application.DoEvents()
        cmd = " select t1.name table_name, t2.name column_name,t2.name column_alias,"
        cmd = cmd + "          t3.name datatype, t2.prec, t2.scale,  t2.length,"
        cmd = cmd + "         convert(smallint, convert(bit, t2.status&8)) nullable,"
        cmd = cmd + "         convert(smallint, convert(bit, t2.status&128)) identcol,t4.rkeyid, ' ' displaytype,  t2.colid, 'Y' syscolind"
        cmd = cmd + " into #temp1"
        cmd = cmd + "    from sysobjects t1, "
        cmd = cmd + "         syscolumns t2 left outer join sysreferences t4 on t2.colid = t4.fkey1 and t2.id = t4.fkeyid,"
        cmd = cmd + "          systypes t3 "
        cmd = cmd + "    where t1.name = '" & Replace(Trim(tablename), "'", "''") & "'"
        cmd = cmd + "     and  t2.name = '" & Replace(Trim(columnname), "'", "''") & "'"
        cmd = cmd + "     and t1.id = t2.id"
        cmd = cmd + "     and  t1.type = 'U'"
        cmd = cmd + "     and  t2.usertype = t3.usertype"
        cmd = cmd + "    order by table_name,  t2.colid"
        cmd = cmd + "  insert into fieldlst (table_name, column_name, datatype, prec,"
        cmd = cmd + "        scale, length, nullable, identcol, reference, column_alias, displaytype, colid, syscolind)"
        cmd = cmd + "  select table_name, column_name, datatype, prec,"
        cmd = cmd + "        scale, length, nullable, identcol, name reference, column_alias, displaytype, colid, syscolind"
        cmd = cmd + "   from sysobjects right outer join #temp1 on rkeyid = id "
        cmd = cmd + "   where substring(table_name,1,4) <> 'tmp_'"
        ' The guard compares the trimmed names as passed. If corebio/corephoto is already in
        ' fieldlst, the count is 1, the where clause is false and nothing is inserted, though
        ' #temp1 is still built and dropped.
        cmd = cmd + "   and (select count(*) from fieldlst where table_name= '" & Replace(Trim(tablename), "'", "''") & "'"
        cmd = cmd + "   and column_name = '" + Replace(Trim(columnname), "'", "''") & "') = 0 "
        cmd = cmd + " drop table #temp1"
        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        End If

        retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
    End Sub
    ''' <summary>
    ''' Fills fieldlst on SQL Server for a fixed list of tables, using the same select into, insert
    ''' and drop batch as the single-table routines. It runs no delete and no count guard, so it
    ''' expects fieldlst not yet to hold rows for these tables.
    ''' </summary>
    Function fieldlst_sql() As Short
        Form1.DefInstance.lblStatus.Text = "fieldlst - populating"
        System.Windows.Forms.Application.DoEvents()
        ' Each fragment ends with vbLf, so the server receives separate lines and the line breaks
        ' also separate the statements in the batch.
        cmd = " select t1.name table_name, t2.name column_name,t2.name column_alias," & vbLf
        cmd += "          t3.name datatype, t2.prec, t2.scale,  t2.length," & vbLf
        cmd += "         convert(smallint, convert(bit, t2.status&8)) nullable," & vbLf
        cmd += "         convert(smallint, convert(bit, t2.status&128)) identcol,t4.rkeyid, ' ' displaytype,  t2.colid, 'Y' syscolind" & vbLf
        cmd += " into #temp1" & vbLf
        cmd += "    from sysobjects t1, " & vbLf
        cmd += "         syscolumns t2 left outer join sysreferences t4 on t2.colid = t4.fkey1 and t2.id = t4.fkeyid," & vbLf
        cmd += "          systypes t3 " & vbLf
        ' This list and the uppercase one in fieldlst_oracle are kept separately, so a table added
        ' to one is not added to the other. This list already holds two entries the Oracle list
        ' lacks.
        cmd += "    where t1.name in     ('actions','activity','address','attachments','attendance','attribute'," & vbLf
        cmd += "                'benefitlevel','benefits','comments','corebio','correspondence','creditcard','contactinfo'," & vbLf
        cmd += "                 'custombio','customprospect','death','demogrph','donor','dues','event'," & vbLf
        cmd += "                'event_actions','event_guest','event_income','event_solicitor','expenses'," & vbLf
        cmd += "                'finance','giftinkind','gifts','guest_items','honoree','items','jobs','media'," & vbLf
        cmd += "                'membership','membershipcards','memories','name','nationality','organizer'," & vbLf
        cmd += "                'other_info','payments','pgrating','phone','plannedgifts','proposal','quidpro'," & vbLf
        cmd += "                'rating','receipts','registration','registration_level','relation'," & vbLf
        cmd += "                'research_source','school','screener','seating_layout','securities'," & vbLf
        cmd += "                'solicitor','speaker','subscriptionlevel','subscription','sustainerpayments'," & vbLf
        cmd += "                'tasks','comment_types','bookmarks','ecommerce_pending','MELLANIA_researcher_name','MELLANIA_visual_acuity'," & vbLf
        cmd += "                'account_cae','address_types','attribute_types','campaigns','constituent_types'," & vbLf
        cmd += "                'internetaddress_type','phone_type','relation_pairs','circles','circle_definition'," & vbLf
        cmd += "                'correspondence_name','countries','currency','dues_batch_number','font_names'," & vbLf
        cmd += "                'gift_batch_number','name_types','relationships','titles','chart_of_accounts'," & vbLf
        cmd += "                'solicitations','zipcodes','benefit_type','membership_benefits','membership_discount'," & vbLf
        cmd += "                'membership_publications','membership_type','publication_name','account_groups'," & vbLf
        cmd += "                'internetaddress','credit_card_types','tribute_types'," & vbLf
        cmd += "                'tribute_reason','notifications','tribute_cards','pledge_types','campaign_division'" & vbLf
        cmd += ")" & vbLf
        cmd += "     and t1.id = t2.id" & vbLf
        cmd += "     and  t1.type = 'U'" & vbLf
        cmd += "     and  t2.usertype = t3.usertype" & vbLf
        cmd += "    order by table_name,  t2.colid" & vbLf
        cmd += "  insert into fieldlst (table_name, column_name, datatype, prec," & vbLf
        cmd += "        scale, length, nullable, identcol, reference, column_alias, displaytype, colid, syscolind)" & vbLf
        cmd += "  select table_name, column_name, datatype, prec," & vbLf
        cmd += "        scale, length, nullable, identcol, name reference, column_alias, displaytype, colid, syscolind" & vbLf
        cmd += "   from sysobjects right outer join #temp1 on rkeyid = id " & vbLf
        cmd += "   where substring(table_name,1,4) <> 'tmp_'" & vbLf
        cmd += " drop table #temp1"

        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        End If
        retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)

    End Function
    ''' <summary>
    ''' Fills fieldlst on Oracle for a fixed list of tables, using a PL/SQL block like the
    ''' single-table one. No delete runs first and the insert has no count guard, so it expects
    ''' fieldlst not yet to hold rows for these tables.
    ''' </summary>
    Function fieldlst_oracle() As Short
        Form1.DefInstance.lblStatus.Text = "fieldlst - populating"
        System.Windows.Forms.Application.DoEvents()
        cmd = "declare"
        ' Unlike the update blocks, these fragments end with vbLf. The block declares no countum
        ' because every fetched column is inserted.
        cmd = cmd & "     nullable        integer ;" & vbLf
        cmd += "       const_name        varchar2(50) ;" & vbLf
        cmd += "     refer           varchar2(128) ;" & vbLf
        cmd = cmd & "     ident           integer ;" & vbLf
        cmd += "     v_tablename     user_tab_columns.table_name%TYPE ;" & vbLf
        cmd += "     v_columnname    user_tab_columns.column_name%TYPE ;" & vbLf
        cmd += "     v_datatype      user_tab_columns.data_type%TYPE ;" & vbLf
        cmd += "     v_datalength    user_tab_columns.data_length%TYPE ;" & vbLf
        cmd += "     v_dataprecision user_tab_columns.data_precision%TYPE ;" & vbLf
        cmd += "     v_datascale     user_tab_columns.data_scale%TYPE ;" & vbLf
        cmd += "     v_nullable      user_tab_columns.nullable%TYPE ;" & vbLf
        cmd += "     v_column_id     user_tab_columns.column_id%TYPE ;" & vbLf
        cmd += "     cursor c_user_tab_columns is" & vbLf
        cmd += "     select table_name, column_name, data_type, data_length," & vbLf
        cmd += "         data_precision , data_scale, nullable,column_id" & vbLf
        cmd += "         from user_tab_columns where" & vbLf
        ' The names are written in uppercase because this filter applies no UCase, and the
        ' dictionary stores unquoted names in uppercase. They are lowercased before the insert as
        ' in the other blocks.
        cmd += "         table_name in ('ACTIONS','ACTIVITY','ADDRESS','ATTACHMENTS','ATTENDANCE','ATTRIBUTE'," & vbLf
        cmd += "                'BENEFITLEVEL','BENEFITS','COMMENTS','COREBIO','CORRESPONDENCE','CREDITCARD','CONTACTINFO'," & vbLf
        cmd += "                'CUSTOMBIO','CUSTOMPROSPECT','DEATH','DEMOGRPH','DONOR','DUES','EVENT'," & vbLf
        cmd += "                'EVENT_ACTIONS','EVENT_GUEST','EVENT_INCOME','EVENT_SOLICITOR','EXPENSES'," & vbLf
        cmd += "                'FINANCE','GIFTINKIND','GIFTS','GUEST_ITEMS','HONOREE','ITEMS','JOBS','MEDIA'," & vbLf
        cmd += "                'MEMBERSHIP','MEMBERSHIPCARDS','MEMORIES','NAME','NATIONALITY','ORGANIZER'," & vbLf
        cmd += "                'OTHER_INFO','PAYMENTS','PGRATING','PHONE','PLANNEDGIFTS','PROPOSAL','QUIDPRO'," & vbLf
        cmd += "                'RATING','RECEIPTS','REGISTRATION','REGISTRATION_LEVEL','RELATION'," & vbLf
        cmd += "                'RESEARCH_SOURCE','SCHOOL','SCREENER','SEATING_LAYOUT','SECURITIES'," & vbLf
        cmd += "                'SOLICITOR','SPEAKER','SUBSCRIPTIONLEVEL','SUBSCRIPTION','SUSTAINERPAYMENTS','TASKS'," & vbLf
        cmd += "                'ACCOUNT_CAE','ADDRESS_TYPES','ATTRIBUTE_TYPES','CAMPAIGNS','CONSTITUENT_TYPES'," & vbLf
        cmd += "                'INTERNETADDRESS_TYPE','PHONE_TYPE','RELATION_PAIRS','CIRCLES','CIRCLE_DEFINITION'," & vbLf
        cmd += "                'CORRESPONDENCE_NAME','COUNTRIES','CURRENCY','DUES_BATCH_NUMBER','FONT_NAMES'," & vbLf
        cmd += "                'GIFT_BATCH_NUMBER','NAME_TYPES','RELATIONSHIPS','TITLES','CHART_OF_ACCOUNTS'," & vbLf
        cmd += "                'SOLICITATIONS','ZIPCODES','BENEFIT_TYPE','MEMBERSHIP_BENEFITS','MEMBERSHIP_DISCOUNT'," & vbLf
        cmd += "                'MEMBERSHIP_PUBLICATIONS','MEMBERSHIP_TYPE','PUBLICATION_NAME','ACCOUNT_GROUPS'," & vbLf
        cmd += "                'COMMENT_TYPES','BOOKMARKS','ECOMMERCE_PENDING','INTERNETADDRESS','CREDIT_CARD_TYPES'," & vbLf
        cmd += "                'TRIBUTE_TYPES', 'TRIBUTE_REASON','NOTIFICATIONS','TRIBUTE_CARDS','PLEDGE_TYPES','CAMPAIGN_DIVISION' );" & vbLf
        cmd += "     cursor c_user_cons_columns is" & vbLf
        cmd += "     select constraint_name from" & vbLf
        cmd += "         user_cons_columns where column_name=v_columnname and table_name=v_tablename" & vbLf
        cmd += "         and constraint_name like 'FK%' ;" & vbLf
        cmd += " begin" & vbLf
        cmd += "     open c_user_tab_columns ;" & vbLf
        cmd += "     Loop" & vbLf
        cmd += "         fetch c_user_tab_columns into v_tablename," & vbLf
        cmd += "             v_columnname, v_datatype, v_datalength," & vbLf
        cmd += "             v_dataprecision, v_datascale, v_nullable, v_column_id;" & vbLf
        cmd += "         exit when c_user_tab_columns%NOTFOUND ;" & vbLf
        cmd += "         refer := null ;" & vbLf
        cmd += "         open c_user_cons_columns ;" & vbLf
        cmd += "         fetch c_user_cons_columns into const_name ;" & vbLf
        cmd += "         if c_user_cons_columns%FOUND then" & vbLf
        cmd += "             select r_constraint_name into const_name from" & vbLf
        cmd += "                 user_constraints where constraint_name=const_name ;" & vbLf
        cmd += "             select table_name into refer from" & vbLf
        cmd += "                 user_constraints where constraint_name=const_name ;" & vbLf
        cmd += "             refer := lower(refer) ;" & vbLf
        cmd += "         end if ;" & vbLf
        cmd += "         close c_user_cons_columns ;" & vbLf
        cmd += "         v_tablename := lower(v_tablename) ;" & vbLf
        cmd += "         v_columnname := lower(v_columnname) ;" & vbLf
        cmd += "         v_datatype := lower(v_datatype) ;" & vbLf
        cmd += "         if v_datatype = 'varchar2' then" & vbLf
        cmd += "             v_datatype := 'varchar' ;" & vbLf
        cmd += "         elsif v_datatype = 'number' then" & vbLf
        cmd += "             v_datatype := 'numeric' ;" & vbLf
        cmd += "         elsif v_datatype = 'date' then" & vbLf
        cmd += "             v_datatype := 'datetime' ;" & vbLf
        cmd += "         end if ;" & vbLf
        cmd = cmd & "         if v_nullable = 'N' then" & vbLf
        cmd = cmd & "             nullable := 0 ;" & vbLf
        cmd += "         Else" & vbLf
        cmd = cmd & "             nullable := 1 ;" & vbLf
        cmd = cmd & "         end if ;" & vbLf
        cmd = cmd & "         ident := 0 ;" & vbLf
        ' Each fetched column goes straight into fieldlst, with ident 0, column_alias equal to the
        ' column name and syscolind 'Y', as in the other Oracle blocks.
        cmd += "         insert into fieldlst (table_name, column_name, datatype, length, prec, scale, column_alias, nullable, reference, identcol,colid,syscolind)" & vbLf
        cmd += "         values (v_tablename, v_columnname, v_datatype, v_datalength, v_dataprecision, v_datascale, v_columnname, nullable, refer, ident,v_column_id,'Y') ;" & vbLf
        cmd += "     end loop ;" & vbLf
        cmd += "     close c_user_tab_columns ;" & vbLf
        cmd += " end ;"
        System.Windows.Forms.Application.DoEvents()
        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        End If
        ' The handle is closed even after a reported error, leaving ghstmt ready for whatever
        ' statement the caller runs next.
        retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)


    End Function

End Module
