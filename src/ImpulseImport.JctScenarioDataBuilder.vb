' Merges a junction's scenario record with its parent record, both comma-separated strings, into
' one scenario data string. BuildJctScenarioDataFromImpulse reads the two strings in lockstep.
' Each GetStringData or GetIntegerData call advances a 1-based character position in its own
' string, and CompareDataString appends the chosen value to the result and updates the data-source
' flags. After the common junction fields, the numeric junction type picks a type-specific
' builder, which continues from the same positions and appends its own fields. The parse routine
' at the end reads area change fields from a single data string into a junction object.
Imports DevExpress.XtraPrinting.Native
Imports C1.C1Excel
Imports C1.Win.C1FlexGrid
Imports GlobalDeclarations.Globals_Constants
Imports GlobalDeclarations.UnitSystemTypes
Imports GlobalDeclarations.BaseAreaTypes
Imports GlobalDeclarations.PCSStats_Messages
Imports GlobalDeclarations.DiagnosticsTypes
Imports GlobalDeclarations.FlowDirectionTypes
Imports GlobalDeclarations.VarSpeedTankTypes
Imports GlobalDeclarations.PressureLimitTypes
Imports GlobalDeclarations.PumpControlTypes
Imports GlobalDeclarations.PumpCurveTypes
Imports GlobalDeclarations.JunctionTypeTypes
Imports GlobalDeclarations.JctTypeData_Types
Imports GlobalDeclarations.PipeOutTypeTypes
Imports GlobalDeclarations.PipeMaterialTypes
Imports GlobalDeclarations.PipeTypeTypes
Imports GlobalDeclarations.FluidPropertyTypes
Imports GlobalDeclarations.PipeTransTypes
Imports GlobalDeclarations.NodeTypeTypes
Imports GlobalDeclarations.PipePropTypes
Imports GlobalDeclarations.PipeOptVarTypes
Imports GlobalDeclarations.CostTypes
Imports GlobalDeclarations.MathOpTypeTypes
Imports GlobalDeclarations.MinorLossTypes
Imports GlobalDeclarations.WaveTypeTypes
Imports CodeBase.GlobalDeclarations.sepTypeEnum
Imports GlobalDeclarations.GeneralTypes
Imports CodeBase.GlobalDeclarations.datasourceEnum
Imports GlobalDeclarations.PipeFieldTypes
Imports GlobalDeclarations.JunctionFieldTypes
Imports GlobalDeclarations.JctTypeDataFieldTypes
Imports GlobalDeclarations.DiagnosticsFieldTypes
Imports GlobalDeclarations.JctTypeDataSpraySubFieldTypes
Imports GlobalDeclarations.ValveSegDistTypes
Imports DevExpress.Utils.Drawing.Helpers
Imports DevExpress.XtraPrinting.Shape.Native
Imports System.Windows.Media.Media3D.Ray3D
Imports DevExpress.Pdf.Native
Imports DevExpress.Office.ContentLocking
Imports DevExpress.Office.UI
Imports DevExpress.XtraRichEdit.Model
Imports DevExpress.XtraRichEdit.Commands
Imports DevExpress.Diagram.Core
Imports DevExpress.Utils.Text.Internal
Imports DevExpress.Map
Imports DevExpress.Charts.Model
Imports GlobalDeclarations.PipeSlopeTypeTypes
Imports GlobalDeclarations.PipeFittingDiamTypeTypes
Imports GlobalDeclarations.PipeElevationTypeTypes
Imports GlobalDeclarations.PipeIncrementTypeTypes
Imports GlobalDeclarations.JctTypeTypes
Imports GlobalDeclarations.AreaChangeTypeTypes
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors.Filtering.Templates
Imports DevExpress.XtraEditors.Filtering
Imports GlobalDeclarations.RemoveMethodTypes
Imports GlobalDeclarations.BendLossCoefTypeTypes
Imports GlobalDeclarations.JctTypeBendLossCoefTypeTypes
Imports DevExpress.XtraSpreadsheet.Model
Imports GlobalDeclarations.JctDataCustomDataTypeTypes
Imports GlobalDeclarations.PrintSetupFieldTypes
Imports DevExpress.CodeParser
Imports GlobalDeclarations.SurgeTankAreaTypeTypes
Imports GlobalDeclarations.SurgeTankVolumeTypeTypes
Imports DevExpress.XtraSpreadsheet.Internal

Partial Module ImpulseImport

