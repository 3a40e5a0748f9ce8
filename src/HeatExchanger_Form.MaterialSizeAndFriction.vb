' Keeps a heat exchanger's tube material, size, type, inner diameter and roughness settings in
' step with the form's controls, and redraws its heat-rate curve panel. Choosing a library
' material fills the size list from ComponentData.PipeMaterialList. Choosing a size fills the type
' list. Choosing a type looks up the tube's inner diameter, converts it to the preferred
' large-diameter unit and locks the diameter box. TransferMSTandFrictionData writes control values
' into FormJctObj.JHeatExch, and the type handler calls it only while LoadFlag is False.
' DisplaySpecWinHeatRateCurveData reads the object's curve settings and refreshes the equation
' image, chart and constants grid according to a redraw flag.
Option Compare Text
Option Strict Off
Option Explicit On

Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class HeatExchanger_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm, Junction_Mod.iCommonJunctionTransientform, Junction_Mod.iSpecWinCurveData, Junction_Mod.iSpecWinOptimization

    ''' <summary>
    ''' Junction whose JHeatExch object these handlers read from and write to.
    ''' </summary>
    Friend FormJctObj As JunctionCommon
    ''' <summary>
    ''' When True, handlers call ToggleHighlightTwice after rebuilding controls so highlighting is
    ''' reapplied.
    ''' </summary>
    Private HighlightOn As Integer
    ''' <summary>
    ''' While set, the type handler neither writes to nor reloads from the heat exchanger.
    ''' </summary>
    Private LoadFlag As Boolean
    ''' <summary>
    ''' When not Nothing, this data set is plotted in raw-data mode instead of the file named by
    ''' HeatRateRawDataFileName.
    ''' </summary>
    Friend TempHeatRawDataObj As RawDataSet

    ''' <summary>
    ''' Tube material, size, type and diameter are copied only when TransferMSTData is True.
    ''' Roughness settings are always copied. Empty or user-specified selections are stored as
    ''' "None".
    ''' </summary>
    Private Sub TransferMSTandFrictionData(ByRef LocalHexObj As HeatExchanger, Optional ByRef TransferMSTData As Boolean = False)

        ' Errors jump to the handler only in EXE_Mode. Otherwise they propagate to the caller.
        If EXE_Mode Then On Error GoTo Err_
        With LocalHexObj
            If TransferMSTData Then
                .TubeID = CommonNumbers.CSingle(Me.TXT_InnerDiameter.Text, False, False)
                .TubeIDUnits = Me.CMB_InnerDiameterUnits.Text
                ' "(User Specified)" is stored as "None", the same as an empty material.
                If Not String.IsNullOrEmpty(Me.CMB_Material.Text) And Me.CMB_Material.Text <> "(User Specified)" Then
                    .TubeMaterial = Me.CMB_Material.Text.Trim
                Else
                    .TubeMaterial = "None"
                End If
                If Not String.IsNullOrEmpty(Me.CMB_Size.Text) Then .TubeSize = Me.CMB_Size.Text.Trim Else .TubeSize = "None"
                If Not String.IsNullOrEmpty(Me.CMB_Type.Text) Then .TubeType = Me.CMB_Type.Text.Trim Else .TubeType = "None"
            End If

            ' Reads SelectedItem.Value, so a friction type must be selected when this runs.
            .RoughnessType = Me.CMB_FrictionType.SelectedItem.Value

            .Roughness = CommonNumbers.CSingle(Me.TXT_Friction.Text, False, False)

            .RoughnessUnits = Me.CMB_FrictionUnits.Text.Trim
            ' Units are kept only for Relative and Resistance types that have a value. For
            ' example, Relative with text "0.0015" keeps the combo's unit, and Relative with empty
            ' text stores "None". Every other type stores "None" because the type handler hides
            ' its units combo.
            Select Case .RoughnessType
                Case eRoughnessType.Relative, eRoughnessType.Resistance
                    If String.IsNullOrEmpty(Me.TXT_Friction.Text) Then .RoughnessUnits = "None"
                Case Else
                    .RoughnessUnits = "None"
            End Select

            ' A database name is recorded only when the database option is checked and
            ' IsMSTSelected returns True.
            If Me.OPT_FrictionDatabase_Database.Checked = True And IsMSTSelected() Then
                .RoughnessDB = Me.CMB_FrictionDatabase.Text
            Else
                .RoughnessDB = "None"
            End If

        End With

        Exit Sub
Err_:
        DisplayGeneralError("TransferMSTandFrictionData", Err)
    End Sub

    ''' <summary>
    ''' Shows or hides the roughness value box and units combo to suit the chosen roughness type,
    ''' and reloads the matching unit list.
    ''' </summary>
    Private Sub CMB_FrictionType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_FrictionType.SelectedIndexChanged

        Dim FrictionTypeEnum As Integer

        If EXE_Mode Then On Error GoTo Err_

        With Me.CMB_FrictionType
            ' With no selection the type is treated as 0 and goes through the Select Case below.
            If .SelectedIndex < 0 Then FrictionTypeEnum = 0 Else FrictionTypeEnum = .SelectedItem.value
        End With

        ' BindStart and BindEnd bracket the unit-list reload.
        Me.CMB_FrictionUnits.BindStart()

        Select Case FrictionTypeEnum
            Case eRoughnessType.Relative
                Me.TXT_Friction.Visible = True
                Me.CMB_FrictionUnits.Visible = True
                ' A value of "0" is cleared so the field shows empty instead of zero.
                If Me.TXT_Friction.Text = "0" Then Me.TXT_Friction.Text = ""
                Load_Diameter_Units(Me.CMB_FrictionUnits)
            Case eRoughnessType.Resistance
                Me.TXT_Friction.Visible = True
                Me.CMB_FrictionUnits.Visible = True
                If Me.TXT_Friction.Text = "0" Then Me.TXT_Friction.Text = ""
                Load_Resistance_Units(Me.CMB_FrictionUnits)
            ' These types take a value but have no units.
            Case eRoughnessType.Lockhart_Martinelli, eRoughnessType.Chenoweth_Martin, eRoughnessType.DAndB_Colebrook
                Me.TXT_Friction.Visible = True
                If Me.TXT_Friction.Text = "0" Then Me.TXT_Friction.Text = ""
                Me.CMB_FrictionUnits.Visible = False
            ' These types take no value, so the text is cleared as well as hidden and no stale
            ' number remains.
            Case eRoughnessType.None, eRoughnessType.Thom, eRoughnessType.Reynolds, eRoughnessType.Trent
                Me.TXT_Friction.Text = "" : Me.TXT_Friction.Visible = False
                Me.CMB_FrictionUnits.Visible = False
        End Select

        Me.CMB_FrictionUnits.BindEnd()

        If HighlightOn = True Then Call ToggleHighlightTwice()

        With Me.TXT_Friction
            ' Focus moves only when the type is not None and the box is both enabled and visible.
            If FrictionTypeEnum <> eRoughnessType.None Then If .Enabled = True And .Visible = True Then .Focus()
        End With

        Exit Sub
Err_:
        DisplayGeneralError("CMB_FrictionType_SelectedIndexChanged", Err)
    End Sub

    ''' <summary>
    ''' Two branches. "(User Specified)" unlocks the manual diameter and roughness entry. Any other
    ''' material rebuilds the size and type lists from the user pipe library and fills the diameter
    ''' from it.
    ''' </summary>
    Private Sub CMB_Material_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_Material.SelectedIndexChanged

        Dim MessageText As System.Text.StringBuilder
        Dim ListIndex As Integer
        Dim iOldFrictionUnits As String

        Dim b As Boolean

        If EXE_Mode Then On Error GoTo Err_

        ' Changes that leave nothing selected are ignored.
        If Me.CMB_Material.SelectedIndex < 0 Then Exit Sub

        ' Manual entry: size and type are disabled, database roughness is switched off, and the
        ' diameter and roughness boxes are cleared and made editable.
        If Me.CMB_Material.Text = "(User Specified)" Then
            'User specifed tube material selection

            Call CMB_Size.BindStart()
            CMB_Size.Enabled = False

            Call CMB_Type.BindStart()
            CMB_Type.Enabled = False

            LBL_Size.Enabled = False
            LBL_Type.Enabled = False

            OPT_FrictionDatabase_Unspecified.Checked = True

            OPT_FrictionDatabase_Database.Enabled = False
            CMB_FrictionDatabase.Enabled = False

            Call EnableTextBox(Me.TXT_Friction, True, False, False)
            Me.CMB_FrictionUnits.Enabled = True

            Call EnableTextBox(Me.TXT_InnerDiameter, True, False, False)
            Me.TXT_InnerDiameter.Text = ""
            ' The current unit is saved before the list is reloaded so that
            ' Change_ComboBox_ListIndex can reselect it. The same variable is reused below for the
            ' friction units.
            iOldFrictionUnits = Me.CMB_InnerDiameterUnits.Text
            Call Load_Diameter_Units(Me.CMB_InnerDiameterUnits)
            b = Change_ComboBox_ListIndex(Me.CMB_InnerDiameterUnits, iOldFrictionUnits, False, False, False)

            Me.TXT_Friction.Text = ""
            iOldFrictionUnits = Me.CMB_FrictionUnits.Text
            Call Load_Diameter_Units(Me.CMB_FrictionUnits)
            b = Change_ComboBox_ListIndex(Me.CMB_FrictionUnits, iOldFrictionUnits, False, False, False)

            ' Repopulates the roughness type choices for manual entry.
            Call Load_Roughness_Text(Me.CMB_FrictionType)

            Call CMB_Size.BindEnd()
            Call CMB_Type.BindEnd()

            If HighlightOn = True Then Call ToggleHighlightTwice()

        Else

            ' Library material: sizes become selectable, and types stay disabled until the size
            ' handler enables them.
            OPT_FrictionDatabase_Database.Enabled = True
            CMB_FrictionDatabase.Enabled = True

            LBL_Size.Enabled = True
            Me.CMB_Size.Enabled = True

            LBL_Type.Enabled = False
            Me.CMB_Type.Enabled = False

            Me.TXT_InnerDiameter.Text = ""

            Me.CMB_InnerDiameterUnits.BindStart()
            Call Load_User_PipeSizes()
            ' ListIndex serves only as a flag, set to -1 when either the size list or the type
            ' list comes out empty.
            ListIndex = 0
            If Me.CMB_Size.RENVEVIAList.Count > 0 Then
                ' Selecting the first size fires CMB_Size_SelectedIndexChanged, which builds the
                ' type list.
                Me.CMB_Size.SelectedIndex = Me.CMB_Size.RENVEVIAListGetIndex(1)
            Else
                ListIndex = -1
            End If

            If Me.CMB_Type.RENVEVIAList.Count > 0 Then
                ' Called directly so the diameter is looked up even when the type selection index
                ' did not change.
                CMB_Type_SelectedIndexChanged(CMB_Type, New System.EventArgs())
            Else
                ListIndex = -1
            End If
            Me.CMB_InnerDiameterUnits.BindEnd()

            If HighlightOn = True Then Call ToggleHighlightTwice()

            ' On a failed lookup, the message shows the material, size and type stored on the heat
            ' exchanger, not the combo text. The material then falls back to "(User Specified)",
            ' which runs this handler again through the manual branch.
            If ListIndex = -1 Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                MessageText = New System.Text.StringBuilder()
                With MessageText
                    .AppendLine("Could not find tube material in user library:")
                    .Append(" "c, 4).Append(Me.FormJctObj.JHeatExch.TubeMaterial).Append(", ").Append(Me.FormJctObj.JHeatExch.TubeSize).Append(", ").Append(Me.FormJctObj.JHeatExch.TubeType)
                End With
                Call ShowMessage(MessageText, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                Me.CMB_Material.SelectedIndex = Find_ComboBox_ListIndex(Me.CMB_Material, "(User Specified)", False, False)

            End If

        End If

        Exit Sub
Err_:
        DisplayGeneralError("CMB_Material_SelectedIndexChanged", Err)
    End Sub

    ''' <summary>
    ''' Fills the size combo with the sizes of the selected library material. Each item's value is
    ''' its 1-based position, which later indexes PipeSize.
    ''' </summary>
    Private Sub Load_User_PipeSizes()

        Dim iMaterial, i As Integer

        If EXE_Mode Then On Error GoTo Err_

        iMaterial = Me.CMB_Material.SelectedItem.value

        Call Me.CMB_Size.BindStart()

        Dim obj As PipeMaterial
        ' A material value of 0 or less adds no sizes.
        If iMaterial > 0 Then
            obj = ComponentData.PipeMaterialList(iMaterial)
            For i = 1 To obj.NumSizes
                Me.CMB_Size.RENVEVIAListAdd(obj.PipeSize(i).Name, i)
            Next
            obj = Nothing
        End If

        Call Me.CMB_Size.BindEnd()

        Exit Sub
Err_:
        DisplayGeneralError("Load_User_PipeSizes", Err)
    End Sub

    ''' <summary>
    ''' Fills the type combo with the types of the selected material and size. If either has no
    ''' selection, its index stays 0 and no types are added.
    ''' </summary>
    Private Sub Load_User_PipeTypes()

        Dim iMaterial, iSize, i As Integer
        Dim sMsg As String

        If EXE_Mode Then On Error GoTo Err_

        If Me.CMB_Material.SelectedIndex >= 0 Then iMaterial = Me.CMB_Material.SelectedItem.value

        If Me.CMB_Size.SelectedIndex >= 0 Then iSize = Me.CMB_Size.SelectedItem.Value

        Call Me.CMB_Type.BindStart()

        Dim obj As PipeSize
        If iMaterial > 0 And iSize > 0 Then
            obj = ComponentData.PipeMaterialList(iMaterial).PipeSize(iSize)
            For i = 1 To obj.NumTypes
                Me.CMB_Type.RENVEVIAListAdd(obj.PipeType(i).Name, i)
            Next
            obj = Nothing
        End If

        Call Me.CMB_Type.BindEnd()

        ' An empty type list always produces the warning, whether no size was selected or the
        ' library entry has no types.
        If Me.CMB_Type.RENVEVIAList.Count = 0 Then
            sMsg = "Could not find specified custom pipe material size and type in user data file."
            Call ShowMessage(sMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
        End If

        Exit Sub
Err_:
        DisplayGeneralError("Load_User_PipeTypes", Err)
    End Sub

    ''' <summary>
    ''' Rebuilds the type list for the new size and tries to keep the same type name. Otherwise it
    ''' picks "STD" for "Steel - ANSI", and otherwise the first entry.
    ''' </summary>
    Private Sub CMB_Size_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_Size.SelectedIndexChanged
        Dim i As Integer
        Dim s As String

        If EXE_Mode Then On Error GoTo Err_

        If Me.CMB_Size.SelectedIndex < 0 Then Exit Sub

        Me.CMB_Type.Enabled = True
        Me.LBL_Type.Enabled = True

        ' Saved before the rebuild so that switching sizes keeps a type with the same name when
        ' the new size offers it.
        s = Me.CMB_Type.Text
        Me.CMB_Type.BindStart()

        Call Load_User_PipeTypes()

        Me.CMB_Type.BindEnd()

        Call Me.CMB_Type.RENVEVIAListSetSelectedItem(s, True)
        i = Find_ComboBox_ListIndex(CMB_Type, s, False, False)

        'Default to schedule STD for ANSI Carbon Steel Pipe
        If i < 0 And (Me.CMB_Material.Text = "Steel - ANSI") Then i = Find_ComboBox_ListIndex(CMB_Type, "STD", True, False)

        ' When neither the old name nor "STD" is found, the first entry is used.
        If i < 0 Then i = 0
        ' Setting SelectedItem fires the type handler, which fills the inner diameter.
        Me.CMB_Type.SelectedItem = CMB_Type.RENVEVIAList.Item(i)

        Exit Sub
Err_:
        DisplayGeneralError("CMB_Size_SelectedIndexChanged", Err)
    End Sub

    ''' <summary>
    ''' Looks up the selected library pipe type, converts its inner diameter into the preferred
    ''' large-diameter unit, and locks the box.
    ''' </summary>
    Private Sub CMB_Type_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_Type.SelectedIndexChanged

        Dim pipetype As PipeTypeSchedule
        Dim iMaterial, iSize, iType As Integer
        Dim b As Boolean
        Dim fTemp As Single

        If EXE_Mode Then On Error GoTo Err_

        If Me.CMB_Type.SelectedIndex < 0 Then Exit Sub

        ' Outside LoadFlag, roughness settings are written to the heat exchanger first, with tube
        ' fields left untouched. LoadMSTandFrictionData is called after the diameter is set.
        If Not LoadFlag Then
            Call TransferMSTandFrictionData(FormJctObj.JHeatExch)
        End If

        iMaterial = Me.CMB_Material.SelectedItem.value
        If Me.CMB_Size.SelectedIndex < 0 Then
            iSize = 0
        Else
            iSize = Me.CMB_Size.SelectedItem.Value
        End If
        If Me.CMB_Type.SelectedIndex < 0 Then
            iType = 0
        Else
            iType = Me.CMB_Type.SelectedItem.Value
        End If

        If iType > 0 Then

            ' Material, size and type values are the 1-based list positions added by the loaders
            ' above.
            pipetype = ComponentData.PipeMaterialList(iMaterial).PipeSize(iSize).PipeType(iType)
            Me.TXT_InnerDiameter.Text = ""
            Call Load_Diameter_Units(Me.CMB_InnerDiameterUnits)
            ' The unit combo is switched to the preferred unit so that it matches the converted
            ' number written below.
            b = Change_ComboBox_ListIndex(Me.CMB_InnerDiameterUnits, ComponentData.ParameterData.PreferredUnits(eParameterDataType.DiameterLarge), False, False, False)
            ' The ID is multiplied by the factor for its own units and then by the factor for the
            ' preferred unit. For example, ID 4 with factors 0.25 and 3 gives 4 × 0.25 × 3 = 3.
            fTemp = (pipetype.ID * Convert_To_Feet(pipetype.IDUnits)) * Convert_From_Feet(ComponentData.ParameterData.PreferredUnits(eParameterDataType.DiameterLarge))
            Me.TXT_InnerDiameter.Text = ToSTR(fTemp)

            If Not LoadFlag Then
                Call LoadMSTandFrictionData(FormJctObj.JHeatExch, False, 1)
            End If

            pipetype = Nothing

            ' The diameter comes from the library, so the box is disabled.
            Call EnableTextBox(Me.TXT_InnerDiameter, False, False, False)

        End If

        Exit Sub
Err_:
        DisplayGeneralError("CMB_Type_SelectedIndexChanged", Err)
    End Sub

    ''' <summary>
    ''' Gathers curve settings from the heat exchanger into locals, then redraws only the parts
    ''' selected by DisplayFlag (equation image, chart or grid). The max-axis text is updated on
    ''' every call.
    ''' </summary>
    Private Sub DisplaySpecWinHeatRateCurveData(Optional ByRef DisplayFlag As Integer = eSpecWinField.SpecWinRedrawAll)

        Dim HeatRateCurveFitType, nHeatRateCurveFitConsts As Integer
        ' Holds up to five polynomial constants, indices 0 to 4.
        Dim HeatRateCurveFitConsts(4) As Single
        Dim HeatRateMaxAxisValue As Single
        Dim FlowType, iFlowUnitsIndex As Integer
        Dim FlowUnits, DisplayUnits As String
        Dim ListIndex, i As Integer
        Dim bDataExists As Boolean
        Dim ThisDataSetObj As RawDataSet

        With FormJctObj.JHeatExch

            ' Load curve constants into form array.
            Select Case .HeatRateCurveFitType

                Case GlobalDeclarations.curvefittypeEnums.curvefittypePolynomial
                    nHeatRateCurveFitConsts = .NumHeatRateCurveFitConsts
                    For i = 0 To .NumHeatRateCurveFitConsts - 1
                        HeatRateCurveFitConsts(i) = .HeatRateCurveFitConstant(i)
                    Next
                    ' In polynomial mode, PolyDataExists decides whether anything is drawn.
                    bDataExists = PolyDataExists(nHeatRateCurveFitConsts, HeatRateCurveFitConsts)

                Case GlobalDeclarations.curvefittypeEnums.curvefittypeRawData
                    ' The temporary data set takes precedence over the stored file name. With
                    ' neither, bDataExists stays False and no curve is drawn.
                    If Not (TempHeatRawDataObj Is Nothing) Then
                        bDataExists = TempHeatRawDataObj.NumDataPoints > 0
                        ThisDataSetObj = TempHeatRawDataObj
                    ElseIf Not EmptyString(.HeatRateRawDataFileName) Then
                        ListIndex = ComponentData.RawDataManager.GetDataSetIndex(.HeatRateRawDataFileName)
                        ThisDataSetObj = ComponentData.RawDataManager(ListIndex)
                        bDataExists = True
                    End If

            End Select

            HeatRateCurveFitType = .HeatRateCurveFitType
            HeatRateMaxAxisValue = .HeatRateMaxGraphX

            ' "None" means unset. The model's default flow type and preferred flow units are
            ' written back to the heat exchanger, so a redraw can change its state.
            If .HeatRateFlowUnits = "None" Then .HeatRateFlowType = ComponentData.ParameterData.FlowType
            FlowType = .HeatRateFlowType

            If .HeatRateFlowUnits = "None" Then .HeatRateFlowUnits = ComponentData.GetPreferredFlowUnits(FlowType)
            FlowUnits = .HeatRateFlowUnits

            ' And binds tighter than Or, so this tests for the type range HexParallelFlow through
            ' HexShellOnePassTubeTwoPass, or HexShellTwoPassTubeFourPass. Those types plot overall
            ' U, and the rest plot heat rate. The same test recurs below.
            If Me.CMB_HeatExchangerType.SelectedItem.Value >= GlobalDeclarations.HexEnum.HexParallelFlow And Me.CMB_HeatExchangerType.SelectedItem.Value <= GlobalDeclarations.HexEnum.HexShellOnePassTubeTwoPass Or Me.CMB_HeatExchangerType.SelectedItem.Value = GlobalDeclarations.HexEnum.HexShellTwoPassTubeFourPass Then
                If .HeatRateCurveUnits = "None" Then .HeatRateCurveUnits = ComponentData.ParameterData.PreferredUnits(17)
            Else
                If .HeatRateCurveUnits = "None" Then .HeatRateCurveUnits = ComponentData.ParameterData.PreferredUnits(25)
            End If
            DisplayUnits = .HeatRateCurveUnits

        End With

        If DisplayFlag = eSpecWinField.SpecWinRedrawAll Or DisplayFlag = eSpecWinField.SpecWinRedrawImages Then

            If Me.CMB_HeatExchangerType.SelectedItem.Value >= GlobalDeclarations.HexEnum.HexParallelFlow And Me.CMB_HeatExchangerType.SelectedItem.Value <= GlobalDeclarations.HexEnum.HexShellOnePassTubeTwoPass Or Me.CMB_HeatExchangerType.SelectedItem.Value = GlobalDeclarations.HexEnum.HexShellTwoPassTubeFourPass Then
                ' In raw-data mode nHeatRateCurveFitConsts stays 0, so -1 is passed here.
                LoadEqnImage(FlowType, 6, HeatRateCurveFitType, nHeatRateCurveFitConsts - 1, True, Me.IMG_HeatRateEquation)
            Else
                LoadEqnImage(FlowType, 7, HeatRateCurveFitType, nHeatRateCurveFitConsts - 1, True, Me.IMG_HeatRateEquation)
            End If

        End If

        ' A maximum of zero or less is shown as an empty box.
        If HeatRateMaxAxisValue > 0 Then
            Me.TXT_HeatRateMaxAxisValue.Text = ToSTR(HeatRateMaxAxisValue)
        Else
            Me.TXT_HeatRateMaxAxisValue.Text = ""
        End If

        If DisplayFlag = eSpecWinField.SpecWinRedrawAll Or DisplayFlag = eSpecWinField.SpecWinRedrawCurves Then

            With GRA_HeatRateCurve
                .Series.Clear()

                If bDataExists Then

                    ' The point count passed to DrawCurve is one more than the model's maximum
                    ' table data points.
                    Dim i2 As Integer = ComponentData.ParameterData.MaxDataPointsInTablesThisModel + 1
                    Select Case HeatRateCurveFitType
                        Case GlobalDeclarations.curvefittypeEnums.curvefittypePolynomial
                            .DrawCurve(HeatRateCurveFitType, nHeatRateCurveFitConsts, HeatRateCurveFitConsts, HeatRateMaxAxisValue, 0, i2, False, 0, "")
                        Case GlobalDeclarations.curvefittypeEnums.curvefittypeRawData
                            .DrawXYData(ThisDataSetObj, 1, False, 1, 1, "")
                    End Select

                    .AxisX.Title.Text = FlowParameterText(FlowType, 1) & " (" & GetCustomDisplayUnit(CInt(IIf(FlowType = eFlowType.MassFlow, eParameterDataType.FlowMass, eParameterDataType.FlowVolume)), FlowUnits) & ")"
                    If Me.CMB_HeatExchangerType.SelectedItem.Value >= GlobalDeclarations.HexEnum.HexParallelFlow And Me.CMB_HeatExchangerType.SelectedItem.Value <= GlobalDeclarations.HexEnum.HexShellOnePassTubeTwoPass Or Me.CMB_HeatExchangerType.SelectedItem.Value = GlobalDeclarations.HexEnum.HexShellTwoPassTubeFourPass Then
                        .AxisY.Title.Text = "Overall U" & AddParen(GetCustomDisplayUnit(eParameterDataType.HeatRateConstant, DisplayUnits), False)
                    Else
                        .AxisY.Title.Text = "Heat Rate " & AddParen(GetCustomDisplayUnit(eParameterDataType.HeatRate, DisplayUnits), False)
                    End If

                    .SetDefaultStyle(True, Nothing, Nothing)

                Else
                    'No data exists, so delete any existing series
                    .Series.Clear()
                End If

                ' After a redraw the update button is disabled until something changes.
                Me.BTN_HeatRateUpdateGraph.Enabled = False

            End With

        End If

        If DisplayFlag = eSpecWinField.SpecWinRedrawAll Or DisplayFlag = eSpecWinField.SpecWinRedrawGrids Then

            With GRD_HeatRateConstants
                ' The grid is reset to one row. RowData tags each row with what it holds.
                .Rows = 1 : .Clear()

                .TextMatrix(0, 0) = "Flow Parameter" : .TextMatrix(0, 1) = FlowParameterText(FlowType, 0)
                .RowData(.Rows - 1) = GlobalDeclarations.GridDataType.gridDataTypeFlowParameter
                ' Chr(9) separates the label column from the value column in AddItem.
                .AddItem("Flow Units" & Chr(9) & GetCustomDisplayUnit(CInt(IIf(FlowType = eFlowType.MassFlow, eParameterDataType.FlowMass, eParameterDataType.FlowVolume)), FlowUnits))
                .RowData(.Rows - 1) = GlobalDeclarations.GridDataType.gridDataTypeFlowUnits
                Select Case HeatRateCurveFitType
                    Case GlobalDeclarations.curvefittypeEnums.curvefittypePolynomial, GlobalDeclarations.curvefittypeEnums.curvefittypeRawData
                        If Me.CMB_HeatExchangerType.SelectedItem.Value >= GlobalDeclarations.HexEnum.HexParallelFlow And Me.CMB_HeatExchangerType.SelectedItem.Value <= GlobalDeclarations.HexEnum.HexShellOnePassTubeTwoPass Or Me.CMB_HeatExchangerType.SelectedItem.Value = GlobalDeclarations.HexEnum.HexShellTwoPassTubeFourPass Then
                            ' Units that UnitsExist does not recognise are replaced by the
                            ' preferred default for this exchanger kind.
                            If Not UnitsExist(DisplayUnits) Then DisplayUnits = ComponentData.ParameterData.PreferredUnits(17)
                            .AddItem("Heat Rate Parameter" & Chr(9) & "Overall Heat Transfer Coefficient") : .RowData(.Rows - 1) = GlobalDeclarations.GridDataType.gridDataTypePowerParameter
                            .AddItem("Heat Rate Units" & Chr(9) & GetCustomDisplayUnit(eParameterDataType.HeatRateConstant, DisplayUnits)) : .RowData(.Rows - 1) = GlobalDeclarations.GridDataType.gridDataTypePowerUnits
                        Else
                            If Not UnitsExist(DisplayUnits) Then DisplayUnits = ComponentData.ParameterData.PreferredUnits(25)
                            .AddItem("Heat Rate Parameter" & Chr(9) & "Heat Rate") : .RowData(.Rows - 1) = GlobalDeclarations.GridDataType.gridDataTypePowerParameter
                            .AddItem("Heat Rate Units" & Chr(9) & GetCustomDisplayUnit(eParameterDataType.HeatRate, DisplayUnits)) : .RowData(.Rows - 1) = GlobalDeclarations.GridDataType.gridDataTypePowerUnits
                        End If
                End Select

                Select Case HeatRateCurveFitType
                    Case GlobalDeclarations.curvefittypeEnums.curvefittypePolynomial
                        ' With no constants a single "None" row tagged 0 is shown. Otherwise rows
                        ' are labelled a, b, c… via Chr(97 + i) and tagged 100 + i. For example,
                        ' the third constant is labelled "c" with tag 102.
                        If nHeatRateCurveFitConsts = 0 Then
                            .AddItem(Chr(9) & "None") : .RowData(.Rows - 1) = 0
                        Else
                            For i = 0 To nHeatRateCurveFitConsts - 1
                                .AddItem(Chr(97 + i) & Chr(9) & ToSTR(HeatRateCurveFitConsts(i))) : .RowData(.Rows - 1) = 100 + i
                            Next
                        End If
                End Select
                Call SizeGridGeneric(Me.GRD_HeatRateConstants, 10, 0, False, False)
                .ColAlignment(0) = AlignmentSettings.flexAlignRightCenter : .ColAlignment(1) = AlignmentSettings.flexAlignLeftCenter
                ' Cell data 1 is set on the flow parameter and flow units values. The heat rate
                ' units value in row 3 gets it only when that row exists, which is not the case
                ' for curve types other than polynomial and raw data.
                .Cell(CellPropertySettings.flexcpData, 0, 1, 0, 1) = 1 : .Cell(CellPropertySettings.flexcpData, 1, 1, 1, 1) = 1
                If .Rows > 3 Then .Cell(CellPropertySettings.flexcpData, 3, 1, 3, 1) = 1
            End With

        End If

    End Sub
End Class
