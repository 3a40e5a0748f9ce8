' Builds the form's import preview and commits imported PCF, CNF, GIS or EPA objects as workspace
' pipes and bends. Grid row changes drive the property list and decide whether the type column can
' be edited and which combo list it offers. PlacePipe either draws a temporary preview through
' AddPreviewPipe or, when committing, grows PipeObj, converts units, applies bend losses, material
' or spec data and naming, and adds the link to the diagram. Preview pipes and junctions share
' TempObjects, keyed by PCFUniqueIndex, and their selection events sync the grid row (index + 1)
' and the pipe tree. The bend helpers fill in a missing bend angle or radius from the chord
' between the start and end points, and round R/D.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.IO
Imports System.Numerics
Imports C1.Win.C1FlexGrid.Classic
Imports Northwoods.Go
Imports C1.Win.C1FlexGrid
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.XtraTreeList

Partial Friend Class TransferPipeLayout_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Refreshes the property list for the current grid row, then decides whether column 3 (the
    ''' type column) may be edited and which choices it offers.
    ''' </summary>
    Private Sub grdPCFObjects_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPCFObjects.RowColChange
        lstProperties.Items.Clear()
        ' Row 0 is the header row, so nothing beyond clearing the list happens there.
        If grdPCFObjects.Row > 0 Then
            Dim PCFObj As PCFObject = grdPCFObjects.RowData(grdPCFObjects.Row)
            If PCFObj Is Nothing Then Exit Sub
            ' Hidden rows keep an empty property list, but the column 3 editing rules below still
            ' apply to them.
            If grdPCFObjects.RowHidden(grdPCFObjects.Row) = False Then
                For Each str As String In PCFObj.ToString(chkAdvanced.Checked).Split(vbCrLf)
                    lstProperties.Items.Add(str)
                Next
            End If

            'Set the combo options for the type cell in the grid
            Dim S As String = "None|Area Change|Assigned Pressure|Bend|Branch|Check Valve|Control Valve|Dead End|General Component|Heat Exchanger|Orifice|Pump|Relief Valve|Spray|Tank|Tee|Valve|Venturi"
            ' App number "9" swaps Heat Exchanger for Turbine and adds Weir, so each app gets a
            ' different set of choices.
            If CurrentAppNumber = "9" Then S = "None|Area Change|Assigned Pressure|Bend|Branch|Check Valve|Control Valve|Dead End|General Component|Orifice|Pump|Relief Valve|Spray|Tank|Tee|Turbine|Valve|Venturi|Weir"

            ' Editing is turned on only while column 3 is the current column. Any other column
            ' locks it again, so the setting never carries over to another column.
            If grdPCFObjects.Col = 3 Then
                Dim IsPcfPipe As Boolean = False
                Dim IsUserSet As Boolean = False
                'Restricts them from changing the category of a pipe or bend connector
                If PCFObj.PCFObjectType = PCFObjectTypeEnum.None Then
                    IsPcfPipe = True
                End If
                'Makes force reimporting pipes, re-importing bend connectors optional
                If PCFObj.PCFOriginalType = "BEND" And chk_ImportBendsAsPipes.Checked Then
                    IsPcfPipe = True
                End If
                'Occurs if the user changes the drop down, which overrides most of the automatic assignment logic
                If PCFObj.PCFObjectTypeOverride <> GlobalDeclarations.JunctionTypeEnum.None Then
                    IsUserSet = True
                End If

                ' Pipes, and bends that are imported as pipes, keep their category locked.
                ' IsUserSet is computed but does not change which branch runs.
                If IsPcfPipe = True Then
                    grdPCFObjects.ColumnCollection(3).AllowEditing = False
                Else
                    ' Rows whose column 2 text is "Element" or contains "PIPE" in any case may
                    ' only switch between None and Pipe.
                    If grdPCFObjects.Cell(CellPropertySettings.flexcpText, grdPCFObjects.Row, 2) = "Element" Or grdPCFObjects.Cell(CellPropertySettings.flexcpText, grdPCFObjects.Row, 2).ToString.ToUpper.Contains("PIPE") Then
                        'Force any non-pipe object to be translated as a pipe
                        grdPCFObjects.ColumnCollection(3).AllowEditing = True
                        grdPCFObjects.ColComboList(3) = "None|Pipe"
                    Else
                        grdPCFObjects.ColumnCollection(3).AllowEditing = True
                        grdPCFObjects.ColComboList(3) = S
                    End If
                End If
            Else
                grdPCFObjects.ColumnCollection(3).AllowEditing = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hides the rows whose column 4 text is blank when PointsOnly is set. When it is not set,
    ''' every row is shown, so calling it with False undoes an earlier filter.
    ''' </summary>
    Public Sub grdPCFObjectsFilterObjectsWithPoints(PointsOnly As Boolean)
        Dim Retval As Boolean
        ' Starts at 1 to skip the header row.
        For i = 1 To grdPCFObjects.Rows - 1
            If grdPCFObjects.Cell(CellPropertySettings.flexcpText, i, 4).ToString.Trim = "" Then
                If PointsOnly Then
                    Retval = False
                Else
                    Retval = True
                End If
            Else
                Retval = True
            End If
            grdPCFObjects.RowHidden(i) = Not Retval
        Next
    End Sub

    ''' <summary>
    ''' Maps an R/D value to the two-digit id used in a bend loss string, from 1 to "02" up to 20 to
    ''' "13". Matching is exact on the Single, so 1.4 or 5 give "NA".
    ''' </summary>
    Private Function GetBendLossStringR_D(LocalR_D As Single) As String
        Select Case LocalR_D
            Case 1
                Return "02"
            Case 1.5
                Return "03"
            Case 2
                Return "04"
            Case 3
                Return "05"
            Case 4
                Return "06"
            Case 6
                Return "07"
            Case 8
                Return "08"
            Case 10
                Return "09"
            Case 12
                Return "10"
            Case 14
                Return "11"
            Case 16
                Return "12"
            Case 20
                Return "13"
            Case Else
                Return "NA"
        End Select
    End Function

    ''' <summary>
    ''' Maps a bend angle in 15-degree steps (0 to 165) to a three-digit id, "001" to "012". Any
    ''' other value, such as 22.5 or 180, gives "NA".
    ''' </summary>
    Private Function GetBendLossStringAngle(LocalAngle As Single) As String
        Select Case LocalAngle
            Case 0
                Return "001"
            Case 15
                Return "002"
            Case 30
                Return "003"
            Case 45
                Return "004"
            Case 60
                Return "005"
            Case 75
                Return "006"
            Case 90
                Return "007"
            Case 105
                Return "008"
            Case 120
                Return "009"
            Case 135
                Return "010"
            Case 150
                Return "011"
            Case 165
                Return "012"
            Case Else
                Return "NA"
        End Select
    End Function

    ''' <summary>
    ''' Commit creates a real pipe in PipeObj and on the diagram. Otherwise only a preview is drawn.
    ''' A pipe needs at least two points, and the check comes before MaxPipeIndex is bumped, so a
    ''' rejected object uses no array slot.
    ''' </summary>
    Friend Sub PlacePipe(pobj As PCFObject, SetNotes As Boolean, Commit As Boolean)
        Dim ImportLengthUnits As String
        Dim ImportDiameterUnits As String


        If Commit Then
            If pobj.PCFPoints.Count < 2 Then Exit Sub
                MaxPipeIndex += 1
                pipeindex = MaxPipeIndex
                ' The number is looked up before the array grows, but it is only assigned in the
                ' PCF/CNF/GIS and non-check-valve EPA branches further down.
                Dim number As Integer = FindAvailPipeNum(MaxPipeIndex)
                ReDim Preserve PipeObj(MaxPipeIndex)

                PipeObj(pipeindex) = New Pipe_Cls
                PipeObj(pipeindex).PipeIndex = MaxPipeIndex
                ' Gives the diagram link a back-reference to its owning pipe object.
                PipeObj(pipeindex).GoPipe.AFTPipe = PipeObj(MaxPipeIndex)

                    ' Selection on the workspace diagram is turned off here and is not turned back
                    ' on in this method.
                    FORMWorkspace.DiagramWS.AllowSelect = False

                PipeObj(pipeindex).ScenarioName = ScenarioMgr.CurrentPathName

                'needed for processing via connectorLE - flag is used in ZLC_Mod.getprevnode()
                Dim strAppNumber As String = ""
                ' The ZLC connector flag is copied for every app except the one whose GetAppNumber
                ' returns 20.
                If Common_Mod.GetAppNumber(strAppNumber) <> 20 Then
                    If pobj.PropPipeIsZLC Then PipeObj(pipeindex).isJctConnector = True
                End If

                ' EPA imports take units from the EPANET unit system. Other imports use the PCF
                ' coordinate and bore units.
                If FormUsage = FormUsageEnum.FormUsageENumEPA Then
                    Dim et As EPA_UnitType = EPA_GetUnitType(EPA.EPAInfo.options.Units)
                    If et = EPA_UnitType.Imperial Then
                        ImportLengthUnits = "feet"
                        ImportDiameterUnits = "inches"
                    Else
                        ImportLengthUnits = "meters"
                        ImportDiameterUnits = "mm"
                    End If
                Else
                    ImportLengthUnits = PCFObjs.CoordUnits
                    ImportDiameterUnits = PCFObjs.BoreUnits
                End If

                ' Conversions go through feet: value × to-feet factor of the source unit ×
                ' from-feet factor of the target unit. For example, 6 inches shown in mm becomes 6
                ' × (1/12) × 304.8 = 152.4. If either unit is unknown, the ID is left unset.
                If UnitsExist(CMB_ImportDiameterUnits.Text) AndAlso UnitsExist(ImportDiameterUnits) Then
                    PipeObj(pipeindex).ID = Convert_To_Feet(ImportDiameterUnits) * Convert_From_Feet(CMB_ImportDiameterUnits.Text) * pobj.PropDiameter
                    PipeObj(pipeindex).IDUnits = CMB_ImportDiameterUnits.Text
                    PipeObj(pipeindex).UpdatePipeOnMSTAndIDChange(False)
                End If

                If UnitsExist(CMB_ImportLengthUnits.Text) AndAlso UnitsExist(ImportLengthUnits) Then
                    PipeObj(pipeindex).LengthUnits = CMB_ImportLengthUnits.Text
                    ' The length becomes a single segment with zero elevation change.
                    PipeObj(pipeindex).AddLengthSegment(Convert_To_Feet(ImportLengthUnits) * Convert_From_Feet(CMB_ImportLengthUnits.Text) * pobj.PropLength, 0.0F)
                    PipeObj(pipeindex).BeginElevation = 0
                End If

                If SetNotes Then PipeObj(pipeindex).Notes = RemoveNotesCRLF(pobj.ToString(True), "", True)


                ' Each tuple holds (R/D, angle). ZLC pipes get no bend losses.
                If pobj.PropPipeBendLosses.Count > 0 And pobj.PropPipeIsZLC = False Then

                    For Each vkey As Tuple(Of Single, Single) In pobj.PropPipeBendLosses
                        'Build the bend loss string: loss type "1", a 2 digit R_D id, a 3 digit angle id and ":1"
                        'R_D and angle values without an id are skipped

                        Dim BendLossString As String
                        ' Example: R/D 1.5 and angle 90 give "1" & "03" & "007" & ":1", which is
                        ' "103007:1". A pair with either id "NA" adds nothing.
                        BendLossString = "1"
                        BendLossString &= GetBendLossStringR_D(vkey.Item1)
                        If BendLossString = "1NA" Then Continue For
                        Dim Angle As String = GetBendLossStringAngle(vkey.Item2)
                        If Angle <> "NA" Then
                            BendLossString &= Angle
                        Else
                            Continue For
                        End If
                        BendLossString &= ":1"
                        PipeObj(pipeindex).AddLossObj.ParseLossString(BendLossString, True)
                        ' The loss string is rebuilt after each parsed bend, so it always reflects
                        ' all bends added so far.
                        PipeObj(pipeindex).PipeLossString = PipeObj(pipeindex).mvarAddLossObj.BuildLossString()
                    Next
                    PipeObj(pipeindex).UpdatePipeOnMSTAndIDChange(False)
                End If

                'Set material and related parameters based on read-in data
                PipeObj(pipeindex).Material = "None"
                PipeObj(pipeindex).Size = ""
                PipeObj(pipeindex).MaterialType = ""
                'Use the material schedule if it exists
                If pobj.PipeRENVEVIAMaterial <> "" AndAlso pobj.PipeRENVEVIAMaterial <> "(User Specified)" Then
                    PipeObj(pipeindex).Material = pobj.PipeRENVEVIAMaterial
                    PipeObj(pipeindex).Size = pobj.PipeRENVEVIASize
                    PipeObj(pipeindex).MaterialType = pobj.PipeRENVEVIAType
                    Dim [as] As Integer
                    Dim bg As Integer
                    Dim br As Integer
                    ' GetPipeMST returns the indices of the material, size and type in
                    ' PipeMaterialList through its ByRef arguments.
                    GetPipeMST(pobj.PipeRENVEVIAMaterial, pobj.PipeRENVEVIASize, pobj.PipeRENVEVIAType, [as], bg, br)

                    Dim T As PipeTypeSchedule = PipeMaterialList([as]).PipeSize(bg).PipeType(br)

                    ' The schedule ID replaces the ID converted from the imported diameter
                    ' earlier, and is expressed in the chosen import diameter units.
                    PipeObj(pipeindex).ID = T.ID * Convert_To_Feet(T.IDUnits) * Convert_From_Feet(CMB_ImportDiameterUnits.Text)
                    PipeObj(pipeindex).IDUnits = CMB_ImportDiameterUnits.Text

                    PipeObj(pipeindex).Geometry = PipeMaterialList([as]).Geometry
                    PipeObj(pipeindex).WallThickness = T.WallThickness * Convert_To_Feet(T.WallThicknessUnits) * Convert_From_Feet(ParameterData.PreferredUnits(10))
                    PipeObj(pipeindex).WallThicknessUnits = ParameterData.PreferredUnits(10)

                    PipeObj(pipeindex).RoughnessDB = PipeMaterialList([as]).PipeSize(bg).PipeType(br).FrictionDataSetDefault
                    ' The library friction value is multiplied only by a from-feet factor, so it
                    ' is taken to be in feet and converted to PreferredUnits(10).
                    PipeObj(pipeindex).Roughness = PipeMaterialList([as]).FrictionValue(1) * Convert_From_Feet(ParameterData.PreferredUnits(10))
                    PipeObj(pipeindex).RoughnessUnits = ParameterData.PreferredUnits(10)
                Else
                    'If imported a spec value, use that to intialize the ID and roughness
                    'Otherwise use the library (only for PCF import, not CNew or EPA)
                    If FormUsage = FormUsageEnum.FormUsageENumPCF Then
                        If pobj.PropPipingSpecification <> "" Then
                            ' SizingDict is keyed by nominal diameter. An Item1 of -1 means the
                            ' spec gives no inner diameter for that size, and the ID computed
                            ' earlier stays.
                            If PCFObjs.PipingSpecs(pobj.PropPipingSpecification).SizingDict.Keys.Contains(pobj.PropDiameter) Then
                                If PCFObjs.PipingSpecs(pobj.PropPipingSpecification).SizingDict(pobj.PropDiameter).Item1 <> -1 Then
                                    If PCFObjs.PipingSpecs(pobj.PropPipingSpecification).SizingDict(pobj.PropDiameter).Item1 <> -1 Then
                                        PipeObj(pipeindex).ID =
                                        PCFObjs.PipingSpecs(pobj.PropPipingSpecification).GetInnerDiameterForNominalSize(pobj.PropDiameter)
                                    End If
                                End If
                                If PCFObjs.PipingSpecs(pobj.PropPipingSpecification).DiameterUnits <> "" Then
                                    PipeObj(pipeindex).IDUnits = PCFObjs.PipingSpecs(pobj.PropPipingSpecification).DiameterUnits
                                End If

                                ' Roughness comes from the spec whenever the diameter is listed in
                                ' it, even if no inner diameter was found.
                                PipeObj(pipeindex).Roughness = PCFObjs.PipingSpecs(pobj.PropPipingSpecification).RoughnessVal
                                PipeObj(pipeindex).RoughnessType = PCFObjs.PipingSpecs(pobj.PropPipingSpecification).RoughnessType
                                PipeObj(pipeindex).RoughnessUnits = PCFObjs.PipingSpecs(pobj.PropPipingSpecification).RoughnessUnits

                            End If

                        End If
                    End If

                End If

                ' CNF pipes are named after their end nodes, for example "N10-N20". PCF and GIS
                ' pipes are all named "Pipe".
                Select Case FormUsage
                    Case FormUsageEnum.FormUsageENumPCF, FormUsageEnum.FormUsageENumCNF, FormUsageEnum.FormUsageENumGIS
                        PipeObj(pipeindex).Number = number
                        If FormUsage = FormUsageEnum.FormUsageENumCNF Then
                            PipeObj(pipeindex).Name = pobj.PCFFromNode & "-" & pobj.PCFToNode
                        Else
                            PipeObj(pipeindex).Name = "Pipe"
                        End If
                    Case FormUsageEnum.FormUsageENumEPA

                        ' Pipes with check valve status still go on the diagram, but get no
                        ' number, name or EPA hydraulic data here.
                        If pobj.EPAPipe.Status <> EPANetFile.EPA_PipeStatus.CV Then
                            Dim et As EPA_UnitType = EPA_GetUnitType(EPA.EPAInfo.options.Units)
                            Dim Note As String = ""
                            PipeObj(pipeindex).ScenarioName = ScenarioMgr.CurrentPathName
                            PipeObj(pipeindex).Number = number
                            PipeObj(pipeindex).Name = pobj.EPAPipe.Name
                            With PipeObj(pipeindex)
                                .AddLengthSegment(pobj.EPAPipe.Length * Convert_To_Feet(ImportLengthUnits) * Convert_From_Feet(CMB_ImportLengthUnits.Text), 0)
                                .LengthUnits = CMB_ImportLengthUnits.Text

                                .ID = pobj.EPAPipe.Diameter * Convert_To_Feet(ImportDiameterUnits) * Convert_From_Feet(CMB_ImportDiameterUnits.Text)
                                .IDUnits = CMB_ImportDiameterUnits.Text

                                ' Roughness is copied without conversion. Only the D-W model also
                                ' sets its units: EPANET gives them in millifeet, or in mm for SI units.
                                .Roughness = pobj.EPAPipe.Roughness

                                'RoughnessType 0 = D-W Chezy-Manning, 3 = H-W

                                If EPA.EPAInfo.options.HeadLossModel = "H-W" Then .RoughnessType = 3
                                If EPA.EPAInfo.options.HeadLossModel = "D-W" Then
                                    .RoughnessType = 0
                                    If et = EPA_UnitType.Imperial Then
                                        ' EPANET gives D-W roughness in millifeet for imperial
                                        ' units, so dividing by 1000 turns 0.5 into 0.0005 feet.
                                        .Roughness = pobj.EPAPipe.Roughness / 1000
                                        .RoughnessUnits = "feet"
                                    Else
                                        .RoughnessUnits = "mm"
                                    End If
                                End If
                                .Losses = pobj.EPAPipe.MinorLoss
                                ' A minor loss is written to the loss string only when it parses
                                ' to a positive value: ToSTR(800), then ":1", the formatted loss
                                ' value and ":-1".
                                If CommonNumbers.CSingle(pobj.EPAPipe.MinorLoss.ToString, False, False) > 0 Then
                                    Note = ToSTR(800)
                                    Note &= ":1"
                                    Note &= ":" & CDecimalWrite(ToSTR(CommonNumbers.CSingle(pobj.EPAPipe.MinorLoss.ToString, False, False)))
                                    Note &= ":-1"
                                    .PipeLossString = Note
                                End If


                            End With
                        End If
                End Select


                '****prop element that is a pipe
                FORMWorkspace.GoCurrentPipe = PipeObj(MaxPipeIndex).GoPipe
                ' The link has to be in the document before points are added and its pipe is
                ' processed by PipeChangeEffect.
                FORMWorkspace.DiagramWS.Document.Add(FORMWorkspace.GoCurrentPipe)

                ' Changes the new link's drawing order within the links layer.
                FORMWorkspace.DiagramWS.Document.LinksLayer.MoveBefore(Nothing, FORMWorkspace.GoCurrentPipe)

                ' add points to the link using this array
                Dim p0 As PointF = pobj.PCFPoints(0).pointCartesian
                ' The first point is always used. Later points flagged DoNotUseAsSegment are
                ' skipped, so the stroke runs straight past them.
                CType(FORMWorkspace.GoCurrentPipe.RealLink, GoStroke).AddPoint(p0)
                For i As Integer = 1 To pobj.PCFPoints.Count - 1
                    If pobj.PCFPoints(i).DoNotUseAsSegment Then Continue For
                    Dim pi As PointF = pobj.PCFPoints(i).pointCartesian
                    CType(FORMWorkspace.GoCurrentPipe.RealLink, GoStroke).AddPoint(pi)
                Next i
                PipeChangeEffect(pipeindex, False)

                ' Collects the committed pipes of this import so they can be handled as a group
                ' afterwards.
                TempSelectedPipes.Add(PipeObj(pipeindex))
        Else
            ' Just show a preview of the pipe
            AddPreviewPipe(pobj)
        End If
    End Sub

    ''' <summary>
    ''' Builds a temporary pipe for the preview, registers it in TempGrp and TempObjects under
    ''' PCFUniqueIndex, and wires its selection events back to the grid.
    ''' </summary>
    Friend Sub AddPreviewPipe(pobj As PCFObject)
        Dim TempPipe As New TempPipe(FormUsage, TreeList_Pipes, TempObjects, cl_Downstream, cl_Upstream)
        TempPipe.PCFObj = pobj
        TempPipe.SetPoints(pobj.PCFGet2dPointsPoints)
        ' Both parities of pipemod give blue, so every preview pipe is drawn the same color.
        ' pipemod still counts one per preview.
        Select Case (pipemod Mod 2)
            Case 0
                TempPipe.DefaultColor = Color.Blue
            Case 1
                TempPipe.DefaultColor = Color.Blue
        End Select
        pipemod += 1


        TempGrp.PipeObjects.Add(TempPipe)
        TempObjects.Add(pobj.PCFUniqueIndex, TempPipe)

        AddHandler TempPipe.SelectionGot, AddressOf SelectionGot
        AddHandler TempPipe.SelectionLost, AddressOf SelectionLost
    End Sub

    ''' <summary>
    ''' Grid row = PCFUniqueIndex + 1 because row 0 is the header. Checks column 0, scrolls the row
    ''' to the top and makes it current, which in turn fires RowColChange.
    ''' </summary>
    Friend Sub SelectionGot(Gobj As GoObject, Pobj As PCFObject)
        grdPCFObjects.SetCellCheck(Pobj.PCFUniqueIndex + 1, 0, CheckEnum.Checked)

        Select Case Pobj.PCFObjectType
            ' Only pipe-type objects (type None) have a node in the pipe tree, which is found
            ' through its JctUniqueIndex field and scrolled into view.
            Case PCFObjectTypeEnum.None
                Dim Node As DevExpress.XtraTreeList.Nodes.TreeListNode = TreeList_Pipes.FindNodeByFieldValue("JctUniqueIndex", Pobj.PCFUniqueIndex)
                TreeList_Pipes.FocusedNode = Node
                TreeList_Pipes.TopVisibleNodeIndex = TreeList_Pipes.GetVisibleIndexByNode(Node)
                TreeList_Pipes.Invalidate()
            Case Else
        End Select
        grdPCFObjects.TopRow = Pobj.PCFUniqueIndex + 1
        grdPCFObjects.Row = Pobj.PCFUniqueIndex + 1
        grdPCFObjects.Invalidate()
    End Sub

    ''' <summary>
    ''' Unchecks the row but still scrolls to it and makes it current, so losing a selection also
    ''' moves the grid.
    ''' </summary>
    Friend Sub SelectionLost(Gobj As GoObject, Pobj As PCFObject)
        grdPCFObjects.SetCellCheck(Pobj.PCFUniqueIndex + 1, 0, CheckEnum.Unchecked)
        grdPCFObjects.TopRow = Pobj.PCFUniqueIndex + 1
        grdPCFObjects.Row = Pobj.PCFUniqueIndex + 1
        grdPCFObjects.Invalidate()
    End Sub


    ''' <summary>
    ''' A junction of type None gets no icon, so the preview draws it differently from typed
    ''' junctions, whose icons are tinted light green.
    ''' </summary>
    Friend Sub AddPreviewJunction(Junctiontype As GlobalDeclarations.JunctionTypeEnum, pobj As PCFObject)
        Dim TempJct As New TempJct(FormUsage)
        TempJct.OriginalJunctionType = Junctiontype 'pcfjunctions of type NONE have an Image of NOTHING - these will then be rendered red not green.
        TempJct.PCFObj = pobj

        TempJct.Size = New SizeF(32.0, 32.0)
        ' The preview is centered on the PCF object's center point, at a fixed size of 32 × 32.
        TempJct.Center = CType(pobj.PCFPointCenter().pointCartesian, PointF)
        If Junctiontype = JunctionTypeEnum.None Then
            TempJct.Image = Nothing
        Else
            TempJct.Image = GetJunctionIcon(Junctiontype, ToolboxData(Junctiontype).UserDefaultIcon, ToolboxData(Junctiontype).UserDefaultRotation, Color.LightGreen, False)
        End If

        TempGrp.JctObjects.Add(TempJct)
        TempObjects.Add(pobj.PCFUniqueIndex, TempJct)

        AddHandler TempJct.SelectionGot, AddressOf SelectionGot
        AddHandler TempJct.SelectionLost, AddressOf SelectionLost
    End Sub

    'Selects the preview object in the workspace diagram.
    Public Sub SelectTempObject(index As Integer)
        ' Unknown indices are ignored, and an object that is already selected is not added a
        ' second time.
        If TempObjects.ContainsKey(index) = False Then Exit Sub
        If FORMWorkspace.DiagramWS.Selection.Contains(TempObjects(index)) Then Exit Sub
        FORMWorkspace.DiagramWS.Selection.Add(TempObjects(index))
    End Sub

    ''' <summary>
    ''' Ball, butterfly, globe and plug valves get their predefined open-percent profiles. Any other
    ''' subtype falls back to a user-defined profile.
    ''' </summary>
    Private Sub PCFSetValveProperties(ByRef Jct As JunctionCommon, PCFObj As PCFObject)
        Select Case PCFObj.PropValveSubtype
            Case PCFValveSubTypeEnum.Ball
                Jct.JValve.OpenPctProfile = GlobalDeclarations.OpenPctProfileEnum.OpenPctProfilePreDefinedBall
            Case PCFValveSubTypeEnum.Butterfly
                Jct.JValve.OpenPctProfile = GlobalDeclarations.OpenPctProfileEnum.OpenPctProfilePreDefinedButterfly
            Case PCFValveSubTypeEnum.Globe
                Jct.JValve.OpenPctProfile = GlobalDeclarations.OpenPctProfileEnum.OpenPctProfilePreDefinedGlobe
            Case PCFValveSubTypeEnum.Plug
                Jct.JValve.OpenPctProfile = GlobalDeclarations.OpenPctProfileEnum.OpenPctProfilePreDefinedPlug
            Case Else
                Jct.JValve.OpenPctProfile = GlobalDeclarations.OpenPctProfileEnum.OpenPctProfileOptionUserDefined
        End Select
    End Sub

    ''' <summary>
    ''' Does nothing if the junction has no elbow. A read-in angle is applied only if it is
    ''' positive, and R/D is set only when it works out to at least 0.5.
    ''' </summary>
    Private Sub PCFSetBendProperties(ByRef Jct As JunctionCommon, PCFObj As PCFObject)
        'PCFObj contains bend radius and angle read from the PCF file if they
        'are present
        'find bend radius from coords if not present

        If Jct.JElbow Is Nothing Then Exit Sub
        If PCFObj.PropBendAngle > 0 Then Jct.JElbow.Angle = PCFObj.PropBendAngle
        Dim CalcR_D As Single = 0
        If PCFObj.PropBendRadius > 0 Then
            'Radius is present
            CalcR_D = PCFObj.PropBendRadius / PCFObj.PropDiameter
            If CalcR_D >= 0.5 Then
                PCFRoundR_D(CalcR_D)
                Jct.JElbow.R_D = CalcR_D
                'set angle if not present and pipes form straight line
                If PCFObj.PropBendAngle = 0 Then
                    ' The angle is derived from the chord only when a radius exists and the file
                    ' gave no angle.
                    Jct.JElbow.Angle = PCFCalcBendAngle(PCFObj)
                End If
            Else
                'don't create bend for R less than 0.5 x diameter
            End If
        Else
            'Radius is not present
            If PCFObj.PropBendAngle > 0 Then
                ' With an angle but no radius, the radius is back-calculated from the chord
                ' between the start and end points.
                Dim CalcBendRadius As Single = PCFCalcBendRadius(PCFObj)
                If CalcBendRadius > 0 Then
                    CalcR_D = CalcBendRadius / PCFObj.PropDiameter
                    If CalcR_D >= 0.5 Then
                        PCFRoundR_D(CalcR_D)
                        Jct.JElbow.R_D = CalcR_D
                    End If
                End If
            Else
                'problem - no bend radius and no angle.  default to pipes are straight line
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills in whichever of angle or radius is missing on the PCF object itself, for previews.
    ''' When both are zero, nothing is set.
    ''' </summary>
    Private Sub PCFSetTempBendProperties(ByRef pobj As PCFObject)
        If pobj.PropBendAngle = 0 And pobj.PropBendRadius > 0 Then
            pobj.PropBendAngle = PCFCalcBendAngle(pobj)
        End If
        ' Runs after the angle step. A radius is computed here only when the file gave an angle,
        ' since a computed angle always comes with an existing radius.
        If pobj.PropBendRadius = 0 And pobj.PropBendAngle > 0 Then
            pobj.PropBendRadius = PCFCalcBendRadius(pobj)
        End If
    End Sub

    ''' <summary>
    ''' Example: start and end points 10 apart with a 90° bend give 10 / (2 × sin 45°) ≈ 7.07.
    ''' </summary>
    Private Function PCFCalcBendRadius(PCFObj As PCFObject) As Single
        Dim Px1 As Single = PCFObj.PCFPointStart.X
        Dim Px2 As Single = PCFObj.PCFPointEnd.X
        Dim Py1 As Single = PCFObj.PCFPointStart.Y
        Dim Py2 As Single = PCFObj.PCFPointEnd.Y
        Dim Pz1 As Single = PCFObj.PCFPointStart.Z
        Dim Pz2 As Single = PCFObj.PCFPointEnd.Z

        Dim BendsHalfAngleRad As Single
        ' The factor is π/180, so despite its name this holds the full bend angle in radians,
        ' which is halved in the formula below.
        BendsHalfAngleRad = PCFObj.PropBendAngle * 0.01745329277777778

        Dim Retval As Single = 0
        'R = p/2Sin(angle/2)
        'where:
        '   p = line segment length and 
        '   angle = angle subtended
        Retval = System.Math.Sqrt((Px2 - Px1) ^ 2 + (Py2 - Py1) ^ 2 + (Pz2 - Pz1) ^ 2) / (2 * System.Math.Sin(BendsHalfAngleRad / 2))
        Return Retval

    End Function

    ''' <summary>
    ''' Inverse of PCFCalcBendRadius: angle = 2 × asin(half chord / R). Example: chord 10 and radius
    ''' 7.07 give 2 × 45° = 90. The result is rounded to whole degrees.
    ''' </summary>
    Private Function PCFCalcBendAngle(PCFObj As PCFObject) As Single
        Dim Retval As Double
        Dim Px1 As Single = PCFObj.PCFPointStart.X
        Dim Px2 As Single = PCFObj.PCFPointEnd.X
        Dim Py1 As Single = PCFObj.PCFPointStart.Y
        Dim Py2 As Single = PCFObj.PCFPointEnd.Y
        Dim Pz1 As Single = PCFObj.PCFPointStart.Z
        Dim Pz2 As Single = PCFObj.PCFPointEnd.Z
        Dim HalfChord As Single
        HalfChord = (System.Math.Sqrt((Px2 - Px1) ^ 2 + (Py2 - Py1) ^ 2 + (Pz2 - Pz1) ^ 2)) / 2
        Dim AngleRad As Single
        AngleRad = System.Math.Asin(HalfChord / PCFObj.PropBendRadius)

        Retval = 2 * (AngleRad * 57.29577866666166)
        Retval = System.Math.Round(Retval, 0)
        Return Retval
    End Function

    ''' <summary>
    ''' Above 1, R/D is rounded to one decimal, so 1.47 becomes 1.5. From 0.5 up to just under 1 it
    ''' is rounded to two decimals, so 0.753 becomes 0.75. Exactly 1, and values below 0.5, are left
    ''' as they are.
    ''' </summary>
    Private Sub PCFRoundR_D(ByRef CalcR_D As Single)
        'common R/D values in RENVEVIA Fathom: 1, 1.5, 2, 3, 4, 5, 6, 8, 10, 12, 14, 16, 20.
        'Bends with R < 0.5d in RENVEVIA Fathom not allowed
        If CalcR_D > 1 Then
            CalcR_D = System.Math.Round(CalcR_D, 1)
        ElseIf CalcR_D < 1 And CalcR_D >= 0.5 Then
            CalcR_D = System.Math.Round(CalcR_D, 2)
        Else
            'do not translate a bend that has R < 0.5d
        End If
    End Sub

    ''' <summary>
    ''' Returns the first pipe-type object that has any point close to the bend's center point
    ''' (CompareToClose returning 0), or Nothing if there is no such pipe.
    ''' </summary>
    Private Function GetPipeCreatedFromImportedBend(BendObj As PCFObject) As PCFObject
        For Each PCFObj As PCFObject In PCFObjs
            If PCFObj.PCFObjectType = PCFObjectTypeEnum.Pipe Then
                For i = 0 To PCFObj.PCFPoints.Count - 1
                    If BendObj.PCFPointCenter.CompareToClose(PCFObj.PCFPoints(i)) = 0 Then
                        Return PCFObj
                    End If
                Next
            End If
        Next
        Return Nothing
    End Function
End Class
