' Localizes the caption and tooltip text of a graph control's menus, and sets and reports the zoom
' of diagram views. Zoom arrives either as a string (a preset label, "Fit", "0" or a numeric
' percentage) or as a step direction that moves through a fixed ladder of percentages. Both DoZoom
' overloads then call ZoomEnd, which copies the new scale onto the zoom trackbar of whichever form
' owns the view, and recenter on any selection. Zoomvalues is filled on the first stepwise call
' and reused after that. Option Compare Text makes string comparisons ignore case, so Select Case
' Zoom also matches "fit" or "FIT".
Option Compare Text

Imports CodeBase.GlobalDeclarations
Imports System.Data.SqlClient
Imports EGIS.ShapeFileLib
Imports System.Web
Imports AFT
Imports C1.C1Report
Imports System.Drawing.Printing
Imports Northwoods.Go
Imports ParametricDataDotNetStandard
Imports DevExpress.Utils.CodeParser
Imports DevExpress.XtraExport


Partial Friend Class MDI_Form
    Inherits System.Windows.Forms.Form

    '================================================================================
    '	Tool Bar and Menu Bar Control Objects
    '================================================================================



    Friend Function UpdateGraphMenus(ByVal gr As Graph_UC) As Boolean

        ' Each caption is looked up by its English text through GetLangString. The "..." or ":"
        ' suffix is added after translation, so it is not part of the lookup key. Any exception
        ' returns False, and items set before the failure keep their new text.
        Try
            gr.tb_Gr_Label.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Create Annotation", "", "", "", "", "", "") & "..."
            gr.tb_gr_Save.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Update Graph", "", "", "", "", "", "")
            gr.tb_gr_ShowData.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Show Data", "", "", "", "", "", "")
            gr.tb_GR_Copy.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "&Copy Graph Image", "", "", "", "", "", "")
            gr.tb_GR_CopyData.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Copy &X-Y Data", "", "", "", "", "", "")
            gr.cmFormat.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Format", "", "", "", "", "", "")
            gr.tb_gr_SaveAs.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Add Graph To List", "", "", "", "", "", "") & "..."
            gr.tb_GR_SelectGraphData.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Select &Graph Parameters", "", "", "", "", "", "") & "..."
            gr.tb_gr_LegendShowCheckMarks.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Show Check Boxes in Legend", "", "", "", "", "", "")
            gr.tb_gr_CrossHair.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Show Cross Hair", "", "", "", "", "", "")
            gr.tb_Gr_ShowJctOverlay.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Show Junction Locations", "", "", "", "", "", "")

            gr.tb_GR_Legend.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Show Legend", "", "", "", "", "", "")
            gr.tb_gr_ShowPointMarkers.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Show Point Markers", "", "", "", "", "", "")
            gr.tb_gr_ShowRangeFinder.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Show Range Finder", "", "", "", "", "", "")
            ' The zoom item shows only the short "100%" label, while its tooltip carries the
            ' longer "Zoom 100%" text.
            gr.tb_gr_Zoom100.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "100%", "", "", "", "", "", "")
            gr.tb_gr_Zoom100.ToolTipText = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Zoom 100%", "", "", "", "", "", "")
            ' This later assignment is the caption tb_gr_Save keeps.
            gr.tb_gr_Save.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Update Current Graph in List", "", "", "", "", "", "") & ":"
            gr.cmGraph.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Graph Options", "", "", "", "", "", "")

            gr.tb_gr_SaveOverwrite.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Replace Graph in List", "", "", "", "", "", "") & ":"
            gr.tb_gr_FormatQuick.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Quick Graph Formatting", "", "", "", "", "", "") & "..."
            gr.tb_Gr_FmtTitle.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Graph Title", "", "", "", "", "", "") & "..."
            gr.tb_Gr_FmtAxisX.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "X-Axis", "", "", "", "", "", "") & "..."
            gr.tb_gr_FmtAxisY.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Y-Axis", "", "", "", "", "", "") & "..."
            gr.tb_gr_FmtAxisY2.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Y-Axis (Secondary)", "", "", "", "", "", "") & "..."
            gr.tb_gr_FmtLegend.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Legend Location/Font Size", "", "", "", "", "", "") & "..."
            gr.tb_gr_FmtPlotLines.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Plot Lines/Legend Text", "", "", "", "", "", "") & "..."
            gr.tb_gr_FontGet.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Set Graph Font Style", "", "", "", "", "", "") & "..."
            gr.tb_ResetLast.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Reset to Last Format", "", "", "", "", "", "")
            gr.tb_ResetDefault.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Reset to Default Format", "", "", "", "", "", "")
            gr.tb_gr_FormatDetail.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Detailed Graph Formatting", "", "", "", "", "", "") & "..."
            gr.tb_gr_TimeShow.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Show Time", "", "", "", "", "", "")
            gr.tb_GR_SelectGraphData.ToolTipText = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Select Graph Parameters", "", "", "", "", "", "") & "..."
            gr.tb_Gr_Label.ToolTipText = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Create Annotation", "", "", "", "", "", "") & "..."
            gr.tb_gr_SaveAs.ToolTipText = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Add Graph To List", "", "", "", "", "", "") & "..."
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Preset labels set an exact scale. "Fit" fits the content, "0" shrinks by 10%, and any other
    ''' string is read as a percentage.
    ''' </summary>
    Friend Sub DoZoom(ByVal Zoom As String, ByVal vw As AFTDiagram)
        '================================================================================
        ' Set the diagram zoom according to the drop down box value selected
        '================================================================================

        Try

            Select Case Zoom
                Case "100%", "Normal Size" : vw.DocScale = 1
                Case "75%" : vw.DocScale = 0.75
                Case "50%" : vw.DocScale = 0.5
                Case "25%" : vw.DocScale = 0.25
                ' Fit recomputes the content bounds and then widens them before fitting.
                Case "Fit"
                    'get current bounds of the document
                    vw.Document.Bounds = vw.ComputeDocumentBounds


                    'add 10% to the lower edge of the rectangle 
                    vw.Document.Bounds = New RectangleF(0, 0, CSng(vw.Document.Bounds.Right + (vw.Document.Bounds.Right * 0.1)), CSng(vw.Document.Bounds.Bottom + (vw.Document.Bounds.Bottom * 0.1)))

                    vw.RescaleToFit()
                    vw.RescaleToFit()
                ' "0" scales geometrically from the current value, so 0.5 becomes 0.45. It has no
                ' floor.
                Case "0"
                    vw.DocScale = vw.DocScale * 0.9

                Case Else
                    'block of code to control if that zoom got smaller than 1% then when the user clicks zoom in limit travel distance
                    Try
                        ' When the scale is already under 1%, "2" grows it by 10% instead of
                        ' jumping to 2%. A scale of 0.005 becomes 0.0055.
                        If Zoom = "2" And vw.DocScale < 0.01 Then
                            vw.DocScale = vw.DocScale * 1.1
                        Else
                            ' "150" gives 1.5. A non-numeric string makes CSng throw; the inner
                            ' Catch ignores it, so the scale stays unchanged but ZoomEnd still
                            ' runs.
                            vw.DocScale = CSng(Zoom) / 100 'convert the zoom % into a percent by dividing by 100 
                        End If

                    Catch ex As Exception
                    End Try

            End Select

            ' Keeps the owning form's trackbar in step with the scale just set.
            Call ZoomEnd(vw)

            Try
                ' Fit skips recentering so the fitted view is not shifted. Any error from
                ' recentering is ignored.
                If vw.Selection.Count > 0 And Zoom <> "Fit" Then
                    vw.AFTSetCenter(AFTDiagram.AFTSetCenterEnum.SelectionNoRescale, New Point(0, 0)) 'selection
                End If
            Catch
            End Try

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' A direction of 1 steps in, -1 steps out and 0 resets to 100%. Zoomvalues holds the ladder: 1
    ''' to 15 in steps of 1, 20 to 50 in steps of 5, then 60 to 190 in steps of 10. Only its values
    ''' are searched here, through ContainsValue.
    ''' </summary>
    Friend Sub DoZoom(ByVal direction As Integer, ByVal vw As AFTDiagram)
        If Zoomvalues.Count = 0 Then
            Zoomvalues.Add(-26, 1)
            Zoomvalues.Add(-25, 2)
            Zoomvalues.Add(-24, 3)
            Zoomvalues.Add(-23, 4)
            Zoomvalues.Add(-22, 5)
            Zoomvalues.Add(-21, 6)
            Zoomvalues.Add(-20, 7)
            Zoomvalues.Add(-19, 8)
            Zoomvalues.Add(-18, 9)
            Zoomvalues.Add(-17, 10)
            Zoomvalues.Add(-16, 11)
            Zoomvalues.Add(-15, 12)
            Zoomvalues.Add(-14, 13)
            Zoomvalues.Add(-13, 14)
            Zoomvalues.Add(-12, 15)
            Zoomvalues.Add(-11, 20)
            Zoomvalues.Add(-10, 25)
            Zoomvalues.Add(-9, 30)
            Zoomvalues.Add(-8, 35)
            Zoomvalues.Add(-7, 40)
            Zoomvalues.Add(-6, 45)
            Zoomvalues.Add(-5, 50)
            Zoomvalues.Add(-4, 60)
            Zoomvalues.Add(-3, 70)
            Zoomvalues.Add(-2, 80)
            Zoomvalues.Add(-1, 90)
            Zoomvalues.Add(0, 100)
            Zoomvalues.Add(1, 110)
            Zoomvalues.Add(2, 120)
            Zoomvalues.Add(3, 130)
            Zoomvalues.Add(4, 140)
            Zoomvalues.Add(5, 150)
            Zoomvalues.Add(6, 160)
            Zoomvalues.Add(7, 170)
            Zoomvalues.Add(8, 180)
            Zoomvalues.Add(9, 190)
        End If
        ' After a reset, neither step branch runs, so the scale stays at 100%. Any other direction
        ' leaves the scale unchanged, but the trackbar sync and recentering still happen.
        If direction = 0 Then
            vw.DocScale = 1
        End If
        Dim zooming As Boolean = False
        ' The current scale as a whole percent, rounded by CInt. A scale of 0.634 gives 63.
        Dim newvalue As Single = CInt((vw.DocScale * 100))
        If direction = 1 Then
            ' Below 1% the whole percent would round to 0, so the scale grows geometrically
            ' instead of snapping to a ladder value.
            If vw.DocScale < 0.01 And vw.DocScale > 0 Then
                vw.DocScale = vw.DocScale * 1.1
                zooming = True
            Else
                ' Scans upward from one above the current percent until it reaches a ladder value.
                ' 63 checks 64 through 70 and stops at 0.70. From 0, the scan finds 1 and sets
                ' 0.01.
                newvalue = newvalue + 1
                While zooming = False
                    If Zoomvalues.ContainsValue(CInt(newvalue)) Then
                        vw.DocScale = newvalue * 0.01
                        zooming = True
                    End If
                    ' Above 190 no ladder value exists, so the scan runs until it passes 200. Any
                    ' start above 190% therefore lands at exactly 2.
                    If newvalue > 200 Then
                        vw.DocScale = 2
                        zooming = True
                    End If
                    newvalue = newvalue + 1
                End While
            End If
        ElseIf direction = -1 Then

            ' At or below 1%, zooming out shrinks by 10%, so the scale can go on falling below
            ' 0.01.
            If vw.DocScale <= 0.01 And vw.DocScale > 0 Then
                vw.DocScale = vw.DocScale * 0.9
                zooming = True
            Else
                ' Scans downward to the next lower ladder value, so 63 lands on 0.60. If the scan
                ' passes 0 without a match, the scale is clamped to 0.01. A DocScale of exactly 0
                ' ends up there too.
                newvalue = newvalue - 1
                While zooming = False
                    If Zoomvalues.ContainsValue(CInt(newvalue)) Then
                        vw.DocScale = newvalue * 0.01
                        zooming = True
                    End If
                    If newvalue < 0 Then
                        vw.DocScale = 0.01
                        zooming = True
                    End If
                    newvalue = newvalue - 1
                End While
            End If
        End If
        ' Same sync as the string overload. Here recentering happens whenever something is
        ' selected.
        Call ZoomEnd(vw)
        Try
            If vw.Selection.Count > 0 Then
                vw.AFTSetCenter(AFTDiagram.AFTSetCenterEnum.SelectionNoRescale, New Point(0, 0)) 'selection
            End If
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Identifies the owning form by comparing control names. Views that belong to neither diagram
    ''' are ignored.
    ''' </summary>
    Friend Sub ZoomEnd(ByVal vw As GoView)
        ' Both forms must exist, because the Catch below writes to both of them.
        If (Not FORMWorkspace Is Nothing) AndAlso (Not FORMVisual Is Nothing) Then
            Try
                Try

                    If vw.Name = FORMWorkspace.DiagramWS.Name Then
                        ' The enable flag is False only while EditValue is written, and is
                        ' restored to True right after.
                        FORMWorkspace.tb_ZoomGlobalTrackEnable = False

                        ' Any scale under 1% is shown as 1. Otherwise the value is written only
                        ' when it differs, as a whole percent: a scale of 1.25 shows 125.
                        If vw.DocScale < 0.01 Then
                            FORMWorkspace.tb_ZoomGlobalTrack.EditValue = 1
                        ElseIf FORMWorkspace.tb_ZoomGlobalTrack.EditValue <> CInt(vw.DocScale * 100) Then
                            FORMWorkspace.tb_ZoomGlobalTrack.EditValue = CInt(vw.DocScale * 100)
                        End If

                        FORMWorkspace.tb_ZoomGlobalTrackEnable = True
                    ElseIf vw.Name = FORMVisual.DiagramVR.Name Then

                        FORMVisual.tb_ZoomGlobalTrackEnable = False

                        If vw.DocScale < 0.01 Then
                            FORMVisual.tb_ZoomGlobalTrack.EditValue = 1
                        ElseIf FORMVisual.tb_ZoomGlobalTrack.EditValue <> CInt(vw.DocScale * 100) Then
                            FORMVisual.tb_ZoomGlobalTrack.EditValue = CInt(vw.DocScale * 100)
                        End If

                        FORMVisual.tb_ZoomGlobalTrackEnable = True
                    End If

                Catch ex As Exception
                    ' Both flags are restored whichever view matched, so an exception never leaves
                    ' either trackbar flag off.
                    FORMWorkspace.tb_ZoomGlobalTrackEnable = True
                    FORMVisual.tb_ZoomGlobalTrackEnable = True
                End Try

            Finally
            End Try



        End If


    End Sub

End Class
