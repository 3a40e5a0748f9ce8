''' <summary>
''' Embeds a new annotation manager form, borderless and filling this control, for the layer row
''' held in the given tree node's Tag.
''' </summary>
Public Class WorkspaceLayers_Annotations_UC
    Friend Function SettingsLoad(ByVal LayerNode As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Dim oAnnotationMgr_Form As New AnnotationMgr_Form()
        ' DirectCast throws if Tag holds something other than a LayerRow.
        oAnnotationMgr_Form.CurrentLayerRow = DirectCast(LayerNode.Tag, Workspace_Layers_DS.LayerRow)
        oAnnotationMgr_Form.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        ' A Form must stop being top-level before Controls.Add accepts it as a child.
        oAnnotationMgr_Form.TopLevel = False
        oAnnotationMgr_Form.Dock = DockStyle.Fill

        Me.Controls.Add(oAnnotationMgr_Form)
        oAnnotationMgr_Form.Show()
    End Function
End Class
