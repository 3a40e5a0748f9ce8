' Translates API set requests into internal change codes, applies a change to a junction or pipe
' found by its tag, turns change codes and error flags into readable text, and loads display
' preference defaults. MapAPIChangeTypeToChangeCodeEnum fills ChangeCodeEquivalentID from the set
' type and the parameter's data type name. ChangeObjectParams turns an object tag into an array
' index and passes the code and new values to that object's own change method. GetChangeCodeText
' and GetChangeCodeErrorText turn those codes and flags into messages, and LoadMDDefaults gets its
' grid header colors from SetGridHeaderColorDefaults.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Module ComponentData

    ''' <summary>
    ''' The code depends on both the set type and the data type name. For example, AddTo with
    ''' "Integer" gives chngAddIntegerValue, while ChangeByPercentage with "Integer" gives -1.
    ''' </summary>
    Friend Sub MapAPIChangeTypeToChangeCodeEnum(ByRef SetInfo As APISetInfo)
        With SetInfo
            Select Case .SetType
                Case AFTAPI.SetType.SetEqualTo
                    ' Option Compare Text makes these comparisons ignore case, so "single" matches
                    ' "Single". A data type name other than the three listed leaves
                    ' ChangeCodeEquivalentID unchanged instead of setting it to -1.
                    If .ParamInfo.DataType = "String" Then
                        .ChangeCodeEquivalentID = ChangeCodeEnum.chngSetStringTo
                    ElseIf .ParamInfo.DataType = "Single" Then
                        .ChangeCodeEquivalentID = ChangeCodeEnum.chngSetEqualTo
                    ElseIf .ParamInfo.DataType = "Integer" Then
                        .ChangeCodeEquivalentID = ChangeCodeEnum.chngSetIntegerTo
                    End If
                Case AFTAPI.SetType.AddTo
                    If .ParamInfo.DataType = "String" Then
                        .ChangeCodeEquivalentID = ChangeCodeEnum.chngAddString
                    ElseIf .ParamInfo.DataType = "Single" Then
                        .ChangeCodeEquivalentID = ChangeCodeEnum.chngAddValue
                    ElseIf .ParamInfo.DataType = "Integer" Then
                        .ChangeCodeEquivalentID = ChangeCodeEnum.chngAddIntegerValue
                    End If
                ' Percentage changes have a code only for Single parameters, and String or Integer
                ' parameters are marked -1.
                Case AFTAPI.SetType.ChangeByPercentage
                    If .ParamInfo.DataType = "String" Then
                        .ChangeCodeEquivalentID = -1  'not valid
                    ElseIf .ParamInfo.DataType = "Single" Then
                        .ChangeCodeEquivalentID = ChangeCodeEnum.chngAddValuePct
                    ElseIf .ParamInfo.DataType = "Integer" Then
                        .ChangeCodeEquivalentID = -1  'not valid
                    End If
                Case Else
                    .ChangeCodeEquivalentID = -1 'not valid
            End Select
        End With
    End Sub

    ''' <summary>
    ''' The returned flag comes only from the lookup or from the object's change method. Object
    ''' types other than junction and pipe skip both branches and return chngerrNone.
    ''' </summary>
    Friend Function ChangeObjectParams(ByRef ObjType As objtypesEnum, ByRef ObjID As Integer, ByRef PrameterID As ChangeParamsEnum, ByRef ChangeCode As ChangeCodeEnum, ByRef NewSingleParam As Single, ByRef NewIntParam As Integer, ByRef NewStringParam As String) As ChangeObjErrorEnum
        ' In EXE mode a runtime error moves on to the next statement, so a failing change call
        ' leaves ErrFlag at its earlier value.
        If EXE_Mode Then On Error Resume Next

        Dim ObjIndex As Integer, chkret As Integer
        Dim ErrFlag As ChangeObjErrorEnum
        ErrFlag = ChangeObjErrorEnum.chngerrNone

        Select Case ObjType
            Case objtypesEnum.objtypeJct
                ' A tag lookup that returns 0 is treated as a missing object, so valid indexes
                ' start at 1.
                ObjIndex = JctIndexFromTag(ObjID)
                If ObjIndex = 0 Then 'object not found
                    ErrFlag = ChangeObjErrorEnum.chngerrObjNotFound
                Else
                    With JctObj(ObjIndex)
                        ErrFlag = .ChangeJctParams(PrameterID, ChangeCode, NewSingleParam, NewIntParam, NewStringParam)
                        ' IsJctDefined(False) runs after the change has been applied. Its result
                        ' goes to chkret and does not affect the returned flag.
                        chkret = .IsJctDefined(False)
                    End With
                End If
            Case objtypesEnum.objtypePipe
                ObjIndex = PipeIndexFromTag(ObjID)
                If ObjIndex = 0 Then 'object not found
                    ErrFlag = ChangeObjErrorEnum.chngerrObjNotFound
                Else
                    With PipeObj(ObjIndex)
                        ErrFlag = .ChangePipeParams(PrameterID, ChangeCode, NewSingleParam, NewIntParam, NewStringParam)
                        ' This is the pipe counterpart of the junction check above, and its result
                        ' also does not affect the returned flag.
                        chkret = .IsPipeDefined
                    End With
                End If
        End Select

        ChangeObjectParams = ErrFlag

    End Function

    ''' <summary>
    ''' Gives a fixed message for each known failure flag. Any other value, including chngerrNone,
    ''' gives "Other error #" followed by its number.
    ''' </summary>
    Private Function GetChangeCodeErrorText(ByRef ErrFlag As ChangeObjErrorEnum) As String
        If EXE_Mode Then On Error Resume Next
        Select Case ErrFlag
            Case ChangeObjErrorEnum.chngerrObjNotFound
                GetChangeCodeErrorText = "Object not found"
            Case ChangeObjErrorEnum.chngerrInvalidParamID
                GetChangeCodeErrorText = "Invalid parameter ID"
            Case ChangeObjErrorEnum.chngerrParamConflict
                GetChangeCodeErrorText = "Parameter conflict"
            Case ChangeObjErrorEnum.chngerrParamValueInvalid
                GetChangeCodeErrorText = "Invalid parameter value"
            Case ChangeObjErrorEnum.chngerrChangeTypeInvalid
                GetChangeCodeErrorText = "Invalid change type"
            Case ChangeObjErrorEnum.chngerrExcelDataInvalid
                GetChangeCodeErrorText = "Problem with data formating in Excel"
            Case ChangeObjErrorEnum.chngerrParamNoUnits
                GetChangeCodeErrorText = "Parameter is not currently set in the model and/or has no units"
            Case ChangeObjErrorEnum.chngerrScenarioNotFound
                GetChangeCodeErrorText = "Scenario not found in the model"
            Case ChangeObjErrorEnum.chngerrScenarioNotUnique
                GetChangeCodeErrorText = "Scenario name is not unique in the model (use full scenario path name)"
            Case Else
                GetChangeCodeErrorText = "Other error #" & CommonStrings.ToSTR(ErrFlag)

        End Select
    End Function

    ''' <summary>
    ''' Builds a phrase with the value placed inside it. For example, chngAddValuePct with "10"
    ''' gives "changed by 10 percent", and chngAddValue with "5" gives "added 5 to original value".
    ''' An empty ChangeValue leaves out the value and its space, and codes not listed here leave the
    ''' result unassigned.
    ''' </summary>
    Public Function GetChangeCodeText(ByRef ChangeCode As ChangeCodeEnum, Optional ByRef ChangeValue As String = "") As String
        If EXE_Mode Then On Error Resume Next


        Select Case ChangeCode
            Case ChangeCodeEnum.chngSetEqualTo, ChangeCodeEnum.chngSetIntegerTo
                GetChangeCodeText = "set equal to"
                If ChangeValue <> "" Then GetChangeCodeText = GetChangeCodeText & " " & ChangeValue
            Case ChangeCodeEnum.chngAddValue, ChangeCodeEnum.chngAddIntegerValue
                GetChangeCodeText = "added"
                If ChangeValue <> "" Then GetChangeCodeText = GetChangeCodeText & " " & ChangeValue
                GetChangeCodeText = GetChangeCodeText & " to original value"
            Case ChangeCodeEnum.chngAddValuePct
                GetChangeCodeText = "changed by"
                If ChangeValue <> "" Then GetChangeCodeText = GetChangeCodeText & " " & ChangeValue
                GetChangeCodeText = GetChangeCodeText & " percent"
            Case ChangeCodeEnum.chngSetStringTo
                GetChangeCodeText = "set equal to"
                ' String codes put the value in single quotes, so chngSetStringTo with "abc" gives
                ' "set equal to 'abc'".
                If ChangeValue <> "" Then GetChangeCodeText = GetChangeCodeText & " '" & ChangeValue & "'"
            Case ChangeCodeEnum.chngAddString
                GetChangeCodeText = "added"
                If ChangeValue <> "" Then GetChangeCodeText = GetChangeCodeText & " '" & ChangeValue & "'"
            Case ChangeCodeEnum.chngDeleteString
                GetChangeCodeText = "deleted"
                If ChangeValue <> "" Then GetChangeCodeText = GetChangeCodeText & " '" & ChangeValue & "'"
        End Select
    End Function

    ''' <summary>
    ''' Creates a fresh AFTToolstripRendererSystem and reads its color table's gradient colors. The
    ''' gradient start becomes the header color and the gradient end becomes the fixed color.
    ''' </summary>
    Friend Sub SetGridHeaderColorDefaults(ByRef TempHeaderColor As System.Drawing.Color, ByRef TempFixedColor As System.Drawing.Color)
        'this just gets default colors, depending on the theme that the person has...
        Dim BeginBGColor As System.Drawing.Color, EndBGColor As System.Drawing.Color
        Dim TempRend As AFTToolstripRendererSystem
        TempRend = New AFTToolstripRendererSystem
        BeginBGColor = TempRend.ColorTable.ToolStripGradientBegin
        EndBGColor = TempRend.ColorTable.ToolStripGradientEnd
        TempHeaderColor = BeginBGColor
        TempFixedColor = EndBGColor
    End Sub

    ''' <summary>
    ''' Resets the general pipe data, the junction type data and MDPref to their default values.
    ''' </summary>
    Friend Sub LoadMDDefaults()

        'Pipe general data table object
        GeneralPipeDataObj.SetMDDefaults()
        AllJctTypeObj.SetMDDefaults()

        Dim TempColor1 As System.Drawing.Color, TempColor2 As System.Drawing.Color
        With MDPref
            .MDDisplayType = MDDisplayTypeEnum.mddisplaytypeCurrentOnly
            .NumScenarioColors = 3
            ' ReDim uses NumScenarioColors as the upper bound, so indexes run from 0 to 3. Only 1
            ' to 3 are filled, which makes scenario colors 1-based.
            ReDim .ScenarioColors(.NumScenarioColors)
            .ScenarioColors(1) = Drawing.Color.LightBlue
            .ScenarioColors(2) = Drawing.Color.Wheat
            .ScenarioColors(3) = Drawing.Color.White
            ' Header and fixed-column colors follow the current toolstrip theme instead of fixed
            ' values.
            SetGridHeaderColorDefaults(TempColor1, TempColor2)
            .HeaderColor = TempColor1
            .FixedColColor = TempColor2
            .ShowGridsBW = False
            .DataChangeColor = Drawing.Color.LightGreen
            ' Type 1 here means any change in the data is marked with DataChangeColor.
            .DataChangeType = 1 'any change in data
            .PipeElevStyle = 0
            .ShowJctRawData = 0
            .ShowDesignAlerts = 0
            .ShowForceSets = 0
            .IncludeBillOfMaterials = 0
            .ShowJctConnectors = True
        End With

    End Sub

End Module
