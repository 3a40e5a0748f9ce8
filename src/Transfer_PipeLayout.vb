' Edits the piping specifications shown on a pipe-layout transfer form and supplies two Go diagram
' helper classes. Picking a spec in CMB_PipeSpec first uses TransferSpecData to write the grid and
' roughness controls back into the spec shown before. It then refills the grid from the newly
' chosen spec, and PreviousSpecName tracks which spec is on screen. Missing sizes are held as -1
' in SizingDict and shown as empty cells, and unit conversion leaves those -1 entries untouched.
' TempText and TempGroup form a movable diagram node that its label can drag and that raises
' LocationChanged when moved.
#Region " Imports "

Imports System.Linq
Imports System.Math
Imports System.IO
Imports System.IO.Compression
Imports System.Numerics
Imports Northwoods.Go

#End Region

Partial Class TransferPipeLayout_Form
    Inherits System.Windows.Forms.Form

    Friend WithEvents CMB_ImportDiameterUnits As CodeBase.UnitComboBox
    Friend WithEvents GRD_PipeSpecs As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents CMB_FrictionUnits As CodeBase.UnitComboBox
    Public WithEvents TXT_Friction As System.Windows.Forms.TextBox
    Public WithEvents CMB_FrictionType As CodeBase.RENVEVIAComboBox
    Friend WithEvents CMB_PipeSpec As System.Windows.Forms.ComboBox

    Friend PCFObjs As PCFObjects

    ''' <summary>
    ''' Name of the spec whose data the grid and roughness controls currently show; TransferSpecData
    ''' writes back into this entry, so it must not change before that save.
    ''' </summary>
    Private PreviousSpecName As String

    Friend Enum FormUsageEnum
        FormUsageENumPCF
        FormUsageENumCNF
        FormUsageENumEPA
        FormUsageENumGIS
    End Enum

    Friend Enum grdPCFObjectColEnum
        PCFObjectCheck
        PCFObjectIndex
        PCFObjOriginalType
        PCFObjectType
        PCFObjectPoints
        PCFObjectFromNode
        PCFObjectToNode
        ''' <summary>
        ''' Being last, this member's value equals the count of columns before it.
        ''' </summary>
        PCFObjectMax
    End Enum

    Friend Enum EPA_UnitType
        Imperial
        Metric
    End Enum

    Private Sub CMB_PipeSpec_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_PipeSpec.SelectedIndexChanged

        ' While PipeSpecFormLoading is True the grid is not saved, so the first fill cannot copy
        ' grid contents into a spec.
        If PipeSpecFormLoading = False Then
            TransferSpecData()
        End If

        Dim CurrentFile As String = CMB_PipeSpec.SelectedItem
        ' Updated only after TransferSpecData so the save above lands in the old spec, not the
        ' newly selected one.
        PreviousSpecName = CurrentFile

        Dim pipingSpec As PCFPipingSpec = PCFObjs.PipingSpecs(CurrentFile)


        ' Shrinking to the header row before resizing drops the rows of the previous spec.
        GRD_PipeSpecs.Rows = 1 ' remove all rows except header

        GRD_PipeSpecs.Rows = pipingSpec.SizingDict.Keys.Count + 1

        Dim rowNum As Integer = 1

        Dim currList As List(Of Double) = pipingSpec.SizingDict.Keys.ToList
        ' Rows are listed by ascending nominal size; keys 4, 0.5 and 2 fill rows 1 to 3 as 0.5, 2,
        ' 4.
        currList.Sort(Function(x, y) x.CompareTo(y))

        CMB_FrictionType.RENVEVIAListSetSelectedItem(PCFObjs.PipingSpecs(PreviousSpecName).RoughnessType, True)
        CMB_FrictionUnits.RENVEVIAListSetSelectedItem(PCFObjs.PipingSpecs(PreviousSpecName).RoughnessUnits, True)
        TXT_Friction.Text = PCFObjs.PipingSpecs(PreviousSpecName).RoughnessVal

        GRD_PipeSpecs.Cell(0, 0, 0) = "Nominal Size (" & PCFObjs.BoreUnits & ")"
        GRD_PipeSpecs.Cell(0, 0, 1) = "Outer Diameter (" & pipingSpec.DiameterUnits & ")"
        GRD_PipeSpecs.Cell(0, 0, 2) = "Wall Thickness (" & pipingSpec.DiameterUnits & ")"

        For Each keyDiameter As Double In currList
            GRD_PipeSpecs.Cell(0, rowNum, 0) = keyDiameter
            ' -1 marks a size with no value, so the cell stays empty instead of showing -1.
            If Not pipingSpec.SizingDict(keyDiameter).Item1 = -1 Then
                GRD_PipeSpecs.Cell(0, rowNum, 1) = pipingSpec.SizingDict(keyDiameter).Item1
            End If
            If Not pipingSpec.SizingDict(keyDiameter).Item2 = -1 Then
                GRD_PipeSpecs.Cell(0, rowNum, 2) = pipingSpec.SizingDict(keyDiameter).Item2
            End If

            rowNum += 1
        Next

    End Sub

    Private Sub TransferSpecData()

        ' this puts empty cells onto the dic
        For row As Integer = 1 To GRD_PipeSpecs.Rows - 1


            ' The nominal size in column 0 is the SizingDict key, so each row overwrites the entry
            ' it was loaded from.
            Dim currentNominalID As Double = CDbl(GRD_PipeSpecs.Cell(0, row, 0))
            Dim currentOD As String = CStr(GRD_PipeSpecs.Cell(0, row, 1))
            Dim currentWT As String = CStr(GRD_PipeSpecs.Cell(0, row, 2))

            ' Empty or non-numeric cells are stored as the -1 marker that the grid fill and unit
            ' conversion both skip.
            If String.IsNullOrEmpty(currentOD) OrElse Not IsNumeric(currentOD) Then
                currentOD = "-1"
            End If
            If String.IsNullOrEmpty(currentWT) OrElse Not IsNumeric(currentWT) Then
                currentWT = "-1"
            End If

            PCFObjs.PipingSpecs(PreviousSpecName).SizingDict(currentNominalID) = Tuple.Create(CommonNumbers.CSingle(currentOD, False, False), CommonNumbers.CSingle(currentWT, False, False))

        Next


        PCFObjs.PipingSpecs(PreviousSpecName).RoughnessType = CMB_FrictionType.RENVEVIAListSelectedValue
        PCFObjs.PipingSpecs(PreviousSpecName).RoughnessUnits = CMB_FrictionUnits.Text.Trim
        PCFObjs.PipingSpecs(PreviousSpecName).RoughnessVal = CommonNumbers.CDouble(TXT_Friction.Text, False, False)


    End Sub
    Private Sub GRD_PipeSpecs_ValidateEdit(sender As Object, e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles GRD_PipeSpecs.ValidateEdit
        With GRD_PipeSpecs
            If Not String.IsNullOrEmpty(.EditText) Then

                ' Empty edits pass, so a cell can be cleared; anything else must be a number above
                ' zero.
                If Not IsNumeric(.EditText) OrElse CommonNumbers.CSingle(.EditText, False, False) <= 0 Then
                    ShowMessage("Only real positive numbers are allowed. Please enter a new value.", MessageBoxButtons.OK,
                                        MessageBoxIcon.Warning, Me, ,,, )

                    e.Cancel = True
                    Exit Sub

                End If

                ' Only a wall thickness edit is compared, and only when that row already holds a
                ' numeric outer diameter.
                If e.Col = 2 AndAlso Not String.IsNullOrEmpty(GRD_PipeSpecs.Cell(0, e.Row, 1)) AndAlso IsNumeric(GRD_PipeSpecs.Cell(0, e.Row, 1)) Then

                    ' The check uses twice the thickness: with an outer diameter of 10, a
                    ' thickness of 5 gives 10 and is refused, while 4.9 gives 9.8 and is kept.
                    If 2 * CommonNumbers.CSingle(.EditText, False, False) >= GRD_PipeSpecs.Cell(0, e.Row, 1) Then
                        ShowMessage("Wall Thickness cannot be greater than or equal to Outer Diameter for this Nominal Size. Please enter a new value.", MessageBoxButtons.OK,
                                            MessageBoxIcon.Warning, Me, ,,, )

                        e.Cancel = True
                        Exit Sub

                    End If

                End If


            End If
        End With

    End Sub

    Private Sub ConvertPCFPipingSpecDiameterUnits()

        ' Every spec is converted to the unit chosen in CMB_ImportDiameterUnits; nominal size keys
        ' are not converted.
        Dim targetDiameterUnits As String = CMB_ImportDiameterUnits.Text

        For pipingSpecIndex As Integer = 0 To PCFObjs.PipingSpecs.Keys.Count - 1

            Dim currentFile As String = PCFObjs.PipingSpecs.Keys(pipingSpecIndex)
            Dim pipingSpec As PCFPipingSpec = PCFObjs.PipingSpecs(currentFile)

            'If Already Desired Diameter Units, then go on to next Piping Spec
            If targetDiameterUnits = pipingSpec.DiameterUnits Then
                Continue For
            End If

            For sizingDictIndex As Integer = 0 To pipingSpec.SizingDict.Keys.Count - 1
                Dim currentDiameterKey As String = pipingSpec.SizingDict.Keys(sizingDictIndex)

                Dim outerDiameter As Single = pipingSpec.SizingDict(currentDiameterKey).Item1
                Dim wallDiameter As Single = pipingSpec.SizingDict(currentDiameterKey).Item2

                Dim lenTypeEnumInt As Integer = 10

                ' The -1 marker is not scaled so it keeps meaning "no value" after conversion.
                If Not outerDiameter = -1 Then
                    outerDiameter *= GetConversionFactor(lenTypeEnumInt, pipingSpec.DiameterUnits, targetDiameterUnits)
                End If

                If Not wallDiameter = -1 Then
                    wallDiameter *= GetConversionFactor(lenTypeEnumInt, pipingSpec.DiameterUnits, targetDiameterUnits)
                End If

                pipingSpec.SizingDict(currentDiameterKey) = Tuple.Create(outerDiameter, wallDiameter)

            Next

            ' The spec takes the target unit only after all its entries are scaled, so a later
            ' call with the same target skips it.
            pipingSpec.DiameterUnits = targetDiameterUnits

        Next

    End Sub

    ''' <summary>
    ''' Holds a segment's from and to node numbers, its start, end and delta points, and the
    ''' segments that follow it.
    ''' </summary>
    Friend Class Cnode

        Friend Property FromNode As Integer
        Friend Property ToNode As Integer
        Friend Property PointStart As PCFPoint
        Friend Property PointEnd As PCFPoint
        Friend Property PointDelta As PCFPoint
        Friend Property ToNodes As New List(Of Cnode)

    End Class

End Class

''' <summary>
''' Label that passes selection to its parent node and drags that node along when it moves.
''' </summary>
Friend Class TempText : Inherits GoText

    Public Overrides ReadOnly Property SelectionObject As GoObject
        Get
            Return Me.ParentNode
        End Get
    End Property

    Protected Overrides Sub OnBoundsChanged(old As RectangleF)
        MyBase.OnBoundsChanged(old)
        ' The node moves by the label's offset: a left edge going from 10 to 15 shifts the node 5
        ' to the right.
        Dim dx As Single = Me.Left - old.Left
        Dim dy As Single = Me.Top - old.Top
        Me.ParentNode.Location = New PointF(Me.ParentNode.Location.X + dx, Me.ParentNode.Location.Y + dy)
    End Sub

