' Builds a read-only results picture in the form's GoView1 diagram, either for one pipe's heat
' transfer or for one fan or compressor junction, and then sizes the form around it. A caller
' chooses the picture by calling SetupPipeHeatTransfer or SetupPumpData. Each one works out
' display units, reads and formats the values, places GoDiagram shapes and texts with explicit
' pixel arithmetic, sets Me.Width and Me.Height from the placed objects, and ends by calling
' LockDownAllObjs. Neither setup clears GoView1.Document, so each is meant to run once, on a form
' whose document does not yet hold a diagram. The Close, Print and Copy buttons then act on
' whatever the document holds.
Option Explicit On
Imports Northwoods.Go
Imports Northwoods.Go.Draw
Imports System.Drawing.Drawing2D
''' <summary>
''' Dialog holding a single GoView1 diagram. The two Setup methods are alternative entry points, and
''' FormUsage records which of them ran.
''' </summary>
Friend Class ResultsDiagram_Form

    ''' <summary>
    ''' Set to the matching enum value at the start of each Setup method, so it records which of the
    ''' two diagrams the form was built for.
    ''' </summary>
    Private FormUsage As formusageEnum

    ''' <summary>
    ''' The two kinds of diagram this form can hold, one for each Setup method.
    ''' </summary>
    Private Enum formusageEnum
        formusagePipeHeatTransfer
        formusagePump
    End Enum

    ''' <summary>
    ''' Pixel allowance added to the computed form height by both Setup methods, together with a
    ''' further 60, to leave room below the diagram.
    ''' </summary>
    Private ButtonPanelHeight As Integer = 70

#Region " Form Procedures "
    ''' <summary>
    ''' Draws a side-view cylinder of the pipe with inlet and outlet P, Po and T labels and the flow
    ''' values. Below it come two concentric cross-sections, inlet on the left and outlet on the
    ''' right, with one leader line and value per layer: bulk fluid, inner wall, outer wall and up
    ''' to three insulation layers. Layout runs in a fixed order: measure the widest strings, derive
    ''' InletLeft so the left-hand text fits, nest the rings, then place every label relative to
    ''' ring edges and centre lines. LocalPipeIndex is used only to fetch results and the pipe's
    ''' name.
    ''' </summary>
    Friend Sub SetupPipeHeatTransfer(ByVal LocalPipeIndex As Integer)
        ' Fixed ring geometry in pixels. The fluid disc is 60 across, the wall adds 10 on each
        ' side and each insulation layer adds 20 on each side, so outer diameters run 60, 80, 120,
        ' 160 and 200 as layers are added.
        Dim PipeDiameter As Integer = 60
        Dim WallThickness As Integer = 10
        Dim InsulThickness As Integer = 20
        Dim CylinderTop As Integer = 80
        Dim InletLeft As Integer
        ' SectionTop is the top of the outermost ring of both cross-sections. The side-view
        ' cylinder sits above it, from CylinderTop 80 down to 180.
        Dim SectionTop As Integer = 280
        Dim OutletLeft As Integer
        Dim OutletTop As Integer = SectionTop
        Dim ColumnSpacing As Integer = 40
        Dim LeftOfText As Integer = 40
        Dim CaptionWidth As Integer = 80
        Dim ArrowGap As Integer = 3
        Dim MinorStrokeLength As Integer = 8
        Dim MajorStrokeLength As Integer = 10
        Dim TextOffset As Integer = 15
        ' Indexes 0..5 hold the inlet strings in row order: bulk fluid, inner wall, outer wall,
        ' insulation 1, 2 and 3, matching the row each is drawn on. ParamValueString holds the
        ' outlet strings in the same order.
        Dim PipeResultsString(5) As String
        Dim InletFluidLeft, InletFluidTop, InletFluidDiameter, InletWallLeft, InletWallTop, InletWallDiameter As Integer
        Dim InletInsul1Left, InletInsul1Top, Insul1Diameter, InletInsul2Left, InletInsul2Top, Insul2Diameter As Integer
        Dim InletInsul3Left, InletInsul3Top, Insul3Diameter As Integer
        Dim ParamValueString(5) As String
        Dim OutletFluidLeft, OutletFluidTop, OutletFluidDiameter, OutletWallLeft, OutletWallTop, OutletWallDiameter As Integer
        Dim OutletInsul1Left, OutletInsul1Top, OutletInsul1Diameter, OutletInsul2Left, OutletInsul2Top, OutletInsul2Diameter As Integer
        Dim OutletInsul3Left, OutletInsul3Top, OutletInsul3Diameter As Integer
        Dim MaxDiameter, InletRight, OutletOuterLeft, InletCenterX, OutletCenterX As Integer
        Dim AverageTempAmbF As String
        Dim AverageTempAmbUnit As String
        Dim i As Integer
        Dim NumInsulLayers As Integer
        Dim FlowDirection As Integer = 1

        FormUsage = formusageEnum.formusagePipeHeatTransfer

        Dim ArrowNeg As Integer
        Dim NumItems As Integer
        Dim MinNumber As Double
        Dim MaxNumber As Double
        Dim JunctionInterm As Integer
        Dim MaxTextWidth As Integer
        Dim MeasureText As GoText
        Dim PipeCylinder As GoCylinder
        Dim FlowArrow As GoStroke
        Dim InletPText, InletPoText, InletTText, OutletPText, OutletPoText, OutletTText As GoText
        Dim VolFlowText, MassFlowText, AverageTempAmb, CaptionText, PipeTitle As GoText
        Dim InletInsul3Section, InletInsul2Section, InletInsul1Section, InletWallSection, InletFluidSection As GoEllipse
        Dim OutletInsul3Section, OutletInsul2Section, OutletInsul1Section, OutletWallSection, OutletFluidSection As GoEllipse
        Dim InletXTedit, OutletTedit As GoText

        'set caption
        Me.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "Pipe Heat Transfer Results Diagram", "", "", "", "", "", "")

        ' Only slots 1..8 of these arrays are used. Param(i) picks the pipe output parameter for
        ' slot i. The labels drawn later show slots 1..6 as inlet P, outlet P, inlet Po, outlet
        ' Po, inlet T and outlet T, slot 7 as mass flow and slot 8 as volume flow average.
        Dim Param(10) As Integer
        Dim PipeUnitText(10) As String
        Dim PipeResultsValue(10) As Double
        Dim FormattedValue(10) As String
        Dim MaxMinValues(4) As Double

        NumItems = 8
        Param(1) = 8
        Param(2) = 9
        Param(3) = 11
        Param(4) = 12
        Param(5) = 32
        Param(6) = 33
        Param(7) = 4
        Param(8) = 3
        ' Unit text per slot. A parameter that uses units takes the unit of its entry in the pipe
        ' display order when GetOutputParameterOrder returns a positive position, and otherwise
        ' the preferred unit for its unit type. A unitless parameter gets the literal "None".
        For i = 1 To NumItems
            If PipeOutputParams(Param(i)).UsesUnits Then
                JunctionInterm = Output_Mod.GetOutputParameterOrder(objtypesEnum.objtypePipe, Param(i))
                If JunctionInterm > 0 Then
                    PipeUnitText(i) = OutputData.DisplayOrderPipe(JunctionInterm).OutputDisplayUnits
                Else
                    PipeUnitText(i) = ParameterData.PreferredUnits(PipeOutputParams(Param(i)).UnitType)
                End If
            Else
                PipeUnitText(i) = "None"
            End If
        Next i

        ' Everything drawn afterwards depends on what this call leaves in its arguments:
        ' NumInsulLayers, the six inlet and six outlet layer strings, the ambient temperature text
        ' and unit, and PipeResultsValue(1..8) in the units chosen above.
        GetPipeHTResultStrings(LocalPipeIndex, NumInsulLayers, PipeResultsString, ParamValueString, AverageTempAmbF, AverageTempAmbUnit, NumItems, Param, PipeUnitText, PipeResultsValue)

        ' Compares the outlet bulk-fluid string with the inlet one as numbers. ArrowNeg is 1 only
        ' when the outlet value is strictly greater; equal values give -1. It is used only to pick
        ' the colour order of the cylinder.
        If CommonNumbers.CSingle(ParamValueString(0), False, False) > CommonNumbers.CSingle(PipeResultsString(0), False, False) Then
            ArrowNeg = 1
        Else
            ArrowNeg = -1
        End If

        'Find Max/min data for pressures
        For i = 1 To 4
            MaxMinValues(i) = PipeResultsValue(i)
        Next i
        ' The four pressures (inlet and outlet P and Po) go through
        ' Find_MaxMin_AbsoluteValues_In_Array together, so FormattedNumber gets one shared min/max
        ' range for all four and they come out in a consistent format.
        Find_MaxMin_AbsoluteValues_In_Array(MaxMinValues, 4, MinNumber, MaxNumber)

        For i = 1 To 4
            FormattedValue(i) = FormattedNumber(PipeResultsValue(i), MinNumber, MaxNumber, OutputData.Digits)
        Next i

        'Find Max/min data for temperatures
        For i = 5 To 6
            ' The temperatures reuse slots 1 and 2 of MaxMinValues, and the count passed below is
            ' 2, while slots 3 and 4 still hold the pressures from the previous pass.
            MaxMinValues(i - 4) = PipeResultsValue(i)
        Next i
        Find_MaxMin_AbsoluteValues_In_Array(MaxMinValues, 2, MinNumber, MaxNumber)

        For i = 5 To 6
            FormattedValue(i) = FormattedNumber(PipeResultsValue(i), MinNumber, MaxNumber, OutputData.Digits)
        Next i
        ' Mass flow and volume flow are each formatted with their own value as both min and max,
        ' so neither shares a range with any other number.
        FormattedValue(7) = FormattedNumber(PipeResultsValue(7), PipeResultsValue(7), PipeResultsValue(7), OutputData.Digits)
        FormattedValue(8) = FormattedNumber(PipeResultsValue(8), PipeResultsValue(8), PipeResultsValue(8), OutputData.Digits)

        'determine the longest string
        MaxTextWidth = 0
        ' A temporary auto-resizing GoText is added to the document only so its Width reports the
        ' rendered width of each candidate string. It is removed again before any visible object
        ' is built.
        MeasureText = New GoText
        GoView1.Document.Add(MeasureText)
        MeasureText.AutoResizes = True
        For i = 0 To 5
            MeasureText.Text = PipeResultsString(i)
            If MeasureText.Width > MaxTextWidth Then
                MaxTextWidth = CInt(MeasureText.Width)
            End If
            MeasureText.Text = ParamValueString(i)
            If MeasureText.Width > MaxTextWidth Then
                MaxTextWidth = CInt(MeasureText.Width)
            End If
        Next i
        ' LeftOfText becomes the width of the widest of the twelve layer strings. It is reused
        ' below as the fixed width of every inlet and outlet label column, and twice in the gap
        ' between the two cross-sections.
        LeftOfText = MaxTextWidth

        'now find the value string
        MaxTextWidth = 0
        For i = 1 To NumItems
            ' Each of the eight values is measured with a fixed "XXX = " prefix ahead of the value
            ' and its unit, the same shape as the "P = ..." inlet labels that must fit to the left
            ' of the pipe.
            MeasureText.Text = "XXX = " + FormattedValue(i) + " " + PipeUnitText(i)
            If MeasureText.Width > MaxTextWidth Then
                MaxTextWidth = CInt(MeasureText.Width)
            End If
        Next i

        ' Chooses InletLeft so that InletCenterX, computed later, lands at MaxTextWidth + 2 *
        ' MajorStrokeLength whatever the layer count, because the fluid centre lies
        ' NumInsulLayers*20 + 10 + 30 right of the outer ring's left edge. Example: a widest value
        ' text of 150 px with two layers gives 150 + 20 - 40 - 10 - 30 = 90. The rings nest to a
        ' fluid left of 140 and a centre of 170, so the widest inlet label starts at 170 - 15 -
        ' 150 = 5.
        MaxTextWidth = CInt(MaxTextWidth + 2 * MajorStrokeLength - NumInsulLayers * InsulThickness - WallThickness - PipeDiameter / 2)
        InletLeft = MaxTextWidth

        ' Removing the measuring text here keeps it out of the picture. Its results survive only
        ' in LeftOfText and InletLeft.
        GoView1.Document.Remove(MeasureText)

        'set the diameters of the pipe and insulation layers
        InletFluidDiameter = PipeDiameter
        OutletFluidDiameter = InletFluidDiameter
        InletWallDiameter = InletFluidDiameter + 2 * WallThickness
        OutletWallDiameter = InletWallDiameter
        MaxDiameter = OutletWallDiameter
        ' The >= tests make the layer count cumulative: two layers build layers 1 and 2, three
        ' build all three.
        If NumInsulLayers >= 1 Then
            Insul1Diameter = InletWallDiameter + 2 * InsulThickness
            MaxDiameter = Insul1Diameter
        Else
            Insul1Diameter = 0
        End If
        OutletInsul1Diameter = Insul1Diameter
        If NumInsulLayers >= 2 Then
            Insul2Diameter = Insul1Diameter + 2 * InsulThickness
            MaxDiameter = Insul2Diameter
        Else
            Insul2Diameter = 0
        End If
        OutletInsul2Diameter = Insul2Diameter
        If NumInsulLayers >= 3 Then
            Insul3Diameter = Insul2Diameter + 2 * InsulThickness
            MaxDiameter = Insul3Diameter
        Else
            Insul3Diameter = 0
        End If
        OutletInsul3Diameter = Insul3Diameter

        'set location variables
        OutletLeft = InletLeft + MaxDiameter + 2 * ColumnSpacing + 2 * MinorStrokeLength + 2 * LeftOfText + CaptionWidth
        ' Rings are positioned from the outside in. The outermost slot starts at InletLeft and
        ' SectionTop, and each layer that exists pushes the next one in by its thickness on both
        ' left and top, which keeps every ring concentric. A missing layer takes its outer
        ' neighbour's corner, so with no insulation the wall ring starts at InletLeft.
        InletInsul3Left = InletLeft
        InletInsul3Top = SectionTop
        OutletInsul3Left = OutletLeft
        OutletInsul3Top = OutletTop
        If Insul3Diameter > 0 Then
            InletInsul2Left = InletInsul3Left + InsulThickness
            InletInsul2Top = InletInsul3Top + InsulThickness
            OutletInsul2Left = OutletInsul3Left + InsulThickness
            OutletInsul2Top = OutletInsul3Top + InsulThickness
        Else
            InletInsul2Left = InletInsul3Left
            InletInsul2Top = InletInsul3Top
            OutletInsul2Left = OutletInsul3Left
            OutletInsul2Top = OutletInsul3Top
        End If
        If Insul2Diameter > 0 Then
            InletInsul1Left = InletInsul2Left + InsulThickness
            InletInsul1Top = InletInsul2Top + InsulThickness
            OutletInsul1Left = OutletInsul2Left + InsulThickness
            OutletInsul1Top = OutletInsul2Top + InsulThickness
        Else
            InletInsul1Left = InletInsul2Left
            InletInsul1Top = InletInsul2Top
            OutletInsul1Left = OutletInsul2Left
            OutletInsul1Top = OutletInsul2Top
        End If
        If Insul1Diameter > 0 Then
            InletWallLeft = InletInsul1Left + InsulThickness
            InletWallTop = InletInsul1Top + InsulThickness
            OutletWallLeft = OutletInsul1Left + InsulThickness
            OutletWallTop = OutletInsul1Top + InsulThickness
        Else
            InletWallLeft = InletInsul1Left
            InletWallTop = InletInsul1Top
            OutletWallLeft = OutletInsul1Left
            OutletWallTop = OutletInsul1Top
        End If
        ' The fluid disc always sits WallThickness inside the wall ring, on both axes.
        InletFluidLeft = InletWallLeft + WallThickness
        InletFluidTop = InletWallTop + WallThickness
        ' InletCenterX and OutletCenterX are the vertical centre lines of the two cross-sections.
        ' The cylinder, the arrow, the flow texts, the captions and every leader line are placed
        ' from them.
        InletCenterX = CInt(InletFluidLeft + InletFluidDiameter / 2)
        OutletFluidLeft = OutletWallLeft + WallThickness
        OutletFluidTop = OutletWallTop + WallThickness
        OutletCenterX = CInt(OutletFluidLeft + OutletFluidDiameter / 2)
        ' InletRight is the right edge, and OutletOuterLeft the left edge, of the outermost ring
        ' that exists. The label columns are measured from these edges. OutletOuterLeft always
        ' equals OutletLeft, because the inward offsets move only inner rings.
        If Insul3Diameter > 0 Then
            InletRight = InletInsul3Left + Insul3Diameter
            OutletOuterLeft = OutletInsul3Left
        ElseIf Insul2Diameter > 0 Then
            InletRight = InletInsul2Left + Insul2Diameter
            OutletOuterLeft = OutletInsul2Left
        ElseIf Insul1Diameter > 0 Then
            InletRight = InletInsul1Left + Insul1Diameter
            OutletOuterLeft = OutletInsul1Left
        Else
            InletRight = InletWallLeft + InletWallDiameter
            OutletOuterLeft = OutletWallLeft
        End If

        'make the side view of the pipe
        PipeCylinder = New GoCylinder
        GoView1.Document.Add(PipeCylinder)
        ' ArrowNeg swaps the outer gradient colours. Red is BrushColor and dark blue is
        ' BrushForeColor when the outlet bulk value exceeds the inlet one, and the reverse
        ' otherwise; light cyan stays the middle colour. BrushStyle is set from a raw numeric
        ' code.
        If ArrowNeg = 1 Then
            PipeCylinder.BrushColor = Color.Red
            PipeCylinder.BrushMidColor = Color.LightCyan
            PipeCylinder.BrushForeColor = Color.DarkBlue
        Else
            PipeCylinder.BrushColor = Color.DarkBlue
            PipeCylinder.BrushMidColor = Color.LightCyan
            PipeCylinder.BrushForeColor = Color.Red
        End If
        PipeCylinder.BrushStyle = CType(7, GoBrushStyle)
        PipeCylinder.PenWidth = 2
        PipeCylinder.Left = InletCenterX
        PipeCylinder.Width = OutletCenterX - InletCenterX
        PipeCylinder.Top = CylinderTop
        PipeCylinder.Height = 100
        PipeCylinder.Orientation = Windows.Forms.Orientation.Horizontal
        PipeCylinder.MinorRadius = 15.5
        PipeCylinder.Selectable = False

        'make the flow arrow
        FlowArrow = New GoStroke
        GoView1.Document.Add(FlowArrow)
        ' The arrow is a 100 px horizontal stroke centred between the two centre lines at the
        ' cylinder's mid-height (80 + 100/2 = 130). The flow texts are then stacked relative to
        ' the arrow's bounds.
        FlowArrow.AddPoint(CSng((InletCenterX + OutletCenterX) / 2 - 50), CylinderTop + PipeCylinder.Height / 2)
        FlowArrow.AddPoint(CSng((InletCenterX + OutletCenterX) / 2 + 50), CylinderTop + PipeCylinder.Height / 2)
        If FlowDirection = 1 Then
            FlowArrow.ToArrow = True
            FlowArrow.ToArrowFilled = True
            FlowArrow.ToArrowLength = 20
            FlowArrow.ToArrowShaftLength = 15
            FlowArrow.ToArrowWidth = 15
        Else
            FlowArrow.FromArrow = True
            FlowArrow.FromArrowFilled = True
            FlowArrow.FromArrowLength = 20
            FlowArrow.FromArrowShaftLength = 15
            FlowArrow.FromArrowWidth = 15
        End If
        FlowArrow.Selectable = False

        'inlet values
        InletPText = New GoText
        GoView1.Document.Add(InletPText)
        ' The three inlet labels are right-aligned to a point TextOffset left of the inlet centre
        ' line. They are stacked at -1.5, -0.5 and +0.5 line heights from the cylinder mid-height,
        ' so the block of three is centred on it. Each unit comes from GetCustomDisplayUnit, using
        ' the slot's unit type and unit text.
        InletPText.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "P", "", "", "", "", "", "") + " = " + FormattedValue(1) + " " + Units_Mod.GetCustomDisplayUnit(PipeOutputParams(Param(1)).UnitType, PipeUnitText(1))
        InletPText.Left = InletCenterX - TextOffset - InletPText.Width
        InletPText.Top = CSng(CylinderTop + PipeCylinder.Height / 2 - 1.5 * InletPText.Height)
        InletPText.Selectable = False

        InletPoText = New GoText
        GoView1.Document.Add(InletPoText)
        InletPoText.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "Po", "", "", "", "", "", "") + " = " + FormattedValue(3) + " " + Units_Mod.GetCustomDisplayUnit(PipeOutputParams(Param(3)).UnitType, PipeUnitText(3))
        InletPoText.Left = InletCenterX - TextOffset - InletPoText.Width
        InletPoText.Top = CSng(CylinderTop + PipeCylinder.Height / 2 - 0.5 * InletPoText.Height)
        InletPoText.Selectable = False

        InletTText = New GoText
        GoView1.Document.Add(InletTText)
        InletTText.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "T", "", "", "", "", "", "") + " = " + FormattedValue(5) + " " + Units_Mod.GetCustomDisplayUnit(PipeOutputParams(Param(5)).UnitType, PipeUnitText(5))
        InletTText.Left = InletCenterX - TextOffset - InletTText.Width
        InletTText.Top = CSng(CylinderTop + PipeCylinder.Height / 2 + 0.5 * InletTText.Height)
        InletTText.Selectable = False

        'outlet values
        OutletPText = New GoText
        GoView1.Document.Add(OutletPText)
        ' Outlet labels start TextOffset right of the outlet centre line and copy the Top of the
        ' matching inlet label, so the P, Po and T rows line up across the pipe.
        OutletPText.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "P", "", "", "", "", "", "") + " = " + FormattedValue(2) + " " + Units_Mod.GetCustomDisplayUnit(PipeOutputParams(Param(2)).UnitType, PipeUnitText(2))
        OutletPText.Left = OutletCenterX + TextOffset
        OutletPText.Top = InletPText.Top
        OutletPText.Selectable = False

        OutletPoText = New GoText
        GoView1.Document.Add(OutletPoText)
        OutletPoText.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "Po", "", "", "", "", "", "") + " = " + FormattedValue(4) + " " + Units_Mod.GetCustomDisplayUnit(PipeOutputParams(Param(4)).UnitType, PipeUnitText(4))
        OutletPoText.Left = OutletCenterX + TextOffset
        OutletPoText.Top = InletPoText.Top
        OutletPoText.Selectable = False

        OutletTText = New GoText
        GoView1.Document.Add(OutletTText)
        OutletTText.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "T", "", "", "", "", "", "") + " = " + FormattedValue(6) + " " + Units_Mod.GetCustomDisplayUnit(PipeOutputParams(Param(6)).UnitType, PipeUnitText(6))
        OutletTText.Left = OutletCenterX + TextOffset
        OutletTText.Top = InletTText.Top
        OutletTText.Selectable = False

        'flow values above and below the arrow
        VolFlowText = New GoText
        GoView1.Document.Add(VolFlowText)
        ' Volume flow sits 12 px above the arrow and mass flow 12 px below it. Both are centred
        ' between the centre lines by subtracting half of their own measured width.
        VolFlowText.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "Volume Flow Average", "", "", "", "", "", "") + " = " + FormattedValue(8) + " " + Units_Mod.GetCustomDisplayUnit(PipeOutputParams(Param(8)).UnitType, PipeUnitText(8))
        VolFlowText.Left = CSng((InletCenterX + OutletCenterX) / 2 - VolFlowText.Width / 2)
        VolFlowText.Top = FlowArrow.Top - VolFlowText.Height - 12
        VolFlowText.Selectable = False

        MassFlowText = New GoText
        GoView1.Document.Add(MassFlowText)
        MassFlowText.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "Mass Flow", "", "", "", "", "", "") + " = " + FormattedValue(7) + " " + Units_Mod.GetCustomDisplayUnit(PipeOutputParams(Param(7)).UnitType, PipeUnitText(7))
        MassFlowText.Left = CSng((InletCenterX + OutletCenterX) / 2 - MassFlowText.Width / 2)
        MassFlowText.Top = FlowArrow.Top + FlowArrow.Height + 12
        MassFlowText.Selectable = False

        AverageTempAmb = New GoText
        GoView1.Document.Add(AverageTempAmb)
        ' Ambient temperature uses the preformatted AverageTempAmbF text rather than a
        ' FormattedNumber result. It is centred TextOffset below the bottom of the cylinder.
        AverageTempAmb.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "Tamb", "", "", "", "", "", "") + " = " + AverageTempAmbF.ToString() + " " + Units_Mod.GetCustomDisplayUnit(7, AverageTempAmbUnit)
        AverageTempAmb.Left = CSng((InletCenterX + OutletCenterX) / 2 - AverageTempAmb.Width / 2)
        AverageTempAmb.Top = CylinderTop + PipeCylinder.Height + TextOffset
        AverageTempAmb.Selectable = False

        'put a caption
        CaptionText = New GoText
        GoView1.Document.Add(CaptionText)
        CaptionText.FontSize = 12
        CaptionText.Bold = True
        ' Caption over the cross-sections, with its bottom TextOffset above SectionTop. Its unit
        ' comes from the same ambient unit text, so it states the unit used for the layer
        ' temperatures.
        CaptionText.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "Temperature Distribution", "", "", "", "", "", "") + " (" + Units_Mod.GetCustomDisplayUnit(7, AverageTempAmbUnit) + ")"
        CaptionText.Left = CSng((InletCenterX + OutletCenterX) / 2 - CaptionText.Width / 2)
        CaptionText.Top = SectionTop - CaptionText.Height - TextOffset
        CaptionText.Selectable = False

        'put PipeTitle
        PipeTitle = New GoText
        GoView1.Document.Add(PipeTitle)
        PipeTitle.FontSize = 16
        PipeTitle.Bold = True
        ' Title at a fixed Top of 20, centred between the centre lines and built from the pipe's
        ' NumberAndName.
        PipeTitle.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe", "", "", "", "", "", "") + " " + PipeObj(LocalPipeIndex).NumberAndName(True, 1, True) + " " + LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Results", "", "", "", "", "", "")
        PipeTitle.Left = CSng((InletCenterX + OutletCenterX) / 2 - PipeTitle.Width / 2)
        PipeTitle.Top = 20
        PipeTitle.Selectable = False

        'make the inlet ellipses for each insulation layer
        InletInsul3Section = New GoEllipse
        If NumInsulLayers >= 3 Then
            GoView1.Document.Add(InletInsul3Section)
            InletInsul3Section.BrushColor = Color.PaleGoldenrod
            InletInsul3Section.BrushForeColor = Color.LightCoral
            InletInsul3Section.BrushStyle = CType(291, GoBrushStyle)
            InletInsul3Section.Left = InletInsul3Left
            InletInsul3Section.Width = Insul3Diameter
            InletInsul3Section.Top = InletInsul3Top
            InletInsul3Section.Height = Insul3Diameter
            InletInsul3Section.Selectable = False
        End If

        InletInsul2Section = New GoEllipse
        If NumInsulLayers >= 2 Then
            GoView1.Document.Add(InletInsul2Section)
            InletInsul2Section.BrushColor = Color.DarkKhaki
            InletInsul2Section.BrushForeColor = Color.White
            InletInsul2Section.BrushStyle = CType(292, GoBrushStyle)
            InletInsul2Section.Left = InletInsul2Left
            InletInsul2Section.Width = Insul2Diameter
            InletInsul2Section.Top = InletInsul2Top
            InletInsul2Section.Height = Insul2Diameter
            InletInsul2Section.Selectable = False
        End If

        InletInsul1Section = New GoEllipse
        If NumInsulLayers >= 1 Then
            GoView1.Document.Add(InletInsul1Section)
            InletInsul1Section.BrushColor = Color.Tan
            InletInsul1Section.BrushForeColor = Color.White
            InletInsul1Section.BrushStyle = GoBrushStyle.Solid
            InletInsul1Section.Left = InletInsul1Left
            InletInsul1Section.Width = Insul1Diameter
            InletInsul1Section.Top = InletInsul1Top
            InletInsul1Section.Height = Insul1Diameter
            InletInsul1Section.Selectable = False
        End If

        'make the inlet pipe wall
        InletWallSection = New GoEllipse
        ' The wall ring and the fluid disc are added whatever NumInsulLayers is.
        GoView1.Document.Add(InletWallSection)
        InletWallSection.BrushColor = Color.Black
        InletWallSection.BrushForeColor = Color.Gainsboro
        InletWallSection.BrushStyle = CType(277, GoBrushStyle)
        InletWallSection.Left = InletWallLeft
        InletWallSection.Width = InletWallDiameter
        InletWallSection.Top = InletWallTop
        InletWallSection.Height = InletWallDiameter
        InletWallSection.Selectable = False

        'make the inlet fluid
        InletFluidSection = New GoEllipse
        GoView1.Document.Add(InletFluidSection)
        InletFluidSection.BrushColor = Color.Cyan
        InletFluidSection.BrushForeColor = Color.Gainsboro
        InletFluidSection.BrushStyle = CType(302, GoBrushStyle)
        InletFluidSection.Left = InletFluidLeft
        InletFluidSection.Width = InletFluidDiameter
        InletFluidSection.Top = InletFluidTop
        InletFluidSection.Height = InletFluidDiameter
        InletFluidSection.Selectable = False

        'make the outlet ellipses for each insulation layer
        OutletInsul3Section = New GoEllipse
        If NumInsulLayers >= 3 Then
            GoView1.Document.Add(OutletInsul3Section)
            OutletInsul3Section.BrushColor = Color.PaleGoldenrod
            OutletInsul3Section.BrushForeColor = Color.LightCoral
            OutletInsul3Section.BrushStyle = CType(291, GoBrushStyle)
            OutletInsul3Section.Left = OutletInsul3Left
            OutletInsul3Section.Width = OutletInsul3Diameter
            OutletInsul3Section.Top = OutletInsul3Top
            OutletInsul3Section.Height = OutletInsul3Diameter
            OutletInsul3Section.Selectable = False
        End If

        OutletInsul2Section = New GoEllipse
        If NumInsulLayers >= 2 Then
            GoView1.Document.Add(OutletInsul2Section)
            OutletInsul2Section.BrushColor = Color.DarkKhaki
            OutletInsul2Section.BrushForeColor = Color.White
            OutletInsul2Section.BrushStyle = CType(292, GoBrushStyle)
            OutletInsul2Section.Left = OutletInsul2Left
            OutletInsul2Section.Width = OutletInsul2Diameter
            OutletInsul2Section.Top = OutletInsul2Top
            OutletInsul2Section.Height = OutletInsul2Diameter
            OutletInsul2Section.Selectable = False
        End If

        OutletInsul1Section = New GoEllipse
        If NumInsulLayers >= 1 Then
            GoView1.Document.Add(OutletInsul1Section)
            OutletInsul1Section.BrushColor = Color.Tan
            OutletInsul1Section.BrushForeColor = Color.White
            OutletInsul1Section.BrushStyle = GoBrushStyle.Solid
            OutletInsul1Section.Left = OutletInsul1Left
            OutletInsul1Section.Width = OutletInsul1Diameter
            OutletInsul1Section.Top = OutletInsul1Top
            OutletInsul1Section.Height = OutletInsul1Diameter
            OutletInsul1Section.Selectable = False
        End If

        'make the outlet pipe wall
        OutletWallSection = New GoEllipse
        GoView1.Document.Add(OutletWallSection)
        OutletWallSection.BrushColor = Color.Black
        OutletWallSection.BrushForeColor = Color.Gainsboro
        OutletWallSection.BrushStyle = CType(277, GoBrushStyle)
        OutletWallSection.Left = OutletWallLeft
        OutletWallSection.Width = OutletWallDiameter
        OutletWallSection.Top = OutletWallTop
        OutletWallSection.Height = OutletWallDiameter
        OutletWallSection.Selectable = False

        'make the outlet fluid
        OutletFluidSection = New GoEllipse
        GoView1.Document.Add(OutletFluidSection)
        OutletFluidSection.BrushColor = Color.Cyan
        OutletFluidSection.BrushForeColor = Color.Gainsboro
        OutletFluidSection.BrushStyle = CType(302, GoBrushStyle)
        OutletFluidSection.Left = OutletFluidLeft
        OutletFluidSection.Width = OutletFluidDiameter
        OutletFluidSection.Top = OutletFluidTop
        OutletFluidSection.Height = OutletFluidDiameter
        OutletFluidSection.Selectable = False

        ' Indexes 0..5 follow the row order bulk fluid, inner wall, outer wall, insulation 1..3.
        ' Entries 3..5 stay Nothing when that layer is absent.
        Dim InletTextArray(5) As GoText
        Dim InletArrowArray(5) As GoStroke
        Dim OutletTextArray(5) As GoText
        Dim OutletArrowArray(5) As GoStroke
        Dim CaptionTextArray(5) As GoText

        'make the inlet bulk fluid strokes
        InletTextArray(0) = New GoText
        InletArrowArray(0) = New GoStroke
        GoView1.Document.Add(InletTextArray(0))
        GoView1.Document.Add(InletArrowArray(0))
        ' Alignment values here are raw numeric codes. This inlet bulk-fluid text uses a different
        ' code from the other value texts, and the captions use a third.
        InletTextArray(0).Alignment = 64
        InletTextArray(0).AutoResizes = False
        InletTextArray(0).Text = PipeResultsString(0)
        InletTextArray(0).Left = InletRight + ColumnSpacing
        InletTextArray(0).Width = LeftOfText
        InletTextArray(0).Height = 15
        ' The bulk-fluid row is vertically centred on the centre of the fluid disc.
        InletTextArray(0).Top = CSng(InletFluidTop + PipeDiameter / 2 - InletTextArray(0).Height / 2)
        InletTextArray(0).Selectable = False

        ' The leader runs from 3 px left of the inlet centre line, at the height of the feature,
        ' to MinorStrokeLength short of the label column. FromArrow puts the arrowhead on the
        ' first point, at the cross-section.
        InletArrowArray(0).AddPoint(InletCenterX - ArrowGap, CSng(InletFluidTop + InletFluidDiameter / 2))
        InletArrowArray(0).AddPoint(InletTextArray(0).Left - MinorStrokeLength, CSng(InletFluidTop + InletFluidDiameter / 2))
        InletArrowArray(0).FromArrow = True
        InletArrowArray(0).FromArrowStyle = CType(1, GoStrokeArrowheadStyle)
        InletArrowArray(0).Selectable = False

        'now make the bulk fluid caption
        CaptionTextArray(0) = New GoText
        GoView1.Document.Add(CaptionTextArray(0))
        CaptionTextArray(0).Alignment = 32
        CaptionTextArray(0).AutoResizes = False
        CaptionTextArray(0).Text = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "Bulk Fluid", "", "", "", "", "", "")
        ' The caption column starts MinorStrokeLength after the inlet label column. Every other
        ' caption copies this Left.
        CaptionTextArray(0).Left = InletTextArray(0).Left + InletTextArray(0).Width + MinorStrokeLength
        CaptionTextArray(0).Width = CaptionWidth
        CaptionTextArray(0).Top = InletTextArray(0).Top
        CaptionTextArray(0).Selectable = False

        'now make the outlet bulk fluid strokes
        OutletTextArray(0) = New GoText
        OutletArrowArray(0) = New GoStroke
        GoView1.Document.Add(OutletTextArray(0))
        GoView1.Document.Add(OutletArrowArray(0))
        OutletTextArray(0).Alignment = 4
        OutletTextArray(0).AutoResizes = False
        OutletTextArray(0).Text = ParamValueString(0)
        ' The outlet label column ends ColumnSpacing before the outlet's outer edge. Its leader
        ' runs from 3 px right of the outlet centre line to MinorStrokeLength past the column's
        ' right edge.
        OutletTextArray(0).Left = OutletOuterLeft - ColumnSpacing - LeftOfText
        OutletTextArray(0).Width = LeftOfText
        OutletTextArray(0).Height = 15
        OutletTextArray(0).Top = InletTextArray(0).Top
        OutletTextArray(0).Selectable = False

        ' Outlet leaders mirror the inlet ones at the same heights, so each row reads across from
        ' inlet to outlet.
        OutletArrowArray(0).AddPoint(OutletCenterX + ArrowGap, CSng(OutletFluidTop + OutletFluidDiameter / 2))
        OutletArrowArray(0).AddPoint(OutletTextArray(0).Left + LeftOfText + MinorStrokeLength, CSng(OutletFluidTop + OutletFluidDiameter / 2))
        OutletArrowArray(0).FromArrow = True
        OutletArrowArray(0).FromArrowStyle = CType(1, GoStrokeArrowheadStyle)
        OutletArrowArray(0).Selectable = False

        'now make the inlet inner wall strokes
        InletTextArray(1) = New GoText
        InletArrowArray(1) = New GoStroke
        GoView1.Document.Add(InletTextArray(1))
        GoView1.Document.Add(InletArrowArray(1))
        InletTextArray(1).Alignment = 4
        InletTextArray(1).AutoResizes = False
        InletTextArray(1).Text = PipeResultsString(1)
        InletTextArray(1).Left = InletRight + ColumnSpacing
        InletTextArray(1).Width = LeftOfText
        InletTextArray(1).Height = 15
        ' The inner wall surface is InletFluidTop, only WallThickness (10) below the outer-wall
        ' row at InletWallTop. Shifting this label down by MajorStrokeLength puts its top 20 px
        ' below the outer-wall label instead of 10, which is more than the 15 px label height, so
        ' the two rows do not overlap.
        InletTextArray(1).Top = InletFluidTop - InletTextArray(1).Height / 2 + MajorStrokeLength
        InletTextArray(1).Selectable = False

        ' Because of that shift, this leader slopes 10 px down from the inner wall surface to its
        ' label, while every other leader is horizontal.
        InletArrowArray(1).AddPoint(InletCenterX - ArrowGap, InletFluidTop)
        InletArrowArray(1).AddPoint(InletTextArray(1).Left - MinorStrokeLength, InletFluidTop + MajorStrokeLength)
        InletArrowArray(1).FromArrow = True
        InletArrowArray(1).FromArrowStyle = CType(1, GoStrokeArrowheadStyle)
        InletArrowArray(1).Selectable = False

        'now make the inner wall caption
        CaptionTextArray(1) = New GoText
        GoView1.Document.Add(CaptionTextArray(1))
        CaptionTextArray(1).Alignment = 32
        CaptionTextArray(1).AutoResizes = False
        CaptionTextArray(1).Text = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "Inner Wall", "", "", "", "", "", "")
        CaptionTextArray(1).Left = CaptionTextArray(0).Left
        CaptionTextArray(1).Width = CaptionWidth
        CaptionTextArray(1).Top = InletTextArray(1).Top
        CaptionTextArray(1).Selectable = False

        'now make the outlet inner wall strokes
        OutletTextArray(1) = New GoText
        OutletArrowArray(1) = New GoStroke
        GoView1.Document.Add(OutletTextArray(1))
        GoView1.Document.Add(OutletArrowArray(1))
        OutletTextArray(1).Alignment = 4
        OutletTextArray(1).AutoResizes = False
        OutletTextArray(1).Text = ParamValueString(1)
        OutletTextArray(1).Left = OutletOuterLeft - ColumnSpacing - LeftOfText
        OutletTextArray(1).Width = LeftOfText
        OutletTextArray(1).Height = 15
        OutletTextArray(1).Top = InletTextArray(1).Top
        OutletTextArray(1).Selectable = False

        OutletArrowArray(1).AddPoint(OutletCenterX + ArrowGap, OutletFluidTop)
        OutletArrowArray(1).AddPoint(OutletTextArray(1).Left + LeftOfText + MinorStrokeLength, OutletFluidTop + MajorStrokeLength)
        OutletArrowArray(1).FromArrow = True
        OutletArrowArray(1).FromArrowStyle = CType(1, GoStrokeArrowheadStyle)
        OutletArrowArray(1).Selectable = False

        'now make the inlet outer wall strokes
        InletTextArray(2) = New GoText
        InletArrowArray(2) = New GoStroke
        GoView1.Document.Add(InletTextArray(2))
        GoView1.Document.Add(InletArrowArray(2))
        InletTextArray(2).Alignment = 4
        InletTextArray(2).AutoResizes = False
        InletTextArray(2).Text = PipeResultsString(2)
        InletTextArray(2).Left = InletRight + ColumnSpacing
        InletTextArray(2).Width = LeftOfText
        InletTextArray(2).Height = 15
        ' The outer-wall row marks InletWallTop, the top of the wall ring, and its label is
        ' centred on that line.
        InletTextArray(2).Top = InletWallTop - InletTextArray(2).Height / 2
        InletTextArray(2).Selectable = False

        InletArrowArray(2).AddPoint(InletCenterX - ArrowGap, InletWallTop)
        InletArrowArray(2).AddPoint(InletTextArray(2).Left - MinorStrokeLength, InletWallTop)
        InletArrowArray(2).FromArrow = True
        InletArrowArray(2).FromArrowStyle = CType(1, GoStrokeArrowheadStyle)
        InletArrowArray(2).Selectable = False

        'now make the outer wall caption
        CaptionTextArray(2) = New GoText
        GoView1.Document.Add(CaptionTextArray(2))
        CaptionTextArray(2).Alignment = 32
        CaptionTextArray(2).AutoResizes = False
        CaptionTextArray(2).Text = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "Outer Wall", "", "", "", "", "", "")
        CaptionTextArray(2).Left = CaptionTextArray(0).Left
        CaptionTextArray(2).Width = CaptionWidth
        CaptionTextArray(2).Top = InletTextArray(2).Top
        CaptionTextArray(2).Selectable = False

        'now make the outlet outer wall strokes
        OutletTextArray(2) = New GoText
        OutletArrowArray(2) = New GoStroke
        GoView1.Document.Add(OutletTextArray(2))
        GoView1.Document.Add(OutletArrowArray(2))
        OutletTextArray(2).Alignment = 4
        OutletTextArray(2).AutoResizes = False
        OutletTextArray(2).Text = ParamValueString(2)
        OutletTextArray(2).Left = OutletOuterLeft - ColumnSpacing - LeftOfText
        OutletTextArray(2).Width = LeftOfText
        OutletTextArray(2).Height = 15
        OutletTextArray(2).Top = InletTextArray(2).Top
        OutletTextArray(2).Selectable = False

        OutletArrowArray(2).AddPoint(OutletCenterX + ArrowGap, OutletWallTop)
        OutletArrowArray(2).AddPoint(OutletTextArray(2).Left + LeftOfText + MinorStrokeLength, OutletWallTop)
        OutletArrowArray(2).FromArrow = True
        OutletArrowArray(2).FromArrowStyle = CType(1, GoStrokeArrowheadStyle)
        OutletArrowArray(2).Selectable = False

        ' Each insulation row points at the top of its own ring, which is that layer's outer
        ' surface. Rows sit InsulThickness (20) apart, more than the 15 px label height. A row
        ' exists only when NumInsulLayers reaches that layer.
        If NumInsulLayers >= 1 Then
            'now make the inlet first layer insulation strokes
            InletTextArray(3) = New GoText
            InletArrowArray(3) = New GoStroke
            GoView1.Document.Add(InletTextArray(3))
            GoView1.Document.Add(InletArrowArray(3))
            InletTextArray(3).Alignment = 4
            InletTextArray(3).AutoResizes = False
            InletTextArray(3).Text = PipeResultsString(3)
            InletTextArray(3).Left = InletRight + ColumnSpacing
            InletTextArray(3).Width = LeftOfText
            InletTextArray(3).Height = 15
            InletTextArray(3).Top = InletInsul1Top - InletTextArray(3).Height / 2
            InletTextArray(3).Selectable = False

            InletArrowArray(3).AddPoint(InletCenterX - ArrowGap, InletInsul1Top)
            InletArrowArray(3).AddPoint(InletTextArray(3).Left - MinorStrokeLength, InletInsul1Top)
            InletArrowArray(3).FromArrow = True
            InletArrowArray(3).FromArrowStyle = CType(1, GoStrokeArrowheadStyle)
            InletArrowArray(3).Selectable = False

            'now make the layer 1 insul caption
            CaptionTextArray(3) = New GoText
            GoView1.Document.Add(CaptionTextArray(3))
            CaptionTextArray(3).Alignment = 32
            CaptionTextArray(3).AutoResizes = False
            CaptionTextArray(3).Text = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "Insulation #1", "", "", "", "", "", "")
            CaptionTextArray(3).Left = CaptionTextArray(0).Left
            CaptionTextArray(3).Width = CaptionWidth
            CaptionTextArray(3).Top = InletTextArray(3).Top
            CaptionTextArray(3).Selectable = False

            'now make the outlet first layer insul strokes
            OutletTextArray(3) = New GoText
            OutletArrowArray(3) = New GoStroke
            GoView1.Document.Add(OutletTextArray(3))
            GoView1.Document.Add(OutletArrowArray(3))
            OutletTextArray(3).Alignment = 4
            OutletTextArray(3).AutoResizes = False
            OutletTextArray(3).Text = ParamValueString(3)
            OutletTextArray(3).Left = OutletOuterLeft - ColumnSpacing - LeftOfText
            OutletTextArray(3).Width = LeftOfText
            OutletTextArray(3).Height = 15
            OutletTextArray(3).Top = InletTextArray(3).Top
            OutletTextArray(3).Selectable = False

            OutletArrowArray(3).AddPoint(OutletCenterX + ArrowGap, OutletInsul1Top)
            OutletArrowArray(3).AddPoint(OutletTextArray(3).Left + LeftOfText + MinorStrokeLength, OutletInsul1Top)
            OutletArrowArray(3).FromArrow = True
            OutletArrowArray(3).FromArrowStyle = CType(1, GoStrokeArrowheadStyle)
            OutletArrowArray(3).Selectable = False
        End If

        If NumInsulLayers >= 2 Then
            'now make the inlet second layer insulation strokes
            InletTextArray(4) = New GoText
            InletArrowArray(4) = New GoStroke
            GoView1.Document.Add(InletTextArray(4))
            GoView1.Document.Add(InletArrowArray(4))
            InletTextArray(4).Alignment = 4
            InletTextArray(4).AutoResizes = False
            InletTextArray(4).Text = PipeResultsString(4)
            InletTextArray(4).Left = InletRight + ColumnSpacing
            InletTextArray(4).Width = LeftOfText
            InletTextArray(4).Height = 15
            InletTextArray(4).Top = InletInsul2Top - InletTextArray(4).Height / 2
            InletTextArray(4).Selectable = False

            InletArrowArray(4).AddPoint(InletCenterX - ArrowGap, InletInsul2Top)
            InletArrowArray(4).AddPoint(InletTextArray(4).Left - MinorStrokeLength, InletInsul2Top)
            InletArrowArray(4).FromArrow = True
            InletArrowArray(4).FromArrowStyle = CType(1, GoStrokeArrowheadStyle)
            InletArrowArray(4).Selectable = False

            'now make the layer 2 insul caption
            CaptionTextArray(4) = New GoText
            GoView1.Document.Add(CaptionTextArray(4))
            CaptionTextArray(4).Alignment = 32
            CaptionTextArray(4).AutoResizes = False
            CaptionTextArray(4).Text = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "Insulation #2", "", "", "", "", "", "")
            CaptionTextArray(4).Left = CaptionTextArray(0).Left
            CaptionTextArray(4).Width = CaptionWidth
            CaptionTextArray(4).Top = InletTextArray(4).Top
            CaptionTextArray(4).Selectable = False

            'now make the outlet second layer insul strokes
            OutletTextArray(4) = New GoText
            OutletArrowArray(4) = New GoStroke
            GoView1.Document.Add(OutletTextArray(4))
            GoView1.Document.Add(OutletArrowArray(4))
            OutletTextArray(4).Alignment = 4
            OutletTextArray(4).AutoResizes = False
            OutletTextArray(4).Text = ParamValueString(4)
            OutletTextArray(4).Left = OutletOuterLeft - ColumnSpacing - LeftOfText
            OutletTextArray(4).Width = LeftOfText
            OutletTextArray(4).Height = 15
            OutletTextArray(4).Top = InletTextArray(4).Top
            OutletTextArray(4).Selectable = False

            OutletArrowArray(4).AddPoint(OutletCenterX + ArrowGap, OutletInsul2Top)
            OutletArrowArray(4).AddPoint(OutletTextArray(4).Left + LeftOfText + MinorStrokeLength, OutletInsul2Top)
            OutletArrowArray(4).FromArrow = True
            OutletArrowArray(4).FromArrowStyle = CType(1, GoStrokeArrowheadStyle)
            OutletArrowArray(4).Selectable = False
        End If

        If NumInsulLayers >= 3 Then
            'now make the inlet third layer insulation strokes
            InletTextArray(5) = New GoText
            InletArrowArray(5) = New GoStroke
            GoView1.Document.Add(InletTextArray(5))
            GoView1.Document.Add(InletArrowArray(5))
            InletTextArray(5).Alignment = 4
            InletTextArray(5).AutoResizes = False
            InletTextArray(5).Text = PipeResultsString(5)
            InletTextArray(5).Left = InletRight + ColumnSpacing
            InletTextArray(5).Width = LeftOfText
            InletTextArray(5).Height = 15
            InletTextArray(5).Top = InletInsul3Top - InletTextArray(5).Height / 2
            InletTextArray(5).Selectable = False

            InletArrowArray(5).AddPoint(InletCenterX - ArrowGap, InletInsul3Top)
            InletArrowArray(5).AddPoint(InletTextArray(5).Left - MinorStrokeLength, InletInsul3Top)
            InletArrowArray(5).FromArrow = True
            InletArrowArray(5).FromArrowStyle = CType(1, GoStrokeArrowheadStyle)
            InletArrowArray(5).Selectable = False

            'now make the layer 3 insul caption
            CaptionTextArray(5) = New GoText
            GoView1.Document.Add(CaptionTextArray(5))
            CaptionTextArray(5).Alignment = 32
            CaptionTextArray(5).AutoResizes = False
            CaptionTextArray(5).Text = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "Insulation #3", "", "", "", "", "", "")
            CaptionTextArray(5).Left = CaptionTextArray(0).Left
            CaptionTextArray(5).Width = CaptionWidth
            CaptionTextArray(5).Top = InletTextArray(5).Top
            CaptionTextArray(5).Selectable = False

            'now make the outlet third layer insul strokes
            OutletTextArray(5) = New GoText
            OutletArrowArray(5) = New GoStroke
            GoView1.Document.Add(OutletTextArray(5))
            GoView1.Document.Add(OutletArrowArray(5))
            OutletTextArray(5).Alignment = 4
            OutletTextArray(5).AutoResizes = False
            OutletTextArray(5).Text = ParamValueString(5)
            OutletTextArray(5).Left = OutletOuterLeft - ColumnSpacing - LeftOfText
            OutletTextArray(5).Width = LeftOfText
            OutletTextArray(5).Height = 15
            OutletTextArray(5).Top = InletTextArray(5).Top
            OutletTextArray(5).Selectable = False

            OutletArrowArray(5).AddPoint(OutletCenterX + ArrowGap, OutletInsul3Top)
            OutletArrowArray(5).AddPoint(OutletTextArray(5).Left + LeftOfText + MinorStrokeLength, OutletInsul3Top)
            OutletArrowArray(5).FromArrow = True
            OutletArrowArray(5).FromArrowStyle = CType(1, GoStrokeArrowheadStyle)
            OutletArrowArray(5).Selectable = False
        End If

        'now put the inlet and outlet titles below the sections
        InletXTedit = New GoText
        GoView1.Document.Add(InletXTedit)

        OutletTedit = New GoText
        GoView1.Document.Add(OutletTedit)
        'prevent the text from clipping the diagram
        If NumInsulLayers = 3 Then
            ' Example: with three layers the outer ring spans y 280 to 480, so both titles sit at
            ' 500; with two it spans 280 to 440 and they sit at 460.
            JunctionInterm = CInt(InletInsul3Section.Top + InletInsul3Section.Height + 20)
        ElseIf NumInsulLayers = 2 Then
            JunctionInterm = CInt(InletInsul2Section.Top + InletInsul2Section.Height + 20)
        ElseIf NumInsulLayers = 1 Then
            JunctionInterm = CInt(InletInsul1Section.Top + InletInsul1Section.Height + 20)
        Else
            JunctionInterm = CInt(InletWallSection.Top + InletWallSection.Height + 20)
        End If

        InletXTedit.Alignment = 32
        InletXTedit.AutoResizes = False
        InletXTedit.Bold = True
        InletXTedit.Text = ToUpperAFT(LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Inlet", "", "", "", "", "", ""))
        InletXTedit.Left = InletCenterX - InletXTedit.Width / 2
        InletXTedit.Top = JunctionInterm
        InletXTedit.Selectable = False

        OutletTedit.Alignment = 32
        OutletTedit.AutoResizes = False
        OutletTedit.Bold = True
        OutletTedit.Text = ToUpperAFT(LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Outlet", "", "", "", "", "", ""))
        OutletTedit.Left = OutletCenterX - OutletTedit.Width / 2
        OutletTedit.Top = JunctionInterm
        OutletTedit.Selectable = False

        ' The form width ends 50 px past the right edge of the outlet Po label. The height leaves
        ' ButtonPanelHeight plus 60 below the inlet title.
        Me.Width = CInt(OutletPoText.Left + OutletPoText.Width + 50)
        Me.Height = CInt(InletXTedit.Top + InletXTedit.Height + ButtonPanelHeight + 60)
        ' Locking comes last, after every object has been added.
        LockDownAllObjs()

    End Sub

    ''' <summary>
    ''' Builds a fan or compressor picture: a triangle base, a disc, two short cylinders, a title,
    ''' P/Po texts to the left and right, and a centred column of flow, head, power and efficiency
    ''' values below. Values come from SolveMod one parameter at a time, either for the steady
    ''' single-scenario case or from a row of the multi-scenario or transient output files.
    ''' LocalJctIndex selects the junction, and LocalGridRow selects the summary row only in the
    ''' file-based case.
    ''' </summary>
    Friend Sub SetupPumpData(ByVal LocalJctIndex As Integer, ByVal LocalGridRow As Integer)
        Dim NumSummaryRows As Integer
        Dim JctInterm As Integer
        Dim SummaryRowIndexes(1) As Integer
        Dim SummaryData(1) As Double

        FormUsage = formusageEnum.formusagePump
        Dim ViscousCorrectionsExist As Boolean
        Dim MaxRightTextWidth As Integer
        Dim BottomY As Integer
        Dim CurrentY As Integer
        Dim TextHeight As Integer
        Dim PipeTimeStep As Integer
        Dim ShowTimeStepResults As Boolean
        Dim Row As Integer
        Dim MultiScenRowIndex As Integer
        Dim F As Integer 'temp row index
        Dim NumItems As Integer
        Dim Param() As Integer
        Dim ParamUnitText() As String
        Dim ParamVal() As Double
        Dim ParamValueString() As String
        Dim CenterlineX As Integer
        Dim CenterlineY As Integer
        Dim PipeWidth As Integer
        Dim PumpCylinderLengthPar As Integer
        Dim ArrowLeftOfPump As Integer 'gap between the pump icon and the text
        Dim PumpCylinderHtPar As Integer
        Dim PumpTriangle As Object
        Dim PumpCylinder As Object
        Dim FanEllipse As Object
        Dim PumpCaption As String

        'set caption for goview diagram
        If JctObj(LocalJctIndex).JPump.PumpCategory = 3 Then
            ' A PumpCategory of 3 selects the fan wording here and in the title; any other value
            ' gets the compressor wording.
            Me.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "Fan Results Diagram", "", "", "", "", "", "")
        Else
            Me.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "Compressor Results Diagram", "", "", "", "", "", "")
        End If

        'if viscosity corrections exist, we need to display the corrected values
        ViscousCorrectionsExist = SolveMod.ViscousPumpCorrectionsExist(LocalJctIndex)

        ' ShowTimeStepResults starts True only when SolveMod.UseOutputFileOnly is set.
        ' PipeTimeStep stays -1 unless the transient branch sets it, and -1 also suppresses the
        ' time caption later.
        ShowTimeStepResults = False
        If SolveMod.UseOutputFileOnly Then
            ShowTimeStepResults = True
        End If
        PipeTimeStep = -1

        'determine transient output flags
        If OutputData.MultiScenDisplay = 0 AndAlso FORMMDI.AnalysisType <> analysisTypeEnum.analysisTypeTransientXTS AndAlso Not ShowTimeStepResults Then
            'normal case
            'single scenario, all parameters available
            NumSummaryRows = 1
            'index array
            SummaryRowIndexes(1) = LocalJctIndex
            ' Steady single-scenario path: one summary row whose index is the junction itself, so
            ' each value is read from SummaryData(1).
            Row = 1
            MultiScenRowIndex = 1
        Else
            'all scenarios or transient case - special output
            ShowTimeStepResults = True
            ' File-based path, taken for multi-scenario display, transient analysis or
            ' output-file-only mode. It forces ShowTimeStepResults on, opens the output files that
            ' are closed after the parameter loop, fetches the summary row indexes and resizes
            ' SummaryData to match. Each value then comes from SummaryData(LocalGridRow), so
            ' LocalGridRow must lie within 0..NumSummaryRows.
            SolveMod.OpenMSOutputFiles()
            'use display time as basis for time step
            If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                ' For transient runs the time step is the output slider's value times
                ' TransientControl.Frequency. For example, slider position 5 with a frequency of
                ' 10 reads step 50.
                PipeTimeStep = FORMOutput.SLD_TimeStep.Value * TransientControl.Frequency
            End If
            SolveMod.GetMSRowIndexForSummary(Output_Form.summarygridEnum.summarygridPump, NumSummaryRows, SummaryRowIndexes)
            ' ReDim without Preserve gives SummaryData one zeroed slot per index 0..NumSummaryRows
            ' before any parameter is read.
            ReDim SummaryData(NumSummaryRows)

            Row = LocalGridRow
            MultiScenRowIndex = -1
        End If

        ' From index 12 on, the string index F and the parameter number differ. F = 12..15 hold
        ' parameters 42..45 (labelled P, P, Po, Po) and F = 16..18 hold parameters 12..14 (CH, CQ,
        ' CE). The drawing code below reads by F.
        NumItems = 18 'number of output parameters to display
        ReDim Param(NumItems)
        ReDim ParamUnitText(NumItems)
        ReDim ParamVal(NumItems)
        ReDim ParamValueString(NumItems)

        Param(1) = 2 'mass flow
        Param(2) = 1 'volume flow
        Param(3) = 3 'dp
        Param(4) = 4 'dh
        Param(5) = 5 'overall efficiency
        Param(6) = 6 'speed
        Param(7) = 7 'overall power
        Param(8) = 8 'bep
        Param(9) = 9 'pct bep
        Param(10) = 10 'npsha
        Param(11) = 11 'npshr
        Param(12) = 42
        Param(13) = 43
        Param(14) = 44
        Param(15) = 45
        Param(16) = 12 'Ch
        Param(17) = 13 'Cq
        Param(18) = 14 'Ce

        For F = 1 To NumItems
            'get units used for the parameters
            If PumpSumOutputParams(Param(F)).UsesUnits Then
                ' Unit lookup order: first the pump summary display order. Failing that,
                ' parameters 1, 2 and 42..45 look in the pipe display order at the mapped pipe
                ' parameter (1, 4, 8, 9, 11, 12). Otherwise the preferred unit for the type is
                ' used. For any other parameter the Select matches nothing, so JctInterm keeps the
                ' non-positive result of the first lookup and leads to the preferred unit.
                JctInterm = Output_Mod.GetOutputParameterOrder(objtypesEnum.objtypePumpSummary, Param(F)) ' see if present in display ordering
                If JctInterm > 0 Then
                    'present - use current units
                    ParamUnitText(F) = OutputData.DisplayOrderPumpSum(JctInterm).OutputDisplayUnits
                Else
                    'not present - look at the pipe units
                    Select Case Param(F)
                        Case 1
                            JctInterm = Output_Mod.GetOutputParameterOrder(objtypesEnum.objtypePipe, 1)
                        Case 2
                            JctInterm = Output_Mod.GetOutputParameterOrder(objtypesEnum.objtypePipe, 4)
                        Case 42
                            JctInterm = Output_Mod.GetOutputParameterOrder(objtypesEnum.objtypePipe, 8)
                        Case 43
                            JctInterm = Output_Mod.GetOutputParameterOrder(objtypesEnum.objtypePipe, 9)
                        Case 44
                            JctInterm = Output_Mod.GetOutputParameterOrder(objtypesEnum.objtypePipe, 11)
                        Case 45
                            JctInterm = Output_Mod.GetOutputParameterOrder(objtypesEnum.objtypePipe, 12)
                    End Select

                    If JctInterm > 0 Then
                        'present - use current units
                        ParamUnitText(F) = OutputData.DisplayOrderPipe(JctInterm).OutputDisplayUnits
                    Else
                        'not present - use default units
                        ParamUnitText(F) = ParameterData.PreferredUnits(PumpSumOutputParams(Param(F)).UnitType)
                    End If
                End If

            Else
                ParamUnitText(F) = "None"
            End If

            ' Each call fills SummaryData for one parameter across the summary rows, in the chosen
            ' unit text. Only the entry at Row is kept.
            SolveMod.GetPumpSumOutputVars(NumSummaryRows, SummaryRowIndexes, SummaryData, Param(F), ParamUnitText(F), MultiScenRowIndex, ViscousCorrectionsExist, True, PipeTimeStep, ShowTimeStepResults)
            ParamVal(F) = SummaryData(Row)

            ' A value not above the GetSpecialOutputFlags(0, True) threshold is shown as the N/A
            ' text, and its unit text is cleared before the caption is built. Any other value is
            ' formatted with itself as both min and max, so each number is formatted on its own.
            If ParamVal(F) > GetSpecialOutputFlags(0, True) Then
                ParamValueString(F) = FormattedNumber(ParamVal(F), ParamVal(F), ParamVal(F), OutputData.Digits)
            Else
                ParamValueString(F) = GetSpecialOutputTextNA()
                'set units to blank
                ParamUnitText(F) = ""
            End If

            'find the current caption
            If UnitsExist(ParamUnitText(F)) Then
                PumpCaption = GetCustomDisplayUnit(PumpSumOutputParams(Param(F)).UnitType, ParamUnitText(F))
            Else 'no units for the pump caption
                PumpCaption = ParamUnitText(F)
            End If

            'add the strings for the goview diagram
            Select Case Param(F)
                Case 1
                    ParamValueString(F) = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "Volume Flow", "", "", "", "", "", "") + " = " + ParamValueString(F) + " " + PumpCaption
                Case 2
                    ParamValueString(F) = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "Mass Flow", "", "", "", "", "", "") + " = " + ParamValueString(F) + " " + PumpCaption
                Case 3
                    ParamValueString(F) = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "dP", "", "", "", "", "", "") + " = " + ParamValueString(F) + " " + PumpCaption
                Case 4
                    ParamValueString(F) = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "dH", "", "", "", "", "", "") + " = " + ParamValueString(F) + " " + PumpCaption
                Case 5
                    ParamValueString(F) = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "Overall Efficiency", "", "", "", "", "", "") + " = " + ParamValueString(F) + " " + PumpCaption
                Case 6
                    ParamValueString(F) = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "Speed", "", "", "", "", "", "") + " = " + ParamValueString(F) + " " + PumpCaption
                Case 7
                    ParamValueString(F) = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "Overall Power", "", "", "", "", "", "") + " = " + ParamValueString(F) + " " + PumpCaption
                Case 8
                    ParamValueString(F) = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "BEP", "", "", "", "", "", "") + " = " + ParamValueString(F) + " " + PumpCaption
                Case 9
                    ParamValueString(F) = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "Percent BEP", "", "", "", "", "", "") + " = " + ParamValueString(F) + " " + PumpCaption
                Case 10
                    ParamValueString(F) = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "NPSHA", "", "", "", "", "", "") + " = " + ParamValueString(F) + " " + PumpCaption
                Case 11
                    ParamValueString(F) = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "NPSHR", "", "", "", "", "", "") + " = " + ParamValueString(F) + " " + PumpCaption
                Case 12
                    ParamValueString(F) = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "CH", "", "", "", "", "", "") + " = " + ParamValueString(F)
                Case 13
                    ParamValueString(F) = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "CQ", "", "", "", "", "", "") + " = " + ParamValueString(F)
                Case 42
                    ParamValueString(F) = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "P", "", "", "", "", "", "") + " = " + ParamValueString(F) + " " + PumpCaption
                Case 43
                    ParamValueString(F) = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "P", "", "", "", "", "", "") + " = " + ParamValueString(F) + " " + PumpCaption
                Case 44
                    ParamValueString(F) = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "Po", "", "", "", "", "", "") + " = " + ParamValueString(F) + " " + PumpCaption
                Case 45
                    ParamValueString(F) = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "Po", "", "", "", "", "", "") + " = " + ParamValueString(F) + " " + PumpCaption
                Case 14
                    ParamValueString(F) = LanguageObj.GetLangString(LangGroupEnum.langgroupRESULTS_DIAGRAM, "CE", "", "", "", "", "", "") + " = " + ParamValueString(F)
            End Select

        Next F

        ' Closes the output files opened in the file-based branch. ShowTimeStepResults is True
        ' exactly when that branch ran, because the steady branch requires it to be False.
        If ShowTimeStepResults Then SolveMod.CloseMSOutputFiles()

        'icon location and size
        CenterlineX = 280
        CenterlineY = 180
        PipeWidth = 80
        PumpCylinderLengthPar = CInt(1.5 * PipeWidth)
        ArrowLeftOfPump = 8
        PumpCylinderHtPar = 36

        'pump icon triangle
        PumpTriangle = New GoTriangle
        GoView1.Document.Add(PumpTriangle)
        PumpTriangle.Selectable = False
        PumpTriangle.PenWidth = 4
        PumpTriangle.PenColor = Color.Black
        PumpTriangle.BrushColor = Color.Black
        PumpTriangle.BrushStyle = GoBrushStyle.Solid
        PumpTriangle.A = New PointF(CenterlineX - PipeWidth, CSng(CenterlineY + 1.2 * PipeWidth))
        PumpTriangle.B = New PointF(CenterlineX + PipeWidth, CSng(CenterlineY + 1.2 * PipeWidth))
        PumpTriangle.C = New PointF(CenterlineX, CenterlineY)

        ' The upper cylinder starts at the centre line and runs 120 px right, with its top at 100
        ' (CenterlineY - PipeWidth), level with the top of the disc. It is added before the disc,
        ' so the disc covers its left part.
        PumpCylinder = New GoCylinder
        GoView1.Document.Add(PumpCylinder)
        PumpCylinder.Selectable = False
        PumpCylinder.PenWidth = 2
        PumpCylinder.PenColor = Color.Black
        PumpCylinder.BrushColor = Color.PaleTurquoise
        PumpCylinder.BrushStyle = GoBrushStyle.Solid
        PumpCylinder.Left = CenterlineX
        PumpCylinder.Width = PumpCylinderLengthPar
        PumpCylinder.Top = CenterlineY - PipeWidth
        PumpCylinder.Height = PumpCylinderHtPar
        PumpCylinder.Orientation = Windows.Forms.Orientation.Horizontal
        PumpCylinder.MinorRadius = 9

        ' The disc is centred on (CenterlineX, CenterlineY) with radius PipeWidth, and the
        ' triangle's apex sits at that centre.
        FanEllipse = New GoEllipse
        GoView1.Document.Add(FanEllipse)
        FanEllipse.Selectable = False
        FanEllipse.PenWidth = 4
        FanEllipse.PenColor = Color.Black
        FanEllipse.BrushColor = Color.Wheat
        FanEllipse.BrushStyle = GoBrushStyle.Solid
        FanEllipse.Left = CenterlineX - PipeWidth
        FanEllipse.Width = 2 * PipeWidth
        FanEllipse.Top = CenterlineY - PipeWidth
        FanEllipse.Height = 2 * PipeWidth

        'second cylinder of the pump icon
        PumpCylinder = New GoCylinder
        GoView1.Document.Add(PumpCylinder)
        PumpCylinder.Selectable = False
        PumpCylinder.PenWidth = 2
        PumpCylinder.PenColor = Color.Black
        PumpCylinder.BrushColor = Color.PaleTurquoise
        PumpCylinder.BrushStyle = GoBrushStyle.Solid
        PumpCylinder.Left = CenterlineX - PumpCylinderLengthPar + 5
        PumpCylinder.Width = PumpCylinderLengthPar
        PumpCylinder.Top = CenterlineY - PumpCylinderHtPar / 2
        PumpCylinder.Height = PumpCylinderHtPar
        PumpCylinder.Orientation = Windows.Forms.Orientation.Horizontal
        PumpCylinder.MinorRadius = 9

        'add caption to top of pump icon
        Dim CaptionText As New GoText
        ' Title at Top 20, centred on CenterlineX.
        GoView1.Document.Add(CaptionText)
        CaptionText.FontSize = 16
        CaptionText.Bold = True
        If JctObj(LocalJctIndex).JPump.PumpCategory = 3 Then
            CaptionText.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, "Fan", "", "", "", "", "", "") + " " + JctObj(LocalJctIndex).NumberAndName(True, 1, True) + " " + LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Results", "", "", "", "", "", "")
        Else
            CaptionText.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, "Compressor", "", "", "", "", "", "") + " " + JctObj(LocalJctIndex).NumberAndName(True, 1, True) + " " + LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Results", "", "", "", "", "", "")
        End If
        CaptionText.Left = CenterlineX - CaptionText.Width / 2
        CaptionText.Top = 20
        CaptionText.Selectable = False

        'show the time for transient results
        If PipeTimeStep >= 0 Then
            ' The time caption appears only when a transient time step was chosen, directly under
            ' the title.
            Dim MyCaptionTime As New GoText
            GoView1.Document.Add(MyCaptionTime)
            MyCaptionTime.FontSize = 10
            MyCaptionTime.Bold = False
            MyCaptionTime.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time", "", "", "", "", "", "") + ": " + FORMOutput.CurrentTimeText(PipeTimeStep, True)
            MyCaptionTime.Left = CenterlineX - MyCaptionTime.Width / 2
            MyCaptionTime.Top = CaptionText.Top + CaptionText.Height + 0
            MyCaptionTime.Selectable = False
        End If

        'determine the text height
        Dim MyTestText As New GoText
        ' A temporary "XXX" text measures one line height. TextHeight is that plus 2 px and sets
        ' the spacing of every stack below. The first left-hand line starts one TextHeight above
        ' CenterlineY, so the two left lines sit either side of the left cylinder's centre.
        GoView1.Document.Add(MyTestText)
        MyTestText.Text = "XXX"
        TextHeight = CInt(MyTestText.Height + 2)
        CurrentY = CenterlineY - 1 * TextHeight
        GoView1.Document.Remove(MyTestText)

        'write text to the left of the pump
        Dim HTotText As New GoText
        GoView1.Document.Add(HTotText)
        ' Left of the pump: F = 12 and 14 (parameters 42 and 44, labelled P and Po), right-aligned
        ' so each ends at x 152, which is 280 - 120 - 8.
        HTotText.Text = ParamValueString(12)
        HTotText.Left = CenterlineX - PumpCylinderLengthPar - HTotText.Width - ArrowLeftOfPump
        HTotText.Top = CurrentY
        HTotText.Selectable = False
        CurrentY = CurrentY + TextHeight

        Dim HTotCorrText As New GoText
        GoView1.Document.Add(HTotCorrText)
        HTotCorrText.Text = ParamValueString(14)
        HTotCorrText.Left = CenterlineX - PumpCylinderLengthPar - HTotCorrText.Width - ArrowLeftOfPump
        HTotCorrText.Top = CurrentY
        HTotCorrText.Selectable = False
        CurrentY = CurrentY + TextHeight

        'write text to the right of the pump
        MaxRightTextWidth = 0
        ' The right-hand stack is centred on the upper cylinder's mid-height (100 + 18 = 118). Two
        ' lines start one TextHeight above it, and five lines (with viscous corrections) start 2.5
        ' lines above it. Example with a TextHeight of 16: the first line sits at 102 without
        ' corrections and at 78 with them.
        If ViscousCorrectionsExist Then
            CurrentY = CInt(CenterlineY - PipeWidth - 2.5 * TextHeight + PumpCylinderHtPar / 2)
        Else
            CurrentY = CInt(CenterlineY - PipeWidth - 1 * TextHeight + PumpCylinderHtPar / 2)
        End If

        Dim HMechText As New GoText
        GoView1.Document.Add(HMechText)
        ' Right of the pump: F = 13 and 15 (parameters 43 and 45), left edge at x 408, the end of
        ' the upper cylinder plus 8. MaxRightTextWidth tracks the widest right-hand text so the
        ' form can be sized from it.
        HMechText.Text = ParamValueString(13)
        HMechText.Left = CenterlineX + PumpCylinderLengthPar + ArrowLeftOfPump
        HMechText.Top = CurrentY
        HMechText.Selectable = False
        CurrentY = CurrentY + TextHeight
        If HMechText.Width > MaxRightTextWidth Then
            MaxRightTextWidth = CInt(HMechText.Width)
        End If

        Dim HMechCorrText As New GoText
        GoView1.Document.Add(HMechCorrText)
        HMechCorrText.Text = ParamValueString(15)
        HMechCorrText.Left = CenterlineX + PumpCylinderLengthPar + ArrowLeftOfPump
        HMechCorrText.Top = CurrentY
        HMechCorrText.Selectable = False
        CurrentY = CurrentY + TextHeight
        If HMechCorrText.Width > MaxRightTextWidth Then
            MaxRightTextWidth = CInt(HMechCorrText.Width)
        End If

        ' The CH, CQ and CE lines appear only when viscous corrections exist, and they continue
        ' the same right-hand stack and width tracking.
        If ViscousCorrectionsExist Then
            Dim ChText As New GoText
            GoView1.Document.Add(ChText)
            ChText.Text = ParamValueString(16)
            ChText.Left = CenterlineX + PumpCylinderLengthPar + ArrowLeftOfPump
            ChText.Top = CurrentY
            ChText.Selectable = False
            CurrentY = CurrentY + TextHeight
            Dim CqText, CeText As GoText
            If ChText.Width > MaxRightTextWidth Then
                MaxRightTextWidth = CInt(ChText.Width)
            End If

            CqText = New GoText
            GoView1.Document.Add(CqText)
            CqText.Text = ParamValueString(17)
            CqText.Left = CenterlineX + PumpCylinderLengthPar + ArrowLeftOfPump
            CqText.Top = CurrentY
            CqText.Selectable = False
            CurrentY = CurrentY + TextHeight
            If CqText.Width > MaxRightTextWidth Then
                MaxRightTextWidth = CInt(CqText.Width)
            End If

            CeText = New GoText
            GoView1.Document.Add(CeText)
            CeText.Text = ParamValueString(18)
            CeText.Left = CenterlineX + PumpCylinderLengthPar + ArrowLeftOfPump
            CeText.Top = CurrentY
            CeText.Selectable = False
            CurrentY = CurrentY + TextHeight
            If CeText.Width > MaxRightTextWidth Then
                MaxRightTextWidth = CInt(CeText.Width)
            End If
        End If

        'write text below the pump
        CurrentY = PumpTriangle.Bottom + 12

        ' The bottom column starts 12 px under the triangle's bottom bound and stacks, each line
        ' centred on CenterlineX: volume flow, mass flow, dH, dP, power, speed, efficiency, BEP
        ' and percent BEP. Each line reads its string by the index F set up earlier.
        Dim VolFlowText As New GoText
        GoView1.Document.Add(VolFlowText)
        VolFlowText.Text = ParamValueString(2)
        VolFlowText.Left = CenterlineX - VolFlowText.Width / 2
        VolFlowText.Top = CurrentY
        VolFlowText.Selectable = False
        CurrentY = CurrentY + TextHeight

        Dim MassFlowText As New GoText
        GoView1.Document.Add(MassFlowText)
        MassFlowText.Text = ParamValueString(1)
        MassFlowText.Left = CenterlineX - MassFlowText.Width / 2
        MassFlowText.Top = CurrentY
        MassFlowText.Selectable = False
        CurrentY = CurrentY + TextHeight

        Dim DHText As New GoText
        GoView1.Document.Add(DHText)
        DHText.Text = ParamValueString(4)
        DHText.Left = CenterlineX - DHText.Width / 2
        DHText.Top = CurrentY
        DHText.Selectable = False
        CurrentY = CurrentY + TextHeight

        Dim DPText As New GoText
        GoView1.Document.Add(DPText)
        DPText.Text = ParamValueString(3)
        DPText.Left = CenterlineX - DPText.Width / 2
        DPText.Top = CurrentY
        DPText.Selectable = False
        CurrentY = CurrentY + TextHeight

        Dim PumpPowerInfoText As New GoText
        GoView1.Document.Add(PumpPowerInfoText)
        PumpPowerInfoText.Text = ParamValueString(7)
        PumpPowerInfoText.Left = CenterlineX - PumpPowerInfoText.Width / 2
        PumpPowerInfoText.Top = CurrentY
        PumpPowerInfoText.Selectable = False
        CurrentY = CurrentY + TextHeight
        ' BottomY is set here and set again after the percent BEP line, so the last line decides
        ' the form height.
        BottomY = CInt(PumpPowerInfoText.Top + PumpPowerInfoText.Height)

        Dim SpeedInfoText As New GoText
        GoView1.Document.Add(SpeedInfoText)
        SpeedInfoText.Text = ParamValueString(6)
        SpeedInfoText.Left = CenterlineX - SpeedInfoText.Width / 2
        SpeedInfoText.Top = CurrentY
        SpeedInfoText.Selectable = False
        CurrentY = CurrentY + TextHeight

        Dim EffInfoText As New GoText
        GoView1.Document.Add(EffInfoText)
        EffInfoText.Text = ParamValueString(5)
        EffInfoText.Left = CenterlineX - EffInfoText.Width / 2
        EffInfoText.Top = CurrentY
        EffInfoText.Selectable = False
        CurrentY = CurrentY + TextHeight

        Dim BEPText As New GoText
        GoView1.Document.Add(BEPText)
        BEPText.Text = ParamValueString(8)
        BEPText.Left = CenterlineX - BEPText.Width / 2
        BEPText.Top = CurrentY
        BEPText.Selectable = False
        CurrentY = CurrentY + TextHeight

        Dim PctBEPText As New GoText
        GoView1.Document.Add(PctBEPText)
        PctBEPText.Text = ParamValueString(9)
        PctBEPText.Left = CenterlineX - PctBEPText.Width / 2
        PctBEPText.Top = CurrentY
        PctBEPText.Selectable = False
        CurrentY = CurrentY + TextHeight
        BottomY = CInt(PctBEPText.Top + PctBEPText.Height)

        'width and height automatically adjust with this code
        Me.Width = CInt(HMechText.Left + MaxRightTextWidth + 50)
        Me.Height = BottomY + ButtonPanelHeight + 60
        LockDownAllObjs()

    End Sub
