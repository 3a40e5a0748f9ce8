' Loads a pipe's material, size, type, dimensions and friction data from a Pipe_Cls object into
' the pipe properties form, and keeps dependent controls in step with option choices.
' LoadMSTandFrictionData can select material, size and type, warn about any that is not found and
' fall back to "(User Specified)". It then fills geometry-dependent dimension and unit controls,
' and finally chooses between friction from the material database and the object's own roughness
' values. The small event handlers re-run existing handlers, such as
' LST_Constraints_SelectedIndexChanged or the restraint type and C1 handlers, so that derived
' flags and values refresh. SetLastMaterialData preselects material from the last pipe or a
' default and restores LoadFlag when it is done. Option Compare Text makes string comparisons
' case-insensitive, including the "None" and "Steel - ANSI" checks.
Option Compare Text

Imports System.Numerics
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports System.Text.Json.Serialization
Imports C1.Win.FlexGrid
Imports System.Text

Partial Friend Class Pipe_Form

    Inherits System.Windows.Forms.Form

#Region "Generated Properties"

#Disable Warning IDE0044 ' Add readonly modifier
    ''' <summary>
    ''' ClearOptions is run on this group box to reset the friction source radio buttons before
    ''' LoadMSTandFrictionData checks one again.
    ''' </summary>
    Public WithEvents FRM_FrictionDatabase As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Enabled and disabled together with LST_CostsInfo and BTN_SetPipeCost by
    ''' SetupCostDBAndSizeRangeSet.
    ''' </summary>
    Private WithEvents LBL_CostDBDesc As System.Windows.Forms.Label
#Enable Warning IDE0044 ' Add readonly modifier

#End Region

