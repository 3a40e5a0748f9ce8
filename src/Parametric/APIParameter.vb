' Describes one value read from the API: which object it belongs to (type and tag), which
' parameter of that object (type, id, min/max, units), and which row and column of the transient
' data set it comes from. CopyMeFrom, IsEquivalentTo and GetDifferenceList all work over the same
' eight properties. A snapshot copy can later be tested for change, and the changes listed as
' labelled old/new text pairs. IsDefined checks that a referenced pipe or junction still exists in
' the current scenario. Object and parameter names shown in difference lists are looked up from
' AFTAPIParameters.APIParamObjInfos.
Namespace Parametric
Public Class APIParameter

    Public Sub New()

    End Sub


    Public Property ObjectType As AFTAPIParameters.APIParamObj
    Public Property ObjectTag As Integer
    Public Property ParameterType As Type
    ''' <summary>
    ''' Passed through CopyMeFrom, IsEquivalentTo and GetDifferenceList like the other properties;
    ''' GetDifferenceList shows it as text via CStr.
    ''' </summary>
    Public Property ParameterMinMax As AFTAPIParameters.APISimpleTransientGetResult.MinMax
    Public Property ParameterId As Integer

    Public Property ParameterUnits As String


    ''' <summary>
    ''' Row and column locate this value in the transient data set; both take part in copying,
    ''' equivalence and difference listing.
    ''' </summary>
    Public Property TransientDataSetRow As Integer
    Public Property TransientDataSetCol As Integer

    ''' <summary>
    ''' Copies the eight properties one by one, so the copy compares equivalent under IsEquivalentTo
    ''' until either side is edited.
    ''' </summary>
    Friend Sub CopyMeFrom(otherAPIParameter As APIParameter)
        ObjectType = otherAPIParameter.ObjectType
        ObjectTag = otherAPIParameter.ObjectTag
        ParameterType = otherAPIParameter.ParameterType
        ParameterMinMax = otherAPIParameter.ParameterMinMax
        ParameterId = otherAPIParameter.ParameterId
        ParameterUnits = otherAPIParameter.ParameterUnits
        TransientDataSetRow = otherAPIParameter.TransientDataSetRow
        TransientDataSetCol = otherAPIParameter.TransientDataSetCol
    End Sub

    ''' <summary>
    ''' Returns False at the first differing property and True only when all eight match, the same
    ''' set CopyMeFrom copies. ParameterUnits uses VB string comparison, where Nothing and an empty
    ''' string compare equal.
    ''' </summary>
    Friend Function IsEquivalentTo(otherAPIParameter As APIParameter) As Boolean
        If ObjectType <> otherAPIParameter.ObjectType Then Return False
        If ObjectTag <> otherAPIParameter.ObjectTag Then Return False
        If ParameterType <> otherAPIParameter.ParameterType Then Return False
        If ParameterMinMax <> otherAPIParameter.ParameterMinMax Then Return False
        If ParameterId <> otherAPIParameter.ParameterId Then Return False
        If ParameterUnits <> otherAPIParameter.ParameterUnits Then Return False
        If TransientDataSetRow <> otherAPIParameter.TransientDataSetRow Then Return False
        If TransientDataSetCol <> otherAPIParameter.TransientDataSetCol Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Builds one (label, old text, new text) tuple for each property that differs, in a fixed
    ''' order, ready for display; an empty list means no change. Object types and parameters are
    ''' shown by their names from APIParamObjInfos rather than as numbers.
    ''' </summary>
    Friend Shared Function GetDifferenceList(oldItem As APIParameter, newItem As APIParameter) As List(Of Tuple(Of String, String, String))
        Dim ret = New List(Of Tuple(Of String, String, String))
        'ObjectType As AFTAPIParameters.APIParamObjType
        If oldItem.ObjectType <> newItem.ObjectType Then
            ret.Add(New Tuple(Of String, String, String)("Object Type", AFTAPIParameters.APIParamObjInfos(oldItem.ObjectType).Name, AFTAPIParameters.APIParamObjInfos(newItem.ObjectType).Name))
        End If
        'ObjectTag As Integer
        If oldItem.ObjectTag <> newItem.ObjectTag Then
            ret.Add(New Tuple(Of String, String, String)("Object Tag", oldItem.ObjectTag.ToString, newItem.ObjectTag.ToString))
        End If
        'ParameterType As Type and ParameterId As Integer
        If oldItem.ParameterType <> newItem.ParameterType OrElse oldItem.ParameterId <> newItem.ParameterId Then
            Dim oldParameterString As String = If(oldItem.ParameterType = Nothing, "Nothing", AFTAPIParameters.APIParamObjInfos(oldItem.ObjectType).ParameterInfos(oldItem.ParameterId).Name)
            Dim newParameterString As String = If(newItem.ParameterType = Nothing, "Nothing", AFTAPIParameters.APIParamObjInfos(newItem.ObjectType).ParameterInfos(newItem.ParameterId).Name)
            ret.Add(New Tuple(Of String, String, String)("Parameter Type", oldParameterString, newParameterString))
        End If
        'ParameterMinMax As AFTAPIParameters.APISimpleTransientGetResult.MinMax
        If oldItem.ParameterMinMax <> newItem.ParameterMinMax Then
            ret.Add(New Tuple(Of String, String, String)("Parameter Min/Max", CStr(oldItem.ParameterMinMax), CStr(newItem.ParameterMinMax)))
        End If
        'ParameterUnits As String
        If oldItem.ParameterUnits <> newItem.ParameterUnits Then
            ret.Add(New Tuple(Of String, String, String)("Parameter Units", oldItem.ParameterUnits, newItem.ParameterUnits))
        End If
        'TransientDataSetRow As Integer
        If oldItem.TransientDataSetRow <> newItem.TransientDataSetRow Then
            ret.Add(New Tuple(Of String, String, String)("Transient Table Row", CStr(oldItem.TransientDataSetRow), CStr(newItem.TransientDataSetRow)))
        End If
        'TransientDataSetCol As Integer
        If oldItem.TransientDataSetCol <> newItem.TransientDataSetCol Then
            ret.Add(New Tuple(Of String, String, String)("Transient Table Col", CStr(oldItem.TransientDataSetCol), CStr(newItem.TransientDataSetCol)))
        End If

        Return ret
    End Function

    ''' <summary>
    ''' Pipe and junction references count as defined only when the tag is registered in the current
    ''' scenario and is greater than zero. Analysis-level objects always pass. Any other category
    ''' throws NotImplementedException, so a new category needs a case here.
    ''' </summary>
    Friend Function IsDefined() As Boolean
        Select Case AFTAPIParameters.APIParamObjInfos(Me.ObjectType).ParamObjCategory
            Case AFTAPIParameters.APIParamObjCategory.Pipe
                If Not ComponentData.PipeTagRegister.IsTagInCurrentScenario(Me.ObjectTag) Then Return False
                If Me.ObjectTag <= 0 Then Return False
            Case AFTAPIParameters.APIParamObjCategory.Junction
                If Not ComponentData.JctTagRegister.IsTagInCurrentScenario(Me.ObjectTag) Then Return False
                If Me.ObjectTag <= 0 Then Return False
            Case AFTAPIParameters.APIParamObjCategory.Analysis
                'nothing to check (unless/until we come up with other properties we want to check
            Case Else
                Throw New NotImplementedException
        End Select
        Return True
    End Function

End Class
End Namespace
