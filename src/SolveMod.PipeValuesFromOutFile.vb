' Finds the transient output file that belongs to a scenario and reads object values from it,
' either at one time step or as a maximum or minimum over the run. Three pipe subs turn one output
' row into either an index for the static output tables or a value read at a time step. For
' multi-scenario rows (Index = -1), the object and its scenario come from MSPipeOutput or
' MSOptPipeOutput; for other rows they come from the row number and the current scenario. The code
' shares state through MSOutputTransFile, MSOutputNumScenarios, GlobalDeclarations.TransOutFile
' and ScenarioMgr.CurrentNumber. The fallback order is: the scenario's multi-scenario file if
' open, then the global TransOutFile if open, then a special flag value.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Math
Imports CodeBase.PipingNet
Imports CodeBase.CodeUtils
Imports CodeBase.Pipes
Imports CodeBase.Hydraulics
Imports System.Runtime.Serialization.Formatters.Binary
Imports CodeBase.StorageTanks

Partial Module SolveMod
#Region "Multi Scenario Output"
    ''' <summary>
    ''' Does a linear search for the first multi-scenario file whose ScenarioIndexForFile equals the
    ''' current scenario, and returns 0 when none matches. Example: if files 1 to 3 hold scenarios
    ''' 4, 7 and 9 and the current scenario is 7, the result is 2. The pipe subs below treat 0 as a
    ''' cue to fall back to GlobalDeclarations.TransOutFile.
    ''' </summary>
    Friend Function GetCurrentScenarioTransOutFileIndex() As Integer
        Dim i, TransFileIndex As Integer

        '****************************************************************************************************
        '	Purpose: Get the array index of the transient output file for the current scenario.
        '	Functions called by this function: 
        '	Functions calling this function:
        '****************************************************************************************************

        TransFileIndex = 0
        ' The file array is 1-based and 0 means no file, so when MSOutputNumScenarios is 0 the
        ' loop never runs and the result is 0.
        For i = 1 To MSOutputNumScenarios
            If MSOutputTransFile(i).ScenarioIndexForFile = ScenarioMgr.CurrentNumber Then
                TransFileIndex = i
                Exit For
            End If
        Next i

        GetCurrentScenarioTransOutFileIndex = TransFileIndex

    End Function
    ''' <summary>
    ''' Reuses the scenario's multi-scenario file when it is already open. Otherwise it opens a
    ''' temporary TransientOutputFile for that scenario, reads the value and closes the file again.
    ''' When the file can't be opened or the tag isn't found, it returns the value of
    ''' GetSpecialOutputFlags(6, False).
    ''' </summary>
    Friend Function GetSpecificDataFromTransFile(ByRef ScenarioIndex As Integer, ByRef ObjectType As GlobalDeclarations.TransObjTypeEnum, _
                                                ByRef ObjTag As Integer, ByRef ParameterID As Integer, _
                                                 Optional ByRef Time As Single = 0.0F, Optional ByRef TimeStep As Integer = 0, _
                                                 Optional ByVal SuggestedIndex As Integer = 0) As Single

        '****************************************************************************************************
        '	Purpose: Given a scenario index and object tag number, gets the output data for that object at the requested time.
        '            If SuggestedIndex is a real object index within the transient output file, then 
        '            that object is checked first. Use this to provide a likely pump index, for example.
        '            Open the scenario's transient output file if it has not already been done.
        '	Functions called by this function: 
        '	Functions calling this function: 
        '****************************************************************************************************

        Dim TransOutFile As TransientOutputFile
        Dim TransFileIndex, ObjectIndex, OpenTransFileFlag, FileIndex As Integer
        Dim Value As Single

        OpenTransFileFlag = 0
        TransFileIndex = 0
        ' Matches against MSOutputScenarioIndex, which is a different table from the
        ' ScenarioIndexForFile field used by GetCurrentScenarioTransOutFileIndex.
        For FileIndex = 1 To MSOutputNumScenarios
            If MSOutputScenarioIndex(FileIndex) = ScenarioIndex Then
                TransFileIndex = FileIndex
                Exit For
            End If
        Next FileIndex
        ' A matching file that is closed counts as not found, so TransFileIndex goes back to 0 and
        ' a temporary file is opened instead of reading a closed shared object.
        If TransFileIndex > 0 Then
            If MSOutputTransFile(TransFileIndex).FileIsOpen Then
                TransOutFile = MSOutputTransFile(TransFileIndex)
            Else
                TransFileIndex = 0
            End If
        End If

        ' This temporary file object belongs to this call only. If OpenFile leaves it closed,
        ' OpenTransFileFlag becomes 1 and no lookup is made on it.
        If TransFileIndex = 0 Then
            TransOutFile = New TransientOutputFile
            Call TransOutFile.OpenFile(False, ScenarioIndex, True, False)
            If TransOutFile.FileIsOpen = False Then
                OpenTransFileFlag = 1
            End If
        End If

        If OpenTransFileFlag = 0 Then
            ' An ObjectIndex of 0 or less means the tag isn't in this file, and this gives the
            ' same flag value as a failed open.
            ObjectIndex = TransOutFile.GetObjIndexFromTag(ObjectType, ObjTag, SuggestedIndex)
            If ObjectIndex > 0 Then
                Value = TransOutFile.GetSingleValue(ObjectType, ObjectIndex, ParameterID, Time, TimeStep, "None", True, 0L)
            Else
                Value = GetSpecialOutputFlags(6, False)
            End If
        Else
            Value = GetSpecialOutputFlags(6, False)
        End If

        ' Closes the file only when this call opened it successfully. A TransFileIndex still at 0
        ' marks the temporary file, while the shared MSOutputTransFile entries stay open for later
        ' calls.
        If OpenTransFileFlag = 0 And TransFileIndex = 0 Then
            Call TransOutFile.CloseFile(False)
        End If
        ' Drops only the local reference; the shared array entry it may point to is left as it is.
        TransOutFile = Nothing

        GetSpecificDataFromTransFile = Value

    End Function
    ''' <summary>
    ''' A TimeStep of -1 reads the maximum or minimum over the run, as chosen by MinMaxFlag; any
    ''' other TimeStep reads that single step. A TransFileIndex below 0 or above
    ''' MSOutputNumScenarios matches neither branch, so the function returns the default Single
    ''' value 0.
    ''' </summary>
    Friend Function GetValueFromTransFile(ByRef TransFileIndex As Integer, ByRef ObjectType As GlobalDeclarations.TransObjTypeEnum, _
                                          ByRef ObjectIndexInFile As Integer, ByRef ParamType As Integer, ByRef TimeStep As Integer, _
                                          Optional ByRef MinMaxFlag As GlobalDeclarations.MaxMinEnum = GlobalDeclarations.MaxMinEnum.MinFlag) _
                                                 As Single
        '****************************************************************************************************
        '	Purpose: Get a value from the transient output file (or files if MSOutputNumScenarios > 1).
        '            If TransFileIndex is 0, the output file is the current scenario.
        '	Functions called by this function: 
        '	Functions calling this function:
        '****************************************************************************************************

        If TransFileIndex = 0 Then
            'Current Scenario
            If TimeStep = -1 Then
                ' The extra arguments here are the same as in the multi-scenario branch, so the
                ' two branches differ only in which file object is read.
                GetValueFromTransFile = GlobalDeclarations.TransOutFile.GetMaxMinValue(ObjectType, ObjectIndexInFile, ParamType, MinMaxFlag, _
                                                                                       True, 0.0F, -1.0F, -1, -1, "None", True)
            Else
                GetValueFromTransFile = GlobalDeclarations.TransOutFile.GetSingleValue(ObjectType, ObjectIndexInFile, ParamType, _
                                                                                       0.0F, TimeStep, "None", True, 0L)
            End If
        ElseIf TransFileIndex > 0 And TransFileIndex <= MSOutputNumScenarios Then
            'Multi Scenario Output
            If TimeStep = -1 Then
                GetValueFromTransFile = MSOutputTransFile(TransFileIndex).GetMaxMinValue(ObjectType, ObjectIndexInFile, ParamType, MinMaxFlag, _
                                                                                         True, 0.0F, -1.0F, -1, -1, "None", True)
            Else
                GetValueFromTransFile = MSOutputTransFile(TransFileIndex).GetSingleValue(ObjectType, ObjectIndexInFile, ParamType, _
                                                                                         0.0F, TimeStep, "None", True, 0L)
            End If
        End If

    End Function
    ''' <summary>
    ''' Index = -1 marks a multi-scenario row, whose pipe comes from MSPipeOutput. Otherwise
    ''' OutputRow is itself the pipe index. Results come back through PipeIndex and TransValue.
    ''' After a read from a transient file PipeIndex is always 0, so a nonzero PipeIndex on return
    ''' comes only from the static path.
    ''' </summary>
    Private Sub GetPipeIndexOrValueFromOutFile(ByRef Index As Integer, ByRef OutputRow As Integer, ByRef OutType As Integer, _
                                               ByRef TimeStep As Integer, ByRef GetDataFromTransientFile As Boolean, _
                                               ByRef PipeIndex As Integer, ByRef TransValue As Double)

        '****************************************************************************************************
        '	Purpose: Either return the proper pipe index from the static output object PipeOutput,
        '            or better yet, return the calculated value of interest from a specific point in time.
        '	Functions called by this function:  
        '	Functions calling this function: 
        '****************************************************************************************************

        Dim TransFileIndex As Integer


        If Index = -1 Then
            PipeIndex = MSPipeOutput.ObjIndex(OutputRow)
            TransFileIndex = MSOutputTransFileIndex(MSPipeOutput.MSOutScenIndex(OutputRow))
            If TransFileIndex > 0 And GetDataFromTransientFile And OutputData.MultiScenDisplay = 0 Then PipeIndex = GetTransFileIndexFromTag(TransFileIndex, _
                                       GlobalDeclarations. _
                                       TransObjTypeEnum.TransObjTypePipe, _
                      PipeObj(PipeIndex).Number, PipeIndex)
        Else
            PipeIndex = OutputRow
        End If

        ' A row with no pipe (index 0 or less) gets GetSpecialOutputFlags(3) and a PipeIndex of 0,
        ' whichever data source was asked for.
        If PipeIndex > 0 Then
            If GetDataFromTransientFile Then
                If Index >= 0 Then
                    'Get Data From Transient Output File
                    TransFileIndex = GetCurrentScenarioTransOutFileIndex()
                    If TransFileIndex > 0 Then
                        If MSOutputTransFile(TransFileIndex).FileIsOpen Then
                            PipeIndex = GetTransFileIndexFromTag(TransFileIndex, _
                                               GlobalDeclarations.TransObjTypeEnum.TransObjTypePipe, _
                              PipeObj(PipeIndex).Number, PipeIndex)
                        Else
                            TransFileIndex = 0
                        End If
                    End If

                    ' If the global file is closed too, TransFileIndex becomes -1, which selects
                    ' the flag value below. Both successful branches translate the network index
                    ' into the chosen file's object index before it is read.
                    If TransFileIndex = 0 Then
                        If GlobalDeclarations.TransOutFile.FileIsOpen Then
                            PipeIndex = GetTransFileIndexFromTag(0, _
                                               GlobalDeclarations.TransObjTypeEnum.TransObjTypePipe, _
                              PipeObj(PipeIndex).Number, PipeIndex)
                        Else
                            TransFileIndex = -1
                        End If
                    End If
                End If

                If TransFileIndex = 0 Then
                    'Current  Scenario
                    TransValue = GlobalDeclarations.TransOutFile.GetSingleValue(GlobalDeclarations.TransObjTypeEnum.TransObjTypePipe, _
                                                                                PipeIndex, OutType, , TimeStep, )

                ElseIf TransFileIndex > 0 Then
                    'Multi scenario output file
                    TransValue = MSOutputTransFile(TransFileIndex).GetSingleValue(GlobalDeclarations.TransObjTypeEnum.TransObjTypePipe, _
                                                                                  PipeIndex, OutType, , TimeStep)

                Else
                    TransValue = GetSpecialOutputFlags(3)
                End If
                ' Zeroed after every transient read, including the flag-value case.
                PipeIndex = 0

            Else
                'Get a output file index value for the static output (PipeOutput)
                TransValue = 0
                ' On the static path a multi-scenario row is mapped to its index in the current
                ' scenario's static output. For parameters marked TextOnlyOutput, rows from any
                ' other scenario get -1, which is distinct from the 0 used for missing data.
                ' Single-scenario rows keep OutputRow as PipeIndex.
                If Index = -1 Then
                    PipeIndex = MSPipeOutput.CurrentScenarioObjIndex(OutputRow)
                    If PipeOutputParams(OutType).TextOnlyOutput Then
                        If MSPipeOutput.ScenIndex(OutputRow) <> ScenarioMgr.CurrentNumber Then
                            PipeIndex = -1
                        End If
                    End If
                End If
            End If
        Else
            TransValue = GetSpecialOutputFlags(3)
            PipeIndex = 0
        End If

    End Sub
    ''' <summary>
    ''' Follows the same steps as GetPipeIndexOrValueFromOutFile but for the TransObjTypePipeHT
    ''' object type. It still reads its row data from MSPipeOutput and PipeOutputParams, so rows are
    ''' shared with the plain pipe output.
    ''' </summary>
    Private Sub GetPipeHTIndexOrValueFromOutFile(ByRef Index As Integer, ByRef OutputRow As Integer, _
                                                 ByRef OutType As Integer, ByRef TimeStep As Integer, _
                                                 ByRef GetDataFromTransientFile As Boolean, _
                                                 ByRef PipeIndex As Integer, ByRef TransValue As Double)

        '****************************************************************************************************
        '	Purpose: Either return the proper pipeHT index from the static output object PipeOutputHT,
        '            or better yet, return the calculated value of interest from a specific point in time.
        '	Functions called by this function:  
        '	Functions calling this function: 
        '****************************************************************************************************

        Dim TransFileIndex As Integer

        If Index = -1 Then
            PipeIndex = MSPipeOutput.ObjIndex(OutputRow)
            TransFileIndex = MSOutputTransFileIndex(MSPipeOutput.MSOutScenIndex(OutputRow))
            ' Same tag translation as the plain pipe case. It happens only when the row's scenario
            ' has a file, transient data is requested and MultiScenDisplay is 0.
            If TransFileIndex > 0 And GetDataFromTransientFile And OutputData.MultiScenDisplay = 0 Then PipeIndex = GetTransFileIndexFromTag(TransFileIndex, _
                                       GlobalDeclarations. _
                                       TransObjTypeEnum.TransObjTypePipeHT, _
                      PipeObj(PipeIndex).Number, PipeIndex)
        Else
            PipeIndex = OutputRow
        End If

        If PipeIndex > 0 Then
            If GetDataFromTransientFile Then
                If Index >= 0 Then
                    'Get Data From Transient Output File
                    TransFileIndex = GetCurrentScenarioTransOutFileIndex()
                    If TransFileIndex > 0 Then
                        If MSOutputTransFile(TransFileIndex).FileIsOpen Then
                            PipeIndex = GetTransFileIndexFromTag(TransFileIndex, _
                                               GlobalDeclarations.TransObjTypeEnum.TransObjTypePipeHT, _
                              PipeObj(PipeIndex).Number, PipeIndex)
                        Else
                            TransFileIndex = 0
                        End If
                    End If

                    If TransFileIndex = 0 Then
                        If GlobalDeclarations.TransOutFile.FileIsOpen Then
                            PipeIndex = GetTransFileIndexFromTag(0, _
                                               GlobalDeclarations.TransObjTypeEnum.TransObjTypePipeHT, _
                              PipeObj(PipeIndex).Number, PipeIndex)
                        Else
                            TransFileIndex = -1
                        End If
                    End If
                End If

                If TransFileIndex = 0 Then
                    'Current  Scenario
                    TransValue = GlobalDeclarations.TransOutFile.GetSingleValue(GlobalDeclarations.TransObjTypeEnum.TransObjTypePipeHT, PipeIndex, OutType, , TimeStep, )

                ElseIf TransFileIndex > 0 Then
                    'Multi scenario output file
                    TransValue = MSOutputTransFile(TransFileIndex).GetSingleValue(GlobalDeclarations.TransObjTypeEnum.TransObjTypePipeHT, PipeIndex, OutType, , TimeStep)

                Else
                    TransValue = GetSpecialOutputFlags(3)
                End If
                ' Zeroed after any transient read, so only the static path returns a usable index.
                PipeIndex = 0

            Else
                'Get a output file index value for the static output (PipeOutputHT)
                TransValue = 0
                If Index = -1 Then
                    PipeIndex = MSPipeOutput.CurrentScenarioObjIndex(OutputRow)
                    If PipeOutputParams(OutType).TextOnlyOutput Then
                        If MSPipeOutput.ScenIndex(OutputRow) <> ScenarioMgr.CurrentNumber Then
                            PipeIndex = -1
                        End If
                    End If
                End If
            End If
        Else
            TransValue = GetSpecialOutputFlags(3)
            PipeIndex = 0
        End If

    End Sub
    ''' <summary>
    ''' Single-scenario rows get their pipe from RowOptPipeIndex. Besides transient and static data,
    ''' some parameters are read as text from the scenario archive and returned in
    ''' ArchiveStringValue. Tag lookups here pass 0 as the suggested index, and the file index they
    ''' return goes into OptPipeIndex, while PipeIndex keeps the network pipe index.
    ''' </summary>
    Private Sub GetOptPipeIndexOrValueFromOutFile(ByRef Index As Integer, ByRef OutputRow As Integer, _
                                                  ByRef RowOptPipeIndex() As Integer, ByRef OutType As Integer, _
                                                  ByRef TimeStep As Integer, ByRef GetDataFromTransientFile As Boolean, _
                                                  ByRef UseArchiveStringData As Boolean, ByRef PipeIndex As Integer, _
                                                  ByRef TransValue As Double, ByRef ArchiveStringValue As String)

        '****************************************************************************************************
        '	Purpose: Either return the proper optpipe index from the static output object OptPipeOutput,
        '            or better yet, return the calculated value of interest from a specific point in time.
        '	Functions called by this function:  
        '	Functions calling this function: 
        '****************************************************************************************************


        Dim TransFileIndex, OptPipeIndex, PipeTag, ScenarioIndex, IndexFound As Integer
        Dim AttributeIndex As Integer
        Dim ArchiveLine As String = Nothing

        UseArchiveStringData = UseArchiveStringData

        If Index = -1 Then

            ' In a multi-scenario row an ObjTypeIndex of 0 means the row has no optimization
            ' entry. For OutType values from SizeIndex to MaxVelocity, such rows switch to the
            ' archived text instead.
            PipeIndex = MSOptPipeOutput.ObjIndex(OutputRow)
            OptPipeIndex = MSOptPipeOutput.ObjTypeIndex(OutputRow)
            TransFileIndex = MSOutputTransFileIndex(MSOptPipeOutput.MSOutScenIndex(OutputRow))
            If OptPipeIndex = 0 Then
                Select Case OutType

                    Case GlobalDeclarations.OptPipeOutputIndexEnum.SizeIndex To GlobalDeclarations.OptPipeOutputIndexEnum.MaxVelocity
                        UseArchiveStringData = True

                End Select
            End If


        Else
            PipeIndex = RowOptPipeIndex(OutputRow)
        End If

        ' OptPipeIndex is set only for multi-scenario rows. A row with no entry whose parameter
        ' isn't archive-backed returns the flag value, a PipeIndex of 0 and the NA text without
        ' any further lookup.
        If Index = -1 And OptPipeIndex = 0 And UseArchiveStringData = False Then

            TransValue = GetSpecialOutputFlags(3, False)
            PipeIndex = 0
            ArchiveStringValue = GetSpecialOutputTextNA()

        Else

            If PipeIndex > 0 Then
                ' The archive path takes priority: a read from a transient file happens only when
                ' the archive text isn't being used.
                If GetDataFromTransientFile And UseArchiveStringData = False Then
                    If Index >= 0 Then
                        TransFileIndex = GetCurrentScenarioTransOutFileIndex()
                        If TransFileIndex > 0 Then
                            If MSOutputTransFile(TransFileIndex).FileIsOpen Then
                                OptPipeIndex = GetTransFileIndexFromTag(TransFileIndex, _
                                                   GlobalDeclarations.TransObjTypeEnum.TransObjTypeOptPipe, _
                                  PipeObj(PipeIndex).Number, 0)
                            Else
                                TransFileIndex = 0
                            End If
                        End If

                        If TransFileIndex = 0 Then
                            If GlobalDeclarations.TransOutFile.FileIsOpen Then
                                OptPipeIndex = GetTransFileIndexFromTag(0, _
                                                   GlobalDeclarations.TransObjTypeEnum.TransObjTypeOptPipe, _
                                  PipeObj(PipeIndex).Number, 0)
                            Else
                                TransFileIndex = -1
                            End If
                        End If
                    End If

                    ' OptPipeIndex, not PipeIndex, indexes the file here. For multi-scenario rows
                    ' it is the row's ObjTypeIndex, used without translation.
                    If TransFileIndex = 0 Then
                        'Current  Scenario
                        TransValue = GlobalDeclarations.TransOutFile.GetSingleValue(GlobalDeclarations.TransObjTypeEnum.TransObjTypeOptPipe, _
                                                                                    OptPipeIndex, OutType, , TimeStep, )

                    ElseIf TransFileIndex > 0 Then
                        'Multi scenario output file
                        TransValue = MSOutputTransFile(TransFileIndex).GetSingleValue _
                                (GlobalDeclarations.TransObjTypeEnum.TransObjTypeOptPipe, _
                                 OptPipeIndex, OutType, , TimeStep)

                    Else
                        TransValue = GetSpecialOutputFlags(3)
                    End If
                    PipeIndex = 0

                ElseIf UseArchiveStringData Then

                    TransValue = 0

                    ' The archive line is found by the pipe's tag in the row's own scenario for
                    ' multi-scenario rows, or in the current scenario otherwise. An IndexFound of
                    ' 0 is the success case.
                    PipeTag = PipeObj(PipeIndex).Number

                    If Index = -1 Then
                        ScenarioIndex = MSOptPipeOutput.ScenIndex(OutputRow)
                    Else
                        ScenarioIndex = ScenarioMgr.CurrentNumber
                    End If

                    ScenarioMgr.Scenario(ScenarioIndex).GetArchiveLineForTag(ComponentData.objtypesEnum.objtypePipeOptOutput, 1, PipeTag, _
                                                      ArchiveLine, IndexFound)
                    If IndexFound = 0 Then
                        ' The requested field is parsed out of the archive line. A second nonzero
                        ' IndexFound leaves PipeIndex at 0. For OutType 19 the text is converted
                        ' into TransValue and the string is emptied, so that parameter is returned
                        ' as a number.
                        PipeObj(PipeIndex).GetOptArchiveOutputValue(ArchiveLine, OutType, ArchiveStringValue, _
                                                                            IndexFound)
                        If IndexFound = 0 Then PipeIndex = 0
                        If OutType = 19 Then
                            TransValue = CommonNumbers.CSingle(ArchiveStringValue, False, False)
                            ArchiveStringValue = ""
                        End If
                    Else

                        ' When no archive line exists for the tag, only the text becomes NA;
                        ' PipeIndex keeps the network index and TransValue stays 0.
                        ArchiveStringValue = GetSpecialOutputTextNA()
                    End If

                Else
                    'Get a output file index value for the static output (OptPipeOutput)
                    TransValue = 0
                    ' Static path, same as for plain pipes: map a multi-scenario row to the
                    ' current scenario's index, and return -1 for text-only parameters on rows
                    ' from other scenarios.
                    If Index = -1 Then
                        PipeIndex = MSOptPipeOutput.CurrentScenarioObjIndex(OutputRow)
                        If ComponentData.PipeOptOutputParams(OutType).TextOnlyOutput Then
                            If MSOptPipeOutput.ScenIndex(OutputRow) <> ScenarioMgr.CurrentNumber Then
                                PipeIndex = -1
                            End If
                        End If
                    End If
                End If

            Else
                ' With no pipe, all three outputs are set, so the caller gets a flag value, a 0
                ' index and the NA text together.
                TransValue = GetSpecialOutputFlags(3, False)
                PipeIndex = 0
                ArchiveStringValue = GetSpecialOutputTextNA()
            End If

        End If

    End Sub
#End Region

End Module
