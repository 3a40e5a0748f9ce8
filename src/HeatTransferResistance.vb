' Holds one heat-transfer resistance of a pipe and moves it to and from a comma-separated record.
' Its type, 1 to 6, selects surface convection, one of four insulation types, or convection to
' fluid. BuildData writes the record and ParseData reads it back in the same field order, so
' CopyMeFrom duplicates another resistance by passing one into the other. Thickness and its units
' are kept twice, as input values and as solver values: the input setters overwrite the solver
' copies and recompute feet, while the solver setters change only the solver side.
' IsHTResistanceDefined checks that the fields a type needs are positive or can be found, and
' BuildConfigScenarioData merges a scenario record with its parent record field by field.
Option Strict Off
Option Explicit On
Friend Class HeatTransferResistance
    ' Indexes of a pipe's HTResistance(): 1 is the internal film, 2 to 5 the layers outward, 6 the ambient film.
    Friend Const OUTER_LAYER_1 As Integer = 2, OUTER_LAYER_2 As Integer = 3, OUTER_LAYER_3 As Integer = 4, OUTER_LAYER_4 As Integer = 5, AMBIENT_FILM As Integer = 6
    ''' <summary>
    ''' Selects the record layout and the checks: 1 is surface convection, 2 to 5 insulation, 6
    ''' convection to fluid. It is 0 after construction, for which BuildData writes only three
    ''' fields and IsHTResistanceDefined returns True.
    ''' </summary>
    Friend ResistanceType As Integer
    Friend Applied As Integer
    Private mvarThickness As Single
    Friend HTAreaRatio As Single
    ''' <summary>
    ''' With 0, the numeric Conductivity or ConvectionCoeff is used and checked. Any other value
    ''' means a named source in ConductivitySourceName, and for insulation types ParseData then
    ''' clears Conductivity to 0.
    ''' </summary>
    Friend ConductivitySourceType As Integer
    ''' <summary>
    ''' Writing this field directly bypasses the ConductivitySourceName setter and leaves
    ''' SolverConductivitySourceName unchanged.
    ''' </summary>
    Friend mvarConductivitySourceName As String 'as of version 3
    Friend Conductivity As Single
    Friend Density As Single 'not stored in database; used during solve after puddle code determined;
    Friend SpecificHeat As Single 'not stored in database; used during solve after puddle code determined;
    Friend ConvectionCoeff As Single
    Private mvarThicknessUnits As String
    Private mvarThicknessFeet As Single
    ''' <summary>
    ''' Only 0 and -1 are assigned here. With -1, BuildData writes an insulation thickness as a
    ''' negative number, and ParseData turns that back into the flag for types 3 to 5.
    ''' </summary>
    Friend InternalResistanceFlag As Integer 'negative cumulative resistance for R<n>, values in Rint variable and positive everything else
    'these Solver Variables are read in from older databases that did not have a thickness input & units
    Private mvarSolverThickness As Single
    Private mvarSolverThicknessUnits As String
    Private mvarSolverThicknessFeet As Single
    Friend SolverConductivitySourceName As String 'as of Fathom 4.1;
    ''' <summary>
    ''' Set to 2 by the constructor and not changed by ParseData. At 2 or more, BuildData writes the
    ''' two extra fields of type 6.
    ''' </summary>
    Private mvarVersion As Integer

    ''' <summary>
    ''' Returns False when any field that the resistance type needs is unusable. Every check runs,
    ''' so a later passing check does not undo an earlier failure. Type 1 needs a positive area
    ''' ratio and, with source type 0, a positive convection coefficient. Types 2 to 5 need a
    ''' positive thickness and area ratio, plus a positive conductivity or, for types 3 to 5, a
    ''' source name found by InsulationDatabaseExists. Type 6 needs a positive area ratio and either
    ''' a positive conductivity for a buried pipe or the type-1 coefficient rule.
    ''' </summary>
    Friend Function IsHTResistanceDefined(ByRef LocalHeatTransferModel As HT) As Boolean

        If EXE_Mode Then On Error GoTo ErrHandler

        If Not Applied Then
            IsHTResistanceDefined = True
            Exit Function
        End If

        ' Starting from True means a type that matches no case, including 0, passes.
        IsHTResistanceDefined = True
        Select Case ResistanceType
            Case 1 'surface convection
                If HTAreaRatio <= 0 Then
                    IsHTResistanceDefined = False
                End If
                If ConductivitySourceType = 0 And ConvectionCoeff <= 0 Then
                    IsHTResistanceDefined = False
                End If
            Case 2, 3, 4, 5 'insulation
                If Thickness <= 0 Then 'this test is done only once here; test below might fail because user needs to select material
                    IsHTResistanceDefined = False
                End If
                If HTAreaRatio <= 0 Then
                    IsHTResistanceDefined = False
                End If
                If ConductivitySourceType = 0 Then
                    If Conductivity <= 0 Then
                        IsHTResistanceDefined = False
                    End If
                Else
                    ' And does not short-circuit, so InsulationDatabaseExists is called here for
                    ' every non-zero source type, even for type 2, which no database rule rejects.
                    If Not InsulationDatabaseExists(ConductivitySourceName) And ResistanceType >= 3 And ConductivitySourceType = 2 Then
                        IsHTResistanceDefined = False 'checks if R3 or R4 has user-defined user database entry
                    Else
                        If ResistanceType >= 3 And ConductivitySourceType = 1 Then
                            ' Source type 1 is looked up by the text that
                            ' GetEndParentheticalString takes from the name; source type 2 is
                            ' looked up by the whole name.
                            Dim IName As String : IName = GetEndParentheticalString(ConductivitySourceName)
                            If Not InsulationDatabaseExists(IName) Then 'checks if R3 or R4 has built-in database entry
                                IsHTResistanceDefined = False
                            End If
                        End If
                    End If
                End If
            Case 6 'convection to fluid
                If HTAreaRatio <= 0 Then
                    IsHTResistanceDefined = False
                End If
                ' A buried pipe judges this resistance by Conductivity; other models use the
                ' convection coefficient when the source type is 0.
                If LocalHeatTransferModel = HT.BuriedPipe Then
                    If Conductivity <= 0 Then
                        IsHTResistanceDefined = False
                    End If
                Else
                    If ConductivitySourceType = 0 And ConvectionCoeff <= 0 Then
                        IsHTResistanceDefined = False
                    End If
                End If
        End Select

        Exit Function

