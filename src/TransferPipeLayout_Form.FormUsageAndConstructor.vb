Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports Northwoods.Go
Imports System.ComponentModel
Imports DevExpress.XtraCharts.Native
Imports System.Numerics
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Partial Friend Class TransferPipeLayout_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts as PCF usage. The setter stores any value without checks.
    ''' </summary>
    Dim _FormUsage As FormUsageEnum = FormUsageEnum.FormUsageENumPCF


    ''' <summary>
    ''' ReadOnly auto-properties can only be assigned in a constructor or initializer, so the usage
    ''' mode and both imported files are fixed for the life of the form.
    ''' </summary>
    ''' <summary>
    ''' Load branches on this value, so it must be set before the form is shown.
    ''' </summary>
    Public Property FormUsage() As FormUsageEnum
        Get
            Return _FormUsage
        End Get
        Set(ByVal value As FormUsageEnum)
            _FormUsage = value

        End Set
    End Property


    'All objects declared on the PCF_Draw layout
    Friend TempObjects As New SortedDictionary(Of Integer, Northwoods.Go.GoObject)


    Dim TempGrp As New TempGroup

    ''' <summary>
    ''' SortedDictionary enumerates in ascending integer key order. Assigning through the indexer
    ''' replaces an earlier entry for the same key.
    ''' </summary>
    Dim SavedChanges As New SortedDictionary(Of Integer, JunctionTypeEnum)
    Dim SavedSelected As New List(Of Integer)
    Dim CurrentAppNumber As Integer = 1
    Dim TempSelectedJunctions As New List(Of JunctionCommon)
    Dim TempSelectedPipes As New List(Of Pipe_Cls)
    Dim NeedToLoadInitialUnits As Boolean = True
    Dim upstreamDownstreamMap As New Dictionary(Of Integer, List(Of Integer))

    Dim LastFile As String = ""
    ''' <summary>
    ''' The default string comparer is case-sensitive, so keys differing only in case are separate
    ''' nodes.
    ''' </summary>
    Dim nodes As New Dictionary(Of String, Cnode)
    Dim NodePoints As New Dictionary(Of Integer, PCFPoint)
    Dim DisplayFiniteTankWarning As Boolean = True

    Dim tempbool2 As Boolean = True

    Dim pipemod As Integer = 0
    Dim tempbool As Boolean = True
    Dim Origin As New System.Drawing.PointF(0, 0)
    Dim brName As New System.Drawing.SolidBrush(System.Drawing.Color.LemonChiffon)
    Dim brData As New System.Drawing.SolidBrush(System.Drawing.Color.PeachPuff)
    Dim brIcon As New System.Drawing.SolidBrush(System.Drawing.SystemColors.Control)
    Dim brNum As New System.Drawing.SolidBrush(System.Drawing.Color.MistyRose)
    Dim brSelect As New System.Drawing.SolidBrush(System.Drawing.Color.PowderBlue)
    Dim brHiLite As New System.Drawing.SolidBrush(SystemColors.Highlight)
    Dim brHiLiteText As New System.Drawing.SolidBrush(SystemColors.HighlightText)
    Dim PipeSpecFormLoading As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Clean up any resources being used.
    ''' </summary>
    ''' <param name="disposing">Boolean indicating whether managed resources should be released.</param>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Form dispose run even if disposing the components container
        ' throws.
        Try
            ' Managed components are released only when called with disposing True, and components
            ' can be Nothing, hence the check.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            If disposing Then
                brName.Dispose()
                brData.Dispose()
                brIcon.Dispose()
                brNum.Dispose()
                brSelect.Dispose()
                brHiLite.Dispose()
                brHiLiteText.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
