' Provides a modal dialog for entering or editing a pipe material, size and type record, with its
' geometry, wall thickness, friction and insulation data. The caller runs SetupMSTEdit first to
' store the edit mode and fill the combo boxes. Form load then uses that mode in
' EnableNameFormControls to enable only the relevant inputs, and those label Enabled states decide
' which checks BTN_OK_Click runs. Changes to geometry, units or dimensions update labels, unit
' lists and the derived hydraulic diameter. After an OK result the caller reads BuildMSTDataString
' and CurrentDBIndex to get the entered record.
Imports EPClasses
Imports System.Windows.Forms

Friend Class DBEdit_Material_Form
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Values count up from 0 in declaration order, and EnableNameFormControls relies on that
    ''' order. Every mode declared before editall (editMaterial through editInsulation) is treated
    ''' as a single-field edit by its "&lt; editall" test, and the three editNew modes come after
    ''' editall.
    ''' </summary>
    Private Enum editEnum
        editMaterial
        EditSize
        EditType
        editDiameter
        editFriction
        editInsulation
        editall
        editNewMaterial
        editNewSize
        editNewType
    End Enum

    ''' <summary>
    ''' Holds an editEnum value set by SetupMSTEdit. Form load reads it through
    ''' EnableNameFormControls, and MatNameForm_Activated reads it to choose the field that gets
    ''' focus.
    ''' </summary>
    Private editModeForm As Integer
    ''' <summary>
    ''' Reset to -1 by LoadUnitsAndControls, and set to the Cylinder value by EnableNameFormControls
    ''' when still negative. getGeometryIndex reads the combo box, not this field.
    ''' </summary>
    Friend Geometry As Integer
    ''' <summary>
    ''' True only while MatNameForm_Load runs, so that CMB_Geometry_SelectedIndexChanged keeps the
    ''' existing dimension text and unit lists instead of clearing and reloading them.
    ''' </summary>
    Private LoadFlag As Boolean = False

#Region "BuildStrings"
    ''' <summary>
    ''' Builds one comma-separated record from the form. The order is geometry index, material,
    ''' size, type, diameter and units, wall thickness and units, friction data field, the four
    ''' non-cylinder fields (only when the geometry index is non-zero), then a friction block and an
    ''' insulation block. MSTFlag -1 or 2 writes both size and type, 1 writes size only, and any
    ''' other value writes neither. Omitted values still get their separator, so positions up to the
    ''' friction block stay fixed; for example MSTFlag 1 gives "geometry,material,size,," before the
    ''' diameter fields.
    ''' </summary>
    Friend Function BuildMSTDataString(Optional ByRef MSTFlag As Integer = -1, Optional ByRef GetDiameter As Boolean = False, Optional ByRef GetFriction As Boolean = False, Optional ByRef GetInsulation As Boolean = False) As String
        'GetDiameter, GetFriction, and GetInsulation are flags used to control
        '  what should be included in the string.
        Dim DatumOK As Boolean = True
        Dim TempString As String
        Dim SepChar As String
        Dim TempVersion As Integer

        ' All fields are joined with the comma separator that GetSepTypeCharacter returns.
        SepChar = GetSepTypeCharacter(sepTypeEnum.SepTypeComma)
        ' The geometry value comes from the combo box selection, or Cylinder when nothing is
        ' selected.
        TempString = ToSTR(getGeometryIndex())
        TempString = TempString & SepChar & Clean_String(TXT_Material.Text, Nothing)

        Select Case MSTFlag
            Case -1, 1, 2
                TempString = TempString & SepChar & Clean_String(TXT_Size.Text, Nothing)
            Case Else
                TempString = TempString & SepChar
        End Select
        Select Case MSTFlag
            Case -1, 2
                TempString = TempString & SepChar & Clean_String(TXT_Type.Text, Nothing)
            Case Else
                TempString = TempString & SepChar
        End Select
        ' DatumOK is never changed from True, so "Case DatumOK" is the branch taken when the flag
        ' is True.
        Select Case GetDiameter
            Case False
                TempString = TempString & SepChar & SepChar
            Case DatumOK
                TempString = TempString & SepChar & Clean_String(CDecimalWrite(TXT_InnerDiameter.Text), Nothing)
                TempString = TempString & SepChar & CMB_InnerDiameterUnits.Text
        End Select
        ' Wall thickness is also controlled by GetDiameter. A blank thickness still writes two
        ' empty fields, so the fields after it do not shift.
        Select Case GetDiameter
            Case False
                TempString = TempString & SepChar & SepChar
            Case DatumOK
                If String.IsNullOrEmpty(TXT_WallThickness.Text) = False Then
                    TempString = TempString & SepChar & Clean_String(CDecimalWrite(TXT_WallThickness.Text), Nothing)
                    TempString = TempString & SepChar & CMB_WallThicknessUnits.Text
                Else
                    TempString = TempString & SepChar & SepChar
                End If
        End Select
        ' This field comes from Pipe_Mod's per-geometry lookup and is written whatever the flags
        ' are.
        TempString = TempString & SepChar & ToSTR(Pipe_Mod.MSTFrictionDataField(getGeometryIndex()))
        ' Records with geometry index 0 have no slot for these four fields, so their field count
        ' differs from other geometries. When GetDiameter is False on a non-zero geometry, four
        ' empty fields keep the slot.
        If getGeometryIndex() <> 0 Then
            Select Case GetDiameter
                Case False
                    TempString = TempString & SepChar & SepChar & SepChar & SepChar
                Case DatumOK
                    TempString = TempString & SepChar & Clean_String(CDecimalWrite(TXT_NonCylinder1.Text), Nothing)
                    TempString = TempString & SepChar & CMB_NonCylinder1Units.Text
                    TempString = TempString & SepChar & Clean_String(CDecimalWrite(TXT_NonCylinder2.Text), Nothing)
                    TempString = TempString & SepChar & CMB_NonCylinder2Units.Text
            End Select
        End If
        ' An empty field and then a 0/1 marker come first. Only the "1" form is followed by
        ' description, roughness law value, roughness and units, so this block is 2 or 6 fields
        ' long.
        Select Case GetFriction
            Case False
                TempString = TempString & SepChar
                TempString = TempString & SepChar & "0"
            Case DatumOK
                TempString = TempString & SepChar
                TempString = TempString & SepChar & "1"
                TempString = TempString & SepChar & Clean_String(TXT_FrictionDescription.Text, Nothing)
                TempString = TempString & SepChar & ToSTR(CMB_RoughnessType.RENVEVIAListSelectedValue)
                TempString = TempString & SepChar & Clean_String(CDecimalWrite(TXT_Roughness.Text), Nothing)
                TempString = TempString & SepChar & CMB_RoughnessUnits.Text
        End Select

        ' When GetInsulation is False the block is version 1, an empty field and marker 0.
        ' Otherwise it is the version, an empty field, marker 1, description, database name,
        ' thickness and units.
        Select Case GetInsulation
            Case False
                TempString = TempString & SepChar & "1"
                TempString = TempString & SepChar
                TempString = TempString & SepChar & "0"
            Case DatumOK
                With CMB_InsulationDatabase
                    If .Items.Count > 0 Then
                        ' The selected value is the 1-based index that LoadInsulationData
                        ' assigned, so it addresses the same CustomInsulationObj entry. An empty
                        ' list falls back to version 1.
                        TempVersion = ComponentData.CustomInsulationObj(CMB_InsulationDatabase.RENVEVIAListSelectedValue).Version
                    Else
                        TempVersion = 1
                    End If
                End With
                TempString = TempString & SepChar & ToSTR(TempVersion)
                TempString = TempString & SepChar

                TempString = TempString & SepChar & "1"
                TempString = TempString & SepChar & Clean_String(TXT_InsulationDescription.Text, Nothing)
                TempString = TempString & SepChar & CMB_InsulationDatabase.Text

                TempString = TempString & SepChar & Clean_String(CDecimalWrite(TXT_InsulationThickness.Text), Nothing)
                TempString = TempString & SepChar & CMB_InsulationThicknessUnits.Text
        End Select
        Return TempString
    End Function


