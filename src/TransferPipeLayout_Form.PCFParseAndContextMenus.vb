' Reads the selected import files into a new PCFObjects collection, fills the object grid with one
' row per object, and builds the grid's select and convert menus. ParseFile saves per-row type
' overrides and check marks before re-reading the same file, then restores them by row index after
' the grid is refilled. It then rebuilds the menus, runs the import, and redraws the diagram. Menu
' entries go to MenuClick and MenuClickChange, and SetContextMenuDropdownDirection opens submenus
' to the left when they would run off the right edge of the screen.
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class TransferPipeLayout_Form
    Inherits System.Windows.Forms.Form

#Region "Class Variables"

#End Region

#Region "Controls"
    ''' <summary>
    ''' Split button whose drop-down is set to cmSelect in SetupContextMenus; ParseFile enables it
    ''' only while at least one file is selected.
    ''' </summary>
    Friend WithEvents RenveviaButtonSplit1 As CodeBase.AFTButtonSplit
#End Region

#Region "PCF File Handling"
    ''' <summary>
    ''' Rebuilds everything from SelectedFiles in a fixed order: read and process objects, fill the
    ''' grid, restore saved state, rebuild menus, then (outside the Try) load the
    ''' upstream/downstream tree, call Import(False), add labels, zoom, and show and filter the
    ''' objects. A failure during reading stops the method before the import and drawing steps.
    ''' </summary>
    Sub ParseFile()
        TempObjectsClear()

        ' Stays Nothing when more than one file is selected, so the CNF and EPA readers then
        ' receive Nothing; the PCF constructor takes the whole SelectedFiles list instead.
        Dim FileName As String = Nothing

        'Disable buttons as needed
        If SelectedFiles Is Nothing OrElse SelectedFiles.Count = 0 Then
            btn_Import.Enabled = False
            RenveviaButtonSplit1.Enabled = False
            btnSelectInvert.Enabled = False
            btnSelectNone.Enabled = False
            grdPCFObjects.Rows = 1
            BTN_EditPipeSpecs.Enabled = False
            btn_Materials.Enabled = False
            BTN_UpstreamDownstream.Enabled = False

            TempObjectsClear()
            Exit Sub

        Else
            ' Cleared on every parse, so saved state survives only a re-read of the same file.
            SavedChanges.Clear()
            SavedSelected.Clear()

            If SelectedFiles.Count = 1 Then
                FileName = SelectedFiles(0)
            End If

            ' VB string equality treats Nothing as an empty string, so two multi-file parses in a
            ' row also count as the same file. Saved state is keyed by grid row index, which
            ' assumes the re-read produces the same row order.
            If LastFile = FileName Then
                'Same File being read in
                For Idx As Integer = 1 To grdPCFObjects.Rows - 1
                    Dim PCFObj As PCFObject = CType(grdPCFObjects.RowData(Idx), PCFObject)
                    ' A value of -1 means no override, so only rows the user converted are
                    ' remembered.
                    If PCFObj.PCFObjectTypeOverride <> CType(-1, JunctionTypeEnum) Then
                        SavedChanges.Add(Idx, PCFObj.PCFObjectTypeOverride)
                    End If
                    If grdPCFObjects.GetCellCheck(Idx, 0) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        SavedSelected.Add(Idx)
                    End If
                Next
            End If
        End If

        LastFile = FileName

        'Enable buttons
        btn_Import.Enabled = True
        RenveviaButtonSplit1.Enabled = True
        btnSelectInvert.Enabled = True
        btnSelectNone.Enabled = True
        BTN_EditPipeSpecs.Enabled = True
        btn_Materials.Enabled = True
        BTN_UpstreamDownstream.Enabled = True

        Try
            'Parse File
            Me.Cursor = Cursors.WaitCursor
            ' GIS builds the collection with the EPA usage value and calls no reader. For PCF, the
            ' Edit Pipe Specs button is turned off when the files supplied no piping specs.
            Select Case FormUsage
                Case FormUsageEnum.FormUsageENumCNF
                    PCFObjs = New PCFObjects(FormUsageEnum.FormUsageENumCNF)
                    ReadCNFFile(FileName)
                Case FormUsageEnum.FormUsageENumPCF
                    PCFObjs = New PCFObjects(FormUsageEnum.FormUsageENumPCF, SelectedFiles)
                    If PCFObjs.PipingSpecs.Keys.Count = 0 Then
                        BTN_EditPipeSpecs.Enabled = False
                    End If
                Case FormUsageEnum.FormUsageENumEPA
                    PCFObjs = New PCFObjects(FormUsageEnum.FormUsageENumEPA)
                    ReadEPAFile(FileName)
                Case FormUsageEnum.FormUsageENumGIS
                    PCFObjs = New PCFObjects(FormUsageEnum.FormUsageENumEPA)
            End Select
            ' These flags are set after the readers run but before the geometry steps below.
            PCFObjs.ImportBendsAsPipes = chk_ImportBendsAsPipes.Checked
            PCFObjs.IgnoreFittingLengths = chkIgnoreFittingLengths.Checked

            ' CNF and PCF data get 3D lengths, Cartesian points and cleanup of extra and empty
            ' pipes; EPA and GIS get only 2D lengths.
            If FormUsage = FormUsageEnum.FormUsageENumCNF = True Or FormUsage = FormUsageEnum.FormUsageENumPCF = True Then
                PCFObjs.MakeExtraPipes()
                PCFObjs.Make3DPipeLengths()
                PCFObjs.MakeCartesianPoints()
                PCFObjs.RemoveNothingPipes()
            Else
                PCFObjs.Make2DPipeLengths()
            End If
            ' A scale of -1 asks for an automatic scale, and the scale actually used is written
            ' back to txtScale later. A blank or non-numeric entry gives Val = 0, which falls back
            ' to 100.
            If chkAutoScale.Checked = True Then
                PCFObjs.CalcScaleNumber = -1.0!
            Else
                If Val(txtScale.Text) <= 0 Then
                    PCFObjs.CalcScaleNumber = 100.0!
                Else
                    PCFObjs.CalcScaleNumber = CSng(Val(txtScale.Text))
                End If
            End If

            Dim UnitString As String = Nothing
            Dim DiameterString As String = Nothing
            ' EPA units come from the EPA options (feet/inches or meters/mm); other usages use the
            ' units reported by the parsed collection.
            If FormUsage = FormUsageEnum.FormUsageENumEPA Then
                Dim UnitType As EPA_UnitType = EPA_GetUnitType(EPA.EPAInfo.options.Units)
                If UnitType = EPA_UnitType.Imperial Then
                    UnitString = "feet"
                    DiameterString = "inches"
                Else
                    UnitString = "meters"
                    DiameterString = "mm"
                End If
            Else
                UnitString = PCFObjs.CoordUnits
                DiameterString = PCFObjs.BoreUnits
            End If

            ' The combo boxes are set to the file's units only while NeedToLoadInitialUnits is
            ' true. It is cleared only after a PCF parse, so other usages reset the units on every
            ' parse.
            If NeedToLoadInitialUnits Then
                CMB_ImportLengthUnits.SelectedIndex = Find_ComboBox_ListIndex(CMB_ImportLengthUnits, UnitString, False, False)
                CMB_ImportDiameterUnits.SelectedIndex = Find_ComboBox_ListIndex(CMB_ImportDiameterUnits, DiameterString, False, False)
                CMB_ImportLengthUnits.Enabled = True
                CMB_ImportDiameterUnits.Enabled = True
                lblSmallestPipeLengthUnits.Visible = True
                lblSmallestPipeDiameterUnits.Visible = True
            End If
            ' The minimum values are typed in the combo's display units and converted to the
            ' file's units through feet. For example, if the conversions return 1 for "feet" and
            ' 12 for "inches", an entry of 2 feet becomes a limit of 24 in an inch-based file.
            PCFObjs.CalcSmallestPipeLengthOverride = CSng((Val(txtSmallestPipeLength.Text)) * Convert_To_Feet(CMB_ImportLengthUnits.Text) * Convert_From_Feet(UnitString))
            PCFObjs.CalcSmallestPipeDiameterOverride = CSng(Val(txtSmallestPipeDiameter.Text) * Convert_To_Feet(CMB_ImportDiameterUnits.Text) * Convert_From_Feet(DiameterString))

            ' Bounds are calculated before the short pipes are removed.
            PCFObjs.BoundsCalculate2D()
            If FormUsage <> FormUsageEnum.FormUsageENumEPA Then
                ' RemoveShortPipes runs again after the optional combine step; EPA data skips both
                ' passes.
                PCFObjs.RemoveShortPipes()
            End If

            'Show Reading information
            txtMinPipe.Text = CStr(PCFObjs.CalcPipeLengthMin * Convert_To_Feet(UnitString) * Convert_From_Feet(CMB_ImportLengthUnits.Text))
            ' Converts the file-unit minimum and maximum back to display units, the reverse of the
            ' conversion used for the thresholds.
            txtMaxPipe.Text = CStr(PCFObjs.CalcPipeLengthMax * Convert_To_Feet(UnitString) * Convert_From_Feet(CMB_ImportLengthUnits.Text))
            txtIgnoredPipeCount.Text = CStr(PCFObjs.CalcIgnoredPipeCount)
            ' Replaces the -1 automatic request with the number that was actually calculated.
            txtScale.Text = FormatNumber(PCFObjs.CalcScaleNumber, 2)
            lblMinMaxPipeUnits.Text = CMB_ImportLengthUnits.Text
            lblSmallestPipeLengthUnits.Text = CMB_ImportLengthUnits.Text
            lblSmallestPipeDiameterUnits.Text = CMB_ImportDiameterUnits.Text
            ' Pipes are combined only for non-EPA usages, and only when the box is checked.
            If chkCombinePipes.Checked = True Then
                If FormUsage = FormUsageEnum.FormUsageENumEPA Then
                    'Do Nothing
                Else
                    PCFObjs.MakeCombinedPipes()
                End If
            End If
            If FormUsage <> FormUsageEnum.FormUsageENumEPA Then
                PCFObjs.RemoveShortPipes()
            End If
            ' Indexing runs after all removals and merges, so the indexes match the final
            ' collection and the grid rows built next.
            PCFObjs.IndexObjects(FormUsage)

            TempGrp.Label.Location = New PointF(64, 64)

            'Setup Spread
            grdPCFObjects.Rows = PCFObjs.Count + 1

            ' Row N (starting at 1) holds the Nth object in RowData; row 0 is the header. Columns
            ' are: 0 check box, 1 number, 2 source type (or "Generated " plus the translated type
            ' when none was given), 3 current type, 4 points, 5 nodes.
            Dim Counter As Integer = 1
            For Each PCFObj As PCFObject In PCFObjs
                grdPCFObjects.Cell(CellPropertySettings.flexcpChecked, Counter, 0) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked

                grdPCFObjects.Cell(CellPropertySettings.flexcpText, Counter, 1) = Counter
                If PCFObj.PCFOriginalType = "" Then
                    grdPCFObjects.Cell(CellPropertySettings.flexcpText, Counter, 2) = "Generated " & TranslatePCFObjectType(PCFObj.PCFObjectType, -1)
                Else
                    grdPCFObjects.Cell(CellPropertySettings.flexcpText, Counter, 2) = PCFObj.PCFOriginalType
                End If

                ' Bends imported as pipes show the None-type label. EPA rows pass their junction
                ' type to the translation, and CNF zero-length connectors overwrite the label
                ' below.
                If chk_ImportBendsAsPipes.Checked = True And PCFObj.PCFObjectType = PCFObjectTypeEnum.Bend Then
                    grdPCFObjects.Cell(CellPropertySettings.flexcpText, Counter, 3) = TranslatePCFObjectType(PCFObjectTypeEnum.None, -1)
                ElseIf (FormUsage = FormUsageEnum.FormUsageENumEPA) And (PCFObj.EPAJct IsNot Nothing) Then
                    grdPCFObjects.Cell(CellPropertySettings.flexcpText, Counter, 3) = TranslatePCFObjectType(PCFObj.PCFObjectType, PCFObj.EPAJct.Type)
                Else
                    grdPCFObjects.Cell(CellPropertySettings.flexcpText, Counter, 3) = TranslatePCFObjectType(PCFObj.PCFObjectType, -1)
                End If

                If (FormUsage = FormUsageEnum.FormUsageENumCNF) Then
                    If PCFObj.PropPipeIsZLC = True Then
                        grdPCFObjects.Cell(CellPropertySettings.flexcpText, Counter, 3) = "Pipe (Zero-Length Connector)"
                    End If
                End If

                ' Pipes show "from-to" node numbers; other objects show only their from node.
                If PCFObj.PCFObjectType = PCFObjectTypeEnum.Pipe Then
                    grdPCFObjects.Cell(CellPropertySettings.flexcpText, Counter, 5) = CStr(PCFObj.PCFFromNode) & "-" & CStr(PCFObj.PCFToNode)
                Else
                    grdPCFObjects.Cell(CellPropertySettings.flexcpText, Counter, 5) = PCFObj.PCFFromNode
                End If

                grdPCFObjects.Cell(CellPropertySettings.flexcpText, Counter, 4) = PCFObj.PCFGetPoints()

                grdPCFObjects.RowData(Counter) = PCFObj
                Counter += 1
            Next

            ' Restores check marks by row index, skipping indexes beyond the new row count.
            For Each Idx As Integer In SavedSelected
                If Idx <= grdPCFObjects.Rows - 1 Then grdPCFObjects.SetCellCheck(Idx, 0, C1.Win.C1FlexGrid.CheckEnum.Checked)
            Next

            ' Restores each saved override onto the object in the same row and relabels column 3.
            ' Values not listed are labeled "Branch".
            For Each Idx As Integer In SavedChanges.Keys
                If Idx > grdPCFObjects.Rows - 1 Then Continue For
                Dim PCFObj As PCFObject = CType(grdPCFObjects.RowData(Idx), PCFObject)
                PCFObj.PCFObjectTypeOverride = SavedChanges.Item(Idx)
                Dim Changed As String = ""
                Select Case PCFObj.PCFObjectTypeOverride
                    Case GlobalDeclarations.JunctionTypeEnum.ELBOW
                        Changed = "Elbow"
                    Case GlobalDeclarations.JunctionTypeEnum.BRANCH
                        Changed = "Branch"
                    Case GlobalDeclarations.JunctionTypeEnum.CHECK_VALVE
                        Changed = "Check Valve"
                    Case GlobalDeclarations.JunctionTypeEnum.CONTROL_VALVE
                        Changed = "Control Valve"
                    Case GlobalDeclarations.JunctionTypeEnum.DEAD_END
                        Changed = "Dead End"
                    Case GlobalDeclarations.JunctionTypeEnum.GENCOMP
                        Changed = "General Component"
                    Case GlobalDeclarations.JunctionTypeEnum.HEAT_EXCH
                        Changed = "Heat Exchanger"
                    Case GlobalDeclarations.JunctionTypeEnum.ORIFICE
                        Changed = "Orifice"
                    Case GlobalDeclarations.JunctionTypeEnum.PUMP
                        Changed = "Pump"
                    Case GlobalDeclarations.JunctionTypeEnum.AREA_CHANGE
                        Changed = "Area Change"
                    Case GlobalDeclarations.JunctionTypeEnum.SPRAY
                        Changed = "Spray"
                    Case GlobalDeclarations.JunctionTypeEnum.TANK
                        Changed = "Tank"
                    Case GlobalDeclarations.JunctionTypeEnum.TEE_AND_WYE
                        Changed = "Tee"
                    Case GlobalDeclarations.JunctionTypeEnum.VALVE
                        Changed = "Valve"
                    Case GlobalDeclarations.JunctionTypeEnum.RELIEF_VALVE
                        Changed = "Relief Valve"
                    Case GlobalDeclarations.JunctionTypeEnum.VENTURI
                        Changed = "Venturi"
                    Case "999"
                        Changed = "None"
                    Case Else
                        Changed = "Branch"
                End Select
                grdPCFObjects.Cell(CellPropertySettings.flexcpText, Idx, 3) = Changed
            Next
            SetupContextMenus()

            ' Makes the first visible data row the current row.
            For Idx As Integer = 1 To grdPCFObjects.Rows - 1
                If grdPCFObjects.RowIsVisible(Idx) Then
                    grdPCFObjects.Row = Idx
                    Exit For
                End If
            Next

        Catch ex As Exception
            ' Reports the error and returns before the upstream/downstream, import and zoom steps;
            ' Finally still restores the cursor.
            ShowMessage(ex, Me, "")
            Exit Sub
        Finally
            Me.Cursor = Cursors.Default
        End Try

        ' The upstream/downstream tree is filled only for PCF usage, before Import(False); its
        ' junction labels are added after the import.
        If FormUsage = FormUsageEnum.FormUsageENumPCF Then
            LoadPipesIntoUpstreamDownStream()
            TreeList_Pipes.ClearSelection()
        End If

        Import(False)

        If FormUsage = FormUsageEnum.FormUsageENumPCF Then
            LoadJunctionLabelsIntoUpstreamDownstream()
            NeedToLoadInitialUnits = False
        End If
        ' Zooms to fit, then divides the scale by 1.1 to leave a margin (a fit scale of 1.1
        ' becomes 1.0). The CAESAR properties button is enabled only on this path.
        If chkAutoZoom.Checked = True Then
            'Zoom into fit the diagram
            FORMMenus.DoZoom("Fit", FORMWorkspace.DiagramWS)
            FORMWorkspace.DiagramWS.DocScale = CSng(FORMWorkspace.DiagramWS.DocScale / 1.1)
            FORMWorkspace.DiagramWS.ScrollRectangleToVisible(New RectangleF(Origin.X, Origin.Y, 100, 100))
            btn_CaesarProperties.Enabled = True
        End If

        ShowObjects()
        grdPCFObjectsFilterObjectsWithPoints(True)
    End Sub
