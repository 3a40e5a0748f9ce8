' Holds junction-level helpers: checking whether connected pipe areas differ, resetting solver
' output values, filling the junction rows of an edit grid, deciding workspace text and
' reference-pressure status, and managing the design alert sets attached to the junction. The
' design alert code keeps three parallel 1-based arrays of set IDs, versions and object types,
' each sized by NumDesignAlerts. AddDesignAlert and UpdateDesignAlertUsage change these arrays.
' GetDesignAlertIndexInObject, DesignAlertExists_FathomArrow and
' GetAllXTSJunctionDesignAlertsMatchingGraphParam read the set IDs and resolve them through
' ComponentData.DesignAlertMgr. Both lookup functions first fold transient object types into
' summary types, then scale or convert each matched limit with ConvertPressure (to "psia") or one
' of the Convert_To_ helpers before handing it back.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class JunctionCommon

#Region "Property Statements"

    ''' <summary>
    ''' Returns True when more than two pipes connect, without looking at their areas. With exactly
    ''' two pipes it compares their solver-reduced areas through NearRealNumbers, passing 0.99999 as
    ''' the closeness argument, and returns True only when they are not near. With zero or one pipe
    ''' the result is False.
    ''' </summary>
    Public Function AreaChanges() As Boolean
        'PURPOSE:  To return true if the areas of pipes connected to this junction are different

        If EXE_Mode Then On Error Resume Next
        If NumberOfPipes > 2 Then
            AreaChanges = True
        ElseIf NumberOfPipes > 1 Then
            ' PipeNumber entries may carry a sign, so Math.Abs drops it before the tag is turned
            ' into an index into PipeObj; for example, pipe numbers -4 and 7 are looked up as tags
            ' 4 and 7. Only the first two entries are read.
            Dim Pipe1Index As Integer = PipeIndexFromTag(Math.Abs(PipeNumber(1)))
            Dim Pipe2Index As Integer = PipeIndexFromTag(Math.Abs(PipeNumber(2)))
            ' Both areas are taken with diaSolverReduced, so the comparison is made on the
            ' solver's reduced areas and not on any other diameter choice.
            If NearRealNumbers(PipeObj(Pipe1Index).Area(GlobalDeclarations.diaChangeEnum.diaSolverReduced), _
                           PipeObj(Pipe2Index).Area(GlobalDeclarations.diaChangeEnum.diaSolverReduced), 0.99999) = True Then
                AreaChanges = False
            Else
                AreaChanges = True
            End If
        Else
            AreaChanges = False
        End If

    End Function

    ''' <summary>
    ''' Resets the junction's own result fields and the accumulators of the one sub-object that
    ''' matches JctType. Types not listed in the Select Case, such as reservoirs or tanks, only get
    ''' the common fields cleared.
    ''' </summary>
    Public Sub ClearOutput()

        'PURPOSE: To set output values to zero

        TransientDataExtrapolated = False
        JctEqnNumber = 0

        OutputPressureStag = 0
        OutputPressureStatic = 0
        OutputTemperatureStatic = 0
        OutputTemperatureStag = 0
        TransientJctPressure = 0
        OutputEnthalpyStag = 0
        OutputRg = 0
        OutputMassFlowAcc = 0
        OutputVolFlowAcc = 0
        OutputMassFlowThruAcc = 0
        OutputVolFlowThruAcc = 0
        ' Only the sub-object for the current JctType is touched; accumulators held by the other
        ' sub-objects are left as they are.
        Select Case JctType
            Case  _
                ComponentData.objtypesEnum.objtypeCkValve
                With JCheckValve
                    .OutputVolFlowAcc = 0
                    .OutputMassFlowAcc = 0
                End With
            Case  _
                ComponentData.objtypesEnum.objtypeControlValve
                With JControlValve
                    .OutputVolFlowAcc = 0
                    .OutputMassFlowAcc = 0
                End With
            Case  _
                ComponentData.objtypesEnum.objtypeHex
                With JHeatExch
                    .OutputVolFlowAcc = 0
                    .OutputMassFlowAcc = 0
                    .OutputEnergyAcc = 0
                End With
            Case  _
                ComponentData.objtypesEnum.objtypePump
                With JPump
                    .OutputVolFlowAcc = 0
                    .OutputMassFlowAcc = 0

                    .OutputOverallPowerAcc = 0
                    .OutputIdealPowerAcc = 0
                    .OutputShaftPowerAcc = 0
                    .OutputMotorPowerAcc = 0
                End With
            Case  _
                ComponentData.objtypesEnum.objtypeReliefValve
                With JReliefValve
                    .OutputVolFlowAcc = 0
                    .OutputMassFlowAcc = 0
                End With
            Case  _
                ComponentData.objtypesEnum.objtypeValve
                With JValve
                    .OutputVolFlowAcc = 0
                    .OutputMassFlowAcc = 0
                End With
            ' The three-way valve keeps two pairs of flow accumulators, one per numbered outlet
            ' field, and both pairs are reset here.
            Case  _
                ComponentData.objtypesEnum.objtypeThreeWayValve
                With JThreeWayValve
                    .OutputVolFlowAcc1 = 0
                    .OutputMassFlowAcc1 = 0
                    .OutputVolFlowAcc2 = 0
                    .OutputMassFlowAcc2 = 0
                End With
        End Select

    End Sub


#End Region

    ''' <summary>
    ''' Picks the first argument passed to GetCustomDisplayUnit for the initial pressure row: 6 when
    ''' InitialPressureType is 1, otherwise 0.
    ''' </summary>
    Private Function getInitialPressureUnitFam() As Integer
        If Me.InitialPressureType = 1 Then
            Return 6
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Writes rows describing this junction into GEGrid through AddCheckBoxGridHeaderSection and
    ''' AddCheckBoxGridRow. With CommonJctData True it clears the grid, then adds the Common Data,
    ''' Design Alerts and Notes sections and sizes the columns. With it False, only Design Factor,
    ''' the initial pressure and temperature rows and the Junction Icon row are appended after the
    ''' rows the grid already holds.
    ''' </summary>
    Function FillEditGridJctCommon(ByRef GEGrid As C1FlexGridClassic, ByRef _
                                   Parent As JunctionCommon, Optional ByRef _
                                   CommonJctData As Boolean = False) As Boolean
        ' Errors are skipped only in EXE_Mode, so there a failing row helper does not stop the
        ' rows after it from being added.
        If EXE_Mode Then On Error Resume Next

        'PURPOSE: To fill the Data Grid.
        'INPUT: GEDataGrid.Grid - Grid on form that is being filled
        'Parent (JunctionCommon) - Object referring to this junction
        '       JctType constant (see constants in ComponentData) can't be used because it's
        '           different for PumpTransient, ValveTransient, etc.
        '       CommonJctData (Boolean) True fills only the Common Data section of the grid

        Dim UseGrid As Boolean
        Dim GridHeaderBooleanPtr As Boolean
        ' Shown in place of a value whenever UnitsExist reports no unit for it, so the row is
        ' still added and the grid keeps the same layout.
        Dim DummyString As String = "Unspecified"
        Dim NotesString As String


        ' Only the full common-data fill starts from an empty grid; the partial fill appends after
        ' rows the caller has already written.
        If CommonJctData Then GEGrid.Rows = 0

        'Common Junction Data
        If CommonJctData Then
            GridHeaderBooleanPtr = AddCheckBoxGridHeaderSection(GEGrid, "Common Data", 0, 0, False, False)

            'Elevation
            If UnitsExist(ElevationUnits) Then
                ' The cell text is the value, a space and the custom display unit; for example, an
                ' Elevation of 12.5 gives "12.5 " followed by the unit text.
                UseGrid = AddCheckBoxGridRow(GEGrid, "Elevation", Elevation & " " & GetCustomDisplayUnit(0, ElevationUnits), 0, 5, "", False, "")
            Else
                UseGrid = AddCheckBoxGridRow(GEGrid, "Elevation", DummyString, 0, 5, "", False, "")
            End If

        End If
        'Design Factor
        UseGrid = AddCheckBoxGridRow(GEGrid, "Design Factor", ToSTR(DesignFactor), 0, 14, "", False, "")

        'Initial Pressure or Initial Static Pressure
        If JctType <> ComponentData.objtypesEnum.objtypeReservoir And JctType <> ComponentData.objtypesEnum.objtypeTank Or CommonJctData Then
            ' The enclosing condition parses as (not reservoir and not tank) Or CommonJctData,
            ' because And binds tighter than Or. Reservoirs and tanks therefore get the initial
            ' pressure and temperature rows only in the common-data fill.
            geJctInitialPressureComboText = GetGEJctGridComboListText(0)
            If UnitsExist(InitialPressureUnits) Then
                UseGrid = AddCheckBoxGridRow(GEGrid, "Initial Pressure/HGL", ToSTR(InitialPressure) & " " & GetCustomDisplayUnit(getInitialPressureUnitFam(), InitialPressureUnits), 5, 6, geJctInitialPressureComboText, False, "")
            Else
                UseGrid = AddCheckBoxGridRow(GEGrid, "Initial Pressure/HGL", DummyString, 5, 6, geJctInitialPressureComboText, False, "")
            End If
            ' Initial temperature rows are added only when IsHeatTransferModeled returns True, so
            ' the number of rows differs between models with and without heat transfer.
            If IsHeatTransferModeled() = True Then
                geJctInitialTemperatureComboText = GetGEJctGridComboListText(0)
                If UnitsExist(InitialTemperatureUnits) Then
                    UseGrid = AddCheckBoxGridRow(GEGrid, "Initial Temperature", ToSTR(InitialTemperature) & " " & GetCustomDisplayUnit(7, InitialTemperatureUnits), 8, 7, geJctInitialTemperatureComboText, False, "")
                Else
                    UseGrid = AddCheckBoxGridRow(GEGrid, "Initial Temperature", DummyString, 8, 7, geJctInitialTemperatureComboText, False, "")
                End If
            End If
        End If


        ' The Junction Icon row appears only in the partial fill and never together with the
        ' common sections.
        If CommonJctData = False Then
            UseGrid = AddCheckBoxGridRow(GEGrid, "Junction Icon", "Apply Selected Junction Icon", 0, 15, "", False, "")
        End If

        'Design Alerts
        If CommonJctData Then
            GridHeaderBooleanPtr = AddCheckBoxGridHeaderSection(GEGrid, "Design Alerts", 0, 0, False, False)
            geJctDesignLimitsComboText = GetGEJctGridComboListText(0)
            ' A zero count shows "(none)"; otherwise the count is shown, so 3 attached sets
            ' display as "( 3 defined )".
            If NumDesignAlerts = 0 Then
                UseGrid = AddCheckBoxGridRow(GEGrid, "Design Alerts", "(none)", 3, 30, geJctDesignLimitsComboText, False, "")
            Else
                UseGrid = AddCheckBoxGridRow(GEGrid, "Design Alerts", "( " & ToSTR(NumDesignAlerts) & " defined )", 3, 30, geJctDesignLimitsComboText, False, "")
            End If
        End If

        'Notes
        If CommonJctData Then
            GridHeaderBooleanPtr = AddCheckBoxGridHeaderSection(GEGrid, "Notes", 0, 0, False, False)
            geJctNotesComboText = GetGEJctGridComboListText(0)
            ' The notes text is read from JctObj(0), and the row shows only whether notes exist,
            ' not their content.
            If EmptyString(JctObj(0).Notes) Then
                NotesString = "No Notes"
            Else
                NotesString = "New Notes"
            End If
            UseGrid = AddCheckBoxGridRow(GEGrid, "Notes", NotesString, 2, 8, geJctNotesComboText, False, "")
        End If
        If CommonJctData Then
            ' Adjust column widths
            With GEGrid
                ' Column 0 gets a fixed width of 20. Columns 1, 2 and 3 through the last are
                ' auto-sized with 10, 20 and 5 as the extra-space argument. This runs only after
                ' every row is in place.
                .ColWidth(0) = 20
                .AutoSizeCols(1, 1, 10)
                .AutoSizeCols(2, 2, 20)
                .AutoSizeCols(3, .Cols - 1, 5)
            End With
        End If

    End Function

    ''' <summary>
    ''' Reads ShowNameNum to decide whether one kind of text is shown on the workspace. Type 0 is
    ''' shown only when ShowNameNum is 0. Types 1 and 2 return GetBit with positions 1 and 2 against
    ''' ShowNameNum. Any other textType falls through the Select Case and returns the default False.
    ''' </summary>
    Function IsTextShownOnWksp(ByRef textType As Integer) As Boolean
        ' 0 = Show Junction name and number, 1 = Output ID, 2 = User ID

        Const ShowNumber As Integer = 1
        Const ShowNameID As Integer = 2

        ' Type 0 compares the whole value with 0 and does not use GetBit, so it is True only when
        ' no other setting is present.
        Select Case textType
            Case 0  ' Show Name/number
                If ShowNameNum = 0 Then
                    Return True
                Else
                    Return False
                End If
            Case 1  ' Output ID
                Return GetBit(ShowNumber, ShowNameNum)
            Case 2  ' User ID
                Return GetBit(ShowNameID, ShowNameNum)
        End Select


    End Function

    ''' <summary>
    ''' Tanks depend on JTank.IsReferencePressure, reservoirs always count, valves count when
    ''' JValve.ExitType is non-zero, and known-flow junctions count when
    ''' JFlowKnown.UseReferencePressure is set. The empty cases, including the bare type 22, and
    ''' every unlisted type leave the result False.
    ''' </summary>
    Public Function IsReferencePressure() As Boolean
        'Returns true if JCT has reference pressure
        Dim Boolvar As Boolean = False
        Select Case JctType
            Case ComponentData.objtypesEnum.objtypeTank
                If JTank.IsReferencePressure Then Boolvar = True
            Case ComponentData.objtypesEnum.objtypeReservoir
                Boolvar = True
            Case ComponentData.objtypesEnum.objtypeValve
                If JValve.ExitType <> 0 Then Boolvar = True
            Case 22
            Case ComponentData.objtypesEnum.objtypeFlowSplitter
            Case ComponentData.objtypesEnum.objtypeFlowKnown
                If JFlowKnown.UseReferencePressure Then Boolvar = True
            Case ComponentData.objtypesEnum.objtypeCv_JEsp
            Case ComponentData.objtypesEnum.objtypeMB_Junction
            Case ComponentData.objtypesEnum.objtypeFittings
        End Select
        Return Boolvar
    End Function

    '---------------------------------------------------------------------

    Sub ClearTransientMessages()

        ' The count and both lists are cleared together, so message text and message times stay
        ' paired by position.
        NumTransientMessages = 0
        mvarTransientMessagesList.Clear()
        mvarTransientMessageTimeList.Clear()
    End Sub

    Public Property StoredCdAUser() As Single
        Get
            Return mvarStoredCdAUser
        End Get
        Set(ByVal value As Single)
            mvarStoredCdAUser = value
        End Set
    End Property


    ''' <summary>
    ''' Finds a design alert parameter on this junction that matches Param and MaxMin for the
    ''' junction's folded object type. On a match it returns True, passes back the converted limit
    ''' in DesignAlertValue and the set name in DesignAlertName. Sets are checked in the order of
    ''' mvarDesignAlertSetID and parameters in their stored order. The first match that has a
    ''' conversion case ends the search. With no sets or no match it returns False with
    ''' DesignAlertValue 0 and DesignAlertName unchanged.
    ''' </summary>
    Function DesignAlertExists_FathomArrow(ByVal JctType As CodeBase.ComponentData.objtypesEnum, ByVal Param As Integer, ByRef MaxMin As CodeBase.GlobalDeclarations.MaxMinEnum, ByRef DesignAlertValue As Single, Optional ByRef DesignAlertName As String = "") As Boolean
        'This function loops through the objects listed in the DesignAlert object and
        'sees if any design limit has been met

        Dim DAIndex As Integer
        Dim DAUnits As String
        ' The JctType parameter shadows the instance field, so this remapping is local to the
        ' call. Transient pump, heat exchanger, valve and tank types are folded to their summary
        ' types so they match sets whose DASetObjType is the summary type. All other types become
        ' objtypeJct.
        Select Case JctType
            Case ComponentData.objtypesEnum.objtypePumpTransient
                JctType = CodeBase.ComponentData.objtypesEnum.objtypePumpSummary
            Case ComponentData.objtypesEnum.objtypeHexTransient
                JctType = CodeBase.ComponentData.objtypesEnum.objtypeHexSummary
            Case ComponentData.objtypesEnum.objtypeValveTransient
                JctType = CodeBase.ComponentData.objtypesEnum.objtypeValveSummary
            Case ComponentData.objtypesEnum.objtypeTankTransient
                JctType = ComponentData.objtypesEnum.objtypeTankSummary
            Case Else
                JctType = ComponentData.objtypesEnum.objtypeJct
        End Select
        ' These are the defaults for the no-match case: the caller gets False and 0.
        DesignAlertValue = 0
        DesignAlertExists_FathomArrow = False
        For i As Integer = 1 To NumDesignAlerts
            ' Each stored set ID is turned into a position in DesignAlertMgr.DesignAlertSet. A set
            ' whose DASetObjType differs from the folded type is skipped as a whole.
            DAIndex = ComponentData.DesignAlertMgr.GetDAIndexFromSetID(mvarDesignAlertSetID(i))
            If ComponentData.DesignAlertMgr.DesignAlertSet(DAIndex).DASetObjType = JctType Then
                For Param2 As Integer = 1 To ComponentData.DesignAlertMgr.DesignAlertSet(DAIndex).NumDesignAlertParams
                    ' Both the parameter ID and the MaxMin side must agree, so a Max limit never
                    ' answers a Min query.
                    If ComponentData.DesignAlertMgr.DesignAlertSet(DAIndex).DesignAlertParam(Param2).Parameter = Param And ComponentData.DesignAlertMgr.DesignAlertSet(DAIndex).DesignAlertParam(Param2).MinMax = MaxMin Then
                        ' The flag, raw value and name are set before any conversion. If Param has
                        ' no case below, as with heat exchanger summaries, the loop goes on and a
                        ' later match overwrites these. In that case the last match wins, and its
                        ' value stays unconverted.
                        DesignAlertExists_FathomArrow = True
                        DesignAlertValue = ComponentData.DesignAlertMgr.DesignAlertSet(DAIndex).DesignAlertParam(Param2).Value
                        DesignAlertName = ComponentData.DesignAlertMgr.DesignAlertSet(DAIndex).DASetName
                        DAUnits = ComponentData.DesignAlertMgr.DesignAlertSet(DAIndex).DesignAlertParam(Param2).Units
                        Select Case JctType
                            Case ComponentData.objtypesEnum.objtypeJct

                                ' For plain junctions the IDs split into three groups: 1 to 4 go
                                ' through ConvertPressure to psia, 5 and 6 are multiplied by
                                ' Convert_To_psid, and 7 to 10 by Convert_To_Feet. For example,
                                ' Param 6 with a stored limit of 20 comes back as 20 times the
                                ' Convert_To_psid factor for its stored unit. Any other ID reaches
                                ' no case and the search continues.
                                Select Case Param
                                    Case 1, 2, 3, 4
                                        DesignAlertValue = ConvertPressure(DesignAlertValue, DAUnits, "psia", -1)
                                        DesignAlertExists_FathomArrow = True
                                        Return DesignAlertExists_FathomArrow
                                    Case 5, 6
                                        DesignAlertValue = DesignAlertValue * Convert_To_psid(DAUnits)
                                        DesignAlertExists_FathomArrow = True
                                        Return DesignAlertExists_FathomArrow
                                    Case 7, 8, 9, 10
                                        DesignAlertValue = DesignAlertValue * Convert_To_Feet(DAUnits)
                                        DesignAlertExists_FathomArrow = True
                                        Return DesignAlertExists_FathomArrow

                                End Select

                            Case ComponentData.objtypesEnum.objtypePumpSummary

                                Select Case Param

                                    ' Pump limits are keyed by DARealParamIndexPump members. Head
                                    ' rise, initial pressure and proof pressure are scaled by
                                    ' Convert_To_Feet. The four stagnation pressure parameters go
                                    ' through ConvertPressure to psia.
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexPump.HeadRise
                                        DesignAlertValue = DesignAlertValue * Convert_To_Feet(DAUnits)
                                        DesignAlertExists_FathomArrow = True
                                        Return DesignAlertExists_FathomArrow
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexPump.PressureRise
                                        DesignAlertValue = DesignAlertValue * Convert_To_psid(DAUnits)
                                        DesignAlertExists_FathomArrow = True
                                        Return DesignAlertExists_FathomArrow
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexPump.VolFlow
                                        DesignAlertValue = DesignAlertValue * Convert_To_CFS(DAUnits)
                                        DesignAlertExists_FathomArrow = True
                                        Return DesignAlertExists_FathomArrow
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexPump.MassFlow
                                        ' The mass flow factor receives JctIndex as its last
                                        ' argument; the list function below passes -1 there
                                        ' instead.
                                        DesignAlertValue = DesignAlertValue * Convert_To_lbm_s(DAUnits, -1, JctIndex)
                                        DesignAlertExists_FathomArrow = True
                                        Return DesignAlertExists_FathomArrow
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexPump.InitialPressure
                                        DesignAlertValue = DesignAlertValue * Convert_To_Feet(DAUnits)
                                        DesignAlertExists_FathomArrow = True
                                        Return DesignAlertExists_FathomArrow
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexPump.ProofPressure
                                        DesignAlertValue = DesignAlertValue * Convert_To_Feet(DAUnits)
                                        DesignAlertExists_FathomArrow = True
                                        Return DesignAlertExists_FathomArrow
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexPump.OverallEffic
                                        DesignAlertValue = DesignAlertValue * Convert_To_Decimal(DAUnits)
                                        DesignAlertExists_FathomArrow = True
                                        Return DesignAlertExists_FathomArrow
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexPump.Power
                                        DesignAlertValue = DesignAlertValue * Convert_To_Btu_p_s(DAUnits)
                                        DesignAlertExists_FathomArrow = True
                                        Return DesignAlertExists_FathomArrow
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexPump.Speed
                                        DesignAlertValue = DesignAlertValue * Convert_To_Decimal(DAUnits)
                                        DesignAlertExists_FathomArrow = True
                                        Return DesignAlertExists_FathomArrow
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexPump.StagOutletPressure
                                        DesignAlertValue = ConvertPressure(DesignAlertValue, DAUnits, "psia", -1)
                                        DesignAlertExists_FathomArrow = True
                                        Return DesignAlertExists_FathomArrow
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexPump.StagInletPressure
                                        DesignAlertValue = ConvertPressure(DesignAlertValue, DAUnits, "psia", -1)
                                        DesignAlertExists_FathomArrow = True
                                        Return DesignAlertExists_FathomArrow
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexPump.ThermStagInletPressure
                                        DesignAlertValue = ConvertPressure(DesignAlertValue, DAUnits, "psia", -1)
                                        DesignAlertExists_FathomArrow = True
                                        Return DesignAlertExists_FathomArrow
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexPump.ThermStagOutletPressure
                                        DesignAlertValue = ConvertPressure(DesignAlertValue, DAUnits, "psia", -1)
                                        DesignAlertExists_FathomArrow = True
                                        Return DesignAlertExists_FathomArrow
                                End Select

                            ' Valve summary limits; each matched branch converts the limit and
                            ' returns at once.
                            Case ComponentData.objtypesEnum.objtypeValveSummary

                                Select Case Param

                                    Case ComponentData.DesignAlertMgr.DARealParamIndexValve.PressureDrop
                                        DesignAlertValue = DesignAlertValue * Convert_To_psid(DAUnits)
                                        DesignAlertExists_FathomArrow = True
                                        Return DesignAlertExists_FathomArrow
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexValve.HeadLoss
                                        DesignAlertValue = DesignAlertValue * Convert_To_Feet(DAUnits)
                                        DesignAlertExists_FathomArrow = True
                                        Return DesignAlertExists_FathomArrow
                                    ' The three initial setting parameters are returned with no
                                    ' unit conversion, at their stored value.
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexValve.InitialValveSetting, ComponentData.DesignAlertMgr.DARealParamIndexValve.InitialActuatorSetting, ComponentData.DesignAlertMgr.DARealParamIndexValve.InitialPercentOpen
                                        DesignAlertExists_FathomArrow = True
                                        Return DesignAlertExists_FathomArrow
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexValve.Loss_Coeff
                                        DesignAlertValue = DesignAlertValue * Convert_To_Decimal(DAUnits)
                                        DesignAlertExists_FathomArrow = True
                                        Return DesignAlertExists_FathomArrow
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexValve.CvParameter
                                        DesignAlertValue = DesignAlertValue * Convert_To_Feet_Cubed(DAUnits)
                                        DesignAlertExists_FathomArrow = True
                                        Return DesignAlertExists_FathomArrow
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexValve.Flow
                                        DesignAlertValue = DesignAlertValue * Convert_To_CFS(DAUnits)
                                        DesignAlertExists_FathomArrow = True
                                        Return DesignAlertExists_FathomArrow
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexValve.MassFlow
                                        DesignAlertValue = DesignAlertValue * Convert_To_lbm_s(DAUnits, -1, JctIndex)
                                        DesignAlertExists_FathomArrow = True
                                        Return DesignAlertExists_FathomArrow
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexValve.ExitPressure
                                        DesignAlertValue = ConvertPressure(DesignAlertValue, DAUnits, "psia", -1)
                                        DesignAlertExists_FathomArrow = True
                                        Return DesignAlertExists_FathomArrow
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexValve.inletMinimumPressureLimit
                                        DesignAlertValue = ConvertPressure(DesignAlertValue, DAUnits, "psia", -1)
                                        DesignAlertExists_FathomArrow = True
                                        Return DesignAlertExists_FathomArrow
                                End Select
                            ' Tank summary limits: levels scale by Convert_To_Feet, volume by
                            ' Convert_To_Feet_Cubed and mass by Convert_To_lbm.
                            Case ComponentData.objtypesEnum.objtypeTankSummary

                                Select Case Param

                                    Case ComponentData.DesignAlertMgr.DARealParamIndexTank.InitialTankLevel
                                        DesignAlertValue = DesignAlertValue * Convert_To_Feet(DAUnits)
                                        DesignAlertExists_FathomArrow = True
                                        Return DesignAlertExists_FathomArrow
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexTank.MaxTankLevel
                                        DesignAlertValue = DesignAlertValue * Convert_To_Feet(DAUnits)
                                        DesignAlertExists_FathomArrow = True
                                        Return DesignAlertExists_FathomArrow
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexTank.InitialTankVol
                                        DesignAlertValue = DesignAlertValue * Convert_To_Feet_Cubed(DAUnits)
                                        DesignAlertExists_FathomArrow = True
                                        Return DesignAlertExists_FathomArrow
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexTank.MaxTankMass
                                        DesignAlertValue = DesignAlertValue * Convert_To_lbm(DAUnits)
                                        DesignAlertExists_FathomArrow = True
                                        Return DesignAlertExists_FathomArrow
                                End Select

                        End Select
                    End If
                Next
            End If
        Next

    End Function

    ''' <summary>
    ''' Collects, across all attached sets, every design alert parameter whose object type and
    ''' parameter ID match. Each match becomes a tuple of set name, MinMax side and converted value,
    ''' in set order and then parameter order. Unlike DesignAlertExists_FathomArrow, it does not
    ''' stop at the first match, does not filter by MinMax, and compares each parameter's own
    ''' ObjType instead of the set's DASetObjType. An empty list comes back when nothing matches or
    ''' NumDesignAlerts is 0.
    ''' </summary>
    Friend Function GetAllXTSJunctionDesignAlertsMatchingGraphParam(
        ByVal ParamIDToMatch As Integer,
        JctType As ComponentData.objtypesEnum) As List(Of Tuple(Of String, GlobalDeclarations.MaxMinEnum, Single))
        'Grabs all junction design alerts with a param ID matching the graph param ID that's trying to be set
        GetAllXTSJunctionDesignAlertsMatchingGraphParam = New List(Of Tuple(Of String, GlobalDeclarations.MaxMinEnum, Single))

        Dim DAIndex As Integer
        ' Uses the same folding of transient types to summary types as
        ' DesignAlertExists_FathomArrow. The parameter is passed by value, so the caller's
        ' argument is unchanged.
        Select Case JctType
            Case ComponentData.objtypesEnum.objtypePumpTransient
                JctType = CodeBase.ComponentData.objtypesEnum.objtypePumpSummary
            Case ComponentData.objtypesEnum.objtypeHexTransient
                JctType = CodeBase.ComponentData.objtypesEnum.objtypeHexSummary
            Case ComponentData.objtypesEnum.objtypeValveTransient
                JctType = CodeBase.ComponentData.objtypesEnum.objtypeValveSummary
            Case ComponentData.objtypesEnum.objtypeTankTransient
                JctType = ComponentData.objtypesEnum.objtypeTankSummary
            Case Else
                JctType = ComponentData.objtypesEnum.objtypeJct
        End Select

        'iterate through all applicable design alerts
        For DASetLoopIndex As Integer = 1 To NumDesignAlerts
            ' Declared with an initializer inside the set loop, so it is reset to False at the
            ' start of each set.
            Dim ParamMatchedSomewhere As Boolean = False
            Dim ConvertedDesignAlertValue As Single
            Dim currentDAName As String
            DAIndex = ComponentData.DesignAlertMgr.GetDAIndexFromSetID(mvarDesignAlertSetID(DASetLoopIndex))
            'Loop through params within said design alert sets
            For DesignAlertParamLoopIndex As Integer = 1 To ComponentData.DesignAlertMgr.DesignAlertSet(DAIndex).NumDesignAlertParams
                currentDAName = ComponentData.DesignAlertMgr.DesignAlertSet(DAIndex).DASetName
                With ComponentData.DesignAlertMgr.DesignAlertSet(DAIndex).DesignAlertParam(DesignAlertParamLoopIndex)
                    ' Only parameters of the folded type with the requested ID reach the
                    ' conversion cases; all other parameters in the set are passed over.
                    If .ObjType = JctType And .Parameter = ParamIDToMatch Then
                        Select Case JctType
                            Case ComponentData.objtypesEnum.objtypeJct
                                Select Case ParamIDToMatch
                                    Case 1, 2, 3, 4
                                        ParamMatchedSomewhere = True
                                        ' Junction IDs use the same three conversion groups as in
                                        ' DesignAlertExists_FathomArrow.
                                        ConvertedDesignAlertValue = ConvertPressure(.Value, .Units, "psia", -1)
                                    Case 5, 6
                                        ConvertedDesignAlertValue = .Value * Convert_To_psid(.Units)
                                        ParamMatchedSomewhere = True
                                    Case 7, 8, 9, 10
                                        ConvertedDesignAlertValue = .Value * Convert_To_Feet(.Units)
                                        ParamMatchedSomewhere = True
                                End Select
                            Case ComponentData.objtypesEnum.objtypePumpSummary
                                Select Case ParamIDToMatch
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexPump.HeadRise
                                        ConvertedDesignAlertValue = .Value * Convert_To_Feet(.Units)
                                        ParamMatchedSomewhere = True
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexPump.PressureRise
                                        ConvertedDesignAlertValue = .Value * Convert_To_psid(.Units)
                                        ParamMatchedSomewhere = True

                                    Case ComponentData.DesignAlertMgr.DARealParamIndexPump.VolFlow
                                        ConvertedDesignAlertValue = .Value * Convert_To_CFS(.Units)
                                        ParamMatchedSomewhere = True

                                    Case ComponentData.DesignAlertMgr.DARealParamIndexPump.MassFlow
                                        ' Mass flow passes -1 as the last Convert_To_lbm_s
                                        ' argument, not JctIndex as the single-alert lookup does.
                                        ConvertedDesignAlertValue = .Value * Convert_To_lbm_s(.Units, -1, -1)
                                        ParamMatchedSomewhere = True

                                    Case ComponentData.DesignAlertMgr.DARealParamIndexPump.InitialPressure
                                        ConvertedDesignAlertValue = .Value * Convert_To_Feet(.Units)
                                        ParamMatchedSomewhere = True
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexPump.ProofPressure
                                        ConvertedDesignAlertValue = .Value * Convert_To_Feet(.Units)
                                        ParamMatchedSomewhere = True
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexPump.OverallEffic
                                        ConvertedDesignAlertValue = .Value * Convert_To_Decimal(.Units)
                                        ParamMatchedSomewhere = True
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexPump.Power
                                        ConvertedDesignAlertValue = .Value * Convert_To_Btu_p_s(.Units)
                                        ParamMatchedSomewhere = True
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexPump.Speed
                                        ConvertedDesignAlertValue = .Value * Convert_To_Decimal(.Units)
                                        ParamMatchedSomewhere = True

                                    ' The four stagnation pressure IDs share one ConvertPressure
                                    ' call to psia.
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexPump.StagOutletPressure, ComponentData.DesignAlertMgr.DARealParamIndexPump.StagInletPressure, ComponentData.DesignAlertMgr.DARealParamIndexPump.ThermStagInletPressure, ComponentData.DesignAlertMgr.DARealParamIndexPump.ThermStagOutletPressure
                                        ConvertedDesignAlertValue = ConvertPressure(.Value, .Units, "psia", -1)
                                        ParamMatchedSomewhere = True
                                    ' Select Case takes the first matching case, so IDs 5 and 8
                                    ' land here only when no earlier enum member equals them, and
                                    ' then nothing is added.
                                    Case 5, 8
                                End Select
                            Case ComponentData.objtypesEnum.objtypeValveSummary
                                Select Case ParamIDToMatch
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexValve.PressureDrop
                                        ConvertedDesignAlertValue = .Value * Convert_To_psid(.Units)
                                        ParamMatchedSomewhere = True
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexValve.HeadLoss
                                        ConvertedDesignAlertValue = .Value * Convert_To_Feet(.Units)
                                        ParamMatchedSomewhere = True
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexValve.InitialValveSetting, ComponentData.DesignAlertMgr.DARealParamIndexValve.InitialActuatorSetting, ComponentData.DesignAlertMgr.DARealParamIndexValve.InitialPercentOpen
                                        ParamMatchedSomewhere = True
                                        ' Valve initial settings are added at their stored value
                                        ' without conversion.
                                        ConvertedDesignAlertValue = .Value
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexValve.Loss_Coeff
                                        ConvertedDesignAlertValue = .Value * Convert_To_Decimal(.Units)
                                        ParamMatchedSomewhere = True
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexValve.CvParameter
                                        ConvertedDesignAlertValue = .Value * Convert_To_Feet_Cubed(.Units)
                                        ParamMatchedSomewhere = True
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexValve.Flow
                                        ConvertedDesignAlertValue = .Value * Convert_To_CFS(.Units)
                                        ParamMatchedSomewhere = True
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexValve.MassFlow
                                        ConvertedDesignAlertValue = .Value * Convert_To_lbm_s(.Units, -1, -1)
                                        ParamMatchedSomewhere = True
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexValve.ExitPressure
                                        ConvertedDesignAlertValue = ConvertPressure(.Value, .Units, "psia", -1)
                                        ParamMatchedSomewhere = True
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexValve.inletMinimumPressureLimit
                                        ConvertedDesignAlertValue = ConvertPressure(.Value, .Units, "psia", -1)
                                        ParamMatchedSomewhere = True
                                    ' Like the empty pump case, IDs 11 to 16 reach this branch
                                    ' only when no earlier member equals them, and they add
                                    ' nothing.
                                    Case 11, 12, 13, 14, 15, 16
                                End Select
                            Case ComponentData.objtypesEnum.objtypeTankSummary
                                Select Case ParamIDToMatch
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexTank.InitialTankLevel
                                        ConvertedDesignAlertValue = .Value * Convert_To_Feet(.Units)
                                        ParamMatchedSomewhere = True
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexTank.MaxTankLevel
                                        ConvertedDesignAlertValue = .Value * Convert_To_Feet(.Units)
                                        ParamMatchedSomewhere = True
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexTank.InitialTankVol
                                        ConvertedDesignAlertValue = .Value * Convert_To_Feet_Cubed(.Units)
                                        ParamMatchedSomewhere = True
                                    Case ComponentData.DesignAlertMgr.DARealParamIndexTank.MaxTankMass
                                        ConvertedDesignAlertValue = .Value * Convert_To_lbm(.Units)
                                        ParamMatchedSomewhere = True
                                End Select
                        End Select
                        ' A tuple is added only when a conversion branch has set the flag. Heat
                        ' exchanger summary parameters have no branch, so they never appear in the
                        ' list. MinMax is cast to MaxMinEnum for the tuple's second item.
                        If ParamMatchedSomewhere Then GetAllXTSJunctionDesignAlertsMatchingGraphParam.Add(Tuple.Create(currentDAName, CType(.MinMax, GlobalDeclarations.MaxMinEnum), ConvertedDesignAlertValue))
                    End If
                End With

            Next
        Next

        Return GetAllXTSJunctionDesignAlertsMatchingGraphParam
    End Function

    ''' <summary>
    ''' Adds or removes one design alert set on this junction to match UseDASet, finding the set by
    ''' its index in DesignAlertMgr. Nothing changes if the set is already in the requested state,
    ''' so repeated calls leave the list as it is.
    ''' </summary>
    Sub UpdateDesignAlertUsage(ByRef DASetIndex As Integer, ByRef UseDASet As Boolean)
        'Sets DA in object if found

        Dim DASetID As Integer
        Dim DASetType As ComponentData.objtypesEnum
        Dim index As Integer

        ' The set's ID and object type are read from the manager by index, but membership on the
        ' junction is tracked by ID.
        DASetID = ComponentData.DesignAlertMgr.DesignAlertSet(DASetIndex).DASetID
        DASetType = ComponentData.DesignAlertMgr.DesignAlertSet(DASetIndex).DASetObjType

        index = GetDesignAlertIndexInObject(DASetID)

        If UseDASet = True Then
            If index = 0 Then
                ' A newly attached set records version 2 together with the set's own object type.
                AddDesignAlert(DASetID, 2, DASetType)
            End If
        Else
            ' Removal happens only when the ID is present, so detaching a set that was never
            ' attached does nothing.
            If index > 0 Then
                RemoveDesignAlert(DASetID)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the 1-based position of the first matching set ID, or the function's default 0 when
    ''' the ID is absent or NumDesignAlerts is 0. Callers read 0 as "not attached", which works
    ''' because position 0 is never filled.
    ''' </summary>
    Function GetDesignAlertIndexInObject(ByVal DASetID As Integer) As Integer
        'Returns 0 if not found
        Dim Count As Integer
        For Count = 1 To NumDesignAlerts
            If mvarDesignAlertSetID(Count) = DASetID Then
                GetDesignAlertIndexInObject = Count
                Exit Function
            End If
        Next Count
    End Function

    ''' <summary>
    ''' Appends a set to three parallel arrays kept at upper bound NumDesignAlerts, with index 0
    ''' unused. A set ID already present ends the sub with no change, even if its version or object
    ''' type differ. For example, with NumDesignAlerts at 2, adding ID 40 raises the count to 3,
    ''' grows each array to bound 3, and writes ID 40 with its version and type at position 3.
    ''' </summary>
    Sub AddDesignAlert(ByVal DASetID As Integer, ByVal DASetVersion As Integer, ByVal DASetObjType As ComponentData.objtypesEnum)

        'Add DA to current object
        Dim Count As Integer

        For Count = 1 To NumDesignAlerts
            If mvarDesignAlertSetID(Count) = DASetID Then
                Exit Sub
            End If
        Next Count

        ' The count is raised before ReDim Preserve, so the new upper bound equals the new count
        ' and the earlier entries keep their values.
        NumDesignAlerts += 1
        ReDim Preserve mvarDesignAlertSetID(NumDesignAlerts)
        ReDim Preserve mvarDesignAlertVersion(NumDesignAlerts)
        ReDim Preserve mvarDesignAlertObjType(NumDesignAlerts)
        mvarDesignAlertSetID(NumDesignAlerts) = DASetID
        mvarDesignAlertVersion(NumDesignAlerts) = DASetVersion
        mvarDesignAlertObjType(NumDesignAlerts) = DASetObjType

    End Sub


End Class
