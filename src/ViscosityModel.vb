''' <summary>
''' Holds a fluid's viscosity model number, the constants and units the user entered for it, and
''' optional NSL correction data, and turns them into solver values and a comma-separated text
''' record. Setting chb picks the model, fixes how many constants it has and resizes the constant
''' arrays. Setting any constant or unit then recomputes the solver fields through
''' UpdateNonNewtonianConstants. BuildData writes the record and ParseData reads it back in the same
''' field order; CopyMeFrom chains the two to copy an object. BuildConfigScenarioData walks a
''' scenario record and a parent record of that layout side by side and returns a merged record,
''' while GetViscText and the stock-text functions map index numbers to display names.
''' </summary>
Friend Class ViscosityModel

    ''' <summary>
    ''' Model number. It is changed only through chb, so the constant count and the arrays always
    ''' match it.
    ''' </summary>
    Private mvarViscosityModel As Integer
    ''' <summary>
    ''' Sets how much NSL data the record carries for models 3, 4 and 8. At 0 there is none. At 1 or
    ''' more there are four scalars plus the data set. At 2 or more the raw data type and
    ''' NSLConstant2 follow as well.
    ''' </summary>
    Friend PulpType As Integer
    ''' <summary>
    ''' Derived by chb from the model: 0 for model 0 and unlisted models, 1 for model 2, 2 for
    ''' models 1, 3 and 4, and 3 for model 8.
    ''' </summary>
    Private mvarNumViscosityConstants As Integer
    ''' <summary>
    ''' Used from index 1 up to the count. ReDim(n) also creates slot 0, which stays unused. The
    ''' array is Nothing when the count is 0.
    ''' </summary>
    Private mvarViscosityConstant() As Single
    ''' <summary>
    ''' Unit text for the constant at the same index. UpdateNonNewtonianConstants uses it to choose
    ''' the conversion and skips constants whose unit fails UnitsExist.
    ''' </summary>
    Private mvarViscosityConstantUnits() As String

    'Non Newtonian Solver Constants
    Friend SyBinghamSolver As Single
    ''' <summary>
    ''' These seven solver values are derived. Each constant or unit change zeroes all of them and
    ''' refills only those of the active model, so any direct write is lost at the next change.
    ''' </summary>
    Friend RcBinghamSolver As Single
    Friend KPowerLawSolver As Single
    Friend nPowerLawSolver As Single
    Friend KHerschelBulkleySolver As Single
    Friend nHerschelBulkleySolver As Single
    Friend SyHerschelBulkleySolver As Single

    Friend NSLData As RawDataSet  'data for consistency index vs solids
    Friend NSLDataUsed As Integer 'are you using Newtonian Slope data (1 = yes)
    Friend NSLConstant0 As Single 'slope correction constant for n=1->10% vol.
    Friend NSLConstant1 As Single 'slope correction constant for n=2,3,4->10% v.
    Friend NSLConstant2 As Single 'curvature correction factor for power law (Doering)
    ''' <summary>
    ''' Serialized right after NSLConstant1 and before the NSL data set.
    ''' </summary>
    Friend NSLSlopeConstant As Single
    Friend NSLRawDataType As Integer '0=consistency index, 1=slope
    ''' <summary>
    ''' The constructor sets this to 2 and nothing in this class changes it. It becomes PulpType
    ''' whenever chb selects model 3, 4 or 8, and when a loaded record gives a PulpType of 0 or
    ''' less.
    ''' </summary>
    Private mvarNSLDataVer As Integer

    ''' <summary>
    ''' Setting the model redimensions the arrays without Preserve, so every constant and unit is
    ''' cleared, even when the same model number is set again. Set the model first and the constants
    ''' after it.
    ''' </summary>
    Friend Property chb() As Integer
        Get
            chb = mvarViscosityModel
        End Get
        Set(ByVal Value As Integer)
            mvarViscosityModel = Value
            Select Case mvarViscosityModel
                Case 0          'Newtonian
                    mvarNumViscosityConstants = 0
                Case 4          'Bingham Plastic--2 constants (Rc,Sy)
                    mvarNumViscosityConstants = 2
                Case 3          'Power law--2 constants (K,n)
                    mvarNumViscosityConstants = 2
                Case 2
                    mvarNumViscosityConstants = 1
                Case 1
                    mvarNumViscosityConstants = 2
                Case 8
                    mvarNumViscosityConstants = 3
                Case Else
                    mvarNumViscosityConstants = 0
            End Select
            ' For example, chb = 4 gives PulpType 2 (the constructor value of mvarNSLDataVer),
            ' while chb = 1 gives PulpType 0 because only models 3, 4 and 8 carry NSL data.
            If (mvarViscosityModel = 3 Or mvarViscosityModel = 4 Or mvarViscosityModel = 8) Then PulpType = mvarNSLDataVer Else PulpType = 0
            If mvarNumViscosityConstants > 0 Then
                ReDim mvarViscosityConstant(mvarNumViscosityConstants)
                ReDim mvarViscosityConstantUnits(mvarNumViscosityConstants)
            Else
                mvarViscosityConstant = Nothing
                mvarViscosityConstantUnits = Nothing
            End If
        End Set
    End Property
    Friend ReadOnly Property NumViscosityConstants() As Integer
        Get
            NumViscosityConstants = mvarNumViscosityConstants
        End Get
    End Property
    ''' <summary>
    ''' This is the default property, so obj(i) reads constant i. An index outside the array raises
    ''' an error, and so does any index after chb has chosen a model with no constants, because the
    ''' array is then Nothing.
    ''' </summary>
    Default Friend Property ViscosityConstant(ByVal Index As Integer) As Single
        Get
            ViscosityConstant = mvarViscosityConstant(Index)
        End Get
        Set(ByVal Value As Single)
            ' Updating after every single write keeps the solver fields current, but a constant
            ' written before its unit is converted with the old unit text until the unit is set.
            mvarViscosityConstant(Index) = Value
            Call UpdateNonNewtonianConstants()
        End Set
    End Property
    Friend Property ViscosityConstantUnits(ByVal Index As Integer) As String
        Get
            ViscosityConstantUnits = mvarViscosityConstantUnits(Index)
        End Get
        Set(ByVal Value As String)
            mvarViscosityConstantUnits(Index) = Value
            Call UpdateNonNewtonianConstants()
        End Set
    End Property
    ''' <summary>
    ''' Field order: model number; then, for any nonzero model, PulpType, the constant count, and a
    ''' value,unit pair for each constant; then, for models 3, 4 and 8 only, the NSL block sized by
    ''' PulpType. ParseData and BuildConfigScenarioData read exactly this order, so any change here
    ''' must be made in both.
    ''' </summary>
    Friend Function BuildData() As String
        Dim VarString As New System.Text.StringBuilder
        Dim OutString As String

        OutString = ""

        ' A Newtonian model (0) produces a record that is only the model number.
        VarString.Append(CommonStrings.ToSTR(mvarViscosityModel))

        If mvarViscosityModel <> 0 Then
            VarString.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(PulpType)))   ' added 9/29/2009 to pick the correct data
            VarString.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(mvarNumViscosityConstants)))

            For I As Integer = 1 To mvarNumViscosityConstants
                VarString.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(mvarViscosityConstant(I))))
                ' Unit text is written as it is, without CDecimalWrite, unlike the numeric fields.
                VarString.Append("," & mvarViscosityConstantUnits(I))
            Next I

            If mvarViscosityModel = 3 Or mvarViscosityModel = 4 Or mvarViscosityModel = 8 Then    ' power law or bingham plastic
                ' With PulpType 0 the NSL block is left out entirely. ParseData then cannot read
                ' it and replaces PulpType with mvarNSLDataVer.
                If PulpType > 0 Then        'if pulpe type = 0, then don't save your data
                    VarString.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(NSLDataUsed)))
                    VarString.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(NSLConstant0)))
                    VarString.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(NSLConstant1)))
                    VarString.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(NSLSlopeConstant)))

                    ' The data set text is appended here without a leading comma.
                    VarString.Append(NSLData.BuildDataSetData(False))
                End If

                ' PulpType >= 2 implies PulpType > 0, so these two fields always come after the
                ' data set, matching the nesting in ParseData.
                If PulpType >= 2 Then
                    VarString.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(NSLRawDataType)))
                    VarString.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(NSLConstant2)))
                End If

            End If
        End If

        OutString = VarString.ToString

        BuildData = OutString

    End Function

    ''' <summary>
    ''' Reads one record in the BuildData layout starting at IPos. Because IPos is passed ByRef and
    ''' ends past the last field read, the caller can go on to parse the next item from the same
    ''' string.
    ''' </summary>
    Friend Sub ParseData(ByRef DataString As String, ByRef IPos As Integer)

        Dim SepType As Integer
        Dim Valueread As Single
        Dim ItemsParsed As Integer
        Dim ReadInteger As Integer
        Dim I As Integer
        Dim varstring As String

        SepType = GlobalDeclarations.sepTypeEnum.sepTypeComma 'comma

        Call ModelFileRead_Mod.GetIntegerData(DataString, IPos, SepType, ReadInteger, ItemsParsed)
        ' Going through chb sizes the arrays, sets the constant count and sets a default PulpType
        ' before the rest of the record is read.
        Me.chb = ReadInteger

        If mvarViscosityModel <> 0 Then

            ' The PulpType stored in the record overwrites the default that chb just set.
            Call ModelFileRead_Mod.GetIntegerData(DataString, IPos, SepType, PulpType, ItemsParsed)

            ' The stored count is read only to step past it. The loop below uses the count that
            ' chb derived from the model number.
            Call ModelFileRead_Mod.GetIntegerData(DataString, IPos, SepType, ReadInteger, ItemsParsed)

            For I = 1 To mvarNumViscosityConstants
                Call ModelFileRead_Mod.GetSingleData(DataString, IPos, SepType, Valueread, ItemsParsed)
                ' Each index sets the value and then the unit, and every set reruns
                ' UpdateNonNewtonianConstants. Once the last unit is set, the solver fields
                ' reflect the whole record.
                Me.ViscosityConstant(I) = Valueread
                Call ModelFileRead_Mod.GetStringData(DataString, IPos, SepType, varstring, ItemsParsed, True)
                Me.ViscosityConstantUnits(I) = varstring
            Next I

            If mvarViscosityModel = 3 Or mvarViscosityModel = 4 Or mvarViscosityModel = 8 Then    ' power law or bingham plastic
                If PulpType > 0 Then
                    Call ModelFileRead_Mod.GetIntegerData(DataString, IPos, SepType, NSLDataUsed, ItemsParsed)
                    Call ModelFileRead_Mod.GetSingleData(DataString, IPos, SepType, NSLConstant0, ItemsParsed)
                    Call ModelFileRead_Mod.GetSingleData(DataString, IPos, SepType, NSLConstant1, ItemsParsed)
                    Call ModelFileRead_Mod.GetSingleData(DataString, IPos, SepType, NSLSlopeConstant, ItemsParsed)
                    ' The data set parses its own fields from IPos and advances IPos past them.
                    Call Me.NSLData.ParseDataSetData(DataString, IPos, False)

                    If (PulpType >= 2) Then
                        Call ModelFileRead_Mod.GetSingleData(DataString, IPos, SepType, NSLRawDataType, ItemsParsed)
                        Call ModelFileRead_Mod.GetSingleData(DataString, IPos, SepType, NSLConstant2, ItemsParsed)
                    End If

                Else
                    ' For example, a model 3 record saved with PulpType 0 loads with PulpType 2,
                    ' so the next BuildData writes the NSL block using whatever NSL values this
                    ' object already holds.
                    PulpType = mvarNSLDataVer
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Builds one merged record from a scenario record (read at IPos) and a parent record (read at
    ''' ParentPos), both in the BuildData layout. Both positions are advanced past their whole
    ''' record so the caller stays aligned for the next item, whether or not parent fields are used.
    ''' When the model numbers differ, the scenario record is copied and the parent record is
    ''' skipped. When they match, the leading fields are compared one by one and the NSL block is
    ''' taken from the scenario.
    ''' </summary>
    Friend Function BuildConfigScenarioData(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef ParentPos As Integer, ByRef ParentString As String, ByRef SepType As Integer, ByRef OverallDataSource As GlobalDeclarations.datasourceEnum, ByRef ScenarioName As String) As String

        ' In EXE_Mode a run-time error skips to the next statement, so a partly built string can
        ' be returned.
        If (GlobalDeclarations.EXE_Mode) Then On Error Resume Next

        Dim LocalDataString As String = ""
        Dim ScenarioScanString As String
        Dim ParentScanString As String
        Dim NumScenarioConstants As Integer
        Dim NumParentConstants As Integer
        Dim I As Integer
        Dim J As Integer
        Dim ScenarioViscModelType As Integer
        Dim ParentViscModelType As Integer
        Dim ScenarioNumViscConst As Integer
        Dim ParentNumViscConst As Integer
        Dim ScenarioDataSizeType As GlobalDeclarations.datasourceEnum       'determines whether or not the current generic type variable goes into the dataset
        Dim ParentDataSizeType As GlobalDeclarations.datasourceEnum         'this is for the parent - the pipe that originates the data
        Dim ScenarioSizeChngInd As Boolean      'has the current pipe changed size since one of the previous parent pipes
        Dim SlotNumber As Integer
        Dim ScenarioPulpType As Integer
        Dim ParentPulpType As Integer

        ParentDataSizeType = GlobalDeclarations.datasourceEnum.datasourceParent     ' set the default value to parent value
        ScenarioSizeChngInd = False
        ' Slot passed to SetDataOrigin and CompareVariableDataString to identify this item.
        SlotNumber = 26

        ' The item-count outputs of GetStringData land in the NumViscConst variables, which are
        ' then used as flags and as scratch.
        Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, SepType, ScenarioScanString, ScenarioNumViscConst, True)
        Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, SepType, ParentScanString, ParentNumViscConst, True)

        ' CompareDataString handles the model-number field: it adds to LocalDataString and sets
        ' ScenarioDataSizeType, which is tested on the next line.
        Call CommonStrings.CompareDataString(ActionType, LocalDataString, ScenarioScanString, ParentScanString, ScenarioDataSizeType, ParentDataSizeType, ScenarioNumViscConst, ParentNumViscConst, 0)

        If ActionType = 4 And ScenarioDataSizeType = datasourceEnum.datasourceScenario Then GlobalDeclarations.PipeObj(0).SetDataOrigin(SlotNumber, ScenarioName)

        ' Both branches read the scenario model number the same way. Only ScenarioSizeChngInd
        ' depends on whether the scenario field held an item.
        If ScenarioNumViscConst <> 0 Then
            ScenarioViscModelType = CommonNumbers.CInteger(ScenarioScanString, False)        ' get the scenario number
            ScenarioSizeChngInd = True
        Else
            ScenarioViscModelType = CommonNumbers.CInteger(ScenarioScanString, False)   ' get the scenario number
        End If
        ParentViscModelType = CommonNumbers.CInteger(ParentScanString, False)           ' get the parent number

        ' When both records are Newtonian, the result is only what CompareDataString produced, and
        ' OverallDataSource is left unchanged.
        If ScenarioViscModelType = 0 And ParentViscModelType = 0 Then Return LocalDataString
        ' From here the fields after the model number are appended to LocalDataString, each one
        ' prefixed with a comma.

        If ScenarioViscModelType <> ParentViscModelType Then                          ' different model type.....data all comes from the scenario
            ' Models differ, so every scenario field is copied as it is, in BuildData order.
            If ScenarioViscModelType <> 0 Then
                ' I = 2 reads PulpType and I = 3 reads the constant count. The count is still in
                ' ScenarioScanString when the loop ends and is parsed on the next line.
                For I = 2 To 3
                    Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, SepType, ScenarioScanString, ScenarioNumViscConst, True)
                    LocalDataString = LocalDataString & "," & ScenarioScanString

                    If I = 2 Then ScenarioPulpType = CommonNumbers.CInteger(ScenarioScanString, False)
                Next I

                ScenarioNumViscConst = CommonNumbers.CInteger(ScenarioScanString, False)
                ' VB evaluates the For limit once, so reusing ScenarioNumViscConst as the
                ' item-count output inside the loop does not change the number of passes. For
                ' example, a count of 2 copies four fields: value, unit, value, unit.
                For I = 1 To ScenarioNumViscConst
                    For J = 1 To 2
                        Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, SepType, ScenarioScanString, ScenarioNumViscConst, True)
                        LocalDataString = LocalDataString & "," & ScenarioScanString
                    Next J
                Next I

                If ScenarioViscModelType = 3 Or ScenarioViscModelType = 4 Or ScenarioViscModelType = 8 Then
                    ' Mirrors BuildData: four NSL scalars, then the data set, copied only when the
                    ' scenario PulpType is above 0.
                    If ScenarioPulpType > 0 Then
                        'use dataset from the scenario data (0 data)
                        Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, SepType, ScenarioScanString, ScenarioNumViscConst, True)
                        LocalDataString = LocalDataString & "," & ScenarioScanString
                        Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, SepType, ScenarioScanString, ScenarioNumViscConst, True)
                        LocalDataString = LocalDataString & "," & ScenarioScanString
                        Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, SepType, ScenarioScanString, ScenarioNumViscConst, True)
                        LocalDataString = LocalDataString & "," & ScenarioScanString
                        Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, SepType, ScenarioScanString, ScenarioNumViscConst, True)
                        LocalDataString = LocalDataString & "," & ScenarioScanString

                        ' The data set has no fixed field count, so it is parsed into a throwaway
                        ' RawDataSet to move IPos past it, then rebuilt with BuildDataSetData to
                        ' append its text.
                        Dim ScenarioNewtonSlopeData As New RawDataSet 'use today's viscosity information (re-read data)
                        Call ScenarioNewtonSlopeData.ParseDataSetData(ScenarioString, IPos, False)
                        LocalDataString = LocalDataString & ScenarioNewtonSlopeData.BuildDataSetData(False)
                        ScenarioNewtonSlopeData = Nothing
                    End If

                    If ScenarioPulpType >= 2 Then
                        Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, SepType, ScenarioScanString, ScenarioNumViscConst, True)
                        LocalDataString = LocalDataString & "," & ScenarioScanString
                        Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, SepType, ScenarioScanString, ScenarioNumViscConst, True)
                        LocalDataString = LocalDataString & "," & ScenarioScanString
                    End If
                End If
            End If

            ' The parent record is read and discarded, following its own model and PulpType, only
            ' so that ParentPos ends up past it.
            If ParentViscModelType <> 0 Then
                For I = 2 To 3
                    Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, SepType, ParentScanString, ParentNumViscConst, True)
                    If I = 2 Then ParentPulpType = CommonNumbers.CInteger(ParentScanString, False)
                Next I

                ParentNumViscConst = CommonNumbers.CInteger(ParentScanString, False)
                For I = 1 To ParentNumViscConst
                    For J = 1 To 2
                        Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, SepType, ParentScanString, ParentNumViscConst, True)
                    Next J
                Next I
                If ParentViscModelType = 3 Or ParentViscModelType = 4 Or ParentViscModelType = 8 Then
                    If ParentPulpType > 0 Then
                        Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, SepType, ParentScanString, ParentNumViscConst, True)
                        Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, SepType, ParentScanString, ParentNumViscConst, True)
                        Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, SepType, ParentScanString, ParentNumViscConst, True)
                        Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, SepType, ParentScanString, ParentNumViscConst, True)


                        ' The same is done with the parent data set, but nothing from it is
                        ' appended.
                        Dim ParentNewtonSlopeData As New RawDataSet 'use today's viscosity information (re-read data)
                        Call ParentNewtonSlopeData.ParseDataSetData(ParentString, ParentPos, False)
                        ParentNewtonSlopeData = Nothing
                    End If
                    If ParentPulpType >= 2 Then
                        Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, SepType, ParentScanString, ParentNumViscConst, True)
                        Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, SepType, ParentScanString, ParentNumViscConst, True)
                    End If
                End If
            End If

            ' With differing models, the scenario is recorded as the origin of this slot whenever
            ' ActionType is 4, whatever CompareDataString decided.
            If ActionType = 4 Then GlobalDeclarations.PipeObj(0).SetDataOrigin(SlotNumber, ScenarioName)

            ' Forces OverallDataSource to scenario at the end of the function.
            ParentDataSizeType = datasourceEnum.datasourceScenario

        Else    'same model type
            ' Same nonzero model: PulpType and the count are compared one field at a time, and the
            ' constant pairs are handed to CompareVariableDataString.
            If ScenarioViscModelType <> 0 Then
                For I = 2 To 3
                    Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, SepType, ScenarioScanString, ScenarioNumViscConst, True)
                    Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, SepType, ParentScanString, ParentNumViscConst, True)
                    Call CommonStrings.CompareDataString(ActionType, LocalDataString, ScenarioScanString, ParentScanString, ScenarioDataSizeType, ParentDataSizeType, ScenarioNumViscConst, ParentNumViscConst, 0)
                    If I = 2 Then
                        ScenarioPulpType = CommonNumbers.CInteger(ScenarioScanString, False)
                        ParentPulpType = CommonNumbers.CInteger(ParentScanString, False)
                    End If
                Next I

                ' If the scenario count field held an item, the parent count is used; otherwise
                ' the scenario count is used.
                If ScenarioNumViscConst <> 0 Then
                    NumScenarioConstants = CommonNumbers.CInteger(ParentScanString, False)  ' use the parent if it's the same and scenario <> 0
                Else
                    NumScenarioConstants = CommonNumbers.CInteger(ScenarioScanString, False)
                End If

                NumParentConstants = CommonNumbers.CInteger(ParentScanString, False)

                ' Handles the constant pairs (two fields each) from both strings, advancing IPos
                ' and ParentPos and appending the chosen values to LocalDataString.
                Call CommonStrings.CompareVariableDataString(ActionType, 2, SlotNumber, 2, LocalDataString, NumScenarioConstants, IPos, ScenarioString, NumParentConstants, ParentPos, ParentString, SepType, ParentDataSizeType, ScenarioName, 0, False, -999)

                If ScenarioViscModelType = 3 Or ScenarioViscModelType = 4 Or ScenarioViscModelType = 8 Then
                    ' NSL fields are not compared here. The scenario's are copied and the parent's
                    ' are skipped, and both depend on the scenario PulpType.
                    If ScenarioPulpType > 0 Then
                        'use dataset from the scenario data (0 data)
                        Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, SepType, ScenarioScanString, ScenarioNumViscConst, True)
                        LocalDataString = LocalDataString & "," & ScenarioScanString
                        Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, SepType, ScenarioScanString, ScenarioNumViscConst, True)
                        LocalDataString = LocalDataString & "," & ScenarioScanString
                        Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, SepType, ScenarioScanString, ScenarioNumViscConst, True)
                        LocalDataString = LocalDataString & "," & ScenarioScanString
                        Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, SepType, ScenarioScanString, ScenarioNumViscConst, True)
                        LocalDataString = LocalDataString & "," & ScenarioScanString

                        Dim ScenarioNewtonSlopeData As New RawDataSet 'use today's viscosity information (re-read data)
                        Call ScenarioNewtonSlopeData.ParseDataSetData(ScenarioString, IPos, False)
                        LocalDataString = LocalDataString & ScenarioNewtonSlopeData.BuildDataSetData(False)
                        ScenarioNewtonSlopeData = Nothing

                        'use dataset from the parent data (1 data)
                        Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, SepType, ParentScanString, ParentNumViscConst, True)
                        Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, SepType, ParentScanString, ParentNumViscConst, True)
                        Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, SepType, ParentScanString, ParentNumViscConst, True)
                        Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, SepType, ParentScanString, ParentNumViscConst, True)

                        Dim ParentNewtonSlopeData As New RawDataSet 'use today's viscosity information (re-read data)
                        Call ParentNewtonSlopeData.ParseDataSetData(ParentString, ParentPos, False)
                        ParentNewtonSlopeData = Nothing

                    End If

                    ' The last two scenario fields are copied, and the matching two parent fields
                    ' are read only to advance ParentPos.
                    If ScenarioPulpType >= 2 Then
                        Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, SepType, ScenarioScanString, ScenarioNumViscConst, True)
                        LocalDataString = LocalDataString & "," & ScenarioScanString
                        Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, SepType, ScenarioScanString, ScenarioNumViscConst, True)
                        LocalDataString = LocalDataString & "," & ScenarioScanString

                        'use dataset 2 from the parent data (1 data)
                        Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, SepType, ParentScanString, ParentNumViscConst, True)
                        Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, SepType, ParentScanString, ParentNumViscConst, True)

                    End If


                End If
            End If

            If ActionType = 4 Then GlobalDeclarations.PipeObj(0).SetDataOrigin(SlotNumber, ScenarioName)

            ParentDataSizeType = datasourceEnum.datasourceScenario

        End If        ' end same or different model type

        ' OverallDataSource is only ever raised to scenario here and never reset, so over a series
        ' of items it shows whether any of them came from the scenario.
        If ParentDataSizeType = datasourceEnum.datasourceScenario Then OverallDataSource = datasourceEnum.datasourceScenario

        Return LocalDataString

    End Function

    ''' <summary>
    ''' An Index of -1 asks for the current model. If VariableProperties is 0, it takes the
    ''' system-wide model, or "Undefined" when no project fluids exist; otherwise it takes this
    ''' object's model.
    ''' </summary>
    Public Function GetViscText(ByRef Index As Integer) As String
        Dim ViscIndex As Integer

        If Index = -1 Then
            If ComponentData.SystemData.VariableProperties = 0 Then
                If ComponentData.SystemData.NumberOfProjectFluids > 0 Then
                    ViscIndex = ComponentData.SystemData.ViscosityData.chb
                Else
                    GetViscText = "Undefined"
                    GoTo out_GetViscosityText
                End If
            Else
                ViscIndex = mvarViscosityModel
            End If
        Else
            ViscIndex = Index
        End If

        ' Any index not listed leaves the result unset, so Nothing is returned. Models 5, 6, 7, 9
        ' and 10 have names here, but chb gives them no constants.
        Select Case ViscIndex
            Case 0
                GetViscText = "Newtonian"
            Case 1
                GetViscText = "Paper Stock - Duffy"
            Case 2
                GetViscText = "Paper Stock - Brecht & Heller"
            Case 3
                GetViscText = "Power Law"
            Case 4
                GetViscText = "Bingham Plastic"
            Case 5
                GetViscText = "Settling Slurry - Wilson, Addie, Clift"
            Case 9
                GetViscText = "Settling Slurry - 4-Component Model"
            Case 10
                GetViscText = "Wasp-Durand Heterogeneous Model"
            Case 7
                GetViscText = "Settling Slurry - SRC 2-Layer"
            Case 6
                GetViscText = "Homogeneous Scale-up"
            Case 8
                GetViscText = "Herschel-Bulkley"
        End Select
out_GetViscosityText:
    End Function

    ''' <summary>
    ''' Maps the paper stock index 0 to 20 to its description. Any other index returns Nothing.
    ''' </summary>
    Public Function StockTextDuffy(ByRef Index As Integer) As String
        Select Case Index
            Case 0
                StockTextDuffy = "Bleached kraft pine dried and reslurried - PVC pipe"
            Case 1
                StockTextDuffy = "Bleached kraft pine dried and reslurried - SS pipe"
            Case 2
                StockTextDuffy = "Bleached straw - copper pipe"
            Case 3
                StockTextDuffy = "Bleached sulfite - copper pipe"
            Case 4
                StockTextDuffy = "Hardwood NSSC CSF = 620 - PVC pipe"
            Case 5
                StockTextDuffy = "Kraft - copper pipe"
            Case 6
                StockTextDuffy = "Kraft birch dried and reslurried - PVC pipe"
            Case 7
                StockTextDuffy = "Long-fibered kraft dried and reslurried - PVC pipe"
            Case 8
                StockTextDuffy = "Long-fibered kraft never dried CSF = 260 - PVC pipe"
            Case 9
                StockTextDuffy = "Long-fibered kraft never dried CSF = 550 - PVC pipe"
            Case 10
                StockTextDuffy = "Long-fibered kraft never dried CSF = 650 - PVC pipe"
            Case 11
                StockTextDuffy = "Long-fibered kraft never dried CSF = 725 - PVC pipe"
            Case 12
                StockTextDuffy = "Long-fibered kraft never dried CSF = 725 - SS pipe"
            Case 13
                StockTextDuffy = "Newsprint broke CSF = 75 - PVC pipe"
            Case 14
                StockTextDuffy = "Refiner groundwood CSF = 150 - PVC pipe"
            Case 15
                StockTextDuffy = "Refiner groundwood (hardboard) - PVC pipe"
            Case 16
                StockTextDuffy = "Refiner groundwood (insulating board) - PVC pipe"
            Case 17
                StockTextDuffy = "Stone groundwood CSF = 114 - PVC pipe"
            Case 18
                StockTextDuffy = "Unbeaten aspen sulfite never dried - SS pipe"
            Case 19
                StockTextDuffy = "Unbleached straw - copper pipe"
            Case 20
                StockTextDuffy = "Unbleached sulfite - copper pipe"
        End Select
    End Function

    ''' <summary>
    ''' Maps the stock index 0 to 7 to its description. Any other index returns Nothing.
    ''' </summary>
    Public Function StockTextBH(ByRef Index As Integer) As String
        Select Case Index
            Case 0
                StockTextBH = "Bleached sulfite - SW, CSF = 560"
            Case 1
                StockTextBH = "Pre-steamed groundwood - SW, CSF = 200"
            Case 2
                StockTextBH = "Reclaimed fiber"
            Case 3
                StockTextBH = "Soda - HW"
            Case 4
                StockTextBH = "Stone groundwood - SW, CSF = 70"
            Case 5
                StockTextBH = "Unbleached kraft - SW, CSF = 730"
            Case 6
                StockTextBH = "Unbleached sulfite - SW, CSF = 640"
            Case 7
                StockTextBH = "Unbleached, unrefined sulfite SW"
        End Select
    End Function

    ''' <summary>
    ''' Turns the entered constants of the active model into solver values.
    ''' </summary>
    Private Sub UpdateNonNewtonianConstants()
        KPowerLawSolver = 0
        nPowerLawSolver = 0
        RcBinghamSolver = 0
        SyBinghamSolver = 0
        KHerschelBulkleySolver = 0
        nHerschelBulkleySolver = 0
        ' Zeroing everything first leaves the solver fields of every other model at 0, and all
        ' seven stay 0 for models other than 3, 4 and 8.
        SyHerschelBulkleySolver = 0

        Select Case mvarViscosityModel
            Case 3  'Power law
                ' K is the entered value scaled by Convert_To_lbm_p_sec_ft for its unit, and only
                ' if the unit passes UnitsExist. For n, a value of 0 or below leaves
                ' nPowerLawSolver at 0; for example, 0.5 is used as it is.
                If UnitsExist(mvarViscosityConstantUnits(1)) Then KPowerLawSolver = mvarViscosityConstant(1) * Convert_To_lbm_p_sec_ft(mvarViscosityConstantUnits(1))
                If (mvarViscosityConstant(2)) > 0 Then nPowerLawSolver = mvarViscosityConstant(2)
            Case 4  'Bingham plastic
                If UnitsExist(mvarViscosityConstantUnits(1)) Then RcBinghamSolver = mvarViscosityConstant(1) * Convert_To_lbm_p_sec_ft(mvarViscosityConstantUnits(1))
                ' The yield stress goes through ConvertPressure with its unit and is then divided
                ' by the fixed divisor before being stored.
                If UnitsExist(mvarViscosityConstantUnits(2)) Then SyBinghamSolver = CSng(ConvertPressure(mvarViscosityConstant(2), mvarViscosityConstantUnits(2), "", -1) / 0.0002158399718807119)
            Case 8  'Herschel-Bulkley
                If UnitsExist(mvarViscosityConstantUnits(1)) Then KHerschelBulkleySolver = mvarViscosityConstant(1) * Convert_To_lbm_p_sec_ft(mvarViscosityConstantUnits(1))
                If (mvarViscosityConstant(2)) > 0 Then nHerschelBulkleySolver = mvarViscosityConstant(2)
                ' Index 3 exists only for model 8, whose constant count is 3.
                If UnitsExist(mvarViscosityConstantUnits(3)) Then SyHerschelBulkleySolver = CSng(ConvertPressure(mvarViscosityConstant(3), mvarViscosityConstantUnits(3), "", -1) / 0.0002158399718807119)

        End Select
    End Sub

    ''' <summary>
    ''' Copies by serializing the other object with BuildData and parsing the text into this one, so
    ''' only what BuildData writes is copied. Fields it leaves out, such as NSL data when PulpType
    ''' is 0, keep this object's values. The solver fields are recomputed through the property
    ''' setters.
    ''' </summary>
    Friend Sub CopyMeFrom(ByRef OtherViscosityObj As ViscosityModel)
        If (EXE_Mode) Then On Error Resume Next

        Dim TempStr As String
        Dim IPos As Integer

        TempStr = OtherViscosityObj.BuildData()
        IPos = 1
        Call Me.ParseData(TempStr, IPos)
    End Sub

    ''' <summary>
    ''' chb = 0 releases the arrays and sets the count to 0. The NSL data set starts empty, and
    ''' mvarNSLDataVer = 2 becomes the PulpType that later chb calls use.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        Me.chb = 0
        Me.PulpType = 0
        NSLData = Nothing
        NSLData = New RawDataSet
        Me.NSLDataUsed = 0
        mvarNSLDataVer = 2
        NSLRawDataType = 0
    End Sub
    Friend Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Returns False at the first difference: PulpType, model, count, each constant and unit from 1
    ''' to the count, the NSL data set and then each NSL scalar. It returns True only if all of them
    ''' match.
    ''' </summary>
    Friend Function IsEquivalentTo(ByVal OtherViscData As ViscosityModel)
        Dim objTo As ViscosityModel

        objTo = OtherViscData

        If PulpType <> objTo.PulpType Then
            IsEquivalentTo = False
            Exit Function
        ElseIf mvarViscosityModel <> objTo.mvarViscosityModel Then
            IsEquivalentTo = False
            Exit Function
        ElseIf mvarNumViscosityConstants <> objTo.mvarNumViscosityConstants Then
            IsEquivalentTo = False
            Exit Function
        End If

        For ViscModelConstantIndex As Integer = 1 To mvarNumViscosityConstants
            ' VB string <> treats Nothing and "" as equal, so a unit never set matches an empty
            ' unit.
            If mvarViscosityConstant(ViscModelConstantIndex) <> objTo.mvarViscosityConstant(ViscModelConstantIndex) Or mvarViscosityConstantUnits(ViscModelConstantIndex) <> objTo.mvarViscosityConstantUnits(ViscModelConstantIndex) Then
                IsEquivalentTo = False
                Exit Function
            End If
        Next ViscModelConstantIndex

        ' The NSL fields are compared for every model, so two objects can compare unequal because
        ' of NSL values that their records would never write.
        If Not NSLData.Equals(objTo.NSLData) Then
            IsEquivalentTo = False
            Exit Function
        ElseIf NSLDataUsed <> objTo.NSLDataUsed Then
            IsEquivalentTo = False
            Exit Function
        ElseIf NSLConstant0 <> objTo.NSLConstant0 Then
            IsEquivalentTo = False
            Exit Function
        ElseIf NSLConstant1 <> objTo.NSLConstant1 Then
            IsEquivalentTo = False
            Exit Function
        ElseIf NSLConstant2 <> objTo.NSLConstant2 Then
            IsEquivalentTo = False
            Exit Function
        ElseIf NSLSlopeConstant <> objTo.NSLSlopeConstant Then
            IsEquivalentTo = False
            Exit Function
        ElseIf NSLRawDataType <> objTo.NSLRawDataType Then
            IsEquivalentTo = False
            Exit Function
        End If

        objTo = Nothing
        IsEquivalentTo = True
        Exit Function

    End Function

End Class
