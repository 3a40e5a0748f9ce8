' Holds the settings of one group of graphs and turns them into a single semicolon-separated line
' and back. SetProperties reads fields by position and GetProperties writes them in the same
' order, so the two must always change together. Line breaks become "~~", and the nested format's
' semicolons become character 18, so neither splits a field. The shared routines read every group
' from a model file into Graph.CurrentGraphGroups and write that section back out.
Imports System.Text
Friend Class CGraphGroup

    ''' <summary>
    ''' Raised at the end of every SetProperties call, even when the input string is empty.
    ''' </summary>
    Friend Event PropertiesChanged(ByVal GS As CGraphGroup)

    Friend Property Name() As String = ""
    Friend Property GraphCount() As Integer = 0
    Friend Property Layout() As String = ""
    Friend Property DisplayName() As String = ""
    Friend Property Index() As Integer = 0
    Friend Property MultiScenario() As Boolean
    Friend Property ExcelPath() As String = ""
    Friend Property ShowHeaders() As Boolean = True
    Friend Property ShowSingleX() As Boolean = False
    Friend Property ShowColorChecks() As Boolean = False
    Friend Property ShowScenarioFullPath() As Boolean = False
    Friend Property Format() As New CGraphSetFormat
    Friend Property SortPlotsbyCurveType() As Boolean = False

    Public Sub New(ByVal sProperties As String)
        SetProperties(sProperties)
    End Sub

    ''' <summary>
    ''' Copies by turning the source into its property string and parsing it again. This instance
    ''' keeps its own Format object and only loads the source's format values into it.
    ''' </summary>
    Public Sub New(ByVal gsiCopy As CGraphGroup)
        Name = gsiCopy.Name
        SetProperties(gsiCopy.GetProperties())
    End Sub


    ''' <summary>
    ''' An empty string changes nothing. Each field has its own Try, so a bad value, such as "abc"
    ''' for the count, leaves only that property unchanged. For example, "G1;3" sets Name to G1 and
    ''' GraphCount to 3 and leaves every later field as it was.
    ''' </summary>
    Public Sub SetProperties(ByVal str As String)
        Dim stemp() As String

        If str <> "" Then
            stemp = str.Split(";")
            Try
                If stemp.Length >= 1 Then Name = stemp(0)
            Catch
            End Try
            Try
                ' Relies on implicit conversion from string to the property's type; a failed
                ' conversion is silently skipped.
                If stemp.Length >= 2 Then GraphCount = stemp(1)
            Catch
            End Try
            Try
                If stemp.Length >= 3 Then Layout = stemp(2).Replace("~~", vbCrLf)
            Catch
            End Try
            Try
                If stemp.Length >= 4 Then DisplayName = stemp(3).Replace("~~", vbCrLf)
            Catch
            End Try
            Try
                If stemp.Length >= 5 Then Index = stemp(4)
            Catch
            End Try
            Try
                If stemp.Length >= 6 Then MultiScenario = stemp(5)
            Catch
            End Try
            Try
                If stemp.Length >= 7 Then ExcelPath = stemp(6)
            Catch
            End Try
            Try
                If stemp.Length >= 8 Then ShowHeaders = stemp(7)
            Catch
            End Try
            Try
                ' Turns character 18 back into semicolons, undoing what GetProperties does before
                ' the nested format parses its own fields.
                If stemp.Length >= 9 Then Format.SetProperties(stemp(8).Replace(Convert.ToChar(18), ";"))
            Catch
            End Try
            Try
                If stemp.Length >= 10 Then ShowColorChecks = stemp(9)
            Catch
            End Try
            Try
                If stemp.Length >= 11 Then ShowScenarioFullPath = stemp(10)
            Catch
            End Try
            Try
                If stemp.Length >= 12 Then SortPlotsbyCurveType = stemp(11)
            Catch
            End Try
        End If
        RaiseEvent PropertiesChanged(Me)
    End Sub

    Public Function GetProperties() As String
        Dim sTemp As New StringBuilder

        sTemp.Append(Name)
        sTemp.Append(";" & GraphCount)
        sTemp.Append(";" & Layout.Replace(vbCrLf, "~~"))
        sTemp.Append(";" & DisplayName.Replace(vbCrLf, "~~"))
        sTemp.Append(";" & Index)
        sTemp.Append(";" & MultiScenario)
        sTemp.Append(";" & ExcelPath)
        sTemp.Append(";" & ShowHeaders)
        ' Hides the format's semicolons so they are not taken as this line's field separators.
        sTemp.Append(";" & Format.GetProperties().Replace(";", Convert.ToChar(18)))
        sTemp.Append(";" & ShowColorChecks)
        sTemp.Append(";" & ShowScenarioFullPath)
        sTemp.Append(";" & SortPlotsbyCurveType)

        GetProperties = sTemp.ToString()
    End Function

    Friend Shared Sub ReadAllGraphGroups(ByRef FileNum As Integer, ByRef ErrLocation As String,
                      ByRef OrigFileAppNum As GlobalDeclarations.appNumbers, ByRef OrigFileVer As Single)
        Dim GS As CGraphGroup = Nothing
        Dim Line As String = ""
        Dim sTitle As String = ""
        Dim sobj As String = ""
        Dim NumGS As Integer


        ' In EXE mode, errors are skipped and reading goes on; otherwise they propagate to the
        ' caller.
        If GlobalDeclarations.EXE_Mode = True Then
            On Error Resume Next
        End If

        Dim i As Integer
        Dim iobj As Integer
        Dim ErrNum As Integer = 0
        ErrLocation = ""

        Dim appnum As Integer = 1
        Dim qty As Integer = 0

        Graph.CurrentGraphGroups.Clear()

        'GET "Number of Graph Groups" Data
        iobj = 0
        ModelFileRead_Mod.GetInputLine("Number of Graph Groups", ErrNum, Line, ErrLocation)
        ' The count is used only when GetInputLine reports ErrNum above zero; otherwise the loop
        ' reads no groups.
        If ErrNum > 0 Then iobj = CInteger(Line, False)
        For i = 0 To iobj - 1

            GS = New CGraphGroup("")

            ' READ Row Data
            sTitle = "Graph Group #" & ToSTR(i + 1) & " Data"
            ModelFileRead_Mod.GetInputLine(sTitle, ErrNum, Line, ErrLocation)

            ' The raw line passes through the Add helpers, using character 12 for notes, before
            ' parsing; SaveAllGraphGroups applies the matching Remove helpers.
            GS.SetProperties(CommonStrings.AddNotesCRLF(CommonStrings.AddFluidComma(Line, True), Convert.ToChar(12), True))
            ' An unnamed group with no display name is given the default label.
            If GS.Name = "" Then
                If GS.DisplayName = "" Then GS.DisplayName = "My Graphs"
            End If

            ' ADD the Row Data
            Graph.CurrentGraphGroups.Add(GS.Name, GS)

        Next i

        ' Makes sure at least one group, keyed by an empty name, always exists after loading.
        If Graph.CurrentGraphGroups.Count = 0 Then
            Dim G As New CGraphGroup("")
            G.DisplayName = "My Graphs"
            Graph.CurrentGraphGroups.Add("", G)
        End If

    End Sub

    Friend Shared Sub SaveAllGraphGroups(ByRef StreamWriter As System.IO.StreamWriter)

        Dim i As Integer
        Dim sTemp As String = ""
        sTemp = GetSepTypeCharacter(sepTypeEnum.SepTypeComma)

        StreamWriter.WriteLine()
        StreamWriter.WriteLine("[GRAPH GROUPS]")
        StreamWriter.WriteLine("Number of Graph Groups=" & Graph.CurrentGraphGroups.Count)
        For i = 0 To Graph.CurrentGraphGroups.Count - 1
            ' Numbers groups from 1 in collection order, matching the titles that
            ' ReadAllGraphGroups looks up.
            StreamWriter.WriteLine("Graph Group #" & i + 1 & " Data = " & RemoveNotesCRLF(RemoveFluidComma(Graph.CurrentGraphGroups.Values(i).GetProperties(), "", True), Convert.ToChar(12), True))
        Next i
    End Sub

End Class
