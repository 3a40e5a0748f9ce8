' Shows a dialog for choosing a pipe's inner or hydraulic diameter, either from the user pipe
' library or typed by hand. Choosing a material fills the geometry list with that material's
' single geometry and, in diameter mode, the size list. Choosing a size fills the type list, and
' choosing a type copies the stored diameter, the geometry dimensions and their units into the
' text boxes. For geometries with two dimensions, UpdateHydraulicDiameter derives the diameter
' from those boxes by working in feet. The state the handlers share is the mode field, the
' diameter unit combo's Tag and the value fields of the selected combo items, which hold library
' indices and geometry codes.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class NominalDiameter_Form
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' The form's two modes; several handlers do their work only when formusageDiameter is active.
	''' </summary>
	Private Enum formusageEnum
		formusageDiameter
		formusageMaterial
	End Enum
	
	''' <summary>
	''' Starts as formusageDiameter because that is the enum's first member, and ShowDiameter also
	''' sets it explicitly.
	''' </summary>
	Private mvarFormUsageType As formusageEnum
	
	''' <summary>
	''' Converts the typed diameter from the previously shown unit, kept in the combo's Tag, to the
	''' newly chosen one by going through feet: value × old unit's to-feet factor × new unit's
	''' from-feet factor. For example, 2 in a unit worth 0.5 ft, switched to a unit with 12 per
	''' foot, becomes 2 × 0.5 × 12 = 12. The conversion runs only for a library material or for
	''' geometry values 1, 2 or 4; otherwise the text stays as it is and only the Tag moves.
	''' </summary>
	Private Sub CMB_InnerDiameterUnits_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_InnerDiameterUnits.SelectedIndexChanged
		Dim CurrentUnits As String
		Dim CurrentCF As String
		Dim CurrentValue As Single
		Dim SIValue As Single
        ' When EXE_Mode is set, any runtime error jumps to the empty handler at the end and the
        ' change is dropped silently; otherwise the error propagates.
        If EXE_Mode Then On Error GoTo ErrHandler
		With CMB_InnerDiameterUnits
            ' An unknown unit leaves both the text and the Tag untouched, so the next valid choice
            ' still converts from the last valid unit.
            If Not UnitsExist(.Text) Then Exit Sub
            If Not String.IsNullOrEmpty(TXT_InnerDiameter.Text) Then
                If IsMSTSelected() Or (getGeometryIndex = 1 Or getGeometryIndex = 2 Or getGeometryIndex = 4) Then
                    CurrentUnits = .Text
                    CurrentCF = .Tag
                    CurrentValue = CommonNumbers.CSingle(TXT_InnerDiameter.Text, False, False)
                    ' With no previous unit recorded there is nothing to convert from, so the box
                    ' is cleared rather than left showing a number in the wrong unit.
                    If CurrentCF <> vbNullString And CurrentUnits <> vbNullString Then
                        SIValue = CurrentValue * Convert_To_Feet(CurrentCF) * Convert_From_Feet(CurrentUnits)
                        TXT_InnerDiameter.Text = ToSTR(SIValue)
                    Else
                        TXT_InnerDiameter.Text = ""
                    End If
                End If
            End If
			' Recording the unit here is what gives the next change its correct starting unit;
			' without it, later conversions would start from a stale unit.
			.Tag = .Text
		End With
		Exit Sub
