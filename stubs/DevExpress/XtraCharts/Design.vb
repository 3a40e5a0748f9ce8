' Stand-in for the design-time tools of DevExpress.XtraCharts the program opens at run time:
' Design.PaletteEditControl (pick a palette from a chart's repository), Designer.ChartDesigner and
' Wizard.ChartWizard (dialogs that show the chart's parts, page by page, in a property grid and
' apply the changes to the chart at once).

Imports System.ComponentModel

Namespace DevExpress.XtraCharts.Design

    ''' <summary>A list of the palettes of a repository, each drawn with its colours.</summary>
    <ToolboxItem(False)>
    Public Class PaletteEditControl
        Inherits UserControl

        Private ReadOnly _list As New ListBox()
        Private _repository As PaletteRepository

        ''' <summary>Raised when the user picks another palette.</summary>
        Public Event OnPaletteChanged As EventHandler

        Public Sub New()
            _list.Dock = DockStyle.Fill
            _list.DrawMode = DrawMode.OwnerDrawFixed
            _list.ItemHeight = 20
            _list.IntegralHeight = False
            AddHandler _list.DrawItem, AddressOf DrawPaletteItem
            AddHandler _list.SelectedIndexChanged, Sub(s, e) RaiseEvent OnPaletteChanged(Me, EventArgs.Empty)
            Controls.Add(_list)
        End Sub

        ''' <summary>The palettes offered.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property PaletteRepository As PaletteRepository
            Get
                Return _repository
            End Get
            Set(value As PaletteRepository)
                _repository = value
                _list.Items.Clear()
                If value Is Nothing Then Return
                For Each p In value.Palettes
                    _list.Items.Add(p)
                Next
            End Set
        End Property

        ''' <summary>The palette chosen (Nothing while none is).</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property SelectedPalette As Palette
            Get
                Return TryCast(_list.SelectedItem, Palette)
            End Get
            Set(value As Palette)
                _list.SelectedItem = value
            End Set
        End Property

        Private Sub DrawPaletteItem(sender As Object, e As DrawItemEventArgs)
            e.DrawBackground()
            If e.Index < 0 Then Return
            Dim p = CType(_list.Items(e.Index), Palette)
            Dim x = e.Bounds.Left + 2
            For Each entry In p.Take(8)
                Using b As New SolidBrush(entry.Color)
                    e.Graphics.FillRectangle(b, x, e.Bounds.Top + 3, 12, e.Bounds.Height - 6)
                End Using
                x += 13
            Next
            TextRenderer.DrawText(e.Graphics, p.Name, e.Font, New Rectangle(x + 4, e.Bounds.Top, e.Bounds.Right - x - 4, e.Bounds.Height), e.ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
            e.DrawFocusRectangle()
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraCharts.Wizard

    ''' <summary>One page of the chart editor: a name and the chart parts it edits.</summary>
    Public Class WizardPage
        Friend Sub New(name As String, parts As Func(Of ChartControl, IEnumerable(Of Object)))
            Me.Name = name
            Me.Parts = parts
        End Sub
        Public ReadOnly Property Name As String
        Friend ReadOnly Property Parts As Func(Of ChartControl, IEnumerable(Of Object))
        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    ''' <summary>A named group of pages.</summary>
    Public Class WizardGroup
        Private ReadOnly _pages As New List(Of WizardPage)
        Friend Sub New(name As String, pages As IEnumerable(Of WizardPage))
            Me.Name = name
            _pages.AddRange(pages)
        End Sub
        Public ReadOnly Property Name As String
        Public ReadOnly Property Pages As WizardPage()
            Get
                Return _pages.ToArray()
            End Get
        End Property
        ''' <summary>Drops a page from the group.</summary>
        Public Sub UnregisterPage(page As WizardPage)
            _pages.Remove(page)
        End Sub
        Public Sub RegisterPage(page As WizardPage)
            If Not _pages.Contains(page) Then _pages.Add(page)
        End Sub
        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    ''' <summary>The chart's parts as the editor shows them, grouped into construction and presentation pages.</summary>
    Friend NotInheritable Class ChartPages
        Private Sub New()
        End Sub

        ''' <summary>Lets a series' view kind be chosen in the property grid.</summary>
        Friend Class SeriesViewKind
            Private ReadOnly _series As Series
            Friend Sub New(s As Series)
                _series = s
            End Sub
            Public ReadOnly Property Series As String
                Get
                    Return _series.Name
                End Get
            End Property
            Public Property ViewType As ViewType
                Get
                    If TypeOf _series.View Is SwiftPlotSeriesView Then Return ViewType.SwiftPlot
                    If TypeOf _series.View Is LineSeriesView Then Return ViewType.Line
                    Return ViewType.Point
                End Get
                Set(value As ViewType)
                    If value <> ViewType Then _series.ChangeView(value)
                End Set
            End Property
            Public Overrides Function ToString() As String
                Return _series.Name
            End Function
        End Class

        ''' <summary>The chart-wide look.</summary>
        Friend Class ChartLook
            Private ReadOnly _chart As ChartControl
            Friend Sub New(c As ChartControl)
                _chart = c
            End Sub
            <TypeConverter(GetType(PaletteNameConverter))>
            Public Property PaletteName As String
                Get
                    Return _chart.PaletteName
                End Get
                Set(value As String)
                    _chart.PaletteName = value
                End Set
            End Property
            Public Property BackColor As Color
                Get
                    Return _chart.BackColor
                End Get
                Set(value As Color)
                    _chart.BackColor = value
                End Set
            End Property
            Public ReadOnly Property BorderOptions As ChartBorderOptions
                Get
                    Return _chart.BorderOptions
                End Get
            End Property
            Public ReadOnly Property Padding As RectangleIndents
                Get
                    Return _chart.Padding
                End Get
            End Property
            Public Overrides Function ToString() As String
                Return "Chart"
            End Function
        End Class

        Friend Class PaletteNameConverter
            Inherits StringConverter
            Public Overrides Function GetStandardValuesSupported(context As ITypeDescriptorContext) As Boolean
                Return True
            End Function
            Public Overrides Function GetStandardValues(context As ITypeDescriptorContext) As StandardValuesCollection
                Return New StandardValuesCollection(New PaletteRepository().PaletteNames)
            End Function
        End Class

        Friend Shared Function Construction() As WizardGroup
            Return New WizardGroup("Construction", {
                New WizardPage("Chart Type", Function(c) c.Series.Cast(Of Series)().Select(Function(s) CObj(New SeriesViewKind(s)))),
                New WizardPage("Appearance", Function(c) {CObj(New ChartLook(c))}),
                New WizardPage("Series", Function(c) c.Series.Cast(Of Object)()),
                New WizardPage("Data", Function(c) c.Series.Cast(Of Series)().SelectMany(Function(s) s.Points.Cast(Of Object)()))})
        End Function

        Friend Shared Function Presentation() As WizardGroup
            Return New WizardGroup("Presentation", {
                New WizardPage("Diagram", Function(c) If(c.Diagram Is Nothing, {}, {CObj(c.Diagram)})),
                New WizardPage("Axes", Function(c) If(TypeOf c.Diagram Is XYDiagram2D, CType(c.Diagram, XYDiagram2D).AllAxes().Cast(Of Object)(), {})),
                New WizardPage("Series Views", Function(c) c.Series.Cast(Of Series)().Select(Function(s) CObj(s.View))),
                New WizardPage("Chart Titles", Function(c) c.Titles.Cast(Of Object)()),
                New WizardPage("Legend", Function(c) {CObj(c.Legend)}),
                New WizardPage("Annotations", Function(c) c.Annotations.Cast(Of Object)())})
        End Function
    End Class

    ''' <summary>A dialog listing the pages on the left, a page's parts in the middle and the selected part's settings on the right.</summary>
    Friend Class ChartEditorForm
        Inherits Form
        Private ReadOnly _chart As ChartControl
        Private ReadOnly _tree As New TreeView() With {.Dock = DockStyle.Left, .Width = 170, .HideSelection = False}
        Private ReadOnly _parts As New ListBox() With {.Dock = DockStyle.Left, .Width = 180, .IntegralHeight = False}
        Private ReadOnly _grid As New PropertyGrid() With {.Dock = DockStyle.Fill}

        Friend Sub New(chart As ChartControl, title As String, groups As IEnumerable(Of WizardGroup))
            _chart = chart
            Text = title
            Size = New Size(760, 520)
            StartPosition = FormStartPosition.CenterParent
            ShowInTaskbar = False
            MinimizeBox = False
            Dim buttons As New FlowLayoutPanel() With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36}
            Dim ok As New Button() With {.Text = "Close", .DialogResult = DialogResult.OK}
            buttons.Controls.Add(ok)
            AcceptButton = ok
            Controls.Add(_grid)
            Controls.Add(_parts)
            Controls.Add(_tree)
            Controls.Add(buttons)
            For Each g In groups
                Dim gn = _tree.Nodes.Add(g.Name)
                For Each p In g.Pages
                    gn.Nodes.Add(New TreeNode(p.Name) With {.Tag = p})
                Next
            Next
            _tree.ExpandAll()
            AddHandler _tree.AfterSelect, AddressOf PageSelected
            AddHandler _parts.SelectedIndexChanged, Sub(s, e) _grid.SelectedObject = _parts.SelectedItem
            AddHandler _grid.PropertyValueChanged, Sub(s, e)
                                                       _chart.MarkChanged()
                                                       _parts.Refresh()
                                                   End Sub
            Dim first = _tree.Nodes.Cast(Of TreeNode)().SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)()).FirstOrDefault()
            If first IsNot Nothing Then _tree.SelectedNode = first
        End Sub

        Private Sub PageSelected(sender As Object, e As TreeViewEventArgs)
            _parts.Items.Clear()
            _grid.SelectedObject = Nothing
            Dim page = TryCast(e.Node.Tag, WizardPage)
            If page Is Nothing Then Return
            For Each part In page.Parts(_chart)
                If part IsNot Nothing Then _parts.Items.Add(part)
            Next
            If _parts.Items.Count > 0 Then _parts.SelectedIndex = 0
        End Sub
    End Class

    ''' <summary>A step-by-step editor of a chart: construction and presentation groups of pages.</summary>
    Public Class ChartWizard
        Private ReadOnly _chart As ChartControl
        Private ReadOnly _groups As New List(Of WizardGroup)

        Public Sub New(chart As Object)
            _chart = CType(chart, ChartControl)
            _groups.Add(ChartPages.Construction())
            _groups.Add(ChartPages.Presentation())
        End Sub

        Public ReadOnly Property Groups As WizardGroup()
            Get
                Return _groups.ToArray()
            End Get
        End Property

        Public Function ShowDialog() As DialogResult
            ' This stub shows a single Close button (the dialog's AcceptButton, returning OK),
            ' unlike the DevExpress Chart Wizard, which steps through its pages with Back, Next,
            ' Finish and Cancel buttons.
            Using f As New ChartEditorForm(_chart, "Chart Wizard", _groups)
                Return f.ShowDialog()
            End Using
        End Function
    End Class

End Namespace

Namespace DevExpress.XtraCharts.Designer

    ''' <summary>An editor of all the parts of a chart.</summary>
    Public Class ChartDesigner
        Private ReadOnly _chart As ChartControl

        Public Sub New(chart As Object)
            _chart = CType(chart, ChartControl)
        End Sub

        Public Property Caption As String = "Chart Designer"

        Public Function ShowDialog() As DialogResult
            Using f As New Wizard.ChartEditorForm(_chart, Caption, {Wizard.ChartPages.Construction(), Wizard.ChartPages.Presentation()})
                Return f.ShowDialog()
            End Using
        End Function
    End Class

End Namespace
