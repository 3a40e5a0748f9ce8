#Region "Imports"
Imports RENVEVIA
Imports System.Text
Imports Northwoods.Go
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports CodeBase.Workspace_Mod 'Arrow Specific'
Imports CodeBase.Modeling_Mod
Imports CodeBase.GlobalDeclarations
Imports MatLibArrow11
Imports System.Runtime.CompilerServices


#End Region

Module GISImport

    ''' <summary>
    ''' XOffset, YOffset and WorkspaceScalingFactor are set only by the pipe routines. Junction
    ''' files reuse whatever the last pipe file left here, so a junction file processed before any
    ''' pipe file is placed with zero or stale offsets.
    ''' </summary>
    Private XOffset As Double
    Private YOffset As Double
    Private WorkspaceScalingFactor As Double
    Private JunctionWasMoved As Boolean = False
    ''' <summary>
    ''' Nothing means there is nothing to report. Each list grows by one entry per message and is
    ''' reset at the start of every import.
    ''' </summary>
    Private JunctionMovedNotificationString() As String = Nothing
    Private DataConversionErrorString() As String = Nothing

    Private TempGrp As New TempGroup
    Private PipeMod As Integer = 0
    Private TempObjects As New List(Of GoObject)
    Private SkipDrawingList As New List(Of Integer)

    ''' <summary>
    ''' Adds or removes the file index to the skip list. This indicates to the Previewer/Importer to ignore the File index when drawing components on the drawing.
    ''' </summary>
    ''' <param name="FileIndex"></param>
    ''' <remarks></remarks>
    Friend Sub AddOrRemoveFileFromDrawing(FileIndex As Integer)
        ' This is a toggle: calling it twice with the same index restores the file. In this module
        ' only the preview reads the list; GISPlaceComponents places every file in the dictionary.
        If SkipDrawingList.Contains(FileIndex) Then
            SkipDrawingList.Remove(FileIndex)
        Else : SkipDrawingList.Add(FileIndex)
        End If
    End Sub

    ''' <summary>
    ''' Clears all added preview components from the workspace.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub TempObjectsClear()

        ' Each preview object is removed individually before the group itself is removed and
        ' replaced. The next preview then starts from an empty group.
        For Each TempObj In TempObjects
            FORMWorkspace.DiagramWS.Document.Remove(TempObj)
        Next

        FORMWorkspace.DiagramWS.Document.Remove(TempGrp)
        TempGrp = New TempGroup
        TempObjects.Clear()
        ' Resetting the counter makes the next preview start its colour alternation on blue again.
        PipeMod = 0
    End Sub


