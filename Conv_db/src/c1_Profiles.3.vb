Option Strict Off
Option Explicit On
Partial Module c1_Profiles

   Function lookuptables_constraints(ByRef [ctype] As Short, ByRef tablename As String, ByRef tablenum As Short) As Boolean
      cmd = " Alter TABLE " & Trim(tablename) & " "

      If [ctype] = 3 Then  '03 is foreign key
         If tablenum = 9920 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint fk_correspondence_name_sol  foreign key (table_sol)  References solicitations (sol_code)"
            cmd = cmd & paren
         ElseIf tablenum = 9919 Then
            cmd = cmd & str_nocheck
            cmd = cmd & " constraint fk_constituent_types_cfae  foreign key (table_cfae)  References cae_categories(table_code)"
            cmd = cmd & paren
         Else
            Exit Function
         End If
      ElseIf [ctype] = 6 Then
         cmd = cmd & str_nocheck
         Select Case tablenum
            ' 9910 usa zip codes is unique on zip so pk = table_val
            Case 94, 95, 9910, 9984, 8209
               cmd = cmd & " CONSTRAINT pk_" & Trim(tablename) & "  PRIMARY KEY  (table_val) "
            Case Else
               cmd = cmd & " CONSTRAINT pk_" & Trim(tablename) & "  PRIMARY KEY  (table_code) "
         End Select
         cmd = cmd & paren2
      ElseIf [ctype] = 1 Then
         cmd = cmd & str_nocheck

         If tablenum = 9969 Then
            cmd = cmd & " CONSTRAINT ck_" & Trim(tablename) & "_pm   CHECK (table_pm in ('p','pm','asst','dir',' ')),"
         End If

         If tablenum = 9908 Then
            cmd = cmd & " CONSTRAINT ck_" & Trim(tablename) & "_00   CHECK (table_00 in ('N','Y')),"
            cmd = cmd & " CONSTRAINT ck_" & Trim(tablename) & "_03   CHECK (table_03 in ('N','Y')),"
            cmd = cmd & " CONSTRAINT ck_" & Trim(tablename) & "_06   CHECK (table_06 in ('N','Y')),"
            cmd = cmd & " CONSTRAINT ck_" & Trim(tablename) & "_07   CHECK (table_07 in ('N','Y')),"
            cmd = cmd & " CONSTRAINT ck_" & Trim(tablename) & "_10   CHECK (table_10 in ('N','Y')),"
         End If

         If tablenum = 9904 Or tablenum = 9919 Or tablenum = 9908 Or
         tablenum = 9913 Or tablenum = 9923 Or tablenum = 9952 Or
         tablenum = 9959 Or tablenum = 9969 Or tablenum = 9917 Or
         tablenum = 9992 Or tablenum = 9993 Then
            cmd = cmd & " CONSTRAINT ck_" & Trim(tablename) & "_ecom CHECK (table_ecom in ('N','Y')),"
         End If

         If tablenum = 94 Or
            tablenum = 95 Then
            cmd = cmd & " CONSTRAINT ck_" & Trim(tablename) & "_memb CHECK (table_memb in ('N','Y')),"
            cmd = cmd & " CONSTRAINT ck_" & Trim(tablename) & "_ack  CHECK (table_ack  in ('N','Y')),"
         End If

         Select Case tablenum
            Case 9839
               cmd = cmd & " CONSTRAINT ck_event_solicitor_look1_actv CHECK (table_actv in ('N', 'Y')  )"
            Case 9840
               cmd = cmd & " CONSTRAINT ck_event_solicitor_look2_actv CHECK (table_actv in ('N', 'Y')  )"
            Case 9841
               cmd = cmd & " CONSTRAINT ck_event_solicitor_look3_actv CHECK (table_actv in ('N', 'Y')  )"
            Case 7776
               cmd = cmd & " CONSTRAINT ck_research_source_look1_actv CHECK (table_actv in ('N', 'Y')  )"
            Case 7777
               cmd = cmd & " CONSTRAINT ck_research_source_look2_actv CHECK (table_actv in ('N', 'Y')  )"
            Case 7778
               cmd = cmd & " CONSTRAINT ck_research_source_look3_actv CHECK (table_actv in ('N', 'Y')  )"
            Case 9857
               cmd = cmd & " CONSTRAINT ck_sustainerpayments_lk1_actv CHECK (table_actv in ('N', 'Y')  )"
            Case 9858
               cmd = cmd & " CONSTRAINT ck_sustainerpayments_lk2_actv CHECK (table_actv in ('N', 'Y')  )"
            Case 9859
               cmd = cmd & " CONSTRAINT ck_sustainerpayments_lk3_actv CHECK (table_actv in ('N', 'Y')  )"
            Case 7813
               cmd = cmd & " CONSTRAINT ck_subscriptionlevel_lk1_actv CHECK (table_actv in ('N', 'Y')  )"
            Case 7814
               cmd = cmd & " CONSTRAINT ck_subscriptionlevel_lk2_actv CHECK (table_actv in ('N', 'Y')  )"
            Case 7815
               cmd = cmd & " CONSTRAINT ck_subscriptionlevel_lk3_actv CHECK (table_actv in ('N', 'Y')  )"
            Case 7822
               cmd = cmd & " CONSTRAINT ck_membershipcards_lk1_actv CHECK (table_actv in ('N', 'Y')  )"
            Case 7823
               cmd = cmd & " CONSTRAINT ck_membershipcards_lk2_actv CHECK (table_actv in ('N', 'Y')  )"
            Case 7824
               cmd = cmd & " CONSTRAINT ck_membershipcards_lk3_actv CHECK (table_actv in ('N', 'Y')  )"
            Case 9863
               cmd = cmd & " CONSTRAINT ck_internetaddress_lk1_actv CHECK (table_actv in ('N', 'Y')  )"
            Case 9864
               cmd = cmd & " CONSTRAINT ck_internetaddress_lk2_actv CHECK (table_actv in ('N', 'Y')  )"
            Case 9865
               cmd = cmd & " CONSTRAINT ck_internetaddress_lk3_actv CHECK (table_actv in ('N', 'Y')  )"
            Case Else
               cmd = cmd & " CONSTRAINT ck_" & Trim(tablename) & "_actv CHECK (table_actv in ('N', 'Y')  )"
         End Select
         cmd = cmd & paren
      ElseIf [ctype] = 2 Then
         '' default constraints are defined at table level by definition.
         '' this is an attempt to assign default values to existing columns.

         '******************************************************************
         '******************************************************************
         If Form1.DefInstance.Option1(3).Checked = True Then
            cmd = cmd & str_nocheck
            '******************************************************************
            '******************************************************************

            If tablenum = 94 Or
               tablenum = 95 Then
               cmd = cmd & " CONSTRAINT df_" & Trim(tablename) & "_type DEFAULT ('open') for table_type,"
               cmd = cmd & " CONSTRAINT df_" & Trim(tablename) & "_hash DEFAULT (0) for table_hash,         "
               cmd = cmd & " CONSTRAINT df_" & Trim(tablename) & "_memb DEFAULT ('N') for table_memb,"
               cmd = cmd & " CONSTRAINT df_" & Trim(tablename) & "_ack  DEFAULT ('N') for table_ack,"
            Else
               cmd = cmd & " CONSTRAINT df_" & Trim(tablename) & "_type DEFAULT (' ') for table_type,"
            End If

            cmd = cmd & " CONSTRAINT df_" & Trim(tablename) & "_amt1 DEFAULT (0) for table_amt1,"
            cmd = cmd & " CONSTRAINT df_" & Trim(tablename) & "_amt2 DEFAULT (0) for table_amt2,"
            cmd = cmd & " CONSTRAINT df_" & Trim(tablename) & "_mgp1 DEFAULT (67108863) for table_mgp1,"
            cmd = cmd & " CONSTRAINT df_" & Trim(tablename) & "_mgp2 DEFAULT (67108863) for table_mgp2,"
            cmd = cmd & " CONSTRAINT df_" & Trim(tablename) & "_agp1 DEFAULT (67108863) for table_agp1,"
            cmd = cmd & " CONSTRAINT df_" & Trim(tablename) & "_agp2 DEFAULT (67108863) for table_agp2,"
            cmd = cmd & " CONSTRAINT df_" & Trim(tablename) & "_date DEFAULT (" & str_df_date & ") for table_date,"
            cmd = cmd & " CONSTRAINT df_" & Trim(tablename) & "_user DEFAULT (" & str_df_user & ") for table_user,"
            '******************************************************************
            '******************************************************************
            cmd = cmd & " CONSTRAINT df_" & Trim(tablename) & "_ugrp DEFAULT (' ') for table_ugrp,"
            If tablenum = 8204 Then
               cmd = cmd & " CONSTRAINT df_" & Trim(tablename) & "_otlk DEFAULT ('N') for table_otlk,"
            End If
            If tablenum = 9925 Then
               cmd = cmd & " CONSTRAINT df_" & Trim(tablename) & "_rate DEFAULT (0) for table_rate,"
            End If
            If tablenum = 9920 Then
               cmd = cmd & " CONSTRAINT df_" & Trim(tablename) & "_sol DEFAULT (' ') for table_sol,"
            End If
            If tablenum = 9904 Then
               cmd = cmd & " CONSTRAINT df_" & Trim(tablename) & "_ecom DEFAULT ('N') for table_ecom,"
            End If
            If tablenum = 9969 Then
               cmd = cmd & "CONSTRAINT df_" & Trim(tablename) & "_pm   DEFAULT (' ') for table_pm,"
            End If
            If tablenum = 9919 Then
               cmd = cmd & " CONSTRAINT df_" & Trim(tablename) & "_ecom DEFAULT ('N') for table_ecom,"
               cmd = cmd & " CONSTRAINT df_" & Trim(tablename) & "_cfae DEFAULT (' ') for table_cfae,"
            End If
            If tablenum = 9952 Then
               cmd = cmd & " CONSTRAINT df_" & Trim(tablename) & "_ecom DEFAULT ('N') for table_ecom,"
            End If
            If tablenum = 9969 Then
               cmd = cmd & " CONSTRAINT df_" & Trim(tablename) & "_ecom DEFAULT ('N') for table_ecom,"
            End If
            If tablenum = 9917 Then
               cmd = cmd & " CONSTRAINT df_" & Trim(tablename) & "_ecom DEFAULT ('N') for table_ecom,"
            End If
            If tablenum = 9992 Then
               cmd = cmd & " CONSTRAINT df_" & Trim(tablename) & "_ecom DEFAULT ('N') for table_ecom,"
            End If
            If tablenum = 9993 Then
               cmd = cmd & " CONSTRAINT df_" & Trim(tablename) & "_ecom DEFAULT ('N') for table_ecom,"
            End If
            If tablenum = 9913 Then
               cmd = cmd & " CONSTRAINT df_" & Trim(tablename) & "_ecom DEFAULT ('N') for table_ecom,"
            End If
            If tablenum = 9923 Then
               cmd = cmd & " CONSTRAINT df_" & Trim(tablename) & "_ecom DEFAULT ('N') for table_ecom,"
            End If
            If tablenum = 9959 Then
               cmd = cmd & " CONSTRAINT df_" & Trim(tablename) & "_ecom DEFAULT ('N') for table_ecom,"
            End If
            If tablenum = 9908 Then
               cmd = cmd & " CONSTRAINT df_table_ecom   default 'N' for table_ecom,"
               cmd = cmd & " CONSTRAINT df_table_00   default 'N' for table_00,"
               cmd = cmd & " CONSTRAINT df_table_03   default 'N' for table_03,"
               cmd = cmd & " CONSTRAINT df_table_06   default 'N' for table_06,"
               cmd = cmd & " CONSTRAINT df_table_07   default 'N' for table_07,"
               cmd = cmd & " CONSTRAINT df_table_10   default 'N' for table_10,"
            End If
            If tablenum = 9922 Then
               cmd = cmd & " CONSTRAINT df_" & Trim(tablename) & "_dist DEFAULT (' ') for table_dist,"
               cmd = cmd & " CONSTRAINT df_" & Trim(tablename) & "_terr DEFAULT (' ') for table_terr,"
               cmd = cmd & " CONSTRAINT df_" & Trim(tablename) & "_regn DEFAULT (' ') for table_regn,"
               cmd = cmd & " CONSTRAINT df_" & Trim(tablename) & "_zone DEFAULT (' ') for table_zone,"
            End If
            '******************************************************************
            '******************************************************************
            cmd = cmd & " CONSTRAINT df_" & Trim(tablename) & "_actv DEFAULT ('N') for table_actv"
            '******************************************************************
            '******************************************************************

         Else
            cmd = cmd & " MODIFY ("
            '******************************************************************
            '******************************************************************
            If tablenum = 94 Or
               tablenum = 95 Then
               cmd = cmd & " table_type DEFAULT ('open'),"
               cmd = cmd & " table_hash DEFAULT (0),         "
               cmd = cmd & " table_memb DEFAULT ('N'),"
               cmd = cmd & " table_ack  DEFAULT ('N'),"
            Else
               cmd = cmd & "table_type DEFAULT (' '),"
            End If
            cmd = cmd & "table_amt1 DEFAULT (0),"
            cmd = cmd & "table_amt2 DEFAULT (0),"
            cmd = cmd & "table_mgp1 DEFAULT (67108863),"
            cmd = cmd & "table_mgp2 DEFAULT (67108863),"
            cmd = cmd & "table_agp1 DEFAULT (67108863),"
            cmd = cmd & "table_agp2 DEFAULT (67108863),"
            cmd = cmd & "table_date DEFAULT (" & str_df_date & "),"
            cmd = cmd & "table_user DEFAULT (" & str_df_user & "),"
            '******************************************************************
            '******************************************************************
            cmd = cmd & "table_ugrp DEFAULT (' '),"
            If tablenum = 9925 Then
               cmd = cmd & "table_rate DEFAULT (0),"
            End If
            If tablenum = 9920 Then
               cmd = cmd & "table_sol  DEFAULT (' '),"
            End If
            If tablenum = 9919 Then
               cmd = cmd & "table_ecom DEFAULT ('N'),"
               cmd = cmd & "table_cfae DEFAULT (' '),"
            End If
            If tablenum = 9952 Then
               cmd = cmd & "table_ecom DEFAULT ('N'),"
            End If
            If tablenum = 9969 Then
               cmd = cmd & "table_ecom DEFAULT ('N'),"
            End If
            If tablenum = 9904 Then
               cmd = cmd & "table_ecom DEFAULT ('N'),"
            End If
            If tablenum = 9917 Then
               cmd = cmd & "table_ecom DEFAULT ('N'),"
            End If
            If tablenum = 9992 Then
               cmd = cmd & "table_ecom DEFAULT ('N'),"
            End If
            If tablenum = 9993 Then
               cmd = cmd & "table_ecom DEFAULT ('N'),"
            End If
            If tablenum = 9913 Then
               cmd = cmd & "table_ecom DEFAULT ('N'),"
            End If
            If tablenum = 9923 Then
               cmd = cmd & "table_ecom DEFAULT ('N'),"
            End If
            If tablenum = 9959 Then
               cmd = cmd & "table_ecom DEFAULT ('N'),"
            End If

            If tablenum = 9969 Then
               cmd = cmd & "table_pm   DEFAULT (' '),"
            End If
            If tablenum = 8204 Then
               cmd = cmd & "table_otlk DEFAULT ('N'),"
            End If
            If tablenum = 9908 Then
               cmd = cmd & "table_ecom   default 'N',"
               cmd = cmd & "table_00   default 'N',"
               cmd = cmd & "table_03   default 'N',"
               cmd = cmd & "table_06   default 'N',"
               cmd = cmd & "table_07   default 'N',"
               cmd = cmd & "table_10   default 'N',"
            End If
            If tablenum = 9922 Then
               cmd = cmd & "table_dist      default(' '),"
               cmd = cmd & "table_terr      default(' '),"
               cmd = cmd & "table_regn      default(' '),"
               cmd = cmd & "table_zone      default(' '),"
            End If
            cmd = cmd & "table_actv DEFAULT ('N')"
            cmd = cmd & paren
         End If
      End If

      System.Windows.Forms.Application.DoEvents()
      retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
      If retcode = -1 Then DescribeError(ghdbc, ghstmt)
      retcode = SQLFreeStmt(ghstmt, 0)

   End Function

End Module
