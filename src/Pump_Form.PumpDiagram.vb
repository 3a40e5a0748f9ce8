' Draws the pump form's schematic and its four-quadrant thumbnail from the form's option buttons,
' checkboxes, focused text boxes and hover flags. It also switches the layout between fixed and
' periodic conditions. DrawPumpDiagram first asks GetActiveCurveQuadrants which operating
' quadrants apply and greys out the others on the thumbnail. It then stacks the layers of the
' diagram: the base pump or tank picture, the impeller and arrow layers (drawn through
' DrawPumpDiagramComponent), the cover images, the elevation and pressure reference markers, and
' finally the valve. The mouse enter and leave handlers only set the shared hover flags, so the
' picture changes on the next DrawPumpDiagram call. Option Compare Text makes the string equality
' tests here case-insensitive, including the legend text checks and the "-No Fluid-" check.
Option Compare Text
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Math
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraEditors.Controls
Imports C1.Win.C1Report
Imports C1.Win.C1FlexGrid
Imports CodeBase.Junction_Mod

Partial Class Pump_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm, iSpecWinCurveData, iCommonJunctionTransientform

#Region "Pump Diagram"

    ''' <summary>
    ''' Rebuilds the whole diagram on a fresh bitmap on every call and ends by handing it to
    ''' IMG_Diagram, together with a fresh copy of the reference strip for IMG_DiagramReference.
    ''' Layer order matters: every later DrawImage paints over what earlier steps drew.
    ''' </summary>
    Private Sub DrawPumpDiagram()

        ' When neither the centrifugal nor the PAT category is checked, drawing goes ahead only if
        ' the submerged option is checked or the tank is hovered. For those two categories it
        ' needs TAB_Specs to show its first page.
        If OPT_Category_Centrifugal.Checked = False And OPT_Category_PAT.Checked = False Then
            If FRM_SubmergedPump.AFTChecked = False And hoverTank = False Then Exit Sub
        Else 'category pump
            If TAB_Specs.SelectedIndex <> 0 Then Exit Sub 'exit
        End If

        Dim submerged = FRM_SubmergedPump.AFTCheckBox.Checked

        ' New Bitmap(image) makes a copy, so drawing on bmp leaves the blank resource image
        ' untouched.
        Dim bmp As New Bitmap(My.Resources.pmpfrm_diagramBlank_306x123)
        Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmp)

        ' The reference strip is drawn on a copy of reference each time, so arrows drawn on
        ' earlier calls never pile up on the template.
        Dim refTemp As New Bitmap(reference)

        Dim refGraphics As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(refTemp)

        ' Flipping 180°, cloning and flipping back gives upside-down copies for the depth marker.
        ' The original inlet images end up upright again for the later draws.
        refUpperSubIn.RotateFlip(RotateFlipType.Rotate180FlipNone)
        refUpperSubInActive.RotateFlip(RotateFlipType.Rotate180FlipNone)
        refDepthSub = CType(refUpperSubIn.Clone, Bitmap)
        refDepthSubActive = CType(refUpperSubInActive.Clone, Bitmap)
        refUpperSubIn.RotateFlip(RotateFlipType.Rotate180FlipNone)
        refUpperSubInActive.RotateFlip(RotateFlipType.Rotate180FlipNone)

        Dim quad1 As Boolean
        Dim quad2 As Boolean
        Dim quad3 As Boolean
        Dim quad4 As Boolean
        Dim quad2Valve As Boolean

        ' The five flags are filled through ByRef parameters; which ones are true decides both the
        ' shaded thumbnail panels and the arrow layers drawn below.
        GetActiveCurveQuadrants(quad1, quad2, quad2Valve, quad3, quad4)

        ' The thumbnail panels are only shaded this way when the model is not the MC option and
        ' the category is not PAT.
        If OPT_HydroModel_MC.Checked = False And OPT_Category_PAT.Checked = False Then
            Dim freeImg As New Bitmap(My.Resources.pmpfrm_graph4Q)
            Dim freeImgGraph As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(freeImg)
            ' Each full quadrant panel is 38×35 pixels: the right column starts at x=53, the left
            ' at x=14, the upper row at y=10 and the lower row at y=46.
            Dim freePanelsize As New Size(38, 35)
            Dim freeQ1 As New Rectangle(New Point(53, 10), freePanelsize)
            Dim freeQ2P As New Rectangle(New Point(14, 10), freePanelsize)
            Dim freeQ2 As New Rectangle(New Point(43, 10), New Size(New Point(10, freePanelsize.Height)))
            Dim freeQ3 As New Rectangle(New Point(14, 46), freePanelsize)
            Dim freeQ4 As New Rectangle(New Point(43, 46), New Size(New Point(10, freePanelsize.Height)))
            Dim freeQ5 As New Rectangle(New Point(53, 46), freePanelsize)

            ' An inactive quadrant is greyed out by covering its panel with the control colour at
            ' alpha 200.
            If quad1 = False Then freeImgGraph.FillRectangle(New SolidBrush(Color.FromArgb(200, SystemColors.Control)), freeQ1)
            If quad2 = False And quad2Valve = False Then freeImgGraph.FillRectangle(New SolidBrush(Color.FromArgb(200, SystemColors.Control)), freeQ2P)
            'just trim down rectangle for quad 2
            If quad2 = False And quad2Valve = True Then
                ' When only reverse valve flow is active, the left panel shrinks from 38 to 29
                ' pixels wide (x 14 to 43). This leaves the 9-pixel strip next to the axis,
                ' columns 43 to 52, unshaded.
                freeQ2P.Width = freeQ2P.Width - 9
                freeImgGraph.FillRectangle(New SolidBrush(Color.FromArgb(200, SystemColors.Control)), freeQ2P)
            End If
            If quad3 = False Then
                freeImgGraph.FillRectangle(New SolidBrush(Color.FromArgb(200, SystemColors.Control)), freeQ3)
            Else
                'trim down rectangle for quad2
                If quad2Valve = True Then
                    ' Same trim for the lower-left panel, so the valve strip stays visible there
                    ' when quadrant 3 is active.
                    freeQ3.Width = freeQ3.Width - 9
                    freeImgGraph.FillRectangle(New SolidBrush(Color.FromArgb(200, SystemColors.Control)), freeQ3)
                End If
            End If
            If quad4 = False Then freeImgGraph.FillRectangle(New SolidBrush(Color.FromArgb(200, SystemColors.Control)), freeQ5)

            'draw active quadrant
            Dim redTransparency = _4qRedBoxHilite 'transparency of red box to convey text highlight
            Dim redPen As New Pen(New SolidBrush(Color.FromArgb(redTransparency, Color.Red)), 1)
            redPen.DashStyle = Drawing2D.DashStyle.Dash


            ' If none of the cases below matches, the rectangle keeps zero size.
            Dim redQ As New Rectangle(New Point(0, 0), New Size(0, 0))
            ' The cases are tried in order and the first match wins. With no valve and back
            ' rotation allowed, all four quadrants are true: cases one to four fail and the fifth
            ' gives (14,10) at 77×71, the whole graph. With a negative close velocity and back
            ' rotation prevented, the flags are quad1 and quad2Valve only, so the third case gives
            ' (43,10) at 48×35.
            If quad1 = True And quad2 = False And quad2Valve = False Then
                redQ.Location = New Point(53, 10)
                redQ.Size = New Size(38, 35)

            ElseIf quad1 = True And quad2 = True And quad3 = False Then
                redQ.Location = New Point(14, 10)
                redQ.Size = New Size(77, 35)

            ElseIf quad2Valve = True And quad3 = False Then
                redQ.Location = New Point(43, 10)
                redQ.Size = New Size(48, 35)

            ElseIf quad2Valve = True And quad3 = True Then
                redQ.Location = New Point(43, 10)
                redQ.Size = New Size(48, 71)

            ElseIf quad3 = True And quad4 = True Then
                redQ.Location = New Point(14, 10)
                redQ.Size = New Size(77, 71)

            ElseIf quad3 = True And quad4 = False Then
                redQ.Location = New Point(14, 46)
                redQ.Size = New Size(38, 35)

            End If

            freeImgGraph.DrawRectangle(redPen, redQ)
            freeImgGraph.Dispose()
            IMG_4Q.Image = freeImg

        ElseIf OPT_HydroModel_MC.Checked = True And OPT_Category_PAT.Checked = False Then
            ' For the MC model the thumbnail is a fixed deadhead image sized like manuCurveGraph.
            ' It is shown only when the configuration allows backflow; otherwise the whole
            ' FRM_DiagGraph frame is hidden.
            If ConfigurationAllowsBackflow() Then
                FRM_DiagGraph.Visible = True
                IMG_4Q.Image = My.Resources.pmpfrm_graphMCDeadhead
                IMG_4Q.Size = manuCurveGraph.Size
            Else
                FRM_DiagGraph.Visible = False
            End If

        End If

        ' Base layer: a submerged non-PAT pump gets the tank, the submerged pump and the chosen
        ' pressure gauge. Hovering without being submerged previews a dashed tank. Every other
        ' case gets the plain pump.
        If submerged And OPT_Category_PAT.Checked = False Then
            'add tank
            g.DrawImage(tank, 0, 0)
            'add submerged pump
            g.DrawImage(pumpSub, 0, 0)
            'add pressure gauge
            If OPT_SubmergedPressureType_Head.Checked Then
                g.DrawImage(SubHGL, 0, 0)
            ElseIf OPT_SubmergedPressureType_Pressure.Checked Then
                g.DrawImage(SubGauge, 0, 0)
            ElseIf OPT_SubmergedPressureType_Surface.Checked Then
                ' The surface gauge image is placed 23 pixels lower than the head and pressure
                ' gauge images.
                g.DrawImage(SubGaugeSurf, 0, 23)
            End If
        ElseIf hoverTank = True And Not submerged Then
            'draw tank outline
            g.DrawImage(tankDash, 0, 0)
            g.DrawImage(pumpSub, 0, 0)
        Else
            g.DrawImage(pump, 0, 0)
        End If

        If OPT_Category_PAT.Checked = False Then
            If OPT_Category_Centrifugal.Checked = True Then
                'draw impeller at 0,0 as it may have partial transparency from valve which will overlay impeller
                'valve will overlay solid disk on same layer, below impeller layer 
                If hoverTank = False And FRM_SubmergedPump.AFTChecked = False Then
                    ' The impeller is drawn through its own Graphics object.
                    ' DrawPumpDiagramComponent may apply translate and rotate transforms to the
                    ' Graphics it is given, and those transforms stay on that object. Drawing
                    ' through g would rotate every later layer too.
                    Dim frontLayer As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmp)
                    DrawPumpDiagramComponent(frontLayer, pumpDiagramItem.pumpDiagramImpeller, submerged, False) 'draw impeller offset
                    frontLayer.Dispose()
                    DrawPumpDiagramComponent(g, pumpDiagramItem.pumpDiagramImpellerCover, submerged, False) 'draw alpha layer over impeller as it doesn't have transparency
                End If
            End If

            ' The forward flow arrow is used alone only when no reverse-flow quadrant (quad2 or
            ' the valve strip) is active.
            If quad2 = False And quad2Valve = False Then
                DrawPumpDiagramComponent(g, pumpDiagramItem.pumpDiagramFlowForward, submerged, False)
            End If

            If quad2 = True Or quad2Valve = True Then
                ' While animating, isArrForward picks one direction per frame and Fade=True takes
                ' the alpha from animStepArrowFade. A static picture shows the two-way arrow
                ' instead.
                If renderAnim = True Then
                    If isArrForward = True Then
                        DrawPumpDiagramComponent(g, pumpDiagramItem.pumpDiagramFlowForward, submerged, True)
                    Else
                        DrawPumpDiagramComponent(g, pumpDiagramItem.pumpDiagramFlowBack, submerged, True)
                    End If
                Else 'static rendering
                    DrawPumpDiagramComponent(g, pumpDiagramItem.pumPDiagramFlowBoth, submerged, False)
                End If
            End If

            ' The rotation arrows follow the same pattern. quad3 and quad4 are only ever set
            ' together, except in the PAT case, where only quad3 is true.
            If quad3 = False And quad4 = False Then
                DrawPumpDiagramComponent(g, pumpDiagramItem.pumpDiagramRotForward, submerged, False)
            End If

            If quad3 = True And quad4 = True Then
                If renderAnim = True Then
                    If isRotForward = True Then
                        DrawPumpDiagramComponent(g, pumpDiagramItem.pumpDiagramRotForward, submerged, True)
                    Else
                        DrawPumpDiagramComponent(g, pumpDiagramItem.pumpDiagramRotBack, submerged, True)
                    End If
                Else 'static rendering
                    DrawPumpDiagramComponent(g, pumpDiagramItem.PumpDiagramRotBoth, submerged, False)
                End If
            End If

        End If

        ' A PAT always gets the impeller, its cover and the backward flow and rotation layers,
        ' with Submerged passed as False.
        If OPT_Category_PAT.Checked = True Then
            Dim frontLayer As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmp)
            DrawPumpDiagramComponent(frontLayer, pumpDiagramItem.pumpDiagramImpeller, False, False) 'draw impeller offset
            frontLayer.Dispose()
            DrawPumpDiagramComponent(g, pumpDiagramItem.pumpDiagramImpellerCover, False, False) 'draw alpha layer over impeller as it doesn't have transparency

            DrawPumpDiagramComponent(g, pumpDiagramItem.pumpDiagramFlowBack, False, False)
            DrawPumpDiagramComponent(g, pumpDiagramItem.pumpDiagramRotBack, False, False)

        End If

        ' frontGraphic draws the covers, the reference markers and the valve over everything drawn
        ' so far on bmp.
        Dim frontGraphic As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmp)
        If submerged Or hoverTank Then
            ' The submerged or hover-tank view uses SubCover; any other view uses pumpCover.
            frontGraphic.DrawImage(SubCover, 0, 0) 'top level dimmed box at drawn last to provide alpha layer over pump if flowing
        Else
            frontGraphic.DrawImage(pumpCover, New Point(0, 0))
        End If

        If submerged Or hoverTank Then
            ' A field is highlighted when its text box has focus or the pointer is over it. It
            ' then switches to the "Active" image and its reference arrow. Each active arrow is
            ' drawn 2 pixels left of its normal position (19 vs 21, 164 vs 166, 280 vs 282).
            If TXT_SubmergedPressure.Focused() = True Or hoverSubPress = True Then
                If OPT_SubmergedPressureType_Head.Checked = True Then
                    refGraphics.DrawImage(arrowRefActive, 19, 0)
                    frontGraphic.DrawImage(refUpperHeadActive, 0, 0)
                ElseIf OPT_SubmergedPressureType_Pressure.Checked = True Then
                    frontGraphic.DrawImage(SubGaugeActive, 0, 0)
                ElseIf OPT_SubmergedPressureType_Surface.Checked = True Then
                    frontGraphic.DrawImage(SubGaugeSurfActive, 0, 23)
                End If
            Else
                If OPT_SubmergedPressureType_Head.Checked = True Then
                    refGraphics.DrawImage(arrowRef, 21, 0)
                    frontGraphic.DrawImage(refUpperHead, 0, 0)
                End If
            End If

            'highlighting for submerged depth for surface gauge
            If TXT_SubmergedDepth.Focused() = True Or hoverSubDepth = True Then
                If OPT_SubmergedPressureType_Surface.Checked = True Then
                    frontGraphic.DrawImage(refDepthSubActive, 51, 98)
                    frontGraphic.DrawImage(refUpperHeadActive, New Rectangle(50, 0, cropRectDepth.Width, cropRectDepth.Height), cropRectDepth, GraphicsUnit.Pixel)
                End If
            Else
                If OPT_SubmergedPressureType_Surface.Checked = True Then
                    frontGraphic.DrawImage(refDepthSub, 51, 98)
                    frontGraphic.DrawImage(refUpperHead, New Rectangle(50, 0, cropRectDepth.Width, cropRectDepth.Height), cropRectDepth, GraphicsUnit.Pixel)
                End If

            End If

            'inlet elevation
            If TXT_Elevation.Focused() = True Or hoverInletElev = True Then
                refGraphics.DrawImage(arrowRefActive, 164, 0)
                frontGraphic.DrawImage(refUpperSubInActive, 2, 0)
            Else
                refGraphics.DrawImage(arrowRef, 166, 0)
                frontGraphic.DrawImage(refUpperSubIn, 2, 0)

            End If

            'outlet elevation
            If CHK_ElevationSame.Checked = False Then
                If TXT_ElevationOut.Focused() = True Or hoverOutletElev = True Then
                    refGraphics.DrawImage(arrowRefActive, 280, 0)
                    frontGraphic.DrawImage(refUpperOutActive, 0, 0)
                Else
                    refGraphics.DrawImage(arrowRef, 282, 0)
                    frontGraphic.DrawImage(refUpperOut, 0, 0)
                End If
            End If

        Else
            'inlet elevation
            If TXT_Elevation.Focused() = True Or hoverInletElev = True Then
                refGraphics.DrawImage(arrowRefActive, 19, 0)
                frontGraphic.DrawImage(refUpperInActive, 0, 0)
            Else
                refGraphics.DrawImage(arrowRef, 21, 0)
                frontGraphic.DrawImage(refUpperIn, 0, 0)
            End If

            If CHK_ElevationSame.Checked = False Then
                If TXT_ElevationOut.Focused() = True Or hoverOutletElev = True Then
                    refGraphics.DrawImage(arrowRefActive, 280, 0)
                    frontGraphic.DrawImage(refUpperOutActive, 0, 0)
                Else
                    refGraphics.DrawImage(arrowRef, 282, 0)
                    frontGraphic.DrawImage(refUpperOut, 0, 0)
                End If
            End If
        End If


        ' The valve is drawn last so it overlays the pump, impeller and covers, either when the
        ' valve option is checked or as a hover preview.
        If FRM_CloseVelocity.AFTChecked = True Or hoverValve = True Then
            'draw valve over 
            DrawPumpDiagramComponent(frontGraphic, pumpDiagramItem.pumpDiagramValve, submerged, False)
        End If

        ' The Graphics objects are released before bmp and refTemp are given to the picture boxes.
        frontGraphic.Dispose()
        g.Dispose()
        refGraphics.Dispose()

        IMG_Diagram.Image = bmp

        ' The previous reference image is disposed after the swap, unless it is the shared
        ' reference bitmap itself, which later calls copy again.
        Dim oldRef As Image = IMG_DiagramReference.Image
        IMG_DiagramReference.Image = refTemp
        If oldRef IsNot Nothing AndAlso oldRef IsNot reference Then oldRef.Dispose()

    End Sub

    ''' <summary>
    ''' Draws one diagram layer onto the Graphics it is given. For the impeller it may leave a
    ''' rotation transform on that Graphics, so callers pass a dedicated one. Fade chooses an
    ''' animation alpha (animStepRotFade for rotation items, animStepArrowFade for the others);
    ''' otherwise the alpha is 255.
    ''' </summary>
    Private Sub DrawPumpDiagramComponent(ByVal g As System.Drawing.Graphics, ByVal component As pumpDiagramItem, ByVal Submerged As Boolean, ByVal Fade As Boolean)

        Dim TempAlpha As Integer

        Dim arrowPoints(2) As Point

        If Fade = True Then
            If component = pumpDiagramItem.pumpDiagramRotForward Or component = pumpDiagramItem.pumpDiagramRotBack Or component = pumpDiagramItem.PumpDiagramRotBoth Then
                TempAlpha = animStepRotFade
            Else
                TempAlpha = animStepArrowFade
            End If

        Else
            TempAlpha = &HFF
        End If


        Select Case component
            Case pumpDiagramItem.pumpDiagramImpeller 'impeller , no flow
                ' A PAT always uses the full impeller at (72,18), whatever the impeller-ratio
                ' option says.
                If OPT_Category_PAT.Checked = True Then

                    'When flow in impeller is back, the reversed impeller must rotation clockwise
                    Dim tempImg As Bitmap = impellerFull
                    Dim impX As Single = 72
                    Dim impY As Single = 18

                    If renderAnim = True Then
                        ' The rotation centre is half the image size, rounded down, plus the draw
                        ' offset. For example, a 60×60 image gives a centre of (30+72, 30+18) =
                        ' (102, 48).
                        Dim impOrigin_X As Single = CType(Math.Floor((CType(tempImg, Image).Width) / 2), Integer) + impX
                        Dim impOrigin_Y As Single = CType(Math.Floor((CType(tempImg, Image).Height) / 2), Integer) + impY

                        ' Translating to the centre, rotating and translating back makes the
                        ' impeller spin about its own middle. The angle is −3° per animation step
                        ' here.
                        g.TranslateTransform(impOrigin_X, impOrigin_Y)
                        g.RotateTransform((-1 * animStepRot) * 3)
                        g.TranslateTransform(-impOrigin_X, -impOrigin_Y)

                        g.DrawImage(tempImg, New Point(CType(Round(impX), Integer), CType(Round(impY), Integer)))

                    Else
                        g.DrawImage(tempImg, New Point(CType(Round(impX), Integer), CType(Round(impY), Integer)))
                    End If
                Else
                    Dim tempImg As Bitmap

                    ' A trimmed impeller is drawn at (82,29) when the ratio option is checked.
                    ' Merely hovering also moves the drawing position to (82,29), while the image
                    ' stays the full one.
                    If FRM_ImpellerRatio.AFTChecked = True Then
                        tempImg = impeller
                    Else
                        tempImg = impellerFull
                    End If

                    Dim impX As Single
                    Dim impY As Single
                    If FRM_ImpellerRatio.AFTChecked = True Or hoverImpeller = True Then
                        impX = 82
                        impY = 29
                    Else
                        impX = 72
                        impY = 18
                    End If

                    If renderAnim = True Then

                        ' Hovering without the ratio option draws a still preview: the full
                        ' impeller plus a dashed outline at the trimmed position.
                        If hoverImpeller = True And FRM_ImpellerRatio.AFTChecked = False Then
                            g.DrawImage(impellerFull, New Point(72, 18))
                            g.DrawImage(impellerDash, New Point(82, 29))
                        Else

                            Dim impOrigin_X As Single = CType(Math.Floor((CType(tempImg, Image).Width) / 2), Integer) + impX
                            Dim impOrigin_Y As Single = CType(Math.Floor((CType(tempImg, Image).Height) / 2), Integer) + impY



                            g.TranslateTransform(impOrigin_X, impOrigin_Y)

                            ' Turning is positive (3° per step) when rotation is forward or back
                            ' rotation is prevented, and negative otherwise.
                            If isRotForward = True Or CHK_PreventBackRotation.Checked = True Then
                                g.RotateTransform((animStepRot * 3))
                            Else
                                g.RotateTransform((-1 * animStepRot) * 3)
                            End If

                            g.TranslateTransform(-impOrigin_X, -impOrigin_Y)

                            g.DrawImage(tempImg, New Point(CType(Round(impX), Integer), CType(Round(impY), Integer)))
                        End If
                    Else
                        If hoverImpeller = True And FRM_ImpellerRatio.AFTChecked = False Then
                            g.DrawImage(impellerFull, New Point(72, 18))
                            g.DrawImage(impellerDash, New Point(82, 29))
                        Else
                            g.DrawImage(tempImg, New Point(CType(Round(impX), Integer), CType(Round(impY), Integer)))
                        End If
                    End If
                End If
            Case pumpDiagramItem.pumpDiagramImpellerCover
                ' The cover is skipped in the submerged and hover-tank views. The resource bitmap
                ' is released by Using right after it is drawn.
                If Submerged = False And hoverTank = False Then
                    Using cover As Bitmap = My.Resources.pmpfrm_diagramImpellerCover
                        g.DrawImage(cover, New Point(0, 0))
                    End Using
                End If
            Case pumpDiagramItem.pumpDiagramFlowForward 'straight arrow
            Case pumpDiagramItem.pumpDiagramFlowBack
            Case pumpDiagramItem.pumPDiagramFlowBoth
            Case pumpDiagramItem.pumpDiagramRotForward 'curved arrow
            Case pumpDiagramItem.pumpDiagramRotBack
            Case pumpDiagramItem.PumpDiagramRotBoth
            Case pumpDiagramItem.pumpDiagramValve
                ' Hovering while the valve option is unchecked shows a dashed preview valve;
                ' otherwise the solid valve is used. Each has a submerged variant whenever the
                ' tank is hovered or the submerged option is checked.
                If hoverValve = True And FRM_CloseVelocity.AFTChecked = 0 Then
                    If hoverTank = True Or FRM_SubmergedPump.AFTChecked = True Then
                        g.DrawImage(SubValveDash, 0, 0)
                    Else
                        g.DrawImage(valveDash, New Point(0, 0))
                    End If

                Else
                    If hoverTank = True Or FRM_SubmergedPump.AFTChecked = True Then
                        g.DrawImage(SubValve, 0, 0)
                    Else
                        g.DrawImage(valve, New Point(0, 0))
                    End If
                End If

        End Select


    End Sub

    ''' <summary>
    ''' Maps the category and valve settings to the active curve quadrants through ByRef flags. A
    ''' PAT uses quadrant 3 only. A valve with a numeric close velocity of 0 or more, or a
    ''' non-numeric one, gives quadrant 1 only. A negative close velocity gives quadrant 1 plus the
    ''' valve strip. No valve gives quadrants 1 and 2. In the negative-velocity and no-valve cases,
    ''' quadrants 3 and 4 are added together unless back rotation is prevented.
    ''' </summary>
    Private Sub GetActiveCurveQuadrants(ByRef Q1 As Boolean, ByRef Q2 As Boolean, ByRef Q2Valve As Boolean, ByRef Q3 As Boolean, ByRef Q4 As Boolean)
        Q2Valve = False
        If OPT_Category_PAT.Checked = True Then
            Q1 = False
            Q2 = False
            Q2Valve = False
            Q3 = True
            Q4 = False
        Else

            If FRM_CloseVelocity.AFTChecked = True Then 'valve
                ' IsNumeric is checked before CType, so empty or non-numeric text falls to the
                ' quadrant-1-only branch instead of failing the conversion. For example, "-0.5"
                ' counts as reverse flow and "0" as forward.
                If IsNumeric(TXT_CloseVelocity.Text) Then
                    If CType(TXT_CloseVelocity.Text, Double) >= 0 Then  'forward flow in valve at close velocity
                        Q1 = True
                        Q2 = False
                        Q2Valve = False
                        Q3 = False
                        Q4 = False
                    Else 'reverse flow
                        Q1 = True 'render forward flow anim if flow is performing work through pump
                        Q2 = False
                        Q2Valve = True 'render reverse flow anim if flow is cavitating in valve
                        If CHK_PreventBackRotation.Checked = True Then
                            Q3 = False
                            Q4 = False
                        Else
                            Q3 = True
                            Q4 = True
                        End If
                    End If
                Else 'no close velocity defined
                    Q1 = True
                    Q2 = False
                    Q2Valve = False
                    Q3 = False
                    Q4 = False
                End If
            Else 'no valve
                Q1 = True
                Q2 = True
                Q2Valve = False
                If CHK_PreventBackRotation.Checked Then
                    Q3 = False
                    Q4 = False
                Else
                    Q3 = True
                    Q4 = True
                End If
            End If

        End If

    End Sub