#Region "Preview Drawing"

    ''' <summary>
    ''' Algorithm for adding Preview Components to the workspace from the EGIS Wrapper List.
    ''' </summary>
    ''' <param name="EGISWrapperDictionary">A dictionary of EGIS Wrapper Classes with the integer Key indicating the file index this from the list of selected files at the user interface.</param>
    ''' <remarks></remarks>
    Friend Sub GISPlacePreviewComponents(EGISWrapperDictionary As Dictionary(Of Integer, EGISWrapper))

        For Each EGISObject In EGISWrapperDictionary
            Dim FileIndex = EGISObject.Key
            Dim EGISWrapperObject = EGISObject.Value

            ' Skipped files contribute nothing to the preview.
            If SkipDrawingList.Contains(FileIndex) Then Continue For

            Select Case EGISWrapperObject.ShapeFileObjectType
                Case objtypesEnum.objtypePipe
                    GISAddPreviewPipes(EGISWrapperObject)
                Case Else
                    GISAddPreviewJunctions(EGISWrapperObject)
            End Select

        Next

        'Format the Temp Goup 
        TempGrp.Movable = False
        ' The group is pinned at (50, 50) and cannot be moved, so the preview positions match the
        ' computed coordinates.
        TempGrp.Location = New PointF(50, 50)
        TempGrp.Label.Visible = False
        TempGrp.Text = ""
        'Add components to the global list 
        For Each TempPipeObject In TempGrp.PipeObjects
            TempGrp.Add(TempPipeObject)
        Next
        For Each TempJunction In TempGrp.JctObjects
            TempGrp.Add(TempJunction)
        Next

        FORMWorkspace.DiagramWS.Document.Add(TempGrp)
        ' The view is zoomed to fit only after the whole group is in the document, so the fit
        ' covers every previewed file.
        FORMMenus.DoZoom("Fit", FORMWorkspace.DiagramWS)
    End Sub

    ''' <summary>
    ''' Adds the junction preview component to the workspace.
    ''' </summary>
    ''' <param name="EGISWrapperJunctions">The EGIS Wrapper class of junctions to be added to the workspace.</param>
    ''' <remarks></remarks>
    Friend Sub GISAddPreviewJunctions(ByRef EGISWrapperJunctions As EGISWrapper)
        Dim ScalingFactor = EGISWrapperJunctions.ScalingFactor
        'File Setup 
        Dim FilePath = EGISWrapperJunctions.FilePath
        'Junction Setup 
        Dim JunctionType = EGISWrapperJunctions.JunctionObjectType
        Dim Counter = 0
        'Add Hydraulic Elements to the System Data
        For Each ShapeObject In EGISWrapperJunctions.GetShapes
            'Place components from File 
            For Each Parts In ShapeObject.GetParts
                Dim PartIndex = Parts.Key
                Dim PointList = Parts.Value
                For Each Point In PointList
                    ' Shapefile Y grows upward and workspace Y grows downward, so Y is subtracted
                    ' from the offset. For example, with scale 10, XOffset 1000 and YOffset 2000,
                    ' the point (150, 120) lands at (500, 800).
                    Dim Pt = New PointF((Point.GetX * WorkspaceScalingFactor) - XOffset, YOffset - (Point.GetY * WorkspaceScalingFactor))
                    Dim TempJunction = New TempJct(TransferPipeLayout_Form.FormUsageEnum.FormUsageENumGIS)
                    TempJunction.OriginalJunctionType = JunctionType 'The original junction type before it is converted to anything lese.
                    TempJunction.Size = New SizeF(32, 32)
                    TempJunction.Center = Pt
                    ' Junction type 999 is previewed without an icon. Every other type takes its
                    ' toolbox icon and rotation, tinted light green.
                    If JunctionType = 999 Then
                        TempJunction.Image = Nothing
                    Else : TempJunction.Image = GetJunctionIcon(JunctionType, ToolboxData(JunctionType).UserDefaultIcon, CType(ToolboxData(JunctionType).UserDefaultRotation, RotateFlipType), Color.LightGreen, False)
                    End If
                    TempGrp.JctObjects.Add(TempJunction)
                    TempObjects.Add(TempJunction)
                    Counter += 1
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Adds the pipe preview component to the workspace.
    ''' </summary>
    ''' <param name="EGISWrapperPipes">The EGIS Wrapper class of pipes to be added to the workspace.</param>
    ''' <remarks></remarks>
    Friend Sub GISAddPreviewPipes(ByRef EGISWrapperPipes As EGISWrapper)
        Dim ScalingFactor = EGISWrapperPipes.ScalingFactor
        'Pipe Setup 
        Dim Counter = 0
        Dim TotalNumberOfPoints = EGISWrapperPipes.GetTotalNumberOfPoints
        Dim PipeNumberCount = 0

        'Set up the offsets for the Offset Ceneter 
        WorkspaceScalingFactor = EGISWrapperPipes.WorkspaceScalingFactor
        XOffset = EGISWrapperPipes.XOffset * WorkspaceScalingFactor
        YOffset = EGISWrapperPipes.YOffset * WorkspaceScalingFactor
        'Add Hydraulic Elements to the System Data
        For Each ShapeObject In EGISWrapperPipes.GetShapes

            'Place components from File 
            For Each Parts In ShapeObject.GetParts
                Dim PartIndex = Parts.Key
                Dim PartPoints = Parts.Value
                Dim PointsList As New List(Of System.Drawing.PointF)
                Dim TemporaryPipe As New TempPipe(TransferPipeLayout_Form.FormUsageEnum.FormUsageENumGIS, Nothing, Nothing, Nothing, Nothing)
                For Each Point In PartPoints
                    Dim Pt = New System.Drawing.PointF((Point.GetX * WorkspaceScalingFactor) - XOffset, YOffset - (Point.GetY * WorkspaceScalingFactor))
                    PointsList.Add(Pt)
                Next
                TemporaryPipe.SetPoints(PointsList.ToArray)
                ' PipeMod persists across files and is only reset by TempObjectsClear. Consecutive
                ' parts therefore alternate blue and dark orange even across file boundaries.
                Select Case PipeMod Mod 2
                    Case 0
                        TemporaryPipe.DefaultColor = Color.Blue
                    Case 1
                        TemporaryPipe.DefaultColor = Color.DarkOrange
                End Select
                PipeMod += 1
                TempGrp.PipeObjects.Add(TemporaryPipe)
                TempObjects.Add(TemporaryPipe)
                Counter += 1
            Next
        Next
    End Sub
#End Region

#Region "Import"

    ''' <summary>
    ''' Places the GIS Components onto the Workspace from the stoed geometry list.
    ''' </summary>
    ''' <param name="EGISWrapperDictionary">The list of EGIS Wrapper Classes, each indicating a file of pipes or junctions to be added the workspace and their associated attributes. Each wrapper as assigned a list of selected pipes and junctions per file from the file selection process.</param>
    ''' <remarks></remarks>
    Friend Sub GISPlaceComponents(EGISWrapperDictionary As Dictionary(Of Integer, EGISWrapper))
        'Display Reading in Progress
        Dim TotalEGISWrapperCount = EGISWrapperDictionary.Count
        Dim EGISWrapperCount = 0

        Dim FormProgressBar = New General_ProgressBar_Form
        FormProgressBar.StartPosition = FormStartPosition.CenterScreen
        Dim MaxValueBar = 0
        ' Both message lists are cleared here so the dialogs at the end report only this import
        ' run.
        JunctionMovedNotificationString = Nothing
        DataConversionErrorString = Nothing
        ' The maximum of 100 is a placeholder. Each file replaces it with its own point count.
        FormProgressBar.SetUpProgressBarForm("Importing GIS Files", "Importing " & EGISWrapperCount & " out of " & TotalEGISWrapperCount & " GIS files...", 100, True)
        FormProgressBar.Show()
        Application.DoEvents()

        'Place the GIS Components to the worksapce model 'Preview and Import code is seperate
        For Each EGISObject In EGISWrapperDictionary
            Dim FileIndex = EGISObject.Key
            Dim EGISWrapperObject = EGISObject.Value

            MaxValueBar = EGISWrapperObject.GetShapes.Count
            EGISWrapperCount += 1

            FormProgressBar.ResetProgressBar()
            FormProgressBar.UpdateInfoLabelText("Importing " & EGISWrapperCount & " out of " & TotalEGISWrapperCount & " GIS files...")

