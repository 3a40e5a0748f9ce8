Public Class PopUpPanel_UC

    Private _hasLabel As Object = False
    Private _hasPictureBox As Boolean = False

    ' When the user clicks on the control, it will close; otherwise it remains until a
    ' program command makes it go away
    Private Property ClickToClose() As Boolean = True

    ' Useful to know whether this window should show up at the current cursor
    Private Property ShowAtCursor() As Boolean = True


    Public Sub New()

        InitializeComponent()
        CommonControls.InitListControls(Me)

    End Sub


    Private Sub PopUpPanel_UC_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub


    ' Set this control up to show a message
    Friend Sub SetForMessage(LabelText As String, Optional _TextSize As Single = 8.5, Optional _FontStyle As FontStyle = FontStyle.Regular)

        HasLabel = True
        LBL_Message.Text = LabelText
        LBL_Message.Font = New Font("Microsoft Sans Serif", _TextSize, _FontStyle)
        LBL_Message.AutoSize = True
        Me.BorderStyle = BorderStyle.FixedSingle

    End Sub


    ' Set this control up to show an image
    Friend Sub SetForImage(ImageToShow As Image, Optional _SizeMode As PictureBoxSizeMode = PictureBoxSizeMode.AutoSize)

        HasPictureBox = True
        PIC_PictureBox.Image = ImageToShow
        PIC_PictureBox.SizeMode = _SizeMode
        Me.BorderStyle = BorderStyle.FixedSingle

    End Sub


    ' Shows the pop up panel
    Friend Sub ShowPopUp(_ClickToClose As Boolean, _ShowAtCursor As Boolean, _AutoSizeAll As Boolean,
                         ByRef CallingForm As Form)

        ' Current cursor location - most useful for understanding what window it's on,
        ' and where on that screen it should show up
        Dim CursorLoc = System.Windows.Forms.Cursor.Position

        ' Default show location
        Dim DefaultShowLoc As New Point

        ClickToClose = _ClickToClose

        ' Automatically size the control? Will set the width and height to the proper size
        If _AutoSizeAll = True Then

            ' The picture is checked first because setting HasPictureBox never clears the label
            ' flag; after a message and then an image, both flags are True and the picture wins.
            If HasPictureBox = True Then
                Size = New Size(PIC_PictureBox.Width, PIC_PictureBox.Height)
            ElseIf HasLabel = True Then
                ' The close button's width is added so the text isn't covered by the button in the
                ' top-right corner. Example: a 39 x 13 label with the 23-pixel button gives a 62 x
                ' 18 panel.
                Size = New Size(LBL_Message.Width + BTN_Close.Width, LBL_Message.Height + 5)
            End If

        End If

        ' Show at cursor?
        If _ShowAtCursor Then

            ' Converts screen coordinates to the form's client coordinates. Example: cursor at
            ' client (500, 300) with width 381 puts the panel at (119, 300).
            Dim TempPt = CallingForm.PointToClient(CursorLoc)

            ' Starting location is the control's width to the left of the current cursor
            DefaultShowLoc = New Point(TempPt.X - Width, TempPt.Y)

        End If


        ' A computed location of exactly (0, 0) counts as "not set", so without ShowAtCursor the
        ' panel keeps its current Location.
        If DefaultShowLoc <> New Point(0, 0) Then
            Location = DefaultShowLoc
        End If

        ' The label and picture sit at (0, 0) and can overlap the button, so it must be on top.
        BTN_Close.BringToFront()

        Me.Visible = True
        Me.BringToFront()
        ' Focus is needed for Leave to fire later and close the panel.
        Me.Focus()

    End Sub


    Private Sub BTN_Close_Click(sender As Object, e As EventArgs) Handles BTN_Close.Click

        Me.Visible = False

    End Sub


    ' Properties

    ' Does this control have a label instead of a picture?
    Private Property HasLabel As Boolean

        Get
            Return _hasLabel
        End Get

        Set(value As Boolean)

            _hasLabel = value
            LBL_Message.Visible = value

            ' If setting this to 'TRUE' we want to make sure this is the only active control
            If value = True Then

                PIC_PictureBox.Visible = False
                HasPictureBox = False

            End If

        End Set

    End Property


    ' Does this control have a picture instead of a label?
    Private Property HasPictureBox As Boolean

        Get
            Return _hasPictureBox
        End Get

        Set(value As Boolean)

            _hasPictureBox = value
            PIC_PictureBox.Visible = value

            ' If setting this to 'TRUE' we want to make sure this is the only active control
            If value = True Then

                LBL_Message.Visible = False

            End If

        End Set

    End Property

    ' EVENTS

    Private Sub PopUpPanel_UC_MouseClick(sender As Object, e As MouseEventArgs) Handles Me.MouseClick,
            PIC_PictureBox.MouseClick, LBL_Message.MouseClick

        ' If clicked on, we want to close this
        If ClickToClose Then
            BTN_Close_Click(Nothing, Nothing)
        End If

    End Sub

    Private Sub PopUpPanel_UC_Leave(sender As Object, e As EventArgs) Handles Me.Leave

        ' If we move off of this control or leave this panel
        ' We also want to close on this event
        BTN_Close_Click(Nothing, Nothing)

    End Sub

End Class
