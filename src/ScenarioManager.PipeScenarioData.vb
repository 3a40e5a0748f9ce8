' Walks a scenario record and its parent record, both comma-separated field lists, in lockstep and
' builds one output string from them. Each string has its own cursor, and every GetStringData call
' takes the next field from it. CompareDataString then appends the scenario or parent value
' according to ActionType. Fixed fields are numbered by loop indices. Variable-length blocks first
' read a counter field, then pass the scenario and parent entry counts to a block helper, so the
' reads must stay in this exact order. When ActionType is 4, each field that resolves to the
' scenario side also records its field number as a data origin.
Imports System.Math
Imports DevExpress.Data.Mask
Imports DevExpress.XtraSpreadsheet.Commands
Imports DevExpress.XtraSpreadsheet.Model

Partial Friend Class ScenarioManager

  ''' <summary>
  ''' Returns the merged record as text. ActionType is passed unchanged to every helper and is also
  ''' tested here: 2 allows an empty result, and 4 records data origins. ConvertingData,
  ''' OrigFileAppNum and OrigFileVer are consulted only at field 38. ScenarioName is the label
  ''' passed to SetDataOrigin and to the block helpers.
  ''' </summary>
  Friend Function BuildPipeScenarioData(ByRef ActionType As Integer, ByRef ParentString As String, ByRef ScenarioString As String, Optional ByRef ScenarioName As String = "", Optional ByRef ConvertingData As Boolean = False, Optional ByRef OrigFileAppNum As appNumbers = appNumbers.appNumberCurrent, Optional ByRef OrigFileVer As Single = 0.0) As String

    ' tempString1 always holds the current scenario field and tempString2 the matching parent
    ' field. The compare helpers choose between the two.
    Dim tempString1 As String, tempString2 As String
    ' NumNJ is the read cursor into ScenarioString and NumNI the read cursor into ParentString.
    ' NumNI_Old and NumNJ_Old hold the scenario and parent entry counts for whichever variable
    ' block comes next.
    Dim NumNI As Integer, NumNJ As Integer, NumNI_Old As Integer, NumNJ_Old As Integer
    ' NumStartPoints describes the scenario's field-10 layout and NumEndPoints the parent's. A
    ' value of 1 adds three extra fields to every field-10 entry in that string.
    Dim NumStartPoints As Integer, NumEndPoints As Integer
    Dim CompDataSource As datasourceEnum
    Dim ScenarioDataSource As datasourceEnum
    ' Entry width passed to SetCounterFieldInfo at field 9: 3 when the scenario has no start
    ' points, otherwise 6.
    Dim StartPointReduced As Integer
    ' ScnFlag and ParFlag are nonzero when the field is absent from that string, as the manual
    ' reads at field 76 show by setting them to -1. Several count reads then fall back to the
    ' parent text.
    Dim SepType As Integer, ScnFlag As Integer, ParFlag As Integer
    Dim NISepType As Integer, FieldNum As Integer
    Dim SeparatorType As Integer
    Dim TempPos As Integer
    Dim FirstValue As Integer
    Dim ViscModel As ViscosityModel

    ' Only in EXE_Mode is a runtime error skipped so that the next statement runs. A failed read
    ' or conversion then leaves the previous values in place instead of aborting the build.
    If EXE_Mode Then On Error Resume Next

    SepType = 0
    NumNI = 0
    NumNJ = 0

    BuildPipeScenarioData = ""
    ' ScenarioDataSource is handed to every compare and block helper. For ActionType 2, if it is
    ' still datasourceParent at the end, the whole result is discarded.
    ScenarioDataSource = datasourceEnum.datasourceParent

    ' The first field is read from both strings before any comparison, so both cursors move past
    ' it together.
    Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
    Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)

    ' The scenario's first field starts the output as is, with no comparison against the parent.
    BuildPipeScenarioData = tempString1
    FirstValue = CInt(BuildPipeScenarioData)

    ' The loop index doubles as the field number given to SetDataOrigin. Numbering skips wherever
    ' a helper consumes fields itself, as at 7, 10 and 26.
    For NISepType = 2 To 6

      Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
      Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)

      ' Field 6 is the counter for the block at field 7. SetCounterFieldInfo receives both count
      ' variables, both cursors and SeparatorType, with an entry width of 2, before field 6 itself
      ' is compared.
      If NISepType = 6 Then
        Call SetCounterFieldInfo(ActionType, 2, NumNI_Old, NumNJ, ScenarioString,
                                 NumNJ_Old, NumNI, ParentString, SepType, tempString1, tempString2, ScnFlag, SeparatorType, 0)
      Else
        SeparatorType = 0
      End If
      ' Appends this field's value to the output according to ActionType and the absence flags. It
      ' reports the winning side through CompDataSource.
      Call CompareDataString(ActionType, BuildPipeScenarioData, tempString1, tempString2, CompDataSource, ScenarioDataSource, ScnFlag, ParFlag, SeparatorType)

      ' Origins are tracked only when merging with ActionType 4, and only for fields whose value
      ' came from the scenario.
      If ActionType = 4 And CompDataSource = datasourceEnum.datasourceScenario Then
        Call PipeObj(0).SetDataOrigin(NISepType, ScenarioName)
      End If

    Next NISepType

    FieldNum = 7

    ' Handles the variable block at field 7 using the counts and SeparatorType left by the field-6
    ' counter, with 2 fields per entry. It advances both cursors past the block.
    Call CompareVariableDataString(ActionType, 2, FieldNum, 2, BuildPipeScenarioData, NumNI_Old, NumNJ, ScenarioString, NumNJ_Old, NumNI, ParentString, SepType, ScenarioDataSource, ScenarioName, SeparatorType, False, -999)

    For NISepType = 8 To 9

      Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
      Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)

      If NISepType = 8 Then

        ' When the scenario lacks field 8, the parent's value decides the scenario layout too.
        ' NumEndPoints always follows the parent because the parent's field-10 entries must be
        ' skipped or compared in the parent's own layout.
        If ScnFlag <> 0 Then
          NumStartPoints = CInteger(tempString2, False)
        Else
          NumStartPoints = CInteger(tempString1, False)
        End If

        NumEndPoints = CInteger(tempString2, False)

        SeparatorType = 0
      ElseIf NISepType = 9 Then

        ' With ActionType 2 and differing layouts, the counter call is skipped and SeparatorType
        ' is set to 2. The field-10 block below will then take the copy path, because the point
        ' counts differ.
        If ActionType = 2 And NumStartPoints <> NumEndPoints Then
          SeparatorType = 2
        Else
          ' Entry width for field 10. For example, NumStartPoints = 0 gives 3 fields per entry and
          ' NumStartPoints = 1 gives 6, matching the reads in the block loops below.
          If NumStartPoints = 0 Then
            StartPointReduced = 3
          Else
            StartPointReduced = 6
          End If
          Call SetCounterFieldInfo(ActionType, StartPointReduced, NumNI_Old, NumNJ, ScenarioString,
                                   NumNJ_Old, NumNI, ParentString, SepType, tempString1, tempString2, ScnFlag, SeparatorType, 0)
        End If
      Else
        SeparatorType = 0

      End If

      Call CompareDataString(ActionType, BuildPipeScenarioData, tempString1, tempString2, CompDataSource, ScenarioDataSource, ScnFlag, ParFlag, SeparatorType)

      If ActionType = 4 And CompDataSource = datasourceEnum.datasourceScenario Then
        Call PipeObj(0).SetDataOrigin(NISepType, ScenarioName)
      End If

    Next NISepType

    FieldNum = 10

    ' Copy path: when the two layouts differ, or the entry counts differ with a non-negative
    ' scenario count, the scenario entries are taken verbatim. The parent entries are only
    ' skipped.
    If NumStartPoints <> NumEndPoints Or (NumNI_Old <> NumNJ_Old And NumNI_Old >= 0) Then

      ' Each scenario entry is appended field by field with a leading comma, with no comparison
      ' against the parent.
      For NISepType = 1 To NumNI_Old

        Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
        BuildPipeScenarioData = BuildPipeScenarioData & "," & tempString1

        Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
        BuildPipeScenarioData = BuildPipeScenarioData & "," & tempString1

        Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
        BuildPipeScenarioData = BuildPipeScenarioData & "," & tempString1

        ' Three more fields per entry exist only when the scenario's NumStartPoints is 1, so these
        ' reads keep the scenario cursor aligned.
        If NumStartPoints = 1 Then
          Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
          BuildPipeScenarioData = BuildPipeScenarioData & "," & tempString1

          Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
          BuildPipeScenarioData = BuildPipeScenarioData & "," & tempString1

          Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
          BuildPipeScenarioData = BuildPipeScenarioData & "," & tempString1
        End If
      Next NISepType

      ' The parent entries are read and discarded so that NumNI lands on field 11. The width here
      ' follows NumEndPoints, the parent's own layout.
      For NISepType = 1 To NumNJ_Old
        Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)
        Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)
        Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)

        If NumEndPoints = 1 Then
          Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)

          Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)

          Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)
        End If
      Next NISepType

      ' The whole block counts as one origin (field 10), recorded once regardless of how many
      ' entries were copied.
      If ActionType = 4 Then
        Call PipeObj(0).SetDataOrigin(FieldNum, ScenarioName)
      End If

    ElseIf NumNI_Old <> NumNJ_Old And NumNI_Old < 0 Then

      For NISepType = 1 To NumNJ_Old
        Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)
        BuildPipeScenarioData = BuildPipeScenarioData & "," & tempString2

        Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)
        BuildPipeScenarioData = BuildPipeScenarioData & "," & tempString2
        Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)
        BuildPipeScenarioData = BuildPipeScenarioData & "," & tempString2

        If NumEndPoints = 1 Then
          Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)
          BuildPipeScenarioData = BuildPipeScenarioData & "," & tempString2

          Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)
          BuildPipeScenarioData = BuildPipeScenarioData & "," & tempString2

          Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)
          BuildPipeScenarioData = BuildPipeScenarioData & "," & tempString2
        End If
      Next NISepType

      For NISepType = 1 To Abs(NumNI_Old)
        Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
        Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
        Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)

        If NumStartPoints = 1 Then
          Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
          Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
          Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
        End If
      Next NISepType
    Else
      ' A separator mode of 2 set at field 9 is kept. Any other value from the counter call is
      ' reset so that entries are compared plainly.
      If Not SeparatorType = 2 Then
        SeparatorType = 0
      End If
      ' Compare path: here the counts are equal and NumStartPoints equals NumEndPoints, so one
      ' loop and one width test fit both strings. Each entry's fields are compared pairwise, and
      ' each one resolving to the scenario records origin 10.
      For NISepType = 1 To NumNJ_Old

        Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
        Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)
        Call CompareDataString(ActionType, BuildPipeScenarioData, tempString1, tempString2, CompDataSource, ScenarioDataSource, ScnFlag, ParFlag, SeparatorType)

        If ActionType = 4 And CompDataSource = datasourceEnum.datasourceScenario Then
          Call PipeObj(0).SetDataOrigin(FieldNum, ScenarioName)
        End If

        Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
        Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)
        Call CompareDataString(ActionType, BuildPipeScenarioData, tempString1, tempString2, CompDataSource, ScenarioDataSource, ScnFlag, ParFlag, SeparatorType)

        If ActionType = 4 And CompDataSource = datasourceEnum.datasourceScenario Then
          Call PipeObj(0).SetDataOrigin(FieldNum, ScenarioName)
        End If

        Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
        Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)
        Call CompareDataString(ActionType, BuildPipeScenarioData, tempString1, tempString2, CompDataSource, ScenarioDataSource, ScnFlag, ParFlag, SeparatorType)

        If ActionType = 4 And CompDataSource = datasourceEnum.datasourceScenario Then
          Call PipeObj(0).SetDataOrigin(FieldNum, ScenarioName)
        End If

        ' Three more paired fields per entry, present in both strings only when the shared point
        ' count is 1.
        If NumStartPoints = 1 Then
          Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
          Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)
          Call CompareDataString(ActionType, BuildPipeScenarioData, tempString1, tempString2, CompDataSource, ScenarioDataSource, ScnFlag, ParFlag, SeparatorType)

          If ActionType = 4 And CompDataSource = datasourceEnum.datasourceScenario Then
            Call PipeObj(0).SetDataOrigin(FieldNum, ScenarioName)
          End If

          Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
          Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)
          Call CompareDataString(ActionType, BuildPipeScenarioData, tempString1, tempString2, CompDataSource, ScenarioDataSource, ScnFlag, ParFlag, SeparatorType)

          If ActionType = 4 And CompDataSource = datasourceEnum.datasourceScenario Then
            Call PipeObj(0).SetDataOrigin(FieldNum, ScenarioName)
          End If

          Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
          Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)
          Call CompareDataString(ActionType, BuildPipeScenarioData, tempString1, tempString2, CompDataSource, ScenarioDataSource, ScnFlag, ParFlag, SeparatorType)

          If ActionType = 4 And CompDataSource = datasourceEnum.datasourceScenario Then
            Call PipeObj(0).SetDataOrigin(FieldNum, ScenarioName)
          End If
        End If

      Next NISepType
    End If

    ' Fields 11 to 25 are plain paired fields with no separator mode.
    For NISepType = 11 To 25

      Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
      Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)
      Call CompareDataString(ActionType, BuildPipeScenarioData, tempString1, tempString2, CompDataSource, ScenarioDataSource, ScnFlag, ParFlag, 0)

      If ActionType = 4 And CompDataSource = datasourceEnum.datasourceScenario Then
        Call PipeObj(0).SetDataOrigin(NISepType, ScenarioName)
      End If

    Next NISepType

    ' The viscosity block is parsed by ViscosityModel from the same two cursors. Its text is
    ' appended directly, so the output order follows the field order.
    ViscModel = New ViscosityModel

    BuildPipeScenarioData = BuildPipeScenarioData & ViscModel.BuildConfigScenarioData(ActionType, NumNJ, ScenarioString, NumNI, ParentString, SepType, ScenarioDataSource, ScenarioName)

    ViscModel = Nothing

    For NISepType = 27 To 39

      Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
      Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)

      ' Field 38 holds a type code, taken from the scenario or, when that field is absent, from
      ' the parent. It is turned into the 0-or-1 entry counts for the block at field 40.
      If NISepType = 38 Then

        If ScnFlag <> 0 Then
          NumNI_Old = CInteger(tempString2, False)
        Else
          NumNI_Old = CInteger(tempString1, False)
        End If

        NumNJ_Old = CInteger(tempString2, False)


        ' When converting a Fathom file saved at version 5.0, code 4 is rewritten to 5.
        ' tempString1 is updated as well, so the converted code is what gets compared and written.
        If ConvertingData Then
          'add check for converting from Fathom

          If OrigFileAppNum = appNumbers.appNumberFathom And OrigFileVer = 5.0 Then
            If NumNI_Old = 4 Then
              tempString1 = ToSTR(5)
              NumNI_Old = 5
            End If
          End If
        End If

        ' Codes 2, 3, 4, 6 and 7 each mean one entry, and any other code means none. For example,
        ' scenario code 3 with parent code 5 gives NumNI_Old = 1 and NumNJ_Old = 0, so the two
        ' sides have different counts at field 40.
        If NumNI_Old = 2 Or NumNI_Old = 3 Or NumNI_Old = 4 Or NumNI_Old = 6 Or NumNI_Old = 7 Then
          NumNI_Old = 1
        Else
          NumNI_Old = 0
        End If

        If NumNJ_Old = 2 Or NumNJ_Old = 3 Or NumNJ_Old = 4 Or NumNJ_Old = 6 Or NumNJ_Old = 7 Then
          NumNJ_Old = 1
        Else
          NumNJ_Old = 0
        End If

      End If

      Call CompareDataString(ActionType, BuildPipeScenarioData, tempString1, tempString2, CompDataSource, ScenarioDataSource, ScnFlag, ParFlag, 0)

      If ActionType = 4 And CompDataSource = datasourceEnum.datasourceScenario Then
        Call PipeObj(0).SetDataOrigin(NISepType, ScenarioName)
      End If

    Next NISepType

    FieldNum = 40

    ' Block at field 40, 2 fields per entry, driven by the counts just derived from field 38.
    Call CompareVariableDataString(ActionType, 2, FieldNum, 2, BuildPipeScenarioData, NumNI_Old, NumNJ, ScenarioString, NumNJ_Old, NumNI, ParentString, SepType, ScenarioDataSource, ScenarioName, 0, False, -999)

    For NISepType = 42 To 51

      Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
      Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)
      Call CompareDataString(ActionType, BuildPipeScenarioData, tempString1, tempString2, CompDataSource, ScenarioDataSource, ScnFlag, ParFlag, 0)

      If ActionType = 4 And CompDataSource = datasourceEnum.datasourceScenario Then
        Call PipeObj(0).SetDataOrigin(NISepType, ScenarioName)
      End If

    Next NISepType

    NISepType = 52

    Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
    Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)
    ' When both strings lack field 52, an empty slot is written and the field is marked
    ' parent-sourced, so no origin is recorded for it.
    If ScnFlag <> 0 And ParFlag <> 0 Then
      BuildPipeScenarioData = BuildPipeScenarioData & ","
      CompDataSource = datasourceEnum.datasourceParent
    Else
      Call CompareDataString(ActionType, BuildPipeScenarioData, tempString1, tempString2, CompDataSource, ScenarioDataSource, ScnFlag, ParFlag, 0)
    End If

    If ActionType = 4 And CompDataSource = datasourceEnum.datasourceScenario Then
      ' Unlike the other fields, field 52's origin is recorded on AllJctTypeObj rather than on
      ' PipeObj(0).
      Call AllJctTypeObj.SetDataOrigin(NISepType, ScenarioName)
    End If

    For NISepType = 53 To 73

      Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
      Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)

      ' Field 73 is the counter for the block at field 74, with an entry width of 4.
      If NISepType = 73 Then
        Call SetCounterFieldInfo(ActionType, 4, NumNI_Old, NumNJ, ScenarioString,
                                 NumNJ_Old, NumNI, ParentString, SepType, tempString1, tempString2, ScnFlag, SeparatorType, 0)
      Else
        SeparatorType = 0
      End If


      Call CompareDataString(ActionType, BuildPipeScenarioData, tempString1, tempString2, CompDataSource, ScenarioDataSource, ScnFlag, ParFlag, SeparatorType)

      If ActionType = 4 And CompDataSource = datasourceEnum.datasourceScenario Then
        Call PipeObj(0).SetDataOrigin(NISepType, ScenarioName)
      End If

    Next NISepType

    FieldNum = 74
    ' Block at field 74, 4 fields per entry.
    Call CompareVariableDataString(ActionType, 2, FieldNum, 4, BuildPipeScenarioData, NumNI_Old, NumNJ, ScenarioString, NumNJ_Old, NumNI, ParentString, SepType, ScenarioDataSource, ScenarioName, SeparatorType, False, -999)

    For NISepType = 75 To 75

      Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
      Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)

      Call CompareDataString(ActionType, BuildPipeScenarioData, tempString1, tempString2, CompDataSource, ScenarioDataSource, ScnFlag, ParFlag, 0)

      If ActionType = 4 And CompDataSource = datasourceEnum.datasourceScenario Then
        Call PipeObj(0).SetDataOrigin(NISepType, ScenarioName)
      End If

    Next NISepType

    ' Field 75, just compared above, is the character length of the raw text in field 76. A
    ' missing scenario value counts as length 0, and the parent length is read unconditionally.
    If ScnFlag <> 0 Then
      NumNI_Old = 0
    Else
      NumNI_Old = CInteger(tempString1, False)
    End If
    NumNJ_Old = CInteger(tempString2, False)
    FieldNum = 76

    ' Field 76 is length-prefixed, so it is cut by Substring instead of GetStringData and may
    ' contain commas. The test ensures the text fits in the string. Cursors are 1-based: with
    ' NumNJ = 10 and length 4, the text occupies positions 10 to 13, the separator sits at 14, and
    ' the cursor moves to 15.
    If NumNI_Old > 0 And NumNJ + NumNI_Old - 1 <= ScenarioString.Length Then
      ScnFlag = 0
      tempString1 = ScenarioString.Substring(NumNJ - 1, NumNI_Old)
      NumNJ = NumNJ + NumNI_Old + 1
    ElseIf (ActionType = 1 Or ActionType = 4) And ScnFlag = 0 And NumNI_Old = 0 Then
      tempString1 = ""
      NumNJ = NumNJ + 1
    Else
      ' Any other case marks the scenario field absent while still stepping past one separator.
      ScnFlag = -1
      tempString1 = ""
      NumNJ = NumNJ + 1
    End If

    ' The parent side follows the same rule without the empty-value exception, so a zero-length
    ' parent text is always treated as absent.
    If NumNJ_Old > 0 And NumNI + NumNJ_Old - 1 <= ParentString.Length Then
      tempString2 = ParentString.Substring(NumNI - 1, NumNJ_Old)
      NumNI = NumNI + NumNJ_Old + 1
    Else
      ParFlag = -1
      tempString2 = ""
      NumNI = NumNI + 1
    End If


    If ActionType = 2 Or ActionType = 3 Then
      If tempString1 <> tempString2 Then
        If (NumNI_Old = NumNJ_Old) Then
          BuildPipeScenarioData = BuildPipeScenarioData & ToSTR(NumNI_Old)
        End If
      End If
    End If

    Call CompareDataString(ActionType, BuildPipeScenarioData, tempString1, tempString2, CompDataSource, ScenarioDataSource, ScnFlag, ParFlag, 0)

    If ActionType = 4 And CompDataSource = datasourceEnum.datasourceScenario Then
      Call PipeObj(0).SetDataOrigin(FieldNum, ScenarioName)
    End If

    For NISepType = 77 To 87

      Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
      Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)
      If NISepType = 87 Then
        ' Field 87 is the counter for the block at field 88, with an entry width of 1.
        Call SetCounterFieldInfo(ActionType, 1, NumNI_Old, NumNJ, ScenarioString,
                                 NumNJ_Old, NumNI, ParentString, SepType, tempString1, tempString2, ScnFlag, SeparatorType, 0)
      Else
        SeparatorType = 0
      End If

      Call CompareDataString(ActionType, BuildPipeScenarioData, tempString1, tempString2, CompDataSource, ScenarioDataSource, ScnFlag, ParFlag, SeparatorType)

      If ActionType = 4 And CompDataSource = datasourceEnum.datasourceScenario Then
        Call PipeObj(0).SetDataOrigin(NISepType, ScenarioName)
      End If

    Next NISepType

    FieldNum = 88
    Call CompareVariableDataString(ActionType, 2, FieldNum, 1, BuildPipeScenarioData, NumNI_Old, NumNJ, ScenarioString, NumNJ_Old, NumNI, ParentString, SepType,
                                 ScenarioDataSource, ScenarioName, SeparatorType, False, -999)

    For NISepType = 89 To 93

      Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
      Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)

      ' Field 93 is the counter for the heat transfer resistance entries. It is read like field 8,
      ' and SeparatorType 1 is used only when comparing this counter.
      If NISepType = 93 Then
        If ScnFlag <> 0 Then
          NumNI_Old = CInteger(tempString2, False)
        Else
          NumNI_Old = CInteger(tempString1, False)
        End If

        NumNJ_Old = CInteger(tempString2, False)
        SeparatorType = 1

      Else
        SeparatorType = 0
      End If

      Call CompareDataString(ActionType, BuildPipeScenarioData, tempString1, tempString2, CompDataSource, ScenarioDataSource, ScnFlag, ParFlag, SeparatorType)

      If ActionType = 4 And CompDataSource = datasourceEnum.datasourceScenario Then
        Call PipeObj(0).SetDataOrigin(NISepType, ScenarioName)
      End If
    Next NISepType

    ' The text "-0" parses as count 0 but keeps its sign, so it is tested as text to route it with
    ' the negative counts. A non-negative differing scenario count copies the scenario entries in
    ' mode 1.
    If NumNI_Old <> NumNJ_Old AndAlso NumNI_Old >= 0 AndAlso tempString1 <> "-0" Then
      Dim hrTemp As HeatTransferResistance
      hrTemp = New HeatTransferResistance
      For NISepType = 1 To NumNI_Old
        BuildPipeScenarioData = BuildPipeScenarioData & hrTemp.BuildConfigScenarioData(ActionType, NumNJ, ScenarioString, NumNI, ParentString, SepType, ScenarioDataSource,
                                                                                       ScenarioName, 1)
      Next NISepType
      For NISepType = 1 To NumNJ_Old
        ' Parent entries are parsed and discarded only to move NumNI past them. TempPos and
        ' tempString2 fill the second cursor and string slots.
        tempString1 = hrTemp.BuildConfigScenarioData(ActionType, NumNI, ParentString, TempPos, tempString2, SepType, ScenarioDataSource, ScenarioName,
                                                     1)
      Next NISepType
      hrTemp = Nothing
      ' Forcing the scenario source ensures that an ActionType 2 result containing copied entries
      ' is not emptied at the end.
      ScenarioDataSource = datasourceEnum.datasourceScenario
    ElseIf Abs(NumNI_Old) <> NumNJ_Old AndAlso (NumNI_Old < 0 OrElse tempString1 = "-0") Then

      ' A negative scenario count, or "-0", copies the parent entries and then skips
      ' Abs(NumNI_Old) scenario entries. For "-0" that is zero entries.
      Dim hrTemp As HeatTransferResistance
      hrTemp = New HeatTransferResistance
      For NISepType = 1 To NumNJ_Old
        BuildPipeScenarioData = BuildPipeScenarioData & hrTemp.BuildConfigScenarioData(ActionType, NumNI, ParentString, TempPos, tempString2, SepType, ScenarioDataSource,
                                                                                       ScenarioName, 1)
      Next NISepType

      For NISepType = 1 To Abs(NumNI_Old)
        tempString1 = hrTemp.BuildConfigScenarioData(ActionType, NumNJ, ScenarioString, TempPos, tempString2, SepType, ScenarioDataSource,
                                                     ScenarioName, 1)
      Next NISepType
      hrTemp = Nothing
      ScenarioDataSource = datasourceEnum.datasourceScenario
    Else
      ' Equal counts: the entries are compared pairwise in mode 0, with both cursors passed so
      ' each entry advances both strings.
      Dim hrTemp As HeatTransferResistance
      hrTemp = New HeatTransferResistance
      For NISepType = 1 To NumNJ_Old
        BuildPipeScenarioData = BuildPipeScenarioData & hrTemp.BuildConfigScenarioData(ActionType, NumNJ, ScenarioString, NumNI, ParentString, SepType, ScenarioDataSource,
                                                                                       ScenarioName, 0)
      Next NISepType
      hrTemp = Nothing
    End If

    For NISepType = 95 To 95

      Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
      Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)

      If NISepType = 95 Then
        ' Field 95 is the counter for the block at field 96, with an entry width of 2.
        Call SetCounterFieldInfo(ActionType, 2, NumNI_Old, NumNJ, ScenarioString,
                                 NumNJ_Old, NumNI, ParentString, SepType, tempString1, tempString2, ScnFlag, SeparatorType, 0)
      Else
        SeparatorType = 0
      End If

      Call CompareDataString(ActionType, BuildPipeScenarioData, tempString1, tempString2, CompDataSource, ScenarioDataSource, ScnFlag, ParFlag, SeparatorType)

      If ActionType = 4 And CompDataSource = datasourceEnum.datasourceScenario Then
        Call PipeObj(0).SetDataOrigin(NISepType, ScenarioName)
      End If
    Next NISepType

    FieldNum = 96
    Call CompareVariableDataString(ActionType, 2, FieldNum, 2, BuildPipeScenarioData, NumNI_Old, NumNJ, ScenarioString, NumNJ_Old, NumNI, ParentString, SepType,
                                   ScenarioDataSource, ScenarioName, 0, False, -999)

    For NISepType = 97 To 104

      Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
      Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)
      Call CompareDataString(ActionType, BuildPipeScenarioData, tempString1, tempString2, CompDataSource, ScenarioDataSource, ScnFlag, ParFlag, 0)

      If ActionType = 4 And CompDataSource = datasourceEnum.datasourceScenario Then
        Call PipeObj(0).SetDataOrigin(NISepType, ScenarioName)
      End If

    Next NISepType
    ' Two add/delete sections follow field 104. They are consumed by CompareAddDeleteData from
    ' both cursors in this order.
    Call CompareAddDeleteData(ActionType, 2, True, False, 1, BuildPipeScenarioData, NumNJ, ScenarioString, NumNI, ParentString, SepType, ScenarioDataSource, ScenarioName, 9999, 9999)
    Call CompareAddDeleteData(ActionType, 2, False, True, 2, BuildPipeScenarioData, NumNJ, ScenarioString, NumNI, ParentString, SepType, ScenarioDataSource, ScenarioName, 9999, 9999)

    For NISepType = 110 To 111

      Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
      Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)

      If NISepType = 110 Then
        ' Field 110 is the counter for the block at field 112.
        Call SetCounterFieldInfo(ActionType, 2, NumNI_Old, NumNJ, ScenarioString,
                                   NumNJ_Old, NumNI, ParentString, SepType, tempString1, tempString2, ScnFlag, SeparatorType, 0)
      Else
        SeparatorType = 0
      End If

      Call CompareDataString(ActionType, BuildPipeScenarioData, tempString1, tempString2, CompDataSource, ScenarioDataSource, ScnFlag, ParFlag, SeparatorType)

      If ActionType = 4 And CompDataSource = datasourceEnum.datasourceScenario Then
        Call PipeObj(0).SetDataOrigin(NISepType, ScenarioName)
      End If
    Next NISepType

    FieldNum = 112
    Call CompareVariableDataString(ActionType, 2, FieldNum, 1, BuildPipeScenarioData, NumNI_Old, NumNJ, ScenarioString, NumNJ_Old, NumNI, ParentString, SepType,
                                 ScenarioDataSource, ScenarioName, 0, False, -999)

    For NISepType = 114 To 115
      Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
      Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)
      Call CompareDataString(ActionType, BuildPipeScenarioData, tempString1, tempString2, CompDataSource, ScenarioDataSource, ScnFlag, ParFlag, 0)

      If ActionType = 4 And CompDataSource = datasourceEnum.datasourceScenario Then
        Call PipeObj(0).SetDataOrigin(NISepType, ScenarioName)
      End If
    Next NISepType

    For NISepType = 116 To 132

      Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
      Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)
      Call CompareDataString(ActionType, BuildPipeScenarioData, tempString1, tempString2, CompDataSource, ScenarioDataSource, ScnFlag, ParFlag, 0)

      If ActionType = 4 And CompDataSource = datasourceEnum.datasourceScenario Then
        Call PipeObj(0).SetDataOrigin(NISepType, ScenarioName)
      End If

    Next NISepType


    FieldNum = 133

    ' Field 133 is five consecutive paired values. They are compared and appended, but no data
    ' origin is recorded for any of them.
    For NISepType = 1 To 5

      Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
      Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)

      Call CompareDataString(ActionType, BuildPipeScenarioData, tempString1, tempString2, CompDataSource, ScenarioDataSource, ScnFlag, ParFlag, 0)
    Next NISepType

    For NISepType = 134 To 136

      Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
      Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)
      Call CompareDataString(ActionType, BuildPipeScenarioData, tempString1, tempString2, CompDataSource, ScenarioDataSource, ScnFlag, ParFlag, 0)

      If ActionType = 4 And CompDataSource = datasourceEnum.datasourceScenario Then
        Call PipeObj(0).SetDataOrigin(NISepType, ScenarioName)
      End If
    Next NISepType

    For NISepType = 137 To 140

      Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
      Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)
      Call CompareDataString(ActionType, BuildPipeScenarioData, tempString1, tempString2, CompDataSource, ScenarioDataSource, ScnFlag, ParFlag, 0)

      If ActionType = 4 And CompDataSource = datasourceEnum.datasourceScenario Then
        Call PipeObj(0).SetDataOrigin(NISepType, ScenarioName)
      End If

    Next NISepType

    For NISepType = 141 To 141

      Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
      Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)

      ' Field 141's counter is read like field 8, with separator mode 1, before
      ' SetCounterFieldInfo and the block at field 142.
      If ScnFlag <> 0 Then
        NumNI_Old = CInteger(tempString2, False)
      Else
        NumNI_Old = CInteger(tempString1, False)
      End If

      NumNJ_Old = CInteger(tempString2, False)
      SeparatorType = 1
      Call SetCounterFieldInfo(ActionType, 1, NumNI_Old, NumNJ, ScenarioString,
                                 NumNJ_Old, NumNI, ParentString, SepType, tempString1, tempString2, ScnFlag, SeparatorType, 0)

      Call CompareDataString(ActionType, BuildPipeScenarioData, tempString1, tempString2, CompDataSource, ScenarioDataSource, ScnFlag, ParFlag, SeparatorType)

      If ActionType = 4 And CompDataSource = datasourceEnum.datasourceScenario Then
        Call PipeObj(0).SetDataOrigin(NISepType, ScenarioName)
      End If
    Next NISepType

    FieldNum = 142
    ' Block at field 142, 2 fields per entry.
    Call CompareVariableDataString(ActionType, 2, FieldNum, 2, BuildPipeScenarioData, NumNI_Old, NumNJ, ScenarioString, NumNJ_Old, NumNI, ParentString, SepType,
                                 ScenarioDataSource, ScenarioName, SeparatorType, False, -999)

    For NISepType = 143 To 161

      Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
      Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)
      Call CompareDataString(ActionType, BuildPipeScenarioData, tempString1, tempString2, CompDataSource, ScenarioDataSource, ScnFlag, ParFlag, 0)

      If ActionType = 4 And CompDataSource = datasourceEnum.datasourceScenario Then
        Call PipeObj(0).SetDataOrigin(NISepType, ScenarioName)
      End If
    Next NISepType

    For NISepType = 162 To 179

      Call GetStringData(ScenarioString, NumNJ, SepType, tempString1, ScnFlag, True)
      Call GetStringData(ParentString, NumNI, SepType, tempString2, ParFlag, True)
      Call CompareDataString(ActionType, BuildPipeScenarioData, tempString1, tempString2, CompDataSource, ScenarioDataSource, ScnFlag, ParFlag, 0)

      If ActionType = 4 And CompDataSource = datasourceEnum.datasourceScenario Then
        Call PipeObj(0).SetDataOrigin(NISepType, ScenarioName)
      End If
    Next NISepType

    ' For ActionType 2, the result is emptied if nothing came from the scenario. Otherwise it is
    ' emptied if every field after the first comma is null, so the first field alone never keeps a
    ' record.
    If ActionType = 2 Then
      If ScenarioDataSource = datasourceEnum.datasourceParent Then
        BuildPipeScenarioData = ""
      Else
        ' NumNJ is no longer a cursor here. It is reused as the zero-based index of the first
        ' comma, which is -1 when there is none.
        NumNJ = BuildPipeScenarioData.IndexOf(",")
        If AreAllFieldsNull(BuildPipeScenarioData, NumNJ) Then
          BuildPipeScenarioData = ""
        End If
      End If
    End If

  End Function

End Class
