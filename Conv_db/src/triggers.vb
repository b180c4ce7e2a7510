' Installs triggers, stored procedures, packages and sequences on a SQL Server or Oracle database
' over ODBC. Some statement text is built in code; the rest is read from script files and sent
' piece by piece. Scripts live in the triggers and trigorcl folders under homedir, so homedir must
' hold the base path before any file reader runs; trigger_def_orcl_special sets it from the
' application path. Nearly every statement follows the same steps on the shared handle ghstmt:
' SQLExecDirect, then DescribeError on a nonzero return, then SQLFreeStmt so the handle can take
' the next statement.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
''' <summary>
''' All members are Public at module level, so callers elsewhere in the project use them without
''' qualification and share the module fields below.
''' </summary>
Module triggers


    ''' <summary>
    ''' Shared line buffers. The routines that append to chHoldLine clear it when they end, so
    ''' the next one starts empty.
    ''' </summary>
    Public cInputline As String
    Public chHoldLine As String
    ''' <summary>
    ''' Base folder for the script folders, read by createtriggers, createtriggers_orcl and
    ''' create_packages. trigger_def_orcl_special overwrites it with the application path, minus any
    ''' trailing backslash.
    ''' </summary>
    Public homedir As String

    ''' <summary>
    ''' Drops and recreates ti_&lt;tablename&gt;, one SQL Server trigger for insert and update on a
    ''' lookup table. tablenum decides two things: which column joins the base table to inserted,
    ''' and whether a batch cascade to gifts (95) or dues (94) is appended. The trigger text is
    ''' built in cmd and sent as a single statement after the drop.
    ''' </summary>
    Sub createtriggers_lookupsSQL(ByRef tablename As String, ByRef tablenum As Short)

        ' VB errors are passed over so that the drop and the create are both attempted. Database
        ' failures show up only through the ODBC return codes checked after each send.
        On Error Resume Next
        ' Lets the form repaint and handle input, since callers may run this for many tables in a
        ' row.
        System.Windows.Forms.Application.DoEvents()

        cmd = ""
        ' The existing trigger is dropped first because create trigger fails when the name is
        ' already taken. The drop runs only when sysobjects holds a matching entry, so a first
        ' install does not fail here.
        cmd = cmd & "if exists (select * from sysobjects where id = object_id('ti_" & Trim(tablename) & "') and sysstat & 0xf = 8)" & vbLf
        cmd = cmd & "    drop trigger ti_" & Trim(tablename)

        ' Any nonzero return is treated as failure and passed to DescribeError with both the
        ' connection and the statement handle. The create below runs whatever the outcome.
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) Then
            DescribeError(ghdbc, ghstmt)

        End If

        ' Option 0 closes the cursor and discards pending results, so ghstmt is ready for the next
        ' SQLExecDirect. The module repeats this call after every send.
        retcode = ODBC32.SQLFreeStmt(ghstmt, 0)

        ' A single trigger serves both inserts and updates. The body tells them apart by looking
        ' at the deleted table.
        cmd = " create trigger ti_" & Trim(tablename) & " on " & Trim(tablename) & " for insert,update as" & vbLf
        cmd = cmd & " begin" & vbLf
        cmd = cmd & "    declare" & vbLf
        cmd = cmd & "       @numrows  int," & vbLf
        cmd = cmd & "       @numnull  int," & vbLf
        cmd = cmd & "       @errno    int," & vbLf
        cmd = cmd & "       @errmsg   varchar(255)," & vbLf
        cmd = cmd & "       @ugroup    char(1)," & vbLf
        cmd = cmd & "       @inserting char(1)" & vbLf
        ' Tables 94 and 95 need three more variables for the batch loop appended near the end.
        ' Other table numbers add nothing here.
        Select Case tablenum

            Case 95
                cmd = cmd & " declare" & vbLf
                cmd = cmd & "   @batch          char(10)," & vbLf
                cmd = cmd & "   @table_type     char(6)," & vbLf
                cmd = cmd & "   @dtable_type    char(6)" & vbLf
            Case 94

                cmd = cmd & " declare" & vbLf
                cmd = cmd & "   @batch          char(10)," & vbLf
                cmd = cmd & "   @table_type     char(6)," & vbLf
                cmd = cmd & "   @dtable_type    char(6)" & vbLf
        End Select
        cmd = cmd & ""
        ' @@rowcount is captured before any other statement resets it. A statement that touched no
        ' rows makes the trigger return at once.
        cmd = cmd & "    select  @numrows = @@rowcount" & vbLf
        cmd = cmd & "    if @numrows = 0 RETURN" & vbLf
        cmd = cmd & "    select @inserting = 'N'" & vbLf
        ' deleted is empty only on an insert, so @inserting becomes 'Y' for inserts and stays 'N'
        ' for updates. Example: an update of three rows leaves three rows in deleted, so the count
        ' is 3 and @inserting stays 'N'.
        cmd = cmd & "    if (select count(*) from deleted) = 0 select @inserting = 'Y'" & vbLf
        cmd = cmd & "    "

        ' getusergrp returns the group through an output parameter. It is read once and used by
        ' both branches below.
        cmd = cmd & "  exec getusergrp @ugroup output" & vbLf
        ' On insert only the group is filled in, and only where the new row holds a single space
        ' in table_ugrp. A row that already names a group keeps it.
        cmd = cmd & "  if @inserting = 'Y'  " & vbLf
        cmd = cmd & "    Update " & Trim(tablename) & " set" & vbLf
        cmd = cmd & "      table_ugrp = case when i1.table_ugrp = ' ' then @ugroup else i1.table_ugrp end" & vbLf
        cmd = cmd & "     from   inserted i1" & vbLf
        ' The join from inserted back to the base table uses table_val for table numbers 94, 95,
        ' 9910, 9984 and 8209, and table_code for every other number. The update branch repeats
        ' the same choice, and the two must name the same column.
        Select Case tablenum
            Case 94, 95, 9910, 9984, 8209
                cmd = cmd & "     Where " & Trim(tablename) & ".table_val = i1.table_val" & vbLf
            Case Else
                cmd = cmd & "     Where " & Trim(tablename) & ".table_code = i1.table_code" & vbLf
        End Select

        ' On update every touched row is stamped with the current date, the login name and the
        ' caller's group. The two mask columns get a default when they are zero or null.
        cmd = cmd & "  if @inserting = 'N'  " & vbLf
        cmd = cmd & "    Update " & Trim(tablename) & " set" & vbLf
        cmd = cmd & "      table_date = getdate()," & vbLf
        cmd = cmd & "      table_user = SUSER_SNAME()," & vbLf
        cmd = cmd & "      table_ugrp = @ugroup," & vbLf

        ' Upper-case groups A to Z (ASCII 65 to 90) each map to one bit of table_mgp1: A gives
        ' 2^25 and each later letter halves the value, down to Z at 2^0 = 1. Example: group 'C' is
        ' ASCII 67, so the mask becomes 8388608 = 2^23. A mask already above zero is kept. Any
        ' other group, lower case included, leaves a zero or null mask at 0.
        cmd = cmd & "      table_mgp1 = case" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp1,0)>0 then isnull(i1.table_mgp1,0)" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp1,0)=0 and ASCII(@ugroup)= 65 then 33554432" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp1,0)=0 and ASCII(@ugroup)= 66 then 16777216" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp1,0)=0 and ASCII(@ugroup)= 67 then 8388608" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp1,0)=0 and ASCII(@ugroup)= 68 then 4194304" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp1,0)=0 and ASCII(@ugroup)= 69 then 2097152" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp1,0)=0 and ASCII(@ugroup)= 70 then 1048576" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp1,0)=0 and ASCII(@ugroup)= 71 then 524288" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp1,0)=0 and ASCII(@ugroup)= 72 then 262144" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp1,0)=0 and ASCII(@ugroup)= 73 then 131072" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp1,0)=0 and ASCII(@ugroup)= 74 then 65536" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp1,0)=0 and ASCII(@ugroup)= 75 then 32768" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp1,0)=0 and ASCII(@ugroup)= 76 then 16384" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp1,0)=0 and ASCII(@ugroup)= 77 then 8192" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp1,0)=0 and ASCII(@ugroup)= 78 then 4096" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp1,0)=0 and ASCII(@ugroup)= 79 then 2048" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp1,0)=0 and ASCII(@ugroup)= 80 then 1024" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp1,0)=0 and ASCII(@ugroup)= 81 then 512" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp1,0)=0 and ASCII(@ugroup)= 82 then 256" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp1,0)=0 and ASCII(@ugroup)= 83 then 128" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp1,0)=0 and ASCII(@ugroup)= 84 then 64" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp1,0)=0 and ASCII(@ugroup)= 85 then 32" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp1,0)=0 and ASCII(@ugroup)= 86 then 16" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp1,0)=0 and ASCII(@ugroup)= 87 then 8" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp1,0)=0 and ASCII(@ugroup)= 88 then 4" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp1,0)=0 and ASCII(@ugroup)= 89 then 2" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp1,0)=0 and ASCII(@ugroup)= 90 then 1" & vbLf
        cmd = cmd & "          else 0 end," & vbLf

        ' Lower-case groups a to z (ASCII 97 to 122) fill table_mgp2 with the same halving
        ' pattern. Because the group is a single character, at most one of the two masks gets a
        ' nonzero default. Example: group 'b' is ASCII 98, so table_mgp2 becomes 16777216 = 2^24,
        ' while a zero table_mgp1 stays 0.
        cmd = cmd & "    table_mgp2 = case" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp2,0)>0 then isnull(i1.table_mgp2,0)" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp2,0)=0 and ASCII(@ugroup)= 97 then 33554432" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp2,0)=0 and ASCII(@ugroup)= 98 then 16777216" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp2,0)=0 and ASCII(@ugroup)= 99 then 8388608" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp2,0)=0 and ASCII(@ugroup)= 100 then 4194304" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp2,0)=0 and ASCII(@ugroup)= 101 then 2097152" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp2,0)=0 and ASCII(@ugroup)= 102 then 1048576" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp2,0)=0 and ASCII(@ugroup)= 103 then 524288" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp2,0)=0 and ASCII(@ugroup)= 104 then 262144" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp2,0)=0 and ASCII(@ugroup)= 105 then 131072" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp2,0)=0 and ASCII(@ugroup)= 106 then 65536" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp2,0)=0 and ASCII(@ugroup)= 107 then 32768" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp2,0)=0 and ASCII(@ugroup)= 108 then 16384" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp2,0)=0 and ASCII(@ugroup)= 109 then 8192" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp2,0)=0 and ASCII(@ugroup)= 110 then 4096" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp2,0)=0 and ASCII(@ugroup)= 111 then 2048" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp2,0)=0 and ASCII(@ugroup)= 112 then 1024" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp2,0)=0 and ASCII(@ugroup)= 113 then 512" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp2,0)=0 and ASCII(@ugroup)= 114 then 256" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp2,0)=0 and ASCII(@ugroup)= 115 then 128" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp2,0)=0 and ASCII(@ugroup)= 116 then 64" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp2,0)=0 and ASCII(@ugroup)= 117 then 32" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp2,0)=0 and ASCII(@ugroup)= 118 then 16" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp2,0)=0 and ASCII(@ugroup)= 119 then 8" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp2,0)=0 and ASCII(@ugroup)= 120 then 4" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp2,0)=0 and ASCII(@ugroup)= 121 then 2" & vbLf
        cmd = cmd & "          when isnull(i1.table_mgp2,0)=0 and ASCII(@ugroup)= 122 then 1" & vbLf
        cmd = cmd & "          else 0 end" & vbLf

        cmd = cmd & "     from   inserted i1" & vbLf
        ' Same key column rule as the insert branch, so both updates match rows the same way.
        Select Case tablenum
            Case 94, 95, 9910, 9984, 8209

                cmd = cmd & "     Where " & Trim(tablename) & ".table_val = i1.table_val" & vbLf
            Case Else
                cmd = cmd & "     Where " & Trim(tablename) & ".table_code = i1.table_code" & vbLf
        End Select
        ' Tables 95 and 94 also pass a change of table_type on to the gifts or dues rows of that
        ' batch.
        Select Case tablenum
            Case 95

                ' This block runs only on update. It walks the rows of inserted in ascending
                ' table_val order, each time taking the smallest value above the last, and stops
                ' when min returns null. When a row's table_type differs from its old value in
                ' deleted, every gifts row whose giftbatch equals that table_val gets giftbclose
                ' 'N' if the new type is 'open' and 'Y' otherwise. Example: a batch changed from
                ' 'open' to any other type marks all its gifts rows 'Y'.
                cmd = cmd & " if (select count(*) from deleted) > 0 begin /*  updating */" & vbLf
                cmd = cmd & "  select @batch = min(table_val) from inserted" & vbLf
                cmd = cmd & "  while @batch is not null begin" & vbLf
                cmd = cmd & "   select @table_type = table_type from inserted where table_val = @batch" & vbLf
                cmd = cmd & "   select @dtable_type = table_type from deleted where table_val = @batch" & vbLf
                cmd = cmd & "   if @table_type <> @dtable_type begin" & vbLf
                cmd = cmd & "     update gifts set giftbclose = case when @table_type = 'open' then 'N' else 'Y' end" & vbLf
                cmd = cmd & "       where giftbatch = @batch" & vbLf
                cmd = cmd & "   End" & vbLf
                cmd = cmd & "   select @batch = min(table_val) from inserted where table_val > @batch" & vbLf
                cmd = cmd & "  End" & vbLf
                cmd = cmd & " End" & vbLf

            Case 94
                ' Same walk as for table 95, applied to dues rows through duesbatch and
                ' duesbclose.
                cmd = cmd & " if (select count(*) from deleted) > 0 begin /*  updating */" & vbLf
                cmd = cmd & "  select @batch = min(table_val) from inserted" & vbLf
                cmd = cmd & "  while @batch is not null begin" & vbLf
                cmd = cmd & "   select @table_type = table_type from inserted where table_val = @batch" & vbLf
                cmd = cmd & "   select @dtable_type = table_type from deleted where table_val = @batch" & vbLf
                cmd = cmd & "   if @table_type <> @dtable_type begin" & vbLf
                cmd = cmd & "     update dues set duesbclose = case when @table_type = 'open' then 'N' else 'Y' end" & vbLf
                cmd = cmd & "       where duesbatch = @batch" & vbLf
                cmd = cmd & "   End" & vbLf
                cmd = cmd & "   select @batch = min(table_val) from inserted where table_val > @batch" & vbLf
                cmd = cmd & "  End" & vbLf
                cmd = cmd & " End" & vbLf

        End Select
        ' Ends the normal path of the trigger body.
        cmd = cmd & " Return" & vbLf
        cmd = cmd & " "

        cmd = cmd & "/*  Errors handling  */" & vbLf
        cmd = cmd & " error:" & vbLf
        cmd = cmd & "    raiserror @errno @errmsg" & vbLf
        cmd = cmd & "    Rollback transaction" & vbLf
        cmd = cmd & " End"

        ' The whole trigger is sent as one statement. If it fails, the table is left without a ti_
        ' trigger, because any existing one has already been dropped.
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) Then
            DescribeError(ghdbc, ghstmt)

        End If

        retcode = ODBC32.SQLFreeStmt(ghstmt, 0)


    End Sub
    ''' <summary>
    ''' Oracle counterpart of createtriggers_lookupsSQL. It builds a row-level before trigger that
    ''' edits :new directly instead of issuing updates against the table. Create or replace removes
    ''' the need for a separate drop. There is no On Error statement here, so a VB error raised
    ''' inside propagates to the caller.
    ''' </summary>
    Sub createtriggers_lookupsORA(ByRef tablename As String, ByRef tablenum As Short)

        System.Windows.Forms.Application.DoEvents()

        cmd = "create or replace trigger ti_" & Trim(tablename) & vbLf
        cmd = cmd & " before insert or update on " & Trim(tablename) & vbLf
        cmd = cmd & " for each row" & vbLf
        ' The PL/SQL declare block is added before begin, so the variables are local to each
        ' firing.
        cmd = cmd & " declare" & vbLf
        cmd = cmd & "    numrows          integer;" & vbLf
        cmd = cmd & "    integrity_error  exception;" & vbLf
        cmd = cmd & "    errno            integer;" & vbLf
        cmd = cmd & "    errmsg           char(200);" & vbLf
        cmd = cmd & "    "
        cmd = cmd & "begin" & vbLf
        cmd = cmd & ""

        cmd = cmd & " /* user defined area */" & vbLf
        ' Updates always take the current user, the group from getusergrp and sysdate. Inserts
        ' take a group only when table_ugrp is null or a single space, because nvl turns null into
        ' a space before the comparison.
        cmd = cmd & " If updating Then" & vbLf
        cmd = cmd & "  :new.table_user := user;" & vbLf
        cmd = cmd & "  :new.table_ugrp := getusergrp;" & vbLf
        cmd = cmd & "  :new.table_date := sysdate;" & vbLf
        cmd = cmd & " end if;" & vbLf
        cmd = cmd & " if inserting and nvl(:new.table_ugrp,' ')=' ' then :new.table_ugrp := getusergrp; end if;" & vbLf

        ' Same letter-to-bit mapping as the SQL Server trigger, but keyed on :new.table_ugrp after
        ' the assignments above, and applied on inserts as well as updates. The test is = 0, so a
        ' null mask is not filled. Example: an insert by group 'A' with table_mgp1 = 0 gets
        ' 33554432 = 2^25.
        cmd = cmd & " if :new.table_mgp1 = 0 then" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 65 then :new.table_mgp1 := 33554432; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 66 then :new.table_mgp1 := 16777216; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 67 then :new.table_mgp1 := 8388608; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 68 then :new.table_mgp1 := 4194304; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 69 then :new.table_mgp1 := 2097152; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 70 then :new.table_mgp1 := 1048576; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 71 then :new.table_mgp1 := 524288; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 72 then :new.table_mgp1 := 262144; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 73 then :new.table_mgp1 := 131072; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 74 then :new.table_mgp1 := 65536; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 75 then :new.table_mgp1 := 32768; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 76 then :new.table_mgp1 := 16384; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 77 then :new.table_mgp1 := 8192; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 78 then :new.table_mgp1 := 4096; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 79 then :new.table_mgp1 := 2048; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 80 then :new.table_mgp1 := 1024; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 81 then :new.table_mgp1 := 512; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 82 then :new.table_mgp1 := 256; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 83 then :new.table_mgp1 := 128; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 84 then :new.table_mgp1 := 64; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 85 then :new.table_mgp1 := 32; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 86 then :new.table_mgp1 := 16; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 87 then :new.table_mgp1 := 8; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 88 then :new.table_mgp1 := 4; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 89 then :new.table_mgp1 := 2; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 90 then :new.table_mgp1 := 1; end if;" & vbLf
        cmd = cmd & "       end if;" & vbLf

        ' table_mgp2 is keyed on the lower-case codes 97 to 122, as in the SQL Server trigger.
        cmd = cmd & " if :new.table_mgp2 = 0 then" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 97 then :new.table_mgp2 := 33554432; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 98 then :new.table_mgp2 := 16777216; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 99 then :new.table_mgp2 := 8388608; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 100 then :new.table_mgp2 := 4194304; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 101 then :new.table_mgp2 := 2097152; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 102 then :new.table_mgp2 := 1048576; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 103 then :new.table_mgp2 := 524288; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 104 then :new.table_mgp2 := 262144; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 105 then :new.table_mgp2 := 131072; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 106 then :new.table_mgp2 := 65536; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 107 then :new.table_mgp2 := 32768; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 108 then :new.table_mgp2 := 16384; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 109 then :new.table_mgp2 := 8192; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 110 then :new.table_mgp2 := 4096; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 111 then :new.table_mgp2 := 2048; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 112 then :new.table_mgp2 := 1024; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 113 then :new.table_mgp2 := 512; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 114 then :new.table_mgp2 := 256; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 115 then :new.table_mgp2 := 128; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 116 then :new.table_mgp2 := 64; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 117 then :new.table_mgp2 := 32; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 118 then :new.table_mgp2 := 16; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 119 then :new.table_mgp2 := 8; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 120 then :new.table_mgp2 := 4; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 121 then :new.table_mgp2 := 2; end if;" & vbLf
        cmd = cmd & " if ASCII(:new.table_ugrp)= 122 then :new.table_mgp2 := 1; end if;" & vbLf
        cmd = cmd & "       end if;" & vbLf
        cmd = cmd & ""
        ' For tables 95 and 94 a change of table_type is passed on to the gifts or dues rows whose
        ' batch column equals the row's table_val. On insert the :old values are null, so the <>
        ' test is not true and nothing is updated.
        Select Case tablenum
            Case 95

                cmd = cmd & "   if :new.table_type <> :old.table_type then" & vbLf
                cmd = cmd & "     if :new.table_type = 'open' then   " & vbLf
                cmd = cmd & "      update gifts set giftbclose = 'N' where giftbatch = :new.table_val;" & vbLf
                cmd = cmd & "     else" & vbLf
                cmd = cmd & "      update gifts set giftbclose = 'Y' where giftbatch = :new.table_val;" & vbLf
                cmd = cmd & "     end if;" & vbLf
                cmd = cmd & "   End if;" & vbLf

            Case 94
                cmd = cmd & "   if :new.table_type <> :old.table_type then" & vbLf
                cmd = cmd & "     if :new.table_type = 'open' then   " & vbLf
                cmd = cmd & "      update dues set duesbclose = 'N' where duesbatch = :new.table_val;" & vbLf
                cmd = cmd & "     else" & vbLf
                cmd = cmd & "      update dues set duesbclose = 'Y' where duesbatch = :new.table_val;" & vbLf
                cmd = cmd & "     end if;" & vbLf
                cmd = cmd & "   End if;" & vbLf

        End Select
        cmd = cmd & " /*  Errors handling */" & vbLf
        ' The exception section closes the PL/SQL block; the statement ends at the final end; with
        ' no slash line.
        cmd = cmd & " exception" & vbLf
        cmd = cmd & "    when integrity_error then" & vbLf
        cmd = cmd & "       raise_application_error(errno, errmsg);" & vbLf
        cmd = cmd & "       rollback;" & vbLf
        cmd = cmd & " end;"


        ' Sent as one statement. Failures are reported but do not stop the caller.
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) Then
            DescribeError(ghdbc, ghstmt)

        End If

        retcode = ODBC32.SQLFreeStmt(ghstmt, 0)


    End Sub
    ''' <summary>
    ''' Runs the SQL Server script homedir\triggers\NN.sql. ToString("##00") pads the number to at
    ''' least two digits: 7 gives 07, while 123 stays 123. Lines are gathered into holdline, and
    ''' each line starting with go sends what has been gathered as one batch.
    ''' </summary>
    Sub createtriggers(ByRef filenum As Short)

        Dim inputline, holdline, FName As String
        Dim fnum As Short

        FName = ""

        ' Resume Next is in force only around FileOpen so that its error can be checked. On Error
        ' GoTo 0 afterwards lets later errors propagate to the caller.
        On Error Resume Next
        holdline = ""
        System.Windows.Forms.Application.DoEvents()

        ' FreeFile returns an unused file number, so this file does not collide with others
        ' already open, such as fnum2.
        fnum = FreeFile
        FName = homedir & "\triggers\" & filenum.ToString("##00") & ".sql"

        FileOpen(fnum, FName, OpenMode.Input)

        ' Only error 76, the runtime's path-not-found code, gets a message box, showing the
        ' runtime's own text from ErrorToString. Any other open failure, including 53 for a
        ' missing file, leaves silently.
        If Err.Number > 0 Then


            If Err.Number = 76 Then
                MsgBox("File: " & Trim(FName) & " " & ErrorToString(Err.Number))
            End If

            Exit Sub
        End If

        On Error GoTo 0

        Dim select_case_var As String
        Do Until EOF(fnum)
            System.Windows.Forms.Application.DoEvents()
            inputline = ""
            inputline = LineInput(fnum)
            ' Blank lines are skipped completely, so they neither end a batch nor reach the
            ' server.
            If Trim(inputline) = "" Then GoTo NextInput

            ' Only the first two characters are compared, after lower-casing. 'GO', 'Go' and any
            ' other line whose first two letters are g and o end a batch. The go line itself is
            ' never sent.
            select_case_var = LCase(Mid(inputline, 1, 2))
            If select_case_var = "go" Then


                ' The batch is sent with its explicit length rather than as a null-terminated
                ' string.
                retcode = ODBC32.SQLExecDirect(ghstmt, holdline, Len(holdline))

                If retcode Then
                    DescribeError(ghdbc, ghstmt)

                End If

                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)

                ' Reset so that the next batch starts empty. No send follows the loop, so text
                ' after the last go line is never run.
                holdline = ""

            Else


                ' Each kept line is right-trimmed and joined with a line feed. The first batch
                ' therefore starts with a line feed, because holdline begins empty.
                holdline = RTrim(holdline) & vbLf & RTrim(inputline)

            End If
