''' <summary>
''' Holds the series of one scenario and moves them between a DevExpress chart and a storage string.
''' AddAllSeries captures chart series as CGraphDataSeries objects. GetAllSeries rebuilds chart
''' series through the main graph form. GetProperties and SetProperties store and restore the path,
''' the series and the up-to-date status in one string, and use CGraphDataSeries.GetProperties for
''' each series.
''' </summary>
Class CGraphScenario
    Friend ScenarioFullPath As String = ""
    Friend Property Series As New List(Of CGraphDataSeries)
    Friend ReadOnly Property ScenarioName As String
        Get
            ' Returns the text after the last "/", e.g. "a/b/c" gives "c". A path without "/" is
            ' returned whole.
            If (ScenarioFullPath.Contains("/")) Then Return ScenarioFullPath.Substring(ScenarioFullPath.LastIndexOf("/") + 1) Else Return ScenarioFullPath
        End Get
    End Property
    Friend Enum UpToDateStatusEnum
        Unknown
        UpToDate
        OutOfDate
    End Enum
    Friend UpToDateStatus As UpToDateStatusEnum
    Friend Sub clear()
        ScenarioFullPath = ""
        Series.Clear()
    End Sub
    ''' <summary>
    ''' Get All Series From Graph
    ''' </summary>
    Friend Sub AddAllSeries(ByVal graph As DevExpress.XtraCharts.SeriesCollection, ByVal prnt As Graph_Cls)
        ' Appends to Series without clearing it first, so calling it twice duplicates the series.
        Dim S As CGraphDataSeries
        For Each ser As DevExpress.XtraCharts.Series In graph
            S = New CGraphDataSeries(ser)
            Series.Add(S)
        Next
    End Sub

    Friend Function GetAllSeries(ByVal IncludeHidden As Boolean, ByVal IncludeScenarioName As Boolean) As List(Of DevExpress.XtraCharts.Series)
        Dim ReturnList As New List(Of DevExpress.XtraCharts.Series)

        For Each ds As CGraphDataSeries In Series
            ' A chart series is built for every stored entry. The Display check below only decides
            ' whether it is returned.
            Dim ser = GlobalDeclarations.FORMGraph.GraphSeriesSwiftNew()
            If (IncludeScenarioName) Then
                ser.LegendText = ScenarioName & " - " & ds.LegendText
                ser.Tag = ScenarioName & " - " & ds.Tag
            Else
                ser.LegendText = ds.LegendText
                ser.Tag = ds.Tag
            End If

            For Each pt In ds.Points.Values
                ' Empty points keep their argument but get NaN as their value.
                If pt.EmptyValue Then
                    '- this causes skipping
                    GlobalDeclarations.FORMGraph.GraphSeriesAddPoint(ser, CSng(pt.Argument), Single.NaN, True)
                Else
                    If ds.Tag.Contains("AOR") Or ds.Tag.Contains("POR") Then
                        GlobalDeclarations.FORMGraph.GraphSeriesAddPoint(ser, CSng(pt.Argument), CSng(pt.Value), False) '- this causes do not skip
                    Else
                        GlobalDeclarations.FORMGraph.GraphSeriesAddPoint(ser, CSng(pt.Argument), CSng(pt.Value), True)
                    End If
                End If
            Next
            ' Series with Display set to False are left out unless IncludeHidden is True.
            If (IncludeHidden) Then
                ReturnList.Add(ser)
            Else
                If ds.Display Then
                    ReturnList.Add(ser)
                End If
            End If
        Next

        Return ReturnList
    End Function
    Friend Function GetProperties() As String
        Dim sb As New Text.StringBuilder

        ' Semicolons in the path become &H15 so the ";" split in SetProperties still finds three
        ' fields. The layout is path;series&H14series&H14...;status.
        sb.Append(ScenarioFullPath.Replace(";", Convert.ToChar(&H15)) & ";")
        For Each s As CGraphDataSeries In Series
            sb.Append(s.GetProperties & Convert.ToChar(&H14))
        Next
        sb.Append(";" & UpToDateStatus.ToString())
        Return sb.ToString
    End Function
    Public Sub SetProperties(ByVal st As String)
        Dim sa As String() = Nothing
        Dim sa1 As String() = Nothing
        Dim sa2 As String() = Nothing

        If (st Is Nothing) Then st = ""
        ' Clearing first means null or blank input leaves an empty scenario.
        Call clear()
        If st.Trim = "" Then Exit Sub

        Try
            sa = st.Split(";")
        Catch
        End Try
        Try
            ' Reverses the &H15 substitution made by GetProperties.
            If sa.Length >= 1 Then ScenarioFullPath = sa(0).Replace(Convert.ToChar(&H15), ";")
        Catch
        End Try
        Try
            If sa.Length >= 2 Then sa1 = sa(1).Split(Convert.ToChar(&H14))
        Catch
        End Try
        Try
            ' The third field holds the status name. Splitting it on &H14 and taking the first
            ' piece gives that name.
            If sa.Length >= 3 Then sa2 = sa(2).Split(Convert.ToChar(&H14))
        Catch
        End Try

        ' An exception while building the series ends the loop, and the status is then not read.
        ' Nothing is reported.
        Try
            If sa1 IsNot Nothing Then
                For Each s As String In sa1
                    If s.Trim = "" Then
                        Continue For
                    Else
                        Dim Sr As New CGraphDataSeries(s)
                        ' Tag is overwritten with the legend text after loading, so the stored tag
                        ' is not kept.
                        Sr.Tag = Sr.LegendText
                        Series.Add(Sr)
                    End If
                Next
            End If
            If sa2 Is Nothing Then Exit Sub
            ' When the name does not match, TryParse sets UpToDateStatus to Unknown.
            If sa2.Length >= 1 Then System.Enum.TryParse(Of UpToDateStatusEnum)(sa2(0), UpToDateStatus)
        Catch ex As Exception
        End Try
    End Sub
End Class
