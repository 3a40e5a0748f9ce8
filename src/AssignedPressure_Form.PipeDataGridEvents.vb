' Handles keyboard movement, drawing, hover hints and value checks for the pipe data grid on the
' assigned pressure form. Cells from row 1 and column 2 onward must hold numbers, and columns 2
' and 3 must also not be negative. The same two tests drive four things: a warning icon drawn in
' the cell, a hover hint, a message box from the whole-grid check, and a message box during a
' single edit. Right-clicking a row header shows the popup for that row's pipe, and releasing the
' button hides it.
Imports DevExpress.Utils
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class AssignedPressure_Form
    Inherits System.Windows.Forms.Form

#Region "Testtooltip ============================================="

#End Region

    ''' <summary>
    ''' While a cell is being edited, Right, Left and Enter move the selection. At the grid's edge
    ''' the same cell is reselected and editing ends instead. For example, with Cols = 5, pressing
    ''' Right in column 4 ends the edit.
    ''' </summary>
    Private Sub GRD_PipeData_KeyDownEdit _
     (ByVal eventSender As Object,
      ByVal e As KeyEditEventArgs) Handles GRD_PipeData.KeyDownEdit
        Dim grid = Me.GRD_PipeData

        If e.KeyCode = Keys.Right Then
            If e.Col < grid.Cols - 1 Then
                grid.Select(e.Row, grid.Col + 1)
            Else
                grid.Select(e.Row, e.Col)
                grid.FinishEditing()
            End If
        ElseIf e.KeyCode = Keys.Left Then
            ' Left stops at column 1, so column 0 is never entered by this key.
            If e.Col > 1 Then
                grid.Select(e.Row, grid.Col - 1)
            Else
                grid.Select(e.Row, e.Col)
                grid.FinishEditing()
            End If
        ElseIf e.KeyCode = Keys.Enter Then
            ' Enter moves down one row. On the last row it ends the edit instead of wrapping.
            If e.Row < grid.Rows - 1 Then
                grid.Select(e.Row + 1, grid.Col)
            Else
                grid.Select(e.Row, e.Col)
                grid.FinishEditing()
            End If
        End If

    End Sub

#Region "GRD_PipeData Events"

    Private Sub GRD_PipeData_MouseDown _
        (ByVal eventSender As Object,
         ByVal eventArgs As System.Windows.Forms.MouseEventArgs _
        ) Handles GRD_PipeData.MouseDown

        If eventArgs.Button = MouseButtons.Right Then
            Try
                'Get pipe number of selected field
                If eventArgs.X < GRD_PipeData.ColWidth(0) And eventArgs.Y > GRD_PipeData.RowHeight(0) _
                    And CurrentJctIndex > 0 _
                Then
                    ' The pipe number is looked up from the click's vertical position.
                    Dim PipeNumber As Integer = GridPipeNumber(GRD_PipeData, eventArgs.Y)

                    globalToolTipShow(ComponentData.objtypesEnum.objtypePipe, PipeNumber, GRD_PipeData, GlobalDeclarations.PopUpConstants.popupSelectData, False)
                End If
            Catch ex As Exception
            End Try

        End If

    End Sub

    Private Sub GRD_PipeData_MouseUp _
        (ByVal eventSender As Object,
         ByVal eventArgs As System.Windows.Forms.MouseEventArgs _
        ) Handles GRD_PipeData.MouseUp

        ' Errors are skipped only when EXE_Mode is set.
        If EXE_Mode Then On Error Resume Next

        If eventArgs.Button = MouseButtons.Right Then
            globalToolTip.Hide()
        End If

    End Sub

    Private Sub GRD_PipeData_DrawCell _
            (ByVal eventSender As Object, ByVal e As OwnerDrawCellEventArgs) _
            Handles GRD_PipeData.OwnerDrawCell
        Dim CellString_Renamed As String
        Dim my_x, myy As Integer
        Dim myimagesize As Size = New Size(16, 16)

        Dim r As Rectangle

        ' The header row and columns 0 and 1 keep the grid's default drawing.
        If e.Row < 1 Or e.Col < 2 Then Exit Sub

        'Leave as is for first two columns
        CellString_Renamed = GRD_PipeData.GetData(e.Row, e.Col)

        ' The 16x16 icon sits 5 px from the right edge and is centred vertically. For bounds Right
        ' = 200, Top = 100 and Height = 20, that gives x = 179 and y = 102.
        my_x = e.Bounds.Right - myimagesize.Width - 5
        myy = e.Bounds.Top + (e.Bounds.Height - myimagesize.Height) / 2
        r = New Rectangle(my_x, myy, myimagesize.Width, myimagesize.Height)

        If Not IsNumeric(CellString_Renamed) Then 'colored x
            ' The cell's normal content is drawn first and the icon is drawn over it. Handled =
            ' True stops the grid from drawing the cell again on top.
            e.DrawCell()
            e.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, r)
            e.Handled = True
        Else
            ' Negatives are flagged only in columns 2 and 3; later columns may hold negative
            ' numbers. When no branch applies, Handled stays false and the grid draws the cell
            ' itself.
            If CommonNumbers.CSingle(CellString_Renamed) < 0 And (e.Col = 2 Or e.Col = 3) Then
                'Messed up result
                e.DrawCell()
                e.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, r)
                e.Handled = True
            Else
                'nothing special
            End If
        End If

    End Sub

    Private Sub ShowTooltip( _
        ByVal Title As String, _
        ByVal Tip As String, _
        Optional ByVal Image As System.Drawing.Bitmap = Nothing _
    )

        ' The hint appears 10 px right of and 30 px above the cursor. AutoHide is off, so it stays
        ' until HideHint is called when the mouse leaves the cell.
        Dim TipPoint As Point = Cursor.Position
        TipPoint.X += 10
        TipPoint.Y -= 30
        Dim e As New ToolTipControllerShowEventArgs
        e.AllowHtmlText = DevExpress.Utils.DefaultBoolean.True
        e.Title = Title
        e.ToolTip = Tip
        e.ImageOptions.Image = Image
        e.ShowBeak = True
        e.AutoHide = False
        TTController.ShowHint(e, TipPoint)

    End Sub

    ''' <summary>
    ''' Scans row by row from row 1 and column 2, using the same tests as the cell drawing. It stops
    ''' at the first bad cell, shows a single message and returns. ErrorsExist is only ever set to
    ''' True here, so its value on entry stands when every cell passes.
    ''' </summary>
    Private Sub CheckGRD_PipeData(ByRef ErrorsExist As Boolean)

        Dim RowIndex As Integer
        Dim ColIndex As Integer
        Dim CellString_Renamed As String
        Dim msg As String = ""

        For RowIndex = 1 To Me.GRD_PipeData.Rows - 1
            For ColIndex = 2 To Me.GRD_PipeData.Cols - 1
                CellString_Renamed = CStr(GRD_PipeData.GetData(RowIndex, ColIndex))

                If Not IsNumeric(CellString_Renamed) Then
                    msg = "Only real numbers are allowed for loss factors."
                    msg = msg & " Please enter a new loss factor."

                    ErrorsExist = True

                    ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                    Exit Sub

                Else
                    If CommonNumbers.CSingle(CellString_Renamed) < 0 And (ColIndex = 2 Or ColIndex = 3) Then

                        msg = "Loss factors cannot be negative."
                        msg = msg & " Please enter a new loss factor."

                        ErrorsExist = True

                        ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                        Exit Sub

                    End If

                End If
            Next ColIndex
        Next RowIndex

    End Sub
    Private Sub GRD_PipeData_EnterCell(ByVal sender As Object, ByVal e As RowColEventArgs) Handles _
       GRD_PipeData.MouseEnterCell

        Dim CellString_Renamed As String

        ' Only cells that fail a test get a hint on hover; valid cells show nothing.
        If e.Row < 1 Or e.Col < 2 Then Exit Sub

        'Leave as is for first two columns
        CellString_Renamed = CStr(GRD_PipeData.GetData(e.Row, e.Col))
        With GRD_PipeData
            If Not IsNumeric(CellString_Renamed) Then
                ShowTooltip("", "This field must be a real number.")
            Else
                If CommonNumbers.CSingle(CellString_Renamed) < 0 And (e.Col = 2 Or e.Col = 3) Then
                    ShowTooltip("", "Loss factors cannot be negative. Please enter a new loss factor.")
                Else
                    'nothing special
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' This one handler serves all three grids, hiding whatever hint is open.
    ''' </summary>
    Private Sub GRD_PipeData_LeaveCell(sender As Object, e As RowColEventArgs) Handles GRD_PipeData.MouseLeaveCell, GRD_TransientData_SecondTransient.MouseLeaveCell, _
        GRD_TransientData_FirstTransient.MouseLeaveCell
        TTController.HideHint()
    End Sub

    Private Sub GRD_PipeData_ValidateEdit _
             (ByVal eventSender As Object,
              ByVal eventArgs As C1.Win.C1FlexGrid.ValidateEditEventArgs)

        Dim msg As String

        With GRD_PipeData

            ' An empty entry is replaced by "0" and accepted without any message.
            If String.IsNullOrEmpty(.EditText) Then
                .EditText = "0"
            Else

                If Not IsNumeric(.EditText) Then
                    msg = "Only real numbers are allowed for loss factors. Please enter a new loss factor."
                    ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)

                    ' Setting Cancel rejects the entered text after the message is shown.
                    eventArgs.Cancel = True
                    Exit Sub

                Else
                    ' This is the same negative-value rule as the drawing and the whole-grid
                    ' check, limited to columns 2 and 3.
                    If CommonNumbers.CSingle(.EditText) < 0 And (eventArgs.Col = 2 Or eventArgs.Col = 3) Then

                        msg = "Loss factors cannot be negative. Please enter a new loss factor."
                        ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)

                        eventArgs.Cancel = True
                        Exit Sub

                    End If

                End If
            End If

            eventArgs.Cancel = False

        End With

    End Sub

#End Region

End Class
