Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Windows.Forms
Imports ParametricDataDotNetStandard

Partial Module Dialog_Mod

#Region "Save As Dialog Procedures"

    Friend Sub SaveProjectDialog(ByRef Cancel_Op As Boolean, Optional ShowStatusMsgs As Boolean = True)
        Dim MsgText As String

        ' The name is trimmed and compared in upper case, so "Untitled" or "untitled " also goes
        ' to Save As, and Save As then sets Cancel_Op.
        If ToUpperAFT(ProjectName).Trim() = "UNTITLED" Then
            SaveProjectAsDialog(Cancel_Op, ShowStatusMsgs)  'if this is an untitled file, call subroutine to do the Save As Menu operation
        Else
            Dim importBeforeSaveMsg As Boolean = PromptUserToImportLayersOnSave()
            If importBeforeSaveMsg Then
                ' show the layers import window to inform user they may want to refresh the layers data
                Dim frmImport = New WorkspaceLayers_Import_Form()
                ' The import window is modal with FORMMDI as owner, so the "still save?" question
                ' only appears after the user closes it.
                frmImport.ShowDialog(FORMMDI)

                ' prompt user if they still want to save in this situation
                MsgText = "Would you still like to save the model?"
                Dim res As DialogResult = MessageBox.Show(FORMMDI, MsgText, "Save Model", MessageBoxButtons.YesNo)
                If res = Windows.Forms.DialogResult.No Then
                    ' Declining sets Cancel_Op, so the caller stops as well.
                    Cancel_Op = True
                    Return
                End If
            End If

            ' Cancel_Op is cleared before the save, so a caller such as OpenProjectDialog goes on
            ' once the model has been written.
            Cancel_Op = False
            Cursor.Current = Cursors.WaitCursor 'Display the hourglass cursor
            'save a file with the ASC extension, containing the current values for build object properties and classifications
            'since this is a save to AFT (ASC) file, ShowDeletedMessage = True
            SaveBuildFile(0, 0, True, ShowStatusMsgs, True, Nothing)
            Cursor.Current = Cursors.Default 'Display the default cursor

            ' hide number of layers flyout
            Workspace_Layers_Module.CanShowLayersImportFlyout = False
            FORMMDI.WorkspaceLayers.HideImportInfoFlyout()
        End If
    End Sub

    ''' <summary>
    ''' The blank line keeps the section header apart from the block written before it; only the
    ''' header is written here.
    ''' </summary>
    Private Sub SaveReferences(ByVal StreamWriter As StreamWriter)
        StreamWriter.WriteLine()
        StreamWriter.WriteLine("[REFERENCE]")
    End Sub

    Friend Sub SaveSuperfile()
        ' Logic:
        '   If the demo type is 1 or 3, display a message and exit
        '   Show the Save As dialog box for a superfile
        '   If the user selects Cancel, exit; if an error occurs, display it and exit
        '   Otherwise show the hourglass cursor and write the superfile header line
        Dim OutFileNum As Integer
        Dim MenuPaths() As String

        ' Start ------------------------------------------------------------------
        ' Added this code parallel to Save and Save As to catch and display if we are in DEMO 1 OR DEMO 3.
        If DemoType = 1 Or DemoType = 3 Then ' INPUT ONLY
            ' The cursor is reset before the message so the warning is not shown under an
            ' hourglass.
            Cursor.Current = Cursors.Default
            Dim msg As String = "Cannot create Superfiles with Demo Option " & ToSTR(DemoType) & "."
            Call ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
            Exit Sub
        End If
        ' End ---------------------------------------------------------------------------------------------------------------------------

        Dim msgTitle As String = "Create " & AppNameVer & " Superfile"
        Dim fileFilter As String = "Arrow Superfile (*.asf)|*.asf"
        Dim defExt As String = ".asf"
        Dim defFileNameFilter As String = "*.asf"
        Dim Filename As String

        ' Superfiles are always saved with .asf extension;  Don't need to worry about SAVE AS tags
        Dim res As DialogResult = DisplaySaveFileDialog(msgTitle, fileFilter, defExt, defFileNameFilter, Nothing, Nothing, True)
        ' Cancelling the dialog ends the procedure before anything is written.
        If res = System.Windows.Forms.DialogResult.Cancel Then Exit Sub

        'Check for errors
        If Err.Number <> 0 Then
            Dim errMsg As New Text.StringBuilder
            errMsg.AppendLine("The following error occurred while saving to file:")
            errMsg.AppendLine()
            ' The error text is indented by six spaces under the heading line.
            errMsg.Append(" "c, 6)
            errMsg.AppendLine(CMDialogErrorCheck(Err.Number))
            'Display a message and exit this function
            Call ShowMessage(errMsg, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing)
            Exit Sub

        Else
            Cursor.Current = Cursors.WaitCursor 'Display the hourglass cursor

            'Save menu path names
            ReDim MenuPaths(1)

            'Open new output file and save required-file information
            Filename = FORMMDI.CMDialogSave.FileName

            OutFileNum = FreeFile()
            FileOpen(OutFileNum, Filename, OpenMode.Output)
            ' The header line is written in upper case and ends with " SUPERFILE".
            PrintLine(OutFileNum, ToUpperAFT(GetAppVersionString(6)) & " SUPERFILE")
            FileClose(OutFileNum)

        End If
    End Sub

    Friend Sub SaveUnitPref(ByVal StreamWriter As StreamWriter)
        'Saves unit preferences
        'Saves Prompt Filtering Units(percent)
        'Saves SELITEM as TRUE if USE SELECTED PREFERRED UNITS
        'PROMPTUNIT(each member of array: ParameterData.PreferredUnits)
        'contains one required unit for each Slurry Equation, Pump Curve, and Tank Dimension
        'Saves all custom unit information
        If EXE_Mode Then
            ' In EXE_Mode a failing write is skipped and the remaining lines are still written; in
            ' other modes the error goes to the caller.
            On Error Resume Next
        End If

        ' Custom unit definitions are written before the unit system lines.
        Units_Mod.WriteCustomUnits(StreamWriter)

        'output UNITSYSTEM requirements
        StreamWriter.WriteLine("Unit System= " & ParameterData.UnitSystem)
        ' output SIDEFAULTS requirements
        StreamWriter.WriteLine("SI Defaults= " & ParameterData.SIDefault)
        'output UNITFILTER requirements
        StreamWriter.WriteLine("Unit Filter= " & CType(ParameterData.UnitFilter, Integer))
        ' output UNITINDUSTRIES requirements
        StreamWriter.WriteLine("Unit Industries= " & ConvertListToCommaSepString(ParameterData.UnitIndustries, True))
        Dim i As Integer
        Dim str As String = "Preferred Units= "
        ' output PROMPTUNIT requirements
        For i = 0 To ParameterData.PreferredUnits.Length - 1
            str &= ParameterData.PreferredUnits(i)
            If i < ParameterData.PreferredUnits.Length - 1 Then str &= ","
        Next
        StreamWriter.WriteLine(str)

        ' output the user unit configuration info
        WriteUnitConfig(StreamWriter)
    End Sub

    Friend Sub SaveVisualPref(ByVal StreamWriter As StreamWriter)
        'Save Visual Setup information
        'Saved:
        '   VRSHOWOPTIONS: display on or off - title, filename, comment, unit system, DMS/DMNS/Properties (nothing)
        '                                  - N/A, N/A, N/A, N/A, Pipe Flags (open or closed', TurboNet Link Pipes, Workspace Symbols (last two are unused)
        '   AUTOREFRESH: auto refresh once model is built, if time stepping, and when parameters are changed (0 is off, 1 is on)
        '   VRNUMDIGITS: number of displayed digits (used 5)
        '   VRFONT: data font type
        '   VRFONTSTYLE: data font style - size,bold,italic ('T'rue OR 'F'alse)
        '   VRTITLEFONT: title font type
        '   VRTITLEFONTSTYLE: title font style - size,bold,italic ('T'RUE OR 'F'ALSE)
        '   VRLEGENDFONT: legend font type
        '   VRLEGENDFONTSTYLE: legend font style - size,bold,italic ('T'rue OR 'F'alse)
        '   VROUTPUTFILTER: filter output parameters by area, reaction, or fitting

        'Save the Visual Results Window Text
        'CAUTION:  For writing the headings and overall number of parameters in each group on the Visual Results Window
        '          the variables Digit,AutoRefresh,ParamFilter,VRColorMaps,VRColorMapOper,VRColorMapParam,VRColorMapValue,VRColorMapColor
        '          must be saved to the file

        If EXE_Mode Then
            ' As in SaveUnitPref, only EXE_Mode carries on past a failing line.
            On Error Resume Next
        End If
        Dim i As Integer, ii As Integer
        Dim TempString As String
        With VisualOutput
            'Write VisualOutput Flags to file
            'This includes whether a specific param is selected and also the ShowTitle, ShowFileName and ShowComment flags.
            TempString = "VRShowOptions= "
            ' Each flag's meaning is its position in the list. The four leading zeros keep the
            ' later flags in place, so ShowTitle is always the fifth value and ShowWkspcSymbols
            ' the eighteenth.
            TempString &= "0,0,0,0"
            TempString &= "," & ToSTR(.ShowTitle)
            TempString &= "," & ToSTR(.ShowFilename)
            TempString &= "," & ToSTR(.ShowComment)
            TempString &= "," & ToSTR(.ShowUnits)
            TempString &= "," & ToSTR(.ShowOnFirstPipe)
            TempString &= "," & ToSTR(.UseClosedSymbols)
            TempString &= "," & ToSTR(.UseClosedStyle)
            TempString &= "," & ToSTR(.ShowBackgroundPicture)
            TempString &= "," & ToSTR(.ShowGrid)
            TempString &= "," & ToSTR(.ShowScenarioName)
            TempString &= "," & ToSTR(.ShowTime)
            TempString &= "," & ToSTR(.VRShowLinkedPipes)
            TempString &= "," & ToSTR(.ShowWkspcSymbols)
            StreamWriter.WriteLine(TempString)

            'Auto Refresh results
            StreamWriter.WriteLine("AutoRefresh= " & ToSTR(.AutoRefresh))

            'Display digits
            StreamWriter.WriteLine("VRNumDigits= " & ToSTR(.Digits))

            'VR Font
            StreamWriter.WriteLine("VRFont= " & .Font.Name)
            ' The style line is "size,bold,italic". The same layout is used for the title and
            ' legend fonts.
            TempString = "VRFontStyle= " & ToSTR(.Font.Size) & ","
            TempString &= ToSTR(.Font.Bold) & ","
            TempString &= ToSTR(.Font.Italic)
            StreamWriter.WriteLine(TempString)

            'VR Title Font
            StreamWriter.WriteLine("VRTitleFont= " & .TitleFont.Name)
            TempString = "VRTitleFontStyle= " & ToSTR(.TitleFont.Size) & ","
            TempString &= ToSTR(.TitleFont.Bold) & ","
            TempString &= ToSTR(.TitleFont.Italic)
            StreamWriter.WriteLine(TempString)

            'VR Legend Font
            StreamWriter.WriteLine("VRLegendFont= " & .LegendFont.Name)
            TempString = "VRLegendFontStyle= " & ToSTR(.LegendFont.Size) & ","
            TempString &= ToSTR(.LegendFont.Bold) & ","
            TempString &= ToSTR(.LegendFont.Italic)
            StreamWriter.WriteLine(TempString)

            ' Write Color Map Settings
            StreamWriter.WriteLine("VRColorMapOptions= " & _
                                   .VRColorMapOptions)
            ' There are exactly three colour maps, indexed 0 to 2. The index is appended to each
            ' key, e.g. "VRNumColorMaps2".
            For i = 0 To 2
                StreamWriter.WriteLine("VRNumColorMaps" & ToSTR(i) & "= " & _
                                       .VRColorMaps(i))
                ' A map with a count of zero writes only its count line. Its parameter, absolute,
                ' value, operation and colour lines are left out.
                If .VRColorMaps(i) > 0 Then
                    'Color Map Param
                    StreamWriter.WriteLine("VRColorMapParam" & ToSTR(i) & "= " & _
                                   .VRColorMapParam(i) & ", " & _
                                   .VRColorMapUnits(i))
                    StreamWriter.WriteLine("VRColorMapAbsolute" & ToSTR(i) & "= " & _
                                   .VRColorMapAbs(i))
                    TempString = "VRColorMapValue" & ToSTR(i) & "= "
                    ' Map entries are 1-based, from 1 to the count. The last entry is appended
                    ' without a trailing comma, so a count of 3 gives "v1,v2,v3", and a count of 1
                    ' skips the loop and writes only "v1".
                    For ii = 1 To .VRColorMaps(i) - 1
                        TempString &= ToSTR(.VRColorMapValue(i, ii)) & ","
                    Next
                    TempString &= ToSTR(.VRColorMapValue(i, .VRColorMaps(i)))
                    StreamWriter.WriteLine(TempString)
                    TempString = "VRColorMapOperation" & ToSTR(i) & "= "
                    ' Operations use the same 1-based, comma-joined layout as the values, so entry
                    ' n of each list refers to the same band.
                    For ii = 1 To .VRColorMaps(i) - 1
                        TempString &= ToSTR(.VRColorMapOper(i, ii)) & ","
                    Next
                    TempString &= ToSTR(.VRColorMapOper(i, .VRColorMaps(i)))
                    StreamWriter.WriteLine(TempString)
                    TempString = "VRColorMapColor" & ToSTR(i) & "= "
                    ' Colours follow the same layout. All three lists hold exactly the map's count
                    ' of entries.
                    For ii = 1 To .VRColorMaps(i) - 1
                        TempString &= ToSTR(.VRColorMapColor(i, ii)) & ","
                    Next
                    TempString &= ToSTR(.VRColorMapColor(i, .VRColorMaps(i)))
                    StreamWriter.WriteLine(TempString)
                End If
            Next i

            ' Build 11.0.0144 - moved to the top as the way we print the parameters to the screen uses this info
            'Save the preference for whether or not we want to FILTER the output
            'The group defaults should have already been set internally
            StreamWriter.WriteLine("VROutputFilter= " & ToSTR(.VRParamFilter(1)))

            Dim paramStr As String
            ' Each output group writes its parameter line followed by its unit line. The groups go
            ' in a fixed order: Pipe, PipeHeatTransfer, PipeSlurry, PipeSizing, pipe design
            ' requirements, Jct, Pump, Valve, HEX, Tank.
            paramStr = .GetVRGroupParamStringForFileWrite(OutputParamGroupEnum.paramGroupPipe, "Pipe", VRModeEnum.ModeSteadyOutput)
            StreamWriter.WriteLine(paramStr)
            paramStr = .GetVRGroupUnitStringForFileWrite(OutputParamGroupEnum.paramGroupPipe, "Pipe", VRModeEnum.ModeSteadyOutput)
            StreamWriter.WriteLine(paramStr)

            paramStr = .GetVRGroupParamStringForFileWrite(OutputParamGroupEnum.paramGroupPipeHT, "PipeHeatTransfer", VRModeEnum.ModeSteadyOutput)
            StreamWriter.WriteLine(paramStr)
            paramStr = .GetVRGroupUnitStringForFileWrite(OutputParamGroupEnum.paramGroupPipeHT, "PipeHeatTransfer", VRModeEnum.ModeSteadyOutput)
            StreamWriter.WriteLine(paramStr)

            paramStr = .GetVRGroupParamStringForFileWrite(OutputParamGroupEnum.paramGroupSlurry, "PipeSlurry", VRModeEnum.ModeSteadyOutput)
            StreamWriter.WriteLine(paramStr)
            paramStr = .GetVRGroupUnitStringForFileWrite(OutputParamGroupEnum.paramGroupSlurry, "PipeSlurry", VRModeEnum.ModeSteadyOutput)
            StreamWriter.WriteLine(paramStr)

            paramStr = .GetVRGroupParamStringForFileWrite(OutputParamGroupEnum.paramGroupPipeSizing, "PipeSizing", VRModeEnum.ModeSteadyOutput)
            StreamWriter.WriteLine(paramStr)
            paramStr = .GetVRGroupUnitStringForFileWrite(OutputParamGroupEnum.paramGroupPipeSizing, "PipeSizing", VRModeEnum.ModeSteadyOutput)
            StreamWriter.WriteLine(paramStr)
            ' Moved ahead of junctions because junctions uses these
            paramStr = .GetVRDesignRequirementStringForFileWrite(DesignRequirementTypeEnum.DesReqsPipes, VRModeEnum.ModeSteadyOutput)
            StreamWriter.WriteLine(paramStr)

            paramStr = .GetVRGroupParamStringForFileWrite(OutputParamGroupEnum.paramGroupJct, "Jct", VRModeEnum.ModeSteadyOutput)
            StreamWriter.WriteLine(paramStr)
            paramStr = .GetVRGroupUnitStringForFileWrite(OutputParamGroupEnum.paramGroupJct, "Jct", VRModeEnum.ModeSteadyOutput)
            StreamWriter.WriteLine(paramStr)
            ' Junction, pump and valve design requirements each follow their own group's unit
            ' line. HEX and Tank have no design requirement line.
            paramStr = .GetVRDesignRequirementStringForFileWrite(DesignRequirementTypeEnum.DesReqsJcts, VRModeEnum.ModeSteadyOutput)
            StreamWriter.WriteLine(paramStr)

            paramStr = .GetVRGroupParamStringForFileWrite(OutputParamGroupEnum.paramGroupPmpSmry, "Pump", VRModeEnum.ModeSteadyOutput)
            StreamWriter.WriteLine(paramStr)
            paramStr = .GetVRGroupUnitStringForFileWrite(OutputParamGroupEnum.paramGroupPmpSmry, "Pump", VRModeEnum.ModeSteadyOutput)
            StreamWriter.WriteLine(paramStr)
            paramStr = .GetVRDesignRequirementStringForFileWrite(DesignRequirementTypeEnum.DesReqsPmps, VRModeEnum.ModeSteadyOutput)
            StreamWriter.WriteLine(paramStr)

            paramStr = .GetVRGroupParamStringForFileWrite(OutputParamGroupEnum.paramGroupValveSmry, "Valve", VRModeEnum.ModeSteadyOutput)
            StreamWriter.WriteLine(paramStr)
            paramStr = .GetVRGroupUnitStringForFileWrite(OutputParamGroupEnum.paramGroupValveSmry, "Valve", VRModeEnum.ModeSteadyOutput)
            StreamWriter.WriteLine(paramStr)
            paramStr = .GetVRDesignRequirementStringForFileWrite(DesignRequirementTypeEnum.DesReqsValves, VRModeEnum.ModeSteadyOutput)
            StreamWriter.WriteLine(paramStr)

            paramStr = .GetVRGroupParamStringForFileWrite(OutputParamGroupEnum.paramGroupHexSmry, "HEX", VRModeEnum.ModeSteadyOutput)
            StreamWriter.WriteLine(paramStr)
            paramStr = .GetVRGroupUnitStringForFileWrite(OutputParamGroupEnum.paramGroupHexSmry, "HEX", VRModeEnum.ModeSteadyOutput)
            StreamWriter.WriteLine(paramStr)

            paramStr = .GetVRGroupParamStringForFileWrite(OutputParamGroupEnum.paramGroupTankSmry, "Tank", VRModeEnum.ModeSteadyOutput)
            StreamWriter.WriteLine(paramStr)
            paramStr = .GetVRGroupUnitStringForFileWrite(OutputParamGroupEnum.paramGroupTankSmry, "Tank", VRModeEnum.ModeSteadyOutput)
            StreamWriter.WriteLine(paramStr)

            ' Update file format for XTS and then user states change in alogorithm during the solutionMode.
            If XTSEnabled AndAlso FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeTransientXTS Then

                paramStr = .GetVRGroupParamStringForFileWrite(OutputParamGroupEnum.paramGroupPipe, "Pipe", VRModeEnum.ModeTransientOutput)
                StreamWriter.WriteLine(paramStr)
                paramStr = .GetVRGroupUnitStringForFileWrite(OutputParamGroupEnum.paramGroupPipe, "Pipe", VRModeEnum.ModeTransientOutput)
                StreamWriter.WriteLine(paramStr)

                paramStr = .GetVRGroupParamStringForFileWrite(OutputParamGroupEnum.paramGroupPipeHT, "PipeHeatTransfer", VRModeEnum.ModeTransientOutput)
                StreamWriter.WriteLine(paramStr)
                paramStr = .GetVRGroupUnitStringForFileWrite(OutputParamGroupEnum.paramGroupPipeHT, "PipeHeatTransfer", VRModeEnum.ModeTransientOutput)
                StreamWriter.WriteLine(paramStr)

                paramStr = .GetVRGroupParamStringForFileWrite(OutputParamGroupEnum.paramGroupSlurry, "PipeSlurry", VRModeEnum.ModeTransientOutput)
                StreamWriter.WriteLine(paramStr)
                paramStr = .GetVRGroupUnitStringForFileWrite(OutputParamGroupEnum.paramGroupSlurry, "PipeSlurry", VRModeEnum.ModeTransientOutput)
                StreamWriter.WriteLine(paramStr)

                paramStr = .GetVRGroupParamStringForFileWrite(OutputParamGroupEnum.paramGroupPipeSizing, "PipeSizing", VRModeEnum.ModeTransientOutput)
                StreamWriter.WriteLine(paramStr)
                paramStr = .GetVRGroupUnitStringForFileWrite(OutputParamGroupEnum.paramGroupPipeSizing, "PipeSizing", VRModeEnum.ModeTransientOutput)
                StreamWriter.WriteLine(paramStr)

                paramStr = .GetVRGroupParamStringForFileWrite(OutputParamGroupEnum.paramGroupJct, "Jct", VRModeEnum.ModeTransientOutput)
                StreamWriter.WriteLine(paramStr)
                paramStr = .GetVRGroupUnitStringForFileWrite(OutputParamGroupEnum.paramGroupJct, "Jct", VRModeEnum.ModeTransientOutput)
                StreamWriter.WriteLine(paramStr)

                paramStr = .GetVRGroupParamStringForFileWrite(OutputParamGroupEnum.paramGroupPmpSmry, "Pump", VRModeEnum.ModeTransientOutput)
                StreamWriter.WriteLine(paramStr)
                paramStr = .GetVRGroupUnitStringForFileWrite(OutputParamGroupEnum.paramGroupPmpSmry, "Pump", VRModeEnum.ModeTransientOutput)
                StreamWriter.WriteLine(paramStr)

                paramStr = .GetVRGroupParamStringForFileWrite(OutputParamGroupEnum.paramGroupValveSmry, "Valve", VRModeEnum.ModeTransientOutput)
                StreamWriter.WriteLine(paramStr)
                paramStr = .GetVRGroupUnitStringForFileWrite(OutputParamGroupEnum.paramGroupValveSmry, "Valve", VRModeEnum.ModeTransientOutput)
                StreamWriter.WriteLine(paramStr)

                paramStr = .GetVRGroupParamStringForFileWrite(OutputParamGroupEnum.paramGroupHexSmry, "HEX", VRModeEnum.ModeTransientOutput)
                StreamWriter.WriteLine(paramStr)
                paramStr = .GetVRGroupUnitStringForFileWrite(OutputParamGroupEnum.paramGroupHexSmry, "HEX", VRModeEnum.ModeTransientOutput)
                StreamWriter.WriteLine(paramStr)

                paramStr = .GetVRGroupParamStringForFileWrite(OutputParamGroupEnum.paramGroupTankSmry, "Tank", VRModeEnum.ModeTransientOutput)
                StreamWriter.WriteLine(paramStr)
                paramStr = .GetVRGroupUnitStringForFileWrite(OutputParamGroupEnum.paramGroupTankSmry, "Tank", VRModeEnum.ModeTransientOutput)
                StreamWriter.WriteLine(paramStr)
            End If

            ' Add in the savings for the filter params for input
            StreamWriter.WriteLine("VRInputFilter= " & ToSTR(.VRParamFilter(0)))

            ' write VR input headers and unit names out in file.
            'NOTE:  We now store UNITNAMES for input department for pipes and junctions instead of representative units for flow and pressure for the department
            'The reader module accounts for the needed translation.
            paramStr = .GetVRGroupParamStringForFileWrite(OutputParamGroupEnum.paramGroupPipe, "Pipe", VRModeEnum.ModeInput)
            ' Input mode writes only parameter lines, with no unit lines, and only for the Pipe
            ' and Jct groups.
            StreamWriter.WriteLine(paramStr)

            paramStr = .GetVRGroupParamStringForFileWrite(OutputParamGroupEnum.paramGroupJct, "Jct", VRModeEnum.ModeInput)
            StreamWriter.WriteLine(paramStr)
        End With
    End Sub

