''' <summary>
''' Shows the contents of the CAESAR II neutral file being imported: the counts of its control
''' section and every element, bend, restraint and other record as read.
''' </summary>
Friend Class TransferPipeLayoutCNFProperties_Form
    Inherits System.Windows.Forms.Form

    Friend WithEvents TXT_Properties As TextBox
    Friend WithEvents BTN_Close As Button

    ''' <summary>
    ''' The file read by the import form; set before showing.
    ''' </summary>
    Friend Property CNF As CaesarNeutralFile

    Friend Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.TXT_Properties = New TextBox()
        Me.BTN_Close = New Button()
        Me.SuspendLayout()
        Me.TXT_Properties.Dock = DockStyle.Fill
        Me.TXT_Properties.Font = New Font(FontFamily.GenericMonospace, 9.0F)
        Me.TXT_Properties.Multiline = True
        Me.TXT_Properties.Name = "TXT_Properties"
        Me.TXT_Properties.ReadOnly = True
        Me.TXT_Properties.ScrollBars = ScrollBars.Both
        Me.TXT_Properties.WordWrap = False
        Me.TXT_Properties.TabIndex = 0
        Me.BTN_Close.DialogResult = DialogResult.OK
        Me.BTN_Close.Dock = DockStyle.Bottom
        Me.BTN_Close.Name = "BTN_Close"
        Me.BTN_Close.Height = 28
        Me.BTN_Close.TabIndex = 1
        Me.BTN_Close.Text = "Close"
        Me.BTN_Close.UseVisualStyleBackColor = True
        Me.AcceptButton = Me.BTN_Close
        Me.CancelButton = Me.BTN_Close
        Me.ClientSize = New Size(560, 480)
        Me.Controls.Add(Me.TXT_Properties)
        Me.Controls.Add(Me.BTN_Close)
        Me.Name = "TransferPipeLayoutCNFProperties_Form"
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "CAESAR II Neutral File Properties"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Sub TransferPipeLayoutCNFProperties_Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' When CNF was not set before showing, a note is shown in place of the file's contents.
        If CNF Is Nothing Then
            TXT_Properties.Text = "No neutral file has been read."
        Else
            ' The text box breaks lines only at CR LF, so bare LFs are widened; the second Replace
            ' undoes the doubling this causes on lines already ending in CR LF, e.g. "a\r\nb"
            ' becomes "a\r\r\nb" and then "a\r\nb" again.
            TXT_Properties.Text = CNF.ToString.Replace(vbLf, vbCrLf).Replace(vbCr & vbCrLf, vbCrLf)
        End If
        TXT_Properties.SelectionLength = 0
    End Sub

End Class
