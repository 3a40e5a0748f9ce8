' Turns the text lines that junction and pipe objects produce for their popups into property/value
' rows and DataTables, and holds workspace helpers for junction tags, icons and status. Popup text
' comes from each object's FillPopUp, is split into name/value pairs at its first ":" or "=", and
' can be marked with red HTML for unspecified values. ObjectData joins these rows into a DataSet
' whose first table holds input data and whose second holds output. Junction lookup by tag checks
' the tag register against the JctObj array and rebuilds the register when a linear scan disagrees
' with it. Change effects set each junction's ModelStatus and JctClosedBy before SetModelStatus
' runs.
Option Compare Text

Imports System.Data.SqlTypes
Imports System.Drawing.Drawing2D
Imports C1.Win.C1Report
Imports DevExpress.XtraCharts
Imports EGIS.ShapeFileLib
Imports Northwoods.Go.Layout

Partial Module Workspace_Mod
    ''' <summary>
    ''' Cells are filled by position, so each array must have no more items than ColumnNames; a
    ''' shorter array, such as a one-item header row, leaves its later cells as DBNull. An empty
    ''' list gives a table with only the named columns and no rows.
    ''' </summary>
    Public Function listToTable(lst As List(Of String()), ColumnNames() As String) As DataTable

        Dim tbl = New DataTable
        For Each colName In ColumnNames
            Dim column = New DataColumn(colName)
            tbl.Columns.Add(column)
        Next

        For Each strArray As String() In lst
            Dim r As DataRow = tbl.NewRow
            For i As Integer = 0 To strArray.Length - 1
                r.Item(i) = strArray(i)
            Next
            tbl.Rows.Add(r)
        Next

        Return tbl
    End Function
    ''' <summary>
    ''' The DataSet always holds two tables in a fixed order, selected input data first and output
    ''' second; when ShowOutput is False the second table is empty and has no columns.
    ''' </summary>
    Public Function ObjectData(pipe As Pipe_Cls, TypeFlag As PopUpConstants, ShowOutput As Boolean) As DataSet
        Dim ds As New DataSet
        Dim tbl1 = listToTable(FillPopupPipeData(pipe, PopUpConstants.popupSelectData, False), {"Proprty", "Value"})
        Dim tbl2 As DataTable
        If ShowOutput Then
            Dim iUnit1 As Integer = 2
            ' The value 2 is passed straight to FillPipeOutputPopup, which decides what it means.
            tbl2 = listToTable(FillPipeOutputPopup(pipe, iUnit1), {"Proprty", "Value"})
        Else
            tbl2 = New DataTable
        End If
        ds.Tables.Add(tbl1)
        ds.Tables.Add(tbl2)
        Return ds
    End Function
    ''' <summary>
    ''' When ShowOutput is True, the rows for undefined properties are appended to the input table,
    ''' so they appear after the popup data. The output table is filled whether or not ShowOutput is
    ''' set.
    ''' </summary>
    Public Function ObjectData(jct As JunctionCommon, ShowDataType As PopUpConstants, ShowOutput As Boolean) As DataSet
        Dim ds As New DataSet
        Dim tbl1Ls = FillPopupJctData(jct, PopUpConstants.popupSelectData, False)
        If ShowOutput Then
            Dim tbl1aLs = FillJctPropertyDefPopup(jct, False)
            For Each msg In tbl1aLs
                tbl1Ls.Add(msg)
            Next
        End If
        Dim tbl1 = listToTable(tbl1Ls, {"Property", "Value"})
        Dim tbl2 = listToTable(FillJctOutputPopup(jct), {"Property", "Value"})
        ds.Tables.Add(tbl1)
        ds.Tables.Add(tbl2)
        Return ds

    End Function
    Friend Function FillPopupJctData(ByRef Jct As JunctionCommon, ByVal TypeFlag As PopUpConstants, useTags As Boolean) As List(Of String())
        Dim NoLines As Integer, strPopup As Object

        If EXE_Mode Then On Error Resume Next
        ' strPopup is an Object, so the IndexOf and Substring calls below are late-bound.
        strPopup = Jct.FillPopUp(TypeFlag)
        NoLines = Jct.NumPopUpLines
        Dim lstStringArray As New List(Of String())
        For i = 2 To NoLines
            ' Each line is split at whichever separator comes first. For example, "Flow: 5 = x"
            ' has ":" at 4 and "=" at 9, so it gives "Flow" and " 5 = x". The value is not
            ' trimmed, so it keeps its leading space.
            If strPopup(i).indexof(":") = -1 And strPopup(i).indexof("=") > -1 Then
                lstStringArray.AddRange({New String() {strPopup(i).Substring(0, strPopup(i).indexof("=")), strPopup(i).Substring(strPopup(i).indexof("=") + 1)}})
            ElseIf strPopup(i).indexof("=") = -1 And strPopup(i).indexof(":") > -1 Then
                lstStringArray.AddRange({New String() {strPopup(i).Substring(0, strPopup(i).indexof(":")), strPopup(i).Substring(strPopup(i).indexof(":") + 1)}})
            ElseIf strPopup(i).indexof("=") > -1 And strPopup(i).indexof(":") > -1 Then
                If strPopup(i).indexof("=") > strPopup(i).indexof(":") Then
                    lstStringArray.AddRange({New String() {strPopup(i).Substring(0, strPopup(i).indexof(":")), strPopup(i).Substring(strPopup(i).indexof(":") + 1)}})
                Else
                    lstStringArray.AddRange({New String() {strPopup(i).Substring(0, strPopup(i).indexof("=")), strPopup(i).Substring(strPopup(i).indexof("=") + 1)}})
                End If
            Else
                ' A line with neither separator becomes a one-item row, which later fills only the
                ' first column.
                lstStringArray.AddRange({New String() {strPopup(i)}})
            End If
            ' Only two-item rows are checked, through Last, which is the row just added. With
            ' Option Compare Text in force, the "=" test below already ignores case, and Trim lets
            ' a value such as " Unspecified" match.
            If useTags Then
                If lstStringArray.Last.Length > 1 Then
                    If ToUpperAFT(lstStringArray.Last()(1).Trim()) = "UNSPECIFIED" Then
                        lstStringArray.Last()(1) = "<div style=""color:red"">Unspecified</div>"
                    End If
                End If
            End If
        Next i
        Return lstStringArray
    End Function
    ''' <summary>
    ''' Nothing changes ItemTag inside the loop except the call to GetPropertyDefinedString, so the
    ''' loop ends only once that call leaves ItemTag at 0 or below. Starting from 0, a call that
    ''' leaves it at 0 runs the body once and adds nothing. Each row pairs the returned message with
    ''' "Unspecified", either plain or wrapped in red HTML.
    ''' </summary>
    Friend Function FillJctPropertyDefPopup(ByRef Jct As JunctionCommon, useTags As Boolean) As List(Of String())
        Dim lstStringArray As New List(Of String())
        If EXE_Mode Then On Error Resume Next
        Dim count As Integer = 0
        Dim messageVar As String
        Dim ItemTag As Integer
        ItemTag = 0
        count = 0
        Do
            Jct.GetPropertyDefinedString(ItemTag, 0, True, messageVar)
            If ItemTag > 0 Then
                count += 1
                If useTags Then
                    lstStringArray.Add({messageVar, "<div style=""color:red"">Unspecified</div>"})
                Else
                    lstStringArray.Add({messageVar, "Unspecified"})
                End If
            End If
        Loop Until ItemTag <= 0
        Return lstStringArray
    End Function
    ''' <summary>
    ''' IsPipeDefined is called before the loop, so the defined/undefined state that
    ''' GetPropertyDefinedString walks through is set first.
    ''' </summary>
    Friend Function FillPipePropertyDefPopup(ByRef Pipe As Pipe_Cls) As List(Of String())
        Dim lstStringArray As New List(Of String())
        If EXE_Mode Then On Error Resume Next
        Dim count As Integer = 0
        Dim messageVar As String
        Dim ItemTag As Integer
        Pipe.IsPipeDefined(, False)
        ItemTag = 0
        count = 0
        Do
            Pipe.GetPropertyDefinedString(ItemTag, 0, True, messageVar)
            If ItemTag > 0 Then
                count += 1
                ' Rows here have one item, which is the message alone, unlike the two-item rows of
                ' the junction version.
                lstStringArray.Add({messageVar})
            End If
        Loop Until ItemTag <= 0
        ' Both inserts go to index 0, so the final order is the blank row, then the header, then
        ' the items. With no undefined items, the only row is the "All Items Defined" header.
        If count > 0 Then
            lstStringArray.Insert(0, {"<b>Undefined Items</b>"})
            lstStringArray.Insert(0, {""})
        Else
            lstStringArray.Insert(0, {"<b>All Items Defined<b>"})
        End If

        Return lstStringArray
    End Function
    ''' <summary>
    ''' Uses the same split-at-first-separator rule and the same "Unspecified" tagging as
    ''' FillPopupJctData, so a change to one should be made to both to keep pipe and junction popups
    ''' the same.
    ''' </summary>
    Friend Function FillPopupPipeData(ByRef Pipe As Pipe_Cls, ByVal TypeFlag As PopUpConstants, ByVal usetags As Boolean) As List(Of String())
        Dim NoLines As Integer, Flag As Integer
        Dim strPopup() As String
        If EXE_Mode Then On Error Resume Next
        strPopup = Pipe.FillPopUp(TypeFlag)
        NoLines = Pipe.NumPopUpLines

        Dim lstStringArray As New List(Of String())
        For i = 2 To NoLines
            If strPopup(i).indexof(":") = -1 And strPopup(i).indexof("=") > -1 Then
                lstStringArray.AddRange({New String() {strPopup(i).Substring(0, strPopup(i).indexof("=")), strPopup(i).Substring(strPopup(i).indexof("=") + 1)}})
            ElseIf strPopup(i).indexof("=") = -1 And strPopup(i).indexof(":") > -1 Then
                lstStringArray.AddRange({New String() {strPopup(i).Substring(0, strPopup(i).indexof(":")), strPopup(i).Substring(strPopup(i).indexof(":") + 1)}})
            ElseIf strPopup(i).indexof("=") > -1 And strPopup(i).indexof(":") > -1 Then
                If strPopup(i).indexof("=") > strPopup(i).indexof(":") Then
                    lstStringArray.AddRange({New String() {strPopup(i).Substring(0, strPopup(i).indexof(":")), strPopup(i).Substring(strPopup(i).indexof(":") + 1)}})
                Else
                    lstStringArray.AddRange({New String() {strPopup(i).Substring(0, strPopup(i).indexof("=")), strPopup(i).Substring(strPopup(i).indexof("=") + 1)}})
                End If
            Else
                lstStringArray.AddRange({New String() {strPopup(i)}})
            End If
            If usetags Then
                If lstStringArray.Last.Length > 1 Then
                    If ToUpperAFT(lstStringArray.Last()(1).Trim()) = "UNSPECIFIED" Then
                        lstStringArray.Last()(1) = "<div style=""color:red"">Unspecified</div>"
                    End If
                End If
            End If
        Next i

        Return lstStringArray

    End Function
    ''' <summary>
    ''' Tag numbers come from JctTagRegister. DupIncrement is passed ByRef, so the register may
    ''' change the caller's variable.
    ''' </summary>
    Friend Function FindAvailJctNum(Optional ByRef DupIncrement As Integer = -1) As Integer
        ' use register
        Return JctTagRegister.FindNextTag(DupIncrement)

    End Function

    Friend Function FindAvailPipeNum(Optional ByRef DupIncrement As Integer = -1) As Integer
        'use register
        Return PipeTagRegister.FindNextTag(DupIncrement)

    End Function
    ''' <summary>
    ''' The form is passed to its own ShowFind.
    ''' </summary>
    Friend Sub FindObject()

        Dim myFind As New FindWkspcObjects_Form
        myFind.ShowFind(myFind)

    End Sub
    ''' <summary>
    ''' With AndAlso, ApplyDesignAlertLayer is called only when ApplyScenarioComparisonLayer returns
    ''' False. Icons are reset only when neither of those layers applies. ArrangeWorkspaceToolbox
    ''' runs in every case, except the two early exits.
    ''' </summary>
    Friend Sub UpdateJctImages()
        If IsNothing(JctObj) Then Exit Sub
        If IsNothing(FORMMDI.WorkspaceLayers) Then Exit Sub
        If Not ApplyScenarioComparisonLayer() AndAlso Not ApplyDesignAlertLayer() Then
            Dim j As JunctionCommon
            Try
                ' Index 0 of JctObj is skipped. The inner Try lets one failing junction be passed
                ' over without stopping the others.
                For i = 1 To JctObj.Length - 1
                    Try
                        j = JctObj(i)
                        If Not IsNothing(j) Then
                            Dim wsLabelColor As Color
                            Dim IconRotate As RotateFlipType
                            Dim IconIndex As Integer

                            wsLabelColor = j.WSLabelColor
                            ' An empty colour, a negative rotation and a negative icon index each
                            ' fall back to that junction type's toolbox default, one value at a
                            ' time.
                            If wsLabelColor.IsEmpty Then
                                wsLabelColor = ToolboxData(j.JctType).UserDefaultColor
                            End If

                            IconRotate = j.IconRotation
                            If IconRotate < 0 Then IconRotate = ToolboxData(j.JctType).UserDefaultRotation

                            IconIndex = j.IconIndex
                            If IconIndex < 0 Then IconIndex = ToolboxData(j.JctType).UserDefaultIcon

                            j.GoJunction.Image.Image = GetJunctionIcon(j.JctType, IconIndex, IconRotate, wsLabelColor, False)
                        End If
                    Catch ex As Exception

                    End Try
                Next i
            Catch ex As Exception

            End Try
        End If

        ArrangeWorkspaceToolbox()

    End Sub

    Friend Sub HidePipeHandles(Optional ByRef MoveHandles As Boolean = True)

        If EXE_Mode Then On Error Resume Next
        Call FORMWorkspace.PipeSelect(False, MoveHandles)

    End Sub

    ''' <summary>
    ''' A positive JctIndex handles only that junction. Zero or less walks the current selection,
    ''' from 1 to NumSelectedJcts, and maps each position through GetSelectedJct. With nothing
    ''' selected, endInd is 0 and the loop does not run.
    ''' </summary>
    Friend Sub JctChangeEffect(ByRef JctIndex As Integer, Optional DoModelStatus As Boolean = True)
        Dim NumPipes As Integer, NumSelected As Integer
        Dim i As Integer, j As Integer, LastFlag As Integer
        Dim endInd As Integer, startInd As Integer, JcInd As Integer
        ' RefreshQuickFind is set before any other step, so it is set even when no junction is
        ' processed.
        RefreshQuickFind = True
        If EXE_Mode Then On Error Resume Next
        If JctIndex > 0 Then
            startInd = JctIndex
            endInd = JctIndex
        Else
            startInd = 1
            endInd = SelectedObjs.NumSelectedJcts()
        End If
        For i = startInd To endInd
            If JctIndex > 0 Then
                JcInd = JctIndex
            Else
                JcInd = SelectedObjs.GetSelectedJct(i)
            End If
            ' JctClosedBy is cleared for every junction first, so only the branches below that set
            ' "J" plus the index mark it as closed.
            With JctObj(JcInd)
                NumPipes = .SetConnectedPipes(, False)
                Call .IsJctDefined(False)
                .JctClosedBy = ""
                If .JctType = GlobalDeclarations.JunctionTypeEnum.MWSource Then
                    .ModelStatus = GlobalDeclarations.ModelStatusConstants.Connection_Analysis_Failed
                    .JctClosedBy = "J" & ToSTR(JcInd)
                    NumPipes = -1
                ElseIf .SpecialCondition = 0 Then
                    'do not solve pipes connected to control valves that are closed so show alert immediately
                    If .JctType = GlobalDeclarations.JunctionTypeEnum.CONTROL_VALVE Then
                        If .JControlValve.ValveState <> GlobalDeclarations.ValveStateConstants.ValveClosed Then
                            .ModelStatus = GlobalDeclarations.ModelStatusConstants.Control_Valve_Open_When_Closed
                        Else
                            'closed check valve
                            .JctClosedBy = "J" & ToSTR(JcInd)
                            NumPipes = -1
                        End If
                    ElseIf .JctType = 10 Then
                        If .JCheckValve.ValveState <> GlobalDeclarations.ValveStateConstants.ValveClosed Then
                            .ModelStatus = GlobalDeclarations.ModelStatusConstants.Closed_Valve
                        Else
                            'closed check valve
                            .JctClosedBy = "J" & ToSTR(JcInd)
                            NumPipes = -1
                        End If
                    ElseIf .JctType = 21 Then
                        'closed relief valve
                        If .JReliefValve.ValveState <> GlobalDeclarations.ReliefValveStateConstants.Closed Then
                            .ModelStatus = GlobalDeclarations.ModelStatusConstants.Relief_Valve_Open_When_Closed
                            NumPipes = -1
                        Else
                            NumPipes = -1
                        End If
                    Else
                        .ModelStatus = GlobalDeclarations.ModelStatusConstants.Connection_Analysis_Failed
                    End If
                ElseIf .SpecialCondition = 1 Then
                    'show immediately closed Connected to a junction with Special Condition = Closed
                    'pipe is handled in SetModelStatus
                    .ModelStatus = GlobalDeclarations.ModelStatusConstants.Closed_Junction
                    .JctClosedBy = "J" & ToSTR(JcInd)
                    NumPipes = -1
                ' Special conditions 2 and 6 both mark the junction Open_Junction with no closer.
                ElseIf .SpecialCondition = 2 Or .SpecialCondition = 6 Then
                    'junction is open but pipe may be closed
                    .ModelStatus = GlobalDeclarations.ModelStatusConstants.Open_Junction
                    .JctClosedBy = ""
                    NumPipes = -1
                ElseIf .SpecialCondition = 7 Then
                    'pipe spray nozzle closed
                    If .JSpray.FlowState <> GlobalDeclarations.SprayFlowConstants.Spray Then
                        .ModelStatus = GlobalDeclarations.ModelStatusConstants.AreaClosed
                    Else
                        'don't need to do anything because has expression for junction
                        NumPipes = -1
                    End If

                End If
            End With
        Next i

        ' SetModelStatus runs once after all junctions are updated, and only when DoModelStatus is
        ' True.
        If DoModelStatus Then
            Call SetModelStatus(False, , True)
        End If

    End Sub

    ''' <summary>
    ''' A tag of 0 always gives index 0. The index path returns the first j from 1 to MaxJctIndex
    ''' whose Number matches, or 0 if none does.
    ''' </summary>
    Friend Function JctIndexFromTag(ByVal JctTag As Integer) As Integer
        Dim j As Integer, SearchByIndex As Boolean
        If EXE_Mode Then On Error Resume Next
        SearchByIndex = AllwaysSearchByIndex
        If SearchByIndex Then
            j = 1
            If JctTag = 0 Then
                JctIndexFromTag = 0 'do not allow Tag=0
            Else
                Do Until j > MaxJctIndex
                    If JctTag = JctObj(j).Number Then
                        JctIndexFromTag = j
                        Exit Function
                    End If
                    j = j + 1
                Loop
                If j > MaxJctIndex Then JctIndexFromTag = 0
            End If
        Else
            Dim k As Integer, NewSearch As Boolean, Ref As Object

            If JctTag = 0 Then
                j = 0
            Else
                ' A register hit counts only if it is within MaxJctIndex and the junction at that
                ' index really has this tag. Otherwise j goes back to 0.
                j = JctTagRegister.GetObjIndexFromTag(JctTag)

                If j > 0 Then
                    If j > MaxJctIndex Then
                        j = 0
                    Else
                        If JctObj(j).Number <> JctTag Then j = 0
                    End If
                End If

                ' Example: tag 57 sits at index 3, but the register returns 5, whose Number is 12.
                ' j becomes 0, the scan finds k = 3, the register is reset, and the new lookup
                ' must give an index whose Number is 57.
                If j = 0 And MaxJctIndex > 0 Then
                    'didn't find in register or register may need reset so force a seach by index.
                    'this seach will be prformed outside of the register's framework
                    For k = 1 To MaxJctIndex
                        If JctTag = JctObj(k).Number Then
                            'tag was found
                            j = k
                            Exit For
                        End If
                    Next k

                    If j > 0 Then
                        'tag was found by search or the was a problem with the register
                        'reset the register to be sure it is valid.
                        JctTagRegister.ResetTagIndexMap()
                        ' After the reset, the result comes from the rebuilt register, not from
                        ' the scan. A mismatch there is logged and gives 0.
                        j = JctTagRegister.GetObjIndexFromTag(JctTag)
                        If j > 0 Then
                            If JctObj(j).Number <> JctTag Then
                                Call WriteLog()
                                j = 0
                            End If
                        End If
                    End If
                End If
            End If
            JctIndexFromTag = j
        End If

    End Function

    ''' <summary>
    ''' A junction type not listed keeps the defaults of 9600 and 7200. Both sizes are returned
    ''' through the ByRef arguments.
    ''' </summary>
    Private Sub JctWindowSize(ByVal JctIndex As Integer, ByRef JctWindowWidth As Single, ByRef JctWindowHeight As Single)

        If EXE_Mode Then On Error Resume Next
        JctWindowWidth = 9600 : JctWindowHeight = 7200
        Select Case JctObj(JctIndex).JctType
            Case JunctionTypeEnum.Pressure_Boundary
                JctWindowWidth = 9900 : JctWindowHeight = 7365
            Case JunctionTypeEnum.Demand_Node
                JctWindowWidth = 9720 : JctWindowHeight = 8075
            Case JunctionTypeEnum.CONTROL_VALVE
                JctWindowWidth = 12000 : JctWindowHeight = 7665
            Case JunctionTypeEnum.Throttle_Control_Valve
                JctWindowWidth = 11055 : JctWindowHeight = 8220
            Case JunctionTypeEnum.MWSource
                JctWindowWidth = 9570 : JctWindowHeight = 7170
            Case JunctionTypeEnum.Tank
                JctWindowWidth = 11010 : JctWindowHeight = 7665
            Case JunctionTypeEnum.Storage_Tank
                JctWindowWidth = 9750 : JctWindowHeight = 8055
            Case JunctionTypeEnum.HGLBoundary
                JctWindowWidth = 12000 : JctWindowHeight = 7575
            Case JunctionTypeEnum.DEAD_END
                JctWindowWidth = 12000 : JctWindowHeight = 7680
            Case JunctionTypeEnum.Junction
                JctWindowWidth = 9900 : JctWindowHeight = 7365
            Case JunctionTypeEnum.Gate_Valve
                JctWindowWidth = 12000 : JctWindowHeight = 8550
            Case JunctionTypeEnum.Inlet
                JctWindowWidth = 9750 : JctWindowHeight = 8055
            Case JunctionTypeEnum.Flowrate_Emitter
                JctWindowWidth = 12000 : JctWindowHeight = 8580
            Case JunctionTypeEnum.RELIEF_VALVE
                JctWindowWidth = 12000 : JctWindowHeight = 8595
            Case JunctionTypeEnum.Outlet
                JctWindowWidth = 12000 : JctWindowHeight = 7680
            Case JunctionTypeEnum.CHECK_VALVE
                JctWindowWidth = 12000 : JctWindowHeight = 8055
            Case JunctionTypeEnum.Spray
                JctWindowWidth = 10680 : JctWindowHeight = 8595
            Case JunctionTypeEnum.Waste_Source
                JctWindowWidth = 9570 : JctWindowHeight = 7170
            Case JunctionTypeEnum.PRFlowBoundary, JunctionTypeEnum.PRHeadBoundary
                JctWindowWidth = 12000 : JctWindowHeight = 8595
            Case JunctionTypeEnum.PROutlet
                JctWindowWidth = 12000 : JctWindowHeight = 8595
            Case JunctionTypeEnum.TPRV
                JctWindowWidth = 12000 : JctWindowHeight = 7620
            Case JunctionTypeEnum.BPRV
                JctWindowWidth = 9570 : JctWindowHeight = 7170
        End Select

    End Sub

End Module
