' Supports the check-valve junction's base-area setup, its open/closed property dialogs and its
' parameter list (mvarMDParameters). The base area in square feet comes from a user area or
' diameter, or from the solver area of the junction's upstream or downstream pipe.
' Property-definition strings are handed out one line per call, after a counting call. The
' parameter list can be saved to mvarMDStore and later restored, so MakeTempJctTypeMDSettings must
' run before a full ResetJctTypeMDToTempSettings. TransferMDSettings copies the list from the
' shared AllJctTypeObj.JCheckValve object.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System

Partial Friend Class CheckValve

    'used for open/closed property defn and getting for user dialogs

    Private Sub CalcBaseArea()
        ' Nothing is derived while loading, so stored values stay as read.
        If LoadFlag = True Then Exit Sub
        Dim PipeIndex, PipeNum As Integer
        Dim NewVal, OldVal As Single
        ' If no case below sets NewVal (unknown units, pipe not found, other area type),
        ' BaseAreaSqFt becomes -1 unless it already is.
        NewVal = -1
        OldVal = BaseAreaSqFt
        Dim JNdx As Integer
        JNdx = System.Math.Abs(ParentJctIndex)
        If JNdx = 0 Then Exit Sub
        Select Case mvarBaseAreaType
            Case BaseAreaTypeEnum.baseareaUserArea
                If CommonStrings.UnitsExist(mvarBaseAreaUnits) Then
                    NewVal = mvarBaseAreaValue * Units_Mod.Convert_To_Feet_Squared(mvarBaseAreaUnits)
                End If
            Case BaseAreaTypeEnum.baseareaUserDiameter
                If CommonStrings.UnitsExist(mvarBaseAreaUnits) Then
                    ' 0.785398175 is pi/4, so this is pi/4 times the diameter squared in feet; a 2
                    ' ft diameter gives about 3.14 sq ft.
                    NewVal = 0.785398175 * (mvarBaseAreaValue * Units_Mod.Convert_To_Feet(mvarBaseAreaUnits)) ^ 2
                End If

            Case BaseAreaTypeEnum.baseareaUpstream, BaseAreaTypeEnum.baseareaUpstreamReduced
                ' The junction's first pipe is taken as upstream; the stored pipe number can be
                ' signed, so its magnitude is used as the tag.
                PipeNum = System.Math.Abs(JctObj(JNdx).PipeNumber(1))
                PipeIndex = PipeIndexFromTag(PipeNum)
                If PipeIndex <> 0 Then
                    If mvarBaseAreaType = BaseAreaTypeEnum.baseareaUpstream Then
                        NewVal = PipeObj(PipeIndex).Area(diaChangeEnum.diaSolver)
                    ElseIf mvarBaseAreaType = BaseAreaTypeEnum.baseareaUpstreamReduced Then
                        NewVal = PipeObj(PipeIndex).Area(diaChangeEnum.diaSolverReduced)
                    End If
                End If
                ' Pipe-derived areas keep no user value or units, so switching back to a user type
                ' starts empty.
                mvarBaseAreaValue = 0.0#
                mvarBaseAreaUnits = "None"

            Case BaseAreaTypeEnum.baseareaDownstream, BaseAreaTypeEnum.baseareaDownstreamReduced
                ' The second pipe is downstream; a junction with only one pipe falls back to that
                ' pipe.
                If JctObj(JNdx).NumberOfPipes > 1 Then
                    PipeNum = System.Math.Abs(JctObj(JNdx).PipeNumber(2))
                Else 'handle dead end case
                    PipeNum = System.Math.Abs(JctObj(JNdx).PipeNumber(1))
                End If
                PipeIndex = PipeIndexFromTag(PipeNum)
                If PipeIndex <> 0 Then
                    If mvarBaseAreaType = BaseAreaTypeEnum.baseareaDownstream Then
                        NewVal = PipeObj(PipeIndex).Area(diaChangeEnum.diaSolver)
                    ElseIf mvarBaseAreaType = BaseAreaTypeEnum.baseareaDownstreamReduced Then
                        NewVal = PipeObj(PipeIndex).Area(diaChangeEnum.diaSolverReduced)
                    End If
                End If
                mvarBaseAreaValue = 0.0#
                mvarBaseAreaUnits = "None"
        End Select

        ' BaseAreaSqFt is assigned only when the value actually changes.
        If NewVal <> OldVal Then
            BaseAreaSqFt = NewVal
        End If

    End Sub

    Public Sub GetPropertyDefinedString(ByRef PrevLineNumber As Integer, ByRef ReturnStatus As Integer, ByRef DefinitionOnly As Boolean, ByRef DefinedString As String) 'for open/closed objects
        'This function supports UserUI() for open/closed property dialogs
        'Adds property defined strings to array
        'Tests "defined" status and returns "undefined" string if property not defined

        If EXE_Mode Then On Error Resume Next

        'If argument PrevLineNumber is passed as -2, this is an initialization call to initialize arrays
        If PrevLineNumber = -2 Then
            ' Arrays get slots 0 to 15; entries are used from index 1 up to mvarNumPropDefs.
            mvarNumPropDefs = 0
            ReDim mvarPropDefString(15)
            ReDim mvarPropDefStatus(15)
            Exit Sub 'return from call
        End If

        Dim LineNumber As Integer
        If PrevLineNumber < 0 Then 'initially request line one
            LineNumber = 1
        Else 'continue request
            LineNumber = PrevLineNumber + 1
        End If

        ' Returning PrevLineNumber 0 with an empty string tells the caller the list is finished.
        If LineNumber > mvarNumPropDefs Then
            PrevLineNumber = 0
            DefinedString = ""
            Exit Sub
        End If

        Dim Cnt As Integer
        Cnt = 0
        Dim Ndx As Integer
        For Ndx = LineNumber To mvarNumPropDefs
            If mvarPropDefStatus(Ndx) = ReturnStatus Or ReturnStatus = 2 Then
                If PrevLineNumber < 0 Then 'this call counts number of valid lines
                    Cnt = Cnt + 1
                Else 'this call returns actual strings and status
                    If DefinitionOnly = True Then
                        DefinedString = mvarPropDefString(Ndx)
                    Else
                        If mvarPropDefStatus(Ndx) = 0 Then
                            DefinedString = mvarPropDefString(Ndx) & " = Undefined"
                        Else
                            DefinedString = mvarPropDefString(Ndx) & " = Defined"
                        End If
                    End If
                    PrevLineNumber = Ndx
                    Exit For
                End If
            Else
                ' If no further line matches, the call ends the list the same way as running past
                ' the last line.
                If Ndx = mvarNumPropDefs And PrevLineNumber >= 0 Then
                    PrevLineNumber = 0
                    DefinedString = ""
                End If
            End If
        Next Ndx
        'handle count of valid lines
        If PrevLineNumber < 0 Then
            PrevLineNumber = Cnt
            DefinedString = ""
        End If

    End Sub

    Public Sub ResetJctTypeMDToTempSettings(Optional ByRef ClearTempOnly As Boolean = False)

        If EXE_Mode Then On Error Resume Next

        If ClearTempOnly Then
            ' Discards the saved copy without restoring it.
            mvarMDStore = Nothing
        Else
            ' The current parameters are cleared, then each saved one is reapplied in saved order.
            ClearAllJctTypeMDParams()
            Dim MDStore As DynamicArray = mvarMDStore
            Dim Ndx As Integer
            For Ndx = 1 To MDStore.NumElements
                SetJctTypeMDParam(MDStore(Ndx), True)
            Next Ndx
            ' Only the local reference is dropped; mvarMDStore still holds the saved list.
            MDStore = Nothing
        End If

    End Sub

    Public Sub MakeTempJctTypeMDSettings()
        'This function makes a copy of the object Jct type for temporary storage
        If EXE_Mode Then On Error Resume Next

        mvarMDStore = Nothing
        mvarMDStore = New DynamicArray
        Dim Ndx As Integer
        For Ndx = 1 To mvarNumMDParameters
            mvarMDStore.AddElement(mvarMDParameters(Ndx), -1)
        Next Ndx

    End Sub

    Public Sub TransferMDSettings()
        If EXE_Mode Then On Error Resume Next

        Dim MatchBaseObj As CheckValve

        MatchBaseObj = AllJctTypeObj.JCheckValve
        mvarNumMDParameters = MatchBaseObj.NumMDParams
        ' Index 0 stays unused; parameters occupy 1 to mvarNumMDParameters, matching the
        ' template's numbering.
        ReDim mvarMDParameters(mvarNumMDParameters)
        Dim Ndx As Integer
        For Ndx = 1 To mvarNumMDParameters
            mvarMDParameters(Ndx) = MatchBaseObj.MDParam(Ndx)
        Next Ndx
        MatchBaseObj = Nothing
    End Sub


End Class
