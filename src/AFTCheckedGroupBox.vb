' Wraps a Panel around an embedded CheckBox at (8,4), whose caption and state are exposed through
' the AFT properties. It draws a rectangular frame whose top edge passes through the checkbox's
' vertical middle. When the checkbox changes, ChkChanged calls
' CommonControls.EnableControlsInContainer on this panel with the new state and the two option
' flags. It can also resize the panel between AFTExpandedHeight and 22 pixels, then raises
' CheckedChanged. OnLayout forces repaints so the frame follows size changes, and painting
' reapplies the collapse height.
Imports System.ComponentModel

<DefaultEvent("CheckedChanged")> Public Class AFTCheckedGroupBox
    Inherits Panel

    Public Event CheckedChanged()
    Public Event CheckStateChanged()

    ''' <summary>
    ''' Created with the control and kept for its whole lifetime; every AFT caption and state
    ''' property reads or writes this checkbox.
    ''' </summary>
    Private mVarCheckBox As New CheckBox

    Friend ReadOnly Property AFTCheckBox As CheckBox
        Get
            Return mVarCheckBox
        End Get
    End Property

    <Category("_AFT"), Browsable(True), DefaultValue("AFTCheckedGroupBox")> Public Property AFTText() As String
        Get
            Return mVarCheckBox.Text
        End Get
        Set(value As String)
            mVarCheckBox.Text = value
        End Set
    End Property

    <Category("_AFT"), Browsable(True), DefaultValue(False)> Public Property AFTChecked As Boolean
        Get
            Return mVarCheckBox.Checked
        End Get
        Set(value As Boolean)
            mVarCheckBox.Checked = value

            RaiseEvent CheckedChanged()
        End Set
    End Property

    Friend Property AFTCheckAndInitialize As Boolean
        Get
            Return mVarCheckBox.Checked
        End Get
        Set(value As Boolean)
            mVarCheckBox.Checked = value

            ' Runs the enable and collapse logic directly, because assigning an unchanged value to
            ' Checked does not fire the checkbox's own CheckedChanged event.
            ChkChanged(Nothing, Nothing)

            RaiseEvent CheckedChanged()
        End Set
    End Property

    Dim mVarLineColor As Color = Color.LightGray
    <Category("_AFT"), Browsable(True)> Public Property AFTLineColor As Color
        Get
            Return mVarLineColor
        End Get
        Set(value As Color)
            mVarLineColor = value
        End Set
    End Property

    ''' <summary>
    ''' When False, checkbox changes still raise CheckedChanged, but ChkChanged neither calls the
    ''' container update nor resizes the panel.
    ''' </summary>
    <Category("_AFT"), Browsable(True), DefaultValue(True)> Public Property AFTCheckEventEnable As Boolean = True

    <Category("_AFT"), Browsable(True), DefaultValue(False)> Public Property AFTCheckEventChangeOnlyIfDifferentOption As Boolean = False

    <Category("_AFT"), Browsable(True), DefaultValue(True)> Public Property AFTCheckEventClearTextOption As Boolean = True

    <Category("_AFT"), Browsable(True), DefaultValue(True)> Public Property AFTLineShow As Boolean = True

    <Category("_AFT"), Browsable(True), DefaultValue(False)> Public Property AFTCollapses As Boolean = False

    <Category("_AFT"), Browsable(True), DefaultValue(22)> Public Property AFTExpandedHeight As Integer = 22

    Public Sub New()
        mVarCheckBox.Text = "AFTCheckedGroupBox"
        mVarCheckBox.AutoSize = True
        mVarCheckBox.Padding = New Padding(1, 0, 0, 0)
        Controls.Add(mVarCheckBox)
        mVarCheckBox.Location = New Point(8, 4)
        mVarCheckBox.Tag = "AFTCheckedGroupBox"

        AddHandler mVarCheckBox.CheckedChanged, AddressOf ChkChanged
    End Sub

    Private Sub ChkChanged(sender As Object, e As EventArgs)
        If AFTCheckEventEnable Then
            ' When checked, the panel expands to AFTExpandedHeight before the children are
            ' updated; when unchecked, the children are updated first and the panel then shrinks
            ' to the fixed 22-pixel height.
            If mVarCheckBox.Checked Then
                If AFTCollapses Then Height = AFTExpandedHeight
                CommonControls.EnableControlsInContainer(Nothing, Me, True, AFTCheckEventChangeOnlyIfDifferentOption, AFTCheckEventClearTextOption)
            Else
                CommonControls.EnableControlsInContainer(Nothing, Me, False, AFTCheckEventChangeOnlyIfDifferentOption, AFTCheckEventClearTextOption)
                If AFTCollapses Then Height = 22
            End If
        End If
        RaiseEvent CheckedChanged()
    End Sub

    Protected Overrides Sub OnLayout(levent As LayoutEventArgs)
        MyBase.OnLayout(levent)
        ' The frame depends on Width, Height and the checkbox position, so every layout pass
        ' forces a full repaint.
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
        MyBase.OnPaintBackground(e)

        If AFTLineShow Then
            Dim G = e.Graphics
            ' Integer division centres the line on the checkbox: with Top 4 and Height 17, LineY =
            ' 4 + 8 - 1 = 11, and the rectangle runs from there to the bottom edge.
            Dim LineY As Integer = mVarCheckBox.Top + mVarCheckBox.Height \ 2 - 1
            G.DrawRectangle(New Pen(New SolidBrush(mVarLineColor)), 0, LineY, Me.Width - 1, Me.Height - LineY - 1)
        End If

        ' Reapplies the collapse height on every background paint, whatever the value of
        ' AFTCheckEventEnable.
        If mVarCheckBox.Checked Then
            If AFTCollapses Then Height = AFTExpandedHeight
        Else
            If AFTCollapses Then Height = 22
        End If
    End Sub

End Class
