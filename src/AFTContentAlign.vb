''' <summary>
''' Shows a grid of toggle buttons, one for each alignment choice, and reports which one is
''' selected. Each button's Tag holds the numeric text of a ContentAlignment value. Setting
''' AFTAlignSelectStyle or ShowText rebuilds the tool strip and its buttons through Initialize.
''' Every layout pass runs resizeTB, which sizes the buttons into mRows by mCols cells. Clicking a
''' button unchecks the others, checks that button and raises ValueChanged. Value reads the checked
''' button's Tag, and the To… helpers turn that number into other alignment forms.
''' </summary>
Public Class AFTContentAlign
    Inherits Panel
    ''' <summary>
    ''' ButtonClick is the only place that raises this event, passing this control. Assigning Value
    ''' from code checks a button without raising it.
    ''' </summary>
    Public Event ValueChanged(ByVal o As AFTContentAlign)
    ''' <summary>
    ''' Picks the button set and grid shape that Initialize builds, for example 3x3 for
    ''' ContentAlignment, 2x2 for Corners and 1x1 for One.
    ''' </summary>
    Public Enum AFTAlignSelectEnum
        HorizontalAlignment
        VerticalAlignment
        ContentAlignment
        ContentAlignmentNoCenter
        Corners
        TopOrBottom
        LeftOrRight
        One
    End Enum

    Private mAFTAlignSelectStyle As AFTAlignSelectEnum = AFTAlignSelectEnum.ContentAlignment
    ''' <summary>
    ''' Every assignment rebuilds all buttons, so the current selection is lost and Value reads -1
    ''' until something is checked again.
    ''' </summary>
    <System.ComponentModel.Category("__AFTAlignSelect")> Property AFTAlignSelectStyle() As AFTAlignSelectEnum
        Get
            Return mAFTAlignSelectStyle
        End Get
        Set(ByVal value As AFTAlignSelectEnum)
            mAFTAlignSelectStyle = value
            Initialize()
        End Set
    End Property
    ''' <summary>
    ''' Initialize disposes this strip and replaces it with a new one each time it runs.
    ''' </summary>
    Private mTools As New ToolStrip
    ''' <summary>
    ''' These are set by Initialize for each style. resizeTB divides the strip's size by them to get
    ''' the cell size.
    ''' </summary>
    Private mRows As Integer, mCols As Integer
    Private mPanelOrientaionHorizontal As Boolean
    <System.ComponentModel.Category("__AFTAlignSelect")> ReadOnly Property Tools As ToolStrip
        Get

            Return mTools
        End Get
    End Property
    ''' <summary>
    ''' While this is left empty, buttons get SystemColors.Control. resizeTB applies the color
    ''' again, so a change shows on the next layout.
    ''' </summary>
    <System.ComponentModel.Category("__AFTAlignSelect")> Property ButtonColor As Color
    <System.ComponentModel.Category("__AFTAlignSelect")> Property ButtonSelectedForeColor As Color = Color.White
    Private mShowText As Boolean
    <System.ComponentModel.Category("__AFTAlignSelect")> Property ShowText As Boolean
        Get
            Return mShowText
        End Get
        Set(ByVal value As Boolean)
            mShowText = value
            Initialize()
        End Set
    End Property
    ''' <summary>
    ''' A one-pixel strip that resizeTB draws across the bottom of the panel, above the tool strip.
    ''' </summary>
    Private lbl As New Label
    <System.ComponentModel.Category("__AFTAlignSelect")> Public Property Value As Integer
        Get
            Try
                ' Returns the Tag of the first checked button. The string Tag is converted to
                ' Integer on return, so a TopRight button gives 4.
                For Each t In mTools.Items
                    If DirectCast(t, ToolStripButton).Checked Then
                        Return DirectCast(t, ToolStripButton).Tag
                    End If
                Next
                ' -1 means no button is checked. The same value comes back if an item is not a
                ' ToolStripButton.
                Return -1
            Catch ex As Exception
                Return -1
            End Try

        End Get
        Set(ByVal value As Integer)
            ' Checks the first button whose Tag equals the value. If no Tag matches, every button
            ' stays unchecked. Any exception is swallowed.
            Try
                UncheckAll()
                For Each t In mTools.Items
                    If DirectCast(t, ToolStripButton).Tag = value Then
                        Check(DirectCast(t, ToolStripButton))
                        Exit For
                    End If
                Next
            Catch ex As Exception

            End Try

        End Set
    End Property
    ''' <summary>
    ''' With no selection this returns -1, which is not a defined ContentAlignment member.
    ''' </summary>
    Public Function ToContentALignment() As ContentAlignment
        Try
            Return DirectCast(Me.Value, ContentAlignment)
        Catch ex As Exception
            Return -1
        End Try

    End Function
    ''' <summary>
    ''' Groups the selected cell by column. Selections outside the nine ContentAlignment values,
    ''' such as -1 or the placeholder 0, give -1.
    ''' </summary>
    Public Function ToHorizontalALignment() As HorizontalAlignment
        Select Case DirectCast(Me.Value, ContentAlignment)
            Case ContentAlignment.BottomLeft, ContentAlignment.MiddleLeft, ContentAlignment.TopLeft
                Return HorizontalAlignment.Left
            Case ContentAlignment.BottomCenter, ContentAlignment.MiddleCenter, ContentAlignment.TopCenter
                Return HorizontalAlignment.Center
            Case ContentAlignment.BottomRight, ContentAlignment.MiddleRight, ContentAlignment.TopRight
                Return HorizontalAlignment.Right
            Case Else
                Return -1
        End Select

    End Function

    ''' <summary>
    ''' Returns 0 for the top row, 1 for the bottom row and 2 for the middle row. For example,
    ''' MiddleRight (64) gives 2, and anything else gives -1.
    ''' </summary>
    Public Function ToVerticalALignment() As Integer
        Select Case DirectCast(Me.Value, ContentAlignment)
            Case ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight
                Return 1

            Case ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight
                Return 2
            Case ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight
                Return 0
            Case Else
                Return -1
        End Select

    End Function
    ''' <summary>
    ''' Gives a compass angle, clockwise from the top, for the direction of the selected cell:
    ''' TopCenter 0, MiddleRight 90, BottomLeft 225, TopLeft 315. MiddleCenter has no direction and
    ''' returns -1.
    ''' </summary>
    Public Function ToDegree() As Integer
        Select Case DirectCast(Me.Value, ContentAlignment)
            Case ContentAlignment.BottomLeft
                Return 225
            Case ContentAlignment.BottomCenter
                Return 180
            Case ContentAlignment.BottomRight
                Return 135
            Case ContentAlignment.MiddleLeft
                Return 270
            Case ContentAlignment.MiddleCenter
                Return -1
            Case ContentAlignment.MiddleRight
                Return 90
            Case ContentAlignment.TopLeft
                Return 315
            Case ContentAlignment.TopCenter
                Return 0
            Case ContentAlignment.TopRight
                Return 45
            Case Else
                Return -1
        End Select

    End Function
    ''' <summary>
    ''' Only the two two-button styles have a meaning here. LeftOrRight returns True for the left
    ''' column, TopOrBottom returns True for the top row, and every other style returns False.
    ''' </summary>
    Public Function ToBoolean() As Boolean
        If AFTAlignSelectStyle = AFTAlignSelectEnum.LeftOrRight Then

            Select Case DirectCast(Me.Value, ContentAlignment)
                Case ContentAlignment.BottomLeft, ContentAlignment.MiddleLeft, ContentAlignment.TopLeft
                    Return True
                Case ContentAlignment.BottomCenter, ContentAlignment.MiddleCenter, ContentAlignment.TopCenter
                    Return False
                Case ContentAlignment.BottomRight, ContentAlignment.MiddleRight, ContentAlignment.TopRight
                    Return False
                Case Else
                    Return False
            End Select
        ElseIf AFTAlignSelectStyle = AFTAlignSelectEnum.TopOrBottom Then
            Select Case DirectCast(Me.Value, ContentAlignment)
                Case ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight
                    Return True
                Case Else
                    Return False
            End Select
        Else
            Return False
        End If
    End Function
    Public Sub New()
        Initialize()
    End Sub
    ''' <summary>
    ''' Clears the panel, builds a fresh flow-layout tool strip that fills it, adds the buttons for
    ''' the current style row by row, and then sizes them. The constructor calls it, and so do both
    ''' style setters.
    ''' </summary>
    Public Sub Initialize()
        Me.Controls.Clear()
        ' Disposing the old strip also disposes the old buttons. The label is not disposed,
        ' because it is re-added below.
        mTools.Dispose()
        Dim tools As New ToolStrip
        tools.GripStyle = ToolStripGripStyle.Hidden
        tools.AutoSize = False
        tools.Dock = DockStyle.Fill
        tools.LayoutStyle = ToolStripLayoutStyle.Flow
        tools.RenderMode = ToolStripRenderMode.System
        Me.Controls.Add(tools)
        Me.Controls.Add(lbl)
        ' This must be set before AddToolstripButtons runs, because that method adds its buttons
        ' through Tools, which returns mTools.
        mTools = tools

        Select Case AFTAlignSelectStyle
            Case AFTAlignSelectEnum.ContentAlignmentNoCenter
                mRows = 3
                mCols = 3
                AddToolstripButtons(New String() {"TopLeft", "TopCenter", "TopRight"}, New String() {ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight})
                ' The center cell is an untitled button with Tag 0. It keeps the grid shape, but 0
                ' matches none of the ContentAlignment cases, so the conversion helpers return -1
                ' for it.
                AddToolstripButtons(New String() {"MiddleLeft", "", "MiddleRight"}, New String() {ContentAlignment.MiddleLeft, 0, ContentAlignment.MiddleRight})
                AddToolstripButtons(New String() {"BottomLeft", "BottomCenter", "BottomRight"}, New String() {ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight})
            Case AFTAlignSelectEnum.ContentAlignment
                mRows = 3
                mCols = 3
                AddToolstripButtons(New String() {"TopLeft", "TopCenter", "TopRight"}, New String() {ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight})
                AddToolstripButtons(New String() {"MiddleLeft", "MiddleCenter", "MiddleRight"}, New String() {ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight})
                AddToolstripButtons(New String() {"BottomLeft", "BottomCenter", "BottomRight"}, New String() {ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight})
            Case AFTAlignSelectEnum.Corners
                mRows = 2
                mCols = 2
                AddToolstripButtons(New String() {"TopLeft", "TopRight"}, New String() {ContentAlignment.TopLeft, ContentAlignment.TopRight})
                AddToolstripButtons(New String() {"BottomLeft", "BottomRight"}, New String() {ContentAlignment.BottomLeft, ContentAlignment.BottomRight})

            ' Uses the top-row values so that ToHorizontalALignment maps them to Left, Center and
            ' Right.
            Case AFTAlignSelectEnum.HorizontalAlignment
                mRows = 1
                mCols = 3
                AddToolstripButtons(New String() {"Left", "Center", "Right"}, New String() {ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight})
            Case AFTAlignSelectEnum.LeftOrRight
                mRows = 1
                mCols = 2
                AddToolstripButtons(New String() {"Left", "Right"}, New String() {ContentAlignment.TopLeft, ContentAlignment.TopRight})
            ' Uses the left-column values so that ToVerticalALignment maps them to 0, 2 and 1.
            Case AFTAlignSelectEnum.VerticalAlignment
                mRows = 3
                mCols = 1
                AddToolstripButtons(New String() {"Top"}, New String() {ContentAlignment.TopLeft})
                AddToolstripButtons(New String() {"Middle"}, New String() {ContentAlignment.MiddleLeft})
                AddToolstripButtons(New String() {"Bottom"}, New String() {ContentAlignment.BottomLeft})
            Case AFTAlignSelectEnum.TopOrBottom
                mRows = 2
                mCols = 1
                AddToolstripButtons(New String() {"Top"}, New String() {ContentAlignment.TopLeft})
                AddToolstripButtons(New String() {"Bottom"}, New String() {ContentAlignment.BottomLeft})
            Case AFTAlignSelectEnum.One
                mRows = 1
                mCols = 1
                AddToolstripButtons(New String() {"One"}, New String() {ContentAlignment.MiddleCenter})
        End Select
        resizeTB()
    End Sub
    ''' <summary>
    ''' names and Values are parallel arrays. If Values is shorter, the index error is caught and
    ''' only the buttons made so far remain.
    ''' </summary>
    Public Sub AddToolstripButtons(ByVal names() As String, ByVal Values() As String)
        Try


            For i = 0 To names.Length - 1
                Dim t As New ToolStripButton
                If ShowText Then
                    t.Text = names(i)
                Else
                    t.Text = ""
                End If
                t.Tag = Values(i)
                t.AutoSize = False
                t.Padding = New Padding(0)
                Dim l, r, u, d As Integer
                ' The negative margins pull neighbouring buttons together. resizeTB subtracts the
                ' same margins, which makes each button 3 pixels larger than its cell.
                u = -1
                d = -2
                r = -2
                l = -1

                t.Margin = New Padding(l, u, r, d)
                If Me.ButtonColor.IsEmpty Then
                    t.BackColor = SystemColors.Control
                Else
                    t.BackColor = Me.ButtonColor
                End If
                AddHandler t.Click, AddressOf ButtonClick
                Me.Tools.Items.Add(t)
            Next
        Catch ex As Exception
            ex.ToString()
        End Try


    End Sub
    ''' <summary>
    ''' Gives radio-button behaviour: only the clicked button stays checked and shows
    ''' ButtonSelectedForeColor.
    ''' </summary>
    Private Sub ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UncheckAll()
        Check(sender)
        RaiseEvent ValueChanged(Me)
    End Sub
    ''' <summary>
    ''' Puts every button back to the panel's ForeColor, undoing the color that Check applies.
    ''' </summary>
    Public Sub UncheckAll()
        For Each t In mTools.Items
            DirectCast(t, ToolStripButton).Checked = False
            DirectCast(t, ToolStripButton).ForeColor = Me.ForeColor
        Next
    End Sub
    Public Sub Check(ByVal tsb As ToolStripButton)
        tsb.Checked = True
        tsb.ForeColor = ButtonSelectedForeColor
    End Sub
    ''' <summary>
    ''' Gives each child of p the same width, computed from this control's width and not from p's,
    ''' and docks each child to the left.
    ''' </summary>
    Public Sub ResizeHorizontal(ByVal p As Control)
        For Each c As Control In p.Controls
            c.Width = Me.Width \ p.Controls.Count
            c.Dock = DockStyle.Left
            c.BringToFront()
        Next
    End Sub
    ''' <summary>
    ''' Running resizeTB here keeps the button grid fitted to the panel after every resize or layout
    ''' change.
    ''' </summary>
    Protected Overrides Sub OnLayout(levent As LayoutEventArgs)

        MyBase.OnLayout(levent)
        resizeTB()
    End Sub
    ''' <summary>
    ''' Sizes each button to its cell in the grid. A flow layout wraps the buttons, so the last
    ''' button in each row takes up whatever width remains. It also restyles the bottom label and
    ''' the button colors.
    ''' </summary>
    Public Sub resizeTB()
        Try

            ' Keeps the divisions below from failing with zero when no style case has set the grid
            ' size.
            If mCols = 0 Then mCols = 1
            If mRows = 0 Then mRows = 1
            Dim left As Integer
            Dim w As Integer = mTools.Width \ mCols
            Dim h As Integer = mTools.Height \ mRows
            ' The label takes the panel's back color and lies one pixel high at Height - 2, so it
            ' covers a thin line near the bottom of the strip.
            lbl.BackColor = Me.BackColor
            lbl.Height = 1
            lbl.Top = Me.Height - 2
            lbl.Width = Me.Width
            lbl.Left = 0
            mTools.BackColor = Me.BackColor
            Dim br As Integer = 1
            left = -2
            Dim def As ToolStripButton = New ToolStripButton
            For Each tb As ToolStripButton In mTools.Items
                ' br counts the 1-based column within the current row. For example, at width 100
                ' with 3 columns, w is 33. The first two buttons get 33 + 3 = 36 each, which moves
                ' left from -2 to 64. The third button satisfies 3 Mod 3 = 0, so it gets 100 - 64
                ' = 36, and br and left reset. With a single column, each button gets Width + 2.
                If br Mod mCols = 0 Then
                    tb.Width = Me.Width - left
                    left = -2
                    br = 1
                Else
                    tb.Width = w - (tb.Margin.Left + tb.Margin.Right)
                    left = left + w
                    br = br + 1
                End If
                ' With margins of -1 and -2, the height becomes h + 3. For example, a height of 60
                ' over 3 rows gives buttons 23 pixels high.
                tb.Height = h - (tb.Margin.Top + tb.Margin.Bottom)
                If Me.ButtonColor.IsEmpty Then
                    tb.BackColor = SystemColors.Control
                Else
                    tb.BackColor = Me.ButtonColor
                End If

            Next
            If mTools.Items.Count > 0 Then
                Dim ot As ToolStripButton
                ot = mTools.Items(0)
            End If


            ' Keeps the label drawn above the tool strip.
            lbl.BringToFront()

        Catch ex As Exception
        End Try

    End Sub
End Class
