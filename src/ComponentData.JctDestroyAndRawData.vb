' Removes junctions from the diagram and from the module's arrays, and decides how an edited raw
' data set is stored. DestroyJctObject detaches one junction from its diagram node and links, then
' fills its slot in the per-type array with the last entry and does the same in JctObj, repairing
' pipe indexes and the tag map for the junction that moved. DestroyAllJctObjs clears every
' junction, per-type array and count at once. CheckRawData compares an edited copy with the stored
' set, possibly asks the user, and returns an option code that SetRawData then uses to either
' create a new set or overwrite the stored one. All of these share JctObj, MaxJctIndex,
' NumberOfComponentTypes, the per-type junction arrays, RawDataManager and ScenarioMgr.
#Const USE_WPF = True

Imports Northwoods.Go
Imports DevExpress.XtraEditors
Imports Microsoft.VisualBasic.Interaction
Imports System.Runtime.InteropServices
Imports DevExpress.Utils.Menu
Imports System.ComponentModel
Imports System.Windows.Media
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports C1.C1FlexGrid
Imports System.Windows
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.Dialogs.Core
Imports Util

Partial Module ComponentData

#Region "Scenario Manager"
#End Region

    '******
    '
    'all components are added to these tag records to keep track of ALL OF THE TAGS in each scenario.
    '

#Region "Module Level Object Arrays"
    'Array of Pointers to Component Types
#End Region

#Region "Raw Data Object"
#End Region

#Region "Subroutines for handling Junctions"

