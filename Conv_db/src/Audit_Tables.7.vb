' Builds the audit tables for three record types by assembling a CREATE TABLE statement as text
' and running it over ODBC. Each public routine follows the same path: it probes for one key
' column with checkforcolumn, builds the statement into the shared cmd variable, and sends it with
' SQLExecDirect on the shared ghstmt handle. It then either passes the handles to DescribeError or
' closes the cursor with SQLFreeStmt. Because cmd and retcode are not declared locally, the
' routines share that state and must not run at the same time. The routines do not call each
' other, so they can run in any order, but the ODBC connection and statement handles must already
' be allocated.
Partial Module audit_tables


    ''' <summary>
    ''' Creates the audit table for death records with 81 columns. They are the five change-tracking
    ''' columns repeated in the other two routines here, 31 columns mirroring the death record, and
    ''' 45 numbered spare columns: dates 3 to 12, money 3 to 12, numbers 3 to 12, ten checkbox
    ''' columns and five text columns. Nothing is sent to the database when the probe column is
    ''' already present.
    ''' </summary>
    Public Sub audit_death_create()
        '14b.Create DEATH audit table
        If checkforcolumn("deathkey", "audit_death") = False Then
            ' cmd is overwritten here, not appended to, so any text left from an earlier routine
            ' is discarded before the statement is built.
            cmd = "create table audit_death ("
            ' Every audit row gets a 13-digit key whose identity behaviour comes from
            ' str_identity. The type keywords (str_numeric, str_date, str_varchar, str_money) come
            ' from variables, so the column types in the final text are whatever spellings those
            ' variables hold.
            cmd = cmd + " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
            ' changetype and changerowtype are six-character codes and changeuser holds up to 30
            ' characters. All four change columns allow null, so the table itself enforces nothing
            ' about how a row was recorded.
            cmd = cmd + " changetype            char(6)                  null,"
            cmd = cmd + " changerowtype         char(6)                  null,"
            cmd = cmd + " changedate            " & str_date & "         null,"
            cmd = cmd + " changeuser            " & str_varchar & "(30)  null,"

            ' From here the columns mirror the death record, starting with its own key in the same
            ' 13-digit width as primarykey. deathkey is nullable and has no unique constraint, so
            ' many audit rows can carry the same value.
            cmd = cmd + " deathkey     " & str_numeric & "(13,0)         null,"
            cmd = cmd + " deathid      char(10)              null,"
            cmd = cmd + " deathdoc     char(1)               null,"
            cmd = cmd + " deathdate    " & str_date & "        null,"
            cmd = cmd + " deathuid     " & str_varchar & "(30) null,"
            cmd = cmd + " deathugrp    char(1)               null,"
            cmd = cmd + " deathdecdt   " & str_date & "        null    ,"
            cmd = cmd + " deathcity    char(30)              null    ,"
            cmd = cmd + " deathplace   char(6)               null,"
            cmd = cmd + " deathcause   char(50)              null    ,"
            cmd = cmd + " deathnotif   char(40)              null    ,"
            cmd = cmd + " deathcorr    char(40)              null    ,"
            cmd = cmd + " deathcntry   char(6)               null,"
            cmd = cmd + " deathpoint   " & str_numeric & "(10,0)         null    ,"
            cmd = cmd + " deathfnum    char(2)               null,"
            cmd = cmd + " deathcrdat   " & str_date & "              null,"
            ' deathcomm is the widest column at 4000 characters; the other varchar columns in this
            ' table are 30 or 255.
            cmd = cmd + " deathcomm    " & str_varchar & "(4000)         null,"
            cmd = cmd + " deathdate1   " & str_date & "              null,"
            cmd = cmd + " deathdate2   " & str_date & "              null,"
            cmd = cmd + " deathmny1    " & str_money & "                 null,"
            cmd = cmd + " deathmny2    " & str_money & "                 null,"
            cmd = cmd + " deathnum1    " & str_numeric & " (10,0)        null,"
            cmd = cmd + " deathnum2    " & str_numeric & " (10,0)        null,"
            cmd = cmd + " deathyesno     char(1)             null,"
            cmd = cmd + " deathlook1     char(6)             null,"
            cmd = cmd + " deathlook2     char(6)             null,"
            cmd = cmd + " deathlook3     char(6)             null,"
            cmd = cmd + " deathtext      " & str_varchar & "(255)        null,"
            cmd = cmd + " deathnotdt     " & str_date & " null,"
            cmd = cmd + " deathcordt   " & str_date & " null,"
            cmd = cmd + " deathsrce    char(6)  null,"

            ' These fragments begin without a leading space. The column names still stay separate
            ' because the previous fragment ends in a comma, which SQL accepts as a separator
            ' without whitespace.
            cmd = cmd + "deathdate3    " & str_date & "   null,"
            cmd = cmd + "deathdate4    " & str_date & "   null,"
            cmd = cmd + "deathdate5    " & str_date & "   null,"
            cmd = cmd + "deathdate6    " & str_date & "   null,"
            cmd = cmd + "deathdate7    " & str_date & "   null,"
            cmd = cmd + "deathdate8    " & str_date & "   null,"
            cmd = cmd + "deathdate9    " & str_date & "   null,"
            cmd = cmd + "deathdte10    " & str_date & "   null,"
            cmd = cmd + "deathdte11    " & str_date & "   null,"
            cmd = cmd + "deathdte12    " & str_date & "   null,"

            cmd = cmd + "deathmny3     " & str_money & "   null,"
            cmd = cmd + "deathmny4     " & str_money & "   null,"
            cmd = cmd + "deathmny5     " & str_money & "   null,"
            cmd = cmd + "deathmny6     " & str_money & "   null,"
            cmd = cmd + "deathmny7     " & str_money & "   null,"
            cmd = cmd + "deathmny8     " & str_money & "   null,"
            cmd = cmd + "deathmny9     " & str_money & "   null,"
            cmd = cmd + "deathmny10    " & str_money & "   null,"
            cmd = cmd + "deathmny11    " & str_money & "   null,"
            cmd = cmd + "deathmny12    " & str_money & "   null,"

            cmd = cmd + "deathnum3     " & str_numeric & "(10,0)   null,"
            cmd = cmd + "deathnum4     " & str_numeric & "(10,0)   null,"
            cmd = cmd + "deathnum5     " & str_numeric & "(10,0)   null,"
            cmd = cmd + "deathnum6     " & str_numeric & "(10,0)   null,"
            cmd = cmd + "deathnum7     " & str_numeric & "(10,0)   null,"
            cmd = cmd + "deathnum8     " & str_numeric & "(10,0)   null,"
            cmd = cmd + "deathnum9     " & str_numeric & "(10,0)   null,"
            cmd = cmd + "deathnum10    " & str_numeric & "(10,0)   null,"
            cmd = cmd + "deathnum11    " & str_numeric & "(10,0)   null,"
            cmd = cmd + "deathnum12    " & str_numeric & "(10,0)   null,"

            ' The ten checkbox columns are single characters, matching deathyesno above.
            cmd = cmd + "deathchk1     char(1)                   null,"
            cmd = cmd + "deathchk2     char(1)                   null,"
            cmd = cmd + "deathchk3     char(1)                   null,"
            cmd = cmd + "deathchk4     char(1)                   null,"
            cmd = cmd + "deathchk5     char(1)                   null,"
            cmd = cmd + "deathchk6     char(1)                   null,"
            cmd = cmd + "deathchk7     char(1)                   null,"
            cmd = cmd + "deathchk8     char(1)                   null,"
            cmd = cmd + "deathchk9     char(1)                   null,"
            cmd = cmd + "deathchk10    char(1)                   null,"

            cmd = cmd + "deathtxt1     " & str_varchar & "(255)   null,"
            cmd = cmd + "deathtxt2     " & str_varchar & "(255)   null,"
            cmd = cmd + "deathtxt3     " & str_varchar & "(255)   null,"
            cmd = cmd + "deathtxt4     " & str_varchar & "(255)   null,"
            ' Only the last fragment closes the column list with a parenthesis instead of a comma.
            ' Adding a column after deathtxt5 means moving the ")" onto the new last fragment;
            ' otherwise the statement ends with a trailing comma or has text after the closing
            ' bracket.
            cmd = cmd + "deathtxt5     " & str_varchar & "(255)   null )"
            ' str_tablespdata is appended after the closing parenthesis, so whatever it holds
            ' becomes a clause following the column list rather than part of it.
            cmd = cmd + str_tablespdata

            ' Lets the Windows message loop process pending events before the blocking ODBC call.
            ' Of the three routines here, only this one does so.
            System.Windows.Forms.Application.DoEvents()
            ' The statement is sent once, with its length taken from Len. The result code lands in
            ' the shared retcode, which the check below reads straight away.
            retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))

            ' Only SQL_ERROR is treated as failure. Any other return code, including success with
            ' information, falls to the Else branch.
            If (retcode = ODBC32.SQL_ERROR) Then
                ' On this path the SQLFreeStmt call in the Else branch does not run, so the
                ' statement handle reaches DescribeError in the state the failed execution left
                ' it.
                DescribeError(ghdbc, ghstmt)
            Else
                ' Option 0 is SQL_CLOSE in ODBC. It closes any open cursor on ghstmt and discards
                ' pending results, so the next routine can reuse the same handle.
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Creates the correspondence audit table with 91 columns. They are the same five change
    ''' columns, 41 columns mirroring the correspondence record, and the same 45 numbered spare
    ''' columns. The mirrored columns include name parts, a link file and key pair, and two trailing
    ''' corrsol columns.
    ''' </summary>
    Public Sub audit_correspondence_create()
        '16.Create CORRESPONDENCE audit table
        If checkforcolumn("corrkey", "audit_correspondence") = False Then
            cmd = "create table audit_correspondence ("
            cmd = cmd + " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
            cmd = cmd + " changetype            char(6)                  null,"
            cmd = cmd + " changerowtype         char(6)                  null,"
            cmd = cmd + " changedate            " & str_date & "         null,"
            cmd = cmd + " changeuser            " & str_varchar & "(30)  null,"

            ' corrkey and corrlnkkey both use the 13-digit width of primarykey, and corrlnkfil is
            ' two characters like corrfnum. Nothing in the statement ties the link columns to
            ' another table.
            cmd = cmd + " corrkey     " & str_numeric & "(13,0)          null,"
            cmd = cmd + " corrid      char(10)              null    ,"
            cmd = cmd + " corrdoc     char(1)               null,"
            cmd = cmd + " corrdate    " & str_date & "              null    ,"
            cmd = cmd + " corruserid  " & str_varchar & "(30)       null,"
            cmd = cmd + " corrugrp    char(1)               null,"
            cmd = cmd + " corrname    char(6)               null,"
            cmd = cmd + " corrtype    char(6)               null,"
            cmd = cmd + " corrsentdt  " & str_date & "              null    ,"
            cmd = cmd + " corrdept    char(6)               null,"
            cmd = cmd + " corrsentid  char(10)              null    ,"
            cmd = cmd + " corrtitle   char(30)              null    ,"
            cmd = cmd + " corrlast    char(55)              null    ,"
            cmd = cmd + " corrfirst   char(30)              null    ,"
            cmd = cmd + " corrmiddle  char(30)              null    ,"
            cmd = cmd + " corrsuffix  char(30)              null    ,"
            cmd = cmd + " corrnamtyp  char(6)               null    ,"
            cmd = cmd + " corrsortnm  char(30)              null    ,"
            cmd = cmd + " corrlnkfil  char(2)               null    ,"
            cmd = cmd + " corrlnkkey  " & str_numeric & "(13,0)         null,"
            cmd = cmd + " corrpoint   " & str_numeric & "(10,0)                   null    ,"
            cmd = cmd + " corrfnum    char(2)               null    ,"
            cmd = cmd + " corrcrdate  " & str_date & "              null    ,"
            cmd = cmd + " corrcomm    " & str_varchar & "(4000)          null    ,"
            cmd = cmd + " corrsource  char(6)               null,"
            cmd = cmd + " corrresp    char(6)               null,"
            cmd = cmd + " corrrespdt  " & str_date & "              null    ,"
            cmd = cmd + " corrmethod  char(6)               null,"
            cmd = cmd + " corrdate1    " & str_date & "              null,"
            cmd = cmd + " corrdate2    " & str_date & "              null,"
            cmd = cmd + " corrmny1     " & str_money & "                 null,"
            cmd = cmd + " corrmny2     " & str_money & "                 null,"
            cmd = cmd + " corrnum1     " & str_numeric & "(10,0)         null,"
            cmd = cmd + " corrnum2     " & str_numeric & "(10,0)         null,"
            cmd = cmd + " corryesno    char(1)          null,"
            cmd = cmd + " corrlook1    char(6)               null,"
            cmd = cmd + " corrlook2    char(6)               null,"
            cmd = cmd + " corrlook3    char(6)               null,"
            cmd = cmd + " corrtext     " & str_varchar & "(255)          null,"
            ' These two columns are written with NULL in upper case. SQL keywords are
            ' case-insensitive, so they behave like the other nullable columns.
            cmd = cmd + " corrsolic    char(6)          NULL,"
            cmd = cmd + " corrsolnm    " & str_varchar & "(65)      NULL,"

            cmd = cmd + "corrdate3    " & str_date & "   null,"
            cmd = cmd + "corrdate4    " & str_date & "   null,"
            cmd = cmd + "corrdate5    " & str_date & "   null,"
            cmd = cmd + "corrdate6    " & str_date & "   null,"
            cmd = cmd + "corrdate7    " & str_date & "   null,"
            cmd = cmd + "corrdate8    " & str_date & "   null,"
            cmd = cmd + "corrdate9    " & str_date & "   null,"
            cmd = cmd + "corrdte10    " & str_date & "   null,"
            cmd = cmd + "corrdte11    " & str_date & "   null,"
            cmd = cmd + "corrdte12    " & str_date & "   null,"

            cmd = cmd + "corrmny3     " & str_money & "   null,"
            cmd = cmd + "corrmny4     " & str_money & "   null,"
            cmd = cmd + "corrmny5     " & str_money & "   null,"
            cmd = cmd + "corrmny6     " & str_money & "   null,"
            cmd = cmd + "corrmny7     " & str_money & "   null,"
            cmd = cmd + "corrmny8     " & str_money & "   null,"
            cmd = cmd + "corrmny9     " & str_money & "   null,"
            cmd = cmd + "corrmny10    " & str_money & "   null,"
            cmd = cmd + "corrmny11    " & str_money & "   null,"
            cmd = cmd + "corrmny12    " & str_money & "   null,"

            cmd = cmd + "corrnum3     " & str_numeric & "(10,0)   null,"
            cmd = cmd + "corrnum4     " & str_numeric & "(10,0)   null,"
            cmd = cmd + "corrnum5     " & str_numeric & "(10,0)   null,"
            cmd = cmd + "corrnum6     " & str_numeric & "(10,0)   null,"
            cmd = cmd + "corrnum7     " & str_numeric & "(10,0)   null,"
            cmd = cmd + "corrnum8     " & str_numeric & "(10,0)   null,"
            cmd = cmd + "corrnum9     " & str_numeric & "(10,0)   null,"
            cmd = cmd + "corrnum10    " & str_numeric & "(10,0)   null,"
            cmd = cmd + "corrnum11    " & str_numeric & "(10,0)   null,"
            cmd = cmd + "corrnum12    " & str_numeric & "(10,0)   null,"

            cmd = cmd + "corrchk1     char(1)   null,"
            cmd = cmd + "corrchk2     char(1)   null,"
            cmd = cmd + "corrchk3     char(1)   null,"
            cmd = cmd + "corrchk4     char(1)                   null,"
            cmd = cmd + "corrchk5     char(1)                   null,"
            cmd = cmd + "corrchk6     char(1)                   null,"
            cmd = cmd + "corrchk7     char(1)                   null,"
            cmd = cmd + "corrchk8     char(1)                   null,"
            cmd = cmd + "corrchk9     char(1)                   null,"
            cmd = cmd + "corrchk10    char(1)                   null,"

            cmd = cmd + "corrtxt1     " & str_varchar & "(255)   null,"
            cmd = cmd + "corrtxt2     " & str_varchar & "(255)   null,"
            cmd = cmd + "corrtxt3     " & str_varchar & "(255)   null,"
            cmd = cmd + "corrtxt4     " & str_varchar & "(255)   null,"
            ' The closing parenthesis sits on corrtxt5. New columns must be added before it, or
            ' the ")" moved to the new last fragment.
            cmd = cmd + "corrtxt5     " & str_varchar & "(255)   null )"
            cmd = cmd + str_tablespdata
            ' Unlike the death routine, there is no DoEvents call before this execution, so the
            ' window does not process messages while the statement runs.
            retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
            ' Error handling matches the death routine: only SQL_ERROR triggers DescribeError, and
            ' the statement is closed only on the Else path.
            If (retcode = ODBC32.SQL_ERROR) Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Creates the nationality audit table with 76 columns. They are the five change columns, 26
    ''' columns mirroring the nationality record, and the same 45 numbered spare columns. The
    ''' mirrored columns include the natstart and natstop date pair.
    ''' </summary>
    Public Sub audit_nationality_create()
        '17.Create NATIONALITY audit table
        If checkforcolumn("natkey", "audit_nationality") = False Then
            cmd = "create table audit_nationality ("
            cmd = cmd + " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
            cmd = cmd + " changetype            char(6)                  null,"
            cmd = cmd + " changerowtype         char(6)                  null,"
            cmd = cmd + " changedate            " & str_date & "         null,"
            cmd = cmd + " changeuser            " & str_varchar & "(30)  null,"

            ' natkey uses the same 13-digit width as primarykey and, like the other mirrored
            ' columns, accepts null.
            cmd = cmd + " natkey       " & str_numeric & "(13,0)         null,"
            cmd = cmd + " natid        char(10)              null,"
            cmd = cmd + " natdoc       char(1)               null    ,"
            cmd = cmd + " natdate      " & str_date & "              null    ,"
            cmd = cmd + " natuserid    " & str_varchar & "(30)       null,"
            cmd = cmd + " natugroup    char(1)               null    ,"
            cmd = cmd + " nattype      char(6)               null,"
            cmd = cmd + " natcntry     char(6)               null,"
            cmd = cmd + " natstart     " & str_date & "      null    ,"
            cmd = cmd + " natstop      " & str_date & "      null    ,"
            cmd = cmd + " natsource    char(6)               null,"
            ' natpoint uses numeric(10,0), the same width as the point columns in the death and
            ' correspondence tables.
            cmd = cmd + " natpoint    " & str_numeric & "(10,0) null    ,"
            cmd = cmd + " natfnum      char(2)               null    ,"
            cmd = cmd + " natcrdate    " & str_date & "              null    ,"
            cmd = cmd + " natcomm      " & str_varchar & "(4000)          null    ,"
            cmd = cmd + " natdate1     " & str_date & "              null,"
            cmd = cmd + " natdate2     " & str_date & "              null,"
            cmd = cmd + " natmny1      " & str_money & "                 null,"
            cmd = cmd + " natmny2      " & str_money & "                 null,"
            cmd = cmd + " natnum1      " & str_numeric & "(10,0)         null,"
            cmd = cmd + " natnum2      " & str_numeric & "(10,0)         null,"
            cmd = cmd + " natyesno     char(1)               null,"
            cmd = cmd + " natlook1     char(6)               null,"
            cmd = cmd + " natlook2     char(6)               null,"
            cmd = cmd + " natlook3     char(6)               null,"
            cmd = cmd + " nattext      " & str_varchar & "(255)          null,"

            cmd = cmd + "natdate3    " & str_date & "   null,"
            cmd = cmd + "natdate4    " & str_date & "   null,"
            cmd = cmd + "natdate5    " & str_date & "   null,"
            cmd = cmd + "natdate6    " & str_date & "   null,"
            cmd = cmd + "natdate7    " & str_date & "   null,"
            cmd = cmd + "natdate8    " & str_date & "   null,"
            cmd = cmd + "natdate9    " & str_date & "   null,"
            cmd = cmd + "natdte10    " & str_date & "   null,"
            cmd = cmd + "natdte11    " & str_date & "   null,"
            cmd = cmd + "natdte12    " & str_date & "   null,"

            cmd = cmd + "natmny3     " & str_money & "   null,"
            cmd = cmd + "natmny4     " & str_money & "   null,"
            cmd = cmd + "natmny5     " & str_money & "   null,"
            cmd = cmd + "natmny6     " & str_money & "   null,"
            cmd = cmd + "natmny7     " & str_money & "   null,"
            cmd = cmd + "natmny8     " & str_money & "   null,"
            cmd = cmd + "natmny9     " & str_money & "   null,"
            cmd = cmd + "natmny10    " & str_money & "   null,"
            cmd = cmd + "natmny11    " & str_money & "   null,"
            cmd = cmd + "natmny12    " & str_money & "   null,"

            cmd = cmd + "natnum3     " & str_numeric & "(10,0)   null,"
            cmd = cmd + "natnum4     " & str_numeric & "(10,0)   null,"
            cmd = cmd + "natnum5     " & str_numeric & "(10,0)   null,"
            cmd = cmd + "natnum6     " & str_numeric & "(10,0)   null,"
            cmd = cmd + "natnum7     " & str_numeric & "(10,0)   null,"
            cmd = cmd + "natnum8     " & str_numeric & "(10,0)   null,"
            cmd = cmd + "natnum9     " & str_numeric & "(10,0)   null,"
            cmd = cmd + "natnum10    " & str_numeric & "(10,0)   null,"
            cmd = cmd + "natnum11    " & str_numeric & "(10,0)   null,"
            cmd = cmd + "natnum12    " & str_numeric & "(10,0)   null,"

            cmd = cmd + "natchk1     char(1)                   null,"
            cmd = cmd + "natchk2     char(1)                   null,"
            cmd = cmd + "natchk3     char(1)                   null,"
            cmd = cmd + "natchk4     char(1)                   null,"
            cmd = cmd + "natchk5     char(1)                   null,"
            cmd = cmd + "natchk6     char(1)                   null,"
            cmd = cmd + "natchk7     char(1)                   null,"
            cmd = cmd + "natchk8     char(1)                   null,"
            cmd = cmd + "natchk9     char(1)                   null,"
            cmd = cmd + "natchk10    char(1)                   null,"

            cmd = cmd + "nattxt1     " & str_varchar & "(255)   null,"
            cmd = cmd + "nattxt2     " & str_varchar & "(255)   null,"
            cmd = cmd + "nattxt3     " & str_varchar & "(255)   null,"
            cmd = cmd + "nattxt4     " & str_varchar & "(255)   null,"
            ' This last fragment closes the column list. In all three routines the spare columns
            ' come in the same order (dates, money, numbers, checkboxes, text), so the three
            ' tables line up apart from their own record columns.
            cmd = cmd + "nattxt5     " & str_varchar & "(255)   null  )"
            ' Appended after the closing parenthesis, as in the other two routines.
            cmd = cmd + str_tablespdata
            ' Execution and the result check reuse ghstmt and retcode, so the outcome of an
            ' earlier routine is overwritten here.
            retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
            If (retcode = ODBC32.SQL_ERROR) Then
                DescribeError(ghdbc, ghstmt)
            Else
                ' Closing the cursor with option 0 leaves ghstmt allocated for the next statement
                ' sent on it.
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            End If

        End If

    End Sub

End Module
