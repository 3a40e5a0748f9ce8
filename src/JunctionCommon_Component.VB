Option Strict Off
Option Explicit On


Imports ParametricDB
Imports DevExpress.XtraEditors
Imports DevExpress.XtraCharts.Native
Imports DevExpress.Utils.Icons
Imports System.Runtime.CompilerServices

Partial Class JunctionCommon

    '-------------------------------------------------------------------------------------------
    'This variable keeps tracked of the pipes attached to a junction

    Public Function TransientDataExists() As Boolean

        If (EXE_Mode) Then On Error Resume Next

        TransientDataExists = False

        If (mvarInternalType.JctSupportsTransientData) Then
            If (mvarInternalType.TransientData(0).YDataVaries) Or (mvarInternalType.TransientData(1).YDataVaries) Then
                TransientDataExists = True
            End If
        End If

    End Function

    Public Function ChangeJctParams(ByRef PrameterID As ChangeParamsEnum, ByRef ChangeCode As ChangeCodeEnum, ByRef NewSingleParam As Single, ByRef NewIntParam As Integer, ByRef NewStringParam As String, Optional ByVal SetInfo As APISetInfo = Nothing, Optional ByVal NewUnitsParam As String = Nothing) As ChangeObjErrorEnum

        If (EXE_Mode) Then On Error Resume Next

        Dim Retval As ChangeObjErrorEnum
        Dim CurrentSingleValue As Single
        Dim CurrentIntegerValue As Integer
        Dim CurrentStringValue As String

        Retval = ChangeObjErrorEnum.chngerrNone

        Select Case PrameterID

            Case ComponentData.ChangeParamsEnum.prmPipeDesignFctAddLoss

                CurrentSingleValue = mvarElevation

                If (NewUnitsParam Is Nothing) Or (NewUnitsParam = "None") Then
                    'If no units are passed in, then make sure that current (or default) units are valid
                    If (UnitsExist(mvarElevationUnits) = False) Then
                        mvarElevationUnits = SolverUnits(0)
                    End If
                Else
                    'use passed in units
                    mvarElevationUnits = NewUnitsParam
                End If

                Call ChangeSingleValue(ChangeCode, NewSingleParam, CurrentSingleValue, Retval)

                If (Retval = ChangeObjErrorEnum.chngerrNone) Then
                    'Make sure that the units are valid before changing the current value
                    If (UnitsExist(mvarElevationUnits) = True) Then
                        Elevation = CurrentSingleValue
                    Else
                        Retval = ChangeObjErrorEnum.chngerrParamNoUnits
                    End If
                End If

            Case ComponentData.ChangeParamsEnum.prmPipeDesignFctHT

                If ((NewUnitsParam Is Nothing) Or (NewUnitsParam = "None")) Then
                    'If no units are passed in, then make sure that current (or default) units are valid
                    If (UnitsExist(mvarElevationUnits) = False) Then
                        mvarElevationUnits = SolverUnits(0)
                    End If
                Else
                    'use passed in units
                    mvarElevationUnits = NewUnitsParam
                End If

                If ((SecondElevationUsed) And (JctType <> 2)) Then
                    CurrentSingleValue = mvarElevationOut
                    Call ChangeSingleValue(ChangeCode, NewSingleParam, CurrentSingleValue, Retval)
                    If (Retval = ChangeObjErrorEnum.chngerrNone) Then
                        ElevationOut = CurrentSingleValue
                    End If
                Else
                    Retval = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ComponentData.ChangeParamsEnum.prmPipeDesignFct

                CurrentSingleValue = DesignFactor
                Call ChangeSingleValue(ChangeCode, NewSingleParam, CurrentSingleValue, Retval)

                If (Retval = ChangeObjErrorEnum.chngerrNone) Then
                    If (CurrentSingleValue > 0) Then
                        DesignFactor = CurrentSingleValue
                    Else
                        Retval = ChangeObjErrorEnum.chngerrParamValueInvalid
                    End If

                End If

            Case ComponentData.ChangeParamsEnum.prmPipeSpecialCond

                CurrentIntegerValue = mvarSpecialCondition
                If (CurrentIntegerValue <> -1) And (JctType <> 11) Then
                    Call ChangeIntegerValue(ChangeCode, NewIntParam, CurrentIntegerValue, Retval)
                Else
                    Retval = ChangeObjErrorEnum.chngerrParamValueInvalid
                End If

                If (Retval = ChangeObjErrorEnum.chngerrNone) Then
                    Retval = mvarInternalType.ChangeJctSpecificParams(PrameterID, ChangeCode, NewSingleParam, CurrentIntegerValue, NewStringParam)
                    If (Retval = ChangeObjErrorEnum.chngerrNone) Then
                        SpecialCondition = CurrentIntegerValue
                    End If
                End If

            Case ComponentData.ChangeParamsEnum.prmPipeName

                CurrentStringValue = mvarName
                Call ChangeStringValue(ChangeCode, NewStringParam, CurrentStringValue, Retval)


                If (Retval = ChangeObjErrorEnum.chngerrNone) Then
                    Name = CurrentStringValue

                    If (IsTextShownOnWksp(2) = False) Then
                        Call PutBit(1, 2, ShowNameNum)
                    End If
                    Call UpdateJctLabel(True)
                Else
                    Retval = ChangeObjErrorEnum.chngerrParamValueInvalid
                End If

            Case ComponentData.ChangeParamsEnum.prmPipeInitialGuessFlowrate

                If ((NewUnitsParam Is Nothing) Or (NewUnitsParam = "None")) Then
                    'If no units are passed in, then make sure that current (or default) units are valid
                    If (UnitsExist(InitialPressureUnits) = False) Then
                        InitialPressureUnits = SolverUnits(6)
                    End If
                Else
                    'use passed in units
                    InitialPressureUnits = NewUnitsParam
                End If

                CurrentSingleValue = InitialPressure
                Call ChangeSingleValue(ChangeCode, NewSingleParam, CurrentSingleValue, Retval)

                If (Retval = ChangeObjErrorEnum.chngerrNone) Then
                    'Make sure that the units are valid before changing the current value
                    If (UnitsExist(InitialPressureUnits) = True) Then
                        InitialPressure = CurrentSingleValue
                    Else
                        Retval = ChangeObjErrorEnum.chngerrParamValueInvalid
                    End If
                End If

            Case ComponentData.ChangeParamsEnum.prmJctCommInitialGuessTemperature
                If ((NewUnitsParam Is Nothing) Or (NewUnitsParam = "None")) Then
                    'If no units are passed in, then make sure that current (or default) units are valid
                    If (UnitsExist(InitialTemperatureUnits) = False) Then
                        InitialTemperatureUnits = SolverUnits(7)
                    End If
                Else
                    'use passed in units
                    InitialTemperatureUnits = NewUnitsParam
                End If

                CurrentSingleValue = InitialTemperature
                Call ChangeSingleValue(ChangeCode, NewSingleParam, CurrentSingleValue, Retval)

                If (Retval = ChangeObjErrorEnum.chngerrNone) Then
                    'Make sure that the units are valid before changing the current value
                    If (UnitsExist(InitialTemperatureUnits) = True) Then
                        InitialTemperature = CurrentSingleValue
                    Else
                        Retval = ChangeObjErrorEnum.chngerrParamValueInvalid
                    End If
                End If

            Case Else
                Retval = mvarInternalType.ChangeJctSpecificParams(PrameterID, ChangeCode, NewSingleParam, NewIntParam, NewStringParam.Trim, SetInfo, NewUnitsParam)

        End Select

        ChangeJctParams = Retval

    End Function

    Private Sub CopyCostDataFrom(ByRef OtherJct As JunctionCommon)

        If (EXE_Mode) Then On Error Resume Next

        Dim OtherComp As JunctionCommon
        Dim CostNum As Integer
        Dim CostType As optobjCostTypeEnum
        Dim IsEnergy As Boolean

        OtherComp = OtherJct

        'Copy Cost DB information
        IsEnergy = False
        Call ClearAllCostDBs(IsEnergy)

        For CostNum = 1 To OtherComp.NumCostDBsUsed
            Call AddCostDB(OtherComp.CostDBDesc(CostNum), IsEnergy)
        Next CostNum

        If (JctType = 17) Then
            'Repeat for Energy Costs
            IsEnergy = True
            Call ClearAllCostDBs(IsEnergy)
            For CostNum = 1 To OtherComp.NumEnergyCostDBsUsed
                Call AddCostDB(OtherComp.EnergyCostDBDesc(CostNum), IsEnergy)
            Next CostNum
        End If
        'Copy Cost Multipliers
        mvarCostMultUnits = OtherComp.CostMultUnits
        For CostNum = 1 To mvarNumCostMults
            Call SetCostMult(mvarCostMultType(CostNum), OtherComp.GetCostMult(mvarCostMultType(CostNum)))
        Next CostNum

        'Copy Max Cost Groups
        mvarNumMaxCostGps = 0   'need to initialize the counters
        Call SetMaxCostGroup(optobjCostTypeEnum.optobjCostTypeMaterial, OtherComp.GetMaxCostGroup(optobjCostTypeEnum.optobjCostTypeMaterial))
        Call SetMaxCostGroup(optobjCostTypeEnum.optobjCostTypeInstallation, OtherComp.GetMaxCostGroup(optobjCostTypeEnum.optobjCostTypeInstallation))
        Call SetMaxCostGroup(optobjCostTypeEnum.optobjCostTypeMaintenance, OtherComp.GetMaxCostGroup(optobjCostTypeEnum.optobjCostTypeMaintenance))
        ServiceUnits = OtherComp.ServiceUnits
        ServiceStart = OtherComp.ServiceStart
        ServiceEnd = OtherComp.ServiceEnd
        OtherComp = Nothing

    End Sub

    Public Sub dbgPrintPipeInfo(Optional ByRef IncludePipeObjRef As Boolean = True)

