' Declares the main MDI form's state fields with their defaults, plus its constructor and
' disposal. The constructor builds the designer-defined controls through InitializeComponent.
' Dispose releases the designer's components container only when disposing explicitly, then always
' defers to the base form.
Option Explicit On
Imports System.Management
Imports DevExpress.XtraBars.Docking2010
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Windows.Forms.VisualStyles
Imports System.Text.Json
Imports System.ServiceModel
Imports DevExpress.XtraCharts
Imports System.Numerics
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.TextEdit
Imports System.Web
Imports System.IO.Compression

Partial Friend Class MDI_Form
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Friend AnalysisSetup_PreviousSection As AnalysisSetup.Section = AnalysisSetup.Section.Fluid
    Friend GraphAnnotationProperties As New GraphAnnotationProperties_UC
    Friend RearrangingPipesAndJcts As Boolean = False

    ''' <summary>
    ''' Bounds 0 To 8 give nine entries, all False until set.
    ''' </summary>
    Private mvarCheckList(0 To 8) As Boolean
    Friend IML_Equations As New List(Of System.Drawing.Image)
    Friend tabbackcolor As Color = Color.WhiteSmoke
    Friend SplitterColor As Color = Color.WhiteSmoke
    Friend ClosingAnalysisSetup As Boolean = False
    Friend AutoSaveThreadInProgress As Boolean = False

    Friend Property Loaded As Boolean = False

    Private SettingWavespeed As Boolean = False


    Private PreviousAnalysisType As analysisTypeEnum = analysisTypeEnum.analysisTypeTransientWH

    Friend ts_LIST As New List(Of ToolStripItem)
    Friend ApplicationExiting As Boolean = False

    Private TT As New ToolTip()
    Private LastCaption As String = ""


#Region "LayerTab"
    Friend Property DockLayer As New MDIFormDockLayer_UC
#End Region

#Region "Search Toolbar"
    Private AlertText As String = ""
#End Region

#Region "Language Variables"
    Private InitialLoaded As Boolean = False
    Private MenuLanguageLoaded As languageNames = languageNames.English
#End Region

#Region " Zoom Variables "
    ''' <summary>
    ''' SortedList keeps entries ordered by key, so iteration runs from the smallest integer up;
    ''' adding a key already present throws.
    ''' </summary>
    Friend Zoomvalues As New SortedList(Of Integer, Integer)
#End Region

#Region "Autosave/Recovery"
    ''' <summary>
    ''' Toolbar item keys held as plain strings, so a Contains lookup matches only on exact spelling
    ''' and case.
    ''' </summary>
    Private ToolbarButtonsThatNeedToUpdateLayers As List(Of String) = New List(Of String) From {"TB_EDIT_CLEAR", "TB_EDIT_CUT", "TB_EDIT_CREATEANNOTATION", "TB_EDIT_DELETE", "TB_EDIT_DUPLICATE", "TB_EDIT_DUPLICATESPECIAL", "TB_EDIT_PASTE", "TB_EDIT_JOINSELECTEDPIPES", "TB_EDIT_GLOBALPIPEEDIT", "TB_WORKSPACE_DELETE"}
    Friend RecoveryFileUpdateInProgress As Boolean = False
    Friend MinutesSinceLastRecoverySave As Integer = 0
    Friend PauseRecoveryFile As Boolean = False
#End Region

    ''' <summary>
    ''' DebuggerNonUserCode lets the debugger step over this constructor when only user code is
    ''' being debugged.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponent()
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only on an explicit Dispose call; during finalization the managed
        ' components are left alone.
        If Disposing Then
            If components IsNot Nothing Then components.Dispose()
        End If
        ' The base call runs on both paths, so the form's own resources are released either way.
        MyBase.Dispose(Disposing)
    End Sub

End Class