#Disable Warning BC42020 ' Variable declared 'As Object' but will at runtime be bound to its value's type.
            Select Case EGISWrapperObject.ShapeFileObjectType
#Enable Warning BC42020 ' Variable declared 'As Object' but will at runtime be bound to its value's type.
                Case objtypesEnum.objtypePipe
                    GISPlacePipes(EGISWrapperObject, FormProgressBar)
                Case Else
                    GISPlaceJunctions(EGISWrapperObject, FormProgressBar)
            End Select
            ' Cancellation is checked here after each file, and inside each file once per shape. A
            ' shape already started is always finished.
            If FormProgressBar.Cancelled Then
                FormProgressBar.Close()
                Import_Cancel()
                Exit Sub
            End If
        Next
        FormProgressBar.Close()

        ' The dialogs open only after the progress form is closed, and only when at least one
        ' message was recorded.
        If JunctionMovedNotificationString IsNot Nothing Then
            Dim WarningInfoForm = New General_Info_Form()
            With WarningInfoForm
                .HideHelp()
                .Text = "Junctions Moved Due to Proximity on the Workspace"
                .LBL_Header.Text = "File Name with Juntion Name Moved Due to Proximity to Other Junctions on the Workspace:"
                ' The array's last index, Length - 1, is passed as the upper bound, so every
                ' recorded entry is shown.
                .ShowDataWithArray(0, 0, JunctionMovedNotificationString, JunctionMovedNotificationString.Length - 1, True, True)
            End With
            WarningInfoForm.StartPosition = FormStartPosition.CenterScreen
            WarningInfoForm.ShowDialog(FORMWorkspace)
            WarningInfoForm.Dispose()
        End If
        If DataConversionErrorString IsNot Nothing Then
            Dim ConversionErrorForm = New General_Info_Form()
            With ConversionErrorForm
                .HideHelp()
                .Text = "Data Conversion Error(s)"
                .LBL_Header.Text = "Data Conversion Error(s):"
                .ShowDataWithArray(0, 0, DataConversionErrorString, DataConversionErrorString.Length - 1, True, True)
            End With
            ConversionErrorForm.StartPosition = FormStartPosition.CenterScreen
            ConversionErrorForm.ShowDialog(FORMWorkspace)
            ConversionErrorForm.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Places the select pipe objects from the EGISWrapper list and converts the available shape file information into native pipe properties and allocates them to the pipe objects.
    ''' </summary>
    ''' <param name="EGISWrapperPipes">The EGIS Wrapper classes with the stored information related to each shape file. The EGIS wrapper stores the user select collection of pipes to be added tot he workspace.</param>
    ''' <param name="FormProgressBar">The general progress bar form at the user interface indicating the stauts of the import process of pipes to the workspace.</param>
    ''' <remarks></remarks>
    Friend Sub GISPlacePipes(EGISWrapperPipes As EGISWrapper, ByRef FormProgressBar As General_ProgressBar_Form)
        Dim ScalingFactor = EGISWrapperPipes.ScalingFactor
        'Pipe Setup 
        Dim Counter = 0
        Dim TotalNumberOfPoints = EGISWrapperPipes.GetTotalNumberOfPoints
        Dim PipeNumberCount = 0

        'Set up the offsets for the Offset Ceneter 
        FormProgressBar.ChangeProgressBarMaxValue(TotalNumberOfPoints)
        WorkspaceScalingFactor = EGISWrapperPipes.WorkspaceScalingFactor
        ' Subtracting 500 from XOffset and adding 500 to YOffset shifts imported elements 500
        ' units right and 500 units down from the preview. With scale 1 and a pipe-file offset of
        ' (1000, 2000), the point (1200, 1900) is placed at (700, 600) instead of (200, 100).
        XOffset = EGISWrapperPipes.XOffset * WorkspaceScalingFactor - 500
        YOffset = EGISWrapperPipes.YOffset * WorkspaceScalingFactor + 500
        Dim ImportNotes As New StringBuilder()
        'Add Hydraulic Elements to the System Data
        For Each ShapeObject In EGISWrapperPipes.GetShapes

            If FormProgressBar.Cancelled Then Exit Sub

            'Place components from File 
            For Each Parts In ShapeObject.GetParts
                Dim PartIndex = Parts.Key
                Dim PointList = Parts.Value
                ' The pipe number shown to users and the array slot are separate values. The slot
                ' is always MaxPipeIndex after it has been incremented, and ReDim Preserve grows
                ' PipeObj by exactly that one slot.
                Dim NewPipeNumber = FindAvailPipeNum(-1)
                MaxPipeIndex += 1
                Dim NewPipeIndex = MaxPipeIndex

                ReDim Preserve PipeObj(MaxPipeIndex)
                PipeObj(NewPipeIndex) = New Pipe_Cls
                PipeObj(NewPipeIndex).PipeIndex = MaxPipeIndex
                PipeObj(NewPipeIndex).ScenarioName = ScenarioMgr.CurrentPathName
                PipeObj(NewPipeIndex).Number = NewPipeNumber
                ' This back-reference from the diagram link to its Pipe_Cls is what the later With
                ' GoPipeObject.RENVEVIAPipe block relies on to reach the new pipe.
                PipeObj(NewPipeIndex).GoPipe.AFTPipe = PipeObj(MaxPipeIndex)
                FORMWorkspace.DiagramWS.AllowSelect = False
                Dim GoPipeObject = PipeObj(MaxPipeIndex).GoPipe
                FORMWorkspace.DiagramWS.Document.Add(GoPipeObject)
                FORMWorkspace.DiagramWS.Document.LinksLayer.MoveBefore(Nothing, GoPipeObject)

                ' The notes keep the raw shapefile coordinates, before scaling and offsetting.
                ' ImportNotes is cleared after each part so a pipe holds only its own points.
                ImportNotes.AppendLine("Shape: " & ShapeObject.GetShapeIndex & "  Part: " & PartIndex)
                For Each Point In PointList
                    ImportNotes.AppendLine("Point " & Point.GetpointNumber & ":  (X: " & Point.GetX & ", Y: " & Point.GetY & ")")
                    'Add Points to the Go Pipe Object 
                    Dim Pt = New PointF((Point.GetX * WorkspaceScalingFactor) - XOffset, YOffset - (Point.GetY * WorkspaceScalingFactor))
                    ' Points are added in file order, so the first point of the part becomes the
                    ' start of the pipe.
                    GoPipeObject.RealLink.AddPoint(Pt)
                    Counter += 1
                    FormProgressBar.UpdateProgressBar(Counter)
                Next

                PipeObj(NewPipeIndex).Notes = RemoveNotesCRLF(ImportNotes.ToString, "", True)
                ImportNotes.Clear()

                FORMWorkspace.DiagramWS.GridSnapDrag = GoViewSnapStyle.None
                FORMWorkspace.DiagramWS.Selection.Clear()
                ' Only the new pipe is selected while its attributes are applied. The selection is
                ' cleared again once its label is updated.
                FORMWorkspace.DiagramWS.Selection.Add(GoPipeObject)

                With GoPipeObject.AFTPipe
                    'Place Attributes
                    If EGISWrapperPipes.GetSelectedLabelIndex <> -1 Then
                        Dim ConvertedData As Object = Nothing
                        ConvertDataFromShapefile("Label", ConvertedData, ShapeObject.GetFieldData(EGISWrapperPipes.GetSelectedLabelIndex), "String", ShapeObject.GetShapeIndex, EGISWrapperPipes.ShapeFileObjectType)
                        If ConvertedData IsNot Nothing Then
                            .Name = ConvertedData
                            ' The label display mode is switched only when a name was actually
                            ' converted.
                            .ShowNameNum = 3
                        End If
                    End If
