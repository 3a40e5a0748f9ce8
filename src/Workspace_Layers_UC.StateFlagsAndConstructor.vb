' Holds the control's Boolean state flags and folder list, all starting false or empty, plus
' construction through the designer layout and disposal of designer components.
Imports System.ComponentModel
Imports AFT
Imports DevExpress.XtraTreeList.Nodes
Partial Public Class Workspace_Layers_UC
    Inherits DevExpress.XtraEditors.XtraUserControl

    'Required by the Windows Form Designer

    Private LayerVisibleClickedFlag As Boolean = False
    Private LayerEditableClickedFlag As Boolean = False
    Private PresetLinkClickedFlag As Boolean = False
    Private LoadFlag As Boolean = False
    Private ResizeFlag As Boolean = False
    ''' <summary>
    ''' Friend, so other code in the assembly can fill it; starts empty.
    ''' </summary>
    Friend FolderCollection As New List(Of LayersFolder)
    Private PresetLoadInProgress As Boolean = False
    Friend NodesLoading As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally so base disposal happens even if releasing components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
