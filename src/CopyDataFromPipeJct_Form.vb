' Lets the user choose which properties of a source are copied, and shows each property as a
' checkable row in the grid GRD_SpecificPipeChanges. The source can be another pipe, another
' junction, the parent-scenario pipe or junction, or an annotation. Each Show method records the
' mode in mvarFormUsageType, fills the grid through the source object's FillEditGrid and shows the
' form modally. In the pipe and junction modes the OK handler then passes the source and the grid
' to PipeObj(0) or JctObj(0).CopyDataFromGrid, and in the pipe modes it lists any errors
' collected. The grid edit events build combo lists, write descriptive text and spread checks,
' keyed on the mode and on the combo id stored in each cell's Data. The FromEdit methods run the
' parent copy without showing the form, by checking every row and calling the OK handler directly.
Option Strict Off
Option Explicit On
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Partial Friend Class CopyDataFromPipeJct_Form
	Inherits System.Windows.Forms.Form

	Friend OtherObjTag As Integer
	''' <summary>
	''' Index of the source object. The pipe and junction modes use it directly into PipeObj or
	''' JctObj, and the parent modes pass it to ScenarioMgr to fetch the parent's data, so it must
	''' be set before any Show or FromEdit call.
	''' </summary>
	Friend OtherObjIndex As Integer
	
	''' <summary>
	''' Junction type given to the temporary parent junction before the parent data is parsed into
	''' it; only the junction-parent paths read it.
	''' </summary>
	Friend OtherJctType As Integer
	
	''' <summary>
	''' Reset to False on Load. Only ShowPipeSameAs sets it to True, when the dialog closes with
	''' Cancel; the other Show methods leave it as it was.
	''' </summary>
	Friend Cancelled As Boolean
	
	''' <summary>
	''' Temporary pipe rebuilt from the parent's data in the pipe-parent mode and used as the copy
	''' source. It is released by Cancel and after OK has copied from it.
	''' </summary>
	Private mvarTempPipe As Pipe_Cls
	''' <summary>
	''' Temporary junction rebuilt from the parent's data in the junction-parent mode. It is
	''' released by Cancel and after OK has copied from it.
	''' </summary>
	Private mvarTempJct As JunctionCommon
	''' <summary>
	''' Holds a formusageEnum value. Every event handler branches on it, so each Show or FromEdit
	''' method sets it before the grid is filled.
	''' </summary>
	Private mvarFormUsageType As Integer
	
	Private ColOnFocusGEHT As Integer
	Private RowOnFocusGEHT As Integer
	
	Private ColOnFocusGEJct As Integer
	Private RowOnFocusGEJct As Integer
	''' <summary>
	''' While True, BeforeEdit returns at once, so it neither prepares a combo list nor cancels the
	''' edit.
	''' </summary>
	Private ShowingMsg As Boolean

	''' <summary>
	''' Values stored in mvarFormUsageType. They pick the copy source and target in BTN_OK_Click and
	''' the grid behaviour in the edit events.
	''' </summary>
	Private Enum formusageEnum
		formusagePipe = 1
		formusageJct = 2
		formusagePipeParent = 3
		formusageJctParent = 4
		formusageAnnotations = 5
	End Enum
	''' <summary>
	''' Fills the grid from the given annotation and shows the form modally with no owner argument.
	''' </summary>
	Friend Sub ShowAnnotationSameAs(ByRef LocalParentForm As Form, ByRef TempAnnotation As Annotation)
'   Purpose : Show the form as a modal form

        mvarFormUsageType = formusageEnum.formusageAnnotations
        ' Set before the grid is filled and the form is shown, so the caption is in place when the
        ' dialog opens.
        Me.Text = "Select Annotation Properties to Apply"
        Dim FilledGrid As Boolean

        FilledGrid = TempAnnotation.FillEditGrid(GRD_SpecificPipeChanges)
        With GRD_SpecificPipeChanges
            'Select the first row.
            If .Rows > 1 Then .Select(1, 0)
            ' Column 2 is hidden only in this mode; the pipe and junction modes keep it visible.
            .ColHidden(2) = True
        End With

        Me.ShowDialog()
    End Sub

	''' <summary>
	''' Copies from the pipe at PipeObj(OtherObjIndex). It places the form near the pipe form, fills
	''' the grid from that pipe, titles the form with the pipe's number and name, and shows it
	''' modally with LocalParentForm as owner.
	''' </summary>
	Friend Sub ShowPipeSameAs(ByRef LocalParentForm As Form)
'   Purpose : Show the form as a modal form
	
        Dim FilledGrid As Boolean
        Dim FormEdge As Integer

        mvarFormUsageType = formusageEnum.formusagePipe

        'Check whether there is room to the lower right of the main pipe form for this form.
        'If so, offset this form slightly from the pipe form and show it there.
        FormEdge = 3

        ' The form moves to 3 pixels right of and below the pipe form's corner, but only along the
        ' axes where it would still end before the primary screen's edge. For example, on a 1920
        ' by 1080 screen with the pipe form at (1500, 200) and this form 500 by 400, 1500+3+500 =
        ' 2003 fails and 200+3+400 = 603 passes. Only Top is set, to 203.
        If Pipe_Form.Left + FormEdge + Me.Width < System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width And Pipe_Form.Top + FormEdge + Me.Height < System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height Then
            ' The width and height of 0 are ignored because only X and Y are named as specified,
            ' so the form keeps its designed size.
            Me.SetBounds(Pipe_Form.Left + FormEdge, Pipe_Form.Top + FormEdge, 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)
        ElseIf Pipe_Form.Left + FormEdge + Me.Width < System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width Then
            Me.Left = Pipe_Form.Left + FormEdge
        ElseIf Pipe_Form.Top + FormEdge + Me.Height < System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height Then
            Me.Top = Pipe_Form.Top + FormEdge
        Else
            'Just cascade this form from the last one shown.
        End If

        'Fill the grid with the specific pipe changes.
        FilledGrid = PipeObj(OtherObjIndex).FillEditGrid(GRD_SpecificPipeChanges)

        ' The title is built after the grid is filled, from the same PipeObj entry that supplied
        ' the grid rows.
        Me.Text = "Copy Data From Pipe " & PipeObj(OtherObjIndex).NumberAndName(False, 1, True)

        'Make this form modal.
        Me.ShowDialog(LocalParentForm)
        
        ' ShowDialog blocks until the form closes, so DialogResult here holds the value set by the
        ' OK or Cancel handler.
        If Me.DialogResult = System.Windows.Forms.DialogResult.Cancel Then Cancelled = True
    End Sub

	''' <summary>
	''' Copies from JctObj(OtherObjIndex) and centres the form on LocalParentForm. Unlike the pipe
	''' version, it calls ShowDialog with no owner argument and never sets Cancelled.
	''' </summary>
	Friend Sub ShowJctSameAs(ByRef LocalParentForm As Form)
'   Purpose : Show the form as a modal form
	
        Dim FilledGrid As Boolean
	
        ' The mode is set before the grid is filled, because the grid's edit events read it as
        ' soon as the user touches a cell.
        mvarFormUsageType = formusageEnum.formusageJct
	
        'Center this form on it's owner.
        CommonControls.ShowFormCenterOwner(LocalParentForm, Me)

        'Fill the grid with the specific pipe changes.
        FilledGrid = JctObj(OtherObjIndex).FillEditGrid(GRD_SpecificPipeChanges)

        ' The title is built from the same JctObj entry that filled the grid.
        Me.Text = "Copy Data From Junction " & JctObj(OtherObjIndex).NumberAndName(False, 1, True)

        'Make this form modal.
        Me.ShowDialog()
    End Sub
	
	''' <summary>
	''' Uses the same placement as ShowPipeSameAs, but the source is a temporary pipe rebuilt from
	''' the parent scenario's data for OtherObjIndex. The OK handler copies from this temporary pipe
	''' and then releases it.
	''' </summary>
	Friend Sub ShowPipeSameAsParent(ByRef LocalParentForm As Form)
