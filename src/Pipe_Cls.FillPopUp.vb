' Builds the text shown in a pipe's popup list, and keeps the pipe's design-requirement name list,
' its error-string list and its material and size data copied from another pipe. FillPopUp reads
' the pipe's own fields and returns an array of display strings. It also writes the matching item
' codes into the class-level ListItemData array and the line count into NumPopUpLines, so a caller
' must read all three from the same call. Both arrays are 1-based, with entry 0 left unused.
' RemoveConstraint and FindConstraint work on the same 1-based mvarConstraintName array, whose
' upper bound follows mvarNumConstraints, and FillPopUp reads that array when listing design
' requirements. CopyMeFromMST copies dimensions and material data from another pipe and then
' recomputes dependent values.
Option Strict Off
Option Explicit On
Imports DevExpress.XtraSpreadsheet.Model
Imports DevExpress.XtraSpreadsheet.Layout
Imports DevExpress.Spreadsheet
Imports System.Math
Imports System.Windows.Forms
Imports Arrow.Flow_Classes
Imports DevExpress.Charts.NativeMap
Imports DevExpress.XtraEditors
Imports Arrow.GlobalDeclarations
Imports System.Drawing

Partial Friend Class Pipe_Cls

#Region "Recalculate Methods"
    ''' <summary>
    ''' Returns an array whose entries 1 to NumPopUpLines each hold one display line. Entry k of
    ''' ListItemData holds the item code for line k, so a selection in the list box can be mapped
    ''' back to the parameter it shows. TypeFlag sets how much is listed: at or above popupAllData,
    ''' most optional lines appear even with default values; below it, many lines appear only when
    ''' their value differs from a default. A zero-length connector (isJctConnector) gets only the
    ''' name line, the connector line and the geometry lines. The function has no declared type, so
    ''' under Option Strict Off it returns Object.
    ''' </summary>
    Friend Function FillPopUp(TypeFlag As PopUpConstants)
        'this function fills the popup menu
        'with the record values

        'Returns the list of lines for the popup:
        '       LineData: Strings that are displayed in the popup list box
        '       ListItemData: Array containing indices that match the sequence
        '                of the listed parameters in the popup list box

        Dim NoneString As String     'string to display if no data
        Dim LineCount As Integer
        Dim TotalPipeLines As Integer
        Dim CommentString As String
        ' PipeSizeIndex and MSizeIndex stay 0 unless the sizing branch below sets them. Both must
        ' be positive before any candidate-set data is read, so for connectors and unsized pipes
        ' the stored values are always shown.
        Dim PipeSizeIndex As Integer
        Dim MSizeIndex As Integer
        Dim LineData() As String

        ' Any runtime error, including one raised inside a helper call, jumps to ErrHandler, which
        ' shows the message. The function then ends without reaching the Return, so the caller
        ' receives Nothing and NumPopUpLines keeps the value it had before the call.
        On Error GoTo ErrHandler

        ' Capacity is fixed: ReDim to 100 gives indices 0 to 100. Because LineCount is incremented
        ' before each write, the first line lands at index 1. ListItemData is a class-level array,
        ' so this ReDim discards the codes from any earlier call.
        TotalPipeLines = 100
        ReDim LineData(TotalPipeLines)
        ReDim ListItemData(TotalPipeLines)
        ' Substituted for a value wherever its units are not set (UnitsExist is false), and for a
        ' blank material on a pipe with no stored diameter.
        NoneString = "Unspecified"      'if no data, display this

        LineCount = 0                   'initialize line counter

        ' The name line is optional, so entry 1 is not always the name.
        If Not String.IsNullOrEmpty(mvarName) Then
            LineCount = LineCount + 1
            LineData(LineCount) = "Name: " & mvarName
            ListItemData(LineCount) = PopUpListConstants.popupNodeName
        End If

        'Put in option to change drawing elements ONLY IF this is an existing pipe
        If Not isJctConnector Then

            ' The >= test treats popupAllData and any higher PopUpConstants value alike; lower
            ' values leave this line out entirely.
            If TypeFlag >= PopUpConstants.popupAllData Then
                LineCount = LineCount + 1
                LineData(LineCount) = "Show on Workspace: "
                ListItemData(LineCount) = PopUpListConstants.popupShowOnFS

                ' A ShowNameNum of zero means no label at all. Otherwise each label part for which
                ' IsTextShownOnWksp is true is added in the fixed order Number, Name, Size,
                ' Schedule. Example: with Number and Size shown the line reads "Show on Workspace:
                ' Number, Size". If ShowNameNum is nonzero but no part is shown, the line ends
                ' after the colon.
                If ShowNameNum = 0 Then
                    LineData(LineCount) = LineData(LineCount) & "No Label Text"
                Else
                    CommentString = ""
                    If IsTextShownOnWksp(LabelData.Number) Then
                        CommentString = "Number"
                    End If

                    If IsTextShownOnWksp(LabelData.Name) Then
                        ' The separator is added only when a part already precedes, so a single
                        ' part has no leading comma.
                        If Not String.IsNullOrEmpty(CommentString) Then
                            CommentString = CommentString & ", "
                        End If

                        CommentString = CommentString & "Name"
                    End If

                    If IsTextShownOnWksp(LabelData.Size) Then
                        If Not String.IsNullOrEmpty(CommentString) Then
                            CommentString = CommentString & ", "
                        End If

                        CommentString = CommentString & "Size"
                    End If

                    If IsTextShownOnWksp(LabelData.Schedule) Then
                        If Not String.IsNullOrEmpty(CommentString) Then
                            CommentString = CommentString & ", "
                        End If

                        CommentString = CommentString & "Schedule"
                    End If

                    LineData(LineCount) = LineData(LineCount) & CommentString
                End If

            End If

            ' The line is reserved before the condition is known. For condition 0 in the condensed
            ' view it is retracted below, and the next line written reuses the same slot in both
            ' arrays.
            LineCount = LineCount + 1
            LineData(LineCount) = "Special Condition: "
            ListItemData(LineCount) = PopUpListConstants.popupSpecialCondition

            ' A SpecialCondition other than 0 or ptpclosed leaves the heading with nothing
            ' appended.
            Select Case SpecialCondition
                Case 0
                    If TypeFlag >= PopUpConstants.popupAllData Then
                        LineData(LineCount) = LineData(LineCount) & " None"
                    Else
                        LineCount = LineCount - 1
                    End If
                Case PipeSpecialCondTypes.ptpclosed
                    LineData(LineCount) = LineData(LineCount) & " Closed"
            End Select
        End If
        'done with objects which are visible on the Workspace

        LineCount = LineCount + 1
        ' This line is always present, for connectors and pipes alike.
        If isJctConnector Then
            LineData(LineCount) = "Zero-Length Connector = Yes"
        Else
            LineData(LineCount) = "Zero-Length Connector = No"
        End If
        ListItemData(LineCount) = PopUpListConstants.popupZeroLengthConnector

        If Not isJctConnector Then

            'Material Number
            If OptimizeFlag > PipeOptimization.ptpOptNone Then
                'Assume that this is only used with gas pipelines.

                PipeSizeIndex = GetPipeSizeRangeNumber(PipeSizeRangeName)

                'Search through the size ranges to see if
                'we can fill the pull downs
                If PipeSizeIndex > 0 Then

                    'If the material and specifications are within the
                    'candidate set, then set the values in the pulldowns to the values
                    'in the array.

                    If MSTInRangeSet(Material, Size, MaterialType, PipeSizeRangeName) Then
                        ' When the current material, size and type are already in the candidate
                        ' set, MSizeIndex stays 0, so the lines below show the pipe's own stored
                        ' values.
                        MSizeIndex = 0
                    Else

                        ' Otherwise a discrete size is taken from the range. When its index is
                        ' positive, the Material, Nominal Size, Type and cylinder Inner Diameter
                        ' lines show that size's data instead of the stored values. Example: with
                        ' PipeSizeIndex 2 and a returned index 4, Nominal Size reads
                        ' PipeSizeRange(2).DiscreteSizeList(4).MSize.
                        MSizeIndex = GetMidDescreteSize(PipeSizeIndex)

                    End If

                End If
            End If

            LineCount = LineCount + 1
            LineData(LineCount) = "Material: "
            ListItemData(LineCount) = PopUpListConstants.popupMaterial
            ' A blank Material is shown as "User Specified" when a positive inner diameter is
            ' stored, and as NoneString otherwise.
            If Not CommonStrings.EmptyString(Material) Then
                If PipeSizeIndex > 0 AndAlso MSizeIndex > 0 Then
                    LineData(LineCount) = LineData(LineCount) & PipeSizeRange(PipeSizeIndex).Material
                Else
                    LineData(LineCount) = LineData(LineCount) & Material
                End If
            Else
                If mvarID > 0 Then
                    LineData(LineCount) = LineData(LineCount) & "User Specified"
                Else
                    LineData(LineCount) = LineData(LineCount) & NoneString
                End If
            End If

            ' The Size and Type lines appear only when the stored strings are nonempty, even when
            ' a candidate-set value would be available.
            If Not CommonStrings.EmptyString(Size) Then

                LineCount = LineCount + 1

                If PipeSizeIndex > 0 AndAlso MSizeIndex > 0 Then
                    LineData(LineCount) = "Nominal Size: " &
                        PipeSizeRange(PipeSizeIndex).DiscreteSizeList(MSizeIndex).MSize
                Else
                    LineData(LineCount) = "Nominal Size: " & Size
                End If

                ListItemData(LineCount) = PopUpListConstants.popupSize
            End If
            If Not CommonStrings.EmptyString(MaterialType) Then
                LineCount = LineCount + 1
                If PipeSizeIndex > 0 AndAlso MSizeIndex > 0 Then
                    LineData(LineCount) = "Type: " &
                        PipeSizeRange(PipeSizeIndex).DiscreteSizeList(MSizeIndex).MType
                Else
                    LineData(LineCount) = "Type: " & MaterialType
                End If
                ListItemData(LineCount) = PopUpListConstants.popupMaterialType
            End If

            'Length Total
            LineCount = LineCount + 1
            LineData(LineCount) = "Length= "
            ListItemData(LineCount) = PopUpListConstants.popupLength
            ' The length is printed with the display name of its units from GetCustomDisplayUnit.
            ' Without units, the value itself is replaced by NoneString.
            If UnitsExist(LengthUnits) Then
                LineData(LineCount) = LineData(LineCount) _
                            & ToSTR(LengthTotal) & " " &
                            GetCustomDisplayUnit(eUnitFamily.Length, LengthUnits)
            Else
                LineData(LineCount) = LineData(LineCount) & NoneString
            End If

        End If    'isJctConnector

        'Geometry (cylinder/rectangular duct/non-uniform cross-section)
        LineCount = LineCount + 1
        LineData(LineCount) = "Geometry: "
        ListItemData(LineCount) = PopUpListConstants.popupPipeGeometry
        LineData(LineCount) = LineData(LineCount) & GeometryText(Geometry)

        ' Dimension lines are listed for a user-specified or blank material, or when TypeFlag
        ' equals popupAllData exactly. Unlike the other checks this one uses =, so a TypeFlag
        ' above popupAllData does not by itself show them.
        If Material = "(User Specified)" Or
            CommonStrings.EmptyString(Material) Or
           TypeFlag = PopUpConstants.popupAllData Then
            LineCount = LineCount + 1
            ' Each geometry writes one or two lines, and the two-dimension cases increment
            ' LineCount again for the second line. Cylinders use IDUnits and, when a candidate-set
            ' size was chosen above, that size's TrueDiameter. The other shapes use
            ' NonCylinderDimension1 and 2 with their own units.
            Select Case Geometry
                Case Is = eGeometryType.gtCylinder
                    ListItemData(LineCount) = PopUpListConstants.popupID
                    LineData(LineCount) = "Inner Diameter= "
                    If UnitsExist(IDUnits) Then
                        If PipeSizeIndex > 0 AndAlso MSizeIndex > 0 Then
                            LineData(LineCount) = "Inner Diameter= " _
                                & ToSTR(PipeSizeRange(PipeSizeIndex).DiscreteSizeList(MSizeIndex).TrueDiameter) & " " _
                                & GetCustomDisplayUnit(eUnitFamily.Diameter, IDUnits)
                        Else
                            LineData(LineCount) = "Inner Diameter= " _
                                & ToSTR(mvarID) & " " _
                                & GetCustomDisplayUnit(eUnitFamily.Diameter, IDUnits)
                        End If
                    Else
                        LineData(LineCount) = LineData(LineCount) & NoneString
                    End If
                ' Both concentric-pipe lines carry popupID, as do the rectangular duct and coil
                ' lines, so they share one item code. Only gtDuctRound uses the separate
                ' NonCylinderDimension codes.
                Case Is = eGeometryType.gtConcentricPipes
                    LineData(LineCount) = "Outer Pipe ID= "
                    ListItemData(LineCount) = PopUpListConstants.popupID
                    If UnitsExist(NonCylinderDimension1Units) Then
                        LineData(LineCount) = LineData(LineCount) _
                            & ToSTR(NonCylinderDimension1) & " " _
                                & GetCustomDisplayUnit(eUnitFamily.Diameter, NonCylinderDimension1Units)
                    Else
                        LineData(LineCount) = LineData(LineCount) & NoneString
                    End If
                    LineCount = LineCount + 1
                    LineData(LineCount) = "Inner Pipe OD= "
                    ListItemData(LineCount) = PopUpListConstants.popupID
                    If UnitsExist(NonCylinderDimension2Units) Then
                        LineData(LineCount) = LineData(LineCount) _
                            & ToSTR(NonCylinderDimension2) & " " _
                                & GetCustomDisplayUnit(eUnitFamily.Diameter, NonCylinderDimension2Units)
                    Else
                        LineData(LineCount) = LineData(LineCount) & NoneString
                    End If
                Case Is = eGeometryType.gtRectangularDuct
                    ListItemData(LineCount) = PopUpListConstants.popupID
                    LineData(LineCount) = "Flow Area= "
                    If UnitsExist(NonCylinderDimension1Units) Then
                        LineData(LineCount) = LineData(LineCount) _
                            & ToSTR(NonCylinderDimension1) & " " _
                                & GetCustomDisplayUnit(eUnitFamily.Diameter, NonCylinderDimension1Units)
                    Else
                        LineData(LineCount) = LineData(LineCount) & NoneString
                    End If
                    LineCount = LineCount + 1
                    LineData(LineCount) = "Wetted Perimeter= "
                    ListItemData(LineCount) = PopUpListConstants.popupID
                    If UnitsExist(NonCylinderDimension2Units) Then
                        LineData(LineCount) = LineData(LineCount) _
                            & ToSTR(NonCylinderDimension2) & " " _
                                & GetCustomDisplayUnit(eUnitFamily.Diameter, NonCylinderDimension2Units)
                    Else
                        LineData(LineCount) = LineData(LineCount) & NoneString
                    End If
                Case Is = eGeometryType.gtCoil
                    ListItemData(LineCount) = PopUpListConstants.popupID
                    LineData(LineCount) = "Coil Diameter= "
                    If UnitsExist(NonCylinderDimension1Units) Then
                        LineData(LineCount) = LineData(LineCount) _
                            & ToSTR(NonCylinderDimension1) & " " _
                                & GetCustomDisplayUnit(eUnitFamily.Diameter, NonCylinderDimension1Units)
                    Else
                        LineData(LineCount) = LineData(LineCount) & NoneString
                    End If
                Case Is = eGeometryType.gtDuctRound
                    LineData(LineCount) = "Duct Width= "
                    ListItemData(LineCount) = PopUpListConstants.popupNonCylinderDimension1
                    If UnitsExist(NonCylinderDimension1Units) Then
                        LineData(LineCount) = LineData(LineCount) _
                            & ToSTR(NonCylinderDimension1) & " " _
                                & GetCustomDisplayUnit(eUnitFamily.Diameter, NonCylinderDimension1Units)
                    Else
                        LineData(LineCount) = LineData(LineCount) & NoneString
                    End If
                    LineCount = LineCount + 1
                    LineData(LineCount) = "Duct Height= "
                    ListItemData(LineCount) = PopUpListConstants.popupNonCylinderDimension2
                    If UnitsExist(NonCylinderDimension2Units) Then
                        LineData(LineCount) = LineData(LineCount) _
                            & ToSTR(NonCylinderDimension2) & " " _
                                & GetCustomDisplayUnit(eUnitFamily.Diameter, NonCylinderDimension2Units)
                    Else
                        LineData(LineCount) = LineData(LineCount) & NoneString
                    End If
            End Select

        End If

        'Number of pipes in parallel
        If Not isJctConnector Then

            ' Listed when more than one parallel pipe is set, or in the full view.
            If NumParallelPipes > 1 Or TypeFlag >= PopUpConstants.popupAllData Then
                LineCount = LineCount + 1
                ListItemData(LineCount) = PopUpListConstants.popupNumParallelPipes
                LineData(LineCount) = "Number of Parallel Pipes= " _
                                & ToSTR(mvarNumParallelPipes)

            End If

            'roughness
            LineCount = LineCount + 1
            ListItemData(LineCount) = PopUpListConstants.popupRoughness
            ' The friction data set line and the roughness line that follows both carry
            ' popupRoughness. A blank RoughnessDB is shown as User Specified.
            If CommonStrings.EmptyString(RoughnessDB) Then
                LineData(LineCount) = "Friction Data Set= User Specified"
            Else
                LineData(LineCount) = "Friction Data Set= " & mvarRoughnessDB
            End If

            ' Only the diameter-based method has units. The dimensionless, Hazen-Williams and
            ' friction-factor methods print mvarRoughness without units, and the remaining listed
            ' methods print the text from GetRoughText instead of a number. A RoughnessType not
            ' listed here adds no roughness line.
            Select Case mvarRoughnessType
                Case Is = FrictionMethodEnum.froughDiameter
                    LineCount = LineCount + 1
                    LineData(LineCount) = "Roughness= "
                    ListItemData(LineCount) = PopUpListConstants.popupRoughness
                    If UnitsExist(RoughnessUnits) Then
                        LineData(LineCount) = LineData(LineCount) _
                                  & ToSTR(Roughness) & " " &
                                  GetCustomDisplayUnit(eUnitFamily.Diameter, RoughnessUnits)
                    Else
                        LineData(LineCount) = LineData(LineCount) & NoneString
                    End If
                Case Is = FrictionMethodEnum.froughDimensionless
                    LineCount = LineCount + 1
                    LineData(LineCount) = "Roughness (e/D)= " _
                            & ToSTR(mvarRoughness) & " (Relative)"
                    ListItemData(LineCount) = PopUpListConstants.popupRoughness
                Case Is = FrictionMethodEnum.froughNone
                    LineCount = LineCount + 1
                    LineData(LineCount) = "Roughness= " & GetRoughText(mvarRoughnessType)
                    ListItemData(LineCount) = PopUpListConstants.popupRoughness
                Case Is = FrictionMethodEnum.froughHazen
                    LineCount = LineCount + 1
                    LineData(LineCount) = "C Hazen Williams= " _
                            & ToSTR(mvarRoughness)
                    ListItemData(LineCount) = PopUpListConstants.popupRoughness
                Case Is = FrictionMethodEnum.froughFrictionFactor
                    LineCount = LineCount + 1
                    LineData(LineCount) = "Friction Factor= " _
                            & ToSTR(mvarRoughness)
                    ListItemData(LineCount) = PopUpListConstants.popupRoughness
                Case Is = FrictionMethodEnum.froughManning,
                        FrictionMethodEnum.froughDarcyWeisbachChurchillEtAl,
                        FrictionMethodEnum.froughDarcyWeisbachColebrookWhite,
                        FrictionMethodEnum.froughDarcyWeisbachConevConstant,
                        FrictionMethodEnum.froughDarcyWeisbachVonKarma
                    LineCount = LineCount + 1
                    LineData(LineCount) = "Roughness= " & GetRoughText(mvarRoughnessType)
                    ListItemData(LineCount) = PopUpListConstants.popupRoughness
            End Select

            If TypeFlag >= PopUpConstants.popupAllData Then
                LineCount = LineCount + 1
                ' Color.Empty stands for the workspace default colour, and a thickness of -1 for
                ' the default thickness. Any other value is reported as user defined, or printed.
                If PipeColor = System.Drawing.Color.Empty Then
                    LineData(LineCount) = "Pipe Color = Workspace default"
                Else
                    LineData(LineCount) = "Pipe Color = User defined"
                End If
                ListItemData(LineCount) = PopUpListConstants.popupPipeColor

                LineCount = LineCount + 1
                If PipeThickness = -1 Then
                    LineData(LineCount) = "Pipe Thickness = Workspace default"
                Else
                    LineData(LineCount) = "Pipe Thickness = " & ToSTR(PipeThickness)
                End If
                ListItemData(LineCount) = PopUpListConstants.popupPipeThickness
            End If

            'Total Added Equivalent Length
            If ShowEquivalentLengths Then
                ' When equivalent lengths are shown, the losses line is replaced by the total
                ' added length, and only when that total is positive. Otherwise the K line is
                ' shown when mvarLosses is zero or more, and a negative value hides it.
                If PipeTotalEquivLengthFeet > 0 Then
                    ' The stored total is in feet and is scaled by the factor for
                    ' EquivLengthUnits; for example, a factor of 2 on 50 ft gives 100. The units
                    ' string is appended as stored rather than through GetCustomDisplayUnit.
                    Dim LocalVar As Single = Convert_From_Feet(EquivLengthUnits) * PipeTotalEquivLengthFeet
                    LineCount = LineCount + 1
                    LineData(LineCount) = "Total Added Equivalent Length= " _
                                    & ToSTR(LocalVar) & " " & EquivLengthUnits
                    ListItemData(LineCount) = PopUpListConstants.popupLosses
                End If
            Else
                'Fittings, Losses
                If mvarLosses >= 0 Then
                    LineCount = LineCount + 1    'increment line counter
                    ' Dynamic losses take precedence, and the stored K value is then not printed.
                    If PipeHasDynamicLosses() Then
                        LineData(LineCount) = "Fittings/Losses K= Variable"
                    Else
                        LineData(LineCount) = "Fittings/Losses K= " _
                                & ToSTR(mvarLosses)
                    End If

                    ListItemData(LineCount) = PopUpListConstants.popupLosses
                End If
            End If

            'Design Factor
            If TypeFlag >= PopUpConstants.popupAllData Or DesignFactor(diaChangeEnum.diaInput) <> 1 Then
                ' In the condensed view each factor line appears only when it differs from its
                ' neutral value: 1 for the design factors and 0 for the scaling factor, which is
                ' printed as a percent. The full view always lists them.
                LineCount = LineCount + 1    'increment line counter
                LineData(LineCount) = "Design Factor= " _
                        & ToSTR(DesignFactor(diaChangeEnum.diaInput))
                ListItemData(LineCount) = PopUpListConstants.popupPipeDesignFactor
            End If

            'Design Factor For Losses
            If TypeFlag >= PopUpConstants.popupAllData Or DesignFactorLosses <> 1 Then
                LineCount = LineCount + 1
                LineData(LineCount) = "Design Factor For Losses= " _
                        & ToSTR(DesignFactorLosses)
                ListItemData(LineCount) = PopUpListConstants.popupPipeDesignFactorForLosses
            End If

            'Design Factor Heat Transfer
            If IsHeatTransferModeled() Then
                ' The heat-transfer design factor is listed only when heat transfer is modeled,
                ' whatever TypeFlag is.
                If TypeFlag >= PopUpConstants.popupAllData Or
                    DesignFactorHeatTransfer <> 1 Then
                    LineCount = LineCount + 1
                    LineData(LineCount) = "Design Factor Heat Transfer= " _
                        & ToSTR(DesignFactorHeatTransfer)
                    ListItemData(LineCount) = PopUpListConstants.popupPipeDesignFactorHeatTransfer
                End If
            End If


            'Scaling Factor
            If TypeFlag >= PopUpConstants.popupAllData Or ScalingFactor(diaChangeEnum.diaInput) <> 0 Then
                LineCount = LineCount + 1    'increment line counter
                LineData(LineCount) = "Scaling Factor= " _
                        & ToSTR(ScalingFactor(diaChangeEnum.diaInput)) & "%"
                ListItemData(LineCount) = PopUpListConstants.popupScalingFactor
            End If


            'heat transfer modeling method
            LineCount = LineCount + 1
            ' The model line is always added for a pipe, and a model not matched below leaves it
            ' ending after the colon. Follow-up lines for ambient temperature, flux, rate or trace
            ' data are added only when their units are set. The ambient temperature lines reuse
            ' popupHeatTransferModel, so they map to the same item as the model line.
            LineData(LineCount) = "Heat Transfer Model: "
            ListItemData(LineCount) = PopUpListConstants.popupHeatTransferModel
            Select Case HeatTransferModel
                Case Is = HT.Isothermal
                    LineData(LineCount) = LineData(LineCount) & "Isothermal"
                    If UnitsExist(AmbientTemperatureUnits) Then
                        LineCount = LineCount + 1
                        LineData(LineCount) = "Ambient Temperature= " _
                            & ToSTR(AmbientTemperature) & " " _
                            & GetCustomDisplayUnit(eUnitFamily.Temperature, AmbientTemperatureUnits)
                        ListItemData(LineCount) = PopUpListConstants.popupHeatTransferModel
                    End If
                Case Is = HT.Adiabatic
                    LineData(LineCount) = LineData(LineCount) & "Adiabatic"

                Case Is = HT.HeatFlux
                    LineData(LineCount) = LineData(LineCount) & "Constant Heat Flux"

                    ' Heat flux and fixed heat rate both print U with the same U_Units, but
                    ' through different unit families, so what U means depends on the model.
                    If UnitsExist(U_Units) Then
                        LineCount = LineCount + 1
                        LineData(LineCount) = "Heat Flux= " _
                            & ToSTR(U) & " " _
                            & GetCustomDisplayUnit(eUnitFamily.HeatFlux, U_Units)
                        ListItemData(LineCount) = PopUpListConstants.popupU
                    End If
                Case Is = HT.FixedHeatRate
                    LineData(LineCount) = LineData(LineCount) & "Constant Heat Rate"

                    If UnitsExist(U_Units) Then
                        LineCount = LineCount + 1
                        LineData(LineCount) = "Heat Rate= " _
                            & ToSTR(U) & " " _
                            & GetCustomDisplayUnit(eUnitFamily.HeatRate, U_Units)
                        ListItemData(LineCount) = PopUpListConstants.popupU
                    End If
                Case Is = HT.Convection
                    LineData(LineCount) = LineData(LineCount) & "Convective Heat Transfer"

                    If UnitsExist(AmbientTemperatureUnits) Then
                        LineCount = LineCount + 1
                        LineData(LineCount) = "Ambient Temperature= " _
                            & ToSTR(AmbientTemperature) & " " _
                            & GetCustomDisplayUnit(eUnitFamily.Temperature, AmbientTemperatureUnits)
                        ListItemData(LineCount) = PopUpListConstants.popupHeatTransferModel
                    End If
                Case Is = HT.Convection_HeatFlux
                    LineData(LineCount) = LineData(LineCount) & "Convective Heat Transfer and Heat Flux"

                    If UnitsExist(AmbientTemperatureUnits) Then
                        LineCount = LineCount + 1
                        ' From this case on, values are concatenated directly instead of through
                        ' ToSTR, so they appear in the default string form for their type.
                        LineData(LineCount) = "Ambient Temperature= " &
                            AmbientTemperature & " " &
                            GetCustomDisplayUnit(eUnitFamily.Temperature, AmbientTemperatureUnits)
                        ListItemData(LineCount) = PopUpListConstants.popupHeatTransferModel
                    End If

                    If UnitsExist(HeatFluxWithConvectionUnits) Then
                        LineCount = LineCount + 1
                        LineData(LineCount) = "Heat Flux= " &
                            HeatFluxWithConvection & " " &
                            GetCustomDisplayUnit(eUnitFamily.HeatFlux, HeatFluxWithConvectionUnits)
                        ListItemData(LineCount) = PopUpListConstants.popupQ
                    End If

                Case Is = HT.Convection_HeatTrace
                    LineData(LineCount) = LineData(LineCount) & "Convective Heat Transfer and Heat Trace"

                    If UnitsExist(AmbientTemperatureUnits) Then
                        LineCount = LineCount + 1
                        LineData(LineCount) = "Ambient Temperature= " &
                            AmbientTemperature & " " &
                            GetCustomDisplayUnit(eUnitFamily.Temperature, AmbientTemperatureUnits)
                        ListItemData(LineCount) = PopUpListConstants.popupHeatTransferModel
                    End If

                    ' Any TraceType other than Flux is treated as power-and-turns, listing trace
                    ' power and turns per length.
                    If TraceType = TraceTypeEnum.Flux Then  'flux based trace

                        'Add the trace type to the list
                        LineCount = LineCount + 1
                        LineData(LineCount) = "Trace Type: Flux"
                        ListItemData(LineCount) = PopUpListConstants.popupTraceTypes

                        If UnitsExist(HeatFluxWithConvectionUnits) Then
                            LineCount = LineCount + 1
                            LineData(LineCount) = "Heat Trace Flux= " &
                                 HeatFluxWithConvection & " " &
                                 GetCustomDisplayUnit(eUnitFamily.HeatFlux, HeatFluxWithConvectionUnits)
                            ListItemData(LineCount) = PopUpListConstants.popupHeatTraceFlux
                        End If

                    Else

                        'Add the trace type to the list
                        LineCount = LineCount + 1
                        LineData(LineCount) = "Trace Type: Power and Number Turns"
                        ListItemData(LineCount) = PopUpListConstants.popupTraceTypes

                        'Power Per Len
                        If UnitsExist(PowerPerLenUnits) Then
                            LineCount = LineCount + 1
                            LineData(LineCount) = "Trace Power= " &
                                PowerPerLen & " " &
                                GetCustomDisplayUnit(eUnitFamily.PowerPerLen, PowerPerLenUnits)
                            ListItemData(LineCount) = PopUpListConstants.popupHeatTracePowerConvectionType
                        End If

                        'Number or turns per len
                        If UnitsExist(NumTurnsPerLenUnits) Then
                            LineCount = LineCount + 1
                            LineData(LineCount) = "Number Turns= " &
                                 NumTurnsPerLen & " turns per " &
                                 GetCustomDisplayUnit(eUnitFamily.Length, NumTurnsPerLenUnits)
                            ListItemData(LineCount) = PopUpListConstants.popupNTurnsFlux
                        End If

                    End If

            End Select

            'heat transfer resistance data
            If TypeFlag >= PopUpConstants.popupAllData And IsHeatTransferModeled() Then
                ' A heading with no value, listed only in the full view and only when heat
                ' transfer is modeled.
                LineCount = LineCount + 1
                LineData(LineCount) = "Heat Transfer Resistance Data"
                ListItemData(LineCount) = PopUpListConstants.popupHeatTransferResistance
            End If

            'initial flow
            If TypeFlag >= PopUpConstants.popupAllData Then
                LineCount = LineCount + 1    'increment line counter
                LineData(LineCount) = "Initial Flow= "
                ListItemData(LineCount) = PopUpListConstants.popupInitialFlow
                ' GetInitialFlowUnitFamily chooses the unit family, so InitialFlowUnits is
                ' displayed through whichever family it returns.
                If UnitsExist(InitialFlowUnits) Then
                    LineData(LineCount) = LineData(LineCount) _
                            & ToSTR(InitialFlow) & " " &
                            GetCustomDisplayUnit(GetInitialFlowUnitFamily(), InitialFlowUnits)
                Else
                    LineData(LineCount) = LineData(LineCount) & NoneString
                End If
            End If


            ' When automated sizing is used anywhere, the sizing level, requirement count and
            ' zero-cost flag are listed. Otherwise, if full cost information is enabled, a single
            ' cost report line is listed instead.
            If IsAutomatedSizingUsedAny() Then

                'Sizing Level
                Select Case mvarOptimizeFlag
                    Case Is = PipeOptimization.ptpOptimizeOnlyCost
                        LineCount = LineCount + 1    'increment line counter
                        ListItemData(LineCount) = PopUpListConstants.popupCostData
                        LineData(LineCount) = "Sizing Level= Sized"

                        LineCount = LineCount + 1    'increment line counter
                        ListItemData(LineCount) = PopUpListConstants.popupCandidateSet
                        LineData(LineCount) = "Candidate Set= " & PipeSizeRangeName

                        LineCount = LineCount + 1    'increment line counter
                        ListItemData(LineCount) = PopUpListConstants.popupCommonSizeGroup
                        Dim PipeIndex As Integer = PipeIndexFromTag(Number)
                        Dim GroupName As String = GetPipeCommonSizeGroupName(PipeIndex)
                        ' The common size group is looked up by the pipe's index from its Number
                        ' tag, and the name "None" is shown as Not in Group.
                        If GroupName = "None" Then
                            LineData(LineCount) = "Common Size Group= Not in Group"
                        Else
                            LineData(LineCount) = "Common Size Group= " & GroupName
                        End If

                    Case Is = PipeOptimization.ptpOptimizeNDesigns
                        LineCount = LineCount + 1    'increment line counter
                        ListItemData(LineCount) = PopUpListConstants.popupCostData
                        LineData(LineCount) = "Sizing Level= Dependent Design Case"

                        LineCount = LineCount + 1    'increment line counter
                        ListItemData(LineCount) = PopUpListConstants.popupCandidateSet
                        LineData(LineCount) = "Candidate Set= " & PipeSizeRangeName

                        LineCount = LineCount + 1    'increment line counter
                        ListItemData(LineCount) = PopUpListConstants.popupCommonSizeGroup
                        Dim PipeIndex As Integer = PipeIndexFromTag(Number)
                        Dim GroupName As String = GetPipeCommonSizeGroupName(PipeIndex)
                        If GroupName = "None" Then
                            LineData(LineCount) = "Common Size Group= Not in Group"
                        Else
                            LineData(LineCount) = "Common Size Group= " & GroupName
                        End If

                    ' ptpOptimizeCostNotInSizing is shown as "Cost Used in Sizing", and
                    ' ptpOptimizeOther as "Cost Report Only".
                    Case Is = PipeOptimization.ptpOptimizeOther, PipeOptimization.ptpOptimizeCostNotInSizing
                        LineCount = LineCount + 1    'increment line counter
                        ListItemData(LineCount) = PopUpListConstants.popupCostData
                        If mvarOptimizeFlag = PipeOptimization.ptpOptimizeCostNotInSizing Then
                            LineData(LineCount) = "Sizing Level= Cost Used in Sizing"
                        Else
                            LineData(LineCount) = "Sizing Level= Cost Report Only"
                        End If

                    ' Any other flag, including ptpOptNone, is shown as Not Sized.
                    Case Else
                        LineCount = LineCount + 1
                        ListItemData(LineCount) = PopUpListConstants.popupCostData
                        LineData(LineCount) = "Sizing Level= Not Sized"

                End Select

                LineCount = LineCount + 1    'increment line counter
                ListItemData(LineCount) = PopUpListConstants.popupNumConstraints
                LineData(LineCount) = "# Design Requirements= " _
                        & ToSTR(mvarNumConstraints)
                ' With exactly one requirement, its name from slot 1 of mvarConstraintName is
                ' appended, as in "# Design Requirements= 1 (name)". With none or several, only
                ' the count is shown.
                If NumConstraints = 1 Then
                    LineData(LineCount) = LineData(LineCount) &
                        " (" & mvarConstraintName(1) & ")"
                End If

                LineCount = LineCount + 1    'increment line counter
                ListItemData(LineCount) = PopUpListConstants.popupFreeFirstSize
                ' Any nonzero ZeroCostIfOptIsInitial is shown as Yes.
                If ZeroCostIfOptIsInitial <> 0 Then
                    LineData(LineCount) = "Zero Cost If Intitial= Yes"
                Else
                    LineData(LineCount) = "Zero Cost If Intitial= No"
                End If
            Else
                If ShowFullCostInfo() Then
                    Select Case mvarOptimizeFlag
                        Case PipeOptimization.ptpOptimizeOther
                            LineCount = LineCount + 1    'increment line counter
                            ListItemData(LineCount) = PopUpListConstants.popupCostData
                            LineData(LineCount) = "Cost Report= Included"
                        Case Else
                            LineCount = LineCount + 1    'increment line counter
                            ListItemData(LineCount) = PopUpListConstants.popupCostData
                            LineData(LineCount) = "Cost Report= Not Included"
                    End Select

                End If
            End If

            ' The >= test depends on the declared order of PipeOptimization: flags at or after
            ' ptpOptimizeOther get the cost library, multiplier and service duration lines.
            If ShowFullCostInfo() And
                      mvarOptimizeFlag >= PipeOptimization.ptpOptimizeOther Then
                LineCount = LineCount + 1    'increment line counter
                ListItemData(LineCount) = PopUpListConstants.popupCostDatabases
                ' "All Connected" takes precedence over the count of selected libraries, and a
                ' count of zero is shown as None.
                If IsAllCostDBsSelected() Then
                    LineData(LineCount) = "Cost Library= All Connected"
                Else
                    If mvarNumCostDBsUsed > 0 Then
                        LineData(LineCount) = "Cost Library= " & ToSTR(mvarNumCostDBsUsed) & " Selected"
                    Else
                        LineData(LineCount) = "Cost Library= None"
                    End If
                End If

                Dim AdjustValue As Single
                Dim AdjustString As String
                ' Multipliers are stored either as percents or as plain factors, and AdjustValue
                ' is the neutral value for that form. Example: with "Percent", a multiplier of 100
                ' is hidden in the condensed view, while 120 is listed followed by "%". With plain
                ' factors, 1 is the neutral value.
                If mvarCostMultUnits = "Percent" Then
                    AdjustValue = 100
                    AdjustString = "%"
                Else
                    AdjustValue = 1
                    AdjustString = ""
                End If

                'build list of cost adjustment factors
                For index As Integer = 1 To mvarNumCostMults
                    ' Indices run from 1 to mvarNumCostMults, so a count of zero lists nothing.
                    If mvarCostMultValue(index) <> AdjustValue Or TypeFlag >= PopUpConstants.popupAllData Then
                        LineCount = LineCount + 1
                        ' The operation-cost multiplier gets a fixed "Fittings/Losses" label. The
                        ' other types take their label from GetObjectiveCostTypeName and an item
                        ' code chosen by type.
                        If mvarCostMultType(index) = optobjCostTypeEnum.optobjCostTypeOperation Then
                            LineData(LineCount) = "Fittings/Losses Cost Multiplier= " _
                                    & ToSTR(mvarCostMultValue(index)) & AdjustString
                            ListItemData(LineCount) = PopUpListConstants.popupCostMultipliersLosses
                        Else
                            LineData(LineCount) = GetObjectiveCostTypeName(
                                mvarCostMultType(index), False) & " Cost Multiplier= " _
                                    & ToSTR(mvarCostMultValue(index)) & AdjustString
                            Select Case mvarCostMultType(index)
                                Case optobjCostTypeEnum.optobjCostTypeMaterial
                                    ListItemData(LineCount) = PopUpListConstants.popupCostMultipliersMaterial
                                Case optobjCostTypeEnum.optobjCostTypeInstallation
                                    ListItemData(LineCount) = PopUpListConstants.popupCostMultipliersInstallation
                                Case optobjCostTypeEnum.optobjCostTypeMaintenance
                                    ListItemData(LineCount) = PopUpListConstants.popupCostMultipliersMaintenance
                            End Select
                        End If

                    End If
                Next

                'Service Starts
                If ServiceStart <> -9999 Then
                    ' -9999 marks an unset service start or end. Unset values are listed as None
                    ' only in the full view, and both set times are shown in ServiceUnits.
                    LineCount = LineCount + 1    'increment line counter
                    ListItemData(LineCount) = PopUpListConstants.popupServiceDurationStart
                    LineData(LineCount) = "Service Duration Start= " _
                            & ToSTR(ServiceStart) & " " _
                            & GetCustomDisplayUnit(eUnitFamily.Time, ServiceUnits)
                Else
                    If TypeFlag >= PopUpConstants.popupAllData Then
                        LineCount = LineCount + 1    'increment line counter
                        ListItemData(LineCount) = PopUpListConstants.popupServiceDurationStart
                        LineData(LineCount) = "Service Duration Start= None"
                    End If
                End If

                If ServiceEnd <> -9999 Then
                    LineCount = LineCount + 1    'increment line counter
                    ListItemData(LineCount) = PopUpListConstants.popupServiceDurationEnd
                    LineData(LineCount) = "Service Duration End= " _
                            & ToSTR(ServiceEnd) & " " _
                            & GetCustomDisplayUnit(eUnitFamily.Time, ServiceUnits)
                Else
                    If TypeFlag >= PopUpConstants.popupAllData Then
                        LineCount = LineCount + 1    'increment line counter
                        ListItemData(LineCount) = PopUpListConstants.popupServiceDurationEnd
                        LineData(LineCount) = "Service Duration End= None"
                    End If
                End If
            End If

            'Design Alerts
            If TypeFlag >= PopUpConstants.popupAllData Then
                LineCount = LineCount + 1
                ' Zero alerts read "(none)"; otherwise the count is printed.
                If NumDesignAlerts = 0 Then
                    LineData(LineCount) = "Design Alerts (none)"
                Else
                    LineData(LineCount) = "Design Alerts (" & ToSTR(NumDesignAlerts) & " defined)"
                End If
                ListItemData(LineCount) = PopUpListConstants.popupDesignAlerts
            End If

            'Notes
            If TypeFlag >= PopUpConstants.popupAllData Then
                ' The Notes entry is a heading only, listed in the full view when notes exist.
                If Not CommonStrings.EmptyString(Notes) Then
                    LineCount = LineCount + 1
                    LineData(LineCount) = "Notes"
                    ListItemData(LineCount) = PopUpListConstants.popupNotes
                End If
            End If


            'Static Pressure Boundary Condition Data
            If TypeFlag >= PopUpConstants.popupAllData And PipeStaticPressureBoundaryAvailable Then
                ' Listed only in the full view, and only when PipeStaticPressureBoundaryAvailable
                ' is true.
                LineCount = LineCount + 1    'increment line counter
                ListItemData(LineCount) = PopUpListConstants.popupStaticBoundComponent
                LineData(LineCount) = "Static Pressure Boundary Data"
            End If


            'Is Fixed Pipe Closed
            If Not EXE_Mode Then
                ' Outside EXE_Mode, a nonempty PipeClosedBy string is listed as its own line,
                ' exactly as stored.
                If Not String.IsNullOrEmpty(PipeClosedBy) Then
                    LineCount = LineCount + 1
                    LineData(LineCount) = PipeClosedBy
                    ListItemData(LineCount) = PopUpListConstants.popupClosed
                End If
            End If
        End If

        ' Callers use this count to know how many entries of the returned array and of
        ' ListItemData are filled. Entries beyond it keep their defaults from the ReDim at the
        ' start.
        NumPopUpLines = LineCount

        Return LineData

        Exit Function

ErrHandler:
        ' ErrorToString with no argument gives the message of the current error.
        MsgBox(ErrorToString)

    End Function

    ''' <summary>
    ''' Removes the name at ConstraintIndex by shifting every later name down one slot, then shrinks
    ''' the array to the new count. Error handling is turned on only in EXE_Mode; otherwise an error
    ''' goes to the caller.
    ''' </summary>
    Friend Function RemoveConstraint(ByRef ConstraintName As String,
                                    ByRef ConstraintIndex As Integer) As Boolean
        Dim Index As Integer

        If EXE_Mode Then
            On Error GoTo ErrHandler
        End If
        ' Example: with three names and index 2, slot 2 takes slot 3's name, the loop leaves Index
        ' at 3, slot 3 is cleared, and the array shrinks to indices 0 to 2. When the last name is
        ' removed the loop is skipped and Index keeps its default of 0, so slot 0 is cleared and
        ' the shrink drops the last name.
        If ConstraintIndex < mvarNumConstraints Then
            For Index = ConstraintIndex To mvarNumConstraints - 1
                mvarConstraintName(Index) = mvarConstraintName(Index + 1)
            Next Index
        End If
        mvarConstraintName(Index) = ""
        mvarNumConstraints = mvarNumConstraints - 1
        ReDim Preserve mvarConstraintName(mvarNumConstraints)
        Exit Function