NextInput:
        Loop

        FileClose(fnum)

    End Sub
    ''' <summary>
    ''' Runs up to four Oracle scripts from homedir\trigorcl in a fixed order: NN.sql, then NNa.sql,
    ''' NNb.sql and NNc.sql. No separator lines are looked for, so each file is sent whole as one
    ''' statement. Example: filenum 5 tries 05.sql, 05a.sql, 05b.sql and 05c.sql.
    ''' </summary>
    Sub createtriggers_orcl(ByRef filenum As Short)

        Dim inputline, holdline, FName As String
        Dim fnum As Short
        Dim ifile As Short

        FName = ""

        holdline = ""

        For ifile = 1 To 4
            System.Windows.Forms.Application.DoEvents()

            ' Resume Next is re-armed on each pass because the On Error GoTo 0 below turns it off.
            ' That statement also clears Err, so each file's open is checked from zero.
            On Error Resume Next

            fnum = FreeFile
            Select Case ifile
                Case 1
                    FName = homedir & "\trigorcl\" & filenum.ToString("##00") & ".sql"
                Case 2
                    FName = homedir & "\trigorcl\" & filenum.ToString("##00") & "a.sql"
                Case 3
                    FName = homedir & "\trigorcl\" & filenum.ToString("##00") & "b.sql"
                Case 4
                    FName = homedir & "\trigorcl\" & filenum.ToString("##00") & "c.sql"
            End Select

            FileOpen(fnum, FName, OpenMode.Input)

            ' A missing file (error 53) skips on to the next suffix, and an On Error statement
            ' resets Err before the jump. Any other open error shows a message and abandons the
            ' remaining files.
            If Err.Number > 0 Then
                If Err.Number = 53 Then
                    On Error GoTo 0
                    GoTo nextfile
                Else
                    MsgBox(ErrorToString(Err.Number) & " on " & FName)
                End If
                Exit Sub
            End If

            On Error GoTo 0

            Do Until EOF(fnum)
                System.Windows.Forms.Application.DoEvents()
                inputline = ""
                inputline = LineInput(fnum)
                If Trim(inputline) = "" Then GoTo NextInput

                ' Lines are joined with line feeds and right-trimmed, exactly as in
                ' createtriggers, but with no go test.
                holdline = RTrim(holdline) & vbLf & RTrim(inputline)

NextInput:
            Loop

            FileClose(fnum)

            ' SQL_NTS tells the driver to measure the string itself. A file that holds only blank
            ' lines still sends an empty string.
            retcode = ODBC32.SQLExecDirect(ghstmt, holdline, SQL_NTS)

            If retcode Then
                DescribeError(ghdbc, ghstmt)

            End If

            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)

            ' Cleared so that the next file's text does not run on from this one.
            holdline = ""
nextfile:
        Next ifile
    End Sub
    ''' <summary>
    ''' Compiles the SQL Server script named by FName. It splits the script on go lines like
    ''' createtriggers, but uses the module fields cInputline and chHoldLine. go_number records
    ''' whether any go line was seen. If none was, the whole file is sent once after the loop. If at
    ''' least one was, any text after the last go is discarded by the final clear.
    ''' </summary>
    Sub create_stored_procedures(ByRef FName As String)

        Dim fnum As Short
        Dim go_number As Short

        On Error Resume Next
        ' Refresh repaints the label right away, before the file work keeps the form busy.
        Form1.DefInstance.lblStatus.text = "Compile " & Trim(LCase(FName))
        Form1.DefInstance.Refresh()

        go_number = 0

        System.Windows.Forms.Application.DoEvents()

        fnum = FreeFile
        FileOpen(fnum, FName, OpenMode.Input)

        ' Only error 76 gets a message. Any open failure leaves chHoldLine untouched, because the
        ' clear at the end is skipped.
        If Err.Number > 0 Then

            If Err.Number = 76 Then
                MsgBox("File: " & Trim(FName) & " " & ErrorToString(Err.Number))
            End If

            Exit Sub
        End If

        On Error GoTo 0
        Dim select_case_var As String
        Do Until EOF(fnum)
            System.Windows.Forms.Application.DoEvents()
            cInputline = ""
            cInputline = LineInput(fnum)
            If Trim(cInputline) = "" Then GoTo NextInput

            select_case_var = LCase(Mid(cInputline, 1, 2))
            If select_case_var = "go" Then


                retcode = ODBC32.SQLExecDirect(ghstmt, chHoldLine, Len(chHoldLine))

                If retcode Then
                    DescribeError(ghdbc, ghstmt)

                End If

                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)

                chHoldLine = ""
                ' Marks that the script used go separators, which switches off the single send
                ' after the loop.
                go_number = 1
            Else

                chHoldLine = RTrim(chHoldLine) & vbLf & RTrim(cInputline)

            End If
NextInput:
        Loop

        FileClose(fnum)

        ' The trimmed-text test keeps an all-blank script from sending an empty statement when no
        ' go line appeared.
        If go_number = 0 And Trim(chHoldLine) > "" Then

            retcode = ODBC32.SQLExecDirect(ghstmt, chHoldLine, Len(chHoldLine))

            If retcode Then
                DescribeError(ghdbc, ghstmt)

            End If

            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)

        End If
        ' Cleared on every path that reaches the end, so the next routine that appends to
        ' chHoldLine starts empty.
        chHoldLine = ""
    End Sub
    ''' <summary>
    ''' Runs an Oracle script file in which a line holding only a slash in the first column ends
    ''' each statement. Lines are gathered into the local cmd, and any text left after the last
    ''' slash is sent once after the loop.
    ''' </summary>
    Sub createscripts_oracle(ByRef filename As String)
        Dim holdline, cmd As String
        Dim run_statement, fnum As Short
        Dim FName As String
        On Error Resume Next
        cmd = ""
        run_statement = 0
        Form1.DefInstance.lblStatus.Text = "Execute " & Trim(filename)
        System.Windows.Forms.Application.DoEvents()

        fnum = FreeFile

        FName = Trim(filename)

        FileOpen(fnum, FName, OpenMode.Input)

        If Err.Number > 0 Then
            If Err.Number = 76 Then
                MsgBox("Can not find File: " & Trim(FName))
            End If

            Exit Sub
        End If

        On Error GoTo 0
        Dim select_case_var As String
        Do Until EOF(fnum)
            System.Windows.Forms.Application.DoEvents()
            holdline = ""
            holdline = LineInput(fnum)

            If Trim(holdline) = "" Then GoTo NextInput

            run_statement = 1

            ' Takes as many leading characters as the trimmed line has, so a slash matches only in
            ' the first column. Example: '/' gives '/'. But '  /' has a trimmed length of 1,
            ' yields ' ', and is kept as statement text.
            select_case_var = Mid(holdline, 1, Len(Trim(holdline)))

            If select_case_var = "/" Then
                ' A slash with nothing gathered is ignored, so two slashes in a row do not send an
                ' empty statement.
                If Len(cmd) = 0 Then GoTo NextInput
                ' Appends the line minus its last character. For a bare '/' that adds only an
                ' empty line, so the slash itself is never sent.
                cmd = RTrim(cmd) & vbLf & RTrim(Mid(holdline, 1, Len(holdline) - 1))
                retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
                If retcode Then
                    DescribeError(ghdbc, ghstmt)
                End If
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                cmd = ""
                ' run_statement marks that text has been gathered since the last send. The next
                ' non-blank line sets it again.
                run_statement = 0
            Else
                cmd = RTrim(cmd) & vbLf & RTrim(holdline)
            End If
