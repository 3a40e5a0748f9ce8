' Builds the drop-down item lists used to color pipe links by sizing group, to color pipes by
' design-requirement constraint set, and to open graphs from the workspace. It also supplies the
' filtered, name-sorted parameter lists that those graph items draw on. Each Refresh or Load
' routine creates bar items, stores a code or index in UserData (and often an index or ID in
' ImageIndex), and wires ItemClick to a shared handler on MDI_Form or FORMMDI.GraphList, which
' reads those values back. Which items appear depends on shared state such as
' WorkspacePipeLinkColorMode, WorkspacePipeDRColorMode, FORMMDI.AnalysisType,
' ComponentData.GraphParameters and the current junction selection. Parameter lists drop entries
' with a negative DisplayStatus, and transient arrays also drop text-only or non-archived entries.
Option Explicit On

Imports AFT
Imports CodeBase.Graphics
Imports DevExpress.XtraBars

Partial Module PrimaryWindowTools

    ''' <summary>
    ''' Sets both Caption and Text of the What's New item to the product name chosen by the
    ''' application number, followed by the version from GetAppVersion. An application number that
    ''' matches no case leaves the item unchanged.
    ''' </summary>
    Private Sub SetWhatsNewButtonText()
        Dim proID As String = ""

        Select Case GetAppNumber(proID)
            Case appNumbers.appNumberFathom
                FORMMenus.tb_WhatsNew.Caption = "What's New In Fathom " & GetAppVersion("")
                FORMMenus.tb_WhatsNew.Text = "What's New In Fathom " & GetAppVersion("")
            Case appNumbers.appNumberArrow
                FORMMenus.tb_WhatsNew.Caption = "What's New In Arrow " & GetAppVersion("")
                FORMMenus.tb_WhatsNew.Text = "What's New In Arrow " & GetAppVersion("")
            Case appNumbers.appNumberImpulse
                FORMMenus.tb_WhatsNew.Caption = "What's New In Impulse " & GetAppVersion("")
                FORMMenus.tb_WhatsNew.Text = "What's New In Impulse " & GetAppVersion("")
            Case appNumbers.appNumberXStream
                FORMMenus.tb_WhatsNew.Caption = "What's New In xStream " & GetAppVersion("")
                FORMMenus.tb_WhatsNew.Text = "What's New In xStream " & GetAppVersion("")
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the pipe-link coloring drop-down, but only when APSEnabled or ANSEnabled is set.
    ''' UserData carries the choice: 0 is Clear, -1 is All, and a positive value is a workspace
    ''' group index. The entry equal to WorkspacePipeLinkColorMode is checked. For example, with
    ''' mode 3 and group 3 of common-size type, the list is Clear, All, then group 3 checked.
    ''' </summary>
    Public Sub RefreshPipeColorsMenu()
        Dim i As Integer
        Dim NewMenu As AFTBarButtonItem
        Dim FirstMenu As Boolean
        Dim FirstSizer As Boolean

        'NOTE: FORMMenus.tb_Optimization_ColorLinks is NOT the menu item on the menu. 
        'It is a drop down button on the toolbar.  The menu item referred to in the code
        'below is the tbm_Optimization_ColorLinks menu item.


        If APSEnabled Or ANSEnabled Then

            ' Clearing first means repeated refreshes do not pile up duplicate entries.
            FORMMenus.tb_Optimization_ColorLinks.CommandLinks.Clear()

            ' Clear is offered only while some coloring is active, so a mode of 0 shows All and
            ' the groups without it.
            If WorkspacePipeLinkColorMode <> 0 Then 'Add statement for autosize pipe links
                NewMenu = New AFTBarButtonItem
                NewMenu.Text = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupMENUS, "Clear")
                NewMenu.UserData = 0
                RemoveHandler NewMenu.ItemClick, AddressOf MDI_Form.MNU_OptimizationColorLinks
                AddHandler NewMenu.ItemClick, AddressOf MDI_Form.MNU_OptimizationColorLinks
                FORMMenus.tb_Optimization_ColorLinks.CommandLinks.Add(NewMenu)
            End If

            NewMenu = New AFTBarButtonItem
            NewMenu.Text = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupMENUS, "All")
            ' -1 is the same value WorkspacePipeLinkColorMode holds when all links are colored,
            ' which is how the check mark below is matched.
            NewMenu.UserData = -1
            ' All is flagged as a delimiter only when a Clear entry sits above it.
            If Not WorkspacePipeLinkColorMode = 0 Then NewMenu.Delimiter = True
            If WorkspacePipeLinkColorMode = -1 Then NewMenu.Checked = True
            RemoveHandler NewMenu.ItemClick, AddressOf MDI_Form.MNU_OptimizationColorLinks
            AddHandler NewMenu.ItemClick, AddressOf MDI_Form.MNU_OptimizationColorLinks
            FORMMenus.tb_Optimization_ColorLinks.CommandLinks.Add(NewMenu)
            If Not WorkspacePipeLinkColorMode = 0 Then NewMenu.Delimiter = True


            FirstMenu = False

            FirstSizer = True

            ' With no workspace groups the list stops after Clear and All.
            If WkspGroups Is Nothing Then Return

            If WkspGroups.NumGroups > 0 Then
                For i = 1 To WkspGroups.NumGroups
                    ' Only common-size groups are listed, and UserData keeps the group's own index
                    ' i rather than its menu position. If groups 1 and 3 are common-size and group
                    ' 2 is not, the entries carry 1 and 3.
                    If WkspGroups.Group(i).GroupType = Group_Cls.grouptypeEnum.grouptypeCommonSize Then

                        FirstMenu = True

                        NewMenu = New AFTBarButtonItem
                        NewMenu.Text = WkspGroups.Group(i).GroupName
                        NewMenu.UserData = i
                        If i = WorkspacePipeLinkColorMode Then NewMenu.Checked = True
                        RemoveHandler NewMenu.ItemClick, AddressOf MDI_Form.MNU_OptimizationColorLinks
                        AddHandler NewMenu.ItemClick, AddressOf MDI_Form.MNU_OptimizationColorLinks
                        FORMMenus.tb_Optimization_ColorLinks.CommandLinks.Add(NewMenu)

                        ' Only the first listed group is flagged as a delimiter, which sets the
                        ' group entries apart from All.
                        If FirstSizer Then
                            NewMenu.Delimiter = True
                            FirstSizer = False
                        End If
                    End If
                Next i
            End If


        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the design-requirement coloring drop-down when any automated sizing is in use, and
    ''' otherwise leaves the existing list untouched. UserData 0 means Clear and a positive value is
    ''' a constraint set index. The set matching WorkspacePipeDRColorMode is checked.
    ''' </summary>
    Public Sub RefreshDRColorsMenu()
        Dim i As Integer
        Dim NewMenu As AFTBarButtonItem
        Dim FirstMenu As Boolean
        Dim FirstDelimiter As Boolean

        If IsAutomatedSizingUsedAny Then

            ' The list is cleared before the constraint sets are checked, so with none the
            ' menu is left empty.
            FORMMenus.tb_View_ColorDRs.CommandLinks.Clear()

            If PipeConstraints.NumConstraintSets > 0 Then

                FirstMenu = False

                ' Clear is added only while a constraint set coloring is active (nonzero mode).
                If WorkspacePipeDRColorMode <> 0 Then
                    FirstMenu = True
                    NewMenu = New AFTBarButtonItem
                    NewMenu.Text = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupMENUS, "Clear")
                    NewMenu.UserData = 0
                    RemoveHandler NewMenu.ItemClick, AddressOf MDI_Form.MNU_ViewColorDR
                    AddHandler NewMenu.ItemClick, AddressOf MDI_Form.MNU_ViewColorDR
                    FORMMenus.tb_View_ColorDRs.CommandLinks.Add(NewMenu)
                End If

                FirstDelimiter = True
                For i = 1 To PipeConstraints.NumConstraintSets
                    NewMenu = New AFTBarButtonItem
                    NewMenu.Text = PipeConstraints.ConstraintSet(i).SetName
                    NewMenu.UserData = i
                    If i = WorkspacePipeDRColorMode Then NewMenu.Checked = True
                    RemoveHandler NewMenu.ItemClick, AddressOf MDI_Form.MNU_ViewColorDR
                    AddHandler NewMenu.ItemClick, AddressOf MDI_Form.MNU_ViewColorDR
                    FORMMenus.tb_View_ColorDRs.CommandLinks.Add(NewMenu)
                    ' The first constraint set entry is flagged as a delimiter, so it is set apart
                    ' from Clear when Clear is shown.
                    If FirstDelimiter Then
                        NewMenu.Delimiter = True
                        FirstDelimiter = False
                    End If
                Next i
            End If
        End If

    End Sub

    Friend Function IsPipeTransientOutputParameterValidForGraphFromWorkspace(ByVal ParamName As String) As Boolean

        ' Names containing "Integrated" are rejected before any other test. Contains is a
        ' case-sensitive substring match, so the word may appear anywhere in the name.
        If ParamName.Contains("Integrated") Then Return False

        Dim lOutputParamList As New List(Of String)

        For Each lName In lOutputParamList
            If ParamName.Contains(lName) Then Return True
        Next

        Return False

    End Function
    ''' <summary>
    ''' Reloads the profile parameters on every call and returns them keyed by Description, so they
    ''' come back in alphabetical order of description. SortedList.Add throws an ArgumentException
    ''' if two parameters share a Description.
    ''' </summary>
    Friend Function GetSortedPipeProfileGraphParameters() As SortedList(Of String, PipeProfileParameterInfo)

        LoadPipeProfileParameters()

        Dim ParamsList As New SortedList(Of String, PipeProfileParameterInfo)

        For Each ParamInfo In PipeProfileParameters
            ParamsList.Add(ParamInfo.Description, ParamInfo)
        Next

        Return ParamsList
    End Function

    ''' <summary>
    ''' Both transient pipe graph types read the same PipeTransOutputParams array. The result is
    ''' keyed by OutputCtrlName, so it is ordered by that name, and a duplicate name makes Add
    ''' throw.
    ''' </summary>
    Friend Function GetSortedGraphParameters(ByVal GraphType As Integer) As SortedList(Of String, OutputParameter)

        Dim ParamList As OutputParameter() = Nothing

        'Get all the parameters from the ones applicable from the type of graph
        Select Case GraphType
            Case GraphOptionsEnum.TransientPipe
                ParamList = PipeTransOutputParams
            Case GraphOptionsEnum.ProfileTransientPipe
                ParamList = PipeTransOutputParams
        End Select

        'Get the valid parameters by sorting ones that are text only.  
        'Also sort the parameters by name in the list
        Dim FilteredParamList As New SortedList(Of String, OutputParameter)

        For Each ParamInfo In ParamList

            ' Empty array slots are skipped.
            If ParamInfo Is Nothing Then Continue For

            ' A DisplayStatus of -1 keeps the parameter out of the graph list.
            If ParamInfo.DisplayStatus = -1 Then Continue For

            'Don't verify Archive Settings, the specific graph will do that for the transient values only
            'these will be the only ones written to the .dxp file since the others aren't time based
            FilteredParamList.Add(ParamInfo.OutputCtrlName, ParamInfo)

        Next

        Return FilteredParamList


    End Function

    ''' <summary>
    ''' Decides whether a pipe transient output parameter applies to the current model, using its
    ''' special option code. Cavitation codes need cavitation to be modeled. The "except
    ''' filling-draining" codes need a cavitation model that is neither none nor filling-draining.
    ''' The spare code and any unlisted code return False.
    ''' </summary>
    Private Function CheckTransientPipeConditions(ByVal SpecialOption As Integer) As Boolean

        Select Case SpecialOption
            Case PipeTransSpecialOptions.SpecialOptionAlways
                Return True
            Case PipeTransSpecialOptions.SpecialOptionCavPercentLength
                Return ComponentData.TransientControl.IsCavitationModeled
            Case PipeTransSpecialOptions.SpecialOptionCavPercentLengthExceptFillingDraining
                Return ((ComponentData.TransientControl.CavitationModel <> cavitationModelEnum.cavitationModelNone) AndAlso (ComponentData.TransientControl.CavitationModel <> cavitationModelEnum.cavitationModelFillingDraining))
            Case PipeTransSpecialOptions.SpecialOptionCavityA
                Return ComponentData.TransientControl.IsCavitationModeled
            ' This returns True only when a cavitation model other than filling-draining is set.
            Case PipeTransSpecialOptions.SpecialOptionCavityAExceptFillingDraining
                Return ((ComponentData.TransientControl.CavitationModel <> cavitationModelEnum.cavitationModelNone) AndAlso (ComponentData.TransientControl.CavitationModel <> cavitationModelEnum.cavitationModelFillingDraining))
            Case PipeTransSpecialOptions.SpecialOptionMassBalanceError
                Return PipesSupportPartiallyFull
            Case PipeTransSpecialOptions.SpecialOptionSpare
                Return False
            Case PipeTransSpecialOptions.SpecialSettlingSlurry
                Return IsSettlingSlurryMode()
            Case PipeTransSpecialOptions.SpecialOptionIntegratedMagnitudeFP 'Magnitude total is seconds
                Return ComponentData.TransientControl.IsCavitationModeled
            Case PipeTransSpecialOptions.SpecialOptionIntegratedMagnitudeFDParameters
                ' This graph option applies only under the filling-draining cavitation model
                ' itself.
                Return ComponentData.TransientControl.CavitationModel = cavitationModelEnum.cavitationModelFillingDraining
            Case Else ' Not applicable to graph special option
                Return False
        End Select

    End Function

    ''' <summary>
    ''' Appends one profile graph button per selected parameter ID to tb_gr_GFWProfile and clears
    ''' nothing first. The selection comes from ProfileTransientPipe under XTS analysis and from
    ''' ProfileSteadyPipe otherwise, and WH analysis adds nothing. ImageIndex holds the position in
    ''' PipeProfileParameters, and UserData holds the profile form usage for
    ''' CreateGraphFromWorkspace.
    ''' </summary>
    Public Sub LoadGraphProfileLinks()

        Dim newMenu As AFTBarButtonItem
        Dim ParamIndex As Integer
        Dim ParamID As Integer

        'load profile parameters
        If PipeProfileParameters Is Nothing Then LoadPipeProfileParameters()

        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
            Exit Sub
        End If

        For Each ParamID In If(FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS, ComponentData.GraphParameters.Selected(GraphOptionsEnum.ProfileTransientPipe), ComponentData.GraphParameters.Selected(GraphOptionsEnum.ProfileSteadyPipe))

            ' A selected ID with no matching profile parameter gives a negative index and is
            ' skipped, so stale selections drop out.
            ParamIndex = GetProfileParameterIndexByID(ParamID)
            If ParamIndex < 0 Then Continue For

            newMenu = New AFTBarButtonItem
            ' The description is used as the lookup key for the translated caption.
            newMenu.Text = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGRAPH_INFO, PipeProfileParameters(ParamIndex).Description)
            newMenu.ImageIndex = ParamIndex
            newMenu.UserData = GraphData_Form.formusageEnum.formusageGraphProfile
            RemoveHandler newMenu.ItemClick, AddressOf FORMMDI.GraphList.CreateGraphFromWorkspace
            AddHandler newMenu.ItemClick, AddressOf FORMMDI.GraphList.CreateGraphFromWorkspace
            FORMMDI.tb_gr_GFWProfile.CommandLinks.Add(newMenu)

        Next


    End Sub

    ''' <summary>
    ''' Under WH analysis, each selected pipe parameter that is displayable and passes
    ''' CheckTransientPipeConditions becomes a submenu with Inlet and Outlet, Inlet Only and Outlet
    ''' Only buttons. All three buttons carry the same parameter ID and form usage. XTS analysis
    ''' builds flat buttons instead through LoadGraphTransientPipeLinksWithoutStations.
    ''' </summary>
    Public Sub LoadGraphTransientPipeLinks()

        Dim newProfileMenu As AFTBarSubItem
        Dim newProfileInletOutletMenu As AFTBarButtonItem
        Dim newProfileInletOnlyMenu As AFTBarButtonItem
        Dim newProfileOutletOnlyMenu As AFTBarButtonItem
        Dim OutputObj As OutputParameter

        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then

            For Each transientID In ComponentData.GraphParameters.Selected(GraphOptionsEnum.TransientPipe)

                ' The selected ID is used directly as the index into PipeTransOutputParams, so
                ' each selected ID must be a valid index there.
                OutputObj = ComponentData.PipeTransOutputParams(transientID)

                newProfileMenu = New AFTBarSubItem

                ' And evaluates both operands, so the condition check runs even when DisplayStatus
                ' is -1. A submenu created for a rejected parameter is never added.
                If OutputObj.DisplayStatus <> -1 And CheckTransientPipeConditions(OutputObj.SpecialOptions) = True Then

                    newProfileMenu.Text = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupPIPE_TRANS_INFO, OutputObj.OutputCtrlName)
                    newProfileMenu.ImageIndex = transientID
                    newProfileMenu.UserData = GraphData_Form.formusageEnum.formusageTransientWHPipeData

                    newProfileInletOutletMenu = New AFTBarButtonItem
                    newProfileInletOutletMenu.Text = "Inlet and Outlet"
                    newProfileInletOutletMenu.UserData = GraphData_Form.formusageEnum.formusageTransientWHPipeData
                    newProfileInletOutletMenu.ImageIndex = transientID

                    newProfileInletOnlyMenu = New AFTBarButtonItem
                    newProfileInletOnlyMenu.Text = "Inlet Only"
                    newProfileInletOnlyMenu.UserData = GraphData_Form.formusageEnum.formusageTransientWHPipeData
                    newProfileInletOnlyMenu.ImageIndex = transientID

                    newProfileOutletOnlyMenu = New AFTBarButtonItem
                    newProfileOutletOnlyMenu.Text = "Outlet Only"
                    newProfileOutletOnlyMenu.UserData = GraphData_Form.formusageEnum.formusageTransientWHPipeData
                    newProfileOutletOnlyMenu.ImageIndex = transientID

                    AddHandler newProfileInletOutletMenu.ItemClick, AddressOf FORMMDI.GraphList.CreateGraphFromWorkspace
                    AddHandler newProfileInletOnlyMenu.ItemClick, AddressOf FORMMDI.GraphList.CreateGraphFromWorkspace
                    AddHandler newProfileOutletOnlyMenu.ItemClick, AddressOf FORMMDI.GraphList.CreateGraphFromWorkspace

                    ' Children are added in this order, which sets their order under the submenu.
                    FORMMDI.tb_gr_GFWTransientPipe.CommandLinks.Add(newProfileMenu)
                    newProfileMenu.CommandLinks.Add(newProfileInletOutletMenu)
                    newProfileMenu.CommandLinks.Add(newProfileInletOnlyMenu)
                    newProfileMenu.CommandLinks.Add(newProfileOutletOnlyMenu)

                End If

                OutputObj = Nothing
            Next

        ElseIf FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then

            LoadGraphTransientPipeLinksWithoutStations()

        End If

    End Sub

    ''' <summary>
    ''' Adds one flat button per selected, displayable and applicable pipe parameter, with
    ''' ImageIndex set to the parameter ID. UserData is fixed at 100000 under XTS and is the WH pipe
    ''' form usage under WH, so the shared handler can tell the two analyses apart.
    ''' </summary>
    Public Sub LoadGraphTransientPipeLinksWithoutStations()

        Dim newValueMenu As AFTBarButtonItem
        Dim OutputObj As OutputParameter

        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Or FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then

            For Each transientID In ComponentData.GraphParameters.Selected(GraphOptionsEnum.TransientPipe)

                OutputObj = ComponentData.PipeTransOutputParams(transientID)

                newValueMenu = New AFTBarButtonItem

                If OutputObj.DisplayStatus <> -1 And CheckTransientPipeConditions(OutputObj.SpecialOptions) = True Then

                    newValueMenu.Text = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupPIPE_TRANS_INFO, OutputObj.OutputCtrlName)
                    newValueMenu.ImageIndex = transientID
                    If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                        newValueMenu.UserData = 100000
                    Else
                        newValueMenu.UserData = GraphData_Form.formusageEnum.formusageTransientWHPipeData
                    End If

                    AddHandler newValueMenu.ItemClick, AddressOf FORMMDI.GraphList.CreateGraphFromWorkspace
                    FORMMDI.tb_gr_GFWTransientPipe.CommandLinks.Add(newValueMenu)

                End If
                OutputObj = Nothing
            Next

        End If

    End Sub

    ''' <summary>
    ''' Lists graph buttons for the junction type of the first selected junction only, and exits
    ''' when no junction is selected. ImageIndex holds the parameter ID itself rather than a list
    ''' position. UserData is 110000 plus the junction type, so a junction type of 5 gives 110005
    ''' and the handler can recover the type by subtraction.
    ''' </summary>
    Public Sub LoadGraphTransientJunctionLinks()

        Dim newMenu As AFTBarButtonItem
        Dim ParamIndex As Integer
        Dim ParamID As Integer
        Dim JctCommonObj As JunctionCommon = Nothing
        Dim ArrCtlParameters As SortedList(Of String, OutputParameter)

        If SelectedObjs.NumSelectedJcts > 0 Then JctCommonObj = JctObj(SelectedObjs.GetSelectedJcts(0))

        If JctCommonObj Is Nothing Then Exit Sub

        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Or FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then

            ' The same junction-type-to-graph-option mapping picks both the candidate parameters
            ' and the user's selected IDs below.
            ArrCtlParameters = GetSortedJctParameters(JctTypeToGraphOptions(JctCommonObj.JctType), True)

            For Each ParamID In ComponentData.GraphParameters.Selected(CType(JctTypeToGraphOptions(JctCommonObj.JctType), GraphOptionsEnum))

                ' Gives the position of the ID within the sorted list, or a negative value when
                ' the ID is not there, as happens with parameters that are filtered out.
                ParamIndex = JctIDToIndex(ArrCtlParameters, ParamID)
                If ParamIndex < 0 Then Continue For

                Dim JctParamObject As OutputParameter = ArrCtlParameters.Values(ParamIndex)

                newMenu = New AFTBarButtonItem
                newMenu.Text = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupJCT_TRANS_INFO, JctParamObject.OutputCtrlName)
                newMenu.ImageIndex = ParamID

                newMenu.UserData = 110000 + JctCommonObj.JctType
                AddHandler newMenu.ItemClick, AddressOf FORMMDI.GraphList.CreateGraphFromWorkspace
                FORMMDI.tb_gr_GFWTransientJunction.CommandLinks.Add(newMenu)

                JctParamObject = Nothing

            Next
        End If


    End Sub

    ''' <summary>
    ''' Returns the displayable XTS parameters for a graph option, keyed and sorted by
    ''' OutputCtrlName. Selection 10 takes the second branch, which applies the same Nothing and
    ''' DisplayStatus filter.
    ''' </summary>
    Friend Function GetSortedJctParameters(ByVal Selection As Integer, Optional ByVal GetAllValidOther As Boolean = False) As SortedList(Of String, OutputParameter)

        Dim ParamsList As New SortedList(Of String, OutputParameter)

        If Not Selection = 10 Then

            'Create local lists for valve types to construct collection of all check valve parameters as an "Other" graph item
            Dim CheckValveTypeList As New Tuple(Of JunctionTypeEnum, Integer)(JunctionTypeEnum.CHECK_VALVE, 3)
            Dim ControlValveTypeList As New Tuple(Of JunctionTypeEnum, Integer)(JunctionTypeEnum.CONTROL_VALVE, 5)
            Dim ReliefValveTypeList As New Tuple(Of JunctionTypeEnum, Integer)(JunctionTypeEnum.RELIEF_VALVE, 7)
            Dim ValveTypeList As New Tuple(Of JunctionTypeEnum, Integer)(JunctionTypeEnum.VALVE, 9)
            Dim PumpTypeList As New Tuple(Of JunctionTypeEnum, Integer)(JunctionTypeEnum.PUMP, 4)
            Dim TankTypeList As New Tuple(Of JunctionTypeEnum, Integer)(JunctionTypeEnum.TANK, 8)
            Dim HexTypeList As New Tuple(Of JunctionTypeEnum, Integer)(JunctionTypeEnum.HEAT_EXCH, 6)
            Dim ValveTypesList As New List(Of Tuple(Of JunctionTypeEnum, Integer))({CheckValveTypeList, PumpTypeList, ControlValveTypeList, HexTypeList, ReliefValveTypeList, TankTypeList, ValveTypeList})

            Dim ValveSelectionID As Integer
            For Each ValveType In ValveTypesList
                If ValveType.Item2 = Selection Then
                    ValveSelectionID = ValveType.Item1
                    Exit For
                End If
            Next

            ' GetXTSParams fills its array from index 1 and leaves slot 0 and every slot after the
            ' last match as Nothing, which is why Nothing entries are skipped.
            For Each ParamObj In GetXTSParams(CType(Selection, GraphOptionsEnum))

                If ParamObj Is Nothing Then Continue For

                If ParamObj.DisplayStatus < 0 Then Continue For

                ' Add throws if two parameters share an OutputCtrlName.
                ParamsList.Add(ParamObj.OutputCtrlName, ParamObj)

            Next


        Else

            'Checking ALL applicable parameters for this valve or transient graphing,
            'regardless of archiving status.  This is a "future proofing" effort that
            'assumes whatever parameters are selected for this site-specific component 
            'will be used in .dxp configuration for this component for all time.
            For Each ParamObj In GetXTSParams(CType(Selection, GraphOptionsEnum))

                If ParamObj Is Nothing Then Continue For

                If ParamObj.DisplayStatus < 0 Then Continue For

                ParamsList.Add(ParamObj.OutputCtrlName, ParamObj)

            Next


        End If

        Return ParamsList

    End Function

    ''' <summary>
    ''' Copies qualifying entries of a fixed-size global parameter array for the given junction
    ''' graph option. An entry qualifies when it is not text-only and ArchiveTransient is positive.
    ''' Matches are packed from index 1 of an array sized ElementCount + 1. For example, if 3 of the
    ''' 16 tank parameters qualify, slots 1 to 3 are filled and slots 0 and 4 to 16 stay Nothing.
    ''' With DefaultsOnly, only entries whose AppDefault is positive are returned.
    ''' </summary>
    Friend Function GetXTSParams(ByVal Selection As GraphOptionsEnum, Optional ByVal DefaultsOnly As Boolean = False) As OutputParameter()

        Dim Params As OutputParameter()
        Dim ElementCount As Integer
        Dim Count As Integer

        Select Case Selection

            Case GraphOptionsEnum.TransientCommonJct

                ElementCount = 70
                ReDim Params(ElementCount)
                Count = 0

                For i = 1 To ElementCount

                    Dim ID As Integer = JctTransOutputParams(i).ID

                    ' IDs 31, 32 and 33 are always left out of the common junction list.
                    If ID > 30 AndAlso ID < 34 Then Continue For

                    If JctTransOutputParams(i).TextOnlyOutput = False And JctTransOutputParams(i).ArchiveTransient > 0 Then
                        Count += 1
                        Params(Count) = JctTransOutputParams(i)
                    End If

                Next


            Case GraphOptionsEnum.TransientCompressorFan

                ElementCount = 55
                ReDim Params(ElementCount)
                Count = 0

                For i = 1 To ElementCount

                    If PumpTransSumOutputParams(i).TextOnlyOutput = False And PumpTransSumOutputParams(i).ArchiveTransient > 0 Then
                        Count += 1
                        Params(Count) = PumpTransSumOutputParams(i)
                    End If

                Next


            ' All four valve graph options draw from the same valve parameter array.
            Case GraphOptionsEnum.TransientCheckValve, GraphOptionsEnum.TransientControlValve, GraphOptionsEnum.TransientReliefValve, GraphOptionsEnum.TransientValve

                ElementCount = 31
                ReDim Params(ElementCount)
                Count = 0

                For i = 1 To ElementCount

                    If ValveTransSumOutputParams(i).TextOnlyOutput = False And ValveTransSumOutputParams(i).ArchiveTransient > 0 Then
                        Count += 1
                        Params(Count) = ValveTransSumOutputParams(i)
                    End If

                Next

            Case GraphOptionsEnum.TransientHex

                ElementCount = 25
                ReDim Params(ElementCount)
                Count = 0

                For i = 1 To ElementCount

                    ' These seven hex parameter IDs are kept only when IsHeatTransferModeled
                    ' returns True, and the others pass the usual test alone.
                    Select Case HexTransSumOutputParams(i).ID
                        Case 5, 6, 7, 10, 14, 15, 17
                            If IsHeatTransferModeled() Then 'Quicker to check conditional here based on ordinal
                                If HexTransSumOutputParams(i).TextOnlyOutput = False And HexTransSumOutputParams(i).ArchiveTransient > 0 Then
                                    Count += 1
                                    Params(Count) = HexTransSumOutputParams(i)
                                End If
                            End If
                        Case Else
                            If HexTransSumOutputParams(i).TextOnlyOutput = False And HexTransSumOutputParams(i).ArchiveTransient > 0 Then
                                Count += 1
                                Params(Count) = HexTransSumOutputParams(i)
                            End If
                    End Select

                Next

            Case GraphOptionsEnum.TransientTank

                ElementCount = 16
                ReDim Params(ElementCount)
                Count = 0

                For i = 1 To ElementCount

                    If TankTransSumOutputParams(i).TextOnlyOutput = False And TankTransSumOutputParams(i).ArchiveTransient > 0 Then
                        Count += 1
                        Params(Count) = TankTransSumOutputParams(i)
                    End If
                Next

        End Select

        ' The defaults list is compacted, so the array returned here is zero-based with no Nothing
        ' entries.
        If DefaultsOnly Then

            Dim DefaultsParams As List(Of OutputParameter) = New List(Of OutputParameter)

            For Each ParamObj In Params

                If ParamObj Is Nothing Then Continue For

                If ParamObj.AppDefault > 0 Then
                    DefaultsParams.Add(ParamObj)
                End If

            Next

            Return DefaultsParams.ToArray

        Else

            ' This array keeps the one-based packing, with Nothing in slot 0 and in any unused
            ' trailing slots.
            Return Params

        End If

    End Function


End Module
