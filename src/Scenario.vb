Option Strict Off
Option Explicit On
Imports System.IO
Imports C1.C1Excel
Imports System.Collections.Generic
Imports System
Imports System.Numerics
Imports System.ComponentModel

Partial Friend Class Scenario
  'scenario data
  Friend Name As String
  Friend Parent As String
  Friend FullPath As String   'full model/scenario tree path for tooltip
  Friend Notes As String   'scenario notes - not currently used

  Private mvarDisconnectedFlag As Boolean   'keep track of the possbility of simple disconnected pipelines

  'Added 12/20/2019 for batch utility
  Friend IncludeInBatchFile As Boolean  'if true then the scenario will be included in a batch file definition
  Friend ReadOnlyScenarioFlag As Integer   'keep track of the possbility of a scenario changind to read only (if it has been run by another user)
  Friend ScenarioTypeFlag As Integer  'keep track of scenario type (ScenarioTypeEnum)
  Friend ScenarioLayerPresetID As Integer   'Unique identifer assigned to the Layer Preset
  Friend OutputDisplayOrder As Integer  'display order for output charting, etc...
  Friend OutputDisplayColor As System.Drawing.Color     'display color for output charting, etc...

  'Added 4/9/2019 to speed up decimal setup text box loads
  Private mvarScenarioJctTagsList As List(Of Integer)    'ordered list of junction tags used to find information in lower level lines
  Private mvarScenarioJctDataList As List(Of String)     'list of scenario most recent junction properties lines items
  Private mvarScenarioJctDataSaveList As List(Of String) 'list of scenario junction properties lines which will be saved when the model is saved
  Private mvarScenarioPipeTagsList As List(Of Integer)    'ordered list of pipe tags used to find information in lower level lines
  Private mvarScenarioPipeDataList As List(Of String)     'list of scenario most recent pipe properties lines items
  Private mvarScenarioPipeDataSaveList As List(Of String) 'list of scenario pipe properties lines which will be saved when the model is saved

  'Option and costs summary data for transient graphing
  Private mvarScenarioJctTagsTotal As List(Of Integer)        'pointer (tag) to location of entry in the JunctionList.
  Private mvarScenarioJctNameTotal As List(Of String)         'id of junction
  Private mvarScenarioJctTypeTotal As List(Of Integer)        'junction type
  Private mvarScenarioJctDataTotal As List(Of String)        'Some of the junctions properties

  Private mvarScenarioPipeTagsTotal As List(Of Integer)        'pointer (tag) to location of entry in the PipeList.
  Private mvarScenarioPipeNameTotal As List(Of String)         'id of pipe
  Private mvarScenarioPipeDataTotal As List(Of String)        'Some of the pipes properties

  Private mvarScenarioGroupDataLineTitle As List(Of String)  'line title
  Private mvarScenarioGroupDataLine As List(Of String)       'line data for current scenario - used to determine if the scenario has changed
  Private mvarScenarioGroupDataOperation As List(Of String)  'group operation query for the selected scenario
  Private mvarScenarioGroupDataGroupName As List(Of String)  'group name for the selected scenario
  Private mvarScenarioGroupDataGroupType As List(Of Group_Cls.grouptypeEnum)  'group type for the selected scenario
  Friend mvarScenarioGroupDataIsDirty As Boolean
  Friend NumScenarioGroups As Integer  'added 2/13/2017
  Private mvarScenarioGroup() As Group_Cls  'added 1/18/2017 to create an array of group instances for this scenario

  'system properties
  Private mvarParentSysProps As ComponentData.SystemProperties    'items which can be defined at the model level and inherited by the scenario
  Private ScenarioSysProps As ComponentData.SystemProperties    'items which can be defined at the model level and inherited by the scenario
  Private mvarSysPropData As Dictionary(Of String, String)
  Private mvarParentFluidGroupApplied As DynamicArray     'items which can be defined at the model level and inherited by the scenari
  Private ScenarioFluidGroupApplied As DynamicArray     'items which can be defined at the model level and inherited by the scenario

  'solution information
  Private mvarParentSolutionCtrl As ComponentData.SolutionInfo    'items which can be defined at the model level and inherited by the scenario
  Private mvarScenarioSolutionCtrl As ComponentData.SolutionInfo   'items which can be defined at the model level and inherited by the scenario
  Private mvarSettingsData As Dictionary(Of String, String)

  'output and results information
  Private mvarParentOutputData As ComponentData.OutputStyle   'items which can be defined at the model level and inherited by the scenario
  Private ScenarioOutputData As ComponentData.OutputStyle    'items which can be defined at the model level and inherited by the scenario
  Private mvarOutputData As Dictionary(Of String, String)

  'transient control information
  Private mvarParentTransientControlData As ComponentData.TransientControlStyle   'items which can be defined at the model level and inherited by the scenario
  Private ScenarioTransientControlData As ComponentData.TransientControlStyle    'items which can be defined at the model level and inherited by the scenario
  Private mvarTransientControlData As Dictionary(Of String, String)
  Private mvarSectioningData As Dictionary(Of String, String)

  'forced composition data
  Private mvarForceSetData As Dictionary(Of String, String)
  Private mvarParentForceSets As DynamicArray    'items which can be defined at the model level and inherited by the scenario
  Private ScenarioForceSets As DynamicArray    'items which can be defined at the model level and inherited by the scenario

  'cost settings 
  Private mvarParentCostSettings As Optimization_Mod.CostInfoType    'items which can be defined at the model level and inherited by the scenario
  Private ScenarioCostSettings As Optimization_Mod.CostInfoType   'items which can be defined at the model level and inherited by the scenario
  Private mvarCostSettingsData As Dictionary(Of String, String)

  'optimization and GSCs are defined at the model level and inherited by all scenarios
  Private mvarParentOptCtrl As Optimization_Mod.OptimizationInfo      'items which can be defined at the model level and inherited by the scenario
  Private ScenarioOptCtrl As Optimization_Mod.OptimizationInfo     'items which can be defined at the model level and inherited by the scenario
  Private mvarOptCtrlData As Dictionary(Of String, String)
  Private mvarParentGSCCtrl As Optimization_Mod.OptimizationInfo      'items which can be defined at the model level and inherited by the scenario
  Private ScenarioGSCCtrl As Optimization_Mod.OptimizationInfo     'items which can be defined at the model level and inherited by the scenario
  Private mvarParentGSCVariables As DynamicArray     'items which can be defined at the model level and inherited by the scenario
  Private mvarParentGSCGoals As DynamicArray     'items which can be defined at the model level and inherited by the scenario
  Private ScenarioGSCVariables As DynamicArray     'items which can be defined at the model level and inherited by the scenario
  Private ScenarioGSCGoals As DynamicArray     'items which can be defined at the model level and inherited by the scenario
  Private mvarGSCCtrlData As Dictionary(Of String, String)

  'excel Export 
  Private mvarParentExcelExportApply As List(Of Integer)     'Excel Export Apply List (defined at the model level and inherited by the scenario)
  Private mvarScenarioExcelExportApply As List(Of Integer)     'Excel Export Apply List (defined at the model level and inherited by the scenario)
  Private mvarExcelExportApplyData As Dictionary(Of String, String)

  'junction delta properties data
  Private NumParentJctDeltas As Integer
  Private ParentJctDeltas() As ComponentData.JctDeltaType
  Private NumScenarioJctDeltas As Integer
  Private ScenarioJctDeltas() As ComponentData.JctDeltaType

  'visual preference data
  Private mvarParentVRData As Graphics.VisualPrefInfo     'items which can be defined at the model level and inherited by the scenario
  Private ScenarioVRData As Graphics.VisualPrefInfo
  Private mvarVRData As Dictionary(Of String, String)

  'database connection data
  Private mvarNumParentDBConnects As Integer
  Private mvarParentDBObjs() As DatabaseObject
  Private mvarNumScenarioDBConnects As Integer
  Private ScenarioDBObjs() As DatabaseObject
  Private mvarDBConnection As Dictionary(Of String, String)

  'VR Background
  Private ScenarioLastWorkspaceXValue As Single   'last view in X direction
  Private ScenarioLastWorkspaceYValue As Single   'last view in Y direction
  Private ScenarioLastZoom As Single      'last zoom
  Private ScenarioBackgroundPicturePath As String 'full path of the background picture
  Private mvarParentBackgroundPicturePath As String 'full path of the background picture
  Private ScenarioBackgroundPictureHeight As Single   'height of background picture (real world coords)
  Private ScenarioBackgroundPictureWidth As Single   'height of background picture (real world coords)
  Private ScenarioBackgroundPictureKeepRatio As Boolean   'keep height and width the same
  Private mvarParentBackgroundPictureHeight As Single   'height of background picture (real world coords)
  Private mvarParentBackgroundPictureWidth As Single   'height of background picture (real world coords)
  Private mvarParentBackgroundPictureKeepRatio As Boolean   'keep height and width the same

  ''' <summary>
  ''' Indexed by ChecklistEnum values. ClearChecklistFlag serializes entries 0 to 3, 8 and 5.
  ''' </summary>
  Private ScenarioChecklist() As Integer 'list of possible checklist items that could invalidate the output

  Private mvarScenarioOutputFileName As String    'the name of the output file
  Private ScenarioAnalysisType As Integer
  Private ScenarioGscAccess As Integer
  Private ScenarioSSLModel As Integer
  Private ScenarioSizingAccess As Integer
  Private ScenarioCostCalcMode As Integer
  Private ScenarioNFPAMode As Integer
  Private ScenarioPFAAccess As Integer
  Private mvarTransientOutputFileName As String    'the name of the output file
  Private mvarTransientOutputFileNameFullPath As String    'the name of the output file
  Private mvarCheckpointFileTimeSteps As HashSet(Of Integer)    'List of time steps in transient results file containg a checkpoint file

  Private mvarKBaseOutputFileName As String    'the name of the output file
  Private mvarKBaseOutputFileNameFullPath As String    'the name of the output file

  Private mvarNumArchiveSets As Integer         'total number of scenarios archived
  Private mvarNumArchiveJcts As Integer         'total number of junction archived
  ''' <summary>
  ''' The first index is the junction pointer, from 1 to mvarNumArchiveJcts. The second is the
  ''' archive set, from 1 to mvarNumArchiveSets.
  ''' </summary>
  Private mvarJctArchiveData(,) As String       'dimension is j * mvarNumArchiveSets
  Private mvarNumArchivePipes As Integer        'total number of pipe archived
  ''' <summary>
  ''' The first index is the pipe pointer, from 1 to mvarNumArchivePipes. The second is the archive
  ''' set.
  ''' </summary>
  Private mvarPipeArchiveData(,) As String      'dimension is j * mvarNumArchiveSets
  Private mvarGeneralDataArchive() As String     'general data strings
  Private mvarSpecialValveChange() As String     'general data strings
  Private mvarRunCompletionInfo() As String 'info for user (steadystate results only)
  Private mvarGenOptDataArchive() As String 'general optimization archive strings used in the childinfoform and optimization containers
  Private mvarNumArchiveLegs As Integer         'total number of pipe data lines
  Private mvarLegArchiveData(,) As String       'dimension is j * mvarNumArchiveSets
  Private mvarTransientMessageArchiveNumber() As Integer        'transient messages
  ''' <summary>
  ''' Indexed as (archive set, event), with the archive set first.
  ''' </summary>
  Private mvarTransientMessageArchive(,) As String      'transient messages - these are appeded to the mvarGeneralDataArchive lines during the solve process
  Private mvarTransientMessageArchiveJctTag(,) As Integer  'junction tag associated with the transient message
  Private mvarArtificialTransientArchive() As String 'artificial transient messages
  Private mvarTransientJctExtrapolation() As String   'jct extrapolation summary for options and costs data
  ''' <summary>
  ''' Held as Object and accessed by late binding. MsgMgrArchiveLines exposes it as a List(Of
  ''' String).
  ''' </summary>
  Private mvarMsgMgrArchiveLines As Object 'collection of fundamental results errors

  Private mvarNumArchiveOptJcts As Integer      'total number of junction data lines for the optimization solutions
  Private mvarOptJctArchiveData(,) As String    'dimension for node data lines for optimization solutions
  Private mvarNumArchiveOptPipes As Integer      'total number of pipe data lines for the optimization solutions
  Private mvarOptPipeArchiveData(,) As String     'dimension for leg data lines for optimization solutions

  Private mvarNumArchiveCostJcts As Integer      'total number of node data lines for the optimization solutions
  Private mvarCostJctArchiveData(,) As String    'dimension for node data lines for optimization solutions
  Private mvarNumArchiveCostPipes As Integer      'total number of leg data lines for the optimization solutions
  Private mvarCostPipeArchiveData(,) As String    'dimension for leg data lines for optimization solutions

  Private mvarNumArchiveGSCVariables As Integer 'total number of data lines for global solution constraints
  Private mvarGSCVariableArchiveData(,) As String    'dimension  for global solution constraint data names
  Private mvarNumArchiveGSCGoals As Integer      'total number of data lines for global solution constraints
  Private mvarGSCGoalArchiveData(,) As String    'dimension for global solution constraint data values

  'Added 4/14/2016 to speed up batch run start up by providing quicker way of determining if ANY scenarios in the model need to be run.
  Friend DoneFlag As Integer   'flag is solution has been found (shared variable)
  Friend TreeNodeIndex As Integer 'added 4/23/2018
  Friend PrunedScenarioIndex As Integer 'added 4/23/2018
  Friend ScenarioDataSavedFlag As Boolean 'added 12/15/2016
  Friend ScenarioPipeJctTotalDone As Boolean 'added 6/18/2018
  Friend ScenarioUDTslDone As Boolean 'added 9/11/2018

  Friend ReadOnly Property NumScenarioJcts() As Integer
    Get
      ' The count comes from the tag list only, so the tag and data lists must stay the same
      ' length.
      NumScenarioJcts = mvarScenarioJctTagsList.Count
    End Get
  End Property
  ''' <summary>
  ''' Tags and data lines are matched by position, so both lists are always cleared together. The
  ''' save list is not cleared here.
  ''' </summary>
  Private Sub ClearScenarioJctTagLists()

    mvarScenarioJctTagsList.Clear()
    mvarScenarioJctDataList.Clear()

  End Sub
  Friend ReadOnly Property NumScenarioPipes() As Integer
    Get
      NumScenarioPipes = mvarScenarioPipeTagsList.Count
    End Get
  End Property
  ''' <summary>
  ''' Pipe tags and pipe data lines are matched by position and cleared together. The pipe save list
  ''' is not touched.
  ''' </summary>
  Private Sub ClearScenarioPipeTagLists()

    mvarScenarioPipeTagsList.Clear()
    mvarScenarioPipeDataList.Clear()

  End Sub
  Friend ReadOnly Property NumScenarioJctsTotal() As Integer
    Get
      NumScenarioJctsTotal = mvarScenarioJctTagsTotal.Count
    End Get
  End Property
  ''' <summary>
  ''' The four total lists are parallel by position and must keep the same length.
  ''' NumScenarioJctsTotal reads only the tag list.
  ''' </summary>
  Private Sub ClearScenarioJctTagTotals()
    mvarScenarioJctTagsTotal.Clear()
    mvarScenarioJctNameTotal.Clear()
    mvarScenarioJctTypeTotal.Clear()
    mvarScenarioJctDataTotal.Clear()
  End Sub
  Friend ReadOnly Property NumScenarioPipesTotal() As Integer
    Get
      NumScenarioPipesTotal = mvarScenarioPipeTagsTotal.Count
    End Get
  End Property
  ''' <summary>
  ''' The three pipe total lists are parallel by position. NumScenarioPipesTotal reads only the tag
  ''' list.
  ''' </summary>
  Private Sub ClearScenarioPipeTagTotals()
    mvarScenarioPipeTagsTotal.Clear()
    mvarScenarioPipeNameTotal.Clear()
    mvarScenarioPipeDataTotal.Clear()
  End Sub

  Friend ReadOnly Property NumScenarioGroupDataLines() As Integer
    Get
      NumScenarioGroupDataLines = mvarScenarioGroupDataLineTitle.Count
    End Get
  End Property
  Friend ReadOnly Property NumSysPropLines() As Integer
    Get
      NumSysPropLines = mvarSysPropData.Count
    End Get
  End Property

  Friend ReadOnly Property NumSettingsLines() As Integer
    Get
      NumSettingsLines = mvarSettingsData.Count
    End Get
  End Property

  Friend ReadOnly Property NumOutputLines() As Integer
    Get
      NumOutputLines = mvarOutputData.Count
    End Get
  End Property
  Friend ReadOnly Property NumTransientControlLines() As Integer
    Get
      NumTransientControlLines = mvarTransientControlData.Count
    End Get
  End Property

  Friend ReadOnly Property NumSectioningLines() As Integer
    Get
      NumSectioningLines = mvarSectioningData.Count
    End Get
  End Property
  Friend ReadOnly Property NumForceSetDataLines() As Integer
    Get
      NumForceSetDataLines = mvarForceSetData.Count
    End Get
  End Property

  Friend ReadOnly Property NumCostSettingsLines() As Integer
    Get
      NumCostSettingsLines = mvarCostSettingsData.Count
    End Get
  End Property

  Friend ReadOnly Property NumOptCtrlLines() As Integer
    Get
      NumOptCtrlLines = mvarOptCtrlData.Count
    End Get
  End Property

  Friend ReadOnly Property NumGSCCtrlLines() As Integer
    Get
      NumGSCCtrlLines = mvarGSCCtrlData.Count
    End Get
  End Property

  Friend ReadOnly Property NumExcelExportApplyLines() As Integer
    Get
      NumExcelExportApplyLines = mvarExcelExportApplyData.Count
    End Get
  End Property
  Friend ReadOnly Property NumVRLines() As Integer
    Get
      NumVRLines = mvarVRData.Count
    End Get
  End Property
  Friend ReadOnly Property NumDBConnectionLines() As Integer
    Get
      NumDBConnectionLines = mvarDBConnection.Count
    End Get
  End Property

  ' Added 5/26/2018 to test for invalid pipe loss strings and undefined valve IDs
  ' Strings are used to store losses which do not fit into one of the other loss types.
  ' For instance, the fittings and loss library or an individual fitting or valve has
  ' been deleted or the ID for these has been entered manually. 
  ' Displays a warning message if invalid data is found.
  Private Function CheckCustomFittingsLosses() As Integer
    Dim ModInfoFormVar As New General_Info_Form
    Dim InfoMsg() As String = Nothing
    Dim MsgIndex As Integer  'extra lines of text inseted in the message array
    Dim JctPointer As Integer
    Dim PipePointer As Integer
    Dim LossIndex As Integer
    Dim NumUndefinedLosses As Integer
    Dim UndefinedLossIndex() As Integer = Nothing
    Dim UndefinedLossLines() As String = Nothing
    Dim UndefinedLoss As Boolean
    Dim NumRows As Integer
    Dim OrigCursor As Windows.Forms.Cursor
    Dim J As Integer
    Dim K As Integer
    Dim ResponseCode As System.Windows.Forms.DialogResult
    Dim MsgFormPreviouslyVisible As Boolean

    ' In EXE mode any runtime error is skipped and execution continues with the next line.
    ' Otherwise errors propagate to the caller.
    If EXE_Mode Then On Error Resume Next

    'check for undefined losses (fittings) in custom losses 
    MsgFormPreviouslyVisible = False
    NumUndefinedLosses = 0
    Dim PipeLossString As String
    'step through all pipes 
    For PipePointer = 1 To MaxPipeIndex
      If PipeObj(PipePointer).AddLossObj.NumAddLosses > 0 Then
        With PipeObj(PipePointer).AddLossObj
          NumRows = .NumAddLosses
          For LossIndex = 1 To NumRows
            ' Only rows with a zero library index are candidates. A candidate is listed unless its
            ' LossID is zero and its category is one of the categories in the Select, in
            ' which case it is left out of the report.
            If .LossIndex(LossIndex) = 0 Then 'this is a customer losse which is not defined
              UndefinedLoss = False
              If .LossID(LossIndex) = 0 Then 'the user did not add an ID when creating this coefficent
                Select Case .LossCategory(LossIndex)
                  Case FittingLossItem.addlossCatEnum.Pig, FittingLossItem.addlossCatEnum.Screen, FittingLossItem.addlossCatEnum.Obstruction, FittingLossItem.addlossCatEnum.addlossCatOrifice, FittingLossItem.addlossCatEnum._ATMOS
                    UndefinedLoss = True
                End Select
              End If
              If Not UndefinedLoss Then
                NumUndefinedLosses = NumUndefinedLosses + 1
                ReDim Preserve UndefinedLossIndex(NumUndefinedLosses)
                ReDim Preserve UndefinedLossLines(NumUndefinedLosses)
                UndefinedLossIndex(NumUndefinedLosses) = PipePointer
                UndefinedLossLines(NumUndefinedLosses) = "Pipe " & PipeObj(PipePointer).NumberAndName() & " - Loss Type= " & ComponentData.AddLossMgr.GetAddLossCatText(CType(.LossCategory(LossIndex), FittingLossItem.addlossCatEnum)) & ", ID=" & CommonStrings.ToSTR(.LossID(LossIndex)) & ", Quantity=" & CommonStrings.ToSTR(.Quantity(LossIndex))
              End If
            End If
          Next LossIndex
        End With
      End If
    Next PipePointer
    If NumUndefinedLosses > 0 Then
      ' The message array is 1-based: header lines fill 1 to 25 and the pipe lines follow. For
      ' example, 3 undefined losses give InfoMsg(28) with the pipe lines at 26, 27 and 28.
      ' MsgIndex becomes 28, which is passed as the number of lines to show.
      MsgIndex = 25
      ReDim InfoMsg(NumUndefinedLosses + MsgIndex)
      InfoMsg(1) = "These pipes have user-specified, custom fittings and losses which are not defined." & vbCrLf
      InfoMsg(2) = " "
      InfoMsg(3) = "This can occur for one of two reasons:"
      InfoMsg(4) = "1) An Additional Loss was defined and used in Arrow 3.0 or earlier which has not"
      InfoMsg(5) = "   been redefined. These losses are no longer supported in this format and need"
      InfoMsg(6) = "   to be reentered using the Fittings & Losses Library."
      InfoMsg(7) = "2) A custom Fitting & Loss Library item is no longer available. This may be because"
      InfoMsg(8) = "   the library is no longer connected. Use the Library Manager to reconnect the"
      InfoMsg(9) = "   library."
      InfoMsg(10) = " "
      InfoMsg(11) = "Recommendation:"
      InfoMsg(12) = "1) If these losses are from a model which was originally Arrow 3.0 or earlier then"
      InfoMsg(13) = "   choose 'Yes' to remove the old IDs from the model. Then reenter the loss"
      InfoMsg(14) = "   definition in the Fittings & Losses Library and reapply them to the pipes. If"
      InfoMsg(15) = "   you click 'No' the IDs will be kept but they will not have any effect on the model"
      InfoMsg(16) = "   when it is run and you will get this message each time you open the scenario."
      InfoMsg(17) = "2) If these losses are from a Arrow 4.0 or later Fittings & Losses Library that is"
      InfoMsg(18) = "   not connected to the model then choose 'No' to keep the IDs in the model. Then"
      InfoMsg(19) = "   reconnect the library using the Library Manager. If you click 'Yes' the IDs will"
      InfoMsg(20) = "   be erased and the losses will have to be reapplied to the pipes."
      InfoMsg(21) = "3) If you are not sure then click 'No' to keep the IDs. Then examine the model to"
      InfoMsg(22) = "   confirm the situation."
      InfoMsg(23) = " "
      InfoMsg(24) = "Do you want to remove the Fitting & Loss IDs?"
      InfoMsg(25) = " "
      For J = 1 To NumUndefinedLosses
        InfoMsg(J + MsgIndex) = UndefinedLossLines(J)
      Next J
      MsgIndex = MsgIndex + NumUndefinedLosses
      ' The current cursor may be a wait cursor during loading. A default pointer is used while
      ' the user answers, and the original cursor is restored after the dialog closes.
      OrigCursor = Cursor.Current
      Cursor.Current = Cursors.Default
      ' The global message form is hidden while the modal dialog is shown. It is restored
      ' afterwards only if it was visible before.
      If FormGlobalMesssage.Visible Then
        FormGlobalMesssage.Visible = False
        MsgFormPreviouslyVisible = True
      End If
      With ModInfoFormVar
        .Text = "Undefined Custom Fittings & Losses"
        .LBL_Header.Text = "The following pipes have undefinded custom fittings and losses:"
        .LBL_Question.Text = "Do you want to remove the Fitting && Loss IDs?" & vbCrLf & "(Yes=remove, No=keep, Cancel=stop loading model/scenario)"
        ' Both branches show the same array. MsgIndex limits the number of lines shown to the
        ' header plus the listed entries.
        If MsgIndex < Integer.MaxValue Then
          .ShowYesNoCancelWithArray(InfoMsg, MsgIndex)
        Else
          .ShowYesNoCancelWithArray(InfoMsg, UBound(InfoMsg))
        End If
        ModInfoFormVar.ShowDialog()
        ResponseCode = .ResponseYesorNo
      End With
      Cursor.Current = OrigCursor
      If ResponseCode = System.Windows.Forms.DialogResult.Cancel Then
        ' Cancel returns -1 at once. The valve check is skipped, and the message form hidden above
        ' is not made visible again here. A caller reads -1 as "stop loading the model or
        ' scenario".
        ModInfoFormVar.Dispose()
        Return (-1)
      End If
      '7/26/2022 This Code for erasing theu user custom loss ONLY works for partially defined custom losses
      If ResponseCode = System.Windows.Forms.DialogResult.Yes Then
        For PipePointer = 1 To MaxPipeIndex
          If PipeObj(PipePointer).AddLossObj.NumAddLosses > 0 Then
            PipeLossString = PipeObj(PipePointer).PipeLossString
            With PipeObj(PipePointer).AddLossObj
              ' RemoveLoss shifts the rows that follow and lowers NumAddLosses, so the scan stops
              ' at the first removal and starts again from row 1. It repeats until a full pass
              ' removes nothing. Rows with a zero LossID are never removed here.
              Do
                UndefinedLoss = False
                NumRows = .NumAddLosses
                For LossIndex = 1 To NumRows
                  If (.LossIndex(LossIndex) = 0 And .LossID(LossIndex) <> 0) Then
                    .RemoveLoss(LossIndex)
                    UndefinedLoss = True
                    ' Clearing the local copy marks this pipe as changed, so the loss string is
                    ' rebuilt from the remaining rows below. Pipes where nothing was removed keep
                    ' their stored PipeLossString unchanged.
                    PipeLossString = ""
                    Exit For
                  End If
                Next LossIndex
              Loop While UndefinedLoss
              ' A pipe where a row was removed gets a loss string built from the rows that remain.
              If String.IsNullOrEmpty(PipeLossString) Then
                PipeObj(PipePointer).PipeLossString = .BuildLossString()
              End If
            End With
          End If
        Next PipePointer
      End If
      If MsgFormPreviouslyVisible Then
        MsgFormPreviouslyVisible = False
        FormGlobalMesssage.Visible = True
        FormGlobalMesssage.Refresh()
      End If
    End If

    'check for undefined handbook valves
    'Step through the junctions looking for valves
    NumUndefinedLosses = 0
    For JctPointer = 1 To MaxJctIndex
      If JctObj(JctPointer).JctType = GlobalDeclarations.JctTypeEnum.VALVETYPE Then
        With JctObj(JctPointer).JValve
          If (.ValveSource = GlobalDeclarations.valveSourceEnum.valveSourceHandbook) Then
            If .LossType = ValveLossEnum.Loss_by_Add_Loss Then
              LossIndex = ComponentData.AddLossMgr.GetAddLossIndex(.AddLossID)
              ' GetAddLossIndex returns 0 when the ID is not in the loaded Fittings & Losses
              ' library. Only handbook valves that take their loss from the library are reported.
              If LossIndex = 0 Then
                NumUndefinedLosses = NumUndefinedLosses + 1
                ReDim Preserve UndefinedLossIndex(NumUndefinedLosses)
                ReDim Preserve UndefinedLossLines(NumUndefinedLosses)
                UndefinedLossIndex(NumUndefinedLosses) = JctPointer
                UndefinedLossLines(NumUndefinedLosses) = "Junction " & JctObj(JctPointer).NumberAndName() & " - ID=" & CommonStrings.ToSTR(.AddLossID)
              End If
            End If
          End If
        End With
      End If
    Next JctPointer
    If NumUndefinedLosses > 0 Then
      ' The valve header uses 29 lines. For example, 2 undefined valves give InfoMsg(31) with the
      ' valve lines at 30 and 31, and a line count of 31.
      MsgIndex = 29
      ReDim InfoMsg(NumUndefinedLosses + MsgIndex)
      InfoMsg(1) = "These valve are user-specified handbook valves which are not defined." & vbCrLf
      InfoMsg(2) = " "
      InfoMsg(3) = "This can occur for one of two reasons:"
      InfoMsg(4) = "1) The valve was defined and used in Arrow 3.0 or earlier which has not been"
      InfoMsg(5) = "   redefined. These valves are no longer supported in this format and need to"
      InfoMsg(6) = "   be reentered using the Fittings & Losses Library."
      InfoMsg(7) = "2) A custom Fitting & Loss Library item for this valve is no longer available."
      InfoMsg(8) = "   This may be because the library is no longer connected. Use the Library"
      InfoMsg(9) = "   Manager to reconnect the library."
      InfoMsg(10) = " "
      InfoMsg(11) = "Recommendation:"
      InfoMsg(12) = "1) If handbook valves are from a model which was originally Arrow 3.0 or earlier"
      InfoMsg(13) = "   then choose 'Yes' to remove the old IDs from the model. Then reenter the loss"
      InfoMsg(14) = "   definition in the Fittings & Losses Library and reapply them to the valves. If"
      InfoMsg(15) = "   you click 'No' the IDs will be kept and you will get this message each time you"
      InfoMsg(16) = "   open the scenario. If possible, the loss value will be maintained when the model"
      InfoMsg(17) = "   is run."
      InfoMsg(18) = "2) If these valves are from a Arrow 4.0 or later Fittings & Losses Library that is"
      InfoMsg(19) = "   not connected to the model then choose 'No' to keep the IDs in the model. Then"
      InfoMsg(20) = "   reconnect the library using the Library Manager. If you click 'Yes' the IDs will"
      InfoMsg(21) = "   be erased and the handbook valves will have to be reapplied for each junction."
      InfoMsg(22) = "3) If you are not sure then click 'No' to keep the IDs. Then examine the model to"
      InfoMsg(23) = "   confirm the situation."
      InfoMsg(24) = " "
      InfoMsg(25) = "Note: If the Valve Specification Window is opened when the valve ID is undefined the"
      InfoMsg(26) = "      ID will be erased but the loss value will be maintained, if possible."
      InfoMsg(27) = ""
      InfoMsg(28) = "Do you want to remove the valve IDs?"
      InfoMsg(29) = " "
      For J = 1 To NumUndefinedLosses
        InfoMsg(J + MsgIndex) = UndefinedLossLines(J)
      Next J
      MsgIndex = MsgIndex + NumUndefinedLosses
      OrigCursor = Cursor.Current
      Cursor.Current = Cursors.Default
      If FormGlobalMesssage.Visible Then
        FormGlobalMesssage.Visible = False
        MsgFormPreviouslyVisible = True
      End If
      With ModInfoFormVar
        .Text = "Undefined Handbook Valves"
        .LBL_Header.Text = "The following valves have undefinded handbook IDs."
        .LBL_Question.Text = "Do you want to remove the valve IDs?" & vbCrLf & "(Yes=remove, No=keep, Cancel=stop loading model/scenario)"
        If MsgIndex < Integer.MaxValue Then
          .ShowYesNoCancelWithArray(InfoMsg, MsgIndex)
        Else
          .ShowYesNoCancelWithArray(InfoMsg, UBound(InfoMsg))
        End If
        ModInfoFormVar.ShowDialog()
        ResponseCode = .ResponseYesorNo
      End With
      Cursor.Current = OrigCursor
      If ResponseCode = System.Windows.Forms.DialogResult.Cancel Then
        ModInfoFormVar.Dispose()
        Return (-1)
      End If

      If ResponseCode = System.Windows.Forms.DialogResult.Yes Then
        ' This pass does not test LossType, so any handbook valve whose AddLossID is not found is
        ' switched. That includes valves that were not listed because they use another loss type.
        ' AddLossID itself is left as it is; only the source and loss type change.
        For JctPointer = 1 To MaxJctIndex
          If JctObj(JctPointer).JctType = GlobalDeclarations.JctTypeEnum.VALVETYPE Then
            With JctObj(JctPointer).JValve
              If (.ValveSource = GlobalDeclarations.valveSourceEnum.valveSourceHandbook) Then
                LossIndex = ComponentData.AddLossMgr.GetAddLossIndex(.AddLossID)
                If LossIndex = 0 Then
                  ' The valve becomes user-defined with a coefficient loss, so it no longer needs
                  ' the library ID to be found.
                  .ValveSource = GlobalDeclarations.valveSourceEnum.valveSourceUser
                  .LossType = ValveLossEnum.Loss_by_Coeff
                End If
              End If
            End With
          End If
        Next JctPointer
      End If
      If MsgFormPreviouslyVisible Then
        MsgFormPreviouslyVisible = False
        FormGlobalMesssage.Visible = True
        FormGlobalMesssage.Refresh()
      End If
    End If
    ModInfoFormVar.Dispose()
    Return (0)

  End Function

  ''' <summary>
  ''' Clears one checklist entry and writes all stored flags back into the settings data. When
  ''' ClearOutput is True, every archived result set is also discarded.
  ''' </summary>
  Friend Sub ClearChecklistFlag(ByRef LocalChecklistFlag As ChecklistEnum, ByRef ClearOutput As Boolean)
    ScenarioChecklist(LocalChecklistFlag) = 0

    ' Create the Checklist command
    Dim CommandStr As String = ""
    ' Keys are compared with ToUpperAFT on both sides, so any casing of "ChecklistFlags" in the
    ' settings matches.
    For Each key As String In mvarSettingsData.Keys
      If CommonStrings.ToUpperAFT(key) = CommonStrings.ToUpperAFT("ChecklistFlags") Then
        CommandStr = key
        Exit For
      End If
    Next key
    If CommandStr <> "" Then
      ' The stored key is reused with its original casing, so an existing entry is overwritten
      ' rather than duplicated under a second key that differs only by case. The flags are written
      ' in the order 0, 1, 2, 3, 8, 5; entries 4, 6 and 7 are not part of this line.
      mvarSettingsData(CommandStr) = CommonStrings.ToSTR(ScenarioChecklist(0)) & ", " & CommonStrings.ToSTR(ScenarioChecklist(1)) & ", " & CommonStrings.ToSTR(ScenarioChecklist(2)) & ", " & CommonStrings.ToSTR(ScenarioChecklist(3)) & ", " & CommonStrings.ToSTR(ScenarioChecklist(8)) & ", " & CommonStrings.ToSTR(ScenarioChecklist(5))
    Else
      mvarSettingsData.Add("ChecklistFlags", CommonStrings.ToSTR(ScenarioChecklist(0)) & ", " & CommonStrings.ToSTR(ScenarioChecklist(1)) & ", " & CommonStrings.ToSTR(ScenarioChecklist(2)) & ", " & CommonStrings.ToSTR(ScenarioChecklist(3)) & ", " & CommonStrings.ToSTR(ScenarioChecklist(8)) & ", " & CommonStrings.ToSTR(ScenarioChecklist(5)))
    End If
    If ClearOutput Then
      ' The settings line is updated before the archives are cleared, so the stored flags match
      ' ScenarioChecklist even if clearing fails.
      ClearAllArchives(False)
    End If
  End Sub

  Friend Property KBaseOutputFileName() As String
    Get
      KBaseOutputFileName = mvarKBaseOutputFileName
    End Get
    Set(ByVal value As String)
      ' The full path is rebuilt only when the name changes. An empty name clears the full path
      ' instead of building a path from it. KBaseOutputFileNameFullPath has no setter and changes
      ' only here.
      If value <> mvarKBaseOutputFileName Then
        mvarKBaseOutputFileName = value
        If CommonStrings.EmptyString(mvarKBaseOutputFileName) Then
          mvarKBaseOutputFileNameFullPath = ""
        Else
          mvarKBaseOutputFileNameFullPath = CommonFiles.BuildFilePath(mvarKBaseOutputFileName, 7, 0)
        End If
      End If

    End Set
  End Property
  Friend ReadOnly Property KBaseOutputFileNameFullPath() As String
    Get
      KBaseOutputFileNameFullPath = mvarKBaseOutputFileNameFullPath
    End Get
  End Property

  Friend Property ScenarioOutputFileName() As String
    Get
      ScenarioOutputFileName = mvarScenarioOutputFileName
    End Get
    Set(ByVal value As String)
      mvarScenarioOutputFileName = value
    End Set
  End Property


  Friend Property DisconnectedFlag() As Boolean
    Get
      DisconnectedFlag = mvarDisconnectedFlag
    End Get
    Set(ByVal value As Boolean)

      If EXE_Mode Then On Error Resume Next
      Dim NewName As String
      Dim TestIndex As Integer
      Dim ScenarioIndex As Integer
      ' Assigning the current value does nothing, so the rename and the settings changes run only
      ' on an actual change.
      If value <> mvarDisconnectedFlag Then
        ' Setting the flag to True forces steady-state plus transient analysis and read-only GSC
        ' access. Optimization levels at or above Minimize_Annual_Cost drop to
        ' Find_best_Compromise, and lower levels are kept. Setting it back to False does not
        ' restore any of these.
        If value Then
          mvarDisconnectedFlag = value

          ScenarioAnalysisType = GlobalDeclarations.AnalysisTypeEnum.SS_TRAN_ANALYSIS
          ScenarioGscAccess = GlobalDeclarations.AccessTypeEnum.READ_ONLY_ACCESS
          If ScenarioOptCtrl.OptimizeLevel < GlobalDeclarations.OptimizeLevelEnum.Minimize_Annual_Cost Then
          Else
            ScenarioOptCtrl.OptimizeLevel = GlobalDeclarations.OptimizeLevelEnum.Find_best_Compromise 'Computer Picks
          End If

        Else
          mvarDisconnectedFlag = value
          ' FindDisconnectTagInName returns a negative value when the name has no tag. Otherwise
          ' the name is cut just before the tag, and the rename goes through ScenarioMgr so the
          ' manager's list stays in step with this object.
          TestIndex = ComponentData.ScenarioMgr.FindDisconnectTagInName(Name)
          If TestIndex >= 0 Then
            NewName = Name.Substring(0, TestIndex)
            ' The scenario index is looked up by FullPath before the rename is applied.
            ScenarioIndex = ComponentData.ScenarioMgr.GetScenarioIndex(FullPath)
            TestIndex = ComponentData.ScenarioMgr.RenameScenario(ScenarioIndex, NewName, False)
            FORMMDI.displayStatus(CommonStrings.GetTrimmedScenarioName(FullPath, "Scenario: "))
          End If
        End If
      End If

    End Set
  End Property

  ''' <summary>
  ''' Default property, so scenario(j, a) reads this value. Both indices are 1-based. An index
  ''' outside the archived ranges returns Nothing rather than raising an error.
  ''' </summary>
  Default Friend ReadOnly Property JctArchiveData(ByVal JctPointer As Integer, ByVal ArchiveNum As Integer) As String
    Get
      If JctPointer > 0 And JctPointer <= mvarNumArchiveJcts And ArchiveNum > 0 And ArchiveNum <= mvarNumArchiveSets Then
        JctArchiveData = mvarJctArchiveData(JctPointer, ArchiveNum)
      End If
    End Get
  End Property

  ''' <summary>
  ''' Indices are 1-based, as for junctions. Out-of-range indices return Nothing.
  ''' </summary>
  Friend ReadOnly Property PipeArchiveData(ByVal PipePointer As Integer, ByVal ArchiveNum As Integer) As String
    Get
      If PipePointer > 0 And PipePointer <= mvarNumArchivePipes And ArchiveNum > 0 And ArchiveNum <= mvarNumArchiveSets Then
        PipeArchiveData = mvarPipeArchiveData(PipePointer, ArchiveNum)
      End If
    End Get
  End Property

  Friend ReadOnly Property GeneralDataArchive(ByVal ArchiveNum As Integer) As String
    Get
      If ArchiveNum > 0 And ArchiveNum <= mvarNumArchiveSets Then
        GeneralDataArchive = mvarGeneralDataArchive(ArchiveNum)
      End If
    End Get
  End Property

  ''' <summary>
  ''' An ArchiveNum out of range returns Nothing, while an EventIndex of 0 or less returns an empty
  ''' string. The first index is the archive number and the second is the event.
  ''' </summary>
  Friend ReadOnly Property TransientMessageArchive(ByVal ArchiveNum As Integer, ByVal EventIndex As Integer) As String
    Get
      If ArchiveNum > 0 And ArchiveNum <= mvarNumArchiveSets Then
        If EventIndex > 0 Then
          TransientMessageArchive = mvarTransientMessageArchive(ArchiveNum, EventIndex)
        Else
          TransientMessageArchive = ""
        End If
      End If
    End Get
  End Property

  ''' <summary>
  ''' An ArchiveNum out of range returns 0, the Integer default, just like an EventIndex of 0 or
  ''' less. A returned 0 therefore also stands for "no junction".
  ''' </summary>
  Friend ReadOnly Property TransientMessageArchiveJctTag(ByVal ArchiveNum As Integer, ByVal EventIndex As Integer) As Integer
    Get
      If ArchiveNum > 0 And ArchiveNum <= mvarNumArchiveSets Then
        If EventIndex > 0 Then
          TransientMessageArchiveJctTag = mvarTransientMessageArchiveJctTag(ArchiveNum, EventIndex)
        Else
          TransientMessageArchiveJctTag = 0
        End If
      End If
    End Get
  End Property

  ''' <summary>
  ''' Unlike the archive-set accessors, this index is 0-based and runs up to Count - 1.
  ''' </summary>
  Friend ReadOnly Property MsgMgrArchiveLine(ByVal MsgMgrLineIndex As Integer) As String
    Get
      If MsgMgrLineIndex >= 0 And MsgMgrLineIndex < mvarMsgMgrArchiveLines.Count Then
        MsgMgrArchiveLine = mvarMsgMgrArchiveLines(MsgMgrLineIndex)
      End If
    End Get
  End Property
  ''' <summary>
  ''' The backing field is declared as Object. The getter casts it to List(Of String), and other
  ''' members reach it by late binding under Option Strict Off.
  ''' </summary>
  Friend Property MsgMgrArchiveLines() As List(Of String)
    Get
      MsgMgrArchiveLines = DirectCast(mvarMsgMgrArchiveLines, List(Of String))
    End Get
    Set(ByVal value As List(Of String))
      mvarMsgMgrArchiveLines = value
    End Set
  End Property

  Friend ReadOnly Property SpecialValveChange(ByVal ArchiveNum As Integer) As String
    Get
      If ArchiveNum > 0 And ArchiveNum <= mvarNumArchiveSets Then
        SpecialValveChange = mvarSpecialValveChange(ArchiveNum)
      End If
    End Get
  End Property

  ''' <summary>
  ''' An ArchiveNum out of range returns Nothing.
  ''' </summary>
  Friend ReadOnly Property RunCompletionInfo(ByVal ArchiveNum As Integer) As String
    Get
      If ArchiveNum > 0 And ArchiveNum <= mvarNumArchiveSets Then
        RunCompletionInfo = mvarRunCompletionInfo(ArchiveNum)
      Else
        'test only
      End If
    End Get
  End Property

  Friend ReadOnly Property NumArchiveSets() As Integer
    Get
      NumArchiveSets = mvarNumArchiveSets
    End Get
  End Property
  Friend ReadOnly Property NumArchiveJcts() As Integer
    Get
      NumArchiveJcts = mvarNumArchiveJcts
    End Get
  End Property

  Friend ReadOnly Property NumArchivePipes() As Integer
    Get
      NumArchivePipes = mvarNumArchivePipes
    End Get
  End Property

  Friend ReadOnly Property MsgMgrArchiveNumLines() As Integer
    Get
      MsgMgrArchiveNumLines = mvarMsgMgrArchiveLines.Count
    End Get
  End Property


End Class
