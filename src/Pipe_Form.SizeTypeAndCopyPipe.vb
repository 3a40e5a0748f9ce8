' Keeps the pipe form's catalog-driven fields consistent: choosing a pipe size reloads the pipe
' type list and tries to keep the equivalent type, and choosing a type fills the inner diameter
' and any non-cylindrical dimensions from the material/size/type catalog in the user's preferred
' units. CopyOtherPipe copies another element's data into this form through a scratch object in
' PipeObj(0) and a dialog, then reloads the form. LoadFlag is shared state: while it is True, the
' type handler does not move data between the form and FormPipeObj. With Option Compare Text, the
' string tests here, such as the material name and the STD/XS/XXS prefixes, ignore case.
Option Compare Text
Imports System.Windows.Forms.DataVisualization.Charting
Partial Friend Class Pipe_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These controls are declared WithEvents so that Handles clauses, such as those on the size
    ''' and type handlers below, can bind to their events.
    ''' </summary>
    Public WithEvents TXT_ModulusElasticity As System.Windows.Forms.TextBox
    Public WithEvents TXT_WallThickness As System.Windows.Forms.TextBox
    Public WithEvents TXT_PoissonRatio As System.Windows.Forms.TextBox
    Public WithEvents CMB_Material As RENVEVIAComboBox
    Public WithEvents CMB_NonCylinder1Units As UnitComboBox
    Public WithEvents TXT_NonCylinder1 As System.Windows.Forms.TextBox
    Public WithEvents CMB_NonCylinder2Units As UnitComboBox
    Public WithEvents TXT_NonCylinder2 As System.Windows.Forms.TextBox
    Public WithEvents CMB_Size As RENVEVIAComboBox
    Public WithEvents CMB_Type As RENVEVIAComboBox
    Public WithEvents TXT_InnerDiameter As System.Windows.Forms.TextBox
    Public WithEvents CMB_InnerDiameterUnits As UnitComboBox
    Public WithEvents LBL_Type As System.Windows.Forms.Label
    Public WithEvents TXT_TAmb As System.Windows.Forms.TextBox
    Public WithEvents CMB_TAmbUnits As UnitComboBox
    Public WithEvents TXT_HeatFlux As System.Windows.Forms.TextBox
    Public WithEvents CMB_HeatFluxUnits As UnitComboBox

    '==============================================================================

    '===============================================================================
    Private Sub CMB_TAmbUnits_SelectedIndexChanged(eventSender As System.Object, eventArgs As System.EventArgs)
        ' CheckSpecWinTemperature receives this flag by reference, but the handler never reads it
        ' back, so a cancel result has no effect here.
        Dim CancelFlag As Boolean

        ' The heat transfer model decides which value is rechecked against the new unit. Model 1
        ' checks the heat flux box, models 3 and 4 check nothing, and every other model checks the
        ' ambient temperature box.
        Select Case CMB_HeatTransferModel.RENVEVIAListSelectedValue
            Case 1
                CheckSpecWinTemperature(TXT_HeatFlux, CMB_HeatFluxUnits, CancelFlag, True, "") 'check inside
            Case 3, 4

            Case Else
                CheckSpecWinTemperature(TXT_TAmb, CMB_TAmbUnits, CancelFlag, True, "") 'check inside
        End Select

    End Sub
    '===========================================================================
    Private Sub CMB_Size_SelectedIndexChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMB_Size.SelectedIndexChanged

        ' In EXE_Mode any run-time error is skipped and execution continues with the next
        ' statement. Otherwise errors are raised normally.
        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim STD As String = "STD"    'Standard-weight steel pipe
        Dim XS As String = "XS"      'Extra-strong steel pipe
        Dim XXS As String = "XXS"    'Double-extra-strong steel pipe
        Dim PipeTypeText As String
        Dim StandardPipeFlag, XSPipeFlag, XXSPipeFlag As Boolean
        Dim Index As Integer


        CMB_Type.Enabled = True
        LBL_Type.Enabled = True

        ' The current type text is captured before Load_User_PipeTypes rebuilds the list, because
        ' the rebuild can replace the items and the selection.
        PipeTypeText = CMB_Type.Text

        StandardPipeFlag = False
        XSPipeFlag = False
        XXSPipeFlag = False

        If CMB_Material.Text = "Steel - ANSI" Then
            If String.IsNullOrEmpty(PipeTypeText) Then

            Else
                ' Only "Steel - ANSI" is checked for these weight designations, in the order STD,
                ' XS, XXS. For example, "XXS 160" fails the XS test because its first two
                ' characters are "XX", so it reaches the XXS test. The Length guards stop
                ' Substring from throwing on text shorter than the prefix.
                If PipeTypeText.Length >= STD.Length AndAlso PipeTypeText.Substring(0, STD.Length) = STD Then
                    StandardPipeFlag = True
                ElseIf PipeTypeText.Length >= XS.Length AndAlso PipeTypeText.Substring(0, XS.Length) = XS Then
                    XSPipeFlag = True
                ElseIf PipeTypeText.Length >= XXS.Length AndAlso PipeTypeText.Substring(0, XXS.Length) = XXS Then
                    XXSPipeFlag = True
                Else

                End If

            End If

        Else

        End If


        ' The type list is reloaded for the new size. The code below then reselects a type from
        ' the rebuilt list.
        Load_User_PipeTypes() 'was just PROT before User_PipeTypes added


        Dim CMB_Type_Ref As RENVEVIAComboBox = CMB_Type
        If StandardPipeFlag Then
            ' The three designations are searched with the third argument True. The full previous
            ' text is searched with it False.
            Index = Find_ComboBox_ListIndex(CMB_Type, STD, True, False)
        ElseIf XSPipeFlag Then
            Index = Find_ComboBox_ListIndex(CMB_Type, XS, True, False)
        ElseIf XXSPipeFlag Then
            Index = Find_ComboBox_ListIndex(CMB_Type, XXS, True, False)
        Else
            Index = Find_ComboBox_ListIndex(CMB_Type, PipeTypeText, False, False)
        End If
        ' A negative index means no match was found in the rebuilt list.
        If Index >= 0 Then
            CMB_Type_Ref.SelectedItem = CMB_Type_Ref.RENVEVIAList(Index)
        Else

            'Changing the current pipe type displayed on the form.  This code was called only if the pipe type being changed was being hidden 
            'because it was STD and the material was Steel.
            If CMB_Type_Ref.SelectedItem IsNot Nothing And CMB_Material.Text = "Steel - ANSI" Then
                Index = Find_ComboBox_ListIndex(CMB_Type, "STD", True, False) 'had to change this, not all types on list here in STD.
                If Index >= 0 Then
                    CMB_Type_Ref.SelectedItem = CMB_Type_Ref.RENVEVIAList(Index)
                End If
            End If

        End If


        ' If nothing is selected by now and the list is not empty, the first type is used, so the
        ' type box is not left blank after a size change.
        If CMB_Type_Ref.SelectedItem Is Nothing And CMB_Type_Ref.RENVEVIAList.Count > 0 Then
            CMB_Type_Ref.SelectedItem = CMB_Type_Ref.RENVEVIAList(0)
        End If

    End Sub
    '===========================================================================
    Private Sub CMB_Type_SelectedIndexChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMB_Type.SelectedIndexChanged

        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim Material As Integer
        Dim Size As Integer
        Dim SchedNumber As Integer
        Dim ChangeOK As Boolean
        Dim Diameter_Renamed As Single

        ' Outside a load, the values currently on the form are first written into FormPipeObj, so
        ' the reload further down does not lose edits the user made before changing type.
        ' Insulation data is transferred when heat transfer is unavailable (HeatXferAvailable =
        ' 0). Heat transfer data is transferred otherwise.
        If LoadFlag = False Then
            TransferMSTandFrictionData(FormPipeObj, False)

            If ComponentData.SystemData.HeatXferAvailable = 0 Then
                TransferInsulationData(FormPipeObj)
            Else
                TransferHeatTransferData(FormPipeObj)
            End If
            ' Models 2, 5, 6 and 7 also keep a heat transfer grid whose thickness depends on the
            ' pipe, so that grid is refreshed here.
            If CMB_HeatTransferModel.RENVEVIAListSelectedValue = 2 Or CMB_HeatTransferModel.RENVEVIAListSelectedValue = 5 Or
                    CMB_HeatTransferModel.RENVEVIAListSelectedValue = 6 Or CMB_HeatTransferModel.RENVEVIAListSelectedValue = 7 Then 'added section for transient heat transfer data

                UpdateHTGridThickness()
            End If

        End If


        Material = CMB_Material.RENVEVIAListSelectedValue
        ' A missing selection becomes -1, which fails the positive-index test below, so the
        ' catalog is never indexed without a size and a type.
        If CMB_Size.SelectedItem Is Nothing Then
            Size = -1
        Else
            Size = CMB_Size.RENVEVIAListSelectedValue
        End If

        If CMB_Type.SelectedItem Is Nothing Then
            SchedNumber = -1
        Else
            SchedNumber = CMB_Type.RENVEVIAListSelectedValue
        End If


        If Material > 0 And Size > 0 And SchedNumber > 0 Then
            ' Catalog entries are read from PipeMaterialList by material, size and type value.
            With PipeMaterialList(Material).PipeSize(Size).PipeType(SchedNumber)
                'Set inner diameter units to feet and then convert to preferred.
                TXT_InnerDiameter.Text = ""
                ' The box is emptied before the unit list is reloaded and reselected, so no stale
                ' number sits beside the changed unit during that step.
                Load_Diameter_Units(CMB_InnerDiameterUnits)

                ChangeOK = Change_ComboBox_ListIndex(CMB_InnerDiameterUnits, ParameterData.PreferredUnits(10), False, False, False)
                ' Each dimension is converted from the catalog's stored unit to feet, then to the
                ' preferred length unit, PreferredUnits(10). For example, a stored 2 with factors
                ' 1/12 to feet and 304.8 from feet gives 2/12 × 304.8 = 50.8.
                Diameter_Renamed = .ID * Convert_To_Feet(.IDUnits) * Convert_From_Feet(ParameterData.PreferredUnits(10))
                TXT_InnerDiameter.Text = ToSTR(Diameter_Renamed)
                ' Geometries 1 and 4 fill two length dimensions, 2 fills an area and a length, and
                ' 3 fills one length. Any other value sets only the inner diameter.
                Select Case getGeometryIndex()
                    'Non-cylindrical
                    Case 1, 4
                        'Set area units to feet and then convert to preferred.
                        TXT_NonCylinder1.Text = ""

                        'Set circumference units to feet and then convert to preferred
                        Load_Diameter_Units(CMB_NonCylinder1Units)

                        ChangeOK = Change_ComboBox_ListIndex(CMB_NonCylinder1Units, ParameterData.PreferredUnits(10), False, False, False)
                        Diameter_Renamed = .NonCylinder1 * Convert_To_Feet(.NonCylinder1Units) * Convert_From_Feet(ParameterData.PreferredUnits(10))
                        TXT_NonCylinder1.Text = ToSTR(Diameter_Renamed)

                        TXT_NonCylinder2.Text = ""
                        Load_Diameter_Units(CMB_NonCylinder2Units)

                        ChangeOK = Change_ComboBox_ListIndex(CMB_NonCylinder2Units, ParameterData.PreferredUnits(10), False, False, False)
                        Diameter_Renamed = .NonCylinder2 * Convert_To_Feet(.NonCylinder2Units) * Convert_From_Feet(ParameterData.PreferredUnits(10))
                        TXT_NonCylinder2.Text = ToSTR(Diameter_Renamed)


                        ' Once both non-cylindrical dimensions are set, the hydraulic diameter is
                        ' recalculated from them.
                        UpdateHydraulicDiameter()
                        'Rectangular
                    Case 2
                        'Set area units to feet and then convert to preferred.
                        TXT_NonCylinder1.Text = ""

                        Load_Area_Units(CMB_NonCylinder1Units)
                        ChangeOK = Change_ComboBox_ListIndex(CMB_NonCylinder1Units, ParameterData.PreferredUnits(1), False, False, False)
                        ' The first rectangular dimension is an area, so it uses the squared
                        ' conversions and PreferredUnits(1) instead of the length unit.
                        Diameter_Renamed = .NonCylinder1 * Convert_To_Feet_Squared(.NonCylinder1Units) * Convert_From_Feet_Squared(ParameterData.PreferredUnits(1))
                        TXT_NonCylinder1.Text = ToSTR(Diameter_Renamed)

                        TXT_NonCylinder2.Text = ""
                        'Set circumference units to feet and then convert to preferred
                        Load_Diameter_Units(CMB_NonCylinder2Units)

                        ChangeOK = Change_ComboBox_ListIndex(CMB_NonCylinder2Units, ParameterData.PreferredUnits(10), False, False, False)
                        Diameter_Renamed = .NonCylinder2 * Convert_To_Feet(.NonCylinder2Units) * Convert_From_Feet(ParameterData.PreferredUnits(10))
                        TXT_NonCylinder2.Text = ToSTR(Diameter_Renamed)


                        UpdateHydraulicDiameter()
                        'Elliptical
                    Case 3
                        'Set diameter1 units to feet and then convert to preferred.
                        TXT_NonCylinder1.Text = ""
                        Load_Diameter_Units(CMB_NonCylinder1Units)

                        ChangeOK = Change_ComboBox_ListIndex(CMB_NonCylinder1Units, ParameterData.PreferredUnits(10), False, False, False)
                        Diameter_Renamed = .NonCylinder1 * Convert_To_Feet(.NonCylinder1Units) * Convert_From_Feet(ParameterData.PreferredUnits(10))
                        TXT_NonCylinder1.Text = ToSTR(Diameter_Renamed)

                End Select

                ' Outside a load, the form's dependent friction and heat transfer sections are
                ' refreshed from FormPipeObj so they match the new geometry.
                If LoadFlag = False Then
                    LoadMSTandFrictionData(FormPipeObj, False, 2)

                    If IsHeatTransferModeled() Then
                        LoadHeatTransferData(FormPipeObj)

                        If CMB_HeatTransferModel.RENVEVIAListSelectedValue = 2 Or CMB_HeatTransferModel.RENVEVIAListSelectedValue = 5 Or
                                CMB_HeatTransferModel.RENVEVIAListSelectedValue = 6 Or CMB_HeatTransferModel.RENVEVIAListSelectedValue = 7 Then
                            UpdateHTGridThickness()
                        End If

                    End If
                End If

            End With

            ' The geometry boxes are disabled because their values come from the catalog entry, so
            ' they cannot be typed over.
            EnableTextBox(TXT_InnerDiameter, False, False, False)
            EnableTextBox(TXT_NonCylinder1, False, False, False)
            EnableTextBox(TXT_NonCylinder2, False, False, False)

            ' For transient waterhammer analysis, wall thickness, modulus of elasticity and
            ' Poisson ratio are also disabled.
            If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
                EnableTextBox(TXT_WallThickness, False, False, False)
                EnableTextBox(TXT_ModulusElasticity, False, False, False)
                EnableTextBox(TXT_PoissonRatio, False, False, False)

            End If

        End If

    End Sub
    ''=======================================================================================================
    Private Sub CopyOtherPipe(ByRef OtherPipeIndex As Integer, ByRef OtherPipeTag As Integer)


        ' Errors are skipped only in EXE_Mode, just as in the handlers above. Both ByRef arguments
        ' are only read.
        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim Temp As CopyDataFromPipeJct_Form

        ' An index of 0 means no other pipe was chosen, so nothing is copied.
        If OtherPipeIndex = 0 Then
            Exit Sub
        End If

        'Transfer pipe data from form to calling pipe element's data.

        If GeneralDebugFlag = gendebugEnum.gendebugPipeSameAs Then WriteDebugLineToFile("Pipe Form: Entering CopyOtherPipe", 0, "", 8, 0, False)
        ' PipeObj(0) is a scratch slot. A new Pipe_Cls replaces it when an existing pipe is being
        ' edited (CurrentPipeIndex > 0) or when the slot is empty.
        If CurrentPipeIndex > 0 Or PipeObj(0) Is Nothing Then
            PipeObj(0) = Nothing
            PipeObj(0) = New Pipe_Cls
        End If
        If GeneralDebugFlag = gendebugEnum.gendebugPipeSameAs Then WriteDebugLineToFile("Pipe Form: Transfering data", 0, "", 8, 0, False)
        ' The form is written into FormPipeObj before the copy, so the scratch object starts from
        ' what the user currently sees. CopyMeFrom is called with mode 5 both here and when
        ' copying back.
        TransferPipeData(False)

        If GeneralDebugFlag = gendebugEnum.gendebugPipeSameAs Then WriteDebugLineToFile("Pipe Form: Copying to object", 0, "", 8, 0, False)
        PipeObj(0).CopyMeFrom(FormPipeObj, 5)

        If GeneralDebugFlag = gendebugEnum.gendebugPipeSameAs Then WriteDebugLineToFile("Pipe Form: Loading SameAsPipe form", 0, "", 8, 0, False)
        Temp = New CopyDataFromPipeJct_Form
        With Temp
            .OtherObjTag = OtherPipeTag
            .OtherObjIndex = OtherPipeIndex

            ' Debug lines are written only when GeneralDebugFlag equals gendebugPipeSameAs.
            If GeneralDebugFlag = gendebugEnum.gendebugPipeSameAs Then WriteDebugLineToFile("Pipe Form: Showing SameAsPipe form, tag = " + ToSTR(OtherPipeTag) + ", index = " + ToSTR(OtherPipeIndex), 0, "", 8, 0, False)
            ' The dialog receives this form, the other element's tag and its index, and works on
            ' the scratch object.
            .ShowPipeSameAs(Me)
            If GeneralDebugFlag = gendebugEnum.gendebugPipeSameAs Then WriteDebugLineToFile("Pipe Form: Back from SameAsPipe form", 0, "", 8, 0, False)
            CMB_SameAs.SelectedIndex = -1 'reset combo box to avoid problem with reload of data when closing and reopening pipe form

            ' On cancel, the scratch slot is cleared when CurrentPipeIndex > 0, and the form and
            ' FormPipeObj are left unchanged.
            If .Cancelled Then
                If CurrentPipeIndex > 0 Then
                    PipeObj(0) = Nothing
                End If
                Temp = Nothing
                Exit Sub
            End If

        End With

        Temp = Nothing


        If GeneralDebugFlag = gendebugEnum.gendebugPipeSameAs Then WriteDebugLineToFile("Pipe Form: Copying back to form object", 0, "", 8, 0, False)
        'Set data back to form and reload pipe data.
        FormPipeObj.CopyMeFrom(PipeObj(0), 5)
        LST_SizeRanges.SelectedIndex = -1 'make sure to select -1,
        'so form elements will be disabled, avoid confusing the user

        LoadFlag = True
        If GeneralDebugFlag = gendebugEnum.gendebugPipeSameAs Then WriteDebugLineToFile("Pipe Form: Loading new data", 0, "", 8, 0, False)
        LoadPipeData()
        LoadAddLossLocal()
        LoadFlag = False

        ' When CurrentPipeIndex is 0, the slot is kept and still holds the copied data.
        If CurrentPipeIndex > 0 Then
            PipeObj(0) = Nothing
        End If

        ' If highlighting is on, it is toggled twice, which leaves it on after the reload.
        If HighlightOn Then
            ToggleHighlightTwice()
        End If

        If GeneralDebugFlag = gendebugEnum.gendebugPipeSameAs Then WriteDebugLineToFile("Pipe Form: Leaving CopyOtherPipe", 0, "", 8, 0, False)

    End Sub
End Class
