' Generates the Single values that a parametric variable steps through, using one of five recipes:
' linear by start/stop/count, linear by start/increment/count, linear by start/increment/stop,
' geometric by start/stop/count/growth, or a semicolon-separated list typed as text. The public
' properties hold the user's settings. Values is derived from them only when
' SetValuesFromDistribution runs, and it becomes empty when IsDefined rejects the settings.
' ActualEvalCount gives how many values a recipe yields; generation, validation and the
' description text all use it. CopyMeFrom, IsEquivalentTo and GetDifferenceList cover the same
' seven settings for undo/redo snapshots and leave Values out.
Namespace Parametric
Public Class Distribution

    ''' <summary>
    ''' The defaults select four linear values from 1 to 10, giving 1, 4, 7, 10 once generated. With
    ''' these defaults every recipe except the specified list passes IsDefined, since RawListString
    ''' starts as Nothing. Values begins empty.
    ''' </summary>
    Public Sub New()
        DistributionType = Distributions.LinearStartStopCount
        StartAt = 1
        StopAt = 10
        Increment = 2
        GrowthRate = 2
        Count = 4
        Values = New List(Of Single)
    End Sub

    Public Enum Distributions
        LinearStartStopCount
        LinearStartIncrementCount
        LinearStartIncrementStop
        GeometricStartStopCountGrowth
        SpecifiedValueList
    End Enum

    Public Property DistributionType As Distributions
    Public Property StartAt As Single
    Public Property StopAt As Single
    Public Property Increment As Single
    Public Property GrowthRate As Single
    Public Property Count As Integer
    ''' <summary>
    ''' Text for the specified-value recipe, with entries separated by ';'. It is only read when
    ''' DistributionType is SpecifiedValueList, but it is copied and compared in every case.
    ''' </summary>
    Public Property RawListString As String

#Region "Methods for defining values in the parameter"

    ''' <summary>
    ''' Holds the result of the last SetValuesFromDistribution call. CopyMeFrom does not copy it and
    ''' IsEquivalentTo does not compare it, so it can lag behind the settings until regenerated.
    ''' FriendlyDescription prints it.
    ''' </summary>
    Friend Property Values As List(Of Single)

    ''' <summary>
    ''' Builds a fresh list and assigns it only at the end, so Values is never seen half-filled.
    ''' Undefined settings give an empty list rather than dividing by Count - 1 = 0 or looping over
    ''' a bad range.
    ''' </summary>
    Friend Sub SetValuesFromDistribution()
        If Not IsDefined() Then Values = New List(Of Single) : Exit Sub
        Dim newValues = New List(Of Single)

        Select Case DistributionType
            Case Distribution.Distributions.LinearStartStopCount
                ' Spacing chosen so that Count points span StartAt to StopAt inclusive: Start 1,
                ' Stop 10, Count 4 gives 9 / 3 = 3, producing 1, 4, 7, 10.
                Dim increment = (StopAt - StartAt) / (Count - 1)
                For i = 0 To Count - 1
                    newValues.Add(StartAt + (i * increment))
                Next
            Case Distribution.Distributions.LinearStartIncrementCount, Distribution.Distributions.LinearStartIncrementStop
                ' ActualEvalCount is Count when StopAt is ignored: Start 1, Increment 2, Count 4
                ' gives 1, 3, 5, 7. With a stop, IsDefined requires the increment's sign to point
                ' toward StopAt, so ActualEvalCount gives the number of steps: Start 10, Stop 4,
                ' Increment -2 gives 10, 8, 6, 4.
                For i = 0 To ActualEvalCount - 1
                    newValues.Add(StartAt + (i * Increment))
                Next
            Case Distribution.Distributions.GeometricStartStopCountGrowth
                ' A growth rate of 1 would make r - a zero below, so this case uses even spacing
                ' instead, which is what the geometric spread tends to as the rate approaches 1.
                If Me.GrowthRate = 1 Then
                    'same as linear function with evalInc = (EndAt - StartAt) / (EvalCount - 1)
                    Dim evalInc = (StopAt - StartAt) / (Count - 1)
                    For i = 0 To Count - 1
                        newValues.Add(StartAt + (i * evalInc))
                    Next
                Else
                    ' The terms 1, g, g^2 ... g^(Count-1) are shifted to start at 0, then scaled
                    ' by b so the last term lands on StopAt. Start 0, Stop 7, Count 4, Growth 2: r
                    ' = 8, b = 7 / 7 = 1, prevVal runs 1, 2, 4, 8, giving 0, 1, 3, 7. With a
                    ' growth below 1, r - a and b are negative, so the steps shrink: Growth 0.5 on
                    ' the same range gives 0, 4, 6, 7.
                    Dim a As Single = 1
                    Dim r As Single = CSng(GrowthRate ^ (Count - 1))
                    Dim b As Single = (StopAt - StartAt) / (r - a)
                    Dim prevVal As Single = a
                    For i = 1 To Count
                        newValues.Add(StartAt + b * (prevVal - a))
                        prevVal = prevVal * GrowthRate
                    Next
                End If
            Case Distribution.Distributions.SpecifiedValueList
                ' Unparsable entries are skipped here, though IsDefined has already rejected any
                ' list that contains one.
                newValues.AddRange(ValuesFromRawString)
            Case Else
                Throw New NotImplementedException
        End Select
        Values = newValues
    End Sub

#End Region

#Region "Methods related to defined-ness and equivalence between distributions, and comparisons, needed to handle undo/redo"

    ''' <summary>
    ''' Copies the seven settings only; Values on this object stays as it was.
    ''' </summary>
    Friend Sub CopyMeFrom(otherDistribution As Distribution)
        DistributionType = otherDistribution.DistributionType
        StartAt = otherDistribution.StartAt
        StopAt = otherDistribution.StopAt
        Increment = otherDistribution.Increment
        GrowthRate = otherDistribution.GrowthRate
        Count = otherDistribution.Count
        RawListString = otherDistribution.RawListString
    End Sub

    ''' <summary>
    ''' Compares all seven settings, including ones the current recipe ignores (for example
    ''' RawListString under a linear recipe), so editing a setting that is not in use still counts
    ''' as a change.
    ''' </summary>
    Friend Function IsEquivalentTo(otherDistribution As Distribution) As Boolean
        If DistributionType <> otherDistribution.DistributionType Then Return False
        If StartAt <> otherDistribution.StartAt Then Return False
        If StopAt <> otherDistribution.StopAt Then Return False
        If Increment <> otherDistribution.Increment Then Return False
        If GrowthRate <> otherDistribution.GrowthRate Then Return False
        If Count <> otherDistribution.Count Then Return False
        If RawListString <> otherDistribution.RawListString Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Display label for each recipe, used in difference lists; an unknown enum value throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Friend Shared Function GetDistributionName(distribution As Distributions) As String
        Select Case distribution
            Case Distributions.LinearStartStopCount
                Return "Linear (Start, Stop, Count)"
            Case Distributions.LinearStartIncrementCount
                Return "Linear (Start, Increment, Count)"
            Case Distributions.LinearStartIncrementStop
                Return "Linear (Start, Stop, Increment)"
            Case Distributions.GeometricStartStopCountGrowth
                Return "Geometric (Start, Stop, Count)"
            Case Distributions.SpecifiedValueList
                Return "Specified Values (; separated)"
            Case Else
                Throw New ArgumentOutOfRangeException(NameOf(distribution))
        End Select
    End Function

    ''' <summary>
    ''' Produces one (label, old, new) row per differing setting, in declaration order. The
    ''' distribution type is shown by its display name and numbers by ToString, which follows the
    ''' current culture.
    ''' </summary>
    Friend Shared Function GetDifferenceList(oldItem As Distribution, newItem As Distribution) As List(Of Tuple(Of String, String, String))
        Dim ret = New List(Of Tuple(Of String, String, String))

        'DistributionType As Distributions
        If oldItem.DistributionType <> newItem.DistributionType Then
            ret.Add(New Tuple(Of String, String, String)("Distribution Type", GetDistributionName(oldItem.DistributionType), GetDistributionName(newItem.DistributionType)))
        End If
        'StartAt As Single
        If oldItem.StartAt <> newItem.StartAt Then
            ret.Add(New Tuple(Of String, String, String)("Start At", oldItem.StartAt.ToString, newItem.StartAt.ToString))
        End If
        'StopAt As Single
        If oldItem.StopAt <> newItem.StopAt Then
            ret.Add(New Tuple(Of String, String, String)("Stop At", oldItem.StopAt.ToString, newItem.StopAt.ToString))
        End If
        'Increment As Single
        If oldItem.Increment <> newItem.Increment Then
            ret.Add(New Tuple(Of String, String, String)("Increment", oldItem.Increment.ToString, newItem.Increment.ToString))
        End If
        'GrowthRate As Single
        If oldItem.GrowthRate <> newItem.GrowthRate Then
            ret.Add(New Tuple(Of String, String, String)("Growth Rate", oldItem.GrowthRate.ToString, newItem.GrowthRate.ToString))
        End If
        'Count As Integer
        If oldItem.Count <> newItem.Count Then
            ret.Add(New Tuple(Of String, String, String)("Count", oldItem.Count.ToString, newItem.Count.ToString))
        End If
        'RawListString As String
        If oldItem.RawListString <> newItem.RawListString Then
            ret.Add(New Tuple(Of String, String, String)("Specified Value List String", oldItem.RawListString, newItem.RawListString))
        End If

        Return ret
    End Function

    ''' <summary>
    ''' Checks that the current recipe can produce at least two values from its settings.
    ''' SetValuesFromDistribution calls this first, so the divisions by Count - 1 and the loops
    ''' below only see valid input.
    ''' </summary>
    Friend Function IsDefined() As Boolean

        Select Case DistributionType
            Case Distributions.LinearStartStopCount
                If StartAt = StopAt Then Return False
                If Not Count > 1 Then Return False
            Case Distributions.LinearStartIncrementCount
                If Increment = 0 Then Return False
                If Not Count > 1 Then Return False
            Case Distributions.LinearStartIncrementStop
                If StartAt = StopAt Then Return False
                If Increment = 0 Then Return False
                ' The increment must head toward StopAt: Start 10, Stop 4 with Increment 2 would
                ' never arrive there, so it is rejected.
                If StopAt > StartAt AndAlso Increment < 0 Then Return False
                If StopAt < StartAt AndAlso Increment > 0 Then Return False
                ' Also rejects an increment larger than the whole range: Start 1, Stop 2,
                ' Increment 5 gives floor(1 / 5) + 1 = 1 value.
                If Not ActualEvalCount > 1 Then Return False
            Case Distributions.GeometricStartStopCountGrowth
                If StartAt = StopAt Then Return False
                ' Non-positive growth is rejected; a growth of exactly 1 is accepted and handled
                ' as even spacing during generation.
                If GrowthRate <= 0 Then Return False
                If Not Count > 1 Then Return False
            Case Distributions.SpecifiedValueList
                If String.IsNullOrEmpty(RawListString) Then Return False
                ' Needs at least two entries, and every entry must parse. "1;2;3" passes. "5"
                ' fails. "1;2;" also fails, because its empty final entry does not parse.
                Dim strings = RawListString.Split(";"c)
                If strings.Length <= 1 Then Return False
                For Each val As String In strings
                    Dim foo As Single
                    If Not Single.TryParse(val, foo) Then Return False
                Next
            Case Else
                Throw New NotImplementedException
        End Select
        Return True
    End Function


    ''' <summary>
    ''' Number of values the recipe yields, worked out from the settings alone without generating
    ''' them.
    ''' </summary>
    Friend ReadOnly Property ActualEvalCount As Integer
        Get
            Select Case DistributionType
                Case Distributions.LinearStartStopCount, Distributions.LinearStartIncrementCount, Distributions.GeometricStartStopCountGrowth
                    Return Count
                Case Distributions.LinearStartIncrementStop
                    'For this one, always at least 1 value, which is at the "start", and the last value will be a distance 
                    'that is an integer multiple of the increment away from the start, and no greater than the difference between start and stop
                    Return CInt(Math.Floor(Math.Abs(StartAt - StopAt) / Math.Abs(Increment))) + 1
                Case Distributions.SpecifiedValueList
                    ' Counts only the parsable entries, which matches what
                    ' SetValuesFromDistribution adds.
                    Return ValuesFromRawString.Count
                Case Else
                    Throw New NotImplementedException
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Splits RawListString on ';' and keeps each entry that Single.TryParse accepts under the
    ''' current culture, dropping the rest. Nothing yields an empty list, and every read builds a
    ''' new list.
    ''' </summary>
    Friend ReadOnly Property ValuesFromRawString As List(Of Single)
        Get
            If RawListString IsNot Nothing Then
                Dim strings = RawListString.Split(";"c)
                Dim ret = New List(Of Single)
                For Each val As String In strings
                    Dim foo As Single
                    If Single.TryParse(val, foo) Then
                        ret.Add(foo)
                    End If
                Next
                Return ret
            Else
                Return New List(Of Single)
            End If
        End Get
    End Property

#End Region

#Region "Methods related to display and reporting"


    ''' <summary>
    ''' Text summary for the user. The bracketed list comes from Values, so it reflects the last
    ''' SetValuesFromDistribution call rather than the current settings. The start/increment/stop
    ''' wording gives no count.
    ''' </summary>
    Friend ReadOnly Property FriendlyDescription() As String
        Get
            Select Case DistributionType
                Case Distributions.LinearStartStopCount
                    Return String.Format("The distribution will linearly allocate '{0}' values starting at '{1}' and stopping at '{2}'. [{3}]",
                                         ActualEvalCount, StartAt, StopAt, String.Join("; ", Values))
                Case Distributions.LinearStartIncrementCount
                    Return String.Format("The distribution will linearly allocate '{0}' values starting at '{1}' and incrementing by '{2}'. [{3}]",
                                         ActualEvalCount, StartAt, Increment, String.Join("; ", Values))
                Case Distributions.LinearStartIncrementStop
                    Return String.Format("The distribution will linearly allocate values starting at '{0}' and stopping at '{1}' with an increment '{2}'. [{3}]",
                                         StartAt, StopAt, Increment, String.Join("; ", Values))
                Case Distributions.GeometricStartStopCountGrowth
                    Return String.Format("The distribution will geometrically allocate '{0}' values starting at '{1}' and stopping at '{2}', with a growth rate of '{3}'. [{4}]",
                                         ActualEvalCount, StartAt, StopAt, GrowthRate, String.Join("; ", Values))
                Case Distributions.SpecifiedValueList
                    Return String.Format("The distribution will be determined by the directly specified values. [{0}]", String.Join("; ", Values))
                Case Else
                    Throw New NotImplementedException
            End Select

        End Get
    End Property

#End Region


End Class
End Namespace
