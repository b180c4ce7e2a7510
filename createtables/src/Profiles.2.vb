' Builds and runs CREATE TABLE statements through ODBC for four tables: matchparent,
' matchsubsidiary, matchfoundation and contactinfo. Each function works only when its
' ctype_Renamed argument is 0. It assembles the statement piece by piece in the module-level cmd,
' splicing in the module's type strings (str_numeric, str_varchar, str_date, str_money,
' str_identity) and ending with str_tablespdata. It then sends the text through the shared
' statement handle ghstmt and leaves the outcome in the shared retcode. Because cmd, retcode and
' ghstmt are shared module state, overlapping calls would overwrite each other's statement text,
' so these functions run one after another.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Partial Module Profiles
	
	
    ''' <summary>
    ''' Creates matchparent, where mpkey is the only not-null column, so an insert need supply only
    ''' mpkey. ctype_Renamed is only read, so passing it ByRef leaves the caller's variable
    ''' unchanged, and any nonzero value skips everything. The function's own return value is never
    ''' assigned, so it is 0 on every path, and the execution result must be read from retcode.
    ''' </summary>
    Function matchparent_create(ByRef ctype_Renamed As Short) As Short
        If ctype_Renamed = 0 Then
            ' Plain assignment rather than append, so any text an earlier call left in the shared
            ' cmd is discarded before this statement is built.
            cmd = "create table matchparent ("
            ' numeric(13,0) holds whole numbers of up to 13 digits, e.g. 9999999999999. The type
            ' keyword itself comes from str_numeric, so the generated SQL follows whatever that
            ' string holds.
            cmd = cmd & " mpkey              " & str_numeric & "(13,0) not null,"
            ' Written as a literal VarChar rather than through str_varchar, so this column keeps
            ' this spelling even if str_varchar changes for the others.
            cmd = cmd & " mporgname          VarChar(80)      null,"
            cmd = cmd & " mpaka              " & str_varchar & "(80)      null,"
            cmd = cmd & " mpfundname         " & str_varchar & "(80)      null,"
            cmd = cmd & " mptitle            " & str_varchar & "(10)      null,"
            cmd = cmd & " mpfname            " & str_varchar & "(20)      null,"
            cmd = cmd & " mpmiddle           Char(1)          null,"
            cmd = cmd & " mplname            " & str_varchar & "(20)      null,"
            cmd = cmd & " mpsuffix           " & str_varchar & "(10)      null,"
            cmd = cmd & " mpadmtitle         " & str_varchar & "(40)      null,"
            cmd = cmd & " mpaddr1            " & str_varchar & "(40)      null,"
            cmd = cmd & " mpaddr2            " & str_varchar & "(40)      null,"
            cmd = cmd & " mpcity             " & str_varchar & "(25)      null,"
            cmd = cmd & " mpstate            Char(2)          null,"
            cmd = cmd & " mpzip5             Char(5)          null,"
            cmd = cmd & " mpzip4             Char(4)          null,"
            cmd = cmd & " mpphone            Char(10)         null,"
            cmd = cmd & " mpphoneext         Char(10)         null,"
            ' numeric(12,2) keeps 12 digits with 2 after the point, so the largest value is
            ' 9999999999.99. Three numbered minimum/maximum pairs come first, followed by the
            ' single mpannmax.
            cmd = cmd & " mpminimum1         " & str_numeric & "(12, 2)   null,"
            cmd = cmd & " mpmaximum1         " & str_numeric & "(12, 2)   null,"
            cmd = cmd & " mpminimum2         " & str_numeric & "(12, 2)   null,"
            cmd = cmd & " mpmaximum2         " & str_numeric & "(12, 2)   null,"
            cmd = cmd & " mpminimum3         " & str_numeric & "(12, 2)   null,"
            cmd = cmd & " mpmaximum3         " & str_numeric & "(12, 2)   null,"
            cmd = cmd & " mpannmax           " & str_numeric & "(12, 2)   null,"
            ' The three ratio columns are stored as three-character text, not as numbers, so no
            ' arithmetic or range check applies in the database.
            cmd = cmd & " mpratio1           Char(3)          null,"
            cmd = cmd & " mpratio2           Char(3)          null,"
            cmd = cmd & " mpratio3           Char(3)          null,"
            cmd = cmd & " mpfiscalyr         " & str_varchar & "(30)      null,"
            ' From here through mpsemiann every column is a one-character Char(1). The SQL puts no
            ' check constraint on which character is stored.
            cmd = cmd & " mpallelig          Char(1)          null,"
            cmd = cmd & " mpfullelig         Char(1)          null,"
            cmd = cmd & " mpsalelig          Char(1)          null,"
            cmd = cmd & " mppartelig         Char(1)          null,"
            cmd = cmd & " mpretelig          Char(1)          null,"
            cmd = cmd & " mpspelig           Char(1)          null,"
            cmd = cmd & " mpboarddir         Char(1)          null,"
            cmd = cmd & " mpfouryear         Char(1)          null,"
            cmd = cmd & " mpgradschl         Char(1)          null,"
            cmd = cmd & " mpcommun           Char(1)          null,"
            cmd = cmd & " mpseminary         Char(1)          null,"
            cmd = cmd & " mpsecondry         Char(1)          null,"
            cmd = cmd & " mpelemschl         Char(1)          null,"
            cmd = cmd & " mptechschl         Char(1)          null,"
            cmd = cmd & " mpdonrform         Char(1)          null,"
            cmd = cmd & " mpinstform         Char(1)          null,"
            cmd = cmd & " mpdonorphn         Char(1)          null,"
            cmd = cmd & " mpemprecpt         Char(1)          null,"
            cmd = cmd & " mpdonorweb         Char(1)          null,"
            cmd = cmd & " mpreceipt          Char(1)          null,"
            cmd = cmd & " mpacklettr         Char(1)          null,"
            cmd = cmd & " mpathletic         Char(1)          null,"
            cmd = cmd & " mpathlschl         Char(1)          null,"
            cmd = cmd & " mpathlbld          Char(1)          null,"
            cmd = cmd & " mpalumni           Char(1)          null,"
            cmd = cmd & " mpgradreg          Char(1)          null,"
            cmd = cmd & " mpfamily           Char(1)          null,"
            cmd = cmd & " mpmembreq          Char(1)          null,"
            cmd = cmd & " mppatient          Char(1)          null,"
            cmd = cmd & " mphealth           Char(1)          null,"
            cmd = cmd & " mpmuseum           Char(1)          null,"
            cmd = cmd & " mpsocserv          Char(1)          null,"
            cmd = cmd & " mpperfarts         Char(1)          null,"
            cmd = cmd & " mppubradio         Char(1)          null,"
            cmd = cmd & " mpreligion         Char(1)          null,"
            cmd = cmd & " mpeviron           Char(1)          null,"
            cmd = cmd & " mpcultural         Char(1)          null,"
            cmd = cmd & " mpcharity          Char(1)          null,"
            cmd = cmd & " mpfratsor          Char(1)          null,"
            cmd = cmd & " mphospital         Char(1)          null,"
            cmd = cmd & " mpcontine          Char(1)          null,"
            cmd = cmd & " mpmonthly          Char(1)          null,"
            cmd = cmd & " mpquartrly         Char(1)          null,"
            cmd = cmd & " mpannual           Char(1)          null,"
            cmd = cmd & " mpsemiann          Char(1)          null,"
            ' Char(2) is fixed length, so a one-character value is padded with a trailing space
            ' when stored.
            cmd = cmd & " mpqmonth1          Char(2)          null,"
            cmd = cmd & " mpqmonth2          Char(2)          null,"
            cmd = cmd & " mpqmonth3          Char(2)          null,"
            cmd = cmd & " mpqmonth4          Char(2)          null,"
            cmd = cmd & " mpsemim1           Char(2)          null,"
            cmd = cmd & " mpsemim2           Char(2)          null,"
            cmd = cmd & " mpannmonth         Char(2)          null,"
            cmd = cmd & " mpemail            " & str_varchar & "(100)     null,"
            cmd = cmd & " mpcompurl          " & str_varchar & "(200)     null,"
            cmd = cmd & " mpcomment1         " & str_varchar & "(50)      null,"
            cmd = cmd & " mpcomment2         " & str_varchar & "(50)      null,"
            cmd = cmd & " mpcomment3         " & str_varchar & "(50)      null,"
            cmd = cmd & " mpcomment4         " & str_varchar & "(50)      null,"
            ' str_date carries no size. The trailing spaces are padding only and do not affect the
            ' SQL.
            cmd = cmd & " mpdate             " & str_date & "             null,"
            cmd = cmd & " mppassword         " & str_varchar & "(32)      null,"
            cmd = cmd & " mpfndname          " & str_varchar & "(110)     null,"
            cmd = cmd & " mpgiftform         Char(1)          null,"
            cmd = cmd & " mpgifturl          " & str_varchar & "(200)     null,"
            ' mpdeadline is ten-character text rather than str_date, so the database does no date
            ' validation or date comparison on it.
            cmd = cmd & " mpdeadline         char(10)                     null,"
            cmd = cmd & " mpprior            Char(1)          null,"
            cmd = cmd & " mpcrdate           " & str_date & "             null,"
            cmd = cmd & " mpcruser           " & str_varchar & "(30)      null,"
            cmd = cmd & " mpsource           char(6)          null,"
            cmd = cmd & " mpsmashd           " & str_varchar & "(30)      null,"
            ' The three mpcomm columns allow 254 characters each, far more than the 50 allowed for
            ' the mpcomment1 to mpcomment4 columns above.
            cmd = cmd & " mpcomm1            " & str_varchar & "(254)      null,"
            cmd = cmd & " mpcomm2            " & str_varchar & "(254)      null,"
            cmd = cmd & " mpcomm3            " & str_varchar & "(254)      null,"
            cmd = cmd & " mpencsys           char(12)                      null,"
            cmd = cmd & " mpel08             char(1)                      null,"
            cmd = cmd & " mpsr01             char(2)                      null,"
            cmd = cmd & " mpsr02             char(2)                      null,"
            cmd = cmd & " mpsr03             char(2)                      null,"
            cmd = cmd & " mpsr04             char(2)                      null,"
            cmd = cmd & " mppr08             char(1)                      null,"
            cmd = cmd & " mpprphone          char(10)                      null,"
            cmd = cmd & " mpprregurl         " & str_varchar & "(80)      null,"
            cmd = cmd & " mpot12             char(1)                      null,"
            cmd = cmd & " mpvp01             char(1)                      null,"
            cmd = cmd & " mpvpmin            char(4)                      null,"
            cmd = cmd & " mpvpper            " & str_varchar & "(20)      null,"
            cmd = cmd & " mpvpmonths         char(2)                      null,"
            cmd = cmd & " mpvprate           " & str_numeric & "(12, 2)   null,"
            cmd = cmd & " mpat04             char(1)                      null,"
            cmd = cmd & " mpretratio         char(10)                      null,"
            cmd = cmd & " mpdistfy           " & str_varchar & "(30)       null,"
            cmd = cmd & " mprest01           char(1)                       null,"
            cmd = cmd & " mprest02           char(1)                       null,"
            ' This is the last column, so it has no trailing comma. A column added after it needs
            ' a comma appended here, or the statement becomes invalid.
            cmd = cmd & " mprest03           char(1)                       null"
            ' Closes the column list. str_tablespdata is appended after the closing parenthesis,
            ' so whatever it holds is applied to the whole table rather than to a column.
            cmd = cmd & ")   "
            cmd = cmd & str_tablespdata
            ' Pumps the Windows Forms message queue before the blocking SQLExecDirect call, so the
            ' interface can repaint between successive table creations.
            System.Windows.Forms.Application.DoEvents()
            ' Len(cmd) passes the exact character count as the statement length, so the driver
            ' reads exactly the assembled text.
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            ' Only SQL_ERROR takes the error path. Other codes, such as SQL_SUCCESS_WITH_INFO,
            ' fall through to the close in the Else branch.
            If retcode = SQL_ERROR Then
                ' Both the connection and the statement handle go to DescribeError, so diagnostics
                ' can be gathered for the statement that just failed. SQLFreeStmt is not called on
                ' this path.
                DescribeError(ghdbc, ghstmt)
            Else
                ' In ODBC, option 0 is SQL_CLOSE: it closes any cursor and discards pending
                ' results while keeping ghstmt allocated for the next create. retcode is
                ' overwritten here, so the create's own result is gone after this line.
                retcode = SQLFreeStmt(ghstmt, 0)
            End If

        End If
    End Function
	
    ''' <summary>
    ''' Creates matchsubsidiary, with mskey and msmpkey as its two not-null columns. It gates on
    ''' ctype_Renamed and executes exactly as matchparent_create does.
    ''' </summary>
    Function matchsubsidiary_create(ByRef ctype_Renamed As Short) As Short
        If ctype_Renamed = 0 Then
            ' Clearing cmd before appending gives the same result as the direct assignment used in
            ' matchparent_create: no earlier text survives.
            cmd = ""
            cmd = cmd & "create table matchsubsidiary ("
            cmd = cmd & " mskey              " & str_numeric & "(13,0) not null,"
            ' Like mporgname, this is a literal VarChar, not built from str_varchar.
            cmd = cmd & " mssubname          VarChar(80)      null,"
            cmd = cmd & " msdate             " & str_date & "             null,"
            ' msmpkey has the same numeric(13,0) shape as matchparent's mpkey and must be filled.
            ' No foreign key is declared, so the database does not check the value against
            ' matchparent.
            cmd = cmd & " msmpkey                          " & str_numeric & "(13,0) not null,"
            cmd = cmd & " mscrdate           " & str_date & "             null,"
            cmd = cmd & " mscruser           " & str_varchar & "(30)      null,"
            cmd = cmd & " mssource           char(6)          null,"
            ' Final column without a trailing comma. Keep the comma rule in mind when adding
            ' columns.
            cmd = cmd & " mssmashd           " & str_varchar & "(30)      null"
            cmd = cmd & ")   "
            cmd = cmd & str_tablespdata
            System.Windows.Forms.Application.DoEvents()
            ' Same execute, report and close sequence as in matchparent_create, on the same shared
            ' handle.
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = SQLFreeStmt(ghstmt, 0)
            End If
        End If

    End Function
	
    ''' <summary>
    ''' Creates matchfoundation. mfkey is its only not-null column. The rest is mfparname, then
    ''' three identical groups of fourteen contact columns suffixed _2, _3 and _4, then dates, audit
    ''' columns and one mfsmashd per group.
    ''' </summary>
    Function matchfoundation_create(ByRef ctype_Renamed As Short) As Short
        If ctype_Renamed = 0 Then
            cmd = ""
            cmd = cmd & "create table matchfoundation ("
            cmd = cmd & " mfkey              " & str_numeric & "(13,0) not null,"
            ' mfparname sits outside the numbered groups, and no group carries a _1 suffix.
            cmd = cmd & " mfparname          " & str_varchar & "(80)      null,"
            ' Group _2 begins: title, first, middle, last, suffix, admin, organisation, two
            ' address lines, city, state, zip5, zip4 and phone. The organisation column is spelled
            ' mforgname2, without the underscore the other columns use.
            cmd = cmd & " mftitle_2          " & str_varchar & "(10)      null,"
            cmd = cmd & " mffname_2          " & str_varchar & "(20)      null,"
            cmd = cmd & " mfmiddle_2         Char(1)                      null,"
            cmd = cmd & " mflname_2          " & str_varchar & "(20)      null,"
            cmd = cmd & " mfsuffix_2         " & str_varchar & "(10)      null,"
            cmd = cmd & " mfadmin_2          " & str_varchar & "(40)      null,"
            cmd = cmd & " mforgname2         " & str_varchar & "(80)      null,"
            cmd = cmd & " mfaddr1_2          " & str_varchar & "(40)      null,"
            cmd = cmd & " mfaddr2_2          " & str_varchar & "(40)      null,"
            cmd = cmd & " mfcity_2           " & str_varchar & "(25)      null,"
            cmd = cmd & " mfstate_2          Char(2)                      null,"
            cmd = cmd & " mfzip5_2           Char(5)                      null,"
            cmd = cmd & " mfzip4_2           Char(4)                      null,"
            cmd = cmd & " mfphone_2          Char(10)                     null,"
            ' Group _3 repeats the same fourteen columns with identical sizes. A size change in
            ' one group is not carried to the others automatically.
            cmd = cmd & " mftitle_3          " & str_varchar & "(10)      null,"
            cmd = cmd & " mffname_3          " & str_varchar & "(20)      null,"
            cmd = cmd & " mfmiddle_3         Char(1)                      null,"
            cmd = cmd & " mflname_3          " & str_varchar & "(20)      null,"
            cmd = cmd & " mfsuffix_3         " & str_varchar & "(10)      null,"
            cmd = cmd & " mfadmin_3          " & str_varchar & "(40)      null,"
            cmd = cmd & " mforgname3         " & str_varchar & "(80)      null,"
            cmd = cmd & " mfaddr1_3          " & str_varchar & "(40)      null,"
            cmd = cmd & " mfaddr2_3          " & str_varchar & "(40)      null,"
            cmd = cmd & " mfcity_3           " & str_varchar & "(25)      null,"
            cmd = cmd & " mfstate_3          Char(2)                      null,"
            cmd = cmd & " mfzip5_3           Char(5)                      null,"
            cmd = cmd & " mfzip4_3           Char(4)                      null,"
            cmd = cmd & " mfphone_3          Char(10)                     null,"
            ' Group _4 is the third and last repetition of the fourteen-column block.
            cmd = cmd & " mftitle_4          " & str_varchar & "(10)      null,"
            cmd = cmd & " mffname_4          " & str_varchar & "(20)      null,"
            cmd = cmd & " mfmiddle_4         Char(1)                      null,"
            cmd = cmd & " mflname_4          " & str_varchar & "(20)      null,"
            cmd = cmd & " mfsuffix_4         " & str_varchar & "(10)      null,"
            cmd = cmd & " mfadmin_4          " & str_varchar & "(40)      null,"
            cmd = cmd & " mforgname4         " & str_varchar & "(80)      null,"
            cmd = cmd & " mfaddr1_4          " & str_varchar & "(40)      null,"
            cmd = cmd & " mfaddr2_4          " & str_varchar & "(40)      null,"
            cmd = cmd & " mfcity_4           " & str_varchar & "(25)      null,"
            cmd = cmd & " mfstate_4          Char(2)                      null,"
            cmd = cmd & " mfzip5_4           Char(5)                      null,"
            cmd = cmd & " mfzip4_4           Char(4)                      null,"
            cmd = cmd & " mfphone_4          Char(10)                     null,"
            ' mfdate and mfcrdate use str_date, while the audit user and source follow the same
            ' shape as in matchparent and matchsubsidiary.
            cmd = cmd & " mfdate             " & str_date & "             null,"
            cmd = cmd & " mfcrdate           " & str_date & "             null,"
            cmd = cmd & " mfcruser           " & str_varchar & "(30)      null,"
            cmd = cmd & " mfsource           char(6)                      null,"
            cmd = cmd & " mfsmashd           " & str_varchar & "(30)      null,"
            ' mfsmashd_2 to mfsmashd_4 parallel the three contact groups alongside the ungrouped
            ' mfsmashd.
            cmd = cmd & " mfsmashd_2         " & str_varchar & "(30)      null,"
            cmd = cmd & " mfsmashd_3         " & str_varchar & "(30)      null,"
            ' Last column, so no comma.
            cmd = cmd & " mfsmashd_4         " & str_varchar & "(30)      null"
            cmd = cmd & ")   "
            cmd = cmd & str_tablespdata
            System.Windows.Forms.Application.DoEvents()
            ' Executed and closed the same way as the other tables. On error ghstmt is left as it
            ' is.
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = SQLFreeStmt(ghstmt, 0)
            End If
        End If

    End Function
	
    ''' <summary>
    ''' Creates contactinfo. ctype_Renamed is Optional with a default of 0, so a call with no
    ''' argument creates the table. Unlike the other three functions, this one does not call
    ''' DoEvents before executing.
    ''' </summary>
    Function contactinfo_create(Optional ByRef ctype_Renamed As Short = 0) As Short
        If ctype_Renamed = 0 Then

            ' The leading space is harmless. Plain assignment again discards earlier cmd text.
            cmd = " create table contactinfo ("
            ' str_identity sits between the type and not null, so whether contkey is generated by
            ' the database depends entirely on what that string holds.
            cmd = cmd & " contkey          " & str_numeric & "(13,0) " & str_identity & " not null,"
            cmd = cmd & " contid           char(10)              not null,"
            cmd = cmd & " contdoc          char(1)               null,"
            cmd = cmd & " contdate         " & str_date & "              null,"
            cmd = cmd & " contuserid       " & str_varchar & "(30)           null,"
            cmd = cmd & " contugroup       char(1)               null,"
            cmd = cmd & " conttitle        char(30)              null,"
            cmd = cmd & " contfirst        char(30)              null,"
            cmd = cmd & " contmiddle       char(30)              null,"
            cmd = cmd & " contlast         char(55)              null,"
            cmd = cmd & " contsuffix       char(30)              null,"
            cmd = cmd & " contsalut        " & str_varchar & "(110)          null,"
            ' Any not-null column with no default, like this one, must be supplied on every
            ' insert, or the database rejects the row.
            cmd = cmd & " contsalflg       char(1)           not null,"
            cmd = cmd & " contsortnm       char(30)              null,"
            cmd = cmd & " contntype        char(6)               null,"
            cmd = cmd & " contlinkid       char(10)              null,"
            cmd = cmd & " contjobttl       char(50)              null,"
            cmd = cmd & " contaddrl1       char(60)              null,"
            cmd = cmd & " contaddrl2       char(60)              null,"
            cmd = cmd & " contaddrl3       char(60)              null,"
            cmd = cmd & " contcity         char(30)              null,"
            ' The seven geography columns contplace, contcntry, contcounty, contregion,
            ' contdstrct, contterrit and contzone are all not null, unlike the address lines and
            ' contcity.
            cmd = cmd & " contplace        char(6)           not null,"
            cmd = cmd & " contcntry        char(6)           not null,"
            cmd = cmd & " contcounty       char(30)          not null,"
            cmd = cmd & " contzipcod       char(15)              null,"
            cmd = cmd & " contregion       char(6)           not null,"
            cmd = cmd & " contdstrct       char(6)           not null,"
            cmd = cmd & " contterrit       char(6)           not null,"
            cmd = cmd & " contzone         char(6)           not null,"
            cmd = cmd & " contaddrfl       char(1)           not null,"
            ' contaddrky and contlnkkey below share contkey's numeric(13,0) shape and are
            ' required, but no foreign key is declared for either.
            cmd = cmd & " contaddrky       " & str_numeric & "(13,0)     not null,"
            cmd = cmd & " contphone        " & str_varchar & "(30)           null,"
            cmd = cmd & " contfaxph        " & str_varchar & "(30)           null,"
            cmd = cmd & " contemail        " & str_varchar & "(200)          null,"
            ' The ten one-character flags are all required, so each insert must supply all ten.
            cmd = cmd & " contflag1        char(1)           not null,"
            cmd = cmd & " contflag2        char(1)           not null,"
            cmd = cmd & " contflag3        char(1)           not null,"
            cmd = cmd & " contflag4        char(1)           not null,"
            cmd = cmd & " contflag5        char(1)           not null,"
            cmd = cmd & " contflag6        char(1)           not null,"
            cmd = cmd & " contflag7        char(1)           not null,"
            cmd = cmd & " contflag8        char(1)           not null,"
            cmd = cmd & " contflag9        char(1)           not null,"
            cmd = cmd & " contflag10       char(1)           not null,"
            cmd = cmd & " contsource       char(6)           not null,"
            cmd = cmd & " contlnkfil       char(2)               null,"
            cmd = cmd & " contlnkkey       " & str_numeric & "(13,0)     not null,"
            cmd = cmd & " contdate1        " & str_date & "              null,"
            cmd = cmd & " contdate2        " & str_date & "              null,"
            ' str_money is appended with no size or scale, so precision depends on that string.
            cmd = cmd & " contmny1         " & str_money & "                 null,"
            cmd = cmd & " contmny2         " & str_money & "                 null,"
            ' numeric(10,0) holds whole numbers up to 9999999999. The space before the parenthesis
            ' is carried into the SQL text.
            cmd = cmd & " contnum1         " & str_numeric & " (10,0)        null,"
            cmd = cmd & " contnum2         " & str_numeric & " (10,0)        null,"
            cmd = cmd & " contyesno        char(1)           not null,"
            cmd = cmd & " contlook1        char(6)               null,"
            cmd = cmd & " contlook2        char(6)               null,"
            cmd = cmd & " contlook3        char(6)               null,"
            cmd = cmd & " conttext         " & str_varchar & " (255)         null,"
            cmd = cmd & " contfnum         char(2)               null,"
            cmd = cmd & " contcrdate       " & str_date & "              null,"
            ' contcomm allows 4000 characters, the widest column built in these four functions.
            cmd = cmd & " contcomm         " & str_varchar & "(4000)         null,"
            ' From here on the fragments start without a leading space. The previous fragment's
            ' trailing comma still separates them, giving "null,contdate3". Dates 10 to 12 are
            ' spelled contdte10 to contdte12.
            cmd = cmd & "contdate3    " & str_date & "   null,"
            cmd = cmd & "contdate4    " & str_date & "   null,"
            cmd = cmd & "contdate5    " & str_date & "   null,"
            cmd = cmd & "contdate6    " & str_date & "   null,"
            cmd = cmd & "contdate7    " & str_date & "   null,"
            cmd = cmd & "contdate8    " & str_date & "   null,"
            cmd = cmd & "contdate9    " & str_date & "   null,"
            cmd = cmd & "contdte10    " & str_date & "   null,"
            cmd = cmd & "contdte11    " & str_date & "   null,"
            cmd = cmd & "contdte12    " & str_date & "   null,"
            ' Money columns 3 to 12 continue the numbering begun by contmny1 and contmny2 above.
            cmd = cmd & "contmny3     " & str_money & "   null,"
            cmd = cmd & "contmny4     " & str_money & "   null,"
            cmd = cmd & "contmny5     " & str_money & "   null,"
            cmd = cmd & "contmny6     " & str_money & "   null,"
            cmd = cmd & "contmny7     " & str_money & "   null,"
            cmd = cmd & "contmny8     " & str_money & "   null,"
            cmd = cmd & "contmny9     " & str_money & "   null,"
            cmd = cmd & "contmny10    " & str_money & "   null,"
            cmd = cmd & "contmny11    " & str_money & "   null,"
            cmd = cmd & "contmny12    " & str_money & "   null,"
            ' Number columns 3 to 12 are numeric(10,0), like contnum1 and contnum2.
            cmd = cmd & "contnum3     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "contnum4     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "contnum5     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "contnum6     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "contnum7     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "contnum8     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "contnum9     " & str_numeric & "(10,0)   null,"
            cmd = cmd & "contnum10    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "contnum11    " & str_numeric & "(10,0)   null,"
            cmd = cmd & "contnum12    " & str_numeric & "(10,0)   null,"
            ' The ten check columns are required, adding ten more values every insert must supply.
            cmd = cmd & "contchk1     char(1)     not null,"
            cmd = cmd & "contchk2     char(1)     not null,"
            cmd = cmd & "contchk3     char(1)     not null,"
            cmd = cmd & "contchk4     char(1)     not null,"
            cmd = cmd & "contchk5     char(1)     not null,"
            cmd = cmd & "contchk6     char(1)     not null,"
            cmd = cmd & "contchk7     char(1)     not null,"
            cmd = cmd & "contchk8     char(1)     not null,"
            cmd = cmd & "contchk9     char(1)     not null,"
            cmd = cmd & "contchk10    char(1)     not null,"
            ' Five free-text columns of up to 255 characters each, all nullable.
            cmd = cmd & "conttxt1     " & str_varchar & "(255)   null,"
            cmd = cmd & "conttxt2     " & str_varchar & "(255)   null,"
            cmd = cmd & "conttxt3     " & str_varchar & "(255)   null,"
            cmd = cmd & "conttxt4     " & str_varchar & "(255)   null,"
            ' Final column without a comma. The closing parenthesis and str_tablespdata follow.
            cmd = cmd & "conttxt5     " & str_varchar & "(255)   null"
            cmd = cmd & " ) "
            cmd = cmd & str_tablespdata
            ' No DoEvents precedes this call, so the interface is not pumped while this statement
            ' runs.
            retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
            If retcode = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            Else
                ' Closes the statement for reuse, overwriting retcode with the close result.
                retcode = SQLFreeStmt(ghstmt, 0)
            End If

        End If

    End Function
	
End Module
