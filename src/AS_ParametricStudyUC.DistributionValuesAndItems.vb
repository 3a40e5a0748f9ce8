' Validates and applies the distribution settings typed for the focused independent parameter, and
' arranges the parameter-editing controls for whichever tree item is focused. The distribution
' text boxes all route into DistributionValuesChanged. It parses the boxes that the distribution
' type uses and shows or hides a warning icon on each one. Unless transfer is suppressed, it
' copies valid values into the focused distribution and regenerates its values, then lists them
' and refreshes the tree item. The Layout methods set the visibility and position of the min/max
' options, the auxiliary row/column boxes and the object identifier controls from the focused
' parameter's object type and category, while the two nested classes describe tree items and build
' combo entries from the API parameter tables.
Partial Class AS_ParametricStudyUC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Runs the shared validation first. Then, for an IndependentChild whose distribution reads
    ''' this box (start-increment-stop or an explicit value list), it shows a warning when the
    ''' group's actual evaluation counts disagree; showing it after the shared call means a hide
    ''' done there does not remove it.
    ''' </summary>
    Private Sub TXT_DistributionControlValue_TextChanged(sender As Object, e As EventArgs) Handles TXT_DistributionControlValue.TextChanged

        ' _focusChanging is passed as SuppressTransfer, so while focus moves the boxes are checked
        ' and displayed but nothing is written into the distribution.
        DistributionValuesChanged(_focusChanging)

        If _focusedItem.ParametricType = ParameterDataViewItem.ParametricTypes.IndependentChild AndAlso
            (_focusedIndependent.Distribution.DistributionType = Parametric.Distribution.Distributions.LinearStartIncrementStop OrElse
                _focusedIndependent.Distribution.DistributionType = Parametric.Distribution.Distributions.SpecifiedValueList) AndAlso
            _focusedIndependentCollection.ActualEvalCountMismatch Then
            Graphics.ShowControlUndefinedIcon(TXT_DistributionControlValue, ArrowDirection.Left, ToolTip, "Actual count values for group children must all be equal.")
        End If

    End Sub

    ''' <summary>
    ''' Counterpart of the check above: the count mismatch warning goes on this box only for
    ''' distribution types other than start-increment-stop and value list, since those two never
    ''' read TXT_Count.
    ''' </summary>
    Private Sub TXT_Count_TextChanged(sender As Object, e As EventArgs) Handles TXT_Count.TextChanged

        DistributionValuesChanged(_focusChanging)

        If _focusedItem.ParametricType = ParameterDataViewItem.ParametricTypes.IndependentChild AndAlso
             _focusedIndependent.Distribution.DistributionType <> Parametric.Distribution.Distributions.LinearStartIncrementStop AndAlso
             _focusedIndependent.Distribution.DistributionType <> Parametric.Distribution.Distributions.SpecifiedValueList AndAlso
             _focusedIndependentCollection.ActualEvalCountMismatch Then
            Graphics.ShowControlUndefinedIcon(TXT_Count, ArrowDirection.Left, ToolTip, "Actual count values for group children must all be equal.")
        End If

    End Sub

    ''' <summary>
    ''' Each case reads only the boxes its type uses and checks each box on its own, so every bad
    ''' box gets its own icon and every good value is written even when another box is bad. The
    ''' value list label is filled from Distribution.Values only when all checks pass and is cleared
    ''' otherwise. With SuppressTransfer true, nothing is written and SetValuesFromDistribution is
    ''' skipped, so the label shows the Values the distribution already holds.
    ''' </summary>
    Private Sub DistributionValuesChanged(SuppressTransfer As Boolean)

        ' Without a focused independent this returns before touching any icon, label or tree node.
        If _focusedIndependent Is Nothing Then Exit Sub

        ' These locals are shared across cases. Increment also carries the growth rate in the
        ' geometric case, and Start is reused as the parse target for list entries.
        Dim Start As Single
        Dim [Stop] As Single
        Dim Increment As Single
        Dim Count As Integer
        Dim ValidStart As Boolean
        Dim ValidStop As Boolean
        Dim ValidCount As Boolean
        Dim ValidList As Boolean

        ' Any distribution type not handled below reaches Case Else and throws
        ' NotImplementedException.
        Select Case _focusedIndependent.Distribution.DistributionType

            Case Parametric.Distribution.Distributions.LinearStartStopCount

                ValidStart = Single.TryParse(TXT_Start.Text, Start)
                ' The comparison uses whatever Start holds, which TryParse sets to 0 on failure:
                ' start "abc" with stop "0" marks both boxes invalid.
                ValidStop = Single.TryParse(TXT_Stop.Text, [Stop]) AndAlso [Stop] <> Start
                ' Count must parse as an integer of at least 2, so "1" and "2.5" both fail.
                ValidCount = Integer.TryParse(TXT_Count.Text, Count) AndAlso Count >= 2

                If ValidStart Then
                    Graphics.HideControlUndefinedIcon(TXT_Start)
                    ' The start value is written even if stop or count is invalid, so the
                    ' distribution can hold a partly updated definition.
                    If Not SuppressTransfer Then _focusedIndependent.Distribution.StartAt = Start
                Else
                    Graphics.ShowControlUndefinedIcon(TXT_Start, ArrowDirection.Left, ToolTip, "Start value must be a number.")
                End If
                If ValidStop Then
                    Graphics.HideControlUndefinedIcon(TXT_Stop)
                    If Not SuppressTransfer Then _focusedIndependent.Distribution.StopAt = [Stop]
                Else
                    Graphics.ShowControlUndefinedIcon(TXT_Stop, ArrowDirection.Left, ToolTip, "Stop value must be a number and different than the start value.")
                End If
                If ValidCount Then
                    Graphics.HideControlUndefinedIcon(TXT_Count)
                    If Not SuppressTransfer Then _focusedIndependent.Distribution.Count = Count
                Else
                    Graphics.ShowControlUndefinedIcon(TXT_Count, ArrowDirection.Left, ToolTip, "Count must be an integer greater than 1.")
                End If
                If ValidStart AndAlso ValidStop AndAlso ValidCount Then
                    ' Values are regenerated only when the distribution reports itself defined;
                    ' the label still lists whatever Values it holds.
                    If _focusedIndependent.Distribution.IsDefined Then
                        If Not SuppressTransfer Then _focusedIndependent.Distribution.SetValuesFromDistribution()
                    End If
                    LBL_ValueList.Text = String.Join("; ", _focusedIndependent.Distribution.Values)
                Else
                    LBL_ValueList.Text = ""
                End If

            Case Parametric.Distribution.Distributions.LinearStartIncrementCount

                ValidStart = Single.TryParse(TXT_Start.Text, Start)
                ' In this case ValidStop tracks the increment box rather than a stop value, and a
                ' zero increment is rejected.
                ValidStop = Single.TryParse(TXT_DistributionControlValue.Text, Increment) AndAlso Increment <> 0
                ValidCount = Integer.TryParse(TXT_Count.Text, Count) AndAlso Count >= 2

                If ValidStart Then
                    Graphics.HideControlUndefinedIcon(TXT_Start)
                    If Not SuppressTransfer Then _focusedIndependent.Distribution.StartAt = Start
                Else
                    Graphics.ShowControlUndefinedIcon(TXT_Start, ArrowDirection.Left, ToolTip, "Start value must be a number.")
                End If
                If ValidStop Then
                    Graphics.HideControlUndefinedIcon(TXT_DistributionControlValue)
                    If Not SuppressTransfer Then _focusedIndependent.Distribution.Increment = Increment
                Else
                    Graphics.ShowControlUndefinedIcon(TXT_DistributionControlValue, ArrowDirection.Left, ToolTip, "Increment value must be a non-zero number.")
                End If
                If ValidCount Then
                    Graphics.HideControlUndefinedIcon(TXT_Count)
                    If Not SuppressTransfer Then _focusedIndependent.Distribution.Count = Count
                Else
                    Graphics.ShowControlUndefinedIcon(TXT_Count, ArrowDirection.Left, ToolTip, "Count must be an integer greater than 1.")
                End If
                If ValidStart AndAlso ValidStop AndAlso ValidCount Then
                    If _focusedIndependent.Distribution.IsDefined Then
                        If Not SuppressTransfer Then _focusedIndependent.Distribution.SetValuesFromDistribution()
                    End If
                    LBL_ValueList.Text = String.Join("; ", _focusedIndependent.Distribution.Values)
                Else
                    LBL_ValueList.Text = ""
                End If

            Case Parametric.Distribution.Distributions.LinearStartIncrementStop

                ValidStart = Single.TryParse(TXT_Start.Text, Start)
                ValidStop = Single.TryParse(TXT_Stop.Text, [Stop]) AndAlso [Stop] <> Start
                ' Here ValidCount tracks the increment box; no count box is read, because the
                ' count follows from start, stop and increment.
                ValidCount = Single.TryParse(TXT_DistributionControlValue.Text, Increment) AndAlso Increment <> 0
                Dim ValidDir As Boolean
                Dim ValidCnt As Boolean
                ' Direction and count are judged only when all three boxes parsed; otherwise
                ' ValidDir and ValidCnt stay False.
                If ValidStart AndAlso ValidStop AndAlso ValidCount Then
                    ' The increment must move from start toward stop. Stop never equals Start
                    ' here, so start 0, stop 10 needs a positive step, and a step of -2 fails.
                    ValidDir = ((Start <= [Stop]) AndAlso (Increment > 0)) OrElse ((Start >= [Stop]) AndAlso (Increment < 0))
                    ' The implied count is floor(|Start - Stop| / |Increment|) + 1. For 0 to 10 by
                    ' 3 that is floor(3.33) + 1 = 4, which passes; for 0 to 1 by 2 it is
                    ' floor(0.5) + 1 = 1, which fails.
                    ValidCnt = CInt(Math.Floor(Math.Abs(Start - [Stop]) / Math.Abs(Increment))) + 1 >= 2
                End If

                If ValidStart Then
                    Graphics.HideControlUndefinedIcon(TXT_Start)
                    If Not SuppressTransfer Then _focusedIndependent.Distribution.StartAt = Start
                Else
                    Graphics.ShowControlUndefinedIcon(TXT_Start, ArrowDirection.Left, ToolTip, "Start value must be a number.")
                End If
                If ValidCount Then
                    ' When start or stop did not parse, direction and count cannot be judged, so
                    ' the increment is accepted and written on its own non-zero check.
                    If ValidDir OrElse Not (ValidStart AndAlso ValidStop) Then
                        If ValidCnt OrElse Not (ValidStart AndAlso ValidStop) Then
                            Graphics.HideControlUndefinedIcon(TXT_DistributionControlValue)
                            If Not SuppressTransfer Then _focusedIndependent.Distribution.Increment = Increment
                        Else
                            Graphics.ShowControlUndefinedIcon(TXT_DistributionControlValue, ArrowDirection.Left, ToolTip, "Increment does not result in two or more evaluations.")
                        End If
                    Else
                        Graphics.ShowControlUndefinedIcon(TXT_DistributionControlValue, ArrowDirection.Left, ToolTip, "Increment does not trend from start to stop.")
                    End If
                Else
                    Graphics.ShowControlUndefinedIcon(TXT_DistributionControlValue, ArrowDirection.Left, ToolTip, "Increment value must be a non-zero number.")
                End If
                If ValidStop Then
                    Graphics.HideControlUndefinedIcon(TXT_Stop)
                    If Not SuppressTransfer Then _focusedIndependent.Distribution.StopAt = [Stop]
                Else
                    Graphics.ShowControlUndefinedIcon(TXT_Stop, ArrowDirection.Left, ToolTip, "Stop value must be a number and different than the start value.")
                End If
                ' The label needs all five flags, so a wrong direction or too few steps clears it
                ' even though each box parsed.
                If ValidStart AndAlso ValidCount AndAlso ValidStop AndAlso ValidDir AndAlso ValidCnt Then
                    If _focusedIndependent.Distribution.IsDefined Then
                        If Not SuppressTransfer Then _focusedIndependent.Distribution.SetValuesFromDistribution()
                    End If
                    LBL_ValueList.Text = String.Join("; ", _focusedIndependent.Distribution.Values)
                Else
                    LBL_ValueList.Text = ""
                End If

            Case Parametric.Distribution.Distributions.GeometricStartStopCountGrowth

                ' The geometric case declares its own flags; the growth rate is parsed into
                ' Increment and must be strictly positive.
                Dim ValidStrt As Boolean = Single.TryParse(TXT_Start.Text, Start)
                Dim ValidGrw As Boolean = Single.TryParse(TXT_DistributionControlValue.Text, Increment) AndAlso Increment > 0
                Dim ValidStp As Boolean = Single.TryParse(TXT_Stop.Text, [Stop]) AndAlso [Stop] <> Start
                Dim ValidCnt As Boolean = Integer.TryParse(TXT_Count.Text, Count) AndAlso Count >= 2

                If ValidStrt Then
                    Graphics.HideControlUndefinedIcon(TXT_Start)
                    If Not SuppressTransfer Then _focusedIndependent.Distribution.StartAt = Start
                Else
                    Graphics.ShowControlUndefinedIcon(TXT_Start, ArrowDirection.Left, ToolTip, "Start value must be a number.")
                End If
                If ValidGrw Then
                    Graphics.HideControlUndefinedIcon(TXT_DistributionControlValue)
                    ' The parsed value goes to GrowthRate, not Increment, on the distribution.
                    If Not SuppressTransfer Then _focusedIndependent.Distribution.GrowthRate = Increment
                Else
                    Graphics.ShowControlUndefinedIcon(TXT_DistributionControlValue, ArrowDirection.Left, ToolTip, "Growth rate value must be a positive number.")
                End If
                If ValidStp Then
                    Graphics.HideControlUndefinedIcon(TXT_Stop)
                    If Not SuppressTransfer Then _focusedIndependent.Distribution.StopAt = [Stop]
                Else
                    Graphics.ShowControlUndefinedIcon(TXT_Stop, ArrowDirection.Left, ToolTip, "Stop value must be a number and different than the start value.")
                End If
                If ValidCnt Then
                    Graphics.HideControlUndefinedIcon(TXT_Count)
                    If Not SuppressTransfer Then _focusedIndependent.Distribution.Count = Count
                Else
                    Graphics.ShowControlUndefinedIcon(TXT_Count, ArrowDirection.Left, ToolTip, "Count must be an integer greater than 1.")
                End If
                If ValidStrt AndAlso ValidGrw AndAlso ValidStp AndAlso ValidCnt Then
                    If _focusedIndependent.Distribution.IsDefined Then
                        If Not SuppressTransfer Then _focusedIndependent.Distribution.SetValuesFromDistribution()
                    End If
                    LBL_ValueList.Text = String.Join("; ", _focusedIndependent.Distribution.Values)
                Else
                    LBL_ValueList.Text = ""
                End If

            ' In this case ValidList ends True when the list is rejected and False when it is
            ' accepted.
            Case Parametric.Distribution.Distributions.SpecifiedValueList

                ValidList = False
                Dim Values As New List(Of Single)
                ' Empty text is rejected, and so is text without a semicolon, because Split then
                ' yields a single entry: "5" fails.
                If String.IsNullOrEmpty(TXT_DistributionControlValue.Text) Then
                    ValidList = True
                Else
                    Dim textArray As String() = TXT_DistributionControlValue.Text.Split(";"c)
                    If textArray.Length <= 1 Then
                        ValidList = True
                    End If
                End If
                If Not ValidList Then
                    Dim textArray As String() = TXT_DistributionControlValue.Text.Split(";"c)
                    ' Parsing stops at the first entry that is not a number; "5;" splits into "5"
                    ' and "", and the empty entry fails.
                    For Each text As String In textArray
                        If Not Single.TryParse(text, Start) Then
                            ValidList = True
                        Else
                            Values.Add(Start)
                        End If
                        If ValidList Then Exit For
                    Next
                End If

                If ValidList Then
                    Graphics.ShowControlUndefinedIcon(TXT_DistributionControlValue, ArrowDirection.Left, ToolTip, "Less than two values provided, or a value is not a number.")
                    LBL_ValueList.Text = ""
                Else
                    ' Duplicates are found by exact comparison of the parsed Singles, so "1;1.0"
                    ' is rejected because both entries parse to 1.
                    If Values.Count <> Values.Distinct.ToList.Count Then
                        Graphics.ShowControlUndefinedIcon(TXT_DistributionControlValue, ArrowDirection.Left, ToolTip, "The user specified list cannot have duplicate values.")
                        LBL_ValueList.Text = ""
                    Else
                        Graphics.HideControlUndefinedIcon(TXT_DistributionControlValue)
                        ' The text is stored as typed in RawListString, not as the parsed list.
                        If Not SuppressTransfer Then _focusedIndependent.Distribution.RawListString = TXT_DistributionControlValue.Text
                        If _focusedIndependent.Distribution.IsDefined Then
                            If Not SuppressTransfer Then _focusedIndependent.Distribution.SetValuesFromDistribution()
                        End If
                        LBL_ValueList.Text = String.Join("; ", _focusedIndependent.Distribution.Values)
                    End If
                End If

            Case Else
                Throw New NotImplementedException
        End Select

        ' After any case that does not throw, the tooltip mirrors the label text, including an
        ' empty text when the label was cleared.
        ToolTip.SetToolTip(LBL_ValueList, LBL_ValueList.Text)
        ' The focused tree node is redrawn even when nothing was transferred.
        RefreshTreeDataItem(_focusedItem)

    End Sub

    ''' <summary>
    ''' Toggles are ignored with no focused dependent or while focus is changing, so filling the
    ''' radio buttons on focus does not write back. Checked maps to Maximum and unchecked to
    ''' Minimum, so this one handler covers both buttons.
    ''' </summary>
    Private Sub OPT_Max_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_Max.CheckedChanged

        If _focusedDependent Is Nothing Then Exit Sub
        If _focusChanging Then Exit Sub

        _focusedDependent.APIParameter.ParameterMinMax = If(OPT_Max.Checked, AFTAPIParameters.APISimpleTransientGetResult.MinMax.Maximum, AFTAPIParameters.APISimpleTransientGetResult.MinMax.Minimum)

    End Sub

    ''' <summary>
    ''' Min/max options appear only for object types marked as transient parameters; the object
    ''' identifier row then moves down by 25 pixels to make room, and otherwise it returns to its
    ''' upper fixed position.
    ''' </summary>
    Private Sub LayoutMinMax()

        If _focusedDependent IsNot Nothing AndAlso AFTAPIParameters.APIParamObjInfos(_focusedDependent.APIParameter.ObjectType).IsTransientParameter Then
            OPT_Min.Visible = True
            OPT_Max.Visible = True
            ' Max sits 4 pixels below the parameter combo, and Min sits 10 pixels to the right of
            ' Max on the same row.
            OPT_Max.Location = New Point(CMB_ParamParameter.Left, CMB_ParamParameter.Bottom + 4)
            OPT_Min.Location = New Point(OPT_Max.Right + 10, OPT_Max.Top)
            LBL_ParamObjectIdentifier.Location = New Point(15, 125)
            CMB_ParamObjectIdentifier.Location = New Point(112, 121)
            PIC_ObjUndefined.Location = New Point(294, 124)
        Else
            OPT_Min.Visible = False
            OPT_Max.Visible = False
            LBL_ParamObjectIdentifier.Location = New Point(15, 100)
            CMB_ParamObjectIdentifier.Location = New Point(112, 96)
            PIC_ObjUndefined.Location = New Point(294, 99)
        End If

    End Sub
    ''' <summary>
    ''' The two auxiliary boxes serve only TransientEventDataPoint parameters and are relabelled as
    ''' table row and column each time they are shown; the note is placed just right of the first
    ''' box.
    ''' </summary>
    Private Sub LayoutRawDataRowCol()

        If _focusedIndependent IsNot Nothing AndAlso _focusedIndependent.APIParameter.ObjectType = AFTAPIParameters.APIParamObj.TransientEventDataPoint Then
            LBL_ParamAux1.Visible = True
            LBL_ParamAux2.Visible = True
            TXT_ParamAux1.Visible = True
            TXT_ParamAux2.Visible = True
            LBL_ParamAux1.Text = "Table Row:"
            LBL_ParamAux2.Text = "Table Col:"
            LBL_AuxNote.Visible = True
            LBL_AuxNote.Location = New Point(TXT_ParamAux1.Right + 10, TXT_ParamAux1.Top)
        Else
            LBL_ParamAux1.Visible = False
            LBL_ParamAux2.Visible = False
            TXT_ParamAux1.Visible = False
            TXT_ParamAux2.Visible = False
            LBL_AuxNote.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' For independent and child items the focused independent is checked, and for dependents the
    ''' focused dependent. Analysis-category objects hide the object identifier, and a missing
    ''' focused object shows it. Other item types leave visibility as it was.
    ''' </summary>
    Private Sub LayoutAnalysisParam()

        If _focusedItem Is Nothing Then Exit Sub
        Select Case _focusedItem.ParametricType

            Case ParameterDataViewItem.ParametricTypes.Independent,
                 ParameterDataViewItem.ParametricTypes.IndependentChild

                If _focusedIndependent IsNot Nothing AndAlso AFTAPIParameters.APIParamObjInfos(_focusedIndependent.APIParameter.ObjectType).ParamObjCategory = AFTAPIParameters.APIParamObjCategory.Analysis Then
                    LBL_ParamObjectIdentifier.Visible = False
                    CMB_ParamObjectIdentifier.Visible = False
                Else
                    LBL_ParamObjectIdentifier.Visible = True
                    CMB_ParamObjectIdentifier.Visible = True
                End If

            Case ParameterDataViewItem.ParametricTypes.Dependent

                If _focusedDependent IsNot Nothing AndAlso AFTAPIParameters.APIParamObjInfos(_focusedDependent.APIParameter.ObjectType).ParamObjCategory = AFTAPIParameters.APIParamObjCategory.Analysis Then
                    LBL_ParamObjectIdentifier.Visible = False
                    CMB_ParamObjectIdentifier.Visible = False
                Else
                    LBL_ParamObjectIdentifier.Visible = True
                    CMB_ParamObjectIdentifier.Visible = True
                End If

            Case Else
                Exit Sub
        End Select

    End Sub

    ''' <summary>
    ''' Hides the drag note once a node drag finishes.
    ''' </summary>
    Private Sub TREE_Variables_AfterDragNode(sender As Object, e As DevExpress.XtraTreeList.AfterDragNodeEventArgs) Handles TREE_Variables.AfterDragNode
        _dragNote.Visible = False
    End Sub

    ''' <summary>
    ''' Skips while the tree loads or focus changes, so filling the box does not write back. The row
    ''' must be an integer of zero or more; "-1" shows the icon and keeps the previous row. For
    ''' other object types the icon is cleared and nothing is written.
    ''' </summary>
    Private Sub TXT_ParamAux1_TextChanged(sender As Object, e As EventArgs) Handles TXT_ParamAux1.TextChanged

        If _loadingTree Then Exit Sub
        If _focusChanging Then Exit Sub
        If _focusedIndependent Is Nothing Then Exit Sub

        If _focusedIndependent.APIParameter.ObjectType = AFTAPIParameters.APIParamObj.TransientEventDataPoint Then
            Dim Row As Integer
            If Integer.TryParse(TXT_ParamAux1.Text, Row) AndAlso Row >= 0 Then
                Graphics.HideControlUndefinedIcon(TXT_ParamAux1)
                _focusedIndependent.APIParameter.TransientDataSetRow = Row
            Else
                Graphics.ShowControlUndefinedIcon(TXT_ParamAux1, ArrowDirection.Left, ToolTip, "The row value must be an integer greater than or equal to zero.")
            End If
        Else
            Graphics.HideControlUndefinedIcon(TXT_ParamAux1)
        End If

    End Sub
    ''' <summary>
    ''' Same rules as the row box, writing TransientDataSetCol: only non-negative integers are
    ''' stored, and other object types just clear the icon.
    ''' </summary>
    Private Sub TXT_ParamAux2_TextChanged(sender As Object, e As EventArgs) Handles TXT_ParamAux2.TextChanged

        If _loadingTree Then Exit Sub
        If _focusChanging Then Exit Sub
        If _focusedIndependent Is Nothing Then Exit Sub

        If _focusedIndependent.APIParameter.ObjectType = AFTAPIParameters.APIParamObj.TransientEventDataPoint Then
            Dim Col As Integer
            If Integer.TryParse(TXT_ParamAux2.Text, Col) AndAlso Col >= 0 Then
                Graphics.HideControlUndefinedIcon(TXT_ParamAux2)
                _focusedIndependent.APIParameter.TransientDataSetCol = Col
            Else
                Graphics.ShowControlUndefinedIcon(TXT_ParamAux2, ArrowDirection.Left, ToolTip, "The col value must be an integer greater than or equal to zero.")
            End If
        Else
            Graphics.HideControlUndefinedIcon(TXT_ParamAux2)
        End If

    End Sub

    ''' <summary>
    ''' Per-node data for the variables tree; ParametricType is what the handlers above test through
    ''' _focusedItem to pick their behaviour.
    ''' </summary>
    Private Class ParameterDataViewItem

        Public Enum ParametricTypes
            RootDependent
            RootIndependent
            IndependentCollection
            Independent
            IndependentChild
            Dependent
        End Enum

        Public Property ID As Integer
        Public Property ParentID As Integer
        Public Property PrimaryIndex As Integer
        Public Property ChildIndex As Integer
        Public Property IsDefined As Boolean
        Public Property Name As String
        Public Property ParametricType As ParametricTypes
        Public Property ShowExpanded As Boolean

        ''' <summary>
        ''' Builds "&lt;type words&gt; &lt;ID&gt; &lt;Name&gt;": a Dependent with ID 7 named "P"
        ''' gives "Dependent 7 P". An enum value outside the six listed throws
        ''' NotImplementedException.
        ''' </summary>
        Public Function ToString() As String
            Dim DebugName As String
            Select Case ParametricType
                Case ParametricTypes.RootDependent : DebugName = "Root Dependent"
                Case ParametricTypes.RootIndependent : DebugName = "Root Independent"
                Case ParametricTypes.IndependentCollection : DebugName = "Independent Collection"
                Case ParametricTypes.Independent : DebugName = "Independent"
                Case ParametricTypes.IndependentChild : DebugName = "Independent Child"
                Case ParametricTypes.Dependent : DebugName = "Dependent"
                Case Else : Throw New NotImplementedException
            End Select
            DebugName &= " " : DebugName &= ID.ToString : DebugName &= " " : DebugName &= Name
            Return DebugName
        End Function

    End Class

    Partial Private Class ComboEnumItem

        Public Property Enumeration As [Enum]
        Public Property Text As String
        Public Property IsValid As Boolean
        Public Property EnumerationInt As Integer

        ''' <summary>
        ''' Keeps object types whose IsOutput equals getOutput and that are valid in the app
        ''' context. It drops any type with no usable numeric parameter, as reported by an empty
        ''' result from GetAPIParameterComboEnumItems. Each entry stores the enum in Enumeration and
        ''' its integer in EnumerationInt, keyed by the enum.
        ''' </summary>
        Friend Shared Function GetAPIObjComboEnumItems(getOutput As Boolean) As Dictionary(Of AFTAPIParameters.APIParamObj, ComboEnumItem)

            Dim ItemCol As New Dictionary(Of AFTAPIParameters.APIParamObj, ComboEnumItem)

            For Each paramObj As AFTAPIParameters.APIParamObjInfo In AFTAPIParameters.APIParamObjInfos.Values
                If getOutput = paramObj.IsOutput AndAlso paramObj.IsValidInAppContext Then
                    Dim paramDict As Dictionary(Of Integer, ComboEnumItem) = GetAPIParameterComboEnumItems(paramObj.ParamObj)
                    If paramDict.Count = 0 Then Continue For
                    Dim Item As New ComboEnumItem With {.Enumeration = paramObj.ParamObj, .EnumerationInt = paramObj.ParamObj, .Text = paramObj.Name}
                    ItemCol.Add(paramObj.ParamObj, Item)
                End If
            Next

            Return ItemCol

        End Function
        ''' <summary>
        ''' Keeps parameters valid in the app context whose backing type is Single or Integer.
        ''' Enumeration is left Nothing, and ParamId serves both as EnumerationInt and as the
        ''' dictionary key.
        ''' </summary>
        Friend Shared Function GetAPIParameterComboEnumItems(paramObj As AFTAPIParameters.APIParamObj) As Dictionary(Of Integer, ComboEnumItem)

            Dim ItemCol As New Dictionary(Of Integer, ComboEnumItem)

            For Each paramInfo As AFTAPIParameters.APIParamInfoExt In AFTAPIParameters.APIParamObjInfos(paramObj).ParameterInfos.Values
                If paramInfo.IsValidInAppContext AndAlso (paramInfo.BackingType Is GetType(Single) OrElse paramInfo.BackingType Is GetType(Integer)) Then
                    Dim Item As New ComboEnumItem With {.Enumeration = Nothing, .EnumerationInt = paramInfo.ParamId, .Text = paramInfo.Name}
                    ItemCol.Add(paramInfo.ParamId, Item)
                End If
            Next

            Return ItemCol

        End Function

    End Class

End Class
