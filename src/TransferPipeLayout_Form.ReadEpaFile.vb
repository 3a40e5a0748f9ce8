' Imports an EPANET network file into the form's PCFObjs collection, then lets the user override
' each imported element's type through a grid and mirrors those choices on the diagram.
' ReadEPAFile first creates one node object per junction, tank, reservoir, pump, valve or emitter,
' stored by junction number in a sorted dictionary. It then creates one pipe object per link,
' whose points run from the upstream node's centre point through the link's vertices to the
' downstream node's centre point. The grid's AfterEdit handler turns the chosen type text into
' PCFObjectTypeOverride and then calls CheckSelections, which updates the diagram selection, pipe
' visibility and node icons. Grid row i is paired with TempObjects key i - 1 throughout, so row
' order and TempObjects keys must stay aligned.
Option Strict Off
Option Explicit On

Imports Northwoods.Go
Imports System.Math
Imports System.IO
Imports Northwoods.Go.Layout
Imports C1.Win.C1Report
Imports EGIS.ShapeFileLib
Imports EGIS.Projections
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraBars.Docking
Imports Microsoft.Win32
Imports DevExpress.XtraCharts
Imports System.Windows.Forms
Imports System.Reflection
Imports System.CodeDom.Compiler
Imports System.Runtime.Remoting.Messaging
Imports System.Security
Imports C1.C1Preview
Imports VB = Microsoft.VisualBasic
Imports C1.Win.C1FlexGrid.Classic
Imports System.Linq
Imports DevExpress.XtraEditors.Repository
Imports System.Security.Cryptography
Imports DevExpress.Data.Extensions
Imports ParametricDataDotNetStandard
Imports DevExpress.XtraTreeList

Partial Class TransferPipeLayout_Form
    Inherits System.Windows.Forms.Form


