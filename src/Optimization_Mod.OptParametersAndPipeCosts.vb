' Handles the optimization cost and parameter tasks of the model: it prints per-object cost
' amounts for debugging, reads and writes control valve lists, writes the pipe size range,
' constraint set and pump list sections, picks the default units for cost outputs, attaches cost
' database items to each unique pipe set, and converts between cost type values and their display
' names. ReadCVListsFromFile and SaveCVOptParameters share one text layout: a header "CV List n=
' name,count" followed by count member lines, each starting with the list number n. The reader
' grows the shared CVLists array and NumberOfProjectCVLists, and the saver writes them back out.
' GetObjectiveCostTypeFromName works only as the inverse of GetObjectiveCostTypeName, and
' RecurringCostItem depends on the "(R)"/"(NR)" suffixes that the name function adds.
Option Strict Off
Option Explicit On

Imports System.IO
Partial Module Optimization_Mod


    ''' <summary>
    ''' Holds the CostDebugOpened flag, so the first dbgPrintAllCosts call that writes to a file
    ''' truncates CostDebug.csv and later calls append to it.
    ''' </summary>
    Friend OptDebugControl As OptDebugControlInfo

    ''' <summary>
    ''' Recomputes every objective cost, then prints the total and one comma-separated row per pipe
    ''' and per junction whose optimization level is 3 or more. Each row is index, P or J plus the
    ''' object number, CostTypeAmount(0), then amounts 1..M. Rows go to the Debug window unless
    ''' ToFile is set.
    ''' </summary>
    Friend Sub dbgPrintAllCosts(Optional ByRef ToFile As Boolean = False)
        ' With optimization turned off, nothing is computed or printed.
        If OptimizationData.OptimizeLevel = OptimizeLevelEnum.optoptZero Then Exit Sub
        Dim StringOut As String
        Dim J As Integer
        Dim I As Integer
        Dim fnum As Integer
        Dim M As Integer
        Dim NumTypes As Integer
        Dim optObjCostTypeArray() As optobjCostTypeEnum
        Dim TotalObjective As Double
        Dim K As Integer
        If ToFile Then
            fnum = FreeFile()
            ' The file handle from FreeFile is closed at the end of this sub, so each call opens
            ' the file again and keeps adding to the same CSV.
            If OptDebugControl.CostDebugOpened = False Then
                FileOpen(fnum, BuildFilePath("CostDebug.csv", 7, 0), OpenMode.Output)
                OptDebugControl.CostDebugOpened = True
            Else
                FileOpen(fnum, BuildFilePath("CostDebug.csv", 7, 0), OpenMode.Append)
            End If
        End If
        NumTypes = OptimizationData.NumObjectiveCostTypes
        ' The array is sized NumTypes + 1 and filled from index 1, so its indexes line up with
        ' ObjectiveCostType; element 0 is left unused.
        ReDim optObjCostTypeArray(NumTypes)
        For I = 1 To NumTypes
            optObjCostTypeArray(I) = OptimizationData.ObjectiveCostType(I)
        Next
        ' This runs before any row is printed, so the amounts in the rows and TotalObjective
        ' (which is never assigned elsewhere in this sub) are printed straight after this
        ' recalculation.
        CalcAllCosts(NumTypes, optObjCostTypeArray, TotalObjective, False, True, False)
        If ToFile Then
            PrintLine(fnum, "Total Objective = ," & ToSTR(TotalObjective))
        Else
            Debug.Print("Total Objective = " & ToSTR(TotalObjective))
        End If

        For J = 1 To MaxPipeIndex
            With PipeObj(J)
                ' Only pipes with OptimizeFlag 3 or higher are listed; lower levels are skipped
                ' silently.
                If .OptimizeFlag >= 3 Then
                    StringOut = ToSTR(J)
                    StringOut = StringOut & ",P" & ToSTR(.Number)
                    StringOut = StringOut & "," & ToSTR(.CostTypeAmount(0))
                    ' The number of extra columns comes from the pipe object type. For example,
                    ' with M = 2, pipe index 5 numbered 12 prints "5,P12,a0,a1,a2".
                    M = .NumCostTypeAmounts(objtypesEnum.objtypePipe)
                    For K = 1 To M
                        StringOut = StringOut & "," & ToSTR(.CostTypeAmount(K))
                    Next K
                    If ToFile Then
                        PrintLine(fnum, StringOut)
                    Else
                        Debug.Print(StringOut)
                    End If
                End If
            End With
        Next J

        For I = 1 To MaxJctIndex
            With JctObj(I)
                ' The junction level is an enum converted to Integer so that it can be compared
                ' with the same threshold of 3 used for pipes.
                If CInt(.JctOptimizationLevel) >= 3 Then
                    StringOut = ToSTR(I)
                    StringOut = StringOut & ",J" & ToSTR(.Number)
                    StringOut = StringOut & "," & ToSTR(.CostTypeAmount(0))
                    M = .NumCostTypeAmounts
                    For K = 1 To M
                        StringOut = StringOut & "," & ToSTR(.CostTypeAmount(K))
                    Next K
                    If ToFile Then
                        PrintLine(fnum, StringOut)
                    Else
                        Debug.Print(StringOut)
                    End If
                End If
            End With
        Next I
        If ToFile Then
            FileClose(fnum)
        End If

    End Sub

    '*****************************
    Friend Sub ReadCVListsFromFile(ByRef FileNum As Integer)
        ' Reads the control valve list section written by SaveCVOptParameters and appends each new
        ' list to CVLists. It skips lists whose name already exists, and stops at the first line
        ' that is not a list header.
        Dim j As Integer, I As Integer, K As Integer
        Dim TempName As String
        Dim CVname As String, TempString As String
        Dim NumCVs As Integer
        Dim nLists As Integer
        Dim sepType As Integer
        Dim ErrNum As Integer
        Dim Duplicate As Boolean
        Dim TempStr As String
        Dim TempClass As Integer
        Dim ClassStart As Integer
        Dim IsList As Boolean
        ' In EXE mode, a failing read does not stop the sub; execution continues with whatever
        ' values the variables hold.
        If EXE_Mode Then On Error Resume Next
        sepType = sepTypeEnum.SepTypeComma
        ' If the count line cannot be read, the sub exits and the existing lists are left
        ' unchanged.
        ModelFileRead_Mod.NEWReadNumberOfItems(FileNum, "Number Control Valve Lists", nLists, ErrNum, False)
        If ErrNum <> 0 Then Exit Sub

        For j = 1 To nLists
            TempStr = NewLineInput(FileNum)
            ' The header must begin with "CV List". Otherwise the remaining lists in the section
            ' are not read.
            If TempStr.Substring(0, 7) <> "CV List" Then
                Exit Sub
            End If
            ' The cursor starts just past the "=" of a header such as "CV List 2= Valves,3". The
            ' same ClassStart is then used for the later count read, so the name and the count
            ' come from one header line, in that order.
            ClassStart = TempStr.IndexOf("=") + 2
            ModelFileRead_Mod.GetStringData(TempStr, ClassStart, sepType, TempName, ErrNum, True)
            ' AddFluidComma pairs with the RemoveFluidComma applied to list and valve names when
            ' they are saved.
            TempName = AddFluidComma(TempName, True)
            Duplicate = False

            ' Names are compared with plain string equality against every list already loaded,
            ' including lists loaded earlier in this same call.
            For K = 1 To NumberOfProjectCVLists
                If CVLists(K).ListName = TempName Then
                    Duplicate = True
                    Exit For
                End If
            Next K
            ' For a duplicate, the existing list is kept. Its member count is read and that many
            ' lines are consumed, so the next header read lands on the next list.
            If Duplicate Then
                ShowMessage("Control Valve List: " & TempName & " already exists.", MessageBoxButtons.OK,
                    MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.NoHelp, MessageBoxDefaultButton.Button1, Nothing, 0)
                ModelFileRead_Mod.GetIntegerData(TempStr, ClassStart, sepType, TempClass, ErrNum)
                For K = 1 To TempClass
                    TempStr = NewLineInput(FileNum)
                Next K
                Continue For
            End If
            ' CVLists is 1-based, so growing it by one with Preserve keeps the earlier lists and
            ' leaves element 0 unused.
            NumberOfProjectCVLists += 1
            ReDim Preserve CVLists(NumberOfProjectCVLists)

            With CVLists(NumberOfProjectCVLists)
                .ListName = TempName
                ModelFileRead_Mod.GetIntegerData(TempStr, ClassStart, sepType, .NumCVsInList, ErrNum)
                ' The member arrays are only allocated for a positive count; a list of zero
                ' members keeps its arrays unset.
                If .NumCVsInList > 0 Then
                    ReDim .CVName(.NumCVsInList)
                    ReDim .CVCustomIndex(.NumCVsInList)
                    ReDim .CVSource(.NumCVsInList)
                End If
                For I = 1 To .NumCVsInList
                    TempStr = NewLineInput(FileNum)
                    ClassStart = 1
                    ModelFileRead_Mod.GetIntegerData(TempStr, ClassStart, sepType, TempClass, ErrNum)
                    ' Each member line must start with j, the list's position in the file (which
                    ' is the number the saver writes), not its new index in CVLists. On a
                    ' mismatch, the list is emptied and reading of its members stops.
                    If TempClass <> j Then
                        .NumCVsInList = 0
                        Exit For
                    End If
                    ModelFileRead_Mod.GetStringData(TempStr, ClassStart, sepType, CVname, ErrNum, True)
                    CVname = AddFluidComma(CVname, True)
                    .CVName(I) = CVname
                    ' The source number in the file is read to advance the cursor, but it is
                    ' overwritten just below.
                    ModelFileRead_Mod.GetIntegerData(TempStr, ClassStart, sepType, .CVSource(I), ErrNum)
                    ' The source comes from the matching custom component's DBSourceNum when
                    ' GetCustomCompIndex finds one (index > 0); otherwise it is 0.
                    .CVCustomIndex(I) = DBCustom_Mod.GetCustomCompIndex(.CVName(I))
                    If .CVCustomIndex(I) > 0 Then
                        .CVSource(I) = CustomJctObj(.CVCustomIndex(I)).DBSourceNum
                    Else
                        .CVSource(I) = 0
                    End If
                Next I
            End With
        Next j
    End Sub

    ''' <summary>
    ''' Writes the control valve lists in the layout ReadCVListsFromFile expects, then writes each
    ''' constraint set through CVConstraints, numbered the same as its index.
    ''' </summary>
    Friend Sub SaveCVOptParameters(ByRef StreamWriter As StreamWriter)
        If EXE_Mode Then On Error Resume Next
        Dim I As Integer, J As Integer, IDNum As Integer
        Dim TempStr As String

        StreamWriter.WriteLine()
        StreamWriter.WriteLine("[CONTROL VALVE LISTS]")
        StreamWriter.WriteLine("Number Control Valve Lists =" & ToSTR(NumberOfProjectCVLists))
        For IDNum = 1 To NumberOfProjectCVLists
            With CVLists(IDNum)
                ' For example, list 2 named Valves with 3 members gives "CV List 2= Valves,3".
                TempStr = "CV List " & ToSTR(IDNum) & "= " & RemoveFluidComma(.ListName, "", True)
                TempStr = TempStr & "," & ToSTR(.NumCVsInList)
                StreamWriter.WriteLine(TempStr)

                For J = 1 To .NumCVsInList
                    ' Member lines are indented three spaces and begin with the list number, for
                    ' example "   2,ValveA, 0". The reader checks this leading number.
                    TempStr = "".PadLeft(3) & ToSTR(IDNum)
                    TempStr = TempStr & "," & RemoveFluidComma(.CVName(J), "", True)
                    TempStr = TempStr & ", " & ToSTR(.CVSource(J))
                    StreamWriter.WriteLine(TempStr)
                Next J
            End With
        Next IDNum

        StreamWriter.WriteLine()
        StreamWriter.WriteLine("[CONTROL VALVE CONSTRAINT SETS]")

        With CVConstraints
            StreamWriter.WriteLine("Number Constraint Sets =" & ToSTR(.NumConstraintSets))
            For I = 1 To .NumConstraintSets
                .WriteConstraintSet(I, StreamWriter, I)
            Next
        End With

    End Sub

    ''' <summary>
    ''' Chooses default units from a cost category and item, then applies them to the cost output
    ''' parameters for pipes (121) and junctions (43), and also to pipe sizing outputs 6 and 19 when
    ''' sizing is used. The choice is recorded in CostSettings.UserCostUnits.
    ''' </summary>
    Friend Sub SetOutputCostUnits(ByRef OptimizationCategory As Integer, ByRef OptimizationItem As Integer)
        ' sets the default units of the cost output parameters.
        If EXE_Mode Then On Error Resume Next
        Dim CostDataType As optobjCategoryEnum
        Dim CostItem As optobjCostTypeEnum
        Dim defaultUnits As Integer
        Dim displayOrder As Integer
        Dim unitsFromStr As String

        ' A category of -1 means the units are derived from the settings. With automated sizing,
        ' they come from the objective; otherwise they come from the general cost settings. For
        ' example, an engineering objective whose first cost type is FlowVolume gives
        ' unitsCubicFeet.
        If OptimizationCategory = -1 Then
            If IsAutomatedSizingUsedAny() Then
                If OptimizationData.ObjectiveCategory > 0 Then
                    CostDataType = OptimizationData.ObjectiveCategory
                    Select Case CostDataType
                        ' The monetary case is intentionally empty: CostItem is not needed,
                        ' because monetary always maps to dollars below.
                        Case optobjCategoryEnum.optobjCatMonetary
                        Case optobjCategoryEnum.optobjCatEngineering
                            CostItem = OptimizationData.ObjectiveCostType(1)
                    End Select
                Else
                    ' A category of 0 or less falls back to monetary.
                    CostDataType = optobjCategoryEnum.optobjCatMonetary
                End If
            Else
                If CostSettings.CostDataType > 0 Then
                    CostDataType = CostSettings.CostDataType
                    Select Case CostDataType
                        Case optobjCategoryEnum.optobjCatMonetary
                        Case optobjCategoryEnum.optobjCatEngineering
                            CostItem = CostSettings.CostType(1)
                    End Select
                Else
                    CostDataType = optobjCategoryEnum.optobjCatMonetary
                End If
            End If
        Else
            CostDataType = OptimizationCategory
            CostItem = OptimizationItem
        End If
        ' An engineering item outside the four listed cases, or a category that is neither
        ' engineering nor monetary, leaves defaultUnits at 0.
        Select Case CostDataType
            Case optobjCategoryEnum.optobjCatEngineering
                Select Case CostItem
                    Case optobjCostTypeEnum.optobjCostTypeFlowVolume
                        defaultUnits = UnitsEnum.unitsCubicFeet
                    Case optobjCostTypeEnum.optobjCostTypeInnerSurface
                        defaultUnits = UnitsEnum.unitsSquareFoot
                    Case optobjCostTypeEnum.optobjCostTypePipeWeight, optobjCostTypeEnum.optobjCostTypePipeFluidWeight
                        defaultUnits = UnitsEnum.unitsLb
                End Select
            Case optobjCategoryEnum.optobjCatMonetary
                defaultUnits = UnitsEnum.unitsDollar
        End Select
        With PipeOutputParams(121)
            .UnitType = defaultUnits
            unitsFromStr = GetOutputUnitsForType(objtypesEnum.objtypePipe, 121)
            ' The display units are replaced with the preferred unit only when the current units
            ' belong to a different family. A unit the user picked within the same family is kept.
            If Not IsUnitsInFamily(defaultUnits, unitsFromStr) Then
                displayOrder = GetOutputParameterOrder(objtypesEnum.objtypePipe, 121)
                OutputData.DisplayOrderPipe(displayOrder).OutputDisplayUnits = ParameterData.PreferredUnits(defaultUnits)
            End If
        End With
        With JctOutputParams(43)
            .UnitType = defaultUnits
            unitsFromStr = GetOutputUnitsForType(objtypesEnum.objtypeJct, 43)
            If Not IsUnitsInFamily(defaultUnits, unitsFromStr) Then
                displayOrder = GetOutputParameterOrder(objtypesEnum.objtypeJct, 43)
                OutputData.DisplayOrderJct(displayOrder).OutputDisplayUnits = ParameterData.PreferredUnits(defaultUnits)
            End If
        End With

        ' The sizing output parameters are only updated when automated sizing is in use.
        If IsAutomatedSizingUsedAny() Then
            With PipeOptOutputParams(6)
                .UnitType = defaultUnits
                unitsFromStr = GetOutputUnitsForType(objtypesEnum.objtypePipeOptOutput, 6)
                If Not IsUnitsInFamily(defaultUnits, unitsFromStr) Then
                    displayOrder = GetOutputParameterOrder(objtypesEnum.objtypePipeOptOutput, 6)
                    OutputData.DisplayOrderPipeOpt(displayOrder).OutputDisplayUnits = ParameterData.PreferredUnits(defaultUnits)
                End If
            End With
            With PipeOptOutputParams(19)
                .UnitType = defaultUnits
                unitsFromStr = GetOutputUnitsForType(objtypesEnum.objtypePipeOptOutput, 19)
                If Not IsUnitsInFamily(defaultUnits, unitsFromStr) Then
                    displayOrder = GetOutputParameterOrder(objtypesEnum.objtypePipeOptOutput, 19)
                    OutputData.DisplayOrderPipeOpt(displayOrder).OutputDisplayUnits = ParameterData.PreferredUnits(defaultUnits)
                End If
            End With
        End If
        CostSettings.UserCostUnits = ParameterData.PreferredUnits(defaultUnits)
    End Sub

    ''' <summary>
    ''' For each unique pipe set, scans the pipe cost database and then the additional loss cost
    ''' database, and adds each cost item that matches the set. CostDataAvailable is set when an
    ''' added item refers to a zero list.
    ''' </summary>
    Friend Sub SetPipeCosts()
        'Add costs to all pipes in Unique Pipe Set
        Dim MSTPart As Integer
        Dim MSToPart As Integer
        Dim MSCPart As Integer
        Dim UpIsPipe As Boolean
        Dim OutPartOfPipe As Boolean

        Dim I As Integer, J As Integer, K As Integer, M As Integer
        Dim UPipe As UniquePipe
        Dim MSTCost As Integer
        Dim MSCCost As Integer
        Dim ToCost As Integer
        Dim CostLine As Integer
        Dim CostItem As CostMgr
        Dim Ctr As Integer
        Dim AddLossID As Integer
        Dim J2 As Integer

        ' In EXE mode with error trapping, a failing step is skipped and the scan carries on.
        If EXE_Mode And ErrorTrap Then On Error Resume Next
        ' Costs are not attached at all when the active category is engineering, whether it comes
        ' from the sizing objective or from the general cost settings.
        If IsAutomatedSizingUsedAny() Then
            If OptimizationData.ObjectiveCategory = optobjCategoryEnum.optobjCatEngineering Then Exit Sub
        Else
            If CostSettings.CostDataType = optobjCategoryEnum.optobjCatEngineering Then Exit Sub
        End If
        For I = 1 To UniquePipeSet.NumUniquePipes
            With UniquePipeSet(I)
                ' These three part indexes of the set are compared, position by position, with
                ' each cost item's own three part indexes below.
                MSTPart = .GetMSTPartIndex(1)
                MSToPart = .GetMSTPartIndex(2)
                MSCPart = .GetMSTPartIndex(3)
                ' The flag is reset first, so it reflects only the items added in this pass.
                .CostDataAvailable = False
                For CostLine = 1 To 2
                    Select Case CostLine
                        Case 1
                            CostItem = PipeCostDatabase
                        Case 2
                            CostItem = AddLossCostDatabase
                    End Select
                    For Ctr = 1 To CostItem.NumberOfCostItems
                        ' K is the index of the item to apply, and 0 means skip. It is reset for
                        ' every item, so several items can be added to one set.
                        K = 0
                        ' A K-base cost item is tied to one pipe through ObjTag. It matches when a
                        ' positive PipeNumber equals the tag, or when a negative PipeNumber -n
                        ' names size range n and that range's name equals the tagged pipe's
                        ' PipeSizeRangeName.
                        If CostItem.CostItem(Ctr).IsKBaseCost Then
                            J = CostItem.CostItem(Ctr).ObjTag
                            With UniquePipeSet(I)
                                For M = 1 To .NumPipes
                                    If .PipeNumber(M) > 0 Then
                                        If J = .PipeNumber(M) Then
                                            K = Ctr
                                            Exit For
                                        End If
                                    ElseIf .PipeNumber(M) < 0 Then
                                        J2 = PipeIndexFromTag(J)
                                        If PipeObj(J2).PipeSizeRangeName = PipeSizeRange(System.Math.Abs(.PipeNumber(M))).Name Then
                                            K = Ctr
                                            Exit For
                                        End If
                                    End If
                                Next M
                            End With
                            If K > 0 Then
                                ' Even when the pipe matches, the item is dropped if the set does
                                ' not use the cost database the item came from.
                                If UniquePipeSet(I).IsCostDBUsed(CostItem.CostItem(K).CostDBDesc) = False Then K = 0
                            End If
                        Else
                            ' Other items match on part indexes, where 0 in the item acts as a
                            ' wildcard. For example, a set with parts (4,7,2) matches an item with
                            ' parts (4,7,2) or (4,7,0). An item with parts (4,0,x) matches when
                            ' its third index, looked up with the set's second part 7, is 2 or 0.
                            ' An item whose first part is 0 matches any set.
                            With CostItem.CostItem(Ctr)
                                MSTCost = .GetMSTPartIndex(1, 0)
                                If Not .IsKBaseCost Then
                                    'Look for common In part
                                    If MSTPart = MSTCost Then
                                        MSCCost = .GetMSTPartIndex(2, 0)
                                        If MSToPart = MSCCost Then
                                            ToCost = .GetMSTPartIndex(3, 0)
                                            If MSCPart = ToCost Or ToCost = 0 Then
                                                K = Ctr
                                            End If
                                        ElseIf MSCCost = 0 Then
                                            ToCost = .GetMSTPartIndex(3, MSToPart)
                                            If MSCPart = ToCost Or ToCost = 0 Then
                                                K = Ctr
                                            End If
                                        End If
                                    ElseIf MSTCost = 0 Then
                                        K = Ctr
                                    End If
                                End If
                            End With
                            If K > 0 Then
                                ' Zero-list and additional-loss items also require that the set
                                ' uses their cost database description.
                                Select Case CostItem.CostItem(K).RefersToType
                                    Case CostMgr.CostDBType.CDBZeroList
                                        If UniquePipeSet(I).IsCostDBUsed(CostItem.CostItem(K).CostDBDesc) = False Then K = 0
                                    Case CostMgr.CostDBType.CDBAddLossList
                                        If UniquePipeSet(I).IsCostDBUsed(CostItem.CostItem(K).CostDBDesc) = False Then K = 0
                                End Select
                            End If

                            If K > 0 Then
                                ' For an additional-loss item, RefersToName holds a numeric ID,
                                ' and that ID must appear in the set's AddLossID list; otherwise
                                ' the item is dropped.
                                If CostItem.CostItem(K).RefersToType = CostMgr.CostDBType.CDBAddLossList Then
                                    AddLossID = CInt(CostItem.CostItem(K).RefersToName)

                                    J = 0
                                    With UniquePipeSet(I)
                                        For M = 1 To .NumAddLossIDs
                                            If .AddLossID(M) = AddLossID Then
                                                J = M
                                                Exit For
                                            End If
                                        Next M
                                    End With
                                    If J = 0 Then
                                        K = 0
                                    End If
                                End If
                            End If
                        End If
                        ' When sizing is used, an item is kept only if its cost type is used in
                        ' sizing or is listed as information-only.
                        If IsAutomatedSizingUsedAny() And K > 0 Then
                            If IsCostTypeUsedInSizing(CostItem.CostItem(K).CostType) Then
                                'do nothing
                            ElseIf OptimizationData.InfoOnlyCostTypes.Contains(CostItem.CostItem(K).CostType) Then
                                'do nothing
                            Else
                                K = 0
                            End If
                        End If
                        If K > 0 Then
                            UniquePipeSet(I).AddCost(CostItem.CostItem(K), False)

                            If CostItem.CostItem(K).RefersToType = CostMgr.CostDBType.CDBZeroList Then UniquePipeSet(I).CostDataAvailable = True

                        End If
                    Next Ctr
                Next CostLine
            End With
        Next I

    End Sub

    ''' <summary>
    ''' Writes pipe size ranges StartRange..EndRange and constraint sets
    ''' StartConstraint..EndConstraint, renumbering each from 1. A section is skipped when either of
    ''' its bounds is 0 or less. For example, ranges 3 to 5 give "Number Size Ranges =3" and headers
    ''' "Range 1" to "Range 3".
    ''' </summary>
    Friend Sub SavePipeOptParameters(ByRef StreamWriter As StreamWriter, ByRef StartRange As Integer, ByRef EndRange As Integer, ByRef StartConstraint As Integer, ByRef EndConstraint As Integer)
        Dim J As Integer, L As Integer, K As Integer
        Dim TempStr As String


        If EXE_Mode Then On Error Resume Next

        If StartRange > 0 And EndRange > 0 Then
            StreamWriter.WriteLine()
            StreamWriter.WriteLine("[PIPE SIZE RANGES]")
            StreamWriter.WriteLine("Number Size Ranges =" & ToSTR(EndRange - StartRange + 1))

            For J = StartRange To EndRange
                With PipeSizeRange(J)
                    TempStr = "Range " & ToSTR(J - StartRange + 1) & "= " & RemoveFluidComma(.Name, "", True)
                    ' Str puts a leading space before non-negative numbers, so these fields carry
                    ' a space that ToSTR fields do not.
                    TempStr = TempStr & "," & Str(.DiameterVariation)
                    TempStr = TempStr & ", " & .Material
                    TempStr = TempStr & "," & Str(.NumDiscreteSizes)
                    ' Three literal NA fields keep the column positions fixed ahead of the cost
                    ' database count and names.
                    TempStr = TempStr & ",NA"
                    TempStr = TempStr & ",NA"
                    TempStr = TempStr & ",NA"
                    TempStr = TempStr & "," & ToSTR(.NumCostDBsUsed)
                    For K = 1 To .NumCostDBsUsed
                        TempStr = TempStr & "," & RemoveFluidComma(.CostDBDesc(K), "", True)
                    Next K
                    StreamWriter.WriteLine(TempStr)
                    For L = 1 To .NumDiscreteSizes
                        With .DiscreteSizeList(L)
                            ' Each size line starts with the renumbered range index, so the sizes
                            ' are tied to the range header just written.
                            TempStr = "".PadLeft(3) & Str(J - StartRange + 1)
                            TempStr = TempStr & ", " & .MSize
                            TempStr = TempStr & ", " & .MType
                            TempStr = TempStr & "," & CDecimalWrite(ToSTR(.TrueDiameter))
                            TempStr = TempStr & "," & CDecimalWrite(ToSTR(.TrueDuctWidth))
                            TempStr = TempStr & "," & CDecimalWrite(ToSTR(.TrueDuctHeight))
                            ' The range's geometry is repeated on every discrete size line.
                            TempStr = TempStr & "," & ToSTR(PipeSizeRange(J).Geometry)
                            StreamWriter.WriteLine(TempStr)
                        End With
                    Next L
                End With
            Next J
        End If
        If StartConstraint > 0 And EndConstraint > 0 Then

            StreamWriter.WriteLine()
            StreamWriter.WriteLine("[PIPE CONSTRAINT SETS]")
            With PipeConstraints
                StreamWriter.WriteLine("Number Constraint Sets =" & ToSTR(EndConstraint - StartConstraint + 1))
                For J = StartConstraint To EndConstraint
                    ' Set J is written under the output number J - StartConstraint + 1, to match
                    ' the renumbered count above.
                    .WriteConstraintSet(J, StreamWriter, J - StartConstraint + 1)
                Next
            End With
        End If
    End Sub


    ''' <summary>
    ''' Writes the pump lists in the same layout as the control valve lists, with pump power as an
    ''' extra last column on each member line, and then writes each constraint set.
    ''' </summary>
    Friend Sub SavePumpOptParameters(ByRef StreamWriter As StreamWriter)
        If EXE_Mode Then On Error Resume Next
        Dim I As Integer, J As Integer
        Dim TempStr As String

        StreamWriter.WriteLine()
        StreamWriter.WriteLine("[PUMP LISTS]")
        StreamWriter.WriteLine("Number Pump Lists =" & ToSTR(NumberOfProjectPumpLists))
        For I = 1 To NumberOfProjectPumpLists
            With PumpLists(I)
                TempStr = "Pump List " & ToSTR(I) & "= " & RemoveFluidComma(.ListName, "", True)
                TempStr = TempStr & "," & ToSTR(.NumPumpsInList)
                StreamWriter.WriteLine(TempStr)
                For J = 1 To .NumPumpsInList
                    TempStr = "".PadLeft(3) & ToSTR(I)
                    TempStr = TempStr & "," & RemoveFluidComma(.PumpName(J), "", True)
                    TempStr = TempStr & ", " & ToSTR(.PumpSource(J))
                    ' Power is appended as it stands, without the ToSTR conversion used for the
                    ' other numeric fields.
                    TempStr = TempStr & ", " & .PumpPower(J)
                    StreamWriter.WriteLine(TempStr)
                Next J
            End With
        Next I

        StreamWriter.WriteLine()
        StreamWriter.WriteLine("[PUMP CONSTRAINT SETS]")

        With PumpConstraints
            ' Str here gives the count a leading space, unlike the ToSTR count in the pump list
            ' header.
            StreamWriter.WriteLine("Number Constraint Sets =" & Str(.NumConstraintSets))
            For I = 1 To .NumConstraintSets
                .WriteConstraintSet(I, StreamWriter, I)
            Next
        End With

    End Sub

    ''' <summary>
    ''' Scans the cost type values from Material up to 14 inclusive, generating each name and
    ''' returning the first exact match, or 0 when nothing matches. AddRecurringText must match how
    ''' the name was built: "Maintenance (R)" is found only with True, and "Maintenance" only with
    ''' False.
    ''' </summary>
    Friend Function GetObjectiveCostTypeFromName(ByRef ObjName As String,
            Optional ByRef AddRecurringText As Boolean = False) As optobjCostTypeEnum
        If EXE_Mode Then On Error Resume Next
        Dim MatchedName As Boolean
        Dim J As optobjCostTypeEnum

        J = optobjCostTypeEnum.optobjCostTypeMaterial
        Do
            If GetObjectiveCostTypeName(J, AddRecurringText) = ObjName Then Return J
            J += 1
        Loop Until J > 14
        Return 0
    End Function

    Friend Function GetObjectiveCostTypeName(ByRef CostTypeIndex As optobjCostTypeEnum,
            Optional ByRef AddRecurringText As Boolean = False) As String
        If EXE_Mode Then On Error Resume Next
        Dim NameOut As String
        ' Material and Installation get "(NR)", while Maintenance, Downtime and Operation get
        ' "(R)". The engineering types never get a suffix, and any other value gives an empty
        ' name.
        Select Case CostTypeIndex
            Case optobjCostTypeEnum.optobjCostTypeMaterial
                NameOut = "Material"
                If AddRecurringText = True Then
                    NameOut = NameOut & " (NR)"
                End If
            Case optobjCostTypeEnum.optobjCostTypeInstallation
                NameOut = "Installation"
                If AddRecurringText = True Then
                    NameOut = NameOut & " (NR)"
                End If
            Case optobjCostTypeEnum.optobjCostTypeMaintenance
                NameOut = "Maintenance"
                If AddRecurringText = True Then
                    NameOut = NameOut & " (R)"
                End If
            Case optobjCostTypeEnum.optobjCostTypeDowntime
                NameOut = "Downtime Revenue Loss"
                If AddRecurringText = True Then
                    NameOut = NameOut & " (R)"
                End If
            Case optobjCostTypeEnum.optobjCostTypeOperation
                NameOut = "Operation/Energy"
                If AddRecurringText = True Then
                    NameOut = NameOut & " (R)"
                End If
            Case optobjCostTypeEnum.optobjCostTypeFlowVolume
                NameOut = "Flow Volume"
            Case optobjCostTypeEnum.optobjCostTypeInnerSurface
                NameOut = "Pipe Inner Surface Area"
            Case optobjCostTypeEnum.optobjCostTypePipeWeight
                NameOut = "Pipe Weight"
            Case optobjCostTypeEnum.optobjCostTypePipeFluidWeight
                NameOut = "Pipe and Fluid Weight"
            Case Else
                NameOut = ""
        End Select
        GetObjectiveCostTypeName = NameOut
    End Function

    ''' <summary>
    ''' "NA" maps to costperItem. Otherwise the values from costperItem up to 12 are scanned for
    ''' matching text, and costperInvalid is returned when none matches.
    ''' </summary>
    Friend Function GetCostPerFromText(ByRef InString As String) As costperEnum
        Dim J As costperEnum
        GetCostPerFromText = costperEnum.costperInvalid
        If InString = "NA" Then
            GetCostPerFromText = costperEnum.costperItem
            Exit Function
        End If

        For J = costperEnum.costperItem To 12
            If GetCostPerText(J) = InString Then
                GetCostPerFromText = J
                Exit For
            End If
        Next J
    End Function

    Friend Function RecurringCostItem(ByRef InString As String) As Boolean
        ' Names are matched with their suffixes, as in "Maintenance (R)". Any result other than
        ' the five listed is logged, and the function returns False.
        Select Case GetObjectiveCostTypeFromName(InString, True)
            ' The recurring types are exactly those whose names carry the "(R)" suffix in
            ' GetObjectiveCostTypeName.
            Case optobjCostTypeEnum.optobjCostTypeMaintenance, optobjCostTypeEnum.optobjCostTypeDowntime, optobjCostTypeEnum.optobjCostTypeOperation
                Return True
            Case optobjCostTypeEnum.optobjCostTypeMaterial, optobjCostTypeEnum.optobjCostTypeInstallation
                Return False
            Case Else
                WriteLog()
        End Select
    End Function

End Module
