' Writes program preferences to a StreamWriter the caller has already opened, as key=value lines:
' per-page print settings, the current graph format, the toolbox layout, parameter defaults and
' fitting-loss favorites. A Save As routine picks a new project file and saves the project to it.
' The writer routines only append lines, so the caller decides the order of sections and owns
' opening and closing the file. Print settings are written as one row per property across five
' page configurations. Values that could break a line or a comma list are escaped before writing.
Partial Module Dialog_Mod
	''' <summary>
	''' Each property becomes one line made of the key, a leading 0 field, and then the values of
	''' PrintPageConfigs(1) through (5). After splitting on commas, the field at position i
	''' therefore belongs to page configuration i. With On Error Resume Next, a statement that fails
	''' is skipped and writing continues with the next one.
	''' </summary>
	Friend Sub SavePrintPageConfig(ByVal StreamWriter As Global.System.IO.StreamWriter)
		On Error Resume Next

		StreamWriter.Write("BoxFont=0,")
        ' Commas in the font string are replaced with the character from Keys.CapsLock, and CRLF
        ' with the character from Keys.KanaMode. This keeps a font description from adding fields
        ' to the comma list or ending the line early. Reading it back requires reversing both
        ' substitutions.
        StreamWriter.Write(CodeBase.CommonControls.FontToString(Printer_Mod.PrintPageConfigs(1).BoxFont).Replace(",", Convert.ToChar(Keys.CapsLock)).Replace(vbCrLf, Convert.ToChar(Keys.KanaMode)) & ",")
        StreamWriter.Write(CodeBase.CommonControls.FontToString(Printer_Mod.PrintPageConfigs(2).BoxFont).Replace(",", Convert.ToChar(Keys.CapsLock)).Replace(vbCrLf, Convert.ToChar(Keys.KanaMode)) & ",")
        StreamWriter.Write(CodeBase.CommonControls.FontToString(Printer_Mod.PrintPageConfigs(3).BoxFont).Replace(",", Convert.ToChar(Keys.CapsLock)).Replace(vbCrLf, Convert.ToChar(Keys.KanaMode)) & ",")
        StreamWriter.Write(CodeBase.CommonControls.FontToString(Printer_Mod.PrintPageConfigs(4).BoxFont).Replace(",", Convert.ToChar(Keys.CapsLock)).Replace(vbCrLf, Convert.ToChar(Keys.KanaMode)) & ",")
        ' The fifth value has no trailing comma, so each row holds six fields, counting the
        ' leading 0.
        StreamWriter.Write(CodeBase.CommonControls.FontToString(Printer_Mod.PrintPageConfigs(5).BoxFont).Replace(",", Convert.ToChar(Keys.CapsLock)).Replace(vbCrLf, Convert.ToChar(Keys.KanaMode)))
        StreamWriter.WriteLine()

        StreamWriter.Write("BoxHeight=0,")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(1).BoxHeight & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(2).BoxHeight & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(3).BoxHeight & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(4).BoxHeight & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(5).BoxHeight)
        StreamWriter.WriteLine()

        StreamWriter.Write("BoxMiddleText=0,")
        ' Middle text is free text, so it gets the same comma and CRLF escaping as the fonts.
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(1).BoxMiddleText.Replace(",", Convert.ToChar(Keys.CapsLock)).Replace(vbCrLf, Convert.ToChar(Keys.KanaMode)) & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(2).BoxMiddleText.Replace(",", Convert.ToChar(Keys.CapsLock)).Replace(vbCrLf, Convert.ToChar(Keys.KanaMode)) & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(3).BoxMiddleText.Replace(",", Convert.ToChar(Keys.CapsLock)).Replace(vbCrLf, Convert.ToChar(Keys.KanaMode)) & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(4).BoxMiddleText.Replace(",", Convert.ToChar(Keys.CapsLock)).Replace(vbCrLf, Convert.ToChar(Keys.KanaMode)) & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(5).BoxMiddleText.Replace(",", Convert.ToChar(Keys.CapsLock)).Replace(vbCrLf, Convert.ToChar(Keys.KanaMode)))
        StreamWriter.WriteLine()

        StreamWriter.Write("BoxPosition=0,")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(1).BoxPosition & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(2).BoxPosition & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(3).BoxPosition & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(4).BoxPosition & ",")
        StreamWriter.Write(CInt(Printer_Mod.PrintPageConfigs(5).BoxPosition))
        StreamWriter.WriteLine()

        StreamWriter.Write("ImagePath=0,")
        ' Image paths are written as they are, without the comma and CRLF escaping used for fonts
        ' and middle text.
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(1).ImagePath & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(2).ImagePath & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(3).ImagePath & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(4).ImagePath & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(5).ImagePath)
        StreamWriter.WriteLine()

        StreamWriter.Write("Landscape=0,")
        ' A Boolean joined with & is written as the word True or False. The toolbox shortcut flags
        ' further down use CInt and are written as integers instead.
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(1).Landscape & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(2).Landscape & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(3).Landscape & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(4).Landscape & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(5).Landscape)
        StreamWriter.WriteLine()

        StreamWriter.Write("LineColor=0,")
        ' ColorTranslator.ToOle turns each color into a single integer, so a color fills exactly
        ' one comma-free field.
        StreamWriter.Write(ColorTranslator.ToOle(Printer_Mod.PrintPageConfigs(1).LineColor) & ",")
        StreamWriter.Write(ColorTranslator.ToOle(Printer_Mod.PrintPageConfigs(2).LineColor) & ",")
        StreamWriter.Write(ColorTranslator.ToOle(Printer_Mod.PrintPageConfigs(3).LineColor) & ",")
        StreamWriter.Write(ColorTranslator.ToOle(Printer_Mod.PrintPageConfigs(4).LineColor) & ",")
        StreamWriter.Write(ColorTranslator.ToOle(Printer_Mod.PrintPageConfigs(5).LineColor))
        StreamWriter.WriteLine()

        StreamWriter.Write("LineStyle=0,")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(1).LineStyle & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(2).LineStyle & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(3).LineStyle & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(4).LineStyle & ",")
        StreamWriter.Write(CInt(Printer_Mod.PrintPageConfigs(5).LineStyle))
        StreamWriter.WriteLine()

        StreamWriter.Write("LineWidth=0,")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(1).LineWidth & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(2).LineWidth & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(3).LineWidth & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(4).LineWidth & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(5).LineWidth)
        StreamWriter.WriteLine()

        StreamWriter.Write("marginBottom=0,")
        ' Margins are formatted through CDecimalWrite, as are the decimal parameters in
        ' SaveParamPref.
        StreamWriter.Write(CDecimalWrite(Printer_Mod.PrintPageConfigs(1).marginBottom) & ",")
        StreamWriter.Write(CDecimalWrite(Printer_Mod.PrintPageConfigs(2).marginBottom) & ",")
        StreamWriter.Write(CDecimalWrite(Printer_Mod.PrintPageConfigs(3).marginBottom) & ",")
        StreamWriter.Write(CDecimalWrite(Printer_Mod.PrintPageConfigs(4).marginBottom) & ",")
        StreamWriter.Write(CDecimalWrite(Printer_Mod.PrintPageConfigs(5).marginBottom))
        StreamWriter.WriteLine()

        StreamWriter.Write("marginLeft=0,")
        StreamWriter.Write(CDecimalWrite(Printer_Mod.PrintPageConfigs(1).marginLeft) & ",")
        StreamWriter.Write(CDecimalWrite(Printer_Mod.PrintPageConfigs(2).marginLeft) & ",")
        StreamWriter.Write(CDecimalWrite(Printer_Mod.PrintPageConfigs(3).marginLeft) & ",")
        StreamWriter.Write(CDecimalWrite(Printer_Mod.PrintPageConfigs(4).marginLeft) & ",")
        StreamWriter.Write(CDecimalWrite(Printer_Mod.PrintPageConfigs(5).marginLeft))
        StreamWriter.WriteLine()

        StreamWriter.Write("marginLeft=0,")
        StreamWriter.Write(CDecimalWrite(Printer_Mod.PrintPageConfigs(1).marginLeft) & ",")
        StreamWriter.Write(CDecimalWrite(Printer_Mod.PrintPageConfigs(2).marginLeft) & ",")
        StreamWriter.Write(CDecimalWrite(Printer_Mod.PrintPageConfigs(3).marginLeft) & ",")
        StreamWriter.Write(CDecimalWrite(Printer_Mod.PrintPageConfigs(4).marginLeft) & ",")
        StreamWriter.Write(CDecimalWrite(Printer_Mod.PrintPageConfigs(5).marginLeft))
        StreamWriter.WriteLine()

        StreamWriter.Write("marginRight=0,")
        StreamWriter.Write(CDecimalWrite(Printer_Mod.PrintPageConfigs(1).marginRight) & ",")
        StreamWriter.Write(CDecimalWrite(Printer_Mod.PrintPageConfigs(2).marginRight) & ",")
        StreamWriter.Write(CDecimalWrite(Printer_Mod.PrintPageConfigs(3).marginRight) & ",")
        StreamWriter.Write(CDecimalWrite(Printer_Mod.PrintPageConfigs(4).marginRight) & ",")
        StreamWriter.Write(CDecimalWrite(Printer_Mod.PrintPageConfigs(5).marginRight))
        StreamWriter.WriteLine()

        StreamWriter.Write("marginTop=0,")
        StreamWriter.Write(CDecimalWrite(Printer_Mod.PrintPageConfigs(1).marginTop) & ",")
        StreamWriter.Write(CDecimalWrite(Printer_Mod.PrintPageConfigs(2).marginTop) & ",")
        StreamWriter.Write(CDecimalWrite(Printer_Mod.PrintPageConfigs(3).marginTop) & ",")
        StreamWriter.Write(CDecimalWrite(Printer_Mod.PrintPageConfigs(4).marginTop) & ",")
        StreamWriter.Write(CDecimalWrite(Printer_Mod.PrintPageConfigs(5).marginTop))
        StreamWriter.WriteLine()

        StreamWriter.Write("Scaling=0,")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(1).Scaling & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(2).Scaling & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(3).Scaling & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(4).Scaling & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(5).Scaling)
        StreamWriter.WriteLine()

        StreamWriter.Write("StretchImage=0,")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(1).StretchImage & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(2).StretchImage & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(3).StretchImage & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(4).StretchImage & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(5).StretchImage)
        StreamWriter.WriteLine()

        StreamWriter.Write("PaperKind=0,")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(1).PaperKind & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(2).PaperKind & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(3).PaperKind & ",")
        StreamWriter.Write(Printer_Mod.PrintPageConfigs(4).PaperKind & ",")
        StreamWriter.Write(CInt(Printer_Mod.PrintPageConfigs(5).PaperKind))
        StreamWriter.WriteLine()

		' A line holding a single space follows the last print row.
		StreamWriter.WriteLine(" ")
	End Sub

    Friend Sub SaveGraphConfig(ByVal StreamWriter As Global.System.IO.StreamWriter)
        On Error Resume Next
        ' Line breaks in the graph format are replaced with the Keys.KanaMode character so the
        ' setting stays on one line. Commas are left as they are because this value is not split
        ' as a list.
        StreamWriter.WriteLine($"CurrentGraphFormat ={CurrentGraphFormat.Replace(vbCrLf, Convert.ToChar(Keys.KanaMode))}")
        StreamWriter.WriteLine()
    End Sub

    ''' <summary>
    ''' Writes the toolbox layout as parallel comma lists, for placed tools and then for unplaced
    ''' tools. A tool's Position decides where it goes: a positive value is its slot in the used
    ''' list, a negative value is its slot in the not-used list, and 0 leaves it out of both lists.
    ''' </summary>
    Friend Sub SaveToolboxPref(ByVal StreamWriter As Global.System.IO.StreamWriter)
        ' Errors are suppressed only when EXE_Mode is set; otherwise an exception propagates to
        ' the caller.
        If EXE_Mode Then
            On Error Resume Next
        End If
        Dim i As Integer
        Dim NumToolsUsed, NumToolsNotUsed As Integer
        ' First pass: counts the placed tools, which is how many entries the used lists will hold.
        For i = 1 To UserFriendlyTypeEnum.Iter
            With ToolboxData(i)
                If .Position > 0 Then
                    NumToolsUsed += 1
                End If
            End With
        Next

        StreamWriter.WriteLine($"NumberOfToolsUsed={NumToolsUsed}")
        ' The arrays have UserFriendlyTypeEnum.Iter + 1 elements. Slot 0 is never written because
        ' Position is only used when it is 1 or more.
        Dim ToolsUsed(UserFriendlyTypeEnum.Iter) As Integer
        Dim ToolIcons(UserFriendlyTypeEnum.Iter) As Integer
        Dim ToolIconRotation(UserFriendlyTypeEnum.Iter) As Integer
        Dim ToolIconColor(UserFriendlyTypeEnum.Iter) As Integer
        For i = 1 To UserFriendlyTypeEnum.Iter
            With ToolboxData(i)
                If .Position > 0 Then
                    ' Position is the output slot, so the lists come out in toolbox order rather
                    ' than type order. For example, tool 3 at Position 2, tool 7 at Position 1 and
                    ' tool 9 at Position 3 give ToolsUsed=7,3,9. Positions are expected to run
                    ' from 1 to NumToolsUsed without gaps, since only that range is written.
                    ToolsUsed(.Position) = i
                    ToolIcons(.Position) = .UserDefaultIcon
                    ToolIconRotation(.Position) = .UserDefaultRotation
                    ToolIconColor(.Position) = ColorTranslator.ToOle(.UserDefaultColor)
                End If
            End With
        Next
        Dim str As String
        str = "ToolsUsed="
        ' Joins slots 1 to NumToolsUsed with commas and no trailing comma. The same join is
        ' repeated for icons, rotation and colors, so the four lists line up entry by entry.
        For i = 1 To NumToolsUsed
            If i > 1 Then
                str = str & ","
            End If
            str = str & ToSTR(ToolsUsed(i))
        Next
        StreamWriter.WriteLine(str)

        str = "ToolIcons="
        For i = 1 To NumToolsUsed
            If i > 1 Then
                str = str & ","
            End If
            str = str & ToSTR(ToolIcons(i))
        Next
        StreamWriter.WriteLine(str)

        str = "ToolIconRotation="
        For i = 1 To NumToolsUsed
            If i > 1 Then
                str = str & ","
            End If
            str = str & ToSTR(ToolIconRotation(i))
        Next
        StreamWriter.WriteLine(str)
        str = "ToolIconColor="
        For i = 1 To NumToolsUsed
            If i > 1 Then
                str = str & ","
            End If
            str = str & ToSTR(ToolIconColor(i))
        Next
        StreamWriter.WriteLine(str)
        ' * Now the ones NOT used
        For i = 1 To UserFriendlyTypeEnum.Iter
            ' Unplaced tools count only when IsJctTypeValidForApp accepts their type. Tools of
            ' other types are left out of the file even if their Position is negative.
            If ToolboxData(i).Position < 0 And IsJctTypeValidForApp(i) Then
                NumToolsNotUsed += 1
            End If
        Next
        StreamWriter.WriteLine($"NumberOfToolsNotUsed={NumToolsNotUsed}")
        If NumToolsNotUsed > 0 Then
            ' ReDim without Preserve clears the arrays. Entries from the used pass therefore
            ' cannot show up in the not-used lists.
            ReDim ToolsUsed(UserFriendlyTypeEnum.Iter)
            ReDim ToolIcons(UserFriendlyTypeEnum.Iter)
            ReDim ToolIconRotation(UserFriendlyTypeEnum.Iter)
            ReDim ToolIconColor(UserFriendlyTypeEnum.Iter)
            Dim idx As Integer
            For i = 1 To UserFriendlyTypeEnum.Iter
                With ToolboxData(i)
                    If .Position < 0 And IsJctTypeValidForApp(i) Then
                        ' A negative Position is flipped to get the slot. For example, tool 5 at
                        ' -1 and tool 4 at -2 give ToolsNotUsed=5,4.
                        idx = -.Position
                        ToolsUsed(idx) = i
                        ToolIcons(idx) = .UserDefaultIcon
                        ToolIconRotation(idx) = .UserDefaultRotation
                        ToolIconColor(idx) = ColorTranslator.ToOle(.UserDefaultColor)
                    End If
                End With
            Next
            str = "ToolsNotUsed="
            For i = 1 To NumToolsNotUsed
                If i > 1 Then
                    str = str & ","
                End If
                str = str & ToSTR(ToolsUsed(i))
            Next
            StreamWriter.WriteLine(str)


            str = "ToolsNotUsedIcons="
            For i = 1 To NumToolsNotUsed
                If i > 1 Then
                    str = str & ","
                End If
                str = str & ToSTR(ToolIcons(i))
            Next
            StreamWriter.WriteLine(str)

            str = "ToolsNotUsedIconRotation="
            For i = 1 To NumToolsNotUsed
                If i > 1 Then
                    str = str & ","
                End If
                str = str & ToSTR(ToolIconRotation(i))
            Next
            StreamWriter.WriteLine(str)

            str = "ToolsNotUsedIconColor="
            For i = 1 To NumToolsNotUsed
                If i > 1 Then
                    str = str & ","
                End If
                str = str & ToSTR(ToolIconColor(i))
            Next
            StreamWriter.WriteLine(str)
        End If

        ' Both shortcut flags are read from ToolboxData(1) only. CInt turns True into -1 and False
        ' into 0.
        StreamWriter.WriteLine("ShowShortcutButton=" & CInt(ToolboxData(1).ShowShortcutButton))
        StreamWriter.WriteLine("ShowShortcutLabel=" & CInt(ToolboxData(1).ShowShortcutLabel))
    End Sub

    ''' <summary>
    ''' Writes the parameter defaults, one "Name= value" line each, with a space after the equals
    ''' sign. SaveFileSpecific adds one line that is only written when this output is tied to a
    ''' particular model.
    ''' </summary>
    Friend Sub SaveParamPref(ByVal StreamWriter As Global.System.IO.StreamWriter, ByVal SaveFileSpecific As Boolean)
        If EXE_Mode Then
            On Error Resume Next
        End If
        With ParameterData
            StreamWriter.WriteLine("HGL/Pressure= " & .PressureType)
            StreamWriter.WriteLine("Flow Rate= " & .FlowType)
            StreamWriter.WriteLine("Power/Efficiency= " & .PowerEffType)
            StreamWriter.WriteLine("Loss Model= " & .LossType)
            StreamWriter.WriteLine("Elevation Specified= " & .ElevationSpecified)
            ' The elevation value and its trimmed units share one line, separated by a comma and a
            ' space.
            StreamWriter.WriteLine($"Default Elevation= {CDecimalWrite(ToSTR(.DefaultElevation))}, {.DefaultElevationUnits.Trim}")
            StreamWriter.WriteLine($"TankUseElev= {CBooleanWrite(.TankDefaultUseElevation)}")
            StreamWriter.WriteLine($"Always Control= {CBooleanWrite(.ControlValveDefaultAlwaysControl)}")
            StreamWriter.WriteLine($"PipeDesign= {CDecimalWrite(ToSTR(.DesignFactorPipe))}")
            StreamWriter.WriteLine($"PipeDesignLosses= {CDecimalWrite(ToSTR(.DesignFactorPipeLosses))}")
            StreamWriter.WriteLine($"PipeDesignHeatTransfer= {CDecimalWrite(ToSTR(.DesignFactorHeatTransfer))}")
            StreamWriter.WriteLine($"JctDesign= {CDecimalWrite(ToSTR(.DesignFactorJct))}")
            StreamWriter.WriteLine($"PumpDesign= {CDecimalWrite(ToSTR(.DesignFactorPump))}")
            StreamWriter.WriteLine($"UseLastPipe= {ToSTR(.UseLastPipeAsDefault)}")
            StreamWriter.WriteLine($"LastMaterial= {.LastMaterial}")
            StreamWriter.WriteLine($"LastSize= {.LastSize}")
            StreamWriter.WriteLine($"LastType= {.LastType}")
            StreamWriter.WriteLine($"DefaultMaterial= {.DefaultMaterial}")
            ' MaxDataPointsInTablesThisModel is written only for model-specific saves. General
            ' preference output leaves this line out.
            If SaveFileSpecific Then
                StreamWriter.WriteLine("MaxDataPointsInTablesThisModel= " & .MaxDataPointsInTablesThisModel)
            End If
        End With

    End Sub

    ''' <summary>
    ''' Writes one line per additional-loss category: the category text from GetAddLossCatText, " =
    ''' ", and then the favorites string that the category builds itself.
    ''' </summary>
    Friend Sub SaveFittingAndLossesFavorites(ByRef StreamWriter As Global.System.IO.StreamWriter)
        Dim addlosscat As FittingLossItem.addlossCatEnum
        Dim writeString As String
        ' The loop includes both ends of the enum range, from addlossCatElbow through
        ' addlossCatMax, so every value between them gets a line.
        For addlosscat = FittingLossItem.addlossCatEnum.addlossCatElbow To FittingLossItem.addlossCatEnum.addlossCatMax
            writeString = AddLossMgr.GetAddLossCatText(addlosscat, 0)
            writeString = writeString & " = " & (AddLossMgr.AddLossCategory(addlosscat).BuildFavoriteString)
            StreamWriter.WriteLine(writeString)
        Next
    End Sub

    ''' <summary>
    ''' Asks for a new .aro file name and saves the project under it. Cancel_Op is set to True only
    ''' when the user dismisses the dialog. When CheckDemoFileSave refuses the save, the routine
    ''' returns early and leaves Cancel_Op unchanged.
    ''' </summary>
    Friend Sub SaveProjectAsDialog(ByRef Cancel_Op As Boolean, Optional ByVal ShowStatusMsgs As Boolean = True)
        If CheckDemoFileSave() = False Then
            Exit Sub
        End If

        Dim OldProjectName As String
        Dim OldProjectPathName As String

        ' The layer import dialog, when it is shown, is modal and runs before the file dialog
        ' opens.
        If PromptUserToImportLayersOnSave() Then
            Dim layerImportForm As WorkspaceLayers_Import_Form
            layerImportForm = New WorkspaceLayers_Import_Form()
            layerImportForm.ShowDialog(FORMMDI)
        End If
        OldProjectName = ProjectName
        OldProjectPathName = ProjectPathName
        ' A project still named "Untitled" is offered a blank file name, so the user has to type
        ' one in.
        Dim result As System.Windows.Forms.DialogResult = Common_Mod.DisplaySaveFileDialog("Save As", "Arrow (*.aro)|*.aro", ".aro", If(Not ProjectName = "Untitled", ProjectName, ""), Nothing, Environment.CurrentDirectory, True)
        ' On cancel, AutoSaveStarted is reset along with setting Cancel_Op, and nothing is saved.
        If result <> DialogResult.OK Then
            Cancel_Op = True
            AutoSaveObj.AutoSaveStarted = False
            Exit Sub
        Else
            ' An existing recovery file is deleted before the new save begins.
            If RecoveryFileExists() = True Then
                DeleteRecoveryFile()
            End If

            Dim StrLen As Integer
            Cursor.Current = Cursors.WaitCursor
            ''  Get the file path
            StrLen = FORMMDI.CMDialogSave.FileName.Length
            ' ProjectPathName keeps the full path. ProjectName is taken with RightX from the later
            ' of the last "\" and the last system separator, so either separator style is handled.
            ' For example, in C:\a\b.aro the last "\" is at position 5.
            ProjectPathName = FORMMDI.CMDialogSave.FileName
            '  Store the file name in ProjectName (after the last "\" or separator of this system)
            ProjectName = RightX(FORMMDI.CMDialogSave.FileName, Math.Max(InStrRev(FORMMDI.CMDialogSave.FileName, "\"), InStrRev(FORMMDI.CMDialogSave.FileName, IO.Path.DirectorySeparatorChar)))

            ' NumBackups is negated for the duration of SaveBuildFile and LockBuildFile, then
            ' negated back. A count of 3 is therefore -3 during the save and 3 again afterwards.
            GeneralPref.NumBackups = -GeneralPref.NumBackups
            SaveBuildFile(0, 0, True, ShowStatusMsgs, True, Nothing)
            LockBuildFile(True, "")
            GeneralPref.NumBackups = -GeneralPref.NumBackups
            ' The recent-file list, menus, fluid list and window captions are refreshed only for
            ' the two demo types checked here.
            If DemoType = DemoTypeEnum.arrowDemoType Or DemoType = DemoTypeEnum.arrowAcedDemoType Then
                Update_INI_LastFiles()
                Update_LastFileOnMenus()
                Write_INI_Lastfiles()
                UpdateRecentFluidList()
                SetWindowCaptions()
            End If

            ' The save timers are restarted only after the new file has been written and locked.
            FORMMDI.StartThreadedSaveTimers()
            Cursor.Current = Cursors.Default
            ' The layers import flyout is turned off and hidden once the project has been saved
            ' under its new name.
            CanShowLayersImportFlyout = False
            FORMMDI.WorkspaceLayers.HideImportInfoFlyout()
        End If
    End Sub
End Module
