' Builds sorted lists of display labels, one routine per kind of component. Most routines read the
' shared junction collections and PipeObj, and pair a diameter key (IDFeet) with a label made from
' the pipe's ID and IDUnits. They sort the pairs largest first and copy the labels into the
' caller's InfoString from index 1, returning the count through InfoIndex. Several routines also
' scan additional losses attached to pipes and repeat a row for each unit of quantity. One routine
' lists junction names alphabetically instead of by size. Option Compare Text makes every string
' equality here case-insensitive.
Option Compare Text

#Region "Imports"
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors
#End Region 'Imports

Partial Module ModelData_Mod

#Region "Private Routines"

    ''' <summary>
    ''' Adds one row per dead end junction, labelled with the ID and units of the pipe named by its
    ''' first PipeNumber; no custom name is appended. On return InfoString(1..InfoIndex) holds the
    ''' labels and InfoString(0) is not written, so the caller's array must already reach index
    ''' InfoIndex.
    ''' </summary>
    Private Sub CreateDeadEndData(ByRef InfoString() As String, ByRef InfoIndex As Integer)
        '==================================================================
        'This procedure creates the pipe data to show for dead end nodes.
        '==================================================================
        Dim pipeindex As Integer
        Dim index As Integer
        Dim numvals As Integer
        ' Slot 0 stays unused because every fill loop starts at 1, and 10000 is the fixed ceiling
        ' on entries per call.
        Dim PipeDias(10000) As Single
        Dim PipeIds(10000) As String

        ' When EXE_Mode is true, a run-time error skips the failing statement and execution
        ' carries on with the next one; otherwise errors go to the caller.
        If EXE_Mode Then On Error Resume Next

        numvals = 0
        ' The count comes from NumberOfComponentTypes, so JctDeadEnd is read at 1..count. A count
        ' of zero leaves numvals at 0, so InfoIndex returns 0.
        For index = 1 To NumberOfComponentTypes(JunctionTypeEnum.DEAD_END)
            numvals = numvals + 1
            ' Math.Abs strips any sign on the stored pipe number so the tag lookup gets a
            ' non-negative value; only the first connected pipe is used.
            pipeindex = PipeIndexFromTag(Math.Abs(JctDeadEnd(index).PipeNumber(1)))
            ' The sort key is IDFeet while the label shows ID with its own IDUnits, so ordering
            ' rests on one numeric field even when labels mix units.
            PipeDias(numvals) = PipeObj(pipeindex).IDFeet
            PipeIds(numvals) = ToSTR(PipeObj(pipeindex).ID) & " " & PipeObj(pipeindex).IDUnits
        Next index

        ' Sorts the first numvals keys descending and moves PipeIds in step so each label stays
        ' with its key. Example: keys 0.5 (A), 1.0 (B), 0.25 (C) come out as B, A, C.
        SortSingleArrayWithStringDescending(PipeDias, PipeIds, numvals)
        InfoIndex = numvals

        ' Only the first InfoIndex slots of InfoString are overwritten; anything beyond them from
        ' an earlier use of the array stays in place.
        For index = 1 To InfoIndex
            InfoString(index) = PipeIds(index)
        Next index

    End Sub 'CreateDeadEndData

    ''' <summary>
    ''' Joins two sources into one sorted list. The first is every generic component junction,
    ''' included when GenCompType is zero or more. The second is general-element pipe losses whose
    ''' AddLossMgr type equals LossTypeString, included when that string is not empty. GenCompType
    ''' acts only as a switch and is never compared to a junction's data, so a negative GenCompType
    ''' with an empty LossTypeString returns InfoIndex = 0.
    ''' </summary>
    Private Sub CreateGenCompData(ByRef InfoString() As String, ByRef InfoIndex As Integer, ByVal GenCompType As Integer, ByVal LossTypeString As String)
        '===========================================================================================
        'This procedure creates the pipe data to show for generic components. 
        ' GenCompType designates whether junction components are included
        ' LossTypeString is string to identify loss type to show.  
        '===========================================================================================
        Dim pipeindex As Integer
        Dim index As Integer
        Dim index2 As Integer
        Dim numvals As Integer
        Dim Junction As JunctionCommon
        Dim PipeDias(10000) As Single
        Dim PipeIds(10000) As String
        Dim AddLossObj As PipeFittingLoss
        Dim Quant As Integer
        Dim j As Integer
        Dim lossIndex As Integer

        If EXE_Mode Then On Error Resume Next

        numvals = 0
        ' Zero counts as include here, whereas CreateValveData and CreateReliefValveData need a
        ' value above zero.
        If GenCompType >= 0 Then     'Do junction components if applicable 
            For index = 1 To NumberOfComponentTypes(Jcteq.gencomp_JType)
                Junction = JctGenComp(index)
                numvals = numvals + 1
                pipeindex = PipeIndexFromTag(Math.Abs(Junction.PipeNumber(1)))
                PipeDias(numvals) = PipeObj(pipeindex).IDFeet
                ' Under Option Compare Text this test ignores case, so "none" or "NONE" also means
                ' no custom name and nothing is appended.
                If Junction.CustomName = "None" Then
                    PipeIds(numvals) = ToSTR(PipeObj(pipeindex).ID) & " " & PipeObj(pipeindex).IDUnits
                Else
                    ' The custom name only lengthens the label; the diameter key is unchanged, so
                    ' named and unnamed junctions sort by size alone.
                    PipeIds(numvals) = ToSTR(PipeObj(pipeindex).ID) & " " & PipeObj(pipeindex).IDUnits & " " & Junction.CustomName
                End If
                ' Clearing the reference ends each pass with no junction held over into the next
                ' iteration.
                Junction = Nothing
            Next index
        End If

        ' An empty LossTypeString skips the whole pipe scan, leaving only junction rows.
        If Not EmptyString(LossTypeString) Then
            'Do pipe components
            For index = 1 To MaxPipeIndex
                ' Pipes with no additional losses are passed over before their loss object is
                ' fetched.
                If PipeObj(index).AddLossObj.NumAddLosses > 0 Then
                    AddLossObj = PipeObj(index).AddLossObj
                    For j = 1 To AddLossObj.NumAddLosses
                        ' AddLossObj(j) reads the default indexed property for entry j; only
                        ' general-element entries go on to the type-name check.
                        If AddLossObj(j) = LossTypeEnumerations.GeneralElementEq Then                                            'Adds values for general components 
                            lossIndex = AddLossObj.LossIndex(j)
                            ' LossIndex(j) points into AddLossMgr's item list, and that item's
                            ' AddLossType text is compared with LossTypeString without regard to
                            ' case.
                            If AddLossMgr.AddLossItem(lossIndex).AddLossType = LossTypeString Then
                                Quant = AddLossObj.Quantity(j)
                                ' Adds one row per unit of Quantity, so an entry with Quantity 3
                                ' adds three identical labels for that pipe. A Quantity of 0 or
                                ' less adds none because the loop body never runs.
                                For index2 = 1 To Quant
                                    numvals = numvals + 1
                                    PipeDias(numvals) = PipeObj(index).IDFeet
                                    ' Rows from pipe losses carry only the pipe's ID and units,
                                    ' never a custom name.
                                    PipeIds(numvals) = ToSTR(PipeObj(index).ID) & " " & PipeObj(index).IDUnits
                                Next index2
                            End If
                        End If
                    Next j
                    AddLossObj = Nothing
                End If
            Next index
        End If


        ' Junction rows and pipe rows are sorted together, so the two kinds interleave by diameter
        ' instead of forming separate blocks.
        SortSingleArrayWithStringDescending(PipeDias, PipeIds, numvals)
        InfoIndex = numvals

        For index = 1 To InfoIndex
            InfoString(index) = PipeIds(index)
        Next index

    End Sub 'CreateGenCompData

    Private Sub CreateHexData(ByRef InfoString() As String, ByRef InfoIndex As Integer)
        '==================================================================
        'This procedure creates the pipe data to show for heat exchangers
        '==================================================================
        Dim pipeindex As Integer
        Dim index As Integer
        Dim numvals As Integer
        Dim Junction As JunctionCommon
        Dim PipeDias(10000) As Single
        Dim PipeIds(10000) As String

        If EXE_Mode Then On Error Resume Next

        numvals = 0
        For index = 1 To NumberOfComponentTypes(Jcteq.hexexchgr_JType)
            ' Works like the other single-pass junction routines: one row per heat exchanger,
            ' keyed on the first pipe's IDFeet and labelled with ID, units and any custom name. No
            ' pipe losses are scanned.
            Junction = JctHeatExch(index)
            numvals = numvals + 1
            pipeindex = PipeIndexFromTag(Math.Abs(Junction.PipeNumber(1)))
            PipeDias(numvals) = PipeObj(pipeindex).IDFeet
            If Junction.CustomName = "None" Then
                PipeIds(numvals) = ToSTR(PipeObj(pipeindex).ID) & " " & PipeObj(pipeindex).IDUnits
            Else
                PipeIds(numvals) = ToSTR(PipeObj(pipeindex).ID) & " " & PipeObj(pipeindex).IDUnits & " " & Junction.CustomName
            End If
            Junction = Nothing
        Next index

        SortSingleArrayWithStringDescending(PipeDias, PipeIds, numvals)
        InfoIndex = numvals

        For index = 1 To InfoIndex
            InfoString(index) = PipeIds(index)
        Next index

    End Sub 'CreateHexData

    ''' <summary>
    ''' Lists junctions by name instead of by pipe size. It scans every slot 1..MaxJctIndex of
    ''' JctObj, keeps those whose JctType equals the argument, and sorts the labels with
    ''' Sort_String_Array instead of by diameter.
    ''' </summary>
    Private Sub CreateMiscData(ByRef InfoString() As String, ByRef InfoIndex As Integer, ByVal JctType As Integer)
        '====================================================================
        'This procedure creates the junction data for misc junctions
        '====================================================================
        Dim index As Integer
        Dim i As Integer
        Dim NumVals As Integer
        Dim JctValues(10000) As Single
        Dim JctIds(10000) As String

        If EXE_Mode Then On Error Resume Next

        NumVals = 0
        For index = 1 To MaxJctIndex
            ' The filter is an exact integer match on JctType, so a type with no junctions returns
            ' InfoIndex = 0.
            If JctObj(index).JctType = JctType Then
                NumVals = NumVals + 1
                ' Here the custom name replaces Name instead of being appended, unlike the
                ' pipe-based routines.
                If JctObj(index).CustomName = "None" Then
                    JctIds(NumVals) = JctObj(index).Name
                Else
                    JctIds(NumVals) = JctObj(index).CustomName
                End If
            End If
        Next index

        ' Only the first NumVals entries take part in the sort, so unused slots stay out of the
        ' ordering.
        Sort_String_Array(JctIds, NumVals)
        InfoIndex = NumVals

        For i = 1 To InfoIndex
            InfoString(i) = JctIds(i)
        Next i

    End Sub 'CreateMiscData

    ''' <summary>
    ''' Merges every orifice junction with orifice-kind additional losses on pipes. Pipe entries are
    ''' matched on the loss kind alone, with no AddLossMgr type-name check as in the general-element
    ''' routines.
    ''' </summary>
    Private Sub CreateOrificeData(ByRef InfoString() As String, ByRef InfoIndex As Integer)
        '==================================================================
        'This procedure creates the pipe data to show for orifices
        '==================================================================
        Dim pipeindex As Integer
        Dim index As Integer
        Dim index2 As Integer
        Dim numvals As Integer
        Dim Junction As JunctionCommon
        Dim PipeDias(10000) As Single
        Dim PipeIds(10000) As String
        Dim AddLossObj As PipeFittingLoss
        Dim Quant As Integer
        Dim j As Integer

        If EXE_Mode Then On Error Resume Next

        numvals = 0
        For index = 1 To NumberOfComponentTypes(Jcteq.orifice_JType)                   'Do junction orifices
            Junction = JctOrifice(index)
            numvals = numvals + 1
            pipeindex = PipeIndexFromTag(Math.Abs(Junction.PipeNumber(1)))
            PipeDias(numvals) = PipeObj(pipeindex).IDFeet
            If Junction.CustomName = "None" Then
                PipeIds(numvals) = ToSTR(PipeObj(pipeindex).ID) & " " & PipeObj(pipeindex).IDUnits
            Else
                PipeIds(numvals) = ToSTR(PipeObj(pipeindex).ID) & " " & PipeObj(pipeindex).IDUnits & " " & Junction.CustomName
            End If
            Junction = Nothing
        Next index

        'Do pipe orifices
        For index = 1 To MaxPipeIndex                                           'Do pipe orifices 
            If PipeObj(index).AddLossObj.NumAddLosses > 0 Then
                AddLossObj = PipeObj(index).AddLossObj
                For j = 1 To AddLossObj.NumAddLosses
                    ' Matching OrificeEq is enough: LossIndex is not read, so every orifice entry
                    ' counts, repeated by its Quantity.
                    If AddLossObj(j) = LossTypeEnumerations.OrificeEq Then                                            'Adds values for orifices 
                        Quant = AddLossObj.Quantity(j)
                        For index2 = 1 To Quant
                            numvals = numvals + 1
                            PipeDias(numvals) = PipeObj(index).IDFeet
                            PipeIds(numvals) = ToSTR(PipeObj(index).ID) & " " & PipeObj(index).IDUnits
                        Next index2
                    End If
                Next j
                AddLossObj = Nothing
            End If
        Next index

        SortSingleArrayWithStringDescending(PipeDias, PipeIds, numvals)
        InfoIndex = numvals

        For index = 1 To InfoIndex
            InfoString(index) = PipeIds(index)
        Next index

    End Sub 'CreateOrificeData

    ''' <summary>
    ''' Lists only relief valve junctions whose JReliefValve.ValveType equals the ValveType
    ''' argument; a ValveType of zero or less returns no rows. Pipe losses are not scanned.
    ''' </summary>
    Private Sub CreateReliefValveData(ByRef InfoString() As String, ByRef InfoIndex As Integer, ByVal ValveType As Integer)
        '===========================================================================================
        'This procedure creates the pipe data to show for relief valves. 
        ' ValveType designates the type of relief valve to show
        '===========================================================================================
        Dim pipeindex As Integer
        Dim index As Integer
        Dim numvals As Integer
        Dim Junction As JunctionCommon
        Dim PipeDias(10000) As Single
        Dim PipeIds(10000) As String

        If EXE_Mode Then On Error Resume Next

        numvals = 0
        If ValveType > 0 Then     'Do valves if applicable 
            For index = 1 To NumberOfComponentTypes(Jcteq.reliefValve_JType)
                Junction = JctReliefValve(index)
                ' Valves of other types are skipped without advancing numvals, so the filled
                ' arrays have no gaps.
                If Junction.JReliefValve.ValveType = ValveType Then                                 'Only include this valve type
                    numvals = numvals + 1
                    pipeindex = PipeIndexFromTag(Math.Abs(Junction.PipeNumber(1)))
                    PipeDias(numvals) = PipeObj(pipeindex).IDFeet
                    If Junction.CustomName = "None" Then
                        PipeIds(numvals) = ToSTR(PipeObj(pipeindex).ID) & " " & PipeObj(pipeindex).IDUnits
                    Else
                        PipeIds(numvals) = ToSTR(PipeObj(pipeindex).ID) & " " & PipeObj(pipeindex).IDUnits & " " & Junction.CustomName
                    End If
                End If
                ' This sits outside the type test, so the reference is cleared for skipped valves
                ' too.
                Junction = Nothing
            Next index
        End If


        SortSingleArrayWithStringDescending(PipeDias, PipeIds, numvals)
        InfoIndex = numvals

        For index = 1 To InfoIndex
            InfoString(index) = PipeIds(index)
        Next index

    End Sub 'CreateReliefValveData

    ''' <summary>
    ''' Has the same shape as CreateGenCompData with both parts always on and the loss type fixed.
    ''' It lists every screen junction plus each general-element pipe loss whose AddLossMgr type is
    ''' "Screen", repeated by Quantity.
    ''' </summary>
    Private Sub CreateScreenData(ByRef InfoString() As String, ByRef InfoIndex As Integer)
        '==================================================================
        'This procedure creates the pipe data to show for screens.
        '==================================================================
        Dim pipeindex As Integer
        Dim index As Integer
        Dim index2 As Integer
        Dim numvals As Integer
        Dim Junction As JunctionCommon
        Dim PipeDias(10000) As Single
        Dim PipeIds(10000) As String
        Dim AddLossObj As PipeFittingLoss
        Dim Quant As Integer

        ' With Option Compare Text in effect, an item type stored as "screen" or "SCREEN" also
        ' matches.
        Dim LossType As String = "Screen"
        Dim j As Integer
        Dim lossTypeIndex As Integer

        If EXE_Mode Then On Error Resume Next

        numvals = 0

        'Do junction screens
        For index = 1 To NumberOfComponentTypes(Jcteq.screen_JType)
            Junction = JctScreen(index)
            numvals = numvals + 1
            pipeindex = PipeIndexFromTag(Math.Abs(Junction.PipeNumber(1)))
            PipeDias(numvals) = PipeObj(pipeindex).IDFeet
            If Junction.CustomName = "None" Then
                PipeIds(numvals) = ToSTR(PipeObj(pipeindex).ID) & " " & PipeObj(pipeindex).IDUnits
            Else
                PipeIds(numvals) = ToSTR(PipeObj(pipeindex).ID) & " " & PipeObj(pipeindex).IDUnits & " " & Junction.CustomName
            End If
            Junction = Nothing
        Next index

        'Do pipe screens
        For index = 1 To MaxPipeIndex
            If PipeObj(index).AddLossObj.NumAddLosses > 0 Then
                AddLossObj = PipeObj(index).AddLossObj
                For j = 1 To AddLossObj.NumAddLosses
                    If AddLossObj(j) = LossTypeEnumerations.GeneralElementEq Then
                        lossTypeIndex = AddLossObj.LossIndex(j)
                        If AddLossMgr.AddLossItem(lossTypeIndex).AddLossType = LossType Then
                            Quant = AddLossObj.Quantity(j)
                            For index2 = 1 To Quant
                                numvals = numvals + 1
                                PipeDias(numvals) = PipeObj(index).IDFeet
                                PipeIds(numvals) = ToSTR(PipeObj(index).ID) & " " & PipeObj(index).IDUnits
                            Next index2
                        End If
                    End If
                Next j
                AddLossObj = Nothing
            End If
        Next index

        SortSingleArrayWithStringDescending(PipeDias, PipeIds, numvals)
        InfoIndex = numvals

        For index = 1 To InfoIndex
            InfoString(index) = PipeIds(index)
        Next index

    End Sub 'CreateScreenData

    ''' <summary>
    ''' Adds one row per spray junction, labelled from its first pipe plus any custom name and
    ''' sorted largest first; pipe losses are not included.
    ''' </summary>
    Private Sub CreateSprayData(ByRef InfoString() As String, ByRef InfoIndex As Integer)
        '=================================================================
        'This procedure creates the pipe data to show for sprays
        '=================================================================
        Dim pipeindex As Integer
        Dim index As Integer
        Dim numvals As Integer
        Dim Junction As JunctionCommon
        Dim PipeDias(10000) As Single
        Dim PipeIds(10000) As String

        If EXE_Mode Then On Error Resume Next

        numvals = 0
        For index = 1 To NumberOfComponentTypes(Jcteq.spray_JType)
            Junction = JctSpray(index)
            numvals = numvals + 1
            pipeindex = PipeIndexFromTag(Math.Abs(Junction.PipeNumber(1)))
            PipeDias(numvals) = PipeObj(pipeindex).IDFeet
            If Junction.CustomName = "None" Then
                PipeIds(numvals) = ToSTR(PipeObj(pipeindex).ID) & " " & PipeObj(pipeindex).IDUnits
            Else
                PipeIds(numvals) = ToSTR(PipeObj(pipeindex).ID) & " " & PipeObj(pipeindex).IDUnits & " " & Junction.CustomName
            End If
            Junction = Nothing
        Next index

        SortSingleArrayWithStringDescending(PipeDias, PipeIds, numvals)
        InfoIndex = numvals

        For index = 1 To InfoIndex
            InfoString(index) = PipeIds(index)
        Next index

    End Sub 'CreateSprayData

    ''' <summary>
    ''' Adds one row per three-way valve junction, with any custom name appended.
    ''' </summary>
    Private Sub CreateThreeWayValveData(ByRef InfoString() As String, ByRef InfoIndex As Integer)
        '======================================================================
        'This procedure creates the pipe data to show for three way valves.
        '======================================================================
        Dim pipeindex As Integer
        Dim index As Integer
        Dim numvals As Integer
        Dim Junction As JunctionCommon
        Dim PipeDias(10000) As Single
        Dim PipeIds(10000) As String

        If EXE_Mode Then On Error Resume Next

        numvals = 0
        For index = 1 To NumberOfComponentTypes(Jcteq.threeWayValve_JType)
            Junction = JctThreeWayValve(index)
            numvals = numvals + 1
            ' The pipe comes from GetNthPipeIndex for connection 1 of the junction's JctIndex. The
            ' result is used directly as a PipeObj index, with no PipeIndexFromTag step as in the
            ' PipeNumber-based routines.
            pipeindex = GetNthPipeIndex(Junction.JctIndex, 1, False)
            PipeDias(numvals) = PipeObj(pipeindex).IDFeet
            If Junction.CustomName = "None" Then
                PipeIds(numvals) = ToSTR(PipeObj(pipeindex).ID) & " " & PipeObj(pipeindex).IDUnits
            Else
                PipeIds(numvals) = ToSTR(PipeObj(pipeindex).ID) & " " & PipeObj(pipeindex).IDUnits & " " & Junction.CustomName
            End If
            Junction = Nothing
        Next index

        SortSingleArrayWithStringDescending(PipeDias, PipeIds, numvals)
        InfoIndex = numvals

        For index = 1 To InfoIndex
            InfoString(index) = PipeIds(index)
        Next index

    End Sub 'CreateThreeWayValveData

    ''' <summary>
    ''' Counts tee junctions through threeInlineCompositeWye_JType and reads them from JctTeeWye,
    ''' then adds general-element pipe losses whose type is "Tee". For a junction, JTeeWye.TYType
    ''' picks which connection's pipe is reported. Tee labels never include a custom name.
    ''' </summary>
    Private Sub CreateTeeData(ByRef InfoString() As String, ByRef InfoIndex As Integer)
        '==================================================================
        'This procedure creates the pipe data to show for tees
        '==================================================================
        Dim pipeindex As Integer
        Dim index As Integer
        Dim index2 As Integer
        Dim numvals As Integer
        Dim Junction As JunctionCommon
        Dim PipeDias(10000) As Single
        Dim PipeIds(10000) As String
        Dim AddLossObj As PipeFittingLoss
        Dim Quant As Integer
        ' Compared with AddLossType without regard to case because of Option Compare Text.
        Dim LossType As String = "Tee"
        Dim j As Integer
        Dim lossIndex As Integer

        If EXE_Mode Then On Error Resume Next

        numvals = 0
        For index = 1 To NumberOfComponentTypes(Jcteq.threeInlineCompositeWye_JType)
            Junction = JctTeeWye(index)
            ' Example: TYType 0 or 1 reports connection 1, TYType 2 reports connection 2, and
            ' TYType 3 reports connection 3. TYType 4 falls through all three branches, so that
            ' junction adds no row and numvals is unchanged.
            If Junction.JTeeWye.TYType <= 1 Then
                numvals = numvals + 1
                pipeindex = GetNthPipeIndex(Junction.JctIndex, 1, False)
                PipeDias(numvals) = PipeObj(pipeindex).IDFeet
                PipeIds(numvals) = ToSTR(PipeObj(pipeindex).ID) & " " & PipeObj(pipeindex).IDUnits
            Else
                If Junction.JTeeWye.TYType = 2 Then
                    numvals = numvals + 1
                    pipeindex = GetNthPipeIndex(Junction.JctIndex, 2, False)
                    PipeDias(numvals) = PipeObj(pipeindex).IDFeet
                    PipeIds(numvals) = ToSTR(PipeObj(pipeindex).ID) & " " & PipeObj(pipeindex).IDUnits
                Else
                    If Junction.JTeeWye.TYType = 3 Then
                        numvals = numvals + 1
                        pipeindex = GetNthPipeIndex(Junction.JctIndex, 3, False)
                        PipeDias(numvals) = PipeObj(pipeindex).IDFeet
                        PipeIds(numvals) = ToSTR(PipeObj(pipeindex).ID) & " " & PipeObj(pipeindex).IDUnits
                    End If
                End If
            End If
            Junction = Nothing
        Next index

        'Do pipe tees
        For index = 1 To MaxPipeIndex                                           'Do pipe tees 
            If PipeObj(index).AddLossObj.NumAddLosses > 0 Then
                AddLossObj = PipeObj(index).AddLossObj
                For j = 1 To AddLossObj.NumAddLosses
                    If AddLossObj(j) = LossTypeEnumerations.GeneralElementEq Then
                        lossIndex = AddLossObj.LossIndex(j)
                        If AddLossMgr.AddLossItem(lossIndex).AddLossType = LossType Then
                            Quant = AddLossObj.Quantity(j)
                            For index2 = 1 To Quant
                                numvals = numvals + 1
                                PipeDias(numvals) = PipeObj(index).IDFeet
                                PipeIds(numvals) = ToSTR(PipeObj(index).ID) & " " & PipeObj(index).IDUnits
                            Next index2
                        End If
                    End If
                Next j
                AddLossObj = Nothing
            End If
        Next index

        SortSingleArrayWithStringDescending(PipeDias, PipeIds, numvals)
        InfoIndex = numvals

        For index = 1 To InfoIndex
            InfoString(index) = PipeIds(index)
        Next index

    End Sub 'CreateTeeData

    ''' <summary>
    ''' Joins valve junctions, included when ValveType is above zero, with valve-kind pipe losses
    ''' whose AddLossMgr type equals LossTypeString, included when that string is not empty.
    ''' ValveType only switches the junction part on; unlike CreateReliefValveData, it does not
    ''' filter junctions by type.
    ''' </summary>
    Private Sub CreateValveData(ByRef InfoString() As String, ByRef InfoIndex As Integer, ByVal ValveType As Integer, ByVal LossTypeString As String)
        '===========================================================================================
        'This procedure creates the pipe data to show for valves. 
        ' ValveType designates whether junction valves are included
        ' LossTypeString is string to identify loss type to show.  
        '===========================================================================================
        Dim pipeindex As Integer
        Dim index As Integer
        Dim index2 As Integer
        Dim numvals As Integer
        Dim Junction As JunctionCommon
        Dim PipeDias(10000) As Single
        Dim PipeIds(10000) As String
        Dim AddLossObj As PipeFittingLoss
        Dim Quant As Integer
        Dim j As Integer
        Dim lossIndex As Integer

        If EXE_Mode Then On Error Resume Next

        numvals = 0
        If ValveType > 0 Then     'Do valves if applicable 
            For index = 1 To NumberOfComponentTypes(Jcteq.valve_JType)
                Junction = JctValve(index)
                numvals = numvals + 1
                pipeindex = PipeIndexFromTag(Math.Abs(Junction.PipeNumber(1)))
                PipeDias(numvals) = PipeObj(pipeindex).IDFeet
                If Junction.CustomName = "None" Then
                    PipeIds(numvals) = ToSTR(PipeObj(pipeindex).ID) & " " & PipeObj(pipeindex).IDUnits
                Else
                    PipeIds(numvals) = ToSTR(PipeObj(pipeindex).ID) & " " & PipeObj(pipeindex).IDUnits & " " & Junction.CustomName
                End If
                Junction = Nothing
            Next index
        End If

        If Not EmptyString(LossTypeString) Then
            'Do Valves
            For index = 1 To MaxPipeIndex
                If PipeObj(index).AddLossObj.NumAddLosses > 0 Then
                    AddLossObj = PipeObj(index).AddLossObj
                    For j = 1 To AddLossObj.NumAddLosses
                        ' An entry must be of the ValveEq kind before its type name is checked, so
                        ' a general element whose type text equals LossTypeString is not counted
                        ' here.
                        If AddLossObj(j) = LossTypeEnumerations.ValveEq Then
                            lossIndex = AddLossObj.LossIndex(j)
                            If AddLossMgr.AddLossItem(lossIndex).AddLossType = LossTypeString Then
                                Quant = AddLossObj.Quantity(j)
                                ' As in the other pipe scans, Quantity 2 gives two identical rows
                                ' and Quantity 0 gives none.
                                For index2 = 1 To Quant
                                    numvals = numvals + 1
                                    PipeDias(numvals) = PipeObj(index).IDFeet
                                    PipeIds(numvals) = ToSTR(PipeObj(index).ID) & " " & PipeObj(index).IDUnits
                                Next index2
                            End If
                        End If
                    Next j
                    AddLossObj = Nothing
                End If
            Next index
        End If

        SortSingleArrayWithStringDescending(PipeDias, PipeIds, numvals)
        InfoIndex = numvals

        For index = 1 To InfoIndex
            InfoString(index) = PipeIds(index)
        Next index

    End Sub 'CreateValveData

    ''' <summary>
    ''' Adds one row per venturi junction, keyed on its first pipe's IDFeet and labelled with ID,
    ''' units and any custom name; pipe losses are not scanned.
    ''' </summary>
    Private Sub CreateVenturiData(ByRef InfoString() As String, ByRef InfoIndex As Integer)
        '==================================================================
        'This procedure creates the pipe data to show for venturis
        '==================================================================
        Dim pipeindex As Integer
        Dim index As Integer
        Dim numvals As Integer
        Dim Junction As JunctionCommon
        Dim PipeDias(10000) As Single
        Dim PipeIds(10000) As String

        If EXE_Mode Then On Error Resume Next

        numvals = 0
        For index = 1 To NumberOfComponentTypes(Jcteq.venturi_JType)
            Junction = JctVenturi(index)
            numvals = numvals + 1
            pipeindex = PipeIndexFromTag(Math.Abs(Junction.PipeNumber(1)))
            PipeDias(numvals) = PipeObj(pipeindex).IDFeet
            If Junction.CustomName = "None" Then
                PipeIds(numvals) = ToSTR(PipeObj(pipeindex).ID) & " " & PipeObj(pipeindex).IDUnits
            Else
                PipeIds(numvals) = ToSTR(PipeObj(pipeindex).ID) & " " & PipeObj(pipeindex).IDUnits & " " & Junction.CustomName
            End If
            Junction = Nothing
        Next index

        SortSingleArrayWithStringDescending(PipeDias, PipeIds, numvals)
        InfoIndex = numvals

        ' The caller reads InfoString(1..InfoIndex) in largest-diameter-first order.
        For index = 1 To InfoIndex
            InfoString(index) = PipeIds(index)
        Next index


    End Sub 'CreateVenturiData

#End Region 'Private Routines


End Module
