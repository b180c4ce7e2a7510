' Builds and runs ALTER TABLE statements that give default values to the columns of the pending
' tables, with one function per table and all of them following the same shape. Each function
' writes its statement into the shared cmd string and checks ctype_Renamed: types 1, 3 and 6
' return at once everywhere except in the ecommerce function, which adds a CHECK constraint for
' type 1. For type 2, the state of the Option1(3) radio button on Form1's default instance chooses
' between a named DEFAULT ... FOR constraint and a MODIFY column list. The finished text goes to
' the database through the shared ODBC statement handle ghstmt. Because every call overwrites cmd
' and reuses ghstmt, calls must run one after another and never overlap.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Module c6_pendingtables
    '##ModelId=407E5DF20128
    Public Function attendance_pending_constraints(ByRef ctype_Renamed As Short) As Short

        ' cmd is shared state, not a local. Every function in this module overwrites it with its
        ' own table prefix, so its text belongs only to the call that set it last. The trailing
        ' space keeps the table name apart from the clause appended next.
        cmd = "Alter table attendance_pending "

        ' ctype_Renamed is only read, so passing it ByRef never changes the caller's value. Types
        ' 3, 1 and 6 return before the execute step, so nothing is sent to the database for this
        ' table and cmd is left holding only the prefix.
        If ctype_Renamed = 3 Then
            Exit Function
        ElseIf ctype_Renamed = 1 Then
            Exit Function
        ElseIf ctype_Renamed = 6 Then
            Exit Function
        ElseIf ctype_Renamed = 2 Then
            ' Checked appends str_nocheck and one named default constraint that uses the DEFAULT
            ' ... FOR column clause. Unchecked builds a MODIFY list that sets defaults column by
            ' column. Either way the result is a single ALTER statement.
            If Form1.DefInstance.Option1(3).Checked = True Then ' no check
                cmd = cmd & str_nocheck
                ' Only the user-id column gets a default in this form. The NULL defaults that the
                ' other branch sets for the document and flag columns have no counterpart here.
                cmd = cmd & " CONSTRAINT df_pending_attuserid DEFAULT (" & str_df_user & ")  FOR attuserid "
            Else
                ' Every entry but the last ends in a comma, and the last entry closes the list
                ' with ')'. A new column must therefore go before attuserid and carry its own
                ' trailing comma. The full statement reads: Alter table attendance_pending MODIFY
                ' ( attdoc DEFAULT NULL, ... attuserid DEFAULT (<str_df_user>) ).
                cmd = cmd & "MODIFY ("
                cmd = cmd & " attdoc     DEFAULT NULL,"
                cmd = cmd & " attattnded DEFAULT NULL,"
                cmd = cmd & " attgitemfl DEFAULT NULL,"
                cmd = cmd & " attothrfl  DEFAULT NULL,"
                cmd = cmd & " attyesno   DEFAULT NULL,"
                cmd = cmd & " attpend    DEFAULT NULL, "
                ' str_df_user is pasted in as raw SQL text inside parentheses, not quoted here, so
                ' its value must already be a complete default expression on its own.
                cmd = cmd & " attuserid  DEFAULT (" & str_df_user & ") )"
            End If
        End If

        ' DoEvents lets the form handle pending messages before the DDL call blocks, so the window
        ' can repaint between the many table alterations made through this module.
        System.Windows.Forms.Application.DoEvents()
        ' The result is compared inline and never stored, so on the error path retcode still holds
        ' whatever an earlier call left in it. The length passed is the character count that Len
        ' returns.
        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            ' DescribeError gets both the connection handle and the statement handle so it can
            ' report diagnostics for this statement. The statement is not closed on this path.
            Call odbcutil.DescribeError(ghdbc, ghstmt)
        Else
            ' SQL_CLOSE closes any open cursor and discards pending results but keeps ghstmt
            ' allocated. This lets the next function in this module run its statement on the same
            ' handle.
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Function

    '##ModelId=407E5DF201B0
    Public Function event_income_pending_constraints(ByRef ctype_Renamed As Short) As Short

        ' Same pattern as the attendance table. Here the MODIFY branch gives nine document and
        ' flag columns a NULL default, and eincuserid gets the user default.
        cmd = "Alter table event_income_pending "
        If ctype_Renamed = 3 Then
            Exit Function
        ElseIf ctype_Renamed = 1 Then
            Exit Function
        ElseIf ctype_Renamed = 6 Then
            Exit Function
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then ' no check
                cmd = cmd & str_nocheck
                ' The constraint name and the FOR target both use eincuserid, the user column that
                ' the MODIFY branch below sets.
                cmd = cmd & " CONSTRAINT df_pending_eincuserid DEFAULT (" & str_df_user & ")  FOR eincuserid "
            Else
                cmd = cmd & "MODIFY ("
                ' DEFAULT (null) with parentheses and DEFAULT NULL without them both set a NULL
                ' default; the parentheses only group the expression.
                cmd = cmd & " eincdoc     DEFAULT (null),"
                cmd = cmd & " eincothrfl  DEFAULT (null),"
                cmd = cmd & " eincccflag  DEFAULT (null),"
                cmd = cmd & " eincsecflg  DEFAULT (null),"
                cmd = cmd & " eincgikflg  DEFAULT (null),"
                cmd = cmd & " eincyesno   DEFAULT (null),"
                cmd = cmd & " eincgiftfl   DEFAULT (null),"
                cmd = cmd & " eincduesfl   DEFAULT (null),"
                cmd = cmd & " eincpend    DEFAULT (null), "
                ' The final ') )' closes first the DEFAULT expression and then the MODIFY list.
                ' Removing either parenthesis leaves the statement unbalanced.
                cmd = cmd & " eincuserid  DEFAULT (" & str_df_user & ") )"
            End If
        End If

        System.Windows.Forms.Application.DoEvents()
        ' As in the attendance function, the execute result is tested directly. retcode changes
        ' only on the success path, where SQLFreeStmt assigns it.
        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            Call odbcutil.DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Function

    '##ModelId=407E5DF30005
    Public Function creditcard_pending_constraints(ByRef ctype_Renamed As Short) As Short

        ' For this table both type 2 branches touch only creduserid, so the two forms give the
        ' same result.
        cmd = "Alter table creditcard_pending "

        If ctype_Renamed = 3 Then
            Exit Function
        ElseIf ctype_Renamed = 1 Then
            Exit Function
        ElseIf ctype_Renamed = 6 Then
            Exit Function
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then ' no check
                cmd = cmd & str_nocheck
                ' The extra spaces before FOR are ordinary whitespace in the SQL text and do not
                ' change how it parses.
                cmd = cmd & " CONSTRAINT df_pending_creduserid DEFAULT (" & str_df_user & ")     FOR creduserid "
            Else
                cmd = cmd & "MODIFY ("
                ' With the button clear, the whole statement is: Alter table creditcard_pending
                ' MODIFY ( creduserid DEFAULT (<str_df_user>) ). It is a one-entry list, so there
                ' is no separating comma to manage.
                cmd = cmd & " creduserid DEFAULT (" & str_df_user & ") )"
            End If
        End If

        System.Windows.Forms.Application.DoEvents()
        ' Here the execute result is stored in retcode before it is tested. After a failure the
        ' shared retcode equals SQL_ERROR; after a success it is overwritten by the SQLFreeStmt
        ' result.
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call odbcutil.DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Function

    '##ModelId=407E5DF3009B
    Public Function honoree_pending_constraints(ByRef ctype_Renamed As Short) As Short

        ' Same shape as the credit card function: in both branches only honuserid gets the user
        ' default, and types 1, 3 and 6 send nothing.
        cmd = "Alter table honoree_pending "

        If ctype_Renamed = 3 Then
            Exit Function
        ElseIf ctype_Renamed = 1 Then
            Exit Function
        ElseIf ctype_Renamed = 6 Then
            Exit Function
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then ' no check
                cmd = cmd & str_nocheck
                cmd = cmd & " CONSTRAINT df_pending_honuserid DEFAULT (" & str_df_user & ")     FOR honuserid "
            Else
                cmd = cmd & "MODIFY ("
                ' A single entry, so the list opens and closes around honuserid alone.
                cmd = cmd & " honuserid DEFAULT (" & str_df_user & ") )"
            End If
        End If

        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call odbcutil.DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Function

    '##ModelId=407E5DF300FA
    Public Function custombio_pending_constraints(ByRef ctype_Renamed As Short) As Short

        ' For this table the MODIFY branch gives six columns a NULL default before cbiouserid: the
        ' document column, three numbered flags, the pending column and the publish column.
        cmd = "Alter table custombio_pending "

        If ctype_Renamed = 3 Then
            Exit Function
        ElseIf ctype_Renamed = 1 Then
            Exit Function
        ElseIf ctype_Renamed = 6 Then
            Exit Function
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then ' no check
                cmd = cmd & str_nocheck
                ' The constraint is named after cbiouserid, matching the column that receives the
                ' user default in the MODIFY branch.
                cmd = cmd & " CONSTRAINT df_pending_cbiouserid  DEFAULT (" & str_df_user & ")     FOR cbiouserid "
            Else
                cmd = cmd & " MODIFY ("
                cmd = cmd & " cbiodoc     DEFAULT (null),"
                cmd = cmd & " cbioflag1   DEFAULT (null),"
                cmd = cmd & " cbioflag2   DEFAULT (null),"
                cmd = cmd & " cbioflag3   DEFAULT (null),"
                cmd = cmd & " cbiopend    DEFAULT (null),"
                ' The trailing space after the comma is cosmetic. The comma is what separates this
                ' entry from cbiouserid, which ends the list.
                cmd = cmd & " cbiopubfl    DEFAULT (null), "
                cmd = cmd & " cbiouserid  DEFAULT (" & str_df_user & ") )"
            End If
        End If

        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call odbcutil.DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If


    End Function

    '##ModelId=407E5DF30159
    Public Function customprospect_pending_constraints(ByRef ctype_Renamed As Short) As Short

        ' Mirrors the custom bio function, with five NULL-default columns (cprsdoc, three numbered
        ' flags and cprspend) followed by cprsuserid taking the user default.
        cmd = "Alter table customprospect_pending "

        If ctype_Renamed = 3 Then
            Exit Function
        ElseIf ctype_Renamed = 1 Then
            Exit Function
        ElseIf ctype_Renamed = 6 Then
            Exit Function
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then ' no check
                cmd = cmd & str_nocheck
                cmd = cmd & " CONSTRAINT df_pending_cprsuserid  DEFAULT (" & str_df_user & ")     FOR cprsuserid "
            Else
                cmd = cmd & " MODIFY ("
                cmd = cmd & " cprsdoc     DEFAULT (null),"
                cmd = cmd & " cprsflag1   DEFAULT (null),"
                cmd = cmd & " cprsflag2   DEFAULT (null),"
                cmd = cmd & " cprsflag3   DEFAULT (null),"
                cmd = cmd & " cprspend    DEFAULT (null),"
                ' The last entry closes both the DEFAULT parentheses and the MODIFY list.
                cmd = cmd & " cprsuserid  DEFAULT (" & str_df_user & ") )"
            End If
        End If

        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call odbcutil.DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Function

    '##ModelId=407E5DF301FD
    Public Function internetaddress_pending_constraints(ByRef ctype_Renamed As Short) As Short

        ' The MODIFY branch gives five columns a NULL default (intdoc, intyesno, intpend, intpref,
        ' intpubfl), then sets intuserid to the user default.
        cmd = "Alter table internetaddress_pending "

        If ctype_Renamed = 3 Then
            Exit Function
        ElseIf ctype_Renamed = 1 Then
            Exit Function
        ElseIf ctype_Renamed = 6 Then
            Exit Function
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then ' no check
                cmd = cmd & str_nocheck
                ' With the button checked, only intuserid gets a default, through a constraint
                ' named after that column.
                cmd = cmd & " CONSTRAINT df_pending_intuserid DEFAULT (" & str_df_user & ")     FOR intuserid "
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " intdoc DEFAULT (null),"
                cmd = cmd & " intyesno  DEFAULT (null),"
                cmd = cmd & " intpend   DEFAULT (null),"
                cmd = cmd & " intpref   DEFAULT (null),"
                cmd = cmd & " intpubfl  DEFAULT (null),"
                cmd = cmd & " intuserid DEFAULT (" & str_df_user & ") )"
            End If
        End If

        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call odbcutil.DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Function

    '##ModelId=407E5DF3023E
    Public Function guest_items_pending_constraints(ByRef ctype_Renamed As Short) As Short

        ' The user column here is gitemuid rather than a name ending in userid. The constraint
        ' name and the FOR target must both use that spelling, and so must the last MODIFY entry.
        cmd = "Alter table guest_items_pending "

        If ctype_Renamed = 3 Then
            Exit Function
        ElseIf ctype_Renamed = 1 Then
            Exit Function
        ElseIf ctype_Renamed = 6 Then
            Exit Function
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then ' no check
                cmd = cmd & str_nocheck
                cmd = cmd & " CONSTRAINT df_pending_gitemuid    DEFAULT (" & str_df_user & ")  FOR gitemuid "
            Else
                cmd = cmd & "MODIFY ("
                ' Six columns get a NULL default before gitemuid closes the list.
                cmd = cmd & " gitemdoc    DEFAULT (null),"
                cmd = cmd & " gitemdecln  DEFAULT (null),"
                cmd = cmd & " gitemdistr  DEFAULT (null),"
                cmd = cmd & " gitemothfl  DEFAULT (null),"
                cmd = cmd & " gitemyesno  DEFAULT (null),"
                cmd = cmd & " gitempend   DEFAULT (null), "
                cmd = cmd & " gitemuid    DEFAULT (" & str_df_user & ") )"
            End If
        End If

        System.Windows.Forms.Application.DoEvents()
        ' The execute result is not kept in retcode, so after a failure retcode still reflects an
        ' earlier call.
        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            Call odbcutil.DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If


    End Function

    '##ModelId=407E5DF302E2
    Public Function registration_pending_constraints(ByRef ctype_Renamed As Short) As Short

        ' The MODIFY branch lists nine NULL-default columns for registration rows (document,
        ' income, guest, solicitation, gift, other, correction, yes/no and pending) before
        ' reguserid.
        cmd = "Alter table registration_pending "

        If ctype_Renamed = 3 Then
            Exit Function
        ElseIf ctype_Renamed = 1 Then
            Exit Function
        ElseIf ctype_Renamed = 6 Then
            Exit Function
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then ' no check
                cmd = cmd & str_nocheck
                cmd = cmd & " CONSTRAINT df_pending_reguserid   DEFAULT (" & str_df_user & ")  FOR reguserid "
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " regdoc      DEFAULT (null),"
                cmd = cmd & " regincmflg  DEFAULT (null),"
                cmd = cmd & " regguestfl  DEFAULT (null),"
                cmd = cmd & " regsolflg   DEFAULT (null),"
                cmd = cmd & " reggiftfl   DEFAULT (null),"
                cmd = cmd & " regothrfl   DEFAULT (null),"
                cmd = cmd & " regcorrfl   DEFAULT (null),"
                cmd = cmd & " regyesno    DEFAULT (null),"
                cmd = cmd & " regpend     DEFAULT (null),"
                ' The closing '))' ends both the DEFAULT expression and the MODIFY list.
                cmd = cmd & " reguserid   DEFAULT (" & str_df_user & "))"
            End If
        End If

        System.Windows.Forms.Application.DoEvents()
        ' As with the other inline tests, only the success path updates retcode.
        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            Call odbcutil.DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If


    End Function

    '##ModelId=407E5DF40010
    Public Function ecommerce_pending_constraints(ByRef ctype_Renamed As Short) As Short


        ' The only function in this module that acts on type 1: it adds a CHECK constraint on
        ' ecommethod. For type 2 it sets defaults on three columns instead of one.
        cmd = "Alter table ecommerce_pending "

        If ctype_Renamed = 3 Then
            Exit Function
        ElseIf ctype_Renamed = 1 Then
            ' For type 1 the statement becomes: Alter table ecommerce_pending <str_nocheck>
            ' CONSTRAINT ck_ecommethod CHECK (ecommethod in ('M','R','B','V',' ')), followed by
            ' whatever paren holds.
            cmd = cmd & str_nocheck
            ' The list accepts the four letters and a single blank space.
            cmd = cmd & " CONSTRAINT ck_ecommethod CHECK (ecommethod in ('M','R','B','V',' '))"
            cmd = cmd & paren

        ElseIf ctype_Renamed = 6 Then
            Exit Function
        ElseIf ctype_Renamed = 2 Then

            ' The condition is tested without '= True'. For the Boolean Checked this chooses the
            ' same branch that the other functions choose.
            If (Form1.DefInstance.Option1(3).Checked) Then ' no check
                cmd = cmd & str_nocheck
                ' 'M' is one of the values the type 1 CHECK accepts, so rows that take this
                ' default also pass that constraint. The three constraint clauses are separated by
                ' commas within one ALTER statement, and only the last one has no trailing comma.
                cmd = cmd & " constraint df_pending_ecommethod   DEFAULT ('M') for ecommethod,"
                ' str_df_date is inserted as raw SQL text the same way str_df_user is, so it too
                ' must be a complete default expression.
                cmd = cmd & " CONSTRAINT df_pending_ecomdate    DEFAULT (" & str_df_date & ")     FOR ecomdate, "
                cmd = cmd & " CONSTRAINT df_pending_ecomuserid  DEFAULT (" & str_df_user & ")     FOR ecomuserid "
            Else
                cmd = cmd & " MODIFY ("
                ' This list has twenty entries: seventeen columns with a NULL default, including
                ' the twelve numbered ecomsus columns, then ecommethod, ecomdate and ecomuserid
                ' with the same defaults the checked branch gives.
                cmd = cmd & " ecomdoc     DEFAULT (null),"
                cmd = cmd & " ecomallflg   DEFAULT (null),"
                cmd = cmd & " ecombill    DEFAULT (null),"
                cmd = cmd & " ecomsus01   DEFAULT (null),"
                cmd = cmd & " ecomsus02   DEFAULT (null),"
                cmd = cmd & " ecomsus03   DEFAULT (null),"
                cmd = cmd & " ecomsus04   DEFAULT (null),"
                cmd = cmd & " ecomsus05   DEFAULT (null),"
                cmd = cmd & " ecomsus06   DEFAULT (null),"
                cmd = cmd & " ecomsus07   DEFAULT (null),"
                cmd = cmd & " ecomsus08   DEFAULT (null),"
                cmd = cmd & " ecomsus09   DEFAULT (null),"
                cmd = cmd & " ecomsus10   DEFAULT (null),"
                cmd = cmd & " ecomsus11   DEFAULT (null),"
                cmd = cmd & " ecomsus12   DEFAULT (null),"
                cmd = cmd & " ecomjoint   DEFAULT (null),"
                cmd = cmd & " ecomgeffdt  DEFAULT (null),"
                cmd = cmd & " ecommethod  DEFAULT ('M'),"
                cmd = cmd & " ecomdate   DEFAULT (" & str_df_date & "),"
                ' The list ends at ecomuserid. Any new entry must go above it with a trailing
                ' comma.
                cmd = cmd & " ecomuserid  DEFAULT (" & str_df_user & "))"
            End If
        End If

        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call odbcutil.DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If


    End Function

    '##ModelId=407E5DF40120
    Public Function address_pending_constraints(ByRef ctype_Renamed As Short) As Short

        ' The largest list in the module: forty columns get a NULL default, including twelve month
        ' columns and twenty numbered addrmc columns, and addruserid gets the user default.
        cmd = "Alter table address_pending "

        If ctype_Renamed = 3 Then
            Exit Function
        ElseIf ctype_Renamed = 1 Then
            Exit Function
        ElseIf ctype_Renamed = 6 Then
            Exit Function
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then ' no check
                cmd = cmd & str_nocheck
                ' When checked, only addruserid gets a default. None of the forty NULL defaults
                ' from the other branch are applied.
                cmd = cmd & " CONSTRAINT df_pending_addruserid DEFAULT (" & str_df_user & ")     FOR addruserid "

            Else

                ' Entries inside MODIFY can appear in any order, but every entry before addruserid
                ' needs its trailing comma. The final entry closes the list.
                cmd = cmd & "MODIFY ("
                cmd = cmd & " addrdoc    DEFAULT (null),"
                cmd = cmd & " addrjan    DEFAULT (null),"
                cmd = cmd & " addrfeb    DEFAULT (null),"
                cmd = cmd & " addrmar    DEFAULT (null),"
                cmd = cmd & " addrapr    DEFAULT (null),"
                cmd = cmd & " addrmay    DEFAULT (null),"
                cmd = cmd & " addrjun    DEFAULT (null),"
                cmd = cmd & " addrjul    DEFAULT (null),"
                cmd = cmd & " addraug    DEFAULT (null),"
                cmd = cmd & " addrsep    DEFAULT (null),"
                cmd = cmd & " addroct    DEFAULT (null),"
                cmd = cmd & " addrnov    DEFAULT (null),"
                cmd = cmd & " addrdec    DEFAULT (null),"
                cmd = cmd & " addrforign DEFAULT (null),"
                cmd = cmd & " addrmc1    DEFAULT (null),"
                cmd = cmd & " addrmc2    DEFAULT (null),"
                cmd = cmd & " addrmc3    DEFAULT (null),"
                cmd = cmd & " addrmc4    DEFAULT (null),"
                cmd = cmd & " addrmc5    DEFAULT (null),"
                cmd = cmd & " addrmc6    DEFAULT (null),"
                cmd = cmd & " addrmc7    DEFAULT (null),"
                cmd = cmd & " addrmc8    DEFAULT (null),"
                cmd = cmd & " addrmc9    DEFAULT (null),"
                cmd = cmd & " addrmc10   DEFAULT (null),"
                cmd = cmd & " addrmc11   DEFAULT (null),"
                cmd = cmd & " addrmc12   DEFAULT (null),"
                cmd = cmd & " addrmc13   DEFAULT (null),"
                cmd = cmd & " addrmc14   DEFAULT (null),"
                cmd = cmd & " addrmc15   DEFAULT (null),"
                cmd = cmd & " addrmc16   DEFAULT (null),"
                cmd = cmd & " addrmc17   DEFAULT (null),"
                cmd = cmd & " addrmc18   DEFAULT (null),"
                cmd = cmd & " addrmc19   DEFAULT (null),"
                cmd = cmd & " addrmc20   DEFAULT (null),"
                cmd = cmd & " addryesno  DEFAULT (null),"
                cmd = cmd & " addrccert  DEFAULT (null),"
                cmd = cmd & " addrpend   DEFAULT (null),"
                cmd = cmd & " addrphnfl  DEFAULT (null),"
                cmd = cmd & " addrdncflg DEFAULT (null),"
                cmd = cmd & " addrpubfl  DEFAULT (null), "
                cmd = cmd & " addruserid DEFAULT (" & str_df_user & ") )"

            End If
        End If

        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call odbcutil.DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Function

    '##ModelId=407E5DF40230
    Public Function phone_pending_constraints(ByRef ctype_Renamed As Short) As Short

        ' The MODIFY branch sets five phone columns (document, yes/no, pending, publish and
        ' do-not-call flags) to a NULL default, then phnuserid to the user default.
        cmd = "Alter table phone_pending "

        If ctype_Renamed = 3 Then
            Exit Function
        ElseIf ctype_Renamed = 1 Then
            Exit Function
        ElseIf ctype_Renamed = 6 Then
            Exit Function
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then ' no check
                cmd = cmd & str_nocheck
                cmd = cmd & " CONSTRAINT df_pending_phnuserid  DEFAULT (" & str_df_user & ")     FOR phnuserid "
            Else
                cmd = cmd & " MODIFY ("
                cmd = cmd & " phndoc     DEFAULT (null),"
                cmd = cmd & " phnyesno   DEFAULT (null),"
                cmd = cmd & " phnpend    DEFAULT (null),"
                cmd = cmd & " phnpubfl   DEFAULT (null),"
                cmd = cmd & " phndncflg  DEFAULT (null),"
                ' The closing '))' ends both the default expression and the column list.
                cmd = cmd & " phnuserid  DEFAULT (" & str_df_user & "))"
            End If
        End If

        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call odbcutil.DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Function

    '##ModelId=407E5DF40151
    Public Function jobs_pending_constraints(ByRef ctype_Renamed As Short) As Short

        ' Six jobs columns get a NULL default (jobsdoc, jobsmflag, jobsyesno, jobspend, jobspubfl,
        ' jobslattr), and jobsuserid gets the user default.
        cmd = "Alter table jobs_pending "

        If ctype_Renamed = 3 Then
            Exit Function
        ElseIf ctype_Renamed = 1 Then
            Exit Function
        ElseIf ctype_Renamed = 6 Then
            Exit Function
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then ' no check
                cmd = cmd & str_nocheck
                cmd = cmd & " CONSTRAINT df_pending_jobsuserid DEFAULT (" & str_df_user & ")     FOR jobsuserid "
            Else
                cmd = cmd & " MODIFY ("
                cmd = cmd & " jobsdoc    DEFAULT (null),"
                cmd = cmd & " jobsmflag  DEFAULT (null),"
                cmd = cmd & " jobsyesno   DEFAULT (null),"
                cmd = cmd & " jobspend    DEFAULT (null),"
                cmd = cmd & " jobspubfl   DEFAULT (null),"
                cmd = cmd & " jobslattr  DEFAULT (null), "
                cmd = cmd & " jobsuserid DEFAULT (" & str_df_user & "))"
            End If
        End If

        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call odbcutil.DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Function

    '##ModelId=407E5DF4016E
    Public Function school_pending_constraints(ByRef ctype_Renamed As Short) As Short

        ' The leading space before Alter is sent as part of the statement. The database ignores
        ' leading whitespace, so it does not change the result. The user column here is schluid.
        cmd = " Alter table school_pending "

        If ctype_Renamed = 3 Then
            Exit Function
        ElseIf ctype_Renamed = 1 Then
            Exit Function
        ElseIf ctype_Renamed = 6 Then
            Exit Function
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then ' no check
                cmd = cmd & str_nocheck
                cmd = cmd & " CONSTRAINT df_pending_schluid    DEFAULT (" & str_df_user & ")     FOR schluid "
            Else
                cmd = cmd & "MODIFY ("
                ' Five columns get a NULL default, and schluid closes the list with the user
                ' default.
                cmd = cmd & " schldoc   DEFAULT (null),"
                cmd = cmd & " schllattr  DEFAULT (null),"
                cmd = cmd & " schlyesno   DEFAULT (null),"
                cmd = cmd & " schlpend    DEFAULT (null),"
                cmd = cmd & " schlpubfl   DEFAULT (null),"
                cmd = cmd & " schluid    DEFAULT (" & str_df_user & ") )"
            End If
        End If

        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call odbcutil.DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Function

    '##ModelId=407E5DF4023D
    Public Function relation_pending_constraints(ByRef ctype_Renamed As Short) As Short

        ' The MODIFY branch gives seven relation columns a NULL default before reluserid gets the
        ' user default.
        cmd = "Alter table relation_pending "

        If ctype_Renamed = 3 Then
            Exit Function
        ElseIf ctype_Renamed = 1 Then
            Exit Function
        ElseIf ctype_Renamed = 6 Then
            Exit Function
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then ' no check
                cmd = cmd & str_nocheck
                ' The constraint name df_pending_reluserid follows the same df_pending_<column>
                ' pattern used throughout the module.
                cmd = cmd & " CONSTRAINT df_pending_reluserid  DEFAULT (" & str_df_user & ")     FOR reluserid "
            Else
                cmd = cmd & " MODIFY ("
                cmd = cmd & " reldoc     DEFAULT (null),"
                cmd = cmd & " relchldflg DEFAULT (null),"
                cmd = cmd & " relyesno   DEFAULT (null),"
                cmd = cmd & " relpend    DEFAULT (null),"
                cmd = cmd & " relpubfl   DEFAULT (null),"
                cmd = cmd & " relothcrd  DEFAULT (null),"
                cmd = cmd & " relcontfl  DEFAULT (null),"
                cmd = cmd & " reluserid  DEFAULT (" & str_df_user & ") )"
            End If
        End If

        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call odbcutil.DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Function

    '##ModelId=407E5DF5000F
    Public Function attribute_pending_constraints(ByRef ctype_Renamed As Short) As Short

        ' Four attribute columns get a NULL default (attrdoc, attryesno, attrpend, attrpubfl), and
        ' attruserid gets the user default.
        cmd = "Alter table attribute_pending "

        If ctype_Renamed = 3 Then
            Exit Function
        ElseIf ctype_Renamed = 1 Then
            Exit Function
        ElseIf ctype_Renamed = 6 Then
            Exit Function
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then ' no check
                cmd = cmd & str_nocheck
                cmd = cmd & " CONSTRAINT df_pending_attruserid DEFAULT (" & str_df_user & ")     FOR attruserid "
            Else
                cmd = cmd & " MODIFY ("
                cmd = cmd & " attrdoc    DEFAULT (null),"
                cmd = cmd & " attryesno  DEFAULT (null),"
                cmd = cmd & " attrpend   DEFAULT (null),"
                cmd = cmd & " attrpubfl  DEFAULT (null), "
                cmd = cmd & " attruserid DEFAULT (" & str_df_user & ") )"
            End If
        End If

        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call odbcutil.DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Function

    '##ModelId=407E5DF5009E
    Public Function corebio_pending_constraints(ByRef ctype_Renamed As Short) As Short

        ' status is always True. It serves as the Case value for the checked branch of the Select
        ' below.
        Dim status As Boolean = True


        cmd = "Alter table corebio_pending "
        If ctype_Renamed = 3 Then
            Exit Function
        ElseIf ctype_Renamed = 1 Then
            Exit Function
        ElseIf ctype_Renamed = 6 Then
            Exit Function
        ElseIf ctype_Renamed = 2 Then
            ' Select Case on the Boolean: Case False builds the MODIFY list, and Case status,
            ' which equals True, builds the named-constraint form. Case Else can never be reached.
            Select Case Form1.DefInstance.Option1(3).Checked
                Case False
                    cmd = cmd & " MODIFY ("
                    ' Twenty-eight columns get a NULL default. The list mixes the spellings
                    ' 'default null' and 'DEFAULT (null)', and both set a NULL default.
                    cmd = cmd & "coredoc      default null,"
                    cmd = cmd & "corelattr   Default null ,"
                    cmd = cmd & "coreanon    Default null ,"
                    cmd = cmd & "coreactive  Default null ,"
                    cmd = cmd & "coreyesno   DEFAULT null ,"
                    cmd = cmd & "corepublsh   DEFAULT null ,"
                    cmd = cmd & "corequidm   Default null ,"
                    cmd = cmd & "corepub00 DEFAULT (null),"
                    cmd = cmd & "corepub01 DEFAULT (null),"
                    cmd = cmd & "corepub02 DEFAULT (null),"
                    cmd = cmd & "corepub03 DEFAULT (null),"
                    cmd = cmd & "corepub04 DEFAULT (null),"
                    cmd = cmd & "corepub05 DEFAULT (null),"
                    cmd = cmd & "corepub06 DEFAULT (null),"
                    cmd = cmd & "corepub07 DEFAULT (null),"
                    cmd = cmd & "corepub08 DEFAULT (null),"
                    cmd = cmd & "corepub09 DEFAULT (null),"
                    cmd = cmd & "corepub69 DEFAULT (null),"
                    cmd = cmd & "corepub26 DEFAULT (null),"
                    cmd = cmd & "corepub28 DEFAULT (null),"
                    cmd = cmd & "corepub81 DEFAULT (null),"
                    cmd = cmd & "corepend  DEFAULT (null),"
                    cmd = cmd & "core1passw DEFAULT (null),"
                    cmd = cmd & "corejoint  DEFAULT (null),"
                    cmd = cmd & "coreretmfl DEFAULT (null),"
                    cmd = cmd & "corespmfl  DEFAULT (null),"
                    cmd = cmd & "corespcrd  DEFAULT (null),"
                    cmd = cmd & "coreothcrd DEFAULT (null), "
                    ' Unlike most of this module, str_df_user is inserted here without parentheses
                    ' around it. The tail therefore reads 'coreuserid default <str_df_user> )',
                    ' and the value must stand as a default expression by itself.
                    cmd = cmd & "coreuserid  default " & str_df_user & " )"
                Case status
                    cmd = cmd & str_nocheck
                    ' The checked form also places str_df_user bare, without parentheses, before
                    ' FOR coreuserid.
                    cmd = cmd & " CONSTRAINT df_pending_coreuserid  default " & str_df_user & " FOR coreuserid "
                Case Else
            End Select
        End If

        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call odbcutil.DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Function

    '##ModelId=407E5DF50106
    Public Function comments_pending_constraints(ByRef ctype_Renamed As Short) As Short


        ' As with the school table, a leading space precedes Alter. The MODIFY branch sets five
        ' comment columns to a NULL default, including the owner-group column commowngrp.
        cmd = " Alter table comments_pending "

        If ctype_Renamed = 3 Then
            Exit Function
        ElseIf ctype_Renamed = 1 Then
            Exit Function
        ElseIf ctype_Renamed = 6 Then
            Exit Function
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then ' no check
                cmd = cmd & str_nocheck
                cmd = cmd & " CONSTRAINT df_pending_commuserid DEFAULT (" & str_df_user & ")     FOR commuserid "
            Else
                cmd = cmd & " MODIFY ("
                cmd = cmd & " commdoc    DEFAULT (null),"
                cmd = cmd & " commyesno   DEFAULT (null),"
                cmd = cmd & " commowngrp  DEFAULT (null),"
                cmd = cmd & " commpend    DEFAULT (null),"
                cmd = cmd & " commpubfl   DEFAULT (null), "
                cmd = cmd & " commuserid DEFAULT (" & str_df_user & ") )"
            End If
        End If

        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call odbcutil.DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Function

    '##ModelId=407E5DF6008D
    Public Function name_pending_constraints(ByRef ctype_Renamed As Short) As Short

        ' Uses Select Case on Checked instead of If, but the choice is the same: True takes the
        ' named-constraint form and False falls to Case Else.
        cmd = "Alter table name_pending "

        If ctype_Renamed = 3 Then
            Exit Function
        ElseIf ctype_Renamed = 1 Then
            Exit Function
        ElseIf ctype_Renamed = 6 Then
            Exit Function
        ElseIf ctype_Renamed = 2 Then
            Select Case Form1.DefInstance.Option1(3).Checked
                Case True
                    cmd = cmd & str_nocheck
                    cmd = cmd & " CONSTRAINT df_pending_nameuserid DEFAULT (" & str_df_user & ") FOR nameuserid "
                Case Else
                    cmd = cmd & " MODIFY ("
                    ' Ten columns get a NULL default (document, key flag, namedflag, four numbered
                    ' flags, yes/no, pending, publish), and nameuserid comes last.
                    cmd = cmd & " namedoc    DEFAULT (null),"
                    cmd = cmd & " namekeyflg DEFAULT (null) ,"
                    cmd = cmd & " namedflag  DEFAULT (null) ,"
                    cmd = cmd & " nameflag1  DEFAULT (null) ,"
                    cmd = cmd & " nameflag2  DEFAULT (null) ,"
                    cmd = cmd & " nameflag3  DEFAULT (null) ,"
                    cmd = cmd & " nameflag4  DEFAULT (null) ,"
                    cmd = cmd & " nameyesno  DEFAULT (null),"
                    cmd = cmd & " namepend   DEFAULT (null),"
                    cmd = cmd & " namepubfl  DEFAULT (null),"
                    cmd = cmd & " nameuserid DEFAULT (" & str_df_user & ") )"
            End Select
        End If

        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call odbcutil.DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Function

    '##ModelId=407E5DF601BB
    Public Function research_source_pending_constraints(ByRef ctype_Renamed As Short) As Short

        ' Five research columns get a NULL default (resdoc, reschecked, resinfofnd, resyesno,
        ' respend) before resuserid.
        cmd = "Alter table research_source_pending "

        If ctype_Renamed = 3 Then
            Exit Function
        ElseIf ctype_Renamed = 1 Then
            Exit Function
        ElseIf ctype_Renamed = 6 Then
            Exit Function
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then ' no check
                cmd = cmd & str_nocheck
                cmd = cmd & " CONSTRAINT df_pending_resuserid  DEFAULT (" & str_df_user & ")     FOR resuserid "
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " resdoc     DEFAULT (null) ,"
                cmd = cmd & " reschecked     DEFAULT (null),"
                cmd = cmd & " resinfofnd     DEFAULT (null),"
                cmd = cmd & " resyesno   DEFAULT (null),"
                cmd = cmd & " respend   DEFAULT (null),"
                cmd = cmd & " resuserid  DEFAULT (" & str_df_user & ") )"
            End If
        End If

        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call odbcutil.DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Function

    '##ModelId=407E5DF60214
    Public Function demogrph_pending_constraints(ByRef ctype_Renamed As Short) As Short

        ' One of the shortest lists: three columns with a NULL default (demodoc, demoyesno,
        ' demopend) plus demouserid.
        cmd = "Alter table demogrph_pending "

        If ctype_Renamed = 3 Then
            Exit Function
        ElseIf ctype_Renamed = 1 Then
            Exit Function
        ElseIf ctype_Renamed = 6 Then
            Exit Function
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then ' no check
                cmd = cmd & str_nocheck
                cmd = cmd & " CONSTRAINT df_pending_demouserid DEFAULT (" & str_df_user & ")     FOR demouserid "
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " demodoc     DEFAULT (null),"
                cmd = cmd & " demoyesno   DEFAULT (null),"
                cmd = cmd & " demopend    DEFAULT (null),"
                cmd = cmd & " demouserid  DEFAULT (" & str_df_user & ") )"
            End If
        End If

        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call odbcutil.DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Function

    '##ModelId=407E5DF7009C
    Public Function finance_pending_constraints(ByRef ctype_Renamed As Short) As Short

        ' Also a short list: findoc, finyesno and finpend get a NULL default, and finuserid gets
        ' the user default.
        cmd = "Alter table finance_pending "

        If ctype_Renamed = 3 Then
            Exit Function
        ElseIf ctype_Renamed = 1 Then
            Exit Function
        ElseIf ctype_Renamed = 6 Then
            Exit Function
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then ' no check
                cmd = cmd & str_nocheck
                cmd = cmd & " CONSTRAINT df_pending_finuserid  DEFAULT (" & str_df_user & ")     FOR finuserid "
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " findoc     DEFAULT (null),"
                cmd = cmd & " finyesno   DEFAULT (null),"
                cmd = cmd & " finpend   DEFAULT (null),"
                cmd = cmd & " finuserid  DEFAULT (" & str_df_user & ") )"
            End If
        End If

        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call odbcutil.DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Function

    '##ModelId=407E5DF7013E
    Public Function rating_pending_constraints(ByRef ctype_Renamed As Short) As Short

        ' Four rating columns get a NULL default before rateuserid.
        cmd = "Alter table rating_pending "

        If ctype_Renamed = 3 Then
            Exit Function
        ElseIf ctype_Renamed = 1 Then
            Exit Function
        ElseIf ctype_Renamed = 6 Then
            Exit Function
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then ' no check
                cmd = cmd & str_nocheck
                cmd = cmd & " CONSTRAINT df_pending_rateuserid DEFAULT (" & str_df_user & ")     FOR rateuserid "
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " ratedoc    DEFAULT (null),"
                cmd = cmd & " rateflag   DEFAULT (null) ,"
                cmd = cmd & " rateyesno   DEFAULT (null),"
                cmd = cmd & " ratepend    DEFAULT (null),"
                cmd = cmd & " rateuserid DEFAULT (" & str_df_user & ") )"
            End If
        End If

        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call odbcutil.DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Function

    '##ModelId=407E5DF800CA
    Public Function media_pending_constraints(ByRef ctype_Renamed As Short) As Short

        ' The user column here is mediauid. Both the constraint's FOR target and the last MODIFY
        ' entry use that name, and the prefix carries a leading space.
        cmd = " Alter table media_pending "

        If ctype_Renamed = 3 Then
            Exit Function
        ElseIf ctype_Renamed = 1 Then
            Exit Function
        ElseIf ctype_Renamed = 6 Then
            Exit Function
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then ' no check
                cmd = cmd & str_nocheck
                cmd = cmd & " CONSTRAINT df_pending_mediauid   DEFAULT (" & str_df_user & ")     FOR mediauid "
            Else
                cmd = cmd & " MODIFY ("
                ' Three columns get a NULL default, and mediauid closes the list with the user
                ' default.
                cmd = cmd & " mediadoc   DEFAULT (null),"
                cmd = cmd & " mediayesno DEFAULT (null),"
                cmd = cmd & " mediapend  DEFAULT (null),"
                cmd = cmd & " mediauid   DEFAULT (" & str_df_user & ") )"
            End If
        End If

        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call odbcutil.DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Function

    '##ModelId=407E5DF801AF
    Public Function donor_pending_constraints(ByRef ctype_Renamed As Short) As Short

        ' The user column is donruid, and seven donor columns get a NULL default in the MODIFY
        ' branch.
        cmd = "Alter table donor_pending "

        If ctype_Renamed = 3 Then
            Exit Function
        ElseIf ctype_Renamed = 1 Then
            Exit Function
        ElseIf ctype_Renamed = 6 Then
            Exit Function
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then ' no check
                cmd = cmd & str_nocheck
                cmd = cmd & " CONSTRAINT df_pending_donruid    DEFAULT (" & str_df_user & ")     FOR donruid "
            Else
                cmd = cmd & "MODIFY ("

                ' The entries start right after 'MODIFY (' because the blank line above adds
                ' nothing to cmd.
                cmd = cmd & " donrdoc    DEFAULT (null),"
                cmd = cmd & " donrlattr  DEFAULT (null) ,"
                cmd = cmd & " donrlrel   DEFAULT (null) ,"
                cmd = cmd & " donrtrack  DEFAULT (null) ,"
                cmd = cmd & " donryesno  DEFAULT (null),"
                cmd = cmd & " donrpend  DEFAULT (null),"
                cmd = cmd & " donrresfl  DEFAULT (null),"
                cmd = cmd & " donruid    DEFAULT (" & str_df_user & ") )"
            End If
        End If

        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            Call odbcutil.DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Function

    '##ModelId=407E5DF80277
    Public Function event_guest_pending_constraints(ByRef ctype_Renamed As Short) As Short

        ' The user column is guestuid, and nine guest columns (document, attendance, print, other,
        ' attendance flag, duplicate, gift item, yes/no, pending) get a NULL default.
        cmd = "Alter table event_guest_pending "

        If ctype_Renamed = 3 Then
            Exit Function
        ElseIf ctype_Renamed = 1 Then
            Exit Function
        ElseIf ctype_Renamed = 6 Then
            Exit Function
        ElseIf ctype_Renamed = 2 Then
            If Form1.DefInstance.Option1(3).Checked = True Then ' no check
                cmd = cmd & str_nocheck
                cmd = cmd & " CONSTRAINT df_pending_guestuid   DEFAULT (" & str_df_user & ")  FOR guestuid "
            Else
                cmd = cmd & "MODIFY ("
                cmd = cmd & " guestdoc    DEFAULT (null),"
                cmd = cmd & " guestattnd  DEFAULT (null),"
                cmd = cmd & " guestnprnt  DEFAULT (null),"
                cmd = cmd & " guestothfl  DEFAULT (null),"
                cmd = cmd & " guestattfl  DEFAULT (null),"
                cmd = cmd & " guestdupfl  DEFAULT (null),"
                cmd = cmd & " guestgitmf  DEFAULT (null),"
                cmd = cmd & " guestyesno  DEFAULT (null),"
                cmd = cmd & " guestpend   DEFAULT (null), "
                ' The last entry closes both the DEFAULT parentheses and the MODIFY list with
                ' '))'.
                cmd = cmd & " guestuid    DEFAULT (" & str_df_user & "))"
            End If
        End If

        System.Windows.Forms.Application.DoEvents()
        ' The execute result is compared inline, as in the attendance, event income, guest item
        ' and registration functions, so retcode is assigned only when SQLFreeStmt runs.
        If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
            Call odbcutil.DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If

    End Function

End Module
