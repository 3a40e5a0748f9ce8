' Scales control fonts for the screen DPI, applies fixed grid settings across a control tree,
' starts binding on list controls, and reads and writes per-cell text colour, hatching, back
' colour, inversion and alignment on C1FlexGridClassic grids. SetFonts measures the DPI into the
' shared Graphics.CurrentDPI only while it is unset, then reuses it for every later form, and
' walks the control tree depth first. SetFormStyles and InitListControls walk the tree recursively
' in the same way. Each cell helper has a single-cell form and a rectangle form that loops over
' it. RENVEVIAGrid cells keep their attributes in the Custom cell data, other grids use the grid's
' own cell properties, and hatching and inversion exist only for RENVEVIAGrid.
Partial Module CommonControls
   Friend Sub SetFonts(ByVal frm As System.Windows.Forms.ContainerControl)
      ' This call comes before the DPI check, so it runs even when fonts are left alone at 96 DPI.
      elMod.FeatureStartAndStop("FormOpen", frm.Name, frm, False, 0UI, "")

      ' Comparing with Nothing tests for the unset default value, so the DPI comes from the first
      ' form that reaches here and stays fixed for all later calls.
      If Graphics.CurrentDPI = Nothing Then
         Using g As System.Drawing.Graphics = frm.CreateGraphics()
            Graphics.CurrentDPI = CInt(g.DpiX)
         End Using
      End If
      If Graphics.CurrentDPI = 96 Then
         Exit Sub ' Code assume fonts were set with 96 DPI settings - don't change for this DPI
      End If

      ' Children are rescaled before the form's own font changes. A listed child that still
      ' inherits the form's font is given an explicit scaled font first, so the later change to
      ' the form font does not scale it a second time. The form font is rebuilt from its family
      ' name and scaled size only, and it is not held to the 6.5 pt floor that child controls get.
      SetFonts(frm.Controls)
      ' Handle the form font itself
      frm.Font = New Font(frm.Font.FontFamily.Name, frm.Font.SizeInPoints * 96 / Graphics.CurrentDPI)

   End Sub

   Friend Sub SetFonts(ctrls As System.Windows.Forms.Control.ControlCollection)
      For Each c As Control In ctrls
         ' Child controls are handled before the control itself for the same reason as in the
         ' form-level overload: inherited fonts are fixed before the parent's font changes.
         If c.Controls.Count > 0 Then
            SetFonts(c.Controls)
         End If

         ' Select Case True runs the first Case whose expression is True. Only the listed types
         ' are rescaled, and other controls keep their font or keep inheriting it. The factor 96 /
         ' DPI shrinks fonts as DPI grows: at 120 DPI a 9 pt font becomes 9 × 96 / 120 = 7.2 pt.
         ' The Font constructor used here takes family and size only, so the new font has Regular
         ' style.
         Select Case True
            Case TypeOf c Is System.Windows.Forms.Label, _
                TypeOf c Is System.Windows.Forms.Button, _
                TypeOf c Is System.Windows.Forms.TextBox, _
                TypeOf c Is RENVEVIAListBox, _
                TypeOf c Is RENVEVIACheckedListBox, _
                TypeOf c Is RENVEVIAComboBox, _
                TypeOf c Is System.Windows.Forms.ListBox, _
                TypeOf c Is System.Windows.Forms.CheckedListBox, _
                TypeOf c Is System.Windows.Forms.ComboBox, _
                TypeOf c Is System.Windows.Forms.RadioButton, _
                TypeOf c Is System.Windows.Forms.CheckBox, _
                TypeOf c Is RENVEVIATableLayout, _
                TypeOf c Is System.Windows.Forms.GroupBox, _
                TypeOf c Is GraphDataMultiGraph_Form, _
                TypeOf c Is System.Windows.Forms.ToolStrip, _
                TypeOf c Is DevExpress.XtraTreeList.TreeList, _
                TypeOf c Is TableLayoutPanel, _
                TypeOf c Is RENVEVIAGrid, _
                TypeOf c Is C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
               c.Font = New Font(c.Font.FontFamily, c.Font.SizeInPoints * 96 / Graphics.CurrentDPI)
         End Select

         ' The floor applies to every control visited, listed or not. At 144 DPI an 8 pt font
         ' scales to 8 × 96 / 144 ≈ 5.33 pt and is raised to 6.5 pt.
         If c.Font.SizeInPoints < 6.5 Then   ' Don't set fonts too small - I got a case where the label font was being set to 0.1 and I have not been able to repo it.  This code will keep it legible.
            c.Font = New Font(c.Font.FontFamily.Name, 6.5)
         End If

      Next
   End Sub

   ''' <summary>
   ''' SourceControl is typed Object, so its Controls member is reached by late binding. An object
   ''' without that member raises an exception, which the empty Catch swallows.
   ''' </summary>
   Friend Sub SetFormStyles(SourceControl As Object, Optional TabLevel As Integer = 0)
      Try

         ' An XtraTabControl gets no settings of its own, but its child controls are still visited
         ' by the loop below.
         If TypeOf SourceControl Is DevExpress.XtraTab.XtraTabControl Then
            '      RE Tabbing - I'm leaving it in because it might have been here for a reason.  
            '      But I removed all TabPage4 references to it to avoid confusion 
            '      by other programmers 
         ElseIf TypeOf SourceControl Is C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Then
            ' HAVEN'T DONE ANY OF THE OTHER GRID CLASSES
            DirectCast(SourceControl, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic).VisualStyle = FORMMenus.GridStyle
            ' Sorting, in-place editing and column dragging are switched off, and Tab moves to the
            ' next cell, so these grids can be navigated but not rearranged or edited.
            DirectCast(SourceControl, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic).AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
            DirectCast(SourceControl, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic).EditOptions = C1.Win.C1FlexGrid.EditFlags.None
            DirectCast(SourceControl, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic).TabBehavior = C1.Win.C1FlexGrid.Classic.TabBehaviorSettings.NextCell
            DirectCast(SourceControl, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic).AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
            ' This replaces the grid font with FORMMDI's font. Whichever of this method and
            ' SetFonts runs last therefore decides the grid's font.
            DirectCast(SourceControl, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic).Font = FORMMDI.Font
         ElseIf TypeOf SourceControl Is RENVEVIAGrid Then
            DirectCast(SourceControl, RENVEVIAGrid).VisualStyle = FORMMenus.GridStyle
            DirectCast(SourceControl, RENVEVIAGrid).AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
            DirectCast(SourceControl, RENVEVIAGrid).EditOptions = C1.Win.C1FlexGrid.EditFlags.None
            DirectCast(SourceControl, RENVEVIAGrid).TabBehavior = C1.Win.C1FlexGrid.Classic.TabBehaviorSettings.NextCell
            DirectCast(SourceControl, RENVEVIAGrid).AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
            DirectCast(SourceControl, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic).Font = FORMMDI.Font
         ElseIf TypeOf SourceControl Is System.Windows.Forms.Form Then
            AddOrRemoveControlBox(SourceControl, False)
         End If

         ' Recursion goes into every child, including the children of grids and forms just styled.
         ' Each call has its own Try, so an exception stops only the rest of that control's
         ' subtree. The caller's loop goes on with the next sibling.
         For Each ctrl As System.Windows.Forms.Control In SourceControl.Controls

            SetFormStyles(ctrl, TabLevel)
         Next
      Catch ex As Exception
      End Try
   End Sub

   Public Sub InitListControls(ByVal c As Control)

      ' Only the children of c are checked, not c itself. An AFTListControl gets BindStart and
      ' then BindEnd, and its own child controls are not searched. Any other control that has
      ' children is searched recursively.
      For Each ctl As Control In c.Controls
         If TypeOf ctl Is AFTListControl Then
            DirectCast(ctl, AFTListControl).BindStart()
            DirectCast(ctl, AFTListControl).BindEnd()
         Else
            If ctl.Controls.Count > 0 Then
               InitListControls(ctl)
            End If
         End If
      Next

   End Sub

   ''' <summary>
   ''' Gives Heading the font name and size of Body in the given style. The old heading font is
   ''' disposed unless it is Body's font or the font inherited from Heading's parent.
   ''' </summary>
   Friend Sub SetHeadingFont(Heading As Control, Body As Control, Style As FontStyle)
      ' Heading.Font returns the parent's font when Heading has none of its own. The dispose check
      ' below compares with the parent's font for that reason.
      Dim OldFont As Drawing.Font = Heading.Font
      Heading.Font = New Drawing.Font(Body.Font.Name, Body.Font.Size, Style)
      ' A font inherited from the parent or shared with the body label is still in use elsewhere.
      If OldFont IsNot Body.Font AndAlso (Heading.Parent Is Nothing OrElse OldFont IsNot Heading.Parent.Font) Then OldFont.Dispose()
   End Sub

