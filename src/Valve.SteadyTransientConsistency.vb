' Checks a valve's transient tables against its steady-state inputs before a transient run,
' gathering each problem as a one-line message. SteadyTransientConsistent first picks the steady
' loss and area values, labels and units to compare, based on LossType and on whether the loss
' comes from the open-percentage table. It then reads the first point, the value interpolated at
' the start time and the last point of both transient tables, Me(0) and Me(1). These are checked
' against the steady values, a Closed special condition or 100% for relative transients, along
' with range, unit and repeat rules. Any findings are joined into a bulleted report in
' ErrorMessage and the function returns False.
Option Strict Off
Option Explicit On

Imports ARROW.GlobalDeclarations
Imports Arrow.Utilities
Imports System.Text.Json.Serialization

Partial Friend Class Valve
	Inherits JunctionCommon

	''' <summary>
	''' Steady value compared with the initial transient area column when LossType is 0 or 7,
	''' reported under the "xT" label with no units.
	''' </summary>
	Private mvarXTUser As Single 'local copy


	''' <summary>
	''' ParentObj.SpecialCondition = 1 is handled as Closed, going by the messages below. With
	''' ReturnIssuesOnly set, the header and the closing question are left out, so only the bulleted
	''' issues are returned.
	''' </summary>
	Public Function SteadyTransientConsistent(ByRef ParentObj As JunctionCommon, ByRef ErrorMessage As String, Optional ByVal ReturnIssuesOnly As Boolean = False) As Boolean

		'***************************************************************************************************
		'Purpose:
		'   This function checks the consistency between the steady and the
		'   transient data.
		'Entry Conditions:
		'   ParentObj is Valve's parent object (either JPSide or JPJunction)
		'Exit Conditions:
		'   Function returns false if there are inconsistencies and returns an informative
		'   message in ErrorMessage
		'***************************************************************************************************
		Dim WarningMessage As List(Of String)
		Dim TransientExitDataAvailable As Boolean
		Dim CheckSteadyData As Boolean
		Dim RelativeToSteady As Boolean
		Dim CheckAreaData As Boolean
		Dim SteadyLossValue As Single
		Dim SteadyLossUnits As String
		Dim TransientLossLabel As String
		Dim SteadyAreaValue As Single
		Dim SteadyAreaUnitsLabel As String
		Dim AreaType As String
		Dim TransientLossUnitsLabel As String
		Dim TransientAreaUnitsLabel As String
		Dim SpecialCValue As Double
		Dim CheckSpecialCondition As Boolean
		Dim InitTime As Single
		Dim TimeUnits As String
		Dim NotExtrapolatedMessage As String
		Dim Begtime As Single
		Dim Area1MaxValue As Single
		Dim Area1MinValue As Single
		Dim Area2MaxValue As Single
		Dim Area2MinValue As Single
		Dim StLossValue1 As Single
		Dim TransientLossValue As Single
		Dim FrLossValue1 As Single
		Dim StAreaValue1 As Single
		Dim TransientAreaValue As Single
		Dim FrAreaValue1 As Single
		Dim StLossValue2 As Single
		Dim TransientLossValue2 As Single
		Dim FrLossValue2 As Single
		Dim StAreaValue2 As Single
		Dim TransientAreaValue2 As Single
		Dim FrAreaValue2 As Single
		' Tolerance factor passed to every NearRealNumbers comparison here, so near-equal floating
		' values pass while the exact checks against 0, 100 and SpecialCValue do not use it.
		Const TransientControlFactor As Double = 0.999

		' initiate error message list
		WarningMessage = New List(Of String)

		' Both early returns happen before ErrorMessage is cleared, so in these cases the caller's
		' existing text is left as it was.
		If Not ShowTransientFeatures() Then Return True
		If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then Return True

		ErrorMessage = ""
		' Only the first table's point count decides whether any checks run; the second table is
		' read below without its own count test.
		TransientExitDataAvailable = Me(0).NumDataPoints > 0
		CheckSteadyData = False

		'only check the transient against the steady and special condition data if transient data has been entered
		If TransientSpecialCondition = 0 AndAlso TransientExitDataAvailable Then
			' PctDependentValues = 1 means the transient values are percentages of the steady
			' values, so the starting point must be 100%.
			RelativeToSteady = PctDependentValues = 1

			' Area checks are left off when the transient is open-percent driven (mode 2) or the
			' parent is Closed. This uses non-short-circuit And, so every part is evaluated.
			If (GetAppNumber() = 20 OrElse (GetAppNumber() = 6 AndAlso XTSEnabled)) And Not PctDependentValues = 2 And Not ParentObj.SpecialCondition = 1 Then CheckAreaData = True

			'get reported values for loss coeff data
			Select Case LossType
				Case 0 'Cv
					' With the table option, the steady "loss" starts as the open percentage; it
					' is converted to a coefficient further down when the mode is 0 or 1.
					If CvKvFromTable = 1 Then
						SteadyLossValue = PctOpen
						SteadyLossUnits = "%"
						TransientLossLabel = "open percentage"
					Else
						SteadyLossValue = mvarUserLossValue
						SteadyLossUnits = ""
						TransientLossLabel = "Cv"
					End If
					' For Cv and Kv, the steady area is the stored xT value, which has no units,
					' so both area unit labels are empty.
					SteadyAreaValue = mvarXTUser
					SteadyAreaUnitsLabel = ""
					AreaType = "xT"
					TransientLossUnitsLabel = SteadyLossUnits
					TransientAreaUnitsLabel = SteadyAreaUnitsLabel
					SpecialCValue = 0

				Case 7 'Kv
					' Same selection as the Cv case, with Kv labels.
					If CvKvFromTable = 1 Then
						SteadyLossValue = PctOpen
						SteadyLossUnits = "%"
						TransientLossLabel = "open percentage"
					Else
						SteadyLossValue = mvarUserLossValue
						SteadyLossUnits = ""
						TransientLossLabel = "Kv"
					End If
					SteadyAreaValue = mvarXTUser
					SteadyAreaUnitsLabel = ""
					AreaType = "xT"
					TransientLossUnitsLabel = SteadyLossUnits
					TransientAreaUnitsLabel = SteadyAreaUnitsLabel
					SpecialCValue = 0

				Case 1 'K Factor
					SteadyLossValue = mvarUserLossValue
					SteadyLossUnits = ""
					TransientLossLabel = "K Factor"
					' For K Factor, the steady area carries RestrictedAreaUnits while the
					' transient area units come from the table's second Y column, so the area
					' units check near the end can report a mismatch.
					SteadyAreaValue = RestrictedArea
					SteadyAreaUnitsLabel = RestrictedAreaUnits
					AreaType = "CdA Sonic"
					TransientLossUnitsLabel = SteadyLossUnits
					TransientAreaUnitsLabel = Me(0).YUnits(2)
					' Closed value that the first loss point must equal exactly; the Cv and Kv
					' cases use 0 instead.
					SpecialCValue = -1

			End Select

			' AbsoluteTime values 2 and 3 enable the range and repeat checks on the second
			' transient table.
			CheckSpecialCondition = AbsoluteTime = 2 Or AbsoluteTime = 3
			TimeUnits = ComponentData.ParameterData.PreferredUnits(24)

			If AbsoluteTime = 0 Then
				' Simulation start is converted from seconds to the preferred time units; for
				' example, a 2 s start becomes 2 times the factor returned for those units.
				InitTime = ComponentData.TransientControl.StartTimeSeconds * Convert_From_seconds(TimeUnits)
			Else
				InitTime = 0.0#
			End If

			Begtime = Me(0).XValue(1)
			' When the first tabulated time is not near InitTime, the interpolated initial values
			' are extrapolated, and this note is added to the messages that report those initial
			' values. Otherwise the note stays Nothing, which VB concatenates as empty text.
			If Not NearRealNumbers(Begtime, InitTime, TransientControlFactor) Then
				NotExtrapolatedMessage = " Note: Initial value was determined by extrapolation to " & InitTime.ToString() & " " & TimeUnits
				If AbsoluteTime = 0 Then
					NotExtrapolatedMessage = NotExtrapolatedMessage & " (Simulation Start Time)."
				Else
					NotExtrapolatedMessage = NotExtrapolatedMessage & "."
				End If
			End If

			'first transient
			Area1MaxValue = Me(0).GetMaxYValue(1)
			' Y column 1 holds the loss (or open percent) and column 2 the area; the column 1
			' ranges are only checked in mode 2.
			Area1MinValue = Me(0).GetMinYValue(1)
			'second transient
			Area2MaxValue = Me(1).GetMaxYValue(1)
			Area2MinValue = Me(1).GetMinYValue(1)

			' Each table yields its first point (St), its value interpolated at InitTime and its
			' last point (Fr). The St and Fr values feed the repeat checks and the Closed check,
			' and the interpolated values feed the steady comparisons.
			StLossValue1 = Me(0).YValue(1, 1)
			TransientLossValue = Me(0).GetInterpolatedValue(InitTime, 1, True, False, 0)
			FrLossValue1 = Me(0).YValue(Me(0).NumDataPoints, 1)

			StAreaValue1 = Me(0).YValue(1, 2)
			TransientAreaValue = Me(0).GetInterpolatedValue(InitTime, 2, True, False, 0)
			FrAreaValue1 = Me(0).YValue(Me(0).NumDataPoints, 2)

			StLossValue2 = Me(1).YValue(1, 1)
			TransientLossValue2 = Me(1).GetInterpolatedValue(InitTime, 1, True, False, 0)
			FrLossValue2 = Me(1).YValue(Me(1).NumDataPoints, 1)

			StAreaValue2 = Me(1).YValue(1, 2)
			TransientAreaValue2 = Me(1).GetInterpolatedValue(InitTime, 2, True, False, 0)
			FrAreaValue2 = Me(1).YValue(Me(1).NumDataPoints, 2)

			If PctDependentValues = 0 Or PctDependentValues = 1 Then

				'Now get open percent data if we are using it
				If CvKvFromTable = 1 Then
					' The steady open percentage is looked up in OpenPctInfo to give the steady
					' coefficient; for example, PctOpen 50 becomes the table's coefficient at 50%.
					' The labels switch to Cv or Kv so the units comparison below matches.
					SteadyLossValue = OpenPctInfo.GetInterpolatedValue(SteadyLossValue, 1, True, False, 0)
					If LossType = 0 Then
						TransientLossUnitsLabel = "Cv"
						SteadyLossUnits = "Cv"
						TransientLossLabel = "Cv"
					Else
						TransientLossUnitsLabel = "Kv"
						SteadyLossUnits = "Kv"
						TransientLossLabel = "Kv"
					End If
				End If

			ElseIf PctDependentValues = 2 Then

				'check that initial transient value matches the special condition open pct
				If Not CvKvFromTable = 1 Then
					' The area value must be derived before the next line, because that line
					' overwrites TransientLossValue, the open percentage both conversions read.
					If GetAppNumber() = 6 Or GetAppNumber() = 20 Then TransientAreaValue = GetCVFromOpenPercent(TransientLossValue, True)

					TransientLossValue = GetCVFromOpenPercent(TransientLossValue, False)
					If ParentObj.SpecialCondition = 1 And Not PctDependentValues = 2 Then TransientLossLabel = "open percentage"
				End If

				' In mode 2 column 1 holds open percentages, so values outside 0 to 100 are
				' reported.
				If Area1MaxValue > 100 Then WarningMessage.Add("The maximum open percentage value in a transient is 100%, but a value of " & Area1MaxValue.ToString() & "% was detected.")
				If Area1MinValue < 0 Then WarningMessage.Add("The minimum open percentage value in a transient is 0%, but a value of " & Area1MinValue.ToString() & "% was detected.")
				If CheckSpecialCondition Then
					If Area2MaxValue > 100 Then WarningMessage.Add("The maximum open percentage value in a transient is 100%, but a value of " & Area2MaxValue.ToString() & "% was detected in the second transient.")
					If Area2MinValue < 0 Then WarningMessage.Add("The minimum open percentage value in a transient is 0%, but a value of " & Area2MinValue.ToString() & "% was detected in the second transient.")
				End If

			End If

			If ParentObj.SpecialCondition = 1 Then
				If RelativeToSteady Then
					' Relative-to-steady with Closed is rejected on its own, and none of the other
					' Closed checks run in that case.
					WarningMessage.Add("The transient is specified as Relative to Steady-State, and the special condition is set to Closed. This combination is not meaningful and is not allowed.")
				Else
					' Exact match on the raw first point, not the interpolated one: a K Factor
					' table must start at -1 and a Cv or Kv table at 0.
					If Not StLossValue1 = SpecialCValue Then
						WarningMessage.Add("The special condition is set to Closed, but the initial transient " & If(PctDependentValues = 2, "open percent", TransientLossLabel) & " (" & FormatStandard(StLossValue1, True) & If(PctDependentValues = 2, "%", "") & ") is not the closed value (" & SpecialCValue.ToString() & If(PctDependentValues = 2, "%", "") & ")." & NotExtrapolatedMessage)
					End If
					'also make sure that, based on the initial transient open percentage, the initial Cv/ Kv = 0
					If CvKvFromTable <> 1 AndAlso PctDependentValues = 2 Then
						' In mode 2, the coefficient derived from the starting open percentage
						' must be exactly zero for a Closed valve.
						If TransientLossValue <> 0 Then
							WarningMessage.Add("The special condition is set to Closed, but based on the initial transient Open Percentage, the initial transient " & TransientLossLabel & " is " & FormatStandard(TransientLossValue, True) & ", when it should be 0.")
						End If
					End If

					'check for various zero value possibilities in special condition
					If CheckAreaData AndAlso (AreaType = "xT" Or (AreaType = "CdA Sonic" AndAlso RestrictedArea > 0)) AndAlso TransientAreaValue <= 0.0 Then
						WarningMessage.Add("Transient " & AreaType & " data has not been entered or has an invalid initial point (<=0).")
					End If

					' Area comparisons run only when the initial area exceeds the value from
					' GetSpecialOutputFlags(0, True); lower values skip them.
					If TransientAreaValue > GetSpecialOutputFlags(0, True) Then
						If CheckAreaData AndAlso Not NearRealNumbers(TransientAreaValue, SteadyAreaValue, TransientControlFactor) Then
							' With no steady area, the message asks for an empty column or a
							' steady value, and CheckSteadyData stops the later units message that
							' would repeat the problem.
							If SteadyAreaValue = 0 Then
								WarningMessage.Add("No steady " & AreaType & " value exists. The transient " & AreaType & " column must be empty, or a steady value must be entered.")
								CheckSteadyData = True
							Else
								WarningMessage.Add("The initial transient " & AreaType & " (" & FormatStandard(TransientAreaValue, True) &
											   If(TransientAreaUnitsLabel = "", "", " " & TransientAreaUnitsLabel) &
											   ") must equal the steady " & AreaType & " (" & FormatStandard(SteadyAreaValue, True) & If(SteadyAreaUnitsLabel = "", "", " " & SteadyAreaUnitsLabel) & ")." & NotExtrapolatedMessage)
							End If
						End If
					End If
				End If
			Else
				' Same initial-area rule as in the Closed branch.
				If CheckAreaData AndAlso (AreaType = "xT" Or (AreaType = "CdA Sonic" AndAlso RestrictedArea > 0)) AndAlso TransientAreaValue <= 0.0 Then
					WarningMessage.Add("Transient " & AreaType & " data has not been entered or has an invalid initial point (<=0).")
				End If
				If RelativeToSteady Then
					'starting value should be 100% if relative to steady state
					If TransientLossValue <> 100 Then WarningMessage.Add("The transient is specified as Relative to Steady-State, so the initial transient " & TransientLossLabel & " (" & FormatStandard(TransientLossValue, True) & "%) must equal 100%." & NotExtrapolatedMessage)
					If TransientAreaValue > GetSpecialOutputFlags(0, True) Then
						If CheckAreaData AndAlso TransientAreaValue <> 100.0 Then
							WarningMessage.Add("The transient is specified as Relative to Steady-State, so the initial transient " & AreaType & " (" & FormatStandard(TransientAreaValue, True) & "%) must equal 100%." & NotExtrapolatedMessage)
						End If
					End If
				Else
					' An absolute transient must start near the steady loss; in mode 2 without the
					' table, the message shows the coefficient derived from the open percentage.
					If Not NearRealNumbers(TransientLossValue, SteadyLossValue, TransientControlFactor) Then
						If PctDependentValues = 2 AndAlso Not CvKvFromTable = 1 Then
							WarningMessage.Add("Based on initial transient Open Percent data, the initial transient " & TransientLossLabel & " is " & FormatStandard(TransientLossValue, True) & ", which does not match the steady " & TransientLossLabel & " (" & FormatStandard(SteadyLossValue, True) & ").")
						Else
							WarningMessage.Add("The initial transient " & TransientLossLabel & " (" & FormatStandard(TransientLossValue, True) &
											   If(TransientLossUnitsLabel = "", "", " " & TransientLossUnitsLabel) &
											   ") must equal the steady " & TransientLossLabel & " (" & FormatStandard(SteadyLossValue, True) & If(SteadyLossUnits = "", "", " " & SteadyLossUnits) & ")." & NotExtrapolatedMessage)
						End If
					End If
					' Same threshold and steady-area rules as in the Closed branch.
					If TransientAreaValue > GetSpecialOutputFlags(0, True) Then
						If CheckAreaData AndAlso Not NearRealNumbers(TransientAreaValue, SteadyAreaValue, TransientControlFactor) Then
							If SteadyAreaValue = 0 Then
								WarningMessage.Add("No steady " & AreaType & " value exists. The transient " & AreaType & " column must be empty, or a steady value must be entered.")
								CheckSteadyData = True
							Else
								WarningMessage.Add("The initial transient " & AreaType & " (" & FormatStandard(TransientAreaValue, True) &
												 If(TransientAreaUnitsLabel = "", "", " " & TransientAreaUnitsLabel) &
												 ") must equal the steady " & AreaType & " (" & FormatStandard(SteadyAreaValue, True) & If(SteadyAreaUnitsLabel = "", "", " " & SteadyAreaUnitsLabel) & ")." & NotExtrapolatedMessage)
							End If
						End If
					End If
					'if the area # or xT depends on percent open, the implied value must match the steady value
					If (GetAppNumber() = 6 Or GetAppNumber() = 20) AndAlso PctDependentValues = 2 AndAlso ValveSource <> valveSourceEnum.valveSourceCharacteristic AndAlso Not NearRealNumbers(TransientAreaValue, SteadyAreaValue, TransientControlFactor) Then
						WarningMessage.Add("Based on initial transient Open Percent data, the initial transient " & AreaType & " is " & FormatStandard(TransientAreaValue, True) & ", which does not match the steady " & AreaType & " (" & FormatStandard(SteadyAreaValue, True) & ").")
					End If
				End If
			End If

			' Units are compared only for absolute transients, because relative values are
			' percentages.
			If Not RelativeToSteady AndAlso SteadyLossUnits <> TransientLossUnitsLabel Then WarningMessage.Add("The transient " & TransientLossLabel & " units (" & TransientLossUnitsLabel & ") are not the same as the steady " & TransientLossLabel & " units (" & SteadyLossUnits & ").")

			If TransientAreaValue > GetSpecialOutputFlags(0, True) Then
				If Not RelativeToSteady Then
					' Skipped when CheckSteadyData is set, since the missing steady area has
					' already been reported.
					If CheckAreaData AndAlso SteadyAreaUnitsLabel <> TransientAreaUnitsLabel AndAlso Not CheckSteadyData Then WarningMessage.Add("The transient " & AreaType & " units (" & TransientAreaUnitsLabel & ") are not the same as the steady " & AreaType & " units (" & SteadyAreaUnitsLabel & ").")
				End If
			End If

			' A repeating transient must end where it starts, within tolerance; for example, a
			' loss running from 5 to 5.2 is reported.
			If RepeatTransient(0) Then
				'the first value must equal the final value
				If Not NearRealNumbers(StLossValue1, FrLossValue1, TransientControlFactor) Then
					WarningMessage.Add("The first transient is set to repeat. The first " & TransientLossLabel & " value (" & FormatStandard(StLossValue1, True) & " " & TransientLossUnitsLabel & ") must equal the final " & TransientLossLabel & " value (" & FormatStandard(FrLossValue1, True) & " " & TransientLossUnitsLabel & ").")
				End If
				If CheckAreaData AndAlso Not NearRealNumbers(StAreaValue1, FrAreaValue1, TransientControlFactor) Then
					WarningMessage.Add("The first transient is set to repeat. The first " & AreaType & " value (" & FormatStandard(StAreaValue1, True) & " " & TransientAreaUnitsLabel & ") must equal the final " & AreaType & " value (" & FormatStandard(FrAreaValue1, True) & " " & TransientAreaUnitsLabel & ").")
				End If
			End If
			' The second table's repeat rule applies only when CheckSpecialCondition is set, and
			' its area part also needs a first area point above the threshold.
			If CheckSpecialCondition AndAlso RepeatTransient(1) Then
				'the first value must equal the final value
				If Not NearRealNumbers(StLossValue2, FrLossValue2, TransientControlFactor) Then
					WarningMessage.Add("The second transient is set to repeat. The first " & TransientLossLabel & " value (" & FormatStandard(StLossValue2, True) & " " & TransientLossUnitsLabel & ") must equal the final " & TransientLossLabel & " value (" & FormatStandard(FrLossValue2, True) & " " & TransientLossUnitsLabel & ").")
				End If
				If StAreaValue2 > GetSpecialOutputFlags(0, True) Then
					If CheckAreaData AndAlso Not NearRealNumbers(StAreaValue2, FrAreaValue2, TransientControlFactor) Then
						WarningMessage.Add("The second transient is set to repeat. The first " & AreaType & " value (" & FormatStandard(StAreaValue2, True) & " " & TransientAreaUnitsLabel & ") must equal the final " & AreaType & " value (" & FormatStandard(FrAreaValue2, True) & " " & TransientAreaUnitsLabel & ").")
					End If
				End If
			End If
		End If

		' With no issues, ErrorMessage stays empty because it was cleared before the checks.
		If WarningMessage.Count = 0 Then
			Return True
		End If

		'the message is structured so that each issue can be up to one line long
		If Not ReturnIssuesOnly Then
			ErrorMessage = "Transient input has one or more inconsistencies:" & vbNewLine
		End If

		' A blank line separates the header, or the start of the text, from the issue list.
		ErrorMessage = ErrorMessage & vbNewLine

		For Each warning As String In WarningMessage
			' Chr(149) is the bullet character in the Windows-1252 code page, and each issue goes
			' on its own line.
			ErrorMessage = ErrorMessage & Chr(149) & " " & warning & vbNewLine
		Next

		If Not ReturnIssuesOnly Then
			' The full form ends with a question to the user, so the caller has complete text to
			' show.
			ErrorMessage = ErrorMessage & vbNewLine & "The transient cannot run until these problems are addressed." & vbNewLine &
																	"Would you like to return to the property window?"
		End If

		Return False
	End Function

End Class
