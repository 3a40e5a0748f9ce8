''' <summary>
''' Short help on workspace layers, shown in the drop-down information window.
''' </summary>
Friend Class LayersQuickHelp_UC
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents TXT_Help As RichTextBox

    Public Sub New()
        InitializeComponent()
        ' Text is set only after InitializeComponent, because TXT_Help is Nothing until that call
        ' creates it; the doubled vbCrLf leaves a blank line between the opening sentence and the
        ' list of hints.
        TXT_Help.Text = "Workspace layers control what the workspace shows." & vbCrLf & vbCrLf &
            "- Each layer shows or hides pipes, junctions, labels and annotations." & vbCrLf &
            "- Layers higher in the list are drawn on top of lower ones." & vbCrLf &
            "- Check a layer to show it, uncheck it to hide it." & vbCrLf &
            "- Only editable layers accept changes made on the workspace." & vbCrLf &
            "- Color map layers color pipes and junctions by an input or output parameter." & vbCrLf &
            "- Layer settings can be saved to a layer template file (*.ltf) and loaded into other models."
    End Sub

    Private Sub InitializeComponent()
        Me.TXT_Help = New RichTextBox()
        Me.SuspendLayout()
        Me.TXT_Help.BorderStyle = BorderStyle.None
        Me.TXT_Help.Dock = DockStyle.Fill
        Me.TXT_Help.Name = "TXT_Help"
        Me.TXT_Help.ReadOnly = True
        Me.TXT_Help.BackColor = SystemColors.Window
        Me.Controls.Add(Me.TXT_Help)
        Me.Name = "LayersQuickHelp_UC"
        Me.Size = New Size(500, 220)
        Me.ResumeLayout(False)
    End Sub

End Class
