Option Compare Text
Option Strict Off
Option Explicit On

Partial Module Graphics

    ''' <summary>
    ''' This routine sets the defaults values for Visual Report preferences
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub ResetVRSettings(ByRef LocalUDT As VisualPrefInfo)

        Dim i As Integer ' Loop index
        Dim BitNum As Integer ' Bit number of VR Color Map Options

        ' In EXE_Mode a failing assignment is skipped and the rest of the defaults are still set.
        ' Otherwise the error propagates to the caller.
        If EXE_Mode Then On Error Resume Next

        ' Called before any field is set, so nothing it writes can overwrite the defaults below.
        LocalUDT.Initialize()

        ' Set the title positions (-1 turns off the title adjustments and therefore places it in the top
        ' slot and centered) in the view on the diagram
        LocalUDT.VRTitleX = -1
        LocalUDT.VRTitleY = -1

        ' Set the value that locates the top left corner of the Visual Report legend box.
        LocalUDT.VRLegendX = -1
        LocalUDT.VRLegendY = -1

        ' Indicate whether or not the filename of the system is to be displayed on the
        ' Visual Report report
        LocalUDT.ShowTitle = -1
        ' These flags must stay -1 to mean on, not 1, because ChangeVisualReportLabelVisibility
        ' and PlaceVRTitleTextOnDiagram compare ShowTitle and ShowFilename with = -1.
        LocalUDT.ShowFilename = -1
        LocalUDT.ShowScenarioName = -1

        ' Toggles whether or not to show the time-based (transient) parameters in the diagram
        LocalUDT.ShowTime = 0 ' normally false

        ' Toggles whether or not to show the case comment in the diagram
        LocalUDT.ShowComment = 0 ' normally false

        ' Toggles whether or not to show the unit-based parameters in the diagram
        LocalUDT.ShowUnits = 0

        ' Number of significant digits to show for parameters
        LocalUDT.Digits = 2

        ' Boolean to show OR NOT show the closed system symbols
        LocalUDT.UseClosedSymbols = WorkspacePref.UseClosedSymbols

        ' Boolean to show OR NOT show the merges and diverges as a closed system
        LocalUDT.UseClosedStyle = -1

        ' Boolean to show OR NOT show the symbols before a solution has been
        ' generated
        LocalUDT.ShowWkspcSymbols = 0

        ' Boolean to show OR NOT show the linked pipes in the output window.
        LocalUDT.VRShowLinkedPipes = 0

        ' Boolean to show OR NOT show the background picture in the output window.
        LocalUDT.ShowBackgroundPicture = 0

        ' Boolean to show OR NOT show the grid lines in the output window
        LocalUDT.ShowGrid = 0

        ' Boolean for automatically refreshing the output window once the simulation finishes
        LocalUDT.AutoRefresh = -1

        ' Onscreen color mapping boolean options for each type of Number Option
        ' 1st: Auto Increment, 2nd: Rounded Increments
        PutBit(1, 1, LocalUDT.VRColorMapOptions)


        ' Default fixed min and max to off
        PutBit(1, 3, LocalUDT.VRColorMapOptions)

        ' Default VR color maps to none and VR color map params to default
        Dim VRColorMapScale(2, 1) As Single
        Dim VRColorMapMinMax(2, 1) As Integer
        Dim VRColorMapSigFigs(2, 1) As Integer
        ' One entry per report image, indexes 0 to 2. VRColorMaps is later indexed by
        ' CurrentVRImage, so the arrays must hold at least three entries.
        For i = 0 To 2
            ' On-screen color mapping parameter for each vis report diagram
            LocalUDT.VRColorMaps(i) = 0 '  cmapNone
            LocalUDT.VRColorMapParam(i) = 0
            ' On-screen color mapping units for each vis report diagram
            LocalUDT.VRColorMapUnits(i) = "None"
            LocalUDT.VRColorMapAbs(i) = 0
            ' Number of parameters per group to show
            LocalUDT.NumPipeParams(i) = 0
            LocalUDT.NumHTParams(i) = 0
            LocalUDT.NumPipeSlurryParams(i) = 0
            LocalUDT.NumPipeSizingParams(i) = 0
            LocalUDT.NumForceParams(i) = 0
            LocalUDT.NumJctParams(i) = 0
            LocalUDT.NumPumpParams(i) = 0
            LocalUDT.NumValveParams(i) = 0
            LocalUDT.NumHEXParams(i) = 0
            LocalUDT.NumReservoirParams(i) = 0
        Next

        ' Visual Report Parameter Filter defaults
        LocalUDT.VRParamFilter(0) = 1
        LocalUDT.VRParamFilter(1) = 0

        LocalUDT.MaxVRImages = 9999

        'Animation Settings Defaults
        LocalUDT.AnimateOn = False
        LocalUDT.AnimateDataType = PipeAnimationTypeEnum.Absolute
        LocalUDT.AnimateLabelScaleLocation = New PointF(512, 12)
        LocalUDT.AnimateLabelTimeLocation = New PointF(612, 12)
        LocalUDT.AnimateParameter = transFilePipeEnum.transFilePipePressureStatic
        ' The units come from the static pressure group so they match AnimateParameter above.
        ' Change both together.
        LocalUDT.AnimateParameterUnits = ParameterData.PreferredUnits(transParamGroupEnum.transParamGroupPressureStatic)
        LocalUDT.AnimatePipeTagsDisabled.Clear()
        LocalUDT.AnimatePipeThickness = 10
        LocalUDT.AnimateScaleMax = 0
        LocalUDT.AnimateScaleMin = 0
        LocalUDT.AnimateShowBorders = True
        LocalUDT.AnimateShowSmoothColors = False
        LocalUDT.AnimateAutoScale = True
        LocalUDT.AnimateJunctionSize = 10
        LocalUDT.AnimateJunctionLines = False
        ' Color.Empty means no custom background. PlaceVRTitleTextOnDiagram then uses the
        ' workspace text colour instead of a contrasting one.
        LocalUDT.VRBackColor = Color.Empty
        LocalUDT.AnimateUseInvertedScale = False

    End Sub

    Public Sub SetupVR()

        ' This only clears a pending error state.
        If Err.Number Then Err.Clear()

    End Sub

    Public Function TextColor() As Color
        ' using the 
        ' default forground color for the workspace
        TextColor = WorkspacePref.JctLabelColor


    End Function
    ''' <summary>
    ''' This subroutine removes all labels from labels collection IF either the label is not displayed in SetVRDispDefault 
    ''' subroutine or those labels are unloaded from labels collection when the program is terminating. 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub UnLoadVRLabCtrls()

        ' Any exception from clearing is discarded, so callers such as shutdown keep going.
        Try
            FORMVisual.LBL_ObjText.Clear()
        Catch ex As Exception

        End Try

    End Sub

    Public Sub VRObjImgCtrl(ObjIndex As Integer, ByRef ScaleRatio As Single, ByRef UseColor As Integer, Optional ByRef TimeStep As Integer = -1)
        ' objtype = 1 if pipe, 2 if junction
        Dim ObjType As Integer
        ' objnum = pipe or junction number
        Dim ObjNum As Integer
        Dim JctNum As Integer
        Dim ObjForm As Integer
        Dim k As Integer
        Dim ImgNum As Integer
        Dim MaxLines As Integer
        Dim ArrayCounter As Integer
        Dim TempLine(12) As String
        Dim TempLineStr As String

        If EXE_Mode Then On Error Resume Next

        ' The sign of ObjIndex encodes the type. -5 means pipe 5, 5 means junction 5, and 0 falls
        ' into the junction branch as junction 0.
        If ObjIndex < 0 Then
            ObjType = 1
            ObjNum = -ObjIndex
            JctNum = 0
            ObjForm = PipeObj(ObjNum).VRIndex
        Else
            ObjType = 2
            ObjNum = 0
            JctNum = ObjIndex
            ObjForm = JctObj(JctNum).VRIndex
        End If

        ImgNum = ObjForm

        ' A negative VRIndex means the object has no label control on the report.
        If ImgNum < 0 Then Exit Sub

        ' The text is cleared first, so any early exit below leaves an empty label rather than
        ' stale text.
        FORMVisual.LBL_ObjText(ImgNum).Text = ""

        If ObjType = 1 Then
        Else
        End If
        Dim TempSCLabelText As String
        FORMVisual.LBL_ObjText(ImgNum).SCLabelText = TempSCLabelText
        FORMVisual.LBL_ObjText(ImgNum).SCLabelColor = WorkspacePref.ClosedJctColor
        If MaxLines <= 0 Then Exit Sub
        If ArrayCounter <= 0 Then Exit Sub

        FormatObjLabel(FORMVisual.LBL_ObjText(ImgNum), ScaleRatio, ObjType)

        ' Only junctions are coloured from the colour map, because JctNum is 0 for pipes. UseColor
        ' must be -1, not just non-zero.
        If UseColor = -1 And JctNum > 0 Then
            ' prepare font color based on colormap
            FORMVisual.LBL_ObjText(ImgNum).TextColor = GetColorMapColor(JctNum)
        End If

        For k = 1 To ArrayCounter - 1
            FORMVisual.LBL_ObjText(ImgNum).Text = FORMVisual.LBL_ObjText(ImgNum).Text & TempLine(k) & vbCrLf
        Next k
        FORMVisual.LBL_ObjText(ImgNum).Text = FORMVisual.LBL_ObjText(ImgNum).Text & TempLine(ArrayCounter)


    End Sub

    ''' <summary>
    ''' Erase all outputs that are no longer valid.
    ''' </summary>
    ''' <param name="CalledFromStart"> A value indicating if subroutine is called when the begin or end section of
    ''' each module is initialized.</param>
    ''' <param name="ClearArchive">A value indicating if an archive is to be cleared
    ''' for the current scenario.</param>
    ''' <param name="ConfirmClear">A value indicating if clear output dialog is to be launched.</param>
    ''' <param name="UserCancel">This value tells the user has cancelled the confirm clear dialog.</param>
    ''' <param name="ResetStatusAndWksp">Subroutine set the status to edit and 
    ''' workspace is set as unmodified if ResetStatusAndWksp is set to true.</param>
    ''' <remarks></remarks>
    Friend Sub ClearOutputWindows(ByRef CalledFromStart As Boolean, Optional ByRef ClearArchive As Boolean = True, Optional ByRef ConfirmClear As Boolean = False, Optional ByRef UserCancel As Boolean = False, Optional ByRef ResetStatusAndWksp As Boolean = False)

        Dim JctIndex As Integer          ' Junction Array Index
        Dim PipeIndex As Integer         ' Pipe Array Index
        Dim LayerID As Integer ' Selected color map layer
        ' IsThereOutput is an integer flag set to 0 or -1 below, so Not here is bitwise: Not 0 is
        ' -1 (true) and Not -1 is 0 (false).
        If Not OutputData.IsThereOutput And Not CalledFromStart Then

            If (OutputData.NeedToCheckChildOutput And ClearArchive) = True Then
                ComponentData.ScenarioMgr.ClearCurrentArchive(True, False)
                OutputData.NeedToCheckChildOutput = False
            End If

        Else
            If (EXE_Mode) Then

                On Error Resume Next

            End If


            ' When run through the API the confirmation dialog is never shown. A cancel is passed
            ' back through the ByRef UserCancel and returns before anything is erased.
            If ConfirmClear AndAlso Not AFTAPI.APIRun Then
                UserCancel = UserCancelCheck(False, CalledFromStart)
                If UserCancel Then
                    Exit Sub
                End If
            End If

            Dim AnnotationIndex As Integer ' Annotation Array Index

            ' annotations
            If Not ComponentData.AnnotationMgr Is Nothing Then
                With ComponentData.AnnotationMgr
                    For AnnotationIndex = 1 To .NumAnnotations
                        ' Graph annotations are only flagged to refresh, not cleared, so they
                        ' redraw from the new data.
                        If TypeOf .Annotation(AnnotationIndex).GoAnnotation Is AFTView_GraphAnnotation Then
                            CType(.Annotation(AnnotationIndex).GoAnnotation, AFTView_GraphAnnotation).RefreshGraph = True
                        End If
                    Next
                End With
            End If

            EraseSolverArrays()

            FORMOutput.ClearWarningLevel()

            ShowLinkPipesInColor(0)

            If Not CalledFromStart Then

                ' THERE WILL NO LONGER BE ANY OUTPUT DISPLAYED
                OutputData.IsThereOutput = 0

                ' Suppress text

                If Not SuppressApplyDisplayText Then LayerApplySelectedTextParameters(objtypesEnum.objtypeBoth)

                'NOW THAT THE OUTPUT WINDOW IS CLEAN, IT IS POPULATED WITH INPUT DATA
                OutputData.IsThereOutput = -1


            End If



            ' make changes to labels/symbols on workspace
            If Not -CalledFromStart > 0 Then

                ClearModelStatus(True)

                If Not CalledFromStart Then GraphicsChange = True

                ' DEFAULT TO THE INPUT MODE
                SetModelStatus(False, False, True)

            End If

            'THERE WILL BE NO LONGER BE ANY OUTPUT DISPLAYED
            OutputData.IsThereOutput = 0

            If CalledFromStart Then
                ' The first argument to ClearCurrentArchive is False only when called from start.
                ' In UserCancelCheck the dialog text mentions children only in the not-from-start
                ' case.
                If ClearArchive Then
                    ComponentData.ScenarioMgr.ClearCurrentArchive(False, CalledFromStart)
                End If
            Else
                If ClearArchive Then
                    ComponentData.ScenarioMgr.ClearCurrentArchive(True, CalledFromStart)
                End If
            End If
            OutputData.NeedToCheckChildOutput = False

            ' Reset Component Costs and Buy Prices
            For PipeIndex = 1 To MaxPipeIndex
                PipeObj(PipeIndex).ResetCostTypeAmounts(0, objtypesEnum.objtypePipe)
                PipeObj(PipeIndex).ResetCostTypeAmounts(0, objtypesEnum.objtypeAddLoss)
            Next PipeIndex
            For JctIndex = 1 To MaxJctIndex
                JctObj(JctIndex).ResetCostTypeAmounts(0)
            Next JctIndex

            'SOME OUTPUT MAY STILL REMAIN BUT NOT FOR THIS JUNCTION
            FORMOutput.ClearFormOutputCtrls(0)


            ClearOutputDependentWindows()
            ' With the output gone, Graph Results' data panel is unloaded, so the next output's
            ' model fills its lists again (as ClearGraphs does at start).
            FORMGraphData.ReInit(True)

            ' reset status to editable and wksp to modified
            If ResetStatusAndWksp Then SolveMod.SetModelStatus(CalledFromStart, , True)

            ' If theres a selected color map layer, refresh model on workspace
            LayerID = FORMMDI.WorkspaceLayers.CurrentColorMapLayerID
            If LayerID > 0 Then
                ' ContainsKey guards the dictionary lookups below, which would throw
                ' KeyNotFoundException for a layer ID with no colour map info.
                If Workspace_Layers_Module.ColorMapInfoByLayer.ContainsKey(LayerID) Then
                    If Workspace_Layers_Module.ColorMapInfoByLayer(LayerID).IsAnimLayer Then
                        ' Parameter IDs are looked up by absolute value, so a negative stored ID
                        ' indexes the same table entry. The animation layer is reset only when its
                        ' parameter is not an input type.
                        If Not PipeTransOutputParams(Math.Abs(Workspace_Layers_Module.ColorMapInfoByLayer(LayerID).AnimSettings.AnimParameter)).InputType Then
                            ResetAnimBarAndLabels()
                            ApplyPipeAndJunctionLayers()
                        End If
                    Else

                        ' Recolour only when the layer's own ParamID is not an input parameter,
                        ' but only for non-slurry groups that are either in an application other
                        ' than these two, not transient, or animated on an input parameter. Every
                        ' other case, including every slurry layer, is always recoloured.
                        If Workspace_Layers_Module.ColorMapInfoByLayer(LayerID).Group <> OutputParamGroupEnum.paramGroupSlurry AndAlso
                        (Not (Common_Mod.GetAppNumber() = AFTAPINumbers.AFTimpulse Or Common_Mod.GetAppNumber() = AFTAPINumbers.AFTpowerVB) OrElse
                        Not IsParamGroupTransient(Workspace_Layers_Module.ColorMapInfoByLayer(LayerID).Group) OrElse
                        PipeTransOutputParams(Math.Abs(Workspace_Layers_Module.ColorMapInfoByLayer(LayerID).AnimSettings.AnimParameter)).InputType) Then
                            If Not PipeOutputParams(Math.Abs(Workspace_Layers_Module.ColorMapInfoByLayer(LayerID).ParamID)).InputType Then
                                For i As Integer = 1 To MaxPipeIndex
                                    PipeObj(i).WSLabelColor = WorkspacePref.PipeLabelColor
                                    PipeObj(i).UpdateLabel(True)
                                Next
                                ApplyPipeAndJunctionLayers()
                                LoadColorMapLegend(LayerID)
                            End If
                        Else
                            For i As Integer = 1 To MaxPipeIndex
                                PipeObj(i).WSLabelColor = WorkspacePref.PipeLabelColor
                                PipeObj(i).UpdateLabel(True)
                            Next
                            ApplyPipeAndJunctionLayers()
                            LoadColorMapLegend(LayerID)
                        End If
                    End If
                End If
            End If
            ' Design alert hits are cleared before the alert layer is reapplied, so no alert from
            ' the old results remains shown.
            DesignAlertMgr.ClearAllDAHitStatus(False)
            ApplyDesignAlertLayer()
            'resets the icon for the layers layout to no solution status
            FORMMDI.WorkspaceLayers.SetLayerUndefinedIcon(False)
        End If

    End Sub

    ''' <summary>
    ''' Called after NumActionSets workspace action sets were done, undone or redone. Existing
    ''' output is cleared once the user confirms. If the user declines, those sets are reverted:
    ''' ListType is the list that now holds them, the undo list after a change or a redo and the
    ''' redo list after an undo.
    ''' </summary>
    Friend Sub CheckForClearOutput(ByVal ListArchetype As UndoRedoMgr.actionListArchetypeEnum, ByVal NumActionSets As Integer, ByVal ListType As UndoRedoMgr.actionListEnum)
        Dim UserCanceled As Boolean = False
        ClearOutputWindows(False, True, True, UserCanceled, True)
        If UserCanceled Then
            If ListType = UndoRedoMgr.actionListEnum.actionListUndo Then
                UndoRedoManager.UndoActionSet(ListArchetype, NumActionSets, True, False)
            Else
                UndoRedoManager.RedoActionSet(ListArchetype, NumActionSets, True)
            End If
        End If
    End Sub
    ''' <summary>
    ''' This routine loops through the junctions and forms the necessary controls.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub LoadVisualReportImages()
        ' One image control index per junction, up to MaxJctIndex.
        FORMVisual.MaxImageControlIndex = MaxJctIndex
    End Sub

    ''' <summary>
    ''' This routine toggles off and on the label visibility based on the action parameter.
    ''' </summary>
    ''' <param name="Action"></param>
    ''' <remarks></remarks>
    Friend Sub ChangeVisualReportLabelVisibility(ByRef Action As Boolean)

        Dim NUnitPipe As Integer
        Dim NUnitHex As Integer
        Dim NUnitOther As Integer

        ' ShowTitle and ShowFilename count only when exactly -1, while ShowScenarioName counts for
        ' any non-zero value.
        If (((VisualOutput.ShowTitle = -1) Or (VisualOutput.ShowFilename = -1)) Or VisualOutput.ShowScenarioName) Then
            FORMVisual.LBL_Title.Visible = Action
        End If

        Dim curimage As Integer = VisualOutput.CurrentVRImage
        With VisualOutput
            If .ShowUnits Then
                ' Obtain number of unit-based parameters
                NUnitPipe = NumUnitsInVR(OutputParamGroupEnum.paramGroupPipe, curimage)
                NUnitHex = NumUnitsInVR(OutputParamGroupEnum.paramGroupJct, curimage)
                ' Only the sum of the three counts is used, compared with zero, so how the groups
                ' are split among them does not affect the result.
                NUnitOther = NumUnitsInVR(OutputParamGroupEnum.paramGroupPipeHT, curimage) +
                    NumUnitsInVR(OutputParamGroupEnum.paramGroupSlurry, curimage) +
                    NumUnitsInVR(OutputParamGroupEnum.paramGroupPipeSizing, curimage) +
                    NumUnitsInVR(OutputParamGroupEnum.paramGroupJct, curimage) +
                    NumUnitsInVR(OutputParamGroupEnum.paramGroupPmpSmry, curimage) +
                    NumUnitsInVR(OutputParamGroupEnum.paramGroupValveSmry, curimage) +
                    NumUnitsInVR(OutputParamGroupEnum.paramGroupTankSmry, curimage)
                NUnitOther = NUnitOther + NumUnitsInVR(OutputParamGroupEnum.paramGroupHexSmry, curimage)
            Else
                NUnitPipe = 0
                NUnitHex = 0
                NUnitOther = 0
            End If
        End With
        With FORMVisual.PIC_Legend
            .Printable = False
            ' Visible and Printable follow Action only when some unit-based parameter is shown, or
            ' a colour map is set and bit 3 of the options is on. Otherwise Visible is left as it
            ' was and Printable stays False.
            If (NUnitPipe + NUnitHex + NUnitOther) > 0 Or (VisualOutput.VRColorMaps(curimage) > 0 _
                And CommonNumbers.GetBit(3, VisualOutput.VRColorMapOptions)) Then
                .Visible = Action
                .Printable = Action
            End If
        End With
        ' On the pressure image with animation on, the legend is always hidden, whatever Action
        ' is.
        If VisualOutput.CurrentVRImage = RENVEVIAGraphImage.NumPressureImage And VisualOutput.AnimateOn Then
            FORMVisual.PIC_Legend.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' Draws a smooth curve on a graph
    ''' </summary>
    ''' <param name="LocalGraph">The graph on which to plot data</param>
    ''' <param name="curvetype">The type of data to plot</param>
    ''' <param name="NumConstants">The number of constants required to define the curve data points</param>
    ''' <param name="LocalConst">The values of the constants</param>
    ''' <param name="xMax">The maximum value to graph on the x axis</param>
    ''' <param name="XMin">The minimum value to graph on the x axis</param>
    ''' <param name="NumPoints">The number of points to graph</param>
    ''' <param name="IsOverlay">The value indicating if the curve is an overlay to a diagram</param>
    ''' <param name="EndOfCurve">The end of the curve</param>
    ''' <param name="SeriesName">The name of this series in the legend</param>
    ''' <remarks></remarks>
    Public Sub DrawCurveOnGraph(LocalGraph As RENVEVIAGraph, curvetype As GlobalDeclarations.curvefittypeEnums, NumConstants As Integer, LocalConst() As Single, ByRef xMax As Single, ByRef XMin As Single, ByRef NumPoints As Integer, Optional IsOverlay As Boolean = False, Optional EndOfCurve As Single = 0, Optional SeriesName As String = "")

        ' This routine finally called from Public Sub GraphCV.
        ' The original routine loads the edited datapoints into C1 flexgrid and then draws the smooth curve according 
        ' to the screen defined datapoints. The purpose of this routine is to un-integrate flexgrid/user interaction 
        ' from the original routine in the VB6 code. Only drawing routine remains. This routine also draws
        ' the smooth curve on the screen.
        LocalGraph.DrawCurve(curvetype, NumConstants, LocalConst, xMax, XMin, NumPoints, IsOverlay, EndOfCurve, SeriesName)

    End Sub
    '''---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Subroutine GraphNumberFormat, custom formats a chart axis point.
    ''' If <c>GraphVal</c> is greater than or equal to 10, <c>###,###,##0</c> will be returned.
    ''' If it is greater than or equal to 1, <c>#0.0</c> will be returned.
    ''' If it is greater than or equal to 0.1, <c>#0.00</c> will be returned.
    ''' If it is greater than 0, <c>0.00E-00</c> will be returned.
    ''' Subroutine returns <c>0</c> if none of the conditions matches.
    ''' </summary>
    ''' <param name="GraphVal">Value of the graph for which Composite value is returned.</param>
    ''' <returns>Composite format for a chart axis point</returns>
    ''' 
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Globalization", "CA1304:SpecifyCultureInfo", MessageId:="System.Double.ToString(System.String)")>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Globalization", "CA1304:SpecifyCultureInfo", MessageId:="System.Single.ToString(System.String)")>
    Friend Function GraphNumberFormat(ByRef GraphVal As Object) As String

        ' Returns format string to round setting
        ' MODIFIED TO ELIMINATE VARIANT OBJECT OVERHEAD
        ' DON'T CHANGE THIS IT IMPROVES PERFORMANCE DRAMATICALLY

        Select Case GraphVal
            ' Select Case on an Object compares late-bound under Option Strict Off. Examples:
            ' 1234.6 gives "###,###,##0" and shows "1,235", 0.05 gives "0.00E-00" and shows
            ' "5.00E-02", and zero or negatives fall to "0", so -3.7 shows "-4".
            Case Is >= 10
                Return "###,###,##0"
            Case Is >= 1
                Return "#0.0"
            Case Is >= 0.1
                Return "#0.00"
            Case Is > 0
                Return "0.00E-00"
            Case Else
                Return "0"
        End Select

    End Function
    ''' <summary>
    ''' Draws XY data on a graph
    ''' </summary>
    ''' <param name="LocalGraph">The graph to draw the data on</param>
    ''' <param name="LocalRawData">The raw data to draw</param>
    ''' <param name="YColumn">The y column to use</param>
    ''' <param name="IsOverlay">True if an overlay is being plotted</param>
    ''' <param name="XFactor">The factor to use for the x axis</param>
    ''' <param name="YFactor">The factor to use for the y axis</param>
    ''' <param name="SeriesName">The name to use for the series in the legend</param>
    ''' <remarks></remarks>
    Public Sub DrawXYDataOnGraph(LocalGraph As RENVEVIAGraph, LocalRawData As RawDataSet, _
                                 Optional YColumn As Integer = 1, _
                                 Optional IsOverlay As Boolean = False, _
                                 Optional XFactor As Single = 1, Optional YFactor As Single = 1, _
                                 Optional SeriesName As String = "")
        LocalGraph.DrawXYData(LocalRawData, YColumn, IsOverlay, XFactor, YFactor, SeriesName)
    End Sub


    Friend Sub VRAnnotationDelete()

        Dim CrntSelAnnID As Integer
        Dim InfoStr As String
        With ComponentData.AnnotationMgr

            If EXE_Mode Then On Error Resume Next

            CrntSelAnnID = FORMVisual.getAnnotationIndex

            ' An index of 0 means no annotation is selected.
            If CrntSelAnnID = 0 Then Exit Sub
            ' OwnerForm 2 annotations are deleted here. OwnerForm 1 annotations can only be
            ' deleted from the workspace.
            If .Annotation(CrntSelAnnID).OwnerForm = 2 Then
                .SwitchAndDeleteAnnotation(CrntSelAnnID, False)
                .HideHandles(2)
                ' This marks the model unsaved without downgrading a flag that already requires
                ' output to be erased.
                If ModelSavedFlag <> ModelSaveFlagEnum.modelNotSavedEraseOutputRequired Then ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput

                FORMVisual.ClearAnnotationIndex()

            ElseIf .Annotation(CrntSelAnnID).OwnerForm = 1 Then 'Top form workspace.
                InfoStr = "This annotation cannot be deleted on the Visual Report because it is a Workspace annotation" & _
                        " You can only delete this annotation on the Workspace."
                ShowMessage(InfoStr, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End With
    End Sub

    Friend Function VRShowTime() As Boolean
        ' The time shows only when ShowTime is on, the analysis is transient XTS, and the pressure
        ' image is current.
        If VisualOutput.ShowTime And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS And VisualOutput.CurrentVRImage = RENVEVIAGraphImage.NumPressureImage Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' This routine puts the text of the title onto the report along with time if necessary
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub PlaceVRTitleTextOnDiagram()
        Dim FontSizeRatio As Single
        Dim TitleText As GoAFTText
        Dim strText As String

        FontSizeRatio = FORMVisual.Zoom
        TitleText = FORMVisual.LBL_Title

        strText = ""
        If VisualOutput.ShowTitle Then strText = OutputData.Title
        If VisualOutput.ShowFilename Then

            ' A CRLF goes in only between non-empty parts. A title that is on but empty adds no
            ' leading blank line.
            If Not String.IsNullOrEmpty(strText) Then
                strText &= vbCrLf
            End If

            strText &= ProjectPathName

        End If

        If VisualOutput.ShowScenarioName Then


            If Not String.IsNullOrEmpty(strText) Then
                strText &= vbCrLf
            End If

            strText &= ComponentData.ScenarioMgr.CurrentPathName


        End If

        If VRShowTime() = True Then
            If Not String.IsNullOrEmpty(strText) Then
                strText &= vbCrLf
            End If

            strText &= FORMOutput.CurrentTimeText(FORMVisual.CurrentStep, True)

        End If


        TitleText.Text = strText
        TitleText.Font = VisualOutput.TitleFont

        If (((VisualOutput.ShowTitle = -1) Or (VisualOutput.ShowFilename = -1)) Or VisualOutput.ShowScenarioName) Or VRShowTime() Then
            TitleText.TextColor = TextColor()
            ' With no custom background the workspace text colour is kept. Otherwise a colour
            ' contrasting with the background is picked.
            If VisualOutput.VRBackColor.IsEmpty Then
            Else
                TitleText.TextColor = JunctionImages.IdealTextColor(VisualOutput.VRBackColor)
            End If
            TitleText.Visible = True
        Else
            TitleText.Visible = False
        End If



    End Sub
    ''' <summary>
    ''' This routine checks to see if the user just wants to continue with the current action
    ''' without clearing the output
    ''' </summary>
    ''' <returns>Returns true if the view doesn't need to be updated</returns>
    ''' <remarks></remarks>
    Friend Function UserCancelCheck(Optional ByRef IgnoreIsThereOutput As Boolean = False, Optional ByVal CalledFromStart As Boolean = False) As Boolean

        Dim ChildScenarioNumber As Integer
        Dim MessageStr As String


        UserCancelCheck = False
        MessageStr = ""
        ' check to see if output exists already/for general cases
        If ((OutputData.IsThereOutput Or IgnoreIsThereOutput) And GeneralPref.ConfirmClearOutput) Then
            If CalledFromStart Then
                If IsAutomatedSizingUsedAny Then
                    MessageStr = "This action will clear all output and automated sizing results and delete the output file for the current scenario. Do you want to continue the action?"
                Else
                    MessageStr = "This action will clear all results on the Output window and delete the output file for the current scenario. Do you want to continue the action?"
                End If
            Else
                If IsAutomatedSizingUsedAny Then
                    MessageStr = "This action will clear all output and automated sizing results and delete the output file for the current scenario and any children. Do you want to continue the action?"
                Else
                    MessageStr = "This action will clear all results on the Output window and delete the output file for the current scenario and any children. Do you want to continue the action?"
                End If
            End If

            ' modifying system that may not have output but because of the current
            ' case has results specific to the current scenario
        ElseIf GeneralPref.ConfirmClearOutput Then
            ' Only descendants of the current scenario are checked, and the first one found with
            ' output stops the search.
            For ChildScenarioNumber = 1 To ComponentData.ScenarioMgr.NumScenarios
                With ComponentData.ScenarioMgr
                    If .IsScenarioADescendantOf(.Scenario(ChildScenarioNumber).FullPath, .Scenario(.CurrentNumber).FullPath) Then
                        'check the children for any currently open solved scenarios and close them
                        If .Scenario(ChildScenarioNumber).IsThereOutputDataAvailable Then
                            MessageStr = "One or more child scenarios has output results. This action will clear the results for ALL children. Do you want to continue the action?"
                            Exit For
                        End If
                    End If
                End With
            Next ChildScenarioNumber
        End If

        ' An empty message means no dialog, and the function returns False so the clear goes
        ' ahead.
        If MessageStr.Length > 0 Then
            'Make changes here as user may have checked remember account here
            'copied from network warning code
            Dim GenRadForm As New General_RadioButtons_Form
            With GenRadForm
                .ShowHelp = False
                .ShowRemember = True
                .CHK_RememberSelection.Text = "Always Clear the Results Without Asking In the Future"
                .NumOptions = 0
                .LBL_GeneralOptions.Text = MessageStr
                .Text = "Confirmation"
                .ArrangeForm(False)
                .ShowDialog()
                If .DialogResult = System.Windows.Forms.DialogResult.OK Then
                    With ComponentData.GeneralPref
                        ' Ticking the remember box on OK turns off ConfirmClearOutput, so later
                        ' calls skip the dialog. Any result other than OK, including closing the
                        ' box, counts as a cancel.
                        .ConfirmClearOutput = Not CommonControls.IsCheckBoxChecked(GenRadForm.CHK_RememberSelection)
                    End With
                Else
                    UserCancelCheck = True
                End If
            End With

        End If

    End Function

    ''' <summary>
    ''' Gets the number of twips per pixel on the x axis
    ''' </summary>
    ''' <returns>The value</returns>
    ''' <remarks></remarks>
    Friend Function GetTwipsPerPixelX() As Double
        ' Fixed at 15, which is 1440 twips per inch at 96 pixels per inch. The real screen DPI is
        ' never read.
        Return 15
    End Function

    ''' <summary>
    ''' Gets the number of twips per pixel on the y axis
    ''' </summary>
    ''' <returns>The value</returns>
    ''' <remarks></remarks>
    Friend Function GetTwipsPerPixelY() As Double
        Return 15
    End Function

    ''' <summary>
    ''' Converts a value in twips into a value in pixels
    ''' </summary>
    ''' <param name="X">The value in twips</param>
    ''' <returns>The value in pixels</returns>
    ''' <remarks></remarks>
    Friend Function ConvertTwipsToPixelsX(ByVal X As Double) As Double
        ' Example: 300 twips gives 20 pixels.
        Return X / GetTwipsPerPixelX()
    End Function

    ''' <summary>
    ''' Converts a value in twips into a value in pixels
    ''' </summary>
    ''' <param name="Y">The value in twips</param>
    ''' <returns>The value in pixels</returns>
    ''' <remarks></remarks>
    Friend Function ConvertTwipsToPixelsY(ByVal Y As Double) As Double
        Return Y / GetTwipsPerPixelY()
    End Function

    ''' <summary>
    ''' Converts a value in pixels into a value in twips
    ''' </summary>
    ''' <param name="X">The value in pixels.</param>
    ''' <returns>The value in twips.</returns>
    ''' <remarks></remarks>
    Friend Function ConvertPixelsToTwipsX(ByVal X As Double) As Double
        Return X * GetTwipsPerPixelX()
    End Function

    ''' <summary>
    ''' Converts a value in pixels into a value in twips
    ''' </summary>
    ''' <param name="Y">The value in pixels</param>
    ''' <returns>The value in twips</returns>
    ''' <remarks></remarks>
    Friend Function ConvertPixelsToTwipsY(ByVal Y As Double) As Double
        Return Y * GetTwipsPerPixelY()
    End Function

    ''' <summary>
    ''' Converts a value in pixels into a X user coordinate
    ''' </summary>
    ''' <param name="X">The value in pixels</param>
    ''' <param name="ScaleLeft">The value for the left side of the scale</param>
    ''' <param name="ScaleWidth">The value for the width of the scale</param>
    ''' <param name="OriginalWidthInPixels">The original width in pixels</param>
    ''' <returns>The value in the user coordinates</returns>
    ''' <remarks></remarks>
    Friend Function ConvertFromPixelsUserX(ByVal X As Double, ByVal ScaleLeft As Double, ByVal ScaleWidth As Double, ByVal OriginalWidthInPixels As Integer) As Double
        ' Example: 50 px with ScaleLeft 0, ScaleWidth 1000 and a 500 px width gives 100. A zero
        ' pixel width gives Infinity rather than an exception, because / is floating-point
        ' division.
        Return ((X * ScaleWidth / OriginalWidthInPixels) + ScaleLeft)
    End Function

    ''' <summary>
    ''' Converts a value in pixels into a Y user coordinate
    ''' </summary>
    ''' <param name="Y">The value in pixels</param>
    ''' <param name="ScaleTop">The value for the top side of the scale</param>
    ''' <param name="ScaleHeight">The value for the height of the scale</param>
    ''' <param name="OriginalHeightInPixels">The original height in pixels</param>
    ''' <returns>The value in the user coordinates</returns>
    ''' <remarks></remarks>
    Friend Function ConvertFromPixelsUserY(ByVal Y As Double, ByVal ScaleTop As Double, _
                                            ByVal ScaleHeight As Double, _
                                            ByVal OriginalHeightInPixels As Integer) As Double
        Return (((Y * ScaleHeight) / OriginalHeightInPixels) + ScaleTop)
    End Function

    ''' <summary>
    ''' Converts a value in pixels into a X user coordinate
    ''' </summary>
    ''' <param name="X">The value in pixels</param>
    ''' <param name="ScaleWidth">The value for the width of the scale</param>
    ''' <param name="OriginalWidthInPixels">The original width in pixels</param>
    ''' <returns>The value in the user coordinates</returns>
    ''' <remarks></remarks>
    Friend Function ConvertToPixelsUserWidth(ByVal X As Double, ByVal ScaleWidth As Double, ByVal OriginalWidthInPixels As Integer) As Double
        ' This is the inverse scaling without an offset. 100 units with ScaleWidth 1000 and 500 px
        ' gives 50 px.
        Return (X / (ScaleWidth / OriginalWidthInPixels))
    End Function

    ''' <summary>
    ''' Converts a value in pixels into a Y user coordinate
    ''' </summary>
    ''' <param name="Y">The value in pixels</param>
    ''' <param name="ScaleHeight">The value for the height of the scale</param>
    ''' <param name="OriginalHeightInPixels">The original height in pixels</param>
    ''' <returns>The value in the user coordinates</returns>
    ''' <remarks></remarks>
    Friend Function ConvertToPixelsUserHeight(ByVal Y As Double, ByVal ScaleHeight As Double, ByVal OriginalHeightInPixels As Integer) As Double
        Return (Y / (ScaleHeight / OriginalHeightInPixels))
    End Function

    <System.Runtime.CompilerServices.Extension>
    Friend Function ResizeImage(image As Image, NewSize As Size, Optional ByVal InterpolationMode As Drawing2D.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic,
                                Optional ByVal PreserveAspectRatio As Boolean = True) As Image

        Dim NewWidth As Integer
        Dim NewHeight As Integer
        Dim originalWidth As Integer
        Dim originalHeight As Integer
        Dim WidthRatio As Single
        Dim HeightRatio As Single
        Dim ScaleRatio As Single

        If PreserveAspectRatio = True Then
            originalWidth = image.Width
            originalHeight = image.Height
            WidthRatio = NewSize.Width / originalWidth
            HeightRatio = NewSize.Height / originalHeight
            ' The smaller ratio makes the result fit inside NewSize. Example: 800x600 into 400x400
            ' gives ratios 0.5 and 0.667, so the result is 400x300.
            ScaleRatio = If(HeightRatio < WidthRatio, HeightRatio, WidthRatio)
            ' Under Option Strict Off the Single result is rounded to Integer. A result of 0 makes
            ' the Bitmap constructor below throw ArgumentException.
            NewWidth = originalWidth * ScaleRatio
            NewHeight = originalHeight * ScaleRatio
        Else
            NewWidth = NewSize.Width
            NewHeight = NewSize.Height
        End If
        ' The caller owns the returned bitmap. The source image is not disposed here.
        Dim resizedImage As New Bitmap(NewWidth, NewHeight)
        Using graphcs As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(resizedImage)
            graphcs.InterpolationMode = InterpolationMode
            graphcs.DrawImage(image, 0, 0, NewWidth, NewHeight)
        End Using
        Return resizedImage
    End Function

    Friend Function ConcatenateTwoImages(FirstImage As Bitmap, SecondImage As Bitmap,
                                         Direction As ArrowDirection, Optional ByVal AdditionalBuffer As Integer = 0) As Bitmap

        Dim TempImage As Bitmap
        Dim graphcs As System.Drawing.Graphics
        If Direction = ArrowDirection.Up Or Direction = ArrowDirection.Down Then
            ' The canvas leaves a 1 pixel gap plus AdditionalBuffer between the images. The gap
            ' stays transparent in a new Bitmap.
            TempImage = New Bitmap(If((FirstImage.Width > SecondImage.Width), FirstImage.Width, SecondImage.Width),
                               FirstImage.Height + SecondImage.Height + 1 + AdditionalBuffer)
        Else
            TempImage = New Bitmap(FirstImage.Width + SecondImage.Width + 1 + AdditionalBuffer,
                               If((FirstImage.Height > SecondImage.Height), FirstImage.Height, SecondImage.Height))
        End If
        graphcs = System.Drawing.Graphics.FromImage(TempImage)
        Select Case Direction
            ' Up and Left put SecondImage first (top or left). Down and Right put FirstImage
            ' first. Example: 100x50 then 80x40, Down, buffer 4, gives 100x95 with the second
            ' image at y 55.
            Case ArrowDirection.Up
                graphcs.DrawImage(SecondImage, New Point(0, 0))
                graphcs.DrawImage(FirstImage, New Point(0, SecondImage.Height + 1 + AdditionalBuffer))
            Case ArrowDirection.Down
                graphcs.DrawImage(FirstImage, New Point(0, 0))
                graphcs.DrawImage(SecondImage, New Point(0, FirstImage.Height + 1 + AdditionalBuffer))
            Case ArrowDirection.Left
                graphcs.DrawImage(SecondImage, New Point(0, 0))
                graphcs.DrawImage(FirstImage, New Point(SecondImage.Width + 1 + AdditionalBuffer, 0))
            Case ArrowDirection.Right
                graphcs.DrawImage(FirstImage, New Point(0, 0))
                graphcs.DrawImage(SecondImage, New Point(FirstImage.Width + 1 + AdditionalBuffer, 0))
        End Select
        graphcs.Dispose()
        Return TempImage

    End Function
    ''' <summary>
    ''' Shows the specified form inside a specified control.
    ''' </summary>
    ''' <param name="ctl">The control to use to contain the form</param>
    ''' <param name="frm">The form to display inside the control</param>
    ''' <param name="dockStyle">Specifies the docking style for the form.</param>
    ''' <remarks></remarks>
    Public Sub ShowFormInControl(ByRef ctl As System.Windows.Forms.Control, ByRef frm As System.Windows.Forms.Form,
                                 dockStyle As System.Windows.Forms.DockStyle)

        ' If either argument is Nothing, nothing happens.
        If (ctl IsNot Nothing AndAlso frm IsNot Nothing) Then

            ' A form must stop being top-level before it can be added to a control's Controls, or
            ' Add throws ArgumentException.
            frm.TopLevel = False
            frm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            frm.Dock = dockStyle
            frm.Visible = True

            ctl.Controls.Add(frm)

        End If

    End Sub
    ''' <summary>
    ''' This function tells whether user's mouse pointer click location is inside the grid column and row region.
    ''' </summary>
    ''' <param name="grd">The RENVEVIAGrid itself.</param>
    ''' <param name="MouseX">X coordinate of the Mouse Pointer</param>
    ''' <param name="MouseY">Y Coordinate of the Mouse Pointer</param>
    ''' <returns>Boolean value based on the location of mouse pointer click inside the Grid column and row region.</returns>
    ''' <remarks></remarks>
    Friend Function GridClickedInValidRegion(ByVal grd As RENVEVIAGrid, ByVal MouseX As Integer, ByVal MouseY As Integer) As Boolean

        With grd
            ' An empty grid has no cells, so any click counts as outside.
            If .Rows = 0 Then Return False
            ''Gets the Rectangle for the bottom right most cell to form the maximum column and row empty space.
            Dim rect As Rectangle = .GetCellRect(.Rows - 1, .Cols - 1)

            'Check whether it goes beyond the column empty space and return false if it does.
            If MouseX > rect.X + .ColWidth(.Cols - 1) Then
                Return False
            End If

            'Checks whether mouse points goes beyond the last row and returns false. 
            If MouseY > rect.Y + .RowHeight(.Rows - 1) Then
                Return False
            End If
        End With
        Return True

    End Function

    ''' <summary> Creates a bitmap from a GDI+ control that can be passed as a parameter 
    ''' to a print method.</summary>
    ''' <returns>Image of control.</returns>
    ''' <remarks>Code Snippet From: http://www.vbforums.com/showthread.php?t=563622</remarks>
    Friend Function CaptureControlAsImage(ByVal Control As Windows.Forms.Control) As Bitmap

        ' A control with zero width or height makes the Bitmap constructor throw
        ' ArgumentException.
        Dim bm As New Bitmap(Control.Width, Control.Height)
        Control.DrawToBitmap(bm, New Rectangle(0, 0, Control.Width, Control.Height))

        Return bm

    End Function

End Module
