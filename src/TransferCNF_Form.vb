' Imports a CAESAR neutral (.CII) file into a CNFObjects collection, lists its objects in a grid,
' and copies them onto the workspace diagram as pipes and junctions. Import builds the collection,
' runs its bounds and Cartesian-point steps, then fills one grid row per object, keeping the
' object itself in RowData. Selecting a row shows that object's points and properties, and the
' checkbox hides rows without points. Button1 needs an earlier import: it walks CNFObjs, placing
' fittings through PlaceJunction and pipe runs through PlacePipe, which both read the objects'
' Cartesian points.
Option Explicit On
Imports Northwoods.Go
Imports System.Drawing.Drawing2D
Imports C1.Win.C1FlexGrid.Classic
Friend Class TransferCNF_Form
    ''' <summary>
    ''' Column indices for grdCNFObjects; CNFObjectMax is the column count (4), not a column.
    ''' </summary>
    Enum grdCNFObjectColEnum
        CNFObjectIndex = 0
        CNFObjOriginalType = 1
        CNFObjectType = 2
        CNFObjectPoints = 3
        CNFObjectMax = 4
    End Enum

    ''' <summary>
    ''' Nothing until Import runs, which is why Button1 checks it before transferring.
    ''' </summary>
    Private CNFObjs As CNFObjects
    ''' <summary>
    ''' Index of the pipe most recently created by PlacePipe.
    ''' </summary>
    Private pipeindex As Integer
    Private Sub CNFTransfer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        GrdCNFObjectsSetup()
        SetFonts(Me)
    End Sub
    Private Sub BTN_BrowseImport_Click(sender As Object, e As EventArgs) Handles BTN_BrowseImport.Click
        Dim Filter As String
        Dim Caption As String
        Dim searchext As String
        Dim defext As String
        Filter = "CAESAR Neutral Files (*.CII)|*.CII"
        Caption = "Select a CAESAR Neutral File to Import"
        searchext = "*.CII"
        defext = ".CII"
        ' Only an OK result copies the path and imports at once; the chosen name is read from the
        ' main form's open dialog.
        If DisplayOpenFileDialog(Caption, Filter, defext, searchext, Me, Nothing) = DialogResult.OK Then
            TXT_Path.Text = FORMMDI.CMDialogOpen.FileName
            Import(TXT_Path.Text)
        End If
    End Sub
    Private Sub BTN_Import_Click(sender As Object, e As EventArgs)
        Dim FileHandle As Integer
        ' A missing path imports nothing and leaves the grid as it was.
        If System.IO.File.Exists(TXT_Path.Text) = True Then
            Import(TXT_Path.Text)
        End If
        FileClose(FileHandle)
    End Sub
    ''' <summary>
    ''' Grows the workspace on each axis separately to the coordinate plus 10%, keeping the origin
    ''' at 0,0; e.g. X = 500 with width 400 makes the width 550, while X = 300 changes nothing.
    ''' </summary>
    Public Sub CheckBounds(pt As PointF)
        If pt.X > FORMWorkspace.DiagramWS.Bounds.Width Then FORMWorkspace.DiagramWS.SetBounds(0, 0, CInt(pt.X + 0.1 * pt.X), FORMWorkspace.DiagramWS.Bounds.Height)
        If pt.Y > FORMWorkspace.DiagramWS.Bounds.Height Then FORMWorkspace.DiagramWS.SetBounds(0, 0, FORMWorkspace.DiagramWS.Bounds.Width, CInt(pt.Y + 0.1 * pt.Y))
    End Sub
    Sub GrdCNFObjectsSetup()
        Dim CCount As Integer
        With grdCNFObjects
            .Rows = 1
            .Cols = grdCNFObjectColEnum.CNFObjectMax
            .TextMatrix(0, grdCNFObjectColEnum.CNFObjectIndex) = "Index"
            .TextMatrix(0, grdCNFObjectColEnum.CNFObjOriginalType) = "Original Type"
            .TextMatrix(0, grdCNFObjectColEnum.CNFObjectType) = "Type"
            .TextMatrix(0, grdCNFObjectColEnum.CNFObjectPoints) = "Points"
            .FixedRows = 1
            ' Loops over all four columns, 0 through 3.
            For CCount = 0 To grdCNFObjectColEnum.CNFObjectMax - 1
                .FixedAlignment(CCount) = AlignmentSettings.flexAlignCenterTop
                .ColAlignment(CCount) = AlignmentSettings.flexAlignLeftCenter
            Next
            ' Hidden, but its text is still read by grdCNFObjectsFilterObjectsWithPoints.
            .ColHidden(grdCNFObjectColEnum.CNFObjectPoints) = True
            .AutoSizeCols(0, grdCNFObjectColEnum.CNFObjectMax - 1, 20)
        End With
    End Sub
    ''' <summary>
    ''' Replaces any earlier import. The three collection steps run in this order, so Cartesian
    ''' points exist before the 2D bounds step and before PlacePipe or PlaceJunction read
    ''' pointCartesian.
    ''' </summary>
    Private Sub Import(ByVal file As String)
        CNFObjs = New CNFObjects(file)
        CNFObjs.BoundsCalculate3DPoints()
        CNFObjs.MakeCartesianPoints()
        CNFObjs.BoundsCalculate2DPoints()

        With grdCNFObjects
            ' One row per object plus the header row, so a previous file's rows are dropped.
            .Rows = CNFObjs.Count + 1
            Dim rowcount As Integer = 1
            For Each obj As CNFObject In CNFObjs
                ' Index counts from 1 because row 0 is the header, so the shown index matches the
                ' grid row.
                .Cell(CellPropertySettings.flexcpText, rowcount, grdCNFObjectColEnum.CNFObjectIndex) = rowcount
                .Cell(CellPropertySettings.flexcpText, rowcount, grdCNFObjectColEnum.CNFObjOriginalType) = obj.CNFOriginalType
                .Cell(CellPropertySettings.flexcpText, rowcount, grdCNFObjectColEnum.CNFObjectType) = obj.CNFObjectType.ToString
                .Cell(CellPropertySettings.flexcpText, rowcount, grdCNFObjectColEnum.CNFObjectPoints) = obj.cnfGetPoints
                ' Keeping the object in RowData lets RowColChange get it back without searching
                ' the collection.
                .RowData(rowcount) = obj
                rowcount += 1
            Next
        End With

    End Sub

    Private Sub grdCNFObjects_RowColChange(sender As Object, e As EventArgs) Handles grdCNFObjects.RowColChange
        ' Row 0 is the header, and a negative row means nothing is selected.
        If grdCNFObjects.Row <= 0 Then Exit Sub
        Dim obj As CNFObject = CType(grdCNFObjects.RowData(grdCNFObjects.Row), CNFObject)
        If obj Is Nothing Then Exit Sub
        lstPoints.Items.Clear()
        ListBox1.Items.Clear()
        For Each point As CNFPoint In obj.CNFPoints
            ' Shows the first character of the point name with the raw X, Y, Z, while ListBox1
            ' shows the 2D point built by MakeCartesianPoints.
            lstPoints.Items.Add(point.PointName.Substring(0, 1) & "(" & point.X & ", " & point.Y & ", " & point.Z & ")")
            ListBox1.Items.Add(point.pointCartesian.ToString)
        Next
        lstProperties.Items.Clear()
        For Each prop As CNFProperty In obj.CNFProperties
            lstProperties.Items.Add(prop.Name & ": " & prop.Value)
        Next
    End Sub

    Private Sub chkObjsWithPoints_CheckedChanged(sender As Object, e As EventArgs) Handles chkObjsWithPoints.CheckedChanged
        grdCNFObjectsFilterObjectsWithPoints(chkObjsWithPoints.Checked)
    End Sub
    ''' <summary>
    ''' A row is hidden only when its Points text is blank and PointsOnly is True; passing False
    ''' shows every row again.
    ''' </summary>
    Public Sub grdCNFObjectsFilterObjectsWithPoints(PointsOnly As Boolean)
        Dim showrow As Boolean
        For row As Integer = 1 To grdCNFObjects.Rows - 1
            If grdCNFObjects.Cell(CellPropertySettings.flexcpText, row, grdCNFObjectColEnum.CNFObjectPoints).ToString.Trim = "" Then
                If PointsOnly = True Then showrow = False Else showrow = True
            Else
                showrow = True
            End If
            grdCNFObjects.RowHidden(row) = Not showrow
        Next
    End Sub
    Private Sub grdCNFObjects_Click(sender As Object, e As EventArgs) Handles grdCNFObjects.Click

    End Sub
    ''' <summary>
    ''' Adds a new pipe at the end of PipeObj, puts its diagram object in the workspace document and
    ''' traces its link through each Cartesian point of pobj in order.
    ''' </summary>
    Friend Sub PlacePipe(ByVal pobj As CNFObject)
        Dim firstpoint As PointF
        Dim point As PointF
        MaxPipeIndex = MaxPipeIndex + 1
        pipeindex = MaxPipeIndex
        ' Preserve keeps the pipes already placed; the new slot index equals MaxPipeIndex.
        ReDim Preserve PipeObj(MaxPipeIndex)

        PipeObj(pipeindex) = New Pipe_Cls 'So components of the object will not be Nothing.
        PipeObj(pipeindex).PipeIndex = MaxPipeIndex
        ' Gives the diagram object a reference back to its pipe, which UpdateLabel is later
        ' reached through.
        PipeObj(pipeindex).GoPipe.AFTPipe = PipeObj(MaxPipeIndex)

        FORMWorkspace.DiagramWS.AllowSelect = False

        PipeObj(pipeindex).ScenarioName = ScenarioMgr.CurrentPathName
        PipeObj(pipeindex).Number = pipeindex
        PipeObj(pipeindex).Name = "" ' Number will be assigned in UpdateLabel.

        FORMWorkspace.GoCurrentPipe = PipeObj(MaxPipeIndex).GoPipe

        FORMWorkspace.DiagramWS.Document.Add(FORMWorkspace.GoCurrentPipe)
        FORMWorkspace.DiagramWS.Document.LinksLayer.MoveBefore(Nothing, FORMWorkspace.GoCurrentPipe)

        With pobj
            ' The first point starts the link; each point also goes through CheckBounds so the
            ' workspace covers it.
            firstpoint = pobj.CNFPoints.Item(0).pointCartesian
            FORMWorkspace.GoCurrentPipe.RealLink.AddPoint(firstpoint)
            CheckBounds(firstpoint)
            For p As Integer = 1 To pobj.CNFPoints.Count - 1
                point = pobj.CNFPoints.Item(p).pointCartesian
                FORMWorkspace.GoCurrentPipe.RealLink.AddPoint(point)
                CheckBounds(point)
            Next
        End With

        ' The selection holds only the new pipe while its label is updated, and is cleared again
        ' afterwards.
        FORMWorkspace.DiagramWS.Selection.Clear()
        FORMWorkspace.DiagramWS.Selection.Add(FORMWorkspace.GoCurrentPipe)

        'Update its label and change its autolabel index.
        With FORMWorkspace.GoCurrentPipe.AFTPipe
            .UpdateLabel(True)
        End With
        UpdateObjectLabel(FORMWorkspace.GoCurrentPipe)
        FORMWorkspace.DiagramWS.Selection.Clear()
        ModelChangeEffect(-1, True, False)
        PipeChangeEffect(pipeindex, True)
        FORMWorkspace.UpdateSelectionCount(True, True)
        ' Zooms to fit after every placed pipe, so the view follows the transfer as it proceeds.
        FORMMenus.DoZoom("Fit", FORMWorkspace.DiagramWS)

    End Sub
    ''' <summary>
    ''' Places one junction at the object's Cartesian center through the workspace's drag-end
    ''' routine.
    ''' </summary>
    Friend Sub PlaceJunction(ByVal Junctiontype As JunctionTypeEnum, ByVal pObj As CNFObject)
        Dim pt As PointF

        If Junctiontype = JunctionTypeEnum.NONE Then Exit Sub

        pt = pObj.cnfCenter.pointCartesian

        ' An empty PointF is (0, 0), so a junction whose center maps to the origin is skipped.
        If pt.IsEmpty = True Then Exit Sub
        FORMWorkspace.JunctionDragEnd(Junctiontype, pt.X, pt.Y, Workspace_Form.CtrlKeyDownEnum.None, True, Nothing, "")
        ModelChangeEffect(-1, True, False)
        ' MaxJctIndex is used as the index of the junction JunctionDragEnd has just placed.
        JctChangeEffect(MaxJctIndex, True)
        SetModelStatus(False, False, True)
        FORMWorkspace.UpdateSelectionCount(True, True)
    End Sub
    ''' <summary>
    ''' The draw-mode settings from chkIso are applied even when no file has been imported.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If chkIso.Checked Then
            WorkspacePref.PipeDrawMode = PipeDrawModeEnum.Isometric
            FORMMenus.tb_Arrange_SnaptoGrid.Checked = True
            SetSnapToState(-1)
            SetIsometricState(True, False)
            SetShowGrid(True, True)
        Else
            WorkspacePref.PipeDrawMode = PipeDrawModeEnum.Line
            FORMMenus.tb_Arrange_SnaptoGrid.Checked = False
            SetSnapToState(0)
            SetIsometricState(False, False)
            SetShowGrid(False, False)
        End If
        UpdateViewSettings(WorkspacePref, FORMWorkspace.DiagramWS, Nothing, True)
        pipeindex = 0
        If CNFObjs Is Nothing Then Exit Sub
        ' Plain pipes need at least two points. Each fitting places one junction at its center,
        ' then each piece from Split as its own pipe. Bend maps to ELBOW and Coupling to BRANCH,
        ' while Other places nothing.
        For Each obj As CNFObject In CNFObjs
            Select Case obj.CNFObjectType
                Case CNFObjectTypeEnum.Pipe
                    If obj.CNFPoints.Count > 1 Then PlacePipe(obj)
                Case CNFObjectTypeEnum.Elbow
                    PlaceJunction(JunctionTypeEnum.ELBOW, obj)
                    For Each o As CNFObject In obj.Split
                        PlacePipe(o)
                    Next
                Case CNFObjectTypeEnum.Bend
                    PlaceJunction(JunctionTypeEnum.ELBOW, obj)
                    For Each o As CNFObject In obj.Split
                        PlacePipe(o)
                    Next
                Case CNFObjectTypeEnum.Reducer
                    PlaceJunction(JunctionTypeEnum.AREA_CHANGE, obj)
                    For Each o As CNFObject In obj.Split
                        PlacePipe(o)
                    Next
                Case CNFObjectTypeEnum.Tee
                    PlaceJunction(JunctionTypeEnum.TEE_AND_WYE, obj)
                    For Each o As CNFObject In obj.Split
                        PlacePipe(o)
                    Next
                Case CNFObjectTypeEnum.Valve
                    PlaceJunction(JunctionTypeEnum.VALVE, obj)
                    For Each o As CNFObject In obj.Split
                        PlacePipe(o)
                    Next
                Case CNFObjectTypeEnum.Instrument
                    PlaceJunction(JunctionTypeEnum.GENCOMP, obj)
                    For Each o As CNFObject In obj.Split
                        PlacePipe(o)
                    Next
                Case CNFObjectTypeEnum.Outlet
                    PlaceJunction(JunctionTypeEnum.SPRAY, obj)
                    For Each o As CNFObject In obj.Split
                        PlacePipe(o)
                    Next
                Case CNFObjectTypeEnum.Branch, CNFObjectTypeEnum.Coupling
                    PlaceJunction(JunctionTypeEnum.BRANCH, obj)
                    For Each o As CNFObject In obj.Split
                        PlacePipe(o)
                    Next
                Case CNFObjectTypeEnum.Other

            End Select
        Next
    End Sub

    Private Sub grdCNFObjects_MouseWheel(sender As Object, e As MouseEventArgs) Handles grdCNFObjects.MouseWheel
        With grdCNFObjects
            ' Each wheel event moves the grid five rows, whatever the size of Delta; only its sign
            ' picks the direction.
            If (e.Delta > 0 And .TopRow >= 1) Then 'Scrolling Up
                .TopRow = .TopRow - 5
            ElseIf (e.Delta < 0 And .BottomRow < .Rows) Then  'Scrolling Down,
                .TopRow = .TopRow + 5
            End If
        End With
    End Sub
End Class
