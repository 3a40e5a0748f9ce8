' Two DataSection types live here. GoalSeekData keeps private working copies of the shared goal
' seek control settings and goal/variable manager: it loads them when constructed and writes them
' back only in TransferDataToExternalObjects. Copying, comparing and difference listing work on
' those copies. Status combines validation messages from GSCUndefinedText, goal and variable
' counts, and checks on the numerical control values. ForcesData has no fields, so its copy does
' nothing, any ForcesData counts as equivalent, and its status is OptionalDefault.
Option Explicit On

Imports System.Text

Namespace AnalysisSetup
''' <summary>
''' Holds editable goal seek state. The shared GSCData and GSCManager objects see changes only when
''' TransferDataToExternalObjects runs.
''' </summary>
Friend Class GoalSeekData
    Inherits DataSection
    ''' <summary>
    ''' Working copy of the numerical control parameters, read through DOTCtrlData by the status and
    ''' validation code.
    ''' </summary>
    Friend GoalSeekControl As OptimizationInfo = New OptimizationInfo
    ''' <summary>
    ''' Working copy of the goals and variables that the status and validation logic count and
    ''' check.
    ''' </summary>
    Friend GoalSeekManager As GSCMgr = New GSCMgr

    ''' <summary>
    ''' Loads both working copies from the shared objects, so a new instance starts with the current
    ''' shared settings.
    ''' </summary>
    Sub New()
        GoalSeekControl.CopyMeFrom(GSCData)
        GoalSeekManager.CopyMeFrom(GSCManager)

    End Sub

    ''' <summary>
    ''' SubSection is ignored and both parts are copied. Input that is not a GoalSeekData leaves
    ''' this instance unchanged.
    ''' </summary>
    Friend Overrides Sub CopyMeFrom(ByVal GoalSeekDataIn As DataSection, Optional ByVal SubSection As Section = Section.ALL_SECTIONS_IN_GROUP)
        Dim SourceObj As GoalSeekData = TryCast(GoalSeekDataIn, GoalSeekData)
        If SourceObj IsNot Nothing Then
            Dim SourceData = SourceObj
            With SourceData
                GoalSeekControl.CopyMeFrom(.GoalSeekControl)
                GoalSeekManager.CopyMeFrom(.GoalSeekManager)
            End With
        End If
    End Sub

    ''' <summary>
    ''' GSC_Goals and GSC_Variables are both checked through the manager comparison, and
    ''' GSC_NumericalControls through the control comparison. Any other subsection value skips both
    ''' checks and returns True for any GoalSeekData. A non-GoalSeekData argument gives False.
    ''' </summary>
    Friend Overrides Function IsEquivalentTo(ByVal GoalSeekDataIn As DataSection, Optional ByVal SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As Boolean
        Dim SourceObj As GoalSeekData = TryCast(GoalSeekDataIn, GoalSeekData)
        If SourceObj IsNot Nothing Then
            Dim SourceData = SourceObj
            With SourceData
                If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.GSC_Goals Or SubSection = Section.GSC_Variables Then
                    If Not GoalSeekManager.IsEquivalentTo(.GoalSeekManager) Then Return False
                End If
                If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.GSC_NumericalControls Then
                    If Not GoalSeekControl.IsEquivalentTo(.GoalSeekControl) Then Return False
                End If
            End With
        Else
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Compares both parts whatever SubSection is. The result is empty when nothing differs or the
    ''' argument is the wrong type.
    ''' </summary>
    Friend Overrides Function GetMyDifferencesListRelativeTo(ByVal GoalSeekDataIn As DataSection, Optional ByVal SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As StringBuilder
        Dim GoalSeekDifferences As New StringBuilder

        Dim SourceObj As GoalSeekData = TryCast(GoalSeekDataIn, GoalSeekData)
        If SourceObj IsNot Nothing Then
            Dim SourceData = SourceObj
            With SourceData
                If Not GoalSeekManager.IsEquivalentTo(SourceData.GoalSeekManager) Then GoalSeekDifferences.AppendLine("Goals/Variables data changed.")
                If Not GoalSeekControl.IsEquivalentTo(SourceData.GoalSeekControl) Then GoalSeekDifferences.AppendLine("Numerical Controls data changed.")
            End With
        End If
        ' The leading newline is added only when there is text, so an empty builder still means
        ' that nothing changed.
        If GoalSeekDifferences.Length > 0 Then GoalSeekDifferences.Insert(0, vbNewLine)
        Return GoalSeekDifferences
    End Function

    ''' <summary>
    ''' Copies the working data back to the shared objects. SetObjectIndices runs after the manager
    ''' copy, so it works on the newly copied content.
    ''' </summary>
    Friend Overrides Sub TransferDataToExternalObjects(Optional ByVal SubSection As Section = Section.ALL_SECTIONS_IN_GROUP)
        GSCData.CopyMeFrom(GoalSeekControl)
        GSCManager.CopyMeFrom(GoalSeekManager)
        GSCManager.SetObjectIndices()
    End Sub
    ''' <summary>
    ''' Returns a status for one subsection. Any subsection not listed leaves CtrlStatus unassigned,
    ''' so the enum's zero value is returned.
    ''' </summary>
    Friend Overrides Function Status(Optional ByVal SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As Status
        Dim CtrlStatus As Status
        Select Case SubSection
            Case Section.GSC_Variables
                ' In ignore-access mode the validation text is not consulted, so Variables cannot
                ' be Undefined and only the variable count decides.
                If FORMMDI.gscAccess = gscAccessEnum.gscAccessIgnore Then
                    If GoalSeekManager.NumVariables > 0 Then
                        CtrlStatus = Status.OptionalUserDefined
                    Else
                        CtrlStatus = Status.OptionalDefault
                    End If
                Else
                    ' Any validation message makes the section Undefined before the count is
                    ' considered, even when variables exist.
                    If GSCUndefinedText(Section.GSC_Variables).Length > 0 Then
                        CtrlStatus = Status.Undefined
                    ElseIf GoalSeekManager.NumVariables > 0 Then
                        CtrlStatus = Status.OptionalUserDefined
                    Else
                        CtrlStatus = Status.OptionalDefault
                    End If
                End If
            Case Section.GSC_Goals
                If FORMMDI.gscAccess = gscAccessEnum.gscAccessIgnore Then
                    If GoalSeekManager.NumGoals > 0 Then
                        CtrlStatus = Status.OptionalUserDefined
                    Else
                        CtrlStatus = Status.OptionalDefault
                    End If
                Else
                    If GSCUndefinedText(Section.GSC_Goals).Length > 0 Then
                        CtrlStatus = Status.Undefined
                    ElseIf GoalSeekManager.NumGoals > 0 Then
                        CtrlStatus = Status.OptionalUserDefined
                    Else
                        CtrlStatus = Status.OptionalDefault
                    End If
                End If
            Case Section.GSC_NumericalControls
                CtrlStatus = NumericalControlsStatus()
            Case Section.ALL_SECTIONS_IN_GROUP
                ' Starts at OptionalDefault and can only drop to Undefined. The group never
                ' reports OptionalUserDefined, even when every section does.
                Dim GroupStatus = Status.OptionalDefault
                ' Walks every Section value from GSC_Variables through GSC_NumericalControls and
                ' skips values that IsAnalysisSetupSectionValidForApp rejects.
                For GSCSection As Section = Section.GSC_Variables To Section.GSC_NumericalControls
                    If IsAnalysisSetupSectionValidForApp(GSCSection) Then
                        ' A section marks the group Undefined when its status is non-zero and is
                        ' neither optional value. For example, Goals being Undefined makes the
                        ' group Undefined. Status is recomputed for each of the three tests.
                        If CBool(Me.Status(GSCSection)) And Me.Status(GSCSection) <> Status.OptionalDefault And Me.Status(GSCSection) <> Status.OptionalUserDefined Then GroupStatus = Status.Undefined
                    End If
                Next
                CtrlStatus = GroupStatus
        End Select
        Return CtrlStatus
    End Function

    ''' <summary>
    ''' Works in two passes. The first sets ChangeToNewVersion for out-of-range values, and the
    ''' second returns OptionalUserDefined at the first parameter that differs from its listed
    ''' value.
    ''' </summary>
    Private Function NumericalControlsStatus() As Status
        Dim ChangeToNewVersion = False
        With GoalSeekControl
            ' The checks are written as Not x >= 0 and Not x > 0, so a NaN value also sets the
            ' flag.
            If Not .DOTCtrlData(DOTindex.GoalTolerance).ParamVal >= 0.0# Then ChangeToNewVersion = True
            If Not .DOTCtrlData(DOTindex.GoalWeight).ParamVal >= 0.0# Then ChangeToNewVersion = True
            If Not .DOTCtrlData(DOTindex.GoalObjTermination).ParamVal >= 0.0# Then ChangeToNewVersion = True
            If Not .DOTCtrlData(DOTindex.DerCorrTermination).ParamVal >= 0.0# Then ChangeToNewVersion = True
            ' Count-like parameters must be strictly positive. A value of 0 here sets the flag,
            ' while tolerances above only need to be non-negative.
            If Not .DOTCtrlData(DOTindex.MaxIterations).ParamVal > 0.0# Then ChangeToNewVersion = True
            If Not .DOTCtrlData(DOTindex.MaxFuncCalls).ParamVal > 0.0# Then ChangeToNewVersion = True
            If Not .DOTCtrlData(DOTindex.MaxSubIterations).ParamVal > 0.0# Then ChangeToNewVersion = True
            If Not .DOTCtrlData(DOTindex.MaxSubIterDivisor).ParamVal > 0.0# Then ChangeToNewVersion = True
            If Not .DOTCtrlData(DOTindex.MaxAllowFeasSubIter).ParamVal > 0.0# Then ChangeToNewVersion = True
            If Not .DOTCtrlData(DOTindex.UnattnProgresTerm).ParamVal > 0.0# Then ChangeToNewVersion = True
            ' BetaDivisor is checked only when BetaInitial is 1, and then it must be -1 or
            ' non-negative. For example, -0.5 sets the flag.
            If .DOTCtrlData(DOTindex.BetaInitial).ParamVal = 1.0# Then
                If .DOTCtrlData(DOTindex.BetaDivisor).ParamVal <> -1.0# AndAlso
                 Not .DOTCtrlData(DOTindex.BetaDivisor).ParamVal >= 0.0# Then ChangeToNewVersion = True
            End If
        End With

        ' The first mismatch returns at once, before the flag from the first pass is read. For
        ' example, MaxIterations 0 sets the flag but then returns OptionalUserDefined here because
        ' 0 differs from 100.
        If GoalSeekControl.DOTCtrlData(DOTindex.GoalTolerance).ParamVal <> 0.001 Then Return Status.OptionalUserDefined
        If GoalSeekControl.DOTCtrlData(DOTindex.GoalWeight).ParamVal <> 0.0001 Then Return Status.OptionalUserDefined
        If GoalSeekControl.DOTCtrlData(DOTindex.GoalObjTermination).ParamVal <> 0.00001 Then Return Status.OptionalUserDefined
        If GoalSeekControl.DOTCtrlData(DOTindex.DerCorrTermination).ParamVal <> 0.000001 Then Return Status.OptionalUserDefined
        If GoalSeekControl.DOTCtrlData(DOTindex.MaxIterations).ParamVal <> 100.0# Then Return Status.OptionalUserDefined
        If GoalSeekControl.DOTCtrlData(DOTindex.MaxFuncCalls).ParamVal <> 3.0# Then Return Status.OptionalUserDefined
        If GoalSeekControl.DOTCtrlData(DOTindex.MaxSubIterations).ParamVal <> 50.0# Then Return Status.OptionalUserDefined
        If GoalSeekControl.DOTCtrlData(DOTindex.MaxSubIterDivisor).ParamVal <> 3.0# Then Return Status.OptionalUserDefined
        If GoalSeekControl.DOTCtrlData(DOTindex.BetaDivisor).ParamVal <> -1.0# Then Return Status.OptionalUserDefined
        If GoalSeekControl.DOTCtrlData(DOTindex.MaxAllowFeasSubIter).ParamVal <> 1000.0# Then Return Status.OptionalUserDefined
        If GoalSeekControl.DOTCtrlData(DOTindex.UnattnProgresTerm).ParamVal <> 1.0# Then Return Status.OptionalUserDefined
        If GoalSeekControl.DOTCtrlData(DOTindex.PrintLevel).ParamVal <> 0.0# Then Return Status.OptionalUserDefined
        If GoalSeekControl.DOTCtrlData(DOTindex.BetaInitial).ParamVal <> 0.0# Then Return Status.OptionalUserDefined
        If GoalSeekControl.DOTCtrlData(DOTindex.MaxIterSeqConvg).ParamVal <> 1.0# Then Return Status.OptionalUserDefined
        If GoalSeekControl.DOTCtrlData(DOTindex.ScaledDesignVariables).ParamVal <> 0.0# Then Return Status.OptionalUserDefined
        If GoalSeekControl.DOTCtrlData(DOTindex.ScaledDerivatives).ParamVal <> 0.0# Then Return Status.OptionalUserDefined

        ' Reached only when all parameters match the listed values. Ignore-access mode then
        ' reports OptionalDefault without looking at the flag.
        If FORMMDI.gscAccess = gscAccessEnum.gscAccessIgnore Then Return Status.OptionalDefault
        Return If(ChangeToNewVersion, Status.Undefined, Status.OptionalDefault)
    End Function

    ''' <summary>
    ''' Builds a single concatenated message for the given section. An empty result means there is
    ''' nothing to report, which Status treats as not Undefined.
    ''' </summary>
    Friend Function GSCUndefinedText(ByVal Section As Section) As String
        Dim n As Integer, Sum As Integer, m As Integer

        GSCUndefinedText = ""

        ' Compares every pair of applied variables, indexed from 1 to NumVariables. A message is
        ' added for each pair with the same tag, object type and parameter type. Three identical
        ' variables give three messages: pairs (1,2), (1,3) and (2,3).
        If Section = Section.GSC_Variables Then
            With GoalSeekManager
                For n = 1 To .NumVariables
                    If .VariableObj(n).Apply Then
                        For m = n + 1 To .NumVariables
                            If .VariableObj(m).Apply Then
                                If .VariableObj(m).ObjectTag = .VariableObj(n).ObjectTag Then
                                    If .VariableObj(m).ObjectType = .VariableObj(n).ObjectType Then
                                        If .VariableObj(m).ParameterType = .VariableObj(n).ParameterType Then
                                            GSCUndefinedText = GSCUndefinedText & "Junction " & .VariableObj(n).ObjectTag & " Is used more than once As a variable based On the same parameter. Cannot use the same junction With same parameter As a variable more than once."
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            End With
        End If

        ' This count runs for every section, so the variable/goal balance check affects both the
        ' Variables and Goals status.
        Sum = 0
        With GoalSeekManager
            For n = 1 To .NumVariables
                If .VariableObj(n).Apply Then
                    'only unlinked variables are counted
                    If .VariableObj(n).LinkTag = 0 Then
                        Sum = Sum + 1
                    End If
                End If
            Next
        End With

        ' bNumV keeps the count of applied unlinked variables, because Sum is reused for counting
        ' goals.
        Dim bNumV As Integer = Sum
        Sum = 0
        With GoalSeekManager
            For n = 1 To .NumGoals
                If .GoalObj(n).Apply Then
                    Sum = Sum + 1
                End If
            Next
        End With

        ' The counts must match unless BetaInitial is 1. For example, 3 applied unlinked variables
        ' and 2 applied goals with BetaInitial 0 add the mismatch message.
        If Sum <> bNumV Then
            If GoalSeekControl.DOTCtrlData(DOTindex.BetaInitial).ParamVal <> 1.0# Then
                ' Undefined
                GSCUndefinedText = GSCUndefinedText & "Number Of applied unlinked variables = " & CommonStrings.ToSTR(bNumV)
                GSCUndefinedText = GSCUndefinedText & ", Number Of applied goals = " & CommonStrings.ToSTR(Sum)
                GSCUndefinedText = GSCUndefinedText & vbCrLf + vbCrLf
                GSCUndefinedText = GSCUndefinedText & "Caution. To use Goal Seek And Control the number Of applied, unlinked variables must be the same As the number applied goals."
                GSCUndefinedText = GSCUndefinedText & vbCrLf + vbCrLf
                GSCUndefinedText = GSCUndefinedText & "Tip: The Beta Method, selected on the Numerical Control panel, could be used in this case."
            End If
        End If

        If Section = Section.GSC_Variables Then
            With GoalSeekManager
                For n = 1 To .NumVariables
                    With .VariableObj(n)
                        If .Apply = True Then
                            ' Bounds are compared only when both are above the value returned by
                            ' GetSpecialOutputFlags(3, False).
                            If .BoundLower > GetSpecialOutputFlags(3, False) And .BoundUpper > GetSpecialOutputFlags(3, False) Then
                                If .BoundUpper <= .BoundLower Then
                                    ' An upper bound of exactly 0 is exempt. Lower 5 with upper 2
                                    ' is reported, but lower 5 with upper 0 is not.
                                    If Not .BoundUpper = 0.0# Then
                                        GSCUndefinedText = GSCUndefinedText & "Variable #" & n & " (Junction " & .ObjectTag & ") has a lower bound which is greater than or equal to the upper bound."
                                    End If
                                End If
                            End If
                        End If
                    End With
                Next n
            End With
        End If

        ' The manager's own error text for the requested section is appended last.
        If Section = Section.GSC_Variables Then
            GSCUndefinedText = GSCUndefinedText & GoalSeekManager.GetVariablesErrors()
        ElseIf Section = Section.GSC_Goals Then
            GSCUndefinedText = GSCUndefinedText & GoalSeekManager.GetGoalsErrors()
        End If
    End Function
