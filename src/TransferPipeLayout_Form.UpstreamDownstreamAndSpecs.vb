' Works out which junction component lies at each end of every pipe by matching rounded 3D points
' between pipes and non-pipe components, and shows the result as rows in TreeList_Pipes. The
' mapping is kept in upstreamDownstreamMap (pipe index to a list whose item 0 is the upstream
' junction and item 1, when present, the downstream one or -1). SetUpstreamDownstreamMap must run
' before either tree loader; LoadPipesIntoUpstreamDownStream calls it itself and rebuilds the
' rows, while LoadJunctionLabelsIntoUpstreamDownstream only refreshes display text on rows that
' already exist. Focusing, clicking and the swap button recolour junction icons in the diagram:
' red for upstream, blue for downstream, light green to reset. The partial class also hosts a
' floating pipe-specification window built around PNL_PipeSpecs, and shows or hides the friction
' value and units controls according to the chosen friction type.
Imports System.ComponentModel
Imports MatLibArrow11
Imports Northwoods.Go
Imports Northwoods.Go.Layout
Imports System.Data.OleDb
Imports System.Runtime.CompilerServices
Imports DevExpress.XtraGrid.Views.Layout.ViewInfo
Imports DevExpress.XtraLayout.Customization
Imports DevExpress.XtraTreeList.Nodes
Imports System.Numerics
Imports DevExpress.XtraEditors
Imports System.Windows.Forms.VisualStyles
Imports AFT
Imports System.Windows.Forms.DataVisualization.Charting
Partial Class TransferPipeLayout_Form
    Inherits Form

    ''' <summary>
    ''' Builds the label for an upstream or downstream cell from the component type and its unique
    ''' index; for example, a Bend with index 7 gives "Elbow 7". Pipe, None and any type not listed
    ''' add no name, so the result is just a space and the index.
    ''' </summary>
    Private Function GetJctDisplayString(obj As TempJct) As String
        Dim tmpStrng As String = ""
        Select Case obj.PCFObj.PCFObjectType
            Case PCFObjectTypeEnum.Pipe, PCFObjectTypeEnum.None
            Case PCFObjectTypeEnum.Tee
                tmpStrng = "Tee"

            Case PCFObjectTypeEnum.Bend, PCFObjectTypeEnum.Elbow
                tmpStrng = "Elbow"

            Case PCFObjectTypeEnum.Branch
                tmpStrng = "Branch"

            Case PCFObjectTypeEnum.CheckValve
                tmpStrng = "Check Valve"

            Case PCFObjectTypeEnum.ControlValve
                tmpStrng = "Control Valve"

            Case PCFObjectTypeEnum.HeatExch
                tmpStrng = "Heat Exchanger"

            Case PCFObjectTypeEnum.Pump
                tmpStrng = "Pump"

            Case PCFObjectTypeEnum.Reducer
                tmpStrng = "Area Change"

            Case PCFObjectTypeEnum.Spray
                tmpStrng = "Spray"

            Case PCFObjectTypeEnum.Tank
                tmpStrng = "Tank"

            Case PCFObjectTypeEnum.Valve
                tmpStrng = "Valve"

            Case PCFObjectTypeEnum.ReliefValve
                tmpStrng = "Relief Valve"

        End Select

        Return tmpStrng & " " & obj.PCFObj.PCFUniqueIndex
    End Function


    ''' <summary>
    ''' Refreshes only the upstream and downstream display text on rows already in TreeList_Pipes;
    ''' it neither rebuilds the map nor adds rows, so it relies on the map and rows being current.
    ''' </summary>
    Private Sub LoadJunctionLabelsIntoUpstreamDownstream()
        If PCFObjs IsNot Nothing Then
            For Each kvp In PCFObjs
                Select Case kvp.PCFObjectType
                    Case PCFObjectTypeEnum.Pipe
                        If upstreamDownstreamMap.Keys.Contains(kvp.PCFUniqueIndex) = True Then

                            If upstreamDownstreamMap(kvp.PCFUniqueIndex).Count >= 1 Then
                                ' Rows are found through the JctUniqueIndex field, which
                                ' LoadPipesIntoUpstreamDownStream fills with the pipe's own index.
                                Dim cNode = TreeList_Pipes.FindNodeByFieldValue("JctUniqueIndex", kvp.PCFUniqueIndex)

                                'the map will have an upstream, and should have a downstream jct; 
                                If upstreamDownstreamMap(kvp.PCFUniqueIndex).Count >= 2 Then
                                    ' An index that is not a key of TempObjects is shown as
                                    ' "None".
                                    Dim toUpstreamDisplay As String = "None"
                                    If TempObjects.ContainsKey(upstreamDownstreamMap(kvp.PCFUniqueIndex)(0)) Then
                                        toUpstreamDisplay = GetJctDisplayString(TempObjects(upstreamDownstreamMap(kvp.PCFUniqueIndex)(0)))
                                    End If


                                    Dim toDownStreamDisplay As String = "None"
                                    If TempObjects.ContainsKey(upstreamDownstreamMap(kvp.PCFUniqueIndex)(1)) Then
                                        toDownStreamDisplay = GetJctDisplayString(TempObjects(upstreamDownstreamMap(kvp.PCFUniqueIndex)(1)))
                                    End If

                                    cNode.SetValue(cl_UpstreamDisplay, toUpstreamDisplay)
                                    cNode.SetValue(Cl_DownstreamDisplay, toDownStreamDisplay)

                                Else
                                    ' A list with a single entry means the same junction was
                                    ' matched at both ends and was collapsed by the
                                    ' de-duplication, so no distinct downstream exists.
                                    cNode.SetValue(Cl_DownstreamDisplay, "None")

                                    Dim toUpstreamDisplay As String = "None"
                                    If TempObjects.ContainsKey(upstreamDownstreamMap(kvp.PCFUniqueIndex)(0)) Then
                                        toUpstreamDisplay = GetJctDisplayString(TempObjects(upstreamDownstreamMap(kvp.PCFUniqueIndex)(0)))
                                    End If
                                    cNode.SetValue(cl_UpstreamDisplay, toUpstreamDisplay)


                                End If
                            End If

                        End If

                    Case Else
                End Select
            Next
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the connectivity map, then recreates one row per pipe that touches at least one
    ''' junction; pipes with no matching point get no row.
    ''' </summary>
    Private Sub LoadPipesIntoUpstreamDownStream()
        SetUpstreamDownstreamMap()
        TreeList_Pipes.Nodes.Clear()
        If PCFObjs IsNot Nothing Then
            For Each kvp In PCFObjs
                Select Case kvp.PCFObjectType
                    Case PCFObjectTypeEnum.Pipe
                        If upstreamDownstreamMap.Keys.Contains(kvp.PCFUniqueIndex) = True Then
                            If upstreamDownstreamMap(kvp.PCFUniqueIndex).Count >= 1 Then
                                Dim cNode = TreeList_Pipes.Nodes.Add({"Pipe " & kvp.PCFUniqueIndex})
                                'the map will have an upstream, and should have a downstream jct; 
                                If upstreamDownstreamMap(kvp.PCFUniqueIndex).Count >= 2 Then
                                    Dim toUpstreamDisplay As String = "None"
                                    If TempObjects.ContainsKey(upstreamDownstreamMap(kvp.PCFUniqueIndex)(0)) Then
                                        toUpstreamDisplay = GetJctDisplayString(TempObjects(upstreamDownstreamMap(kvp.PCFUniqueIndex)(0)))
                                    End If


                                    Dim toDownStreamDisplay As String = "None"
                                    If TempObjects.ContainsKey(upstreamDownstreamMap(kvp.PCFUniqueIndex)(1)) Then
                                        toDownStreamDisplay = GetJctDisplayString(TempObjects(upstreamDownstreamMap(kvp.PCFUniqueIndex)(1)))
                                    End If

                                    ' The raw indices are stored beside the display text because
                                    ' selection, colouring and swapping all look junctions up by
                                    ' these stored values.
                                    cNode.SetValue(cl_Upstream, upstreamDownstreamMap(kvp.PCFUniqueIndex)(0))
                                    cNode.SetValue(cl_Downstream, upstreamDownstreamMap(kvp.PCFUniqueIndex)(1))
                                    cNode.SetValue(cl_UpstreamDisplay, toUpstreamDisplay)
                                    cNode.SetValue(Cl_DownstreamDisplay, toDownStreamDisplay)

                                Else
                                    cNode.SetValue(Cl_DownstreamDisplay, "None")
                                    ' -1 marks a pipe with no distinct downstream junction, so
                                    ' later lookups in TempObjects find nothing to colour.
                                    cNode.SetValue(cl_Downstream, -1)

                                    Dim toUpstreamDisplay As String = "None"
                                    If TempObjects.ContainsKey(upstreamDownstreamMap(kvp.PCFUniqueIndex)(0)) Then
                                        toUpstreamDisplay = GetJctDisplayString(TempObjects(upstreamDownstreamMap(kvp.PCFUniqueIndex)(0)))
                                    End If
                                    cNode.SetValue(cl_Upstream, upstreamDownstreamMap(kvp.PCFUniqueIndex)(0))
                                    cNode.SetValue(cl_UpstreamDisplay, toUpstreamDisplay)

                                End If

                                ' Keeps the pipe's own index on the row for selection, scrolling
                                ' and redraw of the pipe.
                                cNode.SetValue(cl_JctUniqueIndex, kvp.PCFUniqueIndex)

                            End If
                        End If

                    Case Else
                        Exit Select
                End Select
            Next
        End If
    End Sub


    Private Sub BTN_UpstreamDownstream_Click(sender As Object, e As EventArgs) Handles BTN_UpstreamDownstream.Click
        upstreamDownStreamClick()
    End Sub

    Private Sub BTN_CloseUpstreamDownstream_Click(sender As Object, e As EventArgs) Handles BTN_CloseUpstreamDownstream.Click
        ' Closes the upstream/downstream window only if it has been created.
        If frmUpstreamDownstream IsNot Nothing Then
            frmUpstreamDownstream.Close()
        End If
    End Sub
    ''' <summary>
    ''' Builds upstreamDownstreamMap in two passes: first every point of each non-pipe component is
    ''' indexed by its coordinates rounded to two decimals, then each pipe point is looked up in
    ''' that index. Rounding lets near-equal points match, e.g. 1.004 and 0.996 both become 1.00,
    ''' while 1.004 and 1.006 become 1.00 and 1.01 and do not match.
    ''' </summary>
    Private Sub SetUpstreamDownstreamMap()

        upstreamDownstreamMap.Clear()

        ' Several components can share one rounded point, so each key holds a list of component
        ' indices.
        Dim jctPointMap As New Dictionary(Of Tuple(Of Single, Single, Single), List(Of Integer))

        For Each kvp In PCFObjs
            Select Case kvp.PCFObjectType
                Case PCFObjectTypeEnum.Pipe, PCFObjectTypeEnum.None
                    'could do all components but easier, the incorrect junctions with get overwritten 
                    GoTo SKIP
                Case Else

                    For Each pt In kvp.PCFPoints

                        Dim ptTuple = New Tuple(Of Single, Single, Single)(Math.Round(pt.X, 2), Math.Round(pt.Y, 2), Math.Round(pt.Z, 2))

                        If jctPointMap.ContainsKey(ptTuple) = False Then
                            jctPointMap.Add(ptTuple, New List(Of Integer))
                        End If

                        jctPointMap(ptTuple).Add(kvp.PCFUniqueIndex)
                    Next

            End Select


SKIP:
        Next


        For Each kvp In PCFObjs
            Select Case kvp.PCFObjectType
                Case PCFObjectTypeEnum.Pipe

                    For Each pt In kvp.PCFPoints
                        Dim ptTuple = New Tuple(Of Single, Single, Single)(Math.Round(pt.X, 2), Math.Round(pt.Y, 2), Math.Round(pt.Z, 2))

                        If jctPointMap.ContainsKey(ptTuple) = True Then

                            ' The first junction met, in the order of the pipe's points, becomes
                            ' item 0 with -1 in item 1; every later match overwrites item 1, so
                            ' with several junctions the downstream is the last one matched.
                            ' Example: point A meets tee 3 and point B meets valve 8, giving [3,
                            ' 8]; if only B meets valve 8, the result is [8, -1].
                            For Each jctIndex In jctPointMap(ptTuple)

                                If upstreamDownstreamMap.Keys.Contains(kvp.PCFUniqueIndex) = False Then
                                    upstreamDownstreamMap(kvp.PCFUniqueIndex) = New List(Of Integer)
                                    upstreamDownstreamMap(kvp.PCFUniqueIndex).Add(jctIndex)
                                    upstreamDownstreamMap(kvp.PCFUniqueIndex).Add(-1)
                                Else
                                    'this assumes just one other point is in common with the current pipe
                                    If upstreamDownstreamMap(kvp.PCFUniqueIndex).Count > 1 Then
                                        upstreamDownstreamMap(kvp.PCFUniqueIndex)(1) = jctIndex
                                    End If

                                End If
                            Next
                        End If
                    Next

                Case Else
            End Select

        Next


        ' The keys are copied first because the dictionary's values are replaced inside the loop.
        Dim keyList As New List(Of Integer)(upstreamDownstreamMap.Keys)

        For Each key In keyList
            ' Removes repeated indices, so a pipe whose two ends matched the same junction, [5,
            ' 5], drops to a single entry; the loaders treat that as having no downstream.
            upstreamDownstreamMap(key) = New List(Of Integer)(New HashSet(Of Integer)(upstreamDownstreamMap(key)))
        Next


    End Sub

    ''' <summary>
    ''' Resets the junction icons of every top-level row to light green, then colours the focused
    ''' pipe's upstream junction red and downstream junction blue, and selects the pipe in the
    ''' diagram.
    ''' </summary>
    Private Sub TreeList_Pipes_SelectionChange(sender As Object, e As EventArgs) Handles TreeList_Pipes.FocusedNodeChanged


        '' if a component is a main component, then the temp objects will only be destined to the main's - clear all the jct colors
        For Each kvp As DevExpress.XtraTreeList.Nodes.TreeListNode In TreeList_Pipes.Nodes
            If TempObjects.ContainsKey(kvp.GetValue(cl_Downstream)) Then
                ' OriginalJunctionType is passed through CStr and back through CInt to index the
                ' toolbox data for that junction type.
                Dim tempJctType = CStr(CType(TempObjects(kvp.GetValue(cl_Downstream)), TempJct).OriginalJunctionType)
                CType(TempObjects(kvp.GetValue(cl_Downstream)), TempJct).Image = Junction_Mod.GetJunctionIcon(CInt(tempJctType), ComponentData.ToolboxData(CInt(tempJctType)).UserDefaultIcon, ComponentData.ToolboxData(CInt(tempJctType)).UserDefaultRotation, Color.LightGreen, False)
            End If

            If TempObjects.ContainsKey(kvp.GetValue(cl_Upstream)) Then
                Dim tempJctType = CStr(CType(TempObjects(kvp.GetValue(cl_Upstream)), TempJct).OriginalJunctionType)
                CType(TempObjects(kvp.GetValue(cl_Upstream)), TempJct).Image = Junction_Mod.GetJunctionIcon(CInt(tempJctType), ComponentData.ToolboxData(CInt(tempJctType)).UserDefaultIcon, ComponentData.ToolboxData(CInt(tempJctType)).UserDefaultRotation, Color.LightGreen, False)
            End If
        Next
        Dim tmpNode As DevExpress.XtraTreeList.Nodes.TreeListNode = TreeList_Pipes.FocusedNode

        ' With no focused row the icons stay in their reset colours and the diagram selection is
        ' left untouched.
        If tmpNode Is Nothing Then Exit Sub

        FORMWorkspace.DiagramWS.Selection.Clear()


        If TempObjects IsNot Nothing Then


            If TempObjects.ContainsKey(tmpNode.GetValue(cl_Upstream)) Then
                Dim tempJctType = CStr(CType(TempObjects(tmpNode.GetValue(cl_Upstream)), TempJct).OriginalJunctionType)
                ' The alpha of 75 keeps the icon visible under the tint; the same red and blue are
                ' used in the tree cells drawn by TreeList_CustomDrawNodeCell.
                CType(TempObjects(tmpNode.GetValue(cl_Upstream)), TempJct).Image = Junction_Mod.GetJunctionIcon(CInt(tempJctType), ComponentData.ToolboxData(CInt(tempJctType)).UserDefaultIcon, ComponentData.ToolboxData(CInt(tempJctType)).UserDefaultRotation, Color.FromArgb(75, Color.Red), False)
            End If

            If TempObjects.ContainsKey(tmpNode.GetValue(cl_Downstream)) Then
                Dim tempJctType = CStr(CType(TempObjects(tmpNode.GetValue(cl_Downstream)), TempJct).OriginalJunctionType)

                CType(TempObjects(tmpNode.GetValue(cl_Downstream)), TempJct).Image = Junction_Mod.GetJunctionIcon(CInt(tempJctType), ComponentData.ToolboxData(CInt(tempJctType)).UserDefaultIcon, ComponentData.ToolboxData(CInt(tempJctType)).UserDefaultRotation, Color.FromArgb(75, Color.Blue), False)

            End If

            ' The value passed is the pipe's index, not a junction's.
            SelectTempObject(CInt(tmpNode.GetValue(cl_JctUniqueIndex)))

        End If

    End Sub

    ''' <summary>
    ''' Tints the upstream and downstream display cells of selected rows red and blue, so they match
    ''' the junction icon colours in the diagram.
    ''' </summary>
    Private Sub TreeList_CustomDrawNodeCell(sender As Object, e As DevExpress.XtraTreeList.CustomDrawNodeCellEventArgs) Handles TreeList_Pipes.CustomDrawNodeCell
        If e.Node.IsSelected Then
            If e.Column Is cl_UpstreamDisplay Then
                e.Appearance.BackColor = Color.FromArgb(64, Color.Red)
            ElseIf e.Column Is Cl_DownstreamDisplay Then
                e.Appearance.BackColor = Color.FromArgb(64, Color.Blue)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Scrolls the diagram so the pipe of the clicked row is in view; rows whose index is not in
    ''' TempObjects are ignored.
    ''' </summary>
    Private Sub rowClick(sender As Object, e As DevExpress.XtraTreeList.RowClickEventArgs) Handles TreeList_Pipes.RowClick
        Dim tmpJctKey As Integer = CInt(e.Node.GetValue(cl_JctUniqueIndex))
        If TempObjects.ContainsKey(tmpJctKey) Then
            FORMWorkspace.DiagramWS.ScrollRectangleToVisible(TempObjects(tmpJctKey).Bounds)
        End If
    End Sub

    ''' <summary>
    ''' Swaps the upstream and downstream index and display values on the focused row, then
    ''' recolours the junctions so the new upstream is red and the new downstream is blue. Only the
    ''' row changes: upstreamDownstreamMap is untouched, and LoadPipesIntoUpstreamDownStream
    ''' recomputes it from geometry, so a rebuild restores the original order.
    ''' </summary>
    Private Sub RepositoryButtonEdit_Clicked(sender As Object, e As EventArgs) Handles RepositoryItemButtonEdit1.Click
        Dim tmpNode = TreeList_Pipes.FocusedNode
        Dim tmpUpstream As Integer = CInt(tmpNode.GetValue(cl_Upstream))
        ' tmpDnstream holds the old upstream display text, which becomes the new downstream text.
        Dim tmpDnstream As String = CStr(tmpNode.GetValue(cl_UpstreamDisplay))

        tmpNode.SetValue(cl_Upstream, tmpNode.GetValue(cl_Downstream))
        tmpNode.SetValue(cl_UpstreamDisplay, tmpNode.GetValue(Cl_DownstreamDisplay))

        tmpNode.SetValue(cl_Downstream, tmpUpstream)
        tmpNode.SetValue(Cl_DownstreamDisplay, tmpDnstream)

        ' If the old downstream was -1, the new upstream finds no object and is not recoloured,
        ' while the old upstream turns blue as the downstream.
        If TempObjects.ContainsKey(tmpNode.GetValue(cl_Upstream)) Then
            Dim tempJctType = CStr(CType(TempObjects(tmpNode.GetValue(cl_Upstream)), TempJct).OriginalJunctionType)
            CType(TempObjects(tmpNode.GetValue(cl_Upstream)), TempJct).Image = Junction_Mod.GetJunctionIcon(CInt(tempJctType), ComponentData.ToolboxData(CInt(tempJctType)).UserDefaultIcon, ComponentData.ToolboxData(CInt(tempJctType)).UserDefaultRotation, Color.FromArgb(75, Color.Red), False)
        End If

        If TempObjects.ContainsKey(tmpNode.GetValue(cl_Downstream)) Then
            Dim tempJctType = CStr(CType(TempObjects(tmpNode.GetValue(cl_Downstream)), TempJct).OriginalJunctionType)
            CType(TempObjects(tmpNode.GetValue(cl_Downstream)), TempJct).Image = Junction_Mod.GetJunctionIcon(CInt(tempJctType), ComponentData.ToolboxData(CInt(tempJctType)).UserDefaultIcon, ComponentData.ToolboxData(CInt(tempJctType)).UserDefaultRotation, Color.FromArgb(75, Color.Blue), False)

        End If

        Dim pipeIndex As Integer = CInt(tmpNode.GetValue(cl_JctUniqueIndex))
        If TempObjects.ContainsKey(pipeIndex) Then
            ' Redraws the pipe after the change and brings it into view.
            CType(TempObjects(pipeIndex), TempPipe).InvalidateViews()
            FORMWorkspace.DiagramWS.ScrollRectangleToVisible(TempObjects(pipeIndex).Bounds)
        End If

    End Sub

    ''' <summary>
    ''' Declared WithEvents so the Load and FormClosing handlers below attach to whichever instance
    ''' is currently assigned; a new Form is created whenever the previous one has been disposed.
    ''' </summary>
    Private WithEvents frmPipeSpecs As Form

    ''' <summary>
    ''' Toggles the pipe-specification window: a visible window is hidden; otherwise the shared
    ''' panel is placed in it, the window is positioned and filled, and it is shown owned by this
    ''' form.
    ''' </summary>
    Private Sub BTN_EditPipeSpecs_Click(sender As Object, e As EventArgs) Handles BTN_EditPipeSpecs.Click

        If frmPipeSpecs Is Nothing OrElse frmPipeSpecs.IsDisposed Then
            frmPipeSpecs = New Form()
            frmPipeSpecs.Text = "Piping Material Specification"
        End If

        Dim ExistingPipeSpec As Boolean = False

        ' The warning is shown when any object already carries a material other than blank or
        ' "(User Specified)".
        For Each tmpObj In PCFObjs
            If tmpObj.PipeRENVEVIAMaterial <> "" AndAlso tmpObj.PipeRENVEVIAMaterial <> "(User Specified)" Then
                ExistingPipeSpec = True
                Exit For
            End If
        Next

        If frmPipeSpecs.Visible = True Then
            frmPipeSpecs.Hide()
            Exit Sub
        End If

        frmPipeSpecs.Padding = New Padding(1)

        frmPipeSpecs.Controls.Add(PNL_PipeSpecs)

        PNL_PipeSpecs.Visible = True
        PNL_PipeSpecs.Dock = DockStyle.Fill

        frmPipeSpecs.ShowIcon = False
        frmPipeSpecs.FormBorderStyle = FormBorderStyle.FixedSingle
        frmPipeSpecs.MinimizeBox = False
        frmPipeSpecs.MaximizeBox = False
        frmPipeSpecs.ControlBox = True
        frmPipeSpecs.Width = 430
        frmPipeSpecs.Height = 380

        frmPipeSpecs.StartPosition = FormStartPosition.Manual
        frmPipeSpecs.TopMost = False

        ' Aligns the window's top with the upstream/downstream button and its right edge with this
        ' form's client left edge, so it opens just to the left of the form.
        frmPipeSpecs.Top = BTN_UpstreamDownstream.PointToScreen(New Point(0, 0)).Y
        frmPipeSpecs.Left = PointToScreen(New Point(0, 0)).X - frmPipeSpecs.Width
        frmPipeSpecs.ShowInTaskbar = False
        If ExistingPipeSpec = True Then
            PIC_LinkMaterialsWarning.Visible = True
            LBL_LinkMaterialsWarning.Visible = True
        Else
            PIC_LinkMaterialsWarning.Visible = False
            LBL_LinkMaterialsWarning.Visible = False
        End If
        ' Called directly because a Form raises Load only before it is first shown; a hidden
        ' window that is shown again would otherwise keep stale values.
        frmPipeSpecs_Load(Me, Nothing)
        frmPipeSpecs.Show(Me)
    End Sub

    Private Sub BTN_ClosePipeSpecs_Click(sender As Object, e As EventArgs) Handles BTN_ClosePipeSpecs.Click
        If frmPipeSpecs IsNot Nothing Then
            frmPipeSpecs.Close()
        End If
    End Sub

    ''' <summary>
    ''' Transfers the edited spec data before the window goes away, then removes PNL_PipeSpecs so it
    ''' is not disposed together with the form and can be placed in the next instance.
    ''' </summary>
    Private Sub frmPipeSpecs_FormClosing(sender As Object, e As FormClosingEventArgs) Handles frmPipeSpecs.FormClosing
        TransferSpecData()
        frmPipeSpecs.Controls.Remove(PNL_PipeSpecs)
    End Sub

    ''' <summary>
    ''' Fills the spec controls from the first piping spec, while PipeSpecFormLoading stays True
    ''' until every control is set. Setting CMB_PipeSpec.SelectedIndex to 0 requires PipingSpecs to
    ''' contain at least one key.
    ''' </summary>
    Private Sub frmPipeSpecs_Load(sender As Object, e As EventArgs) Handles frmPipeSpecs.Load
        If PCFObjs Is Nothing Then Exit Sub
        PipeSpecFormLoading = True

        LoadSpecsIntoCombo()

        CMB_PipeSpec.SelectedIndex = 0

        ' A roughness of 0 is shown as an empty box; any other value goes through Str, which puts
        ' a leading space before non-negative numbers.
        TXT_Friction.Text = If(PCFObjs.PipingSpecs(CStr(CMB_PipeSpec.SelectedItem)).RoughnessVal = 0,
        "",
        Str(PCFObjs.PipingSpecs(CType(CMB_PipeSpec.SelectedItem, String)).RoughnessVal))

        Pipe_Mod.Load_Roughness_Text(CMB_FrictionType)

        ' If the stored roughness type is not found in the list, no name is selected and the first
        ' entry is used instead.
        CMB_FrictionType.SelectedIndex = CMB_FrictionType.RENVEVIAListGetIndex(CInt(PCFObjs.PipingSpecs(CType(CMB_PipeSpec.SelectedItem, String)).RoughnessType))
        If CMB_FrictionType.RENVEVIAListSelectedNameText = "" Then CMB_FrictionType.SelectedIndex = 0

        ' Type 10 uses resistance units; every other type uses diameter units, matching the choice
        ' made in CMB_FrictionType_SelectedIndexChanged.
        If CMB_FrictionType.RENVEVIAListSelectedValue = 10 Then
            Load_Resistance_Units(CMB_FrictionUnits)
        Else
            Units_Mod.Load_Diameter_Units(CMB_FrictionUnits)
        End If


        Change_ComboBox_ListIndex(CMB_FrictionUnits, PCFObjs.PipingSpecs(CType(CMB_PipeSpec.SelectedItem, String)).RoughnessUnits, False, False, False)
        ' Falls back to the first unit when the stored units are not in the list.
        If CMB_FrictionUnits.RENVEVIAListSelectedNameText = "" Then CMB_FrictionUnits.SelectedIndex = 0

        PipeSpecFormLoading = False
    End Sub

    ''' <summary>
    ''' Spec names are added in the dictionary's key order, so index 0 in the frmPipeSpecs_Load
    ''' handler is the first key.
    ''' </summary>
    Private Sub LoadSpecsIntoCombo()
        CMB_PipeSpec.Items.Clear()
        For Each pcfSpec In PCFObjs.PipingSpecs.Keys
            CMB_PipeSpec.Items.Add(pcfSpec)
        Next
    End Sub

    ''' <summary>
    ''' Shows or hides the friction value and units controls for the chosen friction type; no
    ''' selection is treated as type 0. The handler also runs when frmPipeSpecs_Load sets
    ''' SelectedIndex in code, so the units list may be loaded there as well.
    ''' </summary>
    Private Sub CMB_FrictionType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_FrictionType.SelectedIndexChanged
        Dim item As Integer
        If CMB_FrictionType.SelectedItem Is Nothing Then
            item = 0
        Else
            item = CMB_FrictionType.RENVEVIAListSelectedValue
        End If

        ' BindStart and BindEnd bracket the reload of the units list.
        CMB_FrictionUnits.BindStart()
        Select Case item
            Case 0
                TXT_Friction.Visible = True
                CMB_FrictionUnits.Visible = True
                ' A literal "0" is cleared so the box shows empty rather than zero.
                If TXT_Friction.Text = "0" Then TXT_Friction.Text = ""
                Load_Diameter_Units(CMB_FrictionUnits)

            Case 10
                TXT_Friction.Visible = True
                CMB_FrictionUnits.Visible = True
                If TXT_Friction.Text = "0" Then TXT_Friction.Text = ""
                Load_Resistance_Units(CMB_FrictionUnits)

            ' These types take a value but no units.
            Case 1, 3, 4
                TXT_Friction.Visible = True
                If TXT_Friction.Text = "0" Then TXT_Friction.Text = ""
                CMB_FrictionUnits.Visible = False

            ' These types take no value, so the text is cleared and both controls are hidden; a
            ' value outside 0 to 10 matches no case and leaves visibility as it was.
            Case 2, 5, 6, 7, 8, 9
                TXT_Friction.Text = ""
                TXT_Friction.Visible = False
                CMB_FrictionUnits.Visible = False

        End Select
        CMB_FrictionUnits.BindEnd()


    End Sub

End Class
