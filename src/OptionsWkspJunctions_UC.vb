''' <summary>
''' Fills the junction options panel from WorkspacePref when it loads, after the fonts are set. It
''' sets the icon style option, the icon size list, one of eight label-location options and the
''' closed-junction outline checkbox. Picking a size resizes the preview image to that percentage of
''' 32 pixels and centres it on the list.
''' </summary>
Friend Class OptionsWkspJunctions_UC

    Private Sub LoadWorkspceJunctionOptions()

        IMG_IconSize.Image = FORMWorkspace.IMG_Toolbox(2).Image
        IMG_JctLab.Image = FORMWorkspace.IMG_Toolbox(2).Image

        ' Items are added between BindStart and BindEnd; each value is the plain percentage that
        ' the size handler divides by 100.
        With CMB_IconSize
            .BindStart()
            .RENVEVIAListAdd("200%", 200)
            .RENVEVIAListAdd("150%", 150)
            .RENVEVIAListAdd("100%", 100)
            .RENVEVIAListAdd("75%", 75)
            .RENVEVIAListAdd("50%", 50)
            .RENVEVIAListAdd("25%", 25)
            .BindEnd()
        End With

        With WorkspacePref
            Select Case .JctIconStyle
                Case ComponentData.JctIconStyleEnum.jcticonstyleClassic
                    OPT_ClassicIcons.Checked = True
                Case ComponentData.JctIconStyleEnum.jcticonstyleTransparent
                    OPT_TransparentIcons.Checked = True
                ' Any style other than the two known ones falls back to classic.
                Case Else
                    OPT_ClassicIcons.Checked = True
            End Select

            ' Selects the list item whose value equals the stored JunctionIconSize.
            CMB_IconSize.RENVEVIAListSetSelectedItem(.JunctionIconSize, True)
            ' Values 0 to 7 go clockwise from the top; any other value checks no location option
            ' here.
            Select Case .JctLabelLoc

                Case 0 : OPT_JctLabLoc_Top.Checked = True
                Case 1 : OPT_JctLabLoc_TopRight.Checked = True
                Case 2 : OPT_JctLabLoc_Right.Checked = True
                Case 3 : OPT_JctLabLoc_BottomRight.Checked = True
                Case 4 : OPT_JctLabLoc_Bottom.Checked = True
                Case 5 : OPT_JctLabLoc_BottomLeft.Checked = True
                Case 6 : OPT_JctLabLoc_Left.Checked = True
                Case 7 : OPT_JctLabLoc_TopLeft.Checked = True
            End Select

            If .ShowClosedJctBorder = CBool(True) Then
                CHK_ClosedJctOutline.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                CHK_ClosedJctOutline.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        End With

    End Sub

    Private Sub OptionsWkspJunctions_Load(
         ByVal sender As Object,
         ByVal e As System.EventArgs) _
                 Handles MyBase.Load

        CommonControls.SetFonts(Me)
        LoadWorkspceJunctionOptions()

    End Sub

    Private Sub CMB_IconSize_SelectedIndexChanged(
         ByVal sender As Object,
         ByVal e As System.EventArgs) _
                 Handles _
            CMB_IconSize.SelectedIndexChanged

        Try
            With IMG_IconSize
                ' For example, 150 gives 150 / 100 * 32 = 48 pixels for both width and height.
                .Width = CMB_IconSize.RENVEVIAListSelectedValue / 100.0 * 32.0
                .Height = CMB_IconSize.RENVEVIAListSelectedValue / 100.0 * 32.0
                ' Centres the preview on the list's vertical middle: the list's top plus half its
                ' height, minus half the preview's height.
                .Top = CMB_IconSize.Top + CMB_IconSize.Height / 2 - .Height / 2
            End With

        Catch ex As Exception
            Return
        End Try

    End Sub

    Private Sub OPT_JctLabLoc_TopRight_CheckedChanged(
         ByVal sender As Object,
         ByVal e As System.EventArgs) _
                 Handles _
            OPT_JctLabLoc_TopRight.CheckedChanged
    End Sub

End Class
