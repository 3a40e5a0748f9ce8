''' <summary>
''' Represents a composite transient event that combines other events, referenced by ID, under one
''' operator. An instance is built from explicit values, copied from another instance, or parsed
''' from a comma-separated record. BuildData writes the fields in the order the parser reads them:
''' version, type, ID, name, operator, count, then each event ID. IsValid walks the referenced
''' events recursively. Multi-condition IDs are looked up in
''' TransientEventMod.TransientEventMultiConditionList and other IDs in TransientEventSimpleList,
''' with one shared visiting set to catch cycles. Adding through
''' TransientEventMultiConditionCollection.Add links the event back to its collection.
''' </summary>
Friend Class TransientEventMultiCondition
	Implements ITransientEvent

	''' <summary>
	''' Leading letter of multi-condition IDs; the parser puts the same letter in front of a purely
	''' numeric ID.
	''' </summary>
	Friend Const Prefix As String = "M"

	''' <summary>
	''' Written first by BuildData; the parser reads this leading integer and discards it.
	''' </summary>
	Private EventVersion As Integer = 1

	Friend Property Name As String
	Friend Property EventID As String
	Friend ReadOnly Property Type As TransientEventType
		Get
			Return TransientEventType.MultiCondition
		End Get
	End Property

	Friend Property Oper As TransientEventOperatorEnum
	Friend Property Events As List(Of String)

	''' <summary>
	''' Assigned by TransientEventMultiConditionCollection.Add.
	''' </summary>
	Friend Property ParentList As TransientEventMultiConditionCollection


	Friend Sub New(ID As String, Oper As TransientEventOperatorEnum)
		EventID = ID
		Me.Oper = Oper
		Events = New List(Of String)
	End Sub

	''' <summary>
	''' Copies the items into a new list, so later changes to the caller's list do not change this
	''' event's Events.
	''' </summary>
	Friend Sub New(ID As String, Oper As TransientEventOperatorEnum, Events As List(Of String))
		EventID = ID
		Me.Oper = Oper
		Me.Events = New List(Of String)

		For Each val As String In Events
			Me.Events.Add(val)
		Next
	End Sub

	''' <summary>
	''' ParentList is not copied, so the copy belongs to no collection until it is added to one.
	''' </summary>
	Friend Sub New(MultiConditionEvent As TransientEventMultiCondition)
		EventID = MultiConditionEvent.EventID
		Oper = MultiConditionEvent.Oper
		Name = MultiConditionEvent.Name
		Events = New List(Of String)(MultiConditionEvent.Events)
	End Sub

	''' <summary>
	''' Each Get*Data call reads the next comma-separated field at loc and moves loc forward, so the
	''' reads must stay in BuildData's order.
	''' </summary>
	Friend Sub New(ParseString As String)
		Dim instr As String
		Dim intbuf As Integer
		Dim CharsRead As Integer
		Dim loc As Integer = 1
		Dim Fluid As Integer = GlobalDeclarations.sepTypeEnum.SepTypeComma
		Dim Count As Integer

		' The first read takes the version, which is overwritten at once by the type read that
		' follows.
		GetIntegerData(ParseString, loc, Fluid, intbuf, CharsRead)
		GetIntegerData(ParseString, loc, Fluid, intbuf, CharsRead)
		If intbuf <> Type Then
			' sanity check
		End If
		GetStringData(ParseString, loc, Fluid, instr, CharsRead, True)
		EventID = instr
		' A bare number gets the prefix, e.g. "7" becomes "M7", which the length check below turns
		' into "M007".
		If IsNumeric(EventID) Then
			EventID = "M" & EventID.Trim
		End If
		' Any ID whose length is not 4 is rebuilt as its first character plus the rest padded to
		' three digits, e.g. "M12" becomes "M012"; a tail that is not numeric makes CInt throw.
		If Not EventID.Length = 4 Then
			EventID = EventID.Substring(0, 1) & Format(CInt(EventID.Substring(1)), "000")
		End If
		GetStringData(ParseString, loc, Fluid, instr, CharsRead, True)
		Name = AddFluidComma(instr, True)
		GetIntegerData(ParseString, loc, Fluid, intbuf, CharsRead)
		Oper = intbuf
		' Count is the number of event ID fields that follow.
		GetIntegerData(ParseString, loc, Fluid, Count, CharsRead)

		' populate Events
		Events = New List(Of String)
		For i As Integer = 1 To Count
			GetStringData(ParseString, loc, Fluid, instr, CharsRead, True)
			' Blank entries are skipped, so Events can end up shorter than Count.
			If instr.Trim = "" Then
				Continue For
			End If
			If Not instr.Length = 4 Then
				instr = instr.Substring(0, 1) & Format(CInt(instr.Substring(1)), "000")
			End If
			Events.Add(instr)
		Next

	End Sub
	''' <summary>
	''' Only the prefix is tested: "S003" is Simple, and any other ID, such as "M001", counts as
	''' MultiCondition.
	''' </summary>
	Public Function EventType(instr As String) As TransientEventType
		Try
			If instr.StartsWith(TransientEventSimple.Prefix) Then
				Return TransientEventType.Simple
			Else
				Return TransientEventType.MultiCondition
			End If
		Catch ex As Exception
			' leave EventType undefined on error
		End Try
	End Function

	Friend Function IsValid() As Boolean Implements ITransientEvent.IsValid
		' The public check starts with an empty visiting set for the recursion.
		Return IsValid(New HashSet(Of String))
	End Function

	Private Function IsValid(Visiting As HashSet(Of String)) As Boolean
		' Finding this ID already in the set means the chain has looped back, e.g. M001 uses M002
		' which uses M001, so the event is invalid.
		If Not Visiting.Add(EventID) Then
			Return False
		End If
		Try
			' possibilities:
			'   no events --> invalid
			'   any simple or multicondition event is self reference --> invalid
			'   any simple event is invalid --> invalid
			'   any multicondition event is invalid --> invalid
			If Events.Count = 0 Then
				Return False
			End If
			For Each eventname As String In Events
				If EventType(eventname) = TransientEventType.MultiCondition AndAlso eventname = EventID Then
					Return False
				ElseIf EventType(eventname) = TransientEventType.MultiCondition AndAlso eventname <> EventID AndAlso TransientEventMod.TransientEventMultiConditionList.ContainsKey(eventname) Then
					If Not TransientEventMod.TransientEventMultiConditionList(eventname).IsValid(Visiting) Then
						Return False
					End If
				ElseIf Not TransientEventMod.TransientEventSimpleList(eventname).IsValid Then
					Return False
				End If
			Next
			Return True
		Catch ex As Exception
			Return False
		Finally
			' Removing the ID on the way out stops a sub-event that two branches share from being
			' mistaken for a cycle.
			Visiting.Remove(EventID)
		End Try
	End Function

	Friend Function GenerateString() As String Implements ITransientEvent.GenerateString
		Dim Out As New Text.StringBuilder

		Try
			Out.Append(Name)
		Catch ex As Exception
			' this really should never happen
			Out.Append("not defined")
		End Try

		Return Out.ToString
	End Function

	Friend Function BuildData() As String
		Dim Out As New Text.StringBuilder

		' write version rather than always assuming the latest version when reading
		Out.Append(EventVersion.ToString)

		' return just the type and number, the individual event will build its own data
		Out.Append("," & Type.ToString)
		Out.Append("," & EventID.ToString)
		Out.Append("," & RemoveFluidComma(Name, "", True))
		Out.Append("," & CInt(Oper).ToString)
		' The count is written so the parser knows how many ID fields to read back.
		Out.Append("," & Events.Count)
		For Each val As String In Events
			Out.Append("," & val)
		Next

		Return Out.ToString
	End Function

End Class

Friend Class TransientEventMultiConditionCollection
	Inherits SortedDictionary(Of String, TransientEventMultiCondition)

	''' <summary>
	''' ParentList is set before the base Add, which throws on a duplicate ID; entries are kept
	''' sorted by ID.
	''' </summary>
	Public Overloads Sub Add(ID As String, val As TransientEventMultiCondition)
		val.ParentList = Me
		MyBase.Add(ID, val)
	End Sub

End Class
