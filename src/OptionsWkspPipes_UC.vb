''' <summary>
''' Options page for how pipes are drawn on the workspace: line thickness (one thickness, varying
''' with diameter, or a user range of diameters and thicknesses), the style of closed pipes, flow
''' arrows and the automatic adjustment of pipe ends. Filled from WorkspacePref when loaded;
''' UserOptions_Form reads the controls back.
''' </summary>
Friend Class OptionsWkspPipes_UC
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents GRP_Thickness As GroupBox
    Friend WithEvents LBL_PipeThickness As Label
    Friend WithEvents CMB_PipeThickness As ComboBox
    Friend WithEvents OPT_PipeThickness_AllSame As RadioButton
    Friend WithEvents OPT_PipeThickness_VaryWithDia As RadioButton
    Friend WithEvents OPT_PipeThickness_VaryUserSpecify As RadioButton
    Friend WithEvents LBL_Dia As Label
    Friend WithEvents TXT_MinDia As TextBox
    Friend WithEvents TXT_MaxDia As TextBox
    Friend WithEvents CMB_Units As RENVEVIAComboBox
    Friend WithEvents LBL_Thick As Label
    Friend WithEvents TXT_MinThick As TextBox
    Friend WithEvents TXT_MaxThick As TextBox
    Friend WithEvents LBL_ClosedStyle As Label
    Friend WithEvents CMB_ClosedStyle As ComboBox
    Friend WithEvents GRP_Arrows As GroupBox
    Friend WithEvents OPT_PipeArrow_None As RadioButton
    Friend WithEvents OPT_PipeArrow_Show As RadioButton
    Friend WithEvents CMB_PipeArrow As RENVEVIAComboBox
    Friend WithEvents CHK_PipeAdjust As CheckBox

    ''' <summary>
    ''' Diameter units offered for the user range; Convert_To_Feet knows each of them.
    ''' </summary>
    Private Shared ReadOnly DiameterUnits() As String = {"inches", "feet", "mm", "cm", "meters"}

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.GRP_Thickness = New GroupBox()
        Me.LBL_PipeThickness = New Label()
        Me.CMB_PipeThickness = New ComboBox()
        Me.OPT_PipeThickness_AllSame = New RadioButton()
        Me.OPT_PipeThickness_VaryWithDia = New RadioButton()
        Me.OPT_PipeThickness_VaryUserSpecify = New RadioButton()
        Me.LBL_Dia = New Label()
        Me.TXT_MinDia = New TextBox()
        Me.TXT_MaxDia = New TextBox()
        Me.CMB_Units = New RENVEVIAComboBox()
        Me.LBL_Thick = New Label()
        Me.TXT_MinThick = New TextBox()
        Me.TXT_MaxThick = New TextBox()
        Me.LBL_ClosedStyle = New Label()
        Me.CMB_ClosedStyle = New ComboBox()
        Me.GRP_Arrows = New GroupBox()
        Me.OPT_PipeArrow_None = New RadioButton()
        Me.OPT_PipeArrow_Show = New RadioButton()
        Me.CMB_PipeArrow = New RENVEVIAComboBox()
        Me.CHK_PipeAdjust = New CheckBox()
        Me.SuspendLayout()
        Me.LBL_PipeThickness.AutoSize = True
        Me.LBL_PipeThickness.Location = New Point(12, 24)
        Me.LBL_PipeThickness.Text = "Line thickness (pixels):"
        Me.CMB_PipeThickness.DropDownStyle = ComboBoxStyle.DropDownList
        Me.CMB_PipeThickness.Location = New Point(160, 21)
        Me.CMB_PipeThickness.Name = "CMB_PipeThickness"
        Me.CMB_PipeThickness.Size = New Size(60, 21)
        Me.OPT_PipeThickness_AllSame.AutoSize = True
        Me.OPT_PipeThickness_AllSame.Location = New Point(12, 50)
        Me.OPT_PipeThickness_AllSame.Name = "OPT_PipeThickness_AllSame"
        Me.OPT_PipeThickness_AllSame.Text = "All pipes the same thickness"
        Me.OPT_PipeThickness_VaryWithDia.AutoSize = True
        Me.OPT_PipeThickness_VaryWithDia.Location = New Point(12, 72)
        Me.OPT_PipeThickness_VaryWithDia.Name = "OPT_PipeThickness_VaryWithDia"
        Me.OPT_PipeThickness_VaryWithDia.Text = "Vary thickness with diameter"
        Me.OPT_PipeThickness_VaryUserSpecify.AutoSize = True
        Me.OPT_PipeThickness_VaryUserSpecify.Location = New Point(12, 94)
        Me.OPT_PipeThickness_VaryUserSpecify.Name = "OPT_PipeThickness_VaryUserSpecify"
        Me.OPT_PipeThickness_VaryUserSpecify.Text = "Vary thickness over a user range:"
        Me.LBL_Dia.AutoSize = True
        Me.LBL_Dia.Location = New Point(30, 122)
        Me.LBL_Dia.Text = "Diameter min / max:"
        Me.TXT_MinDia.Location = New Point(160, 119)
        Me.TXT_MinDia.Name = "TXT_MinDia"
        Me.TXT_MinDia.Size = New Size(60, 20)
        Me.TXT_MaxDia.Location = New Point(226, 119)
        Me.TXT_MaxDia.Name = "TXT_MaxDia"
        Me.TXT_MaxDia.Size = New Size(60, 20)
        Me.CMB_Units.DropDownStyle = ComboBoxStyle.DropDownList
        Me.CMB_Units.Location = New Point(292, 119)
        Me.CMB_Units.Name = "CMB_Units"
        Me.CMB_Units.Size = New Size(80, 21)
        Me.LBL_Thick.AutoSize = True
        Me.LBL_Thick.Location = New Point(30, 148)
        Me.LBL_Thick.Text = "Thickness min / max:"
        Me.TXT_MinThick.Location = New Point(160, 145)
        Me.TXT_MinThick.Name = "TXT_MinThick"
        Me.TXT_MinThick.Size = New Size(60, 20)
        Me.TXT_MaxThick.Location = New Point(226, 145)
        Me.TXT_MaxThick.Name = "TXT_MaxThick"
        Me.TXT_MaxThick.Size = New Size(60, 20)
        Me.GRP_Thickness.Controls.AddRange(New Control() {Me.LBL_PipeThickness, Me.CMB_PipeThickness, Me.OPT_PipeThickness_AllSame,
            Me.OPT_PipeThickness_VaryWithDia, Me.OPT_PipeThickness_VaryUserSpecify, Me.LBL_Dia, Me.TXT_MinDia, Me.TXT_MaxDia,
            Me.CMB_Units, Me.LBL_Thick, Me.TXT_MinThick, Me.TXT_MaxThick})
        Me.GRP_Thickness.Location = New Point(8, 8)
        Me.GRP_Thickness.Size = New Size(390, 178)
        Me.GRP_Thickness.Text = "Pipe Thickness"
        Me.LBL_ClosedStyle.AutoSize = True
        Me.LBL_ClosedStyle.Location = New Point(14, 200)
        Me.LBL_ClosedStyle.Text = "Closed pipe line style:"
        Me.CMB_ClosedStyle.DropDownStyle = ComboBoxStyle.DropDownList
        Me.CMB_ClosedStyle.Location = New Point(168, 197)
        Me.CMB_ClosedStyle.Name = "CMB_ClosedStyle"
        Me.CMB_ClosedStyle.Size = New Size(120, 21)
        Me.OPT_PipeArrow_None.AutoSize = True
        Me.OPT_PipeArrow_None.Location = New Point(12, 22)
        Me.OPT_PipeArrow_None.Name = "OPT_PipeArrow_None"
        Me.OPT_PipeArrow_None.Text = "No flow arrows"
        Me.OPT_PipeArrow_Show.AutoSize = True
        Me.OPT_PipeArrow_Show.Location = New Point(12, 46)
        Me.OPT_PipeArrow_Show.Name = "OPT_PipeArrow_Show"
        Me.OPT_PipeArrow_Show.Text = "Show flow arrows, size:"
        Me.CMB_PipeArrow.DropDownStyle = ComboBoxStyle.DropDownList
        Me.CMB_PipeArrow.Location = New Point(160, 44)
        Me.CMB_PipeArrow.Name = "CMB_PipeArrow"
        Me.CMB_PipeArrow.Size = New Size(80, 21)
        Me.GRP_Arrows.Controls.AddRange(New Control() {Me.OPT_PipeArrow_None, Me.OPT_PipeArrow_Show, Me.CMB_PipeArrow})
        Me.GRP_Arrows.Location = New Point(8, 228)
        Me.GRP_Arrows.Size = New Size(390, 78)
        Me.GRP_Arrows.Text = "Flow Arrows"
        Me.CHK_PipeAdjust.AutoSize = True
        Me.CHK_PipeAdjust.Location = New Point(14, 318)
        Me.CHK_PipeAdjust.Name = "CHK_PipeAdjust"
        Me.CHK_PipeAdjust.Text = "Automatically adjust pipe ends when junctions move"
        Me.Controls.AddRange(New Control() {Me.GRP_Thickness, Me.LBL_ClosedStyle, Me.CMB_ClosedStyle, Me.GRP_Arrows, Me.CHK_PipeAdjust})
        Me.Name = "OptionsWkspPipes_UC"
        Me.Size = New Size(410, 350)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Sub OptionsWkspPipes_UC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CommonControls.SetFonts(Me)
        LoadWorkspacePipeOptions()
    End Sub

    Private Sub LoadWorkspacePipeOptions()
        CMB_PipeThickness.Items.Clear()
        ' Thickness choices are 1 to 10, so an item's index is its thickness minus 1, which the
        ' selection below relies on.
        For i As Integer = 1 To 10
            CMB_PipeThickness.Items.Add(CStr(i))
        Next
        CMB_ClosedStyle.Items.Clear()
        ' Enum.GetNames lists DashStyle names in order of value, and those values run from 0 up.
        ' So an item's index equals its DashStyle value, which lets the stored ClosedPipeStyle be
        ' used directly as SelectedIndex.
        For Each s As String In [Enum].GetNames(GetType(Drawing2D.DashStyle))
            CMB_ClosedStyle.Items.Add(s)
        Next
        CMB_Units.BindStart()
        ' Each unit item carries its position in DiameterUnits as its value.
        For i As Integer = 0 To DiameterUnits.Length - 1
            CMB_Units.RENVEVIAListAdd(DiameterUnits(i), i)
        Next
        CMB_Units.BindEnd()
        CMB_PipeArrow.BindStart()
        ' Nine arrow sizes from 100% to 500% in steps of 50, each item carrying its percentage as
        ' its value.
        For pct As Integer = 100 To 500 Step 50
            CMB_PipeArrow.RENVEVIAListAdd(pct & "%", pct)
        Next
        CMB_PipeArrow.BindEnd()

        With ComponentData.WorkspacePref
            ' The stored thickness is clamped to the list. A value of 0 selects "1" and a value of
            ' 12 selects "10".
            Dim t As Integer = Math.Max(1, Math.Min(10, .PipeLineThickness))
            CMB_PipeThickness.SelectedIndex = t - 1
            ' 1 means vary with diameter and 2 means a user range. Any other value falls back to
            ' all pipes the same.
            Select Case .VaryThickness
                Case 1 : OPT_PipeThickness_VaryWithDia.Checked = True
                Case 2 : OPT_PipeThickness_VaryUserSpecify.Checked = True
                Case Else : OPT_PipeThickness_AllSame.Checked = True
            End Select
            ' IndexOf gives -1 for unit text not in the list. The units box then shows the first
            ' entry, and the range boxes stay empty.
            Dim unitIndex As Integer = Array.IndexOf(DiameterUnits, .DiaThickUnits)
            CMB_Units.SelectedIndex = Math.Max(0, unitIndex)
            ' Row 1 of DiaThickValues holds the min and max diameter, divided by Convert_To_Feet's
            ' factor for the stored unit before display. Row 2 holds the min and max thickness,
            ' shown as stored.
            If .VaryThickness = 2 AndAlso unitIndex >= 0 AndAlso .DiaThickValues IsNot Nothing Then
                Dim toFeet As Single = Convert_To_Feet(.DiaThickUnits)
                TXT_MinDia.Text = CStr(.DiaThickValues(1, 1) / toFeet)
                TXT_MaxDia.Text = CStr(.DiaThickValues(1, 2) / toFeet)
                TXT_MinThick.Text = CStr(.DiaThickValues(2, 1))
                TXT_MaxThick.Text = CStr(.DiaThickValues(2, 2))
            End If
            ' The stored style is clamped to the list, so an out-of-range value selects the first
            ' or last style.
            CMB_ClosedStyle.SelectedIndex = Math.Max(0, Math.Min(CMB_ClosedStyle.Items.Count - 1, CInt(.ClosedPipeStyle)))
            ' An ArrowsOnPipes of 0 means no arrows. The size list still preselects 150% so it has
            ' a value if arrows are switched on. Otherwise the stored value is the percentage to
            ' select.
            If .ArrowsOnPipes = 0 Then
                OPT_PipeArrow_None.Checked = True
                CMB_PipeArrow.RENVEVIAListSetSelectedItem(150, True)
            Else
                OPT_PipeArrow_Show.Checked = True
                CMB_PipeArrow.RENVEVIAListSetSelectedItem(.ArrowsOnPipes, True)
            End If
            CHK_PipeAdjust.Checked = .AutoAdjust
        End With
        ' Runs after all options are set, because the enabled states depend on which radio buttons
        ' are checked.
        SetEnabledStates()
    End Sub

    Private Sub SetEnabledStates()
        Dim userRange As Boolean = OPT_PipeThickness_VaryUserSpecify.Checked
        For Each c As Control In New Control() {LBL_Dia, TXT_MinDia, TXT_MaxDia, CMB_Units, LBL_Thick, TXT_MinThick, TXT_MaxThick}
            c.Enabled = userRange
        Next
        CMB_PipeArrow.Enabled = OPT_PipeArrow_Show.Checked
    End Sub

    ''' <summary>
    ''' Every radio button change, including those made while loading, re-runs SetEnabledStates.
    ''' This keeps the range controls and the arrow size list in step with the options.
    ''' </summary>
    Private Sub Options_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_PipeThickness_AllSame.CheckedChanged,
            OPT_PipeThickness_VaryWithDia.CheckedChanged, OPT_PipeThickness_VaryUserSpecify.CheckedChanged, OPT_PipeArrow_None.CheckedChanged,
            OPT_PipeArrow_Show.CheckedChanged
        SetEnabledStates()
    End Sub

End Class