#If DEBUG Then

        Dim J As Integer
        Dim PipeIndex As Integer
        Dim PipeObjRefNumMismatch As Boolean
        Dim PipeIndexMismatch As Boolean

        Debug.Print("Number of Pipes = " & ToSTR(mvarNumberOfPipes))
        For J = 1 To mvarNumberOfPipes
            Debug.Write("P" & ToSTR(mvarPipeNumber(J)) & " (" & ToSTR(mvarPipeIndex(J)) & ")")
            If (mvarInternalType.JctHasPipeValues) Then
                Debug.Write("  K=" & ToSTR(mvarInternalType.K_In(J)) & ", " & ToSTR(mvarInternalType.K_Out(J)))
            End If
            If (IncludePipeObjRef = True) Then
                PipeIndex = PipeIndexFromTag(mvarPipeNumber(J))
                With PipeObj(PipeIndex)
                    PipeObjRefNumMismatch = False
                    PipeIndexMismatch = False
                    If (.Number <> System.Math.Abs(mvarPipeNumber(J))) Then PipeObjRefNumMismatch = True
                    If (PipeIndex <> mvarPipeIndex(J)) Then PipeIndexMismatch = True
                    Debug.Write(" --> PipeObjTag#" & ToSTR(.Number))
                    If (PipeObjRefNumMismatch = True) Then Debug.Write(" *** Tag Mismatch *** ")
                    If (PipeIndexMismatch = True) Then Debug.Write(" *** Index Mismatch *** ")
                    Debug.Print(" ")
                End With
            Else
                Debug.Print(" ")
            End If
        Next J

#End If

    End Sub
End Class
