' Builds and runs CREATE TABLE statements for three tables: audit_plannedgifts, audit_finance and
' audit_demogrph. Each statement runs only when checkforcolumn returns False for that table's key
' column. Every table starts with the same five columns: an identity primarykey, then changetype,
' changerowtype, changedate and changeuser. After those it repeats a record layout whose column
' names carry the plan, fin or demo prefix, and every column but primarykey is nullable. The subs
' share module state declared elsewhere in the partial module: the cmd string, the str_ type
' fragments, the ODBC handles ghstmt and ghdbc, and retcode. Each sub resets cmd before building
' it, so the shown code imposes no call order among them.
Partial Module audit_tables
    ''' <summary>
    ''' Creates audit_plannedgifts unless checkforcolumn reports the plankey column for it. When the
    ''' create is skipped, no ODBC call is made and retcode keeps whatever value it already held.
    ''' </summary>
    Public Sub audit_plannedgifts_create()
        ' The probe names the record key column, not one of the audit columns, and the string
        ' passed as collist holds that single name.
        Dim collist As String = "plankey"
        Dim tblname As String = "audit_plannedgifts"
        ' Everything below runs only on a False result. A True result skips the DDL and every ODBC
        ' call, so an existing table is left exactly as it is and never gains columns added to
        ' this statement later.
        If checkforcolumn(collist, tblname) = False Then
            ' cmd and cmd$ name the same String variable, because the $ is only a type character.
            ' This plain assignment therefore discards any text a previous sub left in it, and
            ' every later line appends to it.
            cmd = "create table audit_plannedgifts ("
            ' This is the only not-null column, a whole number of up to 13 digits. str_identity is
            ' spliced in between the type and "not null", so whatever text it holds must be valid
            ' in that position.
            cmd$ = cmd$ & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
            ' changetype and changerowtype are fixed-width char(6), so under standard char
            ' semantics shorter values are stored padded with trailing blanks to six characters.
            cmd$ = cmd$ & " changetype            char(6)                  null,"
            cmd$ = cmd$ & " changerowtype         char(6)                  null,"
            ' Every type except char comes from a str_ variable, so the date, varchar, money and
            ' numeric spellings follow whatever those module strings hold. Only the char columns
            ' use a literal type name.
            cmd$ = cmd$ & " changedate            " & str_date & "         null,"
            cmd$ = cmd$ & " changeuser            " & str_varchar & "(30)  null,"
            ' From here on the columns repeat the planned-gift record layout. plankey has the same
            ' numeric(13,0) shape as primarykey, but it is nullable and declares no uniqueness, so
            ' one plankey value can appear on many rows.
            cmd$ = cmd$ & " plankey     " & str_numeric & "(13,0)          null,"
            cmd$ = cmd$ & " planid      char(10)              null,"
            cmd$ = cmd$ & " plandoc     char(1)               null    ,"
            cmd$ = cmd$ & " plandate    " & str_date & "              null    ,"
            cmd$ = cmd$ & " planuserid  " & str_varchar & "(30)       null,"
            cmd$ = cmd$ & " planugroup    char(1)             null    ,"
            cmd$ = cmd$ & " planratedt  " & str_date & "              null    ,"
            cmd$ = cmd$ & " planaskdt   " & str_date & "              null    ,"
            cmd$ = cmd$ & " planfunddt  " & str_date & "              null    ,"
            cmd$ = cmd$ & " plandecdat  " & str_date & "              null    ,"
            cmd$ = cmd$ & " planpurpos  char(50)              null    ,"
            cmd$ = cmd$ & " plancampyr  char(4)               null    ,"
            cmd$ = cmd$ & " plansol     char(6)               null,"
            cmd$ = cmd$ & " plancamp    char(6)               null,"
            cmd$ = cmd$ & " plangoal    char(6)               null,"
            cmd$ = cmd$ & " plandiv     char(6)               null,"
            cmd$ = cmd$ & " planratamt  " & str_money & "                 null,"
            cmd$ = cmd$ & " planaskamt  " & str_money & "                 null,"
            cmd$ = cmd$ & " planfndamt  " & str_money & "                 null,"
            cmd$ = cmd$ & " plantype    char(6)               null,"
            cmd$ = cmd$ & " planinstru  char(6)               null,"
            cmd$ = cmd$ & " planstew    char(6)               null,"
            cmd$ = cmd$ & " planstewyr  char(4)               null    ,"
            cmd$ = cmd$ & " planstrtyr  char(4)               null    ,"
            cmd$ = cmd$ & " planstrtmn  char(2)               null    ,"
            cmd$ = cmd$ & " planpropfl  char(1)               null,"
            cmd$ = cmd$ & " plangflag   char(1)               null,"
            cmd$ = cmd$ & " planrelflg  char(1)               null,"
            cmd$ = cmd$ & " planactflg   char(1)              null,"
            cmd$ = cmd$ & " planpgrflg   char(1)              null,"
            cmd$ = cmd$ & " plansource  char(6)               null,"
            ' Numeric with scale 0 holds integers of up to ten digits. For example, 9999999999
            ' fits but 10000000000 exceeds the precision.
            cmd$ = cmd$ & " planpoint   " & str_numeric & "(10,0)                   null    ,"
            cmd$ = cmd$ & " plancrdate  " & str_date & "              null    ,"
            cmd$ = cmd$ & " planfnum    char(2)               null    ,"
            ' The comment column is a varchar of 4000, the widest column in this table. The other
            ' varchar columns here are 30, 65, 80 or 255.
            cmd$ = cmd$ & " plancomm    " & str_varchar & "(4000)          null    ,"
            cmd$ = cmd$ & " plansolnam  " & str_varchar & "(65)          null    ,"
            cmd$ = cmd$ & " plandate1    " & str_date & "              null,"
            cmd$ = cmd$ & " plandate2    " & str_date & "              null,"
            cmd$ = cmd$ & " planmny1     " & str_money & "                 null,"
            cmd$ = cmd$ & " planmny2     " & str_money & "                 null,"
            cmd$ = cmd$ & " plannum1     " & str_numeric & "(10,0)         null,"
            cmd$ = cmd$ & " plannum2     " & str_numeric & "(10,0)         null,"
            cmd$ = cmd$ & " planyesno    char(1)               null,"
            cmd$ = cmd$ & " planlook1    char(6)               null,"
            cmd$ = cmd$ & " planlook2    char(6)               null,"
            cmd$ = cmd$ & " planlook3    char(6)               null,"
            cmd$ = cmd$ & " plantext     " & str_varchar & "(255)          null,"
            ' planpdistr is the only column here with a nonzero scale. numeric(10,5) keeps five
            ' digits after the decimal point and five before it, so 12345.67890 fits while
            ' 123456.0 does not.
            cmd$ = cmd$ & " planpdistr   " & str_numeric & "(10,5)         null,"
            cmd$ = cmd$ & " planjntid    char(10)                   null,"
            ' The joint key has the same numeric(13,0) shape as plankey, so any 13-digit key value
            ' copied into it keeps its full range.
            cmd$ = cmd$ & " planjntkey   " & str_numeric & "(13,0)  null,"
            cmd$ = cmd$ & " planrest        char(6)               null,"
            cmd$ = cmd$ & " planacctnm  " & str_varchar & "(80)  null,"
            cmd$ = cmd$ & " planacctno     char(30)              null    ,"
            cmd$ = cmd$ & " planacctcf     char(1)               null    ,"
            cmd$ = cmd$ & " planacctid     char(10)              null    ,"
            cmd$ = cmd$ & " planacctnt     char(1)              null    ,"
            ' "char (6)" with a space before the length is still char of length 6, because
            ' whitespace between tokens is allowed in SQL.
            cmd$ = cmd$ & " planacctgp     char (6)             null,"
            cmd$ = cmd$ & " planacdprt     char (6)             null,"
            ' From this line the fragments start without a leading space. The previous fragment
            ' ends in a comma, which already separates the tokens, so the joined text reads
            ' "null,plandate3 ..." and still parses.
            cmd$ = cmd$ & "plandate3    " & str_date & "   null,"
            cmd$ = cmd$ & "plandate4    " & str_date & "   null,"
            cmd$ = cmd$ & "plandate5    " & str_date & "   null,"
            cmd$ = cmd$ & "plandate6    " & str_date & "   null,"
            cmd$ = cmd$ & "plandate7    " & str_date & "   null,"
            cmd$ = cmd$ & "plandate8    " & str_date & "   null,"
            cmd$ = cmd$ & "plandate9    " & str_date & "   null,"
            cmd$ = cmd$ & "plandte10    " & str_date & "   null,"
            cmd$ = cmd$ & "plandte11    " & str_date & "   null,"
            cmd$ = cmd$ & "plandte12    " & str_date & "   null,"
            cmd$ = cmd$ & "planmny3     " & str_money & "   null,"
            cmd$ = cmd$ & "planmny4     " & str_money & "   null,"
            cmd$ = cmd$ & "planmny5     " & str_money & "   null,"
            cmd$ = cmd$ & "planmny6     " & str_money & "   null,"
            cmd$ = cmd$ & "planmny7     " & str_money & "   null,"
            cmd$ = cmd$ & "planmny8     " & str_money & "   null,"
            cmd$ = cmd$ & "planmny9     " & str_money & "   null,"
            cmd$ = cmd$ & "planmny10    " & str_money & "   null,"
            cmd$ = cmd$ & "planmny11    " & str_money & "   null,"
            cmd$ = cmd$ & "planmny12    " & str_money & "   null,"
            cmd$ = cmd$ & "plannum3     " & str_numeric & "(10,0)   null,"
            cmd$ = cmd$ & "plannum4     " & str_numeric & "(10,0)   null,"
            cmd$ = cmd$ & "plannum5     " & str_numeric & "(10,0)   null,"
            cmd$ = cmd$ & "plannum6     " & str_numeric & "(10,0)   null,"
            cmd$ = cmd$ & "plannum7     " & str_numeric & "(10,0)   null,"
            cmd$ = cmd$ & "plannum8     " & str_numeric & "(10,0)   null,"
            cmd$ = cmd$ & "plannum9     " & str_numeric & "(10,0)   null,"
            cmd$ = cmd$ & "plannum10    " & str_numeric & "(10,0)   null,"
            cmd$ = cmd$ & "plannum11    " & str_numeric & "(10,0)   null,"
            cmd$ = cmd$ & "plannum12    " & str_numeric & "(10,0)   null,"
            ' There are twelve single-character chk columns here, against ten in audit_finance and
            ' audit_demogrph. Code that copies chk columns by number must allow for the count in
            ' each table.
            cmd$ = cmd$ & "planchk1     char(1)                  null,"
            cmd$ = cmd$ & "planchk2     char(1)                  null,"
            cmd$ = cmd$ & "planchk3     char(1)                  null,"
            cmd$ = cmd$ & "planchk4     char(1)                  null,"
            cmd$ = cmd$ & "planchk5     char(1)                  null,"
            cmd$ = cmd$ & "planchk6     char(1)                  null,"
            cmd$ = cmd$ & "planchk7     char(1)                  null,"
            cmd$ = cmd$ & "planchk8     char(1)                  null,"
            cmd$ = cmd$ & "planchk9     char(1)                  null,"
            cmd$ = cmd$ & "planchk10    char(1)                  null,"
            cmd$ = cmd$ & "planchk11    char(1)                  null,"
            cmd$ = cmd$ & "planchk12    char(1)                  null,"
            cmd$ = cmd$ & "plantxt1     " & str_varchar & "(255)   null,"
            cmd$ = cmd$ & "plantxt2     " & str_varchar & "(255)   null,"
            cmd$ = cmd$ & "plantxt3     " & str_varchar & "(255)   null,"
            cmd$ = cmd$ & "plantxt4     " & str_varchar & "(255)   null,"
            ' This fragment ends without a comma and the next one begins with it, so the separator
            ' is carried at the start of the following line instead of the end of this one.
            cmd$ = cmd$ & "plantxt5     " & str_varchar & "(255)   null"
            cmd$ = cmd$ & ",planlook4    char(6)                   null,"
            cmd$ = cmd$ & "planlook5    char(6)                    null,"
            ' The column list closes here with ")". To add a column, put it before this fragment,
            ' add a comma after planlook6 and move the parenthesis to the new last column, or the
            ' statement will not parse.
            cmd$ = cmd$ & "planlook6    char(6)                    null )"
            ' str_tablespdata is joined straight onto ")" with no separator added, and it is the
            ' last text in the statement.
            cmd$ = cmd$ & str_tablespdata
            ' The statement runs once by direct execution on the shared ghstmt handle. The length
            ' passed is Len(cmd$), the character count of the text, and the result goes into the
            ' module-level retcode.
            retcode = ODBC32.SQLExecDirect(ghstmt, cmd$, Len(cmd$))
            ' Only SQL_ERROR counts as failure here. Any other return code, including
            ' SQL_SUCCESS_WITH_INFO, takes the close branch.
            If retcode = ODBC32.SQL_ERROR Then
                ' The error is passed to DescribeError with both the connection and statement
                ' handles, and the close in the other branch is skipped on this path.
                DescribeError(ghdbc, ghstmt)
            Else
                ' Under ODBC, SQL_CLOSE closes any open cursor and discards pending results but
                ' keeps ghstmt allocated, so the next sub can reuse the same handle. retcode now
                ' holds this call's result instead of the execute result.
                retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Creates audit_finance under the same scheme as audit_plannedgifts, using finkey as the probe
    ''' column, and does nothing when checkforcolumn returns True.
    ''' </summary>
    Public Sub audit_finance_create()
        Dim collist As String = "finkey"
        Dim tblname As String = "audit_finance"
        ' A True result leaves an existing audit_finance untouched, including one built from an
        ' older column list.
        If checkforcolumn(collist, tblname) = False Then

            ' The finance layout has no purpose, campaign, account or extra lookup columns. It
            ' adds finpend and finupkey after the joint columns and ends with finratcomp,
            ' finactive and finadesrc.
            cmd = "create table audit_finance ("
            cmd$ = cmd$ & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
            cmd$ = cmd$ & " changetype            char(6)                  null,"
            cmd$ = cmd$ & " changerowtype         char(6)                  null,"
            cmd$ = cmd$ & " changedate            " & str_date & "         null,"
            cmd$ = cmd$ & " changeuser            " & str_varchar & "(30)  null,"
            cmd$ = cmd$ & " finkey      " & str_numeric & "(13,0)          null,"
            cmd$ = cmd$ & " finid       char(10)              null    ,"
            cmd$ = cmd$ & " findoc      char(1)               null    ,"
            cmd$ = cmd$ & " findate     " & str_date & "              null    ,"
            cmd$ = cmd$ & " finuserid   " & str_varchar & "(30)       null,"
            cmd$ = cmd$ & " finugroup   char(1)               null    ,"
            cmd$ = cmd$ & " fintype     char(6)               null,"
            ' finamount uses the str_money type and is the only money column outside the numbered
            ' mny series in this table.
            cmd$ = cmd$ & " finamount   " & str_money & "                 null    ,"
            cmd$ = cmd$ & " finevaldt   " & str_date & "              null    ,"
            cmd$ = cmd$ & " finacqdt    " & str_date & "              null    ,"
            cmd$ = cmd$ & " findescr    char(50)              null    ,"
            cmd$ = cmd$ & " finsource   char(6)               null,"
            cmd$ = cmd$ & " finpoint    " & str_numeric & "(10,0)                   null    ,"
            cmd$ = cmd$ & " finfnum     char(2)               null    ,"
            cmd$ = cmd$ & " fincrdate   " & str_date & "              null    ,"
            cmd$ = cmd$ & " fincomm     " & str_varchar & "(4000)          null    ,"
            cmd$ = cmd$ & " findate1    " & str_date & "              null,"
            cmd$ = cmd$ & " findate2    " & str_date & "              null,"
            cmd$ = cmd$ & " finmny1     " & str_money & "                 null,"
            cmd$ = cmd$ & " finmny2     " & str_money & "                 null,"
            cmd$ = cmd$ & " finnum1     " & str_numeric & "(10,0)         null,"
            cmd$ = cmd$ & " finnum2     " & str_numeric & "(10,0)         null,"
            cmd$ = cmd$ & " finyesno    char(1)               null,"
            cmd$ = cmd$ & " finlook1    char(6)               null,"
            cmd$ = cmd$ & " finlook2    char(6)               null,"
            cmd$ = cmd$ & " finlook3    char(6)               null,"
            cmd$ = cmd$ & " fintext     " & str_varchar & "(255)          null,"
            cmd$ = cmd$ & " finjntid    char(10)  null,"
            cmd$ = cmd$ & " finjntkey   " & str_numeric & "(13,0)  null,"
            cmd$ = cmd$ & " finpend         char(1)            null,"
            ' A space separates the numeric type from "(13,0)", which SQL reads as whitespace
            ' between tokens, so finupkey still has precision 13 and scale 0.
            cmd$ = cmd$ & " finupkey        " & str_numeric & " (13,0) null,"
            cmd$ = cmd$ & "findate3    " & str_date & "   null,"
            cmd$ = cmd$ & "findate4    " & str_date & "   null,"
            cmd$ = cmd$ & "findate5    " & str_date & "   null,"
            cmd$ = cmd$ & "findate6    " & str_date & "   null,"
            cmd$ = cmd$ & "findate7    " & str_date & "   null,"
            cmd$ = cmd$ & "findate8    " & str_date & "   null,"
            cmd$ = cmd$ & "findate9    " & str_date & "   null,"
            cmd$ = cmd$ & "findte10    " & str_date & "   null,"
            cmd$ = cmd$ & "findte11    " & str_date & "   null,"
            cmd$ = cmd$ & "findte12    " & str_date & "   null,"
            cmd$ = cmd$ & "finmny3     " & str_money & "   null,"
            cmd$ = cmd$ & "finmny4     " & str_money & "   null,"
            cmd$ = cmd$ & "finmny5     " & str_money & "   null,"
            cmd$ = cmd$ & "finmny6     " & str_money & "   null,"
            cmd$ = cmd$ & "finmny7     " & str_money & "   null,"
            cmd$ = cmd$ & "finmny8     " & str_money & "   null,"
            cmd$ = cmd$ & "finmny9     " & str_money & "   null,"
            cmd$ = cmd$ & "finmny10    " & str_money & "   null,"
            cmd$ = cmd$ & "finmny11    " & str_money & "   null,"
            cmd$ = cmd$ & "finmny12    " & str_money & "   null,"
            cmd$ = cmd$ & "finnum3     " & str_numeric & "(10,0)   null,"
            cmd$ = cmd$ & "finnum4     " & str_numeric & "(10,0)   null,"
            cmd$ = cmd$ & "finnum5     " & str_numeric & "(10,0)   null,"
            cmd$ = cmd$ & "finnum6     " & str_numeric & "(10,0)   null,"
            cmd$ = cmd$ & "finnum7     " & str_numeric & "(10,0)   null,"
            cmd$ = cmd$ & "finnum8     " & str_numeric & "(10,0)   null,"
            cmd$ = cmd$ & "finnum9     " & str_numeric & "(10,0)   null,"
            cmd$ = cmd$ & "finnum10    " & str_numeric & "(10,0)   null,"
            cmd$ = cmd$ & "finnum11    " & str_numeric & "(10,0)   null,"
            cmd$ = cmd$ & "finnum12    " & str_numeric & "(10,0)   null,"
            ' Only ten chk columns exist here, finchk1 to finchk10.
            cmd$ = cmd$ & "finchk1     char(1)                  null,"
            cmd$ = cmd$ & "finchk2     char(1)                  null,"
            cmd$ = cmd$ & "finchk3     char(1)                  null,"
            cmd$ = cmd$ & "finchk4     char(1)                  null,"
            cmd$ = cmd$ & "finchk5     char(1)                  null,"
            cmd$ = cmd$ & "finchk6     char(1)                  null,"
            cmd$ = cmd$ & "finchk7     char(1)                  null,"
            cmd$ = cmd$ & "finchk8     char(1)                  null,"
            cmd$ = cmd$ & "finchk9     char(1)                  null,"
            cmd$ = cmd$ & "finchk10    char(1)                  null,"
            cmd$ = cmd$ & "fintxt1     " & str_varchar & "(255)   null,"
            cmd$ = cmd$ & "fintxt2     " & str_varchar & "(255)   null,"
            cmd$ = cmd$ & "fintxt3     " & str_varchar & "(255)   null,"
            cmd$ = cmd$ & "fintxt4     " & str_varchar & "(255)   null,"
            ' Unlike the planned-gift statement, the txt5 fragment ends with its own comma, and
            ' the trailing columns begin with a space.
            cmd$ = cmd$ & "fintxt5     " & str_varchar & "(255)   null,"
            ' NULL in upper case is the same keyword as null, because SQL keywords are
            ' case-insensitive.
            cmd$ = cmd$ & " finratcomp         char(6)            NULL,"
            cmd$ = cmd$ & " finactive          char(1)            NULL,"
            ' A tab separates finadesrc from its type and counts as whitespace. The ")" here
            ' closes the column list, so any column added after finadesrc needs this parenthesis
            ' moved and a comma inserted.
            cmd$ = cmd$ & " finadesrc	         char(30)           null )"
            ' Every table gets the same str_tablespdata suffix, joined directly after the closing
            ' parenthesis.
            cmd$ = cmd$ & str_tablespdata
            ' This is the same execute-then-check sequence as the planned-gift table. Afterwards
            ' retcode holds the execute result on error, or the close result otherwise.
            retcode = ODBC32.SQLExecDirect(ghstmt, cmd$, Len(cmd$))
            If retcode = ODBC32.SQL_ERROR Then
                ' On error the statement handle is left without the SQL_CLOSE call.
                DescribeError(ghdbc, ghstmt)
            Else
                ' Closing the cursor here leaves ghstmt ready for the next DDL statement built by
                ' another sub.
                retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Creates audit_demogrph, probing with demokey. Its layout parallels audit_finance under the
    ''' demo prefix, including demopend and demoupkey, but ends with demoactive and demoadesrc and
    ''' has no counterpart to finratcomp.
    ''' </summary>
    Public Sub audit_demogrph_create()
        Dim collist As String = "demokey"
        Dim tblname As String = "audit_demogrph"
        ' When demokey is reported for audit_demogrph, the sub returns without building cmd, so
        ' cmd keeps the text of the last statement built.
        If checkforcolumn(collist, tblname) = False Then
            cmd = "create table audit_demogrph ("
            cmd$ = cmd$ & " primarykey            " & str_numeric & "(13,0) " & str_identity & "     not null,"
            cmd$ = cmd$ & " changetype            char(6)                  null,"
            cmd$ = cmd$ & " changerowtype         char(6)                  null,"
            cmd$ = cmd$ & " changedate            " & str_date & "         null,"
            cmd$ = cmd$ & " changeuser            " & str_varchar & "(30)  null,"
            ' demokey is a nullable numeric(13,0) with no uniqueness declared, like plankey and
            ' finkey.
            cmd$ = cmd$ & " demokey     " & str_numeric & "(13,0)          null,"
            cmd$ = cmd$ & " demoid      char(10)              null,"
            cmd$ = cmd$ & " demodoc     char(1)               null    ,"
            cmd$ = cmd$ & " demodate    " & str_date & "              null    ,"
            cmd$ = cmd$ & " demouserid  " & str_varchar & "(30)       null,"
            cmd$ = cmd$ & " demougroup  char(1)               null    ,"
            cmd$ = cmd$ & " demotype    char(6)               null,"
            ' demovalue is char(25), wider than the six-character code columns around it, so
            ' stored values are padded to 25 characters.
            cmd$ = cmd$ & " demovalue   char(25)              null    ,"
            cmd$ = cmd$ & " demortngco  char(6)               null,"
            cmd$ = cmd$ & " demordate   " & str_date & "              null    ,"
            cmd$ = cmd$ & " demosegmnt  char(6)               null,"
            cmd$ = cmd$ & " demosource  char(6)               null,"
            cmd$ = cmd$ & " demopoint   " & str_numeric & "(10,0)                   null    ,"
            cmd$ = cmd$ & " demofnum    char(2)               null    ,"
            cmd$ = cmd$ & " democrdate  " & str_date & "              null    ,"
            cmd$ = cmd$ & " democomm    " & str_varchar & "(4000)          null    ,"
            cmd$ = cmd$ & " demodate1    " & str_date & "              null,"
            cmd$ = cmd$ & " demodate2    " & str_date & "              null,"
            cmd$ = cmd$ & " demomny1     " & str_money & "                 null,"
            cmd$ = cmd$ & " demomny2     " & str_money & "                 null,"
            cmd$ = cmd$ & " demonum1     " & str_numeric & "(10,0)         null,"
            cmd$ = cmd$ & " demonum2     " & str_numeric & "(10,0)         null,"
            cmd$ = cmd$ & " demoyesno    char(1)               null,"
            cmd$ = cmd$ & " demolook1    char(6)               null,"
            cmd$ = cmd$ & " demolook2    char(6)               null,"
            cmd$ = cmd$ & " demolook3    char(6)               null,"
            cmd$ = cmd$ & " demotext     " & str_varchar & "(255)          null,"
            cmd$ = cmd$ & " demojntid    char(10)  null,"
            cmd$ = cmd$ & " demojntkey   " & str_numeric & "(13,0)  null,"
            cmd$ = cmd$ & " demopend         char(1)                null,"
            ' The space before "(13,0)" is whitespace, as in finupkey, so the precision and scale
            ' are unchanged.
            cmd$ = cmd$ & " demoupkey    " & str_numeric & " (13,0) null,"
            cmd$ = cmd$ & "demodate3    " & str_date & "   null,"
            cmd$ = cmd$ & "demodate4    " & str_date & "   null,"
            cmd$ = cmd$ & "demodate5    " & str_date & "   null,"
            cmd$ = cmd$ & "demodate6    " & str_date & "   null,"
            cmd$ = cmd$ & "demodate7    " & str_date & "   null,"
            cmd$ = cmd$ & "demodate8    " & str_date & "   null,"
            cmd$ = cmd$ & "demodate9    " & str_date & "   null,"
            cmd$ = cmd$ & "demodte10    " & str_date & "   null,"
            cmd$ = cmd$ & "demodte11    " & str_date & "   null,"
            cmd$ = cmd$ & "demodte12    " & str_date & "   null,"
            cmd$ = cmd$ & "demomny3     " & str_money & "   null,"
            cmd$ = cmd$ & "demomny4     " & str_money & "   null,"
            cmd$ = cmd$ & "demomny5     " & str_money & "   null,"
            cmd$ = cmd$ & "demomny6     " & str_money & "   null,"
            cmd$ = cmd$ & "demomny7     " & str_money & "   null,"
            cmd$ = cmd$ & "demomny8     " & str_money & "   null,"
            cmd$ = cmd$ & "demomny9     " & str_money & "   null,"
            cmd$ = cmd$ & "demomny10    " & str_money & "   null,"
            cmd$ = cmd$ & "demomny11    " & str_money & "   null,"
            cmd$ = cmd$ & "demomny12    " & str_money & "   null,"
            cmd$ = cmd$ & "demonum3     " & str_numeric & "(10,0)   null,"
            cmd$ = cmd$ & "demonum4     " & str_numeric & "(10,0)   null,"
            cmd$ = cmd$ & "demonum5     " & str_numeric & "(10,0)   null,"
            cmd$ = cmd$ & "demonum6     " & str_numeric & "(10,0)   null,"
            cmd$ = cmd$ & "demonum7     " & str_numeric & "(10,0)   null,"
            cmd$ = cmd$ & "demonum8     " & str_numeric & "(10,0)   null,"
            cmd$ = cmd$ & "demonum9     " & str_numeric & "(10,0)   null,"
            cmd$ = cmd$ & "demonum10    " & str_numeric & "(10,0)   null,"
            cmd$ = cmd$ & "demonum11    " & str_numeric & "(10,0)   null,"
            cmd$ = cmd$ & "demonum12    " & str_numeric & "(10,0)   null,"
            ' There are ten chk columns here, matching audit_finance rather than
            ' audit_plannedgifts.
            cmd$ = cmd$ & "demochk1     char(1)                  null,"
            cmd$ = cmd$ & "demochk2     char(1)                  null,"
            cmd$ = cmd$ & "demochk3     char(1)                  null,"
            cmd$ = cmd$ & "demochk4     char(1)                  null,"
            cmd$ = cmd$ & "demochk5     char(1)                  null,"
            cmd$ = cmd$ & "demochk6     char(1)                  null,"
            cmd$ = cmd$ & "demochk7     char(1)                  null,"
            cmd$ = cmd$ & "demochk8     char(1)                  null,"
            cmd$ = cmd$ & "demochk9     char(1)                  null,"
            cmd$ = cmd$ & "demochk10    char(1)                  null,"
            cmd$ = cmd$ & "demotxt1     " & str_varchar & "(255)   null,"
            cmd$ = cmd$ & "demotxt2     " & str_varchar & "(255)   null,"
            cmd$ = cmd$ & "demotxt3     " & str_varchar & "(255)   null,"
            cmd$ = cmd$ & "demotxt4     " & str_varchar & "(255)   null,"
            cmd$ = cmd$ & "demotxt5     " & str_varchar & "(255)   null,"
            ' NULL in upper case is the same keyword as the lower-case null used elsewhere.
            cmd$ = cmd$ & " demoactive    char(1)                  NULL,"
            ' A tab serves as whitespace, and the ")" closes the column list. audit_demogrph ends
            ' with two trailing columns where audit_finance has three.
            cmd$ = cmd$ & " demoadesrc	char(30)                 null )"
            ' The same tablespace suffix as the other two tables is appended with no separator.
            cmd$ = cmd$ & str_tablespdata
            ' The statement executes directly on ghstmt with its character length, and the result
            ' goes into retcode.
            retcode = ODBC32.SQLExecDirect(ghstmt, cmd$, Len(cmd$))
            If retcode = ODBC32.SQL_ERROR Then
                ' DescribeError receives both handles, and the statement is not closed on this
                ' path.
                DescribeError(ghdbc, ghstmt)
            Else
                ' SQL_CLOSE keeps the handle allocated and overwrites retcode with the close
                ' result.
                retcode = ODBC32.SQLFreeStmt(ghstmt, ODBC32.SQL_CLOSE)
            End If
        End If

    End Sub
End Module