ErrHandler: 
	End Sub
	
	''' <summary>
	''' True when a library material is chosen, meaning the material box holds text other than the
	''' "(User Specified)" entry.
	''' </summary>
	Private Function IsMSTSelected() As Boolean
        ' Added "(User Specified)" to the list of material geometries.
        If String.IsNullOrEmpty(CMB_Material.Text) Or CMB_Material.Text = "(User Specified)" Then
            IsMSTSelected = False
        Else
            IsMSTSelected = True
        End If
	End Function
	
	Private Sub DiameterForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim KeyCode As Integer = eventArgs.KeyCode
		Dim Shift As Integer = eventArgs.KeyData \ &H10000
		If eventArgs.Modifiers = System.Windows.Forms.Keys.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.K Then
		ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then 
			' F1 opens the same help page as the Help button by calling its click handler
			' directly.
			BTN_Help_Click(BTN_Help, New System.EventArgs())
		End If
	End Sub
	
	Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Close()
	End Sub
	
	Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
		HelpLinks(HelpEnum.Diameter_Window).OpenHelpFile()
	End Sub
	
	Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click

        ' Setting the result before closing makes ShowDialog return OK.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Me.Close()
    End Sub
	
	Private Sub DiameterForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		SetFonts(Me)
	End Sub
	
	''' <summary>
	''' Rebuilds everything that depends on the chosen material. The geometry combo gets a single
	''' entry, the material's stored geometry, which is then selected. In diameter mode the diameter
	''' and its unit list are reset, the sizes are reloaded and the first one is selected, and the
	''' type handler is called directly so the stored diameter is copied in without waiting for a
	''' click.
	''' </summary>
	Private Sub CMB_Material_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_Material.SelectedIndexChanged
		Dim i As Integer
		Dim NumSizes As Integer
		Dim errstr As System.Text.StringBuilder
		Dim MaterialID As Integer
        errstr = New System.Text.StringBuilder
        If EXE_Mode Then On Error GoTo ErrHandler
        If CMB_Material.SelectedItem Is Nothing Then Exit Sub
        Dim newitem As Integer
        ' The user-specified entry has no library record, so whatever was typed is kept.
        If CMB_Material.Text = "(User Specified)" Then Exit Sub
        MaterialID = CMB_Material.SelectedItem.value
        ' A non-positive ID has no record in PipeMaterialList, so the geometry list is left as it
        ' was.
        If MaterialID > 0 Then
            With CMB_Geometry
                .BindStart()
                ' The entry's value is the material's eGeometry code, which getGeometryIndex later
                ' returns.
                .RENVEVIAListAdd(GeometryText(ComponentData.PipeMaterialList(MaterialID).Geometry), ComponentData.PipeMaterialList(MaterialID).Geometry)
                .BindEnd()
                .SelectedItem = CMB_Geometry.RENVEVIAList(0)
            End With
        End If
        If mvarFormUsageType = formusageEnum.formusageDiameter Then
            LBL_Size.Enabled = True
            CMB_Size.Enabled = True
            LBL_Type.Enabled = False
            ' The type list stays off until a size is chosen; the size handler switches it back
            ' on.
            CMB_Type.Enabled = False
            TXT_InnerDiameter.Text = ""
            CMB_InnerDiameterUnits.BindStart()
            CMB_InnerDiameterUnits.BindEnd()
            Load_User_PipeSizes()
            ' newitem acts as a flag: it becomes -1 when either the size list or the type list
            ' ends up empty, and that triggers the warning below.
            newitem = 0
            If CMB_Size.RENVEVIAList.Count > 0 Then
                CMB_Size.SelectedItem = CMB_Size.RENVEVIAList(0)
            Else
                newitem = -1
            End If
            ' The type list is checked after the size has been selected, so it reflects whatever
            ' types were loaded for that size.
            If (CMB_Type.RENVEVIAList.Count > 0) Then
                CMB_Type_SelectedIndexChanged(CMB_Type, New System.EventArgs())
            Else
                newitem = -1
            End If
            If newitem = -1 Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                errstr.AppendLine("Could not find pipe material in user library:")
                ShowMessage(errstr.ToString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
            End If
        End If


        Exit Sub
ErrHandler:
    End Sub
	
	''' <summary>
	''' Fills the size combo from the material's PipeSize table. Each entry's value is its 1-based
	''' position i, which the type loader and the type handler later pass back to PipeSize().
	''' BindStart and BindEnd always run, so a non-positive material ID leaves an empty list.
	''' </summary>
	Private Sub Load_User_PipeSizes()
		Dim i As Integer
		Dim MaterialID As Integer
        If EXE_Mode Then On Error GoTo ErrHandler
        Dim newitem As Integer
        MaterialID = CMB_Material.SelectedItem.value
		CMB_Size.BindStart()
		If MaterialID > 0 Then
			With ComponentData.PipeMaterialList(MaterialID)
				For i = 1 To .NumSizes
                    CMB_Size.RENVEVIAListAdd(.PipeSize(i).Name, i)
                Next i
			End With
		End If
		CMB_Size.BindEnd()
		Exit Sub
