' Manages the user's custom fluid library in a dialog with three parts: a list of fluids, a text
' listing of the selected fluid's constants and curve fits, and an embedded quick graph of one
' property across the fluid's temperature range. Selecting a fluid in LST_Fluid rebuilds
' CurrentFluidObj from the library, fills LST_Properties and rebuilds the graph property combo. It
' then triggers a redraw through CMB_GraphPropertyTypes_SelectedIndexChanged. The add, rename,
' change-constants and delete handlers edit the library through shared routines, then reload the
' list or re-run the selection handler so the display matches stored data.
#Region "Imports"
Imports AFT.CodeBase
Imports System.Text
Imports System.Numerics
Imports DevExpress.XtraCharts
Imports DevExpress.Utils
#End Region

Partial Friend Class DBManage_Fluid_Form
    Inherits System.Windows.Forms.Form

#Region "Private data types"
    ''' <summary>
    ''' Row positions in a constants table, numbered from 0 in declaration order: header 0, Mw 1, Z
    ''' 2, Pc 3, Tc 4, acentric factor 5.
    ''' </summary>
    Private Enum FluidConstantsRowEnum
        FluidConstantsRowHeader
        FluidConstantsRowMw
        FluidConstantsRowZ
        FluidConstantsRowPc
        FluidConstantsRowTc
        FluidConstantsRowAcentricfactor
    End Enum
    ''' <summary>
    ''' Column positions for the same table, numbered from 0: description 0, value 1, units 2.
    ''' </summary>
    Private Enum FluidConstantsColEnum
        FluidConstantsColDescription
        FluidConstantsColValue
        FluidConstantsColUnits
    End Enum
#End Region

#Region "Declarations"
    ''' <summary>
    ''' Every handler here shares this object. LST_Fluid_SelectedIndexChanged replaces it with a
    ''' fresh Fluid and reloads it by the selected name, so the change, rename and graph code read
    ''' whatever that handler last loaded. The add and delete handlers also replace it outright.
    ''' </summary>
    Friend CurrentFluidObj As Fluid                                      'Current fluid object
    ''' <summary>
    ''' Created once with the form and docked into Panel1 on load. BTN_Graph_Click clears and
    ''' refills its chart and labels on each redraw rather than creating a new graph.
    ''' </summary>
    Private FORMQuickGraph As New QuickGraph_Form(True)                  'A quick graph use to review the current fluid properties graphically
    ''' <summary>
    ''' Set for the whole of LoadPhysicalPropertyTypes. The selection changes caused by clearing and
    ''' refilling CMB_GraphPropertyTypes then do not each trigger a redraw of a half-built list.
    ''' </summary>
    Private LoadingPropertyTypes As Boolean = False                      'True if we are currently loading property types into the graph property types combo
#End Region

