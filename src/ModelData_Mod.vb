' Fills the Model Data view of the input form. Pipe loss detail goes into one list, junction curve
' fits with their raw data points go into a "Curve Data" tab, and pipe design alerts go into a
' "Design Alerts" tab. Each tab is added or removed according to MDPref flags, and the shared list
' control is moved into the tab when it is added. Pipes and junctions are walked in the order held
' by the sorted lists below, whose values are indices into PipeObj and JctObj. Option Compare Text
' makes string comparisons in this module case-insensitive.
Option Compare Text

Partial Module ModelData_Mod

    ''' <summary>
    ''' The values are PipeObj indices in display order. FillMDPipeDetail reads Values(0) through
    ''' Values(MaxPipeIndex - 1), so the list must hold at least MaxPipeIndex entries before it
    ''' runs.
    ''' </summary>
    Private PipeSortedListForInput As SortedList(Of Integer, Integer)
    ''' <summary>
    ''' The values are JctObj indices in display order. FillOrHideJctRawData reads the first
    ''' MaxJctIndex values, so the list needs at least that many entries.
    ''' </summary>
    Private JctSortedListForInput As SortedList(Of Integer, Integer)
    Private JctSortedListByType() As SortedList(Of Integer, Integer)

    Private NumUniqueAddLoses As Integer

    'This array matches the loss type to the left-most loss column used on the Input From
    Private AddLossCats() As FittingLossItem.addlossCatEnum
    Private AddLossTypes() As String

    Friend GridFocus As Integer
    Private Const NumCommonParams As Integer = 8

    ''' <summary>
    ''' Returns True as soon as one of the pipe's additional losses has no matching loss column,
    ''' judged by its category and type text. A pipe with zero additional losses returns False.
    ''' PipeIndex is only read here, despite being passed ByRef.
    ''' </summary>
    Private Function DidAddLossesChange(ByRef PipeIndex As Integer) As Boolean
        Dim DidNewLossTypeAdded As Boolean = False
        Dim ColNumber As Integer
        Dim LossCat As FittingLossItem.addlossCatEnum
        Dim CatText As String
        Dim LossCounter As Integer
        With PipeObj(PipeIndex).AddLossObj
            For LossCounter = 1 To .NumAddLosses
                LossCat = .LossCategory(LossCounter)
                ' VB's Or evaluates both sides. A LossIndex of 0 means there is no library item to
                ' look up, so those losses take the special-category text keyed by LossID, as
                ' special losses do. This keeps AddLossItem from being indexed with 0.
                If LossCat = FittingLossItem.addlossCatEnum.addlossCatSpecial Or .LossIndex(LossCounter) = 0 Then
                    CatText = AddLossMgr.GetAddLossCatText(FittingLossItem.addlossCatEnum.addlossCatSpecial, .LossID(LossCounter))
                Else
                    ' For library losses the column is keyed by the library item's type text.
                    CatText = AddLossMgr.AddLossItem(.LossIndex(LossCounter)).AddLossType
                End If
                ' A column number of 0 is taken to mean that no existing column matches this
                ' category and text pair.
                ColNumber = GetAddLossColumn(LossCat, CatText)
                If ColNumber = 0 Then
                    DidNewLossTypeAdded = True
                    ' One unmatched loss is enough to report a change, so the remaining losses are
                    ' not checked.
                    Exit For
                End If
            Next LossCounter
        End With
        Return DidNewLossTypeAdded
    End Function

    ''' <summary>
    ''' Rebuilds the pipe detail list. Each pipe flagged for Model Data, taken in sorted order,
    ''' contributes the lines produced by MakePipeLossPrintString followed by a blank separator
    ''' line. The list is hidden while it is refilled.
    ''' </summary>
    Private Sub FillMDPipeDetail()
        ' In EXE mode any runtime error skips to the next statement, so a bad pipe leaves a
        ' partial listing instead of stopping the fill. In other modes the error is raised.
        If EXE_Mode = True Then On Error Resume Next
        Dim Index As Integer
        Dim PipeRow As Integer
        Dim ListIndex As Integer
        Dim LossCounter As Integer

        With FORMInput.LST_PipeDetail
            .Visible = False
            .Items.Clear()
            ' MakePipeLossPrintString fills this array and sets PipeRow. Only entries 1 to PipeRow
            ' are listed, so entry 0 is never shown.
            Dim StrArray(1) As String
            PipeRow = 1
            For ListIndex = 1 To MaxPipeIndex
                ' The loop counts from 1, but SortedList.Values is zero-based, hence the minus
                ' one.
                Index = PipeSortedListForInput.Values(ListIndex - 1)
                If PipeObj(Index).ShowInModelData <> 0 Then
                    Call MakePipeLossPrintString(Index, StrArray, PipeRow)
                    ' PipeRow is read after the call, so it is the line count that
                    ' MakePipeLossPrintString reports for this pipe.
                    For LossCounter = 1 To PipeRow
                        .Items.Add(StrArray(LossCounter))
                    Next
                    .Items.Add(" ")
                End If
            Next
            .Visible = True
        End With
    End Sub

    ''' <summary>
    ''' Shows, creates or removes the junction "Curve Data" tab according to MDPref.ShowJctRawData,
    ''' then lists each shown junction's curve fit equations and raw data set. Pipe-style junctions
    ''' get at most one block. A pump (type 17) gets one block for each configuration, in order,
    ''' until it reaches a configuration with no raw data set. If the preference is off and the tab
    ''' was never added, the list is still filled but is not made visible.
    ''' </summary>
    Friend Sub FillOrHideJctRawData()
        Dim Index As Integer
        Dim JctRow As Integer
        Dim JunctionCounter As Integer
        Dim HeadOrFlow As String    'Q or mdot
        Dim DeltaPrHd As String     'dH or dP
        Dim JctAndPump As Boolean
        Dim RawDataFound As Boolean
        Dim RawDataFileNum As Integer
        Dim UnitsPrHd, UnitsFlow, NPSHR_or_NPSPR, EffUnits, PowerUnits As String
        Dim NPUnits As String
        Dim JctConfig As Integer
        Dim pumpmsg As String
        Dim jc As JunctionCommon
        If EXE_Mode = True Then On Error Resume Next
        FORMInput.LST_JctRawData.Visible = False
        FORMInput.LST_JctRawData.Items.Clear()
        ' The tab is looked up by its key. Its presence decides whether it needs adding or
        ' removing below.
        If FORMInput.TAB_MDJunctions.TabPages.Contains(FORMInput.TAB_MDJunctions.TabPageFromKey("Curve_Data")) = True Then
            JctAndPump = True
        Else
            JctAndPump = False
        End If
        If MDPref.ShowJctRawData > 0 And JctAndPump = False Then
            Dim tb As RENVEVIATabPage
            tb = New RENVEVIATabPage
            With tb
                .Name = "Curve_Data"
                .Text = "Curve Data"
                ' The tag value -2 marks this page, while the design alerts page uses -1.
                .Tag = ToSTR(-2)
                .Padding = New Padding(8)
                ' Adding the list to the new page reparents it, because a WinForms control has
                ' only one parent.
                .Controls.Add(FORMInput.LST_JctRawData)
                .BackColor = SystemColors.Control
                FORMInput.LST_JctRawData.Visible = True
                FORMInput.LST_JctRawData.Dock = DockStyle.Fill
            End With
            FORMInput.TAB_MDJunctions.TabPages.Add(tb)
        ElseIf (MDPref.ShowJctRawData = 0 Or MaxJctIndex = 0) And JctAndPump = True Then
            RemoveTabFromTabStrip(FORMInput.TAB_MDJunctions, "Curve_Data")
            FORMInput.LST_JctRawData.Visible = False
            Exit Sub
        End If

        For JunctionCounter = 1 To MaxJctIndex
            ' This is a zero-based index into the sorted values, as in FillMDPipeDetail.
            Index = JctSortedListForInput.Values(JunctionCounter - 1)
            ' JctRow counts passes of the loop below for this junction. For pumps it doubles as
            ' the configuration number.
            JctRow = 0
            jc = JctObj(Index)
            If jc.ShowInModelData <> 0 Then

                ' Each pass lists one block. The loop ends on the first pass that finds no raw
                ' data set.
                Do     'Dummy DO
                    ' These are reset every pass so that data found on the previous pass cannot
                    ' keep the loop running.
                    RawDataFound = False
                    RawDataFileNum = 0

                    Select Case jc.JctType
                        ' For these pipe-style junction types only pass 1 can find data. On pass 2
                        ' JctRow is 2, RawDataFound stays False, and the loop exits after one
                        ' block.
                        Case 8, 10, 12, 13, 14, 15, 16, 20, 21
                            JctRow += 1
                            If JctRow = 1 Then
                                If (jc.SpecificJunctionType.LossType = lossModelEnum.lossModelKVariable) _
                                  Or (jc.SpecificJunctionType.LossType = lossModelEnum.lossModelPolynomial) Then
                                    If EmptyString(jc.RawDataFileName) = False Then
                                        ' A data set index of 0 or less is treated as not found,
                                        ' and no block is listed.
                                        RawDataFileNum = RawDataManager.GetDataSetIndex(jc.RawDataFileName)
                                        If RawDataFileNum > 0 Then
                                            RawDataFound = True
                                            JctConfig = 1
                                        End If
                                    End If
                                End If
                            End If
                        ' For example, a pump with NumConfigs = 2 and a data set for each
                        ' configuration lists configurations 1 and 2. On pass 3 the NumConfigs
                        ' check fails and the loop exits. If configuration 1 had no data set,
                        ' nothing would be listed for that pump.
                        Case 17
                            JctRow += 1
                            If jc.JPump.NumConfigs >= JctRow Then
                                If jc.JPump.PumpConfig(JctRow) Is Nothing = False Then
                                    If EmptyString(jc.JPump.PumpConfig(JctRow).RawDataFileName) = False Then
                                        RawDataFileNum = RawDataManager.GetDataSetIndex(jc.JPump.PumpConfig(JctRow).RawDataFileName)
                                        If RawDataFileNum > 0 Then
                                            RawDataFound = True
                                            JctConfig = 2
                                        End If
                                    End If
                                End If
                            End If
                    End Select
                    '---------------------------------------------
                    If RawDataFound And RawDataFileNum > 0 Then
                        ' JctConfig is set only when data is found, so on every pass that reaches
                        ' here it matches the junction kind found on that pass.
                        Select Case JctConfig
                            Case 1
                                'pipe junction
                                If jc.SpecificJunctionType.FlowType = FlowTypeEnum.TYPE_VOLFLOW Then
                                    HeadOrFlow = "Q"
                                Else
                                    HeadOrFlow = "mdot"
                                End If
                                UnitsFlow = jc.SpecificJunctionType.FlowUnits
                                If jc.SpecificJunctionType.PressureType = PressureTypeEnum.TYPE_HGL Then
                                    DeltaPrHd = "dH"
                                Else
                                    DeltaPrHd = "dP"
                                End If
                                UnitsPrHd = jc.SpecificJunctionType.PressureUnits

                                ' This header names the junction type and the junction, and is
                                ' printed once because this branch runs only on pass 1.
                                pumpmsg = ComponentData.JunctionTypeText(jc.JctType) & " -- " & jc.NumberAndName(True, 1, True) & " -- Loss Data --"
                                FORMInput.LST_JctRawData.Items.Add(pumpmsg)

                                ' For a variable-K loss the tabulated quantity is the
                                ' dimensionless K, so the label changes and the pressure units are
                                ' dropped. The units line below then shows only the flow units.
                                If jc.SpecificJunctionType.LossType = lossModelEnum.lossModelKVariable Then
                                    DeltaPrHd = "K"
                                    UnitsPrHd = ""
                                End If

                                pumpmsg = "Curve Fit: " & DeltaPrHd & " = "

                                ' Terms with a zero coefficient are skipped. Index 0 is written
                                ' bare, index 1 is written times the flow symbol, and higher
                                ' indices add a power. For example, constants (5, 0, 2) with Q and
                                ' dP give "Curve Fit: dP = 5 + 2 * Q^2".
                                If jc.SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypePolynomial Then
                                    ''Polynomial fit-----------------------------
                                    For ConstLoopPointer As Integer = 0 To (jc.SpecificJunctionType.NumCurveFitConsts - 1)
                                        If jc.SpecificJunctionType.CurveFitConstant(ConstLoopPointer) <> 0 Then
                                            If ConstLoopPointer = 0 Then
                                                pumpmsg &= ToSTR(jc.SpecificJunctionType.CurveFitConstant(ConstLoopPointer))
                                            ElseIf ConstLoopPointer = 1 Then
                                                pumpmsg &= " + " & ToSTR(jc.SpecificJunctionType.CurveFitConstant(ConstLoopPointer)) _
                                                        & " * " & HeadOrFlow
                                            Else
                                                pumpmsg &= " + " & ToSTR(jc.SpecificJunctionType.CurveFitConstant(ConstLoopPointer)) _
                                                        & " * " & HeadOrFlow & "^" & ToSTR(ConstLoopPointer)
                                            End If
                                        End If
                                    Next ConstLoopPointer
                                    '---------------------------------------
                                ElseIf jc.SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypeXYInterpolation Then
                                    ''Interpolation fit----------------------------

                                    pumpmsg &= "X-Y Interpolated Data"
                                End If

                                FORMInput.LST_JctRawData.Items.Add(pumpmsg)
                                FORMInput.LST_JctRawData.Items.Add("")
                                ' The column titles and the units line that follows label the
                                ' tab-separated data rows added below.
                                pumpmsg = vbTab & HeadOrFlow & vbTab & DeltaPrHd

                                FORMInput.LST_JctRawData.Items.Add(pumpmsg)
                                If String.IsNullOrEmpty(UnitsPrHd) = True Then
                                    pumpmsg = vbTab & "(" & UnitsFlow & ")" & vbTab
                                Else
                                    pumpmsg = vbTab & "(" & UnitsFlow & ")" & vbTab & "(" & UnitsPrHd & ")"
                                End If

                                FORMInput.LST_JctRawData.Items.Add(pumpmsg)
                                With RawDataManager(RawDataFileNum)
                                    ' The raw data set is fetched as tab-separated text and handed
                                    ' to AddStringArrayToListBox_NotAFT to be appended to the
                                    ' list. This branch passes 1 as the first argument, while the
                                    ' pump branch passes 0.
                                    pumpmsg = .DataList(1, False, sepTypeEnum.sepTypeTab, True, False, True)
                                    AddStringArrayToListBox_NotAFT(FORMInput.LST_JctRawData, pumpmsg, True, False)
                                End With
                                FORMInput.LST_JctRawData.Items.Add("")
                            Case 2
                                'Pump Junction
                                If jc.JPump.FlowType = 0 Then
                                    HeadOrFlow = "Q"    'ft3/s  m3/s
                                Else
                                    HeadOrFlow = "mdot" 'lbm/s  kg/s
                                End If
                                UnitsFlow = jc.JPump.FlowUnits
                                If jc.JPump.PressureType = 0 Then
                                    DeltaPrHd = "dH"    'ft  m
                                    NPSHR_or_NPSPR = "NPSHR"   'net positive suction head required
                                Else
                                    DeltaPrHd = "dP"    'psid  kPa
                                    NPSHR_or_NPSPR = "NPSPR"   'net positive suction pressure required
                                End If
                                UnitsPrHd = jc.JPump.PressureUnits
                                NPUnits = UnitsPrHd
                                If jc.JPump.PowerType = 0 Then EffUnits = "Eff" Else EffUnits = "Power"
                                PowerUnits = jc.JPump.PowerUnits
                                ' The pump header is printed only with the first configuration, so
                                ' several configurations share one heading.
                                If JctRow = 1 Then
                                    pumpmsg = ComponentData.JunctionTypeText(jc.JctType) & " -- " & jc.NumberAndName(True, 1, True) & " -- Pump Curve Data --"
                                    FORMInput.LST_JctRawData.Items.Add(pumpmsg)
                                End If
                                ' The configuration's name, speed and impeller size are shown only
                                ' when the pump has more than one configuration.
                                If jc.JPump.NumConfigs > 1 Then
                                    pumpmsg = "Pump Configuration: " & jc.JPump.PumpConfig(JctRow).ConfigName & ", RPM = " _
                                        & jc.JPump.PumpConfig(JctRow).RPM & ", Impeller = " & jc.JPump.PumpConfig(JctRow).ImpellerDia _
                                        & " " & jc.JPump.PumpConfig(JctRow).ImpellerDiaUnits
                                    FORMInput.LST_JctRawData.Items.Add(pumpmsg)
                                End If

                                'Curve fit eq here.
                                With jc.JPump.PumpConfig(JctRow)
                                    ' The rise equation is built with the same skip-zero term
                                    ' rules as the loss curve above.
                                    pumpmsg = "  " & DeltaPrHd & " = "
                                    If .CurveFitType = curvefittypeEnums.curvefittypePolynomial Then
                                        ''Polynomial fit-----------------------------
                                        For ConstLoopPointer As Integer = 0 To (.NumCurveFitConsts - 1)
                                            If .CurveFitConstant(ConstLoopPointer) <> 0.0 Then
                                                If ConstLoopPointer = 0 Then
                                                    pumpmsg &= ToSTR(.CurveFitConstant(ConstLoopPointer))
                                                ElseIf ConstLoopPointer = 1 Then
                                                    pumpmsg &= " + " & ToSTR(.CurveFitConstant(ConstLoopPointer)) _
                                                            & " * " & HeadOrFlow
                                                Else
                                                    pumpmsg &= " + " & ToSTR(.CurveFitConstant(ConstLoopPointer)) _
                                                            & " * " & HeadOrFlow & "^" & ToSTR(ConstLoopPointer)
                                                End If
                                            End If
                                        Next ConstLoopPointer
                                        '---------------------------------------
                                    ElseIf .CurveFitType = curvefittypeEnums.curvefittypeXYInterpolation Then
                                        ''Interpolation fit----------------------------

                                        pumpmsg &= "X-Y Interpolated Data"
                                    End If
                                    FORMInput.LST_JctRawData.Items.Add(pumpmsg)

                                    'NPSH Curve fit eq here.
                                    If .NumNPSHCurveFitConsts > 0 Then
                                        pumpmsg = "  " & NPSHR_or_NPSPR & " = "
                                        If .NPSHCurveFitType = curvefittypeEnums.curvefittypePolynomial Then
                                            ''Polynomial fit-----------------------------
                                            For ConstLoopPointer As Integer = 0 To (.NumNPSHCurveFitConsts - 1)
                                                If .NPSHCurveFitConstant(ConstLoopPointer) <> 0.0 Then
                                                    If ConstLoopPointer = 0 Then
                                                        pumpmsg &= ToSTR(.NPSHCurveFitConstant(ConstLoopPointer))
                                                    ElseIf ConstLoopPointer = 1 Then
                                                        pumpmsg &= " + " & ToSTR(.NPSHCurveFitConstant(ConstLoopPointer)) _
                                                                & " * " & HeadOrFlow
                                                    Else
                                                        pumpmsg &= " + " & ToSTR(.NPSHCurveFitConstant(ConstLoopPointer)) _
                                                                & " * " & HeadOrFlow & "^" & ToSTR(ConstLoopPointer)
                                                    End If
                                                End If
                                            Next ConstLoopPointer
                                            '---------------------------------------
                                        ElseIf .NPSHCurveFitType = curvefittypeEnums.curvefittypeXYInterpolation Then
                                            ''Interpolation fit----------------------------

                                            pumpmsg &= "X-Y Interpolated Data"
                                        End If
                                        FORMInput.LST_JctRawData.Items.Add(pumpmsg)
                                    End If

                                    'Efficiency Curvefit eq here
                                    If .NumEffCurveFitConsts > 0 Then
                                        pumpmsg = "  " & EffUnits & " = "
                                        If .EffCurveFitType = curvefittypeEnums.curvefittypePolynomial Then
                                            ''Polynomial fit-----------------------------
                                            For ConstLoopPointer As Integer = 0 To (.NumEffCurveFitConsts - 1)
                                                If .EffCurveFitConstant(ConstLoopPointer) <> 0.0 Then
                                                    If ConstLoopPointer = 0 Then
                                                        pumpmsg &= ToSTR(.EffCurveFitConstant(ConstLoopPointer))
                                                    ElseIf ConstLoopPointer = 1 Then
                                                        pumpmsg &= " + " & ToSTR(.EffCurveFitConstant(ConstLoopPointer)) _
                                                                & " * " & HeadOrFlow
                                                    Else
                                                        pumpmsg &= " + " & ToSTR(.EffCurveFitConstant(ConstLoopPointer)) _
                                                                & " * " & HeadOrFlow & "^" & ToSTR(ConstLoopPointer)
                                                    End If
                                                End If
                                            Next ConstLoopPointer
                                            '---------------------------------------
                                        ElseIf .EffCurveFitType = curvefittypeEnums.curvefittypeXYInterpolation Then
                                            ''Interpolation fit----------------------------

                                            pumpmsg &= "X-Y Interpolated Data"
                                        End If
                                        FORMInput.LST_JctRawData.Items.Add(pumpmsg)
                                    End If
                                End With

                                FORMInput.LST_JctRawData.Items.Add("")
                                ' The pump data has four columns: flow, rise, NPSH and efficiency
                                ' or power. The NPSH units reuse the pressure or head units.
                                pumpmsg = vbTab & HeadOrFlow & vbTab & DeltaPrHd & vbTab & NPSHR_or_NPSPR & vbTab & EffUnits
                                FORMInput.LST_JctRawData.Items.Add(pumpmsg)

                                pumpmsg = vbTab & "(" & UnitsFlow & ")" & vbTab & "(" & UnitsPrHd & ")" _
                                    & vbTab & "(" & NPUnits & ")" & vbTab & "(" & PowerUnits & ")"
                                FORMInput.LST_JctRawData.Items.Add(pumpmsg)
                                With RawDataManager(RawDataFileNum)
                                    pumpmsg = .DataList(0, False, sepTypeEnum.sepTypeTab, True, False, True)
                                    AddStringArrayToListBox_NotAFT(FORMInput.LST_JctRawData, pumpmsg, True, False)
                                End With
                                FORMInput.LST_JctRawData.Items.Add("")
                        End Select
                    Else
                        Exit Do
                    End If
                Loop
            End If  'jc.ShowInModeldata
            ' Clearing the local reference leaves the junction in JctObj untouched.
            jc = Nothing
        Next JunctionCounter
        ' When no junction produced a block, a placeholder line keeps the tab from appearing
        ' blank.
        If FORMInput.LST_JctRawData.Items.Count = 0 Then
            FORMInput.LST_JctRawData.Items.Add("No curve data")
        End If
        If MDPref.ShowJctRawData > 0 Then
            FORMInput.LST_JctRawData.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Adds the "Design Alerts" tab to the pipe tab strip when ShowDesignAlerts is 1 and the tab is
    ''' missing, and removes it when the value is 0 and the tab is present. Any other value changes
    ''' neither. The alert list is filled only when the value is 1.
    ''' </summary>
    Private Sub FillorHidePipeDesignAlerts()
        Dim AlertsTagExists As Boolean
        Dim TabIndexReturn As Integer = GetTabIndex(FORMInput.TAB_MDPipes, -9999, "Pipe_Design_Alerts")
        ' A tab index above 0 is taken to mean that the tab already exists.
        If TabIndexReturn > 0 Then
            AlertsTagExists = True
        Else
            AlertsTagExists = False
        End If

        If MDPref.ShowDesignAlerts = 1 And AlertsTagExists = False Then
            With FORMInput.TAB_MDPipes
                Dim tb As RENVEVIATabPage
                tb = New RENVEVIATabPage
                With tb
                    .Name = "Pipe_Design_Alerts"
                    .Text = "Design Alerts"
                    .Tag = ToSTR(-1)
                    .Padding = New Padding(8)
                    ' The shared alerts list moves into the new page and fills it through docking.
                    .Controls.Add(FORMInput.LST_PipeDesignAlerts)
                    .BackColor = SystemColors.Control
                End With
                FORMInput.LST_PipeDesignAlerts.Dock = DockStyle.Fill
                FORMInput.LST_PipeDesignAlerts.Visible = True
                .TabPages.Add(tb)
            End With
        ElseIf MDPref.ShowDesignAlerts = 0 And AlertsTagExists = True Then
            RemoveTabFromTabStrip(FORMInput.TAB_MDPipes, "Pipe_Design_Alerts")
        End If

        If MDPref.ShowDesignAlerts = 1 Then
            ' The list is refilled on every call while alerts are enabled, including when the tab
            ' already existed.
            DesignAlertMgr.FillDesignAlertMDList(FORMInput.LST_PipeDesignAlerts, objtypesEnum.objtypePipe, -1, True)
        End If
    End Sub

End Module
