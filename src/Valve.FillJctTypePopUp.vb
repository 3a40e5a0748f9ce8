' Builds the text lines of a valve junction's summary pop-up, copies valve settings from another
' junction, appends rows to the open-percentage table, copies sizing constraints and checks pipe
' connections. FillJctTypePopUp reads the valve's loss model, exit conditions, base area,
' restricted area and sizing state. It writes one text line per shown item into a fixed array and
' records how many it wrote in NumJctTypePopUpLines. CopyJctTypeFrom copies either a settings
' subset or the full valve state while LoadFlag is held True, and uses CopyOptimizationData for
' the constraints. JctConnectionsOK returns a verdict and also appends a status entry to the
' property-definition arrays declared here.
#Region "Imports"

Imports System.Windows.Forms
Imports System.Math
Imports FC_DisplayName
Imports ASTEasy.DataTypes

#End Region

Partial Friend Class Valve

#Region "Variables"


    ''' <summary>
    ''' Kept equal to the parent junction's pipe count each time JctConnectionsOK runs.
    ''' </summary>
    Public NumJctTypePipes As Int32
    ''' <summary>
    ''' Set at the end of FillJctTypePopUp to the number of filled lines. Callers need it because
    ''' the returned array always has 41 slots and only elements 1 through this count hold text.
    ''' </summary>
    Public NumJctTypePopUpLines As Int32
    ''' <summary>
    ''' Count of entries in the two parallel arrays below. JctConnectionsOK increments it before
    ''' writing, so entries start at index 1, and nothing here resets it.
    ''' </summary>
    Private mvarNumPropDefs As Int32
    ''' <summary>
    ''' Label text for each property-definition entry, at the same index as its status in
    ''' mvarPropDefStatus.
    ''' </summary>
    Private mvarPropDefString() As String
    Private mvarPropDefStatus() As Int32
#End Region

#Region "Valve Methods"

    ''' <summary>
    ''' Returns a String array as Object whose elements 1..ValveCount are pop-up lines, in a fixed
    ''' order: special condition, loss source, characteristic, loss-model values, loss multipliers,
    ''' exit conditions, base area, CdA, sizing or cost, Grove Flexflo. A TypeFlag of 2 adds several
    ''' lines, including "Unspecified" placeholders for unset values. A TypeFlag of 0 suppresses the
    ''' "No Correction" reference-density line. ValveData gets a numeric tag beside most lines.
    ''' </summary>
    Public Function FillJctTypePopUp(ByVal TypeFlag As Int32, ByRef Parent As JunctionCommon) As Object
        Dim DarbyK As Single, DarbyKi As Single, DarbyKd As Single
        ' When EXE_Mode is set, a runtime error skips the failing statement and execution carries
        ' on, so a partly filled list can still be returned.
        If EXE_Mode Then
            On Error Resume Next
        End If
        Dim AppendedString As String
        Dim MaxValveLines As Int32, ValveCount As Int32, I As Int32
        Dim ConstString As String

        ' Picks the separator placed between curve-fit constants. The comma is used unless it is
        ' the decimal symbol, in which case the colon is used, so a constant such as 1,5 cannot be
        ' misread as two values.
        If DecimalSymbol <> GetSepTypeCharacter(sepTypeEnum.SepTypeComma) Then
            ConstString = GetSepTypeCharacter(sepTypeEnum.SepTypeComma)
        Else
            ConstString = GetSepTypeCharacter(sepTypeEnum.septypeColon)
        End If
        ' Placeholder text shown for values that have no units or constants set.
        AppendedString = "Unspecified"
        MaxValveLines = 40
        Dim TextString1 As String, TextString2 As String, TextString3 As String
        ' Both arrays run from 0 to 40. ValveCount is incremented before each write, so index 0 is
        ' never used and at most 40 lines fit.
        Dim ValveItems(MaxValveLines) As String
        Dim ValveData(MaxValveLines) As Int32

        ValveCount = 0
        ' The "None" condition is listed only when TypeFlag is 2, while "Closed" is always listed.
        ' Any other condition adds no line.
        Select Case Parent.SpecialCondition
            Case GlobalDeclarations.specialJunctionConditionEnum.specialJunctionCondition_None
                If TypeFlag = 2 Then
                    ValveCount = ValveCount + 1
                    ValveItems(ValveCount) = "Special Condition: None"
                    ValveData(ValveCount) = 101
                End If
            Case GlobalDeclarations.specialJunctionConditionEnum.specialJunctionCondition_Closed
                ValveCount = ValveCount + 1
                ValveItems(ValveCount) = "Special Condition: Closed"
                ValveData(ValveCount) = 101
        End Select


        ' Writes the header for the loss-source line first. The Select below appends the source
        ' description to this same line rather than adding a new one.
        ValveCount = ValveCount + 1
        ValveItems(ValveCount) = "Loss Data Source:"
        ValveData(ValveCount) = 111

        ' For the Handbook source, the piston-seal and piston-ring loss types append nothing, and
        ' so does an unlisted source, leaving the bare "Loss Data Source:" text.
        Select Case ValveSource
            Case GlobalDeclarations.valveSourceEnum.valveSourceUser
                Select Case LossType
                    Case GlobalDeclarations.JunctionLossTypeEnum.lossTypeEquivalentLength
                        ValveItems(ValveCount) = ValveItems(ValveCount) & " Equivalent Length - " & EquivLengthLossTypeText_Valves(EquivLengthLossType)
                    Case GlobalDeclarations.JunctionLossTypeEnum.lossTypeDarby3K
                        ValveItems(ValveCount) = ValveItems(ValveCount) & " Darby 3-K - " & Darby3KLossTypeText_Valves(Darby3KLossType, False)
                    Case Else
                        ValveItems(ValveCount) = ValveItems(ValveCount) & " User Specified"
                End Select
            Case GlobalDeclarations.valveSourceEnum.valveSourceHandbook
                Select Case LossType
                    Case GlobalDeclarations.JunctionLossTypeEnum.lossTypeFitting
                        ValveItems(ValveCount) = ValveItems(ValveCount) & " Handbook - " & AddLossMgr.AddLossItem(AddLossIndex).GetDisplayName(2, True)
                    Case GlobalDeclarations.JunctionLossTypeEnum.lossTypeReducedPort
                        ValveItems(ValveCount) = ValveItems(ValveCount) & " Crane Reduced Port - " & RedPortTypeNames(RedPortType)
                    Case GlobalDeclarations.JunctionLossTypeEnum.lossTypeEquivalentLength
                        ValveItems(ValveCount) = ValveItems(ValveCount) & " Equivalent Length - " & EquivLengthLossTypeText_Valves(EquivLengthLossType)
                    Case GlobalDeclarations.JunctionLossTypeEnum.lossTypeDarby3K
                        ValveItems(ValveCount) = ValveItems(ValveCount) & " Darby 3-K - " & Darby3KLossTypeText_Valves(Darby3KLossType, False)
                    Case GlobalDeclarations.JunctionLossTypeEnum.lossTypeLabyrinthAnnularPistonSeal,
                    GlobalDeclarations.JunctionLossTypeEnum.lossTypePistonRing
                End Select
            Case GlobalDeclarations.valveSourceEnum.valveSourceCharacteristic
                ValveItems(ValveCount) = ValveItems(ValveCount) & " From Characteristic"
            Case Else
        End Select

        ' The characteristic line appears whenever the source is a characteristic. For other
        ' sources it appears only if the open-percentage table holds at least one data point.
        If ValveSource = GlobalDeclarations.valveSourceEnum.valveSourceCharacteristic Then
            ValveCount = ValveCount + 1
            ValveItems(ValveCount) = "Characteristic Source:"
            ValveData(ValveCount) = 141
            ValveItems(ValveCount) = ValveItems(ValveCount) & " " & GetCharacteristicName(OpenPctProfile)
        Else
            If mvarOpenPctInfo.NumDataPoints > 0 Then
                ValveCount = ValveCount + 1
                ValveItems(ValveCount) = "Characteristic Source:"
                ValveData(ValveCount) = 141
                ValveItems(ValveCount) = ValveItems(ValveCount) & " " & GetCharacteristicName(OpenPctProfile)
            End If
        End If

        ' Adds the lines for the active loss model. Each value is usually shown only when it is
        ' zero or more, so negative values are left out.
        Select Case LossType
            Case GlobalDeclarations.JunctionLossTypeEnum.lossTypeCvKv,
            GlobalDeclarations.JunctionLossTypeEnum.lossTypeKv
                ' Cv and Kv share a branch and differ only in the label on the user loss value.
                If LossType = GlobalDeclarations.JunctionLossTypeEnum.lossTypeCvKv Then
                    If mvarUserLossValue >= 0 Then 'always show cv
                        ValveCount = ValveCount + 1
                        ValveItems(ValveCount) = "Cv= " & ToSTR(mvarUserLossValue)
                        ValveData(ValveCount) = 102
                    End If
                Else
                    If mvarUserLossValue >= 0 Then
                        ValveCount = ValveCount + 1
                        ValveItems(ValveCount) = "Kv= " & ToSTR(mvarUserLossValue)
                        ValveData(ValveCount) = 102
                    End If
                End If
                ' The opening percentage is shown only when CvKvFromTable is 1 and PctOpen is not
                ' negative.
                If CvKvFromTable = 1 Then
                    If PctOpen >= 0 Then
                        ValveCount = ValveCount + 1
                        ValveItems(ValveCount) = "Open %= " & ToSTR(PctOpen)
                        ValveData(ValveCount) = 126
                    End If
                End If
                ' xT is listed only when strictly positive, unlike FD and FL, which also show a
                ' value of zero.
                If mvarXTUser > 0 Then
                    ValveCount = ValveCount + 1
                    ValveItems(ValveCount) = "xT= " & ToSTR(mvarXTUser)
                    ValveData(ValveCount) = 130
                End If
                If TypeFlag = 2 Then
                    If FD >= 0 Then
                        ValveCount = ValveCount + 1
                        ValveItems(ValveCount) = "FD= " & ToSTR(FD)
                        ValveData(ValveCount) = 127
                    End If
                    If FL >= 0 Then
                        ValveCount = ValveCount + 1
                        ValveItems(ValveCount) = "FL= " & ToSTR(FL)
                        ValveData(ValveCount) = 128
                    End If
                    ' The valve diameter line needs IDUnits to be set. The unit text comes from
                    ' the diameter unit family.
                    If UnitsExist(IDUnits) = True Then
                        ValveCount = ValveCount + 1
                        ValveItems(ValveCount) = "Valve Diameter= " & ToSTR(ID) _
                        & " " & GetCustomDisplayUnit(UnitTypeEnum.iDiameter, IDUnits)
                        ValveData(ValveCount) = 129
                    End If
                End If
            Case GlobalDeclarations.JunctionLossTypeEnum.lossTypeFitting,
            GlobalDeclarations.JunctionLossTypeEnum.lossTypeReducedPort
                ' Within the fitting and reduced-port loss types, a Darby 3-K valve source shows
                ' the three K values. Any other source shows a single K value.
                If ValveSource = GlobalDeclarations.valveSourceEnum.valveSourceDarby3K Then
                    ' When Darby3KLossType is 16, the three user-entered values are shown, each
                    ' only if not negative. For any other type, all three values come from
                    ' Darby3KLossTypeValues_Elbows and are always shown.
                    If Darby3KLossType = 16 Then
                        If mvarUserLossValue >= 0 Then
                            ValveCount = ValveCount + 1
                            ValveData(ValveCount) = 103
                            ValveItems(ValveCount) = "K1= " & mvarUserLossValue
                        End If
                        If mvarUserLossValue2 >= 0 Then
                            ValveCount = ValveCount + 1
                            ValveData(ValveCount) = 135
                            ValveItems(ValveCount) = "Ki= " & mvarUserLossValue2
                        End If
                        If mvarUserLossValue3 >= 0 Then
                            ValveCount = ValveCount + 1
                            ValveData(ValveCount) = 136
                            ValveItems(ValveCount) = "Kd= " & mvarUserLossValue3
                        End If
                    Else
                        ' Fills DarbyK, DarbyKi and DarbyKd through its arguments. Assigning them
                        ' to strings converts the Single values with default formatting, not
                        ' ToSTR.
                        Darby3KLossTypeValues_Elbows(Darby3KLossType, DarbyK, DarbyKi, DarbyKd)
                        TextString1 = DarbyK
                        TextString2 = DarbyKi
                        TextString3 = DarbyKd
                        ValveCount = ValveCount + 1
                        ValveData(ValveCount) = 103
                        ValveItems(ValveCount) = "K1= " & TextString1
                        ValveCount = ValveCount + 1
                        ValveData(ValveCount) = 135
                        ValveItems(ValveCount) = "Ki= " & TextString2
                        ValveCount = ValveCount + 1
                        ValveData(ValveCount) = 136
                        ValveItems(ValveCount) = "Kd= " & TextString3
                    End If
                Else
                    If mvarUserLossValue >= 0 Then
                        ValveCount = ValveCount + 1
                        ValveItems(ValveCount) = "K= " & ToSTR(mvarUserLossValue)
                        ValveData(ValveCount) = 102
                    End If
                End If
            Case GlobalDeclarations.JunctionLossTypeEnum.lossTypeCurveFit,
            GlobalDeclarations.JunctionLossTypeEnum.lossTypePump
                ' For curve-fit and pump losses, the first line is the common pressure-and-flow
                ' description built by PopupCommonString from the current units.
                ValveCount = ValveCount + 1
                ValveItems(ValveCount) = PopupCommonString(LossType, PressureType, FlowType, _
                GetCustomDisplayUnit(GetPressureUnitFamily, PressureUnits), _
                GetCustomDisplayUnit(GetFlowUnitFamily, FlowUnits))
                ValveData(ValveCount) = 102

                ValveCount = ValveCount + 1
                ' This slot is reserved even when the curve-fit type is neither polynomial, log
                ' nor none. In that case its text is left unset.
                ValveData(ValveCount) = 105
                If CurveFitType = GlobalDeclarations.curveFitTypeEnum.CurveFitType_Polynomial _
                Or CurveFitType = GlobalDeclarations.curveFitTypeEnum.CurveFitType_Log Then
                    ' Example: with three constants 1, 2 and 3 and a period as decimal symbol, the
                    ' text is "Constants= " followed by the three values joined by the comma
                    ' character. With zero constants the placeholder is shown.
                    If NumCurveFitConsts = 0 Then
                        ValveItems(ValveCount) = "Constants= " & AppendedString
                    Else
                        ValveItems(ValveCount) = "Constants= " & ToSTR(CurveFitConstant(0))
                        For I = 1 To NumCurveFitConsts - 1
                            ValveItems(ValveCount) = ValveItems(ValveCount) & ConstString & ToSTR(CurveFitConstant(I))
                        Next
                    End If
                Else
                    If CurveFitType = GlobalDeclarations.curveFitTypeEnum.CurveFitType_None Then
                        ValveItems(ValveCount) = "Loss Data: X-Y Interpolated"
                    End If
                End If

                ' Reference-density lines get no ValveData tag.
                Select Case RefDensityType
                    Case refdensityEnum.NoCorrection
                        If TypeFlag <> 0 Then
                            ValveCount = ValveCount + 1
                            ValveItems(ValveCount) = "Reference Density= No Correction"
                        End If
                    Case refdensityEnum.WaterAtSTP
                        ValveCount = ValveCount + 1
                        ValveItems(ValveCount) = "Reference Density= Water @STP"
                    Case refdensityEnum.UserSpecified
                        ValveCount = ValveCount + 1
                        ValveItems(ValveCount) = "Reference Density= " _
                        & RefDensityUserValue.ToString & " " & GetCustomDisplayUnit(UnitTypeEnum.iDensity, RefDensityUserUnits)
                End Select

            Case GlobalDeclarations.JunctionLossTypeEnum.lossTypeDarby3K
                'need user to set Darby 3-K type first 
                If Darby3KLossType = 16 Then
                    ' Same three-K display as the Darby 3-K branch under the fitting case, here
                    ' chosen directly by the loss type.
                    If mvarUserLossValue >= 0 Then
                        ValveCount = ValveCount + 1
                        ValveData(ValveCount) = 103
                        ValveItems(ValveCount) = "K1= " & mvarUserLossValue
                    End If
                    If mvarUserLossValue2 >= 0 Then
                        ValveCount = ValveCount + 1
                        ValveData(ValveCount) = 135
                        ValveItems(ValveCount) = "Ki= " & mvarUserLossValue2
                    End If
                    If mvarUserLossValue3 >= 0 Then
                        ValveCount = ValveCount + 1
                        ValveData(ValveCount) = 136
                        ValveItems(ValveCount) = "Kd= " & mvarUserLossValue3
                    End If
                Else
                    Darby3KLossTypeValues_Elbows(Darby3KLossType, DarbyK, DarbyKi, DarbyKd)
                    TextString1 = DarbyK
                    TextString2 = DarbyKi
                    TextString3 = DarbyKd
                    ValveCount = ValveCount + 1
                    ValveData(ValveCount) = 103
                    ValveItems(ValveCount) = "K1= " & TextString1
                    ValveCount = ValveCount + 1
                    ValveData(ValveCount) = 135
                    ValveItems(ValveCount) = "Ki= " & TextString2
                    ValveCount = ValveCount + 1
                    ValveData(ValveCount) = 136
                    ValveItems(ValveCount) = "Kd= " & TextString3
                End If

            ' The equivalent-length loss always adds three lines: the loss type text, the entered
            ' length, and the adjusted length held in the second loss value. Both lengths use
            ' EquivLengthUnits.
            Case GlobalDeclarations.JunctionLossTypeEnum.lossTypeEquivalentLength
                ValveCount = ValveCount + 1
                ValveData(ValveCount) = 137
                ValveItems(ValveCount) = "Equiv. Length Loss Type= " & EquivLengthLossTypeText_Valves(EquivLengthLossType)
                ValveCount = ValveCount + 1
                ValveData(ValveCount) = 103
                ValveItems(ValveCount) = "Equiv Length= " & mvarUserLossValue.ToString _
                & " " & GetCustomDisplayUnit(UnitTypeEnum.iLength, EquivLengthUnits)
                ValveCount = ValveCount + 1
                ValveData(ValveCount) = 139
                ValveItems(ValveCount) = "Equiv Length (Adjusted)= " & mvarUserLossValue2.ToString _
                       & " " & GetCustomDisplayUnit(UnitTypeEnum.iLength, EquivLengthUnits)
            Case Else
        End Select

        ' The diameter note appears only when TypeFlag is 2 and the loss-multiplier table is not
        ' empty.
        If TypeFlag = 2 Then
            If mvarLossMultipliers.NumDataPoints > 0 Then
                ValveCount = ValveCount + 1
                ValveData(ValveCount) = 114
                ValveItems(ValveCount) = "Losses Change with Diameter"
            End If

        End If

        ' Exit conditions are listed for a valve whose ExitType is -1, or for any valve when
        ' TypeFlag is 2.
        If (ExitType = -1) Or (TypeFlag = 2) Then
            ' A set pressure unit shows the value. Without a unit, a placeholder line is added
            ' only for TypeFlag 2.
            If UnitsExist(BackPressureUnits) Then
                ValveCount = ValveCount + 1
                ValveItems(ValveCount) = "Exit Pressure= " & ToSTR(BackPressure) & " " & _
                GetCustomDisplayUnit(GetBackPressureUnitFamily, BackPressureUnits).Trim
                ValveData(ValveCount) = 107
            Else
                If TypeFlag = 2 Then
                    ValveCount = ValveCount + 1
                    ValveItems(ValveCount) = "Exit Pressure= " & AppendedString
                    ValveData(ValveCount) = 107
                End If
            End If

            If UnitsExist(BackTemperatureUnits) Then
                ValveCount = ValveCount + 1
                ValveItems(ValveCount) = "Exit Temperature= " & ToSTR(BackTemperature) & " " & _
                GetCustomDisplayUnit(UnitTypeEnum.iTemperature, BackTemperatureUnits).Trim
                ValveData(ValveCount) = 108
            Else
                ' The temperature placeholder also needs heat transfer to be modeled. Without both
                ' conditions, no temperature line is added.
                If TypeFlag = 2 And IsHeatTransferModeled() = True Then
                    ValveCount = ValveCount + 1
                    ValveItems(ValveCount) = "Exit Temperature= " & AppendedString
                    ValveData(ValveCount) = 108
                End If

            End If
        Else

        End If

        ' A base-area line is reserved for a user area or diameter, or for any base-area type when
        ' TypeFlag is 2. Inside this block, the TypeFlag checks on the pipe-area cases therefore
        ' always hold.
        If mvarBaseAreaType = GlobalDeclarations.baseAreaTypeEnum.baseareaUserArea _
        Or mvarBaseAreaType = GlobalDeclarations.baseAreaTypeEnum.baseareaUserDiameter Or TypeFlag = 2 Then
            ValveCount = ValveCount + 1
            ValveData(ValveCount) = 110
            Select Case mvarBaseAreaType
                Case GlobalDeclarations.baseAreaTypeEnum.baseareaUserArea
                    ValveItems(ValveCount) = "Base Area= " & ToSTR(mvarBaseAreaValue) & " " & _
                    GetCustomDisplayUnit(UnitTypeEnum.iArea, mvarBaseAreaUnits)
                Case GlobalDeclarations.baseAreaTypeEnum.baseareaUserDiameter
                    ValveItems(ValveCount) = "Base Diameter= " & ToSTR(mvarBaseAreaValue) & " " & _
                    GetCustomDisplayUnit(10, mvarBaseAreaUnits)
                Case GlobalDeclarations.baseAreaTypeEnum.baseareaUpstream
                    If TypeFlag = 2 Then
                        ValveItems(ValveCount) = "Base Area= Upstream Pipe Area"
                    End If
                Case GlobalDeclarations.baseAreaTypeEnum.baseareaDownstream
                    If TypeFlag = 2 Then
                        ValveItems(ValveCount) = "Base Area= Downstream Pipe Area"
                    End If
                Case GlobalDeclarations.baseAreaTypeEnum.baseareaUpstreamReduced
                    If TypeFlag = 2 Then
                        ValveItems(ValveCount) = "Base Area= Upstream Pipe Area Reduced"
                    End If
                Case GlobalDeclarations.baseAreaTypeEnum.baseareaDownstreamReduced
                    If TypeFlag = 2 Then
                        ValveItems(ValveCount) = "Base Area= Downstream Pipe Area Reduced"
                    End If
            End Select

        Else

        End If

        ' CdA is shown with its value when RestrictedAreaUnits is set. Otherwise it shows the
        ' placeholder, but only when TypeFlag is 2.
        If UnitsExist(RestrictedAreaUnits) Then
            ValveCount = ValveCount + 1
            ValveItems(ValveCount) = "CdA= " & ToSTR(RestrictedArea) & " " & _
            GetCustomDisplayUnit(UnitTypeEnum.iArea, RestrictedAreaUnits).Trim
            ValveData(ValveCount) = 109
        Else
            If TypeFlag = 2 Then
                ValveCount = ValveCount + 1
                ValveItems(ValveCount) = "CdA= " & AppendedString
                ValveData(ValveCount) = 109
            End If

        End If

        ' With automated sizing in use, two lines are added: the sizing level taken from
        ' mvarOptimizeFlag and the number of design requirements. Without it, a cost-report line
        ' is added only when ShowFullCostInfo is true.
        If IsAutomatedSizingUsedAny() = True Then
            Select Case mvarOptimizeFlag
                Case GlobalDeclarations.sizeReportEnum.SizeOnly
                    ValveCount = ValveCount + 1
                    ValveData(ValveCount) = 112
                    ValveItems(ValveCount) = "Sizing Level= Sized"
                Case GlobalDeclarations.sizeReportEnum.ReportOnly, GlobalDeclarations.sizeReportEnum.ReportAndSize
                    ValveCount = ValveCount + 1
                    ValveData(ValveCount) = 112
                    If mvarOptimizeFlag = GlobalDeclarations.sizeReportEnum.ReportAndSize Then
                        ValveItems(ValveCount) = "Sizing Level= Cost Used in Sizing"
                    Else
                        ValveItems(ValveCount) = "Sizing Level= Cost Report Only"
                    End If
                Case Else
                    ValveCount = ValveCount + 1
                    ValveData(ValveCount) = 112
                    ValveItems(ValveCount) = "Sizing Level= None"
            End Select

            ValveCount = ValveCount + 1
            ValveData(ValveCount) = 113
            ValveItems(ValveCount) = "# Design Requirements= " & ToSTR(mvarNumConstraints)
            ' Constraint names are indexed from 1. With exactly one constraint, its name is
            ' appended in parentheses.
            If NumConstraints = 1 Then
                ValveItems(ValveCount) = ValveItems(ValveCount) & " (" & mvarConstraintName(1) & ")"
            End If


        Else
            If ShowFullCostInfo() = True Then
                Select Case mvarOptimizeFlag
                    Case GlobalDeclarations.sizeReportEnum.ReportOnly
                        ValveCount = ValveCount + 1
                        ValveData(ValveCount) = 112
                        ValveItems(ValveCount) = "Cost Report= Included"
                    Case Else
                        ValveCount = ValveCount + 1
                        ValveData(ValveCount) = 112
                        ValveItems(ValveCount) = "Cost Report= Not Included"
                End Select
            End If

        End If

        ' The Grove Flexflo line appears only for TypeFlag 2 and when that option is set on this
        ' valve.
        If GroveFlexflowUsed = True And TypeFlag = 2 Then
            ValveCount = ValveCount + 1
            ValveData(ValveCount) = 131
            ValveItems(ValveCount) = "Grove Flexflo Modeled"
        Else

        End If

        ' Publishes the line count before returning. Callers read only that many entries, starting
        ' at index 1.
        NumJctTypePopUpLines = ValveCount
        FillJctTypePopUp = ValveItems
    End Function

    ''' <summary>
    ''' Copies properties from OtherJct, but only when that junction is a valve. A CopyLevel equal
    ''' to the Settings page copies just the curve, unit and reference-density fields and returns at
    ''' once. Any other level copies the full valve state, then recalculates the base area and, when
    ''' ParentJctIndex is positive, the loss factor.
    ''' </summary>
    Public Sub CopyJctTypeFrom(ByRef OtherJct As JunctionCommon, Optional ByRef CopyLevel As Int32 = 0)
        If EXE_Mode Then
            On Error Resume Next
        End If
        Dim icount As Int32

        ' Saves LoadFlag and holds it True while properties are assigned. Each exit path restores
        ' the saved value.
        Dim TempLoadFlag As Boolean = LoadFlag
        LoadFlag = True

        If OtherJct.JctType = GlobalDeclarations.JunctionTypeEnum.VALVE Then
            With OtherJct.JValve
                ' The settings-only path restores LoadFlag and exits before the CalcBaseArea and
                ' UpdateLossFactor calls at the end.
                If CopyLevel = GlobalDeclarations.PropGridPageEnum.Settings Then
                    PressureType = .PressureType
                    PressureUnits = .PressureUnits
                    FlowType = .FlowType
                    FlowUnits = .FlowUnits
                    MaxGraphX = .MaxGraphX

                    CurveFitType = .CurveFitType
                    ' NumCurveFitConsts is assigned before the loop so the loop bound uses the
                    ' copied count. A count of zero copies no constants.
                    NumCurveFitConsts = .NumCurveFitConsts
                    For icount = 0 To NumCurveFitConsts - 1
                        mvarCurveFitConstant(icount) = .CurveFitConstant(icount)
                    Next
                    RefDensityType = .RefDensityType
                    RefDensityUserValue = .RefDensityUserValue
                    RefDensityUserUnits = .RefDensityUserUnits
                    LoadFlag = TempLoadFlag
                    Exit Sub
                Else
                    ' Sets the field directly rather than through a property.
                    mvarExitType = .ExitType
                    LossType = .LossType

                    'PAGE 1
                    PressureType = .PressureType
                    PressureUnits = .PressureUnits

                    FlowType = .FlowType
                    FlowUnits = .FlowUnits
                    MaxGraphX = .MaxGraphX

                    CvKvFromTable = .CvKvFromTable
                    PctOpen = .PctOpen

                    BackPressureType = .BackPressureType
                    BackPressure = .BackPressure
                    BackPressureUnits = .BackPressureUnits

                    BackTemperature = .BackTemperature
                    BackTemperatureUnits = .BackTemperatureUnits

                    RestrictedArea = .RestrictedArea
                    RestrictedAreaUnits = .RestrictedAreaUnits

                    RedPortType = .RedPortType
                    PortDia = .PortDia
                    InletAngle = .InletAngle
                    OutletAngle = .OutletAngle
                    RedPortUnits = .RedPortUnits
                    AngleSame = .AngleSame
                    UseRedPortLoss = .UseRedPortLoss

                    'PAGE 2

                    XtSet(.XT(diaChangeEnum.diaInput), diaChangeEnum.diaInput)

                    FD = .FD
                    FL = .FL

                    ID = .ID
                    IDUnits = .IDUnits

                    CurveFitType = .CurveFitType
                    NumCurveFitConsts = .NumCurveFitConsts
                    For icount = 0 To NumCurveFitConsts - 1
                        mvarCurveFitConstant(icount) = .CurveFitConstant(icount)
                    Next
                    RefDensityType = .RefDensityType
                    RefDensityUserValue = .RefDensityUserValue
                    RefDensityUserUnits = .RefDensityUserUnits
                    Darby3KLossType = .Darby3KLossType
                    EquivLengthLossType = .EquivLengthLossType
                    ' Copies the three loss values at the input-diameter level into the backing
                    ' fields.
                    mvarUserLossValue = .LossValue(diaChangeEnum.diaInput)
                    mvarUserLossValue2 = .LossValue2(diaChangeEnum.diaInput)
                    mvarUserLossValue3 = .LossValue3(diaChangeEnum.diaInput)

                    BaseAreaType = .BaseAreaType
                    BaseAreaValue = .BaseAreaValue
                    BaseAreaUnits = .BaseAreaUnits

                    EquivLengthUnits = .EquivLengthUnits
                    CharRangeability = .CharRangeability
                    SpecialLossType = .SpecialLossType
                    ValveSource = .ValveSource
                    AddLossID = .AddLossID
                    AddLossIndex = .AddLossIndex

                    ' The loss-multiplier and open-percentage tables are each cleared, then filled
                    ' from the other valve's tables. The multiplier diameter unit factor is reset
                    ' after its table is copied.
                    ClearAllLossMultipliers(False)
                    mvarLossMultipliers.CopyMeFrom(.LossMultipliers)
                    SetLossMultDiamUnitFactor()

                    ClearAllOpenPctData(False)
                    mvarOpenPctInfo.CopyMeFrom(.OpenPctInfo)
                    OpenPctProfile = .OpenPctProfile

                    ' Replaces this valve's optimize flag and constraint list with the other
                    ' valve's.
                    CopyOptimizationData(OtherJct.JValve)

                    PctDependentValues = .PctDependentValues
                    TransientSpecialCondition = .TransientSpecialCondition
                    RepeatTransient(0) = .RepeatTransient(0)
                    RepeatTransient(1) = .RepeatTransient(1)
                    AbsoluteTime = .AbsoluteTime
                    ' Copies the two transient event slots, 0 and 1. Each slot's transient data is
                    ' cleared before the other valve's data is copied into it.
                    For icount = 0 To 1
                        mvarEventParameter(icount) = .EventParameter(icount)
                        mvarEventOperator(icount) = .EventOperator(icount)
                        mvarEventValue(icount) = .EventValue(icount)
                        mvarEventValueUnits(icount) = .EventValueUnits(icount)
                        mvarEventFirstLocation(icount) = .EventFirstLocation(icount)
                        mvarEventFirstObject(icount) = .EventFirstObject(icount)
                        mvarEventSecondLocation(icount) = .EventSecondLocation(icount)
                        mvarEventSecondObject(icount) = .EventSecondObject(icount)

                        ClearAllTransientData(icount, False, 1)
                        mvarTransientData(icount).CopyMeFrom(.TransientData(icount))
                    Next

                    GroveFlexflowUsed = .GroveFlexflowUsed
                    XtSource = .XtSource
                End If
            End With
        End If

        ' LoadFlag is False while CalcBaseArea and UpdateLossFactor run, then set back to its
        ' saved value. These steps also run when OtherJct is not a valve, in which case nothing
        ' was copied.
        LoadFlag = False

        CalcBaseArea()
        If ParentJctIndex > 0 Then
            UpdateLossFactor(diaChangeEnum.diaInput)
        End If
        LoadFlag = TempLoadFlag

    End Sub

    ''' <summary>
    ''' Adds one opening-percentage row holding Cv, area and xT. The first call passes -2 and each
    ''' later call passes the index returned by the previous call, so all three values are tied to
    ''' the same Pct entry.
    ''' </summary>
    Public Sub AddOpenPct_Arrow(ByVal Pct As Single, ByVal Cv As Single, ByVal Area As Single, ByVal XT As Single)
        If EXE_Mode Then
            On Error Resume Next
        End If
        Dim TempIndex As Int32

        With mvarOpenPctInfo
            TempIndex = .AddXYData(Pct, Cv, dataNameEnum.Cv, -2, False)
            TempIndex = .AddXYData(Pct, Area, dataNameEnum.Area, TempIndex, False)
            TempIndex = .AddXYData(Pct, XT, dataNameEnum.XT, TempIndex, False)
        End With

    End Sub


    ''' <summary>
    ''' Replaces this valve's constraints with the other valve's. The list is cleared, the optimize
    ''' flag copied, and names added in order from index 1 to NumConstraints. A count of zero leaves
    ''' the list empty.
    ''' </summary>
    Public Sub CopyOptimizationData(ByRef OtherValve As Valve)
        If EXE_Mode Then
            On Error Resume Next
        End If
        Dim TempNumConstraints As Int32
        Dim TempName As String
        Dim TempCount As Int32

        With OtherValve
            ClearConstraints()
            mvarOptimizeFlag = .OptimizeFlag
            TempNumConstraints = .NumConstraints
            For TempCount = 1 To TempNumConstraints
                TempName = .ConstraintName(TempCount)
                AddConstraint(TempName)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Checks the pipe connections, starting from True and setting False on any failed rule. An
    ''' atmospheric exit needs exactly one pipe with a positive number in the first slot. Any other
    ''' exit needs exactly two pipes whose numbers have opposite signs.
    ''' </summary>
    Public Function JctConnectionsOK(ByRef Parent As JunctionCommon) As Boolean
        JctConnectionsOK = True 'innocent until proven guilty
        If mvarExitType = GlobalDeclarations.exitTypeEnum.ExitType_Atm Then
            If Parent.NumberOfPipes <> 1 Then JctConnectionsOK = False
            If Parent.PipeNumber(1) <= 0 Then JctConnectionsOK = False
        Else
            If Parent.NumberOfPipes <> 2 Then JctConnectionsOK = False
            ' Example: pipe numbers 5 and -3 give signs 1 and -1, which sum to 0 and pass. Numbers
            ' 5 and 3 sum to 2 and fail. Two zeros would also sum to 0, so the next line rejects a
            ' zero first pipe.
            If Sign(Parent.PipeNumber(1)) + Sign(Parent.PipeNumber(2)) <> 0 Then JctConnectionsOK = False
            If Parent.PipeNumber(1) = 0 Then JctConnectionsOK = False
        End If
        ' Updates the stored pipe count to match the parent, whatever the verdict.
        If NumJctTypePipes <> Parent.NumberOfPipes Then NumJctTypePipes = Parent.NumberOfPipes

        ' Each call appends a new "Pipe Connections" entry at the next index, with an OK or
        ' invalid status matching the result. The arrays must already be large enough for that
        ' index.
        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Pipe Connections"
        If JctConnectionsOK = True Then
            mvarPropDefStatus(mvarNumPropDefs) = PropStatusEnum.DefStatOK
        Else
            mvarPropDefStatus(mvarNumPropDefs) = PropStatusEnum.defstatinvalid
        End If
    End Function

#End Region

End Class
