' Writes the scenario manager and all of its scenarios to an open text stream. SaveScenarioManager
' writes the header first: the scenario count, one comma-joined line per scenario, the starting
' scenario, output and checkpoint file lines, optional KBase lines, and the multi-scenario output
' order and colors. It then calls WriteScenarioToFile once per scenario, in index order.
' WriteScenarioToFile asks the scenario to write its own settings blocks, then writes bracketed
' section headers, each followed by that scenario's data. The archive sections appear only when
' output data exists, and some also depend on the GSCEnabled, ANSEnabled or ShowFullCostInfo
' gates. In EXE_Mode both routines resume after errors, so a failing step is skipped and later
' lines are still written.
Option Strict Off
Option Explicit On
Partial Friend Class ScenarioManager



    ''' <summary>
    ''' ScenarioIndex selects the entry in mvarScenario, while ScenarioNum is the number written
    ''' into section headers and passed to the settings writers. SaveScenarioManager passes the same
    ''' value for both. The order of the calls below fixes the order of sections in the stream, so
    ''' moving, adding or removing a call changes the file layout.
    ''' </summary>
    Friend Sub WriteScenarioToFile(ByRef StreamWriter As System.IO.StreamWriter, ByRef ScenarioIndex As Integer, ByRef ScenarioNum As Integer, ByVal ShowStatusMsgs As Boolean)
        Dim OutBuffer As String


        'Writes scenario settings

        If EXE_Mode Then On Error Resume Next


        ' When EXE_Mode is set, On Error Resume Next above lets a failure in any writer fall
        ' through to the next section. The partial output from the failing writer stays in the
        ' stream.
        If ShowStatusMsgs Then
            FORMMDI.displayStatus("Saving File - Scenario #" & ScenarioIndex.ToString & " of " & mvarNumScenarios.ToString & " -- Library Connections")
        End If

        ' The settings writers receive ScenarioNum and are handed the stream directly. The data
        ' writers from junctions onward receive only the stream, and their headers are built here.
        mvarScenario(ScenarioIndex).WriteScenarioDBConnects(StreamWriter, ScenarioNum)
        If ShowStatusMsgs Then
            FORMMDI.displayStatus("Saving File - Scenario #" & ScenarioIndex.ToString & " of " & mvarNumScenarios.ToString & " -- Solution Control")
        End If
        mvarScenario(ScenarioIndex).WriteScenarioSettings(StreamWriter, ScenarioNum)
        If ShowStatusMsgs Then
            FORMMDI.displayStatus("Saving File - Scenario #" & ScenarioIndex.ToString & " of " & mvarNumScenarios.ToString & " -- Transient Control")
        End If

        mvarScenario(ScenarioIndex).WriteScenarioTransientControl(StreamWriter, ScenarioNum)

        If ShowStatusMsgs Then
            FORMMDI.displayStatus("Saving File - Scenario #" & ScenarioIndex.ToString & " of " & mvarNumScenarios.ToString & " -- Fluid Data")
        End If

        mvarScenario(ScenarioIndex).WriteScenarioFluids(StreamWriter, ScenarioNum)

        If ShowStatusMsgs Then
            FORMMDI.displayStatus("Saving File - Scenario #" & ScenarioIndex.ToString & " of " & mvarNumScenarios.ToString & " -- Output Parameters")
        End If

        mvarScenario(ScenarioIndex).WriteScenarioOutput(StreamWriter, ScenarioNum)

        If ShowStatusMsgs Then
            FORMMDI.displayStatus("Saving File - Scenario #" & ScenarioIndex.ToString & " of " & mvarNumScenarios.ToString & " -- Visual Report Parameters")
        End If

        mvarScenario(ScenarioIndex).WriteScenarioVRControl(StreamWriter, ScenarioNum)


        If ShowStatusMsgs Then
            FORMMDI.displayStatus("Saving File - Scenario #" & ScenarioIndex.ToString & " of " & mvarNumScenarios.ToString & " -- Sizing Control")
        End If

        mvarScenario(ScenarioIndex).WriteScenarioOptControl(StreamWriter, ScenarioNum)

        If ShowStatusMsgs Then
            FORMMDI.displayStatus("Saving File - Scenario #" & ScenarioIndex.ToString & " of " & mvarNumScenarios.ToString & " -- Cost Settings")
        End If

        mvarScenario(ScenarioIndex).WriteScenarioCostSettings(StreamWriter, ScenarioNum)

        If ShowStatusMsgs Then
            FORMMDI.displayStatus("Saving File - Scenario #" & ScenarioIndex.ToString & " of " & mvarNumScenarios.ToString & " -- GSC Control")
        End If

        mvarScenario(ScenarioIndex).WriteScenarioGSCControl(StreamWriter, ScenarioNum)

        If ShowStatusMsgs Then
            FORMMDI.displayStatus("Saving File - Scenario #" & ScenarioIndex.ToString & " of " & mvarNumScenarios.ToString & " -- Excel Export Apply")
        End If

        mvarScenario(ScenarioIndex).WriteScenarioExcelExportApply(StreamWriter, ScenarioNum)

        If ShowStatusMsgs Then
            FORMMDI.displayStatus("Saving File - Scenario #" & ScenarioIndex.ToString & " of " & mvarNumScenarios.ToString & " -- Groups")
        End If

        mvarScenario(ScenarioIndex).WriteScenarioGroupSettings(StreamWriter, ScenarioNum)


        If ShowStatusMsgs Then
            FORMMDI.displayStatus("Saving File - Scenario #" & ScenarioIndex.ToString & " of " & mvarNumScenarios.ToString & " -- Junction Data")
        End If
        ' Each data section is a blank line, then a header, then the writer's output. For example,
        ' ScenarioNum 2 with Name "Base" gives "[JUNCTIONS -- SCENARIO #2 -- Base]". The name is
        ' written as it stands, not passed through RemoveFluidComma as it is in the header line of
        ' SaveScenarioManager.
        OutBuffer = "[JUNCTIONS -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & mvarScenario(ScenarioIndex).Name & "]"
        StreamWriter.WriteLine()
        StreamWriter.WriteLine(OutBuffer)
        mvarScenario(ScenarioIndex).WriteScenarioJctData(StreamWriter)

        If ShowStatusMsgs Then
            FORMMDI.displayStatus("Saving File - Scenario #" & ScenarioIndex.ToString & " of " & mvarNumScenarios.ToString & " -- Pipe Data")
        End If

        OutBuffer = "[PIPES -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & mvarScenario(ScenarioIndex).Name & "]"
        StreamWriter.WriteLine()
        StreamWriter.WriteLine(OutBuffer)
        mvarScenario(ScenarioIndex).WriteScenarioPipeData(StreamWriter)

        If ShowStatusMsgs Then
            FORMMDI.displayStatus("Saving File - Scenario #" & ScenarioIndex.ToString & " of " & mvarNumScenarios.ToString & " -- Archived General Data")
        End If
        ' The three general archive sections (info, transient messages, message manager lines) are
        ' written for every scenario, whether or not output data exists.
        OutBuffer = "[ARCHIVE INFO -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & mvarScenario(ScenarioIndex).Name & "]"
        StreamWriter.WriteLine()
        StreamWriter.WriteLine(OutBuffer)
        mvarScenario(ScenarioIndex).WriteScenarioArchiveInfo(StreamWriter)



        If ShowStatusMsgs Then
            FORMMDI.displayStatus("Saving File - Scenario #" & ScenarioIndex.ToString & " of " & mvarNumScenarios.ToString & " -- Archived Transient Messages")
        End If
        OutBuffer = "[ARCHIVE MESSAGES -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & mvarScenario(ScenarioIndex).Name & "]"
        StreamWriter.WriteLine()
        StreamWriter.WriteLine(OutBuffer)
        mvarScenario(ScenarioIndex).WriteScenarioArchiveTransientMessage(StreamWriter)

        If ShowStatusMsgs Then
            FORMMDI.displayStatus("Saving File - Scenario #" & ScenarioIndex.ToString & " of " & mvarNumScenarios.ToString & " -- Archived Message Manager Lines")
        End If
        OutBuffer = "[ARCHIVE MESSAGE MANAGER LINES -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & mvarScenario(ScenarioIndex).Name & "]"
        StreamWriter.WriteLine()
        StreamWriter.WriteLine(OutBuffer)
        mvarScenario(ScenarioIndex).WriteScenarioArchiveMsgMgrLines(StreamWriter)


        'the data saved should be controlled by not having data in the scenario
        If mvarScenario(ScenarioIndex).IsThereOutputDataAvailable Then

            If ShowStatusMsgs Then
                FORMMDI.displayStatus("Saving File - Scenario #" & ScenarioIndex.ToString & " of " & mvarNumScenarios.ToString & " -- Archived Junction Data")
            End If

            ' From here on, each archive data section is written only when
            ' IsThereOutputDataAvailable is true. The check is repeated before every section
            ' rather than shared, so each section can carry its own extra gate.
            OutBuffer = "[JUNCTION ARCHIVE DATA -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & mvarScenario(ScenarioIndex).Name & "]"
            StreamWriter.WriteLine()
            StreamWriter.WriteLine(OutBuffer)
            mvarScenario(ScenarioIndex).WriteScenarioArchiveJctData(StreamWriter)

        End If

        If mvarScenario(ScenarioIndex).IsThereOutputDataAvailable Then

            If ShowStatusMsgs Then
                FORMMDI.displayStatus("Saving File - Scenario #" & ScenarioIndex.ToString & " of " & mvarNumScenarios.ToString & " -- Archived Pipe Data")
            End If

            OutBuffer = "[PIPE ARCHIVE DATA -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & mvarScenario(ScenarioIndex).Name & "]"
            StreamWriter.WriteLine()
            StreamWriter.WriteLine(OutBuffer)
            mvarScenario(ScenarioIndex).WriteScenarioArchivePipeData(StreamWriter)

        End If

        If mvarScenario(ScenarioIndex).IsThereOutputDataAvailable Then

            If ShowStatusMsgs Then
                FORMMDI.displayStatus("Saving File - Scenario #" & ScenarioIndex.ToString & " of " & mvarNumScenarios.ToString & " -- Archived Leg Data")
            End If

            OutBuffer = "[LEG ARCHIVE DATA -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & mvarScenario(ScenarioIndex).Name & "]"
            StreamWriter.WriteLine()
            StreamWriter.WriteLine(OutBuffer)
            mvarScenario(ScenarioIndex).WriteScenarioArchiveLegData(StreamWriter)
        End If

        ' GSC variable and goal archives need both GSCEnabled and available output data. If either
        ' is false, neither the header nor the data is written.
        If GSCEnabled Then

            If mvarScenario(ScenarioIndex).IsThereOutputDataAvailable Then

                If ShowStatusMsgs Then
                    FORMMDI.displayStatus("Saving File - Scenario #" & ScenarioIndex.ToString & " of " & mvarNumScenarios.ToString & " -- Archived GSC Variable Data")
                End If

                OutBuffer = "[GSC VARIABLE ARCHIVE DATA -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & mvarScenario(ScenarioIndex).Name & "]"
                StreamWriter.WriteLine()
                StreamWriter.WriteLine(OutBuffer)
                mvarScenario(ScenarioIndex).WriteScenarioArchiveGSCVariableData(StreamWriter)
            End If
        End If

        If GSCEnabled Then
            If mvarScenario(ScenarioIndex).IsThereOutputDataAvailable Then
                If ShowStatusMsgs Then
                    FORMMDI.displayStatus("Saving File - Scenario #" & ScenarioIndex.ToString & " of " & mvarNumScenarios.ToString & " -- Archived GSC Goal Data")
                End If

                OutBuffer = "[GSC GOAL ARCHIVE DATA -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & mvarScenario(ScenarioIndex).Name & "]"
                StreamWriter.WriteLine()
                StreamWriter.WriteLine(OutBuffer)
                mvarScenario(ScenarioIndex).WriteScenarioArchiveGSCGoalData(StreamWriter)

            End If
        End If

        ' Pipe sizing archive data is written only when ANSEnabled is set and output data exists.
        If ANSEnabled Then
            If mvarScenario(ScenarioIndex).IsThereOutputDataAvailable Then
                If ShowStatusMsgs Then
                    FORMMDI.displayStatus("Saving File - Scenario #" & ScenarioIndex.ToString & " of " & mvarNumScenarios.ToString & " -- Archived Pipe Sizing Data")
                End If
                OutBuffer = "[PIPE SIZING ARCHIVE DATA -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & mvarScenario(ScenarioIndex).Name & "]"
                StreamWriter.WriteLine()
                StreamWriter.WriteLine(OutBuffer)
                mvarScenario(ScenarioIndex).WriteScenarioArchiveOptPipeData(StreamWriter)
            End If

        End If


        ' Junction cost archive data depends only on output data being available. Pipe cost data
        ' below also requires ShowFullCostInfo() to return true.
        If mvarScenario(ScenarioIndex).IsThereOutputDataAvailable Then
            If ShowStatusMsgs Then
                FORMMDI.displayStatus("Saving File - Scenario #" & ScenarioIndex.ToString & " of " & mvarNumScenarios.ToString & " -- Archived Junction Cost Data")
            End If

            OutBuffer = "[JUNCTION COST ARCHIVE DATA -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & mvarScenario(ScenarioIndex).Name & "]"
            StreamWriter.WriteLine()
            StreamWriter.WriteLine(OutBuffer)
            mvarScenario(ScenarioIndex).WriteScenarioArchiveCostJctData(StreamWriter)

        End If

        If ShowFullCostInfo() Then
            If mvarScenario(ScenarioIndex).IsThereOutputDataAvailable Then
                If ShowStatusMsgs Then
                    FORMMDI.displayStatus("Saving File - Scenario #" & ScenarioIndex.ToString & " of " & mvarNumScenarios.ToString & " -- Archived Pipe Cost Data")
                End If
                OutBuffer = "[PIPE COST ARCHIVE DATA -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & mvarScenario(ScenarioIndex).Name & "]"
                StreamWriter.WriteLine()
                StreamWriter.WriteLine(OutBuffer)
                mvarScenario(ScenarioIndex).WriteScenarioArchiveCostPipeData(StreamWriter)

            End If
        End If


    End Sub

    ''' <summary>
    ''' Writes the manager-level header lines and then every scenario's sections to the same writer.
    ''' It also changes scenario state while saving: output file names may be renamed or cleared,
    ''' and ScenarioDataSavedFlag is set.
    ''' </summary>
    Friend Sub SaveScenarioManager(ByRef StreamwWriter As System.IO.StreamWriter, ByVal ShowStatusMsgs As Boolean)

        If EXE_Mode Then On Error Resume Next

        ' The count is written first, and every loop below runs from 1 to mvarNumScenarios. A
        ' count of zero still writes the count, starting-scenario, output-order and format lines,
        ' but no per-scenario lines.
        StreamwWriter.WriteLine("Number of Scenarios= " & ToSTR(mvarNumScenarios))

        For ScenarioIndex = 1 To mvarNumScenarios
            With mvarScenario(ScenarioIndex)

                ' The stored read-only flag is written as is, unless Lock.GetIsReadOnly() is true,
                ' in which case "0" is written in its place.
                Dim ReadOnlyString As String = .ReadOnlyScenarioFlag.ToString

                If Lock.GetIsReadOnly() Then
                    ReadOnlyString = 0.ToString
                End If


                ' The fields are comma-joined in a fixed order: name, parent, notes length, notes,
                ' disconnected, batch, read-only, type and layer preset ID. The notes are trimmed
                ' and not comma-stripped, with their trimmed length written first. For example,
                ' notes of "  hi " give the fields "2,hi".
                Dim ScenarioInfo As String = "Scenario #" & ToSTR(ScenarioIndex) & "= "
                ScenarioInfo = ScenarioInfo & RemoveFluidComma(.Name, "", True)
                ScenarioInfo = ScenarioInfo & "," & RemoveFluidComma(.Parent, "", True)
                ScenarioInfo = ScenarioInfo & "," & .Notes.Trim.Length
                ScenarioInfo = ScenarioInfo & "," & .Notes.Trim
                ScenarioInfo = ScenarioInfo & "," & CBooleanWrite(.DisconnectedFlag)
                ScenarioInfo = ScenarioInfo & "," & CBooleanWrite(.IncludeInBatchFile)
                ScenarioInfo = ScenarioInfo & "," & ReadOnlyString
                ScenarioInfo = ScenarioInfo & "," & .ScenarioTypeFlag.ToString
                ScenarioInfo = ScenarioInfo & "," & .ScenarioLayerPresetID.ToString


                StreamwWriter.WriteLine(ScenarioInfo)
            End With
        Next ScenarioIndex

        ' If SaveLastScenario is off, the file always records scenario 1 as the starting scenario,
        ' not the current one.
        If GeneralPref.SaveLastScenario Then
            StreamwWriter.WriteLine("Starting Scenario = " & ToSTR(mvarCurrentNumber))
        Else
            StreamwWriter.WriteLine("Starting Scenario = " & ToSTR(1))
        End If

        With mvarScenario
            For index = 1 To mvarNumScenarios
                With mvarScenario(index)
                    ' An Outfile line is written for every scenario, including those with no
                    ' transient output name. Those get "Outfile #n= " with nothing after it.
                    Dim ScenarioString As String = "Outfile #" & ToSTR(index) & "= "
                    If EmptyString(.TransientOutputFileName) = False Then
                        'See if output file name has changed
                        With mvarScenario(index)
                            ' The name is treated as changed if OutputFileNameDifferentFromInput
                            ' says so, or if the stored full path differs from the path
                            ' BuildFilePath builds from the name. That comparison is
                            ' case-insensitive through ToUpperAFT.
                            Dim DifferentOutput As Boolean = OutputFileNameDifferentFromInput(.TransientOutputFileName)
                            Dim OutputNameIsDifferent = False
                            If ToUpperAFT(.TransientOutputFileNameFullPath) = ToUpperAFT(BuildFilePath(.TransientOutputFileName, 7, 0)) Then
                                OutputNameIsDifferent = False
                            Else
                                OutputNameIsDifferent = True

                            End If

                            ' When the name has changed, an existing file is renamed through
                            ' RenameOutFile and the returned name is kept. A missing file clears
                            ' the name, so the Outfile line ends empty.
                            If DifferentOutput Or OutputNameIsDifferent Then
                                If FileExists(.TransientOutputFileNameFullPath) Then
                                    .TransientOutputFileName = RenameOutFile(.TransientOutputFileName, .TransientOutputFileNameFullPath, False)
                                Else
                                    .TransientOutputFileName = ""
                                End If
                            End If

                        End With
                    End If

                    ScenarioString = ScenarioString & .TransientOutputFileName
                    ' The saved flag is set here for each scenario, before WriteScenarioToFile has
                    ' written any of that scenario's sections.
                    .ScenarioDataSavedFlag = True
                    StreamwWriter.WriteLine(ScenarioString)
                End With

            Next index
        End With

        For ScenarioIndex = 1 To mvarNumScenarios
            ' One checkpoint line is written per scenario, even if the steps string is empty.
            StreamwWriter.WriteLine("Checkpoint File Steps #" & ToSTR(ScenarioIndex) & "= " & mvarScenario(ScenarioIndex).CheckpointFileTimeStepsString)
        Next ScenarioIndex

        If ShowFullCostInfo() Then
            For index = 1 To mvarNumScenarios
                With mvarScenario(index)
                    ' KBase lines are written only for scenarios with a file name, so the numbers
                    ' after "#" can skip scenarios. NextKBaseID follows them, and both are written
                    ' only when ShowFullCostInfo() is true.
                    If EmptyString(.KBaseOutputFileName) = False Then
                        Dim ScenarioString As String = "KBasefile #" & ToSTR(index) & "= "

                        ScenarioString = ScenarioString & .KBaseOutputFileName

                        StreamwWriter.WriteLine(ScenarioString)
                    End If


                End With
            Next index

            StreamwWriter.WriteLine("NextKBaseID= " & ToSTR(NextKBaseFileID))

        End If

        ' The output order is refreshed before it is written, so mvarNumMSOutputScenarios and
        ' mvarMSOutputScenarioOrder reflect the current scenarios. The line holds the count, then
        ' each scenario number. For example, two scenarios ordered 3 then 1 give "Output Scenario
        ' Order= 2,3,1", assuming ToSTR gives plain digits.
        UpdateScenarioOutputOrder()

        Dim OutputInfo As String = "Output Scenario Order= " & ToSTR(mvarNumMSOutputScenarios)
        For scenarioIndex = 1 To mvarNumMSOutputScenarios
            OutputInfo = OutputInfo & "," & ToSTR(mvarMSOutputScenarioOrder(scenarioIndex))
        Next scenarioIndex
        StreamwWriter.WriteLine(OutputInfo)

        OutputInfo = "Output Scenario Color= " & ToSTR(mvarNumMSOutputScenarios)
        Dim OleValue As Integer
        For scenarioIndex = 1 To mvarNumMSOutputScenarios
            ' Colors follow the same order as the order line. Each entry indexes mvarScenario by
            ' the scenario number stored in the order array, and the color is written as its OLE
            ' integer from ColorTranslator.ToOle.
            OleValue = ColorTranslator.ToOle(mvarScenario(mvarMSOutputScenarioOrder(scenarioIndex)).OutputDisplayColor)
            OutputInfo = OutputInfo & "," & ToSTR(OleValue)
        Next scenarioIndex
        StreamwWriter.WriteLine(OutputInfo)

        StreamwWriter.WriteLine("Output Name Format= " & ToSTR(MSOutputNameFormat))
        StreamwWriter.WriteLine("Output Display Current= " & ToSTR(MSOutputDispCurrent))

        ' UpdateDisplayInterval sets DisplayInterval before the loop.
        Call UpdateDisplayInterval()
        ' UpdateStatusDisplay is true only when the index is a multiple of DisplayInterval. For
        ' example, with an interval of 5 it is true for scenarios 5, 10, 15 and false for the
        ' rest.
        For index = 1 To mvarNumScenarios
            'to keep from showing every scenario display.  This will slow down the process.
            UpdateStatusDisplay = (index Mod DisplayInterval) = 0

            ' The loop index is passed as both ScenarioIndex and ScenarioNum, so section headers
            ' carry the same number as the "Scenario #" header lines.
            WriteScenarioToFile(StreamwWriter, index, index, ShowStatusMsgs)

        Next index
        ' UpdateStatusDisplay is reset to True after the loop, so it does not stay false when the
        ' last index is not a multiple of the interval.
        UpdateStatusDisplay = True
    End Sub
End Class
