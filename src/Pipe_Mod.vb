Option Compare Text
Option Strict Off
Option Explicit On

Imports ParametricDataDotNetStandard
Imports EGIS.ShapeFileLib
Imports GlobalConstants
''' <summary>
''' Helpers over the global 1-based arrays PipeObj(1 To MaxPipeIndex) and PipeMaterialList(1 To
''' NumberOfPipeMaterials). Error handlers are armed only when EXE_Mode is True; otherwise errors
''' reach the caller. Option Compare Text makes = and Select Case string tests case-insensitive,
''' while String.IndexOf stays case-sensitive.
''' </summary>
Module Pipe_Mod

    '************************************************************************
    Friend Sub ConvertOldRENVEVIAMaterial(ByRef Material As String, ByRef MaterialSize As String, ByRef MaterialType As String)

        'Convert "old style" F4 material name text to its equivalent in 5.3
        '********************************************************************

        Select Case Material
            ' Material is replaced only when the new name exists in the materials database with
            ' the same size and type. Otherwise it is left as given.
            Case "Steel"
                ' Only a size containing lowercase mm selects the customary steel table; any other
                ' size selects the ANSI one.
                If MaterialSize.IndexOf("mm") >= 0 Then
                    If IsPipeMSTInDatabase("Steel - RENVEVIA Customary", MaterialSize, MaterialType) Then
                        Material = "Steel - RENVEVIA Customary"
                    End If
                Else
                    If IsPipeMSTInDatabase("Steel - ANSI", MaterialSize, MaterialType) Then
                        Material = "Steel - ANSI"
                    End If
                End If
            Case "Copper Pipe"
                If IsPipeMSTInDatabase("Copper Pipe - ASTM", MaterialSize, MaterialType) Then
                    Material = "Copper Pipe - ASTM"
                End If
            Case "Copper Tubing"
                If IsPipeMSTInDatabase("Copper Tubing - ASTM", MaterialSize, MaterialType) Then
                    Material = "Copper Tubing - ASTM"
                End If
            Case "Ductile Iron"
                If IsPipeMSTInDatabase("Ductile Iron - ANSI", MaterialSize, MaterialType) Then
                    Material = "Ductile Iron - ANSI"
                End If
            Case "HDPE"
                If IsPipeMSTInDatabase("HDPE - RENVEVIA Customary", MaterialSize, MaterialType) Then
                    Material = "HDPE - RENVEVIA Customary"
                End If
            Case "PVC"
                If IsPipeMSTInDatabase("PVC - ASTM", MaterialSize, MaterialType) Then
                    Material = "PVC - ASTM"
                End If
            Case "PVDF"
                If IsPipeMSTInDatabase("PVDF - RENVEVIA Customary", MaterialSize, MaterialType) Then
                    Material = "PVDF - RENVEVIA Customary"
                End If
            Case "Stainless Steel"
                ' MaterialType must not be empty here. The S suffix is added before the lookup and
                ' stays on MaterialType even when the lookup fails.
                If ToUpperAFT(MaterialType.Substring(MaterialType.Length - 1)) <> "S" Then
                    MaterialType = MaterialType & "S"
                End If
                If IsPipeMSTInDatabase("Stainless Steel - ANSI", MaterialSize, MaterialType) Then
                    Material = "Stainless Steel - ANSI"
                End If

            Case "Stainless Tubing"
                If IsPipeMSTInDatabase("Stainless Tubing - RENVEVIA Customary", MaterialSize, MaterialType) Then
                    Material = "Stainless Tubing - RENVEVIA Customary"
                End If
            Case "Steel Ducts"
                If IsPipeMSTInDatabase("Rectangular Duct - RENVEVIA Customary", MaterialSize, MaterialType) Then
                    Material = "Rectangular Duct - RENVEVIA Customary"
                End If
        End Select

    End Sub

    Friend Function IsPipeMSTInDatabase(ByRef Material As String, ByRef Size As String, ByRef MaterialType As String) As Boolean
        'Purpose: This function checks to see if the given pipe material combination is in the database
        '         and returns the result True or False

        Dim matnameIndex, matsizeIndex, mattypeIndex As Integer

        GetPipeMST(Material, Size, MaterialType, matnameIndex, matsizeIndex, mattypeIndex)

        ' TypeIndex is nonzero only when the name and size were also found.
        If mattypeIndex > 0 Then
            IsPipeMSTInDatabase = True
        Else
            IsPipeMSTInDatabase = False
        End If

    End Function

    ''' <summary>
    ''' Piecewise linear in LocalAngle and continuous at every break: -0.12 at -10, 0 at 0, 0.24 at
    ''' 20, 0.33 from 30 to 40, then falling to 0 at 90 and negative beyond. Below -10 the slope is
    ''' 0.02, so -20 gives -0.32.
    ''' </summary>
    Friend Function GetSlurryDeltaD(ByRef LocalAngle As Single) As Single
        'Purpose: Get the slurry delta d as a function of the angle change
        'Inputs:  LocalAngle
        'Outputs: GetSlurryDeltaD
        'Calls:   (none)
        'Called by: UpdateJunctionCoord

        If (LocalAngle = 0) Then
            GetSlurryDeltaD = 0
        ElseIf (LocalAngle < -10) Then
            GetSlurryDeltaD = CSng(-0.12 + 0.02 * (LocalAngle - (-10)))
        ElseIf (LocalAngle <= 20) Then
            GetSlurryDeltaD = CSng(0.24 + 0.012 * (LocalAngle - 20))
        ElseIf (LocalAngle <= 30) Then
            GetSlurryDeltaD = CSng(0.33 + 0.009000000000000003 * (LocalAngle - 30))
        ElseIf (LocalAngle <= 40) Then
            GetSlurryDeltaD = 0.33
        Else
            GetSlurryDeltaD = CSng(0 + -0.0066 * (LocalAngle - 90))
        End If

    End Function

    ''' <summary>
    ''' For positive angles the denominator 1 - 0.6366 × LocalAngle reaches 0 near 1.571, where the
    ''' result is unbounded. Negative angles keep the denominator above 1. Example: 1 gives ≈ 0.192
    ''' and -1 gives ≈ -0.782.
    ''' </summary>
    Friend Function GetSlurryDeltaD_4CM(ByVal LocalAngle As Single) As Single
        'Purpose: Get the slurry delta d as a function of the angle change
        'Inputs:  LocalAngle - angle in degrees that the pipe is turning
        'Outputs: angle adjust in feet
        'Calls:   (none)
        'Called by: UpdateJunctionCoord

        If LocalAngle > 0 Then
            GetSlurryDeltaD_4CM = CSng(0.75 * LocalAngle - 0.5 * (0.6366 * LocalAngle) ^ 2 / (1 - 0.6366 * LocalAngle))
        ElseIf LocalAngle < 0 Then
            GetSlurryDeltaD_4CM = CSng(0.75 * LocalAngle - 0.02 * (2.29 * LocalAngle) ^ 2 / (1 - 2.29 * LocalAngle))
        ElseIf LocalAngle = 0 Then
            GetSlurryDeltaD_4CM = 0
        End If

    End Function

    ''' <summary>
    ''' Always returns 1, and none of the arguments are read.
    ''' </summary>
    Friend Function GetSlurryFlowMultiplier(ByRef JctIndex As Integer, _
    ByRef PipeIndex As Integer, ByRef SlurryFlowType As Integer, _
    ByRef FlowType As Integer) As Single
        'Purpose: Retrieve the sor, vor, stock, or velocity multiplier for a slurry
        '         parameter output as a function of the junction equation multiplier
        ' This function is currently disabled !!!
        'Inputs:  JctIndex
        '         PipeIndex
        '         SlurryFlowType
        '         FlowType
        'Outputs: GetSlurryFlowMultiplier
        'Calls:   (none)
        'Called by: DisplayJunctionTable

        GetSlurryFlowMultiplier = 1
    End Function

    Friend Function NumPipesWithCostSelected() As Integer
        'PURPOSE: Returns the number of pipes with costing turned on
        'Called by CostingOrOptimizeSelected.
        'Modifies: nothing

        'Return 0 if costing turned off
        If FORMMDI.costcalcMode = costcalcmodeEnum.costcalcDoNotCalc Then
            NumPipesWithCostSelected = 0
            Exit Function
        End If

        'Loop through pipes
        Dim pIndex As Integer
        Dim returnVal As Integer
        Dim LocalpipeObj As Pipe_Cls
        Dim TotalPipes As Integer
        returnVal = 0
        TotalPipes = MaxPipeIndex
        For pIndex = 1 To TotalPipes
            LocalpipeObj = PipeObj(pIndex)

            'If costing not required for the pipe, check next pipe
            If Not LocalpipeObj.OptimizeFlag < 2 Then
                returnVal = returnVal + 1
            End If

            LocalpipeObj = Nothing
        Next pIndex

        NumPipesWithCostSelected = returnVal
    End Function

    Friend Sub FillPipeCostInfo(ByRef LocalList As RENVEVIAListBox, ByRef LocalPipeObj As Pipe_Cls)
        'Purpose: Fill the list with the cost libraries, cost multipliers and service duration of a pipe

        If EXE_Mode = True Then On Error GoTo ErrorHandler


        LocalList.BindStart()

        If IsAutomatedSizingUsedAny() Then
            ' With automated sizing and a non-monetary objective only one notice line is shown.
            ' BindEnd runs before leaving, so the bind opened above is closed.
            If Not OptimizationData.ObjectiveCategory = optobjCategoryEnum.optobjCatMonetary Then
                LocalList.RENVEVIAListAdd("***** Engineering Parameters Calculated Internally *****", -1)
                LocalList.BindEnd()
                LocalList.SelectedIndex = -1
                Exit Sub
            End If
        End If


        Dim LocalDigits As String
        Dim LocalPct As String
        Dim LocalBoolean As Boolean
        Dim CostIndex As Integer
        Dim i As Integer
        With LocalPipeObj

            'Add Cost Libraries
            LocalList.RENVEVIAListAdd("=== COST LIBRARIES USED ===", -1)

            'Check if we are using job scope libraries instead of the pipe's libraries
            LocalBoolean = True
            If IsAutomatedSizingUsedAny() Then
                If .OptimizeFlag > 0 Then
                    ' OptimizeFlag 1, or 3 and above, take their libraries from the size group.
                    ' Flag 2 keeps the pipe's own list.
                    If .OptimizeFlag = 1 Or .OptimizeFlag >= 3 Then
                        LocalBoolean = False
                        LocalList.RENVEVIAListAdd("Libraries defined by Common Size Group", -1)
                    End If
                End If
            End If

            'If we are using the pipe's libraries...
            If LocalBoolean Then
                If .IsAllCostDBsSelected() Then
                    LocalList.RENVEVIAListAdd("All connected cost libraries", -1)
                Else
                    For CostIndex = 1 To .NumCostDBsUsed
                        ' GetDBIndex 0 marks a library that is not connected. A connected library
                        ' is also checked for field 12.
                        i = GetDBIndex(.CostDBDesc(CostIndex))
                        If i > 0 Then
                            If DatabaseObj(i).IsDBFieldConnected(12) Then
                                LocalList.RENVEVIAListAdd("#" & ToSTR(CostIndex) & " - " & .CostDBDesc(CostIndex), -1)
                            Else
                                LocalList.RENVEVIAListAdd("#" & ToSTR(CostIndex) & " - " & .CostDBDesc(CostIndex) & " (field disconnected)", -1)
                            End If
                        Else
                            LocalList.RENVEVIAListAdd("#" & ToSTR(CostIndex) & " - " & .CostDBDesc(CostIndex) & " (disconnected)", -1)
                        End If
                    Next CostIndex
                End If
            End If

            'Decide how to format cost multiplier text
            If .CostMultUnits = "Percent" Then
                ' Percent multipliers print with one decimal and a % sign, e.g. 12.5 %. Other
                ' multipliers print with up to three decimals, e.g. 1.25.
                LocalDigits = "###.#"
                LocalPct = " %"
            Else
                LocalDigits = "0.###"
                LocalPct = ""
            End If


            'Add Cost Multipliers
            LocalList.RENVEVIAListAdd("", -1)
            LocalList.RENVEVIAListAdd("=== COST MULTIPLIERS APPLIED ===", -1)
            LocalList.RENVEVIAListAdd(GetObjectiveCostTypeName(optobjCostTypeEnum.optobjCostTypeMaterial, False) & _
                                 ControlChars.Tab & .GetCostMult(optobjCostTypeEnum.optobjCostTypeMaterial).ToString(LocalDigits) & LocalPct, -1)
            LocalList.RENVEVIAListAdd(GetObjectiveCostTypeName(optobjCostTypeEnum.optobjCostTypeInstallation, False) & _
                                 ControlChars.Tab & .GetCostMult(optobjCostTypeEnum.optobjCostTypeInstallation).ToString(LocalDigits) & LocalPct, -1)
            LocalList.RENVEVIAListAdd(GetObjectiveCostTypeName(optobjCostTypeEnum.optobjCostTypeMaintenance, False) & _
                                 ControlChars.Tab & .GetCostMult(optobjCostTypeEnum.optobjCostTypeMaintenance).ToString(LocalDigits) & LocalPct, -1)
            ' Cost multiplier index 0 is the fittings/losses multiplier.
            LocalList.RENVEVIAListAdd("Fittings/Losses" & ControlChars.Tab & _
                                 .GetCostMult(0).ToString(LocalDigits) & LocalPct, -1)


            'Add Service Duration
            LocalList.RENVEVIAListAdd("", -1)
            LocalList.RENVEVIAListAdd("=== SERVICE DURATION ===", -1)
            ' -9999 marks an unset service start or end, which prints None.
            If .ServiceStart <> -9999 Then
                LocalList.RENVEVIAListAdd("Start" & ControlChars.Tab & ToSTR(.ServiceStart) & " " & .ServiceUnits, -1)
            Else
                LocalList.RENVEVIAListAdd("Start" & ControlChars.Tab & "None", -1)
            End If
            If .ServiceEnd <> -9999 Then
                LocalList.RENVEVIAListAdd("End" & ControlChars.Tab & ToSTR(.ServiceEnd) & " " & .ServiceUnits, -1)
            Else
                LocalList.RENVEVIAListAdd("End" & ControlChars.Tab & "None", -1)
            End If
        End With

        LocalList.BindEnd()
        Exit Sub

ErrorHandler:
        WriteLog()
        Return

    End Sub


    ''' <summary>
    ''' True only when at least one pipe exists and every pipe is Defined. The loop stops at the
    ''' first undefined pipe.
    ''' </summary>
    Friend Function PipesAreDefined() As Boolean

        Dim pipeIndex As Integer

        If MaxPipeIndex = 0 Then
            PipesAreDefined = False
        Else
            PipesAreDefined = True

            For pipeIndex = 1 To MaxPipeIndex
                If Not PipeObj(pipeIndex).Defined Then
                    PipesAreDefined = False
                    Exit For
                End If
            Next pipeIndex

        End If

    End Function

    ''' <summary>
    ''' Unlisted parameters share eventparamNone with start time and trigger flow.
    ''' </summary>
    Friend Function EventParameterType(ByRef Parameter As Integer) As Integer
        'Purpose: This function takes in a parameter number (enumerated in eventparameterEnum)
        '         and returns the parameter's type of data.
        'Inputs:  Parameter            eventparameterTypeEnum

        'Called by: TREE_Events_AfterCheck

        Dim localparamtype As Integer

        '===================================================================================
        Select Case Parameter
            Case eventparamEnum.eventparamStartTime, eventparamEnum.eventparamTriggerFlow
                localparamtype = eventparamTypeEnum.eventparamNone

            Case eventparamEnum.eventparamEndTime, eventparamEnum.eventparamEndValue, eventparamEnum.eventparamStartValue, eventparamEnum.eventparamTriggerPressure, eventparamEnum.eventparamWaveDistance, eventparamEnum.eventparamWaveStart, eventparamEnum.eventparamWaveEnd
                localparamtype = eventparamTypeEnum.eventparamString

            Case eventparamEnum.eventparamTriggerTime, eventparamEnum.eventparamTotalFlow, eventparamEnum.eventparamTotalPerFlow, eventparamEnum.eventparamTotalPerPressure, eventparamEnum.eventparamTotalPerTime, eventparamEnum.eventparamTotalPressure, eventparamEnum.eventparamTotalTime, eventparamEnum.eventparamTriggerQuantity, eventparamEnum.eventparamTriggerPreviousTime, eventparamEnum.eventparamTriggerPreviousQuantity, eventparamEnum.eventparamEndEventTime

                localparamtype = eventparamTypeEnum.eventparamNumber

            Case eventparamEnum.eventparamRampStartTime, eventparamEnum.eventparamRampEndTime, eventparamEnum.eventparamRampStartValue, eventparamEnum.eventparamRampEndValue

                localparamtype = 2

            Case eventparamEnum.eventparamTotalStartIndex, eventparamEnum.eventparamTotalStopIndex, eventparamEnum.eventparamTriggerPreviousActionIndex

                localparamtype = eventparamTypeEnum.eventparamIntList

            Case eventparamEnum.eventparamCompareCondition, eventparamEnum.eventparamCompareWhen, eventparamEnum.eventparamCompareEnabled, eventparamEnum.eventparamTriggerBoolean

                localparamtype = eventparamTypeEnum.eventparamInteger

            Case eventparamEnum.eventparamUseNow, eventparamEnum.eventparamCalculateStartPressure, eventparamEnum.eventparamCalculateStartFlowrate

                localparamtype = eventparamTypeEnum.eventparamNumber

            Case Else
                localparamtype = eventparamTypeEnum.eventparamNone
        End Select

        '===================================================================================

        EventParameterType = localparamtype
    End Function


#Region " nominal pipes DATABASE "


    Private Sub ConvertAddLossData()
        'PURPOSE: Setup the AddLoss object of contraction/expansion pipes

    End Sub
#End Region

    ''' <summary>
    ''' Item data is the 1-based index into PipeMaterialList. The optional (User Specified) and
    ''' (None) rows carry -1 and come first.
    ''' </summary>
    Friend Sub LoadPipeMaterialsIntoList(ByRef Combo1 As RENVEVIAComboBox, Optional ByRef ShowUnspecified As Boolean = False, Optional ByRef ShowOnlyCylindrical As Boolean = False, Optional ByVal ShowNone As Boolean = False)
        'Modifies: the value for cmbConnectID (connecting pipe number),
        '          PipeMatName and the materials structure
        '          IF pipe is in the materials database
        'Calls  : DBIndex

        Dim MaterialIndex As Integer
        Dim MatListTotal As Integer

        If EXE_Mode Then On Error GoTo ErrorHandler

        With Combo1

            'Bind the list box to the MatColl property
            .BindStart()


            'Add "User Specified" to the list
            If ShowUnspecified Then
                .RENVEVIAListAdd("(User Specified)", -1)
            End If

            If ShowNone Then
                .RENVEVIAListAdd("(" & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "None", "", "", "", "", "", "") & ")", -1)
            End If

            'Add materials to the list
            MatListTotal = NumberOfPipeMaterials
            For MaterialIndex = 1 To MatListTotal
                ' A material is listed when it is cylindrical or when the cylindrical filter is
                ' off.
                If PipeMaterialList(MaterialIndex).Geometry = nomGeometryEnum.nomGeomCylinder Or Not ShowOnlyCylindrical Then
                    .RENVEVIAListAdd(PipeMaterialList(MaterialIndex).Name, MaterialIndex)
                End If
            Next MaterialIndex
            .BindEnd()

        End With

        Exit Sub

