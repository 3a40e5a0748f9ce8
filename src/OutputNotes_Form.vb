' Shows the note table held by OutputNotesMgr in a grid and offers test handlers that add, update,
' delete, display and save notes through that manager. The currentId field picks the note that
' delete, update and display act on; -1 means none is chosen. The inc counter makes each added
' note different and tags updated text. Mouse-wheel scrolling moves the grid five rows at a time.
Imports C1.Win.C1FlexGrid.Classic

Public Class OutputNotes_Form
    '--------------------------------------------------------------------------------
    Private inc As Integer = 1
    ''' <summary>
    ''' Delete and display run only when this is above -1.
    ''' </summary>
    Private currentId As Integer = -1
    '--------------------------------------------------------------------------------
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        LoadNotesGrid()

        SetFonts(Me)

    End Sub
    '--------------------------------------------------------------------------------
    Friend Sub LoadNotesGrid()

        ' Captions are set by column index 1 to 13, so they depend on the bound table's column
        ' order.
        GRD_Notes.DataSource = OutputNotesMgr.OutputNotesTable

        GRD_Notes.ColumnCollection.Item(1).Caption = "ID"
        GRD_Notes.ColumnCollection.Item(2).Caption = "Scenario"
        GRD_Notes.ColumnCollection.Item(3).Caption = "Type"
        GRD_Notes.ColumnCollection.Item(4).Caption = "Grid"
        GRD_Notes.ColumnCollection.Item(5).Caption = "Number"
        GRD_Notes.ColumnCollection.Item(6).Caption = "Parameter "
        GRD_Notes.ColumnCollection.Item(7).Caption = ""
        GRD_Notes.ColumnCollection.Item(8).Caption = "Text"
        GRD_Notes.ColumnCollection.Item(9).Caption = "BackColor"
        GRD_Notes.ColumnCollection.Item(10).Caption = "Width"
        GRD_Notes.ColumnCollection.Item(11).Caption = "Height"
        GRD_Notes.ColumnCollection.Item(12).Caption = "Font"
        GRD_Notes.ColumnCollection.Item(13).Caption = "Align"

        ' Caps row height at 21 so that sizing by contents cannot make rows taller than that.
        GRD_Notes.RowHeightMax = 21

        GRD_Notes.AutoSizeMode = AutoSizeSettings.clAutoSizeByContents

        SizeGridGeneric(GRD_Notes, 10, -1, False, False)

        ' Runs after SizeGridGeneric, so these fixed widths replace whatever it gave the Text and
        ' Font columns.
        GRD_Notes.ColumnCollection.Item(8).Width = 100
        GRD_Notes.ColumnCollection.Item(12).Width = 50

    End Sub
    '-----------------------------------------------------------------------------------
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim note As New OutputNote

        note.NoteBackColor = Drawing.Color.Red
        note.NoteParameterID = 7 + Me.inc
        note.NoteParameterIDInstance = 0 + Me.inc
        note.NoteTag = 5 + Me.inc
        note.NoteText = "This is a test " & Me.inc
        ' -1 matches the value this form uses for no selected note.
        note.NoteUniqueID = -1

        OutputNotesMgr.NoteAdd(note)

        Me.inc = Me.inc + 1

    End Sub
    '-----------------------------------------------------------------------------------
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Me.currentId > -1 Then
            OutputNotesMgr.NoteDelete(Me.currentId)
        End If

    End Sub
    '-----------------------------------------------------------------------------------
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Unlike delete and display, this does not check currentId first; it relies on the Nothing
        ' test below.
        Dim note As OutputNote = OutputNotesMgr.NoteSelect(Me.currentId)

        If note IsNot Nothing Then
            note.NoteBackColor = Drawing.Color.Orange
            note.NoteText = "This is an updated note " & Me.inc

            OutputNotesMgr.NoteUpdate(note)
        End If

    End Sub
    '-----------------------------------------------------------------------------------
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Me.currentId > -1 Then

            ' Shows the selected note's ToString text in an information box with one OK button.
            ShowMessage(OutputNotesMgr.NoteSelect(Me.currentId).ToString, MessageBoxButtons.OK, MessageBoxIcon.Information, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
        End If

    End Sub
    '-----------------------------------------------------------------------------------
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' False overwrites any existing file, and Encoding.Default writes with the system's
        ' default encoding.
        Dim sw As System.IO.StreamWriter = New System.IO.StreamWriter("C:\Users\SampleUser\Desktop\table.txt", False, System.Text.Encoding.Default)

        OutputNotesMgr.SaveAllOutputNoteData(sw)

        ' Closing flushes whatever SaveAllOutputNoteData left in the writer's buffer.
        sw.Close()

    End Sub
    '-----------------------------------------------------------------------------------
    Private Sub GRD_Notes_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_Notes.MouseWheel

        With Me.GRD_Notes
            ' A positive delta, for example 120 with TopRow 10, moves TopRow to 5; a negative
            ' delta scrolls down only while the last visible row is before the row count.
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If

        End With

    End Sub
End Class
