' Routes MD parameter work for a junction-type grid to the per-type objects this class holds in
' its mvar fields, picking the object with a Select Case on the junction type value.
' FillMDSelection fills a checked list from GetMDParamDictionary, then lets the matching type
' object check its own entries. LoadMDHeader writes row 0 headings itself for the common
' parameters and hands the rest to the type object it stored in mvarInternalType, sharing one
' running column counter. IsCostDBUsed relies on IsAllCostDBsSelected, which treats a single
' "%ALL%" entry in the cost or energy-cost description arrays as meaning every database. When
' EXE_Mode is set, errors in the guarded routines are logged and the routine returns quietly with
' whatever result it had reached.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Menu
Imports DevExpress.XtraTreeList
Imports C1.C1Report
Imports DevExpress.XtraLayout
Imports DevExpress.XtraVerticalGrid
Imports RENVEVIA.Classes.Standard
Imports ParametricDataDotNetStandard
Imports System.Runtime.InteropServices
Partial Friend Class JunctionCommon
	

#Region "Perf Options Module-Level Variables"

	'*************************
    Public Sub FillMDSelection(ByRef LocalList As RENVEVIACheckedListBox, ByRef LocalJctType As Integer, ByRef TypeSpecificStart As Integer, ByRef TypeSpecificEnd As Integer)
        'Fills and selects the available MD parameters for the given junction type in the multiple edit form.
        'The junction type may come in as 0, in which case all MD parameters appear in the list,
        'with the name of the parameter displayed in brackets if it doesn't apply to every
        'junction type in the selected list.

        If EXE_Mode Then On Error GoTo ErrHandler

        ' Maps each MD parameter ID (the key) to its display name. Keys -1 and 13 are removed
        ' before anything is listed.
        Dim JctMDParamDict As Dictionary(Of Integer, String)
        Dim lngMDParamIDX As Integer
        Dim strMDParamName As String

        'anything can turn off the event
        With LocalList
            ' Items are added only between BindStart and BindEnd. The type-specific checking pass
            ' runs after BindEnd, so the list is complete before any item is checked.
            .BindStart()

            'first fill the md param list box with the parameters common to all junction types selected
            JctMDParamDict = GetMDParamDictionary(LocalJctType, TypeSpecificStart, TypeSpecificEnd)
            ' The Remove calls below act on the dictionary object returned by
            ' GetMDParamDictionary. If the key is absent, ContainsKey guards each removal, so
            ' nothing is thrown.
            With JctMDParamDict

                'Throw out heading parameter
                If .ContainsKey(-1) Then .Remove(-1)

                'Also, throw out %None% parametes.
                If .ContainsKey(13) Then .Remove(13)

                'Now list what is left.
                For Each MDParam As Integer In .Keys
                    ' Entries go into the list in the dictionary's enumeration order. The
                    ' parameter ID becomes the item's value and the name becomes its text.
                    lngMDParamIDX = MDParam
                    strMDParamName = JctMDParamDict(MDParam)

                    ' The name string comes straight from the dictionary, so any bracketed form it
                    ' already carries is shown as-is.
                    LocalList.RENVEVIAListAdd(strMDParamName, lngMDParamIDX)
                Next MDParam
            End With

            .BindEnd()

            'then go back and look for the parms on a type by type basis
            'To select the correct MD params, given LocalJctType, select case on the Junction tpes.
            Select Case LocalJctType
                ' There is no Case Else. When LocalJctType is 0 or matches no junction constant,
                ' the list keeps every parameter that was added above, and no type object marks
                ' any of them.
                Case GlobalDeclarations.JunctionTypeEnum.AREA_CHANGE
                    mvarAreaChange.SelectJctTypeMDParamsInListBox(LocalList)
                Case GlobalDeclarations.JunctionTypeEnum.BRANCH
                    mvarBranch.SelectJctTypeMDParamsInListBox(LocalList)
                Case GlobalDeclarations.JunctionTypeEnum.CHECK_VALVE
                    mvarCheckValve.SelectJctTypeMDParamsInListBox(LocalList)
                Case GlobalDeclarations.JunctionTypeEnum.CONTROL_VALVE
                    mvarControlValve.SelectJctTypeMDParamsInListBox(LocalList)
                Case GlobalDeclarations.JunctionTypeEnum.DEAD_END
                    mvarDeadEnd.SelectJctTypeMDParamsInListBox(LocalList)
                Case GlobalDeclarations.JunctionTypeEnum.ELBOW
                    mvarElbow.SelectJctTypeMDParamsInListBox(LocalList)
                Case GlobalDeclarations.JunctionTypeEnum.FLOW_KNOWN
                    mvarFlowKnown.SelectJctTypeMDParamsInListBox(LocalList)
                Case GlobalDeclarations.JunctionTypeEnum.GENCOMP
                    mvarGenComp.SelectJctTypeMDParamsInListBox(LocalList)
                Case GlobalDeclarations.JunctionTypeEnum.HEAT_EXCH
                    mvarHeatExch.SelectJctTypeMDParamsInListBox(LocalList)
                Case GlobalDeclarations.JunctionTypeEnum.ORIFICE
                    mvarOrifice.SelectJctTypeMDParamsInListBox(LocalList)
                Case GlobalDeclarations.JunctionTypeEnum.PRESSURE_KNOWN
                    mvarPressureKnown.SelectJctTypeMDParamsInListBox(LocalList)
                Case GlobalDeclarations.JunctionTypeEnum.PUMP
                    mvarPump.SelectJctTypeMDParamsInListBox(LocalList)
                Case GlobalDeclarations.JunctionTypeEnum.RELIEF_VALVE
                    mvarReliefValve.SelectJctTypeMDParamsInListBox(LocalList)
                Case GlobalDeclarations.JunctionTypeEnum.SEPARATOR_JCT
                    mvarSeparator.SelectJctTypeMDParamsInListBox(LocalList)
                Case GlobalDeclarations.JunctionTypeEnum.SCREEN_LOSS
                    mvarScreen.SelectJctTypeMDParamsInListBox(LocalList)
                Case GlobalDeclarations.JunctionTypeEnum.SPRAY
                    mvarSpray.SelectJctTypeMDParamsInListBox(LocalList)
                Case GlobalDeclarations.JunctionTypeEnum.TANK
                    mvarTank.SelectJctTypeMDParamsInListBox(LocalList)
                Case GlobalDeclarations.JunctionTypeEnum.TEE_AND_WYE
                    mvarTeeWye.SelectJctTypeMDParamsInListBox(LocalList)
                Case GlobalDeclarations.JunctionTypeEnum.THREE_WAY_VALVE
                    mvarThreeWayValve.SelectJctTypeMDParamsInListBox(LocalList)
                Case GlobalDeclarations.JunctionTypeEnum.VALVE
                    mvarValve.SelectJctTypeMDParamsInListBox(LocalList)
                Case GlobalDeclarations.JunctionTypeEnum.VENTURI
                    mvarVenturi.SelectJctTypeMDParamsInListBox(LocalList)
            End Select
        End With

        'deselect all items
        With LocalList
            ' Runs after the type-specific pass, so whatever item that pass left current is
            ' cleared before the caller uses the list.
            .SelectedIndex = -1
        End With

        ' The normal path exits here, so the handler below runs only after a trapped error.
        Exit Sub