ErrorHandler:
        WriteLog()
        Exit Sub

    End Sub

    ''' <summary>
    ''' Same as the RENVEVIAComboBox overload, with the material name also passed as the second
    ''' value.
    ''' </summary>
    Friend Sub LoadPipeMaterialsIntoList(ByRef Combo1 As UnitComboBox, Optional ByRef ShowUnspecified As Boolean = False, Optional ByRef ShowOnlyCylindrical As Boolean = False, Optional ByVal ShowNone As Boolean = False)
        'Modifies: the value for cmbConnectID (connecting pipe number),
        '          PipeMatName and the materials structure
        '          IF pipe is in the materials database
        'Calls  : DBIndex

        Dim MaterialIndex As Integer
        Dim MatListTotal As Integer
        If EXE_Mode Then On Error GoTo ErrorHandler

        With Combo1

            'Bind the list box to the MatColl property
            .BindStart()


            'Add "User Specified" to the list
            If ShowUnspecified Then
                .RENVEVIAListAdd("(User Specified)", "(User Specified)", -1)
            End If

            If ShowNone Then
                .RENVEVIAListAdd("(" & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "None", "", "", "", "", "", "") & ")", "(" & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "None", "", "", "", "", "", "") & ")", -1)
            End If

            'Add materials to the list
            MatListTotal = NumberOfPipeMaterials
            For MaterialIndex = 1 To MatListTotal
                If PipeMaterialList(MaterialIndex).Geometry = nomGeometryEnum.nomGeomCylinder Or Not ShowOnlyCylindrical Then
                    .RENVEVIAListAdd(PipeMaterialList(MaterialIndex).Name, PipeMaterialList(MaterialIndex).Name, MaterialIndex)
                End If
            Next MaterialIndex
            .BindEnd()

        End With
        Exit Sub