' On an error in EXE_Mode the message is shown and the function returns whatever value it held
' when the error occurred.
ErrHandler:
        MsgBox("Program error in IsHTResistanceDefined." & vbCrLf & vbCrLf & "Error number = " & ErrorToString())
    End Function

    ''' <summary>
    ''' Returns the input or the solver thickness in feet according to diaChangeType, with the
    ''' solver value as the default; a value matching neither case returns 0. Both values stay 0
    ''' until a thickness and recognised units have been set.
    ''' </summary>
    Friend ReadOnly Property ThicknessFeet(Optional ByVal diaChangeType As diaChangeEnum = diaChangeEnum.diaSolver) As Single
        Get
            Select Case diaChangeType
                Case diaChangeEnum.diaInput
                    ThicknessFeet = mvarThicknessFeet
                Case diaChangeEnum.diaSolver
                    ThicknessFeet = mvarSolverThicknessFeet
            End Select
        End Get
    End Property
    Friend Property ThicknessUnits() As String
        Get
            ThicknessUnits = mvarThicknessUnits
        End Get
        Set(ByVal UnitsString As String)
            ' An unchanged string returns at once, so feet are recomputed only when the units
            ' actually change.
            If UnitsString = mvarThicknessUnits Then Exit Property
            mvarThicknessUnits = UnitsString
            ' Setting input units also overwrites the solver units. When UnitsExist rejects the
            ' string, both feet values keep their previous numbers.
            mvarSolverThicknessUnits = mvarThicknessUnits
            If UnitsExist(mvarThicknessUnits) Then
                ' E.g. a thickness of 2 with a Convert_To_Feet factor of 0.5 gives 1 foot for both
                ' the input and the solver value.
                mvarThicknessFeet = mvarThickness * Convert_To_Feet(mvarThicknessUnits)
                mvarSolverThicknessFeet = mvarThicknessFeet
            End If
        End Set
    End Property

    Friend Property Thickness() As Single
        Get
            Thickness = mvarThickness
        End Get
        Set(ByVal NewInput As Single)
            If NewInput = mvarThickness Then Exit Property
            mvarThickness = NewInput

            ' A changed input thickness replaces the solver thickness, so a solver value read from
            ' older data survives only until the input thickness changes.
            mvarSolverThickness = mvarThickness
            ' Feet are computed only once the units are recognised. Setting the units afterwards
            ' through ThicknessUnits fills them in, so either order of the two setters gives the
            ' same result.
            If UnitsExist(mvarThicknessUnits) Then
                mvarThicknessFeet = mvarThickness * Convert_To_Feet(mvarThicknessUnits)
                mvarSolverThicknessFeet = mvarThicknessFeet
            End If
        End Set
    End Property

    ''' <summary>
    ''' The solver-side setters change only the solver copies and leave the input thickness, units
    ''' and feet untouched.
    ''' </summary>
    Friend Property SolverThicknessUnits() As String
        Get
            SolverThicknessUnits = mvarSolverThicknessUnits
        End Get
        Set(ByVal UnitsString As String)
            If UnitsString = mvarSolverThicknessUnits Then Exit Property
            mvarSolverThicknessUnits = UnitsString
            If UnitsExist(mvarSolverThicknessUnits) Then
                mvarSolverThicknessFeet = mvarSolverThickness * Convert_To_Feet(mvarSolverThicknessUnits)
            End If
        End Set
    End Property

    Friend Property SolverThickness() As Single
        Get
            SolverThickness = mvarSolverThickness
        End Get
        Set(ByVal Value As Single)
            If Value = mvarSolverThickness Then Exit Property
            ' The new value is stored only if the current solver units are recognised, so the
            ' solver units must be set before the solver thickness.
            If UnitsExist(mvarSolverThicknessUnits) Then
                mvarSolverThickness = Value
                mvarSolverThicknessFeet = mvarSolverThickness * Convert_To_Feet(mvarSolverThicknessUnits)
            End If
        End Set
    End Property

    Friend Property ConductivitySourceName() As String
        Get
            ConductivitySourceName = mvarConductivitySourceName
        End Get
        Set(ByVal Value As String)
            ' Every assignment through this property also resets the solver name to the same text.
            mvarConductivitySourceName = Value
            SolverConductivitySourceName = mvarConductivitySourceName
        End Set
    End Property

    ''' <summary>
    ''' Copies another resistance by serialising it with BuildData and parsing the result from
    ''' position 1, so only the fields BuildData writes are taken over. Density, SpecificHeat, the
    ''' units strings and the version keep the values they had here. Thickness is set through its
    ''' property, so the solver thickness follows it and feet are computed with this object's units.
    ''' </summary>
    Friend Sub CopyMeFrom(ByRef OtherHTResistanceObj As HeatTransferResistance)

        If EXE_Mode Then On Error GoTo ErrHandler

        'This procedure used during "link to parent" action

        Dim OtherData As String : OtherData = OtherHTResistanceObj.BuildData()
        Dim itemp As Integer : itemp = 1
        ParseData(OtherData, itemp)

        Exit Sub

ErrHandler:
        MsgBox("Program error in CopyMeFrom." & vbCrLf & vbCrLf & "Error number = " & ErrorToString(), MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "Program Error")
    End Sub

    ''' <summary>
    ''' Builds the merged record for one resistance from a scenario string and its parent string. It
    ''' reads both in step from IPos and ParentPos, which are advanced past this resistance for the
    ''' caller. The returned text has a comma before each field, including the first.
    ''' OverallDataSource is only ever set to datasourceScenario and never reset, so the result
    ''' accumulates over calls.
    ''' </summary>
    Friend Function BuildConfigScenarioData(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef ParentPos As Integer, ByRef ParentString As String, ByRef SepType As Integer, ByRef OverallDataSource As datasourceEnum, ByRef ScenarioName As String, Optional ByRef OnlyExamineScenarioFlag As Integer = 0) As String

        'works for heat transfer resistance on data element array (0) only;

        If EXE_Mode Then On Error GoTo ErrHandler

        Dim TempString As String : TempString = ""
        Dim IType, IAppliedFlag, ILimit, ISaveResType, ISaveAppliedFlag As Integer
        Dim IParentType, ParentAppliedFlag, ParentSkip, ParentLimit As Integer
        Dim IDataSource As datasourceEnum : IDataSource = datasourceEnum.datasourceParent
        Dim ITempDataSource As datasourceEnum
        Dim DataText As String
        Dim ParentText As String
        Dim TempOriginFlag As Integer
        Dim ITemp As Integer

        ' With OnlyExamineScenarioFlag 1 the parent is not read: the scenario fields are copied as
        ' they are and the data are marked as coming from the scenario.
        If OnlyExamineScenarioFlag = 1 Then

            GetStringData(ScenarioString, IPos, SepType, DataText, ISaveAppliedFlag)
            TempString = TempString & "," & DataText 'resistance type
            ISaveResType = CInteger(DataText)
            GetStringData(ScenarioString, IPos, SepType, DataText, ISaveAppliedFlag)
            TempString = TempString & "," & DataText 'applied flag
            IAppliedFlag = CInteger(DataText)
            ' ILimit is the position of the last field for the type and matches the counts
            ' BuildData writes. E.g. type 2 has 7 fields, so the loop copies fields 3 to 7; type 6
            ' has 6 fields when the second field is 1 and 8 otherwise.
            Select Case ISaveResType
                Case 1
                    ILimit = 6
                Case 2, 3, 4, 5
                    ILimit = 7
                Case 6
                    If IAppliedFlag = 1 Then
                        ILimit = 6
                    Else
                        ILimit = 8
                    End If
            End Select
            For IType = 3 To ILimit
                GetStringData(ScenarioString, IPos, SepType, DataText, ISaveAppliedFlag)
                TempString = TempString & "," & DataText
            Next IType
            If ActionType = 4 Then
                PipeObj(0).SetDataOrigin(TempOriginFlag, ScenarioName)
            End If
            IDataSource = datasourceEnum.datasourceScenario
            OverallDataSource = datasourceEnum.datasourceScenario
            BuildConfigScenarioData = TempString

            Exit Function

        End If

        'scenario string
        GetStringData(ScenarioString, IPos, SepType, DataText, ISaveAppliedFlag)

        'parent string
        GetStringData(ParentString, ParentPos, SepType, ParentText, ParentSkip)

        ' A non-zero ISaveAppliedFlag from the scenario read makes the parent's type win.
        If ISaveAppliedFlag <> 0 Then
            IType = CInteger(ParentText)
        Else
            IType = CInteger(DataText)
        End If
        IParentType = CInteger(ParentText)
        TempString = TempString & "," & CDecimalWrite(CStr(IType))
        If ISaveAppliedFlag <> 0 Then
            IType = CInteger(ParentText)
        Else
            IType = CInteger(DataText)
        End If
        IParentType = CInteger(ParentText)
        'applied flag
        GetStringData(ScenarioString, IPos, SepType, DataText, ISaveAppliedFlag)
        ' The same flag forces the scenario's second field to 1.
        If ISaveAppliedFlag <> 0 Then
            DataText = "1"
        End If
        GetStringData(ParentString, ParentPos, SepType, ParentText, ParentSkip)
        ISaveResType = Math.Abs(CInteger(DataText))
        ParentAppliedFlag = CInteger(ParentText)
        ' When the parent's second field is greater than the scenario's, the parent's value is
        ' written; e.g. parent 2 against scenario 1 writes 2.
        If ParentAppliedFlag > ISaveResType Then 'linked applied flags - scenario data automatically updates to match program data
            TempString = TempString & "," & ParentText
        Else
            TempString = TempString & "," & DataText
        End If
        Select Case IType
            Case 1
                ILimit = 6
            Case 2, 3, 4, 5
                ILimit = 7
            Case 6
                If ISaveResType = 1 Then
                    ILimit = 6
                Else
                    ILimit = 8
                End If
        End Select
        Select Case IParentType
            Case 1
                ParentLimit = 6
            Case 2, 3, 4, 5
                ParentLimit = 7
            Case 6
                If ParentAppliedFlag = 1 Then
                    ParentLimit = 6
                Else
                    ParentLimit = 8
                End If
        End Select
        ' A different type, or a scenario second field above the parent's, means the layouts can
        ' differ. The scenario fields are then copied whole, and the parent fields are read only
        ' to move ParentPos past this resistance.
        If IType <> IParentType Or ISaveResType > ParentAppliedFlag Then
            For ITemp = 3 To ILimit
                'scenario
                GetStringData(ScenarioString, IPos, SepType, DataText, ISaveAppliedFlag)
                TempString = TempString & "," & DataText
            Next ITemp
            For ITemp = 3 To ParentLimit
                'parent
                GetStringData(ParentString, ParentPos, SepType, ParentText, ParentSkip)
            Next
            If ActionType = 4 Then
                PipeObj(0).SetDataOrigin(TempOriginFlag, ScenarioName)
            End If
            IDataSource = datasourceEnum.datasourceScenario
        Else
            ' Otherwise the fields are compared in pairs through CompareDataString, which is
            ' passed TempString and both data-source variables.
            If ParentAppliedFlag > ISaveResType Then
                For ITemp = 3 To ILimit
                    GetStringData(ScenarioString, IPos, SepType, DataText, ISaveAppliedFlag)
                    GetStringData(ParentString, ParentPos, SepType, ParentText, ParentSkip)
                    CompareDataString(ActionType, TempString, DataText, ParentText, ITempDataSource, IDataSource, ISaveAppliedFlag, ParentSkip, 0)
                Next
                ' When the parent's second field is larger, the parent has more fields than the
                ' scenario, e.g. 8 against 6, and fields 7 and 8 are taken straight from the
                ' parent.
                For ITemp = ILimit + 1 To ParentLimit
                    GetStringData(ParentString, ParentPos, SepType, ParentText, ParentSkip)
                    TempString = TempString & "," & ParentText
                Next
            Else
                For ITemp = 3 To ILimit
                    GetStringData(ScenarioString, IPos, SepType, DataText, ISaveAppliedFlag)
                    GetStringData(ParentString, ParentPos, SepType, ParentText, ParentSkip)
                    CompareDataString(ActionType, TempString, DataText, ParentText, ITempDataSource, IDataSource, ISaveAppliedFlag, ParentSkip, 0)
                Next
            End If
        End If
        If IDataSource = datasourceEnum.datasourceScenario Then
            OverallDataSource = datasourceEnum.datasourceScenario
        End If
        BuildConfigScenarioData = TempString

        Exit Function