#End Region
    ''' <summary>
    ''' Clears the main text fields and sets a Cancel result, which closes a modally shown form.
    ''' Wall thickness, non-cylinder, friction description and insulation fields keep their text.
    ''' </summary>
    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
        TXT_Material.Text = ""
        TXT_Size.Text = ""
        TXT_Type.Text = ""
        TXT_InnerDiameter.Text = ""
        TXT_Roughness.Text = ""
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Runs a chain of checks in which only the first failure is reported and focused. Each check
    ''' applies only when its label is enabled, and EnableNameFormControls sets those labels per
    ''' edit mode. The form closes with OK only when every applicable check passes.
    ''' </summary>
    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
        Dim MyMessage As String
        Dim DataIsOK As Boolean = True
        If EXE_Mode = True Then On Error Resume Next
        MyMessage = ""

        ' VB "And" evaluates both operands, so each condition in this chain is evaluated in full
        ' even when its label is disabled. The numeric tests therefore run CSingle on the text
        ' either way.
        If String.IsNullOrWhiteSpace(TXT_Material.Text) And LBL_Material.Enabled = True Then
            DataIsOK = False
            MyMessage = "No Material name was entered."
            ShowMessage(MyMessage, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation, Me)
            With TXT_Material
                If .Enabled And .Visible Then .Focus()
            End With
        ElseIf String.IsNullOrWhiteSpace(TXT_Size.Text) And LBL_Size.Enabled = True Then
            DataIsOK = False
            MyMessage = "No Size name was entered."
            ShowMessage(MyMessage, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation, Me)
            With TXT_Size
                If .Enabled And .Visible Then .Focus()
            End With
        ElseIf String.IsNullOrWhiteSpace(TXT_Type.Text) And LBL_Type.Enabled = True Then
            DataIsOK = False
            MyMessage = "No Type name was entered."
            ShowMessage(MyMessage, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation, Me)
            With TXT_Type
                If .Enabled And .Visible Then .Focus()
            End With
        ElseIf CSingle(TXT_InnerDiameter.Text) <= 0 And LBL_InnerDiameter.Enabled = True Then
            DataIsOK = False
            MyMessage = "A valid Diameter was not entered."
            ShowMessage(MyMessage, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation, Me)
            If String.IsNullOrWhiteSpace(TXT_InnerDiameter.Text) = False Then TXT_InnerDiameter.Text = ""
            With TXT_InnerDiameter
                If .Enabled And .Visible Then .Focus()
            End With
        ElseIf String.IsNullOrWhiteSpace(TXT_WallThickness.Text) = False And
            CSingle(TXT_WallThickness.Text) <= 0 And
            LBL_WallThickness.Enabled = True Then
            DataIsOK = False
            MyMessage = "Valid Wall Thickness was not entered."
            ShowMessage(MyMessage, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation, Me)
            If String.IsNullOrWhiteSpace(TXT_WallThickness.Text) = False Then TXT_WallThickness.Text = ""
            With TXT_WallThickness
                If .Enabled And .Visible Then .Focus()
            End With
        ElseIf CSingle(TXT_Roughness.Text) < 0 And LBL_Roughness.Enabled = True Then
            DataIsOK = False
            MyMessage = "Valid Roughness was not entered."
            ShowMessage(MyMessage, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation, Me)
            If String.IsNullOrWhiteSpace(TXT_Roughness.Text) = False Then TXT_Roughness.Text = ""
            With TXT_Roughness
                If .Enabled And .Visible Then .Focus()
            End With
        ElseIf String.IsNullOrWhiteSpace(TXT_FrictionDescription.Text) And LBL_FrictionDescription.Enabled = True Then
            DataIsOK = False
            MyMessage = "No Friction Data Set Description was entered."
            ShowMessage(MyMessage, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation, Me)
            With TXT_FrictionDescription
                If .Enabled And .Visible Then .Focus()
            End With
        ElseIf String.IsNullOrWhiteSpace(TXT_Roughness.Text) And LBL_Roughness.Enabled = True Then
            Select Case CMB_RoughnessType.RENVEVIAListSelectedValue
                Case pipeEnumData.roughnessLawEnum.DarcyRoughness,
                    pipeEnumData.roughnessLawEnum.ManningRoughness,
                    pipeEnumData.roughnessLawEnum.kRoughnessModel,
                    pipeEnumData.roughnessLawEnum.Hazen_Williams,
                    pipeEnumData.roughnessLawEnum.DarcyResistance
                    DataIsOK = False
                    MyMessage = "No Friction Value data was entered."
                    ShowMessage(MyMessage, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation, Me)
                    With TXT_FrictionDescription
                        If .Enabled And .Visible Then .Focus()
                    End With
                Case Else
                    'Valid data is entered.
            End Select

        Else

            ' Runs only after all field checks have passed. A name found by GetMatNameIndex (index
            ' above 0) is refused, and its text is selected so the user can overtype it.
            If LBL_Material.Enabled = True Then
                If GetMatNameIndex(TXT_Material.Text) > 0 Then
                    DataIsOK = False
                    MyMessage = "'" & TXT_Material.Text & "' is already in use as a Pipe Material Name. Please specify a different Name."
                    ShowMessage(MyMessage, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation, Me)
                    With TXT_Material
                        .SelectionStart = 0
                        .SelectionLength = .Text.Length
                        If .Enabled And .Visible Then .Focus()
                    End With
                End If
            End If
        End If
        ' On failure DialogResult is left unset, so the form stays open for correction.
        If DataIsOK = True Then
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Checks a coil's tube diameter against its coil diameter, then rescales the diameter text
    ''' into the newly chosen units. The combo Tag holds the previous unit text and is rewritten at
    ''' the end of every call, so the next change knows what to convert from.
    ''' </summary>
    Private Sub CMB_InnerDiameterUnits_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_InnerDiameterUnits.SelectedIndexChanged
        Dim NewUnits As String
        Dim OldUnits As String
        Dim oldvalue As String
        Dim NewValue As Single
        Dim Err_Renamed As Boolean
        Dim DontHush As Boolean
        Dim MyMessage As String
        If EXE_Mode = True Then On Error Resume Next

        ' Geometry 3 is compared as the coil case here. Both diameters are scaled by
        ' Convert_To_Feet before comparing, and a tube diameter equal to or larger than the coil
        ' diameter is cleared.
        If getGeometryIndex() = 3 And Not String.IsNullOrEmpty(TXT_NonCylinder1.Text) And Not String.IsNullOrEmpty(TXT_InnerDiameter.Text) Then ' Coil
            If Convert_To_Feet(CMB_InnerDiameterUnits.Text) * CSingle(TXT_InnerDiameter.Text) >= Convert_To_Feet(CMB_NonCylinder1Units.Text) * CSingle(TXT_NonCylinder1.Text) Then
                MyMessage = "A tube diameter greater than a coil diameter is not physically meaningful. Please select a tube diameter that is smaller than the coil diameter."
                ShowMessage(MyMessage, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation, Me)
                With TXT_InnerDiameter
                    .Text = ""
                    If .Visible And .Enabled Then .Focus()
                End With
            End If
        End If
        With CMB_InnerDiameterUnits
            If Not String.IsNullOrEmpty(TXT_InnerDiameter.Text) Then
                ' Only geometry values 1, 2 and 4 are rescaled; other geometries keep the number
                ' as typed even though the unit label changes.
                If getGeometryIndex() = 1 Or getGeometryIndex() = 2 Or getGeometryIndex() = 4 Then 'Only geometries with area
                    NewUnits = .Text
                    OldUnits = .Tag
                    oldvalue = TXT_InnerDiameter.Text
                    DontHush = False
                    Err_Renamed = False
                    NewValue = CSingle(oldvalue)
                    ' The value is multiplied by the old units' to-feet factor and the new units'
                    ' from-feet factor. For example, if those factors are 1/12 and 1, a value of 6
                    ' becomes 0.5. When either unit string is empty, the value is blanked instead.
                    If Not String.IsNullOrEmpty(OldUnits) And Not String.IsNullOrEmpty(NewUnits) Then
                        NewValue = NewValue * Convert_To_Feet(OldUnits) * Convert_From_Feet(NewUnits)
                        TXT_InnerDiameter.Text = ToSTR(NewValue)
                    Else
                        TXT_InnerDiameter.Text = ""
                    End If
                End If
            End If
            .Tag = .Text
        End With

    End Sub
    ''' <summary>
    ''' Also called directly with Nothing arguments from EnableNameFormControls, so it must not use
    ''' its parameters. It runs in two passes: the first sets which non-cylinder inputs are enabled,
    ''' and the second sets label captions, reloads unit lists and sets the diameter input.
    ''' </summary>
    Private Sub CMB_Geometry_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_Geometry.SelectedIndexChanged
        If EXE_Mode = True Then On Error Resume Next

        'We don't need to re-select the Geometry Type from combo if form is show again after a cancel
        If LoadFlag = False Then TXT_NonCylinder1.Text = ""
        If LoadFlag = False Then TXT_NonCylinder2.Text = ""

        Select Case getGeometryIndex()
            Case pipeEnumData.geometryEnum.Cylinder
                EnableTextBox(TXT_NonCylinder1, False, True, False)
                EnableTextBox(TXT_NonCylinder2, False, True, False)
                LBL_NonCylinder1.Enabled = False
                LBL_NonCylinder2.Enabled = False
                CMB_NonCylinder1Units.Enabled = False
                CMB_NonCylinder2Units.Enabled = False
            ' A coil uses only the first extra dimension (the coil diameter), so the second stays
            ' disabled.
            Case pipeEnumData.geometryEnum.Coil
                EnableTextBox(TXT_NonCylinder1, True, True, False)
                EnableTextBox(TXT_NonCylinder2, False, True, False)
                LBL_NonCylinder1.Enabled = True
                LBL_NonCylinder2.Enabled = False
                CMB_NonCylinder1Units.Enabled = True
                CMB_NonCylinder2Units.Enabled = False
            Case Else
                EnableTextBox(TXT_NonCylinder1, True, True, False)
                EnableTextBox(TXT_NonCylinder2, True, True, False)
                LBL_NonCylinder1.Enabled = True
                LBL_NonCylinder2.Enabled = True
                CMB_NonCylinder1Units.Enabled = True
                CMB_NonCylinder2Units.Enabled = True
        End Select

        Select Case getGeometryIndex()
            Case pipeEnumData.geometryEnum.Cylinder
                LBL_InnerDiameter.Text = "Inner &Diameter:"
                ' Unit lists are reloaded only outside load, so unit selections made earlier
                ' survive a re-show.
                If Not LoadFlag Then Load_Diameter_Units(CMB_InnerDiameterUnits)
                ' The diameter is typed for Cylinder and Coil, where EnableTextBox is passed True.
                ' For Annulus, Non_Circular and Rectangle it is passed False, and
                ' UpdateHydraulicDiameter fills the text.
                EnableTextBox(TXT_InnerDiameter, True, False, False)
            Case pipeEnumData.geometryEnum.Annulus
                LBL_NonCylinder1.Text = "&Outer Pipe ID:"
                LBL_NonCylinder2.Text = "Inn&er Pipe OD:"
                LBL_InnerDiameter.Text = "Hydraulic &Diameter:"
                If Not LoadFlag Then Load_Diameter_Units(CMB_NonCylinder1Units)
                If Not LoadFlag Then Load_Diameter_Units(CMB_NonCylinder2Units)
                EnableTextBox(TXT_InnerDiameter, False, False, False)
            Case pipeEnumData.geometryEnum.Non_Circular
                LBL_NonCylinder1.Text = "Flo&w Area:"
                LBL_NonCylinder2.Text = "W&etted Perimeter:"
                LBL_InnerDiameter.Text = "Hydraulic &Diameter:"
                If Not LoadFlag Then Load_Area_Units(CMB_NonCylinder1Units)
                If Not LoadFlag Then Load_Diameter_Units(CMB_NonCylinder2Units)
                EnableTextBox(TXT_InnerDiameter, False, False, False)
            ' The second label is left with its previous caption for Coil, but its unit list is
            ' still reloaded.
            Case pipeEnumData.geometryEnum.Coil
                LBL_NonCylinder1.Text = "Coil Diameter:"
                LBL_InnerDiameter.Text = "Hydraulic &Diameter:"
                If Not LoadFlag Then Load_Diameter_Units(CMB_NonCylinder1Units)
                If Not LoadFlag Then Load_Diameter_Units(CMB_NonCylinder2Units)
                EnableTextBox(TXT_InnerDiameter, True, False, False)
            Case pipeEnumData.geometryEnum.Rectangle
                LBL_NonCylinder1.Text = "Duct &Width:"
                LBL_NonCylinder2.Text = "Duct &Height:"
                LBL_InnerDiameter.Text = "Hydraulic &Diameter:"
                If Not LoadFlag Then Load_Diameter_Units(CMB_NonCylinder1Units)
                If Not LoadFlag Then Load_Diameter_Units(CMB_NonCylinder2Units)
                EnableTextBox(TXT_InnerDiameter, False, False, False)
            Case Else
                'do nothing
        End Select
    End Sub
    ''' <summary>
    ''' Changing the units of either extra dimension changes the derived hydraulic diameter, so it
    ''' is recomputed.
    ''' </summary>
    Private Sub CMB_NonCylinder1Units_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_NonCylinder1Units.SelectedIndexChanged
        UpdateHydraulicDiameter()
    End Sub
    Private Sub CMB_NonCylinder2Units_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_NonCylinder2Units.SelectedIndexChanged
        UpdateHydraulicDiameter()
    End Sub
    ''' <summary>
    ''' Shows, hides and fills the roughness entry to suit the chosen law. Each change reloads or
    ''' empties the units list, so any earlier unit choice is dropped.
    ''' </summary>
    Private Sub CMB_RoughnessType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_RoughnessType.SelectedIndexChanged
        If EXE_Mode = True Then On Error Resume Next

        Dim FNameIndex As Integer = CMB_RoughnessType.RENVEVIAListSelectedValue

        TXT_Roughness.Enabled = True
        CMB_RoughnessUnits.Enabled = True

        Select Case FNameIndex
            Case pipeEnumData.roughnessLawEnum.DarcyRoughness
                TXT_Roughness.Visible = True
                CMB_RoughnessUnits.Visible = True
                LBL_Roughness.Visible = True
                ' A stored "0" is cleared so the user enters a fresh value for the new law.
                If TXT_Roughness.Text = "0" Then TXT_Roughness.Text = ""
                Load_Diameter_Units(CMB_RoughnessUnits)
                With TXT_Roughness
                    If .Enabled And .Visible Then .Focus()
                End With
            Case pipeEnumData.roughnessLawEnum.DarcyResistance
                TXT_Roughness.Visible = True
                CMB_RoughnessUnits.Visible = True
                LBL_Roughness.Visible = True
                If TXT_Roughness.Text = "0" Then TXT_Roughness.Text = ""
                Load_Resistance_Units(CMB_RoughnessUnits)
                With TXT_Roughness
                    If .Enabled And .Visible Then .Focus()
                End With
            ' These three laws take a roughness number without units. The units combo is hidden
            ' and emptied by a BindStart/BindEnd pair that adds no items.
            Case pipeEnumData.roughnessLawEnum.ManningRoughness,
                pipeEnumData.roughnessLawEnum.kRoughnessModel,
                pipeEnumData.roughnessLawEnum.Hazen_Williams
                TXT_Roughness.Visible = True
                LBL_Roughness.Visible = True
                If TXT_Roughness.Text = "0" Then TXT_Roughness.Text = ""
                CMB_RoughnessUnits.Visible = False
                CMB_RoughnessUnits.BindStart()
                CMB_RoughnessUnits.BindEnd()
                With TXT_Roughness
                    If .Enabled And .Visible Then .Focus()
                End With
            ' Laws not listed need no roughness value, so its text is cleared and its controls
            ' hidden. A blank roughness then passes the checks in BTN_OK_Click.
            Case Else
                TXT_Roughness.Text = ""
                TXT_Roughness.Visible = False
                CMB_RoughnessUnits.Visible = False
                LBL_Roughness.Visible = False
                CMB_RoughnessUnits.BindStart()
                CMB_RoughnessUnits.BindEnd()
        End Select
    End Sub

    ''' <summary>
    ''' Focus moves to the field being edited each time the form is activated. editInsulation
    ''' selects no field.
    ''' </summary>
    Private Sub MatNameForm_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        Select Case editModeForm
            Case editEnum.editMaterial, editEnum.editall, editEnum.editNewMaterial
                With TXT_Material
                    If .Visible And .Enabled Then .Focus()
                End With
            Case editEnum.EditSize, editEnum.editNewSize
                With TXT_Size
                    If .Visible And .Enabled Then .Focus()
                End With
            Case editEnum.EditType, editEnum.editNewType
                With TXT_Type
                    If .Visible And .Enabled Then .Focus()
                End With
            Case editEnum.editDiameter
                With TXT_InnerDiameter
                    If .Visible And .Enabled Then .Focus()
                End With
            Case editEnum.editFriction
                With TXT_Roughness
                    If .Visible And .Enabled Then .Focus()
                End With
            Case Else
                'do nothing
        End Select

    End Sub

    Private Sub MatNameForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then
        End If

    End Sub
    ''' <summary>
    ''' LoadFlag brackets the setup calls so that the geometry handler, which EnableNameFormControls
    ''' may call, keeps existing dimension text and unit lists.
    ''' </summary>
    Private Sub MatNameForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        If EXE_Mode = True Then On Error Resume Next
        LoadFlag = True

        SetFonts(Me)
        EnableNameFormControls()

        System.Windows.Forms.Cursor.Current = Cursors.Default

        LoadFlag = False
    End Sub
    ''' <summary>
    ''' Called from SetupMSTEdit, before load. Geometry is set to -1 so EnableNameFormControls can
    ''' later replace it with the Cylinder default.
    ''' </summary>
    Private Sub LoadUnitsAndControls()

        Geometry = -1

        LoadPipeGeometries(CMB_Geometry)

        LoadInsulationData(CMB_InsulationDatabase)

        Load_Diameter_Units(CMB_RoughnessUnits)

        Load_Diameter_Units(CMB_WallThicknessUnits)

        Load_Diameter_Units(CMB_InsulationThicknessUnits)

        Load_Roughness_Text(CMB_RoughnessType)

    End Sub
    ''' <summary>
    ''' Adds each custom insulation by name with its 1-based position as the value, then selects the
    ''' first entry. With no custom insulations the list stays empty and unselected.
    ''' </summary>
    Private Sub LoadInsulationData(ByRef Combo1 As RENVEVIAComboBox)
        Dim i As Integer  'Loop index
        With Combo1
            .BindStart()
            For i = 1 To ComponentData.NumCustomInsulations
                .RENVEVIAListAdd(ComponentData.CustomInsulationObj(i).Name, i)
            Next i
            .BindEnd()

            If .Items.Count > 0 Then
                .SelectedIndex = 0
            End If
        End With

    End Sub

    ''' <summary>
    ''' Enables only the inputs for the current edit mode. editall returns at once and leaves the
    ''' designer defaults. editNewMaterial reaches an empty Select, so it changes nothing.
    ''' Single-field modes and the new-size and new-type modes first disable every input and label,
    ''' then turn back on what the mode needs.
    ''' </summary>
    Private Sub EnableNameFormControls()

        If editModeForm = editEnum.editall Then Exit Sub

        If editModeForm < editEnum.editall Or editModeForm = editEnum.editNewType Or editModeForm = editEnum.editNewSize Then
            If Geometry < 0 Then Geometry = pipeEnumData.geometryEnum.Cylinder
            EnableTextBox(TXT_Material, False, False, False)
            EnableTextBox(TXT_Size, False, False, False)
            EnableTextBox(TXT_Type, False, False, False)
            EnableTextBox(TXT_InnerDiameter, False, False, False)
            EnableTextBox(TXT_NonCylinder1, False, False, False)
            EnableTextBox(TXT_NonCylinder2, False, False, False)
            EnableTextBox(TXT_WallThickness, False, False, False)
            EnableTextBox(TXT_Roughness, False, False, False)
            EnableTextBox(TXT_FrictionDescription, False, False, False)


            LBL_Size.Enabled = False
            LBL_Type.Enabled = False
            LBL_Material.Enabled = False
            LBL_InnerDiameter.Enabled = False
            LBL_NonCylinder1.Enabled = False
            LBL_NonCylinder2.Enabled = False
            LBL_WallThickness.Enabled = False
            CMB_InnerDiameterUnits.Enabled = False
            CMB_NonCylinder1Units.Enabled = False
            CMB_NonCylinder2Units.Enabled = False
            CMB_WallThicknessUnits.Enabled = False
            CMB_RoughnessUnits.Enabled = False
            LBL_Roughness.Enabled = False
            LBL_RoughnessModel.Enabled = False
            CMB_RoughnessType.Enabled = False
            LBL_FrictionDescription.Enabled = False
            LBL_Geometry.Enabled = False
            CMB_Geometry.Enabled = False


            ' Label Enabled states set here also decide which checks BTN_OK_Click applies.
            Select Case editModeForm
                Case editEnum.editMaterial
                    EnableTextBox(TXT_Material, True, False, False)
                    LBL_Material.Enabled = True
                Case editEnum.EditSize
                    EnableTextBox(TXT_Size, True, False, False)
                    LBL_Size.Enabled = True
                Case editEnum.editDiameter
                    ' The geometry value is written back as a list position. When nothing is
                    ' selected, getGeometryIndex returns the Cylinder value and that becomes the
                    ' index.
                    CMB_Geometry.SelectedIndex = getGeometryIndex()
                    EnableTextBox(TXT_WallThickness, True, False, False)
                    LBL_WallThickness.Enabled = True
                    CMB_WallThicknessUnits.Enabled = True
                    ' The geometry handler runs last, so its per-geometry settings for the
                    ' non-cylinder inputs replace the ones made above.
                    CMB_Geometry_SelectedIndexChanged(Nothing, Nothing)
                Case editEnum.editFriction
                    EnableTextBox(TXT_Roughness, True, False, False)
                    EnableTextBox(TXT_FrictionDescription, True, False, False)
                    LBL_Roughness.Enabled = True
                    LBL_RoughnessModel.Enabled = True
                    CMB_RoughnessType.Enabled = True
                    CMB_RoughnessUnits.Enabled = True
                    LBL_FrictionDescription.Enabled = True
                Case editEnum.EditType, editEnum.editNewType
                    EnableTextBox(TXT_Type, True, False, False)
                    LBL_Type.Enabled = True
                    ' Geometry index 0 takes a typed diameter; any other geometry takes its two
                    ' extra dimensions. The geometry handler called below then refines these
                    ' settings, for example by disabling the second input for Coil.
                    If getGeometryIndex() = 0 Then
                        EnableTextBox(TXT_InnerDiameter, True, False, False)
                        LBL_InnerDiameter.Enabled = True
                        CMB_InnerDiameterUnits.Enabled = True
                    Else
                        EnableTextBox(TXT_NonCylinder1, True, False, False)
                        LBL_NonCylinder1.Enabled = True
                        CMB_NonCylinder1Units.Enabled = True
                        EnableTextBox(TXT_NonCylinder2, True, False, False)
                        LBL_NonCylinder2.Enabled = True
                        CMB_NonCylinder2Units.Enabled = True
                    End If
                    EnableTextBox(TXT_WallThickness, True, False, False)
                    LBL_WallThickness.Enabled = True
                    CMB_WallThicknessUnits.Enabled = True
                    CMB_Geometry_SelectedIndexChanged(Nothing, Nothing)
                Case editEnum.editNewSize
                    EnableTextBox(TXT_Size, True, False, False)
                    LBL_Size.Enabled = True
                    EnableTextBox(TXT_Type, True, False, False)
                    LBL_Type.Enabled = True
                    If getGeometryIndex() = 0 Then
                        EnableTextBox(TXT_InnerDiameter, True, False, False)
                        LBL_InnerDiameter.Enabled = True
                        CMB_InnerDiameterUnits.Enabled = True
                    Else
                        EnableTextBox(TXT_NonCylinder1, True, False, False)
                        LBL_NonCylinder1.Enabled = True
                        CMB_NonCylinder1Units.Enabled = True
                        EnableTextBox(TXT_NonCylinder2, True, False, False)
                        LBL_NonCylinder2.Enabled = True
                        CMB_NonCylinder2Units.Enabled = True
                    End If
                    EnableTextBox(TXT_WallThickness, True, False, False)
                    LBL_WallThickness.Enabled = True
                    CMB_WallThicknessUnits.Enabled = True
                    CMB_Geometry_SelectedIndexChanged(Nothing, Nothing)
                ' Insulation editing hides the friction controls and shows the insulation controls
                ' in their place. No text box is re-enabled, so every check in BTN_OK_Click is
                ' skipped.
                Case editEnum.editInsulation
                    CMB_RoughnessUnits.Visible = False
                    LBL_Roughness.Visible = False
                    LBL_RoughnessModel.Visible = False
                    CMB_RoughnessType.Visible = False
                    LBL_FrictionDescription.Visible = False
                    TXT_Roughness.Visible = False
                    TXT_FrictionDescription.Visible = False

                    CMB_InsulationThicknessUnits.Visible = True
                    LBL_InsulationThickness.Visible = True
                    LBL_InsulationDatabase.Visible = True
                    CMB_InsulationDatabase.Visible = True
                    LBL_InsulationDescription.Visible = True
                    TXT_InsulationThickness.Visible = True
                    TXT_InsulationDescription.Visible = True
            End Select
        Else
            Select Case editModeForm
                Case editEnum.editall, editEnum.editNewMaterial
            End Select
        End If

    End Sub
    ''' <summary>
    ''' Derives the hydraulic diameter from the two extra dimensions, converting each to feet and
    ''' the result back into the diameter's units. The diameter text is blanked first, so it stays
    ''' blank if either input is empty or any check fails.
    ''' </summary>
    Private Sub UpdateHydraulicDiameter()
        Dim MyMessage As String
        Dim RectangularCrossSectionalArea As Single
        Dim RectangularPerimeter As Single
        Dim HydraulicDiameter As Single
        Dim Failed As Boolean
        Dim CrossSectionalArea As Single
        Dim Perimeter As Single
        Dim FlowArea As Single
        Dim WettedPerimeter As Single
        If EXE_Mode = True Then On Error Resume Next
        Select Case getGeometryIndex()
            Case pipeEnumData.geometryEnum.Cylinder,
                pipeEnumData.geometryEnum.Coil
                'shouldn't get called, except maybe when entering the Annulus screen.
            Case Else
                TXT_InnerDiameter.Text = ""
                If Not String.IsNullOrEmpty(TXT_NonCylinder1.Text) And Not String.IsNullOrEmpty(TXT_NonCylinder2.Text) Then

                    Select Case getGeometryIndex()
                        Case pipeEnumData.geometryEnum.Annulus
                            ' Both dimensions must be strictly greater than zero.
                            ' CheckParameterMagnitude reports a failure through Failed, and the
                            ' method then stops.
                            CheckParameterMagnitude(TXT_NonCylinder1, "Outer Pipe ID", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, Failed)
                            If Failed = True Then Exit Sub
                            CheckParameterMagnitude(TXT_NonCylinder2, "Inner Pipe OD", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, Failed)
                            If Failed = True Then Exit Sub
                            ' For an annulus these two variables hold the outer pipe inner
                            ' diameter and the inner pipe outer diameter in feet. The result is
                            ' their difference: 4 in and 2 in give 1/6 ft, or 2 when the diameter
                            ' units are inches.
                            CrossSectionalArea = Convert_To_Feet(CMB_NonCylinder1Units.Text) * CSingle(TXT_NonCylinder1.Text)
                            Perimeter = Convert_To_Feet(CMB_NonCylinder2Units.Text) * CSingle(TXT_NonCylinder2.Text)
                            If Perimeter >= CrossSectionalArea Then
                                MyMessage = "Outer Pipe inner diameter must be greater than the Inner Pipe outer diameter."
                                ShowMessage(MyMessage, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation, Me)
                                Exit Sub
                            End If
                            HydraulicDiameter = Convert_From_Feet(CMB_InnerDiameterUnits.Text) * (CrossSectionalArea - Perimeter)

                        Case pipeEnumData.geometryEnum.Non_Circular
                            CheckParameterMagnitude(TXT_NonCylinder1, "Flow Area", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, Failed)
                            If Failed = True Then Exit Sub
                            FlowArea = Convert_To_Feet_Squared(CMB_NonCylinder1Units.Text) * CSingle(TXT_NonCylinder1.Text)
                            WettedPerimeter = Convert_To_Feet(CMB_NonCylinder2Units.Text) * CSingle(TXT_NonCylinder2.Text)
                            ' Uses Dh = 4A/P, with the area converted by the squared-feet factor.
                            ' A flow area of 2 square feet and a wetted perimeter of 4 ft give 2
                            ' ft.
                            HydraulicDiameter = Convert_From_Feet(CMB_InnerDiameterUnits.Text) * (4 * FlowArea / WettedPerimeter)
                        Case pipeEnumData.geometryEnum.Rectangle
                            CheckParameterMagnitude(TXT_NonCylinder1, "Duct Width", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, Failed)
                            If Failed = True Then Exit Sub
                            CheckParameterMagnitude(TXT_NonCylinder2, "Duct Height", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, Failed)
                            If Failed = True Then Exit Sub
                            RectangularCrossSectionalArea = Convert_To_Feet(CMB_NonCylinder1Units.Text) * CSingle(TXT_NonCylinder1.Text)
                            RectangularPerimeter = Convert_To_Feet(CMB_NonCylinder2Units.Text) * CSingle(TXT_NonCylinder2.Text)
                            ' Uses Dh = 2WH/(W+H). A width of 2 ft and a height of 1 ft give 4/3,
                            ' about 1.333 ft.
                            HydraulicDiameter = Convert_From_Feet(CMB_InnerDiameterUnits.Text) * 2 * RectangularCrossSectionalArea *
                                       RectangularPerimeter / (RectangularCrossSectionalArea + RectangularPerimeter)
                    End Select
                    ' Very small results are shown in scientific form, so 0.0005 becomes
                    ' "5.000E-04". Others show up to five decimals, so 1.3333333 becomes
                    ' "1.33333".
                    If HydraulicDiameter < 0.001 Then
                        TXT_InnerDiameter.Text = Format(HydraulicDiameter, "0.000E+00")
                    Else
                        TXT_InnerDiameter.Text = Format(HydraulicDiameter, "0.#####")
                    End If
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Returns the selected item's stored geometry value, not its list position. When nothing is
    ''' selected it returns Cylinder, so callers always get a geometry value.
    ''' </summary>
    Private Function getGeometryIndex() As Integer
        With CMB_Geometry
            If .SelectedIndex >= 0 Then
                getGeometryIndex = CMB_Geometry.RENVEVIAListSelectedValue
            Else : getGeometryIndex = pipeEnumData.geometryEnum.Cylinder
            End If
        End With
    End Function

    Private Sub MatNameForm_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

