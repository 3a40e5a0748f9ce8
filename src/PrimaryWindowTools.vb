' Provides helpers for the primary windows. One turns on the file, zoom, find and bookmark menu
' and toolbar items when it is passed False. The other maps a window number to the shared form
' instance that shows that window.
Partial Module PrimaryWindowTools
    Private SysPropertiesMoved As Boolean = False

    ''' <summary>
    ''' EnableAction is never assigned, so ByRef has no effect on the caller. Passing True leaves
    ''' every item as it was, and nothing is ever disabled here.
    ''' </summary>
    Friend Sub EnableMenuToolbarItemsForRenumber(ByRef EnableAction As Boolean)
        If EnableAction = False Then
            FORMMenus.tb_File.Enabled = True
            FORMMenus.tb_File_save.Enabled = True
            FORMMenus.tb_File_saveas.Enabled = True
            FORMMenus.tb_File_exit.Enabled = True

            FORMMenus.tb_View_Zoom.Enabled = True
            FORMMenus.tb_View_Zoom25.Enabled = True
            FORMMenus.tb_View_Zoom50.Enabled = True
            FORMMenus.tb_View_Zoom75.Enabled = True
            FORMMenus.tb_View_ZoomCustom.Enabled = True
            FORMMenus.tb_View_ZoomIn.Enabled = True
            FORMMenus.tb_View_ZoomOut.Enabled = True
            FORMMenus.tb_View_ZoomNormal.Enabled = True
            FORMMenus.tb_View_Find.Enabled = True
            FORMMenus.tb_View_Last.Enabled = True
            FORMMenus.tb_View_Bookmark.Enabled = True
            FORMMenus.TB_VIEW_BOOKMARK_DELETE.Enabled = True
            FORMMenus.TB_VIEW_BOOKMARK_DELETEALL.Enabled = True
            FORMMenus.TB_VIEW_BOOKMARK_NEXT.Enabled = True
            FORMMenus.TB_VIEW_BOOKMARK_PREVIOUS.Enabled = True
            FORMMenus.TB_VIEW_BOOKMARK_SET.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' A value that matches no case leaves AForm unchanged, so it keeps whatever the caller passed
    ''' in, possibly Nothing.
    ''' </summary>
    Friend Sub GetPrimaryForm(ByVal PrimaryWindow As Integer, ByRef AForm As Form)
        Select Case PrimaryWindow
            Case WindowNameEnum.Workspace
                AForm = FORMWorkspace
            Case WindowNameEnum.Input
                AForm = FORMInput
            Case WindowNameEnum.Output
                AForm = FORMOutput
            ' PlotTab resolves to the tabbed graph form.
            Case WindowNameEnum.PlotTab
                AForm = FormGraphTabber
            Case WindowNameEnum.Visual
                AForm = FORMVisual
        End Select
    End Sub

End Module
