' Validates entries on the junction and pipe specification windows and reports problems in two
' styles. The Check routines show a message box, restore or clear the text box, select its text
' and set ErrorsExist; the Validate functions only return a message string, or Nothing when valid,
' which ValidateInput turns into a warning icon with a tooltip beside the control. Junction number
' checks consult JctObj and JctTagRegister so a changed label stays unique across scenarios, and
' ParentControlUsageType lets global-edit forms skip required-field checks. Pressure, temperature
' and enthalpy checks accept blank text, test for impossible absolute values through the shared
' conversion helpers and rewrite accepted text with ToSTR. ChangeJctIcon runs the icon
' customization dialog and writes the result back to a junction, and f_t is a piecewise lookup
' over d.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Numerics
Imports DevExpress.Data.Expression.Helpers
Imports DevExpress.Utils
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraSpreadsheet.Model
Imports Northwoods.Go
Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.XtraEditors
Imports System.Text.Json
Imports EGIS.ShapeFileLib
Imports DevExpress.Office
Imports ParametricDataDotNetStandard

Partial Module Junction_Mod
    ''' <summary>
    ''' Modal check of the junction number text box. Blank text passes untouched. ErrorsExist is
    ''' only ever set to True here, so one flag passed through several checks stays True once any of
    ''' them fails. On a failure or a declined change, the text reverts to the number held by
    ''' cFormJCTObj and is fully selected for retyping.
    ''' </summary>
    Public Sub ChkJctNum(ByRef SourceForm As iCommonJunctionForm, ByRef ErrorsExist As Boolean)
        Dim Msg As String
        Dim dr As DialogResult
        Dim Tag As Integer

        ' A parse failure in CInteger is detected through Err.Number, so an error left over from
        ' earlier code must be cleared first or a valid number would be rejected.
        Err.Clear()

        If Not String.IsNullOrEmpty(SourceForm.cTXT_JctNumber.Text) Then
            ' This first parse only tests for failure; the number is parsed again below for the
            ' range test.
            Tag = CInteger(SourceForm.cTXT_JctNumber.Text, False)
            If Err.Number > 0 Then
                Msg = "Only integers are allowed for junction label numbers."
                Msg = Msg & " Please select a new junction label."
                GoTo ErrorsFound
            End If
            ' The range is inclusive: 0 and 100000 are rejected, while 1 and 99999 pass.
            If CInteger(SourceForm.cTXT_JctNumber.Text, False) < 1 Or
                CInteger(SourceForm.cTXT_JctNumber.Text, False) > 99999 Then
                Msg = "All junction numbers must be integers between"
                Msg = Msg & " 1 and " & (99999).ToString & ". Please select a new junction number."
                GoTo ErrorsFound
            End If
            ' Rewrites the text from the parsed integer, so a typed '007' becomes the ToSTR form
            ' of 7 before the register lookup and any message quote it.
            SourceForm.cTXT_JctNumber.Text = ToSTR(CInteger(SourceForm.cTXT_JctNumber.Text, False))
            Tag = CInteger(SourceForm.cTXT_JctNumber.Text, False)
            ' Keeping the junction's current number needs no register lookup; only a changed
            ' number is tested for uniqueness and for parent-scenario links.
            If Tag <> JctObj(SourceForm.cCurrentJctIndex).Number Then
                If Not JctTagRegister.IsTagOKToUse(Tag) Then
                    Msg = "A junction has already been assigned '" & SourceForm.cTXT_JctNumber.Text.Trim
                    Msg = Msg & "' as a label number in one or more scenarios." & ControlChars.CrLf
                    Msg = Msg & "Please select one that is not currently being used."
                    GoTo ErrorsFound
                ElseIf JctTagRegister.IsTagUsedInAParentScenario(JctObj(SourceForm.cCurrentJctIndex).Number) Then
                    Msg = "This junction exists in one or more parent scenarios."
                    Msg = Msg & " If you change the junction number all junction data will become permanently disconnected from the parent scenario."
                    Msg = Msg & ControlChars.CrLf & ControlChars.CrLf & "Do you want to change the junction number here?"
                    ' The default button is No, so pressing Enter keeps the old number.
                    dr = ShowMessage(Msg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, , , MessageBoxDefaultButton.Button2)
                    ' Declining skips the error message but still reverts the text and sets
                    ' ErrorsExist, so the caller sees the edit as rejected.
                    If dr = DialogResult.No Then GoTo ResetNumber
                End If
            End If
        End If
        Exit Sub
