' Adds constraints to four event-related tables (other_info, registration_level, guest_items,
' items) by building one ALTER TABLE statement per call in the shared cmd string and sending it
' over the ODBC statement handle ghstmt. The ctype argument picks the kind of constraint: 1 adds
' checks, 2 adds column defaults, 3 adds foreign keys and 6 adds the primary key. For defaults,
' Form1's Option1(3) choice selects between named "CONSTRAINT ... DEFAULT ... FOR column" clauses
' and a "MODIFY (column DEFAULT ...)" list. Each function returns True (-1 as a Short) only after
' the statement runs; otherwise the result stays 0.
Option Strict Off
Option Explicit On
Partial Module c3_events

	''' <summary>
	''' Builds and runs the ALTER TABLE for other_info. ctype 3 runs nothing and returns 0, because
	''' this table gets no foreign keys here.
	''' </summary>
	Function other_info_constraints(ByRef [ctype] As Short) As Short
		' cmd is module-level and rebuilt from scratch on every call, so the four builders must
		' not run at the same time.
		cmd = " " : cmd += "Alter table other_info "
		If [ctype] = 3 Then
		Else
			If [ctype] = 1 Then
				' str_nocheck opens each check clause, and paren or paren2 closes it, in every
				' builder of this module, so editing those shared strings changes all four tables
				' at once.
				cmd += str_nocheck
				' The value '62' must equal the oinfofnum default set under ctype 2, so rows that
				' take the default still pass this check.
				cmd += " CONSTRAINT ck_oinfofnum    CHECK (oinfofnum = '62') "
				cmd += paren
			ElseIf [ctype] = 6 Then
				cmd += str_nocheck
				' The key is built as non-clustered through str_nonclustered, and it is closed
				' with paren2 rather than the paren used for checks.
				cmd += " constraint pk_other_info primary key " & str_nonclustered & " (oinfokey) "
				cmd += paren2
			ElseIf [ctype] = 2 Then
				' When checked, each default becomes a named constraint, so it can later be
				' dropped by name; otherwise the defaults are set with an unnamed MODIFY list.
				If Form1.DefInstance.Option1(3).Checked = True Then
					cmd += str_nocheck
					' Every clause except the last ends with a comma, and the statement has no
					' closing suffix, so a column added here needs a comma on the line before it.
					cmd += " CONSTRAINT df_oinfodoc   DEFAULT ('N')                  FOR oinfodoc, "
					cmd += " CONSTRAINT df_oinfodate  DEFAULT (" & str_df_date & ")  FOR oinfodate, "
					cmd += " CONSTRAINT df_oinfouid   DEFAULT (" & str_df_user & ")  FOR oinfouid, "
					cmd += " CONSTRAINT df_oinfougrp  DEFAULT (' ')                  FOR oinfougrp, "
					cmd += " CONSTRAINT df_oinfoevncd DEFAULT (' ')                  FOR oinfoevncd,"
					cmd += " CONSTRAINT df_oinfotype1 DEFAULT (' ')                  FOR oinfotype1,"
					cmd += " CONSTRAINT df_oinfotype2 DEFAULT (' ')                  FOR oinfotype2,"
					cmd += " CONSTRAINT df_oinfotype3 DEFAULT (' ')                  FOR oinfotype3,"
					cmd += " CONSTRAINT df_oinfotype4 DEFAULT (' ')                  FOR oinfotype4,"
					cmd += " CONSTRAINT df_oinfolnkky DEFAULT (0)                    FOR oinfolnkky,"
					cmd += " CONSTRAINT df_oinfofnum  DEFAULT ('62')                 FOR oinfofnum, "
					cmd += " CONSTRAINT df_oinfotempl DEFAULT (' ')                  FOR oinfotempl,"
					cmd += " CONSTRAINT DF_oinfoyn1   DEFAULT ('N')                  FOR oinfoyn1,"
					cmd += " CONSTRAINT DF_oinfoyn2   DEFAULT ('N')                  FOR oinfoyn2,"
					cmd += " CONSTRAINT DF_oinfoyn3   DEFAULT ('N')                  FOR oinfoyn3,"
					cmd += " CONSTRAINT DF_oinfomny1  DEFAULT (0)                    FOR oinfomny1,"
					' The creation date and oinfodate both use str_df_date, so both take the same
					' server-side default expression.
					cmd += " CONSTRAINT df_oinfocrdat DEFAULT (" & str_df_date & ")  FOR oinfocrdat "
				Else
					' The MODIFY form opens its own parenthesis, which the last entry closes with
					' " )", and it does not use str_nocheck.
					cmd += "MODIFY ("
					cmd += " oinfodoc   DEFAULT ('N'),"
					cmd += " oinfodate  DEFAULT (" & str_df_date & "),"
					cmd += " oinfouid   DEFAULT (" & str_df_user & "),"
					cmd += " oinfougrp  DEFAULT (' '),"
					cmd += " oinfoevncd DEFAULT (' '),"
					cmd += " oinfotype1 DEFAULT (' '),"
					cmd += " oinfotype2 DEFAULT (' '),"
					cmd += " oinfotype3 DEFAULT (' '),"
					cmd += " oinfotype4 DEFAULT (' '),"
					cmd += " oinfolnkky DEFAULT (0),"
					cmd += " oinfofnum  DEFAULT ('62'),"
					cmd += " oinfotempl DEFAULT (' '),"
					cmd += " oinfoyn1   DEFAULT ('N'),"
					cmd += " oinfoyn2   DEFAULT ('N'),"
					cmd += " oinfoyn3   DEFAULT ('N'),"
					cmd += " oinfomny1  DEFAULT (0),"
					cmd += " oinfocrdat DEFAULT (" & str_df_date & ") )"
				End If
			End If
			' Lets the form process pending window messages before the blocking database call, so
			' the UI keeps repainting between statements.
			System.Windows.Forms.Application.DoEvents()
			' The command length is passed explicitly with Len(cmd). On sql_error, DescribeError
			' gets both the connection and statement handles so it can report the driver's
			' diagnostics, and the function returns 0.
			If (SQLExecDirect(ghstmt, cmd, Len(cmd)) = sql_error) Then
				DescribeError(ghdbc, ghstmt)
			Else
				' Option 0 is ODBC's SQL_CLOSE, which drops any pending results so ghstmt can be
				' reused for the next statement.
				retcode = SQLFreeStmt(ghstmt, 0)
				' Assigning True to a Short under Option Strict Off stores -1, so callers see -1
				' for success and 0 for failure or skip.
				other_info_constraints = True
			End If
		End If
	End Function
	''' <summary>
	''' Same flow as other_info_constraints, applied to registration_level with file number '61'.
	''' ctype 3 again sends nothing.
	''' </summary>
	Function registration_level_constraints(ByRef [ctype] As Short) As Short
		cmd = " " : cmd += "Alter table registration_level "
		If [ctype] = 3 Then
		Else
			If [ctype] = 1 Then
				cmd += str_nocheck
				' The 'N' default that ctype 2 gives rlvlothrfl satisfies this Y/N check, so the
				' two lists must stay consistent.
				cmd += " CONSTRAINT ck_rlvlothrfl  CHECK (rlvlothrfl in ('Y','N')), "
				cmd += " CONSTRAINT ck_rlvlfnum    CHECK (rlvlfnum = '61') "
				cmd += paren
			ElseIf [ctype] = 6 Then
				cmd += str_nocheck
				cmd += " constraint pk_registration_level primary key " & str_nonclustered & " (rlvlkey) "
				cmd += paren2
			ElseIf [ctype] = 2 Then
				If Form1.DefInstance.Option1(3).Checked = True Then
					cmd += str_nocheck
					cmd += " CONSTRAINT df_rlvldoc    DEFAULT ('N')                  FOR rlvldoc, "
					cmd += " CONSTRAINT df_rlvldate   DEFAULT (" & str_df_date & ")  FOR rlvldate, "
					cmd += " CONSTRAINT df_rlvluserid DEFAULT (" & str_df_user & ")  FOR rlvluserid, "
					cmd += " CONSTRAINT df_rlvlugroup DEFAULT (' ')                  FOR rlvlugroup, "
					cmd += " CONSTRAINT df_rlvllnkky  DEFAULT (0)                    FOR rlvllnkky,        "
					cmd += " CONSTRAINT df_rlvlfnum   DEFAULT ('61')                 FOR rlvlfnum, "
					' This clause keeps its trailing comma because rlvlcrdate follows. Only the
					' final clause omits it.
					cmd += " CONSTRAINT df_rlvlothrfl DEFAULT ('N')                FOR rlvlothrfl, "
					cmd += " CONSTRAINT df_rlvlcrdate DEFAULT (" & str_df_date & ")  FOR rlvlcrdate "
				Else
					cmd += "MODIFY ("
					cmd += " rlvldoc    DEFAULT ('N'),"
					cmd += " rlvldate   DEFAULT (" & str_df_date & "),"
					cmd += " rlvluserid DEFAULT (" & str_df_user & "),"
					cmd += " rlvlugroup DEFAULT (' '),"
					cmd += " rlvllnkky  DEFAULT (0),"
					cmd += " rlvlfnum   DEFAULT ('61'),"
					cmd += " rlvlothrfl DEFAULT ('N'),"
					' The doubled "))" closes both the str_df_date expression and the MODIFY list.
					cmd += " rlvlcrdate DEFAULT (" & str_df_date & "))"
				End If
			End If
			System.Windows.Forms.Application.DoEvents()
			If (SQLExecDirect(ghstmt, cmd, Len(cmd)) = sql_error) Then
				DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				registration_level_constraints = True
			End If
		End If
	End Function
	''' <summary>
	''' Runs for guest_items. Unlike the two functions above, ctype 3 builds foreign keys here, and
	''' the statement is executed for every ctype.
	''' </summary>
	Function guest_items_constraints(ByRef [ctype] As Short) As Short
		cmd = " " : cmd += "Alter table guest_items "
		If [ctype] = 3 Then
			cmd += str_nocheck
			' Each key points at the table_code column of its lookup table, so those tables and
			' their keys must exist before ctype 3 runs.
			cmd += " constraint fk_gitemlook1 foreign  key (gitemlook1)  References guest_items_lookup1(table_code),"
			cmd += " constraint fk_gitemlook2 foreign  key (gitemlook2)  References guest_items_lookup2(table_code),"
			cmd += " constraint fk_gitemlook3 foreign  key (gitemlook3)  References guest_items_lookup3(table_code),"
			cmd += " constraint fk_gitemname foreign   key (gitemname)   References item_name(table_code),"
			' The last foreign key has no comma because paren is appended right after it.
			cmd += " constraint fk_gitemcolor foreign  key (gitemcolor)  References item_color(table_code)"
			cmd += paren
		ElseIf [ctype] = 1 Then
			cmd += str_nocheck
			' All the flag checks accept only 'Y' or 'N', and ctype 2 defaults every one of them
			' to 'N'. A flag added here needs a matching default in both default branches.
			cmd += " CONSTRAINT ck_gitemdecln       CHECK (gitemdecln in ('Y','N')),"
			cmd += " CONSTRAINT ck_gitemdistr       CHECK (gitemdistr in ('Y','N')),"
			cmd += " CONSTRAINT ck_gitemothfl       CHECK (gitemothfl in ('Y','N')),"
			cmd += " constraint ck_gitemyesno       CHECK (gitemyesno in ('Y','N')),"
			cmd += " constraint ck_gitempend        CHECK (gitempend in ('Y','N')),"
			cmd += " constraint ck_gitemchk1  CHECK (gitemchk1 in ('Y','N')),"
			cmd += " constraint ck_gitemchk2  CHECK (gitemchk2 in ('Y','N')),"
			cmd += " constraint ck_gitemchk3  CHECK (gitemchk3 in ('Y','N')),"
			cmd += " constraint ck_gitemchk4  CHECK (gitemchk4 in ('Y','N')),"
			cmd += " constraint ck_gitemchk5  CHECK (gitemchk5 in ('Y','N')),"
			cmd += " constraint ck_gitemchk6  CHECK (gitemchk6 in ('Y','N')),"
			cmd += " constraint ck_gitemchk7  CHECK (gitemchk7 in ('Y','N')),"
			cmd += " constraint ck_gitemchk8  CHECK (gitemchk8 in ('Y','N')),"
			cmd += " constraint ck_gitemchk9  CHECK (gitemchk9 in ('Y','N')),"
			cmd += " constraint ck_gitemchk10 CHECK (gitemchk10 in ('Y','N')),"
			' gitemfnum is pinned to '57', matching its default, and closes the list without a
			' comma.
			cmd += " CONSTRAINT ck_gitemfnum        CHECK (gitemfnum = '57') "
			cmd += paren
		ElseIf [ctype] = 6 Then
			cmd += str_nocheck
			' gitemkey becomes a non-clustered primary key. For example, the sent text is " Alter
			' table guest_items " & str_nocheck & " constraint pk_gitems primary key " &
			' str_nonclustered & " (gitemkey) " & paren2.
			cmd += " constraint pk_gitems primary key " & str_nonclustered & " (gitemkey) "
			cmd += paren2
		ElseIf [ctype] = 2 Then
			' Same dialect choice as in the other builders. Both branches must list the same
			' columns and values so either setting gives the same defaults.
			If Form1.DefInstance.Option1(3).Checked = True Then
				cmd += str_nocheck
				cmd += " CONSTRAINT df_gitemdoc    DEFAULT ('N')  FOR gitemdoc, "
				cmd += " CONSTRAINT df_gitemdate   DEFAULT (" & str_df_date & ")  FOR gitemdate, "
				cmd += " CONSTRAINT df_gitemuid    DEFAULT (" & str_df_user & ")  FOR gitemuid, "
				cmd += " CONSTRAINT df_gitemugrp   DEFAULT (' ')  FOR gitemugrp, "
				cmd += " CONSTRAINT df_gitemevncd  DEFAULT (' ')  FOR gitemevncd, "
				cmd += " CONSTRAINT df_gitemname   DEFAULT (' ')  FOR gitemname, "
				cmd += " CONSTRAINT df_gitemcolor  DEFAULT (' ')  FOR gitemcolor, "
				cmd += " CONSTRAINT df_gitemvalue  DEFAULT (0)    FOR gitemvalue, "
				cmd += " CONSTRAINT df_gitemdecln  DEFAULT ('N')  FOR gitemdecln, "
				cmd += " CONSTRAINT df_gitemdistr  DEFAULT ('N')  FOR gitemdistr, "
				cmd += " CONSTRAINT df_gitemitmky  DEFAULT (0)    FOR gitemitmky, "
				cmd += " CONSTRAINT df_gitemlnkky  DEFAULT (0)    FOR gitemlnkky, "
				cmd += " CONSTRAINT df_gitemlnkfl  DEFAULT (' ')  FOR gitemlnkfl, "
				cmd += " CONSTRAINT df_gitemfnum   DEFAULT ('57') FOR gitemfnum, "
				cmd += " CONSTRAINT df_gitemothfl  DEFAULT ('N')  FOR gitemothfl, "
				cmd += " constraint df_gitemyesno   DEFAULT ('N') for gitemyesno,"
				cmd += " constraint df_gitempend   DEFAULT ('N') for gitempend,"
				cmd += " constraint df_gitemchk1   DEFAULT ('N') for gitemchk1,"
				cmd += " constraint df_gitemchk2   DEFAULT ('N') for gitemchk2,"
				cmd += " constraint df_gitemchk3   DEFAULT ('N') for gitemchk3,"
				cmd += " constraint df_gitemchk4   DEFAULT ('N') for gitemchk4,"
				cmd += " constraint df_gitemchk5   DEFAULT ('N') for gitemchk5,"
				cmd += " constraint df_gitemchk6   DEFAULT ('N') for gitemchk6,"
				cmd += " constraint df_gitemchk7   DEFAULT ('N') for gitemchk7,"
				cmd += " constraint df_gitemchk8   DEFAULT ('N') for gitemchk8,"
				cmd += " constraint df_gitemchk9   DEFAULT ('N') for gitemchk9,"
				cmd += " constraint df_gitemchk10  DEFAULT ('N') for gitemchk10,"
				' The final named default has no comma, since nothing is appended after it in this
				' branch.
				cmd += " CONSTRAINT df_gitemcrdt   DEFAULT (" & str_df_date & ")  FOR gitemcrdt "
			Else
				' Entries here appear in a slightly different order from the named branch
				' (gitemothfl before gitemfnum). Order does not matter, but every entry except the
				' last needs a comma.
				cmd += "MODIFY ("
				cmd += " gitemdoc    DEFAULT ('N'),"
				cmd += " gitemdate   DEFAULT (" & str_df_date & "),"
				cmd += " gitemuid    DEFAULT (" & str_df_user & "),"
				cmd += " gitemugrp   DEFAULT (' '),"
				cmd += " gitemevncd  DEFAULT (' '),"
				cmd += " gitemname   DEFAULT (' '),"
				cmd += " gitemcolor  DEFAULT (' '),"
				cmd += " gitemvalue  DEFAULT (0),"
				cmd += " gitemdecln  DEFAULT ('N'),"
				cmd += " gitemdistr  DEFAULT ('N'),"
				cmd += " gitemitmky  DEFAULT (0),"
				cmd += " gitemlnkky  DEFAULT (0),"
				cmd += " gitemlnkfl  DEFAULT (' '),"
				cmd += " gitemothfl  DEFAULT ('N'),"
				cmd += " gitemfnum   DEFAULT ('57'),"
				cmd += " gitemyesno  DEFAULT ('N'),"
				cmd += " gitempend   DEFAULT ('N'),"
				cmd += " gitemchk1   DEFAULT ('N'),"
				cmd += " gitemchk2   DEFAULT ('N'),"
				cmd += " gitemchk3   DEFAULT ('N'),"
				cmd += " gitemchk4   DEFAULT ('N'),"
				cmd += " gitemchk5   DEFAULT ('N'),"
				cmd += " gitemchk6   DEFAULT ('N'),"
				cmd += " gitemchk7   DEFAULT ('N'),"
				cmd += " gitemchk8   DEFAULT ('N'),"
				cmd += " gitemchk9   DEFAULT ('N'),"
				cmd += " gitemchk10  DEFAULT ('N'),"
				cmd += " gitemcrdt   DEFAULT (" & str_df_date & ") )"
			End If
		End If
		' Executed for every ctype. A ctype outside 1, 2, 3 or 6 sends only the table prefix.
		System.Windows.Forms.Application.DoEvents()
		If (SQLExecDirect(ghstmt, cmd, Len(cmd)) = sql_error) Then
			DescribeError(ghdbc, ghstmt)
		Else
			' Closes the statement only on success, which leaves ghstmt ready for the next
			' builder.
			retcode = SQLFreeStmt(ghstmt, 0)
			guest_items_constraints = True
		End If
	End Function
	''' <summary>
	''' Builds the same four kinds of constraint for items, with file number '55' and its own lookup
	''' tables.
	''' </summary>
	Function items_constraints(ByRef [ctype] As Short) As Short
		cmd = " " : cmd += "Alter table items "
		If ([ctype] = 3) Then
			cmd += str_nocheck
			' item_name and item_color are shared with guest_items, while the three lookup tables
			' are specific to items.
			cmd += " constraint fk_itemname foreign   key (itemname)   References item_name(table_code),"
			cmd += " constraint fk_itemlook1 foreign  key (itemlook1)  References items_lookup1(table_code),"
			cmd += " constraint fk_itemlook2 foreign  key (itemlook2)  References items_lookup2(table_code),"
			cmd += " constraint fk_itemlook3 foreign  key (itemlook3)  References items_lookup3(table_code),"
			cmd += " constraint fk_itemcolor foreign  key (itemcolor)  References item_color(table_code)"
			cmd += paren

		ElseIf ([ctype] = 1) Then
			cmd += str_nocheck
			' itemlnkky gets no default under ctype 2, so its value must come from the inserting
			' code; a NULL is not rejected by a CHECK, since an unknown result passes.
			cmd += " CONSTRAINT ck_itemlnkky       CHECK (itemlnkky > 0),"
			cmd += " CONSTRAINT ck_itemothrfl      CHECK (itemothrfl in ('Y','N')),"
			' itemstndrd, itemyesno and the ten chk flags are limited to Y/N, and ctype 2 defaults
			' each of them to 'N'.
			cmd += " CONSTRAINT ck_itemstndrd      CHECK (itemstndrd in ('Y','N')),"
			cmd += " constraint ck_itemyesno   CHECK (itemyesno in ('Y','N')),"
			cmd += " constraint ck_itemchk1  CHECK (itemchk1 in ('Y','N')),"
			cmd += " constraint ck_itemchk2  CHECK (itemchk2 in ('Y','N')),"
			cmd += " constraint ck_itemchk3  CHECK (itemchk3 in ('Y','N')),"
			cmd += " constraint ck_itemchk4  CHECK (itemchk4 in ('Y','N')),"
			cmd += " constraint ck_itemchk5  CHECK (itemchk5 in ('Y','N')),"
			cmd += " constraint ck_itemchk6  CHECK (itemchk6 in ('Y','N')),"
			cmd += " constraint ck_itemchk7  CHECK (itemchk7 in ('Y','N')),"
			cmd += " constraint ck_itemchk8  CHECK (itemchk8 in ('Y','N')),"
			cmd += " constraint ck_itemchk9  CHECK (itemchk9 in ('Y','N')),"
			cmd += " constraint ck_itemchk10 CHECK (itemchk10 in ('Y','N')),"
			' '55' must match the itemfnum default set below.
			cmd += " CONSTRAINT ck_itemfnum        CHECK (itemfnum = '55') "
			cmd += paren

		ElseIf ([ctype] = 6) Then
			cmd += str_nocheck
			' itemkey becomes the non-clustered primary key. The sent text follows the same
			' pattern as for guest_items, with pk_items.
			cmd += " constraint pk_items primary key " & str_nonclustered & " (itemkey) "
			cmd += paren2

		ElseIf ([ctype] = 2) Then
			' Selects named DEFAULT ... FOR clauses when checked, otherwise the MODIFY list.
			If Form1.DefInstance.Option1(3).Checked = True Then
				cmd += str_nocheck
				cmd += " CONSTRAINT df_itemdoc    DEFAULT ('N')                  FOR itemdoc, "
				cmd += " CONSTRAINT df_itemdate   DEFAULT (" & str_df_date & ")  FOR itemdate, "
				cmd += " CONSTRAINT df_itemuserid DEFAULT (" & str_df_user & ")  FOR itemuserid, "
				cmd += " CONSTRAINT df_itemugroup DEFAULT (' ')                  FOR itemugroup, "
				cmd += " CONSTRAINT df_itemevncd  DEFAULT (' ')                  FOR itemevncd, "
				cmd += " CONSTRAINT df_itemname   DEFAULT (' ')                  FOR itemname, "
				cmd += " CONSTRAINT df_itemcolor  DEFAULT (' ')                  FOR itemcolor, "
				' Numeric columns (cost and the three availability counts) default to 0, not
				' blank, so arithmetic on new rows sees zero.
				cmd += " CONSTRAINT df_itemcost   DEFAULT (0)                    FOR itemcost, "
				cmd += " CONSTRAINT df_itemavail  DEFAULT (0)                    FOR itemavail, "
				cmd += " CONSTRAINT df_itemused   DEFAULT (0)                    FOR itemused, "
				cmd += " CONSTRAINT df_itemtavail  DEFAULT (0)                   FOR itemtavail, "
				cmd += " CONSTRAINT df_itemfnum   DEFAULT ('55')                 FOR itemfnum, "
				cmd += " CONSTRAINT df_itemothrfl DEFAULT ('N')                  FOR itemothrfl, "
				cmd += " constraint df_itemyesno   DEFAULT ('N')                 for itemyesno,"
				cmd += " CONSTRAINT df_itemtype   DEFAULT (' ')                  for itemtype,"
				cmd += " CONSTRAINT df_itemstndrd DEFAULT ('N')                  for itemstndrd,"
				cmd += " constraint df_itemchk1   DEFAULT ('N') for itemchk1,"
				cmd += " constraint df_itemchk2   DEFAULT ('N') for itemchk2,"
				cmd += " constraint df_itemchk3   DEFAULT ('N') for itemchk3,"
				cmd += " constraint df_itemchk4   DEFAULT ('N') for itemchk4,"
				cmd += " constraint df_itemchk5   DEFAULT ('N') for itemchk5,"
				cmd += " constraint df_itemchk6   DEFAULT ('N') for itemchk6,"
				cmd += " constraint df_itemchk7   DEFAULT ('N') for itemchk7,"
				cmd += " constraint df_itemchk8   DEFAULT ('N') for itemchk8,"
				cmd += " constraint df_itemchk9   DEFAULT ('N') for itemchk9,"
				cmd += " constraint df_itemchk10  DEFAULT ('N') for itemchk10,"
				' itemcrdate is the final clause, so it carries no comma.
				cmd += " CONSTRAINT df_itemcrdate DEFAULT (" & str_df_date & ")  FOR itemcrdate "
			Else
				' Mirrors the named branch entry for entry. A default changed in one branch must
				' be changed in the other.
				cmd += "MODIFY ("
				cmd += " itemdoc    DEFAULT ('N'),"
				cmd += " itemdate   DEFAULT (" & str_df_date & "),"
				cmd += " itemuserid DEFAULT (" & str_df_user & "),"
				cmd += " itemugroup DEFAULT (' '),"
				cmd += " itemevncd  DEFAULT (' '),"
				cmd += " itemname   DEFAULT (' '),"
				cmd += " itemcolor  DEFAULT (' '),"
				cmd += " itemcost   DEFAULT (0),"
				cmd += " itemavail  DEFAULT (0),"
				cmd += " itemused   DEFAULT (0),"
				cmd += " itemtavail  DEFAULT (0),"
				cmd += " itemfnum    DEFAULT ('55'),"
				cmd += " itemothrfl  DEFAULT ('N'),"
				cmd += " itemyesno   DEFAULT ('N'),"
				cmd += " itemtype    DEFAULT (' '),"
				cmd += " itemstndrd  DEFAULT ('N'),"
				cmd += " itemchk1   DEFAULT ('N'),"
				cmd += " itemchk2   DEFAULT ('N'),"
				cmd += " itemchk3   DEFAULT ('N'),"
				cmd += " itemchk4   DEFAULT ('N'),"
				cmd += " itemchk5   DEFAULT ('N'),"
				cmd += " itemchk6   DEFAULT ('N'),"
				cmd += " itemchk7   DEFAULT ('N'),"
				cmd += " itemchk8   DEFAULT ('N'),"
				cmd += " itemchk9   DEFAULT ('N'),"
				cmd += " itemchk10  DEFAULT ('N'),"
				cmd += " itemcrdate  DEFAULT (" & str_df_date & "))"
			End If
		End If
		' Same execution pattern as the other builders: yield to the UI, run the statement, report
		' or close it.
		System.Windows.Forms.Application.DoEvents()
		If (SQLExecDirect(ghstmt, cmd, Len(cmd)) = sql_error) Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			' Returns -1 only when the ALTER TABLE succeeded, and 0 when DescribeError was called.
			items_constraints = True
		End If
	End Function
End Module