NextInput:
        Loop

        FileClose(fnum)

        ' Text left without a closing slash is still sent once after the file closes, provided
        ' something was gathered.
        If run_statement = 1 And Len(cmd) > 0 Then

            retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))

            If retcode Then
                DescribeError(ghdbc, ghstmt)

            End If

            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)

        End If
    End Sub
    ''' <summary>
    ''' SQL Server counterpart of createscripts_oracle. Go lines end each batch, lines are joined
    ''' with CR LF rather than a bare line feed, and any text after the last go is sent once after
    ''' the loop.
    ''' </summary>
    Sub createscripts_sql(ByRef filename As String)
        Dim fnum As Short
        Dim cmd, holdline As String
        Dim run_statement As Short
        Dim FName As String
        On Error Resume Next
        cmd = ""
        Form1.DefInstance.lblStatus.Text = "Execute " & Trim(filename)
        System.Windows.Forms.Application.DoEvents()
        fnum = FreeFile
        FName = Trim(filename)
        FileOpen(fnum, FName, OpenMode.Input)

        If Err.Number > 0 Then

            ' The message names only the file, not the error. Other open failures leave silently.
            If Err.Number = 76 Then
                MsgBox("File: " & Trim(FName))
            End If

            Exit Sub
        End If

        On Error GoTo 0
        Dim select_case_var As String
        Do Until EOF(fnum)
            System.Windows.Forms.Application.DoEvents()
            holdline = ""
            holdline = LineInput(fnum)
            If Trim(holdline) = "" Then GoTo NextInput

            ' Set for every non-blank line, go lines included. The go branch then sets it back to
            ' 0 after sending.
            run_statement = 1

            select_case_var = LCase(Mid(holdline, 1, 2))
            If select_case_var = "go" Then


                retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))

                If retcode Then
                    DescribeError(ghdbc, ghstmt)

                End If

                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)

                cmd = ""
                run_statement = 0
            Else


                cmd = RTrim(cmd) & vbCrLf & RTrim(holdline)

            End If
NextInput:
        Loop

        FileClose(fnum)

        ' run_statement is 1 only when a non-go line followed the last go, or no go appeared at
        ' all. A file that ends with go sends nothing more here.
        If run_statement = 1 Then


            retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))

            If retcode Then
                DescribeError(ghdbc, ghstmt)

            End If

            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)

        End If
    End Sub
    ''' <summary>
    ''' Runs a package script in which either a go line or a line that is exactly '/' ends a
    ''' statement. Nothing is sent after the loop, so text after the last separator is not run. The
    ''' status label is repainted but its text is not changed.
    ''' </summary>
    Sub create_global_package(ByRef FName As String)

        Dim fnum As Short
        Dim inputline, cmd As String

        On Error Resume Next
        Form1.DefInstance.Refresh()

        cmd = ""
        System.Windows.Forms.Application.DoEvents()
        fnum = FreeFile
        FileOpen(fnum, FName, OpenMode.Input)

        If Err.Number > 0 Then

            If Err.Number = 76 Then
                MsgBox("File: " & Trim(FName))
            End If

            Exit Sub
        End If

        On Error GoTo 0
        Dim select_case_var As String
        Do Until EOF(fnum)
            System.Windows.Forms.Application.DoEvents()
            inputline = ""
            inputline = LineInput(fnum)
            If Trim(inputline) = "" Then GoTo NextInput

            select_case_var = LCase(Mid(inputline, 1, 2))
            ' The two-character prefix is compared, so a slash matches only when the line is that
            ' single character; '/ ' gives '/ ' and is kept as text. Example: 'GO' lower-cases to
            ' 'go' and sends what was gathered.
            If select_case_var = "go" OrElse select_case_var = "/" Then


                retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))

                If retcode Then
                    DescribeError(ghdbc, ghstmt)

                End If

                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)

                cmd = ""
            Else


                cmd = RTrim(cmd) & vbLf & RTrim(inputline)

            End If
