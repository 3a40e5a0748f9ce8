Option Compare Text

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors

Partial Friend Class Pipe_Form
    Inherits System.Windows.Forms.Form


#Region "Data Entry Form Fields"

    Public WithEvents CMB_RestraintType As RENVEVIAComboBox
    Public WithEvents OPT_Wavespeed_User As System.Windows.Forms.RadioButton
    Public WithEvents CHK_Scaling As System.Windows.Forms.CheckBox
    Public WithEvents TXT_ScalingFactor As System.Windows.Forms.TextBox
    Public WithEvents TXT_Friction As System.Windows.Forms.TextBox
    Public WithEvents TXT_Length As System.Windows.Forms.TextBox
    Public WithEvents TXT_TotalK As System.Windows.Forms.TextBox
    Public WithEvents CMB_InsulationType As RENVEVIAComboBox
    Public WithEvents CMB_InsulationThicknessUnits As UnitComboBox
    Public WithEvents TXT_InsulationThickness As System.Windows.Forms.TextBox
    Public WithEvents CMB_NumInsulations As RENVEVIAComboBox
    Public WithEvents GRD_HeatTransfer As RENVEVIAGrid
    Public WithEvents TXT_RockSoilModRigidity As System.Windows.Forms.TextBox
    Public WithEvents TXT_TracingPower As System.Windows.Forms.TextBox
    Public WithEvents TXT_TracingFluxTurns As System.Windows.Forms.TextBox
    Public WithEvents CHK_IsJctConnector As System.Windows.Forms.CheckBox
    Public WithEvents TXT_WavespeedIncrease As System.Windows.Forms.TextBox


