''' <summary>
''' Shows a fixed reference table of valve type, trim type and flow direction rows with their FL, xT
''' and FD values, and hands the values of the row the user picks back to the calling form. Load
''' styles the form, fills the grid, then sizes it. Each row change in the grid highlights the
''' numeric cells of the new row and parses them into the FL, XT and FD fields. The two buttons only
''' set DialogResult and close, so the caller reads those fields after ShowDialog, and they are
''' meant to be used when the result is OK.
''' </summary>
Friend Class ValveXtGuide_Form

    ''' <summary>
    ''' Parsed from column 5 of the selected row in GRD_Table2_AfterRowColChange. For rows whose FD
    ''' text is "User" or "N/A", the stored value is whatever CommonNumbers.CSingle returns for that
    ''' text.
    ''' </summary>
    Friend FD As Single
    ''' <summary>
    ''' Parsed from column 3 of the selected row. It keeps the last selection even after Cancel, so
    ''' the caller has to check the dialog result before using it.
    ''' </summary>
    Friend FL As Single
    ''' <summary>
    ''' Parsed from column 4 (the xT column) of the selected row, in the same way as FL and FD.
    ''' </summary>
    Friend XT As Single

    ' Purpose: handle clicking Close cancel button
    Private Sub BTN_Close_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles BTN_Close.Click
        ' Cancel tells the caller to ignore FD, FL and XT, which may still hold the values of the
        ' last row the user clicked.
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    ' Purpose: handle clicking Use Selected Values button
    Private Sub BTN_Transfer_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles BTN_Transfer.Click
        ' The three public fields were already filled when the row was selected, so nothing more
        ' is copied here before closing.
        DialogResult = System.Windows.Forms.DialogResult.OK 'set the dialog result as OK for the calling form
        Me.Close()
    End Sub


    ' Purpose: initialize grid etc
    Private Sub ValveCVDataForm_Load(eventSender As System.Object, eventArgs As System.EventArgs) Handles MyBase.Load

        'fill the form
        If ComponentData.GeneralPref.EnterToCloseForm Then
            ' With this preference on, pressing Enter acts as Close and returns Cancel. It never
            ' transfers values, so Enter cannot accidentally accept a row.
            Me.AcceptButton = BTN_Close
        Else
            Me.AcceptButton = Nothing
        End If

        ' Fonts and form styles are applied before the grid is filled and sized, so the sizing
        ' step works with the final fonts.
        CommonControls.SetFonts(Me)
        CommonControls.SetFormStyles(Me, 0)

        ' The grid must hold its content before SizeGridGeneric runs, since the sizing is done on
        ' the rows and columns this call creates.
        FillGrid()

        CommonControls.SizeGridGeneric(GRD_Table2, 10, 0, False, False)

    End Sub


    '   Purpose: clean up
    Private Sub ValveCVDataForm_FormClosed(eventSender As System.Object, eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

    End Sub

    ' Purpose: sets up grids
    Private Sub FillGrid()

        ' The grid is filled entirely from literals. Row 0 is the header and rows 1 to 36 hold the
        ' data, which is why Rows is 37. Adding a data block without raising Rows would put a row
        ' index past the end of the grid.
        With GRD_Table2
            .Rows = 37
            .Cols = 6 ' FD, Fl and xt, inc type and trim
            ' Merge mode is set here, but merging only happens in the columns switched on with
            ' MergeCol after the text is filled in.
            .MergeCells = C1.Win.C1FlexGrid.Classic.MergeSettings.flexMergeRestrictRows
            ' The text columns 0 to 2 are aligned left-top and the numeric columns 3 to 5 are
            ' centered, so long valve and trim names can wrap beside short numbers.
            .ColAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftTop
            .ColAlignment(1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftTop
            .ColAlignment(2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftTop
            .ColAlignment(3) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop
            .ColAlignment(4) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop
            .ColAlignment(5) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop
            Dim x As Integer
            ' FixedAlignment applies to the fixed header cells. The loop runs over .Cols, so it
            ' covers all six headings and follows any change to the column count.
            For x = 0 To .Cols - 1
                .FixedAlignment(x) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
            Next x

            ' li_i is a running row index. Each block adds one to it before writing, so the order
            ' of the blocks below is the row order on screen, starting at row 1.
            Dim li_i As Integer = 0
            .TextMatrix(li_i, 0) = "Valve Type"
            .TextMatrix(li_i, 1) = "Trim Type"
            ' The "(2)" and "(3)" markers here and in the data rows are plain text. No code in
            ' this form reads them.
            .TextMatrix(li_i, 2) = "Flow Direction (2)"
            .TextMatrix(li_i, 3) = "FL"
            .TextMatrix(li_i, 4) = "xT"
            .TextMatrix(li_i, 5) = "FD"

            li_i += 1
            .TextMatrix(li_i, 0) = "Globe, single port"
            .TextMatrix(li_i, 1) = "3 V-port plug"
            .TextMatrix(li_i, 2) = "Open or close"
            ' Each numeric literal goes through CommonNumbers.CDecimalRead before display and is
            ' read back with CommonNumbers.CSingle in GRD_Table2_AfterRowColChange. Any change to
            ' either helper's number format affects the values handed to the caller.
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.9")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.7")
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("0.48")

            li_i += 1
            .TextMatrix(li_i, 0) = "Globe, single port"
            .TextMatrix(li_i, 1) = "4 V-port plug"
            .TextMatrix(li_i, 2) = "Open or close"
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.9")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.7")
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("0.41")

            li_i += 1
            .TextMatrix(li_i, 0) = "Globe, single port"
            .TextMatrix(li_i, 1) = "6 V-port plug"
            .TextMatrix(li_i, 2) = "Open or close"
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.9")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.7")
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("0.30")

            li_i += 1
            ' This row and the next have the same valve and trim text and differ only in flow
            ' direction. The column merges later show the shared text as one cell, while FL, xT
            ' and FD stay separate per row.
            .TextMatrix(li_i, 0) = "Globe, single port"
            .TextMatrix(li_i, 1) = "Contoured plug (linear and equal percentage)"
            .TextMatrix(li_i, 2) = "Open"
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.9")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.72")
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("0.46")

            li_i += 1
            .TextMatrix(li_i, 0) = "Globe, single port"
            .TextMatrix(li_i, 1) = "Contoured plug (linear and equal percentage)"
            .TextMatrix(li_i, 2) = "Close"
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.8")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.55")
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("1")

            li_i += 1
            .TextMatrix(li_i, 0) = "Globe, single port"
            .TextMatrix(li_i, 1) = "60 equal diameter hole driller cage"
            .TextMatrix(li_i, 2) = "Outward or inward (3)"
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.9")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.68")
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("0.13")

            li_i += 1
            .TextMatrix(li_i, 0) = "Globe, single port"
            .TextMatrix(li_i, 1) = "120 equal diameter hole driller cage"
            .TextMatrix(li_i, 2) = "Outward or inward (3)"
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.9")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.68")
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("0.09")

            li_i += 1
            .TextMatrix(li_i, 0) = "Globe, single port"
            .TextMatrix(li_i, 1) = "Characterized cage, 4-port"
            .TextMatrix(li_i, 2) = "Outward (3)"
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.9")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.75")
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("0.41")

            li_i += 1
            .TextMatrix(li_i, 0) = "Globe, single port"
            .TextMatrix(li_i, 1) = "Characterized cage, 4-port"
            .TextMatrix(li_i, 2) = "Inward (3)"
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.85")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.7")
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("0.41")

            li_i += 1
            ' The double port rows start a new valve group in column 0, so the merge in that
            ' column stops at the end of the single port rows.
            .TextMatrix(li_i, 0) = "Globe, double port"
            .TextMatrix(li_i, 1) = "Ported plug"
            .TextMatrix(li_i, 2) = "Inlet between seats"
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.9")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.75")
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("0.28")

            li_i += 1
            .TextMatrix(li_i, 0) = "Globe, double port"
            .TextMatrix(li_i, 1) = "Contoured plug"
            .TextMatrix(li_i, 2) = "Either direction"
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.85")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.7")
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("0.32")

            li_i += 1
            ' The angle rows repeat the trim names used for single port globes. They are separate
            ' rows because the valve type in column 0 differs, and several of their values differ
            ' too.
            .TextMatrix(li_i, 0) = "Globe, angle"
            .TextMatrix(li_i, 1) = "Contoured plug (linear and equal percentage)"
            .TextMatrix(li_i, 2) = "Open"
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.9")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.72")
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("0.46")

            li_i += 1
            .TextMatrix(li_i, 0) = "Globe, angle"
            .TextMatrix(li_i, 1) = "Contoured plug (linear and equal percentage)"
            .TextMatrix(li_i, 2) = "Close"
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.8")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.65")
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("1.0")

            li_i += 1
            .TextMatrix(li_i, 0) = "Globe, angle"
            .TextMatrix(li_i, 1) = "Characterized cage, 4-port"
            .TextMatrix(li_i, 2) = "Outward (3)"
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.9")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.65")
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("0.41")

            li_i += 1
            .TextMatrix(li_i, 0) = "Globe, angle"
            .TextMatrix(li_i, 1) = "Characterized cage, 4-port"
            .TextMatrix(li_i, 2) = "Inward (3)"
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.85")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.60")
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("0.41")

            li_i += 1
            .TextMatrix(li_i, 0) = "Globe, angle"
            .TextMatrix(li_i, 1) = "Venturi"
            .TextMatrix(li_i, 2) = "Close"
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.5")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.2")
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("1.0")


            li_i += 1
            .TextMatrix(li_i, 0) = "Globe, small flow trim"
            .TextMatrix(li_i, 1) = "V-notch"
            .TextMatrix(li_i, 2) = "Open"
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.98")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.84")
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("0.7")

            li_i += 1
            .TextMatrix(li_i, 0) = "Globe, small flow trim"
            .TextMatrix(li_i, 1) = "Flat seat (short travel)"
            .TextMatrix(li_i, 2) = "Close"
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.85")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.7")
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("0.3")

            li_i += 1
            .TextMatrix(li_i, 0) = "Globe, small flow trim"
            .TextMatrix(li_i, 1) = "Tapered needle"
            .TextMatrix(li_i, 2) = "Open"
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.95")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.84")
            ' "User" is not a number. What it shows as and what FD becomes for this row both
            ' depend on how CDecimalRead and CSingle treat non-numeric text.
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("User")

            li_i += 1
            .TextMatrix(li_i, 0) = "Rotary"
            .TextMatrix(li_i, 1) = "Eccentric spherical plug"
            .TextMatrix(li_i, 2) = "Open"
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.85")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.6")
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("0.42")

            li_i += 1
            .TextMatrix(li_i, 0) = "Rotary"
            .TextMatrix(li_i, 1) = "Eccentric spherical plug"
            .TextMatrix(li_i, 2) = "Close"
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.68")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.4")
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("0.42")

            li_i += 1
            .TextMatrix(li_i, 0) = "Rotary"
            .TextMatrix(li_i, 1) = "Eccentric conical plug"
            .TextMatrix(li_i, 2) = "Open"
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.77")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.54")
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("0.44")

            li_i += 1
            .TextMatrix(li_i, 0) = "Rotary"
            .TextMatrix(li_i, 1) = "Eccentric conical plug"
            .TextMatrix(li_i, 2) = "Close"
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.79")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.55")
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("0.44")

            li_i += 1
            ' The butterfly, high performance butterfly and ball rows all give "Either" as the
            ' flow direction, so each trim has one row with a single set of values.
            .TextMatrix(li_i, 0) = "Butterfly (centered shaft)"
            .TextMatrix(li_i, 1) = "Swing-through (70 deg.)"
            .TextMatrix(li_i, 2) = "Either"
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.62")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.35")
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("0.57")

            li_i += 1
            .TextMatrix(li_i, 0) = "Butterfly (centered shaft)"
            .TextMatrix(li_i, 1) = "Swing-through (60 deg.)"
            .TextMatrix(li_i, 2) = "Either"
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.70")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.42")
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("0.5")

            li_i += 1
            .TextMatrix(li_i, 0) = "Butterfly (centered shaft)"
            .TextMatrix(li_i, 1) = "Fluted vane"
            .TextMatrix(li_i, 2) = "Either"
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.67")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.38")
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("0.3")

            li_i += 1
            .TextMatrix(li_i, 0) = "High Performance Butterfly (eccentric shaft)"
            .TextMatrix(li_i, 1) = "Offseat seat (70 deg.)"
            .TextMatrix(li_i, 2) = "Either"
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.67")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.35")
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("0.57")

            li_i += 1
            .TextMatrix(li_i, 0) = "Ball"
            .TextMatrix(li_i, 1) = "Full bore (70 deg.)"
            .TextMatrix(li_i, 2) = "Either"
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.74")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.42")
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("0.99")

            li_i += 1
            .TextMatrix(li_i, 0) = "Ball"
            .TextMatrix(li_i, 1) = "Segmented ball"
            .TextMatrix(li_i, 2) = "Either"
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.6")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.3")
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("0.98")

            li_i += 1
            .TextMatrix(li_i, 0) = "Globe and angle"
            .TextMatrix(li_i, 1) = "Multistage Multipath, 2"
            .TextMatrix(li_i, 2) = "Either"
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.97")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.812")
            ' The seven multistage rows from here on give "N/A" for FD. That text passes through
            ' the same helpers as "User" does, and only FL and xT carry numbers for these rows.
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("N/A")

            li_i += 1
            .TextMatrix(li_i, 0) = "Globe and angle"
            .TextMatrix(li_i, 1) = "Multistage Multipath, 3"
            .TextMatrix(li_i, 2) = "Either"
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.99")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.888")
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("N/A")

            li_i += 1
            .TextMatrix(li_i, 0) = "Globe and angle"
            .TextMatrix(li_i, 1) = "Multistage Multipath, 4"
            .TextMatrix(li_i, 2) = "Either"
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.99")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.925")
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("N/A")

            li_i += 1
            .TextMatrix(li_i, 0) = "Globe and angle"
            .TextMatrix(li_i, 1) = "Multistage Multipath, 5"
            .TextMatrix(li_i, 2) = "Either"
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.99")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.960")
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("N/A")

            li_i += 1
            .TextMatrix(li_i, 0) = "Globe and angle"
            .TextMatrix(li_i, 1) = "Multistage Single path, 2"
            .TextMatrix(li_i, 2) = "Either"
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.97")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.896")
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("N/A")

            li_i += 1
            .TextMatrix(li_i, 0) = "Globe and angle"
            .TextMatrix(li_i, 1) = "Multistage Single path, 3"
            .TextMatrix(li_i, 2) = "Either"
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.99")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.935")
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("N/A")

            li_i += 1
            .TextMatrix(li_i, 0) = "Globe and angle"
            .TextMatrix(li_i, 1) = "Multistage Single path, 4"
            .TextMatrix(li_i, 2) = "Either"
            .TextMatrix(li_i, 3) = CommonNumbers.CDecimalRead("0.99")
            .TextMatrix(li_i, 4) = CommonNumbers.CDecimalRead("0.960")
            .TextMatrix(li_i, 5) = CommonNumbers.CDecimalRead("N/A")

            ' Merging is turned on only for the valve type and trim type columns. Adjacent rows
            ' with the same text there show one spanning cell, for example the first nine "Globe,
            ' single port" rows.
            .MergeCol(0) = True
            .MergeCol(1) = True

            ' The cursor starts on the header cell, so no data row is highlighted and the values
            ' stay unset until the user picks a row.
            .Row = 0
            .Col = 0

        End With

    End Sub 

    '   Purpose: handle mouse wheel movements in the grid

    Private Sub GRD_Table2_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GRD_Table2.MouseWheel
        ' Each wheel notch scrolls five rows, and the size of Delta is ignored. Scrolling up is
        ' allowed only while TopRow is at least 1, and scrolling down only while BottomRow is
        ' below Rows.
        With GRD_Table2
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With
    End Sub

    '   Purpose: highlights column and enables transfer button
    Private Sub GRD_Table2_AfterRowColChange(eventSender As System.Object, eventArgs As C1.Win.C1FlexGrid.RangeEventArgs) Handles GRD_Table2.AfterRowColChange

        ' li_c walks the numeric columns, from 3 up to the last column.
        Dim li_c As Integer

        ' Any row below the header enables the transfer button. Nothing in this form disables it
        ' again, so it stays on for the rest of the dialog.
        If eventArgs.NewRange.r1 > 0 Then
            BTN_Transfer.Enabled = True
        End If

        ' Only columns 3 to 5 (FL, xT, FD) are colored, so the highlight marks just the values
        ' that will be transferred. The header row 0 is skipped on both sides.
        For li_c = 3 To GRD_Table2.Cols - 1
            ' The previous row's numeric cells are reset to white before the new row is colored.
            ' For example, moving from row 4 to row 5 clears cells (4,3) to (4,5) and colors cells
            ' (5,3) to (5,5).
            If eventArgs.OldRange.r1 <> 0 Then GRD_Table2.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, eventArgs.OldRange.r1, li_c) = System.Drawing.Color.White
            If eventArgs.NewRange.r1 <> 0 Then GRD_Table2.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, eventArgs.NewRange.r1, li_c) = System.Drawing.SystemColors.Info
        Next

        With GRD_Table2
            ' The fields are reparsed on every row or column change, so they always match the row
            ' holding the cursor. A move within the same row writes the same values again.
            FL = CommonNumbers.CSingle(.TextMatrix(eventArgs.NewRange.r1, 3), False, False)
            XT = CommonNumbers.CSingle(.TextMatrix(eventArgs.NewRange.r1, 4), False, False)
            FD = CommonNumbers.CSingle(.TextMatrix(eventArgs.NewRange.r1, 5), False, False)
        End With

    End Sub

End Class
