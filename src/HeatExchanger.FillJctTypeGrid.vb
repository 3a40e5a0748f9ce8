' Fills a property grid with read-only summary rows describing a heat exchanger junction's current
' settings. It first adjusts elevation rows already in the grid, then appends sections in a fixed
' order: loss model, base area, tube configuration, thermal data, transient data, optional common
' junction rows, and cost. Rows appear in the order they are appended, and the sections other than
' loss model and Optional are added only when their settings apply. Each row is added through
' CommonControls.AddCheckBoxGridRow with a caption, a display string built from this class's
' fields and units, and a trailing integer that rows for the same setting share.
Option Strict Off
Option Explicit On

Imports Arrow.GlobalDeclarations
Imports DevExpress.Utils.Filtering.Internal
Imports C1.Win.C1FlexGrid.Classic
Imports System.Web
Imports System.Data.SqlClient
Imports System.Math
Imports DevExpress.XtraEditors.XtraMessageBox
Imports VB = Microsoft.VisualBasic
Imports Arrow.C1Utilities

Partial Friend Class HeatExchanger

 ''' <summary>
 ''' Works on GEGrid in place by appending to whatever rows it already holds. The row-adding results
 ''' stored in lastRow and lastrowflag are not read afterwards, so each row is added unconditionally
 ''' once its branch is chosen.
 ''' </summary>
 Function FillJctTypeGrid(ByRef GEGrid As C1FlexGridClassic, ByRef Parent As JunctionCommon) Implements ICompIO.FillEditGrid
  ' Only in EXE_Mode, a failing statement is skipped and execution continues with the next row, so
  ' a bad field leaves its row out instead of aborting the whole grid. Outside EXE_Mode, errors
  ' reach the caller.
  If EXE_Mode Then On Error Resume Next
  Dim lastRow As Boolean, lastrowflag As Boolean, rowText As String, i As Integer
  Dim Comma As String
  ' The separator for joining curve-fit constants must differ from the decimal symbol, or a value
  ' like 1,5 would read as two constants. When the decimal symbol already equals the comma-type
  ' separator, the colon-type separator is used instead.
  If DecimalSymbol <> GetSepTypeCharacter(sepTypeEnum.SepTypeComma) Then
   Comma = GetSepTypeCharacter(sepTypeEnum.SepTypeComma)
  Else
   Comma = GetSepTypeCharacter(sepTypeEnum.septypeColon)
  End If
  ' Placeholder shown wherever a value or its units are not set.
  Dim none As String = "Unspecified"
  lastrowflag = False
  With GEGrid
   ' Walks from the last row to the first because RemoveItem shifts later rows up; a forward loop
   ' would skip the row after each removal. Column 3 is matched against the captions, so "Inlet
   ' Elevation" becomes a single "Elevation" row and "Outlet Elevation" is dropped.
   For i = .Rows - 1 To 0 Step -1
    If .Cell(CellPropertySettings.flexcpText, i, 3) = "Inlet Elevation" Then .TextMatrix(i, 3) = "Elevation" Else If .Cell(CellPropertySettings.flexcpText, i, 3) = "Outlet Elevation" Then .RemoveItem(i)
   Next i
  End With
  lastrowflag = False 'Always display the header and the loss type for Heat Exchangers
  lastrowflag = CommonControls.AddCheckBoxGridHeaderSection(GEGrid, "Loss Model", 0, 0)
  ' LossType 1 shows a constant K, 2 and 3 show a variable-loss curve, and 4 shows the tube
  ' configuration; any other value adds no loss-model row under the header.
  Select Case LossType
   Case 1
    ' A negative user loss value suppresses the K row entirely rather than showing a negative
    ' constant.
    If mvarUserLossValue >= 0 Then lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Constant Loss Type", "K = " & ToSTR(mvarUserLossValue), 0, 102)
   Case 2, 3
    ' GEGridCommonString builds the description of the curve from the loss, pressure and flow
    ' types and their units.
    rowText = GEGridCommonString(LossType, PressureType, FlowType, PressureUnits, FlowUnits)
    lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Variable Loss Type", rowText, 0, 102)
    ' Curve-fit types 1 and -2 list the fitted constants, and type 2 shows an interpolated table;
    ' any other curve-fit type adds no row here.
    If CurveFitType = 1 Or CurveFitType = -2 Then
     ' CurveFitConstant(0) is read only when at least one constant exists, so an empty set shows
     ' "Unspecified" instead.
     If NumCurveFitConsts = 0 Then
      lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Constants", none, 0, 105)
     Else
      ' Starts with the first constant and prefixes the separator to each later one, so N
      ' constants give N-1 separators. For example, three constants 2, 0.5 and 7 become "2", then
      ' "2" sep "0.5", then "2" sep "0.5" sep "7".
      rowText = ToSTR(CurveFitConstant(0))
      For i = 1 To NumCurveFitConsts - 1
       rowText = rowText & Comma & ToSTR(CurveFitConstant(i))
      Next
      lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Constants", rowText, 0, 105)
     End If
    ElseIf CurveFitType = 2 Then
     lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Values", "X-Y Interpolated", 0, 105)
    End If
    ' SpecifiedCondition deliberately adds no reference density row; only the other three modes
    ' are listed.
    Select Case RefDensityType
     Case refdensityEnum.NoCorrection
      lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Reference Density", "No Correction", 0, 132)
     Case refdensityEnum.WaterAtStd
      lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Reference Density", "Water @STP", 0, 132)
     Case refdensityEnum.SpecifiedCondition
     Case refdensityEnum.UserSpecified
      ' The user-specified density shows its value followed by its display unit in parentheses.
      lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Reference Density", "User Specified (" & RefDensityUserValue.ToString() & " " & GetCustomDisplayUnit(8, RefDensityUserUnits) & ")", 0, 132)
    End Select
   Case 4
    lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Loss Model", "Tube Configuration", 0, 102)
  End Select

  ' The loss multipliers row appears only when the multiplier table has data points.
  If mvarLossMultipliers.NumDataPoints > 0 Then lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Loss Multipliers", "Losses Change with Diameter", 0, 117)

  ' Base area types 0, 1, 4 and 5 name the pipe area used. Types 2 and 3 show the stored value
  ' with its unit: type 2 captioned as an area, type 3 as a diameter with a different unit
  ' category. Other values add no row.
  Select Case mvarBaseAreaType
   Case 0
    lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Base Area", "Upstream Pipe Area", 0, 115)
   Case 1
    lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Base Area", "Downstream Pipe Area", 0, 115)
   Case 2
    lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Base Area", ToSTR(mvarBaseAreaValue) & " " & GetCustomDisplayUnit(1, mvarBaseAreaUnits), 0, 115)
   Case 3
    lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Base Diameter", ToSTR(mvarBaseAreaValue) & " " & GetCustomDisplayUnit(10, mvarBaseAreaUnits), 0, 115)
   Case 4
    lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Base Area", "Upstream Pipe Area Reduced", 0, 115)
   Case 5
    lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Base Area", "Downstream Pipe Area Reduced", 0, 115)
  End Select

  ' All tube rows depend on the tube-configuration loss model, LossType 4. Material and friction
  ' data set always appear, falling back to "Unspecified". Nominal size and material type appear
  ' only when non-empty.
  If LossType = 4 Then
   If Not EmptyString(TubeMaterial) Then
    lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Tube Material", TubeMaterial, 0, 119)
   Else
    lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Tube Material", none, 0, 119)
   End If
   If Not EmptyString(TubeSize) Then lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Tube Nominal Size", TubeSize, 0, 119)
   If Not EmptyString(TubeType) Then lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Tube Material Type", TubeType, 0, 119)
   If EmptyString(RoughnessDB) Then
    lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Friction Data Set", none, 0, 120)
   Else
    lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Friction Data Set", RoughnessDB, 0, 120)
   End If
   ' Roughness types 0 and 10 show a value with units, or "Unspecified" when the units are
   ' missing. Type 1 is relative, 3 and 4 show bare numbers, and 2, 5 and 6 take their text from
   ' GetRoughText. Types 8 and 9 add no roughness row, and unlisted types add nothing.
   Select Case RoughnessType
    Case 0
     If UnitsExist(RoughnessUnits) Then lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Roughness", ToSTR(Roughness) & " " & GetCustomDisplayUnit(10, RoughnessUnits), 0, 120) Else lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Roughness", none, 0, 120)
    Case 1
     lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Roughness (e/D)", ToSTR(Roughness) & " (Relative)", 0, 120)
    Case 2
     lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Roughness", GetRoughText(RoughnessType), 0, 120)
    Case 3
     lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "C Hazen Williams", ToSTR(Roughness), 0, 120)
    Case 4
     lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Friction Factor", ToSTR(Roughness), 0, 120)
    Case 5, 6
     lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Roughness", GetRoughText(RoughnessType), 0, 120)
    Case 7
     lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Roughness", "Frictionless", 0, 120)

    Case 8, 9
    Case 10
     If UnitsExist(RoughnessUnits) Then lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Roughness", ToSTR(Roughness) & " " & GetCustomDisplayUnit(18, RoughnessUnits), 0, 120) Else lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Roughness", none, 0, 120)
   End Select
   ' ScaleFactor is shown as a percentage by appending "%" to the stored number without scaling
   ' it.
   lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Scaling Factor", ToSTR(ScaleFactor) & "%", 0, 121)

   lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Total Number of Tubes", ToSTR(TotalNumTubes), 0, 122)
   lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Number of Tube Passes", ToSTR(NumPasses), 0, 123)
   lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Percent Blocked Tubes", ToSTR(PctBlockedTubes), 0, 124)
   ' Line continuations keep the If/Else as one statement. Without units the length shows
   ' "Unspecified" rather than a bare number.
   If UnitsExist(TubeLengthUnits) Then lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Tube Length", ToSTR(TubeLengthPerPass) & " " & GetCustomDisplayUnit(0, TubeLengthUnits), 0, 125) _
            Else lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Tube Length", none, 0, 125)
   lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Tube Fittings & Losses", ToSTR(AdditionalLossFactor), 0, 126)
  End If

  ' The Thermal Data header and its rows are added only when heat transfer is modeled. HexType
  ' then selects which quantities follow the type row.
  If IsHeatTransferModeled() Then
   lastrowflag = CommonControls.AddCheckBoxGridHeaderSection(GEGrid, "Thermal Data", 0, 0)
   lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Heat Exchanger Type", HeatExchTypeText(HexType), 0, 106)
   Select Case HexType
    Case 0
     If UnitsExist(HeatRateUnits) Then lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Heat Rate", ToSTR(HeatRate) & " " & GetCustomDisplayUnit(25, HeatRateUnits).Trim, 0, 107) _
              Else lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Heat Rate", none, 0, 107)
    ' HeatRate also holds the value for types 7 and 8, 10 and 11. It is shown as a discharge
    ' temperature, temperature rise or enthalpy rise by pairing it with a different caption and
    ' unit category.
    Case 7, 8
     If UnitsExist(HeatRateUnits) Then lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Discharge Temperature", ToSTR(HeatRate) & " " & GetCustomDisplayUnit(7, HeatRateUnits).Trim, 0, 108) _
              Else lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Discharge Temperature", none, 0, 108)
    Case 10
     If UnitsExist(HeatRateUnits) Then lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Temperature Rise", ToSTR(HeatRate) & " " & GetCustomDisplayUnit(7, HeatRateUnits).Trim, 0, 127) _
              Else lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Temperature Rise", none, 0, 127)
    Case 11
     If UnitsExist(HeatRateUnits) Then lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Enthalpy Rise", ToSTR(HeatRate) & " " & GetCustomDisplayUnit(21, HeatRateUnits).Trim, 0, 128) _
              Else lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Enthalpy Rise", none, 0, 128)
    Case 12
     ' For type 12 only the presence of curve units is checked; the curve data itself is not
     ' summarized.
     If UnitsExist(HeatRateCurveUnits) Then lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Heat Rate Variable", "Apply New Heat Rate Data", 0, 129) _
             Else lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Heat Rate Variable", none, 0, 129)
    ' Types 1 to 6 and 9 show the heat transfer area, the overall coefficient rows for the chosen
    ' mode, and then the three secondary-fluid rows, which follow every mode.
    Case 1 To 6, 9
     If UnitsExist(SecondAreaUnits) Then lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Heat Transfer Area", ToSTR(SecondArea) & " " & GetCustomDisplayUnit(1, SecondAreaUnits).Trim, 0, 112) _
             Else lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Heat Transfer Area", none, 0, 112)
     ' Each overall-coefficient mode adds a mode row, then its own inputs. Constant adds one
     ' coefficient, VaryWithFlow adds the heat rate curve row, and Estimated adds the metal,
     ' reference-flow and convection inputs.
     Select Case OverallUCalculationMode
      Case OverallUMode.Constant
       lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Overall HT Coef. Mode", "Constant", 0, 141)
       If UnitsExist(SecondConvCoefficientUnits) Then lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Overall Heat Transfer Coef.", ToSTR(SecondConvCoefficient) & " " & GetCustomDisplayUnit(17, SecondConvCoefficientUnits).Trim, 0, 113) _
           Else lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Overall Heat Transfer Coef.", none, 0, 113)
      Case OverallUMode.VaryWithFlow
       lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Overall HT Coef. Mode", "Variable Vs Flow", 0, 141)
       If UnitsExist(HeatRateCurveUnits) Then lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Heat Rate Variable", "Apply New Heat Rate Data", 0, 129) _
              Else lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Heat Rate Variable", none, 0, 129)
      Case OverallUMode.Estimated
       lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Overall HT Coeffiecient Mode", "Estimated", 0, 141)
       If UnitsExist(MetalConductivityUnits) Then lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Metal Conduction Coefficient", ToSTR(MetalConductivity) & " " & GetCustomDisplayUnit(15, MetalConductivityUnits).Trim, 0, 142) _
            Else lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Metal Conduction Coefficient.", none, 0, 142)
       If UnitsExist(MetalThicknessUnits) Then lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Effective Conductive Length", ToSTR(MetalThickness) & " " & GetCustomDisplayUnit(0, MetalThicknessUnits).Trim, 0, 143) _
           Else lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Effective Conductive Length", none, 0, 143)
       If UnitsExist(ConvectionCoeffUnits_Ref) Then lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Reference Convection Coef.", ToSTR(ConvectionCoeff_Ref) & " " & GetCustomDisplayUnit(17, ConvectionCoeffUnits_Ref).Trim, 0, 144) _
           Else lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Reference Convection Coef.", none, 0, 144)
       If UnitsExist(MassFlowUnits_Ref) Then lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Reference Mass Flow", ToSTR(MassFlow_Ref) & " " & GetCustomDisplayUnit(5, MassFlowUnits_Ref).Trim, 0, 145) _
            Else lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Reference Mass Flow", none, 0, 145)
       If UnitsExist(DynamicViscosityUnits_Ref) Then lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Reference Dynamic Viscosity", ToSTR(DynamicViscosity_Ref) & " " & GetCustomDisplayUnit(19, DynamicViscosityUnits_Ref).Trim, 0, 146) _
            Else lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Reference Dynamic Viscosity", none, 0, 146)

       ' The Reynolds ratio exponent row appears only for a non-negative exponent; negative values
       ' are left out.
       If ReynoldsRatioExponent >= 0 Then
        lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Reynolds Ratio Exponent", ToSTR(ReynoldsRatioExponent), 0, 102)
       End If
       If UnitsExist(SecondConvectionCoefficientUnits) Then lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Secondary Convection Coef.", ToSTR(SecondConvectionCoefficient) & " " & GetCustomDisplayUnit(17, SecondConvectionCoefficientUnits).Trim, 0, 148) _
             Else lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Secondary Convection Coef.", none, 0, 148)
     End Select

     ' These secondary-fluid rows are outside the inner Select, so they appear for every
     ' overall-coefficient mode of these exchanger types.
     If UnitsExist(SecondFlowRateUnits) Then lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Secondary Fluid Flow Rate", ToSTR(SecondFlowRate) & " " & GetCustomDisplayUnit(5, SecondFlowRateUnits).Trim, 0, 109) _
        Else lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Secondary Fluid Flow Rate", none, 0, 109)
     If UnitsExist(SecondSpecificHeatUnits) Then lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Secondary Fluid Specific Heat", ToSTR(SecondSpecificHeat) & " " & GetCustomDisplayUnit(16, SecondSpecificHeatUnits).Trim, 0, 110) _
        Else lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Secondary Fluid Specific Heat", none, 0, 110)
     If UnitsExist(SecondInletTempUnits) Then lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Secondary Fluid Inlet Temp.", ToSTR(SecondInletTemp) & " " & GetCustomDisplayUnit(7, SecondInletTempUnits).Trim, 0, 111) _
        Else lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Secondary Fluid Inlet Temp.", none, 0, 111)
   End Select
  End If

  ' The Transient Data section appears only when ShowTransientFeatures returns True.
  If ShowTransientFeatures() Then
   lastrowflag = CommonControls.AddCheckBoxGridHeaderSection(GEGrid, "Transient Data", 0, 0)
   ' A negative event parameter marks an event as not set and shows "Undefined". Otherwise
   ' GetEventText describes the value read through the EventParameter property.
   If mvarEventParameter(0) < 0 Then
    lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "First Event", "Undefined", 0, 139)
   Else
    lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "First Event", GetEventText(EventParameter(0)), 0, 139)
   End If
   If mvarEventParameter(1) < 0 Then
    lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Second Event", "Undefined", 0, 140)
   Else
    lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Second Event", GetEventText(EventParameter(1)), 0, 140)
   End If
   ' AbsoluteTime values 0 to 3 choose the initiation text; any other value adds no initiation
   ' row.
   Select Case AbsoluteTime
    Case 0 : lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Start Time", 0, 138)
    Case 1 : lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Single Event", 0, 138)
    Case 2 : lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Cyclic Dual Events", 0, 138)
    Case 3 : lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Sequential Dual Events", 0, 138)
   End Select
   ' Each transient data set is summarized by whether its YDataVaries(1) is True, not by its
   ' contents.
   If mvarTransientData(0).YDataVaries(1) Then lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "First Transient Data", "Apply New Transient Data", 0, 133) _
                   Else lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "First Transient Data", "None", 0, 133)
   If mvarTransientData(1).YDataVaries(1) Then lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Second Transient Data", "Apply New Transient Data", 0, 134) _
                   Else lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Second Transient Data", "None", 0, 134)
   ' One "Repeat Transient" row covers both data sets and shows "Yes" if either of them repeats.
   If (mvarRepeatTransient(0) Or mvarRepeatTransient(1)) Then lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Repeat Transient", "Yes", 0, 137) _
    Else lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Repeat Transient", "No", 0, 137)
   ' Only special conditions 0 and 1 have a row; other values add nothing.
   Select Case TransientSpecialCondition
    Case 0 : lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Transient Special Condition", "None", 0, 136)
    Case 1 : lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Transient Special Condition", "Ignore Transient Data", 0, 136)
   End Select
  End If

  ' The Optional header is always added. Rows from Parent.FillEditGridJctCommon come first,
  ' directly under it, before the special condition and design factor rows.
  lastrowflag = CommonControls.AddCheckBoxGridHeaderSection(GEGrid, "Optional", 0, 0)
  Parent.FillEditGridJctCommon(GEGrid, Parent)
  ' Only special conditions 0 and 2 produce a row here.
  Select Case Parent.SpecialCondition
   Case 0 : lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Special Condition", "None", 0, 101)
   Case 2 : lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Special Condition", "No Heat Transfer", 0, 101)
  End Select
  ' The heat transfer design factor appears under the same condition as the Thermal Data section.
  If IsHeatTransferModeled() Then lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Design Factor Heat Transfer", ToSTR(DesignFactorHeatTransfer), 0, 114)

  ' The Cost section appears only when full cost information is shown. An optimize flag of 2 reads
  ' "Included", and any other value reads "Not Included".
  If Optimization_Mod.ShowFullCostInfo Then
   lastrowflag = CommonControls.AddCheckBoxGridHeaderSection(GEGrid, "Cost", 0, 0)
   Select Case mvarOptimizeFlag
    Case 2 : lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Cost Report", "Included", 0, 116)
    Case Else : lastRow = CommonControls.AddCheckBoxGridRow(GEGrid, "Cost Report", "Not Included", 0, 116)
   End Select
  End If

 End Function

End Class