End Class

''' <summary>
''' Movable, non-resizable diagram node that reports each bounds change through LocationChanged and
''' redraws the workspace diagram.
''' </summary>
Friend Class TempGroup : Inherits GoTextNode

    Friend Event LocationChanged(loc As PointF)
    Dim lbl As New TempText
    Friend Property JctObjects As New List(Of TempJct)
    Friend Property PipeObjects As New List(Of TempPipe)

    Public Sub New()

        Me.Selectable = True
        Me.Movable = True
        Me.Resizable = False
        Me.PickableBackground = False
        ' Moves of this node are not recorded by the document's undo manager.
        Me.SkipsUndoManager = True

        Me.Text = "   <->   "

        Me.Label.Location = New PointF(64, 64)
        Me.Label.BackgroundColor = Color.Green
        Me.Label.Wrapping = False

    End Sub

    Public Overrides Property Location As PointF
        Get
            Return MyBase.Location
        End Get
        Set(value As PointF)
            MyBase.Location = value
        End Set
    End Property

    Protected Overrides Sub OnBoundsChanged(old As RectangleF)

        MyBase.OnBoundsChanged(old)
        ' Raised on every bounds change, not only on moves made through the Location property.
        RaiseEvent LocationChanged(Location)
        GlobalDeclarations.FORMWorkspace.DiagramWS.Invalidate()

    End Sub

    Public Overrides Sub Paint(g As System.Drawing.Graphics, view As GoView)
        If Document IsNot Nothing Then
            ' The font size is scaled against the view's zoom so the label keeps the same size on
            ' screen; at DocScale 2 the size is 4, which draws as 8.
            If Not Me.Label.FontSize = (8 / view.DocScale) Then
                Label.FontSize = 8 / view.DocScale
            End If
        End If

        MyBase.Paint(g, view)

        Dim r As RectangleF = Me.Bounds
        Dim p As New Pen(Brushes.LightGray, 2)
        p.DashStyle = Drawing2D.DashStyle.Dot
        ' The dotted frame is drawn 4 units outside the node on every side, so it is 8 units wider
        ' and taller than the bounds.
        g.DrawRectangle(p, Position.X - 4, Position.Y - 4, r.Width + 8, r.Height + 8)
        p.Dispose()

    End Sub

End Class