ErrHandler:
        MsgBox(ErrorToString())

    End Function

    ''' <summary>
    ''' A linear search of slots 1 to mvarNumConstraints in which the first equal name wins.
    ''' ConstraintIndex is set only on a match and is otherwise left as passed. With zero
    ''' constraints it returns False.
    ''' </summary>
    Friend Function FindConstraint(ByRef ConstraintName As String,
                                  Optional ByRef ConstraintIndex As Integer = 0) As Boolean

        Dim Index As Integer

        If EXE_Mode Then
            On Error GoTo ErrHandler
        End If

        FindConstraint = False

        For Index = 1 To mvarNumConstraints
            If mvarConstraintName(Index) = ConstraintName Then
                FindConstraint = True
                ConstraintIndex = Index
                Exit For
            End If

        Next Index

        Exit Function

ErrHandler:
        MsgBox(ErrorToString())

    End Function

    ''' <summary>
    ''' Appends one entry, growing mvarErrorArray so its upper bound equals the new count, with slot
    ''' 0 unused. Each call reallocates with Preserve, carrying over all earlier entries.
    ''' </summary>
    Private Function AddStringToErrorArray(ByRef NewErrorString As Object) As String

        mvarNumErrorArray = mvarNumErrorArray + 1
        ReDim Preserve mvarErrorArray(mvarNumErrorArray)
        mvarErrorArray(mvarNumErrorArray) = NewErrorString
    End Function

    ''' <summary>
    ''' Copies the geometry, material, size, wall and elastic properties of OtherPipe into this
    ''' pipe, then recomputes dependent values. LoadFlag is saved, held True while the properties
    ''' are assigned, and restored at the end, so the caller sees it unchanged.
    ''' </summary>
    Friend Sub CopyMeFromMST(ByRef OtherPipe As Pipe_Cls,
                    Optional ByRef UpdateArea As Boolean = False)

        Const DiaChange As diaChangeEnum = diaChangeEnum.diaInput
        Dim saveloadflag As Boolean

        saveloadflag = LoadFlag
        LoadFlag = True
        With OtherPipe
            ID = .ID
            IDUnits = .IDUnits
            NonCylinderDimension1 = .NonCylinderDimension1
            NonCylinderDimension1Units = .NonCylinderDimension1Units
            NonCylinderDimension2 = .NonCylinderDimension2
            NonCylinderDimension2Units = .NonCylinderDimension2Units
            Material = .Material
            Geometry = .Geometry
            Size = .Size
            MaterialType = .MaterialType
            PipeSizeRangeName = .PipeSizeRangeName

            WallThickness = .WallThickness
            WallThicknessUnits = .WallThicknessUnits
            ModulusElasticity = .ModulusElasticity
            ModulusElasticityUnits = .ModulusElasticityUnits
            PoissonRatio = .PoissonRatio
        End With

        ' With UpdateArea, LoadFlag is cleared before CalcPipeArea and stays cleared through the
        ' two updates that follow. Without UpdateArea, those updates run with LoadFlag still True.
        If UpdateArea Then
            LoadFlag = False
            'update other parameters and properties
            CalcPipeArea(DiaChange, False)
        End If
        ' Runs after the copy, so any use these updates make of the dimensions and wall data sees
        ' the copied values. Both this call and CalcPipeArea use diaInput.
        UpdateHTWallThickness(DiaChange)
        UpdateConvCoefficients(0)
        LoadFlag = saveloadflag
    End Sub

#End Region
End Class
