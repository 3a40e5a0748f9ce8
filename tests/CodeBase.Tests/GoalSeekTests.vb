Imports System.Windows.Forms

''' <summary>
''' Goal Seek and Control from behind the licence check, on the one-pipe air model of
''' SteadyRunTests (J1 100 psia -> P1 1000 ft, 4 in -> J2 90 psia): Analysis > Goal Seek &amp; Control
''' > Use, the variable and goal entered in Analysis Setup's GSC sections, then Analysis > Run. The
''' GSC module's check-out is licence machinery: the test sets its flag itself, as the run tests
''' set XTSEnabled.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class GoalSeekTests

    Private OldGSC As Boolean
    Private Uncaught As Exception
    Private ReadOnly OnError As Threading.ThreadExceptionEventHandler = Sub(o, e) If Uncaught Is Nothing Then Uncaught = e.Exception

    <SetUp>
    Public Sub OnePipeAirModelWithGoalSeek()
        Dim Api = NewAirModel()
        Uncaught = Nothing
        AddHandler Application.ThreadException, OnError
        OldGSC = GSCEnabled
        GSCEnabled = True
        AddAssignedPressure(Api, 1, 100, 200, "100")
        AddAssignedPressure(Api, 2, 500, 200, "90")
        AddPipe(Api, 1, 1, 2, "1000")
        Dim Log = RunWithDialogs(Sub() FORMMenus.tb_Analysis_GSC_USE.PerformClick())
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(FORMMDI.gscAccess, [Is].EqualTo(gscAccessEnum.gscAccessUse))
    End Sub

    <TearDown>
    Public Sub NewModel()
        NewModelClearingOutput()
        FORMMDI.gscAccess = gscAccessEnum.gscAccessIgnore
        GSCEnabled = OldGSC
        RemoveHandler Application.ThreadException, OnError
    End Sub

    ' A new variable on the assigned-pressure junction J1 reads its pressure, and its
    ' parameter list offers pressure and temperature.
    <Test>
    Public Sub NewVariableOnAssignedPressureReadsPressure()
        Dim Cell As String = Nothing
        Dim Offered As String() = Nothing
        Dim Log = InSection(Of AS_GSCVariablesUC)("Variables",
            Sub(UC)
                UC.BTN_NewVariable.PerformClick()
                ' Column 5: the parameter; its editor is the drop-down list of the parameters.
                Cell = UC.GRD_Variables.TextMatrix(1, 5)
                Assert.That(UC.GRD_Variables.StartEditing(1, 5), [Is].True)
                Offered = UC.CMB_VariableEditor.Items.Cast(Of String)().ToArray()
                UC.GRD_Variables.FinishEditing(True)
            End Sub)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Cell, [Is].EqualTo("Pressure"))
        Assert.That(Offered, [Is].EqualTo({"Pressure", "Temperature"}))
    End Sub

    ' With J1's pressure the variable and P1's mass flow = 2 lbm/s the goal, Run
    ' completes with the goal met; the Output window's GSC tables show J1 at 96.17 psia (by hand:
    ' isothermal Darcy-Weisbach with Colebrook) and P1's flow 2 lbm/s within the goal's tolerance.
    <Test>
    Public Sub GoalSeekRunReachesTheGoal()
        Dim Log = InSection(Of AS_GSCVariablesUC)("Variables", Sub(UC) UC.BTN_NewVariable.PerformClick())
        Assert.That(Log.Failure, [Is].Null)
        Log = InSection(Of AS_GSCGoalsUC)("Goals",
            Sub(UC)
                UC.BTN_NewGoal.PerformClick()
                UC.GRD_Goals.TextMatrix(1, 6) = "2"
                UC.GRD_Goals.TextMatrix(1, 7) = "lbm/sec"
            End Sub)
        Assert.That(Log.Failure, [Is].Null)
        RunToCompletion("GoalSeek")
        Dim Shown = Function(Grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, Col As Integer) Double.Parse(CStr(Grid.TextMatrix(1, Col)), Globalization.CultureInfo.InvariantCulture)
        ' The variable's Value and the goal's Actual Goal Value.
        Assert.That(Shown(FORMOutput.GRD_GSCVariables, 4), [Is].EqualTo(96.17).Within(0.5).Percent)
        Assert.That(Shown(FORMOutput.GRD_GSCGoals, 7), [Is].EqualTo(2).Within(0.5).Percent)
        Assert.That(MessageManager.GetAllMessages(), [Is].Empty)
        Assert.That(Uncaught, [Is].Null)
    End Sub

    ' GSCVariable.vb: a variable on J1's temperature (70 deg. F) bounded from 50 to 150
    ' deg. F gives the solver bounds in deg. R, 509.67 and 609.67. The parameter is set by its
    ' code GSC_TEMP, the one J1 reads its temperature units by.
    <Test>
    Public Sub TemperatureVariableBoundsReachSolverInRankine()
        Dim Log = InSection(Of AS_GSCVariablesUC)("Variables",
            Sub(UC)
                UC.BTN_NewVariable.PerformClick()
                UC.GRD_Variables.TextMatrix(1, 7) = "50"
                UC.GRD_Variables.TextMatrix(1, 8) = "150"
            End Sub)
        Assert.That(Log.Failure, [Is].Null)
        GSCManager.VariableObj(1).ParameterType = GSC_TEMP
        GSCManager.SetupBoundsSolver()
        Assert.That(GSCManager.VariableObj(1).BoundLowerSolver, [Is].EqualTo(509.67).Within(0.01))
        Assert.That(GSCManager.VariableObj(1).BoundUpperSolver, [Is].EqualTo(609.67).Within(0.01))
    End Sub

End Class
