' Builds the bill-of-materials tab on the model input form and the text lists that summarize pipes
' and fittings, alongside grid and reset helpers that walk the global pipe and junction arrays
' from index 1. Each Create...Data routine collects one display string per matching item, paired
' with a numeric key such as inside diameter. It sorts the pair by that key, copies the strings
' into the caller's array from index 1, and returns the count through a ByRef index.
' CreatePipeInfo instead writes grouped report lines and flags which additional-loss categories
' occur anywhere. Option Compare Text makes every string = and <> here case-insensitive, which
' governs the "None" checks, duplicate removal and loss type matching.
Option Compare Text

Partial Module ModelData_Mod

#Region "Bill of Materials Functions"
    ''' <summary>
    ''' Makes the tab's presence match MDPref.IncludeBillOfMaterials: 1 adds the tab if it is
    ''' missing, and 0 removes it if it is present. Any value other than 0 changes no tabs but still
    ''' reloads the list below.
    ''' </summary>
    Private Sub FillMDBillOfMaterials()

        Dim BillOfMaterialsTabExists As Boolean
        With FORMInput.TAB_MDGeneral
            ' Checking for an existing page first keeps the tab from being added a second time on
            ' repeated calls.
            If .TabPages.Contains(.TabPageFromKey("TAB_BillOfMaterials")) Then
                BillOfMaterialsTabExists = True
            Else
                BillOfMaterialsTabExists = False
            End If
        End With
        If MDPref.IncludeBillOfMaterials = 1 And Not BillOfMaterialsTabExists Then
            With FORMInput.TAB_MDGeneral
                Dim TAB1 As RENVEVIATabPage
                TAB1 = New RENVEVIATabPage
                With TAB1
                    .Name = "TAB_BillOfMaterials"
                    .Text = "Bill of Materials"
                    .Tag = CommonStrings.ToSTR(0)
                    .Padding = New System.Windows.Forms.Padding(8)
                    ' The form's existing list control is moved into the new page, and the Fill
                    ' dock below stretches it inside the 8-pixel padding.
                    .Controls.Add(FORMInput.LST_BillOfMaterials)
                    .BackColor = System.Drawing.SystemColors.Control
                End With
                With FORMInput.LST_BillOfMaterials
                    .Dock = DockStyle.Fill
                End With
                .TabPages.Add(TAB1)
            End With

        ElseIf MDPref.IncludeBillOfMaterials = 0 And BillOfMaterialsTabExists Then
            With FORMInput
                ' Hiding the list as well keeps it from staying visible after its page is gone.
                Call RemoveTabFromTabStrip(FORMInput.TAB_MDGeneral, "TAB_BillOfMaterials")
                .LST_BillOfMaterials.Visible = False
            End With
        End If

        ' Only a value of exactly 0 skips the reload, so the list is refreshed whenever the tab is
        ' wanted.
        If MDPref.IncludeBillOfMaterials = 0 Then Exit Sub
        With FORMInput
            LoadBillOfMaterials(.LST_BillOfMaterials, True, False)
            .LST_BillOfMaterials.Visible = True
        End With

    End Sub
#End Region

#Region "Grid Functions"
    ''' <summary>
    ''' Compares the text in column Col of rows 1 to Rows-1 against the tag; row 0 is never
    ''' examined. The loop does not stop at a match, so the last matching row wins: if tag 7 appears
    ''' in rows 3 and 9, the result is 9. When nothing matches, the result is -1.
    ''' </summary>
    Private Function GridRowForObjTag(ByRef Grid1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef ObjTag As Integer, Optional ByRef Col As Integer = 0) As Integer

        Dim SRow, I As Integer
        SRow = -1
        With Grid1
            Dim loopTo As Integer
            loopTo = .Rows - 1
            For I = 1 To loopTo
                If .TextMatrix(I, Col) = CommonStrings.ToSTR(ObjTag) Then
                    SRow = I
                End If
            Next I
        End With

        Return SRow

    End Function
    ''' <summary>
    ''' Columns 0 and 1 are never hidden. An empty column is shrunk to width 1 rather than removed,
    ''' so column indices stay the same for later code.
    ''' </summary>
    Public Sub HideEmptyColumns(ByRef Grid1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)

        Dim Col As Integer

        Dim loopTo As Integer
        loopTo = Grid1.Cols - 1
        For Col = 2 To loopTo
            If EmptyColumn(Grid1, Col) = True Then
                Grid1.ColWidth(Col) = 1
            End If
        Next Col

    End Sub