#Disable Warning BC42303 ' Language specification does not permit this type character here; type character ignored.
                    If EGISWrapperPipes.GetInnerDiameterIndex <> -1 Then
                        Dim ConvertedData As Object = Nothing
                        ConvertDataFromShapefile("Inner Diameter", ConvertedData, ShapeObject.GetFieldData(EGISWrapperPipes.GetInnerDiameterIndex), "Single", ShapeObject.GetShapeIndex, EGISWrapperPipes.ShapeFileObjectType)
                        If ConvertedData IsNot Nothing Then
                            ' Material, size and material type are set to "None" together with the
                            ' ID, so the pipe takes its diameter from the file value rather than
                            ' from a material table.
                            .Material = "None"
                            .Size = "None"
                            .MaterialType = "None"
                            .ID = ConvertedData
                            .IDUnits = EGISWrapperPipes.GetInnerDiameterUnits
                        End If
                    End If
                    If EGISWrapperPipes.GetFrictionDataIndex <> -1 Then
                        Dim ConvertedData As Object = Nothing
                        ConvertDataFromShapefile("Friction Data", ConvertedData, ShapeObject.GetFieldData(EGISWrapperPipes.GetFrictionDataIndex), "Single", ShapeObject.GetShapeIndex, EGISWrapperPipes.ShapeFileObjectType)
                        If ConvertedData IsNot Nothing Then
                            .RoughnessDB = "None"
                            ' Every branch first sets RoughnessUnits to "None". Only method 0 then
                            ' applies the file's friction units; all other methods leave the units
                            ' at "None". A method code not listed here leaves the roughness value
                            ' unchanged, although RoughnessDB has already been set to "None".
                            Select Case EGISWrapperPipes.GetFrictionMethodSelection
                                Case 0 'SI
                                    .RoughnessUnits = "None"
                                    .RoughnessType = 0
                                    .Roughness = ConvertedData
                                    .RoughnessUnits = EGISWrapperPipes.GetFrictionUnits
                                Case 1 'DW
                                    .RoughnessUnits = "None"
                                    .RoughnessType = 1
                                    .Roughness = ConvertedData
                                Case 3 'H-W Mat'l Ctr
                                    .RoughnessUnits = "None"
                                    .RoughnessType = 3
                                    .Roughness = ConvertedData
                                    .RoughnessUnits = "None"
                                Case 4 'C-M
                                    .RoughnessUnits = "None"
                                    .RoughnessType = 4
                                    .Roughness = ConvertedData
                                Case 5 'K-S
                                    .RoughnessUnits = "None"
                                    .RoughnessType = 5
                                    .Roughness = ConvertedData
                                Case 6 'C Value
                                    .RoughnessUnits = "None"
                                    .RoughnessType = 6
                                    .Roughness = ConvertedData
                                Case 8 'Leff
                                    .RoughnessUnits = "None"
                                    .RoughnessType = 8
                                    .Roughness = ConvertedData
                                Case 9 'f
                                    .RoughnessUnits = "None"
                                    .RoughnessType = 9
                                    .Roughness = ConvertedData
                            End Select
                        End If
                    End If
