' Creates two database tables, guest_items_pending and registration_pending, by building a CREATE
' TABLE statement in the shared cmd string and running it through ODBC. Type names, the identity
' clause, nullability words, the user default and the trailing storage clause come from shared
' str_ variables, so the final SQL text depends on their values. Both subs write the same
' module-level cmd and retcode and use the ghstmt and ghdbc handles, so those handles must be
' allocated before either sub runs, and the two cannot safely overlap. Rights are granted only
' when execution does not return SQL_ERROR.
Option Strict Off
Option Explicit On
Partial Module createpending
	
	''' <summary>
	''' Each column fragment ends in a comma so that the next fragment, including the closing
	''' constraint, follows a separator. Widths and scales are fixed here: numeric(13,0) holds whole
	''' numbers up to 13 digits (9,999,999,999,999), and numeric(10,0) holds up to 10 digits.
	''' </summary>
	Public Sub guest_items_pending_create()
		
		' Plain assignment rather than concatenation, so any text left in cmd from an earlier call
		' is discarded before the new statement is built.
		cmd = " create table guest_items_pending ("
		' The key column takes its value from whatever identity clause str_identity supplies and
		' is declared not null, as the primary key constraint at the end requires.
		cmd = cmd & " gitemkey               " & str_numeric & "(13,0) " & str_identity & " not null,"
		cmd = cmd & " gitemdoc               char(1)                    null,"
		cmd = cmd & " gitemdate              " & str_date & "           null,"
		' The nullability keyword is spliced from str_SQLNull before the default and from
		' str_OracleNull after it. Where it lands in the final text therefore depends on those two
		' variables. The default expression itself comes from str_df_user.
		cmd = cmd & " gitemuid               " & str_varchar & "(30)    " & str_SQLNull & " default(" & str_df_user & ") " & str_OracleNull & ","
		cmd = cmd & " gitemugrp              char(1)                    null,"
		cmd = cmd & " gitemname              char(6)                     null,"
		cmd = cmd & " gitemsize              " & str_varchar & "(65)    null,"
		cmd = cmd & " gitemcolor             char(6)                     null,"
		cmd = cmd & " gitemdecln             char(1)                     null,"
		cmd = cmd & " gitemvalue             " & str_money & "           null,"
		cmd = cmd & " gitemdistr             char(1)                     null,"
		cmd = cmd & " gitemitmky             " & str_numeric & "(13,0)   null,"
		cmd = cmd & " gitemlnkfl             char(2)                     null,"
		cmd = cmd & " gitemlnkky             " & str_numeric & "(13,0)   null,"
		cmd = cmd & " gitemfnum              char(2)                    null,"
		cmd = cmd & " gitemcrdt              " & str_date & "           null,"
		' The comment column is the widest in the table at 4000 characters. The extra space after
		' its comma is only whitespace in the SQL.
		cmd = cmd & " gitemcomm              " & str_varchar & "(4000)   null, "
		cmd = cmd & " gitemothfl             char(1)                     null,"
		cmd = cmd & " gitemevncd             char(10)                    null,"
		cmd = cmd & " gitemevent             " & str_varchar & "(110)   null,"
		cmd = cmd & " gitemdate1             " & str_date & "      null,"
		cmd = cmd & " gitemdate2             " & str_date & "      null,"
		cmd = cmd & " gitemmny1              " & str_money & "     null,"
		cmd = cmd & " gitemmny2              " & str_money & "     null,"
		cmd = cmd & " gitemnum1              " & str_numeric & " (10,0) null,"
		cmd = cmd & " gitemnum2              " & str_numeric & " (10,0) null,"
		cmd = cmd & " gitemyesno             char(1)               null,"
		cmd = cmd & " gitemlook1             char(6)               null,"
		cmd = cmd & " gitemlook2             char(6)               null,"
		cmd = cmd & " gitemlook3             char(6)               null,"
		cmd = cmd & " gitemtext              " & str_varchar & " (255) null,   "
		cmd = cmd & " gitempend              char(1)                    null,"
		cmd = cmd & " gitemupkey             " & str_numeric & " (13,0) null," '1.55
		' From here on, names have no leading space. This still parses because every fragment ends
		' in a comma. Dropping a trailing comma would run two column definitions together and make
		' the statement fail.
		cmd = cmd & "gitemdate3    " & str_date & "   null,"
		cmd = cmd & "gitemdate4    " & str_date & "   null,"
		cmd = cmd & "gitemdate5    " & str_date & "   null,"
		cmd = cmd & "gitemdate6    " & str_date & "   null,"
		cmd = cmd & "gitemdate7    " & str_date & "   null,"
		cmd = cmd & "gitemdate8    " & str_date & "   null,"
		cmd = cmd & "gitemdate9    " & str_date & "   null,"
		' The generic block holds 12 dates, 12 money columns and 12 numerics. The dates run
		' gitemdate1 to gitemdate9 and then continue as gitemdte10 to gitemdte12, to which any
		' code reading these columns must match.
		cmd = cmd & "gitemdte10    " & str_date & "   null,"
		cmd = cmd & "gitemdte11    " & str_date & "   null,"
		cmd = cmd & "gitemdte12    " & str_date & "   null,"
		cmd = cmd & "gitemmny3     " & str_money & "   null,"
		cmd = cmd & "gitemmny4     " & str_money & "   null,"
		cmd = cmd & "gitemmny5     " & str_money & "   null,"
		cmd = cmd & "gitemmny6     " & str_money & "   null,"
		cmd = cmd & "gitemmny7     " & str_money & "   null,"
		cmd = cmd & "gitemmny8     " & str_money & "   null,"
		cmd = cmd & "gitemmny9     " & str_money & "   null,"
		cmd = cmd & "gitemmny10    " & str_money & "   null,"
		cmd = cmd & "gitemmny11    " & str_money & "   null,"
		cmd = cmd & "gitemmny12    " & str_money & "   null,"
		cmd = cmd & "gitemnum3     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "gitemnum4     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "gitemnum5     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "gitemnum6     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "gitemnum7     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "gitemnum8     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "gitemnum9     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "gitemnum10    " & str_numeric & "(10,0)   null,"
		cmd = cmd & "gitemnum11    " & str_numeric & "(10,0)   null,"
		cmd = cmd & "gitemnum12    " & str_numeric & "(10,0)   null,"
		' Ten one-character columns default to 'N' when an insert leaves them out. Because they
		' are also nullable, an explicit NULL in an insert still stores NULL rather than 'N'.
		cmd = cmd & "gitemchk1     char(1) default('N')     null,"
		cmd = cmd & "gitemchk2     char(1) default('N')     null,"
		cmd = cmd & "gitemchk3     char(1) default('N')     null,"
		cmd = cmd & "gitemchk4     char(1) default('N')     null,"
		cmd = cmd & "gitemchk5     char(1) default('N')     null,"
		cmd = cmd & "gitemchk6     char(1) default('N')     null,"
		cmd = cmd & "gitemchk7     char(1) default('N')     null,"
		cmd = cmd & "gitemchk8     char(1) default('N')     null,"
		cmd = cmd & "gitemchk9     char(1) default('N')     null,"
		cmd = cmd & "gitemchk10    char(1) default('N')     null,"
		cmd = cmd & "gitemtxt1     " & str_varchar & "(255)   null,"
		cmd = cmd & "gitemtxt2     " & str_varchar & "(255)   null,"
		cmd = cmd & "gitemtxt3     " & str_varchar & "(255)   null,"
		cmd = cmd & "gitemtxt4     " & str_varchar & "(255)   null,"
		cmd = cmd & "gitemtxt5     " & str_varchar & "(255)   null,"
		' A tab rather than spaces separates this name from its type. Any whitespace is valid
		' there.
		cmd = cmd & "gitemadesr" & vbTab & "char(30)    null,"
		' The constraint names the primary key on gitemkey and its final parenthesis closes the
		' column list. str_tablespdata is therefore appended after the table body.
		cmd = cmd & " constraint pk_guest_items_pending primary key (gitemkey))"
		cmd = cmd & str_tablespdata
		
		' The whole statement goes to the server in one call, with Len(cmd) given as its length.
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		' Only SQL_ERROR counts as failure. Any other return code, including success with
		' information, falls through to closing the statement and granting rights.
		If retcode = SQL_ERROR Then
			' On failure the statement handle is not closed and no grant is made, so the table is
			' left uncreated and ungranted.
			Call DescribeError(ghdbc, ghstmt)
		Else
			' Closing with SQL_CLOSE discards any pending results on ghstmt so the shared handle
			' can be reused by the next statement.
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
			' The table name is passed as a literal and must match the name in the CREATE TABLE
			' text above.
			Call grant_default_tables("guest_items_pending")
		End If
		
	End Sub
	
	''' <summary>
	''' The same build-execute-grant pattern as the guest items routine, for registration records.
	''' It ends with the same generic block: 12 dates, 12 money columns, 12 numerics, 10 'N'-default
	''' flags and 5 text fields.
	''' </summary>
	Public Sub registration_pending_create()
		
		cmd = "create table registration_pending("
		' Identity key declared not null, referenced by pk_registration_pending at the end of the
		' statement.
		cmd = cmd & " regkey               " & str_numeric & "(13,0) " & str_identity & " not null,"
		cmd = cmd & " regdoc               char(1)                    null,"
		cmd = cmd & " regdate              " & str_date & "           null,"
		' The user column gets the same spliced nullability and str_df_user default as gitemuid in
		' the guest items table.
		cmd = cmd & " reguserid            " & str_varchar & "(30)    " & str_SQLNull & " default(" & str_df_user & ") " & str_OracleNull & ","
		cmd = cmd & " regugroup            char(1)                    null,"
		cmd = cmd & " regevncode           char(10)                   null,"
		cmd = cmd & " regevent             " & str_varchar & "(110)   null,"
		cmd = cmd & " regstatus            char(6)                    null,"
		' Cost, paid and balance are separate money columns. Nothing in this statement derives the
		' balance from the other two.
		cmd = cmd & " regcost              " & str_money & "          null,"
		cmd = cmd & " regpaid              " & str_money & "          null,"
		cmd = cmd & " regbalance           " & str_money & "          null,"
		cmd = cmd & " regregid             char(10)                   null,"
		cmd = cmd & " regtitle             char(30)              null    ,"
		cmd = cmd & " reglast              char(55)              null    ,"
		cmd = cmd & " regfirst             char(30)              null    ,"
		cmd = cmd & " regmiddle            char(30)              null    ,"
		cmd = cmd & " regsuffix            char(30)              null    ,"
		cmd = cmd & " regntype             char(6)               null    ,"
		cmd = cmd & " regsortnam           char(30)              null    ,"
		cmd = cmd & " regtickets           " & str_numeric & "(10,0)  null,"
		cmd = cmd & " regrsvp              char(6)                    null,"
		cmd = cmd & " regincmflg           char(1)                    null,"
		cmd = cmd & " regguestfl           char(1)                    null,"
		cmd = cmd & " regsolflg            char(1)                    null,"
		cmd = cmd & " reggiftfl            char(1)                    null,"
		cmd = cmd & " reglnkfil            char(2)                    null,"
		cmd = cmd & " reglnkkey            " & str_numeric & "(13,0)  null,"
		cmd = cmd & " regfnum              char(2)                    null,"
		cmd = cmd & " regcrdate            " & str_date & "           null,"
		cmd = cmd & " regcomm              " & str_varchar & "(4000)  null, "
		cmd = cmd & " regothrfl            char(1)                    null,"
		cmd = cmd & " regcorrfl            char(1)                    null,"
		cmd = cmd & " regesolkey           " & str_numeric & "(13,0)  null,"
		cmd = cmd & " regpledge            " & str_money & "          null,"
		cmd = cmd & " regrcvddat           " & str_date & "           null,"
		cmd = cmd & " regesolid            char(10)                   null,"
		cmd = cmd & " regsource            char(6)                    null,"
		' From here the field names run regdate1, regdate2, then regdate3 to regdate9 and regdte10
		' to regdte12. Money and numeric fields number 1 to 12 without a change of name.
		cmd = cmd & " regdate1                        " & str_date & "      null,"
		cmd = cmd & " regdate2                        " & str_date & "      null,"
		cmd = cmd & " regmny1                         " & str_money & "     null,"
		cmd = cmd & " regmny2                         " & str_money & "     null,"
		cmd = cmd & " regnum1                         " & str_numeric & " (10,0) null,"
		cmd = cmd & " regnum2                         " & str_numeric & " (10,0) null,"
		cmd = cmd & " regyesno                        char(1)               null,"
		cmd = cmd & " reglook1                        char(6)               null,"
		cmd = cmd & " reglook2                        char(6)               null,"
		cmd = cmd & " reglook3                        char(6)               null,"
		cmd = cmd & " regtext                         " & str_varchar & " (255) null,   "
		cmd = cmd & " regpend         char(1)                    null,"
		cmd = cmd & " regupkey        " & str_numeric & " (13,0) null," '1.55
		cmd = cmd & "regdate3    " & str_date & "   null,"
		cmd = cmd & "regdate4    " & str_date & "   null,"
		cmd = cmd & "regdate5    " & str_date & "   null,"
		cmd = cmd & "regdate6    " & str_date & "   null,"
		cmd = cmd & "regdate7    " & str_date & "   null,"
		cmd = cmd & "regdate8    " & str_date & "   null,"
		cmd = cmd & "regdate9    " & str_date & "   null,"
		cmd = cmd & "regdte10    " & str_date & "   null,"
		cmd = cmd & "regdte11    " & str_date & "   null,"
		cmd = cmd & "regdte12    " & str_date & "   null,"
		cmd = cmd & "regmny3     " & str_money & "   null,"
		cmd = cmd & "regmny4     " & str_money & "   null,"
		cmd = cmd & "regmny5     " & str_money & "   null,"
		cmd = cmd & "regmny6     " & str_money & "   null,"
		cmd = cmd & "regmny7     " & str_money & "   null,"
		cmd = cmd & "regmny8     " & str_money & "   null,"
		cmd = cmd & "regmny9     " & str_money & "   null,"
		cmd = cmd & "regmny10    " & str_money & "   null,"
		cmd = cmd & "regmny11    " & str_money & "   null,"
		cmd = cmd & "regmny12    " & str_money & "   null,"
		cmd = cmd & "regnum3     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "regnum4     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "regnum5     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "regnum6     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "regnum7     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "regnum8     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "regnum9     " & str_numeric & "(10,0)   null,"
		cmd = cmd & "regnum10    " & str_numeric & "(10,0)   null,"
		cmd = cmd & "regnum11    " & str_numeric & "(10,0)   null,"
		cmd = cmd & "regnum12    " & str_numeric & "(10,0)   null,"
		' As in the guest items table, these flags default to 'N' only when an insert omits them,
		' and they can still hold NULL.
		cmd = cmd & "regchk1     char(1) default('N')     null,"
		cmd = cmd & "regchk2     char(1) default('N')     null,"
		cmd = cmd & "regchk3     char(1) default('N')     null,"
		cmd = cmd & "regchk4     char(1) default('N')     null,"
		cmd = cmd & "regchk5     char(1) default('N')     null,"
		cmd = cmd & "regchk6     char(1) default('N')     null,"
		cmd = cmd & "regchk7     char(1) default('N')     null,"
		cmd = cmd & "regchk8     char(1) default('N')     null,"
		cmd = cmd & "regchk9     char(1) default('N')     null,"
		cmd = cmd & "regchk10    char(1) default('N')     null,"
		cmd = cmd & "regtxt1     " & str_varchar & "(255)   null,"
		cmd = cmd & "regtxt2     " & str_varchar & "(255)   null,"
		cmd = cmd & "regtxt3     " & str_varchar & "(255)   null,"
		cmd = cmd & "regtxt4     " & str_varchar & "(255)   null,"
		cmd = cmd & "regtxt5     " & str_varchar & "(255)   null,"
		' A tab separator again, as in gitemadesr; the two last column names differ in spelling
		' and length.
		cmd = cmd & "regadesrc" & vbTab & "char(30)    null,"
		' Closes the column list with the primary key on regkey. The storage clause from
		' str_tablespdata follows outside the parentheses.
		cmd = cmd & " constraint pk_registration_pending primary key (regkey))"
		cmd = cmd & str_tablespdata
		
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		' Same rule as above: only SQL_ERROR skips the close and the grant.
		If retcode = SQL_ERROR Then
			Call DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
			' The grant uses the literal table name, which must stay in step with the CREATE TABLE
			' text if the table is renamed.
			Call grant_default_tables("registration_pending")
		End If
		
	End Sub
End Module