NextInput:
        Loop

        FileClose(fnum)

    End Sub
    ''' <summary>
    ''' Sends homedir\trigorcl\NN_pkg.sql as one statement. The loop runs once, with iseq only ever
    ''' 0, and follows the same open, skip-if-missing and send steps as createtriggers_orcl.
    ''' Example: filenum 12 reads 12_pkg.sql.
    ''' </summary>
    Sub create_packages(ByRef filenum As Short)

        Dim inputline, holdline, FName As String
        Dim fnum, iseq As Short


        FName = ""
        holdline = ""

        For iseq = 0 To 0
            System.Windows.Forms.Application.DoEvents()

            On Error Resume Next
            fnum = FreeFile

            Select Case iseq
                Case 0
                    FName = homedir & "\trigorcl\" & filenum.ToString("##00") & "_pkg.sql"
            End Select

            FileOpen(fnum, FName, OpenMode.Input)
            ' A missing file (53) skips to the end of the loop without sending. Other open errors
            ' show a message and exit.
            If Err.Number > 0 Then
                If Err.Number = 53 Then
                    On Error GoTo 0
                    GoTo nextseq
                Else
                    MsgBox(ErrorToString(Err.Number) & " on " & FName)
                End If
                Exit Sub

            End If
            On Error GoTo 0


            Do Until EOF(fnum)
                System.Windows.Forms.Application.DoEvents()
                inputline = ""
                inputline = LineInput(fnum)
                If Trim(inputline) = "" Then GoTo NextInput

                holdline = RTrim(holdline) & vbLf & RTrim(inputline)
NextInput:
            Loop

            FileClose(fnum)


            ' The whole package file goes out as one null-terminated statement.
            retcode = ODBC32.SQLExecDirect(ghstmt, holdline, SQL_NTS)

            If retcode Then
                DescribeError(ghdbc, ghstmt)

            End If

            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)

            holdline = ""

nextseq:
        Next iseq
    End Sub
    ''' <summary>
    ''' Creates tb_audit_&lt;table&gt;, an Oracle before-insert row trigger on audit_&lt;table&gt;
    ''' that fills primarykey from seq_audit_&lt;table&gt;.nextval. The table comes from filenum
    ''' minus 300. Example: 305 gives case 5, so the trigger is tb_audit_gifts and it uses the
    ''' sequence seq_audit_gifts. An offset with no case, such as 18, 23 or a negative value, leaves
    ''' without doing anything. The sequence itself is not created here.
    ''' </summary>
    Sub trigger_audit_orcl(ByRef filenum As Short)


        ' VB errors, for example from writing to fnum2, are passed over so that the trigger is
        ' still attempted.
        On Error Resume Next

        Dim seq_name As String
        Dim tablename As String
        Dim holdline As String


        Select Case filenum - 300
            Case 0
                seq_name = "core"
                tablename = "corebio"
            Case 1
                seq_name = "name"
                tablename = "name"
            Case 2
                seq_name = "addr"
                tablename = "address"
            Case 3
                seq_name = "attr"
                tablename = "attribute"
            Case 4
                seq_name = "rel"
                tablename = "relation"
            Case 5
                seq_name = "gift"
                tablename = "gifts"
            Case 6
                seq_name = "jobs"
                tablename = "jobs"
            Case 7
                seq_name = "schl"
                tablename = "school"
            Case 8
                seq_name = "dues"
                tablename = "dues"
            Case 9
                seq_name = "comm"
                tablename = "comments"
            Case 10
                seq_name = "donr"
                tablename = "donor"
            Case 11
                seq_name = "act"
                tablename = "actions"
            Case 12
                seq_name = "task"
                tablename = "tasks"
            Case 13
                seq_name = "media"
                tablename = "media"
            Case 14
                seq_name = "scrn"
                tablename = "screener"
            Case 15
                seq_name = "rate"
                tablename = "rating"
            Case 16
                seq_name = "plan"
                tablename = "plannedgifts"
            Case 17
                seq_name = "death"
                tablename = "death"
            Case 19
                seq_name = "fin"
                tablename = "finance"
            Case 20
                seq_name = "demo"
                tablename = "demogrph"
            Case 22
                seq_name = "corr"
                tablename = "correspondence"
            Case 24
                seq_name = "recpt"
                tablename = "receipts"
            Case 25
                seq_name = "nat"
                tablename = "nationality"
            Case 26
                seq_name = "phn"
                tablename = "phone"
            Case 27
                seq_name = "res"
                tablename = "research_source"
            Case 28
                seq_name = "memb"
                tablename = "membership"
            Case 29
                seq_name = "quid"
                tablename = "quidpro"
            Case 30
                seq_name = "pgr"
                tablename = "pgrating"
            Case 31
                seq_name = "sec"
                tablename = "securities"
            Case 32
                seq_name = "gik"
                tablename = "giftinkind"
            Case 33
                seq_name = "gsol"
                tablename = "solicitor"
            Case 34
                seq_name = "hon"
                tablename = "honoree"
            Case 37
                seq_name = "cred"
                tablename = "creditcard"
            Case 38
                seq_name = "pay"
                tablename = "payments"
            Case 39
                seq_name = "sub"
                tablename = "subscription"
            Case 40
                seq_name = "ben"
                tablename = "benefits"
            Case 42
                seq_name = "prop"
                tablename = "proposal"
            Case 69
                seq_name = "cbio"
                tablename = "custombio"
            Case 70
                seq_name = "cprs"
                tablename = "customprospect"
            Case 71
                seq_name = "sus"
                tablename = "sustainerpayments"
            Case 21
                seq_name = "evnt"
                tablename = "event"
            Case 51
                seq_name = "exp"
                tablename = "expenses"
            Case 52
                seq_name = "actv"
                tablename = "activity"
            Case 53
                seq_name = "att"
                tablename = "attendance"
            Case 54
                seq_name = "guest"
                tablename = "event_guest"
            Case 55
                seq_name = "item"
                tablename = "items"
            Case 56
                seq_name = "reg"
                tablename = "registration"
            Case 57
                seq_name = "gitem"
                tablename = "guest_items"
            Case 58
                seq_name = "org"
                tablename = "organizer"
            Case 59
                seq_name = "esol"
                tablename = "event_solicitor"
            Case 60
                seq_name = "einc"
                tablename = "event_income"
            Case 61
                seq_name = "rlvl"
                tablename = "registration_level"
            Case 63
                seq_name = "benl"
                tablename = "benefitlevel"
            Case 64
                seq_name = "subl"
                tablename = "subscriptionlevel"
            Case 65
                seq_name = "card"
                tablename = "membershipcards"
            Case 66
                seq_name = "eact"
                tablename = "event_actions"
            Case 67
                seq_name = "spkr"
                tablename = "speaker"
            Case 79
                seq_name = "cont"
                tablename = "contactinfo"
            Case 81
                seq_name = "int"
                tablename = "internetaddress"
            Case 82
                seq_name = "cir"
                tablename = "circles"
            Case Else
                Exit Sub
        End Select

        Form1.DefInstance.lblStatus.text = "Create triggers for audit_" & Trim(tablename)

        ' Writes the same progress text as a line to the file open as fnum2.
        PrintLine(fnum2, "Create triggers for audit_" & Trim(tablename))
        System.Windows.Forms.Application.DoEvents()
        ' Create or replace lets the trigger be rebuilt without a drop step.
        cmd = "create or replace trigger tb_audit_" & Trim(tablename) & vbLf
        cmd = cmd & "  before insert on audit_" & Trim(tablename) & vbLf
        cmd = cmd & "  for each row" & vbLf
        cmd = cmd & "begin" & vbLf
        cmd = cmd & "If inserting Then" & vbLf
        ' The select and the into are joined by spaces rather than a line break, so the fragment
        ' reads select seq_audit_<table>.nextval into :new.primarykey from dual.
        cmd = cmd & "  select seq_audit_" & Trim(tablename) & ".nextval"
        cmd = cmd & "    into :new.primarykey from dual;" & vbLf
        cmd = cmd & "end if;" & vbLf
        cmd = cmd & "end;"

        ' Sent with its explicit length. A failure is reported, and the sub then frees the handle
        ' as usual.
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))

        If retcode Then
            DescribeError(ghdbc, ghstmt)

        End If

        retcode = ODBC32.SQLFreeStmt(ghstmt, 0)

        holdline = ""

    End Sub
    ''' <summary>
    ''' Creates tb_def_&lt;table&gt;, an Oracle before insert or delete row trigger on
    ''' def_&lt;table&gt;. filenum picks the table directly, with the same numbering as
    ''' trigger_audit_orcl but without the 300 offset; 0 has no case here, and 25 names national.
    ''' seq_name supplies the prefix of the key column, which takes the value from
    ''' seq_def_&lt;table&gt; on insert and ties the row to prototype_name on delete.
    ''' </summary>
    Sub trigger_def_orcl(ByRef filenum As Short)


        On Error Resume Next
        Dim seq_name As String
        Dim tablename As String
        Dim holdline As String


        Select Case filenum

            Case 1
                seq_name = "name"
                tablename = "name"
            Case 2
                seq_name = "addr"
                tablename = "address"
            Case 3
                seq_name = "attr"
                tablename = "attribute"
            Case 4
                seq_name = "rel"
                tablename = "relation"
            Case 5
                seq_name = "gift"
                tablename = "gifts"
            Case 6
                seq_name = "jobs"
                tablename = "jobs"
            Case 7
                seq_name = "schl"
                tablename = "school"
            Case 8
                seq_name = "dues"
                tablename = "dues"
            Case 9
                seq_name = "comm"
                tablename = "comments"
            Case 10
                seq_name = "donr"
                tablename = "donor"
            Case 11
                seq_name = "act"
                tablename = "actions"
            Case 12
                seq_name = "task"
                tablename = "tasks"
            Case 13
                seq_name = "media"
                tablename = "media"
            Case 14
                seq_name = "scrn"
                tablename = "screener"
            Case 15
                seq_name = "rate"
                tablename = "rating"
            Case 16
                seq_name = "plan"
                tablename = "plannedgifts"
            Case 17
                seq_name = "death"
                tablename = "death"
            Case 19
                seq_name = "fin"
                tablename = "finance"
            Case 20
                seq_name = "demo"
                tablename = "demogrph"
            Case 22
                seq_name = "corr"
                tablename = "correspondence"
            Case 24
                seq_name = "recpt"
                tablename = "receipts"
            Case 25
                seq_name = "nat"
                tablename = "national"
            Case 26
                seq_name = "phn"
                tablename = "phone"
            Case 27
                seq_name = "res"
                tablename = "research_source"
            Case 28
                seq_name = "memb"
                tablename = "membership"
            Case 29
                seq_name = "quid"
                tablename = "quidpro"
            Case 30
                seq_name = "pgr"
                tablename = "pgrating"
            Case 31
                seq_name = "sec"
                tablename = "securities"
            Case 32
                seq_name = "gik"
                tablename = "giftinkind"
            Case 33
                seq_name = "gsol"
                tablename = "solicitor"
            Case 34
                seq_name = "hon"
                tablename = "honoree"
            Case 37
                seq_name = "cred"
                tablename = "creditcard"
            Case 38
                seq_name = "pay"
                tablename = "payments"
            Case 39
                seq_name = "sub"
                tablename = "subscription"
            Case 40
                seq_name = "ben"
                tablename = "benefits"
            Case 42
                seq_name = "prop"
                tablename = "proposal"
            Case 69
                seq_name = "cbio"
                tablename = "custombio"
            Case 70
                seq_name = "cprs"
                tablename = "customprospect"
            Case 71
                seq_name = "sus"
                tablename = "sustainerpayments"
            Case 21
                seq_name = "evnt"
                tablename = "event"
            Case 51
                seq_name = "exp"
                tablename = "expenses"
            Case 52
                seq_name = "actv"
                tablename = "activity"
            Case 53
                seq_name = "att"
                tablename = "attendance"
            Case 54
                seq_name = "guest"
                tablename = "event_guest"
            Case 55
                seq_name = "item"
                tablename = "items"
            Case 56
                seq_name = "reg"
                tablename = "registration"
            Case 57
                seq_name = "gitem"
                tablename = "guest_items"
            Case 58
                seq_name = "org"
                tablename = "organizer"
            Case 59
                seq_name = "esol"
                tablename = "event_solicitor"
            Case 60
                seq_name = "einc"
                tablename = "event_income"
            Case 61
                seq_name = "rlvl"
                tablename = "registration_level"
            Case 63
                seq_name = "benl"
                tablename = "benefitlevel"
            Case 64
                seq_name = "subl"
                tablename = "subscriptionlevel"
            Case 65
                seq_name = "card"
                tablename = "membershipcards"
            Case 66
                seq_name = "eact"
                tablename = "event_actions"
            Case 67
                seq_name = "spkr"
                tablename = "speaker"
            Case 79
                seq_name = "cont"
                tablename = "contactinfo"
            Case 81
                seq_name = "int"
                tablename = "internetaddress"
            Case 82
                seq_name = "cir"
                tablename = "circles"
            Case Else
                Exit Sub
        End Select
        ' Only table 79 gets its sequence built here. create_sequence receives def_contactinfo, so
        ' it reads max(contkey) from def_contactinfo and creates seq_def_contactinfo, the same
        ' name the trigger below uses.
        If filenum = 79 Then
            create_sequence(filenum, seq_name, "def_" & tablename)
        End If

        Form1.DefInstance.lblStatus.text = "Create triggers for def_" & Trim(tablename)

        PrintLine(fnum2, "Create triggers for def_" & Trim(tablename))
        System.Windows.Forms.Application.DoEvents()
        ' Example for filenum 2: inserts into def_address take addrkey from
        ' seq_def_address.nextval, and deleting a def_address row deletes the prototype_name rows
        ' with protolnkfil '02' and protolnkkey equal to the old addrkey.
        cmd = "create or replace trigger tb_def_" & Trim(tablename) & vbLf
        cmd = cmd & "  before insert or delete on def_" & Trim(tablename) & vbLf
        cmd = cmd & "  for each row" & vbLf
        cmd = cmd & "begin" & vbLf
        cmd = cmd & "If inserting Then" & vbLf
        cmd = cmd & "  select seq_def_" & Trim(tablename) & ".nextval"
        cmd = cmd & "    into :new." & Trim(seq_name) & "key from dual;" & vbLf
        cmd = cmd & "end if;" & vbLf
        cmd = cmd & "If deleting Then" & vbLf
        ' Format with "00" pads the number to two digits, so filenum 5 is compared as '05'.
        cmd = cmd & " delete prototype_name where protolnkfil = '" & VB6.Format(filenum, "00") & "' AND "
        cmd = cmd & " protolnkkey = :old." & Trim(seq_name) & "key;" & vbLf
        cmd = cmd & "end if;" & vbLf
        cmd = cmd & "end;"



        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))

        If retcode Then
            DescribeError(ghdbc, ghstmt)

        End If

        retcode = ODBC32.SQLFreeStmt(ghstmt, 0)

        holdline = ""
    End Sub
    ''' <summary>
    ''' Sends homedir\trigorcl\def_NN.sql as one statement, joined with CR LF in chHoldLine. It
    ''' first resets the module homedir from the application path, which also changes the base
    ''' folder for every other script reader in the module. Example: filenum 5 reads
    ''' trigorcl\def_05.sql.
    ''' </summary>
    Sub trigger_def_orcl_special(ByRef filenum As Short)

        Dim inputline As String
        Dim TRIGFILE As Short
        Dim pcstart As Short
        Dim FName As String

        FName = ""

        On Error Resume Next
        homedir = VB6.GetPath
        pcstart = Len(homedir)

        ' A path ending in a backslash, such as C:\app\, has that last character turned into a
        ' space. Trim then leaves C:\app, so folder names can be appended with a leading
        ' backslash.
        If Mid(homedir, pcstart, 1) = "\" Then Mid(homedir, pcstart, 1) = " "

        homedir = Trim(homedir)



        TRIGFILE = FreeFile

        FName = Trim(homedir) & "\trigorcl\def_" & VB6.Format(filenum, "00") & ".sql"

        FileOpen(TRIGFILE, FName, OpenMode.Input)

        ' A missing file (53) exits quietly. Any other open error shows the runtime's message with
        ' the file name.
        If Err.Number > 0 Then
            If Err.Number = 53 Then
                On Error GoTo 0
                Exit Sub
            Else
                MsgBox(ErrorToString(Err.Number) & " on " & FName)
            End If
            Exit Sub
        End If

        ' The label text comes from the list entry at Membership.index, not from filenum.
        Form1.DefInstance.lblStatus.text = "Create triggers for def_" & Trim(VB6.GetItemString(Form1.lstTablename, Membership.index))

        PrintLine(fnum2, "Create triggers for def_" & Trim(VB6.GetItemString(Form1.lstTablename, Membership.index)))
        System.Windows.Forms.Application.DoEvents()

        On Error GoTo 0
        Do Until EOF(TRIGFILE)
            System.Windows.Forms.Application.DoEvents()
            inputline = ""
            inputline = LineInput(TRIGFILE)
            If Trim(inputline) = "" Then GoTo NextInput

            ' All non-blank lines are joined with CR LF, and no separator lines are looked for, so
            ' the file must hold exactly one statement.
            chHoldLine = RTrim(chHoldLine) & vbCrLf & RTrim(inputline)
NextInput:
        Loop

        FileClose(TRIGFILE)

        ' The whole file is sent with its explicit length. The clear afterwards leaves chHoldLine
        ' empty for the next routine.
        retcode = ODBC32.SQLExecDirect(ghstmt, chHoldLine, Len(chHoldLine))

        If retcode Then
            DescribeError(ghdbc, ghstmt)

        End If

        retcode = ODBC32.SQLFreeStmt(ghstmt, 0)

        chHoldLine = ""
    End Sub
    ''' <summary>
    ''' SQL Server counterpart of the delete part of trigger_def_orcl. It drops td_def_&lt;table&gt;
    ''' if present, then creates a delete trigger on def_&lt;table&gt; that removes the linked
    ''' prototype_name rows. Key values are not assigned here. Example: filenum 8 gives trigger
    ''' td_def_dues, protolnkfil '08' and protolnkkey matched to d1.dueskey.
    ''' </summary>
    Sub trigger_def_SQL(ByRef filenum As Short)
        On Error Resume Next

        Dim tablename, nametable As String
        Select Case filenum

            Case 1
                nametable = "name"
                tablename = "name"
            Case 2
                nametable = "addr"
                tablename = "address"
            Case 3
                nametable = "attr"
                tablename = "attribute"
            Case 4
                nametable = "rel"
                tablename = "relation"
            Case 5
                nametable = "gift"
                tablename = "gifts"
            Case 6
                nametable = "jobs"
                tablename = "jobs"
            Case 7
                nametable = "schl"
                tablename = "school"
            Case 8
                nametable = "dues"
                tablename = "dues"
            Case 9
                nametable = "comm"
                tablename = "comments"
            Case 10
                nametable = "donr"
                tablename = "donor"
            Case 11
                nametable = "act"
                tablename = "actions"
            Case 12
                nametable = "task"
                tablename = "tasks"
            Case 13
                nametable = "media"
                tablename = "media"
            Case 14
                nametable = "scrn"
                tablename = "screener"
            Case 15
                nametable = "rate"
                tablename = "rating"
            Case 16
                nametable = "plan"
                tablename = "plannedgifts"
            Case 17
                nametable = "death"
                tablename = "death"
            Case 19
                nametable = "fin"
                tablename = "finance"
            Case 20
                nametable = "demo"
                tablename = "demogrph"
            Case 22
                nametable = "corr"
                tablename = "correspondence"
            Case 24
                nametable = "recpt"
                tablename = "receipts"
            Case 25
                nametable = "nat"
                tablename = "national"
            Case 26
                nametable = "phn"
                tablename = "phone"
            Case 27
                nametable = "res"
                tablename = "research_source"
            Case 28
                nametable = "memb"
                tablename = "membership"
            Case 29
                nametable = "quid"
                tablename = "quidpro"
            Case 30
                nametable = "pgr"
                tablename = "pgrating"
            Case 31
                nametable = "sec"
                tablename = "securities"
            Case 32
                nametable = "gik"
                tablename = "giftinkind"
            Case 33
                nametable = "gsol"
                tablename = "solicitor"
            Case 34
                nametable = "hon"
                tablename = "honoree"
            Case 37
                nametable = "cred"
                tablename = "creditcard"
            Case 38
                nametable = "pay"
                tablename = "payments"
            Case 39
                nametable = "sub"
                tablename = "subscription"
            Case 40
                nametable = "ben"
                tablename = "benefits"
            Case 42
                nametable = "prop"
                tablename = "proposal"
            Case 69
                nametable = "cbio"
                tablename = "custombio"
            Case 70
                nametable = "cprs"
                tablename = "customprospect"
            Case 71
                nametable = "sus"
                tablename = "sustainerpayments"
            Case 21
                nametable = "evnt"
                tablename = "event"
            Case 51
                nametable = "exp"
                tablename = "expenses"
            Case 52
                nametable = "actv"
                tablename = "activity"
            Case 53
                nametable = "att"
                tablename = "attendance"
            Case 54
                nametable = "guest"
                tablename = "event_guest"
            Case 55
                nametable = "item"
                tablename = "items"
            Case 56
                nametable = "reg"
                tablename = "registration"
            Case 57
                nametable = "gitem"
                tablename = "guest_items"
            Case 58
                nametable = "org"
                tablename = "organizer"
            Case 59
                nametable = "esol"
                tablename = "event_solicitor"
            Case 60
                nametable = "einc"
                tablename = "event_income"
            Case 61
                nametable = "rlvl"
                tablename = "registration_level"
            Case 63
                nametable = "benl"
                tablename = "benefitlevel"
            Case 64
                nametable = "subl"
                tablename = "subscriptionlevel"
            Case 65
                nametable = "card"
                tablename = "membershipcards"
            Case 66
                nametable = "eact"
                tablename = "event_actions"
            Case 67
                nametable = "spkr"
                tablename = "speaker"
            Case 79
                nametable = "cont"
                tablename = "contactinfo"
            Case 81
                nametable = "int"
                tablename = "internetaddress"
            Case 82
                nametable = "cir"
                tablename = "circles"
            Case Else
                Exit Sub
        End Select

        Form1.DefInstance.lblStatus.text = "Create triggers for def_" & Trim(tablename)

        PrintLine(fnum2, "Create triggers for def_" & Trim(tablename))
        System.Windows.Forms.Application.DoEvents()

        ' The existing trigger is dropped first, because create trigger fails when the name is
        ' already taken.
        cmd = "if exists (select * from sysobjects where id = object_id('dbo.td_def_" & Trim(tablename) & "') and sysstat & 0xf = 8)" & vbLf
        cmd = cmd & "    drop trigger dbo.td_def_" & Trim(tablename)
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) Then
            DescribeError(ghdbc, ghstmt)
        End If
        retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
        cmd = "create trigger td_def_" & Trim(tablename) & " on def_" & Trim(tablename) & " for delete as" & vbLf
        cmd = cmd & "begin" & vbLf
        cmd = cmd & "    declare" & vbLf
        cmd = cmd & "       @numrows  int," & vbLf
        cmd = cmd & "       @numnull  int," & vbLf
        cmd = cmd & "       @errno    int," & vbLf
        cmd = cmd & "       @errmsg   varchar(255)" & vbLf
        cmd = cmd & "    select  @numrows = @@rowcount" & vbLf
        ' Leaves at once when the delete removed no rows, before any statement resets @@rowcount.
        cmd = cmd & "    if @numrows = 0    return" & vbLf
        ' The delete joins prototype_name with deleted, so a single statement covers every removed
        ' row. Example: table 25 matches protolnkfil '25' against d1.natkey.
        cmd = cmd & " delete prototype_name from deleted d1 "
        cmd = cmd & " where protolnkfil = '" & VB6.Format(filenum, "00") & "' AND "
        cmd = cmd & " protolnkkey = d1." & Trim(nametable) & "key" & vbLf


        cmd = cmd & "  Return" & vbLf
        cmd = cmd & "error:" & vbLf
        cmd = cmd & "    raiserror @errno @errmsg" & vbLf
        cmd = cmd & "    rollback transaction" & vbLf
        cmd = cmd & "End"

        ' A failed create leaves def_<table> without its delete trigger, because the drop has
        ' already run.
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) Then
            DescribeError(ghdbc, ghstmt)

        End If

        retcode = ODBC32.SQLFreeStmt(ghstmt, 0)

    End Sub
    ''' <summary>
    ''' Runs homedir\triggers\def_NN.sql, split on go lines like createtriggers, with chHoldLine as
    ''' the buffer. The path comes from a local fixed-length homedir that hides the module field, so
    ''' the shared homedir is left unchanged, unlike in trigger_def_orcl_special.
    ''' </summary>
    Sub trigger_def_SQL_special(ByRef filenum As Short)
        On Error Resume Next

        Dim TRIGFILE As Short
        Dim FName, inputline As String
        FName = ""

        Dim pcstart As Short
        Dim select_case_var As String


        ' Assigning Value pads it with spaces to 255 characters. The Trim below removes that
        ' padding before the folder name is appended.
        Dim homedir As New VB6.FixedLengthString(255)

        homedir.Value = VB6.GetPath
        pcstart = Len(homedir.Value)

        If Mid(homedir.Value, pcstart, 1) = "\" Then Mid(homedir.Value, pcstart, 1) = " "

        homedir.Value = Trim(homedir.Value)

        TRIGFILE = FreeFile

        FName = Trim(homedir.Value) & "\triggers\def_" & VB6.Format(filenum, "00") & ".sql"

        FileOpen(TRIGFILE, FName, OpenMode.Input)

        ' Only error 76 gets a message, and it shows just the file name. Other open errors, a
        ' missing file included, exit silently.
        If Err.Number > 0 Then

            If Err.Number = 76 Then
                MsgBox("File: " & Trim(FName))
            End If

            Exit Sub
        End If

        Form1.DefInstance.lblStatus.text = "Create triggers for def_" & Trim(VB6.GetItemString(Form1.lstTablename, Membership.index))

        PrintLine(fnum2, "Create triggers for def_" & Trim(VB6.GetItemString(Form1.lstTablename, Membership.index)))
        System.Windows.Forms.Application.DoEvents()
        On Error GoTo 0
        Do Until EOF(TRIGFILE)
            System.Windows.Forms.Application.DoEvents()
            inputline = ""
            inputline = LineInput(TRIGFILE)
            If Trim(inputline) = "" Then GoTo NextInput

            select_case_var = LCase(Mid(inputline, 1, 2))
            ' Same two-character go test as createtriggers, so the go line is never sent.
            If select_case_var = "go" Then


                retcode = ODBC32.SQLExecDirect(ghstmt, chHoldLine, Len(chHoldLine))

                If retcode Then
                    DescribeError(ghdbc, ghstmt)

                End If

                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)

                chHoldLine = ""

            Else

                chHoldLine = RTrim(chHoldLine) & vbCrLf & RTrim(inputline)

            End If