ErrorsFound:
        ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
' Reached both after an error message and after a declined change.
ResetNumber:
        With SourceForm.cTXT_JctNumber
            .Text = ToSTR(SourceForm.cFormJCTObj.Number)
            ' Focus is attempted only when the box is enabled and visible, but the selection is
            ' reset either way.
            If .Enabled And .Visible Then .Focus()
            .SelectionStart = 0
            .SelectionLength = .TextLength
        End With
        ErrorsExist = True
    End Sub

    ''' <summary>
    ''' Walks up the Parent chain until it meets a junction form or a Pipe_Form and returns that
    ''' form's usage. A control hosted in neither, or one with no parent, yields specwinUsageNormal.
    ''' </summary>
    Friend Function ParentControlUsageType(Control As Windows.Forms.Control) As specwinUsageEnum
        Dim ParentCtrl As Control = Control.Parent
        Do Until ParentCtrl Is Nothing OrElse TypeOf ParentCtrl Is iCommonJunctionForm OrElse TypeOf ParentCtrl Is Pipe_Form
            ParentCtrl = ParentCtrl.Parent
        Loop
        If TypeOf ParentCtrl Is iCommonJunctionForm Then
            Return CType(ParentCtrl, iCommonJunctionForm).cFormUsage
        ElseIf TypeOf ParentCtrl Is Pipe_Form Then
            Return CType(ParentCtrl, Pipe_Form).FormUsage
        Else
            Return specwinUsageEnum.specwinUsageNormal
        End If
    End Function
    Friend Function ValidateRequiredInput(ByRef Control As Windows.Forms.Control) As String
        ' Under global edit a blank field is accepted, so the required check passes whatever the
        ' text is.
        If ParentControlUsageType(Control) = specwinUsageEnum.specwinUsageGlobalEdit Then Return Nothing


        If String.IsNullOrEmpty(Control.Text) Then
            Return "This is a required input"
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Runs the checks in list order and stops at the first one that returns a message, so the
    ''' order of f decides which message the tooltip shows. The icon is hidden only when every check
    ''' returns Nothing. Example: with a required check followed by a numeric check, a blank box
    ''' shows the required message and the numeric check never runs.
    ''' </summary>
    Friend Sub ValidateInput(ByRef Control As Windows.Forms.Control, f As List(Of Func(Of String)), tooltip As ToolTip)
        Dim Msg As String = Nothing
        For Each check As Func(Of String) In f
            Msg = check.Invoke
            If Msg IsNot Nothing Then
                ShowControlUndefinedIcon(Control, ArrowDirection.Right, tooltip, Msg)
                Exit Sub
            End If
        Next
        HideControlUndefinedIcon(Control)
    End Sub
    Friend Function ValidateNumericInput(ByRef control As Windows.Forms.Control) As String
        ' Blank text passes here so that a separate required check decides emptiness; non-blank
        ' text must satisfy the Visual Basic IsNumeric rules.
        If Not String.IsNullOrEmpty(control.Text) AndAlso Not IsNumeric(control.Text) Then
            Return "This value must be numeric"
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Non-modal counterpart of ChkJctNum with the same tests in the same order. Each failure shows
    ''' the warning icon with tooltip text instead of a message box, and the text is left as typed
    ''' except for ToSTR normalization of a valid integer. The parent-scenario case only shows a
    ''' warning icon; no confirmation is asked.
    ''' </summary>
    Friend Sub ValidateJctNum(ByRef SourceForm As iCommonJunctionForm, tooltip As ToolTip)
        Dim Tag As Integer
        ' Global edit hides any icon left from an earlier check before skipping the tests.
        If SourceForm.cFormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then
            HideControlUndefinedIcon(SourceForm.cTXT_JctNumber)
            Exit Sub
        End If

        If String.IsNullOrEmpty(SourceForm.cTXT_JctNumber.Text) Then
            ShowControlUndefinedIcon(SourceForm.cTXT_JctNumber, ArrowDirection.Right, tooltip, "This is a Required Input")
        Else
            Tag = CInteger(SourceForm.cTXT_JctNumber.Text, False)
            If Err.Number > 0 Then
                ShowControlUndefinedIcon(SourceForm.cTXT_JctNumber, ArrowDirection.Right, tooltip, "Only integers are allowed for junction label numbers.")
            ElseIf CInteger(SourceForm.cTXT_JctNumber.Text, False) < 1 Or
                    CInteger(SourceForm.cTXT_JctNumber.Text, False) > 99999 Then
                ShowControlUndefinedIcon(SourceForm.cTXT_JctNumber, ArrowDirection.Right, tooltip, "All junction numbers must be integers between 1 and " & (99999).ToString)
            Else
                SourceForm.cTXT_JctNumber.Text = ToSTR(CInteger(SourceForm.cTXT_JctNumber.Text, False))
                Tag = CInteger(SourceForm.cTXT_JctNumber.Text, False)

                ' An unchanged number skips the register. A changed number that is already taken,
                ' or whose junction appears in a parent scenario, keeps its icon and returns
                ' before the hide below.
                If Tag <> JctObj(SourceForm.cCurrentJctIndex).Number Then
                    If Not JctTagRegister.IsTagOKToUse(Tag) Then
                        ShowControlUndefinedIcon(SourceForm.cTXT_JctNumber, ArrowDirection.Right, tooltip, "A junction has already been assigned '" & SourceForm.cTXT_JctNumber.Text.Trim & "' as a label number in one or more scenarios. Please select one that is not currently being used.")
                        Exit Sub
                    ElseIf JctTagRegister.IsTagUsedInAParentScenario(JctObj(SourceForm.cCurrentJctIndex).Number) Then
                        ShowControlUndefinedIcon(SourceForm.cTXT_JctNumber, ArrowDirection.Right, tooltip, "This junction exists in one or more parent scenarios. If you change the junction number all junction data will become permanently disconnected from the parent scenario.")
                        Exit Sub
                    End If
                End If
                ' Reached only when every test passes, which clears an icon left by an earlier
                ' failed check.
                HideControlUndefinedIcon(SourceForm.cTXT_JctNumber)
            End If
        End If


    End Sub


    ''' <summary>
    ''' Opens the icon customization dialog seeded from TempJctObject. It falls back to the
    ''' ToolboxData user defaults for the junction type when the object holds a negative index, a
    ''' negative rotation or an empty colour. OK stores the chosen icon, rotation and colour. Yes
    ''' shows the type's default icon and stores the markers -1 rotation and Color.Empty, which the
    ''' fallback tests above recognise next time. Any other result changes nothing.
    ''' </summary>
    Friend Sub ChangeJctIcon(ByRef CurrentPic As PictureBox, ByRef TempJctObject As JunctionCommon)
        Dim frmIcon As CustomizeIcon_Form
        Dim dr As DialogResult
        Dim RotateFlip As System.Drawing.RotateFlipType

        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        frmIcon = New CustomizeIcon_Form
        frmIcon.IconJctType = TempJctObject.JctType
        If TempJctObject.IconIndex < 0 Then
            frmIcon.IconIdx = CType(ToolboxData(TempJctObject.JctType).UserDefaultIcon, String)
        Else
            frmIcon.IconIdx = CType(TempJctObject.IconIndex, String)
        End If
        ' IconRotation is held as an integer; a negative value is the use-default marker, tested
        ' after the cast.
        RotateFlip = CType(TempJctObject.IconRotation, System.Drawing.RotateFlipType)
        If RotateFlip < 0 Then RotateFlip = CType(ToolboxData(TempJctObject.JctType).UserDefaultRotation, System.Drawing.RotateFlipType)
        frmIcon.IconRotation = RotateFlip
        Dim dfl_Color = TempJctObject.WSLabelColor
        If dfl_Color.IsEmpty Then dfl_Color = ToolboxData(TempJctObject.JctType).UserDefaultColor
        frmIcon.IconColor = dfl_Color
        frmIcon.tbColor.Color = dfl_Color
        frmIcon.LoadIcons()
        Windows.Forms.Cursor.Current = Cursors.Default
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        dr = frmIcon.ShowDialog()
        If dr = DialogResult.OK Then
            CurrentPic.Image =
                GetJunctionIcon(
                CType(frmIcon.IconJctType, JunctionTypeEnum),
                CInt(frmIcon.IconIdx),
                CType(frmIcon.IconRotation,
                                  System.Drawing.RotateFlipType),
                CType(frmIcon.IconColor, Color),
                False
                )
            ' The picture box Tag keeps the icon index text alongside the image.
            CurrentPic.Tag = frmIcon.IconIdx
            TempJctObject.IconIndex = CInt(frmIcon.IconIdx)
            TempJctObject.WSLabelColor = CType(frmIcon.IconColor, Color)
            TempJctObject.IconRotation = CType(frmIcon.IconRotation, Integer)
        ElseIf dr = DialogResult.Yes Then
            'Get the original icon
            CurrentPic.Image =
                GetJunctionIcon(
                CType(frmIcon.IconJctType, JunctionTypeEnum),
                ToolboxData(frmIcon.IconJctType).UserDefaultIcon,
                CType(ToolboxData(frmIcon.IconJctType).UserDefaultRotation,
                                  System.Drawing.RotateFlipType),
                ToolboxData(frmIcon.IconJctType).UserDefaultColor,
                False
                )
            ' In this restore branch the image comes from the type defaults, while IconIndex is
            ' still taken from the dialog's IconIdx.
            CurrentPic.Tag = frmIcon.IconIdx
            TempJctObject.IconIndex = CInt(frmIcon.IconIdx)
            TempJctObject.WSLabelColor = Color.Empty
            TempJctObject.IconRotation = -1
        End If
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
    'NOTE: This sub now handles both standard pressure or static pressure inputs
    Public Sub CheckSpecWinPressure(ByRef TXT_Pressure As System.Windows.Forms.TextBox, ByRef CMB_PressureUnits As RENVEVIAComboBox, ByRef Description As String, ByRef ErrorsExist As Boolean, ByRef ValueIsPressure As Boolean)
        ' Modal check for a pressure or HGL box paired with a RENVEVIAComboBox of units. Blank
        ' text passes, and positive entries are accepted without conversion. Only zero or negative
        ' pressure entries are converted to psia and are rejected when the absolute result is not
        ' above zero. An HGL entry (ValueIsPressure False) only has to parse.
        Dim Msg As String
        Dim AbsPressure As Single
        Dim TempPrsVal As Single
        Dim TempPrsUnits As String

        If Not String.IsNullOrEmpty(TXT_Pressure.Text) Then
            If Not Single.TryParse(TXT_Pressure.Text, TempPrsVal) Then
                Msg = "Only real numbers are allowed"
                If ValueIsPressure Then
                    Msg = Msg & " for pressure."
                Else
                    Msg = Msg & " for HGL."
                End If
                GoTo ErrorsFound
            End If
            If ValueIsPressure Then
                If TempPrsVal <= 0 Then
                    TempPrsUnits = CMB_PressureUnits.Text
                    AbsPressure = ConvertPressure(TempPrsVal, TempPrsUnits, "psia", -1)
                    If AbsPressure <= 0 Then
                        Msg = "Negative or zero absolute pressures are not physically possible. Please enter a new pressure for the " & Description & "."
                        GoTo ErrorsFound
                    End If
                End If
            End If
            ' Accepted text is rewritten through CSingle and ToSTR so the box holds the canonical
            ' form of the parsed number.
            TXT_Pressure.Text = ToSTR(CSingle(TXT_Pressure.Text, False, False))
        End If
        Exit Sub
ErrorsFound:
        ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        With TXT_Pressure
            ' Only a negative absolute pressure clears the box. A parse failure leaves AbsPressure
            ' at 0, and an exactly zero absolute pressure also gives 0, so in both cases the bad
            ' text stays and is selected for correction.
            If AbsPressure < 0 Then .Text = ""
            If .Enabled And .Visible Then
                If .Enabled And .Visible Then .Focus()
                .SelectionStart = 0
                .SelectionLength = .Text.Length
            End If
        End With
        ErrorsExist = True
    End Sub

    ''' <summary>
    ''' Modal temperature check. The entry is converted to degrees Rankine and rejected below zero,
    ''' but only when UnitsExist recognises the unit text, so an unrecognised unit never triggers
    ''' the range error. Zero Rankine passes because the test is strictly below zero.
    ''' </summary>
    Public Sub CheckSpecWinTemperature(ByRef TXT_Temperature As System.Windows.Forms.TextBox, ByRef CMB_TemperatureUnits As RENVEVIAComboBox, ByRef ErrorsExist As Boolean)
        Dim Msg As String
        Dim AbsTemperature As Single
        Dim TempTmpVal As Single
        Dim TempTmpUnit As String

        If Not String.IsNullOrEmpty(TXT_Temperature.Text) Then
            If Not Single.TryParse(TXT_Temperature.Text, TempTmpVal) Then
                Msg = "Only real numbers are allowed for temperature."
                GoTo ErrorsFound
            Else
                TempTmpUnit = CMB_TemperatureUnits.Text
                AbsTemperature = ConvertTemperature(TempTmpVal, TempTmpUnit, "deg. R")
                If AbsTemperature < 0 And UnitsExist(TempTmpUnit) Then
                    Msg = "Negative absolute temperatures are not physically possible."
                    Msg = Msg & " Please enter a new temperature."
                    GoTo ErrorsFound
                End If
                TXT_Temperature.Text = ToSTR(CSingle(TXT_Temperature.Text, False, False))
            End If
        End If
        Exit Sub