#Region "DestroyJctObject"
    ''' <summary>
    ''' Deletes one junction by swapping the last entry into its slot, first in its per-type array
    ''' and then in JctObj, so both arrays stay packed from index 1 but do not keep their order.
    ''' Index 0 is only cleared, and OnlyJctType stops after the per-type removal, leaving the
    ''' JctObj entry in place.
    ''' </summary>
    Friend Sub DestroyJctObject(ByRef JctIndex As Integer, ByRef OnlyJctType As Boolean, ByRef ErrFlag As Integer, Optional RemoveGoJunction As Boolean = True)
        '---------------------------------------------------------------------------------------
        '- Description:	Remove a junction from the drawing and from data structures
        '- History:		Written			????????		8.70
        '				Modified		7/30/08		8.71
        '						Upgrade to Visual Studio 2008 removed On Error Resume Next
        '- Input Arguments:
        '		JctIndex	   	INTEGER     Index in the object array
        '		ErrFlag	    	INTEGER     Flag representing whether an Err occurred within this routine
        '		OnlyJctType		BOOLEAN		not normally used
        '		RemoveGoJunction BOOLEAN	Should Go Junction be removed
        '---------------------------------------------------------------------------------------

        If JctObj Is Nothing Then Exit Sub
        ' An index beyond the array or an empty slot returns with nothing changed.
        If (JctIndex > UBound(JctObj)) Then Exit Sub
        If JctObj(JctIndex) Is Nothing Then Exit Sub

        'initialize variables

        Dim ObjType As Integer
        Dim TypeObjIndex As Integer
        Dim NumJct As Integer
        ' The diagram node is read before the Try so the detach steps below work on the node this
        ' junction holds now.
        Dim goJct As AFTView_Junction = JctObj(JctIndex).GoJunction
        Dim PipeIndex As Integer
        Dim n As Integer
        Dim II As Integer

        ' Get the objects Go Object
        'set the Go Object to nothing
        Try
            ' Any exception in this block is caught and ignored, so the array cleanup below still
            ' runs even if the diagram removal fails partway.
            If RemoveGoJunction Then
                'Remove links (AFTView_Pipes) from Go Object so they do not change their top level object
                For Each pipe As AFTView_Pipe In goJct.DestinationLinks
                    ' DestinationLinks are the links leaving this node, so their FromPort is this
                    ' junction's port and is cleared once the link is removed from it.
                    goJct.Port.RemoveLink(pipe)
                    pipe.FromPort = Nothing
                Next
                ' SourceLinks are the links arriving at this node, so their ToPort is the end that
                ' pointed here.
                For Each pipe As AFTView_Pipe In goJct.SourceLinks
                    goJct.Port.RemoveLink(pipe)
                    pipe.ToPort = Nothing
                Next
                goJct.RemoveHexLink()

                ' Remove the object so it is not a dangling pointer, and draggable in Go
                If goJct.Document IsNot Nothing Then ' Check for ConfigSuite reuse of this code
                    ' The label is removed along with the node so no orphaned text stays in the
                    ' drawing.
                    goJct.Document.Remove(goJct.AFTLabel)
                    goJct.Document.Remove(goJct)
                End If

                ' The node's image is disposed only after the node has been removed from its
                ' document.
                goJct.Image.Image.Dispose()
                goJct = Nothing
            End If
        Catch ex As Exception

        End Try

        ' Type and per-type index are read from the JctObj entry, which is still in place at this
        ' point.
        ObjType = JctObj(JctIndex).JctType
        TypeObjIndex = JctObj(JctIndex).JctTypeIndex

        ' Per-type arrays are 1-based, so the count of a type is also the index of its last
        ' occupied slot.
        Dim ComponentIndex As Integer
        ' Slot 0 has no per-type entry, so only positive indexes compact the type arrays.
        If JctIndex > 0 Then
            ComponentIndex = NumberOfComponentTypes(ObjType)
            Select Case ObjType
                ' Example for every case below: with three area changes and TypeObjIndex 1, slot 3
                ' moves to slot 1, its JctTypeIndex becomes 1, slot 3 is cleared and the array
                ' shrinks to (2); deleting the only one leaves a count of 0 and sets the array to
                ' Nothing.
                Case JctType.AreaChange
                    ' When the deleted entry is already last no move is needed; the moved entry's
                    ' JctTypeIndex is rewritten so it matches its new slot.
                    If TypeObjIndex < ComponentIndex Then
                        JctAreaChange(TypeObjIndex) = JctAreaChange(ComponentIndex)
                        JctAreaChange(TypeObjIndex).JctTypeIndex = TypeObjIndex
                    End If
                    JctAreaChange(ComponentIndex) = Nothing
                    ComponentIndex = ComponentIndex - 1
                    If ComponentIndex >= 1 Then
                        ReDim Preserve JctAreaChange(ComponentIndex)
                    Else
                        JctAreaChange = Nothing
                    End If

                Case JctType.Branch
                    If TypeObjIndex < ComponentIndex Then
                        JctBranch(TypeObjIndex) = JctBranch(ComponentIndex)
                        JctBranch(TypeObjIndex).JctTypeIndex = TypeObjIndex
                    End If
                    JctBranch(ComponentIndex) = Nothing
                    ComponentIndex = ComponentIndex - 1
                    If ComponentIndex >= 1 Then
                        ReDim Preserve JctBranch(ComponentIndex)
                    Else
                        JctBranch = Nothing
                    End If

                Case JctType.CheckValve
                    If TypeObjIndex < ComponentIndex Then
                        JctCheckValve(TypeObjIndex) = JctCheckValve(ComponentIndex)
                        JctCheckValve(TypeObjIndex).JctTypeIndex = TypeObjIndex
                    End If
                    JctCheckValve(ComponentIndex) = Nothing
                    ComponentIndex = ComponentIndex - 1
                    If ComponentIndex >= 1 Then
                        ReDim Preserve JctCheckValve(ComponentIndex)
                    Else
                        JctCheckValve = Nothing
                    End If

                Case JctType.ControlValve
                    If TypeObjIndex < ComponentIndex Then
                        JctControlValve(TypeObjIndex) = JctControlValve(ComponentIndex)
                        JctControlValve(TypeObjIndex).JctTypeIndex = TypeObjIndex
                    End If
                    JctControlValve(ComponentIndex) = Nothing
                    ComponentIndex = ComponentIndex - 1
                    If ComponentIndex >= 1 Then
                        ReDim Preserve JctControlValve(ComponentIndex)
                    Else
                        JctControlValve = Nothing
                    End If

                Case JctType.DeadEnd
                    If TypeObjIndex < ComponentIndex Then
                        JctDeadEnd(TypeObjIndex) = JctDeadEnd(ComponentIndex)
                        JctDeadEnd(TypeObjIndex).JctTypeIndex = TypeObjIndex
                    End If
                    JctDeadEnd(ComponentIndex) = Nothing
                    ComponentIndex = ComponentIndex - 1
                    If ComponentIndex >= 1 Then
                        ReDim Preserve JctDeadEnd(ComponentIndex)
                    Else
                        JctDeadEnd = Nothing
                    End If

                Case JctType.Elbow
                    If TypeObjIndex < ComponentIndex Then
                        JctElbow(TypeObjIndex) = JctElbow(ComponentIndex)
                        JctElbow(TypeObjIndex).JctTypeIndex = TypeObjIndex
                    End If
                    JctElbow(ComponentIndex) = Nothing
                    ComponentIndex = ComponentIndex - 1
                    If ComponentIndex >= 1 Then
                        ReDim Preserve JctElbow(ComponentIndex)
                    Else
                        JctElbow = Nothing
                    End If

                Case JctType.FlowKnown
                    If TypeObjIndex < ComponentIndex Then
                        JctFlowKnown(TypeObjIndex) = JctFlowKnown(ComponentIndex)
                        JctFlowKnown(TypeObjIndex).JctTypeIndex = TypeObjIndex
                    End If
                    JctFlowKnown(ComponentIndex) = Nothing
                    ComponentIndex = ComponentIndex - 1
                    If ComponentIndex >= 1 Then
                        ReDim Preserve JctFlowKnown(ComponentIndex)
                    Else
                        JctFlowKnown = Nothing
                    End If

                Case JctType.GenericComponent
                    If TypeObjIndex < ComponentIndex Then
                        JctGenComp(TypeObjIndex) = JctGenComp(ComponentIndex)
                        JctGenComp(TypeObjIndex).JctTypeIndex = TypeObjIndex
                    End If
                    JctGenComp(ComponentIndex) = Nothing
                    ComponentIndex = ComponentIndex - 1
                    If ComponentIndex >= 1 Then
                        ReDim Preserve JctGenComp(ComponentIndex)
                    Else
                        JctGenComp = Nothing
                    End If

                '02.15.09 - Added a New Junction Object for the Heat Exchanger
                Case JctType.HeatExch
                    If TypeObjIndex < ComponentIndex Then
                        JctHeatExch(TypeObjIndex) = JctHeatExch(ComponentIndex)
                        JctHeatExch(TypeObjIndex).JctTypeIndex = TypeObjIndex
                    End If
                    JctHeatExch(ComponentIndex) = Nothing
                    ComponentIndex = ComponentIndex - 1
                    If ComponentIndex >= 1 Then
                        ReDim Preserve JctHeatExch(ComponentIndex)
                    Else
                        JctHeatExch = Nothing
                    End If

                Case JctType.Orifice
                    If TypeObjIndex < ComponentIndex Then
                        JctOrifice(TypeObjIndex) = JctOrifice(ComponentIndex)
                        JctOrifice(TypeObjIndex).JctTypeIndex = TypeObjIndex
                    End If

                    JctOrifice(ComponentIndex) = Nothing
                    ComponentIndex = ComponentIndex - 1
                    If ComponentIndex >= 1 Then
                        ReDim Preserve JctOrifice(ComponentIndex)
                    Else
                        JctOrifice = Nothing
                    End If

                Case JctType.PressureKnown
                    If TypeObjIndex < ComponentIndex Then
                        JctPressureKnown(TypeObjIndex) = JctPressureKnown(ComponentIndex)
                        JctPressureKnown(TypeObjIndex).JctTypeIndex = TypeObjIndex
                    End If
                    JctPressureKnown(ComponentIndex) = Nothing
                    ComponentIndex = ComponentIndex - 1
                    If ComponentIndex >= 1 Then
                        ReDim Preserve JctPressureKnown(ComponentIndex)
                    Else
                        JctPressureKnown = Nothing
                    End If

                Case JctType.Pump
                    ' The pump being deleted clears its configurations before the last pump is
                    ' copied over its slot.
                    JctPump(TypeObjIndex).JPump.ClearConfigs()

                    If TypeObjIndex < ComponentIndex Then
                        JctPump(TypeObjIndex) = JctPump(ComponentIndex)
                        JctPump(TypeObjIndex).JctTypeIndex = TypeObjIndex
                    End If
                    JctPump(ComponentIndex) = Nothing
                    ComponentIndex = ComponentIndex - 1
                    If ComponentIndex >= 1 Then
                        ReDim Preserve JctPump(ComponentIndex)
                    Else
                        JctPump = Nothing
                    End If

                '02.15.09 - Added a New Junction Object for the Relief Valve
                Case JctType.ReliefValve
                    If TypeObjIndex < ComponentIndex Then
                        JctReliefValve(TypeObjIndex) = JctReliefValve(ComponentIndex)
                        JctReliefValve(TypeObjIndex).JctTypeIndex = TypeObjIndex
                    End If
                    JctReliefValve(ComponentIndex) = Nothing
                    ComponentIndex = ComponentIndex - 1
                    If ComponentIndex >= 1 Then
                        ReDim Preserve JctReliefValve(ComponentIndex)
                    Else
                        JctReliefValve = Nothing
                    End If

                Case JctType.Tank
                    If TypeObjIndex < ComponentIndex Then
                        JctTank(TypeObjIndex) = JctTank(ComponentIndex)
                        JctTank(TypeObjIndex).JctTypeIndex = TypeObjIndex
                    End If
                    JctTank(ComponentIndex) = Nothing
                    ComponentIndex = ComponentIndex - 1
                    If ComponentIndex >= 1 Then
                        ReDim Preserve JctTank(ComponentIndex)
                    Else
                        JctTank = Nothing
                    End If

                '02.15.09 - Added a New Junction Object for the Emergency Shower/Screen
                Case JctType.Screen
                    If TypeObjIndex < ComponentIndex Then
                        JctScreen(TypeObjIndex) = JctScreen(ComponentIndex)
                        JctScreen(TypeObjIndex).JctTypeIndex = TypeObjIndex
                    End If
                    JctScreen(ComponentIndex) = Nothing
                    ComponentIndex = ComponentIndex - 1
                    If ComponentIndex >= 1 Then
                        ReDim Preserve JctScreen(ComponentIndex)
                    Else
                        JctScreen = Nothing
                    End If

                Case JctType.Spray
                    If TypeObjIndex < ComponentIndex Then
                        JctSpray(TypeObjIndex) = JctSpray(ComponentIndex)
                        JctSpray(TypeObjIndex).JctTypeIndex = TypeObjIndex
                    End If
                    JctSpray(ComponentIndex) = Nothing
                    ComponentIndex = ComponentIndex - 1
                    If ComponentIndex >= 1 Then
                        ReDim Preserve JctSpray(ComponentIndex)
                    Else
                        JctSpray = Nothing
                    End If

                Case JctType.TeeWye
                    If TypeObjIndex < ComponentIndex Then
                        JctTeeWye(TypeObjIndex) = JctTeeWye(ComponentIndex)
                        JctTeeWye(TypeObjIndex).JctTypeIndex = TypeObjIndex
                    End If
                    JctTeeWye(ComponentIndex) = Nothing
                    ComponentIndex = ComponentIndex - 1
                    If ComponentIndex >= 1 Then
                        ReDim Preserve JctTeeWye(ComponentIndex)
                    Else
                        JctTeeWye = Nothing
                    End If

                Case JctType.ThreeWayValve
                    If TypeObjIndex < ComponentIndex Then
                        JctThreeWayValve(TypeObjIndex) = JctThreeWayValve(ComponentIndex)
                        JctThreeWayValve(TypeObjIndex).JctTypeIndex = TypeObjIndex
                    End If
                    JctThreeWayValve(ComponentIndex) = Nothing
                    ComponentIndex = ComponentIndex - 1
                    If ComponentIndex >= 1 Then
                        ReDim Preserve JctThreeWayValve(ComponentIndex)
                    Else
                        JctThreeWayValve = Nothing
                    End If

                Case JctType.Valve
                    If TypeObjIndex < ComponentIndex Then
                        JctValve(TypeObjIndex) = JctValve(ComponentIndex)
                        JctValve(TypeObjIndex).JctTypeIndex = TypeObjIndex
                    End If
                    JctValve(ComponentIndex) = Nothing
                    ComponentIndex = ComponentIndex - 1
                    If ComponentIndex >= 1 Then
                        ReDim Preserve JctValve(ComponentIndex)
                    Else
                        JctValve = Nothing
                    End If

                Case JctType.Venturi
                    If TypeObjIndex < ComponentIndex Then
                        JctVenturi(TypeObjIndex) = JctVenturi(ComponentIndex)
                        JctVenturi(TypeObjIndex).JctTypeIndex = TypeObjIndex
                    End If
                    JctVenturi(ComponentIndex) = Nothing
                    ComponentIndex = ComponentIndex - 1
                    If ComponentIndex >= 1 Then
                        ReDim Preserve JctVenturi(ComponentIndex)
                    Else
                        JctVenturi = Nothing
                    End If

            End Select
            ' The reduced count is written back so the next removal finds the new last slot; a
            ' type matching no case above still has its count lowered by one.
            NumberOfComponentTypes(ObjType) = ComponentIndex
        End If

        ' With OnlyJctType set, JctObj, MaxJctIndex, the pipes and the tag map are left unchanged.
        If OnlyJctType Then Exit Sub

        'set pointers and references so Tracking does not destroy

        '--------------- Go through associated pipes and remove references
        If JctIndex > 0 Then
            ' The last junction moves into the freed slot; its own JctIndex and the indexes held
            ' by its pipes must be updated, or those pipes would still point at the old last slot.
            If JctIndex < MaxJctIndex Then
                JctObj(JctIndex) = JctObj(MaxJctIndex)
                JctObj(JctIndex).JctIndex = JctIndex
                NumJct = JctObj(JctIndex).NumberOfPipes
                For II = 1 To NumJct
                    ' Each pipe of the moved junction is matched by label; when both ends carry
                    ' this junction's number, only the upstream index is updated because of the
                    ' ElseIf.
                    PipeIndex = GetNthPipeIndex(JctIndex, II, False)
                    If PipeIndex > 0 Then
                        With PipeObj(PipeIndex)
                            If .UpstreamJctLabel = JctObj(JctIndex).Number Then
                                .UpstreamJctIndex = JctIndex
                            ElseIf .DownstreamJctLabel = JctObj(JctIndex).Number Then
                                .DownstreamJctIndex = JctIndex
                            End If
                        End With
                    End If
                Next
            End If
            ' Example: with MaxJctIndex 5 and JctIndex 2, junction 5 now sits in slot 2, slot 5 is
            ' cleared and the array shrinks to (4).
            JctObj(MaxJctIndex) = Nothing
            MaxJctIndex = MaxJctIndex - 1
            If MaxJctIndex >= 1 Then
                ReDim Preserve JctObj(MaxJctIndex)
            Else
                ' When the last junction goes, JctObj is reset to a two-slot array rather than
                ' Nothing, so later code still finds an array.
                ReDim JctObj(1)
            End If

            ' Only when a junction actually moved into JctIndex is the tag map updated; deleting
            ' the last slot (JctIndex 5 when MaxJctIndex was 5) leaves JctIndex above the new
            ' maximum and skips this.
            If (MaxJctIndex > 0) And (JctIndex <= MaxJctIndex) Then
                JctTagRegister.UpdateTagIndexMap(JctObj(JctIndex).Number, JctIndex)
            End If
        Else
            ' A zero index just clears slot 0 and leaves MaxJctIndex, the type arrays and the
            ' pipes unchanged.
            JctObj(0) = Nothing
        End If
    End Sub


    ''' <summary>
    ''' Clears every junction: diagram nodes first, then each per-type array and count, then JctObj,
    ''' leaving MaxJctIndex at 0.
    ''' </summary>
    Friend Sub DestroyAllJctObjs()
        If JctObj Is Nothing Then
            Exit Sub
        End If
        Dim ObjType As Integer
        Dim TypeObjIndex As Integer
        Dim ComponentIndex As Integer

        'remove links to all junctions

        Try
            ' One exception in this loop ends it for all remaining junctions, but the array
            ' cleanup below still runs.
            For JctIndex As Integer = 1 To MaxJctIndex Step 1
                ' Junctions without a diagram node are skipped; a node without a document is not
                ' removed from a document but its image is still disposed.
                If JctObj(JctIndex).GoJunction Is Nothing Then
                    Continue For
                ElseIf JctObj(JctIndex).GoJunction.Document Is Nothing Then
                Else
                    JctObj(JctIndex).GoJunction.Document.Remove(JctObj(JctIndex).GoJunction.AFTLabel)
                    JctObj(JctIndex).GoJunction.Document.Remove(JctObj(JctIndex).GoJunction)
                End If
                JctObj(JctIndex).GoJunction.Image.Image.Dispose()
            Next
        Catch ex As Exception
        End Try
        'remove the branch and type objects

        For ObjType = 1 To 29

            ' The stored count gives the highest occupied slot of each type; a count of 0 skips
            ' the inner loop and only sets the array to Nothing.
            TypeObjIndex = NumberOfComponentTypes(ObjType)

            ' Type numbers from 1 to 29 that match no case below only have their count reset.
            Select Case ObjType

                Case JctType.AreaChange

                    For ComponentIndex = TypeObjIndex To 1 Step -1
                        JctAreaChange(ComponentIndex) = Nothing
                    Next ComponentIndex
                    JctAreaChange = Nothing

                Case JctType.Branch

                    For ComponentIndex = TypeObjIndex To 1 Step -1
                        JctBranch(ComponentIndex) = Nothing
                    Next ComponentIndex
                    JctBranch = Nothing

                Case JctType.CheckValve

                    For ComponentIndex = TypeObjIndex To 1 Step -1
                        JctCheckValve(ComponentIndex) = Nothing
                    Next ComponentIndex
                    JctCheckValve = Nothing

                Case JctType.ControlValve

                    For ComponentIndex = TypeObjIndex To 1 Step -1
                        JctControlValve(ComponentIndex) = Nothing
                    Next ComponentIndex
                    JctControlValve = Nothing

                Case JctType.DeadEnd

                    For ComponentIndex = TypeObjIndex To 1 Step -1
                        JctDeadEnd(ComponentIndex) = Nothing
                    Next ComponentIndex
                    JctDeadEnd = Nothing

                Case JctType.Elbow

                    For ComponentIndex = TypeObjIndex To 1 Step -1
                        JctElbow(ComponentIndex) = Nothing
                    Next ComponentIndex
                    JctElbow = Nothing

                Case JctType.FlowKnown

                    For ComponentIndex = TypeObjIndex To 1 Step -1
                        JctFlowKnown(ComponentIndex) = Nothing
                    Next ComponentIndex
                    JctFlowKnown = Nothing

                Case JctType.GenericComponent

                    For ComponentIndex = TypeObjIndex To 1 Step -1
                        JctGenComp(ComponentIndex) = Nothing
                    Next ComponentIndex
                    JctGenComp = Nothing

                '02.15.09 - Added a New Junction Object
                Case JctType.HeatExch

                    For ComponentIndex = TypeObjIndex To 1 Step -1
                        JctHeatExch(ComponentIndex) = Nothing
                    Next ComponentIndex
                    JctHeatExch = Nothing

                Case JctType.Orifice

                    For ComponentIndex = TypeObjIndex To 1 Step -1
                        JctOrifice(ComponentIndex) = Nothing
                    Next ComponentIndex
                    JctOrifice = Nothing

                Case JctType.PressureKnown

                    For ComponentIndex = TypeObjIndex To 1 Step -1
                        JctPressureKnown(ComponentIndex) = Nothing
                    Next ComponentIndex
                    JctPressureKnown = Nothing

                Case JctType.Pump

                    For ComponentIndex = TypeObjIndex To 1 Step -1
                        ' Each pump clears its configurations before its slot is released, as in
                        ' the single-junction removal.
                        JctPump(ComponentIndex).JPump.ClearConfigs()
                        JctPump(ComponentIndex) = Nothing
                    Next ComponentIndex
                    JctPump = Nothing

                Case JctType.ReliefValve

                    For ComponentIndex = TypeObjIndex To 1 Step -1
                        JctReliefValve(ComponentIndex) = Nothing
                    Next ComponentIndex
                    JctReliefValve = Nothing

                Case JctType.Screen

                    For ComponentIndex = TypeObjIndex To 1 Step -1
                        JctScreen(ComponentIndex) = Nothing
                    Next ComponentIndex
                    JctScreen = Nothing

                Case JctType.Spray

                    For ComponentIndex = TypeObjIndex To 1 Step -1
                        JctSpray(ComponentIndex) = Nothing
                    Next ComponentIndex
                    JctSpray = Nothing

                Case JctType.Tank

                    For ComponentIndex = TypeObjIndex To 1 Step -1
                        JctTank(ComponentIndex) = Nothing
                    Next ComponentIndex
                    JctTank = Nothing

                Case JctType.TeeWye

                    For ComponentIndex = TypeObjIndex To 1 Step -1
                        JctTeeWye(ComponentIndex) = Nothing
                    Next ComponentIndex
                    JctTeeWye = Nothing

                Case JctType.ThreeWayValve

                    For ComponentIndex = TypeObjIndex To 1 Step -1
                        JctThreeWayValve(ComponentIndex) = Nothing
                    Next ComponentIndex
                    JctThreeWayValve = Nothing

                Case JctType.Valve

                    For ComponentIndex = TypeObjIndex To 1 Step -1
                        JctValve(ComponentIndex) = Nothing
                    Next ComponentIndex
                    JctValve = Nothing

                Case JctType.Venturi

                    For ComponentIndex = TypeObjIndex To 1 Step -1
                        JctVenturi(ComponentIndex) = Nothing
                    Next ComponentIndex
                    JctVenturi = Nothing

            End Select

            ' Every count is zeroed so later additions start again from slot 1.
            NumberOfComponentTypes(ObjType) = 0

        Next ObjType

        'remove the junctions

        For ComponentIndex = MaxJctIndex To 1 Step -1
            JctObj(ComponentIndex) = Nothing
        Next ComponentIndex
        ' ReDim without Preserve drops all remaining contents, slot 0 included, and leaves a
        ' two-slot array as DestroyJctObject does.
        ReDim JctObj(1)
        MaxJctIndex = 0

    End Sub

