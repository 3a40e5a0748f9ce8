''' <summary>
''' Asks which workspace layers to save to a layer template file (*.ltf), whether the global
''' layer settings go with them, and where the file goes. OK leaves the choice in FileNameFull,
''' LayerIDSToSave and SaveCurrentGLS.
''' </summary>
Friend Class WorkspaceLayers_Save_Form
    Inherits System.Windows.Forms.Form

    Friend WithEvents LBL_Layers As Label
    Friend WithEvents LST_Layers As CheckedListBox
    Friend WithEvents CHK_SaveGLS As CheckBox
    Friend WithEvents PNL_Buttons As FlowLayoutPanel
    Friend WithEvents BTN_OK As Button
    Friend WithEvents BTN_Cancel As Button

    ''' <summary>
    ''' Path chosen for the file.
    ''' </summary>
    Friend Property FileNameFull As String = ""
    ''' <summary>
    ''' IDs of the checked layers.
    ''' </summary>
    Friend Property LayerIDSToSave As New List(Of Integer)
    ''' <summary>
    ''' Save the global layer settings too.
    ''' </summary>
    Friend Property SaveCurrentGLS As Boolean = True

    ''' <summary>
    ''' LayerIDs keeps the layer IDs in the same order as the LST_Layers items, so a checked item's
    ''' index is also its index here; the two lists must always be filled together.
    ''' </summary>
    Private LayerIDs As New List(Of Integer)

    Friend Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.LBL_Layers = New Label()
        Me.LST_Layers = New CheckedListBox()
        Me.CHK_SaveGLS = New CheckBox()
        Me.PNL_Buttons = New FlowLayoutPanel()
        Me.BTN_OK = New Button()
        Me.BTN_Cancel = New Button()
        Me.PNL_Buttons.SuspendLayout()
        Me.SuspendLayout()
        Me.LBL_Layers.Dock = DockStyle.Top
        Me.LBL_Layers.Name = "LBL_Layers"
        Me.LBL_Layers.Height = 22
        Me.LBL_Layers.Text = "Layers to save:"
        Me.LBL_Layers.TextAlign = ContentAlignment.MiddleLeft
        Me.LST_Layers.CheckOnClick = True
        Me.LST_Layers.Dock = DockStyle.Fill
        Me.LST_Layers.IntegralHeight = False
        Me.LST_Layers.Name = "LST_Layers"
        Me.LST_Layers.TabIndex = 0
        Me.CHK_SaveGLS.Checked = True
        Me.CHK_SaveGLS.Dock = DockStyle.Bottom
        Me.CHK_SaveGLS.Name = "CHK_SaveGLS"
        Me.CHK_SaveGLS.TabIndex = 1
        Me.CHK_SaveGLS.Text = "Save global layer settings"
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.Size = New Size(80, 26)
        Me.BTN_OK.TabIndex = 2
        Me.BTN_OK.Text = "Save..."
        Me.BTN_OK.UseVisualStyleBackColor = True
        Me.BTN_Cancel.DialogResult = DialogResult.Cancel
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.Size = New Size(80, 26)
        Me.BTN_Cancel.TabIndex = 3
        Me.BTN_Cancel.Text = "Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = True
        Me.PNL_Buttons.AutoSize = True
        Me.PNL_Buttons.Controls.Add(Me.BTN_Cancel)
        Me.PNL_Buttons.Controls.Add(Me.BTN_OK)
        Me.PNL_Buttons.Dock = DockStyle.Bottom
        Me.PNL_Buttons.FlowDirection = FlowDirection.RightToLeft
        Me.PNL_Buttons.Name = "PNL_Buttons"
        Me.AcceptButton = Me.BTN_OK
        Me.CancelButton = Me.BTN_Cancel
        Me.ClientSize = New Size(340, 360)
        Me.Controls.Add(Me.LST_Layers)
        Me.Controls.Add(Me.LBL_Layers)
        Me.Controls.Add(Me.CHK_SaveGLS)
        Me.Controls.Add(Me.PNL_Buttons)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "WorkspaceLayers_Save_Form"
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Save Layers"
        Me.PNL_Buttons.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Sub WorkspaceLayers_Save_Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CommonControls.SetFonts(Me)
        LST_Layers.Items.Clear()
        LayerIDs.Clear()
        ' Layers are listed by layersort descending and all start checked. Both lists are cleared
        ' first, so loading again doesn't add duplicate entries.
        For Each row As Workspace_Layers_DS.LayerRow In Workspace_Layers_Module.WorkspaceLayersDS.Layer.Select("", "layersort desc")
            LayerIDs.Add(row.LayerID)
            LST_Layers.Items.Add(row.LayerName, True)
        Next
    End Sub

    Private Sub BTN_OK_Click(sender As Object, e As EventArgs) Handles BTN_OK.Click
        LayerIDSToSave = New List(Of Integer)
        ' CheckedIndices are positions in LST_Layers, which are translated through LayerIDs. For
        ' example, checking items 0 and 2 saves LayerIDs(0) and LayerIDs(2).
        For Each i As Integer In LST_Layers.CheckedIndices
            LayerIDSToSave.Add(LayerIDs(i))
        Next
        SaveCurrentGLS = CHK_SaveGLS.Checked
        Using dlg As New SaveFileDialog
            dlg.Title = "Save Layers"
            dlg.Filter = "Layer Template File (*.ltf)|*.ltf"
            dlg.DefaultExt = ".ltf"
            dlg.AddExtension = True
            ' Cancelling the file dialog leaves this form open with no DialogResult, but
            ' LayerIDSToSave and SaveCurrentGLS have already been updated.
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            FileNameFull = dlg.FileName
        End Using
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
