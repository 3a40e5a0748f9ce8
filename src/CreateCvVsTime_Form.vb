' Builds a Cv (or Kv) versus open-percent table and, optionally, turns it into a Cv versus time
' table for an opening or closing valve transient. The open-percent table can come from grid
' entry, a linear or equal-percentage formula, a predefined profile, or data passed in.
' SetUpFormBeforeLoad must run before the form is shown: it picks the mode, fills the grids and
' sets LoadFlag while controls change. LocalPctOpen and LocalCvVsTime hold the data shown in
' GRD_CvVsOpenPercent and GRD_CvVsTime. Any change to the inputs clears the time table until
' Create runs again, and Transfer records the chosen profile in OpenPctProfile and closes with OK.
Option Explicit On
Imports CodeBase.Junction_Mod
Imports CodeBase.GlobalDeclarations


Friend Class CreateCvVsTime_Form

  ''' <summary>
  ''' Form-level loop counters shared by many methods through For Me.nRow and For Me.n. After a
  ''' method returns they hold only the last loop position, so no method should rely on their value.
  ''' </summary>
  Private nRow As Integer
  Private EndCol As Integer
  Private n As Integer
  Private MultVal() As Single

  ''' <summary>
  ''' MaxPercent ends as the open percent of the last imported row, and FullOpenCv as the last
  ''' imported Cv above GetSpecialOutputFlags(). AfterEdit later resets FullOpenCv to the largest
  ''' grid Cv, and the predefined-profile handler reads it from TXT_FullOpenLoss.
  ''' </summary>
  Private MaxPercent As Single
  Private FullOpenCv As Single
  ''' <summary>
  ''' Set only when SetUpFormBeforeLoad receives data in time mode; while it is True,
  ''' GRD_CvVsOpenPercent_ValidateEdit skips all of its checks.
  ''' </summary>
  Private PercentDataImported As Boolean
  ''' <summary>
  ''' Compared against CvOrKvEnum.Cv and CvOrKvEnum.Kv for grid headers and graph labels; any other
  ''' value leaves the value-column header blank and shows no graph.
  ''' </summary>
  Private CurrentCvOrKv As Integer
  ''' <summary>
  ''' Open-percent table with one Y group: X is percent open, Y is Cv. Create interpolates in it,
  ''' and every profile option rebuilds or clears it.
  ''' </summary>
  Friend LocalPctOpen As New RawDataSet
  ''' <summary>
  ''' Time table produced by Create: X is time and Y is the interpolated Cv. ClearCvVsTimeGrid
  ''' empties it together with its grid.
  ''' </summary>
  Friend LocalCvVsTime As New RawDataSet
  Friend Enum graphtypeEnum
    graphtypeCvVsOpenPercent
    graphtypeCvVsTime
  End Enum
  Friend Enum cvtimeTypeEnum
    cvtimeBoth
    cvtimeClosing
    cvtimeOpening
  End Enum
  ''' <summary>
  ''' Records which grid's edit button last opened the shared mEditGrid menu, so
  ''' mEditGrid_ItemClicked knows which grid to act on.
  ''' </summary>
  Private GridEditButton As grideditEnum
  Friend Enum grideditEnum
    grideditCvVsOpenPct
    grideditCvVsTime
  End Enum
  ''' <summary>
  ''' True when the form only builds the open-percent table; the user-defined option then keeps the
  ''' full-open field hidden.
  ''' </summary>
  Private LocalOpenPctOnly As Boolean
  ''' <summary>
  ''' True only while SetUpFormBeforeLoad runs, so TXT_FullOpenLoss_TextChanged does not wipe the
  ''' open-percent grid as the setup writes the field.
  ''' </summary>
  Private LoadFlag As Boolean = False
  ''' <summary>
  ''' Left at user-defined unless Transfer maps the checked option to a profile just before closing
  ''' with OK.
  ''' </summary>
  Friend Property OpenPctProfile As OpenPctProfileEnum = OpenPctProfileEnum.OpenPctProfileOptionUserDefined

  ''' <summary>
  ''' Rebuilds the fixed header row and column of the time grid. It must run again after every
  ''' GRD_CvVsTime.Clear(), because Clear also erases the headers.
  ''' </summary>
  Friend Function SetCvVsTimeGridHeaders()
    With GRD_CvVsTime
      'Label the Row Headers
      For Me.nRow = 1 To .Rows - 1
        .TextMatrix(Me.nRow, 0) = Me.nRow
      Next Me.nRow
      SizeGridGeneric(GRD_CvVsTime, 10)
      .ColWidth(1) = 70
      .ColWidth(2) = 70
      .FixedAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
      .FixedAlignment(1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
      .FixedAlignment(2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
      .ColAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
      .ColAlignment(1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightBottom
      .ColAlignment(2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightBottom
      .TextMatrix(0, 0) = "Data" & vbCrLf & "Point"
      .TextMatrix(0, 1) = "Time" & vbCrLf & "(" & GetPreferredUnitDisplayName(PreferredUnits.SecDisplay) & ")"
      ' Column 2 is titled from CurrentCvOrKv; with any other value the header stays empty after a
      ' Clear.
      Select Case CurrentCvOrKv
        Case CvOrKvEnum.Cv
          .TextMatrix(0, 2) = "Cv"
        Case CvOrKvEnum.Kv
          .TextMatrix(0, 2) = "Kv"
      End Select
    End With
  End Function
  ''' <summary>
  ''' Same layout as SetCvVsTimeGridHeaders, but column 1 holds open percent instead of time.
  ''' </summary>
  Friend Function SetCvVsOpenPercentGridHeaders()
    With GRD_CvVsOpenPercent
      'Label the Row Headers
      For Me.nRow = 1 To .Rows - 1
        .TextMatrix(Me.nRow, 0) = Me.nRow
      Next Me.nRow

      SizeGridGeneric(GRD_CvVsOpenPercent, 10)
      .ColWidth(1) = 70
      .ColWidth(2) = 70
      .FixedAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
      .FixedAlignment(1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
      .FixedAlignment(2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
      .ColAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
      .ColAlignment(1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightBottom
      .ColAlignment(2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightBottom
      .TextMatrix(0, 0) = "Data" & vbCrLf & "Point"
      .TextMatrix(0, 1) = "Open Pct."
      Select Case CurrentCvOrKv
        Case CvOrKvEnum.Cv
          .TextMatrix(0, 2) = "Cv"
        Case CvOrKvEnum.Kv
          .TextMatrix(0, 2) = "Kv"
      End Select
    End With
  End Function

  ''' <summary>
  ''' Prepares the dialog before it is shown. CvOrKv selects the labels, OriginalPctOpen is an
  ''' optional table to load, OpenPctOnly removes every time control, TransientType can fix the
  ''' transient direction, and OpenPctProf selects the starting profile option. The default of -1
  ''' hides the predefined option.
  ''' </summary>
  Friend Sub SetUpFormBeforeLoad(ByRef CvOrKv As Integer, Optional ByRef OriginalPctOpen As RawDataSet = Nothing, Optional ByRef OpenPctOnly As Boolean = False, _
                                 Optional TransientType As cvtimeTypeEnum = cvtimeTypeEnum.cvtimeBoth, _
                                 Optional OpenPctProf As OpenPctProfileEnum = CType(-1, OpenPctProfileEnum))
    ' Raised for the whole setup; it is cleared only on the last line, so the handlers fired by
    ' the writes below see it as True.
    LoadFlag = True
    CurrentCvOrKv = CvOrKv
    LocalOpenPctOnly = OpenPctOnly

    With GRD_CvVsOpenPercent
    .Clear()
    .Cols = 3
      SetGridMaxRows(GRD_CvVsOpenPercent, 1)
    SetCvVsOpenPercentGridHeaders()
    End With
    Dim TimeRel As Boolean

    'Detect Whether Cv vs Time is required
    TimeRel = Not OpenPctOnly
    'Configure everything regardless - Just hide the redundant controls
    If TimeRel Then
      'Configure the Title
      Me.Text = "Create Cv vs. Time From Open Percent"
      With GRD_CvVsTime
      .Clear()
      .Cols = 3
        SetGridMaxRows(GRD_CvVsTime, 1)
      SetCvVsTimeGridHeaders()
      End With
      Me.LBL_TimeUnits.Text = "(" & GetPreferredUnitDisplayName(PreferredUnits.SecDisplay) & ")"
      Me.LBL_TimeIncUnits.Text = "(" & GetPreferredUnitDisplayName(PreferredUnits.SecDisplay) & ")"
      ' A fixed closing or opening transient checks that direction and disables the other one;
      ' cvtimeBoth defaults to opening with both directions left enabled.
      Select Case TransientType
        Case cvtimeTypeEnum.cvtimeClosing
          Me.OPT_Transient_Closing.Checked = True
          Me.OPT_Transient_Opening.Enabled = False
        Case cvtimeTypeEnum.cvtimeOpening
          Me.OPT_Transient_Opening.Checked = True
          Me.OPT_Transient_Closing.Enabled = False
        Case Else
          Me.OPT_Transient_Opening.Checked = True
      End Select

      Me.FRM_CvTimeControls.Visible = True
      ' Without imported data the user types or generates the table, so the transferred option is
      ' disabled and user-defined becomes the starting choice.
      If OriginalPctOpen Is Nothing Then
        PercentDataImported = False
        Me.BTN_EditPctOpenGrid.Enabled = True
        OPT_Type_Transferred.Enabled = False
        OPT_Type_Linear.Enabled = True
        OPT_Type_EqualPercentage.Enabled = True
        OPT_Type_UserDefined.Checked = True
        OPT_Type_UserDefined.Enabled = True
      Else
        ' With imported data only the transferred option stays enabled. This disables the
        ' predefined option, which also skips the profile block further down.
        PercentDataImported = True
        LocalPctOpen.CopyMeFrom(OriginalPctOpen)
        OPT_Type_Transferred.Enabled = True
        OPT_Type_Transferred.Checked = True
        OPT_Type_Linear.Enabled = False
        OPT_Type_EqualPercentage.Enabled = False
        OPT_Type_UserDefined.Enabled = False
        OPT_Type_PreDefined.Enabled = False
        'Update the Grid
        With LocalPctOpen
          ' Each data point fills one grid row. Because MaxPercent and FullOpenCv are overwritten
          ' on every pass, rows (0,0), (50,4), (90,9) leave MaxPercent = 90 and FullOpenCv = 9.
          For Me.n = 1 To .NumDataPoints
            GRD_CvVsOpenPercent.TextMatrix(Me.n, 1) = ToSTR(.XValue(Me.n))
            Me.MaxPercent = CSingle(GRD_CvVsOpenPercent.TextMatrix(Me.n, 1))
            ' A Y value at or below GetSpecialOutputFlags() is shown as an empty cell and does not
            ' update FullOpenCv.
            If .YValue(Me.n, 1) > GetSpecialOutputFlags() Then
              GRD_CvVsOpenPercent.TextMatrix(Me.n, 2) = ToSTR(.YValue(Me.n, 1))
              Me.FullOpenCv = CSingle(GRD_CvVsOpenPercent.TextMatrix(Me.n, 2))
            Else
              GRD_CvVsOpenPercent.TextMatrix(Me.n, 2) = ""
            End If
          Next Me.n
        End With
        'This should be evaluated and set with FormatStandard function
        'Note that the Me.LocalPctOpen.GetInterpolatedValue(100) returns a single that 
        'has some rounding 0.000000X which is out of the control of FormatStandard. 
        If NearRealNumbers(Me.MaxPercent, 100, 0.99999) Then
          ' When the last open percent is at 100 within the tolerance passed to NearRealNumbers,
          ' the last Cv is the full-open value. Below 100, the value GetInterpolatedValue returns
          ' for 100 is used. Above 100, the field is left as it was.
          Me.TXT_FullOpenLoss.Text = CStr(Me.FullOpenCv)
        ElseIf Me.MaxPercent < 100 Then
          TXT_FullOpenLoss.Text = FormatStandard(LocalPctOpen.GetInterpolatedValue(100, 1, True, False, 0))
        End If
        ' The imported table cannot be edited: the menu button is disabled, and BeforeEdit cancels
        ' edits because user-defined is not checked.
        Me.BTN_EditPctOpenGrid.Enabled = False

      End If
      ' Grey back color matches the user-defined and transferred layouts, where
      ' TXT_FullOpenLoss_KeyPress swallows typing.
      Me.TXT_FullOpenLoss.BackColor = System.Drawing.SystemColors.Control
      ' Create stays off until a KeyUp handler finds the full-open, duration and increment fields
      ' all non-empty.
      Me.BTN_CreateCvVsTime.Enabled = False
    Else
      ' Open-percent-only mode: the time frame, time grid, full-open field and their buttons are
      ' hidden, and the user-defined option starts checked.
      Me.Text = "Create Cv vs. Open Percent"
      PercentDataImported = False
      Me.FRM_CvTimeControls.Visible = False
      Me.LBL_FullOpenLoss.Visible = False
      Me.TXT_FullOpenLoss.Visible = False
      Me.LBL_CvTimeCalcInfo.Visible = False
      Me.LBL_CvVsTime.Visible = False
      Me.GRD_CvVsTime.Visible = False
      Me.BTN_EditCVTimeGrid.Visible = False
      Me.BTN_ShowGraph_CvVsTime.Visible = False
      Me.BTN_EditPctOpenGrid.Enabled = True
      OPT_Type_Transferred.Enabled = False
      OPT_Type_Linear.Enabled = True
      OPT_Type_EqualPercentage.Enabled = True
      OPT_Type_UserDefined.Checked = True
      OPT_Type_UserDefined.Enabled = True
      ' The form is narrowed to 35 pixels past the profile frame, and Cancel and Transfer are
      ' moved so they stay inside the new client area.
      Me.Width = Me.FRM_OpenPercentType.Left + Me.FRM_OpenPercentType.Width + 35
      Me.BTN_Cancel.Left = Me.ClientRectangle.Width - Me.BTN_Cancel.Width - 15
      Me.BTN_Transfer.Left = Me.BTN_Cancel.Left - Me.BTN_Transfer.Width - 5
    End If
    ' Runs after Me.Text is set in either branch, so the Cv-to-Kv replacement also reaches the
    ' title.
    SetTitles(CurrentCvOrKv)

    ' The predefined option is disabled only in time mode with imported data, so this block runs
    ' in every other setup.
    If Me.OPT_Type_PreDefined.Enabled Then
      PredefinedCVVsOpenPctValuesLoad()
      Select Case OpenPctProf
        Case OpenPctProfileEnum.OpenPctProfileOptionEqualPercentage
          Me.OPT_Type_EqualPercentage.Checked = True
          ' Each handler is also called directly because setting Checked to a value it already has
          ' raises no CheckedChanged. User-defined, for example, was checked earlier in this
          ' method.
          OPT_Type_EqualPercentage_CheckedChanged(Nothing, Nothing)
        Case OpenPctProfileEnum.OpenPctProfileOptionLinear
          Me.OPT_Type_Linear.Checked = True
          OPT_Type_Linear_CheckedChanged(Nothing, Nothing)
        Case OpenPctProfileEnum.OpenPctProfileOptionUserDefined
          Me.OPT_Type_UserDefined.Checked = True
          OPT_Type_UserDefined_CheckedChanged(Nothing, Nothing)
        ' Profile values 3 to 9 are treated as predefined profiles; the combo is set to the
        ' matching item after its option is checked.
        Case 3 To 9
          OPT_Type_PreDefined.Checked = True
          OPT_TypePreDefined_CheckedChanged(Nothing, Nothing)
          cmb_PreDefinedValues.RENVEVIAListSetSelectedItem(OpenPctProf, True)
        ' The default of -1 means no profile was given, so the predefined option is hidden.
        Case -1

          OPT_Type_PreDefined.Visible = False
          OPT_Type_PreDefined.Visible = False
      End Select
      If OriginalPctOpen IsNot Nothing Then

        ' The option handlers above call ClearCvVsOpenPctGrid, which empties LocalPctOpen, so the
        ' passed table is copied again here before it is shown. Because of the check at the top of
        ' the block, this happens only in open-percent-only mode.
        LocalPctOpen.CopyMeFrom(OriginalPctOpen)
        'ensure grid big enough to handle data
        If LocalPctOpen.NumDataPoints > GRD_CvVsOpenPercent.Rows - 1 Then
          ResetMaxGridRowsOnDataLoad(GRD_CvVsOpenPercent, LocalPctOpen.NumDataPoints, 1, False)
        End If
        'Update the Grid
        With LocalPctOpen
          For Me.n = 1 To .NumDataPoints
            GRD_CvVsOpenPercent.TextMatrix(Me.n, 1) = ToSTR(.XValue(Me.n))
            Me.MaxPercent = CSingle(GRD_CvVsOpenPercent.TextMatrix(Me.n, 1))
            If .YValue(Me.n, 1) > GetSpecialOutputFlags() Then
              GRD_CvVsOpenPercent.TextMatrix(Me.n, 2) = ToSTR(.YValue(Me.n, 1))
              Me.FullOpenCv = CSingle(GRD_CvVsOpenPercent.TextMatrix(Me.n, 2))
            Else
              GRD_CvVsOpenPercent.TextMatrix(Me.n, 2) = ""
            End If
          Next Me.n
        End With
        'This should be evaluated and set with FormatStandard function
        'Note that the Me.LocalPctOpen.GetInterpolatedValue(100) returns a single that 
        'has some rounding 0.000000X which is out of the control of FormatStandard. 
        If NearRealNumbers(Me.MaxPercent, 100, 0.99999) Then
          Me.TXT_FullOpenLoss.Text = CStr(Me.FullOpenCv)
          ' A usable full-open value exists, so the predefined combo is enabled and can rebuild
          ' the table from it.
          Me.cmb_PreDefinedValues.Enabled = True
        ElseIf Me.MaxPercent < 100 Then
          TXT_FullOpenLoss.Text = FormatStandard(LocalPctOpen.GetInterpolatedValue(100, 1, True, False, 0))
          Me.cmb_PreDefinedValues.Enabled = True
        End If
      End If

    End If
      ' Turned off again so later edits of the full-open field clear a generated table as normal.
      LoadFlag = False
  End Sub

  ''' <summary>
  ''' Changes every "Cv" in the captions to "Kv" when the argument is positive; zero or negative
  ''' leaves them unchanged. A second call does nothing, because no "Cv" is left to replace.
  ''' </summary>
  Friend Function SetTitles(ByVal LocalCVorKV As Integer)
    If LocalCVorKV > 0 Then
      Me.Text = Me.Text.Replace("Cv", "Kv")
      Me.LBL_CvTimeCalcInfo.Text = Me.LBL_CvTimeCalcInfo.Text.Replace("Cv", "Kv")
      Me.LBL_UserDefinedInfo.Text = Me.LBL_UserDefinedInfo.Text.Replace("Cv", "Kv")
      Me.BTN_CreateCvVsTime.Text = Me.BTN_CreateCvVsTime.Text.Replace("Cv", "Kv")
      Me.LBL_CvVsTime.Text = Me.LBL_CvVsTime.Text.Replace("Cv", "Kv")
      Me.LBL_CvVsOpenPercent.Text = Me.LBL_CvVsOpenPercent.Text.Replace("Cv", "Kv")
      Me.LBL_FullOpenLoss.Text = Me.LBL_FullOpenLoss.Text.Replace("Cv", "Kv")
      Me.FRM_OpenPercentType.Text = Me.FRM_OpenPercentType.Text.Replace("Cv", "Kv")
    End If

  End Function

  ''' <summary>
  ''' Chooses the Enter-key behaviour from GeneralPref.EnterToCloseForm, applies shared fonts and
  ''' styles, then focuses the first field the checked option needs.
  ''' </summary>
  Private Sub CalcCvVsTime_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    If GeneralPref.EnterToCloseForm Then
      Me.AcceptButton = BTN_CreateCvVsTime
    Else
      Me.AcceptButton = Nothing
    End If

    SetFonts(Me)
    SetFormStyles(Me, 0)
    ' Transferred data needs only time inputs next, while user-defined entry starts at the first
    ' data cell, row 1 column 1.
    If Me.OPT_Type_Transferred.Checked Then
      Me.TXT_TransientDuration.Focus()
    ElseIf Me.OPT_Type_UserDefined.Checked Then
      Me.GRD_CvVsOpenPercent.Focus()
      GRD_CvVsOpenPercent.Col = 1
      GRD_CvVsOpenPercent.Row = 1
    End If

  End Sub
  Private Sub BTN_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Cancel.Click
    ' Closing with Cancel tells the caller to ignore both tables and OpenPctProfile.
    Me.DialogResult = DialogResult.Cancel
    Me.Close()
  End Sub

  ''' <summary>
  ''' Keeps the full-open field read-only while transferred or user-defined is checked, since its
  ''' value then comes from the imported data or from the grid.
  ''' </summary>
  Private Sub TXT_FullOpenLoss_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_FullOpenLoss.KeyPress
    Dim k As Integer

    k = Convert.ToInt32(e.KeyChar)

    ' Every key is replaced by character 0 and marked handled, so nothing typed reaches the box;
    ' the inner If is always true because k was just set to 0.
    If Me.OPT_Type_Transferred.Checked Or Me.OPT_Type_UserDefined.Checked Then
      k = 0
      e.KeyChar = Convert.ToChar(k)
      If k = 0 Then
        e.Handled = True
      End If

    End If

  End Sub


  ''' <summary>
  ''' In user-defined mode, each finished cell edit rebuilds LocalPctOpen from the whole grid and
  ''' shows the largest Cv as the full-open value.
  ''' </summary>
  Private Sub GRD_CvVsOpenPercent_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_CvVsOpenPercent.AfterEdit
    If Me.OPT_Type_UserDefined.Checked Then

      LocalPctOpen.ClearAllXYData()
      LocalPctOpen.ResetNumYGroups(1)
      Me.FullOpenCv = 0
      With Me.GRD_CvVsOpenPercent
        ' Only rows whose two cells are both numeric are used. For rows (0,0), (50,3), (100,10)
        ' and one half-filled row, three points are stored and FullOpenCv becomes 10.
        For Me.nRow = 1 To .Rows - 1
          If IsNumeric(.TextMatrix(Me.nRow, 1)) Then
            If IsNumeric(.TextMatrix(Me.nRow, 2)) Then
              LocalPctOpen.AddXYData(CSingle(.TextMatrix(Me.nRow, 1)), CSingle(.TextMatrix(Me.nRow, 2)), 1, 0, False)
              If CSingle(.TextMatrix(Me.nRow, 2)) > Me.FullOpenCv Then
                Me.FullOpenCv = CSingle(.TextMatrix(Me.nRow, 2))
              End If
            End If
          End If
        Next Me.nRow
        ' This text change runs TXT_FullOpenLoss_TextChanged, which in user-defined mode clears
        ' only the time table.
        Me.TXT_FullOpenLoss.Text = CStr(Me.FullOpenCv)
      End With
    End If
  End Sub

  ''' <summary>
  ''' Cells can be edited only in user-defined mode; generated, predefined and transferred tables
  ''' stay as produced.
  ''' </summary>
  Private Sub GRD_CvVsOpenPercent_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_CvVsOpenPercent.BeforeEdit
    If Not Me.OPT_Type_UserDefined.Checked Then
      e.Cancel = True
    End If
  End Sub


  ''' <summary>
  ''' Create is enabled only when the full-open, duration and increment fields are all non-empty;
  ''' Leave and the click handler do the numeric checks.
  ''' </summary>
  Private Sub TXT_TimeIncrement_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TXT_TimeIncrement.KeyUp
    If Me.TXT_FullOpenLoss.Text.Length > 0 And Me.TXT_TransientDuration.Text.Length > 0 And Me.TXT_TimeIncrement.Text.Length > 0 Then
      Me.BTN_CreateCvVsTime.Enabled = True
    Else
      Me.BTN_CreateCvVsTime.Enabled = False
    End If

  End Sub

  ''' <summary>
  ''' Samples the open-percent table over the transient duration. The percent moves at 100 /
  ''' duration per time unit, upward for opening or downward from 100 for closing, and each sample
  ''' adds a (time, Cv) point to LocalCvVsTime before both grids are redrawn.
  ''' </summary>
  Private Sub BTN_CreateCvVsTime_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_CreateCvVsTime.Click
    Dim LocalTimeIncrement As Single
    Dim LocalTotalDuration As Single
    Dim LocalPercent As Single
    Dim LocalMaxPercent As Single
    Dim LocalTime As Single
    Dim LocalCvOut As Single
    Dim ErrMsg As String

    'Make sure that the LocalTimeIncrement is less than the LocalTransientDuration
    If TXT_TimeIncrement.Text <> "" Then
      ' An increment equal to or larger than the duration would give at most one loop sample, so
      ' it is rejected, the field is blanked and focus returns to it.
      If CSingle(TXT_TimeIncrement.Text) >= CSingle(TXT_TransientDuration.Text) Then
        ErrMsg = "The Time Increment must be less than the Transient Duration."
        ShowMessage(ErrMsg, , , Me)

        TXT_TimeIncrement.Text = ""
        TXT_TimeIncrement.Focus()
        Exit Sub
      End If
    End If

    ' Earlier time results are discarded so the points below are the only ones in LocalCvVsTime.
    ClearCvVsTimeGrid()

    ' Percent change per time unit: a duration of 2 gives 50, so the valve moves 50 percent each
    ' time unit.
    LocalMaxPercent = CSng(100.0# / CSingle(TXT_TransientDuration.Text))
    LocalTotalDuration = CSingle(TXT_TransientDuration.Text)
    LocalTimeIncrement = CSingle(TXT_TimeIncrement.Text)

    LocalTime = 0

    'Loop for all the data
    Do While LocalTime < LocalTotalDuration

      ' With duration 2 and increment 0.5, the times are 0, 0.5, 1 and 1.5. Opening gives 0, 25,
      ' 50 and 75 percent; closing gives 100, 75, 50 and 25 percent.
      If Me.OPT_Transient_Opening.Checked Then
        LocalPercent = LocalTime * LocalMaxPercent
      Else
        LocalPercent = 100 - (LocalTime * LocalMaxPercent)
      End If

      ' The Cv for each sample is the value LocalPctOpen's interpolation returns at that percent.
      LocalCvOut = LocalPctOpen.GetInterpolatedValue(LocalPercent, 1, True, False, 0)
      LocalCvVsTime.AddXYData(LocalTime, LocalCvOut, 1, -3, False)

      ' Time is summed in Single, so an increment such as 0.1 can leave the last loop time just
      ' under the duration, placing it very close to the final point added below.
      LocalTime = LocalTime + LocalTimeIncrement
    Loop
    'Last data point at full duration
    If Me.OPT_Transient_Opening.Checked Then
      ' The final opening point is at exactly the duration, where the percent is duration × rate =
      ' 100.
      LocalPercent = LocalTotalDuration * LocalMaxPercent
      LocalCvOut = LocalPctOpen.GetInterpolatedValue(LocalPercent, 1, True, False, 0)
      LocalCvVsTime.AddXYData(LocalTotalDuration, LocalCvOut, 1, -3, False)
    Else
      LocalPercent = 0.0#
      ' The final closing point gets a Cv of 0 directly instead of interpolating at 0 percent.
      LocalCvOut = 0.0#
      LocalCvVsTime.AddXYData(LocalTotalDuration, LocalCvOut, 1, -3, False)
    End If

    'Updating the imported percent open grid with calculated "Cv" 
    If LocalPctOpen.NumDataPoints > GRD_CvVsOpenPercent.Rows - 1 Then
      ' The open-percent grid is rewritten from LocalPctOpen through FormatStandard, growing it
      ' first if the table has more points than the grid has data rows.
      ResetMaxGridRowsOnDataLoad(GRD_CvVsOpenPercent, LocalPctOpen.NumDataPoints, 1, False)
    End If
    'Update the Grid
    With LocalPctOpen
      For Me.n = 1 To .NumDataPoints
        GRD_CvVsOpenPercent.TextMatrix(Me.n, 1) = FormatStandard(CSng(ToSTR(.XValue(Me.n))))
        If .YValue(Me.n, 1) > GetSpecialOutputFlags() Then
          GRD_CvVsOpenPercent.TextMatrix(Me.n, 2) = FormatStandard(CSng(ToSTR(.YValue(Me.n, 1))))
        Else
          GRD_CvVsOpenPercent.TextMatrix(Me.n, 2) = ""
        End If
      Next Me.n
    End With

    ' The time grid is grown the same way; with the example above it needs 5 data rows.
    If LocalCvVsTime.NumDataPoints > GRD_CvVsTime.Rows - 1 Then
      ResetMaxGridRowsOnDataLoad(GRD_CvVsTime, LocalCvVsTime.NumDataPoints, 1, False)
    End If
    'Update the Cv vs Time Grid
    With LocalCvVsTime
      For Me.n = 1 To .NumDataPoints
        GRD_CvVsTime.TextMatrix(Me.n, 1) = FormatStandard(CSng(ToSTR(.XValue(Me.n))))
        If .YValue(Me.n, 1) > GetSpecialOutputFlags() Then
          GRD_CvVsTime.TextMatrix(Me.n, 2) = FormatStandard(CSng(ToSTR(.YValue(Me.n, 1))))
        Else
          GRD_CvVsTime.TextMatrix(Me.n, 2) = ""
        End If
      Next Me.n
    End With

    ' Transfer becomes available only once a time table has been produced, or through the
    ' fill-table path.
    BTN_Transfer.Enabled = True

  End Sub

  ''' <summary>
  ''' A non-numeric or non-positive increment shows a message, blanks the field and keeps focus in
  ''' it. The blanking also fires TextChanged, which clears the time table.
  ''' </summary>
  Private Sub TXT_TimeIncrement_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_TimeIncrement.Leave
    If Me.TXT_TimeIncrement.Text <> "" Then
      If Not IsNumeric(Me.TXT_TimeIncrement.Text) Then
        Dim ErrMsg As String
        ErrMsg = "Only real numbers are allowed."
        ErrMsg = ErrMsg & vbCrLf & "Please enter a numeric value."
        ShowMessage(ErrMsg, , , Me)

        Me.TXT_TimeIncrement.Text = ""
        Me.TXT_TimeIncrement.Focus()
        Exit Sub
      End If
      If CSingle(Me.TXT_TimeIncrement.Text) <= 0 Then
        Dim ErrMsg As String
        ErrMsg = "Only positive numbers are allowed."
        ErrMsg = ErrMsg & vbCrLf & "Please enter a value greater than zero."
        ShowMessage(ErrMsg, , , Me)

        Me.TXT_TimeIncrement.Text = ""
        Me.TXT_TimeIncrement.Focus()
        Exit Sub

      End If

    End If
  End Sub

  Private Sub TXT_TimeIncrement_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_TimeIncrement.TextChanged
    ' Any change to the increment makes the stored time table stale, so it is cleared.
    ClearCvVsTimeGrid()
  End Sub

  Private Sub TXT_TransientDuration_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TXT_TransientDuration.KeyUp
    If Me.TXT_FullOpenLoss.Text.Length > 0 And Me.TXT_TransientDuration.Text.Length > 0 And Me.TXT_TimeIncrement.Text.Length > 0 Then
      Me.BTN_CreateCvVsTime.Enabled = True
    Else
      Me.BTN_CreateCvVsTime.Enabled = False
    End If

  End Sub

  Private Sub TXT_TransientDuration_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_TransientDuration.Leave
    If Me.TXT_TransientDuration.Text <> "" Then
      If Not IsNumeric(Me.TXT_TransientDuration.Text) Then
        Dim ErrMsg As String
        ErrMsg = "Only real numbers are allowed."
        ErrMsg = ErrMsg & vbCrLf & "Please enter a numeric value."
        ShowMessage(ErrMsg, , , Me)

        Me.TXT_TransientDuration.Text = ""
        Me.TXT_TransientDuration.Focus()
        Exit Sub
      End If
      If CSingle(Me.TXT_TransientDuration.Text) <= 0 Then
        Dim ErrMsg As String
        ErrMsg = "Only positive numbers are allowed."
        ErrMsg = ErrMsg & vbCrLf & "Please enter a value greater than zero."
        ShowMessage(ErrMsg, , , Me)

        Me.TXT_TransientDuration.Text = ""
        Me.TXT_TransientDuration.Focus()
        Exit Sub

      End If

    End If
  End Sub

  Private Sub TXT_TransientDuration_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_TransientDuration.TextChanged
    ClearCvVsTimeGrid()
  End Sub

  Private Sub OPT_Transient_Opening_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Transient_Opening.CheckedChanged
    ' Switching direction changes every sample, so the time table is cleared; both direction
    ' options do this.
    ClearCvVsTimeGrid()
  End Sub

  Private Sub OPT_Transient_Closing_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Transient_Closing.CheckedChanged
    ClearCvVsTimeGrid()
  End Sub

  ''' <summary>
  ''' Empties the time grid and LocalCvVsTime together, and reapplies the headers because Clear also
  ''' erases them.
  ''' </summary>
  Private Function ClearCvVsTimeGrid()
    Me.GRD_CvVsTime.Clear()
    SetCvVsTimeGridHeaders()
    LocalCvVsTime.ClearAllXYData()
    LocalCvVsTime.ResetNumYGroups(1)
  End Function
  ''' <summary>
  ''' Empties the open-percent grid and table, then the time table that depends on it.
  ''' BeginUpdate/EndUpdate around the work keep both grids from redrawing until the end.
  ''' </summary>
  Private Function ClearCvVsOpenPctGrid()
    GRD_CvVsOpenPercent.BeginUpdate()
    GRD_CvVsTime.BeginUpdate()
    GRD_CvVsOpenPercent.Clear()
    SetCvVsOpenPercentGridHeaders()
    LocalPctOpen.ClearAllXYData()
    LocalPctOpen.ResetNumYGroups(1)

    ' In user-defined mode the full-open value came from the grid, so it is blanked along with it.
    If Me.OPT_Type_UserDefined.Checked Then
      TXT_FullOpenLoss.Text = ""
    End If
    ' The combo is set back to its first profile; this can raise SelectedIndexChanged, which
    ' rebuilds the table only when the combo is enabled.
    If cmb_PreDefinedValues.Items.Count > 0 Then
      cmb_PreDefinedValues.SelectedIndex = 0
    End If
    ClearCvVsTimeGrid()
    GRD_CvVsOpenPercent.EndUpdate()
    GRD_CvVsTime.EndUpdate()

  End Function
  ''' <summary>
  ''' Sets axis labels on the passed dataset and opens a quick graph titled from CurrentCvOrKv. An
  ''' empty dataset, or a CurrentCvOrKv that is neither Cv nor Kv, shows nothing.
  ''' </summary>
  Private Sub UpdateGraphs(ByRef GraphType As graphtypeEnum, ByRef LocalDataSet As RawDataSet)


    Select Case GraphType
      Case graphtypeEnum.graphtypeCvVsOpenPercent
        With LocalDataSet
          If .NumDataPoints > 0 Then
            ' XUnits and YUnits are written into the dataset itself, so LocalPctOpen or
            ' LocalCvVsTime keeps these labels afterwards.
            .XUnits = "Open Percent"
            Select Case CurrentCvOrKv
              Case CvOrKvEnum.Cv
                .YUnits(1) = "Cv"
                DisplayQuickGraphData(Me, LocalDataSet, , , "Cv vs. Open Percent", 0)
              Case CvOrKvEnum.Kv
                .YUnits(1) = "Kv"
                DisplayQuickGraphData(Me, LocalDataSet, , , "Kv vs. Open Percent", 0)
            End Select
          End If
        End With

      Case graphtypeEnum.graphtypeCvVsTime
        With LocalDataSet
          If .NumDataPoints > 0 Then
            .XUnits = "Time (" & GetPreferredUnitDisplayName(PreferredUnits.SecDisplay) & ")"
            Select Case CurrentCvOrKv
              Case CvOrKvEnum.Cv
                .YUnits(1) = "Cv"
                DisplayQuickGraphData(Me, LocalDataSet, , , "Cv vs. Time", 0)
              Case CvOrKvEnum.Kv
                .YUnits(1) = "Kv"
                DisplayQuickGraphData(Me, LocalDataSet, , , "Kv vs. Time", 0)
            End Select
          End If
        End With

    End Select
  End Sub

  Private Sub BTN_ShowGraph_CvVsOpenPercent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_ShowGraph_CvVsOpenPercent.Click
    UpdateGraphs(graphtypeEnum.graphtypeCvVsOpenPercent, LocalPctOpen)
  End Sub
  Private Sub BTN_ShowGraph_CvVsTime_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_ShowGraph_CvVsTime.Click
    UpdateGraphs(graphtypeEnum.graphtypeCvVsTime, LocalCvVsTime)
  End Sub
  ''' <summary>
  ''' Re-checks which buttons the current inputs allow after each key in the full-open field: Fill
  ''' Table for the formula options, Create for time mode, and the predefined combo.
  ''' </summary>
  Private Sub TXT_FullOpenLoss_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TXT_FullOpenLoss.KeyUp
    If OPT_Type_Linear.Checked Then
      If TXT_FullOpenLoss.Text.Length > 0 And TXT_User_Increment.Text.Length > 0 Then
        BTN_FillTable.Enabled = True
      Else
        BTN_FillTable.Enabled = False
      End If
    ElseIf Me.OPT_Type_EqualPercentage.Checked Then
      If TXT_FullOpenLoss.Text.Length > 0 And TXT_User_Increment.Text.Length > 0 And TXT_ValveRangeability.Text.Length > 0 Then
        BTN_FillTable.Enabled = True
      Else
        BTN_FillTable.Enabled = False
      End If

    End If

    ' Create also needs at least two open-percent points here, unlike the other KeyUp handlers.
    If Me.TXT_FullOpenLoss.Text.Length > 0 And Me.TXT_TransientDuration.Text.Length > 0 And Me.TXT_TimeIncrement.Text.Length > 0 And Me.LocalPctOpen.NumDataPoints > 1 Then
      Me.BTN_CreateCvVsTime.Enabled = True
    Else
      Me.BTN_CreateCvVsTime.Enabled = False
    End If
    ' In predefined mode a numeric full-open value enables the combo and regenerates the table at
    ' once by calling its handler directly; a non-numeric value disables the combo.
    If Me.OPT_Type_PreDefined.Checked Then
      If IsNumeric(Me.TXT_FullOpenLoss.Text) Then
        Me.cmb_PreDefinedValues.Enabled = True
        cmb_PreDefinedValues_SelectedIndexChanged(Me, Nothing)
      Else
        Me.cmb_PreDefinedValues.Enabled = False
      End If
    End If

  End Sub

  ''' <summary>
  ''' The same numeric and greater-than-zero check as the other Leave handlers; a failure blanks the
  ''' field and refocuses it.
  ''' </summary>
  Private Sub TXT_FullOpenLoss_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_FullOpenLoss.Leave
    Dim ErrMsg As String

    If Me.TXT_FullOpenLoss.Text <> "" Then
      If Not IsNumeric(Me.TXT_FullOpenLoss.Text) Then
        ErrMsg = "Only real numbers are allowed."
        ErrMsg = ErrMsg & vbCrLf & "Please enter a numeric value."
        ShowMessage(ErrMsg, , , Me)

        Me.TXT_FullOpenLoss.Text = ""
        Me.TXT_FullOpenLoss.Focus()
        Exit Sub
      End If
      If CSingle(Me.TXT_FullOpenLoss.Text) <= 0 Then
        ErrMsg = "Only positive numbers are allowed."
        ErrMsg = ErrMsg & vbCrLf & "Please enter a value greater than zero."
        ShowMessage(ErrMsg, , , Me)

        Me.TXT_FullOpenLoss.Text = ""
        Me.TXT_FullOpenLoss.Focus()
        Exit Sub

      End If

    End If

  End Sub

  ''' <summary>
  ''' Checks typed cells unless the table was imported. Non-numeric text is rejected, open percent
  ''' in column 1 must be within 0 to 100, and Cv in column 2 must not be negative. An empty cell is
  ''' always accepted.
  ''' </summary>
  Private Sub GRD_CvVsOpenPercent_ValidateEdit(sender As Object, e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles GRD_CvVsOpenPercent.ValidateEdit
    With Me.GRD_CvVsOpenPercent
      If Not PercentDataImported Then
        If Not IsNumeric(.EditText) And .EditText <> "" Then
          Dim ErrMsg As String
          ErrMsg = "Only real numbers are allowed."
          ErrMsg = ErrMsg & vbCrLf & "Please enter a numeric value."
          ShowMessage(ErrMsg, , , Me)

          .EditText = ""
          e.Cancel = True
          Exit Sub
        ElseIf e.Col = 1 AndAlso .EditText <> "" AndAlso (CSingle(.EditText) < 0 Or CSingle(.EditText) > 100) Then
          Dim ErrMsg As String
          ErrMsg = "Only numbers between 0 and 100 are allowed."
          ErrMsg = ErrMsg & vbCrLf & "Please enter a number between 0 and 100."
          ShowMessage(ErrMsg, , , Me)

          .EditText = ""
          e.Cancel = True
          Exit Sub

        ElseIf e.Col = 2 AndAlso .EditText <> "" AndAlso CSingle(.EditText) < 0 Then
          Dim ErrMsg As String
          ErrMsg = "Only positive numbers are allowed."
          ErrMsg = ErrMsg & vbCrLf & "Please enter a value greater than zero."
          ShowMessage(ErrMsg, , , Me)

          .EditText = ""
          e.Cancel = True
          Exit Sub

        End If
      End If
    End With
  End Sub

  ''' <summary>
  ''' Handles the shared grid menu for whichever grid's button opened it. It shows the wait cursor
  ''' until the chosen action finishes.
  ''' </summary>
  Private Sub mEditGrid_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mEditGrid.ItemClicked
    Me.Cursor = Cursors.WaitCursor
    Dim LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic = Nothing
    ' GridEditButton was set by the button handler that showed the menu, so LocalGrid is the grid
    ' that menu belongs to.
    Select Case GridEditButton
      Case grideditEnum.grideditCvVsOpenPct
        LocalGrid = Me.GRD_CvVsOpenPercent
      Case grideditEnum.grideditCvVsTime
        LocalGrid = Me.GRD_CvVsTime
    End Select
    Me.mEditGrid.Hide()


    Select Case e.ClickedItem.Name

      Case Me.mPaste.Name

        SpecWindowPasteMultipliers(LocalGrid, False)

      ' Clearing the open-percent grid goes through ClearCvVsOpenPctGrid, which also clears the
      ' time table built from it.
      Case Me.mClear.Name
        Select Case GridEditButton
          Case grideditEnum.grideditCvVsOpenPct
            ClearCvVsOpenPctGrid()
          Case grideditEnum.grideditCvVsTime
            ClearCvVsTimeGrid()
        End Select

      Case Me.mImport.Name

        SpecWindowImportMultipliers(LocalGrid, 0, False)

      Case Me.mCopy.Name

        SpecWindowCopyMultipliers(LocalGrid, False, False)
      ' After the limit is changed for the selected grid, LocalGrid is switched to the other grid
      ' and resized to the new limit + 1, so both grids get the same capacity.
      Case Me.mChangeMaxDataPoints.Name
        ChangeMaxAllowedDataPoints(LocalGrid, Me)
        Select Case GridEditButton
          Case grideditEnum.grideditCvVsOpenPct
            LocalGrid = Me.GRD_CvVsTime
          Case grideditEnum.grideditCvVsTime
            LocalGrid = Me.GRD_CvVsOpenPercent
        End Select
        ResetMaxGridRowsOnDataLoad(LocalGrid, ParameterData.MaxDataPointsInTablesThisModel + 1, 1, False)

    End Select
    Me.Cursor = Cursors.Default

  End Sub

  ''' <summary>
  ''' Opens the shared menu under the open-percent button. It handles both Click and
  ''' DropdownRectangleClicked, and the dropdown handler below also calls PerformClick.
  ''' </summary>
  Private Sub BTN_EditPctOpenGrid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_EditPctOpenGrid.Click, BTN_EditPctOpenGrid.DropdownRectangleClicked
    GridEditButton = grideditEnum.grideditCvVsOpenPct

    ' Paste and import are offered only in user-defined mode, matching BeforeEdit's rule that only
    ' user-defined tables are edited.
    If Me.OPT_Type_UserDefined.Checked Then
      Me.mPaste.Visible = True
      Me.mImport.Visible = True
    Else
      Me.mPaste.Visible = False
      Me.mImport.Visible = False
    End If

    Me.mAddTime.Visible = False
    Me.ToolStripSeparator2.Visible = False

    ' The menu appears below the button at its left edge; sender must be a Button for the height
    ' cast.
    Me.mEditGrid.Show(CType(sender, System.Windows.Forms.Control), 0, CType(sender, Windows.Forms.Button).Height)
  End Sub
  ''' <summary>
  ''' Same as the open-percent button, but the time grid never offers paste or import.
  ''' </summary>
  Private Sub BTN_EditCVTimeGrid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_EditCVTimeGrid.Click, BTN_EditCVTimeGrid.DropdownRectangleClicked
    GridEditButton = grideditEnum.grideditCvVsTime

    Me.mPaste.Visible = False
    Me.mImport.Visible = False

    Me.mAddTime.Visible = False
    Me.ToolStripSeparator2.Visible = False

    Me.mEditGrid.Show(CType(sender, System.Windows.Forms.Control), 0, CType(sender, Windows.Forms.Button).Height)

  End Sub

  ''' <summary>
  ''' Maps the checked option to OpenPctProfile and closes with OK. Both transferred and
  ''' user-defined become the user-defined profile, and the predefined option takes the combo's
  ''' selected value.
  ''' </summary>
  Private Sub BTN_Transfer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Transfer.Click

    If Me.OPT_Type_Linear.Checked Then
      OpenPctProfile = OpenPctProfileEnum.OpenPctProfileOptionLinear
    ElseIf Me.OPT_Type_EqualPercentage.Checked Then
      OpenPctProfile = OpenPctProfileEnum.OpenPctProfileOptionEqualPercentage
    ElseIf Me.OPT_Type_Transferred.Checked Then
      OpenPctProfile = OpenPctProfileEnum.OpenPctProfileOptionUserDefined
    ElseIf Me.OPT_Type_UserDefined.Checked Then
      OpenPctProfile = OpenPctProfileEnum.OpenPctProfileOptionUserDefined
    ElseIf Me.OPT_Type_PreDefined.Checked Then
      ' The combo stores each profile as an Integer in RENVEVIAListAdd, so it is cast back to the
      ' enum here.
      OpenPctProfile = CType(cmb_PreDefinedValues.RENVEVIAListSelectedValue, OpenPctProfileEnum)
    End If

    Me.DialogResult = DialogResult.OK
    Me.Close()

  End Sub

  ''' <summary>
  ''' CheckedChanged also fires when the option is unchecked, so the layout runs only for the newly
  ''' checked option.
  ''' </summary>
  Private Sub OPT_Type_UserDefined_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_Type_UserDefined.CheckedChanged
    If Me.OPT_Type_UserDefined.Checked Then
      Me.FRM_OpenPercentType.SuspendLayout()
      Me.LBL_User_Increment.Visible = False
      Me.TXT_User_Increment.Visible = False
      ' In open-percent-only mode the full-open field stays hidden, because there is no time table
      ' that would use it.
      If LocalOpenPctOnly Then
        Me.LBL_FullOpenLoss.Visible = False
        Me.TXT_FullOpenLoss.Visible = False
      Else
        Me.LBL_FullOpenLoss.Visible = True
        Me.TXT_FullOpenLoss.Visible = True
      End If
      Me.LBL_ValveRangeability.Visible = False
      Me.TXT_ValveRangeability.Visible = False
      Me.BTN_FillTable.Visible = False
      Me.LBL_TransferredInfo.Visible = False
      Me.BTN_RangeabilityInfo.Visible = False
      Me.BTN_EqualPercentageInfo.Visible = False
      Me.LBL_UserDefinedInfo.Visible = True
      Me.LBL_FullOpenLoss.Left = 266
      Me.LBL_FullOpenLoss.Top = 193
      Me.TXT_FullOpenLoss.Left = 338
      Me.TXT_FullOpenLoss.Top = 190
      ' Grey color and the KeyPress block make the field read-only; AfterEdit fills it from the
      ' grid.
      Me.TXT_FullOpenLoss.BackColor = System.Drawing.SystemColors.Control
      TXT_FullOpenLoss.Text = ""
      TXT_User_Increment.Text = ""
      ' Any earlier table is discarded; the user starts from an empty grid with focus in row 1,
      ' column 1.
      ClearCvVsOpenPctGrid()
      Me.cmb_PreDefinedValues.Visible = False
      Me.GRD_CvVsOpenPercent.Focus()
      GRD_CvVsOpenPercent.Col = 1
      GRD_CvVsOpenPercent.Row = 1
      Me.FRM_OpenPercentType.ResumeLayout()
    End If
  End Sub

    ''' <summary>
    ''' Shows the layout for imported data: only the full-open field and the transferred info label,
    ''' with focus moved to the transient duration.
    ''' </summary>
    Private Sub OPT_Type_Transferred_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_Type_Transferred.CheckedChanged
        If Me.OPT_Type_Transferred.Checked Then
            Me.FRM_OpenPercentType.SuspendLayout()
            Me.LBL_UserDefinedInfo.Visible = False
            Me.LBL_User_Increment.Visible = False
            Me.LBL_FullOpenLoss.Visible = True
            Me.TXT_FullOpenLoss.Visible = True
            Me.TXT_User_Increment.Visible = False
            Me.LBL_ValveRangeability.Visible = False
            Me.TXT_ValveRangeability.Visible = False
            Me.BTN_RangeabilityInfo.Visible = False
            Me.BTN_EqualPercentageInfo.Visible = False
            Me.BTN_FillTable.Visible = False
            Me.LBL_FullOpenLoss.Left = 266
            Me.LBL_FullOpenLoss.Top = 190
            Me.TXT_FullOpenLoss.Left = 338
            Me.TXT_FullOpenLoss.Top = 193
            ' Read-only look, since the transferred value was set from the imported table.
            Me.TXT_FullOpenLoss.BackColor = System.Drawing.SystemColors.Control
            Me.LBL_TransferredInfo.Visible = True
            Me.cmb_PreDefinedValues.Visible = False

            Me.FRM_OpenPercentType.ResumeLayout()
            Me.TXT_TransientDuration.Focus()
        End If
    End Sub

  ''' <summary>
  ''' Layout for the straight-line profile: the full-open and increment fields plus Fill Table,
  ''' which stays disabled until both fields have text.
  ''' </summary>
  Private Sub OPT_Type_Linear_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_Type_Linear.CheckedChanged
    If Me.OPT_Type_Linear.Checked Then
      Me.FRM_OpenPercentType.SuspendLayout()
      Me.LBL_FullOpenLoss.BringToFront()
      Me.TXT_FullOpenLoss.BringToFront()
      Me.LBL_FullOpenLoss.Visible = True
      Me.TXT_FullOpenLoss.Visible = True
      Me.LBL_UserDefinedInfo.Visible = False
      Me.LBL_ValveRangeability.Visible = False
      Me.TXT_ValveRangeability.Visible = False
      Me.LBL_TransferredInfo.Visible = False
      Me.BTN_FillTable.Enabled = False
      Me.BTN_RangeabilityInfo.Visible = False
      Me.BTN_EqualPercentageInfo.Visible = False
      Me.LBL_FullOpenLoss.Left = Me.FRM_OpenPercentType.Left + 168
      Me.LBL_FullOpenLoss.Top = Me.FRM_OpenPercentType.Top + 45
      Me.TXT_FullOpenLoss.Left = Me.FRM_OpenPercentType.Left + 240
      Me.TXT_FullOpenLoss.Top = Me.FRM_OpenPercentType.Top + 42
      ' White back color shows the field is editable; KeyPress blocks typing only for the
      ' transferred and user-defined options.
      Me.TXT_FullOpenLoss.BackColor = System.Drawing.SystemColors.Window
      Me.LBL_User_Increment.Visible = True
      Me.TXT_User_Increment.Visible = True
      Me.BTN_FillTable.Visible = True
      Me.TXT_FullOpenLoss.Text = ""
      TXT_User_Increment.Text = ""
      ClearCvVsOpenPctGrid()
      Me.cmb_PreDefinedValues.Visible = False
      Me.TXT_FullOpenLoss.Focus()
      Me.FRM_OpenPercentType.ResumeLayout()
    End If
  End Sub

  ''' <summary>
  ''' Layout for the equal-percentage profile: the linear fields plus rangeability and its two info
  ''' buttons.
  ''' </summary>
  Private Sub OPT_Type_EqualPercentage_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_Type_EqualPercentage.CheckedChanged
    If Me.OPT_Type_EqualPercentage.Checked Then
      Me.FRM_OpenPercentType.SuspendLayout()
      Me.LBL_FullOpenLoss.BringToFront()
      Me.TXT_FullOpenLoss.BringToFront()
      Me.LBL_FullOpenLoss.Visible = True
      Me.TXT_FullOpenLoss.Visible = True
      Me.LBL_UserDefinedInfo.Visible = False
      Me.LBL_TransferredInfo.Visible = False
      Me.LBL_FullOpenLoss.Left = Me.FRM_OpenPercentType.Left + 168
      Me.LBL_FullOpenLoss.Top = Me.FRM_OpenPercentType.Top + 22
      Me.TXT_FullOpenLoss.Left = Me.FRM_OpenPercentType.Left + 240
      Me.TXT_FullOpenLoss.Top = Me.FRM_OpenPercentType.Top + 19
      Me.TXT_FullOpenLoss.BackColor = System.Drawing.SystemColors.Window
      Me.LBL_User_Increment.Visible = True
      Me.TXT_User_Increment.Visible = True
      Me.LBL_ValveRangeability.Visible = True
      Me.TXT_ValveRangeability.Visible = True
      Me.BTN_FillTable.Visible = True
      Me.BTN_RangeabilityInfo.Visible = True
      Me.BTN_EqualPercentageInfo.Visible = True
      Me.TXT_FullOpenLoss.Text = ""
      TXT_User_Increment.Text = ""
      ' Rangeability starts at 50, the value the info text gives for a globe control valve.
      TXT_ValveRangeability.Text = "50"
      ClearCvVsOpenPctGrid()
      Me.BTN_FillTable.Enabled = False
      Me.cmb_PreDefinedValues.Visible = False
      Me.TXT_FullOpenLoss.Focus()
      Me.FRM_OpenPercentType.ResumeLayout()
    End If
  End Sub


  Private Sub TXT_User_Increment_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TXT_User_Increment.KeyUp
    If Me.OPT_Type_Linear.Checked Then
      If Me.TXT_FullOpenLoss.Text.Length > 0 And Me.TXT_User_Increment.Text.Length > 0 Then
        Me.BTN_FillTable.Enabled = True
      Else
        Me.BTN_FillTable.Enabled = False
      End If
    ElseIf Me.OPT_Type_EqualPercentage.Checked Then
      If Me.TXT_FullOpenLoss.Text.Length > 0 And Me.TXT_User_Increment.Text.Length > 0 And Me.TXT_ValveRangeability.Text.Length > 0 Then
        Me.BTN_FillTable.Enabled = True
      Else
        Me.BTN_FillTable.Enabled = False
      End If
    End If
  End Sub

  ''' <summary>
  ''' In the linear and equal-percentage modes the table is derived from this field, so a change
  ''' discards it, except while setup is running. Every mode clears the time table.
  ''' </summary>
  Private Sub TXT_FullOpenLoss_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_FullOpenLoss.TextChanged

    ' User-defined and transferred set this field from their data, and predefined regenerates
    ' through its combo, so none of them clears the percent grid here.
    If Not Me.OPT_Type_UserDefined.Checked And Not Me.OPT_Type_Transferred.Checked Then
      If Not Me.OPT_Type_PreDefined.Checked Then
        If Not LoadFlag Then
          ClearCvVsOpenPctGrid()
        End If
      End If

    End If
    ClearCvVsTimeGrid()

  End Sub



  Private Sub TXT_User_Increment_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_User_Increment.Leave
    If Me.TXT_User_Increment.Text <> "" Then
      If Not IsNumeric(Me.TXT_User_Increment.Text) Then
        Dim ErrMsg As String
        ErrMsg = "Only real numbers are allowed."
        ErrMsg = ErrMsg & vbCrLf & "Please enter a numeric value."
        ShowMessage(ErrMsg, , , Me)

        Me.TXT_User_Increment.Text = ""
        Me.TXT_User_Increment.Focus()
        Exit Sub
      End If
      If CSingle(Me.TXT_User_Increment.Text) <= 0 Then
        Dim ErrMsg As String
        ErrMsg = "Only positive numbers are allowed."
        ErrMsg = ErrMsg & vbCrLf & "Please enter a value greater than zero."
        ShowMessage(ErrMsg, , , Me)

        Me.TXT_User_Increment.Text = ""
        Me.TXT_User_Increment.Focus()
        Exit Sub

      End If

    End If
  End Sub

  ''' <summary>
  ''' Generates the open-percent table from the full-open value and percent step, as a straight line
  ''' or an equal-percentage curve, and always ends with a point at 100 percent.
  ''' </summary>
  Private Sub BTN_FillTable_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_FillTable.Click

    Dim UserFullOpenLoss As Single
    Dim UserPercentIncrement As Single
    Dim LocalPercent As Single
    Dim LocalCv As Single
    Dim LocalRangeability As Single
    Dim LocalAlpha As Single
    Dim LocalKappa As Single

    'Updating original grid for CreateCv function
    ClearCvVsOpenPctGrid()

    ' Both fields must hold numbers; Fill Table is enabled only when they are non-empty, and the
    ' Leave handlers reject non-numeric text.
    UserFullOpenLoss = CSingle(TXT_FullOpenLoss.Text)
    UserPercentIncrement = CSingle(TXT_User_Increment.Text)

    If Me.OPT_Type_Linear.Checked Then
      ' Straight line through zero: full-open 20 gives a slope of 0.2, so with step 30 the points
      ' are (0,0), (30,6), (60,12), (90,18) and then (100,20).
      LocalAlpha = CSng(UserFullOpenLoss / 100)
      LocalPercent = 0

      Do While LocalPercent < 100
        LocalCv = LocalPercent * LocalAlpha
        LocalPctOpen.AddXYData(LocalPercent, LocalCv, 1, -3, False)
        LocalPercent = LocalPercent + UserPercentIncrement
      Loop

      'Last data point at full duration
      LocalPercent = 100
      ' The final point uses the typed full-open value directly, so a step that does not divide
      ' 100 still ends exactly at full open.
      LocalCv = CSingle(TXT_FullOpenLoss.Text)
      LocalPctOpen.AddXYData(LocalPercent, LocalCv, 1, -3, False)

    ElseIf Me.OPT_Type_EqualPercentage.Checked Then

      LocalRangeability = CSingle(TXT_ValveRangeability.Text)

      'Calculate "Cv" based on equal percentage equation and Kappa
      'OrificeLoss = [e^{ln(tau)*H}/tau]Cv,max
      'tau = Valve Rangeability, the ratio of the maximum to the minimum controllable flowrate
      'H = relative valve percent open, or lift. H is measured on a scale from zero when the plug is fully closed
      'to 1 when the plug is fully open.
      'Cv,max = full open orifice loss value

      LocalPercent = 0.0#
      LocalCv = 0.0#
      ' The 0 percent point is set to Cv 0; the formula would give full-open / tau there instead
      ' of 0.
      LocalPctOpen.AddXYData(LocalPercent, LocalCv, 1, -3, False)
      LocalPercent = LocalPercent + UserPercentIncrement
      Do While LocalPercent < 100

        LocalKappa = CSng(LocalPercent / 100)
        LocalAlpha = CSng(Math.Log(LocalRangeability) * LocalKappa)
        ' This equals full-open × tau^(percent/100 − 1). With tau 50 and full-open 10, 50 percent
        ' gives 10 / √50 ≈ 1.414.
        LocalCv = CSng(Math.Exp(LocalAlpha) / LocalRangeability * UserFullOpenLoss)
        LocalPctOpen.AddXYData(LocalPercent, LocalCv, 1, -3, False)
        LocalPercent = LocalPercent + UserPercentIncrement

      Loop

      'Last data point at full duration
      LocalPercent = 100
      ' H = 1 gives e^(ln tau)/tau = 1, so the last point is the full-open value apart from Single
      ' rounding.
      LocalKappa = 1
      LocalAlpha = CSng(Math.Log(LocalRangeability) * LocalKappa)
      LocalCv = CSng(Math.Exp(LocalAlpha) / LocalRangeability * UserFullOpenLoss)
      LocalPctOpen.AddXYData(LocalPercent, LocalCv, 1, -3, False)
    End If
    'Updating the imported percent open grid with calculated "Cv" 
    If LocalPctOpen.NumDataPoints > GRD_CvVsOpenPercent.Rows - 1 Then
      ' The grid is grown when the generated table is longer than the grid; a step of 1 gives 101
      ' points.
      ResetMaxGridRowsOnDataLoad(GRD_CvVsOpenPercent, LocalPctOpen.NumDataPoints, 1, False)
    End If
    'Update the Grid
    With LocalPctOpen
      For Me.n = 1 To .NumDataPoints
        GRD_CvVsOpenPercent.TextMatrix(Me.n, 1) = FormatStandard(CSng(ToSTR(.XValue(Me.n))))
        If .YValue(Me.n, 1) > GetSpecialOutputFlags() Then
          GRD_CvVsOpenPercent.TextMatrix(Me.n, 2) = FormatStandard(CSng(ToSTR(.YValue(Me.n, 1))))
        Else
          GRD_CvVsOpenPercent.TextMatrix(Me.n, 2) = ""
        End If
      Next Me.n
    End With

    ' Create can follow once the time fields also have text, and Transfer is enabled now that a
    ' table exists.
    If Me.TXT_FullOpenLoss.Text.Length > 0 And Me.TXT_TransientDuration.Text.Length > 0 And Me.TXT_TimeIncrement.Text.Length > 0 Then
      Me.BTN_CreateCvVsTime.Enabled = True
    Else
      Me.BTN_CreateCvVsTime.Enabled = False
    End If
    Me.BTN_Transfer.Enabled = True
  End Sub

  ''' <summary>
  ''' Explains the rangeability input shown for the equal-percentage option.
  ''' </summary>
  Private Sub BTN_RangeabilityInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_RangeabilityInfo.Click
    Dim Msg As String
    Msg = "Valve Rangeability is the ratio of the maximum to minimum cotrollable flowrate."
    Msg = Msg & " It is typically 50 for a globe type control valve."
    ShowMessage(Msg, , MsgBoxStyle.Information, Me)

  End Sub

  ''' <summary>
  ''' Shows the same equal-percentage formula that BTN_FillTable_Click uses.
  ''' </summary>
  Private Sub BTN_EqualPercentageInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_EqualPercentageInfo.Click
    Dim Msg As String
    Msg = "Equal Percentage valves have a valve plug shaped so that each increment in valve "
    Msg = Msg & "percent open (lift) increases the flowrate by a certain percentage of the previous flow."
    Msg = Msg & vbCrLf & vbCrLf
    Msg = Msg & "The relationship between valve lift and orifice size is not linear but logarithmic."
    Msg = Msg & vbCrLf & "It is expressed mathematically as follows:"
    Msg = Msg & vbCrLf
    Msg = Msg & vbCrLf & "Cv = e^x/tau * Cv,max"
    Msg = Msg & vbCrLf
    Msg = Msg & vbCrLf & "Where:"
    Msg = Msg & vbCrLf & "x = ln(tau)*H"
    Msg = Msg & vbCrLf & "tau = valve rangeability"
    Msg = Msg & vbCrLf & "      (ratio of the maximum to minimum controllable flowrate)"
    Msg = Msg & vbCrLf & "H = valve percent open, or lift (0 = closed, 1 = fully open)"
    Msg = Msg & vbCrLf & "Cv,max = full open valve loss value"
    ShowMessage(Msg, , MsgBoxStyle.Information, Me)

  End Sub

  ''' <summary>
  ''' Same Fill Table check as the other KeyUp handlers, run after a change to the rangeability
  ''' field.
  ''' </summary>
  Private Sub TXT_ValveRangeability_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TXT_ValveRangeability.KeyUp
    If Me.OPT_Type_Linear.Checked Then
      If Me.TXT_FullOpenLoss.Text.Length > 0 And Me.TXT_User_Increment.Text.Length > 0 Then
        Me.BTN_FillTable.Enabled = True
      Else
        Me.BTN_FillTable.Enabled = False
      End If
    ElseIf Me.OPT_Type_EqualPercentage.Checked Then
      If Me.TXT_FullOpenLoss.Text.Length > 0 And Me.TXT_User_Increment.Text.Length > 0 And Me.TXT_ValveRangeability.Text.Length > 0 Then
        Me.BTN_FillTable.Enabled = True
      Else
        Me.BTN_FillTable.Enabled = False
      End If

    End If
  End Sub

  ''' <summary>
  ''' A rangeability of zero or less is rejected; a positive value is still needed for the logarithm
  ''' in the equal-percentage fill.
  ''' </summary>
  Private Sub TXT_ValveRangeability_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_ValveRangeability.Leave
    If Me.TXT_ValveRangeability.Text <> "" Then
      If Not IsNumeric(Me.TXT_ValveRangeability.Text) Then
        Dim ErrMsg As String
        ErrMsg = "Only real numbers are allowed."
        ErrMsg = ErrMsg & vbCrLf & "Please enter a numeric value."
        ShowMessage(ErrMsg, , , Me)

        Me.TXT_ValveRangeability.Text = ""
        Me.TXT_ValveRangeability.Focus()
        Exit Sub
      End If
      If CSingle(Me.TXT_ValveRangeability.Text) <= 0 Then
        Dim ErrMsg As String
        ErrMsg = "Only positive numbers are allowed."
        ErrMsg = ErrMsg & vbCrLf & "Please enter a value greater than zero."
        ShowMessage(ErrMsg, , , Me)

        Me.TXT_ValveRangeability.Text = ""
        Me.TXT_ValveRangeability.Focus()
        Exit Sub

      End If

    End If
  End Sub
  ''' <summary>
  ''' Loads the predefined profiles into the module list, then lists each one in the combo by name
  ''' with its profile value as an Integer.
  ''' </summary>
  Public Sub PredefinedCVVsOpenPctValuesLoad()

    ' The module qualifier is required, because an unqualified call inside this class would bind
    ' to this same method and call itself again.
    Junction_Mod.PredefinedCVVsOpenPctValuesLoad()
    Me.cmb_PreDefinedValues.BindStart()
    For Each PreDefProf As OpenPctProfilesValues In PreDefinedCVVsOpenPctValuesList.Values
      ' Items are added between BindStart and BindEnd, one for each entry in
      ' PreDefinedCVVsOpenPctValuesList.
      Me.cmb_PreDefinedValues.RENVEVIAListAdd(PreDefProf.Name, CInt(PreDefProf.OpenPctProfile))
    Next
    Me.cmb_PreDefinedValues.BindEnd()


  End Sub

  ''' <summary>
  ''' Layout for predefined profiles: the full-open field is placed just above the combo, and the
  ''' combo stays disabled until a numeric full-open value is typed.
  ''' </summary>
  Private Sub OPT_TypePreDefined_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Type_PreDefined.CheckedChanged
    If Me.OPT_Type_PreDefined.Checked Then
      Me.FRM_OpenPercentType.SuspendLayout()
      Me.LBL_User_Increment.Visible = False
      Me.TXT_User_Increment.Visible = False
      Me.LBL_FullOpenLoss.Visible = True
      Me.TXT_FullOpenLoss.Visible = True
      ' Both controls are placed relative to the combo and the frame, so they follow the combo if
      ' the designer moves it.
      Me.LBL_FullOpenLoss.Top = Me.cmb_PreDefinedValues.Top - Me.LBL_FullOpenLoss.Height + Me.FRM_OpenPercentType.Top - 9
      Me.LBL_FullOpenLoss.Left = Me.cmb_PreDefinedValues.Left + Me.FRM_OpenPercentType.Left
      Me.TXT_FullOpenLoss.Top = Me.cmb_PreDefinedValues.Top - Me.TXT_FullOpenLoss.Height + Me.FRM_OpenPercentType.Top - 6
      Me.TXT_FullOpenLoss.Left = Me.LBL_FullOpenLoss.Left + Me.LBL_FullOpenLoss.Width + 6
      Me.LBL_ValveRangeability.Visible = False
      Me.TXT_ValveRangeability.Visible = False
      Me.BTN_FillTable.Visible = False
      Me.LBL_TransferredInfo.Visible = False
      Me.BTN_RangeabilityInfo.Visible = False
      Me.BTN_EqualPercentageInfo.Visible = False
      Me.LBL_UserDefinedInfo.Visible = False
      Me.cmb_PreDefinedValues.Visible = True
      ' The first profile is selected and the combo then disabled, so a later KeyUp that enables
      ' it starts from that profile.
      Me.cmb_PreDefinedValues.SelectedIndex = 0
      Me.cmb_PreDefinedValues.Enabled = False
      Me.TXT_FullOpenLoss.BackColor = System.Drawing.SystemColors.Window
      TXT_FullOpenLoss.Text = ""
      TXT_User_Increment.Text = ""
      ClearCvVsOpenPctGrid()
      Me.GRD_CvVsOpenPercent.Focus()
      GRD_CvVsOpenPercent.Col = 1
      GRD_CvVsOpenPercent.Row = 1
      Me.FRM_OpenPercentType.ResumeLayout()
    End If
  End Sub

  ''' <summary>
  ''' Only an enabled combo rebuilds the table, which means the full-open field held a numeric value
  ''' when the combo was enabled.
  ''' </summary>
  Private Sub cmb_PreDefinedValues_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_PreDefinedValues.SelectedIndexChanged
    If Me.cmb_PreDefinedValues.Enabled Then
      GRD_CvVsOpenPercent.Clear()
      SetCvVsOpenPercentGridHeaders()
      Dim OpenPctProfVals As OpenPctProfilesValues = PreDefinedCVVsOpenPctValuesList(CType(Me.cmb_PreDefinedValues.RENVEVIAListSelectedValue, OpenPctProfileEnum))

      ' The profile is scaled by the typed full-open value; the CSingle conversion needs numeric
      ' text.
      Me.FullOpenCv = CSingle(Me.TXT_FullOpenLoss.Text)
      Dim NumPoints As Integer = 99
      For I As Integer = 0 To NumPoints
        ' 100 samples from I = 0 to 99 spread 0 to 100 percent evenly: I = 1 gives about 1.0101
        ' and I = 99 gives 100. Rows 1 to 100 are written.
        Dim CurrentOpenPct As Single = CSng(I / NumPoints * 100)

        Dim CurrentCv As Single = CSng(GetPreDefinedCvFromPercent(OpenPctProfVals.OpenPctProfile, CurrentOpenPct, Me.FullOpenCv, 0))
        GRD_CvVsOpenPercent.TextMatrix(I + 1, 1) = FormatStandard(CSng(ToSTR(CurrentOpenPct)))
        GRD_CvVsOpenPercent.TextMatrix(I + 1, 2) = FormatStandard(CSng(ToSTR(CurrentCv)))
 
      Next
      ' LocalPctOpen is rebuilt from the formatted grid text, so it holds the values as displayed
      ' rather than the unrounded results.
      LocalPctOpen.ClearAllXYData()
      LocalPctOpen.ResetNumYGroups(1)
      With Me.GRD_CvVsOpenPercent
        For Me.nRow = 1 To .Rows - 1
          If IsNumeric(.TextMatrix(Me.nRow, 1)) Then
            If IsNumeric(.TextMatrix(Me.nRow, 2)) Then
              LocalPctOpen.AddXYData(CSingle(.TextMatrix(Me.nRow, 1)), CSingle(.TextMatrix(Me.nRow, 2)), 1, 0, False)
            End If
          End If
        Next Me.nRow
      End With
    End If
  End Sub

  ''' <summary>
  ''' Ctrl+V during a cell edit moves focus to the edit button to end the edit, then pastes through
  ''' the same routine as the menu's Paste.
  ''' </summary>
  Private Sub GRD_CvVsOpenPercent_KeyDownEdit(sender As Object, e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_CvVsOpenPercent.KeyDownEdit
    If e.Modifiers = Keys.Control And e.KeyCode = Keys.V Then
      Me.BTN_EditPctOpenGrid.Focus()
      SpecWindowPasteMultipliers(GRD_CvVsOpenPercent, False)
    End If
  End Sub
  ''' <summary>
  ''' Each wheel notch moves the view 5 rows, up while TopRow is at least 1 and down while BottomRow
  ''' is below Rows.
  ''' </summary>
  Private Sub GRD_CvVsOpenPercent_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_CvVsOpenPercent.MouseWheel
    With GRD_CvVsOpenPercent
      If e.Delta > 0 And GRD_CvVsOpenPercent.TopRow >= 1 Then
        GRD_CvVsOpenPercent.TopRow -= 5
      ElseIf e.Delta < 0 And .BottomRow < GRD_CvVsOpenPercent.Rows Then
        GRD_CvVsOpenPercent.TopRow += 5
      End If
      Return
    End With
  End Sub
  Private Sub GRD_CvVsTime_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_CvVsTime.MouseWheel
    With GRD_CvVsTime
      If e.Delta > 0 And GRD_CvVsTime.TopRow >= 1 Then
        GRD_CvVsTime.TopRow -= 5
      ElseIf e.Delta < 0 And .BottomRow < GRD_CvVsTime.Rows Then
        GRD_CvVsTime.TopRow += 5
      End If
      Return
    End With
  End Sub

  ''' <summary>
  ''' Turns a click on the dropdown part into a normal Click on the same button, which opens the
  ''' grid menu.
  ''' </summary>
  Private Sub BTN_EditCVTimeGrid_DropdownRectangleClicked(o As Object, e As EventArgs) Handles BTN_EditCVTimeGrid.DropdownRectangleClicked
    Me.BTN_EditCVTimeGrid.PerformClick()
  End Sub

  ''' <summary>
  ''' Same for the open-percent button; its Click handler is also attached to this event directly.
  ''' </summary>
  Private Sub BTN_EditPctOpenGrid_DropdownRectangleClicked(o As Object, e As EventArgs) Handles BTN_EditPctOpenGrid.DropdownRectangleClicked
    Me.BTN_EditPctOpenGrid.PerformClick()

  End Sub

End Class
