''' <summary>
''' Describes one transient event condition: a parameter, a comparison operator, a value with units,
''' and up to two object/location pairs. Each instance is built one of three ways: from explicit
''' values, by copying another instance, or by reading the current selections on a TransEvent_UC. In
''' every path, -1 marks an unused object or location slot, a missing value becomes 0, and missing
''' units become an empty string.
''' </summary>
Friend Class TransientEvent

    Friend Property EventParameter As eventEnum
    Friend Property EventOperator As operatorEnum
    Friend Property EventValue As Single?
    Friend Property EventValueUnits As String
    Friend Property EventFirstObject As Integer?
    Friend Property EventFirstLocation As Integer?
    Friend Property EventSecondObject As Integer?
    Friend Property EventSecondLocation As Integer?
    ''' <summary>
    ''' None of the constructors here assign the object indexes, so a new instance holds 0 in both.
    ''' </summary>
    Friend Property EventFirstObjectIndex As Integer = 0
    Friend Property EventSecondObjectIndex As Integer = 0
    ''' <summary>
    ''' No constructor here assigns the solver value and units, so a new instance holds Nothing in
    ''' both.
    ''' </summary>
    Friend Property EventValueSolver As Single?
    Friend Property EventValueUnitsSolver As String

    Friend Sub New(ByVal EventParameter As eventEnum, ByVal EventOperator As operatorEnum, Optional ByVal EventValue As Single = 0, Optional ByVal EventValueUnits As String = "", Optional ByVal EventFirstObject As Integer = -1, Optional ByVal EventFirstLocation As Integer = -1, Optional ByVal EventSecondObject As Integer = -1, Optional ByVal EventSecondLocation As Integer = -1)
        Me.EventParameter = EventParameter
        Me.EventOperator = EventOperator
        Me.EventValue = EventValue
        Me.EventValueUnits = EventValueUnits
        Me.EventFirstObject = EventFirstObject
        Me.EventFirstLocation = EventFirstLocation
        Me.EventSecondObject = EventSecondObject
        Me.EventSecondLocation = EventSecondLocation

    End Sub

    ''' <summary>
    ''' Copies only the eight fields the first constructor sets; the object indexes and solver
    ''' fields of the new instance keep their defaults instead of those of Data.
    ''' </summary>
    Friend Sub New(ByVal Data As TransientEvent)
        Me.EventParameter = Data.EventParameter
        Me.EventOperator = Data.EventOperator
        Me.EventValue = Data.EventValue
        Me.EventValueUnits = Data.EventValueUnits
        Me.EventFirstObject = Data.EventFirstObject
        Me.EventFirstLocation = Data.EventFirstLocation
        Me.EventSecondObject = Data.EventSecondObject
        Me.EventSecondLocation = Data.EventSecondLocation

    End Sub
    Friend Sub New(ByVal UC As TransEvent_UC)


        EventParameter = CType(UC.CMB_EventParameter.RENVEVIAListSelectedValue, eventEnum)
        EventOperator = CType(UC.CMB_EventOperator.RENVEVIAListSelectedValue, operatorEnum)

        ' A hidden box and text that fails to parse as Single both store 0, e.g. "abc" gives 0 and
        ' "2.5" gives 2.5.
        If UC.TXT_EventValue.Visible Then
            Dim temp As Single
            If Single.TryParse(UC.TXT_EventValue.Text, temp) Then EventValue = temp Else EventValue = 0
        Else
            EventValue = 0
        End If

        If UC.CMB_EventValueUnits.Visible Then
            EventValueUnits = UC.CMB_EventValueUnits.RENVEVIAListSelectedNameText
        Else
            EventValueUnits = ""
        End If

        ' The object combo's visibility alone decides both object and location, so the location
        ' combo's own visibility is never checked.
        If UC.CMB_EventFirstObject.Visible Then
            EventFirstObject = UC.CMB_EventFirstObject.RENVEVIAListSelectedValue
            EventFirstLocation = UC.CMB_EventFirstLocation.RENVEVIAListSelectedValue
        Else
            EventFirstObject = -1
            EventFirstLocation = -1
        End If

        If UC.CMB_EventSecondObject.Visible Then
            EventSecondObject = UC.CMB_EventSecondObject.RENVEVIAListSelectedValue
            EventSecondLocation = UC.CMB_EventSecondLocation.RENVEVIAListSelectedValue
        Else
            EventSecondObject = -1
            EventSecondLocation = -1
        End If

    End Sub

End Class