#Enable Warning BC42303 ' Language specification does not permit this type character here; type character ignored.
                    ' Unit selections use the string "-1" for "not chosen". Numeric field indexes
                    ' use -1.
                    If EGISWrapperPipes.GetLengthUnits <> "-1" Then .LengthUnits = EGISWrapperPipes.GetLengthUnits
                    If EGISWrapperPipes.GetElevationUnits <> "-1" Then .ElevationUnits = EGISWrapperPipes.GetElevationUnits
                    'Length

                    If EGISWrapperPipes.GetLengthDataIndex <> -1 Then
                        Dim ConvertedData As Object = Nothing
                        ConvertDataFromShapefile("Length", ConvertedData, ShapeObject.GetFieldData(EGISWrapperPipes.GetLengthDataIndex), "Single", ShapeObject.GetShapeIndex, EGISWrapperPipes.ShapeFileObjectType)
                        If ConvertedData IsNot Nothing Then
                            .AddLengthSegment(ConvertedData, 0)
                        End If
                    Else : .AddLengthSegment(EGISWrapperPipes.GetScaledPipeLengths(PipeNumberCount), 0)
                    End If

                    .UpdateLabel(True)
                End With

                UpdateObjectLabel(GoPipeObject)
                FORMWorkspace.DiagramWS.Selection.Clear()
                PipeNumberCount += 1
            Next
        Next

        ' The model and pipe change effects run once per file, after all of its pipes are placed,
        ' not once per pipe.
        ModelChangeEffect(-1, True, False)
        PipeChangeEffect(0, True)
        FORMWorkspace.UpdateSelectionCount(True, True)
        FORMMenus.DoZoom("Fit", FORMWorkspace.DiagramWS)
    End Sub

    ''' <summary>
    ''' Places the select junction objects from the EGISWrapper list and converts the available shape file information into native junction properties and allocates them to the pipe objects.
    ''' </summary>
    ''' <param name="EGISWrapperJunctions">The EGIS Wrapper classes with the stored information related to each shape file. The EGIS wrapper stores the user select collection of junctions to be added tot he workspace.</param>
    ''' <param name="FormProgressBar">The general progress bar form at the user interface indicating the stauts of the import process of junctions to the workspace.</param>
    ''' <remarks></remarks>
    Friend Sub GISPlaceJunctions(EGISWrapperJunctions As EGISWrapper, ByRef FormProgressBar As General_ProgressBar_Form)
        Dim ScalingFactor = EGISWrapperJunctions.ScalingFactor
        'Junction Setup 
        Dim JunctionType = EGISWrapperJunctions.JunctionObjectType
        Dim TotalNumberOfPoints = EGISWrapperJunctions.GetTotalNumberOfPoints
        FormProgressBar.ChangeProgressBarMaxValue(TotalNumberOfPoints)
        Dim Counter = 0
        'Add Hydraulic Elements to the System Data
        For Each ShapeObject In EGISWrapperJunctions.GetShapes

            If FormProgressBar.Cancelled Then Exit Sub

            FORMWorkspace.DiagramWS.GridSnapDrag = GoViewSnapStyle.None
            'Place components from File 
            For Each Parts In ShapeObject.GetParts
                Dim PartIndex = Parts.Key
                Dim PointList = Parts.Value
                For Each Point In PointList
                    ' This flag is reset for each point so a move notice cannot carry over from
                    ' the previous junction.
                    JunctionWasMoved = False
                    Dim Pt = New PointF((Point.GetX * WorkspaceScalingFactor) - XOffset, YOffset - (Point.GetY * WorkspaceScalingFactor))

                    ' Each junction is wrapped in its own "Insert Junction" transaction, so every
                    ' insertion is a separate undoable step.
                    FORMWorkspace.DiagramWS.StartTransaction()
                    Dim point2d As New PointF(Pt.X, Pt.Y)
                    ' The new junction is taken to be the one at MaxJctIndex, so JunctionDragEnd
                    ' must leave the inserted junction in that slot.
                    FORMWorkspace.JunctionDragEnd(JunctionType, point2d.X, point2d.Y, Workspace_Form.CtrlKeyDownEnum.None, True, EGISWrapperJunctions.FilePath, FORMWorkspace.Name)
                    'Converts the file data into Hydraulic Element Data 
                    Dim JunctionObject = JctObj(MaxJctIndex)

                    'Assign the Data from the EGIS objects to Variable in the Junction Class 
                    If EGISWrapperJunctions.GetSelectedLabelIndex <> -1 Then
                        Dim ConvertedData As Object = Nothing
                        ConvertDataFromShapefile("Label", ConvertedData, ShapeObject.GetFieldData(EGISWrapperJunctions.GetSelectedLabelIndex), "String", ShapeObject.GetShapeIndex, EGISWrapperJunctions.ShapeFileObjectType, EGISWrapperJunctions.JunctionObjectType)
                        If ConvertedData IsNot Nothing Then
                            JunctionObject.Name = ConvertedData
                            JunctionObject.ShowNameNum = 3
                        End If
                    End If
