Imports System.Windows.Forms

''' <summary>
''' Tools > Options (UserOptions_Form): a general setting saved by OK and read back by the
''' start-up, the Graphs page, the unit system changed on the Preferred Units page, and the
''' highlight setting's own INI write.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class OptionsTests

    <SetUp>
    Public Sub Start()
        StartBehindLicenceCheck()
    End Sub

    ' Shows an Options page as a click on its tree node does and returns the page.
    Private Shared Function ShowPage(Of T As Control)(ByVal Options As UserOptions_Form, ByVal Key As String) As T
        Options.TVW_Options.SelectedNode = Options.TVW_Options.Nodes.Find(Key, True)(0)
        Return Options.PNL_UserOptionControlFrame.Controls.OfType(Of T)().Single()
    End Function

    ' Tools > Options, Edit runs on the open window, then OK; the Use Preferred Units window that
    ' OK opens on a unit-system change is answered with OK.
    Private Shared Function OptionsOK(ByVal Edit As Action(Of UserOptions_Form)) As DialogLog
        Dim Log = RunWithDialogs(Sub() FORMMDI.tb_Tools_Options.PerformClick(),
            Function(F As Form)
                If TypeOf F Is ApplyUnits_Form Then
                    CType(F, ApplyUnits_Form).BTN_OK.PerformClick()
                    Return True
                End If
                If Not TypeOf F Is UserOptions_Form Then Return False
                Dim Options = CType(F, UserOptions_Form)
                Edit(Options)
                AnswerNested(Sub() Options.BTN_OK.PerformClick())
                Return True
            End Function)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Log.Messages, [Is].Empty)
        Return Log
    End Function

    Private Shared Sub ReadGeneralPreferencesAsAtStartUp()
        Dim SourceType As Integer = 0
        Read_INI_GeneralPref(SourceType)
    End Sub

    <Test>
    Public Sub GeneralSettingSavedByOKIsReadBackAtStartUp()
        Dim Old As Integer = GeneralPref.MaxDataPointsInTables
        Dim GraphParams As Integer
        OptionsOK(Sub(Options)
                      GraphParams = ShowPage(Of OptionsParamGraphs_UC)(Options, "ParametersGraphsKey").LST_GraphParams.Items.Count
                      ShowPage(Of OptionsGenOther_UC)(Options, "GeneralOtherKey").TXT_MaxTablePoints.Text = CStr(Old + 7)
                  End Sub)
        Assert.That(GraphParams, [Is].GreaterThan(0), "Graphs page lists no parameters")
        Try
            GeneralPref.MaxDataPointsInTables = Old
            ReadGeneralPreferencesAsAtStartUp()
            Assert.That(GeneralPref.MaxDataPointsInTables, [Is].EqualTo(Old + 7))

            ' Tools > Highlight writes its one key into the same section.
            Dim Highlight As Boolean = GeneralPref.HighlightRequired
            RunWithDialogs(Sub() FORMMDI.tb_Options_Highlight.PerformClick())
            GeneralPref.HighlightRequired = Highlight
            ReadGeneralPreferencesAsAtStartUp()
            Assert.That(GeneralPref.HighlightRequired, [Is].EqualTo(Not Highlight))
            RunWithDialogs(Sub() FORMMDI.tb_Options_Highlight.PerformClick())
        Finally
            OptionsOK(Sub(Options) ShowPage(Of OptionsGenOther_UC)(Options, "GeneralOtherKey").TXT_MaxTablePoints.Text = CStr(Old))
        End Try
    End Sub

    ' Metric on the Preferred Units page, then OK: every unit family keeps a unit to choose from,
    ' and the preferred units become metric ones.
    <Test>
    Public Sub UnitSystemChangedToMetricThroughOK()
        Dim OldButton As String
        Select Case ParameterData.UnitSystem
            Case unitsystemEnum.unitsystemEnglish : OldButton = "OPT_UnitSystem_US"
            Case unitsystemEnum.unitsystemSI : OldButton = "OPT_UnitSystem_Metric"
            Case Else : OldButton = If(ParameterData.SIDefault, "OPT_UnitSystem_BothMetric", "OPT_UnitSystem_BothUS")
        End Select
        Try
            OptionsOK(Sub(Options) ShowPage(Of OptionsUnitSystem_UC)(Options, "UnitsSystemKey").OPT_UnitSystem_Metric.Checked = True)
            Assert.That(ParameterData.UnitSystem, [Is].EqualTo(CInt(unitsystemEnum.unitsystemSI)))
            Dim Length As Integer = GetUnitIndex(0, ParameterData.PreferredUnits(0))
            Assert.That(Length, [Is].GreaterThan(0), "preferred length unit " & ParameterData.PreferredUnits(0))
            Assert.That(CInt(UnitFamily(0).UnitType(Length).UnitSystem), [Is].EqualTo(CInt(unitsystemEnum.unitsystemSI)))
        Finally
            OptionsOK(Sub(Options) CType(ShowPage(Of OptionsUnitSystem_UC)(Options, "UnitsSystemKey").Controls.Find(OldButton, True)(0), RadioButton).Checked = True)
        End Try
    End Sub

End Class
