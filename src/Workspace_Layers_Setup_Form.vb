''' <summary>
''' Tool window with the settings of the workspace layer chosen in the layer list. A standard
''' layer shows its pipe and junction settings and its annotations on two tabs; colour map,
''' scenario comparison and design alert layers show their own settings page.
''' </summary>
Friend Class Workspace_Layers_Setup_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Settings page that ShowControl brings to the front.
    ''' </summary>
    Friend Enum CurrentControlEnum
        PipesJunctions = 0
        Annotations = 1
        ColorMap = 2
        ScenarioComparison = 3
        DesignAlert = 4
    End Enum

    Friend WithEvents TAB_Settings As TabControl
    Friend WithEvents TAB_PipesJunctions As TabPage
    Friend WithEvents TAB_Annotations As TabPage
    Friend WithEvents PNL_Single As Panel

    Private PipeJunctionSettings As Workspace_Layers_PipeJunction_UC
    Private AnnotationSettings As WorkspaceLayers_Annotations_UC
    ''' <summary>
    ''' Only ShowControl and ShowSingle set this field; clicking a tab does not. It is read when a
    ''' standard layer loads, so that layer reopens on Annotations only if Annotations was the last
    ''' page set this way.
    ''' </summary>
    Private mCurrentControl As CurrentControlEnum = CurrentControlEnum.PipesJunctions

    Friend Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.TAB_Settings = New TabControl()
        Me.TAB_PipesJunctions = New TabPage()
        Me.TAB_Annotations = New TabPage()
        Me.PNL_Single = New Panel()
        Me.TAB_Settings.SuspendLayout()
        Me.SuspendLayout()
        Me.TAB_PipesJunctions.Name = "TAB_PipesJunctions"
        Me.TAB_PipesJunctions.Text = "Pipes and Junctions"
        Me.TAB_Annotations.Name = "TAB_Annotations"
        Me.TAB_Annotations.Text = "Annotations"
        Me.TAB_Settings.Controls.Add(Me.TAB_PipesJunctions)
        Me.TAB_Settings.Controls.Add(Me.TAB_Annotations)
        Me.TAB_Settings.Dock = DockStyle.Fill
        Me.TAB_Settings.Name = "TAB_Settings"
        Me.PNL_Single.Dock = DockStyle.Fill
        Me.PNL_Single.Name = "PNL_Single"
        Me.PNL_Single.Visible = False
        Me.ClientSize = New Size(420, 640)
        Me.Controls.Add(Me.TAB_Settings)
        Me.Controls.Add(Me.PNL_Single)
        Me.Name = "Workspace_Layers_Setup_Form"
        Me.Text = "Layer Settings"
        Me.TAB_Settings.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Shows the settings of the layer in the node's Tag (a LayerRow).
    ''' </summary>
    Friend Sub SettingsLoad(ByVal LayerNode As DevExpress.XtraTreeList.Nodes.TreeListNode)
        ' A node whose Tag is not a LayerRow fails here. A node with no Tag gives Nothing, and the
        ' next line then throws.
        Dim row As Workspace_Layers_DS.LayerRow = DirectCast(LayerNode.Tag, Workspace_Layers_DS.LayerRow)
        Me.Text = "Layer Settings - " & row.LayerName
        ' Runs for every category, so the single page of the previous layer is removed and
        ' disposed even when the tabs are shown next.
        ClearPage(PNL_Single)
        Select Case CType(row.LayerCategory, LayerCategoryEnum)
            Case LayerCategoryEnum.ColorResultsAnimations
                ShowSingle(New WorkspaceLayers_ColorMap_Form(row.LayerID), CurrentControlEnum.ColorMap)
            Case LayerCategoryEnum.ScenarioComparison
                ShowSingle(New WorkspaceLayers_ScenarioComparison_UC(row.LayerID), CurrentControlEnum.ScenarioComparison)
            Case LayerCategoryEnum.DesignAlert
                ShowSingle(New WorkspaceLayers_DesignAlert_UC(row.LayerID), CurrentControlEnum.DesignAlert)
            Case Else
                PNL_Single.Visible = False
                TAB_Settings.Visible = True
                ClearPage(TAB_PipesJunctions)
                ClearPage(TAB_Annotations)
                ' Each load builds fresh user controls. ClearPage has already disposed the
                ' previous ones, so no old page stays docked under the new one.
                PipeJunctionSettings = New Workspace_Layers_PipeJunction_UC With {.Dock = DockStyle.Fill}
                TAB_PipesJunctions.Controls.Add(PipeJunctionSettings)
                PipeJunctionSettings.SettingsLoad(LayerNode)
                AnnotationSettings = New WorkspaceLayers_Annotations_UC With {.Dock = DockStyle.Fill}
                TAB_Annotations.Controls.Add(AnnotationSettings)
                AnnotationSettings.SettingsLoad(LayerNode)
                ' For example, Annotations then another standard layer keeps Annotations. ColorMap
                ' then a standard layer gives ColorMap, which is not Annotations, so the Pipes and
                ' Junctions tab is shown.
                ShowControl(If(mCurrentControl = CurrentControlEnum.Annotations, CurrentControlEnum.Annotations, CurrentControlEnum.PipesJunctions))
        End Select
    End Sub

    ''' <summary>
    ''' The panel and the tab control both fill the form. Their Visible flags alone decide which one
    ''' shows.
    ''' </summary>
    Private Sub ShowSingle(ByVal page As Control, ByVal which As CurrentControlEnum)
        TAB_Settings.Visible = False
        page.Dock = DockStyle.Fill
        PNL_Single.Controls.Add(page)
        PNL_Single.Visible = True
        mCurrentControl = which
    End Sub

    Private Shared Sub ClearPage(ByVal host As Control)
        ' Always takes index 0, because each removal shifts the rest down. A control is removed
        ' before it is disposed.
        Do While host.Controls.Count > 0
            Dim c As Control = host.Controls(0)
            host.Controls.RemoveAt(0)
            c.Dispose()
        Loop
    End Sub

    ''' <summary>
    ''' Brings the given page of a standard layer to the front.
    ''' </summary>
    Friend Sub ShowControl(ByVal which As CurrentControlEnum)
        ' Only the two tab pages are handled. ColorMap, ScenarioComparison and DesignAlert change
        ' neither the tab nor the field.
        Select Case which
            Case CurrentControlEnum.Annotations
                TAB_Settings.SelectedTab = TAB_Annotations
                mCurrentControl = which
            Case CurrentControlEnum.PipesJunctions
                TAB_Settings.SelectedTab = TAB_PipesJunctions
                mCurrentControl = which
        End Select
    End Sub

End Class