'   Purpose : Show the form as a modal form
	
        Dim FilledGrid As Boolean
        Dim FormEdge As Integer
	
        ' Set to the parent mode so that OK takes mvarTempPipe as the source instead of a PipeObj
        ' entry.
        mvarFormUsageType = formusageEnum.formusagePipeParent
	
        'Check whether there is room to the lower right of the main pipe form for this form.
        'If so, offset this form slightly from the pipe form and show it there.
        FormEdge = 3

        If Pipe_Form.Left + FormEdge + Me.Width < System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width And Pipe_Form.Top + FormEdge + Me.Height < System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height Then
            Me.SetBounds(Pipe_Form.Left + FormEdge, Pipe_Form.Top + FormEdge, 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)
        ElseIf Pipe_Form.Left + FormEdge + Me.Width < System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width Then
            Me.Left = Pipe_Form.Left + FormEdge
        ElseIf Pipe_Form.Top + FormEdge + Me.Height < System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height Then
            Me.Top = Pipe_Form.Top + FormEdge
        Else
            'Just cascade this form from the last one shown.
        End If

        'Create a new pipe object for the parent (temporary object) and fill it with the parent's data.
        'Then fill the grid with the pipe change properties and values.
        mvarTempPipe = New Pipe_Cls
        ' The temporary flag is set before any data is parsed into the object.
        mvarTempPipe.ThisIsATempObj = True

        Dim PipeOrPumpCode As Integer
        Dim PipeData As String
        ' PipeData is parsed right after this call, so this call is what supplies the parent
        ' pipe's data.
        ScenarioMgr.GetParentPipeInfo(OtherObjIndex, PipeOrPumpCode, PipeData)

        mvarTempPipe.ParseData(PipeData, appNumbers.appNumberCurrent, 0)

        ' The grid rows come from the temporary parent pipe, so the values shown are the parent's,
        ' not those of any PipeObj entry.
        FilledGrid = mvarTempPipe.FillEditGrid(GRD_SpecificPipeChanges)
        ' The caption names no pipe, because the source is the parent and not a numbered pipe.
        Me.Text = "Copy Data From Parent"

        'Make this form modal.
        Me.ShowDialog(LocalParentForm)
    End Sub
	
	''' <summary>
	''' Junction counterpart of ShowPipeSameAsParent. It centres the form on LocalParentForm, builds
	''' a temporary junction of type OtherJctType from the parent data for OtherObjIndex, fills the
	''' grid from it and selects the first row.
	''' </summary>
	Friend Sub ShowJctSameAsParent(ByRef LocalParentForm As Form)
'   Purpose : Show the form as a modal form

        Dim FilledGrid As Boolean
        ' Set to the parent mode so that OK takes mvarTempJct as the source.
        mvarFormUsageType = formusageEnum.formusageJctParent
        'Center this form on it's owner.
        CommonControls.ShowFormCenterOwner(LocalParentForm, Me)

        'Create a new pipe object for the parent (temporary object) and fill it with the parent's data.
        'Then fill the grid with the pipe change properties and values.
        mvarTempJct = New JunctionCommon
        mvarTempJct.ThisIsATempObj = True

        Dim JctOrPumpCode As Integer
        Dim JctPipeData As String
        ' The type is set before ParseData, so the temporary junction is already of type
        ' OtherJctType when the parent data is read into it.
        mvarTempJct.InitializeJctType(OtherJctType)

        ' JctPipeData is parsed right after this call, so this call is what supplies the parent
        ' junction's data.
        ScenarioMgr.GetParentJctInfo(OtherObjIndex, JctOrPumpCode, JctPipeData)

        mvarTempJct.ParseData(JctPipeData, False, appNumbers.appNumberCurrent, 0, -1)

        FilledGrid = mvarTempJct.FillEditGrid(GRD_SpecificPipeChanges)

        ' Only this junction path and the annotation path preselect row 1. The pipe paths leave
        ' the selection to the grid.
        With GRD_SpecificPipeChanges
            'Select the first row.
            If .Rows > 1 Then .Select(1, 0)
        End With

        Me.Text = "Copy Data From Parent"

        'Make this form modal.
        Me.ShowDialog()
    End Sub

	''' <summary>
	''' Drops any temporary parent object, then closes the form with Cancel. ShowPipeSameAs turns
	''' that result into Cancelled = True.
	''' </summary>
	Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
		
		' Both temporary objects are cleared whatever the mode, so the next parent use builds
		' fresh ones.
		mvarTempPipe = Nothing
		mvarTempJct = Nothing
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Close()
		
	End Sub
	''' <summary>
	''' In each pipe and junction mode, the target PipeObj(0) or JctObj(0) receives the source
	''' object and the grid, and the checked rows decide which properties are copied. The form then
	''' closes with OK whatever CopyDataFromGrid returned.
	''' </summary>
	Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