#End Region

#Region "Reset Functions"
    ''' <summary>
    ''' Junctions whose SecondElevationUsed is nonzero lose that flag, and their outlet elevation is
    ''' set equal to the inlet elevation.
    ''' </summary>
    Public Sub ResetAllElevationsToInletOnly()

        Dim J As Integer

        Dim loopTo As Integer
        loopTo = MaxJctIndex
        For J = 1 To loopTo
            If JctObj(J).SecondElevationUsed Then
                JctObj(J).SecondElevationUsed = 0
                JctObj(J).ElevationOut = JctObj(J).Elevation
            End If
        Next J

    End Sub
    ''' <summary>
    ''' Any nonzero SpecialCondition counts as closed. Its old value is written to debug output
    ''' before it is cleared to 0.
    ''' </summary>
    Public Sub ResetAllClosedPipesToOpen()

        Dim P As Integer

        Dim loopTo As Integer
        loopTo = MaxPipeIndex
        For P = 1 To loopTo
            If PipeObj(P).SpecialCondition Then
                Debug.Print("Pipe P" & PipeObj(P).Number.ToString & " (" & P.ToString & ") was closed (" & PipeObj(P).SpecialCondition.ToString & ")")
                PipeObj(P).SpecialCondition = 0
            End If
        Next P

    End Sub
#End Region
    
