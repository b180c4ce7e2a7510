' Applies data corrections and setup inserts to a database reached through ODBC. Each routine
' builds its statement as text in the shared cmd string and sends it with SQLExecDirect on the
' ghstmt handle. Form1.DefInstance.Option1(3) picks the dialect: when it is checked, T-SQL batches
' for SQL Server are sent, and otherwise PL/SQL anonymous blocks for Oracle. Most routines report
' a failure through DescribeError and carry on. The steps gated by mnuAllfix also write start and
' end lines to file number fnum2 and set lblStatus. get_value_of_count, get_value_of_select,
' get_sql_version and get_all_groups read results back by fetching from the same handle, then
' close it with SQLFreeStmt.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

''' <summary>
''' The module declares no fields of its own; every routine works through cmd, ghstmt, ghdbc and
''' retcode, which each call overwrites. Calls therefore have to run one at a time, and a caller
''' cannot rely on cmd or the handle's state after calling any of them. None of the Subs returns a
''' status, so a failure shows only through DescribeError and, for the gated steps, the fnum2 log.
''' </summary>
Module datafix

    ''' <summary>
    ''' Doubles each single quote so the value can sit between quotes in a SQL literal: a'b becomes
    ''' a''b. It is applied to the caller-supplied values placed inside quoted literals in this
    ''' module, but not to table names, group names or str_df_date, which are spliced in as raw
    ''' text.
    ''' </summary>
    Private Function sql_text(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Runs two independent updates. First, donor rows with donrresfl 'Y' are set to 'N'. Second,
    ''' every research_source row with a positive resdonrkey is reset to 0. A failure in the first
    ''' update is reported but does not stop the second. Each where clause matches only rows that
    ''' still need the change, so a second run alters nothing.
    ''' </summary>
    Public Sub update_research_source()
        'this cmd will update research_source table and clear out donor.donrresfl = Y, and set research_source.resdonrkey = 0
        cmd = " Update donor "
        cmd = cmd & " set donrresfl = 'N' where donrresfl = 'Y'"
        ' Only a return of -1 (SQL_ERROR) is passed to DescribeError; any other code, including
        ' success with information, is treated as done. Routines throughout the module use this
        ' same test.
        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
            DescribeError(ghdbc, ghstmt)
        End If
        ' Option 0 of SQLFreeStmt closes the cursor and discards any pending result, so ghstmt is
        ' ready for the second statement. ghstmt2 is closed the same way here.
        retcode = SQLFreeStmt(ghstmt, 0)
        retcode = SQLFreeStmt(ghstmt2, 0)

        cmd = " Update research_source "
        cmd = cmd & " set resdonrkey = 0 where resdonrkey > 0"
        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
            DescribeError(ghdbc, ghstmt)
        End If
    End Sub
    ''' <summary>
    ''' Walks the systemplate rows whose sysdispnm is 'onescreen' and sysdefault is 'N', in
    ''' ascending syskey order, and rewrites two-character codes inside sysstring: '43' becomes '91'
    ''' and '44' becomes '92'. The whole walk runs on the server as one batch, so the client makes a
    ''' single call. The SQL Server and Oracle branches carry out the same steps in their own
    ''' syntax.
    ''' </summary>
    Public Sub update_onescreendisplay()
        'if this dataimprov is selected by user,  then it will be run.
        If Form1.DefInstance.Option1(3).Checked = True Then
            cmd = "declare @syskey numeric(13,0), @i as integer," & vbLf
            cmd = cmd + "        @systring char(4000),  @update as integer" & vbLf
            cmd = cmd + "select @syskey = MIN(syskey) from systemplate where sysdispnm = 'onescreen' and sysdefault = 'N' " & vbLf
            ' Each pass ends by taking MIN(syskey) above the current key, so each matching
            ' template is visited once. After the last one, MIN gives null, ISNULL turns it into 0
            ' and the loop stops; if nothing matches at all, it stops before the first pass.
            cmd = cmd + "while ISNULL(@syskey, 0) > 0 begin" & vbLf
            cmd = cmd + "    select @systring = sysstring from systemplate where syskey = @syskey" & vbLf
            cmd = cmd + "    select @i = 4, @update = 0" & vbLf
            ' Only positions 4, 11, 18 and so on (start 4, step 7, below 4000) are examined, so a
            ' '43' elsewhere in the string stays as it is. Example: if characters 4-5 are '43'
            ' they become '91', and characters 11-12 are tested next. Each replacement swaps two
            ' characters for two, so the offsets of later fields never shift.
            cmd = cmd + "    while @i < 4000 begin" & vbLf
            cmd = cmd + "       if SUBSTRING(@systring, @i,2) = '43' or SUBSTRING(@systring, @i,2) = '44' begin" & vbLf
            cmd = cmd + "           if SUBSTRING(@systring, @i,2) = '43' " & vbLf
            cmd = cmd + "               select @systring = SUBSTRING(@systring, 1, @i-1) + '91' + SUBSTRING(@systring, @i + 2, 4000)" & vbLf
            ' This test runs on the string as already rewritten by the '43' step. A pair just
            ' changed to '91' cannot also match '44', so each pair changes at most once per pass.
            cmd = cmd + "           if SUBSTRING(@systring, @i,2) = '44' " & vbLf
            cmd = cmd + "               select @systring = SUBSTRING(@systring, 1, @i-1) + '92' + SUBSTRING(@systring, @i + 2, 4000)" & vbLf
            cmd = cmd + "           select @update = @update + 1" & vbLf
            cmd = cmd + "       End" & vbLf
            cmd = cmd + "       select @i = @i + 7" & vbLf
            cmd = cmd + "    End" & vbLf
            ' The row is written back only when at least one pair changed; templates containing
            ' neither code are not updated at all.
            cmd = cmd + "    if @update > 0" & vbLf
            cmd = cmd + "    	   update systemplate set sysstring = @systring where syskey = @syskey" & vbLf
            cmd = cmd + "    select @syskey = MIN(syskey) from systemplate where sysdispnm = 'onescreen' and sysdefault = 'N' and syskey > @syskey " & vbLf
            cmd = cmd + "End"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
        Else
            ' The PL/SQL form of the same walk uses NVL for ISNULL, SUBSTR with || for SUBSTRING
            ' with +, and := assignments. sysstring is held in a varchar2(4000), and the positions
            ' and step are the same as in the T-SQL branch.
            cmd = ""
            cmd = cmd + "declare v_syskey numeric(13,0);        " & vbLf
            cmd = cmd + "        i  numeric(5,0);" & vbLf
            cmd = cmd + "        v_sysstring varchar2(4000);" & vbLf
            cmd = cmd + "        isupdate  numeric(5,0);" & vbLf

            cmd = cmd + "begin" & vbLf
            cmd = cmd + "select MIN(syskey) into v_syskey  from systemplate where sysdispnm = 'onescreen' and sysdefault = 'N' ;" & vbLf
            cmd = cmd + "while NVL(v_syskey,0) > 0 loop" & vbLf
            cmd = cmd + "    select sysstring into  v_sysstring from systemplate where syskey = v_syskey;" & vbLf
            cmd = cmd + "    i := 4; isupdate := 0;" & vbLf
            cmd = cmd + "    while i < 4000 loop" & vbLf
            cmd = cmd + "       if SUBSTR(v_sysstring, i,2) = '43' or SUBSTR(v_sysstring, i,2) = '44' then" & vbLf
            cmd = cmd + "           if SUBSTR(v_sysstring, i,2) = '43' then" & vbLf
            cmd = cmd + "                v_sysstring := SUBSTR(v_sysstring, 1, i-1) || '91' ||SUBSTR(v_sysstring, i + 2, 4000); end if;" & vbLf
            cmd = cmd + "           if SUBSTR(v_sysstring, i,2) = '44' then" & vbLf
            cmd = cmd + "                v_sysstring := SUBSTR(v_sysstring, 1, i-1) || '92' || SUBSTR(v_sysstring, i + 2, 4000); end if;" & vbLf
            cmd = cmd + "           isupdate := isupdate + 1;" & vbLf
            cmd = cmd + "       end if;" & vbLf
            cmd = cmd + "       i := i + 7;" & vbLf
            cmd = cmd + "    end loop;" & vbLf
            cmd = cmd + "    If isupdate > 0 Then" & vbLf
            cmd = cmd + "      update systemplate set sysstring = v_sysstring where syskey = v_syskey; end if;" & vbLf

            cmd = cmd + "    select  MIN(syskey) into v_syskey from systemplate where sysdispnm = 'onescreen' and sysdefault = 'N' and syskey > v_syskey; " & vbLf
            cmd = cmd + "end loop;      " & vbLf
            cmd = cmd + "end;"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Rewrites snap_defdisplay in every user_settings row that has a value, visiting rows in
    ''' ascending primarykey order: '43' becomes '91' and '44' becomes '92'. Unlike the template
    ''' walk, it tests every two-character pair from position 1 onward (positions 1, 3, 5 and so on,
    ''' up to 199), so the value is handled as a run of two-character codes. A row is saved only if
    ''' something changed.
    ''' </summary>
    Public Sub update_snapdefdisplay()
        'if this dataimprov is selected by user,  then it will be run.
        If Form1.DefInstance.Option1(3).Checked = True Then
            cmd = "declare @primarykey numeric(13,0),   @i as integer," & vbLf
            cmd = cmd + "       @snap_defdisplay char(200), @update as integer" & vbLf
            ' Rows with a null snap_defdisplay are never visited. The loop also needs a key above
            ' 0, so a primarykey of 0 or less is never reached.
            cmd = cmd + "select @primarykey = MIN(primarykey) from user_settings where snap_defdisplay is not null " & vbLf
            cmd = cmd + "while ISNULL(@primarykey, 0) > 0 begin" & vbLf
            cmd = cmd + "  select @snap_defdisplay = snap_defdisplay from user_settings where primarykey = @primarykey" & vbLf
            cmd = cmd + "  select @i = 1, @update = 0" & vbLf
            ' Pairs are aligned to odd positions, so in 'x43...' the '43' starts at position 2 and
            ' is not changed. Worked example: '434491' becomes '919291'. At position 1, '43' turns
            ' into '91'; at position 3, '44' turns into '92'; at position 5, '91' is left alone.
            ' @update ends at 2, which triggers the write.
            cmd = cmd + "    while @i < 200 begin" & vbLf
            cmd = cmd + "       if SUBSTRING(@snap_defdisplay, @i,2) = '43' begin" & vbLf
            ' The i > 1 split avoids asking for a zero-length prefix; at position 1 the new code
            ' simply becomes the start of the value, followed by everything from position 3 on.
            cmd = cmd + "          if @i > 1 " & vbLf
            cmd = cmd + "            select @snap_defdisplay = SUBSTRING(@snap_defdisplay, 1, @i-1) + '91' + SUBSTRING(@snap_defdisplay, @i + 2, 200)" & vbLf
            cmd = cmd + "          Else" & vbLf
            cmd = cmd + "            select @snap_defdisplay = '91' + SUBSTRING(@snap_defdisplay, @i + 2, 200) " & vbLf
            cmd = cmd + "          select @update = @update + 1" & vbLf
            cmd = cmd + "       End" & vbLf
            ' The '44' test sees the value after any '43' rewrite at the same position, so a pair
            ' just set to '91' is not tested again, and one pair changes at most once.
            cmd = cmd + "       if SUBSTRING(@snap_defdisplay, @i,2) = '44' begin" & vbLf
            cmd = cmd + "         if @i > 1 " & vbLf
            cmd = cmd + "           select @snap_defdisplay = SUBSTRING(@snap_defdisplay, 1, @i-1) + '92' + SUBSTRING(@snap_defdisplay, @i + 2, 200)" & vbLf
            cmd = cmd + "         Else" & vbLf
            cmd = cmd + "           select @snap_defdisplay = '92' + SUBSTRING(@snap_defdisplay, @i + 2, 200) " & vbLf
            cmd = cmd + "         select @update = @update + 1" & vbLf
            cmd = cmd + "       End" & vbLf
            cmd = cmd + "       select @i = @i + 2" & vbLf
            cmd = cmd + "    End" & vbLf
            cmd = cmd + "    if @update > 0" & vbLf
            cmd = cmd + "	       update user_settings set snap_defdisplay = @snap_defdisplay where primarykey = @primarykey" & vbLf
            cmd = cmd + "    select @primarykey = MIN(primarykey) from user_settings where snap_defdisplay is not null and primarykey > @primarykey " & vbLf
            cmd = cmd + "End"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
        Else
            ' In the PL/SQL form, v_snap_defdisplay is a varchar2(200), matching the 200-character
            ' scan range, and the numeric(3,0) counters allow values up to 999, which is more than
            ' the highest position of 199.
            cmd = ""
            cmd = cmd + "declare v_primarykey numeric(13,0);        " & vbLf
            cmd = cmd + "        i  numeric(3,0);" & vbLf
            cmd = cmd + "        v_snap_defdisplay varchar2(200);" & vbLf
            cmd = cmd + "        isupdate  numeric(3,0);" & vbLf

            cmd = cmd + "            begin" & vbLf
            cmd = cmd + "select MIN(primarykey) into v_primarykey  from user_settings where snap_defdisplay is not null ;" & vbLf
            cmd = cmd + "while NVL(v_primarykey,0) > 0 loop" & vbLf
            cmd = cmd + "    select snap_defdisplay into  v_snap_defdisplay from user_settings where primarykey = v_primarykey;" & vbLf
            cmd = cmd + "    i := 1; isupdate := 0;" & vbLf
            cmd = cmd + "    while i < 200 loop" & vbLf
            cmd = cmd + "       if SUBSTR(v_snap_defdisplay, i,2) = '43' then" & vbLf
            cmd = cmd + "            If i > 1 Then" & vbLf
            cmd = cmd + "                v_snap_defdisplay := SUBSTR(v_snap_defdisplay, 1, i-1) || '91' || SUBSTR(v_snap_defdisplay, i + 2, 200);" & vbLf
            cmd = cmd + "            Else" & vbLf
            cmd = cmd + "                v_snap_defdisplay := '91' || SUBSTR(v_snap_defdisplay, i + 2, 200);           " & vbLf
            cmd = cmd + "           end if;" & vbLf
            cmd = cmd + "           isupdate := isupdate + 1;" & vbLf
            cmd = cmd + "       end if;" & vbLf

            cmd = cmd + "       if SUBSTR(v_snap_defdisplay, i,2) = '44' then" & vbLf
            cmd = cmd + "            If i > 1 Then" & vbLf
            cmd = cmd + "               v_snap_defdisplay := SUBSTR(v_snap_defdisplay, 1, i-1) || '92' || SUBSTR(v_snap_defdisplay, i + 2, 200);" & vbLf
            cmd = cmd + "            Else" & vbLf
            cmd = cmd + "               v_snap_defdisplay := '92' || SUBSTR(v_snap_defdisplay, i + 2, 200);" & vbLf
            cmd = cmd + "           end if;" & vbLf
            cmd = cmd + "           isupdate := isupdate + 1;" & vbLf
            cmd = cmd + "       end if;" & vbLf

            cmd = cmd + "       i := i + 2;" & vbLf
            cmd = cmd + "    end loop;" & vbLf
            cmd = cmd + "    If isupdate > 0 Then" & vbLf
            cmd = cmd + "      update user_settings set snap_defdisplay = v_snap_defdisplay where primarykey = v_primarykey; end if;" & vbLf
            cmd = cmd + "    select  MIN(primarykey) into v_primarykey from user_settings where snap_defdisplay is not null and primarykey > v_primarykey ;" & vbLf
            cmd = cmd + "end loop;      " & vbLf
            cmd = cmd + "end;"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Applies the same two-character rewrite as update_snapdefdisplay to userlist.user_defdisplay.
    ''' Rows are keyed by user_name rather than a number, so the walk takes the smallest name above
    ''' the current one and writes back a row only when a pair changed. Users with a null
    ''' user_defdisplay are skipped.
    ''' </summary>
    Public Sub update_defdisplay()
        'if this dataimprov is selected by user,  then it will be run.
        If Form1.DefInstance.Option1(3).Checked = True Then
            cmd = "declare @user_name char(30),   @i as integer," & vbLf
            cmd = cmd + "       @user_defdisplay char(200), @update as integer" & vbLf
            cmd = cmd + "select @user_name = MIN(user_name) from userlist where user_defdisplay is not null " & vbLf
            ' The stop test for names: after the last user, MIN returns null, ISNULL maps it to a
            ' single space, and ' ' > ' ' is false, so the loop ends. An empty match set stops it
            ' the same way before the first pass.
            cmd = cmd + "while ISNULL(@user_name, ' ') > ' ' begin" & vbLf
            cmd = cmd + "  select @user_defdisplay = user_defdisplay from userlist where user_name = @user_name" & vbLf
            cmd = cmd + "  select @i = 1, @update = 0" & vbLf
            cmd = cmd + "    while @i < 200 begin" & vbLf
            cmd = cmd + "       if SUBSTRING(@user_defdisplay, @i,2) = '43' begin" & vbLf
            cmd = cmd + "          if @i > 1 " & vbLf
            cmd = cmd + "            select @user_defdisplay = SUBSTRING(@user_defdisplay, 1, @i-1) + '91' + SUBSTRING(@user_defdisplay, @i + 2, 200)" & vbLf
            cmd = cmd + "          Else" & vbLf
            cmd = cmd + "            select @user_defdisplay = '91' + SUBSTRING(@user_defdisplay, @i + 2, 200) " & vbLf
            cmd = cmd + "          select @update = @update + 1" & vbLf
            cmd = cmd + "       End" & vbLf
            cmd = cmd + "       if SUBSTRING(@user_defdisplay, @i,2) = '44' begin" & vbLf
            cmd = cmd + "         if @i > 1 " & vbLf
            cmd = cmd + "           select @user_defdisplay = SUBSTRING(@user_defdisplay, 1, @i-1) + '92' + SUBSTRING(@user_defdisplay, @i + 2, 200)" & vbLf
            cmd = cmd + "         Else" & vbLf
            cmd = cmd + "           select @user_defdisplay = '92' + SUBSTRING(@user_defdisplay, @i + 2, 200) " & vbLf
            cmd = cmd + "         select @update = @update + 1" & vbLf
            cmd = cmd + "       End" & vbLf
            cmd = cmd + "       select @i = @i + 2" & vbLf
            cmd = cmd + "    End" & vbLf
            cmd = cmd + "    if @update > 0" & vbLf
            cmd = cmd + "	       update userlist set user_defdisplay = @user_defdisplay where user_name = @user_name" & vbLf
            cmd = cmd + "    select @user_name = MIN(user_name) from userlist where user_defdisplay is not null and user_name > @user_name " & vbLf
            cmd = cmd + "End"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
        Else
            cmd = ""
            ' The Oracle variable is varchar2(250), but the write-back stores
            ' SUBSTR(v_user_defdisplay, 1, 200), so at most the first 200 characters reach the
            ' column. The scan itself covers the same positions as the SQL Server branch.
            cmd = cmd + "declare v_user_name char(30);        " & vbLf
            cmd = cmd + "        i  numeric(3,0);" & vbLf
            cmd = cmd + "        v_user_defdisplay varchar2(250);" & vbLf
            cmd = cmd + "        isupdate  numeric(3,0);" & vbLf

            cmd = cmd + "            begin" & vbLf
            cmd = cmd + "select to_char(MIN(user_name)) into v_user_name  from userlist where user_defdisplay is not null ;" & vbLf
            cmd = cmd + "while NVL(v_user_name, ' ') > ' ' loop" & vbLf
            cmd = cmd + "    select user_defdisplay into  v_user_defdisplay from userlist where user_name = v_user_name;" & vbLf
            cmd = cmd + "    i := 1; isupdate := 0;" & vbLf
            cmd = cmd + "    while i < 200 loop" & vbLf
            cmd = cmd + "       if SUBSTR(v_user_defdisplay, i,2) = '43' then" & vbLf
            cmd = cmd + "            If i > 1 Then" & vbLf
            cmd = cmd + "                v_user_defdisplay := SUBSTR(v_user_defdisplay, 1, i-1) || '91' || SUBSTR(v_user_defdisplay, i + 2, 200);" & vbLf
            cmd = cmd + "            Else" & vbLf
            cmd = cmd + "                v_user_defdisplay := '91' || SUBSTR(v_user_defdisplay, i + 2, 200);           " & vbLf
            cmd = cmd + "           end if;" & vbLf
            cmd = cmd + "           isupdate := isupdate + 1;" & vbLf
            cmd = cmd + "       end if;" & vbLf

            cmd = cmd + "       if SUBSTR(v_user_defdisplay, i,2) = '44' then" & vbLf
            cmd = cmd + "            If i > 1 Then" & vbLf
            cmd = cmd + "               v_user_defdisplay := SUBSTR(v_user_defdisplay, 1, i-1) || '92' || SUBSTR(v_user_defdisplay, i + 2, 200);" & vbLf
            cmd = cmd + "            Else" & vbLf
            cmd = cmd + "               v_user_defdisplay := '92' || SUBSTR(v_user_defdisplay, i + 2, 200);" & vbLf
            cmd = cmd + "           end if;" & vbLf
            cmd = cmd + "           isupdate := isupdate + 1;" & vbLf
            cmd = cmd + "       end if;" & vbLf

            cmd = cmd + "       i := i + 2;" & vbLf
            cmd = cmd + "    end loop;" & vbLf
            cmd = cmd + "    If isupdate > 0 Then" & vbLf
            cmd = cmd + "         update userlist set user_defdisplay = SUBSTR(v_user_defdisplay,1,200) where user_name = v_user_name; end if;" & vbLf
            cmd = cmd + "    select  to_char(MIN(user_name)) into v_user_name from userlist where user_defdisplay is not null and user_name > v_user_name ;" & vbLf
            cmd = cmd + "end loop;      " & vbLf
            cmd = cmd + "end;"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Deactivates gift_types codes that are currently active and either, after right-trimming, are
    ''' exactly j, J, y or w, or have j or v as their second or third character. For example, 'ajx'
    ''' matches on its second character and 'abv' on its third, while 'abc' stays active. Rows
    ''' already at 'N' are not touched, so running it again changes nothing new.
    ''' </summary>
    Public Sub update_gift_types()
        Dim instr_string As String = "substring"
        If Form1.DefInstance.Option1(3).Checked = False Then
            instr_string = "substr"
        End If

        cmd = " Update gift_types set table_actv = 'N'"
        ' instr_string holds only the function name, chosen above because T-SQL calls it SUBSTRING
        ' and Oracle calls it SUBSTR. The same text therefore yields substring(table_code, 3,1) or
        ' substr(table_code, 3,1), a one-character slice at position 3.
        cmd = cmd + " where (rtrim(table_code) in ('j','J','y','w') OR " + Trim(instr_string) & "(table_code, 3,1) in ('j','v') OR " & Trim(instr_string) & "(table_code, 2,1) in ('j','v'))"
        cmd = cmd & " and table_actv = 'Y'"
        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
            DescribeError(ghdbc, ghstmt)
        End If
    End Sub
    ''' <summary>
    ''' Applies the same deactivation rule as update_gift_types to dues_types. The condition text is
    ''' identical, so any change to the rule has to be made in both routines to keep the two tables
    ''' alike.
    ''' </summary>
    Public Sub update_dues_types()
        Dim instr_string As String = "substring"

        If Form1.DefInstance.Option1(3).Checked = False Then
            instr_string = "substr"
        End If
        cmd = " Update dues_types set table_actv = 'N'"
        cmd = cmd + " where (rtrim(table_code) in ('j','J','y','w') OR " & Trim(instr_string) & "(table_code, 3,1) in ('j','v') OR " & Trim(instr_string) & "(table_code, 2,1) in ('j','v'))"

        cmd = cmd & " and table_actv = 'Y'"
        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
            DescribeError(ghdbc, ghstmt)
        End If
    End Sub
    ''' <summary>
    ''' Sets table_actv to 'N' for the single quid_pro_quo_items code 'q8020', and only while it is
    ''' still 'Y', so a repeat run matches no rows.
    ''' </summary>
    Public Sub update_quid_pro_type_items()
        cmd = " Update quid_pro_quo_items set table_actv = 'N' where table_code = 'q8020' and table_actv = 'Y'"
        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
            DescribeError(ghdbc, ghstmt)
        End If

    End Sub
    ''' <summary>
    ''' Copies user_sql_group into user_qvgrp for users whose user_qlikview is '1' and whose
    ''' user_qvgrp is still null, so a value already set is never overwritten. The update is only
    ''' sent when common.checkforcolumn reports that userlist has a user_qvgrp column.
    ''' </summary>
    Public Sub update_qlikView_Group()
        ' user_qvgrp should be populated with the former group.

        If common.checkforcolumn("user_qvgrp", "userlist") Then
            cmd = " Update userlist"
            cmd = cmd + " set user_qvgrp = user_sql_group where user_qlikview = '1' and user_qvgrp is null"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Converts remove_spouses from '0'/'1' to 'N'/'Y': '0' becomes 'N' and '1' becomes 'Y', while
    ''' any other value falls outside the where clause and stays as it is. Rows created by
    ''' report_options_populate carry '0', so they are converted only if this runs after that
    ''' routine. A second run finds nothing left to change.
    ''' </summary>
    Public Sub update_report_options()
        'this updates the value for remove-spouses
        cmd = " Update report_options "
        cmd = cmd + " set remove_spouses = case when remove_spouses = '0' then 'N' else 'Y' end"
        cmd = cmd + " where remove_spouses in ('0', '1')"
        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
            DescribeError(ghdbc, ghstmt)
        End If
    End Sub
    ''' <summary>
    ''' Gives each userlist user who has no report_options row one default row. report_path is set
    ''' to the trimmed, quote-doubled v_report_path, and every other column is a fixed literal.
    ''' Users who already have a row are excluded by the NOT IN subquery, so repeating the step does
    ''' not create duplicates. A checked mnuAllfix skips the step and only logs it as disabled.
    ''' </summary>
    Public Sub report_options_populate(ByVal v_report_path As String)

        If Form1.DefInstance.mnuAllfix.Checked = True Then
            PrintLine(fnum2, "Populate report_options table DISABLED")
            Exit Sub
        End If
        Form1.DefInstance.lblStatus.Text = "Populate report_options table"    'give a visual cue that the script is running...
        PrintLine(fnum2, "Populate report_options table start - " & Now.ToString)
        ' DoEvents lets the form repaint, so the new lblStatus text is visible before the
        ' statement holds the thread for its whole run.
        Application.DoEvents()

        If Form1.DefInstance.Option1(3).Checked = True Then
            ' On SQL Server the table sits in the millreports database and is addressed as
            ' millreports..report_options. COLLATE DATABASE_DEFAULT puts both sides of the NOT IN
            ' comparison in one collation, which avoids a collation-conflict error when the two
            ' databases are set up differently.
            cmd = "insert into millreports..report_options" & vbLf
            cmd = cmd + "(userid, report_path, table_codes, destination, print_criteria," & vbLf
            cmd = cmd + " save_export, default_to_name, warn_on_overwrite, format_names, construct_sal, salutation_code," & vbLf
            cmd = cmd + " formatted_name_type, password_protect, deceased, accounting_method, spouse_name, duplicates," & vbLf
            cmd = cmd + " address_override, home_address_type, business_address_type, workfile_format, remove_spouses," & vbLf
            cmd = cmd + " output_list, command_line, export_format, delimited_export_format, default_UNC, allow_copypaste," & vbLf
            cmd = cmd + " default_queue, default_printer, new_ocd_users)" & vbLf
            cmd = cmd + "select user_name,'" + sql_text(Trim(v_report_path)) + "', 'N','S','N'," & vbLf
            ' The literals line up by position with the 31 columns listed above. remove_spouses,
            ' the 22nd column, receives '0', and new_ocd_users, the last, receives 'Y'. Adding or
            ' removing a column means changing both lists at the same position, in both dialect
            ' branches.
            cmd = cmd + "  'N','N','N','1','N',' ',' ','N','N','1','1','N','1','a','b','0','0'," & vbLf
            cmd = cmd + "  'F',' ','0',' ',' ','N','','','Y'" & vbLf
            cmd = cmd + " from userlist where" & vbLf
            cmd = cmd + " user_name COLLATE DATABASE_DEFAULT not in (select userid from millreports..report_options)"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
        Else
            cmd = "insert into report_options" & vbLf
            cmd = cmd + "(userid, report_path, table_codes, destination, print_criteria," & vbLf
            cmd = cmd + " save_export, default_to_name, warn_on_overwrite, format_names, construct_sal, salutation_code," & vbLf
            cmd = cmd + " formatted_name_type, password_protect, deceased, accounting_method, spouse_name, duplicates," & vbLf
            cmd = cmd + " address_override, home_address_type, business_address_type, workfile_format, remove_spouses," & vbLf
            cmd = cmd + " output_list, command_line, export_format, delimited_export_format, default_UNC, allow_copypaste," & vbLf
            cmd = cmd + " default_queue, default_printer, new_ocd_users)" & vbLf
            cmd = cmd + "select user_name,'" + sql_text(Trim(v_report_path)) + "', 'N','S','N'," & vbLf
            cmd = cmd + "  'N','N','N','1','N',' ',' ','N','N','1','1','N','1','a','b','0','0'," & vbLf
            cmd = cmd + "  'F',' ','0',' ',' ','N','','','Y'" & vbLf
            cmd = cmd + " from userlist where" & vbLf
            cmd = cmd + " user_name not in (select userid from report_options)"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
        End If
        PrintLine(fnum2, "Populate report_options table end - " & Now.ToString)
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Deletes report_descripts rows whose report_type is 'T' and whose report_name contains a
    ''' hyphen anywhere, for example 'Sales-2' or '-x'. Names without a hyphen, and rows of any
    ''' other type, remain. A checked mnuAllfix skips the delete and logs it as disabled.
    ''' </summary>
    Public Sub Report_template_dup_delete()
        If Form1.DefInstance.mnuAllfix.Checked = True Then
            PrintLine(fnum2, "Drop duplicate templates from ReportDescripts table DISABLED")
            Exit Sub
        End If
        Form1.DefInstance.lblStatus.Text = "Drop duplicate templates from ReportDescripts table"    'give a visual cue that the script is running...
        PrintLine(fnum2, "Drop duplicate templates from ReportDescripts table start - " & Now.ToString)
        Application.DoEvents()

        If Form1.DefInstance.Option1(3).Checked = True Then
            ' On SQL Server the delete targets the millreports database, the same place
            ' report_options_populate writes, while the Oracle branch uses the table in the
            ' connected schema.
            cmd = "delete from millreports..report_descripts" & vbLf
            cmd = cmd + "where report_name like '%-%' and report_type='T' "
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
        Else
            cmd = "delete from report_descripts" & vbLf
            cmd = cmd + "where report_name like '%-%' and report_type='T' "
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
        End If
        PrintLine(fnum2, "Drop duplicate templates from ReportDescripts table end - " & Now.ToString)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' For each dues row of type 'r' whose duescrdkey is above 5000, in ascending dueskey order, it
    ''' looks up the row that duescrdkey points to. When that row's duesjntkey is positive, both
    ''' duesamtplg and duesorigpl of the 'r' row are reset to the total of duesalloc over rows whose
    ''' duesallkey equals the 'r' row's key, or to 0 if there are none.
    ''' </summary>
    Public Sub dues_joint_pledge_credit_fix()
        If Form1.DefInstance.mnuAllfix.Checked = True Then
            PrintLine(fnum2, "Dues Joint-Pledge-Credit Fix DISABLED")
            Exit Sub
        End If
        Form1.DefInstance.lblStatus.Text = "Dues Joint-Pledge-Credit Fix"    'give a visual cue that the script is running...
        PrintLine(fnum2, "Dues Joint-Pledge-Credit Fix start - " & Now.ToString)
        Application.DoEvents()
        If Form1.DefInstance.Option1(3).Checked = True Then
            cmd = "declare @dueskey     numeric(13,0)," & vbLf
            cmd = cmd + "   @duescrdkey  numeric(13,0)," & vbLf
            cmd = cmd + "   @duesjntkey  numeric(13,0)" & vbLf
            cmd = cmd + "select @dueskey = MIN(dueskey) from dues where duestype = 'r' and duescrdkey > 5000 " & vbLf
            ' The walk continues only while the current key is above 5000, and a null MIN ends it
            ' through ISNULL to 0. Worked example: row 7000 has duescrdkey 6500, and row 6500 has
            ' duesjntkey 6600, so row 7000 is updated. If two rows with duesallkey 7000 allocate
            ' 30 and 20, both amounts become 50.
            cmd = cmd + "while ISNULL(@dueskey,0) > 5000 begin" & vbLf
            cmd = cmd + "  select @duescrdkey = duescrdkey from dues where dueskey = @dueskey" & vbLf
            cmd = cmd + "  select @duesjntkey = duesjntkey from dues where dueskey = @duescrdkey" & vbLf
            cmd = cmd + "  if @duesjntkey > 0 " & vbLf
            ' Both columns receive the same correlated sum over dues t2, matched against the row
            ' being updated, so the result depends only on the allocation rows present at that
            ' moment.
            cmd = cmd + "	update dues set duesamtplg =  isnull((select SUM(t2.duesalloc) from dues t2 where t2.duesallkey = dues.dueskey),0)," & vbLf
            cmd = cmd + "					 duesorigpl = isnull((select SUM(t2.duesalloc) from dues t2 where t2.duesallkey = dues.dueskey),0)" & vbLf
            cmd = cmd + "	  where dues.dueskey = @dueskey" & vbLf
            cmd = cmd + "  select @dueskey = MIN(dueskey) from dues where duestype = 'r' and duescrdkey > 5000 and dueskey > @dueskey  " & vbLf
            cmd = cmd + "End"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
        Else
            ' The PL/SQL form runs the same loop with NVL and SELECT INTO, ending with the same
            ' next-key lookup as the T-SQL batch.
            cmd = "declare v_dueskey     numeric(13,0);" & vbLf
            cmd = cmd + "   v_duescrdkey  numeric(13,0);" & vbLf
            cmd = cmd + "   v_duesjntkey  numeric(13,0);" & vbLf

            cmd = cmd + "begin" & vbLf
            cmd = cmd + "select  MIN(dueskey) into v_dueskey from dues where duestype = 'r' and duescrdkey > 5000 ;" & vbLf
            cmd = cmd + "while nvl(v_dueskey,0) > 5000 loop" & vbLf
            cmd = cmd + "    select duescrdkey into v_duescrdkey from dues where dueskey = v_dueskey;" & vbLf
            ' SELECT INTO needs exactly one row. If no dues row has dueskey equal to v_duescrdkey,
            ' Oracle raises NO_DATA_FOUND, the block stops, and SQLExecDirect reports the error to
            ' DescribeError.
            cmd = cmd + "    select duesjntkey into v_duesjntkey from dues where dueskey = v_duescrdkey;" & vbLf
            cmd = cmd + "            If v_duesjntkey > 0 Then" & vbLf
            cmd = cmd + "	update dues set duesamtplg =  nvl((select SUM(t2.duesalloc) from dues t2 where t2.duesallkey = dues.dueskey),0)," & vbLf
            cmd = cmd + "			 duesorigpl = nvl((select SUM(t2.duesalloc) from dues t2 where t2.duesallkey = dues.dueskey),0)" & vbLf
            cmd = cmd + "	  where dues.dueskey = v_dueskey;" & vbLf
            cmd = cmd + "    end if;" & vbLf
            cmd = cmd + "  select MIN(dueskey) into v_dueskey from dues where duestype = 'r' and duescrdkey > 5000 and dueskey > v_dueskey ;" & vbLf
            cmd = cmd + "end loop;" & vbLf

            cmd = cmd + "end;"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
        End If
        PrintLine(fnum2, "Dues Joint-Pledge-Credit Fix end - " & Now.ToString)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Applies the same correction as dues_joint_pledge_credit_fix to gifts. For each 'r' gift with
    ''' giftcrdkey above 5000 whose credited gift has a positive giftjntkey, giftamtplg and
    ''' giftorigpl are set to the sum of giftalloc over gifts whose giftallkey points at it, or to 0
    ''' when there are none. The walk order, the 5000 bound and the mnuAllfix gate match the dues
    ''' routine.
    ''' </summary>
    Public Sub gifts_joint_pledge_credit_fix()
        If Form1.DefInstance.mnuAllfix.Checked = True Then
            PrintLine(fnum2, "Gifts Joint-Pledge-Credit Fix DISABLED")
            Exit Sub
        End If
        Form1.DefInstance.lblStatus.Text = "Gifts Joint-Pledge-Credit Fix"    'give a visual cue that the script is running...
        PrintLine(fnum2, "Gifts Joint-Pledge-Credit Fix start - " & Now.ToString)
        Application.DoEvents()
        If Form1.DefInstance.Option1(3).Checked = True Then
            cmd = "declare @giftkey     numeric(13,0)," & vbLf
            cmd = cmd + "   @giftcrdkey  numeric(13,0)," & vbLf
            cmd = cmd + "   @giftjntkey  numeric(13,0)" & vbLf
            cmd = cmd + "select @giftkey = MIN(giftkey) from gifts where gifttype = 'r' and giftcrdkey > 5000 " & vbLf
            cmd = cmd + "while ISNULL(@giftkey,0) > 5000 begin" & vbLf
            cmd = cmd + "  select @giftcrdkey = giftcrdkey from gifts where giftkey = @giftkey" & vbLf
            cmd = cmd + "  select @giftjntkey = giftjntkey from gifts where giftkey = @giftcrdkey" & vbLf
            cmd = cmd + "  if @giftjntkey > 0 " & vbLf
            cmd = cmd + "	update gifts set giftamtplg =  isnull((select SUM(t2.giftalloc) from gifts t2 where t2.giftallkey = gifts.giftkey),0)," & vbLf
            cmd = cmd + "					 giftorigpl = isnull((select SUM(t2.giftalloc) from gifts t2 where t2.giftallkey = gifts.giftkey),0)" & vbLf
            cmd = cmd + "	  where gifts.giftkey = @giftkey" & vbLf
            cmd = cmd + "  select @giftkey = MIN(giftkey) from gifts where gifttype = 'r' and giftcrdkey > 5000 and giftkey > @giftkey  " & vbLf
            cmd = cmd + "End"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
        Else
            cmd = "declare v_giftkey     numeric(13,0);" & vbLf
            cmd = cmd + "   v_giftcrdkey  numeric(13,0);" & vbLf
            cmd = cmd + "   v_giftjntkey  numeric(13,0);" & vbLf
            cmd = cmd + "begin" & vbLf
            cmd = cmd + "select  MIN(giftkey) into v_giftkey from gifts where gifttype = 'r' and giftcrdkey > 5000 ;" & vbLf
            cmd = cmd + "while nvl(v_giftkey,0) > 5000 loop" & vbLf
            cmd = cmd + "    select giftcrdkey into v_giftcrdkey from gifts where giftkey = v_giftkey;" & vbLf
            cmd = cmd + "    select giftjntkey into v_giftjntkey from gifts where giftkey = v_giftcrdkey;" & vbLf
            cmd = cmd + "            If v_giftjntkey > 0 Then" & vbLf
            cmd = cmd + "	update gifts set giftamtplg =  nvl((select SUM(t2.giftalloc) from gifts t2 where t2.giftallkey = gifts.giftkey),0)," & vbLf
            cmd = cmd + "			 giftorigpl = nvl((select SUM(t2.giftalloc) from gifts t2 where t2.giftallkey = gifts.giftkey),0)" & vbLf
            cmd = cmd + "	  where gifts.giftkey = v_giftkey;" & vbLf
            cmd = cmd + "    end if;" & vbLf
            cmd = cmd + "  select MIN(giftkey) into v_giftkey from gifts where gifttype = 'r' and giftcrdkey > 5000 and giftkey > v_giftkey ;" & vbLf
            cmd = cmd + "end loop;" & vbLf
            cmd = cmd + "end;"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
        End If
        PrintLine(fnum2, "Gifts Joint-Pledge-Credit Fix end - " & Now.ToString)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Moves assignment rows of category 'trckng' from asgnfile '42' to '16', but only those whose
    ''' asgnstate text contains 'plankey' anywhere. Other '42' tracking rows keep their value, and a
    ''' second run finds nothing.
    ''' </summary>
    Public Sub update_assignments()
        cmd = " Update assignments "
        cmd = cmd & " set asgnfile = '16'"
        cmd = cmd & " where asgncat = 'trckng' and asgnfile = '42' and asgnstate like '%plankey%'"
        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
            DescribeError(ghdbc, ghstmt)
        End If
    End Sub
    ''' <summary>
    ''' When relationships has a table_pm column, fills it from table_code: p and pp map to 'p', pm
    ''' and pms to 'pm', pmasst and pmres to 'asst', and pmdir and pmsrd to 'dir'. The where clause
    ''' limits the update to these eight codes, so rows with any other code keep their table_pm.
    ''' Re-running writes the same values again.
    ''' </summary>
    Public Sub update_pm_code()
        If common.checkforcolumn("table_pm", "relationships") Then
            cmd = " Update relationships "
            cmd = cmd & " set table_pm = case when table_code in ('p','pp') then 'p'"
            cmd = cmd & "       when table_code in ('pm','pms') then 'pm'"
            cmd = cmd & "       when table_code in ('pmasst','pmres') then 'asst'"
            cmd = cmd & "       when table_code in ('pmdir','pmsrd') then 'dir' else ' ' end"
            cmd = cmd & " where table_code in ('p','pp','pm','pmres','pms','pmasst','pmdir','pmsrd')"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
        End If
    End Sub

    Public Sub add_new_standard_relationships(ByRef tablename As String, ByRef table_code As String, ByRef table_val As String, ByRef table_actv As String, ByRef table_type As String)


    End Sub
    ''' <summary>
    ''' Inserts one active relation_pairs row for the isa/whose pair table_code and table_code2,
    ''' with relp_actv 'Y', relp_ugrp 'A' and relp_date from str_df_date. The insert runs only when
    ''' acceptable_relationships has no row with that pair. Both codes are passed through sql_text
    ''' before being placed in the literals.
    ''' </summary>
    Public Sub add_new_standard_relation_pairs(ByRef table_code As String, ByRef table_code2 As String)

        If Form1.DefInstance.Option1(3).Checked = True Then
            cmd = " if (select count(*) from acceptable_relationships " & vbLf
            cmd = cmd + "where relp_isa = '" & sql_text(table_code) & "' and relp_whose = '" & sql_text(table_code2) & "') = 0" & vbLf
            cmd = cmd + " insert into relation_pairs (relp_isa,relp_whose,relp_actv,relp_ugrp,relp_date)" & vbLf
            ' str_df_date is appended as raw SQL text, not quoted, so it must already be a date
            ' expression that the selected dialect accepts.
            cmd = cmd + " values ('" & sql_text(table_code) & "','" & sql_text(table_code2) & "','Y','A', " & str_df_date & ")"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
        Else
            ' The count goes into a local variable inside an anonymous block, and the insert runs
            ' under IF countum = 0, since a PL/SQL IF cannot test a subquery inline.
            cmd = " declare countum integer;"
            cmd = cmd + " begin"
            cmd = cmd + " select count(*) into countum from acceptable_relationships " & vbLf
            cmd = cmd + " where relp_isa = '" & sql_text(table_code) & "' and relp_whose = '" & sql_text(table_code2) & "';" & vbLf
            cmd = cmd + " if countum = 0 then" & vbLf
            cmd = cmd + " insert into relation_pairs (relp_isa,relp_whose,relp_actv,relp_ugrp,relp_date)" & vbLf
            cmd = cmd + " values ('" & sql_text(table_code) & "','" & sql_text(table_code2) & "','Y','A'," & str_df_date & ");"
            cmd = cmd + " end if;"
            cmd = cmd + " end;"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Adds a lookup entry to the table named by tablename only when no row there already has the
    ''' given table_code, so calling it twice with the same code inserts once. table_ugrp is always
    ''' 'A'. The table name is trimmed and spliced in as is, while the values pass through sql_text;
    ''' for example, table_code a'b is matched and stored through the literal 'a''b'.
    ''' </summary>
    Public Sub add_new_standard_lookups(ByRef tablename As String, ByRef table_code As String, ByRef table_val As String, ByRef table_actv As String, ByRef table_type As String)


        If Form1.DefInstance.Option1(3).Checked = True Then
            ' The SQL Server form also fills table_date from str_df_date, while the Oracle branch
            ' below leaves table_date out of its column list entirely.
            cmd = " if (select count(*) from " & Trim(tablename) & " where table_code = '" & sql_text(table_code) & "') = 0"
            cmd = cmd & " insert into " & Trim(tablename) & " (table_code,table_val,table_actv,table_ugrp,table_type,table_date)"
            cmd = cmd & " values ('" & sql_text(table_code) & "','" & sql_text(table_val) & "','" & sql_text(table_actv) & "','A','" & sql_text(table_type) & "'," + str_df_date + ")"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
        Else
            'for oracle.  no generic "if exists"
            cmd = " declare countum integer;"
            cmd = cmd + " begin"
            cmd = cmd + " select count(*) into countum from " & Trim(tablename) & " where table_code = '" & sql_text(table_code) & "';"
            cmd = cmd + " if countum = 0 then"
            cmd = cmd + " insert into " & Trim(tablename) & " (table_code,table_val,table_actv,table_ugrp,table_type)"
            cmd = cmd & " values ('" & sql_text(table_code) & "','" & sql_text(table_val) & "','" & sql_text(table_actv) & "','A','" & sql_text(table_type) & "');"
            cmd = cmd + " end if;"
            cmd = cmd + " end;"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
        End If
    End Sub
    ''' <summary>
    ''' A variant for lookup tables keyed without a table_code: existence is tested on table_val, so
    ''' this routine never adds a second row with the same table_val. Otherwise it uses the same 'A'
    ''' group, the same sql_text quoting and the same date handling per dialect as
    ''' add_new_standard_lookups.
    ''' </summary>
    Public Sub add_new_standard_lookups_nocode(ByRef tablename As String, ByRef table_val As String, ByRef table_actv As String, ByRef table_type As String)


        If Form1.DefInstance.Option1(3).Checked = True Then
            cmd = " if (select count(*) from " & Trim(tablename) & " where table_val = '" & sql_text(table_val) & "') = 0"
            cmd = cmd & " insert into " & Trim(tablename) & " (table_val,table_actv,table_ugrp,table_type,table_date)"
            cmd = cmd & " values ('" & sql_text(table_val) & "','" & sql_text(table_actv) & "','A','" & sql_text(table_type) & "'," + str_df_date + ")"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
        Else
            'for oracle.  no generic "if exists"
            cmd = " declare countum integer;"
            cmd = cmd + " begin"
            cmd = cmd + " select count(*) into countum from " & Trim(tablename) & " where table_val = '" & sql_text(table_val) & "';"
            cmd = cmd + " if countum = 0 then"
            cmd = cmd & " insert into " & Trim(tablename) & " (table_val,table_actv,table_ugrp,table_type)"
            cmd = cmd & " values ('" & sql_text(table_val) & "','" & sql_text(table_actv) & "','A','" & sql_text(table_type) & "');"
            cmd = cmd + " end if;"
            cmd = cmd + " end;"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the duptrnums_dues table with every {duestrnum, duescruser} pair that appears on
    ''' more than one dues row, together with its count, then reports if the table holds any rows.
    ''' It changes no dues data, and the table is left in place so the query named in the message
    ''' can be run afterwards. The check is skipped when either mnuAllfix or mnuduptrnum is checked.
    ''' </summary>
    Public Sub check_for_duplicate_transaction_numbers_dues()
        Dim num_rows As Integer
        If Form1.DefInstance.mnuAllfix.Checked = True Or Form1.DefInstance.mnuduptrnum.Checked = True Then
            PrintLine(fnum2, "Check Duplicate Transaction Numbers DISABLED")
            Exit Sub
        End If

        Form1.DefInstance.lblStatus.Text = "Check Duplicate Transaction Numbers Dues"    'give a visual cue that the script is running...
        PrintLine(fnum2, "Check Duplicate Transaction Numbers Dues start - " & Now.ToString)
        Application.DoEvents()

        If Form1.DefInstance.Option1(3).Checked = True Then
            ' The old result table is dropped first because SELECT ... INTO creates its target and
            ' fails when that table already exists.
            cmd = "IF  EXISTS (SELECT * FROM sysobjects WHERE id = OBJECT_ID(N'[dbo].[duptrnums_dues]') )" & vbLf
            cmd = cmd + "    drop table duptrnums_dues"

            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If

            ' Example: three dues rows with duestrnum 12 created by the same user form one group
            ' with countofdues 3. The same number used once each by two different users is not a
            ' duplicate, since the user is part of the grouping.
            cmd = "select duestrnum,duescruser, count(duestrnum) countofdues" & vbLf
            cmd = cmd + "Into duptrnums_dues" & vbLf
            cmd = cmd + "From dues" & vbLf
            cmd = cmd + "group by duestrnum, duescruser" & vbLf
            cmd = cmd + "Having Count(duestrnum) > 1"

            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
        Else
            ' PL/SQL cannot run DROP TABLE as a plain statement, so it goes through EXECUTE
            ' IMMEDIATE, and only after user_tables shows the table exists. Comparing
            ' lower(table_name) matches the stored upper-case name. CREATE TABLE ... AS SELECT
            ' then rebuilds it.
            cmd = "DECLARE tbl_exist  PLS_INTEGER;" & vbLf
            cmd = cmd + "BEGIN" & vbLf
            cmd = cmd + "select count(*) into tbl_exist from user_tables where lower(table_name) = 'duptrnums_dues';" & vbLf
            cmd = cmd + "If tbl_exist = 1 Then" & vbLf
            cmd = cmd + "  execute immediate 'drop table duptrnums_dues';" & vbLf
            cmd = cmd + "end if;" & vbLf
            cmd = cmd + "END;"

            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If

            cmd = "create table duptrnums_dues as" & vbLf
            cmd = cmd + "select duestrnum,duescruser, count(duestrnum) countofdues" & vbLf
            cmd = cmd + " From dues" & vbLf
            cmd = cmd + " group by duestrnum, duescruser" & vbLf
            cmd = cmd + " having count(duestrnum) > 1"

            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
        End If


        ' get_value_of_count returns the number of duplicate groups, not the number of dues rows
        ' involved. Any value above 0 counts as a single error: with errormode 1 the message goes
        ' only to the log, otherwise a message box appears as well, and errcnt rises by 1 either
        ' way.
        num_rows = get_value_of_count("duptrnums_dues")
        If num_rows > 0 Then
            If errormode = 1 Then
                PrintLine(fnum2, "Duplicate {transaction number + create user} in Dues Table.  [Select * from duptrnums_dues] to see list.")
                errcnt = errcnt + 1
            Else
                MsgBox("Duplicate {transaction number + create user} in Dues Table.  [Select * from duptrnums_dues] to see list.")
                PrintLine(fnum2, "Duplicate {transaction number + create user} in Dues Table.  [Select * from duptrnums_dues] to see list.")
                errcnt = errcnt + 1
            End If

        End If
        PrintLine(fnum2, "Check Duplicate Transaction Numbers Dues stop - " & Now.ToString)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs the same duplicate check as the dues version against gifts on {gifttrnum, giftcruser},
    ''' writing its list to duptrnums_gifts. It shares the mnuAllfix and mnuduptrnum switches and
    ''' adds to the same errcnt counter.
    ''' </summary>
    Public Sub check_for_duplicate_transaction_numbers_gifts()
        Dim num_rows As Integer
        If Form1.DefInstance.mnuAllfix.Checked = True Or Form1.DefInstance.mnuduptrnum.Checked = True Then
            PrintLine(fnum2, "Check Duplicate Transaction Numbers DISABLED")
            Exit Sub
        End If
        Form1.DefInstance.lblStatus.Text = "Check Duplicate Transaction Numbers Gifts"    'give a visual cue that the script is running...
        PrintLine(fnum2, "Check Duplicate Transaction Numbers Gifts start - " & Now.ToString)
        Application.DoEvents()

        If Form1.DefInstance.Option1(3).Checked = True Then
            cmd = "IF  EXISTS (SELECT * FROM sysobjects WHERE id = OBJECT_ID(N'[dbo].[duptrnums_gifts]') )" & vbLf
            cmd = cmd + "    drop table duptrnums_gifts"

            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If

            cmd = "select gifttrnum,giftcruser, count(gifttrnum) countofgifts" & vbLf
            cmd = cmd + "Into duptrnums_gifts" & vbLf
            cmd = cmd + "From gifts" & vbLf
            cmd = cmd + "group by gifttrnum, giftcruser" & vbLf
            cmd = cmd + "Having Count(gifttrnum) > 1"

            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If

        Else
            cmd = "DECLARE tbl_exist  PLS_INTEGER;" & vbLf
            cmd = cmd + "BEGIN" & vbLf
            cmd = cmd + "select count(*) into tbl_exist from user_tables where lower(table_name) = 'duptrnums_gifts';" & vbLf
            cmd = cmd + "If tbl_exist = 1 Then" & vbLf
            cmd = cmd + "  execute immediate 'drop table duptrnums_gifts';" & vbLf
            cmd = cmd + "end if;" & vbLf
            cmd = cmd + "END;"

            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If

            cmd = "create table duptrnums_gifts as" & vbLf
            cmd = cmd + "select gifttrnum,giftcruser, count(gifttrnum) countofgifts" & vbLf
            cmd = cmd + " From gifts" & vbLf
            cmd = cmd + " group by gifttrnum, giftcruser" & vbLf
            cmd = cmd + " having count(gifttrnum) > 1"

            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
        End If

        num_rows = get_value_of_count("duptrnums_gifts")
        If num_rows > 0 Then
            If errormode = 1 Then
                PrintLine(fnum2, "Duplicate {transaction number + create user} in Gift Table.  [Select * from duptrnums_gifts] to see list.")
                errcnt = errcnt + 1
            Else
                MsgBox("Duplicate {transaction number + create user} in Gift Table.  [Select * from duptrnums_gifts] to see list.")
                PrintLine(fnum2, "Duplicate {transaction number + create user} in Gift Table.  [Select * from duptrnums_gifts] to see list.")
                errcnt = errcnt + 1
            End If

        End If

        PrintLine(fnum2, "Check Duplicate Transaction Numbers gifts stop - " & Now.ToString)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs any query and returns the first column of its result as an Integer, or 0 when the
    ''' statement cannot be executed. Every row is fetched and each overwrites the result, so with
    ''' several rows the last one wins. The column is read as character data (SQLGetData target type
    ''' 1) into a 256-character buffer and converted with Val: '42' gives 42, '12abc' gives 12, and
    ''' '3.7' rounds to 4 on assignment.
    ''' </summary>
    Public Function get_value_of_select(ByVal sqlCmd As String) As Integer
        Dim i As Short
        Dim mydata As New VB6.FixedLengthString(256)
        Dim cbValue As Integer
        Dim vmodule_name As String
        Dim clear_len As Short
        get_value_of_select = 0
        Application.DoEvents()

        ' Here any return other than 0 counts as failure, not only -1, and the function exits with
        ' its default of 0 before any row is read.
        If SQLExecDirect(ghstmt, sqlCmd, Len(sqlCmd)) <> 0 Then
            DescribeError(ghdbc, ghstmt)
            Exit Function
        Else
            While 1
                System.Windows.Forms.Application.DoEvents()
                ' SQLFetch returns 100 (no data) after the last row, which ends the loop normally.
                ' Any other nonzero return is reported and also ends the loop, keeping whatever
                ' value was already read.
                retcode = SQLFetch(ghstmt)
                If retcode <> 0 Then
                    If retcode = 100 Then
                        'No More Data
                        Exit While
                    Else
                        'error
                        DescribeError(ghdbc, ghstmt)
                        Exit While
                    End If
                End If
                ' The loop covers column 1 only, so any further columns the query returns are
                ' ignored.
                For i = 1 To 1
                    mydata.Value = New String(Chr(0), clear_len)
                    retcode = SQLGetData(ghstmt, i, 1, mydata.Value, 256, cbValue)
                    If retcode <> 0 Then
                        'Error
                        DescribeError(ghdbc, ghstmt)
                    End If
                    Select Case (i)
                        Case 1
                            vmodule_name = StripNullStrings(mydata.Value)
                            get_value_of_select = Val(Trim(vmodule_name))

                    End Select
                Next
            End While
        End If
        ' Closing the cursor releases the result set so ghstmt can carry the next statement; every
        ' path that goes through the fetch loop ends here.
        retcode = SQLFreeStmt(ghstmt, 0)
    End Function
    ''' <summary>
    ''' Gives each group listed in userlist VIEW DEFINITION on the database named by databasename,
    ''' with one GRANT per group. get_all_groups appends Tab-terminated entries to the shared
    ''' strGroupNames and strPermissions, and this loop consumes them from the front until no Tab
    ''' remains. Each GRANT is checked and its statement closed before the next.
    ''' </summary>
    Public Sub grant_sql2005_milldata()
        'on sql2005 the groups need to be given permission to look {view the def of} on mill_data so they will be able to run reports/export.
        Dim linelen As Short
        Dim linelen2 As Short
        Dim strGrp As String
        Dim strPerm As String
        Call get_all_groups("SQL", strGroupNames, strPermissions)
        linelen = InStr(strGroupNames, Chr(9))
        linelen2 = InStr(strPermissions, Chr(9))
        ' Example: with strGroupNames 'grpA<Tab>grpB<Tab>', the first pass takes 'grpA' and leaves
        ' 'grpB<Tab>'; the second takes 'grpB' and leaves nothing, so InStr returns 0 and the loop
        ' stops. The permission list is cut in the same step, so both lists must hold the same
        ' number of entries, which get_all_groups keeps by appending one of each per row.
        While linelen > 0
            strGrp = Left(strGroupNames, linelen - 1)
            strGroupNames = Mid(strGroupNames, linelen + 1)
            strPerm = Left(strPermissions, linelen2 - 1)
            strPermissions = Mid(strPermissions, linelen2 + 1)
            linelen = InStr(strGroupNames, Chr(9))
            linelen2 = InStr(strPermissions, Chr(9))

            ' The group name is trimmed and inserted unquoted, and GRANT ... ON DATABASE:: applies
            ' the permission to the whole database named by databasename rather than to single
            ' tables.
            cmd = "grant VIEW DEFINITION on database::" & Trim(databasename) & " to " & Trim(strGrp)
            Application.DoEvents()

            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
            retcode = SQLFreeStmt(ghstmt, 0)
        End While
    End Sub
    ''' <summary>
    ''' Sends one fixed GRANT giving the principal mill VIEW DEFINITION on the millreports database,
    ''' then closes the statement so the next command starts without a pending result.
    ''' </summary>
    Public Sub grant_sql2005_millreports()
        'on sql2005 the group mill needs to be given permission to look {view the def of} on millreports so they will be able to run reports/export.

        cmd = "grant VIEW DEFINITION on database::millreports to mill"
        Application.DoEvents()

        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = -1 Then
            DescribeError(ghdbc, ghstmt)
        End If
        retcode = SQLFreeStmt(ghstmt, 0)
    End Sub

    ''' <summary>
    ''' The chart-table counterpart of add_new_standard_lookups. A row is added to tablename only
    ''' when no row has the given chart_code, with chart_ugrp 'A' and all values passed through
    ''' sql_text. chart_date is filled from str_df_date on SQL Server only.
    ''' </summary>
    Public Sub add_new_standard_chart(ByRef tablename As String, ByRef chart_code As String, ByRef chart_val As String, ByRef chart_actv As String, ByRef chart_type As String)


        If Form1.DefInstance.Option1(3).Checked = True Then
            cmd = " if (select count(*) from " & Trim(tablename) & " where chart_code = '" & sql_text(chart_code) & "') = 0"
            cmd = cmd & " insert into " & Trim(tablename) & " (chart_code,chart_val,chart_actv,chart_ugrp,chart_type,chart_date)"
            cmd = cmd & " values ('" & sql_text(chart_code) & "','" & sql_text(chart_val) & "','" & sql_text(chart_actv) & "','A','" & sql_text(chart_type) & "'," & str_df_date & ")"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
        Else
            'for oracle.  no generic "if exists"
            cmd = " declare countum integer;"
            cmd = cmd & " begin"
            cmd = cmd & " select count(*) into countum from " & Trim(tablename) & " where chart_code = '" & sql_text(chart_code) & "';"
            cmd = cmd + " if countum = 0 then"
            cmd = cmd & " insert into " & Trim(tablename) & " (chart_code,chart_val,chart_actv,chart_ugrp,chart_type)"
            cmd = cmd & " values ('" & sql_text(chart_code) & "','" & sql_text(chart_val) & "','" & sql_text(chart_actv) & "','A','" & sql_text(chart_type) & "');"
            cmd = cmd + " end if;"
            cmd = cmd + " end;"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes a userlist row whose values are all fixed literals, including user_name 'ecommerce',
    ''' group 'A' and transaction counters 1. On SQL Server the insert runs when no row has
    ''' user_name equal to the argument, and user_date comes from getdate(). The Oracle branch first
    ''' deletes any row named with the upper-cased argument, then inserts when no row has the exact
    ''' argument, taking sysdate.
    ''' </summary>
    Public Sub add_new_userid(ByRef user_name As String)
        If Form1.DefInstance.Option1(3).Checked = True Then
            'SQL
            cmd = " if (select count(*) from userlist where user_name = '" & sql_text(user_name) & "') = 0"
            cmd = cmd & "Insert userlist(user_name, user_postuser, user_date,user_group, user_gtnum, user_dtnum, user_id#)"
            cmd = cmd & " values ('ecommerce', 'sa', getdate(),'A', 1, 1, 'millecom')"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
        Else
            'ORACLE
            'for oracle.  no generic "if exists"
            cmd = " declare countum integer;"
            cmd = cmd & " begin"
            ' Example: for the argument ecommerce, an existing row named ECOMMERCE is deleted
            ' here. The next count tests the name exactly as given, because Oracle string
            ' comparison is case-sensitive, so the fixed row is inserted if no lower-case row
            ' exists.
            cmd = cmd + " select count(*) into countum from userlist where user_name = '" + sql_text(UCase(user_name)) & "';"
            cmd = cmd & " if countum > 0 then"
            cmd = cmd & "     DELETE userlist where user_name = '" + sql_text(UCase(user_name)) & "';"
            cmd = cmd & " end if;"
            cmd = cmd & " select count(*) into countum from userlist where user_name = '" & sql_text(user_name) & "';"
            cmd = cmd + " if countum = 0 then"
            cmd = cmd & "  Insert into userlist(user_name, user_postuser, user_date,user_group, user_gtnum, user_dtnum, user_id#)"
            cmd = cmd & "  values ('ecommerce', 'MILLORA', sysdate,'A', 1, 1, 'millecom');"
            cmd = cmd + " end if;"
            cmd = cmd + " end;"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
        End If

    End Sub
    Public Function get_sql_version() As String
        Dim i As Short
        Dim mydata As New VB6.FixedLengthString(256)
        Dim cbValue As Integer
        Dim clear_len As Short
        get_sql_version = ""
        cmd = "select @@version"
        Application.DoEvents()

        If SQLExecDirect(ghstmt, cmd, Len(cmd)) <> 0 Then
            DescribeError(ghdbc, ghstmt)
            Exit Function
        Else
            While 1
                System.Windows.Forms.Application.DoEvents()
                retcode = SQLFetch(ghstmt)
                If retcode <> 0 Then
                    If retcode = 100 Then
                        'No More Data
                        Exit While
                    Else
                        'error
                        DescribeError(ghdbc, ghstmt)
                        Exit While
                    End If
                End If
                For i = 1 To 1
                    mydata.Value = New String(Chr(0), clear_len)
                    retcode = SQLGetData(ghstmt, i, 1, mydata.Value, 256, cbValue)
                    If retcode <> 0 Then
                        'Error
                        DescribeError(ghdbc, ghstmt)
                    End If
                    ' "9.00." is the SQL Server 2005 version number; a version number of 10 or more,
                    ' after the " - " that follows the product name, is 2008 or later. Any other
                    ' version text falls through to "2000".
                    If InStr(Trim(StripNullStrings(mydata.Value)), "9.00.") > 0 Then
                        get_sql_version = "2005"
                    Else
                        ' Mid starts three characters after the ' - ' separator, and Val reads the
                        ' leading number, stopping at the second period. Text '... - 11.0.2100
                        ' ...' gives 11, so '2008' is returned, while '8.00.194' after the
                        ' separator gives 8 and falls through to '2000'. If ' - ' is absent, InStr
                        ' returns 0 and Mid starts at character 3 instead.
                        If Val(Mid(Trim(StripNullStrings(mydata.Value)), InStr(Trim(StripNullStrings(mydata.Value)), " - ") + 3)) >= 10 Then
                            get_sql_version = "2008"
                        Else
                            get_sql_version = "2000"
                        End If
                    End If
                Next
            End While
        End If
        retcode = SQLFreeStmt(ghstmt, 0)
    End Function
    ''' <summary>
    ''' Reads every userlist row whose user_id# is 'group'. Per row it appends the trimmed user_name
    ''' plus a Tab to strGroupNames, and the first character of user_security plus a Tab to
    ''' strPermissions. Both ByRef arguments are appended to, not reset, so any text they already
    ''' hold stays in front of the new entries.
    ''' </summary>
    Public Sub get_all_groups(ByRef database As String, ByRef strGroupNames As String, ByRef strPermissions As String)
        '*******get group names so that access can be granted to tables for each group #fixed length tabs are end of group name and group permission

        Dim i As Short
        Dim mydata As New VB6.FixedLengthString(256)
        Dim cbValue As Integer
        Dim vmodule_name As String
        Dim clear_len As Short

        cmd = "select user_name, user_security from userlist where user_id# = 'group'"
        Application.DoEvents()

        If SQLExecDirect(ghstmt, cmd, Len(cmd)) <> 0 Then
            DescribeError(ghdbc, ghstmt)
            Exit Sub
        Else
            While 1
                System.Windows.Forms.Application.DoEvents()
                retcode = SQLFetch(ghstmt)
                If retcode <> 0 Then
                    If retcode = 100 Then
                        'No More Data
                        Exit While
                    Else
                        'error
                        DescribeError(ghdbc, ghstmt)
                        Exit While
                    End If
                End If
                ' Columns 1 and 2 are read in turn for each fetched row: user_name first, then
                ' user_security.
                For i = 1 To 2
                    mydata.Value = New String(Chr(0), clear_len)
                    retcode = SQLGetData(ghstmt, i, 1, mydata.Value, 256, cbValue)
                    If retcode <> 0 Then
                        'Error
                        DescribeError(ghdbc, ghstmt)
                    End If
                    Select Case i
                        Case 1
                            vmodule_name = StripNullStrings(mydata.Value)
                            strGroupNames &= Trim(vmodule_name) & Chr(9)
                        Case 2
                            vmodule_name = StripNullStrings(mydata.Value)
                            ' Example: a user_security value starting with 'R' contributes 'R'
                            ' plus a Tab, so each permission entry is at most one character and
                            ' stays paired by position with the group name appended just before
                            ' it.
                            strPermissions &= Mid(vmodule_name, 1, 1) & Chr(9)
                    End Select
                Next
            End While
        End If
        retcode = SQLFreeStmt(ghstmt, 0)
    End Sub

    ''' <summary>
    ''' Adds a prototype_name row, with protoname 'Unnamed' and protoactive 'Y', for every key in
    ''' each def_ table that has no row yet for its link number. Link numbers 0 to 100 are tried in
    ''' turn. The Select Case maps each known number to a column prefix (voldcoretable), a def_
    ''' table suffix (vprooffile) and a user column, formed as the prefix plus userid or uid. Each
    ''' insert is its own statement, so a failure on one table is reported and the rest still run.
    ''' </summary>
    Public Sub prototype_name_populate()
        Dim vtable_num As New VB6.FixedLengthString(10)
        Dim vlinknum As Short
        Dim vtypeswitch As VB6.FixedLengthString
        Dim vprooffile As New VB6.FixedLengthString(30)
        Dim voldcoretable As New VB6.FixedLengthString(10)
        Dim vrtable As New VB6.FixedLengthString(10)
        vtypeswitch = New VB6.FixedLengthString(6)

        vlinknum = 0

        ' The loop runs 101 times, for vlinknum 0 through 100. Numbers with no case, such as 18,
        ' 23, 35 or 41, jump straight to nextnum and send nothing.
        Do Until vlinknum > 100
            vprooffile.Value = ""
            voldcoretable.Value = ""
            ' These values are reset on each pass so nothing carries over from the previous link
            ' number. vtypeswitch stays ' ' except for link numbers 4 and 22, which set it to '1'
            ' for protorowtype.
            vtypeswitch.Value = " "
            Select Case vlinknum
                Case 0
                    voldcoretable.Value = "core"
                    vprooffile.Value = "corebio"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 1
                    voldcoretable.Value = "name"
                    vprooffile.Value = "name"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 2
                    voldcoretable.Value = "addr"
                    vprooffile.Value = "address"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 3
                    voldcoretable.Value = "attr"
                    vprooffile.Value = "attribute"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 4
                    voldcoretable.Value = "rel"
                    vprooffile.Value = "relation"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                    vtypeswitch.Value = "1"
                Case 5
                    voldcoretable.Value = "gift"
                    vprooffile.Value = "gifts"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 6
                    voldcoretable.Value = "jobs"
                    vprooffile.Value = "jobs"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 7
                    voldcoretable.Value = "schl"
                    vprooffile.Value = "school"
                    vrtable.Value = RTrim(voldcoretable.Value) & "uid"
                Case 8
                    voldcoretable.Value = "dues"
                    vprooffile.Value = "dues"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 9
                    voldcoretable.Value = "comm"
                    vprooffile.Value = "comments"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 10
                    voldcoretable.Value = "donr"
                    vprooffile.Value = "donor"
                    vrtable.Value = RTrim(voldcoretable.Value) & "uid"
                Case 11
                    voldcoretable.Value = "act"
                    vprooffile.Value = "actions"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 12
                    voldcoretable.Value = "task"
                    vprooffile.Value = "tasks"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 13
                    voldcoretable.Value = "media"
                    vprooffile.Value = "media"
                    vrtable.Value = RTrim(voldcoretable.Value) & "uid"
                Case 14
                    voldcoretable.Value = "scrn"
                    vprooffile.Value = "screener"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 15
                    voldcoretable.Value = "rate"
                    vprooffile.Value = "rating"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 16
                    voldcoretable.Value = "plan"
                    vprooffile.Value = "plannedgifts"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 17
                    voldcoretable.Value = "death"
                    vprooffile.Value = "death"
                    vrtable.Value = RTrim(voldcoretable.Value) & "uid"
                Case 19
                    voldcoretable.Value = "fin"
                    vprooffile.Value = "finance"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 20
                    voldcoretable.Value = "demo"
                    vprooffile.Value = "demogrph"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 22
                    voldcoretable.Value = "corr"
                    vprooffile.Value = "correspondence"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                    vtypeswitch.Value = "1"
                Case 24
                    voldcoretable.Value = "recpt"
                    vprooffile.Value = "receipts"
                    vrtable.Value = RTrim(voldcoretable.Value) & "uid"
                Case 25
                    voldcoretable.Value = "nat"
                    vprooffile.Value = "national"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 26
                    voldcoretable.Value = "phn"
                    vprooffile.Value = "phone"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 27
                    voldcoretable.Value = "res"
                    vprooffile.Value = "research_source"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 28
                    voldcoretable.Value = "memb"
                    vprooffile.Value = "membership"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 29
                    voldcoretable.Value = "quid"
                    vprooffile.Value = "quidpro"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 30
                    voldcoretable.Value = "pgr"
                    vprooffile.Value = "pgrating"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 31
                    voldcoretable.Value = "sec"
                    vprooffile.Value = "securities"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 32
                    voldcoretable.Value = "gik"
                    vprooffile.Value = "giftinkind"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 33
                    voldcoretable.Value = "gsol"
                    vprooffile.Value = "solicitor"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 34
                    voldcoretable.Value = "hon"
                    vprooffile.Value = "honoree"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 37
                    voldcoretable.Value = "cred"
                    vprooffile.Value = "creditcard"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 38
                    voldcoretable.Value = "pay"
                    vprooffile.Value = "payments"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 39
                    voldcoretable.Value = "sub"
                    vprooffile.Value = "subscription"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 40
                    voldcoretable.Value = "ben"
                    vprooffile.Value = "benefits"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 42
                    voldcoretable.Value = "prop"
                    vprooffile.Value = "proposal"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 43
                    voldcoretable.Value = "srec"
                    vprooffile.Value = "serialreceipt"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 44
                    voldcoretable.Value = "spay"
                    vprooffile.Value = "serialreceipt_payment"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 69
                    voldcoretable.Value = "cbio"
                    vprooffile.Value = "custombio"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 70
                    voldcoretable.Value = "cprs"
                    vprooffile.Value = "customprospect"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 71
                    voldcoretable.Value = "sus"
                    vprooffile.Value = "sustainerpayments"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 21
                    voldcoretable.Value = "evnt"
                    vprooffile.Value = "event"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 51
                    voldcoretable.Value = "exp"
                    vprooffile.Value = "expenses"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 52
                    voldcoretable.Value = "actv"
                    vprooffile.Value = "activity"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 53
                    voldcoretable.Value = "att"
                    vprooffile.Value = "attendance"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 54
                    voldcoretable.Value = "guest"
                    vprooffile.Value = "event_guest"
                    vrtable.Value = RTrim(voldcoretable.Value) & "uid"
                Case 55
                    voldcoretable.Value = "item"
                    vprooffile.Value = "items"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 56
                    voldcoretable.Value = "reg"
                    vprooffile.Value = "registration"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 57
                    voldcoretable.Value = "gitem"
                    vprooffile.Value = "guest_items"
                    vrtable.Value = RTrim(voldcoretable.Value) & "uid"
                Case 58
                    voldcoretable.Value = "org"
                    vprooffile.Value = "organizer"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 59
                    voldcoretable.Value = "esol"
                    vprooffile.Value = "event_solicitor"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 60
                    voldcoretable.Value = "einc"
                    vprooffile.Value = "event_income"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 61
                    voldcoretable.Value = "rlvl"
                    vprooffile.Value = "registration_level"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 63
                    voldcoretable.Value = "benl"
                    vprooffile.Value = "benefitlevel"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 64
                    voldcoretable.Value = "subl"
                    vprooffile.Value = "subscriptionlevel"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 65
                    voldcoretable.Value = "card"
                    vprooffile.Value = "membershipcards"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 66
                    voldcoretable.Value = "eact"
                    vprooffile.Value = "event_actions"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 67
                    voldcoretable.Value = "spkr"
                    vprooffile.Value = "speaker"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 79
                    voldcoretable.Value = "cont"
                    vprooffile.Value = "contactinfo"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 81
                    voldcoretable.Value = "int"
                    vprooffile.Value = "internetaddress"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case 82
                    voldcoretable.Value = "cir"
                    vprooffile.Value = "circles"
                    vrtable.Value = RTrim(voldcoretable.Value) & "userid"
                Case Else
                    GoTo nextnum

            End Select
            If vprooffile.Value = " " Then
                'do nothing
            Else

                If vlinknum = 0 Then
                    cmd = "insert into prototype_name (protouserid, protoname, protolnkfil, protolnkkey, protoactive, protorowtype, prototable)" & vbLf
                    ' VB6.Format(vlinknum, "00") pads to two digits, so link 7 is written and
                    ' matched as '07' and link 42 as '42'. The same text in the NOT IN subquery is
                    ' what stops a re-run from inserting the same key twice for one link number.
                    cmd = cmd & "Select " & RTrim(vrtable.Value) & ", 'Unnamed','" & VB6.Format(vlinknum, "00") & "'," & vbLf
                    Select Case Form1.DefInstance.Option1(3).Checked
                        Case True
                            ' Only link 0 derives protorowtype per row from coretbltyp: 'C' gives
                            ' '1', 'F' gives '2', and anything else gives ' '. T-SQL uses CASE,
                            ' and Oracle uses DECODE on the trimmed value.
                            cmd = cmd & RTrim(voldcoretable.Value) & "key,'Y',case coretbltyp when  'C' then '1' when 'F' then '2' else ' ' end, 'p' " & vbLf
                        Case Else
                            cmd = cmd & RTrim(voldcoretable.Value) & "key,'Y',decode(trim(coretbltyp),'C','1','F','2',' '),'p'" & vbLf
                    End Select
                    ' vprooffile is concatenated without trimming. Its padding falls just before
                    ' the line feed, where SQL treats it as whitespace, so link 7 reads from
                    ' def_school.
                    cmd = cmd & " from def_" & vprooffile.Value & vbLf
                    cmd = cmd & " where " & RTrim(voldcoretable.Value) & "key not in "
                    cmd = cmd & "   (select protolnkkey from prototype_name where protolnkfil = '" & VB6.Format(vlinknum, "00") & "')"
                Else
                    ' Worked example for link 7: Select schluid, 'Unnamed', '07', schlkey, 'Y',
                    ' the vtypeswitch text and 'p' from def_school, keeping only schlkey values
                    ' not already stored as protolnkkey with protolnkfil '07'.
                    cmd = "insert into prototype_name (protouserid, protoname, protolnkfil, protolnkkey, protoactive, protorowtype,prototable)" & vbLf
                    cmd = cmd & "Select " & RTrim(vrtable.Value) & ", 'Unnamed','" & VB6.Format(vlinknum, "00") & "'," & vbLf
                    cmd = cmd & RTrim(voldcoretable.Value) & "key,'Y','" & vtypeswitch.Value & "','p' " & vbLf
                    cmd = cmd & " from def_" & vprooffile.Value & vbLf
                    cmd = cmd & " where " & RTrim(voldcoretable.Value) & "key not in "
                    cmd = cmd & "   (select protolnkkey from prototype_name where protolnkfil = '" & VB6.Format(vlinknum, "00") & "')"
                End If
                Application.DoEvents()

                If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                    DescribeError(ghdbc, ghstmt)
                End If
                retcode = SQLFreeStmt(ghstmt, 0)
            End If
nextnum:
            vlinknum = vlinknum + 1
        Loop


    End Sub

    ''' <summary>
    ''' Raises each user's next transaction numbers in userlist past the highest number that user
    ''' has already used. user_gtnum is checked against gifts.gifttrnum by giftcruser, and
    ''' user_dtnum against dues.duestrnum by duescruser. A counter is only ever raised, never
    ''' lowered. A checked mnuAllfix skips the step and logs it as disabled.
    ''' </summary>
    Public Sub Userlist_trnum_reset()
        If Form1.DefInstance.mnuAllfix.Checked = True Then
            PrintLine(fnum2, "Userlist Trasaction Number Reset DISABLED")
            Exit Sub
        End If
        Form1.DefInstance.lblStatus.Text = "Userlist Trasaction Number Reset  "    'give a visual cue that the script is running...
        PrintLine(fnum2, "Userlist Trasaction Number Reset  start - " & Now.ToString)
        ' Refresh repaints the form at once, so the status text appears before the batch runs.
        Form1.DefInstance.Refresh()
        Application.DoEvents()
        If Form1.DefInstance.Option1(3).Checked = True Then
            cmd = "declare    @trnum numeric(13,0)" & vbLf
            cmd = cmd + "declare    @user  varchar(30)" & vbLf
            cmd = cmd + "declare    @user_tnum numeric(13,0)" & vbLf
            cmd = cmd + "set nocount on" & vbLf
            ' SQL Server walks the users with a cursor: @@fetch_status -1 means the fetch went
            ' past the last row, and -2 means a fetched row no longer exists. set nocount on
            ' suppresses the row-count messages each statement would otherwise send back.
            cmd = cmd + "  Declare user_cursor cursor" & vbLf
            cmd = cmd + "    for select user_name from userlist" & vbLf
            cmd = cmd + "  open user_cursor" & vbLf
            cmd = cmd + "  fetch next from user_cursor into @user" & vbLf
            cmd = cmd + "  while (@@fetch_status <> -1) begin" & vbLf
            cmd = cmd + "    if (@@fetch_status <> -2) begin" & vbLf
            cmd = cmd + "      select @trnum = 1" & vbLf
            ' Example: a user whose gifts have gifttrnum 10 and 57 gets @trnum 58; with user_gtnum
            ' 40 the counter becomes 58, and with 60 it stays 60. A user with no gifts gets a null
            ' maximum, the comparison with user_gtnum is not true, and nothing changes. The <= 1
            ' guard skips a maximum of 0 or less.
            cmd = cmd + "      select @trnum = max(gifttrnum)+1 from gifts where giftcruser = @user" & vbLf
            cmd = cmd + "      if @trnum <= 1 goto skip_it_gift" & vbLf
            cmd = cmd + "      select @user_tnum = user_gtnum from userlist where user_name = @user" & vbLf
            cmd = cmd + "      if @user_tnum < @trnum begin" & vbLf
            cmd = cmd + "          update userlist set user_gtnum = @trnum where user_name = @user" & vbLf
            cmd = cmd + "      End" & vbLf
            cmd = cmd + "skip_it_gift:" & vbLf
            cmd = cmd + "      select @trnum = 1" & vbLf
            cmd = cmd + "      select @trnum = max(duestrnum)+1 from dues where duescruser = @user" & vbLf
            cmd = cmd + "      if @trnum <= 1 goto skip_it_dues" & vbLf
            cmd = cmd + "      select @user_tnum = user_dtnum from userlist where user_name = @user" & vbLf
            cmd = cmd + "      if @user_tnum < @trnum begin" & vbLf
            cmd = cmd + "          update userlist set user_dtnum = @trnum where user_name = @user" & vbLf
            cmd = cmd + "      End" & vbLf
            cmd = cmd + "skip_it_dues:" & vbLf
            cmd = cmd + "      fetch next from user_cursor into @user" & vbLf
            cmd = cmd + "      End" & vbLf
            cmd = cmd + "  End" & vbLf
            cmd = cmd + "  Close user_cursor" & vbLf
            cmd = cmd + "  deallocate user_cursor"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If

        Else

            cmd = "declare" & vbLf
            cmd = cmd + "    trnum#        number(13,0);" & vbLf
            cmd = cmd + "    trnumd#       number(13,0);" & vbLf
            cmd = cmd + "    user$         varchar2(30);" & vbLf
            cmd = cmd + "    user_tnum#    number(13,0);" & vbLf
            cmd = cmd + "    user_dtnum#   number(13,0);" & vbLf
            cmd = cmd + "    v_userlist    userlist%ROWTYPE;" & vbLf
            cmd = cmd + "    v_Dummy       integer;" & vbLf
            cmd = cmd + "begin" & vbLf

            cmd = cmd + "select min(user_name) into user$ from userlist;" & vbLf
            cmd = cmd + "while nvl(user$,' ') > ' ' loop" & vbLf
            cmd = cmd + "      trnum# := 1;" & vbLf
            ' The Oracle version walks user names with MIN above the current name and compares
            ' creators after rtrim on both sides, so trailing spaces in a char column do not
            ' prevent a match.
            cmd = cmd + "      select max(gifttrnum)+1 into trnum# from gifts where rtrim(giftcruser) = rtrim(user$);" & vbLf
            cmd = cmd + "      if trnum# <= 1 then goto skip_it_gift; end if;" & vbLf
            cmd = cmd + "      select user_gtnum into user_tnum# from userlist where user_name = user$;" & vbLf
            cmd = cmd + "      If user_tnum# < trnum# Then" & vbLf
            cmd = cmd + "         update userlist set  user_gtnum  = trnum# where user_name = user$;" & vbLf
            cmd = cmd + "      end if;" & vbLf

            cmd = cmd + "<<skip_it_gift>>" & vbLf
            cmd = cmd + "      trnumd#:= 1;" & vbLf
            cmd = cmd + "      select max(duestrnum)+1 into trnumd# from dues where rtrim(duescruser) = rtrim(user$);" & vbLf
            cmd = cmd + "      if trnumd# <= 1 then goto skip_it_dues; end if;" & vbLf
            cmd = cmd + "      select user_dtnum into user_dtnum# from userlist where user_name = user$;" & vbLf
            cmd = cmd + "      If user_dtnum# < trnumd# Then" & vbLf
            cmd = cmd + "         update userlist set  user_dtnum  = trnumd# where user_name = user$;" & vbLf
            cmd = cmd + "      end if;" & vbLf
            cmd = cmd + "<<skip_it_dues>>" & vbLf
            cmd = cmd + "      select min(user_name) into user$ from userlist where user_name > user$;" & vbLf
            cmd = cmd + "end LOOP;" & vbLf
            ' The block commits its own changes, and WHEN OTHERS THEN NULL absorbs any error
            ' raised inside it. SQLExecDirect then returns without an error, so DescribeError is
            ' not called for problems inside the loop.
            cmd = cmd + "COMMIT;" & vbLf
            cmd = cmd + "EXCEPTION  WHEN OTHERS THEN NULL;" & vbLf
            cmd = cmd + "end;"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
        End If

        PrintLine(fnum2, "Userlist Trasaction Number Reset  stop - " & Now.ToString)
        Form1.DefInstance.Refresh()
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Returns COUNT(*) of the named table as an Integer, read as text and converted with Val, or 0
    ''' when the statement cannot run. The duplicate checks call it right after rebuilding their
    ''' result tables. Like the other readers, it closes ghstmt at the end of the fetch loop.
    ''' </summary>
    Public Function get_value_of_count(ByRef tablename As String) As Integer
        Dim i As Short
        Dim mydata As New VB6.FixedLengthString(256)
        Dim cbValue As Integer
        Dim vmodule_name As String
        Dim clear_len As Short
        get_value_of_count = 0
        If Form1.DefInstance.Option1(3).Checked = True Then
            ' On SQL Server the count is wrapped in IF EXISTS on sysobjects, so a missing table is
            ' never selected from and the result stays 0. The Oracle branch counts directly.
            cmd = "IF  EXISTS (SELECT * FROM sysobjects WHERE id = OBJECT_ID(N'[dbo].[" & Trim(tablename) & "]') )" & vbLf
            cmd = cmd + "  select count(*) from " & Trim(tablename)
        Else
            cmd = "select count(*) from " & Trim(tablename)
        End If

        Application.DoEvents()

        If SQLExecDirect(ghstmt, cmd, Len(cmd)) <> 0 Then
            DescribeError(ghdbc, ghstmt)

            Exit Function
        Else
            While 1
                System.Windows.Forms.Application.DoEvents()
                retcode = SQLFetch(ghstmt)
                If retcode <> 0 Then
                    If retcode = 100 Then
                        'No More Data
                        Exit While
                    Else
                        'error
                        DescribeError(ghdbc, ghstmt)
                        Exit While
                    End If
                End If
                For i = 1 To 1
                    mydata.Value = New String(Chr(0), clear_len)
                    retcode = SQLGetData(ghstmt, i, 1, mydata.Value, 256, cbValue)
                    If retcode <> 0 Then
                        'Error
                        DescribeError(ghdbc, ghstmt)
                    End If
                    Select Case (i)
                        Case 1
                            vmodule_name = StripNullStrings(mydata.Value)
                            get_value_of_count = Val(Trim(vmodule_name))
                    End Select
                Next
            End While
        End If
        retcode = SQLFreeStmt(ghstmt, 0)
    End Function
    ''' <summary>
    ''' For each pledge-style gift (gifttype p, e, sp, mp, t or r with a positive giftplgkey),
    ''' recomputes six summary columns from the gifts that point at it through giftplgkey. Types y
    ''' and b give the count and sum of giftamount in giftcntpay and giftttlpay; type c fills
    ''' giftcntcrd and giftttlcrd; type w gives the count and sum of giftjntamt in giftcntwrt and
    ''' giftttlwrt.
    ''' </summary>
    Public Sub gifts_payment_totals()

        If Form1.mnuAllfix.Checked = True Then
            PrintLine(fnum2, "Gift Payment Totals DISABLED")
            Exit Sub
        End If
        Form1.lblStatus.Text = "Gift Payment Totals "    'give a visual cue that the script is running...
        PrintLine(fnum2, "Gift Payment Totals  start - " + Format(Now, "MMMM dd yyyy hh:mm"))
        Form1.DefInstance.Refresh()
        Application.DoEvents()

        If Form1.DefInstance.Option1(3).Checked = True Then
            cmd = "declare @giftkey   numeric(13,0)," & vbLf
            cmd = cmd + "   @count1     int,         @total1     money," & vbLf
            cmd = cmd + "   @count2     int,         @total2     money," & vbLf
            cmd = cmd + "   @count3     int,         @total3     money" & vbLf

            cmd = cmd + "   set nocount on" & vbLf
            cmd = cmd + "   select @giftkey = min(giftkey) from gifts where gifttype in ('p','e','sp','mp','t','r') and giftplgkey > 0 " & vbLf
            ' Example: gift 6001 with two 'y' rows of 50 and 25 and one 'c' row of 10 pointing at
            ' it ends with giftttlpay 75, giftcntpay 2, giftttlcrd 10, giftcntcrd 1, and 0 in both
            ' w columns. The 0 comes from SUM over no rows giving null, which isnull turns into 0.
            ' The walk goes on only while the current key is above 5000.
            cmd = cmd + "   while isnull(@giftkey,0) > 5000 begin" & vbLf
            cmd = cmd + "     select @count1= count(*), @total1=sum(giftamount) from gifts where giftplgkey = @giftkey and gifttype in ('y','b')" & vbLf
            cmd = cmd + "     select @count2= count(*), @total2=sum(giftamount) from gifts where giftplgkey = @giftkey and gifttype in ('c')" & vbLf
            cmd = cmd + "     select @count3= count(*), @total3=sum(giftjntamt) from gifts where giftplgkey = @giftkey and gifttype in ('w')" & vbLf
            cmd = cmd + "     update gifts set giftttlpay = isnull(@total1,0),giftcntpay = isnull(@count1,0)," & vbLf
            cmd = cmd + "       giftttlcrd = isnull(@total2,0),giftcntcrd = isnull(@count2,0)," & vbLf
            cmd = cmd + "       giftttlwrt = isnull(@total3,0),giftcntwrt = isnull(@count3,0)" & vbLf
            cmd = cmd + "       where giftkey = @giftkey" & vbLf
            cmd = cmd + "     select @giftkey = min(giftkey) from gifts where gifttype in ('p','e','sp','mp','t','r') and giftplgkey > 0 and giftkey > @giftkey" & vbLf
            cmd = cmd + "   End"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
        Else
            ' The Oracle block opens an explicit cursor over the qualifying gifts, updates each
            ' fetched key and exits on %NOTFOUND after the last fetch. The nested
            ' begin/declare/begin gives the cursor a declaration section inside a statement that
            ' starts with begin.
            cmd = "begin" & vbLf
            cmd = cmd + "declare v_giftkey   numeric(13,0);" & vbLf
            cmd = cmd + "  v_count1     integer;         v_total1     numeric(16,2);" & vbLf
            cmd = cmd + "  v_count2     integer;         v_total2     numeric(16,2);" & vbLf
            cmd = cmd + "  v_count3     integer;         v_total3     numeric(16,2);" & vbLf
            cmd = cmd + "CURSOR c_gifts IS" & vbLf
            cmd = cmd + "select giftkey from gifts where gifttype in ('p','e','sp','mp','t','r') and giftplgkey > 0;" & vbLf
            cmd = cmd + "begin" & vbLf
            cmd = cmd + "  OPEN c_gifts;" & vbLf
            cmd = cmd + "  Loop" & vbLf
            cmd = cmd + "    FETCH c_gifts INTO v_giftkey;" & vbLf
            cmd = cmd + "      EXIT WHEN c_gifts%NOTFOUND;" & vbLf
            cmd = cmd + "    select count(*), sum(giftamount) into v_count1, v_total1 from gifts where giftplgkey = v_giftkey and gifttype in ('y','b');" & vbLf
            cmd = cmd + "    select count(*), sum(giftamount) into v_count2, v_total2 from gifts where giftplgkey = v_giftkey and gifttype in ('c');" & vbLf
            cmd = cmd + "    select count(*), sum(giftjntamt) into v_count3, v_total3 from gifts where giftplgkey = v_giftkey and gifttype in ('w');" & vbLf
            cmd = cmd + "    update gifts set giftttlpay = nvl(v_total1,0),giftcntpay = nvl(v_count1,0)," & vbLf
            cmd = cmd + "                     giftttlcrd = nvl(v_total2,0),giftcntcrd = nvl(v_count2,0)," & vbLf
            cmd = cmd + "                     giftttlwrt = nvl(v_total3,0),giftcntwrt = nvl(v_count3,0)" & vbLf
            cmd = cmd + "        where giftkey = v_giftkey;" & vbLf
            cmd = cmd + "  END LOOP;" & vbLf
            cmd = cmd + "  CLOSE c_gifts;" & vbLf
            cmd = cmd + "end;" & vbLf
            cmd = cmd + "end;"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
        End If
        PrintLine(fnum2, "Gift Payment Totals  stop - " + Format(Now, "MMMM dd yyyy hh:mm"))
        Form1.DefInstance.Refresh()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The dues counterpart of gifts_payment_totals, with the same type groups and the same
    ''' pattern. It reads duesplgkey, duesamount and duesjntamt, and writes duesttlpay and
    ''' duescntpay plus the crd and wrt pairs. The mnuAllfix gate and the log lines follow the gift
    ''' routine.
    ''' </summary>
    Public Sub dues_payment_totals()

        If Form1.mnuAllfix.Checked = True Then
            PrintLine(fnum2, "Dues Payment Totals DISABLED")
            Exit Sub
        End If
        Form1.lblStatus.Text = "Dues Payment Totals "    'give a visual cue that the script is running...
        PrintLine(fnum2, "Dues Payment Totals  start - " + Format(Now, "MMMM dd yyyy hh:mm"))
        Form1.DefInstance.Refresh()
        Application.DoEvents()

        If Form1.DefInstance.Option1(3).Checked = True Then
            cmd = "declare @dueskey   numeric(13,0)," & vbLf
            cmd = cmd + "   @count1     int,         @total1     money," & vbLf
            cmd = cmd + "   @count2     int,         @total2     money," & vbLf
            cmd = cmd + "   @count3     int,         @total3     money" & vbLf

            cmd = cmd + "   set nocount on" & vbLf
            cmd = cmd + "   select @dueskey = min(dueskey) from dues where duestype in ('p','e','sp','mp','t','r') and duesplgkey > 0 " & vbLf
            ' As in the gift walk, this loop continues only while the current dueskey is above
            ' 5000, stepping to the smallest qualifying dueskey above the current one after each
            ' update.
            cmd = cmd + "   while isnull(@dueskey,0) > 5000 begin" & vbLf
            cmd = cmd + "     select @count1= count(*), @total1=sum(duesamount) from dues where duesplgkey = @dueskey and duestype in ('y','b')" & vbLf
            cmd = cmd + "     select @count2= count(*), @total2=sum(duesamount) from dues where duesplgkey = @dueskey and duestype in ('c')" & vbLf
            cmd = cmd + "     select @count3= count(*), @total3=sum(duesjntamt) from dues where duesplgkey = @dueskey and duestype in ('w')" & vbLf
            cmd = cmd + "     update dues set duesttlpay = isnull(@total1,0),duescntpay = isnull(@count1,0)," & vbLf
            cmd = cmd + "       duesttlcrd = isnull(@total2,0),duescntcrd = isnull(@count2,0)," & vbLf
            cmd = cmd + "       duesttlwrt = isnull(@total3,0),duescntwrt = isnull(@count3,0)" & vbLf
            cmd = cmd + "       where dueskey = @dueskey" & vbLf
            cmd = cmd + "     select @dueskey = min(dueskey) from dues where duestype in ('p','e','sp','mp','t','r') and duesplgkey > 0 and dueskey > @dueskey" & vbLf
            cmd = cmd + "   End"

            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
        Else
            cmd = "begin" & vbLf
            cmd = cmd + "declare v_dueskey   numeric(13,0);" & vbLf
            cmd = cmd + "  v_count1     integer;         v_total1     numeric(16,2);" & vbLf
            cmd = cmd + "  v_count2     integer;         v_total2     numeric(16,2);" & vbLf
            cmd = cmd + "  v_count3     integer;         v_total3     numeric(16,2);" & vbLf
            cmd = cmd + "CURSOR c_dues IS" & vbLf
            cmd = cmd + "select dueskey from dues where duestype in ('p','e','sp','mp','t','r') and duesplgkey > 0;" & vbLf
            cmd = cmd + "begin" & vbLf
            cmd = cmd + "  OPEN c_dues;" & vbLf
            cmd = cmd + "  Loop" & vbLf
            cmd = cmd + "    FETCH c_dues INTO v_dueskey;" & vbLf
            cmd = cmd + "      EXIT WHEN c_dues%NOTFOUND;" & vbLf
            cmd = cmd + "    select count(*), sum(duesamount) into v_count1, v_total1 from dues where duesplgkey = v_dueskey and duestype in ('y','b');" & vbLf
            cmd = cmd + "    select count(*), sum(duesamount) into v_count2, v_total2 from dues where duesplgkey = v_dueskey and duestype in ('c');" & vbLf
            cmd = cmd + "    select count(*), sum(duesjntamt) into v_count3, v_total3 from dues where duesplgkey = v_dueskey and duestype in ('w');" & vbLf
            cmd = cmd + "    update dues set duesttlpay = nvl(v_total1,0),duescntpay = nvl(v_count1,0)," & vbLf
            cmd = cmd + "                     duesttlcrd = nvl(v_total2,0),duescntcrd = nvl(v_count2,0)," & vbLf
            cmd = cmd + "                     duesttlwrt = nvl(v_total3,0),duescntwrt = nvl(v_count3,0)" & vbLf
            cmd = cmd + "        where dueskey = v_dueskey;" & vbLf
            cmd = cmd + "  END LOOP;" & vbLf
            cmd = cmd + "  CLOSE c_dues;" & vbLf
            cmd = cmd + "end;" & vbLf
            cmd = cmd + "end;"
            If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
        End If
        PrintLine(fnum2, "dues Payment Totals  stop - " + Format(Now, "MMMM dd yyyy hh:mm"))
        Form1.DefInstance.Refresh()
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Clamps the due day of February sustainer payments to 28. A row with susduemnth '02' and
    ''' susdueday '30' becomes '28', while a due day of '28', or any row for another month, is left
    ''' as it is. A second run matches nothing.
    ''' </summary>
    Public Sub update_sustainerpayments()
        'a sustainer paying on the 29th,30th or 31st of the month was being run more than once in the month.
        If Form1.DefInstance.mnuAllfix.Checked = True Then
            PrintLine(fnum2, "Update sustainerpayments Feb last day fix DISABLED")
            Exit Sub
        End If

        Form1.DefInstance.lblStatus.Text = "Update sustainerpayments Feb last day fix"    'give a visual cue that the script is running...
        PrintLine(fnum2, "Update sustainerpayments Feb last day fix start - " & Now.ToString)
        Application.DoEvents()        'enable processevents so your form is still interactive

        cmd = "update sustainerpayments set susdueday = '28' where susduemnth = '02' and susdueday in ('29','30','31')"

        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
            DescribeError(ghdbc, ghstmt)
        End If
        PrintLine(fnum2, "Update sustainerpayments Feb last day fix end - " & Now.ToString)
        Application.DoEvents()        'enable processevents so your form is still interactive

    End Sub


End Module
