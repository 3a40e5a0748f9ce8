''' <summary>
''' A user control that shows the sizing preference settings and lets the user pick the five sizing
''' colors in a two-column grid. On load it fills the position combo, builds the grid labels, then
''' copies colors from ComponentData.SizingPrefs into both the grid cells and SelectedColors.
''' Clicking a color cell's button or BTN_SetColors opens the shared color dialog on FORMMDI and
''' writes the choice back through UpdateColor. SelectedColors index i always mirrors grid row i +
''' 1, so row 3 ("Do Not Size") maps to SelectedColors(2).
''' </summary>
Friend Class OptionsSizingPrefs_UC
    'Class to create color palette for sizing

    Friend SelectedColors As List(Of Color)

    Private Sub OptionsSizingPrefs_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The combo item values 0 and 1 are what SNPOrientation is matched against when the
        ' preferences are loaded.
        With CMB_SNaP_Pos
            .BindStart()
            .RENVEVIAList.Clear()
            .RENVEVIAList.Add(New AFTListItem("Bottom", 0))
            .RENVEVIAList.Add(New AFTListItem("Top", 1))
            .BindEnd()
        End With

        ' Five placeholder entries are created first because LoadColorsFromPrefs and UpdateColor
        ' assign by index, which would fail on an empty list.
        SelectedColors = New List(Of Color)
        For i = 0 To 4
            SelectedColors.Add(Color.White)
        Next i

        ' The grid must be built before the preferences load, since loading writes background
        ' colors into rows 1 to 5.
        Setup_Sizing_Colors_Grid()
        Load_Sizing_Prefs()
    End Sub

    Private Sub Load_Sizing_Prefs()

        LoadColorsFromPrefs()

        ' Selects the combo item whose value equals the stored orientation, so 0 shows Bottom and
        ' 1 shows Top.
        CMB_SNaP_Pos.RENVEVIAListSetSelectedItem(ComponentData.SizingPrefs.SNPOrientation, True)
        CHK_CandSetContinuityCol.Checked = ComponentData.SizingPrefs.ShowCandSetContDiscCol

    End Sub

    Private Sub Setup_Sizing_Colors_Grid()
        With GRD_SizingColors
            ' Six rows give one fixed header row plus five color rows; the fixed first column
            ' holds the labels and column 1 holds the color swatches.
            .Rows = 6
            .FixedRows = 1
            .Cols = 2
            .FixedCols = 1
            .Row = 0
            .Col = 0
            .Text = "Parameter"
            .Col = 1
            .Text = "Color"
            .Col = 0
            .Row = 1
            .Text = "Sizing Option - Size"
            .Row = 2
            .Text = "Sizing Option - Cost Report Only"
            .Row = 3
            .Text = "Sizing Option - Do Not Size"
            .Row = 4
            .Text = "Common Size Group - Grouped"
            .Row = 5
            .Text = "Common Size Group - Not in Group"
        End With
        SizeGridGeneric(GRD_SizingColors, 5, 0, False, False)
    End Sub

    ''' <summary>
    ''' Reads each of the five dictionary entries once per target, painting the swatch in column 1
    ''' and storing the same color at index row minus one.
    ''' </summary>
    Private Sub LoadColorsFromPrefs()

        With GRD_SizingColors
            .Col = 1
            .Row = 1
            .CellBackColor = ComponentData.SizingPrefs.SizingColors.Item(sizingColorsEnum.sizingColorSized)
            SelectedColors(0) = ComponentData.SizingPrefs.SizingColors.Item(sizingColorsEnum.sizingColorSized)
            .Row = 2
            .CellBackColor = ComponentData.SizingPrefs.SizingColors.Item(sizingColorsEnum.sizingColorCostOnly)
            SelectedColors(1) = ComponentData.SizingPrefs.SizingColors.Item(sizingColorsEnum.sizingColorCostOnly)
            .Row = 3
            .CellBackColor = ComponentData.SizingPrefs.SizingColors.Item(sizingColorsEnum.sizingColorNotSized)
            SelectedColors(2) = ComponentData.SizingPrefs.SizingColors.Item(sizingColorsEnum.sizingColorNotSized)
            .Row = 4
            .CellBackColor = ComponentData.SizingPrefs.SizingColors.Item(sizingColorsEnum.sizingColorCSG)
            SelectedColors(3) = ComponentData.SizingPrefs.SizingColors.Item(sizingColorsEnum.sizingColorCSG)
            .Row = 5
            .CellBackColor = ComponentData.SizingPrefs.SizingColors.Item(sizingColorsEnum.sizingColorNotInGroup)
            SelectedColors(4) = ComponentData.SizingPrefs.SizingColors.Item(sizingColorsEnum.sizingColorNotInGroup)

            ' Parks the current cell on the fixed header and scrolls to the top-left, so no swatch
            ' stays selected over its new color.
            .Col = 0
            .Row = 0
            .TopRow = 0
            .LeftCol = 0
        End With

    End Sub

    Private Sub UpdateColor(Row As Integer, NewColor As Color)

        With GRD_SizingColors

            'Clicked color box
            .Col = 1
            .Row = Row
            .CellBackColor = NewColor

            ' Row is a grid row (1 to 5), so subtracting one gives the matching SelectedColors
            ' index.
            SelectedColors.Item(Row - 1) = NewColor

            .Col = 0
            .Row = 0
            .TopRow = 0
            .LeftCol = 0

        End With

    End Sub

    Private Sub GRD_SizingColors_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_SizingColors.BeforeEdit

        ' Only swatch cells below the header may be edited; setting ComboList to "..." shows an
        ' ellipsis button, whose click is handled by CellButtonClick, while every other cell's
        ' edit is cancelled.
        If e.Col = 1 And e.Row > 0 Then
            GRD_SizingColors.ComboList = "..."
        Else
            GRD_SizingColors.ComboList = ""
            e.Cancel = True
        End If

    End Sub

    Private Sub GRD_SizingColors_BeforeMouseDown(sender As Object, e As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles GRD_SizingColors.BeforeMouseDown
        With GRD_SizingColors
            ' A press inside the label column turns off highlighting and the focus rectangle;
            ' presses further right restore them.
            If e.X < .ColWidth(0) Then
                .HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
                .FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
            Else
                .HighLight = C1.Win.C1FlexGrid.HighLightEnum.Always
                .FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Light
            End If
        End With
    End Sub

    Private Sub GRD_SizingColors_CellButtonClick(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_SizingColors.CellButtonClick
        If e.Col = 1 Then
            BTN_SetColors_Click(BTN_SetColors, New System.EventArgs)
        End If
    End Sub

    Private Sub BTN_SetColors_Click(sender As Object, e As EventArgs) Handles BTN_SetColors.Click

        Try

            Dim Row As Integer
            Dim ShowDialog As Boolean
            Dim UserResponse As DialogResult

            ShowDialog = True
            With GRD_SizingColors
                ' Row 0 is the header, which has no color to change, so nothing happens.
                If .Row <= 0 Then
                    Exit Sub
                Else
                    ' Moves the selection from the swatch to its label cell so the swatch's color
                    ' is not hidden by the selection highlight.
                    If .Col = 1 Then
                        .Col = 0
                        .Select(.Row, .Col)
                    End If
                    .HighLight = C1.Win.C1FlexGrid.HighLightEnum.Always
                    .FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
                    Row = .RowData(.Row)
                End If
            End With

            If ShowDialog Then

                'Create color dialog box
                With FORMMDI.CMDialogColor
                    ' Seeds the dialog with the row's current color; Cancel leaves both the grid
                    ' and SelectedColors unchanged.
                    .Color = SelectedColors(GRD_SizingColors.Row - 1)
                    .FullOpen = True
                    UserResponse = .ShowDialog()
                    If UserResponse = Windows.Forms.DialogResult.Cancel Then
                        Exit Sub
                    End If
                End With

            End If


            UpdateColor(GRD_SizingColors.Row, FORMMDI.CMDialogColor.Color)

        Catch

        End Try
    End Sub

    Private Sub BTN_ColorDefaults_Click(sender As Object, e As EventArgs) Handles BTN_ColorDefaults.Click

        ' Replaces the whole dictionary with defaults, including an output color that has no row
        ' in this grid, then repaints the grid from it.
        ComponentData.SizingPrefs.SizingColors = New Dictionary(Of sizingColorsEnum, Color)

        ComponentData.SizingPrefs.SizingColors.Add(sizingColorsEnum.sizingColorSized, Color.PaleGoldenrod)
        ComponentData.SizingPrefs.SizingColors.Add(sizingColorsEnum.sizingColorCostOnly, ControlPaint.Light(Color.BurlyWood))
        ComponentData.SizingPrefs.SizingColors.Add(sizingColorsEnum.sizingColorNotSized, Color.BurlyWood)
        ComponentData.SizingPrefs.SizingColors.Add(sizingColorsEnum.sizingColorCSG, Color.LightSteelBlue)
        ComponentData.SizingPrefs.SizingColors.Add(sizingColorsEnum.sizingColorNotInGroup, Color.LightBlue)

        ComponentData.SizingPrefs.SizingColors.Add(sizingColorsEnum.sizingColorOutputColorCustom, Color.PaleGoldenrod)

        LoadColorsFromPrefs()

    End Sub

    Private Sub GRD_SizingColors_MouseWheel(sender As Object, e As Windows.Forms.MouseEventArgs) Handles GRD_SizingColors.MouseWheel
        With GRD_SizingColors
            ' Each wheel notch scrolls three rows: up while the top row is not the header, down
            ' while the last visible row is before the row count.
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 3
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 3
            End If
        End With
    End Sub

End Class
