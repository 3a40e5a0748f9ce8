Imports System.Windows.Forms

<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class AnalysisSetupTests

    ' Analysis > Steady Solution Control opens the Analysis Setup window at its Solution Method
    ' section; a click on the Iterations section shows it, and the maximum iterations typed there
    ' are set in the model on OK, or left as they were on Cancel.
    Private Function SetMaxIterations(ByVal NewValue As Integer, ByVal Button As String) As String
        Dim Shown As String = ""
        Dim Log = RunWithDialogs(Sub() FORMMDI.tb_Analysis_SolutionControl.PerformClick(),
            Function(F As Form)
                If Not TypeOf F Is AnalysisSetup_Form Then Return False
                Shown = F.Controls.Find("LBL_Title", True)(0).Text
                Dim Header As Label = F.Controls.Find("AccordionControl", True)(0).Controls.OfType(Of Label)().First(Function(L) L.Text.Trim() = "Iterations")
                GetType(Label).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Header, {EventArgs.Empty})
                Dim UC As AS_IterationsUC = F.Controls.Find("PNL_SectionUCSpace", True)(0).Controls.OfType(Of AS_IterationsUC)().First()
                UC.TXT_MaxIterations.Text = CStr(NewValue)
                CType(F.Controls.Find(Button, True)(0), Button).PerformClick()
                Return True
            End Function)
        Assert.That(Log.Failure, [Is].Null)
        Return Shown
    End Function

    <Test>
    Public Sub SectionValueKeptOnOK()
        StartBehindLicenceCheck()
        Dim Old As Integer = ComponentData.SolutionData.MaxIterations
        Try
            Assert.That(SetMaxIterations(Old + 123, "BTN_OK"), [Is].EqualTo("Solution Method"))
            Assert.That(ComponentData.SolutionData.MaxIterations, [Is].EqualTo(Old + 123))
        Finally
            ComponentData.SolutionData.MaxIterations = Old
        End Try
    End Sub

    <Test>
    Public Sub CancelKeepsOldValue()
        StartBehindLicenceCheck()
        Dim Old As Integer = ComponentData.SolutionData.MaxIterations
        SetMaxIterations(Old + 456, "BTN_Cancel")
        Assert.That(ComponentData.SolutionData.MaxIterations, [Is].EqualTo(Old))
    End Sub

End Class
