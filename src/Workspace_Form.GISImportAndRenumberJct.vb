' Places shapefile data on the workspace as pipes and junctions, and renumbers one junction at a
' time for the renumber tool. GISPlaceComponents walks each imported layer and sends pipe layers
' to GISPlacePipes and all other layers to GISPlaceJunctions. Both share one progress form and its
' cancel flag, and both map shapefile coordinates through the form-level WorkspaceScalingFactor,
' XOffset and YOffset. Only GISPlacePipes sets those three values, so a junction layer uses
' whatever the latest pipe layer, or earlier state, left in them. RenumberJct reads its target
' number, increment and mode from the renumberer form and writes the next number back to it.
Option Compare Text

Imports Northwoods.Go

Partial Friend Class Workspace_Form
    Inherits System.Windows.Forms.Form

#Region "Form Variables"

    'Variables for GIS Import

#End Region 'Form Variables

#Region "Local Methods"

#Region "GIS Import Helper Methods"

    ''' <summary>
    ''' Gives the junction at JctIndex the number in the renumberer's next-number box. If another
    ''' object holds that number, it either swaps numbers with that junction or steps on by the
    ''' increment until a free number is found. Every number change is recorded through
    ''' AddTagChange. Numbers stay in the range 1 to 99999 and wrap at either end.
    ''' </summary>
    Private Sub RenumberJct(ByRef JctIndex As Integer)
        Dim success As Boolean = False
        Dim TagNum As Integer        'Current tag number
        Dim OldTag As Integer     'Temporary tag number to hold the current number 
        Dim JctExist As Integer
        Dim RegNum As Integer
        Dim PipeLoc As Integer
        Dim ConnectedPipes As Integer
        Dim NewTag1 As String = FORMMDI.Renumberer.TXT_NextNumber.Text
        Dim Increment As Integer
        Dim CheckParents As Boolean
        ' Parses the next-number text into the candidate tag that the loop below tests and may
        ' advance.
        TagNum = CommonNumbers.CLong(NewTag1, False)
        ' Junction slots start at 1, so an index below 1 means there is no junction to renumber.
        If JctIndex < 1 Then Exit Sub

        ' If the junction already carries the wanted number, nothing is renamed. The next number
        ' is still advanced in junction mode, so clicking junctions in sequence keeps the count
        ' moving.
        If JctObj(JctIndex).Number = TagNum Then
            'No change necessary
            If CommonControls.GetOption(FORMMDI.Renumberer.FRM_ObjectRenumber, -1) = 0 Then
                TagNum = TagNum + CommonNumbers.CLong(FORMMDI.Renumberer.TXT_RenumberIncrement.Text, False)
                ' Wraps the number at the ends of the range: with increment 1, 99999 becomes
                ' 100000 and wraps to 1; with increment -1, 1 becomes 0 and wraps to 99999.
                If TagNum > 99999 Then TagNum = 1
                If TagNum <= 0 Then TagNum = 99999
                FORMMDI.Renumberer.TXT_NextNumber.Text = CStr(ToSTR(TagNum))
            End If
            Exit Sub
        End If

        ' Option 0 of the conflict frame means replace the number (swap with the holder); any
        ' other option means take the next number that is free.
        If CommonControls.GetOption(FORMMDI.Renumberer.FRM_NumberConflicts, -1) = 0 Then
            CheckParents = True 'Replace Number
        Else
            CheckParents = False 'Use Next Available
        End If
        ' must check to ensure that the number is not used
        Do
            ' Each pass tests one candidate tag against the junctions in this scenario first, and
            ' then against the tag register.
            JctExist = JctIndexFromTag(TagNum) 'Location in the array if it exist
            If JctExist > 0 Then 'JctExists 
                ' A swap happens only in replace mode and only when the tag is not used in a
                ' parent scenario; otherwise the candidate counts as taken.
                If CheckParents And JctTagRegister.IsTagUsedInAParentScenario(TagNum) = False Then 'replace number

                    ' Saves this junction's current number so the displaced junction can receive
                    ' it after the swap.
                    OldTag = JctObj(JctIndex).Number
                    FORMMDI.Renumberer.AddTagChange(UndoRedoMgr.actionObjTypeEnum.actionObjTypeJct, JctObj(JctExist).Number, 100000)
                    ' Parks the holder on 100000, which lies outside the 1 to 99999 range, so for
                    ' a moment no two junctions share TagNum. For example, renumbering junction 5
                    ' to 12 while 12 exists gives 12 to 100000, then 5 to 12, then the old 12 to
                    ' 5.
                    JctObj(JctExist).Number = 100000
                    With JctObj(JctExist)
                        ConnectedPipes = .SetConnectedPipes(True, False)
                    End With
                    success = True
                Else
                    'TagNum can be used in a parent scenario; or don't wish to replace
                    success = False
                End If
            Else
                ' A number not found in the scenario's junctions can still be reserved in the tag
                ' register; a register index of 0 or more means it is taken.
                RegNum = JctTagRegister.GetTagRegIndex(TagNum)
                If RegNum >= 0 Then 'Check Tag Register
                    success = False
                Else
                    success = True
                End If

            End If 'End If JctExists

            'Change Junction Number to TagNum
            If success = True Then
                ' The undo entry is added before the assignment so that it records the number the
                ' junction had before the change.
                FORMMDI.Renumberer.AddTagChange(UndoRedoMgr.actionObjTypeEnum.actionObjTypeJct, JctObj(JctIndex).Number, TagNum)
                JctObj(JctIndex).Number = TagNum
                Increment = JctObj(JctIndex).ImageIndex
                With JctObj(JctIndex)
                    ' Refreshes the connected-pipe data so the pipes see the new junction number.
                    ConnectedPipes = .SetConnectedPipes(True, False)
                End With

                ' Tee/wye and three-way-valve junctions store up to three signed pipe numbers. For
                ' each non-zero entry, the pipe found by that number gets this junction as its
                ' downstream label when the entry is positive, and as its upstream label when it
                ' is negative.
                If (JctObj(JctIndex).JctType = JunctionTypeEnum.TEE_AND_WYE) Or (JctObj(JctIndex).JctType = JunctionTypeEnum.THREE_WAY_VALVE) Then
                    For LP = 1 To 3
                        RegNum = JctObj(JctIndex).PipeNumber(LP)
                        If RegNum <> 0 Then
                            PipeLoc = PipeIndexFromTag(RegNum)
                            If RegNum > 0 Then
                                PipeObj(PipeLoc).DownstreamJctLabel = TagNum
                            Else
                                PipeObj(PipeLoc).UpstreamJctLabel = TagNum
                            End If
                        End If
                    Next LP
                End If

                With JctObj(JctIndex)
                    ' Refreshes both the junction's own label and the label on its diagram object
                    ' so the new number shows at once.
                    .UpdateJctLabel(True)
                    UpdateObjectLabel(.GoJunction)
                End With

                'Check if we replaced a number, if so renumber it
                If (JctExist > 0) Then
                    ' Completes the swap: the parked junction moves from 100000 to the renamed
                    ' junction's old number, with its own undo entry, pipe refresh and label
                    ' update.
                    FORMMDI.Renumberer.AddTagChange(UndoRedoMgr.actionObjTypeEnum.actionObjTypeJct, 100000, OldTag)
                    JctObj(JctExist).Number = OldTag
                    Increment = JctObj(JctExist).ImageIndex
                    With JctObj(JctExist)
                        ConnectedPipes = .SetConnectedPipes(True, False)
                        .UpdateJctLabel(True)
                    End With
                    UpdateObjectLabel(JctObj(JctExist).GoJunction)
                End If
            End If

            ' A taken candidate steps by the increment and wraps in the same way as above, and the
            ' loop tries again with the new number.
            If success = False Then 'There was a conflicting object number so update and try again
                TagNum = TagNum + CommonNumbers.CLong(FORMMDI.Renumberer.TXT_RenumberIncrement.Text, False)
                If TagNum > 99999 Then TagNum = 1 'went over max number so reset at 1
                If TagNum <= 0 Then TagNum = 99999 'Count backward number off corrected
            End If
        Loop While success = False

        'Set new number
        If CommonControls.GetOption(FORMMDI.Renumberer.FRM_ObjectRenumber, -1) = 0 Then
            ' After a successful renumber in junction mode, the box is set to the tag just used
            ' plus the increment, ready for the next click.
            TagNum = TagNum + CommonNumbers.CLong(FORMMDI.Renumberer.TXT_RenumberIncrement.Text, False)
            If TagNum > 99999 Then TagNum = 1
            If TagNum <= 0 Then TagNum = 99999
            FORMMDI.Renumberer.TXT_NextNumber.Text = CStr(ToSTR(TagNum))
        End If
    End Sub