#Region "Text Color"
   Friend Sub SetGridTextColor(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef cellcolor As Drawing.Color, ByVal row1 As Integer, ByVal col1 As Integer, _
                               ByVal row2 As Integer, ByVal col2 As Integer)
      Dim iRow As Integer
      Dim iCol As Integer
      ' Both bounds are inclusive and the loops step by +1. If row2 < row1 or col2 < col1, no cell
      ' is touched. Rows 1 to 2 with columns 3 to 5 touch 2 × 3 = 6 cells. Each cell call has its
      ' own Try, so one failing cell does not stop the rest.
      For iRow = row1 To row2
         For iCol = col1 To col2
            SetGridTextColor(SourceGrid, cellcolor, iRow, iCol)
         Next iCol
      Next iRow
   End Sub

   Friend Sub SetGridTextColor(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef cellcolor As Drawing.Color, ByVal row As Integer, ByVal col As Integer)
      Try
         ' RENVEVIAGrid keeps its cell attributes in the Custom cell data. Other grids use the
         ' grid's own cell properties.
         If TypeOf SourceGrid Is RENVEVIAGrid Then
            With SourceGrid
               ' The Custom value is read into a local, changed, and then stored back through the
               ' Cell setter. Every RENVEVIAGrid branch in this module follows the same read,
               ' change and write pattern.
               Dim cell As RENVEVIAGrid.RENVEVIACellDataStruct = CType(SourceGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.Custom, row, col), RENVEVIAGrid.RENVEVIACellDataStruct)
               cell.TextColor = cellcolor
               ' TextColorSet marks the colour as explicitly set. ClearGridTextColor puts it back
               ' to False.
               cell.TextColorSet = True
               SourceGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.Custom, row, col) = cell
            End With
         Else
            ' ForeColor is set directly on the grid cell. An exception, such as one from a row or
            ' column outside the grid, is swallowed by the empty Catch.
            SourceGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.ForeColor, row, col) = cellcolor
         End If
      Catch ex As Exception

      End Try
   End Sub

   Friend Function GetGridTextColor(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal row As Integer, ByVal col As Integer) As Drawing.Color

      Try
         If TypeOf SourceGrid Is RENVEVIAGrid Then
            With SourceGrid
               ' TextColor is returned whether TextColorSet is True or not, so a cell cleared by
               ' ClearGridTextColor reads back as Black. If an exception is caught, the function
               ' ends without a Return and gives Color.Empty.
               Dim cell As RENVEVIAGrid.RENVEVIACellDataStruct = CType(SourceGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.Custom, row, col), RENVEVIAGrid.RENVEVIACellDataStruct)
               Return cell.TextColor
            End With
         Else
            ' Cell returns Object, which is converted to Color implicitly on return.
            Return SourceGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.ForeColor, row, col)
         End If
      Catch ex As Exception
      End Try
   End Function

   Friend Sub ClearGridTextColor(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal row1 As Integer, ByVal col1 As Integer, _
                               ByVal row2 As Integer, ByVal col2 As Integer)
      Dim iRow As Integer
      Dim iCol As Integer
      ' This uses the same inclusive row and column bounds as SetGridTextColor's range form. Each
      ' cell is cleared on its own.
      For iRow = row1 To row2
         For iCol = col1 To col2
            ClearGridTextColor(SourceGrid, iRow, iCol)
         Next iCol
      Next iRow
   End Sub

   Friend Sub ClearGridTextColor(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal row As Integer, ByVal col As Integer)
      Try
         If TypeOf SourceGrid Is RENVEVIAGrid Then
            With SourceGrid
               Dim cell As RENVEVIAGrid.RENVEVIACellDataStruct = CType(SourceGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.Custom, row, col), RENVEVIAGrid.RENVEVIACellDataStruct)
               ' A cleared RENVEVIAGrid cell keeps black as its stored text colour with
               ' TextColorSet False.
               cell.TextColor = Color.Black
               cell.TextColorSet = False
               SourceGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.Custom, row, col) = cell
            End With
         Else
            ' Grids other than RENVEVIAGrid get an explicit black fore colour.
            SourceGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.ForeColor, row, col) = Color.Black
         End If
      Catch ex As Exception
      End Try
   End Sub