ErrorsFound:
        ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        With TXT_Temperature
            ' A rejected negative temperature clears the box; a non-numeric entry is kept and
            ' selected.
            If AbsTemperature < 0 Then .Text = ""
            If .Enabled And .Visible Then
                If .Enabled And .Visible Then .Focus()
                .SelectionStart = 0
                .SelectionLength = .Text.Length
            End If
        End With
        ErrorsExist = True
    End Sub

    ''' <summary>
    ''' Modal enthalpy check with the same shape as the temperature check: parse, a sign test gated
    ''' by UnitsExist, then normalize the accepted text.
    ''' </summary>
    Public Sub CheckSpecWinEnthalpy(ByRef TXT_Enthalpy As System.Windows.Forms.TextBox, ByRef CMB_EnthalpyUnits As RENVEVIAComboBox, ByRef ErrorsExist As Boolean)
        Dim Msg As String
        Dim AbsEnthalpy As Single
        Dim TempEnthalpyVal As Single
        Dim TempEnthalpyUnit As String


        If Not String.IsNullOrEmpty(TXT_Enthalpy.Text) Then
            If Not Single.TryParse(TXT_Enthalpy.Text, TempEnthalpyVal) Then
                Msg = "Only real numbers are allowed for Enthalpy."
                GoTo ErrorsFound
            Else
                TempEnthalpyUnit = CMB_EnthalpyUnits.Text
                AbsEnthalpy = Convert_To_Btu_p_lbm(TempEnthalpyUnit)
                If AbsEnthalpy < 0 And UnitsExist(TempEnthalpyUnit) Then
                    Msg = "Negative absolute Enthalpies are not physically possible."
                    Msg = Msg & " Please enter a new Enthalpy."
                    GoTo ErrorsFound
                End If
                TXT_Enthalpy.Text = ToSTR(CSingle(TXT_Enthalpy.Text, False, False))
            End If
        End If
        Exit Sub
