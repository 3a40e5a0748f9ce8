Option Compare Text
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid.Classic


Imports CodeBase.CommonNumbers
Imports CodeBase.Common_Mod
Imports CodeBase.CommonControls
Imports EGIS.ShapeFileLib
Imports System.Runtime.InteropServices
Imports System.ServiceModel.Channels
Imports System.Security.Cryptography

Partial Friend Module ComponentData

    Partial Structure SystemProperties
        Dim Density As Single
        Dim DensityUnits As String
        Dim Viscosity As Single
        Dim ViscosityUnits As String
        Dim BulkModulus As Single
        Dim BulkModulusUnits As String
        Dim Temperature As Single
        Dim TemperatureUnits As String
        Dim Pressure As Single
        Dim PressureUnits As String
        Dim PAmbientPSIA As Single      '' defined if Ambient Pressure is constant
        Dim AmbientPressure As Single     'Atmospheric or Fluid Vapor Pressure
        Dim AmbientPressureUnits As String  'Atmospheric or Fluid Vapor Pressure
        Dim VaporPressure As Single
        Dim VaporPressureUnits As String
        Dim Gravity As Single
        Dim VariableProperties As Integer
        Dim ConstantDensity As Integer
        Dim HeatXferAvailable As Integer
        Dim SlurryType As slrSlurryTypeEnum
        Dim SlurryCalcMethod As slurrycalcEnum
        Dim ReTransLam As Single
        Dim ReTransTurb As Single
        '' this has been used in Tank Module but the info is now stored in Tank object
        Dim FractionUnitsType As Integer 'Enum  'FractionEnum
        Dim InterpolationAccuracy As Integer
        Dim DatabaseSource As Integer
        Dim NumberOfProjectFluids As Integer         '' this is the number of fluids in the Project (not including the primary or base fluid)
        Dim ProjectFluid() As Fluid
        '' NOTE: new procedures RemoveAllProjectFluidDefs, ClearAllProjectFluidData, and Load_Default_SystemProperties_For_NewScenario
        '' must be updated if any new fluid related items are added to the SystemProperties Structure
        Dim AmbientPressureVariation As AmbientPressureVariationEnum
        Dim AmbientPressureTable As RawDataSet '' XY table of pressure versus Time
        Dim AmbientPressSubZeroDensity As Single
        Dim AmbientPressSubZeroDensityUnits As String
        Dim AmbientPressSubZeroDenity_Lbm_p_ft3 As Single
        Dim StateModel As StateModelEnum
        Dim EnthalpyModel As EnthalpyModelEnum
        Dim GammaAccuracy As Integer
        Dim SonicSpeedAccuracy As Integer
        Dim GammaSource As Integer
        Dim GammaUser As Single
        Dim CompressibilityFactorUser As Single
        Dim AccelerationSource As Integer
        Dim STPTemperature As Single
        Dim STPTemperatureUnits As String
        Dim STPPressure As Single
        Dim STPPressureUnits As String
        ''new for 64
        Dim ViscosityData As ViscosityModel '' This is where the new Viscosity Model is stored (Item Properties, Fluid has been changed)

        Dim SyBinghamSolver As Single
        Dim RcBinghamSolver As Single
        Dim KPowerLawSolver As Single
        Dim nPowerLawSolver As Single
        Dim KHerschelBulkleySolver As Single     '' used to calculate initial turbulent flow rate for Transient solver when reduced velocity is in turbulent regime
        Dim nHerschelBulkleySolver As Single     '' used to calculate initial turbulent flow rate for Transient solver when reduced velocity is in turbulent regime
        Dim SyHerschelBulkleySolver As Single    '' used to calculate initial turbulent flow rate for Transient solver when reduced velocity is in turbulent regime
        Dim KCorrectForNonnewtonian As Integer 'YesNoEnum
        Dim KCorrectForNonnewtonianMethod As kcorrectTypeEnum
        Dim KCorrectForNonnewtonianApplied As Boolean
        Dim KCorrectForNonnewtonianJctsUsed As Integer
        Dim UseATKFInTurbulent As Boolean       '' flag that enables the use of the atkf method on the turbulent side of transition
        Dim ATKFMethod As ATKFMethodEnum

        Dim AltLossFactorMethod_DEAD As alternateLossMethodEnum
        Dim ChempakPhase As Integer 'ChempakPhaseEnum         '' Gas, Liquid, or Mixture
        Dim VariableGExists As Integer
        Dim VariableGTable As RawDataSet
        Dim StartIndex As Integer

        Friend Function GetSysPropParamDictionary() As Dictionary(Of Integer, String)
            Dim d As New Dictionary(Of Integer, String)
            If EXE_Mode Then On Error Resume Next
            With d
                .Add(1, "Fluid Name")
                .Add(2, "Fluid Library")
                .Add(3, "Equation of State")
                .Add(4, "Enthalpy Model")
                .Add(6, "Fluid Accuracy")

                If SSLEnabled Then
                    .Add(12, "Solids Definition")
                    .Add(13, "Slurry Definition")
                End If
                '' Environmental propreties are reserved 20 - 30 and are added in a new local sub procedure "GetEnvironmentalPropertiesParamDictionary"
            End With
            Return d
        End Function

        Friend Function GetEnvironmentalPropertiesParamDictionary() As Dictionary(Of Integer, String)
            Dim d As New Dictionary(Of Integer, String)
            If EXE_Mode Then On Error Resume Next
            With d
                .Add(8, "Atmospheric Pressure, STP")
                .Add(9, "Transition Reynolds Numbers")
            End With
            Return d
        End Function

    End Structure    '' End of SystemProperties

    Friend Sub SetRawDataReferences(ByRef JctIndex As Integer)
        Dim FirstJct, LastJct, JctJ, Index, PumpConfigIndex As Integer
        If EXE_Mode Then On Error Resume Next
        If JctIndex = 0 Then    'Update All
            FirstJct = 1
            LastJct = MaxJctIndex
            RawDataManager.ClearAllReferences(ScenarioMgr.CurrentNumber)
        Else
            FirstJct = JctIndex
            LastJct = JctIndex
        End If
        '' Loop through all headifc devices and update raw data file access
        For JctJ = FirstJct To LastJct
            '' First set the headifc device reference
            With JctObj(JctJ)
                If .RawDataFileName <> "None" Then
                    Index = RawDataManager.AddRawDataReference(.RawDataFileName, .Number, ScenarioMgr.CurrentNumber, 1)
                    If Index = 0 Then
                        .RawDataFileName = "None"
                    End If
                End If

                If JctObj(JctJ).JctType = JunctionTypeEnum.PUMP Then   '' pump
                    With JctObj(JctJ).JPump
                        For PumpConfigIndex = 1 To .NumConfigs
                            With .PumpConfig(PumpConfigIndex)
                                If .RawDataFileName <> "None" Then
                                    Index = RawDataManager.AddRawDataReference(.RawDataFileName, JctObj(JctJ).Number, ScenarioMgr.CurrentNumber, 1)
                                    If Index = 0 Then
                                        .RawDataFileName = "None"
                                    End If
                                End If
                            End With
                        Next    '' PumpConfig
                    End With
                End If

                If JctObj(JctJ).JctType = JunctionTypeEnum.HEAT_EXCH Then   '' heat exchanger
                    With JctObj(JctJ)
                        Index = RawDataManager.AddRawDataReference(.JHeatExch.HeatRateRawDataFileName, .Number, ScenarioMgr.CurrentNumber, 1)
                        If Index = 0 Then
                            .JHeatExch.HeatRateRawDataFileName = "None"
                        End If
                    End With
                End If

            End With    '' JctObj
        Next    '' JctJ   '' Next Headifc device

    End Sub

    Friend Function AreAllObjDefined() As Boolean
        Dim PipeI, JctJ As Integer
        If EXE_Mode Then On Error Resume Next
        AreAllObjDefined = True
        If MaxPipeIndex < 1 Or MaxJctIndex < 2 Then
            AreAllObjDefined = False
        Else
            For PipeI = 1 To MaxPipeIndex
                If Not PipeObj(PipeI).Defined Then
                    AreAllObjDefined = False
                    Exit Function
                End If
            Next PipeI
            For JctJ = 1 To MaxJctIndex
                If Not JctObj(JctJ).Defined Then
                    AreAllObjDefined = False
                    Exit For
                End If
            Next JctJ
        End If
    End Function

    Friend Sub LoadModuleStartDefaults()

        GSCTotkenState = copyproStateEnum.copyproStateUnknown
        XTSTotkenState = copyproStateEnum.copyproStateNotValid
        SSLTotkenState = copyproStateEnum.copyproStateNotValid
        APSTotkenState = copyproStateEnum.copyproStateUnknown
        ANSTotkenState = copyproStateEnum.copyproStateUnknown

    End Sub

    Public Sub Initialize()
        OutputData.Initialize()
        ParameterData.Initialize()
        WorkspacePref.Initialize()
        AddLossDefs.Initialize()

    End Sub

    Friend Function Clear_EquivLength_From_Scenario()
        Dim ReturnCode, JctJ, PipeI As Integer
        Dim JctElem As JunctionCommon
        For JctJ = 1 To MaxJctIndex
            JctElem = JctObj(JctJ)
            With JctElem
                If .JctType = 8 Then   '' valve
                    If .JValve.ValveSource = valveSourceEnum.valveSourceEquivLength Then
                        .JValve.ValveSource = valveSourceEnum.valveSourceUser
                        .JValve.LossValueUser = -1.0#
                        ReturnCode = .IsJctDefined(False, True)
                    End If
                ElseIf .JctType = 6 Then   '' elbow
                    If .JElbow.ElbowType = 5 Then
                        .JElbow.ElbowType = 3  '' change elbow type to k value table
                        .JElbow.LossValueUser = -1.0#
                        ReturnCode = .IsJctDefined(True, False)
                    End If
                End If
            End With
        Next JctJ
        '' next remove from all pipes
        For PipeI = 1 To MaxPipeIndex
            With PipeObj(PipeI)

                .PipeTotalEquivLengthFeet = 0.0#
                .NumberOfEquivLengthTypes = 0
                Dim i As Integer
                For i = 0 To 7
                    .PipeEquivLengthTableQuantities(i) = 0
                Next i
            End With
        Next PipeI
    End Function


    Friend Function Clear_Darby3K_From_Scenario()
        Dim ReturnCode, JctJ, PipeI, LossJ, LossIndex As Integer
        Dim JctElem As JunctionCommon
        For JctJ = 1 To MaxJctIndex
            JctElem = JctObj(JctJ)
            With JctElem
                If .JctType = 8 Then   '' valve
                    If .JValve.ValveSource = valveSourceEnum.valveSourceDarby3K Then
                        .JValve.ValveSource = valveSourceEnum.valveSourceUser
                        .JValve.LossValueUser = -1.0#
                        ReturnCode = .IsJctDefined(False, True)
                    End If
                ElseIf .JctType = 6 Then   '' elbow
                    If .JElbow.ElbowType = 4 Then
                        .JElbow.ElbowType = 3  '' change elbow type to k value table
                        .JElbow.LossValueUser = -1.0#
                        ReturnCode = .IsJctDefined(True, False)
                    End If
                End If
            End With
        Next JctJ
        '' next remove from all pipes
        For PipeI = 1 To MaxPipeIndex
            With PipeObj(PipeI)
                For LossJ = 1 To .AddLossObj.NumAddLosses
                    LossIndex = .AddLossObj.LossIndex(LossJ)
                    If LossIndex > 0 Then
                        If AddLossMgr.AddLossItem(LossIndex).Source = FittingLossItem.addlossSourceEnum.addlossSourceDarby3K Then
                            .AddLossObj.RemoveLoss(LossJ)
                            .PipeLossString = .AddLossObj.BuildLossString
                        End If
                    End If
                Next LossJ
            End With
        Next PipeI
    End Function

    Friend Function Clear_Traditional_1K_From_Scenario()
        Dim PipeI As Integer

        For PipeI = 1 To MaxPipeIndex
            With PipeObj(PipeI)
                .Losses = 0
                .PipeLossString = ""
                .AddLossObj.ClearAllAddLosses()
                '' 1.7.2.69  currently 5/26/2022 no longer clearing KValveSingle
                '' 1.7.2.70  no longer clearing InsulationThkIN, or LossFactor on 5/31/2022
                '' it appears we want to keep these items if the user selects reconstruct
            End With
        Next PipeI

    End Function

    Friend Sub SetGuideColorDefaults(ByRef LocalGuideSettings As GuideSettingsStruct)
        With LocalGuideSettings
            '' RGB Values for the message colors
            ' 0, 102, 67      Green    (Speedlines on left, some menu selections, menu section heading text) 
            ' 185, 225, 243   Pale Blue (backgroud of guide, label & beginning size row, table ID box)
            ' 215, 215, 215   Gray      (report section selector, glossary or help menu choice)
            .DirectionBubbleBackColor = System.Drawing.Color.FromArgb(0, 102, 67)
            .DirectionBubbleTextColor = System.Drawing.Color.White
            .DirectionBubbleArrowColor = System.Drawing.Color.FromArgb(255, 246, 0)

            .GuideFirstLevelTileBackColor = System.Drawing.Color.FromArgb(222, 235, 247)  ' light blue
            .GuideSecondLevelTileBackColor = SystemColors.Info   ' cream
            .GuideThridLevelTileBackColor = SystemColors.GradientInactiveCaption   ' grayish blue

        End With
    End Sub

    Friend Sub ChangeMaxAllowedDataPoints(ByRef grd As C1FlexGridClassic, ThisForm As System.Windows.Forms.Form)
        Dim MaxDataPoints, RowsToDelete, OriginalNumRows, ReturnCode As Integer
        Dim ChangeMaxAllowedDataPointsForm As New General_Textbox_Form
        With ChangeMaxAllowedDataPointsForm
            If GeneralPref.MaxDataPointsInTables < 50 Then
                .TXT_Name.Text = "100"
            Else
                .TXT_Name.Text = GeneralPref.MaxDataPointsInTables.ToString
            End If

            .Text = "Change Maximum Allowed Data Points"
            .LBL_Header.Text = "Maximum Data Points (current = " & GeneralPref.MaxDataPointsInTables.ToString & "):"
            .OnlyNumericData = True
            .OnlyPositiveNoneZero = True

        End With
        ChangeMaxAllowedDataPointsForm.ShowDialog(ThisForm)
        If ChangeMaxAllowedDataPointsForm.DialogResult = System.Windows.Forms.DialogResult.OK Then
            '' 5/15/15 tried "not string.IsNullOrWhiteSpace(ChangeMaxAllowedDataPointsForm.TXT_Name.Text" 32 bit crashed in pipe editor
            If Not String.IsNullOrEmpty(ChangeMaxAllowedDataPointsForm.TXT_Name.Text) Then
                MaxDataPoints = CInteger(ChangeMaxAllowedDataPointsForm.TXT_Name.Text, False)
                If MaxDataPoints > GeneralPref.MaxDataPointsInTables Then
                    RowsToDelete = grd.Rows - GeneralPref.MaxDataPointsInTables
                    OriginalNumRows = grd.Rows - RowsToDelete
                    ResetMaxGridRowsOnDataLoad(grd, MaxDataPoints, RowsToDelete, False)
                    GeneralPref.MaxDataPointsInTables = MaxDataPoints
                    ReturnCode = WritePrivateProfileString("General Preferences", "MaxDataPointsInTables", CStr(MaxDataPoints), INI_FileName)
                ElseIf MaxDataPoints < GeneralPref.MaxDataPointsInTables Then
                    ShowMessage("The number of allowed data points cannot be reduced at this point. Please select User Options on the Tools menu and then select Other under the General category.", 0, MessageBoxIcon.Exclamation, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                End If
            End If

        End If

    End Sub

    Friend Function GetMatDBSourceType(ByVal LocalMSTSourceDBIndex As Integer) As DatabaseObject.dbsourcetypeEnum
        If LocalMSTSourceDBIndex > 0 And LocalMSTSourceDBIndex <= NumDatabases Then
            GetMatDBSourceType = DatabaseObj(LocalMSTSourceDBIndex).DBSourceType
        Else
            Return DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser
        End If

    End Function


    Friend Function GetSimulationEndTypeString(ByVal LocalSimEndType As simEndTypeEnum) As String
        Select Case LocalSimEndType
            Case simEndTypeEnum.simEndOnTime
                GetSimulationEndTypeString = "End Simulation Based on Time"
            Case simEndTypeEnum.simEndOnEvent
                GetSimulationEndTypeString = "End Simulation Based on Event"
            Case simEndTypeEnum.simEndOnDesignAlert
                GetSimulationEndTypeString = "End Simulation Based on Design Alert"
            Case Else
                GetSimulationEndTypeString = "None"
        End Select

    End Function

    Friend Sub UpdateSimulationEndNames(ByRef LocalTransientControlData As TransientControlStyle)
        Dim Index As Integer
        Dim TempString As String

        If LocalTransientControlData.SimulationEndType = simEndTypeEnum.simEndOnEvent Then
            '' need to get event name
            If LocalTransientControlData.EventOrDesignAlertID > 0 Then
                TempString = "M" & Format(LocalTransientControlData.EventOrDesignAlertID, "000")
                If TransientEventMod.TransientEventMultiConditionList.ContainsKey(TempString) Then
                    LocalTransientControlData.EventOrDesignAlertName = TransientEventMultiConditionList(TempString).Name & " (M)"
                End If

            ElseIf LocalTransientControlData.EventOrDesignAlertID < 0 Then
                TempString = "S" & Format(Math.Abs(LocalTransientControlData.EventOrDesignAlertID), "000")
                If TransientEventMod.TransientEventSimpleList.ContainsKey(TempString) Then

                    LocalTransientControlData.EventOrDesignAlertName = TransientEventSimpleList(TempString).Name & " (S)"
                End If
            End If
        ElseIf LocalTransientControlData.SimulationEndType = simEndTypeEnum.simEndOnDesignAlert Then
            '' need to get design alert name
            Index = DesignAlertMgr.GetDAIndexFromSetID(LocalTransientControlData.EventOrDesignAlertID)
            If Index > 0 Then
                LocalTransientControlData.EventOrDesignAlertName = DesignAlertMgr.DesignAlertSet(Index).DASetName
            End If

        End If

    End Sub

    Friend Function DoesSimulationEndIDExist() As Boolean
        Dim Index As Integer
        Dim TempString As String
        Dim ReturnValue As Boolean = False
        '' check if the multioctile event exists
        If TransientControl.SimulationEndType = simEndTypeEnum.simEndOnEvent Then
            '' need to get event name
            If TransientControl.EventOrDesignAlertID > 0 Then
                '' look for a multi-condition event
                TempString = "M" & Format(TransientControl.EventOrDesignAlertID, "000")
                If TransientEventMod.TransientEventMultiConditionList.ContainsKey(TempString) Then
                    ReturnValue = True
                End If

            ElseIf TransientControl.EventOrDesignAlertID < 0 Then
                '' look for a  single event
                TempString = "S" & Format(Math.Abs(TransientControl.EventOrDesignAlertID), "000")
                If TransientEventMod.TransientEventSimpleList.ContainsKey(TempString) Then
                    ReturnValue = True
                End If
            End If

        ElseIf TransientControl.SimulationEndType = simEndTypeEnum.simEndOnDesignAlert Then
            '' check of the design alert exists
            '' need to get design alert name
            Index = DesignAlertMgr.GetDAIndexFromSetID(TransientControl.EventOrDesignAlertID)
            If Index > 0 Then
                '' exists
                ReturnValue = True
            End If

        End If

        Return ReturnValue

    End Function


    Friend Function CheckandUpdateSimulationEnd() As Boolean
        Dim Index As Integer
        Dim TempString As String
        Dim ReturnValue As Boolean
        ReturnValue = False
        '' need to get event name
        If TransientControl.SimulationEndType = simEndTypeEnum.simEndOnEvent Then
            '' check if the multioctile event exists
            If TransientControl.EventOrDesignAlertID > 0 Then
                '' look for a multi-condition event
                TempString = "M" & Format(TransientControl.EventOrDesignAlertID, "000")
                If TransientEventMod.TransientEventMultiConditionList.ContainsKey(TempString) Then
                    '' exists
                    TransientControl.EventOrDesignAlertName = TransientEventMultiConditionList(TempString).Name & " (M)"
                Else
                    '' no longer exists so change to something else
                    TransientControl.SimulationEndType = simEndTypeEnum.simEndOnTime
                    TransientControl.EventOrDesignAlertID = 0
                    TransientControl.EventOrDesignAlertName = "None"
                    ReturnValue = True
                End If

            ElseIf TransientControl.EventOrDesignAlertID < 0 Then
                '' look for a  single event
                TempString = "S" & Format(Math.Abs(TransientControl.EventOrDesignAlertID), "000")
                If TransientEventMod.TransientEventSimpleList.ContainsKey(TempString) Then
                    TransientControl.EventOrDesignAlertName = TransientEventSimpleList(TempString).Name & " (S)"
                Else
                    '' no longer exists so change to something else
                    TransientControl.SimulationEndType = simEndTypeEnum.simEndOnTime
                    TransientControl.EventOrDesignAlertID = 0
                    TransientControl.EventOrDesignAlertName = "None"
                    ReturnValue = True
                End If
            End If
        ElseIf TransientControl.SimulationEndType = simEndTypeEnum.simEndOnDesignAlert Then
            '' need to get design alert name
            Index = DesignAlertMgr.GetDAIndexFromSetID(TransientControl.EventOrDesignAlertID)
            If Index > 0 Then
                TransientControl.EventOrDesignAlertName = DesignAlertMgr.DesignAlertSet(Index).DASetName
            Else
                '' no longer exists so change to something else
                TransientControl.SimulationEndType = simEndTypeEnum.simEndOnTime
                TransientControl.EventOrDesignAlertID = 0
                TransientControl.EventOrDesignAlertName = "None"
                ReturnValue = True
            End If
        End If
        Return ReturnValue

    End Function

End Module