ErrorHandler:
        WriteLog()
        Exit Sub

    End Sub

    ''' <summary>
    ''' An index outside 0 to 2 returns Nothing.
    ''' </summary>
    Friend Function GetInsulationPropertyText(ByRef propIndex As Integer, Optional ByRef ShortForm As Boolean = False) As String
        'Purpose: Gets the property name for the specified property index.
        'Inputs:  propIndex -- see particular combobox for value for particular index
        '         ShortForm -- if the short form is desired

        'Thermal Conductivity    k   Btu / hr-ft-C
        'Density                 rho lbm / ft3
        'Specific Heat           Cp  Btu / lbm   Cp = 1.0 usually


        Select Case ShortForm
            Case False
                Select Case propIndex
                    Case 0
                        GetInsulationPropertyText = "Density"
                    Case 1
                        GetInsulationPropertyText = "Thermal Conductivity"
                    Case 2
                        GetInsulationPropertyText = "Specific Heat"
                End Select

            Case True
                Select Case propIndex
                    Case 0
                        GetInsulationPropertyText = "Rho"
                    Case 1
                        GetInsulationPropertyText = "k"
                    Case 2
                        GetInsulationPropertyText = "Cp"
                End Select
        End Select
    End Function

    ''' <summary>
    ''' Returns vbTrue (-1) or vbFalse (0) as an Integer. PipeIndex is an Object and is used
    ''' late-bound.
    ''' </summary>
    Friend Function AddnlLossExist(ByRef PipeIndex As Object) As Integer
        ' Check if losses exist
        If PipeObj(PipeIndex).PipeLossString = "" Then
            AddnlLossExist = vbFalse
        Else
            AddnlLossExist = vbTrue
        End If
    End Function

    ''' <summary>
    ''' Builds M, S and T followed by 1-based indexes, e.g. M3S2T5. An unknown size stops at M3, an
    ''' unknown type at M3S2, and an unknown material gives None.
    ''' </summary>
    Friend Function BuildMSTString(ByRef MatName As String, ByRef MatSize As String, ByRef MatType As String) As String
        'Purpose:  Take the Material, Name, and Type and return the MST structure pointer line
        'Inputs:   MatName
        '          MatSize
        '          MatType
        'Outputs:  BuildMSTString
        'Calls:    GetMatNameIndex
        'Called By:  FileWrite

        Dim localString As String
        Dim tempInteger As Integer
        If EXE_Mode Then On Error GoTo ErrorHandler


        tempInteger = GetMatNameIndex(MatName)

        If tempInteger = 0 Then
            BuildMSTString = "None"
            Exit Function
        Else
            localString = "M" & ToSTR(tempInteger)

            With PipeMaterialList(tempInteger)
                tempInteger = .GetSizeIndex(MatSize)
                If tempInteger > 0 Then
                    localString = localString & "S" & ToSTR(tempInteger)

                    With .PipeSize(tempInteger)
                        tempInteger = .GetTypeIndex(MatType)
                        If tempInteger > 0 Then
                            localString = localString & "T" & ToSTR(tempInteger)
                        End If
                    End With
                End If
            End With
            BuildMSTString = localString
        End If

        Exit Function

ErrorHandler:
        WriteLog()
        Exit Function

    End Function


    ''' <summary>
    ''' Angle 0 or 180 selects the abrupt formulas; any other angle selects the conical ones.
    ''' Options 2 and 3 pass the inverse ratio and return 0 when AreaRatio is 0 or below. Any
    ''' opt_value outside 1 to 4 also returns 0. Example: option 3 with AreaRatio 0.25 passes 4.
    ''' </summary>
    Friend Function Calc_PipeAreaChange_K(ByVal opt_value As Integer, ByVal Angle As Integer, ByVal AreaRatio As Single) As Single
        Dim LocalAngle As Single
        ' =====================================================================
        LocalAngle = Angle

        If Angle = 0 Or Angle = 180 Then

            Select Case opt_value
                ' 1. CONTRACTION
                Case 1 '-- K- area (via Junct com dlg)
                    Calc_PipeAreaChange_K = K_Contraction_Abrupt((AreaRatio))
                    ' K2- If the inverse is used, use C_c as the AreaRatio
                    ' -- for whenDensity =-7 or flowrate = -8, you already use
                    ' the inverse of the area ratio
                Case 2 '--(via junct com dlg)
                    If AreaRatio > 0 Then Calc_PipeAreaChange_K = K_Expansion_Abrupt((1 / AreaRatio))

                    ' 2. EXPANSION
                Case 3
                    If AreaRatio > 0 Then Calc_PipeAreaChange_K = K_Contraction_Abrupt((1 / AreaRatio))
                Case 4 ' K- area
                    Calc_PipeAreaChange_K = K_Expansion_Abrupt((AreaRatio))

            End Select
        Else 'LocalAngle <> 180 Then
            ' 1. CONTRACTION
            Select Case opt_value
                ' K1 - K- area (via Junct com dlg)
                Case 1
                    Calc_PipeAreaChange_K = K_Contraction_Conical((AreaRatio), LocalAngle)
                    ' K2- If the inverse is used, use C_c as the AreaRatio -- for whenDensity
                    '   =-7 or flowrate = -8, you already use the inverse of the area ratio
                Case 2
                    If AreaRatio > 0 Then
                        Calc_PipeAreaChange_K = K_Expansion_Conical((1 / AreaRatio), LocalAngle)
                    End If

                    ' 2. EXPANSION
                Case 3
                    If AreaRatio > 0 Then
                        Calc_PipeAreaChange_K = K_Contraction_Conical((1 / AreaRatio), LocalAngle)
                    End If
                Case 4 ' K - area
                    Calc_PipeAreaChange_K = K_Expansion_Conical((AreaRatio), LocalAngle)
            End Select
        End If
    End Function

    '*******************************************************************
    Public Sub FindMaxMinDia()
        'Purpose: Find the largest and smallest pipe diameters in the model
        'Called by: GridTable_Lib.CreateGridDataTable

        Dim thisDia As Single
        Dim thisUnits As String
        Dim i As Integer

        ' These values let the first pipe with diameter units set both limits. With no such pipe
        ' they stay at ±9999999. Diameters are compared in feet.
        WorkspacePref.MaxDiameter = -9999999
        WorkspacePref.MinDiameter = 9999999

        For i = 1 To MaxPipeIndex
            If UnitsExist(PipeObj(i).IDUnits) Then
                thisDia = Convert_To_Feet(PipeObj(i).IDUnits) * PipeObj(i).ID
                If thisDia > WorkspacePref.mvarMaxDiameter Then
                    WorkspacePref.MaxDiameter = thisDia
                End If
                If thisDia < WorkspacePref.mvarMinDiameter Then
                    WorkspacePref.MinDiameter = thisDia
                End If
            End If
        Next i

        WorkspacePref.MaxMinDiaDirty = False
    End Sub

    Friend Sub FindClosestPipeStation(ByRef PipeIndex As Integer, ByRef UserLengthFt As Single, ByRef PipeStation As Integer, ByRef StationLengthFt As Single)
        'Inputs:
        '         PipeIndex
        '         UserLengthFt
        'Outputs: PipeStation
        '         StationLengthFt

    End Sub

    ''' <summary>
    ''' CurrentIndex is a PipeObj index, not a pipe number. Its sign picks the direction and its
    ''' magnitude the starting pipe. The result is the index of the pipe with the next higher (or
    ''' lower) number, wrapping to the lowest (or highest) numbered pipe at the end. A single pipe
    ''' returns itself.
    ''' </summary>
    Public Function FindNextPipe(ByVal CurrentIndex As Integer) As Integer
        ' If CurrentIndex < 0, then return the index of the pipe with the lowest number in the model.
        ' If CurrentIndex > 0, then get the index for the pipe with the next lowest higher number.
        Dim pIndex As Integer
        Dim TestNumber As Integer
        Dim ReturnValue As Integer

        If CurrentIndex > 0 Then
            'Going to the next higher number
            TestNumber = 99999
            'Find next highest number
            For pIndex = 1 To MaxPipeIndex
                If PipeObj(pIndex).Number > PipeObj(CurrentIndex).Number And PipeObj(pIndex).Number <= TestNumber Then
                    ' An exact next number returns at once. Otherwise the smallest higher number
                    ' seen so far is kept.
                    If PipeObj(pIndex).Number = PipeObj(CurrentIndex).Number + 1 Then
                        Return pIndex
                    Else
                        TestNumber = PipeObj(pIndex).Number
                        ReturnValue = pIndex
                    End If
                End If
            Next pIndex
            ' TestNumber still at 99999 means no higher number exists. The search then wraps to
            ' the lowest numbered pipe and returns at once on pipe number 1.
            If TestNumber < 99999 Then
                Return ReturnValue
            End If
            'If current pipe is the highest numbered pipe, find the pipe with the lowest number.
            For pIndex = 1 To MaxPipeIndex
                If PipeObj(pIndex).Number < TestNumber Then
                    If PipeObj(pIndex).Number = 1 Then
                        Return (pIndex)
                    Else
                        TestNumber = PipeObj(pIndex).Number
                        ReturnValue = pIndex
                    End If
                End If
            Next pIndex
            Return (ReturnValue)

        Else ' Going to the next lower number
            ' 0 means none found, so only positive pipe numbers are found by this downward search.
            TestNumber = 0
            'Find next lowest number
            For pIndex = 1 To MaxPipeIndex
                If PipeObj(pIndex).Number < PipeObj(-CurrentIndex).Number And PipeObj(pIndex).Number > TestNumber Then
                    If PipeObj(pIndex).Number = PipeObj(-CurrentIndex).Number - 1 Then
                        Return (pIndex)
                    Else
                        TestNumber = PipeObj(pIndex).Number
                        ReturnValue = pIndex
                    End If
                End If
            Next pIndex
            If TestNumber > 0 Then
                Return (ReturnValue)
            End If
            ' No lower number exists, so the search wraps to the highest numbered pipe.
            For pIndex = 1 To MaxPipeIndex
                If PipeObj(pIndex).Number > TestNumber Then
                    TestNumber = PipeObj(pIndex).Number
                    ReturnValue = pIndex
                End If
            Next pIndex
            Return (ReturnValue)
        End If

    End Function
    '************************************************************************
    Public Function GetAngleInStr(ByVal InString As String) As Integer
        'Get the pipe's angle in a junction's AddLoss string.
        'This function was copied from GetARInStr

        Dim AngleString As String
        Dim i As Integer
        ' -------------------------------------------------------
        If String.IsNullOrEmpty(InString) Then
            Return 0
        End If

        i = InString.IndexOf("Angle=")
        If i = -1 Then
            ' A null or empty string gives 0 above, but a string without Angle= gives 180.
            ' Calc_PipeAreaChange_K treats 180 as abrupt, the same as 0.
            Return 180
        Else
            'Remove "Angle="
            InString = InString.Substring(i + Len("Angle=")).Trim

            'Now read up to end of string or space
            i = InString.IndexOf(" ")
            If i = -1 Then
                i = InString.IndexOf(ControlChars.Tab)
            End If
            If i = -1 Then
                i = InString.Length
            End If
            ' The value runs to the first space, else the first tab, else the end. Example:
            ' "AR=0.5 Angle=30 X" gives 30.
            AngleString = InString.Substring(0, i).Trim
            Dim passColorValue As Boolean = False
            Return (CInteger(AngleString, passColorValue))
        End If
    End Function

    '************************************************************************************
    Public Function GetARInStr(ByVal InString As String) As Single
        'Get the pipe's area ratio in a junction's AddLoss string.

        Dim ARString As String
        Dim i As Integer
        ' --------------------------------------------------------
        If String.IsNullOrEmpty(InString) Then
            Return 0.0#
        End If

        i = InString.IndexOf("AR=")

        'Remove "AR="
        InString = InString.Substring(i + Len("AR=")).Trim

        'Now read up to end of string or space
        i = InString.IndexOf(" ")
        If i = -1 Then
            i = InString.IndexOf(ControlChars.Tab)
        End If
        If i = -1 Then
            i = InString.Length
        End If
        ' Uses the same token rule as GetAngleInStr. Example: "AR=0.5 Angle=30" gives 0.5.
        ARString = InString.Substring(0, i).Trim
        Dim passColorValue As Boolean = False
        Dim passDecimalValue As Boolean = False
        Return (CSingle(ARString, passColorValue, passDecimalValue))
    End Function

    ''' <summary>
    ''' Returns the line width for drawing a pipe, never below 1. An explicit PipeThickness of 0 or
    ''' more wins. Otherwise the width is constant, scaled across the model's diameter range, or
    ''' mapped through DiaThickValues.
    ''' </summary>
    Public Function GetPipeThickness(ByVal pipeindex As Pipe_Cls) As Integer
        'Purpose: Returns the line thickness used to draw the pipe

        Dim thickness As Integer
        Dim D1, D2 As Single
        With pipeindex

            If EXE_Mode Then On Error GoTo ErrorHandler

            If .PipeThickness >= 0 Then
                GetPipeThickness = .PipeThickness
                Exit Function
            End If

            If WorkspacePref.VaryThickness = valuestateEnum.valuestateConstant Or .IDUnits = "None" Then
                'If thickness is not varied, use the general thickness
                thickness = WorkspacePref.PipeLineThickness
                If thickness < 1 Then thickness = 1
                GetPipeThickness = thickness
                Exit Function
            ElseIf WorkspacePref.VaryThickness = valuestateEnum.valuestateByDiafeet Then
                ' In diameter-range mode D1 is the diameter step per width unit. Example:
                ' diameters 0.5 to 2.5 ft with PipeLineThickness 4 give D1 0.5, so a 1.6 ft pipe
                ' gets Int(2.2) + 1 = 3.
                D1 = (WorkspacePref.MaxDiameter - WorkspacePref.MinDiameter) / WorkspacePref.PipeLineThickness
                D2 = WorkspacePref.MinDiameter
            Else
                ' Row 1 of DiaThickValues holds two diameters and row 2 two widths, and D1 is
                ' diameter per width. Example: 1 to 3 ft over widths 2 to 6 gives D1 0.5, so a 2
                ' ft pipe gets Int(2) + 1 = 3.
                D1 = (WorkspacePref.DiaThickValues(1, 2) - WorkspacePref.DiaThickValues(1, 1)) / (WorkspacePref.DiaThickValues(2, 2) - WorkspacePref.DiaThickValues(2, 1))
                D2 = WorkspacePref.DiaThickValues(1, 1)
            End If

            'Get the pipe's real diameter
            If D1 <= 0 Then
                'If we have divided by 0 then make the group constant
                thickness = WorkspacePref.PipeLineThickness
                ' Equal maximum and minimum diameters give D1 0. The ±9999999 left by
                ' FindMaxMinDia when no pipe has units give a negative D1. Both cases use the
                ' constant width.
                If thickness < 1 Then thickness = 1
                GetPipeThickness = thickness
                Exit Function
            End If

            'Set thickness with the diameter
            thickness = CInt(Int((CSng(.IDFeet(diaChangeEnum.diaInput)) - D2) / D1) + 1)
            If WorkspacePref.VaryThickness = valuestateEnum.valuestateByDiafeet Then
                If thickness <= 0 Then thickness = 1
                If thickness > WorkspacePref.PipeLineThickness Then thickness = WorkspacePref.PipeLineThickness
            Else ' by diameter units
                If thickness < WorkspacePref.DiaThickValues(2, 1) Then thickness = CInt(WorkspacePref.DiaThickValues(2, 1))
                If thickness > WorkspacePref.DiaThickValues(2, 2) Then thickness = CInt(WorkspacePref.DiaThickValues(2, 2))
            End If
            thickness = CInt(thickness)

            If thickness < 1 Then thickness = 1

            GetPipeThickness = thickness

        End With

        Exit Function
ErrorHandler:
        WriteLog()
        Exit Function

    End Function

    ''' <summary>
    ''' The quantity is the text after the last tab of the trimmed item name. Example:
    ''' "Elbow&lt;Tab&gt;90&lt;Tab&gt;2" gives 2. No tab, a tab at position 1, a negative Index or
    ''' an empty name all give 0.
    ''' </summary>
    Public Function GetQuantity(ByRef List1 As RENVEVIAListBox, ByVal Index As Integer) As Integer
        ' Returns the quantity of a fitting at the specified index in an RENVEVIAListBox.
        Dim holdstring As String
        Dim TempStr As String
        Dim pos As Integer
        Dim returnVal As Integer

        If Index >= 0 Then
            holdstring = List1.RENVEVIAList(Index).Name.Trim()

            If Not String.IsNullOrEmpty(holdstring) Then
                pos = holdstring.Length - 1
                While (holdstring.Substring(pos, 1) <> ControlChars.Tab) And pos <> 0
                    pos = pos - 1
                End While
                If pos > 1 Then
                    TempStr = holdstring.Substring(pos + 1).Trim
                    returnVal = CInteger(TempStr, False)
                Else
                    returnVal = 0 'No quantity if no tab was found except between + sign...
                End If
            End If
        End If

        Return returnVal
    End Function

    ''' <summary>
    ''' An unlisted index returns Nothing.
    ''' </summary>
    Public Function GetRoughText(ByRef Index As Integer) As String
        'Purpose: Returns the text
        'Called By: Many
        'Indexes are set in def.bas
        'Standard SAT solver only supports roughnesscorrEnum values of rough_Abs, rough_Rel,
        '  rough_Hyd, rough_Hwl, rough_Exp

        Select Case Index
            Case roughnesscorrEnum.rough_Abs
                GetRoughText = "Absolute Roughness"
            Case roughnesscorrEnum.rough_Rel
                GetRoughText = "Relative Roughness"
            Case roughnesscorrEnum.rough_Hyd
                GetRoughText = "Hydraulically Smooth"
            Case roughnesscorrEnum.rough_Hwl
                GetRoughText = "Hazen-Williams Factor"
            Case roughnesscorrEnum.rough_Exp
                GetRoughText = "Explicit Friction Factor"
            Case roughnesscorrEnum.rough_CrudeOilMIT
                GetRoughText = "MIT Equation - Crude Oil"
            Case roughnesscorrEnum.rough_Miller
                GetRoughText = "Miller Turbulent"
            Case roughnesscorrEnum.rough_Frictionless
                GetRoughText = "Frictionless"
            Case roughnesscorrEnum.rough_Weymouth
                GetRoughText = "Weymouth"
            Case roughnesscorrEnum.rough_Panhandle
                GetRoughText = "Panhandle"
        End Select

    End Function

    ''' <summary>
    ''' PulpType outside 0 to 7 leaves k unchanged. Types 0 to 7 match, by position, the eight
    ''' entries listed by LoadBHStockTextIntoCombo.
    ''' </summary>
    Public Sub GetStockCoeffBH(ByRef PulpType As Integer, ByRef k As Single)
        '   Set Fluid Coefficients
        Select Case PulpType
            Case 0 ' Pulp 10%
                k = 0.9
            Case 1 'Water
                k = 1
            Case 2 ' Coal Slurry 40%
                k = 0.9

            Case 3 ' Sand Slurry 40%
                k = 0.9

            Case 4 ' sand-water
                k = 1.42

            Case 5 ' Gravel Slurry 60%
                k = 0.9

            Case 6 ' defined fluid
                k = 1
            Case 7 ' water stock
                k = 1
        End Select
    End Sub

    ''' <summary>
    ''' PulpType outside 0 to 20 leaves all six outputs unchanged. Types 0 to 20 match, by position,
    ''' the 21 entries listed by LoadDuffyStockText.
    ''' </summary>
    Public Sub GetStockCoeffDuffy(ByRef PulpType As Integer, ByRef alpha As Single, ByRef BETA As Single, _
                            ByRef GAMMA As Single, ByRef k As Single, ByRef sigma As Single, ByRef KPrime As Single)

        'Set Fluid Coefficients
        Select Case PulpType
            Case 0 ' 5% Pulp (0% Consistency), 700 CSF
                k = 970
                alpha = 0.31
                BETA = 1.81
                GAMMA = -1.34
                KPrime = 0.24
                sigma = 1.5
            Case 1 ' 5% Pulp(0% Consistency), 500 CSF
                k = 970
                alpha = 0.31
                BETA = 1.81
                GAMMA = -1.34
                KPrime = 0.18
                sigma = 1.45
            Case 2 'Zero-point of 5% Pulp (0% Consistency) SC Drainage
                k = 1291
                alpha = 0.36
                BETA = 1.89
                GAMMA = -1.33
                KPrime = 0.3
                sigma = 1.2
            Case 3 'Zero-point of 5% Pulp (0% Consistency) SW Drainage
                k = 1291
                alpha = 0.36
                BETA = 1.89
                GAMMA = -1.33
                KPrime = 0.3
                sigma = 1.2
            Case 4 '5% Pulp (0% Consistency), 400 CSF
                k = 369
                alpha = 0.43
                BETA = 2.31
                GAMMA = -1.2
                KPrime = 0.18
                sigma = 1.8
            Case 5 'Zero-point of 3.5% Pulp (0% Consistency) Exp
                k = 1291
                alpha = 0.36
                BETA = 1.89
                GAMMA = -1.33
                KPrime = 0.3
                sigma = 1.2
            Case 6 ' 3.5% Pulp (0% Consistency)
                k = 236
                alpha = 0.27
                BETA = 1.78
                GAMMA = -1.08
                KPrime = 0.21
                sigma = 1.3
            Case 7 ' 3% Pulp(0% Consistency)
                k = 1036
                alpha = 0.31
                BETA = 1.81
                GAMMA = -1.34
                KPrime = 0.15
                sigma = 1.8
            Case 8 ' PAP 5% Pulp (4.5% Consistency)
                k = 1874
                alpha = 0.31
                BETA = 1.81
                GAMMA = -1.34
                KPrime = 0.23
                sigma = 1.8
            Case 9 ' BOARD 5% Pulp (4.5% Consistency)
                k = 1334
                alpha = 0.31
                BETA = 1.81
                GAMMA = -1.34
                KPrime = 0.23
                sigma = 1.65
            Case 10 ' BLEACH Board 5% Pulp (4.5% Consistency)
                k = 1246
                alpha = 0.31
                BETA = 1.81
                GAMMA = -1.34
                KPrime = 0.26
                sigma = 1.9
            Case 11 '7% Pulp (6.5% Consistency)
                k = 1301
                alpha = 0.31
                BETA = 1.81
                GAMMA = -1.34
                KPrime = 0.3
                sigma = 1.85
            Case 12 '7% Pulp (6.5% Consistency)
                k = 1301
                alpha = 0.31
                BETA = 1.81
                GAMMA = -1.34
                KPrime = 0.27
                sigma = 1.5
            Case 13
                k = 113
                alpha = 0.36
                BETA = 1.91
                GAMMA = -0.82
                KPrime = 1.22
                sigma = 1.4
            Case 14
                k = 143
                alpha = 0.18
                BETA = 2.34
                GAMMA = -1.09
                KPrime = 1.22
                sigma = 1.4
            Case 15
                k = 196
                alpha = 0.23
                BETA = 2.21
                GAMMA = -1.29
                KPrime = 1.22
                sigma = 1.4
            Case 16
                k = 87
                alpha = 0.32
                BETA = 2.19
                GAMMA = -1.16
                KPrime = 1.22
                sigma = 1.4
            Case 17
                k = 82
                alpha = 0.27
                BETA = 2.37
                GAMMA = -0.85
                KPrime = 1.22
                sigma = 1.4
            Case 18 '5% Pulp (4.5% Consistency) Fine White Blend
                k = 235
                alpha = 0.36
                BETA = 2.14
                GAMMA = -1.04
                KPrime = 0.26
                sigma = 1.6
            Case 19 '3% Pulp(0% Consistency) SC Drainage
                k = 646
                alpha = 0.36
                BETA = 1.89
                GAMMA = -1.33
                KPrime = 0.3
                sigma = 1.2
            Case 20 '3% Pulp(0% Consistency) SW Drainage
                k = 1438
                alpha = 0.36
                BETA = 1.89
                GAMMA = -1.33
                KPrime = 0.3
                sigma = 1.2
        End Select

    End Sub

    ''' <summary>
    ''' TrueDiameter stays -1, and TrueDiameterUnits unchanged, unless the pipe's material, size and
    ''' type are all in the database.
    ''' </summary>
    Public Sub GetTrueSize(ByRef PipeIndex As Integer, ByRef TrueDiameter As Single, ByRef TrueDiameterUnits As String)
        'Called by any cancel get new size
        'IndexDir1 - index of mat
        'IndexDir2 - index of size
        'IndexDir3 - index of type
        Dim matnameInd As Integer
        Dim matsizeInd As Integer
        Dim mattypeInd As Integer

        TrueDiameter = -1

        'Get the index for the pipe's material/name/type
        With PipeObj(PipeIndex)
            GetPipeMST(.Material, .Size, .MaterialType, matnameInd, matsizeInd, mattypeInd)
        End With
        ' GetPipeMST returns all zeros on any miss, so this one test covers all three indexes.
        If matnameInd = 0 Then
            Exit Sub
        End If

        'Get the true diameter
        ' Conversion needs to be made here since Pipe_cls directly does a conversion
        With PipeMaterialList(matnameInd).PipeSize(matsizeInd).PipeType(mattypeInd)
            TrueDiameter = .ID
            TrueDiameterUnits = .IDUnits
        End With

    End Sub

    ''' <summary>
    ''' Lists pipes by ascending pipe number as "number&lt;Tab&gt;name". Item data is the pipe
    ''' number when ItemDataTag is True, else the PipeObj index.
    ''' </summary>
    Friend Sub LoadPipesIntoList(ByRef LST_Pipes As RENVEVIAListBox, ByRef SelectWorkspace As Boolean, Optional ByRef ItemDataTag As Boolean = False, Optional ByRef AllTransientDataRequired As Boolean = False, Optional ByVal loadType As pipeListLoadType = pipeListLoadType.All)
        ' Stores all of the pipe numbers from currently defined pipes
        ' into a list, sorting the values in ascending order.

        If EXE_Mode Then On Error GoTo ErrorHandler

        Dim pIndex As Integer
        Dim PipeList() As Integer
        Dim ListIndex As Integer

        'Read the Pipe list box into a sort array
        If MaxPipeIndex > 0 Then
            ' PipeList is 1-based, and slot 0 is unused.
            ReDim PipeList(MaxPipeIndex)
            For pIndex = 1 To MaxPipeIndex
                PipeList(pIndex) = PipeObj(pIndex).Number
            Next pIndex
        End If

        'Sort the numbers numerically
        Sort_Integer_Array(PipeList, MaxPipeIndex)

        'Reset the pipe list box and assign the items sorted in ascending order
        With LST_Pipes
            .Visible = False
            .BindStart()


            For ListIndex = 1 To MaxPipeIndex
                pIndex = PipeIndexFromTag(PipeList(ListIndex))

                'Check if the pipe is to be added to the list
                If loadType = pipeListLoadType.All Or (loadType = pipeListLoadType.NormalPipes And Not PipeObj(pIndex).isJctConnector) Or (loadType = pipeListLoadType.JctConnectors And PipeObj(pIndex).isJctConnector) Then

                    'Check if it is required to have all transient output setup
                    If Not AllTransientDataRequired Or PipeObj(pIndex).TransientOutputType = transientOutputTypeEnum.transientOutputType_All Then

                        'Add pipe to the list
                        If ItemDataTag = True Then
                            .RENVEVIAListAdd(ToSTR(PipeList(ListIndex)) & ControlChars.Tab & PipeObj(pIndex).Name, PipeList(ListIndex))
                        Else
                            .RENVEVIAListAdd(ToSTR(PipeList(ListIndex)) & ControlChars.Tab & PipeObj(pIndex).Name, pIndex)
                        End If

                        'Select item in list if wanted
                        If SelectedObjs.NumSelectedPipes() > 0 And SelectWorkspace Then
                            ' IsPipeSelected returns CInt of a Boolean, -1 for True, so it is
                            ' compared with vbTrue.
                            If IsPipeSelected(pIndex) = vbTrue Then
                                ' The item just added is the last one, so Count - 1 is its index.
                                .SelectedIndex = .RENVEVIAList.Count - 1
                            End If
                        End If
                    End If
                End If
            Next ListIndex
            .BindEnd()
            .Visible = True

            'If the list has any items, highlight the first, this will cascade into
            'loading the data in its associated fields

            If MaxPipeIndex > 0 Then
                .SelectedIndex = 0
            End If
        End With

        Exit Sub

ErrorHandler:
        WriteLog()
        Exit Sub

    End Sub

    ''' <summary>
    ''' LayerID above 0 keeps only pipes in that layer, and -1 keeps all layers. Selected pipes are
    ''' checked rather than highlighted, and no row stays highlighted.
    ''' </summary>
    Friend Sub LoadPipesIntoList(ByRef LST_Pipes As RENVEVIACheckedListBox, ByRef SelectWorkspace As Boolean, Optional ByRef ItemDataTag As Boolean = False, Optional ByRef AllTransientDataRequired As Boolean = False, Optional ByVal loadType As pipeListLoadType = pipeListLoadType.All, Optional ByVal LayerID As Integer = -1)
        ' Stores all of the pipe numbers from currently defined pipes
        ' into a list, sorting the values in ascending order.

        If EXE_Mode Then On Error GoTo ErrorHandler

        Dim pIndex As Integer
        Dim PipeList() As Integer
        Dim ListIndex As Integer
        Dim pipeNum As Integer

        'Read the pipe numbers into a sort array
        If MaxPipeIndex > 0 Then
            ReDim PipeList(MaxPipeIndex)
            For pIndex = 1 To MaxPipeIndex
                PipeList(pIndex) = PipeObj(pIndex).Number
            Next pIndex
        End If

        'Sort the numbers numerically
        Sort_Integer_Array(PipeList, MaxPipeIndex)

        'Reset the pipe list box and assign the items sorted in ascending order
        With LST_Pipes
            .Visible = False
            .BindStart()
            For ListIndex = 1 To MaxPipeIndex
                pIndex = PipeIndexFromTag(PipeList(ListIndex))

                'Check if the pipe is to be added to the list
                If loadType = pipeListLoadType.All Or (loadType = pipeListLoadType.NormalPipes And Not PipeObj(pIndex).isJctConnector) Or (loadType = pipeListLoadType.JctConnectors And PipeObj(pIndex).isJctConnector) Then

                    'Check if we need to exclude lines not in the current layer
                    If LayerID > 0 Then
                        If Not PipeExistsInLayer(LayerID, PipeList(ListIndex)) Then
                            Continue For
                        End If
                    End If

                    'Check if it is required to have all transient output setup
                    If Not AllTransientDataRequired Or PipeObj(pIndex).TransientOutputType = transientOutputTypeEnum.transientOutputType_All Then

                        'Add pipe to the list
                        If ItemDataTag = True Then
                            .RENVEVIAListAdd(ToSTR(PipeList(ListIndex)) & ControlChars.Tab & PipeObj(pIndex).Name, PipeList(ListIndex))
                        Else
                            .RENVEVIAListAdd(ToSTR(PipeList(ListIndex)) & ControlChars.Tab & PipeObj(pIndex).Name, pIndex)
                        End If
                    End If
                End If
            Next ListIndex
            .BindEnd()

            'Select item in list if wanted
            If LST_Pipes.Items.Count > 0 Then
                If SelectWorkspace = True Then
                    For ListIndex = 1 To LST_Pipes.RENVEVIAList.Count
                        If SelectedObjs.NumSelectedPipes > 0 Then
                            ' Value holds a pipe number or a pipe index, depending on ItemDataTag.
                            ' Both branches pass an index to IsPipeSelected and find the row by
                            ' its stored value.
                            pipeNum = LST_Pipes.RENVEVIAList(ListIndex - 1).Value
                            If ItemDataTag = True Then
                                pIndex = PipeIndexFromTag(pipeNum)
                                If IsPipeSelected(pIndex) = vbTrue Then
                                    .SetItemChecked(.RENVEVIAListGetIndex(pipeNum), True)
                                End If
                            Else
                                If IsPipeSelected(pipeNum) = vbTrue Then
                                    .SetItemChecked(.RENVEVIAListGetIndex(pipeNum), True)
                                End If
                            End If
                        End If
                    Next ListIndex
                End If
            End If
            .Visible = True

        End With

        LST_Pipes.SelectedIndex = -1

        Exit Sub

ErrorHandler:
        WriteLog()
        Exit Sub

    End Sub
    ''' <summary>
    ''' Like LoadPipesIntoList, except pipes that fail the transient requirement stay in the list
    ''' with a * before the number.
    ''' </summary>
    Friend Sub LoadPipesIntoListDisabled(ByRef LST_Pipes As RENVEVIACheckedListBox, ByRef SelectWorkspace As Boolean, Optional ByRef ItemDataTag As Boolean = False, Optional ByRef AllTransientDataRequired As Boolean = False)
        ' Stores all of the pipe numbers from currently defined pipes
        ' into a list, sorting the values in ascending order.

        If EXE_Mode Then On Error GoTo ErrorHandler

        Dim pIndex As Integer
        Dim PipeList() As Integer
        Dim ListIndex As Integer
        Dim pipeNum As Integer

        'Read the Pipe list box into a sort array
        If MaxPipeIndex > 0 Then
            ReDim PipeList(MaxPipeIndex)

            For pIndex = 1 To MaxPipeIndex
                PipeList(pIndex) = PipeObj(pIndex).Number
            Next pIndex
        End If

        'Sort the numbers numerically
        Sort_Integer_Array(PipeList, MaxPipeIndex)


        'Reset the pipe list box and assign the items sorted in ascending order
        With LST_Pipes
            .Visible = False
            .BindStart()
            For ListIndex = 1 To MaxPipeIndex
                pIndex = PipeIndexFromTag(PipeList(ListIndex))

                'Check if it is required to have all transient output setup
                If Not AllTransientDataRequired Or PipeObj(pIndex).TransientOutputType = transientOutputTypeEnum.transientOutputType_All Then

                    'Add pipe to the list
                    If ItemDataTag = True Then
                        .RENVEVIAListAdd(ToSTR(PipeList(ListIndex)) & ControlChars.Tab & PipeObj(pIndex).Name, PipeList(ListIndex))
                    Else
                        .RENVEVIAListAdd(ToSTR(PipeList(ListIndex)) & ControlChars.Tab & PipeObj(pIndex).Name, pIndex)
                    End If
                Else
                    If ItemDataTag = True Then
                        .RENVEVIAListAdd("*" & PipeList(ListIndex).ToString & ControlChars.Tab & PipeObj(pIndex).Name, PipeList(ListIndex))
                    Else
                        .RENVEVIAListAdd("*" & PipeList(ListIndex).ToString & ControlChars.Tab & PipeObj(pIndex).Name, pIndex)
                    End If
                End If
            Next ListIndex
            .BindEnd()

            'Select item in list if wanted
            If SelectWorkspace = True Then
                For ListIndex = 1 To LST_Pipes.RENVEVIAList.Count
                    If SelectedObjs.NumSelectedPipes > 0 Then
                        pipeNum = LST_Pipes.RENVEVIAList(ListIndex - 1).Value
                        If ItemDataTag = True Then
                            pIndex = PipeIndexFromTag(pipeNum)
                            If IsPipeSelected(pIndex) = vbTrue Then
                                .SetItemChecked(.RENVEVIAListGetIndex(pipeNum), True)
                            End If
                        Else
                            If IsPipeSelected(pipeNum) = vbTrue Then
                                .SetItemChecked(.RENVEVIAListGetIndex(pipeNum), True)
                            End If
                        End If
                    End If
                Next ListIndex
            End If
            .Visible = True

        End With

        LST_Pipes.SelectedIndex = -1

        Exit Sub

ErrorHandler:
        WriteLog()
        Exit Sub

    End Sub

    ''' <summary>
    ''' Item data defaults to the pipe number here, unlike the list overloads.
    ''' </summary>
    Friend Sub LoadPipesIntoCombo(ByRef LST_Pipes As RENVEVIAComboBox, Optional ByRef ItemDataTag As Boolean = True)
        ' Stores all of the pipe numbers from currently defined pipes
        ' into a list, sorting the values in ascending order.

        If EXE_Mode Then On Error GoTo ErrorHandler

        Dim pIndex As Integer
        Dim PipeList() As Integer
        Dim ListIndex As Integer

        'Read the pipe numbers into a sort array
        If MaxPipeIndex > 0 Then
            ReDim PipeList(MaxPipeIndex)
            For pIndex = 1 To MaxPipeIndex
                PipeList(pIndex) = PipeObj(pIndex).Number
            Next pIndex
        End If

        'Sort the numbers numerically
        Sort_Integer_Array(PipeList, MaxPipeIndex)


        'Reset the pipe list box and assign the items sorted in ascending order
        With LST_Pipes
            .BindStart()

            For ListIndex = 1 To MaxPipeIndex
                pIndex = PipeIndexFromTag(PipeList(ListIndex))

                'Add pipe to the list
                If ItemDataTag = True Then
                    .RENVEVIAListAdd(PipeObj(pIndex).NumberAndName(False, 1, False), PipeList(ListIndex))
                Else
                    .RENVEVIAListAdd(PipeObj(pIndex).NumberAndName(False, 1, False), pIndex)
                End If

            Next ListIndex
            .BindEnd()

            If MaxPipeIndex > 0 Then
                .SelectedIndex = 0
            Else
                .SelectedIndex = -1
            End If
        End With

        Exit Sub