#End Region

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Closes the form.
    ''' </summary>
    Private Sub BTN_Close_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Close.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Prints a copy of the document in a new AFTDiagram. The copy gets a 10 px margin and a clone
    ''' of the output-window page configuration with export off and scaling 120. It is rescaled to
    ''' fit, and PrintScale is set to the resulting DocScale before Print. The workspace form is
    ''' made active before printing and the output form after. An exception is shown through
    ''' ShowMessage instead of propagating.
    ''' </summary>
    Private Sub BTN_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Print.Click
        Try

            FORMMDI.SetActiveForm(FORMWorkspace)
            Dim newgoview As New AFTDiagram
            ' Working on a copy of the document leaves the on-screen document, its locks and its
            ' view untouched by the rescaling below.
            newgoview.Document = GoView1.Document.Copy()
            newgoview.Margin = New Padding(10)
            newgoview.AFTPageConfiguration = PrintPageConfigs(PrimaryWindowEnum.OUTPUT_WINDOW).Clone()
            newgoview.AFTPageConfiguration.ExportAs = ExportEnum.none
            newgoview.AFTPageConfiguration.Scaling = 120
            newgoview.RescaleToFit()
            newgoview.PrintScale = newgoview.DocScale

            newgoview.Print()
            FORMMDI.SetActiveForm(FORMOutput)
        Catch ex As Exception
            ShowMessage(ex, Me, "There was an error printing the Results Diagram.")
        End Try
    End Sub

    Private Sub BTN_Copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Copy.Click
        Try

            ' Clears the clipboard, then places the whole view on it rendered as a bitmap. Errors
            ' are reported through ShowMessage with this form as owner.
            Clipboard.Clear()
            Clipboard.SetImage(GoView1.GetBitmap())
        Catch ex As Exception
            ShowMessage(ex, Me, "There was an error copying the image to clipboard.")
        End Try
    End Sub
