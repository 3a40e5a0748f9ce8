' Reconciles Detailed Tee/Wye junction arrangement modes with the workspace drawing style and
' orientation, counts graph and plain annotations in the diagram selection and the annotation
' manager, and holds the visual report display preferences. VisualPrefInfo keeps its per-mode
' settings in arrays whose first index 0, 1 or 2 stands for input, steady output or transient
' output, which is how its file-write helpers map VRModeEnum. Initialize must run before a
' structure is used, because it allocates every array, both created fonts and the animation list.
' CopyMeFrom calls Initialize itself and then copies field by field, widening the color map arrays
' to fit the source. The Tee/Wye check raises the shared SolvingTeeAutoArrange and
' SuppressClearOutput flags around the calls that re-arrange and redefine the model, and lowers
' them afterward.
Imports System.Drawing.Imaging
Imports System.Xml.XPath
Imports Arrow.AFT_Tran
Imports Arrow.ComponentData
Imports Arrow.Optimization_Mod
Imports DevExpress
Imports DevExpress.Utils
Imports DevExpress.Utils.Animation
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSpreadsheet
Imports Northwoods.Go
Imports Northwoods.Go.Layout
Imports SysDraw = System.Drawing
Imports DevExpress.XtraEditors.Controls

Partial Module Graphics

    ''' <summary>
    ''' Checks if the JTeeWye Arrangement is mismatched 
    ''' and attempts to re-synchronize if requested by the user
    ''' </summary>
    Friend Sub CheckTeeWyeArrangementsAndAskUser()


        Dim AnswerDialog As DialogResult

        ' Scans junctions 1 through MaxJctIndex. The first Auto or Sync Tee/Wye that triggers a
        ' message ends the scan with Exit For, so the user sees at most one message and the inner
        ' loops handle all remaining junctions. Matching Tee/Wyes met before that point are
        ' switched to SyncArrange one at a time in the final Else branch.
        For i = 1 To MaxJctIndex
            If JctObj(i).JctType = JunctionTypeEnum.TEE_AND_WYE Then
                If JctObj(i).JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.AutoArrange Or JctObj(i).JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.SyncArrange Then
                    ' The shared SolvingTeeAutoArrange flag goes up as soon as a candidate is
                    ' found. It comes down on every path: inside the branches before each Exit
                    ' For, and at the bottom of this If for junctions that already match.
                    SolvingTeeAutoArrange = True

                    Dim Msg As String
                    ' In Isometric draw style no orientation check is made; the user is only
                    ' informed and the arrangement modes are changed.
                    If FORMWorkspace.DiagramWS.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.Isometric Then
                        Msg = "At least one Detailed Tee/Wye junction is set to automatically arrange, but this setting is no longer available in Isometric Drawing Mode. All Tee/Wyes using this setting will be changed to User-Specified arrangement."
                        Common_Mod.ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Information, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                        ' This inner loop starts at 1 rather than at i. It converts every Auto or
                        ' Sync Tee/Wye in the model to UserArrange, including earlier ones already
                        ' switched to SyncArrange by the Else branch.
                        For j = 1 To MaxJctIndex
                            If JctObj(j).JctType = JunctionTypeEnum.TEE_AND_WYE Then
                                If JctObj(j).JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.AutoArrange Or JctObj(j).JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.SyncArrange Then
                                    JctObj(j).JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.UserArrange
                                End If
                            End If
                        Next
                        SolvingTeeAutoArrange = False
                        Exit For
                    Else
                        ' Only an orientation mismatch prompts the user; a junction that already
                        ' matches is set to SyncArrange at the final Else.
                        If Not DoesJctTeeWyeOrientationMatchWorkspace(i, False) Then
                            Msg = "At least one Detailed Tee/Wye junction is set to automatically arrange but does not match the Workspace orientation." & vbCrLf &
                                  "This is likely because the Workspace Pipe orientation changed while Output exists or the model is from an older version of " & AFTAppName & "." & vbCrLf & vbCrLf &
                                  "Due to improvements in the auto-arrangement algorithm, Tees can now be kept synchronized with the Workspace arrangement, even outside of the Tee Property Window." & vbCrLf & vbCrLf &
                                  "Would you like to keep the auto-arrange setting on each of these Tees and re-synchronize each mismatching Tee's Pipe arrangement to match the Workspace orientation?" & vbCrLf & vbCrLf &
                                  "YES - Keep Tee Arrangement setting as Automatic and reset Tee pipes to match Workspace (clears Output)." & vbCrLf & vbCrLf &
                                  "NO - Change Tee Arrangement setting to User-Specified and keep the current Tee Pipe arrangement."
                            ' The Yes/No answer sets the policy for this junction and every later
                            ' one. Earlier candidates matched and were already set to SyncArrange,
                            ' which is why both answer branches start their loops at i.
                            AnswerDialog = Common_Mod.ShowMessage(Msg, MessageBoxButtons.YesNo, MessageBoxIcon.Question, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                            If AnswerDialog = Windows.Forms.DialogResult.Yes Then
                                SolvingTeeAutoArrange = False
                                ' Yes path: output is cleared once here, then SuppressClearOutput
                                ' is held True around AutoConnectAll so that call doesn't clear
                                ' output again.
                                ClearOutputWindows(False, True, False, False, False)
                                SuppressClearOutput = True
                                AutoConnectAll(True, False)
                                SuppressClearOutput = False
                                ' Every Auto or Sync Tee/Wye from i on becomes SyncArrange. Only
                                ' those still mismatched are re-arranged, with
                                ' SolvingTeeAutoArrange raised just for the
                                ' DetermineTeeWyeAutoArrangement call.
                                For j = i To MaxJctIndex
                                    Cursor.Current = Cursors.WaitCursor
                                    ' Progress is a truncated percentage, shown only on multiples
                                    ' of 5. With MaxJctIndex = 40, j = 2 gives 5 and updates the
                                    ' status bar, while j = 3 gives floor(7.5) = 7 and skips it. j
                                    ' = 40 gives 100, which is displayed as 99% because the
                                    ' finishing step below still has to run.
                                    Dim StatusBarPercent As Integer = Math.Floor(j / MaxJctIndex * 100)
                                    If (StatusBarPercent Mod 5 = 0) Then
                                        FORMMDI.displayStatus("Synchronizing Tee/Wye Pipe Arrangement - " +
                                            If(StatusBarPercent = 100, "99%", StatusBarPercent & "%"))
                                        ' DoEvents lets the status bar repaint during a long loop,
                                        ' and it also processes any other pending UI messages
                                        ' while this routine is part way through.
                                        Application.DoEvents()
                                    End If
                                    If JctObj(j).JctType = JunctionTypeEnum.TEE_AND_WYE Then
                                        If JctObj(j).JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.AutoArrange Or JctObj(j).JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.SyncArrange Then
                                            JctObj(j).JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.SyncArrange
                                            If Not DoesJctTeeWyeOrientationMatchWorkspace(j, False) Then
                                                SolvingTeeAutoArrange = True
                                                DetermineTeeWyeAutoArrangement(j, New List(Of Integer), -1, False, -1, True)
                                                SolvingTeeAutoArrange = False
                                            End If
                                        End If
                                    End If
                                Next j
                                FORMMDI.displayStatus("Synchronizing Tee/Wye Pipe Arrangement - Finishing Up")
                                ' AutoDefineAll runs here with SolvingTeeAutoArrange True, whereas
                                ' the No path runs it with SuppressClearOutput True instead. Both
                                ' paths then call SetModelDefinedStatus(0, False).
                                SolvingTeeAutoArrange = True
                                CodeBase.ComponentData.AutoDefineAll()
                                SolvingTeeAutoArrange = False
                                ComponentData.SetModelDefinedStatus(0, False)
                                Cursor.Current = Cursors.Default
                            Else
                                SolvingTeeAutoArrange = False
                                ' No path: mismatched Auto or Sync Tee/Wyes from i on become
                                ' UserArrange, so their current pipe layout is kept. Matching
                                ' AutoArrange ones become SyncArrange, and matching SyncArrange
                                ' ones fall through unchanged. After this loop no junction from i
                                ' on is left in AutoArrange.
                                For j = i To MaxJctIndex
                                    If JctObj(j).JctType = JunctionTypeEnum.TEE_AND_WYE Then
                                        If (JctObj(j).JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.AutoArrange Or JctObj(j).JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.SyncArrange) AndAlso Not DoesJctTeeWyeOrientationMatchWorkspace(j, False) Then
                                            JctObj(j).JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.UserArrange
                                        ElseIf JctObj(j).JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.AutoArrange Then
                                            JctObj(j).JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.SyncArrange
                                        End If
                                    End If
                                Next
                                ' SuppressClearOutput is held True across AutoDefineAll and
                                ' SetModelDefinedStatus, and unlike the Yes path this path never
                                ' calls ClearOutputWindows.
                                SuppressClearOutput = True
                                AutoDefineAll()
                                ComponentData.SetModelDefinedStatus(0, False)
                                SuppressClearOutput = False
                            End If
                            ' Either answer has handled every junction from i to MaxJctIndex, so
                            ' the outer scan stops here.
                            Exit For
                        Else
                            ' A matching Auto or Sync Tee/Wye is normalized to SyncArrange, and
                            ' the scan continues with the next junction.
                            JctObj(i).JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.SyncArrange
                        End If
                    End If
                End If
                SolvingTeeAutoArrange = False
            End If
        Next i
    End Sub


#Region "SysCad Graphs"
    ''' <summary>
    ''' Counts selected diagram objects of type AFTView_GraphAnnotation; an empty selection returns
    ''' 0.
    ''' </summary>
    Public Function NumGraphAnnotationsSelected() As Integer
        Dim Total As Integer = 0
        For Each goobj As GoObject In FORMWorkspace.DiagramWS.Selection
            If TypeOf goobj Is AFTView_GraphAnnotation Then
                Total += 1
            End If
        Next
        Return Total
    End Function
    ''' <summary>
    ''' Selected AFTView_Annotation objects that are also AFTView_GraphAnnotation are left out, so
    ''' no selected object is counted both here and by NumGraphAnnotationsSelected.
    ''' </summary>
    Public Function NumAnnotationsSelected() As Integer
        Dim Total As Integer = 0
        For Each goobj As GoObject In FORMWorkspace.DiagramWS.Selection
            If TypeOf goobj Is AFTView_Annotation AndAlso Not TypeOf goobj Is AFTView_GraphAnnotation Then
                Total += 1
            End If
        Next
        Return Total
    End Function

    ''' <summary>
    ''' Walks the annotation manager's list from 1 to NumAnnotations and returns True at the first
    ''' GraphAnnotation whose UI reports Generating. Non-graph annotations are skipped, and an empty
    ''' list gives False.
    ''' </summary>
    Public Function AnyGraphAnnotationsGenerating() As Boolean
        For i = 1 To ComponentData.AnnotationMgr.NumAnnotations
            If TypeOf ComponentData.AnnotationMgr.Annotation(i) Is GraphAnnotation Then
                If CType(ComponentData.AnnotationMgr.Annotation(i), GraphAnnotation).GraphAnnotationUI.Generating Then Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Only visible GraphAnnotations are counted. With OnlyCountReplotAfterRunAnnotations True, a
    ''' visible one also needs ReplotAfterRun set and a GraphUIDefinition that isn't Nothing. For
    ''' example, three visible graphs, two with ReplotAfterRun and one of those lacking a
    ''' definition, count 3 without the flag and 1 with it.
    ''' </summary>
    Public Function NumberOfGraphAnnotations(Optional OnlyCountReplotAfterRunAnnotations As Boolean = False) As Integer
        Dim Count As Integer = 0
        For i = 1 To ComponentData.AnnotationMgr.NumAnnotations
            If TypeOf ComponentData.AnnotationMgr.Annotation(i) Is GraphAnnotation Then
                If ComponentData.AnnotationMgr.Annotation(i).GoAnnotation.Visible Then
                    If OnlyCountReplotAfterRunAnnotations Then
                        If CType(ComponentData.AnnotationMgr.Annotation(i), GraphAnnotation).ReplotAfterRun AndAlso CType(ComponentData.AnnotationMgr.Annotation(i), GraphAnnotation).GraphAnnotationUI.GraphUIDefinition IsNot Nothing Then
                            Count += 1
                        End If
                    Else
                        Count += 1
                    End If

                End If
            End If
        Next
        Return Count
    End Function

#End Region

    ' I moved the VisualPrefInfo structure from modVisual.bas, because it makes
    ' more sense with some of the graphing stuff.
    Partial Public Structure VisualPrefInfo
        ''' <summary>
        ''' Almost every array in this structure has a first dimension 0 to 2, the mode index that
        ''' the file-write helpers map as 0 input, 1 steady output and 2 transient output. Because
        ''' this is a Structure, plain assignment copies array and object references, not their
        ''' contents, while CopyMeFrom allocates fresh arrays through Initialize. VRCtrlOpened holds
        ''' one flag per mode; Initialize resets it to False and CopyMeFrom doesn't carry it over.
        ''' </summary>
        Friend VRCtrlOpened() As Boolean

        '           Show*
        '           0   Don't Show Anything
        '           1   Don't Show on Screen, but Print
        '           3   Show on Screen, but Don't Print
        '           2   Show on Screen and Print
        Public ShowTitle As Integer
        Public ShowFilename As Integer
        Public ShowScenarioName As Integer
        Public ShowComment As Integer
        Public ShowTime As Integer

        ''' <summary>
        ''' Initialize assigns Font by reference from defaultfont, and CopyMeFrom assigns it from
        ''' the source. TitleFont and LegendFont are new Font objects from Initialize, which
        ''' CopyMeFrom disposes before taking the source's instances. After a copy, both structures
        ''' hold the same three Font objects.
        ''' </summary>
        Public Font As SysDraw.Font
        Public TitleFont As SysDraw.Font
        Public LegendFont As SysDraw.Font
        'Annotation Font is stored in the CodeBase.Annotation Type.

        Public VRTitleX As Single
        Public VRTitleY As Single
        Public VRLegendX As Single
        Public VRLegendY As Single
        Public ShowUnits As Integer
        Public ShowOnFirstPipe As Integer
        Public UseClosedSymbols As Integer
        Public UseClosedStyle As Integer
        Public ShowWkspcSymbols As Integer
        Public VRShowLinkedPipes As Integer

        'VR Number of Digits to Display after Decimal Point
        Public Digits As Integer

        Public ShowBackgroundPicture As Integer
        Public ShowGrid As Integer

        ' VR Color Map Options (0=Off, 1= Bins, 2= Rainbow)
        Public VRColorMapOptions As Integer
        ' Common Color Map Parameters
        Public VRColorMaps() As Integer
        Public VRColorMapParam() As Integer
        Public VRColorMapUnits() As String
        Public VRColorMapAbs() As Integer
        ''' <summary>
        ''' The color map arrays are indexed (mode, interval). Initialize allocates intervals 0 to
        ''' 1. CopyMeFrom widens them to the largest VRColorMaps count across the three modes and
        ''' copies intervals from 1 upward, leaving interval 0 at its default.
        ''' </summary>
        Public VRColorMapValue(,) As Single
        Public VRColorMapOper(,) As Integer
        Public VRColorMapColor(,) As Integer

        ' Non Color Map Parameters
        Public VRParamFilter() As Integer

        ''' <summary>
        ''' Each group keeps a per-mode count plus a Parameters table and a Units table indexed
        ''' (mode, slot), with the Units entry at the same slot as its parameter. The slot bounds
        ''' are fixed in Initialize (198 for pipes), and CopyMeFrom copies every slot up to that
        ''' bound, not just the counted ones.
        ''' </summary>
        Public NumPipeParams() As Integer
        Public PipeParameters(,) As Integer
        Public PipeUnits(,) As String

        Public NumHTParams() As Integer
        Public HTParameters(,) As Integer
        Public HTUnits(,) As String

        Public NumPipeSlurryParams() As Integer
        Public PipeSlurryParameters(,) As Integer
        Public PipeSlurryUnits(,) As String

        'Pipe Design Requirements
        Public NumPipeDesignRequirements() As Integer
        ''' <summary>
        ''' Unlike the parameter tables, design requirement tables take their second bound from the
        ''' matching constraint set count in ResizeDRArrays, and they have no Units table.
        ''' </summary>
        Public PipeDesignRequirements(,) As Integer

        ' Pipe Sizing Parameters
        Public NumPipeSizingParams() As Integer
        Public PipeSizingParameters(,) As Integer
        Public PipeSizingUnits(,) As String

        ' Force Parameters
        Public NumForceParams() As Integer
        Public ForceParameters(,) As Integer
        Public ForceUnits(,) As String

        ' Junction Parameters
        Public NumJctParams() As Integer
        Public JctParameters(,) As Integer
        Public JctUnits(,) As String

        'Junction Design Requirements
        Public NumJctDesignRequirements() As Integer
        Public JctDesignRequirements(,) As Integer

        ' Pump Parameters
        Public NumPumpParams() As Integer
        Public PumpParameters(,) As Integer
        Public PumpUnits(,) As String

        'Pump Design Requirements
        Public NumPumpDesignRequirements() As Integer
        Public PumpDesignRequirements(,) As Integer

        ' Valve Parameters
        Public NumValveParams() As Integer
        Public ValveParameters(,) As Integer
        Public ValveUnits(,) As String

        'Valve Design Requirements
        Public NumValveDesignRequirements() As Integer
        Public ValveDesignRequirements(,) As Integer

        'Heat Exchanger Parameters
        Public NumHEXParams() As Integer
        Public HEXParameters(,) As Integer
        Public HEXUnits(,) As String

        'Reservoir Parameters
        Public NumReservoirParams() As Integer
        Public ReservoirParameters(,) As Integer
        Public ReservoirUnits(,) As String

        ''' <summary>
        ''' Initialize leaves the image counters and AutoRefresh untouched, so they are 0 only on a
        ''' new structure; CopyMeFrom copies them as plain values.
        ''' </summary>
        Public MaxVRImages As Integer
        Public NumVRImages As Integer
        Public CurrentVRImage As Integer
        Public AutoRefresh As Integer

        Public AnimateOn As Boolean
        Public AnimateDataType As PipeAnimationTypeEnum
        Public AnimateParameter As GlobalDeclarations.transFilePipeEnum
        Public AnimateParameterUnits As String
        Public AnimateScaleMax As Single
        Public AnimateScaleMin As Single
        Public AnimateShowSmoothColors As Boolean
        Public AnimateShowBorders As Boolean
        Public AnimatePipeThickness As Integer
        ''' <summary>
        ''' Initialize creates this list. CopyMeFrom copies the elements into this structure's own
        ''' list instead of sharing the source list.
        ''' </summary>
        Public AnimatePipeTagsDisabled As List(Of Integer)
        Public AnimateLabelTimeLocation As SysDraw.PointF
        Public AnimateLabelScaleLocation As SysDraw.PointF
        Public AnimateAutoScale As Boolean
        Public AnimateJunctionSize As Integer
        Public AnimateJunctionLines As Boolean
        Public VRBackColor As SysDraw.Color

        Public AnimateUseInvertedScale As Boolean

        ''' <summary>
        ''' Initialize sets ShowLegend to False, and CopyMeFrom leaves it at that value.
        ''' </summary>
        Friend ShowLegend As Boolean


        ''' <summary>
        ''' Allocates every array to its fixed or constraint-driven bounds and sets the font and
        ''' animation defaults. ReDim discards previous contents, so calling this on a filled
        ''' structure resets parameters, counts and color maps. The Show*, VR position, Digits and
        ''' image fields are not touched and keep their values.
        ''' </summary>
        Friend Sub Initialize()
            ReDim VRCtrlOpened(2)
            VRCtrlOpened(0) = False
            VRCtrlOpened(1) = False
            VRCtrlOpened(2) = False


            ReDim VRColorMaps(2)
            ReDim VRColorMapParam(2)
            ReDim VRColorMapUnits(2)
            ReDim VRColorMapAbs(2)
            ReDim VRColorMapValue(2, 1)
            ReDim VRColorMapOper(2, 1)
            ReDim VRColorMapColor(2, 1)

            ReDim VRParamFilter(2)

            ReDim NumPipeParams(2)
            ReDim NumHTParams(2)
            ReDim NumPipeSlurryParams(2)
            ReDim NumPipeSizingParams(2)
            ReDim NumForceParams(2)
            ReDim NumJctParams(2)
            ReDim NumPumpParams(2)
            ReDim NumValveParams(2)
            ReDim NumHEXParams(2)
            ReDim NumReservoirParams(2)

            ' The slot bounds set here are the same literals that CopyMeFrom loops to. Changing
            ' one without the other makes the copy stop short or index past the end.
            ReDim PipeParameters(2, 198)
            ReDim PipeUnits(2, 198)

            ReDim HTParameters(2, 30)
            ReDim HTUnits(2, 30)

            ReDim PipeSlurryParameters(2, 90)
            ReDim PipeSlurryUnits(2, 90)

            ReDim PipeSizingParameters(2, 19)
            ReDim PipeSizingUnits(2, 19)

            ReDim ForceParameters(2, 16)
            ReDim ForceUnits(2, 16)

            ReDim JctParameters(2, 70)
            ReDim JctUnits(2, 70)

            ReDim PumpParameters(2, 55)
            ReDim PumpUnits(2, 55)

            ReDim ValveParameters(2, 31)
            ReDim ValveUnits(2, 31)

            ReDim HEXParameters(2, 25)
            ReDim HEXUnits(2, 25)

            ReDim ReservoirParameters(2, 16)
            ReDim ReservoirUnits(2, 16)

            ReDim NumPipeDesignRequirements(2)
            ReDim NumJctDesignRequirements(2)
            ReDim NumPumpDesignRequirements(2)
            ReDim NumValveDesignRequirements(2)
            ' Design requirement bounds depend on which constraint objects exist at call time, so
            ' they are sized through ResizeDRArrays.
            ResizeDRArrays()

            ' TitleFont and LegendFont are new objects in defaultfont's family at sizes 14 and 12.
            ' CopyMeFrom disposes both, so they must exist before it runs.
            Font = defaultfont
            TitleFont = New SysDraw.Font(defaultfont.FontFamily, 14)
            LegendFont = New SysDraw.Font(defaultfont.FontFamily, 12)
            'AnnotationFont see Annotation.DefaultFont

            AnimateOn = False
            AnimateDataType = PipeAnimationTypeEnum.Absolute
            AnimateParameter = GlobalDeclarations.transFilePipeEnum.transFilePipePressureStatic
            ' The default units are read from ParameterData.PreferredUnits when Initialize runs,
            ' so they follow the preferred units in effect at that moment.
            AnimateParameterUnits = ParameterData.PreferredUnits(6)
            ' The initial animation scale runs from -1 to 1, with AnimateAutoScale set True below.
            AnimateScaleMax = 1
            AnimateScaleMin = -1
            AnimateShowSmoothColors = False
            AnimateShowBorders = True
            AnimatePipeThickness = 10
            AnimatePipeTagsDisabled = New List(Of Integer)
            AnimateLabelTimeLocation = New SysDraw.PointF(0, 0)
            AnimateLabelScaleLocation = New SysDraw.PointF(0, 0)
            AnimateAutoScale = True
            AnimateJunctionLines = False
            AnimateJunctionSize = 10
            VRBackColor = SysDraw.Color.Empty
            AnimateUseInvertedScale = False
            ShowLegend = False 'The show legend flag is determined on the fly base on the Parameters selected

        End Sub

        ''' <summary>
        ''' Each design requirement table gets NumConstraintSets of its constraint object as its
        ''' second bound, or 0 (a single slot) when that object is Nothing. For example,
        ''' PipeConstraints with 4 sets gives PipeDesignRequirements(2, 4), five slots per mode.
        ''' ReDim without Preserve clears the tables, so this must run before they are filled. The
        ''' valve table follows CVConstraints.
        ''' </summary>
        Friend Sub ResizeDRArrays()
            ReDim PipeDesignRequirements(2, If(PipeConstraints Is Nothing, 0, PipeConstraints.NumConstraintSets))
            ReDim JctDesignRequirements(2, If(JctConstraints Is Nothing, 0, JctConstraints.NumConstraintSets))
            ReDim PumpDesignRequirements(2, If(PumpConstraints Is Nothing, 0, PumpConstraints.NumConstraintSets))
            ReDim ValveDesignRequirements(2, If(CVConstraints Is Nothing, 0, CVConstraints.NumConstraintSets))
        End Sub

        ''' <summary>
        ''' Rebuilds this structure from OtherVisualOpt: Initialize first reallocates everything,
        ''' then values are copied field by field. The source must already be initialized. Its color
        ''' map arrays must be at least as wide as its largest VRColorMaps count, and its design
        ''' requirement tables at least as wide as the ones ResizeDRArrays sizes here.
        ''' </summary>
        Friend Sub CopyMeFrom(OtherVisualOpt As VisualPrefInfo)
            Initialize()
            ShowTitle = OtherVisualOpt.ShowTitle
            ShowFilename = OtherVisualOpt.ShowFilename
            ShowScenarioName = OtherVisualOpt.ShowScenarioName
            ShowComment = OtherVisualOpt.ShowComment
            ShowTime = OtherVisualOpt.ShowTime

            Font = OtherVisualOpt.Font
            ' The fonts Initialize just created are disposed before the source's instances replace
            ' them.
            TitleFont.Dispose()
            TitleFont = OtherVisualOpt.TitleFont
            LegendFont.Dispose()
            LegendFont = OtherVisualOpt.LegendFont

            VRTitleX = OtherVisualOpt.VRTitleX
            VRTitleY = OtherVisualOpt.VRTitleY
            VRLegendX = OtherVisualOpt.VRLegendX
            VRLegendY = OtherVisualOpt.VRLegendY
            ShowUnits = OtherVisualOpt.ShowUnits
            ShowOnFirstPipe = OtherVisualOpt.ShowOnFirstPipe
            UseClosedSymbols = OtherVisualOpt.UseClosedSymbols
            UseClosedStyle = OtherVisualOpt.UseClosedStyle
            ShowWkspcSymbols = OtherVisualOpt.ShowWkspcSymbols
            VRShowLinkedPipes = OtherVisualOpt.VRShowLinkedPipes
            Digits = OtherVisualOpt.Digits

            ShowBackgroundPicture = OtherVisualOpt.ShowBackgroundPicture
            ShowGrid = OtherVisualOpt.ShowGrid
            VRColorMapOptions = OtherVisualOpt.VRColorMapOptions
            Dim MaxNumColorMapIntervals As Integer
            ' Example: VRColorMaps of 3, 0 and 5 for the three modes gives 5, so each color map
            ' array becomes (2, 5) and intervals 1 to 5 are copied for every mode. If all three
            ' counts are 0, the result is raised to 1 so at least one interval exists.
            MaxNumColorMapIntervals = CommonNumbers.Maximum(OtherVisualOpt.VRColorMaps(0), OtherVisualOpt.VRColorMaps(1))
            MaxNumColorMapIntervals = CommonNumbers.Maximum(MaxNumColorMapIntervals, OtherVisualOpt.VRColorMaps(2))
            If MaxNumColorMapIntervals < 1 Then MaxNumColorMapIntervals = 1

            ReDim VRColorMapValue(2, MaxNumColorMapIntervals)
            ReDim VRColorMapOper(2, MaxNumColorMapIntervals)
            ReDim VRColorMapColor(2, MaxNumColorMapIntervals)

            ' One pass per mode copies that mode's scalar entries and its row of every table.
            For ModeInt = 0 To 2
                VRColorMaps(ModeInt) = OtherVisualOpt.VRColorMaps(ModeInt)
                VRColorMapParam(ModeInt) = OtherVisualOpt.VRColorMapParam(ModeInt)
                VRColorMapUnits(ModeInt) = OtherVisualOpt.VRColorMapUnits(ModeInt)
                VRColorMapAbs(ModeInt) = OtherVisualOpt.VRColorMapAbs(ModeInt)

                For ColorMapIndex = 1 To MaxNumColorMapIntervals
                    VRColorMapValue(ModeInt, ColorMapIndex) = OtherVisualOpt.VRColorMapValue(ModeInt, ColorMapIndex)
                    VRColorMapOper(ModeInt, ColorMapIndex) = OtherVisualOpt.VRColorMapOper(ModeInt, ColorMapIndex)
                    VRColorMapColor(ModeInt, ColorMapIndex) = OtherVisualOpt.VRColorMapColor(ModeInt, ColorMapIndex)
                Next ColorMapIndex

                VRParamFilter(ModeInt) = OtherVisualOpt.VRParamFilter(ModeInt)

                NumHTParams(ModeInt) = OtherVisualOpt.NumHTParams(ModeInt)
                NumPipeParams(ModeInt) = OtherVisualOpt.NumPipeParams(ModeInt)
                NumPipeSlurryParams(ModeInt) = OtherVisualOpt.NumPipeSlurryParams(ModeInt)
                NumPipeSizingParams(ModeInt) = OtherVisualOpt.NumPipeSizingParams(ModeInt)
                NumPipeDesignRequirements(ModeInt) = OtherVisualOpt.NumPipeDesignRequirements(ModeInt)
                NumForceParams(ModeInt) = OtherVisualOpt.NumForceParams(ModeInt)
                NumJctParams(ModeInt) = OtherVisualOpt.NumJctParams(ModeInt)
                NumPumpParams(ModeInt) = OtherVisualOpt.NumPumpParams(ModeInt)
                NumValveParams(ModeInt) = OtherVisualOpt.NumValveParams(ModeInt)
                NumJctDesignRequirements(ModeInt) = OtherVisualOpt.NumJctDesignRequirements(ModeInt)
                NumPumpDesignRequirements(ModeInt) = OtherVisualOpt.NumPumpDesignRequirements(ModeInt)
                NumValveDesignRequirements(ModeInt) = OtherVisualOpt.NumValveDesignRequirements(ModeInt)
                NumHEXParams(ModeInt) = OtherVisualOpt.NumHEXParams(ModeInt)
                NumReservoirParams(ModeInt) = OtherVisualOpt.NumReservoirParams(ModeInt)

                ' These fixed upper bounds mirror the ReDim literals in Initialize.
                For ParamIndex = 0 To 198
                    PipeParameters(ModeInt, ParamIndex) = OtherVisualOpt.PipeParameters(ModeInt, ParamIndex)
                    PipeUnits(ModeInt, ParamIndex) = OtherVisualOpt.PipeUnits(ModeInt, ParamIndex)
                Next ParamIndex

                For ParamIndex = 0 To 30
                    HTParameters(ModeInt, ParamIndex) = OtherVisualOpt.HTParameters(ModeInt, ParamIndex)
                    HTUnits(ModeInt, ParamIndex) = OtherVisualOpt.HTUnits(ModeInt, ParamIndex)
                Next ParamIndex

                For ParamIndex = 0 To 90
                    PipeSlurryParameters(ModeInt, ParamIndex) = OtherVisualOpt.PipeSlurryParameters(ModeInt, ParamIndex)
                    PipeSlurryUnits(ModeInt, ParamIndex) = OtherVisualOpt.PipeSlurryUnits(ModeInt, ParamIndex)
                Next ParamIndex

                For ParamIndex = 0 To 19
                    PipeSizingParameters(ModeInt, ParamIndex) = OtherVisualOpt.PipeSizingParameters(ModeInt, ParamIndex)
                    PipeSizingUnits(ModeInt, ParamIndex) = OtherVisualOpt.PipeSizingUnits(ModeInt, ParamIndex)
                Next ParamIndex

                ' The design requirement loops run to the bound ResizeDRArrays (through Initialize
                ' above) gave these arrays from the current constraint sets. The source must have
                ' been sized against the same sets.
                For DRIndex = 0 To PipeDesignRequirements.GetUpperBound(1)
                    PipeDesignRequirements(ModeInt, DRIndex) = OtherVisualOpt.PipeDesignRequirements(ModeInt, DRIndex)
                Next DRIndex

                For ParamIndex = 0 To 16
                    ForceParameters(ModeInt, ParamIndex) = OtherVisualOpt.ForceParameters(ModeInt, ParamIndex)
                    ForceUnits(ModeInt, ParamIndex) = OtherVisualOpt.ForceUnits(ModeInt, ParamIndex)
                Next ParamIndex

                For ParamIndex = 0 To 70
                    JctParameters(ModeInt, ParamIndex) = OtherVisualOpt.JctParameters(ModeInt, ParamIndex)
                    JctUnits(ModeInt, ParamIndex) = OtherVisualOpt.JctUnits(ModeInt, ParamIndex)
                Next ParamIndex

                For DRIndex = 0 To JctDesignRequirements.GetUpperBound(1)
                    JctDesignRequirements(ModeInt, DRIndex) = OtherVisualOpt.JctDesignRequirements(ModeInt, DRIndex)
                Next DRIndex

                For ParamIndex = 0 To 55
                    PumpParameters(ModeInt, ParamIndex) = OtherVisualOpt.PumpParameters(ModeInt, ParamIndex)
                    PumpUnits(ModeInt, ParamIndex) = OtherVisualOpt.PumpUnits(ModeInt, ParamIndex)
                Next ParamIndex

                For DRIndex = 0 To PumpDesignRequirements.GetUpperBound(1)
                    PumpDesignRequirements(ModeInt, DRIndex) = OtherVisualOpt.PumpDesignRequirements(ModeInt, DRIndex)
                Next DRIndex

                For ParamIndex = 0 To 31
                    ValveParameters(ModeInt, ParamIndex) = OtherVisualOpt.ValveParameters(ModeInt, ParamIndex)
                    ValveUnits(ModeInt, ParamIndex) = OtherVisualOpt.ValveUnits(ModeInt, ParamIndex)
                Next ParamIndex

                For DRIndex = 0 To ValveDesignRequirements.GetUpperBound(1)
                    ValveDesignRequirements(ModeInt, DRIndex) = OtherVisualOpt.ValveDesignRequirements(ModeInt, DRIndex)
                Next DRIndex

                For ParamIndex = 0 To 25
                    HEXParameters(ModeInt, ParamIndex) = OtherVisualOpt.HEXParameters(ModeInt, ParamIndex)
                    HEXUnits(ModeInt, ParamIndex) = OtherVisualOpt.HEXUnits(ModeInt, ParamIndex)
                Next ParamIndex

                For ParamIndex = 0 To 16
                    ReservoirParameters(ModeInt, ParamIndex) = OtherVisualOpt.ReservoirParameters(ModeInt, ParamIndex)
                    ReservoirUnits(ModeInt, ParamIndex) = OtherVisualOpt.ReservoirUnits(ModeInt, ParamIndex)
                Next ParamIndex
            Next ModeInt

            MaxVRImages = OtherVisualOpt.MaxVRImages
            NumVRImages = OtherVisualOpt.NumVRImages
            CurrentVRImage = OtherVisualOpt.CurrentVRImage
            AutoRefresh = OtherVisualOpt.AutoRefresh

            AnimateOn = OtherVisualOpt.AnimateOn
            AnimateDataType = OtherVisualOpt.AnimateDataType
            AnimateParameter = OtherVisualOpt.AnimateParameter
            AnimateParameterUnits = OtherVisualOpt.AnimateParameterUnits
            AnimateScaleMax = OtherVisualOpt.AnimateScaleMax
            AnimateScaleMin = OtherVisualOpt.AnimateScaleMin
            AnimateShowSmoothColors = OtherVisualOpt.AnimateShowSmoothColors
            AnimateShowBorders = OtherVisualOpt.AnimateShowBorders
            AnimatePipeThickness = OtherVisualOpt.AnimatePipeThickness
            ' The list created by Initialize is refilled from an array snapshot of the source
            ' list, so later changes to either list don't affect the other.
            AnimatePipeTagsDisabled.Clear()
            AnimatePipeTagsDisabled.AddRange(OtherVisualOpt.AnimatePipeTagsDisabled.ToArray)
            AnimateLabelTimeLocation = OtherVisualOpt.AnimateLabelTimeLocation
            AnimateLabelScaleLocation = OtherVisualOpt.AnimateLabelScaleLocation
            AnimateAutoScale = OtherVisualOpt.AnimateAutoScale
            AnimateJunctionLines = OtherVisualOpt.AnimateJunctionLines
            AnimateJunctionSize = OtherVisualOpt.AnimateJunctionSize
            VRBackColor = OtherVisualOpt.VRBackColor
            AnimateUseInvertedScale = OtherVisualOpt.AnimateUseInvertedScale

        End Sub


        ''' <summary>
        ''' Sums the per-group counts, design requirements included, for one mode index from 0 to 2.
        ''' Example: NumPipeParams(1) = 3, NumJctParams(1) = 2 and NumPumpDesignRequirements(1) = 1,
        ''' with all other counts 0, gives 6 for steady output.
        ''' </summary>
        Friend Function NumTotalParams(ByVal InOutType As Integer)
            Dim TmpNum As Integer = 0
            TmpNum = TmpNum + NumPipeParams(InOutType)
            TmpNum = TmpNum + NumHTParams(InOutType)
            TmpNum = TmpNum + NumPipeDesignRequirements(InOutType)

            TmpNum = TmpNum + NumPipeSlurryParams(InOutType)
            TmpNum = TmpNum + NumPipeSizingParams(InOutType)
            TmpNum = TmpNum + NumForceParams(InOutType)
            TmpNum = TmpNum + NumJctParams(InOutType)
            TmpNum = TmpNum + NumJctDesignRequirements(InOutType)
            TmpNum = TmpNum + NumPumpParams(InOutType)
            TmpNum = TmpNum + NumPumpDesignRequirements(InOutType)
            TmpNum = TmpNum + NumValveParams(InOutType)
            TmpNum = TmpNum + NumValveDesignRequirements(InOutType)
            TmpNum = TmpNum + NumHEXParams(InOutType)
            TmpNum = TmpNum + NumReservoirParams(InOutType)
            Return TmpNum
        End Function

        ''' <summary>
        ''' Builds one settings token for a group. The key is "VR", then Transient for transient
        ''' output, then GroupName, then Input or Output, followed by "= ", the count, and one
        ''' comma-separated parameter ID per entry. A trailing space separates it from the next
        ''' token. The counts and IDs come from VisualOutput for GroupEnum, not from this
        ''' structure's fields.
        ''' </summary>
        Friend Function GetVRGroupParamStringForFileWrite(ByVal GroupEnum As ComponentData.OutputParamGroupEnum, ByVal GroupName As String, ByVal VRMode As VRModeEnum) As String
            Dim s As New System.Text.StringBuilder
            Dim NumGroupArray() As Integer = VisualOutput.GetVRNumGroupArray(GroupEnum)
            Dim ParamIDGroupArray(,) As Integer = VisualOutput.GetVRParamIDGroupArray(GroupEnum)
            Dim AppString As String
            Dim TransientString As String = ""
            Dim UsedIndex As Integer
            ' Any other VRMode leaves UsedIndex at 0 and AppString Nothing, which concatenates as
            ' empty text.
            Select Case VRMode
                Case VRModeEnum.ModeInput
                    AppString = "Input"
                    UsedIndex = 0
                Case VRModeEnum.ModeSteadyOutput
                    AppString = "Output"
                    UsedIndex = 1
                Case VRModeEnum.ModeTransientOutput
                    AppString = "Output"
                    TransientString = "Transient"
                    UsedIndex = 2
            End Select

            ' Example: transient output, GroupName "Pipe", count 2 and IDs 7 and 12 give
            ' "VRTransientPipeOutput= 2,7,12 ", if ToSTR renders plain digits. Slot 0 is never
            ' written, because IDs are read from slot 1 up to the count.
            s.Append("VR" & TransientString & GroupName & AppString & "= " & ToSTR(NumGroupArray(UsedIndex)))
            For i = 1 To NumGroupArray(UsedIndex)
                s.Append("," & ToSTR(ParamIDGroupArray(UsedIndex, i)))
            Next
            s.Append(" ")
            Return s.ToString
        End Function

        ''' <summary>
        ''' Uses the same key scheme as GetVRGroupParamStringForFileWrite with "Units" added, so the
        ''' two tokens for a group and mode share their prefix and count. The unit strings from
        ''' GetVRUnitsGroupArray are appended as they are, without ToSTR.
        ''' </summary>
        Friend Function GetVRGroupUnitStringForFileWrite(ByVal GroupEnum As ComponentData.OutputParamGroupEnum, ByVal GroupName As String, ByVal VRMode As VRModeEnum) As String
            Dim s As New System.Text.StringBuilder
            Dim NumGroupArray() As Integer = VisualOutput.GetVRNumGroupArray(GroupEnum)
            Dim UnitIndexArray(,) As String = VisualOutput.GetVRUnitsGroupArray(GroupEnum)
            Dim AppString As String
            Dim TransientString As String = ""
            Dim UsedIndex As Integer
            Select Case VRMode
                Case VRModeEnum.ModeInput
                    AppString = "Input"
                    UsedIndex = 0
                Case VRModeEnum.ModeSteadyOutput
                    AppString = "Output"
                    UsedIndex = 1
                Case VRModeEnum.ModeTransientOutput
                    AppString = "Output"
                    TransientString = "Transient"
                    UsedIndex = 2
            End Select

            s.Append("VR" & TransientString & GroupName & AppString & "Units= " & ToSTR(NumGroupArray(UsedIndex)))
            For i = 1 To NumGroupArray(UsedIndex)
                ' Units are written in the same slot order, 1 to the count, as the IDs, so the nth
                ' unit pairs with the nth parameter ID.
                s.Append("," & UnitIndexArray(UsedIndex, i))
            Next
            s.Append(" ")
            Return s.ToString
        End Function
    End Structure


End Module