#Region "DialogControls"

    ''' <summary>
    ''' Rebuilds PCFObjs from sFile in two passes. Nodes are built first so that the pipe pass can
    ''' look up each endpoint's coordinates by junction number. Each pass has its own Try, so a
    ''' failure in the node pass still lets the pipe pass run, and FinalizePFCProperties runs after
    ''' both passes once the file has been opened.
    ''' </summary>
    Public Sub ReadEPAFile(ByVal sFile As String)


        ' Prompt the user to specify the file
        If sFile = "" Then
            ' An empty path returns before PCFObjs is cleared, so the previous import stays in
            ' place.
            Exit Sub
        End If

        Dim lst As List(Of PCFObject)
        Dim EpaJct As EPANetFile.EPA_CommonJct()
        Dim EPA_Unit As EPA_UnitType
        Dim msg As String
        Dim J1 As Integer
        Dim jctType As JunctionTypeEnum
        Dim TransferPt As PointF
        Dim objB As PCFObject

        ' Objects from any earlier import are dropped here, even if parsing below fails.
        Me.PCFObjs.Clear()
        lst = New List(Of PCFObject)

        ' EPA is a form-level member, so the parsed model stays reachable after this method
        ' returns.
        EPA = New EPANetFile(sFile)

        ' Both loops below treat this array as 1-based and never read element 0.
        EpaJct = EPA.EPAInfo.GetCommonJcts 'combined collection of junctions, pumps, valves
        ' EPA_Unit only decides whether elevations are labelled feet or meters.
        EPA_Unit = Me.EPA_GetUnitType(EPA.EPAInfo.options.Units)

        Dim NumJcts As Integer = EpaJct.Length - 1
        Dim idx As Integer = 0
        Dim NumPipes As Integer = EPA.EPAInfo.GetNumPipes - 1
        Dim NoConnectionNumPipes As Integer = 0
        Dim NumTanks As Integer = 0
        Dim JunctionErrorMessages As New List(Of String)
        ' Maps an EPANET junction number to the node object made for it. Only the first object for
        ' a number is stored, and the pipe pass reads endpoint coordinates from here.
        Dim junctiondictionary As New SortedDictionary(Of Integer, PCFObject)

        Try

            For J1 = 1 To EpaJct.Length - 1 '1-based junctions list; index 0 is empty
                TransferPt = New PointF(EpaJct(J1).X, EpaJct(J1).Y)
                Dim originalPoint As PointF = New PointF(TransferPt.X, TransferPt.Y)
                ' The dead-end and assigned-flow tests are computed for every entry, but only the
                ' plain junction case uses them.
                Dim ddEnd As Boolean = EPA_IsDeadEnd(EpaJct(J1).Number, EPA.EPAInfo)
                Dim assignedFlowExists As Boolean = EPA_IsAssignedFlow(EpaJct(J1).Number, EPA.EPAInfo)
                Dim pObj As New PCFObject(PCFObjectTypeEnum.None)
                ' Example: a dead-end junction with BaseDemand -5 becomes FLOW_KNOWN /
                ' AssignedPressure and keeps a demand of 5. With BaseDemand 0 it becomes DEAD_END
                ' instead.
                Select Case EpaJct(J1).Type
                    Case EPANetFile.EPA_JunctionTypes.Jct
                        ' The dead-end test is checked before the assigned-flow and name tests, so
                        ' a dead-end junction named "Heat Exchanger" is still classed as dead end
                        ' or flow known.
                        If ddEnd Then
                            If EpaJct(J1).jct.BaseDemand <> 0 Then
                                jctType = JunctionTypeEnum.FLOW_KNOWN
                                pObj.PCFObjectType = PCFObjectTypeEnum.AssignedPressure
                                ' This call comes before Abs rewrites BaseDemand in the EpaJct
                                ' entry.
                                Call EPA_CheckAssignedFlowPipeDirection(EpaJct(J1).Number, EPA.EPAInfo)
                                EpaJct(J1).jct.BaseDemand = Abs(EpaJct(J1).jct.BaseDemand)
                            Else
                                jctType = JunctionTypeEnum.DEAD_END
                                pObj.PCFObjectType = PCFObjectTypeEnum.DeadEnd
                            End If
                        ElseIf assignedFlowExists And EpaJct(J1).jct.BaseDemand <> 0 Then
                            'pipes with assigned flow direction and a number in the flow column are considered flow known points. 0 flow is ignored
                            jctType = JunctionTypeEnum.FLOW_KNOWN
                            pObj.PCFObjectType = PCFObjectTypeEnum.AssignedPressure
                            'check to ensure that the from-to pipes flow in the direction the user set
                            Call EPA_CheckAssignedFlowPipeDirection(EpaJct(J1).Number, EPA.EPAInfo)
                            'get the absolute value of base demand
                            EpaJct(J1).jct.BaseDemand = Abs(EpaJct(J1).jct.BaseDemand)
                        ElseIf EpaJct(J1).Name.Contains("Heat Exchanger") Then
                            jctType = JunctionTypeEnum.HEAT_EXCH
                            pObj.PCFObjectType = PCFObjectTypeEnum.HeatExch
                        Else
                            jctType = JunctionTypeEnum.BRANCH
                            pObj.PCFObjectType = PCFObjectTypeEnum.Branch
                        End If
                    ' A tank is only counted when GetAppNumber returns 1 and XTSEnabled is false.
                    ' The count drives the warning shown after the loop. Reservoirs map to the
                    ' same Tank type but are never counted.
                    Case EPANetFile.EPA_JunctionTypes.Tank
                        jctType = JunctionTypeEnum.TANK
                        pObj.PCFObjectType = PCFObjectTypeEnum.Tank
                        msg = ""
                        If GetAppNumber(msg) = 1 And Not XTSEnabled Then
                            NumTanks += 1
                        End If
                    Case EPANetFile.EPA_JunctionTypes.Reservoir
                        jctType = JunctionTypeEnum.TANK
                        pObj.PCFObjectType = PCFObjectTypeEnum.Tank
                    Case EPANetFile.EPA_JunctionTypes.Pump
                        jctType = JunctionTypeEnum.PUMP
                        pObj.PCFObjectType = PCFObjectTypeEnum.Pump
                    Case EPANetFile.EPA_JunctionTypes.Valve
                        ' FCV, PBV, PRV and PSV all become CONTROL_VALVE with distinct object
                        ' types. GPV and TCV both become a plain Valve, and CV becomes a check
                        ' valve. Any other valve type leaves pObj at None.
                        Select Case EpaJct(J1).valve.ValveType
                            Case EPANetFile.EPA_ValveTypes.FCV
                                jctType = JunctionTypeEnum.CONTROL_VALVE
                                pObj.PCFObjectType = PCFObjectTypeEnum.ControlValveFCV
                            Case EPANetFile.EPA_ValveTypes.GPV
                                jctType = JunctionTypeEnum.VALVE
                                pObj.PCFObjectType = PCFObjectTypeEnum.Valve
                            Case EPANetFile.EPA_ValveTypes.PBV
                                jctType = JunctionTypeEnum.CONTROL_VALVE
                                pObj.PCFObjectType = PCFObjectTypeEnum.ControlValve
                            Case EPANetFile.EPA_ValveTypes.PRV
                                jctType = JunctionTypeEnum.CONTROL_VALVE
                                pObj.PCFObjectType = PCFObjectTypeEnum.ControlValvePRV
                            Case EPANetFile.EPA_ValveTypes.PSV
                                jctType = JunctionTypeEnum.CONTROL_VALVE
                                pObj.PCFObjectType = PCFObjectTypeEnum.ControlValvePSV
                            Case EPANetFile.EPA_ValveTypes.TCV
                                jctType = JunctionTypeEnum.VALVE
                                pObj.PCFObjectType = PCFObjectTypeEnum.Valve
                            Case EPANetFile.EPA_ValveTypes.CV
                                jctType = JunctionTypeEnum.CHECK_VALVE
                                pObj.PCFObjectType = PCFObjectTypeEnum.CheckValve
                        End Select
                    Case EPANetFile.EPA_JunctionTypes.Emitter
                        jctType = JunctionTypeEnum.SPRAY
                        pObj.PCFObjectType = PCFObjectTypeEnum.Spray
                End Select
                ' Each node gets exactly one CENTRE-POINT at its EPANET coordinates. The pipe pass
                ' reads PCFPoints item 0 as that point.
                Dim p1 As PCFPoint = New PCFPoint("CENTRE-POINT", 0, 0, 0, 0, 0)
                p1.pointCartesian = New PointF(originalPoint.X, originalPoint.Y)
                pObj.PCFPoints.Add(p1)
                objB = pObj
                ' Elevation is taken from the record that matches the entry type: jct for plain
                ' junctions (except heat exchangers) and emitters, pump for pumps, and valve for
                ' valves. Tanks and reservoirs get no elevation.
                Select Case EpaJct(J1).Type
                    Case EPANetFile.EPA_JunctionTypes.Jct
                        If jctType <> JunctionTypeEnum.HEAT_EXCH Then
                            objB.PropElevationIn = EpaJct(J1).jct.Elevation
                            If EPA_Unit = EPA_UnitType.Imperial Then
                                objB.PropElevationUnits = "feet"
                            Else
                                objB.PropElevationUnits = "meters"
                            End If
                            If jctType = JunctionTypeEnum.FLOW_KNOWN Then
                                Select Case (EPA.EPAInfo.options.Units)
                                    Case Is = "LPS"


                                    Case Is = "GPM"


                                End Select
                            End If
                        End If
                    Case EPANetFile.EPA_JunctionTypes.Emitter
                        objB.PropElevationIn = EpaJct(J1).jct.Elevation
                        If EPA_Unit = EPA_UnitType.Imperial Then
                            objB.PropElevationUnits = "feet"
                        Else
                            objB.PropElevationUnits = "meters"
                        End If
                    Case EPANetFile.EPA_JunctionTypes.Reservoir
                    Case EPANetFile.EPA_JunctionTypes.Tank
                    Case EPANetFile.EPA_JunctionTypes.Pump
                        objB.PropElevationIn = EpaJct(J1).pump.Elevation
                        If EPA_Unit = EPA_UnitType.Imperial Then
                            objB.PropElevationUnits = "feet"
                        Else
                            objB.PropElevationUnits = "meters"
                        End If
                    Case EPANetFile.EPA_JunctionTypes.Valve
                        objB.PropElevationIn = EpaJct(J1).valve.Elevation
                        If EPA_Unit = EPA_UnitType.Imperial Then
                            objB.PropElevationUnits = "feet"
                        Else
                            objB.PropElevationUnits = "meters"
                        End If
                End Select
                objB = Nothing

                idx += 1
                ' The original type string and the full EPANET record travel with the object so
                ' later code can refer back to the source model.
                pObj.PCFOriginalType = GetEPANETOriginalTypeString(EpaJct(J1))
                pObj.EPAJct = EpaJct(J1)
                Me.PCFObjs.Add(pObj)
                ' A duplicate junction number still puts an object into PCFObjs, but pipes will
                ' attach only to the first object stored under that number.
                If junctiondictionary.ContainsKey(EpaJct(J1).Number) Then
                    Continue For
                End If
                junctiondictionary.Add(EpaJct(J1).Number, pObj)

            Next J1
            ' The warning appears only while DisplayFiniteTankWarning is true.
            If NumTanks > 0 And (DisplayFiniteTankWarning = True) Then
                msg = Str(NumTanks).Trim & " finite volume tank(s) were found in the EPANET model, which are only supported in Contoso Fathom with the XTS Module enabled. The tank(s) will be imported as reservoir(s)." & vbCrLf & vbCrLf & "To utilize finite volume tanks in Contoso Fathom, please enable the XTS Module and re-import this model."
                ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            End If
            ' The flag is cleared even when no tanks were found, so later imports skip the warning
            ' until something sets the flag again.
            DisplayFiniteTankWarning = False
        Catch ex As Exception
            ' After a failure here, PCFObjs keeps the nodes added so far, and the pipe pass still
            ' runs against the partial dictionary.
            ShowMessage(ex, Me, "EPANET import encountered an error while placing junctions.")
        End Try


        Try

            Dim epaP As EPANetFile.EPA_Pipe

            For Each epaP In EPA.EPAInfo.GetPipes
                ' Nothing entries in the pipe collection are skipped without a message.
                If epaP IsNot Nothing Then
                    Dim pObj As New PCFObject(PCFObjectTypeEnum.Pipe)
                    pObj.PCFOriginalType = "Pipe"
                    'Skip check valves, as they are transferred to directly join the pipes on either side rather
                    ' than being completely ignored.
                    If epaP.Status <> EPANetFile.EPA_PipeStatus.CV Then

                        Dim UpstreamJctDictionaryIndex As Integer = epaP.UpstreamNumber
                        Dim DownstreamJctDictionaryIndex As Integer = epaP.DownstreamNumber

                        'This condition protects against the case where
                        'the pipe has no upstream junction
                        If UpstreamJctDictionaryIndex = 0 Then
                            JunctionErrorMessages.Add(epaP.Name + " has no upstream junction or the junction does not exist")
                            MaxPipeIndex = MaxPipeIndex - 1
                            Continue For

                        ElseIf DownstreamJctDictionaryIndex = 0 Then
                            JunctionErrorMessages.Add(epaP.Name + " has no downstream junction or the junction does not exist")
                            MaxPipeIndex = MaxPipeIndex - 1
                            Continue For

                        End If

                        ' This linear search finds the array positions of both endpoints, because
                        ' the AssignedFlowDirectionReversed flag is read from EpaJct entries
                        ' rather than from the dictionary. A value of -1 means not found, and the
                        ' search stops once both positions are known.
                        Dim iUp As Integer = -1
                        Dim iDown As Integer = -1
                        Dim JctCount As Integer = EpaJct.Length - 1
                        For i As Integer = 1 To JctCount

                            If EpaJct(i).Number = epaP.UpstreamNumber Then
                                iUp = i
                            End If

                            If EpaJct(i).Number = epaP.DownstreamNumber Then
                                iDown = i
                            End If

                            If iUp > 0 AndAlso iDown > 0 Then Exit For

                        Next

                        ' If the upstream number has no node in the dictionary, the pipe is
                        ' dropped without a message and MaxPipeIndex is left unchanged.
                        If junctiondictionary.ContainsKey(UpstreamJctDictionaryIndex) Then
                            Dim ptEntry As PointF = junctiondictionary(UpstreamJctDictionaryIndex).PCFPoints.Item(0).pointCartesian
                            Dim p3 As PCFPoint = New PCFPoint("END-POINT", 0, 0, 0, 0, 0)
                            p3.pointCartesian = ptEntry
                            pObj.PCFPoints.Add(p3)
                            ' If either endpoint is flagged as reversed, the vertices are added
                            ' back to front. Example: a vertices array of length 4 gives the order
                            ' 1, 2, 3 normally and 3, 2, 1 when reversed. Element 0 is skipped
                            ' either way.
                            If (iUp > 0 AndAlso EpaJct(iUp).AssignedFlowDirectionReversed = True) OrElse (iDown > 0 AndAlso EpaJct(iDown).AssignedFlowDirectionReversed = True) Then
                                'insert vertices between up and downstream junctions
                                Dim PTpoint As PointF
                                'In Epanet, vertices are listed from the downstream to the upstream junction.
                                For J1 = epaP.vertices.Length - 1 To 1 Step -1
                                    PTpoint = New PointF(epaP.vertices(J1).X, epaP.vertices(J1).Y)
                                    Dim pvPoint As PCFPoint = New PCFPoint("END-POINT", 0, 0, 0, 0, 0)
                                    pvPoint.pointCartesian = PTpoint
                                    pObj.PCFPoints.Add(pvPoint)
                                Next
                            Else
                                'insert vertices between up and downstream junctions
                                Dim PTpoint As PointF
                                For J1 = 1 To epaP.vertices.Length - 1
                                    PTpoint = New PointF(epaP.vertices(J1).X, epaP.vertices(J1).Y)
                                    Dim pvPoint As PCFPoint = New PCFPoint("END-POINT", 0, 0, 0, 0, 0)
                                    pvPoint.pointCartesian = PTpoint
                                    pObj.PCFPoints.Add(pvPoint)
                                Next
                            End If
                        Else
                            Continue For
                        End If


                        Try
                            ' Zero was rejected above, so the Else branch, which closes the pipe
                            ' on its upstream point, is reached only for a negative downstream
                            ' number. If the downstream node is not in the dictionary, the pipe
                            ' simply ends at its last vertex.
                            If DownstreamJctDictionaryIndex > 0 Then
                                If junctiondictionary.ContainsKey(DownstreamJctDictionaryIndex) Then
                                    Dim ptExit As PointF = junctiondictionary(DownstreamJctDictionaryIndex).PCFPoints.Item(0).pointCartesian
                                    Dim p3 As PCFPoint = New PCFPoint("END-POINT", 0, 0, 0, 0, 0)
                                    p3.pointCartesian = ptExit
                                    pObj.PCFPoints.Add(p3)
                                End If
                            Else
                                If junctiondictionary.ContainsKey(UpstreamJctDictionaryIndex) Then
                                    Dim ptEntry As PointF = junctiondictionary(UpstreamJctDictionaryIndex).PCFPoints.Item(0).pointCartesian
                                    Dim p3 As PCFPoint = New PCFPoint("END-POINT", 0, 0, 0, 0, 0)
                                    p3.pointCartesian = ptEntry
                                    pObj.PCFPoints.Add(p3)
                                End If
                            End If
                        Catch ex As Exception

                        End Try

                        ' A pipe with two interior vertices ends up with 4 points: upstream
                        ' centre, vertex, vertex, downstream centre.
                        NoConnectionNumPipes += 1
                    End If 'epaP.Status <> EPANetFile.EPA_PipeStatus.CV

                    ' Both normal links and CV links keep their EPANET record on the object.
                    pObj.EPAPipe = epaP
                    Me.PCFObjs.Add(pObj)
                End If 'end of if epaP is nothing

            Next

            ' All missing-endpoint messages are collected during the loop and shown together in
            ' one dialog, one per line.
            If JunctionErrorMessages.Count > 0 Then
                msg = String.Join(vbCrLf, JunctionErrorMessages)
                ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            End If

        Catch ex As Exception
            ShowMessage(ex, Me, "")
        End Try

        ' This runs on whatever PCFObjs holds, including partial results after an exception was
        ' caught in either pass.
        Me.PCFObjs.FinalizePFCProperties()

    End Sub 'ReadEPAFile

    ''' <summary>
    ''' Only edits to column 3 of a data row (row &gt; 0) change the override. Spaces are stripped
    ''' from the text, so "Check Valve" matches "CheckValve". For most choices the override is set
    ''' to the chosen type but reset to None when that choice matches the object's imported type, so
    ''' None means "keep the imported type". GeneralComponent, Orifice and Venturi have no such
    ''' match test and always set the override.
    ''' </summary>
    Private Sub grdPCFObjects_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles grdPCFObjects.AfterEdit
        If Me.grdPCFObjects.Row > 0 Then
            Dim pcfObject As PCFObject
            If e.Col = 3 Then
                pcfObject = CType(Me.grdPCFObjects.RowData(Me.grdPCFObjects.Row), PCFObject)
                Dim eleName As String = grdPCFObjects.Cell(CellPropertySettings.flexcpText, Me.grdPCFObjects.Row, 3).ToString.Replace(" ", "")
                Select Case eleName
                    Case "Pipe"
                        pcfObject.PCFObjectTypeOverride = JunctionTypeEnum.None
                    ' Bend counts as matching when the imported type is either Bend or Elbow.
                    Case "Bend"
                        pcfObject.PCFObjectTypeOverride = JunctionTypeEnum.ELBOW
                        If pcfObject.PCFObjectType = PCFObjectTypeEnum.Bend Or pcfObject.PCFObjectType = PCFObjectTypeEnum.Elbow Then
                            pcfObject.PCFObjectTypeOverride = JunctionTypeEnum.None
                        End If
                    Case "Branch"
                        pcfObject.PCFObjectTypeOverride = JunctionTypeEnum.BRANCH
                        If pcfObject.PCFObjectType = PCFObjectTypeEnum.Branch Then
                            pcfObject.PCFObjectTypeOverride = JunctionTypeEnum.None
                        End If
                    Case "CheckValve"
                        pcfObject.PCFObjectTypeOverride = JunctionTypeEnum.CHECK_VALVE
                        If pcfObject.PCFObjectType = PCFObjectTypeEnum.CheckValve Then
                            pcfObject.PCFObjectTypeOverride = JunctionTypeEnum.None
                        End If
                    Case "ControlValve"
                        pcfObject.PCFObjectTypeOverride = JunctionTypeEnum.CONTROL_VALVE
                        If pcfObject.PCFObjectType = PCFObjectTypeEnum.ControlValve Then
                            pcfObject.PCFObjectTypeOverride = JunctionTypeEnum.None
                        End If
                    Case "DeadEnd"
                        pcfObject.PCFObjectTypeOverride = JunctionTypeEnum.DEAD_END
                        If pcfObject.PCFObjectType = PCFObjectTypeEnum.DeadEnd Then
                            pcfObject.PCFObjectTypeOverride = JunctionTypeEnum.None
                        End If
                    Case "GeneralComponent"
                        pcfObject.PCFObjectTypeOverride = JunctionTypeEnum.GENCOMP
                    Case "HeatExchanger"
                        pcfObject.PCFObjectTypeOverride = JunctionTypeEnum.HEAT_EXCH
                        If pcfObject.PCFObjectType = PCFObjectTypeEnum.HeatExch Then
                            pcfObject.PCFObjectTypeOverride = JunctionTypeEnum.None
                        End If
                    Case "Orifice"
                        pcfObject.PCFObjectTypeOverride = JunctionTypeEnum.ORIFICE
                    Case "Pump"
                        pcfObject.PCFObjectTypeOverride = JunctionTypeEnum.PUMP
                        If pcfObject.PCFObjectType = PCFObjectTypeEnum.Pump Then
                            pcfObject.PCFObjectTypeOverride = JunctionTypeEnum.None
                        End If
                    ' AreaChange counts as matching when the imported type is Reducer.
                    Case "AreaChange"
                        pcfObject.PCFObjectTypeOverride = JunctionTypeEnum.AREA_CHANGE
                        If pcfObject.PCFObjectType = PCFObjectTypeEnum.Reducer Then
                            pcfObject.PCFObjectTypeOverride = JunctionTypeEnum.None
                        End If
                    Case "Spray"
                        pcfObject.PCFObjectTypeOverride = JunctionTypeEnum.SPRAY
                        If pcfObject.PCFObjectType = PCFObjectTypeEnum.Spray Then
                            pcfObject.PCFObjectTypeOverride = JunctionTypeEnum.None
                        End If
                    Case "Tank"
                        pcfObject.PCFObjectTypeOverride = JunctionTypeEnum.TANK
                        If pcfObject.PCFObjectType = PCFObjectTypeEnum.Tank Then
                            pcfObject.PCFObjectTypeOverride = JunctionTypeEnum.None
                        End If
                    Case "Tee"
                        pcfObject.PCFObjectTypeOverride = JunctionTypeEnum.TEE_AND_WYE
                        If pcfObject.PCFObjectType = PCFObjectTypeEnum.Tee Then
                            pcfObject.PCFObjectTypeOverride = JunctionTypeEnum.None
                        End If
                    Case "Valve"
                        pcfObject.PCFObjectTypeOverride = JunctionTypeEnum.VALVE
                        If pcfObject.PCFObjectType = PCFObjectTypeEnum.Valve Then
                            pcfObject.PCFObjectTypeOverride = JunctionTypeEnum.None
                        End If
                    Case "ReliefValve"
                        pcfObject.PCFObjectTypeOverride = JunctionTypeEnum.RELIEF_VALVE
                        If pcfObject.PCFObjectType = PCFObjectTypeEnum.ReliefValve Then
                            pcfObject.PCFObjectTypeOverride = JunctionTypeEnum.None
                        End If
                    Case "Venturi"
                        pcfObject.PCFObjectTypeOverride = JunctionTypeEnum.VENTURI
                    ' AssignedPressure maps to PRESSURE_KNOWN and matches imported
                    ' AssignedPressure objects.
                    Case "AssignedPressure"
                        pcfObject.PCFObjectTypeOverride = JunctionTypeEnum.PRESSURE_KNOWN
                        If pcfObject.PCFObjectType = PCFObjectTypeEnum.AssignedPressure Then
                            pcfObject.PCFObjectTypeOverride = JunctionTypeEnum.None
                        End If
                    Case "None"
                        ' 999 is the value CheckSelections looks for in order to clear the node's
                        ' icon.
                        pcfObject.PCFObjectTypeOverride = 999
                    Case Else
                        ' Any text not listed above falls back to a Branch override.
                        pcfObject.PCFObjectTypeOverride = JunctionTypeEnum.BRANCH
                End Select
                ' The row/column change handler is called directly with Nothing arguments to
                ' refresh the current row after the override changes.
                Me.grdPCFObjects_RowColChange(Me.grdPCFObjects, Nothing)
            End If
            ' EndUpdate runs for an edit in any column of a data row, not only column 3.
            Me.grdPCFObjects.EndUpdate()
        End If

        ' CheckSelections runs after every edit, including edits to the header row, so the diagram
        ' always follows the grid.
        CheckSelections()
    End Sub

#End Region '/CLASS METHODS


    ''' <summary>
    ''' Resyncs the diagram with the grid. Rows ticked in column 0 are selected, and each temporary
    ''' object's visibility or icon is set from its row's override. Grid row i maps to TempObjects
    ''' key i - 1, so the first data row (row 1) uses key 0.
    ''' </summary>
    Public Sub CheckSelections()
        Dim TempObj As TempPipe
        ' The selection is cleared first so that only the currently ticked rows end up selected.
        FORMWorkspace.DiagramWS.Selection.Clear()
        For i As Integer = 1 To Me.grdPCFObjects.Rows - 1
            'If the order of the if statements is reversed, the temp object is converted back to a junction and the junction tiptext doesn't update
            'as a result of the row_colchange event. something about tiptext retrieval timing issues
            If Me.grdPCFObjects.Cell(CellPropertySettings.flexcpChecked, i, 0) = CellCheckedSettings.flexChecked Then
                SelectTempObject(i - 1)
            End If
            Dim pcfObject As PCFObject = TryCast(Me.grdPCFObjects.RowData(i), PCFObject)
            ' Selection has already happened for this row, so a row without a PCFObject can still
            ' be selected; only the visibility and icon updates are skipped.
            If pcfObject Is Nothing Then Continue For
            Try
                ' A temporary pipe stays visible only while its override is None. Any other
                ' override, such as a Bend chosen in the grid, hides it.
                If pcfObject.PCFObjectType = PCFObjectTypeEnum.Pipe Then
                    If pcfObject.PCFObjectTypeOverride = JunctionTypeEnum.None Then
                        TempObj = CType(Me.TempObjects.Item(i - 1), TempPipe)
                        TempObj.Visible = True
                    Else
                        TempObj = CType(Me.TempObjects.Item(i - 1), TempPipe)
                        TempObj.Visible = False
                    End If
                Else
                    ' With no override, the icon is redrawn from the TempJct's
                    ' OriginalJunctionType in light green, using the toolbox default icon and
                    ' rotation. Only this branch checks that the key exists.
                    If pcfObject.PCFObjectTypeOverride = JunctionTypeEnum.None Then
                        If TempObjects.ContainsKey(i - 1) Then
                            Dim originalType As JunctionTypeEnum = CType(Me.TempObjects(i - 1), TempJct).OriginalJunctionType
                            Dim junctionIcon As System.Drawing.Image = Junction_Mod.GetJunctionIcon(originalType, ComponentData.ToolboxData(originalType).UserDefaultIcon, ComponentData.ToolboxData(originalType).UserDefaultRotation, System.Drawing.Color.LightGreen, False)
                            CType(Me.TempObjects(i - 1), TempJct).Image = junctionIcon
                        End If


                    ElseIf pcfObject.PCFObjectTypeOverride = 999 Then
                        CType(Me.TempObjects(i - 1), TempJct).Image = Nothing

                    Else
                        ' Any other override draws that override type's icon in light green.
                        Dim junctionIcon As System.Drawing.Image = Junction_Mod.GetJunctionIcon(pcfObject.PCFObjectTypeOverride, ComponentData.ToolboxData(pcfObject.PCFObjectTypeOverride).UserDefaultIcon, ComponentData.ToolboxData(pcfObject.PCFObjectTypeOverride).UserDefaultRotation, System.Drawing.Color.LightGreen, False)
                        CType(Me.TempObjects(i - 1), TempJct).Image = junctionIcon
                    End If
                End If
            Catch ex As Exception
            End Try
        Next
        ' Forces the grid to repaint after the icons and visibility have changed.
        grdPCFObjects.Invalidate()
    End Sub
End Class
