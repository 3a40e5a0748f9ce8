''' <summary>
''' Scaling page of the shape file import: shows the extent and the shortest and longest segment
''' of one file, and sets how many workspace grid points stand for how many file length units.
''' OK scales the pipe lengths of the file's EGISWrapper and closes the form holding it.
''' </summary>
Friend Class GISFileScalingUserControl
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents LBL_Extent As Label
    Friend WithEvents LBL_GridPoints As Label
    Friend WithEvents TXT_GridPoints As TextBox
    Friend WithEvents LBL_ScalePoints As Label
    Friend WithEvents TXT_ScalePoints As TextBox
    Friend WithEvents CMB_Units As UnitComboBox
    Friend WithEvents BTN_OK As Button
    Friend WithEvents BTN_Cancel As Button

    ''' <summary>
    ''' PrepareDisplayData sets this field, and OK returns without doing anything while it is
    ''' Nothing. PrepareDisplayData must therefore run before the user can press OK.
    ''' </summary>
    Private Wrapper As EGISWrapper

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.LBL_Extent = New Label()
        Me.LBL_GridPoints = New Label()
        Me.TXT_GridPoints = New TextBox()
        Me.LBL_ScalePoints = New Label()
        Me.TXT_ScalePoints = New TextBox()
        Me.CMB_Units = New UnitComboBox()
        Me.BTN_OK = New Button()
        Me.BTN_Cancel = New Button()
        Me.SuspendLayout()
        Me.LBL_Extent.Location = New Point(8, 8)
        Me.LBL_Extent.Name = "LBL_Extent"
        Me.LBL_Extent.Size = New Size(410, 110)
        Me.LBL_GridPoints.AutoSize = True
        Me.LBL_GridPoints.Location = New Point(8, 130)
        Me.LBL_GridPoints.Name = "LBL_GridPoints"
        Me.LBL_GridPoints.Text = "Workspace grid points:"
        Me.TXT_GridPoints.Location = New Point(160, 127)
        Me.TXT_GridPoints.Name = "TXT_GridPoints"
        Me.TXT_GridPoints.Size = New Size(80, 20)
        Me.TXT_GridPoints.TabIndex = 0
        Me.LBL_ScalePoints.AutoSize = True
        Me.LBL_ScalePoints.Location = New Point(8, 158)
        Me.LBL_ScalePoints.Name = "LBL_ScalePoints"
        Me.LBL_ScalePoints.Text = "Equal to file length:"
        Me.TXT_ScalePoints.Location = New Point(160, 155)
        Me.TXT_ScalePoints.Name = "TXT_ScalePoints"
        Me.TXT_ScalePoints.Size = New Size(80, 20)
        Me.TXT_ScalePoints.TabIndex = 1
        Me.CMB_Units.DropDownStyle = ComboBoxStyle.DropDownList
        Me.CMB_Units.Location = New Point(246, 155)
        Me.CMB_Units.Name = "CMB_Units"
        Me.CMB_Units.Size = New Size(90, 21)
        Me.CMB_Units.TabIndex = 2
        Me.BTN_OK.Location = New Point(262, 196)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.Size = New Size(75, 26)
        Me.BTN_OK.TabIndex = 3
        Me.BTN_OK.Text = "OK"
        Me.BTN_OK.UseVisualStyleBackColor = True
        Me.BTN_Cancel.Location = New Point(343, 196)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.Size = New Size(75, 26)
        Me.BTN_Cancel.TabIndex = 4
        Me.BTN_Cancel.Text = "Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = True
        Me.Controls.AddRange(New Control() {Me.LBL_Extent, Me.LBL_GridPoints, Me.TXT_GridPoints, Me.LBL_ScalePoints, Me.TXT_ScalePoints,
                                            Me.CMB_Units, Me.BTN_OK, Me.BTN_Cancel})
        Me.Name = "GISFileScalingUserControl"
        Me.Size = New Size(427, 231)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Shows the file's extent and its current scale.
    ''' </summary>
    Friend Sub PrepareDisplayData(ByVal EGISData As EGISWrapper)
        Wrapper = EGISData
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine("File: " & IO.Path.GetFileName(EGISData.FilePath))
        sb.AppendLine("Points: " & EGISData.GetTotalNumberOfPoints)
        sb.AppendLine("X from " & FormatNumber(EGISData.SmallestX, 2) & " to " & FormatNumber(EGISData.BiggestX, 2))
        sb.AppendLine("Y from " & FormatNumber(EGISData.SmallestY, 2) & " to " & FormatNumber(EGISData.BiggestY, 2))
        sb.AppendLine("Segment length from " & FormatNumber(EGISData.SmallestL, 2) & " to " & FormatNumber(EGISData.BiggestL, 2))
        LBL_Extent.Text = sb.ToString
        ' The boxes start from the values stored on the wrapper, so a file scaled before reopens
        ' with the scale it was given then.
        TXT_GridPoints.Text = CStr(EGISData.UserGridPoints)
        TXT_ScalePoints.Text = CStr(EGISData.UserScalePoints)
        LoadUnitsInCombo(CMB_Units, 0)
        ' The saved unit is restored only when one was stored; otherwise the combo keeps the
        ' selection that LoadUnitsInCombo left.
        If Not String.IsNullOrEmpty(EGISData.SelectedUnits) Then CMB_Units.RENVEVIAListSetSelectedItem(EGISData.SelectedUnits, True)
    End Sub

    Private Sub BTN_OK_Click(sender As Object, e As EventArgs) Handles BTN_OK.Click
        If Wrapper Is Nothing Then Exit Sub
        Dim grid, scale As Double
        ' OrElse stops at the first failure, and any empty, non-numeric, zero or negative entry
        ' shows the warning and leaves the wrapper untouched. For example, grid "10" with scale
        ' "0" warns, while "10" and "5" pass.
        If Not Double.TryParse(TXT_GridPoints.Text, grid) OrElse grid <= 0 OrElse Not Double.TryParse(TXT_ScalePoints.Text, scale) OrElse scale <= 0 Then
            ShowMessage("Both values must be positive numbers.", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' Lengths are scaled before the unit is stored, so a rejected entry never reaches either
        ' step.
        Wrapper.ScalePipeLengths(grid, scale)
        Wrapper.SelectedUnits = CMB_Units.RENVEVIAListSelectedNameText
        CloseHost()
    End Sub

    ''' <summary>
    ''' Cancel closes the host without touching the wrapper's lengths or unit.
    ''' </summary>
    Private Sub BTN_Cancel_Click(sender As Object, e As EventArgs) Handles BTN_Cancel.Click
        CloseHost()
    End Sub

    Private Sub CloseHost()
        ' FindForm returns Nothing while the control sits on no form, and then nothing is closed.
        Dim host As Form = Me.FindForm()
        If host IsNot Nothing Then host.Close()
    End Sub

End Class
