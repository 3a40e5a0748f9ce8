' Converts a control-valve junction's delimited record into scenario output and into a junction
' object. The builder walks the scenario and parent records side by side, field by field, in a
' fixed 47-position layout. Plain values go through CompareDataString, and embedded data sets go
' through ScenarioMgr.BuildRawDataScenarioData. The parser reads the same layout into
' JControlValve, so both routines must change together whenever a field is added or moved.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Partial Module ImpulseImport


#Region "Junction Specific Functions"

	''' <summary>
	''' Positions 1–9, 11–31 and 35–47 are scalar fields and positions 10 and 32–34 are data sets,
	''' matching the parser's read order. For example, position 10 is OpenPctInfo and 32–34 are
	''' TransientData(0) to (2). IPos and ParentPos are shared cursors that every read advances.
	''' </summary>
	Private Function BuildJctTypeScenarioDataControlValve(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef NumScenarioPipes As Integer, ByRef ParentPos As Integer, ByRef ParentString As String, ByRef NumParentPipes As Integer, ByRef SepType As Integer, ByRef JctTypeDataSource As datasourceEnum, Optional ByRef ScenarioName As String = "", Optional ByRef ScenarioAppNum As Integer = -1, Optional ByRef ScenarioDataVer As Integer = 0, Optional ByRef ParentAppNum As Integer = 0, Optional ByRef ParentDataVer As Integer = 0) As String
		' In EXE_Mode a failing read does not stop the build; execution continues with the next
		' field using whatever values the variables already hold.
		If EXE_Mode Then On Error Resume Next

		' Accumulates the result. Each comparison and each data-set block contributes to it in
		' field order.
		Dim OutputString As String = ""
        Dim RawDataString, ParentRawDataString As String
        Dim RawDataLen, ParentLen As Integer
		Dim FirstDataSource As datasourceEnum
		Dim NextDataLine As Integer
        Dim i As Integer

		' Compare the Action Type, if it is a datasource change, get the actual data instead of returning the code.
		For i = 1 To 9
			' Scenario and parent must each be read once per field; skipping one read would
			' misalign every later comparison.
			ModelFileRead_Mod.GetStringData(ScenarioString, IPos, SepType, RawDataString, RawDataLen, True)
			ModelFileRead_Mod.GetStringData(ParentString, ParentPos, SepType, ParentRawDataString, ParentLen, True)
			Call CompareDataString(ActionType, OutputString, RawDataString, ParentRawDataString, FirstDataSource, JctTypeDataSource, RawDataLen, ParentLen, 0)
		Next

        ' Marks the data-set position after fields 1–9, so the next scalar loop resumes at 11.
        NextDataLine = 10

		' Position 10 holds the open-percent data set. It is passed to the data-set builder
		' instead of being read as a single token.
		RawDataString = ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, FirstDataSource, JctTypeDataSource, ScenarioName)

		OutputString = OutputString & RawDataString

		For i = NextDataLine + 1 To 31
			ModelFileRead_Mod.GetStringData(ScenarioString, IPos, SepType, RawDataString, RawDataLen, True)
			ModelFileRead_Mod.GetStringData(ParentString, ParentPos, SepType, ParentRawDataString, ParentLen, True)
			Call CompareDataString(ActionType, OutputString, RawDataString, ParentRawDataString, FirstDataSource, JctTypeDataSource, RawDataLen, ParentLen, 0)
		Next

		' Positions 32, 33 and 34 are the three transient data sets. After the third, NextDataLine
		' is 34, so the final loop covers fields 35 to 47.
		NextDataLine = 32
		RawDataString = ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, FirstDataSource, JctTypeDataSource, ScenarioName)
		OutputString = OutputString & RawDataString
		NextDataLine = NextDataLine + 1
		RawDataString = ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, FirstDataSource, JctTypeDataSource, ScenarioName)
		OutputString = OutputString & RawDataString
		NextDataLine = NextDataLine + 1
		RawDataString = ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, FirstDataSource, JctTypeDataSource, ScenarioName)
		OutputString = OutputString & RawDataString

		For i = NextDataLine + 1 To 47
			ModelFileRead_Mod.GetStringData(ScenarioString, IPos, SepType, RawDataString, RawDataLen, True)
			ModelFileRead_Mod.GetStringData(ParentString, ParentPos, SepType, ParentRawDataString, ParentLen, True)
			Call CompareDataString(ActionType, OutputString, RawDataString, ParentRawDataString, FirstDataSource, JctTypeDataSource, RawDataLen, ParentLen, 0)
		Next

		BuildJctTypeScenarioDataControlValve = OutputString
	End Function
	
	''' <summary>
	''' Reads one control-valve record starting at IPos into LocalJctObj.JControlValve, leaving IPos
	''' after the last field. Read errors are reported through ErrFlag. CustomJctDataOnly and
	''' DataStringVersion are not used by this body.
	''' </summary>
	Private Sub ParseJctTypeDataControlValve(ByRef LocalJctObj As JunctionCommon, ByRef DataString As String, ByRef IPos As Integer, ByRef SepType As Integer, ByRef CustomJctDataOnly As Boolean, ByRef DataStringVersion As Integer, ByRef ErrFlag As Integer)
		If EXE_Mode Then On Error Resume Next

        Dim ScratchInt As Integer
        Dim ScratchSingle As Single
        Dim ScratchString As String
        Dim ScratchLogical As Boolean
		Dim ScratchRawData As RawDataSet
		Dim EventNum As Integer
        Dim j As Integer

		With LocalJctObj.JControlValve

            ' Each Get call reads the next token into a scratch variable, which is then copied to
            ' the property. The order of these calls is the record layout.
            Call GetIntegerData(DataString, IPos, SepType, [ScratchInt], ErrFlag)
            .ValveType = ScratchInt
            Call GetIntegerData(DataString, IPos, SepType, [ScratchInt], ErrFlag)
            .ControlType = ScratchInt
            Call GetIntegerData(DataString, IPos, SepType, [ScratchInt], ErrFlag)
            .Stagnation = ScratchInt
            Call GetSingleData(DataString, IPos, SepType, [ScratchSingle], ErrFlag)
            .ControlValue = ScratchSingle
            Call GetStringData(DataString, IPos, SepType, ScratchString, ErrFlag, True)
            .ControlUnits = ScratchString
            Call GetIntegerData(DataString, IPos, SepType, [ScratchInt], ErrFlag)
            .ClosedType = ScratchInt
            Call GetIntegerData(DataString, IPos, SepType, [ScratchInt], ErrFlag)
            .ValveState = ScratchInt
            Call GetIntegerData(DataString, IPos, SepType, [ScratchInt], ErrFlag)
            .LossType = ScratchInt
            Call GetSingleData(DataString, IPos, SepType, [ScratchSingle], ErrFlag)
            .FullOpenLoss = ScratchSingle
            ' The existing open-percent table is cleared before parsing so the parsed set replaces
            ' it rather than merging with it.
            Call .ClearAllOpenPctData(False)
            Call .OpenPctInfo.ParseDataSetData(DataString, IPos, True)
            Call GetIntegerData(DataString, IPos, SepType, [ScratchInt], ErrFlag)
            .PctDependentValuesFailure = ScratchInt
            Call GetIntegerData(DataString, IPos, SepType, [ScratchInt], ErrFlag)
            .PctDependentValues = ScratchInt
            Call GetIntegerData(DataString, IPos, SepType, [ScratchInt], ErrFlag)
            .TransientSpecialCondition = ScratchInt
            Call GetIntegerData(DataString, IPos, SepType, [ScratchInt], ErrFlag)
            ' Any nonzero stored value becomes True.
            .RepeatTransient(0) = CBool(ScratchInt)
            Call GetIntegerData(DataString, IPos, SepType, [ScratchInt], ErrFlag)
            .AbsoluteTime = ScratchInt
			' Two event definitions follow, each made of eight consecutive fields (16 in total).
			' Together they fill positions 16–31.
			For EventNum = 0 To 1
                Call GetIntegerData(DataString, IPos, SepType, [ScratchInt], ErrFlag)
                ' Stored parameter codes 20 and 21 are rewritten to 26 and 27 before assignment;
                ' all other codes pass through unchanged.
                If ScratchInt = 20 Then
                    ScratchInt = 26
                ElseIf ScratchInt = 21 Then 
					ScratchInt = 27
				End If
                .EventParameter(EventNum) = ScratchInt
                Call GetIntegerData(DataString, IPos, SepType, [ScratchInt], ErrFlag)
                .EventOperator(EventNum) = ScratchInt
                Call GetSingleData(DataString, IPos, SepType, [ScratchSingle], ErrFlag)
                .EventValue(EventNum) = ScratchSingle
                Call GetStringData(DataString, IPos, SepType, ScratchString, ErrFlag, True)
                .EventValueUnits(EventNum) = ScratchString
                Call GetIntegerData(DataString, IPos, SepType, [ScratchInt], ErrFlag)
                .EventFirstLocation(EventNum) = ScratchInt
                Call GetIntegerData(DataString, IPos, SepType, [ScratchInt], ErrFlag)
                .EventFirstObject(EventNum) = ScratchInt
                Call GetIntegerData(DataString, IPos, SepType, [ScratchInt], ErrFlag)
                .EventSecondLocation(EventNum) = ScratchInt
                Call GetIntegerData(DataString, IPos, SepType, [ScratchInt], ErrFlag)
                .EventSecondObject(EventNum) = ScratchInt
            Next
            ' Each of the three transient data sets is cleared and then parsed in index order.
            ' This consumes positions 32–34.
            Call .ClearAllTransientData(0, False)
            Call .TransientData(0).ParseDataSetData(DataString, IPos, True)
            Call .ClearAllTransientData(1, False)
            Call .TransientData(1).ParseDataSetData(DataString, IPos, True)
            Call .ClearAllTransientData(2, False)
            Call .TransientData(2).ParseDataSetData(DataString, IPos, True)
            ' These three values are read only to advance IPos past positions 35–37; their
            ' contents are discarded.
            Call GetIntegerData(DataString, IPos, SepType, [ScratchInt], ErrFlag)
            Call GetSingleData(DataString, IPos, SepType, [ScratchSingle], ErrFlag)
            Call GetStringData(DataString, IPos, SepType, ScratchString, ErrFlag, True)
            Call GetBooleanData(DataString, IPos, SepType, [ScratchLogical], ErrFlag)
            .AlwaysControl = ScratchLogical
            Call GetBooleanData(DataString, IPos, SepType, [ScratchLogical], ErrFlag)
            .UseDefaultFailureAction = ScratchLogical
            Call GetIntegerData(DataString, IPos, SepType, [ScratchInt], ErrFlag)
            .FailureActionInlet = ScratchInt
            Call GetIntegerData(DataString, IPos, SepType, [ScratchInt], ErrFlag)
            .FailureActionOutlet = ScratchInt
            Call GetIntegerData(DataString, IPos, SepType, [ScratchInt], ErrFlag)
            ' The raw integer is cast to cvoverrideFunctionEnum without a range check.
            .OverrideFunction = CType([ScratchInt], cvoverrideFunctionEnum)
            Call GetIntegerData(DataString, IPos, SepType, [ScratchInt], ErrFlag)
            .OverrideType = ScratchInt
            Call GetIntegerData(DataString, IPos, SepType, [ScratchInt], ErrFlag)
            .OverrideStagnation = ScratchInt
            Call GetSingleData(DataString, IPos, SepType, [ScratchSingle], ErrFlag)
            .OverrideValue = ScratchSingle
            Call GetStringData(DataString, IPos, SepType, ScratchString, ErrFlag, True)
            .OverrideUnits = ScratchString
            Call GetIntegerData(DataString, IPos, SepType, [ScratchInt], ErrFlag)
            .OverrideAtSteady = ScratchInt

            If .ClosedType > -2 Then
            End If

            ' A loss type of 0 with a zero full-open loss is stored as -1. A nonzero loss or any
            ' other type is kept as read.
            If ((.LossType = 0) And (.FullOpenLoss = 0)) Then .LossType = -1

            ' Erase first Y group for Control Valve Override curve.
			If UseControlValveOverrides And .TransientData(0).NumYGroups = 1 Then
				' The single-group curve is copied aside first, because clearing TransientData(0)
				' would otherwise lose its points.
				ScratchRawData = New RawDataSet
				Call ScratchRawData.CopyMeFrom(.TransientData(0))
				Call .TransientData(0).ClearAllXYData()
				Call .TransientData(0).ResetNumYGroups(2)
                ' Each original point is re-added with its X and its group-1 Y. For example, a
                ' three-point curve yields three AddXYData calls in point order.
                For j = 1 To ScratchRawData.NumDataPoints
                    Call .TransientData(0).AddXYData(ScratchRawData.XValue(j), ScratchRawData.YValue(j, 1), 1, 0, False)
                Next
                ' Units are restored from the saved copy because ClearAllXYData and
                ' ResetNumYGroups run before the points are re-added.
                .TransientData(0).XUnits = ScratchRawData.XUnits
                .TransientData(0).YUnits(1) = ScratchRawData.YUnits(1)
                .TransientData(0).YUnits(2) = ScratchRawData.YUnits(2)
                ScratchRawData = Nothing
			End If
		End With
	End Sub
	
#End Region
End Module
