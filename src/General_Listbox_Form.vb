''' <summary>
''' Lets the user pick one entry from a list of names with values. OK (or a double-click) keeps
''' the choice; Cancel or closing the window sets Cancelled.
''' </summary>
Friend Class General_Listbox_Form
    Inherits System.Windows.Forms.Form

    Friend WithEvents LST_Results As RENVEVIAListBox
    Friend WithEvents BTN_OK As Button
    Friend WithEvents BTN_Cancel As Button
    Friend WithEvents PNL_Buttons As FlowLayoutPanel

    ''' <summary>
    ''' True unless the user confirmed a selection.
    ''' </summary>
    Friend Cancelled As Boolean = True

    Friend Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.LST_Results = New RENVEVIAListBox()
        Me.BTN_OK = New Button()
        Me.BTN_Cancel = New Button()
        Me.PNL_Buttons = New FlowLayoutPanel()
        Me.PNL_Buttons.SuspendLayout()
        Me.SuspendLayout()
        '
        'LST_Results
        '
        Me.LST_Results.Dock = DockStyle.Fill
        Me.LST_Results.IntegralHeight = False
        Me.LST_Results.Name = "LST_Results"
        Me.LST_Results.TabIndex = 0
        '
        'BTN_OK
        '
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.Size = New Size(80, 26)
        Me.BTN_OK.TabIndex = 1
        Me.BTN_OK.Text = "OK"
        Me.BTN_OK.UseVisualStyleBackColor = True
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.DialogResult = DialogResult.Cancel
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.Size = New Size(80, 26)
        Me.BTN_Cancel.TabIndex = 2
        Me.BTN_Cancel.Text = "Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = True
        '
        'PNL_Buttons
        '
        Me.PNL_Buttons.AutoSize = True
        Me.PNL_Buttons.Controls.Add(Me.BTN_Cancel)
        Me.PNL_Buttons.Controls.Add(Me.BTN_OK)
        Me.PNL_Buttons.Dock = DockStyle.Bottom
        Me.PNL_Buttons.FlowDirection = FlowDirection.RightToLeft
        Me.PNL_Buttons.Name = "PNL_Buttons"
        '
        'General_Listbox_Form
        '
        Me.AcceptButton = Me.BTN_OK
        Me.CancelButton = Me.BTN_Cancel
        Me.ClientSize = New Size(320, 300)
        Me.Controls.Add(Me.LST_Results)
        Me.Controls.Add(Me.PNL_Buttons)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "General_Listbox_Form"
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.PNL_Buttons.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend Sub RENVEVIAListAdd(ByVal Name As String, ByVal Value As Integer)
        LST_Results.RENVEVIAListAdd(Name, Value)
    End Sub

    ''' <summary>
    ''' Hands the entry on to RENVEVIAListAdd unchanged, so both names fill the same list.
    ''' </summary>
    Friend Sub AFTListAdd(ByVal Name As String, ByVal Value As Integer)
        RENVEVIAListAdd(Name, Value)
    End Sub

    ''' <summary>
    ''' Value of the chosen entry, -1 when none is chosen.
    ''' </summary>
    Friend ReadOnly Property SelectedValue As Integer
        Get
            ' Checking the index first gives -1 for an empty list or no selection without asking
            ' the list for a value.
            If LST_Results.SelectedIndex < 0 Then Return -1
            Return LST_Results.RENVEVIAListSelectedValue()
        End Get
    End Property

    Private Sub General_Listbox_Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Cancelled is reset on each load, so a form shown again counts as cancelled until OK is
        ' pressed.
        Cancelled = True
        ' The first entry is preselected so that OK works straight away. An empty list keeps index
        ' -1, and OK then does nothing.
        If LST_Results.Items.Count > 0 AndAlso LST_Results.SelectedIndex < 0 Then LST_Results.SelectedIndex = 0
        CommonControls.SetFonts(Me)
    End Sub

    Private Sub BTN_OK_Click(sender As Object, e As EventArgs) Handles BTN_OK.Click, LST_Results.DoubleClick
        ' A double-click on empty space, or OK with no entry chosen, leaves the form open and
        ' Cancelled True.
        If LST_Results.SelectedIndex < 0 Then Exit Sub
        Cancelled = False
        ' Setting DialogResult ends a modal ShowDialog, and Close also covers a form shown without
        ' ShowDialog.
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub BTN_Cancel_Click(sender As Object, e As EventArgs) Handles BTN_Cancel.Click
        ' This button is also the form's CancelButton, so Esc arrives here too.
        Cancelled = True
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

End Class
