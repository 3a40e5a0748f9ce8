''' <summary>
''' Runs unit tests over string helpers and a few other modules and writes a pass/fail report to a
''' text file. RunTests opens the output file and hands its number to each nested suite class. Each
''' suite names the type it tests, and its DoTests makes one call per case. Most cases go through
''' the shared base helper: it finds the method by name through reflection, invokes it, converts the
''' expected value to the method's return type and compares. Methods that return values through
''' ByRef arguments are called directly by dedicated helpers instead. Every suite writes to the same
''' file number, and the base class's parameter and result lists are refilled case by case.
''' </summary>
Friend Class CodeUnitTest

    ''' <summary>
    ''' Holds the shared output file number, the type whose methods are looked up, and two scratch
    ''' lists that each case refills before printing, so one instance runs one case at a time.
    ''' </summary>
    Private Class UnitTestBase
        ''' <summary>
        ''' File number opened by RunTests; every PrintLine here writes to it, so it must be open
        ''' before any test runs.
        ''' </summary>
        Friend FileNum As Integer
        ''' <summary>
        ''' Set by each subclass constructor; DeclaredMethods on it lists only methods declared
        ''' directly on that type, public or not, and that is where names are searched.
        ''' </summary>
        Friend TestModuleTypeInfo As Reflection.TypeInfo
        ''' <summary>
        ''' Name/value pairs for the arguments of the current case, used only to build the parameter
        ''' text in the report.
        ''' </summary>
        Friend ParamsGiven As New List(Of Tuple(Of String, Object))
        ''' <summary>
        ''' Triples of label, actual value and expected value; a case passes only when every
        ''' triple's actual equals its expected.
        ''' </summary>
        Friend ResultValues As New List(Of Tuple(Of String, Object, Object))

        ''' <summary>
        ''' Runs one case against the first declared method whose name matches, passing ParamsIn
        ''' positionally and ObjectToRunTestOn as the target, which stays Nothing for Shared or
        ''' module methods. ParamsIn must hold at least as many values as the method has parameters,
        ''' since they are paired by index. Returns the Boolean from PrintResults; when no method
        ''' matches, a note is printed and the function ends without setting a return value, so the
        ''' caller gets Nothing.
        ''' </summary>
        Friend Function BuildAndExecuteUnitTestFor_Function_OneResultOnly(ByVal UnitName As String, ByVal ParamsIn As List(Of Object), ByVal ExpectedResult As Object, Optional ByVal ObjectToRunTestOn As Object = Nothing) As Object
            For Each tempMethodInfo In TestModuleTypeInfo.DeclaredMethods
                ' Name match is exact and case-sensitive; the Return statements below leave the
                ' loop, so a later overload with the same name is never tried.
                If tempMethodInfo.Name = UnitName Then
                    ' found the method, lets run the unit test on it
                    Dim parameterParamInfoArray As Reflection.ParameterInfo() = tempMethodInfo.GetParameters
                    Dim UnitTestStructure As New List(Of String)

                    ' Cleared before refilling because the list is shared by every case run on
                    ' this instance.
                    ParamsGiven.Clear()
                    Dim numParamCount As Integer = 0
                    For Each currParam In parameterParamInfoArray
                        ' Pairs each reflected parameter name with the value at the same index;
                        ' for the first IsExactNumberFoundInStr case the pairs hold '10 trees' and
                        ' '10' under the method's own parameter names.
                        ParamsGiven.Add(Tuple.Create(currParam.Name.ToString, ParamsIn(numParamCount)))
                        numParamCount += 1
                    Next

                    Try
                        ' Reflection wraps an exception thrown inside the target in a
                        ' TargetInvocationException, so the catch below reports the wrapper with
                        ' the inner exception in its text.
                        Dim dynamicMathFunctionResult As Object = tempMethodInfo.Invoke(ObjectToRunTestOn, ParamsIn?.ToArray())
                        ResultValues.Clear()

                        ' Converts the expected value to the method's declared return type so the
                        ' comparison is like for like; for instance an Integer literal 0 given for
                        ' a Double-returning method is compared as 0.0. A conversion that cannot
                        ' be done throws, lands in the catch and is reported as a failure.
                        ExpectedResult = CTypeDynamic(ExpectedResult, tempMethodInfo.ReturnType)

                        ' One triple labelled Result, with actual first and expected second, the
                        ' order PrintResults reads them in.
                        ResultValues.Add(Tuple.Create("Result", dynamicMathFunctionResult, ExpectedResult))
                        Return Me.PrintResults(UnitName, ParamsGiven, ResultValues)
                    Catch ex As Exception
                        ' Any exception, from the invoke or from the conversion, makes the case a
                        ' failure whose report includes the full exception text.
                        Return Me.PrintResults(UnitName, ParamsGiven, ex)
                    End Try

                End If
            Next

            ' our method name didn't match any
            PrintLine(FileNum, "")
            ' Reached only when no declared method has the name; testing carries on with the next
            ' case.
            PrintLine(FileNum, "Could not find method named " & UnitName & ". Continuing Tests...")
            PrintLine(FileNum, "")
        End Function

        ''' <summary>
        ''' Writes a BEGIN marker when Header is True and an END marker otherwise; for StripAvg
        ''' these are -----BEGIN StripAvg()----- and -----END StripAvg()-----. The END marker is
        ''' followed by blank lines so consecutive groups stand apart in the file.
        ''' </summary>
        Friend Sub PrintTestHeaderFooter(ByVal UnitName As String, ByVal Header As Boolean)
            PrintLine(FileNum, "-----" & If(Header, "BEGIN ", "END ") & UnitName & "()-----")
            If Header = False Then PrintLine(FileNum, vbCrLf & vbCrLf)
        End Sub

        ''' <summary>
        ''' Decides pass or fail across all result triples and prints one report entry. A pass
        ''' prints a single SUCCESS entry; a failure prints a blank line, the FAILURE entry, each
        ''' actual and expected value, and a closing blank line. The ParamsGiven parameter shadows
        ''' the field of the same name, and the callers here pass that field.
        ''' </summary>
        Friend Function PrintResults(ByVal UnitName As String, ByVal ParamsGiven As List(Of Tuple(Of String, Object)), ByVal ResultValues As List(Of Tuple(Of String, Object, Object))) As Boolean
            Dim bPassedTest As Boolean = True

            For Each result As Tuple(Of String, Object, Object) In ResultValues
                ' Both values are typed Object, so this equality is late-bound and follows VB
                ' comparison rules for the runtime types rather than reference identity; a single
                ' mismatch fails the whole case.
                If Not result.Item2 = result.Item3 Then
                    bPassedTest = False
                End If
            Next

            Dim ParamString As String = ""
            Dim bFirstParam As Boolean = True
            For Each param As Tuple(Of String, Object) In ParamsGiven
                ' Joins the argument values with comma-space, writing Nothing for a null value;
                ' for the arguments {"test", "s", 1} this gives test, s, 1.
                ParamString &= If(bFirstParam = False, ", ", "") & If(param.Item2 Is Nothing, "Nothing", param.Item2.ToString)
                If bFirstParam Then bFirstParam = False
            Next


            If bPassedTest = True Then
                ' print success message
                PrintLine(FileNum, UnitName & "(" & ParamString & ") - SUCCESS")
                Return True
            Else
                ' print result and expected
                PrintLine(FileNum, "")
                PrintLine(FileNum, UnitName & "(" & ParamString & ") - FAILURE")
                For Each result As Tuple(Of String, Object, Object) In ResultValues
                    ' On failure every triple is printed, including ones that matched, so a
                    ' two-output case shows both values.
                    PrintLine(FileNum, result.Item1 & " = '" & If(result.Item2 Is Nothing, "Nothing", result.Item2.ToString) & "'.")
                    PrintLine(FileNum, "Expected '" & result.Item3.ToString & "'.")
                Next
                PrintLine(FileNum, "")
                Return False
            End If
        End Function

        ''' <summary>
        ''' Reports a case that threw. The function has no Return, so it yields False, the Boolean
        ''' default, and callers see the case as failed.
        ''' </summary>
        Friend Function PrintResults(ByVal UnitName As String, ByVal ParamsGiven As List(Of Tuple(Of String, Object)), ByVal Ex As Exception) As Boolean
            Dim ParamString As String = ""
            Dim bFirstParam As Boolean = True
            For Each param As Tuple(Of String, Object) In ParamsGiven
                ParamString &= If(bFirstParam = False, ", ", "") & If(param.Item2 Is Nothing, "Nothing", param.Item2.ToString)
                If bFirstParam Then bFirstParam = False
            Next

            ' print result and expected
            PrintLine(FileNum, "")
            PrintLine(FileNum, UnitName & "(" & ParamString & ") - FAILURE")
            ' Ex.ToString gives the type, message and stack trace, and for reflected calls the
            ' inner exception too.
            PrintLine(FileNum, Ex.ToString)
            PrintLine(FileNum, "")

        End Function

    End Class

    ''' <summary>
    ''' Tests the string helpers on CommonStrings; almost every case goes through the reflection
    ''' helper with no target object, so the tested methods are called as Shared members.
    ''' </summary>
    Private Class CommonStringUnitTests
        Inherits UnitTestBase

        Friend Sub New(ByVal FileNumIn As Integer)
            FileNum = FileNumIn
            TestModuleTypeInfo = GetType(CommonStrings)
        End Sub

        ''' <summary>
        ''' Runs each group between a BEGIN and END marker. Most helpers also get empty and Nothing
        ''' inputs, and the expected values below state how such missing text must be treated.
        ''' </summary>
        Friend Sub DoTests()
            PrintTestHeaderFooter("IsExactNumberFoundInStr", True)
            ' IsExactNumberFoundInStr expects a match only when the number is not part of a longer
            ' number: 10 in EN10 or in 10.6 trees counts, 10 in schedule 110 does not, and 100 is
            ' not found in EN10.
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("IsExactNumberFoundInStr", New List(Of Object) From {"10 trees", "10"}, True)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("IsExactNumberFoundInStr", New List(Of Object) From {"schedule 10", "10"}, True)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("IsExactNumberFoundInStr", New List(Of Object) From {"EN10", "10"}, True)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("IsExactNumberFoundInStr", New List(Of Object) From {"EN10", "100"}, False)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("IsExactNumberFoundInStr", New List(Of Object) From {"schedule 110", "10"}, False)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("IsExactNumberFoundInStr", New List(Of Object) From {"10.6 trees", "10"}, True)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("IsExactNumberFoundInStr", New List(Of Object) From {"10 trees", "10"}, True)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("IsExactNumberFoundInStr", New List(Of Object) From {"trees", "10"}, False)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("IsExactNumberFoundInStr", New List(Of Object) From {"", "10"}, False)
            ' A Nothing input string is expected to give False rather than throw.
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("IsExactNumberFoundInStr", New List(Of Object) From {Nothing, "10"}, False)
            PrintTestHeaderFooter("IsExactNumberFoundInStr", False)

            PrintTestHeaderFooter("ConvertFractionStr", True)
            ' Expected values are Double expressions converted to the method's return type before
            ' comparing. 23/4 is expected as 5.75, 2 3/4 as 2.75, and 1-2/3 as one third, so the
            ' hyphen is read as subtraction.
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("ConvertFractionStr", New List(Of Object) From {"1/2"}, 1 / 2)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("ConvertFractionStr", New List(Of Object) From {"3/2"}, 3 / 2)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("ConvertFractionStr", New List(Of Object) From {"1/10"}, 1 / 10)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("ConvertFractionStr", New List(Of Object) From {"1-2/3"}, 0.333333343)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("ConvertFractionStr", New List(Of Object) From {"2 3/4"}, 2 + 3 / 4)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("ConvertFractionStr", New List(Of Object) From {"23/4"}, 5 + 3 / 4)
            ' Empty and Nothing fraction text are both expected to give 0.
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("ConvertFractionStr", New List(Of Object) From {""}, 0)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("ConvertFractionStr", New List(Of Object) From {Nothing}, 0)
            PrintTestHeaderFooter("ConvertFractionStr", False)

            PrintTestHeaderFooter("AddFluidComma", True)
            ' The separator is a control character built from its code. The same variable builds
            ' both inputs and expected outputs, so these cases hold whichever character it is.
            Dim SeperatorChar As String = Convert.ToChar(21)
            ' AddFluidComma is expected to turn each separator into a comma. With True, the outer
            ' spaces of the whole string go (' Water' becomes 'Water') while inner spaces stay
            ' ('70 ' keeps its space); with False the outer spaces are kept.
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("AddFluidComma", New List(Of Object) From {"Water" & SeperatorChar & "70" & SeperatorChar & "test", True}, "Water,70,test")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("AddFluidComma", New List(Of Object) From {" Water" & SeperatorChar & "70 " & SeperatorChar & "test", True}, "Water,70 ,test")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("AddFluidComma", New List(Of Object) From {" Water" & SeperatorChar & "70" & SeperatorChar & "test ", False}, " Water,70,test ")
            ' Strings with no separator, including ones already holding commas, are expected back
            ' unchanged.
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("AddFluidComma", New List(Of Object) From {"Water70test", True}, "Water70test")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("AddFluidComma", New List(Of Object) From {"Water 70 test", True}, "Water 70 test")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("AddFluidComma", New List(Of Object) From {"Water,70,test", True}, "Water,70,test")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("AddFluidComma", New List(Of Object) From {",Water,70,test,", True}, ",Water,70,test,")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("AddFluidComma", New List(Of Object) From {",,,,,,,,", True}, ",,,,,,,,")
            ' Eight separators in a row become eight commas, so empty fields between separators
            ' are preserved.
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("AddFluidComma", New List(Of Object) From {SeperatorChar & SeperatorChar & SeperatorChar & SeperatorChar & SeperatorChar & SeperatorChar & SeperatorChar & SeperatorChar, True}, ",,,,,,,,")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("AddFluidComma", New List(Of Object) From {"", True}, "")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("AddFluidComma", New List(Of Object) From {Nothing, True}, "")
            PrintTestHeaderFooter("AddFluidComma", False)

            PrintTestHeaderFooter("AreAllFieldsNull", True)
            ' AreAllFieldsNull gets comma-separated text and a number. The same ',test,,,,' is
            ' expected True with 5 and False with 1, so the number changes which fields are
            ' checked. Empty and Nothing text count as all null.
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("AreAllFieldsNull", New List(Of Object) From {",,,,,,,,,,", 0}, True)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("AreAllFieldsNull", New List(Of Object) From {",,,,,test,,,", 0}, False)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("AreAllFieldsNull", New List(Of Object) From {",test,,,,", 5}, True)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("AreAllFieldsNull", New List(Of Object) From {",test,,,,", 1}, False)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("AreAllFieldsNull", New List(Of Object) From {"", 1}, True)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("AreAllFieldsNull", New List(Of Object) From {Nothing, 1}, True)
            PrintTestHeaderFooter("AreAllFieldsNull", False)

            PrintTestHeaderFooter("UnitsExist", True)
            ' UnitsExist treats None, (None), NA, empty and Nothing as no unit; only a real unit
            ' such as feet gives True.
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("UnitsExist", New List(Of Object) From {"None"}, False)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("UnitsExist", New List(Of Object) From {""}, False)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("UnitsExist", New List(Of Object) From {"(None)"}, False)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("UnitsExist", New List(Of Object) From {"NA"}, False)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("UnitsExist", New List(Of Object) From {Nothing}, False)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("UnitsExist", New List(Of Object) From {"feet"}, True)
            PrintTestHeaderFooter("UnitsExist", False)

            PrintTestHeaderFooter("GetStringBeforeComma", True)
            ' GetStringBeforeComma expects the text up to the first comma, keeping any trailing
            ' space: 'test ,test, test' gives 'test '.
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("GetStringBeforeComma", New List(Of Object) From {"test test, test"}, "test test")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("GetStringBeforeComma", New List(Of Object) From {"test ,test, test"}, "test ")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("GetStringBeforeComma", New List(Of Object) From {"te,st test, test"}, "te")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("GetStringBeforeComma", New List(Of Object) From {""}, "")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("GetStringBeforeComma", New List(Of Object) From {Nothing}, "")
            PrintTestHeaderFooter("GetStringBeforeComma", False)

            PrintTestHeaderFooter("GetEndParentheticalString", True)
            ' GetEndParentheticalString expects the contents of the last pair of parentheses with
            ' inner spaces kept. When the only parentheses are at the start, as in '(test) this',
            ' their contents are returned.
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("GetEndParentheticalString", New List(Of Object) From {"test (this)"}, "this")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("GetEndParentheticalString", New List(Of Object) From {"(test) (this)"}, "this")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("GetEndParentheticalString", New List(Of Object) From {"(test) this"}, "test")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("GetEndParentheticalString", New List(Of Object) From {"test (this) (function)"}, "function")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("GetEndParentheticalString", New List(Of Object) From {"test (this) ( function )"}, " function ")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("GetEndParentheticalString", New List(Of Object) From {""}, "")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("GetEndParentheticalString", New List(Of Object) From {Nothing}, "")
            PrintTestHeaderFooter("GetEndParentheticalString", False)

            PrintTestHeaderFooter("StripAvg", True)
            ' StripAvg expects a trailing ' Average' word removed, but a parenthesised '(Average)'
            ' left alone.
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("StripAvg", New List(Of Object) From {"Pressure Average"}, "Pressure")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("StripAvg", New List(Of Object) From {"Pressure"}, "Pressure")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("StripAvg", New List(Of Object) From {"Pressure (Average)"}, "Pressure (Average)")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("StripAvg", New List(Of Object) From {""}, "")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("StripAvg", New List(Of Object) From {Nothing}, "")
            PrintTestHeaderFooter("StripAvg", False)

            PrintTestHeaderFooter("GetPosOfNthCharacter", True)
            ' Positions are zero-based and the count is 1-based. In 'test test test' the t's sit
            ' at 0, 3, 5, 8, 10 and 13, so the fourth is 8. -1 means not found, including when
            ' there are fewer occurrences than asked for.
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("GetPosOfNthCharacter", New List(Of Object) From {"test", "s", 1}, 2)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("GetPosOfNthCharacter", New List(Of Object) From {"test test test", "t", 4}, 8)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("GetPosOfNthCharacter", New List(Of Object) From {"test", "a", 1}, -1)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("GetPosOfNthCharacter", New List(Of Object) From {"test", "e", 2}, -1)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("GetPosOfNthCharacter", New List(Of Object) From {"test test", "e", 2}, 6)
            PrintTestHeaderFooter("GetPosOfNthCharacter", False)

            PrintTestHeaderFooter("FindNthCharacterOccurrence", True)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("FindNthCharacterOccurrence", New List(Of Object) From {"test", "s", 1}, 2)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("FindNthCharacterOccurrence", New List(Of Object) From {"test test test", "t", 4}, 8)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("FindNthCharacterOccurrence", New List(Of Object) From {"test", "a", 1}, -1)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("FindNthCharacterOccurrence", New List(Of Object) From {"test", "e", 2}, -1)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("FindNthCharacterOccurrence", New List(Of Object) From {"test test", "e", 2}, 6)
            ' A negative count is expected to count from the end. For 'test test test' with -4,
            ' the t's from the end are 13, 10, 8, 5, giving 5; for 'test test' and e with -2, the
            ' e's are 6 then 1, giving 1.
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("FindNthCharacterOccurrence", New List(Of Object) From {"test", "s", -1}, 2)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("FindNthCharacterOccurrence", New List(Of Object) From {"test test", "s", -2}, 2)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("FindNthCharacterOccurrence", New List(Of Object) From {"test test test", "t", -4}, 5)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("FindNthCharacterOccurrence", New List(Of Object) From {"test", "a", -1}, -1)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("FindNthCharacterOccurrence", New List(Of Object) From {"test", "e", -2}, -1)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("FindNthCharacterOccurrence", New List(Of Object) From {"test test", "e", -2}, 1)
            PrintTestHeaderFooter("FindNthCharacterOccurrence", False)

            PrintTestHeaderFooter("FindLastCharacterOccurrence", True)
            ' Expects the zero-based index of the last occurrence, 13 for the final t of 'test
            ' test test'; an empty text or an empty search character gives -1.
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("FindLastCharacterOccurrence", New List(Of Object) From {"test", "s"}, 2)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("FindLastCharacterOccurrence", New List(Of Object) From {"test test test", "t"}, 13)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("FindLastCharacterOccurrence", New List(Of Object) From {"test", "a"}, -1)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("FindLastCharacterOccurrence", New List(Of Object) From {"test", "e"}, 1)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("FindLastCharacterOccurrence", New List(Of Object) From {"test test", "e"}, 6)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("FindLastCharacterOccurrence", New List(Of Object) From {"test test", ""}, -1)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("FindLastCharacterOccurrence", New List(Of Object) From {"", "e"}, -1)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("FindLastCharacterOccurrence", New List(Of Object) From {"", ""}, -1)
            PrintTestHeaderFooter("FindLastCharacterOccurrence", False)

            PrintTestHeaderFooter("NullFieldInString", True)
            ' NullFieldInString gets a 1-based field number and a separator type and is expected
            ' to empty only that field. In ',,12345,,,,' field 3 holds 12345 and is blanked, while
            ' field 4 is already empty so the string stays the same.
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("NullFieldInString", New List(Of Object) From {",,,,test,,", 5, sepTypeEnum.SepTypeComma}, ",,,,,,")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("NullFieldInString", New List(Of Object) From {",,12345,,,,", 3, sepTypeEnum.SepTypeComma}, ",,,,,,")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("NullFieldInString", New List(Of Object) From {"12345,,,,,,", 1, sepTypeEnum.SepTypeComma}, ",,,,,,")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("NullFieldInString", New List(Of Object) From {",,12345,,,,", 4, sepTypeEnum.SepTypeComma}, ",,12345,,,,")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("NullFieldInString", New List(Of Object) From {",,,,5.4321,,", 5, sepTypeEnum.SepTypeComma}, ",,,,,,")
            PrintTestHeaderFooter("NullFieldInString", False)

            PrintTestHeaderFooter("ReplaceStringWithString", True)
            ' ReplaceStringWithString is expected to replace every occurrence, not just the first,
            ' as the three-occurrence cases show; spaces elsewhere in the text stay where they
            ' are.
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("ReplaceStringWithString", New List(Of Object) From {"replacestringtest", "string", "test", False}, "replacetesttest")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("ReplaceStringWithString", New List(Of Object) From {"01234567", "345", "890", False}, "01289067")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("ReplaceStringWithString", New List(Of Object) From {"replacestringtestreplacestringtestreplacestringtest", "test", "found", False}, "replacestringfoundreplacestringfoundreplacestringfound")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("ReplaceStringWithString", New List(Of Object) From {"replacestringtest replacestringtestrepl acestringtest", "test", "found", False}, "replacestringfound replacestringfoundrepl acestringfound")
            PrintTestHeaderFooter("ReplaceStringWithString", False)

            PrintTestHeaderFooter("RemoveFluidComma", True)
            ' Reassigned to the same separator before the RemoveFluidComma group; the
            ' RemoveNotesCRLF expectations below reuse this value.
            SeperatorChar = Convert.ToChar(21)
            ' RemoveFluidComma reverses AddFluidComma: commas become the character given as the
            ' second argument. With True the outer spaces are trimmed, so in ' ,Water,70 ,test,'
            ' the leading comma becomes the first character of the result. The '!' cases show the
            ' replacement comes from the argument, not a fixed character.
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RemoveFluidComma", New List(Of Object) From {"Water,70,test", SeperatorChar, True}, "Water" & SeperatorChar & "70" & SeperatorChar & "test")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RemoveFluidComma", New List(Of Object) From {" Water,70 ,test", SeperatorChar, True}, "Water" & SeperatorChar & "70 " & SeperatorChar & "test")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RemoveFluidComma", New List(Of Object) From {" ,Water,70 ,test,", SeperatorChar, True}, SeperatorChar & "Water" & SeperatorChar & "70 " & SeperatorChar & "test" & SeperatorChar)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RemoveFluidComma", New List(Of Object) From {" Water,70,test ", SeperatorChar, False}, " Water" & SeperatorChar & "70" & SeperatorChar & "test ")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RemoveFluidComma", New List(Of Object) From {" ,Water,70,test, ", SeperatorChar, False}, " " & SeperatorChar & "Water" & SeperatorChar & "70" & SeperatorChar & "test" & SeperatorChar & " ")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RemoveFluidComma", New List(Of Object) From {"Water70test", SeperatorChar, True}, "Water70test")
            ' 'Water 70 test ' with True loses only its trailing space, since it holds no comma.
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RemoveFluidComma", New List(Of Object) From {"Water 70 test ", SeperatorChar, True}, "Water 70 test")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RemoveFluidComma", New List(Of Object) From {"Water,70,test", "!", True}, "Water!70!test")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RemoveFluidComma", New List(Of Object) From {",Water,70,test,", "!", True}, "!Water!70!test!")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RemoveFluidComma", New List(Of Object) From {",,,,,,,,", "!", True}, "!!!!!!!!")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RemoveFluidComma", New List(Of Object) From {"", SeperatorChar, True}, "")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RemoveFluidComma", New List(Of Object) From {Nothing, SeperatorChar, True}, "")
            PrintTestHeaderFooter("RemoveFluidComma", False)

            PrintTestHeaderFooter("RemoveNotesCRLF", True)
            ' These cases pass an empty second argument yet expect the separator set above in
            ' place of each line break. True trims only the outer ends of the whole string, so the
            ' spaces around the middle piece stay. Convert.ToChar(13) on its own is also expected
            ' to become one separator.
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RemoveNotesCRLF", New List(Of Object) From {"test" & vbCrLf & "test", "", True}, "test" & SeperatorChar & "test")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RemoveNotesCRLF", New List(Of Object) From {"test" & vbCrLf & " test " & vbCrLf & "test ", "", True}, "test" & SeperatorChar & " test " & SeperatorChar & "test")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RemoveNotesCRLF", New List(Of Object) From {" test" & vbCrLf & "test ", "", True}, "test" & SeperatorChar & "test")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RemoveNotesCRLF", New List(Of Object) From {" test" & vbCrLf & "test ", "", False}, " test" & SeperatorChar & "test ")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RemoveNotesCRLF", New List(Of Object) From {"test" & Convert.ToChar(13) & "test ", "", True}, "test" & SeperatorChar & "test")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RemoveNotesCRLF", New List(Of Object) From {"", "", True}, "")
            PrintTestHeaderFooter("RemoveNotesCRLF", False)

            PrintTestHeaderFooter("StripThousandSep", True)
            ' StripThousandSep expects every comma removed and the decimal part kept, so
            ' '1,234,567.8' becomes '1234567.8'.
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("StripThousandSep", New List(Of Object) From {"1,000"}, "1000")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("StripThousandSep", New List(Of Object) From {"1000"}, "1000")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("StripThousandSep", New List(Of Object) From {"1,000,000"}, "1000000")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("StripThousandSep", New List(Of Object) From {"1,000,000.99"}, "1000000.99")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("StripThousandSep", New List(Of Object) From {"1,234,567.8"}, "1234567.8")
            PrintTestHeaderFooter("StripThousandSep", False)

            PrintTestHeaderFooter("RightX", True)
            ' RightX is expected to drop the given number of leading characters and return the
            ' rest: 'test,test,test' with 9 gives ',test', and with 0 gives the whole string.
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RightX", New List(Of Object) From {"testtesttest", 4}, "testtest")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RightX", New List(Of Object) From {"test,test,test", 1}, "est,test,test")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RightX", New List(Of Object) From {"test,test,test", 9}, ",test")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RightX", New List(Of Object) From {"test,test,test", 0}, "test,test,test")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RightX", New List(Of Object) From {"", 4}, "")
            PrintTestHeaderFooter("RightX", False)

            PrintTestHeaderFooter("RemoveEndParentheticalString", True)
            ' RemoveEndParentheticalString expects the last parenthesised part and the space
            ' before it removed; for '(test) this' nothing is expected to remain.
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RemoveEndParentheticalString", New List(Of Object) From {"test (this)"}, "test")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RemoveEndParentheticalString", New List(Of Object) From {"(test) (this)"}, "(test)")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RemoveEndParentheticalString", New List(Of Object) From {"(test) this"}, "")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RemoveEndParentheticalString", New List(Of Object) From {"test (this) (function)"}, "test (this)")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RemoveEndParentheticalString", New List(Of Object) From {"test (this) ( function )"}, "test (this)")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RemoveEndParentheticalString", New List(Of Object) From {""}, "")
            PrintTestHeaderFooter("RemoveEndParentheticalString", False)

            PrintTestHeaderFooter("RemoveDecimalZeroes", True)
            ' RemoveDecimalZeroes strips trailing zeros after the point, and the flag decides
            ' whether a bare point is dropped too. '100.00' gives '100.' with False and '100' with
            ' True, while '100.10' gives '100.1' either way.
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RemoveDecimalZeroes", New List(Of Object) From {"100.00", False}, "100.")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RemoveDecimalZeroes", New List(Of Object) From {"100.00", True}, "100")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RemoveDecimalZeroes", New List(Of Object) From {"100.10", False}, "100.1")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RemoveDecimalZeroes", New List(Of Object) From {"100.10", True}, "100.1")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RemoveDecimalZeroes", New List(Of Object) From {"100.01", False}, "100.01")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RemoveDecimalZeroes", New List(Of Object) From {"100.99", False}, "100.99")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RemoveDecimalZeroes", New List(Of Object) From {"100.99", True}, "100.99")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("RemoveDecimalZeroes", New List(Of Object) From {"", False}, "")
            PrintTestHeaderFooter("RemoveDecimalZeroes", False)

            PrintTestHeaderFooter("GetFieldFromReference", True)
            ' GetFieldFromReference takes a 1-based field number first and expects the field
            ' trimmed of surrounding spaces. A number past the last field, or empty text, gives an
            ' empty string. The hyphen and slash in '1-1/4 inch' stay inside the field.
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("GetFieldFromReference", New List(Of Object) From {1, "Steel - ANSI, 8 inch, STD", sepTypeEnum.SepTypeComma}, "Steel - ANSI")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("GetFieldFromReference", New List(Of Object) From {2, "Steel - ANSI, 8 inch, STD", sepTypeEnum.SepTypeComma}, "8 inch")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("GetFieldFromReference", New List(Of Object) From {3, "Steel - ANSI, 8 inch, STD", sepTypeEnum.SepTypeComma}, "STD")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("GetFieldFromReference", New List(Of Object) From {4, "Steel - ANSI, 8 inch, STD", sepTypeEnum.SepTypeComma}, "")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("GetFieldFromReference", New List(Of Object) From {2, "PVC - ASTM, 1-1/4 inch, schedule 40", sepTypeEnum.SepTypeComma}, "1-1/4 inch")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("GetFieldFromReference", New List(Of Object) From {1, "PVC - ASTM, 1-1/4 inch, schedule 40", sepTypeEnum.SepTypeComma}, "PVC - ASTM")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("GetFieldFromReference", New List(Of Object) From {1, "", sepTypeEnum.SepTypeComma}, "")
            PrintTestHeaderFooter("GetFieldFromReference", False)

            PrintTestHeaderFooter("InsertString", True)
            ' InsertString is expected to insert at a zero-based position: 0 prepends, 2 gives
            ' 'tecasest', and 5 on the four-letter 'test' still appends rather than failing.
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("InsertString", New List(Of Object) From {"test", "case", 0}, "casetest")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("InsertString", New List(Of Object) From {"test", "case", 5}, "testcase")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("InsertString", New List(Of Object) From {"test", "case", 2}, "tecasest")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("InsertString", New List(Of Object) From {" ", "case", 1}, " case")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("InsertString", New List(Of Object) From {"", "case", 0}, "case")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("InsertString", New List(Of Object) From {"test", "", 0}, "test")
            PrintTestHeaderFooter("InsertString", False)

            PrintTestHeaderFooter("SplitTextInTwo", True)
            ' SplitTextInTwo returns its halves through ByRef arguments, which the reflection
            ' helper does not check, so a dedicated helper calls it directly. The expected splits
            ' fall on a space near the middle, and a single word gives the word and an empty
            ' second half.
            TestSplitTextInTwo("test test", "test", "test")
            TestSplitTextInTwo("this is a test", "this is", "a test")
            TestSplitTextInTwo("reallylongword shrtwrd", "reallylongword", "shrtwrd")
            TestSplitTextInTwo("test with a lot of words so we can see that it finds the middle correctly", "test with a lot of words so we can", "see that it finds the middle correctly")
            TestSplitTextInTwo("test", "test", "")
            PrintTestHeaderFooter("SplitTextInTwo", False)

            PrintTestHeaderFooter("CompareDataString", True)
            ' CompareDataString also goes through a dedicated helper because it works through
            ' ByRef arguments. The helper passes them on ByRef, so a call may change these locals;
            ' that is why every one is reset before each case.
            Dim ActionType As Integer = 1
            Dim TotalString As String = "1,2,3,4"
            Dim TempString As String = "5"
            Dim TempString2 As String = "5"
            ' Assigning Nothing to an Integer or enum local gives its zero value.
            Dim DataUsed As datasourceEnum = Nothing
            Dim OverallDataSource As datasourceEnum = Nothing
            Dim ErrFlag As Integer = Nothing
            Dim Errflag2 As Integer = Nothing
            Dim CounterFieldFlag As Integer = Nothing
            ' With ActionType 1, total '1,2,3,4' and both new strings '5', the 5 is expected
            ' appended as a fifth field.
            TestCompareDataString(ActionType, TotalString, TempString, TempString2, DataUsed, OverallDataSource, ErrFlag, Errflag2, CounterFieldFlag, "1,2,3,4,5")
            CounterFieldFlag = 1
            TempString2 = "1,2,3,4"
            TempString = "6"
            TotalString = "5"
            OverallDataSource = Nothing
            DataUsed = Nothing
            Errflag2 = Nothing
            ErrFlag = Nothing
            ActionType = Nothing
            ' This call lists the locals in a different order, so read it by position: 1
            ' (ActionType), '1,2,3,4' (TotalString), '6' (TempString), '5' (TempString2), and 0
            ' last (CounterFieldFlag). The expected value is always compared with whatever lands
            ' in the second position.
            TestCompareDataString(CounterFieldFlag, TempString2, TempString, TotalString, OverallDataSource, DataUsed, Errflag2, ErrFlag, ActionType, "1,2,3,4,6")
            ActionType = 1
            TotalString = "1,2,3,4"
            TempString = "6"
            TempString2 = "5"
            DataUsed = Nothing
            OverallDataSource = Nothing
            ErrFlag = Nothing
            Errflag2 = Nothing
            CounterFieldFlag = 1
            ' The same strings with CounterFieldFlag 1 instead of 0 are still expected to append
            ' 6.
            TestCompareDataString(ActionType, TotalString, TempString, TempString2, DataUsed, OverallDataSource, ErrFlag, Errflag2, CounterFieldFlag, "1,2,3,4,6")
            CounterFieldFlag = 1
            TempString2 = "1,2,3,4"
            TempString = "-6"
            TotalString = "5"
            OverallDataSource = Nothing
            DataUsed = Nothing
            Errflag2 = Nothing
            ErrFlag = Nothing
            ActionType = 1
            ' By position this is ActionType 1, TempString '-6', TempString2 '5' and flag 1; here
            ' 5 rather than -6 is expected appended.
            TestCompareDataString(CounterFieldFlag, TempString2, TempString, TotalString, OverallDataSource, DataUsed, Errflag2, ErrFlag, ActionType, "1,2,3,4,5")
            ActionType = 1
            TotalString = "1,2,3,4"
            TempString = "6"
            TempString2 = "5"
            DataUsed = Nothing
            OverallDataSource = Nothing
            ErrFlag = 1
            Errflag2 = Nothing
            CounterFieldFlag = Nothing
            ' With ErrFlag 1 and the same strings as the earlier case that appended 6, 5 is
            ' expected instead.
            TestCompareDataString(ActionType, TotalString, TempString, TempString2, DataUsed, OverallDataSource, ErrFlag, Errflag2, CounterFieldFlag, "1,2,3,4,5")
            CounterFieldFlag = 1
            TempString2 = "1,2,3,4"
            TempString = "6"
            TotalString = "5"
            OverallDataSource = Nothing
            DataUsed = Nothing
            Errflag2 = 1
            ErrFlag = 1
            ActionType = Nothing
            ' Both error-flag positions hold 1 and the last position is 0; the total is expected
            ' unchanged.
            TestCompareDataString(CounterFieldFlag, TempString2, TempString, TotalString, OverallDataSource, DataUsed, Errflag2, ErrFlag, ActionType, "1,2,3,4")
            ActionType = 2
            TotalString = ",,,"
            TempString = "5"
            TempString2 = "5"
            DataUsed = Nothing
            OverallDataSource = Nothing
            ErrFlag = Nothing
            Errflag2 = Nothing
            CounterFieldFlag = Nothing
            ' ActionType 2 on ',,,' with '5' and '5' is expected to add only an empty field.
            TestCompareDataString(ActionType, TotalString, TempString, TempString2, DataUsed, OverallDataSource, ErrFlag, Errflag2, CounterFieldFlag, ",,,,")
            CounterFieldFlag = 2
            TempString2 = ",,,"
            TempString = "6"
            TotalString = "5"
            OverallDataSource = Nothing
            DataUsed = Nothing
            Errflag2 = Nothing
            ErrFlag = Nothing
            ActionType = Nothing
            ' By position this is ActionType 2, TotalString ',,,', TempString '6', TempString2 '5'
            ' and 0 last; a field holding 6 is expected.
            TestCompareDataString(CounterFieldFlag, TempString2, TempString, TotalString, OverallDataSource, DataUsed, Errflag2, ErrFlag, ActionType, ",,,,6")
            ActionType = 2
            TotalString = "1,2,3,4"
            TempString = "5"
            TempString2 = "5"
            DataUsed = Nothing
            OverallDataSource = Nothing
            ErrFlag = Nothing
            Errflag2 = Nothing
            CounterFieldFlag = 1
            ' ActionType 2 with flag 1 is expected to append the value negated, giving -5.
            TestCompareDataString(ActionType, TotalString, TempString, TempString2, DataUsed, OverallDataSource, ErrFlag, Errflag2, CounterFieldFlag, "1,2,3,4,-5")
            CounterFieldFlag = 2
            TempString2 = "1,2,3,4"
            TempString = "5"
            TotalString = "5"
            OverallDataSource = Nothing
            DataUsed = Nothing
            Errflag2 = Nothing
            ErrFlag = Nothing
            ActionType = 2
            ' By position this is ActionType 2, TempString '5', TempString2 '5' and 2 last; the
            ' plain 5 is expected.
            TestCompareDataString(CounterFieldFlag, TempString2, TempString, TotalString, OverallDataSource, DataUsed, Errflag2, ErrFlag, ActionType, "1,2,3,4,5")
            PrintTestHeaderFooter("CompareDataString", False)

        End Sub

        ''' <summary>
        ''' Records the input, calls SplitTextInTwo directly and checks both outputs as two result
        ''' triples, so a failure reports both halves.
        ''' </summary>
        Private Function TestSplitTextInTwo(ByVal InStr As String, ByVal ExpectedOutString1 As String, ByVal ExpectedOutString2 As String) As Boolean
            Dim OutString1 As String
            Dim OutString2 As String
            Try
                ParamsGiven.Clear()
                ParamsGiven.Add(Tuple.Create(Of String, Object)("InStr", InStr))

                CommonStrings.SplitTextInTwo(InStr, OutString1, OutString2)

                ResultValues.Clear()
                ResultValues.Add(Tuple.Create(Of String, Object, Object)("OutString1", OutString1, ExpectedOutString1))
                ResultValues.Add(Tuple.Create(Of String, Object, Object)("OutString2", OutString2, ExpectedOutString2))

                Return PrintResults("SplitTextInTwo", ParamsGiven, ResultValues)
            Catch ex As Exception
                Return PrintResults("SplitTextInTwo", ParamsGiven, ex)
            End Try
        End Function

        ''' <summary>
        ''' Records all nine inputs before the call, so the report shows values as passed, not as
        ''' changed by the call. Only the ByRef TotalString is checked against ExpectedResult;
        ''' changes to the other arguments flow back to the caller's locals unchecked. The pass or
        ''' fail value from PrintResults is discarded.
        ''' </summary>
        Private Sub TestCompareDataString(ByRef ActionType As Integer, ByRef TotalString As String, ByRef TempString As String, ByRef TempString2 As String,
                                          ByRef DataUsed As datasourceEnum, ByRef OverallDataSource As datasourceEnum, ByRef ErrFlag As Integer,
                                          ByRef ErrFlag2 As Integer, ByRef CounterFieldFlag As Integer, ByVal ExpectedResult As String)

            Try
                ParamsGiven.Clear()
                ParamsGiven.Add(Tuple.Create(Of String, Object)("ActionType", ActionType))
                ParamsGiven.Add(Tuple.Create(Of String, Object)("TotalString", TotalString))
                ParamsGiven.Add(Tuple.Create(Of String, Object)("TempString", TempString))
                ParamsGiven.Add(Tuple.Create(Of String, Object)("TempString2", TempString2))
                ParamsGiven.Add(Tuple.Create(Of String, Object)("DataUsed", DataUsed))
                ParamsGiven.Add(Tuple.Create(Of String, Object)("OverallDataSource", OverallDataSource))
                ParamsGiven.Add(Tuple.Create(Of String, Object)("ErrFlag", ErrFlag))
                ParamsGiven.Add(Tuple.Create(Of String, Object)("ErrFlag2", ErrFlag2))
                ParamsGiven.Add(Tuple.Create(Of String, Object)("CounterFieldFlag", CounterFieldFlag))


                CommonStrings.CompareDataString(ActionType, TotalString, TempString, TempString2, DataUsed, OverallDataSource, ErrFlag, ErrFlag2, CounterFieldFlag)

                ResultValues.Clear()
                ResultValues.Add(Tuple.Create(Of String, Object, Object)("TotalString", TotalString, ExpectedResult))

                PrintResults("CompareDataString", ParamsGiven, ResultValues)
            Catch ex As Exception
                PrintResults("CompareDataString", ParamsGiven, ex)
            End Try

        End Sub


    End Class


    ''' <summary>
    ''' Tests CheckBypassString on RightsManagement_Mod. The expected values are -1 for two specific
    ''' digit strings and 0 for other digit strings, a space, empty text and letters, each converted
    ''' to the method's return type before comparing.
    ''' </summary>
    Private Class CopyControlUnitTests
        Inherits UnitTestBase

        Friend Sub New(ByVal FileNumIn As Integer)
            FileNum = FileNumIn
            TestModuleTypeInfo = GetType(RightsManagement_Mod)
        End Sub

        Friend Sub DoTests()
            PrintTestHeaderFooter("CheckBypassString", True)

            BuildAndExecuteUnitTestFor_Function_OneResultOnly("CheckBypassString", New List(Of Object) From {"0123000198"}, -1)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("CheckBypassString", New List(Of Object) From {"01234567000412"}, -1)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("CheckBypassString", New List(Of Object) From {"01234567890123456789"}, 0)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("CheckBypassString", New List(Of Object) From {"123456"}, 0)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("CheckBypassString", New List(Of Object) From {" "}, 0)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("CheckBypassString", New List(Of Object) From {""}, 0)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("CheckBypassString", New List(Of Object) From {"testtesttest"}, 0)

            PrintTestHeaderFooter("CheckBypassString", False)

        End Sub

    End Class

    ''' <summary>
    ''' Exercises a form event handler by reflection on a fresh Pipe_Form instance. Unlike the other
    ''' suites it neither compares a result nor writes to the report file, and any exception is
    ''' shown in a message box.
    ''' </summary>
    Private Class PipeFormUnitTests
        Inherits UnitTestBase

        Friend Sub New(ByVal FileNumIn As Integer)
            FileNum = FileNumIn
            TestModuleTypeInfo = GetType(Pipe_Form)
        End Sub

        Friend Sub DoTests()

            For Each tempMethodInfo In TestModuleTypeInfo.DeclaredMethods
                If tempMethodInfo.Name = "TXT_TAmb_Leave" Then
                    ' found the method, lets run the unit test on it
                    Try
                        ' The handler is invoked with two Nothing arguments, so it must take two
                        ' parameters and must not rely on either being set.
                        Dim ParamsList As New List(Of Object) From {Nothing, Nothing}


                        Dim tempFormInstance As New Pipe_Form
                        ' Puts non-numeric text in the box before the handler runs, so the call
                        ' exercises that input.
                        tempFormInstance.TXT_TAmb.Text = "wow"

                        ' The form instance is the target because the handler is an instance
                        ' method of the form.
                        Dim retVal = tempMethodInfo.Invoke(tempFormInstance, ParamsList.ToArray())



                        ResultValues.Clear()
                    Catch ex As Exception

                        MsgBox(ex.ToString)
                    End Try
                End If
            Next

        End Sub

    End Class

    ''' <summary>
    ''' Tests ConvertF5AddLossString on Pipe_Mod through the reflection helper.
    ''' </summary>
    Private Class Pipe_basUnitTests
        Inherits UnitTestBase

        Friend Sub New(ByVal FileNumIn As Integer)
            FileNum = FileNumIn
            TestModuleTypeInfo = GetType(Pipe_Mod)
        End Sub

        Friend Sub DoTests()
            PrintTestHeaderFooter("ConvertF5AddLossString", True)
            ' The expected output keeps the first six digits, adds a colon, then the remaining
            ' digits without leading zeros: '10200400004' gives '102004:4' and '60300101' gives
            ' '603001:1'. Space-separated codes are each converted and the space kept.
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("ConvertF5AddLossString", New List(Of Object) From {"10200400004"}, "102004:4")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("ConvertF5AddLossString", New List(Of Object) From {"10200400002"}, "102004:2")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("ConvertF5AddLossString", New List(Of Object) From {"60300101"}, "603001:1")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("ConvertF5AddLossString", New List(Of Object) From {"10200100003"}, "102001:3")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("ConvertF5AddLossString", New List(Of Object) From {"60300201"}, "603002:1")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("ConvertF5AddLossString", New List(Of Object) From {"10200400002 60300101"}, "102004:2 603001:1")
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("ConvertF5AddLossString", New List(Of Object) From {"10200100003 60300201"}, "102001:3 603002:1")
            PrintTestHeaderFooter("ConvertF5AddLossString", False)

        End Sub

    End Class

    ''' <summary>
    ''' Tests GetTemperatureForProperty on SolveMod with one case, arguments 671.67 and 1, expecting
    ''' 100 after conversion to the return type.
    ''' </summary>
    Private Class SolverUnitTests
        Inherits UnitTestBase

        Friend Sub New(ByVal FileNumIn As Integer)
            FileNum = FileNumIn
            TestModuleTypeInfo = GetType(SolveMod)
        End Sub

        Friend Sub DoTests(ByVal test As Integer)

            PrintTestHeaderFooter("GetTemperatureForProperty", True)
            BuildAndExecuteUnitTestFor_Function_OneResultOnly("GetTemperatureForProperty", New List(Of Object) From {671.67, 1}, 100)
            PrintTestHeaderFooter("GetTemperatureForProperty", False)

        End Sub

    End Class

    ''' <summary>
    ''' Creates or overwrites UnitTestResults.txt in the application's startup folder, runs the
    ''' suites in turn against the one file number, and closes it afterwards. Output mode truncates
    ''' any earlier results.
    ''' </summary>
    Friend Sub RunTests()

        ' FreeFile gives the next unused file number; every suite shares it, so the file stays
        ' open until the last write.
        Dim FileNumIn As Integer = FreeFile()
        Dim FileNumStr As String = Application.StartupPath & "\UnitTestResults.txt"
        FileOpen(FileNumIn, FileNumStr, OpenMode.Output)

        Dim testCommStr As New CommonStringUnitTests(FileNumIn)
        testCommStr.DoTests()

        Dim CopyControlTests As New CopyControlUnitTests(FileNumIn)
        CopyControlTests.DoTests()


        Dim PipeModTests As New Pipe_basUnitTests(FileNumIn)
        PipeModTests.DoTests()


        Dim testSolvMod As New SolverUnitTests(FileNumIn)
        ' Closing releases the file number; any PrintLine on it after this point would fail.
        FileClose(FileNumIn)

    End Sub

End Class