#Region "Setup MST Edit"
    ''' <summary>
    ''' Must run before the form is shown, because form load passes editModeForm to
    ''' EnableNameFormControls and uses the combo boxes filled here.
    ''' </summary>
    Friend Sub SetupMSTEdit(ByRef EditMode As Integer)
        editModeForm = EditMode


        LoadUserEngDBCombo(CMB_DataBase, 0, True)
        CMB_DataBase.RENVEVIAListSetSelectedItem(2, True)

        LoadUnitsAndControls()

    End Sub
#End Region

    ''' <summary>
    ''' Leaving either dimension box recomputes the hydraulic diameter from the current values.
    ''' </summary>
    Private Sub TXT_NonCylinder1_Leave(sender As Object, e As EventArgs) Handles TXT_NonCylinder1.Leave
        UpdateHydraulicDiameter()
    End Sub

    Private Sub TXT_NonCylinder2_Leave(sender As Object, e As EventArgs) Handles TXT_NonCylinder2.Leave
        UpdateHydraulicDiameter()

    End Sub

#Region "Export Commands"
    ''' <summary>
    ''' Lets the caller read the selected database's stored value after the dialog closes.
    ''' </summary>
    Friend Function CurrentDBIndex() As Integer
        Return CMB_DataBase.RENVEVIAListSelectedValue
    End Function
#End Region

End Class
