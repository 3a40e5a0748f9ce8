Imports System.Math
Imports System.String
Imports CodeBase.Msg
Imports System.Windows.Forms.Form
Imports System.Array
Imports System.Text
Imports C1.Win.C1FlexGrid

Imports C1.Win.C1FlexGrid.Classic

''' <summary>
''' Dialog that builds a mixture in TempMixFluid, mirrored row for row in GRD_Data. On OK it writes
''' the mixture into the FluidUC project tree as a node with one child per component.
''' </summary>
Friend Class CreateMixture_Form
	Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The type picks the grid size, the transfer file extension, and whether the steam and water
    ''' limit applies.
    ''' </summary>
    Friend Enum MixtureTypeEnum
        Chempak = 0
        REFPROP = 1
    End Enum

#Region "Windows Variables"
	Private mvarCancelled As Boolean
	Private lvwColumnSorter As CommonSort.ListViewColumnSorter
	Private LoadFlag As Boolean
	''' <summary>
	''' Zero means no cell is being tracked.
	''' </summary>
	Private RowOnFocus As Integer
	Private ColOnFocus As Integer
    Friend MixtureType As MixtureTypeEnum
    Friend EditMode As Boolean
    Friend OriginalMixtureName As String
#End Region

#Region "Windows Forms Events and Methods"
    Private Sub BTN_ExportMixture_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ExportMixture.Click
        Dim Cancel As Boolean
        Dim SaveName As String
        Dim FileNo As Integer
        Dim MixString As String
        Dim CompIndex As Integer
        Dim Result As DialogResult

        ' The steam and water limit is checked before the save dialog, so a rejected mixture never
        ' reaches the file.
        If MixtureType = MixtureTypeEnum.REFPROP Then
            If REFPROP_SteamConcentrationOK() = False Then
                Exit Sub
            End If

            Result = DisplaySaveFileDialog("Export REFPROP Mixture", "REFPROP Mixture Transfer (*.rfp)|*.rfp", ".rfp", TXT_NewMixtureName.Text & ".rfp", Me)
        Else
            Result = DisplaySaveFileDialog("Export Chempak Mixture", "Chempak Mixture Transfer (*.cpt)|*.cpt", ".cpt", TXT_NewMixtureName.Text & ".cpt", Me)
        End If

        If Result = System.Windows.Forms.DialogResult.Cancel Then
            Cancel = True
            Exit Sub
        End If

        ' An error left by the dialog call is reported, and the export stops before any file is
        ' opened.
        If Err.Number Then
            Cancel = True
            Dim sb As New System.Text.StringBuilder
            sb.AppendLine("The following error occurred while saving to file:")
            sb.AppendLine()
            sb.Append(Space(6))
            sb.AppendLine(CMDialogErrorCheck(Err.Number))
            ShowMessage(sb.ToString, MessageBoxButtons.OK, MessageBoxIcon.Error, Me)
            Exit Sub
        End If
        FileNo = FreeFile()
        ' Output mode replaces any existing file, and the whole mixture goes on one line.
        FileOpen(FileNo, FORMMDI.CMDialogSave.FileName, OpenMode.Output)
        If FluidUC.OPT_MixtureFraction_Mass.Checked Then
            ' The export line holds the mixture name, a unit code (1 mass, 2 mole) and the
            ' component count, then name, IR and fraction (0 to 1) for each component, as in
            ' "Mix,1,2,A,11,0.4,B,12,0.6".
            MixString = RemoveFluidComma(TXT_NewMixtureName.Text) & "," & 1 & "," & TempMixFluid.CPNumFluidsInMixture
        ElseIf FluidUC.OPT_MixtureFraction_Mole.Checked Then
            MixString = RemoveFluidComma(TXT_NewMixtureName.Text) & "," & 2 & "," & TempMixFluid.CPNumFluidsInMixture
        End If

        With TempMixFluid
            For CompIndex = 1 To .CPNumFluidsInMixture
                'Chempak Mixture Transfer files should NOT have commas on the fluid
                'name. EES 2003 has problems reading them during model FILE input.
                MixString = MixString & "," & RemoveFluidComma(.CPMixture(CompIndex).Fluidname) & "," & .CPMixture(CompIndex).Fluid_IR & "," & .CPMixture(CompIndex).MixtureFraction
            Next
        End With

        PrintLine(FileNo, MixString)
        FileClose(FileNo)

    End Sub
    Private Sub BTN_ImportMixture_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ImportMixture.Click
        If MixtureType = MixtureTypeEnum.REFPROP Then
            Dim Result As DialogResult = DisplayOpenFileDialog("Import REFPROP Mixture", "REFPROP Mixture Transfer (*.rfp)|*.rfp", ".rfp", "*.rfp", Me)

            If Result <> System.Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
        Else

            Dim Result As DialogResult = DisplayOpenFileDialog("Import Chempak Mixture", "Chempak Mixture Transfer (*.cpt)|*.cpt", ".cpt", "*.cpt", Me)

            If Result <> System.Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
        End If

        If Err.Number Then
            Dim sb As New System.Text.StringBuilder
            sb.AppendLine("The following error occurred while opening the file:")
            sb.AppendLine()
            sb.Append(Space(6))
            sb.AppendLine(CMDialogErrorCheck(Err.Number))
            ShowMessage(sb.ToString, MessageBoxButtons.OK, MessageBoxIcon.Error, Me)
            Exit Sub
        End If

        Dim FileNo As Integer = FreeFile()
        FileOpen(FileNo, FORMMDI.CMDialogOpen.FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

        ' Only the first line of the file is read, matching the single line written by export.
        Dim LineString As String
        Try
            LineString = LineInput(FileNo)
        Finally
            FileClose(FileNo)
        End Try

        Dim StartPos As Integer = 0
        Dim BeginStringPos As Integer = 1
        Dim NewMixName, CurrentFluidName As String
        Dim ReadOK As Integer
        Dim UnitType As Integer
        Dim NumFluids As Integer
        Dim FluidNo As Integer
        Dim CurrentIR As Long
        Dim CurrentFrac As Single

        GetStringData(LineString, BeginStringPos, sepTypeEnum.SepTypeComma, NewMixName, ReadOK)
        NewMixName = AddFluidComma(NewMixName)
        TXT_NewMixtureName.Text = NewMixName

        GetIntegerData(LineString, BeginStringPos, sepTypeEnum.SepTypeComma, UnitType, ReadOK)

        ' Unit code 1 selects mass and 2 selects mole. Any other code leaves the fraction basis
        ' and the headers as they were.
        Select Case UnitType
            Case 1 : FluidUC.OPT_MixtureFraction_Mass.Checked = True
            Case 2 : FluidUC.OPT_MixtureFraction_Mole.Checked = True
        End Select

        Select Case UnitType
            Case 1
                GRD_Data.TextMatrix(0, 2) = "Mass" & vbNewLine & "Fraction (%)"
                LBL_Fraction.Text = "Mass &Fraction:"
            Case 2
                GRD_Data.TextMatrix(0, 2) = "Mole" & vbNewLine & "Fraction (%)"
                LBL_Fraction.Text = "Mole &Fraction:"
        End Select

        GetIntegerData(LineString, BeginStringPos, sepTypeEnum.SepTypeComma, NumFluids, ReadOK)
        ClearGrid()
        TempMixFluid.ClearAllMixtures()

        For FluidNo = 1 To NumFluids
            GetStringData(LineString, BeginStringPos, sepTypeEnum.SepTypeComma, CurrentFluidName, ReadOK)
            GetLongData(LineString, BeginStringPos, sepTypeEnum.SepTypeComma, CurrentIR, ReadOK)

            ' Each component must match a library fluid by IR and name. At the first one that does
            ' not, the grid is cleared and the rest of the line is not read.
            If IsFluidInChempakList(LVW_AvailableFluids, CurrentIR, CurrentFluidName) Then
                GetSingleData(LineString, BeginStringPos, sepTypeEnum.SepTypeComma, CurrentFrac, ReadOK)
                With GRD_Data
                    'Add this to the grid control
                    .TextMatrix(FluidNo, 1) = CurrentFluidName
                    ' The file holds fractions of 1 and the grid shows percent, so 0.25 appears as
                    ' 25.
                    .TextMatrix(FluidNo, 2) = ToSTR(CurrentFrac * 100)
                End With

                'Add this to the temporary mixture array
                With TempMixFluid
                    .AddMixtureItem()
                    .CPMixture(.CPNumFluidsInMixture).Fluid_IR = CurrentIR
                    .CPMixture(.CPNumFluidsInMixture).Fluidname = CurrentFluidName
                    .CPMixture(.CPNumFluidsInMixture).MixtureFraction = CurrentFrac

                End With
            Else
                ClearGrid()
                TempMixFluid.ClearAllMixtures()
                LBL_TotalFraction.Text = ToSTR(UpdateTotalFraction())
                Exit Sub
            End If
        Next

        'Unselect any previously selected cell that may have received
        'focus when scrollbars were used to scroll the grid control
        GRD_Data.Row = -1

        Dim ImportMixtureFraction As Single
        ImportMixtureFraction = UpdateTotalFraction() ' Get new total fraction
        LBL_TotalFraction.Text = ToSTR(ImportMixtureFraction)

        'Set default ratio fraction for add button
        If ImportMixtureFraction <= 100 Then
            ' The Add default is what is left to reach 100, so a total of 80 offers 20 and any
            ' total over 100 offers 0.
            CMB_Fraction.Text = ToSTR(100 - UpdateTotalFraction())
        Else
            CMB_Fraction.Text = "0"
        End If
    End Sub
    Private Sub BTN_SameAs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SameAs.Click
        Dim Form2 As New CopyDataMixture_Form
        Dim Node1 As TreeNode, Key1 As String
        With Form2
            'Show the form and check if the user clicked ok
            If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                With FluidUC.TVW_ProjectFluids
                    'Save the fluid info which is currently being edited
                    If EditMode = True Then
                        ' The node being edited is saved so it can be reselected after the other
                        ' mixture is loaded.
                        Node1 = .Nodes.Item(.SelectedNode.Index)
                    End If
                    Key1 = Fluid_Mod.MixKey(1, Form2.LST_Mixtures.SelectedItem.value)
                    'Get the existing mixture data from the tree control
                    .SelectedNode = .Nodes.Item(Key1)
                    ' SetupEditMixtures reads the selected node, so the other mixture must be
                    ' selected first; its data replaces TempMixFluid.
                    SetupEditMixtures()
                    'Fill in the tempgasfluid data with the current mixture
                    If Node1 Is Nothing Then
                    Else    'Restore old fluid data
                        .SelectedNode = Node1
                    End If
                    End With
            End If
        End With
        Form2.Dispose()
    End Sub
    Private Sub CreateMixtureForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then
        ElseIf KeyCode = Keys.F1 Then
            ' F1 goes to the same handler as the Help button.
            BTN_Help_Click(BTN_Help, New System.EventArgs())
        End If
    End Sub
    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        HelpLinks(HelpEnum.Creating_Mixtures).OpenHelpFile()
    End Sub
    Private Sub BTN_Ratio_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Ratio.Click
        Dim NewRatio As Single
        Dim Rows As Integer
        Dim CurrentRowIndex As Integer, CurrentColIndex As Integer
        Dim ActualFluidFrac As Single
        Dim CurrentFluidFrac As Single

        'Total Fraction (Percent sum in mixture grid control)
        ActualFluidFrac = UpdateTotalFraction()
        'If mixture fraction was set, then adjust it the the new ratio
        If ActualFluidFrac > 0 Then
            With GRD_Data
                CurrentRowIndex = .Row
                CurrentColIndex = .Col
                For Rows = 1 To .Rows - 1
                    .Col = 1
                    .Row = Rows
                    If Not IsNullOrEmpty(.Text) Then
                        .Col = 2
                        'Convert to percent
                        NewRatio = 100 * CSingle(.Text) / ActualFluidFrac
                        .Text = ToSTR(NewRatio)
                        ' Grid row n and CPMixture(n) describe the same component, so the grid row
                        ' index is used directly as the mixture index. Every add, remove and edit
                        ' in this form must keep that pairing.
                        TempMixFluid.CPMixture(.Row).MixtureFraction = NewRatio / 100
                    Else
                        Exit For
                    End If
                Next
                .Row = CurrentRowIndex
                .Col = CurrentColIndex
            End With
            'Use a default ratio since the mixture fraction was not set
        Else
            Dim NumberOfComp As Integer = 0
            With GRD_Data
                'Save the current FlexGrid indices so that it can be restored later.
                'The indices will be changed as part of the normal processing that follows.
                CurrentRowIndex = .Row
                CurrentColIndex = .Col
                For Rows = 1 To .Rows - 1
                    .Col = 1
                    .Row = Rows
                    If Not IsNullOrEmpty(.Text) Then
                        NumberOfComp = NumberOfComp + 1
                    Else
                        Exit For
                    End If
                Next
                'If there are no fluids, bail out
                If NumberOfComp = 0 Then
                    Exit Sub
                End If

                'Set new fraction for each fluid entered.
                NewRatio = 100 * CSingle(1.0# / NumberOfComp)

                For Rows = 1 To NumberOfComp
                    .Col = 2
                    .Row = Rows
                    .Text = ToSTR(NewRatio)
                    TempMixFluid.CPMixture(.Row).MixtureFraction = NewRatio / 100
                Next

                'Restore FlexGrid indices
                .Row = CurrentRowIndex
                .Col = CurrentColIndex

            End With
        End If

        'Update total mixture fraction.
        ActualFluidFrac = UpdateTotalFraction()
        LBL_TotalFraction.Text = ToSTR(ActualFluidFrac)

        'Set default ratio fraction for add button
        If ActualFluidFrac <= 100 Then
            CMB_Fraction.Text = ToSTR(100 - UpdateTotalFraction())
        Else
            CMB_Fraction.Text = "0"
        End If
    End Sub
    Private Sub BTN_Remainder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Remainder.Click
        Dim RemainFrac As Single    'Remander mixture fraction (%)
        Dim CurrentRowIndex As Integer, CurrentColIndex As Integer, StrHolder As String
        Dim ActualFluidFrac As Single

        If EXE_Mode Then On Error Resume Next

        ' A remainder needs a selected, non-empty data cell; the header row and the row-number
        ' column are ignored.
        If GRD_Data.Col = 0 Or IsNullOrEmpty(GRD_Data.Text) Then Exit Sub
        If GRD_Data.Row = 0 Then Exit Sub

        With GRD_Data
            CurrentRowIndex = .Row
            CurrentColIndex = .Col
            'Get mixture fraction in grid control
            .Col = 2
            ' The old text is kept so it can be put back if the remainder comes out negative.
            StrHolder = .Text
            .Text = "0"
            'Verify that fraction is less than 100% (RemainFrac >= 0)
            RemainFrac = 100 - UpdateTotalFraction()
            If RemainFrac < 0 Then
                ShowMessage("The remainder will be less than zero.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
                .Text = StrHolder
            Else
                .Text = ToSTR(RemainFrac)
                'Convert percent to fraction
                TempMixFluid.CPMixture(.Row).MixtureFraction = RemainFrac / 100
            End If

            .Row = CurrentRowIndex
            .Col = CurrentColIndex
        End With

        ActualFluidFrac = UpdateTotalFraction()
        LBL_TotalFraction.Text = ToSTR(ActualFluidFrac)

        'Set default ratio fraction for add button
        If ActualFluidFrac <= 100 Then
            CMB_Fraction.Text = ToSTR(100 - UpdateTotalFraction())
        Else
            CMB_Fraction.Text = "0"
        End If
    End Sub
    Private Sub BTN_Search_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Search.Click
        If EXE_Mode Then On Error Resume Next
        SearchChempak(LVW_AvailableFluids)
    End Sub
    Private Sub CreateMixtureForm_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        SetupMixtureName()
    End Sub
    Private Sub GRD_Data_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Data.AfterEdit
        'Unselect any previously selected cell that may have received
        'focus when scrollbars were used to scroll the grid control
        RowOnFocus = 0
        ColOnFocus = 0
    End Sub
    ''' <summary>
    ''' Only column 2 of rows that hold a component can be edited. RowOnFocus and ColOnFocus keep
    ''' the first cell edited until AfterEdit sets them back to zero.
    ''' </summary>
    Private Sub GRD_Data_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Data.BeforeEdit
        'Don't allow name changes to the mixtures
        If eventArgs.Col < 2 _
         Or GRD_Data.Row > TempMixFluid.CPNumFluidsInMixture Then
            'Unselect any previously selected cell that may have received
            'focus when scrollbars were used to scroll the grid control
            ColOnFocus = 0
            RowOnFocus = 0
            'Disable Edit
            eventArgs.Cancel = True
        Else
            'Load current cell data
            If ColOnFocus = 0 And RowOnFocus = 0 Then
                ColOnFocus = eventArgs.Col
                RowOnFocus = eventArgs.Row
            End If
        End If
    End Sub
    Private Sub GRD_Data_ValidateEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles GRD_Data.ValidateEdit
        If EXE_Mode Then On Error Resume Next

        Dim TotalFrac As Single
        Dim RatioVal As Single, FractionVal As Single
        Dim DataReset As Boolean    'Returns True is number is invalid

        With GRD_Data
            ' Rows without a component have no CPMixture entry to update.
            If .Row > TempMixFluid.CPNumFluidsInMixture Then
                Exit Sub
            End If

            'Convert percentage to fraction
            If IsNullOrEmpty(.EditText) Or CSingle(.EditText) = 0 Then
                FractionVal = 0
            Else
                FractionVal = CSingle(.EditText)
                RatioVal = 1

                DataReset = False    'Reset flag (returns True if number is invalid)

                ' The hidden TXT_Check carries the edited text to CheckParameterMagnitude, which
                ' works on a control, and the value is checked against 0 and 100.
                TXT_Check.Text = .EditText
                CheckParameterMagnitude(TXT_Check, "Mixture Fraction", 0#, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 100, magnitudeValueTypeEnum.magnitudeEqualOrLessThan, DataReset)
                If DataReset Then
                    ' A rejected entry is shown as 100 and the edit is cancelled, so CPMixture
                    ' keeps its old fraction.
                    .EditText = ToSTR(RatioVal * 100)
                    eventArgs.Cancel = True
                    Exit Sub
                End If
            End If

            ' The cell is written before the total is summed, so the total includes the new value.
            .TextMatrix(eventArgs.Row, eventArgs.Col) = .EditText

        End With
        'Update total mixture fraction.
        TotalFrac = UpdateTotalFraction()

        TempMixFluid.CPMixture(GRD_Data.Row).MixtureFraction = FractionVal / 100
        LBL_TotalFraction.Text = ToSTR(TotalFrac)

        'Set default ratio fraction for add button
        If TotalFrac <= 100 Then
            CMB_Fraction.Text = ToSTR(100 - TotalFrac)
        Else
            CMB_Fraction.Text = "0"
        End If
    End Sub
    Private Sub LVW_AvailableFluids_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LVW_AvailableFluids.DoubleClick
        If BTN_AddtoMixture.Enabled Then
            BTN_AddtoMixture_Click(BTN_AddtoMixture, New System.EventArgs())
        End If
    End Sub
    Private Sub LVW_AvailableFluids_ColumnClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ColumnClickEventArgs) Handles LVW_AvailableFluids.ColumnClick
        Dim index As Integer = eventArgs.Column

        If index = lvwColumnSorter.SortColumn Then
            'Reverse the current sort direction for this column.
            If (lvwColumnSorter.Order = SortOrder.Ascending) Then
                lvwColumnSorter.Order = SortOrder.Descending
            Else
                lvwColumnSorter.Order = SortOrder.Ascending
            End If

        Else
            'Set the column number that is to be sorted; default to ascending.
            lvwColumnSorter.SortColumn = index
            lvwColumnSorter.Order = SortOrder.Ascending
        End If
        'Perform the sort with these new sort options.
        LVW_AvailableFluids.Sort()
    End Sub
    ''' <summary>
    ''' Set True only by Cancel; Load resets it to False.
    ''' </summary>
    Friend Property Cancelled() As Boolean
        Get
            Cancelled = mvarCancelled
        End Get
        Set(ByVal Value As Boolean)
            mvarCancelled = Value
        End Set
    End Property
    Private Sub BTN_AddtoMixture_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_AddtoMixture.Click
        Dim MixFrac As Single
        Dim Cancel As Boolean
        Dim CurrentRowIndex As Integer, CurrentColIndex As Integer
        Dim NewFluidFrac As Single, TotalFluidFrac As Single
        Dim SelectedFluidName As String

        If LVW_AvailableFluids.SelectedItems.Count = 0 Then
            ShowMessage("No component is selected. Cannot add.")
            Exit Sub
        End If
        ' The name is trimmed before it is compared with or written to the grid, so duplicates are
        ' found by the trimmed text.
        SelectedFluidName = LVW_AvailableFluids.SelectedItems.Item(0).Text.Trim

        'check if the fluid is already added to the mixture taking a parameter SeletedFluidName
        If FluidAlreadyInMixture(SelectedFluidName) Then
            ShowMessage("This fluid has already been added to the project.", MessageBoxButtons.OK, MessageBoxIcon.Information, Me)
            Exit Sub
        End If

        'Get mixture fraction
        MixFrac = CSingle(CMB_Fraction.Text)

        'Get sum of mixture fractions and subtract it from 1
        TotalFluidFrac = 1 - UpdateTotalFraction()

        'Verify the component fraction
        Cancel = False    'Reset Flag
        CheckParameterMagnitude(CMB_Fraction, "Fraction", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 100, magnitudeValueTypeEnum.magnitudeEqualOrLessThan, Cancel)
        If Cancel Then Exit Sub

        'Get the next available fluid location
        With GRD_Data

            'Save the current FlexGrid indices so that it can be restored later.
            'The indices will be changed as part of the normal processing that follows.
            CurrentRowIndex = .Row
            CurrentColIndex = .Col

            .Col = 1
            .Row = 1
            ' Finds the first row with no fluid name. The loop stops at the last row, which then
            ' still holds a fluid only when the grid is full.
            Do Until IsNullOrEmpty(.Text) Or _
             .Row + 1 > .Rows - 1
                .Row = .Row + 1
            Loop

            If .Row + 1 > .Rows - 1 AndAlso Not IsNullOrEmpty(.Text) Then
                ShowMessage("The maximum number of mixtures fluids has been reached. Cannot add any  more fluids.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
                .Row = CurrentRowIndex
                .Col = CurrentColIndex
                Exit Sub
            End If

            'Put it in the mixture grid
            'Show fluid name
            .Text = SelectedFluidName

            'Add fraction
            .Col = 2
            .Text = ToSTR(MixFrac)

            'Add fluid to the temporary mixture
            With TempMixFluid
                .AddMixtureItem()
                ' The library list item's Tag supplies the IR number.
                .CPMixture(.CPNumFluidsInMixture).Fluid_IR = Fluid_Mod.SysPropGetIR(CStr(LVW_AvailableFluids.SelectedItems.Item(0).Tag))
                .CPMixture(.CPNumFluidsInMixture).Fluidname = SelectedFluidName
                ' The combo holds percent, while the mixture stores a fraction of 1.
                .CPMixture(.CPNumFluidsInMixture).MixtureFraction = CSingle(CMB_Fraction.Text) / 100
            End With

            .Row = CurrentRowIndex
            .Col = CurrentColIndex

        End With
        'Update total mixture fraction.
        TotalFluidFrac = UpdateTotalFraction()
        LBL_TotalFraction.Text = ToSTR(TotalFluidFrac)

        'Set default ratio fraction for add button
        If TotalFluidFrac <= 100 Then
            CMB_Fraction.Text = ToSTR(100 - UpdateTotalFraction())
        Else
            CMB_Fraction.Text = "0"
        End If
    End Sub
    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
        Cancelled = True
        Me.Close()
    End Sub
    Private Sub BTN_Clear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Clear.Click
        Dim ReturnVal As DialogResult = ShowMessage("Clear all components in this mixture?", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me)
        If ReturnVal = System.Windows.Forms.DialogResult.Yes Then
            ' Both the grid and TempMixFluid are emptied so they stay paired. OK is switched off,
            ' and only a later change of the total label can turn it on again.
            ClearGrid()
            TempMixFluid.ClearAllMixtures()
            LBL_TotalFraction.Text = ToSTR(UpdateTotalFraction())
            BTN_OK.Enabled = False
        End If
    End Sub
    Private Sub BTN_MixRemove_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_MixRemove.Click
        Dim CurrentRowIndex As Integer, Rows As Integer, TotalFluidFrac As Single

        If EXE_Mode Then On Error Resume Next

        With GRD_Data
            'Return if no row is active (not on the active record)
            If .Row = 0 Then Exit Sub
            'Return if the row is empty (not on the active record)
            If IsNullOrEmpty(.TextMatrix(.Row, 1)) _
             And IsNullOrEmpty(.TextMatrix(.Row, 2)) Then
                Exit Sub
            End If

            'Point to the grid control from within a different namespace
            With GRD_Data
                'Remove the row that is currently selected
                CurrentRowIndex = .Row
                ' Removing one row and appending an empty one keeps the row count unchanged, and
                ' with it the component limit set in SizeGrid.
                .RemoveItem(CurrentRowIndex)
                'Add an empty row
                .AddItem("")
                'Renumber the row indexes in the left Col from
                'the current row to the last row.
                For Rows = 1 To .Rows - 1
                    .TextMatrix(Rows, 0) = ToSTR(Rows)
                Next
            End With
            'Remove a single fluid from the existing mixture which
            'is stored in CPMixture()
            With TempMixFluid
                ' Rows past the component count have no CPMixture entry. Only a row that holds a
                ' component is removed from TempMixFluid, which keeps grid rows and mixture
                ' indices paired.
                If CurrentRowIndex <= .CPNumFluidsInMixture Then
                    .RemoveMixtureItem(CurrentRowIndex)
                End If
            End With

            'Update total mixture fraction.
            TotalFluidFrac = UpdateTotalFraction()
            LBL_TotalFraction.Text = ToSTR(TotalFluidFrac)

        End With
        'Set default ratio fraction for add button
        If TotalFluidFrac <= 100 Then
            CMB_Fraction.Text = ToSTR(100 - UpdateTotalFraction())
        Else
            CMB_Fraction.Text = "0"
        End If
    End Sub
    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
        Dim CompTree As TreeNode
        Dim CompSubTree As TreeNode
        Dim MixKey As String
        Dim MixIndex As Integer
        Dim CompName As String, CompKey As String
        Dim VarResult As DialogResult
        Dim AppNo As Integer

        If Me.MixtureType = MixtureTypeEnum.REFPROP Then
            If REFPROP_SteamConcentrationOK() = False Then Exit Sub
        End If

        TempMixFluid.FluidName = TXT_NewMixtureName.Text

        ' The duplicate name check applies only to new mixtures. In edit mode the old node is
        ' removed further down, before the new one is added.
        If (EditMode = False) Then
            With TXT_NewMixtureName
                If FluidUC.FluidAlreadyInProject(.Text) Then
                    Dim sb As New System.Text.StringBuilder
                    sb.Append("The mixture name ")
                    sb.Append(TXT_NewMixtureName.Text)
                    sb.Append(" is already used in this project.")
                    sb.AppendLine(" Please rename this mixture.")

                    ShowMessage(sb.ToString, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)

                    'Get the focus on this control and select all text
                    If TXT_NewMixtureName.Enabled And TXT_NewMixtureName.Visible Then TXT_NewMixtureName.Focus()
                    TXT_NewMixtureName.SelectionStart = 0
                    TXT_NewMixtureName.SelectionLength = TXT_NewMixtureName.Text.Length()

                    Exit Sub
                End If
            End With

            Dim FluidCount As Integer

            FluidCount = FluidUC.TVW_ProjectFluids.Nodes.Count
            ' Unless GetAppNumber returns 6, an existing first node must be removed before the
            ' mixture is added. Answering No leaves the project unchanged and the dialog open.
            If (FluidCount > 0) And Not (GetAppNumber() = 6) Then
                Dim sb As New System.Text.StringBuilder
                Dim PreviousFluidName As String
                PreviousFluidName = FluidUC.TVW_ProjectFluids.Nodes(0).Text
                sb.Append("If you add the fluid '")
                sb.Append(TXT_NewMixtureName.Text)
                sb.Append("' you must first remove the previous fluid '")
                sb.Append(PreviousFluidName)
                sb.Append("'. Would you like '")
                sb.Append(PreviousFluidName)
                sb.AppendLine("' removed?")

                VarResult = ShowMessage(sb.ToString, _
                 MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me)

                If VarResult = System.Windows.Forms.DialogResult.No Then
                    Exit Sub
                Else
                    FluidUC.RemoveFluid()
                End If
            End If

        End If

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        'If editing a mixture then remove the previous mixture and add a new one
        If EditMode = True Then
            ' Editing replaces the mixture: the old node is removed, and a fresh node with a new
            ' key is built from TempMixFluid.
            FluidUC.RemoveFluid()
        End If
        With TempMixFluid
            'Get new mixture key int
            MixIndex = 0
            ' Indices are tried in turn until one gives a key not yet in the tree. MixIndex ends
            ' on that index, and the component keys below reuse it.
            Do
                MixIndex = MixIndex + 1
                MixKey = Fluid_Mod.MixKey(1, MixIndex)
            Loop While FluidUC.TVW_ProjectFluids.Nodes.ContainsKey(MixKey)
            ' The " (mixture)" suffix is what RemoveEndParentheticalString removes in
            ' OtherMixturesExist before comparing with OriginalMixtureName.
            CompTree = FluidUC.TVW_ProjectFluids.Nodes.Add(MixKey, .FluidName & " (mixture)")
            CompTree.Tag = MixKey

            For AppNo = 1 To .CPNumFluidsInMixture
                CompName = .CPMixture(AppNo).Fluidname & " (" & ToSTR(100 * .CPMixture(AppNo).MixtureFraction) & "%)"
                ' Component keys join the mixture's index with the fluid's IR number.
                ' SetupEditMixtures reads the IR back from the node Name through SysPropGetIR.
                CompKey = Fluid_Mod.MixKey(2, MixIndex) & ToSTR(.CPMixture(AppNo).Fluid_IR)
                CompSubTree = CompTree.Nodes.Add(CompKey, CompName)
                ' The Tag keeps the fraction as 0 to 1, while the text shows percent, so 0.25
                ' gives "Fluid (25%)". SetupEditMixtures reads the Tag back with CSingle and
                ' strips the "(25%)" suffix from the text.
                CompSubTree.Tag = .CPMixture(AppNo).MixtureFraction
                FluidUC.AddNewAlias(.CPMixture(AppNo).Fluidname)
            Next

            CompTree.Expand()
        End With
        'All mixtures are now added
        Me.Close()

    End Sub
#End Region

#Region "General Methods And Functions"
    Private Function FluidAlreadyInMixture(ByRef FluidName As String) As Boolean
        'this function determines if a fluid is already added to the mixture
        Dim Rows As Integer, CurrentRowIndex As Integer, CurrentColIndex As Integer
        Dim IsDuplicate As Boolean = False
        With GRD_Data
            'Save the current FlexGrid indices so that it can be restored later.
            'The indices will be changed as part of the normal processing that follows.
            CurrentRowIndex = .Row
            CurrentColIndex = .Col

            .Col = 1
            .Row = 1
            ' Only rows down to the first empty name are compared.
            Do Until IsNullOrEmpty(.Text) Or _
             .Row + 1 > .Rows - 1
                'locating the mixture fluid in the mixture grid'
                If FluidName = .Text Then
                    IsDuplicate = True
                    .Row = CurrentRowIndex
                    .Col = CurrentColIndex
                    Exit Do
                End If
                .Row = .Row + 1
            Loop
            .Row = CurrentRowIndex
            .Col = CurrentColIndex
        End With
        Return IsDuplicate
    End Function
    Private Function GridResize()
        If EXE_Mode Then On Error Resume Next
        Dim Rows As Integer

        With GRD_Data
            GridResize = False

            ' Returns True when any width or height differs from 600, 1100, 1100, header 450 or
            ' row 255; the row loop leaves at the first mismatch.
            If .ColWidth(0) <> 600 Then GridResize = True
            If .ColWidth(1) <> 1100 Then GridResize = True
            If .ColWidth(2) <> 1100 Then GridResize = True
            If .RowHeight(0) <> 450 Then GridResize = True
            For Rows = 1 To .Rows - 1
                If .RowHeight(Rows) <> 255 Then GridResize = True : Exit Function
            Next
        End With
    End Function
    Private Sub TXT_NewMixtureName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_NewMixtureName.TextChanged

    End Sub
    Private Sub SizeGrid()
        If EXE_Mode Then On Error Resume Next

        Dim Rows As Integer
        Dim Value As Single

        SizeGridGeneric(GRD_Data, 10, 0, False, False)

        Value = 240

        If MixtureType = MixtureTypeEnum.Chempak Then
            ' The row count is the component limit. Row 0 is the header, so 101 rows hold 100
            ' Chempak components and 21 rows hold 20 REFPROP components.
            GRD_Data.Rows = 101
        ElseIf MixtureType = MixtureTypeEnum.REFPROP Then
            GRD_Data.Rows = 21
        End If

        With GRD_Data
            For Rows = 1 To .Rows - 1
            Next
            .FixedAlignment(0) = AlignmentSettings.flexAlignCenterBottom
            .FixedAlignment(1) = AlignmentSettings.flexAlignCenterTop
            .FixedAlignment(2) = AlignmentSettings.flexAlignCenterTop
            .ColAlignment(0) = AlignmentSettings.flexAlignCenterBottom
            .ColAlignment(1) = AlignmentSettings.flexAlignLeftBottom
            .ColAlignment(2) = AlignmentSettings.flexAlignCenterBottom
            .ColWidth(0) = 40
            .ColWidth(1) = 180

        End With
    End Sub
    Private Sub ClearGrid()
        With GRD_Data
            For y As Integer = 1 To (.Rows - 1)
                .TextMatrix(y, 1) = ""
                .TextMatrix(y, 2) = ""
            Next y
            .Row = 1 : .Col = 1
        End With
    End Sub
    Private Sub CreateMixtureForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        If EXE_Mode Then On Error Resume Next


        'Default form characteristics. Center and Common/Standard form style setup
        SetFonts(Me)
        Cancelled = False
        LoadFlag = True

        SetFormStyles(Me)


        'Setup and size the grid control.
        SizeGrid()

        'Store column header names for the main grid control.
        GRD_Data.TextMatrix(0, 1) = "Components in Mixture"
        ' Set row header numbers
        Dim row As Integer
        ' Row numbers are written after SizeGrid, so they cover the row count chosen for the
        ' mixture type.
        For row = 1 To GRD_Data.Rows - 1
            GRD_Data.TextMatrix(row, 0) = ToSTR(row)
        Next

        ' LoadFractionCombo also sets the Add default to 100.
        LoadFractionCombo()

        'Update OK and export button state
        LBL_TotalFraction_TextChanged(Nothing, Nothing)

        'Update screen variables
        LoadFlag = False

        lvwColumnSorter.SortColumn = 0
        lvwColumnSorter.Order = SortOrder.Ascending
        LVW_AvailableFluids.Sort()

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

    End Sub
    Private Function UpdateTotalFraction() As Single
        Dim Rows As Integer, Total As Single

        With GRD_Data
            Total = 0
            ' Sums column 2 in percent over the rows from 1 down to the first empty name, so
            ' components must sit in consecutive rows from the top. For example, 40 and 35 give
            ' 75.
            For Rows = 1 To .Rows - 1
                If Not IsNullOrEmpty(.TextMatrix(Rows, 1)) Then
                    Total = Total + CSingle(.TextMatrix(Rows, 2))
                Else
                    Exit For
                End If
            Next

        End With

        Return Total
    End Function
    Friend Sub SetupEditMixtures()
        ' Setup the edit form for mixtures.

        Dim TempSingle As Single
        Dim Node1 As TreeNode
        Dim MixComp As Integer
        Dim MixIndex As Integer
        Dim GridCol As Integer, GridRow As Integer

        'Save current grid location
        GridCol = GRD_Data.Col
        GridRow = GRD_Data.Row

        ClearGrid()

        TempMixFluid = New Fluid
        With TempMixFluid
            'Get current selected mixture
            Node1 = FluidUC.TVW_ProjectFluids.Nodes.Item(FluidUC.TVW_ProjectFluids.SelectedNode.Index)

            .CPFluid_IR = 0
            .CPMixtureNumber = 1
            MixComp = 0
            ' Starting on the header row makes the first increment below land on row 1.
            GRD_Data.Row = 0

            If MixtureType = MixtureTypeEnum.REFPROP Then
                If Node1.Nodes.Count > 20 Then
                    ShowMessage("This mixture has more than 20 components which is the max allowable by REFPROP. Some components will be truncated.", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If


            'Load the nodes for this mixture
            For MixIndex = Node1.FirstNode.Index To If(MixtureType = MixtureTypeEnum.REFPROP, Math.Min(Node1.LastNode.Index, RefProp.MaxComps - 1), Node1.LastNode.Index)
                MixComp = MixComp + 1
                .AddMixtureItem()

                ' The child text carries the "(xx%)" suffix added in BTN_OK_Click, and it is
                ' stripped here to recover the fluid name.
                .CPMixture(MixComp).Fluidname = RemoveEndParentheticalString(Node1.Nodes(MixIndex).Text)
                .CPMixture(MixComp).Fluid_IR = Fluid_Mod.SysPropGetIR(Node1.Nodes.Item(MixIndex).Name)
                .CPMixture(MixComp).MixtureFraction = CSingle(Node1.Nodes.Item(MixIndex).Tag)
                'Get the text for this fluid
                GRD_Data.Row = GRD_Data.Row + 1
                GRD_Data.Col = 1
                GRD_Data.Text = .CPMixture(MixComp).Fluidname
                GRD_Data.Col = 2
                'Convert mixture fraction from fraction to percent
                GRD_Data.Text = ToSTR(100 * CSingle(.CPMixture(MixComp).MixtureFraction))
            Next

        End With

        'Restore current grid location
        GRD_Data.Col = GridCol
        GRD_Data.Row = GridRow

        'Update total mixture fraction.
        TempSingle = UpdateTotalFraction()
        LBL_TotalFraction.Text = ToSTR(TempSingle)
        If TempSingle <= 100 Then
            CMB_Fraction.Text = ToSTR(100 - UpdateTotalFraction())
        Else
            CMB_Fraction.Text = "0"
        End If
    End Sub
    Private Sub LoadFractionCombo()
        Dim Index As Integer

        With CMB_Fraction
            .BindStart()
            ' Offers 5, 10, and so on up to 100 percent.
            For Index = 1 To 20
                'Add item with not associated data (-1)
                .RENVEVIAListAdd(ToSTR(5 * Index), -1)
            Next
            .BindEnd()
            .Text = "100"
        End With


    End Sub
    Private Function OtherMixturesExist() As Boolean
        Dim Node As TreeNode

        OtherMixturesExist = False
        For Each Node In FluidUC.TVW_ProjectFluids.Nodes
            ' A node counts when its Tag gives fluid type 1 and its name, minus the trailing
            ' parenthetical, differs from OriginalMixtureName.
            If (Fluid_Mod.SysPropFluidType(CStr(Node.Tag)) = 1) Then
                If RemoveEndParentheticalString(Node.Text) <> OriginalMixtureName Then
                    Return True
                End If
            End If
        Next

    End Function
    Friend Sub SetupMixtureName()

        With TXT_NewMixtureName
            If .Enabled And .Visible Then
                .SelectionStart = 0
                .SelectionLength = .Text.Length
                If .Enabled And .Visible Then .Focus()
            End If
            'Need a unique name for the mixture
            OriginalMixtureName = .Text
        End With

        ' This runs on every activation, so OriginalMixtureName is taken from the name box each
        ' time the form is activated.
        BTN_SameAs.Enabled = OtherMixturesExist()
    End Sub
    Private Function IsMixtureNameDuplicate() As Boolean
        'This function checks if the mixture name exist in any mixture

        Dim i As Integer
        Dim tempfluid As Fluid

        IsMixtureNameDuplicate = False

        For i = 1 To ComponentData.SystemData.NumberOfProjectFluids
            tempfluid = ComponentData.SystemData.ProjectFluid(i)
            'Only check if this is a mixture
            With tempfluid
                ' A project fluid counts as a mixture only when it has at least one component.
                If .CPNumFluidsInMixture > 0 Then
                    'Check if the name exist in the other mixtures already
                    If .FluidName = TXT_NewMixtureName.Text Then
                        IsMixtureNameDuplicate = True
                        Exit For
                    End If
                End If
            End With
        Next
    End Function
    Private Sub LBL_TotalFraction_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LBL_TotalFraction.TextChanged
        'Turn on the OK button and allow export to occur only if the total fraction = 100%
        Dim TOLERANCE As Single
        TOLERANCE = 0.001

        ' OK and export are enabled only within 0.001 of 100. That absorbs Single rounding such as
        ' 3 x 33.33333 = 99.99999 but rejects 99.99.
        If System.Math.Abs(CSingle(LBL_TotalFraction.Text) - 100) < TOLERANCE Then
            BTN_OK.Enabled = True
            BTN_ExportMixture.Enabled = True
        Else
            BTN_OK.Enabled = False
            BTN_ExportMixture.Enabled = False
        End If
    End Sub
    Private Sub GRD_Data_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_Data.MouseWheel
        With GRD_Data
            ' Each wheel notch moves the view five rows.
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With
    End Sub
    Private Function REFPROP_SteamConcentrationOK() As Boolean
        'In REFPROP mixtures, you cannot have >5% (mole) Steam or Water - it's not allowed by the program

        With GRD_Data
            Dim Rows As Integer
            For Rows = 1 To .Rows - 1
                ' Only mole-based mixtures are checked, and a Steam or Water row at exactly 5
                ' percent is already rejected.
                If .TextMatrix(Rows, 1) = "Steam" AndAlso .TextMatrix(0, 2).Contains("Mole") AndAlso .TextMatrix(Rows, 2) >= 5 Then
                    ShowMessage("REFPROP Mixtures do not support Steam compositions of 5 mole % or greater.")
                    Return False
                End If
                If .TextMatrix(Rows, 1) = "Water" AndAlso .TextMatrix(0, 2).Contains("Mole") AndAlso .TextMatrix(Rows, 2) >= 5 Then
                    ShowMessage("REFPROP Mixtures do not support Water compositions of 5 mole % or greater.")
                    Return False
                End If
            Next

        End With

        Return True
    End Function
#End Region

#Region " Properties "
    Friend Property FluidUC() As AS_Fluid_GasUC
    Friend Property TempMixFluid() As Fluid
#End Region

End Class
