' Shows the solver's iteration history in a grid and lets the user copy it to the clipboard or
' write it to a text file. On load, Load_List adds one grid row per entry of History (indices 1 to
' HistoryNumber), with HistoryString formatting each row. ArrangeGrid then sets the alignments and
' header text. The copy and file handlers walk the grid the same way: first the header row, passed
' through Clean_String and joined by tabs, then each data row read through Clip after selecting it
' across every column.
Imports System.Windows.Forms
Friend Class IterationHistory_Form
    Inherits System.Windows.Forms.Form
    Private Sub ArrangeGrid()

        Dim I As Integer

        With GRD_History
            ' Every column is first set to centered alignment, then column 0 is switched to left
            ' alignment below.
            For I = 0 To .Cols - 1
                .FixedAlignment(I) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
                .ColAlignment(I) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
            Next I

            .ColAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftBottom
            ' These header cells span several lines because of vbCrLf, which is why the export
            ' handlers run header text through Clean_String before writing it.
            .TextMatrix(0, 0) = "Iteration" & vbCrLf & "Type"
            .TextMatrix(0, 1) = "Flow Iter. #"
            .TextMatrix(0, 2) = "Pressure" & vbCrLf & "Iter. #" & vbCrLf & "(Total)"
            .TextMatrix(0, 3) = "Pressure" & vbCrLf & "Iter. #" & vbCrLf & "(Local)"
            .TextMatrix(0, 4) = "Enthalpy" & vbCrLf & "Iter. #" & vbCrLf & "(Total)"
            .TextMatrix(0, 5) = "Conc." & vbCrLf & "Iter. #" & vbCrLf & "(Total)"
            .TextMatrix(0, 6) = "Max Out of" & vbCrLf & "Abs. Tol." & vbCrLf & "Value"
            .TextMatrix(0, 7) = "Max Out of" & vbCrLf & "Rel. Tol." & vbCrLf & "Value"
            .TextMatrix(0, 8) = "Out of" & vbCrLf & "Abs. Tol." & vbCrLf & "Pipe/Jct"
            .TextMatrix(0, 9) = "Out of" & vbCrLf & "Rel. Tol." & vbCrLf & "Pipe/Jct"
        End With

    End Sub

    Private Sub BTN_Close_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Close.Click
        Me.Close()
    End Sub

    Private Sub BTN_Copy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Copy.Click

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim strCopied As String

        Dim j As Integer
        Dim i As Integer

        With GRD_History
            .Visible = False
            ' Row 0 is the fixed header row, so its cells are read directly with TextMatrix rather
            ' than through Clip.
            strCopied = Clean_String(.TextMatrix(0, 0), Nothing)

            For j = 1 To .Cols - 1
                strCopied = strCopied & vbTab & Clean_String(.TextMatrix(0, j), Nothing)
            Next j
            For i = 1 To .Rows - 1

                ' Setting Row/RowSel and Col/ColSel selects one whole row, so Clip returns just
                ' that row's cells.
                .Row = i
                .RowSel = i
                .Col = 0
                .ColSel = .Cols - 1
                strCopied = strCopied & vbCrLf & .Clip
            Next i
            ' The selection is reset to row 1 only when there are data rows, because a grid with
            ' only the header row has no row 1.
            If .Rows > 1 Then
                .Row = 1
                .Col = 1
            End If
            .Visible = True
        End With

        My.Computer.Clipboard.SetText(strCopied)

        Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    Private Sub BTN_File_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_File.Click

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim strCopied As String = "Column Contents:" & vbCrLf
        Dim strMessage As String
        Dim j As Integer
        Dim i As Integer

        Dim intFile As Integer

        ' FreeFile returns an unused file number. The relative path resolves against the current
        ' directory, and Output mode replaces any existing History.txt.
        intFile = FreeFile()
        FileOpen(intFile, "History.txt", OpenMode.Output)

        Try
        With GRD_History
            .Visible = False
            strCopied = Clean_String(.TextMatrix(0, 0), Nothing)

            For j = 1 To .Cols - 1
                strCopied = strCopied & vbTab & Clean_String(.TextMatrix(0, j), Nothing)
            Next j
            PrintLine(intFile, strCopied)

            For i = 1 To .Rows - 1

                .Row = i
                .RowSel = i
                .Col = 0
                .ColSel = .Cols - 1
                PrintLine(intFile, .Clip)
            Next i
            If .Rows > 1 Then
                .Row = 1
                .Col = 1
            End If
            .Visible = True
        End With
        Finally
            ' Closing the file in Finally releases the file number even if reading the grid
            ' throws.
            FileClose(intFile)
        End Try

        strCopied = ""
        Cursor.Current = System.Windows.Forms.Cursors.Default

        strMessage = "Iteration history sent to file 'HISTORY.TXT'."
        Call ShowMessage(strMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)

    End Sub

    Private Sub HistoryForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Call AddOrRemoveControlBox(Me, False)
        Call SetFonts(Me)
        ' The grid is filled before SizeGridGeneric runs, so sizing happens against the loaded
        ' rows.
        Call Load_List()
        SizeGridGeneric(GRD_History, 10, 0, False, False)
        GRD_History.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Builds one tab-separated row for entry n. For HType "F" with MaxPipeAbs 12 and MaxPipeRel 7,
    ''' the row ends with "P12", a tab, then "P7". Junction-based types use a "J" prefix instead. An
    ''' unrecognised HType leaves the type text empty and adds no location fields.
    ''' </summary>
    Private Function HistoryString(ByRef n As Integer) As String

        Dim strSolveType As String = ""
        Dim strRelAbs As String = ""
        Dim str3 As String = ""

        Select Case History(n).HType
            Case "P" : strSolveType = "Pressure"
            Case "F" : strSolveType = "Flow"
            Case "T" : strSolveType = "Temperature"
            Case "E" : strSolveType = "Enthalpy"
            Case "C" : strSolveType = "Conc."
        End Select

        ' Residuals use scientific format, so 0.00012 is shown as "1.200E-04". The trailing tab
        ' leaves room for the two location fields that follow.
        str3 = strSolveType & vbTab & _
               ToSTR(History(n).Flow_Total) & vbTab & _
               ToSTR(History(n).P_Total) & vbTab & _
               ToSTR(History(n).P_Local) & vbTab & _
               ToSTR(History(n).TH_Total) & vbTab & _
               ToSTR(History(n).TH_Local) & vbTab & _
               History(n).MaxResAbs.ToString("0.000E+00") & vbTab & _
               History(n).MaxResRel.ToString("0.000E+00") & vbTab
        Select Case History(n).HType
            Case "P", "T", "E", "C"
                strRelAbs = "J" & ToSTR(History(n).MaxJctAbs) & vbTab
                strRelAbs = strRelAbs & "J" & ToSTR(History(n).MaxJctRel)
            Case "F"
                strRelAbs = "P" & ToSTR(History(n).MaxPipeAbs) & vbTab
                strRelAbs = strRelAbs & "P" & ToSTR(History(n).MaxPipeRel)
        End Select
        HistoryString = str3 & strRelAbs
    End Function

    Private Sub Load_List()
        ' Errors are skipped only when EXE_Mode is true; otherwise they propagate to the caller.
        If EXE_Mode Then On Error Resume Next
        Dim i As Integer
        With GRD_History
            .Visible = False
            .Clear()
            ' Setting Rows to 1 keeps only the header row, and each AddItem then appends a row,
            ' splitting its text at the tabs.
            .Rows = 1
            ' When HistoryNumber is 0, the loop does not run and only the header row is shown.
            For i = 1 To HistoryNumber
                .AddItem(HistoryString(i))
            Next i
            .Visible = True
        End With
        Call ArrangeGrid()
    End Sub

    Private Sub GRD_History_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_History.MouseWheel

        With GRD_History
            ' Each wheel notch moves the view by five rows. It scrolls up only while TopRow is at
            ' least 1, and down only while BottomRow is below Rows.
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow = .TopRow - 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow = .TopRow + 5
            End If
        End With
    End Sub

End Class
