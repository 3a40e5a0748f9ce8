' Separator junction editing window: these members let shared junction code reach the form's
' controls and state through iCommonJunctionForm, and the handlers load, save and navigate. Edits
' are made on a temporary JunctionCommon held in FormJctObj. SetFormObj creates it,
' LoadDataFromCustomObj fills it from the custom library, and CMB_SameAs passes a chosen junction
' to CopyOtherJct. UnloadJctData checks the edits and copies them into JctObj(CurrentJctIndex)
' when OK or Jump is pressed. LoadFlag is the shared guard that makes the combo box handlers
' ignore selection changes caused by programmatic loading. The species grid lists the project's
' pure fluids and mixture components, gathered by SetupChempakSpecies.
Option Compare Text
Option Strict Off
Option Explicit On

#Region "Imports"
Imports C1.Win.C1FlexGrid
Imports RENVEVIA.HelpSource

Imports System.Windows.Forms
Imports EngMathLib.CommonNumbers
Imports EngMathLib.CommonStrings
Imports EngMathLib.CommonTime
Imports EngMathLib.CommonVariables

Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports EngMathLib

Imports RENVEVIA.RENVEVIAComboBox
Imports RENVEVIA.RENVEVIAButton
Imports RENVEVIA.RENVEVIATextBox
Imports RENVEVIA.RENVEVIALabel
Imports RENVEVIA.RENVEVIATreeView
Imports RENVEVIA.AFTLListBox

Imports CommonDataObjects

Imports MainModule
Imports DBEditWinGlobal

#End Region

Partial Friend Class Separator_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm

#Region "Private Variables"

#End Region

