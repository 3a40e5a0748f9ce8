Option Compare Text

Imports System.Drawing.Drawing2D
Imports System.Text
Imports Northwoods.Go
Imports System.IO

Partial Module Graphics

    ''' <summary>
    ''' With no base colour this returns a new colour at hue 0, saturation 240 and the given
    ''' luminosity, and HueOffset is not applied. Otherwise the passed object is changed in place
    ''' and returned, e.g. hue 40 with offset 30 becomes 70.
    ''' </summary>
    Friend Function GetNextColorFromHueOffSet(BaseColor As AFTHSLColor, HueOffset As Single, Optional LuminosityBasis As Double = 120) As AFTHSLColor

        If BaseColor Is Nothing Then
            BaseColor = New AFTHSLColor(0, 240, LuminosityBasis) 'Start at red (0)
        Else
            'Dont start with same color as base, but we need to now
            BaseColor.Hue = BaseColor.Hue + HueOffset
        End If
        GetNextColorFromHueOffSet = BaseColor
    End Function
    ''' <summary>
    ''' Alpha is clamped to 0..255 because Color.FromArgb throws outside that range. The bitmap
    ''' passed in is changed in place and the same instance is returned.
    ''' </summary>
    Friend Function GetTranslucentImageFromBitmap(ByVal img As Bitmap, ByVal alpha As Integer) As Bitmap
        'gets a translucent version of a bitmap
        If alpha > 255 Then alpha = 255
        If alpha < 0 Then alpha = 0

        Dim x As Integer
        Dim y As Integer

        For x = 0 To img.Width - 1
            For y = 0 To img.Height - 1
                ' Opaque white pixels keep their original alpha.
                If img.GetPixel(x, y).ToArgb() = Color.White.ToArgb() Then
                    'dont' set
                Else
                    img.SetPixel(x, y, Color.FromArgb(alpha, img.GetPixel(x, y)))
                End If
            Next
        Next

        Return img
    End Function
    ''' <summary>
    ''' A display order above 0 means the user listed this junction parameter with chosen units.
    ''' Otherwise the preferred unit for its unit type is used; parameters without units give
    ''' "None".
    ''' </summary>
    Public Function GetJctInUnits(ByRef InType As Integer) As String

        If ComponentData.JctOutputParams(InType).UsesUnits Then

            Dim outjl As Integer = Output_Mod.GetOutputParameterOrder(objtypesEnum.objtypeJct, InType)

            With ComponentData.OutputData
                'Has the user specified a units output for this type?
                If outjl > 0 Then
                    GetJctInUnits = .DisplayOrderJct(outjl).OutputDisplayUnits
                Else
                    'Nope, so we use preferred unit for this unit type
                    GetJctInUnits = ComponentData.ParameterData.PreferredUnits(ComponentData.JctOutputParams(InType).UnitType)
                End If
            End With
        Else
            GetJctInUnits = "None"
        End If

    End Function
    ''' <summary>
    ''' PipeIndex 0 means no particular pipe: the per-pipe lookup is skipped and the output-units
    ''' block below always runs. For PipeIndex &gt; 0 the pipe's own input units are kept unless
    ''' ShowUnits = -1 and those units exist.
    ''' </summary>
    Public Function GetPipeInUnits(ByRef PipeIndex As Integer, ByRef InType As Integer) As String
        Dim PipeUnits As Boolean
        Dim UsingUnits As String
        If ComponentData.PipeOutputParams(InType).UsesUnits Then

            If PipeIndex > 0 Then
                Select Case InType
                    Case 102
                        UsingUnits = GlobalDeclarations.PipeObj(PipeIndex).LengthUnits
                    Case 103
                        UsingUnits = GlobalDeclarations.PipeObj(PipeIndex).IDUnits
                    Case 104
                        ' Only Geometry 2 has its own dimension units for type 104; other
                        ' geometries fall back to PreferredUnits(1).
                        If GlobalDeclarations.PipeObj(PipeIndex).Geometry = 2 Then
                            UsingUnits = GlobalDeclarations.PipeObj(PipeIndex).NonCylinderDimension1Units
                        Else
                            UsingUnits = ComponentData.ParameterData.PreferredUnits(1)
                        End If
                    Case 107
                        UsingUnits = GlobalDeclarations.PipeObj(PipeIndex).AmbientTemperatureUnits
                    Case 105, 106
                        UsingUnits = "None"
                    Case 130, 131 'Units equal to conduit length units
                        UsingUnits = ComponentData.ParameterData.PreferredUnits(0)
                    Case Else
                        UsingUnits = "None"
                End Select
            End If

            'Look to see if this type is displayed in some local units for all pipes.
            'If either the option is setup to NOT show units in the local prefered units
            'or the units exist then can use the output units if they exist for this
            'type.  Always set for PipeIndex = 0 for subsequent PipeIndex handling
            '(difference in setup permitted between pipes.  Permits inconsistency based on insertion location.)
            If (VisualOutput.ShowUnits = -1 And UnitsExist(UsingUnits)) Or PipeIndex = 0 Then

                'Get the actually user specified output units for this type
                PipeUnits = False
                ' The user's output units for this type replace the per-pipe units. When they
                ' don't exist, the fallback below uses the same preferred-unit indices as the
                ' per-pipe lookup.
                UsingUnits = GetOutputUnitsForType(objtypesEnum.objtypePipe, InType)
                'None means the user did not set units OR there are no sensible units
                '(e.g a quantity like liquid volume doesn't have sensible units.)

                If UnitsExist(UsingUnits) Then PipeUnits = True

                'OK, so units are NOT specified in the new output style.
                'This option is a close to what we had before:
                'We will show the preferred implied units as in the older code
                If Not PipeUnits Then
                    Select Case InType
                        Case 102
                            UsingUnits = ComponentData.ParameterData.PreferredUnits(0)
                        Case 103
                            UsingUnits = ComponentData.ParameterData.PreferredUnits(10)
                        Case 104
                            'Always use distance (length) units for not cylinder dimension 1; not height.
                            UsingUnits = ComponentData.ParameterData.PreferredUnits(1)
                        Case 107
                            UsingUnits = ComponentData.ParameterData.PreferredUnits(7)
                        Case 105, 106
                            UsingUnits = "None"
                        Case 130, 131 'Units equal to conduit length units
                            UsingUnits = ComponentData.ParameterData.PreferredUnits(0)
                        Case Else
                            UsingUnits = "None"
                    End Select

                End If
            End If
        Else
            'This output type does not use units.
            UsingUnits = "None"
        End If

        GetPipeInUnits = UsingUnits

    End Function

    ''' <summary>
    ''' Demo option 1 blocks copying. The graph is exported as a BMP into memory and placed on the
    ''' clipboard.
    ''' </summary>
    Public Sub CopyGraph(LocalGraph As RENVEVIAGraph)

        If DemoType = 1 Then
            ShowMessage("You cannot copy graphs to clipboard in Demo Option 1.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
            Exit Sub
        Else

            Dim tempms As New MemoryStream

            With LocalGraph

                .ExportToImage(tempms, System.Drawing.Imaging.ImageFormat.Bmp)

                ' The stream is not disposed here; Image.FromStream needs its stream open for the
                ' image's lifetime.
                Clipboard.SetImage(System.Drawing.Image.FromStream(tempms))
            End With
        End If
    End Sub


    ''' <summary>
    ''' Builds the results diagram from scratch on every call by copying each workspace pipe,
    ''' junction, annotation and hex link. TimeStep is ByRef: steady runs force it to -1, and in XTS
    ''' runs a -1 is replaced by FORMVisual.CurrentStep, which the caller also sees.
    ''' </summary>
    Friend Sub DisplayVisualReport(Optional ByRef SetupOutput As Boolean = True, Optional ByRef TimeStep As Integer = -1, Optional CallFromRun As Boolean = True)

        If GlobalDeclarations.EXE_Mode = True Then
            ' In EXE_Mode every later failing statement is skipped silently and drawing carries on
            ' with whatever state it has.
            On Error Resume Next
        End If

        Dim TempPipeIndx As Integer
        Dim TempJctIndx As Integer
        Dim NumVRPipes As Integer
        Dim NumVRJcts As Integer


        If IsAutomatedSizingUsedAny() Then

            Dim autoIsOn As Boolean = GlobalDeclarations.FORMMenus.tb_Optimization_ColorLinks.Pressed

            Dim autoWasOn As Boolean

            ' Bit 1 of VRShowLinkedPipes records whether link colouring was on for the last
            ' drawing; the toolbar button gives the wanted state. ShowLinkPipesInColor is called
            ' only when the two differ.
            If GetBit(1, VisualOutput.VRShowLinkedPipes) = 0 Then
                autoWasOn = False
            Else
                autoWasOn = True
            End If
            If autoWasOn Then
                If autoIsOn Then
                Else
                    ShowLinkPipesInColor(-1, False)
                End If
            Else
                If autoIsOn Then
                    ShowLinkPipesInColor(0, False)
                Else
                    ' leave alone
                End If
            End If
        End If

        'Save the inselection array for restore after VR drawn
        Dim SaveSelection() As GoObject = FORMWorkspace.DiagramWS.Selection.CopyArray()
        ' The workspace selection is cleared while the VR diagram is built and put back at the
        ' end, so the copies are made without selection state.
        FORMWorkspace.DiagramWS.Selection.Clear()
        FORMWorkspace.UpdateSelectionCount(True, True)

        'Open the appropriate input file
        Select Case FORMMDI.AnalysisType
            Case analysisTypeEnum.analysisTypeSteady
                TransOutFile.OpenFile(True, -1, False, False)
                TimeStep = -1
            Case analysisTypeEnum.analysisTypeTransientXTS
                'We will open both the Counter head and XTS formats to
                ' locate the current time step information
                TransOutFile.OpenFile(False, -1, False, False)
                If TimeStep = -1 Then TimeStep = FORMVisual.CurrentStep
            Case analysisTypeEnum.analysisTypeTransientWH 'XTGF log is always XTS accessed.
                TransOutFile.OpenFile(False, -1, False, False)
        End Select

        ' The time-step slider is shown only for XTS transient runs on VR image 2.
        If XTSEnabled And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS And VisualOutput.CurrentVRImage = 2 Then
            FORMVisual.PIC_TimeStep.Visible = True
            FORMVisual.SetupSlider(-1)
        Else
            FORMVisual.PIC_TimeStep.Visible = False
        End If

        ' Only pipes and junctions with ShowOnVR set are counted; indices run from 1 to the max
        ' index.
        NumVRPipes = 0
        For TempPipeIndx = 1 To MaxPipeIndex
            If PipeObj(TempPipeIndx).ShowOnVR Then NumVRPipes = NumVRPipes + 1
        Next

        NumVRJcts = 0
        For TempJctIndx = 1 To MaxJctIndex
            If JctObj(TempJctIndx).ShowOnVR Then NumVRJcts = NumVRJcts + 1
        Next

        'Warn the user if there is a memory limitation issue with too many
        'VR pipes and junctions
        If NumVRPipes + NumVRJcts > VisualOutput.MaxVRImages Then
            ' The wait cursor is dropped while the message is shown and restored afterwards.
            Cursor.Current = Windows.Forms.Cursors.Default 'This code slows the cursor change from waitcursor

            Dim sbr As New StringBuilder
            sbr.Append("Your model has more than ").Append(ToSTR(VisualOutput.MaxVRImages)).Append(" pipes and junctions. Memory limitations do not allow creating draggable text for this many objects.")
            sbr.Append(" Therefore the first ").Append(ToSTR(VisualOutput.MaxVRImages)).AppendLine(" pipes then junctions will be draggable and the rest will be fixed.")

            ShowMessage(sbr, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing)
            Cursor.Current = Windows.Forms.Cursors.WaitCursor
        End If

        With FORMVisual

            'Erase existing diagram
            .DiagramVR.Document.Clear()
            .DiagramVR.BackgroundImage = Nothing
            .DiagramVR.RENVEVIAGridLineColor = FORMWorkspace.DiagramWS.RENVEVIAGridLineColor
            .DiagramVR.GridStyle = FORMWorkspace.DiagramWS.GridStyle
            .DiagramVR.GridCellSize = FORMWorkspace.DiagramWS.GridCellSize
            .DiagramVR.GridCellSizeHeight = FORMWorkspace.DiagramWS.GridCellSizeHeight
            .DiagramVR.GridCellSizeWidth = FORMWorkspace.DiagramWS.GridCellSizeWidth
            .DiagramVR.GridLineColor = FORMWorkspace.DiagramWS.GridLineColor
            .DiagramVR.GridLineDashPattern = FORMWorkspace.DiagramWS.GridLineDashPattern
            .DiagramVR.GridLineDashStyle = FORMWorkspace.DiagramWS.GridLineDashStyle
            .DiagramVR.GridLineWidth = FORMWorkspace.DiagramWS.GridLineWidth
            .DiagramVR.GridMajorLineColor = FORMWorkspace.DiagramWS.GridMajorLineColor
            .DiagramVR.GridMajorLineDashPattern = FORMWorkspace.DiagramWS.GridMajorLineDashPattern
            .DiagramVR.GridMajorLineDashStyle = FORMWorkspace.DiagramWS.GridMajorLineDashStyle
            .DiagramVR.GridMajorLineFrequency = FORMWorkspace.DiagramWS.GridMajorLineFrequency
            .DiagramVR.GridMajorLineWidth = FORMWorkspace.DiagramWS.GridMajorLineWidth

            ' ShowGrid = 0 hides the grid. Otherwise a workspace style of None is shown as Line,
            ' so the VR grid still appears.
            If VisualOutput.ShowGrid = 0 Then
                .DiagramVR.GridStyle = GoViewGridStyle.None
            Else
                If FORMWorkspace.DiagramWS.GridStyle = GoViewGridStyle.None Then
                    .DiagramVR.GridStyle = GoViewGridStyle.Line
                Else
                    .DiagramVR.GridStyle = FORMWorkspace.DiagramWS.GridStyle
                End If
            End If
            'Match the Visual Output image underlay on off status to look like the workspace
            If VisualOutput.ShowGrid = 0 Then
                .DiagramVR.GridStyle = GoViewGridStyle.None
            Else
                If FORMWorkspace.DiagramWS.GridStyle = GoViewGridStyle.None Then
                    .DiagramVR.GridStyle = GoViewGridStyle.Line
                Else
                    .DiagramVR.GridStyle = FORMWorkspace.DiagramWS.GridStyle
                End If
            End If

            .DiagramVR.AFTPipeDrawStyle = FORMWorkspace.DiagramWS.AFTPipeDrawStyle
            FORMWorkspace.DiagramWS.Invalidate()
            FORMWorkspace.Refresh() 'Bring to last adjustments before bitblt


            .PIC_Legend.Visible = False

        End With

        'Copy the objects from the workspace to the VR screen.
        'Also check for ShowOnVR status and only draw the objects with that option set True.
        'Use the RENVEVIAView_Pipe and RENVEVIAView_Junction as a bridge so the two objects
        'will be linked...
        Dim WorkspaceEnumerator As GoLayerCollectionObjectEnumerator = FORMWorkspace.DiagramWS.Document.GetEnumerator

        Do While WorkspaceEnumerator.MoveNext
            If TypeOf WorkspaceEnumerator.Current Is AFTView_Pipe Then
                ' Each copy gets a new Pipe_Cls carrying only PipeIndex. The workspace pipe's
                ' VRObject then points at the copy, which is how the model reaches its VR link.
                Dim RealLink As AFTView_Pipe = CType(CType(WorkspaceEnumerator.Current, AFTView_Pipe).Copy, AFTView_Pipe)

                Dim WksPipeColor As Color = CType(WorkspaceEnumerator.Current, AFTView_Pipe).AFTPipe.WkspLinkPipeColor

                'Get rid of the initial selection point to make a generic RENVEVIAView_Pipe
                Call RealLink.ClearSelPoints()

                RealLink.AFTPipe = New Pipe_Cls
                RealLink.AFTPipe.PipeIndex = CType(WorkspaceEnumerator.Current, AFTView_Pipe).AFTPipe.PipeIndex
                RealLink.RealLink.Movable = False
                RealLink.RealLink.Selectable = False
                CType(WorkspaceEnumerator.Current, AFTView_Pipe).AFTPipe.VRObject = RealLink

                With CType(WorkspaceEnumerator.Current, AFTView_Pipe).AFTPipe

                    ' Colour map colours apply only when bit 1 of VRColorMapOptions is set and the
                    ' current image has a nonzero VRColorMaps entry. Otherwise WkspLinkPipeColor
                    ' wins over the pipe's own PipeColor, which wins over the workspace default.
                    If GetBit(1, VisualOutput.VRColorMapOptions) = 0 Or VisualOutput.VRColorMaps(VisualOutput.CurrentVRImage) = 0 Then 'Not a colormap output image
                        'Set the original colors and line styles
                        If .PipeColor.IsEmpty Then
                            'Set to the workspace default
                            RealLink.ColorMapColor = ComponentData.WorkspacePref.PipeColor
                        Else
                            RealLink.ColorMapColor = .PipeColor
                        End If
                        If WksPipeColor.IsEmpty Then
                        Else
                            RealLink.ColorMapColor = WksPipeColor
                        End If
                    Else
                        'Else - is a color map image.  Change color.
                        Dim clr As Color
                        clr = GetColorMapColor(CType(WorkspaceEnumerator.Current, AFTView_Pipe).AFTPipe.PipeIndex, TimeStep) 'in the workspace file
                        RealLink.ColorMapColor = clr
                    End If

                    'Size the line width
                    RealLink.ColorMapLineThickness = GetPipeThickness(CType(WorkspaceEnumerator.Current, AFTView_Pipe).AFTPipe)
                    ' Closed-pipe styling needs ShowOnWorkspace = 5, UseClosedSymbols = -1 and
                    ' ModelStatus 1, 3 or 4. It then forces thickness 2 over the value from
                    ' GetPipeThickness.
                    If .ShowOnWorkspace = 5 Then

                        If ComponentData.WorkspacePref.UseClosedSymbols = -1 And (.ModelStatus = 1 Or .ModelStatus = 3 Or .ModelStatus = 4) Then
                            'Set if pipe is closed
                            If (.ModelStatus = 1 Or .ModelStatus = 3 Or .ModelStatus = 4) Then
                                RealLink.ColorMapLineThickness = 2
                                RealLink.ColorMapDashStyle = ComponentData.WorkspacePref.ClosedPipeStyle
                            Else
                                RealLink.ColorMapDashStyle = DashStyle.Solid
                            End If
                        Else
                            ' ColorMap Paletts/Workspace obey these settings so keep link pipes sold here. 
                            RealLink.ColorMapDashStyle = DashStyle.Solid
                        End If
                    Else
                        RealLink.ColorMapDashStyle = DashStyle.Solid
                    End If

                End With

                ' The link is added even when hidden: without bit 5 of ShowOnVR it stays in the
                ' document but is neither visible nor printable.
                FORMVisual.DiagramVR.Document.Add(RealLink)
                ' Insert the appropriate location for the label...
                If GetBit(5, CType(WorkspaceEnumerator.Current, AFTView_Pipe).AFTPipe.ShowOnVR) <> 1 Then
                    RealLink.RealLink.Visible = False
                    RealLink.RealLink.Printable = False
                End If
            End If

            If TypeOf WorkspaceEnumerator.Current Is AFTView_Junction Then
                ' The junction copy carries only JctIndex and SpecialCondition from the workspace
                ' junction.
                Dim RealNode As AFTView_Junction = CType(CType(WorkspaceEnumerator.Current, AFTView_Junction).Copy, AFTView_Junction)
                RealNode.AFTJunction = New JunctionCommon
                RealNode.AFTJunction.JctIndex = CType(WorkspaceEnumerator.Current, AFTView_Junction).AFTJunction.JctIndex
                RealNode.AFTJunction.SpecialCondition = CType(WorkspaceEnumerator.Current, AFTView_Junction).AFTJunction.SpecialCondition
                RealNode.Movable = False
                RealNode.Selectable = False
                CType(WorkspaceEnumerator.Current, AFTView_Junction).AFTJunction.VRObject = RealNode

                If GetBit(5, CType(WorkspaceEnumerator.Current, AFTView_Junction).AFTJunction.ShowOnVR) <> 1 Then
                    RealNode.Visible = False
                    RealNode.Printable = False
                End If
                FORMVisual.DiagramVR.Document.Add(RealNode)
            End If

            'This will add annotations to the ViewReport screen
            '2/10/09 Add option to flag leader
            If TypeOf WorkspaceEnumerator.Current Is AFTView_Annotation Then
                Dim RealAnnotation As AFTView_Annotation = CType(CType(WorkspaceEnumerator.Current, AFTView_Annotation).Copy, AFTView_Annotation)
                ' The copy is given the workspace annotation's own RENVEVIAAnnotation rather than a
                ' new one, unlike pipes and junctions. Its line is copied separately and both are
                ' added to the document.
                RealAnnotation.AFTAnnotation = CType(WorkspaceEnumerator.Current, AFTView_Annotation).AFTAnnotation
                Dim RealLine As AFTDiagramAnnotationLine = CType(RealAnnotation.Line.Copy, AFTDiagramAnnotationLine)
                RealAnnotation.Line = RealLine
                RealAnnotation.Selectable = True
                RealAnnotation.Line.Selectable = True
                CType(WorkspaceEnumerator.Current, AFTView_Annotation).AFTAnnotation.VRObject = RealAnnotation
                FORMVisual.DiagramVR.Document.Add(RealAnnotation)
                FORMVisual.DiagramVR.Document.Add(RealLine)
            End If

            If TypeOf WorkspaceEnumerator.Current Is AFTDiagramHexLink Then
                Dim RealBLink As AFTDiagramHexLink = CType(CType(WorkspaceEnumerator.Current, AFTDiagramHexLink).Copy, AFTDiagramHexLink)
                RealBLink.Movable = False
                RealBLink.Selectable = False
                RealBLink.Visible = True
                ' The VR hex link keeps a reference to its workspace original.
                RealBLink.ParentAFTDiagramHexLink = CType(WorkspaceEnumerator.Current, AFTDiagramHexLink)
                FORMVisual.DiagramVR.Document.Add(RealBLink)
            End If
        Loop

        ' Label controls are rebuilt so they match the objects just added.
        UnLoadVRLabCtrls()
        LoadVRLabCtrls()

        FORMVisual.ReadyToUpdate = True

        'Add the other image formats
        LoadVisualReportImages()

        'Add the annotations to the VR diagram
        LoadVRAnnotations()

        PlaceVRParameterValueTextOnDiagram(SetupOutput, TimeStep, CallFromRun)


        'Close the transient input file - this code needs to work with Steady and XTS

        TransOutFile.CloseFile(False)
        FORMMenus.tb_Edit_Copy.Enabled = True

        FORMVisual.UpdateLabelLocations()
        FORMVisual.ContentExists = True
        ' Only a plain unsaved state is set here, so an existing requirement to erase output is
        ' never lowered.
        If ModelSavedFlag <> ModelSaveFlagEnum.modelNotSavedEraseOutputRequired Then ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
        Cursor.Current = Windows.Forms.Cursors.Default

        'Restore the original selection into the Workspace Diagram.
        'This should not be set until the drawing of the Visual Report is done
        FORMWorkspace.DiagramWS.AFTSelectAll()
        FORMWorkspace.DiagramWS.Selection.Clear()
        For Each TempGoObject As GoObject In SaveSelection
            FORMWorkspace.DiagramWS.Selection.Add(TempGoObject)
        Next
        FORMWorkspace.UpdateSelectionCount(True, True)

        ' Title and legend go back to their saved positions after drawing.
        FORMVisual.LBL_Title.Left = VisualOutput.VRTitleX
        FORMVisual.LBL_Title.Top = VisualOutput.VRTitleY
        FORMVisual.PIC_Legend.Left = VisualOutput.VRLegendX
        FORMVisual.PIC_Legend.Top = VisualOutput.VRLegendY

        'End of the code from Visual Report Selection
        If VisualOutput.AnimateOn And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
            FORMVisual.EnablePipeAnimation()
        Else
            FORMVisual.DisablePipeAnimation()
        End If

    End Sub

    Friend Sub DetermineWorkspaceXTSSliderVisibility()

        ' The workspace slider and its toolbar toggle appear only for XTS transient runs that
        ' already have output.
        If XTSEnabled And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS And OutputData.IsThereOutput Then
            FORMWorkspace.PIC_TimeStep_WS.Visible = True
            FORMWorkspace.SetupSlider_WS(-1)
            FORMMDI.tb_Workspace_ToggleTimeSlider.Visible = True
        Else
            FORMWorkspace.PIC_TimeStep_WS.Visible = False
            FORMMDI.tb_Workspace_ToggleTimeSlider.Visible = False
        End If
    End Sub

End Module
