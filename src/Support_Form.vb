''' <summary>
''' Information to give when asking for technical support: program name and version, operating
''' system and .NET runtime, with a button that copies it to the clipboard.
''' </summary>
Friend Class Support_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When the form loads it fills a read-only text box with program, version, operating system
    ''' and runtime details, and Copy puts that same text on the clipboard.
    ''' </summary>
    Friend WithEvents TXT_Info As TextBox
    Friend WithEvents PNL_Buttons As FlowLayoutPanel
    Friend WithEvents BTN_Copy As Button
    Friend WithEvents BTN_Close As Button

    Friend Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.TXT_Info = New TextBox()
        Me.PNL_Buttons = New FlowLayoutPanel()
        Me.BTN_Copy = New Button()
        Me.BTN_Close = New Button()
        Me.PNL_Buttons.SuspendLayout()
        Me.SuspendLayout()
        Me.TXT_Info.Dock = DockStyle.Fill
        Me.TXT_Info.Multiline = True
        Me.TXT_Info.Name = "TXT_Info"
        Me.TXT_Info.ReadOnly = True
        Me.TXT_Info.ScrollBars = ScrollBars.Vertical
        Me.TXT_Info.TabIndex = 0
        Me.BTN_Copy.Name = "BTN_Copy"
        Me.BTN_Copy.Size = New Size(80, 26)
        Me.BTN_Copy.TabIndex = 1
        Me.BTN_Copy.Text = "Copy"
        Me.BTN_Copy.UseVisualStyleBackColor = True
        Me.BTN_Close.DialogResult = DialogResult.OK
        Me.BTN_Close.Name = "BTN_Close"
        Me.BTN_Close.Size = New Size(80, 26)
        Me.BTN_Close.TabIndex = 2
        Me.BTN_Close.Text = "Close"
        Me.BTN_Close.UseVisualStyleBackColor = True
        Me.PNL_Buttons.AutoSize = True
        Me.PNL_Buttons.Controls.Add(Me.BTN_Close)
        Me.PNL_Buttons.Controls.Add(Me.BTN_Copy)
        Me.PNL_Buttons.Dock = DockStyle.Bottom
        Me.PNL_Buttons.FlowDirection = FlowDirection.RightToLeft
        Me.PNL_Buttons.Name = "PNL_Buttons"
        Me.AcceptButton = Me.BTN_Close
        Me.CancelButton = Me.BTN_Close
        Me.ClientSize = New Size(420, 240)
        Me.Controls.Add(Me.TXT_Info)
        Me.Controls.Add(Me.PNL_Buttons)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Support_Form"
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Technical Support"
        Me.PNL_Buttons.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Sub Support_Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CommonControls.SetFonts(Me)
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine("Please include this information when contacting technical support:")
        sb.AppendLine()
        sb.AppendLine("Program: " & Application.ProductName)
        sb.AppendLine("Version: " & Application.ProductVersion)
        ' The 64-bit or 32-bit note describes the operating system, not the running process.
        sb.AppendLine("Operating system: " & Environment.OSVersion.VersionString & If(Environment.Is64BitOperatingSystem, " (64-bit)", " (32-bit)"))
        sb.AppendLine(".NET runtime: " & Environment.Version.ToString)
        TXT_Info.Text = sb.ToString
        ' Clears any selection in the text box so the text is not shown highlighted.
        TXT_Info.SelectionLength = 0
    End Sub

    Private Sub BTN_Copy_Click(sender As Object, e As EventArgs) Handles BTN_Copy.Click
        Clipboard.SetText(TXT_Info.Text)
    End Sub

End Class