ErrorsFound:
        ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        With TXT_Enthalpy
            If AbsEnthalpy < 0 Then .Text = ""
            If .Enabled And .Visible Then
                If .Enabled And .Visible Then .Focus()
                .SelectionStart = 0
                .SelectionLength = .Text.Length
            End If
        End With
        ErrorsExist = True
    End Sub

    'NOTE: This sub now handles both standard pressure or static pressure inputs
    Public Sub CheckSpecWinPressure(ByRef TXT_Pressure As System.Windows.Forms.TextBox, ByRef CMB_PressureUnits As UnitComboBox, ByRef Description As String, ByRef ErrorsExist As Boolean, ByRef ValueIsPressure As Boolean)
        ' Same rules as the RENVEVIAComboBox overload above, for forms whose units box is a
        ' UnitComboBox; only the combo box Text is read.
        Dim Msg As String
        Dim AbsPressure As Single
        Dim TempPrsVal As Single
        Dim TempPrsUnits As String

        If Not String.IsNullOrEmpty(TXT_Pressure.Text) Then
            If Not Single.TryParse(TXT_Pressure.Text, TempPrsVal) Then
                Msg = "Only real numbers are allowed"
                If ValueIsPressure Then
                    Msg = Msg & " for pressure."
                Else
                    Msg = Msg & " for HGL."
                End If
                GoTo ErrorsFound
            End If
            If ValueIsPressure Then
                If TempPrsVal <= 0 Then
                    TempPrsUnits = CMB_PressureUnits.Text
                    AbsPressure = ConvertPressure(TempPrsVal, TempPrsUnits, "psia", -1)
                    If AbsPressure <= 0 Then
                        Msg = "Negative or zero absolute pressures are not physically possible. Please enter a new pressure for the " & Description & "."
                        GoTo ErrorsFound
                    End If
                End If
            End If
            TXT_Pressure.Text = ToSTR(CSingle(TXT_Pressure.Text, False, False))
        End If
        Exit Sub