ErrorHandler:
        WriteLog()
        Exit Sub

    End Sub

    ''' <summary>
    ''' Returns -1 when the pipe is selected and 0 otherwise.
    ''' </summary>
    Friend Function IsPipeSelected(ByRef PipeIndex As Integer) As Integer
        'IsPipeSelected - is pipe PipeIndex in the selected objects array
        Return CInt(SelectedObjs.ContainsPipe(PipeIndex))
    End Function


    ''' <summary>
    ''' Hazen-Williams, MIT crude oil and Miller are not offered here, although GetRoughText has
    ''' text for them.
    ''' </summary>
    Public Sub Load_Roughness_Text(ByRef CMB_RoughnessType As RENVEVIAComboBox)
        ' Purpose: Use to load the Roughness Type combo boxes associated
        '          with a given pipe.
        With CMB_RoughnessType
            .BindStart()

            .RENVEVIAListAdd(GetRoughText(roughnesscorrEnum.rough_Abs), roughnesscorrEnum.rough_Abs)
            .RENVEVIAListAdd(GetRoughText(roughnesscorrEnum.rough_Rel), roughnesscorrEnum.rough_Rel)
            .RENVEVIAListAdd(GetRoughText(roughnesscorrEnum.rough_Hyd), roughnesscorrEnum.rough_Hyd)
            .RENVEVIAListAdd(GetRoughText(roughnesscorrEnum.rough_Exp), roughnesscorrEnum.rough_Exp)
            .RENVEVIAListAdd(GetRoughText(roughnesscorrEnum.rough_Frictionless), roughnesscorrEnum.rough_Frictionless)
            .RENVEVIAListAdd(GetRoughText(roughnesscorrEnum.rough_Weymouth), roughnesscorrEnum.rough_Weymouth)
            .RENVEVIAListAdd(GetRoughText(roughnesscorrEnum.rough_Panhandle), roughnesscorrEnum.rough_Panhandle)
            .BindEnd()
        End With

        Change_ComboBox_ListIndex(CMB_RoughnessType, CMB_RoughnessType.Text, False, False, False)
    End Sub

    ''' <summary>
    ''' Newtonian is always first and is selected at the end. Settling slurry mode lists only
    ''' Newtonian and the three slurry models, whatever OnlyNewtonian says. In other modes
    ''' OnlyNewtonian limits the list to Newtonian.
    ''' </summary>
    Public Sub Load_ViscModel_Text(ByRef LocalCombo As RENVEVIAComboBox, Optional ByVal OnlyNewtonian As Boolean = False)
        'Purpose: Use to load the Viscosity Model combo boxes associated
        '         with a given pipe.
        With LocalCombo

            .BindStart()
            .RENVEVIAListAdd(SystemData.ViscosityData.GetViscText(visc_Model_Newtonian_Const), visc_Model_Newtonian_Const)

            If SlurryMode() = slurrymodeEnum.slurrymodeSettling Then
                .RENVEVIAListAdd(SystemData.ViscosityData.GetViscText(visc_Model_Const_Solids_Const), visc_Model_Const_Solids_Const)
                .RENVEVIAListAdd(SystemData.ViscosityData.GetViscText(visc_Model_Nuclear_Slurry_Const), visc_Model_Nuclear_Slurry_Const)
                .RENVEVIAListAdd(SystemData.ViscosityData.GetViscText(visc_Model_Nuclear_Slurry_4CM_Const), visc_Model_Nuclear_Slurry_4CM_Const)
            Else
                If Not OnlyNewtonian Then
                    ' Power law, Bingham and user-defined models appear only below the moderate
                    ' complexity level.
                    If ComplexityLevel < complevelEnum.complevelModerate Then
                        .RENVEVIAListAdd(SystemData.ViscosityData.GetViscText(visc_Model_Power_Law_Const), visc_Model_Power_Law_Const)
                        .RENVEVIAListAdd(SystemData.ViscosityData.GetViscText(visc_Model_Bingham_Const), visc_Model_Bingham_Const)
                    End If
                    .RENVEVIAListAdd(SystemData.ViscosityData.GetViscText(visc_Model_CW_Const), visc_Model_CW_Const)
                    .RENVEVIAListAdd(SystemData.ViscosityData.GetViscText(visc_Model_API_RP_Const), visc_Model_API_RP_Const)
                    .RENVEVIAListAdd(SystemData.ViscosityData.GetViscText(visc_Model_Duffy_Pulp_Const), visc_Model_Duffy_Pulp_Const)
                    If IsSettlingSlurryMode() Then
                        .RENVEVIAListAdd(SystemData.ViscosityData.GetViscText(visc_Model_Const_Solids_Const), visc_Model_Const_Solids_Const)
                        If Not EnableJalbeliaFeatures Then
                            .RENVEVIAListAdd(SystemData.ViscosityData.GetViscText(visc_Model_Nuclear_Slurry_Const), visc_Model_Nuclear_Slurry_Const)
                            .RENVEVIAListAdd(SystemData.ViscosityData.GetViscText(visc_Model_Nuclear_Slurry_4CM_Const), visc_Model_Nuclear_Slurry_4CM_Const)
                        End If
                    End If
                    If ComplexityLevel < complevelEnum.complevelModerate Then
                        .RENVEVIAListAdd(SystemData.ViscosityData.GetViscText(visc_Model_Userdef_Const), visc_Model_Userdef_Const)
                    End If
                End If
            End If
            .BindEnd()
            .SelectedItem = .RENVEVIAList(0)
        End With
    End Sub


    Public Sub LoadBHStockTextIntoCombo(ByRef Combo As RENVEVIAComboBox)
        'Purpose: Use to load the BH Stock Type combo boxes associated
        '         with a given pipe.

        Dim i As Integer

        With Combo

            .BindStart()
            For i = 0 To 7
                .RENVEVIAListAdd(SystemData.ViscosityData.StockTextBH(i), -1)
            Next

            .BindEnd()
            .SelectedIndex = 0
        End With

    End Sub

    Public Sub LoadDuffyStockText(ByRef Combo As RENVEVIAComboBox)
        'Purpose: load the Duffy Stock Type text
        'Called by: LoadStockFluidsIntoList

        Dim i As Integer


        With Combo

            .BindStart()
            For i = 0 To 20
                .RENVEVIAListAdd(SystemData.ViscosityData.StockTextDuffy(i), -1)
            Next

            .BindEnd()
            .SelectedIndex = 0
        End With

    End Sub


    ''' <summary>
    ''' Counts pipes that have at least one loss, not the losses themselves.
    ''' </summary>
    Public Function NumPipeLossStrs() As Integer
        'PURPOSE: Return the number of additional losses in all pipes

        Dim Sum As Integer
        Dim pIndex As Integer

        Sum = 0
        For pIndex = 1 To MaxPipeIndex
            If PipeObj(pIndex).AddLossObj.NumAddLosses > 0 Then Sum = Sum + 1
        Next pIndex

        NumPipeLossStrs = Sum
    End Function

    ''' <summary>
    ''' Fills PrintString from index 1 with a pipe's input summary and its loss list. Index 0 is
    ''' unused, and ArraySize ends as the last filled index. A pipe without diameter units gets a
    ''' single line.
    ''' </summary>
    Public Sub MakePipeLossPrintString(ByRef PipeIndex As Integer, ByRef PrintString() As String, ByRef ArraySize As Integer)
        ' Outputs: PrintString array which stores all the strings that have to be printed
        '          ArraySize final array size

        ' FittingLoss struct form:  Refnum,quantity,eqnnumber;  (aflow_in the pipes form)
        ' Darby 3K equivalent length loss                          (aflow_in the pipes form)
        ' User equivalent length                                   (aflow_in the pipes form)
        ' Add losses k1,k_infinity,Di1,KD string                   (aflow_in the pipes form)

        If EXE_Mode Then On Error GoTo ErrorHandler

        Dim LocalLineString As String
        Dim LocalElbString As String
        Dim LocalPipeLoss As Single
        Dim LocalItemLoss As Single
        Dim LocalK1Text As String
        Const SeperatorString As String = ", K= "
        Const Quantity As String = ", Quantity= "
        Dim TotalQty As Integer

        Dim K1, Ki, Kd As Single
        Dim lossIndex As Integer
        Dim LocalBoolean As Boolean
        Dim DiaFt As Single
        Dim cat As FittingLossItem.addlossCatEnum
        Dim VariableK As Boolean
        Dim StringKTag As Integer
        Dim lineIndex As Integer
        Dim LocalString As String

        'Don't print out losses if pipe diameter units are not defined
        With PipeObj(PipeIndex)
            If Not UnitsExist(.IDUnits) Then
                'No fittings/losses if pipe diameter not defined
                ArraySize = 1
                ReDim Preserve PrintString(ArraySize)
                PrintString(ArraySize) = "Pipe " & ToSTR(.Number) & " - " & "Unspecified"
                Exit Sub
            End If

            DiaFt = .ID * Convert_To_Feet(.IDUnits)

        End With


        LocalLineString = SeperatorString
        LocalElbString = Quantity
        ' Create the print string for the selected pipe, store it in pipedata
        ' lines 2 and 3, and total them in line 4.


        '--------------------------------------------------------------
        ArraySize = 15
        ' The fixed header uses at most 11 of these 15 slots. The array is trimmed to lineIndex
        ' after the header.
        ReDim Preserve PrintString(ArraySize)

        'Fill in array
        lineIndex = 0

        lineIndex = lineIndex + 1
        PrintString(lineIndex) = "Pipe " & ToSTR(PipeObj(PipeIndex).Number) & " Detailed Input Data"

        'Name
        lineIndex = lineIndex + 1
        PrintString(lineIndex) = "".PadLeft(5) & "Name: " & PipeObj(PipeIndex).Name.Trim()

        'Geometry
        lineIndex = lineIndex + 1
        PrintString(lineIndex) = "".PadLeft(5) & "Geometry: " & GeometryText(PipeObj(PipeIndex).Geometry)

        'Material/size/type
        lineIndex = lineIndex + 1
        If Not EmptyString(PipeObj(PipeIndex).Material) Then
            PrintString(lineIndex) = "".PadLeft(5) & "Material: " & PipeObj(PipeIndex).Material & " " & PipeObj(PipeIndex).Size & " " & PipeObj(PipeIndex).MaterialType
        Else
            PrintString(lineIndex) = "".PadLeft(5) & "Material: " & "Unspecified"
        End If

        'Geometry dimensions
        lineIndex = lineIndex + 1
        If PipeObj(PipeIndex).Geometry = nomGeometryEnum.nomGeomCylinder Or PipeObj(PipeIndex).Geometry = nomGeometryEnum.nomGeomHelicalTube Then
            PrintString(lineIndex) = "".PadLeft(5) & "Inner Diameter= "
            If UnitsExist(PipeObj(PipeIndex).IDUnits) Then
                PrintString(lineIndex) = PrintString(lineIndex) & ToSTR(PipeObj(PipeIndex).ID) & " " & PipeObj(PipeIndex).IDUnits
            End If
        Else 'Noncylindrical and annular
            PrintString(lineIndex) = "".PadLeft(5) & "Hydraulic Diameter= "
            If UnitsExist(PipeObj(PipeIndex).IDUnits) Then
                PrintString(lineIndex) = PrintString(lineIndex) & ToSTR(PipeObj(PipeIndex).ID) & " " & PipeObj(PipeIndex).IDUnits
            End If
        End If

        If PipeObj(PipeIndex).Geometry = nomGeometryEnum.nomGeomHelicalTube Then
            'Coil diameter
            lineIndex = lineIndex + 1
            PrintString(lineIndex) = "".PadLeft(5) & "Coil Diameter= "
            If UnitsExist(PipeObj(PipeIndex).NonCylinderDimension1Units) Then
                PrintString(lineIndex) = PrintString(lineIndex) & ToSTR(PipeObj(PipeIndex).NonCylinderDimension1) & " " & PipeObj(PipeIndex).NonCylinderDimension1Units
            End If

        ElseIf PipeObj(PipeIndex).Geometry = nomGeometryEnum.nomGeomAnnulus Then
            'Outer diameter
            lineIndex = lineIndex + 1
            PrintString(lineIndex) = "".PadLeft(5) & "Outer Diameter= "
            If UnitsExist(PipeObj(PipeIndex).NonCylinderDimension1Units) Then
                PrintString(lineIndex) = PrintString(lineIndex) & ToSTR(PipeObj(PipeIndex).NonCylinderDimension1) & " " & PipeObj(PipeIndex).NonCylinderDimension1Units
            End If

            'Inner diameter
            lineIndex = lineIndex + 1
            PrintString(lineIndex) = "".PadLeft(5) & "Inner Diameter= "
            If UnitsExist(PipeObj(PipeIndex).NonCylinderDimension1Units) Then
                PrintString(lineIndex) = PrintString(lineIndex) & ToSTR(PipeObj(PipeIndex).NonCylinderDimension2) & " " & PipeObj(PipeIndex).NonCylinderDimension2Units
            End If

        ElseIf PipeObj(PipeIndex).Geometry = nomGeometryEnum.nomGeomNoncylinder Then
            lineIndex = lineIndex + 1
            PrintString(lineIndex) = "".PadLeft(5) & "Flow Area= "
            If UnitsExist(PipeObj(PipeIndex).NonCylinderDimension1Units) Then
                PrintString(lineIndex) = PrintString(lineIndex) & ToSTR(PipeObj(PipeIndex).NonCylinderDimension1) & " " & PipeObj(PipeIndex).NonCylinderDimension1Units
            End If

            lineIndex = lineIndex + 1
            PrintString(lineIndex) = "".PadLeft(5) & "Wetted Perimeter= "
            If UnitsExist(PipeObj(PipeIndex).NonCylinderDimension2Units) Then
                PrintString(lineIndex) = PrintString(lineIndex) & ToSTR(PipeObj(PipeIndex).NonCylinderDimension2) & " " & PipeObj(PipeIndex).NonCylinderDimension2Units
            End If
        End If

        'Length
        lineIndex = lineIndex + 1
        PrintString(lineIndex) = "".PadLeft(5) & "Length= "
        If UnitsExist(PipeObj(PipeIndex).LengthUnits) Then
            PrintString(lineIndex) = PrintString(lineIndex) & ToSTR(PipeObj(PipeIndex).LengthTotal) & " " & PipeObj(PipeIndex).LengthUnits
        End If

        'Roughness
        lineIndex = lineIndex + 1
        PrintString(lineIndex) = "".PadLeft(5) & GetRoughText(PipeObj(PipeIndex).RoughnessType)
        Select Case PipeObj(PipeIndex).RoughnessType
            Case roughnesscorrEnum.rough_Abs, 10
                If UnitsExist(PipeObj(PipeIndex).RoughnessUnits) Then
                    PrintString(lineIndex) = PrintString(lineIndex) & "= " & ToSTR(PipeObj(PipeIndex).Roughness) & " " & PipeObj(PipeIndex).RoughnessUnits
                End If
            Case roughnesscorrEnum.rough_Rel, roughnesscorrEnum.rough_Exp, roughnesscorrEnum.rough_Hwl
                PrintString(lineIndex) = PrintString(lineIndex) & "= " & ToSTR(PipeObj(PipeIndex).Roughness)
            Case roughnesscorrEnum.rough_Hyd
            Case roughnesscorrEnum.rough_CrudeOilMIT
            Case roughnesscorrEnum.rough_Miller
            Case roughnesscorrEnum.rough_Frictionless
            Case roughnesscorrEnum.rough_Weymouth
            Case roughnesscorrEnum.rough_Panhandle
        End Select

        'Fittings and Losses quantity - this will be found in the following loop
        lineIndex = lineIndex + 1
        PrintString(lineIndex) = "".PadLeft(5) & "Fittings & Losses= "
        ' StringKTag keeps the Fittings & Losses line, so the total can be appended after all
        ' losses are summed.
        StringKTag = lineIndex
        lineIndex = lineIndex + 1
        PrintString(lineIndex) = ""

        'Fill in fittings and losses
        ArraySize = lineIndex
        ReDim Preserve PrintString(ArraySize)

        LocalPipeLoss = 0
        For cat = FittingLossItem.addlossCatEnum.addlossCatElbow To FittingLossItem.addlossCatEnum.addlossCatMax
            TotalQty = 0
            VariableK = False

            ' Translate pipe's additional losses into equivalent loss string

            With PipeObj(PipeIndex).AddLossObj
                For lossIndex = 1 To .NumAddLosses


                    'Get K of loss
                    If .LossCategory(lossIndex) = cat Then
                        ' The category heading is written before the first item of that category.
                        ' An item with quantity 0 leaves TotalQty at 0, so the next item writes
                        ' the heading again.
                        If TotalQty = 0 Then
                            ArraySize = ArraySize + 1
                            ReDim Preserve PrintString(ArraySize)
                            PrintString(ArraySize) = "".PadLeft(5) & ComponentData.AddLossMgr.GetAddLossCatText(cat, 0)
                            PrintString(ArraySize) = PrintString(ArraySize) & ":"
                        End If

                        ' Dynamic-K items print Variable and add nothing to LocalPipeLoss.
                        If ComponentData.AddLossMgr.AddLossItem(.LossIndex(lossIndex)).IsDynamicK = True Then
                            LocalK1Text = "Variable"
                            VariableK = True
                        Else
                            LocalItemLoss = ComponentData.AddLossMgr.AddLossItem(.LossIndex(lossIndex)).CalcLossForItem(PipeIndex, 0.0#, 0.0#)
                            LocalK1Text = LocalItemLoss.ToString("###0.00")
                            ' The total adds per-item K times quantity. Example: K 0.30 with
                            ' quantity 2 adds 0.60.
                            LocalPipeLoss = LocalPipeLoss + LocalItemLoss * .quantity(lossIndex)
                        End If

                        LocalBoolean = False
                        If cat = FittingLossItem.addlossCatEnum.addlossCatElbow Then
                            If ComponentData.AddLossMgr.AddLossItem(.LossIndex(lossIndex)).Source = FittingLossItem.addlossSourceEnum.addlossSourceDarby3K Then
                                ' Darby 3K elbows, valves and nozzles also print their K1, Ki and
                                ' Kd.
                                Darby3KLossTypeValues_Elbows(ComponentData.AddLossMgr.AddLossItem(.LossIndex(lossIndex)).AddLossGeometryValue, K1, Ki, Kd)
                                LocalBoolean = True
                            End If
                        ElseIf cat = FittingLossItem.addlossCatEnum.addlossCatValve Or cat = FittingLossItem.addlossCatEnum.addlossCatNozzle Then
                            If ComponentData.AddLossMgr.AddLossItem(.LossIndex(lossIndex)).Source = FittingLossItem.addlossSourceEnum.addlossSourceDarby3K Then
                                Darby3KLossTypeValues_Valves(ComponentData.AddLossMgr.AddLossItem(.LossIndex(lossIndex)).AddLossGeometryValue, K1, Ki, Kd)
                                LocalBoolean = True
                            End If
                        End If

                        If LocalBoolean Then
                            LocalString = ComponentData.AddLossMgr.AddLossItem(.LossIndex(lossIndex)).GetDisplayName(addlosscatnameTypeEnum.addlosscatname_Normal, False) & LocalLineString & LocalK1Text & ", K1= " & ToSTR(K1) & ", Ki= " & ToSTR(Ki) & ", Kd= " & ToSTR(Kd) & LocalElbString & ToSTR(.quantity(lossIndex))
                        Else
                            LocalString = ComponentData.AddLossMgr.AddLossItem(.LossIndex(lossIndex)).GetDisplayName(addlosscatnameTypeEnum.addlosscatname_Normal, False) & LocalLineString & LocalK1Text & LocalElbString & ToSTR(.quantity(lossIndex))
                        End If

                        'Increment quantity number for the current fitting type
                        TotalQty = TotalQty + .quantity(lossIndex)

                        ArraySize = ArraySize + 1
                        ReDim Preserve PrintString(ArraySize)
                        PrintString(ArraySize) = "".PadLeft(10) & LocalString
                    End If
                Next lossIndex
            End With
        Next cat

        'Additional losses (first set)
        TotalQty = 0
        With PipeObj(PipeIndex).AddLossObj
            For lossIndex = 1 To .NumAddLosses
                ' Closed-system losses other than LossID 800 are listed with a per-unit K and a
                ' quantity. LossID 800 entries follow in a separate block.
                If .LossCategory(lossIndex) = FittingLossItem.addlossCatEnum.addlossCatClosedSystems And .LossID(lossIndex) <> 800 Then
                    If TotalQty = 0 Then
                        ArraySize = ArraySize + 1
                        ReDim Preserve PrintString(ArraySize)
                        PrintString(ArraySize) = "".PadLeft(5) & ComponentData.AddLossMgr.GetAddLossCatText(CType(.LossCategory(lossIndex), FittingLossItem.addlossCatEnum), .LossID(lossIndex))
                        PrintString(ArraySize) = PrintString(ArraySize) & ":"
                    End If

                    ' Dividing by quantity and multiplying back adds CalcSpecialAddLoss itself to
                    ' the total, while the printed K is per unit.
                    LocalItemLoss = .CalcSpecialAddLoss(lossIndex) / .quantity(lossIndex)
                    LocalK1Text = LocalItemLoss.ToString("###0.00")
                    LocalPipeLoss = LocalPipeLoss + LocalItemLoss * .quantity(lossIndex)

                    LocalString = ComponentData.AddLossMgr.GetSpecialTypeTextFrom(.LossID(lossIndex)) & LocalLineString & LocalK1Text & LocalElbString & ToSTR(.quantity(lossIndex))
                    TotalQty = TotalQty + .quantity(lossIndex)

                    ArraySize = ArraySize + 1
                    ReDim Preserve PrintString(ArraySize)
                    PrintString(ArraySize) = "".PadLeft(10) & LocalString
                End If
            Next lossIndex
        End With

        'Additional losses (second set)
        TotalQty = 0
        With PipeObj(PipeIndex).AddLossObj
            For lossIndex = 1 To .NumAddLosses
                If .LossCategory(lossIndex) = FittingLossItem.addlossCatEnum.addlossCatClosedSystems And .LossID(lossIndex) = 800 Then
                    If TotalQty = 0 Then
                        ArraySize = ArraySize + 1
                        ReDim Preserve PrintString(ArraySize)
                        PrintString(ArraySize) = "".PadLeft(5) & ComponentData.AddLossMgr.GetAddLossCatText(CType(.LossCategory(lossIndex), FittingLossItem.addlossCatEnum), .LossID(lossIndex))
                        PrintString(ArraySize) = PrintString(ArraySize) & ":"
                    End If

                    ' LossID 800 entries add their whole value, and no quantity is printed.
                    LocalItemLoss = .CalcSpecialAddLoss(lossIndex)
                    LocalK1Text = LocalItemLoss.ToString("###0.00")
                    LocalPipeLoss = LocalPipeLoss + LocalItemLoss

                    LocalString = "K= " & LocalK1Text

                    ArraySize = ArraySize + 1
                    ReDim Preserve PrintString(ArraySize)
                    PrintString(ArraySize) = "".PadLeft(10) & LocalString
                End If
            Next lossIndex
        End With


        'Update the initial header line for the fitting and losses printout
        If VariableK = True Then
            PrintString(StringKTag) = PrintString(StringKTag) & "Variable"
        Else
            PrintString(StringKTag) = PrintString(StringKTag) & ToSTR(LocalPipeLoss)
        End If

        If PipeObj(PipeIndex).ShowEquivalentLengths Then
            Dim LenMult As Single
            Dim LenUnits As String
            Dim LenMsg As String
            Dim Indx As Integer
            Dim piObj As Pipe_Cls

            LenMult = Convert_From_Feet(PipeObj(PipeIndex).EquivLengthUnits)
            LenUnits = PipeObj(PipeIndex).EquivLengthUnits

            '---------------------------------------------------------------

            lineIndex = StringKTag + 1
            ' Truncates the array just after the Fittings & Losses line. When equivalent lengths
            ' are shown, they replace the blank line and the per-loss lines written above.
            ArraySize = lineIndex
            ReDim Preserve PrintString(ArraySize)

            If PipeObj(PipeIndex).NumberOfEquivLengthTypes = 0 Then
                PrintString(lineIndex) = "".PadLeft(5) & "Equivalent Length= 0 " & LenUnits
            Else
                piObj = PipeObj(PipeIndex)
                ' The total equivalent length is held in feet and scaled here to EquivLengthUnits.
                PrintString(lineIndex) = "".PadLeft(5) & "Equivalent Length= " & piObj.PipeTotalEquivLengthFeet * LenMult & " " & LenUnits
                ' Slots 1 to 7 map to three elbow texts, one tee text and three valve texts. Slot
                ' 0 holds an added length in LenUnits, not a count.
                For Indx = 1 To 7
                    If piObj.PipeEquivLengthTableQuantities(Indx) > 0 Then
                        ArraySize += 1
                        ReDim Preserve PrintString(ArraySize)

                        Select Case Indx - 1
                            Case 0
                                LenMsg = EquivLengthLossTypeText_Elbows(0)
                            Case 1
                                LenMsg = EquivLengthLossTypeText_Elbows(1)
                            Case 2
                                LenMsg = EquivLengthLossTypeText_Elbows(2)
                            Case 3
                                LenMsg = EquivLengthLossTypeText_Tees(0)
                            Case 4
                                LenMsg = EquivLengthLossTypeText_Valves(0)
                            Case 5
                                LenMsg = EquivLengthLossTypeText_Valves(1)
                            Case 6
                                LenMsg = EquivLengthLossTypeText_Valves(2)
                        End Select

                        PrintString(ArraySize) = "".PadLeft(10) & LenMsg & ", Quantity = " & piObj.PipeEquivLengthTableQuantities(Indx).ToString
                    End If
                Next Indx

                If piObj.PipeEquivLengthTableQuantities(0) > 0 Then
                    ArraySize += 1
                    ReDim Preserve PrintString(ArraySize)
                    PrintString(ArraySize) = "".PadLeft(10) & "Additional Length Added= " & piObj.PipeEquivLengthTableQuantities(0).ToString & " " & LenUnits
                End If


                piObj = Nothing
            End If
            '---------------------------------------------------------------

        End If

        Exit Sub

ErrorHandler:
        WriteLog()
        Exit Sub

    End Sub

    ''' <summary>
    ''' Deletes pipes whose start point Xwksp(1), Ywksp(1) equals PointEnd exactly. Deletion works
    ''' through the selection, so the user's current selection is cleared.
    ''' </summary>
    Friend Sub RemoveZeroPipeLineLength()
        ' Delete all pipelines with zero length

        Dim LocalDistanceFt As Single
        Dim pipeIndex As Integer
        Dim nDeleteList As Integer
        ' DeleteList is 1-based, and slot 0 is unused.
        Dim DeleteList(1) As Integer

        '-------------------------------------------------------------

        nDeleteList = 0
        For pipeIndex = 1 To MaxPipeIndex
            With PipeObj(pipeIndex)

                'Compute line's length
                LocalDistanceFt = Math.Sqrt((.Xwksp(1) - .PointEnd.X) ^ 2 + (.Ywksp(1) - .PointEnd.Y) ^ 2)

                'Check if length is zero
                If LocalDistanceFt = 0 Then
                    nDeleteList = nDeleteList + 1
                    ReDim Preserve DeleteList(nDeleteList)
                    DeleteList(nDeleteList) = pipeIndex
                End If
            End With
        Next pipeIndex

        'Delete list of selected objects
        If nDeleteList > 0 Then
            SelectedObjs.ClearAllSelections()
            Dim x As Integer
            For x = 1 To nDeleteList
                SelectedObjs.AddSelectedPipe(DeleteList(x))
            Next x
            WorkspaceDelete(True, False, UndoRedoMgr.ActionSetTypeEnum.actionSetWkspcDelete, False, True, True)
            SelectedObjs.ClearSelectedPipes()
        End If

    End Sub
    '*********************************************************************
    Public Sub SwitchAddLossTab(ByRef SourceList As RENVEVIAListBox)
        Dim cat As Integer
        Dim LocalIndex As Integer
        Dim addlossIndex As Integer

        ' Values below -9000 are standards (category 0), and other negative values carry the
        ' category as their negation. Positive values index AddLossItem. A value of 0, no
        ' selection or an unlisted category all give tab 0.
        If SourceList.SelectedIndex < 0 Then
            cat = -1
        Else
            addlossIndex = SourceList.RENVEVIAListSelectedValue()

            'Get category of the loss selected
            If addlossIndex < -9000 Then
                'Standards category
                cat = 0
            ElseIf addlossIndex < 0 Then
                cat = (-addlossIndex) 'Equation number was used
            ElseIf addlossIndex = 0 Then
                'This situation may not occur!!!!!
                cat = -1
            Else
                cat = CInt(ComponentData.AddLossMgr.AddLossItem(addlossIndex).Category)
            End If
        End If

        Select Case cat
            Case -1 'No losses defined
                LocalIndex = 0
            Case 0
                LocalIndex = 5
            Case FittingLossItem.addlossCatEnum.addlossCatElbow 'Elbows
                LocalIndex = 1
            Case FittingLossItem.addlossCatEnum.addlossCatValve 'Valves
                LocalIndex = 2
            Case FittingLossItem.addlossCatEnum.addlossCatNozzle  'Nozzles
                LocalIndex = 3
            Case FittingLossItem.addlossCatEnum.addlossCatIntegral  'Integral
                LocalIndex = 4
            Case 5 'Second set of closed system losses
                LocalIndex = 6
            Case 6 'UDF
                LocalIndex = 7
        End Select
        PipeFittingLoss_Form.TAB_Losses.TabIndex = LocalIndex
    End Sub
    '************************************************************************************
    Friend Sub SetAllPipesWaveSpeed(ByRef AnalysisType As analysisTypeEnum)
        'Set the unit type for each pipe based on the model's analysis type
        'Note When the transient analysis mode is changed to non-transient
        ' mode, the pipes's unit type remains on the previously chosen unit.
        ' In transient mode, the pipe units get updated to these default
        ' model unit settings.

        Dim pIndex As Integer

        ' Only analysisTypeTransientWH touches the pipes. Other analysis types leave each pipe's
        ' units as they were.
        If AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then

            ' Output clearing is suppressed for this loop and turned back on after it.
            SuppressClearOutput = True
            For pIndex = 1 To MaxPipeIndex
                With PipeObj(pIndex)
                    ' Missing wavespeed units get the preferred velocity units before
                    ' UpdateWavespeed runs. Defined is recomputed afterwards.
                    If Not UnitsExist(.WavespeedUnits) Then .WavespeedUnits = ParameterData.PreferredUnits(UnitFamiliesEnum.unitfamVelocity_ftps)
                    .UpdateWavespeed()
                    .Defined = .IsPipeDefined(True, False)
                End With
            Next pIndex
            SuppressClearOutput = False

        End If

    End Sub

    ''' <summary>
    ''' The outputs are all-or-nothing: either all three indexes are above 0 or all are 0, so a
    ''' caller may test any one of them. Inputs are trimmed here, and ByVal keeps the caller's
    ''' strings unchanged.
    ''' </summary>
    Friend Sub GetPipeMST(ByVal MatName As String, ByVal MatSize As String, ByVal MatType As String, _
        ByRef NameIndex As Integer, ByRef SizeIndex As Integer, ByRef TypeIndex As Integer)
        'Purpose:  Check to see if the MST combination exists in the materials database
        'Called by: CalcIDFromDiameter (AREA_Form)

        'Initialize the output
        NameIndex = 0
        SizeIndex = 0
        TypeIndex = 0

        'Get rid of extra blanks
        MatName = MatName.Trim()
        MatSize = MatSize.Trim()
        MatType = MatType.Trim()

        'Check to see if the material/name is listed
        NameIndex = GetMatNameIndex(MatName)
        If NameIndex = 0 Then
        Else
            'Check to see if the size is listed
            SizeIndex = PipeMaterialList(NameIndex).GetSizeIndex(MatSize)
            If SizeIndex = 0 Then
                NameIndex = 0
            Else
                'If size was found, the type must be found in the materials
                'database.  Therefore, check to see if it exists in the DTS.
                TypeIndex = PipeMaterialList(NameIndex).PipeSize(SizeIndex).GetTypeIndex(MatType)
                If TypeIndex = 0 Then
                    NameIndex = 0
                    SizeIndex = 0
                Else
                    'Else all are found so do nothing
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' Codes 0 to 4 match LoadPipeGeometries. Any other code is logged and read as Cylindrical
    ''' Pipe.
    ''' </summary>
    Friend Function GeometryText(ByRef Index As Integer) As String

        'Purpose:  Take the Geometry integer value and return the Geometry text
        'Inputs:   Geometry
        'Outputs:  GeometryText
        'Called By:  FileWrite

        Select Case Index
            Case 0
                GeometryText = "Cylindrical Pipe"
            Case 1
                GeometryText = "Cylindrical Annulus"
            Case 2
                GeometryText = "Noncylindrical Pipe"
            Case 3
                GeometryText = "Helical Tube"
            Case 4
                GeometryText = "Rectangular Duct"
            Case Else
                WriteLog()
                GeometryText = "Cylindrical Pipe"
        End Select

    End Function


    Friend Sub LoadPipeGeometries(ByRef Combo1 As RENVEVIAComboBox)
        '********************************************************************
        'DESCRIPTION:  Loads the pipe geometries into a combo box
        'Called By: slurry_form.load
        'Calls: none
        '*********************************************************************

        Dim index As Integer

        With Combo1

            .BindStart()

            For index = 0 To 4
                .RENVEVIAListAdd(GeometryText(index), index)
            Next index
            .BindEnd()
            .SelectedItem = .RENVEVIAList(0)
        End With


    End Sub

    Friend Function MSTFrictionDataField(Optional ByRef Geometry As Integer = nomGeometryEnum.nomGeomCylinder) As Integer

        'Purpose: Return the field number of fric data in the Database pipesizetble
        'Called by: DisplayPipeMaterialsDatabase (SCREEN_Mod)

        Select Case Geometry
            Case nomGeometryEnum.nomGeomCylinder
                MSTFrictionDataField = 10
            Case Else
                MSTFrictionDataField = 14
        End Select

    End Function

    ''' <summary>
    ''' An index outside 0 to 4 returns Nothing.
    ''' </summary>
    Friend Function GetPipeMaterialPropertyText(ByRef propIndex As Integer, Optional ByRef ShortForm As Boolean = False) As String
        'Purpose: Gets the property name for the specified property index.
        'Inputs:  propIndex -- see particular combobox for value for particular index
        '         ShortForm -- if the short form is desired

        'Thermal Conductivity    k   Btu / hr-ft-C
        'Density                 rho lbm / ft3
        'Specific Heat           Cp  Btu / lbm   Cp = 1.0 usually
        'MODULUS OF ELASTICITY E lbf / in2
        'POISSON'S RATIO        Nu  unitless


        Select Case ShortForm
            Case False
                Select Case propIndex
                    Case 0
                        GetPipeMaterialPropertyText = "Density"
                    Case 1
                        GetPipeMaterialPropertyText = "Thermal Conductivity"
                    Case 2
                        GetPipeMaterialPropertyText = "Specific Heat"
                    Case 3
                        GetPipeMaterialPropertyText = "Modulus of Elasticity"
                    Case 4
                        GetPipeMaterialPropertyText = "Poisson Ratio"
                End Select

            Case True
                Select Case propIndex
                    Case 0
                        GetPipeMaterialPropertyText = "Rho"
                    Case 1
                        GetPipeMaterialPropertyText = "k"
                    Case 2
                        GetPipeMaterialPropertyText = "Cp"
                    Case 3
                        GetPipeMaterialPropertyText = "E"
                    Case 4
                        GetPipeMaterialPropertyText = "Nu"
                End Select
        End Select
    End Function

    ''' <summary>
    ''' Returns the custom insulation names sorted and joined by |, e.g. A|B|C. The result is empty
    ''' when there are none.
    ''' </summary>
    Friend Function GetInsulationComboString() As String
        'Purpose: returns the string to be added to the pipes insulation combobox(pipestatedlgbox)
        'Called by: DisplayPipes

        Dim hstring1, hstring2 As String
        Dim localIndex As Integer
        Dim dataArray() As String
        Dim localFirstString As Boolean
        Dim localInsulation As Insulation

        ReDim dataArray(NumCustomInsulations)
        hstring1 = "|"
        hstring2 = ""
        localFirstString = True

        For localIndex = 1 To NumCustomInsulations
            localInsulation = CustomInsulationObj(localIndex)

            dataArray(localIndex) = localInsulation.Name
            localInsulation = Nothing
        Next localIndex

        Sort_String_Array(dataArray, NumCustomInsulations)

        For localIndex = 1 To NumCustomInsulations
            If localFirstString = False Then hstring2 = hstring2 & hstring1
            hstring2 = hstring2 & dataArray(localIndex)
            localFirstString = False

        Next localIndex


        GetInsulationComboString = hstring2

    End Function


#Region " ADDITIONAL LOSS SET UP INPUT OUTPUT "
    Friend Function GetResistanceText(ByRef resistType As Integer) As String

        Select Case resistType
            Case nomResistanceEnum.nomRes_linear
                GetResistanceText = "Radial"
            Case nomResistanceEnum.nomRes_radial
                GetResistanceText = "Linear"
        End Select
    End Function

    Public Function GetRestraintText(ByVal Type1 As Integer, Optional ByVal ShortForm As Boolean = False) As String


    End Function

#End Region

    ''' <summary>
    ''' TypeArray is rebuilt 1-based with LocalNumberOfTypes distinct names, then sorted. The
    ''' duplicate test uses = and so ignores case under Option Compare Text, keeping the first
    ''' spelling seen.
    ''' </summary>
    Friend Sub GetAllMaterialTypes(ByRef LocalMaterialList As PipeMaterial, _
                                             ByRef TypeArray() As String, _
                                             ByRef LocalNumberOfTypes As Integer, _
                                    Optional ByRef CombineSTD As Boolean = False)
        ' Purpose: Return the types (XXS, XS, STD, etc.) that are used by some pipe size.
        '          LocalNumberOfTypes returns the number of different types.
        ' Example: For DB_Pipes, TypeArray would be defined by:
        '           Dim TypeArray() as String = {"Black","Std","XS"}

        Const STD_STR As String = "STD"
        Const XS_STR As String = "XS"
        Const XXS_STR As String = "XXS"

        Dim localType As String
        Dim alreadyInList As Boolean
        Dim i As Integer, k As Integer
        Dim j As Integer

        LocalNumberOfTypes = 0

        ReDim TypeArray(1)

        With LocalMaterialList
            For i = 1 To .NumSizes

                With .PipeSize(i)
                    For k = 1 To .NumTypes
                        alreadyInList = False
                        localType = .PipeType(k).Name

                        ' DETERMINE IF WE MAY COMBINE THE STD'S
                        If CombineSTD Then

                            ' IF CUSTOMARY THEN THEY ALL COME FROM SCH 40
                            If localType.IndexOf(STD_STR, 0) >= 0 Then
                                ' STD is tested before XXS, and XXS before XS, because XXS also
                                ' contains XS. A match anywhere in the name counts, so Sch 80 XS
                                ' becomes XS.
                                localType = STD_STR

                                ' IF METRIC THEN COMBINE XXS'S
                            ElseIf localType.IndexOf(XXS_STR, 0) >= 0 Then
                                localType = XXS_STR

                                ' IF METRIC THEN COMBINE XS'S
                            ElseIf localType.IndexOf(XS_STR, 0) >= 0 Then
                                localType = XS_STR

                            End If
                        End If

                        ' DON'T ADD IT IF IT'S ALREADY IN OUR LIST OF TYPES
                        For j = 1 To LocalNumberOfTypes
                            If localType = TypeArray(j) Then
                                alreadyInList = True
                                Exit For
                            End If
                        Next

                        If Not alreadyInList Then
                            LocalNumberOfTypes = LocalNumberOfTypes + 1
                            ReDim Preserve TypeArray(LocalNumberOfTypes)
                            TypeArray(LocalNumberOfTypes) = localType
                        End If
                    Next k
                End With
            Next i
        End With

        Sort_String_Array(TypeArray, LocalNumberOfTypes)

    End Sub

    ''' <summary>
    ''' Plain equality is case-insensitive under Option Compare Text, but the STD/XS/XXS tests are
    ''' case-sensitive prefix tests. Base STD matches STD Weld Hoop but not Sch 40 STD. Base XS
    ''' never matches a type starting with XXS.
    ''' </summary>
    Friend Function MSTMatch(ByRef BaseMST As String, ByRef ProposedMST As String) As Boolean
        'Purpose: Check if the given material name snd type match the base type
        '         STD, XS, or XXS.
        'Inputs:  BaseMST      - Base material/size/type combination
        'Calls:   CommonString and STD, XS and XXS are accounted for
        '         Example base CS Sch 80 matchs CS Sch 80 as well as CS SCH 80 XS

        Const STD_STR As String = "STD"
        Const XS_STR As String = "XS"
        Const XXS_STR As String = "XXS"

        ' DO NOT MATCH EMPTY STRINGS
        ' -----------------------------------------------------------------------
        If String.IsNullOrEmpty(ProposedMST) Then
            MSTMatch = False

            ' MATCH SAME STRINGS
            ' -----------------------------------------------------------------------
        ElseIf BaseMST = ProposedMST Then
            MSTMatch = True

            ' MATCH IF BASE IS STD, STD IS CONTAINED IN ProposedMST
            'Eg BaseMST="STD" and ProposedMST = "STD Weld Hoop"
            ' -----------------------------------------------------------------------
        ElseIf (BaseMST = STD_STR And ProposedMST.IndexOf(STD_STR, 0) = 0) Then
            MSTMatch = True

            ' MATCH IF BASE IS XXS, XXS IS CONTAINED IN ProposedMST
            ' -----------------------------------------------------------------------
        ElseIf (BaseMST = XXS_STR And ProposedMST.IndexOf(XXS_STR, 0) = 0) Then
            MSTMatch = True

            ' MATCH IF BASE IS XS AND PROPOSED MST DOES NOT HAVE XXS IN IT
            ' -----------------------------------------------------------------------
        ElseIf (BaseMST = XS_STR And ProposedMST.IndexOf(XS_STR, 0) = 0 _
            And ProposedMST.IndexOf(XXS_STR, 0) = -1) Then
            MSTMatch = True

            ' NO OTHER MATCHES EXIST
            ' -----------------------------------------------------------------------
        Else
            MSTMatch = False
        End If

    End Function


    ''' <summary>
    ''' Reduces a type starting with STD, XXS or XS to that prefix and returns any other type
    ''' unchanged. Nothing or empty gives an empty string. Example: XS Sch 80 gives XS, and Sch 80
    ''' stays Sch 80.
    ''' </summary>
    Friend Function MSTTrimSTD(ByRef ProposedMST As String) As String
        'Purpose: Check if the given material name snd type match the base type.
        '         Alternate dimension trimming uses this.

        Const STD_STR As String = "STD"
        Const XS_STR As String = "XS"
        Const XXS_STR As String = "XXS"

        ' DO NOT MATCH EMPTY STRINGS
        ' -----------------------------------------------------------------------
        If String.IsNullOrEmpty(ProposedMST) Then
            MSTTrimSTD = "" ' MATCH EMPTY WITH EMPTY

            ' MATCH IF BASE IS STD, STD IS CONTAINED IN ProposedMST
            'Eg BaseMST="STD" and ProposedMST = "STD Weld Hoop"
            ' -----------------------------------------------------------------------
        ElseIf (ProposedMST.IndexOf(STD_STR, 0) = 0) Then
            MSTTrimSTD = STD_STR

            ' MATCH IF BASE IS XXS, XXS IS CONTAINED IN ProposedMST
            ' -----------------------------------------------------------------------
        ElseIf (ProposedMST.IndexOf(XXS_STR, 0) = 0) Then
            MSTTrimSTD = XXS_STR

            ' MATCH IF BASE IS XS AND PROPOSED MST DOES NOT HAVE XXS IN IT
            ' -----------------------------------------------------------------------
        ElseIf (ProposedMST.IndexOf(XS_STR, 0) = 0 _
            And ProposedMST.IndexOf(XXS_STR, 0) = -1) Then
            MSTTrimSTD = XS_STR

            ' NO OTHER MATCHES EXIST
            ' -----------------------------------------------------------------------
        Else
            MSTTrimSTD = ProposedMST
        End If

    End Function




    ''' <summary>
    ''' Maps a four-digit legacy reference to six digits by inserting a 0 after the first and the
    ''' second digit. Angle only matters for 1001, 1101 and 1201 to 1212. Example: 1001 becomes
    ''' 100001, or 100004 at Angle 45.
    ''' </summary>
    Friend Function NewAddLossRefNumber(ByRef RefNumberF4 As Integer, Optional ByRef Angle As Integer = 90) As Integer

        ' Returns the new reference number for the given F4 reference number

        Dim i, j As Integer
        Dim TempStr As String
        Dim RefNumberF5 As Integer

        TempStr = ToSTR(RefNumberF4)
        RefNumberF5 = RefNumberF4

        ' The last branch reads the second digit and the last two digits, so RefNumberF4 must have
        ' at least two digits.
        If TempStr.Length >= 2 Then
            i = CInteger(TempStr.Substring(0, 2), False)
        Else
            i = 0
        End If
        If i > 0 And i < 10 Then

        ElseIf i >= 80 Then
            'Cindex 80 is a mixed color group
            TempStr = ToSTR(RefNumberF4)
            ' When the first two digits are 80 or above, only the first and last digits are kept,
            ' with a 0 between them. Example: 8012 becomes 802, and 800 stays 800.
            TempStr = TempStr.Substring(0, 1) & "0" & RightX(TempStr, 1)
            RefNumberF5 = CInteger(TempStr, False)

        Else
            ' Massage refnums that have 4 digits so now they have 6 digits
            '--------------------------------------------------------------
            TempStr = ToSTR(RefNumberF4)
            TempStr = TempStr.Substring(0, 1) & "0" & TempStr.Substring(1, 1) & "0" & TempStr.Substring(TempStr.Length - 2)
            RefNumberF5 = CInteger(TempStr, False)

            Select Case RefNumberF4
                Case 1001 ' Mitre 2 pc no throats Welded
                    Select Case Angle
                        Case 45
                            RefNumberF5 = RefNumberF5 + 3
                    End Select
                Case 1101 ' Mitre 3 pc single throat welded'
                    Select Case Angle
                        Case 15
                            ' 1101 first maps to 101001. Angles 15 to 75 add 1 to 5, so Angle 30
                            ' gives 101003.
                            RefNumberF5 = RefNumberF5 + 2 - 1
                        Case 30
                            RefNumberF5 = RefNumberF5 + 3 - 1
                        Case 45
                            RefNumberF5 = RefNumberF5 + 4 - 1
                        Case 60
                            RefNumberF5 = RefNumberF5 + 5 - 1
                        Case 75
                            RefNumberF5 = RefNumberF5 + 6 - 1
                    End Select
                Case 1201 To 1212 ' Mitre 4 pc single throat welded
                    TempStr = ToSTR(RefNumberF4)
                    ' For 1201 to 1212 the reference is rebuilt from digits 3 and 4 plus 1,
                    ' replacing the value above. Example: 1201 gives 102001 and 1210 gives 111001.
                    ' The angle then adds 1 to 10.
                    j = CInteger(TempStr.Substring(2, 2), False) + 1
                    If j < 10 Then
                        TempStr = TempStr.Substring(0, 1) & "0" & ToSTR(j) & "001"
                    Else
                        TempStr = TempStr.Substring(0, 1) & ToSTR(j) & "001"
                    End If
                    RefNumberF5 = CInteger(TempStr, False)
                    Select Case Angle
                        Case 15 ' A(3)
                            RefNumberF5 = RefNumberF5 + 2 - 1
                        Case 30
                            RefNumberF5 = RefNumberF5 + 3 - 1
                        Case 45
                            RefNumberF5 = RefNumberF5 + 4 - 1
                        Case 60
                            RefNumberF5 = RefNumberF5 + 5 - 1
                        Case 75
                            RefNumberF5 = RefNumberF5 + 6 - 1
                        Case 105
                            RefNumberF5 = RefNumberF5 + 7 - 1
                        Case 120
                            RefNumberF5 = RefNumberF5 + 8 - 1
                        Case 135
                            RefNumberF5 = RefNumberF5 + 9 - 1
                        Case 150
                            RefNumberF5 = RefNumberF5 + 10 - 1
                        Case 165
                            RefNumberF5 = RefNumberF5 + 11 - 1
                    End Select
            End Select
        End If
        NewAddLossRefNumber = RefNumberF5

    End Function

    ''' <summary>
    ''' Converts a legacy loss string token by token and joins the results with single spaces. Empty
    ''' input returns an empty string. The first four characters of each token are its reference
    ''' number.
    ''' </summary>
    Friend Function ConvertF4AddLossString(ByVal LossStringF4 As String) As String

        If EXE_Mode Then On Error GoTo ErrorHandler

        'Purpose: Convert the given Additional F4 Loss String into
        'F5 addloss string
        '--------------------------------------------------------------
        'F4 Loss String form                    Byte 1-4                 Byte 5                 Byte 4,5,6 (Special Angle)
        '   "RefNumber:Quantity"               RefNumber                 Quantity                 (0-999)
        '       "10009015:1"                   1000                           9                      015
        '--------------------------------------------------------------

        Dim pos, SepPos As Integer
        Dim ErrorCode As Integer
        Dim BendType As Integer
        Dim TempString As String
        Dim ValueX As Integer

        'Reference numbers - first two numbers
        'Bend type
        '10 = elbow
        '11 = Termination
        '12 = Mitre

        ConvertF4AddLossString = ""
        '---
        'Check F4 string
        If EmptyString(LossStringF4) Then
            ConvertF4AddLossString = ""
            Exit Function
        End If

        Dim refPart As Integer
        Dim anglePart As Integer
        pos = 1
        SepPos = 1 'Separator type used when reading the loss string
        ErrorCode = 0

        'Loop through the list of additional losses of this pipe
        '--------------------------------------------------------------
        Do While (pos < LossStringF4.Length) And ErrorCode = 0

            'Get the reference number
            '---------------------------------------------------------------------
            GetStringData(LossStringF4, pos, SepPos, TempString, ErrorCode, True)
            If ErrorCode <> 0 Then Exit Do

            ' refPart is the length of the reference number inside a legacy token.
            refPart = 4
            ' A leading 8 marks a user-defined loss. Its reference becomes 800 whatever the other
            ' digits are.
            If CInt(TempString.Substring(0, 1)) = 8 Then
                'UDF add loss
                BendType = 80
                ValueX = 800
            Else
                ' A token shorter than four characters or with non-digit leading characters fails
                ' here. With EXE_Mode set, the handler logs the error and returns the text built
                ' so far, untrimmed.
                BendType = CInteger(TempString.Substring(0, 2), False)            'First 2 numbers (bend type) of F5 add loss
                ValueX = CInteger(TempString.Substring(0, refPart), False)    'Full reference number
            End If

            Select Case BendType
                ' Bend types 1 to 4 come from tokens with a leading 0. The token is kept, with one
                ' more 0 in front.
                Case 1 To 4      '(old 2-bytes)
                    'F4 string format may be used
                    TempString = "0" & TempString

                Case Else                             '(3 bytes)
                    'Construct F5 string separately
                    'Part 1 = full reference number
                    'Part 2 = bend angle

                    If TempString.Length >= refPart + 3 Then
                        ' Characters 5 to 7 are read as the angle only when present. Otherwise the
                        ' angle is 0, which matches no angle case in NewAddLossRefNumber.
                        anglePart = CInteger(TempString.Substring(refPart, 3), False)
                    Else
                        anglePart = 0
                    End If

                    'Find the new reference number
                    ValueX = NewAddLossRefNumber(ValueX, anglePart)

                    'Build the new F5 addlosstable string
                    'If bendtype is a mitre angle then maintain the same structure
                    'for the F5 table with the angle
                    If BendType >= 10 And BendType <= 12 Then
                        ' If the F4 string angle part is 3 bytes, then append the angle
                        '  to the back of the refvalue to allow for 999.001 notation
                        If TempString.Length > refPart + 3 Then
                            ' Bend types 10 to 12 keep the six-digit reference, then three zeros,
                            ' then RightX of the token.
                            TempString = ValueX.ToString("000000") & "000" & RightX(TempString, refPart + 3)
                        Else
                            'Bendtype is 2 bytes in the F4 string or less
                            TempString = ValueX.ToString("000000") & "000"
                        End If
                    ElseIf BendType >= 80 Then
                        'Bendtype is a generic loss
                        TempString = ToSTR(ValueX) & RightX(TempString, 1)
                    Else
                        ' ToString("000000") pads the reference to six digits.
                        TempString = ValueX.ToString("000000") & RightX(TempString, refPart)
                    End If
            End Select

            'Build up new string in F5 format
            ConvertF4AddLossString = ConvertF4AddLossString & " " & TempString

        Loop

        ConvertF4AddLossString = ConvertF4AddLossString.Trim()
        '----------------------------------------------------

        Exit Function


ErrorHandler:
        WriteLog()
        Exit Function

    End Function
    Public Function CalcC1(ByVal RestraintType As Integer, ByVal mu As Single, _
                            ByVal e As Single, ByVal d As Single, _
                            ByVal Elasticity As Single, ByVal RockSoilRigidity As Single) As Single

    End Function


    Public Function CalcWaveSpeed(ByVal Ep As Single, ByVal e As Single, ByVal d As Single, ByVal C1 As Single, ByVal rho As Single, ByVal k As Single) As Single

    End Function

    Friend Sub CheckPipesSupportPartiallyFull()

        'This function checks to see if all pipes that are partially full have supported
        ' slopes and their rough types support them.

    End Sub


    ''' <summary>
    ''' Writes "Reading:Quantity" for each token, plus ":k3inf:K1" when Reading is below 100000,
    ''' joined by single spaces.
    ''' </summary>
    Friend Function ConvertF5AddLossString(ByVal LossStringF5 As String) As String

        If EXE_Mode Then On Error Resume Next

        'Purpose: Convert the given F5 additional loss string into the current
        '         "RefNumber:Quantity:Kinf:K1" format
        'Multiple losses are listed in the string separated by a separator

        Dim RevalueL As String
        Dim Revalue As Integer
        Dim FullRevalue As Integer
        Dim localTempString As String
        Dim pos As Integer
        Dim SepPos As Integer
        Dim ErrorCode As Integer
        Dim Reading As Integer

        ConvertF5AddLossString = ""

        If EmptyString(LossStringF5) Then
            ConvertF5AddLossString = ""
            Exit Function
        End If

        pos = 1

        SepPos = 1 'Separator type used when reading the loss string
        ErrorCode = 0

        'char 1 to 3 of F5 string
        Dim refPart As Integer


        Dim k3inf As Single
        Dim K1 As Single
        Dim Quantity As Integer

        'Loop through the list of additional losses of this pipe
        '--------------------------------------------------------------
        Do While (pos < LossStringF5.Length()) And ErrorCode = 0

            'Find the next loss
            '---------------------------------------------------------------------
            GetStringData(LossStringF5, pos, SepPos, localTempString, ErrorCode, True)
            If ErrorCode <> 0 Then Exit Do

            'Get refnumber
            refPart = 6
            '---------------------------------------------------------------------

            RevalueL = localTempString.Substring(0, 3)
            ' Revalue is the three-character prefix and FullRevalue the six-character prefix.
            Revalue = CInteger(RevalueL, False)

            RevalueL = localTempString.Substring(0, refPart)
            FullRevalue = CInteger(RevalueL, False)

            k3inf = 0.0#
            K1 = 0.0#


            Select Case Revalue
                ' Example: token 00250015002 gives k3inf 500, K1 = 150 / 100 = 1.5 and Quantity 2.
                ' FullRevalue 2500 is below 5000, so Reading is 2 and the output begins 2:2.
                Case 1 To 4      'F4 string is used (2-bytes)
                    refPart = 3
                    RevalueL = localTempString.Substring(refPart, 3)
                    k3inf = CSingle(RevalueL, False, False)

                    RevalueL = localTempString.Substring(refPart + 3, 3)
                    K1 = CSingle(RevalueL, False, False) / 100.0

                    RevalueL = localTempString.Substring(refPart + 6, 2)
                    Quantity = CInteger(RevalueL, False)

                ' Prefixes 100 to 199 carry k3inf in characters 7 to 9 and the quantity in 10 to
                ' 11. Prefixes 200 to 699 carry only a quantity, in characters 7 to 8.
                Case 100 To 199
                    RevalueL = localTempString.Substring(refPart, 3)
                    k3inf = CSingle(RevalueL, False, False)

                    RevalueL = localTempString.Substring(refPart + 3, 2)
                    Quantity = CInteger(RevalueL, False)

                Case 200 To 299
                    RevalueL = localTempString.Substring(refPart, 2)
                    Quantity = CInteger(RevalueL, False)

                Case 300 To 399
                    RevalueL = localTempString.Substring(refPart, 2)
                    Quantity = CInteger(RevalueL, False)

                Case 400 To 699
                    RevalueL = localTempString.Substring(refPart, 2)
                    Quantity = CInteger(RevalueL, False)

                Case Is >= 800
                    ' Prefixes 800 and above are user-defined losses: quantity 1, K1 -1 and k3inf
                    ' from RightX of the token. FullRevalue 99999 makes Reading 800.
                    refPart = 3
                    FullRevalue = 99999
                    Quantity = 1
                    RevalueL = RightX(localTempString, refPart)
                    k3inf = CSingle(RevalueL, False, False)
                    K1 = -1

                Case Else
                    WriteLog()
            End Select

            'Find new refnumber for case where length changes
            Select Case FullRevalue
                ' References below 5000 collapse to the three-digit prefix. The listed six-digit
                ' ranges fold to their first member, so 200007 reads as 200003. Any other
                ' reference passes through.
                Case Is < 5000
                    Reading = Revalue
                Case 99999
                    Reading = 800
                Case 200004 To 200012
                    Reading = 200003
                Case 202002 To 202003
                    Reading = 202001
                Case 205005 To 205013
                    Reading = 205004
                Case 205015 To 205019
                    Reading = 205014
                Case 300004 To 300009
                    Reading = 300003
                Case 302002 To 302003
                    Reading = 302001
                Case 302005 To 302006
                    Reading = 302004

                Case Else
                    'User-UDF specified-No change
                    Reading = FullRevalue
            End Select

            If Not String.IsNullOrEmpty(ConvertF5AddLossString) Then
                ConvertF5AddLossString = ConvertF5AddLossString & " "
            End If
            ConvertF5AddLossString = ConvertF5AddLossString & ToSTR(Reading) & ":" & ToSTR(Quantity)

            Select Case Reading
                ' Six-digit readings get only the reference and the quantity.
                Case Is < 100000
                    ConvertF5AddLossString = ConvertF5AddLossString & ":" & CDecimalWrite(ToSTR(k3inf)) & ":" & CDecimalWrite(ToSTR(K1))
            End Select

        Loop
        '--------------------------------------------------------------

    End Function

    ''' <summary>
    ''' All three outputs stay -1, and their units unchanged, when the lookup fails or the material
    ''' is cylindrical.
    ''' </summary>
    Friend Sub GetTrueDimNonCyl(ByRef PipeIndex As Integer, ByRef TrueCylinder1 As Single, ByRef TrueCylinder1Units As String, ByRef TrueCylinder2 As Single, ByRef TrueCylinder2Units As String, ByRef TrueDiameter As Single, ByRef TrueDiameterUnits As String)
        'PURPOSE:  Obtain the true dimensions of the pipe from the materials database
        '
        'Called by any cancel get new size
        'IndexDir1 - index of mat
        'IndexDir2 - index of size
        'IndexDir3 - index of type
        Dim IndexDir1, IndexDir2, IndexDir3 As Integer


        TrueCylinder1 = -1
        TrueCylinder2 = -1
        TrueDiameter = -1

        'Get the index for the pipe's material/name/type
        With PipeObj(PipeIndex)
            GetPipeMST(.Material, .Size, .MaterialType, IndexDir1, IndexDir2, IndexDir3)
        End With
        If IndexDir1 = 0 Then
            Exit Sub
        ElseIf IndexDir2 = 0 Then
            Exit Sub
        ElseIf IndexDir3 = 0 Then
            Exit Sub

            'Get the mst geometric values
        ElseIf PipeMaterialList(IndexDir1).Geometry = nomGeometryEnum.nomGeomCylinder Then
        Else
            ' Conversion needs to be made here since Pipe_cls directly does a conversion
            With PipeMaterialList(IndexDir1).PipeSize(IndexDir2).PipeType(IndexDir3)
                TrueCylinder1 = .NonCylinder1
                TrueCylinder1Units = .NonCylinder1Units
                TrueCylinder2 = .NonCylinder2
                TrueCylinder2Units = .NonCylinder2Units
                TrueDiameter = .ID
                TrueDiameterUnits = .IDUnits
            End With
        End If

    End Sub

    ''' <summary>
    ''' An empty name returns False without a lookup.
    ''' </summary>
    Friend Function InsulationDatabaseExists(ByRef DBName As String) As Boolean
        Dim index As Integer

        InsulationDatabaseExists = False
        If EmptyString(DBName) Then Exit Function

        index = GetCustomInsulationIndex(DBName)
        If index > 0 Then InsulationDatabaseExists = True
    End Function

    ''' <summary>
    ''' An unlisted type returns Nothing.
    ''' </summary>
    Friend Function GetInsulationTypeText(ByRef insulationType As Integer) As String
        'Purpose: Returns the text of the proper type of insulation
        'index

        Select Case insulationType
            Case thermalInsulationTypeEnum.thermalinsulType_None
                GetInsulationTypeText = "(None)"
            Case thermalInsulationTypeEnum.thermalinsulType_External
                GetInsulationTypeText = "External"
            Case thermalInsulationTypeEnum.thermalinsulType_Internal
                GetInsulationTypeText = "Internal"

        End Select

    End Function


    ''' <summary>
    ''' Same result as GetInsulationComboString: the sorted names joined by |.
    ''' </summary>
    Friend Function GetInsulationSourceString() As String
        'Purpose: returns the string to be added to the pipes insulation combobox(pipestatedlgbox)
        'Called by: DisplayPipes

        Dim hstring1, hstring2 As String
        Dim localIndex As Integer
        Dim dataArray() As String
        Dim localFirstString As Boolean
        Dim localInsulation As Insulation

        ReDim dataArray(NumCustomInsulations)
        hstring1 = "|"
        hstring2 = ""
        localFirstString = True

        For localIndex = 1 To NumCustomInsulations
            localInsulation = CustomInsulationObj(localIndex)

            dataArray(localIndex) = localInsulation.Name
            localInsulation = Nothing
        Next localIndex

        Sort_String_Array(dataArray, NumCustomInsulations)

        For localIndex = 1 To NumCustomInsulations
            If localFirstString = False Then hstring2 = hstring2 & hstring1
            hstring2 = hstring2 & dataArray(localIndex)
            localFirstString = False

        Next localIndex


        GetInsulationSourceString = hstring2

    End Function

    ''' <summary>
    ''' Scales a base friction curve taken at BaseDiameter to ScaledDiameter. Y group 2 of each base
    ''' point holds a region flag. Region 0 and -1 points have their velocity multiplied by
    ''' ScaledDiameter / BaseDiameter. Region 1 points are shifted by 2.5 × shear velocity ×
    ''' ln(ScaledDiameter / BaseDiameter). Base points must list every region 0 and -1 point before
    ''' the region 1 points, because the laminar line is taken from the last two of them.
    ''' </summary>
    Friend Sub NSLCalcScaledCurve(ByVal BaseDiameter As Single, ByVal BaseDataSet As RawDataSet, ByRef ScaledDiameter As Single, ByRef ScaledDataSet As RawDataSet, ByVal RhoSlurry As Single)

        '    Purpose: Create a dataseries via linear extrapoation in the region RENVEVIA Fathom deems as
        '    turbulent based on the Moody chart and extrapolation points based on the
        '    form of the NSL equations. Also, an intersection point is found between the turbulent
        '    line from the second point with the curve from the first and the curve is scaled again
        '    affine with a new line from that intersection point to the second head, flowrate data pair.
        '    Note that this SSS supports only inverse flow curve dataseries.
        Dim b As Integer
        Dim HeadFeet As Single
        Dim FlowrateFPS As Single
        Dim LocalCFR As Single
        Dim LocalDelP As Single
        Dim LocalShearVelocity As Single

        Dim LocalXData(4) As Single
        Dim LocalYData(4) As Single
        Dim LocalIntersect As Single
        Dim LocalHeadValue As Single

        If EXE_Mode Then On Error GoTo ErrorHandler

        'If base data series contains no points then exit out
        '-----------------------------------------------

        If BaseDataSet.NumDataPoints = 0 Then Exit Sub

        'Setup the new data series for the scaled curve
        ScaledDataSet = New RawDataSet

        ' ScaledDataSet is replaced only when the base set has points. An empty base set returns
        ' above and leaves the caller's object as passed. The output has X in feet/sec, group 1 in
        ' ft/100 ft and group 2 holding the region flag.
        With ScaledDataSet
            .ResetNumYGroups(2)

            .XUnits = "feet/sec"
            .YUnits(1) = "ft/100 ft"
            .YUnits(2) = "None"
        End With

        ' These arrays are sized NumDataPoints and used from index 1, so no index NumDataPoints +
        ' 1 exists.
        Dim LocalVFPS(BaseDataSet.NumDataPoints) As Single
        Dim Localhfeet(BaseDataSet.NumDataPoints) As Single
        Dim LocalRegion(BaseDataSet.NumDataPoints) As Integer
        Dim TurbulentPoint As Single
        ' Starts far above any velocity, so the first region 1 point sets TurbulentPoint through
        ' Minimum.
        TurbulentPoint = 1.0E+30
        Dim TurbulentBranch As Boolean
        Dim LaminarBranch As Boolean
        ' These flags read inversely. TurbulentBranch stays True only when no base point has
        ' region 1. LaminarBranch stays True only when no point has region 0 or -1.
        TurbulentBranch = True
        LaminarBranch = True

        ' Determine the orig x-axis int code
        Dim LocalOrigX As Integer
        ' Determine the orig y-axis int code
        Dim LocalOrigY As Integer
        'Set the code for the base x-units
        Select Case GetUnitFamilyIndexFromUnitName(BaseDataSet.XUnits)

            ' LocalOrigX codes are 1 mass rate, 2 velocity, 0 volume rate and 4 unitless. An
            ' unlisted family keeps the default 0 and takes the volume-rate path when Debug.Assert
            ' is compiled out.
            Case UnitFamiliesEnum.unitfamMassRate_lbs
                LocalOrigX = 1
            Case UnitFamiliesEnum.unitfamVelocity_ftps
                LocalOrigX = 2
            Case UnitFamiliesEnum.unitfamVolRate_gpm
                LocalOrigX = 0
            Case UnitFamiliesEnum.unitfamUnitlessRatio
                LocalOrigX = 4
            Case Else
                Debug.Assert(False)
        End Select

        'Fill in the y-axis code
        Select Case GetUnitFamilyIndexFromUnitName(BaseDataSet.YUnits(1))

            ' LocalOrigY codes are 4 friction factor, 6 pressure drop per length and 7 pressure.
            ' Unit family values 6 and 12 both count as pressure.
            Case UnitFamiliesEnum.unitfamFricFactor_ftperft
                LocalOrigY = 4
            Case UnitFamiliesEnum.unitfamDelP_psiaperft
                LocalOrigY = 6
            Case 6, 12 'pressure
                LocalOrigY = 7
            Case Else
                Debug.Assert(False)
        End Select

        '----------------------------------------------------------------------------------------

        For b = 1 To BaseDataSet.NumDataPoints
            With BaseDataSet
                Select Case LocalOrigY
                    Case 4
                        ' Each case derives the other two of LocalCFR, LocalDelP and HeadFeet,
                        ' using LocalDelP = LocalCFR × RhoSlurry × 0.0069444… and HeadFeet =
                        ' LocalDelP × BaseDiameter / 4. Example: LocalCFR 0.02, RhoSlurry 62.4 and
                        ' BaseDiameter 0.5 give LocalDelP ≈ 0.00867 and HeadFeet ≈ 0.00108.
                        LocalCFR = .YValue(b, 1) * Convert_To_FtPerFt(.YUnits(1))
                        LocalDelP = CSng(LocalCFR * RhoSlurry * 0.0069444438888889)
                        HeadFeet = LocalDelP * BaseDiameter / 4

                    Case 6
                        LocalDelP = .YValue(b, 1) * Convert_To_PsiaPerFt(.YUnits(1))
                        HeadFeet = LocalDelP * BaseDiameter / 4
                        LocalCFR = CSng(LocalDelP / (RhoSlurry * 0.0069444438888889))
                    Case 7
                        HeadFeet = .YValue(b, 1) * GetConversionFactor(12, .YUnits(1), "psia")
                        LocalDelP = HeadFeet * 4 / BaseDiameter
                        LocalCFR = CSng(LocalDelP / (RhoSlurry * 0.0069444438888889))
                End Select

                ' flowrate
                Select Case LocalOrigX
                    Case 1 ' ss in lbm/s
                        ' A mass rate becomes a velocity by dividing by RhoSlurry and by the
                        ' 0.785398175 × D² term.
                        FlowrateFPS = .XValue(b) * Convert_To_lbm_s(.XUnits, -1, -1)

                        'for ss flowrate = mass & speed = vol flowrate/area
                        FlowrateFPS = CSng(FlowrateFPS / (RhoSlurry * (0.785398175 * (BaseDiameter ^ 2))))
                    Case 2 ' vs in ft/s
                        FlowrateFPS = .XValue(b) * Convert_to_FPS(.XUnits)

                    Case 0 ' flowrate in ft3/s
                        'speed of flow = flowrate/area
                        FlowrateFPS = .XValue(b) * Convert_To_CFS(.XUnits)
                        ' Example: 0.5 ft³/s in a 0.5 ft pipe gives 0.5 / (0.785398175 × 0.25) ≈
                        ' 2.55 ft/s.
                        FlowrateFPS = CSng(FlowrateFPS / (0.785398175 * (BaseDiameter ^ 2)))
                    Case 4 ' flowrate in unitless
                        FlowrateFPS = .XValue(b) * Convert_To_inverseseconds(.XUnits)
                        FlowrateFPS = FlowrateFPS * BaseDiameter / 8
                End Select

                'Setup variables for moody chart calculations
                LocalShearVelocity = CSng(((HeadFeet / RhoSlurry) / 0.0002158399718807119) ^ 0.5)

                ' Region flags are rounded to the nearest integer. Values other than -1, 0 and 1
                ' match no case, so LocalVFPS stays 0 for them.
                LocalRegion(b) = NearInteger(BaseDataSet.YValue(b, 2), True)
                Select Case LocalRegion(b)

                    ' Example: with ScaledDiameter / BaseDiameter = 2, a velocity of 5 ft/s
                    ' becomes 10 ft/s.
                    Case 0
                        ' linearly scale the curve
                        LocalVFPS(b) = CSng((FlowrateFPS * ScaledDiameter / BaseDiameter))
                        LaminarBranch = False
                    ' Example: 5 ft/s with a shear velocity of 0.2 ft/s and a diameter ratio of 2
                    ' gives 5 + 2.5 × 0.2 × ln 2 ≈ 5.35 ft/s. A ratio below 1 lowers the velocity
                    ' instead.
                    Case 1
                        'find hydraulically smooth pipe's flowrate
                        LocalVFPS(b) = CSng(FlowrateFPS + (2.5 * LocalShearVelocity * Math.Log((ScaledDiameter / BaseDiameter))))
                        TurbulentPoint = CSng(CommonNumbers.Minimum(LocalVFPS(b), TurbulentPoint))
                        TurbulentBranch = False
                    Case -1
                        ' point should only be linearly scaled
                        LocalVFPS(b) = CSng(FlowrateFPS * ScaledDiameter / BaseDiameter)
                        TurbulentBranch = False
                        LaminarBranch = False
                End Select

                ' Head per 100 ft scales with BaseDiameter / ScaledDiameter. Example: LocalCFR
                ' 0.02, BaseDiameter 0.5 and ScaledDiameter 1 give 1.0 ft/100 ft.
                Localhfeet(b) = CSng(((((LocalCFR * 100) * BaseDiameter) / ScaledDiameter)))
            End With
        Next b

        For b = 1 To BaseDataSet.NumDataPoints
            'Set base value to turbulent if base value is above the turbulent point
            If LocalRegion(b) = 0 Then
                ' Region 0 points that scale past the lowest scaled turbulent velocity become
                ' region 2, which the next loop does not write.
                If LocalVFPS(b) > TurbulentPoint Then LocalRegion(b) = 2
            End If
        Next b


        Dim LocalCount As Integer
        Dim IntersectionFound As Boolean
        'fill in the data
        Dim k As Integer ' head   no_data type count (required for every base data pt)
        IntersectionFound = False
        LocalCount = 0
        For b = 1 To BaseDataSet.NumDataPoints

            ' Only region 0 and 1 points are written here. Region -1 points and relabeled region 2
            ' points are left out.
            Select Case LocalRegion(b)

                Case 0
                    With ScaledDataSet
                        'Store the subsequent base points
                        k = .AddXYData(LocalVFPS(b), Localhfeet(b), 1, 0, False)
                        k = .AddXYData(LocalVFPS(b), CSng(LocalRegion(b)), 2, k, False)

                        ' LocalCount keeps the last region 0 base index, used as the second
                        ' laminar point of the intersection.
                        LocalCount = b
                    End With
                Case 1

                    ' At this point all the laminar points have been found
                    '   and the next base point is lower than the current
                    '   turbulent point
                    If Not IntersectionFound And Not LaminarBranch Then
                        ' The intersection is built once, at the first region 1 point, and only
                        ' when some region 0 or -1 point exists.
                        IntersectionFound = True

                        ' With LocalCount 0 or 1 the laminar line runs through base points 1 and
                        ' 2. With 0, base point 1 is also written first so the curve starts there.
                        Select Case LocalCount
                            'All the points are hydraulically smooth
                            Case 1
                                LocalCount = 2
                                'There are no laminar data points
                            Case 0
                                LocalCount = 2
                                With ScaledDataSet
                                    k = .AddXYData(LocalVFPS(1), Localhfeet(1), 1, 0, False)
                                    k = .AddXYData(LocalVFPS(1), 0, 2, k, False)
                                End With
                        End Select

                        'Find intersection point
                        LocalXData(1) = LocalVFPS(LocalCount - 1)
                        LocalXData(2) = LocalVFPS(LocalCount)
                        LocalXData(3) = LocalVFPS(b)
                        ' Reads base point b + 1, so the first region 1 point must not be the last
                        ' base point.
                        LocalXData(4) = LocalVFPS(b + 1)

                        LocalYData(1) = Localhfeet(LocalCount - 1)
                        LocalYData(2) = Localhfeet(LocalCount)
                        LocalYData(3) = Localhfeet(b)
                        LocalYData(4) = Localhfeet(b + 1)

                        '--------------------------------------------
                        'Find the intersection point between the line formed by laminar1 and laminar2 and
                        'the line formed by turb1 and turb2.
                        '--------------------------------------------

                        InterpolateTwoLineIntersection(LocalXData(1), LocalXData(2), LocalXData(3), LocalXData(4), LocalYData(1), LocalYData(2), LocalYData(3), LocalYData(4), LocalIntersect, LocalHeadValue)

                        'Add intersection point to dataseries
                        With ScaledDataSet
                            k = .AddXYData(LocalIntersect, LocalHeadValue, 1, 0, False)
                            ' The intersection row carries flag -1 in group 2.
                            k = .AddXYData(LocalIntersect, -1.0F, 2, k, False)
                        End With
                    End If

                    With ScaledDataSet
                        ' attatch the b value
                        k = .AddXYData(LocalVFPS(b), Localhfeet(b), 1, 0, False)
                        k = .AddXYData(LocalVFPS(b), CSng(LocalRegion(b)), 2, k, False)
                    End With
            End Select
        Next b

        'Add all the turbulent values
        If Not TurbulentBranch Then
            ' When turbulent points exist, region 0 rows beyond LocalIntersect are dropped, except
            ' the first row. The rows are walked from the end, so a removal skips no row.
            With ScaledDataSet
                For b = .NumDataPoints To 1 Step -1
                    If CInt(.YValue(b, 2)) = 0 Then
                        If .XValue(b) > LocalIntersect And b > 1 Then
                            .RemoveRow(b)
                        End If
                    End If
                Next
            End With
        End If

        If ScaledDiameter < BaseDiameter And Not LaminarBranch Then
            ' When shrinking with laminar points present, region 1 rows left of LocalIntersect are
            ' dropped, except the last row. The rows are walked from the end, as above.
            With ScaledDataSet
                For b = .NumDataPoints To 1 Step -1
                    Select Case CInt(.YValue(b, 2))
                        Case 1
                            If .XValue(b) < LocalIntersect And b < .NumDataPoints Then
                                .RemoveRow(b)
                            End If
                    End Select
                Next
            End With
        End If

        'Setup the y values for the dataseries
        ScaledDataSet.SetupArraysInSolverUnits(-1, -1, -1, False, -1)
        Exit Sub

ErrorHandler:
        WriteLog()
        Exit Sub


    End Sub


    ''' <summary>
    ''' Splits the pipe's segments into groups. AllSegLengths, AllElevations and IsChecked are read
    ''' from index 1. IsChecked(I) True ends a pipe after segment I, and segment IsChecked.Count - 1
    ''' always ends the last one. The first group goes back into OrigPipe and each later group into
    ''' a new copy. Example: with IsChecked.Count 5 and only IsChecked(2) True, segments 1 and 2
    ''' stay in OrigPipe. Segments 3 and 4 form the one pipe in NewPipes.
    ''' </summary>
    Friend Sub SplitPipeIntermediateElev_CreateNewPipes(ByRef OrigPipe As Pipe_Cls, ByRef AllSegLengths As List(Of Single), ByRef AllElevations As List(Of Single), ByRef NewPipes As List(Of Pipe_Cls), ByVal IsChecked As List(Of Boolean))

        Dim NewPipe As Pipe_Cls = New Pipe_Cls
        Dim I As Integer = 0
        Dim UseExistingPipe As Boolean = False

        'Delete the pipe to be split
        WorkspaceDelete(False, True, UndoRedoMgr.ActionSetTypeEnum.actionSetSplitPipeIntermediateElev, False, True, True)

        'Undo the delete (added to same undo set)
        ProcessClipStr(FORMWorkspace.UndoString, 0, FORMWorkspace.DiagramWS, ProcessClipStrOffsetEnum.none, True, UndoRedoMgr.ActionSetTypeEnum.actionSetSplitPipeIntermediateElev)

        ' The restored pipe is taken from the last PipeObj slot, so the delete and its undo must
        ' run first. The caller's OrigPipe reference is replaced here.
        OrigPipe = PipeObj(MaxPipeIndex)
        OrigPipe.ClearAllLengthSegments()

        'Create all of the new pipes with their appropriate length segments
        Do
            I = I + 1
            If UseExistingPipe Then
                NewPipe.AddLengthSegment(CSingle(CStr(AllSegLengths(I)), False, False), AllElevations(I))
            Else
                OrigPipe.AddLengthSegment(CSingle(CStr(AllSegLengths(I)), False, False), AllElevations(I))
            End If
            ' Continue Do still reaches the Loop Until test, so an unchecked segment only keeps
            ' filling the current pipe.
            If I < IsChecked.Count - 1 AndAlso Not IsChecked(I) Then
                Continue Do
            End If

            'Add Pipe
            If UseExistingPipe Then
                NewPipes.Add(NewPipe)
            Else
                UseExistingPipe = True
            End If

            'Create another pipe
            NewPipe = New Pipe_Cls
            NewPipe.CopyMeFrom(OrigPipe, 3)
            NewPipe.ClearAllLengthSegments()
            ' Each new pipe begins at the elevation where the previous group ended.
            NewPipe.BeginElevation = AllElevations(I)
        Loop Until I >= IsChecked.Count - 1

    End Sub

    ''' <summary>
    ''' Creates one branch junction per selected elevation, in list order. NewJctNames needs at
    ''' least as many entries as SelectedElevations. Elevation units follow the pipe's length units.
    ''' </summary>
    Friend Sub SplitPipeIntermediateElev_CreateNewJcts(ByRef OrigPipe As Pipe_Cls, ByRef SelectedElevations As List(Of Single), ByRef NewJctNames As List(Of String), ByRef NewJcts As List(Of JunctionCommon))

        Dim LocalNewJct As JunctionCommon = New JunctionCommon

        'Setup any new selected elevation junctions
        For I As Integer = 0 To SelectedElevations.Count - 1
            LocalNewJct = New JunctionCommon
            LocalNewJct.InitializeJctType(JunctionTypeEnum.BRANCH)
            LocalNewJct.Elevation = SelectedElevations(I)
            LocalNewJct.ElevationUnits = OrigPipe.LengthUnits
            If NewJctNames(I).Length > 0 Then
                LocalNewJct.Name = NewJctNames(I)
            Else
                LocalNewJct.Name = ""
            End If
            NewJcts.Add(LocalNewJct)
        Next I

    End Sub

    ''' <summary>
    ''' Spaces NewJcts evenly between the pipe's end junctions and draws NewPipes between them.
    ''' DistanceError is written only when the spacing check fails, and then to 1, so the caller
    ''' must reset it beforehand. This sub finalizes the undo set that the delete in
    ''' SplitPipeIntermediateElev_CreateNewPipes opened.
    ''' </summary>
    Friend Sub SplitPipeIntermediateElev_ConnectAndAdd(ByRef OrigPipe As Pipe_Cls, ByRef NewPipes As List(Of Pipe_Cls), ByRef NewJcts As List(Of JunctionCommon), ByRef DistanceError As Integer)

        Dim LocalAllCenters As List(Of PointF) = New List(Of PointF)

        LocalAllCenters.Add(JctObj(OrigPipe.UpstreamJctIndex).GoJunction.Center)
        LocalAllCenters.Add(JctObj(OrigPipe.DownstreamJctIndex).GoJunction.Center)

        Dim LocalXDif As Single = LocalAllCenters(1).X - LocalAllCenters(0).X
        Dim LocalYDif As Single = LocalAllCenters(1).Y - LocalAllCenters(0).Y
        Dim localPt As PointF
        Dim LocalJctBranchIndex As Integer


        'Check the total length specified
        If LocalXDif <> 0 And LocalYDif = 0 Then
            ' Each gap must be at least 32 workspace units along the line's axis. Example: 3 new
            ' junctions over 100 units give gaps of 25, which is rejected.
            If Math.Abs(LocalXDif / (NewJcts.Count + 1)) < 32 Then
                'Distance is less than 32 between junctions
                ShowMessage("Distance between endpoint junctions is too small for the number of new junctions being added.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                DistanceError = 1
                ' This sub has not changed the workspace yet when it returns here.
                Exit Sub
            End If
        ElseIf LocalXDif = 0 And LocalYDif <> 0 Then
            If Math.Abs(LocalYDif / (NewJcts.Count + 1)) < 32 Then
                'All junctions are too close together
                ShowMessage("Distance between endpoint junctions is too small for the number of new junctions being added.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                DistanceError = 1
                Exit Sub
            End If
        Else
            ' A diagonal line fails only when both components of a gap are below 32. Coincident
            ' end centers also land here and fail.
            If Math.Abs(LocalXDif / (NewJcts.Count + 1)) < 32 And Math.Abs(LocalYDif / (NewJcts.Count + 1)) < 32 Then
                'All junctions are too close together
                ShowMessage("Distance between endpoint junctions is too small for the number of new junctions being added.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                DistanceError = 1
                Exit Sub
            End If
        End If

        'Now re-specify the center coordinates for all of the new junctions
        For PtIndex As Integer = 1 To NewJcts.Count
            'Specify center coordinates of junction
            localPt.X = LocalAllCenters(0).X + PtIndex * (LocalXDif / (NewJcts.Count + 1))
            localPt.Y = LocalAllCenters(0).Y + PtIndex * (LocalYDif / (NewJcts.Count + 1))
            ' Inserting before the last element keeps the list ordered from the upstream center to
            ' the downstream center. Example: ends at (0,0) and (200,0) with 3 junctions give
            ' centers at 50, 100 and 150.
            LocalAllCenters.Insert(LocalAllCenters.Count - 1, localPt)
        Next PtIndex

        'Now re-specify the end coordinates of the original pipe (the first piece of it)
        'Pipes p1...pn have the specified lengths, and pipe Lp = pipe 1
        OrigPipe.GoPipe.RealLink.SetPoint(1, LocalAllCenters(1))

        ' The original pipe now ends at the first new center, LocalAllCenters(1).
        OrigPipe.GoPipe.AFTPipe.UpdateLabel(True)
        UpdateObjectLabel(OrigPipe.GoPipe)

        'Loop through each pipe to add on each new pipe
        ModelChangeEffect(-1, True, False)
        ' MaxPipeIndex still refers to the restored original pipe at this point.
        PipeChangeEffect(MaxPipeIndex, True)
        Dim secondPipePt As Integer
        secondPipePt = 2
        Dim LocalPipeNum As Integer
        For IndexNewPipes As Integer = 0 To NewPipes.Count - 1
            ' Pipe k (0-based) is drawn from center k + 1 to center k + 2, so NewPipes.Count must
            ' not exceed NewJcts.Count.
            MaxPipeIndex = MaxPipeIndex + 1
            LocalPipeNum = FindAvailPipeNum(-1)
            ReDim Preserve PipeObj(MaxPipeIndex)
            PipeObj(MaxPipeIndex) = New Pipe_Cls
            ' Number and PipeIndex copied by CopyMeFrom are overwritten next with a free number
            ' and this slot.
            PipeObj(MaxPipeIndex).CopyMeFrom(NewPipes(IndexNewPipes), 0)

            PipeObj(MaxPipeIndex).Number = LocalPipeNum
            PipeObj(MaxPipeIndex).PipeIndex = MaxPipeIndex

            'Remove losses from the pipe (CopyMeFrom copies losses from the adjacent pipe)
            PipeObj(MaxPipeIndex).RemoveLossesFromPipe(PipeIndexFromTag(OrigPipe.Number))

            ' Draw the new line
            PipeObj(MaxPipeIndex).GoPipe.AFTPipe = PipeObj(MaxPipeIndex)

            'Add pipe to the workspace
            FORMWorkspace.DiagramWS.AllowSelect = False

            'Associate current pipe with the current scenario instance
            PipeObj(MaxPipeIndex).ScenarioName = ScenarioMgr.CurrentPathName
            FORMWorkspace.GoCurrentPipe = PipeObj(MaxPipeIndex).GoPipe
            FORMWorkspace.DiagramWS.Document.Add(FORMWorkspace.GoCurrentPipe)
            FORMWorkspace.DiagramWS.Document.LinksLayer.MoveBefore(Nothing, FORMWorkspace.GoCurrentPipe)

            'Specify the new lines's new endpoints
            PipeObj(MaxPipeIndex).GoPipe.RealLink.SetPoint(0, LocalAllCenters(secondPipePt - 1))
            PipeObj(MaxPipeIndex).GoPipe.RealLink.SetPoint(1, LocalAllCenters(secondPipePt))
            secondPipePt = secondPipePt + 1

            'PIPE AutoConnects, when we draw a line automatically
            PipeObj(MaxPipeIndex).GoPipe.AFTSnapToGrid(FORMWorkspace.DiagramWS, UndoRedoMgr.ActionSetTypeEnum.actionSetUndefined)


            FORMWorkspace.GoCurrentPipe.AFTPipe.UpdateLabel(True)

            UpdateObjectLabel(FORMWorkspace.GoCurrentPipe)

            ModelChangeEffect(-1, True, False)
            PipeChangeEffect(MaxPipeIndex, True)

            UndoRedoManager.AddAction_WorkspaceAdd(UndoRedoMgr.actionObjTypeEnum.actionObjTypePipe, PipeObj(MaxPipeIndex).Number, UndoRedoMgr.ActionSetTypeEnum.actionSetSplitPipeIntermediateElev)

        Next IndexNewPipes

        'Now specify the center coordinates for all of the new junctions
        secondPipePt = 1
        ' Junction k (0-based) sits at LocalAllCenters(k + 1), where pipe k - 1 (or the original
        ' pipe) ends and pipe k starts. LocalPipeNum is reused here for the junction number.
        For IndexNewJcts As Integer = 0 To NewJcts.Count - 1
            MaxJctIndex = MaxJctIndex + 1
            ' The branch count and JctBranch grow together, so JctBranch(LocalJctBranchIndex)
            ' exists for this junction.
            ComponentData.NumberOfComponentTypes(JunctionTypeEnum.BRANCH) = ComponentData.NumberOfComponentTypes(JunctionTypeEnum.BRANCH) + 1
            LocalJctBranchIndex = ComponentData.NumberOfComponentTypes(JunctionTypeEnum.BRANCH)
            ReDim Preserve JctBranch(LocalJctBranchIndex)
            LocalPipeNum = FindAvailJctNum(-1)
            ReDim Preserve JctObj(MaxJctIndex)
            JctObj(MaxJctIndex) = New JunctionCommon
            JctObj(MaxJctIndex).InitializeJctType(JunctionTypeEnum.BRANCH)
            JctObj(MaxJctIndex).CopyMeFrom(NewJcts(IndexNewJcts), 0)

            JctObj(MaxJctIndex).Number = LocalPipeNum
            JctObj(MaxJctIndex).JctIndex = MaxJctIndex
            JctObj(MaxJctIndex).GoJunction.AFTJunction = JctObj(MaxJctIndex)

            ' Add junction icon to workspace
            '----------------------------------------------

            'Add junction to the workspace
            FORMWorkspace.DiagramWS.AllowSelect = False

            'Associate current junction and its label with the current scenario instance
            JctObj(MaxJctIndex).ScenarioName = ScenarioMgr.CurrentPathName
            FORMWorkspace.GoCurrentJunction = JctObj(MaxJctIndex).GoJunction
            FORMWorkspace.DiagramWS.Document.Add(FORMWorkspace.GoCurrentJunction)
            FORMWorkspace.DiagramWS.Document.DefaultLayer.MoveAfter(Nothing, FORMWorkspace.GoCurrentJunction)
            FORMWorkspace.DiagramWS.Document.Add(FORMWorkspace.GoCurrentJunction.AFTLabel)
            FORMWorkspace.DiagramWS.Document.DefaultLayer.MoveAfter(Nothing, FORMWorkspace.GoCurrentJunction.AFTLabel)

            'Specify center coordinates of junction
            JctObj(MaxJctIndex).GoJunction.Center = LocalAllCenters(secondPipePt)
            secondPipePt = secondPipePt + 1

            'Make sure the angle, rotation, and color are correct
            JctObj(MaxJctIndex).GoJunction.Image.Image = GetJunctionIcon(JunctionTypeEnum.BRANCH, _
                ComponentData.ToolboxData(JunctionTypeEnum.BRANCH).UserDefaultIcon, _
                RotateFlipType.RotateNoneFlipNone, ComponentData.ToolboxData(JunctionTypeEnum.BRANCH).UserDefaultColor, False)

            'The icon should auto snap to grid
            JctObj(MaxJctIndex).GoJunction.AFTSnapToGrid(FORMWorkspace.DiagramWS, UndoRedoMgr.ActionSetTypeEnum.actionSetUndefined)

            ' Add the icon to the current branch object list
            JctBranch(LocalJctBranchIndex) = JctObj(MaxJctIndex)

            ModelChangeEffect(-1, True, False)
            JctChangeEffect(MaxJctIndex, True)

            SetModelStatus(False, False, True)

            UndoRedoManager.AddAction_WorkspaceAdd(UndoRedoMgr.actionObjTypeEnum.actionObjTypeJct, JctObj(MaxJctIndex).Number, UndoRedoMgr.ActionSetTypeEnum.actionSetSplitPipeIntermediateElev)

        Next IndexNewJcts

        ' Connections are made once, after every pipe and junction sits at its center.
        AutoConnectAll(False, False)
        UndoRedoManager.FinalizeUndoSet(False)

    End Sub

    Friend Sub ResetPipeElevationsToJcts()

        'Reset the elevations to match that of their upstream and downstream nodes
        For i As Integer = 1 To MaxPipeIndex
            PipeObj(i).SetEndElevationsToJcts()
        Next

    End Sub

    ''' <summary>
    ''' Filter for the pipe list loaders: all pipes, only pipes that are not junction connectors, or
    ''' only junction connectors.
    ''' </summary>
    Friend Enum pipeListLoadType As Integer
        All = 0
        NormalPipes = 1
        JctConnectors = 2
    End Enum

End Module