#Region "List Pipe Information Functions"
    ''' <summary>
    ''' Fills PipeStr from index 1 and leaves PipeInfoIndex at the last line written. Each group
    ''' writes a heading, a segment count, a total length, one line per segment and a blank line, so
    ''' a group of N pipes uses N+4 slots and PipeStr must be sized for that. Material groups come
    ''' first, followed by diameter-only groups for pipes whose Material is "None". AddLossCatUsed
    ''' must allow indices 0 to 7.
    ''' </summary>
    Private Sub CreatePipeInfo(ByRef PipeStr() As String, ByRef PipeInfoIndex As Integer, ByRef AddLossCatUsed() As Boolean)

        Dim I, J, IndxMat, IndxID, N As Integer
        Dim A As Object
        Dim TotalLength, UnitsRENVEVIA As Single
        Dim MaterialList(MaxPipeIndex) As String
        Dim LengthList(MaxPipeIndex) As Single
        Dim LengthTotalList(MaxPipeIndex) As String
        Dim TempIndex(MaxPipeIndex) As Integer
        Dim TempIndex_Any(MaxPipeIndex) As Integer
        Dim IDList(MaxPipeIndex) As Single
        Dim IDString(MaxPipeIndex) As String
        Dim Index1(MaxPipeIndex) As Integer
        Dim Index2(MaxPipeIndex) As Integer

        ' Errors are suppressed only when EXE_Mode is set; otherwise they propagate to the caller.
        If EXE_Mode Then On Error Resume Next
        For A = 1 To MaxPipeIndex
            TempIndex(A) = A
            LengthTotalList(A) = CommonStrings.ToSTR(PipeObj(A).LengthTotal) & " " & PipeObj(A).LengthUnits
        Next A
        Call CommonSort.SortStringArrayWithIntegerDescending(LengthTotalList, TempIndex, MaxPipeIndex)

        For J = 1 To MaxPipeIndex
            A = TempIndex(J)
            TempIndex_Any(A) = A
            LengthList(A) = PipeObj(A).LengthTotalFeet
        Next J
        For J = 1 To MaxPipeIndex
            TempIndex(J) = TempIndex_Any(J)
        Next J
        ' After this sort, LengthList(J) is the feet length of pipe TempIndex(J). The grouping
        ' loops depend on this pairing when they add LengthList(J) for pipe A = TempIndex(J).
        Call CommonSort.SortSingleArrayWithIntegerDescending(LengthList, TempIndex, MaxPipeIndex)

        ' Each pipe goes into exactly one list: MaterialList when it has a material, otherwise
        ' IDString. The other list gets the sentinel string in that slot.
        For A = 1 To MaxPipeIndex
            Index1(A) = A
            If PipeObj(A).Material <> "None" Then
                MaterialList(A) = PipeObj(A).Material & " " & PipeObj(A).Size & " " & PipeObj(A).MaterialType
                IDString(A) = "zzzzzzzzzzz"
            Else
                IDString(A) = CommonStrings.ToSTR(PipeObj(A).ID) & " " & PipeObj(A).IDUnits
                MaterialList(A) = "zzzzzzzzzzz"
            End If
        Next A
        ' MaterialList is sorted without an index array because only its distinct names are
        ' needed; pipes are matched to each name again later by rebuilding the key string.
        Call CommonSort.Sort_String_Array(MaterialList, MaxPipeIndex)
        Call CommonSort.SortStringArrayWithIntegerDescending(IDString, Index1, MaxPipeIndex)

        ' This walks downward over the sorted lists and blanks each entry equal to the one above
        ' it. For example, "PVC 4 A", "PVC 4 A", "Steel 6 B" keeps one PVC entry. The re-sort then
        ' brings the remaining sentinels together.
        For I = MaxPipeIndex To 2 Step -1
            If MaterialList(I) = MaterialList(I - 1) Then MaterialList(I) = "zzzzzzzzzzz"
            If IDString(I) = IDString(I - 1) Then IDString(I) = "zzzzzzzzzzz"
        Next I
        Call CommonSort.Sort_String_Array(MaterialList, MaxPipeIndex)
        Call CommonSort.SortStringArrayWithIntegerDescending(IDString, Index1, MaxPipeIndex)

        I = 1
        Do Until MaterialList(I) = "zzzzzzzzzzz"
            If I >= MaxPipeIndex Then
                I = MaxPipeIndex + 1
                Exit Do
            End If
            I = I + 1
        Loop
        IndxMat = I - 1
        ' Trims the array to the distinct count; this is skipped at zero so the array keeps its
        ' original bounds.
        If IndxMat >= 1 Then ReDim Preserve MaterialList(IndxMat)

        I = 1
        J = 0
        ' J advances with I, so Index2(I) takes the pipe behind the I-th distinct ID string.
        ' IDList stores that pipe's input diameter in inches, which is feet times 12.
        Do Until IDString(I) = "zzzzzzzzzzz"
            J = J + 1
            A = Index1(J)
            Index2(I) = A
            IDList(I) = PipeObj(A).IDFeet(diaChangeEnum.diaInput) * 12
            If I >= MaxPipeIndex Then
                I = MaxPipeIndex + 1
                Exit Do
            End If
            I = I + 1
        Loop
        IndxID = I - 1
        If IndxID >= 1 Then ReDim Preserve IDString(IndxID)
        If IndxID >= 1 Then ReDim Preserve IDList(IndxID)
        ' Re-sorting by the numeric diameter orders the groups by real size rather than by text.
        ' IDString was not permuted by this sort, so it is rebuilt from Index2 below.
        Call CommonSort.SortSingleArrayWithIntegerDescending(IDList, Index2, IndxID)

        For I = 1 To IndxID
            A = Index2(I)
            IDString(I) = CommonStrings.ToSTR(PipeObj(A).ID) & " " & PipeObj(A).IDUnits
        Next I

        PipeInfoIndex = 0
        If IndxMat > 0 Then
            ' TotalLength accumulates feet. This factor converts the sum to the first preferred
            ' unit: with factor f, a 250-foot total prints as 250*f.
            UnitsRENVEVIA = Convert_From_Feet(ParameterData.PreferredUnits(0))
            For I = 1 To IndxMat
                ' Clearing the list per group stops segment lines from an earlier group from
                ' carrying over.
                ReDim LengthTotalList(MaxPipeIndex)
                N = 0
                TotalLength = 0
                For J = 1 To MaxPipeIndex
                    A = TempIndex(J)
                    If MaterialList(I) = PipeObj(A).Material & " " & PipeObj(A).Size & " " & PipeObj(A).MaterialType Then
                        N = N + 1
                        LengthTotalList(N) = CommonStrings.ToSTR(PipeObj(A).LengthTotal) & " " & PipeObj(A).LengthUnits
                        TotalLength = TotalLength + LengthList(J)
                    End If
                Next J
                PipeInfoIndex = PipeInfoIndex + 1
                PipeStr(PipeInfoIndex) = MaterialList(I)
                PipeInfoIndex = PipeInfoIndex + 1
                PipeStr(PipeInfoIndex) = "Number of Pipe Segments= " & CommonStrings.ToSTR(N)
                PipeInfoIndex = PipeInfoIndex + 1
                PipeStr(PipeInfoIndex) = "Total Length of Pipe= " & CommonStrings.ToSTR(TotalLength * UnitsRENVEVIA) & " " & ParameterData.PreferredUnits(0)
                For J = 1 To N
                    PipeInfoIndex = PipeInfoIndex + 1
                    PipeStr(PipeInfoIndex) = LengthTotalList(J)
                Next
                PipeInfoIndex = PipeInfoIndex + 1
                PipeStr(PipeInfoIndex) = ""
            Next
        End If

        If IndxID > 0 Then
            UnitsRENVEVIA = Convert_From_Feet(ParameterData.PreferredUnits(0))
            For I = 1 To IndxID
                ReDim LengthTotalList(MaxPipeIndex)
                N = 0
                TotalLength = 0
                For J = 1 To MaxPipeIndex
                    A = TempIndex(J)
                    ' Pipes that have a material never match here, because their ID string only
                    ' ever entered IDString as the sentinel.
                    If IDString(I) = CommonStrings.ToSTR(PipeObj(A).ID) & " " & PipeObj(A).IDUnits Then
                        N = N + 1
                        LengthTotalList(N) = CommonStrings.ToSTR(PipeObj(A).LengthTotal) & " " & PipeObj(A).LengthUnits
                        TotalLength = TotalLength + LengthList(J)
                    End If
                Next J
                PipeInfoIndex = PipeInfoIndex + 1
                PipeStr(PipeInfoIndex) = "Diameter: " & IDString(I) & " (unspecified material)"
                PipeInfoIndex = PipeInfoIndex + 1
                PipeStr(PipeInfoIndex) = "Number of Pipe Segments= " & CommonStrings.ToSTR(N)
                PipeInfoIndex = PipeInfoIndex + 1
                PipeStr(PipeInfoIndex) = "Total Length of Pipe= " & CommonStrings.ToSTR(TotalLength * UnitsRENVEVIA) & " " & ParameterData.PreferredUnits(0)
                For J = 1 To N
                    PipeInfoIndex = PipeInfoIndex + 1
                    PipeStr(PipeInfoIndex) = LengthTotalList(J)
                Next
                PipeInfoIndex = PipeInfoIndex + 1
                PipeStr(PipeInfoIndex) = ""
            Next
        End If

        ' Reset each call; a category is then set True if any pipe's additional losses use it.
        For I = 0 To 7
            AddLossCatUsed(I) = False
        Next I
        For I = 1 To MaxPipeIndex
            If PipeObj(I).AddLossObj.NumAddLosses > 0 Then
                With PipeObj(I).AddLossObj
                    For J = 1 To .NumAddLosses
                        AddLossCatUsed(.LossCategory(J)) = True
                    Next J
                End With
            End If
        Next I

    End Sub
    ''' <summary>
    ''' Collects area-change junctions whose Transition equals AreaChangeType, plus category-0
    ''' additional losses on pipes. Type 2 takes LossID 1 or 3, and any other type takes 2 or 4.
    ''' Entries are keyed by input diameter in feet, and the local buffers hold at most 10000
    ''' entries.
    ''' </summary>
    Private Sub CreateAreaChangeData(ByRef InfoString() As String, ByRef InfoIndex As Integer, ByVal AreaChangeType As Integer)

        Dim K, N, I, J As Integer
        Dim List(10000) As Single
        Dim Temp_S(10000) As String

        If EXE_Mode Then On Error Resume Next
        J = 0
        For K = 1 To ComponentData.NumberOfComponentTypes(JuncObj.CJE_AreaChange) 'Area Changes
            With JctAreaChange(K)
                If .JAreaChange.Transition = AreaChangeType Then
                    J = J + 1
                    ' The sign of the stored pipe number is dropped before the tag is looked up.
                    I = PipeIndexFromTag(System.Math.Abs(.Pipenumber(1)))
                    List(J) = PipeObj(I).IDFeet(diaChangeEnum.diaInput)
                    If .CustomName = "None" Then
                        Temp_S(J) = CommonStrings.ToSTR(PipeObj(I).ID) & " " & PipeObj(I).IDUnits
                    Else
                        Temp_S(J) = CommonStrings.ToSTR(PipeObj(I).ID) & " " & PipeObj(I).IDUnits & " " & .CustomName
                    End If
                End If
            End With
        Next K
        For K = 1 To MaxPipeIndex
            If PipeObj(K).AddLossObj.NumAddLosses > 0 Then
                With PipeObj(K).AddLossObj
                    For N = 1 To .NumAddLosses
                        If .LossCategory(N) = 0 Then
                            If AreaChangeType = 2 Then
                                'SUDDEN ENLARGEMENT
                                If .LossID(N) = 1 Or .LossID(N) = 3 Then
                                    ' Each unit of Quantity adds its own line, so a quantity of 3
                                    ' lists the same diameter three times.
                                    For I = 1 To .Quantity(N)
                                        J = J + 1
                                        List(J) = PipeObj(K).IDFeet(diaChangeEnum.diaInput)
                                        Temp_S(J) = CommonStrings.ToSTR(PipeObj(K).ID) & " " & PipeObj(K).IDUnits
                                    Next I
                                End If
                            Else
                                'SUDDEN CONTRACTION
                                If .LossID(N) = 2 Or .LossID(N) = 4 Then
                                    For I = 1 To .Quantity(N)
                                        J = J + 1
                                        List(J) = PipeObj(K).IDFeet(diaChangeEnum.diaInput)
                                        Temp_S(J) = CommonStrings.ToSTR(PipeObj(K).ID) & " " & PipeObj(K).IDUnits
                                    Next I
                                End If
                            End If
                        End If
                    Next N
                End With
            End If
        Next K

        ' Only the first J entries are sorted, and the strings move with their diameters;
        ' InfoIndex then reports J.
        Call CommonSort.SortSingleArrayWithStringDescending(List, Temp_S, J)
        InfoIndex = J
        For N = 1 To InfoIndex
            InfoString(N) = Temp_S(N)
        Next N

    End Sub
    ''' <summary>
    ''' A negative ElbowType skips the junction elbows, and an empty LossTypeString skips the
    ''' category-1 additional losses. J still starts at 0 because Integer locals default to zero.
    ''' </summary>
    Private Sub CreateBendData(ByRef InfoString() As String, ByRef InfoIndex As Integer, ByVal ElbowType As Integer, ByVal LossTypeString As String)

        Dim K, N, I, J As Integer
        Dim List(10000) As Single
        Dim Temp_S(10000) As String

        If EXE_Mode Then On Error Resume Next
        If ElbowType >= 0 Then
            J = 0
            For K = 1 To ComponentData.NumberOfComponentTypes(JuncObj.CJE_Elbow)
                With JctElbow(K)
                    If .JElbow.ElbowType = ElbowType Then
                        J = J + 1
                        I = PipeIndexFromTag(System.Math.Abs(.Pipenumber(1)))
                        List(J) = PipeObj(I).IDFeet(diaChangeEnum.diaInput)
                        If .CustomName = "None" Then
                            Temp_S(J) = CommonStrings.ToSTR(PipeObj(I).ID) & " " & PipeObj(I).IDUnits
                        Else
                            Temp_S(J) = CommonStrings.ToSTR(PipeObj(I).ID) & " " & PipeObj(I).IDUnits & " " & .CustomName
                        End If
                    End If
                End With
            Next K
        End If

        If Not EmptyString(LossTypeString) Then
            For K = 1 To MaxPipeIndex
                If PipeObj(K).AddLossObj.NumAddLosses > 0 Then
                    With PipeObj(K).AddLossObj
                        For N = 1 To .NumAddLosses
                            If .LossCategory(N) = 1 Then
                                ' The loss matches when its manager entry's type string equals
                                ' LossTypeString, compared case-insensitively.
                                If AddLossMgr.AddLossItem(.LossIndex(N)).AddLossType = LossTypeString Then
                                    For I = 1 To .Quantity(N)
                                        J = J + 1
                                        List(J) = PipeObj(K).IDFeet(diaChangeEnum.diaInput)
                                        Temp_S(J) = CommonStrings.ToSTR(PipeObj(K).ID) & " " & PipeObj(K).IDUnits
                                    Next I
                                End If
                            End If
                        Next N
                    End With
                End If
            Next K
        End If

        Call CommonSort.SortSingleArrayWithStringDescending(List, Temp_S, J)
        InfoIndex = J
        For N = 1 To InfoIndex
            InfoString(N) = Temp_S(N)
        Next N

    End Sub
    ''' <summary>
    ''' Lists every branch junction as "N pipe branch", sorted by pipe count. Equal counts produce
    ''' repeated lines; for example, two 3-pipe branches give two identical lines.
    ''' </summary>
    Private Sub CreateBranchData(ByRef InfoString() As String, ByRef InfoIndex As Integer)

        Dim K, N, J As Integer
        Dim List(10000) As Integer
        Dim Temp_S(10000) As String

        If EXE_Mode Then On Error Resume Next
        J = 0
        For K = 1 To MaxJctIndex
            If JctObj(K).JctType = JunctionTypeEnum.BRANCH Then
                J = J + 1
                List(J) = JctObj(K).NumberOfPipes
                Temp_S(J) = CommonStrings.ToSTR(JctObj(K).NumberOfPipes) & " pipe branch"
            End If
        Next K

        Call CommonSort.SortIntegerArrayWithStringDescending(List, Temp_S, J)
        InfoIndex = J
        For N = 1 To InfoIndex
            InfoString(N) = Temp_S(N)
        Next N

    End Sub
    ''' <summary>
    ''' Works like CreateBendData, except that junction valves are read only when ValveType is above
    ''' 0, so 0 and negative values skip them. Additional losses are taken from category 3.
    ''' </summary>
    Private Sub CreateCheckValveData(ByRef InfoString() As String, ByRef InfoIndex As Integer, ByVal ValveType As Integer, ByVal LossTypeString As String)

        Dim K, N, I, J As Integer
        Dim List(10000) As Single
        Dim Temp_S(10000) As String

        If EXE_Mode Then On Error Resume Next
        J = 0
        If ValveType > 0 Then
            For K = 1 To ComponentData.NumberOfComponentTypes(JuncObj.CJE_CheckValve)
                With JctCheckValve(K)
                    If .JCheckValve.ValveType = ValveType Then
                        J = J + 1
                        I = PipeIndexFromTag(System.Math.Abs(.Pipenumber(1)))
                        List(J) = PipeObj(I).IDFeet(diaChangeEnum.diaInput)
                        If .CustomName = "None" Then
                            Temp_S(J) = CommonStrings.ToSTR(PipeObj(I).ID) & " " & PipeObj(I).IDUnits
                        Else
                            Temp_S(J) = CommonStrings.ToSTR(PipeObj(I).ID) & " " & PipeObj(I).IDUnits & " " & .CustomName
                        End If
                    End If
                End With
            Next K
        End If

        If Not EmptyString(LossTypeString) Then
            For K = 1 To MaxPipeIndex
                If PipeObj(K).AddLossObj.NumAddLosses > 0 Then
                    With PipeObj(K).AddLossObj
                        For N = 1 To .NumAddLosses
                            If .LossCategory(N) = 3 Then
                                If AddLossMgr.AddLossItem(.LossIndex(N)).AddLossType = LossTypeString Then
                                    For I = 1 To .Quantity(N)
                                        J = J + 1
                                        List(J) = PipeObj(K).IDFeet(diaChangeEnum.diaInput)
                                        Temp_S(J) = CommonStrings.ToSTR(PipeObj(K).ID) & " " & PipeObj(K).IDUnits
                                    Next I
                                End If
                            End If
                        Next N
                    End With
                End If
            Next K
        End If

        Call CommonSort.SortSingleArrayWithStringDescending(List, Temp_S, J)
        InfoIndex = J
        For N = 1 To InfoIndex
            InfoString(N) = Temp_S(N)
        Next N

    End Sub
    ''' <summary>
    ''' Reads only control-valve junctions whose ValveType matches exactly; unlike the other
    ''' builders, it has no additional-loss pass.
    ''' </summary>
    Private Sub CreateControlValveData(ByRef InfoString() As String, ByRef InfoIndex As Integer, ByVal ValveType As Integer)

        Dim K, I, J As Integer
        Dim List(10000) As Single
        Dim Temp_S(10000) As String

        If EXE_Mode Then On Error Resume Next
        J = 0
        For K = 1 To ComponentData.NumberOfComponentTypes(JuncObj.CJE_ControlValve)
            With JctControlValve(K)
                If .JControlValve.ValveType = ValveType Then
                    J = J + 1
                    I = PipeIndexFromTag(System.Math.Abs(.Pipenumber(1)))
                    List(J) = PipeObj(I).IDFeet(diaChangeEnum.diaInput)
                    If .CustomName = "None" Then
                        Temp_S(J) = CommonStrings.ToSTR(PipeObj(I).ID) & " " & PipeObj(I).IDUnits
                    Else
                        Temp_S(J) = CommonStrings.ToSTR(PipeObj(I).ID) & " " & PipeObj(I).IDUnits & " " & .CustomName
                    End If
                End If
            End With
        Next K

        Call CommonSort.SortSingleArrayWithStringDescending(List, Temp_S, J)
        InfoIndex = J
        For K = 1 To InfoIndex
            InfoString(K) = Temp_S(K)
        Next K

    End Sub
#End Region

End Module