#End Region 'GIS Helper Methods

#End Region 'Local Methods

#Region "Event Sub Routines"

#Region "DiagramWS Mouse Events"

#Region "Diagram Renumber Mouse Events"

    ''' <summary>
    ''' The enter, hover and move events all refresh the cursor, so it follows any change to the
    ''' renumber mode made while the pointer is over the diagram.
    ''' </summary>
    Private Sub DiagramRenumber_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DiagramRenumber.MouseEnter
        SetRenumberCursor(False)
    End Sub

    Private Sub DiagramRenumber_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles DiagramRenumber.MouseHover
        SetRenumberCursor(False)
    End Sub


    Private Sub DiagramRenumber_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DiagramRenumber.MouseMove
        SetRenumberCursor(False)
    End Sub

    ' Shows the junction or pipe renumber cursor over DiagramRenumber, after what the renumber
    ' wizard renumbers (option 0 is junctions). MouseDown does not change the cursor.
    Private Sub SetRenumberCursor(ByVal MouseDown As Boolean)
        If GetOption(FORMMDI.Renumberer.FRM_ObjectRenumber, -1) = 0 Then
            DiagramRenumber.Cursor = CursorRenumberJct
        Else
            DiagramRenumber.Cursor = CursorRenumberPipe
        End If
    End Sub