NextInput:
        Loop

        FileClose(TRIGFILE)
        ' Text after the last go line is dropped here rather than sent.
        chHoldLine = ""

    End Sub
    ''' <summary>
    ''' Recreates an Oracle sequence so that it starts just past the highest key already in the
    ''' table, never below 5001. It reads max(&lt;prefix&gt;key)+1, drops seq_&lt;tablename&gt;,
    ''' then creates it with increment 1 and maxvalue 9999999999999. Example: a highest key of 7200
    ''' gives start with 7201, while a highest key of 40 or an empty table gives 5001.
    ''' </summary>
    Sub create_sequence(ByRef filenum As Short, ByRef tableprefix As String, ByRef tablename As String)

        Dim SqlType As Short
        Dim nextkey As Integer
        Dim precision As Integer
        Dim valuelen As Short
        Dim f_value As New VB6.FixedLengthString(256)
        ' tableprefix is not trimmed, so it must carry no padding for the column name to come out
        ' right.
        cmd = "select max(" & tableprefix & "key)+1 from " & Trim(tablename)
        ' Starting at 5001 keeps the floor in place if the query fails or returns no rows.
        nextkey = 5001

        System.Windows.Forms.Application.DoEvents()

        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))

        If retcode Then
            DescribeError(ghdbc, ghstmt)

        Else

            ' Reads until SQL_NO_DATA_FOUND. The aggregate yields a single row, so nextkey ends up
            ' holding that row's value.
            Do While True
                System.Windows.Forms.Application.DoEvents()
                retcode = ODBC32.SQLFetch(ghstmt)

                ' Any other nonzero fetch result is reported and also ends the loop, leaving
                ' nextkey at its last value.
                If retcode = SQL_NO_DATA_FOUND Then
                    Exit Do

                ElseIf retcode Then
                    DescribeError(ghdbc, ghstmt)

                    Exit Do

                End If

                ' Type 1 asks the driver for column 1 as character data, written into the fixed
                ' 256-character buffer. precision receives the length the driver reports.
                SqlType = 1
                f_value.Value = New String(Chr(0), valuelen)


                retcode = ODBC32.SQLGetData(ghstmt, SqlType, 1, f_value.Value, 256, precision)
                If retcode Then
                    DescribeError(ghdbc, ghstmt)

                End If

                ' Val reads the number at the start of the buffer and stops at what follows. On an
                ' empty table max returns null, the buffer holds no digits, and Val gives 0, which
                ' the floor below raises to 5001.
                nextkey = Val(Trim(f_value.Value))
            Loop

        End If


        retcode = ODBC32.SQLFreeStmt(ghstmt, 0)

        ' Table 25 uses the fixed name seq_national, whatever tablename holds.
        If filenum = 25 Then

            cmd = "Drop sequence seq_national"

        Else

            cmd = "Drop sequence seq_" & Trim(tablename)

        End If
        System.Windows.Forms.Application.DoEvents()
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' Only a -1 return from the drop is reported. The create follows whatever the drop
        ' returned.
        If retcode = -1 Then
            DescribeError(ghdbc, ghstmt)
        End If
        retcode = ODBC32.SQLFreeStmt(ghstmt, 0)

        ' Example: a table whose highest key is 12 gives nextkey 13, which is raised to 5001.
        If nextkey < 5001 Then nextkey = 5001

        If filenum = 25 Then

            cmd = "Create sequence seq_national"

        Else

            cmd = "Create sequence seq_" & Trim(tablename)

        End If

        cmd = cmd & " increment by 1"

        ' nextkey is appended as plain digits, for example " start with 7201".
        cmd = cmd & " start with " & nextkey

        cmd = cmd & " maxvalue 9999999999999"

        ' The order option makes Oracle hand out numbers in request order.
        cmd = cmd & " order"
        System.Windows.Forms.Application.DoEvents()

        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' As with the drop, only -1 is reported for the create.
        If retcode = -1 Then
            DescribeError(ghdbc, ghstmt)
        End If

        retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
    End Sub
End Module
