Imports C1.Win.C1FlexGrid.Classic

''' <summary>
''' Shared numeric helpers. Data arrays here are mostly read from index 1, with index 0 unused.
''' Polynomial constant arrays are 0-based in ascending powers, so index k multiplies x^k. Routines
''' that differ say so.
''' </summary>
Module CommonNumbers

	''' <summary>Returns true if a variant or string has all numbers.</summary>
	''' <param name="InString">Numeric variant or string.</param>
	''' <returns>Boolean value.</returns>
	''' <remarks></remarks>
	Friend Function RENVEVIAIsNumeric(ByRef InString As String) As Boolean
		Dim DoubleParsedValue As Double

		' Parses with current-culture rules; an empty string or Nothing gives False.
		Return Double.TryParse(InString, DoubleParsedValue)
	End Function

	''' <summary>Returns vertical redundency check value.</summary>
	''' <param name="InputString_Renamed"></param>
	''' <returns></returns>
	''' <remarks>CRC(Vertical Redundancy Check)</remarks>
	Friend Function GetCRCValue(ByRef InputString_Renamed As String) As Integer
		Dim CRCValue As Integer
		Dim Checksummer As Checksum_Cls
		Dim ByteArray() As Byte
		Dim Indexer, DataLength As Integer

		Checksummer = New Checksum_Cls
		DataLength = InputString_Renamed.Length
		ReDim ByteArray(DataLength - 1)

		For Indexer = 0 To DataLength - 1
			'put the data into a byte array

			ByteArray(Indexer) = CommonStrings.AFTtoAsc(InputString_Renamed.Substring(Indexer, 1))
		Next

		CRCValue = Checksummer.CRC32(ByteArray, DataLength - 1, 0)
		Checksummer = Nothing
		Return CRCValue
	End Function

	''' <summary>Changes the value of a string.</summary>
	''' <param name="ChangeCode">Enumeration type.</param>
	''' <param name="NewStringParam">String to change the existing string by.</param>
	''' <param name="ExistingString">String to be changed.</param>
	''' <param name="ErrorFlag">Enumeration type.</param>
	''' <remarks></remarks>
	Friend Sub ChangeStringValue(ByRef ChangeCode As ComponentData.ChangeCodeEnum, ByRef NewStringParam As String, ByRef ExistingString As String, ByRef ErrorFlag As ComponentData.ChangeObjErrorEnum)

		' The handler is installed only when EXE_Mode is set; otherwise exceptions go to the
		' caller.
		If EXE_Mode Then
			On Error GoTo ErrHandler
		End If

		' ErrorFlag is reset first, so it is set only when the code is unsupported, and in that
		' case the string is left unchanged.
		ErrorFlag = ComponentData.ChangeObjErrorEnum.chngerrNone
		Select Case ChangeCode
			Case ComponentData.ChangeCodeEnum.chngSetStringTo
				ExistingString = NewStringParam
			Case ComponentData.ChangeCodeEnum.chngAddString
				ExistingString = ExistingString & NewStringParam
			Case ComponentData.ChangeCodeEnum.chngDeleteString
				ExistingString = CommonStrings.StripCharacter(ExistingString, NewStringParam)
			Case Else 'this covers chngDecreaseByPct, chngIncreaseByPct, and chngSetEqualTo and other Invalid constants
				ErrorFlag = ComponentData.ChangeObjErrorEnum.chngerrChangeTypeInvalid
		End Select
		Exit Sub
ErrHandler:
		WriteLog()
		RENVEVIAMsgBox("Procedure: ChangeStringValue" & vbCrLf & MsgString_ERROR & vbCrLf)
	End Sub

	''' <summary>Returns the text of a worksheet cell.</summary>
	''' <param name="XLSheet"></param>
	''' <param name="iRow"></param>
	''' <param name="iCol"></param>
	''' <remarks></remarks>
	Friend Function GetCellTextFromWorksheet(ByRef XLSheet As Microsoft.Office.Interop.Excel.Worksheet, ByRef iRow As Integer, ByRef iCol As Integer) As String
		Try
			' .Text is the cell's displayed text, so it follows the cell's number format. Any
			' exception, such as a bad row or column, gives an empty string.
			GetCellTextFromWorksheet = XLSheet.Cells(iRow, iCol).Text.ToString()
		Catch ex As Exception
			GetCellTextFromWorksheet = ""
		End Try

	End Function

	Friend Function GetLocInIntegerArray(ByRef LocalArray() As GlobalDeclarations.optobjCostTypeEnum, ByRef NumElements As Integer, ByRef ValueToFind As Integer) As Integer
		If EXE_Mode Then
			On Error GoTo ErrHandler
		End If

		Dim LocalIndexer As Integer
		' Searches indexes 1..NumElements and returns -1 when the value is absent, so index 0 is
		' never reported.
		GetLocInIntegerArray = -1
		For LocalIndexer = 1 To NumElements
			If LocalArray(LocalIndexer) = ValueToFind Then
				GetLocInIntegerArray = LocalIndexer
				Exit Function
			End If
		Next
		Exit Function