ErrHandler:
        ' The error is logged and the sub returns without rethrowing, so the caller gets no signal
        ' that the list may be only partly filled.
        WriteToLogFile(True, "Error in FillMDSelection", "JunctionCommon")
        Exit Sub

    End Sub

    ''' <summary>
    ''' Returns the selected state that the matching type object reports for one MD parameter ID.
    ''' There is no error handler, so an exception from the type object reaches the caller even in
    ''' EXE_Mode. An unmatched junction type leaves the Boolean result at its default of False.
    ''' </summary>
    Friend Function JctTypeMDParamIsSelected(ByVal LocalJctType As GlobalDeclarations.JunctionTypeEnum, ByVal iMDParam As Integer) As Boolean

        ' Each case reads from the same mvar type objects that FillMDSelection and SetMDParam use,
        ' so it reflects selections made through SetMDParam.
        Select Case LocalJctType
            Case GlobalDeclarations.JunctionTypeEnum.AREA_CHANGE
                JctTypeMDParamIsSelected = mvarAreaChange.JctTypeMDParamIsSelected(iMDParam)
            Case GlobalDeclarations.JunctionTypeEnum.BRANCH
                JctTypeMDParamIsSelected = mvarBranch.JctTypeMDParamIsSelected(iMDParam)
            Case GlobalDeclarations.JunctionTypeEnum.CHECK_VALVE
                JctTypeMDParamIsSelected = mvarCheckValve.JctTypeMDParamIsSelected(iMDParam)
            Case GlobalDeclarations.JunctionTypeEnum.CONTROL_VALVE
                JctTypeMDParamIsSelected = mvarControlValve.JctTypeMDParamIsSelected(iMDParam)
            Case GlobalDeclarations.JunctionTypeEnum.DEAD_END
                JctTypeMDParamIsSelected = mvarDeadEnd.JctTypeMDParamIsSelected(iMDParam)
            Case GlobalDeclarations.JunctionTypeEnum.ELBOW
                JctTypeMDParamIsSelected = mvarElbow.JctTypeMDParamIsSelected(iMDParam)
            Case GlobalDeclarations.JunctionTypeEnum.FLOW_KNOWN
                JctTypeMDParamIsSelected = mvarFlowKnown.JctTypeMDParamIsSelected(iMDParam)
            Case GlobalDeclarations.JunctionTypeEnum.GENCOMP
                JctTypeMDParamIsSelected = mvarGenComp.JctTypeMDParamIsSelected(iMDParam)
            Case GlobalDeclarations.JunctionTypeEnum.HEAT_EXCH
                JctTypeMDParamIsSelected = mvarHeatExch.JctTypeMDParamIsSelected(iMDParam)
            Case GlobalDeclarations.JunctionTypeEnum.ORIFICE
                JctTypeMDParamIsSelected = mvarOrifice.JctTypeMDParamIsSelected(iMDParam)
            Case GlobalDeclarations.JunctionTypeEnum.PRESSURE_KNOWN
                JctTypeMDParamIsSelected = mvarPressureKnown.JctTypeMDParamIsSelected(iMDParam)
            Case GlobalDeclarations.JunctionTypeEnum.PUMP
                JctTypeMDParamIsSelected = mvarPump.JctTypeMDParamIsSelected(iMDParam)
            Case GlobalDeclarations.JunctionTypeEnum.RELIEF_VALVE
                JctTypeMDParamIsSelected = mvarReliefValve.JctTypeMDParamIsSelected(iMDParam)
            Case GlobalDeclarations.JunctionTypeEnum.SEPARATOR_JCT
                JctTypeMDParamIsSelected = mvarSeparator.JctTypeMDParamIsSelected(iMDParam)
            Case GlobalDeclarations.JunctionTypeEnum.SCREEN_LOSS
                JctTypeMDParamIsSelected = mvarScreen.JctTypeMDParamIsSelected(iMDParam)
            Case GlobalDeclarations.JunctionTypeEnum.SPRAY
                JctTypeMDParamIsSelected = mvarSpray.JctTypeMDParamIsSelected(iMDParam)
            Case GlobalDeclarations.JunctionTypeEnum.TANK
                JctTypeMDParamIsSelected = mvarTank.JctTypeMDParamIsSelected(iMDParam)
            Case GlobalDeclarations.JunctionTypeEnum.TEE_AND_WYE
                JctTypeMDParamIsSelected = mvarTeeWye.JctTypeMDParamIsSelected(iMDParam)
            Case GlobalDeclarations.JunctionTypeEnum.THREE_WAY_VALVE
                JctTypeMDParamIsSelected = mvarThreeWayValve.JctTypeMDParamIsSelected(iMDParam)
            Case GlobalDeclarations.JunctionTypeEnum.VALVE
                JctTypeMDParamIsSelected = mvarValve.JctTypeMDParamIsSelected(iMDParam)
            Case GlobalDeclarations.JunctionTypeEnum.VENTURI
                JctTypeMDParamIsSelected = mvarVenturi.JctTypeMDParamIsSelected(iMDParam)
        End Select

    End Function

    ''' <summary>
    ''' Returns the custom header text of the matching junction type. Unlike the MD routines, it
    ''' reads from the J-prefixed objects rather than the mvar ones. An unmatched type, or an error
    ''' trapped under EXE_Mode, leaves the String result at Nothing.
    ''' </summary>
    Public Function GetCustomHeader(ByRef LocalJctType As Integer) As String

        ' The handler is installed only when EXE_Mode is true. Otherwise a failure in any
        ' GetCustomHeader call propagates to the caller.
        If EXE_Mode Then On Error GoTo ErrHandler

        Select Case LocalJctType
            Case GlobalDeclarations.JunctionTypeEnum.AREA_CHANGE
                GetCustomHeader = JAreaChange.GetCustomHeader
            Case GlobalDeclarations.JunctionTypeEnum.BRANCH
                GetCustomHeader = JBranch.GetCustomHeader
            Case GlobalDeclarations.JunctionTypeEnum.CHECK_VALVE
                GetCustomHeader = JCheckValve.GetCustomHeader
            Case GlobalDeclarations.JunctionTypeEnum.CONTROL_VALVE
                GetCustomHeader = JControlValve.GetCustomHeader
            Case GlobalDeclarations.JunctionTypeEnum.DEAD_END
                GetCustomHeader = JDeadEnd.GetCustomHeader
            Case GlobalDeclarations.JunctionTypeEnum.ELBOW
                GetCustomHeader = JElbow.GetCustomHeader
            Case GlobalDeclarations.JunctionTypeEnum.FLOW_KNOWN
                GetCustomHeader = JFlowKnown.GetCustomHeader
            Case GlobalDeclarations.JunctionTypeEnum.GENCOMP
                GetCustomHeader = JGenComp.GetCustomHeader
            Case GlobalDeclarations.JunctionTypeEnum.HEAT_EXCH
                GetCustomHeader = JHeatExch.GetCustomHeader
            Case GlobalDeclarations.JunctionTypeEnum.ORIFICE
                GetCustomHeader = JOrifice.GetCustomHeader
            Case GlobalDeclarations.JunctionTypeEnum.PRESSURE_KNOWN
                GetCustomHeader = JPresKnown.GetCustomHeader
            Case GlobalDeclarations.JunctionTypeEnum.PUMP
                GetCustomHeader = JPump.GetCustomHeader
            Case GlobalDeclarations.JunctionTypeEnum.RELIEF_VALVE
                GetCustomHeader = JReliefValve.GetCustomHeader
            Case GlobalDeclarations.JunctionTypeEnum.SCREEN_LOSS
                GetCustomHeader = JScreen.GetCustomHeader
            Case GlobalDeclarations.JunctionTypeEnum.SEPARATOR_JCT
                GetCustomHeader = JSeparator.GetCustomHeader
            Case GlobalDeclarations.JunctionTypeEnum.SPRAY
                GetCustomHeader = JSpray.GetCustomHeader
            Case GlobalDeclarations.JunctionTypeEnum.TANK
                GetCustomHeader = JTank.GetCustomHeader
            Case GlobalDeclarations.JunctionTypeEnum.TEE_AND_WYE
                GetCustomHeader = JTeeWye.GetCustomHeader
            Case GlobalDeclarations.JunctionTypeEnum.THREE_WAY_VALVE
                GetCustomHeader = JThreeWayValve.GetCustomHeader
            Case GlobalDeclarations.JunctionTypeEnum.VALVE
                GetCustomHeader = JValve.GetCustomHeader
            Case GlobalDeclarations.JunctionTypeEnum.VENTURI
                GetCustomHeader = JVenturi.GetCustomHeader
        End Select

        Exit Function

