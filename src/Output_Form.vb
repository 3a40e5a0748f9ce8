' Holds the state of the results window: toolbar, tree-list and menu controls, print settings,
' transient data, display positions, clipboard bookkeeping and string tags that identify each
' output grid. The tag fields are private and exposed only through read-only properties, so other
' code can look a tag up but only this class can assign one. The warning level lives in one field
' that is set through its property and reset through ClearWarningLevel. Lists of junction,
' constraint and summary grids and a queue of view requests are declared here as well.
Option Strict Off
Imports System.Windows.Forms
Imports EGIS.ShapeFileLib
Imports System.Drawing.Printing
Imports Northwoods.Go
Imports Northwoods.Go.Layout
Imports System.Drawing.Drawing2D
Imports C1.Win.C1FlexGrid.Classic

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Output_Form
    Inherits System.Windows.Forms.Form

    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Declaring the controls WithEvents lets handlers declared with Handles attach to them;
    ''' assigning a different control to a field moves those handlers to the new control.
    ''' </summary>
    Friend WithEvents tb_ZoomGlobalTrack As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemZoomTrackBar1 As DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar
    Friend WithEvents SBR_Text As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents RepositoryItemHyperLinkEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit
    Friend WithEvents mNoteEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mNoteDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mNoteCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents TREE_Warnings As DevExpress.XtraTreeList.TreeList
    Friend WithEvents TREE_DesignAlerts As DevExpress.XtraTreeList.TreeList
    Friend WithEvents TREE_EventsByTime As DevExpress.XtraTreeList.TreeList
    Friend WithEvents TREE_EventsByJunction As DevExpress.XtraTreeList.TreeList
    Friend WithEvents mColDeleteSep As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mColDelete As System.Windows.Forms.ToolStripMenuItem

    Private _PrintFormat As PrintFormatProps
    Friend TransientFileDataType As Integer
    Friend TransientFileData As RawDataSet
    Dim JctTopShow As Single
    Dim PipeTopShow As Single
    Dim SummaryTopShow As Single
    Dim Popup As Integer
    Dim mvarWarningLevel As Integer
    Dim mvarDesignAlertsExist As Boolean
    Friend GSCWarning As Boolean
    Friend CurrentStep As Integer
    Friend CurrentTime As Single
    Dim bin As Boolean 'set once the form is disposed
    Dim SliderSetupActive As Boolean
    Dim SliderMouseMove As Boolean
    Dim NumNonJctSpecTabs As Integer

    'For copying and pasting onto a spreadsheet
    Dim QuickRowStart As Integer
    ''' <summary>
    ''' Together with QuickRowStart, these fields record a row range, two column indices and a text
    ''' on the single grid held in QuickGrid, so only one such selection is kept at a time.
    ''' </summary>
    Dim QuickRowEnd As Integer
    Dim QuickColumnX As Integer
    Dim QuickColumnY As Integer
    Dim ObjectText As String
    Dim QuickGrid As RENVEVIAGrid

    Dim mvarGridTagPipe As String
    Dim mvarGridTagPipeTransient As String
    Dim mvarGridTagPipeComposition As String
    Dim mvarGridTagPipeHeatTransfer As String
    Dim mvarGridTagPipeOptimization As String
    Dim mvarGridTagPipeConstraints As String
    Dim mvarGridTagPipeDatabaseSource As String
    Dim mvarGridTagPipeMaxMinSummary As String
    Dim mvarGridTagForceSummary As String
    Dim mvarGridTagPipeSlurry As String
    Dim mvarGridTagPipeSlurryTransient As String
    Dim mvarGridTagJct As String
    Dim mvarGridTagJctTransient As String
    Dim mvarGridTagJctComposition As String
    Dim mvarGridTagJctOptimization As String
    ''' <summary>
    ''' A SortedList keeps its entries ordered by junction type number, and each key can appear only
    ''' once.
    ''' </summary>
    Dim mvarGridTagJctConstraints As SortedList(Of Integer, String)
    Dim mvarGridTagJctDatabaseSource As String
    Dim mvarGridTagJctAll() As String
    Dim mvarGridTagJctMultiLoss As String
    Dim mvarGridTagSummary() As String
    Dim mvarGridTagPipeInternal As String

    ''' <summary>
    ''' Highest warning level (warninglevelEnum) of the current output.
    ''' </summary>
    Friend Property WarningLevel() As Integer
        Get
            Return mvarWarningLevel
        End Get
        Set(ByVal Value As Integer)
            ' The setter stores any Integer without checking it against warninglevelEnum, so a
            ' value outside the enum is kept as given, and a lower value overwrites a higher one.
            mvarWarningLevel = Value
        End Set
    End Property
    ''' <summary>
    ''' Setting the none level is the only reset the class provides besides assigning WarningLevel
    ''' directly, so results that follow start with no level carried over unless the caller sets
    ''' one.
    ''' </summary>
    Friend Sub ClearWarningLevel()
        mvarWarningLevel = warninglevelEnum.warninglevelNone
    End Sub

    ''' <summary>
    ''' The print settings of the output; the designer assigns a new PrintFormatProps.
    ''' </summary>
    Friend Property PrintFormat() As PrintFormatProps
        Get
            Return _PrintFormat
        End Get
        Set(ByVal Value As PrintFormatProps)
            _PrintFormat = Value
        End Set
    End Property

    ''' <summary>
    ''' Tags that name the output grids; they are set when the form loads.
    ''' </summary>
    Friend ReadOnly Property GridTagPipe() As String
        Get
            ' Each tag getter returns its field unchanged; a String field that has not been
            ' assigned reads as Nothing, so callers reading a tag before it is set get Nothing
            ' back.
            Return mvarGridTagPipe
        End Get
    End Property
    Friend ReadOnly Property GridTagPipeInternal() As String
        Get
            Return mvarGridTagPipeInternal
        End Get
    End Property
    Friend ReadOnly Property GridTagPipeTransient() As String
        Get
            Return mvarGridTagPipeTransient
        End Get
    End Property
    Friend ReadOnly Property GridTagPipeComposition() As String
        Get
            Return mvarGridTagPipeComposition
        End Get
    End Property
    Friend ReadOnly Property GridTagPipeHeatTransfer() As String
        Get
            Return mvarGridTagPipeHeatTransfer
        End Get
    End Property
    Friend ReadOnly Property GridTagPipeOptimization() As String
        Get
            Return mvarGridTagPipeOptimization
        End Get
    End Property
    Friend ReadOnly Property GridTagPipeConstraints() As String
        Get
            Return mvarGridTagPipeConstraints
        End Get
    End Property
    Friend ReadOnly Property GridTagPipeDatabaseSource() As String
        Get
            Return mvarGridTagPipeDatabaseSource
        End Get
    End Property
    Friend ReadOnly Property GridTagPipeMaxMinSummary() As String
        Get
            Return mvarGridTagPipeMaxMinSummary
        End Get
    End Property
    Friend ReadOnly Property GridTagForceSummary() As String
        Get
            Return mvarGridTagForceSummary
        End Get
    End Property
    Friend ReadOnly Property GridTagPipeSlurry() As String
        Get
            Return mvarGridTagPipeSlurry
        End Get
    End Property
    Friend ReadOnly Property GridTagPipeSlurryTransient() As String
        Get
            Return mvarGridTagPipeSlurryTransient
        End Get
    End Property
    Friend ReadOnly Property GridTagJct() As String
        Get
            Return mvarGridTagJct
        End Get
    End Property
    Friend ReadOnly Property GridTagJctTransient() As String
        Get
            Return mvarGridTagJctTransient
        End Get
    End Property
    Friend ReadOnly Property GridTagJctComposition() As String
        Get
            Return mvarGridTagJctComposition
        End Get
    End Property
    Friend ReadOnly Property GridTagJctOptimization() As String
        Get
            Return mvarGridTagJctOptimization
        End Get
    End Property
    Friend ReadOnly Property GridTagJctDatabaseSource() As String
        Get
            Return mvarGridTagJctDatabaseSource
        End Get
    End Property
    ''' <summary>
    ''' Keyed by junction type; only the types given a constraints grid (0, 9 and 17) have a tag.
    ''' </summary>
    Friend ReadOnly Property GridTagJctConstraints(ByVal Index As Integer) As String
        Get
            ' The SortedList indexer throws KeyNotFoundException for a type number that was never
            ' added, rather than returning Nothing, and the call fails with a
            ' NullReferenceException if the list itself has not been created.
            Return mvarGridTagJctConstraints(Index)
        End Get
    End Property
    ''' <summary>
    ''' The output tag of junction type Index (1 to 29).
    ''' </summary>
    Friend ReadOnly Property GridTagJctAll(ByVal Index As Integer) As String
        Get
            ' Array indexing throws IndexOutOfRangeException when Index is outside the bounds the
            ' array was sized with, and NullReferenceException if the array has not been allocated
            ' yet.
            Return mvarGridTagJctAll(Index)
        End Get
    End Property
    Friend ReadOnly Property GridTagSummary(ByVal Index As Integer) As String
        Get
            ' The same bounds rule applies here: an Index beyond the summary array's upper bound
            ' throws instead of returning Nothing.
            Return mvarGridTagSummary(Index)
        End Get
    End Property

    ''' <summary>
    ''' These lists are declared without New, so each is Nothing until some code assigns it, and any
    ''' Add or loop over them before then fails.
    ''' </summary>
    Friend GRDLST_JunctionOutput As List(Of JunctionOutputGrid)
    Friend GRDLST_JunctionConstraints As List(Of JunctionConstraintsGrid)
    Friend GRDLST_Summary As List(Of SummaryGrid)

    Friend LoadingResults As Boolean
    ''' <summary>
    ''' A Queue hands out items first-in first-out, so requests are taken in the order they were
    ''' added; each entry carries three Booleans and an Integer, and the field is Nothing until a
    ''' queue is assigned.
    ''' </summary>
    Friend ViewResultsQueue As Queue(Of Tuple(Of Boolean, Boolean, Boolean, Integer))

End Class