#End Region

#Region "Hatching"
   Friend Sub SetGridHatchStyle(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef localstyle As System.Drawing.Drawing2D.HatchStyle, ByVal row1 As Integer, ByVal col1 As Integer, _
                                ByVal row2 As Integer, ByVal col2 As Integer)
      Dim iRow As Integer
      Dim iCol As Integer
      ' Bounds are inclusive, as in the other range helpers. On grids other than RENVEVIAGrid each
      ' cell call does nothing.
      For iRow = row1 To row2
         For iCol = col1 To col2
            SetGridHatchStyle(SourceGrid, localstyle, iRow, iCol)
         Next
      Next
   End Sub

   Friend Sub SetGridHatchStyle(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef localstyle As System.Drawing.Drawing2D.HatchStyle, ByVal row As Integer, ByVal col As Integer)
      Try
         ' Only RENVEVIAGrid cells can hold hatching. Other grids are left unchanged.
         If TypeOf SourceGrid Is RENVEVIAGrid Then
            With SourceGrid
               Dim cell As RENVEVIAGrid.RENVEVIACellDataStruct = CType(SourceGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.Custom, row, col), RENVEVIAGrid.RENVEVIACellDataStruct)
               ' Setting a style also turns hatching on. The existing HatchForeColor is kept, so
               ' after ClearGridHatching the hatch colour is Black.
               cell.HatchStyle = localstyle
               cell.UseHatchStyle = True
               SourceGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.Custom, row, col) = cell
            End With
         Else
         End If
      Catch ex As Exception
      End Try
   End Sub

   Friend Function GetGridHatchStyle(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal row As Integer, ByVal col As Integer) As System.Drawing.Drawing2D.HatchStyle
      Try
         If TypeOf SourceGrid Is RENVEVIAGrid Then
            With SourceGrid
               Dim cell As RENVEVIAGrid.RENVEVIACellDataStruct = CType(SourceGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.Custom, row, col), RENVEVIAGrid.RENVEVIACellDataStruct)
               Return cell.HatchStyle
            End With
         End If
      Catch ex As Exception
      End Try
      ' For grids other than RENVEVIAGrid, or on any exception, this returns 0
      ' (HatchStyle.Horizontal). Callers cannot tell that from a stored Horizontal.
      Return Nothing
   End Function

   Friend Sub SetGridHatchForeColor(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef cellcolor As Drawing.Color, ByVal row1 As Integer, ByVal col1 As Integer, _
                             ByVal row2 As Integer, ByVal col2 As Integer)
      Dim iRow As Integer
      Dim iCol As Integer
      For iRow = row1 To row2
         For iCol = col1 To col2
            SetGridHatchForeColor(SourceGrid, cellcolor, iRow, iCol)
         Next
      Next

   End Sub

   Friend Sub SetGridHatchForeColor(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef cellcolor As Drawing.Color, ByVal row As Integer, ByVal col As Integer)
      Try
         If TypeOf SourceGrid Is RENVEVIAGrid Then
            With SourceGrid
               Dim cell As RENVEVIAGrid.RENVEVIACellDataStruct = CType(SourceGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.Custom, row, col), RENVEVIAGrid.RENVEVIACellDataStruct)
               ' Setting only the colour also turns hatching on. After ClearGridHatching this
               ' leaves UseHatchStyle True with HatchStyle ForwardDiagonal and the given colour.
               cell.HatchForeColor = cellcolor
               cell.UseHatchStyle = True
               SourceGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.Custom, row, col) = cell
            End With
         Else
         End If
      Catch ex As Exception
      End Try
   End Sub

   ''' <summary>
   ''' For grids other than RENVEVIAGrid, or when an exception is caught, the function ends without
   ''' a Return and gives Color.Empty.
   ''' </summary>
   Friend Function GetGridHatchForeColor(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal row As Integer, ByVal col As Integer) As Drawing.Color
      Try
         If TypeOf SourceGrid Is RENVEVIAGrid Then
            With SourceGrid
               Dim cell As RENVEVIAGrid.RENVEVIACellDataStruct = CType(SourceGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.Custom, row, col), RENVEVIAGrid.RENVEVIACellDataStruct)
               Return cell.HatchForeColor
            End With
         End If
      Catch ex As Exception
      End Try
   End Function

   Friend Sub ClearGridHatching(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer)
      Dim iRow As Integer
      Dim iCol As Integer
      For iRow = row1 To row2
         For iCol = col1 To col2
            ClearGridHatching(SourceGrid, iRow, iCol)
         Next
      Next

   End Sub

   Friend Sub ClearGridHatching(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal row As Integer, ByVal col As Integer)
      Try
         If TypeOf SourceGrid Is RENVEVIAGrid Then
            With SourceGrid
               Dim cell As RENVEVIAGrid.RENVEVIACellDataStruct = CType(SourceGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.Custom, row, col), RENVEVIAGrid.RENVEVIACellDataStruct)
               ' Clearing leaves ForwardDiagonal and Black behind with UseHatchStyle False. A
               ' later call to just one of the two hatch setters turns hatching back on with the
               ' other field at this default.
               cell.HatchStyle = Drawing2D.HatchStyle.ForwardDiagonal
               cell.HatchForeColor = Color.Black
               cell.UseHatchStyle = False
               SourceGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.Custom, row, col) = cell
            End With
         Else
         End If
      Catch ex As Exception

      End Try
   End Sub