#Disable Warning BC42303 ' Language specification does not permit this type character here; type character ignored.
                    If EGISWrapperJunctions.GetElevationDataIndex <> -1 Then
                        Dim ConvertedData As Object = Nothing
                        ConvertDataFromShapefile("Elevation", ConvertedData, ShapeObject.GetFieldData(EGISWrapperJunctions.GetElevationDataIndex), "Single", ShapeObject.GetShapeIndex, EGISWrapperJunctions.ShapeFileObjectType, EGISWrapperJunctions.JunctionObjectType)
                        If ConvertedData IsNot Nothing Then
                            JunctionObject.Elevation = ConvertedData
                            JunctionObject.ElevationUnits = EGISWrapperJunctions.GetElevationUnits
                        End If
                    End If
                    'Assign the Data from the EGIS objects to Variables in the Type Class
                    Select Case JunctionType

                        Case JunctionTypeEnum.BRANCH
                        Case JunctionTypeEnum.PUMP
                            ' Only an assigned flow is imported for pumps. A successful conversion
                            ' switches the pump to assigned-flow mode with no control and speed
                            ' -1, and stores the value as the design flow in the file's flow
                            ' units.
                            If EGISWrapperJunctions.GetAssignedFlowRateIndex <> -1 Then
                                Dim ConvertedData As Object = Nothing
                                ConvertDataFromShapefile("Assigned Flow", ConvertedData, ShapeObject.GetFieldData(EGISWrapperJunctions.GetAssignedFlowRateIndex), "Single", ShapeObject.GetShapeIndex, EGISWrapperJunctions.ShapeFileObjectType, EGISWrapperJunctions.JunctionObjectType)
                                If ConvertedData IsNot Nothing Then
                                    With JunctionObject.JPump
                                        .PumpType = PumpTypeEnum.PumpTypeVolFlow
                                        .ControlType = PumpCtrlTypeEnum.PumpCtrlTypeNone
                                        .ControlValue = 0
                                        .ControlUnits = "None"
                                        .Speed = -1
                                        .CurrentConfig = 0
                                        .DesignFlowHeadUnits = EGISWrapperJunctions.GetAssignedFlowRateUnits
                                        .DesignFlowHead = CSng(ConvertedData)

                                    End With
                                End If
                            End If
                        Case JunctionTypeEnum.VALVE

                        ' Tanks convert the elevation field a second time. A bad value therefore
                        ' adds two error messages for the same shape, and a failed conversion
                        ' leaves BottomTankElevationFt unchanged.
                        Case JunctionTypeEnum.TANK
                            Dim BottomElevationObject As Object = Nothing
                            Dim ElevationObject As Object = Nothing
                            If EGISWrapperJunctions.GetElevationDataIndex <> -1 Then
                                ConvertDataFromShapefile("Elevation", ElevationObject, ShapeObject.GetFieldData(EGISWrapperJunctions.GetElevationDataIndex), "Single", ShapeObject.GetShapeIndex, EGISWrapperJunctions.ShapeFileObjectType, EGISWrapperJunctions.JunctionObjectType)
                                If ElevationObject IsNot Nothing Then
                                    ' The elevation is scaled to feet by the factor from
                                    ' Convert_To_Feet. A factor of 3.28 turns 10 into 32.8.
                                    JunctionObject.JTank.BottomTankElevationFt = ElevationObject * Convert_To_Feet(EGISWrapperJunctions.GetElevationUnits)
                                Else : ElevationObject = 0
                                End If
                            End If
                    End Select

