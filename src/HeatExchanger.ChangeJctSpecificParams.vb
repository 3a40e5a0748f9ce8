' Handles the thermal and loss settings of a heat-exchanger junction: it validates and applies
' single-parameter edits, links the thermal data to a second exchanger, and exposes the loss
' values and loss multipliers. ChangeJctSpecificParams is the main path. It picks a parameter by
' ID and checks that the current thermal model (HexType) and Overall U mode allow that parameter.
' It then resolves the units, lets ChangeSingleValue or ChangeIntegerValue work out the new value
' from the current one, and stores it only if it passes a range check. The loss properties at the
' end keep the user and solver loss values in step, and they trigger loss-factor updates when the
' multiplier data or base area changes.
Option Strict Off
Option Explicit On
Imports System.Math
Imports ExceptionHelper
Imports PipeCalcsDotNetStandard

Partial Friend Class HeatExchanger

#Region "declarations"

#End Region

#Region "thermal methods"
	''' <summary>
	''' Pushes this exchanger's thermal settings onto the exchanger whose junction number is stored
	''' in LinkThermalToHexNumber, and points that exchanger back at this one's parent junction, so
	''' the link holds in both directions. In builds where STANDALONE is not 0, only the index
	''' lookup runs.
	''' </summary>
	Public Sub ConnectThermalLink()

		' A link number of zero or less means there is no thermal link, and the stored index is
		' left as it was.
		If LinkThermalToHexNumber > 0 Then
			' Turns the junction number (tag) into an index into JctObj, and keeps it for later
			' use.
			LinkThermalToHexIndex = JctIndexFromTag(LinkThermalToHexNumber)
#If STANDALONE = 0 Then
            ' The copy runs only when the index is positive, the target junction is a heat
            ' exchanger, and this exchanger has a parent junction whose number can be written
            ' back.
            If LinkThermalToHexIndex > 0 And JctObj(LinkThermalToHexIndex).JctType = CompConnectEnum.cnJHEX And ParentJctIndex > 0 Then

                With JctObj(LinkThermalToHexIndex).JHeatExch
                    .HexType = HexType
                    ' The linked exchanger stores the parent junction's number, not an index, and
                    ' this gives the reverse half of the link.
                    .LinkThermalToHexNumber = JctObj(ParentJctIndex).Number
                    .SecondArea = SecondArea
                    .SecondAreaUnits = SecondAreaUnits
                    .OverallUCalculationMode = OverallUCalculationMode
                    ' Which extra data is copied depends on the Overall U mode. Constant copies
                    ' the fixed coefficient, and Estimated copies the metal conductivity and
                    ' thickness.
                    Select Case OverallUCalculationMode
                        Case OverallUMode.Constant
                            .SecondConvCoefficient = SecondConvCoefficient
                            .SecondConvCoefficientUnits = SecondConvCoefficientUnits
                        Case OverallUMode.VaryWithFlow
                            ' VaryWithFlow, and any mode value not listed, raise
                            ' NotImplementedException. Any fields already assigned in the With
                            ' block stay changed on the linked exchanger.
                            Throw New NotImplementedException
                        Case OverallUMode.Estimated
                            ' In Estimated mode only the metal conductivity, the metal thickness
                            ' and their units are copied; the convection and reference values are
                            ' not.
                            .MetalConductivity = MetalConductivity
                            .MetalConductivityUnits = MetalConductivityUnits
                            .MetalThickness = MetalThickness
                            .MetalThicknessUnits = MetalThicknessUnits
                        Case Else
                            Throw New NotImplementedException
                    End Select
                    ' The design factor is cast to Single, so the linked exchanger gets the
                    ' single-precision value.
                    .DesignFactorHeatTransfer = CSng(DesignFactorHeatTransfer)
                End With
            End If
#End If
        End If

	End Sub
#End Region