#Region "Properties"

    ''' <summary>
    ''' Interface entry point that delegates directly to SetupFormBeforeLoad, so shared junction
    ''' code can run the form's pre-load setup without knowing this form's type.
    ''' </summary>
    Public Sub cSetupFormBeforeLoad() Implements iCommonJunctionForm.cSetupFormBeforeLoad
        SetupFormBeforeLoad()
    End Sub

    ''' <summary>
    ''' Exposes JumpToPipeIndex, which BTN_Jump_Click sets to the chosen pipe before closing this
    ''' form and resets to zero whenever the form stays on its current junction.
    ''' </summary>
    Public Property cJumpToPipeIndex() As Integer Implements iCommonJunctionForm.cJumpToPipeIndex
        Get
            cJumpToPipeIndex = JumpToPipeIndex
        End Get
        Set(ByVal Value As Integer)
            JumpToPipeIndex = Value
        End Set
    End Property

    ''' <summary>
    ''' Exposes JumpToJctIndex, which follows the same rules as cJumpToPipeIndex: it is set when the
    ''' jump leaves this form and cleared when the jump is cancelled or reloads in place.
    ''' </summary>
    Public Property cJumpToJctIndex() As Integer Implements iCommonJunctionForm.cJumpToJctIndex
        Get
            cJumpToJctIndex = JumpToJctIndex
        End Get
        Set(ByVal Value As Integer)
            JumpToJctIndex = Value
        End Set
    End Property


    Public ReadOnly Property cCMB_CustomList() As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_CustomList
        Get
            '+++VERSION 5+++
            'This function returns a form control.
            'This proc allows the form functions to communicate with the junction
            'dll without knowing the proper form control names.
            cCMB_CustomList = CMB_CustomList
        End Get
    End Property

    Public ReadOnly Property cCMB_Name() As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_Name
        Get
            '+++VERSION 5+++
            'This function returns a form control.
            'This proc allows the form functions to communicate with the junction
            'dll without knowing the proper form control names.
            cCMB_Name = CMB_Name
        End Get
    End Property

    Public Property cCurrentJctIndex() As Integer Implements iCommonJunctionForm.cCurrentJctIndex
        Get
            '+++VERSION 5+++
            'Junction index currently being displayed by the form
            'Name is generic to allow other function to access it.
            cCurrentJctIndex = CurrentJctIndex
        End Get
        Set(ByVal Value As Integer)
            CurrentJctIndex = Value
        End Set
    End Property

    Public Property cFormUsage() As specwinUsageEnum Implements iCommonJunctionForm.cFormUsage
        '+++VERSION 5+++
        'This variable stores the type of form
        'Name is generic to allow other junction
        'functions to access the variable.
        Get
            cFormUsage = FormUsage
        End Get
        Set(ByVal Value As specwinUsageEnum)
            ' Goes through the FormUsage property rather than the field, so callers using the
            ' interface also trigger the global-edit check that hides TAB_Status.
            FormUsage = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter discards whatever value is assigned, so a read after a write does not return the
    ''' written name.
    ''' </summary>
    Public Property cRawDataFileName() As String Implements iCommonJunctionForm.cRawDataFileName
        Get
            cRawDataFileName = ""
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    Public ReadOnly Property cTXT_JctNumber() As TextBox Implements iCommonJunctionForm.cTXT_JctNumber
        '+++VERSION 5+++
        'This variable stores the junction number
        'of the current junction
        Get
            cTXT_JctNumber = TXT_JctNumber
        End Get
    End Property

    Public ReadOnly Property cCHK_DefaultIconSize() As CheckBox Implements iCommonJunctionForm.cCHK_DefaultIconSize
        Get
            cCHK_DefaultIconSize = CHK_DefaultIconSize
        End Get
    End Property

    Public ReadOnly Property cCHK_DisplayName() As CheckBox Implements iCommonJunctionForm.cCHK_DisplayName
        Get
            cCHK_DisplayName = CHK_DisplayName
        End Get
    End Property

    Public ReadOnly Property cCHK_DisplayNumber() As CheckBox Implements iCommonJunctionForm.cCHK_DisplayNumber
        Get
            cCHK_DisplayNumber = CHK_DisplayNumber
        End Get
    End Property


    ''' <summary>
    ''' Each read creates a new CheckBox that is never added to this form, so shared code reading it
    ''' sees default state and setting it changes nothing on screen.
    ''' </summary>
    Public ReadOnly Property cCHK_ElevationSame() As System.Windows.Forms.CheckBox Implements Junction_Mod.iCommonJunctionForm.cCHK_ElevationSame
        Get
            Return New CheckBox
        End Get
    End Property


    Public ReadOnly Property cCMB_ElevationUnits() As UnitComboBox Implements Junction_Mod.iCommonJunctionForm.cCMB_ElevationUnits
        Get
            Return CMB_ElevationUnits
        End Get
    End Property


    Public ReadOnly Property cCMB_IconSize() As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionForm.cCMB_IconSize
        Get
            Return CMB_IconSize
        End Get
    End Property


    Public ReadOnly Property cCMB_InitialPressureUnits() As UnitComboBox Implements Junction_Mod.iCommonJunctionForm.cCMB_InitialPressureUnits
        Get
            Return CMB_InitialPressureUnits
        End Get
    End Property


    Public ReadOnly Property cCMB_InitialTemperatureUnits() As UnitComboBox Implements Junction_Mod.iCommonJunctionForm.cCMB_InitialTemperatureUnits
        Get
            Return CMB_InitialTemperatureUnits
        End Get
    End Property

    Public ReadOnly Property cFormJCTObj() As JunctionCommon Implements iCommonJunctionForm.cFormJCTObj
        Get
            Return FormJctObj
        End Get
    End Property

    Public ReadOnly Property cFRM_Icon() As System.Windows.Forms.GroupBox Implements Junction_Mod.iCommonJunctionForm.cFRM_Icon
        Get
            Return FRM_Icon
        End Get
    End Property


    Public ReadOnly Property cIMG_Icon() As System.Windows.Forms.PictureBox Implements Junction_Mod.iCommonJunctionForm.cIMG_Icon
        Get
            Return IMG_Icon
        End Get
    End Property


    Public ReadOnly Property cLBL_IconSize() As Label Implements Junction_Mod.iCommonJunctionForm.cLBL_IconSize
        Get
            Return LBL_IconSize
        End Get
    End Property


    Public ReadOnly Property cLBL_InitialTemperature() As system.Windows.Forms.Label Implements Junction_Mod.iCommonJunctionForm.cLBL_InitialTemperature
        Get
            Return LBL_InitialTemperature
        End Get
    End Property


    ''' <summary>
    ''' Like cCHK_ElevationSame, each read builds a fresh tab page that is separate from the form,
    ''' so two reads never return the same object.
    ''' </summary>
    Public ReadOnly Property cTab_Specs() As RENVEVIATabPage Implements Junction_Mod.iCommonJunctionForm.cTab_Specs
        Get
            Return New RENVEVIATabPage
        End Get
    End Property

    ''' <summary>
    ''' The same applies to this and the other members below that return New controls: settings
    ''' written to them are not shown and are not kept between reads.
    ''' </summary>
    Public ReadOnly Property cTXT_DesignFactorJct() As TextBox Implements iCommonJunctionForm.cTXT_DesignFactorJct
        Get
            Return New TextBox
        End Get
    End Property

    Public ReadOnly Property cTXT_Elevation() As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_Elevation
        Get
            Return TXT_Elevation
        End Get
    End Property


    Public ReadOnly Property cTXT_ElevationOut() As TextBox Implements Junction_Mod.iCommonJunctionForm.cTXT_ElevationOut
        Get
            Return New TextBox
        End Get
    End Property

    Public ReadOnly Property cTXT_InitialPressure() As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_InitialPressure
        Get
            Return TXT_InitialPressure
        End Get
    End Property


    Public ReadOnly Property cTXT_InitialTemperature() As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_InitialTemperature
        Get
            Return TXT_InitialTemperature
        End Get
    End Property

    Public ReadOnly Property cTXT_Notes() As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_Notes
        Get
            Return TXT_Notes
        End Get
    End Property


    Public ReadOnly Property cOPT_InitialPressureHead() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_InitialPressureHead
        Get
            Return New RadioButton
        End Get
    End Property


    Public ReadOnly Property cOPT_InitialPressurePressure() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_InitialPressurePressure
        Get
            Return New RadioButton
        End Get
    End Property

    Public ReadOnly Property cOPT_ApplyTransientIgnore() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientIgnore
        Get
            Return New RadioButton
        End Get
    End Property

    Public ReadOnly Property cOPT_ApplyTransientNone() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientNone
        Get
            Return New RadioButton
        End Get
    End Property

    Public ReadOnly Property cOPT_ApplyTransientInfinitePipe() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientInfinitePipe
        Get
            Return New RadioButton
        End Get
    End Property

    Public ReadOnly Property cOPT_SpecialCondition_None() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_None
        Get
            ' Unlike the other special-condition members, this one returns a real control on the
            ' form.
            Return OPT_SpecialCondition_None
        End Get
    End Property


    Public ReadOnly Property cOPT_SpecialCondition_Alt1() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt1
        Get
            Return New RadioButton
        End Get
    End Property

    ''' <summary>
    ''' The generic second alternative maps to this form's no-separation option, while Alt1 yields
    ''' an unattached button.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_Alt2() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt2
        Get
            Return OPT_SpecialCondition_NoSeparation
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing, so any shared code that reads the third alternative must test for Nothing
    ''' before using it.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_Alt3() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt3
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cCMB_BaseAreaType() As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_BaseAreaType
        Get
            Return New RENVEVIAComboBox
        End Get
    End Property
    Public ReadOnly Property cTXT_UserBaseArea() As TextBox Implements iCommonJunctionForm.cTXT_UserBaseArea
        Get
            Return New TextBox
        End Get
    End Property
    Public ReadOnly Property cCMB_UserBaseAreaUnits() As UnitComboBox Implements iCommonJunctionForm.cCMB_UserBaseAreaUnits
        Get
            Return New UnitComboBox
        End Get
    End Property
    Public ReadOnly Property cTXT_BaseArea() As TextBox Implements iCommonJunctionForm.cTXT_BaseArea
        Get
            Return New TextBox
        End Get
    End Property

    Public ReadOnly Property cLBL_ConnectedPipe_Upstream() As System.Windows.Forms.Label Implements iCommonJunctionForm.cLBL_ConnectedPipe_Upstream
        Get
            Return LBL_ConnectedPipe_Upstream
        End Get
    End Property
    Public ReadOnly Property cLBL_ConnectedPipe_Downstream() As System.Windows.Forms.Label Implements iCommonJunctionForm.cLBL_ConnectedPipe_Downstream
        Get
            Return LBL_ConnectedPipe_Downstream
        End Get
    End Property
    Public ReadOnly Property cBTN_Constants() As System.Windows.Forms.Button Implements iCommonJunctionForm.cBTN_Constants
        Get
            Return New Button
        End Get
    End Property

    Public ReadOnly Property cTXT_Loss() As TextBox Implements iCommonJunctionForm.cTXT_Loss
        Get
            Return New TextBox
        End Get
    End Property

    Public ReadOnly Property cLBL_Loss() As Label Implements iCommonJunctionForm.cLBL_Loss
        Get
            Return New Label
        End Get
    End Property
    Private Property IsLoadingUnits As Boolean

