' A user control that picks how common-size groups are formed for optimization: all pipes the
' same, each separate, or custom groups. On load it fills an icon list and checks the radio button
' matching the stored setting. Checking a button writes the choice to OptimizationData, rebuilds
' links, and enables group editing only for custom groups. Creating or editing a group opens the
' group manager, and links are rebuilt only when that dialog returns OK.
Option Explicit On

Imports System.Math


Friend Class SizingComSizeGroup_UC

    ''' <summary>
    ''' The member order lines up with the order images are added in Load, so each member's position
    ''' matches an icon position.
    ''' </summary>
    Private Enum linkEnum
        linkPipes
        linkBasis
        linkNone
        linkRegular
        linkDependent
        LinkErr
    End Enum

    Private LinkingIcons As New ImageList()


    Private Sub BTN_CreateCSG_Click(sender As Object, e As EventArgs) Handles BTN_CreateCSG.Click

        Dim DlgGroupMgr As New GroupMgr_Form
        ' Stops before opening the group manager when the two index values sum to zero, for
        ' example 0 and 0.
        If MaxPipeIndex + MaxJctIndex = 0 Then
            Call ShowMessage("There are no pipes or junctions for a group.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            Exit Sub
        End If
        ' The create handler passes True and the edit handler passes False. DialogResult is read
        ' once this call returns.
        Call DlgGroupMgr.SetUpGroupManagerForm(True, Group_Cls.grouptypeEnum.grouptypeCommonSize)
        If DlgGroupMgr.DialogResult <> DialogResult.OK Then Exit Sub
        ' Links are rebuilt only after OK, so a cancelled dialog leaves the current links
        ' untouched.
        Call ResetLinksFromCustomSizeGroups(False, -1, -1, -1, False)
    End Sub


    Private Sub BTN_EditCSG_Click(sender As Object, e As EventArgs) Handles BTN_EditCSG.Click

        Dim DlgGroupMgr As New GroupMgr_Form
        Call DlgGroupMgr.SetUpGroupManagerForm(False, Group_Cls.grouptypeEnum.grouptypeCommonSize)
        If DlgGroupMgr.DialogResult <> DialogResult.OK Then Exit Sub
        Call ResetLinksFromCustomSizeGroups(False, -1, -1, -1, False)

    End Sub

    Private Sub LoadCommonSizeGroupTree_DEAD()

    End Sub

    Private Sub SizingComSizeGroupUC_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        With LinkingIcons
            ' Prevents the icons from being added a second time if Load runs again.
            If .Images.Count = 0 Then
                .Images.Add(My.Resources.COSTDB_Pipe)
                .Images.Add(My.Resources.COSTDB_LinkBasis)
                .Images.Add(My.Resources.COSTDB_LinkError)
                .Images.Add(My.Resources.COSTDB_LinkedPipe)
                .Images.Add(My.Resources.COSTDB_DependentDesign)
                .Images.Add(My.Resources.COSTDB_LinkError)
            End If
        End With

        ' Setting Checked raises the matching CheckedChanged handler, which stores the same type
        ' again, resets links and sets the button and tree state. If the stored type matches no
        ' case, no option is checked.
        Select Case OptimizationData.CommonSizeGroupType

            Case comsizegroupEnum.comsizegroupAllSame
                OPT_AllSameCSG.Checked = True
            Case comsizegroupEnum.comsizegroupSeparate
                OPT_SeparateCSG.Checked = True
            Case comsizegroupEnum.comsizegroupCustomGroups
                OPT_CustomCSG.Checked = True

        End Select

    End Sub


    ' ***************************************************************************************
    '   OPTIONS
    ' ***************************************************************************************
    Private Sub OPT_AllSameCSG_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_AllSameCSG.CheckedChanged

        ' Unchecking a button also raises this event, so only the newly selected option continues.
        If Not OPT_AllSameCSG.Checked Then Exit Sub
        OptimizationData.CommonSizeGroupType = comsizegroupEnum.comsizegroupAllSame
        ResetLinksFromCustomSizeGroups(False, -1, -1, -1, False)
        BTN_CreateCSG.Enabled = False
        BTN_EditCSG.Enabled = False
        TVW_Links.Enabled = False

    End Sub


    Private Sub OPT_SeparateCSG_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_SeparateCSG.CheckedChanged
        If Not OPT_SeparateCSG.Checked Then Exit Sub
        OptimizationData.CommonSizeGroupType = comsizegroupEnum.comsizegroupSeparate
        ResetLinksFromCustomSizeGroups(False, -1, -1, -1, False)
        BTN_CreateCSG.Enabled = False
        BTN_EditCSG.Enabled = False
        TVW_Links.Enabled = False

    End Sub

    Private Sub OPT_CustomCSG_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_CustomCSG.CheckedChanged
        If Not OPT_CustomCSG.Checked Then Exit Sub
        OptimizationData.CommonSizeGroupType = comsizegroupEnum.comsizegroupCustomGroups
        ResetLinksFromCustomSizeGroups(False, -1, -1, -1, False)
        ' Group creation, editing and the link tree are available only in custom mode.
        BTN_CreateCSG.Enabled = True
        BTN_EditCSG.Enabled = True
        TVW_Links.Enabled = True

    End Sub

End Class
