' Merges a scenario's delimited component data with its parent's data, field by field, into one
' record string. It holds one routine for pipe records and two for junction-type data, one for
' branch junctions and one for check valves. Each routine walks the scenario and parent strings
' with two separate 1-based cursors, IPos and ParentPos. At each step it reads one field from each
' string and hands the pair to CommonStrings.CompareDataString, which extends RecordString.
' Counter fields read through SetCounterFieldInfo decide how many entries the later
' variable-length blocks hold. Fields must therefore be consumed in exact file order, or every
' later field is paired with the wrong one.
Option Strict Off
Option Explicit On

Imports AFT
Imports ImpulseImportBase
Imports System.IO
Imports DevExpress.Utils

Partial Module ImpulseImport

    ''' <summary>
    ''' Builds the record for a branch junction's type data from the caller's cursors into
    ''' ScenarioString and ParentString. The cursors are ByRef, so the caller carries on from the
    ''' position this routine reaches. The result is the leading variable block, then fields 2 to
    ''' 26, then two blocks returned by the scenario manager.
    ''' </summary>
    Private Function BuildJctTypeScenarioDataBranch(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String,
  ByRef NumScenarioPipes As Integer, ByRef ParentPos As Integer, ByRef ParentString As String, ByRef NumParentPipes As Integer, ByRef SepType As Integer,
  ByRef JctTypeDataSource As GlobalDeclarations.datasourceEnum, Optional ByRef ScenarioName As String = "", Optional ByRef ScenarioAppNum As Integer = -1,
  Optional ByRef ScenarioDataVer As Integer = Nothing, Optional ByRef ParentAppNum As Integer = Nothing, Optional ByRef ParentDataVer As Integer = Nothing) As String

        ' In EXE mode, a runtime error makes execution continue at the next statement, so a failed
        ' read still returns a partly built record. Outside EXE mode, errors propagate to the
        ' caller.
        If GlobalDeclarations.EXE_Mode Then
            On Error Resume Next
        End If
        Dim RecordString As String = ""
        Dim ScenarioField As String
        Dim ParentField As String
        Dim ScenarioPipe As Integer
        Dim ParentPipe As Integer
        Dim junctionVariableDataSource As GlobalDeclarations.datasourceEnum
        Dim ThisAction As Integer
        Dim CurrentField As Integer
        Dim ScenarioCount As Integer

        'Get first part of jct data string
        'Scenario data
        If Not ActionType = 3 Then
            ThisAction = 101
            ' A negative scenario pipe count whose size equals the parent count is replaced by the
            ' parent count. For example, -3 against a parent count of 3 gives ScenarioCount 3,
            ' while -2 against 3 stays -2 and is passed on unchanged.
            If NumScenarioPipes < 0 And Math.Abs(NumScenarioPipes) = NumParentPipes Then
                ScenarioCount = NumParentPipes
            Else
                ScenarioCount = NumScenarioPipes
            End If
            ' Reads the leading variable block from both strings, with ScenarioCount and
            ' NumParentPipes as the entry counts. This is what starts RecordString.
            CommonStrings.CompareVariableDataString(ActionType, 1, ThisAction, 3, RecordString, ScenarioCount,
    IPos, ScenarioString, NumParentPipes, ParentPos, ParentString, SepType, JctTypeDataSource, ScenarioName, 0, False, -999)
        End If


        CurrentField = 2
        ' Each pass reads one fixed field from each string and lets CompareDataString add the
        ' merged value. ScenarioPipe and ParentPipe receive the counts the reader returns for that
        ' field.
        Do While CurrentField <= 26      'fields 2-26
            ModelFileRead_Mod.GetStringData(ScenarioString, IPos, SepType, ScenarioField, ScenarioPipe, True)
            ModelFileRead_Mod.GetStringData(ParentString, ParentPos, SepType, ParentField, ParentPipe, True)
            CommonStrings.CompareDataString(ActionType, RecordString, ScenarioField, ParentField, junctionVariableDataSource, JctTypeDataSource, ScenarioPipe, ParentPipe, 0)
            CurrentField = CurrentField + 1
        Loop

        'scenario names and scenario data version
        ThisAction = 27
        ' The scenario manager reads the next block from both strings at the shared cursors and
        ' returns merged text, which is appended rather than compared. It is called twice in a
        ' row, names block first and data version block second, matching their order in the
        ' strings.
        ScenarioField = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, junctionVariableDataSource, JctTypeDataSource, ScenarioName)
        'Hold on to field name for future comparisons
        RecordString = RecordString & ScenarioField

        ' Scenario data version
        ThisAction = 28
        ScenarioField = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos,