'   Purpose : OK button was clicked. Validate the data entered and make the changes to the node as specified in the data.

        Dim CheckOK As Boolean
        Dim NumErrors, I As Integer
        Dim ErrArray(1) As String

        ' Trace lines are written only when the general debug flag equals the pipe same-as value.
        If GeneralDebugFlag = gendebugEnum.gendebugPipeSameAs Then WriteDebugLineToFile("PipeSameAsForm: Entering Button OK", 0, "", 8, 0, False)
        If GeneralDebugFlag = gendebugEnum.gendebugPipeSameAs Then WriteDebugLineToFile("PipeSameAsForm: Form usage = " & ToSTR(mvarFormUsageType), 0, "", 8, 0, False)

        Select Case mvarFormUsageType
            Case formusageEnum.formusagePipe
                If GeneralDebugFlag = gendebugEnum.gendebugPipeSameAs Then WriteDebugLineToFile("PipeSameAsForm: Starting to copy pipe data, index = " & ToSTR(OtherObjIndex), 0, "", 8, 0, False)
                ' PipeObj(0) carries out the copy. The pipe at OtherObjIndex is the source, and
                ' the grid's checked rows choose the properties.
                CheckOK = PipeObj(0).CopyDataFromGrid(PipeObj(OtherObjIndex), GRD_SpecificPipeChanges)

                ' Errors are read only when the copy returned True.
                If CheckOK = True Then
                    NumErrors = PipeObj(0).GetNumErrorArray
                    ' ErrArray is used 1-based. For NumErrors = 3 it is resized to indices 0 to 3,
                    ' slots 1 to 3 get the messages from GetErrorArray, and slot 0 stays empty.
                    ReDim ErrArray(NumErrors)
                    For I = 1 To NumErrors
                        ErrArray(I) = PipeObj(0).GetErrorArray(I)
                    Next I 
                    ' The array and its count pass through RemDupsInStrArray before the count is
                    ' tested and the list is shown.
                    Call RemDupsInStrArray(ErrArray, NumErrors, True)
                    If NumErrors > 0 Then
                        ' The cursor is set back to the default before the error list opens.
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                        Dim InfoForm As New General_Info_Form()
                        With InfoForm
                            ' A help topic already set on the info form is kept. Only a value of
                            ' -1 is replaced with the global pipe-editing topic.
                            If .HelpTopic = -1 Then .HelpTopic = HelpSource.HelpEnum.Global_Pipe_Editing
                            .Text = "Pipe Data Change Errors"
                            .LBL_Header.Text = "List of Problem Pipes:"
                            .ShowDataWithArray(0, 0, ErrArray, NumErrors, True, True)
                        End With
                        ' The list is shown modally over this form, so the OK handler waits until
                        ' it is dismissed before it closes the form.
                        InfoForm.ShowDialog(Me)
                    End If
                End If
            Case formusageEnum.formusagePipeParent
                If GeneralDebugFlag = gendebugEnum.gendebugPipeSameAs Then WriteDebugLineToFile("PipeSameAsForm: Starting to copy parent pipe data", 0, "", 8, 0, False)
                ' Same as the pipe case, but the temporary parent pipe is the source. It is
                ' released after the copy whether or not the copy succeeded.
                CheckOK = PipeObj(0).CopyDataFromGrid(mvarTempPipe, GRD_SpecificPipeChanges)
                If CheckOK = True Then
                    NumErrors = PipeObj(0).GetNumErrorArray
                    ReDim ErrArray(NumErrors)
                    For I = 1 To NumErrors
                        ErrArray(I) = PipeObj(0).GetErrorArray(I)
                    Next I
                    Call RemDupsInStrArray(ErrArray, NumErrors, True)
                    If NumErrors > 0 Then
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                        Dim InfoForm As New General_Info_Form()
                        With InfoForm
                            If .HelpTopic = -1 Then .HelpTopic = HelpSource.HelpEnum.Global_Pipe_Editing
                            .Text = "Pipe Data Change Errors"
                            .LBL_Header.Text = "List of Problem Pipes:"
                            .ShowDataWithArray(0, 0, ErrArray, NumErrors, True, True)
                        End With
                        InfoForm.ShowDialog(Me)
                    End If
                End If
                mvarTempPipe = Nothing
            Case formusageEnum.formusageJct
                If GeneralDebugFlag = gendebugEnum.gendebugPipeSameAs Then WriteDebugLineToFile("PipeSameAsForm: Starting to copy junction data, index = " & ToSTR(OtherObjIndex), 0, "", 8, 0, False)
                ' Junction copies pass 1 as a third argument and show no error list.
                CheckOK = JctObj(0).CopyDataFromGrid(JctObj(OtherObjIndex), GRD_SpecificPipeChanges, 1)
            Case formusageEnum.formusageJctParent
                If GeneralDebugFlag = gendebugEnum.gendebugPipeSameAs Then WriteDebugLineToFile("PipeSameAsForm: Starting to copy parent junction data", 0, "", 8, 0, False)
                ' The temporary parent junction is the source, and it is released right after the
                ' copy.
                CheckOK = JctObj(0).CopyDataFromGrid(mvarTempJct, GRD_SpecificPipeChanges, 1)
                mvarTempJct = Nothing
            Case formusageEnum.formusageAnnotations

        End Select

        If GeneralDebugFlag = gendebugEnum.gendebugPipeSameAs Then WriteDebugLineToFile("PipeSameAsForm: Hiding form", 0, "", 8, 0, False)
        ' The form closes with OK in every mode, including when CopyDataFromGrid returned False.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

        If GeneralDebugFlag = gendebugEnum.gendebugPipeSameAs Then WriteDebugLineToFile("PipeSameAsForm: Leaving Button OK", 0, "", 8, 0, False)
    End Sub

    ''' <summary>
    ''' Only the junction modes react, and only when JctObj(0) is a pump. The pump's
    ''' SetGlobalEditGridDependents receives the edited cell's row, column and new checked state, so
    ''' rows tied to it can follow. The pipe and annotation modes do nothing here.
    ''' </summary>
    Private Sub GRD_SpecificPipeChanges_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_SpecificPipeChanges.AfterEdit
        Dim CheckedState As CellCheckedSettings
        Select Case mvarFormUsageType
            Case formusageEnum.formusagePipe
            Case formusageEnum.formusagePipeParent
            Case formusageEnum.formusageJct, formusageEnum.formusageJctParent
                With GRD_SpecificPipeChanges
                    If JctObj(0).JctType = JunctionTypeEnum.PUMP Then
                        ' The range form of Cell returns an Object, so the value is converted to
                        ' an integer and then to the CellCheckedSettings enum.
                        CheckedState = CType(CInt(.Cell(CellPropertySettings.flexcpChecked, e.Row, e.Col, e.Row, e.Col)), CellCheckedSettings)
                        Call JctObj(0).JPump.SetGlobalEditGridDependents(GRD_SpecificPipeChanges, e.Row, e.Col, CheckedState)
                    End If
                End With
            Case formusageEnum.formusageAnnotations

        End Select
    End Sub
    ''' <summary>
    ''' Decides whether a cell may be edited and, for combo cells, fills ComboList just before the
    ''' edit starts. Column 1 is always allowed and nothing else is prepared for it. The other
    ''' columns need a property row whose Data holds a combo id.
    ''' </summary>
    Private Sub GRD_SpecificPipeChanges_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_SpecificPipeChanges.BeforeEdit

        If ShowingMsg = True Then Exit Sub

        Dim WhichCategory As Integer
        With GRD_SpecificPipeChanges
            Select Case mvarFormUsageType
                Case formusageEnum.formusagePipeParent, formusageEnum.formusagePipe
                    ' Cleared first so that a cell with no combo does not reuse the list from the
                    ' last cell edited.
                    .ComboList = ""
                    If eventArgs.Col <> 1 Then
                        If eventArgs.Col <> 1 And eventArgs.Col <> 2 Then eventArgs.Cancel = True
                        ' A RowData of 0 marks a category row, and its cells are never edited.
                        If .RowData(eventArgs.Row) = 0 Then
                            eventArgs.Cancel = True
                            Exit Sub
                        End If
                        ' The cell's Data holds a geEditGridComboBoxesEnum id that names the combo
                        ' list this cell uses.
                        If .Cell(CellPropertySettings.flexcpData, eventArgs.Row, eventArgs.Col) <> geEditGridComboBoxesEnum.gePipeNoCombo Then
                            ' WhichCategory becomes 1 in these cases on PipeObj(0): a ShowNameNum
                            ' of 0, no design alerts, no constraints, empty notes, or cost
                            ' databases that are all selected or none used. Otherwise it stays 0.
                            ' FillGEPipeGridComboLists takes it together with the combo id to
                            ' build the list.
                            WhichCategory = 0
                            Select Case .Cell(CellPropertySettings.flexcpData, eventArgs.Row, eventArgs.Col)
                                Case geEditGridComboBoxesEnum.gePipeShowOnWorkspaceCombo
                                    If PipeObj(0).ShowNameNum = 0 Then
                                        WhichCategory = 1
                                    End If
                                Case geEditGridComboBoxesEnum.gePipeDesignLimitsCombo
                                    If PipeObj(0).NumDesignAlerts = 0 Then
                                        WhichCategory = 1
                                    End If
                                Case geEditGridComboBoxesEnum.gePipeConstraintsCombo
                                    If PipeObj(0).NumConstraints = 0 Then
                                        WhichCategory = 1
                                    End If
                                Case geEditGridComboBoxesEnum.gePipeNotesCombo
                                    If EmptyString(PipeObj(0).Notes) Then
                                        WhichCategory = 1
                                    End If
                                Case geEditGridComboBoxesEnum.gePipeCostDBCombo
                                    If PipeObj(0).IsAllCostDBsSelected() = True Or PipeObj(0).NumCostDBsUsed = 0 Then
                                        WhichCategory = 1
                                    End If
                            End Select
                            .ComboList = FillGEPipeGridComboLists(CInt(.Cell(CellPropertySettings.flexcpData, eventArgs.Row, eventArgs.Col)), WhichCategory)
                        Else
                            ' Cells whose Data is the no-combo id cannot be edited in this column.
                            eventArgs.Cancel = True
                            Exit Sub
                        End If
                        ' Widths are reset after the list changes. Column 0 is set to 20, then
                        ' columns are auto-sized with extra space of 10 for column 1, 20 for
                        ' column 2 and 5 for the rest.
                        .ColWidth(0) = 20
                        .AutoSizeCols(1, 1, 10)
                        .AutoSizeCols(2, 2, 20)
                        .AutoSizeCols(3, .Cols - 1, 5)
                    End If
                Case formusageEnum.formusageJct, formusageEnum.formusageJctParent
                    ' With no JctObj(0) the handler returns without setting Cancel, so the edit
                    ' goes ahead with whatever ComboList the grid already had.
                    If Not JctObj(0) Is Nothing Then
                        ' Reset explicitly, because the checks below set it to True only to refuse
                        ' an edit.
                        eventArgs.Cancel = False
                        .ComboList = ""
                        If eventArgs.Col <> 1 Then
                            ' Unlike pipe rows, junction rows refuse every column other than 1 and
                            ' 2 and stop at once.
                            If eventArgs.Col <> 1 And eventArgs.Col <> 2 Then
                                eventArgs.Cancel = True
                                Exit Sub
                            End If
                            If .RowData(eventArgs.Row) = 0 Then
                                eventArgs.Cancel = True
                                Exit Sub
                            End If
                            ' Junction cells hold a geEditJctGridComboBoxesEnum id rather than a
                            ' pipe id, so each mode compares against its own enum.
                            If .Cell(CellPropertySettings.flexcpData, eventArgs.Row, eventArgs.Col) <> geEditJctGridComboBoxesEnum.geJctNoCombo Then
                                WhichCategory = 0
                                Select Case .Cell(CellPropertySettings.flexcpData, eventArgs.Row, eventArgs.Col)
                                    Case geEditJctGridComboBoxesEnum.geJctShowOnWorkspaceCombo
                                        If JctObj(0).ShowNameNum = 0 Then
                                            WhichCategory = 1
                                        End If
                                    Case geEditJctGridComboBoxesEnum.geJctInitialPressureCombo
                                        ' While IsFormLoaded reports the common junction edit
                                        ' form, its initial-pressure text box decides, and empty
                                        ' text gives 1. Otherwise a stored pressure of 0 or less
                                        ' on JctObj(0) gives 1. Temperature below follows the same
                                        ' rule.
                                        If IsFormLoaded("Common Junction Data Edit") Then
                                            If GlobalEdit_JctCommon_Form.TXT_InitialPressure.Text = "" Then
                                                WhichCategory = 1
                                            End If
                                        Else
                                            If JctObj(0).InitialPressure <= 0.0# Then WhichCategory = 1
                                        End If
                                    Case geEditJctGridComboBoxesEnum.geJctInitialTemperatureCombo
                                        If IsFormLoaded("Common Junction Data Edit") Then
                                            If GlobalEdit_JctCommon_Form.TXT_InitialTemperature.Text = "" Then
                                                WhichCategory = 1
                                            End If
                                        Else
                                            If JctObj(0).InitialTemperature <= 0.0# Then WhichCategory = 1
                                        End If
                                    Case geEditJctGridComboBoxesEnum.geJctNotesCombo
                                        If EmptyString(JctObj(0).Notes) Then
                                            WhichCategory = 1
                                        End If
                                    Case geEditJctGridComboBoxesEnum.geJctConstraintsCombo
                                        ' Constraints are judged from this row's column 4 value
                                        ' instead of from JctObj(0). A value of 0 gives 1.
                                        If .Cell(CellPropertySettings.flexcpValue, eventArgs.Row, 4) = 0 Then WhichCategory = 1
                                    Case geEditJctGridComboBoxesEnum.geJctDesignLimitsCombo
                                        If JctObj(0).NumDesignAlerts = 0 Then WhichCategory = 1
                                End Select
                                ' The list is built from the junction combo id and WhichCategory,
                                ' the same way the pipe list is built.
                                .ComboList = FillGEJctGridComboLists(CInt(.Cell(CellPropertySettings.flexcpData, eventArgs.Row, eventArgs.Col)), WhichCategory)
                            Else
                                eventArgs.Cancel = True
                                Exit Sub
                            End If
                        End If
                    Else
                        Exit Sub
                    End If
                Case formusageEnum.formusageAnnotations

            End Select
        End With

    End Sub
    ''' <summary>
    ''' While a pipe-mode combo is being changed, writes into column 4 of the row a description of
    ''' what the choice means for the heat-transfer layer named by the cell's combo id. The choice
    ''' is found by comparing EditText with GetGEPipeGridComboListText entries 1, 2, 5, 9, 10, 11,
    ''' 12 and 13. Other entries, and the junction modes, leave column 4 alone. HTResistance slots
    ''' pair as 1 fluid internal, 2 pipe wall, 3 to 5 insulation 1 to 3, and 6 external.
    ''' </summary>
    Private Sub GRD_SpecificPipeChanges_ChangeEdit(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GRD_SpecificPipeChanges.ChangeEdit

        With GRD_SpecificPipeChanges
            Select Case mvarFormUsageType
                Case formusageEnum.formusagePipe, formusageEnum.formusagePipeParent
                    ' Entry 1 gives the Replace wording for every one of the six layers.
                    If .EditText = GetGEPipeGridComboListText(1) Then
                        Select Case .Cell(CellPropertySettings.flexcpData, .Row, .Col)
                            Case geEditGridComboBoxesEnum.gePipeHTFluidInternalCombo
                                .TextMatrix(.Row, 4) = "Replace Existing Fluid Internal Data"
                            Case geEditGridComboBoxesEnum.gePipeHTPipeWallCombo
                                .TextMatrix(.Row, 4) = "Replace Existing Pipe Wall Data"
                            Case geEditGridComboBoxesEnum.gePipeHTInsulation1Combo
                                .TextMatrix(.Row, 4) = "Replace Existing Insulation #1 Data"
                            Case geEditGridComboBoxesEnum.gePipeHTInsulation2Combo
                                .TextMatrix(.Row, 4) = "Replace Existing Insulation #2 Data"
                            Case geEditGridComboBoxesEnum.gePipeHTInsulation3Combo
                                .TextMatrix(.Row, 4) = "Replace Existing Insulation #3 Data"
                            Case geEditGridComboBoxesEnum.gePipeHTExternalCombo
                                .TextMatrix(.Row, 4) = "Replace Existing External Data"
                        End Select
                    ' Entry 2 means something only for the three insulation layers; on the other
                    ' layers it writes nothing.
                    ElseIf .EditText = GetGEPipeGridComboListText(2) Then
                        Select Case .Cell(CellPropertySettings.flexcpData, .Row, .Col)
                            Case geEditGridComboBoxesEnum.gePipeHTInsulation1Combo
                                .TextMatrix(.Row, 4) = "Add Insul. #1 Where Does Not Exist"
                            Case geEditGridComboBoxesEnum.gePipeHTInsulation2Combo
                                .TextMatrix(.Row, 4) = "Add Insul. #2 Where Does Not Exist"
                            Case geEditGridComboBoxesEnum.gePipeHTInsulation3Combo
                                .TextMatrix(.Row, 4) = "Add Insul. #3 Where Does Not Exist"
                        End Select
                    ' Entry 5 reflects PipeObj(0)'s current setting for the layer, so the wording
                    ' can differ from one pipe to the next.
                    ElseIf .EditText = GetGEPipeGridComboListText(5) Then
                        Select Case .Cell(CellPropertySettings.flexcpData, .Row, .Col)
                            Case geEditGridComboBoxesEnum.gePipeHTFluidInternalCombo
                                ' An Applied value of -1 gives the Apply wording, and any other
                                ' value gives the Do Not Apply wording.
                                If PipeObj(0).HTResistance(1).Applied = -1 Then
                                    .TextMatrix(.Row, 4) = "Apply Fluid Internal Data"
                                Else
                                    .TextMatrix(.Row, 4) = "Do Not Apply Fluid Internal Data"
                                End If
                            Case geEditGridComboBoxesEnum.gePipeHTPipeWallCombo
                                If PipeObj(0).HTResistance(2).Applied = -1 Then
                                    .TextMatrix(.Row, 4) = "Apply Pipe Wall Data"
                                Else
                                    .TextMatrix(.Row, 4) = "Do Not Apply Pipe Wall Data"
                                End If
                            Case geEditGridComboBoxesEnum.gePipeHTInsulation1Combo
                                If PipeObj(0).HTResistance(3).Applied = -1 Then
                                    .TextMatrix(.Row, 4) = "Apply Insulation #1 Data"
                                Else
                                    .TextMatrix(.Row, 4) = "Do Not Apply Insulation #1 Data"
                                End If
                            Case geEditGridComboBoxesEnum.gePipeHTInsulation2Combo
                                If PipeObj(0).HTResistance(4).Applied = -1 Then
                                    .TextMatrix(.Row, 4) = "Apply Insulation #2 Data"
                                Else
                                    .TextMatrix(.Row, 4) = "Do Not Apply Insulation #2 Data"
                                End If
                            Case geEditGridComboBoxesEnum.gePipeHTInsulation3Combo
                                If PipeObj(0).HTResistance(5).Applied = -1 Then
                                    .TextMatrix(.Row, 4) = "Apply Insulation #3 Data"
                                Else
                                    .TextMatrix(.Row, 4) = "Do Not Apply Insulation #3 Data"
                                End If
                            Case geEditGridComboBoxesEnum.gePipeHTExternalCombo
                                If PipeObj(0).HTResistance(6).Applied = -1 Then
                                    .TextMatrix(.Row, 4) = "Apply External Data"
                                Else
                                    .TextMatrix(.Row, 4) = "Do Not Apply External Data"
                                End If
                        End Select
                    ElseIf .EditText = GetGEPipeGridComboListText(9) Then
                        Select Case .Cell(CellPropertySettings.flexcpData, .Row, .Col)
                            Case geEditGridComboBoxesEnum.gePipeHTFluidInternalCombo
                                ' A convection coefficient of -1 shows as Dittus-Boelter. Any
                                ' other value shows as the number followed by PipeObj(0)'s U
                                ' units. The external layer always shows the number.
                                If PipeObj(0).HTResistance(1).ConvectionCoeff = -1 Then
                                    .TextMatrix(.Row, 4) = "Dittus-Boelter"
                                Else
                                    .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(1).ConvectionCoeff & " " & PipeObj(0).U_Units
                                End If
                            Case geEditGridComboBoxesEnum.gePipeHTExternalCombo
                                .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(6).ConvectionCoeff & " " & PipeObj(0).U_Units
                        End Select
                    ElseIf .EditText = GetGEPipeGridComboListText(10) Then
                        Select Case .Cell(CellPropertySettings.flexcpData, .Row, .Col)
                            Case geEditGridComboBoxesEnum.gePipeHTPipeWallCombo
                                ' A ConductivitySourceType of 0 shows the numeric conductivity
                                ' with units. Any other type shows the source's name instead.
                                If PipeObj(0).HTResistance(2).ConductivitySourceType = 0 Then
                                    .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(2).Conductivity & " " & PipeObj(0).ConductivityUnits
                                Else
                                    .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(2).ConductivitySourceName
                                End If
                            Case geEditGridComboBoxesEnum.gePipeHTInsulation1Combo
                                If PipeObj(0).HTResistance(3).ConductivitySourceType = 0 Then
                                    .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(3).Conductivity & " " & PipeObj(0).ConductivityUnits
                                Else
                                    .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(3).ConductivitySourceName
                                End If
                            Case geEditGridComboBoxesEnum.gePipeHTInsulation2Combo
                                If PipeObj(0).HTResistance(4).ConductivitySourceType = 0 Then
                                    .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(4).Conductivity & " " & PipeObj(0).ConductivityUnits
                                Else
                                    .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(4).ConductivitySourceName
                                End If
                            Case geEditGridComboBoxesEnum.gePipeHTInsulation3Combo
                                If PipeObj(0).HTResistance(5).ConductivitySourceType = 0 Then
                                    .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(5).Conductivity & " " & PipeObj(0).ConductivityUnits
                                Else
                                    .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(5).ConductivitySourceName
                                End If
                        End Select
                    ElseIf .EditText = GetGEPipeGridComboListText(11) Then
                        Select Case .Cell(CellPropertySettings.flexcpData, .Row, .Col)
                            Case geEditGridComboBoxesEnum.gePipeHTPipeWallCombo
                                ' Thickness comes with each layer's own units, unlike
                                ' conductivity, which uses PipeObj(0)'s shared units.
                                .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(2).Thickness & " " & PipeObj(0).HTResistance(2).ThicknessUnits
                            Case geEditGridComboBoxesEnum.gePipeHTInsulation1Combo
                                .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(3).Thickness & " " & PipeObj(0).HTResistance(3).ThicknessUnits
                            Case geEditGridComboBoxesEnum.gePipeHTInsulation2Combo
                                .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(4).Thickness & " " & PipeObj(0).HTResistance(4).ThicknessUnits
                            Case geEditGridComboBoxesEnum.gePipeHTInsulation3Combo
                                .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(5).Thickness & " " & PipeObj(0).HTResistance(5).ThicknessUnits
                        End Select
                    ElseIf .EditText = GetGEPipeGridComboListText(12) Then
                        Select Case .Cell(CellPropertySettings.flexcpData, .Row, .Col)
                            Case geEditGridComboBoxesEnum.gePipeHTFluidInternalCombo
                                ' The area ratio is written as a bare value, with no units.
                                .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(1).HTAreaRatio
                            Case geEditGridComboBoxesEnum.gePipeHTPipeWallCombo
                                .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(2).HTAreaRatio
                            Case geEditGridComboBoxesEnum.gePipeHTInsulation1Combo
                                .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(3).HTAreaRatio
                            Case geEditGridComboBoxesEnum.gePipeHTInsulation2Combo
                                .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(4).HTAreaRatio
                            Case geEditGridComboBoxesEnum.gePipeHTInsulation3Combo
                                .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(5).HTAreaRatio
                            Case geEditGridComboBoxesEnum.gePipeHTExternalCombo
                                .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(6).HTAreaRatio
                        End Select
                    ElseIf .EditText = GetGEPipeGridComboListText(13) Then
                        ' ComboIndex is set to 0 before the wording is written. The wording then
                        ' matches that of entry 1.
                        .ComboIndex = 0
                        Select Case .Cell(CellPropertySettings.flexcpData, .Row, .Col)
                            Case geEditGridComboBoxesEnum.gePipeHTFluidInternalCombo
                                .TextMatrix(.Row, 4) = "Replace Existing Fluid Internal Data"
                            Case geEditGridComboBoxesEnum.gePipeHTPipeWallCombo
                                .TextMatrix(.Row, 4) = "Replace Existing Pipe Wall Data"
                            Case geEditGridComboBoxesEnum.gePipeHTInsulation1Combo
                                .TextMatrix(.Row, 4) = "Replace Existing Insulation #1 Data"
                            Case geEditGridComboBoxesEnum.gePipeHTInsulation2Combo
                                .TextMatrix(.Row, 4) = "Replace Existing Insulation #2 Data"
                            Case geEditGridComboBoxesEnum.gePipeHTInsulation3Combo
                                .TextMatrix(.Row, 4) = "Replace Existing Insulation #3 Data"
                            Case geEditGridComboBoxesEnum.gePipeHTExternalCombo
                                .TextMatrix(.Row, 4) = "Replace Existing External Data"
                        End Select


                    End If
                Case formusageEnum.formusageJct, formusageEnum.formusageJctParent

            End Select
        End With
    End Sub
    Private Sub GRD_SpecificPipeChanges_ComboCloseUp(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_SpecificPipeChanges.ComboCloseUp
'   Purpose : This subroutine is invoked after the user selects a column header or row header in the VS Flex Grid,
'             then selects a new combo box item from the dropdown combo box.
'   Inputs  : EventSender - grid calling this event.
'             EventArgs - ROW and COL of cell to edit
'   Outputs : Global values:

'                 gePipeInitialFlowComboText = grid combo box initial flow selection
'                 (or)
'                 gePipeShowOnWorkspaceComboText = grid combo box show on workspace selection

        Dim I, CategoryOnFocus As Integer
        ' Only filled from PipeObj(0) when the edited row is checked in the pipe modes.
        Dim DependentRows As New System.Collections.Generic.List(Of Integer)

        With GRD_SpecificPipeChanges
            ' Returns when the chosen text equals the cell's current text, so opening and closing
            ' a combo without a change does nothing.
            If .EditText = .TextMatrix(eventArgs.Row, eventArgs.Col) Then Exit Sub

            ' The new choice goes into the cell before it is read back through flexcpText below,
            ' so the globals receive the new text.
            .TextMatrix(eventArgs.Row, eventArgs.Col) = .EditText
            Select Case mvarFormUsageType
                Case formusageEnum.formusagePipe, formusageEnum.formusagePipeParent
                    ' Each combo id has its own global text variable, which later code can read.
                    ' Ids not listed here change no global.
                    Select Case .Cell(CellPropertySettings.flexcpData, eventArgs.Row, eventArgs.Col)
                        Case geEditGridComboBoxesEnum.gePipeInitialFlowCombo
                            gePipeInitialFlowComboText = .Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)
                        Case geEditGridComboBoxesEnum.gePipeShowOnWorkspaceCombo
                            gePipeShowOnWorkspaceComboText = .Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)
                        Case geEditGridComboBoxesEnum.gePipeNotesCombo
                            gePipeNotesComboText = .Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)
                        Case geEditGridComboBoxesEnum.gePipeDesignLimitsCombo
                            gePipeDesignLimitsComboText = .Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)
                        Case geEditGridComboBoxesEnum.gePipeLossesCombo
                            gePipeLossesComboText = .Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)
                        Case geEditGridComboBoxesEnum.gePipeConstraintsCombo
                            gePipeConstraintsComboText = .Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)
                        Case geEditGridComboBoxesEnum.gePipeHTFluidInternalCombo
                            gePipeHTFluidInternalComboText = .Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)
                        Case geEditGridComboBoxesEnum.gePipeHTPipeWallCombo
                            gePipeHTPipeWallComboText = .Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)
                        Case geEditGridComboBoxesEnum.gePipeHTExternalCombo
                            gePipeHTExternalComboText = .Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)
                        Case geEditGridComboBoxesEnum.gePipeHTInsulation1Combo
                            gePipeHTInsulation1ComboText = .Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)
                        Case geEditGridComboBoxesEnum.gePipeHTInsulation2Combo
                            gePipeHTInsulation2ComboText = .Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)
                        Case geEditGridComboBoxesEnum.gePipeHTInsulation3Combo
                            gePipeHTInsulation3ComboText = .Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)
                        Case geEditGridComboBoxesEnum.gePipeCostDBCombo
                            gePipeCostDBComboText = .Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)
                    End Select

                    'Check whether any dependent rows need to select this item, too.
                    CategoryOnFocus = eventArgs.Row
                    ' eventArgs.Row is used as the category row. When its cell in this column is
                    ' checked, each row that GetGridRowsOfDependentPipeProperties returns for that
                    ' row's RowData is checked too. Checks are only added here, never removed: if
                    ' row 7 is checked and the call returns rows 8 and 9, both become checked in
                    ' the same column.
                    If CategoryOnFocus >= 0 Then
                        If .Cell(CellPropertySettings.flexcpChecked, CategoryOnFocus, eventArgs.Col) = CellCheckedSettings.flexChecked Then
                            'Set all the rows of the dependent rows for this category as checked.
                            DependentRows = PipeObj(0).GetGridRowsOfDependentPipeProperties(GRD_SpecificPipeChanges, .RowData(CategoryOnFocus))
                            For Each I In DependentRows
                                .Cell(CellPropertySettings.flexcpChecked, I, eventArgs.Col, I, eventArgs.Col) = CellCheckedSettings.flexChecked
                            Next
                        End If
                    End If

                    ' Widths are reset because the new text can change the width the columns need.
                    .ColWidth(0) = 20
                    .AutoSizeCols(1, 1, 10)
                    .AutoSizeCols(2, 2, 20)
                    .AutoSizeCols(3, .Cols - 1, 5)
                Case formusageEnum.formusageJct, formusageEnum.formusageJctParent
                    ' The junction focus fields are set back to 0 on every junction combo close.
                    ColOnFocusGEJct = 0
                    RowOnFocusGEJct = 0
                    ' Junction choices go into the geJct globals, keyed by the junction combo id.
                    Select Case .Cell(CellPropertySettings.flexcpData, eventArgs.Row, eventArgs.Col)
                        Case geEditJctGridComboBoxesEnum.geJctShowOnWorkspaceCombo
                            geJctShowOnWorkspaceComboText = .Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)
                        Case geEditJctGridComboBoxesEnum.geJctInitialPressureCombo
                            geJctInitialPressureComboText = .Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)
                        Case geEditJctGridComboBoxesEnum.geJctInitialTemperatureCombo
                            geJctInitialTemperatureComboText = .Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)
                        Case geEditJctGridComboBoxesEnum.geJctConstraintsCombo
                            geJctConstraintsComboText = .Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)
                        Case geEditJctGridComboBoxesEnum.geJctNotesCombo
                            geJctNotesComboText = .Cell(CellPropertySettings.flexcpText, eventArgs.Row, eventArgs.Col)
                    End Select
                    .ColWidth(0) = 20
                    .AutoSizeCols(1, 1, 10)
                    .AutoSizeCols(2, 2, 20)
                    .AutoSizeCols(3, .Cols - 1, 5)
                Case formusageEnum.formusageAnnotations

            End Select
        End With

    End Sub
    ''' <summary>
    ''' Toggles the outline state of the current row, so a collapsed node opens and an open one
    ''' collapses.
    ''' </summary>
    Private Sub GRD_SpecificPipeChanges_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GRD_SpecificPipeChanges.DoubleClick
        Dim Row As Integer
        With GRD_SpecificPipeChanges
            Row = .Row
            If .IsCollapsed(Row) Then
                .IsCollapsed(Row) = False
            Else
                .IsCollapsed(Row) = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' GridSelect is called with -1 to check every row. The handler of the view option that is
    ''' selected then runs again, so the hidden and collapsed rows match the new checks. This
    ''' matters most in the used-only view, where unchecked rows are hidden.
    ''' </summary>
    Private Sub BTN_Select_All_Click(sender As Object, e As EventArgs) Handles BTN_Select_All.Click
        'Check all parameters.
        CommonControls.GridSelect(-1, GRD_SpecificPipeChanges, True)
        If Me.OPT_ShowSameAsParams_All.Checked Then
            OPT_ShowSameAsParams_All_Click(OPT_ShowSameAsParams_All, e)
        ElseIf Me.OPT_ShowSameAsParams_Used.Checked Then
            OPT_ShowSameAsParams_Used_Click(OPT_ShowSameAsParams_Used, e)
        ElseIf Me.OPT_ShowSameAsParams_Collapse.Checked Then
            OPT_ShowSameAsParams_Collapse_Click(OPT_ShowSameAsParams_Collapse, e)
        End If
        With GRD_SpecificPipeChanges
            ' Refresh and Visible come after the view option has run, so the grid is redrawn with
            ' its final row states.
            .Refresh()
            .Visible = True
        End With
    End Sub

    ''' <summary>
    ''' Same sequence as Select All, with GridSelect given 0 to uncheck every row.
    ''' </summary>
    Private Sub BTN_Select_None_Click(sender As Object, e As EventArgs) Handles BTN_Select_None.Click
        'Uncheck all parameters.
        CommonControls.GridSelect(0, GRD_SpecificPipeChanges, True)
        If Me.OPT_ShowSameAsParams_All.Checked Then
            OPT_ShowSameAsParams_All_Click(OPT_ShowSameAsParams_All, e)
        ElseIf Me.OPT_ShowSameAsParams_Used.Checked Then
            OPT_ShowSameAsParams_Used_Click(OPT_ShowSameAsParams_Used, e)
        ElseIf Me.OPT_ShowSameAsParams_Collapse.Checked Then
            OPT_ShowSameAsParams_Collapse_Click(OPT_ShowSameAsParams_Collapse, e)
        End If
        With GRD_SpecificPipeChanges
            .Refresh()
            .Visible = True
        End With
    End Sub

    ''' <summary>
    ''' Same sequence as Select All, with GridSelect given 1.
    ''' </summary>
    Private Sub BTN_Select_Invert_Click(sender As Object, e As EventArgs) Handles BTN_Select_Invert.Click
        'Invert parameter selections.
        CommonControls.GridSelect(1, GRD_SpecificPipeChanges, True)
        If Me.OPT_ShowSameAsParams_All.Checked Then
            OPT_ShowSameAsParams_All_Click(OPT_ShowSameAsParams_All, e)
        ElseIf Me.OPT_ShowSameAsParams_Used.Checked Then
            OPT_ShowSameAsParams_Used_Click(OPT_ShowSameAsParams_Used, e)
        ElseIf Me.OPT_ShowSameAsParams_Collapse.Checked Then
            OPT_ShowSameAsParams_Collapse_Click(OPT_ShowSameAsParams_Collapse, e)
        End If
        With GRD_SpecificPipeChanges
            .Refresh()
            .Visible = True
        End With
    End Sub

    ''' <summary>
    ''' Sets up the grid's look when the form loads: checkbox buttons, outline merging with the tree
    ''' in column 0, flat horizontal lines, the standard widths, and left alignment for columns 3
    ''' and 4. It also resets Cancelled to False.
    ''' </summary>
    Private Sub PipeSameAsForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        CommonControls.SetFonts(Me)
        AddOrRemoveControlBox(Me, False)
        Me.Cancelled = False
        With GRD_SpecificPipeChanges
            .ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.AlwaysCheckboxes
            .MergeCells = C1.Win.C1FlexGrid.Classic.MergeSettings.flexMergeOutline
            .GridLines = C1.Win.C1FlexGrid.Classic.GridStyleSettings.flexGridFlatHorz
            ' Column 0 holds the outline tree, which is why it is kept at a width of 20 wherever
            ' the widths are reset.
            .OutlineCol = 0
            .OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.flexOutlineBarSymbols
            .ColWidth(0) = 20
            .AutoSizeCols(1, 1, 10)
            .AutoSizeCols(2, 2, 20)
            .AutoSizeCols(3, .Cols - 1, 5)
            .ColAlignment(3) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
            .ColAlignment(4) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
        End With
    End Sub
    Private Sub PipeSameAsForm_MaximizedBoundsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MaximizedBoundsChanged
    End Sub

    ''' <summary>
    ''' Shows every row and expands every outline node. The checks stay as they are.
    ''' </summary>
    Private Sub OPT_ShowSameAsParams_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_ShowSameAsParams_All.Click

        Dim Row As Integer

        With GRD_SpecificPipeChanges
            ' Rows hidden by the used-only view become visible again here.
            For Row = 0 To .Rows - 1
                .IsCollapsed(Row) = False
                .RowHidden(Row) = False
            Next Row
        End With
    End Sub
    ''' <summary>
    ''' Collapses every row's outline node but does not unhide rows hidden by the used-only view.
    ''' </summary>
    Private Sub OPT_ShowSameAsParams_Collapse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_ShowSameAsParams_Collapse.Click

        Dim Row As Integer

        With GRD_SpecificPipeChanges
            For Row = 0 To .Rows - 1
                .IsCollapsed(Row) = True
            Next Row
        End With
    End Sub
    ''' <summary>
    ''' Hides the unchecked property rows of each category and shows the checked ones. Category rows
    ''' have RowData 0. Each category's properties run from the row after it to the row before the
    ''' next category row, and the last range ends at the last row itself. Rows before the first
    ''' category row, and the category rows between ranges, are never hidden or shown here.
    ''' </summary>
    Private Sub OPT_ShowSameAsParams_Used_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_ShowSameAsParams_Used.Click
        Dim CategoryRow, I, J, FirstPropIndex, LastPropIndex As Integer
        Dim FirstPropAdded, PropAdded As Boolean

        With GRD_SpecificPipeChanges
            FirstPropAdded = False
            PropAdded = False
            FirstPropIndex = 0
            For I = 0 To .Rows - 1
                ' For example, with 7 rows and RowData 0 at rows 0 and 3: at I = 0 the first range
                ' starts at 1. At I = 3, rows 1 to 2 are processed and the next range starts at 4.
                ' At I = 6, the last row, rows 4 to 6 are processed.
                If (.RowData(I) = 0 Or I = .Rows - 1) Then
                    'Looking at the beginning of a category.
                    If FirstPropAdded = False Then
                        'Looking at the beginning of the first category.
                        FirstPropIndex = I + 1
                        ' The first category row only opens a range; there is nothing before it to
                        ' process.
                        FirstPropAdded = True
                    Else
                        'Not looking at beginning of the first category.
                        'Looking at the beginning of a later category, so I is the category row (I could also be the last row.
                        'Set first property on this category to start of lastest category, set last property on this category to this row.
                        If I = .Rows - 1 Then
                            ' The last row belongs to the final range, while a later category row
                            ' ends the range one row earlier.
                            LastPropIndex = I
                        Else
                            LastPropIndex = (I - 1)
                        End If
                        PropAdded = True
                    End If
                End If
                If PropAdded Then
                    'Show the used rows for this category.
                    For J = FirstPropIndex To LastPropIndex
                        ' Column 1 holds the check box that decides visibility. A checked row also
                        ' expands the node at FirstPropIndex, the first row of the range.
                        If .Cell(CellPropertySettings.flexcpChecked, J, 1) = CellCheckedSettings.flexUnchecked Then
                            .RowHidden(J) = True
                        Else
                            .RowHidden(J) = False
                            .IsCollapsed(FirstPropIndex) = False
                        End If
                    Next J
                    ' The next range starts right after the row that closed this one, and
                    ' PropAdded is cleared so the range is processed only once.
                    FirstPropIndex = I + 1
                    FirstPropAdded = True
                    PropAdded = False
                End If
            Next I
        End With
    End Sub

    Private Sub GRD_SpecificPipeChanges_Click(sender As Object, e As EventArgs) Handles GRD_SpecificPipeChanges.Click
        CommonControls.GridClickCheck(GRD_SpecificPipeChanges)
    End Sub
    ''' <summary>
    ''' Scrolls five rows per wheel event. A positive Delta scrolls up only while TopRow is at least
    ''' 1. A negative Delta scrolls down only while the last visible row is below the row count.
    ''' </summary>
    Private Sub GRD_SpecificPipeChanges_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_SpecificPipeChanges.MouseWheel
        With GRD_SpecificPipeChanges
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With
    End Sub

    ''' <summary>
    ''' Copies every property of the parent junction without showing the form. It builds the same
    ''' temporary junction as ShowJctSameAsParent, checks every row through the Select All handler,
    ''' then runs the OK handler, which copies into JctObj(0), releases the temporary junction and
    ''' closes. OtherObjIndex and OtherJctType must be set first.
    ''' </summary>
    Friend Sub FromEdit_SetJctSameAsParent()
        Dim FilledGrid As Boolean

        mvarFormUsageType = formusageEnum.formusageJctParent

        'Create a new pipe object for the parent (temporary object) and fill it with the parent's data.
        'Then fill the grid with the pipe change properties and values.
        mvarTempJct = New JunctionCommon
        mvarTempJct.ThisIsATempObj = True

        Dim JctOrPumpCode As Integer
        Dim JctPipeData As String
        ' As in ShowJctSameAsParent, the type is set before the parent data is parsed.
        mvarTempJct.InitializeJctType(OtherJctType)

        ScenarioMgr.GetParentJctInfo(OtherObjIndex, JctOrPumpCode, JctPipeData)

        mvarTempJct.ParseData(JctPipeData, False, appNumbers.appNumberCurrent, 0, -1)

        FilledGrid = mvarTempJct.FillEditGrid(GRD_SpecificPipeChanges)
        ' Nothing is passed as the event argument, and neither of the handlers reached from here
        ' reads it.
        BTN_Select_All_Click(Me, Nothing)
        BTN_OK_Click(Me, Nothing)

    End Sub
    ''' <summary>
    ''' Pipe counterpart of FromEdit_SetJctSameAsParent. The temporary parent pipe is built and
    ''' every row checked before the OK handler copies into PipeObj(0). Any copy errors still appear
    ''' in the error list dialog, owned by this form. OtherObjIndex must be set first.
    ''' </summary>
    Friend Sub FromEdit_SetPipeSameAsParent()
        Dim FilledGrid As Boolean

        mvarFormUsageType = formusageEnum.formusagePipeParent

        'Create a new pipe object for the parent (temporary object) and fill it with the parent's data.
        'Then fill the grid with the pipe change properties and values.
        mvarTempPipe = New Pipe_Cls
        mvarTempPipe.ThisIsATempObj = True

        Dim PipeOrPumpCode As Integer
        Dim PipeData As String
        ' PipeData is parsed right after this call, so this call is what supplies the parent
        ' pipe's data.
        ScenarioMgr.GetParentPipeInfo(OtherObjIndex, PipeOrPumpCode, PipeData)

        mvarTempPipe.ParseData(PipeData, appNumbers.appNumberCurrent, 0)

        FilledGrid = mvarTempPipe.FillEditGrid(GRD_SpecificPipeChanges)
        ' Every row must be checked before OK runs, because CopyDataFromGrid copies only the
        ' checked rows.
        BTN_Select_All_Click(Me, Nothing)
        BTN_OK_Click(Me, Nothing)
    End Sub
End Class
