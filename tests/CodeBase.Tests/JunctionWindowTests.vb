Imports System.Windows.Forms

''' <summary>
''' J2 between two assigned pressures, its property window filled as a user fills it:
''' the model, built with the program's API from behind the licence check (SolverStart in
''' SteadyRunTests.vb), and the window, opened as a double-click opens it.
''' </summary>
Friend Module JunctionWindows

    ''' <summary>
    ''' J1 (100 psia) -> P1 (500 ft) -> J2 of the type -> P2 (500 ft) -> J3 (Psia3), air at 70 deg. F,
    ''' 4 in pipes.
    ''' </summary>
    Friend Function ModelWithJunction(ByVal JctType As JunctionTypeEnum, ByVal Psia3 As String) As AFTAPI.AFTAPIService
        Dim Api = NewAirModel()
        AddAssignedPressure(Api, 1, 100, 200, "100")
        Assert.That(Api.AFTAPIAddJctByCoords(JctType, 2, 400, 200), [Is].Empty)
        AddAssignedPressure(Api, 3, 700, 200, Psia3)
        AddPipe(Api, 1, 1, 2, "500")
        AddPipe(Api, 2, 2, 3, "500")
        Return Api
    End Function

    ''' <summary>Types into a box and leaves it, as tabbing out does.</summary>
    Friend Sub TypeInto(ByVal Box As Control, ByVal Text As String)
        Box.Text = Text
        GetType(Control).GetMethod("OnLeave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Box, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Opens J2's window (ShowJctSpecForm, as a double-click), types elevation 0 and what Fill types,
    ''' presses OK. Returns whether OK closed the window (a window OK leaves open is cancelled).
    ''' </summary>
    Friend Function EnterJunctionWindow(Of T As Form)(ByVal Fill As Action(Of T), ByRef Log As DialogLog) As Boolean
        Dim Closed As Boolean = False
        Dim Cancel As Boolean
        FORMWorkspace.WorkspaceJctIndex = JctTagRegister.GetObjIndexFromTag(2)
        Log = RunWithDialogs(Sub() ShowJctSpecForm(0, Cancel),
            Function(F As Form)
                If Not TypeOf F Is T Then Return False
                CType(F, iCommonJunctionForm).cTXT_Elevation.Text = "0"
                AnswerNested(Sub() Fill(CType(F, T)))
                Dim OK = CType(F.Controls.Find("BTN_OK", True)(0), Button)
                AnswerNested(Sub() OK.PerformClick())
                Closed = Not F.Visible
                If Not Closed Then F.DialogResult = DialogResult.Cancel
                Return True
            End Function)
        Return Closed
    End Function

End Module

''' <summary>Junction property windows that refused OK or faulted on it.</summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class JunctionWindowTests

    <TearDown>
    Public Sub NewModel()
        NewModelClearingOutput()
    End Sub

    Private Shared ReadOnly Property J2 As JunctionCommon
        Get
            Return JctObj(JctTagRegister.GetObjIndexFromTag(2))
        End Get
    End Property

    ' OK in the Area Change window stores the junction (DataOnCloseOK's 0 was its
    ' "passed", which the window's close took for "failed").
    <Test>
    Public Sub AreaChangeTakesOK()
        ModelWithJunction(JunctionTypeEnum.AREA_CHANGE, "90")
        Dim Log As DialogLog = Nothing
        Assert.That(EnterJunctionWindow(Of AreaChange_Form)(Sub(F)
                                                           End Sub, Log), [Is].True, "OK closed the window")
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(J2.Elevation, [Is].EqualTo(0))
        Assert.That(J2.Defined, [Is].True)
    End Sub

    ' A smooth bend, r/D 1, takes OK with no error box (the bend's transient special
    ' condition was 0, "none", so the close read the window's transient options, which it has not)
    ' and is defined (the bend's pipes were taken for pivot pipes, which forced a user-specified K).
    <Test>
    Public Sub BendTakesOKWithoutError()
        ModelWithJunction(JunctionTypeEnum.ELBOW, "90")
        Dim Log As DialogLog = Nothing
        Assert.That(EnterJunctionWindow(Of Bend_Form)(Sub(F)
                                                          F.OPT_Type_Smooth.Checked = True
                                                          TypeInto(F.TXT_R_D, "1")
                                                      End Sub, Log), [Is].True, "OK closed the window")
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(J2.JElbow.R_D, [Is].EqualTo(1))
        Assert.That(J2.Defined, [Is].True)
    End Sub

    ' The Venturi window's OK ends with no exception (the close reads the window's
    ' saved state, which the window kept private).
    <Test>
    Public Sub VenturiTakesOKWithoutException()
        ModelWithJunction(JunctionTypeEnum.VENTURI, "90")
        Dim Log As DialogLog = Nothing
        Assert.That(EnterJunctionWindow(Of Venturi_Form)(Sub(F)
                                                             TypeInto(F.TXT_FlowArea, "0.05")
                                                             TypeInto(F.TXT_Loss, "0.5")
                                                         End Sub, Log), [Is].True, "OK closed the window")
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(J2.Defined, [Is].True)
    End Sub

    ' An internal relief valve (type 1) between its two pipes opens its window: only one at an exit
    ' (type 2) is refused a second pipe (type 1 was taken for the exit).
    <Test>
    Public Sub InternalReliefValveWithTwoPipesOpens()
        ModelWithJunction(JunctionTypeEnum.RELIEF_VALVE, "90")
        AutoConnectAll(False) ' the pipes joined to J2, as Run joins them
        Assert.That(J2.NumberOfPipes, [Is].EqualTo(2))
        J2.JReliefValve.ValveType = ReliefValveTypeConstants.Internal
        Dim Log As DialogLog = Nothing
        Dim Internal As Boolean = False
        EnterJunctionWindow(Of ReliefValve_Form)(Sub(F) Internal = F.OPT_ValveType_Internal.Checked, Log)
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(Internal, [Is].True, "the window opened on an internal valve")
    End Sub

    ' A tee given a new number takes OK and keeps the number (the number change left the window's
    ' close False, so OK did not close it).
    <Test>
    Public Sub RenumberedTeeTakesOK()
        ModelWithJunction(JunctionTypeEnum.TEE_AND_WYE, "90")
        Dim Log As DialogLog = Nothing
        Assert.That(EnterJunctionWindow(Of TeeWye_Form)(Sub(F) TypeInto(F.cTXT_JctNumber, "5"), Log), [Is].True, "OK closed the window")
        Assert.That(JctTagRegister.GetObjIndexFromTag(5), [Is].GreaterThan(0))
    End Sub

    ' A new control valve is named for its type.
    <Test>
    Public Sub NewControlValveIsNamedControlValve()
        Dim Api = NewAirModel()
        Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.CONTROL_VALVE, 2, 400, 200), [Is].Empty)
        Assert.That(J2.Name, [Is].EqualTo("Control Valve"))
    End Sub

    ' Counting a junction's property lines of one status (a negative line number, as the check
    ' list's count asks) gives as many as listing them one by one: a new smooth bend given only
    ' its r/D has that defined line last, and its undefined lines were counted as none.
    <Test>
    Public Sub BendPropertyCountMatchesListedLines()
        ModelWithJunction(JunctionTypeEnum.ELBOW, "90")
        J2.JElbow.ElbowType = elbowTypeEnum.elbowTypeSmooth
        J2.JElbow.R_D = 1
        Dim Extended As Boolean = False
        J2.IsJctDefined(Extended)
        For Status As Integer = 0 To 1
            Dim Listed As Integer = 0, Line As Integer = 0, Text As String = ""
            Do
                J2.GetPropertyDefinedString(Line, Status, True, Text)
                If Line > 0 Then Listed += 1
            Loop While Line > 0 AndAlso Listed < 100
            Dim Count As Integer = -1
            J2.GetPropertyDefinedString(Count, Status, True, Text)
            Assert.That(Count, [Is].EqualTo(Listed), "status " & Status)
        Next
    End Sub

    ' Transfer in the valve's open-percent window with the equal-percentage profile
    ' chosen gives the valve that profile (no branch took it, so the window's default was stored).
    <Test>
    Public Sub OpenPercentTransferKeepsEqualPercentage()
        ModelWithJunction(JunctionTypeEnum.CONTROL_VALVE, "60")
        Dim Cancel As Boolean
        Dim Profile As Integer = -99
        FORMWorkspace.WorkspaceJctIndex = JctTagRegister.GetObjIndexFromTag(2)
        Dim Log = RunWithDialogs(Sub() ShowJctSpecForm(0, Cancel),
            Function(F As Form)
                If TypeOf F Is CreateCvVsTime_Form Then
                    Dim C = CType(F, CreateCvVsTime_Form)
                    C.OPT_Type_EqualPercentage.Checked = True
                    C.BTN_Transfer.PerformClick()
                    Return True
                End If
                If Not TypeOf F Is ControlValve_Form Then Return False
                Dim V = CType(F, ControlValve_Form)
                Dim Menu As ContextMenuStrip = V.mEditGrid
                Dim Clicked = GetType(ToolStrip).GetMethod("OnItemClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                AnswerNested(Sub() Clicked.Invoke(Menu, {New ToolStripItemClickedEventArgs(V.mCvVsOpenPct)}))
                Profile = V.FormJctObj.JControlValve.OpenPctProfile
                F.DialogResult = DialogResult.Cancel
                Return True
            End Function)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Profile, [Is].EqualTo(CInt(OpenPctProfileEnum.OpenPctProfileOptionEqualPercentage)))
    End Sub

    ' Add Time Offset on J1's transient table with every row holding a time, and the
    ' offset window cancelled: the table is left as it was (the times were read one row past the
    ' grid's end, and a cancelled offset still moved the rows down under a second time-zero row).
    <Test>
    Public Sub CancelledTimeOffsetLeavesAFullTableAsItWas()
        ModelWithJunction(JunctionTypeEnum.VALVE, "90")
        Dim Cancel As Boolean
        Dim Before As New List(Of String), After As New List(Of String)
        FORMWorkspace.WorkspaceJctIndex = JctTagRegister.GetObjIndexFromTag(1)
        Dim Log = RunWithDialogs(Sub() ShowJctSpecForm(0, Cancel),
            Function(F As Form)
                If TypeOf F Is General_Textbox_Form Then
                    F.DialogResult = DialogResult.Cancel
                    Return True
                End If
                If Not TypeOf F Is AssignedPressure_Form Then Return False
                Dim P = CType(F, AssignedPressure_Form)
                Dim Grid = If(P.GRD_TransientData_FirstTransient.Visible, P.GRD_TransientData_FirstTransient, P.GRD_TransientData_SecondTransient)
                For Row = 1 To Grid.Rows - 1
                    Grid.TextMatrix(Row, 1) = CStr(Row - 1)
                    Grid.TextMatrix(Row, 2) = "100"
                    Grid.TextMatrix(Row, 3) = "70"
                    Before.Add(Grid.TextMatrix(Row, 1))
                Next
                Dim Clicked = GetType(ToolStrip).GetMethod("OnItemClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                AnswerNested(Sub() Clicked.Invoke(P.mEditGrid, {New ToolStripItemClickedEventArgs(P.mAddTime)}))
                For Row = 1 To Grid.Rows - 1
                    After.Add(Grid.TextMatrix(Row, 1))
                Next
                F.DialogResult = DialogResult.Cancel
                Return True
            End Function)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Before, [Is].Not.Empty)
        Assert.That(After, [Is].EqualTo(Before))
    End Sub

    ' A valve given a second valve's settings alone (CopyMeFrom level 6, as a shared raw data set's
    ' update gives them) still works out a user base area set after (the copy left it loading).
    <Test>
    Public Sub ValveAfterSettingsCopyTakesItsBaseArea()
        Dim Api = ModelWithJunction(JunctionTypeEnum.VALVE, "90")
        Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.VALVE, 4, 400, 400), [Is].Empty)
        J2.CopyMeFrom(JctObj(JctTagRegister.GetObjIndexFromTag(4)), 6)
        J2.JValve.BaseAreaType = MinorLossBaseAreaEnum.mlbUser
        J2.JValve.BaseAreaUnits = "feet2"
        J2.JValve.BaseAreaValue = 0.05
        Assert.That(J2.JValve.BaseAreaSqFt, [Is].EqualTo(0.05).Within(0.0001))
    End Sub

    ' The loss source row copied from an equivalent-length valve of the user's own K and length
    ' (type 3) gives both its values (the second took the first).
    <Test>
    Public Sub CopiedEquivalentLengthSourceKeepsItsSecondValue()
        Dim Api = ModelWithJunction(JunctionTypeEnum.VALVE, "90")
        Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.VALVE, 4, 400, 400), [Is].Empty)
        Dim Source = JctObj(JctTagRegister.GetObjIndexFromTag(4))
        Source.JValve.ValveSource = valveSourceEnum.valveSourceEquivLength
        Source.JValve.EquivLengthLossType = 3
        Source.JValve.LossValueUser = 0.5
        Source.JValve.LossValueUser2 = 20
        Dim Grid As New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic With {.Rows = 1, .Cols = 2}
        Grid.RowData(0) = 111 ' the loss source row
        Grid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, 0, 1) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked
        J2.JValve.CopyJctTypeDataFromGrid(Source, Grid)
        Assert.That(J2.JValve.LossValue2, [Is].EqualTo(20))
    End Sub

    ''' <summary>A model whose J2 is a valve of the user's own 3-K loss (type 11): K1 0.5, Ki 100, Kd 4.</summary>
    Private Sub ModelWithUserThreeKValve()
        ModelWithJunction(JunctionTypeEnum.VALVE, "90")
        J2.JValve.ValveSource = valveSourceEnum.valveSourceDarby3K
        J2.JValve.Darby3KLossType = 11
        J2.JValve.LossValueUser = 0.5
        J2.JValve.LossValueUser2 = 100
        J2.JValve.LossValueUser3 = 4
    End Sub

    ' A user 3-K (Darby) valve given a negative Ki keeps its window open on OK (Ki and Kd were
    ' checked in the K1 box, and only under the K Factor loss model, never with 3-K chosen).
    <Test>
    Public Sub Darby3KValveRefusesANegativeKi()
        ModelWithUserThreeKValve()
        Dim Log As DialogLog = Nothing
        Assert.That(EnterJunctionWindow(Of Valve_Form)(Sub(F) TypeInto(F.TXT_Loss2, "-1"), Log), [Is].False, "OK kept the window open")
    End Sub

    ' A valve whose upstream pipe is scaled to half its 4 in, its base area the upstream pipe's
    ' own (not reduced), takes the 4 in (both choices took the reduced diameter).
    <Test>
    Public Sub ValveBaseDiameterOfAPipeIsNotReduced()
        ModelWithJunction(JunctionTypeEnum.VALVE, "90")
        AutoConnectAll(False)
        PipeObj(PipeIndexFromTag(1)).ScalingFactor = 50
        Dim Diameter As Object = Nothing
        Dim Log As DialogLog = Nothing
        EnterJunctionWindow(Of Valve_Form)(Sub(F)
                                               F.CMB_BaseAreaType.SelectedIndex = F.CMB_BaseAreaType.RENVEVIAListGetIndex(GlobalDeclarations.BaseAreaTypeEnum.baseareaUpstream)
                                               Diameter = GetType(Valve_Form).GetMethod("GetBaseDiameter", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F, Nothing)
                                           End Sub, Log)
        Assert.That(CSng(Diameter), [Is].EqualTo(4 / 12).Within(0.0001))
    End Sub

    ' A valve of the user's own 3-K loss (type 11) opened and closed with OK keeps its type and its
    ' second value (the 3-K option and the type list had no handler joined, so the list stayed
    ' empty and OK stored type -1 and second value -1).
    <Test>
    Public Sub UserThreeKValveKeepsItsValuesOnOK()
        ModelWithUserThreeKValve()
        Dim Log As DialogLog = Nothing
        EnterJunctionWindow(Of Valve_Form)(Sub(F)
                                               End Sub, Log)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(J2.JValve.Darby3KLossType, [Is].EqualTo(11))
        Assert.That(J2.JValve.LossValueUser2, [Is].EqualTo(100))
    End Sub

    ' A transient table loaded with more points than its grid has rows (ResetMaxGridRowsOnDataLoad,
    ' as the junction windows load one): a column whose old last row has the optional colour takes
    ' it down the whole body, the new rows too; other columns keep theirs.
    <Test>
    Public Sub GridGrownOnDataLoadKeepsTheOptionalColumnsColour()
        StartBehindLicenceCheck()
        Dim SavedMax = ComponentData.ParameterData.MaxDataPointsInTablesThisModel
        Dim Grid As New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic With {.Rows = 4, .Cols = 3}
        Grid.TextMatrix(3, 0) = "3"
        Grid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpForeColor, 1, 2, 3, 2) = OptionalColor
        CommonControls.ResetMaxGridRowsOnDataLoad(Grid, 5, 1, False)
        ComponentData.ParameterData.MaxDataPointsInTablesThisModel = SavedMax
        Assert.That(Grid.Rows, [Is].EqualTo(6))
        Assert.That(Grid.TextMatrix(5, 0), [Is].EqualTo("5"))
        Assert.That(Grid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpForeColor, 5, 2), [Is].EqualTo(OptionalColor))
        Assert.That(Grid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpForeColor, 5, 1), [Is].Not.EqualTo(OptionalColor))
    End Sub

End Class
