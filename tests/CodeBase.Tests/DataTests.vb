Imports System.IO

''' <summary>
''' The program's data: the start-up version check against its maths library, the parametric
''' study and design notebook JSON in the model file, the junction and pipe lines of the model
''' file, and the model file save and open.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class DataTests

    Private mFolder As String

    <SetUp>
    Public Sub MakeFolder()
        mFolder = Path.Combine(Path.GetTempPath(), "DataTests_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(mFolder)
        StartBehindLicenceCheck()
    End Sub

    <TearDown>
    Public Sub RemoveFolder()
        ' Later tests start from a new, saved model whatever happened here.
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        Call New AFTAPI.AFTAPIService().AFTAPICreateNewModel()
        Try
            Directory.Delete(mFolder, True)
        Catch
        End Try
    End Sub

    ' Start-up version check: Start_Form ends the program unless the program's Major, Minor
    ' and Build equal MatLibTest.VerInfo(1..3). The program's own MatLib instance passes it.
    <Test>
    Public Sub StartUpVersionCheckPassesWithTheProgramsMatLib()
        ' My.Application.Info.Version is the version of the program's own assembly when it runs.
        Dim AppVersion As System.Version = GetType(Start_Form).Assembly.GetName().Version
        Dim intRedPos As Integer = 0
        If AppVersion.Major <> SolveMod.MatLibTest.VerInfo(1) Then intRedPos = 1
        If AppVersion.Minor <> SolveMod.MatLibTest.VerInfo(2) Then intRedPos = 1
        If AppVersion.Build <> SolveMod.MatLibTest.VerInfo(3) Then intRedPos = 1
        Assert.That(intRedPos, [Is].EqualTo(0), "program " & AppVersion.ToString() & " vs MatLib " &
                    String.Join(".", SolveMod.MatLibTest.VerInfo))
    End Sub

    ' Opens a file the program's way and loads one section into its section table.
    Private Shared Function LoadSection(ByVal FilePath As String, ByVal Heading As String) As Integer
        Dim FileNum As Integer = newFreeFile()
        Assert.That(NewFileOpen(FileNum, FilePath), [Is].EqualTo(""))
        Dim NumLines As Integer
        NEWLoadHeadingData(FileNum, Heading, NumLines)
        NewFileClose(FileNum)
        Return NumLines
    End Function

    ' Parametric studies in the model file: the manager written by SaveParametricDataToStream
    ' is read back by BuildManagerFromFile with its studies, independents and dependents.
    <Test>
    Public Sub ParametricManagerRoundTripThroughModelFileSection()
        Dim Saved As New Parametric.Manager
        Saved.AddAndSelectNewStudy("Flow sweep")
        Dim Study As Parametric.Study = Saved.SelectedStudy
        Study.AddNewChildlessIndependent("Pipe 1 length")
        Study.Independents(0).Children(0).Distribution.StartAt = 2.5F
        Study.Independents(0).Children(0).Distribution.Count = 7
        Study.Independents(0).Children(0).APIParameter.ObjectTag = 1
        Study.AddNewDependent("Pipe 1 velocity").APIParameter.ObjectTag = 1
        Study.RunTimeLimit = 12
        Saved.AddAndSelectNewStudy("Second")
        Saved.RunParametric = True

        Dim FilePath As String = Path.Combine(mFolder, "para.txt")
        Dim Writer As New StreamWriter(FilePath)
        Saved.SaveParametricDataToStream(Writer)
        Writer.Close()

        Assert.That(LoadSection(FilePath, "[PARAMETRIC MANAGER DATA]"), [Is].EqualTo(1))
        Dim ErrMsg As String = "x"
        Dim Loaded As Parametric.Manager = Parametric.Manager.BuildManagerFromFile(ErrMsg)
        Assert.That(ErrMsg, [Is].EqualTo(""))
        Assert.That(Loaded.Studies.Count, [Is].EqualTo(2))
        Assert.That(Loaded.Studies(0).Name, [Is].EqualTo("Flow sweep"))
        Assert.That(Loaded.Studies(0).Independents(0).Children(0).Distribution.StartAt, [Is].EqualTo(2.5F))
        Assert.That(Loaded.IsEquivalentTo(Saved), [Is].True, Loaded.GetMyDifferencesListRelativeTo(Saved).ToString())
    End Sub

    ' Junction line of the model file: a new junction of a type, with common and
    ' type-specific data, written by BuildData and read by ParseData into a new junction gives
    ' back the same line, with its design alert and cost databases (a pump's energy cost list
    ' too). The Branch has no notes (the empty-notes field). Connected pipes need
    ' the workspace (the pipe index lookup), so they are in the model save and open test.
    <TestCase(JunType.Branch, "")>
    <TestCase(JunType.Tank, "checked, twice")>
    <TestCase(JunType.Valve, "half open")>
    <TestCase(JunType.PumpFan, "duty pump")>
    Public Sub JunctionLineRoundTrip(ByVal JctTypeNum As Integer, ByVal JctNotes As String)
        Dim Jct As New JunctionCommon
        Jct.InitializeJctType(JctTypeNum)
        Jct.Name = "Jct seven"
        Jct.Elevation = 12.5F
        Jct.Notes = JctNotes
        Jct.AddDesignAlert(3, 2, ComponentData.objtypesEnum.objtypeJct)
        Jct.AddCostDB("Plant, 2026")
        If JctTypeNum = JunType.PumpFan Then Jct.AddCostDB("Tariff, night", True)
        Select Case JctTypeNum
            Case JunType.Tank
                Jct.JTank.LiquidElevation = 33.25
                Jct.JTank.SurfacePressure = 2.5
            Case JunType.Valve
                Jct.JValve.BackPressure = 4.75
        End Select
        Dim Line As String = CStr(Jct.BuildData())

        Dim Read As New JunctionCommon
        Read.ParseData(Line)
        Assert.That(Read.JctType, [Is].EqualTo(JctTypeNum))
        Assert.That(Read.Name, [Is].EqualTo("Jct seven"))
        Assert.That(Read.Notes, [Is].EqualTo(JctNotes))
        Assert.That(Read.CostDBDesc(2), [Is].EqualTo("Plant, 2026"))
        Assert.That(CStr(Read.BuildData()), [Is].EqualTo(Line))
    End Sub

    ' A control valve's type data from a version 1 model file ends with its geometry (xT, Fd, Fl,
    ' ID and its units), read once: the valve keeps its xT and leaves what follows on the line.
    <Test>
    Public Sub Version1ControlValveReadsItsGeometryOnce()
        Dim Valve As New ControlValve
        Dim Line As String = "2,1,0,50,psia,0.7,0.9,0.8,3,None,12"
        Dim IPos As Integer = 1
        Dim Log = RunWithDialogs(Sub() Valve.ParseJctTypeData(Line, IPos, 0, True, 1, 0))
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Valve.FullOpenXt, [Is].EqualTo(0.7F))
        Assert.That(IPos, [Is].EqualTo(Line.Length - 1))
    End Sub

    ' A venturi's data check records each message of the error list it is given (bullet, space,
    ' text and a line break) as one undefined entry: the text alone, with no line feed or bullet left.
    <Test>
    Public Sub VenturiDataCheckRecordsEachMessageWhole()
        Dim Jct As New Venturi
        Dim ErrorList As String = Chr(149) & " First issue" & vbCrLf & Chr(149) & " Second issue" & vbCrLf
        Jct.CheckDataConsistency(New JunctionCommon, ErrorList)
        Dim Line As Integer = 0
        Dim Entry As String = ""
        Jct.GetPropertyDefinedString(Line, 2, True, Entry)
        Assert.That(Entry, [Is].EqualTo("First issue"))
        Jct.GetPropertyDefinedString(Line, 2, True, Entry)
        Assert.That(Entry, [Is].EqualTo("Second issue"))
    End Sub

    ' Builds, through the program's API as its parametric runs call it in-process, a new model of
    ' a tank and a dead end joined by one pipe on the workspace.
    Private Shared Function BuildOnePipeModel() As AFTAPI.AFTAPIService
        StartBehindLicenceCheck()
        Dim Api As New AFTAPI.AFTAPIService
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        Assert.That(Api.AFTAPICreateNewModel(), [Is].Null.Or.Empty)
        Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.TANK, 1, 100, 100), [Is].EqualTo(""))
        Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.DEAD_END, 2, 400, 100), [Is].EqualTo(""))
        Assert.That(Api.AFTAPIAddPipe(1, 1, 2), [Is].EqualTo(""))
        With PipeObj(PipeIndexFromTag(1))
            .Name = "Suction"
            .ID = 4.5F
            .Roughness = 0.002F
        End With
        JctObj(JctIndexFromTag(1)).JTank.LiquidElevation = 20
        Return Api
    End Function

    ' Pipe line of the model file: a pipe drawn between two junctions, written by
    ' BuildData and read back by ParseData, keeps every field in its place (the reader only
    ' normalises a few values, such as "None" units to blank), writes the same line from then
    ' on, and a temporary pipe (as the scenarios read into) takes its data.
    <Test>
    Public Sub PipeLineRoundTrip()
        BuildOnePipeModel()
        Dim Pipe As Pipe_Cls = PipeObj(PipeIndexFromTag(1))
        Dim Line As String = Pipe.BuildData()
        Pipe.ParseData(Line, appNumbers.appNumberCurrent, 0)
        Dim Line2 As String = Pipe.BuildData()
        Assert.That(Line2.Split(","c).Length, [Is].EqualTo(Line.Split(","c).Length), Line & vbLf & Line2)
        Pipe.ParseData(Line2, appNumbers.appNumberCurrent, 0)
        Assert.That(Pipe.BuildData(), [Is].EqualTo(Line2))
        Dim Temp As New Pipe_Cls
        Temp.ThisIsATempObj = True
        Temp.ParseData(Line, appNumbers.appNumberCurrent, 0)
        Assert.That(Temp.Name, [Is].EqualTo("Suction"))
        Assert.That(Temp.ID, [Is].EqualTo(4.5F))
        Assert.That(Temp.Roughness, [Is].EqualTo(0.002F))
    End Sub


    ' Cost libraries: a junction cost keeps the independent units it is added with, so
    ' the library line written for it carries them, and a scale table it names as its size table
    ' counts as used.
    <Test>
    Public Sub JunctionCostKeepsUnitsAndItsTableCountsAsUsed()
        Dim Costs As New CostMgr
        Costs.AddJctCost("plant.cst", 1, "Valve, V1", "Install", 10010111, "None", "None", "None",
                         "in", "USD", "None", 1, 12.5F, "SizeTable1", "")
        Assert.That(Costs.NumberOfCostItems, [Is].EqualTo(1))
        Assert.That(Costs.CostItem(1).BuildCostItemData(), [Does].Contain(",in,USD,"))
        Assert.That(Costs.TableIsUsed("SizeTable1"), [Is].True)
        Assert.That(Costs.TableIsUsed("OtherTable"), [Is].False)
    End Sub

    ' Transient events: an event value of -12 is described as -12, in the junction's
    ' event text and in the simple event's; only a lone -1, an unset marker, is taken out.
    <Test>
    Public Sub NegativeEventValueKeepsItsDigits()
        Dim Data As New TransientEvent(eventEnum.eventTime, operatorEnum.operatorLessThan, -12, "seconds")
        Assert.That(GenerateTransientEventString(Data), Does.Contain("Less Than -12 seconds"))
        Assert.That(New TransientEventSimple("S001", Data, "Early").GenerateString(), Does.Contain("Less Than -12 seconds"))
    End Sub

    ' ViscosityModel.vb: a scenario's power-law viscosity record merged over a Newtonian
    ' parent keeps its model number in front, so it reads back as the same model and constants.
    <Test>
    Public Sub ScenarioViscosityRecordKeepsItsModelNumber()
        Dim Scenario As New ViscosityModel
        Scenario.chb = 3
        Scenario.ViscosityConstant(1) = 0.5F
        Scenario.ViscosityConstant(2) = 0.8F
        Dim Merged As String = New ViscosityModel().BuildConfigScenarioData(EnumAddS_Action, 1, Scenario.BuildData(), 1, "0",
            sepTypeEnum.sepTypeComma, datasourceEnum.datasourceParent, "Child")
        Dim Back As New ViscosityModel
        Back.ParseData(Merged.Substring(1), 1)
        Assert.That(Back.chb, [Is].EqualTo(3), Merged)
        Assert.That(Back.ViscosityConstant(2), [Is].EqualTo(0.8F))
    End Sub

End Class