#End Region

#Region "Event Handlers"
    ''' <summary>
    ''' Any exception from DisposeControls is swallowed so closing the form is never blocked.
    ''' </summary>
    Private Sub FrmClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            DisposeControls(Me)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The hover setters only change a flag; DrawPumpDiagram reads it on its next call, and no
    ''' redraw happens here.
    ''' </summary>
    Private Sub FRM_CloseVelocityCHK_MouseEnter()
        hoverValve = True
    End Sub

    Private Sub FRM_CloseVelocityCHK_MouseLeave()
        hoverValve = False
    End Sub

    Private Sub FRM_ImpellerRatioCHK_MouseEnter()
        hoverImpeller = True
    End Sub

    Private Sub FRM_ImpellerRatioCHK_MouseLeave()
        hoverImpeller = False
    End Sub
    Private Sub FRM_SubmergedCHK_MouseEnter()
    End Sub

    ''' <summary>
    ''' Clearing hoverTank drops the dashed-tank preview the next time the diagram is drawn.
    ''' </summary>
    Private Sub FRM_SubmergedCHK_MouseLeave()
        hoverTank = False
    End Sub

    Private Sub TXT_Elevation_MouseEnter(sender As Object, e As EventArgs) Handles TXT_Elevation.MouseEnter
        hoverInletElev = True
    End Sub
    Private Sub TXT_Elevation_MouseLeave(sender As Object, e As EventArgs) Handles TXT_Elevation.MouseLeave
        hoverInletElev = False
    End Sub
    Private Sub TXT_ElevationOut_MouseEnter(sender As Object, e As EventArgs) Handles TXT_ElevationOut.MouseEnter
        hoverOutletElev = True
    End Sub
    Private Sub TXT_ElevationOut_MouseLeave(sender As Object, e As EventArgs) Handles TXT_ElevationOut.MouseLeave
        hoverOutletElev = False
    End Sub

    Private Sub TXT_SubmergedPressure_MouseEnter(sender As Object, e As EventArgs) Handles TXT_SubmergedPressure.MouseEnter
        hoverSubPress = True
    End Sub
    Private Sub TXT_SubmergedPressure_MouseLeave(sender As Object, e As EventArgs) Handles TXT_SubmergedPressure.MouseLeave
        hoverSubPress = False
    End Sub


    Private Sub TXT_SubmergedDepth_MouseEnter(sender As Object, e As EventArgs)
        hoverSubDepth = True
    End Sub
    Private Sub TXT_SubmergedDepth_MouseLeave(sender As Object, e As EventArgs)
        hoverSubDepth = False
    End Sub