#End Region 'Diagram Renumber Mouse Events

#End Region 'DiagramWS Mouse Events

#Region "Form Events"

    Private Sub pnlDiagram_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlDiagram.Resize
        ' Re-runs the diagram's bounds check whenever the hosting panel changes size.
        DiagramWS.AFTCheckBounds()
    End Sub

#End Region 'Form Events

#End Region 'Event Sub Routines

#Region "GIS Import Functions"

    ''' <summary>
    ''' Imports every layer in the dictionary in enumeration order, one at a time, behind one
    ''' progress form, then shows any collected notices. A cancel during any layer closes the form,
    ''' calls Import_Cancel and skips the notices.
    ''' </summary>
    Friend Sub GISPlaceComponents(ByVal EGISWrapperDictionary As Dictionary(Of Integer, EGISWrapper))
        Dim NumberOfLayers As Integer = EGISWrapperDictionary.Count
        Dim CurrentLayerNum As Integer = 0
        Dim FormProgressBar As New General_ProgressBar_Form
        FormProgressBar.StartPosition = FormStartPosition.CenterScreen
        Dim TotalShapeCount As Integer = 0
        ' Both message arrays are cleared first, so the dialogs at the end show only what this run
        ' put into them.
        JunctionMovedNotificationString = Nothing
        DataConversionErrorString = Nothing

        ' The initial maximum of 100 is only a placeholder; each placement routine resets the bar
        ' and sets its maximum to the layer's point count.
        FormProgressBar.SetUpProgressBarForm("Importing GIS Files", "Importing " & CurrentLayerNum & " out of " & NumberOfLayers & " GIS files...", 100, True)
        FormProgressBar.Show()
        Application.DoEvents()

        ' The order matters: pipe layers set the scaling factor and offsets that later junction
        ' layers rely on.
        For Each KevValPair As KeyValuePair(Of Integer, EGISWrapper) In EGISWrapperDictionary
            Dim EGISWrapperKey As Integer = KevValPair.Key
            Dim EGISWrapper As EGISWrapper = KevValPair.Value

            'Save Total Shape Count for all Shape Files
            TotalShapeCount = EGISWrapper.GetShapes.Count

            CurrentLayerNum += 1
            FormProgressBar.ResetProgressBar()
            FormProgressBar.UpdateInfoLabelText("Importing " & CurrentLayerNum & " out of " & NumberOfLayers & " GIS files...")

            ' Any layer type other than pipe is treated as a junction layer.
            Select Case EGISWrapper.ShapeFileObjectType
                Case objtypesEnum.objtypePipe
                    GISPlacePipes(EGISWrapper, FormProgressBar)

                Case Else
                    GISPlaceJunctions(EGISWrapper, FormProgressBar)

            End Select
            ' The cancel flag is checked only after a placement routine returns. Those routines
            ' stop early on cancel without their final model updates, and this branch then hands
            ' over to Import_Cancel.
            If FormProgressBar.Cancelled = True Then
                FormProgressBar.Close()
                Import_Cancel()
                Exit Sub
            End If
        Next

        FormProgressBar.Close()

        ' The notice dialog lists every entry in the array; the upper index is Length - 1.
        If JunctionMovedNotificationString IsNot Nothing Then
            Dim UnknownJunction As New General_Info_Form
            With UnknownJunction
                .HideHelp()
                .Text = "Junctions Moved Due to Proximity on the Workspace"
                .LBL_Header.Text = "File Name with Juntion Name Moved Due to Proximity to Other Junctions on the Workspace:"
                .ShowDataWithArray(0, 0, JunctionMovedNotificationString, JunctionMovedNotificationString.Length - 1, True, True)
            End With
            UnknownJunction.StartPosition = FormStartPosition.CenterScreen
            UnknownJunction.ShowDialog(Me)
            UnknownJunction.Dispose()
        End If

        If DataConversionErrorString IsNot Nothing Then
            Dim ConversionError As New General_Info_Form
            With ConversionError
                .HideHelp()
                .Text = "Data Conversion Error(s)"
                .LBL_Header.Text = "Data Conversion Error(s):"
                .ShowDataWithArray(0, 0, DataConversionErrorString, DataConversionErrorString.Length - 1, True, True)
            End With
            ConversionError.StartPosition = FormStartPosition.CenterScreen
            ConversionError.ShowDialog(Me)
            ConversionError.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Repeatedly rebuilds the pipe array with one new pipe and adds a single point at very large
    ''' coordinates. It prints every hundredth iteration to the console and, on an exception, breaks
    ''' into the debugger and ends the inner loop by setting LP2 to Single.MaxValue.
    ''' </summary>
    Private Sub TestWorkspaceOverflow()
        Dim LP1 As Single = 10 'X coordinate
        Dim LP2 As Single = 0 'Y coordinate
        LP1 = 2.146483E+09F
        LP2 = 2.146483E+09F

        Do
            LP1 = LP1 + 1
            LP2 = 2.1464835E+09F
            Dim LP3 As Integer = 0
            Do
                LP3 = LP3 + 1 'Pipe number
                Dim PipeStartPoint As New PointF(LP1, LP2)

                MaxPipeIndex = 1
                PipeIndex = MaxPipeIndex
                ' ReDim without Preserve discards the previous array each pass, so only the latest
                ' pipe is held in PipeObj.
                ReDim PipeObj(MaxPipeIndex)
                PipeObj(PipeIndex) = New Pipe_Cls
                PipeObj(PipeIndex).PipeIndex = MaxPipeIndex
                PipeObj(PipeIndex).ScenarioName = ScenarioMgr.CurrentPathName
                PipeObj(PipeIndex).Number = NewTag
                PipeObj(PipeIndex).GoPipe.AFTPipe = PipeObj(MaxPipeIndex) 'Link the Fortran Pipe object to the Go pipe
                DiagramWS.AllowSelect = False
                GoCurrentPipe = PipeObj(MaxPipeIndex).GoPipe
                DiagramWS.Document.Add(GoCurrentPipe)
                DiagramWS.Document.LinksLayer.MoveBefore(Nothing, GoCurrentPipe)

                Try
                    CType(GoCurrentPipe.RealLink, GoStroke).AddPoint(PipeStartPoint)
                    GoCurrentPipe = Nothing
                    ' True only when LP3 is a multiple of 100, so the console line appears every
                    ' hundredth point.
                    If Int(LP3 / 100) = (LP3 / 100) Then
                        Console.WriteLine(LP2.ToString("##########") & " " & LP3)
                    End If
                Catch ex As Exception
                    Debugger.Break()
                    LP2 = Single.MaxValue
                End Try
            Loop Until LP2 = Single.MaxValue
        Loop Until LP1 = Single.MaxValue

    End Sub

    'create and place a pipe for each valid pipe in shape file
    Friend Sub GISPlacePipes(ByVal EGISWrapperPipes As EGISWrapper, ByRef FormProgressBar As General_ProgressBar_Form)
        ' Turns each part of each shape into its own pipe. It adds the part's points as the pipe's
        ' stroke, then applies label, inner diameter, roughness, units and length from the
        ' selected attribute columns.
        Dim ScalingFactor As Double = EGISWrapperPipes.ScalingFactor 'A user specified scaling factor
        Dim TotalPipeCount As Integer = 0
        ' The progress maximum is the layer's total point count, and PointNumber keeps counting
        ' across all shapes, so the bar fills once per layer.
        Dim TotalPointCount As Double = EGISWrapperPipes.GetTotalNumberOfPoints
        Dim PointNumber As Integer = 0
        FormProgressBar.ChangeProgressBarMaxValue(TotalPointCount)
        WorkspaceScalingFactor = EGISWrapperPipes.WorkspaceScalingFactor
        ' Offsets are chosen so the layer's reference point lands at (500, 500) on the workspace.
        ' For example, with scale 2 and an X offset of 1000, XOffset is 1500, and a point at x =
        ' 1010 maps to 2020 - 1500 = 520.
        XOffset = EGISWrapperPipes.XOffset * WorkspaceScalingFactor - 500
        YOffset = EGISWrapperPipes.YOffset * WorkspaceScalingFactor + 500
        Dim NotesStringBuilder As New System.Text.StringBuilder

        For Each ShapefileData As ShapeData In EGISWrapperPipes.GetShapes

            'Exit if the user clicks cancel
            If FormProgressBar.Cancelled = True Then Exit Sub

            'Links in shapefile treated as pipes
            For Each PointList As KeyValuePair(Of Integer, List(Of PointData)) In ShapefileData.GetParts

                'Make the pipe with a new number and index
                Dim PartKey As Integer = PointList.Key
                Dim PointsInPart As List(Of PointData) = PointList.Value
                ' Each pipe gets a free number from FindAvailPipeNum and the next slot at
                ' MaxPipeIndex + 1. ReDim Preserve grows the array by one while keeping the pipes
                ' already placed.
                NewTag = FindAvailPipeNum(-1)
                MaxPipeIndex = MaxPipeIndex + 1
                PipeIndex = MaxPipeIndex
                ReDim Preserve PipeObj(MaxPipeIndex)
                PipeObj(PipeIndex) = New Pipe_Cls
                PipeObj(PipeIndex).PipeIndex = MaxPipeIndex
                PipeObj(PipeIndex).ScenarioName = ScenarioMgr.CurrentPathName
                PipeObj(PipeIndex).Number = NewTag
                ' Links the diagram object back to the model pipe. The model pipe is read back
                ' through GoCurrentPipe.RENVEVIAPipe below.
                PipeObj(PipeIndex).GoPipe.AFTPipe = PipeObj(MaxPipeIndex) 'Link the Fortran Pipe object to the Go pipe
                DiagramWS.AllowSelect = False
                GoCurrentPipe = PipeObj(MaxPipeIndex).GoPipe
                DiagramWS.Document.Add(GoCurrentPipe)
                DiagramWS.Document.LinksLayer.MoveBefore(Nothing, GoCurrentPipe)
                ' The notes collect the shape index, part key and raw coordinates of every point,
                ' so the source data stays attached to the pipe.
                NotesStringBuilder.AppendLine("Shape: " & ShapefileData.GetShapeIndex & "  Part: " & PartKey)

                'Add Points to pipe
                For Each Point As PointData In PointsInPart
                    NotesStringBuilder.AppendLine("Point " & Point.GetpointNumber & ":  (X: " & Point.GetX & ", Y: " & Point.GetY & ")")
                    ' Y is subtracted from YOffset because shapefile Y grows upward while
                    ' workspace Y grows downward. Both axes are scaled by WorkspaceScalingFactor
                    ' before the offset is applied.
                    Dim PointLocation As New PointF(Point.GetX * WorkspaceScalingFactor - XOffset, YOffset - Point.GetY * WorkspaceScalingFactor)
                    CType(GoCurrentPipe.RealLink, GoStroke).AddPoint(PointLocation)

                    PointNumber = PointNumber + 1
                    FormProgressBar.UpdateProgressBar(PointNumber)
                Next

                'Set final pipe properties
                PipeObj(PipeIndex).Notes = RemoveNotesCRLF(NotesStringBuilder.ToString, "", True)
                ' The builder is reused, so it must be cleared after each pipe; otherwise the next
                ' pipe's notes would include this one's points.
                NotesStringBuilder.Clear()
                DiagramWS.GridSnapDrag = Northwoods.Go.GoViewSnapStyle.None
                DiagramWS.Selection.Clear()
                DiagramWS.Selection.Add(GoCurrentPipe)
                ' Reads the model pipe back through the diagram link that was set up above; all
                ' attribute values below are written to it.
                Dim UserSpecifiedPipe As Pipe_Cls = GoCurrentPipe.AFTPipe

                'if a label column was not choose then skip pipe name, else place correct name from .dbf file
                If (EGISWrapperPipes.GetSelectedLabelIndex <> -1) Then
                    Dim ShapeLabel As Object = Nothing
                    ConvertDataFromShapefile("Label", ShapeLabel, ShapefileData.GetFieldData(EGISWrapperPipes.GetSelectedLabelIndex), "String", ShapefileData.GetShapeIndex, EGISWrapperPipes.ShapeFileObjectType, 0)
                    If ShapeLabel IsNot Nothing Then
                        UserSpecifiedPipe.Name = ShapeLabel
                        UserSpecifiedPipe.ShowNameNum = 3
                    End If
                End If

                'add user specified inner diameter in no size information was specified
                If (EGISWrapperPipes.GetInnerDiameterIndex <> -1) Then
                    Dim PipeInnerDiameter As Object = Nothing
                    ConvertDataFromShapefile("Inner Diameter", PipeInnerDiameter, ShapefileData.GetFieldData(EGISWrapperPipes.GetInnerDiameterIndex), "Single", ShapefileData.GetShapeIndex, EGISWrapperPipes.ShapeFileObjectType, 0)
                    If PipeInnerDiameter IsNot Nothing Then
                        ' A diameter from the file replaces any material and size selection, which
                        ' are set to "None", and is stored as a plain inner diameter in the
                        ' layer's chosen units.
                        UserSpecifiedPipe.Material = "None"
                        UserSpecifiedPipe.Size = "None"
                        UserSpecifiedPipe.MaterialType = "None"
                        UserSpecifiedPipe.ID = PipeInnerDiameter
                        UserSpecifiedPipe.IDUnits = EGISWrapperPipes.GetInnerDiameterUnits
                    End If
                End If

                'apply correct roughness from .dbf file
                If (EGISWrapperPipes.GetFrictionDataIndex <> -1) Then
                    Dim UserSpecifiedRoughness As Object = Nothing
                    ConvertDataFromShapefile("Friction Data", UserSpecifiedRoughness, ShapefileData.GetFieldData(EGISWrapperPipes.GetFrictionDataIndex), "Single", ShapefileData.GetShapeIndex, EGISWrapperPipes.ShapeFileObjectType, 0)
                    If UserSpecifiedRoughness IsNot Nothing Then
                        ' The roughness database is cleared so the imported value stands alone.
                        ' Units are set to "None" before the value is assigned. Only method 0 then
                        ' takes the layer's friction units; methods 1, 3, 4, 5, 6, 8 and 9 keep
                        ' "None". Method numbers not listed leave the type and value unchanged.
                        UserSpecifiedPipe.RoughnessDB = "None"
                        Select Case EGISWrapperPipes.GetFrictionMethodSelection
                            Case 0 'Darcy-Weisbach, Continuous Function of Pipe Diameter
                                UserSpecifiedPipe.RoughnessUnits = "None"
                                UserSpecifiedPipe.RoughnessType = 0
                                UserSpecifiedPipe.Roughness = UserSpecifiedRoughness
                                UserSpecifiedPipe.RoughnessUnits = EGISWrapperPipes.GetFrictionUnits()

                            Case 1 'Darcy-Weisbach, Absolute Roughness
                                UserSpecifiedPipe.RoughnessUnits = "None"
                                UserSpecifiedPipe.RoughnessType = 1
                                UserSpecifiedPipe.Roughness = UserSpecifiedRoughness

                            Case 3 'Williams-Hazen
                                UserSpecifiedPipe.RoughnessUnits = "None"
                                UserSpecifiedPipe.RoughnessType = 3
                                UserSpecifiedPipe.Roughness = UserSpecifiedRoughness
                                UserSpecifiedPipe.RoughnessUnits = "None"

                            Case 4 'Kutter
                                UserSpecifiedPipe.RoughnessUnits = "None"
                                UserSpecifiedPipe.RoughnessType = 4
                                UserSpecifiedPipe.Roughness = UserSpecifiedRoughness

                            Case 5 'Hazen-Williams, Large Pipe
                                UserSpecifiedPipe.RoughnessUnits = "None"
                                UserSpecifiedPipe.RoughnessType = 5
                                UserSpecifiedPipe.Roughness = UserSpecifiedRoughness

                            Case 6 'Scobey
                                UserSpecifiedPipe.RoughnessUnits = "None"
                                UserSpecifiedPipe.RoughnessType = 6
                                UserSpecifiedPipe.Roughness = UserSpecifiedRoughness

                            Case 8 'Hazen-Williams, Small Pipe
                                UserSpecifiedPipe.RoughnessUnits = "None"
                                UserSpecifiedPipe.RoughnessType = 8
                                UserSpecifiedPipe.Roughness = UserSpecifiedRoughness

                            Case 9 'Manning's
                                UserSpecifiedPipe.RoughnessUnits = "None"
                                UserSpecifiedPipe.RoughnessType = 9
                                UserSpecifiedPipe.Roughness = UserSpecifiedRoughness

                        End Select
                    End If
                End If

                'Apply selected length units from .dbf file
                If (EGISWrapperPipes.GetLengthUnits <> "-1") Then UserSpecifiedPipe.LengthUnits = EGISWrapperPipes.GetLengthUnits

                'Apply selected elevation units from .dbf file
                If (EGISWrapperPipes.GetElevationUnits <> "-1") Then UserSpecifiedPipe.ElevationUnits = EGISWrapperPipes.GetElevationUnits

                'apply correct length and elevations from .dbf file
                If EGISWrapperPipes.GetLengthDataIndex <> -1 Then
                    Dim UserSpecifiedLength As Object = Nothing
                    ConvertDataFromShapefile("Length", UserSpecifiedLength, ShapefileData.GetFieldData(EGISWrapperPipes.GetLengthDataIndex), "Single", ShapefileData.GetShapeIndex, EGISWrapperPipes.ShapeFileObjectType, 0)
                    ' A length value that fails to convert adds no length segment at all.
                    If UserSpecifiedLength IsNot Nothing Then UserSpecifiedPipe.AddLengthSegment(UserSpecifiedLength, 0)
                Else 'Set pipe lengths based on scaling factor
                    ' Without a length column, the length comes from the layer's scaled lengths,
                    ' indexed by the running count of pipes made from this layer. That count must
                    ' therefore follow the same shape and part order.
                    UserSpecifiedPipe.AddLengthSegment(EGISWrapperPipes.GetScaledPipeLengths(TotalPipeCount), 0)
                End If

                UserSpecifiedPipe.UpdateLabel(True)
                UserSpecifiedPipe = Nothing
                UpdateObjectLabel(GoCurrentPipe)
                DiagramWS.Selection.Clear()

                ' Counts one pipe per part, which keeps the scaled-length index in step with the
                ' part order.
                TotalPipeCount += 1

            Next
        Next

        ' The model refresh, pipe refresh, selection count update and zoom to fit run once per
        ' layer, after all pipes are placed. They are skipped when the layer is cancelled.
        ModelChangeEffect(-1, True, False)
        PipeChangeEffect(0, True)
        UpdateSelectionCount(True, True)
        FORMMenus.DoZoom("Fit", DiagramWS)

    End Sub

    'place a junction of appropriate type for each point in a point shape file
    Friend Sub GISPlaceJunctions(ByVal EGISWrapperJunctions As EGISWrapper, ByRef FormProgressBar As General_ProgressBar_Form)
        ' Places one junction of the layer's single junction type at every point of every part. It
        ' then copies label and elevation from the selected columns, plus data specific to that
        ' junction type.
        Dim ScalingFactor As Double = EGISWrapperJunctions.ScalingFactor 'A user specified scaling factor
        Dim JunctionType As JunctionTypeEnum = EGISWrapperJunctions.JunctionObjectType

        Dim TotalPointCount As Double = EGISWrapperJunctions.GetTotalNumberOfPoints
        Dim CurrentPoint As Integer = 0
        FormProgressBar.ChangeProgressBarMaxValue(TotalPointCount)

        For Each ShapefileData As ShapeData In EGISWrapperJunctions.GetShapes

            'Stop processing if the user clicks cancel
            If FormProgressBar.Cancelled = True Then Exit Sub

            ' Grid snapping is switched off before each shape's points are placed.
            DiagramWS.GridSnapDrag = Northwoods.Go.GoViewSnapStyle.None

            'Place a point in the shape file to junction
            For Each ShapePartList As KeyValuePair(Of Integer, List(Of PointData)) In ShapefileData.GetParts
                Dim PartKey As Integer = ShapePartList.Key
                Dim ShapePointList As List(Of PointData) = ShapePartList.Value
                For Each Shapepoint As PointData In ShapePointList
                    ' The moved flag is reset before each placement so that a value left by an
                    ' earlier point does not carry over.
                    JunctionWasMoved = False
                    ' Uses the same mapping as pipe placement, with the offsets and scale
                    ' currently held by the form.
                    Dim PointLocation As New PointF(Shapepoint.GetX * WorkspaceScalingFactor - XOffset, YOffset - Shapepoint.GetY * WorkspaceScalingFactor)

                    'Make the junction
                    DiagramWS.StartTransaction()
                    Dim AdjustedPoint As New PointF(PointLocation.X, PointLocation.Y)
                    JunctionDragEnd(JunctionType, AdjustedPoint.X, AdjustedPoint.Y, CtrlKeyDownEnum.None, True, EGISWrapperJunctions.FilePath, Me.Name)
                    ' The new junction is taken to be the one at MaxJctIndex, so JunctionDragEnd
                    ' must append it as the highest index.
                    Dim UserSpecifiedJunction As JunctionCommon = JctObj(MaxJctIndex)

                    'Store all information from the .dbf file about the point
                    If EGISWrapperJunctions.GetSelectedLabelIndex <> -1 Then 'if a label column was not choose then skip pipe name, else place correct name from .dbf file
                        Dim ShapeLabel As Object = Nothing
                        ConvertDataFromShapefile("Label", ShapeLabel, ShapefileData.GetFieldData(EGISWrapperJunctions.GetSelectedLabelIndex), "String", ShapefileData.GetShapeIndex, EGISWrapperJunctions.ShapeFileObjectType, EGISWrapperJunctions.JunctionObjectType)

                        'add user specified label if specified by user
                        If ShapeLabel IsNot Nothing Then
                            UserSpecifiedJunction.Name = ShapeLabel
                            UserSpecifiedJunction.ShowNameNum = 3
                        End If
                    End If

                    If (EGISWrapperJunctions.GetElevationDataIndex <> -1) Then
                        Dim JuncElevation As Object = Nothing
                        ConvertDataFromShapefile("Elevation", JuncElevation, ShapefileData.GetFieldData(EGISWrapperJunctions.GetElevationDataIndex), "Single", ShapefileData.GetShapeIndex, EGISWrapperJunctions.ShapeFileObjectType, EGISWrapperJunctions.JunctionObjectType)

                        'add user specified elevation if specified by user
                        If JuncElevation IsNot Nothing Then
                            UserSpecifiedJunction.Elevation = JuncElevation
                            UserSpecifiedJunction.ElevationUnits = EGISWrapperJunctions.GetElevationUnits
                        End If
                    End If

                    'Set properties which are specific to junction type
                    Select Case JunctionType
                        Case JunctionTypeEnum.BRANCH
                            'nothing to set as of this time

                        Case JunctionTypeEnum.PUMP
                            ' When a flow column is chosen and its value converts, the pump is set
                            ' to PumpType 1. Its control values are reset, and the converted flow
                            ' is stored as the design value in the layer's flow units.
                            If (EGISWrapperJunctions.GetAssignedFlowRateIndex <> -1) Then
                                'For the time being, if users import flowrate re-assign junction as a standard head pump
                                Dim AssignedFlow As Object = Nothing
                                ConvertDataFromShapefile("Assigned Flow", AssignedFlow, ShapefileData.GetFieldData(EGISWrapperJunctions.GetAssignedFlowRateIndex), "Single", ShapefileData.GetShapeIndex, EGISWrapperJunctions.ShapeFileObjectType, EGISWrapperJunctions.JunctionObjectType)
                                If AssignedFlow IsNot Nothing Then
                                    With UserSpecifiedJunction.JPump
                                        .PumpType = 1 ' Change pump to Standard head pump
                                        .ControlType = 0
                                        .ControlValue = 0
                                        .ControlUnits = "None"
                                        .Speed = -1
                                        .CurrentConfig = 0
                                        .DesignFlowHeadUnits = EGISWrapperJunctions.GetAssignedFlowRateUnits
                                        .DesignFlowHead = AssignedFlow
                                    End With
                                End If
                            End If

                        Case JunctionTypeEnum.VALVE
                            'nothing to set as of this time

                        Case JunctionTypeEnum.TANK
                            ' Tanks also store their bottom elevation in feet. The converted value
                            ' is multiplied by the layer's elevation-unit factor from
                            ' Convert_To_Feet; for example, 10 in units whose factor is 3.28 gives
                            ' 32.8.
                            Dim ShapeLabel As Object = Nothing
                            Dim JuncElevationValue As Object = Nothing
                            If (EGISWrapperJunctions.GetElevationDataIndex <> -1) Then
                                ConvertDataFromShapefile("Elevation", JuncElevationValue, ShapefileData.GetFieldData(EGISWrapperJunctions.GetElevationDataIndex), "Single", ShapefileData.GetShapeIndex, EGISWrapperJunctions.ShapeFileObjectType, EGISWrapperJunctions.JunctionObjectType)

                                'add user specified elevation if specified by user, set to zero if no data is available
                                If JuncElevationValue IsNot Nothing Then
                                    UserSpecifiedJunction.JTank.BottomTankElevationFt = JuncElevationValue * Units_Mod.Convert_To_Feet(EGISWrapperJunctions.GetElevationUnits)
                                Else
                                    JuncElevationValue = 0
                                End If
                            End If

                    End Select

                    'Conclude making the junction
                    UserSpecifiedJunction = Nothing
                    ' Closing the transaction here turns each junction and its properties into one
                    ' undo step.
                    DiagramWS.FinishTransaction("Insert Junction")
                    CurrentPoint += 1
                    ' The progress count goes up once per point across the whole layer, matching
                    ' the maximum set from the total point count.
                    FormProgressBar.UpdateProgressBar(CurrentPoint)
                Next

            Next
        Next

        ' These refreshes run once after the whole layer, including SetModelStatus, and are
        ' skipped when the user cancels.
        ModelChangeEffect(-1, True, False)
        JctChangeEffect(0, True)
        SetModelStatus(False, False, True)
        UpdateSelectionCount(True, True)
        FORMMenus.DoZoom("Fit", DiagramWS)

    End Sub

#End Region 'GIS Import Functions

End Class