#Region "Helper Functions"
    ''' <summary>
    ''' Reads LocalPipeObj and changes only form controls. LoadMSTData = True also reselects
    ''' material, size, type and dimension fields. LoadDefaultFriction = 0 with an empty RoughnessDB
    ''' forces the Unspecified friction source. LoadDefaultFriction = 2 skips matching the object's
    ''' RoughnessDB, so the selected type's default friction data set is tried instead.
    ''' </summary>
    Private Sub LoadMSTandFrictionData(ByRef LocalPipeObj As Pipe_Cls, Optional ByRef LoadMSTData As Boolean = False, Optional ByRef LoadDefaultFriction As Integer = 0)
        'UPGRADE_FIXED_LOOP_BUG: Defining local variable was causing vb6 to dimension at the wrong spot to match the loop values.
        'This had lead to not setting LoadFriciton=True in cases where that was the proper value.
        Dim LoadFriction As Boolean
        Dim MatlCode, SizeCode, TypeCode As Integer
        Dim FrictionDatabase As String
        Dim FieldsMatch As Boolean
        Dim MatFlag, SizeFlag, TypeFlag As Boolean
        ' Holds the current cursor while a message box is shown, so it can be put back afterwards.
        Dim FormMouse As System.Windows.Forms.Cursor
        Dim Obj As Pipe_Cls
        ' Obj is only a local alias for LocalPipeObj; setting it to Nothing at the end does not
        ' touch the caller's object.
        Obj = LocalPipeObj
        ' Cleared up front so that a database friction choice never leaves an older manual value
        ' showing; the manual path below fills the box again.
        TXT_Friction.Text = ""

        'Load up MST settings
        If LoadMSTData = True Then
            Dim MessageBodyStr As System.Text.StringBuilder
            ' All value boxes are blanked first, so any field whose units do not exist in the
            ' object stays empty after the reload.
            TXT_InnerDiameter.Text = ""
            TXT_NonCylinder1.Text = ""
            TXT_NonCylinder2.Text = ""
            TXT_WallThickness.Text = ""
            TXT_ModulusElasticity.Text = ""
            TXT_PoissonRatio.Text = ""

            ' The flags start True. With an empty material, only "(User Specified)" is chosen, the
            ' size and type checks are skipped, and no warning is built.
            MatFlag = True
            SizeFlag = True
            TypeFlag = True

            ' Change_ComboBox_ListIndex returns whether a matching entry was selected; that result
            ' drives each fallback here.
            If CommonStrings.EmptyString(Obj.Material) Then
                FieldsMatch = Change_ComboBox_ListIndex(CMB_Material, "(User Specified)")
            Else
                ' A material name missing from the list leaves MatFlag False, which later produces
                ' the material warning and the "(User Specified)" selection.
                MatFlag = Change_ComboBox_ListIndex(CMB_Material, Obj.Material)
                If Not MatFlag Then
                    FieldsMatch = Change_ComboBox_ListIndex(CMB_Material, "(User Specified)")
                End If
            End If

            ' The geometry is selected whether or not the material matched, so the
            ' geometry-dependent branches below always run on it.
            CMB_Geometry.RENVEVIAListSetSelectedItem(Obj.Geometry, True)

            ' Size and type are matched only under a found, non-empty material; otherwise their
            ' flags stay True and add no warning.
            If Not CommonStrings.EmptyString(Obj.Material) And MatFlag Then
                SizeFlag = Change_ComboBox_ListIndex(CMB_Size, Obj.Size)
                TypeFlag = Change_ComboBox_ListIndex(CMB_Type, Obj.MaterialType, False, True, True)
            End If

            ' Only the first failure is reported, in the order material, size, type. For example,
            ' a found material with a missing size gives only the size message, even if the type
            ' is also missing.
            If Not (MatFlag = True AndAlso SizeFlag <> False AndAlso TypeFlag = True) Then
                MessageBodyStr = New StringBuilder
                If MatFlag = False Then
                    MessageBodyStr.Append("Pipe material '").Append(Obj.Material).Append("' not found in pipe material library.")
                ElseIf SizeFlag = False Then
                    MessageBodyStr.Append("Pipe size '").Append(Obj.Size).Append("' for material '").Append(Obj.Material).Append("' not found in pipe material library.")
                ElseIf TypeFlag = False Then
                    MessageBodyStr.Append("Pipe type/schedule '").Append(Obj.MaterialType).Append("' for material size '").Append(Obj.Material).Append(" ").Append(Obj.Size).Append("' not found in pipe material library.")
                End If
            End If

            ' MessageBodyStr stays Nothing when every check passed, so it is tested for Nothing
            ' before its text is read.
            If Not MessageBodyStr Is Nothing AndAlso String.IsNullOrEmpty(MessageBodyStr.ToString) = False Then
                FieldsMatch = Change_ComboBox_ListIndex(CMB_Material, "(User Specified)")
                MessageBodyStr.AppendLine(" Pipe material set to 'Unspecified'.")
                MessageBodyStr.AppendLine()
                MessageBodyStr.AppendLine("The cause is that the original pipe material library is no longer connected. To reestablish the pipe material connection to the library, cancel the Pipe Properties window and connnect to the original library in Library Manager.")
                ' The cursor is set to the default arrow while the message box is up and restored
                ' afterwards, so any wait cursor comes back once the user closes it.
                FormMouse = System.Windows.Forms.Cursor.Current
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                ShowMessage(MessageBodyStr, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, , MessageBoxDefaultButton.Button1)
                System.Windows.Forms.Cursor.Current = FormMouse
            End If

            'Load up MST data
            If Not CMB_Type.SelectedItem Is Nothing Then
                ' Geometry 0 uses inner diameter, wall thickness and modulus units; 1, 2 and 4 use
                ' both non-cylinder dimensions plus inner diameter; 3 uses the first non-cylinder
                ' dimension plus inner diameter.
                Select Case getGeometryIndex()
                    Case 0 'Cylindrical
                        FieldsMatch = Change_ComboBox_ListIndex(CMB_InnerDiameterUnits, Obj.IDUnits)
                        FieldsMatch = Change_ComboBox_ListIndex(CMB_WallThicknessUnits, Obj.WallThicknessUnits)
                        FieldsMatch = Change_ComboBox_ListIndex(CMB_ModulusElasticityUnits, Obj.ModulusElasticityUnits)
                    Case 1, 2, 4
                        FieldsMatch = Change_ComboBox_ListIndex(CMB_NonCylinder1Units, Obj.NonCylinderDimension1Units)
                        FieldsMatch = Change_ComboBox_ListIndex(CMB_NonCylinder2Units, Obj.NonCylinderDimension2Units)
                        FieldsMatch = Change_ComboBox_ListIndex(CMB_InnerDiameterUnits, Obj.IDUnits)
                    Case 3
                        FieldsMatch = Change_ComboBox_ListIndex(CMB_NonCylinder1Units, Obj.NonCylinderDimension1Units)
                        FieldsMatch = Change_ComboBox_ListIndex(CMB_InnerDiameterUnits, Obj.IDUnits)
                End Select
            Else
                ' User-specified pipe: each value is shown only when its unit name exists in the
                ' object. A unit missing from its combo is added with its GetCustomDisplayUnit
                ' text and then selected again.
                Select Case getGeometryIndex()
                    Case 0 'Cylindrical
                        If CommonStrings.UnitsExist(Obj.IDUnits) = True Then
                            Dim IDComponentUnits As String = GetCustomDisplayUnit(10, Obj.IDUnits)
                            FieldsMatch = Change_ComboBox_ListIndex(CMB_InnerDiameterUnits, Obj.IDUnits)
                            If Not FieldsMatch = True Then
                                ' Once the unit is added, the second Change_ComboBox_ListIndex
                                ' call can find it, so the object's own unit ends up selected.
                                CMB_InnerDiameterUnits.RENVEVIAListAdd(IDComponentUnits, Obj.IDUnits, -1)
                                FieldsMatch = Change_ComboBox_ListIndex(CMB_InnerDiameterUnits, Obj.IDUnits)
                            End If
                            TXT_InnerDiameter.Text = CommonStrings.ToSTR(Obj.ID)
                        End If
                        ' A combo still without a selection means the object had no usable unit.
                        ' The value is blanked and the standard unit list is loaded, so a number
                        ' is never left showing without a unit.
                        If CMB_InnerDiameterUnits.SelectedIndex < 0 Then
                            TXT_InnerDiameter.Text = ""
                            'UPGRADE_WARNING: Couldn't resolve default property of object GetCustomDisplayUnit(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            'UPGRADE_WARNING: Couldn't resolve default property of object Load_Diameter_Units()._InnerDiameterUnits.AFTListAdd(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            Load_Diameter_Units(CMB_InnerDiameterUnits)
                        End If
                        'UPGRADE_WARNING: Couldn't resolve default property of object GetCustomDisplayUnit(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        If CommonStrings.UnitsExist(Obj.WallThicknessUnits) = True Then
                            Dim WTComponentUnits As String = GetCustomDisplayUnit(10, Obj.WallThicknessUnits)
                            FieldsMatch = Change_ComboBox_ListIndex(CMB_WallThicknessUnits, Obj.WallThicknessUnits)
                            If Not FieldsMatch = True Then
                                CMB_WallThicknessUnits.RENVEVIAListAdd(WTComponentUnits, Obj.WallThicknessUnits, -1)
                                FieldsMatch = Change_ComboBox_ListIndex(CMB_WallThicknessUnits, Obj.WallThicknessUnits)
                            End If
                            ' Only a positive wall thickness is shown; zero or negative leaves the
                            ' box blank.
                            If Obj.WallThickness > 0 Then TXT_WallThickness.Text = CommonStrings.ToSTR(Obj.WallThickness)
                        End If
                        If CMB_WallThicknessUnits.SelectedIndex < 0 Then
                            TXT_WallThickness.Text = ""
                            'UPGRADE_WARNING: Couldn't resolve default property of object GetCustomDisplayUnit(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            'UPGRADE_WARNING: Couldn't resolve default property of object Load_Diameter_Units()._WallThicknessUnits.AFTListAdd(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            Load_Diameter_Units(CMB_WallThicknessUnits)
                        End If
                        'UPGRADE_WARNING: Couldn't resolve default property of object GetCustomDisplayUnit(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        If CommonStrings.UnitsExist(Obj.ModulusElasticityUnits) = True Then
                            Dim MEComponentUnits As String = GetCustomDisplayUnit(12, Obj.ModulusElasticityUnits)
                            FieldsMatch = Change_ComboBox_ListIndex(CMB_ModulusElasticityUnits, Obj.ModulusElasticityUnits)
                            If Not FieldsMatch = True Then
                                CMB_ModulusElasticityUnits.RENVEVIAListAdd(MEComponentUnits, Obj.ModulusElasticityUnits, -1)
                                FieldsMatch = Change_ComboBox_ListIndex(CMB_ModulusElasticityUnits, Obj.ModulusElasticityUnits)
                            End If
                            ' As with wall thickness, the modulus appears only when it is greater
                            ' than zero.
                            If Obj.ModulusElasticity > 0 Then TXT_ModulusElasticity.Text = CommonStrings.ToSTR(Obj.ModulusElasticity)
                        End If
                        If CMB_ModulusElasticityUnits.SelectedIndex < 0 Then
                            TXT_ModulusElasticity.Text = ""
                            'UPGRADE_WARNING: Couldn't resolve default property of object GetCustomDisplayUnit(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            'UPGRADE_WARNING: Couldn't resolve default property of object Load_PressureAbsolute_Units()._ModulusElasticityUnits.AFTListAdd(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            Load_PressureAbsolute_Units(CMB_ModulusElasticityUnits)
                        End If
                        ' Poisson ratio has no unit combo and is shown only when positive.
                        If Obj.PoissonRatio > 0 Then TXT_PoissonRatio.Text = CommonStrings.ToSTR(Obj.PoissonRatio)
                    ' Geometries 1 and 4 fill both dimension boxes from the object. Inner diameter
                    ' text is not taken from Obj.ID here; UpdateHydraulicDiameter is called before
                    ' the ID units are chosen.
                    Case 1, 4
                        'UPGRADE_WARNING: Couldn't resolve default property of object GetCustomDisplayUnit(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        If CommonStrings.UnitsExist(Obj.NonCylinderDimension1Units) = True Then
                            Dim ComponentUnits As String
                            TXT_NonCylinder1.Text = CommonStrings.ToSTR(Obj.NonCylinderDimension1)
                            ComponentUnits = GetCustomDisplayUnit(10, Obj.NonCylinderDimension1Units)
                            FieldsMatch = Change_ComboBox_ListIndex(CMB_NonCylinder1Units, Obj.NonCylinderDimension1Units)
                            If Not FieldsMatch = True Then
                                CMB_NonCylinder1Units.RENVEVIAListAdd(ComponentUnits, Obj.NonCylinderDimension1Units, -1)
                                FieldsMatch = Change_ComboBox_ListIndex(CMB_NonCylinder1Units, Obj.NonCylinderDimension1Units)
                            End If
                        End If
                        'UPGRADE_WARNING: Couldn't resolve default property of object GetCustomDisplayUnit(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        If CommonStrings.UnitsExist(Obj.NonCylinderDimension2Units) = True Then
                            Dim ComponentUnits As String
                            TXT_NonCylinder2.Text = CommonStrings.ToSTR(Obj.NonCylinderDimension2)
                            ComponentUnits = GetCustomDisplayUnit(10, Obj.NonCylinderDimension2Units)
                            FieldsMatch = Change_ComboBox_ListIndex(CMB_NonCylinder2Units, Obj.NonCylinderDimension2Units)
                            If Not FieldsMatch = True Then
                                CMB_NonCylinder2Units.RENVEVIAListAdd(ComponentUnits, Obj.NonCylinderDimension2Units, -1)
                                FieldsMatch = Change_ComboBox_ListIndex(CMB_NonCylinder2Units, Obj.NonCylinderDimension2Units)
                            End If
                        End If
                        'UPGRADE_WARNING: Couldn't resolve default property of object GetCustomDisplayUnit(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        If CommonStrings.UnitsExist(Obj.IDUnits) = True Then
                            Dim ComponentUnits As String
                            ' Called before the ID unit is matched, so it runs with whatever ID
                            ' unit the combo held at that moment.
                            UpdateHydraulicDiameter()
                            ComponentUnits = GetCustomDisplayUnit(10, Obj.IDUnits)
                            FieldsMatch = Change_ComboBox_ListIndex(CMB_InnerDiameterUnits, Obj.IDUnits)
                            If Not FieldsMatch = True Then
                                CMB_InnerDiameterUnits.RENVEVIAListAdd(ComponentUnits, Obj.IDUnits, -1)
                                FieldsMatch = Change_ComboBox_ListIndex(CMB_InnerDiameterUnits, Obj.IDUnits)
                            End If
                        End If
                    ' Same steps as geometries 1 and 4, except that UpdateHydraulicDiameter runs a
                    ' second time after a missing ID unit has been added to the list.
                    Case 2
                        'UPGRADE_WARNING: Couldn't resolve default property of object GetCustomDisplayUnit(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        If CommonStrings.UnitsExist(Obj.NonCylinderDimension1Units) = True Then
                            Dim ComponentUnits As String
                            TXT_NonCylinder1.Text = CommonStrings.ToSTR(Obj.NonCylinderDimension1)
                            ComponentUnits = GetCustomDisplayUnit(10, Obj.NonCylinderDimension1Units)
                            FieldsMatch = Change_ComboBox_ListIndex(CMB_NonCylinder1Units, Obj.NonCylinderDimension1Units)

                            If Not FieldsMatch = True Then
                                CMB_NonCylinder1Units.RENVEVIAListAdd(ComponentUnits, Obj.NonCylinderDimension1Units, -1)
                                FieldsMatch = Change_ComboBox_ListIndex(CMB_NonCylinder1Units, Obj.NonCylinderDimension1Units)
                            End If
                        End If
                        'UPGRADE_WARNING: Couldn't resolve default property of object GetCustomDisplayUnit(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        If CommonStrings.UnitsExist(Obj.NonCylinderDimension2Units) = True Then
                            Dim ComponentUnits As String
                            TXT_NonCylinder2.Text = CommonStrings.ToSTR(Obj.NonCylinderDimension2)
                            ComponentUnits = GetCustomDisplayUnit(10, Obj.NonCylinderDimension2Units)
                            FieldsMatch = Change_ComboBox_ListIndex(CMB_NonCylinder2Units, Obj.NonCylinderDimension2Units)

                            If Not FieldsMatch = True Then
                                CMB_NonCylinder2Units.RENVEVIAListAdd(ComponentUnits, Obj.NonCylinderDimension2Units, -1)
                                FieldsMatch = Change_ComboBox_ListIndex(CMB_NonCylinder2Units, Obj.NonCylinderDimension2Units)
                            End If
                        End If
                        'UPGRADE_WARNING: Couldn't resolve default property of object GetCustomDisplayUnit(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        If CommonStrings.UnitsExist(Obj.IDUnits) = True Then
                            Dim ComponentUnits As String
                            UpdateHydraulicDiameter()
                            ComponentUnits = GetCustomDisplayUnit(10, Obj.IDUnits)
                            FieldsMatch = Change_ComboBox_ListIndex(CMB_InnerDiameterUnits, Obj.IDUnits)
                            If Not FieldsMatch = True Then
                                CMB_InnerDiameterUnits.RENVEVIAListAdd(ComponentUnits, Obj.IDUnits, -1)
                                UpdateHydraulicDiameter()
                                FieldsMatch = Change_ComboBox_ListIndex(CMB_InnerDiameterUnits, Obj.IDUnits)
                            End If
                        End If
                    ' Geometry 3 takes the inner diameter text straight from Obj.ID and uses only
                    ' the first non-cylinder dimension.
                    Case 3
                        'UPGRADE_WARNING: Couldn't resolve default property of object GetCustomDisplayUnit(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        If CommonStrings.UnitsExist(Obj.IDUnits) = True Then
                            Dim ComponentUnits As String
                            TXT_InnerDiameter.Text = CommonStrings.ToSTR(Obj.ID)
                            ComponentUnits = GetCustomDisplayUnit(10, Obj.IDUnits)
                            FieldsMatch = Change_ComboBox_ListIndex(CMB_InnerDiameterUnits, Obj.IDUnits)
                            If Not FieldsMatch = True Then
                                CMB_InnerDiameterUnits.RENVEVIAListAdd(ComponentUnits, Obj.IDUnits, -1)
                                FieldsMatch = Change_ComboBox_ListIndex(CMB_InnerDiameterUnits, Obj.IDUnits)
                            End If
                        End If
                        'UPGRADE_WARNING: Couldn't resolve default property of object GetCustomDisplayUnit(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        If CommonStrings.UnitsExist(Obj.NonCylinderDimension1Units) = True Then
                            Dim ComponentUnits As String
                            TXT_NonCylinder1.Text = CommonStrings.ToSTR(Obj.NonCylinderDimension1)
                            ComponentUnits = GetCustomDisplayUnit(10, Obj.NonCylinderDimension1Units)
                            FieldsMatch = Change_ComboBox_ListIndex(CMB_NonCylinder1Units, Obj.NonCylinderDimension1Units)
                            If Not FieldsMatch = True Then
                                CMB_NonCylinder1Units.RENVEVIAListAdd(ComponentUnits, Obj.NonCylinderDimension1Units, -1)
                                FieldsMatch = Change_ComboBox_ListIndex(CMB_NonCylinder1Units, Obj.NonCylinderDimension1Units)
                            End If
                        End If
                End Select
            End If

        End If

        ' Database codes are read back from the combos. A missing size or type selection gives -1,
        ' which forces the Unspecified friction source below.
        Dim MatlDBCode As Integer = CMB_Material.RENVEVIAListSelectedValue
        Dim SizeDBCode As Integer
        Dim TypeDBCode As Integer

        If CMB_Size.SelectedItem Is Nothing Then
            SizeDBCode = -1
        Else
            SizeDBCode = CMB_Size.RENVEVIAListSelectedValue
        End If
        If CMB_Type.SelectedItem Is Nothing Then
            TypeDBCode = -1
        Else
            TypeDBCode = CMB_Type.RENVEVIAListSelectedValue
        End If
        ' Resets the friction source radio buttons; each branch below then checks one of them.
        ClearOptions(FRM_FrictionDatabase)

        ' The Database option is enabled only for a library material (code above zero); later
        ' steps can disable it again.
        If MatlDBCode > 0 Then OPT_FrictionDatabase_Database.Enabled = True

        ' Order of checks: an empty RoughnessDB with LoadDefaultFriction = 0 comes first, then any
        ' missing code. Only when both pass is the database used.
        If CommonStrings.EmptyString(Obj.RoughnessDB) And LoadDefaultFriction = 0 Then
            OPT_FrictionDatabase_Unspecified.Checked = True
            LoadFriction = False
        ElseIf MatlDBCode = -1 Or SizeDBCode = -1 Or TypeDBCode = -1 Then
            OPT_FrictionDatabase_Unspecified.Checked = True
            LoadFriction = False
        Else
            ' Database is checked provisionally; it can still be replaced by Unspecified further
            ' down.
            OPT_FrictionDatabase_Database.Checked = True
            'UPGRADE_WARNING: Couldn't resolve default property of object mDeclarations.Pipe_Defaults(-1, -1, -1).FrictionDataSetDefault. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If LoadDefaultFriction <> 2 Then
                'UPGRADE_WARNING: Couldn't resolve default property of object Change_ComboBox_ListIndex(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                FieldsMatch = Change_ComboBox_ListIndex(CMB_FrictionDatabase, Obj.RoughnessDB)
            Else
                FieldsMatch = False
            End If

            ' The object's own friction set was found, so its roughness units are restored. The
            ' unit combo shows only for roughness types 0 and 10, the two types that carry units
            ' in the manual branch below.
            If FieldsMatch Then
                LoadFriction = True
                'UPGRADE_WARNING: Couldn't resolve default property of object Change_ComboBox_ListIndex(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                FieldsMatch = Change_ComboBox_ListIndex(CMB_FrictionUnits, Obj.RoughnessUnits)
                If LocalPipeObj.RoughnessType = 0 Or LocalPipeObj.RoughnessType = 10 Then
                    CMB_FrictionUnits.Visible = True
                Else
                    CMB_FrictionUnits.Visible = False
                End If
            Else
                ' Falls back to the selected type's default friction set. For example, codes 3, 5
                ' and 2 give the FrictionDataSetDefault of
                ' PipeMaterialList(3).PipeSize(5).PipeType(2).
                If TypeDBCode > 0 Then
                    'UPGRADE_WARNING: Couldn't resolve default property of object mDeclarations.Pipe_Defaults().FrictionDataSetDefault. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    FrictionDatabase = ComponentData.PipeMaterialList(MatlDBCode).PipeSize(SizeDBCode).PipeType(TypeDBCode).FrictionDataSetDefault
                    'UPGRADE_WARNING: Couldn't resolve default property of object Change_ComboBox_ListIndex(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    FieldsMatch = Change_ComboBox_ListIndex(CMB_FrictionDatabase, FrictionDatabase)
                    ' A default set name that is no longer in CMB_FrictionDatabase falls back to
                    ' Unspecified and the manual values.
                    If Not FieldsMatch Then 'Not in list anymore
                        OPT_FrictionDatabase_Unspecified.Checked = True
                        LoadFriction = False
                    Else
                        ' Roughness units are restored only when the object names some; otherwise
                        ' the combo keeps its current choice.
                        If CommonStrings.UnitsExist(Obj.RoughnessUnits) Then
                            'UPGRADE_WARNING: Couldn't resolve default property of object Change_ComboBox_ListIndex(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            FieldsMatch = Change_ComboBox_ListIndex(CMB_FrictionUnits, Obj.RoughnessUnits)
                        End If
                        LoadFriction = True
                    End If
                    ' A type with no friction data sets disables the Database option, even if it
                    ' was just checked.
                    If ComponentData.PipeMaterialList(MatlDBCode).PipeSize(SizeDBCode).PipeType(TypeDBCode).NumFrictionDataSets = 0 Then OPT_FrictionDatabase_Database.Enabled = False
                Else
                    ' TypeDBCode -1 was handled above, so this branch covers a type code of zero:
                    ' manual friction with the Database option disabled.
                    LoadFriction = False
                    OPT_FrictionDatabase_Unspecified.Checked = True
                    OPT_FrictionDatabase_Database.Enabled = False
                End If
            End If
        End If

        ' Manual friction: the friction type combo follows RoughnessType, and each case decides
        ' which value and unit controls show.
        If LoadFriction = False Then
            CMB_FrictionType.SelectedIndex = CMB_FrictionType.RENVEVIAListGetIndex(Obj.RoughnessType)
            TXT_Friction.Text = ""
            Select Case Obj.RoughnessType
                Case 0 'DS· DWsq/L
                    ' The double negative reads as "units exist": only then are the value and its
                    ' unit restored. Otherwise the diameter unit list is loaded and the value is
                    ' blanked.
                    If Not CommonStrings.UnitsExist(Obj.RoughnessUnits) = False Then
                        TXT_Friction.Text = CommonStrings.ToSTR(Obj.Roughness)
                        FieldsMatch = Change_ComboBox_ListIndex(CMB_FrictionUnits, Obj.RoughnessUnits)
                    End If
                    If CMB_FrictionUnits.SelectedIndex < 0 Then
                        Load_Diameter_Units(CMB_FrictionUnits)
                        TXT_Friction.Text = ""
                    End If
                    CMB_FrictionUnits.Visible = True
                Case 10 'CV
                    ' Unlike case 0, the resistance unit list is loaded before matching, so the
                    ' object's unit is looked up in that list.
                    Load_Resistance_Units(CMB_FrictionUnits)
                    If Not CommonStrings.UnitsExist(Obj.RoughnessUnits) = False Then
                        TXT_Friction.Text = CommonStrings.ToSTR(Obj.Roughness)
                        FieldsMatch = Change_ComboBox_ListIndex(CMB_FrictionUnits, Obj.RoughnessUnits)
                    End If
                    If CMB_FrictionUnits.SelectedIndex < 0 Then
                        Load_Resistance_Units(CMB_FrictionUnits)
                        TXT_Friction.Text = ""
                    End If
                    CMB_FrictionUnits.Visible = True
                Case 1 'K
                    ' Zero counts as a valid K and is shown. The DS/ID and Hmetric cases below
                    ' show only positive values.
                    If Obj.Roughness >= 0 Then TXT_Friction.Text = CommonStrings.ToSTR(Obj.Roughness)
                    CMB_FrictionUnits.Visible = False
                Case 3 'DS/ID
                    If Obj.Roughness > 0 Then TXT_Friction.Text = CommonStrings.ToSTR(Obj.Roughness)
                    CMB_FrictionUnits.Visible = False
                Case 4 'Hmetric
                    CMB_FrictionUnits.Visible = False
                    If Obj.Roughness > 0 Then TXT_Friction.Text = CommonStrings.ToSTR(Obj.Roughness)
                ' Any other roughness type hides both the value box and the unit combo.
                Case Else
                    TXT_Friction.Text = ""
                    TXT_Friction.Visible = False
                    CMB_FrictionUnits.Visible = False
            End Select
        End If
        ' Only releases the local alias.
        Obj = Nothing
    End Sub

    ''' <summary>
    ''' Changes nothing when automated sizing is in use. Otherwise the cost controls are enabled
    ''' only when cost is included (report only or all) and the cost data type is monetary, and the
    ''' size range controls are hidden. If none of the three cost options is checked, the cost
    ''' controls keep their previous state.
    ''' </summary>
    Private Sub SetupCostDBAndSizeRangeSet()
        If Not IsAutomatedSizingUsedAny() Then

            'Select case from Criteria
            If OPT_IncludeCost_DoNotInclude.Checked = True Then
                LBL_CostDBDesc.Enabled = False
                LST_CostsInfo.Enabled = False
                BTN_SetPipeCost.Enabled = False
            ElseIf (OPT_IncludeCost_ReportOnly.Checked = True) Or (OPT_IncludeCost_All.Checked = True) Then
                'UPGRADE_WARNING: Couldn't resolve default property of object gobjObjClassify.CostDataType. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                If CostSettings.CostDataType = Optimization_Mod.optobjCategoryEnum.optobjCatMonetary Then
                    LBL_CostDBDesc.Enabled = True
                    LST_CostsInfo.Enabled = True
                    BTN_SetPipeCost.Enabled = True
                Else
                    LBL_CostDBDesc.Enabled = False
                    LST_CostsInfo.Enabled = False
                    BTN_SetPipeCost.Enabled = False
                End If
            End If
            LBL_SizeRange.Visible = False
            LST_SizeRanges.Visible = False
            CHK_ZeroInitialCost.Visible = False
        Else
        End If

    End Sub

    ''' <summary>
    ''' Single entry point used by the option handlers to refresh the cost and size range controls.
    ''' </summary>
    Private Sub SetOptControls()
        SetupCostDBAndSizeRangeSet()
    End Sub

    ''' <summary>
    ''' The sizing and cost options set the cost controls and refresh the sizing tab flag, as a
    ''' change in the constraint list does.
    ''' </summary>
    Private Sub OPT_Optimize_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        OPT_Optimize_Optimize.CheckedChanged, OPT_Optimize_DoNotOptimize.CheckedChanged,
        OPT_IncludeCost_All.CheckedChanged, OPT_IncludeCost_ReportOnly.CheckedChanged, OPT_IncludeCost_DoNotInclude.CheckedChanged
        SetOptControls()
        ' The constraint list handler is called directly with LST_Constraints as sender, so its
        ' refresh runs even though the list itself did not change.
        LST_Constraints_SelectedIndexChanged(LST_Constraints, New System.EventArgs())
    End Sub

    Private Sub OPT_Linking_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        OPT_Linking_NoLink.CheckedChanged, OPT_Linking_LinkBasis.CheckedChanged, OPT_Linking_LinkToPipe.CheckedChanged, OPT_Linking_DependentDesignCase.CheckedChanged
        ' Each link combo is usable only while its own option is checked; both are updated on
        ' every change in the group.
        CMB_LinkToPipe.Enabled = OPT_Linking_LinkToPipe.Checked
        CMB_LinkDependentToPipe.Enabled = OPT_Linking_DependentDesignCase.Checked
    End Sub

    Private Sub BTN_SelectConstraint_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectConstraint_All.Click
        ' After ListSelect changes the selection from code, the constraint handler is run so
        ' dependent state follows, as it does for a user's own selection. The Invert and None
        ' buttons below do the same.
        ListSelect(-1, LST_Constraints, True)
        LST_Constraints_SelectedIndexChanged(LST_Constraints, New System.EventArgs())
    End Sub

    Private Sub BTN_SelectConstraint_Invert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectConstraint_Invert.Click
        ListSelect(1, LST_Constraints, True)
        LST_Constraints_SelectedIndexChanged(LST_Constraints, New System.EventArgs())
    End Sub

    Private Sub BTN_SelectConstraint_None_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectConstraint_None.Click
        ListSelect(0, LST_Constraints, True)
        LST_Constraints_SelectedIndexChanged(LST_Constraints, New System.EventArgs())
    End Sub

    Private Sub OPT_SizeDefaults_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        OPT_SizeDefaults_Customize.CheckedChanged, OPT_SizeDefaults_Workspace.CheckedChanged
        ' The thickness combo is editable only under Customize; the workspace option locks it.
        CMB_PipeThickness.Enabled = OPT_SizeDefaults_Customize.Checked
    End Sub

    Private Sub OPT_ColorDefaults_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        OPT_ColorDefaults_Customize.CheckedChanged, OPT_ColorDefaults_Workspace.CheckedChanged
        BTN_SetColors.Enabled = OPT_ColorDefaults_Customize.Checked
        ' Button and colour label follow the Customize option together.
        LBL_PipeColor.Enabled = OPT_ColorDefaults_Customize.Checked
    End Sub

    ''' <summary>
    ''' The special loss choice is optional data, so the Optional tab flag is refreshed.
    ''' </summary>
    Private Sub OPT_UpstreamSpecialLoss_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        OPT_UpstreamSpecialLoss_None.CheckedChanged, OPT_UpstreamSpecialLoss_UseStaticPress.CheckedChanged, OPT_UpstreamSpecialLoss_UseMomentumMix.CheckedChanged
        ' Runs for each option in the group, including None.
        CheckOptionalDataOnTab()
    End Sub

    ''' <summary>
    ''' The calculated wavespeed follows the wall thickness, modulus and Poisson ratio: C1 is taken
    ''' again from the restraint type and the wavespeed is recalculated.
    ''' </summary>
    Private Sub TXT_WallThickness_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        TXT_WallThickness.Leave, TXT_ModulusElasticity.Leave, TXT_PoissonRatio.Leave, OPT_Wavespeed_Calculated.CheckedChanged
        ' Also runs when OPT_Wavespeed_Calculated is checked or unchecked. The restraint type
        ' handler must run before the C1 text handler so that the recalculation sees the updated
        ' C1.
        CMB_RestraintType_SelectedIndexChanged(CMB_RestraintType, New System.EventArgs())
        TXT_C1_TextChanged(TXT_C1, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' A right-button press on the caption or the number label shows the connected junction's
    ''' popup, hidden on release; a double-click jumps to that junction.
    ''' </summary>
    Private Sub LBL_ConnectedJct_Upstream_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
        LBL_ConnectedJct_Upstream.MouseDown, LBL_Upstream.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Try
                ' CInt throws when the label text is not a number, for example "None"; the empty
                ' Catch turns such a press into no action. The caption label shows the same popup
                ' as the number label.
                globalToolTipShow(ComponentData.objtypesEnum.objtypeJct, CInt(LBL_ConnectedJct_Upstream.Text), LBL_ConnectedJct_Upstream, PopUpConstants.popupSelectData, False)
            Catch ex As Exception
                'do nothing
            End Try
        End If
    End Sub

    Private Sub LBL_ConnectedJct_Downstream_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
        LBL_ConnectedJct_Downstream.MouseDown, LBL_Downstream.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Try
                ' Mirrors the upstream handler for the downstream junction label and its caption.
                globalToolTipShow(ComponentData.objtypesEnum.objtypeJct, CInt(LBL_ConnectedJct_Downstream.Text), LBL_ConnectedJct_Downstream, PopUpConstants.popupSelectData, False)
            Catch ex As Exception
                'do nothing
            End Try
        End If
    End Sub

    Private Sub LBL_ConnectedJct_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
        LBL_ConnectedJct_Upstream.MouseUp, LBL_Upstream.MouseUp, LBL_ConnectedJct_Downstream.MouseUp, LBL_Downstream.MouseUp
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            ' Releasing the right button over any of the four labels hides the popup.
            globalToolTip.Hide()
        End If
    End Sub

    Private Sub LBL_ConnectedJct_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        LBL_ConnectedJct_Upstream.DoubleClick, LBL_ConnectedJct_Downstream.DoubleClick
        ' With Option Compare Text, "None" matches in any letter case. The label text is a
        ' junction number that is turned into an index for the jump.
        If CType(sender, Label).Text = "None" Then Exit Sub
        JumpToJctIndex = JctIndexFromTag(CInteger(CType(sender, Label).Text, False))
        ' The jump itself is done by the existing button handler, using JumpToJctIndex as set
        ' above.
        BTN_Jump_Click(BTN_Jump, New System.EventArgs())
    End Sub


    ''' <summary>
    ''' Selects the last material, size and type when UseLastPipeAsDefault is on and all three still
    ''' match; otherwise it selects the default material or "(User Specified)". LoadFlag is saved
    ''' first and restored at the end.
    ''' </summary>
    Private Sub SetLastMaterialData()

        Dim OldUpdate As Boolean = LoadFlag
        Dim FieldsMatch As Boolean

        Dim PropagateMaterial As Boolean = False
        With ComponentData.ParameterData
            If .UseLastPipeAsDefault Then
                If Not CommonStrings.EmptyString(.LastMaterial) Then
                    ' LoadFlag stays True while material and size are selected and is cleared
                    ' before the type is chosen.
                    LoadFlag = True
                    FieldsMatch = Change_ComboBox_ListIndex(Me.CMB_Material, .LastMaterial)
                    If FieldsMatch Then
                        'Proceed with Size and Type index checks
                        FieldsMatch = Change_ComboBox_ListIndex(Me.CMB_Size, .LastSize)
                        If FieldsMatch Then
                            LoadFlag = False
                            ' Clearing the type first makes the following selection a real change,
                            ' even when the same entry was already selected.
                            Me.CMB_Type.SelectedIndex = -1
                            FieldsMatch = Change_ComboBox_ListIndex(Me.CMB_Type, .LastType)
                            ' Only a full match of material, size and type counts as propagated; a
                            ' partial match falls through to the default material below.
                            If FieldsMatch Then PropagateMaterial = True
                        End If
                    End If
                End If
            End If

            ' Fallback path. LoadFlag is False here, and a material already selected by a partial
            ' match is replaced by the default.
            If Not PropagateMaterial Then
                LoadFlag = False
                If Not CommonStrings.EmptyString(.DefaultMaterial) Then
                    FieldsMatch = Change_ComboBox_ListIndex(Me.CMB_Material, .DefaultMaterial)
                    ' Only the "Steel - ANSI" default also presets a size, "1 inch", and only when
                    ' that material was found.
                    If FieldsMatch And .DefaultMaterial = "Steel - ANSI" Then
                        FieldsMatch = Change_ComboBox_ListIndex(Me.CMB_Size, "1 inch")
                    End If
                Else
                    FieldsMatch = Change_ComboBox_ListIndex(Me.CMB_Material, "(User Specified)")
                End If
            End If
            ' Puts back the caller's LoadFlag, whichever path ran above.
            LoadFlag = OldUpdate
        End With
    End Sub

#End Region

End Class
