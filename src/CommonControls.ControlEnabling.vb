Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid.Classic

Partial Module CommonControls

    Public Sub ChangeTextBoxEditing(ByVal Flag As Boolean, ByRef Text1 As TextBox)

        ' A False flag makes the box read-only.
        If (Not Flag) Then
            Text1.ReadOnly = True
        Else
            Text1.ReadOnly = False
        End If

    End Sub
    Friend Sub DeleteColumn(ByRef Grid1 As C1FlexGridClassic, ByRef Col As Integer)

        '02/19/03
        With Grid1
            'Bug.  This should be handled by class module
            .ColPosition(Col) = .Cols - 1
            .Cols = .Cols - 1
        End With

    End Sub

    Public Function IsEmptyListBox(ByRef List1 As RENVEVIAListBox) As Integer
        'Used by reports to tell whether a list box selection is empty
        Dim item As Integer

        If EXE_Mode Then On Error Resume Next
        ' The result is an Integer, so True is returned as -1 and False as 0. A list with no items
        ' returns -1.
        IsEmptyListBox = True
        'UPGRADE_WARNING: Couldn't resolve default property of object List1. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        With List1
            ' The loop stops at the first selected item.
            For item = 0 To .Items.Count - 1
                If .GetSelected(item) Then
                    IsEmptyListBox = False
                    Exit Function
                End If
            Next item
        End With

    End Function

    Friend Sub EnableControlsInContainer(ByRef SourceForm As Form, _
                                    ByRef SourceContainer As Object, _
                                    ByVal ActionFlag As Boolean, _
                                    Optional ByRef ChangeOnlyIfDifferent As Boolean = False, _
                                    Optional ByRef ClearText As Boolean = True)

        ' This exits only when ChangeOnlyIfDifferent is True and the container is already in the
        ' requested state.
        If ChangeOnlyIfDifferent And ActionFlag = SourceContainer.Enabled Then Exit Sub

        Dim i As Integer

        '06/23/05
        Dim TagCheckBox As CheckBox

        For i = 0 To SourceContainer.Controls.Count - 1
            ' The child's Enabled is set here first, so the type helpers below are called with
            ' SetEnable False and only change colour, cursor, text and read-only state.
            SourceContainer.Controls(i).Enabled = ActionFlag

            '06/23/05
            If TypeOf SourceContainer.Controls(i) Is CheckBox Then
                ' A check box tagged this way is left checked or unchecked as it is. Every other
                ' check box is unchecked whether the container is being enabled or disabled.
                If CType(SourceContainer.Controls(i), CheckBox).Tag IsNot Nothing AndAlso CType(SourceContainer.Controls(i), CheckBox).Tag.ToString = "RENVEVIACheckedGroupBox" Then
                    TagCheckBox = SourceContainer.Controls(i)
                Else
                    SourceContainer.Controls(i).CheckState = System.Windows.Forms.CheckState.Unchecked
                End If
            Else
                If TypeOf SourceContainer.Controls(i) Is RENVEVIAComboBox Then
                    EnableComboBox(SourceContainer.Controls(i), ActionFlag, False)
                Else
                    If TypeOf SourceContainer.Controls(i) Is UnitComboBox Then
                        EnableUnitComboBox(SourceContainer.Controls(i), ActionFlag, False)
                    Else
                        If TypeOf SourceContainer.Controls(i) Is TextBox Then
                            ' ClearText defaults to True here, so text boxes are emptied when they
                            ' are enabled and when they are disabled.
                            EnableTextBox(SourceContainer.Controls(i), ActionFlag, False, ClearText)
                        Else
                            If TypeOf SourceContainer.Controls(i) Is GroupBox Then
                                EnableControlsInContainer(SourceForm, SourceContainer.Controls(i), ActionFlag, ChangeOnlyIfDifferent, ClearText)
                            Else
                                '06/11/08
                                If TypeOf SourceContainer.Controls(i) Is Panel Then
                                    EnableControlsInContainer(SourceForm, SourceContainer.Controls(i), ActionFlag, ChangeOnlyIfDifferent, ClearText)
                                Else
                                    '03/06/15
                                    If TypeOf SourceContainer.Controls(i) Is RENVEVIATab Or TypeOf SourceContainer.Controls(i) Is DevExpress.XtraTab.XtraTabControl Then
                                        Dim Obj As Control
                                        ' Each tab page is handled as a container of its own.
                                        For Each Obj In CType(SourceContainer.Controls(i), DevExpress.XtraTab.XtraTabControl).TabPages
                                            EnableControlsInContainer(SourceForm, Obj, ActionFlag, ChangeOnlyIfDifferent, ClearText)
                                        Next
                                    Else
                                        If TypeOf SourceContainer.Controls(i) Is C1FlexGridClassic Then
                                            EnableGrid(SourceContainer.Controls(i), ActionFlag, ClearText)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next

        '06/23/05
        If TagCheckBox Is Nothing Then
            'UPGRADE_WARNING: Couldn't resolve default property of object SourceContainer.Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            SourceContainer.Enabled = ActionFlag
        Else
            TagCheckBox.Enabled = True
        End If

        Err.Clear()

    End Sub

    Friend Sub EnableComboBox(ByRef Combo1 As RENVEVIAComboBox, ByRef State As Boolean, Optional ByRef SetEnable As Boolean = False)

        '- Change the color property in the combobox
        '   when control is disabled so it mimics a label.  Since the
        '   combobox is disabled, the color can't be changed locally.
        'UPGRADE_WARNING: Couldn't resolve default property of object Combo1.BackColor. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        'UPGRADE_WARNING: Couldn't resolve default property of object Combo1.Cursor. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        With Combo1
            If State Then
                .Enabled = State
                .BackColor = System.Drawing.SystemColors.Window
                .Cursor = Cursors.Default
            Else
                .BackColor = System.Drawing.SystemColors.Control
                .Cursor = Cursors.Arrow
                ' Enabled is left alone unless SetEnable is True. Enabling always sets Enabled
                ' back to True.
                If SetEnable Then .Enabled = State
            End If
        End With

    End Sub

    Friend Sub EnableUnitComboBox(ByRef Combo1 As UnitComboBox, ByRef State As Boolean, Optional ByRef SetEnable As Boolean = False)

        '- Change the color property in the combobox
        '   when control is disabled so it mimics a label.  Since the
        '   combobox is disabled, the color can't be changed locally.
        'UPGRADE_WARNING: Couldn't resolve default property of object Combo1.BackColor. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        'UPGRADE_WARNING: Couldn't resolve default property of object Combo1.Cursor. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        With Combo1
            If State Then
                .Enabled = State
                .BackColor = System.Drawing.SystemColors.Window
                .Cursor = Cursors.Default
            Else
                .BackColor = System.Drawing.SystemColors.Control
                .Cursor = Cursors.Arrow
                If SetEnable Then .Enabled = State
            End If
        End With

    End Sub

    Friend Sub EnableTextBox(ByRef Text1 As TextBox, _
                                ByRef State As Boolean, _
                        Optional ByRef SetEnable As Boolean = False, _
                        Optional ByRef ClearText As Boolean = False)

        '- Change the color property in the Textbox
        '   when control is disabled so it mimics a label.  Since the
        '   Textbox is disabled, the color can't be changed locally.
        'UPGRADE_WARNING: Couldn't resolve default property of object Text1.BackColor. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        'UPGRADE_WARNING: Couldn't resolve default property of object Text1.Cursor. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        With Text1
            If State Then
                .Enabled = State
                .BackColor = System.Drawing.SystemColors.Window
                .Cursor = Cursors.IBeam
                If ClearText Then
                    .Text = ""
                End If
            Else
                .BackColor = System.Drawing.SystemColors.Control
                .Cursor = Cursors.Arrow
                ' Enabled is left alone unless SetEnable is True, so a disabled box can keep
                ' Enabled True and only look like a label.
                If SetEnable Then .Enabled = State
                If ClearText Then
                    .Text = ""
                End If
            End If
        End With

        ' This runs in both branches, so a text box that stays enabled still refuses typing while
        ' State is False.
        ChangeTextBoxEditing(State, Text1)
    End Sub

End Module
