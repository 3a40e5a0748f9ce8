Imports System.Windows.Forms

''' <summary>
''' Pipe edits from the menus and the pipe's own window, on a small model built through the API
''' (issue 25). Tests begin behind the licence check (ProgramStart).
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class PipeEditTests

    ''' <summary>A new model: two assigned-pressure junctions joined by pipe 1, drawn with the API.</summary>
    Friend Shared Sub BuildOnePipeModel()
        StartBehindLicenceCheck()
        Dim Api As New AFTAPI.AFTAPIService
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        Api.AFTAPICreateNewModel()
        Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.PRESSURE_KNOWN, 1, 100, 200), [Is].Empty)
        Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.PRESSURE_KNOWN, 2, 500, 200), [Is].Empty)
        Assert.That(Api.AFTAPIAddPipe(1, 1, 2), [Is].Empty)
    End Sub

    <TearDown>
    Public Sub NewModel()
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        RunWithDialogs(Sub() FORMMDI.MNU_FileNew())
    End Sub

    ''' <summary>Answers the pipe window: sets its length and units and presses OK.</summary>
    Friend Shared Function SetLengthAndOK(ByVal F As Form, ByVal Length As String, ByVal Units As String) As Boolean
        Dim P = TryCast(F, Pipe_Form)
        If P Is Nothing Then Return False
        Assert.That(P.CMB_Length.Items.Count, [Is].GreaterThan(0), "length units listed")
        P.CMB_Length.RENVEVIAListSetSelectedItem(Units, False)
        P.TXT_Length.Text = Length
        P.BTN_OK.PerformClick()
        Return True
    End Function

    ' Issue 25 (2): a pipe's length edited in its window (opened as a double-click opens it) is kept.
    <Test>
    Public Sub PipeLengthEditedInItsWindowIsKept()
        BuildOnePipeModel()
        Dim Log = RunWithDialogs(Sub() FORMWorkspace.LIN_Pipe_DblClick(1, 0, 1), Function(F) SetLengthAndOK(F, "250", "meters"))
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(PipeObj(1).LengthUnits, [Is].EqualTo("meters"))
        Assert.That(PipeObj(1).LengthTotal, [Is].EqualTo(250).Within(0.001))
    End Sub

    ' Issue 25 (1): a new pipe's record (empty name) reads back field for field.
    <Test>
    Public Sub PipeRecordReadsBackWithEmptyName()
        BuildOnePipeModel()
        With PipeObj(1)
            .LengthUnits = "feet"
            .ElevationUnits = "meters"
            .AddLengthSegment(100, 0)
        End With
        Dim Record As String = PipeObj(1).BuildData()
        Dim Copy As New Pipe_Cls
        Assert.That(RunWithDialogs(Sub() Copy.ParseData(Record, appNumbers.appNumberCurrent, 0)).Messages, [Is].Empty)
        Assert.That(Copy.Name, [Is].Empty)
        Assert.That({Copy.Number, Copy.LengthUnits, Copy.ElevationUnits, Copy.LengthTotal}, [Is].EqualTo({1, "feet", "meters", 100}))
        Assert.That(Copy.BuildData().Split(","c).Length, [Is].EqualTo(Record.Split(","c).Length))
    End Sub

End Class
