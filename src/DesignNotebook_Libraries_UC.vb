' Shows the libraries the model uses in a read-only, single-column tree grouped by database type,
' and ties one checkbox to the notebook's setting for writing those libraries into the model file.
' The constructor has the shared notebook object gather the used libraries, sets up the tree, and
' then fills it in one batched load. Each database type gets a header node. Under it sits either a
' "None" node or one node per library, whose children are that library's list entries. The
' checkbox handler copies its state straight back to the notebook.
Imports DevExpress.XtraTreeList

Public Class DesignNotebook_Libraries_UC

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' This must run before the loop, because NotebookLibraries is read for each database type
        ' below.
        DesignNotebookObj.GatherAllUsedLibrariesInModel()

        ' headerNode stays Nothing, so every database header is appended at root level.
        Dim headerNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        ' The column has to exist before nodes are appended with one-element value arrays.
        InitializeLibraryTree()

        ' This suppresses a repaint per appended node; it must stay paired with the End calls
        ' after the loop.
        TREE_UsedLibraries.BeginUpdate()
        TREE_UsedLibraries.BeginUnboundLoad()

        ' The range is inclusive, from PipeMaterials through enum value 7.
        For dbType As DesignNotebook.DatabaseType = DesignNotebook.DatabaseType.PipeMaterials To CType(7, DesignNotebook.DatabaseType)
            Dim treeDBHeaderText As String = DesignNotebookObj.GetHeaderTextForDBType(dbType, False, Nothing)
            Dim dbHeaderNode As Nodes.TreeListNode = TREE_UsedLibraries.AppendNode(New Object() {LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, treeDBHeaderText, "", "", "", "", "", "")}, headerNode)

            If DesignNotebookObj.NotebookLibraries(dbType).Keys.Count = 0 Then
                TREE_UsedLibraries.AppendNode(New Object() {LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "None", "", "", "", "", "", "")}, dbHeaderNode)
            Else
                ' The outer integer key is not shown. Libraries from all inner dictionaries are
                ' flattened under one header, so a name found under two keys yields two nodes.
                For Each dbTypePair As KeyValuePair(Of Integer, Dictionary(Of String, List(Of String))) In DesignNotebookObj.NotebookLibraries(dbType)
                    For Each libPair As KeyValuePair(Of String, List(Of String)) In dbTypePair.Value

                        Dim libraryName As String = libPair.Key
                        Dim isaNode As Nodes.TreeListNode = TREE_UsedLibraries.AppendNode(New Object() {LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, libraryName, "", "", "", "", "", "")}, dbHeaderNode)

                        For i As Integer = 0 To libPair.Value.Count - 1
                            ' Entries go through GetLangString as lookup keys, just like header
                            ' and library names.
                            TREE_UsedLibraries.AppendNode(New Object() {LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, libPair.Value(i), "", "", "", "", "", "")}, isaNode)
                        Next

                    Next
                Next
            End If
        Next

        TREE_UsedLibraries.EndUnboundLoad()
        TREE_UsedLibraries.EndUpdate()

        ' Setting Checked can raise CheckedChanged, which only writes the same value back.
        CHK_SaveLibraries.Checked = DesignNotebookObj.WriteDesignNotebookLibrariesToModelFile

    End Sub

    Private Sub InitializeLibraryTree()

        TREE_UsedLibraries.BeginInit()

        Dim TreeColumn As DevExpress.XtraTreeList.Columns.TreeListColumn
        TreeColumn = TREE_UsedLibraries.Columns.AddVisible("Used Libraries")

        ' With AutoWidth off, this stretches the single column to fill the tree's width.
        TREE_UsedLibraries.AutoFillColumn = TreeColumn
        TREE_UsedLibraries.OptionsSelection.UseIndicatorForSelection = False
        TREE_UsedLibraries.OptionsSelection.EnableAppearanceFocusedRow = False
        TREE_UsedLibraries.OptionsView.ShowIndicator = False
        TREE_UsedLibraries.OptionsView.AutoWidth = False

        TREE_UsedLibraries.OptionsMenu.EnableColumnMenu = False

        TREE_UsedLibraries.OptionsView.ShowHorzLines = False
        TREE_UsedLibraries.OptionsView.ShowVertLines = False

        ' Only one column exists, so this locks it against sorting, editing, moving and filtering.
        For Each Column As DevExpress.XtraTreeList.Columns.TreeListColumn In TREE_UsedLibraries.Columns
            Column.OptionsColumn.AllowSort = False
            Column.OptionsColumn.AllowEdit = False
            Column.OptionsColumn.AllowMove = False
            Column.OptionsColumn.AllowMoveToCustomizationForm = False
            Column.OptionsFilter.AllowFilter = False
        Next

        TREE_UsedLibraries.EndInit()

    End Sub

    Private Sub CHK_SaveLibraries_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CHK_SaveLibraries.CheckedChanged

        DesignNotebookObj.WriteDesignNotebookLibrariesToModelFile = CHK_SaveLibraries.Checked

    End Sub

End Class