#Region "Periodic Pressure Check Events"

    ''' <summary>
    ''' CheckedChanged also fires when the option is cleared, so the work runs only when Fixed
    ''' becomes checked. It turns the periodic layout off again and restores the steady-flow labels
    ''' and sizes.
    ''' </summary>
    Private Sub OPT_FixedCond_Fixed_CheckedChanged(sender As Object, e As EventArgs)
        If OPT_FixedCond_Fixed.Checked = False Then Exit Sub

        Call EnableTextBox(TXT_AssignedFlowPressure, True, False, False)
        TXT_AssignedFlowPressure.ReadOnly = False
        ' The highlight is toggled only when highlighting is on; the periodic handler always
        ' toggles it.
        If HighlightOn Then Call ToggleHighlightTwice()
        TXT_AssignedFlowPressure.ReadOnly = False

        LBL_AssignedFlowPressure.Text = "Steady Flow Rate:"

        OPT_Trans_vTime.Image = New Bitmap(My.Resources.pmpfrm_transTimeFlow)
        LBL_trans_vTime.Text = "Flow vs. Time"
        LBL_trans_vTime.Left = 102

        FRM_PeriodicGraph.Visible = False


        PNL_FixedCond_PeriodicControls.Visible = False

        FRM_PumpSizing.Height = 170
        FRM_AssignedFlowPressure.Height = 70

        ' Without slurry the group widths depend on GetAppNumber, with 335 when it returns 9 and
        ' 280 otherwise. Any slurry mode uses the wider 400 and 420.
        If SlurryMode = Workspace_Mod.slurry.none Then

            Dim appStem As String = ""
            If GetAppNumber(appStem) = 9 Then


                FRM_AssignedFlowPressure.Width = 335 'constant for pumps options
            Else
                FRM_AssignedFlowPressure.Width = 280 'constant for pumps options

            End If
            FRM_PumpSizing.Width = 300
        Else
            FRM_AssignedFlowPressure.Width = 400
            FRM_PumpSizing.Width = 420
        End If

        ' The submerged frame sits at 295 here, 48 pixels above its periodic position.
        FRM_SubmergedPump.Top = 295 '220 + 75

        ' The first transient grid is cleared only outside form loading, so loaded transient data
        ' survives. The headers are then reloaded for the new mode.
        If LoadFlag = False Then
            GRD_TransientData_FirstTransient.Clear()
        End If

        LoadTransientGridHeaders()
        UpdatePeriodicFlowGraph()

    End Sub
    ''' <summary>
    ''' The guard tests OPT_FixedCond_Periodic_Simple, so the handler only acts when that option
    ''' ends up checked.
    ''' </summary>
    Private Sub OPT_FixedCond_Periodic_CheckedChanged(sender As Object, e As EventArgs)
        If OPT_FixedCond_Periodic_Simple.Checked = False Then Exit Sub

        Call EnableTextBox(TXT_AssignedFlowPressure, True, False, False)
        TXT_AssignedFlowPressure.ReadOnly = False
        ToggleHighlightTwice() 'off and back on again to set to highlight text


        'common controls
        CMB_NumHeads.Items.Clear()
        ' Offers head counts of 1 to 10 as integers. The stored PD_NumHeads is selected when it is
        ' above −1, otherwise 1.
        For i As Integer = 1 To 10
            With CMB_NumHeads
                .Items.Add(i)
            End With
        Next

        'load default or previously used value
        If FormJctObj.JPump.PD_NumHeads > -1 Then
            CMB_NumHeads.SelectedItem = FormJctObj.JPump.PD_NumHeads
        Else
            CMB_NumHeads.SelectedItem = 1
        End If

        LBL_AssignedFlowPressure.Text = "Average Flow Rate:"
        TXT_AssignedFlowPressure.ReadOnly = False

        ' The "-No Fluid-" placeholder is cleared so an average flow rate can be typed.
        If TXT_AssignedFlowPressure.Text = "-No Fluid-" Then
            TXT_AssignedFlowPressure.Text = ""
        End If


        LBL_trans_vTime.Text = "Speed vs. Time"
        LBL_trans_vTime.Left = 97
        OPT_Trans_vTime.Image = My.Resources.pmpfrm_transTime
        FRM_PeriodicGraph.Visible = True

        'group 2
        PNL_FixedCond_PeriodicControls.Visible = True
        PNL_FixedCond_PeriodicControls.BringToFront()
        ' The periodic panel is placed relative to LBL_NominalEfficiency, 19 pixels lower and 3
        ' pixels left. Its child controls then get fixed offsets inside it.
        PNL_FixedCond_PeriodicControls.Location = LBL_NominalEfficiency.Location
        PNL_FixedCond_PeriodicControls.Top += 19
        PNL_FixedCond_PeriodicControls.Left -= 3
        LBL_FixedCond_NumHeads.Location = New Point(3, 4)
        CMB_NumHeads.Location = New Point(107, 1)
        LBL_FixedCond_PeriodicRPM.Location = New Point(3, 29)
        TXT_FixedCond_PeriodicRPM.Location = New Point(107, 26)
        LBL_FixedCond_PeriodicRPMUnits.Location = New Point(177, 29)
        LBL_FixedCond_NumHeads.Visible = True
        CMB_NumHeads.Visible = True
        LBL_FixedCond_PeriodicRPM.Visible = True
        TXT_FixedCond_PeriodicRPM.Visible = True
        LBL_FixedCond_PeriodicRPMUnits.Visible = True

        FRM_PumpSizing.Height = 215
        FRM_AssignedFlowPressure.Height = 115
        CMB_FixedCond_NomFlowSlurry.Visible = SlurryMode <> Workspace_Mod.slurry.none

        If SlurryMode = Workspace_Mod.slurry.none Then
            PNL_FixedCond_PeriodicControls.Width = 265 'constant
            FRM_AssignedFlowPressure.Width = 335 'constant
            FRM_PumpSizing.Width = 300
        Else
            PNL_FixedCond_PeriodicControls.Width = 385 'constant
            FRM_AssignedFlowPressure.Width = 400
            FRM_PumpSizing.Width = 420
        End If

        ' These heights (47, 118 and 218) replace the values assigned a few lines above.
        PNL_FixedCond_PeriodicControls.Height = 47
        FRM_AssignedFlowPressure.Height = 118
        FRM_PumpSizing.Height = 218

        FRM_PeriodicGraph.Top = FRM_PumpSizing.Top
        FRM_PeriodicGraph.Left = 377

        ' The periodic graph is narrower in settling slurry mode.
        If IsSettlingSlurryMode() = True Then
            FRM_PeriodicGraph.Width = 375 'vs 430
            GRA_Periodic.Width = 355 'vs 409
        Else
            FRM_PeriodicGraph.Width = 430 'vs 430
            GRA_Periodic.Width = 408 'vs 409
        End If

        ' The submerged frame moves down 48 pixels from its fixed-mode position of 295 to clear
        ' the taller group.
        FRM_SubmergedPump.Top = 343 '220 + 75 + 48

        ' Clears the grid only outside form loading and when header cell (0,2) does not already
        ' mention "Pump Speed". Data already in speed-versus-time form is kept. String.Contains
        ' compares ordinally, so Option Compare Text does not apply to it.
        If LoadFlag = False And GRD_TransientData_FirstTransient.TextMatrix(0, 2).Contains("Pump Speed") = False Then
            GRD_TransientData_FirstTransient.Clear()
        End If

        LoadTransientGridHeaders()
        UpdatePeriodicFlowGraph()

    End Sub
#End Region

#End Region

#Region "Conditional formatting"

    ''' <summary>
    ''' For series whose legend text is "SPC" or "4QC" (case-insensitive under Option Compare Text),
    ''' the legend marker becomes a 20×3 solid bar in the series colour. DisposeLegendMarkerImage
    ''' hands the new bitmap to the chart to dispose.
    ''' </summary>
    Private Sub GRA_Head_CustomDrawSeries(sender As Object, e As CustomDrawSeriesEventArgs)
        If e.LegendText = "SPC" Or e.LegendText = "4QC" Then
            Dim SmallRectangle As New Rectangle(0, 0, 20, 3)
            Dim bmp As New Bitmap(20, 3)

            Using g = System.Drawing.Graphics.FromImage(bmp)
                Dim _brush As Brush = New SolidBrush(e.LegendDrawOptions.Color)

                g.FillRectangle(_brush, SmallRectangle)
            End Using

            e.LegendMarkerImage = bmp
            e.DisposeLegendMarkerImage = True

        End If

    End Sub

#End Region
End Class