ErrHandler: 
	End Sub
	
	''' <summary>
	''' Adapts the dimension fields to the chosen geometry, in diameter mode only. The first Select
	''' decides how many extra dimension boxes apply: none for cylindrical, only the first for
	''' elbow, and both for every other geometry. The second Select relabels them, loads matching
	''' unit lists (area units for the round-duct flow area) and passes True to the ID box where the
	''' diameter is typed. It passes False for rectangular, round duct and duct, whose value
	''' UpdateHydraulicDiameter computes.
	''' </summary>
	Private Sub CMB_Geometry_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_Geometry.SelectedIndexChanged
        If EXE_Mode Then On Error GoTo ErrHandler

        If mvarFormUsageType = formusageEnum.formusageDiameter Then
            ' Clearing both boxes stops dimensions entered for the previous geometry from being
            ' reused with a different meaning.
            TXT_NonCylinder1.Text = ""
            TXT_NonCylinder2.Text = ""
            Select Case getGeometryIndex()
                Case ComponentData.eGeometry.CYLINDRICAL
                    Call EnableTextBox(TXT_NonCylinder1, False, True, False)
                    Call EnableTextBox(TXT_NonCylinder2, False, True, False)
                    LBL_NonCylinder1.Enabled = False
                    LBL_NonCylinder2.Enabled = False
                    CMB_NonCylinder1Units.Enabled = False
                    CMB_NonCylinder2Units.Enabled = False
                Case ComponentData.eGeometry.ELBOW
                    Call EnableTextBox(TXT_NonCylinder1, True, True, False)
                    Call EnableTextBox(TXT_NonCylinder2, False, True, False)
                    LBL_NonCylinder1.Enabled = True
                    LBL_NonCylinder2.Enabled = False
                    CMB_NonCylinder1Units.Enabled = True
                    CMB_NonCylinder2Units.Enabled = False
                Case Else
                    Call EnableTextBox(TXT_NonCylinder1, True, True, False)
                    Call EnableTextBox(TXT_NonCylinder2, True, True, False)
                    LBL_NonCylinder1.Enabled = True
                    LBL_NonCylinder2.Enabled = True
                    CMB_NonCylinder1Units.Enabled = True
                    CMB_NonCylinder2Units.Enabled = True
            End Select


            Select Case getGeometryIndex()
                Case ComponentData.eGeometry.CYLINDRICAL
                    LBL_InnerDiameter.Text = "Inner &Diameter:"
                    Units_Mod.Load_Diameter_Units(CMB_InnerDiameterUnits)
                    Call EnableTextBox(TXT_InnerDiameter, True, False, False)
                Case ComponentData.eGeometry.RECTANGULAR
                    LBL_NonCylinder1.Text = "&Outer Pipe ID:"
                    LBL_NonCylinder2.Text = "Inn&er Pipe OD:"
                    LBL_InnerDiameter.Text = "Hydraulic &Diameter:"
                    Units_Mod.Load_Diameter_Units(CMB_NonCylinder1Units)
                    Units_Mod.Load_Diameter_Units(CMB_NonCylinder2Units)
                    Call EnableTextBox(TXT_InnerDiameter, False, False, False)
                Case ComponentData.eGeometry.ROUND_DUCT
                    LBL_NonCylinder1.Text = "Flo&w Area:"
                    LBL_NonCylinder2.Text = "W&etted Perimeter:"
                    LBL_InnerDiameter.Text = "Hydraulic &Diameter:"
                    Units_Mod.Load_Area_Units(CMB_NonCylinder1Units)
                    Units_Mod.Load_Diameter_Units(CMB_NonCylinder2Units)
                    Call EnableTextBox(TXT_InnerDiameter, False, False, False)
                Case ComponentData.eGeometry.ELBOW
                    LBL_NonCylinder1.Text = "Coil Diameter:"
                    LBL_InnerDiameter.Text = "Hydraulic &Diameter:"
                    Units_Mod.Load_Diameter_Units(CMB_NonCylinder1Units)
                    Units_Mod.Load_Diameter_Units(CMB_NonCylinder2Units)
                    Call EnableTextBox(TXT_InnerDiameter, True, False, False)
                Case ComponentData.eGeometry.DUCT
                    LBL_NonCylinder1.Text = "Duct Width:"
                    LBL_NonCylinder2.Text = "Duct Height:"
                    LBL_InnerDiameter.Text = "Hydraulic &Diameter:"
                    Units_Mod.Load_Diameter_Units(CMB_NonCylinder1Units)
                    Units_Mod.Load_Diameter_Units(CMB_NonCylinder2Units)
                    Call EnableTextBox(TXT_InnerDiameter, False, False, False)
            End Select
        End If

        Exit Sub
