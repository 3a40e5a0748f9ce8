' Module-wide state for the workspace layers feature: two layer datasets, global settings, lookup
' tables, tag maps, legends and flags, all held as module fields so the whole
' Workspace_Layers_Module shares one copy of each. The main dataset can be saved to or loaded from
' an XML file picked in a file dialog. Loading first calls InitializeLayers and then reads the
' file into WorkspaceLayersDS. A junction-size lookup is seeded on demand, and a helper sorts the
' layer tree list.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Nodes
Imports Northwoods.Go
Imports Northwoods.Go.Layout
Imports CDS = CodeBase.Workspace_Layers_DS
Imports System.Runtime.CompilerServices
Imports System.Drawing
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils

Partial Module Workspace_Layers_Module
    ''' <summary>
    ''' Save and load read and write only this instance. The Temp instance below has the same
    ''' dataset type.
    ''' </summary>
    Friend WorkspaceLayersDS As New CDS
    Friend WorkspaceLayersDSTemp As New CDS

    Friend GlobalLayerSettings As New WorkspaceLayers_GlobalSettings
    Friend GlobalLayerPrefs As New WorkspaceLayers_GlobalSettings
    Friend LayersUseSimplifiedView As Boolean = False


    Friend Property LayersPipeAndJunctionsInUse As Boolean
    Friend Property JunctionSizes As New Dictionary(Of Integer, Integer)
    Friend Property JunctionSizesPct As New Dictionary(Of Integer, Integer)
    ''' <summary>
    ''' Each table is filled only while empty, so repeat calls do not add duplicate keys, which
    ''' Dictionary.Add would reject with an exception. JunctionSizes maps a level to a value, for
    ''' example 4 to 100. JunctionSizesPct maps the value back, for example 100 to 4. It also holds
    ''' a key of -1 that maps to 3, which has no entry in the forward table, so the two tables are
    ''' not exact inverses.
    ''' </summary>
    Public Sub InitializeJunctionSizes()
        If JunctionSizes.Count = 0 Then
            With JunctionSizes
                .Add(6, 200)
                .Add(5, 150)
                .Add(4, 100)
                .Add(3, 75)
                .Add(2, 50)
                .Add(1, 25)
                .Add(0, 0)
            End With
        End If
        If JunctionSizesPct.Count = 0 Then
            With JunctionSizesPct
                .Add(200, 6)
                .Add(150, 5)
                .Add(100, 4)
                .Add(75, 3)
                .Add(50, 2)
                .Add(25, 1)
                .Add(0, 0)
                .Add(-1, 3)
            End With
        End If
    End Sub

    ''' <summary>
    ''' AcceptChanges commits pending row edits before WriteXml, so the file holds plain current
    ''' rows with no change states. It returns True only when the user confirms the dialog and the
    ''' write succeeds. Cancelling returns False. Any exception is shown in a message box and also
    ''' returns False.
    ''' </summary>
    Public Function WorkspaceLayersDSSave() As Boolean
        Try
            Dim sfd As New System.Windows.Forms.SaveFileDialog
            sfd.Filter = "XML Document|*.xml"
            If sfd.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                WorkspaceLayersDS.AcceptChanges()
                WorkspaceLayersDS.WriteXml(sfd.FileName)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Public Function WorkspaceLayersDSLoad() As Boolean
        Try
            Dim ofd As New System.Windows.Forms.OpenFileDialog
            ofd.Filter = "XML Document|*.xml"
            If ofd.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                ' InitializeLayers runs before ReadXml, so the reset happens first and the file's
                ' rows are then read into whatever tables the dataset holds at that point.
                InitializeLayers(False, False)
                WorkspaceLayersDS.ReadXml(ofd.FileName)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Sorts the children of the second root node (index 1) in ascending order by cl_LayerSort. The
    ''' tree must have at least two root nodes, or the index is out of range.
    ''' </summary>
    Public Sub SortNodes()
        FORMMDI.WorkspaceLayers.TreeList_Layer.Sort(FORMMDI.WorkspaceLayers.TreeList_Layer.Nodes(1), FORMMDI.WorkspaceLayers.cl_LayerSort, System.Windows.Forms.SortOrder.Ascending, False)
    End Sub

    Private HTJct As New Hashtable
    Private HTPipe As New Hashtable
    Private HTJctNotInScenario As New Hashtable
    Private HTPipeNotInScenario As New Hashtable
    Private LayersInitialized As Boolean

    Private HTAnnot As New Hashtable

    'if items were copied, map the new tags that they were copied to. Used for some parameters that must be assigned after the copy process. Note: this value MUST be reset after assinging, and before the next copy process
    Friend LayerCopiedTagMapJcts As New Dictionary(Of Integer, Integer)
    ''' <summary>
    ''' The pipe and annotation maps follow the same reset rule as the junction map above.
    ''' </summary>
    Friend LayerCopiedTagMapPipes As New Dictionary(Of Integer, Integer)
    Friend LayerCopiedTagMapAnnots As New Dictionary(Of Integer, Integer)

    Public UseOldModelPipeColors As Boolean = False
    Public UseOldModelJctColors As Boolean = False

    Public DuplicateSpecialPipes_SourceTagsByNewTags As New Dictionary(Of Integer, Integer)
    Public DuplicateSpecialJcts_SourceTagsByNewTags As New Dictionary(Of Integer, Integer)

