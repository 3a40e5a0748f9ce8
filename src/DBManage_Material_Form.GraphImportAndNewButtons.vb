' Handles the button clicks on the material database form: expanding the material tree, graphing a
' material property, opening help, importing a material file, and creating new materials, sizes,
' types and friction data sets. The graph handler reads either curve-fit constants or raw
' interpolated data from PipeMaterialList for the selected material and property. It samples that
' data across the material's temperature range and plots it in a QuickGraph_Form. The creation
' handlers choose what to add from the deepest level selected in the tree, prefill a
' DBEdit_Material_Form, and on OK write the built data strings through PutMatInDB. Every write or
' import adds the database index to DBIndexesChanged, refreshes the tree or list, and sets
' DBChanged.
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.XtraCharts

Partial Friend Class DBManage_Material_Form
    Inherits System.Windows.Forms.Form

#Region " Button Click Event Handlers "

    Private Sub BTN_ExpandTree_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ExpandTree.Click
        ' When EXE_Mode is set, an error while expanding is skipped instead of raised.
        If EXE_Mode Then On Error Resume Next
        Call ExpandEntireTree(True, TVW_Materials)
    End Sub

    Private Sub BTN_Graph_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_Graph.Click
        ' Holds up to five constants, indexes 0 to 4, matching a to e in the fourth-order
        ' polynomial; only the polynomial case fills it, so other fit types pass zeros.
        Dim Curve(4) As Single 'variable to hold curve fit constants for custom Material
        If EXE_Mode Then On Error Resume Next
        Dim PropertyIndex As Int32 = CMB_GraphPropertyTypes.RENVEVIAListSelectedValue()
        Dim MaterialIndex As Int32 = GetMaterialIndex()

        ' VB's Or evaluates both tests. The graph is refused when the property has no curve-fit
        ' constants or its units are not recognised.
        If PipeMaterialList(MaterialIndex).NumCurveFitConsts(PropertyIndex) = 0 Or
            UnitsExist(PipeMaterialList(MaterialIndex).PropertyUnits(PropertyIndex)) = False Then
            Dim Message As String = CMB_GraphPropertyTypes.Text & " not specified. Cannot show graph."
            ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, CType(-1, HelpEnum), MessageBoxDefaultButton.Button1, Nothing, 0)
            Exit Sub
        End If

        Dim frm As QuickGraph_Form = New QuickGraph_Form(False)

        With frm
            .LBL_Text_0.Text = PipeMaterialList(MaterialIndex).Name
            .GRA_Curve.SetDefaultStyle(True, Nothing, Nothing)
            .GRA_Curve.Series.Clear()

            ' 1 means polynomial and 2 means interpolated X-Y data. Any other value sets no fit
            ' labels and still samples GetCstmFluidProp with the zeroed Curve array.
            Dim CurveFitType As Int32 = PipeMaterialList(MaterialIndex).CurveFitType(PropertyIndex)
            Dim Temperature0Units As String = "Temperature (" & PipeMaterialList(MaterialIndex).TemperatureUnits & ")"
            Dim CurrentRawDataSet As RawDataSet
            Dim XColumn As Int32
            Select Case CurveFitType
                Case 1 'Polynomial
                    .LBL_Text_1.Text = "Polynomial, " & GetPipeMaterialPropertyText(PropertyIndex, True) & " (" _
                                        & PipeMaterialList(MaterialIndex).PropertyUnits(PropertyIndex) & ") vs. " & Temperature0Units
                    .LBL_Text_2.Text = GetPipeMaterialPropertyText(PropertyIndex, True) & "(T) = a + bT + cT^2 + dT^3 + eT^4"
                    ' Constant i goes to label LBL_Text_(i+3), lettered by character code 97+i, so
                    ' i=0 gives "a:" on LBL_Text_3 and i=4 gives "e:" on LBL_Text_7.
                    For i As Int32 = 0 To PipeMaterialList(MaterialIndex).NumCurveFitConsts(PropertyIndex) - 1
                        Select Case i + 3
                            Case 3 : .LBL_Text_3.Text = Convert.ToChar(97 + i) & ": " & ToSTR(PipeMaterialList(MaterialIndex).CurveFitConstant(PropertyIndex, i))
                            Case 4 : .LBL_Text_4.Text = Convert.ToChar(97 + i) & ": " & ToSTR(PipeMaterialList(MaterialIndex).CurveFitConstant(PropertyIndex, i))
                            Case 5 : .LBL_Text_5.Text = Convert.ToChar(97 + i) & ": " & ToSTR(PipeMaterialList(MaterialIndex).CurveFitConstant(PropertyIndex, i))
                            Case 6 : .LBL_Text_6.Text = Convert.ToChar(97 + i) & ": " & ToSTR(PipeMaterialList(MaterialIndex).CurveFitConstant(PropertyIndex, i))
                            Case 7 : .LBL_Text_7.Text = Convert.ToChar(97 + i) & ": " & ToSTR(PipeMaterialList(MaterialIndex).CurveFitConstant(PropertyIndex, i))
                        End Select
                        Curve(i) = PipeMaterialList(MaterialIndex).CurveFitConstant(PropertyIndex, i)
                    Next i
                Case 2 'interpolate X-Y Data
                    .LBL_Text_1.Text = "X-Y Interpolated Data, " & GetPipeMaterialPropertyText(PropertyIndex, True) _
                                    & " (" & PipeMaterialList(MaterialIndex).PropertyUnits(PropertyIndex) _
                                    & ") vs. " & Temperature0Units
                    ' The interpolation case reads from the material's raw data set, using the
                    ' column that InterpolatedColumn records for this property.
                    CurrentRawDataSet = PipeMaterialList(MaterialIndex).RawDataSet
                    XColumn = PipeMaterialList(MaterialIndex).InterpolatedColumn(PropertyIndex)
            End Select

            'display the graph
            With .GRA_Curve
                Dim Value, StartX, EndX As Single
                EndX = PipeMaterialList(MaterialIndex).MaxTemp
                StartX = PipeMaterialList(MaterialIndex).MinTemp
                ' Splits the temperature range into MaxDataPointsInTablesThisModel steps, less a
                ' tiny amount. For example, with StartX 0, EndX 100 and 50 points, dX is just
                ' under 2, so samples fall at 0, 2, 4 and so on up to about 100.
                Dim dX As Single = (EndX - StartX - 0.000001) / (ParameterData.MaxDataPointsInTablesThisModel)
                .AxisX.WholeRange.SetMinMaxValues(StartX, EndX)
                Dim NewSeries As New Series("Curve Fit", DevExpress.XtraCharts.ViewType.Line)
                Dim X As Single

                ' The loop counter is a Single, so X builds up in floating point and the exact
                ' last sample depends on rounding.
                For X = StartX To EndX Step dX
                    If CurveFitType <> 2 Then
                        Value = GetCstmFluidProp(CurveFitType, X, Curve)
                    Else
                        Value = CurrentRawDataSet.GetInterpolatedValue(X, XColumn, True, False, 0)
                    End If
                    ' A value below -9e30 marks a failed evaluation. Sampling stops there and that
                    ' point is not added.
                    If Value < -9.0E+30 Then Exit For
                    NewSeries.Points.Add(New SeriesPoint(X, Value))
                Next X
                .Series.Add(NewSeries)
                ' Markers are hidden on the single series, so the curve draws as a plain line.
                frm.GRA_Curve(0).MarkerVisibility = DefaultBoolean.False

                'does this after it knows what's in the graph
                frm.GRA_Curve.SetDefaultLinesStyle(-1, 0)
                ' Axis titles are set after the general formatting, so the titles below are the
                ' ones shown.
                FormatGraphVisuals(frm.GRA_Curve, True, True)

                .AxisX.Title.Visibility = DevExpress.Utils.DefaultBoolean.True
                .AxisY.Title.Visibility = DevExpress.Utils.DefaultBoolean.True
                .AxisX.Title.Text = Temperature0Units
                .AxisY.Title.Text = GetPipeMaterialPropertyText(PropertyIndex, True) & " (" _
                                    & PipeMaterialList(MaterialIndex).PropertyUnits(PropertyIndex) & ")"

                ' Value still holds the last sample. If the loop stopped on the failure marker,
                ' the form is closed unseen. If no samples were taken, Value is still 0 and the
                ' empty graph is shown.
                If Value > -9.0E+30 Then
                    frm.ShowDialog()
                Else
                    frm.Close()
                End If
            End With
        End With
        ' The graph form is disposed on both the shown path and the closed path.
        frm.Dispose()
    End Sub


    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Opens the help topic on adding custom pipe materials.
        HelpLinks(HelpEnum.Adding_Custom_Pipe_Materials_to_the_Material_Database).OpenHelpFile()
    End Sub

    Private Sub BTN_ImportFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ImportFile.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim frm As New DBImport_Material_Form
        frm.ShowDialog()

        ' Index 2 is the local database, as BTN_New_Click notes. Import is recorded as a change to
        ' it, and the Contains check keeps each index in the list once.
        If Not DBIndexesChanged.Contains(2) Then DBIndexesChanged.Add(2)

        ' The tree is reloaded after the import dialog closes, so imported categories appear.
        LoadUserMaterial() 'load new Material categories
        DBChanged = True
    End Sub

    ''' <summary>
    ''' Chooses what to create from the deepest selection. A selected size gives a new type, a
    ''' selected material gives a new size, and no selection gives a new material. An index of 0
    ''' means nothing is selected at that level.
    ''' </summary>
    Private Sub BTN_New_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_New.Click
        Dim NewDBIndex As Int32 = 2 ' the local db
        Dim MaterialIndex As Int32 = GetMaterialIndex()
        Dim SizeIndex As Int32 = GetSizeIndex()
        Dim TypeIndex As Int32 = GetTypeIndex()
        Dim editing As editEnum
        Dim CMSTObj As Object
        Dim Message As String

        If SizeIndex > 0 Then
            CMSTObj = PipeMaterialList(MaterialIndex).PipeSize(SizeIndex)
            editing = editEnum.editNewType
            ' Creating under an entry from a read-only database is blocked. Otherwise Message
            ' stays Nothing, which String.IsNullOrEmpty treats as empty, so the edit form opens.
            If DatabaseObj(CMSTObj.MSTSourceDBIndex).DBReadOnly Then Message = "This is a read-only library and cannot be edited."

        ElseIf MaterialIndex > 0 Then
            CMSTObj = PipeMaterialList(MaterialIndex)
            editing = editEnum.editNewSize
            If DatabaseObj(CMSTObj.MSTSourceDBIndex).DBReadOnly Then Message = "This is a read-only library and cannot be edited."

        Else 'other entries entered in DBEdit_Pipe
            editing = editEnum.editNewMaterial
            Message = ""
        End If

        If Not String.IsNullOrEmpty(Message) Then
            ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, CType(-1, HelpEnum), MessageBoxDefaultButton.Button1, Nothing, 0)
            Exit Sub
        End If

        Dim frm As New DBEdit_Material_Form
        Call frm.SetupMSTEdit(editing)
        Dim DialogResult As DialogResult

        With frm
            Select Case editing
                Case Is = editEnum.editNewType
                    ' The source database is preselected only when its DBSourceType is 2 or 4.
                    ' Otherwise the local database, index 2, is preselected. The combo stays
                    ' enabled, so the user can pick another target.
                    NewDBIndex = CMSTObj.MSTSourceDBIndex
                    If DatabaseObj(NewDBIndex).DBSourceType = 2 Or DatabaseObj(NewDBIndex).DBSourceType = 4 Then
                        .CMB_DataBase.RENVEVIAListSetSelectedItem(NewDBIndex, True)
                    Else
                        .CMB_DataBase.RENVEVIAListSetSelectedItem(2, True)
                    End If
                    .CMB_DataBase.Enabled = True
                    .TXT_Material.Text = CMSTObj.MaterialName
                    .TXT_Size.Text = CMSTObj.Name
                    .Geometry = CMSTObj.MaterialGeometry
                    .CMB_Geometry.SelectedIndex = .CMB_Geometry.RENVEVIAListGetIndex(.Geometry)

                ' For a new size, the selected material's name and geometry are copied in, and the
                ' geometry combo is positioned to match.
                Case Is = editEnum.editNewSize
                    NewDBIndex = CMSTObj.MSTSourceDBIndex
                    If DatabaseObj(NewDBIndex).DBSourceType = 2 Or DatabaseObj(NewDBIndex).DBSourceType = 4 Then
                        .CMB_DataBase.RENVEVIAListSetSelectedItem(NewDBIndex, True)
                    Else
                        .CMB_DataBase.RENVEVIAListSetSelectedItem(2, True)
                    End If
                    .CMB_DataBase.Enabled = True
                    .TXT_Material.Text = CMSTObj.Name
                    .Geometry = CMSTObj.Geometry
                    .CMB_Geometry.SelectedIndex = .CMB_Geometry.RENVEVIAListGetIndex(.Geometry)

            End Select

            ' On OK, the form's CurrentDBIndex is the database the user chose. That index is
            ' recorded in DBIndexesChanged once and receives every string written below.
            DialogResult = frm.ShowDialog
            If DialogResult = System.Windows.Forms.DialogResult.OK Then
                Dim SID As String
                Dim SelectedDBi As Int32 = frm.CurrentDBIndex
                If Not DBIndexesChanged.Contains(SelectedDBi) Then
                    DBIndexesChanged.Add(SelectedDBi)
                End If
                Select Case editing
                    Case Is = editEnum.editNewMaterial
                        ' A new material writes two records to the same database, in this order:
                        ' the one built with level 0, then the one built with -1.
                        SID = .BuildMSTDataString(0, False, True, False)
                        PutMatInDB(SID, SelectedDBi)
                        SID = .BuildMSTDataString(-1, True, False, False)
                        PutMatInDB(SID, SelectedDBi)

                    Case Is = editEnum.editNewSize
                        SID = .BuildMSTDataString(-1, True, False, False)
                        PutMatInDB(SID, SelectedDBi)

                    Case Is = editEnum.editNewType
                        SID = .BuildMSTDataString(-1, True, False, False)
                        PutMatInDB(SID, SelectedDBi)

                End Select

                ' The tree is reloaded first, so SelectMST can find the new entry by the material,
                ' size and type names typed in the edit form.
                LoadUserMaterial() 'load new Material categories
                SelectMST(.TXT_Material.Text, .TXT_Size.Text, .TXT_Type.Text)

                DBChanged = True
            End If
        End With

    End Sub

    ''' <summary>
    ''' Adds a friction data set under the deepest selected level, with the edit form set up in mode
    ''' 4. The type, size and material branches each copy the target-database rule used in
    ''' BTN_New_Click.
    ''' </summary>
    Private Sub BTN_NewFrictionDataSet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_NewFrictionDataSet.Click
        Dim NewDBIndex As Int32 = 2 ' the local db
        Dim MaterialIndex As Int32 = GetMaterialIndex()
        Dim SizeIndex As Int32 = GetSizeIndex()
        Dim TypeIndex As Int32 = GetTypeIndex()
        Dim CMSTObj As Object 'PipeType Object
        Dim Found As Boolean
        Dim frm As New DBEdit_Material_Form
        Call frm.SetupMSTEdit(4)

        ' When a type is selected, its inner diameter, units and wall thickness are also copied
        ' into the form.
        If TypeIndex > 0 Then
            CMSTObj = PipeMaterialList(MaterialIndex).PipeSize(SizeIndex).PipeType(TypeIndex)
            With frm
                NewDBIndex = CMSTObj.MSTSourceDBIndex
                If DatabaseObj(NewDBIndex).DBSourceType = 2 Or DatabaseObj(NewDBIndex).DBSourceType = 4 Then
                    .CMB_DataBase.RENVEVIAListSetSelectedItem(NewDBIndex, True)
                Else
                    .CMB_DataBase.RENVEVIAListSetSelectedItem(2, True)
                End If
                .CMB_DataBase.Enabled = True
                .TXT_Material.Text = CMSTObj.MaterialName
                .TXT_Size.Text = CMSTObj.SizeName
                .TXT_Type.Text = CMSTObj.Name
                .TXT_InnerDiameter.Text = ToSTR(CMSTObj.ID)
                ' When the inner diameter units are not in the combo list, a custom display unit
                ' is added and the selection is tried again.
                Found = Change_ComboBox_ListIndex(.CMB_InnerDiameterUnits, CMSTObj.IDUnits, False, False, False)
                If Not Found Then
                    Dim CustomUnit As String = GetCustomDisplayUnit(10, CMSTObj.IDUnits)
                    .CMB_InnerDiameterUnits.RENVEVIAListAdd(CustomUnit, CMSTObj.IDUnits, -1)
                    Found = Change_ComboBox_ListIndex(.CMB_InnerDiameterUnits, CMSTObj.IDUnits, False, False, False)
                End If
                ' Wall thickness is filled only when its units exist and the combo can select
                ' them. Otherwise it stays blank for the user to enter.
                If UnitsExist(CMSTObj.WallThicknessUnits) Then
                    Found = Change_ComboBox_ListIndex(.CMB_WallThicknessUnits, CMSTObj.WallThicknessUnits, False, False, False)
                    If Found Then
                        .TXT_WallThickness.Text = ToSTR(CMSTObj.WallThickness)
                    Else
                        'skip it, the user will have to specify one
                    End If
                End If
                ' GetNewFrictionName supplies the starting description from the selected entry.
                .TXT_FrictionDescription.Text = GetNewFrictionName(CMSTObj)
            End With

        ElseIf SizeIndex > 0 Then
            CMSTObj = PipeMaterialList(MaterialIndex).PipeSize(SizeIndex)
            With frm
                NewDBIndex = CMSTObj.MSTSourceDBIndex
                If DatabaseObj(NewDBIndex).DBSourceType = 2 Or DatabaseObj(NewDBIndex).DBSourceType = 4 Then
                    .CMB_DataBase.RENVEVIAListSetSelectedItem(NewDBIndex, True)
                Else
                    .CMB_DataBase.RENVEVIAListSetSelectedItem(2, True)
                End If
                .CMB_DataBase.Enabled = True
                .TXT_Material.Text = CMSTObj.MaterialName
                .TXT_Size.Text = CMSTObj.Name
                .TXT_FrictionDescription.Text = GetNewFrictionName(CMSTObj)
            End With

        ElseIf MaterialIndex > 0 Then
            CMSTObj = PipeMaterialList(MaterialIndex)
            With frm
                NewDBIndex = CMSTObj.MSTSourceDBIndex
                If DatabaseObj(NewDBIndex).DBSourceType = 2 Or DatabaseObj(NewDBIndex).DBSourceType = 4 Then
                    .CMB_DataBase.RENVEVIAListSetSelectedItem(NewDBIndex, True)
                Else
                    .CMB_DataBase.RENVEVIAListSetSelectedItem(2, True)
                End If
                .CMB_DataBase.Enabled = True
                .TXT_Material.Text = CMSTObj.Name
                .TXT_FrictionDescription.Text = GetNewFrictionName(CMSTObj)
            End With
        End If

        Dim DialogResult As DialogResult
        ' With no selection at any level, the form opens unfilled. An OK still records the
        ' database index and sets DBChanged, but none of the write branches below runs.
        DialogResult = frm.ShowDialog
        With frm
            If DialogResult = System.Windows.Forms.DialogResult.OK Then
                Dim SID As String
                Dim SelectedDBi As Int32 = frm.CurrentDBIndex
                If Not DBIndexesChanged.Contains(SelectedDBi) Then
                    DBIndexesChanged.Add(SelectedDBi)
                End If
                If TypeIndex > 0 Then
                    ' The first BuildMSTDataString argument follows the selected level: 2 for
                    ' type, 1 for size, 0 for material.
                    SID = .BuildMSTDataString(2, False, True, False)
                    PutMatInDB(SID, SelectedDBi)
                ElseIf SizeIndex > 0 Then
                    SID = .BuildMSTDataString(1, False, True, False)
                    PutMatInDB(SID, SelectedDBi)
                ElseIf MaterialIndex > 0 Then
                    SID = .BuildMSTDataString(0, False, True, False)
                    PutMatInDB(SID, SelectedDBi)
                End If
                ' Only the list view for the currently selected node is refreshed; the tree itself
                ' is not reloaded.
                LoadMaterialInListView(New TreeViewEventArgs(TVW_Materials.SelectedNode))
                DBChanged = True
            End If
        End With

    End Sub

#End Region

End Class
