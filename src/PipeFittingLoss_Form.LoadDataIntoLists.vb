' Fills the fitting-loss form's seven category grids and two favorites combos from AddLossMgr,
' then builds the LST_Summary list from the grid rows that carry a positive quantity. The summary
' reads quantities from column 1 and loss data from column 2 of those same grids rather than from
' AddLossMgr, so it shows whatever the grids hold when it runs. Each summary line is tab-separated
' text with an integer key: addloss IDs for fittings, negated category values for headers, -1 for
' blank separators, and ACStartTag-based values for special pipe losses. Text compare mode makes
' every string equality in this file case-insensitive.
Option Compare Text

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class PipeFittingLoss_Form
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Each category object from AddLossMgr fills its own grid, and the seven calls do not depend
	''' on one another.
	''' </summary>
	Private Sub LoadDataIntoLists()
		' In EXE_Mode any runtime error moves on to the next statement, so one failing category
		' still leaves the rest of the form populated; outside EXE_Mode errors go to the caller.
		If EXE_Mode Then On Error Resume Next
		AddLossMgr.AddLossCategory(FittingLossItem.addlossCatEnum.addlossCatElbow).FillLossGrid(GRD_AddLoss_Bends)
		AddLossMgr.AddLossCategory(FittingLossItem.addlossCatEnum.addlossCatValve).FillLossGrid(GRD_AddLoss_Valves)
		AddLossMgr.AddLossCategory(FittingLossItem.addlossCatEnum.addlossCatChkValve).FillLossGrid(GRD_AddLoss_CheckValves)
		AddLossMgr.AddLossCategory(FittingLossItem.addlossCatEnum.addlossCatOrifice).FillLossGrid(GRD_AddLoss_Orifices)
		AddLossMgr.AddLossCategory(FittingLossItem.addlossCatEnum.addlossCatEntExit).FillLossGrid(GRD_AddLoss_EntranceExits)
		AddLossMgr.AddLossCategory(FittingLossItem.addlossCatEnum.addlossCatOther).FillLossGrid(GRD_AddLoss_Others)
		AddLossMgr.AddLossCategory(FittingLossItem.addlossCatEnum.addlossCatFlange).FillLossGrid(GRD_AddLoss_Flanges)

		' load favorites (valves & others only)
		AddLossMgr.AddLossCategory(FittingLossItem.addlossCatEnum.addlossCatValve).FillLossTypeCombo(CMB_ValveTypes, True)
		' Only the valve and other categories get a type combo here, and both receive True as the
		' second argument.
		AddLossMgr.AddLossCategory(FittingLossItem.addlossCatEnum.addlossCatOther).FillLossTypeCombo(CMB_OtherTypes, True)

		' Each box is only ever set to checked here, never cleared, so a box that is already
		' checked stays checked when its category has no selected favorite.
		If AddLossMgr.AddLossCategory(FittingLossItem.addlossCatEnum.addlossCatElbow).IsAFavoriteSelected Then CHK_ShowFavorites_Bend.Checked = True
		If AddLossMgr.AddLossCategory(FittingLossItem.addlossCatEnum.addlossCatValve).IsAFavoriteSelected Then CHK_ShowFavorites_Valve.Checked = True
		If AddLossMgr.AddLossCategory(FittingLossItem.addlossCatEnum.addlossCatChkValve).IsAFavoriteSelected Then CHK_ShowFavorites_CheckValve.Checked = True
		If AddLossMgr.AddLossCategory(FittingLossItem.addlossCatEnum.addlossCatOrifice).IsAFavoriteSelected Then CHK_ShowFavorites_Orifice.Checked = True
		If AddLossMgr.AddLossCategory(FittingLossItem.addlossCatEnum.addlossCatEntExit).IsAFavoriteSelected Then CHK_ShowFavorites_Entrance.Checked = True
		If AddLossMgr.AddLossCategory(FittingLossItem.addlossCatEnum.addlossCatOther).IsAFavoriteSelected Then CHK_ShowFavorites_Other.Checked = True
		If AddLossMgr.AddLossCategory(FittingLossItem.addlossCatEnum.addlossCatFlange).IsAFavoriteSelected Then CHK_ShowFavorites_Flange.Checked = True

	End Sub

	''' <summary>
	''' Rebuilds LST_Summary between BindStart and BindEnd, then shows LBL_PlusDynamicLosses only if
	''' a listed check valve, bend or valve comes from the Darby3K source.
	''' </summary>
	Private Sub LoadDataIntoSummary()
		If EXE_Mode Then On Error Resume Next

		Dim aCat As FittingLossItem.addlossCatEnum
		Dim itm As Integer, addlossID As Integer, TitleLine As String, qty As Integer, KperUnit As Single
		Dim frm_addlossID As FittingLossItem, hasDynamicK As Boolean = False

		With LST_Summary
			.BindStart()

			' Categories are walked in enum order from Elbow to Flange, so sections appear in that
			' order whatever the Select Case order below; the special category is added after the
			' loop.
			For aCat = FittingLossItem.addlossCatEnum.addlossCatElbow To FittingLossItem.addlossCatEnum.addlossCatFlange
				' mvarCatCount gates each section, so a category with a zero count gets no header
				' even if its grid has rows with quantities.
				If mvarCatCount(aCat) > 0 Then
					' A blank row keyed -1 separates sections, but none goes before the first
					' section, which is why the list count is checked.
					If .RENVEVIAList.Count > 0 Then .RENVEVIAListAdd("", -1)
					' The header key is the negated category value, which keeps it apart from
					' positive addloss IDs; for example, a category value of 2 gets key -2.
					.RENVEVIAListAdd(CommonStrings.ToUpperAFT(AddLossMgr.GetAddLossCatText(aCat, 0)),
					 -aCat)
					Select Case aCat

						Case FittingLossItem.addlossCatEnum.addlossCatChkValve
							' Row 0 is skipped, and a row is listed only if CInteger reads its
							' column 1 quantity as above zero.
							For itm = 1 To GRD_AddLoss_CheckValves.Rows - 1
								If CommonNumbers.CInteger(GRD_AddLoss_CheckValves.TextMatrix(itm, 1), False) > 0 Then
									If (GRD_AddLoss_CheckValves.RowData(itm).Substring(0, 1) = "i") Then
										' The addloss ID comes from RowData via
										' CommonStrings.RightX and is then used to look the item
										' up in AddLossMgr.AddLossItem.
										addlossID = CommonNumbers.CInteger(CommonStrings.RightX(GRD_AddLoss_CheckValves.RowData(itm), 1), False)
										TitleLine = AddLossMgr.AddLossItem(addlossID).GetDisplayName(2, True)
										' Dynamic-K items have no fixed K to show, so the K and
										' total columns both get the special output text, and the
										' quantity is copied as typed.
										If AddLossMgr.AddLossItem(addlossID).IsDynamicK Then
											TitleLine = TitleLine & vbTab & GetSpecialOutputText(GetSpecialOutputFlags(3, False))
											TitleLine = TitleLine & vbTab & GRD_AddLoss_CheckValves.TextMatrix(itm, 1)
											TitleLine = TitleLine & vbTab & GetSpecialOutputText(GetSpecialOutputFlags(3, False))
										Else
											' Column 2's cell data holds the row's total K, so
											' per-unit K is that total divided by the quantity;
											' for example, a total of 1.5 with quantity 3 gives
											' 0.50 per unit and 1.50 total.
											qty = CInt(GRD_AddLoss_CheckValves.TextMatrix(itm, 1))
											' The zero branch guards the division, although the
											' CInteger filter above already requires a positive
											' quantity.
											If qty > 0 Then
												KperUnit = GRD_AddLoss_CheckValves.Cell(CellPropertySettings.flexcpData, itm, 2) / qty
											Else
												KperUnit = 0
											End If
											TitleLine = TitleLine & vbTab & Format(KperUnit, "###0.00")
											TitleLine = TitleLine & vbTab & qty
											TitleLine = TitleLine & vbTab & Format(GRD_AddLoss_CheckValves.Cell(CellPropertySettings.flexcpData, itm, 2), "###0.00")
										End If
										' The four-space indent sets item lines under their
										' header, and the key is the addloss ID.
										.RENVEVIAListAdd("    " & TitleLine, addlossID)
										' Only the Darby3K source raises the dynamic-loss flag; a
										' dynamic-K item from another source does not raise it.
										If AddLossMgr.AddLossItem(addlossID).Source = FittingLossItem.addlossSourceEnum.addlossSourceDarby3K Then
											hasDynamicK = True
										End If ' darby3k
									End If ' is fitting
								End If ' cinteger
							Next
						' Same row logic as check valves, except the item is fetched once into
						' frm_addlossID for its display name, while the later tests fetch it again
						' from AddLossMgr.
						Case FittingLossItem.addlossCatEnum.addlossCatElbow
							For itm = 1 To GRD_AddLoss_Bends.Rows - 1
								If CommonNumbers.CInteger(GRD_AddLoss_Bends.TextMatrix(itm, 1), False) > 0 Then
									If (GRD_AddLoss_Bends.RowData(itm).Substring(0, 1) = "i") Then
										addlossID = CommonNumbers.CInteger(CommonStrings.RightX(GRD_AddLoss_Bends.RowData(itm), 1), False)

										frm_addlossID = AddLossMgr.AddLossItem(addlossID)
										TitleLine = frm_addlossID.GetDisplayName(2, True)

										If AddLossMgr.AddLossItem(addlossID).IsDynamicK Then
											TitleLine = TitleLine & vbTab & GetSpecialOutputText(GetSpecialOutputFlags(3, False))
											TitleLine = TitleLine & vbTab & GRD_AddLoss_Bends.TextMatrix(itm, 1)
											TitleLine = TitleLine & vbTab & GetSpecialOutputText(GetSpecialOutputFlags(3, False))
										Else
											qty = CInt(GRD_AddLoss_Bends.TextMatrix(itm, 1))
											If qty > 0 Then
												KperUnit = GRD_AddLoss_Bends.Cell(CellPropertySettings.flexcpData, itm, 2) / qty
											Else
												KperUnit = 0
											End If
											TitleLine = TitleLine & vbTab & Format(KperUnit, "###0.00")
											TitleLine = TitleLine & vbTab & qty
											TitleLine = TitleLine & vbTab & Format(GRD_AddLoss_Bends.Cell(CellPropertySettings.flexcpData, itm, 2), "###0.00")
										End If
										.RENVEVIAListAdd("    " & TitleLine, addlossID)
										If AddLossMgr.AddLossItem(addlossID).Source = FittingLossItem.addlossSourceEnum.addlossSourceDarby3K Then
											hasDynamicK = True
										End If ' darby3k
									End If ' fitting
								End If ' > 0
							Next

						' Entrance/exit rows use the same two layouts, but they never set
						' hasDynamicK.
						Case FittingLossItem.addlossCatEnum.addlossCatEntExit
							For itm = 1 To GRD_AddLoss_EntranceExits.Rows - 1
								If CommonNumbers.CInteger(GRD_AddLoss_EntranceExits.TextMatrix(itm, 1), False) > 0 Then
									If (GRD_AddLoss_EntranceExits.RowData(itm).Substring(0, 1) = "i") Then
										addlossID = CommonNumbers.CInteger(CommonStrings.RightX(GRD_AddLoss_EntranceExits.RowData(itm), 1), False)
										TitleLine = AddLossMgr.AddLossItem(addlossID).GetDisplayName(2, True)
										If AddLossMgr.AddLossItem(addlossID).IsDynamicK Then
											TitleLine = TitleLine & vbTab & GetSpecialOutputText(GetSpecialOutputFlags(3, False))
											TitleLine = TitleLine & vbTab & GRD_AddLoss_EntranceExits.TextMatrix(itm, 1)
											TitleLine = TitleLine & vbTab & GetSpecialOutputText(GetSpecialOutputFlags(3, False))
										Else
											qty = CInt(GRD_AddLoss_EntranceExits.TextMatrix(itm, 1))
											If qty > 0 Then
												KperUnit = GRD_AddLoss_EntranceExits.Cell(CellPropertySettings.flexcpData, itm, 2) / qty
											Else
												KperUnit = 0
											End If
											TitleLine = TitleLine & vbTab & Format(KperUnit, "###0.00")
											TitleLine = TitleLine & vbTab & qty
											TitleLine = TitleLine & vbTab & Format(GRD_AddLoss_EntranceExits.Cell(CellPropertySettings.flexcpData, itm, 2), "###0.00")
										End If
										.RENVEVIAListAdd("    " & TitleLine, addlossID)
									End If ' is fitting
								End If ' cinteger
							Next

						' Flange rows always use the special-text layout with the raw quantity;
						' column 2 is not read here and hasDynamicK is never set.
						Case FittingLossItem.addlossCatEnum.addlossCatFlange
							For itm = 1 To GRD_AddLoss_Flanges.Rows - 1
								If CommonNumbers.CInteger(GRD_AddLoss_Flanges.TextMatrix(itm, 1), False) > 0 Then
									If (GRD_AddLoss_Flanges.RowData(itm).Substring(0, 1) = "i") Then
										addlossID = CommonNumbers.CInteger(CommonStrings.RightX(GRD_AddLoss_Flanges.RowData(itm), 1), False)
										TitleLine = AddLossMgr.AddLossItem(addlossID).GetDisplayName(2, True)
										TitleLine = TitleLine & vbTab & GetSpecialOutputText(GetSpecialOutputFlags(3, False))
										TitleLine = TitleLine & vbTab & GRD_AddLoss_Flanges.TextMatrix(itm, 1)
										TitleLine = TitleLine & vbTab & GetSpecialOutputText(GetSpecialOutputFlags(3, False))
										.RENVEVIAListAdd("    " & TitleLine, addlossID)
									End If ' is fitting
								End If ' cinteger
							Next


						' Orifices mirror the entrance/exit handling, including leaving
						' hasDynamicK untouched.
						Case FittingLossItem.addlossCatEnum.addlossCatOrifice
							For itm = 1 To GRD_AddLoss_Orifices.Rows - 1
								If CommonNumbers.CInteger(GRD_AddLoss_Orifices.TextMatrix(itm, 1), False) > 0 Then
									If (GRD_AddLoss_Orifices.RowData(itm).Substring(0, 1) = "i") Then
										addlossID = CommonNumbers.CInteger(CommonStrings.RightX(GRD_AddLoss_Orifices.RowData(itm), 1), False)
										TitleLine = AddLossMgr.AddLossItem(addlossID).GetDisplayName(2, True)
										If AddLossMgr.AddLossItem(addlossID).IsDynamicK Then
											TitleLine = TitleLine & vbTab & GetSpecialOutputText(GetSpecialOutputFlags(3, False))
											TitleLine = TitleLine & vbTab & GRD_AddLoss_Orifices.TextMatrix(itm, 1)
											TitleLine = TitleLine & vbTab & GetSpecialOutputText(GetSpecialOutputFlags(3, False))
										Else
											qty = CInt(GRD_AddLoss_Orifices.TextMatrix(itm, 1))
											If qty > 0 Then
												KperUnit = GRD_AddLoss_Orifices.Cell(CellPropertySettings.flexcpData, itm, 2) / qty
											Else
												KperUnit = 0
											End If
											TitleLine = TitleLine & vbTab & Format(KperUnit, "###0.00")
											TitleLine = TitleLine & vbTab & qty
											TitleLine = TitleLine & vbTab & Format(GRD_AddLoss_Orifices.Cell(CellPropertySettings.flexcpData, itm, 2), "###0.00")
										End If
										.RENVEVIAListAdd("    " & TitleLine, addlossID)
									End If ' is fitting
								End If ' cinteger
							Next

						Case FittingLossItem.addlossCatEnum.addlossCatOther
							For itm = 1 To GRD_AddLoss_Others.Rows - 1
								If CommonNumbers.CInteger(GRD_AddLoss_Others.TextMatrix(itm, 1), False) > 0 Then
									If (GRD_AddLoss_Others.RowData(itm).Substring(0, 1) = "i") Then
										addlossID = CommonNumbers.CInteger(CommonStrings.RightX(GRD_AddLoss_Others.RowData(itm), 1), False)

										frm_addlossID = AddLossMgr.AddLossItem(addlossID)
										TitleLine = frm_addlossID.GetDisplayName(2, True)

										If AddLossMgr.AddLossItem(addlossID).IsDynamicK Then
											TitleLine = TitleLine & vbTab & GetSpecialOutputText(GetSpecialOutputFlags(3, False))
											TitleLine = TitleLine & vbTab & GRD_AddLoss_Others.TextMatrix(itm, 1)
											TitleLine = TitleLine & vbTab & GetSpecialOutputText(GetSpecialOutputFlags(3, False))
										Else
											' An item in the Others grid whose own Category is
											' Flange gets the flange layout even when its K is not
											' dynamic.
											If AddLossMgr.AddLossItem(addlossID).Category = FittingLossItem.addlossCatEnum.addlossCatFlange Then
												TitleLine = TitleLine & vbTab & GetSpecialOutputText(GetSpecialOutputFlags(3, False))
												TitleLine = TitleLine & vbTab & GRD_AddLoss_Others.TextMatrix(itm, 1)
												TitleLine = TitleLine & vbTab & GetSpecialOutputText(GetSpecialOutputFlags(3, False))
											Else
												qty = CInt(GRD_AddLoss_Others.TextMatrix(itm, 1))
												If qty > 0 Then
													KperUnit = GRD_AddLoss_Others.Cell(CellPropertySettings.flexcpData, itm, 2) / qty
												Else
													KperUnit = 0
												End If
												TitleLine = TitleLine & vbTab & Format(KperUnit, "###0.00")
												TitleLine = TitleLine & vbTab & qty
												TitleLine = TitleLine & vbTab & Format(GRD_AddLoss_Others.Cell(CellPropertySettings.flexcpData, itm, 2), "###0.00")
											End If
										End If
										.RENVEVIAListAdd("    " & TitleLine, addlossID)

									End If ' is fitting
								End If ' cinteger
							Next

						' Valves match bends: the display name comes through frm_addlossID, and
						' the Darby3K check can set hasDynamicK.
						Case FittingLossItem.addlossCatEnum.addlossCatValve
							For itm = 1 To GRD_AddLoss_Valves.Rows - 1
								If CommonNumbers.CInteger(GRD_AddLoss_Valves.TextMatrix(itm, 1), False) > 0 Then
									If (GRD_AddLoss_Valves.RowData(itm).Substring(0, 1) = "i") Then
										addlossID = CommonNumbers.CInteger(CommonStrings.RightX(GRD_AddLoss_Valves.RowData(itm), 1), False)

										frm_addlossID = AddLossMgr.AddLossItem(addlossID)
										TitleLine = frm_addlossID.GetDisplayName(2, True)

										If AddLossMgr.AddLossItem(addlossID).IsDynamicK Then
											TitleLine = TitleLine & vbTab & GetSpecialOutputText(GetSpecialOutputFlags(3, False))
											TitleLine = TitleLine & vbTab & GRD_AddLoss_Valves.TextMatrix(itm, 1)
											TitleLine = TitleLine & vbTab & GetSpecialOutputText(GetSpecialOutputFlags(3, False))
										Else
											qty = CInt(GRD_AddLoss_Valves.TextMatrix(itm, 1))
											If qty > 0 Then
												KperUnit = GRD_AddLoss_Valves.Cell(CellPropertySettings.flexcpData, itm, 2) / qty
											Else
												KperUnit = 0
											End If
											TitleLine = TitleLine & vbTab & Format(KperUnit, "###0.00")
											TitleLine = TitleLine & vbTab & qty
											TitleLine = TitleLine & vbTab & Format(GRD_AddLoss_Valves.Cell(CellPropertySettings.flexcpData, itm, 2), "###0.00")
										End If
										.RENVEVIAListAdd("    " & TitleLine, addlossID)
										If AddLossMgr.AddLossItem(addlossID).Source = FittingLossItem.addlossSourceEnum.addlossSourceDarby3K Then
											hasDynamicK = True
										End If ' darby3k

									End If ' is fitting
								End If ' cinteger
							Next
					End Select
				End If
			Next aCat

			' Add the special pipe losses
			If mvarCatCount(FittingLossItem.addlossCatEnum.addlossCatSpecial) > 0 Then
				' Special pipe losses get their own section, separated and headed like the others,
				' but the header is keyed by ACStartTag, and its text comes from GetAddLossCatText
				' with 1 where the loop passes 0.
				If .RENVEVIAList.Count > 0 Then .RENVEVIAListAdd("", -1)
				.RENVEVIAListAdd(CommonStrings.ToUpperAFT(AddLossMgr.GetAddLossCatText(FittingLossItem.addlossCatEnum.addlossCatSpecial, 1)),
				 ACStartTag)
				' Every entry of LST_PipeLosses is listed with no quantity filter, and the keys
				' run ACStartTag+1, ACStartTag+2 and so on by position.
				For itm = 0 To LST_PipeLosses.Items.Count - 1
					qty = GetQuantity(LST_PipeLosses, itm)
					' Despite its name, KperUnit holds the entry's total K here, which is K times
					' quantity; for example, K 0.25 with quantity 4 gives 1.00.
					KperUnit = Get_K(LST_PipeLosses, itm) * qty
					' Special lines carry only a name and one formatted value, unlike the
					' four-column fitting lines above.
					TitleLine = LST_PipeLosses.RENVEVIAList(itm).Name & vbTab & Format(KperUnit, "###0.00")
					.RENVEVIAListAdd("    " & TitleLine, ACStartTag + itm + 1)
				Next
			End If

			' BindEnd closes the batch that BindStart opened, after every section has been added.
			.BindEnd()
		End With

		' The label is set from the flag even when it is false, so it hides again when a rebuild
		' lists no Darby3K items.
		LBL_PlusDynamicLosses.Visible = hasDynamicK
		' Tab stops are reapplied after the list is refilled, because every summary line separates
		' its columns with vbTab.
		SetListTabs()

	End Sub


End Class
