' Builds secondary indexes on the application's tables by sending CREATE INDEX statements through
' the ODBC API on a single statement handle, ghstmt, and removes a table's existing non-key
' indexes through drop_index. Every create procedure follows the same chain: it puts the SQL text
' in the shared cmd variable with str_tablespindex appended, runs it with SQLExecDirect, and on a
' -1 result (SQL_ERROR) passes the connection and statement handles to DescribeError and abandons
' the rest of that procedure's indexes. On any other result it closes the statement with
' SQLFreeStmt option 0 (SQL_CLOSE) before preparing the next text, so ghstmt can be reused without
' an open cursor. Because every procedure shares cmd, retcode, ghstmt and ghdbc, they have to run
' one at a time on a connected handle, and none of them returns a status to its caller. drop_index
' first reads index names from the catalog into an array, closes that cursor, and only then issues
' the drop statements.
Option Strict Off
Option Explicit On
Module indexprofiles
    '*******************************************************************************
    'This module contains the procedures used to create indexes for the
    'standard tables.
    '*******************************************************************************
	
	Sub serialreceipt_index()
		
        ' Creates four single-column indexes on serialreceipt, serialreceipt02 to serialreceipt05,
        ' each attempted only after the one before it succeeded, so a failure at serialreceipt03
        ' leaves 02 in place and never attempts 04 or 05. str_tablespindex is appended after the
        ' column list of every create in the module, so whatever clause it holds applies to all
        ' indexes alike, and changing it changes every statement at once.
        cmd = " create index serialreceipt02 on serialreceipt (srecid)" & str_tablespindex
		'Make the sql statement
		
		'Execute query
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			' On this error path the statement is not closed and no later create in the procedure
			' runs. DescribeError gets both handles, so the diagnostic it reports belongs to the
			' statement that just failed.
			DescribeError(ghdbc, ghstmt)
		Else
			' SQL_CLOSE frees the cursor state left by the last execute, so the next SQLExecDirect
			' can reuse ghstmt. The same close follows every successful create in the module.
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			cmd = " create index serialreceipt03 on serialreceipt (srecprefix)" & str_tablespindex
			'Make the sql statement
			
			'Execute query
			If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
				DescribeError(ghdbc, ghstmt)
			Else
				retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
				cmd = " create index serialreceipt04 on serialreceipt (srecnumber)" & str_tablespindex
				'Make the sql statement
				
				'Execute query
				If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
					DescribeError(ghdbc, ghstmt)
				Else
					retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
					cmd = " create index serialreceipt05 on serialreceipt (srecrunnmb)" & str_tablespindex
					'Make the sql statement
					
					'Execute query
					If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
						DescribeError(ghdbc, ghstmt)
					Else
						' The last successful create is closed as well, which leaves ghstmt ready
						' for whichever procedure runs next.
						retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
					End If
				End If
			End If
		End If
	End Sub
	
    ''' <summary>
    ''' Creates three indexes on serialreceipt_payment. The last one, serialreceipt_payment04, is
    ''' composite with spaylnkfil leading, so a usual B-tree index serves lookups on spaylnkfil
    ''' alone or on both columns together, but not on spaylnkkey by itself.
    ''' </summary>
    Sub serialreceipt_payment_index()
        cmd = " create index serialreceipt_payment02 on serialreceipt_payment (spayid)" & str_tablespindex
        'Make the sql statement

        'Execute query
        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            cmd = " create index serialreceipt_payment03 on serialreceipt_payment (spayrctky)" & str_tablespindex
            'Make the sql statement

            'Execute query
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                cmd = " create index serialreceipt_payment04 on serialreceipt_payment (spaylnkfil, spaylnkkey)" & str_tablespindex
                'Make the sql statement

                'Execute query
                If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                    DescribeError(ghdbc, ghstmt)
                Else
                    retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                End If
            End If
        End If
    End Sub
	
	''' <summary>
	''' Creates four single-column indexes on circles, 02 to 05, strictly in order. Each create sits
	''' in the Else branch of the one before, so the nesting depth equals the number of statements.
	''' A new index goes in by nesting one more execute, report-or-close block at the innermost
	''' level.
	''' </summary>
	Sub circles_index()
		
		cmd = " create index circles02 on circles (cirid)" & str_tablespindex
		'Make the sql statement
		
		'Execute query
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			cmd = " create index circles03 on circles (circircle)" & str_tablespindex
			'Make the sql statement
			
			'Execute query
			If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
				DescribeError(ghdbc, ghstmt)
			Else
				retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
				cmd = " create index circles04 on circles (cirtype)" & str_tablespindex
				'Make the sql statement
				
				'Execute query
				If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
					DescribeError(ghdbc, ghstmt)
				Else
					retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
					cmd = " create index circles05 on circles (cirpositn)" & str_tablespindex
					'Make the sql statement
					
					'Execute query
					If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
						DescribeError(ghdbc, ghstmt)
					Else
						retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
					End If
				End If
			End If
		End If
	End Sub
	
	
	''' <summary>
	''' Creates two indexes on relation_pairs, on relp_isa and relp_whose. Unlike its neighbours,
	''' this procedure has no SQLFreeStmt call between or after the two statements, so the second
	''' create runs on ghstmt straight after the first, and the handle stays as the second execution
	''' leaves it.
	''' </summary>
	Sub relation_pairs_index()
		
        cmd = " create index relation_pairs02 on relation_pairs (relp_isa)" & str_tablespindex
		'Make the sql statement
		
		'Execute query
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			DescribeError(ghdbc, ghstmt)
		Else
            cmd = " create index relation_pairs03 on relation_pairs (relp_whose)" & str_tablespindex
            'Make the sql statement

            'Execute query
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                DescribeError(ghdbc, ghstmt)
            End If
		End If
	End Sub
	
	
	
	
	''' <summary>
	''' Creates bookmarks02 to bookmarks04. The index names are fixed literals, so running this
	''' twice against the same table makes the first create fail because that name already exists.
	''' The second run then reports one error and attempts nothing else.
	''' </summary>
	Sub bookmarks_index()
		
		cmd = " create index bookmarks02 on bookmarks (bkmid)" & str_tablespindex
		'Make the sql statement
		
		'Execute query
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			cmd = " create index bookmarks03 on bookmarks (bkmrelatid)" & str_tablespindex
			'Make the sql statement
			
			'Execute query
			If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
				DescribeError(ghdbc, ghstmt)
			Else
				retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
				cmd = " create index bookmarks04 on bookmarks (bkmdate)" & str_tablespindex
				'Make the sql statement
				
				'Execute query
				If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
					DescribeError(ghdbc, ghstmt)
				Else
					retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
				End If
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Creates seven indexes on contactinfo, contactinfo02 to contactinfo08, in one chain. Only
	''' contactinfo05 is composite, and it leads with contlnkkey, the opposite order from the link
	''' pair in serialreceipt_payment04. It therefore helps filters on contlnkkey alone or on both
	''' columns.
	''' </summary>
	Sub contactinfo_index()
		
		cmd = " create index contactinfo02 on contactinfo (contid)" & str_tablespindex
		'Make the sql statement
		
		'Execute query
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			cmd = " create index contactinfo03 on contactinfo (contzipcod)" & str_tablespindex
			'Make the sql statement
			
			'Execute query
			If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
				DescribeError(ghdbc, ghstmt)
			Else
				retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
				cmd = " create index contactinfo04 on contactinfo (contregion)" & str_tablespindex
				'Make the sql statement
				
				'Execute query
				If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
					DescribeError(ghdbc, ghstmt)
				Else
					retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
					' If this composite create fails, contactinfo06 to 08 are never attempted,
					' even though none of them depends on this index.
					cmd = " create index contactinfo05 on contactinfo (contlnkkey,contlnkfil)" & str_tablespindex
					'Make the sql statement
					
					'Execute query
					If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
						DescribeError(ghdbc, ghstmt)
					Else
						retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
						cmd = " create index contactinfo06 on contactinfo (contlinkid)" & str_tablespindex
						'Make the sql statement
						
						'Execute query
						If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
							DescribeError(ghdbc, ghstmt)
						Else
							retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
							cmd = " create index contactinfo07 on contactinfo (contaddrky)" & str_tablespindex
							'Make the sql statement
							
							'Execute query
							If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
								DescribeError(ghdbc, ghstmt)
							Else
								retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
								cmd = " create index contactinfo08 on contactinfo (contdate)" & str_tablespindex
								'Make the sql statement
								
								'Execute query
								If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
									DescribeError(ghdbc, ghstmt)
								Else
									retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
								End If
							End If
						End If
					End If
				End If
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Creates two indexes on receipts. Here the text is built in two steps and the SQLExecDirect
	''' result is stored in retcode before the test, instead of being tested inline. Both forms
	''' behave the same, because only -1 counts as failure.
	''' </summary>
	Sub receipts_index()
		
		cmd = " create index receipts02 on receipts (recptid)"
		cmd = cmd & str_tablespindex
		' Any return other than -1 lets the chain continue, including SQL_SUCCESS_WITH_INFO (1),
		' which a driver may use to pass warnings along with a successful execute.
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		'Make the sql statement
		
		'Execute query
		If retcode = -1 Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			' This text has no leading space, unlike receipts02. The leading spaces elsewhere in
			' the module are ignored by the SQL parser, so either form works.
			cmd = "create index receipts03 on receipts (recptlnkky,recptlnkfl)"
			cmd = cmd & str_tablespindex
			retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
			'Make the sql statement
			
			'Execute query
			If retcode = -1 Then
				DescribeError(ghdbc, ghstmt)
			Else
				retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			End If
		End If
		
	End Sub
	
	
	
	
	''' <summary>
	''' Runs the longest chain in the module: 23 indexes on corebio, corebio03 to corebio25, of
	''' which corebio20 is composite over the three birth-date parts. Before almost every statement
	''' it repaints Form1 and pumps the message queue, so the window keeps drawing while the server
	''' works. Any failure stops the remainder, so an error at corebio10 leaves corebio11 to
	''' corebio25 uncreated.
	''' </summary>
	Sub corebio_index()
		
		' Refresh repaints the form at once. It is repeated after nearly every successful create,
		' so the form stays drawn between index builds that may each take a while.
		Form1.DefInstance.Refresh()
		cmd = "create index corebio03 on corebio (coreconst)" & str_tablespindex
		' DoEvents runs queued window messages before SQLExecDirect blocks the thread. This also
		' means event handlers can run in the middle of the chain. cmd is already set at this
		' point, so a handler that wrote to cmd or used ghstmt here would change what gets
		' executed next.
		System.Windows.Forms.Application.DoEvents()
		'Execute query
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			Form1.DefInstance.Refresh()
			'Make the sql statement
			cmd = "create index corebio04 on corebio (coreprefyr)" & str_tablespindex
			System.Windows.Forms.Application.DoEvents()
			'Execute query
			If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
				DescribeError(ghdbc, ghstmt)
			Else
				retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
				Form1.DefInstance.Refresh()
				'Make the sql statement
				cmd = "create index corebio05 on corebio (coreparpyr)" & str_tablespindex
				System.Windows.Forms.Application.DoEvents()
				'Execute query
				If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
					DescribeError(ghdbc, ghstmt)
				Else
					retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
					Form1.DefInstance.Refresh()
					cmd = " create index corebio06 on corebio (coreprfsch)" & str_tablespindex
					System.Windows.Forms.Application.DoEvents()
					'Execute query
					If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
						DescribeError(ghdbc, ghstmt)
					Else
						retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
						Form1.DefInstance.Refresh()
						cmd = " create index corebio07 on corebio (corerest)" & str_tablespindex
						System.Windows.Forms.Application.DoEvents()
						If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
							DescribeError(ghdbc, ghstmt)
						Else
							retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
							Form1.DefInstance.Refresh()
							cmd = " create index corebio08 on corebio (coressnum)" & str_tablespindex
							System.Windows.Forms.Application.DoEvents()
							If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
								DescribeError(ghdbc, ghstmt)
							Else
								retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
								Form1.DefInstance.Refresh()
								cmd = " create index corebio09 on corebio (corealtid)" & str_tablespindex
								System.Windows.Forms.Application.DoEvents()
								If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
									DescribeError(ghdbc, ghstmt)
								Else
									retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
									Form1.DefInstance.Refresh()
									cmd = " create index corebio10 on corebio (corecorpid)" & str_tablespindex
									System.Windows.Forms.Application.DoEvents()
									If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
										DescribeError(ghdbc, ghstmt)
									Else
										retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
										Form1.DefInstance.Refresh()
										cmd = " create index corebio11 on corebio (coredate)" & str_tablespindex
										System.Windows.Forms.Application.DoEvents()
										If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
											DescribeError(ghdbc, ghstmt)
										Else
											retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
											Form1.DefInstance.Refresh()
											'Make the sql statement
											cmd = " create index corebio12 on corebio (coreuserid)" & str_tablespindex
											System.Windows.Forms.Application.DoEvents()
											'Execute query
											If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
												DescribeError(ghdbc, ghstmt)
											Else
												retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
												Form1.DefInstance.Refresh()
												cmd = " create index corebio13 on corebio (corerlkey1)" & str_tablespindex
												System.Windows.Forms.Application.DoEvents()
												If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
													DescribeError(ghdbc, ghstmt)
												Else
													retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
													Form1.DefInstance.Refresh()
													cmd = " create index corebio14 on corebio (coreuserec)" & str_tablespindex
													System.Windows.Forms.Application.DoEvents()
													If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
														DescribeError(ghdbc, ghstmt)
													Else
														retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
														Form1.DefInstance.Refresh()
														cmd = " create index corebio15 on corebio (coremtchid)" & str_tablespindex
														System.Windows.Forms.Application.DoEvents()
														If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
															DescribeError(ghdbc, ghstmt)
														Else
															retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
															Form1.DefInstance.Refresh()
															cmd = " create index corebio16 on corebio (coresex)" & str_tablespindex
															System.Windows.Forms.Application.DoEvents()
															If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
																DescribeError(ghdbc, ghstmt)
															Else
																retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
																Form1.DefInstance.Refresh()
																cmd = " create index corebio17 on corebio (coreethnic)" & str_tablespindex
																System.Windows.Forms.Application.DoEvents()
																If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
																	DescribeError(ghdbc, ghstmt)
																Else
																	retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
																	Form1.DefInstance.Refresh()
																	cmd = " create index corebio18 on corebio (coremaritl)" & str_tablespindex
																	System.Windows.Forms.Application.DoEvents()
																	If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
																		DescribeError(ghdbc, ghstmt)
																	Else
																		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
																		cmd = " create index corebio19 on corebio (corebirthd)" & str_tablespindex
																		System.Windows.Forms.Application.DoEvents()
																		'Execute query
																		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
																			DescribeError(ghdbc, ghstmt)
																		Else
																			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
																			Form1.DefInstance.Refresh()
																			' corebio20 orders its columns as year, month, day.
																			' A search by year, by year and month, or by the
																			' full date can use it, while a search by month or
																			' day alone cannot lead with it.
																			cmd = " create index corebio20 on corebio (corebrthyr, corebrthmn, corebrthdy)" & str_tablespindex
																			System.Windows.Forms.Application.DoEvents()
																			'Execute query
																			If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
																				DescribeError(ghdbc, ghstmt)
																			Else
																				retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
																				Form1.DefInstance.Refresh()
																				cmd = " create index corebio21 on corebio (corenum1)" & str_tablespindex
																				System.Windows.Forms.Application.DoEvents()
																				'Execute query
																				If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
																					DescribeError(ghdbc, ghstmt)
																				Else
																					retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
																					Form1.DefInstance.Refresh()
																					cmd = " create index corebio22 on corebio (corealtid2)" & str_tablespindex
																					System.Windows.Forms.Application.DoEvents()
																					'Execute query
																					If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
																						DescribeError(ghdbc, ghstmt)
																					Else
																						retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
																						Form1.DefInstance.Refresh()
																						cmd = " create index corebio23 on corebio (corealtid3)" & str_tablespindex
																						System.Windows.Forms.Application.DoEvents()
																						'Execute query
																						If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
																							DescribeError(ghdbc, ghstmt)
																						Else
																							retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
																							Form1.DefInstance.Refresh()
																							cmd = " create index corebio24 on corebio (corealtid4)" & str_tablespindex
																							System.Windows.Forms.Application.DoEvents()
																							'Execute query
																							If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
																								DescribeError(ghdbc, ghstmt)
																							Else
																								retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
																								Form1.DefInstance.Refresh()
																								cmd = " create index corebio25 on corebio (corealtid5)" & str_tablespindex
																								System.Windows.Forms.Application.DoEvents()
																								'Execute query
																								If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
																									DescribeError(ghdbc, ghstmt)
																								Else
																									' The form is repainted once more after the final
																									' create, so its last state is drawn before control
																									' returns to the caller.
																									retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
																									Form1.DefInstance.Refresh()
																								End If
																							End If
																						End If
																					End If
																				End If
																			End If
																		End If
																	End If
																End If
															End If
														End If
													End If
												End If
											End If
										End If
									End If
								End If
							End If
						End If
					End If
				End If
			End If
		End If
	End Sub
	
	
	
	
	''' <summary>
	''' Creates six indexes on name. name02 on nameid and name03 on (nameid, nametype) share the
	''' same leading column, so both can serve lookups by nameid, and name03 also narrows by
	''' nametype within a single nameid.
	''' </summary>
	Sub name_index()
		
		cmd = "create index name02 on name (nameid)" & str_tablespindex
		'Make the sql statement
		
		'Execute query
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			' This create runs only if name02 succeeded, so a failure there also loses namesmashd,
			' namesndex, namedate and nametext.
			cmd = "create index name03 on name (nameid,nametype)" & str_tablespindex
			'Make the sql statement
			
			'Execute query
			If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
				DescribeError(ghdbc, ghstmt)
			Else
				retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
				cmd = "create index name04 on name (namesmashd)" & str_tablespindex
				'Make the sql statement
				
				'Execute query
				If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
					DescribeError(ghdbc, ghstmt)
				Else
					retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
					cmd = "create index name05 on name (namesndex)" & str_tablespindex
					'Make the sql statement
					
					'Execute query
					If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
						DescribeError(ghdbc, ghstmt)
					Else
						retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
						cmd = "create index name06 on name (namedate)" & str_tablespindex
						'Make the sql statement
						
						'Execute query
						If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
							DescribeError(ghdbc, ghstmt)
						Else
							retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
							cmd = "create index name07 on name (nametext)" & str_tablespindex
							'Make the sql statement
							
							'Execute query
							If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
								DescribeError(ghdbc, ghstmt)
							Else
								retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
							End If
						End If
					End If
				End If
			End If
		End If
	End Sub
	
	''' <summary>
	''' Creates thirteen single-column indexes on address, address02 to address14, nested one level
	''' per statement. The nesting order fixes the creation order, so moving a statement changes
	''' which later indexes are skipped when an earlier one fails.
	''' </summary>
	Sub address_index()
		
		cmd = " create index address02 on address (addrid)" & str_tablespindex
		'Make the sql statement
		
		'Execute query
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			cmd = " create index address03 on address (addrzipcod)" & str_tablespindex
			'Make the sql statement
			
			'Execute query
			If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
				DescribeError(ghdbc, ghstmt)
			Else
				retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
				cmd = " create index address04 on address (addrregion)" & str_tablespindex
				'Make the sql statement
				
				'Execute query
				If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
					DescribeError(ghdbc, ghstmt)
				Else
					retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
					' address05 and address06 index addrlnkadd and addrlnkjob separately, so each
					' link column can be searched on its own. No combined key over the two is
					' created.
					cmd = " create index address05 on address (addrlnkadd)" & str_tablespindex
					'Make the sql statement
					
					'Execute query
					If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
						DescribeError(ghdbc, ghstmt)
					Else
						retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
						cmd = " create index address06 on address (addrlnkjob)" & str_tablespindex
						'Make the sql statement
						
						'Execute query
						If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
							DescribeError(ghdbc, ghstmt)
						Else
							retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
							cmd = " create index address07 on address (addrdate)" & str_tablespindex
							'Make the sql statement
							
							'Execute query
							If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
								DescribeError(ghdbc, ghstmt)
							Else
								retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
								cmd = " create index address08 on address (addrcity)" & str_tablespindex
								'Make the sql statement
								
								'Execute query
								If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
									DescribeError(ghdbc, ghstmt)
								Else
									retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
									cmd = " create index address09 on address (addrphone)" & str_tablespindex
									'Make the sql statement
									
									'Execute query
									If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
										DescribeError(ghdbc, ghstmt)
									Else
										retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
										cmd = " create index address10 on address (addraltph)" & str_tablespindex
										'Make the sql statement
										
										'Execute query
										If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
											DescribeError(ghdbc, ghstmt)
										Else
											retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
											cmd = " create index address11 on address (addrfaxph)" & str_tablespindex
											'Make the sql statement
											
											'Execute query
											If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
												DescribeError(ghdbc, ghstmt)
											Else
												retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
												cmd = " create index address12 on address (addrcntry)" & str_tablespindex
												'Make the sql statement
												
												'Execute query
												If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
													DescribeError(ghdbc, ghstmt)
												Else
													retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
													cmd = " create index address13 on address (addrdstrct)" & str_tablespindex
													'Make the sql statement
													
													'Execute query
													If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
														DescribeError(ghdbc, ghstmt)
													Else
														retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
														cmd = " create index address14 on address (addrplace)" & str_tablespindex
														'Make the sql statement
														
														'Execute query
														If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
															DescribeError(ghdbc, ghstmt)
														Else
															retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
														End If
													End If
												End If
											End If
										End If
									End If
								End If
							End If
						End If
					End If
				End If
			End If
		End If
	End Sub
	
	''' <summary>
	''' Creates three indexes on internetaddress, on intid, intdate and intaddress. A failed create
	''' of the date index also prevents the address index, because the address create sits inside
	''' its Else branch.
	''' </summary>
	Sub internetaddress_index()
		
		cmd = " create index internetaddress02 on internetaddress (intid)" & str_tablespindex
		'Make the sql statement
		
		'Execute query
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			cmd = " create index internetaddress03 on internetaddress (intdate)" & str_tablespindex
			'Make the sql statement
			
			'Execute query
			If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
				DescribeError(ghdbc, ghstmt)
			Else
				retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
				cmd = " create index internetaddress04 on internetaddress (intaddress)" & str_tablespindex
				'Make the sql statement
				
				'Execute query
				If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
					DescribeError(ghdbc, ghstmt)
				Else
					retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
				End If
			End If
		End If
	End Sub
	
	''' <summary>
	''' Creates a single index on natid. With only one statement there is nothing further to skip: a
	''' failure is reported and the statement is left unclosed.
	''' </summary>
	Sub nationality_index()
		
        cmd = " create index nationality02 on nationality (natid)"
        cmd = cmd & str_tablespindex
        ' In this stored form, retcode holds -1 after a failed create and is not overwritten
        ' before the procedure returns.
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        'Make the sql statement

        'Execute query
        If retcode = -1 Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
        End If
	End Sub
	
	''' <summary>
	''' Creates one index, custombio02 on cbioid, using the inline test. In this form retcode
	''' changes only through the close, so after a failed create it still holds whatever the
	''' previous call left there.
	''' </summary>
	Sub custombio_index()
		
		cmd = " create index custombio02 on custombio (cbioid)" & str_tablespindex
		'Make the sql statement
		
		'Execute query
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		End If
	End Sub
	
	''' <summary>
	''' Creates eighteen indexes on gifts, gifts02 to gifts19, mixing both code forms: gifts02 to 09
	''' and gifts18 to 19 store the execute result in retcode, while gifts10 to 17 test it inline.
	''' Any failure ends the chain, so gifts19 exists only if all seventeen creates before it
	''' succeeded.
	''' </summary>
	Sub gifts_index()
		
        cmd = " create index gifts02 on gifts (giftid)"
        cmd = cmd & str_tablespindex
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        'Make the sql statement

        'Execute query
        If retcode = -1 Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            cmd = " create index gifts03 on gifts (gifthnrkey)"
            cmd = cmd & str_tablespindex
            retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
            'Make the sql statement

            'Execute query
            If retcode = -1 Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                cmd = " create index gifts04 on gifts (giftmtchky)"
                cmd = cmd & str_tablespindex
                retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
                'Make the sql statement

                'Execute query
                If retcode = -1 Then
                    DescribeError(ghdbc, ghstmt)
                Else
                    retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                    cmd = " create index gifts05 on gifts (giftplgkey)"
                    cmd = cmd & str_tablespindex
                    retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
                    'Make the sql statement

                    'Execute query
                    If retcode = -1 Then
                        DescribeError(ghdbc, ghstmt)
                    Else
                        retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                        cmd = " create index gifts06 on gifts (giftsolic)"
                        cmd = cmd & str_tablespindex
                        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
                        'Make the sql statement
                        'Execute query
                        If retcode = -1 Then
                            DescribeError(ghdbc, ghstmt)
                        Else
                            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                            cmd = " create index gifts07 on gifts (giftjntkey)"
                            cmd = cmd & str_tablespindex
                            retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
                            'Make the sql statement

                            'Execute query
                            If retcode = -1 Then
                                DescribeError(ghdbc, ghstmt)
                            Else
                                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                                cmd = " create index gifts08 on gifts (giftrest)"
                                cmd = cmd & str_tablespindex
                                retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
                                'Make the sql statement

                                'Execute query
                                If retcode = -1 Then
                                    DescribeError(ghdbc, ghstmt)
                                Else
                                    retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                                    cmd = " create index gifts09 on gifts (giftprocdt)"
                                    cmd = cmd & str_tablespindex
                                    retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
                                    'Make the sql statement

                                    'Execute query
                                    If retcode = -1 Then
                                        DescribeError(ghdbc, ghstmt)
                                    Else
                                        retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                                        ' From gifts10 onward the text is built in one expression
                                        ' and the execute result is tested directly. From here on
                                        ' a failure leaves retcode holding the value of the last
                                        ' close.
                                        cmd = " create index gifts10 on gifts (gifteffdat)" & str_tablespindex
                                        'Make the sql statement

                                        'Execute query
                                        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                                            DescribeError(ghdbc, ghstmt)
                                        Else
                                            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                                            cmd = " create index gifts11 on gifts (giftcrdkey)" & str_tablespindex
                                            'Make the sql statement

                                            'Execute query
                                            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                                                DescribeError(ghdbc, ghstmt)
                                            Else
                                                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                                                cmd = " create index gifts12 on gifts (giftsumkey)" & str_tablespindex
                                                'Make the sql statement

                                                'Execute query
                                                If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                                                    DescribeError(ghdbc, ghstmt)
                                                Else
                                                    retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                                                    ' gifts13 leads with gifttrnum, so it serves lookups
                                                    ' on gifttrnum alone or on gifttrnum together with
                                                    ' giftcruser.
                                                    cmd = " create index gifts13 on gifts (gifttrnum,giftcruser)" & str_tablespindex
                                                    'Make the sql statement

                                                    'Execute query
                                                    If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                                                        DescribeError(ghdbc, ghstmt)
                                                    Else
                                                        retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                                                        cmd = " create index gifts14 on gifts (giftallkey)" & str_tablespindex
                                                        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                                                            DescribeError(ghdbc, ghstmt)
                                                        Else
                                                            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                                                            cmd = " create index gifts15 on gifts (giftbatch)" & str_tablespindex
                                                            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                                                                DescribeError(ghdbc, ghstmt)
                                                            Else
                                                                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                                                                ' gifts16 pairs the link key and link file columns
                                                                ' with the key first, the same order used by the
                                                                ' matching dues16 index.
                                                                cmd = " create index gifts16 on gifts (giftlnkkey,giftlnkfil)" & str_tablespindex
                                                                'Make the sql statement

                                                                'Execute query
                                                                If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                                                                    DescribeError(ghdbc, ghstmt)
                                                                Else
                                                                    retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                                                                    cmd = " create index gifts17 on gifts (giftdate)" & str_tablespindex
                                                                    If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                                                                        DescribeError(ghdbc, ghstmt)
                                                                    Else
                                                                        retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                                                                        ' gifts18 and gifts19 go back to the stored form, so
                                                                        ' a failure at either leaves retcode at -1 when the
                                                                        ' procedure returns.
                                                                        cmd = " create index gifts18 on gifts (giftjcrkey)"
                                                                        cmd = cmd & str_tablespindex
                                                                        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
                                                                        If retcode = -1 Then
                                                                            DescribeError(ghdbc, ghstmt)
                                                                        Else
                                                                            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                                                                            cmd = " create index gifts19 on gifts (giftjnlkey)"
                                                                            cmd = cmd & str_tablespindex
                                                                            retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
                                                                            If retcode = -1 Then
                                                                                DescribeError(ghdbc, ghstmt)
                                                                            Else
                                                                                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

	End Sub
	
	''' <summary>
	''' Builds the same eighteen index positions as gifts_index, dues02 to dues19, on dues columns
	''' whose names differ from the gift columns only by prefix. The composites are dues13
	''' (duestrnum, duescruser) and dues16 (dueslnkkey, dueslnkfil). All but the last two creates
	''' are tested inline.
	''' </summary>
	Sub dues_index()
		
		cmd = " create index dues02 on dues (duesid)" & str_tablespindex
		'Make the sql statement
		
		'Execute query
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			cmd = " create index dues03 on dues (dueshnrkey)" & str_tablespindex
			'Make the sql statement
			
			'Execute query
			If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
				DescribeError(ghdbc, ghstmt)
			Else
				retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
				cmd = " create index dues04 on dues (duesmtchky)" & str_tablespindex
				'Make the sql statement
				
				'Execute query
				If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
					DescribeError(ghdbc, ghstmt)
				Else
					retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
					cmd = " create index dues05 on dues (duesplgkey)" & str_tablespindex
					'Make the sql statement
					
					'Execute query
					If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
						DescribeError(ghdbc, ghstmt)
					Else
						retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
						cmd = " create index dues06 on dues (duessolic)" & str_tablespindex
						'Make the sql statement
						
						'Execute query
						If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
							DescribeError(ghdbc, ghstmt)
						Else
							retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
							cmd = " create index dues07 on dues (duesjntkey)" & str_tablespindex
							'Make the sql statement
							
							'Execute query
							If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
								DescribeError(ghdbc, ghstmt)
							Else
								retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
								cmd = " create index dues08 on dues (duesrest)" & str_tablespindex
								'Make the sql statement
								
								'Execute query
								If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
									DescribeError(ghdbc, ghstmt)
								Else
									retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
									cmd = " create index dues09 on dues (duesprocdt)" & str_tablespindex
									'Make the sql statement
									
									'Execute query
									If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
										DescribeError(ghdbc, ghstmt)
									Else
										retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
										cmd = " create index dues10 on dues (dueseffdat)" & str_tablespindex
										'Make the sql statement
										
										'Execute query
										If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
											DescribeError(ghdbc, ghstmt)
										Else
											retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
											cmd = " create index dues11 on dues (duescrdkey)" & str_tablespindex
											'Make the sql statement
											
											'Execute query
											If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
												DescribeError(ghdbc, ghstmt)
											Else
												retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
												cmd = " create index dues12 on dues (duessumkey)" & str_tablespindex
												'Make the sql statement
												
												'Execute query
												If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
													DescribeError(ghdbc, ghstmt)
												Else
													retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
													' dues13 leads with duestrnum, so a lookup by
													' duescruser alone cannot use it as its leading key.
													cmd = " create index dues13 on dues (duestrnum,duescruser)" & str_tablespindex
													'Make the sql statement
													
													'Execute query
													If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
														DescribeError(ghdbc, ghstmt)
													Else
														retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
														cmd = " create index dues14 on dues (duesallkey)" & str_tablespindex
														'Make the sql statement
														
														'Execute query
														If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
															DescribeError(ghdbc, ghstmt)
														Else
															retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
															cmd = " create index dues15 on dues (duesbatch)" & str_tablespindex
															'Make the sql statement
															
															'Execute query
															If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
																DescribeError(ghdbc, ghstmt)
															Else
																retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
																cmd = " create index dues16 on dues (dueslnkkey,dueslnkfil)" & str_tablespindex
																'Make the sql statement
																
																'Execute query
																If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
																	DescribeError(ghdbc, ghstmt)
																Else
																	retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
																	cmd = " create index dues17 on dues (duesdate)" & str_tablespindex
																	'Make the sql statement
																	
																	'Execute query
																	If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
																		DescribeError(ghdbc, ghstmt)
																	Else
																		retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
																		' The last two dues creates store the result in
																		' retcode before testing it, which matches the last
																		' two creates in gifts_index.
																		cmd = " create index dues18 on dues (duesjcrkey)"
																		cmd = cmd & str_tablespindex
																		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
																		'Make the sql statement
																		
																		'Execute query
																		If retcode = -1 Then
																			DescribeError(ghdbc, ghstmt)
																		Else
																			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
																			cmd = " create index dues19 on dues (duesjnlkey)"
																			cmd = cmd & str_tablespindex
																			retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
																			'Make the sql statement
																			
																			'Execute query
																			If retcode = -1 Then
																				DescribeError(ghdbc, ghstmt)
																			Else
																				retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
																			End If
																		End If
																	End If
																End If
															End If
														End If
													End If
												End If
											End If
										End If
									End If
								End If
							End If
						End If
					End If
				End If
			End If
		End If
	End Sub
	
	''' <summary>
	''' Creates four indexes on phone, on phnid, phnrest, phnnumber and phnaddrkey, all in the
	''' stored form. If phone03 fails, retcode still holds -1 when the procedure returns, because no
	''' later statement overwrites it.
	''' </summary>
	Sub phone_index()
		
		cmd = " create index phone02 on phone (phnid)"
		cmd = cmd & str_tablespindex
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		'Make the sql statement
		
		'Execute query
		If retcode = -1 Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			cmd = " create index phone03 on phone (phnrest)"
			cmd = cmd & str_tablespindex
			retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
			'Make the sql statement
			
			'Execute query
			If retcode = -1 Then
				DescribeError(ghdbc, ghstmt)
			Else
				retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
				cmd = " create index phone04 on phone (phnnumber)"
				cmd = cmd & str_tablespindex
				retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
				'Make the sql statement
				
				'Execute query
				If retcode = -1 Then
					DescribeError(ghdbc, ghstmt)
				Else
					retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
					cmd = " create index phone05 on phone (phnaddrkey)"
					cmd = cmd & str_tablespindex
					retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
					'Make the sql statement
					
					'Execute query
					If retcode = -1 Then
						DescribeError(ghdbc, ghstmt)
					Else
						retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
					End If
				End If
			End If
		End If
	End Sub
	
	
	''' <summary>
	''' Creates two indexes on payments. Their numbering starts at payments01, not at 02 as in most
	''' tables here. payments02 is composite with paylinkkey leading.
	''' </summary>
	Sub payments_index()
		
		cmd = " create index payments01 on payments (payid)"
		cmd = cmd & str_tablespindex
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		'Make the sql statement
		
		'Execute query
		If retcode = -1 Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			' This composite is attempted only after payments01 succeeded. It serves lookups by
			' paylinkkey or by paylinkkey together with paylinkfil.
			cmd = " create index payments02 on payments (paylinkkey, paylinkfil)"
			cmd = cmd & str_tablespindex
			retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
			'Make the sql statement
			
			'Execute query
			If retcode = -1 Then
				DescribeError(ghdbc, ghstmt)
			Else
				retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			End If
		End If
	End Sub
	
	''' <summary>
	''' Has the same shape as payments_index: sustainerpayments01 on susid, then the composite
	''' (suslinkkey, suslinkfil), which is skipped if the first create fails.
	''' </summary>
	Sub sustainerpayments_index()
		
		cmd = " create index sustainerpayments01 on sustainerpayments (susid)"
		cmd = cmd & str_tablespindex
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		'Make the sql statement
		
		'Execute query
		If retcode = -1 Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			cmd = " create index sustainerpayments02 on sustainerpayments (suslinkkey, suslinkfil)"
			cmd = cmd & str_tablespindex
			retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
			'Make the sql statement
			
			'Execute query
			If retcode = -1 Then
				DescribeError(ghdbc, ghstmt)
			Else
				retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			End If
		End If
	End Sub
	
	''' <summary>
	''' Creates one index on mfparname. DoEvents runs after the text is complete and just before the
	''' blocking call, so the window can process messages right up to the wait.
	''' </summary>
	Sub matchfoundation_index()
		
		cmd = " create index matchfoundation02 on matchfoundation (mfparname)"
		cmd = cmd & str_tablespindex
		'Make the sql statement
		
		'Execute query
		System.Windows.Forms.Application.DoEvents()
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
		End If
	End Sub
	
	''' <summary>
	''' Creates two indexes on matchsubsidiary, each preceded by DoEvents. msmpkey gets its own
	''' index only after the name index succeeds.
	''' </summary>
	Sub matchsubsidiary_index()
		
        cmd = "create index matchsubsidiary02 on matchsubsidiary (mssubname)" & str_tablespindex
		'Make the sql statement
		
		'Execute query
		System.Windows.Forms.Application.DoEvents()
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			cmd = " create index matchsubsidiary03 on matchsubsidiary (msmpkey)"
			cmd = cmd & str_tablespindex
			'Make the sql statement
			
			'Execute query
			System.Windows.Forms.Application.DoEvents()
			If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
				DescribeError(ghdbc, ghstmt)
			Else
				retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			End If
		End If
	End Sub
	
	''' <summary>
	''' Creates three indexes on matchparent, over mporgname, mpaka and mpfndname. The texts mix
	''' one-step and two-step building, which produce the same kind of SQL, and each execute is
	''' preceded by DoEvents.
	''' </summary>
	Sub matchparent_index()
		
        cmd = "create index matchparent02 on matchparent (mporgname)" & str_tablespindex
		'Make the sql statement
		
		'Execute query
		System.Windows.Forms.Application.DoEvents()
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            cmd = " create index matchparent03 on matchparent (mpaka)" & str_tablespindex
			'Make the sql statement
			
			'Execute query
			System.Windows.Forms.Application.DoEvents()
			If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
				DescribeError(ghdbc, ghstmt)
			Else
				retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
				cmd = " create index matchparent04 on matchparent (mpfndname)"
				cmd = cmd & str_tablespindex
				'Make the sql statement
				
				'Execute query
				System.Windows.Forms.Application.DoEvents()
				If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
					DescribeError(ghdbc, ghstmt)
				Else
					retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
				End If
			End If
		End If
	End Sub
	
	''' <summary>
	''' Creates five indexes on creditcard, each execute preceded by DoEvents. creditcard03 puts
	''' credlnkfil first, as serialreceipt_payment04 does, unlike the key-first link indexes in
	''' contactinfo, gifts and dues.
	''' </summary>
	Sub creditcard_index()
		
        cmd = "create index creditcard02 on creditcard (credid)" & str_tablespindex
		'Make the sql statement
		
		'Execute query
		System.Windows.Forms.Application.DoEvents()
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			cmd = " create index creditcard03 on creditcard (credlnkfil, credlnkkey)"
			cmd = cmd & str_tablespindex
			'Make the sql statement
			
			'Execute query
			System.Windows.Forms.Application.DoEvents()
			If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
				DescribeError(ghdbc, ghstmt)
			Else
				retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
				' creditcard04 through creditcard06 are single-column indexes on credguid, credref
				' and credmkey. They run only if the composite link index above succeeded.
				cmd = " create index creditcard04 on creditcard (credguid)"
				cmd = cmd & str_tablespindex
				'Make the sql statement
				
				'Execute query
				System.Windows.Forms.Application.DoEvents()
				If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
					DescribeError(ghdbc, ghstmt)
				Else
					retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
					cmd = " create index creditcard05 on creditcard (credref)"
					cmd = cmd & str_tablespindex
					'Make the sql statement
					
					'Execute query
					System.Windows.Forms.Application.DoEvents()
					If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
						DescribeError(ghdbc, ghstmt)
					Else
						retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
						cmd = " create index creditcard06 on creditcard (credmkey)"
						cmd = cmd & str_tablespindex
						'Make the sql statement
						
						'Execute query
						System.Windows.Forms.Application.DoEvents()
						If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
							DescribeError(ghdbc, ghstmt)
						Else
							retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
						End If
					End If
				End If
			End If
		End If
	End Sub
	
	''' <summary>
	''' Creates two indexes on honoree, the second composite with honlinkfil leading. That index
	''' serves lookups by the link-file column alone or by both columns, and no index is created on
	''' honlinkkey by itself.
	''' </summary>
	Sub honoree_index()
		
		cmd = " create index honoree02 on honoree (honid)"
		cmd = cmd & str_tablespindex
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		'Make the sql statement
		
		'Execute query
		If retcode = -1 Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			cmd = " create index honoree03 on honoree (honlinkfil, honlinkkey)"
			cmd = cmd & str_tablespindex
			retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
			'Make the sql statement
			
			'Execute query
			If retcode = -1 Then
				DescribeError(ghdbc, ghstmt)
			Else
				retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			End If
		End If
	End Sub
	
	''' <summary>
	''' Creates three indexes on solicitor. solicitor04 on gsolsolid is attempted only if both the
	''' id index and the (gsollnkfil, gsollnkkey) index were created.
	''' </summary>
	Sub solicitor_index()
		
		cmd = " create index solicitor02 on solicitor (gsolid)"
		cmd = cmd & str_tablespindex
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		'Make the sql statement
		
		'Execute query
		If retcode = -1 Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			cmd = " create index solicitor03 on solicitor (gsollnkfil, gsollnkkey)"
			cmd = cmd & str_tablespindex
			retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
			'Make the sql statement
			
			'Execute query
			If retcode = -1 Then
				DescribeError(ghdbc, ghstmt)
			Else
				retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
				cmd = " create index solicitor04 on solicitor (gsolsolid)"
				cmd = cmd & str_tablespindex
				retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
				'Make the sql statement
				
				'Execute query
				If retcode = -1 Then
					DescribeError(ghdbc, ghstmt)
				Else
					retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
				End If
			End If
		End If
	End Sub
	
	''' <summary>
	''' Creates two indexes on giftinkind with the inline test: one on gikid, then the (giklinkfil,
	''' giklinkkey) pair with the file column leading.
	''' </summary>
	Sub giftinkind_index()
		
		cmd = " create index giftinkind02 on giftinkind (gikid)" & str_tablespindex
		'Make the sql statement
		
		'Execute query
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			cmd = " create index giftinkind03 on giftinkind (giklinkfil, giklinkkey)" & str_tablespindex
			'Make the sql statement
			
			'Execute query
			If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
				DescribeError(ghdbc, ghstmt)
			Else
				retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			End If
		End If
	End Sub
	
	''' <summary>
	''' Creates two indexes on securities. Their names, sec01 and sec02, do not start with the table
	''' name, so a catalog search by the securities name prefix misses them. drop_index lists
	''' indexes by table, so it still finds them.
	''' </summary>
	Sub securities_index()
		
        cmd = " create index sec01 on securities (secid)"
        cmd = cmd & str_tablespindex
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        'Make the sql statement

        'Execute query
        If retcode = -1 Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            cmd = " create index sec02 on securities (seclinkfil, seclinkkey)"
            cmd = cmd & str_tablespindex
            retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
            'Make the sql statement

            'Execute query
            If retcode = -1 Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            End If
        End If
	End Sub
	
	''' <summary>
	''' Creates two indexes on quidpro in the stored form: quidpro02 on quidid, then quidpro03 on
	''' (quidlnkky, quidlnkfl), which is skipped if the first fails.
	''' </summary>
	Sub quidpro_index()
		
        cmd = " create index quidpro02 on quidpro (quidid)"
        cmd = cmd & str_tablespindex
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        'Make the sql statement

        'Execute query
        If retcode = -1 Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            cmd = " create index quidpro03 on quidpro (quidlnkky, quidlnkfl)"
            cmd = cmd & str_tablespindex
            retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
            'Make the sql statement

            'Execute query
            If retcode = -1 Then
                DescribeError(ghdbc, ghstmt)
            Else
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            End If
        End If
	End Sub
	
	''' <summary>
	''' Creates seven single-column indexes on jobs, jobs02 to jobs08. The last step omits the
	''' placeholder comments but follows the same execute, report-or-close rule as the others.
	''' </summary>
	Sub jobs_index()
		
        cmd = "create index jobs02 on jobs (jobsid)" & str_tablespindex
		'Make the sql statement
		
		'Execute query
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            cmd = "create index jobs03 on jobs (jobscpnyid)" & str_tablespindex
			'Make the sql statement
			
			'Execute query
			If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
				DescribeError(ghdbc, ghstmt)
			Else
				retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                cmd = "create index jobs04 on jobs (jobsrelky1)" & str_tablespindex
				'Make the sql statement
				
				'Execute query
				If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
					DescribeError(ghdbc, ghstmt)
				Else
					retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                    cmd = "create index jobs05 on jobs (jobsdate)" & str_tablespindex
					'Make the sql statement
					
					'Execute query
					If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
						DescribeError(ghdbc, ghstmt)
					Else
						retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                        cmd = "create index jobs06 on jobs (jobsoccup)" & str_tablespindex
						'Make the sql statement
						
						'Execute query
						If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
							DescribeError(ghdbc, ghstmt)
						Else
							retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                            cmd = "create index jobs07 on jobs (jobsindust)" & str_tablespindex
							'Make the sql statement
							
							'Execute query
							If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
								DescribeError(ghdbc, ghstmt)
							Else
								retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                                cmd = "create index jobs08 on jobs (jobsconame)" & str_tablespindex
								If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
									DescribeError(ghdbc, ghstmt)
								Else
									retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
								End If
							End If
						End If
					End If
				End If
			End If
		End If
	End Sub
	
	''' <summary>
	''' Creates thirteen single-column indexes on school, school02 to school14, all in the stored
	''' form. The four columns schlcon1 to schlcon4 each get a separate index rather than one
	''' combined key.
	''' </summary>
	Sub school_index()
		
		cmd = " create index school02 on school (schlid)"
		cmd = cmd & str_tablespindex
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		'Make the sql statement
		
		'Execute query
		If retcode = -1 Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			cmd = " create index school03 on school (schlinstit)"
			cmd = cmd & str_tablespindex
			retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
			'Make the sql statement
			
			'Execute query
			If retcode = -1 Then
				DescribeError(ghdbc, ghstmt)
			Else
				retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
				cmd = " create index school04 on school (schlschool)"
				cmd = cmd & str_tablespindex
				retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
				'Make the sql statement
				
				'Execute query
				If retcode = -1 Then
					DescribeError(ghdbc, ghstmt)
				Else
					retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
					cmd = " create index school05 on school (schldegyr)"
					cmd = cmd & str_tablespindex
					retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
					'Make the sql statement
					
					'Execute query
					If retcode = -1 Then
						DescribeError(ghdbc, ghstmt)
					Else
						retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
						cmd = " create index school06 on school (schlprefyr)"
						cmd = cmd & str_tablespindex
						retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
						'Make the sql statement
						
						'Execute query
						If retcode = -1 Then
							DescribeError(ghdbc, ghstmt)
						Else
							retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
							cmd = " create index school07 on school (schlattstr)"
							cmd = cmd & str_tablespindex
							retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
							'Make the sql statement
							
							'Execute query
							If retcode = -1 Then
								DescribeError(ghdbc, ghstmt)
							Else
								retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
								cmd = " create index school08 on school (schlattend)"
								cmd = cmd & str_tablespindex
								retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
								'Make the sql statement
								
								'Execute query
								If retcode = -1 Then
									DescribeError(ghdbc, ghstmt)
								Else
									retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
									cmd = " create index school09 on school (schldept)"
									cmd = cmd & str_tablespindex
									retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
									'Make the sql statement
									
									'Execute query
									If retcode = -1 Then
										DescribeError(ghdbc, ghstmt)
									Else
										retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
										cmd = " create index school10 on school (schlcampus)"
										cmd = cmd & str_tablespindex
										retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
										'Make the sql statement
										
										'Execute query
										If retcode = -1 Then
											DescribeError(ghdbc, ghstmt)
										Else
											retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                                            ' school11 to school14 are nested after school10, so a
                                            ' failure on schlcampus leaves none of the four
                                            ' schlcon indexes.
                                            cmd = " create index school11 on school (schlcon1)"
											cmd = cmd & str_tablespindex
											retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
											'Make the sql statement
											
											'Execute query
											If retcode = -1 Then
												DescribeError(ghdbc, ghstmt)
											Else
												retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                                                cmd = " create index school12 on school (schlcon2)"
												cmd = cmd & str_tablespindex
												retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
												'Make the sql statement
												
												'Execute query
												If retcode = -1 Then
													DescribeError(ghdbc, ghstmt)
												Else
													retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                                                    cmd = " create index school13 on school (schlcon3)"
													cmd = cmd & str_tablespindex
													retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
													'Make the sql statement
													
													'Execute query
													If retcode = -1 Then
														DescribeError(ghdbc, ghstmt)
													Else
														retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                                                        cmd = " create index school14 on school (schlcon4)"
														cmd = cmd & str_tablespindex
														retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
														'Make the sql statement
														
														'Execute query
														If retcode = -1 Then
															DescribeError(ghdbc, ghstmt)
														Else
															retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
														End If
													End If
												End If
											End If
										End If
									End If
								End If
							End If
						End If
					End If
				End If
			End If
		End If
	End Sub
	
	''' <summary>
	''' Creates nine indexes on relation. relisa appears in three of them: as the second column of
	''' relation03 and relation05, and alone in relation08, which is the only one of the three that
	''' can serve a filter on relisa by itself.
	''' </summary>
	Sub relation_index()
		
		cmd = " create index relation02 on relation (relid)"
		cmd = cmd & str_tablespindex
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		'Make the sql statement
		
		'Execute query
		If retcode = -1 Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			' relation03 repeats relid from relation02 as its leading column, so lookups by relid
			' can use either index, and this one also narrows by relisa.
			cmd = " create index relation03 on relation (relid, relisa)"
			cmd = cmd & str_tablespindex
			retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
			'Make the sql statement
			
			'Execute query
			If retcode = -1 Then
				DescribeError(ghdbc, ghstmt)
			Else
				retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
				cmd = " create index relation04 on relation (rellinkkey, rellinkfil)"
				cmd = cmd & str_tablespindex
				retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
				'Make the sql statement
				
				'Execute query
				If retcode = -1 Then
					DescribeError(ghdbc, ghstmt)
				Else
					retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
					' relation05 pairs relrelatid with relisa, so finding rows by the related id,
					' optionally limited to one relisa value, uses this index.
					cmd = " create index relation05 on relation (relrelatid, relisa)"
					cmd = cmd & str_tablespindex
					retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
					'Make the sql statement
					
					'Execute query
					If retcode = -1 Then
						DescribeError(ghdbc, ghstmt)
					Else
						retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
						cmd = " create index relation06 on relation (relrevkey)"
						cmd = cmd & str_tablespindex
						retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
						'Make the sql statement
						
						'Execute query
						If retcode = -1 Then
							DescribeError(ghdbc, ghstmt)
						Else
							retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
							cmd = "create index relation07 on relation (relcrdate)"
							cmd = cmd & str_tablespindex
							retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
							'Make the sql statement
							
							'Execute query
							If retcode = -1 Then
								DescribeError(ghdbc, ghstmt)
							Else
								retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
								cmd = "create index relation08 on relation (relisa)"
								cmd = cmd & str_tablespindex
								retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
								'Make the sql statement
								
								'Execute query
								If retcode = -1 Then
									DescribeError(ghdbc, ghstmt)
								Else
									retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                                    cmd = "create index relation09 on relation (reljntkey)"
                                    cmd = cmd & str_tablespindex
                                    retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
                                    'Make the sql statement

                                    'Execute query
                                    If retcode = -1 Then
                                        DescribeError(ghdbc, ghstmt)
                                    Else
                                        retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                                        ' The final create uses the inline form, so retcode is not
                                        ' updated when it fails.
                                        cmd = " create index relation10 on relation (reljntid)" & str_tablespindex
                                        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                                            DescribeError(ghdbc, ghstmt)
                                        Else
                                            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub
	
	''' <summary>
	''' Creates eight indexes on attribute, attribut02 to attribut09, and switches code forms
	''' partway. The first three are tested inline, attribut05 stores retcode, 06 to 08 call
	''' DoEvents before executing, and 09 runs inline without DoEvents. A failure at any point ends
	''' the chain.
	''' </summary>
	Sub attribute_index()
		
        cmd = " create index attribut02 on attribute (attrid)" & str_tablespindex
		'Make the sql statement
		
		'Execute query
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            cmd = " create index attribut03 on attribute (attrtype)" & str_tablespindex
			'Make the sql statement
			
			'Execute query
			If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
				DescribeError(ghdbc, ghstmt)
			Else
				retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
				cmd = " create index attribut04 on attribute (attrlnkkey, attrlnkfil)" & str_tablespindex
				'Make the sql statement
				
				'Execute query
				If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
					DescribeError(ghdbc, ghstmt)
				Else
					retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
					cmd = " create index attribut05 on attribute (attrdate)"
					cmd = cmd & str_tablespindex
					retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
					'Make the sql statement
					
					'Execute query
					If retcode = -1 Then
						DescribeError(ghdbc, ghstmt)
					Else
						retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                        cmd = " create index attribut06 on attribute (attrjntkey)"
						cmd = cmd & str_tablespindex
						' DoEvents runs here only for attribut06 to attribut08, letting the window
						' process messages before those three executes.
						System.Windows.Forms.Application.DoEvents()
						If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
							DescribeError(ghdbc, ghstmt)
						Else
							retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
							cmd = " create index attribut07 on attribute (attrstrt)"
							cmd = cmd & str_tablespindex
							System.Windows.Forms.Application.DoEvents()
							If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
								DescribeError(ghdbc, ghstmt)
							Else
								retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
								cmd = " create index attribut08 on attribute (attrstop)"
								cmd = cmd & str_tablespindex
								System.Windows.Forms.Application.DoEvents()
								If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
									DescribeError(ghdbc, ghstmt)
								Else
									retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
									cmd = " create index attribut09 on attribute (attrjntid)" & str_tablespindex
									If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
										DescribeError(ghdbc, ghstmt)
									Else
										retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
									End If
								End If
							End If
						End If
					End If
				End If
			End If
		End If
	End Sub
	
	''' <summary>
	''' Removes every index on one table except those the filters below keep, in two phases. First
	''' it reads the index names from the catalog into tmp_col and closes the cursor, then it issues
	''' one drop per collected name on the same handle. Option1(3) on Form1 selects the catalog
	''' path: when checked it uses the sp_statistics procedure and table.index drop syntax,
	''' otherwise it queries USER_INDEXES and drops by index name alone.
	''' </summary>
	Sub drop_index(ByRef tablename As String)
		' Receives the length that SQLGetData reports for each value it reads. It is still 0 when
		' the buffer is reset before the fetch loop.
		Dim NameLen As Integer
        Dim indexname As String
        ' Counts the names stored in tmp_col and is also the next free slot. It stays 0 when
        ' nothing qualifies, and the drop loop then does not run.
        Dim in_cols As Integer
		' Fixed 4096-character buffer that SQLGetData writes into. Each call offers the driver
		' only 256 of those characters, terminator included, so a longer name comes back cut off.
		Dim column As Compatibility.VB6.FixedLengthString
		Dim x As Integer
		column = New Compatibility.VB6.FixedLengthString(4096)
        ' Holds up to 257 names (slots 0 to 256). A catalog yielding more distinct names than that
        ' would make the store step raise an index-out-of-range exception.
        Dim tmp_col(256) As String

        ' The same Option1(3) test is repeated at the read and drop steps, so the choice has to
        ' stay the same for the whole run. The DoEvents calls below give the user a chance to
        ' change it in between.
        If Form1.DefInstance.Option1(3).Checked = True Then
            ' The express_reports table is looked up in the millreports database, so the
            ' connection's current database is switched first. Nothing here switches it back, so
            ' later statements on this connection also run there.
            If Trim(tablename) = "express_reports" Then
                cmd = "use millreports"
                retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
                If retcode = -1 Then
                    DescribeError(ghdbc, ghstmt)
                    ' If the switch fails, the procedure stops before listing or dropping
                    ' anything.
                    Exit Sub
                End If
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            End If

            ' Quotes inside the name are doubled so the name stays a single string literal. The
            ' result has one row per indexed column, and rows without an index name are removed by
            ' the blank check further down.
            cmd = " sp_statistics '" & Replace(tablename, "'", "''") & "'"
        Else
            cmd = ""
            cmd = cmd & " select Index_Name from USER_INDEXES "
            ' Unquoted names are kept upper-case in this catalog view, so the name is upper-cased
            ' to match. Quotes are doubled the same way as on the other path.
            cmd = cmd & " where Table_Name = '" & Replace(UCase(tablename), "'", "''") & "'"
            ' On this path, key indexes are excluded by the query itself using upper-case
            ' prefixes, so they never reach the array.
            cmd = cmd & " and substr(Index_Name,1,3) not in ('PK_','UQ_')"
        End If

        ' Keeps the window responsive just before the catalog query blocks.
        System.Windows.Forms.Application.DoEvents()
		'Execute query
		retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = -1 Then
			DescribeError(ghdbc, ghstmt)
		Else
			' SQLGetData writes over the start of this buffer for each row. The text read back is
			' reduced by StripNullStrings and Trim at the name step below.
			column.Value = New String(Chr(0), NameLen)
			Do 
				'Get the next row.
				retcode = ODBC32.SQLFetch(ghstmt)
				' This is the loop's only exit. Any non-zero fetch result, including the
				' end-of-data code 100 after the last row, leaves the loop, and DescribeError is
				' called on that path too.
				If retcode <> 0 Then
					DescribeError(ghdbc, ghstmt)
					Exit Do
				End If
                If Form1.DefInstance.Option1(3).Checked = True Then
                    ' Column 6 of the sp_statistics result is the index name. Target type 1 is
                    ' SQL_C_CHAR, so the name arrives as character text.
                    retcode = ODBC32.SQLGetData(ghstmt, 6, 1, column.Value, 256, NameLen)
                Else
                    ' The USER_INDEXES query selects only Index_Name, so the name is in column 1.
                    retcode = ODBC32.SQLGetData(ghstmt, 1, 1, column.Value, 256, NameLen)
                End If
                ' A failed read is reported, but the row is still processed with whatever the
                ' buffer holds at that point.
                If retcode <> 0 Then
					DescribeError(ghdbc, ghstmt)
				End If
				indexname = Trim(StripNullStrings(column.Value))
                ' These prefix tests are case-sensitive and lower-case: names starting pk_ or uq_
                ' stay off the drop list, while names starting PK_ or UQ_ pass this test. The
                ' third test skips blank names.
                If Mid(indexname, 1, 3) <> "pk_" And _
                    Mid(indexname, 1, 3) <> "uq_" And _
                    Trim(indexname) > "" Then
                    ' Only the previously stored name is compared, because a multi-column index
                    ' comes back as consecutive rows with the same name. For example, rows
                    ' gifts16, gifts16, gifts17 give tmp_col = {gifts16, gifts17} and in_cols = 2.
                    ' A name that reappears after a different name would be stored again.
                    If in_cols > 0 Then
                        If Trim(tmp_col(in_cols - 1)) <> Trim(indexname) Then
                            tmp_col(in_cols) = Trim(indexname)
                            in_cols = in_cols + 1
                        End If
                    Else
                        ' The first accepted name has nothing to compare against, so it goes
                        ' straight into slot 0.
                        tmp_col(in_cols) = Trim(indexname)
                        in_cols = in_cols + 1
                    End If
                End If
			Loop 
			' The catalog cursor is closed before any drop runs, because the drops reuse ghstmt.
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			
			' Drops are issued in the order the names were read. With in_cols = 0 the body never
			' runs and only the final close happens.
			For x = 0 To in_cols - 1 Step 1
				cmd = ""
                If Form1.DefInstance.Option1(3).Checked = True Then
                    ' On this path the index is named through its table, for example drop index
                    ' gifts.gifts16, with tablename inserted exactly as passed.
                    cmd = cmd & " drop index " & tablename & "." & tmp_col(x)
                Else
                    ' Here the index name alone identifies the index, taken exactly as the catalog
                    ' returned it.
                    cmd = cmd & " drop index " & tmp_col(x)
                End If

                System.Windows.Forms.Application.DoEvents()
				'Execute query
				retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
				If retcode = -1 Then
					DescribeError(ghdbc, ghstmt)
					' A failed drop ends the procedure at once: the remaining names stay in place
					' and the final SQLFreeStmt is skipped.
					Exit Sub
				End If
			Next x
			
            ' The drop statements are not closed between iterations. This single close follows the
            ' last drop.
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
        End If
	End Sub
	
	''' <summary>
	''' Creates one index, death03 on deathdate, preceded by DoEvents and tested through retcode, so
	''' retcode is -1 after a failure.
	''' </summary>
	Sub death_index()
		
        cmd = "create index death03 on death (deathdate)"
        cmd = cmd & str_tablespindex
        'Make the sql statement

        'Execute query
        System.Windows.Forms.Application.DoEvents()
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = -1 Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
        End If
	End Sub
	
	''' <summary>
	''' Creates six indexes on comments, comments02 to comments07. DoEvents precedes every execute
	''' except the last, and each close happens before the next text is built.
	''' </summary>
	Sub comments_index()
		
        cmd = " create index comments02 on comments (commid)" & str_tablespindex
		'Make the sql statement
		
		'Execute query
		System.Windows.Forms.Application.DoEvents()
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			DescribeError(ghdbc, ghstmt)
		Else
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            cmd = " create index comments03 on comments (commtype)" & str_tablespindex
            'Make the sql statement
            
            'Execute query
            System.Windows.Forms.Application.DoEvents()
			If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
				DescribeError(ghdbc, ghstmt)
			Else
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                cmd = " create index comments04 on comments (commjntkey)" & str_tablespindex
                'Make the sql statement

                'Execute query
                System.Windows.Forms.Application.DoEvents()
				If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
					DescribeError(ghdbc, ghstmt)
				Else
                    retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                    cmd = " create index comments05 on comments (commowner)" & str_tablespindex
                    'Make the sql statement

                    'Execute query
                    System.Windows.Forms.Application.DoEvents()
					If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
						DescribeError(ghdbc, ghstmt)
					Else
                        retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                        cmd = " create index comments06 on comments (commtblnum)" & str_tablespindex
                        'Make the sql statement

                        'Execute query
                        System.Windows.Forms.Application.DoEvents()
                        If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                            DescribeError(ghdbc, ghstmt)
                        Else
                            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                            ' comments07 runs without a DoEvents call before it. Like the others,
                            ' it is attempted only if comments06 succeeded.
                            cmd = " create index comments07 on comments (commjntid)" & str_tablespindex
                            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                                DescribeError(ghdbc, ghstmt)
                            Else
                                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                            End If
                        End If

                    End If
				End If
			End If
		End If
	End Sub
	
	''' <summary>
	''' Creates three indexes on chart_of_accounts, named chart02 to chart04 rather than after the
	''' table. Each text has a space before str_tablespindex, which the other procedures leave out.
	''' </summary>
	Sub chart_index()
		
        cmd = " create index chart02 on chart_of_accounts (chart_val) " & str_tablespindex
		'Make the sql statement
		
		'Execute query
		System.Windows.Forms.Application.DoEvents()
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			DescribeError(ghdbc, ghstmt)
		Else
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            cmd = " create index chart03 on chart_of_accounts (chart_acct) " & str_tablespindex
            'Make the sql statement

            'Execute query
            System.Windows.Forms.Application.DoEvents()
			If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
				DescribeError(ghdbc, ghstmt)
			Else
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                cmd = " create index chart04 on chart_of_accounts (chart_mkey) " & str_tablespindex
                'Make the sql statement

                'Execute query
                System.Windows.Forms.Application.DoEvents()
                If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
                    DescribeError(ghdbc, ghstmt)
                Else
                    retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                End If
            End If
		End If
	End Sub
	
	''' <summary>
	''' Creates one index on sol_val named solcodes02, a name that does not contain the table name.
	''' Finding it later by table, as drop_index does, still works, but a search by the
	''' solicitations prefix would not.
	''' </summary>
	Sub solicitations_index()
		
        cmd = "create index solcodes02 on solicitations (sol_val)"
        cmd = cmd & str_tablespindex
        'Make the sql statement

        'Execute query
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = -1 Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
        End If
	End Sub
	
	
	
	''' <summary>
	''' Creates four single-column indexes on tribute_reason, tribute_reason02 to 05, in the inline
	''' form, so retcode is never -1 after a failure here.
	''' </summary>
	Sub tribute_reason_index()
		
		cmd = " create index tribute_reason02 on tribute_reason (tribid)" & str_tablespindex
		'Make the sql statement
		
		'Execute query
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			cmd = " create index tribute_reason03 on tribute_reason (tribreason)" & str_tablespindex
			'Make the sql statement
			
			'Execute query
			If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
				DescribeError(ghdbc, ghstmt)
			Else
				retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
				cmd = " create index tribute_reason04 on tribute_reason (tribtype)" & str_tablespindex
				'Make the sql statement
				
				'Execute query
				If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
					DescribeError(ghdbc, ghstmt)
				Else
					retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
					cmd = " create index tribute_reason05 on tribute_reason (triboccdte)" & str_tablespindex
					'Make the sql statement
					
					'Execute query
					If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
						DescribeError(ghdbc, ghstmt)
					Else
						retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
					End If
				End If
			End If
		End If
	End Sub
	
	
	''' <summary>
	''' Creates five indexes on tribute_cards. tribute_cards04 is composite with tcrdlnkfil leading,
	''' so a filter on the link-file column alone can use it, and tcrdaddrky gets its own index
	''' last.
	''' </summary>
	Sub tribute_cards_index()
		
		cmd = " create index tribute_cards02 on tribute_cards (tcrdid)" & str_tablespindex
		'Make the sql statement
		
		'Execute query
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			cmd = " create index tribute_cards03 on tribute_cards (tcrdctype)" & str_tablespindex
			'Make the sql statement
			
			'Execute query
			If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
				DescribeError(ghdbc, ghstmt)
			Else
				retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
				cmd = " create index tribute_cards04 on tribute_cards (tcrdlnkfil,tcrdlnkkey)" & str_tablespindex
				'Make the sql statement
				
				'Execute query
				If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
					DescribeError(ghdbc, ghstmt)
				Else
					retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
					cmd = " create index tribute_cards05 on tribute_cards (tcrdcardid)" & str_tablespindex
					'Make the sql statement
					
					'Execute query
					If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
						DescribeError(ghdbc, ghstmt)
					Else
						retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
						cmd = " create index tribute_cards06 on tribute_cards (tcrdaddrky)" & str_tablespindex
						'Make the sql statement
						
						'Execute query
						If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
							DescribeError(ghdbc, ghstmt)
						Else
							retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
						End If
					End If
				End If
			End If
		End If
	End Sub
	
	''' <summary>
	''' Creates four single-column indexes on notifications, notifications02 to notifications05.
	''' Like every procedure here it is a Sub that returns no status, so a caller learns of a
	''' failure only through what DescribeError does.
	''' </summary>
	Sub notifications_index()
		
		cmd = " create index notifications02 on notifications (ntfid)" & str_tablespindex
		'Make the sql statement
		
		'Execute query
		If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
			DescribeError(ghdbc, ghstmt)
		Else
			retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
			cmd = " create index notifications03 on notifications (ntfrsnkey)" & str_tablespindex
			'Make the sql statement
			
			'Execute query
			If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
				DescribeError(ghdbc, ghstmt)
			Else
				retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
				cmd = " create index notifications04 on notifications (ntfntfyid)" & str_tablespindex
				'Make the sql statement
				
				'Execute query
				If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
					DescribeError(ghdbc, ghstmt)
				Else
					retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
					cmd = " create index notifications05 on notifications (ntfaddrky)" & str_tablespindex
					'Make the sql statement
					
					'Execute query
					If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = -1 Then
						DescribeError(ghdbc, ghstmt)
					Else
						retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
					End If
				End If
			End If
		End If
	End Sub
End Module