#End Region

#Region "Grid Context Menu"
    ''' <summary>
    ''' Builds two menus from the visible grid rows, skipping None-type objects and blank source
    ''' types. cmSelect gets "ALL", a separator, then each distinct trimmed source type in sorted
    ''' order. cmGrd gets one "Convert &lt;type&gt;s to" submenu per type, plus a separator and a
    ''' "Convert Selected Objects to" entry.
    ''' </summary>
    Sub SetupContextMenus()
        cmSelect.Items.Clear()

        'Get Candidates For Select Menu
        Dim MeDict As New SortedDictionary(Of String, String)
        Dim mpt As String = ""
        cmSelect.Items.Add("ALL", Nothing, AddressOf MenuClick)
        cmSelect.Items.Add("-")
        For Rw As Integer = 1 To grdPCFObjects.Rows - 1
            If grdPCFObjects.RowHidden(Rw) Then Continue For
            Dim PCFObj As PCFObject = CType(grdPCFObjects.RowData(Rw), PCFObject)
            mpt = PCFObj.PCFOriginalType
            If (PCFObj.PCFObjectType <> PCFObjectTypeEnum.None) Then
                If mpt.Trim <> "" Then
                    If MeDict.ContainsKey(mpt.Trim) Then
                        'Do Nothing
                    Else
                        MeDict.Add(mpt.Trim, mpt.Trim)
                    End If
                End If
            End If
        Next
        For Each mpt In MeDict.Keys
            cmSelect.Items.Add(mpt, Nothing, AddressOf MenuClick)
        Next
        RenveviaButtonSplit1.SplitMenuStrip = cmSelect

        'Clear old context menu items
        For Idx As Integer = cmGrd.Items.Count - 1 To 4 Step -1
            cmGrd.Items.RemoveAt(Idx)
        Next

        'Set opening direction
        RemoveHandler CType(cmGrd.Items(0), ToolStripMenuItem).DropDownOpening, AddressOf SetContextMenuDropdownDirection
        AddHandler CType(cmGrd.Items(0), ToolStripMenuItem).DropDownOpening, AddressOf SetContextMenuDropdownDirection

        'Get Candidates For Convert Context Menu
        MeDict.Clear()
        mpt = ""
        For Rw As Integer = 1 To grdPCFObjects.Rows - 1
            If grdPCFObjects.RowHidden(Rw) Then Continue For
            Dim PCFObj As PCFObject = CType(grdPCFObjects.RowData(Rw), PCFObject)
            mpt = PCFObj.PCFOriginalType
            If (PCFObj.PCFObjectType <> PCFObjectTypeEnum.None) Then
                If mpt.Trim <> "" Then
                    If MeDict.ContainsKey(mpt.Trim) Then
                        'Do Nothing
                    Else
                        ' The key is the trimmed type name and the value is the menu caption. For
                        ' example, "PIPE" gives the caption "Convert PIPEs to ".
                        MeDict.Add(mpt.Trim, "Convert " & mpt.Trim & "s to ")
                    End If
                End If
            End If
        Next
        ' "x" and "xx" go into the same sorted dictionary, so the separator and the
        ' selected-objects entry appear in sorted key order among the type names, not always last.
        MeDict.Add("x", "-")
        MeDict.Add("xx", "Convert Selected Objects to")
        For Each mpt In MeDict.Keys
            If MeDict.Item(mpt) = "-" Then
                cmGrd.Items.Add(MeDict.Item(mpt))
            Else
                Dim tt As ToolStripMenuItem = CType(cmGrd.Items.Add(MeDict.Item(mpt)), ToolStripMenuItem)

                'Set opening direction
                AddHandler tt.DropDownOpening, AddressOf SetContextMenuDropdownDirection

                tt.DropDownItems.Add("None", Nothing, AddressOf MenuClickChange)
                ' Pipe-like types offer only None and Pipe. The selected-objects entry ("xx")
                ' offers Pipe plus every junction type. Other types offer None and the junction
                ' types without Pipe.
                If mpt = "Element" Or mpt = "PIPE" Or mpt = "Generated Pipe" Then
                    tt.DropDownItems.Add("Pipe", Nothing, AddressOf MenuClickChange)
                Else
                    If mpt = "xx" Then
                        tt.DropDownItems.Add("Pipe", Nothing, AddressOf MenuClickChange)
                    End If
                    tt.DropDownItems.Add("Area Change", Nothing, AddressOf MenuClickChange)
                    tt.DropDownItems.Add("Bend", Nothing, AddressOf MenuClickChange)
                    tt.DropDownItems.Add("Branch", Nothing, AddressOf MenuClickChange)
                    tt.DropDownItems.Add("Check Valve", Nothing, AddressOf MenuClickChange)
                    tt.DropDownItems.Add("Control Valve", Nothing, AddressOf MenuClickChange)
                    tt.DropDownItems.Add("Dead End", Nothing, AddressOf MenuClickChange)
                    tt.DropDownItems.Add("General Component", Nothing, AddressOf MenuClickChange)
                    ' Heat Exchanger is left out when CurrentAppNumber is 9.
                    If CurrentAppNumber <> 9 Then  'Hide from Scout
                        tt.DropDownItems.Add("Heat Exchanger", Nothing, AddressOf MenuClickChange)
                    End If
                    tt.DropDownItems.Add("Orifice", Nothing, AddressOf MenuClickChange)
                    tt.DropDownItems.Add("Pump", Nothing, AddressOf MenuClickChange)
                    tt.DropDownItems.Add("Spray", Nothing, AddressOf MenuClickChange)
                    tt.DropDownItems.Add("Tank", Nothing, AddressOf MenuClickChange)
                    tt.DropDownItems.Add("Tee", Nothing, AddressOf MenuClickChange)
                    tt.DropDownItems.Add("Valve", Nothing, AddressOf MenuClickChange)
                    tt.DropDownItems.Add("Venturi", Nothing, AddressOf MenuClickChange)
                End If
                ' Each choice is tagged with its dictionary key, so MenuClickChange receives the
                ' type name, or "xx" for selected objects.
                For Each m As ToolStripMenuItem In tt.DropDownItems
                    m.Tag = mpt
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Finds where the submenu's right edge would land: the item's right edge in screen
    ''' coordinates, plus the drop-down width, plus a 10-pixel margin. For example, an item ending
    ''' at x 1700 with a 250-pixel drop-down reaches 1960; on a 1920-wide screen the submenu opens
    ''' to the left.
    ''' </summary>
    Private Sub SetContextMenuDropdownDirection(sender As Object, e As EventArgs)
        Dim tt As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        ' Items without submenus are left unchanged.
        If tt.HasDropDownItems = False Then Exit Sub

        Dim ttBounds As Rectangle = tt.Bounds
        Dim ddEndPoint As Integer = tt.Owner.PointToScreen(New Point(ttBounds.Right, ttBounds.Top)).X + tt.DropDown.Width + 10
        ttBounds = tt.Bounds
        ' Uses the screen that contains the item, so the check works on multi-monitor setups.
        Dim sBounds As Rectangle = Screen.FromPoint(tt.Owner.PointToScreen(ttBounds.Location)).Bounds

        If ddEndPoint > sBounds.Right Then
            tt.DropDownDirection = ToolStripDropDownDirection.Left
        Else
            tt.DropDownDirection = ToolStripDropDownDirection.Right
        End If
    End Sub

#End Region

End Class
