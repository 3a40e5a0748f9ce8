' On load the page sets fonts, gives the symbol grid three columns and one fixed header row,
' appends one row per workspace symbol through AddSymbolRow, then fills the scaling box and the
' performance mode check box. Rows follow the order of the AddSymbolRow calls, so row 1 is the
' closed junction symbol and row 9 the outflow symbol.
Imports C1.Win.C1FlexGrid.Classic

''' <summary>
''' Options page for the workspace symbols (the characters marking closed junctions and pipes,
''' fittings, transients, goal seek items and flow in or out), the background picture scaling
''' and performance mode. Filled from WorkspacePref when loaded; UserOptions_Form reads the
''' controls back.
''' </summary>
Friend Class OptionsWkspOther_UC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Columns of GRD_Symbols: description, use the symbol (check box), symbol character.
    ''' </summary>
    Friend Const CLMN_DESCRIPTION As Integer = 0
    Friend Const CLMN_CHECK As Integer = 1
    Friend Const CLMN_CHARTER As Integer = 2

    Friend WithEvents GRD_Symbols As C1FlexGridClassic
    Friend WithEvents LBL_BackgroundScaling As Label
    Friend WithEvents TXT_BackgroundScaling As TextBox
    Friend WithEvents CHK_PerformanceMode As CheckBox

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.GRD_Symbols = New C1FlexGridClassic()
        Me.LBL_BackgroundScaling = New Label()
        Me.TXT_BackgroundScaling = New TextBox()
        Me.CHK_PerformanceMode = New CheckBox()
        CType(Me.GRD_Symbols, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.GRD_Symbols.Location = New Point(8, 8)
        Me.GRD_Symbols.Name = "GRD_Symbols"
        Me.GRD_Symbols.Size = New Size(390, 230)
        Me.GRD_Symbols.TabIndex = 0
        Me.LBL_BackgroundScaling.AutoSize = True
        Me.LBL_BackgroundScaling.Location = New Point(8, 252)
        Me.LBL_BackgroundScaling.Text = "Background picture scaling:"
        Me.TXT_BackgroundScaling.Location = New Point(170, 249)
        Me.TXT_BackgroundScaling.Name = "TXT_BackgroundScaling"
        Me.TXT_BackgroundScaling.Size = New Size(70, 20)
        Me.TXT_BackgroundScaling.TabIndex = 1
        Me.CHK_PerformanceMode.AutoSize = True
        Me.CHK_PerformanceMode.Location = New Point(10, 280)
        Me.CHK_PerformanceMode.Name = "CHK_PerformanceMode"
        Me.CHK_PerformanceMode.TabIndex = 2
        Me.CHK_PerformanceMode.Text = "Performance mode (faster drawing of large models)"
        Me.Controls.AddRange(New Control() {Me.GRD_Symbols, Me.LBL_BackgroundScaling, Me.TXT_BackgroundScaling, Me.CHK_PerformanceMode})
        Me.Name = "OptionsWkspOther_UC"
        Me.Size = New Size(410, 310)
        CType(Me.GRD_Symbols, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Sub OptionsWkspOther_UC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CommonControls.SetFonts(Me)
        With ComponentData.WorkspacePref
            With GRD_Symbols
                .Cols = 3
                ' With one row that is fixed, the grid holds only the header, and AddSymbolRow
                ' grows it from there.
                .Rows = 1
                .FixedRows = 1
                .FixedCols = 0
                .TextMatrix(0, CLMN_DESCRIPTION) = "Symbol"
                .TextMatrix(0, CLMN_CHECK) = "Show"
                .TextMatrix(0, CLMN_CHARTER) = "Character"
            End With
            AddSymbolRow("Closed junction", .ClosedJctSymbol)
            AddSymbolRow("Closed pipe", .ClosedPipeSymbol)
            AddSymbolRow("Pipe fitting", .PipeFittingSymbol)
            AddSymbolRow("Transient data exists", .TransientExistsSymbol)
            AddSymbolRow("Transient special condition", .TransientSpecialConditionSymbol)
            AddSymbolRow("Goal seek variable", .GSCVariable)
            AddSymbolRow("Goal seek goal", .GSCGoal)
            AddSymbolRow("Inflow", .InflowSymbol)
            AddSymbolRow("Outflow", .OutflowSymbol)
            ' A stored scaling of zero or less is shown as 1. For example, 0 shows "1" and 2.5
            ' shows "2.5".
            TXT_BackgroundScaling.Text = CStr(If(.BackgroundPictureScaling > 0, .BackgroundPictureScaling, 1))
            CHK_PerformanceMode.Checked = .PerformanceMode
        End With
        ' Runs after every row is added, so the column widths fit the longest description and the
        ' header texts.
        GRD_Symbols.AutoSizeCols()
    End Sub

    ''' <summary>
    ''' A blank symbol means the symbol is not shown.
    ''' </summary>
    Private Sub AddSymbolRow(ByVal description As String, ByVal symbol As Char)
        With GRD_Symbols
            ' Each call adds one row and writes to the new last row. The first call grows the grid
            ' from 1 to 2 rows and fills row 1.
            .Rows = .Rows + 1
            Dim r As Integer = .Rows - 1
            .TextMatrix(r, CLMN_DESCRIPTION) = description
            ' A space and Nothing (character code 0) both count as blank: the character cell is
            ' left empty and the Show box unchecked. Any other character is shown and its box
            ' checked.
            .TextMatrix(r, CLMN_CHARTER) = If(symbol = " "c OrElse symbol = Nothing, "", CStr(symbol))
            .Cell(CellPropertySettings.flexcpChecked, r, CLMN_CHECK) = If(symbol = " "c OrElse symbol = Nothing, CellCheckedSettings.flexUnchecked, CellCheckedSettings.flexChecked)
        End With
    End Sub

End Class
