<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SearchWkspcObjects_UC
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SearchWkspcObjects_UC))
        GRD_Search = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        CType(GRD_Search, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' GRD_Search
        ' 
        GRD_Search.AllowBigSelection = False
        GRD_Search.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        GRD_Search.Cols = 4
        GRD_Search.ColumnInfo = "4,1,0,0,0,110,Columns:"
        GRD_Search.Dock = DockStyle.Fill
        GRD_Search.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        GRD_Search.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        GRD_Search.Font = New Font("Microsoft Sans Serif", 8.25F)
        GRD_Search.Location = New Point(0, 0)
        GRD_Search.Name = "GRD_Search"
        GRD_Search.NodeClosedPicture = Nothing
        GRD_Search.NodeOpenPicture = Nothing
        GRD_Search.OutlineCol = -1
        GRD_Search.RowHeightMax = 20
        GRD_Search.RowHeightMin = 20
        GRD_Search.ScrollBars = ScrollBars.Vertical
        GRD_Search.Size = New Size(559, 247)
        GRD_Search.StyleInfo = resources.GetString("GRD_Search.StyleInfo")
        GRD_Search.TabIndex = 66
        GRD_Search.TreeColor = Color.DarkGray
        ' 
        ' SearchUserControl
        ' 
        AutoScaleMode = AutoScaleMode.None
        Controls.Add(GRD_Search)
        Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Name = "SearchUserControl"
        Size = New Size(559, 247)
        CType(GRD_Search, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Public WithEvents GRD_Search As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
End Class
