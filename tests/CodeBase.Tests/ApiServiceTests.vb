Imports System.ServiceModel
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

''' <summary>
''' The developer API service: the toggle hosts the program's own contract (IAFTAPI) over HTTP at
''' http://localhost:8806/AFTControl, as the code names it (this machine's loopback), and a client on
''' this machine drives the model through it. Tests begin behind the licence check (ProgramStart).
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class ApiServiceTests

    ''' <summary>
    ''' Makes the calls as a client on another thread would, while this (the program's) thread
    ''' goes on pumping its windows, which the service's operations work on.
    ''' </summary>
    Private Shared Function CallService(ByVal Calls As Func(Of IAFTAPI, String())) As String()
        Dim Client = Threading.Tasks.Task.Run(
            Function()
                Dim Factory As New ChannelFactory(Of IAFTAPI)(New BasicHttpBinding(), New EndpointAddress("http://localhost:8806/AFTControl"))
                Try
                    Return Calls(Factory.CreateChannel())
                Finally
                    Factory.Abort()
                End Try
            End Function)
        Dim Deadline As Date = Now.AddMinutes(1)
        Do Until Client.IsCompleted OrElse Now > Deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Assert.That(Client.IsCompleted, [Is].True, "the service did not answer")
        Return Client.Result
    End Function

    ' The toggle opens the service; a client creates a model through it, adds two junctions and a
    ' pipe, and reads them back twice, the same both times; the toggle then closes the host.
    <Test>
    Public Sub ClientBuildsAModelOverTheService()
        StartBehindLicenceCheck()
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        Dim Replies As String()
        Try
            Dim Log = RunWithDialogs(Sub() FORMMDI.tb_DeveloperAPI.PerformClick())
            Assert.That(Log.Messages, [Is].Empty)
            Assert.That(AFTAPI.AFTControlServiceHost.State, [Is].EqualTo(CommunicationState.Opened))
            Replies = CallService(Function(Api) {
                Api.AFTAPICreateNewModel(),
                Api.AFTAPIAddJctByCoords(JunctionTypeEnum.TANK, 1, 100, 100),
                Api.AFTAPIAddJctByCoords(JunctionTypeEnum.DEAD_END, 2, 400, 100),
                Api.AFTAPIAddPipe(1, 1, 2),
                Api.AFTAPIGetAllObjects(),
                Api.AFTAPIGetAllObjects()})
        Finally
            If FORMMDI.tb_DeveloperAPI.Checked Then RunWithDialogs(Sub() FORMMDI.tb_DeveloperAPI.PerformClick())
        End Try
        Assert.That(AFTAPI.AFTControlServiceHost.State, [Is].EqualTo(CommunicationState.Closed))
        Assert.That(Replies.Take(4), Has.All.Null.Or.Empty)
        Assert.That(Regex.Matches(Replies(4), "<junction>").Count, [Is].EqualTo(2), Replies(4))
        Assert.That(Regex.Matches(Replies(4), "<pipe>").Count, [Is].EqualTo(1), Replies(4))
        Assert.That(Replies(4), Does.Contain("<type>TANK</type>").And.Contain("<type>DEAD_END</type>"))
        Assert.That(Replies(5), [Is].EqualTo(Replies(4)))
    End Sub

    ' Opening through the API a model file that does not exist is refused with the API's message,
    ' and the program leaves its API-call state, so a later open by the user asks its questions.
    <Test>
    Public Sub RefusedModelOpenEndsTheApiCall()
        StartBehindLicenceCheck()
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        Dim Api As New AFTAPI.AFTAPIService
        Dim Reply = Api.AFTAPIOpenExistingModel(IO.Path.Combine(IO.Path.GetTempPath(), "NoSuchModel.aro"))
        Assert.That(Reply, [Is].Not.Empty)
        Assert.That(AFTAPI.APICall, [Is].False)
    End Sub

End Class
