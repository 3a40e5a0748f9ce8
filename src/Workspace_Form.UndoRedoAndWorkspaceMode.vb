' Holds the form's edit and drawing state: undo and redo flags, a flag for saving the last view,
' background picture state and the current workspace mode. Setting the undo flag clears redo,
' aborts the diagram transaction unless the edit is EditGO, and refreshes the edit menus. Setting
' the workspace mode first clears the toolbox checks, the junction check and the hold-state flag,
' then sets only what the new mode needs.
Option Strict Off
Option Explicit On

Partial Class Workspace_Form
    Inherits System.Windows.Forms.Form

#Region "Shapes"
#End Region

#Region "General"
#End Region

#Region "Printing"
#End Region

#Region "Background pictures"
    Friend Property BackgroundPicture As New AFTView_BackgroundImage
#End Region

    Friend Property SaveLastViewFlag() As Boolean
        Get
            Return mSaveLastViewFlag
        End Get
        Set(ByVal value As Boolean)
            mSaveLastViewFlag = value
        End Set
    End Property

    Friend Property UndoFlag() As GlobalDeclarations.editEnum
        Get
            Return mUndoFlag
        End Get
        Set(ByVal value As GlobalDeclarations.editEnum)
            mUndoFlag = value
            ' Redo is cleared on every assignment, including EditGO.
            RedoFlag = False
            Select Case value
                Case GlobalDeclarations.editEnum.EditGO
                Case Else
                    ' Any value other than EditGO aborts the open diagram transaction; EditGO
                    ' leaves it open.
                    DiagramWS.AbortTransaction()
            End Select
            ' Runs last so the menus reflect both the new undo value and the cleared redo flag.
            UpdateEditMenus()
        End Set
    End Property

    Friend Property RedoFlag As Boolean

    Friend Property BackgroundPictureExists As Boolean

    Friend Property WorkspaceMode() As GlobalDeclarations.workspaceModeEnum
        Get
            Return mvarWorkspaceMode
        End Get
        Set(ByVal Value As GlobalDeclarations.workspaceModeEnum)
            mvarWorkspaceMode = Value
            ToolboxAnnotation.Checked = False
            ToolboxGraphAnnotation.Checked = False
            ToolboxPipe.Checked = False
            ' Reset before the Select, so modes that don't set it, such as single pipe, end with
            ' it False.
            HoldWorkspaceState = False
            clearJctCheck()
            Select Case Value
                Case GlobalDeclarations.workspaceModeEnum.workspaceModeAnnotate
                    ToolboxAnnotation.Checked = True
                Case GlobalDeclarations.workspaceModeEnum.workspaceModeGraphAnnotate
                    ToolboxGraphAnnotation.Checked = True
                Case GlobalDeclarations.workspaceModeEnum.workspaceModeDrawSinglePipe
                    ToolboxPipe.Checked = True
                Case GlobalDeclarations.workspaceModeEnum.workspaceModeDrawMultiplePipe
                    ToolboxPipe.Checked = True
                    ' The only difference from single-pipe mode is that this sets
                    ' HoldWorkspaceState.
                    HoldWorkspaceState = True
                Case GlobalDeclarations.workspaceModeEnum.workspaceModeDrawMultipleJunctions
                    ' Junction mode checks the junction tool chosen by currentMultiJct rather than
                    ' one of the three toolbox buttons cleared above.
                    setJctCheck(currentMultiJct)
                    HoldWorkspaceState = True
                ' None and RenumberWizard leave every tool unchecked and HoldWorkspaceState False.
                Case GlobalDeclarations.workspaceModeEnum.workspaceModeNone
                Case GlobalDeclarations.workspaceModeEnum.workspaceModeRenumberWizard
            End Select

        End Set
    End Property

End Class
