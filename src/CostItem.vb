' Holds one cost entry, either an ordinary cost-database item or a KBase cost tied to a model
' object. It writes the entry to a comma-separated string and computes its cost. CalcCostItemValue
' multiplies a base cost by a size scale, a time or present-value factor, a global multiplier and
' a per-database user multiplier, and returns 0 for any non-positive product. CalcKBaseCost takes
' either a flat value or a value interpolated from the KBaseCost data set and applies the same two
' multipliers. Qualifiers are three parallel 1-based arrays sized by NumQualifiers; they are
' filled by AddQualifier, reset by ClearAllQualifiers and checked against the current pipe by
' CheckQualifiers. When EXE_Mode is set, most methods use On Error Resume Next, so a failing
' statement is skipped and execution carries on with whatever values are already set.
Option Strict Off
Option Explicit On

Friend Class CostItem

    Friend Index As Integer
    Friend GroupIndex As Integer
    Friend DataVersion As Integer
    Friend FormatType As Integer
    Friend RefersToType As Integer
    Friend RefersToName As String
    Friend JctType As Integer
    Friend CostFileName As String
    Friend CostDBDesc As String 'descriptor for cost file
    Friend CostDBIndex As Integer
    Friend Name As String
    Friend CostID As Integer
    Friend CostType As optobjCostTypeEnum
    Friend CostPer As costperEnum
    Friend UsedByJct As Boolean
    Friend UsedByPipe As Boolean
    Friend IndependentUnits As String
    Friend DependentUnits As String
    Friend Dependent2Units As String
    ''' <summary>
    ''' Base amount for every cost-per category. In a KBase record, a value above -9999 is written
    ''' as a single number; otherwise the KBaseCost data set is written in its place.
    ''' </summary>
    Friend CostValue As Single
    Friend MaterialName As String
    Friend MaterialSize As String
    Friend MaterialType As String
    ''' <summary>
    ''' In CalcKBaseCost, 0 means the flat CostValue is used and any other value means the cost is
    ''' interpolated from the KBaseCost data set.
    ''' </summary>
    Friend TableUsage As Integer
    ''' <summary>
    ''' StartTime and StopTime are written only for optTargetObjCost entries, and GetTimeRatio
    ''' converts them to hours using Dependent2Units.
    ''' </summary>
    Friend StartTime As Single
    Friend StopTime As Single
    Friend IsKBaseCost As Boolean
    Friend ObjTag As Integer
    ''' <summary>
    ''' Number of used slots in the three qualifier arrays; slots run from 1 to NumQualifiers and
    ''' index 0 is never used.
    ''' </summary>
    Friend NumQualifiers As Integer
    ''' <summary>
    ''' The ID, value and string arrays run in parallel, so a given index describes one qualifier
    ''' across all three and they must always be resized together.
    ''' </summary>
    Private mvarQualifierID() As kbaseQaulifierEnum
    Private mvarQualifierValue() As Single
    Private mvarQualifierString() As String
    Private mvarKBaseCost As RawDataSet
    ''' <summary>
    ''' Set to 1 at construction and written as the version field of a KBase record.
    ''' </summary>
    Private mvarVersion As Integer
    Friend SizeScaleTable As String
    Friend TimeScaleTable As String
    ''' <summary>
    ''' Updated by CalcCostItemValue on every call that finds a size scale table, taken from that
    ''' table's ActualXValueUsed after interpolation.
    ''' </summary>
    Friend ScaleXValueUsed As Double
    Friend KBaseObjIndex As Integer 'this will be blank unless it resulted in a needed addition to the costdata file

    ''' <summary>
    ''' Works as an upsert: a qualifier ID that is already present keeps its slot and gets a new
    ''' value and string, so each ID occurs at most once.
    ''' </summary>
    Friend Function AddQualifier(ByVal QualID As kbaseQaulifierEnum, ByRef QualVal As Single, ByRef QualString As String) As Integer

        'this will find the rangeset if it exists and get the index,
        'if not will create it and return that index
        'if an index of 0 is returned then it was not able to add it
        Dim QualIndex As Integer
        Dim n As Integer

        QualIndex = 0
        ' Linear search over slots 1..NumQualifiers. For example, with Length in slot 1 and
        ' RangeSet in slot 2, adding RangeSet again returns 2. With NumQualifiers = 0 the loop
        ' does not run, the arrays grow to upper bound 1 and the call returns 1.
        For n = 1 To NumQualifiers
            If mvarQualifierID(n) = QualID Then
                QualIndex = n
                Exit For
            End If
        Next

        If QualIndex = 0 Then
            'qualifier doesn't exist, add a new one
            NumQualifiers = NumQualifiers + 1
            ' ReDim Preserve sets the upper bound to the new count, so existing entries keep their
            ' indexes and the new slot is the last one.
            ReDim Preserve mvarQualifierID(NumQualifiers)
            ReDim Preserve mvarQualifierValue(NumQualifiers)
            ReDim Preserve mvarQualifierString(NumQualifiers)
            QualIndex = NumQualifiers
        End If

        mvarQualifierID(QualIndex) = QualID
        mvarQualifierValue(QualIndex) = QualVal
        mvarQualifierString(QualIndex) = QualString
        AddQualifier = QualIndex

    End Function

    ''' <summary>
    ''' Produces one of two field layouts, and a reader must use the same order and the same
    ''' conditions. The ordinary layout begins with a comma, because every field is prefixed with
    ''' one. The KBase layout begins with the literal 0.
    ''' </summary>
    Friend Function BuildCostItemData() As String

        'this builds a string of cost item data to save on exit
        If EXE_Mode Then On Error Resume Next

        Dim outstring As String
        Dim ii As Integer

        outstring = ""

        If Not IsKBaseCost Then

            ' Object-cost entries carry DataVersion and FormatType. Pipe-material entries carry
            ' neither, because their reference is held in Name. All other types carry the material
            ' name, size and type.
            If RefersToType = optobjRefersToTypeEnum.optTargetObjCost Then
                outstring = outstring & "," & CDecimalWrite(ToSTR(DataVersion))
                outstring = outstring & "," & CDecimalWrite(ToSTR(FormatType))
            ElseIf RefersToType <> optobjRefersToTypeEnum.optTargetPipeMaterial Then
                'the name will have the reference info so don't write it here
                outstring = outstring & "," & MaterialName
                outstring = outstring & "," & MaterialSize
                outstring = outstring & "," & MaterialType
            End If

            ' Name and both scale table names go through RemoveFluidComma before being joined,
            ' while the unit and material strings are written as they are.
            outstring = outstring & "," & RemoveFluidComma(Name, "", True)
            outstring = outstring & "," & CDecimalWrite(ToSTR(CostID))

            outstring = outstring & "," & IndependentUnits
            outstring = outstring & "," & DependentUnits
            outstring = outstring & "," & Dependent2Units
            outstring = outstring & "," & CDecimalWrite(ToSTR(TableUsage))
            outstring = outstring & "," & CDecimalWrite(ToSTR(CostValue))

            outstring = outstring & "," & RemoveFluidComma(SizeScaleTable, "", True)
            outstring = outstring & "," & RemoveFluidComma(TimeScaleTable, "", True)

            ' Start and stop times close the ordinary layout only for object costs, so the field
            ' count differs by RefersToType.
            If RefersToType = optobjRefersToTypeEnum.optTargetObjCost Then
                outstring = outstring & "," & CDecimalWrite(ToSTR(StartTime))
                outstring = outstring & "," & CDecimalWrite(ToSTR(StopTime))
            End If

        Else

            'this is for a KBase Object
            outstring = "0"
            outstring = outstring & "," & CDecimalWrite(ToSTR(RefersToType))

            outstring = outstring & "," & CDecimalWrite(ToSTR(mvarVersion))
            ' JctType is present only for arc entries, which moves every later KBase field by one
            ' position.
            If RefersToType = optobjRefersToTypeEnum.optTargetArc Then
                outstring = outstring & "," & CDecimalWrite(ToSTR(JctType))
            End If
            outstring = outstring & "," & CDecimalWrite(ToSTR(ObjTag))

            outstring = outstring & "," & CDecimalWrite(ToSTR(CostID))
            outstring = outstring & "," & RefersToName.Trim
            ' The qualifier count comes first, and then one ID, value and trimmed string triple
            ' per qualifier, so a reader can size its loop before reading the triples.
            outstring = outstring & "," & CDecimalWrite(ToSTR(NumQualifiers))

            'this is for custom kbase data objects
            For ii = 1 To NumQualifiers
                outstring = outstring & "," & CDecimalWrite(ToSTR(mvarQualifierID(ii)))
                outstring = outstring & "," & CDecimalWrite(ToSTR(mvarQualifierValue(ii)))
                outstring = outstring & "," & mvarQualifierString(ii).Trim
            Next

            ' -9999 acts as a marker. At or below it, the whole KBaseCost data set is written in
            ' place of the single value.
            If CostValue > -9999 Then
                'We can no longer combine single values plus custom curves into one object
                'Use a FormatType = 2,3,4 to version the objects and read it in correctly.
                outstring = outstring & "," & CDecimalWrite(ToSTR(CostValue))
            Else
                outstring = outstring & "," & mvarKBaseCost.BuildDataSetData(True)
            End If

        End If

        BuildCostItemData = outstring

    End Function

    ''' <summary>
    ''' Builds the cost in four factors: a base from CostPer, SizeScale from a size table, timescale
    ''' from the service window and discounting, and the global times user multipliers. Worked
    ''' example: base 250, size scale 1.2, timescale 0.9808 and both multipliers 1 give 294.24.
    ''' </summary>
    Friend Function CalcCostItemValue(ByRef IndependentValue As Single, _
                                      ByRef SizeScaleValue As Single, _
                                      ByRef ServiceStartTime As Single, _
                                      ByRef ServiceEndTime As Single, _
                                      ByRef ServiceTimeUnits As String, _
                                      Optional ByRef ForceToNextHighest As Boolean = False, Optional ByRef TimeStep As Integer = -1) As Double
        'cost per must be in the known units
        'so if the cost item is per time per length, you must know the length and time
        'If ForceToNextHighest = True Then ActualXValueUsed will have the scale value used

        If EXE_Mode Then On Error Resume Next

        Dim CCost As Double
        Dim CScale As Single

        ' The base is IndependentValue times CostValue divided by a unit factor for
        ' DependentUnits. For example, with a factor of 1, 100 units at 2.5 gives 250. A CostPer
        ' value not listed here leaves CCost at 0, which makes the final result 0.
        Select Case CostPer
            Case costperEnum.costperItem
                'one time cost
                CCost = CostValue

            Case costperEnum.costperTime
                'includes operation, maintenance, and energy
                'independent value in time
                CCost = IndependentValue * CostValue / Convert_To_hrs(DependentUnits)

            Case costperEnum.costperLength, costperEnum.costperDiameter
                'includes installation cost
                'independent value in length
                CCost = IndependentValue * CostValue / Convert_To_Feet(DependentUnits)

            Case costperEnum.costperWeight
                'includes material or equipment cost
                'independent value in weight
                CCost = IndependentValue * CostValue / Convert_To_lbm(DependentUnits)

            ' With a power size table, the base is the bare CostValue, because the table
            ' interpolation supplies the dependence on size.
            Case costperEnum.costperPower
                If SizeScaleTable = "None" Then
                    'independent value in power
                    CCost = IndependentValue * CostValue / Convert_To_Btu_p_s(DependentUnits)
                Else
                    CCost = CostValue
                End If

            ' Energy costs are also multiplied by GetTimeRatio. The default TimeStep of -1 selects
            ' its steady-state branch rather than the transient one.
            Case costperEnum.costperEnergy
                'independent value in energy
                'scale time if timesteps selected
                CCost = IndependentValue * CostValue / Convert_To_kW_hr(DependentUnits) * GetTimeRatio(TimeStep)
            Case costperEnum.costperTimeperItem
                'Time Per Item
                'independent value in Time, Dependant Per Item
                CCost = IndependentValue * CostValue / Convert_To_hrs(DependentUnits)
            ' Two-unit categories divide by both conversions: the time factor from DependentUnits
            ' and the length or mass factor from Dependent2Units.
            Case costperEnum.costperTimeperLength
                'Time Per Length
                'independent value in time, dependant value per length
                CCost = IndependentValue * CostValue / Convert_To_hrs(DependentUnits) / Convert_To_Feet(Dependent2Units)
            Case costperEnum.costperTimeperMass
                'Time Per Mass
                'independent value in time, dependant value per mass
                CCost = IndependentValue * CostValue / Convert_To_hrs(DependentUnits) / Convert_To_lbm(Dependent2Units)
        End Select

        Dim SizeScale As Single
        Dim sizescalevalueNorm As Single
        Dim scaleindex As Integer
        Dim conversionfrom As Single
        Dim globalindex As Integer
        Dim mulbase As globalmultEnum
        Dim mulindex As globalmultEnum
        Dim globalmult As Single
        Dim costmult As Single
        Dim QFlow As Boolean
        QFlow = False

        ' A table name of "None", or a name that does not resolve to an index, leaves SizeScale at
        ' 1, which means no scaling.
        If SizeScaleTable = "None" Then
            SizeScale = 1
        Else
            scaleindex = CostScaleDatabase.GetScaleTableIndex(CostFileName, SizeScaleTable)
            If scaleindex = 0 Then
                SizeScale = 1
            Else
                ' conversionfrom puts the size value into the table's X units according to the
                ' table type. Flow (Cv) tables use 1, so the value is passed through unchanged.
                Select Case CostScaleDatabase.GetScaleTableType(scaleindex)
                    Case scaletableEnum.scaletableSize
                        conversionfrom = Convert_To_Feet(CostScaleDatabase.ScaleTableData(scaleindex).XUnits)

                    Case scaletableEnum.scaletableTime
                        conversionfrom = Convert_To_hrs(CostScaleDatabase.ScaleTableData(scaleindex).XUnits)

                    Case scaletableEnum.scaletablePower
                        conversionfrom = Convert_To_Btu_p_s(CostScaleDatabase.ScaleTableData(scaleindex).XUnits)

                    Case scaletableEnum.scaletableCv
                        'cost per flow - cost per gpm, cost per cfm
                        conversionfrom = 1

                End Select

                sizescalevalueNorm = SizeScaleValue / conversionfrom

                ' QFlow is raised only when ForceToNextHighest is set, the table is a power or Cv
                ' table, and the database entry for that index and type equals 1. It is passed to
                ' the interpolation as its fourth argument.
                If ForceToNextHighest Then
                    Select Case CostScaleDatabase.GetScaleTableType(scaleindex)
                        Case scaletableEnum.scaletablePower
                            If CostScaleDatabase(scaleindex, scaletableEnum.scaletablePower) = 1 Then QFlow = True
                        Case scaletableEnum.scaletableCv
                            If CostScaleDatabase(scaleindex, scaletableEnum.scaletableCv) = 1 Then QFlow = True
                    End Select
                End If

                SizeScale = CostScaleDatabase.ScaleTableData(scaleindex) _
                            .GetInterpolatedValue(sizescalevalueNorm, 1, True, QFlow, 0)
                ScaleXValueUsed = CostScaleDatabase.ScaleTableData(scaleindex).ActualXValueUsed

                ' An interpolated scale below the GetSpecialOutputFlags(0, True) threshold is
                ' replaced by 1 rather than allowed to shrink the cost.
                If SizeScale < GetSpecialOutputFlags(0, True) Then
                    SizeScale = 1
                End If
            End If
        End If


        Dim timescale As Single
        Dim TimeScaleIndex As Integer
        Dim StartYear As Single
        Dim timeconversion As Single
        Dim ratemult As Single
        Dim periodscale As Single
        Dim StartHrs As Single
        Dim StopHrs As Single
        Dim EndTime As Single
        Dim EndScaleX As Single
        Dim beginmult As Single
        Dim BeginFraction As Single
        Dim StartPeriod As Integer

        ' Time-based categories build timescale by walking rate periods across the service window.
        ' Every other category gets a single present-value factor for its start time.
        Select Case CostPer
            Case costperEnum.costperTime, costperEnum.costperEnergy, costperEnum.costperTimeperItem, costperEnum.costperTimeperLength, costperEnum.costperTimeperMass
                ' A time scale table is used only if it resolves to an index and has the time
                ' type; otherwise TimeScaleIndex stays 0.
                If EmptyString(TimeScaleTable) Then
                    TimeScaleIndex = 0
                Else
                    TimeScaleIndex = CostScaleDatabase.GetScaleTableIndex(CostFileName, TimeScaleTable)
                    If TimeScaleIndex > 0 Then
                        If CostScaleDatabase.GetScaleTableType(TimeScaleIndex) <> scaletableEnum.scaletableTime Then
                            TimeScaleIndex = 0
                        End If
                    End If
                End If

                ' StartYear holds the system life in hours. ratemult is one plus the net real
                ' rate; for example, 7 percent interest and 3 percent inflation give 1.04. With no
                ' net rate, the whole life counts as one period.
                With CostSettings
                    StartYear = .SystemLife * Convert_To_hrs(.SystemLifeUnits)
                    ratemult = 1 + (.InterestRate - .InflationRate) / 100
                    If ratemult = 1 Then
                        conversionfrom = StartYear 'just one period over entire cost life
                    Else
                        conversionfrom = Convert_To_hrs(.RatePerPeriod)
                    End If
                End With

                ' -9999 means service begins at hour 0. Otherwise StartPeriod counts the full
                ' periods already elapsed and BeginFraction is the part of the current period
                ' still to run. For example, 1.25 periods gives StartPeriod 1 and BeginFraction
                ' 0.75.
                If ServiceStartTime = -9999 Then
                    StartHrs = 0
                    timescale = 0
                    StartPeriod = 0
                    BeginFraction = 0
                Else
                    StartHrs = ServiceStartTime * Convert_To_hrs(ServiceTimeUnits)
                    timescale = 0

                    sizescalevalueNorm = StartHrs / conversionfrom
                    StartPeriod = Int(sizescalevalueNorm)
                    BeginFraction = sizescalevalueNorm - StartPeriod

                    If BeginFraction < 0 Then
                        BeginFraction = 0
                    ElseIf NearRealNumbers(BeginFraction, 0, 0.99999) Then
                        BeginFraction = 0
                    Else
                        BeginFraction = 1 - BeginFraction
                    End If

                End If

                ' The stop hour is capped at the system life, and -9999 runs the cost to the end
                ' of that life.
                If ServiceEndTime = -9999 Then
                    StopHrs = StartYear
                Else
                    sizescalevalueNorm = ServiceEndTime * Convert_To_hrs(ServiceTimeUnits)
                    If sizescalevalueNorm < StartYear Then
                        StopHrs = sizescalevalueNorm
                    Else
                        StopHrs = StartYear
                    End If
                End If

                ' With no table and no discounting, the factor is the fraction of life in service.
                ' For example, a life of 87600 h with a start at 21900 h gives BeginFraction 0.75,
                ' and running to the end gives 0.75.
                If TimeScaleIndex = 0 And ratemult = 1 Then
                    'whole period over system life
                    If BeginFraction > 0 Then
                        timescale = BeginFraction - (StartYear - StopHrs) / StartYear
                    Else
                        timescale = 1
                    End If

                Else
                    If TimeScaleIndex = 0 Then
                        'whole period over system life
                        timeconversion = conversionfrom
                    Else
                        timeconversion = Convert_To_hrs(CostScaleDatabase.ScaleTableData(TimeScaleIndex).XUnits)
                    End If

                    ' Each pass covers one period from StartHrs to EndTime; only the first pass
                    ' can be partial. The running sum is then scaled by timeconversion over the
                    ' life in hours, which turns it into a per-life factor.
                    Do
                        StartPeriod = StartPeriod + 1

                        If BeginFraction = 0 Then
                            EndTime = StartHrs + conversionfrom
                        Else
                            EndTime = StartHrs + conversionfrom * BeginFraction
                        End If

                        beginmult = 1
                        ' A period that would pass StopHrs is cut off at StopHrs. beginmult
                        ' becomes the fraction of a full period actually covered, and StartPeriod
                        ' is stepped back so that the discount exponent uses the period it started
                        ' in.
                        If EndTime > StopHrs Then
                            beginmult = (StopHrs - StartHrs) / conversionfrom
                            StartPeriod = StartPeriod - 1
                            EndTime = StopHrs
                        End If

                        If TimeScaleIndex = 0 Then
                            periodscale = 1
                        Else
                            sizescalevalueNorm = StartHrs / timeconversion
                            EndScaleX = EndTime / timeconversion
                            ' periodscale integrates the time table over the period's X range,
                            ' then divides by the covered fraction so that a partial period gives
                            ' a per-full-period rate. A result below the threshold is replaced by
                            ' 1.
                            periodscale = CostScaleDatabase.ScaleTableData(TimeScaleIndex) _
                                          .GetIntegratedValue(sizescalevalueNorm, EndScaleX, 1)
                            If periodscale < GetSpecialOutputFlags(0, True) Then
                                periodscale = 1
                            ElseIf beginmult < 1 Then
                                'adjust actual time scale value
                                periodscale = periodscale / beginmult
                            ElseIf BeginFraction > 0 Then
                                periodscale = periodscale / BeginFraction
                            End If
                        End If

                        If BeginFraction > 0 Then
                            timescale = timescale + BeginFraction * periodscale / ratemult ^ (StartPeriod + (1 - BeginFraction))
                        Else
                            If beginmult = 1 Then
                                ' A full period is discounted by the average of its start and end
                                ' factors: (1/r^(n-1) + 1/r^n)/2 = (1+r)/(2r^n). For r = 1.04 and
                                ' n = 1, this is 2.04/2.08, about 0.9808.
                                timescale = timescale + periodscale * ((1 + ratemult) / (2 * ratemult ^ StartPeriod))
                            Else
                                ' A partial period is weighted by its fraction and discounted to
                                ' its start period plus that fraction.
                                timescale = timescale + beginmult * periodscale / ratemult ^ (StartPeriod + beginmult)
                            End If
                        End If

                        ' Moving StartHrs to EndTime ends the loop once StopHrs is reached.
                        ' BeginFraction is cleared so that only the first pass is treated as
                        ' partial.
                        StartHrs = EndTime
                        BeginFraction = 0
                    Loop Until StartHrs >= StopHrs

                    'convert to total period as unit - years, months, etc
                    timescale = timescale * timeconversion / StartYear
                End If

            ' Non-time costs are paid once at the service start. The factor is 1 when no start is
            ' given, 0 when the start is past the system life, and otherwise 1/r^(start/period).
            ' For example, r = 1.04 over 2 periods gives about 0.9246.
            Case Else
                'do the present value or annualized cost here
                If ServiceStartTime = -9999 Then
                    timescale = 1

                Else
                    With CostSettings
                        StartYear = .SystemLife * Convert_To_hrs(.SystemLifeUnits)

                        ratemult = 1 + (.InterestRate - .InflationRate) / 100
                        sizescalevalueNorm = ServiceStartTime * Convert_To_hrs(ServiceTimeUnits)

                        If sizescalevalueNorm > StartYear Then
                            timescale = 0
                        ElseIf ratemult = 1 Then
                            timescale = 1
                        Else
                            conversionfrom = Convert_To_hrs(CostSettings.RatePerPeriod)
                            sizescalevalueNorm = sizescalevalueNorm / conversionfrom
                            timescale = 1 / ratemult ^ sizescalevalueNorm
                        End If

                    End With
                End If
        End Select

        ' The multiplier index is the base for RefersToType plus 0, 1 or 2 for material,
        ' installation or maintenance. This relies on those three entries being consecutive in
        ' globalmultEnum.
        globalindex = CostScaleDatabase.GetGlobalMultiplierIndex(CostFileName)
        If globalindex = 0 Then
            globalmult = 1
        Else
            Select Case RefersToType
                Case optobjRefersToTypeEnum.optTargetPipeMaterial
                    mulbase = globalmultEnum.globalmultPipeMaterial
                Case optobjRefersToTypeEnum.optTargetArc
                    mulbase = globalmultEnum.globalmultJctMaterial
                Case optobjRefersToTypeEnum.optTargetCustomKBase
                    mulbase = globalmultEnum.globalmultAddLossMaterial
            End Select

            Select Case CostType
                Case optobjCostTypeEnum.optobjCostTypeMaterial
                    mulindex = mulbase
                Case optobjCostTypeEnum.optobjCostTypeInstallation
                    mulindex = mulbase + 1
                Case optobjCostTypeEnum.optobjCostTypeMaintenance
                    mulindex = mulbase + 2
            End Select

            globalmult = CostScaleDatabase.GetGlobalMultiplierValue(mulindex, globalindex)
        End If

        'this is the user defined cost multiplier for databases with multiple cost databases
        If CostDBIndex > 0 And CostDBIndex <= NumDatabases Then
            Select Case RefersToType
                Case optobjRefersToTypeEnum.optTargetPipeMaterial
                    mulbase = globalmultEnum.globalmultPipeMaterial
                Case optobjRefersToTypeEnum.optTargetArc
                    mulbase = globalmultEnum.globalmultJctMaterial
                Case optobjRefersToTypeEnum.optTargetCustomKBase
                    mulbase = globalmultEnum.globalmultAddLossMaterial
            End Select

            Select Case CostType
                Case optobjCostTypeEnum.optobjCostTypeMaterial
                    mulindex = mulbase
                Case optobjCostTypeEnum.optobjCostTypeInstallation
                    mulindex = mulbase + 1
                Case optobjCostTypeEnum.optobjCostTypeMaintenance
                    mulindex = mulbase + 2
            End Select

            ' The user multiplier uses the same index arithmetic, read from
            ' DatabaseObj(CostDBIndex). It applies only when CostDBIndex is between 1 and
            ' NumDatabases; otherwise it is 1.
            costmult = DatabaseObj(CostDBIndex).UserCostMultiplier(mulindex)
        Else
            costmult = 1
        End If

        ' A zero or negative product, including one from an unmatched category or a zero time
        ' factor, is returned as 0.
        CCost = CCost * SizeScale * timescale * globalmult * costmult
        If CCost > 0 Then
            CalcCostItemValue = CCost
        Else
            CalcCostItemValue = 0
        End If

    End Function

    ''' <summary>
    ''' Pipes and junctions compute the cost the same way; any other ObjType leaves CCost at 0, so
    ''' the method returns 0. The global and user multipliers are then applied exactly as in
    ''' CalcCostItemValue.
    ''' </summary>
    Friend Function CalcKBaseCost(ByRef ObjIndex As Integer, ByRef ObjType As objtypesEnum, ByRef SizeValue As Single) As Single

        'size value is the pipe size if the object type is pipe or
        'the flow rate of the connected pipe with the largest diameter for a connector
        If EXE_Mode Then On Error Resume Next

        Dim CCost As Double
        Dim globalindex As Integer
        Dim mulbase As globalmultEnum
        Dim mulindex As globalmultEnum
        Dim globalmult As Single
        Dim costmult As Single


        Select Case ObjType
            Case ComponentData.objtypesEnum.objtypePipe
                If TableUsage = 0 Then
                    CCost = CostValue
                Else
                    ' SizeValue is read against the KBaseCost X values, so it must be in the same
                    ' units the data set was built with.
                    CCost = mvarKBaseCost.GetInterpolatedValue(SizeValue, 1, True, False, 0)
                End If

            Case ComponentData.objtypesEnum.objtypeJct
                If TableUsage = 0 Then
                    CCost = CostValue
                Else
                    CCost = mvarKBaseCost.GetInterpolatedValue(SizeValue, 1, True, False, 0)
                End If

        End Select

        globalindex = CostScaleDatabase.GetGlobalMultiplierIndex(CostFileName)
        If globalindex = 0 Then
            globalmult = 1
        Else
            Select Case RefersToType
                Case optobjRefersToTypeEnum.optTargetPipeMaterial
                    mulbase = globalmultEnum.globalmultPipeMaterial
                Case optobjRefersToTypeEnum.optTargetArc
                    mulbase = globalmultEnum.globalmultJctMaterial
                Case optobjRefersToTypeEnum.optTargetCustomKBase
                    mulbase = globalmultEnum.globalmultAddLossMaterial
            End Select

            Select Case CostType
                Case optobjCostTypeEnum.optobjCostTypeMaterial
                    mulindex = mulbase
                Case optobjCostTypeEnum.optobjCostTypeInstallation
                    mulindex = mulbase + 1
                Case optobjCostTypeEnum.optobjCostTypeMaintenance
                    mulindex = mulbase + 2
            End Select

            globalmult = CostScaleDatabase.GetGlobalMultiplierValue(mulindex, globalindex)
        End If

        'this is the user defined cost multiplier for databases with multiple cost databases
        If CostDBIndex > 0 And CostDBIndex <= NumDatabases Then
            Select Case RefersToType
                Case optobjRefersToTypeEnum.optTargetPipeMaterial
                    mulbase = globalmultEnum.globalmultPipeMaterial
                Case optobjRefersToTypeEnum.optTargetArc
                    mulbase = globalmultEnum.globalmultJctMaterial
                Case optobjRefersToTypeEnum.optTargetCustomKBase
                    mulbase = globalmultEnum.globalmultAddLossMaterial
            End Select

            Select Case CostType
                Case optobjCostTypeEnum.optobjCostTypeMaterial
                    mulindex = mulbase
                Case optobjCostTypeEnum.optobjCostTypeInstallation
                    mulindex = mulbase + 1
                Case optobjCostTypeEnum.optobjCostTypeMaintenance
                    mulindex = mulbase + 2
            End Select

            costmult = DatabaseObj(CostDBIndex).UserCostMultiplier(mulindex)
        Else
            costmult = 1
        End If


        ' No size or time scaling is applied here; the result is converted to Single only when it
        ' is positive.
        CCost = CCost * globalmult * costmult

        If CCost > 0 Then
            CalcKBaseCost = CSng(CCost)
        Else
            CalcKBaseCost = 0
        End If

    End Function
    ''' <summary>
    ''' Clears ErrString and then appends one message per failed qualifier, separated by ", ". An
    ''' empty result means every qualifier still matches the pipe at ObjIndex.
    ''' </summary>
    Friend Sub CheckQualifiers(ByRef ObjIndex As Integer, ByRef ErrString As String)

        If EXE_Mode Then On Error Resume Next

        Dim objLength As Single
        Dim KBRangeSetIndex As Integer
        Dim localindex As Integer
        Dim qualindex As Integer
        Dim rangeindex As Integer
        Dim pointindex As Integer

        ErrString = ""

        For qualindex = 1 To NumQualifiers
            Select Case mvarQualifierID(qualindex)
                Case kbaseQaulifierEnum.kbaseQualifierLength
                    ' The pipe's total feet are converted into the unit named in the qualifier
                    ' string before the comparison. A stored 100 accepts 99.9 through 100.1.
                    objLength = PipeObj(ObjIndex).LengthTotalFeet * Convert_From_Feet(mvarQualifierString(qualindex))
                    'aside from slight round off differences - the length must be the same
                    If objLength < 0.999 * mvarQualifierValue(qualindex) _
                          Or objLength > 1.001 * mvarQualifierValue(qualindex) Then
                        If Not String.IsNullOrEmpty(ErrString) Then
                            ErrString = ErrString & ", "
                        End If
                        ErrString = ErrString & "Pipe length has changed" _
                                              & " from Kbase Cost Data - " _
                                              & GetObjectiveCostTypeName(CostType, False)
                    End If

                Case kbaseQaulifierEnum.kbaseQualifierRangeSet
                    'check that all sizes in the range set exist in the cost data
                    KBRangeSetIndex = GetPipeSizeRangeNumber(PipeObj(ObjIndex).PipeSizeRangeName)
                    If KBRangeSetIndex > 0 Then
                        For rangeindex = 1 To PipeSizeRange(KBRangeSetIndex).NumDiscreteSizes
                            objLength = PipeSizeRange(KBRangeSetIndex).DiscreteSizeList(rangeindex).TrueDiameter

                            localindex = 0
                            ' Each discrete TrueDiameter must equal some KBaseCost X value
                            ' exactly, since Single values are compared for equality. objLength is
                            ' reused here to hold the diameter.
                            For pointindex = 1 To mvarKBaseCost.NumDataPoints
                                If objLength = mvarKBaseCost.XValue(pointindex) Then
                                    localindex = pointindex
                                    Exit For
                                End If
                            Next

                            If localindex = 0 Then
                                If Not String.IsNullOrEmpty(ErrString) Then
                                    ErrString = ErrString & ", "
                                End If
                                ErrString = ErrString & "Common size group used changed" _
                                    & " from Kbase Cost Data - " _
                                    & GetObjectiveCostTypeName(CostType, False)
                                ' The first size that is not found adds a single message and ends
                                ' the scan of that range set, so later misses are not reported.
                                Exit For
                            End If
                        Next
                    End If
            End Select
        Next

    End Sub
    ''' <summary>
    ''' Drops every qualifier and reallocates the arrays with upper bound 1, so the next
    ''' AddQualifier starts again at slot 1.
    ''' </summary>
    Friend Sub ClearAllQualifiers()
        NumQualifiers = 0
        ReDim mvarQualifierID(1)
        ReDim mvarQualifierValue(1)
        ReDim mvarQualifierString(1)
    End Sub

    'UPGRADE_NOTE: Class_Initialize was upgraded to Class_Initialize_Renamed. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
    Private Sub Class_Initialize_Renamed()
        ' The "None" defaults make CalcCostItemValue skip size scaling until real table names are
        ' set. The empty RawDataSet gives KBaseCost an instance before any data is loaded.
        CostFileName = "None"
        CostDBDesc = "None"
        SizeScaleTable = "None"
        TimeScaleTable = "None"
        MaterialName = "None"
        MaterialSize = "None"
        MaterialType = "None"
        DependentUnits = "None"
        Dependent2Units = "None"
        IsKBaseCost = False
        NumQualifiers = 0
        mvarKBaseCost = New RawDataSet
        mvarVersion = 1
    End Sub
    Friend Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' These values are stored in the qualifier ID array and written as numbers in KBase records,
    ''' so existing saved data depends on them staying the same.
    ''' </summary>
    Friend Enum kbaseQaulifierEnum
        kbaseQualifierLength = 0
        kbaseQualifierRangeSet = 1
    End Enum

    ''' <summary>
    ''' BuildCostItemData and CalcKBaseCost read whatever instance this property currently holds.
    ''' </summary>
    Friend Property KBaseCost() As RawDataSet
        Get
            'used when cost value = -9999
            KBaseCost = mvarKBaseCost
        End Get
        Set(ByVal Value As RawDataSet)
            mvarKBaseCost = Value
        End Set
    End Property

    ''' <summary>
    ''' PartLocation 1 returns the material index, 2 returns the size index within that material,
    ''' and 3 returns the type index within that size. Each level is resolved from the one before
    ''' it.
    ''' </summary>
    Friend Function GetMSTPartIndex(ByRef PartLocation As Integer, Optional ByRef LocalSizeIndex As Integer = 0) As Integer

        If EXE_Mode Then On Error Resume Next

        'For PartLoacation
        '1=Material
        '2=Size
        '3=Type
        Dim ss As String
        'for Kbase material costs, the material properties are part of the refersto name
        If RefersToType = 2 Then
            ' When RefersToType is 2, the material, size and type come from fields 1, 2 and 3 of
            ' RefersToName read with the comma separator; otherwise they come from the Material
            ' fields.
            ss = CommonStrings.GetFieldFromReference(1, RefersToName, sepTypeEnum.SepTypeComma)
        Else
            ss = MaterialName
        End If

        GetMSTPartIndex = GetMatNameIndex(ss)
        If PartLocation = 1 Then Exit Function

        With PipeMaterialList(GetMSTPartIndex)
            'for Kbase material costs, the material properties are part of the refersto name
            If RefersToType = 2 Then
                ss = CommonStrings.GetFieldFromReference(2, RefersToName, sepTypeEnum.SepTypeComma)
            Else
                ss = MaterialSize
            End If

            GetMSTPartIndex = .GetSizeIndex(ss)
            If PartLocation = 2 Then Exit Function

            ' Only PartLocation 3 reaches this point. A size that is not found falls back to
            ' LocalSizeIndex, and if that is also 0 the method returns 0 rather than looking up a
            ' type.
            If GetMSTPartIndex = 0 Then
                GetMSTPartIndex = LocalSizeIndex
            End If

            If GetMSTPartIndex > 0 Then
                With .PipeSize(GetMSTPartIndex)
                    'for Kbase material costs, the material properties are part of the refersto name
                    If RefersToType = 2 Then
                        ss = CommonStrings.GetFieldFromReference(3, RefersToName, sepTypeEnum.SepTypeComma)
                    Else
                        ss = MaterialType
                    End If

                    GetMSTPartIndex = .GetTypeIndex(ss)
                    Exit Function
                End With
            End If
        End With

        'default to 0
        GetMSTPartIndex = 0

    End Function

    ''' <summary>
    ''' Gives the share of time an energy cost is active. It returns 1 unless the item is an object
    ''' cost in a group whose end hour is non-zero. The service window comes from StartTime and
    ''' StopTime, and the cycle is the group's end hour minus its start hour.
    ''' </summary>
    Private Function GetTimeRatio(ByRef TimeStep As Integer) As Single

        If EXE_Mode Then On Error Resume Next

        Dim CycleHrs As Single
        Dim SysLife As Single

        GetTimeRatio = 1
        If GroupIndex > 0 And RefersToType = optobjRefersToTypeEnum.optTargetObjCost Then
            If EnergyCostDatabase.CostGroup(GroupIndex).GroupEndHrs = 0 Then Exit Function

            Dim StartHrs As Single
            Dim StopHrs As Single
            Dim ServicePeriod As Single
            Dim sub1 As Single
            Dim StepHours As Single
            Dim StopHours As Single
            Dim sub2 As Single

            StartHrs = StartTime * Convert_To_hrs(Dependent2Units)
            StopHrs = StopTime * Convert_To_hrs(Dependent2Units)
            ServicePeriod = StopHrs - StartHrs

            With EnergyCostDatabase.CostGroup(GroupIndex)
                CycleHrs = .GroupEndHrs - .GroupStartHrs
            End With

            With CostSettings
                SysLife = .SystemLife * Convert_To_hrs(.SystemLifeUnits)
            End With

            ' The steady-state branch handles TimeStep below 0. A start past the system life gives
            ' 0. More than 10 cycles in the life gives service divided by cycle. Otherwise the
            ' service hours are summed cycle by cycle and divided by the life.
            If CycleHrs > 0 And TimeStep < 0 Then
                'part of topic 993
                If StartHrs > SysLife Then
                    GetTimeRatio = 0
                ElseIf SysLife / CycleHrs > 10 Then
                    GetTimeRatio = ServicePeriod / CycleHrs
                Else
                    GetTimeRatio = 0
                    sub1 = StartHrs
                    ' Example: start 8000 h, service 2000 h, cycle 8760 h, life 26280 h. The
                    ' passes add 2000, 2000 and then only 760, because the last window is cut at
                    ' the life. That gives 4760/26280, about 0.181.
                    Do Until sub1 >= SysLife
                        'the cost item period must be less than the number of hours in the system life
                        If sub1 + ServicePeriod > SysLife Then
                            GetTimeRatio = GetTimeRatio + (SysLife - sub1)
                        Else
                            GetTimeRatio = GetTimeRatio + ServicePeriod
                        End If
                        sub1 = sub1 + CycleHrs
                    Loop

                    'determine average usage per year
                    GetTimeRatio = GetTimeRatio / SysLife
                End If

            ElseIf CycleHrs > 0 And XTSEnabled Then
                'part of time step time
                'this is for dealing with transient time steps
                StepHours = TransientControl.TimeStepSeconds / 3600
                ' The transient branch uses a window that ends at StopHours, the end of this time
                ' step measured from the transient start time.
                StopHours = StepHours * (TimeStep + 1) + TransientControl.StartTimeSeconds / 3600
                If StartHrs > TransientControl.StopTimeSeconds / 3600 Then
                    GetTimeRatio = 0
                ElseIf StepHours / CycleHrs > 10 Then
                    GetTimeRatio = ServicePeriod / CycleHrs
                Else
                    GetTimeRatio = 0
                    sub1 = StepHours * TimeStep + TransientControl.StartTimeSeconds / 3600
                    'account for which period w are in
                    sub2 = Int(sub1 / CycleHrs) * CycleHrs + StartHrs
                    If sub2 > sub1 Then sub1 = sub2
                    Do Until sub1 >= StopHours
                        If sub1 < sub2 Or sub1 >= (sub2 + ServicePeriod) Then
                            sub1 = sub2
                        ElseIf (sub2 <= sub1 And (sub2 + ServicePeriod >= StopHours)) Then
                            'this is for the time step falling within one cycle
                            'fraction of the timestep
                            GetTimeRatio = StopHours
                            sub1 = sub2
                        ElseIf (sub2 + ServicePeriod) < StopHours Then
                            GetTimeRatio = GetTimeRatio + ServicePeriod - (sub1 - sub2)
                            sub1 = sub2
                        ElseIf sub2 + ServicePeriod >= StopHours Then
                            GetTimeRatio = GetTimeRatio + StopHours - sub2
                        End If

                        sub1 = sub1 + CycleHrs
                        sub2 = sub1
                    Loop
                    ' The service hours that fall inside the step window are totalled and then
                    ' divided by StopHours.
                    GetTimeRatio = GetTimeRatio / StopHours
                End If
            End If
        End If

    End Function
End Class
