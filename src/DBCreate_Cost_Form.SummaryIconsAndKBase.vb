' Loads the cost database's summary icon list once, reads a knowledge-base cost file, and routes
' the F1 key to help. LoadKBaseFile hides the specification tabs, then calls CostDB in a fixed
' order: it reads materials and junctions into temporary arrays, converts the file to scale
' tables, and reloads those tables into the form.
Option Explicit On
Imports EGIS.ShapeFileLib
Imports DevExpress.XtraEditors
Imports ArrowMathLib

Partial Friend Class DBCreate_Cost_Form
    Inherits System.Windows.Forms.Form

    Public WithEvents LBL_Abbreviations_Idelchik As Label
    Public WithEvents LBL_Comment As Label

    'temporary records

    'cost database mgr

    'esri icons

    Private Sub SetSummaryIconImages()

        ' The count check loads the images only on the first call, so repeat calls add no
        ' duplicates. Image indices follow the order of the Add calls, starting at 0.
        If CostDBIcons.Images.Count = 0 Then
            'load
            CostDBIcons.Images.Add(My.Resources.MTL_MasterMaterial)
            CostDBIcons.Images.Add(My.Resources.MTL_AFTMaterial)
            CostDBIcons.Images.Add(My.Resources.MTL_ExternalMaterial)
            CostDBIcons.Images.Add(My.Resources.MTL_LocalMaterial)
            CostDBIcons.Images.Add(My.Resources.MTL_AFTSize)
            CostDBIcons.Images.Add(My.Resources.MTL_ExternalSize)
            CostDBIcons.Images.Add(My.Resources.MTL_LocalSize)

            CostDBIcons.Images.Add(My.Resources.MTL_AFTType)
            CostDBIcons.Images.Add(My.Resources.MTL_ExternalType)
            CostDBIcons.Images.Add(My.Resources.MTL_LocalType)

            ' Ten material icons come before this one, so the first cost icon sits at index 10.
            CostDBIcons.Images.Add(My.Resources.COSTDB_CostItem)
            CostDBIcons.Images.Add(My.Resources.COSTDB_PipeCost)
            CostDBIcons.Images.Add(My.Resources.COSTDB_JctCost)
            CostDBIcons.Images.Add(My.Resources.COSTDB_AddLossCost)
            CostDBIcons.Images.Add(My.Resources.COSTDB_FlangeCost)

            CostDBIcons.Images.Add(My.Resources.COSTDB_Junction)
            CostDBIcons.Images.Add(My.Resources.COSTDB_AddLoss)
            CostDBIcons.Images.Add(My.Resources.COSTDB_Flange)

            CostDBIcons.Images.Add(My.Resources.COSTDB_JunctionType)
            CostDBIcons.Images.Add(My.Resources.COSTDB_AddLossType)
            CostDBIcons.Images.Add(My.Resources.COSTDB_FlangeType)

            ' The pump icon is added last, at index 21, which makes 22 images in all.
            CostDBIcons.Images.Add(My.Resources.COSTDB_Pump)
        End If
    End Sub

    Private Sub FillKBaseSummary()
    End Sub

    Private Sub LoadKBaseFile(ByRef FileNum As Integer, ByRef DBType As Integer)
        'fill material and jct records that are stored in main arrays

        If GlobalDeclarations.EXE_Mode Then On Error Resume Next

        'get the existing costs into a temp array
        Dim t As Integer
        ' Only pages 1 through 6 are hidden, so page 0 stays visible.
        For t = 1 To 6

            'temporarily disable tabbed pages
            TAB_Specs.TabPages(t).PageVisible = False

        Next t

        'materials
        CostDB.ReadAllPipeMaterialCosts(
            TempMaterials,
            NumTempMaterials,
            CostDBFilename,
            FileNum,
            False,
            DBType)

        'junctions
        CostDB.ReadAllJctCosts(
            TempCustomJct,
            NumTempCustomJcts,
            CostDBFilename,
            FileNum,
            False,
            DBType)

        ' The conversion runs after both reads, and LoadScaleTables must follow it so the form
        ' shows the converted tables.
        CostDB.ConvertKBaseToScaleTables(
            CostDBFilename,
            FileNum)

        LoadScaleTables()

    End Sub

    Private Sub CostDatabaseForm_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' The modifier flags sit in KeyData's high bits, so this division gives Shift=1 and
        ' Ctrl=2.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        ' Modifiers must equal Control exactly, so Ctrl+Shift+K does not match.
        Select Case eventArgs.Modifiers

            Case Keys.Control
                'check for CTRL+K event combinations
                Select Case eventArgs.KeyCode
                    Case Keys.K
                End Select
        End Select

        'handle the F1 key and others
        Select Case KeyCode

            ' KeyCode carries no modifiers, so F1 opens help with or without Shift or Ctrl held.
            Case Keys.F1
                'F1
                BTN_Help_Click(BTN_Help, New System.EventArgs())
            Case Else
        End Select
    End Sub

End Class
