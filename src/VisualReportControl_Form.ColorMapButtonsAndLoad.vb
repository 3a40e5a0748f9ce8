Option Compare Text

Imports System.Windows
Imports System.Windows.Forms
Imports EGIS.ShapeFileLib
Imports ARROW.ComponentDevProperties
Imports C1.Win.C1FlexGrid
Imports System.IO
Imports CodeBase.Common_Mod
Imports DevExpress.Utils

Partial Friend Class VisualReportControl_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Row 0 is the header and only column 3 holds colours. The colour dialog reopens until the
    ''' colour is unique or unchanged; Cancel leaves the row as it was.
    ''' </summary>
    Private Sub GRD_ColorMap_CellButtonClick(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_ColorMap.CellButtonClick

        Dim NewCondition As Boolean
        Dim ColorDiag As System.Windows.Forms.ColorDialog
        Dim DialogResult As DialogResult

        'Get dialog box
        ColorDiag = New System.Windows.Forms.ColorDialog

        With GRD_ColorMap
            'Check if clicked button is for the actual Grid
            If .Row = 0 Then Exit Sub

            ActiveMap = e.Row ' this is used to check in the colormap exist (duplicate)

            ' Only columns that allow to change color.
            If .Col = 3 Then

            Else
                Exit Sub
            End If

            'Get actual color for color dialog
            Do
                ColorDiag.Color = .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, .Row, e.Col)
                ColorDiag.FullOpen = True

                'Get color from color dialog
                DialogResult = ColorDiag.ShowDialog
                If DialogResult = System.Windows.Forms.DialogResult.Cancel Then Exit Sub

                ActiveColor = System.Drawing.ColorTranslator.ToOle(ColorDiag.Color)

                ' Picking the colour the row already has ends the loop here. Without this exit,
                ' ColorIsDuplicate would find the row's own entry in ColorMapColor and refuse the
                ' unchanged colour forever.
                If .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, .Row, e.Col) = ColorDiag.Color Then
                    'DO NOT DELETE THE LINE JUST ABOVE BECAUSE WHEN THE FIRST CELL VALUE IS ONLY DEFINED THEN YOU CAN COMPARE
                    'THE THING IS THAT IF THE ROUTINE FIND THAT THE SECOND CELL HAVE NO COLOR THEN THINK THAT IS THE SAME AND NO
                    'MORE OPPORTUNITY TO RECHECK IT

                    'we exit the color selection here
                    Exit Do
                End If

            Loop Until (Not ColorIsDuplicate())

            ' The OLE value is stored and converted back for the cell so the grid and
            ' ColorMapColor hold the same colour.
            ColorMapColor(e.Row) = System.Drawing.ColorTranslator.ToOle(ColorDiag.Color)
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, e.Row, 3) = System.Drawing.ColorTranslator.FromOle(ColorMapColor(e.Row))

        End With

    End Sub


    ''' <summary>
    ''' The text is converted implicitly, so non-numeric text throws. At least two conditions are
    ''' needed because the colour step divides by the count minus one.
    ''' </summary>
    Private Sub ButtonGenerateColorMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonGenerateColorMap.Click
        'choose Color Map numbers of conditions
        Dim NumberConditions As Integer

        'check minimum and rest conditions
        NumberConditions = ComboBoxNumberofConditions.Text
        If NumberConditions < 2 Then
            ShowMessage("You cannot have fewer than two conditions.", MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
        ElseIf NumberConditions > 160 Then
            ShowMessage("You cannot have more than 160 conditions.", MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
        Else
            AutoColorMapRoutine()
        End If
    End Sub


    ''' <summary>
    ''' Clears GRD_ColorMap and the stored conditions, then builds one condition per requested step.
    ''' </summary>
    Private Sub AutoColorMapRoutine()
        Dim AutoValue As Single 'variable for sending calculate value
        Dim AutoOperator As Integer = 0 'variable for sending default operator depending of user input

        Dim MapIndex As Integer

        Dim NextColor As AFTHSLColor = Nothing
        Dim RowIndex As Integer
        Dim Result As System.Windows.Forms.DialogResult


        'set check value not selected
        CHK_DB.CheckState = System.Windows.Forms.CheckState.Unchecked
        ' Every generated condition uses the greater-than operator.
        AutoOperator = COND_GT

        'clean up if rows > 1
        If GRD_ColorMap.Rows > 1 Then
            NumMaps = 0
            ' Rows are removed from the bottom up so each removal does not shift the rows still to
            ' be removed; row 0 is the header and stays.
            For RowIndex = GRD_ColorMap.Rows - 1 To 1 Step -1
                GRD_ColorMap.RemoveItem(RowIndex)
            Next
        End If

        'get number of condition to generate colormap
        Dim NumberStep As Single = CInt(ComboBoxNumberofConditions.Text)
        'define color
        Dim AutoDefineColorMapStep As Single = 160 / (NumberStep - 1)

        'draw
        Dim ListOfDataValues As Single()
        ListOfDataValues = Nothing
        ListOfDataValues = DetermineDataValues(NumberStep)


        ' With 5 conditions the step is 160 / 4 = 40. Each colour is derived from the previous
        ' one, starting from Nothing, and data values are taken from the end of the array
        ' backwards.
        For i As Integer = 0 To NumberStep - 1

            'determine color
            NextColor = DetermineAutoColors(AutoDefineColorMapStep, NextColor)
            ' ActiveColor must be set before AddConditionToArrays, which stores it as this
            ' condition's colour.
            ActiveColor = System.Drawing.ColorTranslator.ToOle(NextColor)

            'get value
            AutoValue = ListOfDataValues(ListOfDataValues.Length - 1 - i)
            'add color map values
            MapIndex = AddConditionToArrays(AutoValue, AutoOperator)
            'add color map index to the grid
            AddColorMapToGrid(MapIndex, MapIndex)
        Next

    End Sub

    ''' <summary>
    ''' A negative ActiveColor means no colour has been picked yet and counts as a duplicate so
    ''' callers stop. Every stored condition is compared, including one being recoloured.
    ''' </summary>
    Private Function ColorIsDuplicate() As Boolean

        Dim SMsg As String
        Dim Result As System.Windows.Forms.DialogResult
        Dim MapIndex As Integer

        If ActiveColor < 0 Then
            SMsg = "No color selected yet. Please click Set Color..."
            Result = ShowMessage(SMsg, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            Return True
        End If

        For MapIndex = 1 To NumMaps
            If ActiveColor = ColorMapColor(MapIndex) Then
                'duplicate color
                SMsg = "The color selected has already been added.  Please select a different color."
                Result = ShowMessage(SMsg, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                Return (True)
            End If
        Next MapIndex

        Return False

    End Function

    ''' <summary>
    ''' A value is a duplicate only together with the same operator; the same value with another
    ''' operator is allowed. Values are compared exactly as Single.
    ''' </summary>
    Private Function ValueIsDuplicate(ByVal NewValue As Single, ByVal NewOper As Integer) As Boolean
        Dim SMsg As String
        Dim Result As System.Windows.Forms.DialogResult
        Dim MapIndex As Integer

        For MapIndex = 1 To NumMaps
            If NewValue = ColorMapValue(MapIndex) Then
                If NewOper = ColorMapOperator(MapIndex) Then
                    SMsg = "The value entered has already been added.  Please enter a different value."
                    Result = ShowMessage(SMsg, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                    Return (True)
                End If
            End If
        Next MapIndex

        Return (False)

    End Function


    ''' <summary>
    ''' Inserts into the 1-based ColorMapValue, ColorMapOperator and ColorMapColor arrays (index 0
    ''' unused) so they stay sorted by value descending, and by operator descending among equal
    ''' values. A new entry goes after existing ones with the same value and an equal or higher
    ''' operator. Example: values 10, 5 plus new 7 gives NumMaps 3, 5 moves to slot 3, 7 lands in
    ''' slot 2, and 2 is returned.
    ''' </summary>
    Private Function AddConditionToArrays(ByVal NewValue As Single, ByVal NewOper As Integer, Optional ByVal StoreCondition As Boolean = True) As Integer
        'StoreCondition - bool - if true, also store the values in the color map arrays
        '                        if false, only determine the proper map index

        Dim MapIndex As Integer
        Dim NewIndex As Integer

        NumMaps = NumMaps + 1
        ReDim Preserve ColorMapValue(NumMaps)
        ReDim Preserve ColorMapOperator(NumMaps)
        ReDim Preserve ColorMapColor(NumMaps)

        NewIndex = 1
        For MapIndex = NumMaps - 1 To 1 Step -1
            If NewValue > ColorMapValue(MapIndex) Then
                'move condition down
                ColorMapValue(MapIndex + 1) = ColorMapValue(MapIndex)
                ColorMapOperator(MapIndex + 1) = ColorMapOperator(MapIndex)
                ColorMapColor(MapIndex + 1) = ColorMapColor(MapIndex)
            ElseIf NewValue = ColorMapValue(MapIndex) Then
                'determine order based on operator
                If NewOper > ColorMapOperator(MapIndex) Then
                    'move condition down
                    ColorMapValue(MapIndex + 1) = ColorMapValue(MapIndex)
                    ColorMapOperator(MapIndex + 1) = ColorMapOperator(MapIndex)
                    ColorMapColor(MapIndex + 1) = ColorMapColor(MapIndex)
                Else
                    'place new entry here
                    NewIndex = MapIndex + 1
                    Exit For
                End If
            Else
                'place new entry here
                NewIndex = MapIndex + 1
                Exit For
            End If
        Next MapIndex

        ' NumMaps is incremented and entries are shifted whether or not StoreCondition is set; the
        ' flag only decides whether the slot at NewIndex is written.
        If StoreCondition = True Then
            'place new entry here
            ColorMapValue(NewIndex) = NewValue
            ColorMapOperator(NewIndex) = NewOper

            ' The colour comes from ActiveColor, so every caller sets ActiveColor before calling.
            ColorMapColor(NewIndex) = ActiveColor
        End If

        Return (NewIndex)

    End Function

    ''' <summary>
    ''' If no operator option is checked, NewOper keeps its default of 0.
    ''' </summary>
    Private Sub BTN_AddColor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_AddColor.Click
        'Add Color to Color Map

        Dim MapIndex As Integer
        Dim NewValue As Single
        Dim NewOper As Integer
        Dim Result As System.Windows.Forms.DialogResult
        Dim SMsg As String

        'set check value not selected
        CHK_DB.CheckState = System.Windows.Forms.CheckState.Unchecked

        'READ NEW CONDITION FROM FORM
        If OPT_Operation_LessThan.Checked = True Then
            NewOper = COND_LT
        End If

        If OPT_Operation_LessThanEqualTo.Checked = True Then
            NewOper = COND_LE
        End If

        If OPT_Operation_Equal.Checked = True Then
            NewOper = COND_E
        End If

        If OPT_Operation_GreaterThanEqualTo.Checked = True Then
            NewOper = COND_GE
        End If

        If OPT_Operation_GreaterThan.Checked = True Then
            NewOper = COND_GT
        End If

        'get numbers from text box
        newValue = CommonNumbers.CSingle(TXT_Value.Text, False, False)

        ' VB Or evaluates both sides, so both the colour and value checks run and both messages
        ' can appear.
        If ColorIsDuplicate() = True Or ValueIsDuplicate(newValue, newOper) = True Then Exit Sub

        MapIndex = AddConditionToArrays(newValue, newOper)

        AddColorMapToGrid(MapIndex, MapIndex)
    End Sub

    ''' <summary>
    ''' SaveVisualOutput is the snapshot taken when the form loaded, so every change made in this
    ''' dialog is discarded.
    ''' </summary>
    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
        'restore previous visual preferences
        VisualOutput.CopyMeFrom(SaveVisualOutput)

        FORMVisual.ContentExists = True
        Me.Close()

    End Sub

    ''' <summary>
    ''' Pipe and junction labels use -999999, and the title and legend use -1, as the request for
    ''' automatic placement. The reset ends with BTN_Show_Click, which redraws the diagram and also
    ''' closes this dialog.
    ''' </summary>
    Private Sub BTN_DefaultLocation_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_DefaultLocation.Click
        'Reset Text Box labels to be autoplaced

        Dim Result As System.Windows.Forms.DialogResult
        Dim PipeRow As Integer
        Dim PipeIndex As Integer
        Dim JctRow As Integer
        Dim JctIndex As Integer
        Dim Msg As New System.Text.StringBuilder

        Msg.Append("All current text locations will be reset to ").Append(AFTAppName).AppendLine(" default values.").AppendLine("Do you want to continue?")
        Result = ShowMessage(Msg, MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing)

        If Result = Windows.Forms.DialogResult.Yes Then
            'user wants to reset text location
            'set check value not selected

            CHK_DB.CheckState = System.Windows.Forms.CheckState.Unchecked

            For PipeRow = 2 To GRD_DisplayPipes.Rows - 1
                ' Rowdata holds the index into PipeObj, not the grid row; the junction loop below
                ' works the same way with JctObj.
                PipeIndex = CType(GRD_DisplayPipes.Rowdata(PipeRow), Integer)
                PipeObj(PipeIndex).VRLabelX = -999999
                PipeObj(PipeIndex).VRLabelY = -999999
            Next PipeRow

            For JctRow = 2 To GRD_DisplayJunctions.Rows - 1
                JctIndex = CType(GRD_DisplayJunctions.Rowdata(JctRow), Integer)
                JctObj(JctIndex).VRLabelX = -999999
                JctObj(JctIndex).VRLabelY = -999999
            Next JctRow

            'reset all other label locations
            VisualOutput.VRTitleX = -1
            VisualOutput.VRTitleY = -1
            VisualOutput.VRLegendX = -1
            VisualOutput.VRLegendY = -1

            'recreate the VR
            BTN_Show_Click(Nothing, Nothing)

        End If

    End Sub

    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click

    End Sub

    Private Sub BTN_SameAsParent_Click(ByVal Sender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SameAsParent.Click

        cmParams.Show(Sender, 0, CType(Sender, System.Windows.Forms.Button).Height)

    End Sub


    Private Sub BTN_SaveOptions_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SaveOptions.Click
        Dim Result As DialogResult
        Dim VisualPrefInfo As VisualPrefInfo
        Dim Msg As System.Text.StringBuilder

        'Set Default File Name/Path to Save
        Result = DisplaySaveFileDialog("Save Options As",
                                       "AFT Arrow Visual (*.avs)|*.avs",
                                       ".avs",
                                       "*.avs", Me, Nothing, True)

        If Result = DialogResult.Cancel Then Exit Sub

        ' Err is the VB error object; a nonzero number here is reported through CMDialogErrorCheck
        ' and nothing is written.
        If Err.Number <> 0 Then
            Msg = New System.Text.StringBuilder
            Msg.AppendLine("The following error occurred while saving to file:").AppendLine()
            Msg.Append(" "c, 6).AppendLine(CMDialogErrorCheck(Err.Number))
            ShowMessage(Msg, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing)
        Else
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' Form settings are written into VisualOutput only for saving; this snapshot is copied
            ' back afterwards so saving leaves the live settings as they were.
            VisualPrefInfo.CopyMeFrom(VisualOutput)


            'Transfer options from form (location, sizes, etc.) to visual object
            TransferVisOpt(True)

            'Transfer SelectedParameters to VisualPreferences object 
            TransferSelectedParametersToVisualPreferencesObject()

            'Transfer Color Map
            TransferColorMap()

            ' False overwrites any existing file. Encoding.Default is the system ANSI code page,
            ' so the file is not written as UTF-8.
            Dim OutStream As New StreamWriter(FORMMDI.CMDialogSave.FileName, False, System.Text.Encoding.Default)
            OutStream.WriteLine(AFTAppNameVer & " Visual Preferences")
            OutStream.WriteLine(DatabaseObj(1).GetDBSectionHeader(10, False))
            SaveVisualPref(OutStream)
            OutStream.Close()

            VisualOutput.CopyMeFrom(VisualPrefInfo)
            Cursor.Current = System.Windows.Forms.Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Serves both selection buttons: a button name containing "PIPE" selects the pipe grid,
    ''' anything else the junction grid. Checked rows are passed to the dialog first; only OK
    ''' replaces the grid checks, and CheckGrdChecks runs either way.
    ''' </summary>
    Private Sub BTN_SelectSpecial_Click(ByVal Sender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSelectSpcJcts.Click, btnSelectSpcPipes.Click
        Dim GRD_Display As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Dim LST_Show As RENVEVIACheckedListBox
        Dim Row As Integer
        Dim SelSpec As SelectSpecial_Form
        Dim IsPipeGrid As Boolean


        SelSpec = New SelectSpecial_Form(False)

        If CType(Sender, System.Windows.Forms.Button).Name.ToUpper.Contains("PIPE") Then
            GRD_Display = GRD_DisplayPipes
            LST_Show = SelSpec.LST_ShowPipes
            SelSpec.AllowOnlyObjType = SelectSpecial_Form.AllowObjType.AllowOnlyPipes
            IsPipeGrid = True
        Else
            GRD_Display = GRD_DisplayJunctions
            LST_Show = SelSpec.LST_ShowJcts
            SelSpec.AllowOnlyObjType = SelectSpecial_Form.AllowObjType.AllowOnlyJunctions
            IsPipeGrid = False
        End If

        'add checked pipes (junctions) to the list for reloading
        Cursor.Current = Cursors.WaitCursor
        For Row = 2 To GRD_Display.Rows - 1
            If GRD_Display.GetCellCheck(Row, 0) = CheckEnum.Checked Then
                LST_Show.RENVEVIAListSetCheckedItem(GRD_Display.Rowdata(Row))
            End If
        Next Row
        Cursor.Current = Cursors.Default

        If SelSpec.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            'Clear checks from display listbox (pipe listbox or junction listbox)
            RefreshCheckBox = False 'flag for default enable button routine

            For Row = 2 To GRD_Display.Rows - 1
                GRD_Display.SetCellCheck(Row, 0, CheckEnum.Unchecked)
            Next Row

            'Go through each item checked in the special selection list box.  If there is a match in the 
            ' grid, check it.

            For Each CheckedItem As AFTListItem In LST_Show.CheckedItems
                For Row = 1 To GRD_Display.Rows - 1
                    If CheckedItem.Value = GRD_Display.Rowdata(Row) Then
                        'if a match, make sure it is checked
                        GRD_Display.SetCellCheck(Row, 0, CheckEnum.Checked)
                        ' Stops at the first row with this value, so each checked item checks at
                        ' most one row.
                        Exit For
                    End If
                Next Row
            Next CheckedItem
        End If

        CheckGrdChecks(GRD_Display)

    End Sub

    Private Sub BTN_SetColors_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SetColors.Click
        Dim ColorDlg As System.Windows.Forms.ColorDialog

        Dim Result As Windows.Forms.DialogResult

        ColorDlg = New System.Windows.Forms.ColorDialog
        ColorDlg.Color = SHP_ColorForMap.BackColor
        ColorDlg.FullOpen = True
        Result = ColorDlg.ShowDialog(Me)

        If Result = System.Windows.Forms.DialogResult.Cancel Then Exit Sub

        SHP_ColorForMap.BackColor = ColorDlg.Color

        ' The picked colour becomes ActiveColor for the next Add; Cancel leaves ActiveColor
        ' unchanged.
        ActiveColor = System.Drawing.ColorTranslator.ToOle(ColorDlg.Color)

        ColorDlg = Nothing

    End Sub

    ''' <summary>
    ''' Copies form options, selected parameters and the colour map into VisualOutput before
    ''' DisplayVisualReport reads them, then shows the diagram and closes this dialog. Steady runs
    ''' draw with index -1; other runs update the time labels first and draw from index 0.
    ''' </summary>
    Private Sub BTN_Show_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Show.Click
        '*****************************************************************************************
        'Displays visual Diagram and hides the display options form.
        '
        'Called from:   BTN_Show; BTN_DefaultLocation
        '
        '*****************************************************************************************

        If EXE_Mode = True Then
            ' In EXE_Mode every failing step below is skipped rather than raised, and the form
            ' still closes at the end.
            On Error Resume Next
        End If

        Cursor.Current = Cursors.WaitCursor

        'Transfer options from form (location, sizes, etc.) to visual object
        TransferVisOpt(True)

        'Transfer SelectedParameters to VisualPreferences object 
        TransferSelectedParametersToVisualPreferencesObject()


        'Transfer color map
        TransferColorMap()

        'Display visual report
        VisualOutput.CurrentVRImage = CType(InOutType, Integer)

        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
            DisplayVisualReport(True, -1, True)
        Else
            UpdateTimeIndex()
            Call UpdateTimeLabelTooltip(5)
            Call UpdateTimeFormatting()
            Call UpdateTimeLabelSize(5)
            DisplayVisualReport(True, 0, True)
        End If

        FORMVisual.DiagramVR.Visible = True
        PrimaryWindowTools.ChangeMenus(CType(FORMMDI.PrimaryWindowActive, Integer))

        Cursor.Current = Cursors.Default
        Me.Close()
    End Sub

    Private Sub BTN_WorkSpcJct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_WorkSpcJct.Click

        SetJctGrid(-1)

    End Sub


    Private Sub BTN_WorkSpcPipe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_WorkSpcPipe.Click

        SetPipeGrid(-1)

    End Sub

    Private Sub CHK_Absolute_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_Absolute.CheckStateChanged
        'reset check value not selected
        CHK_DB.CheckState = System.Windows.Forms.CheckState.Unchecked

    End Sub

    ''' <summary>
    ''' Any change of CHK_DB marks the flag, including the programmatic unchecks done by the edit
    ''' handlers in this form.
    ''' </summary>
    Private Sub CHK_DB_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_DB.CheckStateChanged
        ResetDBFlag = True


    End Sub

    ''' <summary>
    ''' Walks selected items from the end, splits each name around spaces and joins the parts with
    ''' "." while layout is suspended. Each name needs enough spaces, as IndexOf returns -1
    ''' otherwise and Substring then throws.
    ''' </summary>
    Private Sub ClearValueAtTab(ByRef LocalTabStop As Integer, ByRef ShowList As RENVEVIAListBox)
        Dim StrPart1 As String
        Dim StrPart2 As String
        Dim Strout As String
        Dim Pos As Integer
        Dim Index As Integer
        Dim SelectCount As Integer

        ' Release 8.00 This "zero out" is too slow for a Long list box, so turn off the display when
        ' updating or modifying a lot of items in an owner drawn AFT listbox.  Experiencing the delay threshold,
        ' so there was a noticeable non-responsiveness issue when the user selected an option.
        ShowList.SuspendLayout()

        For index = ShowList.RENVEVIAList.Count - 1 To 0 Step -1

            If (ShowList.GetSelected(index) = True) Then
                'we have a selected index
                'clon original string
                Strout = ShowList.RENVEVIAList(index).Name

                'get to position calculate total simbols for spaces in one Part
                Pos = 0
                For SelectCount = 1 To LocalTabStop - 1
                    Pos = Strout.IndexOf(" ", If(SelectCount = 1, 0, Pos + 1))
                Next

                'separte string one for position
                If LocalTabStop > 0 Then
                    StrPart1 = Strout.Substring(0, Pos)
                Else
                    StrPart1 = ""
                End If

                'get rid of string 2 before room
                Pos = Strout.IndexOf(" ", Pos + 1)
                StrPart2 = Strout.Substring(Pos + 1)

                ShowList.RENVEVIAListChangeNameText(index, StrPart1 & "." & StrPart2)
                ShowList.SetSelected(index, True)
            End If
        Next index
        ShowList.ResumeLayout()
    End Sub

    Private Sub CMB_Parameter_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_Parameter.SelectedIndexChanged
        'Parameter selection changed.  If it is a parameter with units, then show Units combobox

        Dim Param As Integer
        Dim ColorMapUnits As String
        Dim OutParam As OutputParameter

        If CMB_Parameter.SelectedIndex < 0 Then Exit Sub

        Param = CMB_Parameter.RENVEVIAListSelectedValue

        If InOutType <= 1 Then
            OutParam = PipeOutputParams(Param)
        ElseIf InOutType <= 2 Then
            ' Transient parameters are looked up by absolute value, so a negative list value
            ' selects the same entry as its positive counterpart.
            Param = System.Math.Abs(Param)
            OutParam = PipeTransOutputParams(Param)
        End If

        If OutParam.UsesUnits = True Then
            ' Saved units are reused only when the parameter is the one the colour map was saved
            ' with; otherwise "None" is passed to the units loader.
            If Param = VisualOutput.VRColorMapParam(InOutType) Then
                ColorMapUnits = VisualOutput.VRColorMapUnits(InOutType)
            Else
                ColorMapUnits = "None"
            End If

            CMB_Units.Enabled = True

            If InOutType <= 1 Then
                LoadPipeComboBox(CMB_Units, Param, ColorMapUnits)
            Else
                LoadPipeTransientOutputComboBox(CMB_Units, Param, ColorMapUnits)
            End If

            LBL_ColorMapUnits.Text = CMB_Units.Text.Trim
            LBL_ColorMapUnits.Visible = True
        Else
            CMB_Units.RENVEVIAList.Clear()
            CMB_Units.Enabled = False
            LBL_ColorMapUnits.Visible = False

        End If

        SetColorMapGridHeading()

        'set check value not selected
        CHK_DB.CheckState = System.Windows.Forms.CheckState.Unchecked

        OutParam = Nothing

        If CMB_Parameter.RENVEVIAListSelectedNameText <> "" Then
            If LoadFlag = False Then
                UpdateMinMaxText()
                ' Once loading is done, changing the parameter rebuilds the automatic colour map,
                ' which removes every row in GRD_ColorMap including conditions the user added.
                ButtonGenerateColorMap_Click(CMB_Parameter, New System.EventArgs)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Unlike a parameter change, a units change only refreshes the heading and the min/max labels
    ''' and leaves the colour map rows alone.
    ''' </summary>
    Private Sub CMB_Units_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_Units.SelectedIndexChanged
        'User changed the units of a pressure parameter for a pipe
        If LoadFlag = True Then Exit Sub

        'set check value not selected
        CHK_DB.CheckState = System.Windows.Forms.CheckState.Unchecked

        SetColorMapGridHeading()


        LBL_ColorMapUnits.Text = CMB_Units.Text.Trim

        If CMB_Units.RENVEVIAListSelectedNameText <> "" Then
            UpdateMinMaxText()
        End If

    End Sub


    ''' <summary>
    ''' Any exception, such as a result that cannot convert to Single, is swallowed and both labels
    ''' keep their previous text.
    ''' </summary>
    Private Sub UpdateMinMaxText()

        Try
            Call FindVRColorMapMaxMin(InOutType, CMB_Parameter.RENVEVIAListSelectedValue, CMB_Units.RENVEVIAListSelectedNameText())
            ConvertedMax = System.Convert.ToSingle(FormatToProperNumberOfDigits(Max, False))
            Me.LabelColorMapMaxValue.Text = CStr(ConvertedMax)

            ConvertedMin = System.Convert.ToSingle(FormatToProperNumberOfDigits(Min, True))
            Me.LabelColorMapMinValue.Text = CStr(ConvertedMin)
        Catch ex As Exception
        End Try
    End Sub

#Disable Warning IDE1006 ' Naming Styles
    Private Sub VisualOptionsForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
#Enable Warning IDE1006 ' Naming Styles
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        ' Ctrl+K is consumed with no action; otherwise only F1 triggers help.
        If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then
            'God Mode ... do nothing
        Else

            If KeyCode = System.Windows.Forms.Keys.F1 Then
                BTN_Help_Click(BTN_Help, New System.EventArgs)
                KeyCode = 0
            End If

        End If
    End Sub

    Private Sub VisualOptionsForm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave

    End Sub

#Disable Warning IDE1006 ' Naming Styles
    Private Sub VisualOptionsForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
#Enable Warning IDE1006 ' Naming Styles
        Dim Value As Integer
        Dim ActiveVal As Integer
        Dim TempTextSize() As Integer
        Call SetFonts(Me)

        OPT_DisplayJcts_All.Checked = True ' color gradient option
        OPT_DisplayPipes_All.Checked = True ' color gradient option


        Me.Visible = False


        ReDim TempTextSize(4)
        ReDim Oper(4)
        GRD_ColorMap.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always

        If EXE_Mode = True Then
            On Error Resume Next
        End If

        'Language, transfer size of the screen here
        Me.Size = New System.Drawing.Point(755, 680)
        _FRM_TabFolder_0.Controls.Add(FRM_Animate)

        'Language, procedure to Arrange our Form       
        ArrangeForm()

        'Save current VisualOutput
        SaveVisualOutput.CopyMeFrom(VisualOutput)

        'get labels that are not moved.
        FORMVisual.UpdateLabelLocations()

        ' LoadFlag stays True until the library checkbox is set up. While True, CMB_Units changes
        ' are ignored and a CMB_Parameter change does not regenerate the colour map.
        LoadFlag = True

        'update and load back ground color map with user possitblites
        Oper(0) = "<"
        Oper(1) = "<="
        Oper(2) = "="
        Oper(3) = ">="
        Oper(4) = ">"

        TempTextSize(0) = 9
        TempTextSize(1) = 18
        TempTextSize(2) = 27
        TempTextSize(3) = 36
        TempTextSize(4) = 56

        'Load visual text box options
        Load_TextOptions()

        Load_Digit_Box()

        'To be consistent with the program, if there's a flag of undefined 
        'value for one of the Visual.OutputParam, set the flag of undefined param  
        'to the same way
        CompareAllVRParamsToOutput()

        GRD_Display_Setup(Me.GRD_DisplayJunctions)
        GRD_Display_Setup(Me.GRD_DisplayPipes)

        LoadIntoGrid_Display(Me.GRD_DisplayJunctions)
        LoadIntoGrid_Display(Me.GRD_DisplayPipes)

        'Initialize pipe and Junction selection grid
        SetPipeGrid(0) 'pipe
        SetJctGrid(0) 'junction


        'Default font for workspace
        If VisualOutput.Font Is Nothing Then VisualOutput.Font = WorkspacePref.WkspFont

        'If vis options have been set, reload them into form
        LoadVisualControlOptions()

        ' Existing output selects InputAndOutput, or TransientListBoxs when the last image shown
        ' was transient; no output forces InputOnly.
        If OutputData.IsThereOutput = True Then
            InOutType = InputAndOutput
            If VisualOutput.CurrentVRImage = TransientVRImage Then
                InOutType = TransientListBoxs
            End If
        Else
            InOutType = InputOnly
        End If

        OPT_InputOutput_Output.Enabled = (OutputData.IsThereOutput <> DoesNotExist)

        Select Case InOutType
            Case InputOnly
                OPT_InputOutput_Input.Checked = True
            Case InputAndOutput
                OPT_InputOutput_Output.Checked = True
            Case TransientListBoxs
                OPT_InputOutput_Output.Checked = True
        End Select

        Select Case InOutType
            Case InputOnly
                OPT_InputOutput_Input.Checked = True
            Case InputAndOutput
                OPT_InputOutput_Output.Checked = True
            Case TransientListBoxs
                If VisualOutput.AnimateOn Then
                    OPT_InputOutput_Animate.Checked = True
                Else
                    OPT_InputOutput_Output.Checked = True
                End If
        End Select


        TAB_Output.SelectedIndex = 0

        'For default check status of pipe list
        RefreshCheckBox = True
        CheckedByUser = True

        If (ComplexityLevel < DefaultComplexity) Then
            ' This is an EPANET model - don't allow options to save or same as parent.
            BTN_SameAsParent.Visible = False
        Else
            If (ScenarioMgr.CurrentNumber = 1) Then
                ' No Parent.
                BTN_SameAsParent.Enabled = False
            End If
        End If

        'set the lib value to current
        Dim LibType As Integer
        Dim LibIdx As Integer

        Call GetDBDefault(DBC_VisualReport, LibType, LibIdx)
        With CHK_DB
            ' LibType 0 disables the library checkbox; 1 and 2 enable it with the library's
            ' description, checked only for 1.
            Select Case LibType
                Case 0
                    .CheckState = CheckState.Unchecked
                    .Enabled = False
                Case 1, 2
                    .Enabled = True
                    .Text = "&Library: " & DatabaseObj(LibIdx).Description
                    .Tag = CommonStrings.ToSTR(LibIdx)
                    If LibType = 1 Then
                        .CheckState = CheckState.Checked
                    Else
                        .CheckState = CheckState.Unchecked
                    End If
            End Select
        End With

        ' Setting CHK_DB.CheckState above fires CHK_DB_CheckStateChanged and sets ResetDBFlag;
        ' clearing it here keeps load-time changes from counting as user edits.
        ResetDBFlag = False
        LoadFlag = False

        'Enable RadioBtnColorMap 
        RadioBtnAutoColorMap.Checked = True
        RadioBtnUserColorMap.Checked = False
        GrpBoxAutoColorMap.Enabled = True

        'add numbers from 2 to 10 to select conditions
        ComboBoxNumberofConditions.BindStart()
        ' The list offers 2 to 10, while ButtonGenerateColorMap_Click accepts up to 160.
        For Value = 2 To 10
            ComboBoxNumberofConditions.RENVEVIAListAdd(Value, Value)
        Next Value

        'choose and settle default value for Conditions COMBO list
        ComboBoxNumberofConditions.BindEnd()
        ComboBoxNumberofConditions.RENVEVIAListSetSelectedItem("5", True)

        'force to define upper and lower values ocurrs when is load the form
        If CMB_Units.RENVEVIAListSelectedNameText <> "" Then
            UpdateMinMaxText()
        End If

        EnableOrDisableButtons()

        If (ComplexityLevel < DefaultComplexity) Then
            ' This is an EPANET model - don't have options to save or recall.
            BTN_RecallOptions.Visible = False
            BTN_SaveOptions.Visible = False
            CHK_DB.Visible = False
        End If


        Cursor.Current = Cursors.Default
        Me.Visible = True

        ' Placed after the form is shown and laid out: the panel sits 15 pixels right of the
        ' output option, and the frame is widened to the panel's right edge plus 5.
        PNL_Filter.Left = OPT_InputOutput_Output.Right + 15
        FRM_InputOutputMode.Width = PNL_Filter.Right + 5


    End Sub

End Class