#End Region

#Region "Cell Color"

   Friend Sub SetGridCellColor(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef cellcolor As Drawing.Color, ByVal row1 As Integer, ByVal col1 As Integer, _
                               ByVal row2 As Integer, ByVal col2 As Integer)
      Dim iRow As Integer
      Dim iCol As Integer
      For iRow = row1 To row2
         For iCol = col1 To col2
            SetGridCellColor(SourceGrid, cellcolor, iRow, iCol)
         Next iCol
      Next iRow
   End Sub

   Friend Sub SetGridCellColor(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef cellcolor As Drawing.Color, ByVal row As Integer, ByVal col As Integer)
      Try
         If TypeOf SourceGrid Is RENVEVIAGrid Then
            With SourceGrid
               Dim cell As RENVEVIAGrid.RENVEVIACellDataStruct = CType(SourceGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.Custom, row, col), RENVEVIAGrid.RENVEVIACellDataStruct)
               ' Only BackColor changes here. No flag is set, unlike the text-colour and hatch
               ' setters.
               cell.BackColor = cellcolor
               SourceGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.Custom, row, col) = cell
            End With
         Else
            SourceGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.BackColor, row, col) = cellcolor
         End If
      Catch ex As Exception

      End Try
   End Sub

   Friend Function GetGridCellColor(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal row As Integer, ByVal col As Integer) As Drawing.Color

      ' On an exception the function ends without a Return, so the caller gets Color.Empty rather
      ' than an error.
      Try
         If TypeOf SourceGrid Is RENVEVIAGrid Then
            With SourceGrid
               Dim cell As RENVEVIAGrid.RENVEVIACellDataStruct = CType(SourceGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.Custom, row, col), RENVEVIAGrid.RENVEVIACellDataStruct)
               Return cell.BackColor
            End With
         Else
            Return SourceGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.BackColor, row, col)
         End If
      Catch ex As Exception
      End Try
   End Function

   Friend Sub SetGridFixedBackColor(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef cellcolor As Drawing.Color, ByVal row1 As Integer, ByVal col1 As Integer, _
                               ByVal row2 As Integer, ByVal col2 As Integer)
      Dim iRow As Integer
      Dim iCol As Integer
      For iRow = row1 To row2
         For iCol = col1 To col2
            SetGridFixedBackColor(SourceGrid, cellcolor, iRow, iCol)
         Next iCol
      Next iRow
   End Sub

   Friend Sub SetGridFixedBackColor(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef cellcolor As Drawing.Color, ByVal row As Integer, ByVal col As Integer)
      Try
         If TypeOf SourceGrid Is RENVEVIAGrid Then
            With SourceGrid
               ' FixedBackColor is a field separate from BackColor in RENVEVIAGrid cells, so the
               ' two colours do not overwrite each other there.
               Dim cell As RENVEVIAGrid.RENVEVIACellDataStruct = CType(SourceGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.Custom, row, col), RENVEVIAGrid.RENVEVIACellDataStruct)
               cell.FixedBackColor = cellcolor
               SourceGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.Custom, row, col) = cell
            End With
         Else
            ' On grids other than RENVEVIAGrid this writes the same BackColor property as
            ' SetGridCellColor, so the two setters overwrite each other there.
            SourceGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.BackColor, row, col) = cellcolor
         End If
      Catch ex As Exception

      End Try
   End Sub

   Friend Function GetGridFixedBackColor(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal row As Integer, ByVal col As Integer) As Drawing.Color

      Try
         If TypeOf SourceGrid Is RENVEVIAGrid Then
            With SourceGrid
               Dim cell As RENVEVIAGrid.RENVEVIACellDataStruct = CType(SourceGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.Custom, row, col), RENVEVIAGrid.RENVEVIACellDataStruct)
               Return cell.FixedBackColor
            End With
         Else
            ' For grids other than RENVEVIAGrid this returns the ordinary BackColor, the same
            ' value GetGridCellColor returns for that cell.
            Return SourceGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.BackColor, row, col)
         End If
      Catch ex As Exception
      End Try
   End Function


   Friend Sub SetGridCellColorInvert(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef LocalInvert As Boolean, ByVal row As Integer, ByVal col As Integer)
      Try
         ' Inversion is stored only for RENVEVIAGrid. Other grids ignore this call.
         If TypeOf SourceGrid Is RENVEVIAGrid Then
            With SourceGrid
               Dim cell As RENVEVIAGrid.RENVEVIACellDataStruct = CType(SourceGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.Custom, row, col), RENVEVIAGrid.RENVEVIACellDataStruct)
               ' Only the InvertColor flag is stored, and BackColor and TextColor in the cell are
               ' left as they were.
               cell.InvertColor = LocalInvert
               SourceGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.Custom, row, col) = cell
            End With
         Else
         End If
      Catch ex As Exception
      End Try
   End Sub

   Friend Sub SetGridCellColorInvert(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef LocalInvert As Boolean, ByVal row1 As Integer, ByVal col1 As Integer, _
                               ByVal row2 As Integer, ByVal col2 As Integer)
      Dim iRow As Integer
      Dim iCol As Integer
      ' Bounds are inclusive, as in the other range helpers. This range form comes after the
      ' single-cell form that it calls.
      For iRow = row1 To row2
         For iCol = col1 To col2
            SetGridCellColorInvert(SourceGrid, LocalInvert, iRow, iCol)
         Next
      Next
   End Sub


#End Region


   ''' <summary>
   ''' Unlike the other cell helpers, this does not check for RENVEVIAGrid. It assumes the Custom
   ''' cell data is an RENVEVIACellDataStruct, and any failure is swallowed.
   ''' </summary>
   Friend Sub SetGridCellAlignment(ByRef SourceGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef cellalignment As C1.Win.C1FlexGrid.TextAlignEnum, ByVal row As Integer, ByVal col As Integer)
      Dim cell As RENVEVIAGrid.RENVEVIACellDataStruct
      Try
         cell = CType(SourceGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.Custom, row, col), RENVEVIAGrid.RENVEVIACellDataStruct)
         ' Alignment is stored only in the Custom data. The grid's own cell alignment property is
         ' not set here.
         cell.Alignment = cellalignment
         SourceGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.Custom, row, col) = cell
      Catch ex As Exception
      End Try
   End Sub

End Module