ParentString, SepType, junctionVariableDataSource, JctTypeDataSource, ScenarioName)
        RecordString = RecordString & ScenarioField

        BuildJctTypeScenarioDataBranch = RecordString
    End Function

    ''' <summary>
    ''' Builds the merged record for one pipe from two complete delimited strings, both read from
    ''' position 1. ActionType is passed to every helper; action 2 also discards a record that adds
    ''' nothing over the parent, as the end of the routine shows.
    ''' </summary>
    Friend Function BuildPipeScenarioDataFromImpulse(ByRef ActionType As Integer, ByRef ParentString As String,
    ByRef ScenarioString As String, ByRef OrigFileVer As Single) As String

        If GlobalDeclarations.EXE_Mode Then
            On Error Resume Next
        End If
        Dim ScenarioField As String
        Dim ParentField As String
        Dim pipedatasource As GlobalDeclarations.datasourceEnum
        Dim junctionVariableDataSource As GlobalDeclarations.datasourceEnum
        Dim ScenarioCount As Integer
        Dim ParentCount As Integer
        Dim mBranchType As Integer
        Dim ScenarioPipe As Integer
        Dim ParentPipe As Integer
        Dim NumScenarioValues As Integer
        Dim NumParentValues As Integer
        Dim RecordString As String
        Dim ScenarioName As String
        Dim ParentPos As Integer
        Dim IPos As Integer
        Dim ThisAction As Integer
        Dim ScenarioDataType As Integer
        Dim CurrentField As Integer
        ' Separator type 0 is used for every read in this routine.
        Dim CompDataType As Integer = 0

        ' The cursors advance independently because the two strings can hold different numbers of
        ' entries in their variable blocks.
        ParentPos = 1
        IPos = 1
        RecordString = ""
        ' The pipe data source starts as the parent. Under action 2, the record is dropped if it
        ' still reports the parent after all comparisons.
        pipedatasource = GlobalDeclarations.datasourceEnum.datasourceParent
        ScenarioName = ""

        Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CompDataType, ScenarioField, NumScenarioValues, True)
        Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CompDataType, ParentField, NumParentValues, True)

        If (ScenarioField <> ParentField Or NumScenarioValues <> 0 Or NumParentValues <> 0) And ActionType <> 4 Then
        End If

        ' The scenario's first field starts the record verbatim; the parent's first field is read
        ' only to keep ParentPos in step and is never compared.
        RecordString = ScenarioField
        CurrentField = 2
        ' Field 6 is a counter. SetCounterFieldInfo fills ScenarioCount, ParentCount and
        ' ScenarioDataType from it, while every other field here is compared with data type 0.
        Do While CurrentField <= 6      'fields 2-6
            Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CompDataType, ScenarioField, NumScenarioValues, True)
            Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CompDataType, ParentField, NumParentValues, True)
            If CurrentField = 6 Then
                Call CommonStrings.SetCounterFieldInfo(ActionType, 2, ScenarioCount, IPos, ScenarioString, ParentCount, ParentPos, ParentString, CompDataType, ScenarioField, ParentField, NumScenarioValues, ScenarioDataType, 0)
            Else
                ScenarioDataType = 0
            End If
            CommonStrings.CompareDataString(ActionType, RecordString, ScenarioField, ParentField, junctionVariableDataSource, pipedatasource, NumScenarioValues, NumParentValues, ScenarioDataType)
            CurrentField = CurrentField + 1
        Loop

        ThisAction = 7
        ' Field 7 is the variable block sized by the field 6 counters. It must be read before
        ' field 8 because its length decides where field 8 begins.
        CommonStrings.CompareVariableDataString(ActionType, 2, ThisAction, 2, RecordString, ScenarioCount, IPos, ScenarioString, ParentCount, ParentPos, ParentString, CompDataType, pipedatasource, ScenarioName, ScenarioDataType, False, -999)
        CurrentField = 8
        Do While CurrentField <= 9
            Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CompDataType, ScenarioField, NumScenarioValues, True)
            Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CompDataType, ParentField, NumParentValues, True)
            ' Field 8 holds the branch flag. If the scenario's field carries a non-zero count, the
            ' parent's value is used for the scenario too, so the two flags differ only when the
            ' scenario holds its own value.
            If CurrentField = 8 Then
                If NumScenarioValues <> 0 Then
                    ScenarioPipe = CommonNumbers.CInteger(ParentField, False)
                Else
                    ScenarioPipe = CommonNumbers.CInteger(ScenarioField, False)
                End If
                ParentPipe = CommonNumbers.CInteger(ParentField, False)
                ScenarioDataType = 0
            ElseIf CurrentField = 9 Then
                ' Under action 2, differing flags give field 9 data type 2 instead of reading its
                ' counter. Otherwise flag 0 selects counter kind 3 and any other flag kind 6, and
                ' the resulting ScenarioCount and ParentCount become the loop bounds of the
                ' branch-entry block.
                If (ActionType = 2) And (ScenarioPipe <> ParentPipe) Then
                    ScenarioDataType = 2
                Else
                    If ScenarioPipe = 0 Then
                        mBranchType = 3
                    Else
                        mBranchType = 6
                    End If
                    CommonStrings.SetCounterFieldInfo(ActionType, mBranchType, ScenarioCount, IPos, ScenarioString, ParentCount, ParentPos, ParentString, CompDataType, ScenarioField, ParentField, NumScenarioValues, ScenarioDataType, 0)
                End If
            Else
                ScenarioDataType = 0
            End If
            CommonStrings.CompareDataString(ActionType, RecordString, ScenarioField, ParentField, junctionVariableDataSource, pipedatasource, NumScenarioValues, NumParentValues, ScenarioDataType)
            CurrentField = CurrentField + 1
        Loop
        ThisAction = 10

        'CHECK # Branch entries if different
        If ScenarioPipe <> ParentPipe Or (ScenarioCount <> ParentCount And ScenarioCount >= 0) Then
            ' Each entry is node n, node n+1 and section, plus three more fields when the flag is
            ' 1. For example, a count of 2 with flag 1 copies 12 fields. A negative count makes
            ' this loop run zero times.
            For CurrentField = 1 To ScenarioCount ' Branch x in Scenario File
                ' node n, n+1, section
                Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CompDataType, ScenarioField, NumScenarioValues, True)
                RecordString = RecordString & "," & ScenarioField
                Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CompDataType, ScenarioField, NumScenarioValues, True)
                RecordString = RecordString & "," & ScenarioField
                Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CompDataType, ScenarioField, NumScenarioValues, True)
                RecordString = RecordString & "," & ScenarioField

                ' need to see if there is branch data - depends on jct type data source
                If ScenarioPipe = 1 Then
                    Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CompDataType, ScenarioField, NumScenarioValues, True)
                    RecordString = RecordString & "," & ScenarioField
                    Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CompDataType, ScenarioField,
    NumScenarioValues, True)
                    RecordString = RecordString & "," & ScenarioField
                    Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CompDataType, ScenarioField,
    NumScenarioValues, True)
                    RecordString = RecordString & "," & ScenarioField

                End If

            Next CurrentField

            ' Parent entries are read and dropped here. Without this step, ParentPos would stay at
            ' the start of the block and every later field comparison would pair the wrong values.
            For CurrentField = 1 To ParentCount ' Branch x in Parent File
                ' node n, n+1, section
                Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CompDataType, ParentField, NumParentValues, True)
                Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CompDataType, ParentField, NumParentValues, True)
                Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CompDataType, ParentField, NumParentValues, True)
                ' need to see if there is branch data - depends on jct type data source
                If ParentPipe = 1 Then
                    Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CompDataType, ParentField,
    NumParentValues, True)
                    Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CompDataType, ParentField,
    NumParentValues, True)
                    Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CompDataType, ParentField,
    NumParentValues, True)
                End If

            Next CurrentField

        Else
            ' A negative scenario count that differs from the parent count takes the parent's
            ' entries. For ScenarioCount -2 and ParentCount 3, three parent entries are written
            ' and then two scenario entries are skipped to realign IPos.
            If (ScenarioCount <> ParentCount) And ScenarioCount < 0 Then 'number of node pairs does not match
                For CurrentField = 1 To ParentCount ' Branch x in Parent File
                    ' adds branches to the scenario data
                    ' node n, n+1, section
                    Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CompDataType, ParentField, NumParentValues, True)
                    RecordString = RecordString & "," & ParentField
                    Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CompDataType, ParentField, NumParentValues, True)
                    RecordString = RecordString & "," & ParentField
                    Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CompDataType, ParentField,
    NumParentValues, True)
                    RecordString = RecordString & "," & ParentField
                    If ParentPipe = 1 Then
                        Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CompDataType, ParentField,
    NumParentValues, True)
                        RecordString = RecordString & "," & ParentField
                        Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CompDataType, ParentField,
    NumParentValues, True)
                        RecordString = RecordString & "," & ParentField
                        Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CompDataType, ParentField,
    NumParentValues, True)
                        RecordString = RecordString & "," & ParentField

                    End If
                Next CurrentField

                ' Math.Abs turns the negative count into the number of scenario entries to step
                ' over; their values are not added to the record.
                For CurrentField = 1 To Math.Abs(ScenarioCount) ' Branch x in Scenario File
                    ' node n, n+1, section
                    Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CompDataType, ScenarioField, NumScenarioValues, True)
                    Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CompDataType, ScenarioField, NumScenarioValues, True)
                    Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CompDataType, ScenarioField, NumScenarioValues, True)
                    ' need to see if there is branch data - depends on jct type data source
                    If ScenarioPipe = 1 Then
                        Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CompDataType, ScenarioField,
    NumScenarioValues, True)
                        Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CompDataType, ScenarioField,
    NumScenarioValues, True)
                        Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CompDataType, ScenarioField,
    NumScenarioValues, True)
                    End If
                Next CurrentField

            Else

                ' A data type of 2 carried from field 9 is kept for the entry comparisons; any
                ' other value is reset to 0.
                If ScenarioDataType <> 2 Then
                    ScenarioDataType = 0
                End If
                'Loops thru each field of each pipe in Scenario file - same number as parent
                For CurrentField = 1 To ParentCount ' Branch x in Parent File
                    ' node 1, node 2, section
                    Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CompDataType, ScenarioField, NumScenarioValues, True)
                    Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CompDataType, ParentField, NumParentValues, True)
                    CommonStrings.CompareDataString(ActionType, RecordString, ScenarioField, ParentField, junctionVariableDataSource,
    pipedatasource, NumScenarioValues, NumParentValues, ScenarioDataType)
                    Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CompDataType, ScenarioField, NumScenarioValues, True)
                    Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CompDataType, ParentField, NumParentValues, True)
                    CommonStrings.CompareDataString(ActionType, RecordString, ScenarioField, ParentField, junctionVariableDataSource,
    pipedatasource, NumScenarioValues, NumParentValues, ScenarioDataType)
                    Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CompDataType, ScenarioField, NumScenarioValues, True)
                    Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CompDataType, ParentField, NumParentValues, True)
                    CommonStrings.CompareDataString(ActionType, RecordString, ScenarioField, ParentField, junctionVariableDataSource,
    pipedatasource, NumScenarioValues, NumParentValues, ScenarioDataType)

                    ' need to see if there is branch data - depends on jct type data source
                    If ScenarioPipe = 1 Then
                        Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CompDataType, ScenarioField,
    NumScenarioValues, True)
                        Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CompDataType, ParentField,
    NumParentValues, True)
                        CommonStrings.CompareDataString(ActionType, RecordString, ScenarioField, ParentField, junctionVariableDataSource,
    pipedatasource, NumScenarioValues, NumParentValues, ScenarioDataType)
                        Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CompDataType, ScenarioField,
    NumScenarioValues, True)
                        Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CompDataType, ParentField,
    NumParentValues, True)
                        CommonStrings.CompareDataString(ActionType, RecordString, ScenarioField, ParentField, junctionVariableDataSource,
    pipedatasource, NumScenarioValues, NumParentValues, ScenarioDataType)
                        Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CompDataType, ScenarioField,
    NumScenarioValues, True)
                        Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CompDataType, ParentField,
    NumParentValues, True)
                        CommonStrings.CompareDataString(ActionType, RecordString, ScenarioField, ParentField, junctionVariableDataSource,
    pipedatasource, NumScenarioValues, NumParentValues, ScenarioDataType)
                    End If

                Next CurrentField

            End If
        End If

        ' Values before Comp Option in file
        For CurrentField = 11 To 21
            ' Fields 11 to 21 are compared one pair at a time with data type 0.
            Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CompDataType, ScenarioField, NumScenarioValues, True)
            Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CompDataType, ParentField, NumParentValues, True)
            CommonStrings.CompareDataString(ActionType, RecordString, ScenarioField, ParentField, junctionVariableDataSource, pipedatasource, NumScenarioValues, NumParentValues, 0)
        Next CurrentField

        ' Viscosity values or calib names
        Dim MyViscosityModel As New ViscosityModel
        ' The viscosity model reads its own block from both strings at the shared cursors and
        ' returns merged text, which is appended. The temporary model is then released.
        RecordString = RecordString & MyViscosityModel.BuildConfigScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, CompDataType, pipedatasource, ScenarioName)
        MyViscosityModel = Nothing

        ' Values after Comp Option in file
        For CurrentField = 23 To 35
            Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CompDataType, ScenarioField, NumScenarioValues, True)
            Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CompDataType, ParentField, NumParentValues, True)
            CommonStrings.CompareDataString(ActionType, RecordString, ScenarioField, ParentField, junctionVariableDataSource, pipedatasource, NumScenarioValues, NumParentValues, 0)
            ' Field 34 holds the compressibility option. As with field 8, the parent's value
            ' stands in when the scenario field carries a non-zero count.
            If CurrentField = 34 Then
                ' Number of Compressible values after the Comp Option - depends on option
                If NumScenarioValues <> 0 Then
                    ScenarioCount = CommonNumbers.CInteger(ParentField, False)
                Else
                    ScenarioCount = CommonNumbers.CInteger(ScenarioField, False)
                End If
                ' Number of Compressible values after the Comp Option - depends on option
                ParentCount = CommonNumbers.CInteger(ParentField, False)
                ' Options 2, 3, 4, 6 and 7 map to one following entry and any other option maps to
                ' none. For example, option 6 gives 1 and option 5 gives 0, and these counts size
                ' the block read at field 36.
                Select Case ScenarioCount
                    Case 2 To 4, 6, 7
                        ScenarioCount = 1
                    Case Else
                        ScenarioCount = 0
                End Select
                Select Case ParentCount
                    Case 2 To 4, 6, 7
                        ParentCount = 1
                    Case Else
                        ParentCount = 0
                End Select
            End If
        Next CurrentField

        ' surge and leak values after compressibility options before rest of branch data
        ThisAction = 36
        ' Reads the block sized by the field 34 mapping, so it must come after that loop.
        CommonStrings.CompareVariableDataString(ActionType, 2, ThisAction, 2, RecordString, ScenarioCount, IPos, ScenarioString, ParentCount, ParentPos, ParentString, CompDataType, pipedatasource, ScenarioName, 0, False, -999)

        For CurrentField = 38 To 48
            Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CompDataType, ScenarioField, NumScenarioValues, True)
            Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CompDataType, ParentField, NumParentValues, True)
            CommonStrings.CompareDataString(ActionType, RecordString, ScenarioField, ParentField, junctionVariableDataSource, pipedatasource, NumScenarioValues, NumParentValues, 0)
        Next CurrentField

        'variable to writes comma if in write mode
        CurrentField = 49
        Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CompDataType, ScenarioField, NumScenarioValues, True)
        Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CompDataType, ParentField, NumParentValues, True)
        ' At field 49, when both sides carry non-zero counts, only a separator is written and the
        ' junction data source is set to parent. Otherwise the pair is compared as usual.
        If NumScenarioValues <> 0 And NumParentValues <> 0 Then
            RecordString = RecordString & ","
            junctionVariableDataSource = GlobalDeclarations.datasourceEnum.datasourceParent
        Else
            CommonStrings.CompareDataString(ActionType, RecordString, ScenarioField, ParentField,
    junctionVariableDataSource, pipedatasource, NumScenarioValues, NumParentValues, 0)
        End If

        For CurrentField = 50 To 63
            Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CompDataType, ScenarioField, NumScenarioValues, True)
            Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CompDataType, ParentField, NumParentValues, True)
            If CurrentField = 63 Then
                ' Field 63 is a counter of kind 4. Its counts and data type size the variable
                ' block read at field 64.
                Call CommonStrings.SetCounterFieldInfo(ActionType, 4, ScenarioCount, IPos, ScenarioString, ParentCount, ParentPos, ParentString,
      CompDataType, ScenarioField, ParentField, NumScenarioValues, ScenarioDataType, 0)
            Else
                ScenarioDataType = 0
            End If
            CommonStrings.CompareDataString(ActionType, RecordString, ScenarioField, ParentField, junctionVariableDataSource, pipedatasource, NumScenarioValues, NumParentValues, ScenarioDataType)
        Next CurrentField

        ThisAction = 64
        CommonStrings.CompareVariableDataString(ActionType, 2, ThisAction, 4, RecordString, ScenarioCount, IPos, ScenarioString, ParentCount,
    ParentPos, ParentString, CompDataType, pipedatasource, ScenarioName, ScenarioDataType, False, -999)

        ' remaining values
        For CurrentField = 65 To 65
            Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CompDataType, ScenarioField, NumScenarioValues, True)
            Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CompDataType, ParentField, NumParentValues, True)
            CommonStrings.CompareDataString(ActionType, RecordString, ScenarioField, ParentField, junctionVariableDataSource, pipedatasource, NumScenarioValues, NumParentValues, 0)
        Next CurrentField


        'Reads in the model field length

        If NumScenarioValues Then
            ScenarioCount = 0
        Else
            ScenarioCount = CommonNumbers.CInteger(ScenarioField, False)
        End If
        ParentCount = CommonNumbers.CInteger(ParentField, False)

        ThisAction = 66
        ' Reads a length-prefixed field by slicing instead of splitting, so its text may contain
        ' separators. With IPos 10 and length 5, Substring(9, 5) takes characters 10 to 14 and
        ' IPos moves to 16, past one separator. A length running past the end goes to the else
        ' branch.
        If ScenarioCount > 0 And IPos + ScenarioCount - 1 <= ScenarioString.Length Then
            NumScenarioValues = 0
            ScenarioField = ScenarioString.Substring(IPos - 1, ScenarioCount)
            IPos = IPos + ScenarioCount + 1
        Else
            ' Under actions 1 and 4, a zero-length scenario field with a zero count is kept as a
            ' real empty value. In all other cases NumScenarioValues becomes -1, and the cursor
            ' still steps over one separator.
            If (ActionType = 1 Or ActionType = 4) And NumScenarioValues = 0 And ScenarioCount = 0 Then
                ScenarioField = ""
                IPos = IPos + 1
            Else
                NumScenarioValues = -1
                ScenarioField = ""
                IPos = IPos + 1
            End If
        End If

        ' The parent side has no empty-value case: a zero or overlong length always yields -1 with
        ' an empty field.
        If ParentCount > 0 And ParentPos + ParentCount - 1 <= ParentString.Length Then
            ParentField = ParentString.Substring(ParentPos - 1, ParentCount)
            ParentPos = ParentPos + ParentCount + 1
        Else
            NumParentValues = -1
            ParentField = ""
            ParentPos = ParentPos + 1
        End If
        CommonStrings.CompareDataString(ActionType, RecordString, ScenarioField, ParentField, junctionVariableDataSource, pipedatasource, NumScenarioValues, NumParentValues, 0)

        ' remaining values
        For CurrentField = 67 To 93
            Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CompDataType, ScenarioField, NumScenarioValues, True)
            Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CompDataType, ParentField, NumParentValues, True)
            CommonStrings.CompareDataString(ActionType, RecordString, ScenarioField, ParentField, junctionVariableDataSource, pipedatasource, NumScenarioValues, NumParentValues, 0)

        Next CurrentField

        ' Only action 2 trims the result. A record whose pipe data source is still the parent is
        ' dropped; otherwise the fields after the first comma are checked and the record is
        ' dropped if all of them are null.
        If ActionType = 2 Then
            If pipedatasource = GlobalDeclarations.datasourceEnum.datasourceParent Then
                RecordString = ""    'don't save out modified branch data
            Else
                ' IPos is reused here as the 0-based index of the first comma, or -1 if there is
                ' none; the read cursor is no longer needed at this point.
                IPos = RecordString.IndexOf(",")
                If CommonStrings.AreAllFieldsNull(RecordString, IPos) Then
                    RecordString = ""
                End If
            End If
        End If

        BuildPipeScenarioDataFromImpulse = RecordString

    End Function

    ''' <summary>
    ''' Builds the merged record for a check valve junction's type data from the caller's ByRef
    ''' cursors. Field 8 is a counter that sizes the valve-type block; fields 10 to 19, two scenario
    ''' manager blocks and fields 22 to 23 follow in that order.
    ''' </summary>
    Private Function BuildJctTypeScenarioDataCheckValve(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef NumScenarioPipes As Integer,
         ByRef ParentPos As Integer, ByRef ParentString As String, ByRef NumParentPipes As Integer,
         ByRef SepType As Integer, ByRef JctTypeDataSource As GlobalDeclarations.datasourceEnum, Optional ByRef ScenarioName As String = "", Optional ByRef ScenarioAppNum As Integer = -1,
         Optional ByRef ScenarioDataVer As Integer = Nothing, Optional ByRef ParentAppNum As Integer = Nothing, Optional ByRef ParentDataVer As Integer = Nothing) As String

        If GlobalDeclarations.EXE_Mode Then
            On Error Resume Next
        End If
        Dim RecordString As String = ""
        Dim ScenarioField As String
        Dim ParentField As String
        Dim ScenarioCounter As Integer
        Dim ParentCounter As Integer
        Dim ScenarioPipe As Integer
        Dim ParentPipe As Integer
        Dim junctionVariableDataSource As GlobalDeclarations.datasourceEnum
        Dim ThisAction As Integer
        Dim CurrentField As Integer
        Dim ScenarioCount As Integer

        'Get first part of jct data string
        'Scenario data
        For CurrentField = 1 To 8
            'Get next mData Text
            Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, SepType, ScenarioField, ScenarioPipe, True)
            Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, SepType, ParentField, ParentPipe, True)

            ' Field 8 is a counter of kind 1. SetCounterFieldInfo fills ScenarioCounter and
            ' ParentCounter and writes a data type into ScenarioCount, which here holds a data
            ' type rather than an entry count.
            If CurrentField = 8 Then
                Call CommonStrings.SetCounterFieldInfo(ActionType, 1, ScenarioCounter, IPos, ScenarioString, ParentCounter, ParentPos, ParentString, SepType, ScenarioField, ParentField, ScenarioPipe, ScenarioCount, 0)
            Else
                ScenarioCount = 0
            End If
            CommonStrings.CompareDataString(ActionType, RecordString, ScenarioField, ParentField, junctionVariableDataSource, JctTypeDataSource, ScenarioPipe, ParentPipe, ScenarioCount)
        Next CurrentField

        'Check ValveType (c)
        ThisAction = 1010
        ' The valve-type block is read with the field 8 counters and the data type left in
        ' ScenarioCount, so it must follow the first field loop.
        CommonStrings.CompareVariableDataString(ActionType, 1, ThisAction, 1, RecordString, ScenarioCounter, IPos, ScenarioString, ParentCounter,
            ParentPos, ParentString, SepType, JctTypeDataSource, ScenarioName, ScenarioCount, False, -999)


        For CurrentField = 10 To 19
            Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, SepType, ScenarioField, ScenarioPipe, True)
            Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, SepType, ParentField, ParentPipe, True)
            CommonStrings.CompareDataString(ActionType, RecordString, ScenarioField, ParentField, junctionVariableDataSource, JctTypeDataSource, ScenarioPipe, ParentPipe, 0)
        Next CurrentField
        ThisAction = 20
        ' The two scenario manager blocks are appended in file order, with no comparison made
        ' here. Fields 22 and 23 are then compared to close the record.
        ScenarioField = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, junctionVariableDataSource, JctTypeDataSource, ScenarioName)
        'Hold on to field name for future comparisons
        RecordString = RecordString & ScenarioField
        ThisAction = 21
        ScenarioField = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, junctionVariableDataSource, JctTypeDataSource, ScenarioName)
        RecordString = RecordString & ScenarioField

        For CurrentField = 22 To 23
            Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, SepType, ScenarioField, ScenarioPipe, True)
            Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, SepType, ParentField, ParentPipe, True)
            CommonStrings.CompareDataString(ActionType, RecordString, ScenarioField, ParentField, junctionVariableDataSource, JctTypeDataSource, ScenarioPipe, ParentPipe, 0)
        Next CurrentField

        BuildJctTypeScenarioDataCheckValve = RecordString
    End Function

End Module
