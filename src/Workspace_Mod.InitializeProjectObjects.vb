Option Compare Text
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Collections.Generic
Imports System.Runtime.InteropServices
Imports VB = Microsoft.VisualBasic
Imports System.Text.Json.Serialization
Imports System.Drawing.Drawing2D
Imports DevExpress.Utils.Drawing
Imports System.CodeDom
Imports DevExpress.XtraBars.Docking2010.Views.WindowsUI
Imports ParametricDataDotNetStandard
Imports DevExpress.XtraSpreadsheet.Import.Xls.PtgConverters
Imports DevExpress.Data.Helpers
Imports System.Windows.Forms
Imports Northwoods.Go
Imports DevExpress.XtraSpreadsheet.Commands
Imports System.ComponentModel
Imports DevExpress.XtraBars.Commands

Partial Module Workspace_Mod
    Friend Sub InitializeProjectObjects()

        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Entered InitializeProjectObjects", 0, "", 8, 0, False)
        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then DbgWriteGlobalMemoryStatus(False)

        'Clear any previous editing operations from the List boxes.
        FORMWorkspace.UndoFlag = editEnum.EditNone

        ' The diagram is emptied before any project state is rebuilt.
        FORMWorkspace.DiagramWS.AFTClear()

        Cursor.Current = Cursors.Default
        ToolboxLabelStyle = 1

        ' A freshly initialised project starts as saved, so closing it right away raises no save
        ' prompt from this flag.
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved

        'Pipe command changes
        PreviousPipeTag = 0

        'Reset this global flag for starting a new project
        WorkspaceChangeFlag = True

        WorkspacePipeLinkColorMode = 0 'Default mode 0 for using command line color

        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling Read_INI_Database", 0, "", 8, 0, False)
        Read_INI_Database()

        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling LoadParamPrefDefaults", 0, "", 8, 0, False)
        'UOM change: after reading user prefs from the INI file, it's no longer safe to call LoadParamPrefDefaults
        ComponentData.LoadParamPrefDefaults()

        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling LoadMDDefaults", 0, "", 8, 0, False)
        'UOM change: after reading user prefs from the INI file, it's no longer safe to call LoadMDDefaults
        ComponentData.LoadMDDefaults()

        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling LoadToolboxPrefDefaults", 0, "", 8, 0, False)
        'UOM change before reading user prefs from the INI file, LoadToolboxPrefDefaults sets the
        'toolbox to all standard. After reading user prefs from the INI file, it's no longer safe to
        'call LoadToolboxPrefDefaults.
        ComponentData.LoadToolboxPrefDefaults(Color.Empty)

        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling LoadWorkspacePrefDefaults", 0, "", 8, 0, False)
        'UOM change: after reading user prefs from the INI file, it's no longer safe to call LoadWorkspacePrefDefaults
        ComponentData.LoadWorkspacePrefDefaults()

        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling RemoveAllCustomUnits", 0, "", 8, 0, False)
        RemoveAllCustomUnits()

        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling SizingPrefs Initialize", 0, "", 8, 0, False)
        'Populate the workspace sizing preference info on all pipes, and other information about objects on workspace.  Do this once here
        ComponentData.SizingPrefs.Initialize()

        If EXE_Mode Then
            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("PrintFontName=" & PrintFontName, 0, "", 8, 0, False)
            'Set printer defaults
            If String.IsNullOrEmpty(PrintFontName) Then
                If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Resetting PrintFontName", 0, "", 8, 0, False)
                PrintFontName = SystemFonts.DefaultFont.Name
                If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Done Resetting PrintFontName", 0, "", 8, 0, False)
            End If
            ' A zero size counts as unset and is given the default of 8.
            If PrintFontSize = 0 Then PrintFontSize = 8
            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Done with PrintFontName, Err=" & Err().Number & "  " & Err().Description, 0, "", 8, 0, False)
        End If

        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling Read_INI_File(1)", 0, "", 8, 0, False)
        ' This runs after every Load*Defaults call above, so INI values replace those defaults.
        ' Per the notes above, the defaults must not be reloaded after this point.
        Read_INI_File(1)
        FORMMDI.mCustomUnits_Enabled.Checked = True
        FORMMDI.mCustomUnits_Disabled.Checked = False

        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling UpdateLanguage", 0, "", 8, 0, False)
        LanguageObj.UpdateLanguage(True, False)

        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling RebuildIndexes", 0, "", 8, 0, False)
        RebuildIndexes()

        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling Set ScenarioMgr", 0, "", 8, 0, False)
        'Dont show a scenario tabs on startup
        ComponentData.ScenarioMgr = New ScenarioManager

        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling Set RawDataManager", 0, "", 8, 0, False)
        ComponentData.RawDataManager = New RawDataSetMgr

        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling Set AnnotationMgr", 0, "", 8, 0, False)
        ComponentData.AnnotationMgr = New AnnotationMgr_Cls

        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling Set Bookmarks", 0, "", 8, 0, False)
        ComponentData.Bookmarks = New Bookmark

        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling Set WkspGroups", 0, "", 8, 0, False)
        ComponentData.WkspGroups = New GroupManager
        ' The group registry gets its own GroupManager, separate from WkspGroups.
        ComponentData.GroupMasterRegistry = New GroupManager

        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling Set DesignAlertMgr", 0, "", 8, 0, False)
        ComponentData.DesignAlertMgr = New DesignAlertMgr_Cls

        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling Set GraphSetObj", 0, "", 8, 0, False)
        GraphSetObj = New Graph_Cls

        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling Set GSCManager", 0, "", 8, 0, False)
        GSCManager = New GSCMgr

        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling Set HeatExchangerLinkManager", 0, "", 8, 0, False)
        ComponentData.SolutionUtilitiesData.HeatExchangerLinkManager = New HeatExchangerLinkManager_Cls()

        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling Set ExcelExportMgr", 0, "", 8, 0, False)
        ExcelExportMgr = New ExcelExportManager

        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling Set OutputNotesMgr", 0, "", 8, 0, False)
        OutputNotesMgr = New OutputNoteMgr

        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling TB_VIEW_SHOWOBJECTSTATUS)", 0, "", 8, 0, False)
        FORMMenus.tb_View_ShowObjectStatus.Pressed = False 'False's the Status windows too
        FORMMenus.tb_Workspace_status.Checked = FORMMenus.tb_View_ShowObjectStatus.Pressed

        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling CheckList_Status(checkListDefinePipesJcts)", 0, "", 8, 0, False)
        FORMMDI(3) = False

        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Calling UpdateEditMenus", 0, "", 8, 0, False)
        UpdateEditMenus()

        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Setting SystemData", 0, "", 8, 0, False)
        ' Fluid data is reset to constant properties in the liquid phase, with zero values and
        ' "None" units, until the project file supplies real ones.
        With SystemData
            .Density = 0
            .DensityUnits = "None"
            .Viscosity = 0
            .ViscosityUnits = "None"
            .VaporPressure = 0
            .VaporPressureUnits = "None"
            .Temperature = 0
            .TemperatureUnits = "None"
            .VariableProperties = VariablePropertiesEnum.CONSTANT_PROPERTIES
            .ConstantDensity = ConstantDensityEnum.CONSTANT_DENSITY
            .ChempakPhase = ChempakPhaseEnum.LIQUID
        End With

        ' The undo and redo menus are rebuilt for the workspace list after UndoFlag has been reset
        ' above.
        LoadUndoRedoMenus(FORMMenus.tb_Workspace_Undo, FORMMenus.ts_Undo, FORMMenus.tb_Workspace_Redo, FORMMenus.ts_Redo, UndoRedoMgr.actionListArchetypeEnum.listArchetypeWorkspace)

        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Leaving InitializeProjectObjects", 0, "", 8, 0, False)

    End Sub
    ''' <summary>
    ''' Fluids are indexed 1 to NumberOfProjectFluids. The function returns at the first match and
    ''' gives False when there are no fluids.
    ''' </summary>
    Friend Function IsAChempakFluidUsed(ByRef LocalUDT As SystemProperties) As Boolean
        If EXE_Mode Then On Error Resume Next
        Dim FluidIndex As Integer
        IsAChempakFluidUsed = False
        For FluidIndex = 1 To LocalUDT.NumberOfProjectFluids
            With LocalUDT.ProjectFluid(FluidIndex)
                Select Case .FluidType
                    Case FluidTypeEnum.FluidTypeCHEMPAK_UserSupplied, FluidTypeEnum.FluidTypeCHEMPAK_Standard
                        IsAChempakFluidUsed = True
                        Exit Function
                End Select
            End With
        Next FluidIndex
    End Function
    ''' <summary>
    ''' This uses the same 1-based scan; either Refprop fluid type counts as a match.
    ''' </summary>
    Friend Function IsARefpropFluidUsed(ByRef LocalUDT As SystemProperties) As Boolean
        If EXE_Mode Then On Error Resume Next
        Dim FluidIndex As Integer
        IsARefpropFluidUsed = False
        For FluidIndex = 1 To LocalUDT.NumberOfProjectFluids
            With LocalUDT.ProjectFluid(FluidIndex)
                Select Case .FluidType
                    Case FluidTypeEnum.FluidTypeNbsRefprop, FluidTypeEnum.FluidTypeNistRefprop
                        IsARefpropFluidUsed = True
                        Exit Function
                End Select
            End With
        Next FluidIndex
    End Function

    ''' <summary>
    ''' This uses the same 1-based scan; only the Bayer liquor fluid type counts as a match.
    ''' </summary>
    Friend Function IsABayerLiquorFluidUsed(ByRef LocalUDT As SystemProperties) As Boolean
        If EXE_Mode Then On Error Resume Next
        Dim FluidIndex As Integer
        IsABayerLiquorFluidUsed = False
        For FluidIndex = 1 To LocalUDT.NumberOfProjectFluids
            With LocalUDT.ProjectFluid(FluidIndex)
                Select Case .FluidType
                    Case FluidTypeEnum.FluidTypeBayerLiquor
                        IsABayerLiquorFluidUsed = True
                        Exit Function
                End Select
            End With
        Next FluidIndex
    End Function


    Friend Sub LoadAndSetupJctIcon(ByRef JctIndex As Integer, ByVal WrkSpace As AFTDiagram, ByVal DisaplayMessages As Boolean, Optional ByRef UseImageIndex As Integer = 0, Optional ByVal CtrlDown As Integer = 0, Optional ByVal fromload As Boolean = False)
        'This function will load and setup an internal junction icon with all of its properties
        Dim UseOriginalImageIndex As Integer, NewIconAdded As Integer, WorkJctIndex As Integer

        ' A positive UseImageIndex reuses that slot. Otherwise the icon takes the slot just past
        ' MaxImageIndex, and MaxImageIndex is advanced below only in the UseImageIndex = 0 case.
        If UseImageIndex > 0 Then
            UseOriginalImageIndex = UseImageIndex
        Else
            UseOriginalImageIndex = MaxImageIndex + 1
        End If

        NewIconAdded = -1
        Try
            WrkSpace.Document.Add(JctObj(JctIndex).GoJunction)
            ' The label is added and moved after its junction, so the two keep this order within
            ' the default layer.
            WrkSpace.Document.DefaultLayer.MoveAfter(Nothing, JctObj(JctIndex).GoJunction)
            WrkSpace.Document.Add(JctObj(JctIndex).GoJunction.AFTLabel)
            WrkSpace.Document.DefaultLayer.MoveAfter(Nothing, JctObj(JctIndex).GoJunction.AFTLabel)

            ' This is a back-reference so the diagram node can reach its model junction.
            JctObj(JctIndex).GoJunction.AFTJunction = JctObj(JctIndex)

            'If the grid snap drag style is enabled then snap the jct to the grid
            '    unless the shift key, ctrl key or Control field is pressed
            '     ControlDrag holds the control number being dragged
            If (My.Computer.Keyboard.ShiftKeyDown Or My.Computer.Keyboard.CtrlKeyDown Or CtrlDown > 0) And Not DoingProcessClipStr Then

            Else
                ' Snapping happens only when no Shift, Ctrl or CtrlDown is active, or while
                ' DoingProcessClipStr is set, in which case held modifiers are ignored. Junctions
                ' placed with fromload keep their stored position unsnapped.
                If FORMWorkspace.DiagramWS.GridSnapDrag = GoViewSnapStyle.After And (Not fromload) Then
                    'Snap the jct to the grid
                    JctObj(JctIndex).GoJunction.AFTSnapToGrid(WrkSpace, UndoRedoMgr.ActionSetTypeEnum.actionSetUndefined)
                    'Solve overlaying Jcts
                    MoveJunctionOffAJunction(JctObj(JctIndex).GoJunction, WrkSpace, False)
                End If
            End If
        Catch ex As Exception
            ' Failures are only logged; the image index, colour and icon setup below still run.
            WriteLog(ex)
        End Try
        If NewIconAdded <> 0 Then
            'Only increment this index if it was not a valid SwapTo index
            If UseImageIndex = 0 Then
                MaxImageIndex += 1
            End If
            JctObj(JctIndex).ImageIndex = UseOriginalImageIndex
            '
            Dim l_WSLabelColor As Color = JctObj(JctIndex).WSLabelColor
            ' An empty colour means none was stored, so the toolbox default for this junction type
            ' is used.
            If l_WSLabelColor.IsEmpty Then
                l_WSLabelColor = ToolboxData(JctObj(JctIndex).JctType).UserDefaultColor
            End If

            Dim l_IconRotation As RotateFlipType = CType(JctObj(JctIndex).IconRotation, RotateFlipType)
            ' A negative stored rotation means unset and falls back to the toolbox default. The
            ' cast keeps the negative value, so this test still works.
            If l_IconRotation < 0 Then
                l_IconRotation = CType(ComponentData.ToolboxData(JctObj(JctIndex).JctType).UserDefaultRotation,  RotateFlipType)
            End If


            Dim l_IconIndex As Integer = JctObj(JctIndex).IconIndex
            ' A negative icon index likewise falls back to the toolbox default icon.
            If l_IconIndex < 0 Then
                l_IconIndex = CInt(ToolboxData(JctObj(JctIndex).JctType).UserDefaultIcon)
            End If

            ' The pipe-angle key is checked after the stored and default rotation have been
            ' resolved, so a match in IconAutoRotations overrides both. The new rotation is also
            ' written back to the junction, so later redraws keep it.
            Dim jctAnglesKey As String = JctObj(JctIndex).GoJunction.AFTPipeAnglesString()
            If JunctionImages.IconAutoRotations.ContainsKey(jctAnglesKey) Then
                Dim AutoRotation As CodeBase.IconAutoRotation = JunctionImages.IconAutoRotations(jctAnglesKey)
                JctObj(JctIndex).IconRotation = AutoRotation.Rotation
                l_IconRotation = CType(AutoRotation.Rotation, RotateFlipType)
            End If

            JctObj(JctIndex).GoJunction.Image.Image = GetJunctionIcon(JctObj(JctIndex).JctType, l_IconIndex, l_IconRotation, l_WSLabelColor, False)
        Else
            'already exists - set imageindex and ShowOnWorkspace flag (when the flag was set to 5 - deleted - when
            'a deleted junction was restored, reset the flag to 8 - per Bug062031)
            If JctObj(JctIndex).ShowOnWorkspace = 5 Then
                ' A restored junction that was flagged 5 (deleted) is reset to 8, and in both
                ' cases ImageIndex becomes 0.
                JctObj(JctIndex).ImageIndex = 0
                JctObj(JctIndex).ShowOnWorkspace = 8
            Else
                JctObj(JctIndex).ImageIndex = 0
            End If

        End If

    End Sub
    Private Sub MoveWorkspaceObjectsOnZoom(ByVal ScaleRatio As Single)

        ' Junctions are indexed 1 to MaxJctIndex, and pipe labels are refreshed afterwards.
        For JctIndex As Integer = 1 To MaxJctIndex
            JctObj(JctIndex).UpdateJctLabel(True)
        Next JctIndex
        ' Rescale Pipe Labels
        UpdateAllPipeLabels()

    End Sub
    Public Sub MovePipesAligned(ByRef LockFlag As Integer, ByRef AlignFlag As Integer, ByVal FarthestOnLeft As Single, ByVal FarthestOnRight As Single, ByVal FarthestOnTop As Single, ByVal FarthestOnBottom As Single)
        Dim PointDiffX As Single, PointDiffY As Single
        Dim NumSelected As Integer, SelectedPipeIndex As Integer

        ' The bounds shrink by 0.1 on each side only when a grid exists and snapping is After. For
        ' example, a left bound of 100 becomes 100.1 and a right bound of 100 becomes 99.9.
        If GetGridSize() > 0 And FORMWorkspace.DiagramWS.GridSnapDrag = GoViewSnapStyle.After Then
            FarthestOnLeft += 0.1
            FarthestOnRight -= 0.1
            FarthestOnTop += 0.1
            FarthestOnBottom -= 0.1
        End If

        With SelectedObjs
            For NumSelected = 1 To .NumSelectedPipes
                SelectedPipeIndex = .GetSelectedPipe(NumSelected)
                With PipeObj(SelectedPipeIndex)
                    If .Locked Then
                        ' Locked pipes are left untouched, and LockFlag = -1 tells the caller that
                        ' at least one was skipped. The remaining pipes are still aligned.
                        LockFlag = -1
                    Else
                        ' Temporarily remember original xstart and xend positions
                        PointDiffX = .PointEnd.X - .Xwksp(1)
                        PointDiffY = .PointEnd.Y - .Ywksp(1)

                        Select Case AlignFlag
                            Case 0  ' Pipe = Left Alignment
                                If PointDiffX > 0 Then  'If Pipe alignment is normal (positive)
                                    .Xwksp(1) = FarthestOnLeft ' Pipe Left
                                    .Xwksp(.NumVerticies) = FarthestOnLeft + PointDiffX ' Pipe Right
                                Else  ' If Pipe alignment is reversed (negative)
                                    ' For a reversed pipe the last vertex is the leftmost end, so
                                    ' it takes the bound and vertex 1 is pushed right by
                                    ' -PointDiffX. A zero difference falls here and puts both ends
                                    ' on the bound.
                                    .Xwksp(.NumVerticies) = FarthestOnLeft ' Pipe Right
                                    .Xwksp(1) = FarthestOnLeft - PointDiffX ' Pipe Left
                                End If
                            Case 1  ' Pipe = Center Alignment
                                If PointDiffX > 0 Then  'If Pipe alignment is normal (positive)
                                    ' Example: with FarthestOnLeft 0, FarthestOnRight 100 and
                                    ' PointDiffX 40, the pipe spans 30 to 70, centred on 50.
                                    .Xwksp(1) = (FarthestOnLeft + FarthestOnRight - PointDiffX) / 2 ' Pipe Left
                                    .Xwksp(.NumVerticies) = (FarthestOnLeft + FarthestOnRight + PointDiffX) / 2 ' Pipe Right
                                Else  ' If Pipe alignment is reversed (negative)
                                    .Xwksp(.NumVerticies) = (FarthestOnLeft + FarthestOnRight + PointDiffX) / 2 ' Pipe Right
                                    .Xwksp(1) = (FarthestOnLeft + FarthestOnRight - PointDiffX) / 2 ' Pipe Left
                                End If
                            Case 2  ' Pipe = Right Alignment
                                If PointDiffX > 0 Then  'If Pipe alignment is normal (positive)
                                    .Xwksp(.NumVerticies) = FarthestOnRight ' Pipe Right
                                    .Xwksp(1) = FarthestOnRight - PointDiffX ' Pipe Left
                                Else  ' If Pipe alignment is reversed (negative)
                                    .Xwksp(1) = FarthestOnRight ' Pipe Left
                                    .Xwksp(.NumVerticies) = FarthestOnRight + PointDiffX ' Pipe Right
                                End If
                            Case 3  ' Pipe = Top Alignment
                                If PointDiffY > 0 Then  'If Pipe alignment is normal (positive)
                                    .Ywksp(1) = FarthestOnTop  ' Pipe Top
                                    .Ywksp(.NumVerticies) = FarthestOnTop + PointDiffY  ' Pipe Bottom
                                Else  ' If Pipe alignment is reversed (negative)
                                    .Ywksp(.NumVerticies) = FarthestOnTop  ' Pipe Bottom
                                    .Ywksp(1) = FarthestOnTop - PointDiffY  ' Pipe Top
                                End If
                            Case 4  ' Pipe = Middle Alignment
                                If PointDiffY > 0 Then  'If Pipe alignment is normal (positive)
                                    .Ywksp(1) = (FarthestOnTop + FarthestOnBottom - PointDiffY) / 2 ' Pipe Top
                                    .Ywksp(.NumVerticies) = (FarthestOnTop + FarthestOnBottom + PointDiffY) / 2 ' Pipe Bottom
                                Else  ' If Pipe alignment is reversed (negative)
                                    .Ywksp(.NumVerticies) = (FarthestOnTop + FarthestOnBottom + PointDiffY) / 2 ' Pipe Bottom
                                    .Ywksp(1) = (FarthestOnTop + FarthestOnBottom - PointDiffY) / 2 ' Pipe Top
                                End If
                            Case 5  ' Pipe = Bottom Alignment
                                If PointDiffY > 0 Then  'If Pipe alignment is normal (positive)
                                    .Ywksp(.NumVerticies) = FarthestOnBottom ' Pipe Bottom
                                    .Ywksp(1) = FarthestOnBottom - PointDiffY ' Pipe Top
                                Else  ' If Pipe alignment is reversed (negative)
                                    .Ywksp(1) = FarthestOnBottom ' Pipe Top
                                    .Ywksp(.NumVerticies) = FarthestOnBottom + PointDiffY ' Pipe Bottom
                                End If
                        End Select
                        ' GO Redraw
                        .UpdateLabel(True)
                    End If
                End With
            Next NumSelected
        End With
    End Sub
    Friend Sub NoItemsSelected(Optional ByRef SetTemporaryOnly As Boolean = False)
        If EXE_Mode Then On Error Resume Next
        Dim PipeIndex As Integer, JctIndex As Integer, AnotationIndex As Integer
        Dim ObjType As objtypesEnum
        Dim JctFirst As Integer, PipeFirst As Integer

        'This sub sets all objects, annotations and selections to normal
        If Not SetTemporaryOnly Then
            ' The current selection is saved before anything is cleared; with SetTemporaryOnly it
            ' is not saved.
            SaveSelectedItems(False)
        End If

        'Clear the global selection collection
        SelectedObjs.ClearAllSelections()
        ' SetTemporaryOnly clears only the global collection and leaves each object's Selected
        ' flag as it is.
        If Not SetTemporaryOnly Then
            'loop through the workspace components to unselect them
            'Loop through the pipes and reset their selected flag
            For PipeIndex = 1 To MaxPipeIndex
                With PipeObj(PipeIndex)
                    If .Selected Then
                        .Selected = False
                    End If
                End With
            Next PipeIndex
            'Loop through the junctions and reset their selected flag
            For JctIndex = 1 To MaxJctIndex
                With JctObj(JctIndex)
                    If .Selected Then
                        .Selected = False
                    End If
                End With
            Next JctIndex
            'Loop through the annotations and reset their selected flag
            If Not AnnotationMgr Is Nothing Then
                ' AnnotationMgr can be Nothing before a project has been set up.
                With AnnotationMgr
                    For AnotationIndex = 1 To .NumAnnotations
                        If .Annotation(AnotationIndex).Selected Then
                            .Annotation(AnotationIndex).Selected = False
                        End If
                    Next AnotationIndex
                End With
            End If
        End If
        'If the count == 1 then we are selecting only one, call SetMenuAndToolbar
        If (SelectedObjs.NumSelectedJcts = 1) And (SelectedObjs.NumSelectedPipes = 0) And (SelectedObjs.NumSelectedAnnotations = 0) Then
            ObjType = objtypesEnum.objtypeJct
            JctFirst = SelectedObjs.GetSelectedJct(1)
            PipeFirst = -1
            SetMenuAndToolbar(ObjType, JctFirst, PipeFirst)
        ElseIf (SelectedObjs.NumSelectedJcts = 0) And (SelectedObjs.NumSelectedPipes = 1) And (SelectedObjs.NumSelectedAnnotations = 0) Then
            ObjType = objtypesEnum.objtypePipe
            PipeFirst = SelectedObjs.GetSelectedPipe(1)
            JctFirst = -1
            ' The selected object's index goes second in both SetMenuAndToolbar calls, and the
            ' other slot gets -1.
            SetMenuAndToolbar(ObjType, PipeFirst, JctFirst)
        Else
            FORMMenus.tb_Edit_specialconditions.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Specia&l Conditions", "", "", "", "", "", "")

        End If

    End Sub
    Friend Sub OldProject()
        Dim i As Integer, JOB_UnitsConversion As Boolean

        If EXE_Mode Then On Error Resume Next

        'Load Project name entered from the home screen

        ProjectName = ProjectName.Trim  'trim leading, trailing spaces
        ProjectName = StripQuotes(ProjectName)  ' DR 46264
        'First find last \
        If ProjectName.Substring(1, 2) = ":\" Then
            ' A drive-letter path is used as is. Substring(1, 2) needs at least three characters
            ' in ProjectName.
            ProjectPathName = ProjectName
        ElseIf ProjectName.Substring(0, 2) = "\\" Then
            'UNC path
            ProjectPathName = ProjectName
        ElseIf IO.Path.IsPathRooted(ProjectName) Then
            ' A rooted path of this system is used as is too.
            ProjectPathName = ProjectName
        Else
            ProjectPathName = BuildFilePath(ProjectName, 2, 0)
        End If

        ' This scans back to the last backslash or separator of this system, so ProjectPathName
        ' must contain one. For example, "C:\Models\Loop1" gives ProjectName "Loop1".
        i = ProjectPathName.Length - 1
        Do Until ProjectPathName.Substring(i, 1) = "\" OrElse ProjectPathName(i) = IO.Path.DirectorySeparatorChar
            i = i - 1
        Loop
        ProjectName = ProjectPathName.Substring(i + 1)
        OutputFilePathName = ""

        ' Order matters: existing objects and output diagrams are cleared, then defaults are
        ' reset, and only then is the file read over the fresh state.
        ClearModelObjects() 'Use this call to clear any existing data
        Graphics.ClearOutputWindows(False, False, False, False, False)   'Clear all objects from the output diagrams
        InitializeProjectObjects() ' Initialize all standards for Standard units, etc.
        ' When ErrorTrap is False, errors from OpenNamedBuildFile reach the caller instead of
        ' being skipped. Resume Next is restored afterwards in EXE mode.
        If Not ErrorTrap Then On Error GoTo 0

        OpenNamedBuildFile()

        If EXE_Mode Then On Error Resume Next

        FORMWorkspace.SaveLastWorkspaceView(False)

    End Sub

End Module
