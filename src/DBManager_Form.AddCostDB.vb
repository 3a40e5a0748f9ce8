Imports System.Text
Imports AFTRTF
Imports System.Windows.Forms
Imports System.Drawing

Partial Friend Class DBManager_Form
    Inherits System.Windows.Forms.Form

    Public WithEvents BTN_SetPipeMaterials As System.Windows.Forms.Button

#Region "Private Database Variables"


#End Region

    ''' <summary>
    ''' Add a cost database to the list of available databases.
    ''' </summary>
    Private Sub AddCostDB()

        Dim DBForm As New DBSelect_Form
        Dim FN As String
        Dim FNum As Integer
        Dim CR As String
        Dim StringData As String
        Dim IsCostFile As Boolean

        ' When EXE_Mode is set, any runtime error from here on is skipped and execution continues
        ' with the next statement, so later checks may run on partly filled values.
        If EXE_Mode Then On Error Resume Next

        Dim LineNumber As Integer
        LineNumber = 0
        CR = ""
        ' A result of "None" ends the add without changes.
        FN = DBCustom_Mod.PromptForFileName(2)
        If FN = "None" Then Exit Sub

        If Not CommonFiles.FileExists(FN) Then
            ShowMessage("The file you requested does not exist. Cost databases are created using the Cost Database Manager.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
        Else
            Dim i As Integer
            Dim IsMegaCostFile As Boolean
            ' Any occurrence of ".mcd" in the path, matched with case, selects the .mcd handling
            ' for the type check, the name and the category.
            If FN.IndexOf(".mcd") >= 0 Then
                IsMegaCostFile = True
            Else
                IsMegaCostFile = False
            End If
            ' These lists are 1-based, and index 0 is unused. The filename comparison upper-cases
            ' both sides, so it ignores case.
            For i = 1 To NumCostDBs
                If ToUpperAFT(CostDBFilename(i)) = ToUpperAFT(FN) Then
                    ShowMessage("This cost database is already listed as available.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                    Exit Sub
                End If
            Next i

            Dim DBName As String
            DBName = GetDBName(FN, IsMegaCostFile)
            ' A different file whose database name is already listed is also rejected, not only
            ' the same path.
            If GetDBIndex(DBName) > 0 Then
                ShowMessage("This cost database is already listed as available.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                Exit Sub
            End If

            'Open cost database to read in general data section
            'so that we can figure out what kind of cost database we are dealing with.
            IsCostFile = False
            ' The header is loaded and the file closed before the keys are read. GetInputLine
            ' takes no file number, so it reads from the data LoadHeadingData loaded.
            FNum = FreeFile()
            FileOpen(FNum, FN, OpenMode.Input, , OpenShare.Shared)
            Dim InfoCount As Integer
            Call LoadHeadingData(FNum, "[GENERAL]", InfoCount, False, IsMegaCostFile)
            FileClose(FNum)

            If InfoCount > 0 Then
                Call GetInputLine("DatabaseType", LineNumber, StringData, CR)
                ' LineNumber above zero is taken to mean the key was present. The expected
                ' DatabaseType is 3 for .mcd files and 2 for other cost files.
                If LineNumber > 0 Then
                    If IsMegaCostFile Then
                        If CInteger(StringData, False) = 3 Then IsCostFile = True
                    Else
                        If CInteger(StringData, False) = 2 Then IsCostFile = True
                    End If
                End If
            End If

            If Not IsCostFile Then
                ShowMessage("This is not a valid cost database.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                Exit Sub
            End If

            Dim EngFN As String
            Dim EngDesc As String
            Call GetInputLine("EngDataFileName", LineNumber, StringData, CR)
            ' "None" is the default when the file lacks the key.
            EngFN = "None"
            If LineNumber > 0 Then EngFN = StringData
            Call GetInputLine("EngDataDescription", LineNumber, StringData, CR)
            EngDesc = "None"
            If LineNumber > 0 Then EngDesc = StringData

            'Create an instance of the DatabaseObject selected and get the correct
            'classification. If all required info is not in the database, send
            'a message to user and do not add to list of available databases.
            'The connection to the engineering database is made when the database
            'is loaded into the Model format, so there is no need to establish
            'a connection here, just store the filename.
            Dim DBObj As DatabaseObject
            DBObj = New DatabaseObject
            Dim DBInfo As String
            ' DBInfo is a comma-separated record: "0", database name, category, source type,
            ' engineering description. A .mcd file gives
            ' "0,<name>,<MeansCostData>,<NetworkUser>,<EngDesc>". It is built before the
            ' engineering lookup, so it keeps the description read from the file even if the
            ' lookup changes EngDesc.
            DBInfo = "0"
            If IsMegaCostFile Then
                DBInfo = DBInfo & "," & GetDBName(FN, True)
                DBInfo = DBInfo & "," & ToSTR(DatabaseObject.dbcategoryEnum.dbcategoryMeansCostData)
            Else
                DBInfo = DBInfo & "," & GetDBName(FN, False)
                DBInfo = DBInfo & "," & ToSTR(DatabaseObject.dbcategoryEnum.dbcategoryCost)
            End If
            'The source type will be set to 4 (User working directory).
            DBInfo = DBInfo & "," & ToSTR(DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetworkUser)

            DBInfo = DBInfo & "," & EngDesc
            DBObj.ParseDBInfo(DBInfo, FN, False)

            If Not DBObj.IsValidDBFile(False) Then
                ShowMessage("This is not a valid cost database. It does not contain any database sections.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                DBObj = Nothing
                Exit Sub
            End If

            Dim DBFound As Boolean
            DBFound = False
            Dim tNode As Windows.Forms.TreeNode
            Dim i1 As Integer
            ' The first listed engineering entry that matches on filename, description or both
            ' ends the search. A later entry matching both keys is never reached. A partial match
            ' copies the missing half from the list into EngFN or EngDesc.
            For i1 = 1 To NumEngDBs
                If EngDBFilename(i1) = EngFN And EngDBDescription(i1) = EngDesc Then
                    DBFound = True
                    Exit For

                ElseIf EngDBDescription(i1) = EngDesc Then
                    EngFN = EngDBFilename(i1)
                    DBFound = True
                    Exit For

                ElseIf EngDBFilename(i1) = EngFN Then
                    EngDesc = EngDBDescription(i1)
                    DBFound = True
                    Exit For

                End If
            Next i1

            If Not DBFound Then
                If CommonFiles.FileExists(EngFN) Then
                    'Find the engineering database and add it to list of available databases
                    Dim dbMessage As New StringBuilder
                    dbMessage.AppendLine("The parent engineering database exists but is not listed as available.")
                    dbMessage.AppendLine("Do you want to add it also?")
                    CR = dbMessage.ToString

                    If ShowMessage(CR, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions)) = DialogResult.No Then Exit Sub

                    'Open engineering file and add it to list of available databases.
                    NumEngDBs = NumEngDBs + 1
                    ' The Eng arrays are parallel. Entry N of each describes the same database, so
                    ' all four must grow together.
                    ReDim Preserve EngDBFilename(NumEngDBs)
                    ReDim Preserve EngDBDescription(NumEngDBs)
                    ReDim Preserve EngDBSourceType(NumEngDBs)
                    ReDim Preserve EngDBIsPipeMatType(NumEngDBs)
                    EngDBFilename(NumEngDBs) = EngFN
                    ' The listed description comes from the file itself, and EngDesc is replaced
                    ' below when it differs.
                    EngDBDescription(NumEngDBs) = GetDBName(EngDBFilename(NumEngDBs), False)
                    EngDBSourceType(NumEngDBs) = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetworkUser
                    EngDBIsPipeMatType(NumEngDBs) = False
                    'Update Listbox control on DBManager so that it shows new database.
                    tNode = Me.TVW_AvailableDB.Nodes.Add(EngDBFilename(NumEngDBs), EngDBDescription(NumEngDBs), 1, 1)
                    If EngDBDescription(NumEngDBs) <> EngDesc Then
                        'Take engineering database description from database if there is no match
                        'for the filename in the currently listed databases.
                        EngDesc = EngDBDescription(NumEngDBs)
                    End If
                    DBFound = True
                Else
                    Dim dbMessage As New StringBuilder
                    dbMessage.AppendLine("The parent engineering database cannot be found.")
                    dbMessage.Append("Filename: ")
                    dbMessage.AppendLine(EngFN)
                    dbMessage.Append("Description: ")
                    dbMessage.AppendLine(EngDesc)
                    dbMessage.AppendLine("Please select the engineering database associated with this cost database.")
                    CR = dbMessage.ToString
                    ShowMessage(CR, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                    'A database manager version 5.0 database is being selected.
                    'See if the engineering database can be found on the engineering database list box.
                    'If the engineering database can be located, then add it to the connected engineering database.
                    'drop-down combo box on the cost database server configuration form
                    'When the drop-down combo box is loaded, it loads the database associated with the
                    'engineering database.
                    With DBForm
                        .DBLoadType = DatabaseObject.dbcategoryEnum.dbcategoryEngineering
                        .ShowStaticDBLevel = DatabaseObject.dbsourcetypeEnum.dbsourcetypeInternal
                        .LoadDBList()
                        .ShowDialog(Me)
                        ' Cancel ends the add, so the cost database is not listed.
                        If .DialogResult = Windows.Forms.DialogResult.Cancel Then Exit Sub

                        EngFN = .SelectedDBFilename
                        EngDesc = DBCustom_Mod.GetDBName(EngFN, False)
                        DBFound = True
                    End With

                End If

                ' The engineering database is connected only when it was not already in the
                ' available list. This record has five fields and ends in "None".
                If DBFound Then
                    Dim NewDBInfo As String
                    NewDBInfo = "0"

                    NewDBInfo = NewDBInfo & "," & EngDesc
                    NewDBInfo = NewDBInfo & "," & ToSTR(DatabaseObject.dbcategoryEnum.dbcategoryEngineering)
                    'The source type will be set to 4 (User working directory).
                    NewDBInfo = NewDBInfo & "," & ToSTR(DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetworkUser)
                    NewDBInfo = NewDBInfo & "," & "None"

                    Call SetNewConnectedDB(NewDBInfo, EngFN)
                End If

            End If

            ' Every path that reaches here has DBFound set. The No and Cancel answers exit before
            ' this, leaving the cost database unlisted.
            If DBFound Then
                'Link the database that was just added
                NumCostDBs = NumCostDBs + 1
                ' The Cost arrays are parallel and must stay the same length.
                ReDim Preserve CostDBFilename(NumCostDBs)
                ReDim Preserve CostDBType(NumCostDBs)
                ReDim Preserve CostDBDescription(NumCostDBs)
                ReDim Preserve CostDBEngLinkFilename(NumCostDBs)
                ReDim Preserve CostDBEngLinkDesc(NumCostDBs)
                ReDim Preserve CostDBSourceType(NumCostDBs)
                CostDBFilename(NumCostDBs) = FN

                If IsMegaCostFile Then
                    CostDBType(NumCostDBs) = DatabaseObject.dbcategoryEnum.dbcategoryMeansCostData
                Else
                    CostDBType(NumCostDBs) = DatabaseObject.dbcategoryEnum.dbcategoryCost
                End If
                CostDBEngLinkFilename(NumCostDBs) = EngFN
                CostDBEngLinkDesc(NumCostDBs) = EngDesc
                CostDBDescription(NumCostDBs) = GetDBName(FN, IsMegaCostFile)
                CostDBSourceType(NumCostDBs) = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetworkUser

                tNode = AddNodeToTreeView(TVW_AvailableDB, EngFN, CostDBFilename(NumCostDBs), CostDBDescription(NumCostDBs), 4, Nothing)
                With TVW_AvailableDB
                    If .Enabled And .Visible Then .Focus()
                End With
                tNode.TreeView.SelectedNode = tNode
                ' The click handler is called directly so the new node gets the same update as a
                ' user click.
                TVW_AvailableDB_NodeClick(TVW_AvailableDB, New TreeNodeMouseClickEventArgs(tNode, MouseButtons.Left, 1, 0, 0))

            End If

            Dim FoundEng As Boolean
            FoundEng = False
            Dim i2 As Integer
            For i2 = 1 To ComponentData.NumDatabases
                ' The connected check uses EngDesc after any change made by the lookup or by the
                ' selection form.
                If EngDesc = ComponentData.DatabaseObj(i2).Description Then
                    FoundEng = True
                    Exit For
                End If
            Next i2

            If FoundEng Then
                ' This extends DBInfo to seven fields by adding "None" and the resolved
                ' engineering filename.
                DBInfo = DBInfo & ",None"
                DBInfo = DBInfo & "," & EngFN
                Call SetNewConnectedDB(DBInfo, FN)
            End If

            DBObj = Nothing
            tNode = Nothing
            AvailableChanged = True

        End If

    End Sub


End Class
