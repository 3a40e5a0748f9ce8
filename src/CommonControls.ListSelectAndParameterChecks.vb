' Provides shared Windows Forms helpers for list, combo box, grid and radio-button selection, font
' text conversion and numeric input validation. The list and checked-list helpers can mirror the
' Selected flag of PipeObj or JctObj entries, so they depend on those collections and on the
' PipeIndexFromTag and JctIndexFromTag lookups. CheckParameterMagnitude and
' ValidateParameterMagnitude apply the same ordered range rules: the first rule that fails decides
' the message, and the maximum is only tested after both minimum rules pass. FontToString writes
' the NAME/STYLE/SIZE text that FontFromString reads back. The validators with a message box reset
' the cursor before showing it and only ever set Failed to True.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.XtraEditors
Imports System.Windows.Forms

Partial Module CommonControls


    ''' <summary>
    ''' Returns the item index for ComboBox_Text, or -1. The trimmed text is first looked up with
    ''' the combo's own RENVEVIAListGetIndex, and any result of 0 or more is accepted. After that,
    ''' PartialMatch returns the first item whose Name contains the text anywhere, with a
    ''' case-sensitive search. STDPartialMatch applies only when the text is exactly STD, XS or XXS.
    ''' When EXE_Mode is set, a runtime error moves on to the next statement instead of raising.
    ''' </summary>
    Public Function Find_ComboBox_ListIndex(ByRef Combo As UnitComboBox, ByVal ComboBox_Text As String, Optional ByRef PartialMatch As Boolean = False, Optional ByRef STDPartialMatch As Boolean = False) As Integer
        'Combo is the combobox name
        'ComboBox_Text is usually a variable
        'set PartialMatch = TRUE to allow finding the first string that has a partial match with ComboBox_Text
        Const STDConst As String = "STD" 'standard wall steel pipe
        Const XSConst As String = "XS"  'extra strong pipe
        Const XXSConst As String = "XXS" 'double extra strong pipe
        Dim index As Integer
        If EXE_Mode Then On Error Resume Next
        ComboBox_Text = If(String.IsNullOrEmpty(ComboBox_Text), "", ComboBox_Text.Trim)
        index = Combo.RENVEVIAListGetIndex(ComboBox_Text)
        If index >= 0 Then
            Return index
        Else
            If PartialMatch Then
                For index = 0 To Combo.Items.Count - 1
                    ' This test runs before the STD test. With both flags set, "XS" is also found
                    ' inside an item named with "XXS", so the STD branch is reached only when no
                    ' item contains the text at all.
                    If Combo.Items(index).Name.IndexOf(ComboBox_Text) >= 0 Then Return index
                Next index
            End If
            If STDPartialMatch Then
                If ComboBox_Text = STDConst Or ComboBox_Text = XXSConst Or ComboBox_Text = XSConst Then
                    For index = 0 To Combo.Items.Count - 1
                        ' Matches in either direction from the start of the string. For "XS", an
                        ' item whose name begins with "XS" matches, and so does an item whose
                        ' whole name is a prefix of "XS".
                        If Combo.Items(index).Name.IndexOf(ComboBox_Text) = 0 Or ComboBox_Text.IndexOf(Combo.Items(index).Name) = 0 Then Return index
                    Next index
                End If
            End If
            Return -1
        End If
    End Function

    ''' <summary>
    ''' Setting -1 selects every item and 0 clears every item, because the Integer converts to True
    ''' or False. Setting 1 inverts each item's selection. Setting 2 copies PipeObj(...).Selected
    ''' and 3 copies JctObj(...).Selected onto the items. Any other Setting only hides the list and
    ''' shows it again.
    ''' </summary>
    Public Sub ListSelect(Setting As Integer, ByRef List1 As RENVEVIAListBox, Optional ByRef ItemDataIsObjIndex As Boolean = True)
        'Setting = is the True/False to select all items in the listbox
        'List1 = AFTListBox name
        Dim i As Integer, objindex As Integer
        With List1
            .Visible = False
            Select Case Setting
                Case -1, 0
                    For i = .Items.Count - 1 To 0 Step -1
                        .SetSelected(i, Setting)
                    Next i
                Case 1
                    For i = .Items.Count - 1 To 0 Step -1
                        .SetSelected(i, Not .GetSelected(i))
                    Next i
                Case 2
                    For i = .Items.Count - 1 To 0 Step -1
                        ' With ItemDataIsObjIndex the item Value is used directly as the object
                        ' index. Otherwise the Value is a tag that the lookup turns into an index.
                        ' An index of 0 or less leaves that item's selection as it was.
                        If ItemDataIsObjIndex Then objindex = List1.Items(i).Value Else objindex = PipeIndexFromTag(List1.Items(i).Value)
                        If objindex > 0 Then .SetSelected(i, PipeObj(objindex).Selected)
                    Next i
                Case 3
                    For i = .Items.Count - 1 To 0 Step -1
                        If ItemDataIsObjIndex Then objindex = List1.Items(i).Value Else objindex = JctIndexFromTag(List1.Items(i).Value)
                        If objindex > 0 Then .SetSelected(i, JctObj(objindex).Selected)
                    Next i
            End Select
            .Visible = True
        End With
    End Sub


    ''' <summary>
    ''' Does the same as the list box overload but sets check marks instead of selection. The
    ''' Setting values are -1 or 0 to check or uncheck all, 1 to invert, 2 to mirror pipes and 3 to
    ''' mirror junctions. Items are walked forward here.
    ''' </summary>
    Public Sub ListSelect(Setting As Integer, ByRef List1 As RENVEVIACheckedListBox, Optional ByRef ItemDataIsObjIndex As Boolean = True)
        'Setting = is the True/False to select all items in the listbox
        'List1 = AFTCheckedListBox name
        Dim i As Integer, objindex As Integer
        With List1
            .Visible = False
            Select Case Setting
                Case -1, 0
                    For i = 0 To .Items.Count - 1
                        .SetItemChecked(i, Setting)
                    Next i
                Case 1
                    For i = 0 To .Items.Count - 1
                        .SetItemChecked(i, Not .GetItemChecked(i))
                    Next i
                Case 2
                    For i = 0 To .Items.Count - 1
                        If ItemDataIsObjIndex Then objindex = List1.Items(i).Value Else objindex = PipeIndexFromTag(List1.Items(i).Value)
                        If objindex > 0 Then .SetItemChecked(i, PipeObj(objindex).Selected)
                    Next i
                Case 3
                    For i = 0 To .Items.Count - 1
                        If ItemDataIsObjIndex Then objindex = List1.Items(i).Value Else objindex = JctIndexFromTag(List1.Items(i).Value)
                        If objindex > 0 Then .SetItemChecked(i, JctObj(objindex).Selected)
                    Next i
            End Select
            .Visible = True
        End With
    End Sub

    ''' <summary>
    ''' Changes the checkboxes in one grid column. A Setting of 0 unchecks every box, any negative
    ''' value checks every box, and 1 toggles each box. Other values change nothing. When HeaderRow
    ''' is set, row 0 is skipped. Cells without a checkbox are left alone.
    ''' </summary>
    Public Sub GridCheckBoxSelect(Setting As Integer, ByRef Grid1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef Column As Integer, Optional ByRef HeaderRow As Boolean = True)
        Dim x As Integer, temprow As Integer, tempCol As Integer
        Dim i As Integer = If(HeaderRow, 1, 0)
        With Grid1
            .Visible = False
            ' The current cell is saved because CellChecked reads the cell at .Row/.Col. The loop
            ' has to move .Row onto each row before testing it, and the saved position is restored
            ' afterwards.
            temprow = .Row
            tempCol = .Col
            .Col = Column
            Select Case Setting
                Case Is <= 0
                    For x = i To .Rows - 1
                        .Row = x
                        If .CellChecked = CellCheckedSettings.flexNoCheckbox Then Continue For
                        ' The negative case sets the box to checked because the enclosing Case
                        ' covers every Setting that is 0 or less.
                        .Cell(CellPropertySettings.flexcpChecked, x, Column) = IIf(Setting = 0, CellCheckedSettings.flexUnchecked, CellCheckedSettings.flexChecked)
                    Next x
                Case 1
                    For x = i To .Rows - 1
                        .Row = x
                        If .CellChecked = CellCheckedSettings.flexNoCheckbox Then Continue For
                        If .Cell(CellPropertySettings.flexcpChecked, x, Column) = CellCheckedSettings.flexUnchecked Then
                            .Cell(CellPropertySettings.flexcpChecked, x, Column) = CellCheckedSettings.flexChecked
                        Else
                            .Cell(CellPropertySettings.flexcpChecked, x, Column) = CellCheckedSettings.flexUnchecked
                        End If
                    Next x
            End Select
            .Row = temprow
            .Col = tempCol
            .Visible = True
        End With
    End Sub

    ''' <summary>
    ''' Produces text such as "NAME=family,STYLE=n,SIZE=10.5" for FontFromString. CStr writes the
    ''' style's numeric enum value, and the size is written in points. A Nothing font gives an empty
    ''' string.
    ''' </summary>
    Friend Function FontToString(ByVal fnt As System.Drawing.Font) As String
        Dim s As String
        If fnt Is Nothing Then
            Return ""
        Else
            s = "NAME=" + fnt.FontFamily.Name + ",STYLE=" + CStr(fnt.Style) + ",SIZE=" + CStr(fnt.SizeInPoints)
            'Return the string
            FontToString = s
        End If
    End Function

    ''' <summary>
    ''' Parses the NAME/STYLE/SIZE text written by FontToString. An optional "[FONT: ...]" wrapper
    ''' is removed first. Any exception falls back to the workspace font, or to the first open
    ''' form's font when FORMWorkspace is Nothing. That includes an unknown family, a component
    ''' without "=" or a missing NAME, because New Font then receives no family.
    ''' </summary>
    Friend Function FontFromString(ByVal FontString As String) As System.Drawing.Font
        Dim DefaultFont As System.Drawing.Font
        Dim FontName As FontFamily, fontsize As Single, fontstyle As System.Drawing.FontStyle
        Dim ComponentsLF() As String, parts() As String
        If FORMWorkspace Is Nothing Then
            DefaultFont = My.Application.OpenForms(0).Font
        Else
            DefaultFont = FORMWorkspace.Font
        End If
        ' Keeps the text after the first ": " of the prefix. After this step FontString holds the
        ' ToUpperAFT form of the text.
        If ToUpperAFT(FontString).StartsWith("[FONT:") Then FontString = ToUpperAFT(FontString).Substring(ToUpperAFT(FontString).IndexOf(": ") + 2)
        If ToUpperAFT(FontString).EndsWith("]") Then FontString = ToUpperAFT(FontString).Substring(0, FontString.Length - 1)
        Try
            ComponentsLF = FontString.Split(","c)
            Dim prevKey As String = "", sizeText As String = ""
            For Each Component As String In ComponentsLF
                parts = Component.Split("="c)
                ' A size written with a comma decimal separator arrives split into two components.
                If parts.Length = 1 AndAlso prevKey = "SIZE" Then
                    sizeText = sizeText & "," & Component.Trim()
                    fontsize = CDecimalRead(sizeText)
                    Continue For
                End If
                prevKey = ToUpperAFT(parts(0)).Trim()
                Select Case ToUpperAFT(parts(0)).Trim()
                    Case "NAME"
                        FontName = New FontFamily(parts(1).Trim)
                    Case "SIZE"
                        sizeText = parts(1).Trim()
                        fontsize = CDecimalRead(parts(1).Trim())
                    Case "STYLE"
                        ' Under Option Strict Off the numeric text, for example "1", converts
                        ' implicitly to the FontStyle enum value.
                        fontstyle = parts(1).Trim
                End Select
            Next
            FontFromString = New Font(FontName, fontsize, fontstyle)

        Catch ex As Exception
            FontFromString = DefaultFont
        End Try
    End Function

    ''' <summary>
    ''' Builds display text of the form name, size, " pt.", then " Bold" and/or " Italic". For
    ''' example, a 10.5 point bold font gives the family name followed by " 10.5 pt. Bold".
    ''' Underline and strikeout are not included.
    ''' </summary>
    Friend Function GetFontString(ByRef LocalFont As Font) As String
        Dim tLocalFont As Font
        If EXE_Mode Then On Error Resume Next
        tLocalFont = LocalFont
        With tLocalFont
            GetFontString = .Name
            GetFontString = String.Concat(GetFontString, " ", Format(.Size, "##0.#"), " pt.")
            If .Bold Then GetFontString += " Bold"
            If .Italic Then GetFontString += " Italic"
        End With
        tLocalFont = Nothing
    End Function

    ''' <summary>
    ''' Scans only the direct children of opts. It returns CInt of the Tag of the first checked
    ''' RadioButton in Controls order. If none is checked it returns CInt(ValueIfNoSelect), which is
    ''' -1 by default. If an exception is raised, for example from a non-numeric Tag, the message is
    ''' shown and the function falls through to Integer's default of 0.
    ''' </summary>
    Friend Function GetOption(ByVal opts As Control, Optional ByVal ValueIfNoSelect As Object = -1) As Integer
        'This function gets the tag value of a radio button that is selected in an options frame.
        Try
            For Each opt As Control In opts.Controls
                If TypeOf opt Is RadioButton Then
                    If CType(opt, RadioButton).Checked Then Return CInt(opt.Tag)
                End If
            Next
            Return CInt(ValueIfNoSelect)
        Catch ex As Exception
            ShowMessage(ex, Nothing, "")
        End Try
    End Function

    ''' <summary>
    ''' Returns the checked RadioButton's Tag, or its position K in opts.Controls when the Tag is
    ''' Nothing. Because no selection also returns 0, a result of 0 looks the same as an untagged
    ''' checked button at position 0.
    ''' </summary>
    Friend Function GetOptionGD(ByVal opts As Control) As Integer
        'This function gets the tag value of a radio button that is selected in an options frame.
        Try
            For K As Integer = 0 To opts.Controls.Count - 1
                If TypeOf (opts.Controls(K)) Is RadioButton Then
                    If CType(opts.Controls(K), RadioButton).Checked Then
                        If opts.Controls(K).Tag Is Nothing Then
                            Return K
                        Else
                            Return opts.Controls(K).Tag
                        End If
                    End If
                End If
            Next K
            Return 0
        Catch ex As Exception
            ShowMessage(ex, Nothing, "")
        End Try
    End Function

    ''' <summary>
    ''' Hides only the form's top-level controls. Nested controls stay Visible but are hidden along
    ''' with their containers.
    ''' </summary>
    Friend Sub HideAllControls(ByRef AForm As System.Windows.Forms.Form)
        For Each con As System.Windows.Forms.Control In AForm.Controls
            con.Visible = False
        Next
    End Sub

    ''' <summary>
    ''' Empty text passes unless StringMustExist is set. The checks run in order: non-numeric,
    ''' minimum (&gt;= or &gt;), then maximum (&lt;= via magnitudeGreaterThanOrEqualTo, &lt; via
    ''' magnitudeGreaterThan). The default magnitudeNoMaximum skips both maximum tests. Example:
    ''' with the defaults, "-1" fails as "A negative ... is not allowed." With MinValue 1 and
    ''' magnitudeGreaterThan, "1" fails as "less or equal to 1".
    ''' </summary>
    Public Sub CheckParameterMagnitude(ByRef TXT_Parameter As Control, Description As String, Optional MinValue As Single = 0, Optional MinValueType As magnitudeValueTypeEnum = magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, Optional MaxValue As Single = 0, Optional MaxValueType As magnitudeValueTypeEnum = magnitudeValueTypeEnum.magnitudeNoMaximum, Optional ByRef Failed As Boolean = False, Optional ByRef StringMustExist As Boolean = False, Optional ShowMessageBox As Boolean = True, Optional ByRef Message As String = "")
        Dim LocalValue As Single, message1 As String
        Dim ParentControl As Object, blnReturnValue As Boolean
        Message = "" ' Initialize the message
        blnReturnValue = False ' Initialize the return value
        If Not String.IsNullOrEmpty(TXT_Parameter.Text) Then
            LocalValue = CommonNumbers.CSingle(TXT_Parameter.Text)
            If Err.Number > 0 Or Not IsNumeric(TXT_Parameter.Text) Then
                message1 = "Improper entry for " + Description + "."
            ElseIf LocalValue < MinValue And MinValueType = magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo Then
                If MinValue = 0 Then
                    message1 = "A negative " + Description + " is not allowed."
                    message1 = message1 + " Please enter a new " + Description + " that is non-negative."
                Else
                    message1 = "A " + Description + " less than " + ToSTR(MinValue) + " is not allowed."
                    message1 = message1 + " Please enter a new " + Description + "."
                End If
            ElseIf LocalValue <= MinValue And MinValueType = magnitudeValueTypeEnum.magnitudeGreaterThan Then
                If MinValue = 0 Then
                    message1 = "The " + Description + " must be greater than zero."
                    message1 = message1 + " Please enter a new " + Description + "."
                Else
                    message1 = "A " + Description + " less or equal to " + ToSTR(MinValue) + " is not allowed."
                    message1 = message1 + " Please enter a new " + Description + "."
                End If
            ElseIf LocalValue > MaxValue And MaxValueType = magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo Then
                message1 = "A " + Description + " greater than " + ToSTR(MaxValue) + " is not allowed."
                message1 = message1 + " Please enter a new " + Description + "."
            ElseIf LocalValue >= MaxValue And MaxValueType = magnitudeValueTypeEnum.magnitudeGreaterThan Then
                message1 = "A " + Description + " greater or equal to " + ToSTR(MaxValue) + " is not allowed."
                message1 = message1 + " Please enter a new " + Description + "."
            Else
                ' The accepted text is rewritten in ToSTR's form of the parsed Single, so later
                ' reads see a normalised number.
                TXT_Parameter.Text = ToSTR(CommonNumbers.CSingle(TXT_Parameter.Text))
                'accepted value input
            End If
        Else
            If StringMustExist Then
                message1 = "A value must be entered for " + Description + "."
            End If
        End If
        ' message1 is never assigned on a pass, so it stays Nothing and the sub returns. In that
        ' case Message stays empty and Failed keeps the caller's value.
        If String.IsNullOrEmpty(message1) Then Exit Sub
        Message = message1
        ParentControl = Nothing
        Try
            ParentControl = TXT_Parameter.Parent
            ' Walks up the Parent chain to the owning Form, which becomes the owner of the message
            ' box. If the chain ends without a Form, reading Parent from Nothing throws, and the
            ' owner is left as Nothing.
            Do While TypeOf ParentControl IsNot Windows.Forms.Form
                Try
                    ParentControl = ParentControl.Parent
                Catch ex As Exception
                    ParentControl = Nothing
                    Exit Do
                End Try
            Loop
        Catch ex As Exception
            ParentControl = Nothing
        End Try
        Cursor.Current = Cursors.Default
        If ShowMessageBox Then ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, ParentControl, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
        ' Failed is only ever set to True, never cleared, so one flag can collect failures across
        ' several fields.
        Failed = True
    End Sub

    ''' <summary>
    ''' Applies the same ordered range rules as CheckParameterMagnitude but only returns the first
    ''' short message, or Nothing on a pass. Empty text always passes, the text is not rewritten and
    ''' nothing is shown.
    ''' </summary>
    Friend Function ValidateParameterMagnitude(ByRef TXT_Parameter As Control, Description As String, MinValue As Single, MinValueType As magnitudeValueTypeEnum, MaxValue As Single, MaxValueType As magnitudeValueTypeEnum) As String
        Dim LocalValue As Single
        Dim blnReturnValue As Boolean

        blnReturnValue = False ' Initialize the return value
        If Not String.IsNullOrEmpty(TXT_Parameter.Text) Then
            LocalValue = CommonNumbers.CSingle(TXT_Parameter.Text)
            If Err.Number > 0 Or Not IsNumeric(TXT_Parameter.Text) Then
                Return "Improper entry for " + Description + "."
            ElseIf LocalValue < MinValue And MinValueType = magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo Then
                If MinValue = 0 Then
                    Return "A negative " + Description + " is not allowed."
                Else
                    Return "A " + Description + " less than " + ToSTR(MinValue) + " is not allowed."
                End If
            ElseIf LocalValue <= MinValue And MinValueType = magnitudeValueTypeEnum.magnitudeGreaterThan Then
                If MinValue = 0 Then
                    Return "The " + Description + " must be greater than zero."
                Else
                    Return "A " + Description + " less or equal to " + ToSTR(MinValue) + " is not allowed."
                End If
            ElseIf LocalValue > MaxValue And MaxValueType = magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo Then
                Return "A " + Description + " greater than " + ToSTR(MaxValue) + " is not allowed."
            ElseIf LocalValue >= MaxValue And MaxValueType = magnitudeValueTypeEnum.magnitudeGreaterThan Then
                Return "A " + Description + " greater or equal to " + ToSTR(MaxValue) + " is not allowed."
            Else
                'accepted value input
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' The control is a required input only while Condition holds; otherwise it passes.
    ''' </summary>
    Friend Function ValidateConditionalControl(ByRef Control As Windows.Forms.Control, Condition As Boolean) As String
        If Not Condition Then Return Nothing
        ' ValidateRequiredInput's result is returned unchanged when Condition is True.
        Return ValidateRequiredInput(Control)
    End Function

    ''' <summary>
    ''' Checks every row after UnitRow in one column, so the default of 0 skips header row 0. Empty
    ''' cells are skipped, and values are parsed with Double.TryParse. The loop stops at the first
    ''' failing row, shows that row's message with icon value 48 (MessageBoxIcon.Exclamation), sets
    ''' Failed and returns False. Example: with MinValue 0 and magnitudeGreaterThanOrEqualTo, cells
    ''' "2", "-3", "x" stop at "-3" with the non-negative message.
    ''' </summary>
    Friend Function CheckGridParameterMagnitude(Grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ColumnToCheck As Integer, ParamName As String, Desciption As String, MinValue As Single, MinValueType As magnitudeValueTypeEnum, MaxValue As Single, MaxValueType As magnitudeValueTypeEnum, ByRef Failed As Boolean, Optional UnitRow As Integer = 0) As Boolean
        Dim message2 As String = Nothing
        Dim passed As Boolean = True
        For i As Integer = UnitRow + 1 To Grid.Rows - 1
            Dim localRow As Integer = 0, val As Double, tempval = Grid.TextMatrix(i, ColumnToCheck)
            If Not String.IsNullOrEmpty(tempval) Then
                If Not Double.TryParse(tempval, val) Then
                    message2 = "Improper entry for " & ParamName & "."
                    passed = False
                ElseIf val < MinValue And MinValueType = magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo Then
                    If MinValue = 0 Then
                        message2 = "A negative " & Desciption & " is not allowed. Please ensure that all " & ParamName & " values are non-negative."
                    Else
                        message2 = "A " & Desciption & " less than " & ToSTR(MinValue) & " is not allowed. Please ensure that all " & ParamName & " values meet this requirement."
                    End If
                    passed = False
                ElseIf passed AndAlso val <= MinValue And MinValueType = magnitudeValueTypeEnum.magnitudeGreaterThan Then
                    If MinValue = 0 Then
                        message2 = "The " & Desciption & " must be greater than zero. Please ensure that all " & ParamName & " values meet this requirement."
                    Else
                        message2 = "A " & Desciption & " less or equal to " & ToSTR(MinValue) & " is not allowed. Please ensure that all " & ParamName & " values meet this requirement."
                    End If
                    passed = False
                End If

                ' The maximum is tested only when the minimum rules passed for this row, so each
                ' row reports at most one rule.
                If passed AndAlso val > MaxValue And MaxValueType = magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo Then
                    message2 = "A " & Desciption & " greater than " & ToSTR(MaxValue) & " is not allowed. Please ensure that all " & ParamName & " values meet this requirement."
                    passed = False
                ElseIf passed AndAlso val >= MaxValue And MaxValueType = magnitudeValueTypeEnum.magnitudeGreaterThan Then
                    message2 = "A " & Desciption & " greater or equal to " & ToSTR(MaxValue) & " is not allowed. Please ensure that all " & ParamName & " values meet this requirement."
                    passed = False
                End If

            End If
            If Not passed Then Exit For
        Next

        Cursor.Current = Cursors.Default
        If Not passed Then
            ShowMessage(message2, 0, 48, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
            Failed = True
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Returns True at the first repeated non-empty text in the column, starting from row 1. The
    ''' comparison is exact and case-sensitive: "A", "B", "A" returns True at the third row, while
    ''' "A" and "a" count as different.
    ''' </summary>
    Friend Function GridColumnHasDuplicates(Grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, Column As Integer) As Boolean
        Dim IDList As New List(Of String)

        For Row As Integer = 1 To Grid.Rows - 1
            Dim id As String = Grid.TextMatrix(Row, Column)
            If id <> "" Then
                If IDList.Contains(id) Then
                    Return True
                Else
                    IDList.Add(id)
                End If
            End If
        Next
        Return False

    End Function
    'this IsFormLoaded() is the older version
    Public Function IsFormLoaded(WindowCaption As String) As Integer
        ' Returns -1 (True as an Integer) when any open form's caption exactly equals
        ' WindowCaption, and 0 otherwise.
        Dim frmIdx As Integer
        IsFormLoaded = 0
        For frmIdx = 0 To My.Application.OpenForms.Count - 1
            If My.Application.OpenForms(frmIdx).Text = WindowCaption Then
                IsFormLoaded = -1
                Exit For
            End If
        Next frmIdx
    End Function

    Friend Function IsAtleastOneItemChecked(ByRef LocalList As RENVEVIACheckedListBox) As Boolean
        'This routine checks to see if at least one item is checked and returns true. 
        If EXE_Mode Then On Error Resume Next
        IsAtleastOneItemChecked = False

        ' Relies on the CheckedItems count, so a single checked item is enough.
        If LocalList.CheckedItems.Count > 0 Then
            IsAtleastOneItemChecked = True
        End If
    End Function
    ''' <summary>
    ''' Only CheckState.Checked counts. An Indeterminate box returns False.
    ''' </summary>
    Friend Function IsCheckBoxChecked(ByRef LocalCheckBox As CheckBox) As Boolean

        'This routine checks to see if the checkbox is checked. This function was created for the new mechanical properties screen.
        If LocalCheckBox.CheckState = CheckState.Checked Then
            IsCheckBoxChecked = True
        Else
            IsCheckBoxChecked = False
        End If
    End Function
End Module
