' Holds the per-instance state of a scenario-comparison user control and sets up and tears down
' its designer-built components. The Friend collections (scenario string pairs, parameter index
' lists keyed by junction type or general header, and pipe and junction index sets) start empty
' and can be filled by other parts of the class or assembly. Private fields keep a mouse position,
' cell and collapsed flag for each of five areas.
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base

Imports System.ComponentModel
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports RENVEVIA.GridView.CellMerge

Partial Public Class ScenarioCompareSelect_UC
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer

    Friend DifferenceVisibilityMode As DifferenceVisibilityEnum = DifferenceVisibilityEnum.ShowDifferentParamsAlwaysShowObj
    Private LoadFlag As Boolean = False
    Private LoadingScenarioSelectionPreset As Boolean = False
    Friend ScenariosToCompare As New List(Of Tuple(Of String, String))
    Friend PipeParametersToShow As New List(Of Integer)
    Friend JctParametersToShow As New Dictionary(Of GlobalDeclarations.JunctionTypeEnum, List(Of Integer))
    Friend GeneralParametersToShow As New Dictionary(Of GeneralPropertyHeaderEnum, List(Of Integer))
    Friend PipesToShow As New List(Of Integer)
    ''' <summary>
    ''' SortedList keeps keys in ascending order when enumerated, and adding a key that is already
    ''' present throws.
    ''' </summary>
    Friend JctsToShow As New SortedList(Of Integer, Integer)
    Friend IsAncestorTypeComparison As Boolean = False
    Private RetainTreeSelections As Boolean = False
    ''' <summary>
    ''' Each group of five fields below serves one area, and all start at zero or False.
    ''' </summary>
    Private MouseX_MDPipe As Integer = 0
    Private MouseY_MDPipe As Integer = 0
    Private Collapsed_MDPipes As Boolean = False
    Private MouseCol_MDPipe As Integer = 0
    Private MouseRow_MDPipe As Integer = 0
    Private MouseX_MDJct As Integer = 0
    Private MouseY_MDJct As Integer = 0
    Private Collapsed_MDJcts As Boolean = False
    Private MouseCol_MDJct As Integer = 0
    Private MouseRow_MDJct As Integer = 0
    Private MouseX_General As Integer = 0
    Private MouseY_General As Integer = 0
    Private Collapsed_General As Boolean = False
    Private MouseCol_General As Integer = 0
    Private MouseRow_General As Integer = 0
    Private MouseX_ShowPipe As Integer = 0
    Private MouseY_ShowPipe As Integer = 0
    Private Collapsed_ShowPipes As Boolean = False
    Private MouseCol_ShowPipe As Integer = 0
    Private MouseRow_ShowPipe As Integer = 0
    Private MouseX_ShowJct As Integer = 0
    Private MouseY_ShowJct As Integer = 0
    Private Collapsed_ShowJcts As Boolean = False
    Private MouseCol_ShowJct As Integer = 0
    Private MouseRow_ShowJct As Integer = 0

    ''' <summary>
    ''' Field initializers above have already run when this body starts, so the collections exist
    ''' before InitializeComponent.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally ensures the base Dispose runs even if releasing the components throws.
        Try
            ' Components are released only on explicit disposal, not during finalization, and only
            ' when the container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