#End Region

#End Region

#Region "Subroutines and functions for handling Raw Data Sets"

#Region "SetRawData"
    ''' <summary>
    ''' Stores an edited raw data copy according to the option code from CheckRawData: 1 always
    ''' creates a new set, 2 overwrites the set at TempObjIndex, and 3 overwrites unless another
    ''' scenario outside the current one's line of descendants also uses the set.
    ''' </summary>
    Friend Sub SetRawData(ByRef TempRawDataObj As RawDataSet, ByRef OverwriteOption As Int32)
        '---------------------------------------------------------------------------------------
        '- Description: Create a new RawDataset object, set key
        '-				and overwrite if option selected.
        '-
        '-				OverwriteOption:	1 = Create a new dataset.
        '-									2 = Overwrite data in current dataset without
        '-										checking for other objects.
        '-									3 = Check to determine if same dataset
        '-										used for all objects, if so, OK to overwrite
        '-- Input Argument--
        '-	TempRawDataObj			RawDataSet	entire RawDataSet object
        '- Updated:		9/23/08
        '- No return value
        '---------------------------------------------------------------------------------------

        If EXE_Mode Then On Error Resume Next 'Ignore all errors in Executable

        Dim TempKey As String
        Dim NewIndex As Integer
        Dim RawDataStr As String
        Dim Dummy As Integer
        Dim DoNewData As Boolean

        ' The option is passed ByRef but is only read here.
        Select Case OverwriteOption
            Case 1
                DoNewData = True
            Case 2
                DoNewData = False
            Case 3
                ' For scenario number 1, option 3 always overwrites in place.
                If ScenarioMgr.CurrentNumber = 1 Then
                    DoNewData = False
                Else
                    DoNewData = False 'Initialize
                    Dim n As Integer
                    Dim II As Integer
                    Dim Position As Integer
                    ' Example: current scenario 3, with users in scenarios 3 and 5, where 5
                    ' descends from 3, gives an overwrite; a user in scenario 2, which is not a
                    ' descendant, gives a new set so scenario 2 keeps the old data.
                    With RawDataManager(TempRawDataObj.TempObjIndex)
                        n = .NumRefObjects
                        For II = 1 To n
                            Position = .RefObjectScenarioNum(II)
                            ' References from the current scenario itself never force a new set.
                            If Position = ScenarioMgr.CurrentNumber Then Continue For
                            If Not ScenarioMgr.IsScenarioADescendantOf(ScenarioMgr.Scenario(Position).FullPath, ScenarioMgr.CurrentPathName) Then
                                DoNewData = True
                                Exit For
                            End If
                        Next
                    End With
                End If
            ' Any other value, including 0 and -1 from CheckRawData, returns without storing
            ' anything.
            Case Else : Exit Sub
        End Select

        If DoNewData Then
            ' A new key and an empty set are created, and the edited copy takes that key before it
            ' is serialized.
            TempKey = RawDataManager.GetNextRawDataRef()
            NewIndex = RawDataManager.CreateRawDataSet(TempKey)
            With TempRawDataObj
                .RefKey = TempKey
                RawDataStr = .BuildDataSetData(True)
                ' Dummy is reset to 1 before each parse call, which receives it by reference.
                Dummy = 1
            End With
            ' The serialized text of the edited copy fills the newly created set at NewIndex,
            ' leaving the set at TempObjIndex untouched for its other users.
            RawDataManager(NewIndex).ParseDataSetData(RawDataStr, Dummy, True)
        Else
            RawDataStr = TempRawDataObj.BuildDataSetData(True)
            ' The stored set's XY data is cleared before the edited copy's text is parsed into it,
            ' so it holds only the new data.
            RawDataManager(TempRawDataObj.TempObjIndex).ClearAllXYData()
            Dummy = 1
            RawDataManager(TempRawDataObj.TempObjIndex).ParseDataSetData(RawDataStr, Dummy, True)
        End If

    End Sub
#End Region

#Region "CheckRawData"
    ''' <summary>
    ''' Returns in OverwriteOption how SetRawData should store an edited raw data copy;
    ''' MessageString names the data in the prompt and ObjTag identifies the object being checked,
    ''' with 0 meaning no object and so no prompt.
    ''' </summary>
    Friend Sub CheckRawData(ByRef TempRawDataObj As RawDataSet, ByVal MessageString As String, _
                                ByRef OverwriteOption As Int32, ByRef ObjTag As Integer)
        '---------------------------------------------------------------------------------------
        '- Description: Determine if dataset has changed. If so, check to see if other objects
        '-				are using the dataset. If so, determine how the user wants to deal with
        '-				the change.
        '-
        '-
        '- Input Argument--
        '-	MessageString			String
        '-	TempRawDataObj			RawDataSet
        '-
        '- Output Argument:
        '	OverwriteOption		Integer
        '- 1 - if can use object's current data to modify this objects data without prompting
        '- 2 - if object is the only one using current data, OK to change w/o warning
        '- 3 - if more than one object uses this data, and user wants to change data in other
        '-		objects
        '- -1 - user opted not to change data on this object AND IS THEREFORE RETURNING TO
        '-	PROPERTY GRID WITHOUT EXECUTING REMINDER OF CHANGE FUNCTION
        '-
        '- Updated:		10/6/08
        '--------------------------------------------------------------------------------------
        If EXE_Mode Then On Error Resume Next 'Ignore all errors in Executable

        ' A result of 0 means nothing is stored, because SetRawData exits on that value.
        OverwriteOption = 0
        ' A TempObjIndex of 0 is never looked up in RawDataManager: with any data points it gets
        ' option 1 so a new set is created; with none the result stays 0.
        If TempRawDataObj.TempObjIndex = 0 Then
            If TempRawDataObj.NumDataPoints > 0 Then OverwriteOption = 1
        Else
            ' An unchanged set keeps the result 0, so nothing is written.
            If RawDataManager(TempRawDataObj.TempObjIndex).HasDataChanged(TempRawDataObj) Then
                Dim ReferencesChecked As Boolean = True 'True if there is no key
                ' The reference check runs only when the copy carries a key and an object tag is
                ' given; otherwise ReferencesChecked stays True.
                If Not EmptyString(TempRawDataObj.RefKey) And (ObjTag > 0) Then
                    'Key was passed and a cell is being verified; if cell does not have taht key, set False
                    ReferencesChecked = RawDataManager.IsObjectReferenced(TempRawDataObj.RefKey, ObjTag)
                End If
                ' Branch order matters: a set used by one object or by none is overwritten
                ' directly (option 2), before counting users in the current scenario.
                If (RawDataManager(TempRawDataObj.TempObjIndex).NumRefObjects = 1) And ReferencesChecked Then
                    OverwriteOption = 2
                ElseIf (RawDataManager(TempRawDataObj.TempObjIndex).NumRefObjects = 0) And ReferencesChecked Then
                    OverwriteOption = 2
                ElseIf (RawDataManager(TempRawDataObj.TempObjIndex).NumRefObjsFromScenario(ScenarioMgr.CurrentNumber) = 1) And ReferencesChecked Then
                    OverwriteOption = 1
                ElseIf Not ReferencesChecked Then
                    ' If the tagged object does not reference the key, a new set is made instead
                    ' of replacing the shared one.
                    OverwriteOption = 1 ' We have a new key so add a new set instead of replacing the old one.
                Else
                    ' With several users and no object tag, a new set is chosen without asking.
                    If (ObjTag = 0) Then
                        OverwriteOption = 1
                        Exit Sub
                    End If
                    ' The form is disposed by Using when the choice has been read.
                    Using form As New General_RadioButtons_Form
                    With form
                        .Text = "Raw Data Change Options"
                        Dim str As String = "More than one object is using this " & MessageString & "."
                        ' The note on scenario scope is shown only when more than one scenario
                        ' exists.
                        If (ScenarioMgr.NumScenarios > 1) Then
                            str += " Any changes made will affect the current scenario and any children but not ancestors."
                        End If
                        .LBL_GeneralOptions.Text = str
                        .NumOptions = 3
                        .OPT_GeneralOptions_Option1.Text = "Update This One Only"
                        .OPT_GeneralOptions_Option2.Text = "Update Each One Using This New Data"
                        .OPT_GeneralOptions_Option3.Text = "Don't Update Anything, Return To The Properties Window"
                        .OPT_GeneralOptions_Option1.Checked = True
                        .ArrangeForm(False)
                        .HelpID = 69
                        Dim result As System.Windows.Forms.DialogResult = form.ShowDialog()
                        ' Closing without OK or picking the third option gives -1, which
                        ' SetRawData ignores, so nothing changes.
                        If result <> System.Windows.Forms.DialogResult.OK Or form.OptChosen = 2 Then
                            OverwriteOption = -1
                            Exit Sub
                        End If
                        ' OptChosen counts from 0: the first option gives a new set for this
                        ' object only (1), the second gives a shared overwrite (3); any other
                        ' value leaves the result at 0.
                        If form.OptChosen = 0 Then
                            OverwriteOption = 1
                        ElseIf form.OptChosen = 1 Then
                            OverwriteOption = 3
                        End If
                    End With
                    End Using
                End If
            Else
                If (RawDataManager(TempRawDataObj.TempObjIndex).NumRefObjects = 0) Then
                End If
            End If
        End If
    End Sub
#End Region
#End Region

End Module