#Region "Background Workers Used to Convert Old Models"


    Private BWInitialized As Boolean = False

    Private BW As New BackgroundWorker
#End Region

    Friend CurrentPipeSelectedParameters As New List(Of ParameterCombination)
    Friend CurrentJctSelectedParameters As New List(Of ParameterCombination)
    Friend CurrentDisplayTextApplyPipeTags As New List(Of Integer)
    Friend CurrentDisplayTextApplyJctTags As New List(Of Integer)

    Friend DisplayTextSpecByLayer As New Dictionary(Of Integer, LayerDisplayTextSpecification)

    Private SkipSIUnits As Boolean
    Private SkipImpUnits As Boolean
    Private SkipUncommonUnits As Boolean


    Public PreventJctLabelAlignWorkspaceRefresh As Boolean

    Friend WithEvents LBL_Title As New GoAFTText
    Friend WithEvents LBL_Legend As New GoAFTLegend
    Friend WithEvents LBL_ColorMapLegend As New GoAFTLegend

    Friend WithEvents LBL_AnimationLegend As New Graphics.AFTAnimationScaleAnnotation
    Friend WithEvents lbl_AnimationTimeLegend As New Graphics.AFTAnimationTimestepAnnotation

    Friend ColorMapInfoByLayer As New Dictionary(Of Integer, Graphics.ColorMapInfo)

    Friend LayerSnapshotList As New List(Of LayerSnapshot)
    Private NextPresetID As Integer = 1


    ''' <summary>
    ''' These two lists are not created here, so they stay Nothing until some code assigns them, and
    ''' calling a member on them before that throws.
    ''' </summary>
    Friend ScenariosToImport As List(Of Integer)
    Friend ItemsToImport As List(Of Integer)

    Friend NewImportPreset As LayerSnapshot

    Friend VersionNumForLayersImport As Integer
    Private formCancel As Cancel_Form
    Friend CanShowLayersImportFlyout As Boolean = False
    Friend IsLayersImportFlyoutShown As Boolean = False
    Friend LayersImportInProgress As Boolean = False

    Friend IsOldModel As Boolean = False
    Friend LayersImported As Boolean = False
    Friend ClearBeforeImport As Boolean = False

    Friend BackupCreated As Boolean = False

    Friend PipesUnableToAnimate As New List(Of Integer)

    Friend ScenarioComparisonSpecByLayer As New Dictionary(Of Integer, LayerScenarioComparisonSpec)
    Friend WithEvents LBL_ScenarioComparisonLegend As New GoAFTLegend
    Friend SuppressApplySCLayer As Boolean = False
    Friend LoadingSCDifferences As Boolean = False


    Friend DesignAlertSpecByLayer As New Dictionary(Of Integer, LayerDesignAlertSpec)
    Friend WithEvents LBL_DesignAlertLegend As New GoAFTLegend

    ''' <summary>
    ''' This dictionary is not created with New either, so it is Nothing until assigned.
    ''' </summary>
    Friend LayerIDToTempMappedAncestor As Dictionary(Of Integer, Integer)

End Module
