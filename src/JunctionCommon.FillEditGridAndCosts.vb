' Builds the property-editing grid for one junction and keeps its cost items, passing solver-value
' work to a type-specific object held in mvarInternalType. FillEditGrid clears the grid and then
' adds rows in a fixed order: the general data and elevations, then rows contributed by the
' internal type, then cost rows when automated sizing is off, then design alerts and notes.
' AddCost keeps the cost-item list, which the grid does not read. The solver and transient methods
' call the same late-bound internal object with no Nothing check, so it must be assigned before
' they run. The arrays here are used from index 1, and index 0 is left empty.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class JunctionCommon


    ''' <summary>
    ''' FillEditGrid compares this code to 8 in the library-source branch, to 17 for the energy
    ''' library and the max-cost rows, and to 9 for the max-cost rows as well.
    ''' </summary>
    Public JctType As Integer
    Private mvarName As String
    ''' <summary>
    ''' Both elevations are shown using the single unit string in mvarElevationUnits.
    ''' </summary>
    Private mvarElevation As Single 'Inlet elevation
    Private mvarElevationOut As Single 'Outlet elevation
    Private mvarElevationUnits As String
    ''' <summary>
    ''' Read with Not as a flag by FillEditGrid. A value of zero shows the outlet as set equal to
    ''' the inlet instead of a separate number.
    ''' </summary>
    Public SecondElevationUsed As Integer
    Public CustomName As String
    'Cost Items
    Private mvarNumCostDBsUsed As Integer 'Number of cost database files used with this GE. 0 if new project or all databases are the default database.
    Private mvarNumEnergyCostDBsUsed As Integer 'Number of energy cost database files used with this GE. 0 if new project or all databases are the default database.

    ''' <summary>
    ''' Sets the upper bound of the loop over mvarCostMultType and mvarCostMultValue, which are
    ''' parallel and run from 1 to this count.
    ''' </summary>
    Private mvarNumCostMults As Integer 'Number of cost multipliers associated with this junction
    ''' <summary>
    ''' Only the exact, case-sensitive string "Percent" adds a % sign to the multiplier values
    ''' shown.
    ''' </summary>
    Private mvarCostMultUnits As String
    Private mvarCostMultType() As GlobalDeclarations.optobjCostTypeEnum 'The type of cost object the multiplier is associated with (contingency, indirects, etc.)
    Private mvarCostMultValue() As Single 'The percent multiplier applied to the cost object above

    'Maximum cost group that costs for this GI should be taken from specified per Material, Installation and Maintenance costs
    Private mvarNumMaxCostGps As Integer

    Private mvarMaxCostGroupType() As GlobalDeclarations.optobjCostTypeEnum
    ''' <summary>
    ''' An empty group name is shown as "None" in the grid.
    ''' </summary>
    Private mvarMaxCostGroupName() As String

    Public ServiceUnits As String
    ''' <summary>
    ''' The value -9999 marks an unset start, and FillEditGrid shows it as "None" instead of a
    ''' number with ServiceUnits.
    ''' </summary>
    Public ServiceStart As Single 'Start of the service cycle
    Public ServiceEnd As Single 'End of the service cycle
    Public NumDesignAlerts As Integer
    Public Selected As Boolean
    ''' <summary>
    ''' Grows by one for each non-replacing AddCost call; entries run from 1 to this count.
    ''' </summary>
    Private mvarNumCostItems As Integer 'Number of cost items
    Private mvarCostItem() As CostItem 'Array containing cost items that correspond to computed element (GEs, lines, etc.)
    ''' <summary>
    ''' TransientUpdate copies this value into SpecialConditionForTimeStep.
    ''' </summary>
    Public SpecialConditionSolver As Integer
    Public SpecialConditionForTimeStep As Integer
    Private mvarErrorArray() As String
    Private mvarNumErrorArray As Integer
    ''' <summary>
    ''' Declared As Object, so with Option Strict Off every call on it is resolved at run time.
    ''' </summary>
    Private mvarInternalType As Object
    'Error handling
    Private Function ClearErrorArray() As Object
        ' Resets the count and reallocates the array with indices 0 and 1, which drops every
        ' earlier message.
        mvarNumErrorArray = 0
        ReDim mvarErrorArray(1)
    End Function

    ''' <summary>
    ''' Rows are added in display order, so moving a block changes where it appears. Each row
    ''' carries a fixed code as its fifth argument: 2–5 and 16–17 for general data, 19–20 for the
    ''' libraries, 21–24 for multipliers, 25–27 for max-cost groups, 28–29 for service, 30 for
    ''' alerts and 8 for notes.
    ''' </summary>
    Public Function FillEditGrid(ByRef GEGrid As C1FlexGridClassic) As Boolean
        ' In EXE_Mode a failing row is skipped and filling carries on with the next line instead
        ' of stopping.
        If EXE_Mode Then On Error Resume Next
        Dim TempReturn As Boolean
        Dim ReturnOBj As Object
        Dim DateString As String
        Dim AddComboString As String
        AddComboString = "Unspecified"
        Dim ReturnBool As Boolean
        Dim AddReturnBool As Boolean
        Dim MaterialRowAdded As Boolean
        Dim InstallationRowAdded As Boolean
        Dim MaintenanceRowAdded As Boolean
        Dim CostBool As Boolean
        Dim MultIndex As Integer
        Dim CostRowNum As Integer
        With GEGrid
            ' Removing every row first means repeated calls rebuild the grid instead of adding to
            ' it.
            .Rows = 0
            'First fill the grid with generic information

            'NON-SELECTABLE FIELDS...
            '======================================================
            ReturnBool = AddCheckBoxGridHeaderSection(GEGrid, "General Data", 0, 0, False, False)

            'User Defined Name (most important)
            AddReturnBool = AddCheckBoxGridRow(GEGrid, "Name", mvarName, 0, 2, "", False, "")
            'CustomName is the chosen library source, it will be Default if not otherwise specified
            If Not EmptyString(CustomName) Then
                ' A valve shows its library source only when its source is user-defined; every
                ' other type shows it whenever CustomName is non-empty.
                If JctType = 8 Then 'Valve
                    If JValve.ValveSource = GlobalDeclarations.valveSourceEnum.valveSourceUser Then
                        AddReturnBool = AddCheckBoxGridRow(GEGrid, "Library Source", CustomName, 0, 3, "", False, "")
                    End If
                Else
                    AddReturnBool = AddCheckBoxGridRow(GEGrid, "Library Source", CustomName, 0, 3, "", False, "")
                End If
            End If

            ' Both elevation rows are left out when no length unit is recorded.
            If UnitsExist(mvarElevationUnits) Then
                'Elevation
                If Not SecondElevationUsed Then
                    AddReturnBool = AddCheckBoxGridRow(GEGrid, "Inlet Elevation", ToSTR(mvarElevation) & " " & GetCustomDisplayUnit(UnitsConversionEnum.unitsLength, mvarElevationUnits), 0, 5, "", False, "")
                    AddReturnBool = AddCheckBoxGridRow(GEGrid, "Outlet Elevation", "Set Outlet Elev. Equal To Inlet", 0, 17, "", False, "")
                Else
                    AddReturnBool = AddCheckBoxGridRow(GEGrid, "Inlet Elevation", ToSTR(mvarElevation) & " " & GetCustomDisplayUnit(UnitsConversionEnum.unitsLength, mvarElevationUnits), 0, 5, "", False, "")
                    AddReturnBool = AddCheckBoxGridRow(GEGrid, "Outlet Elevation", ToSTR(mvarElevationOut) & " " & GetCustomDisplayUnit(UnitsConversionEnum.unitsLength, mvarElevationUnits), 0, 16, "", False, "")
                End If
            End If

            ' The internal type adds its own rows at this point, after elevation and before cost,
            ' and is given this junction as context.
            If mvarInternalType IsNot Nothing Then
                ReturnOBj = mvarInternalType.FillJctTypeGrid(GEGrid, Me)
                TempReturn = ReturnOBj
            End If

            ' Every cost-related row is left out when automated sizing is in use, but the alert
            ' and notes sections are still added.
            If Not IsAutomatedSizingUsedAny() Then
                If ShowFullCostInfo() Then
                    'Cost Library
                    geJctCostDBComboText = GetGEJctGridComboListText(GEGridComboListEnum.geJctCostDBGridComboList)

                    CostBool = False
                    ' The flag passed selects ordinary cost libraries (False) or energy libraries
                    ' (True). The cell then reads "All Connected", the count such as "2 Selected"
                    ' when mvarNumCostDBsUsed is 2, or "None".
                    If IsAllCostDBsSelected(CostBool) Then
                        AddReturnBool = AddCheckBoxGridRow(GEGrid, "Cost Library", "All Connected", 6, 19, geJctCostDBComboText, False, "")
                    Else
                        If (mvarNumCostDBsUsed > 0) Then
                            AddReturnBool = AddCheckBoxGridRow(GEGrid, "Cost Library", ToSTR(mvarNumCostDBsUsed) & " Selected", 6, 19, geJctCostDBComboText, False, "")
                        Else
                            AddReturnBool = AddCheckBoxGridRow(GEGrid, "Cost Library", "None", 6, 19, geJctCostDBComboText, False, "")
                        End If
                    End If

                End If
                ' The energy library row is not gated by ShowFullCostInfo. It appears only for
                ' type 17 while the cost calculation mode is pump energy.
                If JctType = 17 And FORMMDI.costcalcMode = GlobalDeclarations.costcalcmodeEnum.costcalcPumpEnergy Then  'Pump
                    geJctEnergyCostDBComboText = GetGEJctGridComboListText(GEGridComboListEnum.geJctCostDBGridComboList)

                    CostBool = True
                    If IsAllCostDBsSelected(CostBool) Then
                        AddReturnBool = AddCheckBoxGridRow(GEGrid, "Energy Cost Library", "All Connected", 7, 20, geJctEnergyCostDBComboText, False, "")
                    Else
                        If (mvarNumEnergyCostDBsUsed > 0) Then
                            AddReturnBool = AddCheckBoxGridRow(GEGrid, "Energy Cost Library", ToSTR(mvarNumEnergyCostDBsUsed) & " Selected", 7, 20, geJctEnergyCostDBComboText, False, "")
                        Else
                            AddReturnBool = AddCheckBoxGridRow(GEGrid, "Energy Cost Library", "None", 7, 20, geJctEnergyCostDBComboText, False, "")
                        End If
                    End If
                End If
                If ShowFullCostInfo() Then
                    ' Adds one row per multiplier, with the row code taken from its cost type. For
                    ' example, a Maintenance multiplier of 15 with units "Percent" gives code 23
                    ' and the value "15%".
                    For MultIndex = 1 To mvarNumCostMults
                        'Row number in grid
                        'Cost Multiplier

                        Select Case mvarCostMultType(MultIndex)
                            Case GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial  'Material
                                CostRowNum = 21
                            Case GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation  'Installation
                                CostRowNum = 22
                            Case GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance  'Maintenance
                                CostRowNum = 23
                            Case GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeOperation  'Operations
                                CostRowNum = 24
                        End Select

                        ' Any other unit string shows the bare number, such as "15".
                        If mvarCostMultUnits = "Percent" Then
                            AddReturnBool = AddCheckBoxGridRow(GEGrid, GetObjectiveCostTypeName(mvarCostMultType(MultIndex), False) & " Cost Multiplier", ToSTR(mvarCostMultValue(MultIndex)) & "%", 0, CostRowNum, "", False, "")
                        Else
                            AddReturnBool = AddCheckBoxGridRow(GEGrid, GetObjectiveCostTypeName(mvarCostMultType(MultIndex), False) & " Cost Multiplier", ToSTR(mvarCostMultValue(MultIndex)), 0, CostRowNum, "", False, "")
                        End If
                    Next MultIndex

                    'The next section is for reservoir, junction, pumps, tanks, and Valve, IPSA_Costing....
                    If JctType = 17 Or JctType = 9 Then
                        ' These flags record which of the three categories had a stored entry, so
                        ' the fill-in step below only adds the missing ones.
                        MaterialRowAdded = False
                        InstallationRowAdded = False
                        MaintenanceRowAdded = False


                        'Changing the cost info so that adds the Max group name for materials, installation, and maintenance
                        For MultIndex = 1 To mvarNumMaxCostGps

                            'Row number in grid
                            'Cost Multiplier
                            Select Case mvarMaxCostGroupType(MultIndex)


                                Case GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial
                                    If Not EmptyString(mvarMaxCostGroupName(MultIndex)) Then
                                        AddReturnBool = AddCheckBoxGridRow(GEGrid, "Max " & GetObjectiveCostTypeName(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial, False) & " Cost From Group", mvarMaxCostGroupName(MultIndex), 0, 25, "", False, "")
                                    Else
                                        AddReturnBool = AddCheckBoxGridRow(GEGrid, "Max " & GetObjectiveCostTypeName(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial, False) & " Cost From Group", "None", 0, 25, "", False, "")
                                    End If
                                    MaterialRowAdded = True
                                Case GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation
                                    If Not EmptyString(mvarMaxCostGroupName(MultIndex)) Then
                                        AddReturnBool = AddCheckBoxGridRow(GEGrid, "Max " & GetObjectiveCostTypeName(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation, False) & " Cost From Group", mvarMaxCostGroupName(MultIndex), 0, 26, "", False, "")
                                    Else
                                        AddReturnBool = AddCheckBoxGridRow(GEGrid, "Max " & GetObjectiveCostTypeName(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation, False) & " Cost From Group", "None", 0, 26, "", False, "")
                                    End If
                                    InstallationRowAdded = True
                                Case GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance
                                    If Not EmptyString(mvarMaxCostGroupName(MultIndex)) Then
                                        AddReturnBool = AddCheckBoxGridRow(GEGrid, "Max " & GetObjectiveCostTypeName(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance, False) & " Cost From Group", mvarMaxCostGroupName(MultIndex), 0, 27, "", False, "")
                                    Else
                                        AddReturnBool = AddCheckBoxGridRow(GEGrid, "Max " & GetObjectiveCostTypeName(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance, False) & " Cost From Group", "None", 0, 27, "", False, "")
                                    End If
                                    MaintenanceRowAdded = True

                            End Select
                        Next MultIndex

                        'filling the empty categories with none selected along with their row number
                        If MaterialRowAdded = False Then
                            AddReturnBool = AddCheckBoxGridRow(GEGrid, "Max " & GetObjectiveCostTypeName(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial, False) & " Cost From Group", "None", 0, 25, "", False, "")
                        End If
                        If InstallationRowAdded = False Then
                            AddReturnBool = AddCheckBoxGridRow(GEGrid, "Max " & GetObjectiveCostTypeName(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation, False) & " Cost From Group", "None", 0, 26, "", False, "")

                        End If
                        If MaintenanceRowAdded = False Then
                            AddReturnBool = AddCheckBoxGridRow(GEGrid, "Max " & GetObjectiveCostTypeName(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance, False) & " Cost From Group", "None", 0, 27, "", False, "")

                        End If
                    End If


                    ' The -9999 sentinel shows as "None". Otherwise the value appears with its
                    ' time unit, for example start 5 with ServiceUnits in years.
                    If ServiceStart <> -9999 Then
                        AddReturnBool = AddCheckBoxGridRow(GEGrid, "Service Duration Start", ToSTR(ServiceStart) & " " & GetCustomDisplayUnit(UnitsConversionEnum.unitsTime, ServiceUnits), 0, 28, "", False, "")
                    Else
                        AddReturnBool = AddCheckBoxGridRow(GEGrid, "Service Duration Start", "None", 0, 28, "", False, "")
                    End If

                    If ServiceEnd <> -9999 Then
                        AddReturnBool = AddCheckBoxGridRow(GEGrid, "Service Duration End", ToSTR(ServiceEnd) & " " & GetCustomDisplayUnit(UnitsConversionEnum.unitsTime, ServiceUnits), 0, 29, "", False, "")
                    Else
                        AddReturnBool = AddCheckBoxGridRow(GEGrid, "Service Duration End", "None", 0, 29, "", False, "")
                    End If
                End If
            End If

            'ERROR Check 2
            '------------------------------------------------------
            ReturnBool = AddCheckBoxGridHeaderSection(GEGrid, "Design Alerts", 0, 0, False, False)

            ' Fills the shared combo text that is passed to the Design Alerts row below.
            geJctDesignLimitsComboText = GetGEJctGridComboListText(GEGridComboListEnum.geJctCostDBGridComboList)

            ' Only the count is shown. For example, 3 alerts gives "( 3 defined )".
            If NumDesignAlerts = 0 Then
                AddReturnBool = AddCheckBoxGridRow(GEGrid, "Design Alerts", "(none)", 3, 30, geJctDesignLimitsComboText, False, "")
            Else
                AddReturnBool = AddCheckBoxGridRow(GEGrid, "Design Alerts", "( " & ToSTR(NumDesignAlerts) & " defined )", 3, 30, geJctDesignLimitsComboText, False, "")
            End If

            ' NOTES
            '-------------------------------------------------------
            ReturnBool = AddCheckBoxGridHeaderSection(GEGrid, "Notes", 0, 0, False, False)

            geJctNotesComboText = GetGEJctGridComboListText(GEGridComboListEnum.geJctCostDBGridComboList)

            Dim TempNotes As String
            ' Takes the notes from JctObj(0) when that slot is set, and otherwise from this
            ' object's Notes.
            If Not JctObj(0) Is Nothing Then
                TempNotes = JctObj(0).Notes
            Else
                TempNotes = Notes
            End If
            ' Only whether the notes are empty matters here; the note text itself is never put
            ' into the grid.
            If EmptyString(TempNotes) Then
                DateString = "No Notes"
            Else
                DateString = "New Notes"
            End If

            ' Notes use mode 2 with row code 8, unlike the mode-0 general rows, so this row is
            ' paired with geJctNotesComboText.
            AddReturnBool = AddCheckBoxGridRow(GEGrid, "Notes", DateString, 2, 8, geJctNotesComboText, False, "")

            '"GI Type"
            .ColWidth(0) = 20

            ' Column 1 gets 10 extra units of space, column 2 gets 20, and the rest get 5, after
            ' column 0 is fixed at 20.
            .AutoSizeCols(1, 1, 10)
            .AutoSizeCols(2, 2, 20)
            .AutoSizeCols(3, .Cols - 1, 5)
        End With
    End Function

    ''' <summary>
    ''' Appends a cost item, or replaces an existing one when uniqueness by CostID is asked for.
    ''' </summary>
    Public Sub AddCost(ByRef LocalCostItem As CostItem, Optional ByRef AllowOnlyUniqueCosts As Boolean = False)
        If EXE_Mode Then On Error Resume Next

        Dim Index As Integer
        Dim ItemIndex As Integer


        ItemIndex = 0
        'If it's required to only allow cost items from unique parents, check to ensure the costID isn't already in the list
        If AllowOnlyUniqueCosts = True Then
            For Index = 1 To mvarNumCostItems
                If mvarCostItem(Index).CostID = LocalCostItem.CostID Then
                    ItemIndex = Index
                    Exit For
                End If
            Next Index

        End If

        'If the requested ID for the costitem is already in the list and the AllowOnlyUniqueCosts is required.
        'the cost is replaced with the incoming cost from the requested parent source (which is the duplicate). Otherwise, it's added to the bottom of the list.
        If ItemIndex = 0 Then
            ' ReDim Preserve grows the array by one while keeping the entries already in it. From
            ' an empty list the first item lands at index 1, and index 0 stays unused.
            mvarNumCostItems = mvarNumCostItems + 1
            ReDim Preserve mvarCostItem(mvarNumCostItems)
            mvarCostItem(mvarNumCostItems) = LocalCostItem
        Else
            ' Replacing keeps the item's position and leaves the count unchanged. For example,
            ' adding CostID 7 when it is item 2 of 3 overwrites item 2 and the count stays 3.
            mvarCostItem(ItemIndex) = LocalCostItem
        End If

    End Sub

    ''' <summary>
    ''' Passes all three arguments to the internal type by reference, so changes the callee makes to
    ''' them reach the caller.
    ''' </summary>
    Public Sub TransferSolverValuesToUser(ByRef solverValueType As GlobalDeclarations.solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ResetFlag As Boolean = False)
        mvarInternalType.TransferSolverValuesToUser(solverValueType, GSCParameter, ResetFlag)
    End Sub

    Public Sub TransferXTSAndGSCValuesToSolver(ByRef solverValueType As GlobalDeclarations.solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ValueToSet As Single = 0)
        'GSC is a group of xts used by the CD with a group switch containing multiple values that may be switched between

        mvarInternalType.TransferXTSAndGSCValuesToSolver(solverValueType, GSCParameter, ValueToSet)

    End Sub

    Public Function GetSolverValueInUserUnits(ByRef solverValueType As GlobalDeclarations.solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ReturnUnits As String = "" _
              , Optional ByRef SolverValue As Single = 0) As Single
        ' The internal type does the unit conversion. ReturnUnits and SolverValue are passed
        ' ByRef, so the callee can change what the caller holds.
        Return mvarInternalType.GetSolverValueInUserUnits(solverValueType, GSCParameter, ReturnUnits, SolverValue)
    End Function

    Public Sub TransientUpdate()
        ' The internal update runs first, so the time-step copy below picks up any
        ' SpecialConditionSolver value it sets.
        mvarInternalType.TransientUpdate()
        SpecialConditionForTimeStep = SpecialConditionSolver
    End Sub

End Class