ErrHandler:
    End Sub

    ''' <summary>
    ''' Returns the selected geometry item's value, the eGeometry code stored when the list was
    ''' built, or 0 when nothing is selected.
    ''' </summary>
    Private Function getGeometryIndex() As Integer
        With CMB_Geometry
            If .SelectedIndex >= 0 Then
                getGeometryIndex = CMB_Geometry.SelectedItem.value
            Else
                getGeometryIndex = 0
            End If
        End With
    End Function
	
	''' <summary>
	''' Reloads the type list for the new size and then makes sure a type is selected. For "Steel -
	''' ANSI" the "STD" entry is preferred when present; otherwise the first entry is taken. An
	''' empty list leaves the selection empty.
	''' </summary>
	Private Sub CMB_Size_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_Size.SelectedIndexChanged
		Dim OldType As String
        If EXE_Mode Then On Error GoTo ErrHandler
        CMB_Type.Enabled = True
		LBL_Type.Enabled = True
		OldType = CMB_Type.Text
		Load_User_PipeTypes()
        'set default schedule for steel pipe
        With CMB_Type
            Dim newitem As Integer
            If .SelectedItem Is Nothing And CMB_Material.Text = "Steel - ANSI" Then
                newitem = CommonControls.Find_ComboBox_ListIndex(CMB_Type, "STD", True, False)
                If newitem >= 0 Then
                    .SelectedItem = .RENVEVIAList(newitem)
                End If
            End If

            ' This fallback also covers steel when no STD entry exists.
            If .SelectedItem Is Nothing And .RENVEVIAList.Count > 0 Then
                .SelectedItem = .RENVEVIAList(0)
            End If
        End With
		Exit Sub
ErrHandler: 
	End Sub
	
	''' <summary>
	''' Copies the chosen library pipe type into the form. The material, size and type values are
	''' the 1-based indices stored by the loaders and walk PipeMaterialList, then PipeSize, then
	''' PipeType. Each stored value is written together with its unit: the unit list is reloaded and
	''' the stored unit selected. When that unit is not among the loaded ones, an extra entry for it
	''' is appended and selected, and the text is written again.
	''' </summary>
	Private Sub CMB_Type_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_Type.SelectedIndexChanged
		Dim MaterialID As Integer
		Dim SizeID As Integer
		Dim TypeID As Integer
		Dim SelectedType As PipeTypeSchedule
        Dim Success As Boolean
        If EXE_Mode Then On Error GoTo ErrHandler
        ' All three selections are needed to reach a type record; if any one is missing, the boxes
        ' stay unchanged.
        If CMB_Material.SelectedItem Is Nothing Then Exit Sub
        If CMB_Size.SelectedItem Is Nothing Then Exit Sub
        If CMB_Type.SelectedItem Is Nothing Then Exit Sub
        MaterialID = CMB_Material.SelectedItem.value
        If CMB_Size.SelectedItem Is Nothing Then
            SizeID = -1
        Else
            SizeID = CMB_Size.SelectedItem.value
        End If
        If CMB_Type.SelectedItem Is Nothing Then
            TypeID = -1
        Else
            TypeID = CMB_Type.SelectedItem.value
        End If
        ' Type values start at 1, so a non-positive ID has no record to read.
        If TypeID > 0 Then
            SelectedType = ComponentData.PipeMaterialList(MaterialID).PipeSize(SizeID).PipeType(TypeID)
            TXT_InnerDiameter.Text = ToSTR(SelectedType.ID)
            Units_Mod.Load_Diameter_Units(CMB_InnerDiameterUnits)
            Success = CommonControls.Change_ComboBox_ListIndex(CMB_InnerDiameterUnits, SelectedType.IDUnits, False, False, False)
            If Not Success Then
                CMB_InnerDiameterUnits.RENVEVIAListAdd(GetCustomDisplayUnit(ComponentData.eDataTypes.et_AbsolutePressure, SelectedType.IDUnits), SelectedType.IDUnits, -1)
                Success = CommonControls.Change_ComboBox_ListIndex(CMB_InnerDiameterUnits, SelectedType.IDUnits, False, False, False)
                TXT_InnerDiameter.Text = ToSTR(SelectedType.ID)
            End If
            ' Cylindrical needs only the ID. The geometries with two dimensions finish with
            ' UpdateHydraulicDiameter, which replaces the stored ID text with the value derived
            ' from those dimensions. Elbow keeps the stored ID and fills only the coil dimension.
            Select Case getGeometryIndex()
                Case ComponentData.eGeometry.CYLINDRICAL
                Case ComponentData.eGeometry.RECTANGULAR, ComponentData.eGeometry.DUCT
                    TXT_NonCylinder1.Text = ToSTR(SelectedType.NonCylinder1)
                    Units_Mod.Load_Diameter_Units(CMB_NonCylinder1Units)
                    Success = CommonControls.Change_ComboBox_ListIndex(CMB_NonCylinder1Units, SelectedType.NonCylinder1Units, False, False, False)
                    If Not Success Then
                        CMB_NonCylinder1Units.RENVEVIAListAdd(GetCustomDisplayUnit(ComponentData.eDataTypes.et_AbsolutePressure, SelectedType.IDUnits), SelectedType.IDUnits, -1)
                        Success = CommonControls.Change_ComboBox_ListIndex(CMB_NonCylinder1Units, SelectedType.NonCylinder1Units, False, False, False)
                        TXT_NonCylinder1.Text = ToSTR(SelectedType.NonCylinder1)
                    End If
                    TXT_NonCylinder2.Text = ToSTR(SelectedType.NonCylinder2)
                    Units_Mod.Load_Diameter_Units(CMB_NonCylinder2Units)
                    Success = CommonControls.Change_ComboBox_ListIndex(CMB_NonCylinder2Units, SelectedType.NonCylinder2Units, False, False, False)
                    If Not Success Then
                        CMB_NonCylinder2Units.RENVEVIAListAdd(GetCustomDisplayUnit(ComponentData.eDataTypes.et_AbsolutePressure, SelectedType.IDUnits), SelectedType.IDUnits, -1)
                        Success = CommonControls.Change_ComboBox_ListIndex(CMB_NonCylinder2Units, SelectedType.NonCylinder2Units, False, False, False)
                        TXT_NonCylinder2.Text = ToSTR(SelectedType.NonCylinder2)
                    End If
                    UpdateHydraulicDiameter()
                Case ComponentData.eGeometry.ROUND_DUCT
                    TXT_NonCylinder1.Text = ToSTR(SelectedType.NonCylinder1)
                    Units_Mod.Load_Area_Units(CMB_NonCylinder1Units)
                    Success = CommonControls.Change_ComboBox_ListIndex(CMB_NonCylinder1Units, SelectedType.NonCylinder1Units, False, False, False)
                    If Not Success Then
                        CMB_NonCylinder1Units.RENVEVIAListAdd(GetCustomDisplayUnit(ComponentData.eDataTypes.et_AbsolutePressure, SelectedType.IDUnits), SelectedType.IDUnits, -1)
                        Success = CommonControls.Change_ComboBox_ListIndex(CMB_NonCylinder1Units, SelectedType.NonCylinder1Units, False, False, False)
                        TXT_NonCylinder1.Text = ToSTR(SelectedType.NonCylinder1)
                    End If
                    TXT_NonCylinder2.Text = ToSTR(SelectedType.NonCylinder2)
                    Units_Mod.Load_Diameter_Units(CMB_NonCylinder2Units)
                    Success = CommonControls.Change_ComboBox_ListIndex(CMB_NonCylinder2Units, SelectedType.NonCylinder2Units, False, False, False)
                    If Not Success Then
                        CMB_NonCylinder2Units.RENVEVIAListAdd(GetCustomDisplayUnit(ComponentData.eDataTypes.et_AbsolutePressure, SelectedType.IDUnits), SelectedType.IDUnits, -1)
                        Success = CommonControls.Change_ComboBox_ListIndex(CMB_NonCylinder2Units, SelectedType.NonCylinder2Units, False, False, False)
                        TXT_NonCylinder2.Text = ToSTR(SelectedType.NonCylinder2)
                    End If
                    UpdateHydraulicDiameter()
                Case ComponentData.eGeometry.ELBOW
                    TXT_NonCylinder1.Text = ToSTR(SelectedType.NonCylinder1)
                    Units_Mod.Load_Diameter_Units(CMB_NonCylinder1Units)
                    Success = CommonControls.Change_ComboBox_ListIndex(CMB_NonCylinder1Units, SelectedType.NonCylinder1Units, False, False, False)
                    If Not Success Then
                        CMB_NonCylinder1Units.RENVEVIAListAdd(GetCustomDisplayUnit(ComponentData.eDataTypes.et_AbsolutePressure, SelectedType.IDUnits), SelectedType.IDUnits, -1)
                        Success = CommonControls.Change_ComboBox_ListIndex(CMB_NonCylinder1Units, SelectedType.NonCylinder1Units, False, False, False)
                        TXT_NonCylinder1.Text = ToSTR(SelectedType.NonCylinder1)
                    End If
            End Select

            ' After a library type is applied, all three boxes receive the same False flags
            ' whatever the geometry.
            Call EnableTextBox(TXT_InnerDiameter, False, False, False)
            Call EnableTextBox(TXT_NonCylinder1, False, False, False)
            Call EnableTextBox(TXT_NonCylinder2, False, False, False)
        End If

        Exit Sub
