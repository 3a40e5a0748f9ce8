<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CreateCandidateSet_Form
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CreateCandidateSet_Form))
        LBL_ConstraintHeader = New System.Windows.Forms.Label()
        LBL_ConstraintName = New System.Windows.Forms.Label()
        LBL_Material = New System.Windows.Forms.Label()
        LBL_MaterialName = New System.Windows.Forms.Label()
        LBL_AvailableHeader = New System.Windows.Forms.Label()
        LBL_ConstraintListHeader = New System.Windows.Forms.Label()
        TVW_MaterialSizes = New System.Windows.Forms.TreeView()
        BTN_Add = New System.Windows.Forms.Button()
        BTN_AddDuct = New System.Windows.Forms.Button()
        BTN_Help = New System.Windows.Forms.Button()
        BTN_Cancel = New System.Windows.Forms.Button()
        BTN_OK = New System.Windows.Forms.Button()
        FRM_Sort = New System.Windows.Forms.GroupBox()
        OPT_Sort_TypeScheduleClass = New System.Windows.Forms.RadioButton()
        OPT_Sort_Standard = New System.Windows.Forms.RadioButton()
        BTN_ExpandNode = New System.Windows.Forms.Button()
        BTN_CollapseTree = New System.Windows.Forms.Button()
        BTN_ExpandTree = New System.Windows.Forms.Button()
        BTN_Select_Invert = New System.Windows.Forms.Button()
        BTN_Select_None = New System.Windows.Forms.Button()
        BTN_Select_All = New System.Windows.Forms.Button()
        BTN_Select_Delete = New System.Windows.Forms.Button()
        CMB_PipeMaterials = New RENVEVIAComboBox()
        LST_PipeDataSet = New RENVEVIAListBox()
        FRM_Sort.SuspendLayout()
        SuspendLayout()
        ' 
        ' LBL_ConstraintHeader
        ' 
        LBL_ConstraintHeader.AutoSize = True
        LBL_ConstraintHeader.Location = New System.Drawing.Point(16, 7)
        LBL_ConstraintHeader.Name = "LBL_ConstraintHeader"
        LBL_ConstraintHeader.Size = New System.Drawing.Size(108, 13)
        LBL_ConstraintHeader.TabIndex = 0
        LBL_ConstraintHeader.Text = "Candidate Set Name:"
        ' 
        ' LBL_ConstraintName
        ' 
        LBL_ConstraintName.AutoSize = True
        LBL_ConstraintName.ForeColor = System.Drawing.Color.Blue
        LBL_ConstraintName.Location = New System.Drawing.Point(166, 7)
        LBL_ConstraintName.Name = "LBL_ConstraintName"
        LBL_ConstraintName.Size = New System.Drawing.Size(123, 13)
        LBL_ConstraintName.TabIndex = 1
        LBL_ConstraintName.Text = "Design Requirement text"
        ' 
        ' LBL_Material
        ' 
        LBL_Material.AutoSize = True
        LBL_Material.Location = New System.Drawing.Point(394, 9)
        LBL_Material.Name = "LBL_Material"
        LBL_Material.Size = New System.Drawing.Size(47, 13)
        LBL_Material.TabIndex = 2
        LBL_Material.Text = "Material:"
        ' 
        ' LBL_MaterialName
        ' 
        LBL_MaterialName.AutoSize = True
        LBL_MaterialName.ForeColor = System.Drawing.Color.Blue
        LBL_MaterialName.Location = New System.Drawing.Point(453, 9)
        LBL_MaterialName.Name = "LBL_MaterialName"
        LBL_MaterialName.Size = New System.Drawing.Size(75, 13)
        LBL_MaterialName.TabIndex = 3
        LBL_MaterialName.Text = "Material Name"
        ' 
        ' LBL_AvailableHeader
        ' 
        LBL_AvailableHeader.AutoSize = True
        LBL_AvailableHeader.Location = New System.Drawing.Point(13, 71)
        LBL_AvailableHeader.Name = "LBL_AvailableHeader"
        LBL_AvailableHeader.Size = New System.Drawing.Size(171, 13)
        LBL_AvailableHeader.TabIndex = 8
        LBL_AvailableHeader.Text = "Available &Material Sizes and Types"
        ' 
        ' LBL_ConstraintListHeader
        ' 
        LBL_ConstraintListHeader.AutoSize = True
        LBL_ConstraintListHeader.Location = New System.Drawing.Point(352, 71)
        LBL_ConstraintListHeader.Name = "LBL_ConstraintListHeader"
        LBL_ConstraintListHeader.Size = New System.Drawing.Size(221, 13)
        LBL_ConstraintListHeader.TabIndex = 12
        LBL_ConstraintListHeader.Text = "Use These Si&zes and Types in Candidate Set"
        ' 
        ' TVW_MaterialSizes
        ' 
        TVW_MaterialSizes.HideSelection = False
        TVW_MaterialSizes.Location = New System.Drawing.Point(16, 87)
        TVW_MaterialSizes.Name = "TVW_MaterialSizes"
        TVW_MaterialSizes.Size = New System.Drawing.Size(232, 225)
        TVW_MaterialSizes.TabIndex = 9
        ' 
        ' BTN_Add
        ' 
        BTN_Add.BackColor = System.Drawing.SystemColors.ButtonFace
        BTN_Add.Image = My.Resources.Resources.aft16_plusgreensmall
        BTN_Add.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        BTN_Add.Location = New System.Drawing.Point(262, 183)
        BTN_Add.Name = "BTN_Add"
        BTN_Add.Size = New System.Drawing.Size(77, 27)
        BTN_Add.TabIndex = 10
        BTN_Add.Text = "     &Add >>"
        BTN_Add.UseVisualStyleBackColor = False
        ' 
        ' BTN_AddDuct
        ' 
        BTN_AddDuct.BackColor = System.Drawing.SystemColors.ButtonFace
        BTN_AddDuct.Location = New System.Drawing.Point(262, 216)
        BTN_AddDuct.Name = "BTN_AddDuct"
        BTN_AddDuct.Size = New System.Drawing.Size(77, 37)
        BTN_AddDuct.TabIndex = 11
        BTN_AddDuct.Text = "Add Du&ct Sizes... >>"
        BTN_AddDuct.UseVisualStyleBackColor = False
        ' 
        ' BTN_Help
        ' 
        BTN_Help.Image = My.Resources.Resources.aft16_Help
        BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        BTN_Help.Location = New System.Drawing.Point(517, 385)
        BTN_Help.Name = "BTN_Help"
        BTN_Help.Size = New System.Drawing.Size(90, 27)
        BTN_Help.TabIndex = 21
        BTN_Help.Text = "&Help"
        BTN_Help.UseVisualStyleBackColor = False
        ' 
        ' BTN_Cancel
        ' 
        BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        BTN_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
        BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        BTN_Cancel.Location = New System.Drawing.Point(421, 385)
        BTN_Cancel.Name = "BTN_Cancel"
        BTN_Cancel.Size = New System.Drawing.Size(90, 27)
        BTN_Cancel.TabIndex = 20
        BTN_Cancel.Text = "Cancel"
        BTN_Cancel.UseVisualStyleBackColor = False
        ' 
        ' BTN_OK
        ' 
        BTN_OK.Image = My.Resources.Resources.aft16_check
        BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        BTN_OK.Location = New System.Drawing.Point(325, 385)
        BTN_OK.Name = "BTN_OK"
        BTN_OK.Size = New System.Drawing.Size(90, 27)
        BTN_OK.TabIndex = 19
        BTN_OK.Text = "&OK"
        BTN_OK.UseVisualStyleBackColor = False
        ' 
        ' FRM_Sort
        ' 
        FRM_Sort.Controls.Add(OPT_Sort_TypeScheduleClass)
        FRM_Sort.Controls.Add(OPT_Sort_Standard)
        FRM_Sort.Location = New System.Drawing.Point(16, 320)
        FRM_Sort.Name = "FRM_Sort"
        FRM_Sort.Size = New System.Drawing.Size(232, 68)
        FRM_Sort.TabIndex = 18
        FRM_Sort.TabStop = False
        FRM_Sort.Text = "So&rt"
        ' 
        ' OPT_Sort_TypeScheduleClass
        ' 
        OPT_Sort_TypeScheduleClass.AutoSize = True
        OPT_Sort_TypeScheduleClass.Location = New System.Drawing.Point(12, 41)
        OPT_Sort_TypeScheduleClass.Name = "OPT_Sort_TypeScheduleClass"
        OPT_Sort_TypeScheduleClass.Size = New System.Drawing.Size(131, 17)
        OPT_Sort_TypeScheduleClass.TabIndex = 1
        OPT_Sort_TypeScheduleClass.TabStop = True
        OPT_Sort_TypeScheduleClass.Tag = "1"
        OPT_Sort_TypeScheduleClass.Text = "&Type, Schedule, Class"
        OPT_Sort_TypeScheduleClass.UseVisualStyleBackColor = True
        ' 
        ' OPT_Sort_Standard
        ' 
        OPT_Sort_Standard.AutoSize = True
        OPT_Sort_Standard.Location = New System.Drawing.Point(12, 20)
        OPT_Sort_Standard.Name = "OPT_Sort_Standard"
        OPT_Sort_Standard.Size = New System.Drawing.Size(68, 17)
        OPT_Sort_Standard.TabIndex = 0
        OPT_Sort_Standard.TabStop = True
        OPT_Sort_Standard.Tag = "0"
        OPT_Sort_Standard.Text = "&Standard"
        OPT_Sort_Standard.UseVisualStyleBackColor = True
        ' 
        ' BTN_ExpandNode
        ' 
        BTN_ExpandNode.BackColor = System.Drawing.SystemColors.Control
        BTN_ExpandNode.Cursor = System.Windows.Forms.Cursors.Default
        BTN_ExpandNode.ForeColor = System.Drawing.SystemColors.ControlText
        BTN_ExpandNode.Image = CType(resources.GetObject("BTN_ExpandNode.Image"), System.Drawing.Image)
        BTN_ExpandNode.Location = New System.Drawing.Point(206, 63)
        BTN_ExpandNode.Name = "BTN_ExpandNode"
        BTN_ExpandNode.RightToLeft = System.Windows.Forms.RightToLeft.No
        BTN_ExpandNode.Size = New System.Drawing.Size(22, 22)
        BTN_ExpandNode.TabIndex = 6
        BTN_ExpandNode.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        BTN_ExpandNode.UseVisualStyleBackColor = False
        ' 
        ' BTN_CollapseTree
        ' 
        BTN_CollapseTree.BackColor = System.Drawing.SystemColors.Control
        BTN_CollapseTree.Cursor = System.Windows.Forms.Cursors.Default
        BTN_CollapseTree.ForeColor = System.Drawing.SystemColors.ControlText
        BTN_CollapseTree.Image = CType(resources.GetObject("BTN_CollapseTree.Image"), System.Drawing.Image)
        BTN_CollapseTree.Location = New System.Drawing.Point(228, 63)
        BTN_CollapseTree.Name = "BTN_CollapseTree"
        BTN_CollapseTree.RightToLeft = System.Windows.Forms.RightToLeft.No
        BTN_CollapseTree.Size = New System.Drawing.Size(22, 22)
        BTN_CollapseTree.TabIndex = 7
        BTN_CollapseTree.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        BTN_CollapseTree.UseVisualStyleBackColor = False
        ' 
        ' BTN_ExpandTree
        ' 
        BTN_ExpandTree.BackColor = System.Drawing.SystemColors.Control
        BTN_ExpandTree.Cursor = System.Windows.Forms.Cursors.Default
        BTN_ExpandTree.ForeColor = System.Drawing.SystemColors.ControlText
        BTN_ExpandTree.Image = CType(resources.GetObject("BTN_ExpandTree.Image"), System.Drawing.Image)
        BTN_ExpandTree.Location = New System.Drawing.Point(184, 63)
        BTN_ExpandTree.Name = "BTN_ExpandTree"
        BTN_ExpandTree.RightToLeft = System.Windows.Forms.RightToLeft.No
        BTN_ExpandTree.Size = New System.Drawing.Size(22, 22)
        BTN_ExpandTree.TabIndex = 5
        BTN_ExpandTree.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        BTN_ExpandTree.UseVisualStyleBackColor = False
        ' 
        ' BTN_Select_Invert
        ' 
        BTN_Select_Invert.BackColor = System.Drawing.SystemColors.Control
        BTN_Select_Invert.Cursor = System.Windows.Forms.Cursors.Default
        BTN_Select_Invert.ForeColor = System.Drawing.SystemColors.ControlText
        BTN_Select_Invert.Location = New System.Drawing.Point(434, 316)
        BTN_Select_Invert.Name = "BTN_Select_Invert"
        BTN_Select_Invert.RightToLeft = System.Windows.Forms.RightToLeft.No
        BTN_Select_Invert.Size = New System.Drawing.Size(47, 22)
        BTN_Select_Invert.TabIndex = 16
        BTN_Select_Invert.Text = "Invert"
        BTN_Select_Invert.UseVisualStyleBackColor = False
        ' 
        ' BTN_Select_None
        ' 
        BTN_Select_None.BackColor = System.Drawing.SystemColors.Control
        BTN_Select_None.Cursor = System.Windows.Forms.Cursors.Default
        BTN_Select_None.ForeColor = System.Drawing.SystemColors.ControlText
        BTN_Select_None.Location = New System.Drawing.Point(393, 316)
        BTN_Select_None.Name = "BTN_Select_None"
        BTN_Select_None.RightToLeft = System.Windows.Forms.RightToLeft.No
        BTN_Select_None.Size = New System.Drawing.Size(41, 22)
        BTN_Select_None.TabIndex = 15
        BTN_Select_None.Text = "Non&e"
        BTN_Select_None.UseVisualStyleBackColor = False
        ' 
        ' BTN_Select_All
        ' 
        BTN_Select_All.BackColor = System.Drawing.SystemColors.Control
        BTN_Select_All.Cursor = System.Windows.Forms.Cursors.Default
        BTN_Select_All.ForeColor = System.Drawing.SystemColors.ControlText
        BTN_Select_All.Location = New System.Drawing.Point(353, 316)
        BTN_Select_All.Name = "BTN_Select_All"
        BTN_Select_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        BTN_Select_All.Size = New System.Drawing.Size(40, 22)
        BTN_Select_All.TabIndex = 14
        BTN_Select_All.Text = "A&ll"
        BTN_Select_All.UseVisualStyleBackColor = False
        ' 
        ' BTN_Select_Delete
        ' 
        BTN_Select_Delete.BackColor = System.Drawing.SystemColors.Control
        BTN_Select_Delete.Cursor = System.Windows.Forms.Cursors.Default
        BTN_Select_Delete.ForeColor = System.Drawing.SystemColors.ControlText
        BTN_Select_Delete.Location = New System.Drawing.Point(481, 316)
        BTN_Select_Delete.Name = "BTN_Select_Delete"
        BTN_Select_Delete.RightToLeft = System.Windows.Forms.RightToLeft.No
        BTN_Select_Delete.Size = New System.Drawing.Size(47, 22)
        BTN_Select_Delete.TabIndex = 17
        BTN_Select_Delete.Text = "&Delete"
        BTN_Select_Delete.UseVisualStyleBackColor = False
        ' 
        ' CMB_PipeMaterials
        ' 
        CMB_PipeMaterials.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        CMB_PipeMaterials.FormattingEnabled = True
        CMB_PipeMaterials.Location = New System.Drawing.Point(16, 32)
        CMB_PipeMaterials.Name = "CMB_PipeMaterials"
        CMB_PipeMaterials.Size = New System.Drawing.Size(232, 21)
        CMB_PipeMaterials.Sorted = True
        CMB_PipeMaterials.TabIndex = 4
        ' 
        ' LST_PipeDataSet
        ' 
        LST_PipeDataSet.FormattingEnabled = True
        LST_PipeDataSet.Location = New System.Drawing.Point(353, 87)
        LST_PipeDataSet.Name = "LST_PipeDataSet"
        LST_PipeDataSet.SelectedIndexLast = 0
        LST_PipeDataSet.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        LST_PipeDataSet.Size = New System.Drawing.Size(249, 225)
        LST_PipeDataSet.TabIndex = 13
        ' 
        ' PipeSizeSelectionForm
        ' 
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        BackColor = System.Drawing.SystemColors.Control
        CancelButton = BTN_Cancel
        ClientSize = New System.Drawing.Size(615, 420)
        ControlBox = False
        Controls.Add(CMB_PipeMaterials)
        Controls.Add(BTN_Select_Delete)
        Controls.Add(BTN_Select_Invert)
        Controls.Add(BTN_Select_None)
        Controls.Add(BTN_Select_All)
        Controls.Add(BTN_ExpandNode)
        Controls.Add(BTN_CollapseTree)
        Controls.Add(BTN_ExpandTree)
        Controls.Add(FRM_Sort)
        Controls.Add(BTN_Help)
        Controls.Add(BTN_Cancel)
        Controls.Add(BTN_OK)
        Controls.Add(LST_PipeDataSet)
        Controls.Add(BTN_AddDuct)
        Controls.Add(BTN_Add)
        Controls.Add(TVW_MaterialSizes)
        Controls.Add(LBL_ConstraintListHeader)
        Controls.Add(LBL_AvailableHeader)
        Controls.Add(LBL_MaterialName)
        Controls.Add(LBL_Material)
        Controls.Add(LBL_ConstraintName)
        Controls.Add(LBL_ConstraintHeader)
        Cursor = System.Windows.Forms.Cursors.Default
        Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        Name = "PipeSizeSelectionForm"
        RightToLeft = System.Windows.Forms.RightToLeft.No
        ShowInTaskbar = False
        StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Text = "Select Pipe Sizes"
        FRM_Sort.ResumeLayout(False)
        FRM_Sort.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents LBL_ConstraintHeader As Label
    Friend WithEvents LBL_ConstraintName As Label
    Friend WithEvents LBL_Material As Label
    Friend WithEvents LBL_MaterialName As Label
    Friend WithEvents LBL_AvailableHeader As Label
    Friend WithEvents LBL_ConstraintListHeader As Label
    Friend WithEvents TVW_MaterialSizes As TreeView
    Friend WithEvents BTN_Add As Button
    Friend WithEvents BTN_AddDuct As Button
    Friend WithEvents LST_PipeDataSet As RENVEVIAListBox
    Friend WithEvents BTN_Help As Button
    Friend WithEvents BTN_Cancel As Button
    Friend WithEvents BTN_OK As Button
    Friend WithEvents FRM_Sort As GroupBox
    Friend WithEvents OPT_Sort_TypeScheduleClass As RadioButton
    Friend WithEvents OPT_Sort_Standard As RadioButton
    Public WithEvents BTN_ExpandNode As Button
    Public WithEvents BTN_CollapseTree As Button
    Public WithEvents BTN_ExpandTree As Button
    Public WithEvents BTN_Select_Invert As Button
    Public WithEvents BTN_Select_None As Button
    Public WithEvents BTN_Select_All As Button
    Public WithEvents BTN_Select_Delete As Button
    Friend WithEvents CMB_PipeMaterials As RENVEVIAComboBox
End Class
