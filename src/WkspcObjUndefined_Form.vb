''' <summary>
''' Properties panel of the main window. For one selected pipe or junction it lists the data
''' tables built by ObjectData (input, then output) as name/value rows; for annotations it shows
''' a property grid; with nothing to show it shows a hint (lblInfo) and, where the hint names a
''' tool, a button (btnInfo) that opens that tool.
''' </summary>
Friend Class WkspcObjUndefined_Form
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblTitle As Label
    Friend WithEvents grdData As DataGridView
    Friend WithEvents pgAnnotations As PropertyGrid
    Friend WithEvents pnlInfo As Panel
    Friend WithEvents lblInfo As Label
    Friend WithEvents btnInfo As Button

    Friend Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.lblTitle = New Label()
        Me.grdData = New DataGridView()
        Me.pgAnnotations = New PropertyGrid()
        Me.pnlInfo = New Panel()
        Me.lblInfo = New Label()
        Me.btnInfo = New Button()
        CType(Me.grdData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlInfo.SuspendLayout()
        Me.SuspendLayout()
        Me.lblTitle.Dock = DockStyle.Top
        Me.lblTitle.Font = New Font(Me.Font, FontStyle.Bold)
        Me.lblTitle.Height = 22
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.TextAlign = ContentAlignment.MiddleLeft
        Me.grdData.AllowUserToAddRows = False
        Me.grdData.AllowUserToDeleteRows = False
        Me.grdData.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        Me.grdData.BackgroundColor = SystemColors.Window
        Me.grdData.ColumnHeadersVisible = False
        Me.grdData.Dock = DockStyle.Fill
        Me.grdData.Name = "grdData"
        Me.grdData.ReadOnly = True
        Me.grdData.RowHeadersVisible = False
        Me.grdData.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Me.grdData.Visible = False
        Me.pgAnnotations.Dock = DockStyle.Fill
        Me.pgAnnotations.Name = "pgAnnotations"
        Me.pgAnnotations.ToolbarVisible = False
        Me.pgAnnotations.Visible = False
        Me.lblInfo.Dock = DockStyle.Top
        Me.lblInfo.Height = 48
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Padding = New Padding(6)
        Me.lblInfo.Text = "Select an object on the Workspace to see properties here."
        Me.btnInfo.AutoSize = True
        Me.btnInfo.Location = New Point(8, 52)
        Me.btnInfo.Name = "btnInfo"
        Me.btnInfo.TextImageRelation = TextImageRelation.ImageBeforeText
        Me.btnInfo.UseVisualStyleBackColor = True
        Me.btnInfo.Visible = False
        Me.pnlInfo.Controls.Add(Me.btnInfo)
        Me.pnlInfo.Controls.Add(Me.lblInfo)
        Me.pnlInfo.Dock = DockStyle.Fill
        Me.pnlInfo.Name = "pnlInfo"
        Me.ClientSize = New Size(280, 400)
        Me.Controls.Add(Me.grdData)
        Me.Controls.Add(Me.pgAnnotations)
        Me.Controls.Add(Me.pnlInfo)
        Me.Controls.Add(Me.lblTitle)
        Me.FormBorderStyle = FormBorderStyle.None
        Me.Name = "WkspcObjUndefined_Form"
        Me.Text = "Properties"
        CType(Me.grdData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlInfo.ResumeLayout(False)
        Me.pnlInfo.PerformLayout()
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Lists the rows of every table of the object's data set under its name.
    ''' </summary>
    Friend Sub LoadData(ByVal DisplayName As String, ByVal ObjectDataSet As DataSet)
        lblTitle.Text = DisplayName
        grdData.Rows.Clear()
        grdData.Columns.Clear()
        If ObjectDataSet IsNot Nothing Then
            Dim nCols As Integer = 0
            For Each tbl As DataTable In ObjectDataSet.Tables
                nCols = Math.Max(nCols, tbl.Columns.Count)
            Next
            For c As Integer = 0 To nCols - 1
                grdData.Columns.Add("c" & c, "")
            Next
            For Each tbl As DataTable In ObjectDataSet.Tables
                For Each dr As DataRow In tbl.Rows
                    Dim values(nCols - 1) As Object
                    For c As Integer = 0 To tbl.Columns.Count - 1
                        values(c) = dr(c)
                    Next
                    grdData.Rows.Add(values)
                Next
            Next
        End If
        pnlInfo.Visible = False
        pgAnnotations.Visible = False
        grdData.Visible = True
    End Sub

    ''' <summary>
    ''' Shows the properties of the selected annotations, edited together.
    ''' </summary>
    Friend Sub LoadData(ByVal Annotations() As Annotation)
        lblTitle.Text = If(Annotations.Length = 1, "Annotation " & Annotations(0).ID, Annotations.Length & " Annotations")
        pgAnnotations.SelectedObjects = Annotations
        pnlInfo.Visible = False
        grdData.Visible = False
        pgAnnotations.Visible = True
    End Sub

    ''' <summary>
    ''' Clears the object data and shows the hint instead.
    ''' </summary>
    Friend Sub HideData()
        lblTitle.Text = ""
        grdData.Rows.Clear()
        pgAnnotations.SelectedObjects = Nothing
        grdData.Visible = False
        pgAnnotations.Visible = False
        pnlInfo.Visible = True
    End Sub

    ''' <summary>
    ''' Opens the tool the hint names, the same as its toolbar button.
    ''' </summary>
    Private Sub btnInfo_Click(sender As Object, e As EventArgs) Handles btnInfo.Click
        Select Case btnInfo.Text
            Case "Model Data Control"
                FORMMDI.tb_View_ModelDataControl.PerformClick()
            Case "Output Control"
                FORMMDI.tb_View_OutputControl.PerformClick()
            Case "Visual Report Control"
                FORMMDI.tb_View_VisualReportControl.PerformClick()
        End Select
    End Sub

End Class