ErrorsFound:
        ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        With TXT_Pressure
            If AbsPressure < 0 Then .Text = ""
            If .Enabled And .Visible Then
                If .Enabled And .Visible Then .Focus()
                .SelectionStart = 0
                .SelectionLength = .Text.Length
            End If
        End With
        ErrorsExist = True
    End Sub
    ''' <summary>
    ''' Message-returning pressure check for ValidateInput. It never changes the text box, and its
    ''' negative-pressure message omits Description.
    ''' </summary>
    Friend Function ValidateSpecWinPressure(ByRef TXT_Pressure As System.Windows.Forms.TextBox, ByRef CMB_PressureUnits As UnitComboBox, ByRef Description As String, ByRef ValueIsPressure As Boolean) As String
        Dim AbsPressure As Single
        Dim TempPrsVal As Single
        Dim TempPrsUnits As String

        If Not String.IsNullOrEmpty(TXT_Pressure.Text) Then
            If Not Single.TryParse(TXT_Pressure.Text, TempPrsVal) Then
                Dim Msg = "Only real numbers are allowed"
                If ValueIsPressure Then
                    Msg += " for pressure."
                Else
                    Msg += " for HGL."
                End If
                Return Msg
            End If
            If ValueIsPressure Then
                If TempPrsVal <= 0 Then
                    TempPrsUnits = CMB_PressureUnits.Text
                    AbsPressure = ConvertPressure(TempPrsVal, TempPrsUnits, "psia", -1)
                    If AbsPressure <= 0 Then
                        Return "Negative or zero absolute pressures are not physically possible."
                    End If
                End If
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Overload that reports through Message instead of a message box. Message is set to an empty
    ''' string first, so it is empty after the call exactly when the input passed. On failure the
    ''' selection is still reset, but focus is not moved, leaving display and focus to the caller.
    ''' </summary>
    Public Sub CheckSpecWinPressure(ByRef TXT_Pressure As System.Windows.Forms.TextBox, ByRef CMB_PressureUnits As UnitComboBox, ByRef Description As String, ByRef ErrorsExist As Boolean, ByRef ValueIsPressure As Boolean, ByRef Message As String)
        Dim AbsPressure As Single
        Dim TempPrsVal As Single
        Dim TempPrsUnits As String

        Message = ""
        If Not String.IsNullOrEmpty(TXT_Pressure.Text) Then
            If Not Single.TryParse(TXT_Pressure.Text, TempPrsVal) Then
                Message = "Only real numbers are allowed"
                If ValueIsPressure Then
                    Message &= " for pressure."
                Else
                    Message &= " for HGL."
                End If
                GoTo ErrorsFound
            End If
            If ValueIsPressure Then
                If TempPrsVal <= 0 Then
                    TempPrsUnits = CMB_PressureUnits.Text
                    AbsPressure = ConvertPressure(TempPrsVal, TempPrsUnits, "psia", -1)
                    If AbsPressure <= 0 Then
                        Message = "Negative or zero absolute pressures are not physically possible. Please enter a new pressure for the " & Description & "."
                        GoTo ErrorsFound
                    End If
                End If
            End If
            TXT_Pressure.Text = ToSTR(CSingle(TXT_Pressure.Text, False, False))
        End If
        Exit Sub
ErrorsFound:
        With TXT_Pressure
            If AbsPressure < 0 Then .Text = ""
            If .Enabled And .Visible Then
                .SelectionStart = 0
                .SelectionLength = .Text.Length
            End If
        End With
        ErrorsExist = True
    End Sub


    ''' <summary>
    ''' A lone '-' is accepted so that a negative number typed character by character is not
    ''' rejected at its first keystroke. With ShowMessageBox False, the message goes to
    ''' ReturnMessage and focus is not moved.
    ''' </summary>
    Public Sub CheckSpecWinTemperature(ByRef TXT_Temperature As System.Windows.Forms.TextBox, ByRef CMB_TemperatureUnits As UnitComboBox, ByRef ErrorsExist As Boolean, Optional ShowMessageBox As Boolean = True, Optional ByRef ReturnMessage As String = "")
        Dim Msg As String
        Dim AbsTemperature As Single
        Dim TempTmpVal As Single
        Dim TempTmpUnit As String

        If Not String.IsNullOrEmpty(TXT_Temperature.Text) Then
            If TXT_Temperature.Text.Equals("-") Then
                ' Unlike every other path here, this one sets ErrorsExist to False, which
                ' overrides a True left by an earlier check on the same flag.
                ErrorsExist = False
                Exit Sub
            End If
            If Not Single.TryParse(TXT_Temperature.Text, TempTmpVal) Then
                Msg = "Only real numbers are allowed for temperature."
                GoTo ErrorsFound
            Else
                TempTmpUnit = CMB_TemperatureUnits.Text
                AbsTemperature = ConvertTemperature(TempTmpVal, TempTmpUnit, "deg. R")
                If AbsTemperature < 0 And UnitsExist(TempTmpUnit) Then
                    Msg = "Negative absolute temperatures are not physically possible."
                    Msg = Msg & " Please enter a new temperature."
                    GoTo ErrorsFound
                End If
                TXT_Temperature.Text = ToSTR(CSingle(TXT_Temperature.Text, False, False))
            End If
        End If
        Exit Sub