#End Region

#Region "Open Existing Menu and Files"

    Friend Sub OpenProjectDialog()
        'Prompts the user to save changes if the modelsavedflag   = True, changes not saved
        'Displays the Open AFT dialog box (commondialog,action = 1)for user to enter .afm file

        Dim svPrjName As String = ProjectName
        Dim Cancel_Op As Boolean
        Dim choice As DialogResult '19.0 changed from int to Dialogresult
        Dim msg As New System.Text.StringBuilder

        ' The save prompt is skipped for the viewer version and Demo Option 4 even when changes
        ' are unsaved. In that case the open goes straight to browsing.
        If (ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput Or ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired) _
              And Not ViewerVersion And (DemoType <> 4) Then

            ' If we have output, add this warning to the user on the msg prompt
            If OutputData.IsThereOutput And ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired Then
                ' The output warning is added only when output exists and the unsaved changes
                ' require erasing it.
                msg.Append("Save changes to '" & svPrjName & "'?")
                msg.Append(ControlChars.NewLine & ControlChars.NewLine & "If the model is not saved the output will be erased.")
            Else
                msg.Append("Save changes to '" & svPrjName & "'?")
            End If
            'ask if model has been saved and if not, saves
            choice = ShowMessage(msg, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button3, Nothing)

            ' Button3 (Cancel) is the default, so pressing Enter abandons the open without saving
            ' or deleting anything.
            If choice = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            ElseIf choice = Windows.Forms.DialogResult.Yes Then ' saves the model
                SaveProjectDialog(Cancel_Op, True)
                ' If the save was cancelled, the open stops and the current model stays loaded.
                If Cancel_Op Then
                    Exit Sub
                End If
            Else ' then the user chose to erase the output, remove it from the modelBac directory of the xxxx.afm and clear the xxx.afo output file from current model directory
                ' Choosing No deletes unsaved output only in the erase-required case. If
                ' UserCancelCheck returns True, the open stops before anything is deleted.
                If OutputData.IsThereOutput And ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired Then
                    If UserCancelCheck(False, False) Then
                        Cancel_Op = True
                        Exit Sub
                    Else
                        ' The scenario is marked as not saved before its unsaved output files are
                        ' deleted. These deletions stand even if the file browse that follows is
                        ' cancelled.
                        ScenarioMgr.ActiveScenario.ScenarioDataSavedFlag = False
                        ScenarioMgr.DeleteAllUnSavedOutFiles()
                    End If
                End If
            End If
        End If

        'Browse for a file
        If BrowseToFile("Open Model", ProjectPathName, ProjectName) = Windows.Forms.DialogResult.OK Then
            ' hide number of layers flyout for this workspace as we reset it when the layers are imported.
            CanShowLayersImportFlyout = False
            ' Nothing below runs if the browse is cancelled, so the current model is cleared only
            ' once a new file has been chosen.
            FORMMDI.WorkspaceLayers.HideImportInfoFlyout()

            ' Model objects and output windows are cleared, and project settings reinitialised,
            ' before the file is read, so nothing from the previous model remains.
            Call ClearModelObjects()

            'NOTE: BIG PROBLEM HERE
            'THIS IS MISSING A WHOLE PIECE OF MEMORY THAT
            'IS RELEVANT TO LOCALLY STORED DATA
            Call ClearOutputWindows(False, False, False, False, False)

            ' added this call to catch settings required for a model (ie. a project)
            Call InitializeProjectObjects()

            ' The superfile test is case-sensitive and matches ".asf" anywhere in the name. Any
            ' other name is opened as a build file.
            If ProjectName.IndexOf(".asf") >= 0 Then
                ' this is a superfile - handled by the startup wizard or the migration
            Else
                ' open the file here (don't do this for superfiles as we don't want to data to be loaded into the UI)
                Call OpenNamedBuildFile()
            End If

            ' Save the last workspace view defined in the model
            FORMWorkspace.SaveLastWorkspaceView(False)

            ' Load listboxes on the Undefined Objects form
            FORMWorkspace.UndefinedObjectsForm1.LoadListBoxes()
            ' finished loading AFT - mark the flag as saved since we just loaded this with a new model
            ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        End If
    End Sub

    Friend Function OpenSuperfile_DEAD() As Boolean
    End Function

    Friend Sub PrintGraphDialog()
        ' Graph printing is blocked only in Demo Option 1.
        If DemoType = 1 Then ' Demo Version-This is not to be printed
            Dim msg As String = "You cannot print graphs in Demo Option 1."
            Call ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
            Exit Sub

        Else
            SetBasicPrinterProperties(0)
            ' Primary window 4 is the graph window. Across these procedures 1 is the workspace, 2
            ' input, 3 output, 4 graphs and 5 the Visual Report.
            Print_Form.PrimaryWindow = 4
            PrintReport(CType(-1, Printer_Mod.ExportEnum))
            ' The cursor is reset after printing so it is not left as an hourglass.
            Cursor.Current = Cursors.Default 'resets cursor to DEFAULTARROW so that it is not an hourglass
        End If
    End Sub

    ''' <summary>
    ''' Input printing has no demo restriction and is allowed in every demo option.
    ''' </summary>
    Friend Sub PrintInputDialog()
        Print_Form.PrimaryWindow = 2
        SetBasicPrinterProperties(0)
        PrintReport(CType(-1, Printer_Mod.ExportEnum))
        Cursor.Current = Cursors.Default 'resets cursor to DEFAULTARROW so that it is not an hourglass
    End Sub

    Friend Sub PrintOutputDialog()
        ' Logic:
        '   If demo type 1, display a message and exit
        '   Otherwise set the primary print window and printer properties, then print the output report

        If DemoType = 1 Then ' Demo Type 1 message
            Dim msg As String = "You cannot print output in Demo Option 1."
            Call ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
            Exit Sub
        Else ' demo type 0, 2, 3, 4 are all considered allowing a print OUTPUT option
            ' Output, graphs and input all pass 0 to SetBasicPrinterProperties. Only the Visual
            ' Report and the workspace pass their window number.
            Print_Form.PrimaryWindow = 3

            SetBasicPrinterProperties(0)

            PrintReport(CType(-1, Printer_Mod.ExportEnum))
            Cursor.Current = Cursors.Default 'reset cursor default back
        End If
    End Sub

    Private Sub PrintSetupDialog()
        'printer set is set in two places, in this method and the PrintReport() call to Printer_Mod.SetDocAndPrinterSettings method
        'in this method, we simply check for the error and display the dialog if requested. in the printReport() method we set the printer the program will use
        'as well as its settings.

        Dim pd As PrintDialog = FORMMDI.CMDialogPrint

        ' ShowHelp adds a Help button to the print dialog.
        pd.ShowHelp = True
        pd.ShowDialog()

        ' This clears only the local reference. The dialog itself belongs to FORMMDI and is
        ' reused.
        pd = Nothing
        If Err.Number = 2 Then Exit Sub  'Cancel button was pressed, no error

        'Check for errors
        If Err.Number <> 0 Then
            Dim msg As New Text.StringBuilder
            msg.AppendLine("The following error occurred while accessing printer setup:")
            msg.AppendLine()
            msg.Append(" "c, 6)
            msg.AppendLine(CMDialogErrorCheck(Err.Number))
            Call ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing)
        End If

    End Sub

    Friend Sub PrintVisualResultsDialog()
        If DemoType = 1 Then ' Demo Type 1 message
            Dim msg As String = "You cannot print Visual Report window in Demo Option 1."
            Call ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
            Exit Sub
        Else ' demo type 0, 2, 3, 4 are all considered allowing a print OUTPUT option

            Print_Form.PrimaryWindow = 5
            ' The Visual Report passes 5, matching its primary window number.
            SetBasicPrinterProperties(5)

            PrintReport(CType(-1, Printer_Mod.ExportEnum))
            Cursor.Current = Cursors.Default 'reset cursor default back
        End If
    End Sub

    Friend Sub PrintWorkspaceDialog()
        Try
            Dim UserForm As New Print_Form
            UserForm.PrimaryWindow = 1
            SetBasicPrinterProperties(1)
            PrintReport(CType(-1, Printer_Mod.ExportEnum))
            ' If PrintReport throws, this reset is skipped.
            Cursor.Current = Cursors.Default 'resets cursor to DEFAULTARROW so that it is not an hourglass
        Catch ex As Exception
            ' Any exception ends the procedure silently, with no message shown.
            Exit Sub
        End Try

    End Sub

#End Region

End Module