#Region "grid methods"

	''' <summary>
	''' Applies one parameter change and returns a ChangeObjErrorEnum. The return is chngerrNone on
	''' success, chngerrParamValueInvalid when the new value is out of range, chngerrParamConflict
	''' when the current thermal model or loss model does not use the parameter, and
	''' chngerrInvalidParamID for an unknown ID. When SetInfo is given, it receives the previous
	''' value and, on a conflict, a message naming the parent junction. NewUnitsParam, when given
	''' and not "None", replaces the stored units before the value is changed.
	''' </summary>
	Public Function ChangeJctSpecificParams(ByRef PrameterID As ChangeParamsEnum, ByRef ChangeCode As ChangeCodeEnum,
            ByRef NewSingleParam As Single, ByRef NewIntParam As Integer, ByRef NewStringParam As String,
            Optional ByVal SetInfo As APISetInfo = Nothing, Optional ByVal NewUnitsParam As String = Nothing) As ChangeObjErrorEnum

		Dim CurrVarInt As Integer
		Dim CurrVarSingle As Single
		Dim ReturnError As ChangeObjErrorEnum

		' In EXE mode, runtime errors skip the failing statement and execution carries on. The
		' result is then whatever ReturnError held last.
		If EXE_Mode Then On Error Resume Next
		' Starts as success, so any case that neither sets an error nor fails keeps this value.
		ReturnError = ChangeObjErrorEnum.chngerrNone

		'Do some checks and then do the property change
		Select Case PrameterID
            ' Only checks that the integer is 0 or 2. No field is changed, so success here just
            ' means the value is acceptable.
            Case ChangeParamsEnum.prmPipeSpecialCond
                CurrVarInt = NewIntParam
                If CurrVarInt = 0 Or CurrVarInt = 2 Then
                    ReturnError = ChangeObjErrorEnum.chngerrNone
                Else
                    ReturnError = ChangeObjErrorEnum.chngerrParamValueInvalid
                End If

            Case ChangeParamsEnum.prmPipeOptLevel
                ' An OptimizeFlag of -1 refuses the change outright. Otherwise the current flag is
                ' the starting point for ChangeIntegerValue.
                If OptimizeFlag <> -1 Then
                    CurrVarInt = OptimizeFlag
                    ' ChangeIntegerValue works from CurrVarInt and NewIntParam according to
                    ' ChangeCode. The code then reads CurrVarInt and ReturnError back as its
                    ' result.
                    ChangeIntegerValue(ChangeCode, NewIntParam, CurrVarInt, ReturnError)
                    If ReturnError = ChangeObjErrorEnum.chngerrNone Then

                        'Check the value and then assign the new one
                        With CurrVarInt
                            Select Case CurrVarInt
                                ' Only optimization levels 0, 2 and 3 are stored. Any other result
                                ' leaves OptimizeFlag unchanged and reports an invalid value.
                                Case 0, 2, 3
                                    OptimizeFlag = CurrVarInt
                                Case Else
                                    ReturnError = ChangeObjErrorEnum.chngerrParamValueInvalid
                            End Select
                        End With
                    End If
                Else
                    ReturnError = ChangeObjErrorEnum.chngerrParamValueInvalid
                End If

            Case ChangeParamsEnum.prmJctHEXLossValue
                ' The loss value can be edited only when LossType is 0 or 1. Other loss types give
                ' a conflict, and the message names Specific or K Factor as the required model.
                If (LossType = 0 Or LossType = 1) Then
                    ' The previous value is recorded before the change, so it is set even if the
                    ' new value is then refused.
                    If SetInfo IsNot Nothing Then SetInfo.ParamPreviousValue = LossValueUser
                    CurrVarSingle = LossValueUser
                    ' Writing LossValueUser also copies the new value into the solver loss value,
                    ' so an accepted edit resets both.
                    ChangeSingleValue(ChangeCode, NewSingleParam, CurrVarSingle, ReturnError)
                    If ReturnError = ChangeObjErrorEnum.chngerrNone Then
                        If CurrVarSingle > 0.0# Then
                            LossValueUser = CurrVarSingle
                        Else
                            ' Zero is allowed only when LossType is 1. For example, 0 with
                            ' LossType 1 is stored, 0 with LossType 0 is refused, and any negative
                            ' result is always refused.
                            If (CurrVarSingle = 0.0# And LossType = 1) Then
                                LossValueUser = CurrVarSingle
                            Else
                                ReturnError = ChangeObjErrorEnum.chngerrParamValueInvalid
                            End If
                        End If
                    End If
                Else
                    If SetInfo IsNot Nothing Then SetInfo.ObjectInfo.ObjError = "J" & JctObj(ParentJctIndex).Number & " cannot accept the given input. Loss Model must be Specific or K Factor."
                    ReturnError = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmJctHEXHeatRate 'Specified Heat Rate
                ' Heat rate is editable only for thermal model 0. All other models give a
                ' conflict.
                If HexType = 0 Then ' ConstHeatRate = 0
                    ' With no units, or "None", the existing units are kept if UnitsExist accepts
                    ' them, and otherwise the solver default units are used. The same rule is
                    ' repeated in each unit-bearing case below.
                    If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                        If Not UnitsExist(HeatRateUnits) Then HeatRateUnits = SolverUnits(25)
                    Else : HeatRateUnits = NewUnitsParam
                    End If
                    If SetInfo IsNot Nothing Then SetInfo.ParamPreviousValue = HeatRate
                    CurrVarSingle = HeatRate
                    ChangeSingleValue(ChangeCode, NewSingleParam, CurrVarSingle, ReturnError)
                    If ReturnError = ChangeObjErrorEnum.chngerrNone Then
                        HeatRate = CurrVarSingle
                    End If
                Else
                    If SetInfo IsNot Nothing Then SetInfo.ObjectInfo.ObjError = "J" & JctObj(ParentJctIndex).Number & " cannot accept the given input. Thermal Model must be Specified Heat Rate In Constant."
                    ReturnError = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmJctHEXControlTemp 'Control Temperature
                ' Control temperature applies only to thermal models 7 and 8.
                If HexType = 7 Or HexType = 8 Then ' Controlled Discharge Temp Static or Controlled Discharge Temp Stag
                    If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                        If Not UnitsExist(HeatRateUnits) Then HeatRateUnits = SolverUnits(7)
                    Else : HeatRateUnits = NewUnitsParam
                    End If
                    ' The control temperature is kept in the HeatRate field and its HeatRateUnits,
                    ' the same storage as the heat-rate case. A different SolverUnits default is
                    ' used here.
                    If SetInfo IsNot Nothing Then SetInfo.ParamPreviousValue = HeatRate
                    CurrVarSingle = HeatRate
                    ChangeSingleValue(ChangeCode, NewSingleParam, CurrVarSingle, ReturnError)
                    If ReturnError = ChangeObjErrorEnum.chngerrNone Then
                        ' Any positive value is stored as given. A zero or negative value is
                        ' converted to Rankine (absolute) and kept only if it is above absolute
                        ' zero. For example, -40 in Fahrenheit becomes about 419.67 R and is kept,
                        ' while -500 in Fahrenheit becomes about -40.33 R and is refused.
                        If CurrVarSingle > 0.0# Then
                            HeatRate = CurrVarSingle
                        Else
                            Dim CurrVarTemp As Single
                            CurrVarTemp = ConvertTemperature(CurrVarSingle, HeatRateUnits, "deg. R")
                            If CurrVarTemp > 0.0# Then
                                HeatRate = CurrVarSingle
                            Else
                                ReturnError = ChangeObjErrorEnum.chngerrParamValueInvalid
                            End If
                        End If
                    End If
                Else
                    If SetInfo IsNot Nothing Then SetInfo.ObjectInfo.ObjError = "J" & JctObj(ParentJctIndex).Number & " cannot accept the given input. Thermal Model must be " & HeatExchTypeText(HexEnum.HexControlledDischargeTempStatic) & " or " & HeatExchTypeText(HexEnum.HexControlledDischargeTempStag) & "."
                    ReturnError = ChangeObjErrorEnum.chngerrParamConflict
                End If
            Case ChangeParamsEnum.prmJctHEXSecFlow 'Secondary Flow
                ' Thermal models 1 through 6 use a secondary fluid. The secondary flow,
                ' temperature, specific heat and area cases below accept edits only for these
                ' models.
                If HexType >= 1 And HexType <= 6 Then
                    If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                        If Not UnitsExist(SecondFlowRateUnits) Then SecondFlowRateUnits = SolverUnits(5)
                    Else : SecondFlowRateUnits = NewUnitsParam
                    End If
                    If SetInfo IsNot Nothing Then SetInfo.ParamPreviousValue = SecondFlowRate
                    CurrVarSingle = SecondFlowRate
                    ChangeSingleValue(ChangeCode, NewSingleParam, CurrVarSingle, ReturnError)
                    If ReturnError = ChangeObjErrorEnum.chngerrNone Then
                        ' Secondary flow must be strictly positive, so zero is refused.
                        If CurrVarSingle > 0.0# Then
                            SecondFlowRate = CurrVarSingle
                        Else
                            ReturnError = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    End If
                Else
                    If SetInfo IsNot Nothing Then SetInfo.ObjectInfo.ObjError = "J" & JctObj(ParentJctIndex).Number & " cannot accept the given input. Thermal Model must use a Secondary Fluid."
                    ReturnError = ChangeObjErrorEnum.chngerrParamConflict
                End If
            Case ChangeParamsEnum.prmJctHEXSecTemp 'Secondary Temperature
                If HexType >= 1 And HexType <= 6 Then
                    If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                        If Not UnitsExist(SecondInletTempUnits) Then SecondInletTempUnits = SolverUnits(7)
                    Else : SecondInletTempUnits = NewUnitsParam
                    End If
                    If SetInfo IsNot Nothing Then SetInfo.ParamPreviousValue = SecondInletTemp
                    CurrVarSingle = SecondInletTemp
                    ChangeSingleValue(ChangeCode, NewSingleParam, CurrVarSingle, ReturnError)
                    If ReturnError = ChangeObjErrorEnum.chngerrNone Then
                        ' Secondary inlet temperature uses the same absolute-zero test as the
                        ' control temperature, with its own units for the conversion.
                        If CurrVarSingle > 0.0# Then
                            SecondInletTemp = CurrVarSingle
                        Else
                            Dim CurrVarTemp As Single
                            CurrVarTemp = ConvertTemperature(CurrVarSingle, SecondInletTempUnits, "deg. R")
                            If CurrVarTemp > 0.0# Then
                                SecondInletTemp = CurrVarSingle
                            Else
                                ReturnError = ChangeObjErrorEnum.chngerrParamValueInvalid
                            End If
                        End If
                    End If
                Else
                    If SetInfo IsNot Nothing Then SetInfo.ObjectInfo.ObjError = "J" & JctObj(ParentJctIndex).Number & " cannot accept the given input. Thermal Model must use a Secondary Fluid."
                    ReturnError = ChangeObjErrorEnum.chngerrParamConflict
                End If
            Case ChangeParamsEnum.prmJctHEXSecSpecHeat 'Secondary Specific Heat
                If HexType >= 1 And HexType <= 6 Then
                    If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                        If Not UnitsExist(SecondSpecificHeatUnits) Then SecondSpecificHeatUnits = SolverUnits(16)
                    Else : SecondSpecificHeatUnits = NewUnitsParam
                    End If
                    If SetInfo IsNot Nothing Then SetInfo.ParamPreviousValue = SecondSpecificHeat
                    CurrVarSingle = SecondSpecificHeat
                    ChangeSingleValue(ChangeCode, NewSingleParam, CurrVarSingle, ReturnError)
                    If ReturnError = ChangeObjErrorEnum.chngerrNone Then
                        If CurrVarSingle > 0.0# Then
                            SecondSpecificHeat = CurrVarSingle
                        Else
                            ReturnError = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    End If
                Else
                    If SetInfo IsNot Nothing Then SetInfo.ObjectInfo.ObjError = "J" & JctObj(ParentJctIndex).Number & " cannot accept the given input. Thermal Model must use a Secondary Fluid."
                    ReturnError = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmJctHEXOverallHTCoef    'Constant Overall Heat Transfer Coeff -
                ' The constant overall coefficient is editable only with a secondary-fluid model
                ' and Overall U mode set to Constant. It shares its storage with
                ' SecondConvCoefficient, which ConnectThermalLink copies in Constant mode.
                If (HexType >= 1 And HexType <= 6) AndAlso OverallUCalculationMode = OverallUMode.Constant Then
                    If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                        If Not UnitsExist(SecondConvCoefficientUnits) Then SecondConvCoefficientUnits = SolverUnits(17)
                    Else : SecondConvCoefficientUnits = NewUnitsParam
                    End If
                    If SetInfo IsNot Nothing Then SetInfo.ParamPreviousValue = SecondConvCoefficient
                    CurrVarSingle = SecondConvCoefficient
                    ChangeSingleValue(ChangeCode, NewSingleParam, CurrVarSingle, ReturnError)
                    If ReturnError = ChangeObjErrorEnum.chngerrNone Then
                        If CurrVarSingle > 0.0# Then
                            SecondConvCoefficient = CurrVarSingle
                        Else
                            ReturnError = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    End If
                Else
                    If SetInfo IsNot Nothing Then SetInfo.ObjectInfo.ObjError = "J" & JctObj(ParentJctIndex).Number & " cannot accept the given input. Thermal Model must use a Secondary Fluid."
                    ReturnError = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmJctHEXHTArea      'Can be a problem if LossUsed is Specific and unit is redefined.
                ' Here the units are resolved, and the previous value recorded, before the
                ' thermal-model check. So the area units can change even when the value itself is
                ' refused with a conflict.
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    If Not UnitsExist(SecondAreaUnits) Then SecondAreaUnits = SolverUnits(1)
                Else : SecondAreaUnits = NewUnitsParam
                End If
                If SetInfo IsNot Nothing Then SetInfo.ParamPreviousValue = SecondArea
                If HexType >= 1 And HexType <= 6 Then
                    CurrVarSingle = SecondArea
                    ChangeSingleValue(ChangeCode, NewSingleParam, CurrVarSingle, ReturnError)
                    If ReturnError = ChangeObjErrorEnum.chngerrNone Then
                        If CurrVarSingle > 0.0# Then
                            SecondArea = CurrVarSingle
                        Else
                            ReturnError = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    End If
                Else
                    If SetInfo IsNot Nothing Then SetInfo.ObjectInfo.ObjError = "J" & JctObj(ParentJctIndex).Number & " cannot accept the given input. Thermal Model must use a Secondary Fluid."
                    ReturnError = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmJctHEXDesignFctHT      'Design Factor Heat Transfer -
                ' Design factor has no units, no model check and no previous-value record. Any
                ' strictly positive result is stored.
                CurrVarSingle = DesignFactorHeatTransfer
                ChangeSingleValue(ChangeCode, NewSingleParam, CurrVarSingle, ReturnError)
                If ReturnError = ChangeObjErrorEnum.chngerrNone Then
                    If CurrVarSingle > 0.0# Then
                        DesignFactorHeatTransfer = CurrVarSingle
                    Else
                        ReturnError = ChangeObjErrorEnum.chngerrParamValueInvalid
                    End If
                End If

            Case ChangeParamsEnum.prmJctHEXThermalModel     'Thermal Model HexType -
                CurrVarInt = HexType
                ChangeIntegerValue(ChangeCode, NewIntParam, CurrVarInt, ReturnError)
                If ReturnError = ChangeObjErrorEnum.chngerrNone Then
                    ' The thermal model must come out in 0 through 12. Changing it does not clear
                    ' or convert any of the model-specific values.
                    If CurrVarInt < 0 OrElse CurrVarInt > 12 Then
                        ReturnError = ChangeObjErrorEnum.chngerrParamValueInvalid
                    Else
                        HexType = CurrVarInt
                    End If
                End If

            Case ChangeParamsEnum.prmJctHEXOverallUCalculationMode     'Overall U Calculation Mode OverallUCalculationMode -
                ' The Overall U mode can be changed only for secondary-fluid models. The result
                ' must be 0 through 2 to be stored.
                If HexType >= 1 And HexType <= 6 Then
                    Dim oldValue As String = OverallUCalculationMode
                    CurrVarInt = OverallUCalculationMode
                    ChangeIntegerValue(ChangeCode, NewIntParam, CurrVarInt, ReturnError)
                    If ReturnError = ChangeObjErrorEnum.chngerrNone Then
                        If CurrVarInt < 0 OrElse CurrVarInt > 2 Then
                            ReturnError = ChangeObjErrorEnum.chngerrParamValueInvalid
                        Else
                            OverallUCalculationMode = CurrVarInt
                        End If
                    End If
                Else
                    If SetInfo IsNot Nothing Then SetInfo.ObjectInfo.ObjError = "J" & JctObj(ParentJctIndex).Number & " cannot accept the given input. Thermal Model must use a Secondary Fluid and Overall Heat Transfer Coefficient calculation must be in Estimated mode."
                    ReturnError = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmJctHEXSecConvectCoef    'Secondary convective coefficient. 
                ' This case and the following ones (reference coefficient, reference mass flow,
                ' reference viscosity, Reynolds exponent, metal conductivity and metal thickness)
                ' accept edits only with a secondary-fluid model and Overall U mode set to
                ' Estimated. Each one must end strictly positive.
                If (HexType >= 1 And HexType <= 6) AndAlso OverallUCalculationMode = OverallUMode.Estimated Then
                    If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                        If Not UnitsExist(SecondConvectionCoefficientUnits) Then SecondConvectionCoefficientUnits = SolverUnits(17)
                    Else : SecondConvectionCoefficientUnits = NewUnitsParam
                    End If
                    If SetInfo IsNot Nothing Then SetInfo.ParamPreviousValue = SecondConvectionCoefficient
                    CurrVarSingle = SecondConvectionCoefficient
                    ChangeSingleValue(ChangeCode, NewSingleParam, CurrVarSingle, ReturnError)
                    If ReturnError = ChangeObjErrorEnum.chngerrNone Then
                        If CurrVarSingle > 0.0# Then
                            SecondConvectionCoefficient = CurrVarSingle
                        Else
                            ReturnError = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    End If
                Else
                    If SetInfo IsNot Nothing Then SetInfo.ObjectInfo.ObjError = "J" & JctObj(ParentJctIndex).Number & " cannot accept the given input. Thermal Model must use a Secondary Fluid and Overall Heat Transfer Coefficient calculation must be in Estimated mode."
                    ReturnError = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmJctHEXReferenceConvectionCoef    'Secondary convective coefficient reference. 
                If (HexType >= 1 And HexType <= 6) AndAlso OverallUCalculationMode = OverallUMode.Estimated Then
                    If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                        If Not UnitsExist(ConvectionCoeffUnits_Ref) Then ConvectionCoeffUnits_Ref = SolverUnits(17)
                    Else : ConvectionCoeffUnits_Ref = NewUnitsParam
                    End If
                    If SetInfo IsNot Nothing Then SetInfo.ParamPreviousValue = ConvectionCoeff_Ref
                    CurrVarSingle = ConvectionCoeff_Ref
                    ChangeSingleValue(ChangeCode, NewSingleParam, CurrVarSingle, ReturnError)
                    If ReturnError = ChangeObjErrorEnum.chngerrNone Then
                        If CurrVarSingle > 0.0# Then
                            ConvectionCoeff_Ref = CurrVarSingle
                        Else
                            ReturnError = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    End If
                Else
                    If SetInfo IsNot Nothing Then SetInfo.ObjectInfo.ObjError = "J" & JctObj(ParentJctIndex).Number & " cannot accept the given input. Thermal Model must use a Secondary Fluid and Overall Heat Transfer Coefficient calculation must be in Estimated mode."
                    ReturnError = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmJctHEXReferenceMassFlow ' reference mass flow
                If (HexType >= 1 And HexType <= 6) AndAlso OverallUCalculationMode = OverallUMode.Estimated Then
                    If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                        If Not UnitsExist(MassFlowUnits_Ref) Then MassFlowUnits_Ref = SolverUnits(5)
                    Else : MassFlowUnits_Ref = NewUnitsParam
                    End If
                    If SetInfo IsNot Nothing Then SetInfo.ParamPreviousValue = MassFlow_Ref
                    CurrVarSingle = MassFlow_Ref
                    ChangeSingleValue(ChangeCode, NewSingleParam, CurrVarSingle, ReturnError)
                    If ReturnError = ChangeObjErrorEnum.chngerrNone Then
                        If CurrVarSingle > 0.0# Then
                            MassFlow_Ref = CurrVarSingle
                        Else
                            ReturnError = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    End If
                Else
                    If SetInfo IsNot Nothing Then SetInfo.ObjectInfo.ObjError = "J" & JctObj(ParentJctIndex).Number & " cannot accept the given input. Thermal Model must use a Secondary Fluid and Overall Heat Transfer Coefficient calculation must be in Estimated mode."
                    ReturnError = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmJctHEXReferenceDynamicViscosity ' reference dynamic viscosity
                If (HexType >= 1 And HexType <= 6) AndAlso OverallUCalculationMode = OverallUMode.Estimated Then
                    If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                        If Not UnitsExist(DynamicViscosityUnits_Ref) Then DynamicViscosityUnits_Ref = SolverUnits(19)
                    Else : DynamicViscosityUnits_Ref = NewUnitsParam
                    End If
                    If SetInfo IsNot Nothing Then SetInfo.ParamPreviousValue = DynamicViscosity_Ref
                    CurrVarSingle = DynamicViscosity_Ref
                    ChangeSingleValue(ChangeCode, NewSingleParam, CurrVarSingle, ReturnError)
                    If ReturnError = ChangeObjErrorEnum.chngerrNone Then
                        If CurrVarSingle > 0.0# Then
                            DynamicViscosity_Ref = CurrVarSingle
                        Else
                            ReturnError = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    End If
                Else
                    If SetInfo IsNot Nothing Then SetInfo.ObjectInfo.ObjError = "J" & JctObj(ParentJctIndex).Number & " cannot accept the given input. Thermal Model must use a Secondary Fluid and Overall Heat Transfer Coefficient calculation must be in Estimated mode."
                    ReturnError = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmJctHEXReynoldsRatioExponent ' Reynolds ratio exponent
                If (HexType >= 1 And HexType <= 6) AndAlso OverallUCalculationMode = OverallUMode.Estimated Then
                    ' The Reynolds ratio exponent has no units, so there is no unit step. Zero or
                    ' negative exponents are refused.
                    If SetInfo IsNot Nothing Then SetInfo.ParamPreviousValue = ReynoldsRatioExponent
                    CurrVarSingle = ReynoldsRatioExponent
                    ChangeSingleValue(ChangeCode, NewSingleParam, CurrVarSingle, ReturnError)
                    If ReturnError = ChangeObjErrorEnum.chngerrNone Then
                        If CurrVarSingle > 0.0# Then
                            ReynoldsRatioExponent = CurrVarSingle
                        Else
                            ReturnError = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    End If
                Else
                    If SetInfo IsNot Nothing Then SetInfo.ObjectInfo.ObjError = "J" & JctObj(ParentJctIndex).Number & " cannot accept the given input. Thermal Model must use a Secondary Fluid and Overall Heat Transfer Coefficient calculation must be in Estimated mode."
                    ReturnError = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmJctHEXConductionCoefficient 'Thermal Conductivity of solid between fluids.
                If (HexType >= 1 And HexType <= 6) AndAlso OverallUCalculationMode = OverallUMode.Estimated Then
                    If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                        If Not UnitsExist(MetalConductivityUnits) Then MetalConductivityUnits = SolverUnits(15)
                    Else : MetalConductivityUnits = NewUnitsParam
                    End If
                    If SetInfo IsNot Nothing Then SetInfo.ParamPreviousValue = MetalConductivity
                    CurrVarSingle = MetalConductivity
                    ChangeSingleValue(ChangeCode, NewSingleParam, CurrVarSingle, ReturnError)
                    If ReturnError = ChangeObjErrorEnum.chngerrNone Then
                        If CurrVarSingle > 0.0# Then
                            MetalConductivity = CurrVarSingle
                        Else
                            ReturnError = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    End If
                Else
                    If SetInfo IsNot Nothing Then SetInfo.ObjectInfo.ObjError = "J" & JctObj(ParentJctIndex).Number & " cannot accept the given input. Thermal Model must use a Secondary Fluid and Overall Heat Transfer Coefficient calculation must be in Estimated mode."
                    ReturnError = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmJctHEXEffectiveConductiveLength ' metal thickness, which also contributes to the conductive coefficient.
                If (HexType >= 1 And HexType <= 6) AndAlso OverallUCalculationMode = OverallUMode.Estimated Then
                    If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                        If Not UnitsExist(MetalThicknessUnits) Then MetalThicknessUnits = SolverUnits(0)
                    Else : MetalThicknessUnits = NewUnitsParam
                    End If
                    If SetInfo IsNot Nothing Then SetInfo.ParamPreviousValue = MetalThickness
                    CurrVarSingle = MetalThickness
                    ChangeSingleValue(ChangeCode, NewSingleParam, CurrVarSingle, ReturnError)
                    If ReturnError = ChangeObjErrorEnum.chngerrNone Then
                        If CurrVarSingle > 0.0# Then
                            MetalThickness = CurrVarSingle
                        Else
                            ReturnError = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    End If
                Else
                    If SetInfo IsNot Nothing Then SetInfo.ObjectInfo.ObjError = "J" & JctObj(ParentJctIndex).Number & " cannot accept the given input. Thermal Model must use a Secondary Fluid and Overall Heat Transfer Coefficient calculation must be in Estimated mode."
                    ReturnError = ChangeObjErrorEnum.chngerrParamConflict
                End If

            ' Any parameter ID not handled above is reported as invalid, and nothing is changed.
            Case Else
                ReturnError = ChangeObjErrorEnum.chngerrInvalidParamID
        End Select

		' Returns the last error state set; with On Error Resume Next active, that can be a value
		' set before a skipped statement.
		Return ReturnError

	End Function


	''' <summary>
	''' Returns the input string unchanged. No data is filtered out.
	''' </summary>
	Public Function RemoveNonCustomData(ByRef InString As String) As String
		Dim ReturnData As String

		If EXE_Mode Then On Error Resume Next
		ReturnData = InString

		RemoveNonCustomData = ReturnData

	End Function
#End Region
	''' <summary>
	''' Assigning the loss-multiplier data set always reruns SetLossMultDiamUnitFactor, so the
	''' factor derived from that data follows every new assignment.
	''' </summary>
	Public Property LossMultipliers() As RawDataSet
		Get
			LossMultipliers = mvarLossMultipliers
		End Get
		Set(ByVal value As RawDataSet)
			mvarLossMultipliers = value
			Call SetLossMultDiamUnitFactor()
		End Set
	End Property

	''' <summary>
	''' The stored multiplier is used only when automated sizing is in use and the multiplier is
	''' positive; in every other case the result is 1. For example, with sizing on and a stored
	''' value of 0, the property returns 1.
	''' </summary>
	Public ReadOnly Property LossMultiplierValue() As Single
		Get

			If IsAutomatedSizingUsedAny() Then
				If mvarLossMultiplierValue > 0.0# Then
					LossMultiplierValue = mvarLossMultiplierValue
				Else
					LossMultiplierValue = 1.0#
				End If
			Else
				LossMultiplierValue = 1.0#
			End If


		End Get
	End Property

	''' <summary>
	''' Area in square feet. The setter recalculates the loss factor for input diameters only when
	''' the value actually changes, so assigning the same area again does nothing.
	''' </summary>
	Public Property BaseAreaSqFt() As Single
		Get
			Return mvarBaseAreaSqFt
		End Get
		Set(ByVal value As Single)
			If mvarBaseAreaSqFt <> value Then
				mvarBaseAreaSqFt = value
				Call UpdateLossFactor(diaChangeEnum.diaInput)
			End If
		End Set
	End Property

	''' <summary>
	''' Returns the stored tube object reference as is, with errors skipped in EXE mode.
	''' </summary>
	Public ReadOnly Property HexTubeObj() As Pipe_Cls
		Get
			If EXE_Mode Then On Error Resume Next
			HexTubeObj = mvarHexTubeObj
		End Get

	End Property

	''' <summary>
	''' Input and reduced-input requests return the user loss value, and solver and reduced-solver
	''' requests return the solver loss value. Any other diaChangeEnum value returns the default of
	''' 0.
	''' </summary>
	Public ReadOnly Property LossValue(Optional ByVal diaChangeType As diaChangeEnum = diaChangeEnum.diaInput) As Single
		Get
			Select Case diaChangeType
				Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced
					LossValue = mvarUserLossValue
				Case diaChangeEnum.diaSolver, diaChangeEnum.diaSolverReduced
					LossValue = mvarSolverLossValue
			End Select

		End Get
	End Property


	''' <summary>
	''' The user loss value is the source of the solver loss value.
	''' </summary>
	Public Property LossValueUser() As Single
		Get
			LossValueUser = mvarUserLossValue
		End Get
		Set(ByVal Value As Single)
			mvarUserLossValue = Value
			' Every user assignment overwrites the solver loss value, so any solver-side value is
			' lost until something sets it again.
			mvarSolverLossValue = mvarUserLossValue
		End Set
	End Property

End Class
