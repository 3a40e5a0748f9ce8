' Lets the user pick, recolor and rotate the icon for one junction type, add or delete custom
' images, and reset to saved or application defaults. The caller sets IconJctType, IconIdx,
' IconColor and IconRotation, and every handler shares them: a handler changes one or more of them
' and calls LoadIcons. LoadIcons rebuilds the ts_Icons strip, reselects the current index through
' SetChecked and resizes the form through SetHeight. On the close button, the chosen values are
' written into ToolboxData under tsButton's Tag, and the workspace images are refreshed.
Imports DevExpress.XtraEditors

Friend Class CustomizeIcon_Form

	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Icon indices (1 to 99) for which GetJunctionIcon returned an image. Once filled, LoadIcons
    ''' only re-renders these. It is cleared after a custom image is added or deleted, so the next
    ''' LoadIcons runs the full scan again.
    ''' </summary>
    Dim keys As New List(Of String)
    ''' <summary>
    ''' Stays False until the Load handler has finished, so color changes during setup don't rebuild
    ''' the icons early.
    ''' </summary>
    Dim mLoadOK As Boolean = False
    Friend Property IconJctType As Integer
    Friend Property IconIdx As String
    Friend Property IconColor As Color

    Private Sub BTN_AppDefaults_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)

    End Sub

    Private Sub IconForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    Private Sub IconForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

    End Sub

    Private Sub IconForm_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        lblJunctionHeader.Text = "Customize Icon (" & JunctionTypeText(IconJctType) & ")"
        ts_Custom.Renderer = New TSRenderer()
        SetFonts(Me)
        tbColorPick.Checked = False
        SetHeight()
        tb_AppDefaults.Text = AFTAppName & " Default"
        ' Both conditions are evaluated because And does not short-circuit. The color swatches are
        ' shown only when the Tag is "ShowColors" and the workspace icon style is set. Otherwise
        ' all color toolbars and panels are hidden and the rotate and custom-image buttons are
        ' shown.
        If Me.Tag = "ShowColors" And CBool(WorkspacePref.JctIconStyle) Then
            Dim tsi As ToolStripItem
            For Each tsi In ts_Colors.Items
                tsi.Visible = True
            Next
        Else
            Dim tsi As ToolStripItem
            For Each tsi In ts_Colors.Items
                tsi.Visible = False
            Next
            tb_Rotate.Visible = True
            tbCustomIcon.Visible = True
            tbCustomIconDelete.Visible = True
            pnlTop.Visible = False
            ts_Colors.Visible = False
            pnlColors.Visible = False
        End If
        mLoadOK = True
        pnlColorsCustom.Visible = False
        ' Runs again after pnlColorsCustom is hidden, so the form height no longer counts that
        ' panel.
        SetHeight()
    End Sub

    Sub SetHeight()
        Dim Height As Integer
        Dim v As Integer
        ' Rows are the ceiling of the icon count divided by 7. For example, 16 icons give 16\7 = 2
        ' with remainder 2, so 3 rows.
        Dim r As Integer = ts_Icons.Items.Count \ 7
        If ts_Icons.Items.Count Mod 7 > 0 Then r += 1
        If r > 3 Then
            r = 3
            v = r * 42
            v += 4
            If Not pnlIcons.Height = v Then pnlIcons.Height = v
        Else
            If Not pnlIcons.Height = ts_Icons.Height Then pnlIcons.Height = ts_Icons.Height
        End If
        ' Whatever the branch above did, the panel ends at r*42+4 pixels. Three rows give 130; an
        ' empty strip gives 4.
        v = r * 42
        v += 4
        If Not pnlIcons.Height = v Then pnlIcons.Height = v
        Dim ctl As Control
        ' Only the form's direct child controls are summed, and only those that are visible.
        ' tbColor adds 20 pixels less than its height.
        For Each ctl In Me.Controls
            If ctl.Visible Then
                If ctl Is tbColor Then
                    Height = Height + ctl.Height - 20
                Else
                    Height = Height + ctl.Height
                End If
            End If
        Next
        Me.ClientSize = New Size(Me.ClientSize.Width, Height)
    End Sub


    Public Property IconRotation As RotateFlipType = RotateFlipType.RotateNoneFlipNone


    Friend Sub LoadIcons()
        Dim k As Integer = 0
        Dim retval As String = ""
        ' The returned count and retval are not used below.
        Dim count As Integer = GetAppNumber(retval)
        ts_Icons.Items.Clear()
        ' With no junction type, the strip stays empty and neither SetChecked nor SetHeight runs.
        If IconJctType = 0 Then Exit Sub
        ' First pass: probes indices 1 to 99 and skips any index whose image is Nothing or whose
        ' call throws. Text holds the button's position in the strip; Tag holds the icon index.
        If keys.Count = 0 Then
            For i As Integer = 1 To 99
                Try
                    Dim tsi As New ToolStripButton
                    tsi.Image = GetJunctionIcon(IconJctType, i, IconRotation, Me.IconColor, True)
                    tsi.Tag = i
                    tsi.ToolTipText = i
                    tsi.DisplayStyle = ToolStripItemDisplayStyle.Image
                    tsi.Padding = New Padding(2)
                    If Not tsi.Image Is Nothing Then
                        tsi.Text = k
                        ts_Icons.Items.Add(tsi)
                        keys.Add(i)
                        k += 1
                    End If
                Catch ex As Exception

                End Try
            Next
        Else
            ' Later passes use the cached indices with the current rotation and color. An index
            ' that now yields no image is left out of the strip but stays in keys.
            For x As Integer = 0 To keys.Count - 1
                Try
                    Dim tsi As New ToolStripButton
                    tsi.Image = GetJunctionIcon(IconJctType, keys.Item(x), IconRotation, Me.IconColor, True)
                    tsi.Tag = keys.Item(x)
                    tsi.ToolTipText = keys.Item(x)
                    tsi.DisplayStyle = ToolStripItemDisplayStyle.Image
                    tsi.ImageTransparentColor = Color.FromArgb(255, 174, 201)
                    tsi.Padding = New Padding(2)
                    If Not tsi.Image Is Nothing Then
                        tsi.Text = k
                        ts_Icons.Items.Add(tsi)
                        k += 1
                    End If
                Catch ex As Exception

                End Try
            Next
        End If
        ' Reselects IconIdx among the new buttons, since clearing the strip dropped the previous
        ' checked state.
        SetChecked()
        SetHeight()
    End Sub

    Private Sub TSIconClick(sender As Object, e As ToolStripItemClickedEventArgs) Handles ts_Icons.ItemClicked
        SetChecked(e.ClickedItem)
    End Sub

    ''' <summary>
    ''' Checks only the clicked button and takes its Tag as IconIdx. Delete is enabled only if a
    ''' custom file exists, named from the type, the index and "0". For example, type 3 with index
    ''' 12 gives "3120.png".
    ''' </summary>
    Sub SetChecked(tsb As ToolStripButton)
        For Each ts As ToolStripButton In ts_Icons.Items
            ts.Checked = False
        Next
        tsb.Checked = True
        IconIdx = tsb.Tag.ToString
        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\Custom Junction Images\" & IconJctType & IconIdx & "0.png") Then
            tbCustomIconDelete.Enabled = True
        Else
            tbCustomIconDelete.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' If no button's Tag matches IconIdx, the first button is checked but IconIdx is left
    ''' unchanged. With an empty strip, Items(0) throws.
    ''' </summary>
    Sub SetChecked()
        Dim f As Boolean
        Dim k As Integer = 0
        For Each ts As ToolStripButton In ts_Icons.Items
            ts.Checked = False
            If IconIdx = ts.Tag.ToString Then
                ts.Checked = True
                f = True
                If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\Custom Junction Images\" & IconJctType & IconIdx & "0.png") Then
                    tbCustomIconDelete.Enabled = True
                Else
                    tbCustomIconDelete.Enabled = False
                End If
            End If
            k += 1
        Next
        If Not f Then
            CType(ts_Icons.Items(0), ToolStripButton).Checked = True
            tbCustomIconDelete.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' IconColor always takes the picker color; the icons are rebuilt only once loading is done.
    ''' Exceptions are swallowed.
    ''' </summary>
    Private Sub AftColorPicker1_ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbColor.ColorChanged
        Try
            IconColor = tbColor.Color
            If mLoadOK Then LoadIcons()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Each swatch applies its own BackColor as the color. LoadIcons is called here directly,
    ''' whatever mLoadOK is.
    ''' </summary>
    Private Sub tbc1_Click(sender As Object, e As EventArgs) Handles tbc1.Click
        tbColor.Color = CType(sender, ToolStripButton).BackColor
        LoadIcons()
    End Sub

    Private Sub tbc2_Click(sender As Object, e As EventArgs) Handles tbc2.Click
        tbColor.Color = CType(sender, ToolStripButton).BackColor
        LoadIcons()
    End Sub

    Private Sub tbc3_Click(sender As Object, e As EventArgs) Handles tbc3.Click
        tbColor.Color = CType(sender, ToolStripButton).BackColor
        LoadIcons()
    End Sub

    Private Sub tbc4_Click(sender As Object, e As EventArgs) Handles tbc4.Click
        tbColor.Color = CType(sender, ToolStripButton).BackColor
        LoadIcons()
    End Sub

    Private Sub tbc5_Click(sender As Object, e As EventArgs) Handles tbc5.Click
        tbColor.Color = CType(sender, ToolStripButton).BackColor
        LoadIcons()
    End Sub

    Private Sub tbc6_Click(sender As Object, e As EventArgs) Handles tbc6.Click
        tbColor.Color = CType(sender, ToolStripButton).BackColor
        LoadIcons()
    End Sub

    Private Sub tbc7_Click(sender As Object, e As EventArgs) Handles tbc7.Click
        tbColor.Color = CType(sender, ToolStripButton).BackColor
        LoadIcons()
    End Sub

    Private Sub tbc8_Click(sender As Object, e As EventArgs) Handles tbc8.Click
        tbColor.Color = CType(sender, ToolStripButton).BackColor
        LoadIcons()
    End Sub

    ''' <summary>
    ''' Restores the user's saved default icon, color and rotation for this junction type.
    ''' </summary>
    Private Sub ToolStripButton46_Click(sender As Object, e As EventArgs)
        IconIdx = ToolboxData(IconJctType).UserDefaultIcon
        IconColor = ToolboxData(IconJctType).UserDefaultColor
        IconRotation = ToolboxData(IconJctType).UserDefaultRotation
        LoadIcons()
    End Sub

    ''' <summary>
    ''' Restores the revert defaults; the color changes only when the form's Tag is "ShowColors".
    ''' </summary>
    Private Sub ToolStripButton45_Click(sender As Object, e As EventArgs)
        IconIdx = ToolboxData(IconJctType).RevertDefaultIcon
        If Me.Tag = "ShowColors" Then
            IconColor = ToolboxData(IconJctType).RevertDefaultColor
        End If
        IconRotation = ToolboxData(IconJctType).RevertDefaultRotation
        LoadIcons()
    End Sub

    Private Sub ToolStripButton44_Click(sender As Object, e As EventArgs)
        IconIdx = ToolboxData(IconJctType).RENVEVIADefaultIcon
        If Me.Tag = "ShowColors" Then
            IconColor = ToolboxData(IconJctType).RENVEVIADefaultColor
        End If
        IconRotation = ToolboxData(IconJctType).RENVEVIADefaultRotation
        LoadIcons()
    End Sub

    Private Sub tbColorPick_Click(sender As Object, e As EventArgs) Handles tbColorPick.Click
        ' Toggles the custom color panel, then resizes the form so it fits.
        tbColorPick.Checked = Not tbColorPick.Checked
        If tbColorPick.Checked Then
            pnlColorsCustom.Visible = True
        Else
            pnlColorsCustom.Visible = False
        End If
        SetHeight()
    End Sub
    ''' <summary>
    ''' The toolbox button being customized. Its Tag, not IconJctType, is the key used when saving
    ''' to ToolboxData.
    ''' </summary>
    Friend Property tsButton As ToolStripButton
    ''' <summary>
    ''' Commits on mouse press. DialogResult is set to OK first, then the choices are saved and the
    ''' toolbox button image is redrawn. Both refresh calls run only when a tsButton was supplied.
    ''' </summary>
    Private Sub btnClose_MouseDown(sender As Object, e As MouseEventArgs) Handles btnClose.MouseDown
        DialogResult = DialogResult.OK

        If Not tsButton Is Nothing Then
            ToolboxData(tsButton.Tag).UserDefaultRotation = Me.IconRotation
            ToolboxData(tsButton.Tag).UserDefaultIcon = IconIdx
            ToolboxData(tsButton.Tag).UserDefaultColor = IconColor
            tsButton.Image = GetJunctionIcon(IconJctType, IconIdx, IconRotation, IconColor, 0)

            FORMWorkspace.UpdateWorkspaceJunctionIcons() 'Update open state_forms
            UpdateJctImages()              'Update Workspace Toolbox
        End If
        Close()

    End Sub

    Private Sub ToolStripLabel1_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub tb_Rotate_Click(sender As Object, e As EventArgs) Handles tb_Rotate.Click
        ' Passes the current rotation to GetNextRotation to get the next one, then redraws every
        ' icon with it.
        IconRotation = JunctionImages.GetNextRotation(0, 0, IconRotation)
        LoadIcons()
    End Sub
    ''' <summary>
    ''' True while the file dialog is open, so the LostFocus handler doesn't send Escape when the
    ''' dialog takes focus.
    ''' </summary>
    Dim DontClose As Boolean
    Private Sub tbCustomIcon_Click(sender As Object, e As EventArgs) Handles tbCustomIcon.Click
        DontClose = True
        Dim imgFilename As String = ""
        Dim Title As String = "Load Picture"
        Dim Filter As String = "Pictures (*.bmp;*.emf;*.gif;*.jpg;*.png;*.rle;*.wmf)|*.bmp;" &
                           "*.emf;*.gif;*.jpg;*.png;*.rle;*.wmf|" &
                           "Bitmap (*.bmp)|*.bmp|" &
                           "Enhanced Metafile(*.emf)|*.emf|" &
                           "GIF (*.gif)|*.gif|" &
                           "JPEG (*.jpg)|*.jpg|" &
                           "Run-length encoded (*.rle)|*.rle|" &
                           "Metafile (*.wmf)|*.wmf|" &
                           "All (*.*)|*.*"
        Dim DefaultExt As String = "*.*" 'Initially clear the filter box
        Dim IconPath As String = imgFilename
        If DisplayOpenFileDialog(Title, Filter, DefaultExt, IconPath, Me, Nothing) = DialogResult.OK Then
            ' The path is read from FORMMDI.CMDialogOpen rather than IconPath.
            JunctionImages.AddCustomImage(FORMMDI.CMDialogOpen.FileName, IconJctType)
        End If
        ' Runs whether or not a file was chosen, forcing a full rescan that picks up any new
        ' custom image.
        keys.Clear()
        LoadIcons()
        DontClose = False
    End Sub

    Private Sub CustomizeIcon_Form_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
        Dim frm As CustomizeIcon_Form = CType(sender, CustomizeIcon_Form)
        If DontClose Then Exit Sub
        ' Escape is sent only when this form is not top-level, and only when no file dialog is in
        ' progress.
        If Me.GetTopLevel Then
            Exit Sub
        End If
        System.Windows.Forms.SendKeys.Send("{ESC}")
    End Sub

    Private Sub tbCustomIconDelete_Click(sender As Object, e As EventArgs) Handles tbCustomIconDelete.Click
        ' Deletes the custom image named the same way as the file SetChecked tests, without the
        ' ".png". Clearing keys lets the rescan drop that index.
        JunctionImages.DeleteCustomImage(IconJctType & IconIdx & "0")
        keys.Clear()
        LoadIcons()
    End Sub

    Private Sub tb_UserDefaults_Click(sender As Object, e As EventArgs) Handles tb_UserDefaults.Click
        IconIdx = ToolboxData(IconJctType).RevertDefaultIcon
        If Me.Tag = "ShowColors" Then
            IconColor = ToolboxData(IconJctType).RevertDefaultColor
        End If
        ' Comparing to Nothing tests for the default (empty) Color. In that case, the application
        ' default color is used.
        If IconColor = Nothing Then
            IconColor = ToolboxData(IconJctType).RENVEVIADefaultColor
        End If
        IconRotation = ToolboxData(IconJctType).RevertDefaultRotation
        LoadIcons()
    End Sub

    Private Sub tb_AppDefaults_Click(sender As Object, e As EventArgs) Handles tb_AppDefaults.Click
        ' Applies the application defaults; the color changes only when the form's Tag is
        ' "ShowColors".
        IconIdx = ToolboxData(IconJctType).RENVEVIADefaultIcon
        If Me.Tag = "ShowColors" Then
            IconColor = ToolboxData(IconJctType).RENVEVIADefaultColor
        End If
        IconRotation = ToolboxData(IconJctType).RENVEVIADefaultRotation
        LoadIcons()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Cancel closes the form only when it is shown modally; otherwise the click has no effect.
        If Me.Modal Then
            Me.Close()
        End If
    End Sub
End Class
