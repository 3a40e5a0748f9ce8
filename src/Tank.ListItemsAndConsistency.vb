' Declares the tank's list-box item identifiers, finite-tank guess stages and thermodynamic types,
' and checks data consistency. The consistency check adds steady/transient mismatch errors to the
' caller's error list. It then appends every completed line of that list to the
' property-definition arrays with status 0.
Option Strict Off
Option Explicit On

Imports EpanetInpExportLibrary

Imports Arrow.Configurations.GlobalConfigurations

Partial Friend Class Tank

    Public Enum FiniteTankGuessStage
      Guess
      Guess_dP
      Guess_dT
    End Enum

    'Used in the tank tanklist box
    Private Enum jctTanklistItems
        ''' <summary>
        ''' Later members count up by one from 101, so jctTanklistDepth is 102; inserting a member
        ''' shifts every value after it.
        ''' </summary>
        jctTanklistSpecialCondition = 101
        jctTanklistDepth
        jctTanklistSurfPres
        jctTanklistDensity
        jctTanklistTemperature
        jctTanklistBalEnergy
        jctTanklistBalConcentration
        jctTanklistKFactors
        jctTanklistPipeDepth
        jctTanklistFluid
        jctTanklistUsePipeElev
        jctTanklistOptFlag
        jctTanklistCostDBDesc
        jctTanklistTankType
        jctTanklistLiquidElevation
        jctTanklistKnownParameters
        jctTanklistTankElevationBottom
        jctTanklistTankHeight
        jctTanklistTankArea
        jctTanklistPolytropicConstant
        jctTanklistTransientModel
        jctTanklistFirstTransientData
        jctTanklistSecondTransientData
        jctTanklistPctValues
        jctTanklistTransientSpecialCondition
        jctTanklistRepeatTransient
        jctTanklistAbsoluteTime
        jctTanklistFirstEvent
        jctTanklistSecondEvent
        jctTanklistPressureMax
        jctTanklistPressureMin
        jctTanklistVolume
        jctTanklistThermodynamics
        jctTanklistUpdateDensityWithTemperature
        jctTanklistFiniteTankHeatUnits
        jctTanklistKnownInitialConditions
        jctTanklistUseHighAccuracyTransientMethod
    End Enum


    Friend Enum FiniteTankThermodynamicType
        Adiabatic
        Isothermal
        KnownHeatAndVolume
        UniformHeatTransferCoefficient
    End Enum

    ''' <summary>
    ''' Returns False only when transient data exists, the steady/transient check fails, and the
    ''' system curve is not fixed flow. An exception skips the assignment of the result, so the
    ''' caller gets False.
    ''' </summary>
    Public Function CheckDataConsistency(ByRef Parent As JunctionCommon, ByRef ErrorList As String) As Boolean

        Dim TransientErrors As String
        Dim ReturnCode As Boolean
        Dim AllErrors _
             As String() 'used to hold property defn error list separated into individual errors to use as input data validation test results functionality

        Try

            ReturnCode = True

            If Parent.TransientDataExists Then
                If Not SteadyTransientConsistent(Parent, TransientErrors, True) Then
                    If Not Parent.SystemCurveIsFixedFlow Then
                        ReturnCode = False
                        ' Drops the first two characters of the transient error text before
                        ' appending it to ErrorList.
                        TransientErrors = TransientErrors.Substring(2)
                        ErrorList = ErrorList & TransientErrors
                    End If
                End If
            End If


            If ErrorList.Length > 0 Then
                'add property definition errors
                AllErrors = ErrorList.Split(New String() {vbCrLf}, StringSplitOptions.None)
                ' Stopping at Count - 2 skips the piece after the last vbCrLf; for "a" & vbCrLf &
                ' "b" & vbCrLf the split gives three pieces and only "a" and "b" are stored.
                For i As Integer = 0 To AllErrors.Count - 2
                    ' The counter rises before each write, so each error lands one slot past the
                    ' previous count.
                    mvarNumPropDefs = mvarNumPropDefs + 1
                    ReDim Preserve mvarPropDefString(mvarNumPropDefs)
                    ReDim Preserve mvarPropDefStatus(mvarNumPropDefs)
                    mvarPropDefString(mvarNumPropDefs) = Mid(AllErrors(i), 3)
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Next
            End If

            CheckDataConsistency = ReturnCode
        Catch ex As Exception

        End Try
    End Function

End Class