ErrHandler:
        MsgBox("Program error in HeatTransferResistance.BuildConfigScenarioData." & vbCrLf & vbCrLf & "Error number = " & ErrorToString(), MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "Program Error")
    End Function

    ''' <summary>
    ''' Writes the resistance as comma-separated text: type, version and applied flag, then the
    ''' fields of its type in the order ParseData reads them. Numbers pass through ToSTR and
    ''' CDecimalWrite. A named conductivity source is written as its trimmed name in place of the
    ''' conductivity.
    ''' </summary>
    Friend Function BuildData() As String

        Dim StrData As New System.Text.StringBuilder

        StrData.Append(CDecimalWrite(ToSTR(ResistanceType)))
        StrData.Append("," & CDecimalWrite(ToSTR(mvarVersion)))
        StrData.Append("," & CDecimalWrite(ToSTR(Applied)))
        Select Case ResistanceType
            Case 1 'surface convection
                StrData.Append("," & CDecimalWrite(ToSTR(HTAreaRatio)))
                StrData.Append("," & CDecimalWrite(ToSTR(ConductivitySourceType)))
                StrData.Append("," & CDecimalWrite(ToSTR(ConvectionCoeff)))
            Case 2, 3, 4, 5 'insulation
                ' With InternalResistanceFlag -1 the thickness is stored negated so that ParseData
                ' can restore the flag. A zero thickness, whose negation would still be 0, is
                ' written as the value of GetSpecialOutputFlags(3, False) instead.
                If InternalResistanceFlag = -1 Then
                    If Thickness = 0 Then
                        StrData.Append("," & CDecimalWrite(ToSTR(GetSpecialOutputFlags(3, False))))
                    Else
                        StrData.Append("," & CDecimalWrite(ToSTR(-1.0 * Thickness)))
                    End If
                Else
                    StrData.Append("," & CDecimalWrite(ToSTR(Thickness)))
                End If
                StrData.Append("," & CDecimalWrite(ToSTR(HTAreaRatio)))
                StrData.Append("," & CDecimalWrite(ToSTR(ConductivitySourceType)))
                If ConductivitySourceType = 0 Then
                    StrData.Append("," & CDecimalWrite(ToSTR(Conductivity)))
                Else
                    'output name as of version 3
                    StrData.Append("," & mvarConductivitySourceName.Trim)
                End If
            Case 6 'convection to fluid
                StrData.Append("," & CDecimalWrite(ToSTR(Thickness)))
                StrData.Append("," & CDecimalWrite(ToSTR(HTAreaRatio)))
                StrData.Append("," & CDecimalWrite(ToSTR(ConvectionCoeff)))
                ' The source type and conductivity of type 6 are written only from version 2 on,
                ' and ParseData reads them under the same test.
                If mvarVersion >= 2 Then
                    StrData.Append("," & CDecimalWrite(ToSTR(ConductivitySourceType)))
                    StrData.Append("," & CDecimalWrite(ToSTR(Conductivity)))
                End If
        End Select

        BuildData = StrData.ToString

    End Function

    ''' <summary>
    ''' Sets the defaults of a new resistance: type 0, unapplied, area ratio 1, zeros for the
    ''' numeric inputs, and "None" for the names and units. Thickness is assigned through its
    ''' property, which returns at once because the value equals the stored 0.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        ResistanceType = 0
        Applied = 0
        Thickness = 0
        HTAreaRatio = 1
        ConductivitySourceType = 0
        mvarConductivitySourceName = "None"
        SolverConductivitySourceName = "None"
        mvarThicknessUnits = "None"
        mvarSolverThicknessUnits = "None"
        Conductivity = 0
        ConvectionCoeff = 0
        InternalResistanceFlag = 0
        mvarVersion = 2 'this version introduced cylindrical convection model variables into output file (new SS HT model)
    End Sub
    Friend Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Reads one resistance record starting at IPos and leaves IPos after its last field, so a
    ''' caller can read records one after another. Fields are read in BuildData's order. The version
    ''' field only decides whether type 6 reads two more fields; it is not kept in mvarVersion.
    ''' </summary>
    Friend Sub ParseData(ByRef DataString As String, ByRef IPos As Integer, Optional ByRef OrigFileAppNum As appNumbers = appNumbers.appNumberCurrent, Optional ByRef OrigFileVer As Single = 0)

        Dim ISeparatorType As Integer = 0
        Dim ISaveAppliedFlag As Integer
        Dim ISave As Integer

        GetIntegerData(DataString, IPos, ISeparatorType, ISave, ISaveAppliedFlag)
        ResistanceType = ISave

        Dim ThicknessTemp As Single
        Dim ConductivitySourceNameTemp As String
        Dim ISaveVersion As Integer
        GetIntegerData(DataString, IPos, ISeparatorType, ISaveVersion, ISaveAppliedFlag)
        GetIntegerData(DataString, IPos, ISeparatorType, Applied, ISaveAppliedFlag)
        Select Case ResistanceType
            Case 1 'surface convection
                GetSingleData(DataString, IPos, ISeparatorType, HTAreaRatio, ISaveAppliedFlag)
                GetIntegerData(DataString, IPos, ISeparatorType, ConductivitySourceType, ISaveAppliedFlag)
                GetSingleData(DataString, IPos, ISeparatorType, ConvectionCoeff, ISaveAppliedFlag)
                If ConvectionCoeff < 0 And ConductivitySourceType = 1 Then 'make convection default when problem opened up - only if thermal conductivity material is not default
                    ConvectionCoeff = 0
                End If
            Case 2, 3, 4, 5 'insulation
                GetSingleData(DataString, IPos, ISeparatorType, ThicknessTemp, ISaveAppliedFlag)
                ' Setting Thickness through the property also sets the solver thickness and
                ' recomputes feet if the units are recognised. A negative value is first set as
                ' read and then replaced below, which recomputes feet again.
                Thickness = ThicknessTemp
                GetSingleData(DataString, IPos, ISeparatorType, HTAreaRatio, ISaveAppliedFlag)
                GetIntegerData(DataString, IPos, ISeparatorType, ConductivitySourceType, ISaveAppliedFlag)
                ' Source type 0 carries a number and resets the name to None; any other source
                ' type carries a name and clears Conductivity.
                If ConductivitySourceType = 0 Then
                    GetSingleData(DataString, IPos, ISeparatorType, Conductivity, ISaveAppliedFlag)
                    ConductivitySourceName = "None"
                Else
                    GetStringData(DataString, IPos, ISeparatorType, ConductivitySourceNameTemp, ISaveAppliedFlag, True)
                    ConductivitySourceName = ConductivitySourceNameTemp
                    Conductivity = 0
                End If
                ' Only types 3 to 5 turn a negative thickness back into the flag. E.g. -0.5 gives
                ' Thickness 0.5 and InternalResistanceFlag -1, and the GetSpecialOutputFlags(3,
                ' False) value gives Thickness 0 with the same flag.
                If ResistanceType > 2 Then 'heat transfer insulation
                    If Thickness < 0 Then
                        InternalResistanceFlag = -1 'negative cumulative resistance for R<n>, values in Rint variable and positive everything else
                        If Thickness = GetSpecialOutputFlags(3, False) Then
                            Thickness = 0
                        Else
                            Thickness = -1.0 * Thickness 'switch back to positive
                        End If
                    Else
                        InternalResistanceFlag = 0
                    End If
                End If
            Case 6 'convection to fluid
                GetSingleData(DataString, IPos, ISeparatorType, ThicknessTemp, ISaveAppliedFlag)
                Thickness = ThicknessTemp
                GetSingleData(DataString, IPos, ISeparatorType, HTAreaRatio, ISaveAppliedFlag)
                GetSingleData(DataString, IPos, ISeparatorType, ConvectionCoeff, ISaveAppliedFlag)
                ' Type 6 records from version 2 on hold the source type and conductivity; older
                ' records leave those fields as they were.
                If ISaveVersion >= 2 Then
                    GetIntegerData(DataString, IPos, ISeparatorType, ConductivitySourceType, ISaveAppliedFlag)
                    GetSingleData(DataString, IPos, ISeparatorType, Conductivity, ISaveAppliedFlag)
                    ConductivitySourceName = "None"
                End If
        End Select

    End Sub
End Class
