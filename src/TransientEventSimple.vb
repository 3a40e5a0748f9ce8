''' <summary>
''' Represents a single-condition transient event that wraps a TransientEvent holding a parameter,
''' an operator, a value with units and up to two objects, each with a location. It is built from
''' values or parsed from a comma record whose field order matches BuildData. IsValid checks that a
''' value is present and that object and location numbers are in range. GenerateString relies on
''' IsValid and then writes readable text, either in an object form for pipe, flow and pressure
''' events or in a junction form with valve state labels. The collection's Add links each event back
''' to its list.
''' </summary>
Friend Class TransientEventSimple
    Implements ITransientEvent

    ''' <summary>
    ''' TransientEventMultiCondition.EventType uses this letter to tell simple IDs from
    ''' multi-condition ones.
    ''' </summary>
    Friend Const Prefix As String = "S"

    Private EventVersion As Integer = 1

    Friend Property Name As String
    Friend Property EventID As String
    Friend ReadOnly Property Type As TransientEventType
        Get
            Return TransientEventType.Simple
        End Get
    End Property

    Friend Property Data As TransientEvent
    Friend Property ParentList As TransientEventSimpleCollection

    ''' <summary>
    ''' The given Data is passed to TransientEvent's constructor rather than stored directly; with
    ''' an empty name, ID "S005" gets the name "Simple Event 005".
    ''' </summary>
    Friend Sub New(ID As String, Data As TransientEvent, sName As String)
        EventID = ID
        Me.Data = New TransientEvent(Data)
        Name = sName
        If Name = "" Then
            Name = "Simple Event " & ID.Substring(1)
        End If
    End Sub

''' <summary>
''' Field order: version (discarded), type, ID, name, parameter, operator, value, units, first
''' object, first location, second object, second location.
''' </summary>
Friend Sub New(ParseString As String)
Dim instr As String
Dim intbuf As Integer
Dim sngbuf As Single
Dim CharsRead As Integer
Dim loc As Integer = 1
Dim Fluid As Integer = GlobalDeclarations.sepTypeEnum.SepTypeComma
Dim eParameter As eventEnum
Dim eOperator As operatorEnum
Dim sValue As Single
Dim sValueUnits As String
Dim FirstObject As Integer
Dim FirstLocation As Integer
Dim SecondObject As Integer
Dim SecondLocation As Integer

GetIntegerData(ParseString, loc, Fluid, intbuf, CharsRead)
GetIntegerData(ParseString, loc, Fluid, intbuf, CharsRead)
If intbuf <> Type Then
' sanity check
End If
GetStringData(ParseString, loc, Fluid, instr, CharsRead, True)
EventID = instr
' The same ID normalization as the multi-condition parser: "12" becomes "S12", then "S012".
If IsNumeric(EventID) Then
EventID = "S" & EventID.Trim
End If
If Not EventID.Length = 4 Then
EventID = EventID.Substring(0, 1) & Format(CInt(EventID.Substring(1)), "000")
End If
GetStringData(ParseString, loc, Fluid, instr, CharsRead, True)
Name = AddFluidComma(instr, True)
GetIntegerData(ParseString, loc, Fluid, intbuf, CharsRead)
eParameter = intbuf
GetIntegerData(ParseString, loc, Fluid, intbuf, CharsRead)
eOperator = intbuf
GetSingleData(ParseString, loc, Fluid, sngbuf, CharsRead)
sValue = sngbuf
GetStringData(ParseString, loc, Fluid, instr, CharsRead, True)
sValueUnits = instr
GetIntegerData(ParseString, loc, Fluid, intbuf, CharsRead)
FirstObject = intbuf
GetIntegerData(ParseString, loc, Fluid, intbuf, CharsRead)
FirstLocation = intbuf
GetIntegerData(ParseString, loc, Fluid, intbuf, CharsRead)
SecondObject = intbuf
GetIntegerData(ParseString, loc, Fluid, intbuf, CharsRead)
SecondLocation = intbuf

' The TransientEvent is created only after every field has been read.
Data = New TransientEvent(eParameter, eOperator, sValue, sValueUnits, FirstObject, FirstLocation, SecondObject, SecondLocation)

End Sub

Friend Function IsValid() As Boolean Implements ITransientEvent.IsValid
' possibilities:
'   no check value --> invalid
'   invalid first object for any event type --> invalid
'   invalid first location (not -1, 1, 2) --> invalid
'   check ok --> valid


If Not Data.EventValue.HasValue Then
Return False
End If
' Nothing or -1 means the first object is unset, and then the location and second-object checks
' are skipped as well; e.g. 0 fails and 3 passes.
If Data.EventFirstObject IsNot Nothing AndAlso Data.EventFirstObject <> -1 Then
If Data.EventFirstObject < 1 Then
	Return False
End If
' first location rules:
' optional -1 if entered
' 1, 2 valid for alters
If Data.EventFirstLocation IsNot Nothing AndAlso Data.EventFirstLocation <> -1 Then
	If Data.EventFirstLocation <> 1 AndAlso Data.EventFirstLocation <> 2 Then
		Return False
	End If
End If
' The second object is checked only when a first object is set.
If Data.EventSecondObject IsNot Nothing AndAlso Data.EventSecondObject <> -1 Then
	If Data.EventSecondObject < 1 Then
		Return False
	End If
	' Both ends may not be the same object, e.g. first 4 and second 4 is invalid.
	If Data.EventFirstObject = Data.EventSecondObject Then
		Return False
	End If
	' second location rules:
	' optional -1 if entered
	' 1, 2 valid for alters
	If Data.EventSecondLocation IsNot Nothing AndAlso Data.EventSecondLocation <> -1 Then
		If Data.EventSecondLocation <> 1 AndAlso Data.EventSecondLocation <> 2 Then
			Return False
		End If
	End If
End If
End If

Return True

End Function

Friend Function GenerateString() As String Implements ITransientEvent.GenerateString
Dim Out As New Text.StringBuilder

Out.Append(Name & ":  ")

' An invalid event gives only "Name:  not defined".
If Not IsValid() Then
' this really should never happen
Out.Append("not defined")
Return Out.ToString
End If

Out.Append(GetEventText(Data.EventParameter, True))
' Pipe events and flow or pressure parameters name their objects with locations; every other
' parameter takes the junction form after the Else.
If TransientEventMod.IsEventAppliedToPipe(Data) OrElse Data.EventParameter = eventEnum.eventFluidFlow OrElse Data.EventParameter = eventEnum.eventUpstreamPressure OrElse Data.EventParameter = eventEnum.eventDownstreamPressure Then
If Data.EventFirstObject IsNot Nothing AndAlso Data.EventFirstObject <> -1 Then
	Out.Append(" " & Data.EventFirstObject.ToString)
	If Data.EventFirstLocation IsNot Nothing Then
		' Location 1 prints Inlet and 2 prints Outlet; -1 adds nothing.
		If Data.EventFirstLocation = 1 Then
			Out.Append(" (Inlet)")
		ElseIf Data.EventFirstLocation = 2 Then
			Out.Append(" (Outlet)")
		End If
	End If
	If Data.EventSecondObject IsNot Nothing AndAlso Data.EventSecondObject <> -1 Then
		' this can only be fluid flow and pressure drop
		Out.Append(" and " & Data.EventSecondObject.ToString)
		If Data.EventSecondLocation IsNot Nothing Then
			If Data.EventSecondLocation = 1 Then
				Out.Append(" (Inlet)")
			ElseIf Data.EventSecondLocation = 2 Then
				Out.Append(" (Outlet)")
			End If
		End If
	End If
End If
Out.Append(" " & GetOperatorText(Data.EventOperator))
If Data.EventValue IsNot Nothing Then
	Out.Append(" " & Data.EventValue.ToString)
	If Data.EventValueUnits IsNot Nothing Then
		Out.Append(" " & Data.EventValueUnits)
	End If
End If
Else
' node or component event
If Data.EventParameter = eventEnum.eventCheckValve Then
	' Valve parameters show a state label picked by the operator instead of operator and value; an
	' operator not listed adds nothing for check and relief valves.
	Select Case Data.EventOperator
		Case operatorEnum.operatorGreaterThanEqual
			Out.Append(" (Closed)")
		Case operatorEnum.operatorGreaterThan
			Out.Append(" (Open)")
		Case operatorEnum.operatorLessThanEqual
			Out.Append(" (Start Opening)")
		Case operatorEnum.operatorLessThan
			Out.Append(" (Start Closing)")
	End Select
ElseIf Data.EventParameter = eventEnum.eventControlValve Then
	Select Case Data.EventOperator
		Case operatorEnum.operatorGreaterThanEqual
			Out.Append(" (Lost Control, Fully Open)")
		Case operatorEnum.operatorGreaterThan
			Out.Append(" (Controlling)")
		Case operatorEnum.operatorEqualTo
			Out.Append(" (Lost Control, Closed)")
		Case operatorEnum.operatorLessThan
			Out.Append(" (Losing Control, Opening)")
		Case operatorEnum.operatorStateEqual
			Out.Append(" (Losing Control, Closing)")
		' Any other control-valve operator is read as re-opening.
		Case Else
			Out.Append(" (Re-Opening to Control)")
	End Select
ElseIf Data.EventParameter = eventEnum.eventReliefValve Then
	Select Case Data.EventOperator
		Case operatorEnum.operatorGreaterThanEqual
			Out.Append(" (Closed)")
		Case operatorEnum.operatorGreaterThan
			Out.Append(" (Open)")
		Case operatorEnum.operatorLessThanEqual
			Out.Append(" (Start Opening)")
		Case operatorEnum.operatorLessThan
			Out.Append(" (Start Closing)")
	End Select
Else

	Out.Append(" " & GetOperatorText(Data.EventOperator))
	If Data.EventValue IsNot Nothing Then
		Out.Append(" " & Data.EventValue.ToString)
		If Data.EventValueUnits IsNot Nothing Then
			Out.Append(" " & Data.EventValueUnits)
		End If
	End If
End If
' With first object 7 and second object 9 this gives " @ J7 and J9"; the second is printed only
' when it is above 0, and an unset first leaves just " @ J".
Out.Append(" @ J")
If Data.EventFirstObject IsNot Nothing AndAlso Data.EventFirstObject <> -1 Then
	Out.Append(Data.EventFirstObject.ToString)
	If Data.EventSecondObject IsNot Nothing AndAlso Data.EventSecondObject > 0 Then
		Out.Append(" and J" & Data.EventSecondObject.ToString)
	End If
End If
End If

' Unset "-1" markers are removed, as in the junctions' event text.
Return StripUnsetMarkers(Out.ToString)
End Function

''' <summary>
''' Enums are written as integers, in the field order the parsing constructor expects.
''' </summary>
Friend Function BuildData() As String
Dim Out As New Text.StringBuilder

' write version rather than always assuming the latest version when reading
Out.Append(EventVersion.ToString)

Out.Append("," & CInt(Type).ToString)
Out.Append("," & EventID.ToString)
Out.Append("," & RemoveFluidComma(Name, "", True))
With Data
Out.Append("," & CInt(.EventParameter).ToString)
Out.Append("," & CInt(.EventOperator).ToString)
Out.Append("," & CDecimalWrite(.EventValue.ToString))
Out.Append("," & .EventValueUnits)
Out.Append("," & .EventFirstObject.ToString)
Out.Append("," & .EventFirstLocation.ToString)
Out.Append("," & .EventSecondObject.ToString)
Out.Append("," & .EventSecondLocation.ToString)

End With

Return Out.ToString

End Function

End Class

Friend Class TransientEventSimpleCollection
Inherits SortedDictionary(Of String, TransientEventSimple)

''' <summary>
''' ParentList is set before the base Add, which throws on a duplicate ID.
''' </summary>
Public Overloads Sub Add(ID As String, val As TransientEventSimple)
val.ParentList = Me
MyBase.Add(ID, val)
End Sub

End Class