#Region "BuildScenarioData"

    ''' <summary>
    ''' Returns the merged record in this order: junction type code, item code, app number, scenario
    ''' app number, the common data fields, then the type-specific fields. The position variables
    ''' are local, but they are passed ByRef to the type builders, so those builders resume where
    ''' the common fields stopped. With ActionType 3 the header is never read. JunctionType then
    ''' keeps its default of 0 and falls to Case Else, so nothing is ever added to the empty result.
    ''' </summary>
    Friend Function BuildJctScenarioDataFromImpulse(ByRef ActionType As Integer, ByRef ParentString As String, ByRef ScenarioString As String, ByRef OrigFileVer As Single) As String
        ' When EXE_Mode is set, a runtime error resumes at the next statement, so a failed read or
        ' conversion leaves the variable with whatever it held before.
        If EXE_Mode Then On Error Resume Next

        Dim ScenarioJctName As String
        Dim ParentJctName As String
        Dim ScenarioNumPipes As Integer
        Dim ParentNumPipes As Integer
        Dim wrkFirstGroupIndex As Integer
        Dim wrkSecondGroupIndex As Integer
        Dim ParentGroupPipe As Integer
        Dim ScenarioGroupPipe As Integer
        ' The same SepType is handed to every reader and to the type builders, so both strings are
        ' split by the same rule throughout.
        Dim SepType As Integer = 0
        Dim ScenarioNullFound As Integer
        Dim ParentNullFound As Integer
        Dim JunctionType As Integer
        Dim DataSourceFlag As datasourceEnum
        ' This starts as parent-sourced and changes only if a comparison or the type data picks
        ' scenario data. The revert branch at the end uses it to decide whether anything came from
        ' the scenario at all.
        Dim ScenarioDataSource As datasourceEnum = datasourceEnum.datasourceParent
        Dim JctTypeDataSource As datasourceEnum
        Dim CurrentFldIndex As Integer
        Dim wrkScenarioCounterFldNum As Integer
        Dim ScenarioDataVer As Integer
        Dim ParentDataVer As Integer
        Dim ScenarioAppNum As Integer
        Dim ParentAppNum As Integer
        Dim ScenarioName As String = ""
        Dim I As Integer

        ' Positions are 1-based character indexes (Substring later subtracts 1), so both strings
        ' start at their first character.
        ScenarioGroupPipe = 1
        ParentGroupPipe = 1
        BuildJctScenarioDataFromImpulse = ""

        ' For ActionType 3 both positions start at the second character and the group indexes
        ' given to the type builders are zero. No header or common fields are consumed.
        If ActionType = 3 Then
            ScenarioGroupPipe = 2
            ParentGroupPipe = 2
            wrkFirstGroupIndex = 0
            wrkSecondGroupIndex = 0
        Else
            ' get Type and Index to jct from the Scenario & Parent
            GetStringData(ScenarioString, ScenarioGroupPipe, SepType, ScenarioJctName, ScenarioNullFound, True)
            GetStringData(ParentString, ParentGroupPipe, SepType, ParentJctName, ParentNullFound, True)

            If (ScenarioJctName <> ParentJctName Or ScenarioNullFound <> 0 Or ParentNullFound <> 0) And ActionType <> 4 Then

            End If
            ' The first field is the numeric junction type code that selects the type builder
            ' below. Its raw text also begins the result string.
            JunctionType = CInteger(ScenarioJctName, False)

            BuildJctScenarioDataFromImpulse = ScenarioJctName

            ' The second field is copied from the scenario side as-is after the parent value has
            ' been read, which keeps both positions in step.
            GetStringData(ScenarioString, ScenarioGroupPipe, SepType, ScenarioJctName, ScenarioNullFound, True)
            GetStringData(ParentString, ParentGroupPipe, SepType, ParentJctName, ParentNullFound, True)
            If (ScenarioJctName <> ParentJctName Or ScenarioNullFound <> 0 Or ParentNullFound <> 0) And ActionType <> 4 Then

            End If

            'Add jct item code to first data field (ssnn)
            BuildJctScenarioDataFromImpulse &= "," & ScenarioJctName

            ' Both data versions are read so that the two positions advance past this field. They
            ' are also forwarded to the type builder.
            GetIntegerData(ScenarioString, ScenarioGroupPipe, SepType, ScenarioDataVer, ScenarioNullFound)
            GetIntegerData(ParentString, ParentGroupPipe, SepType, ParentDataVer, ParentNullFound)

            If (ScenarioDataVer <> ParentDataVer Or ScenarioNullFound <> 0 Or ParentNullFound <> 0) And ActionType <> 4 Then

            End If

            ' The third output field is the current JctDataAppNum, not the version read from
            ' either string.
            BuildJctScenarioDataFromImpulse &= "," & ToSTR(AllJctTypeObj.JctDataAppNum)

            ' The scenario app number is read and written unchanged. The parent value is read only
            ' to keep ParentGroupPipe aligned.
            GetIntegerData(ScenarioString, ScenarioGroupPipe, SepType, ScenarioAppNum, ScenarioNullFound)
            GetIntegerData(ParentString, ParentGroupPipe, SepType, ParentAppNum, ParentNullFound)

            If (ScenarioNullFound <> 0 Or ParentNullFound <> 0) And ActionType <> 4 Then

            End If

            'Add Scenario app number (n)
            BuildJctScenarioDataFromImpulse &= "," & ToSTR(ScenarioAppNum)

            ' Fields 3 and 4 go through CompareDataString. For field 4, SetCounterFieldInfo is
            ' called first with both strings, positions and group indexes, and fills
            ' wrkScenarioCounterFldNum. Field 3 passes a counter of 0.
            For I = 3 To 4
                GetStringData(ScenarioString, ScenarioGroupPipe, SepType, ScenarioJctName, ScenarioNullFound, True)
                GetStringData(ParentString, ParentGroupPipe, SepType, ParentJctName, ParentNullFound, True)

                If I = 4 Then
                    SetCounterFieldInfo(ActionType, 1, wrkFirstGroupIndex, ScenarioGroupPipe, ScenarioString, wrkSecondGroupIndex, ParentGroupPipe, ParentString, SepType, ScenarioJctName, ParentJctName, ScenarioNullFound, wrkScenarioCounterFldNum, 0)
                Else
                    wrkScenarioCounterFldNum = 0
                End If

                CompareDataString(ActionType, BuildJctScenarioDataFromImpulse, ScenarioJctName, ParentJctName, DataSourceFlag, ScenarioDataSource, ScenarioNullFound, ParentNullFound, wrkScenarioCounterFldNum)
            Next I
            ' Field 5 is a variable-length group. CompareVariableDataString reads it from both
            ' strings, advancing both positions, and receives the counter set for field 4.
            CurrentFldIndex = 5
            CompareVariableDataString(ActionType, 1, CurrentFldIndex, 1, BuildJctScenarioDataFromImpulse, wrkFirstGroupIndex, ScenarioGroupPipe, ScenarioString, wrkSecondGroupIndex, ParentGroupPipe, ParentString, SepType, ScenarioDataSource, ScenarioName, wrkScenarioCounterFldNum, False, -999)

            ' The loop variable only labels fields. These three loops consume 21, 1 and 4 fields
            ' in turn, and the missing label 28 skips no text.
            For I = 6 To 26
                GetStringData(ScenarioString, ScenarioGroupPipe, SepType, ScenarioJctName, ScenarioNullFound, True)
                GetStringData(ParentString, ParentGroupPipe, SepType, ParentJctName, ParentNullFound, True)

                CompareDataString(ActionType, BuildJctScenarioDataFromImpulse, ScenarioJctName, ParentJctName, DataSourceFlag, ScenarioDataSource, ScenarioNullFound, ParentNullFound, 0)
            Next I
            For I = 27 To 27
                GetStringData(ScenarioString, ScenarioGroupPipe, SepType, ScenarioJctName, ScenarioNullFound, True)
                GetStringData(ParentString, ParentGroupPipe, SepType, ParentJctName, ParentNullFound, True)

                CompareDataString(ActionType, BuildJctScenarioDataFromImpulse, ScenarioJctName, ParentJctName, DataSourceFlag, ScenarioDataSource, ScenarioNullFound, ParentNullFound, 0)
            Next I
            For I = 29 To 32
                GetStringData(ScenarioString, ScenarioGroupPipe, SepType, ScenarioJctName, ScenarioNullFound, True)
                GetStringData(ParentString, ParentGroupPipe, SepType, ParentJctName, ParentNullFound, True)

                CompareDataString(ActionType, BuildJctScenarioDataFromImpulse, ScenarioJctName, ParentJctName, DataSourceFlag, ScenarioDataSource, ScenarioNullFound, ParentNullFound, 0)
            Next I
            I = 33
            GetStringData(ScenarioString, ScenarioGroupPipe, SepType, ScenarioJctName, ScenarioNullFound, True)
            GetStringData(ParentString, ParentGroupPipe, SepType, ParentJctName, ParentNullFound, True)

            ' Field 33: when both sides are null, an empty field is written directly and marked
            ' parent-sourced instead of going through CompareDataString.
            If ScenarioNullFound <> 0 And ParentNullFound <> 0 Then
                BuildJctScenarioDataFromImpulse &= ","
                DataSourceFlag = datasourceEnum.datasourceParent
            Else
                CompareDataString(ActionType, BuildJctScenarioDataFromImpulse, ScenarioJctName, ParentJctName, DataSourceFlag, ScenarioDataSource, ScenarioNullFound, ParentNullFound, 0)
            End If

            ' Fields 34 to 44. The text of field 44 stays in ScenarioJctName and ParentJctName,
            ' and it gives the character length of field 45 below.
            For I = 34 To 44
                GetStringData(ScenarioString, ScenarioGroupPipe, SepType, ScenarioJctName, ScenarioNullFound, True)
                GetStringData(ParentString, ParentGroupPipe, SepType, ParentJctName, ParentNullFound, True)

                CompareDataString(ActionType, BuildJctScenarioDataFromImpulse, ScenarioJctName, ParentJctName, DataSourceFlag, ScenarioDataSource, ScenarioNullFound, ParentNullFound, 0)
            Next I

            ' A null scenario length counts as 0. The parent length is converted even when the
            ' parent field was null.
            If ScenarioNullFound <> 0 Then
                ScenarioNumPipes = 0
            Else
                ScenarioNumPipes = CInteger(ScenarioJctName, False)
            End If
            ParentNumPipes = CInteger(ParentJctName, False)
            CurrentFldIndex = 45
            ' Field 45 is taken by length instead of by separator, so it may contain separator
            ' characters. Example: a length of 5 with the position at 10 copies characters 10 to
            ' 14 and moves the position to 16, past the trailing separator. A length that is not
            ' positive, or text that would run past the end of the string, takes the else path.
            If ScenarioNumPipes > 0 And ScenarioGroupPipe + ScenarioNumPipes - 1 <= ScenarioString.Length Then
                ScenarioNullFound = 0
                ScenarioJctName = ScenarioString.Substring(ScenarioGroupPipe - 1, ScenarioNumPipes)
                ScenarioGroupPipe = ScenarioGroupPipe + ScenarioNumPipes + 1
            Else
                ' For ActionType 1 or 4, a present length of 0 keeps an empty but non-null
                ' scenario value. Every other fallback flags the scenario value null. In both
                ' cases the position skips one separator.
                If (ActionType = 1 Or ActionType = 4) And ScenarioNullFound = 0 And ScenarioNumPipes = 0 Then
                    ScenarioJctName = ""
                    ScenarioGroupPipe = ScenarioGroupPipe + 1
                Else
                    ScenarioNullFound = -1
                    ScenarioJctName = ""
                    ScenarioGroupPipe = ScenarioGroupPipe + 1
                End If
            End If

            ' On the parent side, any non-positive or overrunning length gives a null value. There
            ' is no empty-but-present case for the parent.
            If ParentNumPipes > 0 And ParentGroupPipe + ParentNumPipes - 1 <= ParentString.Length Then
                ParentJctName = ParentString.Substring(ParentGroupPipe - 1, ParentNumPipes)
                ParentGroupPipe = ParentGroupPipe + ParentNumPipes + 1
            Else
                ParentNullFound = -1
                ParentJctName = ""
                ParentGroupPipe = ParentGroupPipe + 1
            End If

            ' Field 45 goes through the same comparison as the other fields. Fields 46 to 54 then
            ' return to separator-based reads.
            CompareDataString(ActionType, BuildJctScenarioDataFromImpulse, ScenarioJctName, ParentJctName, DataSourceFlag, ScenarioDataSource, ScenarioNullFound, ParentNullFound, 0)
            For I = 46 To 53
                GetStringData(ScenarioString, ScenarioGroupPipe, SepType, ScenarioJctName, ScenarioNullFound, True)
                GetStringData(ParentString, ParentGroupPipe, SepType, ParentJctName, ParentNullFound, True)

                CompareDataString(ActionType, BuildJctScenarioDataFromImpulse, ScenarioJctName, ParentJctName, DataSourceFlag, ScenarioDataSource, ScenarioNullFound, ParentNullFound, 0)
            Next I
            For I = 54 To 54
                GetStringData(ScenarioString, ScenarioGroupPipe, SepType, ScenarioJctName, ScenarioNullFound, True)
                GetStringData(ParentString, ParentGroupPipe, SepType, ParentJctName, ParentNullFound, True)

                CompareDataString(ActionType, BuildJctScenarioDataFromImpulse, ScenarioJctName, ParentJctName, DataSourceFlag, ScenarioDataSource, ScenarioNullFound, ParentNullFound, 0)
            Next I
        End If

        ' Reset before the type builder, so that afterwards it reflects only whether the
        ' type-specific fields chose scenario data.
        JctTypeDataSource = datasourceEnum.datasourceParent

        ' Dispatches on the type code from field 1. Each builder continues from the current
        ' positions in both strings and returns its fields as text. Types 25, 11, 22, 23, 24, 19
        ' and any unlisted code contribute nothing.
        Select Case JunctionType
            Case 25
                ScenarioJctName = ""
            Case 5
                ScenarioJctName = BuildJctTypeScenarioDataAreaChange(ActionType, ScenarioGroupPipe, ScenarioString, wrkFirstGroupIndex, ParentGroupPipe, ParentString, wrkSecondGroupIndex, SepType, JctTypeDataSource, ScenarioName, ScenarioDataVer, ScenarioAppNum, ParentDataVer, ParentAppNum)
            Case 1
                ScenarioJctName = BuildJctTypeScenarioDataBranch(ActionType, ScenarioGroupPipe, ScenarioString, wrkFirstGroupIndex, ParentGroupPipe, ParentString, wrkSecondGroupIndex, SepType, JctTypeDataSource, ScenarioName, ScenarioDataVer, ScenarioAppNum, ParentDataVer, ParentAppNum)
            Case 10
                ScenarioJctName = BuildJctTypeScenarioDataCheckValve(ActionType, ScenarioGroupPipe, ScenarioString, wrkFirstGroupIndex, ParentGroupPipe, ParentString, wrkSecondGroupIndex, SepType, JctTypeDataSource, ScenarioName, ScenarioDataVer, ScenarioAppNum, ParentDataVer, ParentAppNum)
            Case 9
                ScenarioJctName = BuildJctTypeScenarioDataControlValve(ActionType, ScenarioGroupPipe, ScenarioString, wrkFirstGroupIndex, ParentGroupPipe, ParentString, wrkSecondGroupIndex, SepType, JctTypeDataSource, ScenarioName, ScenarioDataVer, ScenarioAppNum, ParentDataVer, ParentAppNum)
            Case 11
                ScenarioJctName = ""
            Case 3
                ScenarioJctName = BuildJctTypeScenarioDataFlowKnown(ActionType, ScenarioGroupPipe, ScenarioString, wrkFirstGroupIndex, ParentGroupPipe, ParentString, wrkSecondGroupIndex, SepType, JctTypeDataSource, ScenarioName, ScenarioDataVer, ScenarioAppNum, ParentDataVer, ParentAppNum)
            Case 22
                ScenarioJctName = ""
            Case 20
                ScenarioJctName = BuildJctTypeScenarioDataGenComp(ActionType, ScenarioGroupPipe, ScenarioString, wrkFirstGroupIndex, ParentGroupPipe, ParentString, wrkSecondGroupIndex, SepType, JctTypeDataSource, ScenarioName, ScenarioDataVer, ScenarioAppNum, ParentDataVer, ParentAppNum)
            Case 23
                ScenarioJctName = ""
            Case 4
                ScenarioJctName = BuildJctTypeScenarioDataPressureKnown(ActionType, ScenarioGroupPipe, ScenarioString, wrkFirstGroupIndex, ParentGroupPipe, ParentString, wrkSecondGroupIndex, SepType, JctTypeDataSource, ScenarioName, ScenarioDataVer, ScenarioAppNum, ParentDataVer, ParentAppNum)
            Case 17
                ScenarioJctName = BuildJctTypeScenarioDataPump(ActionType, ScenarioGroupPipe, ScenarioString, wrkFirstGroupIndex, ParentGroupPipe, ParentString, wrkSecondGroupIndex, SepType, JctTypeDataSource, ScenarioName, ScenarioDataVer, ScenarioAppNum, ParentDataVer, ParentAppNum)
            Case 21
                ScenarioJctName = BuildJctTypeScenarioDataReliefValve(ActionType, ScenarioGroupPipe, ScenarioString, wrkFirstGroupIndex, ParentGroupPipe, ParentString, wrkSecondGroupIndex, SepType, JctTypeDataSource, ScenarioName, ScenarioDataVer, ScenarioAppNum, ParentDataVer, ParentAppNum)
            Case 24
                ScenarioJctName = ""
            Case 16
                ScenarioJctName = BuildJctTypeScenarioDataSpray(ActionType, ScenarioGroupPipe, ScenarioString, wrkFirstGroupIndex, ParentGroupPipe, ParentString, wrkSecondGroupIndex, SepType, JctTypeDataSource, ScenarioName, ScenarioDataVer, ScenarioAppNum, ParentDataVer, ParentAppNum)
            Case 2
                ScenarioJctName = BuildJctTypeScenarioDataReservoir(ActionType, ScenarioGroupPipe, ScenarioString, wrkFirstGroupIndex, ParentGroupPipe, ParentString, wrkSecondGroupIndex, SepType, JctTypeDataSource, ScenarioName, ScenarioDataVer, ScenarioAppNum, ParentDataVer, ParentAppNum)
            Case 7
                ScenarioJctName = BuildJctTypeScenarioDataTeeWye(ActionType, ScenarioGroupPipe, ScenarioString, wrkFirstGroupIndex, ParentGroupPipe, ParentString, wrkSecondGroupIndex, SepType, JctTypeDataSource, ScenarioName, ScenarioDataVer, ScenarioAppNum, ParentDataVer, ParentAppNum)
            Case 8
                ScenarioJctName = BuildJctTypeScenarioDataValve(ActionType, ScenarioGroupPipe, ScenarioString, wrkFirstGroupIndex, ParentGroupPipe, ParentString, wrkSecondGroupIndex, SepType, JctTypeDataSource, ScenarioName, ScenarioDataVer, ScenarioAppNum, ParentDataVer, ParentAppNum)
            Case 19
                ScenarioJctName = ""
            Case Else
                ScenarioJctName = ""
        End Select

        ' The type-specific text follows the common fields directly. This builder adds no
        ' separator of its own between them.
        BuildJctScenarioDataFromImpulse &= ScenarioJctName

        ' A scenario value anywhere in the type data marks the whole record as scenario-sourced
        ' for the revert check below.
        If JctTypeDataSource = datasourceEnum.datasourceScenario Then
            ScenarioDataSource = datasourceEnum.datasourceScenario
        End If

        ' if revert with an all null record, set junction record return string to null
        If (ActionType = 2) Then
            ' For a revert where no field came from the scenario, the whole record collapses to an
            ' empty string.
            If ScenarioDataSource = datasourceEnum.datasourceParent Then
                BuildJctScenarioDataFromImpulse = ""
            Else
                ' Finds the 0-based index of the fourth comma, which ends the four header fields.
                ' ScenarioGroupPipe is reused here as a string index, not a field position.
                ' Example: for "7,J1,3,2,,," the steps give 2, 5, 7 and finally 8.
                ScenarioGroupPipe = BuildJctScenarioDataFromImpulse.IndexOf(",") + 1
                ScenarioGroupPipe = BuildJctScenarioDataFromImpulse.IndexOf(",", ScenarioGroupPipe) + 1
                ScenarioGroupPipe = BuildJctScenarioDataFromImpulse.IndexOf(",", ScenarioGroupPipe) + 1
                ScenarioGroupPipe = BuildJctScenarioDataFromImpulse.IndexOf(",", ScenarioGroupPipe)

                ' If AreAllFieldsNull reports the data after the header as all null, the revert
                ' also returns an empty record.
                If AreAllFieldsNull(BuildJctScenarioDataFromImpulse, ScenarioGroupPipe) Then
                    BuildJctScenarioDataFromImpulse = ""
                End If
            End If

        End If

    End Function


#End Region
#Region "DataStringParses"

    ''' <summary>
    ''' Reads 26 consecutive fields pairwise and appends each comparison result.
    ''' wrkJctTypeDataSource receives each field's own source, while JctTypeDataSource is shared
    ''' ByRef with the caller and carries the combined result.
    ''' </summary>
    Private Function BuildJctTypeScenarioDataAirValve(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef NumScenarioPipes As Integer, ByRef ParentPos As Integer, ByRef ParentString As String, ByRef NumParentPipes As Integer, ByRef SepType As Integer, ByRef JctTypeDataSource As datasourceEnum, Optional ByRef ScenarioName As String = "", Optional ByRef ScenarioAppNum As Integer = -1, Optional ByRef ScenarioDataVer As Integer = 0, Optional ByRef ParentAppNum As Integer = 0, Optional ByRef ParentDataVer As Integer = 0) As String
        If EXE_Mode Then On Error Resume Next
        'Purpose: This routine will build the Junction of type Air Valve data string

        BuildJctTypeScenarioDataAirValve = ""
        Dim ParentJctName As String
        Dim ParentNullFound As Integer
        Dim ScenarioJctName As String
        Dim ScenarioNullFound As Integer
        Dim wrkJctTypeDataSource As datasourceEnum

        For I = 1 To 26

            GetStringData(ScenarioString, IPos, SepType, ScenarioJctName, ScenarioNullFound, True)
            GetStringData(ParentString, ParentPos, SepType, ParentJctName, ParentNullFound, True)

            CompareDataString(ActionType, BuildJctTypeScenarioDataAirValve, ScenarioJctName, ParentJctName, wrkJctTypeDataSource, JctTypeDataSource, ScenarioNullFound, ParentNullFound, 0)

        Next I

    End Function
    ''' <summary>
    ''' Consumes the surge tank fields in record order: a variable group first (skipped for
    ''' ActionType 3), then 28 plain fields, one raw block, 24 plain fields, two raw blocks and 5
    ''' plain fields. Every step advances IPos and ParentPos, so the calls must stay in this order.
    ''' </summary>
    Private Function BuildJctTypeScenarioDataSurgeTank(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef NumScenarioPipes As Integer, ByRef ParentPos As Integer, ByRef ParentString As String, ByRef NumParentPipes As Integer, ByRef SepType As Integer, ByRef JctTypeDataSource As datasourceEnum, Optional ByRef ScenarioName As String = "", Optional ByRef ScenarioAppNum As Integer = -1, Optional ByRef ScenarioDataVer As Integer = 0, Optional ByRef ParentAppNum As Integer = 0, Optional ByRef ParentDataVer As Integer = 0) As String
        If EXE_Mode Then On Error Resume Next
        'Purpose: This routine will build the Junction of type Surge Tank data string

        BuildJctTypeScenarioDataSurgeTank = ""
        Dim ParentJctName As String
        Dim ParentNullFound As Integer
        Dim ScenarioJctName As String
        Dim ScenarioNullFound As Integer
        Dim wrkJctTypeDataSource As datasourceEnum
        Dim SubtypeDataFields As Integer
        Dim wrkScenarioNumFields As Integer

        If ActionType <> 3 Then
            SubtypeDataFields = 2401 'initially set the number of fields to minimum
            ' A negative scenario count whose magnitude equals the parent count is replaced by the
            ' parent count. For example, -3 against a parent count of 3 gives 3, while -3 against
            ' 4 stays -3.
            If NumScenarioPipes < 0 And Math.Abs(NumScenarioPipes) = NumParentPipes Then
                wrkScenarioNumFields = NumParentPipes
            Else
                wrkScenarioNumFields = NumScenarioPipes

            End If
            ' The variable-length group is read from both strings and appended before the fixed
            ' fields because it sits first in the surge tank data.
            CompareVariableDataString(ActionType, 1, SubtypeDataFields, 3, BuildJctTypeScenarioDataSurgeTank, wrkScenarioNumFields, IPos, ScenarioString, NumParentPipes, ParentPos, ParentString, SepType, JctTypeDataSource, ScenarioName, 0, False, -999)
        End If

        For I = 2 To 29


            GetStringData(ScenarioString, IPos, SepType, ScenarioJctName, ScenarioNullFound, True)
            GetStringData(ParentString, ParentPos, SepType, ParentJctName, ParentNullFound, True)


            CompareDataString(ActionType, BuildJctTypeScenarioDataSurgeTank, ScenarioJctName, ParentJctName, wrkJctTypeDataSource, JctTypeDataSource, ScenarioNullFound, ParentNullFound, 0)

        Next I

        SubtypeDataFields = 30

        ' Field 30 is a raw data block handled by ScenarioMgr.BuildRawDataScenarioData. That
        ' method advances both positions itself and returns the text to append.
        Dim buildstr As String = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, wrkJctTypeDataSource, JctTypeDataSource, ScenarioName)

        BuildJctTypeScenarioDataSurgeTank &= buildstr

        For I = 31 To 33


            GetStringData(ScenarioString, IPos, SepType, ScenarioJctName, ScenarioNullFound, True)
            GetStringData(ParentString, ParentPos, SepType, ParentJctName, ParentNullFound, True)


            CompareDataString(ActionType, BuildJctTypeScenarioDataSurgeTank, ScenarioJctName, ParentJctName, wrkJctTypeDataSource, JctTypeDataSource, ScenarioNullFound, ParentNullFound, 0)

        Next I

        ' Fields 34 to 54 continue the plain pairwise reads directly after fields 31 to 33.
        For I = 34 To 54

            GetStringData(ScenarioString, IPos, SepType, ScenarioJctName, ScenarioNullFound, True)
            GetStringData(ParentString, ParentPos, SepType, ParentJctName, ParentNullFound, True)


            CompareDataString(ActionType, BuildJctTypeScenarioDataSurgeTank, ScenarioJctName, ParentJctName, wrkJctTypeDataSource, JctTypeDataSource, ScenarioNullFound, ParentNullFound, 0)

        Next I

        SubtypeDataFields = 55
        ' Fields 55 and 56 are two consecutive raw data blocks, each read and appended with a
        ' separate call.
        buildstr = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, wrkJctTypeDataSource, JctTypeDataSource, ScenarioName)
        BuildJctTypeScenarioDataSurgeTank &= buildstr

        SubtypeDataFields = 56
        buildstr = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, wrkJctTypeDataSource, JctTypeDataSource, ScenarioName)
        BuildJctTypeScenarioDataSurgeTank &= buildstr

        ' The last five plain fields end the surge tank data, leaving both positions just past
        ' them.
        For I = 57 To 61

            GetStringData(ScenarioString, IPos, SepType, ScenarioJctName, ScenarioNullFound, True)
            GetStringData(ParentString, ParentPos, SepType, ParentJctName, ParentNullFound, True)


            CompareDataString(ActionType, BuildJctTypeScenarioDataSurgeTank, ScenarioJctName, ParentJctName, wrkJctTypeDataSource, JctTypeDataSource, ScenarioNullFound, ParentNullFound, 0)

        Next I

    End Function

    ''' <summary>
    ''' Reads four fields pairwise, following the same compare-and-append pattern as the other
    ''' fixed-layout builders.
    ''' </summary>
    Private Function BuildJctTypeScenarioDataLiquidAccumulator(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef NumScenarioPipes As Integer, ByRef ParentPos As Integer, ByRef ParentString As String, ByRef NumParentPipes As Integer, ByRef SepType As Integer, ByRef JctTypeDataSource As datasourceEnum, Optional ByRef ScenarioName As String = "", Optional ByRef ScenarioAppNum As Integer = -1, Optional ByRef ScenarioDataVer As Integer = 0, Optional ByRef ParentAppNum As Integer = 0, Optional ByRef ParentDataVer As Integer = 0) As String
        If EXE_Mode Then On Error Resume Next
        'Purpose: This routine will build the Junction of type Liquid Accumulator data string

        BuildJctTypeScenarioDataLiquidAccumulator = ""
        Dim ParentJctName As String
        Dim ParentNullFound As Integer
        Dim ScenarioJctName As String
        Dim ScenarioNullFound As Integer
        Dim wrkJctTypeDataSource As datasourceEnum

        For I = 1 To 4

            GetStringData(ScenarioString, IPos, SepType, ScenarioJctName, ScenarioNullFound, True)
            GetStringData(ParentString, ParentPos, SepType, ParentJctName, ParentNullFound, True)

            CompareDataString(ActionType, BuildJctTypeScenarioDataLiquidAccumulator, ScenarioJctName, ParentJctName, wrkJctTypeDataSource, JctTypeDataSource, ScenarioNullFound, ParentNullFound, 0)

        Next I

    End Function
    ''' <summary>
    ''' Reads 27 fields pairwise, using the same compare-and-append pattern.
    ''' </summary>
    Private Function BuildJctTypeScenarioDataGasAccumulator(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef NumScenarioPipes As Integer, ByRef ParentPos As Integer, ByRef ParentString As String, ByRef NumParentPipes As Integer, ByRef SepType As Integer, ByRef JctTypeDataSource As datasourceEnum, Optional ByRef ScenarioName As String = "", Optional ByRef ScenarioAppNum As Integer = -1, Optional ByRef ScenarioDataVer As Integer = 0, Optional ByRef ParentAppNum As Integer = 0, Optional ByRef ParentDataVer As Integer = 0) As String
        If EXE_Mode Then On Error Resume Next
        'Purpose: This routine will build the Junction of type Gas Accumulator data string

        BuildJctTypeScenarioDataGasAccumulator = ""
        Dim ParentJctName As String
        Dim ParentNullFound As Integer
        Dim ScenarioJctName As String
        Dim ScenarioNullFound As Integer
        Dim wrkJctTypeDataSource As datasourceEnum

        For I = 1 To 27

            GetStringData(ScenarioString, IPos, SepType, ScenarioJctName, ScenarioNullFound, True)
            GetStringData(ParentString, ParentPos, SepType, ParentJctName, ParentNullFound, True)

            CompareDataString(ActionType, BuildJctTypeScenarioDataGasAccumulator, ScenarioJctName, ParentJctName, wrkJctTypeDataSource, JctTypeDataSource, ScenarioNullFound, ParentNullFound, 0)

        Next I

    End Function

    ''' <summary>
    ''' Called for junction type 5. Reads seven fields pairwise, the same count that
    ''' ParseJctTypeDataAreaChange reads for area change data.
    ''' </summary>
    Private Function BuildJctTypeScenarioDataAreaChange(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef NumScenarioPipes As Integer, ByRef ParentPos As Integer, ByRef ParentString As String, ByRef NumParentPipes As Integer, ByRef SepType As Integer, ByRef JctTypeDataSource As datasourceEnum, Optional ByRef ScenarioName As String = "", Optional ByRef ScenarioAppNum As Integer = -1, Optional ByRef ScenarioDataVer As Integer = 0, Optional ByRef ParentAppNum As Integer = 0, Optional ByRef ParentDataVer As Integer = 0) As String
        If EXE_Mode Then On Error Resume Next
        'Purpose: This routine will build the Junction of type Area Change data string

        BuildJctTypeScenarioDataAreaChange = ""
        Dim ParentJctName As String
        Dim ParentNullFound As Integer
        Dim ScenarioJctName As String
        Dim ScenarioNullFound As Integer
        Dim wrkJctTypeDataSource As datasourceEnum

        For I = 1 To 7

            GetStringData(ScenarioString, IPos, SepType, ScenarioJctName, ScenarioNullFound, True)
            GetStringData(ParentString, ParentPos, SepType, ParentJctName, ParentNullFound, True)

            CompareDataString(ActionType, BuildJctTypeScenarioDataAreaChange, ScenarioJctName, ParentJctName, wrkJctTypeDataSource, JctTypeDataSource, ScenarioNullFound, ParentNullFound, 0)

        Next I

    End Function
#End Region


    ''' <summary>
    ''' Fills LocalJctObj.JAreaChange from seven consecutive fields of DataString in a fixed order:
    ''' type, transition, angle, user loss value, base area type, base area value and base area
    ''' units. Each reader advances IPos, so the caller's position ends just after the last field.
    ''' </summary>
    Private Sub ParseJctTypeDataAreaChange(ByRef LocalJctObj As JunctionCommon, ByRef DataString As String, ByRef IPos As Integer, ByRef SepType As Integer, ByRef CustomJctDataOnly As Boolean, ByRef DataStringVersion As Integer, ByRef ErrFlag As Integer)
        If EXE_Mode Then On Error Resume Next
        'purpose: Parse the area change question data

        Dim wrkVariable1 As Integer
        Dim wrkVariable2 As Single
        Dim wrkString As String

        With LocalJctObj.JAreaChange
            ' The load flag stays raised while the properties are assigned and is cleared once all
            ' seven reads are done.
            .SetLoadFlagForObj(True)

            ' Integer and single fields reuse one scratch variable each. The read order is the
            ' field order in DataString, so moving a line shifts every later value.
            GetIntegerData(DataString, IPos, SepType, wrkVariable1, ErrFlag)
            .ACType = wrkVariable1

            GetIntegerData(DataString, IPos, SepType, wrkVariable1, ErrFlag)
            .Transition = wrkVariable1

            GetSingleData(DataString, IPos, SepType, wrkVariable2, ErrFlag)
            .Angle = wrkVariable2

            GetSingleData(DataString, IPos, SepType, wrkVariable2, ErrFlag)
            .LossValueUser = wrkVariable2

            GetIntegerData(DataString, IPos, SepType, wrkVariable1, ErrFlag)
            .BaseAreaType = wrkVariable1

            GetSingleData(DataString, IPos, SepType, wrkVariable2, ErrFlag)
            .BaseAreaValue = wrkVariable2


            ' The units are read as text, unlike the numeric fields before them.
            GetStringData(DataString, IPos, SepType, wrkString, ErrFlag, True)
            .BaseAreaUnits = wrkString

        End With
        ' The flag is cleared only after the last read, so it covers the whole load, including
        ' reads that continue past an error in EXE_Mode.
        LocalJctObj.JAreaChange.SetLoadFlagForObj(False)

    End Sub

    Private Sub ParseJctTypeDataLiqAccumulator(ByRef LocalJctObj As JunctionCommon, ByRef DataString As String, ByRef IPos As Integer, ByRef SepType As Integer, ByRef CustomJctDataOnly As Boolean, ByRef DataStringVersion As Integer, ByRef ErrFlag As Integer)
    End Sub

End Module
