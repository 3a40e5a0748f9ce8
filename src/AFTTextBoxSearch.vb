''' <summary>
''' Extends TextBox with a search button docked right and a grey placeholder label docked left, both
''' added as child controls only when the control is created. The button shows a find icon while the
''' text is empty and a cancel icon otherwise. Clicking the button or the label focuses the box,
''' clears the text and hides the label. Every text change raises AFTSeachTextChanged with the
''' current text. The label hides on entering or mouse-down and reappears on leaving only if the
''' trimmed text is empty. Both children share one tooltip set in the constructor, so later changes
''' to AFTSearchToolTip do not reach it.
''' </summary>
Friend Class AFTTextBoxSearch
    Inherits TextBox

    Friend Property AFTSearchToolTip As String = "Enter Text to Search"

    Private mAFTSearchIcon As Image = My.Resources.AFT16_Find
    Private mtooltip As New ToolTip

    Friend ReadOnly Property AFTSearchText As String
        Get
            Return Text
        End Get
    End Property

    Friend Property AFTEmptyText As String
        Get
            Return mLabel.Text
        End Get
        Set(value As String)
            mLabel.Text = value
        End Set
    End Property

    Friend Event AFTSeachTextChanged(textSearch As String)

    Friend mButton As New Button
    Friend mLabel As New Label

    Friend Property Label As Label
        Get
            Return mLabel
        End Get
        Set(value As Label)
            mLabel = value
        End Set
    End Property

    Friend Property Button As Button
        Get
            Return mButton
        End Get
        Set(value As Button)
            mButton = value
        End Set
    End Property

    Protected Overrides Sub OnCreateControl()
        Controls.Add(mButton)
        Controls.Add(mLabel)

        mButton.Dock = DockStyle.Right
        mLabel.Dock = DockStyle.Left

        MyBase.OnCreateControl()
    End Sub

    Public Sub New()
        mButton.Width = 16
        mButton.Text = ""
        mButton.FlatAppearance.BorderSize = 0
        mButton.FlatAppearance.BorderColor = Color.White
        mButton.BackColor = Color.Transparent
        mButton.FlatStyle = FlatStyle.Flat
        mButton.TextAlign = ContentAlignment.TopLeft
        mButton.Image = My.Resources.AFT16_Find
        mButton.Cursor = Cursors.Hand
        mtooltip.SetToolTip(mButton, AFTSearchToolTip)
        AddHandler mButton.Click, AddressOf Buttonclick

        mLabel.Text = AFTEmptyText
        mLabel.ForeColor = Color.DimGray
        mLabel.TextAlign = ContentAlignment.MiddleLeft
        mLabel.AutoSize = True
        mtooltip.SetToolTip(mLabel, AFTSearchToolTip)
        AddHandler mLabel.Click, AddressOf Buttonclick
    End Sub

    Public Sub Buttonclick(o As Object, e As EventArgs)
        Focus()
        Text = ""
        mLabel.Visible = False
    End Sub
    Dim HasFocus As Boolean
    Protected Overrides Sub OnTextChanged(e As EventArgs)
        MyBase.OnTextChanged(e)

        RaiseEvent AFTSeachTextChanged(Text)

        If Text = "" Then
            mButton.Image = My.Resources.AFT16_Find
        Else
            mButton.Image = My.Resources.AFT16_FindCancel
        End If
        mButton.Invalidate()
    End Sub

    Protected Overrides Sub OnEnter(e As EventArgs)
        MyBase.OnEnter(e)
        mLabel.Visible = False
    End Sub

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        mLabel.Visible = False
    End Sub

    Protected Overrides Sub OnLeave(e As EventArgs)
        MyBase.OnLeave(e)
        If Text.Trim() = "" Then mLabel.Visible = True
    End Sub
End Class