End Class


''' <summary>
''' Has no state. Each override keeps the DataSection contract so the class can be handled like
''' other sections.
''' </summary>
Class ForcesData
    Inherits DataSection

    Sub New()
    End Sub

    ''' <summary>
    ''' Input of either type leaves this instance unchanged, because there is nothing to copy.
    ''' </summary>
    Friend Overrides Sub CopyMeFrom(ByVal ForcesDataIn As DataSection, Optional ByVal SubSection As Section = Section.ALL_SECTIONS_IN_GROUP)
        Dim SourceObj As ForcesData = TryCast(ForcesDataIn, ForcesData)
        If SourceObj IsNot Nothing Then
            Dim SourceData = SourceObj
            With SourceData
            End With
        End If
    End Sub

    ''' <summary>
    ''' Gives True for any ForcesData and False for anything else, whatever SubSection is.
    ''' </summary>
    Friend Overrides Function IsEquivalentTo(ByVal ForcesDataIn As DataSection, Optional ByVal SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As Boolean
        Dim SourceObj As ForcesData = TryCast(ForcesDataIn, ForcesData)
        If SourceObj IsNot Nothing Then
            Dim SourceData = SourceObj
            With SourceData
            End With
        Else
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Nothing is ever appended, so the builder comes back empty and the newline insert never runs.
    ''' </summary>
    Friend Overrides Function GetMyDifferencesListRelativeTo(ByVal ForcesDataIn As DataSection, Optional ByVal SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As StringBuilder
        Dim ForcesDifferences As New System.Text.StringBuilder

        Dim SourceObj As ForcesData = TryCast(ForcesDataIn, ForcesData)
        If SourceObj IsNot Nothing Then
            Dim SourceData = SourceObj
            With SourceData
            End With
        End If
        If ForcesDifferences.Length > 0 Then ForcesDifferences.Insert(0, vbNewLine)
        Return ForcesDifferences
    End Function

    Friend Overrides Sub TransferDataToExternalObjects(Optional ByVal SubSection As Section = Section.ALL_SECTIONS_IN_GROUP)
    End Sub

    ''' <summary>
    ''' Returns OptionalDefault for every subsection, so this section never marks a group Undefined.
    ''' </summary>
    Friend Overrides Function Status(Optional ByVal SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As Status
        Return Status.OptionalDefault
    End Function

    Friend Sub SyncInternalData()
    End Sub

End Class

End Namespace
