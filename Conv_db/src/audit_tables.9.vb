''' <summary>
''' Creates three audit tables, one per Sub. Each Sub first asks checkforcolumn about that table's
''' own key column and skips creation when the answer is not False, so repeated calls do nothing.
''' Otherwise it builds a CREATE TABLE statement in the shared cmd string. The type-name variables
''' (str_numeric, str_identity, str_date, str_varchar, str_money) and a trailing str_tablespdata
''' clause are spliced in, so one text serves whatever database those variables describe. The
''' statement runs through ODBC SQLExecDirect on the shared handle ghstmt; a failure goes to
''' DescribeError and a success is followed by SQLFreeStmt. Because cmd, retcode and ghstmt are
''' shared, the Subs must run one at a time on an allocated statement handle.
''' </summary>
Module audit_tables
    ''' <summary>
    ''' Builds audit_custombio from five change-tracking columns followed by cbio-prefixed value
    ''' columns. Nothing is returned, so a failure shows only through DescribeError.
    ''' </summary>
    Sub audit_custombio_create()
        ' The probe looks for the cbiokey column, not the table name. If the column is found,
        ' nothing runs.
        If checkforcolumn("cbiokey", "audit_custombio") = False Then
            ' cmd is reassigned here, not appended to, so text from an earlier statement never
            ' carries into this one.
            cmd = "create table audit_custombio ("
            ' Surrogate key for each audit row. The str_identity clause lets the database number
            ' the rows, and precision 13 with scale 0 allows whole numbers up to
            ' 9,999,999,999,999. This is the only not null column; every other column accepts
            ' null.
            cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
            ' The four change columns describe the audit event itself. They are nullable, so the
            ' table enforces nothing about them and whoever writes a row must fill them in.
            cmd = cmd & " changetype            char(6)                  null,"
            cmd = cmd & " changerowtype         char(6)                  null,"
            cmd = cmd & " changedate            " & str_date & "         null,"
            cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
            ' cbiokey holds a 13-digit whole number like primarykey, but it has no identity or
            ' uniqueness, so many audit rows can share one cbiokey value.
            cmd = cmd & " cbiokey       " & str_numeric & "(13,0)        null,"
            ' Because char(10) is fixed width, a shorter id is stored padded with spaces to ten
            ' characters.
            cmd = cmd & " cbioid        char(10)                null,"
            cmd = cmd & " cbiodoc       char(1)                 null    ,"
            cmd = cmd & " cbiodate      " & str_date & "        null    ,"
            cmd = cmd & " cbiouserid    " & str_varchar & "(30) null,"
            cmd = cmd & " cbiougroup    char(1)                 null    ,"
            ' Money, date, numeric, flag, lookup and text columns come in numbered runs. Each type
            ' name is spliced in, so changing one str_ variable changes every column of that kind
            ' in all three tables.
            cmd = cmd & " cbiomoney1    " & str_money & "       null,"
            cmd = cmd & " cbiomoney2    " & str_money & "       null,"
            cmd = cmd & " cbiomoney3    " & str_money & "       null,"
            cmd = cmd & " cbiodate1     " & str_date & "        null    ,"
            cmd = cmd & " cbiodate2     " & str_date & "        null    ,"
            cmd = cmd & " cbiodate3     " & str_date & "        null    ,"
            cmd = cmd & " cbionum1      " & str_numeric & "(10,0) null,"
            cmd = cmd & " cbionum2      " & str_numeric & "(10,0) null,"
            cmd = cmd & " cbionum3      " & str_numeric & "(10,0) null,"
            cmd = cmd & " cbioflag1     char(1)                   null,"
            cmd = cmd & " cbioflag2     char(1)                   null,"
            cmd = cmd & " cbioflag3     char(1)                  null,"
            ' Lookup columns are char(6), so a two-letter code is stored followed by four spaces
            ' of padding.
            cmd = cmd & " cbiolook1     char(6)                  null,"
            cmd = cmd & " cbiolook2     char(6)                  null,"
            cmd = cmd & " cbiolook3     char(6)                  null,"
            cmd = cmd & " cbiolook4     char(6)                  null,"
            cmd = cmd & " cbiotext1     " & str_varchar & "(255)  null    ,"
            cmd = cmd & " cbiotext2     " & str_varchar & "(255)  null    ,"
            cmd = cmd & " cbiosource    char(6)                   null,"
            cmd = cmd & " cbiofnum      char(2)                   null    ,"
            cmd = cmd & " cbiocrdate    " & str_date & "          null    ,"
            ' The 4000-length comment column is the widest in the table. The spaces after its
            ' comma are only whitespace inside the SQL text.
            cmd = cmd & " cbiocomm      " & str_varchar & "(4000) null,  "
            cmd = cmd & " cbiotext3     " & str_varchar & "(255)  null    ,"
            cmd = cmd & " cbiopend         char(1)         null,"
            cmd = cmd & " cbiopubfl        char(1)         null,"
            cmd = cmd & " cbioupkey        " & str_numeric & " (13,0) null,"
            ' From here the fragments have no leading space. That is still valid because each
            ' earlier fragment ends in a comma.
            cmd = cmd & "cbiodate4    " & str_date & "   null,"
            cmd = cmd & "cbiodate5    " & str_date & "   null,"
            cmd = cmd & "cbiodate6    " & str_date & "   null,"
            cmd = cmd & "cbiodate7    " & str_date & "   null,"
            cmd = cmd & "cbiodate8    " & str_date & "   null,"
            cmd = cmd & "cbiodate9    " & str_date & "   null,"
            ' Past 9 the name switches to the shorter dte stem (cbiodte10 to cbiodte13), so a
            ' search for cbiodate10 finds nothing. Copy this naming exactly when extending the
            ' run.
            cmd = cmd & "cbiodte10    " & str_date & "   null,"
            cmd = cmd & "cbiodte11    " & str_date & "   null,"
            cmd = cmd & "cbiodte12    " & str_date & "   null,"
            cmd = cmd & "cbiodte13    " & str_date & "   null,"
            ' cbiomny3 and cbiomoney3 are separate columns despite sharing a number; the mny run
            ' continues from 3 up to 12.
            cmd = cmd & "cbiomny3     " & str_money & "   null,"
            cmd = cmd & "cbiomny4     " & str_money & "   null,"
            cmd = cmd & "cbiomny5     " & str_money & "   null,"
            cmd = cmd & "cbiomny6     " & str_money & "   null,"
            cmd = cmd & "cbiomny7     " & str_money & "   null,"
            cmd = cmd & "cbiomny8     " & str_money & "   null,"
            cmd = cmd & "cbiomny9     " & str_money & "   null,"
            cmd = cmd & "cbiomny10    " & str_money & "   null,"
            cmd = cmd & "cbiomny11    " & str_money & "   null,"
            cmd = cmd & "cbiomny12    " & str_money & "   null,"
            cmd = cmd & "cbionum4     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "cbionum5     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "cbionum6     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "cbionum7     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "cbionum8     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "cbionum9     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "cbionum10    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "cbionum11    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "cbionum12    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "cbionum13    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "cbiochk1     char(1)                   null,"
            cmd = cmd & "cbiochk2     char(1)                   null,"
            cmd = cmd & "cbiochk3     char(1)                   null,"
            cmd = cmd & "cbiochk4     char(1)                   null,"
            cmd = cmd & "cbiochk5     char(1)                   null,"
            cmd = cmd & "cbiochk6     char(1)                   null,"
            cmd = cmd & "cbiochk7     char(1)                   null,"
            cmd = cmd & "cbiochk8     char(1)                   null,"
            cmd = cmd & "cbiochk9     char(1)                   null,"
            cmd = cmd & "cbiochk10    char(1)                   null,"
            cmd = cmd & "cbiotxt1     " & str_varchar & "(255)   null,"
            cmd = cmd & "cbiotxt2     " & str_varchar & "(255)   null,"
            cmd = cmd & "cbiotxt3     " & str_varchar & "(255)   null,"
            cmd = cmd & "cbiotxt4     " & str_varchar & "(255)   null,"
            ' This fragment has no trailing comma; the next fragment supplies it at its start.
            ' Moving or deleting either line alone would leave two columns without a separator.
            cmd = cmd & "cbiotxt5     " & str_varchar & "(255)   null"
            cmd = cmd & ",cbiolook5    char(6)                   null,"
            cmd = cmd & "cbiolook6    char(6)                    null,"
            cmd = cmd & "cbiolook7    char(6)                    null,"
            ' A tab separates the name from its type, and the closing parenthesis ends the column
            ' list. cbioadesrc must stay last, and any new column goes before it with its own
            ' comma.
            cmd = cmd & "cbioadesrc" & vbTab & "char(30)    null  )"
            ' str_tablespdata is appended after the column list has closed, so it can only add a
            ' table-level clause, never a column.
            cmd = cmd & str_tablespdata
            ' Runs the whole statement in one call, passing Len(cmd) as the text length. retcode
            ' keeps the ODBC return code for the test below.
            retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
            ' -1 is the ODBC SQL_ERROR code. Every other result, including success with
            ' information, takes the Else branch.
            If retcode = -1 Then
                ' Both the connection and statement handles are passed, so the diagnostics
                ' recorded for this failed statement can be read.
                DescribeError(ghdbc, ghstmt)
            Else
                ' Option 0 is SQL_CLOSE. It closes any open cursor and drops pending results but
                ' keeps ghstmt allocated, so the next Sub can reuse it.
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds audit_internetaddress in the same way, with int-prefixed columns and an extra run of
    ''' twenty single-character intmc columns.
    ''' </summary>
    Sub audit_internetaddress_create()
        ' Probes intkey. Once that column exists in audit_internetaddress, the whole Sub does
        ' nothing.
        If checkforcolumn("intkey", "audit_internetaddress") = False Then
            cmd = "create table audit_internetaddress ("
            ' The audit header is the same as in the other two tables, so changetype, changedate
            ' and changeuser have the same names in all three.
            cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
            cmd = cmd & " changetype            char(6)                  null,"
            cmd = cmd & " changerowtype         char(6)                  null,"
            cmd = cmd & " changedate            " & str_date & "         null,"
            cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
            ' intkey is the column tested above. Renaming it without changing the probe would make
            ' every call try to create the table again.
            cmd = cmd & " intkey          " & str_numeric & "(13,0)      null,"
            cmd = cmd & " intid           char(10)               null,"
            cmd = cmd & " intdoc          char(1)               null,"
            cmd = cmd & " intdate         " & str_date & "      null,"
            cmd = cmd & " intuserid       " & str_varchar & "(30)        null,"
            cmd = cmd & " intugroup       char(1)               null,"
            ' intaddress is the only column here sized at 200 characters; the other free-text
            ' columns are 255 or 4000.
            cmd = cmd & " intaddress      " & str_varchar & "(200) null,"
            cmd = cmd & " inttype         char(6)                null,"
            cmd = cmd & " intsource       char(6)                null,"
            cmd = cmd & " intfnum         char(2)               null,"
            cmd = cmd & " intcrdate       " & str_date & "      null,"
            cmd = cmd & " intcomm         " & str_varchar & "(4000)      null,"
            cmd = cmd & " intdate1        " & str_date & "      null,"
            cmd = cmd & " intdate2        " & str_date & "      null,"
            cmd = cmd & " intmny1         " & str_money & "      null,"
            cmd = cmd & " intmny2         " & str_money & "      null,"
            ' A space between the type name and (10,0) is accepted in SQL, so these columns get
            ' the same type as the unspaced ones lower down.
            cmd = cmd & " intnum1         " & str_numeric & " (10,0) null,"
            cmd = cmd & " intnum2         " & str_numeric & " (10,0) null,"
            cmd = cmd & " intyesno        char(1)               null,"
            cmd = cmd & " intlook1        char(6)               null,"
            cmd = cmd & " intlook2        char(6)               null,"
            cmd = cmd & " intlook3        char(6)               null,"
            cmd = cmd & " inttext         " & str_varchar & " (255) null,"
            cmd = cmd & " intpend         char(1)             null,"
            cmd = cmd & " intpubfl        char(1)             null,"
            cmd = cmd & " intupkey        " & str_numeric & " (13,0)              null,"
            cmd = cmd & " intrest         char(6)             null,"
            cmd = cmd & " intpref         char(1)              null,"
            ' intstart and intstop are independent nullable dates. The table does not require
            ' intstop to come after intstart.
            cmd = cmd & " intstart        " & str_date & "      null,"
            cmd = cmd & " intstop         " & str_date & "      null,"
            ' intmc1 through intmc20 form twenty one-character columns. A twenty-first column
            ' would need its own line with a trailing comma before the date run.
            cmd = cmd & " intmc1                char(1)                            null,"
            cmd = cmd & " intmc2                char(1)                            null,"
            cmd = cmd & " intmc3                char(1)                            null,"
            cmd = cmd & " intmc4                char(1)                            null,"
            cmd = cmd & " intmc5                char(1)                            null,"
            cmd = cmd & " intmc6                char(1)                            null,"
            cmd = cmd & " intmc7                char(1)                            null,"
            cmd = cmd & " intmc8                char(1)                            null,"
            cmd = cmd & " intmc9                char(1)                            null,"
            cmd = cmd & " intmc10               char(1)                            null,"
            cmd = cmd & " intmc11               char(1)                            null,"
            cmd = cmd & " intmc12               char(1)                            null,"
            cmd = cmd & " intmc13               char(1)                            null,"
            cmd = cmd & " intmc14               char(1)                            null,"
            cmd = cmd & " intmc15               char(1)                            null,"
            cmd = cmd & " intmc16               char(1)                            null,"
            cmd = cmd & " intmc17               char(1)                            null,"
            cmd = cmd & " intmc18               char(1)                            null,"
            cmd = cmd & " intmc19               char(1)                            null,"
            cmd = cmd & " intmc20               char(1)                            null,"
            ' The numbered runs start at 3 because intdate1/2, intmny1/2 and intnum1/2 are already
            ' defined above.
            cmd = cmd & "intdate3    " & str_date & "   null,"
            cmd = cmd & "intdate4    " & str_date & "   null,"
            cmd = cmd & "intdate5    " & str_date & "   null,"
            cmd = cmd & "intdate6    " & str_date & "   null,"
            cmd = cmd & "intdate7    " & str_date & "   null,"
            cmd = cmd & "intdate8    " & str_date & "   null,"
            cmd = cmd & "intdate9    " & str_date & "   null,"
            ' Dates switch to the dte stem at 10, running intdte10 to intdte12.
            cmd = cmd & "intdte10    " & str_date & "   null,"
            cmd = cmd & "intdte11    " & str_date & "   null,"
            cmd = cmd & "intdte12    " & str_date & "   null,"
            cmd = cmd & "intmny3     " & str_money & "   null,"
            cmd = cmd & "intmny4     " & str_money & "   null,"
            cmd = cmd & "intmny5     " & str_money & "   null,"
            cmd = cmd & "intmny6     " & str_money & "   null,"
            cmd = cmd & "intmny7     " & str_money & "   null,"
            cmd = cmd & "intmny8     " & str_money & "   null,"
            cmd = cmd & "intmny9     " & str_money & "   null,"
            cmd = cmd & "intmny10    " & str_money & "   null,"
            cmd = cmd & "intmny11    " & str_money & "   null,"
            cmd = cmd & "intmny12    " & str_money & "   null,"
            cmd = cmd & "intnum3     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "intnum4     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "intnum5     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "intnum6     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "intnum7     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "intnum8     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "intnum9     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "intnum10    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "intnum11    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "intnum12    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "intchk1     char(1)                   null,"
            cmd = cmd & "intchk2     char(1)                   null,"
            cmd = cmd & "intchk3     char(1)                   null,"
            cmd = cmd & "intchk4     char(1)                   null,"
            cmd = cmd & "intchk5     char(1)                   null,"
            cmd = cmd & "intchk6     char(1)                   null,"
            cmd = cmd & "intchk7     char(1)                   null,"
            cmd = cmd & "intchk8     char(1)                   null,"
            cmd = cmd & "intchk9     char(1)                   null,"
            cmd = cmd & "intchk10    char(1)                   null,"
            cmd = cmd & "inttxt1     " & str_varchar & "(255)   null,"
            cmd = cmd & "inttxt2     " & str_varchar & "(255)   null,"
            cmd = cmd & "inttxt3     " & str_varchar & "(255)   null,"
            cmd = cmd & "inttxt4     " & str_varchar & "(255)   null,"
            ' Unlike the other two tables, this fragment keeps its comma at the end, and no extra
            ' look columns follow the text run.
            cmd = cmd & "inttxt5     " & str_varchar & "(255)   null,"
            ' intadesrc closes the column list. The same last-column rule applies as in
            ' audit_custombio.
            cmd = cmd & "intadesrc" & vbTab & "char(30)    null  )"
            cmd = cmd & str_tablespdata
            ' The same execute-and-check sequence as above, on the same ghstmt handle.
            retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = -1 Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds audit_donor in the same way, with donr-prefixed columns, a joint id and key pair, and
    ''' a closing run of look columns.
    ''' </summary>
    Sub audit_donor_create()
        ' Probes donrkey. The table is created only when checkforcolumn reports that column
        ' missing from audit_donor.
        If checkforcolumn("donrkey", "audit_donor") = False Then
            cmd = "create table audit_donor ("
            cmd = cmd & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
            cmd = cmd & " changetype            char(6)                  null,"
            cmd = cmd & " changerowtype         char(6)                  null,"
            cmd = cmd & " changedate            " & str_date & "         null,"
            cmd = cmd & " changeuser            " & str_varchar & "(30)  null,"
            ' donrkey must keep this exact name to match the probe above. Otherwise the check
            ' never finds it and each call attempts the create again.
            cmd = cmd & " donrkey     " & str_numeric & "(13,0)     null,"
            cmd = cmd & " donrid      char(10)              null,"
            cmd = cmd & " donrdoc     char(1)               null,"
            cmd = cmd & " donrdate    " & str_date & "              null,"
            ' Here the user and group columns are donruid and donrugrp, shorter than the userid
            ' and ugroup forms used in the other two tables.
            cmd = cmd & " donruid     " & str_varchar & "(30)       null,"
            cmd = cmd & " donrugrp    char(1)               null,"
            cmd = cmd & " donrreslvl  char(6)               null,"
            cmd = cmd & " donrresdt   " & str_date & "              null    ,"
            cmd = cmd & " donrcpcity  " & str_money & "                 null,"
            cmd = cmd & " donrcrdate  " & str_date & "              null,"
            cmd = cmd & " donrsource  char(6)               null,"
            ' donrpoint uses the ten-digit whole-number shape, allowing values up to
            ' 9,999,999,999.
            cmd = cmd & " donrpoint   " & str_numeric & "(10,0)                   null    ,"
            cmd = cmd & " donrfnum    char(2)               null,"
            cmd = cmd & " donrcomm    " & str_varchar & "(4000)          null,"
            cmd = cmd & " donrlattr   char(1)               null,"
            cmd = cmd & " donrlrel    char(1)               null,"
            cmd = cmd & " donrtrack   char(1)                  null,"
            cmd = cmd & " donrresfl   char(1)               null,"
            cmd = cmd & " donrdate1    " & str_date & "              null,"
            cmd = cmd & " donrdate2    " & str_date & "              null,"
            cmd = cmd & " donrmny1     " & str_money & "                 null,"
            cmd = cmd & " donrmny2     " & str_money & "                 null,"
            cmd = cmd & " donrnum1     " & str_numeric & "(10,0)         null,"
            cmd = cmd & " donrnum2     " & str_numeric & "(10,0)         null,"
            cmd = cmd & " donryesno    char(1)               null,"
            cmd = cmd & " donrlook1    char(6)               null,"
            cmd = cmd & " donrlook2    char(6)               null,"
            cmd = cmd & " donrlook3    char(6)               null,"
            cmd = cmd & " donrtext     " & str_varchar & "(255)          null,"
            ' donrjntid and donrjntkey repeat the char(10) id and 13-digit key shapes of donrid
            ' and donrkey.
            cmd = cmd & " donrjntid    char(10)  null,"
            cmd = cmd & " donrjntkey   " & str_numeric & "(13,0)  null,"
            cmd = cmd & " donrpend         char(1)                null,"
            cmd = cmd & " donrupkey        " & str_numeric & " (13,0) null,"
            ' The runs continue from 3 because donrdate1/2, donrmny1/2 and donrnum1/2 appear
            ' earlier. Dates run 3 to 9 and then donrdte10 to donrdte12.
            cmd = cmd & "donrdate3    " & str_date & "   null,"
            cmd = cmd & "donrdate4    " & str_date & "   null,"
            cmd = cmd & "donrdate5    " & str_date & "   null,"
            cmd = cmd & "donrdate6    " & str_date & "   null,"
            cmd = cmd & "donrdate7    " & str_date & "   null,"
            cmd = cmd & "donrdate8    " & str_date & "   null,"
            cmd = cmd & "donrdate9    " & str_date & "   null,"
            cmd = cmd & "donrdte10    " & str_date & "   null,"
            cmd = cmd & "donrdte11    " & str_date & "   null,"
            cmd = cmd & "donrdte12    " & str_date & "   null,"
            cmd = cmd & "donrmny3     " & str_money & "   null,"
            cmd = cmd & "donrmny4     " & str_money & "   null,"
            cmd = cmd & "donrmny5     " & str_money & "   null,"
            cmd = cmd & "donrmny6     " & str_money & "   null,"
            cmd = cmd & "donrmny7     " & str_money & "   null,"
            cmd = cmd & "donrmny8     " & str_money & "   null,"
            cmd = cmd & "donrmny9     " & str_money & "   null,"
            cmd = cmd & "donrmny10    " & str_money & "   null,"
            cmd = cmd & "donrmny11    " & str_money & "   null,"
            cmd = cmd & "donrmny12    " & str_money & "   null,"
            cmd = cmd & "donrnum3     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "donrnum4     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "donrnum5     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "donrnum6     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "donrnum7     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "donrnum8     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "donrnum9     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "donrnum10    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "donrnum11    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "donrnum12    " & str_numeric & "(10,0)   null,"
            ' donrchk1 to donrchk10 are single-character columns with no check constraint, so any
            ' one character can be stored.
            cmd = cmd & "donrchk1     char(1)                  null,"
            cmd = cmd & "donrchk2     char(1)                  null,"
            cmd = cmd & "donrchk3     char(1)                  null,"
            cmd = cmd & "donrchk4     char(1)                  null,"
            cmd = cmd & "donrchk5     char(1)                  null,"
            cmd = cmd & "donrchk6     char(1)                  null,"
            cmd = cmd & "donrchk7     char(1)                  null,"
            cmd = cmd & "donrchk8     char(1)                  null,"
            cmd = cmd & "donrchk9     char(1)                  null,"
            cmd = cmd & "donrchk10    char(1)                  null,"
            cmd = cmd & "donrtxt1     " & str_varchar & "(255)   null,"
            cmd = cmd & "donrtxt2     " & str_varchar & "(255)   null,"
            cmd = cmd & "donrtxt3     " & str_varchar & "(255)   null,"
            cmd = cmd & "donrtxt4     " & str_varchar & "(255)   null,"
            ' The separating comma for the next column is at the start of the following fragment,
            ' as in audit_custombio.
            cmd = cmd & "donrtxt5     " & str_varchar & "(255)   null"
            ' The look run picks up at 4 because donrlook1 to donrlook3 are defined earlier.
            cmd = cmd & ",donrlook4    char(6)                   null,"
            cmd = cmd & "donrlook5    char(6)                    null,"
            cmd = cmd & "donrlook6    char(6)                    null,"
            ' donradesrc is the last column, and its closing parenthesis must stay here for
            ' str_tablespdata to follow correctly.
            cmd = cmd & "donradesrc" & vbTab & "char(30)    null )"
            cmd = cmd & str_tablespdata
            ' Executes on the shared ghstmt with the same error and free handling as the two Subs
            ' above.
            retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = -1 Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            End If
        End If
    End Sub
End Module
