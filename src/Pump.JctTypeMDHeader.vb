' Writes the two-line column header captions for pump, compressor and fan parameters into a grid,
' one parameter group per call. The caller passes a parameter number and the index of the last
' column already used, and the routine appends that group's headers to the right of it. Because
' the column index is passed by reference, repeated calls for successive parameters lay the groups
' out left to right without gaps, and each call hands back where the next group should start. Each
' header cell is produced the same way: select the column, set its caption, then apply an
' alignment through CommonControls.SetGridColAlignment. Several groups widen, narrow or disappear
' depending on shared settings (SlurryMode, ShowTransientFeatures, SSLEnabled,
' IsHeatTransferModeled), so a caller must rely on the returned column rather than on a fixed
' width per parameter.
Option Strict Off
Option Explicit On
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.Utils.Extensions
Imports DevExpress.Data.TreeList
Imports System.Math
Imports ArrowEngineTypeLib
Imports DevExpress.Utils.Layout

Partial Friend Class Pump


    ''' <summary>
    ''' GridCol is both input and output: on entry it is the last column already filled, and on
    ''' return it is the last column this call wrote. A ParamNum that matches no case leaves it
    ''' untouched. Captions are written through the grid's current cell, so the row the caller left
    ''' current is the row that receives every caption here; this routine never changes the row.
    ''' LocalGrid is passed ByRef, but only its Col and Text are set here and the reference itself
    ''' is never reassigned.
    ''' </summary>
    Public Sub LoadJctTypeMDHeader(ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef GridCol As Integer, ByVal ParamNum As Integer)

        ' In EXE_Mode any failing statement is skipped and execution carries on with the next
        ' line. Every GridCol increment still runs, so the returned column still counts all the
        ' headers of the group even if a caption or alignment call failed. Outside EXE_Mode an
        ' error propagates to the caller part way through a group; if the caller passed a plain
        ' variable, GridCol may already have moved past some of the group.
        If EXE_Mode Then
            On Error Resume Next
        End If
        ' Every case follows the same pattern of increment first, then write, so each header lands
        ' at GridCol + 1 and GridCol ends on the last header written. For example, entering with
        ' GridCol = 4 and ParamNum = PumpPDCompCategory writes column 5 and returns 5. A case that
        ' adds two columns from 4 writes 5 and 6 and returns 6.
        Select Case ParamNum
            Case PumpParamNumber.FanCompType
                ' The increment has to come before the column is selected; otherwise this caption
                ' would overwrite the previous group's last header.
                GridCol = GridCol + 1

                ' Text writes into the current cell, so the column must be selected before the
                ' caption is set. The vbCrLf in the caption splits the header over two lines.
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Comp./Fan" & vbCrLf & "Type"
                ' This single-column group passes 2 as the second alignment argument, whereas the
                ' Category header below passes 8 for the same kind of caption.
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)

            ' One column, written at the next free position.
            Case PumpParamNumber.PumpPDCompCategory
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Comp./Fan" & vbCrLf & "Category"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
            ' Two columns in a fixed order: suction link first, then discharge link. GridCol
            ' advances by 2.
            Case PumpParamNumber.PumpPDCompBleed
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Interstage Bleed" & vbCrLf & "Link, Suction"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Interstage Bleed" & vbCrLf & "Link, Discharge"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)

            ' Five columns: pump type, its constant (C), fluid type, its constant (K), then pump
            ' speed. For example, with GridCol = 5 on entry, columns 6 through 10 are written and
            ' 10 is returned.
            Case PumpParamNumber.PumpPDCompAccelType
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Acceleration Head" & vbCrLf & "Pump Type"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Acceleration Head" & vbCrLf & "Pump Type Constant (C)"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Acceleration Head" & vbCrLf & "Fluid Type"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Acceleration Head" & vbCrLf & "Fluid Type Constant (K)"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Acceleration Head" & vbCrLf & "Pump Speed (rpm)"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)

            ' A value column and its units column, plus a third "Flow Type" column only when
            ' SlurryMode is settling. From GridCol = 3, columns 4 and 5 are written and 5 is
            ' returned, or 4, 5 and 6 with 6 returned in settling mode.
            Case PumpParamNumber.PumpPDFlowRate
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Flow" & vbCrLf & "Rate"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Flow" & vbCrLf & "Rate Units"
                ' Units columns in this group pass 2 for alignment, while the numeric value column
                ' above passes 8.
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
                ' The extra column depends on SlurryMode at the moment the header is built. If the
                ' mode changes, the header must be rebuilt for column positions to stay aligned.
                If SlurryMode = slurrymodeEnum.slurrymodeSettling Then
                    GridCol = GridCol + 1
                    LocalGrid.Col = GridCol
                    LocalGrid.Text = "Flow" & vbCrLf & "Type"
                    CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
                End If

            ' Ten columns. The first two, flow rate type and number of heads, are specific to this
            ' group. The remaining eight (operating speed through rod length units) carry the same
            ' captions, in the same value/units order, as the matching columns in the
            ' PumpPDCompType group below.
            Case PumpParamNumber.PumpPDFlowRateType
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Flow Rate" & vbCrLf & "Type"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
                ' From here on the columns alternate between a value header (alignment 8) and its
                ' units header (alignment 2), except for the number of heads column, which stands
                ' alone.
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Number of" & vbCrLf & "Heads"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Operating" & vbCrLf & "Speed"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Operating" & vbCrLf & "Speed Units"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Bore"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Bore" & vbCrLf & "Units"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Stroke"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Stroke" & vbCrLf & "Units"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Rod" & vbCrLf & "Length"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Rod Length" & vbCrLf & "Units"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
            ' The widest group, at 23 columns: three configuration columns (single acting,
            ' cylinder arrangement, number of cylinders), then ten value/units pairs running from
            ' operating speed to discharge closing angle. Entering with GridCol = 0 writes columns
            ' 1 through 23 and returns 23.
            Case PumpParamNumber.PumpPDCompType
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Single" & vbCrLf & "Acting"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Cylinder" & vbCrLf & "Arrangement"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                ' Number of cylinders passes 2 for alignment, like the other configuration columns
                ' before it, rather than the 8 used by the value columns that follow.
                LocalGrid.Text = "Number of" & vbCrLf & "Cylinders"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Operating" & vbCrLf & "Speed"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Operating" & vbCrLf & "Speed Units"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Bore"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Bore" & vbCrLf & "Units"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Stroke"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Stroke" & vbCrLf & "Units"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Rod" & vbCrLf & "Length"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Rod Length" & vbCrLf & "Units"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Rod" & vbCrLf & "Diameter"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Rod Diameter" & vbCrLf & "Units"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
                ' The phase shift and the four valve timing angles each occupy a value column
                ' followed by a units column, so their units can be shown per row.
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Crankshaft Phase" & vbCrLf & "Shift"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Crankshaft Phase" & vbCrLf & "Shift Units"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Suction Opening" & vbCrLf & "Angle"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Suction Opening" & vbCrLf & "Angle Units"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Suction Closing" & vbCrLf & "Angle"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Suction Closing" & vbCrLf & "Angle Units"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Discharge Opening" & vbCrLf & "Angle"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Discharge Opening" & vbCrLf & "Angle Units"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Discharge Closing" & vbCrLf & "Angle"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Discharge Closing" & vbCrLf & "Angle Units"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
            ' One column, written at the next free position.
            Case PumpParamNumber.PumpPDAmbientType
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Current" & vbCrLf & "Configuration"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
            ' Four columns, laid out as independent variable, its units, dependent variable, its
            ' units. Unlike most units columns, both units headers here pass 8 for alignment.
            Case PumpParamNumber.FanPumpCoolingAir
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Independent" & vbCrLf & "Variable"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Ind. Variable" & vbCrLf & "Units"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                ' In this third column the alignment call comes before the caption. Both calls
                ' address the column GridCol was just advanced to, so alignment and caption still
                ' belong to the same column.
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                LocalGrid.Text = "Dependent" & vbCrLf & "Variable"
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Dep. Variable" & vbCrLf & "Units"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
            ' Two columns: the reference density value and its units.
            Case PumpParamNumber.FanPumpCoolingAirSRho
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Reference" & vbCrLf & "Density"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Reference" & vbCrLf & "Density Units"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
            ' Four columns, as two value/units pairs: reference inlet pressure first, then
            ' reference inlet temperature.
            Case PumpParamNumber.FanPumpElecMotorEx
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Reference" & vbCrLf & "Inlet Pressure"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Reference" & vbCrLf & "Inlet Pressure Units"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Reference" & vbCrLf & "Inlet Temperature"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Reference" & vbCrLf & "Inlet Temperature Units"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
            ' Five columns for curve constants a to e, in alphabetical order, all aligned with 8.
            ' From GridCol = 7 this writes 8 through 12 and returns 12.
            Case PumpParamNumber.PumpAddedHeadCurveConstantA
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Comp./Fan Curve" & vbCrLf & "Constant a"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Comp./Fan Curve" & vbCrLf & "Constant b"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Comp./Fan Curve" & vbCrLf & "Constant c"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Comp./Fan Curve" & vbCrLf & "Constant d"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Comp./Fan Curve" & vbCrLf & "Constant e"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
            ' The same five-constant layout as the group above with a different caption prefix.
            ' ParamNum alone decides which of the two prefixes is written.
            Case PumpParamNumber.PumpEffHeadPowerCurveConstantA
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Efficiency/Power Curve" & vbCrLf & "Constant a"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Efficiency/Power Curve" & vbCrLf & "Constant b"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Efficiency/Power Curve" & vbCrLf & "Constant c"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Efficiency/Power Curve" & vbCrLf & "Constant d"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Efficiency/Power Curve" & vbCrLf & "Constant e"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
            ' One column, written at the next free position.
            Case PumpParamNumber.PumpAddedPressType
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Added Press." & vbCrLf & "Type"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
            ' Two columns: the runout flow rate value and its units.
            Case PumpParamNumber.PumpPDTapperQ
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Runout Flow" & vbCrLf & "Rate"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Runout Flow" & vbCrLf & "Rate Units"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
            'Added to show pump speed in case Q/N data is specified
            Case PumpParamNumber.PumpQNSpeedPump
                ' One column holding only the caption "Speed", with no units column alongside it.
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Speed"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
            ' Three or four columns. The optional "Flow Type" column is inserted between the units
            ' column and "Control Type", so Control Type moves right when SlurryMode is settling.
            ' For example, from GridCol = 10 the columns are Control Value 11, units 12 and
            ' Control Type 13, or in settling mode Flow Type 13 and Control Type 14, with 14
            ' returned.
            Case PumpParamNumber.PumpSpeedConstant
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Control" & vbCrLf & "Value"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Control" & vbCrLf & "Value Units"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
                ' SlurryMode() with parentheses reads the same member as the bare SlurryMode test
                ' in the flow rate case, so both groups react to the same setting.
                If SlurryMode() = slurrymodeEnum.slurrymodeSettling Then
                    GridCol = GridCol + 1
                    LocalGrid.Col = GridCol
                    LocalGrid.Text = "Flow" & vbCrLf & "Type"
                    CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
                End If
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Control" & vbCrLf & "Type"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
            ' The only header in the routine that passes 5 as the alignment argument.
            Case PumpParamNumber.PumpSpeedControlledWhen
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Control When" & vbCrLf & "Exceeded Only"
                CommonControls.SetGridColAlignment(LocalGrid, 5, GridCol, 1, 3)
            ' Two columns: the heat added value and its units.
            Case PumpParamNumber.PumpHeatAdded
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Heat Added" & vbCrLf & "To Fluid"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Heat Added" & vbCrLf & "Units"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
            ' One column, written at the next free position.
            Case PumpParamNumber.PumpViscosityCorrection
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Viscosity" & vbCrLf & "Correction"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
            ' One column, written at the next free position.
            Case PumpParamNumber.PumpPDProcess
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Compression" & vbCrLf & "Process"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
            ' Two columns: the shaft size value and its units.
            Case PumpParamNumber.PumpPDShaftSize
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Shaft" & vbCrLf & "Size"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Shaft" & vbCrLf & "Size Units"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
            ' Three columns. Maximum and minimum impeller diameter share a single units column,
            ' which comes after both values rather than after each one.
            Case PumpParamNumber.PumpPDImpD
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Max Impeller" & vbCrLf & "Diameter"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Min Impeller" & vbCrLf & "Diameter"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Max/Min Impeller" & vbCrLf & "Diameter Units"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
            ' Three columns: the current seal drag setting, the seal drag value, then its units.
            Case PumpParamNumber.FanPumpSealDrag
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Current" & vbCrLf & "Seal Drag"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Seal" & vbCrLf & "Drag"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Seal Drag" & vbCrLf & "Units"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
            ' Two columns: the reference elevation value and its units.
            Case PumpParamNumber.PumpNPSHRefElev
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "NPSH Ref." & vbCrLf & "Elevation"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "NPSH Ref." & vbCrLf & "Elev. Units"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
            ' The single-column groups from here to the transient parameters each add exactly one
            ' header and advance GridCol by 1.
            Case PumpParamNumber.PumpNumberOfPumps
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Number Of" & vbCrLf & "Pumps"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
            Case PumpParamNumber.PumpPDImpDRatio
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Impeller" & vbCrLf & "Ratio"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
            Case PumpParamNumber.PumpSizingLevel
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Sizing" & vbCrLf & "Level"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
            Case PumpParamNumber.PumpProductName
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Pump" & vbCrLf & "List"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
            Case PumpParamNumber.PumpDesignReqs
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Design" & vbCrLf & "Requirements"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
            ' Each of the eight transient parameters from here through PumpDelayTrans adds one
            ' column only when ShowTransientFeatures is set. When it is not set, that case writes
            ' nothing and returns GridCol unchanged, so the columns after it shift left by one for
            ' each transient parameter the caller includes.
            Case PumpParamNumber.PumpFirstTransExist
                If ShowTransientFeatures Then
                    GridCol = GridCol + 1
                    LocalGrid.Col = GridCol
                    LocalGrid.Text = "First Transient" & vbCrLf & "Data Exists"
                    CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                End If
            ' Same rule as above: one column, or none when transient features are hidden.
            Case PumpParamNumber.PumpSecondTransExist
                If ShowTransientFeatures Then
                    GridCol = GridCol + 1
                    LocalGrid.Col = GridCol
                    LocalGrid.Text = "Second Transient" & vbCrLf & "Data Exists"
                    CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                End If
            ' Same rule as above: one column, or none when transient features are hidden.
            Case PumpParamNumber.PumpFirstEvent
                If ShowTransientFeatures Then
                    GridCol = GridCol + 1
                    LocalGrid.Col = GridCol
                    LocalGrid.Text = "First" & vbCrLf & "Event"
                    CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                End If
            Case PumpParamNumber.PumpSecondEvent
                If ShowTransientFeatures Then
                    GridCol = GridCol + 1
                    LocalGrid.Col = GridCol
                    LocalGrid.Text = "Second" & vbCrLf & "Event"
                    CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                End If
            ' Same rule as above: one column, or none when transient features are hidden.
            Case PumpParamNumber.PumpAbsTransEvent
                If ShowTransientFeatures Then
                    GridCol = GridCol + 1
                    LocalGrid.Col = GridCol
                    LocalGrid.Text = "Absolute" & vbCrLf & "Transient Data"
                    CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                End If
            Case PumpParamNumber.PumpTransSpecConditions
                If ShowTransientFeatures Then
                    GridCol = GridCol + 1
                    LocalGrid.Col = GridCol
                    LocalGrid.Text = "Transient" & vbCrLf & "Special Condition"
                    CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                End If
            ' Same rule as above: one column, or none when transient features are hidden.
            Case PumpParamNumber.PumpRepeatTrans
                If ShowTransientFeatures Then
                    GridCol = GridCol + 1
                    LocalGrid.Col = GridCol
                    LocalGrid.Text = "Repeat" & vbCrLf & "Transient"
                    CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                End If
            ' The last of the transient-gated headers, subject to the same ShowTransientFeatures
            ' rule.
            Case PumpParamNumber.PumpDelayTrans
                If ShowTransientFeatures Then
                    GridCol = GridCol + 1
                    LocalGrid.Col = GridCol
                    LocalGrid.Text = "Transient" & vbCrLf & "Start"
                    CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                End If
            ' Two columns: the nominal efficiency value and its units.
            Case PumpParamNumber.PumpNomEff
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Nominal" & vbCrLf & "Efficiency"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Nominal" & vbCrLf & "Eff. Units"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
            ' Two columns: the nominal NPSH value and its units.
            Case PumpParamNumber.PumpNomNPSH
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Nominal" & vbCrLf & "NPSH"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Nominal" & vbCrLf & "NPSH Units"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
            ' One column, written at the next free position.
            Case PumpParamNumber.PumpVariableSpeedCheckValve
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Check" & vbCrLf & "Valve"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
            ' Four columns as two value/units pairs (pressure, then depth), plus a temperature
            ' pair only when IsHeatTransferModeled() returns True. From GridCol = 20 this writes
            ' 21 to 24 and returns 24, or writes 21 to 26 and returns 26 with heat transfer
            ' modeled.
            Case PumpParamNumber.PumpSubPressureType
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Submerged Pump" & vbCrLf & "Pressure"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Submerged Pump" & vbCrLf & "Pressure Units"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Submerged Pump" & vbCrLf & "Depth"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Submerged Pump" & vbCrLf & "Depth Units"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
                ' The temperature pair is appended after the depth pair, so turning on heat
                ' transfer modeling never moves the pressure or depth columns.
                If IsHeatTransferModeled() Then
                    GridCol = GridCol + 1
                    LocalGrid.Col = GridCol
                    LocalGrid.Text = "Submerged Pump" & vbCrLf & "Temperature"
                    CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                    GridCol = GridCol + 1
                    LocalGrid.Col = GridCol
                    LocalGrid.Text = "Submerged Pump" & vbCrLf & "Temperature Units"
                    CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
                End If
            ' One column, written at the next free position.
            Case PumpParamNumber.PumpBackwardsRotation
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Backwards Rotation" & vbCrLf & "Allowed"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
            Case PumpParamNumber.PumpTransientType
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Transient" & vbCrLf & "Type"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
            ' Two columns: the rotating inertia value and its units.
            Case PumpParamNumber.PumpRotatingInertiaVar
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Rotating" & vbCrLf & "Inertia"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Rotating" & vbCrLf & "Inertia Units"
                CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
            ' One column, and no units column is created for rated speed.
            Case PumpParamNumber.PumpRatedSpeedVar
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Rated" & vbCrLf & "Speed"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
            Case PumpParamNumber.PumpPerfCurveInSim
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Performance Curve" & vbCrLf & "In Simulation"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
            ' Three columns: data source, number of increments, then angle definition. All three
            ' are aligned with 8.
            Case PumpParamNumber.PumpFourQDatSource
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Four Quad" & vbCrLf & "Data Source"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Number Four Quad" & vbCrLf & "Increments"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Angle" & vbCrLf & "Definition"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
            ' One column, written at the next free position.
            Case PumpParamNumber.PumpFourQDimRefPoint
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Four Quad Dimensional" & vbCrLf & "Reference Point"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
            ' With SSLEnabled this adds four columns (derate method, impeller size, its units,
            ' percent fines); without it, only the derate method column. The derate method is
            ' first in both branches, so its position is the same whichever way the flag is set.
            ' Only the later columns come and go.
            Case PumpParamNumber.PumpSSLMethODs
                If SSLEnabled Then
                    GridCol = GridCol + 1
                    LocalGrid.Col = GridCol
                    LocalGrid.Text = "Derate" & vbCrLf & "Method"
                    CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                    GridCol = GridCol + 1
                    LocalGrid.Col = GridCol
                    LocalGrid.Text = "Impeller" & vbCrLf & "Size"
                    CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                    GridCol = GridCol + 1
                    LocalGrid.Col = GridCol
                    LocalGrid.Text = "Impeller" & vbCrLf & "Size Units"
                    ' This units column passes 8, not the 2 used by most units headers in this
                    ' routine.
                    CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                    GridCol = GridCol + 1
                    LocalGrid.Col = GridCol
                    LocalGrid.Text = "Percent" & vbCrLf & "Fines"
                    CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                Else
                    GridCol = GridCol + 1
                    LocalGrid.Col = GridCol
                    LocalGrid.Text = "Derate" & vbCrLf & "Method"
                    CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                End If
            ' SSLUserCH, SSLUserCQ, SSLUserCE and SSLEfficiencyDerating each add one column only
            ' when SSLEnabled is set. Otherwise they add nothing and GridCol is returned
            ' unchanged.
            Case PumpParamNumber.SSLUserCH
                If SSLEnabled Then
                    GridCol = GridCol + 1
                    LocalGrid.Col = GridCol
                    LocalGrid.Text = "User CH"
                    CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                End If
            Case PumpParamNumber.SSLUserCQ
                If SSLEnabled Then
                    GridCol = GridCol + 1
                    LocalGrid.Col = GridCol
                    LocalGrid.Text = "User CQ"
                    CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                End If
            Case PumpParamNumber.SSLUserCE
                If SSLEnabled Then
                    GridCol = GridCol + 1
                    LocalGrid.Col = GridCol
                    LocalGrid.Text = "User CE"
                    CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                End If
            ' The last of the SSLEnabled-gated headers, following the same rule.
            Case PumpParamNumber.SSLEfficiencyDerating
                If SSLEnabled Then
                    GridCol = GridCol + 1
                    LocalGrid.Col = GridCol
                    LocalGrid.Text = "Efficiency" & vbCrLf & "Derating"
                    CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                End If
            ' One column, written at the next free position.
            Case PumpParamNumber.PumpDynamicViscosityMinimumSpeed
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Mimimum" & vbCrLf & "Speed"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
            ' One column; no units column follows.
            Case PumpParamNumber.PumpDynamicViscosityCommonPipingGroupName
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "Common Piping" & vbCrLf & "Group Name"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
            ' Three columns in a fixed order: POR source, lower, then upper.
            Case PumpParamNumber.PumpDynamicViscosityRatedCapacity
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "POR" & vbCrLf & "Source"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "POR" & vbCrLf & "Lower"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "POR" & vbCrLf & "Upper"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
            ' Five columns: a shared flow units column first, then the lower limit at 100% and at
            ' minimum, then the upper limit at 100% and at minimum. From GridCol = 30 this writes
            ' 31 to 35 and returns 35.
            Case PumpParamNumber.PumpDynamicViscosityAllowableOpRange
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "AOR" & vbCrLf & "Flow Units"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "AOR Lower" & vbCrLf & "at 100%"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "AOR Lower" & vbCrLf & "at Min"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "AOR Upper" & vbCrLf & "at 100%"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                GridCol = GridCol + 1
                LocalGrid.Col = GridCol
                LocalGrid.Text = "AOR Upper" & vbCrLf & "at Min"
                CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
        End Select

    End Sub

End Class