#End Region

    ''' <summary>
    ''' Disposes the form's controls as the form closes; any exception is caught and ignored so that
    ''' closing always proceeds.
    ''' </summary>
    Private Sub FrmClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            CommonControls.DisposeControls(Me)
        Catch exc As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Backed by mvarFormUsage; only the global-edit value acts on the UI here, and no other value
    ''' shows TAB_Status again, so once hidden it stays hidden for this instance.
    ''' </summary>
    Public Property FormUsage() As specwinUsageEnum
        Get
            FormUsage = mvarFormUsage
        End Get
        Set(ByVal Value As specwinUsageEnum)
            mvarFormUsage = Value
            If mvarFormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then
                TAB_Status.TabVisible = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Builds a deduplicated, 1-based pair of arrays holding fluid names and their IR values. A
    ''' pure fluid (no mixture members) adds its own name, and a mixture adds each component with a
    ''' non-negative fraction. For example, a pure Water plus a mixture of Water 0.5 and Ethanol 0.5
    ''' gives NumPureFluidsLocal = 2, with entries Water and Ethanol.
    ''' </summary>
    Private Sub SetupChempakSpecies()
        'Combine all ChemPak fluids in the project to make one master component list for the junction.
        Dim PureFluidMatchLocal As Boolean
        Dim r, m, p As Short
        ' In EXE mode, a runtime error moves on to the next statement instead of aborting, so a
        ' failed fluid lookup can leave a partial list.
        If EXE_Mode Then On Error Resume Next

        ' The count is reset so that each call rebuilds the list from scratch; slot 0 of each
        ' array is never filled.
        NumPureFluidsLocal = 0
        For r = 1 To ComponentData.SystemData.NumberOfProjectFluids
            With ComponentData.SystemData.ProjectFluid(r)
                If .CPNumFluidsInMixture = 0 Then
                    PureFluidMatchLocal = False
                    ' The linear name search uses Option Compare Text, so names that differ only
                    ' in letter case count as the same fluid and are added once.
                    For p = 1 To NumPureFluidsLocal
                        If PureFluidNamesLocal(p) = .FluidName Then
                            PureFluidMatchLocal = True
                            Exit For
                        End If
                    Next p
                    If PureFluidMatchLocal = False Then
                        NumPureFluidsLocal = NumPureFluidsLocal + 1
                        ' Both arrays grow together by one slot, so a name and its IR value always
                        ' share the same index.
                        ReDim Preserve PureFluidNamesLocal(NumPureFluidsLocal)
                        ReDim Preserve PureFluidIRLocal(NumPureFluidsLocal)
                        PureFluidNamesLocal(NumPureFluidsLocal) = .FluidName
                        PureFluidIRLocal(NumPureFluidsLocal) = .CPFluid_IR
                    End If
                Else
                    For m = 1 To .CPNumFluidsInMixture
                        ' Components with a negative fraction are skipped, while a fraction of
                        ' exactly zero is still listed.
                        If .CPMixture(m).MixtureFraction >= 0.0# Then
                            PureFluidMatchLocal = False
                            For p = 1 To NumPureFluidsLocal
                                If PureFluidNamesLocal(p) = .CPMixture(m).Fluidname Then
                                    PureFluidMatchLocal = True
                                    Exit For
                                End If
                            Next p
                            If PureFluidMatchLocal = False Then
                                NumPureFluidsLocal = NumPureFluidsLocal + 1
                                ReDim Preserve PureFluidNamesLocal(NumPureFluidsLocal)
                                ReDim Preserve PureFluidIRLocal(NumPureFluidsLocal)
                                PureFluidNamesLocal(NumPureFluidsLocal) = .CPMixture(m).Fluidname
                                PureFluidIRLocal(NumPureFluidsLocal) = .CPMixture(m).Fluid_IR
                            End If
                        End If
                    Next m
                End If
            End With
        Next r
    End Sub

    ''' <summary>
    ''' Builds the species grid: column 0 holds checkboxes, column 1 the species name, column 2 a
    ''' type initialised to ALL_FLOW, and column 3 an empty amount. Each row's RowData carries the
    ''' species' IR value alongside its displayed name. Either failure case hides the grid and the
    ''' units combo and shows LBL_NoFluids with an explanation instead.
    ''' </summary>
    Private Sub SetupSpeciesGrid()
        Dim SpeciesIndexLocal As Short
        If EXE_Mode Then On Error Resume Next

        ' Any database source other than the two accepted values stops here, before any species
        ' are gathered.
        If ComponentData.SystemData.DatabaseSource <> 2 And ComponentData.SystemData.DatabaseSource <> 6 Then
            GRD_Species.Visible = False
            CMB_FlowrateUnits.Visible = False
            LBL_NoFluids.Text = "This junction requires Chempak or NIST REFPROP fluids to be used in the model."
            LBL_NoFluids.Visible = True
            Exit Sub
        End If

        SetupChempakSpecies()

        ' Runs after SetupChempakSpecies because it depends on the count that routine just
        ' rebuilt.
        If NumPureFluidsLocal = 0 Then
            GRD_Species.Visible = False
            CMB_FlowrateUnits.Visible = False
            LBL_NoFluids.Text = "This junction requires at least one Chempak or NIST REFPROP fluid to be used in the model."
            LBL_NoFluids.Visible = True
            Exit Sub
        End If

        'Fill the species grid
        With GRD_Species
            .Cols = 4
            .ExtendLastCol = True
            ' Row 0 is the header, so three species give Rows = 4, with data in rows 1 to 3.
            .Rows = NumPureFluidsLocal + 1

            ' Centre-bottom alignment is applied only to the header cells, from column 0 to column
            ' 3.
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpAlignment, 0, 0, 0, 3) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom

            .TextMatrix(0, 0) = "Separate"
            ' The picture alignment and unchecked state cover rows 1 to NumPureFluidsLocal in
            ' column 0, turning those cells into checkboxes that all start cleared.
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPictureAlignment, 1, 0, NumPureFluidsLocal, 0) = C1.Win.C1FlexGrid.Classic.PictureAlignmentSettings.flexPicAlignCenterCenter
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, 1, 0, NumPureFluidsLocal, 0) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked

            .TextMatrix(0, 1) = "Species"

            For SpeciesIndexLocal = 1 To NumPureFluidsLocal
                .TextMatrix(SpeciesIndexLocal, 1) = PureFluidNamesLocal(SpeciesIndexLocal)
                .RowData(SpeciesIndexLocal) = PureFluidIRLocal(SpeciesIndexLocal)
                .TextMatrix(SpeciesIndexLocal, 2) = ALL_FLOW
                .TextMatrix(SpeciesIndexLocal, 3) = ""

                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, SpeciesIndexLocal, 3, SpeciesIndexLocal, 3) = System.Drawing.Color.FromArgb(1, 1, 1)
            Next SpeciesIndexLocal

            .TextMatrix(0, 2) = "Type"
            .TextMatrix(0, 3) = "Amount"

            ' Fixed widths for type and name are set first, and then the columns are auto-sized.
            .ColWidth(2) = 1300
            .ColWidth(1) = 1000
            .AutoSizeMode = C1.Win.C1FlexGrid.Classic.AutoSizeSettings.flexAutoSizeColWidth
            CType(GRD_Species, C1.Win.C1FlexGrid.C1FlexGridBase).AutoSizeCols(5)
        End With


    End Sub

    ''' <summary>
    ''' Maps the three cost radio buttons onto OptimizeFlag of FormJctObj.JSeparator; if none is
    ''' checked, the flag is left as it was.
    ''' </summary>
    Private Sub TransferOptimizationData()
        Dim TempSeparatorObj As Separator
        If EXE_Mode Then On Error Resume Next

        TempSeparatorObj = FormJctObj.JSeparator
        With TempSeparatorObj
            If OPT_IncludeCost_DoNotInclude.Checked Then
                .OptimizeFlag = OptimizeFlagEnum.optimizeNone
            ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
                .OptimizeFlag = OptimizeFlagEnum.optimizeCostReportOnly
            ElseIf OPT_IncludeCost_All.Checked Then
                .OptimizeFlag = OptimizeFlagEnum.optimizeAll
            End If
        End With
        TempSeparatorObj = Nothing
    End Sub

    ''' <summary>
    ''' Replaces FormJctObj with a newly built JunctionCommon of type code 26, flagged as temporary.
    ''' BTN_Jump_Click calls this before loading another junction of the same type, so no values
    ''' carry over from the one shown before.
    ''' </summary>
    Private Sub SetFormObj()

        'Set form JctObj - allowing the same job to be performed from a similar function
        'in the junction .dll, which does not have access to the global variable JctObj.
        FormJctObj = Nothing
        FormJctObj = New JunctionCommon
        FormJctObj.InitializeJctType(26)
        FormJctObj.ThisIsATempObj = True
    End Sub

    ''' <summary>
    ''' Read-only mode removes every path that would save or replace data: OK is hidden, Cancel
    ''' becomes Close, and jumping and copying from other junctions or custom entries are disabled.
    ''' LBL_ReadOnly is then placed where OK was.
    ''' </summary>
    Private Sub SetupReadOnly()
        BTN_OK.Visible = False
        BTN_Cancel.Text = "Close"
        BTN_Jump.Enabled = False
        CMB_SameAs.Enabled = False
        LBL_SameAs.Enabled = False
        CMB_CustomList.Enabled = False
        LBL_CustomList.Enabled = False

        With LBL_ReadOnly
            .Left = BTN_OK.Left
            .Top = BTN_OK.Top
            .Visible = True
        End With
    End Sub

    ''' <summary>
    ''' The order matters here. LoadFlag is raised so the combo handlers ignore the refresh, and the
    ''' library entry prepares its data before FormJctObj copies it. The BuildJctTypeData(True)
    ''' snapshot is kept in OriginalCustomData. The library entry is unloaded only after the copy,
    ''' and then Load_SeparatorJctData shows the result.
    ''' </summary>
    Private Sub LoadDataFromCustomObj(ByRef CustomIndex As Short)
        Dim CustomDataIndexLocal As Short

        If EXE_Mode Then On Error Resume Next

        LoadFlag = True

        With ComponentData.CustomJctObj(CustomIndex)
            ' CustomDataIndexLocal is passed with its default value of zero.
            Call .SetupCustomData(CustomDataIndexLocal, "")

            'Call subroutine TransferOptimizationData to transfer data to the
            'JctObj object.
            Call TransferOptimizationData()

            'Fill the internal format object with the new custom data from the external 
            'object
            FormJctObj.SetInternalToCustomJct(ComponentData.CustomJctObj(CustomIndex))
            OriginalCustomData = FormJctObj.JSeparator.BuildJctTypeData(True)
            FormJctObj.CustomName = ComponentData.CustomJctObj(CustomIndex).CustomName
            ComponentData.CustomJctObj(CustomIndex).UnloadCustomData()
            Call Load_SeparatorJctData()
        End With

        ' This clears the LoadFlag that callers such as CMB_CustomList_SelectedIndexChanged raised
        ' before calling in.
        LoadFlag = False

        If HighlightOn = -1 Then Call ToggleHighlightTwice()
    End Sub

    ''' <summary>
    ''' Positions are given in twips. A negative value on either axis centres the form; for example,
    ''' (-1, 500) is centred. Otherwise only X and Y are set from the converted values, and
    ''' BoundsSpecified makes the zero width and height be ignored.
    ''' </summary>
    Sub PositionForm(ByRef FormPositionLeft As Single, ByRef FormPositionTop As Single)
        If FormPositionLeft < 0.0# Or FormPositionTop < 0.0# Then
            CenterForm(Me)
        Else
            SetBounds(CInt(ConvertTwipsToPixelsX(FormPositionLeft)), CInt(ConvertTwipsToPixelsY(FormPositionTop)), 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
        End If
    End Sub

    ''' <summary>
    ''' Cancel hides the form rather than closing it, so the form object stays available for the
    ''' caller to read Cancelled.
    ''' </summary>
    Private Sub BTN_Cancel_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_Cancel.Click
        Cancelled = True
        Me.Hide()
    End Sub

    Private Sub BTN_ChangeIcon_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_ChangeIcon.Click

        Call ChangeJctIcon(IMG_Icon, FormJctObj)

    End Sub

    Private Sub BTN_ClearText_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_ClearText.Click

        TXT_Notes.Text = ""

    End Sub

    Private Sub BTN_Help_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_Help.Click
        HelpLinks(HelpEnum.Separator_Specifications_Window).OpenHelpFile()
    End Sub

    ''' <summary>
    ''' Current edits are committed first; if that fails, both jump targets are cleared and the form
    ''' stays. A target of the same junction type reloads this form in place. Any other target, or a
    ''' pipe, is stored in JumpToJctIndex, JumpToPipeIndex and ModelData_Form, and then this form
    ''' closes.
    ''' </summary>
    Private Sub BTN_Jump_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_Jump.Click
        Dim CurrentObjectIndex As Short

        Dim FindWkspcObjects As New FindWkspcObjects_Form

        If EXE_Mode Then On Error Resume Next

        If UnloadJctData() = False Then
            JumpToJctIndex = 0
            JumpToPipeIndex = 0
            Exit Sub
        End If

        'Remember the junction currently being displayed in the window.
        CurrentObjectIndex = CurrentJctIndex

        ' If no target was preset, the find window asks the user; a preset target is copied into
        ' it instead, with the other index zeroed so only one kind of target is active.
        If JumpToPipeIndex = 0 And JumpToJctIndex = 0 Then
            'Separator_Form window is being opened for the first time
            'display the form Find_Workspace_Objects
            FindWkspcObjects.Show()
            FindWkspcObjects.ShowJump(Me)
        Else
            If JumpToPipeIndex > 0 Then
                FindWkspcObjects.JumpToPipeIndex = JumpToPipeIndex
                FindWkspcObjects.JumpToJctIndex = 0
            ElseIf JumpToJctIndex > 0 Then
                FindWkspcObjects.JumpToPipeIndex = 0
                FindWkspcObjects.JumpToJctIndex = JumpToJctIndex
            End If
        End If

        ' Choosing the junction already shown counts the same as cancelling the find window.
        If FindWkspcObjects.Cancelled = True Or FindWkspcObjects.JumpToJctIndex = CurrentObjectIndex Then
            'Close the find form and stay on the junction data form
            FindWkspcObjects.Close()
            ' UnloadJctData has already written the edits into JctObj at this point, so Cancel is
            ' disabled.
            BTN_Cancel.Enabled = False
            JumpToPipeIndex = 0
            JumpToJctIndex = 0
            Exit Sub
        End If

        'Determine if the connection is to a junction of the same type.
        If FindWkspcObjects.JumpToJctIndex > 0 Then

            ' A same-type target is reloaded into this window through a fresh FormJctObj; the jump
            ' indexes are then cleared because no outside window needs to act.
            If JctObj(FindWkspcObjects.JumpToJctIndex).JctType = JctObj(CurrentObjectIndex).JctType Then
                Call SetFormObj()
                CurrentJctIndex = FindWkspcObjects.JumpToJctIndex
                ModelData_Form.JumpToJctIndex = CurrentJctIndex
                FindWkspcObjects.Close()
                Call SelectObjectGraphics(CurrentJctIndex, False)
                Call New_JctLoad()

                JumpToPipeIndex = 0
                JumpToJctIndex = 0
                Exit Sub
            Else
                JumpToJctIndex = FindWkspcObjects.JumpToJctIndex
                JumpToPipeIndex = FindWkspcObjects.JumpToPipeIndex
                ModelData_Form.JumpToJctIndex = JumpToJctIndex
                FindWkspcObjects.Close()
                Me.Close()
            End If
        Else
            JumpToJctIndex = FindWkspcObjects.JumpToJctIndex
            JumpToPipeIndex = FindWkspcObjects.JumpToPipeIndex
            ModelData_Form.JumpToPipeIndex = JumpToPipeIndex
            FindWkspcObjects.Close()
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The form closes with DialogResult OK only when UnloadJctData succeeds; if it fails, the form
    ''' stays open so the data can be corrected.
    ''' </summary>
    Private Sub BTN_OK_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_OK.Click
        If EXE_Mode Then On Error Resume Next
        If UnloadJctData() = False Then Exit Sub
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns True only after every stage passes: the data check, the renumbering confirmation,
    ''' the transfer into FormJctObj, the saved-state check, the undo record for a number change and
    ''' the copy into JctObj(CurrentJctIndex). Any earlier False return leaves
    ''' JctObj(CurrentJctIndex) without the CopyMeFrom.
    ''' </summary>
    Private Function UnloadJctData() As Boolean
        ' Starts True and is set False when the renumbering path has already settled
        ' ModelSavedStateAfterClose, so the later property-change check is skipped.
        Dim NewModelDataFlagDue2JunctionCheckThatClearsOutputOptional As Boolean = True

        If EXE_Mode Then On Error Resume Next
        'Data checks
        If DataOnCloseOK() = False Then
            UnloadJctData = False
            Exit Function
        End If

        If FormUsage = specwinUsageEnum.specwinUsageNormal Then
            ' A typed number that differs from FormJctObj.Number means the junction is being
            ' renumbered, which is confirmed only in normal usage and for a real junction index.
            If Not CInteger(cTXT_JctNumber.Text, False) = FormJctObj.Number Then
                If cCurrentJctIndex > 0 Then
                    NewModelDataFlagDue2JunctionCheckThatClearsOutputOptional = False

                    'Suppress clear output and model saved flag storage in case use hits cancel in this code segment.
                    SuppressClearOutput = False
                    ' If the user cancels, SuppressClearOutput is restored, the saved state goes
                    ' back to ModelSavedFlag and unloading fails.
                    If UserCancelCheck(False, False) = True Then
                        SuppressClearOutput = True
                        ModelSavedStateAfterClose = ModelSavedFlag
                        UnloadJctData = False
                        Exit Function
                    Else
                        'Do not change setting here even if cancel was not previously selected and returned false above. The reason is that
                        'clear output expected in case this is not handled as a global edit. Also output is already cleared and so for
                        'subsequent cancel checks, requestion clear output may fail.
                        ModelSavedStateAfterClose = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
                    End If
                End If
            End If
        End If

        'Transfer data to main object
        Transfer_SeparatorJct_Data(True)


        'Set flag for graphics change if sizetype or sizevalue changed.
        If Not (FormJctObj.ImageSize = JctObj(CurrentJctIndex).ImageSize) Then
            ' GraphicsChange is raised only when the image size changed and the junction is
            ' currently selected.
            If (JctObj(CurrentJctIndex).Selected = True) Then GraphicsChange = True
        End If

        If FormUsage = specwinUsageEnum.specwinUsageNormal Then
            If NewModelDataFlagDue2JunctionCheckThatClearsOutputOptional = True Then
                ModelSavedStateAfterClose = FormJctObj.GetSaveStateAndCheckForClearOutput_JunctionPropertyChanges(OutputDependentBuildStringUponEntry, FullBuildStringUponFormEntry)
                ' A result of -999 makes unloading fail, with the saved state restored from
                ' ModelSavedFlag, before anything is copied into JctObj.
                If ModelSavedStateAfterClose = -999 Then
                    ModelSavedStateAfterClose = ModelSavedFlag
                    UnloadJctData = False
                    Exit Function
                End If
            End If
        End If


        'Establish an undo point as needed for accounting of junction number change if renumbering is involved.
        If FormJctObj.Number <> CInteger(cTXT_JctNumber.Text, False) Then
            ' Records the change from FormJctObj.Number to the typed number as an undo action and
            ' closes the undo set before the copy below.
            UndoRedoManager.AddAction_JctTagChanged(FormJctObj.Number, CInteger(cTXT_JctNumber.Text, False))
            UndoRedoManager.FinalizeUndoSet(False)
        End If

        ' The temporary form object is copied into the live junction with mode 2; from here on the
        ' edits are part of the model.
        JctObj(CurrentJctIndex).CopyMeFrom(FormJctObj, 2)

        'Transfer the data in the JctObj variable for the current junction
        'to the dialog box
        If FormUsage = specwinUsageEnum.specwinUsageNormal Or FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then
            ' The final specification transfer runs only for the two normal usages, so a global
            ' edit skips it.
            DoFinalJctSpecXfer(Me, CurrentJctIndex)
        End If

        With JctObj(CurrentJctIndex)
            'Store parameter defaults.
            If ParameterData.ElevationSpecified = 2 Then
                ParameterData.LastElevation = .Elevation
                ParameterData.LastElevationUnits = .ElevationUnits
            End If
        End With

        UnloadJctData = True
    End Function

    ''' <summary>
    ''' LoadDataFromCustomObj takes a ByRef Short, so the Integer index is narrowed into a local and
    ''' written back afterwards; an index beyond the Short range cannot be converted.
    ''' </summary>
    Public Sub cShowCustomJctEdit(ByRef CustomIndex As Integer) Implements iCommonJunctionForm.cShowCustomJctEdit
        Dim CustomIndexLocal As Short
        If EXE_Mode Then On Error Resume Next

        'Load Custom Data into FormJctObj
        CustomIndexLocal = CustomIndex
        Call LoadDataFromCustomObj(CustomIndexLocal)
        CustomIndex = CustomIndexLocal

    End Sub

    ''' <summary>
    ''' JctObj(0) serves as scratch space for the cost window. When a real junction is being edited,
    ''' slot 0 is rebuilt from FormJctObj with mode 9, the cost manager edits junction index 0, and
    ''' the result is copied back with the same mode. The cost list is then refreshed; when
    ''' CurrentJctIndex is 0, slot 0 is used as it stands.
    ''' </summary>
    Private Sub BTN_SetJctCost_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_SetJctCost.Click

        If CurrentJctIndex > 0 Then
            JctObj(0) = Nothing
            JctObj(0) = New JunctionCommon
            JctObj(0).InitializeJctType(FormJctObj.JctType)
            JctObj(0).CopyMeFrom(FormJctObj, 9)
        End If

        CostApplicationMgr_Form.SetupForm(objtypesEnum.objtypeJct, 0)

        FormJctObj.CopyMeFrom(JctObj(0), 9)

        FillJctCostInfo(LST_CostsInfo, FormJctObj)

    End Sub

    ''' <summary>
    ''' The "What is this?" entry opens help and reloads the list under LoadFlag, so the reload does
    ''' not re-enter this handler. "(None)", no selection, or a programmatic load does nothing. A
    ''' name that is not in the library shows a warning and clears LoadFlag. Any other entry is
    ''' loaded, and LoadDataFromCustomObj clears LoadFlag when it finishes.
    ''' </summary>
    Private Sub CMB_CustomList_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CMB_CustomList.SelectedIndexChanged
        Dim CustomIndex As Short

        If EXE_Mode Then On Error Resume Next

        If LoadFlag = False Then
            If CMB_CustomList.Text = "What is this?" Then
                HelpLinks(HelpEnum.Adding_Custom_Junction_Data_to_the_Component_Database).OpenHelpFile()
                LoadFlag = True
                LoadCustomData(CMB_CustomList, 26)
                LoadFlag = False
                Exit Sub
            End If
        End If

        If CMB_CustomList.Text = "(None)" Or CMB_CustomList.SelectedIndex < 0 Then
            Exit Sub
        End If

        If LoadFlag = True Then
            Exit Sub
        End If

        LoadFlag = True

        'Get the index of the custom junction being loaded.
        CustomIndex = GetCustomCompIndex(CMB_CustomList.Text)

        If CustomIndex <= 0 Then
            'If custom data obj in user  library is deleted, force user to select another custom data obj.
            Call ShowMessage("Could not find specified custom junction type in user library.", MessageBoxButtons.OK, _
                MessageBoxIcon.Exclamation, Me)
            LoadFlag = False
            Exit Sub
        End If

        LoadDataFromCustomObj(CustomIndex)

    End Sub

    ''' <summary>
    ''' Marking every key press as handled blocks typing, so the text can only change through a list
    ''' selection.
    ''' </summary>
    Private Sub CMB_SameAs_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles CMB_SameAs.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Ignored during loads and when the text is empty. The first entry, "Parent Junction Data", is
    ''' copied with number 0 and the parent flag set. Any other entry copies the selected junction
    ''' with its own number, unless it is the junction being edited.
    ''' </summary>
    Private Sub CMB_SameAs_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CMB_SameAs.SelectedIndexChanged
        Dim SimilarJctLocal As Short
        Dim SimilarJctLocalNum As Short

        If EXE_Mode Then On Error Resume Next

        'Make sure a valid selection was made.
        If LoadFlag = True Then Exit Sub

        Dim CMB_SameAsText As String = CMB_SameAs.Text
        If String.IsNullOrEmpty(CMB_SameAsText) Then Exit Sub

        If CMB_SameAsText = "Parent Junction Data" And CMB_SameAs.SelectedIndex = 0 Then
            SimilarJctLocal = CMB_SameAs.RENVEVIAListSelectedValue()
            Call CopyOtherJct(SimilarJctLocal, 0, True)
        Else
            SimilarJctLocal = CMB_SameAs.RENVEVIAListSelectedValue()
            SimilarJctLocalNum = JctObj(SimilarJctLocal).Number
            If SimilarJctLocal = CurrentJctIndex Then Exit Sub
            Call CopyOtherJct(SimilarJctLocal, SimilarJctLocalNum, False)
        End If

        If HighlightOn = -1 Then Call ToggleHighlightTwice()
    End Sub

End Class