ErrHandler:
        WriteToLogFile(True, "Error in GetCustomHeader function", "JunctionCommon")
        Exit Function

    End Function

    ''' <summary>
    ''' Searches this junction's pump configurations for the one whose RawDataFileName equals
    ''' RawDataRef, and returns its 1-based configuration number. The result is 0 when the junction
    ''' is not a pump, when there are no configurations, or when nothing matches.
    ''' </summary>
    Public Function GetRawDataConfigIndex(ByVal RawDataRef As String) As Integer

        If EXE_Mode Then On Error GoTo ErrHandler

        Dim intConfigIdx As Integer

        ' The default of 0 stands for "no matching configuration". Callers can test it against any
        ' valid index, since valid indexes start at 1.
        GetRawDataConfigIndex = 0
        ' The junction type tested here is this object's own JctType, not a parameter, so the
        ' result depends on which junction the instance represents.
        If JctType = JunctionTypeEnum.PUMP Then
            With JPump
                ' Configurations are numbered from 1. When NumConfigs is 0 the loop never runs,
                ' and the result stays 0.
                For intConfigIdx = 1 To .NumConfigs
                    ' The first match wins. For example, with three configs where configs 2 and 3
                    ' share the file name, the search stops at 2 and returns 2.
                    If .PumpConfig(intConfigIdx).RawDataFileName = RawDataRef Then
                        GetRawDataConfigIndex = intConfigIdx
                        Exit For
                    End If
                Next
            End With
        End If

        ' The normal path exits here, so the handler below runs only after a trapped error.
        Exit Function

ErrHandler:
        ' After a trapped error the result is whatever had been assigned so far, which is 0 unless
        ' a match was already recorded.
        WriteToLogFile(True, "Error in GetRawDataConfigIndex Propertylet/Get procedure", "JunctionCommon")
        Exit Function

    End Function

    ''' <summary>
    ''' Reports whether the cost selection means "all databases". IsEnergyCost chooses between the
    ''' plain cost arrays (mvarNumCostDBsUsed/mvarCostDBDesc) and the energy cost arrays
    ''' (mvarNumEnergyCostDBsUsed/mvarEnergyCostDBDesc). Both branches apply the same rule.
    ''' IsCostDBUsed calls this before its own search.
    ''' </summary>
    Public Function IsAllCostDBsSelected(Optional ByRef IsEnergyCost As Boolean = False) As Boolean

        If Not (IsEnergyCost) Then
            'Preserve this logic exactly but to prevent code repetition do not use it for the energy cost check too
            If mvarNumCostDBsUsed = 1 Then
                ' Only a list of exactly one entry whose description is %ALL% counts as all
                ' selected. For example, a count of 2 with entry 1 equal to %ALL% returns False,
                ' and so does a count of 0.
                If mvarCostDBDesc(1) = "%ALL%" Then
                    IsAllCostDBsSelected = True
                Else
                    '2017.03.08 Changed the corresponding logic to follow the original logic exactly.
                    '               There seemed to be a bug in the writing of the refactored code in
                    '               TS which follows the original PS by not following it exactly.
                    IsAllCostDBsSelected = False
                End If
            Else
                'Original logic reversed
                IsAllCostDBsSelected = False
            End If
        Else
            'This was added purposefully after the original refactoring (that introduced the integrated
            'costing changes - in TS but not PS) - integrated costing fix for pumps
            'targeting version 10.6.5 service pack 3
            If mvarNumEnergyCostDBsUsed = 1 Then
                ' The same one-entry %ALL% test as the cost branch, applied to the energy arrays.
                ' Entry 1 is read only after the count is confirmed to be 1.
                If mvarEnergyCostDBDesc(1) = "%ALL%" Then
                    IsAllCostDBsSelected = True
                Else
                    '2017.03.08 Changed the corresponding logic to follow the original logic exactly.
                    '               There seemed to be a bug in the writing of the refactored code in
                    '               TS which follows the original PS by not following it exactly.
                    IsAllCostDBsSelected = False
                End If
            Else
                'Original logic reversed
                IsAllCostDBsSelected = False
            End If
        End If

    End Function

    ''' <summary>
    ''' Returns True when DBDesc is one of the chosen cost databases, or when the %ALL% selection
    ''' covers every database. IsEnergyCost chooses which pair of count and description arrays is
    ''' searched, matching the choice made in IsAllCostDBsSelected.
    ''' </summary>
    Public Function IsCostDBUsed(ByRef DBDesc As String, Optional ByRef IsEnergyCost As Boolean = False) As Boolean
        'Updated for multiple databases

        Dim intIdx As Integer
        ' Holds the 1-based position of the match: 0 when nothing matched, and 1 when the
        ' all-selected rule applies. Only whether it is above zero decides the result.
        Dim intDBIdx As Integer

        'Series of changes for pump costing fix in version 10.6.5 service pack 3

        If Not (IsEnergyCost) Then
            ' Called with no argument, so it checks the plain cost arrays. This keeps the shortcut
            ' consistent with the loop below.
            If IsAllCostDBsSelected() Then
                intDBIdx = 1
            Else
                intDBIdx = 0 'Assume not found
                ' Searches entries 1 to the count. For example, with entries "A","B" and DBDesc
                ' "B", intDBIdx becomes 2 and the result is True. With a count of 0 the loop is
                ' skipped and the result is False.
                For intIdx = 1 To mvarNumCostDBsUsed
                    ' The first matching entry ends the search. Duplicate descriptions therefore
                    ' do not change the outcome.
                    If mvarCostDBDesc(intIdx) = DBDesc Then
                        intDBIdx = intIdx
                        Exit For
                    End If
                Next
            End If
        Else
            ' Passing True makes the all-selected check use the energy arrays that the loop below
            ' searches.
            If IsAllCostDBsSelected(True) Then
                intDBIdx = 1
            Else
                intDBIdx = 0 'Assume not found
                ' The same search as the plain cost branch, but bounded by the energy database
                ' count.
                For intIdx = 1 To mvarNumEnergyCostDBsUsed
                    If mvarEnergyCostDBDesc(intIdx) = DBDesc Then
                        intDBIdx = intIdx
                        Exit For
                    End If
                Next
            End If
        End If

        ' Collapses the found position into the Boolean result. Any match, or the all-selected
        ' case, gives True.
        If intDBIdx > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Writes row 0 of LocalGrid with the headings of the MD parameters that the junction type has
    ''' selected. It first stores the type object in the shared field mvarInternalType. Column 0
    ''' gets the type name. Each selected parameter then adds one or two columns in its configured
    ''' order. Common parameters are labelled here, and any others are passed to the type object's
    ''' LoadJctTypeMDHeader together with the current column.
    ''' </summary>
    Public Sub LoadMDHeader(ByRef LocalJctType As Integer, ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
        'loads the junction specific headings into the given grid

        Dim MDCol As Integer           'MD Column index
        ' Holds the 1-based position within the type's selected parameter list. The parameter ID
        ' read at that position goes into i.
        Dim MDParam As Integer         'junction type MD parameter
        Dim i As Integer

        If EXE_Mode Then On Error GoTo ErrHandler

        'get the instance of the class to call
        Select Case LocalJctType
            ' Sets mvarInternalType, which is a class field and not a local. After this call it
            ' still points at the last type whose header was loaded.
            Case GlobalDeclarations.JunctionTypeEnum.AREA_CHANGE
                mvarInternalType = mvarAreaChange
            Case GlobalDeclarations.JunctionTypeEnum.BRANCH
                mvarInternalType = mvarBranch
            Case GlobalDeclarations.JunctionTypeEnum.CHECK_VALVE
                mvarInternalType = mvarCheckValve
            Case GlobalDeclarations.JunctionTypeEnum.CONTROL_VALVE
                mvarInternalType = mvarControlValve
            Case GlobalDeclarations.JunctionTypeEnum.DEAD_END
                mvarInternalType = mvarDeadEnd
            Case GlobalDeclarations.JunctionTypeEnum.ELBOW
                mvarInternalType = mvarElbow
            Case GlobalDeclarations.JunctionTypeEnum.FLOW_KNOWN
                mvarInternalType = mvarFlowKnown
            Case GlobalDeclarations.JunctionTypeEnum.GENCOMP
                mvarInternalType = mvarGenComp
            Case GlobalDeclarations.JunctionTypeEnum.HEAT_EXCH
                mvarInternalType = mvarHeatExch
            Case GlobalDeclarations.JunctionTypeEnum.ORIFICE
                mvarInternalType = mvarOrifice
            Case GlobalDeclarations.JunctionTypeEnum.PRESSURE_KNOWN
                mvarInternalType = mvarPressureKnown
            Case GlobalDeclarations.JunctionTypeEnum.PUMP
                mvarInternalType = mvarPump
            Case GlobalDeclarations.JunctionTypeEnum.RELIEF_VALVE
                mvarInternalType = mvarReliefValve
            Case GlobalDeclarations.JunctionTypeEnum.SCREEN_LOSS
                mvarInternalType = mvarScreen
            Case GlobalDeclarations.JunctionTypeEnum.SEPARATOR_JCT
                mvarInternalType = mvarSeparator
            Case GlobalDeclarations.JunctionTypeEnum.SPRAY
                mvarInternalType = mvarSpray
            Case GlobalDeclarations.JunctionTypeEnum.TANK
                mvarInternalType = mvarTank
            Case GlobalDeclarations.JunctionTypeEnum.TEE_AND_WYE
                mvarInternalType = mvarTeeWye
            Case GlobalDeclarations.JunctionTypeEnum.THREE_WAY_VALVE
                mvarInternalType = mvarThreeWayValve
            Case GlobalDeclarations.JunctionTypeEnum.VALVE
                mvarInternalType = mvarValve
            Case GlobalDeclarations.JunctionTypeEnum.VENTURI
                mvarInternalType = mvarVenturi
            Case Else
                ' For an unmatched type, the sub exits before touching the grid, and
                ' mvarInternalType keeps its previous value.
                Exit Sub
        End Select

        'load the entry on the junction filter displaying MD params
        MDCol = 0
        ' Every heading is written by setting .Row and .Col and then assigning .Text. So .Col must
        ' be moved to MDCol before each write, or the heading overwrites the previous cell.
        With LocalGrid
            .Row = 0
            .Col = MDCol
            ' Column 0 of row 0 carries the junction type name. Parameter headings start at column
            ' 1.
            .Text = mvarInternalType.JctTypeName
            CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom, MDCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

            'load the junction type specific parameters
            For MDParam = 1 To mvarInternalType.NumMDParams
                'Add more columns to the end if necessary.
                If MDCol >= (.Cols - 2) Then .Cols = .Cols + 10


                ' The growth check just above adds ten columns once MDCol is within two columns of
                ' the end, so a parameter that writes two columns always has room. For example,
                ' Cols 10 and MDCol 8 gives Cols 20.
                i = mvarInternalType.MDParam(MDParam)
                ' Each case advances MDCol before writing. MDCol therefore always ends on the last
                ' column written, and that is what the final column count relies on.
                Select Case i
                    Case MDParamEnum.Name
                        MDCol = MDCol + 1
                        .Col = MDCol
                        .Text = "Name"
                        CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, MDCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    Case MDParamEnum.ObjectDefinedFlag
                        MDCol = MDCol + 1
                        .Col = MDCol
                        .Text = "Object" & vbCrLf & "Defined"
                        CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom, MDCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    ' Takes two columns: the value heading is aligned right, and the units heading
                    ' next to it is aligned left. The same pattern is used for outlet elevation,
                    ' initial pressure and initial temperature.
                    Case MDParamEnum.Elevation
                        'Load elev and elev units headings simultaneously
                        MDCol = MDCol + 1
                        .Col = MDCol
                        .Text = "Elevation"
                        CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, MDCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                        MDCol = MDCol + 1
                        .Col = MDCol
                        .Text = "Elevation" & vbCrLf & "Units"
                        CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, MDCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    ' The units column for outlet elevation uses the same "Elevation Units" text
                    ' as plain elevation.
                    Case MDParamEnum.OutletElevation
                        'Load elev and elev units headings simultaneously
                        MDCol = MDCol + 1
                        .Col = MDCol
                        .Text = "Outlet" & vbCrLf & "Elevation"
                        CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, MDCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                        MDCol = MDCol + 1
                        .Col = MDCol
                        .Text = "Elevation" & vbCrLf & "Units"
                        CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, MDCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    Case MDParamEnum.DesignFactor
                        MDCol = MDCol + 1
                        .Col = MDCol
                        .Text = "Design" & vbCrLf & "Factor"
                        CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, MDCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    ' Two columns, the value and its units, like elevation. Adding a new paired
                    ' parameter needs both MDCol increments, or later headings shift left by one.
                    Case MDParamEnum.InitialPressure
                        'Load initial press and units headings simultaneously
                        MDCol = MDCol + 1
                        .Col = MDCol
                        .Text = "Initial Pressure"
                        CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, MDCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                        MDCol = MDCol + 1
                        .Col = MDCol
                        .Text = "Initial Pressure" & vbCrLf & "Units"
                        CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, MDCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    Case MDParamEnum.InitialTemperature
                        'Load initial temp and units headings simultaneously
                        MDCol = MDCol + 1
                        .Col = MDCol
                        .Text = "Initial Temperature"
                        CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, MDCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                        MDCol = MDCol + 1
                        .Col = MDCol
                        .Text = "Initial Temperature" & vbCrLf & "Units"
                        CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, MDCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    Case MDParamEnum.ConnectedPipes
                        'This one always gets its own column
                        MDCol = MDCol + 1
                        .Col = MDCol
                        ' The heading text tells the user that signs mark pipe direction: plus for
                        ' pipes in and minus for pipes out.
                        .Text = "Connected Pipes" & vbCrLf & "(+ = in,- = out)"
                        CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, MDCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    Case MDParamEnum.Source
                        'Add column
                        MDCol = MDCol + 1
                        .Col = MDCol
                        .Text = "Library" & vbCrLf & "Source"
                        CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, MDCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

                    ' Special, DesignAlerts and the three Show flags each take a single column,
                    ' with the same header-row alignment call as the other cases.
                    Case MDParamEnum.Special
                        MDCol = MDCol + 1
                        .Col = MDCol
                        .Text = "Special" & vbCrLf & "Condition"
                        CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom, MDCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    Case MDParamEnum.DesignAlerts
                        MDCol = MDCol + 1
                        .Col = MDCol
                        .Text = "Design" & vbCrLf & "Alerts"
                        CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, MDCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    Case MDParamEnum.ShowNumber
                        MDCol = MDCol + 1
                        .Col = MDCol
                        .Text = "Show" & vbCrLf & "Number/Name"
                        CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom, MDCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    Case MDParamEnum.ShowOnWorkspace
                        MDCol = MDCol + 1
                        .Col = MDCol
                        .Text = "Show On" & vbCrLf & "Workspace"
                        CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom, MDCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    Case MDParamEnum.ShowInOutput
                        MDCol = MDCol + 1
                        .Col = MDCol
                        .Text = "Show In" & vbCrLf & "Output"
                        CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom, MDCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)


                    ' IDs not listed above are handed to the type object along with the current
                    ' MDCol. The column count set after the loop is taken from MDCol.
                    Case Else
                        'Call to cycle through jct specific types
                        mvarInternalType.LoadJctTypeMDHeader(LocalGrid, MDCol, i)
                End Select
            Next MDParam

            ' Trims the grid to the columns actually used, which removes any spare columns added
            ' by the growth step. For example, a type name in column 0, Name in 1 and Elevation in
            ' 2 to 3 leaves MDCol at 3 and Cols at 4.
            LocalGrid.Cols = MDCol + 1
        End With

        ' The normal path exits here, so the handler below runs only after a trapped error.
        Exit Sub

ErrHandler:
        ' After a trapped error the grid keeps whatever headings and column count it had reached.
        ' Cols is not trimmed.
        WriteToLogFile(True, "Error in LoadMDHeader procedure", "JunctionCommon")
        Exit Sub
    End Sub

    ''' <summary>
    ''' Builds one list of default MD parameter IDs and passes it, with its count and a shared
    ''' column marker, to the SetMDDefaults method of every junction type object.
    ''' </summary>
    Public Sub SetMDDefaults()
        'set the default MD selections

        Dim lngNumDefaults As Integer
        ' Declared with bounds 0 to 6, but only positions 1 to 5 are filled. Slot 0 and slot 6
        ' keep the Integer default of 0.
        Dim lngMDDefaultsArray(6) As Integer

        If EXE_Mode Then On Error GoTo ErrHandler

        'this is defined here to make it easier to change
        lngMDDefaultsArray(1) = 2 '"Name"
        ' The trailing comments give the parameter each ID stands for. The order of entries 1 to 5
        ' is the order passed to the type objects.
        lngMDDefaultsArray(2) = 9 '"ObjectDefinedFlag"
        lngMDDefaultsArray(3) = 5 '"Elevation"
        lngMDDefaultsArray(4) = 6 '"InitialPressure"
        lngMDDefaultsArray(5) = 3 '"Source"

        ' The lines that follow set the default count to 5, which matches the five filled slots,
        ' and start the column marker at 0.
        Dim intI As Integer
        Dim CurrentColumn As Integer

        'Initialize the column placement marker
        lngNumDefaults = 5
        CurrentColumn = 0

        'let the junctions do the work
        For intI = 1 To 29
            ' Loops over the integers 1 to 29 and dispatches each one that equals a junction type
            ' constant. Values that match no case do nothing, and each matched type is called
            ' once.
            Select Case intI
                Case GlobalDeclarations.JunctionTypeEnum.AREA_CHANGE
                    ' Every type receives the same array, count and CurrentColumn variable, one
                    ' after another in the order of the loop values.
                    mvarAreaChange.SetMDDefaults(lngMDDefaultsArray, lngNumDefaults, CurrentColumn)
                Case GlobalDeclarations.JunctionTypeEnum.BRANCH
                    mvarBranch.SetMDDefaults(lngMDDefaultsArray, lngNumDefaults, CurrentColumn)
                Case GlobalDeclarations.JunctionTypeEnum.CHECK_VALVE
                    mvarCheckValve.SetMDDefaults(lngMDDefaultsArray, lngNumDefaults, CurrentColumn)
                Case GlobalDeclarations.JunctionTypeEnum.CONTROL_VALVE
                    mvarControlValve.SetMDDefaults(lngMDDefaultsArray, lngNumDefaults, CurrentColumn)
                Case GlobalDeclarations.JunctionTypeEnum.DEAD_END
                    mvarDeadEnd.SetMDDefaults(lngMDDefaultsArray, lngNumDefaults, CurrentColumn)
                Case GlobalDeclarations.JunctionTypeEnum.ELBOW
                    mvarElbow.SetMDDefaults(lngMDDefaultsArray, lngNumDefaults, CurrentColumn)
                Case GlobalDeclarations.JunctionTypeEnum.FLOW_KNOWN
                    mvarFlowKnown.SetMDDefaults(lngMDDefaultsArray, lngNumDefaults, CurrentColumn)
                Case GlobalDeclarations.JunctionTypeEnum.GENCOMP
                    mvarGenComp.SetMDDefaults(lngMDDefaultsArray, lngNumDefaults, CurrentColumn)
                Case GlobalDeclarations.JunctionTypeEnum.HEAT_EXCH
                    mvarHeatExch.SetMDDefaults(lngMDDefaultsArray, lngNumDefaults, CurrentColumn)
                Case GlobalDeclarations.JunctionTypeEnum.ORIFICE
                    mvarOrifice.SetMDDefaults(lngMDDefaultsArray, lngNumDefaults, CurrentColumn)
                Case GlobalDeclarations.JunctionTypeEnum.PRESSURE_KNOWN
                    mvarPressureKnown.SetMDDefaults(lngMDDefaultsArray, lngNumDefaults, CurrentColumn)
                Case GlobalDeclarations.JunctionTypeEnum.PUMP
                    mvarPump.SetMDDefaults(lngMDDefaultsArray, lngNumDefaults, CurrentColumn)
                Case GlobalDeclarations.JunctionTypeEnum.RELIEF_VALVE
                    mvarReliefValve.SetMDDefaults(lngMDDefaultsArray, lngNumDefaults, CurrentColumn)
                Case GlobalDeclarations.JunctionTypeEnum.SCREEN_LOSS
                    mvarScreen.SetMDDefaults(lngMDDefaultsArray, lngNumDefaults, CurrentColumn)
                Case GlobalDeclarations.JunctionTypeEnum.SEPARATOR_JCT
                    mvarSeparator.SetMDDefaults(lngMDDefaultsArray, lngNumDefaults, CurrentColumn)
                Case GlobalDeclarations.JunctionTypeEnum.SPRAY
                    mvarSpray.SetMDDefaults(lngMDDefaultsArray, lngNumDefaults, CurrentColumn)
                Case GlobalDeclarations.JunctionTypeEnum.TANK
                    mvarTank.SetMDDefaults(lngMDDefaultsArray, lngNumDefaults, CurrentColumn)
                Case GlobalDeclarations.JunctionTypeEnum.TEE_AND_WYE
                    mvarTeeWye.SetMDDefaults(lngMDDefaultsArray, lngNumDefaults, CurrentColumn)
                Case GlobalDeclarations.JunctionTypeEnum.THREE_WAY_VALVE
                    mvarThreeWayValve.SetMDDefaults(lngMDDefaultsArray, lngNumDefaults, CurrentColumn)
                Case GlobalDeclarations.JunctionTypeEnum.VALVE
                    mvarValve.SetMDDefaults(lngMDDefaultsArray, lngNumDefaults, CurrentColumn)
                Case GlobalDeclarations.JunctionTypeEnum.VENTURI
                    mvarVenturi.SetMDDefaults(lngMDDefaultsArray, lngNumDefaults, CurrentColumn)
            End Select
        Next intI

        ' The normal path exits here, so the handler below runs only after a trapped error.
        Exit Sub

ErrHandler:
        ' Types later in the loop than the one that failed are not given their defaults, because
        ' the sub exits at the handler.
        WriteToLogFile(True, "Error in SetMDDefaults", "JunctionCommon")
        Exit Sub
    End Sub

    ''' <summary>
    ''' Sets or clears one MD parameter on the matching junction type object, which
    ''' JctTypeMDParamIsSelected and FillMDSelection later read back. An unmatched type leaves every
    ''' object unchanged.
    ''' </summary>
    Public Sub SetMDParam(ByRef LocalJctType As Integer, ByRef Param As Integer, ByRef Selected As Boolean, Optional ByRef OrigFileAppNum As appNumbers = appNumbers.appNumberCurrent, Optional ByRef OrigFileVer As Single = 0)

        If EXE_Mode Then On Error GoTo ErrHandler

        ' The Selected flag and the parameter ID are passed through unchanged. Whether the ID is
        ' valid for a type is left to that type's SetJctTypeMDParam.
        Select Case LocalJctType
            Case GlobalDeclarations.JunctionTypeEnum.AREA_CHANGE
                mvarAreaChange.SetJctTypeMDParam(Param, Selected)
            Case GlobalDeclarations.JunctionTypeEnum.BRANCH
                mvarBranch.SetJctTypeMDParam(Param, Selected)
            Case GlobalDeclarations.JunctionTypeEnum.CHECK_VALVE
                mvarCheckValve.SetJctTypeMDParam(Param, Selected)
            Case GlobalDeclarations.JunctionTypeEnum.CONTROL_VALVE
                mvarControlValve.SetJctTypeMDParam(Param, Selected)
            Case GlobalDeclarations.JunctionTypeEnum.DEAD_END
                mvarDeadEnd.SetJctTypeMDParam(Param, Selected)
            Case GlobalDeclarations.JunctionTypeEnum.ELBOW
                mvarElbow.SetJctTypeMDParam(Param, Selected)
            Case GlobalDeclarations.JunctionTypeEnum.FLOW_KNOWN
                mvarFlowKnown.SetJctTypeMDParam(Param, Selected)
            Case GlobalDeclarations.JunctionTypeEnum.GENCOMP
                mvarGenComp.SetJctTypeMDParam(Param, Selected)
            Case GlobalDeclarations.JunctionTypeEnum.HEAT_EXCH
                mvarHeatExch.SetJctTypeMDParam(Param, Selected)
            Case GlobalDeclarations.JunctionTypeEnum.ORIFICE
                mvarOrifice.SetJctTypeMDParam(Param, Selected)
            Case GlobalDeclarations.JunctionTypeEnum.PRESSURE_KNOWN
                mvarPressureKnown.SetJctTypeMDParam(Param, Selected)
            Case GlobalDeclarations.JunctionTypeEnum.PUMP
                mvarPump.SetJctTypeMDParam(Param, Selected)
            Case GlobalDeclarations.JunctionTypeEnum.RELIEF_VALVE
                mvarReliefValve.SetJctTypeMDParam(Param, Selected)
            Case GlobalDeclarations.JunctionTypeEnum.SCREEN_LOSS
                mvarScreen.SetJctTypeMDParam(Param, Selected)
            Case GlobalDeclarations.JunctionTypeEnum.SPRAY
                mvarSpray.SetJctTypeMDParam(Param, Selected)
            Case GlobalDeclarations.JunctionTypeEnum.SEPARATOR_JCT
                mvarSeparator.SetJctTypeMDParam(Param, Selected)
            Case GlobalDeclarations.JunctionTypeEnum.TANK
                mvarTank.SetJctTypeMDParam(Param, Selected)
            Case GlobalDeclarations.JunctionTypeEnum.TEE_AND_WYE
                mvarTeeWye.SetJctTypeMDParam(Param, Selected)
            Case GlobalDeclarations.JunctionTypeEnum.THREE_WAY_VALVE
                mvarThreeWayValve.SetJctTypeMDParam(Param, Selected)
            Case GlobalDeclarations.JunctionTypeEnum.VALVE
                mvarValve.SetJctTypeMDParam(Param, Selected)
            Case GlobalDeclarations.JunctionTypeEnum.VENTURI
                mvarVenturi.SetJctTypeMDParam(Param, Selected)
        End Select

        ' The normal path exits here, so the handler below runs only after a trapped error.
        Exit Sub

ErrHandler:
        ' Under EXE_Mode a failure is only logged. The caller cannot tell whether the parameter
        ' was stored.
        WriteToLogFile(True, "Error in SetMDParams Procedure", "JunctionCommon")
        Exit Sub

    End Sub

#End Region

End Class
