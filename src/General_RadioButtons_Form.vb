' Presents a dialog with an explanatory label, up to five radio-button options, a "remember"
' checkbox and OK/Cancel/Help buttons; the constructor shown sets it up as a unit-conversion error
' notice with only a "Don't Show This Again" checkbox. Callers set the Show* properties and
' NumOptions before showing it, because Load calls ArrangeForm, which stacks the visible panels
' under the label and places the buttons from the stored show flags. OK records the zero-based
' chosen option and the checkbox state in OptChosen and RememberChecked, then closes with
' DialogResult.OK. SetTimer starts a 30-second countdown whose tick takes the OK path; Cancel,
' Help and any option change stop it.
Option Strict Off
Option Explicit On

Friend Class General_RadioButtons_Form
    Inherits System.Windows.Forms.Form
    Private mNumOptions As Integer
    ''' <summary>
    ''' Stays -1 after OK when no radio button is checked, because BTN_OK_Click assigns it only for
    ''' a checked button.
    ''' </summary>
    Friend OptChosen As Integer = -1 'set this to the zero-based CheckBox; -1 if none was chosen.
    Friend RememberChecked As Boolean = False
    ''' <summary>
    ''' These flags record what the Show* setters applied; ArrangeForm reads the Cancel and Help
    ''' flags to pick the button layout, so set them before the form loads.
    ''' </summary>
    Dim mvarShowHelp As Boolean = True
    Dim mvarShowCancel As Boolean = True
    Dim mvarShowRemember As Boolean = True
    Const MaxOptions As Integer = 5
    Dim mvarShowExplanationLabel As Boolean = True
    Friend HelpContextID As Integer = -1

    Friend Property NumOptions() As Integer
        Get
            NumOptions = mNumOptions
        End Get
        Set(ByVal Value As Integer)
            'hide all radio buttons
            Dim RB As System.Windows.Forms.RadioButton
            ' Every control in PNL_Options is treated as a RadioButton here, so the panel is
            ' expected to hold only radio buttons.
            For Each RB In Me.PNL_Options.Controls
                RB.Visible = False
            Next

            'now show the appropriate ones
            For i As Integer = 1 To Value
                ' Buttons are found by name, so a Value of 3 shows OPT_GeneralOptions_Option1
                ' through Option3.
                Me.PNL_Options.Controls(("OPT_GeneralOptions_Option" & i)).Visible = True
            Next

            'hide the entire panel if it's not used
            If Value = 0 Then Me.PNL_Options.Visible = False

            mNumOptions = Value

        End Set
    End Property

    Friend Sub New(ByVal ConversionRoutineName As String, ByVal Units As String)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.ShowHelp = False
        Me.ShowCancel = False
        Me.ShowOnlyDontShowAgain = True
        Me.NumOptions = 0
        Me.Text = "Unit Conversion Error"
        Me.ShowInTaskbar = True
        ' Must follow ShowOnlyDontShowAgain, which sets the short checkbox text; this longer text
        ' replaces it.
        Me.CHK_RememberSelection.Text = "Don't Show This Again (will remain in effect until another scenario is loaded)"
        Me.CHK_RememberSelection.Left = 5 'reset the left because we won't be using the help or cancel buttons).
        Me.CHK_RememberSelection.Width = 400 'resize accordingly.
        Me.ResetFormForUnitsConversionError(ConversionRoutineName, Units)
    End Sub

    Friend Sub ResetFormForUnitsConversionError(ByVal ConversionRoutineName As String, ByVal Units As String)
        With Me.LBL_GeneralOptions
            .Text = "An incorrect set of units was passed to the " & ConversionRoutineName & " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbNewLine & vbNewLine
            ' Pads by exactly six spaces to indent the units under the message, so "kg" becomes "
            ' kg".
            .Text &= Units.PadLeft(Units.Length + 6)
        End With
    End Sub

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '  ITIM HANDLERS AND OBJECT DECLARATIONS
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

    Private Sub GeneralOptionsForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then
            'To prevent the windows beep when you press Ctrl+K 
            Exit Sub
        ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then
            'User pressed F1 key: launch help
            BTN_Help_Click(Me.BTN_Help, New System.EventArgs())
        End If

    End Sub

    Friend WriteOnly Property HelpID() As Integer
        Set(ByVal Value As Integer)
            ' BTN_Help_Click casts this value to HelpSource.HelpEnum to choose the help link; it
            ' stays -1 unless set here.
            HelpContextID = Value
        End Set
    End Property

    Friend WriteOnly Property ShowHelp() As Boolean
        Set(ByVal Value As Boolean)
            mvarShowHelp = Value
            Me.BTN_Help.Visible = Value
        End Set
    End Property

    Friend WriteOnly Property ShowCancel() As Boolean
        Set(ByVal Value As Boolean)
            mvarShowCancel = Value
            Me.BTN_Cancel.Visible = Value
        End Set
    End Property

    Friend WriteOnly Property ShowRemember() As Boolean
        Set(ByVal Value As Boolean)
            mvarShowRemember = Value
            Me.CHK_RememberSelection.Visible = Value
            Me.PNL_Remember.Visible = Value
        End Set
    End Property

    Friend WriteOnly Property ShowOnlyDontShowAgain() As Boolean
        Set(ByVal Value As Boolean)
            ' Behaves like ShowRemember, and also replaces the checkbox caption with the short
            ' text.
            mvarShowRemember = Value
            Me.CHK_RememberSelection.Visible = Value
            Me.CHK_RememberSelection.Text = "Don't Show This Again"
            Me.PNL_Remember.Visible = Value
        End Set
    End Property

    Friend Property ShowExplanationLabel() As Boolean
        Get
            ShowExplanationLabel = mvarShowExplanationLabel
        End Get
        Set(ByVal Value As Boolean)
            mvarShowExplanationLabel = Value
            If mvarShowExplanationLabel = False Then Me.LBL_GeneralOptions.Visible = False
        End Set
    End Property

    Friend Sub ArrangeForm(Optional ByRef MakeFormOnTop As Boolean = False)
        Dim BoxTop As Integer, BoxLeft As Integer, Gap As Integer, PanelWidth As Integer

        ' BoxTop tracks the bottom edge reached so far; each visible panel is placed Gap below it.
        ' With a label at top 10 and height 40, BoxTop is 50, the options panel goes to 53, and
        ' with height 100 the next panel goes to 156.
        BoxTop = Me.LBL_GeneralOptions.Top + Me.LBL_GeneralOptions.Height
        Gap = 3 'we'll keep panels 3 units apart in this form
        PanelWidth = Me.PNL_Options.Width
        Dim ButtonGap As Integer = 8
        With Me.PNL_Options
            If .Visible Then
                .Top = BoxTop + Gap
                BoxTop = .Top + .Height
            End If
        End With
        With Me.PNL_Remember
            If .Visible Then
                .Top = BoxTop + Gap
                BoxTop = .Top + .Height
            End If
        End With
        With Me.PNL_Buttons
            If .Visible Then
                .Top = BoxTop + Gap
                BoxTop = .Top + .Height
            End If
        End With

        ' Positions are centred in PanelWidth and use BTN_OK.Width for every button. With
        ' PanelWidth 300, width 76 and ButtonGap 8: OK is at 28 (ends at 104), Cancel is centred
        ' at 112 (ends at 188), and Help is at 196, which leaves 8 between each pair.
        If mvarShowCancel And mvarShowHelp Then
            Me.BTN_OK.Left = PanelWidth / 2 - 1.5 * Me.BTN_OK.Width - ButtonGap
            Me.BTN_Cancel.Left = PanelWidth / 2 - Me.BTN_OK.Width / 2
            Me.BTN_Help.Left = PanelWidth / 2 + Me.BTN_OK.Width / 2 + ButtonGap
        ElseIf mvarShowCancel And Not mvarShowHelp Then
            Me.BTN_OK.Left = PanelWidth / 2 - Me.BTN_OK.Width - ButtonGap / 2
            Me.BTN_Cancel.Left = PanelWidth / 2 + ButtonGap / 2
        ElseIf Not mvarShowCancel And mvarShowHelp Then
            Me.BTN_OK.Left = PanelWidth / 2 - Me.BTN_OK.Width - ButtonGap / 2
            Me.BTN_Help.Left = PanelWidth / 2 + ButtonGap / 2
        ElseIf Not mvarShowCancel And Not mvarShowHelp Then
            Me.BTN_OK.Left = PanelWidth / 2 - Me.BTN_OK.Width / 2
        End If

        ' Sizes the form to the bottom of the last visible panel plus twice the panel gap.
        Me.Height = BoxTop + 2 * Gap

    End Sub


    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '  BUTTON OBJECT HANDLERS & DELEGATES
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
        ' Stops the timer first so a pending tick cannot run the OK path after Cancel.
        Me.TIM_Timer.Enabled = False
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        Me.TIM_Timer.Enabled = False
        HelpSource.HelpLinks.Item(CType(HelpContextID, HelpSource.HelpEnum)).OpenHelpFile()
        With BTN_OK
            ' Returns focus to OK after opening help, but only when OK can take it.
            If .Visible And .Enabled Then .Focus()
        End With
    End Sub

    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
        ' In EXE_Mode, errors in the rest of this handler are skipped rather than raised.
        If GlobalDeclarations.EXE_Mode Then
            On Error Resume Next
        End If
        Me.TIM_Timer.Enabled = False
        ' The first checked button wins, and the result is zero-based, so Option3 gives 2.
        If Me.OPT_GeneralOptions_Option1.Checked Then
            OptChosen = 0
        ElseIf Me.OPT_GeneralOptions_Option2.Checked Then
            OptChosen = 1
        ElseIf Me.OPT_GeneralOptions_Option3.Checked Then
            OptChosen = 2
        ElseIf Me.OPT_GeneralOptions_Option4.Checked Then
            OptChosen = 3
        ElseIf Me.OPT_GeneralOptions_Option5.Checked Then
            OptChosen = 4
        End If

        ' An Indeterminate state counts as not remembered.
        If CHK_RememberSelection.CheckState = System.Windows.Forms.CheckState.Checked Then
            RememberChecked = True
        Else
            RememberChecked = False
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '  CHECKBOX OBJECT HANDLERS & DELEGATES
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub CHK_RememberSelection_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Me.TIM_Timer.Enabled = False
    End Sub

    Private Sub GeneralOptionsForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim MakeFormOnTop As Boolean
        ' MakeFormOnTop is left False when passed to ArrangeForm.
        ArrangeForm(MakeFormOnTop)
        ' Fonts are applied after layout, so ArrangeForm works from the designer sizes.
        CommonControls.SetFonts(Me)
    End Sub

    Friend Sub ShowFormCenterScreen()

    End Sub
    Friend Sub SetTimer()
        ' The interval is in milliseconds, so 30000 gives one 30-second tick.
        Me.TIM_Timer.Interval = 30000 'actually 30 seconds
        Me.TIM_Timer.Enabled = True
    End Sub
    Private Sub TIM_Timer_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TIM_Timer.Tick
        ' A timeout acts like pressing OK, so it records whatever is checked at that moment and
        ' may leave OptChosen at -1.
        BTN_OK_Click(Me.BTN_OK, New System.EventArgs())
    End Sub

    Private Sub OPT_GeneralOptions_Option1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_GeneralOptions_Option1.CheckedChanged
        ' CheckedChanged fires on both the button that loses its check and the one that gains it;
        ' either one stops the auto-accept.
        Me.TIM_Timer.Enabled = False
    End Sub

    Private Sub OPT_GeneralOptions_Option2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_GeneralOptions_Option2.CheckedChanged
        Me.TIM_Timer.Enabled = False
    End Sub

    Private Sub OPT_GeneralOptions_Option3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_GeneralOptions_Option3.CheckedChanged
        Me.TIM_Timer.Enabled = False
    End Sub

    Private Sub OPT_GeneralOptions_Option4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_GeneralOptions_Option4.CheckedChanged
        Me.TIM_Timer.Enabled = False
    End Sub

    Private Sub OPT_GeneralOptions_Option5_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_GeneralOptions_Option5.CheckedChanged
        Me.TIM_Timer.Enabled = False
    End Sub

    Private Sub LBL_GeneralOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LBL_GeneralOptions.Click
        Dim MakeFormOnTop As Boolean
        ' Clicking the label runs the layout again with the current panel visibility.
        ArrangeForm(MakeFormOnTop)
    End Sub
End Class