#Enable Warning BC42303 ' Language specification does not permit this type character here; type character ignored.
                    JunctionObject = Nothing

                    FORMWorkspace.DiagramWS.FinishTransaction("Insert Junction")
                    Counter += 1
                    FormProgressBar.UpdateProgressBar(Counter)
                Next
            Next
        Next
        ' The change effects and model status update run once per junction file, after all of its
        ' junctions are placed.
        ModelChangeEffect(-1, True, False)
        JctChangeEffect(0, True)
        SolveMod.SetModelStatus(False, False, True)
        FORMWorkspace.UpdateSelectionCount(True, True)
        FORMMenus.DoZoom("Fit", FORMWorkspace.DiagramWS)
    End Sub

    ''' <summary>
    ''' Converts shapefile data from a string to the native Arrow variable type. 
    ''' </summary>
    ''' <param name="DataVariableName">The descriptive string used to name the variable </param>
    ''' <param name="DataVariable">Adds the variable into the procedure and returns the the variable post variable type conversion from the string.</param>
    ''' <param name="DataToConvert">The variable data to be converted from the original type (as a string) to the native variable type</param>
    ''' <param name="DataTypeOfVariable">A string to give to the type conversion to map the original string the intended native variable type</param>
    ''' <param name="ShapeIndex">The shape index most likely associated with the component on the shape file to indicate which shape and what file the variable originated from.</param>
    ''' <remarks></remarks>
    Private Sub ConvertDataFromShapefile(DataVariableName As String, ByRef DataVariable As Object, DataToConvert As Object, DataTypeOfVariable As String, ShapeIndex As Integer, ShapeType As objtypesEnum, Optional JunctionType As JunctionTypeEnum = 0)
        ' Any conversion failure is caught here, logged, and returned as Nothing. Every caller
        ' skips the assignment when it receives Nothing. A type name not listed below leaves
        ' DataVariable as passed in.
        Try
            Select Case DataTypeOfVariable
                Case "String"
                    DataVariable = CStr(DataToConvert)
                Case "Integer"
                    DataVariable = CInt(DataToConvert)
                Case "Single" '.Roughness
                    ' Numeric fields go through CDecimalRead on the string form before being cast.
                    ' A Single that cannot hold the parsed value also fails into the catch block.
                    DataVariable = CSng(CDecimalRead(CStr(DataToConvert)))
                Case "Double" '.Volume, .Elevation
                    DataVariable = CDbl(CDecimalRead(CStr(DataToConvert)))
            End Select
        Catch ex As Exception
            If DataConversionErrorString Is Nothing Then
                ' The first error creates a one-element array. Each later error grows it by
                ' exactly one slot, and the message is written to that slot.
                ReDim DataConversionErrorString(0)
            Else : ReDim Preserve DataConversionErrorString(DataConversionErrorString.Length) 'Preserving the array.
            End If
            Select Case ShapeType
                Case objtypesEnum.objtypePipe
                    ' ShapeIndex is the shape's position in the file, not the pipe or junction
                    ' number assigned in the model.
                    DataConversionErrorString(DataConversionErrorString.Length - 1) = DataVariableName & " error on pipe " & ShapeIndex & ". Could not convert """ & DataToConvert & """ to a " & DataTypeOfVariable & "."
                Case objtypesEnum.objtypeJct
                    ' TANK errors are reported as "reservoir". For a junction type not listed
                    ' here, the new slot is left as Nothing.
                    Select Case JunctionType
                        Case JunctionTypeEnum.BRANCH
                            DataConversionErrorString(DataConversionErrorString.Length - 1) = DataVariableName & " error on branch " & ShapeIndex & ". Could not convert """ & DataToConvert & """ to a " & DataTypeOfVariable & "."
                        Case JunctionTypeEnum.PUMP
                            DataConversionErrorString(DataConversionErrorString.Length - 1) = DataVariableName & " error on pump " & ShapeIndex & ". Could not convert """ & DataToConvert & """ to a " & DataTypeOfVariable & "."
                        Case JunctionTypeEnum.TANK
                            DataConversionErrorString(DataConversionErrorString.Length - 1) = DataVariableName & " error on reservoir " & ShapeIndex & ". Could not convert """ & DataToConvert & """ to a " & DataTypeOfVariable & "."
                        Case JunctionTypeEnum.VALVE
                            DataConversionErrorString(DataConversionErrorString.Length - 1) = DataVariableName & " error on valve " & ShapeIndex & ". Could not convert """ & DataToConvert & """ to a " & DataTypeOfVariable & "."
                    End Select
            End Select
            DataVariable = Nothing
        End Try

    End Sub

    ''' <summary>
    '''  Clears imported components from model 
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub Import_Cancel()
        Dim CancelForm = New Cancel_Form
        CancelForm.Show()
        ' The message form is shown before the delete so the user sees progress while the
        ' workspace is cleared.
        CancelForm.ShowGenericMessage(AFTAppName, "Clearing import components from file. Please wait...", False)
        FORMWorkspace.SelectAll()
        FORMMDI.MNU_EditDelete()
        ' The view first zooms to fit the now-cleared workspace, then zooms to 100.
        FORMMenus.DoZoom("Fit", FORMWorkspace.DiagramWS)
        FORMMenus.DoZoom("100", FORMWorkspace.DiagramWS)
        CancelForm.Close()
    End Sub

#End Region


End Module
