Partial Friend Class JunctionCommon

    Public Sub ClearAllDesignAlerts()
        'Resets array so that no design alerts are associated with this JunctionCommon object.
        NumDesignAlerts = 0
        ' ReDim to 0 still keeps one element, slot 0, which is never used.
        ReDim mvarDesignAlertSetID(NumDesignAlerts)
        ReDim mvarDesignAlertVersion(NumDesignAlerts)
        ReDim mvarDesignAlertObjType(NumDesignAlerts)
    End Sub
    Public Sub RemoveDesignAlert(ByVal DASetID As Integer)
        'Remove the design alert with this set ID from this object
        Dim i As Integer, j As Integer
        ' Design-alert arrays are 1-based, so an index of 0 or less means this set ID is not
        ' attached and nothing changes.
        i = GetDesignAlertIndexInObject(DASetID)
        If i > 0 Then
            'Now get rid of the DA
            For j = i To NumDesignAlerts - 1
                mvarDesignAlertSetID(j) = mvarDesignAlertSetID(j + 1)
                mvarDesignAlertVersion(j) = mvarDesignAlertVersion(j + 1)
                mvarDesignAlertObjType(j) = mvarDesignAlertObjType(j + 1)
            Next j
            NumDesignAlerts = NumDesignAlerts - 1
            ReDim Preserve mvarDesignAlertSetID(NumDesignAlerts)
            ReDim Preserve mvarDesignAlertVersion(NumDesignAlerts)
            ReDim Preserve mvarDesignAlertObjType(NumDesignAlerts)
        End If
    End Sub
    Friend Function GetSaveStateAndCheckForClearOutput_JunctionPropertyChanges(ByVal OutputDependentBuildStringUponEntry As String, ByVal FullBuildStringUponFormEntry As String) As ModelSaveFlagEnum

        ' This output-affecting comparison must come before the full comparison. A change that
        ' affects output must reach the clear-output prompt rather than being treated as a plain
        ' unsaved edit.
        If OutputDependentBuildStringUponEntry <> BuildData(False, True) Then
            'form data has changed in a way that affects output values
            SuppressClearOutput = False
            ' The user may decline clearing results. In that case SuppressClearOutput is set back
            ' to True and -999 is returned, which is not a named ModelSaveFlagEnum member, so
            ' callers must test for that value.
            If UserCancelCheck(False, False) Then
                SuppressClearOutput = True
                Return CType(-999, ModelSaveFlagEnum)
            Else
                Return ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
            End If
        End If

        If FullBuildStringUponFormEntry <> BuildData(False, False) Then
            'Model has been changed somehow - note that ClearOutput flag
            'need not be set, as there are no data changes that affect
            'output at this junction
            Return ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
        Else
            ' Nothing changed since the form opened, so the existing save state is passed through
            ' untouched.
            Return ModelSavedFlag
        End If

    End Function
    Friend Function AllZeroLossCoefficients(Optional ByVal CheckAllLosses As Boolean = True) As Boolean
        'to avoid adding an Abs( ) function to Get_K_Out, just treat all minor losses
        'as zero if user-entered minor loss is negative.
        Dim i As Integer
        Select Case JctType
            Case jtBranch
                For i = 1 To NumberOfPipes
                    ' The sign of PipeIndexSigned decides which coefficient faces the junction.
                    ' Positive checks K_In, negative checks K_Out, and the other side counts only
                    ' when CheckAllLosses is True. Negative entries are never > 0, so they count
                    ' as zero.
                    If ((PipeIndexSigned(i) > 0) AndAlso ((JBranch.K_In(i) > 0) OrElse _
                            (CheckAllLosses AndAlso (JBranch.K_Out(i) > 0)))) OrElse _
                            (PipeIndexSigned(i) < 0) AndAlso ((JBranch.K_Out(i) > 0) OrElse _
                            (CheckAllLosses AndAlso (JBranch.K_In(i) > 0))) Then
                        Return False
                    End If
                Next i
            Case jtTank
                For i = 1 To NumberOfPipes
                    If ((PipeIndexSigned(i) > 0) AndAlso ((JTank.K_In(i) > 0) OrElse _
                            (CheckAllLosses AndAlso (JTank.K_Out(i) > 0)))) OrElse _
                            (PipeIndexSigned(i) < 0) AndAlso ((JTank.K_Out(i) > 0) OrElse _
                            (CheckAllLosses AndAlso (JTank.K_In(i) > 0))) Then
                        Return False
                    End If
                Next i
            Case jtPresKnown
                For i = 1 To NumberOfPipes
                    If ((PipeIndexSigned(i) > 0) AndAlso ((JPresKnown.K_In(i) > 0) OrElse _
                            (CheckAllLosses AndAlso (JPresKnown.K_Out(i) > 0)))) OrElse _
                            (PipeIndexSigned(i) < 0) AndAlso ((JPresKnown.K_Out(i) > 0) OrElse _
                            (CheckAllLosses AndAlso (JPresKnown.K_In(i) > 0))) Then
                        Return False
                    End If
                Next i
            Case jtWye
                ' A wye counts as lossless only with the Crane loss type. Junction types not
                ' listed here always return True.
                If JTeeWye.LossType <> wyCrane Then
                    Return False
                End If
        End Select

        Return True

    End Function

    Friend Function CheckDataConsistency(ByRef ErrorList As String) As Boolean
        'This function checks validity of data entered by user
        'for this junction.  It should be called before allowing
        'Datagood flag to be set to the form.  This function calls
        'a series of routines in Junctions that check consistency
        'of data at a particular type of junction.  These routines
        'then call a set of other specialized routines.

        Dim result As Boolean = True
        ' This collects only the messages added below, not those from the type-specific check.
        ' Only these become property-definition entries.
        Dim ErrorListAtJunctionType As String = ""

        Try

            result = mvarInternalType.CheckDataConsistency(Me, ErrorList)

            'Sanity check on Cda values entered by user.  Cda value must be less than the flow area for the pipe connected at the physical junction.
            If mvarInternalType.JctHasRestrictedArea AndAlso UnitsExist(mvarInternalType.RestrictedAreaUnits) Then
                If mvarInternalType.RestrictedAreaSqFt > 0 Then
                    If NumberOfPipes > 0 Then
                        For i As Integer = 1 To NumberOfPipes
                            If PipeObj(PipeIndex(i)).Area(diaChangeEnum.diaSolverReduced) > 0 Then
                                ' Equal areas also fail. Pipes with zero area are skipped, and
                                ' after the first failure the loop stops, so the message is added
                                ' only once.
                                If mvarInternalType.RestrictedAreaSqFt >= PipeObj(PipeIndex(i)).Area(diaChangeEnum.diaSolverReduced) Then
                                    result = False
                                    ErrorList &= Chr(149) & " Sonic CdA must be less than flow area of connected pipes." & vbNewLine
                                    ErrorListAtJunctionType &= Chr(149) & " Sonic CdA must be less than flow area of connected pipes." & vbNewLine
                                    Exit For
                                End If
                            End If
                        Next i
                    End If
                End If
            End If

            'Break down error list from junction type into array for use in design alerts
            If ErrorListAtJunctionType.Length > 0 Then
                Dim errlist() As String = ErrorListAtJunctionType.Split(New String() {vbNewLine}, StringSplitOptions.None)
                ' Every message ends with a line break, so the piece after the last break holds no
                ' message and the loop stops before it.
                For i As Integer = 0 To errlist.Count - 2
                    ' New entries are appended after any existing ones, starting at index 1.
                    mvarNumPropDefs += 1
                    ReDim Preserve mvarPropDefString(mvarNumPropDefs)
                    ReDim Preserve mvarPropDefStatus(mvarNumPropDefs)
                    mvarPropDefString(mvarNumPropDefs) = Mid(errlist(i), 3) 'take off the bullet and space
                    mvarPropDefStatus(mvarNumPropDefs) = modError
                Next
            End If

            Return result

        Catch ex As Exception

        End Try

        ' Reached only when an exception is caught; any error makes the data count as invalid.
        Return False

    End Function

    Private Enum jctcomlistItems As Integer
        jctcomlistType = 1
        jctcomlistName = 2
        jctcomlistCustomName = 3
        jctcomlistShow = 4
        jctcomlistElevation = 5
        jctcomlistInitialPressure = 6
        jctcomlistInitialTemp = 7
        jctcomlistNotes = 8
        jctcomlistDefined = 9
        jctcomlistPipes = 10
        jctcomlistShowOnWksp = 11
        jctcomlistShowInOutput = 12
        jctcomlistShowOnVR = 13
        jctcomlistDesignFactor = 14
        jctcomlistIcon = 15
        jctcomlistElevationOut = 16
        jctcomlistUseInElev = 17
        jctcomlistIconSize = 18
        jctcomlistCostDBsUsed = 19
        jctcomlistEnergyCostDBsUsed = 20
        jctcomlistCostMultMaterial = 21
        jctcomlistCostMultInstallation = 22
        jctcomlistCostMultMaintenance = 23
        jctcomlistCostMultOperation = 24
        jctcomlistMaxGroupMaterial = 25
        jctcomlistMaxGroupInstallation = 26
        jctcomlistMaxGroupMaintenance = 27
        jctcomlistServiceStart = 28
        jctcomlistServiceEnd = 29
        jctcomlistDesignAlert = 30
        jctcomlistClosedBy = 99
        jctcomlistSpecialCondition = 101
    End Enum

End Class