ErrorsFound:
        If ShowMessageBox Then
            ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            ' ReturnMessage is written only on failure; on success it keeps whatever value the
            ' caller passed in.
            ReturnMessage = Msg
        End If
        With TXT_Temperature
            If AbsTemperature < 0 Then .Text = ""
            If .Enabled And .Visible Then
                If .Enabled And .Visible And ShowMessageBox Then .Focus()
                .SelectionStart = 0
                .SelectionLength = .Text.Length
            End If
        End With
        ErrorsExist = True
    End Sub

    ''' <summary>
    ''' Message-returning temperature check for ValidateInput that leaves the text as typed. A lone
    ''' '-' is not special-cased here; it fails TryParse and returns the real-number message.
    ''' </summary>
    Friend Function ValidateSpecWinTemperature(ByRef TXT_Temperature As System.Windows.Forms.TextBox, ByRef CMB_TemperatureUnits As UnitComboBox) As String
        Dim AbsTemperature As Single
        Dim TempTmpVal As Single
        Dim TempTmpUnit As String

        If Not String.IsNullOrEmpty(TXT_Temperature.Text) Then
            If Not Single.TryParse(TXT_Temperature.Text, TempTmpVal) Then
                Return "Only real numbers are allowed for temperature."
            End If
            TempTmpUnit = CMB_TemperatureUnits.Text
            AbsTemperature = ConvertTemperature(TempTmpVal, TempTmpUnit, "deg. R")
            If AbsTemperature < 0 And UnitsExist(TempTmpUnit) Then
                Return "Negative absolute temperatures are not physically possible."
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' UnitComboBox counterpart of the enthalpy check above, with the same rules.
    ''' </summary>
    Public Sub CheckSpecWinEnthalpy(ByRef TXT_Enthalpy As System.Windows.Forms.TextBox, ByRef CMB_EnthalpyUnits As UnitComboBox, ByRef ErrorsExist As Boolean)
        Dim Msg As String
        Dim AbsEnthalpy As Single
        Dim TempEnthalpyVal As Single
        Dim TempEnthalpyUnit As String

        If Not String.IsNullOrEmpty(TXT_Enthalpy.Text) Then
            If Not Single.TryParse(TXT_Enthalpy.Text, TempEnthalpyVal) Then
                Msg = "Only real numbers are allowed for Enthalpy."
                GoTo ErrorsFound
            Else
                TempEnthalpyUnit = CMB_EnthalpyUnits.Text
                AbsEnthalpy = Convert_To_Btu_p_lbm(TempEnthalpyUnit)
                If AbsEnthalpy < 0 And UnitsExist(TempEnthalpyUnit) Then
                    Msg = "Negative absolute Enthalpies are not physically possible."
                    Msg = Msg & " Please enter a new Enthalpy."
                    GoTo ErrorsFound
                End If
                TXT_Enthalpy.Text = ToSTR(CSingle(TXT_Enthalpy.Text, False, False))
            End If
        End If
        Exit Sub
ErrorsFound:
        ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        With TXT_Enthalpy
            If AbsEnthalpy < 0 Then .Text = ""
            If .Enabled And .Visible Then
                If .Enabled And .Visible Then .Focus()
                .SelectionStart = 0
                .SelectionLength = .Text.Length
            End If
        End With
        ErrorsExist = True
    End Sub
    ''' <summary>
    ''' Message-returning enthalpy check for ValidateInput; the text box is left as typed.
    ''' </summary>
    Friend Function ValidateSpecWinEnthalpy(ByRef TXT_Enthalpy As System.Windows.Forms.TextBox, ByRef CMB_EnthalpyUnits As UnitComboBox) As String
        Dim AbsEnthalpy As Single
        Dim TempEnthalpyVal As Single
        Dim TempEnthalpyUnit As String

        If Not String.IsNullOrEmpty(TXT_Enthalpy.Text) Then
            If Not Single.TryParse(TXT_Enthalpy.Text, TempEnthalpyVal) Then
                Return "Only real numbers are allowed for Enthalpy."
            Else
                TempEnthalpyUnit = CMB_EnthalpyUnits.Text
                AbsEnthalpy = Convert_To_Btu_p_lbm(TempEnthalpyUnit)
                If AbsEnthalpy < 0 And UnitsExist(TempEnthalpyUnit) Then
                    Return "Negative absolute Enthalpies are not physically possible."
                End If
            End If
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Piecewise lookup of a value for d from fixed breakpoints, falling from 0.027 at d up to 0.5
    ''' to 0.012 beyond 18. Interpolate_Y blends between neighbouring breakpoints, with flat steps
    ''' on (2.5, 3], (8, 10] and (12, 16]. Cases are tested in order, so each breakpoint belongs to
    ''' the lower range. Example: d = 3.5 lands in the (3, 4] case and is interpolated between 0.018
    ''' at 3.0 and 0.017 at 4.0.
    ''' </summary>
    Public Function f_t(ByVal d As Single) As Single
        ' In EXE_Mode any error inside the lookup is skipped; f_t then keeps its prior value,
        ' which is 0 if no case assigned it.
        If EXE_Mode Then On Error Resume Next
        Select Case d
            ' Zero and negative d also take this largest value.
            Case Is <= 0.5
                f_t = 0.027
            Case Is <= 0.75
                f_t = Interpolate_Y(d, 0.5, 0.75, 0.027, 0.025)
            Case Is <= 1.0
                f_t = Interpolate_Y(d, 0.75, 1.0, 0.025, 0.023)
            Case Is <= 1.25
                f_t = Interpolate_Y(d, 1.0, 1.25, 0.023, 0.022)
            Case Is <= 1.5
                f_t = Interpolate_Y(d, 1.25, 1.5, 0.022, 0.021)
            Case Is <= 2.0
                f_t = Interpolate_Y(d, 1.5, 2.0, 0.021, 0.019)
            Case Is <= 2.5
                f_t = Interpolate_Y(d, 2.0, 2.5, 0.019, 0.018)
            Case Is <= 3.0
                f_t = 0.018
            Case Is <= 4.0
                f_t = Interpolate_Y(d, 3.0, 4.0, 0.018, 0.017)
            Case Is <= 5.0
                f_t = Interpolate_Y(d, 4.0, 5.0, 0.017, 0.016)
            Case Is <= 6.0
                f_t = Interpolate_Y(d, 5.0, 6.0, 0.016, 0.015)
            Case Is <= 8.0
                f_t = Interpolate_Y(d, 6.0, 8.0, 0.015, 0.014)
            Case Is <= 10.0
                f_t = 0.014
            Case Is <= 12.0
                f_t = Interpolate_Y(d, 10.0, 12.0, 0.014, 0.013)
            Case Is <= 16.0
                f_t = 0.013
            Case Is <= 18.0
                f_t = Interpolate_Y(d, 16.0, 18.0, 0.013, 0.012)
            ' Above 18 the value stays constant at 0.012.
            Case Else
                f_t = 0.012
        End Select
    End Function
End Module
