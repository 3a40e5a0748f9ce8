<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class General_DropdownInfo_Form
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        BTN_OK = New Button()
        PNL_UCPanel = New Panel()
        Panel2 = New Panel()
        CHK_DontShowAgain = New CheckBox()
        Panel2.SuspendLayout()
        SuspendLayout()
        ' BTN_OK
        BTN_OK.Anchor = AnchorStyles.Bottom
        BTN_OK.BackColor = SystemColors.ButtonFace
        BTN_OK.Image = My.Resources.Resources.aft16_check
        BTN_OK.ImageAlign = ContentAlignment.MiddleLeft
        BTN_OK.Location = New Point(321, 6)
        BTN_OK.MaximumSize = New Size(75, 33)
        BTN_OK.Name = "BTN_OK"
        BTN_OK.Size = New Size(75, 33)
        BTN_OK.TabIndex = 6
        BTN_OK.Text = "   OK"
        BTN_OK.UseVisualStyleBackColor = False
        ' PNL_UCPanel
        PNL_UCPanel.AutoSize = True
        PNL_UCPanel.Dock = DockStyle.Top
        PNL_UCPanel.Location = New Point(0, 0)
        PNL_UCPanel.Name = "PNL_UCPanel"
        PNL_UCPanel.Size = New Size(743, 0)
        PNL_UCPanel.TabIndex = 7
        ' Panel2
        Panel2.Controls.Add(CHK_DontShowAgain)
        Panel2.Controls.Add(BTN_OK)
        Panel2.Dock = DockStyle.Top
        Panel2.Location = New Point(0, 0)
        Panel2.Name = "Panel2"
        Panel2.Size = New Size(743, 44)
        Panel2.TabIndex = 8
        ' CHK_DontShowAgain
        CHK_DontShowAgain.Location = New Point(10, 15)
        CHK_DontShowAgain.Name = "CHK_DontShowAgain"
        CHK_DontShowAgain.Size = New Size(112, 24)
        CHK_DontShowAgain.TabIndex = 7
        CHK_DontShowAgain.Text = "Don't Show Again"
        CHK_DontShowAgain.UseVisualStyleBackColor = True
        ' General_DropdownInfo_Form
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        AutoSize = True
        AutoSizeMode = AutoSizeMode.GrowAndShrink
        ClientSize = New Size(743, 347)
        Controls.Add(Panel2)
        Controls.Add(PNL_UCPanel)
        MaximizeBox = False
        MaximumSize = New Size(1000, 9999)
        MinimizeBox = False
        Name = "General_DropdownInfo_Form"
        ShowIcon = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "InfoDropdownForm"
        TopMost = True
        Panel2.ResumeLayout(False)
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents BTN_OK As Button
    Friend WithEvents PNL_UCPanel As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents CHK_DontShowAgain As CheckBox
End Class