#End Region

#Region " Designer Adjustments "
    ''' <summary>
    ''' Enter closes the form only when GeneralPref.EnterToCloseForm is set, by making BTN_Close the
    ''' AcceptButton; otherwise the form has no accept button. Fonts and form styling are then
    ''' applied to the whole form.
    ''' </summary>
    Private Sub ResultsDiagramForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If GeneralPref.EnterToCloseForm Then
            Me.AcceptButton = Me.BTN_Close
        Else
            Me.AcceptButton = Nothing
        End If

        SetFonts(Me) ' set the font based control
        SetFormStyles(Me, 0) 'sets background image and color on form

    End Sub

    Private Sub AftTrackBar2_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs)

    End Sub

    Private Sub AftTrackBar2_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs)

    End Sub

    Private Sub AftTrackBar2_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)

    End Sub
    ''' <summary>
    ''' Turns off copy, delete, edit, move, reshape, resize and select for the whole document, on
    ''' top of the per-object Selectable = False set while building. Both Setup methods call it as
    ''' their last step.
    ''' </summary>
    Private Sub LockDownAllObjs()
        'restrict changes
        GoView1.Document.AllowCopy = False
        GoView1.Document.AllowDelete = False
        GoView1.Document.AllowEdit = False
        GoView1.Document.AllowMove = False
        GoView1.Document.AllowReshape = False
        GoView1.Document.AllowResize = False
        GoView1.Document.AllowSelect = False
    End Sub
#End Region

End Class
