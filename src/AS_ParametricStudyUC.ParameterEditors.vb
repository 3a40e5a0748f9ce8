' Edits the focused parameter of a parametric study through its editor controls. Event handlers
' copy combo and text box values into the focused independent's or dependent's APIParameter, or
' into its Distribution, then call RefreshTreeDataItem so the tree node shows the change. Which
' object is edited depends on _focusedItem.ParametricType, with _focusedIndependent,
' _focusedDependent or _focusedIndependentCollection as the target. Most handlers return early
' while the shared _focusChanging or _loadingStudy flags are set, so filling the controls from
' code does not write back into the model. Choosing an object type rebuilds the parameter and
' identifier lists, choosing a parameter reloads its units, and choosing a distribution type
' re-lays out and refills the distribution fields.
Partial Friend Class AS_ParametricStudyUC
    Inherits UserControl

#Region "Input Set Layout"

#Region "Analysis Layout"

    ''' <summary>
    ''' Fills CMB_ParamUnits for the focused parameter's unit family and selects its stored units,
    ''' then hides the combo when the family is -1 or -2. Only Independent, IndependentChild and
    ''' Dependent focus is accepted; any other type throws InvalidOperationException, so callers
    ''' must have one of those focused. When the focused object is Nothing it returns before the
    ''' visibility step, so the combo keeps its previous visibility.
    ''' </summary>
    Private Sub LoadParameterUnits()
        Dim unitFamily As Integer
        Select Case _focusedItem.ParametricType
            Case ParameterDataViewItem.ParametricTypes.Independent, ParameterDataViewItem.ParametricTypes.IndependentChild
                If _focusedIndependent Is Nothing Then
                    Return
                End If
                ' An independent whose object type does not support set operations throws here,
                ' before any units are loaded.
                If Not AFTAPIParameters.APIParamObjInfos(_focusedIndependent.APIParameter.ObjectType).SupportsSet Then
                    Throw New ArgumentException("Given independent does not support input API ops", NameOf(_focusedIndependent))
                End If
                ' UnitFamily is looked up by object type and then by ParameterId, so both must
                ' already be set on the APIParameter.
                unitFamily = AFTAPIParameters.APIParamObjInfos(_focusedIndependent.APIParameter.ObjectType).ParameterInfos(_focusedIndependent.APIParameter.ParameterId).UnitFamily
                LoadUnitsInCombo(CMB_ParamUnits, unitFamily)
                ' For families -1 and -2 no stored units are selected; the combo is hidden below
                ' instead.
                If unitFamily <> -1 AndAlso unitFamily <> -2 Then
                    Change_ComboBox_ListIndex(CMB_ParamUnits, _focusedIndependent.APIParameter.ParameterUnits, False, False, False)
                End If
            Case ParameterDataViewItem.ParametricTypes.Dependent
                If _focusedDependent Is Nothing Then
                    Return
                End If
                ' Dependents go through the same lookup but skip the SupportsSet check that
                ' independents get.
                unitFamily = AFTAPIParameters.APIParamObjInfos(_focusedDependent.APIParameter.ObjectType).ParameterInfos(_focusedDependent.APIParameter.ParameterId).UnitFamily
                LoadUnitsInCombo(CMB_ParamUnits, unitFamily)
                If unitFamily <> -1 AndAlso unitFamily <> -2 Then
                    Change_ComboBox_ListIndex(CMB_ParamUnits, _focusedDependent.APIParameter.ParameterUnits, False, False, False)
                End If
            Case Else
                Throw New InvalidOperationException()
        End Select

        ' unitFamily holds the value from whichever branch ran; both early Returns skip this step.
        If unitFamily = -1 OrElse unitFamily = -2 Then
            CMB_ParamUnits.Visible = False
        Else
            CMB_ParamUnits.Visible = True
        End If

    End Sub


#Region "Specific Data"
#Region "Distributions"

    ''' <summary>
    ''' Copies the focused independent's Distribution into the text boxes. Start, Stop and Count are
    ''' written for every type, including types whose boxes ConfigureDistributionDisplay hides. The
    ''' shared control-value box gets the type-specific field: empty for start-stop-count, Increment
    ''' for both increment types, GrowthRate for geometric, and the raw list text for a specified
    ''' list. Setting Text on TXT_Start and TXT_Stop raises their TextChanged handlers, which call
    ''' DistributionValuesChanged.
    ''' </summary>
    Private Sub LoadDistributionData()
        If _focusedIndependent IsNot Nothing Then

            TXT_Start.Text = _focusedIndependent.Distribution.StartAt.ToString
            TXT_Stop.Text = _focusedIndependent.Distribution.StopAt.ToString
            TXT_Count.Text = _focusedIndependent.Distribution.Count.ToString

            Select Case _focusedIndependent.Distribution.DistributionType

                Case Parametric.Distribution.Distributions.LinearStartStopCount
                    TXT_DistributionControlValue.Text = ""
                Case Parametric.Distribution.Distributions.LinearStartIncrementCount, Parametric.Distribution.Distributions.LinearStartIncrementStop
                    TXT_DistributionControlValue.Text = _focusedIndependent.Distribution.Increment.ToString
                Case Parametric.Distribution.Distributions.GeometricStartStopCountGrowth
                    TXT_DistributionControlValue.Text = _focusedIndependent.Distribution.GrowthRate.ToString
                Case Parametric.Distribution.Distributions.SpecifiedValueList
                    TXT_DistributionControlValue.Text = _focusedIndependent.Distribution.RawListString
                ' A distribution type not handled above throws NotImplementedException.
                Case Else
                    Throw New NotImplementedException()
            End Select
        End If
    End Sub

#End Region
#End Region
#End Region
#End Region

#Region "Input Set Events"
#Region "Analysis Events"
    ''' <summary>
    ''' Writes the edited name to the focused object and refreshes its tree node. Only
    ''' _focusChanging is checked here, not _loadingStudy.
    ''' </summary>
    Private Sub TXT_ParamName_TextChanged(sender As Object, e As EventArgs) Handles TXT_ParamName.TextChanged
        If _focusChanging Then
            Return
        End If

        Select Case _focusedItem.ParametricType
            ' Root nodes are never renamed; the typed text is dropped and the tree is not
            ' refreshed.
            Case ParameterDataViewItem.ParametricTypes.RootIndependent, ParameterDataViewItem.ParametricTypes.RootDependent
                Return
            Case ParameterDataViewItem.ParametricTypes.Independent, ParameterDataViewItem.ParametricTypes.IndependentChild
                _focusedIndependent.Name = TXT_ParamName.Text
            Case ParameterDataViewItem.ParametricTypes.IndependentCollection
                _focusedIndependentCollection.Name = TXT_ParamName.Text
            Case ParameterDataViewItem.ParametricTypes.Dependent
                _focusedDependent.Name = TXT_ParamName.Text
            Case Else
                Throw New NotImplementedException()
        End Select

        RefreshTreeDataItem(_focusedItem)
    End Sub


    ''' <summary>
    ''' Stores a new object type on the focused independent or dependent, then rebuilds the
    ''' dependent UI: the identifier label, the parameter list and the identifier list, followed by
    ''' layout and identifier handling. It is skipped while a study or the tree is loading or focus
    ''' is changing, since those paths fill the combo themselves.
    ''' </summary>
    Private Sub CMB_ParamObjectType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_ParamObjectType.SelectedIndexChanged
        If _loadingStudy Then
            Return
        End If
        If _loadingTree Then
            Return
        End If
        If _focusChanging Then
            Return
        End If


        ' The selected ComboEnumItem carries the enum value, which is cast to APIParamObj.
        Dim paramObjType As AFTAPIParameters.APIParamObj = CType(CType(CMB_ParamObjectType.SelectedItem, ComboEnumItem).Enumeration, AFTAPIParameters.APIParamObj)

        Select Case _focusedItem.ParametricType
            Case ParameterDataViewItem.ParametricTypes.RootIndependent, ParameterDataViewItem.ParametricTypes.RootDependent
                Return
            Case ParameterDataViewItem.ParametricTypes.Independent, ParameterDataViewItem.ParametricTypes.IndependentChild
                ' ObjectType is stored first because every lookup below indexes APIParamObjInfos
                ' by it.
                _focusedIndependent.APIParameter.ObjectType = paramObjType

                ' The label above the identifier combo follows the object's category; a category
                ' other than Analysis, Pipe or Junction throws.
                Select Case AFTAPIParameters.APIParamObjInfos(_focusedIndependent.APIParameter.ObjectType).ParamObjCategory
                    Case AFTAPIParameters.APIParamObjCategory.Analysis
                        LBL_ParamObjectIdentifier.Text = "Analysis ID"
                    Case AFTAPIParameters.APIParamObjCategory.Pipe
                        LBL_ParamObjectIdentifier.Text = "Pipe Number"
                    Case AFTAPIParameters.APIParamObjCategory.Junction
                        LBL_ParamObjectIdentifier.Text = "Junction Number"
                    Case Else
                        Throw New NotImplementedException
                End Select

                ' This check comes after ObjectType and the label are set, so when it throws those
                ' changes are already in place.
                If Not AFTAPIParameters.APIParamObjInfos(_focusedIndependent.APIParameter.ObjectType).SupportsSet Then
                    Throw New ArgumentException("Given independent does not support input API ops", NameOf(_focusedIndependent))
                End If

                ' The parameter list is kept in _paramParameterComboEnumItems and shown sorted by
                ' display text. Assigning DataSource can raise CMB_ParamParameter's
                ' SelectedIndexChanged, which runs ParameterChanged.
                _paramParameterComboEnumItems = ComboEnumItem.GetAPIParameterComboEnumItems(_focusedIndependent.APIParameter.ObjectType)
                CMB_ParamParameter.DataSource = _paramParameterComboEnumItems.Values.OrderBy(Function(x) x.Text).ToList()

                ' GetObjectIdentifiers returns Nothing for Analysis objects, and in that case the
                ' identifier combo's DataSource is left as it was. Otherwise the items are sorted
                ' by tag and shown by Name, so "*"-marked tags appear in the list.
                _paramObjectIdentifier = GetObjectIdentifiers(_focusedIndependent.APIParameter)
                If _paramObjectIdentifier IsNot Nothing Then
                    CMB_ParamObjectIdentifier.DataSource = _paramObjectIdentifier.Values.OrderBy(Function(x) x.Index).ToList()
                    CMB_ParamObjectIdentifier.DisplayMember = NameOf(IndexNamePair.Name)
                End If

            ' Collections are not given the object type.
            Case ParameterDataViewItem.ParametricTypes.IndependentCollection
                Return
            Case ParameterDataViewItem.ParametricTypes.Dependent

                ' Same steps as the independent branch, without the SupportsSet check.
                _focusedDependent.APIParameter.ObjectType = paramObjType

                Select Case AFTAPIParameters.APIParamObjInfos(_focusedDependent.APIParameter.ObjectType).ParamObjCategory
                    Case AFTAPIParameters.APIParamObjCategory.Analysis
                        LBL_ParamObjectIdentifier.Text = "Analysis ID"
                    Case AFTAPIParameters.APIParamObjCategory.Pipe
                        LBL_ParamObjectIdentifier.Text = "Pipe Number"
                    Case AFTAPIParameters.APIParamObjCategory.Junction
                        LBL_ParamObjectIdentifier.Text = "Junction Number"
                    Case Else
                        Throw New NotImplementedException
                End Select

                _paramParameterComboEnumItems = ComboEnumItem.GetAPIParameterComboEnumItems(_focusedDependent.APIParameter.ObjectType)
                CMB_ParamParameter.DataSource = _paramParameterComboEnumItems.Values.OrderBy(Function(x) x.Text).ToList()


                _paramObjectIdentifier = GetObjectIdentifiers(_focusedDependent.APIParameter)
                If _paramObjectIdentifier IsNot Nothing Then
                    CMB_ParamObjectIdentifier.DataSource = _paramObjectIdentifier.Values.OrderBy(Function(x) x.Index).ToList()
                    CMB_ParamObjectIdentifier.DisplayMember = NameOf(IndexNamePair.Name)
                End If
            Case Else
                Throw New NotImplementedException()
        End Select

        ' The layout helpers run after the model and lists are updated.
        LayoutMinMax()
        LayoutRawDataRowCol()
        LayoutAnalysisParam()

        ' Called directly so the undefined-object indicator and ObjectTag follow the selection in
        ' the rebuilt identifier list.
        ParameterObjectIdentifierChanged()

        RefreshTreeDataItem(_focusedItem)
    End Sub

    ''' <summary>
    ''' Builds the object-identifier list for an API parameter, keyed by tag. Analysis objects have
    ''' no identifiers and return Nothing. Junction and pipe tags come from their tag registers, and
    ''' only entries whose flag is True are kept. The parameter's current ObjectTag is always
    ''' present: if the register did not supply it, it is added with a "*" prefix. For example, pipe
    ''' tags {3: True, 5: True, 8: False} with ObjectTag 8 give the entries 3, 5 and "*8".
    ''' </summary>
    Private Function GetObjectIdentifiers(ByVal apiParam As Parametric.APIParameter) As Dictionary(Of Integer, IndexNamePair)
        Select Case AFTAPIParameters.APIParamObjInfos(apiParam.ObjectType).ParamObjCategory

            Case AFTAPIParameters.APIParamObjCategory.Analysis
                Return Nothing
            Case AFTAPIParameters.APIParamObjCategory.Junction
                ' GetTagDictionary is called with (False, True), the same arguments as in the pipe
                ' branch.
                Dim jctTags As Dictionary(Of Integer, Boolean) = ComponentData.JctTagRegister.GetTagDictionary(False, True)

                Dim ids As New Dictionary(Of Integer, IndexNamePair)
                For Each tag As KeyValuePair(Of Integer, Boolean) In jctTags
                    ' AndAlso binds tighter than OrElse, so this reads: not internally typed, or
                    ' internally typed and its junction type is in InternalJunctionTypes.
                    ' Only tags whose flag is True are listed, as in the pipe branch.
                    If tag.Value AndAlso (Not AFTAPIParameters.APIParamObjInfos(apiParam.ObjectType).IsInternallyTypedJunction OrElse AFTAPIParameters.APIParamObjInfos(apiParam.ObjectType).IsInternallyTypedJunction AndAlso AFTAPIParameters.APIParamObjInfos(apiParam.ObjectType).InternalJunctionTypes.Contains(CType(ComponentData.JctTagRegister.GetJctTypeFromTag(tag.Key), GlobalDeclarations.JunctionTypeEnum))) Then
                        ids.Add(tag.Key, New IndexNamePair With {.Index = tag.Key, .Name = tag.Key.ToString})
                    End If
                Next
                ' Loop keys come from a dictionary, so Add cannot collide there; this check stops
                ' a duplicate when the current tag was already listed.
                If Not ids.ContainsKey(apiParam.ObjectTag) Then
                    ids.Add(apiParam.ObjectTag, New IndexNamePair With {.Index = apiParam.ObjectTag, .Name = "*" & apiParam.ObjectTag.ToString})
                End If

                Return ids
            Case AFTAPIParameters.APIParamObjCategory.Pipe
                Dim tags As Dictionary(Of Integer, Boolean) = ComponentData.PipeTagRegister.GetTagDictionary(False, True)

                Dim ids As New Dictionary(Of Integer, IndexNamePair)
                For Each tag As KeyValuePair(Of Integer, Boolean) In tags
                    If tag.Value Then
                        ids.Add(tag.Key, New IndexNamePair With {.Index = tag.Key, .Name = tag.Key.ToString})
                    End If
                Next
                ' Same fallback as for junctions: a tag that is missing or flagged False gets a
                ' "*" name, which ParameterObjectIdentifierChanged turns into the undefined-object
                ' indicator.
                If Not ids.ContainsKey(apiParam.ObjectTag) Then
                    ids.Add(apiParam.ObjectTag, New IndexNamePair With {.Index = apiParam.ObjectTag, .Name = "*" & apiParam.ObjectTag.ToString})
                End If

                Return ids
            Case Else
                ' Categories other than Analysis, Junction and Pipe throw NotImplementedException.
                Throw New NotImplementedException
        End Select
    End Function
    ''' <summary>
    ''' Like the junction branch above, but it lists only tags whose flag is True and whose junction
    ''' type equals junctionType, with no internal-type check. The current ObjectTag gets the same
    ''' "*" fallback.
    ''' </summary>
    Private Function GetSpecificJunctionObjectIdentifiers(ByVal apiParam As Parametric.APIParameter, ByVal junctionType As GlobalDeclarations.JunctionTypeEnum) As Dictionary(Of Integer, IndexNamePair)
        Dim jctTags As Dictionary(Of Integer, Boolean) = ComponentData.JctTagRegister.GetTagDictionary(False, True)

        Dim ids As New Dictionary(Of Integer, IndexNamePair)
        For Each tag As KeyValuePair(Of Integer, Boolean) In jctTags
            If tag.Value Then
                Dim jctType As Integer = ComponentData.JctTagRegister.GetJctTypeFromTag(tag.Key)
                ' The Integer from GetJctTypeFromTag is compared with the enum's underlying value.
                ' For example, True-flagged tags 4 (matching type) and 6 (another type) with
                ' ObjectTag 9 give the entries 4 and "*9".
                If jctType = junctionType Then
                    ids.Add(tag.Key, New IndexNamePair With {.Index = tag.Key, .Name = tag.Key.ToString})
                End If
            End If
        Next
        If Not ids.ContainsKey(apiParam.ObjectTag) Then
            ids.Add(apiParam.ObjectTag, New IndexNamePair With {.Index = apiParam.ObjectTag, .Name = "*" & apiParam.ObjectTag.ToString})
        End If

        Return ids
    End Function


    Private Sub CMB_ParamParameter_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_ParamParameter.SelectedIndexChanged
        ParameterChanged()
    End Sub
    ''' <summary>
    ''' Stores the selected item's EnumerationInt as ParameterId on the focused dependent or
    ''' independent, then reloads units because the unit family depends on the parameter. For other
    ''' focused types no ParameterId is written, but LoadParameterUnits still runs and accepts only
    ''' independent, child or dependent focus.
    ''' </summary>
    Private Sub ParameterChanged()

        If _focusChanging Then
            Return
        End If
        If _loadingStudy Then
            Return
        End If

        If _focusedItem.ParametricType = ParameterDataViewItem.ParametricTypes.Dependent Then
            If _focusedDependent Is Nothing Then
                Return
            End If
            ' SelectedItem is cast to ComboEnumItem, matching the list built from
            ' _paramParameterComboEnumItems.
            _focusedDependent.APIParameter.ParameterId = CType(CMB_ParamParameter.SelectedItem, ComboEnumItem).EnumerationInt
        ElseIf _focusedItem.ParametricType = ParameterDataViewItem.ParametricTypes.Independent OrElse _focusedItem.ParametricType = ParameterDataViewItem.ParametricTypes.IndependentChild Then
            If _focusedIndependent Is Nothing Then
                Return
            End If
            _focusedIndependent.APIParameter.ParameterId = CType(CMB_ParamParameter.SelectedItem, ComboEnumItem).EnumerationInt
        End If

        ' Must follow the ParameterId write, because LoadParameterUnits looks up the unit family
        ' by ParameterId.
        LoadParameterUnits()
        RefreshTreeDataItem(_focusedItem)
    End Sub

    Private Sub CMB_ParamUnits_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_ParamUnits.SelectedIndexChanged
        ParameterUnitsChanged()
    End Sub
    ''' <summary>
    ''' Stores the units text for the focused parameter. For unit family -1 or -2 an empty string is
    ''' stored whatever the combo shows, matching LoadParameterUnits, which hides the combo for
    ''' those families. Otherwise the combo's current Text is stored.
    ''' </summary>
    Private Sub ParameterUnitsChanged()

        ' exit if the item change (not a user change)
        If _focusChanging Then
            Return
        End If
        If _loadingStudy Then
            Return
        End If

        If _focusedItem.ParametricType = ParameterDataViewItem.ParametricTypes.Dependent Then
            If _focusedDependent Is Nothing Then
                Return
            End If

            ' The family is looked up from the current ObjectType and ParameterId each time rather
            ' than cached, so it matches the parameter set now.
            Dim unitFamily As Integer = AFTAPIParameters.APIParamObjInfos(_focusedDependent.APIParameter.ObjectType).ParameterInfos(_focusedDependent.APIParameter.ParameterId).UnitFamily

            If unitFamily = -1 OrElse unitFamily = -2 Then

                _focusedDependent.APIParameter.ParameterUnits = ""

            Else
                _focusedDependent.APIParameter.ParameterUnits = CMB_ParamUnits.Text
            End If

        ElseIf _focusedItem.ParametricType = ParameterDataViewItem.ParametricTypes.Independent OrElse _focusedItem.ParametricType = ParameterDataViewItem.ParametricTypes.IndependentChild Then
            If _focusedIndependent Is Nothing Then
                Return
            End If

            Dim unitFamily As Integer = AFTAPIParameters.APIParamObjInfos(_focusedIndependent.APIParameter.ObjectType).ParameterInfos(_focusedIndependent.APIParameter.ParameterId).UnitFamily
            If unitFamily = -1 OrElse unitFamily = -2 Then

                _focusedIndependent.APIParameter.ParameterUnits = ""

            Else
                _focusedIndependent.APIParameter.ParameterUnits = CMB_ParamUnits.Text

            End If
        End If

        RefreshTreeDataItem(_focusedItem)

    End Sub

    Private Sub CMB_ParamObjectIdentifier_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_ParamObjectIdentifier.SelectedIndexChanged
        ParameterObjectIdentifierChanged()
    End Sub
    ''' <summary>
    ''' Updates the undefined-object indicator and, on a user change, writes the selected tag as
    ''' ObjectTag. The indicator is updated before the _focusChanging and _loadingStudy checks, so
    ''' it also follows fills made from code; the model write and the tree refresh happen only after
    ''' those checks. Collection focus and an empty selection both hide the indicator.
    ''' </summary>
    Private Sub ParameterObjectIdentifierChanged()
        If _focusedItem.ParametricType = ParameterDataViewItem.ParametricTypes.IndependentCollection Then
            PIC_ObjUndefined.Visible = False
        ElseIf CMB_ParamObjectIdentifier.SelectedValue Is Nothing Then
            PIC_ObjUndefined.Visible = False
        Else
            ' A Name starting with "*" marks a tag that GetObjectIdentifiers added because the
            ' register did not list it. For example, a missing ObjectTag 8 shows as "*8" and turns
            ' the indicator on with its tooltip.
            If CType(CMB_ParamObjectIdentifier.SelectedValue, IndexNamePair).Name.StartsWith("*") Then
                PIC_ObjUndefined.Visible = True
                ToolTip.SetToolTip(PIC_ObjUndefined, "The selected object tag does not exist in the current scenario.")
            Else
                PIC_ObjUndefined.Visible = False
            End If

            If _focusChanging Then
                Return
            End If
            If _loadingStudy Then
                Return
            End If


            If _focusedItem.ParametricType = ParameterDataViewItem.ParametricTypes.Dependent Then
                If _focusedDependent Is Nothing Then
                    Return
                Else
                    ' Index equals the tag number, because GetObjectIdentifiers builds each pair
                    ' with Index set to its key.
                    _focusedDependent.APIParameter.ObjectTag = CType(CMB_ParamObjectIdentifier.SelectedValue, IndexNamePair).Index
                    ' For Analysis-category objects the indicator is hidden after the write,
                    ' whatever the name showed.
                    If AFTAPIParameters.APIParamObjInfos(_focusedDependent.APIParameter.ObjectType).ParamObjCategory = AFTAPIParameters.APIParamObjCategory.Analysis Then
                        PIC_ObjUndefined.Visible = False
                    End If
                End If
            ElseIf _focusedItem.ParametricType = ParameterDataViewItem.ParametricTypes.Independent OrElse _focusedItem.ParametricType = ParameterDataViewItem.ParametricTypes.IndependentChild Then
                If _focusedIndependent Is Nothing Then
                    Return
                Else
                    _focusedIndependent.APIParameter.ObjectTag = CType(CMB_ParamObjectIdentifier.SelectedValue, IndexNamePair).Index
                    If AFTAPIParameters.APIParamObjInfos(_focusedIndependent.APIParameter.ObjectType).ParamObjCategory = AFTAPIParameters.APIParamObjCategory.Analysis Then
                        PIC_ObjUndefined.Visible = False
                    End If
                End If
            End If

            RefreshTreeDataItem(_focusedItem)

        End If
    End Sub

    Private Sub CMB_Distribution_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_Distribution.SelectedIndexChanged
        DistributionTypeChanged()
    End Sub
    ''' <summary>
    ''' Applies the chosen distribution type to the focused independent, then re-lays out the
    ''' fields, refills them from the model, recomputes the values and refreshes the tree node. It
    ''' does nothing while focus changes or a study loads, or when no independent is focused.
    ''' </summary>
    Private Sub DistributionTypeChanged()
        If _focusChanging Then
            Return
        End If
        If _loadingStudy Then
            Return
        End If
        If _focusedIndependent Is Nothing Then
            Return
        End If

        ' The selected ComboEnumItem's enum is cast to the Distributions type before it is stored.
        Dim distType As System.Enum = CType(CMB_Distribution.SelectedItem, ComboEnumItem).Enumeration
        _focusedIndependent.Distribution.DistributionType = CType(distType, Parametric.Distribution.Distributions)

        ConfigureDistributionDisplay()
        LoadDistributionData()
        ' _focusChanging is always False here because of the guard above, so this call passes
        ' False.
        DistributionValuesChanged(_focusChanging)
        RefreshTreeDataItem(_focusedItem)
    End Sub
#End Region

#Region "Specific Data Events"
#Region "Distributions"
    ''' <summary>
    ''' Positions the distribution controls in a two-column grid: labels at x 15, inputs at x 112,
    ''' and rows 25 pixels apart starting at y 25, with text boxes raised 4 pixels. Row 0 always
    ''' holds the distribution combo, and the following rows depend on the type; controls the type
    ''' does not use are hidden. For example, row 2 sits at y 75, with its text box at (112, 71).
    ''' </summary>
    Private Sub ConfigureDistributionDisplay()
        If _focusedIndependent Is Nothing Then
            Return
        End If

        Dim locTopLeft As New Point(15, 25)
        Dim col0X As Integer = locTopLeft.X
        Dim col1X As Integer = locTopLeft.X + 97
        Dim rowHeight As Integer = 25
        Dim tweaker As Integer = 4
        Dim row As Integer
        Dim y As Integer

        row = 0
        y = locTopLeft.Y + row * rowHeight

        LBL_Distribution.Visible = True
        LBL_Distribution.Location = New Point(col0X, y)
        CMB_Distribution.Visible = True
        CMB_Distribution.Location = New Point(col1X, y - tweaker)

        'if the distribution has enough data, configure the values. 
        If _focusedIndependent.Distribution.IsDefined Then
            _focusedIndependent.Distribution.SetValuesFromDistribution()
            LBL_ValueList.Text = String.Join("; ", _focusedIndependent.Distribution.Values)
            ToolTip.SetToolTip(LBL_ValueList, LBL_ValueList.Text)
        Else
            LBL_ValueList.Text = ""
        End If

        Select Case _focusedIndependent.Distribution.DistributionType
            Case Parametric.Distribution.Distributions.LinearStartStopCount
                row += 1
                y = locTopLeft.Y + row * rowHeight
                LBL_Start.Visible = True
                LBL_Start.Location = New Point(col0X, y)
                TXT_Start.Visible = True
                TXT_Start.Location = New Point(col1X, y - tweaker)
                row += 1
                y = locTopLeft.Y + row * rowHeight
                LBL_Stop.Visible = True
                LBL_Stop.Location = New Point(col0X, y)
                TXT_Stop.Visible = True
                TXT_Stop.Location = New Point(col1X, y - tweaker)
                row += 1
                y = locTopLeft.Y + row * rowHeight
                LBL_Count.Visible = True
                LBL_Count.Location = New Point(col0X, y)
                TXT_Count.Visible = True
                TXT_Count.Location = New Point(col1X, y - tweaker)
                row += 1
                y = locTopLeft.Y + row * rowHeight
                LBL_Values.Visible = True
                LBL_Values.Location = New Point(col0X, y)
                LBL_ValueList.Visible = True
                LBL_ValueList.Location = New Point(col1X, y)
                ' Start-stop-count has no control value, so that row is hidden, and Values falls
                ' on row 4 at y 125.
                LBL_DistributionControlValue.Visible = False
                TXT_DistributionControlValue.Visible = False
            Case Parametric.Distribution.Distributions.LinearStartIncrementCount
                row += 1
                y = locTopLeft.Y + row * rowHeight
                LBL_Start.Visible = True
                LBL_Start.Location = New Point(col0X, y)
                TXT_Start.Visible = True
                TXT_Start.Location = New Point(col1X, y - tweaker)
                row += 1
                y = locTopLeft.Y + row * rowHeight
                LBL_DistributionControlValue.Visible = True
                LBL_DistributionControlValue.Location = New Point(col0X, y)
                ' The shared control-value label is retitled for each type that uses it.
                LBL_DistributionControlValue.Text = "Increment:"
                TXT_DistributionControlValue.Visible = True
                TXT_DistributionControlValue.Location = New Point(col1X, y - tweaker)
                row += 1
                y = locTopLeft.Y + row * rowHeight
                LBL_Count.Visible = True
                LBL_Count.Location = New Point(col0X, y)
                TXT_Count.Visible = True
                TXT_Count.Location = New Point(col1X, y - tweaker)
                row += 1
                y = locTopLeft.Y + row * rowHeight
                LBL_Values.Visible = True
                LBL_Values.Location = New Point(col0X, y)
                LBL_ValueList.Visible = True
                LBL_ValueList.Location = New Point(col1X, y)
                ' This type uses start, increment and count, so Stop is hidden.
                LBL_Stop.Visible = False
                TXT_Stop.Visible = False
            Case Parametric.Distribution.Distributions.LinearStartIncrementStop
                row += 1
                y = locTopLeft.Y + row * rowHeight
                LBL_Start.Visible = True
                LBL_Start.Location = New Point(col0X, y)
                TXT_Start.Visible = True
                TXT_Start.Location = New Point(col1X, y - tweaker)
                row += 1
                y = locTopLeft.Y + row * rowHeight
                LBL_Stop.Visible = True
                LBL_Stop.Location = New Point(col0X, y)
                TXT_Stop.Visible = True
                TXT_Stop.Location = New Point(col1X, y - tweaker)
                row += 1
                y = locTopLeft.Y + row * rowHeight
                LBL_DistributionControlValue.Visible = True
                LBL_DistributionControlValue.Location = New Point(col0X, y)
                LBL_DistributionControlValue.Text = "Increment:"
                TXT_DistributionControlValue.Visible = True
                TXT_DistributionControlValue.Location = New Point(col1X, y - tweaker)
                row += 1
                y = locTopLeft.Y + row * rowHeight
                LBL_Values.Visible = True
                LBL_Values.Location = New Point(col0X, y)
                LBL_ValueList.Visible = True
                LBL_ValueList.Location = New Point(col1X, y)
                ' This type uses start, stop and increment, so Count is hidden.
                LBL_Count.Visible = False
                TXT_Count.Visible = False
            ' Geometric uses every row, so nothing is hidden and Values lands on row 5 at y 150.
            Case Parametric.Distribution.Distributions.GeometricStartStopCountGrowth
                row += 1
                y = locTopLeft.Y + row * rowHeight
                LBL_Start.Visible = True
                LBL_Start.Location = New Point(col0X, y)
                TXT_Start.Visible = True
                TXT_Start.Location = New Point(col1X, y - tweaker)
                row += 1
                y = locTopLeft.Y + row * rowHeight
                LBL_Stop.Visible = True
                LBL_Stop.Location = New Point(col0X, y)
                TXT_Stop.Visible = True
                TXT_Stop.Location = New Point(col1X, y - tweaker)
                row += 1
                y = locTopLeft.Y + row * rowHeight
                LBL_Count.Visible = True
                LBL_Count.Location = New Point(col0X, y)
                TXT_Count.Visible = True
                TXT_Count.Location = New Point(col1X, y - tweaker)
                row += 1
                y = locTopLeft.Y + row * rowHeight
                LBL_DistributionControlValue.Visible = True
                LBL_DistributionControlValue.Location = New Point(col0X, y)
                LBL_DistributionControlValue.Text = "Growth Rate:"
                TXT_DistributionControlValue.Visible = True
                TXT_DistributionControlValue.Location = New Point(col1X, y - tweaker)
                row += 1
                y = locTopLeft.Y + row * rowHeight
                LBL_Values.Visible = True
                LBL_Values.Location = New Point(col0X, y)
                LBL_ValueList.Visible = True
                LBL_ValueList.Location = New Point(col1X, y)
            ' A value list needs only its list text, so Start, Stop and Count are hidden and
            ' Values moves up to row 2 at y 75.
            Case Parametric.Distribution.Distributions.SpecifiedValueList
                row += 1
                y = locTopLeft.Y + row * rowHeight
                LBL_DistributionControlValue.Visible = True
                LBL_DistributionControlValue.Location = New Point(col0X, y)
                LBL_DistributionControlValue.Text = "Value List:"
                TXT_DistributionControlValue.Visible = True
                TXT_DistributionControlValue.Location = New Point(col1X, y - tweaker)
                row += 1
                y = locTopLeft.Y + row * rowHeight
                LBL_Values.Visible = True
                LBL_Values.Location = New Point(col0X, y)
                LBL_ValueList.Visible = True
                LBL_ValueList.Location = New Point(col1X, y)
                LBL_Start.Visible = False
                TXT_Start.Visible = False
                LBL_Stop.Visible = False
                TXT_Stop.Visible = False
                LBL_Count.Visible = False
                TXT_Count.Visible = False
            Case Else
                Throw New NotImplementedException()
        End Select

        ' Set again after the switch so the tooltip is also updated, to empty text, when the
        ' distribution is not defined.
        ToolTip.SetToolTip(LBL_ValueList, LBL_ValueList.Text)
    End Sub

    ''' <summary>
    ''' Both start and stop edits pass the current _focusChanging value, so fills made while focus
    ''' is changing reach DistributionValuesChanged with True.
    ''' </summary>
    Private Sub TXT_Start_TextChanged(sender As Object, e As EventArgs) Handles TXT_Start.TextChanged
        DistributionValuesChanged(_focusChanging)
    End Sub
    Private Sub TXT_Stop_TextChanged(sender As Object, e As EventArgs) Handles TXT_Stop.TextChanged
        DistributionValuesChanged(_focusChanging)
    End Sub
#End Region

#End Region
#End Region
End Class