#Region "Form Management"
    ''' <summary>
    ''' Creates a new custom fluid. In Jalbelia slurry mode the user first chooses between the
    ''' application's own fluid type and a Bayer liquor; in other modes a plain new Fluid is used.
    ''' Only the AFTFluid type goes on to the curve fit dialog, which collects the property data. On
    ''' OK the fluid is added to the library, appended to LST_Fluid and selected, and the selection
    ''' handler then reloads it.
    ''' </summary>
    Private Sub BTN_AddFluid_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_AddFluid.Click
        ' When EXE_Mode is set, any runtime error in this handler skips to the next statement
        ' instead of stopping it, so later steps still run after one fails.
        If EXE_Mode Then On Error Resume Next
        ' Saved so the cursor the user had can be put back on the normal paths through the
        ' handler.
        Dim PreviousCursor As Cursor = System.Windows.Forms.Cursor.Current

        If SlurryMode() = slurrymodeEnum.slurrymodeJalbelia Then

            ' The normal cursor is shown while the user makes the choice in the dialog.
            Cursor.Current = Cursors.Default
            Dim ChooseTypeForm As New General_RadioButtons_Form
            With ChooseTypeForm
                .Text = "New Fluid Type"
                .ShowCancel = True
                .ShowRemember = False
                .LBL_GeneralOptions.Text = "Choose the type of fluid to add to the Fluid Library."
                ' Two radio options, with the first checked, so pressing OK without touching them
                ' keeps the default fluid type.
                .NumOptions = 2
                .OPT_GeneralOptions_Option1.Text = AFTAppName & " Fluid Type"
                .OPT_GeneralOptions_Option2.Text = "Bayer Liquor"
                .OPT_GeneralOptions_Option1.Checked = True
                .ArrangeForm(False)
            End With

            Dim DialogResOk As DialogResult = ChooseTypeForm.ShowDialog()
            ' The cursor is restored as soon as the dialog closes, before both the cancel exit and
            ' the rest of the flow.
            System.Windows.Forms.Cursor.Current = PreviousCursor
            ' Cancel disposes the choice form and leaves CurrentFluidObj as it was.
            If Not DialogResOk = Windows.Forms.DialogResult.OK Then
                ChooseTypeForm.Dispose()
                Exit Sub
            End If

            CurrentFluidObj = Nothing
            CurrentFluidObj = New Fluid
            ' When OptChosen is 1 the type becomes bayerSolutionOrMEC. The Select Case below has
            ' only an AFTFluid branch, so for that type the handler just restores the cursor and
            ' ends.
            If ChooseTypeForm.OptChosen = 1 Then
                CurrentFluidObj.FluidType = FluidType.bayerSolutionOrMEC
            End If
            ' The choice form is disposed only after OptChosen has been read from it.
            ChooseTypeForm.Dispose()
        Else
            CurrentFluidObj = Nothing
            CurrentFluidObj = New Fluid
        End If

        Select Case CurrentFluidObj.FluidType
        Case FluidType.AFTFluid
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' The fluid is created afresh inside this branch, so anything set on the earlier
            ' instance is dropped. DBSourceNum is set to 2 before the curve fit form sees the
            ' fluid; that number later picks the DatabaseObj entry whose fluids field is marked.
            CurrentFluidObj = Nothing
            CurrentFluidObj = New Fluid
            CurrentFluidObj.DBSourceNum = 2

            Dim FormCurveFit As New CurveFit_Form
            ' False is passed for a new fluid; the change-constants handler passes True when
            ' editing an existing one.
            FormCurveFit.ShowFluidPropertyData(Me, CurrentFluidObj, False)

            'Make sure curvefit is always on top of Database Manage form for addition of custom fluid properties
            Dim DialogResOk As DialogResult = FormCurveFit.ShowDialog(Me)
            Me.BringToFront()
            ' Cancel disposes the curve fit form and adds nothing; CurrentFluidObj keeps the blank
            ' fluid.
            If Not DialogResOk = Windows.Forms.DialogResult.OK Then
                System.Windows.Forms.Cursor.Current = Cursors.Default
                DisposeControls(FormCurveFit)
                Exit Sub
            End If
            ' The data entered in the dialog is copied into CurrentFluidObj only after OK. The
            ' form must still exist at this point, so it is disposed at the end of the branch.
            FormCurveFit.XferFluidDataFromForm(CurrentFluidObj)

            ' AddCustomFluid stores the fluid in the library. The list entry's value is
            ' NumCustomFluids as read after that call, the same kind of index Load_User_Fluids
            ' binds to each entry.
            AddCustomFluid(CurrentFluidObj)
            LST_Fluid.RENVEVIAListAdd(CurrentFluidObj.FluidName, NumCustomFluids)
            ' Resetting to -1 first makes the next assignment a real change even when the found
            ' index equals the current one. The selection handler therefore runs and reloads the
            ' new fluid from the library.
            LST_Fluid.SelectedIndex = -1
            LST_Fluid.SelectedIndex = Find_ListBox_ListIndex(LST_Fluid, CurrentFluidObj.FluidName, False, False)
            ' A DBSourceNum of 0 or less marks no database.
            If CurrentFluidObj.DBSourceNum > 0 Then
                DatabaseObj(CurrentFluidObj.DBSourceNum).DBField(DatabaseObject.dbFieldTypes.dbFieldFluids) = DatabaseObject.dbFieldStatusEnum.dbFieldConnected            'Set status to say the database has been altered
            End If

            Cursor.Current = Cursors.Default
            DisposeControls(FormCurveFit)
        End Select
        ' Reached on the AFTFluid path and for any fluid type the Select Case does not handle.
        System.Windows.Forms.Cursor.Current = PreviousCursor
    End Sub
    ''' <summary>
    ''' Lets the user edit the property data of the selected fluid in the curve fit dialog. The
    ''' guards reject an empty selection and, in EXE_Mode, a read-only fluid. The fluid is then
    ''' reloaded so the dialog starts from stored data, and general-equation template data must be
    ''' removed with the user's consent. On OK, matching project fluids are flagged, the edits are
    ''' written back, and the selection handler runs again to show what was saved.
    ''' </summary>
    Private Sub BTN_ChangeFluidConstants_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_ChangeFluidConstants.Click
        ' Same EXE_Mode error handling as in the add handler: a failing statement is skipped and
        ' the next one runs.
        If EXE_Mode Then On Error Resume Next
        Dim DialogRes As DialogResult
        Dim FluidSaveIndex As Integer
        Dim DialogResOkCancel As DialogResult
        Dim DBSourceNum As Integer
        Dim FluidName As String
        ' SelectedIndex below 0 means nothing is selected; leaving here avoids reading
        ' SelectedItem when there is no item.
        If LST_Fluid.SelectedIndex < 0 Then
            Dim MsgTxt As String = "No Fluid is currently selected."
            Common_Mod.ShowMessage(MsgTxt, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
            Exit Sub
        End If

        ' The list entry's Value is the index into CustomFluidObj. Here the read-only block
        ' applies only when EXE_Mode is set, while the rename and delete handlers block read-only
        ' fluids in every mode.
        If CustomFluidObj(LST_Fluid.SelectedItem.Value).FluidReadOnly And EXE_Mode Then
            Dim MsgTxt As String = "Data for this fluid cannot be changed because it is in a read-only file."
            Common_Mod.ShowMessage(MsgTxt, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
            Exit Sub
        End If
        ' Calling the selection handler directly refills CurrentFluidObj from the library before
        ' the type check and the dialog, discarding anything left from earlier.
        LST_Fluid_SelectedIndexChanged(LST_Fluid, New System.EventArgs())
        ' Captured before the dialog can alter the fluid. ChangeCustomFluidData receives this
        ' name, not whatever CurrentFluidObj holds afterwards.
        FluidName = LST_Fluid.Text

        Select Case CurrentFluidObj.FluidType
        Case FluidType.AFTFluid
            ' General-equation data must be cleared before the dialog opens. Declining leaves the
            ' fluid unchanged and ends the handler.
            If FluidHasAwkData() Then
                Dim Msg As New StringBuilder()
                Msg.Append("The fluid data you want to change has content that is no longer supported in ").Append(AFTAppName).Append(".")
                Msg.Append(" This applies to the ability to specify fluid data as a General Equation. Now only polynomial based data is accepted.")
                Msg.Append(" If you proceed with changing this fluid data, the unsupported data will be deleted. Do you want to continue?")
                Dim MsgText As String = Msg.ToString()
                DialogRes = Common_Mod.ShowMessage(MsgText, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
                If DialogRes = System.Windows.Forms.DialogResult.Yes Then
                    ' DeleteAwkData changes only CurrentFluidObj in memory; nothing reaches the
                    ' library unless the dialog below ends with OK.
                    DeleteAwkData()
                Else
                    Exit Sub
                End If
            End If

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Dim FormCurveFit As New CurveFit_Form    'create new instance of dialog
            ' True marks an edit of an existing fluid; the add handler passes False.
            FormCurveFit.ShowFluidPropertyData(Me, CurrentFluidObj, True)
            DialogResOkCancel = FormCurveFit.ShowDialog(Me) 'show it as a modal dialog
            Me.BringToFront()

            If DialogResOkCancel = Windows.Forms.DialogResult.OK Then
                'alert the StartupForm that the File currently opened has been altered
                Dim StartupForm As LibraryMgr_Form
                ' Index 0 of SystemData.ProjectFluid is skipped. Each project fluid with a
                ' matching name sets FluidInUseWasAltered on the parent LibraryMgr_Form, and a
                ' second match just sets it again. The name compared is the one before the
                ' dialog's data is transferred into CurrentFluidObj.
                For FluidSaveIndex = 1 To SystemData.ProjectFluid.Length() - 1
                    If SystemData.ProjectFluid(FluidSaveIndex).FluidName = CurrentFluidObj.FluidName Then
                        StartupForm = CType(Me.ParentForm, LibraryMgr_Form)
                        StartupForm.FluidInUseWasAltered = True
                    End If
                Next FluidSaveIndex
                'Save Data
                FormCurveFit.XferFluidDataFromForm(CurrentFluidObj)
                ' The database source comes from the library entry behind the selected item, not
                ' from CurrentFluidObj.
                FluidSaveIndex = LST_Fluid.SelectedItem.Value
                DBSourceNum = CustomFluidObj(FluidSaveIndex).DBSourceNum
                ChangeCustomFluidData(DBSourceNum, CurrentFluidObj, FluidName)
            End If
            ' Runs after both OK and Cancel, so the listing always shows stored data. After a
            ' cancel this also brings back any template data that was cleared only in memory.
            LST_Fluid_SelectedIndexChanged(LST_Fluid, New System.EventArgs())
            DisposeControls(FormCurveFit)
        End Select
        ' Also reached when the fluid type has no branch above.
        System.Windows.Forms.Cursor.Current = Cursors.Default
        With BTN_Close          'set focus to the Close button
            ' Focus moves to Close only when that button is both enabled and visible.
            If .Enabled And .Visible Then .Focus()
        End With
    End Sub
    ''' <summary>
    ''' Renames the selected fluid. After rejecting an empty selection or a read-only fluid, it
    ''' reloads the fluid and asks for a name in a text box prefilled with the current one. An
    ''' unchanged name does nothing, a name already in the library is refused with a message, and a
    ''' blank or whitespace-only name is ignored silently. Otherwise ChngCstmFluidName renames the
    ''' fluid, and the list is rebuilt with the renamed entry reselected.
    ''' </summary>
    Private Sub BTN_ChangeFluidName_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_ChangeFluidName.Click
        If EXE_Mode Then On Error Resume Next
        Dim FluidName As String
        Dim OldFluidName As String
        Dim FluidSaveIndex As Integer
        Dim OldDBSourceNum As Integer

        If LST_Fluid.SelectedIndex < 0 Then
            Dim MsgTxt As String = "No Fluid is currently selected."
            Common_Mod.ShowMessage(MsgTxt, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
            Exit Sub

        ElseIf CustomFluidObj(LST_Fluid.SelectedItem.Value).FluidReadOnly Then
            Dim MsgTxt As String = "Data for this fluid cannot be changed because it is in a read-only file."
            Common_Mod.ShowMessage(MsgTxt, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
            Exit Sub
        End If
        ' Refreshes CurrentFluidObj so its name can be overwritten below and used to find the item
        ' again after the list is rebuilt.
        LST_Fluid_SelectedIndexChanged(LST_Fluid, New System.EventArgs())

        Dim NameForm As New General_Textbox_Form
        With NameForm
            .Text = "Custom Fluid Name"
            .TXT_Name.Text = LST_Fluid.Text
            Dim DialogResOk As System.Windows.Forms.DialogResult = .ShowDialog()
            If DialogResOk = Windows.Forms.DialogResult.OK Then
                Cursor.Current = Cursors.WaitCursor 'change From Default (potentially Long Process)
                ' Text identical to the listed name counts as no change, and nothing is written.
                If .TXT_Name.Text = LST_Fluid.Text Then
                    'Name not changed - Do Nothing
                ElseIf GetCustomFluidIndex(.TXT_Name.Text) > 0 Then
                    'Let the user Re-enter the Name until they quit or enter a valid choice
                    Dim MsgTxt As String = "That name is already being used for a fluid."
                    Common_Mod.ShowMessage(MsgTxt, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                Else
                    ' An empty or whitespace-only name falls through here with no message and no
                    ' rename.
                    If Not String.IsNullOrWhiteSpace(.TXT_Name.Text) Then
                        ' The old name and source are read from the library entry before the
                        ' rename, because ChngCstmFluidName needs them to locate the stored fluid.
                        OldFluidName = CustomFluidObj(LST_Fluid.SelectedItem.Value).FluidName
                        OldDBSourceNum = CustomFluidObj(LST_Fluid.SelectedItem.Value).DBSourceNum

                        'This routine checks for and changes all occurances of the fluid in the pipes in the application
                        ChngCstmFluidName(OldDBSourceNum, OldFluidName, .TXT_Name.Text, FluidSaveIndex)
                        ' Updated in memory so Find_ListBox_ListIndex can locate the renamed entry
                        ' once Load_User_Fluids has rebuilt the list.
                        CurrentFluidObj.FluidName = .TXT_Name.Text

                        'change the name for the current Fluid object
                        Load_User_Fluids()
                        'Select the newly named fluid item in the GUI
                        LST_Fluid.SelectedIndex = Find_ListBox_ListIndex(LST_Fluid, CurrentFluidObj.FluidName, False, False)

                        System.Windows.Forms.Cursor.Current = Cursors.Default
                    End If
                End If
            End If
        End With
        ' Disposed on every path through the dialog, including cancel and a refused name.
        NameForm.Dispose()
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
    Private Sub BTN_Close_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_Close.Click

    End Sub
    ''' <summary>
    ''' Deletes the selected fluid from its user data file after the user confirms. Read-only fluids
    ''' and an empty selection are refused. After DelCstmFluid, CurrentFluidObj becomes a blank
    ''' fluid, the fluid list is rebuilt, and LST_Properties is emptied by a bind start and end with
    ''' nothing added between them.
    ''' </summary>
    Private Sub BTN_DeleteFluid_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_DeleteFluid.Click
        If EXE_Mode Then On Error Resume Next
        Dim DBSourceNum As Integer
        Dim MsgText As String
        Dim DialogRes As DialogResult

        If LST_Fluid.SelectedIndex < 0 Then
            MsgText = "No Fluid is currently selected."
            Common_Mod.ShowMessage(MsgText, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
            Exit Sub

        ElseIf CustomFluidObj(LST_Fluid.SelectedItem.Value).FluidReadOnly Then
            MsgText = "This fluid cannot be deleted because it is in a read-only file."
            Common_Mod.ShowMessage(MsgText, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
            Exit Sub
        End If

        Dim Msg As New StringBuilder()
        Msg.Append("Deleting Fluid '").Append(LST_Fluid.Text).Append("' will remove all data for this fluid from the user data file. Are sure you want to delete this fluid?")
        MsgText = Msg.ToString()
        ' Button2, the No button, is the default, so pressing Enter on the prompt does not delete
        ' anything.
        DialogRes = Common_Mod.ShowMessage(MsgText, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button2, Nothing, Nothing)
        ' Declining returns focus to Close when that button can take it and changes nothing.
        If DialogRes = Windows.Forms.DialogResult.No Then
            With BTN_Close              'set focus to the Close button
                If .Enabled And .Visible Then .Focus()
            End With
            Exit Sub
        Else
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        End If

        ' The source number must be read before DelCstmFluid removes the entry. The fluid is
        ' identified to DelCstmFluid by that source and its listed name.
        DBSourceNum = CustomFluidObj(LST_Fluid.SelectedItem.Value).DBSourceNum
        DelCstmFluid(DBSourceNum, LST_Fluid.Text)
        CurrentFluidObj = Nothing
        CurrentFluidObj = New Fluid
        Load_User_Fluids()

        LST_Properties.BindStart()
        LST_Properties.BindEnd()

        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Redraws the quick graph for the property chosen in CMB_GraphPropertyTypes. The combo value
    ''' is a fluidPropertyTypeEnum, or 100 plus an enthalpy curve index, or 200 plus a density table
    ''' curve index. For the property's fit type it writes the title, equation and constants into
    ''' the graph labels. It then either copies the constants into Coeff or picks a raw data column,
    ''' samples the curve from MinTemp to MaxTemp and adds it as one line series with rounded axis
    ''' ranges.
    ''' </summary>
    Private Sub BTN_Graph_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_Graph.Click
        ' Under EXE_Mode a failing statement is skipped and drawing carries on with the next.
        If EXE_Mode Then On Error Resume Next
        Dim index, j As Integer
        Dim Xmax, Xmin, X As Single
        Dim Y As Single
        Dim YOld As Single
        Dim XOld As Single
        Dim Increment As Single
        Dim PropertyTypeFlag As Integer
        Dim DBOffset As Integer
        Dim DataColumn As Integer
        Dim GraphPropertyIndex As Integer
        Dim ValidCurve As Boolean
        ' Five coefficients at indices 0 to 4. The array is new and zeroed on each call, so a fit
        ' that fills fewer (the Mu function uses four) leaves the rest at 0.
        Dim Coeff(4) As Single
        Dim XValues As RawDataSet

        ' With no fluid selected the chart is emptied, and the labels keep their previous text.
        If LST_Fluid.SelectedIndex < 0 Then
            FORMQuickGraph.GRA_Curve.Series.Clear()
            Exit Sub
        End If

        'Setup the graph
        GraphPropertyIndex = CMB_GraphPropertyTypes.RENVEVIAListSelectedValue
        With FORMQuickGraph
            .LBL_Text_0.Text = CurrentFluidObj.FluidName
            .GRA_Curve.SetDefaultStyle(True, Nothing, Nothing)
            .GRA_Curve.Series.Clear()
        End With

        ' Both strings come from FluidIndVarText, with flag 0 and flag 1. By their use, the first
        ' becomes the X axis title and the second the variable letter in the displayed equations.
        Dim XAxisText As String = FluidIndVarText(CurrentFluidObj.IndependentVariableType, True, 0)
        Dim XCoeffLetter As String = FluidIndVarText(CurrentFluidObj.IndependentVariableType, True, 1)
        ' Temperature-like variables, including magnetic field, electric field and unknown, are
        ' labelled with TemperatureUnits. Concentration and solids are labelled as percent, and
        ' any other type keeps the bare text.
        Select Case CurrentFluidObj.IndependentVariableType
        Case FluidIndVarEnum.fluidIndVarTemperature,
            FluidIndVarEnum.fluidIndVarMagneticField,
            FluidIndVarEnum.fluidIndVarElectricField,
            FluidIndVarEnum.fluidIndVarUnknown
            XAxisText = XAxisText & " (" & CurrentFluidObj.TemperatureUnits & ")"
        Case FluidIndVarEnum.fluidIndVarConCPerC
            XAxisText = XAxisText & " (%)"
        Case FluidIndVarEnum.fluidIndVarSolids
            XAxisText = XAxisText & " (%)"
        End Select

        Dim GraphTextVariable As String = ""
        Dim GraphYAxisTitle As String = ""
        ' Each property branch follows the same pattern. Per fit type it writes label text and
        ' then either fills Coeff or sets XValues and DataColumn; afterwards the Y axis title and
        ' PropertyTypeFlag are set whatever the fit type. The labels are not cleared first, so a
        ' fit type that writes no labels leaves the previous graph's text in place.
        Select Case GraphPropertyIndex
        Case fluidPropertyTypeEnum.fluidPropertyDensity
            Select Case CurrentFluidObj.DensityCurveFitType
            Case FluidCurveType.functionLogTemplate
                FORMQuickGraph.LBL_Text_1.Text = "Function, Rho (" & CurrentFluidObj.DensityUnits & ") vs. " & XAxisText
                FORMQuickGraph.LBL_Text_2.Text = "Rho(" & XCoeffLetter & ") = 10^(a + b /" & XCoeffLetter & " + c * Log10(" & XCoeffLetter & ") + d" & XCoeffLetter & " + e" & XCoeffLetter & "^2)"
                FORMQuickGraph.LBL_Text_3.Text = "a: " & ToSTR(CurrentFluidObj.DensityConstant(0))
                FORMQuickGraph.LBL_Text_4.Text = "b: " & ToSTR(CurrentFluidObj.DensityConstant(1))
                FORMQuickGraph.LBL_Text_5.Text = "c: " & ToSTR(CurrentFluidObj.DensityConstant(2))
                FORMQuickGraph.LBL_Text_6.Text = "d: " & ToSTR(CurrentFluidObj.DensityConstant(3))
                FORMQuickGraph.LBL_Text_7.Text = "e: " & ToSTR(CurrentFluidObj.DensityConstant(4))
                ' Constants are copied in the order a to e, so the evaluator later receives them
                ' as Coeff(0) to Coeff(4).
                For index = 0 To 4
                    Coeff(index) = CurrentFluidObj.DensityConstant(index)
                Next
            Case FluidCurveType.polynomialDataType
                FORMQuickGraph.LBL_Text_1.Text = "Polynomial, Rho (" & CurrentFluidObj.DensityUnits & ") vs. " & XAxisText
                FORMQuickGraph.LBL_Text_2.Text = "Rho(" & XCoeffLetter & ") = a + b" & XCoeffLetter & " + c" & XCoeffLetter & "^2 + d" & XCoeffLetter & "^3 + e" & XCoeffLetter & "^4"
                FORMQuickGraph.LBL_Text_3.Text = "a: " & ToSTR(CurrentFluidObj.DensityConstant(0))
                FORMQuickGraph.LBL_Text_4.Text = "b: " & ToSTR(CurrentFluidObj.DensityConstant(1))
                FORMQuickGraph.LBL_Text_5.Text = "c: " & ToSTR(CurrentFluidObj.DensityConstant(2))
                FORMQuickGraph.LBL_Text_6.Text = "d: " & ToSTR(CurrentFluidObj.DensityConstant(3))
                FORMQuickGraph.LBL_Text_7.Text = "e: " & ToSTR(CurrentFluidObj.DensityConstant(4))
                For index = 0 To 4
                    Coeff(index) = CurrentFluidObj.DensityConstant(index)
                Next
            Case FluidCurveType.interpolatedDataType
                FORMQuickGraph.LBL_Text_1.Text = "X-Y Interpolated Data, Rho (" & CurrentFluidObj.DensityUnits & ") vs. " & XAxisText
                XValues = CurrentFluidObj.RawDataSet
                DataColumn = GraphPropertyIndex + 1 '1 for X, but 2 for first Y value
            End Select
            GraphYAxisTitle = "Rho (" & CurrentFluidObj.DensityUnits & ")"
            ' From here on PropertyTypeFlag holds the fit type, a FluidCurveType value, and it
            ' alone decides how each point is evaluated in the sampling loop.
            PropertyTypeFlag = CurrentFluidObj.DensityCurveFitType
        Case fluidPropertyTypeEnum.fluidPropertyViscosity
            Select Case CurrentFluidObj.ViscosityCurveFitType
            Case FluidCurveType.polynomialDataType
                FORMQuickGraph.LBL_Text_1.Text = "Polynomial, Mu (" & CurrentFluidObj.ViscosityUnits & ") vs. " & XAxisText
                FORMQuickGraph.LBL_Text_2.Text = "Mu(" & XCoeffLetter & ") = a + b" & XCoeffLetter & " + c" & XCoeffLetter & "^2 + d" & XCoeffLetter & "^3 + e" & XCoeffLetter & "^4"
                FORMQuickGraph.LBL_Text_3.Text = "a: " & ToSTR(CurrentFluidObj.ViscosityConstant(0))
                FORMQuickGraph.LBL_Text_4.Text = "b: " & ToSTR(CurrentFluidObj.ViscosityConstant(1))
                FORMQuickGraph.LBL_Text_5.Text = "c: " & ToSTR(CurrentFluidObj.ViscosityConstant(2))
                FORMQuickGraph.LBL_Text_6.Text = "d: " & ToSTR(CurrentFluidObj.ViscosityConstant(3))
                FORMQuickGraph.LBL_Text_7.Text = "e: " & ToSTR(CurrentFluidObj.ViscosityConstant(4))
                For index = 0 To 4
                    Coeff(index) = CurrentFluidObj.ViscosityConstant(index)
                Next
            Case FluidCurveType.interpolatedDataType
                FORMQuickGraph.LBL_Text_1.Text = "X-Y Interpolated Data, Mu (" & CurrentFluidObj.ViscosityUnits & ") vs. " & XAxisText
                XValues = CurrentFluidObj.RawDataSet
                DataColumn = GraphPropertyIndex + 1 '1 for X, but 2 for first Y value
            ' The Mu function form has four constants. Only LBL_Text_3 to LBL_Text_6 are written
            ' and Coeff(4) stays 0, while LBL_Text_7 keeps whatever it showed before.
            Case FluidCurveType.functionMuType
                FORMQuickGraph.LBL_Text_1.Text = "Function, Mu (" & CurrentFluidObj.ViscosityUnits & ") vs. " & XAxisText
                FORMQuickGraph.LBL_Text_2.Text = "Mu(" & XCoeffLetter & ") = 10^(a + b /" & XCoeffLetter & " + c *" & XCoeffLetter & " + d" & XCoeffLetter & "^2)"
                FORMQuickGraph.LBL_Text_3.Text = "a: " & ToSTR(CurrentFluidObj.ViscosityConstant(0))
                FORMQuickGraph.LBL_Text_4.Text = "b: " & ToSTR(CurrentFluidObj.ViscosityConstant(1))
                FORMQuickGraph.LBL_Text_5.Text = "c: " & ToSTR(CurrentFluidObj.ViscosityConstant(2))
                FORMQuickGraph.LBL_Text_6.Text = "d: " & ToSTR(CurrentFluidObj.ViscosityConstant(3))
                For index = 0 To 3
                    Coeff(index) = CurrentFluidObj.ViscosityConstant(index)
                Next
            Case FluidCurveType.functionLogTemplate
                FORMQuickGraph.LBL_Text_1.Text = "Function, Mu (" & CurrentFluidObj.ViscosityUnits & ") vs. " & XAxisText
                FORMQuickGraph.LBL_Text_2.Text = "Mu(" & XCoeffLetter & ") = 10^(a + b /" & XCoeffLetter & " + c * Log10(" & XCoeffLetter & ") + d" & XCoeffLetter & " + e" & XCoeffLetter & "^2)"
                FORMQuickGraph.LBL_Text_3.Text = "a: " & ToSTR(CurrentFluidObj.ViscosityConstant(0))
                FORMQuickGraph.LBL_Text_4.Text = "b: " & ToSTR(CurrentFluidObj.ViscosityConstant(1))
                FORMQuickGraph.LBL_Text_5.Text = "c: " & ToSTR(CurrentFluidObj.ViscosityConstant(2))
                FORMQuickGraph.LBL_Text_6.Text = "d: " & ToSTR(CurrentFluidObj.ViscosityConstant(3))
                FORMQuickGraph.LBL_Text_7.Text = "e: " & ToSTR(CurrentFluidObj.ViscosityConstant(4))
                For index = 0 To 4
                    Coeff(index) = CurrentFluidObj.ViscosityConstant(index)
                Next
            ' These fit types write no labels and no coefficients; the sampling loop still
            ' evaluates them through GetCstmFluidProp, with an all-zero Coeff.
            Case FluidCurveType.angaretisDataType
            Case FluidCurveType.andradeApproxDataType
            End Select
            GraphYAxisTitle = "Mu (" & CurrentFluidObj.ViscosityUnits & ")"
            PropertyTypeFlag = CurrentFluidObj.ViscosityCurveFitType
        Case fluidPropertyTypeEnum.fluidPropertySpecificHeat
            Select Case CurrentFluidObj.SpecificHeatCurveFitType
            Case FluidCurveType.polynomialDataType
                FORMQuickGraph.LBL_Text_1.Text = "Polynomial, Cp (" & CurrentFluidObj.SpecificHeatUnits & ") vs. " & XAxisText
                FORMQuickGraph.LBL_Text_2.Text = "Cp(" & XCoeffLetter & ") = a + b" & XCoeffLetter & " + c" & XCoeffLetter & "^2 + d" & XCoeffLetter & "^3 + e" & XCoeffLetter & "^4"
                FORMQuickGraph.LBL_Text_3.Text = "a: " & ToSTR(CurrentFluidObj.SpecificHeatConstant(0))
                FORMQuickGraph.LBL_Text_4.Text = "b: " & ToSTR(CurrentFluidObj.SpecificHeatConstant(1))
                FORMQuickGraph.LBL_Text_5.Text = "c: " & ToSTR(CurrentFluidObj.SpecificHeatConstant(2))
                FORMQuickGraph.LBL_Text_6.Text = "d: " & ToSTR(CurrentFluidObj.SpecificHeatConstant(3))
                FORMQuickGraph.LBL_Text_7.Text = "e: " & ToSTR(CurrentFluidObj.SpecificHeatConstant(4))
                For index = 0 To 4
                    Coeff(index) = CurrentFluidObj.SpecificHeatConstant(index)
                Next
            Case FluidCurveType.interpolatedDataType
                FORMQuickGraph.LBL_Text_1.Text = "X-Y Interpolated Data, Cp (" & CurrentFluidObj.SpecificHeatUnits & ") vs. " & XAxisText
                XValues = CurrentFluidObj.RawDataSet
                DataColumn = GraphPropertyIndex + 1 '1 for X, but 2 for first Y value
            Case FluidCurveType.functionLogTemplate
                FORMQuickGraph.LBL_Text_1.Text = "Function, Cp (" & CurrentFluidObj.SpecificHeatUnits & ") vs. " & XAxisText
                FORMQuickGraph.LBL_Text_2.Text = "Cp(" & XCoeffLetter & ") = 10^(a + b /" & XCoeffLetter & " + c * Log10(" & XCoeffLetter & ") + d" & XCoeffLetter & " + e" & XCoeffLetter & "^2)"
                FORMQuickGraph.LBL_Text_3.Text = "a: " & ToSTR(CurrentFluidObj.SpecificHeatConstant(0))
                FORMQuickGraph.LBL_Text_4.Text = "b: " & ToSTR(CurrentFluidObj.SpecificHeatConstant(1))
                FORMQuickGraph.LBL_Text_5.Text = "c: " & ToSTR(CurrentFluidObj.SpecificHeatConstant(2))
                FORMQuickGraph.LBL_Text_6.Text = "d: " & ToSTR(CurrentFluidObj.SpecificHeatConstant(3))
                FORMQuickGraph.LBL_Text_7.Text = "e: " & ToSTR(CurrentFluidObj.SpecificHeatConstant(4))
                For index = 0 To 4
                    Coeff(index) = CurrentFluidObj.SpecificHeatConstant(index)
                Next
            End Select
            GraphYAxisTitle = "Cp (" & CurrentFluidObj.SpecificHeatUnits & ")"
            PropertyTypeFlag = CurrentFluidObj.SpecificHeatCurveFitType
        Case fluidPropertyTypeEnum.fluidPropertyConductivity
            Select Case CurrentFluidObj.ThermalConductivityCurveFitType
            Case FluidCurveType.functionLogTemplate
                FORMQuickGraph.LBL_Text_1.Text = "Function, kt (" & CurrentFluidObj.ThermalConductivityUnits & ") vs. " & XAxisText
                FORMQuickGraph.LBL_Text_2.Text = "kt(" & XCoeffLetter & ") = 10^(a + b /" & XCoeffLetter & " + c * Log10(" & XCoeffLetter & ") + d" & XCoeffLetter & " + e" & XCoeffLetter & "^2)"
                FORMQuickGraph.LBL_Text_3.Text = "a: " & ToSTR(CurrentFluidObj.ThermalConductivityConstant(0))
                FORMQuickGraph.LBL_Text_4.Text = "b: " & ToSTR(CurrentFluidObj.ThermalConductivityConstant(1))
                FORMQuickGraph.LBL_Text_5.Text = "c: " & ToSTR(CurrentFluidObj.ThermalConductivityConstant(2))
                FORMQuickGraph.LBL_Text_6.Text = "d: " & ToSTR(CurrentFluidObj.ThermalConductivityConstant(3))
                FORMQuickGraph.LBL_Text_7.Text = "e: " & ToSTR(CurrentFluidObj.ThermalConductivityConstant(4))
                For index = 0 To 4
                    Coeff(index) = CurrentFluidObj.ThermalConductivityConstant(index)
                Next
            Case FluidCurveType.polynomialDataType
                FORMQuickGraph.LBL_Text_1.Text = "Polynomial, kt (" & CurrentFluidObj.ThermalConductivityUnits & ") vs. " & XAxisText
                FORMQuickGraph.LBL_Text_2.Text = "kt(" & XCoeffLetter & ") = a + b" & XCoeffLetter & " + c" & XCoeffLetter & "^2 + d" & XCoeffLetter & "^3 + e" & XCoeffLetter & "^4"
                FORMQuickGraph.LBL_Text_3.Text = "a: " & ToSTR(CurrentFluidObj.ThermalConductivityConstant(0))
                FORMQuickGraph.LBL_Text_4.Text = "b: " & ToSTR(CurrentFluidObj.ThermalConductivityConstant(1))
                FORMQuickGraph.LBL_Text_5.Text = "c: " & ToSTR(CurrentFluidObj.ThermalConductivityConstant(2))
                FORMQuickGraph.LBL_Text_6.Text = "d: " & ToSTR(CurrentFluidObj.ThermalConductivityConstant(3))
                FORMQuickGraph.LBL_Text_7.Text = "e: " & ToSTR(CurrentFluidObj.ThermalConductivityConstant(4))
                For index = 0 To 4
                    Coeff(index) = CurrentFluidObj.ThermalConductivityConstant(index)
                Next
            Case FluidCurveType.interpolatedDataType
                FORMQuickGraph.LBL_Text_1.Text = "X-Y Interpolated Data, kt (" & CurrentFluidObj.ThermalConductivityUnits & ") vs. " & XAxisText
                XValues = CurrentFluidObj.RawDataSet
                DataColumn = GraphPropertyIndex + 1 '1 for X, but 2 for first Y value
            End Select
            GraphYAxisTitle = "kt (" & CurrentFluidObj.ThermalConductivityUnits & ")"
            PropertyTypeFlag = CurrentFluidObj.ThermalConductivityCurveFitType
        Case fluidPropertyTypeEnum.fluidPropertyVaporPressure
            Select Case CurrentFluidObj.VaporPressureCurveFitType
            Case FluidCurveType.polynomialDataType
                FORMQuickGraph.LBL_Text_1.Text = "Polynomial, Pv (" & CurrentFluidObj.VaporPressureUnits & ") vs. " & XAxisText
                FORMQuickGraph.LBL_Text_2.Text = "Pv(" & XCoeffLetter & ") = a + b" & XCoeffLetter & " + c" & XCoeffLetter & "^2 + d" & XCoeffLetter & "^3 + e" & XCoeffLetter & "^4"
                FORMQuickGraph.LBL_Text_3.Text = "a: " & ToSTR(CurrentFluidObj.VaporPressureConstant(0))
                FORMQuickGraph.LBL_Text_4.Text = "b: " & ToSTR(CurrentFluidObj.VaporPressureConstant(1))
                FORMQuickGraph.LBL_Text_5.Text = "c: " & ToSTR(CurrentFluidObj.VaporPressureConstant(2))
                FORMQuickGraph.LBL_Text_6.Text = "d: " & ToSTR(CurrentFluidObj.VaporPressureConstant(3))
                FORMQuickGraph.LBL_Text_7.Text = "e: " & ToSTR(CurrentFluidObj.VaporPressureConstant(4))
                For index = 0 To 4
                    Coeff(index) = CurrentFluidObj.VaporPressureConstant(index)
                Next
            Case FluidCurveType.interpolatedDataType
                FORMQuickGraph.LBL_Text_1.Text = "X-Y Interpolated Data, Pv (" & CurrentFluidObj.VaporPressureUnits & ") vs. " & XAxisText
                XValues = CurrentFluidObj.RawDataSet
                DataColumn = GraphPropertyIndex + 1 '1 for X, but 2 for first Y value
            ' The label for this fit type shows a natural log term, while the log template below
            ' shows Log10. Points for this type come from GetVaporPressureValue rather than from
            ' Coeff.
            Case FluidCurveType.vaporPressureFunctionType
                FORMQuickGraph.LBL_Text_1.Text = "Function, Pv (" & CurrentFluidObj.VaporPressureUnits & ") vs. " & XAxisText
                FORMQuickGraph.LBL_Text_2.Text = "Pv(" & XCoeffLetter & ") = 10^(a + b /" & XCoeffLetter & " + c * LN(" & XCoeffLetter & ") + d" & XCoeffLetter & " + e" & XCoeffLetter & "^2)"
                FORMQuickGraph.LBL_Text_3.Text = "a: " & ToSTR(CurrentFluidObj.VaporPressureConstant(0))
                FORMQuickGraph.LBL_Text_4.Text = "b: " & ToSTR(CurrentFluidObj.VaporPressureConstant(1))
                FORMQuickGraph.LBL_Text_5.Text = "c: " & ToSTR(CurrentFluidObj.VaporPressureConstant(2))
                FORMQuickGraph.LBL_Text_6.Text = "d: " & ToSTR(CurrentFluidObj.VaporPressureConstant(3))
                FORMQuickGraph.LBL_Text_7.Text = "e: " & ToSTR(CurrentFluidObj.VaporPressureConstant(4))
                For index = 0 To 4
                    Coeff(index) = CurrentFluidObj.VaporPressureConstant(index)
                Next
            Case FluidCurveType.functionLogTemplate
                FORMQuickGraph.LBL_Text_1.Text = "Function, Pv (" & CurrentFluidObj.VaporPressureUnits & ") vs. " & XAxisText
                FORMQuickGraph.LBL_Text_2.Text = "Pv(" & XCoeffLetter & ") = 10^(a + b /" & XCoeffLetter & " + c * Log10(" & XCoeffLetter & ") + d" & XCoeffLetter & " + e" & XCoeffLetter & "^2)"
                FORMQuickGraph.LBL_Text_3.Text = "a: " & ToSTR(CurrentFluidObj.VaporPressureConstant(0))
                FORMQuickGraph.LBL_Text_4.Text = "b: " & ToSTR(CurrentFluidObj.VaporPressureConstant(1))
                FORMQuickGraph.LBL_Text_5.Text = "c: " & ToSTR(CurrentFluidObj.VaporPressureConstant(2))
                FORMQuickGraph.LBL_Text_6.Text = "d: " & ToSTR(CurrentFluidObj.VaporPressureConstant(3))
                FORMQuickGraph.LBL_Text_7.Text = "e: " & ToSTR(CurrentFluidObj.VaporPressureConstant(4))
                For index = 0 To 4
                    Coeff(index) = CurrentFluidObj.VaporPressureConstant(index)
                Next
            ' As with the viscosity equivalents, these fit types write no labels or coefficients
            ' here.
            Case FluidCurveType.angaretisDataType
            Case FluidCurveType.davidsonHarrisonDataType
            Case FluidCurveType.functionAwkTemplate
            Case FluidCurveType.gsaDataType
            End Select
            GraphYAxisTitle = "Pv (" & CurrentFluidObj.VaporPressureUnits & ")"
            PropertyTypeFlag = CurrentFluidObj.VaporPressureCurveFitType
        Case fluidPropertyTypeEnum.fluidPropertyBulkModulus
            Select Case CurrentFluidObj.BulkModulusCurveFitType
            Case FluidCurveType.functionLogTemplate
                FORMQuickGraph.LBL_Text_1.Text = "Function, K (" & CurrentFluidObj.BulkModulusUnits & ") vs. " & XAxisText
                FORMQuickGraph.LBL_Text_2.Text = "K(" & XCoeffLetter & ") = 10^(a + b /" & XCoeffLetter & " + c * Log10(" & XCoeffLetter & ") + d" & XCoeffLetter & " + e" & XCoeffLetter & "^2)"
                FORMQuickGraph.LBL_Text_3.Text = "a: " & ToSTR(CurrentFluidObj.BulkModulusConstant(0))
                FORMQuickGraph.LBL_Text_4.Text = "b: " & ToSTR(CurrentFluidObj.BulkModulusConstant(1))
                FORMQuickGraph.LBL_Text_5.Text = "c: " & ToSTR(CurrentFluidObj.BulkModulusConstant(2))
                FORMQuickGraph.LBL_Text_6.Text = "d: " & ToSTR(CurrentFluidObj.BulkModulusConstant(3))
                FORMQuickGraph.LBL_Text_7.Text = "e: " & ToSTR(CurrentFluidObj.BulkModulusConstant(4))
                For index = 0 To 4
                    Coeff(index) = CurrentFluidObj.BulkModulusConstant(index)
                Next
            Case FluidCurveType.polynomialDataType
                FORMQuickGraph.LBL_Text_1.Text = "Polynomial, K (" & CurrentFluidObj.BulkModulusUnits & ") vs. " & XAxisText
                FORMQuickGraph.LBL_Text_2.Text = "K(" & XCoeffLetter & ") = a + b" & XCoeffLetter & " + c" & XCoeffLetter & "^2 + d" & XCoeffLetter & "^3 + e" & XCoeffLetter & "^4"
                FORMQuickGraph.LBL_Text_3.Text = "a: " & ToSTR(CurrentFluidObj.BulkModulusConstant(0))
                FORMQuickGraph.LBL_Text_4.Text = "b: " & ToSTR(CurrentFluidObj.BulkModulusConstant(1))
                FORMQuickGraph.LBL_Text_5.Text = "c: " & ToSTR(CurrentFluidObj.BulkModulusConstant(2))
                FORMQuickGraph.LBL_Text_6.Text = "d: " & ToSTR(CurrentFluidObj.BulkModulusConstant(3))
                FORMQuickGraph.LBL_Text_7.Text = "e: " & ToSTR(CurrentFluidObj.BulkModulusConstant(4))
                For index = 0 To 4
                    Coeff(index) = CurrentFluidObj.BulkModulusConstant(index)
                Next
            Case FluidCurveType.interpolatedDataType
                FORMQuickGraph.LBL_Text_1.Text = "X-Y Interpolated Data, K (" & CurrentFluidObj.BulkModulusUnits & ") vs. " & XAxisText
                XValues = CurrentFluidObj.RawDataSet
                DataColumn = GraphPropertyIndex + 1 '1 for X, but 2 for first Y value
            End Select
            GraphYAxisTitle = "K (" & CurrentFluidObj.BulkModulusUnits & ")"
            PropertyTypeFlag = CurrentFluidObj.BulkModulusCurveFitType
        Case fluidPropertyTypeEnum.fluidPropertyRigidityCoef
            Select Case CurrentFluidObj.RigidityCoefCurveFitType
            Case FluidCurveType.functionLogTemplate
                FORMQuickGraph.LBL_Text_1.Text = "Function, Rc (" & CurrentFluidObj.RigidityCoefUnits & ") vs. " & XAxisText
                FORMQuickGraph.LBL_Text_2.Text = "Rc(" & XCoeffLetter & ") = 10^(a + b /" & XCoeffLetter & " + c * Log10(" & XCoeffLetter & ") + d" & XCoeffLetter & " + e" & XCoeffLetter & "^2)"
                FORMQuickGraph.LBL_Text_3.Text = "a: " & ToSTR(CurrentFluidObj.RigidityCoefConstant(0))
                FORMQuickGraph.LBL_Text_4.Text = "b: " & ToSTR(CurrentFluidObj.RigidityCoefConstant(1))
                FORMQuickGraph.LBL_Text_5.Text = "c: " & ToSTR(CurrentFluidObj.RigidityCoefConstant(2))
                FORMQuickGraph.LBL_Text_6.Text = "d: " & ToSTR(CurrentFluidObj.RigidityCoefConstant(3))
                FORMQuickGraph.LBL_Text_7.Text = "e: " & ToSTR(CurrentFluidObj.RigidityCoefConstant(4))
                For index = 0 To 4
                    Coeff(index) = CurrentFluidObj.RigidityCoefConstant(index)
                Next
            Case FluidCurveType.polynomialDataType
                FORMQuickGraph.LBL_Text_1.Text = "Polynomial, Rc (" & CurrentFluidObj.RigidityCoefUnits & ") vs. " & XAxisText
                FORMQuickGraph.LBL_Text_2.Text = "Rc(" & XCoeffLetter & ") = a + b" & XCoeffLetter & " + c" & XCoeffLetter & "^2 + d" & XCoeffLetter & "^3 + e" & XCoeffLetter & "^4"
                FORMQuickGraph.LBL_Text_3.Text = "a: " & ToSTR(CurrentFluidObj.RigidityCoefConstant(0))
                FORMQuickGraph.LBL_Text_4.Text = "b: " & ToSTR(CurrentFluidObj.RigidityCoefConstant(1))
                FORMQuickGraph.LBL_Text_5.Text = "c: " & ToSTR(CurrentFluidObj.RigidityCoefConstant(2))
                FORMQuickGraph.LBL_Text_6.Text = "d: " & ToSTR(CurrentFluidObj.RigidityCoefConstant(3))
                FORMQuickGraph.LBL_Text_7.Text = "e: " & ToSTR(CurrentFluidObj.RigidityCoefConstant(4))
                For index = 0 To 4
                    Coeff(index) = CurrentFluidObj.RigidityCoefConstant(index)
                Next
            Case FluidCurveType.interpolatedDataType
                FORMQuickGraph.LBL_Text_1.Text = "X-Y Interpolated Data, Rc (" & CurrentFluidObj.RigidityCoefUnits & ") vs. " & XAxisText
                XValues = CurrentFluidObj.RawDataSet
                DataColumn = GraphPropertyIndex + 1 '1 for X, but 2 for first Y value
            End Select
            GraphYAxisTitle = "Rig. Coef. (" & CurrentFluidObj.RigidityCoefUnits & ")"
            PropertyTypeFlag = CurrentFluidObj.RigidityCoefCurveFitType
        Case fluidPropertyTypeEnum.fluidPropertyYieldStress
            Select Case CurrentFluidObj.YieldStressCurveFitType
            Case FluidCurveType.functionLogTemplate
                FORMQuickGraph.LBL_Text_1.Text = "Function, YS (" & CurrentFluidObj.YieldStressUnits & ") vs. " & XAxisText
                FORMQuickGraph.LBL_Text_2.Text = "YS(" & XCoeffLetter & ") = 10^(a + b /" & XCoeffLetter & " + c * Log10(" & XCoeffLetter & ") + d" & XCoeffLetter & " + e" & XCoeffLetter & "^2)"
                FORMQuickGraph.LBL_Text_3.Text = "a: " & ToSTR(CurrentFluidObj.YieldStressConstant(0))
                FORMQuickGraph.LBL_Text_4.Text = "b: " & ToSTR(CurrentFluidObj.YieldStressConstant(1))
                FORMQuickGraph.LBL_Text_5.Text = "c: " & ToSTR(CurrentFluidObj.YieldStressConstant(2))
                FORMQuickGraph.LBL_Text_6.Text = "d: " & ToSTR(CurrentFluidObj.YieldStressConstant(3))
                FORMQuickGraph.LBL_Text_7.Text = "e: " & ToSTR(CurrentFluidObj.YieldStressConstant(4))
                For index = 0 To 4
                    Coeff(index) = CurrentFluidObj.YieldStressConstant(index)
                Next
            Case FluidCurveType.polynomialDataType
                FORMQuickGraph.LBL_Text_1.Text = "Polynomial, YS (" & CurrentFluidObj.YieldStressUnits & ") vs. " & XAxisText
                FORMQuickGraph.LBL_Text_2.Text = "YS(" & XCoeffLetter & ") = a + b" & XCoeffLetter & " + c" & XCoeffLetter & "^2 + d" & XCoeffLetter & "^3 + e" & XCoeffLetter & "^4"
                FORMQuickGraph.LBL_Text_3.Text = "a: " & ToSTR(CurrentFluidObj.YieldStressConstant(0))
                FORMQuickGraph.LBL_Text_4.Text = "b: " & ToSTR(CurrentFluidObj.YieldStressConstant(1))
                FORMQuickGraph.LBL_Text_5.Text = "c: " & ToSTR(CurrentFluidObj.YieldStressConstant(2))
                FORMQuickGraph.LBL_Text_6.Text = "d: " & ToSTR(CurrentFluidObj.YieldStressConstant(3))
                FORMQuickGraph.LBL_Text_7.Text = "e: " & ToSTR(CurrentFluidObj.YieldStressConstant(4))
                For index = 0 To 4
                    Coeff(index) = CurrentFluidObj.YieldStressConstant(index)
                Next
            Case FluidCurveType.interpolatedDataType
                FORMQuickGraph.LBL_Text_1.Text = "X-Y Interpolated Data, YS (" & CurrentFluidObj.YieldStressUnits & ") vs. " & XAxisText
                XValues = CurrentFluidObj.RawDataSet
                DataColumn = GraphPropertyIndex + 1 '1 for X, but 2 for first Y value
            End Select
            GraphYAxisTitle = "Yld Stress (" & CurrentFluidObj.YieldStressUnits & ")"
            PropertyTypeFlag = CurrentFluidObj.YieldStressCurveFitType
        Case fluidPropertyTypeEnum.fluidPropertyPowerLawK
            Select Case CurrentFluidObj.PowerLawKCurveFitType
            Case FluidCurveType.functionLogTemplate
                FORMQuickGraph.LBL_Text_1.Text = "Function, K (" & CurrentFluidObj.PowerLawKUnits & ") vs. " & XAxisText
                FORMQuickGraph.LBL_Text_2.Text = "K(" & XCoeffLetter & ") = 10^(a + b /" & XCoeffLetter & " + c * Log10(" & XCoeffLetter & ") + d" & XCoeffLetter & " + e" & XCoeffLetter & "^2)"
                FORMQuickGraph.LBL_Text_3.Text = "a: " & ToSTR(CurrentFluidObj.PowerLawKConstant(0))
                FORMQuickGraph.LBL_Text_4.Text = "b: " & ToSTR(CurrentFluidObj.PowerLawKConstant(1))
                FORMQuickGraph.LBL_Text_5.Text = "c: " & ToSTR(CurrentFluidObj.PowerLawKConstant(2))
                FORMQuickGraph.LBL_Text_6.Text = "d: " & ToSTR(CurrentFluidObj.PowerLawKConstant(3))
                FORMQuickGraph.LBL_Text_7.Text = "e: " & ToSTR(CurrentFluidObj.PowerLawKConstant(4))
                For index = 0 To 4
                    Coeff(index) = CurrentFluidObj.PowerLawKConstant(index)
                Next
            Case FluidCurveType.polynomialDataType
                FORMQuickGraph.LBL_Text_1.Text = "Polynomial, K (" & CurrentFluidObj.PowerLawKUnits & ") vs. " & XAxisText
                FORMQuickGraph.LBL_Text_2.Text = "K(" & XCoeffLetter & ") = a + b" & XCoeffLetter & " + c" & XCoeffLetter & "^2 + d" & XCoeffLetter & "^3 + e" & XCoeffLetter & "^4"
                FORMQuickGraph.LBL_Text_3.Text = "a: " & ToSTR(CurrentFluidObj.PowerLawKConstant(0))
                FORMQuickGraph.LBL_Text_4.Text = "b: " & ToSTR(CurrentFluidObj.PowerLawKConstant(1))
                FORMQuickGraph.LBL_Text_5.Text = "c: " & ToSTR(CurrentFluidObj.PowerLawKConstant(2))
                FORMQuickGraph.LBL_Text_6.Text = "d: " & ToSTR(CurrentFluidObj.PowerLawKConstant(3))
                FORMQuickGraph.LBL_Text_7.Text = "e: " & ToSTR(CurrentFluidObj.PowerLawKConstant(4))
                For index = 0 To 4
                    Coeff(index) = CurrentFluidObj.PowerLawKConstant(index)
                Next
            Case FluidCurveType.interpolatedDataType
                FORMQuickGraph.LBL_Text_1.Text = "X-Y Interpolated Data, K (" & CurrentFluidObj.PowerLawKUnits & ") vs. " & XAxisText
                XValues = CurrentFluidObj.RawDataSet
                DataColumn = GraphPropertyIndex + 1 '1 for X, but 2 for first Y value
            End Select
            GraphYAxisTitle = "Power Law K Constant (" & CurrentFluidObj.PowerLawKUnits & ")"
            PropertyTypeFlag = CurrentFluidObj.PowerLawKCurveFitType
        Case fluidPropertyTypeEnum.fluidPropertyPowerLawN
            Select Case CurrentFluidObj.PowerLawNCurveFitType
            Case FluidCurveType.functionLogTemplate
                FORMQuickGraph.LBL_Text_1.Text = "Function, n (" & CurrentFluidObj.PowerLawNUnits & ") vs. " & XAxisText
                FORMQuickGraph.LBL_Text_2.Text = "n(" & XCoeffLetter & ") = 10^(a + b /" & XCoeffLetter & " + c * Log10(" & XCoeffLetter & ") + d" & XCoeffLetter & " + e" & XCoeffLetter & "^2)"
                FORMQuickGraph.LBL_Text_3.Text = "a: " & ToSTR(CurrentFluidObj.PowerLawNConstant(0))
                FORMQuickGraph.LBL_Text_4.Text = "b: " & ToSTR(CurrentFluidObj.PowerLawNConstant(1))
                FORMQuickGraph.LBL_Text_5.Text = "c: " & ToSTR(CurrentFluidObj.PowerLawNConstant(2))
                FORMQuickGraph.LBL_Text_6.Text = "d: " & ToSTR(CurrentFluidObj.PowerLawNConstant(3))
                FORMQuickGraph.LBL_Text_7.Text = "e: " & ToSTR(CurrentFluidObj.PowerLawNConstant(4))
                For index = 0 To 4
                    Coeff(index) = CurrentFluidObj.PowerLawNConstant(index)
                Next
            Case FluidCurveType.polynomialDataType
                FORMQuickGraph.LBL_Text_1.Text = "Polynomial, n (" & CurrentFluidObj.PowerLawNUnits & ") vs. " & XAxisText
                FORMQuickGraph.LBL_Text_2.Text = "n(" & XCoeffLetter & ") = a + b" & XCoeffLetter & " + c" & XCoeffLetter & "^2 + d" & XCoeffLetter & "^3 + e" & XCoeffLetter & "^4"
                FORMQuickGraph.LBL_Text_3.Text = "a: " & ToSTR(CurrentFluidObj.PowerLawNConstant(0))
                FORMQuickGraph.LBL_Text_4.Text = "b: " & ToSTR(CurrentFluidObj.PowerLawNConstant(1))
                FORMQuickGraph.LBL_Text_5.Text = "c: " & ToSTR(CurrentFluidObj.PowerLawNConstant(2))
                FORMQuickGraph.LBL_Text_6.Text = "d: " & ToSTR(CurrentFluidObj.PowerLawNConstant(3))
                FORMQuickGraph.LBL_Text_7.Text = "e: " & ToSTR(CurrentFluidObj.PowerLawNConstant(4))
                For index = 0 To 4
                    Coeff(index) = CurrentFluidObj.PowerLawNConstant(index)
                Next
            Case FluidCurveType.interpolatedDataType
                FORMQuickGraph.LBL_Text_1.Text = "X-Y Interpolated Data, n (" & CurrentFluidObj.PowerLawNUnits & ") vs. " & XAxisText
                XValues = CurrentFluidObj.RawDataSet
                DataColumn = GraphPropertyIndex + 1 '1 for X, but 2 for first Y value
            End Select
            GraphYAxisTitle = "Power Law n Constant (" & CurrentFluidObj.PowerLawNUnits & ")"
            PropertyTypeFlag = CurrentFluidObj.PowerLawNCurveFitType
        ' Enthalpy curve entries, with DBOffset as the curve index. Example: value 102 gives
        ' DBOffset 2. Constants then come from EnthalpyConstant(2, 0) to EnthalpyConstant(2, 4),
        ' and interpolated data uses column 8 + 2 = 10.
        Case 100 To 199
            DBOffset = GraphPropertyIndex - 100
            Select Case CurrentFluidObj.EnthalpyCurveFitType
            Case FluidCurveType.polynomialDataType
                FORMQuickGraph.LBL_Text_1.Text = "Polynomial, h (" & CurrentFluidObj.EnthalpyUnits & ") vs. " & XAxisText
                FORMQuickGraph.LBL_Text_2.Text = "h(" & XCoeffLetter & ") = a + b" & XCoeffLetter & " + c" & XCoeffLetter & "^2 + d" & XCoeffLetter & "^3 + e" & XCoeffLetter & "^4"
                FORMQuickGraph.LBL_Text_3.Text = "a: " & ToSTR(CurrentFluidObj.EnthalpyConstant(DBOffset, 0))
                FORMQuickGraph.LBL_Text_4.Text = "b: " & ToSTR(CurrentFluidObj.EnthalpyConstant(DBOffset, 1))
                FORMQuickGraph.LBL_Text_5.Text = "c: " & ToSTR(CurrentFluidObj.EnthalpyConstant(DBOffset, 2))
                FORMQuickGraph.LBL_Text_6.Text = "d: " & ToSTR(CurrentFluidObj.EnthalpyConstant(DBOffset, 3))
                FORMQuickGraph.LBL_Text_7.Text = "e: " & ToSTR(CurrentFluidObj.EnthalpyConstant(DBOffset, 4))
                For index = 0 To 4
                    Coeff(index) = CurrentFluidObj.EnthalpyConstant(DBOffset, index)
                Next
            Case FluidCurveType.interpolatedDataType
                FORMQuickGraph.LBL_Text_1.Text = "X-Y Interpolated Data, h (" & CurrentFluidObj.EnthalpyUnits & ") vs. " & XAxisText
                XValues = CurrentFluidObj.RawDataSet
                DataColumn = 8 + GraphPropertyIndex - 100 '8 is the first enthalpy curve column
                GraphYAxisTitle = "Enthalpy (" & CurrentFluidObj.EnthalpyUnits & ")"
                PropertyTypeFlag = CurrentFluidObj.EnthalpyCurveFitType
            End Select
            GraphYAxisTitle = "Enthalpy (" & CurrentFluidObj.EnthalpyUnits & ")"
            PropertyTypeFlag = CurrentFluidObj.EnthalpyCurveFitType
        ' Density table entries work the same way with an offset of 200, and their interpolated
        ' columns follow the enthalpy ones. Example: with 3 enthalpy curves, value 201 reads
        ' column 8 + 3 + 1 = 12.
        Case 200 To 299
            DBOffset = GraphPropertyIndex - 200
            Select Case CurrentFluidObj.DensityTableCurveFitType
            Case FluidCurveType.polynomialDataType
                FORMQuickGraph.LBL_Text_1.Text = "Polynomial, Rho (" & CurrentFluidObj.DensityTableUnits & ") vs. " & XAxisText
                FORMQuickGraph.LBL_Text_2.Text = "Rho(" & XCoeffLetter & ") = a + b" & XCoeffLetter & " + c" & XCoeffLetter & "^2 + d" & XCoeffLetter & "^3 + e" & XCoeffLetter & "^4"
                FORMQuickGraph.LBL_Text_3.Text = "a: " & ToSTR(CurrentFluidObj.DensityTableConstant(DBOffset, 0))
                FORMQuickGraph.LBL_Text_4.Text = "b: " & ToSTR(CurrentFluidObj.DensityTableConstant(DBOffset, 1))
                FORMQuickGraph.LBL_Text_5.Text = "c: " & ToSTR(CurrentFluidObj.DensityTableConstant(DBOffset, 2))
                FORMQuickGraph.LBL_Text_6.Text = "d: " & ToSTR(CurrentFluidObj.DensityTableConstant(DBOffset, 3))
                FORMQuickGraph.LBL_Text_7.Text = "e: " & ToSTR(CurrentFluidObj.DensityTableConstant(DBOffset, 4))
                For index = 0 To 4
                    Coeff(index) = CurrentFluidObj.DensityTableConstant(DBOffset, index)
                Next
            Case FluidCurveType.interpolatedDataType
                FORMQuickGraph.LBL_Text_1.Text = "X-Y Interpolated Data, Rho (" & CurrentFluidObj.DensityTableUnits & ") vs. " & XAxisText
                XValues = CurrentFluidObj.RawDataSet
                DataColumn = (8 + CurrentFluidObj.NumPressure_EnthalpyCurves) + GraphPropertyIndex - 200 '8 + num pressure_enthalpy curves is the first profile curve column
            End Select
            GraphYAxisTitle = "Density (" & CurrentFluidObj.DensityTableUnits & ")"
            PropertyTypeFlag = CurrentFluidObj.DensityTableCurveFitType
        End Select

        ' A polynomial whose five coefficients are all zero counts as undefined, and nothing is
        ' drawn. The chart was already cleared above, so it stays empty while the labels show the
        ' zero constants.
        If PropertyTypeFlag = FluidCurveType.polynomialDataType Then
            ValidCurve = False
            For j = 0 To Coeff.Length - 1
                If Coeff(j) <> 0! Then ValidCurve = True : Exit For
            Next
            If Not ValidCurve Then Exit Sub
        End If

        With FORMQuickGraph.GRA_Curve
            GraphTextVariable = XAxisText
            ' The X range always comes from MaxTemp and MinTemp, whatever the independent variable
            ' is.
            Xmax = CurrentFluidObj.MaxTemp
            Xmin = CurrentFluidObj.MinTemp

            ' Equal limits would give a zero step, so the minimum scaled by 1.01 becomes the
            ' maximum. For example, 300 and 300 become 300 to 303.
            If Xmax <= Xmin Then
                Xmax = 1.01 * Xmin 'so low and high temp cant be the same value.
            End If

            ' Splits the range into MaxDataPointsInTablesThisModel intervals. Taking 0.000001 off
            ' the span makes rounding in the accumulating Single X less likely to push the last
            ' step past Xmax. Example: 0 to 100 with 50 intervals gives a step just under 2 and
            ' about 51 sampled points.
            Increment = (Xmax - Xmin - 0.000001) / ParameterData.MaxDataPointsInTablesThisModel

            ' The X range is set before sampling; the NiceScale rounding near the end may later
            ' widen it.
            .AxisX.WholeRange.SetMinMaxValues(Xmin, Xmax)
            Dim CurSeries As New Series("Curve Fit", ViewType.Line)

            ' X is the loop variable, so any code that changes it inside the loop must restore it
            ' before the next step.
            For X = Xmin To Xmax Step Increment
                Dim sp As SeriesPoint
                Select Case PropertyTypeFlag
                ' Interpolated fits read the chosen column of the raw data set at X, with the same
                ' flags for every property.
                Case FluidCurveType.interpolatedDataType
                    Y = XValues.GetInterpolatedValue(X, DataColumn, True, False, 0)
                Case FluidCurveType.vaporPressureFunctionType
                    Y = CurrentFluidObj.GetVaporPressureValue(X)
                Case FluidCurveType.muFunctionType
                    Y = CurrentFluidObj.GetViscosityValue(X, True)
                Case FluidCurveType.modifiedLogFunctionType
                    ' Only when the selected value is 4 and temperature units are known is X
                    ' converted from the fluid's units to deg. K before evaluation, with XOld
                    ' holding the original. Restoring X afterwards keeps the loop counting in
                    ' display units. Without that, the next step would start from the Kelvin
                    ' value.
                    If UnitsExist(CurrentFluidObj.TemperatureUnits) And (GraphPropertyIndex = 4) Then
                        XOld = X
                        X = ConvertTemperature(X, CurrentFluidObj.TemperatureUnits, "deg. K")
                    End If
                    Y = GetCstmFluidProp(PropertyTypeFlag, X, Coeff)
                    'Not general at all but we are in a hurry!
                    'IN all other cases, this if statement and preceding code is irrelevant
                    If UnitsExist(CurrentFluidObj.TemperatureUnits) And (GraphPropertyIndex = 4) Then X = XOld
                ' Polynomial, log template and the other constant-based fits are evaluated by
                ' GetCstmFluidProp from the fit type, X and Coeff.
                Case Else
                    Y = GetCstmFluidProp(PropertyTypeFlag, X, Coeff)
                End Select

                ' A value below -9999 stops sampling. Y keeps that value after the loop, so the
                ' series is not added and the chart stays empty.
                If Y < -9999 Then Exit For

                ' For selected value 4, when critical pressure units are known, any Y above PC
                ' converted to bar is blanked. Example: a PC of 50 in a unit whose factor to bar
                ' is 1 blanks every Y over 50. YOld keeps the real value so it can be restored
                ' once the point is made.
                If GraphPropertyIndex = 4 And UnitsExist(CurrentFluidObj.PcUnits) Then
                    Dim PcBar As Single = CurrentFluidObj.PC * GetConversionFactor(ConversionTypes.convertPressure, CurrentFluidObj.PcUnits, "bar")
                    If Y > PcBar Then
                        YOld = Y
                        Y = Single.NaN
                    End If
                End If
                ' A NaN Y, whether blanked above or returned by the evaluation, is added as a
                ' point with only an argument value. Y then takes YOld, the last blanked value or
                ' 0 if none, because a NaN would make both -9999 comparisons false.
                If Single.IsNaN(Y) Then
                    sp = New SeriesPoint(X)
                    Y = YOld
                Else
                    sp = New SeriesPoint(X, Y)
                End If
                CurSeries.Points.Add(sp)
            Next
            ' Y holds the last sampled value here, so the series is added only if sampling ran to
            ' the end.
            If Y > -9999 Then
                .Series.Add(CurSeries)
                ' Default styling is reapplied once the series exists; the first series then gets
                ' no markers, line thickness 2 and a dark blue colour.
                FORMQuickGraph.GRA_Curve.SetDefaultStyle(True, Nothing, Nothing)
                FORMQuickGraph.GRA_Curve(0).MarkerVisibility = DevExpress.Utils.DefaultBoolean.False
                FORMQuickGraph.GRA_Curve(0).LineStyle.Thickness = 2
                FORMQuickGraph.GRA_Curve(0).Color = System.Drawing.Color.DarkBlue

                FORMQuickGraph.GRA_Curve.AxisX.Title.Text = GraphTextVariable
                FORMQuickGraph.GRA_Curve.AxisY.Title.Text = GraphYAxisTitle

                'Set nice scale

                Dim niceScale As New NiceScale(CDbl(
                                               FORMQuickGraph.GRA_Curve.AxisY.WholeRange.MinValue),
                                               CDbl(FORMQuickGraph.GRA_Curve.AxisY.WholeRange.MaxValue), 10, False)
                ' NiceScale is built from the Y range the chart worked out for the new series,
                ' with 10 and False as its other arguments. Its rounded minimum, maximum and tick
                ' spacing replace that range and the grid spacing, with grid lines aligned in
                ' units of ones.
                FORMQuickGraph.GRA_Curve.AxisY.WholeRange.MinValue = niceScale.GetNiceMin()
                FORMQuickGraph.GRA_Curve.AxisY.WholeRange.MaxValue = niceScale.GetNiceMax()
                FORMQuickGraph.GRA_Curve.AxisY.NumericScaleOptions.GridSpacing = niceScale.GetTickSpacing()
                FORMQuickGraph.GRA_Curve.AxisY.NumericScaleOptions.GridAlignment = NumericGridAlignment.Ones

                ' The same rounding is applied to the X range set before sampling, so the axis may
                ' reach a little beyond MinTemp and MaxTemp.
                Dim niceScaleX As New NiceScale(CDbl(
                                              FORMQuickGraph.GRA_Curve.AxisX.WholeRange.MinValue),
                                              CDbl(FORMQuickGraph.GRA_Curve.AxisX.WholeRange.MaxValue), 10, False)
                FORMQuickGraph.GRA_Curve.AxisX.WholeRange.MinValue = niceScaleX.GetNiceMin()
                FORMQuickGraph.GRA_Curve.AxisX.WholeRange.MaxValue = niceScaleX.GetNiceMax()
                FORMQuickGraph.GRA_Curve.AxisX.NumericScaleOptions.GridSpacing = niceScaleX.GetTickSpacing()
                FORMQuickGraph.GRA_Curve.AxisX.NumericScaleOptions.GridAlignment = NumericGridAlignment.Ones
            End If
        End With
    End Sub
    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        HelpSource.HelpLinks(HelpSource.HelpEnum.Adding_Custom_Fluid_Properties_to_the_Fluid_Database).OpenHelpFile()
    End Sub
    ''' <summary>
    ''' Rebuilds LST_Fluid with or without the fluids that Load_User_Fluids filters out, then
    ''' redraws. When no fluid is selected afterwards, the graph handler clears the chart and the
    ''' property listing is emptied here.
    ''' </summary>
    Private Sub CHK_Include_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHK_Include.CheckedChanged
        Cursor.Current = Cursors.WaitCursor
        Load_User_Fluids()
        BTN_Graph_Click(Nothing, Nothing)
        If LST_Fluid.SelectedIndex < 0 Then
            LST_Properties.BindStart()
            LST_Properties.BindEnd()
        End If
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub CHK_Include_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CHK_Include.CheckStateChanged

    End Sub
    ''' <summary>
    ''' Rebuilds CMB_GraphPropertyTypes from the properties of CurrentFluidObj that are both
    ''' polynomial and defined, leaving out magnetic and electric polarization. Entries are kept in
    ''' alphabetical order of their display text. The previously shown text is reselected when it is
    ''' still present; otherwise the first entry is selected. Enthalpy and density table entries are
    ''' not added here; the selection handler inserts them afterwards.
    ''' </summary>
    Private Sub LoadPhysicalPropertyTypes()
        ' With no fluid object the combo is left as it is.
        If CurrentFluidObj Is Nothing Then Exit Sub
        LoadingPropertyTypes = True
        With CMB_GraphPropertyTypes
            ' The text is saved before BindStart so the user's choice can be restored by name once
            ' the list is refilled.
            Dim OldPropertyText As String = .Text
            .BindStart()
            For PropertyTypeEnumIndex As Integer = GlobalDeclarations.fluidPropertyTypeEnum.fluidPropertyDensity To GlobalDeclarations.fluidPropertyTypeEnum.fluidPropertyRank
                ' Vapor pressure is not offered for the six fluids named in this list, matched by
                ' exact fluid name.
                If PropertyTypeEnumIndex = GlobalDeclarations.fluidPropertyTypeEnum.fluidPropertyVaporPressure Then
                    Dim AllowedCustomFluids As New List(Of String)({"Air", "Carbon Monoxide", "Helium", "Hydrogen",
                                                               "Nitrogen (GN2)", "Oxygen (GO2)"})
                    If AllowedCustomFluids.Contains(CurrentFluidObj.FluidName) Then Continue For
                End If
                If (CurrentFluidObj.PhysicalPropertyIsPolynomial(PropertyTypeEnumIndex) And
                    CurrentFluidObj.PhysicalPropertyIsDefined(PropertyTypeEnumIndex) And
                Not PropertyTypeEnumIndex = GlobalDeclarations.fluidPropertyTypeEnum.fluidPropertyMagneticPolarization And
                Not PropertyTypeEnumIndex = GlobalDeclarations.fluidPropertyTypeEnum.fluidPropertyElectricPolarization) Then
                    Dim PropertyInList As Boolean = False
                    ' Sorted insertion: the new text goes before the first existing entry that
                    ' sorts after it, and PropertyInList then blocks any further insert. Example:
                    ' with Density and Viscosity listed, Specific Heat goes in at position 1,
                    ' before Viscosity. CompareTo orders the strings culture-sensitively.
                    For PropertyInListCheck As Integer = 0 To .RENVEVIAList.Count - 1
                        If .RENVEVIAList(PropertyInListCheck).ToString().CompareTo(GetFluidPropertyText(PropertyTypeEnumIndex, False)) > 0 And Not PropertyInList Then
                            .RENVEVIAListInsert(PropertyInListCheck, GetFluidPropertyText(PropertyTypeEnumIndex, False), PropertyTypeEnumIndex)
                            PropertyInList = True
                        End If
                    Next PropertyInListCheck
                    ' Text that sorts after every entry is appended, and so is the first entry of
                    ' an empty list.
                    If Not PropertyInList Then .RENVEVIAListAdd(GetFluidPropertyText(PropertyTypeEnumIndex, False), PropertyTypeEnumIndex)
                End If
            Next PropertyTypeEnumIndex
            .BindEnd()
            ' Selecting index 0 first guarantees a selection; Change_ComboBox_ListIndex then moves
            ' it to the old text if that text is found.
            If .RENVEVIAList.Count > 0 Then
                .SelectedIndex = 0
                If Not String.IsNullOrEmpty(OldPropertyText) Then
                    Dim PropertyFound As Boolean = Change_ComboBox_ListIndex(CMB_GraphPropertyTypes, OldPropertyText, False, False, False)
                End If
            End If
        End With
        ' Cleared only at the normal end of the method. The selection handler triggers the redraw
        ' itself once the combo is complete.
        LoadingPropertyTypes = False
    End Sub
    Friend Sub TransferEditedFluidDataUsingOldMethod()
    End Sub
#End Region

#Region "Common Control Code"
    ''' <summary>
    ''' Keyboard shortcuts: F1 opens help, and F10 outside EXE_Mode toggles the Change Constants
    ''' button. Ctrl+K is tested first and does nothing, so that combination never reaches the other
    ''' tests.
    ''' </summary>
    Private Sub FluidEditListForm_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' Integer division by &H10000 moves the modifier flags of KeyData down, giving 1 for
        ' Shift, 2 for Ctrl and 4 for Alt, summed when keys are combined.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then
        ElseIf KeyCode = Keys.F10 And EXE_Mode = False Then 'F10

            ' Each F10 press flips the button's state, so it can re-enable a button that the
            ' selection handler disabled for a read-only fluid.
            BTN_ChangeFluidConstants.Enabled = Not BTN_ChangeFluidConstants.Enabled

        ElseIf KeyCode = Keys.F1 Then 'F1
            Call BTN_Help_Click(BTN_Help, New System.EventArgs())
            ' KeyCode is a local copy, so setting it to 0 leaves eventArgs unchanged.
            KeyCode = 0
        End If
    End Sub
    ''' <summary>
    ''' Prepares the form in order: fonts and colour, the Include checkbox label and checked
    ''' default, the graph property combo, the fluid list and its tab stop, and the quick graph
    ''' docked into Panel1. An initial redraw follows.
    ''' </summary>
    Private Sub FluidEditListForm_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        Dim InitialTabStop As Integer

        Call SetFonts(Me)
        Me.ForeColor = System.Drawing.SystemColors.WindowText

        Me.CHK_Include.Text = "Show Fluids Provided by " & AFTAppName.Trim()

        'Sets default value for Include Default Data check box
        CHK_Include.CheckState = CheckState.Checked

        ' Setting CheckState raises CHK_Include_CheckedChanged when the state actually changes,
        ' which loads the list and redraws as well. If CurrentFluidObj is still Nothing, the next
        ' call returns at once.
        LoadPhysicalPropertyTypes()

        'Load in data from databases
        Call Load_User_Fluids()
        ' One tab stop at 80 is set for the fluid list's entries.
        InitialTabStop = SetTabStopsInRENVEVIAListBox(LST_Fluid, New Integer() {80})

        'Show the graph form
        ShowFormInControl(Panel1, FORMQuickGraph, DockStyle.Fill)

        ' An empty Size removes the graph form's minimum size, so it can shrink with Panel1 under
        ' DockStyle.Fill.
        FORMQuickGraph.MinimumSize = New Size()

        'Sometimes the graph flashes on the screen when push the show graph button.
        'This causes the graph to be drawn before the data is imported to the fluid object.
        'So call the graph button click here to fix it.
        BTN_Graph_Click(Nothing, Nothing)

        'Change the cursor
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
#End Region

#Region "Database access functions"
    ''' <summary>
    ''' Refills LST_Fluid from CustomFluidObj entries 1 to NumCustomFluids, each bound to its own
    ''' index. With CHK_Include checked every fluid is listed; unchecked, only fluids whose source
    ''' database has a DBSourceType other than 1 are listed.
    ''' </summary>
    Private Sub Load_User_Fluids()
        ' Under EXE_Mode a failing statement is skipped and the loop carries on.
        If EXE_Mode Then On Error Resume Next
        Dim Count As Integer
        Dim DefaultSkip As Integer

        ' DefaultSkip is an Integer used in a Boolean Or, and -1 is the value of True. With the
        ' box checked the test is nonzero for every fluid; with 0 the result is just the source
        ' type comparison.
        If CHK_Include.CheckState = CheckState.Checked Then
            DefaultSkip = -1
        Else
            DefaultSkip = 0
        End If

        LST_Fluid.BindStart()
        For Count = 1 To NumCustomFluids
            ' Example: for a fluid whose source type is 1, False Or -1 gives -1, so the fluid is
            ' listed when the box is checked. False Or 0 gives 0, so it is skipped when the box is
            ' unchecked.
            If ((DatabaseObj(CustomFluidObj(Count).DBSourceNum).DBSourceType <> 1) Or DefaultSkip) Then
                'Must test against False to make sure default data is read
                'Not just a Zero value
                LST_Fluid.RENVEVIAListAdd(CustomFluidObj(Count).FluidName, Count)
            End If
        Next Count
        LST_Fluid.BindEnd()
    End Sub
    ''' <summary>
    ''' Runs on each new selection, and the change handlers also call it directly to reload the
    ''' fluid. It replaces CurrentFluidObj with library data for the listed name, rebuilds the graph
    ''' property combo and sets the edit buttons by read-only state. It then writes constants and
    ''' each property's curve fit into LST_Properties, inserts enthalpy and density curve entries
    ''' into the combo in pressure order, and triggers a redraw.
    ''' </summary>
    Private Sub LST_Fluid_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles LST_Fluid.SelectedIndexChanged
        Dim index As Integer
        Dim TempString As String
        Dim DataString As String
        Dim ListIndex As Integer
        Dim column As Integer
        Dim PropertyConstantsText As String
        Dim DBRecordNum As Integer

        ' The object is replaced before the empty-text check. With no text the form keeps a blank
        ' Fluid, and the property listing is left as it was.
        CurrentFluidObj = Nothing
        CurrentFluidObj = New Fluid
        If CommonStrings.EmptyString(LST_Fluid.Text) Then Exit Sub

        ' SetUpCustomFluidData fills the object by fluid name and reports through DBRecordNum; a
        ' nonzero value is treated as not found.
        SetUpCustomFluidData(LST_Fluid.Text, CurrentFluidObj, 0, DBRecordNum)

        ' BindStart begins a fresh listing; both branches below reach BindEnd.
        LST_Properties.BindStart()
        If DBRecordNum <> 0 Then
            System.Windows.Forms.Cursor.Current = Cursors.Default
            TempString = "Could not find fluid in library."
            Common_Mod.ShowMessage(TempString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
            LST_Properties.BindEnd()
            Exit Sub
        Else
            ' The combo is rebuilt first, so the enthalpy and density inserts further down go into
            ' the fresh list.
            LoadPhysicalPropertyTypes()
            'Write fluid constants
            With CurrentFluidObj
                ' A read-only fluid disables delete, change constants and rename, and LBL_ReadOnly
                ' shows why.
                If .FluidReadOnly Then
                    LBL_ReadOnly.Visible = True
                    BTN_DeleteFluid.Enabled = False
                    BTN_ChangeFluidConstants.Enabled = False
                    BTN_ChangeFluidName.Enabled = False
                Else
                    LBL_ReadOnly.Visible = False
                    BTN_DeleteFluid.Enabled = True
                    BTN_ChangeFluidConstants.Enabled = True
                    BTN_ChangeFluidName.Enabled = True
                End If
                ' The letter for the independent variable used in the equations written below.
                PropertyConstantsText = FluidIndVarText(.IndependentVariableType, True, 1)
                ' Only a temperature-based fluid gets the range and constant lines, and only that
                ' case sets TempString here. The optional constants appear only when present: Z
                ' above 0, Tc and Pc when their units exist, and a nonzero acentric factor.
                Select Case .IndependentVariableType 'Get the indep var name
                Case FluidIndVarEnum.fluidIndVarTemperature
                    TempString = FluidIndVarText(FluidIndVarEnum.fluidIndVarTemperature, True, 0) & " (" & .TemperatureUnits & ")"
                    'using temperature values in selected units
                    LST_Properties.RENVEVIAListAdd("Max Temperature= " & ToSTR(.MaxTemp) & " (" & .TemperatureUnits & ")", -1)
                    LST_Properties.RENVEVIAListAdd("Min Temperature= " & ToSTR(.MinTemp) & " (" & .TemperatureUnits & ")", -1)
                    LST_Properties.RENVEVIAListAdd(" ", -1)
                    LST_Properties.RENVEVIAListAdd("Molecular Weight= " & ToSTR(.MolecularWeight) & " amu", -1)
                    If .Z > 0.0 Then LST_Properties.RENVEVIAListAdd("Compressibility Factor (Z)= " & ToSTR(.Z), -1)
                    If (UnitsExist(.TcUnits)) Then LST_Properties.RENVEVIAListAdd("Critical Temperature (Tc)= " & ToSTR(.TC) & " " & .TcUnits, -1)
                    If (UnitsExist(.PcUnits)) Then LST_Properties.RENVEVIAListAdd("Critical Pressure (Pc)= " & ToSTR(.PC) & " " & .PcUnits, -1)
                    If Not .AcentricFactor = 0.0 Then LST_Properties.RENVEVIAListAdd("Acentric Factor (omega)= " & ToSTR(.AcentricFactor), -1)
                End Select

                ' Viscosity is listed for every independent variable type. Interpolated fits show
                ' their data table, polynomial fits their constants, and other fit types only the
                ' heading.
                LST_Properties.RENVEVIAListAdd(" ", -1)
                LST_Properties.RENVEVIAListAdd("================================", -1)
                LST_Properties.RENVEVIAListAdd("Dynamic Viscosity:", -1)
                Select Case .ViscosityCurveFitType
                Case FluidCurveType.interpolatedDataType
                    ' An empty raw data set and a Nothing result from DataList for the column both
                    ' show Not defined.
                    If .RawDataSet.NumDataPoints = 0 Then
                        LST_Properties.RENVEVIAListAdd("Not defined", -1)
                    Else
                        column = .InterpolatedColumn(1)
                        DataString = .RawDataSet.DataList(column, True, sepTypeEnum.sepTypeTab, True, False, False)
                        If Not DataString Is Nothing Then
                            LST_Properties.RENVEVIAListAdd("X-Y Interpolated Data", -1)
                            LST_Properties.RENVEVIAListAdd("Mu (" & .ViscosityUnits & ") vs. " & TempString, -1)
                            LST_Properties.RENVEVIAListAdd("Num" & vbTab & "X Data" & vbTab & "Y Data", -1)
                            AddStringArrayToListBox(LST_Properties, DataString, True)
                        Else
                            LST_Properties.RENVEVIAListAdd("Not defined", -1)
                        End If
                    End If
                Case FluidCurveType.polynomialDataType
                    ' The polynomial counts as defined when any of its
                    ' NumViscosityCurveFitConstants constants is nonzero.
                    Dim PolynomialDefined As Boolean = False
                    For index = 0 To CurrentFluidObj.NumViscosityCurveFitConstants - 1
                        If CurrentFluidObj.ViscosityConstant(index) <> 0.0 Then
                            PolynomialDefined = True
                            Exit For
                        End If
                    Next
                    If Not PolynomialDefined Then
                        LST_Properties.RENVEVIAListAdd("Not defined", -1)
                    Else
                        LST_Properties.RENVEVIAListAdd("Polynomial", -1)
                        LST_Properties.RENVEVIAListAdd("Mu (" & .ViscosityUnits & ") vs. " & TempString, -1)
                        LST_Properties.RENVEVIAListAdd("Mu(" & PropertyConstantsText & ") = a + b" & PropertyConstantsText & " + c" & PropertyConstantsText & "^2 + d" & PropertyConstantsText & "^3 + e" & PropertyConstantsText & "^4", -1)
                        For index = 0 To CurrentFluidObj.NumViscosityCurveFitConstants - 1
                            ' Constant letters count up from a: index 0 is a and index 3 is d.
                            LST_Properties.RENVEVIAListAdd(Convert.ToChar(CInt(Asc("a") + index)) & "= " & ChrW(9) & ToSTR(.ViscosityConstant(index)), -1)
                        Next index
                    End If
                End Select

                ' Conductivity, specific heat, enthalpy, the density table and saturation pressure
                ' are listed only for temperature or concentration based fluids.
                Select Case CurrentFluidObj.IndependentVariableType
                Case FluidIndVarEnum.fluidIndVarTemperature, FluidIndVarEnum.fluidIndVarConCPerC
                    LST_Properties.RENVEVIAListAdd(" ", -1)
                    LST_Properties.RENVEVIAListAdd("================================", -1)
                    LST_Properties.RENVEVIAListAdd("Thermal Conductivity:", -1)
                    Select Case CurrentFluidObj.ThermalConductivityCurveFitType
                    Case FluidCurveType.interpolatedDataType
                        If .RawDataSet.NumDataPoints = 0 Then
                            LST_Properties.RENVEVIAListAdd("Not defined", -1)
                        Else
                            column = .InterpolatedColumn(FluidPropertyCalcTypeEnum.fluidPropertyConductivity)
                            DataString = .RawDataSet.DataList(column, True, sepTypeEnum.sepTypeTab, True, False, False)
                            If Not DataString Is Nothing Then
                                LST_Properties.RENVEVIAListAdd("X-Y Interpolated Data", -1)
                                LST_Properties.RENVEVIAListAdd("kt (" & .ThermalConductivityUnits & ") vs. " & TempString, -1)
                                LST_Properties.RENVEVIAListAdd("Num" & vbTab & "X Data" & vbTab & "Y Data", -1)
                                AddStringArrayToListBox(LST_Properties, DataString, True)
                            Else
                                LST_Properties.RENVEVIAListAdd("Not defined", -1)
                            End If
                        End If
                    Case FluidCurveType.polynomialDataType
                        ' For these two properties AllTextConstantsZero checks constants 0 to 4,
                        ' and an all-zero fit shows No data rather than Not defined.
                        If AllTextConstantsZero(GlobalDeclarations.fluidPropertyTypeEnum.fluidPropertyConductivity, 0, 4) Then
                            LST_Properties.RENVEVIAListAdd("No data", -1)
                        Else
                            LST_Properties.RENVEVIAListAdd("Polynomial", -1)
                            LST_Properties.RENVEVIAListAdd("kt (" & .ThermalConductivityUnits & ") vs. " & TempString, -1)
                            LST_Properties.RENVEVIAListAdd("kt(" & PropertyConstantsText & ") = a + b" & PropertyConstantsText & " + c" & PropertyConstantsText & "^2 + d" & PropertyConstantsText & "^3 + e" & PropertyConstantsText & "^4", -1)
                            For index = 0 To CurrentFluidObj.NumThermalConductivityCurveFitConstants - 1
                                LST_Properties.RENVEVIAListAdd(Convert.ToChar(CInt(Asc("a") + index)) & "= " & ChrW(9) & ToSTR(.ThermalConductivityConstant(index)), -1)
                            Next index
                        End If
                    End Select

                    LST_Properties.RENVEVIAListAdd(" ", -1)
                    LST_Properties.RENVEVIAListAdd("================================", -1)
                    LST_Properties.RENVEVIAListAdd("Specific Heat:", -1)
                    Select Case CurrentFluidObj.SpecificHeatCurveFitType
                    Case FluidCurveType.interpolatedDataType
                        If .RawDataSet.NumDataPoints = 0 Then
                            LST_Properties.RENVEVIAListAdd("Not defined", -1)
                        Else
                            column = .InterpolatedColumn(GlobalDeclarations.fluidPropertyTypeEnum.fluidPropertySpecificHeat)
                            DataString = .RawDataSet.DataList(column, True, sepTypeEnum.sepTypeTab, True, False, False)
                            If Not DataString Is Nothing Then
                                LST_Properties.RENVEVIAListAdd("X-Y Interpolated Data", -1)
                                LST_Properties.RENVEVIAListAdd("Cp (" & .SpecificHeatUnits & ") vs. " & TempString, -1)
                                LST_Properties.RENVEVIAListAdd("Num" & vbTab & "X Data" & vbTab & "Y Data", -1)
                                AddStringArrayToListBox(LST_Properties, DataString, True)
                            Else
                                LST_Properties.RENVEVIAListAdd("Not defined", -1)
                            End If
                        End If
                    Case FluidCurveType.polynomialDataType
                        If AllTextConstantsZero(GlobalDeclarations.fluidPropertyTypeEnum.fluidPropertySpecificHeat, 0, 4) Then
                            LST_Properties.RENVEVIAListAdd("No data", -1)
                        Else
                            LST_Properties.RENVEVIAListAdd("Polynomial", -1)
                            LST_Properties.RENVEVIAListAdd("Cp (" & .SpecificHeatUnits & ") vs. " & TempString, -1)
                            LST_Properties.RENVEVIAListAdd("Cp(" & PropertyConstantsText & ") = a + b" & PropertyConstantsText & " + c" & PropertyConstantsText & "^2 + d" & PropertyConstantsText & "^3 + e" & PropertyConstantsText & "^4", -1)
                            For index = 0 To CurrentFluidObj.NumSpecificHeatCurveFitConstants - 1
                                LST_Properties.RENVEVIAListAdd(Convert.ToChar(CInt(Asc("a") + index)) & "= " & ChrW(9) & ToSTR(.SpecificHeatConstant(index)), -1)
                            Next index
                        End If
                    End Select

                    'write Enthalpy
                    LST_Properties.RENVEVIAListAdd(" ", -1)
                    LST_Properties.RENVEVIAListAdd("================================", -1)
                    LST_Properties.RENVEVIAListAdd("Enthalpy:", -1)
                    ' The reference enthalpy and temperature lines appear only when RefEnthalpy is
                    ' above -1.0E+30.
                    If .RefEnthalpy > -1.0E+30 Then
                        LST_Properties.RENVEVIAListAdd("Reference Enthalpy " & ToSTR(.RefEnthalpy) & " " & .RefEnthalpyUnits, -1)
                        LST_Properties.RENVEVIAListAdd("at Reference Temperature " & ToSTR(.RefTemp) & " " & .TemperatureUnits, -1)
                    End If
                    LST_Properties.RENVEVIAListAdd(" ", -1)
                    LST_Properties.RENVEVIAListAdd("h (" & .EnthalpyUnits & ") vs. Temperature (" & .TemperatureUnits & ")", -1)
                    Select Case CurrentFluidObj.EnthalpyCurveFitType
                    Case FluidCurveType.polynomialDataType
                        ' Each pressure curve lists its pressure and then its constants; the first
                        ' EnthalpyConstant index is the curve and the second the constant.
                        LST_Properties.RENVEVIAListAdd("h(P,T) = a + bT + cT^2 + dT^3 + eT^4", -1)
                        For index = 0 To CurrentFluidObj.NumPressure_EnthalpyCurves - 1
                            LST_Properties.RENVEVIAListAdd("at P= " & ToSTR(.EnthalpyTablePressurePoint(index)) & " " & .Pressure_EnthalpyUnits, -1)
                            For column = 0 To CurrentFluidObj.NumEnthalpyCurveFitConstants - 1
                                LST_Properties.RENVEVIAListAdd(Convert.ToChar(CInt(Asc("a") + column)) & "= " & ChrW(9) & ToSTR(.EnthalpyConstant(index, column)), -1)
                            Next column

                            'insert the enthalpy curve into the combobox (#100 to distinguish from the density curves (200))
                            For i As Integer = 0 To index
                                ' Keeps the enthalpy entries at the top of the combo in ascending
                                ' pressure order. The first index entries are the curves already
                                ' inserted. Each is parsed back to a number by stripping the
                                ' Enthalpy at prefix and the space-plus-units suffix. The new
                                ' curve goes before the first entry with a higher pressure, or at
                                ' position index when there is none. Example: curves at 5 then 2
                                ' bar end up listed as 2 bar, then 5 bar.
                                If i = index Then
                                    'no curve has yet been inserted at this position, so add it at the end
                                    CMB_GraphPropertyTypes.RENVEVIAListInsert(i, "Enthalpy at " & ToSTR(.EnthalpyTablePressurePoint(index)) & " " & .Pressure_EnthalpyUnits, 100 + index)
                                    Exit For
                                Else
                                    TempString = CMB_GraphPropertyTypes.Items(i).ToString
                                    ' Double.Parse needs the item text to be exactly the prefix,
                                    ' the number, one space and the units; any other entry at
                                    ' these positions would throw.
                                    Dim PressureToCompare As Double = Double.Parse(TempString.Substring(("Enthalpy at ").Length, TempString.Length - ("Enthalpy at ").Length - (.Pressure_EnthalpyUnits).Length - 1))
                                    Dim PressureTocompareStr As String = ToSTR(.EnthalpyTablePressurePoint(index))
                                    ' The new pressure is also parsed from its ToSTR text, so both
                                    ' sides are compared at the precision they are displayed with.
                                    If Double.Parse(PressureTocompareStr) < PressureToCompare Then
                                        CMB_GraphPropertyTypes.RENVEVIAListInsert(i, "Enthalpy at " & ToSTR(.EnthalpyTablePressurePoint(index)) & " " & .Pressure_EnthalpyUnits, 100 + index)
                                        Exit For
                                    End If
                                End If
                            Next

                        Next
                    ' Interpolated enthalpy only lists its pressures; no combo entries are added
                    ' for these curves here.
                    Case FluidCurveType.interpolatedDataType
                        For index = 0 To CurrentFluidObj.NumPressure_EnthalpyCurves - 1
                            LST_Properties.RENVEVIAListAdd("at P= " & ToSTR(.EnthalpyTablePressurePoint(index)) & " " & .Pressure_EnthalpyUnits, -1)
                        Next index
                    End Select

                    'Density Table
                    LST_Properties.RENVEVIAListAdd(" ", -1)
                    LST_Properties.RENVEVIAListAdd("================================", -1)
                    LST_Properties.RENVEVIAListAdd("Density Table:", -1)
                    ' The density table section needs both units and at least one pressure curve;
                    ' otherwise a single no-data line is written.
                    If UnitsExist(.DensityTableUnits) And .NumPressure_DensityCurves > 0 Then
                        LST_Properties.RENVEVIAListAdd(" ", -1)
                        'write the density table units (profile units) and indep var -T, P-T,
                        LST_Properties.RENVEVIAListAdd("Rho (" & .DensityTableUnits & ") vs. Temperature (" & .TemperatureUnits & ")", -1)
                        Select Case CurrentFluidObj.DensityTableCurveFitType
                        Case FluidCurveType.polynomialDataType
                            LST_Properties.RENVEVIAListAdd("Rho(P,T) = a + bT + cT^2 + dT^3 + eT^4", -1)
                            For index = 0 To CurrentFluidObj.NumPressure_DensityCurves - 1
                                LST_Properties.RENVEVIAListAdd("at P= " & ToSTR(.DensityPressurePoint(index)) & " " & .Pressure_DensityUnits, -1)
                                For column = 0 To CurrentFluidObj.NumDensityTableCurveFitConstants - 1
                                    LST_Properties.RENVEVIAListAdd(Convert.ToChar(CInt(Asc("a") + column)) & "= " & ChrW(9) & ToSTR(.DensityTableConstant(index, column)), -1)
                                Next column
                                'insert the density curve into the combobox (#200 began as a number to distinguish from the enthalpy (100 range))
                                For i As Integer = 0 To index
                                    ' The same ordered insert as for enthalpy, with the 200
                                    ' offset. It runs after the enthalpy inserts and also starts
                                    ' at position 0, so density entries end up above the enthalpy
                                    ' ones, and each comparison only parses Density at entries.
                                    If i = index Then
                                        'no curve has yet been inserted at this position, so add it at the end
                                        CMB_GraphPropertyTypes.RENVEVIAListInsert(i, "Density at " & ToSTR(.DensityTablePressurePoint(index)) & " " & .Pressure_DensityUnits, 200 + index)
                                        Exit For
                                    Else
                                        TempString = CMB_GraphPropertyTypes.Items(i).ToString
                                        Dim PressureToCompare As Double = Double.Parse(TempString.Substring(("Density at ").Length, TempString.Length - ("Density at ").Length - (.Pressure_DensityUnits).Length - 1))
                                        Dim PressureTocompareStr As String = ToSTR(.DensityTablePressurePoint(index))
                                        If Double.Parse(PressureTocompareStr) < PressureToCompare Then
                                            CMB_GraphPropertyTypes.RENVEVIAListInsert(i, "Density at " & ToSTR(.DensityTablePressurePoint(index)) & " " & .Pressure_DensityUnits, 200 + index)
                                            Exit For
                                        End If
                                    End If
                                Next
                            Next index
                        Case FluidCurveType.interpolatedDataType
                            For index = 0 To CurrentFluidObj.NumPressure_DensityCurves - 1
                                LST_Properties.RENVEVIAListAdd("at P= " & ToSTR(.DensityPressurePoint(index)) & " " & .Pressure_DensityUnits, -1)
                            Next index
                        End Select
                    Else
                        LST_Properties.RENVEVIAListAdd("  No Density Data Defined", -1)
                    End If

                    LST_Properties.RENVEVIAListAdd(" ", -1)
                    LST_Properties.RENVEVIAListAdd("================================", -1)
                    LST_Properties.RENVEVIAListAdd("Saturation Pressure:", -1)
                    ' Saturation pressure is always labelled against Temperature (deg. K),
                    ' replacing the TempString used by the sections above.
                    TempString = "Temperature (deg. K)"
                    Select Case .VaporPressureCurveFitType
                    Case FluidCurveType.interpolatedDataType
                        If .RawDataSet.NumDataPoints = 0 Then
                            LST_Properties.RENVEVIAListAdd("Not defined", -1)
                        Else
                            column = .InterpolatedColumn(GlobalDeclarations.fluidPropertyTypeEnum.fluidPropertyVaporPressure)
                            DataString = .RawDataSet.DataList(column, True, sepTypeEnum.sepTypeTab, True, False, False)
                            If Not DataString Is Nothing Then
                                LST_Properties.RENVEVIAListAdd("X-Y Interpolated Data", -1)
                                LST_Properties.RENVEVIAListAdd("Pv (" & .VaporPressureUnits & ") vs. " & TempString, -1)
                                LST_Properties.RENVEVIAListAdd("Num" & vbTab & "X Data" & vbTab & "Y Data", -1)
                                AddStringArrayToListBox(LST_Properties, DataString, True)
                            Else
                                LST_Properties.RENVEVIAListAdd("Not defined", -1)
                            End If
                        End If
                    Case FluidCurveType.polynomialDataType
                        ' As for viscosity, the polynomial counts as defined when any of its
                        ' constants is nonzero.
                        Dim PolynomialDefined As Boolean = False
                        For index = 0 To CurrentFluidObj.NumVaporPressureCurveFitConstants - 1
                            If CurrentFluidObj.VaporPressureConstant(index) <> 0.0 Then
                                PolynomialDefined = True
                                Exit For
                            End If
                        Next
                        If Not PolynomialDefined Then
                            LST_Properties.RENVEVIAListAdd("Not defined", -1)
                        Else
                            LST_Properties.RENVEVIAListAdd("Polynomial", -1)
                            LST_Properties.RENVEVIAListAdd("Pv (" & .VaporPressureUnits & ") vs. " & TempString, -1)
                            LST_Properties.RENVEVIAListAdd("Pv(" & PropertyConstantsText & ") = a + b" & PropertyConstantsText & " + c" & PropertyConstantsText & "^2 + d" & PropertyConstantsText & "^3 + e" & PropertyConstantsText & "^4", -1)
                            For index = 0 To CurrentFluidObj.NumVaporPressureCurveFitConstants - 1
                                LST_Properties.RENVEVIAListAdd(Convert.ToChar(CInt(Asc("a") + index)) & "= " & ChrW(9) & ToSTR(.VaporPressureConstant(index)), -1)
                            Next index
                        End If
                    ' Function fits show No Saturation Pressure Data Defined when every constant
                    ' is zero. This type's equation shows an LN term, while the log template below
                    ' shows Log10.
                    Case FluidCurveType.vaporPressureFunctionType
                        Dim FunctionDefined As Boolean = False
                        For index = 0 To CurrentFluidObj.NumVaporPressureCurveFitConstants - 1
                            If CurrentFluidObj.VaporPressureConstant(index) <> 0.0 Then
                                FunctionDefined = True
                                Exit For
                            End If
                        Next
                        If Not FunctionDefined Then
                            LST_Properties.RENVEVIAListAdd("No Saturation Pressure Data Defined", -1)
                        Else
                            LST_Properties.RENVEVIAListAdd("Function", -1)
                            LST_Properties.RENVEVIAListAdd("Pv (" & .VaporPressureUnits & ") vs. " & TempString, -1)
                            LST_Properties.RENVEVIAListAdd("Pv(" & PropertyConstantsText & ") = 10^(a + b /" & PropertyConstantsText & " + c * LN(" & PropertyConstantsText & ") + d" & PropertyConstantsText & " + e" & PropertyConstantsText & "^2)", -1)
                            For index = 0 To CurrentFluidObj.NumVaporPressureCurveFitConstants - 1
                                LST_Properties.RENVEVIAListAdd(Convert.ToChar(CInt(Asc("a") + index)) & "= " & ChrW(9) & ToSTR(.VaporPressureConstant(index)), -1)
                            Next index
                        End If
                    Case FluidCurveType.functionLogTemplate
                        Dim FunctionDefined As Boolean = False
                        For index = 0 To CurrentFluidObj.NumVaporPressureCurveFitConstants - 1
                            If CurrentFluidObj.VaporPressureConstant(index) <> 0.0 Then
                                FunctionDefined = True
                                Exit For
                            End If
                        Next
                        If Not FunctionDefined Then
                            LST_Properties.RENVEVIAListAdd("No Saturation Pressure Data Defined", -1)
                        Else
                            LST_Properties.RENVEVIAListAdd("Function", -1)
                            LST_Properties.RENVEVIAListAdd("Pv (" & .VaporPressureUnits & ") vs. " & TempString, -1)
                            LST_Properties.RENVEVIAListAdd("Pv(" & PropertyConstantsText & ") = 10^(a + b /" & PropertyConstantsText & " + c * Log10(" & PropertyConstantsText & ") + d" & PropertyConstantsText & " + e" & PropertyConstantsText & "^2)", -1)
                            For index = 0 To CurrentFluidObj.NumVaporPressureCurveFitConstants - 1
                                LST_Properties.RENVEVIAListAdd(Convert.ToChar(CInt(Asc("a") + index)) & "= " & ChrW(9) & ToSTR(.VaporPressureConstant(index)), -1)
                            Next index
                        End If
                    Case FluidCurveType.angaretisDataType
                    Case FluidCurveType.davidsonHarrisonDataType
                    End Select
                End Select
            End With
            ' BindEnd closes the listing, then the combo handler redraws the graph.
            ' LoadingPropertyTypes is already false here, so the entry currently selected is
            ' drawn.
            LST_Properties.BindEnd()
            CMB_GraphPropertyTypes_SelectedIndexChanged(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' True when any of density, viscosity, vapor pressure, specific heat or thermal conductivity
    ''' uses the functionAwkTemplate fit. A fluid whose type is not AFTFluid always gives False.
    ''' </summary>
    Private Function FluidHasAwkData() As Boolean
        If Not (CurrentFluidObj.FluidType = FluidType.AFTFluid Or CurrentFluidObj.FluidType = FluidType.AFTFluid) Then
            Return False
        Else
            If CurrentFluidObj.DensityCurveFitType = FluidCurveType.functionAwkTemplate Then
                Return True
            ElseIf CurrentFluidObj.ViscosityCurveFitType = FluidCurveType.functionAwkTemplate Then
                Return True
            ElseIf CurrentFluidObj.VaporPressureCurveFitType = FluidCurveType.functionAwkTemplate Then
                Return True
            ElseIf CurrentFluidObj.SpecificHeatCurveFitType = FluidCurveType.functionAwkTemplate Then
                Return True
            ElseIf CurrentFluidObj.ThermalConductivityCurveFitType = FluidCurveType.functionAwkTemplate Then
                Return True
            Else
                Return False
            End If
        End If
    End Function
    ''' <summary>
    ''' Sets the same five properties back to the polynomial fit and empties their equation text,
    ''' only in CurrentFluidObj; their constants are left as they were.
    ''' </summary>
    Private Sub DeleteAwkData()
        With CurrentFluidObj
            .DensityCurveFitType = FluidCurveType.polynomialDataType
            .DensityEquation = ""
            .ViscosityCurveFitType = FluidCurveType.polynomialDataType
            .ViscosityEquation = ""
            .VaporPressureCurveFitType = FluidCurveType.polynomialDataType
            .VaporPressureEquation = ""
            .SpecificHeatCurveFitType = FluidCurveType.polynomialDataType
            .SpecificHeatEquation = ""
            .ThermalConductivityCurveFitType = FluidCurveType.polynomialDataType
            .ThermalConductivityEquation = ""
        End With
    End Sub
    ''' <summary>
    ''' True when constants NFirst to NLast of the thermal conductivity or specific heat fit are all
    ''' zero; it returns False at the first nonzero one. Example: constants 0, 0, 1.5, 0, 0 checked
    ''' over 0 to 4 return False at index 2. Any other property type reads no constants and returns
    ''' True.
    ''' </summary>
    Private Function AllTextConstantsZero(ByRef PropertyTypeFlag As GlobalDeclarations.fluidPropertyTypeEnum, ByVal NFirst As Integer, ByVal NLast As Integer) As Boolean
        For index As Integer = NFirst To NLast
            Dim ConstantValue As Single
            Select Case PropertyTypeFlag
            Case fluidPropertyTypeEnum.fluidPropertyConductivity
                ConstantValue = CurrentFluidObj.ThermalConductivityConstant(index)
            Case fluidPropertyTypeEnum.fluidPropertySpecificHeat
                ConstantValue = CurrentFluidObj.SpecificHeatConstant(index)
            End Select
            If ConstantValue <> 0.0 Then Return False
        Next index
        Return True
    End Function
#End Region

    ''' <summary>
    ''' Every selection change redraws the graph, except while LoadPhysicalPropertyTypes is
    ''' refilling the combo with LoadingPropertyTypes set.
    ''' </summary>
    Private Sub CMB_GraphPropertyTypes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_GraphPropertyTypes.SelectedIndexChanged
        If Not LoadingPropertyTypes Then BTN_Graph_Click(Nothing, Nothing)
    End Sub
End Class
