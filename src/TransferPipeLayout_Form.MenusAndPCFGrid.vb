' Drives the object grid of the transfer pipe layout form and places connected node geometry. In
' the grid, row 0 is the header, column 0 holds the row check box, column 2 the source object
' type, column 3 the assigned type text, and RowData holds each row's PCFObject. MenuClick checks
' rows by type, and MenuClickChange writes type overrides into the checked or matching rows; both
' then call CheckSelections. GrdPCFObjectsSetup builds the grid's columns, and
' TranslatePCFObjectType gives the display names. SetCnodePoints works recursively with
' FindNextNodes and FindNextNodeOrphans over the shared nodes collection to give each Cnode a
' start and an end point.
Imports System.Math
Imports C1.Win.C1FlexGrid.Classic


Partial Friend Class TransferPipeLayout_Form
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

#Region " Yet To organize "
    Friend Property EPA As EPANetFile


#End Region

#Region " TransferPipeLayout Functions "
    ''' <summary>
    ''' The clicked item's Text picks the new override, and its Tag picks which rows receive it. A
    ''' row is picked when its column 2 text equals the Tag. When the Tag is "xx", checked rows of
    ''' eight listed object types are picked instead.
    ''' </summary>
    Public Sub MenuClickChange(ByVal o As Object, ByVal e As System.EventArgs)
        Dim NewVal As ToolStripMenuItem = CType(o, ToolStripMenuItem)
        Dim tag As String = NewVal.Text
        Dim tagK As String = NewVal.Tag.ToString
        Dim RQ As String
        Dim newOverride As JunctionTypeEnum
        Dim pO As PCFObject
        Select Case tag
            ' "None" is stored as 999 and "Pipe" as 888, outside the named members. Text not
            ' listed here leaves newOverride at its default of zero.
            Case "None" : newOverride = CType(999, JunctionTypeEnum)
            Case "Area Change" : newOverride = JunctionTypeEnum.AREA_CHANGE
            Case "Bend" : newOverride = JunctionTypeEnum.ELBOW
            Case "Branch" : newOverride = JunctionTypeEnum.BRANCH
            Case "Check Valve" : newOverride = JunctionTypeEnum.CHECK_VALVE
            Case "Control Valve" : newOverride = JunctionTypeEnum.CONTROL_VALVE
            Case "Dead End" : newOverride = JunctionTypeEnum.DEAD_END
            Case "General Component" : newOverride = JunctionTypeEnum.GENCOMP
            Case "Heat Exchanger" : newOverride = JunctionTypeEnum.HEAT_EXCH
            Case "Orifice" : newOverride = JunctionTypeEnum.ORIFICE
            Case "Pump" : newOverride = JunctionTypeEnum.PUMP
            Case "Spray" : newOverride = JunctionTypeEnum.SPRAY
            Case "Tank" : newOverride = JunctionTypeEnum.TANK
            Case "Tee" : newOverride = JunctionTypeEnum.TEE_AND_WYE
            Case "Valve" : newOverride = JunctionTypeEnum.VALVE
            Case "Venturi" : newOverride = JunctionTypeEnum.VENTURI
            Case "Pipe" : newOverride = CType(888, JunctionTypeEnum)

        End Select
        ' Starts at 1 to skip the fixed header row.
        For xInt As Int32 = 1 To grdPCFObjects.Rows - 1
            pO = CType(grdPCFObjects.RowData(xInt), PCFObject)
            RQ = CStr(grdPCFObjects.Cell(CellPropertySettings.flexcpText, xInt, 2))
            ' Rows shown as "Generated Pipe" are compared as "PIPE" so that a "PIPE" tag also
            ' picks them.
            If RQ = "Generated Pipe" Then RQ = "PIPE"
            ' Swapping RQ for "xx" makes a checked row of a listed type pass the Tag test below.
            ' Unchecked rows, and checked rows of other types, keep their column 2 text.
            If tagK = "xx" And grdPCFObjects.GetCellCheck(xInt, 0) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                If pO.PCFObjectType = PCFObjectTypeEnum.Bend Or
                   pO.PCFObjectType = PCFObjectTypeEnum.Branch Or
                   pO.PCFObjectType = PCFObjectTypeEnum.Elbow Or
                   pO.PCFObjectType = PCFObjectTypeEnum.Filter Or
                   pO.PCFObjectType = PCFObjectTypeEnum.Reducer Or
                   pO.PCFObjectType = PCFObjectTypeEnum.Tee Or
                   pO.PCFObjectType = PCFObjectTypeEnum.Valve Or
                   pO.PCFObjectType = PCFObjectTypeEnum.Pipe Then RQ = "xx"
            End If
            ' The Pipe choice skips the Tag test. Every Pipe-type row gets -1 and the text "Pipe",
            ' whatever its check state or text.
            If newOverride = 888 Then
                If pO.PCFObjectType = PCFObjectTypeEnum.Pipe Then
                    pO.PCFObjectTypeOverride = CType(-1, JunctionTypeEnum)
                    grdPCFObjects.Cell(CellPropertySettings.flexcpText, xInt, 3) = tag
                End If
            Else
                If RQ.Trim = tagK.Trim Then
                    Dim rowOverride As JunctionTypeEnum = newOverride
                    ' Only these five object types are written. A matching row of another type,
                    ' such as Elbow or Filter, is left unchanged.
                    Select Case pO.PCFObjectType
                        Case PCFObjectTypeEnum.Bend
                            ' When the chosen type matches the object's own kind, -1 is stored.
                            ' For example, "Bend" on a Bend row gives ELBOW, which becomes -1,
                            ' while "Valve" on that row stores VALVE.
                            If rowOverride = JunctionTypeEnum.ELBOW Then rowOverride = CType(-1, JunctionTypeEnum)
                            pO.PCFObjectTypeOverride = rowOverride
                            grdPCFObjects.Cell(CellPropertySettings.flexcpText, xInt, 3) = tag
                        Case PCFObjectTypeEnum.Branch
                            If rowOverride = JunctionTypeEnum.BRANCH Then rowOverride = CType(-1, JunctionTypeEnum)
                            pO.PCFObjectTypeOverride = rowOverride
                            grdPCFObjects.Cell(CellPropertySettings.flexcpText, xInt, 3) = tag
                        Case PCFObjectTypeEnum.Reducer
                            If rowOverride = JunctionTypeEnum.AREA_CHANGE Then rowOverride = CType(-1, JunctionTypeEnum)
                            pO.PCFObjectTypeOverride = rowOverride
                            grdPCFObjects.Cell(CellPropertySettings.flexcpText, xInt, 3) = tag

                        Case PCFObjectTypeEnum.Tee
                            If rowOverride = JunctionTypeEnum.TEE_AND_WYE Then rowOverride = CType(-1, JunctionTypeEnum)
                            pO.PCFObjectTypeOverride = rowOverride
                            grdPCFObjects.Cell(CellPropertySettings.flexcpText, xInt, 3) = tag
                        Case PCFObjectTypeEnum.Valve
                            If rowOverride = JunctionTypeEnum.VALVE Then rowOverride = CType(-1, JunctionTypeEnum)
                            pO.PCFObjectTypeOverride = rowOverride
                            grdPCFObjects.Cell(CellPropertySettings.flexcpText, xInt, 3) = tag

                        Case PCFObjectTypeEnum.Pipe
                            ' A Pipe row keeps only the "None" choice (999). Any other choice is
                            ' turned into -1, and the row shows "Pipe" rather than the menu text.
                            If rowOverride = 999 Then
                                rowOverride = CType(999, JunctionTypeEnum)
                                grdPCFObjects.Cell(CellPropertySettings.flexcpText, xInt, 3) = "None"
                            Else
                                rowOverride = CType(-1, JunctionTypeEnum)
                                grdPCFObjects.Cell(CellPropertySettings.flexcpText, xInt, 3) = "Pipe"
                            End If
                            pO.PCFObjectTypeOverride = rowOverride

                    End Select
                End If

            End If
        Next
        ' Runs after the rows are updated, so it sees the new overrides.
        CheckSelections()
    End Sub

    ''' <summary>
    ''' Only ever adds checks, so earlier checks stay in place. The match ignores case and
    ''' surrounding spaces. "ALL" must match exactly and checks every row. "Pipe" also checks rows
    ''' whose column 2 is blank.
    ''' </summary>
    Public Sub MenuClick(ByVal o As Object, ByVal e As System.EventArgs)
        Dim NewVal As ToolStripMenuItem = CType(o, ToolStripMenuItem)
        Dim tag As String = NewVal.Text
        Dim RQ As String = ""
        For xInt As Int32 = 1 To grdPCFObjects.Rows - 1
            RQ = CStr(grdPCFObjects.Cell(CellPropertySettings.flexcpText, xInt, 2))
            If tag.Trim.ToUpper = RQ.Trim.ToUpper Or tag = "ALL" Or (tag.Trim.ToUpper = "PIPE" And RQ.Trim = "") Then
                grdPCFObjects.Cell(CellPropertySettings.flexcpChecked, xInt, 0) = CellCheckedSettings.flexChecked
            End If
        Next
        CheckSelections()
    End Sub

    ''' <summary>
    ''' Several types share one label: Bend and Elbow both give "Bend", and Coupling and None both
    ''' give "None". Types not listed fall back to the enum's own text.
    ''' </summary>
    Friend Function TranslatePCFObjectType(ByVal OType As PCFObjectTypeEnum, Optional EPANetType As EPANetFile.EPA_JunctionTypes = -1) As String
        Select Case OType
            Case PCFObjectTypeEnum.Bend : Return "Bend"
            Case PCFObjectTypeEnum.Branch : Return "Branch"
            Case PCFObjectTypeEnum.Coupling : Return "None"
            Case PCFObjectTypeEnum.Elbow : Return "Bend"
            Case PCFObjectTypeEnum.Filter : Return "Filter"
            Case PCFObjectTypeEnum.Instrument : Return "Instrument"
            Case PCFObjectTypeEnum.ItemCode : Return "ItemCode"
            Case PCFObjectTypeEnum.None : Return "None"
            Case PCFObjectTypeEnum.Outlet : Return "Outlet"
            Case PCFObjectTypeEnum.Pipe : Return "Pipe"
            Case PCFObjectTypeEnum.Reducer : Return "Area Change"
            Case PCFObjectTypeEnum.Tee : Return "Tee"
            Case PCFObjectTypeEnum.Valve : Return "Valve"
            Case PCFObjectTypeEnum.AssignedPressure : Return "Assigned Pressure"
            Case PCFObjectTypeEnum.CheckValve : Return "Check Valve"
            Case PCFObjectTypeEnum.ControlValve : Return "Control Valve"
            Case PCFObjectTypeEnum.DeadEnd : Return "Dead End"
            Case PCFObjectTypeEnum.HeatExch : Return "Heat Exch"
            Case PCFObjectTypeEnum.Pump : Return "Pump"
            Case PCFObjectTypeEnum.ReliefValve : Return "Relief Valve"
            ' And binds tighter than Or. So the result is "Reservoir" when the app number is 1 and
            ' XTSEnabled is off, or whenever EPANetType is Reservoir; otherwise it is "Tank".
            Case PCFObjectTypeEnum.Tank : Dim t As String = "" : If Common_Mod.GetAppNumber(t) = 1 And Not XTSEnabled Or EPANetType = EPANetFile.EPA_JunctionTypes.Reservoir Then Return "Reservoir" Else Return "Tank"
            Case Else : Return OType.ToString
        End Select

    End Function

    ''' <summary>
    ''' Toggles a floating window that hosts pnlProps. The window is created on first use. Each time
    ''' it is shown, it is docked full, sized at least 400 wide, and placed so its right edge meets
    ''' this form's client-area left edge, level with the top of the grid.
    ''' </summary>
    Private Sub propsClick()
        If frmProps Is Nothing Then
            frmProps = New Form
        End If
        If frmProps.Visible Then
            frmProps.Hide()
        Else
            frmProps.Padding = New System.Windows.Forms.Padding(1)
            frmProps.Controls.Add(pnlProps)
            pnlProps.Visible = True
            pnlProps.Dock = DockStyle.Fill
            frmProps.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
            frmProps.MinimizeBox = False
            frmProps.MaximizeBox = False
            frmProps.ControlBox = False
            frmProps.Height = Me.Height - grdPCFObjects.PointToScreen(New Point(0, 0)).Y
            If frmProps.Width < 400 Then frmProps.Width = 400

            frmProps.StartPosition = FormStartPosition.Manual
            frmProps.TopMost = False
            frmProps.Top = grdPCFObjects.PointToScreen(New Point(0, 0)).Y
            ' Subtracting the window's own width puts it beside the form rather than over it.
            frmProps.Left = PointToScreen(New Point(0, 0)).X - frmProps.Width
            frmProps.ShowInTaskbar = False
            frmProps.Show(Me)

        End If

    End Sub

    ''' <summary>
    ''' Only grows the diagram workspace, and each axis is tested on its own. The new size is 110%
    ''' of the coordinate; for example, X = 500 against a width of 400 gives a width of 550. The
    ''' second call reads the width as it stands after the first.
    ''' </summary>
    Public Sub CheckBounds(ByVal pt As PointF)
        If pt.X > FORMWorkspace.DiagramWS.Bounds.Width Then FORMWorkspace.DiagramWS.SetBounds(0, 0, CInt(pt.X + 0.1 * pt.X), FORMWorkspace.DiagramWS.Bounds.Height)
        If pt.Y > FORMWorkspace.DiagramWS.Bounds.Height Then FORMWorkspace.DiagramWS.SetBounds(0, 0, FORMWorkspace.DiagramWS.Bounds.Width, CInt(pt.Y + 0.1 * pt.Y))
    End Sub

    ''' <summary>
    ''' Resets the grid to just its header row and seven columns. Only the check column 0 and the
    ''' assigned-type column 3 are editable.
    ''' </summary>
    Public Sub GrdPCFObjectsSetup()
        Dim iCol, iRow As Integer
        With grdPCFObjects

            .Rows = 1
            .Cols = 7
            iRow = 0
            .set_TextMatrix(iRow, 0, "")
            .set_TextMatrix(iRow, 1, "")
            ' The header of column 2 names the input source for the current FormUsage.
            Select Case FormUsage
                Case FormUsageEnum.FormUsageENumCNF
                    .set_TextMatrix(iRow, 2, "CAESAR II Object")
                Case FormUsageEnum.FormUsageENumPCF
                    .set_TextMatrix(iRow, 2, "PCF Object")
                Case FormUsageEnum.FormUsageENumEPA
                    .set_TextMatrix(iRow, 2, "EPA Net Object")
                Case FormUsageEnum.FormUsageENumGIS
                    .set_TextMatrix(iRow, 2, "GIS Object")
            End Select
            .set_TextMatrix(iRow, 3, "AFT Object")
            .set_TextMatrix(iRow, 4, "Points")
            .set_TextMatrix(iRow, 5, "Node")
            .set_TextMatrix(iRow, 6, "To Node")
            grdPCFObjects.ColumnCollection.Item(0).AllowEditing = True
            grdPCFObjects.ColumnCollection.Item(1).AllowEditing = False
            grdPCFObjects.ColumnCollection.Item(2).AllowEditing = False
            grdPCFObjects.ColumnCollection.Item(3).AllowEditing = True
            grdPCFObjects.ColumnCollection.Item(4).AllowEditing = False
            grdPCFObjects.ColumnCollection.Item(5).AllowEditing = False
            grdPCFObjects.ColumnCollection.Item(6).AllowEditing = False
            .FixedRows = 1
            .FixedCols = 0
            For iCol = 0 To 6
                .set_FixedAlignment(iCol, 3)
                .set_ColAlignment(iCol, 1)
            Next
            .set_ColAlignment(0, 4)
            .set_ColWidth(0, 18)
            .set_ColWidth(0, 18)
            .set_ColWidth(1, 30)
            ' Columns 1 and 4 are always hidden. Column 6 is hidden in every listed usage, and
            ' column 5 in all of them except the CNF usage.
            .set_ColHidden(1, True)
            .set_ColHidden(4, True)
            Select Case FormUsage
                Case FormUsageEnum.FormUsageENumCNF
                    .set_ColHidden(6, True)
                Case FormUsageEnum.FormUsageENumPCF
                    .set_ColHidden(5, True) ' for now
                    .set_ColHidden(6, True) ' for now
                Case FormUsageEnum.FormUsageENumEPA
                    .set_ColHidden(5, True) ' for now
                    .set_ColHidden(6, True) ' for now
                Case FormUsageEnum.FormUsageENumGIS
                    .set_ColHidden(5, True) ' for now
                    .set_ColHidden(6, True) ' for now
            End Select
            .set_ColWidth(2, 200)
            .AutoSizeCols(3, 7, 20)
            .SelectionMode = SelModeSettings.flexSelectionByRow
        End With
    End Sub

    ''' <summary>
    ''' Makes pointstart and pointend of the given node, then of all subsequent child nodes.
    ''' 1. Given Cnode, d.PointStart = Nothing, start recursive loop. 
    ''' 2. Given CNode is started by making its point[start fromNode].
    ''' 3. Find all CNode children and check if their pointStart is nothing, if so, make PointStart = given CNode.PointEnd
    ''' 4. Do the same as step 1 but for a child CNode. So, recursively loop through all CNodes and their children 
    '''    making pointStart = given CNode.PointEnd for the child.
    ''' 5. Nodes ending at the same node as the given CNode get PointEnd = given CNode.PointEnd and their
    '''    PointStart back along their delta.
    ''' </summary>
    ''' <param name="nd"></param>
    Friend Sub SetCnodePoints(ByVal nd As Cnode)
        ' A node with no start is placed at the origin. Its end is then the start plus its delta;
        ' for example, start (0,0,0) plus delta (10,0,5) gives end (10,0,5).
        If nd.PointStart Is Nothing Then nd.PointStart = New PCFPoint("END-POINT", 0, 0, 0, 0, nd.FromNode)
        If nd.PointEnd Is Nothing Then nd.PointEnd = New PCFPoint("END-POINT", nd.PointStart.X + nd.PointDelta.X, nd.PointStart.Y + nd.PointDelta.Y, nd.PointStart.Z + nd.PointDelta.Z, 0, nd.ToNode)
        ' Each child starts at this node's end. Because only children without a start are set, and
        ' set before the recursive call, a node is not visited twice, and loops in the connections
        ' still end.
        For Each d As Cnode In FindNextNodes(nd)
            If d.PointStart Is Nothing Then
                d.PointStart = New PCFPoint("END-POINT", nd.PointEnd.X, nd.PointEnd.Y, nd.PointEnd.Z, 0, nd.ToNode)
                SetCnodePoints(d)
            End If
        Next
        ' Nodes that share this node's ToNode end at the same point and are set back along their
        ' own delta. For example, end (10,0,5) with delta (4,0,0) gives start (6,0,5). This
        ' replaces any start such a node already had.
        For Each h As Cnode In FindNextNodeOrphans(nd)
            If h.PointEnd Is Nothing Then
                h.PointEnd = New PCFPoint("END-POINT", nd.PointEnd.X, nd.PointEnd.Y, nd.PointEnd.Z, 0, nd.ToNode)
                h.PointStart = New PCFPoint("END-POINT", h.PointEnd.X - h.PointDelta.X, h.PointEnd.Y - h.PointDelta.Y, h.PointEnd.Z - h.PointDelta.Z, 0, h.FromNode)
                SetCnodePoints(h)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Scans every node for one whose FromNode equals nd's ToNode. The order follows the
    ''' enumeration of the nodes collection.
    ''' </summary>
    Friend Function FindNextNodes(ByVal nd As Cnode) As List(Of Cnode)
        Dim retStr As New List(Of Cnode)
        For Each d As Cnode In nodes.Values
            If nd.ToNode = d.FromNode Then retStr.Add(d)

        Next
        Return retStr

    End Function

    ''' <summary>
    ''' Collects other nodes that feed the same ToNode. The reference check keeps nd itself out of
    ''' the list.
    ''' </summary>
    Friend Function FindNextNodeOrphans(ByVal nd As Cnode) As List(Of Cnode)
        Dim retStr As New List(Of Cnode)
        For Each d As Cnode In nodes.Values
            If nd Is d Then Continue For
            If nd.ToNode = d.ToNode Then retStr.Add(d)

        Next
        Return retStr

    End Function


#End Region


End Class
