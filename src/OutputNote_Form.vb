' Shows and edits one note tied to a grid row, and writes each change straight back through
' OutputNotesMgr. One of the two LoadNote overloads must run before any handler fires, because the
' handlers read and write Note. Text edits, resizing, color, font, alignment and defaults each
' call NoteUpdate at once. The loading flag stops the text-change handler from saving while
' LoadNote fills the controls. Formatting keeps Deactivate from hiding the form while a color or
' font dialog has focus. The form is hidden rather than closed, either from the hide button or
' when it loses focus.
Imports C1.Win.C1FlexGrid.Classic

Public Class OutputNote_Form
    Friend Property Editing As Boolean
    Friend Property Note As OutputNote
    ''' <summary>
    ''' True only while a LoadNote overload fills the controls, so rtbNote_TextChanged does not
    ''' write a half-loaded note back.
    ''' </summary>
    Private loading As Boolean
    ''' <summary>
    ''' True while a modal color or font dialog is open; that dialog deactivates the form, and
    ''' without this flag Deactivate would hide it.
    ''' </summary>
    Private Formatting As Boolean
    ''' <summary>
    ''' Retrieves a note by ID when right-click edit is chosen on an existing note
    ''' </summary>
    ''' <param name="NoteId"></param>
    ''' <remarks></remarks>
    Friend Sub LoadNote(NoteId As Integer)
        loading = True
        Me.Note = OutputNotesMgr.NoteSelect(NoteId)
        ' When no stored note matches, a blank note with the requested ID is created, and the
        ' controls keep whatever they held before.
        If Me.Note Is Nothing Then
            Me.Note = New OutputNote
            Me.Note.NoteUniqueID = NoteId
        Else
            txtNote.Text = Me.Note.NoteText
            BackColor = Me.Note.NoteBackColor
            txtNote.BackColor = Me.Note.NoteBackColor
            ' The text and button colors come from the background through IdealTextColor, so they
            ' follow whatever color was stored.
            txtNote.ForeColor = JunctionImages.IdealTextColor(BackColor)
            btnHide.ForeColor = JunctionImages.IdealTextColor(BackColor)
            txtNote.Font = Me.Note.NoteFont
            txtNote.TextAlign = Me.Note.NoteAlignment
        End If
        txtNote.SelectionStart = 0  ' Mission GOB-215 Disable autoselection
        loading = False
    End Sub
    ''' <summary>
    ''' Called from right-click on grid to add a new note at location
    ''' </summary>
    ''' <param name="grd"></param>
    ''' <returns>New note Id (record hasn't been written yet)</returns>
    ''' <remarks></remarks>
    Friend Function LoadNote(grd As RENVEVIAGrid) As Integer
        loading = True
        Dim objtype As ObjtypesEnum
        ' The object type found here is passed into the next call, which looks up the parameter ID
        ' for that type.
        OutputNotesMgr.GetObjectTypeFromGridClick(grd, objtype)
        Dim objid As Integer
        OutputNotesMgr.GetParameterIDFromGridClick(grd, objtype, objid)
        Me.Note = New OutputNote
        With Note
            .NoteObjectType = CInt(objtype)
            .NoteGridTag = grd.Tag.ToString
            ' The tag is parsed from column 0 of the current row after removing "x" characters, so
            ' a cell reading "x12" gives 12; CInt throws if what remains is not numeric.
            .NoteTag = CInt(grd.Cell(0, grd.Row, 0).ToString.Replace("x", ""))
            .NoteParameterID = objid
            .NoteParameterIDInstance = 0
            .NoteScenario = ScenarioMgr.CurrentNumber
            .NoteText = ""
            .NoteWidth = 200
            .NoteHeight = 200
            ' The note starts at 200 by 200 with ID -1, and the caller receives whatever NoteAdd
            ' returns.
            .NoteUniqueID = -1
            .NoteBackColor = SystemColors.Info
            .NoteFont = FORMMDI.Font
            .NoteAlignment = HorizontalAlignment.Left
        End With
        BackColor = SystemColors.Info
        txtNote.BackColor = SystemColors.Info
        txtNote.ForeColor = JunctionImages.IdealTextColor(BackColor)
        btnHide.ForeColor = JunctionImages.IdealTextColor(BackColor)
        txtNote.Font = FORMMDI.Font
        txtNote.TextAlign = HorizontalAlignment.Left
        txtNote.Text = ""
        txtNote.SelectionStart = 0  ' Mission GOB-215 Disable autoselection
        loading = False
        Return OutputNotesMgr.NoteAdd(Note)
    End Function
    Private Sub btnHide_Click(sender As Object, e As EventArgs) Handles btnHide.Click
        ' Editing is set only by a click in the text box, and this final save happens only then;
        ' the Deactivate path hides without this save.
        If Editing Then
            Note.NoteText = txtNote.Text
            OutputNotesMgr.NoteUpdate(Note)
        End If
        Editing = False
        TopMost = False
        Hide()
    End Sub
    Private Sub OutputNote_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate
        If Formatting Then Exit Sub
        Editing = False
        TopMost = False
        Hide()
    End Sub
    Private Sub txtNote_MouseDown(sender As Object, e As MouseEventArgs) Handles txtNote.MouseDown
        Editing = True
    End Sub
    Private Sub rtbNote_TextChanged(sender As Object, e As EventArgs) Handles txtNote.TextChanged
        If Not loading Then
            Note.NoteText = txtNote.Text
            OutputNotesMgr.NoteUpdate(Note)
        End If
        CheckScroll()
    End Sub
    Private Sub txtNote_ClientSizeChanged(sender As Object, e As EventArgs) Handles txtNote.ClientSizeChanged
        CheckScroll()
    End Sub

    Friend Sub CheckScroll()
        ' Static so the guard survives between calls: changing ScrollBars alters the client size,
        ' which raises ClientSizeChanged and re-enters this method.
        Static CheckingScroll As Boolean
        If CheckingScroll Then Exit Sub

        CheckingScroll = True

        With txtNote
            Dim flags As TextFormatFlags = Nothing
            flags = TextFormatFlags.TextBoxControl Or TextFormatFlags.WordBreak
            Dim prefSize As Size = TextRenderer.MeasureText(.Text, .Font, txtNote.ClientSize, flags)
            ' CInt(True) is -1 and CInt(False) is 0, so the And and Not tests below work bitwise
            ' as logic. For example, text taller but not wider gives vert = -1 and horiz = 0, so
            ' only the third test is nonzero and the result is Vertical.
            Dim vert As Integer = CInt(.ClientSize.Height < prefSize.Height)
            Dim horiz As Integer = CInt(.ClientSize.Width < prefSize.Width)
            If (vert And horiz) Then
                .ScrollBars = ScrollBars.Both
            ElseIf (Not vert And Not horiz) Then
                .ScrollBars = ScrollBars.None
            ElseIf (vert And Not horiz) Then
                .ScrollBars = ScrollBars.Vertical
            Else
                .ScrollBars = ScrollBars.Horizontal
            End If
        End With

        CheckingScroll = False
    End Sub

    Private Sub pnlNote_MouseHover(sender As Object, e As EventArgs) Handles pnlNote.MouseHover

    End Sub

    Private MovePnt As Point
    Private Sub pnlNote_MouseMove(sender As Object, e As MouseEventArgs) Handles pnlNote.MouseMove, txtNote.MouseMove
        ' The bottom-right 20 pixels of the panel or text box act as the resize grip; the grip
        ' image drawn there is 16 pixels.
        If e.X > CType(sender, Control).Width - 20 And e.Y > CType(sender, Control).Height - 20 Then
            pnlNote.Cursor = Cursors.SizeNWSE
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ' MovePnt holds the previous mouse position, so the size grows by the distance
                ' moved since the last event. For example, Width 200, MovePnt.X 185 and e.X 190
                ' give 205. Each step while dragging is saved.
                Dim newWidth As Integer = Me.Width + (e.X - MovePnt.X)
                Dim newHeight As Integer = Me.Height + (e.Y - MovePnt.Y)
                MovePnt = e.Location
                Me.Size = New Size(newWidth, newHeight)
                pnlNote.Invalidate()
                Me.Note.NoteWidth = newWidth
                Me.Note.NoteHeight = newHeight
                OutputNotesMgr.NoteUpdate(Me.Note)
            Else
                ' Tracking the position while the button is up gives the first drag step a correct
                ' starting point.
                MovePnt = e.Location
            End If
        Else
            pnlNote.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub pnlNote_Paint(sender As Object, e As PaintEventArgs) Handles pnlNote.Paint
        ' The image is drawn 16 pixels in from the bottom-right corner, inside the 20-pixel zone
        ' that the mouse handler treats as the grip.
        e.Graphics.DrawImage(My.Resources.AFT16_SizingGrip, New Point(pnlNote.ClientRectangle.Width - 16, pnlNote.ClientRectangle.Height - 16))
    End Sub
    Private Sub mBackColor_Click(sender As Object, e As EventArgs) Handles mBackColor.Click
        Dim dlgColor As New ColorDialog

        dlgColor.Color = BackColor
        Formatting = True
        ' The empty Then branch leaves everything unchanged on Cancel; only OK applies and saves
        ' the color.
        If dlgColor.ShowDialog <> DialogResult.OK Then
        Else
            BackColor = dlgColor.Color
            Note.NoteBackColor = BackColor
            txtNote.BackColor = Note.NoteBackColor
            txtNote.ForeColor = JunctionImages.IdealTextColor(BackColor)
            btnHide.ForeColor = JunctionImages.IdealTextColor(BackColor)
            OutputNotesMgr.NoteUpdate(Note)
        End If
        Formatting = False
    End Sub

    Private Sub mFont_Click(sender As Object, e As EventArgs) Handles mFont.Click
        Dim dlgFont As New FontDialog

        dlgFont.Font = txtNote.Font
        ' Set before ShowDialog because the dialog takes focus and Deactivate fires while it is
        ' open.
        Formatting = True
        If dlgFont.ShowDialog <> DialogResult.OK Then
        Else
            txtNote.Font = dlgFont.Font
            Note.NoteFont = txtNote.Font
            OutputNotesMgr.NoteUpdate(Note)
        End If
        Formatting = False
    End Sub
    Private Sub mUndo_Click(sender As Object, e As EventArgs) Handles mUndo.Click
        txtNote.Undo()
    End Sub

    Private Sub mCut_Click(sender As Object, e As EventArgs) Handles mCut.Click
        txtNote.Cut()
    End Sub

    Private Sub mCopy_Click(sender As Object, e As EventArgs) Handles mCopy.Click
        txtNote.Copy()
    End Sub

    Private Sub mPaste_Click(sender As Object, e As EventArgs) Handles mPaste.Click
        txtNote.Paste()
    End Sub

    Private Sub mDelete_Click(sender As Object, e As EventArgs) Handles mDelete.Click
        ' Clearing raises TextChanged, which saves the now-empty text.
        txtNote.Clear()

    End Sub

    Private Sub mSelectAll_Click(sender As Object, e As EventArgs) Handles mSelectAll.Click
        txtNote.SelectAll()

    End Sub

    Private Sub mAlignLeft_Click(sender As Object, e As EventArgs) Handles mAlignLeft.Click
        ' Each alignment choice is saved at once, as with the font and color choices.
        txtNote.TextAlign = HorizontalAlignment.Left
        Note.NoteAlignment = txtNote.TextAlign
        OutputNotesMgr.NoteUpdate(Note)
    End Sub

    Private Sub mAlignRight_Click(sender As Object, e As EventArgs) Handles mAlignRight.Click
        txtNote.TextAlign = HorizontalAlignment.Right
        Note.NoteAlignment = txtNote.TextAlign
        OutputNotesMgr.NoteUpdate(Note)
    End Sub

    Private Sub mAlignCenter_Click(sender As Object, e As EventArgs) Handles mAlignCenter.Click
        txtNote.TextAlign = HorizontalAlignment.Center
        Note.NoteAlignment = txtNote.TextAlign
        OutputNotesMgr.NoteUpdate(Note)
    End Sub

    Private Sub mDefaults_Click(sender As Object, e As EventArgs) Handles mDefaults.Click
        ' Set back to the defaults
        BackColor = SystemColors.Info
        txtNote.BackColor = SystemColors.Info
        ' Defaults use black text directly instead of IdealTextColor, which is readable on the
        ' Info background.
        txtNote.ForeColor = Color.Black
        btnHide.ForeColor = Color.Black
        txtNote.TextAlign = HorizontalAlignment.Left
        txtNote.Font = FORMMDI.Font
        ' 200 by 200 matches the size given to a new note, and the size is saved through NoteWidth
        ' and NoteHeight below.
        Me.Size = New Size(200, 200)

        Note.NoteBackColor = BackColor
        Note.NoteAlignment = HorizontalAlignment.Left
        Note.NoteFont = FORMMDI.Font
        Me.Note.NoteWidth = 200
        Me.Note.NoteHeight = 200
        OutputNotesMgr.NoteUpdate(Note)
    End Sub

    Private Sub OutputNote_Load(sender As Object, e As EventArgs) Handles Me.Load
        SetFonts(Me)
    End Sub
End Class
