' Builds the secondary indexes of each converted table and removes a table's existing non-key
' indexes, all through raw ODBC calls on one shared statement handle. Every routine writes the SQL
' into the shared cmd variable, runs it with SQLExecDirect on ghstmt, reports failures through
' odbcutil.DescribeError with ghdbc and ghstmt, and closes the handle with SQLFreeStmt before
' reusing it, so the routines must run one at a time. Each index routine nests its CREATE INDEX
' statements so that the first one returning SQL_ERROR ends that table's chain, and later indexes
' are never attempted. A CREATE INDEX whose name is already taken fails and cuts the chain short,
' so running drop_index on a table first lets its matching routine build every index. drop_index
' chooses between a SQL Server catalog path and a USER_INDEXES path from a radio option on Form1.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
''' <summary>
''' The Subs take no arguments except drop_index. They work only through cmd, retcode, the two ODBC
''' handles and the str_tablespindex suffix, so calling them in any order is safe as long as none of
''' them overlap.
''' </summary>
Module indexprofiles
	
	''' <summary>
	''' Creates serialreceipt02 through serialreceipt05, one column each, with every step nested in
	''' the Else of the one before. If serialreceipt03 fails, the error is reported, serialreceipt02
	''' stays in place and 04 and 05 are never attempted. This routine issues no rollback or cleanup
	''' for the indexes already built.
	''' </summary>
	Sub serialreceipt_index()
		
		' Each statement is the fixed CREATE INDEX text followed by the shared str_tablespindex
		' suffix, so the suffix applies to every index in the module. The length goes to the
		' driver explicitly as Len(cmd) rather than as a null-terminated marker.
		cmd = " create index serialreceipt02 on serialreceipt (srecid)" & str_tablespindex
		' Only SQL_ERROR counts as failure. SQL_SUCCESS_WITH_INFO and any other return code take
		' the Else branch and the chain goes on. Because the call sits inside the If, retcode is
		' not set from it.
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			' Reports the driver's diagnostics for this statement. No later statement of the
			' routine runs, since each one sits in the Else of this test.
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			' SQLFreeStmt with option 0 (SQL_CLOSE) closes any cursor or pending result on ghstmt
			' so that the next SQLExecDirect can reuse the same handle.
			retcode = SQLFreeStmt(ghstmt, 0)
			cmd = " create index serialreceipt03 on serialreceipt (srecprefix)" & str_tablespindex
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call odbcutil.DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				cmd = " create index serialreceipt04 on serialreceipt (srecnumber)" & str_tablespindex
				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
					Call odbcutil.DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
					cmd = " create index serialreceipt05 on serialreceipt (srecrunnmb)" & str_tablespindex
					If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
						Call odbcutil.DescribeError(ghdbc, ghstmt)
					Else
						retcode = SQLFreeStmt(ghstmt, 0)
					End If
				End If
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Creates three indexes on serialreceipt_payment in a stop-at-first-error chain, closing the
	''' shared handle after each success so the next statement can use it.
	''' </summary>
	Sub serialreceipt_payment_index()
		
		cmd = " create index serialreceipt_payment02 on serialreceipt_payment (spayid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			cmd = " create index serialreceipt_payment03 on serialreceipt_payment (spayrctky)" & str_tablespindex
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call odbcutil.DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				' Composite index with spaylnkfil as its leading column. It serves lookups on
				' spaylnkfil alone or on spaylnkfil with spaylnkkey, but not lookups on spaylnkkey
				' by itself.
				cmd = " create index serialreceipt_payment04 on serialreceipt_payment (spaylnkfil, spaylnkkey)" & str_tablespindex
				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
					Call odbcutil.DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
				End If
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Builds circles02 to circles05 on four separate columns. A failure on circles02 leaves none
	''' of them, and a failure on circles05 leaves three.
	''' </summary>
	Sub circles_index()
		
		cmd = " create index circles02 on circles (cirid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			cmd = " create index circles03 on circles (circircle)" & str_tablespindex
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call odbcutil.DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				cmd = " create index circles04 on circles (cirtype)" & str_tablespindex
				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
					Call odbcutil.DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
					cmd = " create index circles05 on circles (cirpositn)" & str_tablespindex
					If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
						Call odbcutil.DescribeError(ghdbc, ghstmt)
					Else
						retcode = SQLFreeStmt(ghstmt, 0)
					End If
				End If
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Builds two indexes on relation_pairs. The statement text is built in two assignments, which
	''' gives the same string as a single concatenation. The second CREATE runs only when the first
	''' did not return SQL_ERROR.
	''' </summary>
	Sub relation_pairs_index()
		
		cmd = " create index relation_pairs02 on relation_pairs (relp_isa)"
		cmd = cmd & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			cmd = " create index relation_pairs03 on relation_pairs (relp_whose)"
			cmd = cmd & str_tablespindex
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call odbcutil.DescribeError(ghdbc, ghstmt)
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Builds three indexes on bookmarks, for bkmid, bkmrelatid and bkmdate, in order. Each one
	''' depends on the previous one not returning SQL_ERROR.
	''' </summary>
	Sub bookmarks_index()
		
		cmd = " create index bookmarks02 on bookmarks (bkmid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			cmd = " create index bookmarks03 on bookmarks (bkmrelatid)" & str_tablespindex
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call odbcutil.DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				cmd = " create index bookmarks04 on bookmarks (bkmdate)" & str_tablespindex
				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
					Call odbcutil.DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
				End If
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Builds seven indexes on contactinfo, contactinfo02 through contactinfo08, as a chain nested
	''' seven deep. The depth of the If nesting equals the number of statements.
	''' </summary>
	Sub contactinfo_index()
		
		cmd = " create index contactinfo02 on contactinfo (contid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			cmd = " create index contactinfo03 on contactinfo (contzipcod)" & str_tablespindex
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call odbcutil.DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				cmd = " create index contactinfo04 on contactinfo (contregion)" & str_tablespindex
				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
					Call odbcutil.DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
					' Composite index that leads with contlnkkey, the reverse of tables such as
					' creditcard whose link index leads with the file column. Lookups that filter
					' on contlnkkey can use it, but filters on contlnkfil alone cannot.
					cmd = " create index contactinfo05 on contactinfo (contlnkkey,contlnkfil)" & str_tablespindex
					If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
						Call odbcutil.DescribeError(ghdbc, ghstmt)
					Else
						retcode = SQLFreeStmt(ghstmt, 0)
						cmd = " create index contactinfo06 on contactinfo (contlinkid)" & str_tablespindex
						If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
							Call odbcutil.DescribeError(ghdbc, ghstmt)
						Else
							retcode = SQLFreeStmt(ghstmt, 0)
							cmd = " create index contactinfo07 on contactinfo (contaddrky)" & str_tablespindex
							If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
								Call odbcutil.DescribeError(ghdbc, ghstmt)
							Else
								retcode = SQLFreeStmt(ghstmt, 0)
								cmd = " create index contactinfo08 on contactinfo (contdate)" & str_tablespindex
								If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
									Call odbcutil.DescribeError(ghdbc, ghstmt)
								Else
									retcode = SQLFreeStmt(ghstmt, 0)
								End If
							End If
						End If
					End If
				End If
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Builds two indexes on receipts. Here the SQLExecDirect result is stored in retcode before
	''' the test, so after the routine returns, retcode holds the result of the last ODBC call made.
	''' </summary>
	Sub receipts_index()
		
		cmd = " create index receipts02 on receipts (recptid)"
		cmd = cmd & str_tablespindex
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			' Composite index on (recptlnkky, recptlnkfl). This string has no leading space, which
			' makes no difference to the statement.
			cmd = "create index receipts03 on receipts (recptlnkky,recptlnkfl)"
			cmd = cmd & str_tablespindex
			retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
			If retcode = SQL_ERROR Then
				Call odbcutil.DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Builds 23 indexes on corebio, corebio03 through corebio25, in one chain. Before each
	''' statement it repaints Form1 and calls DoEvents so the window keeps processing messages
	''' between builds. Each SQLExecDirect itself still blocks until the index is built. DoEvents
	''' runs pending UI event handlers at each step, so no handler that can fire during this routine
	''' may use cmd or ghstmt, or the chain's statement text would be overwritten.
	''' </summary>
	Sub corebio_index()
		
		' Form1.DefInstance is the shared default instance of the form. Refresh forces an
		' immediate repaint instead of waiting for a paint message.
		Form1.DefInstance.Refresh()
		cmd = "create index corebio03 on corebio (coreconst)" & str_tablespindex
		' Pumps the message queue after cmd is set and before the statement runs. The same pairing
		' repeats at every later step of this chain.
		System.Windows.Forms.Application.DoEvents()
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			Form1.DefInstance.Refresh()
			cmd = "create index corebio04 on corebio (coreprefyr)" & str_tablespindex
			System.Windows.Forms.Application.DoEvents()
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call odbcutil.DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				Form1.DefInstance.Refresh()
				cmd = "create index corebio05 on corebio (coreparpyr)" & str_tablespindex
				System.Windows.Forms.Application.DoEvents()
				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
					Call odbcutil.DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
					Form1.DefInstance.Refresh()
					cmd = " create index corebio06 on corebio (coreprfsch)" & str_tablespindex
					System.Windows.Forms.Application.DoEvents()
					If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
						Call odbcutil.DescribeError(ghdbc, ghstmt)
					Else
						retcode = SQLFreeStmt(ghstmt, 0)
						Form1.DefInstance.Refresh()
						cmd = " create index corebio07 on corebio (corerest)" & str_tablespindex
						System.Windows.Forms.Application.DoEvents()
						If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
							Call odbcutil.DescribeError(ghdbc, ghstmt)
						Else
							retcode = SQLFreeStmt(ghstmt, 0)
							Form1.DefInstance.Refresh()
							' From here to the end, each step follows the same pattern: close the
							' handle, refresh, set cmd, pump messages, execute. A failure at any
							' step leaves every earlier corebio index in place.
							cmd = " create index corebio08 on corebio (coressnum)" & str_tablespindex
							System.Windows.Forms.Application.DoEvents()
							If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
								Call odbcutil.DescribeError(ghdbc, ghstmt)
							Else
								retcode = SQLFreeStmt(ghstmt, 0)
								Form1.DefInstance.Refresh()
								cmd = " create index corebio09 on corebio (corealtid)" & str_tablespindex
								System.Windows.Forms.Application.DoEvents()
								If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
									Call odbcutil.DescribeError(ghdbc, ghstmt)
								Else
									retcode = SQLFreeStmt(ghstmt, 0)
									Form1.DefInstance.Refresh()
									cmd = " create index corebio10 on corebio (corecorpid)" & str_tablespindex
									System.Windows.Forms.Application.DoEvents()
									If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
										Call odbcutil.DescribeError(ghdbc, ghstmt)
									Else
										retcode = SQLFreeStmt(ghstmt, 0)
										Form1.DefInstance.Refresh()
										cmd = " create index corebio11 on corebio (coredate)" & str_tablespindex
										System.Windows.Forms.Application.DoEvents()
										If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
											Call odbcutil.DescribeError(ghdbc, ghstmt)
										Else
											retcode = SQLFreeStmt(ghstmt, 0)
											Form1.DefInstance.Refresh()
											cmd = " create index corebio12 on corebio (coreuserid)" & str_tablespindex
											System.Windows.Forms.Application.DoEvents()
											If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
												Call odbcutil.DescribeError(ghdbc, ghstmt)
											Else
												retcode = SQLFreeStmt(ghstmt, 0)
												Form1.DefInstance.Refresh()
												cmd = " create index corebio13 on corebio (corerlkey1)" & str_tablespindex
												System.Windows.Forms.Application.DoEvents()
												If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
													Call odbcutil.DescribeError(ghdbc, ghstmt)
												Else
													retcode = SQLFreeStmt(ghstmt, 0)
													Form1.DefInstance.Refresh()
													cmd = " create index corebio14 on corebio (coreuserec)" & str_tablespindex
													System.Windows.Forms.Application.DoEvents()
													If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
														Call odbcutil.DescribeError(ghdbc, ghstmt)
													Else
														retcode = SQLFreeStmt(ghstmt, 0)
														Form1.DefInstance.Refresh()
														cmd = " create index corebio15 on corebio (coremtchid)" & str_tablespindex
														System.Windows.Forms.Application.DoEvents()
														If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
															Call odbcutil.DescribeError(ghdbc, ghstmt)
														Else
															retcode = SQLFreeStmt(ghstmt, 0)
															Form1.DefInstance.Refresh()
															cmd = " create index corebio16 on corebio (coresex)" & str_tablespindex
															System.Windows.Forms.Application.DoEvents()
															If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																Call odbcutil.DescribeError(ghdbc, ghstmt)
															Else
																retcode = SQLFreeStmt(ghstmt, 0)
																Form1.DefInstance.Refresh()
																cmd = " create index corebio17 on corebio (coreethnic)" & str_tablespindex
																System.Windows.Forms.Application.DoEvents()
																If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																	Call odbcutil.DescribeError(ghdbc, ghstmt)
																Else
																	retcode = SQLFreeStmt(ghstmt, 0)
																	Form1.DefInstance.Refresh()
																	cmd = " create index corebio18 on corebio (coremaritl)" & str_tablespindex
																	System.Windows.Forms.Application.DoEvents()
																	If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																		Call odbcutil.DescribeError(ghdbc, ghstmt)
																	Else
																		retcode = SQLFreeStmt(ghstmt, 0)
																		cmd = " create index corebio19 on corebio (corebirthd)" & str_tablespindex
																		System.Windows.Forms.Application.DoEvents()
																		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																			Call odbcutil.DescribeError(ghdbc, ghstmt)
																		Else
																			retcode = SQLFreeStmt(ghstmt, 0)
																			Form1.DefInstance.Refresh()
																			' Three-column index in year, month, day order. It
																			' serves searches on the birth year alone, on year
																			' and month, or on the full date, but not searches
																			' on the month or day alone.
																			cmd = " create index corebio20 on corebio (corebrthyr, corebrthmn, corebrthdy)" & str_tablespindex
																			System.Windows.Forms.Application.DoEvents()
																			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																				Call odbcutil.DescribeError(ghdbc, ghstmt)
																			Else
																				retcode = SQLFreeStmt(ghstmt, 0)
																				Form1.DefInstance.Refresh()
																				cmd = " create index corebio21 on corebio (corenum1)" & str_tablespindex
																				System.Windows.Forms.Application.DoEvents()
																				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																					Call odbcutil.DescribeError(ghdbc, ghstmt)
																				Else
																					retcode = SQLFreeStmt(ghstmt, 0)
																					Form1.DefInstance.Refresh()
																					' corebio22 to corebio25 index corealtid2 through
																					' corealtid5 one column each. corealtid itself is
																					' covered by corebio09.
																					cmd = " create index corebio22 on corebio (corealtid2)" & str_tablespindex
																					System.Windows.Forms.Application.DoEvents()
																					If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																						Call odbcutil.DescribeError(ghdbc, ghstmt)
																					Else
																						retcode = SQLFreeStmt(ghstmt, 0)
																						Form1.DefInstance.Refresh()
																						cmd = " create index corebio23 on corebio (corealtid3)" & str_tablespindex
																						System.Windows.Forms.Application.DoEvents()
																						If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																							Call odbcutil.DescribeError(ghdbc, ghstmt)
																						Else
																							retcode = SQLFreeStmt(ghstmt, 0)
																							Form1.DefInstance.Refresh()
																							cmd = " create index corebio24 on corebio (corealtid4)" & str_tablespindex
																							System.Windows.Forms.Application.DoEvents()
																							If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																								Call odbcutil.DescribeError(ghdbc, ghstmt)
																							Else
																								retcode = SQLFreeStmt(ghstmt, 0)
																								Form1.DefInstance.Refresh()
																								cmd = " create index corebio25 on corebio (corealtid5)" & str_tablespindex
																								System.Windows.Forms.Application.DoEvents()
																								If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																									Call odbcutil.DescribeError(ghdbc, ghstmt)
																								Else
																									retcode = SQLFreeStmt(ghstmt, 0)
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
	''' Builds name02 to name07 on the name table. Both name02 and name03 lead with nameid, so a
	''' query that filters only on nameid can use either, while name03 also covers nameid together
	''' with nametype.
	''' </summary>
	Sub name_index()
		
		cmd = "create index name02 on name (nameid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			cmd = "create index name03 on name (nameid,nametype)" & str_tablespindex
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call odbcutil.DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				' namesmashd and namesndex each get their own index, so a search on either column
				' can use an index without reading the table.
				cmd = "create index name04 on name (namesmashd)" & str_tablespindex
				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
					Call odbcutil.DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
					cmd = "create index name05 on name (namesndex)" & str_tablespindex
					If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
						Call odbcutil.DescribeError(ghdbc, ghstmt)
					Else
						retcode = SQLFreeStmt(ghstmt, 0)
						cmd = "create index name06 on name (namedate)" & str_tablespindex
						If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
							Call odbcutil.DescribeError(ghdbc, ghstmt)
						Else
							retcode = SQLFreeStmt(ghstmt, 0)
							cmd = "create index name07 on name (nametext)" & str_tablespindex
							If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
								Call odbcutil.DescribeError(ghdbc, ghstmt)
							Else
								retcode = SQLFreeStmt(ghstmt, 0)
							End If
						End If
					End If
				End If
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Builds 13 single-column indexes on address, address02 through address14, in a chain nested
	''' 13 deep. If address08 on addrcity fails, for example, address02 to address07 remain and the
	''' six after it are never attempted.
	''' </summary>
	Sub address_index()
		
		cmd = " create index address02 on address (addrid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			cmd = " create index address03 on address (addrzipcod)" & str_tablespindex
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call odbcutil.DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				cmd = " create index address04 on address (addrregion)" & str_tablespindex
				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
					Call odbcutil.DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
					cmd = " create index address05 on address (addrlnkadd)" & str_tablespindex
					If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
						Call odbcutil.DescribeError(ghdbc, ghstmt)
					Else
						retcode = SQLFreeStmt(ghstmt, 0)
						cmd = " create index address06 on address (addrlnkjob)" & str_tablespindex
						If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
							Call odbcutil.DescribeError(ghdbc, ghstmt)
						Else
							retcode = SQLFreeStmt(ghstmt, 0)
							cmd = " create index address07 on address (addrdate)" & str_tablespindex
							If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
								Call odbcutil.DescribeError(ghdbc, ghstmt)
							Else
								retcode = SQLFreeStmt(ghstmt, 0)
								cmd = " create index address08 on address (addrcity)" & str_tablespindex
								If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
									Call odbcutil.DescribeError(ghdbc, ghstmt)
								Else
									retcode = SQLFreeStmt(ghstmt, 0)
									' addrphone, addraltph and addrfaxph each get their own index,
									' so any one phone column can be searched independently.
									cmd = " create index address09 on address (addrphone)" & str_tablespindex
									If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
										Call odbcutil.DescribeError(ghdbc, ghstmt)
									Else
										retcode = SQLFreeStmt(ghstmt, 0)
										cmd = " create index address10 on address (addraltph)" & str_tablespindex
										If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
											Call odbcutil.DescribeError(ghdbc, ghstmt)
										Else
											retcode = SQLFreeStmt(ghstmt, 0)
											cmd = " create index address11 on address (addrfaxph)" & str_tablespindex
											If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
												Call odbcutil.DescribeError(ghdbc, ghstmt)
											Else
												retcode = SQLFreeStmt(ghstmt, 0)
												cmd = " create index address12 on address (addrcntry)" & str_tablespindex
												If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
													Call odbcutil.DescribeError(ghdbc, ghstmt)
												Else
													retcode = SQLFreeStmt(ghstmt, 0)
													cmd = " create index address13 on address (addrdstrct)" & str_tablespindex
													If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
														Call odbcutil.DescribeError(ghdbc, ghstmt)
													Else
														retcode = SQLFreeStmt(ghstmt, 0)
														cmd = " create index address14 on address (addrplace)" & str_tablespindex
														If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
															Call odbcutil.DescribeError(ghdbc, ghstmt)
														Else
															retcode = SQLFreeStmt(ghstmt, 0)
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
	''' Builds three indexes on internetaddress, for intid, intdate and intaddress, in a
	''' stop-at-first-error chain.
	''' </summary>
	Sub internetaddress_index()
		
		cmd = " create index internetaddress02 on internetaddress (intid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			cmd = " create index internetaddress03 on internetaddress (intdate)" & str_tablespindex
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call odbcutil.DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				cmd = " create index internetaddress04 on internetaddress (intaddress)" & str_tablespindex
				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
					Call odbcutil.DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
				End If
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Builds a single index on nationality. The error path reports and returns, and the success
	''' path closes the handle.
	''' </summary>
	Sub nationality_index()
		
		cmd = " create index nationality02 on nationality (natid)"
		cmd = cmd & str_tablespindex
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
		End If
		
	End Sub
	
	''' <summary>
	''' Builds a single index on custombio. The result of SQLExecDirect is tested directly, so
	''' retcode ends up holding the SQLFreeStmt result on success and is left unchanged on failure.
	''' </summary>
	Sub custombio_index()
		
		cmd = " create index custombio02 on custombio (cbioid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
		End If
		
	End Sub
	
	''' <summary>
	''' Builds 18 indexes on gifts, gifts02 through gifts19, in one chain. The first eight and the
	''' last two store the SQLExecDirect result in retcode before testing it, while the middle eight
	''' test the call directly. Both forms stop the chain on SQL_ERROR alike.
	''' </summary>
	Sub gifts_index()
		
		cmd = " create index gifts02 on gifts (giftid)"
		cmd = cmd & str_tablespindex
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			cmd = " create index gifts03 on gifts (gifthnrkey)"
			cmd = cmd & str_tablespindex
			retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
			If retcode = SQL_ERROR Then
				Call odbcutil.DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				cmd = " create index gifts04 on gifts (giftmtchky)"
				cmd = cmd & str_tablespindex
				retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
				If retcode = SQL_ERROR Then
					Call odbcutil.DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
					cmd = " create index gifts05 on gifts (giftplgkey)"
					cmd = cmd & str_tablespindex
					retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
					If retcode = SQL_ERROR Then
						Call odbcutil.DescribeError(ghdbc, ghstmt)
					Else
						retcode = SQLFreeStmt(ghstmt, 0)
						cmd = " create index gifts06 on gifts (giftsolic)"
						cmd = cmd & str_tablespindex
						retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
						If retcode = SQL_ERROR Then
							Call odbcutil.DescribeError(ghdbc, ghstmt)
						Else
							retcode = SQLFreeStmt(ghstmt, 0)
							cmd = " create index gifts07 on gifts (giftjntkey)"
							cmd = cmd & str_tablespindex
							retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
							If retcode = SQL_ERROR Then
								Call odbcutil.DescribeError(ghdbc, ghstmt)
							Else
								retcode = SQLFreeStmt(ghstmt, 0)
								cmd = " create index gifts08 on gifts (giftrest)"
								cmd = cmd & str_tablespindex
								retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
								If retcode = SQL_ERROR Then
									Call odbcutil.DescribeError(ghdbc, ghstmt)
								Else
									retcode = SQLFreeStmt(ghstmt, 0)
									cmd = " create index gifts09 on gifts (giftprocdt)"
									cmd = cmd & str_tablespindex
									retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
									If retcode = SQL_ERROR Then
										Call odbcutil.DescribeError(ghdbc, ghstmt)
									Else
										retcode = SQLFreeStmt(ghstmt, 0)
										' From gifts10 on, the statement is built in one
										' expression and tested inline. retcode is then set only
										' by SQLFreeStmt until gifts18 goes back to the two-step
										' form.
										cmd = " create index gifts10 on gifts (gifteffdat)" & str_tablespindex
										If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
											Call odbcutil.DescribeError(ghdbc, ghstmt)
										Else
											retcode = SQLFreeStmt(ghstmt, 0)
											cmd = " create index gifts11 on gifts (giftcrdkey)" & str_tablespindex
											If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
												Call odbcutil.DescribeError(ghdbc, ghstmt)
											Else
												retcode = SQLFreeStmt(ghstmt, 0)
												cmd = " create index gifts12 on gifts (giftsumkey)" & str_tablespindex
												If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
													Call odbcutil.DescribeError(ghdbc, ghstmt)
												Else
													retcode = SQLFreeStmt(ghstmt, 0)
													' Composite on (gifttrnum, giftcruser). It serves
													' lookups by transaction number alone or by
													' transaction number with creating user.
													cmd = " create index gifts13 on gifts (gifttrnum,giftcruser)" & str_tablespindex
													If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
														Call odbcutil.DescribeError(ghdbc, ghstmt)
													Else
														retcode = SQLFreeStmt(ghstmt, 0)
														cmd = " create index gifts14 on gifts (giftallkey)" & str_tablespindex
														If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
															Call odbcutil.DescribeError(ghdbc, ghstmt)
														Else
															retcode = SQLFreeStmt(ghstmt, 0)
															cmd = " create index gifts15 on gifts (giftbatch)" & str_tablespindex
															If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																Call odbcutil.DescribeError(ghdbc, ghstmt)
															Else
																retcode = SQLFreeStmt(ghstmt, 0)
																' Link index with giftlnkkey leading, followed by
																' giftlnkfil.
																cmd = " create index gifts16 on gifts (giftlnkkey,giftlnkfil)" & str_tablespindex
																If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																	Call odbcutil.DescribeError(ghdbc, ghstmt)
																Else
																	retcode = SQLFreeStmt(ghstmt, 0)
																	cmd = " create index gifts17 on gifts (giftdate)" & str_tablespindex
																	If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																		Call odbcutil.DescribeError(ghdbc, ghstmt)
																	Else
																		retcode = SQLFreeStmt(ghstmt, 0)
																		cmd = " create index gifts18 on gifts (giftjcrkey)"
																		cmd = cmd & str_tablespindex
																		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
																		If retcode = SQL_ERROR Then
																			Call odbcutil.DescribeError(ghdbc, ghstmt)
																		Else
																			retcode = SQLFreeStmt(ghstmt, 0)
																			cmd = " create index gifts19 on gifts (giftjnlkey)"
																			cmd = cmd & str_tablespindex
																			retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
																			If retcode = SQL_ERROR Then
																				Call odbcutil.DescribeError(ghdbc, ghstmt)
																			Else
																				retcode = SQLFreeStmt(ghstmt, 0)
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
	''' Builds dues02 through dues19 on the dues table. They use the same 18 column suffixes, in the
	''' same order and with the same composite pairs, as gifts_index does on gifts. A failure
	''' partway leaves the earlier dues indexes and skips the rest.
	''' </summary>
	Sub dues_index()
		
		cmd = " create index dues02 on dues (duesid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			cmd = " create index dues03 on dues (dueshnrkey)" & str_tablespindex
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call odbcutil.DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				cmd = " create index dues04 on dues (duesmtchky)" & str_tablespindex
				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
					Call odbcutil.DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
					cmd = " create index dues05 on dues (duesplgkey)" & str_tablespindex
					If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
						Call odbcutil.DescribeError(ghdbc, ghstmt)
					Else
						retcode = SQLFreeStmt(ghstmt, 0)
						cmd = " create index dues06 on dues (duessolic)" & str_tablespindex
						If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
							Call odbcutil.DescribeError(ghdbc, ghstmt)
						Else
							retcode = SQLFreeStmt(ghstmt, 0)
							cmd = " create index dues07 on dues (duesjntkey)" & str_tablespindex
							If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
								Call odbcutil.DescribeError(ghdbc, ghstmt)
							Else
								retcode = SQLFreeStmt(ghstmt, 0)
								cmd = " create index dues08 on dues (duesrest)" & str_tablespindex
								If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
									Call odbcutil.DescribeError(ghdbc, ghstmt)
								Else
									retcode = SQLFreeStmt(ghstmt, 0)
									cmd = " create index dues09 on dues (duesprocdt)" & str_tablespindex
									If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
										Call odbcutil.DescribeError(ghdbc, ghstmt)
									Else
										retcode = SQLFreeStmt(ghstmt, 0)
										cmd = " create index dues10 on dues (dueseffdat)" & str_tablespindex
										If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
											Call odbcutil.DescribeError(ghdbc, ghstmt)
										Else
											retcode = SQLFreeStmt(ghstmt, 0)
											cmd = " create index dues11 on dues (duescrdkey)" & str_tablespindex
											If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
												Call odbcutil.DescribeError(ghdbc, ghstmt)
											Else
												retcode = SQLFreeStmt(ghstmt, 0)
												cmd = " create index dues12 on dues (duessumkey)" & str_tablespindex
												If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
													Call odbcutil.DescribeError(ghdbc, ghstmt)
												Else
													retcode = SQLFreeStmt(ghstmt, 0)
													' Composite on (duestrnum, duescruser), matching
													' gifts13's column pair on the gifts table.
													cmd = " create index dues13 on dues (duestrnum,duescruser)" & str_tablespindex
													If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
														Call odbcutil.DescribeError(ghdbc, ghstmt)
													Else
														retcode = SQLFreeStmt(ghstmt, 0)
														cmd = " create index dues14 on dues (duesallkey)" & str_tablespindex
														If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
															Call odbcutil.DescribeError(ghdbc, ghstmt)
														Else
															retcode = SQLFreeStmt(ghstmt, 0)
															cmd = " create index dues15 on dues (duesbatch)" & str_tablespindex
															If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																Call odbcutil.DescribeError(ghdbc, ghstmt)
															Else
																retcode = SQLFreeStmt(ghstmt, 0)
																cmd = " create index dues16 on dues (dueslnkkey,dueslnkfil)" & str_tablespindex
																If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																	Call odbcutil.DescribeError(ghdbc, ghstmt)
																Else
																	retcode = SQLFreeStmt(ghstmt, 0)
																	cmd = " create index dues17 on dues (duesdate)" & str_tablespindex
																	If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
																		Call odbcutil.DescribeError(ghdbc, ghstmt)
																	Else
																		retcode = SQLFreeStmt(ghstmt, 0)
																		' The last two steps switch to the two-assignment
																		' form and store the result in retcode first. The
																		' chain behaves the same either way.
																		cmd = " create index dues18 on dues (duesjcrkey)"
																		cmd = cmd & str_tablespindex
																		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
																		If retcode = SQL_ERROR Then
																			Call odbcutil.DescribeError(ghdbc, ghstmt)
																		Else
																			retcode = SQLFreeStmt(ghstmt, 0)
																			cmd = " create index dues19 on dues (duesjnlkey)"
																			cmd = cmd & str_tablespindex
																			retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
																			If retcode = SQL_ERROR Then
																				Call odbcutil.DescribeError(ghdbc, ghstmt)
																			Else
																				retcode = SQLFreeStmt(ghstmt, 0)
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
	''' Builds four indexes on phone, for phnid, phnrest, phnnumber and phnaddrkey. Each result is
	''' stored in retcode before the SQL_ERROR test.
	''' </summary>
	Sub phone_index()
		
		cmd = " create index phone02 on phone (phnid)"
		cmd = cmd & str_tablespindex
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			cmd = " create index phone03 on phone (phnrest)"
			cmd = cmd & str_tablespindex
			retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
			If retcode = SQL_ERROR Then
				Call odbcutil.DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				cmd = " create index phone04 on phone (phnnumber)"
				cmd = cmd & str_tablespindex
				retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
				If retcode = SQL_ERROR Then
					Call odbcutil.DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
					cmd = " create index phone05 on phone (phnaddrkey)"
					cmd = cmd & str_tablespindex
					retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
					If retcode = SQL_ERROR Then
						Call odbcutil.DescribeError(ghdbc, ghstmt)
					Else
						retcode = SQLFreeStmt(ghstmt, 0)
					End If
				End If
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Builds payments01 and payments02. Numbering starts at 01 for this table, so index names
	''' alone do not tell which routine built them.
	''' </summary>
	Sub payments_index()
		
		cmd = " create index payments01 on payments (payid)"
		cmd = cmd & str_tablespindex
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			' Composite link index with paylinkkey leading.
			cmd = " create index payments02 on payments (paylinkkey, paylinkfil)"
			cmd = cmd & str_tablespindex
			retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
			If retcode = SQL_ERROR Then
				Call odbcutil.DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Builds sustainerpayments01 and sustainerpayments02. The second is a composite link index
	''' with suslinkkey leading, the same pair layout as payments.
	''' </summary>
	Sub sustainerpayments_index()
		
		cmd = " create index sustainerpayments01 on sustainerpayments (susid)"
		cmd = cmd & str_tablespindex
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			cmd = " create index sustainerpayments02 on sustainerpayments (suslinkkey, suslinkfil)"
			cmd = cmd & str_tablespindex
			retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
			If retcode = SQL_ERROR Then
				Call odbcutil.DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Builds one index on matchfoundation. DoEvents runs after cmd is set and before the statement
	''' executes, so the UI can update before the blocking call.
	''' </summary>
	Sub matchfoundation_index()
		
		cmd = " create index matchfoundation02 on matchfoundation (mfparname)"
		cmd = cmd & str_tablespindex
		System.Windows.Forms.Application.DoEvents()
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
		End If
		
	End Sub
	
	''' <summary>
	''' Builds two indexes on matchsubsidiary, pumping messages before each statement. The second
	''' index, on msmpkey, is created only if the first succeeded.
	''' </summary>
	Sub matchsubsidiary_index()
		
		cmd = "create index matchsubsidiary02 on matchsubsidiary (mssubname)" & str_tablespindex
		System.Windows.Forms.Application.DoEvents()
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			cmd = " create index matchsubsidiary03 on matchsubsidiary (msmpkey)"
			cmd = cmd & str_tablespindex
			System.Windows.Forms.Application.DoEvents()
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call odbcutil.DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Builds three indexes on matchparent, for mporgname, mpaka and mpfndname. DoEvents runs
	''' before each one, and the first SQL_ERROR ends the chain.
	''' </summary>
	Sub matchparent_index()
		
		cmd = "create index matchparent02 on matchparent (mporgname)" & str_tablespindex
		System.Windows.Forms.Application.DoEvents()
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			cmd = " create index matchparent03 on matchparent (mpaka)"
			cmd = cmd & str_tablespindex
			System.Windows.Forms.Application.DoEvents()
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call odbcutil.DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				cmd = " create index matchparent04 on matchparent (mpfndname)"
				cmd = cmd & str_tablespindex
				System.Windows.Forms.Application.DoEvents()
				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
					Call odbcutil.DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
				End If
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Builds five indexes on creditcard with DoEvents before each statement. creditcard03 leads
	''' with credlnkfil rather than the key column.
	''' </summary>
	Sub creditcard_index()
		
		cmd = "create index creditcard02 on creditcard (credid)" & str_tablespindex
		System.Windows.Forms.Application.DoEvents()
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			' Composite with the file column first. It serves filters on credlnkfil alone or on
			' both columns, but not on credlnkkey alone.
			cmd = " create index creditcard03 on creditcard (credlnkfil, credlnkkey)"
			cmd = cmd & str_tablespindex
			System.Windows.Forms.Application.DoEvents()
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call odbcutil.DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				cmd = " create index creditcard04 on creditcard (credguid)"
				cmd = cmd & str_tablespindex
				System.Windows.Forms.Application.DoEvents()
				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
					Call odbcutil.DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
					cmd = " create index creditcard05 on creditcard (credref)"
					cmd = cmd & str_tablespindex
					System.Windows.Forms.Application.DoEvents()
					If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
						Call odbcutil.DescribeError(ghdbc, ghstmt)
					Else
						retcode = SQLFreeStmt(ghstmt, 0)
						cmd = " create index creditcard06 on creditcard (credmkey)"
						cmd = cmd & str_tablespindex
						System.Windows.Forms.Application.DoEvents()
						If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
							Call odbcutil.DescribeError(ghdbc, ghstmt)
						Else
							retcode = SQLFreeStmt(ghstmt, 0)
						End If
					End If
				End If
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Builds two indexes on honoree. honoree03 is a link index that leads with honlinkfil.
	''' </summary>
	Sub honoree_index()
		
		cmd = " create index honoree02 on honoree (honid)"
		cmd = cmd & str_tablespindex
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			cmd = " create index honoree03 on honoree (honlinkfil, honlinkkey)"
			cmd = cmd & str_tablespindex
			retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
			If retcode = SQL_ERROR Then
				Call odbcutil.DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Builds three indexes on solicitor, for gsolid, (gsollnkfil, gsollnkkey) and gsolsolid. Each
	''' runs only if the one before did not return SQL_ERROR.
	''' </summary>
	Sub solicitor_index()
		
		cmd = " create index solicitor02 on solicitor (gsolid)"
		cmd = cmd & str_tablespindex
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			cmd = " create index solicitor03 on solicitor (gsollnkfil, gsollnkkey)"
			cmd = cmd & str_tablespindex
			retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
			If retcode = SQL_ERROR Then
				Call odbcutil.DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				cmd = " create index solicitor04 on solicitor (gsolsolid)"
				cmd = cmd & str_tablespindex
				retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
				If retcode = SQL_ERROR Then
					Call odbcutil.DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
				End If
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Builds two indexes on giftinkind. giftinkind03 pairs giklinkfil and giklinkkey, with the
	''' file column first.
	''' </summary>
	Sub giftinkind_index()
		
		cmd = " create index giftinkind02 on giftinkind (gikid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			cmd = " create index giftinkind03 on giftinkind (giklinkfil, giklinkkey)" & str_tablespindex
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call odbcutil.DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Index names here are sec01 and sec02 rather than names taken from the table, securities.
	''' drop_index selects by table, not by index name, so it still finds them.
	''' </summary>
	Sub securities_index()
		
		cmd = " create index sec01 on securities (secid)"
		cmd = cmd & str_tablespindex
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			cmd = " create index sec02 on securities (seclinkfil, seclinkkey)"
			cmd = cmd & str_tablespindex
			retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
			If retcode = SQL_ERROR Then
				Call odbcutil.DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Builds two indexes on quidpro. quidpro03 is composite with quidlnkky leading and quidlnkfl
	''' second.
	''' </summary>
	Sub quidpro_index()
		
		cmd = " create index quidpro02 on quidpro (quidid)"
		cmd = cmd & str_tablespindex
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			cmd = " create index quidpro03 on quidpro (quidlnkky, quidlnkfl)"
			cmd = cmd & str_tablespindex
			retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
			If retcode = SQL_ERROR Then
				Call odbcutil.DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Builds jobs02 through jobs08 on seven separate columns in a stop-at-first-error chain. A
	''' failure on jobs05, for example, leaves jobs02 to jobs04 and skips jobs06 to jobs08.
	''' </summary>
	Sub jobs_index()
		
		cmd = "create index jobs02 on jobs (jobsid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			cmd = "create index jobs03 on jobs (jobscpnyid)" & str_tablespindex
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call odbcutil.DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				cmd = "create index jobs04 on jobs (jobsrelky1)" & str_tablespindex
				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
					Call odbcutil.DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
					cmd = "create index jobs05 on jobs (jobsdate)" & str_tablespindex
					If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
						Call odbcutil.DescribeError(ghdbc, ghstmt)
					Else
						retcode = SQLFreeStmt(ghstmt, 0)
						cmd = "create index jobs06 on jobs (jobsoccup)" & str_tablespindex
						If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
							Call odbcutil.DescribeError(ghdbc, ghstmt)
						Else
							retcode = SQLFreeStmt(ghstmt, 0)
							cmd = "create index jobs07 on jobs (jobsindust)" & str_tablespindex
							If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
								Call odbcutil.DescribeError(ghdbc, ghstmt)
							Else
								retcode = SQLFreeStmt(ghstmt, 0)
								cmd = "create index jobs08 on jobs (jobsconame)" & str_tablespindex
								If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
									Call odbcutil.DescribeError(ghdbc, ghstmt)
								Else
									retcode = SQLFreeStmt(ghstmt, 0)
								End If
							End If
						End If
					End If
				End If
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Builds 13 indexes on school, school02 through school14. Each statement is assembled in two
	''' steps and its result stored in retcode before the test.
	''' </summary>
	Sub school_index()
		
		cmd = " create index school02 on school (schlid)"
		cmd = cmd & str_tablespindex
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			cmd = " create index school03 on school (schlinstit)"
			cmd = cmd & str_tablespindex
			retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
			If retcode = SQL_ERROR Then
				Call odbcutil.DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				cmd = " create index school04 on school (schlschool)"
				cmd = cmd & str_tablespindex
				retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
				If retcode = SQL_ERROR Then
					Call odbcutil.DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
					cmd = " create index school05 on school (schldegyr)"
					cmd = cmd & str_tablespindex
					retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
					If retcode = SQL_ERROR Then
						Call odbcutil.DescribeError(ghdbc, ghstmt)
					Else
						retcode = SQLFreeStmt(ghstmt, 0)
						cmd = " create index school06 on school (schlprefyr)"
						cmd = cmd & str_tablespindex
						retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
						If retcode = SQL_ERROR Then
							Call odbcutil.DescribeError(ghdbc, ghstmt)
						Else
							retcode = SQLFreeStmt(ghstmt, 0)
							cmd = " create index school07 on school (schlattstr)"
							cmd = cmd & str_tablespindex
							retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
							If retcode = SQL_ERROR Then
								Call odbcutil.DescribeError(ghdbc, ghstmt)
							Else
								retcode = SQLFreeStmt(ghstmt, 0)
								cmd = " create index school08 on school (schlattend)"
								cmd = cmd & str_tablespindex
								retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
								If retcode = SQL_ERROR Then
									Call odbcutil.DescribeError(ghdbc, ghstmt)
								Else
									retcode = SQLFreeStmt(ghstmt, 0)
									cmd = " create index school09 on school (schldept)"
									cmd = cmd & str_tablespindex
									retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
									If retcode = SQL_ERROR Then
										Call odbcutil.DescribeError(ghdbc, ghstmt)
									Else
										retcode = SQLFreeStmt(ghstmt, 0)
										cmd = " create index school10 on school (schlcampus)"
										cmd = cmd & str_tablespindex
										retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
										If retcode = SQL_ERROR Then
											Call odbcutil.DescribeError(ghdbc, ghstmt)
										Else
											retcode = SQLFreeStmt(ghstmt, 0)
											' schlcon1 through schlcon4 each get a single-column
											' index, school11 to school14, so a search on any one
											' of them can use an index.
											cmd = " create index school11 on school (schlcon1)"
											cmd = cmd & str_tablespindex
											retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
											If retcode = SQL_ERROR Then
												Call odbcutil.DescribeError(ghdbc, ghstmt)
											Else
												retcode = SQLFreeStmt(ghstmt, 0)
												cmd = " create index school12 on school (schlcon2)"
												cmd = cmd & str_tablespindex
												retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
												If retcode = SQL_ERROR Then
													Call odbcutil.DescribeError(ghdbc, ghstmt)
												Else
													retcode = SQLFreeStmt(ghstmt, 0)
													cmd = " create index school13 on school (schlcon3)"
													cmd = cmd & str_tablespindex
													retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
													If retcode = SQL_ERROR Then
														Call odbcutil.DescribeError(ghdbc, ghstmt)
													Else
														retcode = SQLFreeStmt(ghstmt, 0)
														cmd = " create index school14 on school (schlcon4)"
														cmd = cmd & str_tablespindex
														retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
														If retcode = SQL_ERROR Then
															Call odbcutil.DescribeError(ghdbc, ghstmt)
														Else
															retcode = SQLFreeStmt(ghstmt, 0)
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
	''' Builds nine indexes on relation, relation02 through relation10. relid leads two of them and
	''' relisa appears in three, so queries on relid, on relid with relisa, on relrelatid with
	''' relisa, or on relisa alone each have a matching index.
	''' </summary>
	Sub relation_index()
		
		cmd = " create index relation02 on relation (relid)"
		cmd = cmd & str_tablespindex
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			' Composite on (relid, relisa). Its leading column is the same as relation02's single
			' column.
			cmd = " create index relation03 on relation (relid, relisa)"
			cmd = cmd & str_tablespindex
			retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
			If retcode = SQL_ERROR Then
				Call odbcutil.DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				cmd = " create index relation04 on relation (rellinkkey, rellinkfil)"
				cmd = cmd & str_tablespindex
				retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
				If retcode = SQL_ERROR Then
					Call odbcutil.DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
					' Composite with relrelatid leading and relisa second. It serves lookups from
					' the related side of a relation row.
					cmd = " create index relation05 on relation (relrelatid, relisa)"
					cmd = cmd & str_tablespindex
					retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
					If retcode = SQL_ERROR Then
						Call odbcutil.DescribeError(ghdbc, ghstmt)
					Else
						retcode = SQLFreeStmt(ghstmt, 0)
						cmd = " create index relation06 on relation (relrevkey)"
						cmd = cmd & str_tablespindex
						retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
						If retcode = SQL_ERROR Then
							Call odbcutil.DescribeError(ghdbc, ghstmt)
						Else
							retcode = SQLFreeStmt(ghstmt, 0)
							cmd = "create index relation07 on relation (relcrdate)"
							cmd = cmd & str_tablespindex
							retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
							If retcode = SQL_ERROR Then
								Call odbcutil.DescribeError(ghdbc, ghstmt)
							Else
								retcode = SQLFreeStmt(ghstmt, 0)
								cmd = "create index relation08 on relation (relisa)"
								cmd = cmd & str_tablespindex
								retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
								If retcode = SQL_ERROR Then
									Call odbcutil.DescribeError(ghdbc, ghstmt)
								Else
									retcode = SQLFreeStmt(ghstmt, 0)
									cmd = "create index relation09 on relation (reljntkey)"
									cmd = cmd & str_tablespindex
									retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
									If retcode = SQL_ERROR Then
										Call odbcutil.DescribeError(ghdbc, ghstmt)
									Else
										retcode = SQLFreeStmt(ghstmt, 0)
										' The last step goes back to the single-expression,
										' inline-test form. Its result is not stored in retcode.
										cmd = " create index relation10 on relation (reljntid)" & str_tablespindex
										If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
											Call odbcutil.DescribeError(ghdbc, ghstmt)
										Else
											retcode = SQLFreeStmt(ghstmt, 0)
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
	''' Builds eight indexes on attribute. Their names use the prefix attribut, not the full table
	''' name, so code that looks indexes up by name must use that spelling. DoEvents runs only
	''' before attribut06, 07 and 08.
	''' </summary>
	Sub attribute_index()
		
		cmd = " create index attribut02 on attribute (attrid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			cmd = " create index attribut03 on attribute (attrtype)" & str_tablespindex
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call odbcutil.DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				' Composite on (attrlnkkey, attrlnkfil) with the key column first.
				cmd = " create index attribut04 on attribute (attrlnkkey, attrlnkfil)" & str_tablespindex
				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
					Call odbcutil.DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
					cmd = " create index attribut05 on attribute (attrdate)"
					cmd = cmd & str_tablespindex
					retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
					If retcode = SQL_ERROR Then
						Call odbcutil.DescribeError(ghdbc, ghstmt)
					Else
						retcode = SQLFreeStmt(ghstmt, 0)
						cmd = " create index attribut06 on attribute (attrjntkey)"
						cmd = cmd & str_tablespindex
						System.Windows.Forms.Application.DoEvents()
						If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
							Call odbcutil.DescribeError(ghdbc, ghstmt)
						Else
							retcode = SQLFreeStmt(ghstmt, 0)
							cmd = " create index attribut07 on attribute (attrstrt)"
							cmd = cmd & str_tablespindex
							System.Windows.Forms.Application.DoEvents()
							If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
								Call odbcutil.DescribeError(ghdbc, ghstmt)
							Else
								retcode = SQLFreeStmt(ghstmt, 0)
								cmd = " create index attribut08 on attribute (attrstop)"
								cmd = cmd & str_tablespindex
								System.Windows.Forms.Application.DoEvents()
								If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
									Call odbcutil.DescribeError(ghdbc, ghstmt)
								Else
									retcode = SQLFreeStmt(ghstmt, 0)
									cmd = " create index attribut09 on attribute (attrjntid)" & str_tablespindex
									If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
										Call odbcutil.DescribeError(ghdbc, ghstmt)
									Else
										retcode = SQLFreeStmt(ghstmt, 0)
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
	''' Drops every index on tablename whose name does not start with PK_ or UQ_, in two phases.
	''' First it lists the names from a catalog query into indexname_array. Then it closes the
	''' handle and issues one DROP INDEX per collected name. Option1(3) on Form1 is read three
	''' separate times to choose the catalog and the DROP syntax, and DoEvents runs in between, so
	''' the option must not change while this routine runs. tablename is ByRef but is never
	''' assigned.
	''' </summary>
	Sub drop_index(ByRef tablename As String)
		
		' Collected names, filled from slot 0 upward. idx_counter is both the number stored and
		' the next free slot.
		Dim indexname_array() As String
		Dim indcntr As Integer
		Dim idx_counter As Integer
		Dim indexname As String
		Dim indexnameLen As Integer
		' Receive buffer for SQLGetData. Its 256 characters match the buffer length passed to the
		' driver.
		Dim indexvar As VB6.FixedLengthString
		
		' ReDim with an upper bound of 256 gives slots 0 through 256, room for 257 distinct names.
		' Storing a 258th would raise an index-out-of-range error.
		ReDim indexname_array(256)
		
		indexvar = New VB6.FixedLengthString(256)
		
		' The checked option selects the SQL Server path, where sp_statistics returns one row per
		' index column and puts the index name in column 6.
		If Form1.DefInstance.Option1.Item(3).Checked Then
			' For express_reports the connection first switches to the millreports database with
			' USE, because sp_statistics looks the table up in the current database. Nothing here
			' switches back, so later statements on this connection also run in millreports.
			If Trim(tablename) = "express_reports" Then
				cmd = "use millreports"
				retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
				If retcode = SQL_ERROR Then
					Call odbcutil.DescribeError(ghdbc, ghstmt)
					' If the USE fails, the routine returns without listing or dropping anything.
					Exit Sub
				End If
				retcode = SQLFreeStmt(ghstmt, 0)
			End If
			' The table name goes unquoted into the procedure call as its first argument.
			cmd = " sp_statistics " & tablename
		Else
			' On the other path the Oracle dictionary view USER_INDEXES is queried. It stores
			' names in upper case, hence UCase. Single quotes are doubled so the name stays one
			' string literal; for example, a name containing one quote gets two in the query.
			cmd = ""
			cmd = cmd & " select Index_Name from USER_INDEXES "
			cmd = cmd & " where Table_Name = '" & Replace(UCase(tablename), "'", "''") & "'"
			' substr takes the first three characters, so PK_ and UQ_ names are excluded in SQL.
			' This test is case-sensitive, unlike the lower-cased test in the loop below.
			cmd = cmd & " and substr(Index_Name,1,3) not in ('PK_','UQ_')"
		End If
		System.Windows.Forms.Application.DoEvents()
		' Runs whichever listing query was built above. If it fails, nothing is dropped and the
		' handle is left as the error left it.
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			indexvar.Value = New String(Chr(0), indexnameLen)
			' The loop ends at the first SQLFetch that does not return SQL_SUCCESS. That includes
			' SQL_SUCCESS_WITH_INFO and the normal end of the result set, and both are passed to
			' DescribeError before the exit.
			While True
				retcode = SQLFetch(ghstmt)
				If retcode <> SQL_SUCCESS Then
					Call odbcutil.DescribeError(ghdbc, ghstmt)
					Exit While
				End If
				If Form1.DefInstance.Option1.Item(3).Checked Then
					' Reads column 6 as target type 1 (SQL_C_CHAR) into the 256-character buffer.
					' indexnameLen receives the length the driver reports. On the sp_statistics
					' row that describes the table itself, the index name is NULL.
					retcode = SQLGetData(ghstmt, 6, 1, indexvar.Value, 256, indexnameLen)
				Else
					' The USER_INDEXES query has a single column, Index_Name, so it is read from
					' column 1.
					retcode = SQLGetData(ghstmt, 1, 1, indexvar.Value, 256, indexnameLen)
				End If
				' A failed SQLGetData is reported, and the row is still processed with whatever
				' the buffer holds.
				If retcode <> SQL_SUCCESS Then
					Call odbcutil.DescribeError(ghdbc, ghstmt)
				End If
				' The buffer is passed through StripNullStrings and then trimmed, so the stored
				' names carry no surrounding spaces.
				indexname = Trim(StripNullStrings(indexvar.Value))
				' Keeps a row only when its name is non-empty and does not start with pk_ or uq_
				' in any letter case. The empty test drops rows that carry no index name.
				If Not (LCase(Mid(indexname, 1, 3)) = "pk_") And Not (LCase(Mid(indexname, 1, 3)) = "uq_") And Trim(indexname) > "" Then
					' A composite index comes back as consecutive rows with the same name, so each
					' name is compared only with the last one stored. For example, relation04 on
					' (rellinkkey, rellinkfil) gives two rows: the first goes to slot 0 and
					' idx_counter becomes 1, and the second equals indexname_array(0) and is
					' skipped. A name that repeats but not on adjacent rows would be stored twice.
					If idx_counter > 0 Then
						If Trim(indexname_array(idx_counter - 1)) <> Trim(indexname) Then
							indexname_array(idx_counter) = Trim(indexname)
							idx_counter = idx_counter + 1
						End If
					Else
						' The first qualifying name has no previous entry to compare against, so
						' it is stored directly.
						indexname_array(idx_counter) = Trim(indexname)
						idx_counter = idx_counter + 1
					End If
				End If
			End While
			' Closes the listing result so the same handle can run the DROP statements.
			retcode = SQLFreeStmt(ghstmt, 0)
			' When no name qualified, idx_counter is 0 and this loop runs zero times.
			For indcntr = 0 To idx_counter - 1
				cmd = ""
				If Form1.DefInstance.Option1.Item(3).Checked Then
					' SQL Server form, which names the index through its table as table.index.
					cmd = cmd & " drop index " & tablename & "." & indexname_array(indcntr)
				Else
					' The USER_INDEXES path drops the index by its name alone.
					cmd = cmd & " drop index " & indexname_array(indcntr)
				End If
				System.Windows.Forms.Application.DoEvents()
				retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
				If retcode = SQL_ERROR Then
					Call odbcutil.DescribeError(ghdbc, ghstmt)
					' The first DROP that returns SQL_ERROR ends the routine, and the names after
					' it in the array stay in place.
					Exit Sub
				End If
			Next indcntr
			' Closes the handle once every collected name has been dropped.
			retcode = SQLFreeStmt(ghstmt, 0)
		End If
		
	End Sub
	
	''' <summary>
	''' Builds one index, death03 on deathdate, after pumping messages once.
	''' </summary>
	Sub death_index()
		
		cmd = "create index death03 on death (deathdate)"
		cmd = cmd & str_tablespindex
		System.Windows.Forms.Application.DoEvents()
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
		End If
		
	End Sub
	
	''' <summary>
	''' Builds comments02 through comments07 on six columns. DoEvents runs before the first five
	''' statements but not before comments07, and the first SQL_ERROR ends the chain.
	''' </summary>
	Sub comments_index()
		
		cmd = " create index comments02 on comments (commid)" & str_tablespindex
		System.Windows.Forms.Application.DoEvents()
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			cmd = " create index comments03 on comments (commtype)" & str_tablespindex
			System.Windows.Forms.Application.DoEvents()
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call odbcutil.DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				cmd = " create index comments04 on comments (commjntkey)" & str_tablespindex
				System.Windows.Forms.Application.DoEvents()
				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
					Call odbcutil.DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
					cmd = " create index comments05 on comments (commowner)" & str_tablespindex
					System.Windows.Forms.Application.DoEvents()
					If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
						Call odbcutil.DescribeError(ghdbc, ghstmt)
					Else
						retcode = SQLFreeStmt(ghstmt, 0)
						cmd = " create index comments06 on comments (commtblnum)" & str_tablespindex
						System.Windows.Forms.Application.DoEvents()
						If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
							Call odbcutil.DescribeError(ghdbc, ghstmt)
						Else
							retcode = SQLFreeStmt(ghstmt, 0)
							cmd = " create index comments07 on comments (commjntid)" & str_tablespindex
							If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
								Call odbcutil.DescribeError(ghdbc, ghstmt)
							Else
								retcode = SQLFreeStmt(ghstmt, 0)
							End If
						End If
					End If
				End If
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Builds three indexes on chart_of_accounts under the name prefix chart. Each literal ends
	''' with a space before the str_tablespindex suffix is appended.
	''' </summary>
	Sub chart_index()
		
		cmd = " create index chart02 on chart_of_accounts (chart_val) " & str_tablespindex
		System.Windows.Forms.Application.DoEvents()
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			cmd = " create index chart03 on chart_of_accounts (chart_acct) " & str_tablespindex
			System.Windows.Forms.Application.DoEvents()
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call odbcutil.DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				cmd = " create index chart04 on chart_of_accounts (chart_mkey) " & str_tablespindex
				System.Windows.Forms.Application.DoEvents()
				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
					Call odbcutil.DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
				End If
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Builds one index, named solcodes02, on the solicitations table. Because its name does not
	''' follow the table name, drop_index finds it only through the table, not by prefix.
	''' </summary>
	Sub solicitations_index()
		
		cmd = "create index solcodes02 on solicitations (sol_val)"
		cmd = cmd & str_tablespindex
		retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
		If retcode = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
		End If
		
	End Sub
	
	''' <summary>
	''' Builds four single-column indexes on tribute_reason, for tribid, tribreason, tribtype and
	''' triboccdte, in a stop-at-first-error chain.
	''' </summary>
	Sub tribute_reason_index()
		
		cmd = " create index tribute_reason02 on tribute_reason (tribid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			cmd = " create index tribute_reason03 on tribute_reason (tribreason)" & str_tablespindex
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call odbcutil.DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				cmd = " create index tribute_reason04 on tribute_reason (tribtype)" & str_tablespindex
				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
					Call odbcutil.DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
					cmd = " create index tribute_reason05 on tribute_reason (triboccdte)" & str_tablespindex
					If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
						Call odbcutil.DescribeError(ghdbc, ghstmt)
					Else
						retcode = SQLFreeStmt(ghstmt, 0)
					End If
				End If
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Builds five indexes on tribute_cards. tribute_cards04 is a link index that leads with
	''' tcrdlnkfil, and the others cover one column each.
	''' </summary>
	Sub tribute_cards_index()
		
		cmd = " create index tribute_cards02 on tribute_cards (tcrdid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			cmd = " create index tribute_cards03 on tribute_cards (tcrdctype)" & str_tablespindex
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call odbcutil.DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				cmd = " create index tribute_cards04 on tribute_cards (tcrdlnkfil,tcrdlnkkey)" & str_tablespindex
				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
					Call odbcutil.DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
					cmd = " create index tribute_cards05 on tribute_cards (tcrdcardid)" & str_tablespindex
					If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
						Call odbcutil.DescribeError(ghdbc, ghstmt)
					Else
						retcode = SQLFreeStmt(ghstmt, 0)
						cmd = " create index tribute_cards06 on tribute_cards (tcrdaddrky)" & str_tablespindex
						If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
							Call odbcutil.DescribeError(ghdbc, ghstmt)
						Else
							retcode = SQLFreeStmt(ghstmt, 0)
						End If
					End If
				End If
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Builds four indexes on notifications, for ntfid, ntfrsnkey, ntfntfyid and ntfaddrky. Each
	''' later one runs only when the earlier ones did not return SQL_ERROR.
	''' </summary>
	Sub notifications_index()
		
		cmd = " create index notifications02 on notifications (ntfid)" & str_tablespindex
		If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
			Call odbcutil.DescribeError(ghdbc, ghstmt)
		Else
			retcode = SQLFreeStmt(ghstmt, 0)
			cmd = " create index notifications03 on notifications (ntfrsnkey)" & str_tablespindex
			If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
				Call odbcutil.DescribeError(ghdbc, ghstmt)
			Else
				retcode = SQLFreeStmt(ghstmt, 0)
				cmd = " create index notifications04 on notifications (ntfntfyid)" & str_tablespindex
				If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
					Call odbcutil.DescribeError(ghdbc, ghstmt)
				Else
					retcode = SQLFreeStmt(ghstmt, 0)
					cmd = " create index notifications05 on notifications (ntfaddrky)" & str_tablespindex
					If SQLExecDirect(ghstmt, cmd, Len(cmd)) = SQL_ERROR Then
						Call odbcutil.DescribeError(ghdbc, ghstmt)
					Else
						retcode = SQLFreeStmt(ghstmt, 0)
					End If
				End If
			End If
		End If
		
	End Sub
	
End Module
