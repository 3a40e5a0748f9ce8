' Manages the user's custom pipe insulations: it lists them, shows each one's temperature range
' and property fits, graphs one property against temperature, and adds, edits, renames or deletes
' entries through CodeBase. CurrentInsulationObj is the shared state. The list's
' SelectedIndexChanged handler rebuilds it from the library by name, and the edit and rename
' handlers call that handler first so they act on fresh data. A change of selection refills the
' property list, then calls the combo handler, which redraws the embedded QuickGraph form. On
' load, the property types are filled first, then the insulation list, then the graph is embedded
' and drawn.
Option Strict Off
Option Explicit On

Imports AftApp, AftUnits, ParametricDataDotNetStandard.RawDataSet

Imports AftWins
Imports AftPipeNet
Friend Class DBManage_Insulation_Form
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Insulation shown in the form. It is replaced with a new object on every selection, add and
	''' delete, and on a lookup failure it stays an empty Insulation.
	''' </summary>
	Friend CurrentInsulationObj As Insulation
	''' <summary>
	''' One graph form is reused for every plot. It is docked into Panel1 at load, and its series
	''' and labels are cleared before each redraw.
	''' </summary>
	Private FORMQuickGraph As New QuickGraph_Form(True)
	''' <summary>
	''' True while the property combo is being filled, so that its SelectedIndexChanged handler does
	''' not redraw the graph mid-fill.
	''' </summary>
	Private LoadingPropertyTypes As Boolean = False
    Private Sub BTN_AddInsulation_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_AddInsulation.Click
        ' Errors are skipped and execution continues only in EXE_Mode; otherwise runtime errors
        ' propagate.
        If EXE_Mode Then
        On Error Resume Next
        End If
        CurrentInsulationObj = Nothing
        ' A fresh object is passed to the curve-fit dialog, so the new insulation starts from
        ' default data rather than the current selection.
        CurrentInsulationObj = New Insulation

        '''''''''''''''''''Insulation originally from custom database = 2
        CurrentInsulationObj.DBSourceNum = 2

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim aResult As System.Windows.Forms.DialogResult
        Dim CurveFitForm As CurveFit_Form = New CurveFit_Form
        ' The False argument differs from the True used by the edit handler; here the dialog is
        ' opened for a new insulation.
        CurveFitForm.ShowInsulationPropertyData(Me, CurrentInsulationObj, False)
        aResult = CurveFitForm.ShowDialog(Me)
        Me.BringToFront()
        ' Any result other than OK discards the new insulation without touching the library, and
        ' still disposes the dialog and resets the cursor.
        If aResult <> System.Windows.Forms.DialogResult.OK Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            DisposeControls(CurveFitForm)
            Exit Sub
        End If

        ' The dialog's edited values are copied into CurrentInsulationObj only after OK, before
        ' the object is added to the library.
        CurveFitForm.XferInsulationDataFromForm(CurrentInsulationObj)

        CodeBase.AddCustomInsulation(CurrentInsulationObj)

        ' The item's value is NumCustomInsulations as read after AddCustomInsulation. The other
        ' handlers use an item's value as the index into CustomInsulationObj.
        LST_Insulation.RENVEVIAListAdd(CurrentInsulationObj.Name, NumCustomInsulations)

        LST_Insulation.SelectedIndex = Find_ListBox_ListIndex(LST_Insulation, CurrentInsulationObj.Name, False, False)

        If CurrentInsulationObj.DBSourceNum > 0 Then
            ' A positive source number sets slot 16 of that database source object to 1; a zero
            ' source number skips the write.
            DatabaseObj(CurrentInsulationObj.DBSourceNum)(16) = 1
        End If

        CodeBase.ReadInsulationNames()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        DisposeControls(CurveFitForm)
    End Sub

    ''' <summary>
    ''' Fills the graph-property combo with the property indices 0 to 2 that a blank Insulation
    ''' reports as polynomial. Each entry stores its index as the value, which BTN_Graph_Click reads
    ''' back as IND_P.
    ''' </summary>
    Private Sub LoadPhysicalPropertyTypes()
        Dim CMB As RENVEVIAComboBox
        Dim IND_Pr As Integer
        Dim Pi As Insulation

        ' The temporary Insulation is used only to ask which property indices are graphable.
        Pi = New Insulation
        LoadingPropertyTypes = True
        CMB = CMB_GraphPropertyTypes
        With CMB
            .BindStart()
            For IND_Pr = 0 To 2
                If Pi.PhysicalPropertyIsPolynomial(IND_Pr) Then
                    CMB.RENVEVIAListAdd(GetInsulationPropertyText(IND_Pr, False), IND_Pr)
                End If
            Next IND_Pr
            .BindEnd()
            ' The first entry is selected only when there are entries and none is selected yet, so
            ' an existing selection survives a reload.
            If CMB.RENVEVIAList.Count > 0 And CMB.SelectedIndex < 0 Then CMB.SelectedIndex = 0
        End With
        CMB = Nothing
        Pi = Nothing
        LoadingPropertyTypes = False
    End Sub

    Private Sub BTN_ChangeInsulationConstants_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_EditInsulationConstants.Click
        If EXE_Mode Then
        On Error Resume Next
        End If
        If LST_Insulation.SelectedIndex < 0 Then
            ShowMessage("No Insulation is currently selected.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            Exit Sub
        End If
        ' The read-only block applies here only when EXE_Mode is set, while the rename and delete
        ' handlers check read-only in every mode.
        If CustomInsulationObj(LST_Insulation.SelectedItem.Value).InsulationReadOnly And EXE_Mode Then
            ShowMessage("Data for this Insulation cannot be changed because it is in a read-only file.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            Exit Sub
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' Reloads CurrentInsulationObj from the library for the selected name before the dialog
        ' edits it.
        LST_Insulation_SelectedIndexChanged(LST_Insulation, New System.EventArgs())

        ' The list text is captured before the dialog opens and is passed with the edited object
        ' to ChangeCustomInsulationData.
        Dim CSTMName As String = LST_Insulation.Text


        Dim CurveFitForm As CurveFit_Form = New CurveFit_Form
        CurveFitForm.ShowInsulationPropertyData(Me, CurrentInsulationObj, True)
        Dim aResult As System.Windows.Forms.DialogResult = CurveFitForm.ShowDialog(Me)
        Me.BringToFront()
        If aResult <> System.Windows.Forms.DialogResult.OK Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            DisposeControls(CurveFitForm)
            Exit Sub
        End If

        CurveFitForm.XferInsulationDataFromForm(CurrentInsulationObj)

        ' The selected item's value indexes CustomInsulationObj, and that entry's DBSourceNum
        ' identifies the database source to update.
        Dim CSI As Integer = CustomInsulationObj(LST_Insulation.SelectedItem.Value).DBSourceNum
        CodeBase.ChangeCustomInsulationData(CSI, CurrentInsulationObj, CSTMName)
        ' Running the selection handler again re-reads the saved insulation, so the property list
        ' and graph show the stored data.
        LST_Insulation_SelectedIndexChanged(LST_Insulation, New System.EventArgs())
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        DisposeControls(CurveFitForm)

    End Sub
    ''' <summary>
    ''' Renames the selected custom insulation after the read-only and selection checks. The list is
    ''' then reloaded and the renamed entry is selected again.
    ''' </summary>
    Private Sub BTN_ChangeInsulationName_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ChangeInsulationName.Click
        If EXE_Mode Then
        On Error Resume Next
        End If
        If LST_Insulation.SelectedIndex < 0 Then
            ShowMessage("No Insulation is currently selected.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            Exit Sub
        End If
        If CustomInsulationObj(LST_Insulation.SelectedItem.Value).InsulationReadOnly Then
            ShowMessage("Data for this Insulation cannot be changed because it is in a read-only file.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            Exit Sub
        End If
        LST_Insulation_SelectedIndexChanged(LST_Insulation, New System.EventArgs())

        Dim General_Textbox_Form As New General_Textbox_Form
        With General_Textbox_Form
            .Text = "Custom Insulation Name"
            .TXT_Name.Text = LST_Insulation.Text
        End With

        Dim res As DialogResult = General_Textbox_Form.ShowDialog()

        If res = DialogResult.OK Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' The entered name is trimmed and passed through Clean_String before any comparison.
            Dim newInsulationName As String = Clean_String(General_Textbox_Form.TXT_Name.Text.Trim(), Nothing)

            ' Keeping the same name does nothing. A positive index from GetCustomInsulationIndex
            ' means the name is taken and is refused. An empty name is ignored silently.
            If newInsulationName = LST_Insulation.Text Then
            ElseIf GetCustomInsulationIndex(newInsulationName) > 0 Then
                ShowMessage("That name is already being used for a Insulation.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            ElseIf newInsulationName.Length > 0 Then
                ' The old name and source number are read from CustomInsulationObj through the
                ' selected item's value before the list is rebuilt.
                Dim InsulationName As String = CustomInsulationObj(LST_Insulation.SelectedItem.Value).Name
                Dim DBSourceNum As Integer = CustomInsulationObj(LST_Insulation.SelectedItem.Value).DBSourceNum
                Dim DBIndexNum As Integer
                CodeBase.ChngCstmInsulationName(DBSourceNum, InsulationName, newInsulationName, DBIndexNum)
                Load_User_Insulations()
                ' The in-memory object is renamed too, so it matches the reloaded list.
                CurrentInsulationObj.Name = newInsulationName
                ' The entry is re-selected by its new name because Load_User_Insulations rebuilds
                ' the list and its indices.
                LST_Insulation.SelectedIndex = Find_ListBox_ListIndex(LST_Insulation, newInsulationName, False, False)
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            End If

        End If

        ' The textbox form is disposed whatever the dialog result, and the cursor is reset on
        ' every path.
        General_Textbox_Form.Dispose()
        General_Textbox_Form = Nothing
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    Private Sub BTN_Close_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Deletes the selected custom insulation after a Yes confirmation, unless nothing is selected
    ''' or the entry is read-only.
    ''' </summary>
    Private Sub BTN_DeleteInsulation_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_DeleteInsulation.Click
        If EXE_Mode Then
        On Error Resume Next
        End If
        Dim Msg As String
        Dim Response, DBSourceNum As Integer

        If LST_Insulation.SelectedIndex < 0 Then
            Msg = "No Insulation is currently selected."
            ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
        ElseIf CustomInsulationObj(LST_Insulation.SelectedItem.Value).InsulationReadOnly Then
            Msg = "This Insulation cannot be deleted because it is in a read-only file."
            ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
        Else
            Dim msgSB As New System.Text.StringBuilder
            msgSB.Append("Deleting Insulation '").Append(LST_Insulation.Text).Append("' will remove from the user data file all data on this Insulation. Are sure you want to delete this Insulation?")
            Msg = msgSB.ToString()
            ' The Yes/No dialog result is compared with DialogResult.Yes; any other answer leaves
            ' the library unchanged.
            Response = ShowMessage(Msg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)

            If Response = DialogResult.Yes Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                DBSourceNum = CustomInsulationObj(LST_Insulation.SelectedItem.Value).DBSourceNum
                ' The delete uses both the source number and the displayed name of the selected
                ' entry.
                CodeBase.DelCstmInsulation(DBSourceNum, LST_Insulation.Text)

                CurrentInsulationObj = Nothing
                CurrentInsulationObj = New Insulation

                ' After the delete, CurrentInsulationObj is a blank Insulation and the list is
                ' rebuilt without the removed entry.
                Load_User_Insulations()
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            End If
        End If
        ' Starting and ending a bind with nothing added empties the property list. This runs on
        ' every path, including no selection, read-only or a No answer.
        LST_Properties.BindStart()
        LST_Properties.BindEnd()
    End Sub

    ''' <summary>
    ''' Plots the property chosen in the combo over the current insulation's MinTemp to MaxTemp
    ''' range. A polynomial fit is evaluated from its constants, and a table fit is interpolated
    ''' from the raw data set.
    ''' </summary>
    Private Sub BTN_Graph_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Graph.Click
        Dim yValue As Single, xValue As Single, tStart As Single, tStop As Single, tStep As Single
        Dim ii As Integer, IND_P As Integer, sTitle As String, PropCurve(4) As Single
        Dim FitType As Integer, RDS As RawDataSet, X_Ind As Integer
        If EXE_Mode Then
        On Error Resume Next
        End If

        If LST_Insulation.SelectedIndex < 0 Then
            Dim msg As String = "No Insulation is currently selected."
            ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            Exit Sub
        End If

        ' IND_P is the property index stored as the combo item's value by
        ' LoadPhysicalPropertyTypes.
        IND_P = CMB_GraphPropertyTypes.RENVEVIAListSelectedValue()
        With FORMQuickGraph
            .LBL_Text_0.Text = CurrentInsulationObj.Name
            .GRA_Curve.Series.Clear()
            .LBL_Text_2.Text = ""
            .LBL_Text_3.Text = ""
            .LBL_Text_4.Text = ""
            .LBL_Text_5.Text = ""
            .LBL_Text_6.Text = ""
            .LBL_Text_7.Text = ""
            ' The fit type chooses how the y values are computed in the sampling loop below: from
            ' PropCurve or from RDS.
            FitType = CurrentInsulationObj.CurveFitType(IND_P)
            sTitle = FluidIndVarText(0, True, 0) & " (" & CurrentInsulationObj.TemperatureUnits & ")"
            Select Case FitType
                Case CurveFitTypeEnum.CurveFitTypePolynomial
                    .LBL_Text_1.Text = "Polynomial, " & GetInsulationPropertyText(IND_P, True) & " (" & CurrentInsulationObj.PropertyUnits(IND_P) & ") vs. " & sTitle
                    .LBL_Text_2.Text = GetInsulationPropertyText(IND_P, True) & "(T) = a + bT + cT^2 + dT^3 + eT^4"
                    ' Up to five constants, a to e, fill labels 3 to 7 and PropCurve(0..4). If
                    ' there are fewer constants, the unused labels stay blank as cleared above,
                    ' and the unused PropCurve entries keep their zero default.
                    For ii = 0 To CurrentInsulationObj.NumCurveFitConsts(IND_P) - 1
                        Select Case ii
                            ' ASCII 97 is 'a', so constant index 0 is labelled 'a'. Indices 0 to 4
                            ' set LBL_Text_3 to LBL_Text_7.
                            Case 0 : .LBL_Text_3.Text = Convert.ToChar(97 + ii) & ": " & ToSTR(CurrentInsulationObj(IND_P, ii))
                            Case 1 : .LBL_Text_4.Text = Convert.ToChar(97 + ii) & ": " & ToSTR(CurrentInsulationObj(IND_P, ii))
                            Case 2 : .LBL_Text_5.Text = Convert.ToChar(97 + ii) & ": " & ToSTR(CurrentInsulationObj(IND_P, ii))
                            Case 3 : .LBL_Text_6.Text = Convert.ToChar(97 + ii) & ": " & ToSTR(CurrentInsulationObj(IND_P, ii))
                            Case 4 : .LBL_Text_7.Text = Convert.ToChar(97 + ii) & ": " & ToSTR(CurrentInsulationObj(IND_P, ii))
                        End Select
                        ' PropCurve holds the constants in order a, b, c, d, e, as in the formula
                        ' text shown in label 2.
                        PropCurve(ii) = CurrentInsulationObj(IND_P, ii)
                    Next ii
                Case CurveFitTypeEnum.CurveFitTypeTable
                    .LBL_Text_1.Text = "X-Y Interpolated Data, " & GetInsulationPropertyText(IND_P, True) & " (" & CurrentInsulationObj.PropertyUnits(IND_P) & ") vs. " & sTitle
                    RDS = CurrentInsulationObj.RawDataSet
                    ' InterpolatedColumn gives the raw-data column for this property, which
                    ' GetInterpolatedValue uses as the y data.
                    X_Ind = CurrentInsulationObj.InterpolatedColumn(IND_P)
                End Select
        End With

        With FORMQuickGraph.GRA_Curve
            tStop = CurrentInsulationObj.MaxTemp
            tStart = CurrentInsulationObj.MinTemp
            ' The step is just under (MaxTemp - MinTemp) / MaxDataPointsInTablesThisModel. For
            ' example, 0 to 100 with 100 points gives a step of about 0.99999999, so the loop
            ' draws 101 points, the last just under 100. If MaxTemp equals MinTemp, the step is
            ' negative and only MinTemp is drawn.
            tStep = (tStop - tStart - 0.000001) / ParameterData.MaxDataPointsInTablesThisModel
            .AxisX.WholeRange.SetMinMaxValues(tStart, tStop)
            Dim CurveFitSeries As New DevExpress.XtraCharts.Series("Curve Fit", DevExpress.XtraCharts.ViewType.Line)
            For xValue = tStart To tStop Step tStep

                If FitType <> CurveFitTypeEnum.CurveFitTypeTable Then
                    ' The polynomial is evaluated by GetCstmFluidProp from the fit type, the
                    ' temperature and the five constants.
                    yValue = GetCstmFluidProp(FitType, xValue, PropCurve)
                Else
                    yValue = RDS.GetInterpolatedValue(xValue, X_Ind, True, False, 0)
                End If

                ' A value below -9999 stops the sampling, and the points gathered so far remain in
                ' the series.
                If yValue < -9999 Then Exit For
                Dim SP As DevExpress.XtraCharts.SeriesPoint = New DevExpress.XtraCharts.SeriesPoint(xValue, New Double() {yValue})
                CurveFitSeries.Points.Add(SP)
            Next xValue

            ' The series is attached and styled only when the last computed value is above -9999.
            ' A curve that stopped early is therefore not drawn at all.
            If yValue > -9999 Then
                .Series.Add(CurveFitSeries)
                FORMQuickGraph.GRA_Curve.SetDefaultStyle(True, Nothing, Nothing)

                FormatGraphVisuals(FORMQuickGraph.GRA_Curve, True, True)

                ' GRA_Curve(0) is the series just added, since the series list was cleared at the
                ' start of this method.
                FORMQuickGraph.GRA_Curve(0).MarkerVisibility = DevExpress.Utils.DefaultBoolean.False
                FORMQuickGraph.GRA_Curve(0).LineStyle.Thickness = 2
                FORMQuickGraph.GRA_Curve(0).Color = Color.DarkBlue
                .AxisX.Title.Visibility = DevExpress.Utils.DefaultBoolean.True
                .AxisY.Title.Visibility = DevExpress.Utils.DefaultBoolean.True
                .AxisX.Title.Text = sTitle
                ' The y-axis title repeats the property name and units used in label 1; the x-axis
                ' title reuses sTitle, the temperature label with units.
                .AxisY.Title.Text = GetInsulationPropertyText(IND_P, True) & " (" & CurrentInsulationObj.PropertyUnits(IND_P) & ")"
            End If
        End With
        RDS = Nothing

    End Sub
    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        HelpSource.HelpLinks(HelpSource.HelpEnum.Adding_Custom_Pipe_Insulations_to_the_Insulation_Database).OpenHelpFile()
    End Sub

    ''' <summary>
    ''' F10 toggles the edit-constants button only when EXE_Mode is off. F1 sets SuppressKeyPress,
    ''' so the key press is not passed on.
    ''' </summary>
    Private Sub InsulationEditListForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then
        ElseIf (KeyCode = System.Windows.Forms.Keys.F10) And Not EXE_Mode Then
            BTN_EditInsulationConstants.Enabled = Not BTN_EditInsulationConstants.Enabled
        ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then
            eventArgs.SuppressKeyPress = True
        End If
    End Sub
    ''' <summary>
    ''' Order matters: the property combo is filled before the list, so the graph has a property
    ''' index. The graph form is embedded in Panel1 before the first plot is drawn.
    ''' </summary>
    Private Sub InsulationEditListForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        SetFonts(Me)
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        CurrentInsulationObj = Nothing
        CurrentInsulationObj = New Insulation
        LoadPhysicalPropertyTypes()
        Load_User_Insulations()
        ' A single tab stop at 80 is set on the insulation list.
        Dim Indent As Integer = SetTabStopsInRENVEVIAListBox(LST_Insulation, New Integer() {80})
        ShowFormInControl(Panel1, FORMQuickGraph, DockStyle.Fill)
        ' The minimum size is cleared so the docked graph can shrink with the panel.
        FORMQuickGraph.MinimumSize = New System.Drawing.Size(0, 0)
        BTN_Graph_Click(Nothing, Nothing)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Rebuilds the insulation list from the 1-based CustomInsulationObj array. Each item's value
    ''' is its index I, which the handlers use to look up read-only state and the source number.
    ''' </summary>
    Private Sub Load_User_Insulations()
        If EXE_Mode Then
        On Error Resume Next
        End If
        Dim I As Integer, ListIndex As Integer
        ListIndex = -1
        LST_Insulation.BindStart()
        For I = 1 To NumCustomInsulations
            If Not DatabaseObj(CustomInsulationObj(I).DBSourceNum).DBSourceType = DatabaseObject.dbsourcetypeEnum.UserTextFileSourceType Or ListIndex Then
                LST_Insulation.RENVEVIAListAdd(CustomInsulationObj(I).Name, I)
            End If
        Next I
        LST_Insulation.BindEnd()
    End Sub
    Private Sub InsulationEditListForm_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As FormClosedEventArgs) Handles MyBase.FormClosed

    End Sub

    ''' <summary>
    ''' Rebuilds CurrentInsulationObj from the library by the selected name, updates the read-only
    ''' label and buttons, lists the range and each used property, then triggers a graph redraw.
    ''' </summary>
    Private Sub LST_Insulation_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Insulation.SelectedIndexChanged
        CurrentInsulationObj = Nothing
        CurrentInsulationObj = New Insulation

        Dim InsulationName As String = LST_Insulation.Text
        Dim ErrorNum As Integer
        ' A nonzero ErrorNum shows a message and leaves a blank Insulation. The property list and
        ' graph keep their previous contents because the method exits before rebuilding them.
        SetUpCustomInsulationData(InsulationName, CurrentInsulationObj, 0, ErrorNum)
        If ErrorNum Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Dim msg As String = "Could not find Insulation in library."
            ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            Exit Sub
        End If

        LST_Properties.BindStart()
        With CurrentInsulationObj
            ' Read-only entries show the label and disable delete, edit and rename; otherwise all
            ' three are enabled.
            If .InsulationReadOnly Then
                LBL_ReadOnly.Visible = True
                BTN_DeleteInsulation.Enabled = False
                BTN_EditInsulationConstants.Enabled = False
                BTN_ChangeInsulationName.Enabled = False
            Else
                LBL_ReadOnly.Visible = False
                BTN_DeleteInsulation.Enabled = True
                BTN_EditInsulationConstants.Enabled = True
                BTN_ChangeInsulationName.Enabled = True
            End If
            Dim sTitle As String = FluidIndVarText(0, True, 0) & " (" & .TemperatureUnits & ")"
            Dim P As String = "T"
            LST_Properties.RENVEVIAListAdd("Max Temperature= " & ToSTR(.MaxTemp) & " (" & .TemperatureUnits & ")", -1)
            LST_Properties.RENVEVIAListAdd("Min Temperature= " & ToSTR(.MinTemp) & " (" & .TemperatureUnits & ")", -1)
            ' Property indices 0 to 2 are checked in turn. Polynomial-capable properties list
            ' their fit details, and other used properties list a single value.
            For IND_P As Integer = 0 To 2
                If .PhysicalPropertyIsPolynomial(IND_P) Then
                    LST_Properties.RENVEVIAListAdd("================================", -1)
                    LST_Properties.RENVEVIAListAdd(GetInsulationPropertyText(IND_P, False) & ":", -1)
                    Select Case .CurveFitType(IND_P)
                        Case CurveFitTypeEnum.CurveFitTypePolynomial
                            ' A polynomial fit with zero constants counts as undefined, and a
                            ' table fit with zero data points does too.
                            If .NumCurveFitConsts(IND_P) = 0 Then
                                LST_Properties.RENVEVIAListAdd("Not defined", -1)
                            Else
                                LST_Properties.RENVEVIAListAdd("Polynomial", -1)
                                LST_Properties.RENVEVIAListAdd(GetInsulationPropertyText(IND_P, True) & " (" & .PropertyUnits(IND_P) & ") vs. " & sTitle, -1)
                                LST_Properties.RENVEVIAListAdd(GetInsulationPropertyText(IND_P, True) & "(" & P & ") = a + b" & P & " + c" & P & "^2 + d" & P & "^3 + e" & P & "^4", -1)
                                For ii As Integer = 0 To .NumCurveFitConsts(IND_P) - 1
                                    LST_Properties.RENVEVIAListAdd(Convert.ToChar(97 + ii) & "= " & vbTab & ToSTR(CurrentInsulationObj(IND_P, ii)), -1)
                                Next ii
                            End If
                        Case CurveFitTypeEnum.CurveFitTypeTable
                            If .RawDataSet.NumDataPoints = 0 Then
                                LST_Properties.RENVEVIAListAdd("Not defined", -1)
                            Else
                                Dim X_Ind As Integer = .InterpolatedColumn(IND_P)
                                LST_Properties.RENVEVIAListAdd("X-Y Interpolated Data", -1)
                                LST_Properties.RENVEVIAListAdd(GetInsulationPropertyText(IND_P, True) & " (" & .PropertyUnits(IND_P) & ") vs. " & sTitle, -1)
                                LST_Properties.RENVEVIAListAdd("Num" & vbTab & "X Data" & vbTab & "Y Data", -1)
                                ' DataList returns the table for column X_Ind as tab-separated
                                ' text, which AddStringArrayToListBox splits into list rows.
                                Dim Str_Renamed As String = .RawDataSet.DataList(X_Ind, True, sepTypeEnum.sepTypeTab, True, False, False)
                                AddStringArrayToListBox(LST_Properties, Str_Renamed, True)
                            End If
                    End Select
                ElseIf .PhysicalPropertyIsUsed(IND_P) Then
                    LST_Properties.RENVEVIAListAdd("================================", -1)
                    LST_Properties.RENVEVIAListAdd(GetInsulationPropertyText(IND_P, False) & ":", -1)
                    ' A nonzero index adds only the heading. For index 0, the value is the first
                    ' constant, CurrentInsulationObj(0, 0), with its units.
                    If IND_P Then 'Any Properties in the future that are not graphed go here (not currently used)
                        'DO NOTHING
                    Else
                        LST_Properties.RENVEVIAListAdd(GetInsulationPropertyText(IND_P, True) & " = " & ToSTR(CurrentInsulationObj(IND_P, 0)) & " (" & .PropertyUnits(IND_P) & ")", -1)
                    End If
                End If
            Next IND_P
            LST_Properties.BindEnd()
            ' The handler is called directly so the graph follows the newly loaded insulation even
            ' when the combo selection has not changed.
            CMB_GraphPropertyTypes_SelectedIndexChanged(Nothing, Nothing)
        End With
    End Sub
    Private Sub CMB_GraphPropertyTypes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_GraphPropertyTypes.SelectedIndexChanged
        ' Any change of property redraws the graph, except while LoadPhysicalPropertyTypes is
        ' filling the combo.
        If Not LoadingPropertyTypes Then BTN_Graph_Click(Nothing, Nothing)
    End Sub

End Class
