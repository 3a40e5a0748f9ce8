''' <summary>
''' A dialog for picking a mixture, either from the LST_Mixtures list or from a second list,
''' LST_LoadMixures, of mixtures found in a file. ShowLoadFromFile puts this same instance into file
''' mode: it sets mvarFormUsageType, changes the heading, hides LST_Mixtures and lays
''' LST_LoadMixures over the same area with nothing selected. The caller then shows the form and
''' reads DialogResult. OK insists on a selection only when the mode is formusageSameAs; Cancel
''' always closes. Fonts are applied when the form loads.
''' </summary>
Friend Class CopyDataMixture_Form
    Inherits System.Windows.Forms.Form

    Private Enum formusageEnum
        formusageSameAs = 1
        formusageLoadFromFile = 2
    End Enum

    ''' <summary>
    ''' Holds the current mode as a formusageEnum value; it stays zero, matching neither value,
    ''' until a Show method sets it, and BTN_OK_Click reads it.
    ''' </summary>
    Private mvarFormUsageType As Short

#Region "Code Pasted into the property builders from MDI form:"

    Private Sub LoadMixturesIntoCombo_KEEP(ByRef LocalParentForm As System.Windows.Forms.Form)

    End Sub


    Public Sub ShowSameAs_KEEP(ByRef LocalParentForm As System.Windows.Forms.Form)
    End Sub
#End Region


    ''' <summary>
    ''' Changes only this instance and does not show it, so the caller must call this before
    ''' ShowDialog. Copying LST_Mixtures' bounds makes the file list sit exactly where the hidden
    ''' list was.
    ''' </summary>
    Public Sub ShowLoadFromFile(ByRef LocalParentForm As System.Windows.Forms.Form)

        Dim LocalForm As CopyDataMixture_Form

        LocalForm = Me
        LocalForm.mvarFormUsageType = formusageEnum.formusageLoadFromFile

        LocalForm.LBL_Heading.Text = "Mixtures in the File:"
        LocalForm.LST_Mixtures.Visible = False

        With LocalForm.LST_LoadMixures
            .Visible = True
            .Left = LocalForm.LST_Mixtures.Left
            .Top = LocalForm.LST_Mixtures.Top
            .Height = LocalForm.LST_Mixtures.Height
            .Width = LocalForm.LST_Mixtures.Width
            ' Clear item selection.
            .SelectedIndex = -1
        End With

    End Sub

    ''' <summary>
    ''' Overload for owners that are user controls rather than forms; its steps match the Form
    ''' overload, so a change to one should be made to both.
    ''' </summary>
    Public Sub ShowLoadFromFile(ByRef LocalParentForm As System.Windows.Forms.UserControl)

        Dim LocalForm As CopyDataMixture_Form

        LocalForm = Me
        LocalForm.mvarFormUsageType = formusageEnum.formusageLoadFromFile

        LocalForm.LBL_Heading.Text = "Mixtures in the File:"
        LocalForm.LST_Mixtures.Visible = False

        With LocalForm.LST_LoadMixures
            .Visible = True
            .Left = LocalForm.LST_Mixtures.Left
            .Top = LocalForm.LST_Mixtures.Top
            .Height = LocalForm.LST_Mixtures.Height
            .Width = LocalForm.LST_Mixtures.Width
            ' Clear item selection.
            .SelectedIndex = -1
        End With

    End Sub

    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
        If mvarFormUsageType = formusageEnum.formusageSameAs Then
            ' SelectedIndex is -1 when no row is chosen; leaving before DialogResult is set keeps
            ' the modal dialog open so the user can pick.
            If LST_Mixtures.SelectedIndex < 0 Then
                Common_Mod.ShowMessage("You have not chosen a mixture yet.", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing, CType(0, System.Windows.Forms.MessageBoxOptions))
                Exit Sub
            End If

        End If

        ' Setting DialogResult on a form shown with ShowDialog closes it and hands this value back
        ' to the caller.
        DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    Private Sub SameAsOtherMixture_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CommonControls.SetFonts(Me)
    End Sub
End Class
