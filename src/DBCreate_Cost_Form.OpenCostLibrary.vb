Partial Friend Class DBCreate_Cost_Form
    Inherits System.Windows.Forms.Form

    Private Sub BTN_OpenAny_Click(sender As Object, e As EventArgs) Handles BTN_OpenAny.Click

        ' In EXE_Mode, a failing statement is skipped and the load continues. Otherwise errors are
        ' raised to the caller.
        If EXE_Mode = True Then On Error Resume Next

        Dim ReturnInt As Integer
        Dim ReturnLine As String
        Dim Result As DialogResult
        Dim LocalFilename As String
        Dim FileNumber As Integer
        Dim ReturnID As Integer
        Dim ReturnStr As String
        Dim Flag As Boolean
        Dim GlobalFlag As Boolean
        Dim EncryptLine As String
        Dim EncryptLoc As Integer
        Dim ErrMess As String
        Dim DBType As Integer
        Dim LoopIndex As Integer

        ' The save prompt comes before the file dialog and before anything is cleared. Cancel at
        ' either point leaves the current library on screen untouched.
        If CostDBLoaded Then
            'Ask to save current library if it is modified but not saved.
            If (CostDBSaved = False Or ScaleTableGridChanged = True) And LBL_ReadOnly.Visible = False Then
                ErrMess = "The Cost library has been modified. Do you want to save it?"
                Result = ShowMessage(ErrMess, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning, Me)
                If Result = System.Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                ElseIf Result = System.Windows.Forms.DialogResult.Yes Then
                    ' BTN_Save_Click runs SaveCostFile synchronously. The two flags checked next
                    ' are its result: a failed save or a cancelled save dialog both stop the open.
                    Call Me.BTN_Save_Click(Me.BTN_Save, New System.EventArgs())
                    'Quit if the save wasn't successful
                    If CostDBSaved = False Then Exit Sub
                    'Quit if the user canceled the load during save
                    If SaveCanceled = True Then Exit Sub
                End If
            End If
            ' The grid-changed flag is reset only once the user has answered the prompt, so a
            ' declined save does not carry the old library's edits into the new one.
            ScaleTableGridChanged = False
        End If

        ' Nothing is cleared until a filename is chosen, so cancelling the dialog keeps the
        ' current screen.
        LocalFilename = PromptForFileName(2)
        If EmptyString(LocalFilename) Then Exit Sub
        'Set the Filename equal to the one selected.
        CostDBFilename = LocalFilename
        Cursor.Current = Cursors.WaitCursor

        'Initialize variables and free alloocated memory
        Call ClearPipeMatsAndTree()
        Call ClearCustJctsAndTree()
        Call ClearAddLossAndTree()
        Call ClearScaleTableInfo()
        TVW_Summary.Nodes.Clear()
        Call SetupGridsAndTables()
        ' A new CostMgr replaces the old one so costs, multipliers and scale tables from the
        ' previous library cannot mix with the file being read.
        CostDB = Nothing
        CostDB = New CostMgr
        LoadFlag = False
        ' The file opened on this number is closed on the invalid-file exit and after the readers
        ' finish.
        FileNumber = FreeFile()
        'GET FILE NAME
        LBL_CostFilename.Text = TrimFileName(CostDBFilename, 100)
        'Get the .version description from file.
        If CostDBFilename.IndexOf(".mcd") > -1 Then
            'Check for license here
            If MeansCostDataAvailable = False Then
                Cursor.Current = Cursors.Default
                ErrMess = "You do not have a license to use Means Cost Library files."
                ShowMessage(ErrMess, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
                LBL_CostFilename.Text = ""
                Exit Sub
            End If
            ' .mcd files are the only global type. GlobalFlag hides the global multiplier grid, is
            ' passed to the heading and cost readers, and makes the screen read-only below.
            GlobalFlag = True
            DBType = 3
            FileOpen(FileNumber, CostDBFilename, OpenMode.Input, , OpenShare.Shared)
            ' The first line of an .mcd file is read through GetEncryptLine. Other types read the
            ' first line as plain text. Either way it becomes the description.
            EncryptLine = ModelFileRead_Mod.GetEncryptLine(FileNumber, 1, EncryptLoc)
        Else
            If CostDBFilename.IndexOf(".kbc") > -1 Then
                GlobalFlag = False
                DBType = 4
                FileOpen(FileNumber, CostDBFilename, OpenMode.Input, , OpenShare.Shared)
                EncryptLine = LineInput(FileNumber)
            Else
                GlobalFlag = False
                DBType = 2
                FileOpen(FileNumber, CostDBFilename, OpenMode.Input, , OpenShare.Shared)
                EncryptLine = LineInput(FileNumber)
            End If
        End If

        'If filetype was *.nfr, *.pcd, *.cca, or *.kbc, then we need to set the text for the description textbox.
        TXT_Description.Text = Trim(EncryptLine)
        Call EnableTextBox(TXT_Description, False)
        'Turn off editing on the database description.
        Flag = False 'See if this is a valid file type for the form.
        Call LoadHeadingData(FileNumber, "[GENERAL]", ReturnInt, False, GlobalFlag) 'Look to make sure that the file has General data, so we know that the file is a valid Cost Database file

        If ReturnInt > 0 Then 'If the [GENERAL] heading exists, try to find the DatabaseType line
            Call GetInputLine("DatabaseType", ReturnID, ReturnStr, ReturnLine)
            If ReturnID > 0 Then
                ' The DatabaseType line in [GENERAL] must equal the type implied by the extension
                ' (3 for .mcd, 4 for .kbc, 2 otherwise). A file with the wrong extension is
                ' rejected even if its sections are complete.
                If CInteger(ReturnStr) = DBType Then
                    Flag = True
                End If
            End If
        End If
        ' SetFrameEnable runs before the validity exit, so a rejected file leaves the frames
        ' disabled rather than showing the previous library's state.
        Call SetFrameEnable(Flag)
        If Flag = False Then 'If this form isnt the right type of file, exit
            ErrMess = "This is not a valid cost library."
            Call ShowMessage(ErrMess, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)

            Cursor.Current = Cursors.Default
            LBL_NoDBMessage.Visible = True
            FileClose(FileNumber)
            Exit Sub
        End If
        LBL_NoDBMessage.Visible = False

        'LOAD FILE DATA
        Call GetInputLine("CostType", ReturnID, ReturnStr, ReturnLine) 'gets the cost type (English or SI)
        ' A file without a CostType line is treated as cost type 10. Only 12 selects Non-Monetary,
        ' so a missing or any other value shows Monetary.
        If ReturnID = 0 Then
            ReturnStr = ToSTR(10)
            ReturnLine = ""
        End If
        ReturnInt = CInteger(ReturnStr)

        Call ClearOptions(_FRM_TabFolder_0)
        If ReturnInt = 12 Then
            OPT_CostType_NonMonetary.Checked = True
        Else
            OPT_CostType_Monetary.Checked = True
        End If

        Call GetInputLine("Association", ReturnID, ReturnStr, ReturnLine) 'gets the parent engineering database name
        TXT_Association.Text = ReturnStr

        Call GetInputLine("EngDataFileName", ReturnID, ReturnStr, ReturnLine) 'gets the Eng Database Filename
        EngineeringDBFilename = ReturnStr
        LBL_EngineeringFilename.Text = TrimFileName(EngineeringDBFilename, 100) 'shows the Eng DB Filename.
        Call GetInputLine("EngDataDescription", ReturnID, ReturnStr, ReturnLine) 'gets the Eng DB Description.
        EngDBDescription = ReturnStr
        LBL_EngineeringDescription.Text = ReturnStr 'shows the eng description.
        ' EngDBSourceNum is looked up by description, not filename. Each time the description
        ' changes below, it is looked up again.
        EngDBSourceNum = DBCustom_Mod.GetDBIndex(EngDBDescription)

        Call GetInputLine("MonetaryUnits", ReturnID, ReturnStr, ReturnLine) 'gets the monetary units for the database
        Result = Change_ComboBox_ListIndex(CMB_MonetaryUnit, ReturnStr) 'Sets as the active item in the ComboBox.

        Call GetInputLine("Notes", ReturnID, ReturnStr, ReturnLine)
        TXT_Notes.Text = AddNotesCRLF(ReturnStr)


        '*****************************
        'GET DATABASE INFORMATION
        '*****************************

        If GlobalFlag = True Then
            LBL_Global.Visible = False
            GRD_GlobalMultipliers.Visible = False
            BTN_NoneGlobal.Visible = False
        Else
            LBL_Global.Visible = True
            BTN_NoneGlobal.Visible = True
            'Add all of the global multiplier info to the grid
            Call CostDB.ReadDBGlobalMultipliers(CostDBFilename)
            Call LoadGlobalMultiplierTable()
        End If
        '###########################################################################################
        'Check to see that the EngineeringDBFilename still exists in the "DB_SWTCH" table in Access.
        If FileExists(EngineeringDBFilename) = False And DBType <> 4 Then
            'This branch accomodates changes in Eng Database file names.
            'May 2019
            Flag = False 'Will be set to true if the engineering database is found in the DB_SWTCH table.
            For LoopIndex = 1 To NumDatabases
                If DatabaseObj(LoopIndex).Description = EngDBDescription Then

                    EngineeringDBFilename = DatabaseObj(LoopIndex).FileName
                    LBL_EngineeringFilename.Text = TrimFileName(EngineeringDBFilename, 100) 'shows the Eng DB Filename.
                    EngDBDescription = DBCustom_Mod.GetDBName(EngineeringDBFilename, False)  'gets the Eng DB Description.
                    LBL_EngineeringDescription.Text = EngDBDescription 'shows the eng description.
                    EngDBSourceNum = DBCustom_Mod.GetDBIndex(EngDBDescription)
                    ' The link now differs from what the file holds, so the library is marked
                    ' unsaved and the next open or close asks to save the new link.
                    CostDBSaved = False
                    Flag = True
                    Exit For
                End If
            Next
            ' Save and Save As are enabled here, but the read-only block below sets the buttons
            ' again, so that block decides their state for .mcd and .kbc files.
            PNL_Info.Visible = False
            BTN_Save.Enabled = True
            BTN_SaveAs.Enabled = True
            If Flag = False Then
                Dim sBuilder As New System.Text.StringBuilder
                sBuilder.AppendLine("The parent engineering library cannot be found.")
                sBuilder.AppendLine("Filename: " & EngineeringDBFilename)
                sBuilder.AppendLine("Description: " & EngDBDescription)
                sBuilder.AppendLine("Please select the engineering library associated with this cost library.")
                ErrMess = sBuilder.ToString
                Call ShowMessage(ErrMess, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)

                'The original engineering database was not found in the DB_SWTCH table. Prompt for a new one and proceed.
                PromptForEngDB(EngineeringDBFilename, False, EncryptLoc)
                'See if the file was canceled.
                If EncryptLoc > 0 Or EmptyString(EngineeringDBFilename) Then Cursor.Current = Cursors.Default : FileClose(FileNumber) : Exit Sub
                'Save info for Description and Filename for the engindex database.
                LBL_EngineeringFilename.Text = TrimFileName(EngineeringDBFilename, 100)
                EngDBDescription = DBCustom_Mod.GetDBName(EngineeringDBFilename, False)
                LBL_EngineeringDescription.Text = EngDBDescription
                EngDBSourceNum = DBCustom_Mod.GetDBIndex(EngDBDescription)
            End If
        End If
        '############################################################################################
        If GlobalFlag = True Or DBType = 4 Then
            BTN_Save.Enabled = False
            BTN_SaveAs.Enabled = False
            LBL_ReadOnly.Visible = True
            BTN_Copy.Enabled = False
            BTN_File.Enabled = False
            BTN_EditTableGrid.Enabled = False
            BTN_AddScaleTable.Enabled = False
            BTN_DeleteScaleTable.Enabled = False
            BTN_RenameScaleTable.Enabled = False
        Else
            BTN_Save.Enabled = True
            BTN_SaveAs.Enabled = True
            LBL_ReadOnly.Visible = False
            BTN_Copy.Enabled = True
            BTN_File.Enabled = True
            BTN_EditTableGrid.Enabled = True
            BTN_AddScaleTable.Enabled = True
            BTN_DeleteScaleTable.Enabled = True
            BTN_RenameScaleTable.Enabled = True
        End If

        ' A .kbc file is read entirely by LoadKBaseFile from the same open file. It skips the tab
        ' setup and the material, junction, loss and scale-table readers.
        If DBType = 4 Then
            Call LoadKBaseFile(FileNumber, DBType)
            FileClose(FileNumber)
            CostDBLoaded = True
            Cursor.Current = Cursors.Default
        Else

            'Enable the tabs.
            For LoopIndex = 1 To TAB_Specs.TabPages.Count - 1
                TAB_Specs.TabPages(LoopIndex).PageVisible = True
            Next
            Call HideTabs()
            ' The viewer build only shows the read-only label; it does not disable the edit
            ' buttons.
            If ViewerVersion = True Then
                LBL_ReadOnly.Visible = True
            End If

            'Add all of the materials to the tables and tree.
            Call LoadPipeMaterials()
            ' When the size/type option changes to checked, CheckedChanged rebuilds the pipe tree
            ' with FillPipeTree(0). That happens after LoadPipeMaterials and before the material
            ' costs are read.
            Call ClearOptions(FRM_Sort)
            Me.OPT_Sort_MaterialSizeType.Checked = True
            ' All four readers below receive the same open file number, so they must stay before
            ' FileClose.
            Call CostDB.ReadAllPipeMaterialCosts(TempMaterials, NumTempMaterials, CostDBFilename, FileNumber, False, DBType)
            'Load the custom junctions to the grid.

            Call LoadJctsInDB()
            'Add all of the custom junction costs to the tables and tree.
            Call FillJctTree()
            Call CostDB.ReadAllJctCosts(TempCustomJct, NumTempCustomJcts, CostDBFilename, FileNumber, False, DBType)

            Call LoadAddLosses()

            Call FillAddLossTree()
            Call CostDB.ReadAllAddLossCosts(CostDBFilename, FileNumber, False, GlobalFlag)

            Call CostDB.ReadAllScaleTables(CostDBFilename, FileNumber, GlobalFlag)
            Call LoadScaleTables()

            FileClose(FileNumber)

            CostDBLoaded = True
            PNL_Info.Visible = False
            BTN_Save.Enabled = Not GlobalFlag
            BTN_SaveAs.Enabled = Not GlobalFlag
            'Make sure the first tab is in focus.
            TAB_Specs.SelectedTab = TAB_General
            Cursor.Current = Cursors.Default
        End If

    End Sub

    ''' <summary>
    ''' This runs the same validation and load as BTN_OpenAny_Click, without the save prompt or file
    ''' dialog. CostDBFilename must already hold the file to load.
    ''' </summary>
    Private Sub LoadCostLibrary() 'Loads the currently selected library file into the screen after successful validation
        'Initialize variables and free alloocated memory
        Cursor.Current = Cursors.WaitCursor
        Call ClearPipeMatsAndTree()
        Call ClearCustJctsAndTree()
        Call ClearAddLossAndTree()
        Call ClearScaleTableInfo()
        Me.TVW_Summary.Nodes.Clear()
        Call SetupGridsAndTables()
        CostDB = Nothing
        CostDB = New CostMgr
        LoadFlag = False
        Dim FileNum As Integer = FreeFile()
        'GET FILE NAME
        LBL_CostFilename.Text = TrimFileName(CostDBFilename, 100)

        'Get the .version description from file.
        Dim ReturnStr As String
        Dim LineNum As Integer
        Dim Flag As Boolean
        Dim GlobalFlag As Boolean
        Dim EncryptLine As String
        Dim EncryptLoc As Integer
        Dim DBType As Integer
        If CostDBFilename.Contains(".mcd") Then
            'Check for license here
            If MeansCostDataAvailable = False Then
                Cursor.Current = Cursors.Default
                ShowMessage("You do not have a license to use Means Cost Library files.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
                LBL_CostFilename.Text = ""
                Exit Sub
            End If
            GlobalFlag = True
            DBType = 3
            FileOpen(FileNum, CostDBFilename, OpenMode.Input, , OpenShare.Shared)
            EncryptLine = ModelFileRead_Mod.GetEncryptLine(FileNum, 1, EncryptLoc)
        ElseIf CostDBFilename.Contains(".kbc") Then
            GlobalFlag = False
            DBType = 4
            FileOpen(FileNum, CostDBFilename, OpenMode.Input, , OpenShare.Shared)
            EncryptLine = LineInput(FileNum)
        Else
            GlobalFlag = False
            DBType = 2
            FileOpen(FileNum, CostDBFilename, OpenMode.Input, , OpenShare.Shared)
            EncryptLine = LineInput(FileNum)
        End If

        'If filetype was *.mcd, *.nfr, *.pcd, *.cca, or *.kbc, then we need to set the text for the description textbox.
        TXT_Description.Text = Trim(EncryptLine)
        'Turn off editing on the database description.
        Call EnableTextBox(TXT_Description, False)

        Flag = False 'See if this is a valid file type for the form.
        ' LineNum is reused: first as the heading result, then as the found flag from
        ' GetInputLine, then as a loop index. EncryptLine is likewise reused to receive each raw
        ' input line.
        Call LoadHeadingData(FileNum, "[GENERAL]", LineNum, False, GlobalFlag) 'Look to make sure that the file has General data, so we know that the file is a valid Cost Database file

        '###########################################################################################
        If LineNum > 0 Then 'If the [GENERAL] heading exists, try to find the DatabaseType line
            Call GetInputLine("DatabaseType", LineNum, ReturnStr, EncryptLine)
            If LineNum > 0 Then
                If CInteger(ReturnStr) = DBType Then
                    Flag = True
                End If
            End If
        End If
        Call SetFrameEnable(Flag)
        If Flag = False Then 'If this form isnt the right type of file, exit
            Dim ErrMess As String
            ErrMess = "This is not a valid cost library."
            Call ShowMessage(ErrMess, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
            Cursor.Current = Cursors.Default
            LBL_NoDBMessage.Visible = True
            FileClose(FileNum)
            Exit Sub
        End If
        LBL_NoDBMessage.Visible = False

        'LOAD FILE DATA
        Call GetInputLine("CostType", LineNum, ReturnStr, EncryptLine) 'gets the cost type (English or SI)
        If LineNum = 0 Then
            ReturnStr = ToSTR(10)
            EncryptLine = ""
        End If
        Call ClearOptions(_FRM_TabFolder_0)
        If CInteger(ReturnStr) = 12 Then
            OPT_CostType_NonMonetary.Checked = True
        Else
            OPT_CostType_Monetary.Checked = True
        End If

        Call GetInputLine("Association", LineNum, ReturnStr, EncryptLine) 'gets the parent engineering database name
        TXT_Association.Text = ReturnStr

        Call GetInputLine("EngDataFileName", LineNum, ReturnStr, EncryptLine) 'gets the Eng Database Filename
        EngineeringDBFilename = ReturnStr
        LBL_EngineeringFilename.Text = TrimFileName(EngineeringDBFilename, 100) 'shows the Eng DB Filename.
        Dim ReturnDesc As String
        Call GetInputLine("EngDataDescription", LineNum, ReturnDesc, EncryptLine) 'gets the Eng DB Description.
        EngDBDescription = ReturnDesc
        LBL_EngineeringDescription.Text = ReturnDesc 'shows the eng description.
        EngDBSourceNum = GetDBIndex(EngDBDescription)

        Call GetInputLine("MonetaryUnits", LineNum, ReturnStr, EncryptLine) 'gets the monetary units for the database
        Dim Result As DialogResult
        Result = Change_ComboBox_ListIndex(CMB_MonetaryUnit, ReturnStr) 'Sets as the active item in the ComboBox.

        Call GetInputLine("Notes", LineNum, ReturnStr, EncryptLine)
        TXT_Notes.Text = AddNotesCRLF(ReturnStr)

        '*****************************
        'GET DATABASE INFORMATION
        '*****************************
        If GlobalFlag = True Then
            LBL_Global.Visible = False
            GRD_GlobalMultipliers.Visible = False
            BTN_NoneGlobal.Visible = False
        Else
            LBL_Global.Visible = True
            BTN_NoneGlobal.Visible = True
            'Add all of the global multiplier info to the grid
            Call CostDB.ReadDBGlobalMultipliers(CostDBFilename)
            Call LoadGlobalMultiplierTable()
        End If
        '###########################################################################################
        'Check to see that the EngineeringDBFilename still exists in the "DB_SWTCH" table in Access.
        If FileExists(EngineeringDBFilename) = False And DBType <> 4 Then
            'This branch accomodates changes in Eng Database file names.
            'May 2019
            Flag = False 'Will be set to true if the engineering database is found in the DB_SWTCH table.
            For LineNum = 1 To NumDatabases
                ' ReturnDesc still holds the description read from the file at this point, the
                ' same value as EngDBDescription.
                If DatabaseObj(LineNum).Description = ReturnDesc Then

                    EngineeringDBFilename = DatabaseObj(LineNum).FileName
                    LBL_EngineeringFilename.Text = TrimFileName(EngineeringDBFilename, 100) 'shows the Eng DB Filename.
                    EngDBDescription = DBCustom_Mod.GetDBName(EngineeringDBFilename, False)  'gets the Eng DB Description.
                    LBL_EngineeringDescription.Text = EngDBDescription 'shows the eng description.
                    EngDBSourceNum = DBCustom_Mod.GetDBIndex(EngDBDescription)
                    CostDBSaved = False
                    Flag = True
                    Exit For
                End If
            Next
            PNL_Info.Visible = False
            BTN_Save.Enabled = True
            BTN_SaveAs.Enabled = True
            If Flag = False Then
                Dim sBuilder As New System.Text.StringBuilder
                sBuilder.AppendLine("The parent engineering library cannot be found.")
                sBuilder.AppendLine("Filename: " & EngineeringDBFilename)
                sBuilder.AppendLine("Description: " & ReturnDesc)
                sBuilder.AppendLine("Please select the engineering library associated with this cost library.")
                ShowMessage(sBuilder.ToString(), MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)

                'The original engineering database was not found in the DB_SWTCH table. Prompt for a new one and proceed.
                PromptForEngDB(EngineeringDBFilename, False, EncryptLoc)
                'See if the file was canceled.
                If EncryptLoc > 0 Or EmptyString(EngineeringDBFilename) Then Cursor.Current = Cursors.Default : FileClose(FileNum) : Exit Sub
                'Save info for Description and Filename for the engineering database.
                LBL_EngineeringFilename.Text = TrimFileName(EngineeringDBFilename, 100)
                EngDBDescription = DBCustom_Mod.GetDBName(EngineeringDBFilename, False)
                LBL_EngineeringDescription.Text = EngDBDescription
                EngDBSourceNum = DBCustom_Mod.GetDBIndex(EngDBDescription)
            End If
        End If
        '###########################################################################################

        If GlobalFlag = True Or DBType = 4 Then
            BTN_Save.Enabled = False
            BTN_SaveAs.Enabled = False
            LBL_ReadOnly.Visible = True
            BTN_Copy.Enabled = False
            BTN_File.Enabled = False
            BTN_EditTableGrid.Enabled = False
            BTN_AddScaleTable.Enabled = False
            BTN_DeleteScaleTable.Enabled = False
            BTN_RenameScaleTable.Enabled = False
        Else
            BTN_Save.Enabled = True
            BTN_SaveAs.Enabled = True
            LBL_ReadOnly.Visible = False
            BTN_Copy.Enabled = True
            BTN_File.Enabled = True
            BTN_EditTableGrid.Enabled = True
            BTN_AddScaleTable.Enabled = True
            BTN_DeleteScaleTable.Enabled = True
            BTN_RenameScaleTable.Enabled = True
        End If


        If DBType = 4 Then
            LoadKBaseFile(FileNum, DBType)
            FileClose(FileNum)
            CostDBLoaded = True
            Cursor.Current = Cursors.Default
            FileClose(FileNum)
        Else
            'Enable the tabs.
            For LineNum = 1 To TAB_Specs.TabPages.Count - 1
                TAB_Specs.TabPages(LineNum).PageVisible = True
            Next
            Call Me.HideTabs()
            If ViewerVersion = True Then
                LBL_ReadOnly.Visible = True
            End If
            'Add all of the materials to the tables and tree.
            Call LoadPipeMaterials()
            Call ClearOptions(FRM_Sort)
            Me.OPT_Sort_MaterialSizeType.Checked = True
            Call CostDB.ReadAllPipeMaterialCosts(TempMaterials, NumTempMaterials, CostDBFilename, FileNum, False, DBType)

            'Load the custom junctions to the grid.

            Call LoadJctsInDB()
            'Add all of the custom junction costs to the tables and tree.
            Call FillJctTree()
            Call CostDB.ReadAllJctCosts(TempCustomJct, NumTempCustomJcts, CostDBFilename, FileNum, False, DBType)
            Call LoadAddLosses()

            Call FillAddLossTree()
            Call CostDB.ReadAllAddLossCosts(CostDBFilename, FileNum, False, GlobalFlag)

            Call CostDB.ReadAllScaleTables(CostDBFilename, FileNum, GlobalFlag)
            Call LoadScaleTables()

            FileClose(FileNum)
            CostDBLoaded = True
            PNL_Info.Visible = False
            BTN_Save.Enabled = Not GlobalFlag
            BTN_SaveAs.Enabled = Not GlobalFlag
            'Make sure the first tab is in focus.
            TAB_Specs.SelectedTab = TAB_General
            Cursor.Current = Cursors.Default
        End If

    End Sub


    Private Sub BTN_Save_Click(sender As Object, e As EventArgs) Handles BTN_Save.Click

        Call SaveCostFile()

    End Sub

    Private Sub BTN_SaveAs_Click(sender As Object, e As EventArgs) Handles BTN_SaveAs.Click

        ' Replacing the current path with "None" is the only difference from Save. The open file's
        ' path is not kept here.
        CostDBFilename = "None"
        Call SaveCostFile()

    End Sub

    ''' <summary>
    ''' Both option handlers fire when the selection moves. Only the newly checked one rebuilds the
    ''' tree: 0 for material/size/type order, 1 for material/type/size.
    ''' </summary>
    Private Sub OPT_Sort_MaterialSizeType_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_Sort_MaterialSizeType.CheckedChanged
        If OPT_Sort_MaterialSizeType.Checked = True Then Call FillPipeTree(0)
    End Sub

    Private Sub OPT_Sort_MaterialTypeSize_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_Sort_MaterialTypeSize.CheckedChanged
        If OPT_Sort_MaterialTypeSize.Checked = True Then Call FillPipeTree(1)
    End Sub

End Class
