' Builds SQL create table statements as text and runs them through ODBC to create the tables
' internetaddress_pending and ecommerce_pending. Each builder rebuilds the shared cmd string
' fragment by fragment. It splices in type and clause text held in module-level variables such as
' str_numeric, str_date, str_money, str_varchar and str_identity, then closes the column list with
' a primary-key constraint and appends str_tablespdata. The finished text goes to SQLExecDirect on
' the shared handle ghstmt, a -1 result is reported through DescribeError, and the table name is
' handed to grant_default_tables. Because cmd, retcode and ghstmt are shared, the builders must
' run one at a time, on a statement handle that is already allocated.
Option Strict Off
Option Explicit On
Partial Module createpending
	
	Public Sub creditcard_pending_create()
	End Sub
	
	Public Sub honoree_pending_create()
	End Sub
	
	''' <summary>
	''' Creates internetaddress_pending with a single SQLExecDirect call. SQLFreeStmt and the grants
	''' run only when that call does not return -1, so a failed create, such as one for a table that
	''' already exists, leaves ghstmt unclosed and issues no grants.
	''' </summary>
	Public Sub internetaddress_pending_create()

		' Each column fragment ends with a comma after its null clause, so the next fragment can
		' be appended directly. A new column must keep that trailing comma and go before the
		' constraint fragment, which is the only fragment that closes the parenthesis opened here.
		cmd = " create table internetaddress_pending ("
		' str_identity is placed between the numeric(13,0) type and not null. The key holds whole
		' numbers of up to 13 digits, at most 9999999999999, and is the primary key named at the
		' end of the statement.
		cmd = cmd & " intkey          " & str_numeric & "(13,0)         " & str_identity & " not null,"
		cmd = cmd & " intid           char(10)               null,"
		cmd = cmd & " intdoc          char(1)               null,"
		cmd = cmd & " intdate         " & str_date & "      null,"
        ' str_SQLNull goes before default(...) and str_OracleNull goes after it, so whichever of
        ' the two holds text decides where the nullability words sit in the column definition.
        ' str_df_user supplies the default expression.
        cmd = cmd & " intuserid       " & str_varchar & "(30)              " & str_SQLNull & " default(" & str_df_user & ") " & str_OracleNull & ","
		cmd = cmd & " intugroup       char(1)               null,"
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
		' numeric(10,0) stores whole numbers of up to 10 digits, so 1234567890 fits but
		' 12345678901 does not.
		cmd = cmd & " intnum1         " & str_numeric & " (10,0) null,"
		cmd = cmd & " intnum2         " & str_numeric & " (10,0) null,"
		cmd = cmd & " intyesno        char(1)               null,"
		cmd = cmd & " intlook1        char(6)               null,"
		cmd = cmd & " intlook2        char(6)               null,"
		cmd = cmd & " intlook3        char(6)               null,"
        cmd = cmd & " inttext         " & str_varchar & " (255) null,"
		cmd = cmd & " intpend         char(1)                   null,"
		cmd = cmd & " intpubfl        char(1)             null,"
		cmd = cmd & " intupkey        " & str_numeric & " (13,0)              null,"
		cmd = cmd & " intrest         char(6)               null,"
		cmd = cmd & " intpref         char(1)               null,"
		cmd = cmd & " intstart        " & str_date & "      null,"
		cmd = cmd & " intstop         " & str_date & "      null,"
		
		' Twenty one-character columns, intmc1 through intmc20, follow. The padding inside the
		' strings only spaces out the generated text and has no effect on the table.
		cmd = cmd & " intmc1                char(1)      null,"
		cmd = cmd & " intmc2                char(1)      null,"
		cmd = cmd & " intmc3                char(1)      null,"
		cmd = cmd & " intmc4                char(1)      null,"
		cmd = cmd & " intmc5                char(1)      null,"
		cmd = cmd & " intmc6                char(1)      null,"
		cmd = cmd & " intmc7                char(1)      null,"
		cmd = cmd & " intmc8                char(1)      null,"
		cmd = cmd & " intmc9                char(1)      null,"
		cmd = cmd & " intmc10               char(1)      null,"
		cmd = cmd & " intmc11               char(1)      null,"
		cmd = cmd & " intmc12               char(1)      null,"
		cmd = cmd & " intmc13               char(1)      null,"
		cmd = cmd & " intmc14               char(1)      null,"
		cmd = cmd & " intmc15               char(1)      null,"
		cmd = cmd & " intmc16               char(1)      null,"
		cmd = cmd & " intmc17               char(1)      null,"
		cmd = cmd & " intmc18               char(1)      null,"
		cmd = cmd & " intmc19               char(1)      null,"
		cmd = cmd & " intmc20               char(1)      null,"
		
		
		' From here on, fragments start without a leading space. This still parses, because the
		' previous fragment always ends in a comma, which separates the tokens.
		cmd = cmd & "intdate3    " & str_date & "   null,"
		cmd = cmd & "intdate4    " & str_date & "   null,"
		cmd = cmd & "intdate5    " & str_date & "   null,"
		cmd = cmd & "intdate6    " & str_date & "   null,"
		cmd = cmd & "intdate7    " & str_date & "   null,"
		cmd = cmd & "intdate8    " & str_date & "   null,"
		cmd = cmd & "intdate9    " & str_date & "   null,"
		' The columns from here to intdte12 are created as intdte10, intdte11 and intdte12, not
		' intdate10 to intdate12. Any code that reads or writes them must use these exact names.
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
		
		' An insert that leaves out intchk1 through intchk10 stores 'N' in them. Because the
		' columns are still nullable, an explicit null is kept as null rather than replaced by
		' 'N'.
		cmd = cmd & "intchk1     char(1) default('N')     null,"
		cmd = cmd & "intchk2     char(1) default('N')     null,"
		cmd = cmd & "intchk3     char(1) default('N')     null,"
		cmd = cmd & "intchk4     char(1) default('N')     null,"
		cmd = cmd & "intchk5     char(1) default('N')     null,"
		cmd = cmd & "intchk6     char(1) default('N')     null,"
		cmd = cmd & "intchk7     char(1) default('N')     null,"
		cmd = cmd & "intchk8     char(1) default('N')     null,"
		cmd = cmd & "intchk9     char(1) default('N')     null,"
		cmd = cmd & "intchk10    char(1) default('N')     null,"
		
		
		cmd = cmd & "inttxt1     " & str_varchar & "(255)   null,"
		cmd = cmd & "inttxt2     " & str_varchar & "(255)   null,"
		cmd = cmd & "inttxt3     " & str_varchar & "(255)   null,"
		cmd = cmd & "inttxt4     " & str_varchar & "(255)   null,"
		cmd = cmd & "inttxt5     " & str_varchar & "(255)   null,"
		' A tab separates the column name from its type here. Any whitespace works as a separator
		' in the SQL text.
		cmd = cmd & "intadesrc	char(30)    null,"
		' Ends the column list by naming the primary key pk_internetaddress_pending on intkey, so
		' a duplicate intkey value is rejected. It also supplies the closing parenthesis for the
		' whole definition.
		cmd = cmd & " constraint pk_internetaddress_pending primary key (intkey) )"
		' str_tablespdata is appended after the closing parenthesis, so whatever it holds must be
		' valid at the end of a create table statement.
		cmd = cmd & str_tablespdata
		' Len(cmd) passes the statement length in characters. Only -1, which is SQL_ERROR in ODBC,
		' counts as failure, so any other return code, including success with info, falls through
		' to the grant branch.
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = -1 Then
			DescribeError(ghdbc, ghstmt)
		Else
			' SQL_CLOSE closes any open cursor on ghstmt, so the same handle can run the next
			' statement.
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
			' The grant helper receives the same table name that the create statement used.
			grant_default_tables("internetaddress_pending")
		End If
        
	End Sub

    ''' <summary>
    ''' Builds and runs the ecommerce_pending definition the same way as internetaddress_pending.
    ''' The difference is that closing the statement and issuing grants happen whether or not
    ''' SQLExecDirect returns -1.
    ''' </summary>
    Sub ecommerce_pending_create()
        cmd = "create table ecommerce_pending("
        cmd = cmd & "ecomkey      " & str_numeric & "(13,0)         " & str_identity & " not null,"
        cmd = cmd & "ecomid       char(10)          null    ,"
        cmd = cmd & "ecomdoc      char(1)           null    ,"
        ' ecomdate defaults to str_df_date and ecomuserid to str_df_user, so a row inserted
        ' without these columns takes the value of those expressions as evaluated at insert time.
        ' Null placement follows str_SQLNull and str_OracleNull, as in the other table.
        cmd = cmd & "ecomdate     " & str_date & "   " & str_SQLNull & " default(" & str_df_date & ") " & str_OracleNull & ","
        cmd = cmd & "ecomuserid   " & str_varchar & "(30) " & str_SQLNull & " default(" & str_df_user & ") " & str_OracleNull & ","
        cmd = cmd & "ecomugroup   char(1)                       null,"
        cmd = cmd & "ecomgtype    char(6)                       null,"
        cmd = cmd & "ecomamount   " & str_money & "             null,"
        cmd = cmd & "ecomgrest    char(6)                       null,"
        cmd = cmd & "ecomgcamp    char(6)                       null,"
        cmd = cmd & "ecomgeffdt   " & str_date & "              null,"
        ' ecomplgkey, ecomallkey, ecomlnkkey and ecommkey use numeric(13,0), the same width as
        ' ecomkey, so any ecomkey value fits in them.
        cmd = cmd & "ecomplgkey   " & str_numeric & "(13,0)     null,"
        cmd = cmd & "ecomgcmpyr    char(4)                      null,"
        cmd = cmd & "ecomtender   char(6)                       null,"
        cmd = cmd & "ecomallkey    " & str_numeric & "(13,0)    null,"
        cmd = cmd & "ecomallflg   char(1)                       null,"
        cmd = cmd & "ecomtamnt    " & str_money & "             null,"
        cmd = cmd & "ecomallrst   char(6)                       null,"
        cmd = cmd & "ecomallamt   " & str_money & "             null,"
        cmd = cmd & "ecomplgdt    " & str_date & "              null,"
        cmd = cmd & "ecomplgamt   " & str_money & "             null,"
        cmd = cmd & "ecomplgrst   char(6)                       null,"
        cmd = cmd & "ecomsusamt   " & str_money & "             null,"
        cmd = cmd & "ecombill     char(1)                       null,"
        cmd = cmd & "ecomsus01    char(1)                       null,"
        cmd = cmd & "ecomsus02    char(1)                       null,"
        cmd = cmd & "ecomsus03    char(1)                       null,"
        cmd = cmd & "ecomsus04    char(1)                       null,"
        cmd = cmd & "ecomsus05    char(1)                       null,"
        cmd = cmd & "ecomsus06    char(1)                       null,"
        cmd = cmd & "ecomsus07    char(1)                       null,"
        cmd = cmd & "ecomsus08    char(1)                       null,"
        cmd = cmd & "ecomsus09    char(1)                       null,"
        cmd = cmd & "ecomsus10    char(1)                       null,"
        cmd = cmd & "ecomsus11    char(1)                       null,"
        cmd = cmd & "ecomsus12    char(1)                       null,"
        cmd = cmd & "ecomvouchr   char(12)                      null,"
        ' The trailing spaces after the comma are just whitespace in the generated statement.
        cmd = cmd & "ecommtchco    " & str_varchar & "(150)      null,    "
        cmd = cmd & "ecomjoint     char(1)                        null,"
        cmd = cmd & "ecomhtitle    char(30)              null,"
        cmd = cmd & "ecomhlast     char(55)              null,"
        cmd = cmd & "ecomhfirst    char(30)              null,"
        cmd = cmd & "ecomhmiddl    char(30)              null,"
        cmd = cmd & "ecomhsuffx    char(30)              null,"
        cmd = cmd & "ecommtitle    char(30)              null,"
        cmd = cmd & "ecommlast     char(55)              null,"
        cmd = cmd & "ecommfirst    char(30)              null,"
        cmd = cmd & "ecommmiddl    char(30)              null,"
        cmd = cmd & "ecommsuffx    char(30)              null,"
        cmd = cmd & "ecomgcomm     " & str_varchar & "(4000)     null,"
        cmd = cmd & "ecomccnm     " & str_varchar & "(150)      null,"
        cmd = cmd & "ecomcctype   char(6)                       null,"
        cmd = cmd & "ecomccnum    " & str_varchar & "(240)      null,"
        cmd = cmd & "ecomverif    char(4)                       null,"
        cmd = cmd & "ecomexpyr    char(4)                       null,"
        cmd = cmd & "ecomexpmn    char(2)                       null,"
        cmd = cmd & "ecomapprov   char(15)                      null,"
        cmd = cmd & "ecomcccomm   " & str_varchar & "(1000)     null,"
        cmd = cmd & "ecomsource   char(6)                       null,"
        cmd = cmd & "ecomcrdate   " & str_date & "              null,"
        cmd = cmd & "ecomlnkfil   char(2)                       null,"
        cmd = cmd & "ecomdiscod   char(6)                       null,"
        cmd = cmd & "ecomdiscnt   " & str_money & "             null,"
        cmd = cmd & "ecomsol            char(6)                 null,"
        cmd = cmd & "ecomsolnam   char(65)                 null,"
        cmd = cmd & "ecomacctnm   char(80)                 null,"
        cmd = cmd & "ecomchckno   char(12)                      null,"
        cmd = cmd & "ecomlnkkey   " & str_numeric & "(13,0)     null,"
        cmd = cmd & "ecomroute         char(10)                   null,"
        cmd = cmd & "ecombnktyp        char(6)                    null,"
        cmd = cmd & "ecombanknm        " & str_varchar & "(200)               null,"
        cmd = cmd & "ecomaddrl1        " & str_varchar & "(100)               null,"
        cmd = cmd & "ecomaddrl2        " & str_varchar & "(100)               null,"
        cmd = cmd & "ecomcity          char(30)                   null,"
        cmd = cmd & "ecomstate         char(6)                    null,"
        cmd = cmd & "ecomcntry         char(6)                    null,"
        cmd = cmd & "ecomzip           char(15)                   null,"
        cmd = cmd & "ecomemail         char(200)                  null,"
        cmd = cmd & "ecommethod        char(1)                    null,"
        cmd = cmd & "ecomstatus        char(1)                    null,"
        cmd = cmd & "ecomccsave        char(1)                  null,"
        cmd = cmd & "ecomacctty        char(3)                  null ,"
        cmd = cmd & "ecomcustty        char(3)                  null ,"
        ' ecomssnum is a fixed char(240), so a shorter stored value is padded with spaces to 240
        ' characters when it is read back.
        cmd = cmd & "ecomssnum         char(240)                    null,"
        cmd = cmd & "ecomdstate        char(6)                    null,"
        cmd = cmd & "ecomdlnum         char(15)                   null,"
        cmd = cmd & "ecombdate         " & str_date & "           null,"
        cmd = cmd & "ecomhphone        char(15)                   null,"
        cmd = cmd & "ecomein           char(11)                   null,"
        cmd = cmd & "ecomccamt        " & str_money & "          null, "
        cmd = cmd & "ecomplgtyp      char (6)              NULL ,"
        ' ecompaycnt is numeric(3,0), so it holds whole numbers up to 999, and an insert of 1000
        ' is rejected.
        cmd = cmd & "ecompaycnt      " & str_numeric & "(3, 0)         NULL ,"
        cmd = cmd & "ecompstrty      char (4)              NULL ,"
        cmd = cmd & "ecompstrtm      char (2)              NULL,"
        cmd = cmd & "ecompstrtd      char(2)               null,"
        cmd = cmd & "ecomlast4       char(4)               null,"
        ' Fragments from here on switch between having a leading space and having none. Both forms
        ' parse, because each earlier fragment ends in a comma.
        cmd = cmd & " ecomclass1    char(6)               null,"
        cmd = cmd & " ecomclass2    char(6)               null,"
        cmd = cmd & " ecomdepost    char(10)              null    ,"
        cmd = cmd & " ecomyesno     char(1)               null,"
        cmd = cmd & " ecomlook1     char(6)               null,"
        cmd = cmd & " ecomlook2     char(6)               null,"
        cmd = cmd & " ecomlook3     char(6)               null,"
        cmd = cmd & "ecomntitle     char(30)              null,"
        cmd = cmd & "ecomnlast      char(55)              null,"
        cmd = cmd & "ecomnfirst     char(30)              null,"
        cmd = cmd & "ecomnmiddl     char(30)              null,"
        cmd = cmd & "ecomnsuffx     char(30)              null,"
        cmd = cmd & "ecomguid       char(32)                   null,"
        cmd = cmd & "ecomref        char(10)                   null,"
        cmd = cmd & "ecommerid      char(12)                   null,"
        cmd = cmd & "ecommerkey     char(12)                   null, "
        cmd = cmd & "ecomadesrc     char(30)                    null,"
        ' A tab separates name and type in this fragment and the next two. The null keyword is
        ' written in mixed case, which SQL keywords allow.
        cmd = cmd & "ecomfirst6	char(6)  Null,"
        cmd = cmd & "ecomspsid	" & str_varchar & "(50) Null,"
        cmd = cmd & "ecommasked	" & str_varchar & "(16) Null,"
        cmd = cmd & "ecommkey   " & str_numeric & "(13, 0)        NULL ,"
        cmd = cmd & "ecombaddr1 " & str_varchar & "(50) null,"
        cmd = cmd & "ecombaddr2 " & str_varchar & "(50) null,"
        cmd = cmd & "ecombcity           char(30) null,"
        cmd = cmd & "ecombstate          char(6) null,"
        cmd = cmd & "ecombcntry          char(6) null,"
        cmd = cmd & "ecombzip            char(15) null,"
        cmd = cmd & "ecomisrcpt          char(1) null, "
        ' Closes the column list with primary key pk_ecommerce_pending on ecomkey. A new column
        ' must be added above this line and keep its trailing comma, or the statement will not
        ' parse.
        cmd = cmd & "constraint pk_ecommerce_pending primary key (ecomkey))"
        ' As in the other table, str_tablespdata is appended after the closing parenthesis.
        cmd = cmd & str_tablespdata

        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' A -1 return is reported through DescribeError but does not stop the method. If the
        ' create fails, for example because the table already exists, the handle is still closed
        ' and the grants below are still issued.
        If retcode = -1 Then DescribeError(ghdbc, ghstmt)
        retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)

        ' The grants are requested under the same table name that the create statement used, even
        ' when that statement has just failed.
        grant_default_tables("ecommerce_pending")
    End Sub

End Module