ErrHandler:
    End Sub

    ''' <summary>
    ''' Derives the hydraulic diameter shown in the ID box for the rectangular, round duct and duct
    ''' geometries; cylindrical and elbow keep their typed or stored ID. Each dimension is converted
    ''' to feet using its own unit, the formula is applied in feet, and Convert_From_Feet then
    ''' scales the result into the ID box's unit.
    ''' </summary>
    Private Sub UpdateHydraulicDiameter()

        Dim errstr As String
        Dim MainID As Single
        Dim WettedPerimeter As Single
        Dim FlowArea As Single
        Dim CoilRadius As Single
        Dim OuterPipeID As Single
        Dim InnerPipeOD As Single
        Dim DuctWidth As Single
        Dim DuctHeight As Single
        Dim CheckFlag As Boolean
        If EXE_Mode Then On Error GoTo ErrHandler

        Select Case getGeometryIndex()
            Case ComponentData.eGeometry.CYLINDRICAL, ComponentData.eGeometry.ELBOW
            Case Else
                ' The box is cleared first, so a failed check or missing input leaves it empty
                ' instead of showing an out-of-date value.
                TXT_InnerDiameter.Text = ""
                ' Both dimension boxes must hold text; if either is empty, nothing is computed.
                If Not String.IsNullOrEmpty(TXT_NonCylinder1.Text) And Not String.IsNullOrEmpty(TXT_NonCylinder2.Text) Then
                    Select Case getGeometryIndex()
                        Case ComponentData.eGeometry.RECTANGULAR
                            ' CheckParameterMagnitude sets CheckFlag when a value fails its
                            ' minimum-of-0 check, and the procedure then stops with the ID still
                            ' empty.
                            CheckParameterMagnitude(TXT_NonCylinder1, "Outer Pipe ID", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMaximum, CheckFlag, False, True, "")
                            If CheckFlag Then Exit Sub
                            CheckParameterMagnitude(TXT_NonCylinder2, "Inner Pipe OD", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMaximum, CheckFlag, False, True, "")
                            If CheckFlag Then Exit Sub
                            OuterPipeID = Convert_To_Feet(CMB_NonCylinder1Units.Text) * CommonNumbers.CSingle(TXT_NonCylinder1.Text, False, False)
                            InnerPipeOD = Convert_To_Feet(CMB_NonCylinder2Units.Text) * CommonNumbers.CSingle(TXT_NonCylinder2.Text, False, False)
                            ' Equal or reversed sizes would give a zero or negative gap, so they
                            ' are rejected with a message.
                            If InnerPipeOD >= OuterPipeID Then
                                errstr = "Outer Pipe inner diameter must be greater than the Inner Pipe outer diameter."
                                ShowMessage(errstr, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                                Exit Sub
                            End If
                            ' The annulus hydraulic diameter is outer ID minus inner OD: 4 ft and
                            ' 3 ft give 1 ft, which is then scaled to the ID unit.
                            MainID = Convert_From_Feet(CMB_InnerDiameterUnits.Text) * (OuterPipeID - InnerPipeOD)
                        Case ComponentData.eGeometry.ROUND_DUCT
                            CheckParameterMagnitude(TXT_NonCylinder1, "Coil Diameter", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMaximum, CheckFlag, False, True, "")
                            If CheckFlag Then Exit Sub
                            ' Flow area is converted to square feet and perimeter to feet, so 4A/P
                            ' comes out in feet: A = 0.785 ft² and P = 3.14 ft give 4 × 0.785 /
                            ' 3.14 = 1.0 ft.
                            FlowArea = Convert_To_Feet_Squared(CMB_NonCylinder1Units.Text) * CommonNumbers.CSingle(TXT_NonCylinder1.Text, False, False)
                            WettedPerimeter = Convert_To_Feet(CMB_NonCylinder2Units.Text) * CommonNumbers.CSingle(TXT_NonCylinder2.Text, False, False)
                            MainID = Convert_From_Feet(CMB_InnerDiameterUnits.Text) * (4 * FlowArea / WettedPerimeter)
                        Case ComponentData.eGeometry.DUCT
                            CheckParameterMagnitude(TXT_NonCylinder1, "Duct Width", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMaximum, CheckFlag, False, True, "")
                            If CheckFlag Then Exit Sub
                            CheckParameterMagnitude(TXT_NonCylinder2, "Duct Height", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMaximum, CheckFlag, False, True, "")
                            If CheckFlag Then Exit Sub
                            DuctWidth = Convert_To_Feet(CMB_NonCylinder1Units.Text) * CommonNumbers.CSingle(TXT_NonCylinder1.Text, False, False)
                            DuctHeight = Convert_To_Feet(CMB_NonCylinder2Units.Text) * CommonNumbers.CSingle(TXT_NonCylinder2.Text, False, False)
                            ' Rectangle hydraulic diameter is 2wh/(w+h): a width of 2 ft and a
                            ' height of 1 ft give 2·2·1/3 ≈ 1.333 ft. When w + h is not positive,
                            ' MainID stays 0.
                            If DuctWidth + DuctHeight > 0 Then
                                MainID = Convert_From_Feet(CMB_InnerDiameterUnits.Text) * 2 * DuctWidth * DuctHeight / (DuctWidth + DuctHeight)
                            End If
                    End Select
                    ' Values under 0.001 use scientific notation so they do not round away: 0.0005
                    ' shows as 5.000E-04, while 1.333333 shows as 1.33333, with at most five
                    ' decimals.
                    If MainID < 0.001 Then
                        TXT_InnerDiameter.Text = Format(MainID, "0.000E+00")
                    Else
                        TXT_InnerDiameter.Text = Format(MainID, "0.#####")
                    End If
                End If
        End Select
        Exit Sub
ErrHandler:  'This procedure updates the hydraulic diameter text box.
    End Sub
	
	
	''' <summary>
	''' Refills the type combo for the chosen material and size, with entry values that are 1-based
	''' indices into PipeSize(SizeID).PipeType. With no size selected, the list is left as it was. A
	''' size with no types produces an empty list and a warning.
	''' </summary>
	Private Sub Load_User_PipeTypes()
		Dim MaterialID As Integer
		Dim SizeID As Integer
		Dim i As Integer
		Dim NumTypes As Integer
		Dim errstr As String
        If EXE_Mode Then On Error GoTo ErrHandler
        MaterialID = CMB_Material.SelectedItem.value
        If CMB_Size.SelectedItem Is Nothing Then
            SizeID = -1
        Else
            SizeID = CMB_Size.SelectedItem.value
            CMB_Type.BindStart()
            If MaterialID > 0 And SizeID > 0 Then
                With ComponentData.PipeMaterialList(MaterialID).PipeSize(SizeID)
                    For i = 1 To .NumTypes
                        CMB_Type.RENVEVIAListAdd(.PipeType(i).Name, i)
                    Next i
                End With
            End If
            CMB_Type.BindEnd()
            If CMB_Type.RENVEVIAList.Count = 0 Then
                errstr = "Could not find specified custom pipe material size and type in user data file."
                ShowMessage(errstr, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                Exit Sub
            End If
        End If
        Exit Sub
ErrHandler:
    End Sub

    ''' <summary>
    ''' Fills the material combo from the pipe library through LoadPipeMaterialsIntoList; this has
    ''' to run before any material can be chosen and start the material, size and type handlers.
    ''' </summary>
    Friend Sub LoadUserMats()
        'Loads the material list components.
        Call LoadPipeMaterialsIntoList(Me.CMB_Material, True, False, False)
    End Sub
    ''' <summary>
    ''' Prepares the form for diameter entry: it sets the mode the handlers check, hides the flange
    ''' name box and its label, and sets a fixed height of 239 along with the caption.
    ''' </summary>
    Friend Sub ShowDiameter()
        mvarFormUsageType = formusageEnum.formusageDiameter

        LBL_Flange.Visible = False
        TXT_FlangeName.Visible = False
        Me.Height = 239
        Me.Text = "Nominal Diameter"
    End Sub


End Class
