''' <summary>
''' Chooses which attribute column of a GIS shape file gives the object labels and, for junction
''' files, which column gives the elevation and in what units. The choice is stored in the file's
''' EGISWrapper; with "apply to other files" it is also handed to the GIS import form as the
''' starting choice for the other files.
''' </summary>
Friend Class DataMappingForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents LBL_Label As Label
    Friend WithEvents CMB_Label As ComboBox
    Friend WithEvents LBL_Elevation As Label
    Friend WithEvents CMB_Elevation As ComboBox
    Friend WithEvents CMB_ElevationUnits As UnitComboBox
    Friend WithEvents CHK_ApplyToOthers As CheckBox
    Friend WithEvents BTN_OK As Button
    Friend WithEvents BTN_Cancel As Button

    ''' <summary>
    ''' Set by LoadData. It receives the apply and stop calls when OK is pressed; if it is Nothing,
    ''' nothing is passed on to the other files.
    ''' </summary>
    Private OwnerForm As GISMainForm
    ''' <summary>
    ''' Stays Nothing until LoadData runs, and in that case OK does nothing.
    ''' </summary>
    Private Wrapper As EGISWrapper
    ''' <summary>
    ''' Decides both whether the elevation row is shown and whether OK writes an elevation choice.
    ''' </summary>
    Private HasElevation As Boolean

    Friend Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.LBL_Label = New Label()
        Me.CMB_Label = New ComboBox()
        Me.LBL_Elevation = New Label()
        Me.CMB_Elevation = New ComboBox()
        Me.CMB_ElevationUnits = New UnitComboBox()
        Me.CHK_ApplyToOthers = New CheckBox()
        Me.BTN_OK = New Button()
        Me.BTN_Cancel = New Button()
        Me.SuspendLayout()
        Me.LBL_Label.AutoSize = True
        Me.LBL_Label.Location = New Point(12, 15)
        Me.LBL_Label.Name = "LBL_Label"
        Me.LBL_Label.Text = "Label column:"
        Me.CMB_Label.DropDownStyle = ComboBoxStyle.DropDownList
        Me.CMB_Label.Location = New Point(110, 12)
        Me.CMB_Label.Name = "CMB_Label"
        Me.CMB_Label.Size = New Size(180, 21)
        Me.CMB_Label.TabIndex = 0
        Me.LBL_Elevation.AutoSize = True
        Me.LBL_Elevation.Location = New Point(12, 44)
        Me.LBL_Elevation.Name = "LBL_Elevation"
        Me.LBL_Elevation.Text = "Elevation column:"
        Me.CMB_Elevation.DropDownStyle = ComboBoxStyle.DropDownList
        Me.CMB_Elevation.Location = New Point(110, 41)
        Me.CMB_Elevation.Name = "CMB_Elevation"
        Me.CMB_Elevation.Size = New Size(180, 21)
        Me.CMB_Elevation.TabIndex = 1
        Me.CMB_ElevationUnits.DropDownStyle = ComboBoxStyle.DropDownList
        Me.CMB_ElevationUnits.Location = New Point(296, 41)
        Me.CMB_ElevationUnits.Name = "CMB_ElevationUnits"
        Me.CMB_ElevationUnits.Size = New Size(80, 21)
        Me.CMB_ElevationUnits.TabIndex = 2
        Me.CHK_ApplyToOthers.AutoSize = True
        Me.CHK_ApplyToOthers.Location = New Point(12, 74)
        Me.CHK_ApplyToOthers.Name = "CHK_ApplyToOthers"
        Me.CHK_ApplyToOthers.TabIndex = 3
        Me.CHK_ApplyToOthers.Text = "Apply this mapping to the other files"
        Me.BTN_OK.Location = New Point(216, 104)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.Size = New Size(75, 26)
        Me.BTN_OK.TabIndex = 4
        Me.BTN_OK.Text = "OK"
        Me.BTN_OK.UseVisualStyleBackColor = True
        Me.BTN_Cancel.DialogResult = DialogResult.Cancel
        Me.BTN_Cancel.Location = New Point(301, 104)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.Size = New Size(75, 26)
        Me.BTN_Cancel.TabIndex = 5
        Me.BTN_Cancel.Text = "Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = True
        Me.AcceptButton = Me.BTN_OK
        Me.CancelButton = Me.BTN_Cancel
        Me.ClientSize = New Size(390, 142)
        Me.Controls.AddRange(New Control() {Me.LBL_Label, Me.CMB_Label, Me.LBL_Elevation, Me.CMB_Elevation, Me.CMB_ElevationUnits,
                                            Me.CHK_ApplyToOthers, Me.BTN_OK, Me.BTN_Cancel})
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DataMappingForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Data Mapping"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Fills the lists with the file's attribute columns. The wrapper's saved choice is shown;
    ''' otherwise, while ApplyToOthers is on, the given column texts and units are preselected.
    ''' ElevationColumnText Nothing (pipe files) hides the elevation row.
    ''' </summary>
    Friend Sub LoadData(ByVal owner As GISMainForm, ByVal EGISData As EGISWrapper, ByVal ApplyToOthers As Boolean,
                        ByVal LabelColumnText As String, ByVal ElevationColumnText As String, ByVal ElevationUnits As String)
        OwnerForm = owner
        Wrapper = EGISData
        ' Every object type except pipe counts as having an elevation.
        HasElevation = EGISData.ShapeFileObjectType <> ComponentData.objtypesEnum.objtypePipe
        Dim fields As New List(Of String)
        Dim shapes As List(Of ShapeData) = EGISData.GetShapes
        ' Column names come only from the first shape. With no shapes both lists stay empty,
        ' nothing can be selected and OK writes nothing.
        If shapes IsNot Nothing AndAlso shapes.Count > 0 Then fields.AddRange(shapes(0).GetFieldNames)
        CMB_Label.Items.Clear()
        CMB_Elevation.Items.Clear()
        For Each f As String In fields
            CMB_Label.Items.Add(f)
            CMB_Elevation.Items.Add(f)
        Next
        LoadUnitsInCombo(CMB_ElevationUnits, 0)

        Dim labelIndex As Integer = EGISData.GetSelectedLabelIndex
        ' The wrapper's saved index comes first; a negative one means nothing is chosen yet. A
        ' text that is not a column of this file gives -1 from IndexOf and leaves the list
        ' unselected; with fields "ID", "NAME" and the text "NAME" the index is 1.
        If labelIndex < 0 AndAlso ApplyToOthers AndAlso LabelColumnText IsNot Nothing Then labelIndex = fields.IndexOf(LabelColumnText)
        ' The range test keeps a saved index beyond this file's column count from being applied.
        If labelIndex >= 0 AndAlso labelIndex < CMB_Label.Items.Count Then CMB_Label.SelectedIndex = labelIndex

        LBL_Elevation.Visible = HasElevation
        CMB_Elevation.Visible = HasElevation
        CMB_ElevationUnits.Visible = HasElevation
        If HasElevation Then
            Dim elevIndex As Integer = EGISData.GetElevationDataIndex
            Dim units As String = EGISData.GetElevationUnits
            If elevIndex < 0 AndAlso ApplyToOthers AndAlso ElevationColumnText IsNot Nothing Then
                elevIndex = fields.IndexOf(ElevationColumnText)
                ' Units from the other file replace the wrapper's only when its column is used as
                ' well, and an empty unit string keeps the wrapper's units.
                If Not String.IsNullOrEmpty(ElevationUnits) Then units = ElevationUnits
            End If
            If elevIndex >= 0 AndAlso elevIndex < CMB_Elevation.Items.Count Then CMB_Elevation.SelectedIndex = elevIndex
            CMB_ElevationUnits.RENVEVIAListSetSelectedItem(units, True)
        End If
        CHK_ApplyToOthers.Checked = ApplyToOthers
    End Sub

    Private Sub BTN_OK_Click(sender As Object, e As EventArgs) Handles BTN_OK.Click
        ' BTN_OK sets no DialogResult, so returning here leaves the dialog open.
        If Wrapper Is Nothing Then Exit Sub
        If CMB_Label.SelectedIndex >= 0 Then Wrapper.SetSelectedLabelIndex(CMB_Label.SelectedIndex)
        If HasElevation AndAlso CMB_Elevation.SelectedIndex >= 0 Then
            Wrapper.SetElevationDictionary(CMB_Elevation.SelectedIndex, CMB_ElevationUnits.RENVEVIAListSelectedNameText)
        End If
        If OwnerForm IsNot Nothing Then
            If CHK_ApplyToOthers.Checked Then
                ' The column is passed by text rather than by index, so other files with a
                ' different column order match it by name, as LoadData does with IndexOf.
                If CMB_Label.SelectedIndex >= 0 Then OwnerForm.ApplyDataMappingToOthers("Label", CStr(CMB_Label.SelectedItem), "")
                If HasElevation AndAlso CMB_Elevation.SelectedIndex >= 0 Then
                    OwnerForm.ApplyDataMappingToOthers("Elevation", CStr(CMB_Elevation.SelectedItem), CMB_ElevationUnits.RENVEVIAListSelectedNameText)
                End If
            Else
                ' Unchecking the box stops the mapping from being handed on to files that are
                ' still to be mapped.
                OwnerForm.StopApplyingDataMappingToOthers()
            End If
        End If
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
