<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class OptionsWkspLabels_UC
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        FRA_AutoInc = New GroupBox()
        CMB_JctAutoInc = New RENVEVIAComboBox()
        CMB_PipeAutoInc = New RENVEVIAComboBox()
        Label2 = New Label()
        lblPipeAutoInc = New Label()
        FRM_LabelDrag = New GroupBox()
        OPT_LabelDrag_ShiftOnly = New RadioButton()
        OPT_LabelDrag_Always = New RadioButton()
        FRA_AutoInc.SuspendLayout()
        FRM_LabelDrag.SuspendLayout()
        SuspendLayout()
        ' 
        ' FRA_AutoInc
        ' 
        FRA_AutoInc.BackColor = SystemColors.Control
        FRA_AutoInc.Controls.Add(CMB_JctAutoInc)
        FRA_AutoInc.Controls.Add(CMB_PipeAutoInc)
        FRA_AutoInc.Controls.Add(Label2)
        FRA_AutoInc.Controls.Add(lblPipeAutoInc)
        FRA_AutoInc.ForeColor = SystemColors.ControlText
        FRA_AutoInc.Location = New Point(15, 20)
        FRA_AutoInc.Name = "FRA_AutoInc"
        FRA_AutoInc.Padding = New Padding(0)
        FRA_AutoInc.RightToLeft = RightToLeft.No
        FRA_AutoInc.Size = New Size(228, 73)
        FRA_AutoInc.TabIndex = 0
        FRA_AutoInc.TabStop = False
        FRA_AutoInc.Text = "Auto Increment Labels"
        ' 
        ' CMB_JctAutoInc
        ' 
        CMB_JctAutoInc.BackColor = SystemColors.Window
        CMB_JctAutoInc.Cursor = Cursors.Default
        CMB_JctAutoInc.DropDownStyle = ComboBoxStyle.DropDownList
        CMB_JctAutoInc.ForeColor = SystemColors.WindowText
        CMB_JctAutoInc.Location = New Point(142, 44)
        CMB_JctAutoInc.Name = "CMB_JctAutoInc"
        CMB_JctAutoInc.RightToLeft = RightToLeft.No
        CMB_JctAutoInc.Size = New Size(71, 21)
        CMB_JctAutoInc.TabIndex = 3
        ' 
        ' CMB_PipeAutoInc
        ' 
        CMB_PipeAutoInc.BackColor = SystemColors.Window
        CMB_PipeAutoInc.Cursor = Cursors.Default
        CMB_PipeAutoInc.DropDownStyle = ComboBoxStyle.DropDownList
        CMB_PipeAutoInc.ForeColor = SystemColors.WindowText
        CMB_PipeAutoInc.Location = New Point(142, 19)
        CMB_PipeAutoInc.Name = "CMB_PipeAutoInc"
        CMB_PipeAutoInc.RightToLeft = RightToLeft.No
        CMB_PipeAutoInc.Size = New Size(71, 21)
        CMB_PipeAutoInc.TabIndex = 1
        ' 
        ' Label2
        ' 
        Label2.BackColor = SystemColors.Control
        Label2.Cursor = Cursors.Default
        Label2.ForeColor = SystemColors.ControlText
        Label2.Location = New Point(14, 49)
        Label2.Name = "Label2"
        Label2.RightToLeft = RightToLeft.No
        Label2.Size = New Size(113, 13)
        Label2.TabIndex = 2
        Label2.Text = "Increment Junctions By:"
        ' 
        ' lblPipeAutoInc
        ' 
        lblPipeAutoInc.BackColor = SystemColors.Control
        lblPipeAutoInc.Cursor = Cursors.Default
        lblPipeAutoInc.ForeColor = SystemColors.ControlText
        lblPipeAutoInc.Location = New Point(14, 25)
        lblPipeAutoInc.Name = "lblPipeAutoInc"
        lblPipeAutoInc.RightToLeft = RightToLeft.No
        lblPipeAutoInc.Size = New Size(113, 13)
        lblPipeAutoInc.TabIndex = 0
        lblPipeAutoInc.Text = "Increment Pipes By:"
        ' 
        ' FRM_LabelDrag
        ' 
        FRM_LabelDrag.BackColor = SystemColors.Control
        FRM_LabelDrag.Controls.Add(OPT_LabelDrag_ShiftOnly)
        FRM_LabelDrag.Controls.Add(OPT_LabelDrag_Always)
        FRM_LabelDrag.ForeColor = SystemColors.ControlText
        FRM_LabelDrag.Location = New Point(15, 99)
        FRM_LabelDrag.Name = "FRM_LabelDrag"
        FRM_LabelDrag.Padding = New Padding(0)
        FRM_LabelDrag.RightToLeft = RightToLeft.No
        FRM_LabelDrag.Size = New Size(228, 69)
        FRM_LabelDrag.TabIndex = 2
        FRM_LabelDrag.TabStop = False
        FRM_LabelDrag.Text = "Allowable Workspace Label Movements"
        ' 
        ' OPT_LabelDrag_ShiftOnly
        ' 
        OPT_LabelDrag_ShiftOnly.BackColor = SystemColors.Control
        OPT_LabelDrag_ShiftOnly.Cursor = Cursors.Default
        OPT_LabelDrag_ShiftOnly.ForeColor = SystemColors.ControlText
        OPT_LabelDrag_ShiftOnly.Location = New Point(10, 40)
        OPT_LabelDrag_ShiftOnly.Name = "OPT_LabelDrag_ShiftOnly"
        OPT_LabelDrag_ShiftOnly.RightToLeft = RightToLeft.No
        OPT_LabelDrag_ShiftOnly.Size = New Size(198, 22)
        OPT_LabelDrag_ShiftOnly.TabIndex = 1
        OPT_LabelDrag_ShiftOnly.TabStop = True
        OPT_LabelDrag_ShiftOnly.Tag = "1"
        OPT_LabelDrag_ShiftOnly.Text = "Only When Holdin&g Shift Key"
        OPT_LabelDrag_ShiftOnly.UseVisualStyleBackColor = False
        ' 
        ' OPT_LabelDrag_Always
        ' 
        OPT_LabelDrag_Always.BackColor = SystemColors.Control
        OPT_LabelDrag_Always.Cursor = Cursors.Default
        OPT_LabelDrag_Always.ForeColor = SystemColors.ControlText
        OPT_LabelDrag_Always.Location = New Point(10, 19)
        OPT_LabelDrag_Always.Name = "OPT_LabelDrag_Always"
        OPT_LabelDrag_Always.RightToLeft = RightToLeft.No
        OPT_LabelDrag_Always.Size = New Size(198, 17)
        OPT_LabelDrag_Always.TabIndex = 0
        OPT_LabelDrag_Always.TabStop = True
        OPT_LabelDrag_Always.Tag = "0"
        OPT_LabelDrag_Always.Text = "&Always"
        OPT_LabelDrag_Always.UseVisualStyleBackColor = False
        ' 
        ' OptionsWkspLabels_UC
        ' 
        AutoScaleMode = AutoScaleMode.None
        Controls.Add(FRM_LabelDrag)
        Controls.Add(FRA_AutoInc)
        Font = New Font("Microsoft Sans Serif", 8.25F)
        Name = "OptionsWkspLabels_UC"
        Size = New Size(383, 439)
        FRA_AutoInc.ResumeLayout(False)
        FRM_LabelDrag.ResumeLayout(False)
        ResumeLayout(False)
    End Sub

    Public WithEvents FRA_AutoInc As GroupBox
    Public WithEvents CMB_JctAutoInc As RENVEVIAComboBox
    Public WithEvents CMB_PipeAutoInc As RENVEVIAComboBox
    Public WithEvents Label2 As Label
    Public WithEvents lblPipeAutoInc As Label
    Public WithEvents FRM_LabelDrag As GroupBox
    Public WithEvents OPT_LabelDrag_ShiftOnly As RadioButton
    Public WithEvents OPT_LabelDrag_Always As RadioButton
End Class
