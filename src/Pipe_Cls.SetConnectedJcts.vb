' Keeps a pipe's two ends attached to the diagram junctions they are drawn over, and derives the
' pipe's hydraulic diameter and duct sizes in feet from the entered dimensions. SetConnectedJcts
' handles the start end first and then the far end in the same way. It finds the junction whose
' image holds the end point and registers or unregisters the pipe with AddPipe and RemovePipe. The
' start end is passed as the negated pipe number and the far end as the positive number. Affected
' junctions then rebuild their links, and the pipe's end points are snapped to the junction
' centres. IDChange and the two duct setters keep the input sizes, their solver copies and the
' area in step.
Option Strict Off
Option Explicit On

Imports Northwoods.Go

Partial Friend Class Pipe_Cls


    ''' <summary>
    ''' Returns the Boolean result through an Integer, so it comes out as -1 when an AddPipe or
    ''' RemovePipe call reported -1 or an end junction is closed, and 0 otherwise. FromLoad is
    ''' passed through to every junction call, and FastCheck lets the previously stored junctions be
    ''' tried before a diagram search. Example: pipe 7 whose start was on junction 3 is dragged onto
    ''' junction 5. The search finds 5, 3 gets RemovePipe(-7), 5 gets AddPipe(-7), and
    ''' UpstreamJctLabel becomes 5.
    ''' </summary>
    Friend Function SetConnectedJcts(Optional ByRef FastCheck As Boolean = True,
                                     Optional ByVal FromLoad As Boolean = False,
                                     Optional ByVal FromAutoConnect As Boolean = False) As Integer

        Dim JctNum As Integer
        Dim JctIndex As Integer
        Dim JctCount As Integer
        Dim ReturnCode As Boolean
        Dim HasConnection1 As Boolean
        Dim HasConnection2 As Boolean
        ' The junction indexes from before any change. They are kept so a junction the pipe leaves
        ' can still be told to refresh its pipes at the end.
        Dim InitUpstreamJctIndex As Integer
        Dim InitDownstreamJctIndex As Integer

        If UpstreamJctLabel > 0 Then

            InitUpstreamJctIndex = Workspace_Mod.JctIndexFromTag(UpstreamJctLabel)
        End If

        If DownstreamJctLabel > 0 Then

            InitDownstreamJctIndex = Workspace_Mod.JctIndexFromTag(DownstreamJctLabel)
        End If

        HasConnection1 = False
        HasConnection2 = False

        ' Remove connection from UpstreamJct.
        GoPipe.ToPort = Nothing

        ' Remove connection from DownstreamJct.
        GoPipe.FromPort = Nothing

        ' New version as of 19 Feb 2021

        ReturnCode = False
        JctNum = 0

        With GlobalDeclarations.FORMWorkspace.DiagramWS

            ' Fast path. If the start point still lies inside the image of the junction it was on,
            ' that junction is kept and the diagram search is skipped.
            If UpstreamJctLabel > 0 And FastCheck Then

                JctIndex = InitUpstreamJctIndex

                If JctIndex > 0 Then

                    With JctObj(JctIndex)

                        If CBool(.GoJunction.Image.Bounds.Contains(Me.PointStart)) Then

                            JctNum = .Number
                        Else
                            'Do not connect to path

                        End If

                    End With

                End If

            End If

            If JctNum = 0 Then

                ' Searches only the objects found within the pipe's own bounds, up to 100 of them.
                ' The first junction whose image contains the start point wins, so overlapping
                ' junctions resolve in pick order.
                For Each goSel As GoObject In CType(.PickObjectsInRectangle(True, True, Me.GoPipe.Bounds,
                              CType(2, Northwoods.Go.GoPickInRectangleStyle), Nothing _
                              , 100), GoCollection)

                    If TypeOf goSel Is AFTView_Junction Then

                        If CBool(DirectCast(goSel, AFTView_Junction).Image.Bounds.Contains(Me.PointStart)) Then 'jct

                            JctNum = DirectCast(goSel, AFTView_Junction).AFTJunction.Number

                            Exit For

                        End If

                    End If

                Next goSel

            End If

        End With

        If JctNum > 0 Then

            JctIndex = Workspace_Mod.JctIndexFromTag(JctNum)

            With JctObj(JctIndex)

                ' Pre-registers the start end only when the junction does not yet list this pipe.
                ' A positive count means the junction is full, so the candidate is dropped, and -1
                ' marks an error.
                If .PipeConnectedAt(mvarNumber) = 0 Then

                    HasConnection1 = True

                    JctCount = .AddPipe(-mvarNumber, -1, False, FromLoad)

                    If JctCount > 0 Then
                        'Do not connect to that junction if it is full

                        JctNum = 0

                    ElseIf JctCount = -1 Then

                        'Error conditions.
                        'Bypass any error-correction routine
                        ReturnCode = True
                    End If


                End If

            End With

        End If

        ' If the start left its old junction, that junction loses the start-end registration. If
        ' instead the start now sits on the pipe's own downstream junction, that junction loses
        ' the positive, far-end registration.
        If UpstreamJctLabel <> JctNum And UpstreamJctLabel > 0 Then

            'Disconnect original junction
            JctIndex = Workspace_Mod.JctIndexFromTag(UpstreamJctLabel)

            If JctIndex > 0 Then

                HasConnection1 = True

                JctCount = JctObj(JctIndex).RemovePipe(-mvarNumber, FromLoad, False)

                If JctCount = -1 Then

                    'Error conditions.
                    'Bypass any error-correction routine
                    ReturnCode = True

                End If

            End If

        ElseIf JctNum = DownstreamJctLabel And JctNum > 0 Then

            'Disconnect original junction
            JctIndex = Workspace_Mod.JctIndexFromTag(DownstreamJctLabel)

            If JctIndex > 0 Then

                HasConnection1 = True

                JctCount = JctObj(JctIndex).RemovePipe(mvarNumber, FromLoad, False)

                If JctCount = -1 Then

                    'Error conditions.
                    'Bypass any error-correction routine
                    ReturnCode = True

                End If

            End If

        End If

        ' Commits a new start junction only when AddPipe does not report it full. If the junction
        ' tag has no index, or no junction was found, the stored start connection is cleared. When
        ' the junction is unchanged, only the index is refreshed, since tags map to indexes
        ' through JctIndexFromTag.
        If Not UpstreamJctLabel = JctNum And JctNum > 0 Then

            'Connect to new junction
            JctIndex = Workspace_Mod.JctIndexFromTag(JctNum)

            If JctIndex > 0 Then

                HasConnection1 = True

                JctCount = JctObj(JctIndex).AddPipe(-mvarNumber, -1, False, FromLoad)

                If Not JctCount > 0 Then

                    UpstreamJctLabel = JctNum
                    UpstreamJctIndex = JctIndex

                    If JctCount = -1 Then

                        'Error conditions.
                        'Bypass any error-correction routine
                        ReturnCode = True
                    End If

                End If
            Else
                UpstreamJctLabel = 0
                UpstreamJctIndex = 0
            End If

        ElseIf JctNum = 0 Then
            UpstreamJctLabel = 0
            UpstreamJctIndex = 0
        ElseIf UpstreamJctLabel > 0 Then
            UpstreamJctIndex = Workspace_Mod.JctIndexFromTag(UpstreamJctLabel)
        End If

        ' The far end now repeats the same steps using PointEnd and the positive pipe number. Its
        ' swap case instead compares against the start label that was just updated.
        JctNum = 0

        If DownstreamJctLabel > 0 And FastCheck Then

            JctIndex = InitDownstreamJctIndex

            If JctIndex > 0 Then

                With JctObj(JctIndex)

                    ' The fast path keeps the far end on its old junction while its image still
                    ' covers PointEnd.
                    If CBool(.GoJunction.Image.Bounds.Contains(PointEnd)) Then

                        JctNum = .Number
                    Else
                        'Do not connect to path

                    End If

                End With

            End If

        End If

        If JctNum = 0 Then

            ' Searches the same rectangle with the same pick settings as the start end, matching
            ' on PointEnd.
            For Each goSel As GoObject In CType(GlobalDeclarations.FORMWorkspace.DiagramWS.PickObjectsInRectangle(True, True, Me.GoPipe.Bounds, CType(2, Northwoods.Go.GoPickInRectangleStyle), Nothing, 100), GoCollection)

                If TypeOf goSel Is AFTView_Junction Then

                    If CBool(DirectCast(goSel, AFTView_Junction).Image.Bounds.Contains(Me.PointEnd)) Then 'jct

                        JctNum = DirectCast(goSel, AFTView_Junction).AFTJunction.Number

                        Exit For

                    End If

                End If

            Next goSel

        End If


        If JctNum > 0 Then

            JctIndex = Workspace_Mod.JctIndexFromTag(JctNum)

            With JctObj(JctIndex)

                ' Pre-registers the far end with a positive pipe number unless the junction
                ' already lists the pipe. A full junction (count above zero) is dropped.
                If .PipeConnectedAt(mvarNumber) = 0 Then

                    HasConnection2 = True

                    JctCount = .AddPipe(mvarNumber, -1, False, FromLoad)

                    If JctCount > 0 Then

                        JctNum = 0

                    ElseIf JctCount = -1 Then

                        'Error conditions.
                        'Bypass any error-correction routine
                        ReturnCode = True

                    End If

                End If

            End With

        End If

        ' The old downstream junction is released from the far end. If the far end landed on the
        ' start junction instead, that junction drops its negative, start-end entry.
        If DownstreamJctLabel <> JctNum And DownstreamJctLabel > 0 Then

            'Disconnect original junction
            JctIndex = Workspace_Mod.JctIndexFromTag(DownstreamJctLabel)

            If JctIndex > 0 Then

                HasConnection2 = True

                JctCount = JctObj(JctIndex).RemovePipe(mvarNumber, FromLoad, False)

                If JctCount = -1 Then

                    'Error conditions.
                    'Bypass any error-correction routine
                    ReturnCode = True

                End If

            End If

        ElseIf JctNum = UpstreamJctLabel And JctNum > 0 Then

            'Disconnect original junction
            JctIndex = Workspace_Mod.JctIndexFromTag(UpstreamJctLabel)

            If JctIndex > 0 Then

                HasConnection2 = True

                JctCount = JctObj(JctIndex).RemovePipe(-mvarNumber, FromLoad, False)

                If JctCount = -1 Then

                    'Error conditions.
                    'Bypass any error-correction routine
                    ReturnCode = True

                End If

            End If

        End If

        ' Stores the new downstream junction unless it is full, and clears the far-end link when
        ' nothing usable was found.
        If Not DownstreamJctLabel = JctNum And JctNum > 0 Then

            'Connect to new junction

            JctIndex = Workspace_Mod.JctIndexFromTag(JctNum)

            If JctIndex > 0 Then

                HasConnection2 = True

                JctCount = JctObj(JctIndex).AddPipe(mvarNumber, -1, False, FromLoad)

                If Not JctCount > 0 Then

                    DownstreamJctLabel = JctNum
                    DownstreamJctIndex = JctIndex

                    If JctCount = -1 Then

                        'Error conditions.
                        'Bypass any error-correction routine
                        ReturnCode = True
                    End If

                End If
            Else
                DownstreamJctLabel = 0
                DownstreamJctIndex = 0

            End If


        ElseIf JctNum = 0 Then
            DownstreamJctLabel = 0
            DownstreamJctIndex = 0
        ElseIf DownstreamJctLabel > 0 Then
            DownstreamJctIndex = Workspace_Mod.JctIndexFromTag(DownstreamJctLabel)
        End If

        'No Automatic Connection to a closed junction

        JctIndex = Workspace_Mod.JctIndexFromTag(UpstreamJctLabel)

        If JctIndex > 0 Then

            If Not String.IsNullOrEmpty(JctObj(JctIndex).JctClosedBy) Then

                ReturnCode = True

            End If

        End If

        JctIndex = Workspace_Mod.JctIndexFromTag(DownstreamJctLabel)

        If JctIndex > 0 Then

            If Not String.IsNullOrEmpty(JctObj(JctIndex).JctClosedBy) Then

                ReturnCode = True

            End If

        End If

        If ReturnCode Then
            SetConnectedJcts = True
        Else
            SetConnectedJcts = False
        End If

        ' When the start-end registration changed, the current junction rebuilds its pipes. If the
        ' pipe was detached, the junction it left rebuilds instead. Otherwise only the diagram
        ' links of the unchanged junction are refreshed.
        If HasConnection1 Then

            If Me.UpstreamJctIndex > 0 Then
                JctObj(UpstreamJctIndex).SetConnectedPipes(True, FromLoad)
            Else
                'Disconnect from the junction

                If InitUpstreamJctIndex > 0 Then
                    JctObj(InitUpstreamJctIndex).SetConnectedPipes(True, FromLoad)
                End If

            End If

        Else
            If Me.UpstreamJctIndex > 0 Then
                JctObj(UpstreamJctIndex).SetGoLinks()
            End If
        End If

        If HasConnection2 Then
            If Me.DownstreamJctIndex > 0 Then
                JctObj(DownstreamJctIndex).SetConnectedPipes(True, FromLoad)
            Else

                If InitDownstreamJctIndex > 0 Then
                    JctObj(InitDownstreamJctIndex).SetConnectedPipes(True, FromLoad)
                End If

            End If
        Else
            If Me.DownstreamJctIndex > 0 Then
                JctObj(DownstreamJctIndex).SetGoLinks()
            End If
        End If

        ' Points are 1-based. Point 1 takes the start junction's centre through the default
        ' indexed property for X and through mvarY for Y, and the last point, at index
        ' PointsCount, takes the end junction's centre.
        If UpstreamJctIndex > 0 Then

            Me(1) = JctObj(UpstreamJctIndex).GoJunction.Center.X
            mvarY(1) = JctObj(UpstreamJctIndex).GoJunction.Center.Y

        End If

        If Me.DownstreamJctIndex > 0 Then

            Me(GoPipe.RealLink.PointsCount) = JctObj(DownstreamJctIndex).GoJunction.Center.X
            mvarY(GoPipe.RealLink.PointsCount) = JctObj(DownstreamJctIndex).GoJunction.Center.Y

        End If

    End Function

    ''' <summary>
    ''' Recomputes mvarIDFeet and mvarArea from the entered sizes for the current Geometry, then
    ''' copies the results into the solver fields. In EXE mode, errors skip to the next statement.
    ''' Geometries not listed leave mvarIDFeet as it was, but they still get zero duct sizes and
    ''' refreshed solver copies.
    ''' </summary>
    Private Sub IDChange()

        If EXE_Mode Then On Error Resume Next

        Dim TempD As Single
        Dim WettedPerimeterFeet As Single

        TempD = mvarIDFeet

        ' Duct sizes are cleared first, so only the duct geometry ends up with non-zero width and
        ' height.
        mvarDuctWidthFeet = 0.0#
        mvarDuctHeightFeet = 0.0#

        Select Case Geometry

            Case GeometryEnum.CylinderType, GeometryEnum.RectangularTankType

                ' A size counts only with known units and a positive value. Otherwise the units
                ' become "None" and the diameter and area are zeroed.
                If UnitsExist(mvarIDUnits) And mvarID > 0.0# Then

                    mvarIDFeet = Convert_To_Feet(mvarIDUnits) * mvarID

                Else

                    mvarIDUnits = "None"
                    mvarIDFeet = 0.0#
                    mvarArea = 0.0#

                End If

            Case GeometryEnum.DuctType

                If UnitsExist(mvarNonCylinderDimension1Units) And mvarNonCylinderDimension1 > 0.0# Then

                    mvarDuctWidthFeet = (mvarNonCylinderDimension1 * Convert_To_Feet(mvarNonCylinderDimension1Units))

                Else

                    mvarNonCylinderDimension1Units = "None"
                    mvarNonCylinderDimension1 = 0.0#
                    mvarDuctWidthFeet = 0.0#

                End If

                If UnitsExist(mvarNonCylinderDimension2Units) And mvarNonCylinderDimension2 > 0.0# Then

                    mvarDuctHeightFeet = (mvarNonCylinderDimension2 * Convert_To_Feet(mvarNonCylinderDimension2Units))
                Else

                    mvarNonCylinderDimension2Units = "None"
                    mvarNonCylinderDimension2 = 0.0#
                    mvarDuctHeightFeet = 0.0#

                End If

                ' Hydraulic diameter is 4 × area ÷ perimeter. For a duct 2 ft wide and 1 ft high:
                ' area 2 ft², perimeter 6 ft, diameter 8 ÷ 6 ≈ 1.333 ft.
                If mvarDuctWidthFeet > 0.0# And mvarDuctHeightFeet > 0.0# Then

                    mvarArea = mvarDuctWidthFeet * mvarDuctHeightFeet
                    WettedPerimeterFeet = (2 * mvarDuctWidthFeet + 2 * mvarDuctHeightFeet)
                    mvarIDFeet = 4.0! * mvarArea / WettedPerimeterFeet

                Else

                    mvarIDFeet = 0.0#
                    mvarArea = 0.0#

                End If

            Case GeometryEnum.OpenChannelFlowType

                ' For open channels, dimension 1 is an area, converted with the squared-feet
                ' factor, and dimension 2 is the wetted perimeter.
                If UnitsExist(mvarNonCylinderDimension1Units) And mvarNonCylinderDimension1 > 0.0# Then

                    mvarArea = mvarNonCylinderDimension1 * Convert_To_Feet_Squared(mvarNonCylinderDimension1Units)

                Else

                    mvarNonCylinderDimension1Units = "None"
                    mvarNonCylinderDimension1 = 0.0#
                    mvarArea = 0.0#

                End If

                If UnitsExist(mvarNonCylinderDimension2Units) And mvarNonCylinderDimension2 > 0.0# Then

                    WettedPerimeterFeet = mvarNonCylinderDimension2 * Convert_To_Feet(mvarNonCylinderDimension2Units)

                Else

                    mvarNonCylinderDimension2Units = "None"
                    mvarNonCylinderDimension2 = 0.0#

                End If

                ' WettedPerimeterFeet keeps its default of 0 when dimension 2 was rejected, which
                ' sends the diameter to 0. Example: 3 ft² over a 6 ft perimeter gives 4 × 3 ÷ 6 =
                ' 2 ft.
                If mvarArea > 0.0# And WettedPerimeterFeet > 0.0# Then

                    mvarIDFeet = 4.0! * mvarArea / WettedPerimeterFeet

                Else

                    mvarIDFeet = 0.0#

                End If

                ' Only this geometry writes the derived diameter back into the displayed ID, in
                ' the current ID units.
                If UnitsExist(IDUnits) Then

                    mvarID = mvarIDFeet * Convert_From_Feet(IDUnits)

                End If

        End Select

        ' Solver copies start equal to the input values after every recompute.
        mvarSolverIDFeet = mvarIDFeet
        mvarSolverDuctWidthFeet = mvarDuctWidthFeet
        mvarSolverDuctHeightFeet = mvarDuctHeightFeet

        ' Outside loading, the workspace is flagged so its maximum and minimum diameters get
        ' recomputed.
        If LoadFlag = False Then

            WorkspacePref.MaxMinDiaDirty = True

        End If

    End Sub

    ''' <summary>
    ''' Takes a width already in feet. The input or the solver copy is chosen by diaChangeType, and
    ''' CalcPipeArea runs for that side only when the stored value actually changes. The reduced
    ''' change types store nothing and only call WriteLog.
    ''' </summary>
    Friend Sub DuctWidthFeetSet(ByRef vdata As Double, Optional ByRef diaChangeType As GlobalDeclarations.diaChangeEnum = diaChangeEnum.diaInput)

        'Feet only

        If EXE_Mode Then On Error Resume Next

        Select Case diaChangeType

            Case diaChangeEnum.diaInput


                If Not mvarDuctWidthFeet = vdata Then
                    mvarDuctWidthFeet = vdata

                    CalcPipeArea(diaChangeEnum.diaInput, False)

                End If

            Case diaChangeEnum.diaSolver

                If Not mvarSolverDuctWidthFeet = vdata Then

                    mvarSolverDuctWidthFeet = vdata

                    CalcPipeArea(diaChangeEnum.diaSolver, False)

                End If

            Case diaChangeEnum.diaInputReduced, diaChangeEnum.diaSolverReduced


                WriteLog()


        End Select

    End Sub

    ''' <summary>
    ''' Same pattern as DuctWidthFeetSet, applied to the duct height. A value equal to the stored
    ''' one triggers no area recalculation, and change types not listed do nothing.
    ''' </summary>
    Friend Sub DuctHeightFeetSet(ByRef vdata As Double, Optional ByRef diaChangeType As GlobalDeclarations.diaChangeEnum = diaChangeEnum.diaInput)

        'Feet only

        If EXE_Mode Then On Error Resume Next

        Select Case diaChangeType

            Case diaChangeEnum.diaInput

                If Not mvarDuctHeightFeet = vdata Then

                    mvarDuctHeightFeet = vdata

                    CalcPipeArea(diaChangeEnum.diaInput, False)

                End If

            Case diaChangeEnum.diaSolver

                If Not mvarSolverDuctHeightFeet = vdata Then

                    mvarSolverDuctHeightFeet = vdata

                    CalcPipeArea(diaChangeEnum.diaSolver, False)

                End If

            Case diaChangeEnum.diaInputReduced, diaChangeEnum.diaSolverReduced

                WriteLog()

        End Select

    End Sub


End Class