ErrHandler:
		WriteLog()
		RENVEVIAMsgBox("GetLocInIntegerArray: " & MsgString_ERROR & vbCrLf)
	End Function

	''' <summary>Determines if an integer is even.</summary>
	''' <param name="vdata">Integer value.</param>
	''' <returns>Boolean value.</returns>
	''' <remarks></remarks>
	Friend Function IsEvenNumber(ByRef vdata As Integer) As Boolean
		Dim INT2 As Integer

		' Integer division truncates toward zero, so negative input works: -3 \ 2 = -1 and 2*(-1)
		' is not -3, so -3 is odd.
		INT2 = vdata \ 2
		If (2 * INT2 = vdata) Then
			IsEvenNumber = True
		Else
			IsEvenNumber = False
		End If

	End Function

	''' <summary></summary>
	''' <param name="LocalArray"></param>
	''' <param name="StartingIndex"></param>
	''' <param name="EndingIndex"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Friend Function NonZeroElementsExist(ByRef LocalArray() As Single, Optional ByRef StartingIndex As Integer = 1, Optional ByRef EndingIndex As Integer = -1) As Boolean
		Dim Indexer, NumElements As Integer

		NonZeroElementsExist = False
		Indexer = StartingIndex
		' A negative EndingIndex, the default, means scan to the upper bound. The default start of
		' 1 skips element 0.
		If EndingIndex < 0 Then
			NumElements = UBound(LocalArray)
		Else
			NumElements = EndingIndex
		End If

		For Indexer = StartingIndex To NumElements
			If LocalArray(Indexer) <> 0 Then
				NonZeroElementsExist = True
				Exit For
			End If
		Next Indexer
	End Function

	''' <summary>Returns the square root of a number.</summary>
	''' <param name="Value1">Numeric variant.</param>
	''' <returns>Double variant.</returns>
	''' <remarks></remarks>
	Friend Function Sqrt(ByRef Value1 As Object) As Double
		' Zero and negative input return 0 rather than NaN. Value1 is late-bound, so the
		' comparison and the power follow VB's Object rules.
		If Value1 > 0 Then
			Sqrt = Value1 ^ (0.5)
		Else
			Sqrt = 0
		End If
	End Function
	'Sqrt(double) is named SqrtDbl to avoid ambiguity for the compiler
	''' <summary>Returns the square root of a number.</summary>
	''' <param name="Value1">Numeric value.</param>
	''' <returns>Double variable.</returns>
	''' <remarks></remarks>
	Friend Function SqrtDbl(ByRef Value1 As Double) As Double
		If Value1 > 0 Then
			SqrtDbl = Value1 ^ (0.5)
		Else
			SqrtDbl = 0
		End If
	End Function

	''' <summary></summary>
	''' <param name="ChangeCode"></param>
	''' <param name="NewSingleParam"></param>
	''' <param name="ExistingSingle"></param>
	''' <param name="ErrorFlag"></param>
	''' <remarks></remarks>
	Friend Sub ChangeSingleValue(ByRef ChangeCode As ComponentData.ChangeCodeEnum, ByRef NewSingleParam As Single, ByRef ExistingSingle As Single, ByRef ErrorFlag As ComponentData.ChangeObjErrorEnum)

		If EXE_Mode Then
			On Error GoTo ErrHandler
		End If

		ErrorFlag = ComponentData.ChangeObjErrorEnum.chngerrNone
		Select Case ChangeCode
			Case ComponentData.ChangeCodeEnum.chngSetEqualTo
				ExistingSingle = NewSingleParam
			Case ComponentData.ChangeCodeEnum.chngAddValue
				ExistingSingle = ExistingSingle + NewSingleParam
			Case ComponentData.ChangeCodeEnum.chngAddValuePct
				' Percent change. Example: 50 with NewSingleParam 10 becomes 50*1.1 = 55.
				ExistingSingle = ExistingSingle * (1 + NewSingleParam / 100.0#)
			Case Else
				ErrorFlag = ComponentData.ChangeObjErrorEnum.chngerrChangeTypeInvalid
		End Select
		Exit Sub
ErrHandler:
		WriteLog()
		RENVEVIAMsgBox("ChangeSingleValue: " & MsgString_ERROR & vbCrLf)
	End Sub
	Friend Sub ChangeIntegerValue(ByRef ChangeCode As ComponentData.ChangeCodeEnum, ByRef NewIntParam As Integer, ByRef ExistingInteger As Integer, ByRef ErrorFlag As ComponentData.ChangeObjErrorEnum)

		If EXE_Mode Then
			On Error GoTo ErrHandler
		End If

		ErrorFlag = ComponentData.ChangeObjErrorEnum.chngerrNone
		Select Case ChangeCode
			Case ComponentData.ChangeCodeEnum.chngSetIntegerTo
				ExistingInteger = NewIntParam
			Case ComponentData.ChangeCodeEnum.chngAddIntegerValue
				ExistingInteger = ExistingInteger + NewIntParam
			Case Else
				ErrorFlag = ComponentData.ChangeObjErrorEnum.chngerrChangeTypeInvalid
		End Select
		Exit Sub

ErrHandler:
		WriteLog()
		RENVEVIAMsgBox("ChangeIntegerValue: " & MsgString_ERROR & vbCrLf)
	End Sub
	Friend Function Interpolate_Quadratic(ByVal X As Double, ByVal X1 As Double, ByVal X2 As Double, ByVal X3 As Double, ByVal Y1 As Double, ByVal Y2 As Double, ByVal Y3 As Double) As Double
		'finds Y given X is on a curve with X1, Y1, X2,Y2, X3, Y3 this should be called after the values are already sorted with X1 < X2 < X3

		Dim X_Points(3) As Single
		Dim Y_Points(3) As Single
		Dim Coefficients(2) As Single
		' An X equal to one of the nodes returns that node's Y exactly, skipping the
		' Single-precision fit. X1..X3 must be distinct, and three points are fitted exactly by
		' the quadratic.
		If (X = X1) Then
			Interpolate_Quadratic = Y1
		ElseIf X = X2 Then
			Interpolate_Quadratic = Y2
		ElseIf X = X3 Then
			Interpolate_Quadratic = Y3
		Else
			' Index 0 stays unused because PolyCurveFit reads points from index 1.
			X_Points(1) = X1
			X_Points(2) = X2
			X_Points(3) = X3

			Y_Points(1) = Y1
			Y_Points(2) = Y2
			Y_Points(3) = Y3

			Call PolyCurveFit(X_Points, Y_Points, 3, 2, Coefficients)
			Interpolate_Quadratic = Coefficients(0) + Coefficients(1) * X + Coefficients(2) * Math.Pow(X, 2)
		End If
	End Function
	Friend Function Avg_D(ByRef Var1 As Double, ByRef Var2 As Double) As Double
		Avg_D = 0.5 * (Var1 + Var2)
	End Function

	Friend Function ATAN2(ByRef Var1 As Double, ByRef Var2 As Double) As Double

		Dim Arctangent As Double

		' Var1 is the y component and Var2 the x component. The result matches Math.Atan2(Var1,
		' Var2) to within the rounded pi constants, including pi for a zero Var1 with a negative
		' Var2; (0, 0) gives 0. Example: (1, -1) gives atan(-1) + pi = 3pi/4.
		If (Var1 = 0 And Var2 = 0) Then
			Arctangent = 0
		ElseIf Var1 = 0 Then
			Arctangent = 0
		ElseIf Var2 = 0 Then
			If Var1 > 0 Then
				Arctangent = 1.57079635
			Else
				Arctangent = -1.57079635
			End If
		Else
			Arctangent = Math.Atan(Var1 / Var2)
		End If

		If (Var1 < 0 And Var2 < 0) Then
			ATAN2 = Arctangent - 3.1415927
		ElseIf Var1 >= 0 And Var2 < 0 Then
			ATAN2 = Arctangent + 3.1415927
		Else
			ATAN2 = Arctangent
		End If

	End Function
	Friend Function Avg_S(ByRef Var1 As Single, ByRef Var2 As Single) As Single
		Avg_S = 0.5 * (Var1 + Var2)
	End Function

	''' <summary>Converts string value to a boolean value.</summary>
	''' <param name="InString">String passed in.</param>
	''' <returns>Boolean value.</returns>
	''' <remarks></remarks>
	Friend Function CBoolean(ByVal InString As String) As Boolean
		If EXE_Mode Then
			On Error GoTo ErrHandler
		End If

		Err.Clear()
		InString = If(String.IsNullOrEmpty(InString), "", InString.Trim)

		' A number is True unless it is zero, so '-1' written by CBooleanWrite reads back as True.
		' Other text is True unless it contains FALSE after ToUpperRENVEVIA, so 'No' or 'Off' also
		' read as True. Empty text or Nothing reads as False.
		If IsNumeric(InString) Then
			If Val(InString) = 0 Then
				CBoolean = False
			Else
				CBoolean = True
			End If
		Else 'handle text strings
			If Not String.IsNullOrEmpty(InString) Then
				If ToUpperAFT(InString).IndexOf("FALSE") >= 0 Then 'handle text
					CBoolean = False
				Else
					CBoolean = True
				End If
			Else 'is an empty field no False will be returned
				CBoolean = False
			End If
		End If

ProcExit:
		Exit Function
ErrHandler:
		WriteLog()
		'CBoolean failed on string length too long
		RENVEVIAMsgBox("CBoolean: " & MsgString_ERROR & vbCrLf)
	End Function

	''' <summary>Converts boolean value to string printable to file.</summary>
	''' <param name="MyData">Boolean variant passed in.</param>
	''' <returns>String variable.</returns>
	''' <remarks></remarks>
	Friend Function CBooleanWrite(ByVal MyData As Boolean) As String
		' -1 and 0 are VB's numeric True and False, and CBoolean reads both back correctly.
		If MyData Then
			CBooleanWrite = "-1"
		Else
			CBooleanWrite = "0"
		End If
	End Function

	''' <summary>Converts enumeration value to string printable to file.</summary>
	''' <param name="MyData">Enumeration value passed in.</param>
	''' <returns>String variable.</returns>
	''' <remarks></remarks>
	Friend Function CEnumWrite(ByVal MyData As Integer) As String
		CEnumWrite = MyData.ToString()
	End Function

	''' <summary></summary>
	''' <param name="MyData"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Friend Function CDecimalRead(ByVal MyData As String) As String
		' Files keep '.' as the decimal mark. This swaps in DecimalSymbol before culture-aware
		' parsing, and CDecimalWrite reverses the swap.
		CDecimalRead = MyData.Replace(".", DecimalSymbol)
	End Function

	Friend Function GetDecimalSymbol() As String
		' Read from the current culture on every call, so a change of culture on the thread is
		' picked up.
		Return System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator
	End Function
	Friend Function GetThousandSepSymbol() As String
		Return System.Globalization.NumberFormatInfo.CurrentInfo.NumberGroupSeparator
	End Function


	''' <summary></summary>
	''' <param name="MyData"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Friend Function CDecimalWrite(ByVal MyData As String) As String
		CDecimalWrite = MyData.Replace(DecimalSymbol, ".")
	End Function

	''' <summary>Converts string value to a double precision variable.</summary>
	''' <param name="InString"></param>
	''' <param name="SwitchDecimal">States whether the decimal symbol is switched to the "windows regional settings" version instead of internal "."</param>
	''' <param name="IgnoreStringAfterComma">Requests the insures that any entry of the form "xxx,yyy" be converted to "xxx".</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Friend Function CDouble(ByVal InString As String, Optional ByRef SwitchDecimal As Boolean = False, Optional ByRef IgnoreStringAfterComma As Boolean = False) As Double
		Dim DoubleParsedValue As Double = 0

		' The handler is only installed when EXE_Mode is set. Otherwise a conversion error
		' propagates to the caller; with the handler, 0 is returned after the log entry and
		' message.
		If EXE_Mode Then
			On Error GoTo ErrHandler
		End If

		Err.Clear()
		InString = If(String.IsNullOrEmpty(InString), "", InString.Trim)

		If SwitchDecimal Then InString = CDecimalRead(InString)
		If IgnoreStringAfterComma Then InString = CommonStrings.GetStringBeforeComma(InString)
		InString = CommonStrings.StripThousandSep(InString)

		If Not String.IsNullOrEmpty(InString) Then
			If IsNumeric(InString) Then
				' Text that passes IsNumeric converts with current-culture rules. Anything else
				' falls back to Val, which reads the leading number with '.' as the decimal mark
				' and ignores the rest: '12.5 m' gives 12.5 and 'abc' gives 0.
				DoubleParsedValue = InString
			Else
				DoubleParsedValue = Val(InString)
			End If
		Else
			DoubleParsedValue = 0.0
		End If

		If Err.Number > 0 Then
			DoubleParsedValue = 0.0
			'CDouble failed on string length too long
		End If

ProcExit:
		Return DoubleParsedValue
ErrHandler:
		WriteLog()
		RENVEVIAMsgBox("CDouble: " & MsgString_ERROR & vbCrLf)
	End Function

	''' <summary>Converts string value passed in to an integer."</summary>
	''' <param name="InString">String passed in.</param>
	''' <returns>Integer variable.</returns>
	''' <remarks></remarks>
	Friend Function CInteger(ByVal InString As String, Optional ByRef IgnoreStringAfterComma As Boolean = False) As Integer
		Dim INT1 As Integer

		If EXE_Mode Then
			On Error GoTo ErrHandler
		End If

		Err.Clear()
		InString = If(String.IsNullOrEmpty(InString), "", InString.Trim)

		If IgnoreStringAfterComma Then InString = CommonStrings.GetStringBeforeComma(InString)
		InString = CommonStrings.StripThousandSep(InString)

		If Not String.IsNullOrEmpty(InString) Then
			If IsNumeric(InString) Then
				' String-to-Integer conversion rounds halves to even, so '2.5' gives 2 and '3.5'
				' gives 4. A Val result is rounded the same way when assigned. A value outside the
				' Integer range raises an error.
				INT1 = InString
			Else
				INT1 = Val(InString)
			End If
		Else
			INT1 = 0
		End If

		If Err.Number > 0 Then
			INT1 = 0
			'CInteger failed on string length too long
		End If

		CInteger = INT1
ProcExit:
		Exit Function
ErrHandler:
		WriteLog()
		RENVEVIAMsgBox("CInteger: " & MsgString_ERROR & vbCrLf)
	End Function

	''' <summary>Converts string value passed in to a long integer.</summary>
	''' <param name="InString">String passed in.</param>
	''' <returns>Long integer variable.</returns>
	''' <remarks></remarks>
	Friend Function CLong(ByVal InString As String, Optional ByRef IgnoreStringAfterComma As Boolean = False) As Long
		Dim LONG1 As Long

		If EXE_Mode Then
			On Error GoTo ErrHandler
		End If

		Err.Clear()
		InString = If(String.IsNullOrEmpty(InString), "", InString.Trim)

		If IgnoreStringAfterComma Then InString = CommonStrings.GetStringBeforeComma(InString)
		InString = CommonStrings.StripThousandSep(InString)

		If Not String.IsNullOrEmpty(InString) Then
			If IsNumeric(InString) Then
				LONG1 = InString
			Else
				LONG1 = Val(InString)
			End If
		Else
			LONG1 = 0
		End If

		If Err.Number > 0 Then
			LONG1 = 0
			'CLong failed on string length too long"
		End If

		CLong = LONG1
ProcExit:
		Exit Function
ErrHandler:
		WriteLog()
		RENVEVIAMsgBox("CLong: " & MsgString_ERROR & vbCrLf)
	End Function

	''' <summary>Converts string value passed in to a single type number.</summary>
	''' <param name="InString">String passed in.</param>
	''' <returns>Single type variable.</returns>
	''' <remarks></remarks>
	Friend Function CSingle(ByVal InString As String, Optional ByRef SwitchDecimal As Boolean = False, Optional ByRef IgnoreStringAfterComma As Boolean = False) As Single
		Dim Single1 As Single

		If EXE_Mode Then
			On Error GoTo ErrHandler
		End If

		Err.Clear()
		InString = If(String.IsNullOrEmpty(InString), "", InString.Trim)

		If SwitchDecimal Then InString = CDecimalRead(InString)
		If IgnoreStringAfterComma Then
			InString = CommonStrings.GetStringBeforeComma(InString)
		End If
		InString = CommonStrings.StripThousandSep(InString)

		If Not String.IsNullOrEmpty(InString) Then
			If IsNumeric(InString) Then
				Single1 = InString
			Else
				Single1 = Val(InString)
			End If
		Else
			Single1 = 0
		End If

		If Err.Number > 0 Then
			Single1 = 0
			'CSingle failed on string length too long
		End If

		CSingle = Single1
ProcExit:
		Exit Function
ErrHandler:
		WriteLog()
		RENVEVIAMsgBox("CSingle: " & MsgString_ERROR & vbCrLf)
	End Function

	''' <summary>Returns factorial of an integer </summary>
	''' <param name="BaseValue">Integer type to find factorial for.</param>
	''' <returns>Findes factorial of an integer.</returns>
	''' <remarks></remarks>
	Friend Function Factorial(ByRef BaseValue As Integer) As Integer
		' Non-positive input returns 0, not 1. Factorial(1) is 1 because the loop does not run,
		' and Factorial(4) = 4*3*2 = 24. The Integer result overflows above 12.
		Dim Mult, NewValue As Integer

		If BaseValue <= 0 Then 'BaseValue = 0 happens when expanding around the zeroth point, not an error
			Factorial = 0
		Else
			Factorial = BaseValue
			For NewValue = BaseValue - 1 To 2 Step -1
				Mult = Factorial * NewValue
				Factorial = Mult
			Next
		End If
	End Function

	''' <summary></summary>
	''' <param name="LocalConstants"></param>
	''' <param name="CurveOrder"></param>
	''' <param name="Root"></param>
	''' <param name="XStart"></param>
	''' <param name="OnlyPositiveRoot"></param>
	''' <param name="OnlyNegativeRoot"></param>
	''' <param name="MultipleUseSmallestAbs"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Friend Function FindRoot(ByRef LocalConstants() As Single, ByRef CurveOrder As Integer, ByRef Root As Single, Optional ByRef XStart As Single = 0.0#, Optional ByRef OnlyPositiveRoot As Boolean = False, Optional ByRef OnlyNegativeRoot As Boolean = False, Optional ByRef MultipleUseSmallestAbs As Boolean = True, Optional ByRef Epsilon As Single = 0.00001) As rootEnum
		' Finds a real root of sum LocalConstants(k)*x^k for k = 0..CurveOrder. Orders 1 and 2 are
		' solved in closed form; order 3 and up use a damped Newton iteration from XStart. Root is
		' left unchanged when the result is rootNone, RootImaginary or RootError.
		Dim PolyFirstDerivative As Single
		Dim PolyValue As Single
		Dim k As Integer
		Dim ConstantD As Single
		Dim ConstantA As Single
		Dim ConstantB As Single
		Dim NewRoot1 As Double
		Dim NewRoot2 As Double
		Dim RootDelta As Single
		Dim Xn As Single
		Dim Xnp1 As Single
		Dim C As Single
		Dim MaxIterations As Integer

		' A root cannot be both only-positive and only-negative. That combination is rejected
		' before any work is done, and Root is not touched.
		If OnlyPositiveRoot And OnlyNegativeRoot Then
			FindRoot = rootEnum.RootError
			Exit Function
		End If

		Select Case CurveOrder
			Case 0
				FindRoot = rootEnum.rootNone
			Case 1
				If LocalConstants(1) = 0.0# Then
					FindRoot = rootEnum.rootNone
				Else
					' Example: constants {-6, 2} give Root 3.
					Root = -LocalConstants(0) / LocalConstants(1)
					If OnlyPositiveRoot And Root < 0.0# Then
						FindRoot = rootEnum.RootMultipleUnsatisfactory
					ElseIf OnlyNegativeRoot And Root > 0.0# Then
						FindRoot = rootEnum.RootMultipleUnsatisfactory
					Else
						FindRoot = rootEnum.RootUnique
					End If
				End If
			Case 2
				ConstantA = LocalConstants(2)
				ConstantB = LocalConstants(1)
				ConstantD = LocalConstants(0)
				' A negative discriminant means there are no real roots, and Root keeps its
				' previous value.
				If (ConstantB ^ 2 - 4 * ConstantA * ConstantD) < 0.0# Then
					FindRoot = rootEnum.RootImaginary
				ElseIf (ConstantB ^ 2 - 4 * ConstantA * ConstantD) = 0.0# Then
					If ConstantA = 0.0# Then
						Root = ConstantD
						FindRoot = rootEnum.RootUnique
					Else
						Root = -ConstantB / (2 * ConstantA)
						If OnlyPositiveRoot And Root < 0.0# Then
							FindRoot = rootEnum.RootMultipleUnsatisfactory
						ElseIf OnlyNegativeRoot And Root > 0.0# Then
							FindRoot = rootEnum.RootMultipleUnsatisfactory
						Else
							FindRoot = rootEnum.RootUnique
						End If
					End If
				Else
					If ConstantA = 0.0# Then
						If LocalConstants(1) = 0.0# Then
							FindRoot = rootEnum.rootNone
						Else
							Root = -LocalConstants(0) / LocalConstants(1)
							If OnlyPositiveRoot And Root < 0.0# Then
								FindRoot = rootEnum.RootMultipleUnsatisfactory
							ElseIf OnlyNegativeRoot And Root > 0.0# Then
								FindRoot = rootEnum.RootMultipleUnsatisfactory
							Else
								FindRoot = rootEnum.RootUnique
							End If
						End If
					Else
						' Two distinct real roots. Example: {6, -5, 1}, which is x^2 - 5x + 6,
						' gives NewRoot1 = 3 and NewRoot2 = 2.
						NewRoot1 = (-ConstantB + Math.Sqrt((ConstantB ^ 2 - 4 * ConstantA * ConstantD))) / (2 * ConstantA)
						NewRoot2 = (-ConstantB - Math.Sqrt((ConstantB ^ 2 - 4 * ConstantA * ConstantD))) / (2 * ConstantA)
						' always write roots to Root if both pos or both neg, looking for smallest to return
						' Issue was in old algorithm: Root was not being set consistently in all cases
						If OnlyNegativeRoot = OnlyPositiveRoot Then
							' Equal flags here can only mean neither flag is set, since both set
							' was rejected at the top. The root is then picked by absolute size
							' alone.
							FindRoot = rootEnum.RootMultiple
							If MultipleUseSmallestAbs Then
								If Math.Abs(NewRoot1) <= Math.Abs(NewRoot2) Then
									Root = NewRoot1
								Else
									Root = NewRoot2
								End If
							Else
								If Math.Abs(NewRoot1) >= Math.Abs(NewRoot2) Then
									Root = NewRoot1
								Else
									Root = NewRoot2
								End If
							End If
						ElseIf OnlyPositiveRoot And NewRoot1 < 0.0# And NewRoot2 < 0.0# Then
							' Both roots are on the wrong side. The call reports
							' RootMultipleUnsatisfactory but still writes the larger root so the
							' caller can inspect it.
							FindRoot = rootEnum.RootMultipleUnsatisfactory
							Root = Maximum(NewRoot1, NewRoot2)
						ElseIf OnlyNegativeRoot And NewRoot1 > 0.0# And NewRoot2 > 0.0# Then
							FindRoot = rootEnum.RootMultipleUnsatisfactory
							Root = Maximum(NewRoot1, NewRoot2)
						ElseIf OnlyPositiveRoot And NewRoot1 >= 0.0# And NewRoot2 >= 0.0# Then
							FindRoot = rootEnum.RootMultiple
							' Minimum passes over an argument at or below GetSpecialOutputFlags(0,
							' False) and returns the other one, so that flag value also affects
							' this choice.
							If MultipleUseSmallestAbs Then Root = Minimum(NewRoot1, NewRoot2) Else Root = Maximum(NewRoot1, NewRoot2)
						ElseIf OnlyNegativeRoot And NewRoot1 <= 0.0# And NewRoot2 <= 0.0# Then
							FindRoot = rootEnum.RootMultiple
							' For non-positive roots the larger one is nearer zero. Maximum
							' therefore gives the smallest absolute value here and Minimum the
							' largest.
							If MultipleUseSmallestAbs Then Root = Maximum(NewRoot1, NewRoot2) Else Root = Minimum(NewRoot1, NewRoot2)
						ElseIf OnlyPositiveRoot And NewRoot1 >= 0.0# Then
							' Mixed signs: exactly one root satisfies the requested sign, and it
							' is returned as unique.
							FindRoot = rootEnum.RootUnique
							Root = NewRoot1
						ElseIf OnlyPositiveRoot And NewRoot2 >= 0.0# Then
							FindRoot = rootEnum.RootUnique
							Root = NewRoot2
						ElseIf OnlyNegativeRoot And NewRoot1 <= 0.0# Then
							FindRoot = rootEnum.RootUnique
							Root = NewRoot1
						ElseIf OnlyNegativeRoot And NewRoot2 <= 0.0# Then
							FindRoot = rootEnum.RootUnique
							Root = NewRoot2
						ElseIf NewRoot2 >= 0.0# Then
							FindRoot = rootEnum.RootUnique
							Root = NewRoot2
						Else
							WriteLog()
							FindRoot = rootEnum.RootError
						End If
					End If
				End If
			Case Is >= 3
				' Order 3 and up: each Newton step is scaled by C = 0.05, so only 5% of the full
				' step is taken. Convergence is slow, which is why up to 10000 iterations are
				' allowed.
				MaxIterations = 10000
				C = 0.05F
				k = 0
				RootDelta = 1.0F
				Xn = XStart
				' Because the steps are damped, a relative step below Epsilon corresponds to a
				' full Newton step below 20*Epsilon relative to Xn.
				Do Until RootDelta < Epsilon Or k > MaxIterations
					k = k + 1
					PolyValue = GetPolyValue(Xn, LocalConstants, CurveOrder)
					PolyFirstDerivative = GetPolyFirstDerivative(Xn, LocalConstants, CurveOrder)
					Xnp1 = Xn
					' A zero slope is replaced by 1e-11 so the division still runs; the step that
					' follows is then very large.
					If PolyFirstDerivative = 0.0# Then PolyFirstDerivative = 0.00000000001
					Xn = Xn - (C * PolyValue / PolyFirstDerivative)
					' The change is measured relative to Xn away from zero, and as an absolute
					' change at exactly zero.
					If Xn <> 0.0# Then
						RootDelta = System.Math.Abs((Xn - Xnp1) / Xn)
					Else
						RootDelta = System.Math.Abs(Xn - Xnp1)
					End If
				Loop

				' Reaching the iteration cap returns RootError without writing Root.
				If k > MaxIterations Then
					FindRoot = rootEnum.RootError
				ElseIf OnlyPositiveRoot And Xn < 0.0# Then
					Root = Xn
					FindRoot = rootEnum.RootMultipleUnsatisfactory
				ElseIf OnlyNegativeRoot And Xn > 0.0# Then
					Root = Xn
					FindRoot = rootEnum.RootMultipleUnsatisfactory
				Else
					Root = Xn
					' An iterated root is reported as RootMultiple because higher orders can have
					' others. FindAnotherRoot treats any result >= RootMultiple as found.
					FindRoot = rootEnum.RootMultiple
				End If
		End Select
	End Function

	''' <summary>Returns second derivaitve of a single curve polynomial.</summary>
	''' <param name="XVal">X value to evaluate derivative at.</param>
	''' <param name="LocalConstant">Array of polynomial constants.</param>
	''' <param name="CurveOrder">Order of the polynomial.</param>
	''' <returns>Single type value.</returns>
	''' <remarks></remarks>
	Friend Function GetPolySecondDerivative(ByRef XVal As Single, ByRef LocalConstant() As Single, ByRef CurveOrder As Integer) As Single
		Dim Indexer As Integer
		Dim CurveSum As Double = Nothing

		CurveSum = CurveSum
		For Indexer = 2 To CurveOrder
			CurveSum = CurveSum + (Indexer * (Indexer - 1) * LocalConstant(Indexer) * Math.Pow(XVal, Indexer - 2))
		Next

		GetPolySecondDerivative = CurveSum
	End Function

	''' <summary>Returns second derivative of a curve polynomial.</summary>
	''' <param name="XVal">X value to evaluate polynomial.</param>
	''' <param name="LocalConstant">Array of polynomial constants.</param>
	''' <param name="CurveOrder">Order of the curve</param>
	''' <returns>Double type value.</returns>
	''' <remarks></remarks>
	Friend Function GetPolySecondDerivativeD(ByRef XVal As Double, ByRef LocalConstant() As Double, ByRef CurveOrder As Integer) As Double
		Dim Indexer As Integer
		Dim CurveSum As Double = Nothing

		CurveSum = CurveSum
		For Indexer = 2 To CurveOrder
			CurveSum = CurveSum + (Indexer * (Indexer - 1) * LocalConstant(Indexer) * Math.Pow(XVal, Indexer - 2))
		Next

		GetPolySecondDerivativeD = CurveSum
	End Function

	''' <summary>Returns first derivative of a single curve polynomial.</summary>
	''' <param name="XVal">"X" value to evaluate derivative at.</param>
	''' <param name="LocalConstant">Array of Polynomial constants.</param>
	''' <param name="CurveOrder">Order of the polynomial.</param>
	''' <returns>Single type value.</returns>
	''' <remarks></remarks>
	Friend Function GetPolyFirstDerivative(ByRef XVal As Single, ByRef LocalConstant() As Single, ByRef CurveOrder As Integer) As Single
		' This is the derivative sum k*c(k)*x^(k-1) for k = 1..CurveOrder. Example: {1, 2, 3} at x
		' = 2 gives 2 + 12 = 14.
		Dim Indexer As Integer
		Dim CurveSum As Double = Nothing

		CurveSum = CurveSum
		For Indexer = 1 To CurveOrder
			CurveSum = CurveSum + (Indexer * LocalConstant(Indexer) * Math.Pow(XVal, (Indexer - 1)))
		Next

		GetPolyFirstDerivative = CurveSum
	End Function

	''' <summary>Returns first derivative of a curve polynomial.</summary>
	''' <param name="XVal">X value to evaluate polynomial.</param>
	''' <param name="LocalConstant">Array of polynomial constants.</param>
	''' <param name="CurveOrder">Order of the curve</param>
	''' <returns>Double type value.</returns>
	''' <remarks></remarks>
	Friend Function GetPolyFirstDerivativeD(ByRef XVal As Double, ByRef LocalConstant() As Double, ByRef CurveOrder As Integer) As Double
		Dim Indexer As Integer
		Dim CurveSum As Double = Nothing

		CurveSum = CurveSum
		For Indexer = 1 To CurveOrder
			CurveSum = CurveSum + (Indexer * LocalConstant(Indexer) * Math.Pow(XVal, (Indexer - 1)))
		Next

		GetPolyFirstDerivativeD = CurveSum
	End Function

	''' <summary></summary>
	''' <param name="EfficiencyConstant"></param>
	''' <param name="NumEffConstants"></param>
	''' <param name="MaxFlow"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Friend Function FindPolyEfficiencyCurveMax(ByVal EfficiencyConstant() As Single, ByVal NumEffConstants As Integer, ByVal MaxFlow As Single) As Single
		' Returns the flow in 0..MaxFlow at which the efficiency polynomial sum
		' EfficiencyConstant(k)*Q^k peaks. For quadratic, cubic and quartic curves the interior
		' stationary points come from the derivative; in every other case an end of the range is
		' returned. EfficiencyConstant must have indexes 0..NumEffConstants.
		Dim MaxEffPos As Single
		Dim Coefficients(2) As Single
		Dim A3 As Single
		Dim A1 As Single
		Dim V As Single
		Dim V1 As Single
		Dim A As Single
		Dim B As Single
		Dim c As Single
		Dim D As Single
		Dim k As Single
		Dim NumEff As Integer
		Dim y As Single
		Dim X As Integer

		' NumEff becomes one more than the index of the highest nonzero coefficient, that is, the
		' count of constants actually in use. Example: {0.1, 0.8, -0.4, 0, 0} gives NumEff 3, a
		' parabola. When every coefficient is zero it stays 0 and the end-point choice is
		' returned.
		NumEff = 0

		'find the last non zero high order coefficient
		For X = NumEffConstants To 0 Step -1
			If EfficiencyConstant(X) <> 0.0# Then
				NumEff = X + 1
				Exit For
			End If
		Next X

		y = 0.0F
		'evaluate polynomial at current maximum effeciency point
		For X = 0 To NumEff - 1
			y = y + (EfficiencyConstant(X) * System.Math.Pow(MaxFlow, X))
		Next
		' The starting answer is an end point. It is MaxFlow when the efficiency there is at least
		' the zero-flow efficiency EfficiencyConstant(0); otherwise it is 0.001, just above zero.
		' An interior candidate below replaces it only when it scores higher.
		If y >= EfficiencyConstant(0) Then
			MaxEffPos = MaxFlow
		Else
			MaxEffPos = 0.001F
		End If

		Select Case NumEff
			' With fewer than three constants the curve is a line or a constant, which peaks at an
			' end of the range, so the end-point choice stands.
			Case Is < 3

			Case 3 'parabolic curve
				' The vertex of the parabola is at -c1/(2*c2). A vertex outside 0..MaxFlow returns
				' the end-point choice at once. Example: {0, 4, -1} has its vertex at 2, where the
				' efficiency is 4.
				A1 = -EfficiencyConstant(1) / (2 * EfficiencyConstant(2))
				If A1 < 0 Then
					FindPolyEfficiencyCurveMax = MaxEffPos
					Exit Function
				ElseIf A1 > MaxFlow Then
					FindPolyEfficiencyCurveMax = MaxEffPos
					Exit Function
				End If
				' Only a negative c2 makes the vertex a maximum. Its value k is then compared with
				' the end-point value y, and the larger of the two wins.
				k = EfficiencyConstant(2)
				'reverse sign of polynomial constants
				'This makes it a minimum rather than a maximum
				If k < 0 Then  'C2 < 0
					k = (EfficiencyConstant(2) * System.Math.Pow(A1, 2.0F)) + (EfficiencyConstant(1) * A1) + EfficiencyConstant(0)
					y = (EfficiencyConstant(2) * System.Math.Pow(MaxEffPos, 2.0F)) + (EfficiencyConstant(1) * MaxEffPos) + EfficiencyConstant(0)
					If k > y Then
						MaxEffPos = A1
						FindPolyEfficiencyCurveMax = MaxEffPos
						Exit Function
					End If
				End If

			Case 4
				' Four constants make a cubic curve. Its stationary points solve 3*c3*Q^2 + 2*c2*Q
				' + c1 = 0, so A, B and c are the coefficients of that quadratic and V is its
				' discriminant.
				A = (3.0F * EfficiencyConstant(3))
				B = (2.0F * EfficiencyConstant(2))
				c = (EfficiencyConstant(1))
				V = B ^ 2 - (4.0F * A * c)

				' When V is negative there is no stationary point and Coefficients keeps its
				' zeros. Coefficients has three slots and only two are filled here, so Q = 0 is
				' also tried as a candidate; it wins only if it passes the same maximum test.
				If V >= 0 Then
					Coefficients(0) = (-B + System.Math.Sqrt(V)) / (2 * A)
					Coefficients(1) = (-B - System.Math.Sqrt(V)) / (2 * A)
				End If
				'Calculate (X) values for equation by substituting C0 for 0, C1 for (X),....
				For Each A1 In Coefficients
					If A1 < 0 Then
						Continue For
					ElseIf A1 > MaxFlow Then
						Continue For
					End If

					' k is the second derivative 6*c3*Q + 2*c2, written with A and B. A negative
					' value marks a local maximum, which must then beat the best value found so
					' far, because y is re-evaluated at the current MaxEffPos.
					k = (A1 * 2 * A + B)
					'reverse sign of polynomial constants
					'This makes it a minimum rather than a maximum
					If k < 0 Then  'C2 < 0
						k = EfficiencyConstant(3) * System.Math.Pow(A1, 3.0F) + EfficiencyConstant(2) * System.Math.Pow(A1, 2.0F) + EfficiencyConstant(1) * A1 + EfficiencyConstant(0)
						y = (EfficiencyConstant(3) * System.Math.Pow(MaxEffPos, 3.0F)) + (EfficiencyConstant(2) * System.Math.Pow(MaxEffPos, 2.0F)) + (EfficiencyConstant(1) * MaxEffPos) + EfficiencyConstant(0)
						If k > y Then
							MaxEffPos = A1
						End If
					End If
				Next A1

			' Five constants make a quartic curve. Its stationary points are the roots of 4*c4*Q^3
			' + 3*c3*Q^2 + 2*c2*Q + c1, whose coefficients A, B, c and D are passed to
			' FindAnalyticalCubicRoot in ascending order.
			Case 5 'cubic curve
				' Solve the cubic equation by finding the roots of equation
				A = 4.0F * EfficiencyConstant(4)
				B = 3.0F * EfficiencyConstant(3)
				c = 2.0F * EfficiencyConstant(2)
				D = EfficiencyConstant(1)
				' V, V1 and A3 are the coefficients of the second derivative 12*c4*Q^2 + 6*c3*Q +
				' 2*c2, used below to keep only maxima.
				V = (3.0F * A)
				V1 = (2.0F * B)
				A3 = (c)

				' Only real parts come back, so a complex pair yields a candidate that is not a
				' stationary point. Such a candidate is judged only by the second-derivative sign
				' and the value comparison, like any other.
				Coefficients = FindAnalyticalCubicRoot(New Single() {D, c, B, A})

				For Each A1 In Coefficients
					If A1 < 0 Then
						Continue For
					ElseIf A1 > MaxFlow Then
						Continue For
					End If

					k = V * System.Math.Pow(A1, 2.0F) + V1 * A1 + A3
					'reverse sign of polynomial constants
					'This makes it a minimum rather than a maximum
					If k < 0 Then  'C3 < 0
						k = EfficiencyConstant(4) * System.Math.Pow(A1, 4.0F) + EfficiencyConstant(3) * System.Math.Pow(A1, 3.0F) + EfficiencyConstant(2) * System.Math.Pow(A1, 2.0F) + EfficiencyConstant(1) * A1 + EfficiencyConstant(0)
						y = EfficiencyConstant(4) * System.Math.Pow(MaxEffPos, 4.0F) + EfficiencyConstant(3) * System.Math.Pow(MaxEffPos, 3.0F) + EfficiencyConstant(2) * System.Math.Pow(MaxEffPos, 2.0F) + EfficiencyConstant(1) * MaxEffPos + EfficiencyConstant(0)
						If k > y Then
							MaxEffPos = A1
						End If
					End If
				Next A1

		End Select

		FindPolyEfficiencyCurveMax = MaxEffPos

	End Function
	''' <summary>
	''' Returns the three roots of c3*x^3 + c2*x^2 + c1*x + c0 = 0, with ArrayConstants holding
	''' c0..c3 in ascending powers. Only the real parts are returned, so a complex-conjugate pair
	''' comes back as two equal real values that are not roots; callers must test each candidate. c3
	''' must be nonzero.
	''' </summary>
	Friend Function FindAnalyticalCubicRoot(ByVal ArrayConstants() As Single) As Single()

		Dim CubicRoot(2) As Single
		Dim c3 As Single
		Dim c2 As Single
		Dim c1 As Single
		Dim C0 As Single
		Dim Q As Single
		Dim R As Single
		' i is not the imaginary unit here: it holds -1/2 + i*sqrt(3)/2, a primitive cube root of
		' unity. Multiplying the principal cube root by it and by its square gives the other two
		' branches.
		Dim i As Numerics.Complex = New Numerics.Complex(-0.5F, System.Math.Sqrt(3) / 2)
		Dim PolyDegree3 As Numerics.Complex

		C0 = ArrayConstants(0)
		c1 = ArrayConstants(1)
		c2 = ArrayConstants(2)
		c3 = ArrayConstants(3)

		' Q and R are the two discriminant terms of the general cubic formula. Each root is -(c2 +
		' xi^k*C + Q/(xi^k*C))/(3*c3), where C is the cube root of (R +/- sqrt(R^2 - 4*Q^3))/2 and
		' xi is the value held in i.
		Q = System.Math.Pow(c2, 2) - 3.0F * c3 * c1
		R = 2 * System.Math.Pow(c2, 3) - 9.0F * c3 * c2 * c1 + 27.0F * System.Math.Pow(c3, 2) * C0

		' When Q and R are both zero, C would be zero and Q/C undefined, so the triple root
		' -c2/(3*c3) is written directly. Example: x^3 - 3x^2 + 3x - 1, passed as {-1, 3, -3, 1},
		' gives Q = 9 - 9 = 0 and R = -54 + 81 - 27 = 0, so every root is 1.
		If Q = 0.0F And R = 0.0F Then
			CubicRoot(0) = -c2 / (3 * c3) 'double degenerate root
			CubicRoot(1) = -c2 / (3 * c3) 'double degenerate root
			CubicRoot(2) = -c2 / (3 * c3) 'third root

		Else

			' The square root takes the same sign as R so the two terms add rather than cancel. If
			' they cancelled while Q is nonzero, C could come out zero and the Q/C terms below
			' would divide by zero.
			If R > 0.0F Then
				PolyDegree3 = (R + Numerics.Complex.Sqrt(Math.Pow(R, 2) - 4 * Math.Pow(Q, 3))) / 2
				' Complex.Pow with exponent 1/3 gives only the principal cube root, which is why
				' the other two roots need the factors i and i^2.
				PolyDegree3 = Numerics.Complex.Pow(PolyDegree3, 1.0 / 3)
			Else
				PolyDegree3 = (R - Numerics.Complex.Sqrt(Math.Pow(R, 2) - 4 * Math.Pow(Q, 3))) / 2
				PolyDegree3 = Numerics.Complex.Pow(PolyDegree3, 1.0 / 3)
			End If

			' Each root is scaled by -1/(3*c3) and then cut to its real part. A zero c3 makes this
			' factor infinite.
			CubicRoot(0) = (CType(-1 / (3 * c3), Numerics.Complex) * (CType(c2, Numerics.Complex) + PolyDegree3 + (CType(Q, Numerics.Complex) / PolyDegree3))).Real

			CubicRoot(1) = (CType(-1 / (3 * c3), Numerics.Complex) * (CType(c2, Numerics.Complex) + i * PolyDegree3 + (CType(Q, Numerics.Complex) / (i * PolyDegree3)))).Real

			CubicRoot(2) = (CType(-1 / (3 * c3), Numerics.Complex) * (CType(c2, Numerics.Complex) + Numerics.Complex.Pow(i, 2) * PolyDegree3 + (CType(Q, Numerics.Complex) / (Numerics.Complex.Pow(i, 2) * PolyDegree3)))).Real

		End If

		Return CubicRoot

	End Function
	''' <summary></summary>
	''' <param name="PmpConst"></param>
	''' <param name="NumConstants"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Friend Function FindPumpCurveZero(ByRef PmpConst() As Single, ByRef NumConstants As Integer) As Single
		' Finds a positive zero of the pump polynomial. It returns 50 when the constants are all
		' zero or the constant term is negative, and -1 when no positive zero is found.
		' PmpConst(LB + k) is the coefficient of Q^k.
		Dim OldT, NewT, C1, C2 As Double
		Dim Idx, X, PolyIter, LB, UB As Integer
		Dim Eps, Pdx As Single
		Dim OK As Boolean

		'---- this subroutine finds the zero of a polynomial for the
		'     shutoff rotation calculation.

		Eps = 0.001F
		' OldT and NewT start one apart so the inner convergence test cannot pass before the first
		' Newton step.
		OldT = 0.0#
		NewT = 1.0#
		PolyIter = 0
		' X counts inner Newton steps. Starting it above 50 lets the outer While make its first
		' pass.
		X = 51
		LB = LBound(PmpConst)
		UB = UBound(PmpConst)

		OK = False
		For Idx = LB To UB
			If PmpConst(Idx) <> 0 Then
				OK = True
				Exit For
			End If
		Next
		If Not OK Then
			FindPumpCurveZero = 50
			Exit Function
		End If

		If PmpConst(LB) < 0 Then
			FindPumpCurveZero = 50
			Exit Function
		End If
		' Three constants with a nonzero Q^2 term use the quadratic formula and return the smaller
		' positive root. The result is -1 when the roots are complex, repeated (C1 = 0) or both
		' non-positive. Example: {6, -5, 1} has roots 2 and 3 and returns 2.
		If NumConstants = 3 Then
			If System.Math.Abs(PmpConst(LB + 2)) > 0 Then
				C1 = (PmpConst(LB + 1) * PmpConst(LB + 1) - 4 * PmpConst(LB + 2) * PmpConst(LB))
				If C1 > 0.0# Then
					OldT = (-PmpConst(LB + 1) - System.Math.Sqrt(C1)) / (2.0F * PmpConst(LB + 2))
					NewT = (-PmpConst(LB + 1) + System.Math.Sqrt(C1)) / (2.0F * PmpConst(LB + 2))
					If (OldT > 0.0# And NewT > 0.0#) Then
						If (OldT < NewT) Then
							FindPumpCurveZero = OldT
						Else
							FindPumpCurveZero = NewT
						End If
					ElseIf OldT > 0.0# Then
						FindPumpCurveZero = OldT
					ElseIf NewT > 0.0# Then
						FindPumpCurveZero = NewT
					Else
						FindPumpCurveZero = -1
					End If
				Else
					FindPumpCurveZero = -1
				End If
				Exit Function
			End If
		End If
		' Each outer pass restarts Newton from a new guess. After a failed pass OldT is set to
		' PolyIter^2, so the guesses run 1, 4, 9, and so on, for up to 1000 passes.
		While ((PolyIter <= 1000) And (X > 50))
			'---- begin modified Newton iteration
			PolyIter = PolyIter + 1
			X = 0
			Pdx = 1.0F
			' Pdx stays 1, which makes the step test absolute. The exception is compressible flow,
			' where Pdx becomes the current estimate and the test becomes relative.
			Do Until ((System.Math.Abs(OldT - NewT) / Pdx < Eps) Or X > 50)
				X = X + 1
				C1 = 0.0#
				C2 = 0.0#
				For Idx = LB To UB
					' C1 accumulates the polynomial value at OldT and C2 its derivative.
					C1 = C1 + PmpConst(Idx) * (OldT ^ Idx)
					If Idx > LB Then
						C2 = C2 + ((Idx - LB) * PmpConst(Idx) * (OldT ^ (Idx - LB - 1)))
					End If
				Next Idx
				NewT = OldT
				If C2 = 0.0# Then C2 = 0.00000000001
				OldT = OldT - (C1 / C2)
				If SolutionData.FlowType = FlowTypeEnum.CompressibleFlow Then
					If OldT <> 0.0# Then
						Pdx = OldT
					End If
				End If
			Loop
			' A pass is accepted only if it converged within 50 steps, ended at a positive value
			' and left a residual |C1| no larger than 10*Eps. Otherwise X is forced back above 50
			' so the While runs again.
			If (X > 50 Or OldT <= 0 Or System.Math.Abs(C1) > (Eps * 10)) Then
				OldT = PolyIter ^ 2
				X = 51
			End If
		End While
		If PolyIter > 1000 Then
			FindPumpCurveZero = -1
		Else
			FindPumpCurveZero = OldT
		End If
	End Function

	''' <summary>Find the largest (positive values only; negative values are ignored) and smallest (negative values are ignored also) array values for an array of type double.</summary>
	''' <param name="InArray">The array to search for the max and min values.</param>
	''' <param name="ArraySize">The size of the array, i.e. the number of elements to serch for min and max values.</param>
	''' <param name="MaxValue">The largest of the values in the array is returned in this parameter.</param>
	''' <param name="MinValue">The smallest of the values in the array is returned in this parameter.</param>
	''' <remarks></remarks>
	Friend Sub Find_MaxMin_AbsoluteValues_In_Array(ByRef InArray() As Double, ByRef ArraySize As Object, ByRef MaxValue As Object, ByRef MinValue As Object)
		'---- this subroutine sets the max and min values of an array
		Dim LoopIndex As Integer
		Dim SpFlag As Double

		If EXE_Mode Then
			On Error GoTo ErrHandler
		End If

		SpFlag = GetSpecialOutputFlags(0, True)

		' Data are 1-based (1..ArraySize). Infinite and NaN entries are skipped, as are entries
		' not above GetSpecialOutputFlags(0, True). MaxValue is the largest absolute value and
		' MinValue the smallest nonzero absolute value. When nothing qualifies they stay 0 and
		' 1E+30.
		MaxValue = 0
		MinValue = 1.0E+30
		For LoopIndex = 1 To ArraySize
			If Not (Double.IsInfinity(InArray(LoopIndex)) Or System.Double.IsNaN(InArray(LoopIndex))) Then
				If InArray(LoopIndex) > SpFlag Then
					If Math.Abs(InArray(LoopIndex)) > MaxValue Then MaxValue = Math.Abs(InArray(LoopIndex))
					If (Math.Abs(InArray(LoopIndex)) < MinValue And (Math.Abs(InArray(LoopIndex))) > 0) Then MinValue = Math.Abs(InArray(LoopIndex))
				End If
			End If
		Next LoopIndex
		Exit Sub
ErrHandler:
		WriteLog()
		RENVEVIAMsgBox("Find_MaxMin_AbsoluteValues_in_Array: " & MsgString_ERROR & vbCrLf)
	End Sub

	''' <summary>Find the largest (positive values only; negative values are ignored) and smallest (negative values are ignored also) array values for an array of type single.</summary>
	''' <param name="InArray">The array to search for the max and min values.</param>
	''' <param name="ArraySize">The size of the array, i.e. the number of elements to serch for min and max values.</param>
	''' <param name="MaxValue">The largest of the values in the array is returned in this parameter.</param>
	''' <param name="MinValue">The smallest of the values in the array is returned in this parameter.</param>
	''' <remarks></remarks>
	Friend Sub Find_MaxMin_AbsoluteValues_In_Array(ByRef InArray() As Single, ByRef ArraySize As Object, ByRef MaxValue As Object, ByRef MinValue As Object)
		'---- this subroutine sets the max and min values of an array
		Dim LoopIndex As Integer
		Dim SpFlag As Single

		If EXE_Mode Then
			On Error GoTo ErrHandler
		End If

		SpFlag = GetSpecialOutputFlags(0, True)

		' Same rules as the Double overload.
		MaxValue = 0
		MinValue = 1.0E+30
		For LoopIndex = 1 To ArraySize
			If Not (Single.IsInfinity(InArray(LoopIndex)) Or System.Single.IsNaN(InArray(LoopIndex))) Then
				If InArray(LoopIndex) > SpFlag Then
					If Math.Abs(InArray(LoopIndex)) > MaxValue Then MaxValue = Math.Abs(InArray(LoopIndex))
					If (Math.Abs(InArray(LoopIndex)) < MinValue And (Math.Abs(InArray(LoopIndex))) > 0) Then MinValue = Math.Abs(InArray(LoopIndex))
				End If
			End If
		Next LoopIndex
		Exit Sub
ErrHandler:
		WriteLog()
		RENVEVIAMsgBox("Find_MaxMin_AbsoluteValues_in_Array: " & MsgString_ERROR & vbCrLf)
	End Sub

	''' <summary>Find the largest (positive values only; negative values are ignored) and smallest (negative values are ignored also) array values for an array of type double.</summary>
	''' <param name="InArray">The array to search for the max and min values.</param>
	''' <param name="ArraySize">The size of the array, i.e. the number of elements to serch for min and max values.</param>
	''' <param name="MaxValue">The largest of the values in the array is returned in this parameter.</param>
	''' <param name="MinValue">The smallest of the values in the array is returned in this parameter.</param>
	''' <remarks></remarks>
	Friend Sub Find_MaxMin_Values_In_Array(ByRef InArray() As Double, ByRef ArraySize As Object, ByRef MaxValue As Object, ByRef MinValue As Object)
		'---- this subroutine sets the max and min values of an array
		Dim LoopIndex As Integer
		Dim SpFlag As Double

		If EXE_Mode Then
			On Error GoTo ErrHandler
		End If

		SpFlag = GetSpecialOutputFlags(0, True)

		' Signed extremes, with the same skipping rules. When nothing qualifies, MaxValue stays
		' -1E+30 and MinValue stays 1E+30.
		MaxValue = -1.0E+30
		MinValue = 1.0E+30
		For LoopIndex = 1 To ArraySize
			If Not (Double.IsInfinity(InArray(LoopIndex)) Or System.Double.IsNaN(InArray(LoopIndex))) Then
				If InArray(LoopIndex) > SpFlag Then
					If InArray(LoopIndex) > MaxValue Then MaxValue = InArray(LoopIndex)
					If InArray(LoopIndex) < MinValue Then MinValue = InArray(LoopIndex)
				End If
			End If
		Next LoopIndex
		Exit Sub
ErrHandler:
		WriteLog()
		RENVEVIAMsgBox("Find_MaxMin_AbsoluteValues_in_Array: " & MsgString_ERROR & vbCrLf)
	End Sub

	''' <summary>Find the largest (positive values only; negative values are ignored) and smallest (negative values are ignored also) array values for an array of type single.</summary>
	''' <param name="InArray">The array to search for the max and min values.</param>
	''' <param name="ArraySize">The size of the array, i.e. the number of elements to serch for min and max values.</param>
	''' <param name="MaxValue">The largest of the values in the array is returned in this parameter.</param>
	''' <param name="MinValue">The smallest of the values in the array is returned in this parameter.</param>
	''' <remarks></remarks>
	Friend Sub Find_MaxMin_Values_In_Array(ByRef InArray() As Single, ByRef ArraySize As Object, ByRef MaxValue As Object, ByRef MinValue As Object)
		'---- this subroutine sets the max and min values of an array
		Dim LoopIndex As Integer
		Dim SpFlag As Single

		If EXE_Mode Then
			On Error GoTo ErrHandler
		End If

		SpFlag = GetSpecialOutputFlags(0, True)

		MaxValue = -1.0E+30
		MinValue = 1.0E+30
		For LoopIndex = 1 To ArraySize
			If Not (Single.IsInfinity(InArray(LoopIndex)) Or System.Single.IsNaN(InArray(LoopIndex))) Then
				If InArray(LoopIndex) > SpFlag Then
					If InArray(LoopIndex) > MaxValue Then MaxValue = InArray(LoopIndex)
					If InArray(LoopIndex) < MinValue Then MinValue = InArray(LoopIndex)
				End If
			End If
		Next LoopIndex
		Exit Sub
ErrHandler:
		WriteLog()
		RENVEVIAMsgBox("Find_MaxMin_AbsoluteValues_in_Array: " & MsgString_ERROR & vbCrLf)
	End Sub


	''' <summary>Find if there is another root in the same direction as a previous root.</summary>
	''' <param name="LocalConstants">Array of polynomial constants.</param>
	''' <param name="CurveOrder">Order of the polynomial curve.</param>
	''' <param name="Root">Root of the polynomial.</param>
	''' <param name="XStart">Start "X" position.</param>
	''' <param name="SearchDirection">State of whether the search is in the positive or negative "X" direction.</param>
	''' <returns>Root enumerator.</returns>
	''' <remarks></remarks>
	Friend Function FindAnotherRoot(ByRef LocalConstants() As Single, ByRef CurveOrder As Integer, ByRef Root As Single, ByRef XStart As Single, ByRef SearchDirection As Integer) As rootEnum
		' finds another root of a polynomial in the same direction as a previous root

		Dim k, NumSteps As Integer
		Dim NewRoot, XMAX As Single
		Dim XTest, XLast, Epsi, Fact, DeltaX As Single
		Dim Found As Boolean
		Dim FA As rootEnum

		Epsi = 0.00001F 'used as a tolerance in determining whether the solution is equal to zero
		XMAX = 10000000000.0F
		Fact = 1.05F
		If XStart <> 0 Then
			' DeltaX is the threshold a new root must pass. For a positive XStart searching upward
			' it sits just beyond the start; example: XStart 2 gives DeltaX 2.00002. When XStart
			' is 0 it is Epsi from zero in the search direction.
			DeltaX = SearchDirection * XStart * (1 + Epsi)
			XLast = XStart
		Else
			DeltaX = SearchDirection * Epsi
			XLast = DeltaX
		End If
		Found = False
		XTest = XLast    'XTEST is the next point to search a root, XLAST is the last root, NewRoot is the next root

		' The starting point grows by 5% per pass, and each pass runs the full damped Newton
		' solver. From XTest = 2 it takes about 457 passes to pass XMAX = 1e10.
		Do Until Found Or (System.Math.Abs(XTest) > XMAX)
			XTest = XTest * Fact
			FA = FindRoot(LocalConstants, CurveOrder, Root, XTest, False, False, True)
			If SearchDirection > 0 Then
				If FA >= rootEnum.RootMultiple And Root > DeltaX Then
					Found = True
				End If
			Else
				If FA >= rootEnum.RootMultiple And Root < DeltaX Then
					Found = True
				End If
			End If
		Loop

		' Once a root beyond DeltaX is found, 1000 evenly spaced starts between XLast and that
		' root are tried to catch a nearer one. When the loop ends, Root holds whatever the last
		' attempt returned.
		If Found Then
			NewRoot = Root
			NumSteps = 1000
			For k = 1 To NumSteps
				XTest = XLast + (k / NumSteps) * (NewRoot - XLast)
				FA = FindRoot(LocalConstants, CurveOrder, Root, XTest, False, False, True)
				If SearchDirection > 0 Then
					If FA >= rootEnum.RootMultiple And Root > DeltaX And Root < (NewRoot / (1 + Epsi)) Then
						Found = True
						Exit For
					End If
				Else
					If FA >= rootEnum.RootMultiple And Root < DeltaX And Root > (NewRoot / (1 + Epsi)) Then
						Found = True
						Exit For
					End If
				End If
			Next

			' The result is RootMultiple whenever the outward search succeeded, whether or not the
			' refinement found a nearer root.
			FindAnotherRoot = rootEnum.RootMultiple
		Else
			FindAnotherRoot = rootEnum.rootNone
		End If

	End Function

	''' <summary>Swaps two integers.</summary>
	''' <param name="Item1">Item1 to be swapped.</param>
	''' <param name="Item2">Item2 to be swapped.</param>
	''' <remarks></remarks>
	Friend Sub SwapLongs(ByRef Item1 As Integer, ByRef Item2 As Integer)
		Dim Temp As Integer

		Temp = Item1
		Item1 = Item2
		Item2 = Temp
	End Sub

	''' <summary>
	''' Constants are in ascending powers, with index 0 the constant term, and LocalConstant needs
	''' indexes 0..CurveOrder. The sum is built in Double and narrowed to Single. Example: {1, 2, 3}
	''' at x = 2 gives 1 + 4 + 12 = 17.
	''' </summary>
	Friend Function GetPolyValue(ByRef XVal As Single, ByRef LocalConstant() As Single, ByRef CurveOrder As Integer) As Single
		' returns the polynomial value at a given XVAL

		Dim Indexer As Integer
		Dim Polysum As Double = Nothing
		Polysum = Polysum
		For Indexer = 0 To CurveOrder
			Polysum = Polysum + LocalConstant(Indexer) * Math.Pow(XVal, Indexer)
		Next Indexer

		GetPolyValue = Polysum
	End Function

	''' <summary>Returns the polynomial value at a given XVal.</summary>
	''' <param name="XVal">X value.</param>
	''' <param name="LocalConstant">Array of polynomial constants.</param>
	''' <param name="CurveOrder">Order of the polynomial determines number of constants.</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Friend Function GetPolyValueD(ByRef XVal As Double, ByRef LocalConstant() As Double, ByRef CurveOrder As Integer) As Double
		Dim Indexer As Integer
		Dim Polysum As Double = Nothing
		Polysum = Polysum
		For Indexer = 0 To CurveOrder
			Polysum = Polysum + LocalConstant(Indexer) * (XVal ^ Indexer)
		Next Indexer
		GetPolyValueD = Polysum
	End Function

	''' <summary>
	''' BitPos is 1-based from the low bit. Example: DecCode 6 (binary 110) gives 1 for BitPos 2 and
	''' 0 for BitPos 1.
	''' </summary>
	Friend Function GetBit(ByRef BitPos As Integer, ByRef DecCode As Integer) As Integer
		'     this function returns the value of the bit in "BitPos". Based on a binary
		'     representation of "DecCode","BitPos" is numbered from right to left
		'     (ie, low bit to high bit)

		GetBit = Int(DecCode / (2 ^ (BitPos - 1))) - 2 * Int(DecCode / (2 ^ BitPos))
	End Function


	''' <summary>Interpolates for a "y" value given an "x" value and linear plot points.</summary>
	''' <param name="X"></param>
	''' <param name="X1"></param>
	''' <param name="X2"></param>
	''' <param name="Y1"></param>
	''' <param name="Y2"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Friend Function Interpolate_Y(ByVal X As Single, ByVal X1 As Single, ByVal X2 As Single, ByVal Y1 As Single, ByVal Y2 As Single) As Single
		' Extrapolates outside X1..X2, and coincident X1 and X2 return Y1. Example: (0, 0) to (10,
		' 100) at 2.5 gives 25.
		If X2 <> X1 Then
			Interpolate_Y = Y1 + ((X - X1) * (Y2 - Y1) / (X2 - X1))
		Else
			Interpolate_Y = Y1
		End If
	End Function

	''' <summary>Interpolates for a "y" value given an "x" and "z" value and linear plot points.</summary>
	''' <param name="X">Point1 on the curve on the |- X -| plane.</param>
	''' <param name="Z">Point1 on the curve on the |- Z -| plane.</param>
	''' <param name="X1">X point for the two-dimensional coordinate.</param>
	''' <param name="X2">X cord of a different two dimensional coordinate.</param>
	''' <param name="Z1">Z point to the second two-dimensional linear curve.</param>
	''' <param name="Z2">Z point for second coordinate in the two-dimensional linear curve.</param>
	''' <param name="Y1">Point that corresponds to X1 on the |- X -| plane.</param>
	''' <param name="Y2">Y cord that corresponds to X2 on the |- X -| plane.</param>
	''' <param name="Y3">Point that corresponds to Z1 on the |- Z -| plane.</param>
	''' <param name="Y4">Point that corresponds to Z2 on the |- Z -| plane.</param>
	''' <returns>Single value.</returns>
	''' <remarks></remarks>
	Friend Function InterpolateY_2D(ByVal X As Single, ByVal Z As Single, ByVal X1 As Single, ByVal X2 As Single, ByVal Z1 As Single, ByVal Z2 As Single, ByVal Y1 As Single, ByVal Y2 As Single, ByVal Y3 As Single, ByVal Y4 As Single) As Single
		Dim YP1, YP2 As Single

		' Y1 and Y3 are the values at X1 and X2 along Z1; Y2 and Y4 are the values at X1 and X2
		' along Z2. X is interpolated on each line first, then Z between the two results.
		YP1 = Interpolate_Y(X, X1, X2, Y1, Y3)
		YP2 = Interpolate_Y(X, X1, X2, Y2, Y4)

		InterpolateY_2D = Interpolate_Y(Z, Z1, Z2, YP1, YP2)
	End Function
	Friend Function log10(ByRef X As Single) As Single
		' 2.302585 is ln 10 rounded to seven figures. Zero gives -Infinity and negative input
		' gives NaN from Math.Log.
		log10 = Math.Log(CDbl(X)) / 2.302585
	End Function

	''' <summary>Takes the largest of two value items and returns the value.</summary>
	''' <param name="Item1">Item one to be compared.</param>
	''' <param name="Item2">Item two to be compared.</param>
	''' <returns>The larger value stored in either "Item1" or "Item2".</returns>
	''' <remarks></remarks>
	Friend Function Maximum(ByVal Item1 As Object, ByVal Item2 As Object) As Object
		'return the maximum of the two
		If Item2 > Item1 Then
			Maximum = Item2
		Else
			Maximum = Item1
		End If
	End Function

	''' <summary>Takes the largest value between two doubles and returns the largest value.</summary>
	''' <param name="Item1">Item one to be compared.</param>
	''' <param name="Item2">Item two to be compared.</param>
	''' <returns>Double value stored in either "Item1" or "Item2".</returns>
	''' <remarks></remarks>
	''' Double version replacing the variant function for speed
	Friend Function MaxDouble(ByVal Item1 As Double, ByVal Item2 As Double) As Double
		'return the maximum of the two
		If Item2 > Item1 Then
			MaxDouble = Item2
		Else
			MaxDouble = Item1
		End If
	End Function

	''' <summary>Takes the smaller of two items and returns the value.</summary>
	''' <param name="Item1">Item one to be compared.</param>
	''' <param name="Item2">Item two to be compared.</param>
	''' <returns>Smaller value stored in either "Item1" or "Item2".</returns>
	''' <remarks>
	''' Returns lowest negative value when possible, otherwise lowest positive value
	''' Test cases: A: -3, 6 return -3
	'''             B: 3, 6 return 3
	'''             C: -3, -6 return -6
	''' </remarks>
	Friend Function Minimum(ByVal Item1 As Object, ByVal Item2 As Object) As Object
		'This function returns the minimum of the two
		If Item1 <= GetSpecialOutputFlags(0, False) Then
			' An item at or below the GetSpecialOutputFlags(0, False) value is passed over in
			' favour of the other item, even when the other is also at or below it.
			Minimum = Item2
		ElseIf Item2 <= GetSpecialOutputFlags(0, False) Then
			Minimum = Item1
		ElseIf Item2 < Item1 Then
			Minimum = Item2
		Else
			Minimum = Item1
		End If

	End Function

	''' <summary>Takes the smallest of two good values and returns the value.</summary>
	''' <param name="Item1">Item one to be compared.</param>
	''' <param name="Item2">Item  two to be compared.</param>
	''' <returns>Smallest single value stored in either "Item1" or "Item2".</returns>
	''' <remarks></remarks>
	''' Double version replacing the variant function for speed
	Friend Function MinDouble(ByVal Item1 As Double, ByVal Item2 As Double) As Double
		'This function returns the minimum of the two
		If Item2 < Item1 Then
			MinDouble = Item2
		Else
			MinDouble = Item1
		End If
	End Function

	''' <summary></summary>
	''' <param name="Value"></param>
	''' <param name="BitPos"></param>
	''' <param name="DecCode"></param>
	''' <remarks></remarks>
	Friend Sub PutBit(ByRef Value As Integer, ByRef BitPos As Integer, ByRef DecCode As Integer)
		'     this function sets the value of the bit in "BitPos" to "Value". Based on
		'     a binary representation of "DecCode","BitPos" is numbered from right to
		'     left (ie, low bit to high bit)

		Dim CurBit As Integer

		' The current bit is cleared and Value is then added at that place, so Value must be 0 or
		' 1. Example: DecCode 6 with BitPos 1 and Value 1 becomes 7.
		CurBit = GetBit(BitPos, DecCode)
		DecCode = (DecCode - CurBit * (2 ^ (BitPos - 1)))
		DecCode = (DecCode + Value * (2 ^ (BitPos - 1)))
	End Sub

	''' <summary></summary>
	''' <param name="Var1"></param>
	''' <param name="Round"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Friend Function NearLong(ByVal Var1 As Object, Optional ByRef Round As Boolean = True) As Integer
		NearLong = NearInteger(Var1, Round)
	End Function

	''' <summary>Interpolates for a Y when given a value X varible and linear points.</summary>
	''' <param name="X"></param>
	''' <param name="X1"></param>
	''' <param name="X2"></param>
	''' <param name="Y1"></param>
	''' <param name="Y2"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Friend Function Interpolate_Y_Variant(ByVal X As Object, ByVal X1 As Object, ByVal X2 As Object, ByVal Y1 As Object, ByVal Y2 As Object) As Object
		If X2 <> X1 Then
			Interpolate_Y_Variant = Y1 + ((X - X1) * (Y2 - Y1) / (X2 - X1))
		Else
			Interpolate_Y_Variant = Y1
		End If
	End Function


	''' <summary>
	''' Unlike MaxMinSet, this includes element 0. An empty array makes LINQ Min and Max throw.
	''' </summary>
	Friend Function MaxMinWithZeroIndex(ByRef ItemsInSet() As Single, ByRef maxMinFlag As MaxMinEnum) As Single
		If maxMinFlag = MaxMinEnum.MinFlag Then
			Return ItemsInSet.Min()
		Else
			Return ItemsInSet.Max()
		End If

	End Function
	''' <summary>
	''' Finds the min or max of elements 1 onward. Element 0 is briefly overwritten with a sentinel
	''' that can never win and then restored, so the array is modified during the call. If element 0
	''' is the only element, the sentinel itself is returned: Single.MaxValue for min,
	''' Single.MinValue for max.
	''' </summary>
	Friend Function MaxMinSet(ByRef ItemsInSet() As Single, ByRef maxMinFlag As MaxMinEnum) As Single
		Dim ItemValue As Single, NewMaxMinValue As Single

		If ItemsInSet.Length < 1 Then
			Return 0
		ElseIf maxMinFlag = MaxMinEnum.MinFlag Then
			ItemValue = ItemsInSet(0)
			ItemsInSet(0) = Single.MaxValue
			NewMaxMinValue = ItemsInSet.Min()
			ItemsInSet(0) = ItemValue
		Else
			ItemValue = ItemsInSet(0)
			ItemsInSet(0) = Single.MinValue
			NewMaxMinValue = ItemsInSet.Max()
			ItemsInSet(0) = ItemValue
		End If
		Return NewMaxMinValue
	End Function

	''' <summary>
	''' Double version, with the same element-0 exclusion.
	''' </summary>
	Friend Function MaxMinSet(ByRef ItemsInSet() As Double, ByRef maxMinFlag As MaxMinEnum) As Double
		Dim ItemValue As Double, NewMaxMinValue As Double

		If ItemsInSet.Length < 1 Then
			Return 0
		ElseIf maxMinFlag = MaxMinEnum.MinFlag Then
			ItemValue = ItemsInSet(0)
			ItemsInSet(0) = Double.MaxValue
			NewMaxMinValue = ItemsInSet.Min()
			ItemsInSet(0) = ItemValue
		Else
			ItemValue = ItemsInSet(0)
			ItemsInSet(0) = Double.MinValue
			NewMaxMinValue = ItemsInSet.Max()
			ItemsInSet(0) = ItemValue
		End If
		Return NewMaxMinValue
	End Function

	''' <summary>Function finding the maximum or minimum value in a set.</summary>
	''' <param name="ItemsInSet"></param>
	''' <param name="maxMinFlag"></param>
	''' <param name="MaxMinIndex"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Friend Function MaxMinSet(ByRef ItemsInSet() As Single, ByRef maxMinFlag As MaxMinEnum, ByRef MaxMinIndex As Object) As Single
		' Scans from index 1, skipping element 0. MaxMinIndex is only written when a value beats
		' the sentinel, so with a single element it keeps its incoming value. Ties keep the first
		' index.
		Dim Indexer As Integer
		Dim CurrentMaxMinValue As Single

		If ItemsInSet.Length < 1 Then
			Return 0
		ElseIf maxMinFlag = MaxMinEnum.MaxFlag Then
			CurrentMaxMinValue = Single.MinValue
			For Indexer = 1 To ItemsInSet.Length - 1
				If ItemsInSet(Indexer) > CurrentMaxMinValue Then
					MaxMinIndex = CType(Indexer, Integer)
					CurrentMaxMinValue = ItemsInSet(Indexer)
				End If
			Next Indexer
		Else
			CurrentMaxMinValue = Single.MaxValue
			For Indexer = 1 To ItemsInSet.Length - 1
				If ItemsInSet(Indexer) < CurrentMaxMinValue Then
					MaxMinIndex = CType(Indexer, Integer)
					CurrentMaxMinValue = ItemsInSet(Indexer)
				End If
			Next Indexer
		End If
		Return CurrentMaxMinValue
	End Function

	''' <summary>Function finding the maximum or minimum value in a set.</summary>
	''' <param name="ItemsInSet"></param>
	''' <param name="maxMinFlag"></param>
	''' <param name="MaxMinIndex"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Friend Function MaxMinSet(ByRef ItemsInSet() As Double, ByRef maxMinFlag As MaxMinEnum, ByRef MaxMinIndex As Object) As Double
		' Double version, with the same index-0 skip and tie rule.
		Dim Indexer As Integer
		Dim CurrentMaxMinValue As Double

		If ItemsInSet.Length < 1 Then
			Return 0
		ElseIf maxMinFlag = MaxMinEnum.MaxFlag Then
			CurrentMaxMinValue = Double.MinValue
			For Indexer = 1 To ItemsInSet.Length - 1
				If ItemsInSet(Indexer) > CurrentMaxMinValue Then
					MaxMinIndex = CType(Indexer, Integer)
					CurrentMaxMinValue = ItemsInSet(Indexer)
				End If
			Next Indexer
		Else
			CurrentMaxMinValue = Double.MaxValue
			For Indexer = 1 To ItemsInSet.Length - 1
				If ItemsInSet(Indexer) < CurrentMaxMinValue Then
					MaxMinIndex = CType(Indexer, Integer)
					CurrentMaxMinValue = ItemsInSet(Indexer)
				End If
			Next Indexer
		End If
		Return CurrentMaxMinValue
	End Function
	''' <summary>Routine to find the maximum of an array of values.</summary>
	''' <param name="ArrayVals"></param>
	''' <param name="NumVals"></param>
	''' <param name="MaxMinFlag"></param>
	''' <param name="ReturnVal"></param>
	''' <param name="ReturnIndex"></param>
	''' <param name="TimeUse"></param>
	''' <param name="ReturnTimeString"></param>
	''' <param name="CheckLimit"></param>
	''' <param name="LimitValue"></param>
	''' <param name="StartIndex"></param>
	''' <remarks></remarks>
	Friend Sub FindMaxMinLimitInArrayD(ByRef ArrayVals() As Double, ByVal NumVals As Integer, ByVal StartIndex As Integer, ByVal MaxMinFlag As MaxMinEnum, ByRef ReturnVal As Double, ByRef ReturnIndex As Integer, ByVal TimeUse As Integer, ByRef ReturnTimeString As String, Optional ByRef CheckLimit As Boolean = False, Optional ByRef LimitValue As Double = 0)
		' Data are 1-based: the scan runs over StartIndex..NumVals, and ArrayVals(1) must exist.
		' Without CheckLimit the routine finds the extreme value. With CheckLimit it stops at the
		' first value beyond LimitValue, which need not be the extreme. When nothing qualifies,
		' ReturnIndex stays -1 and ReturnVal holds the starting value of -9E+29 or 9E+29. NumVals
		' <= 0 leaves every output untouched.
		Dim ReturnVal1 As Double
		Dim LimitFound As Boolean
		Dim Indexer As Integer

		'this subroutine finds either the maximum or minimum value
		'within an array of values. In addition the routine
		'also returns the time that the value was found and the index
		'value within the array
		If NumVals <= 0 Then
			Exit Sub
		End If

		' This value only survives when the flag is neither MaxFlag nor MinFlag; the Select below
		' replaces it otherwise.
		ReturnVal1 = ArrayVals(1)
		ReturnIndex = -1
		LimitFound = False

		Select Case MaxMinFlag
			Case MaxMinEnum.MaxFlag
				ReturnVal1 = -9.0E+29
			Case MaxMinEnum.MinFlag
				ReturnVal1 = 9.0E+29
		End Select
		For Indexer = StartIndex To NumVals
			If Not CheckLimit Then
				Select Case MaxMinFlag
					Case MaxMinEnum.MaxFlag
						If ArrayVals(Indexer) > ReturnVal1 Then
							ReturnVal1 = ArrayVals(Indexer)
							ReturnIndex = Indexer
						End If
					Case MaxMinEnum.MinFlag
						If ArrayVals(Indexer) < ReturnVal1 Then
							ReturnVal1 = ArrayVals(Indexer)
							ReturnIndex = Indexer
						End If
				End Select
			Else
				Select Case MaxMinFlag
					Case MaxMinEnum.MaxFlag
						If ArrayVals(Indexer) > LimitValue Then
							ReturnVal1 = ArrayVals(Indexer)
							ReturnIndex = Indexer
							LimitFound = True
							Exit For
						End If
					Case MaxMinEnum.MinFlag
						If ArrayVals(Indexer) < LimitValue Then
							ReturnVal1 = ArrayVals(Indexer)
							ReturnIndex = Indexer
							LimitFound = True
							Exit For
						End If
				End Select
			End If
		Next Indexer

		ReturnVal = ReturnVal1

		If ReturnIndex >= 0 Then
			' TimeUse 1 and 2 both fetch the time text. Any other value leaves ReturnTimeString as
			' it was passed in.
			Select Case TimeUse
				Case 1
					ReturnTimeString = FORMOutput.CurrentTimeText(ReturnIndex, False)
				Case 2
					ReturnTimeString = FORMOutput.CurrentTimeText(ReturnIndex, False)
			End Select
		End If
	End Sub

	''' <summary>Routine to find the maximum of an array of values.</summary>
	''' <param name="ArrayVals"></param>
	''' <param name="NumVals"></param>
	''' <param name="MaxMinFlag"></param>
	''' <param name="ReturnVal"></param>
	''' <param name="ReturnIndex"></param>
	''' <param name="TimeUse"></param>
	''' <param name="ReturnTimeString"></param>
	''' <param name="CheckLimit"></param>
	''' <param name="LimitValue"></param>
	''' <param name="StartIndex"></param>
	''' <remarks></remarks>
	Friend Sub FindMaxMinLimitInArrayS(ByRef ArrayVals() As Single, ByVal NumVals As Integer, ByVal StartIndex As Integer, ByVal MaxMinFlag As MaxMinEnum, ByRef ReturnVal As Single, ByRef ReturnIndex As Integer, ByVal TimeUse As Integer, ByRef ReturnTimeString As String, Optional ByRef CheckLimit As Boolean = False, Optional ByRef LimitValue As Double = 0)
		' Single version. Values are compared and held in Double, then narrowed to Single on
		' return.
		Dim ReturnVal1 As Double
		Dim LimitFound As Boolean
		Dim Index As Integer

		'this subroutine finds either the maximum or minimum value in
		'an array. In addition to the routine
		' also returns the time that the value was found and the index
		If NumVals <= 0 Then
			Exit Sub
		End If

		ReturnVal1 = ArrayVals(1)
		ReturnIndex = -1
		LimitFound = False

		Select Case MaxMinFlag
			Case MaxMinEnum.MaxFlag
				ReturnVal1 = -9.0E+29
			Case MaxMinEnum.MinFlag
				ReturnVal1 = 9.0E+29
		End Select
		For Index = StartIndex To NumVals
			If Not CheckLimit Then
				Select Case MaxMinFlag
					Case MaxMinEnum.MaxFlag
						If ArrayVals(Index) > ReturnVal1 Then
							ReturnVal1 = CType(ArrayVals(Index), Double) ' CType added for runtime speed
							ReturnIndex = Index
						End If
					Case MaxMinEnum.MinFlag
						If ArrayVals(Index) < ReturnVal1 Then
							ReturnVal1 = CType(ArrayVals(Index), Double) ' CType added for runtime speed
							ReturnIndex = Index
						End If
				End Select
			Else
				Select Case MaxMinFlag
					Case MaxMinEnum.MaxFlag
						If ArrayVals(Index) > LimitValue Then
							ReturnVal1 = CType(ArrayVals(Index), Double) ' CType added for runtime speed
							ReturnIndex = Index
							LimitFound = True
							Exit For
						End If
					Case MaxMinEnum.MinFlag
						If ArrayVals(Index) < LimitValue Then
							ReturnVal1 = CType(ArrayVals(Index), Double) ' CType added for runtime speed
							ReturnIndex = Index
							LimitFound = True
							Exit For
						End If
				End Select
			End If
		Next Index

		ReturnVal = CType(ReturnVal1, Single)

		If ReturnIndex >= 0 Then
			Select Case TimeUse
				Case 1
					ReturnTimeString = FORMOutput.CurrentTimeText(ReturnIndex, False)
				Case 2
					ReturnTimeString = FORMOutput.CurrentTimeText(ReturnIndex, False)
			End Select
		End If
	End Sub

	''' <summary>Returns the quotient of "Param1/Param2" remainder.</summary>
	''' <param name="Param1">Numerator.</param>
	''' <param name="Param2">Denominator.</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Friend Function Remainder(ByRef Param1 As Object, ByRef Param2 As Object) As Double
		Dim TempSng As Double
		Dim TempInt As Integer

		TempSng = Param1 / Param2
		' Example: 7 and 3 give a quotient of 2.333 and a whole part of 2, so the remainder is
		' (2.333 - 2)*3 = 1.
		TempInt = CInt(Math.Floor(TempSng))
		Remainder = (TempSng - TempInt) * Param2
	End Function

	''' <summary>Routine returns the constants of a polynomial curve fit </summary>
	''' <param name="XData"></param>
	''' <param name="YData"></param>
	''' <param name="ArraySize"></param>
	''' <param name="curvetype"></param>
	''' <param name="NumberOfConstants"></param>
	''' <param name="Constants_Renamed"></param>
	''' <remarks></remarks>
	Friend Sub MultiCurveFit(ByRef XData() As Single, ByRef YData() As Single, ByRef ArraySize As Integer, ByRef curvetype As Integer, ByRef NumberOfConstants As Integer, ByRef Constants_Renamed() As Single)
		Dim j, i, ii, jj As Integer
		Dim BasisFunction() As Double
		Dim AugmentedMatrix(,) As Double
		Dim Coefficients() As Double

		If EXE_Mode Then
			On Error GoTo ErrHandler
		End If

		ReDim BasisFunction(NumberOfConstants), Coefficients(NumberOfConstants)
		ReDim AugmentedMatrix(NumberOfConstants, NumberOfConstants)

		' For curvetype 1 the basis is x^(j-1), which gives the same normal equations as
		' PolyCurveFit. Only the upper triangle is summed here, and it is mirrored afterwards.
		' Data are read from index 1; Constants_Renamed receives NumberOfConstants values starting
		' at index 0.
		For i = 1 To ArraySize
			'we have X(i) and Y(i) at this location
			'Compute the Basis Functions and Augmented Matrix
			For j = 1 To NumberOfConstants
				Select Case curvetype
					Case -2 'Case CurveTypeLogLog
						'changed for mult curve fit of CRCM fit
						BasisFunction(j) = CInt(j - 1) + 1
					Case 1
						BasisFunction(j) = Math.Pow(XData(i), j - 1)
				End Select
			Next
			'the symmetric augmented matrix of the coefficients of the XData
			'this is the part of the matrix which is mult cert
			For jj = 1 To NumberOfConstants
				For ii = jj To NumberOfConstants
					AugmentedMatrix(jj, ii) = AugmentedMatrix(jj, ii) + BasisFunction(jj) * BasisFunction(ii)
				Next ii
				'the column of the Y data
				Coefficients(jj) = Coefficients(jj) + BasisFunction(jj) * YData(i)
			Next
		Next i 'do for each X(i),Y(i)

		'Copy top half of Matrix to bottom
		For jj = 2 To NumberOfConstants
			For ii = 1 To jj - 1
				AugmentedMatrix(jj, ii) = AugmentedMatrix(ii, jj) 'Symmetric
			Next ii
		Next jj

		' Solve the Matrix
		GaussElimStandard(AugmentedMatrix, Coefficients, NumberOfConstants)

		' Results
		For jj = 1 To NumberOfConstants
			'Constants_Renamed is a global array passed to Gauss elimination
			'Constants_Renamed can also be defined as a local variable....
			'Next line sets the Global Coefficient(jj)
			Constants_Renamed(jj - 1) = Coefficients(jj)
		Next jj

		Exit Sub

ErrHandler:
		WriteLog()
		RENVEVIAMsgBox("MultiCurveFit: " & MsgString_ERROR & vbCrLf)
	End Sub
	''' <summary>Returns the number of days since a date given a date.</summary>
	''' <param name="CheckYear"></param>
	''' <param name="CheckMonth"></param>
	''' <param name="CheckDay"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Friend Function NumDaysTo(ByRef CheckYear As Integer, ByRef CheckMonth As Integer, ByRef CheckDay As Integer) As Integer
		Dim NumDays, NumLeapYears, DayCorr As Integer
		Dim i, j, k, NYear, NMonth, NDay As Integer

		If EXE_Mode Then
			On Error GoTo ErrHandler
		End If

		' Counts from the local system date, so the result is signed by the direction from today
		' to the given year and month; today gives 0. February is 28 days in the month table, and
		' leap days enter only through DayCorr.
		NYear = Now.Year 'read system date
		NMonth = Now.Month
		NDay = Now.Day

		NumDays = 0
		NumLeapYears = 0
		DayCorr = 0

		If (NYear <= CheckYear) Then
			i = 1
		Else
			i = -1
		End If

		If (NMonth <= CheckMonth) Then
			j = 1
		Else
			j = -1
		End If

		'Count the number of leap years between now and the CheckYear
		For k = NYear To CheckYear Step i
			If k <> NYear Then NumLeapYears = NumLeapYears + 1
			If (k Mod 4 = 0) Then 'leap year definition
				If (k = NYear And k = CheckYear) Then
					If (NMonth <= 2 And CheckMonth > 2 And j = 1) Then
						DayCorr = 1
					ElseIf (NMonth > 2 And CheckMonth <= 2 And j = -1) Then
						DayCorr = -1
					End If
				ElseIf k = NYear And i = 1 Then
					If (NMonth = 1 Or NMonth = 2) Then
						DayCorr = DayCorr + 1
					End If
				ElseIf k = NYear And i = -1 Then
					If Not (NMonth = 1 Or NMonth = 2) Then
						DayCorr = DayCorr + 1
					End If
				End If

				If k = CheckYear And i = 1 Then
					If Not (CheckMonth = 1 Or CheckMonth = 2) Then
						DayCorr = DayCorr + 1
					End If
				ElseIf k = CheckYear And i = -1 Then
					If (CheckMonth = 1 Or CheckMonth = 2) Then
						DayCorr = DayCorr + 1
					End If
				End If
				If Not (k = NYear) And Not (k = CheckYear) Then DayCorr = DayCorr + 1
			End If
		Next

		'Calculate days until the beginning of CheckYear
		NumDays = ((365 * NumLeapYears) + DayCorr) * i

		For k = NMonth To CheckMonth Step j
			If ((k <> CheckMonth) And (j = 1)) Or ((k <> NMonth) And (j = -1)) Then
				Select Case k
					Case 1
						NumDays = NumDays + (31 * j)
					Case 2
						NumDays = NumDays + (28 * j)
					Case 3
						NumDays = NumDays + (31 * j)
					Case 4
						NumDays = NumDays + (30 * j)
					Case 5
						NumDays = NumDays + (31 * j)
					Case 6
						NumDays = NumDays + (30 * j)
					Case 7
						NumDays = NumDays + (31 * j)
					Case 8
						NumDays = NumDays + (31 * j)
					Case 9
						NumDays = NumDays + (30 * j)
					Case 10
						NumDays = NumDays + (31 * j)
					Case 11
						NumDays = NumDays + (30 * j)
					Case 12
						NumDays = NumDays + (31 * j)
				End Select
			End If
		Next k

		NumDays = NumDays + (CheckDay - NDay)

		NumDaysTo = NumDays
		Exit Function

ErrHandler:
		WriteLog()
		RENVEVIAMsgBox("NumDaysTo: " & MsgString_ERROR & vbCrLf)

	End Function

	''' <summary></summary>
	''' <param name="Number"></param>
	''' <param name="UpFlag"></param>
	''' <param name="NumSigFigs"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	''' Rounds data up or down according to UpFlag.
	''' Round handles negative numbers in a manner consistent with how 
	''' positive numbers are handled.
	''' Numbers are rounded up to the next higher NumSigFig!
	''' ie, 107 with numsigfigs = 2 rounded down is 100, rounded up is 110
	Friend Function RoundNumber(ByVal Number As Object, ByVal UpFlag As Integer, Optional ByRef NumSigFigs As Integer = 1) As Object
		' Rounds to NumSigFigs significant figures. UpFlag 1 rounds toward +infinity and -1 toward
		' -infinity; any other value rounds to nearest, where a next digit of 5 or more rounds
		' away from zero. Non-numeric, zero, infinite and NaN input all return 0. Example: 107
		' with 2 figures gives 110 up, 100 down and 110 nearest; -107 up gives -100.
		Dim CExp, RoundedNumber, expfact As Double
		Dim NegNumber As Boolean

		If Not IsNumeric(Number) Then
			RoundNumber = 0
			Exit Function
		ElseIf Number = 0 Then
			RoundNumber = 0
			Exit Function
		ElseIf Double.IsInfinity(Number) Then 'there may be invald string entries somewhere else
			RoundNumber = 0
			Exit Function
		ElseIf Double.IsNaN(Number) Then 'there may be invald string entries somewhere else
			RoundNumber = 0
			Exit Function
		End If

		' Handle negative numbers
		If Number <= 0 Then
			NegNumber = True
			' For a negative number the direction flips, because rounding works on the absolute
			' value: rounding |x| down moves x up.
			If UpFlag = -1 Then UpFlag = 1 Else If UpFlag = 1 Then UpFlag = -1
			Number = Math.Abs(Number)
		End If

		' Find factor to multiply number by
		expfact = 10 ^ Int(Math.Log(Number) / Math.Log(10))

		' Create power of ten to multiply RoundNumber by
		CExp = 10 ^ (NumSigFigs - 1)

		' Find the corresponding number between 1 and 10
		RoundedNumber = ((Number / expfact) * CExp)

		' If UpFlag = 1, round the number up, otherwise round the Number down
		If UpFlag = 1 Then
			' An exact value is kept; otherwise the next whole step up is taken. For 107 the
			' scaled value is 10.7, with expfact 100 and CExp 10, so rounding up gives 11*100/10 =
			' 110.
			If Fix(RoundedNumber) - RoundedNumber = 0 Then
				RoundedNumber = Fix(RoundedNumber) * expfact
			Else
				RoundedNumber = Fix(RoundedNumber + 1) * expfact
			End If
		ElseIf UpFlag = -1 Then
			' Number is rounded down
			RoundedNumber = Fix(RoundedNumber) * expfact
		Else
			' Nearest: the first digit after the kept figures decides, and 5 or more rounds up.
			If ((Fix(RoundedNumber * 10) - Fix(RoundedNumber) * 10) < 5) Then
				RoundedNumber = Fix(RoundedNumber) * expfact
			Else
				RoundedNumber = Fix(RoundedNumber + 1) * expfact
			End If
		End If

		If NegNumber Then
			RoundNumber = -RoundedNumber / CExp
		Else
			RoundNumber = RoundedNumber / CExp
		End If
	End Function

	''' <summary></summary>
	''' <param name="LongArray"></param>
	''' <param name="NumLongArray"></param>
	''' <remarks></remarks>
	Friend Sub RemDupsInLongArray(ByRef LongArray() As Integer, ByRef NumLongArray As Integer)
		Dim i As Integer, j As Integer, Switch As Integer, q As Integer
		' The array is 1-based. The loop walks from the end and removes each element that repeats
		' an earlier one, so first occurrences are kept in order. The array is shrunk with ReDim
		' Preserve, so its upper bound ends up equal to NumLongArray. Example: {_, 3, 5, 3, 7}
		' with count 4 becomes {_, 3, 5, 7} with count 3.
		For i = NumLongArray To 1 Step -1
			Switch = LongArray(i)
			For j = 1 To i - 1
				If Switch = LongArray(j) Then
					For q = i + 1 To NumLongArray
						LongArray(q - 1) = LongArray(q)
					Next

					NumLongArray = NumLongArray - 1
					ReDim Preserve LongArray(NumLongArray)
					Exit For
				End If
			Next
		Next

	End Sub

	''' <summary>Swaps two boolean values.</summary>
	''' <param name="Item1">Item one to be compared.</param>
	''' <param name="Item2">Item two to be compared.</param>
	''' <remarks></remarks>
	Friend Sub SwapBoolean(ByRef Item1 As Boolean, ByRef Item2 As Boolean)
		'OK, here's a bit of precedural, ugly, non-object-oriented
		' code that labelers of software as OO always claim to deplore
		Dim Temp As Boolean

		Temp = Item1
		Item1 = Item2
		Item2 = Temp
	End Sub

	''' <summary>Swaps two double values.</summary>
	''' <param name="Item1">Item one to be compared.</param>
	''' <param name="Item2">Item two to be compared.</param>
	''' <remarks></remarks>
	Friend Sub SwapDouble(ByRef Item1 As Double, ByRef Item2 As Double)
		Dim Temp As Double
		Temp = Item1
		Item1 = Item2
		Item2 = Temp
	End Sub

	''' <summary>Swaps two integer values.</summary>
	''' <param name="Item1">Item one to be compared.</param>
	''' <param name="Item2">Item two to be compared.</param>
	''' <remarks></remarks>
	Friend Sub SwapIntegers(ByRef Item1 As Integer, ByRef Item2 As Integer)
		Dim Temp As Integer
		Temp = Item1
		Item1 = Item2
		Item2 = Temp
	End Sub

	''' <summary>Swaps two single values.</summary>
	''' <param name="Item1">Item one to be compared.</param>
	''' <param name="Item2">Item two to be compared.</param>
	''' <remarks></remarks>
	Friend Sub SwapSingle(ByRef Item1 As Single, ByRef Item2 As Single)
		Dim Temp As Single

		Temp = Item1
		Item1 = Item2
		Item2 = Temp
	End Sub
	Friend Sub SwapSingle(ByRef Item1 As System.Drawing.PointF, ByRef Item2 As System.Drawing.PointF)
		Dim Temp As System.Drawing.PointF

		Temp = Item1
		Item1 = Item2
		Item2 = Temp
	End Sub

	''' <summary></summary>
	''' <param name="XData"></param>
	''' <param name="YData"></param>
	''' <param name="ArraySize"></param>
	''' <param name="CurveOrder"></param>
	''' <param name="Constants_Renamed"></param>
	''' <remarks></remarks>
	Friend Sub PolyCurveFit(ByRef XData() As Single, ByRef YData() As Single, ByRef ArraySize As Integer, ByRef CurveOrder As Integer, ByRef Constants_Renamed() As Single)
		' from Numerical Recipes, p 507 - 510
		' updated 9/99 for algorithm from Numerical Recipes Second Edition
		'
		' fits the n data points XData(1:n), YData(1:n) to polynomial of the m'th degree, where
		' m = CurveOrder. "Constants_Renamed" is a returned array of coefficients of length CurveOrder+1, such that
		'
		'   i = 0,CurveOrder
		'   Y = sum Constants_Renamed(i) * X ^ i
		'   i
		'
		'Solve using Gauss Elimination
		'
		'Derivations: Least Squares Method is used to minimize the expression
		'
		'   E = sum ( Data Sample Y(i) - y(i) ) ^ 2
		'        j
		'
		' where:     y(i) = Constant(j)* X  ^(j) for j = 0 to N
		'
		' to fit an m'th degree polynomial to the N data samples.
		'
		'    E is minimized when the derivative of E wrt the unknown Constants is = 0
		'
		' The resulting relationships can be rearranged into the form for Gauss elimination
		' Gauss elimination yields am array coefficients which is returned to the user

		Dim j, k, i As Integer
		Dim AugMtx(,) As Double  'array to hold the Synthetic Division results, with
		'valid points in both indexes (1 To CurveOrder + 1)
		Dim Coefs() As Double 'array to hold the coefficients for computing the derivatives of the Chebyshev polynomial with valid points at index 1 To order + 1

		If EXE_Mode Then
			On Error GoTo ErrHandler
		End If

		' CurveOrder is ByRef and is lowered to ArraySize - 1 when there are too few points, so
		' the caller's variable changes. Example: 3 points asked for order 5 are fitted with order
		' 2.
		If CurveOrder + 1 >= ArraySize Then
			CurveOrder = ArraySize - 1
		End If

		' Index 0 of both arrays is unused; rows and columns 1..CurveOrder+1 hold the normal
		' equations.
		ReDim AugMtx(CurveOrder + 1, CurveOrder + 1)
		ReDim Coefs(CurveOrder + 1)

		For i = 1 To ArraySize
			'accumulate the elements of the Augmented Matrix
			For j = 1 To CurveOrder + 1
				For k = 1 To CurveOrder + 1
					' These are the least-squares normal equations: entry (j, k) is sum x^(j+k-2)
					' and the right-hand side is sum y*x^(j-1). Data are read from index 1.
					AugMtx(j, k) = AugMtx(j, k) + XData(i) ^ CDbl(j + k - 2)
				Next k
				Coefs(j) = Coefs(j) + YData(i) * XData(i) ^ CDbl(j - 1)
			Next j
		Next i

		GaussElimStandard(AugMtx, Coefs, CurveOrder + 1)

		For j = 1 To CurveOrder + 1
			' A NaN or infinite coefficient is stored as 0. The output is 0-based, with index 0
			' holding the constant term.
			If IsValidDouble(Coefs(j)) Then
				Constants_Renamed(j - 1) = CType(Coefs(j), Single)
			Else
				Constants_Renamed(j - 1) = 0
			End If
		Next j

		Exit Sub

ErrHandler:
		WriteLog()
		RENVEVIAMsgBox("PolyCurveFit: " & MsgString_ERROR & vbCrLf)
	End Sub


	''' <summary>Gets staight line equation.</summary>
	''' <param name="X1">Ponint one on the X - axis.</param>
	''' <param name="Y1">Point one on the Y - axis.</param>
	''' <param name="X2">Ponint two on the X - axis.</param>
	''' <param name="Y2">Ponint two on the Y - axis.</param>
	''' <param name="A">Variable A for the linear curve.</param>
	''' <param name="B">Variable B for the linear curve.</param>
	''' <returns>Boolean value</returns>
	''' <remarks></remarks>
	Friend Function GetStraightLineEqn(ByRef X1 As Single, ByRef Y1 As Single, ByRef X2 As Single, ByRef Y2 As Single, ByRef A As Single, ByRef B As Single) As Boolean
		'determines the equation of a straight line that passes through given points
		'input (X1,Y1) and (X2,Y2)
		'output B, Slope A
		'solves Y = AX + B for A and B, such that if X = 0 then Y = b
		'returns true if successful, false if divide by zero error occurs

		If X1 <> X2 Then
			' Example: (1, 3) and (3, 7) give slope A = 2 and intercept B = 1, which is the line's
			' value at X = 0.
			A = (Y1 - Y2) / (X1 - X2)
			B = Interpolate_Y(0, X1, X2, Y1, Y2)
			GetStraightLineEqn = True
		Else
			A = 0
			B = 0
			GetStraightLineEqn = False
		End If
	End Function

	''' <summary>Tells whether the pipe is inside an given number of pixel values.</summary>
	''' <param name="MinRectX">Minimal X value the pipe section must be located at.</param>
	''' <param name="MaxRectX">Maximum X value the pipe section must be located at.</param>
	''' <param name="MinRectY">Minimal Y value the pipe section must be located at.</param>
	''' <param name="MaxRectY">Maximum Y value the pipe section must be located at.</param>
	''' <param name="PipeIndex">Index of the pipe being located inside the "X" and "Y" minimums and maximums.</param>
	''' <param name="nSegment">Index of the pipe section being analyzed. </param>
	''' <returns>Always False; no longer used.</returns>
	''' <remarks></remarks>
	Friend Function IsPipeInRectangle_DEAD(ByRef MinRectX As Single, ByRef MaxRectX As Single, ByRef MinRectY As Single, ByRef MaxRectY As Single, ByRef PipeIndex As Integer, Optional ByRef IgnorePipesThatTerminateInRectangle As Boolean = False, Optional ByRef nSegment As Integer = 1, Optional ByRef VertexInsideRect As Integer = 0) As Boolean
		'-- no longer used
		Return False
	End Function
	''' <summary>Is line a segment in the rectangle?</summary>
	''' <param name="X1">X coordinant one in a two-dimentional coordinant plane.</param>
	''' <param name="X2">X coordinant two in a two-dimentional coordinant plane.</param>
	''' <param name="Y1">Y coordinant one in a two-dimentional coordinant plane.</param>
	''' <param name="Y2">Y coordinant two in a two-dimentional coordinant plane.</param>
	''' <param name="MinRectX">Minimum X value for the line to be within.</param>
	''' <param name="MaxRectX">Maximum X value for the line to be within.</param>
	''' <param name="MinRectY">Minimum Y value for the line to be within.</param>
	''' <param name="MaxRectY">Maximum Y value for the line to be equal to or greater than.</param>
	''' <returns>Always False; no longer used.</returns>
	''' <remarks></remarks>
	Friend Function IsLineInRectangle_DEAD(ByRef X1 As Single, ByRef X2 As Single, ByRef Y1 As Single, ByRef Y2 As Single, ByRef MinRectX As Single, ByRef MaxRectX As Single, ByRef MinRectY As Single, ByRef MaxRectY As Single, Optional ByRef IgnoreLinesThatTerminateInRectangle As Boolean = False) As Boolean
		'-- no longer used
		Return False
	End Function
	''' <summary>
	''' With Round True, the value goes through its string form to CInteger, which rounds halves to
	''' even: 2.5 gives 2 and 3.5 gives 4. With Round False, it truncates toward zero by moving the
	''' value 0.499999 toward zero and then rounding: 2.7 gives 2 and -2.7 gives -2. Values beyond
	''' the Integer range clamp to 2147483647 or -2147483647.
	''' </summary>
	Friend Function NearInteger(ByRef Var1 As Object, Optional ByRef Round As Boolean = True) As Integer

		If EXE_Mode Then
			On Error GoTo ErrHandler
		End If

		Err.Clear()

		Dim RoundedNumber As Double

		NearInteger = 0
		If Round Then
			Select Case Var1
				Case 0
					NearInteger = 0
				Case Is > 2147483647
					NearInteger = 2147483647
				Case Is < -2147483648
					NearInteger = -2147483647
				Case Else
					NearInteger = CInteger(CStr(Var1))
			End Select
		Else
			If Var1 = 0 Then
				RoundedNumber = 0
			ElseIf Var1 > 0 Then
				RoundedNumber = Var1 - 0.499999
			Else
				RoundedNumber = Var1 + 0.499999
			End If
			Select Case RoundedNumber
				Case 0
					NearInteger = 0
				Case Is > 2147483647
					NearInteger = 2147483647
				Case Is < -2147483648
					NearInteger = -2147483647
				Case Else
					NearInteger = CInt(RoundedNumber)
			End Select
		End If

		If Err.Number > 0 Then
			NearInteger = 0
			'Unable to convert to a number variable too large
		End If
		Exit Function

ErrHandler:
		WriteLog()
		RENVEVIAMsgBox("NearInteger: " & MsgString_ERROR & vbCrLf)
	End Function

	''' <summary></summary>
	''' <param name="Var1"></param>
	''' <param name="Var2"></param>
	''' <param name="Criteria"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	''' 0 compares safely
	Friend Function NearRealNumbers(ByRef Var1 As Object, ByRef Var2 As Object, Optional ByRef Criteria As Double = 0.99999) As Boolean
		' Var2 is the reference. Var1 must lie within Var2 +/- |Var2|*(1 - Criteria), or within
		' +/-(1 - Criteria) absolutely when |Var2| is smaller than that margin. With the default
		' 0.99999 and Var2 = 100 the band is 99.999 to 100.001; with Var2 = 0 it is +/-0.00001. A
		' conversion failure returns False.
		Dim BVar1, BVar2 As Double
		Dim UpperLimit, LowerLimit As Double
		Dim DelVar As Double
		Dim DelCrit As Double

		Try
			BVar1 = Var1 'potential for overflow, messing around in this use

			BVar2 = Var2

			DelCrit = 1 - Criteria

			If Math.Abs(BVar2) < (DelCrit) Then
				UpperLimit = BVar2 + (DelCrit)
				LowerLimit = BVar2 - (DelCrit)
			Else
				DelVar = (BVar2 * DelCrit)
				UpperLimit = BVar2 + Math.Abs(DelVar)
				LowerLimit = BVar2 - Math.Abs(DelVar)
			End If

			If (BVar1 <= UpperLimit And BVar1 >= LowerLimit) Then
				NearRealNumbers = True
			Else
				NearRealNumbers = False
			End If
		Catch ex As Exception
			Debug.Assert(False)
			GoTo ExitFunction
		End Try

ExitFunction:
	End Function

	''' <summary>Adds 1 to a value.</summary>
	''' <param name="Num1"></param>
	''' <remarks></remarks>
	Friend Sub Incr(ByRef Num1 As Integer)
		Num1 = Num1 + 1
	End Sub

	''' <summary>Subtracts 1 to a value.</summary>
	''' <param name="Num1">Numerical value to have 1 subtracted from it.</param>
	''' <remarks></remarks>
	Friend Sub Decr(ByRef Num1 As Integer)
		Num1 = Num1 - 1
	End Sub

	''' <summary>Is point inside rectangle?</summary>
	''' <param name="X1">X coordinant of the point in question.</param>
	''' <param name="Y1">Y coordinant of the point in question.</param>
	''' <param name="MinRectX">Minimum X value for the line to be within.</param>
	''' <param name="MaxRectX">Maximum X value for the line to be within.</param>
	''' <param name="MinRectY">Minimum Y value for the line to be within.</param>
	''' <param name="MaxRectY">Maximum Y value for the line to be within.</param>
	''' <param name="IncludeEdges">Option to include the detection of a point exactly on the limit.</param>
	''' <returns>Always False; no longer used.</returns>
	''' <remarks></remarks>
	Friend Function IsPointInRectangle_DEAD(ByRef X1 As Single, ByRef Y1 As Single, ByRef MinRectX As Single, ByRef MaxRectX As Single, ByRef MinRectY As Single, ByRef MaxRectY As Single, Optional ByRef IncludeEdges As Boolean = False) As Boolean
		'-- no longer used
		Return False
	End Function

	''' <summary>Calculates the highest value.</summary>
	''' <param name="TargetVal">"Y" value the highest significant number will be based from.</param>
	''' <param name="MustBeGreaterThan">Integer that the highest value will satisfy.</param>
	''' <returns>Integer to be used as the highest value.</returns>
	''' <remarks></remarks>
	Friend Function FindNearIntegerSpecial(ByRef TargetVal As Integer, Optional ByRef MustBeGreaterThan As Single = 0) As Integer
		Dim ReturnVal As Single
		Dim Val_Renamed As Integer
		Dim StringVal As String

		' Only 10..99 are stepped; anything else is returned unchanged, and MustBeGreaterThan is
		' ignored. Values move to the next step strictly above them, so an exact step value also
		' moves: 10 gives 12, 12 gives 14 and 95 gives 100.
		If TargetVal < 10 Or TargetVal >= 100 Then
			FindNearIntegerSpecial = TargetVal
			Exit Function
		End If
		ReturnVal = TargetVal
		Val_Renamed = TargetVal
		If Val_Renamed < 12 Then
			ReturnVal = 12
		ElseIf Val_Renamed < 14 Then
			ReturnVal = 14
		ElseIf Val_Renamed < 15 Then
			ReturnVal = 15
		ElseIf Val_Renamed < 16 Then
			ReturnVal = 16
		ElseIf Val_Renamed < 18 Then
			ReturnVal = 18
		ElseIf Val_Renamed < 20 Then
			ReturnVal = 20
		ElseIf Val_Renamed < 25 Then
			ReturnVal = 25
		ElseIf Val_Renamed < 30 Then
			ReturnVal = 30
		ElseIf Val_Renamed < 35 Then
			ReturnVal = 35
		ElseIf Val_Renamed < 40 Then
			ReturnVal = 40
		ElseIf Val_Renamed < 50 Then
			ReturnVal = 50
		ElseIf Val_Renamed < 60 Then
			ReturnVal = 60
		ElseIf Val_Renamed < 70 Then
			ReturnVal = 70
		ElseIf Val_Renamed < 75 Then
			ReturnVal = 75
		ElseIf Val_Renamed < 80 Then
			ReturnVal = 80
		ElseIf Val_Renamed < 90 Then
			ReturnVal = 90
		Else
			ReturnVal = 100
		End If
		If ReturnVal < MustBeGreaterThan Then
			ReturnVal = MustBeGreaterThan
		End If
		' The string round trip through CInteger rounds a fractional MustBeGreaterThan to a whole
		' number, with halves going to even.
		StringVal = ReturnVal
		FindNearIntegerSpecial = CInteger(StringVal)
	End Function

	''' <summary>Returns True when two values differ by a relative amount of eps or more.</summary>
	'''<param name="Var1">Current value.</param>
	'''<param name="Var2">Previous value.</param>
	'''<param name="eps">Relative tolerance.</param>
	'''<remarks></remarks>
	Friend Function ChangedAlotDouble(ByRef Var1 As Double, ByRef Var2 As Double, ByVal eps As Double) As Boolean


		' The change is measured relative to Var1. Example: Var1 100, Var2 99 and eps 0.02 give
		' 0.01, which does not count as a big change. When Var1 is 0, any nonzero Var2 counts as
		' changed.
		Dim test As Double

		'Check for 0 value input
		If Var1 <> 0 Then
			test = Math.Abs((Var1 - Var2) / Var1)
			If test < eps Then
				Return False
			Else
				Return True
			End If
		Else
			If Var2 <> 0 Then
				Return True
			Else
				Return False
			End If
		End If


	End Function

	''' <summary></summary>
	''' <param name="LocalConstants"></param>
	''' <param name="YValue"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Friend Function FindPolynomialRoot(ByRef LocalConstants() As Single, ByRef YValue As Object) As Double
		' Solves sum LocalConstants(k)*x^k = YValue for k = 0..4 with plain Newton steps from x =
		' 0, so LocalConstants needs indexes 0 to 4. X is folded to its absolute value after each
		' step, which keeps the search on x >= 0. The last X is returned even if 500 iterations
		' pass without meeting Eps.
		Dim RelativeError As Single, Eps As Single
		Dim Y As Double, DY As Double
		' -- unbounded root finding routine
		' -- uses one variable Newton's Method approach where increment is y/dy
		' -- this works because function is only 5th order polynomial in
		' -- one-variable.  This was consistent with old bounded approach with no
		'    iteration, x = -b/2(top)+sqrt(b^2+4*uc*(YValue - a))/2uc
		' -- (new x = x - y/(dy/Dx), Newton's succcessive approxiation)

		Eps = 0.00001
		' -- majority of TAPE tests pass unless root is within 0.0001 of actual lower limit
		'    --not enough dynamic range on current pump, phase2.dat
		'---- use as little value as possible to ensure robustness (y-accuracy required in root)

		'Newtonian build up of solution loop to with relative error <= Epsilon
		'also exits if number of iterations exceeds NumNewt iterations

		Dim X As Double = 0
		RelativeError = 1
		Dim NumNewt As Integer = 0


		While Not (RelativeError < Eps Or NumNewt > 500)
			NumNewt = NumNewt + 1
			Dim XNP1 As Double = X
			' -- find y and dy
			Y = -YValue
			DY = 0
			For i As Integer = 0 To 4
				Y = Y + LocalConstants(i) * Math.Pow(X, i)
				If i > 0 Then DY = DY + i * LocalConstants(i) * Math.Pow(X, i - 1)
			Next
			If DY = 0.0# Then DY = 0.00000000001
			X = X - (Y / DY)
			' -- if new root is invalid, use small divergence to make root diverge to non root
			' -- Note: this fix emphasizes the nature of the smooth Newton's method steps,

			X = Math.Abs(X)

			If (X <> 0) Then
				RelativeError = Math.Abs((X - XNP1) / X)
			Else
				RelativeError = Math.Abs(X - XNP1)
			End If
		End While
		WriteLog()
		FindPolynomialRoot = X

	End Function

	''' <summary>Formats number into a string.</summary>
	''' <param name="Number">Number string passed in.</param>
	''' <param name="SigFigs">Number of significant figures used in the number.</param>
	''' <param name="IExp">Exponential value.</param>
	''' <returns>String variable of the formated number.</returns>
	''' <remarks></remarks>
	''' Changed for speed and avoiding some locale invariance problems in formatting output
	Friend Function FormatNum(ByVal Number As String, ByRef SigFigs As Integer, ByRef IExp As Integer) As String
		' Formats to SigFigs significant figures. It switches to scientific form when IExp = 1, or
		' when the value is at least 10^SigFigs or below 0.1. Example: '123.456' with 4 figures
		' uses the pattern '000.0' and gives '123.5'.
		Dim FlowVal As Double
		Dim FormatString As String
		Dim IntPart, ScientificValue, DecPart, DecPtPresent, Len1, INeg, ExpPos, EPos As Integer
		Dim DecPtPos As Integer

		Do  'Keep recursing for a wider field until it fits
			FlowVal = Val(Number.Trim)
			If FlowVal < 0 Then
				INeg = 1
				FlowVal = Math.Abs(FlowVal)
			Else
				INeg = 0
			End If

			DecPtPresent = 0
			If (IExp = 1) Then
				ScientificValue = 1
				DecPart = SigFigs - 1
				ExpPos = 1
			ElseIf (FlowVal >= 10 ^ SigFigs) Or (FlowVal < 0.1) Then
				ScientificValue = 1
				DecPart = SigFigs - 1
				ExpPos = 1
			Else
				ScientificValue = 1
				DecPart = SigFigs
				DecPtPresent = 1
				' Finds how many integer digits the value has by testing 10^(SigFigs-1) downward.
				' ScientificValue becomes that count and DecPart the remaining figures. A value
				' between 0.1 and 1 matches none and keeps one integer digit with SigFigs
				' decimals; example: 0.5 with 3 figures gives '0.500'.
				For IntPart = 1 To SigFigs
					If (FlowVal >= CDouble(CommonStrings.ToSTR(10 ^ (SigFigs - IntPart)))) Then 'find decimal place, calls CDouble to avoid + missing column in truncated number
						ScientificValue = SigFigs - IntPart + 1
						DecPart = IntPart - 1
						DecPtPresent = 0
						Exit For
					End If
				Next IntPart

				ExpPos = 0
			End If

			'--Set output string based on parameters, ending zeros in decimal are not suppressed
			FormatString = New String("0"c, ScientificValue) & "." & New String("0"c, DecPart)
			If ExpPos = 1 Then FormatString = FormatString & "E+0"

			Number = Format(FlowVal, FormatString) 'replaces "0.00E+00" style formats here
			If INeg = 1 Then Number = "-" & Number

			If ExpPos = 0 Then
				Len1 = Number.Length
				DecPtPos = Number.IndexOf(".")
				If Not (DecPtPos > (SigFigs + INeg + 1)) Then
					DecPtPresent = DecPtPresent + 1
				End If
			Else
				EPos = Number.IndexOf("E")
				If Not (DecPtPos > SigFigs + 1) Then DecPtPresent = DecPtPresent + 1
				Len1 = EPos - 1
			End If

		Loop Until Len1 <= SigFigs + INeg + DecPtPresent

		Return Number

	End Function

	''' <summary>Finds the root.</summary>
	''' <param name="LocalConstants">Array of constants that makes up the curve.</param>
	''' <param name="CurveOrder">Order of the curve.</param>
	''' <param name="Root">The root being found.</param>
	''' <param name="XStart">Start "X" value.</param>
	''' <param name="OnlyPositiveRoot">Boolean value to find only positive roots.</param>
	''' <param name="OnlyNegativeRoot">Boolean value to find only negative roots.</param>
	''' <param name="MultipleUseSmallestAbs">Boolean value to decide to use smallest root.</param>
	''' <returns>Root ennumerator.</returns>
	''' <remarks></remarks>
	Friend Function FindRootD(ByRef LocalConstants() As Double, ByRef CurveOrder As Integer, ByRef Root As Double, Optional ByRef XStart As Double = 0.0#, Optional ByRef OnlyPositiveRoot As Boolean = False, Optional ByRef OnlyNegativeRoot As Boolean = False, Optional ByRef MultipleUseSmallestAbs As Boolean = True) As rootEnum
		' Now only used for case 1 to 2 at startup
		Dim ConstantA As Double
		Dim ConstantB As Double
		Dim ConstantD As Double
		Dim NewRoot1 As Double
		Dim NewRoot2 As Double
		Dim Epsilon As Single
		Dim RootDelta As Single
		Dim MaxIterations As Integer
		Dim C As Single
		Dim Xn, Xnp1 As Double
		Dim k As Integer
		Dim PolyValue, PolyFirstDerivative As Double

		' Same contract as FindRoot but in Double precision. Epsilon is fixed at 0.00001 instead
		' of being passed in.
		If OnlyPositiveRoot And OnlyNegativeRoot Then
			FindRootD = rootEnum.RootError
			Exit Function
		End If

		Select Case CurveOrder
			Case 0
				FindRootD = rootEnum.rootNone
			Case 1
				If LocalConstants(1) = 0 Then
					FindRootD = rootEnum.rootNone
				Else
					Root = -LocalConstants(0) / LocalConstants(1)
					If OnlyPositiveRoot And Root < 0.0# Then
						FindRootD = rootEnum.RootMultipleUnsatisfactory
					ElseIf OnlyNegativeRoot And Root > 0.0# Then
						FindRootD = rootEnum.RootMultipleUnsatisfactory
					Else
						FindRootD = rootEnum.RootUnique
					End If
				End If
			Case 2
				ConstantA = LocalConstants(2)
				ConstantB = LocalConstants(1)
				ConstantD = LocalConstants(0)
				If (ConstantB ^ 2 - 4.0# * ConstantA * ConstantD) < 0.0# Then
					FindRootD = rootEnum.RootImaginary
				ElseIf (ConstantB ^ 2 - 4.0# * ConstantA * ConstantD) = 0.0# Then
					' A zero discriminant gives the single repeated root -b/(2a).
					Root = -ConstantB / (2.0# * ConstantA)
					If OnlyPositiveRoot And Root < 0.0# Then
						FindRootD = rootEnum.RootMultipleUnsatisfactory
					ElseIf OnlyNegativeRoot And Root > 0.0# Then
						FindRootD = rootEnum.RootMultipleUnsatisfactory
					Else
						FindRootD = rootEnum.RootUnique
					End If
				Else
					NewRoot1 = (-ConstantB + Math.Sqrt((ConstantB ^ 2 - 4.0# * ConstantA * ConstantD))) / (2.0# * ConstantA)
					NewRoot2 = (-ConstantB - Math.Sqrt((ConstantB ^ 2 - 4.0# * ConstantA * ConstantD))) / (2.0# * ConstantA)
					If OnlyNegativeRoot = OnlyPositiveRoot Then
						FindRootD = rootEnum.RootMultiple
						' root values that satisfy both criteria or neither (used sometimes, but dangerous, be careful)
						If MultipleUseSmallestAbs Then
							If (Math.Abs(NewRoot1) <= Math.Abs(NewRoot2)) Then
								Root = NewRoot1
							Else
								Root = NewRoot2
							End If
						Else
							If (Math.Abs(NewRoot1) >= Math.Abs(NewRoot2)) Then
								Root = NewRoot1
							Else
								Root = NewRoot2
							End If
						End If
					ElseIf OnlyPositiveRoot And NewRoot1 < 0 And NewRoot2 < 0 Then
						FindRootD = rootEnum.RootMultipleUnsatisfactory
						Root = Maximum(NewRoot1, NewRoot2)
					ElseIf OnlyNegativeRoot And NewRoot1 > 0 And NewRoot2 > 0 Then
						FindRootD = rootEnum.RootMultipleUnsatisfactory
						Root = Maximum(NewRoot1, NewRoot2)
					ElseIf OnlyPositiveRoot And NewRoot1 >= 0 And NewRoot2 >= 0 Then
						FindRootD = rootEnum.RootMultiple
						If MultipleUseSmallestAbs Then
							Root = Minimum(NewRoot1, NewRoot2)
						Else
							Root = Maximum(NewRoot1, NewRoot2)
						End If
					ElseIf OnlyNegativeRoot And NewRoot1 <= 0 And NewRoot2 <= 0 Then
						FindRootD = rootEnum.RootMultiple
						If MultipleUseSmallestAbs Then
							Root = Maximum(NewRoot1, NewRoot2)
						Else
							Root = Minimum(NewRoot1, NewRoot2)
						End If
					ElseIf OnlyPositiveRoot And NewRoot1 >= 0 Then
						FindRootD = rootEnum.RootUnique
						Root = NewRoot1
					ElseIf OnlyPositiveRoot And NewRoot2 >= 0 Then
						FindRootD = rootEnum.RootUnique
						Root = NewRoot2
					ElseIf OnlyNegativeRoot And NewRoot1 <= 0 Then
						FindRootD = rootEnum.RootUnique
						Root = NewRoot1
					ElseIf OnlyNegativeRoot And NewRoot2 <= 0 Then
						FindRootD = rootEnum.RootUnique
						Root = NewRoot2
					ElseIf NewRoot2 >= 0 Then
						FindRootD = rootEnum.RootUnique
						Root = NewRoot2
					Else
						WriteLog()
						FindRootD = rootEnum.RootError
					End If
				End If
			Case Is >= 3
				Epsilon = 0.00001
				MaxIterations = 10000
				C = 0.05F
				k = 0
				RootDelta = 1.0F
				Xn = XStart
				Do Until RootDelta < Epsilon Or k > MaxIterations
					k = k + 1
					PolyValue = GetPolyValueD(Xn, LocalConstants, CurveOrder)
					PolyFirstDerivative = GetPolyFirstDerivativeD(Xn, LocalConstants, CurveOrder)

					Xnp1 = Xn

					If PolyFirstDerivative = 0.0# Then
						PolyFirstDerivative = 0.00000000001
					End If
					' Same damped step as FindRoot: 5% of the full Newton step.
					Xn = Xn - ((C * PolyValue) / PolyFirstDerivative)
					If Xn <> 0.0# Then
						RootDelta = Math.Abs((Xn - Xnp1) / Xn)
					Else
						RootDelta = Math.Abs(Xn - Xnp1)
					End If

				Loop

				If k > MaxIterations Then
					FindRootD = rootEnum.RootError
				Else
					If OnlyPositiveRoot And Xn < 0.0# Then
						Root = Xn
						FindRootD = rootEnum.RootMultipleUnsatisfactory
					ElseIf OnlyNegativeRoot And Xn > 0.0# Then
						Root = Xn
						FindRootD = rootEnum.RootMultipleUnsatisfactory
					Else
						Root = Xn
						FindRootD = rootEnum.RootMultiple
					End If
				End If
		End Select

	End Function

	''' <summary>Formatts number to have minimum number of digits.</summary>
	''' <param name="Number">Double value of number.</param>
	''' <param name="MaxNumber">Maximum number in set.</param>
	''' <param name="MinNumber">Minimum number in set.</param>
	''' <param name="MinDigits">Minimum number of digits when formatted.</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Friend Function FormattedNumber(ByVal Number As Double, ByVal MaxNumber As Double, ByVal MinNumber As Double, Optional ByVal MinDigits As Integer = -1) As String
		' Builds a VB Format pattern from the OutputData settings and formats Number with it. If
		' formatting throws, the error is logged and Nothing is returned.
		Dim NewNum As String
		Dim i, DigsBefore, DigsAfter, DigitsToShow, ExpChar As Integer

		Try

			' A negative MinDigits, the default, takes OutputData.Digits.
			If MinDigits < 0 Then MinDigits = OutputData.Digits

			' ExpChar is -1 or 0, so it can stand as True or False in the Or test further down.
			If OutputData.Exponential = ExponentialEnum.Exponential Then
				ExpChar = -1
			Else
				ExpChar = 0
			End If

			'determine display lengths
			If OutputData.DecAlign = DecAlignEnum.decFormat Then
				DigitsToShow = MinDigits '
				If Number <> 0.0# Then
					' DigsBefore is the decimal exponent, floor(log10|x|), with 2.302585 standing
					' for ln 10. The 1.00001 factor lifts exact powers of ten whose log comes out
					' slightly low. Example: 1000 gives 3, and 0.05 gives -2.
					DigsBefore = Int(System.Math.Log(System.Math.Abs(Number) * 1.00001) / 2.302585)
				Else
					DigsBefore = 0
				End If
			Else ' INT or DEC align
				' In INT or DEC alignment the digit counts come from MaxNumber and MinNumber, not
				' from Number, so every value formatted with the same pair gets the same pattern.
				' When both are zero, DigsBefore is 1 and DigsAfter is 0.
				If MaxNumber <> 0.0# Then
					DigsBefore = Int(System.Math.Log(System.Math.Abs(MaxNumber) * 1.00001) / 2.302585)
				Else
					DigsBefore = 1
				End If
				If MinNumber <> 0.0# Then
					DigsAfter = Int(System.Math.Log(System.Math.Abs(MinNumber) * 1.00001) / 2.302585)
				Else
					DigsAfter = DigsBefore
				End If

				If MaxNumber = 0.0# And MinNumber = 0.0# Then
					DigsAfter = DigsBefore - 1
				End If

				DigitsToShow = MinDigits + DigsBefore - DigsAfter  '5+3-3 = 5 (4+2-3=3)
				'need to move description if number is too long, switch to scientific if described
				'below minimum places
				'possibily could get a case where scientific could be avoided through swithing decal pos
				'but unlikely enough to bother, worst case is we get into scientific when we don't need to
				If OutputData.DecAlign >= DecAlignEnum.decInteger Then
					'the picky scientific notation check does not happen for DecAlignEnum.decTime or DecAlignEnum.decDescription
					If (DigsBefore - DigsAfter) > OutputData.Limit Then
						If (OutputData.DecAlign = DecAlignEnum.decInteger) Then
							DigitsToShow = MinDigits
							If Number <> 0.0# Then
								DigsBefore = Int(System.Math.Log(System.Math.Abs(Number) * 1.00001) / 2.302585)
							Else
								DigsBefore = 0
							End If
						Else
							DigitsToShow = MinDigits
							ExpChar = -1
						End If
					End If
				End If
			End If

			' took away the explicit flexibility of scientific notation use here for less than 3 magnitudes but replaced it with <= 5
			' note this makes abs(DigsBefore - DigsAfter) <= 5 act the same as abs(DigsBefore) <= 5
			' since (DigsBefore - DigsAfter) is no longer ever zero ( +1 - 1 = 0 no longer used, DigsAfter always at least one less than DigsBefore)
			' should not be scientific notation for 0 and 1 (which is 5 magnitudes) or up to 7200 and up, but be for anything less than 1 and more 73738 and above
			If (DigsBefore <= -3 Or ExpChar) Then
				'need to expand a bit here for really small
				NewNum = "0." & ""
				For i = 1 To MinDigits - 1
					NewNum = NewNum & "0"
				Next
				NewNum = NewNum & "E+00"
			ElseIf (DigsBefore - DigsAfter) >= 8 Then
				NewNum = "0." & ""
				For i = 1 To MinDigits - 1
					NewNum = NewNum & "0"
				Next
				NewNum = NewNum & "E+00"
			ElseIf DigsBefore < 0 Then
				NewNum = "0." & ""
				For i = 1 To DigitsToShow - DigsBefore - 1
					NewNum = NewNum & "0"
				Next
			ElseIf DigsBefore >= 9 Then
				NewNum = "0." & ""
				For i = 1 To MinDigits - 1
					NewNum = NewNum & "0"
				Next
				NewNum = NewNum & "E+00"
			Else
				NewNum = ""
				' Builds '#' digits with a ',' before every group of three, followed by one
				' required '0'. Example: DigsBefore 4 and DigitsToShow 6 give '##,##0.0', which
				' prints 12345.6 as 12,345.6 with the culture's separators.
				For i = 1 To DigsBefore
					NewNum = NewNum & "#"
					If ((((DigsBefore - i + 1) Mod 3 = 0) And i <> DigsBefore)) Then
						NewNum = NewNum & ","
					End If
				Next
				NewNum = NewNum & "0"
				If (DigitsToShow > DigsBefore) Then
					NewNum = NewNum & "."
					For i = 1 To DigitsToShow - DigsBefore - 1
						NewNum = NewNum & "0"
					Next
				End If
			End If

			' When no decimal places are requested the pattern ends in '.', and the point is
			' dropped.
			If (NewNum.Substring(NewNum.Length - 1) = ".") Then
				NewNum = NewNum.Substring(0, NewNum.Length - 1)
			End If

			FormattedNumber = Format(Number, NewNum)

		Catch ex As Exception
			WriteLog()
		End Try

	End Function

	''' <summary></summary>
	''' <param name="X"></param>
	''' <param name="X1"></param>
	''' <param name="X2"></param>
	''' <param name="Y1"></param>
	''' <param name="Y2"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Friend Function Interpolate_Y_Double(ByVal X As Double, ByVal X1 As Double, ByVal X2 As Double, ByVal Y1 As Double, ByVal Y2 As Double) As Double
		' Same as Interpolate_Y but in Double. Coincident X1 and X2 return Y1 and are logged.
		If X2 - X1 <> 0.0# Then
			Interpolate_Y_Double = Y1 + ((X - X1) * (Y2 - Y1) / (X2 - X1))
		Else
			Interpolate_Y_Double = Y1
			WriteLog()
		End If
	End Function

	''' <summary>This subroutine returns the constants of a polynomial curve fit.</summary>
	''' <param name="XData">Array of "X" cordinant values to complete the Gause Matrix.</param>
	''' <param name="YData">Array of "Y" cordinant values to complete the Gause Matrix.</param>
	''' <param name="ArraySize">Length of the array to be operated on.</param>
	''' <param name="CurveOrder">Order of the equation-curve to be used</param>
	''' <param name="Constants_Renamed">Final constants to determine the equation.</param>
	''' <remarks></remarks>
	Friend Sub PolynomialCurveFitD(ByRef XData() As Double, ByRef YData() As Double, ByRef ArraySize As Integer, ByRef CurveOrder As Integer, ByRef Constants_Renamed() As Double)
		Dim j, k, i As Integer
		Dim AugMtx(,) As Double  'array to hold the Synthetic Division results, with
		'valid points in both indexes (1 To CurveOrder + 1)
		Dim Coefs() As Double 'array to hold the coefficients for computing the derivatives of the Chebyshev polynomial with valid points at index 1 To order + 1

		If EXE_Mode Then
			On Error GoTo ErrHandler
		End If

		' Same as PolyCurveFit but in Double, including lowering the caller's CurveOrder. The
		' coefficients are copied without the finite check.
		If CurveOrder + 1 >= ArraySize Then
			CurveOrder = ArraySize - 1
		End If

		ReDim AugMtx(CurveOrder + 1, CurveOrder + 1)
		ReDim Coefs(CurveOrder + 1)

		For i = 1 To ArraySize
			'accumulate the elements of the Augmented Matrix
			For j = 1 To CurveOrder + 1
				For k = 1 To CurveOrder + 1
					AugMtx(j, k) = AugMtx(j, k) + XData(i) ^ (j + k - 2)
				Next k
				Coefs(j) = Coefs(j) + YData(i) * XData(i) ^ (j - 1)
			Next j
		Next i

		GaussElimStandard(AugMtx, Coefs, CurveOrder + 1)

		For j = 1 To CurveOrder + 1
			Constants_Renamed(j - 1) = Coefs(j)
		Next j

		Exit Sub

ErrHandler:
		WriteLog()
		RENVEVIAMsgBox("PolynomialCurveFitD: " & MsgString_ERROR & vbCrLf)
	End Sub

	''' <summary>Returns the sign of a function and returns +1 for positive values, and 0 for negative values.</summary>
	''' <param name="DataValue">Variant data type value of a function.</param>
	''' <param name="TreatZeroAsPositive">Boolean value option where zero is the value. Including zero.</param>
	''' <returns>The sign of a value as either +1 or -1.</returns>
	''' <remarks></remarks>
	Friend Function Sign(ByRef DataValue As Object, Optional ByRef TreatZeroAsPositive As Boolean = True) As Integer
		Dim Value As Object

		Value = DataValue
		' Zero gives 1 by default, or 0 when TreatZeroAsPositive is False; negative values give
		' -1.
		If Value > 0 Then
			Sign = 1
		ElseIf Value = 0 Then
			If TreatZeroAsPositive Then
				Sign = 1
			Else
				Sign = 0
			End If
		Else
			Sign = -1
		End If
	End Function

	''' <summary>Changes a number into scientific Notation.</summary>
	''' <param name="NumString">"Double" &/or "Single" variant to be converted into Scientific Notation.</param>
	''' <param name="Digits">Option not to use.</param>
	''' <returns></returns>
	''' <remarks></remarks>
	''' Created so as to not ever use Format in Scientific notation mode
	' could not avoid exceptions in Format formatting specifier randomly with <> number
	''' 
	Public Function ScientificNotation(ByVal NumString As Object, ByVal Digits As Integer) As String
		Dim Specifier As String
		Dim Indexer As Integer
		' Digits is clamped to 0..10. A value of 0 selects a pattern with one to eight decimals;
		' otherwise the output has Digits significant figures. Example: 3 builds '0.00e+00', so
		' 12345 prints as 1.23e+04.
		If Digits < 0 Then Digits = 0 Else If Digits > 10 Then Digits = 10
		If Digits = 0 Then 'default
			Return Format(NumString, "0.0#######e+00") 'Up to 8 places are used in output forms
		Else
			Specifier = "0."
			For Indexer = 1 To Digits - 1
				Specifier = Specifier & "0"
			Next
			Specifier = Specifier & "e+00"
			Return Format(NumString, Specifier)
		End If
	End Function

	''' <summary>Interpolatets where the point of intersection on the plot is.</summary>
	''' <param name="X1">X cordinant 1 in a two-dimentional coordinant system.</param>
	''' <param name="x2">X cordinant 2 in a two-dimentional coordinant system.</param>
	''' <param name="x3">X cordinant 3 in a two-dimentional coordinant system.</param>
	''' <param name="x4">X cordinant 4 in a two-dimentional coordinant system.</param>
	''' <param name="Y1">Y cordinant 1 in a two-dimentional coordinant system.</param>
	''' <param name="y2">Y cordinant 2 in a two-dimentional coordinant system.</param>
	''' <param name="y3">Y cordinant 3 in a two-dimentional coordinant system.</param>
	''' <param name="y4">Y cordinant 4 in a two-dimentional coordinant system.</param>
	''' <param name="x">X point where the intersect is.</param>
	''' <param name="Y">Y point where the intersect is</param>
	''' <remarks></remarks>
	Friend Sub InterpolateTwoLineIntersection(ByVal X1, ByVal x2, ByVal x3, ByVal x4, ByVal Y1, ByVal y2, ByVal y3, ByVal y4, ByRef x, ByRef Y)
		' this routine finds where two lines intersect, given 4 coordinates,using the
		' parametrc form of 2 linear functions that can be used if the lines are vertical

		Dim InvSlope1, InvSlope2 As Single

		' Both values are ordinary dy/dx slopes. Example: (0,0)-(1,1) and (0,2)-(2,0) give slopes
		' 1 and -1, and the lines meet at (1, 1).
		InvSlope1 = (y2 - Y1) / (x2 - X1) 'can give divide by zero error
		InvSlope2 = (y4 - y3) / (x4 - x3) 'can give divide by zero error
		x = ((y3 - Y1 + (X1 * InvSlope1) - (x3 * InvSlope2)) / (InvSlope1 - InvSlope2)) 'can give divide by zero error
		Y = Interpolate_Y(x, X1, x2, Y1, y2)
	End Sub

	''' <summary>Finds the index just before the specified single value. </summary>
	''' <param name="ValueToFind">The single value being looked for</param>
	''' <param name="ArrayToLookIn">The array to find the ValueToLookFor in</param>
	''' <param name="NumItems">The number of items to consider, if you use an extra field containing the number of items, this is it</param>
	''' <param name="ArrayIsDecending">Option where if there are items in the array or curve that are already decending. </param>
	''' <returns>The index just below or at ValueToFind or in the case of vales or curves declared decending just above or at ValueToFind</returns>
	''' <remarks>Only valid if the array/curve is monotonically increasing (or decending)</remarks>
	Friend Function FindIndexJustAfterSingle(ByVal ValueToFind As Single, ByVal ArrayToLookIn() As Single, ByVal NumItems As Integer, Optional ByVal ArrayIsDecending As Boolean = False) As Integer
		Dim i As Integer, ReturnVal As Integer

		' The array is 1-based. Ascending: returns the first index whose value is at or above
		' ValueToFind. Descending: returns the first index at or below it. When none qualifies
		' NumItems is returned, so a value beyond the last item maps to the last index. Example:
		' {_, 1, 3, 5} with 4 gives 3.
		ReturnVal = NumItems

		If ArrayIsDecending = False Then
			For i = 1 To NumItems
				If ValueToFind <= ArrayToLookIn(i) Then
					ReturnVal = i
					Exit For
				End If
			Next
		Else
			For i = 1 To NumItems
				If ValueToFind >= ArrayToLookIn(i) Then
					ReturnVal = i
					Exit For
				End If
			Next
		End If

		Return ReturnVal
	End Function

	''' <summary>Finds the index just before the specified single value. </summary>
	''' <param name="ValueToFind">The single value being looked for</param>
	''' <param name="ArrayToLookIn">The array to find the ValueToLookFor in</param>
	''' <param name="NumItems">The number of items to consider, if you use an extra field containing the number of items, this is it</param>
	''' <param name="ArrayIsDecending">Option where if there are items in the array or curve that are already decending. </param>
	''' <returns>The index just below or at ValueToFind or in the case of vales or curves declared decending just above or at ValueToFind</returns>
	''' <remarks>Only valid if the array/curve is monotonically increasing (or decending)</remarks>
	Friend Function FindIndexJustAfterInteger(ByVal ValueToFind As Single, ByVal ArrayToLookIn() As Integer, ByVal NumItems As Integer, Optional ByVal ArrayIsDecending As Boolean = False) As Integer
		Dim i As Integer, ReturnVal As Integer

		' Same rules as the Single version. ValueToFind stays Single and is compared against the
		' Integer entries.
		ReturnVal = NumItems

		If ArrayIsDecending = False Then
			For i = 1 To NumItems
				If ValueToFind <= ArrayToLookIn(i) Then
					ReturnVal = i
					Exit For
				End If
			Next
		Else
			For i = 1 To NumItems
				If ValueToFind >= ArrayToLookIn(i) Then
					ReturnVal = i
					Exit For
				End If
			Next
		End If

		Return ReturnVal
	End Function

	''' <summary>Finds the index just before the specified single value. </summary>
	''' <param name="ValueToFind">The single value being looked for</param>
	''' <param name="ArrayToLookIn">The array to find the ValueToLookFor in</param>
	''' <param name="LowerBoundExtrapolationFlag">If True, operates as FindIndexJustBeforeSingle</param>
	''' <param name="UpperBoundExtrapolationFlag">If True, operates as FindIndexJustALaterSingle</param>
	''' <param name="AtIndex">An Integer variable that tells at which index ValueToFind equals a value in ArrayToLookIn (to within a crit value)</param>
	''' <param name="LowerBoundIndex">The largest index of all indicies that have a value smaller than ValueToFind, -1 if AtIndex > 0</param>
	''' <param name="UpperBoundIndex">The smallest index of all indicies that are larger than ValueToFind, -1 if AtIndex > 0</param>
	''' <remarks>Only valid if the array/curve is monotonically increasing (or decending)</remarks>
	Friend Sub FindBoundingIndicies(ByVal ValueToFind As Single, ByVal ArrayToLookIn() As Single, ByVal LowerBoundExtrapolationFlag As Boolean, ByVal UpperBoundExtrapolationFlag As Boolean, ByRef AtIndex As Integer, ByRef LowerBoundIndex As Integer, ByRef UpperBoundIndex As Integer)
		' ByVal for safety and thread safety
		Dim i As Integer
		Dim Test As Boolean



		' Unlike the FindIndexJust routines, this array is 0-based. A value counts as 'at' an
		' entry by NearRealNumbers with its default relative tolerance of 1E-5. Example: {10, 20,
		' 30} with 25 gives LowerBoundIndex 1 and UpperBoundIndex 2; with 20 it gives AtIndex 1.
		AtIndex = -1
		LowerBoundIndex = -1
		UpperBoundIndex = -1

		For i = 0 To ArrayToLookIn.Length - 1
			Test = NearRealNumbers(ValueToFind, ArrayToLookIn(i))
			If Test = True Then
				AtIndex = i
				Exit For
			ElseIf ValueToFind > ArrayToLookIn(i) Then
				LowerBoundIndex = i
			ElseIf ValueToFind < ArrayToLookIn(i) Then
				UpperBoundIndex = i
				Exit For
			End If
		Next

		' Above the last value, LowerBoundExtrapolationFlag makes the last two indexes bracket the
		' value for extrapolation; without it, AtIndex is clamped to the last index. Below the
		' first value, UpperBoundExtrapolationFlag plays the same role with the first two.
		' Extrapolation needs at least two elements.
		If LowerBoundIndex = ArrayToLookIn.Length - 1 Then
			If LowerBoundExtrapolationFlag = True Then
				LowerBoundIndex = ArrayToLookIn.Length - 2
				UpperBoundIndex = ArrayToLookIn.Length - 1
			Else
				AtIndex = LowerBoundIndex
			End If
		ElseIf UpperBoundIndex = 0 Then
			If UpperBoundExtrapolationFlag = True Then
				LowerBoundIndex = 0
				UpperBoundIndex = 1
			Else
				AtIndex = UpperBoundIndex
			End If
		End If
	End Sub

	''' <summary>Returns all the change elements between two scenarios and the parent.</summary>
	''' <param name="ParentList"></param>
	''' <param name="ScenarioList"></param>
	''' <param name="ItemCount"></param>
	''' <param name="ChangeArray"></param>
	''' <remarks></remarks>
	Friend Sub CompareLists(ByRef ParentList As SortedList(Of Integer, Integer), ByRef ScenarioList As SortedList(Of Integer, Integer), ByRef ItemCount As Integer, ByRef ChangeArray() As Integer)
		'returns all of the change elements between two scenarios and the parent
		Dim CurrentKey As Integer

		'initialize to no change
		ItemCount = 0
		' ChangeArray is 1-based, with slot 0 unused. Added keys come first in ascending order,
		' followed by deleted keys stored negated. Example: parent {1, 2} and scenario {2, 3} give
		' ItemCount 2 with entries 3 and -1.
		ReDim ChangeArray(ItemCount)

		'compare the keys in the scenario to those in the comparison list
		'look for new keys
		For Each CurrentKey In ScenarioList.Keys
			'is key in the base list
			If ParentList.ContainsKey(CurrentKey) Then
				'nothing to do here
			Else
				'flag this as a new element
				ItemCount = ItemCount + 1
				ReDim Preserve ChangeArray(ItemCount)
				ChangeArray(ItemCount) = CurrentKey
			End If
		Next

		'look for deleted keys
		For Each CurrentKey In ParentList.Keys
			'is key in the comparison list
			If ScenarioList.ContainsKey(CurrentKey) Then
				'nothing to do here
			Else
				'flag this as a deleted element
				ItemCount = ItemCount + 1
				ReDim Preserve ChangeArray(ItemCount)
				'deleted IDs will be negative
				ChangeArray(ItemCount) = -1 * CurrentKey
			End If
		Next

	End Sub


	''' <summary>Function to compare to see if two arrays match.
	''' This will compare multi dimensional arrays.</summary>
	Friend Function CompareArrays(ByVal Array1 As Object, ByVal Array2 As Object) As Boolean

		'Returns true if all of the values in the arrays match
		If Array1.Rank <> Array2.Rank Then Return False
		' Late-bound: both arguments must be arrays, and elements are compared with VB's Object
		' rules.
		If Array1.Length <> Array2.Length Then Return False

		If Array1.rank = 1 Then
			For i As Integer = 0 To (Array1.length - 1)
				If Array1(i) <> Array2(i) Then
					Return False
				End If
			Next
		ElseIf Array1.rank = 2 Then
			For i As Integer = 0 To (Array1.getlength(0) - 1)
				For j As Integer = 0 To Array1.getlength(1) - 1
					If Array1(i, j) <> Array2(i, j) Then
						Return False
					End If
				Next
			Next
		End If

		Return True
	End Function

	''' <summary></summary>
	''' <param name="TestDouble"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Friend Function IsValidDouble(ByRef TestDouble As Double) As Boolean

		If Double.IsNaN(TestDouble) = True Then
			Return False
		ElseIf Double.IsInfinity(TestDouble) = True Then
			Return False
		Else
			Return True
		End If
	End Function

	''' <summary></summary>
	''' <param name="TestSingle"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Friend Function IsValidSingle(ByRef TestSingle As Single) As Boolean

		If Single.IsNaN(TestSingle) = True Then
			Return False
		ElseIf Single.IsInfinity(TestSingle) = True Then
			Return False
		Else
			Return True
		End If
	End Function
	Friend Function dbgGetGraphMaxPointForGivenOpPoint(ByVal P As Single, ByVal x1 As Single, ByVal n As Integer, ByVal m As Integer) As Single
		' This equals x1 + (P - x1)*(n - 1)/m. Example: P 10, x1 2, n 5 and m 4 give 2 + 8*4/4 =
		' 10.
		Return P * (n - 1) / m - x1 * (n - 1) / m + x1
	End Function

	Friend Enum ValidationDataType
		Int
		[Float]
		DoubleFloat
	End Enum
	Friend Function ValueOK(ByVal ValueIn As String, ByVal LowerBoundIn As String, ByVal LowerInclusive As Boolean, ByVal UpperBoundIn As String, ByVal UpperInclusive As Boolean, ByVal DataType As ValidationDataType) As Boolean


		If String.IsNullOrEmpty(ValueIn) OrElse
			String.IsNullOrWhiteSpace(ValueIn) Then Return False

		Dim IntConvertedValue, IntLowerBoundValue, IntUpperBoundValue As Integer
		Dim SingleConvertedValue, SingleLowerBoundValue, SingleUpperBoundValue As Single
		Dim DoubleConvertedValue, DoubleLowerBoundValue, DoubleUpperBoundValue As Double

		Select Case DataType
			Case ValidationDataType.Int
				' The bound strings are converted with VB's culture-aware rules and throw if they
				' are not numbers. ValueIn itself is checked with TryParse, so bad input just
				' returns False. Example: Int '10' with bounds '0' inclusive and '10' exclusive
				' fails, while '9' passes.
				IntLowerBoundValue = LowerBoundIn
				IntUpperBoundValue = UpperBoundIn
				If Not Integer.TryParse(ValueIn, IntConvertedValue) Then Return False
				If (LowerInclusive AndAlso IntConvertedValue < IntLowerBoundValue) OrElse
					(Not LowerInclusive AndAlso IntConvertedValue <= IntLowerBoundValue) OrElse
					(UpperInclusive AndAlso IntConvertedValue > IntUpperBoundValue) OrElse
					(Not UpperInclusive AndAlso IntConvertedValue >= IntUpperBoundValue) Then
					Return False
				End If

			Case ValidationDataType.Float
				SingleLowerBoundValue = LowerBoundIn
				SingleUpperBoundValue = UpperBoundIn
				If Not Single.TryParse(ValueIn, SingleConvertedValue) Then Return False
				If (LowerInclusive AndAlso SingleConvertedValue < SingleLowerBoundValue) OrElse
					(Not LowerInclusive AndAlso SingleConvertedValue <= SingleLowerBoundValue) OrElse
					(UpperInclusive AndAlso SingleConvertedValue > SingleUpperBoundValue) OrElse
					(Not UpperInclusive AndAlso SingleConvertedValue >= SingleUpperBoundValue) Then
					Return False
				End If

			Case ValidationDataType.DoubleFloat
				DoubleLowerBoundValue = LowerBoundIn
				DoubleUpperBoundValue = UpperBoundIn
				If Not Double.TryParse(ValueIn, DoubleConvertedValue) Then Return False
				If (LowerInclusive AndAlso DoubleConvertedValue < DoubleLowerBoundValue) OrElse
					(Not LowerInclusive AndAlso DoubleConvertedValue <= DoubleLowerBoundValue) OrElse
					(UpperInclusive AndAlso DoubleConvertedValue > DoubleUpperBoundValue) OrElse
					(Not UpperInclusive AndAlso DoubleConvertedValue >= DoubleUpperBoundValue) Then
					Return False
				End If

		End Select

		Return True
	End Function

	''' <summary>
	''' Produces a series that is the cross interpolated value of two series.
	''' </summary>
	''' <param name="SeriesOne">A series of points in form of x is the primary variable and y is the output to be cross interpolated over to.</param>
	''' <param name="SeriesTwo">A series ased in in form of x is the control variable, y is the value recorded from SeriesOne</param>
	''' <param name="SwapSeriesTwoCols">
	''' When true, this swaps the X and Y of series two before performing the interpolation.
	''' This allows cross interpolation to be performed over multiple inputs when used recursively.
	''' </param>
	''' <remarks></remarks>
	Public Function GetCrossInterpolatedSeries(ByVal SeriesOne As List(Of PointF), ByVal SeriesTwo As List(Of PointF), Optional ByVal SwapSeriesTwoCols As Boolean = False) As List(Of PointF)
		' Within each segment of SeriesOne, x is linear in y. StartX below is the x at which that
		' segment reaches a given y. The output pairs SeriesOne's x with SeriesTwo's y, read at
		' SeriesOne's y, and adds a point wherever an x value of SeriesTwo falls strictly inside
		' the segment's y range.
		Dim StartX, RunY, MTXOverMTY, COffset As Single

		' ConvertAll returns a new list, so the swap leaves the caller's list alone. Without the
		' swap, the Sort below reorders the caller's list in place.
		If SwapSeriesTwoCols Then
			SeriesTwo = SeriesTwo.ConvertAll(Of PointF)(Function(pt As PointF)
															Dim UsedToSwap As Single = pt.X
															pt.X = pt.Y
															pt.Y = UsedToSwap
															Return pt
														End Function)
		End If

		'Make sure that the second series is sorted in order of control outputs
		SeriesTwo.Sort(New PointFComparerX)

		Dim SeriesTwoMatrix As List(Of Single) = SeriesTwo.Select(Function(point As PointF) point.X).ToList()
		Dim NewSeries As New List(Of PointF)

		' MTXOverMTY is dx/dy of the segment, and COffset is set so that x = y*MTXOverMTY -
		' COffset passes through point i. Example: (0,10) to (4,20) gives 0.4 and COffset 4, so y
		' = 15 maps to x = 2. A flat segment (equal y) makes the slope infinite, but
		' FindPointsBetween returns nothing for it, so StartX is never computed from that slope.
		For i As Integer = 0 To SeriesOne.Count - 2

			'Calculate the slope of the section from point i to point i + 1
			MTXOverMTY = (SeriesOne(i + 1).X - SeriesOne(i).X) / (SeriesOne(i + 1).Y - SeriesOne(i).Y)

			'Calculate the Y intcpt of the extention of the slope from the last point in the segment of the series
			COffset = SeriesOne(i).Y * MTXOverMTY - SeriesOne(i).X

			'Add the starting point of the section from the original series
			NewSeries.Add(New PointF(SeriesOne(i).X, Interpolate(SeriesTwo, SeriesOne(i).Y)))

			'Find the points in the second series that are between the known output and the input values in the section of the original serires
			For Each Y As Single In FindPointsBetween(SeriesOne(i).Y, SeriesOne(i + 1).Y, SeriesTwoMatrix)

				'Calculate the new X by the combination of the first series control input and the second series value recorded
				'This is done by extending a line from the new input value to the line extention from the original constant input series
				'Then find where that new line crosses the line extention from the original constant input series
				StartX = (Y * MTXOverMTY) - COffset

				'The swapped Y value is computed.
				RunY = Interpolate(SeriesTwo, Y)

				'Add the new point to the cross interpolated series
				NewSeries.Add(New PointF(StartX, RunY))
			Next
		Next

		'Add the last item in series one to the cross interpolated series.
		NewSeries.Add(New PointF(SeriesOne(SeriesOne.Count - 1).X, Interpolate(SeriesTwo, SeriesOne(SeriesOne.Count - 1).Y)))

		Return NewSeries

	End Function

	''' <summary>
	''' Orders by X only. Points with equal X compare as equal, so List.Sort may put them in any
	''' order and BinarySearch may land on any of them.
	''' </summary>
	Public Class PointFComparerX
		Inherits Comparer(Of PointF)

		Public Overrides Function Compare(ByVal A As PointF, ByVal B As PointF) As Integer
			Return Comparer(Of Single).Default.Compare(A.X, B.X)
		End Function
	End Class

	''' <summary>
	''' Linear interpolation in a list sorted by ascending X with at least two points. Outside the
	''' range the first or last segment is extended. Example: (0,0) and (10,100) at 15 give 150.
	''' </summary>
	Public Function Interpolate(ByVal SourceSeries As List(Of PointF), ByVal XTarget As Single) As Single
		Dim PointOne, PointTwo As PointF

		'Determine the curve segment to be used for interpolation of the target point
		If XTarget < SourceSeries(0).X Then
			PointOne = SourceSeries(0)
			PointTwo = SourceSeries(1)
		ElseIf XTarget > SourceSeries(SourceSeries.Count - 1).X Then
			PointTwo = SourceSeries(SourceSeries.Count - 1)
			PointOne = SourceSeries(SourceSeries.Count - 2)
		Else

			'Find the point in the series where the target X is less than or equal to the source X
			Dim IndexOfXTarget As Integer = SourceSeries.BinarySearch(New PointF(XTarget, 0), New PointFComparerX)

			' A negative BinarySearch result is the bitwise complement of the index of the first
			' larger X. Not therefore gives the upper point, and the point before it is the lower.
			' The range checks above keep that index between 1 and Count - 1.
			If IndexOfXTarget < 0 Then
				'Math tricks to extrapolate an start/end point of the segment that the new point is between
				IndexOfXTarget = Not (IndexOfXTarget)
				PointOne = SourceSeries(IndexOfXTarget - 1)
				PointTwo = SourceSeries(IndexOfXTarget)
			Else
				'If the point already exists, return that point
				Return SourceSeries(IndexOfXTarget).Y
			End If
		End If

		'Calculate the slope of the segment
		Dim Slope As Single = (PointTwo.Y - PointOne.Y) / (PointTwo.X - PointOne.X)

		'Point slope interceptor equation
		Return PointOne.Y + (Slope * (XTarget - PointOne.X))

	End Function

	''' <summary>Returns the values of a sorted series that lie between Start and Stop, in the order of travel from Start to Stop.</summary>
	Private Function FindPointsBetween(ByVal Start As Single, ByVal [Stop] As Single, ByVal Series As List(Of Single)) As List(Of Single)
		Dim ReturnList As New List(Of Single)

		If Start = [Stop] Then
			Return ReturnList
		ElseIf Series.Count = 0 Then
			Return ReturnList
		Else
			' Series must be ascending, and both ends are exclusive. Example: {1, 2, 3, 4} from
			' 1.5 to 3.5 gives {2, 3}; from 3.5 to 1.5 it gives {3, 2}.
			Dim InRange As Boolean = False
			If Start < [Stop] Then
				For i As Integer = 0 To Series.Count - 1
					If InRange OrElse Series(i) > Start Then
						InRange = True
						If Series(i) >= [Stop] Then Exit For
						ReturnList.Add(Series(i))
					End If
				Next
			Else
				For i As Integer = Series.Count - 1 To 0 Step -1
					If InRange OrElse Series(i) < Start Then
						InRange = True
						If Series(i) <= [Stop] Then Exit For
						ReturnList.Add(Series(i))
					End If
				Next
			End If
			Return ReturnList
		End If

	End Function

	Public Function GetPointFDataFromGrid(ByVal Grid As C1FlexGridClassic, ByVal YColumn As Integer) As List(Of PointF)
		Dim x, y As Single
		Dim ReturnSeries As New List(Of PointF)
		' Row 0 is the header and column 1 holds x. Rows whose x does not parse are dropped, while
		' an unparsable y is kept as NaN to mark a gap for FillYGapsWithInterpolation. TryParse
		' uses the current culture.
		For iRow As Integer = 1 To Grid.Rows - 1
			If Single.TryParse(Grid.TextMatrix(iRow, 1), x) Then
				If Not Single.TryParse(Grid.TextMatrix(iRow, YColumn), y) Then y = Single.NaN
				ReturnSeries.Add(New PointF(x, y))
			End If
		Next

		Return ReturnSeries

	End Function

	''' <summary>
	''' Fills NaN y values by linear interpolation over the known points. Interpolate
	''' binary-searches FilterSeries, which keeps the input order, so the input must already be
	''' ascending in x.
	''' </summary>
	Public Function FillYGapsWithInterpolation(ByVal Series As List(Of PointF)) As List(Of PointF)
		Dim MyReturnSeries As New List(Of PointF)(Series)
		Dim FilterSeries As New List(Of PointF)
		For Each pt As PointF In Series

			If Not Single.IsNaN(pt.Y) Then FilterSeries.Add(pt)

		Next

		' Interpolate needs two points, so with fewer known values an empty list comes back, not
		' the input.
		If FilterSeries.Count < 2 Then Return New List(Of PointF)

		MyReturnSeries.Sort(New PointFComparerX)

		For i As Integer = 0 To MyReturnSeries.Count - 1

			If Single.IsNaN(MyReturnSeries(i).Y) Then MyReturnSeries(i) = New PointF(MyReturnSeries(i).X, Interpolate(FilterSeries, MyReturnSeries(i).X))

		Next

		Return MyReturnSeries

	End Function

	Public Function GenerateInterpolatedSeriesFromGrid(ByVal Grid As C1FlexGridClassic, ByVal YColumn As Integer) As List(Of PointF)
		Return FillYGapsWithInterpolation(GetPointFDataFromGrid(Grid, YColumn))
	End Function

	Public Function ExpandSortedSeriesWithInterpolation(ByVal Series As List(Of PointF), ByVal DesiredXCount As Integer, Optional KFactorMode As Boolean = False) As List(Of PointF)
		Dim Start As Single = Series.First.X
		Dim Range As Single = Series.Last.X - Start
		' Series must be ascending in x. DesiredXCount evenly spaced x values are generated from
		' the first x in steps of Range/DesiredXCount, so the last original x is not regenerated
		' but is kept from the input. Example: x from 0 to 10 with a count of 5 gives 0, 2, 4, 6
		' and 8.
		Dim Spacing As Single = Range / DesiredXCount

		Dim ReturnSeries As New List(Of PointF)(Series)

		For i As Integer = 0 To DesiredXCount - 1
			Dim NewX As Single = Start + i * Spacing
			If Not ReturnSeries.Any(Function(pt As PointF) pt.X = NewX) Then

				Dim AllowIntersertion As Boolean = False

				If KFactorMode Then

					' NewX never equals an existing x here, because those were skipped above.
					' BinarySearch is therefore negative, and its complement is the first original
					' point above NewX; it cannot be 0, since the first x is itself in the list.
					' KFactorMode only inserts between two positive neighbours.
					Dim BelowOldIndex As Integer = Series.BinarySearch(New PointF(NewX, 0), New PointFComparerX)

					BelowOldIndex = Not BelowOldIndex

					Dim PointOneK As Single = Series(BelowOldIndex).Y
					Dim PointTwoK As Single = Series(BelowOldIndex - 1).Y

					If PointOneK > 0 AndAlso PointTwoK > 0 Then
						AllowIntersertion = True
					End If
				End If

				If (Not KFactorMode) OrElse (KFactorMode AndAlso AllowIntersertion) Then
					ReturnSeries.Add(New PointF(NewX, Single.NaN))
				End If
			End If
		Next

		Return FillYGapsWithInterpolation(ReturnSeries)

	End Function

	Friend Function BuildSpline(ByVal InputPoints() As Tuple(Of Double, Double), Optional Order As Integer = 3) As SortedList(Of Double, Double())
		Dim MyList As New List(Of Double())
		For Each Pt As Tuple(Of Double, Double) In InputPoints
			MyList.Add({Pt.Item1, Pt.Item2})
		Next
		Return BuildSpline(MyList, Order)
	End Function

	''' <summary>
	''' Builds a natural cubic spline, with second derivative zero at both ends, through points
	''' given as {x, y}. The x values must be ascending and distinct. Each key is a segment's start
	''' x and maps to {a, b, c, d} for y = a + b*dx + c*dx^2 + d*dx^3, with dx = x - key. The last
	''' point is not a key, so evaluation past it uses the last segment.
	''' </summary>
	Friend Function BuildSpline(ByVal InputPoints As List(Of Double()), Optional Order As Integer = 3) As SortedList(Of Double, Double())
		'This function will follow the design of page 152 of Applied Numerical Analysis 3rd Edition by Curtis F Gerald and Patrick O Wheatley
		'Generate a cubic spline in form A0 + A1(x-x1) + A2(x-x1)2 + A3(x-x1)^3 for x from 1 to N-1
		'First order spline is supported in form A0 + A1(x-x1) for x from 1 to N-1

		'Works in format
		'InputDataPoints(0) = X(1)
		'InputDataPoints(0)(0) = Y(1)

		Dim N = InputPoints.Count - 1
		Dim A(N + 1), B(N), C(N + 1), D(N) As Double

		For i As Integer = 0 To N
			A(i) = InputPoints(i)(1)
		Next

		If Order = 3 Then
			'Find the F values (x(i+1) - x(i))
			Dim H(N) As Double
			For i As Integer = 0 To (N - 1)
				H(i) = InputPoints(i + 1)(0) - InputPoints(i)(0)
			Next

			'    3       3
			'ai+1  -  ai    ai+1 - ai
			'------------ - -------- for 1 < i < n-1
			'    H            H
			'    i-1          i


			Dim AC(N) As Double
			' AC is the right-hand side of the tridiagonal system for c. Example for (0,0), (1,1),
			' (2,0): H = {1, 1} and AC(1) = 3*(0 - 1) - 3*(1 - 0) = -6.
			For i As Integer = 1 To (N - 1)
				AC(i) = CDbl(3 / H(i)) * (A(i + 1) - A(i)) - CDbl(3 / H(i - 1)) * (A(i) - A(i - 1))
			Next

			'Solve the tridiagonal system for c(i) using equation (5.5) and (5.6) in the text.
			'c(0) = 0
			'c(n) = 0

			'1) 
			'l(0)   = 1     
			'mu(0)  = 0
			'z(0)   = 0
			Dim L(N + 1), Mu(N + 1), Z(N + 1) As Double
			L(0) = 1.0
			Z(0) = 0.0
			Mu(0) = 0.0

			'2) 
			'l(i)   = 2(x(i+1) - x(i-1)) - h(i-1) * mu(i-1)
			'mu(i)  = h(i) / l(i)                                   for 1 < i < (n - 1)
			'z(i)   = (A(i) - h(i-1) * z(i-1)) / l(i)                  for 1 < i < (n - 1)


			For i As Integer = 1 To (N - 1)

				' Forward sweep of the tridiagonal solve. 2*(x(i+1) - x(i-1)) equals 2*(H(i-1) +
				' H(i)), the diagonal. In the example L(1) = 4, Mu(1) = 0.25 and Z(1) = -1.5.
				L(i) = 2 * (InputPoints(i + 1)(0) - InputPoints(i - 1)(0)) - H(i - 1) * Mu(i - 1)
				Mu(i) = H(i) / L(i)
				Z(i) = (AC(i) - H(i - 1) * Z(i - 1)) / L(i)

			Next

			'3) Now we can use the iterative equations to find the coeff values
			'l(n)   = 1
			'z(n)   = 0
			'c(n)   = 0
			'b(i) = _a(i+1) - a(i)     _ c(i+1) + 2c(i)
			'        ----------- - h -----------------          for i = n-1, n-2,...,0
			'            h                   3
			'             i                                     
			'd(i) = c(i+1) - c(i)
			'       ----------
			'       3h 
			'         i

			L(N) = 1.0
			Z(N) = 0.0
			' c(N) = 0 is the natural end condition. c(0) also comes out 0, because Mu(0) and Z(0)
			' are both 0.
			C(N) = 0.0


			For i As Integer = (N - 1) To 0 Step -1
				' Back substitution. In the example C(1) = -1.5 gives B(1) = 0 and D(1) = 0.5;
				' then C(0) = 0, B(0) = 1.5 and D(0) = -0.5. Check: segment 0 at dx = 1 gives 0 +
				' 1.5 - 0 - 0.5 = 1.
				C(i) = Z(i) - Mu(i) * C(i + 1)

				B(i) = (A(i + 1) - A(i)) / H(i) - CDbl(H(i) * (C(i + 1) + 2 * C(i))) / 3
				D(i) = (C(i + 1) - C(i)) / CDbl(3 * H(i))
			Next
		ElseIf Order = 1 Then

			' Order 1 gives straight segments: b is each segment's slope, and c and d stay zero.
			' Any order other than 1 or 3 leaves b, c and d at zero, so each segment is flat at
			' its starting value.
			For i As Integer = 0 To (N - 1)
				B(i) = (InputPoints(i + 1)(1) - InputPoints(i)(1)) / (InputPoints(i + 1)(0) - InputPoints(i)(0))
				C(i) = 0
				D(i) = 0
			Next

		End If

		Dim ReturnList As New SortedList(Of Double, Double())

		For i As Integer = 0 To N - 1
			Try
				' A repeated x raises ArgumentException here, and only the first segment for that
				' x is kept.
				ReturnList.Add(InputPoints(i)(0), {A(i), B(i), C(i), D(i)})
			Catch ex As ArgumentException
				System.Diagnostics.Debug.Print("An attempt to add and existing key to the spline was made.")
			End Try
		Next

		Return ReturnList

	End Function

	Friend Function InterpolateFromSpline(ByVal Spline As SortedList(Of Double, Double()), ByVal TargetPoint As Double) As Double
		' Wraps the single target in a list and returns the only result.
		Return InterpolateFromSpline(Spline, New List(Of Double) From {TargetPoint})(0)
	End Function

	''' <summary>
	''' TargetPoints must be ascending. CurrentIndex only moves forward, so a target below the
	''' current segment is evaluated on that segment. Targets below the first key use the first
	''' segment, and targets at or past the last key use the last key's segment; both cases
	''' extrapolate.
	''' </summary>
	Friend Function InterpolateFromSpline(ByVal Spline As SortedList(Of Double, Double()), ByVal TargetPoints As List(Of Double)) As List(Of Double)
		'Uses target Points to find X value in the incrments to spline to interpolate Y
		'Spline needs to be sorted ascending

		'key = Xc
		'pair(0) = A
		'pair(1) = B
		'pair(2) = C
		'pair(3) = D

		Dim CurrentIndex As Integer = 0
		Dim ReturnValues As New List(Of Double)
		Dim Target As Double
		Dim Y As Double
		Dim FirstX As Double = Spline.Keys(0)
		Dim CurrentX As Double = FirstX
		Dim FinalX As Double = Spline.Keys(Spline.Count - 1)
		Dim LocalDelta As Double
		For i As Integer = 0 To TargetPoints.Count - 1
			Target = TargetPoints(i)

			'Advance to the section of the spline where the target point is between Xc(K) and Xc(K+1)
			If CurrentX <> FinalX Then
				If Target < FirstX Then
					CurrentX = FirstX
				Else
					' Leaving the loop at the final key stops Keys(CurrentIndex + 1) from being
					' read past the end.
					Do Until Target >= Spline.Keys(CurrentIndex) And Target < Spline.Keys(CurrentIndex + 1)
						CurrentIndex = CurrentIndex + 1
						CurrentX = Spline.Keys(CurrentIndex)
						If CurrentX = FinalX Then Exit Do
					Loop
				End If
			End If

			'Calculate the local Delta X from Xc
			LocalDelta = Target - CurrentX

			'Calculate the value of Y at the point based on the spline curve
			Y = Spline(CurrentX)(0) +
				Spline(CurrentX)(1) * LocalDelta +
				Spline(CurrentX)(2) * LocalDelta ^ 2 +
				Spline(CurrentX)(3) * LocalDelta ^ 3

			'Add the point to the output list
			ReturnValues.Add(Y)

		Next
		Return ReturnValues
	End Function

	Friend Sub TestSpline()
		Dim SampleSeries As New List(Of Double())
		SampleSeries.Add({0, 0})
		SampleSeries.Add({30, 0.059})
		SampleSeries.Add({40, 0.107})
		SampleSeries.Add({50, 0.176})
		SampleSeries.Add({60, 0.271})
		SampleSeries.Add({70, 0.405})
		SampleSeries.Add({75, 0.495})
		SampleSeries.Add({80, 0.6})
		SampleSeries.Add({90, 0.851})
		SampleSeries.Add({95, 0.9425})
		SampleSeries.Add({100, 1})

		Dim Spline As SortedList(Of Double, Double()) = BuildSpline(SampleSeries, 3)

		'for each 1X interpolated point
		Dim DesiredX As New List(Of Double)
		For i As Integer = 0 To 100
			DesiredX.Add(i)
		Next

		Dim ReturnPoints As New List(Of Double)
		ReturnPoints = InterpolateFromSpline(Spline, DesiredX)

		Dim OutputBuiler As New System.Text.StringBuilder

		For i As Integer = 0 To 100
			System.Diagnostics.Debug.Print(i.ToString & vbTab & ReturnPoints(i).ToString)
			OutputBuiler.AppendLine(i.ToString & vbTab & ReturnPoints(i).ToString)
		Next
		' Clipboard access needs an STA thread. The 101 values interpolated for x = 0..100 are
		' also printed to the debug output.
		My.Computer.Clipboard.SetText(OutputBuiler.ToString)

	End Sub

	Friend Sub Test_BinPack()

		Dim PipeList As New List(Of Pipe_Cls)

		Dim Test1 As New Pipe_Cls
		Test1.NSections = 4
		PipeList.Add(Test1)

		Dim Test11 As New Pipe_Cls
		Test11.NSections = 6
		PipeList.Add(Test11)


		Dim Test111 As New Pipe_Cls
		Test111.NSections = 4
		PipeList.Add(Test111)

		Dim Test1111 As New Pipe_Cls
		Test1111.NSections = 4
		PipeList.Add(Test1111)

		Dim Test11111 As New Pipe_Cls
		Test11111.NSections = 4
		PipeList.Add(Test11111)

		Dim Test111111 As New Pipe_Cls
		Test111111.NSections = 7
		PipeList.Add(Test111111)

		Dim Test1111111 As New Pipe_Cls
		Test1111111.NSections = 4
		PipeList.Add(Test1111111)

		Dim Test11111111 As New Pipe_Cls
		Test11111111.NSections = 4
		PipeList.Add(Test11111111)

		Dim Test111111111 As New Pipe_Cls
		Test111111111.NSections = 4
		PipeList.Add(Test111111111)

		Dim Test1111111111 As New Pipe_Cls
		Test1111111111.NSections = 5
		PipeList.Add(Test1111111111)

		Dim Test11111111111 As New Pipe_Cls
		Test11111111111.NSections = 4
		PipeList.Add(Test11111111111)

		Dim Test111111111111 As New Pipe_Cls
		Test111111111111.NSections = 5
		PipeList.Add(Test111111111111)

		Dim Test1111111111111 As New Pipe_Cls
		Test1111111111111.NSections = 4
		PipeList.Add(Test1111111111111)

		Dim Test11111111111111 As New Pipe_Cls
		Test11111111111111.NSections = 9
		PipeList.Add(Test11111111111111)

		' Fourteen pipes totalling 68 sections are packed into 4 bins using 10 search passes, with
		' debug output.
		Dim ReturnValue = MultiFit(PipeList, Function(pipe As Pipe_Cls) pipe.NSections, 4, 10, True)

	End Sub

	''' <summary>
	''' Performs a first fit descending bin packing algorithem
	''' Objects are given an object from the input which has a value on what it is sorted.
	''' Bin Items should be returned in the order they are put in.
	''' When sorting in descending order, a larger index of a group should be greater than a smaller index, but equality is allowed.
	''' </summary>
	''' <remarks></remarks>
	Friend Function FirstFitBinPack(ByVal Objects As IEnumerable, ByVal Selector As Func(Of Object, Double), ByVal BinCapacity As Double, Optional ByVal PrintDebug As Boolean = False, Optional ByVal SortObjects As Boolean = False) As List(Of List(Of Object))

		' Each object goes into the first existing bin whose current total plus the object's size
		' stays within BinCapacity, otherwise into a new bin. An object larger than BinCapacity
		' still gets a bin of its own. Example: sizes 9, 7, 6, 5, 5 with capacity 12 give bins
		' [9], [7, 5] and [6, 5].
		Dim ReturnList As New List(Of List(Of Object))

		'Sort the objects by their sort key in descending order
		Dim SortedList As List(Of Object) = If(SortObjects, (From item In Objects Order By Selector(item) Descending).ToList, (From item In Objects Select item).ToList)

		For Each ObjectToSort In SortedList
			Dim PlacedIntoBin As Boolean = False
			'Look for a bin that will fit the object
			For Each Bin As List(Of Object) In ReturnList
				Dim ObjectSortSize As Double = Selector(ObjectToSort)
				' Bin totals are re-summed through Selector on every check, so Selector should be
				' cheap and return the same value on each call.
				Dim BinFillLevel As Double = (From item In Bin Select Selector(item)).Sum
				If ObjectSortSize + BinFillLevel <= BinCapacity Then
					Bin.Add(ObjectToSort)
					PlacedIntoBin = True
					Exit For
				End If
			Next

			'If the item did not fit in any bin, add a new bin and put the item into it
			If Not PlacedIntoBin Then
				ReturnList.Add(New List(Of Object) From {ObjectToSort})
			End If
		Next

		'Debug
		If PrintDebug Then
			Debug.Print("-----")
			Debug.Print("First Fit Descending Bin Pack Result")

			Dim iBin As Integer = 0
			For Each Bin As List(Of Object) In ReturnList
				Dim BinFillLevel As Double = 0
				Dim Sizes As New List(Of Double)
				For Each Obj In Bin
					Dim ObjectSortSize As Double = Selector(Obj)
					Sizes.Add(ObjectSortSize)

					BinFillLevel += ObjectSortSize
				Next

				Debug.Print("Bin Number: " & iBin.ToString & " [" & String.Join(", ", Sizes) & "]; Total=" & (BinFillLevel).ToString)
				iBin += 1
			Next
			Debug.Print("-----")
		End If

		Return ReturnList

	End Function

	''' <summary>
	''' Performs a MultiFit bin packing algorithem, searching for the smallest bin capacity that fits the objects into the given number of bins.
	''' Objects are given an object from the input which has a value on what it is sorted.
	''' Bin Items should be returned in the order they are put in.
	''' </summary>
	''' <remarks></remarks>
	Friend Function MultiFit(ByVal Objects As IEnumerable, ByVal Selector As Func(Of Object, Double), ByVal NumberOfBins As Double, Optional Iterations As Integer = 10, Optional ByVal PrintDebug As Boolean = False) As List(Of List(Of Object))

		Dim SortedList As List(Of Object) = (From item In Objects Order By Selector(item) Descending).ToList

		' An empty Objects makes Max throw.
		Dim TotalLoad As Double = SortedList.Sum(Function(x) Selector(x))
		Dim MaxLoad As Double = SortedList.Max(Function(x) Selector(x))

		' This is a binary search on bin capacity. TargetL starts at the average load per bin,
		' since bins smaller than that cannot hold the total. TargetH starts at twice that, where
		' first-fit decreasing is known to fit within NumberOfBins. Both bounds are raised to the
		' largest item.
		Dim TargetL As Double = Math.Max(TotalLoad / NumberOfBins, MaxLoad)
		Dim TargetH As Double = Math.Max((2 * TotalLoad) / NumberOfBins, MaxLoad)

		' Each pass halves the interval, and a capacity that packs into NumberOfBins or fewer
		' becomes the new upper bound. After 10 passes the gap is 1/1024 of its starting width. In
		' Test_BinPack, 68 sections over 4 bins start at 17 and 34, so the first trial capacity is
		' 25.5.
		For i As Integer = 0 To Iterations - 1
			If PrintDebug Then Debug.Print("Multifit iteration: " & i.ToString & " Low: " & TargetL.ToString & " High: " & TargetH.ToString)
			Dim TargetC As Double = (TargetL + TargetH) / 2
			If FirstFitBinPack(SortedList, Selector, TargetC, PrintDebug, False).Count <= NumberOfBins Then
				TargetH = TargetC
				If PrintDebug Then Debug.Print("Updated upper bound to C: " & TargetC.ToString)
			Else
				TargetL = TargetC
				If PrintDebug Then Debug.Print("Updated lower bound to C: " & TargetC.ToString)
			End If

		Next

		' TargetH is the smallest capacity tried that packed into NumberOfBins, or the starting
		' bound if none did, so the packing is redone at that capacity.
		Return FirstFitBinPack(SortedList, Selector, TargetH, PrintDebug, False)

	End Function

End Module