#Region "Data Check on Closing the Form"
    ''' <summary>
    ''' Validates every pipe entry before the dialog closes and returns -1 when closing may go ahead
    ''' or 0 to keep it open. Two flags gather the outcome: ErrorFlag is handed to the range checks,
    ''' and CloseFormFlag is cleared by the cross-field checks. Both are merged at the end.
    ''' </summary>
    Private Function DataOnCloseOK() As Int32
        Dim InternalInsErrorFlag As Boolean
        Dim Problem As String
        Dim ErrorFlag As Boolean
        Dim InternalIns As Boolean
        Dim ElevErrorIndex As Int32
        Dim TempControl As System.Windows.Forms.Control
        'On any error go on with the next statement
        If EXE_Mode Then On Error Resume Next
        DataOnCloseOK = -1

        'First the form will pass the close flag
        CloseFormFlag = True
        ErrorFlag = False

        'check in case the pipe number has changed
        Call ChkPipeNum()

        'Check to see if length is in a valid range if not connector
        If CloseFormFlag And CHK_IsJctConnector.CheckState = CheckState.Unchecked Then
            ' Each field is handed to the check through a Control variable and assigned back
            ' afterwards. Keep this pairing for every field checked this way. Connector pipes skip
            ' the length check, while all other pipes need a length strictly above zero.
            TempControl = TXT_Length
            CheckParameterMagnitude(TempControl, "Pipe Length", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag)
            TXT_Length = TempControl
        End If

        'Check the diameter related values if they are in a valid range
        If CloseFormFlag Then
            ' This calls the Leave handlers directly, so closing runs the same diameter and
            ' friction checks as leaving those boxes.
            TXT_InnerDiameter_Leave(TXT_InnerDiameter, New System.EventArgs())
        End If

        If CloseFormFlag Then Call TXT_Friction_Leave(TXT_Friction, New System.EventArgs())

#Region "Other Fields"

        'Check the design factors
        TempControl = TXT_DesignFactorPipe
        ' All three design factors share one label in the message and must be strictly greater
        ' than zero.
        CheckParameterMagnitude(TempControl, "Design Factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag)
        TXT_DesignFactorPipe = TempControl

        TempControl = TXT_DesignFactorPipeLosses
        CheckParameterMagnitude(TempControl, "Design Factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag)
        TXT_DesignFactorPipeLosses = TempControl

        TempControl = TXT_DesignFactorHeatTransfer
        CheckParameterMagnitude(TempControl, "Design Factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag)
        TXT_DesignFactorHeatTransfer = TempControl

        TempControl = TXT_HTAreaRatio
        ' The inclusive lower bound lets a ratio of 0 pass.
        CheckParameterMagnitude(TempControl, "Heat Transfer Area Ratio", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag)
        TXT_HTAreaRatio = TempControl

        ' Wall thickness, modulus and Poisson ratio are only checked when the user wavespeed
        ' option is chosen. Otherwise the restraint type decides which field is checked, and a
        ' negative selection checks nothing.
        If OPT_Wavespeed_User.Checked Then
            TempControl = TXT_WallThickness
            CheckParameterMagnitude(TempControl, "Wall Thickness", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag)
            TXT_WallThickness = TempControl

            TempControl = TXT_ModulusElasticity
            CheckParameterMagnitude(TempControl, "Modulus of Elasticity", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag)
            TXT_ModulusElasticity = TempControl

            TempControl = TXT_PoissonRatio
            CheckParameterMagnitude(TempControl, "Poisson Ratio", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag)
            TXT_PoissonRatio = TempControl
        Else 'used another pipe material option
            If CMB_RestraintType.RENVEVIAListSelectedValue >= 0 Then

                Select Case CMB_RestraintType.RENVEVIAListSelectedValue()
                    ' Restraint types 7, 8 and 9 need the modulus of rigidity, and type 10 needs
                    ' the wavespeed percent increase.
                    Case 7, 8, 9

                        TempControl = TXT_RockSoilModRigidity
                        CheckParameterMagnitude(TempControl, "Modulus of Rigidity", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag)
                        TXT_RockSoilModRigidity = TempControl

                    Case 10

                        TempControl = TXT_WavespeedIncrease
                        CheckParameterMagnitude(TempControl, "Wavespeed Percent Increase", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag)
                        TXT_WavespeedIncrease = TempControl

                End Select

            End If

        End If

        'Check the percent full 

        If CHK_PartiallyFull.CheckState = CheckState.Checked Then

            TempControl = TXT_PartiallyFull
            ' Both ends are inclusive, so 0 and 100 percent are accepted.
            CheckParameterMagnitude(TempControl, "Percent Full Initially", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 100, magnitudeValueTypeEnum.magnitudeEqualOrLessThan, ErrorFlag)
            TXT_PartiallyFull = TempControl

        End If

        'Check to make sure that a pipe with partial full pipe and intermediate elevations are not being put into the model.
        If CHK_PartiallyFull.CheckState = CheckState.Checked And CHK_UsePipeElev.CheckState = CheckState.Checked Then
            Problem = "Partially filled pipe methods only work accurately with straight pipes. Intermediate elevations cannot be accurately modeled at the same time."
            Call ShowMessage(Problem, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            CloseFormFlag = False

        End If

        'check the Scaling Factor box
        If CHK_Scaling.CheckState = CheckState.Checked Then

            TempControl = TXT_ScalingFactor
            ' The lower end is inclusive and the upper end exclusive, so 0 passes and 100 fails.
            CheckParameterMagnitude(TempControl, "Scaling Factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 100, magnitudeValueTypeEnum.magnitudeLessThan, ErrorFlag)
            TXT_ScalingFactor = TempControl

        End If

        'check the Parallel pipes box
        TempControl = TXT_ParallelPipes
        CheckParameterMagnitude(TempControl, "Number of Parallel Pipes", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag)
        TXT_ParallelPipes = TempControl

#End Region

        'check the intermediate pipe elev data to make sure it forms a nonzero length pipe
        ElevErrorIndex = IntermediateElevDataOK()
        ' IntermediateElevDataOK returns -1 when every length is fine or intermediate elevations
        ' are off. Otherwise it returns the grid row of the first negative length, and that row is
        ' shown as the elevation number.
        If ElevErrorIndex > 0 Then
            Problem = "Negative lengths on intermediate elevations not allowed. The length of pipe for elevation #" & ToSTR(ElevErrorIndex) & " is negative. Please adjust the total pipe length or the other intermediate pipe lengths."
            Call ShowMessage(Problem, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            CloseFormFlag = False
        End If

        'Make sure that the geometry is an acceptable value and the user is not using data that is impossible
        '^^WAVESPEED VALUES HAVE BEEN CHECKED AT THIS POINT. NO CHANGE TO THESE VALUES CAN BE MADE IN THIS SECTION.
        If CloseFormFlag Then
            ' Total losses are checked before the geometry. The geometry branch below only
            ' re-checks dimensions and does not change wavespeed inputs.
            Call TXT_TotalLosses_Leave(TXT_TotalK, New System.EventArgs())

            Select Case getGeometryIndex()
                Case 0 'Cylindrical:   
                    'Diameter
                    TempControl = TXT_InnerDiameter
                    CheckParameterMagnitude(TempControl, "Pipe Diameter", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag)
                    TXT_InnerDiameter = TempControl

                Case 1 'Coaxial
                    'Outer Pipe: ID
                    TempControl = TXT_NonCylinder1
                    CheckParameterMagnitude(TempControl, "Outer Pipe ID", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag)
                    TXT_NonCylinder1 = TempControl

                    'Inner Pipe: OD
                    TempControl = TXT_NonCylinder2
                    CheckParameterMagnitude(TempControl, "Inner Pipe OD", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag)
                    TXT_NonCylinder2 = TempControl

                    'check that outer pipe ID is not less than inner pipe OD
                    If Convert_To_Feet(CMB_NonCylinder1Units.Text) * CSingle(TXT_NonCylinder1.Text) <= Convert_To_Feet(CMB_NonCylinder2Units.Text) * CSingle(TXT_NonCylinder2.Text) Then
                        Problem = "Outer Pipe inner diameter must be greater than the Inner Pipe outer diameter."
                        Call ShowMessage(Problem, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                        CloseFormFlag = False 'close error message
                    End If 'outer pipe ID less than inner pipe OD


                Case 2 'No Circ
                    'flow area	
                    TempControl = TXT_NonCylinder1
                    CheckParameterMagnitude(TempControl, "Flow Area", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag)
                    TXT_NonCylinder1 = TempControl

                    'wetted perimeter
                    TempControl = TXT_NonCylinder2
                    CheckParameterMagnitude(TempControl, "Wetted Perimeter", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag)
                    TXT_NonCylinder2 = TempControl

                Case 3 'Coiled
                    'coil diameter	
                    TempControl = TXT_NonCylinder1
                    CheckParameterMagnitude(TempControl, "Coil Diameter", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag)
                    TXT_NonCylinder1 = TempControl

                    'tube diameter must be smaller than coil diameter
                    If Convert_To_Feet(CMB_InnerDiameterUnits.Text) * CSingle(TXT_InnerDiameter.Text) >= Convert_To_Feet(CMB_NonCylinder1Units.Text) * CSingle(TXT_NonCylinder1.Text) Then
                        Problem = "A tube diameter greater than a coil diameter is not physically meaningful. Please select a tube diameter that is smaller than the coil diameter."
                        Call ShowMessage(Problem, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                        CloseFormFlag = False 'close error message
                    End If
                Case 4 'Rectangular

                    'Flow Width 
                    TempControl = TXT_NonCylinder1
                    CheckParameterMagnitude(TempControl, "Duct Width", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag)
                    TXT_NonCylinder1 = TempControl

                    'Flow Height
                    TempControl = TXT_NonCylinder2
                    CheckParameterMagnitude(TempControl, "Duct Height", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag)
                    TXT_NonCylinder2 = TempControl

            End Select

            'geometry checks done...
            'Internal insulation thickness should not be greater than 1/2 the inside diameter.
            'check both the heat transfer and pipe tabs for internal insulation.
            InternalIns = False
            ' Heat transfer models 2, 5, 6 and 7 with more than 3 insulations count as internal
            ' insulation. Otherwise insulation type 2 marks internal insulation. The same model
            ' list selects the grid path in CheckHydraulicDiameterForInternalInsulation, so keep
            ' the two lists in step.
            If (CMB_HeatTransferModel.RENVEVIAListSelectedValue() = 2 Or
                CMB_HeatTransferModel.RENVEVIAListSelectedValue() = 5 Or
                CMB_HeatTransferModel.RENVEVIAListSelectedValue() = 6 Or
                CMB_HeatTransferModel.RENVEVIAListSelectedValue() = 7) And
                        CMB_NumInsulations.RENVEVIAListSelectedValue() > 3 Then
                InternalIns = True
            Else
                If Not CMB_InsulationType.SelectedItem Is Nothing Then
                    If CMB_InsulationType.RENVEVIAListSelectedValue = 2 Then 'Internal Insulation
                        InternalIns = True
                    Else 'insulation type is set to external
                    End If
                Else 'no name defined for the insulation type

                End If
            End If

            ' The internal insulation check runs only for pipe indexes above zero.
            ' InternalInsErrorFlag starts False and is only set by that call.
            If CurrentPipeIndex > 0 Then
                If InternalIns = True Then 'check geometry

                    'check geometry against the insulation value
                    Call CheckHydraulicDiameterForInternalInsulation(InternalInsErrorFlag)

                End If 'checking internal insulation and geometry 

                If InternalInsErrorFlag = True Then
                    Problem = "The internal insulation thickness entered is greater than the inside pipe dimensions. Please change the internal insulation thickness."
                    Call ShowMessage(Problem, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    CloseFormFlag = False
                End If
            End If
            'Scaling and Internal insulation can not be checked at the same time

            If (CHK_Scaling.CheckState = CheckState.Checked) And InternalIns = True Then
                Problem = "Cannot model internal insulation and pipe scaling at the same time."
                Call ShowMessage(Problem, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                CloseFormFlag = False
            End If
        End If

        'Check Heat flux or T ambient here
        If CMB_HeatTransferModel.RENVEVIAListSelectedValue() = 3 Or
           CMB_HeatTransferModel.RENVEVIAListSelectedValue() = 4 Or
           Not CloseFormFlag Or ErrorFlag Then 'checks are handled elsewhere 
        Else
            If CMB_HeatTransferModel.RENVEVIAListSelectedValue() = 1 Then
                CheckSpecWinTemperature(TXT_HeatFlux, CMB_HeatFluxUnits, ErrorFlag)
            Else
                CheckSpecWinTemperature(TXT_TAmb, CMB_TAmbUnits, ErrorFlag)
            End If
        End If

        ' The turns and power fields are only read for model 6 when the power/turns option is
        ' chosen. Zero turns is allowed, but power must be strictly positive.
        If CMB_HeatTransferModel.RENVEVIAListSelectedValue() = 6 Then
            If OPT_TracingPowerTurns.Checked = True Then
                TempControl = TXT_TracingFluxTurns
                CheckParameterMagnitude(TempControl, "Turns", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag)
                TXT_TracingFluxTurns = TempControl

                TempControl = TXT_TracingPower
                CheckParameterMagnitude(TempControl, "Power", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag)
                TXT_TracingPower = TempControl
            End If
        End If


        'check the intermediate elevation grid
        CheckGRD_PipeElev(ErrorFlag)


        'set the ending data 
        If Not CloseFormFlag Then
            ErrorFlag = True
        End If

        'If there are errors then the form will not close
        If ErrorFlag = True Then DataOnCloseOK = 0

    End Function

    ''' <summary>
    ''' Returns -1 when intermediate elevations are unused or no length is negative. Otherwise it
    ''' returns the first grid row holding a negative length. A length of zero passes.
    ''' </summary>
    Private Function IntermediateElevDataOK() As Int32
        Dim I As Int32
        Dim NumRows As Int32
        Dim Temp As String
        Dim CheckVal As Single
        IntermediateElevDataOK = -1
        If CHK_UsePipeElev.CheckState = CheckState.Checked Then
            ' Row 0 is the header, so rows 1 to count+1 are checked. For example, 2 intermediate
            ' elevations check rows 1 to 3.
            NumRows = CInteger(CMB_NumIntermediateElevations.Text) + 1
            'start with the second row (first intermediate elevation)
            For I = 1 To NumRows
                'check the current cell if it is a negative number
                Temp = GRD_PipeElev.TextMatrix(I, 1)
                CheckVal = CSingle(Temp)
                'if value is negative then we need to error out
                If CheckVal < 0 Then
                    IntermediateElevDataOK = I
                    Exit For
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Sets ErrorFlag when internal insulation on both sides leaves no flow passage. The flag is
    ''' reset first, so a value from an earlier call never carries over.
    ''' </summary>
    Private Sub CheckHydraulicDiameterForInternalInsulation(ByRef ErrorFlag As Boolean)
        'This subroutine is used to make sure that the internal insulation is not greater than one half of the inside diameter of the pipe. 

        ErrorFlag = False

        'On any errors go on checking.
        If EXE_Mode Then On Error Resume Next

        Dim IntInsThickness As Single = 0
        Dim DiameterNonCylinder1 As Single
        Dim DiameterNonCylinder2 As Single
        Dim DiameterHydraulic As Single

        Dim CurrentRow As Int32 'holds the current row for the heat transfer data 

        'In order to see if the internal insulation can exist within the inside pipe walls we must first see if we have internal insulation
        'and if so what the total thickness is. In the dynamic case this is more complicated than the external case where we only have 
        'one value to work with. Therefore, if internal insulation is selected then we must first look to see if the heat transfer model
        'is dynamic, if it is then loop through the ring thickness values in the heat transfer grid that have internal insulation, and with
        'it the total thickness. If the heat transfer model is not dynamic then we can just take the insulation thickness 
        'and convert it into feet so that it can be checked against the inside pipe diameter as seen below. 

        If CMB_HeatTransferModel.RENVEVIAListSelectedValue() = 2 Or
                CMB_HeatTransferModel.RENVEVIAListSelectedValue() = 5 Or
                CMB_HeatTransferModel.RENVEVIAListSelectedValue() = 6 Or
                CMB_HeatTransferModel.RENVEVIAListSelectedValue() = 7 Then
            ' For grid-based models, rows 3 to 5 whose RowData is -1 hold insulation rings. Their
            ' column 4 thicknesses are summed, and the unit is read from row 1, column 4. For
            ' example, two rings of 0.5 in give 1 in, or about 0.0833 ft.
            For CurrentRow = 3 To 5
                With GRD_HeatTransfer
                    If .RowData(CurrentRow) = -1 Then
                        'Only check the rows that contain insulation ring data 
                        IntInsThickness = IntInsThickness + (CSingle(.TextMatrix(CurrentRow, 4)) * Convert_To_Feet(.TextMatrix(1, 4).Trim))
                    End If
                End With
            Next
        Else
            ' Only insulation type 2 contributes thickness. Any other type leaves the thickness at
            ' 0, and then no geometry can fail.
            If CMB_InsulationType.RENVEVIAListSelectedValue = 2 Then
                IntInsThickness = CSingle(ToSTR(CSingle(TXT_InsulationThickness.Text))) * Convert_To_Feet(CMB_InsulationThicknessUnits.Text.Trim) 'the conversion factor to get the thickness in feet
            End If
        End If 'insulation type internal 

        'Now we have a data value (IntInsThickness) in feet that should be compared to one half of the inside diameter of the inside of the pipe
        'In order to do this we need to differentiate between the different types of geometries (places where they may have different units). 

        Select Case getGeometryIndex()

            ' Thickness counts twice, once for each wall. For example, a 2 in ID with 1 in of
            ' total insulation leaves 0 and is rejected. An empty diameter box skips the check.
            Case 0, 3 'Cylindrical, Coiled

                If Not String.IsNullOrEmpty(TXT_InnerDiameter.Text) Then

                    'Here I take only diameter
                    Dim temp As Single = Convert_To_Feet(CMB_InnerDiameterUnits.Text.Trim)
                    DiameterHydraulic = (temp * CSingle(ToSTR(CSingle(TXT_InnerDiameter.Text))) - (2.0 * IntInsThickness))

                    If DiameterHydraulic <= 0 Then 'Then the hydraulic Diameter wouldn't work and we can say that the pipe is not valid for internal insulation. 
                        ErrorFlag = True
                    End If

                    'otherwise the flag stays clear

                End If 'end if null

            ' The insulation lines the outer pipe, so twice the thickness is taken from its ID
            ' before the inner OD is subtracted.
            Case 1   'Coaxial

                'Outer pipe: ID less the insulation on both sides
                DiameterNonCylinder1 = (Convert_To_Feet(CMB_NonCylinder1Units.Text.Trim) * CSingle(TXT_NonCylinder1.Text))
                DiameterNonCylinder1 = (DiameterNonCylinder1 - (2.0 * IntInsThickness))

                'Inner pipe: OD
                DiameterNonCylinder2 = (Convert_To_Feet(CMB_NonCylinder2Units.Text.Trim) * CSingle(TXT_NonCylinder2.Text))

                DiameterHydraulic = DiameterNonCylinder1 - DiameterNonCylinder2

                If DiameterHydraulic <= 0 Then
                    ErrorFlag = True
                End If

            ' Flow area and wetted perimeter give no wall thickness to compare against, so this
            ' geometry never sets the flag.
            Case 2 'No Circ

                'No error flag is given under this assumption. 

            Case 4 'Rectangular

                'Duct width
                DiameterNonCylinder1 = Convert_To_Feet(CMB_NonCylinder1Units.Text.Trim) * CSingle(TXT_NonCylinder1.Text)

                'Duct height
                DiameterNonCylinder2 = Convert_To_Feet(CMB_NonCylinder2Units.Text.Trim) * CSingle(TXT_NonCylinder2.Text)

                'Checking both dimensions and subtract insulation
                DiameterNonCylinder1 = (DiameterNonCylinder1 - (2.0 * IntInsThickness))
                ' Only the two reduced sides decide the error. For example, 4 in by 2 in with 0.5
                ' in insulation leaves 3 in by 1 in, and the hydraulic diameter is 2·3·1/(3+1) =
                ' 1.5 in.
                DiameterNonCylinder2 = (DiameterNonCylinder2 - (2.0 * IntInsThickness))
                DiameterHydraulic = (2 * DiameterNonCylinder1 * DiameterNonCylinder2 / (DiameterNonCylinder1 + DiameterNonCylinder2))

                If (DiameterNonCylinder1 <= 0) Or (DiameterNonCylinder2 <= 0) Then
                    ErrorFlag = True
                End If

        End Select 'geometry type 

    End Sub

    ''' <summary>
    ''' Reapplies the additional losses after a diameter change, except during a data load. An empty
    ''' loss string means there are no losses to reapply.
    ''' </summary>
    Private Sub DiaChngEffect()
        If Not LoadFlag And Not String.IsNullOrEmpty(TempLossDataString) Then  'empty means no losses
            'NOT doing a data load & there's data to load
            Cursor.Current = Cursors.WaitCursor
            LoadAddLossLocal()
            Cursor.Current = Cursors.Default
        End If
        ' The flag is cleared even when nothing was reloaded.
        DiameterChangeFlag = False


    End Sub

#End Region


#End Region

End Class 'end pipe form
