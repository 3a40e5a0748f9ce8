''' <summary>
''' Asks how many pages across (ComboBox1) and down (ComboBox2) the print is spread over.
''' </summary>
Friend Class PrintPageColRow_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Largest number of pages offered in each direction.
    ''' </summary>
    Private Const MaxPages As Integer = 20

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents ComboBox2 As ComboBox
    Friend WithEvents BTN_OK As Button
    Friend WithEvents BTN_Cancel As Button

    ''' <summary>
    ''' The constructor only builds the controls, so loadCombos has to run before the lists hold any
    ''' page counts.
    ''' </summary>
    Friend Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Label1 = New Label()
        Me.Label2 = New Label()
        Me.ComboBox1 = New ComboBox()
        Me.ComboBox2 = New ComboBox()
        Me.BTN_OK = New Button()
        Me.BTN_Cancel = New Button()
        Me.SuspendLayout()
        Me.Label1.AutoSize = True
        Me.Label1.Location = New Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Pages across:"
        Me.ComboBox1.DropDownStyle = ComboBoxStyle.DropDownList
        Me.ComboBox1.Location = New Point(110, 12)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New Size(70, 21)
        Me.ComboBox1.TabIndex = 0
        Me.Label2.AutoSize = True
        Me.Label2.Location = New Point(12, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Pages down:"
        Me.ComboBox2.DropDownStyle = ComboBoxStyle.DropDownList
        Me.ComboBox2.Location = New Point(110, 41)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New Size(70, 21)
        Me.ComboBox2.TabIndex = 1
        Me.BTN_OK.DialogResult = DialogResult.OK
        Me.BTN_OK.Location = New Point(20, 76)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.Size = New Size(75, 26)
        Me.BTN_OK.TabIndex = 2
        Me.BTN_OK.Text = "OK"
        Me.BTN_OK.UseVisualStyleBackColor = True
        Me.BTN_Cancel.DialogResult = DialogResult.Cancel
        Me.BTN_Cancel.Location = New Point(105, 76)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.Size = New Size(75, 26)
        Me.BTN_Cancel.TabIndex = 3
        Me.BTN_Cancel.Text = "Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = True
        Me.AcceptButton = Me.BTN_OK
        Me.CancelButton = Me.BTN_Cancel
        Me.ClientSize = New Size(200, 114)
        Me.Controls.AddRange(New Control() {Me.Label1, Me.ComboBox1, Me.Label2, Me.ComboBox2, Me.BTN_OK, Me.BTN_Cancel})
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PrintPageColRow_Form"
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Fit to Pages"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Fills both lists with 1 to MaxPages, so an item's index is its count less one.
    ''' </summary>
    Friend Sub loadCombos()
        ' Clearing first keeps a second call from appending another twenty entries.
        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()
        For i As Integer = 1 To MaxPages
            ComboBox1.Items.Add(CStr(i))
            ComboBox2.Items.Add(CStr(i))
        Next
        ' Both lists start at one page. The DropDownList style limits the user to the listed
        ' counts.
        ComboBox1.SelectedIndex = 0
        ComboBox2.SelectedIndex = 0
    End Sub

End Class
