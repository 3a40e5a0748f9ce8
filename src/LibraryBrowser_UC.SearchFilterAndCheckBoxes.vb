' Drives the library browser tree (TVW_LibrariesConnected). It handles expanding and collapsing
' branches, a case-insensitive text search, toggling the filter flyout, mapping a node's tag to a
' database field type, and drawing the check-box state images. Search first expands every
' top-level branch and then collapses each branch whose subtree has no node text containing the
' search word. The tree is hidden while this happens. The state images are added in a fixed order,
' so a node's state image index picks the image at that position in the list.
Imports System.Windows.Forms.VisualStyles

Partial Public Class LibraryBrowser_UC
    Inherits System.Windows.Forms.UserControl

#Region " Helper Functions "

    ''' <summary>
    ''' Collapses every descendant and then Parent itself. Each child is collapsed, and each
    ''' grandchild is passed back in, so one call closes the whole subtree. The function declares no
    ''' return type and assigns none, so it returns Nothing, which callers ignore.
    ''' </summary>
    Private Function CollapseAllNodes(ByVal Parent As TreeNode)

        For Each Node As TreeNode In Parent.Nodes
            Node.Collapse()
            For Each SubNode As TreeNode In Node.Nodes
                CollapseAllNodes(SubNode)
            Next
        Next
        Parent.Collapse()
    End Function

    Private Function ShowAllNodes(ByVal Parent As TreeNode)
        For Each Node As TreeNode In Parent.Nodes
            For Each SubNode As TreeNode In Node.Nodes
                ShowAllNodes(SubNode)
            Next
        Next
    End Function

    ''' <summary>
    ''' Searches depth first and checks the children before the node itself. It returns True as soon
    ''' as any node in the subtree, including RootNode, has text that contains Word once lowercased.
    ''' Only the node text is lowercased, so Word must already be lowercase. For example, "steel"
    ''' matches a node named "Carbon Steel".
    ''' </summary>
    Private Function BranchContains(ByVal Word As String, ByVal RootNode As TreeNode)

        For Each SubNode As TreeNode In RootNode.Nodes
            If BranchContains(Word, SubNode) Then
                Return True
            End If
        Next
        If RootNode.Text.ToLower.Contains(Word) Then
            Return True
        End If

        Return False
    End Function
    Private Sub BTN_ExpandAll_Click(sender As Object, e As EventArgs) Handles BTN_ExpandAll.Click
        For Each Node As TreeNode In TVW_LibrariesConnected.Nodes
            ExpandAllNodes(Node)
        Next
    End Sub

    Private Sub BTN_ContractAll_Click(sender As Object, e As EventArgs) Handles BTN_ContractAll.Click
        For Each Node As TreeNode In TVW_LibrariesConnected.Nodes
            CollapseAllNodes(Node)
        Next
    End Sub

    ''' <summary>
    ''' Toggles the flyout: if the popup is open it is hidden, otherwise it is shown.
    ''' </summary>
    Private Sub BTN_Filter_Click(sender As Object, e As EventArgs) Handles BTN_Filter.Click

        If FlyoutPanel1.IsPopupOpen Then
            FlyoutPanel1.HideBeakForm()
        Else
            FlyoutPanel1.ShowBeakForm()
        End If

    End Sub

    ''' <summary>
    ''' Maps a node's tag to the database field type that holds its content. If no branch matches,
    ''' nothing is assigned and the enum's default value is returned.
    ''' </summary>
    Private Function GetDBFieldTypeFromNodeData(NodeTag As NodeData) As DatabaseObject.dbFieldTypes
        If NodeTag.ContentType = ContentType.Other Then
            ' For "Other" nodes the key is the text before the first "|". For example, "[FLUID
            ' LIST]|x" gives "[FLUID LIST]". A string without "|" is used whole.
            Select Case NodeTag.DataString.Split("|")(0)
                Case "Components"
                    Return DatabaseObject.dbFieldTypes.dbFieldComponent
                Case "[PIPE MATERIAL LIST]"
                    Return DatabaseObject.dbFieldTypes.dbFieldMaterial
                Case "[OUTPUT PREFERENCES]"
                    Return DatabaseObject.dbFieldTypes.dbFieldOutputControl
                Case "[WORKSPACE PREFERENCES]"
                    Return DatabaseObject.dbFieldTypes.dbFieldWorkspacePref
                Case "[TOOLBOX PREFERENCES]"
                    Return DatabaseObject.dbFieldTypes.dbFieldToolboxPref
                Case "[PRINTPAGECONFIG]"
                    Return DatabaseObject.dbFieldTypes.dbFieldPrintPageConfig
                Case "[PARAMETER PREFERENCES]"
                    Return DatabaseObject.dbFieldTypes.dbFieldParameterPref
                Case "[UNIT PREFERENCES]"
                    Return DatabaseObject.dbFieldTypes.dbFieldUnitPref
                Case "[MODEL DATA PREFERENCES]"
                    Return DatabaseObject.dbFieldTypes.dbFieldModelDataPref
                Case "[VISUAL PREFERENCES]"
                    Return DatabaseObject.dbFieldTypes.dbFieldVisualPref
                Case "[COMPONENT COST DATA]"
                    Return DatabaseObject.dbFieldTypes.dbFieldComponentCost
                Case "[PIPE COST DATA]"
                    Return DatabaseObject.dbFieldTypes.dbFieldPipeMaterialCost
                Case "[ADDITIONAL LOSS COST DATA]"
                    Return DatabaseObject.dbFieldTypes.dbFieldAddLossCost
                Case "[COST SCALE TABLES]"
                    Return DatabaseObject.dbFieldTypes.dbFieldScaleTables
                Case "[ENERGY COST DATA]"
                    Return DatabaseObject.dbFieldTypes.dbFieldEnergyCosts
                Case "[INSULATION DATA]"
                    Return DatabaseObject.dbFieldTypes.dbFieldInsulation
                Case "[GRAPH PREFERENCES]"
                    Return DatabaseObject.dbFieldTypes.dbFieldGraphDefaults
                Case "[ADDITIONAL LOSSES]"
                    Return DatabaseObject.dbFieldTypes.dbFieldCustomFittingLoss
                Case "[FITTING FAVORITES]"
                    Return DatabaseObject.dbFieldTypes.dbFieldFittingFavorites
                Case "[FLUID LIST]"
                    Return DatabaseObject.dbFieldTypes.dbFieldFluids
            End Select

        Else

            ' Every other content type maps directly, using the same table as
            ' GetDBFieldTypeFromContentType.
            Select Case NodeTag.ContentType
                Case ContentType.Fitting
                    GetDBFieldTypeFromNodeData = DatabaseObject.dbFieldTypes.dbFieldCustomFittingLoss
                Case ContentType.Fluid
                    GetDBFieldTypeFromNodeData = DatabaseObject.dbFieldTypes.dbFieldFluids
                Case ContentType.Junction
                    GetDBFieldTypeFromNodeData = DatabaseObject.dbFieldTypes.dbFieldComponent
                Case ContentType.Solid
                    GetDBFieldTypeFromNodeData = DatabaseObject.dbFieldTypes.dbFieldSolids
                Case ContentType.Insulation
                    GetDBFieldTypeFromNodeData = DatabaseObject.dbFieldTypes.dbFieldInsulation
                Case ContentType.PipeMaterial
                    GetDBFieldTypeFromNodeData = DatabaseObject.dbFieldTypes.dbFieldMaterial

            End Select

        End If

    End Function

    ''' <summary>
    ''' No return type is declared, so the result is an Object holding the enum value. Any content
    ''' type not listed returns Nothing.
    ''' </summary>
    Private Function GetDBFieldTypeFromContentType(ContentType As ContentType)
        Select Case ContentType

            Case ContentType.Fitting
                GetDBFieldTypeFromContentType = DatabaseObject.dbFieldTypes.dbFieldCustomFittingLoss
            Case ContentType.Fluid
                GetDBFieldTypeFromContentType = DatabaseObject.dbFieldTypes.dbFieldFluids
            Case ContentType.Junction
                GetDBFieldTypeFromContentType = DatabaseObject.dbFieldTypes.dbFieldComponent
            Case ContentType.Solid
                GetDBFieldTypeFromContentType = DatabaseObject.dbFieldTypes.dbFieldSolids
            Case ContentType.Insulation
                GetDBFieldTypeFromContentType = DatabaseObject.dbFieldTypes.dbFieldInsulation
            Case ContentType.PipeMaterial
                GetDBFieldTypeFromContentType = DatabaseObject.dbFieldTypes.dbFieldMaterial
        End Select


    End Function


    Private Sub BTN_Search_Click(sender As Object, e As EventArgs) Handles BTN_Search.Click

        ' The tree is hidden while many nodes expand and collapse, and shown again once the final
        ' state is set.
        Cursor = Cursors.WaitCursor
        Me.TVW_LibrariesConnected.Visible = False

        ' An empty search resets the view: everything is collapsed, then only the roots are
        ' reopened, so one level is visible.
        If String.IsNullOrEmpty(TXT_Search.Text) Then
            For Each Node As TreeNode In TVW_LibrariesConnected.Nodes
                CollapseAllNodes(Node)
            Next
            For Each Node As TreeNode In TVW_LibrariesConnected.Nodes
                Node.Expand()
            Next

        Else
            ' Each root is fully expanded and collapsed again only if nothing below it matches.
            ' Non-matching sub-branches inside a matching root stay expanded.
            For Each Node As TreeNode In TVW_LibrariesConnected.Nodes
                ExpandAllNodes(Node)
                If Not BranchContains(TXT_Search.Text.ToLower, Node) Then
                    Node.Collapse()
                End If
            Next

        End If
        Me.TVW_LibrariesConnected.Visible = True
        Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Builds five 16x16 state images and installs them as a new StateImageList, which replaces any
    ''' earlier list. Index 0 is checked, 1 is unchecked, 2 is mixed, 3 is checked-disabled, and 4
    ''' is a dotted grey line.
    ''' </summary>
    Private Sub AddCheckboxTypesToTreeView()

        Dim CheckStates As Bitmap() = New Bitmap(4) {}
        Dim CheckGraphics As System.Drawing.Graphics() = New System.Drawing.Graphics(4) {}

        For indexCount As Integer = 0 To 4

            CheckStates(indexCount) = New Bitmap(16, 16)
            CheckGraphics(indexCount) = System.Drawing.Graphics.FromImage(CheckStates(indexCount))

        Next

        CheckBoxRenderer.DrawCheckBox(CheckGraphics(0), New Point(0, 0), CheckBoxState.CheckedNormal)
        CheckBoxRenderer.DrawCheckBox(CheckGraphics(1), New Point(0, 0), CheckBoxState.UncheckedNormal)
        CheckBoxRenderer.DrawCheckBox(CheckGraphics(2), New Point(0, 0), CheckBoxState.MixedNormal)
        CheckBoxRenderer.DrawCheckBox(CheckGraphics(3), New Point(0, 0), CheckBoxState.CheckedDisabled)

        Dim CustomCheck As Pen = New Pen(Color.FromArgb(109, 109, 109))
        ' A 1,1 dash pattern alternates one pen width on and one off, giving a dotted line.
        CustomCheck.DashPattern = New Single() {1.0F, 1.0F}
        CustomCheck.DashCap = System.Drawing.Drawing2D.DashCap.Flat

        ' The line runs across the full width at the vertical middle (y = 8) of image 4.
        CheckGraphics(4).DrawLine(CustomCheck, New Point(0, 8), New Point(16, 8))

        ' Only the pen and the Graphics objects are disposed. The bitmaps must live on because the
        ' ImageList holds them.
        CustomCheck.Dispose()
        For Each CheckGraphic As System.Drawing.Graphics In CheckGraphics
            CheckGraphic.Dispose()
        Next

        TVW_LibrariesConnected.StateImageList = New ImageList()

        TVW_LibrariesConnected.StateImageList.Images.Add(CheckStates(0))
        TVW_LibrariesConnected.StateImageList.Images.Add(CheckStates(1))
        TVW_LibrariesConnected.StateImageList.Images.Add(CheckStates(2))
        TVW_LibrariesConnected.StateImageList.Images.Add(CheckStates(3))
        TVW_LibrariesConnected.StateImageList.Images.Add(CheckStates(4))

    End Sub

    ''' <summary>
    ''' Returns the Boolean unchanged; with no declared return type, the result is an Object.
    ''' </summary>
    Private Function StateIsTrue(State As Boolean)
        If State Then
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' Returns the negation of State.
    ''' </summary>
    Private Function StateIsFalse(State As Boolean)
        If Not (State) Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Sets the checked flag and applies the same index to the image, the selected image and the
    ''' state image. That index is the position of the matching image in the StateImageList.
    ''' </summary>
    Private Sub SetNodeCheckBoxType(Node As TreeNode, State As Boolean, CheckBoxType As TreeViewCheckBoxType)
        Node.Checked = State
        Node.SelectedImageIndex = CheckBoxType
        Node.ImageIndex = CheckBoxType
        Node.StateImageIndex = CheckBoxType
    End Sub

    ''' <summary>
    ''' Contains here is case-sensitive, so only uppercase phrases match. For example, "Local User
    ''' Library" does not match, but "LOCAL USER LIBRARY" does.
    ''' </summary>
    Private Function LibraryIsAlwaysConnected(Description As String) As Boolean

        If Description.Contains("INTERNAL LIBRARY") Or Description.Contains("INTERNAL DATABASE") Then
            Return True
        End If
        If Description.Contains("LOCAL USER LIBRARY") Or Description.Contains("LOCAL USER DATABASE") Then
            Return True
        End If

        Return False

    End Function

#End Region

End Class
