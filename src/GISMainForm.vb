Option Compare Text
Imports System.Xml.Serialization
Imports System.Text.Json
Imports C1.Win.C1FlexGrid.Classic
Imports C1.Win.C1FlexGrid
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraSpreadsheet.Commands
Imports DevExpress.Utils.CodedUISupport
Imports System.Transactions
Imports DevExpress.XtraEditors

Partial Friend Class GISMainForm

    Private EGISWrapperDictionary As New Dictionary(Of Integer, EGISWrapper)
    Private FileCounter As Integer = 0
    Friend SelectedUnits As String = ""
    Private PrivPipesAlreadyLoaded As Boolean = False
    Private PrivJunctionsForComboBox As String = Nothing
    Private ApplyDataMapToOthers As Boolean = False
    Private LabelColumnText As String = Nothing
    Private ElevationColumnText As String = Nothing
    Private ElevationUnits As String = Nothing
    Friend ParentTransferPipeLayout As TransferPipeLayout_Form

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        CommonControls.InitListControls(Me)
    End Sub

    Private Sub GISFilesForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load the fonts and formatting. This should be done as the last step in form initialization.
        CommonControls.SetFonts(Me)
        CommonControls.SetFormStyles(Me, 0)

        With GISFileGrid                                                             ' Set up flex grid column properties
            .ColumnCollection.Item(GISFileGridColumnEnum.GISFileGridColumnEnumCheck).Caption = ""
            .ColumnCollection.Item(GISFileGridColumnEnum.GISFileGridColumnEnumFile).Caption = "File"
            .ColumnCollection.Item(GISFileGridColumnEnum.GISFileGridColumnEnumObjectType).Caption = "Type"
            .ColumnCollection.Item(GISFileGridColumnEnum.GISFileGridColumnEnumScaling).Caption = "Scaling"
            .ColumnCollection.Item(GISFileGridColumnEnum.GISFileGridColumnEnumMapping).Caption = "Mapping"
        End With
    End Sub

    '************************************************************************************************
    'Load shapefiles
    '
    'This is the Add File button clicked from the GIS Data import form where the user selects the *.shp file to be loaded
    '
    '************************************************************************************************

    Private Sub AddFileButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddFileButton.Click
        Dim fDialog As New OpenFileDialog()
        Dim BrowseForFileResult As DialogResult
        Dim SelectedFile As EGISWrapper

        ' Set up open file dialog
        fDialog.Filter = "*.shp|*.shp"
        fDialog.Title = "Please Select Shape File(s)"
        fDialog.Multiselect = True

        Dim BrowseAgain As Boolean = False
        Dim DuplicateFileFound As Boolean = False
        Dim InvalidFileList As New List(Of String)
        Dim IncompleteInfoFileList As New List(Of String)
        ' -1 means no pipe file was added during this click. It is set to a key only when a pipe
        ' file is accepted below, and the grid rebuild uses it to put that file in row 1.
        PrivKeyOfPipesFile = -1
        Do
            BrowseForFileResult = fDialog.ShowDialog(Me)
            If BrowseForFileResult = Windows.Forms.DialogResult.OK Then
                ' Files picked in the same dialog are checked against files accepted earlier in
                ' this loop too, because each accepted file goes into EGISWrapperDictionary at
                ' once.
                For Each SelectedFileName As String In fDialog.FileNames  ' The user is allowed to select multiple file including multiple instances of each object type
                    For Each KVPair As KeyValuePair(Of Integer, EGISWrapper) In EGISWrapperDictionary
                        Dim TempKey As Integer = KVPair.Key
                        Dim TempEGISWrapper As EGISWrapper = KVPair.Value
                        ' Option Compare Text makes this path comparison case-insensitive, so the
                        ' same path typed in a different case counts as a duplicate.
                        If TempEGISWrapper.FilePath = SelectedFileName Then
                            InvalidFileList.Add("File already selected: " & TempEGISWrapper.FilePath)
                            DuplicateFileFound = True
                            Exit For
                        Else
                            DuplicateFileFound = False
                        End If
                    Next
                    If Not (DuplicateFileFound) Then
                        Dim Error_String As String = ""
                        Dim MessageString As String = ""
                        SelectedFile = New EGISWrapper(SelectedFileName)       ' Create a new EGISWrapper and Load in the file path
                        ' False means the file is rejected and Error_String holds the reason. True
                        ' with a non-empty MessageString means the file is accepted with a
                        ' caution.
                        If Not SelectedFile.ProcessShapeFile(Error_String, MessageString) Then    ' Read the shape file and determine its object type (Junctions or Pipes)
                            InvalidFileList.Add("File Error: " & SelectedFileName & " " & Error_String)
                        ElseIf SelectedFile.ShapeFileObjectType = ComponentData.objtypesEnum.objtypePipe AndAlso PrivPipesAlreadyLoaded = True Then        'For now it's a file error if there are multiple pipe files to import.  In the future we'll tell the user and ask them if they want to combine
                            InvalidFileList.Add("File Error: " & SelectedFileName & " " & "Only one pipe file can be loaded at a time.")
                        ElseIf SelectedFile.ShapeFileObjectType = ComponentData.objtypesEnum.objtypePipe AndAlso PrivPipesAlreadyLoaded = False AndAlso SelectedFile.GetWorkspaceScale = False Then ' Get the scale to convert from the graphical bounding box to the actual document bounding.  If it fails it's because we haven't been able to get consistent node horizontal and vertical ratios from the pipe coordinates - most likely because they are too long.
                            'Loads pipes object and scales it to use scrn coordinates for placement and reports pipe lengths maybe
                            Dim TooLongStr As String = ""
                            TooLongStr = "File Error: " & SelectedFileName                                                                         'Not likely because the GIS file coordinates are already sanctioned by the GIS box
                            TooLongStr = TooLongStr & " Scaling has failed. Please make sure there are 32 points between the ends of all pipes, and that pipe lengths and coordinates remain less than " & CStr(System.Single.MaxValue)
                            InvalidFileList.Add(TooLongStr)
                        Else
                            ' Successfully loaded the file.
                            If MessageString <> "" Then
                                IncompleteInfoFileList.Add("File Caution: " & SelectedFileName & " " & MessageString)
                            End If
                            BrowseAgain = True      ' Reset the flag to load more file(s)
                            FileCounter += 1
                            ' Every file gets the first preferred unit, so all rows show the same
                            ' units.
                            SelectedFile.SelectedUnits = ComponentData.ParameterData.PreferredUnits(0).ToString     'End user does not get to choose the elevation units with GIS files they are set to the units used to scale the GIS box to the document
                            If SelectedFile.ShapeFileObjectType = ComponentData.objtypesEnum.objtypePipe Then
                                PrivPipesAlreadyLoaded = True
                                PrivKeyOfPipesFile = FileCounter
                            End If
                            ' A newly added file starts at scale 1/1.
                            SelectedFile.ScalePipeLengths(1.0R, 1.0R)
                            ' The key is the running FileCounter. The keys are renumbered below so
                            ' that each key equals its grid row.
                            EGISWrapperDictionary.Add(FileCounter, SelectedFile)
                        End If
                    End If
                Next
                BrowseAgain = True
            Else
                BrowseAgain = True
            End If
        Loop Until BrowseAgain
        ' The grid is rebuilt only after OK. On Cancel the rows stay, but the error lists and the
        ' preview below still run.
        If BrowseForFileResult = Windows.Forms.DialogResult.OK Then
            ClearCellButtons()
            GISFileGrid.Rows = 1
            ' Copy the files before clearing, because the dictionary is refilled from this copy
            ' with new keys.
            Dim TempEGISWrapperDictionary As New Dictionary(Of Integer, EGISWrapper)(EGISWrapperDictionary)
            FileCounter = 0
            EGISWrapperDictionary.Clear()
            ' A pipe file added in this click goes to key 1 and row 1. A pipe file from an earlier
            ' click is already at key 1, so key order keeps it first.
            If PrivPipesAlreadyLoaded AndAlso PrivKeyOfPipesFile <> -1 Then
                FileCounter += 1
                EGISWrapperDictionary.Add(FileCounter, TempEGISWrapperDictionary(PrivKeyOfPipesFile))
                LoadFileInfoToGrid(FileCounter)
            End If
            ' The pipe file's key is skipped here because it was placed above. With -1, every
            ' entry is copied in key order.
            LoadJunctionFilesIntoGrid(TempEGISWrapperDictionary, PrivKeyOfPipesFile)
            TempEGISWrapperDictionary.Clear()
            TempEGISWrapperDictionary = Nothing
        End If
        ' This list must use the same names as the cases in GISFileGrid_ComboCloseUp and
        ' RemoveFile_Click. Otherwise a picked type is not stored or not shown again.
        PrivJunctionsForComboBox = LoadJunctionTypesIntoComboBox()
        If InvalidFileList.Count <> 0 Then      'General load error struct to show errors to the end user when loading shape file(s)
            Dim InvalidFileListForm As New General_Info_Form()
            With InvalidFileListForm
                .HideHelp()
                .Text = "Errors Loading File(s)"
                .LBL_Header.Text = "File Errors:"
                .ShowDataWithList(0, 0, InvalidFileList, True, True)
            End With
            InvalidFileListForm.StartPosition = FormStartPosition.CenterParent
            InvalidFileListForm.ShowDialog(Me)
        End If
        If IncompleteInfoFileList.Count <> 0 Then
            Dim IncompleteFileListForm As New General_Info_Form()
            With IncompleteFileListForm
                .HideHelp()
                .Text = "Cautions for File(s)"
                .LBL_Header.Text = "File Cautions:"
                .ShowDataWithList(0, 0, IncompleteInfoFileList, True, True)
            End With
            IncompleteFileListForm.StartPosition = FormStartPosition.CenterParent
            IncompleteFileListForm.ShowDialog(Me)
        End If
        ' Clear the old preview first, so that rejected or removed files do not stay on the
        ' drawing.
        GISImport.TempObjectsClear()
        If EGISWrapperDictionary.Count > 0 Then GISImport.GISPlacePreviewComponents(EGISWrapperDictionary)      'Loads the object to the drawing and to the screen
        EnableDisableRemoveFileandImportButtons()
    End Sub

    ''' <summary>
    ''' Copies every entry except the one whose key equals PrivKeyOfPipesFile. Each copied entry
    ''' gets the next FileCounter key and a matching grid row, so keys stay equal to row numbers.
    ''' </summary>
    Private Sub LoadJunctionFilesIntoGrid(ByRef TempEGISWrapperDictionary As Object, Optional PrivKeyOfPipesFile As Object = -1)
        Dim Tempobject As Object
        Dim TempKey As Integer
        Dim TempEGISWrapper As EGISWrapper
        For Each Tempobject In TempEGISWrapperDictionary
            Dim Pair = CType(Tempobject, KeyValuePair(Of Integer, EGISWrapper))
            TempKey = Pair.Key
            TempEGISWrapper = Pair.Value
            If (TempKey <> PrivKeyOfPipesFile) Then
                FileCounter += 1
                EGISWrapperDictionary.Add(FileCounter, TempEGISWrapper)
                LoadFileInfoToGrid(FileCounter)
            End If
        Next
    End Sub

    Private Function LoadJunctionTypesIntoComboBox() As String
        Dim ComboBoxString As String = "Branches|Compressors/Fans|Tanks|Valves"
        Return ComboBoxString
    End Function

    ''' <summary>
    ''' Builds a "|"-separated list. An empty string counts as Nothing here, so the first type is
    ''' added without a leading separator.
    ''' </summary>
    Private Sub LoadComboBoxWithJunctionType(ByVal Type As String, ByRef ComboBoxString As String)
        If ComboBoxString = Nothing Then
            ComboBoxString = Type.ToString()
        Else
            ComboBoxString = ComboBoxString & "|" & Type.ToString()
        End If
    End Sub

    ''' <summary>
    ''' FileCounter must equal the index of the row that AddItem creates. This holds only if rows
    ''' are added in key order, starting at 1 on a grid with just the header row.
    ''' </summary>
    Private Sub LoadFileInfoToGrid(FileCounter As Integer)
        ' File name formatting
        Dim FilePath As String = EGISWrapperDictionary(FileCounter).FilePath
        Dim CharCnt As Integer = 90
        Dim FileName As String = CommonFiles.TrimFileName(FilePath, CharCnt)
        EGISWrapperDictionary(FileCounter).FilePath = FilePath
        Dim SubFileName As String = EGISWrapperDictionary(FileCounter).FilePath
        ' Keeps the text after the last backslash, for example "C:\gis\mains.shp" becomes
        ' "mains.shp". A path with no backslash is kept whole, because -1 + 1 = 0.
        SubFileName = SubFileName.Substring(SubFileName.LastIndexOf("\") + 1)
        With GISFileGrid
            Select Case EGISWrapperDictionary(FileCounter).ShapeFileObjectType
                Case ComponentData.objtypesEnum.objtypePipe
                    ' The tab-separated fields follow GISFileGridColumnEnum: check, file, type,
                    ' scaling. The Mapping column gets a hosted button instead of text.
                    .AddItem(True & vbTab & SubFileName & vbTab & "Pipes" & vbTab & EGISWrapperDictionary(FileCounter).UserGridPoints & "/" & EGISWrapperDictionary(FileCounter).UserScalePoints & " " & EGISWrapperDictionary(FileCounter).SelectedUnits)
                Case ComponentData.objtypesEnum.objtypeJct
                    .AddItem(True & vbTab & SubFileName & vbTab & JunctionTypeText(EGISWrapperDictionary(FileCounter)) & vbTab & EGISWrapperDictionary(FileCounter).UserGridPoints & "/" & EGISWrapperDictionary(FileCounter).UserScalePoints & " " & EGISWrapperDictionary(FileCounter).SelectedUnits)       'By default, new junction GIS file become Branches
            End Select
            AddButtonToRow(FileCounter, GISFileGridColumnEnum.GISFileGridColumnEnumMapping)
            .ShowCellLabels = True
        End With
    End Sub

    ''' <summary>
    ''' Tag holds the row number as text, and Button_Click uses it as the dictionary key. The button
    ''' works only while that key still belongs to the same row.
    ''' </summary>
    Private Sub AddButtonToRow(ByVal CellRow As Integer, ByVal CellCol As Integer)
        Dim button As New Button
        button.BackColor = SystemColors.Control
        button.Tag = CellRow.ToString
        button.Text = "Select..."
        button.Width = 50
        AddHandler button.Click, AddressOf Button_Click

        CellButtonArrayList.Add(New GISMainForm.HostedControl(GISFileGrid, button, CellRow, CellCol))
    End Sub
    Private CellButtonArrayList As New ArrayList

    Private Sub ClearCellButtons()
        For Each hc As HostedControl In CellButtonArrayList
            hc._ctl.Dispose()
        Next
        CellButtonArrayList.Clear()
    End Sub

    Private Function JunctionTypeText(ByVal Wrapper As EGISWrapper) As String
        Select Case Wrapper.JunctionObjectType
            Case JunctionTypeEnum.PUMP
                Return "Compressors/Fans"
            Case JunctionTypeEnum.TANK
                Return "Tanks"
            Case JunctionTypeEnum.VALVE
                Return "Valves"
        End Select
        Return "Branches"
    End Function

    ''' <summary>
    ''' Uses the field names of the first shape, so a file with no shapes or no fields fails here
    ''' with an index error. Label index 0 is stored as the starting selection.
    ''' </summary>
    Private Function GetDefaultLabelSelection(Row As Integer) As String
        Dim Result As String
        Dim Shapes As List(Of ShapeData) = EGISWrapperDictionary(Row).GetShapes
        Dim ColNames As List(Of String) = Shapes(0).GetFieldNames
        Result = ""
        Result = ColNames(0).ToString.Trim     'Grab the first col name
        EGISWrapperDictionary(Row).SetSelectedLabelIndex(0)        'Use the first col name to label nodes on the workspace initially 
        Return Result
    End Function

    Private Function GetLabelSelection(EGISWrapper As EGISWrapper) As String
        Dim Result As String
        Dim Shapes As List(Of ShapeData) = EGISWrapper.GetShapes
        Dim ColNames As List(Of String) = Shapes(0).GetFieldNames
        Dim SelectedIndex As Integer = EGISWrapper.GetSelectedLabelIndex
        Result = ""
        Result = ColNames(SelectedIndex).ToString.Trim
        Return Result
    End Function

    ''' <summary>
    ''' Row 0 is the header and returns Nothing. Otherwise the result is the trimmed field names
    ''' joined by "|", for example fields "ID " and "ELEV" give "ID|ELEV".
    ''' </summary>
    Private Function LabelsForComboBox(ByVal Row As Integer) As String
        If Row > 0 Then
            Dim ComboBoxString As String = ""
            Dim Shapes As List(Of ShapeData) = EGISWrapperDictionary(Row).GetShapes
            Dim ColNames As List(Of String) = Shapes(0).GetFieldNames
            Dim Col As String
            Dim TempStr As String = ""

            ComboBoxString = ""
            For Each Col In ColNames
                If ComboBoxString = "" Then
                    ComboBoxString = Col.Trim
                Else
                    ComboBoxString = ComboBoxString & "|" & Col.Trim
                End If
            Next
            Return ComboBoxString
        Else
        End If
        Return Nothing
    End Function


    '************************************************************************************************
    'Cancel button clicked in GIS load form
    '************************************************************************************************
    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles CancelBtn.Click
        ' ParentTransferPipeLayout must be set before the dialog is shown, or this Close call
        ' fails.
        GISImport.TempObjectsClear()            '  Make sure the GIS Junciton files that aren't imported don't land on the drawing or opengl view etc.
        ResetandCloseForm()
        ParentTransferPipeLayout.Close()
    End Sub

    Private Sub EnableDisableRemoveFileandImportButtons()       'Only allow them to remove a file if there are files in the grid
        ' Row 0 is the header, so more than one row means at least one file is listed.
        If GISFileGrid.Rows > 1 Then
            ImportButton.Enabled = True
            RemoveFile.Enabled = True
        Else
            ImportButton.Enabled = False
            RemoveFile.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' This only empties the state and the grid. The dialog is closed through
    ''' ParentTransferPipeLayout.
    ''' </summary>
    Private Sub ResetandCloseForm()
        PrivPipesAlreadyLoaded = False
        EGISWrapperDictionary.Clear()
        FileCounter = 0
        GISFileGrid.Rows = 1
        EnableDisableRemoveFileandImportButtons()
    End Sub

    '************************************************************************************************
    'GISFileGrid Event called before edits are made to the  field.
    'Since the columns contain different info the columns are edited differently, e.g arrows for the scale column or drop down boxes for the Type
    '
    'Column 0 is the check box column to remove from drawing
    'Column 1 is the filename of the GIS file
    'Column 2 junction type determines junction type. Stays the same for Pipe GIS Files
    'Column 3 if the scale arrows to determine how many points in the actual sheet go to one point in the GIS file from which the junction/pipes coordinates come from
    'Column 4 is the Map data button to allow selection of which GIS Components to move to drop to a Sheet
    '
    'See GISFileGridClumnEnum for these column indexes
    '************************************************************************************************
    Private Sub GISFileGrid_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GISFileGrid.BeforeEdit
        If e.Row > 0 Then
            With GISFileGrid
                Select Case e.Col
                    Case CInt(GISFileGridColumnEnum.GISFileGridColumnEnumCheck)
                    Case CInt(GISFileGridColumnEnum.GISFileGridColumnEnumFile)        'The File Name.  No edit should be allowed 
                        e.Cancel = True
                    Case CInt(GISFileGridColumnEnum.GISFileGridColumnEnumObjectType)  'If a file has Pipes don't allow Junction Types
                        ' The type list is assigned again on every edit, and a Pipes row cannot
                        ' have its type changed. Option Compare Text makes the match with "Pipes"
                        ' case-insensitive.
                        If .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, e.Row, e.Col) <> "Pipes" Then
                            .ColumnCollection.Item(e.Col).ComboList = PrivJunctionsForComboBox
                        Else
                            e.Cancel = True
                            Return
                        End If
                    Case CInt(GISFileGridColumnEnum.GISFileGridColumnEnumMapping)       'Let the button handle this one
                End Select
            End With
        End If
    End Sub

    '************************************************************************************************
    'GISFileGrid Event called when edits are made to the combobox display field.
    'Since the columns contain different info the columns are edited differently, e.g arrows for the scale column or drop down boxes for the Type
    '
    'Column 0 is the check box column to remove from drawing
    'Column 1 is the filename of the GIS file
    'Column 2 junction type determines junction type. Stays the same for Pipe GIS Files
    'Column 3 if the scale arrows to determine how many points in the actual sheet go to one point in the GIS file from which the junction/pipes coordinates come from
    'Column 4 is the Map data button to allow selection of which GIS Components to move to drop to a Sheet
    '
    'See GISFileGridClumnEnum for these column indexes
    '************************************************************************************************
    Private Sub GISFileGrid_ComboCloseUp(sender As Object, e As RowColEventArgs) Handles GISFileGrid.ComboCloseUp
        Dim Grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic = GISFileGrid   'Note, when sender is used it seems you must bind to a local variable otherwise this event will hang and some coding wil not be executed
        If e.Row > 0 Then
            Select Case e.Col
                Case CInt(GISFileGridColumnEnum.GISFileGridColumnEnumObjectType)  'We only allow this cell to be clicked on in the Junctions column
                    Dim CellString = Grid.ComboItem(Grid.ComboIndex)
                    Dim Cell2String = Grid.TextMatrix(e.Row, e.Col)
                    If CellString = Cell2String Then        'No difference no need to update anything
                        Exit Sub
                    End If

                    Select Case Grid.ComboItem(Grid.ComboIndex)
                        Case "Branches"
                            ' e.Row is used directly as the dictionary key, which relies on keys
                            ' matching grid rows.
                            EGISWrapperDictionary(e.Row).JunctionObjectType = JunctionTypeEnum.BRANCH
                        ' "Pumps" and "Reservoirs" are also accepted, although the list only
                        ' offers "Compressors/Fans" and "Tanks".
                        Case "Pumps", "Compressors/Fans"
                            EGISWrapperDictionary(e.Row).JunctionObjectType = JunctionTypeEnum.PUMP
                        Case "Reservoirs", "Tanks"
                            EGISWrapperDictionary(e.Row).JunctionObjectType = JunctionTypeEnum.TANK
                        Case "Valves"
                            EGISWrapperDictionary(e.Row).JunctionObjectType = JunctionTypeEnum.VALVE
                    End Select
                    ' The preview is redrawn from all files, so a type change on one row redraws
                    ' every file.
                    GISImport.TempObjectsClear()            ' When updating the junction type on the form first remove everything from the grid
                    GISImport.GISPlacePreviewComponents(EGISWrapperDictionary)      ' Rebuild the grid to show the new junction types (or just the pipes)
            End Select
        End If
    End Sub

    '************************************************************************************************
    'GISFileGrid Event called when edits are made to the  field.
    'Since the columns contain different info the columns are edited differently, e.g particularly the scaling pass the in 
    'of how many nodes per GIS file to scaling form to run the scaling algorithm properly
    '
    ' We are left with the end user accidentally not selecting an Airfoil for airfoil objects the app doesn't give an option to change the mapping
    '
    'Column 0 is the check box column to remove from drawing
    'Column 1 is the filename of the GIS file
    'Column 2 junction type determines junction type. Stays the same for Pipe GIS Files
    'Column 3 if the scale arrows to determine how many points in the actual sheet go to one point in the GIS file from which the junction/pipes coordinates come from
    'Column 4 is the Map data button to allow selection of which GIS Components to move to drop to a Sheet
    'See GISFileGridClumnEnum for these column indexes
    '************************************************************************************************
    Private Sub GISFileGrid_CellButtonClick(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GISFileGrid.CellButtonClick
        If e.Row > 0 Then
            Select Case e.Col
                Case CInt(GISFileGridColumnEnum.GISFileGridColumnEnumScaling)
                    Dim ScalingForm = New GISScalingForm

                    ' The scaling form edits the same wrapper. Its modal ShowDialog must return
                    ' before the new points are read back into the cell.
                    ScalingForm.GisFileScalingUserControl1.PrepareDisplayData(EGISWrapperDictionary(e.Row))                    'Download all the information from the EGISWrapper to the scaling form 
                    ScalingForm.ShowDialog()
                    ScalingForm.Dispose()
                    ' Update the GIS Main button grid with new scaling factor numbers because it likely changed
                    GISFileGrid.Cell(CellPropertySettings.flexcpText, e.Row, e.Col) = EGISWrapperDictionary(e.Row).UserGridPoints & "/" & EGISWrapperDictionary(e.Row).UserScalePoints & " " & EGISWrapperDictionary(FileCounter).SelectedUnits 'Display the scale points in the first row last column
            End Select
        End If
    End Sub

    ' Remove a GIS File from the ImportedFileList.  This sub allows for the case where many files can be removed at once with a day 1 option only.  For this to be implemented the EGISWrapper object will have to be slightly modified.
    Private Sub RemoveFile_Click(sender As Object, e As EventArgs) Handles RemoveFile.Click
        ' The dictionary is emptied and then refilled from this copy, keeping only the rows that
        ' are not checked.
        Dim TempEGISWrapperDictionary As New Dictionary(Of Integer, EGISWrapper)(EGISWrapperDictionary)
        Dim SharedDataList As New List(Of Integer)
        Dim X As Integer
        With GISFileGrid
            ' Row numbers equal dictionary keys, so the checked row numbers are the keys to drop.
            For X = 1 To .Rows - 1
                If .GetCellCheck(X, CInt(GISFileGridColumnEnum.GISFileGridColumnEnumCheck)) = CheckEnum.Checked Then
                    SharedDataList.Add(X)
                End If
            Next
            If SharedDataList.Count > 0 Then
                EGISWrapperDictionary.Clear()
                FileCounter = 0                     ' Reset and reconstruct the EGISWrapper dictionary withouth the files to be removed.
                ClearCellButtons()
                .Rows = 1
                For Each Pair As KeyValuePair(Of Integer, EGISWrapper) In TempEGISWrapperDictionary
                    Dim TempKey As Integer = Pair.Key
                    Dim TempEGISWrapper As EGISWrapper = Pair.Value
                    If Not SharedDataList.Contains(TempKey) Then
                        ' Surviving files are renumbered from 1 in their old order, so rows and
                        ' keys stay aligned.
                        FileCounter += 1
                        EGISWrapperDictionary.Add(FileCounter, TempEGISWrapper)    ' When we have owned data things will be a little more complex depending on whether we want to remove the file and it's owned data or just this piece of owned data.
                        If TempEGISWrapper.ShapeFileObjectType = ComponentData.objtypesEnum.objtypePipe Then        'Only one Pipe file is allowed
                            PrivPipesAlreadyLoaded = True
                        End If
                        Dim SubFileName As String = EGISWrapperDictionary(FileCounter).FilePath
                        SubFileName = SubFileName.Substring(SubFileName.LastIndexOf("\") + 1)
                        Dim Row As String = Nothing
                        Select Case EGISWrapperDictionary(FileCounter).ShapeFileObjectType
                            Case ComponentData.objtypesEnum.objtypePipe
                                Row = "Pipes"
                            Case ComponentData.objtypesEnum.objtypeJct
                                Row = JunctionTypeText(EGISWrapperDictionary(FileCounter))
                        End Select
                        ' This rebuilt row shows the file's current type and scaling rather than
                        ' the defaults, so choices made before the removal are kept.
                        .AddItem(1 & vbTab & SubFileName & vbTab & Row & vbTab & EGISWrapperDictionary(FileCounter).UserGridPoints & "/" & EGISWrapperDictionary(FileCounter).UserScalePoints & " " & EGISWrapperDictionary(FileCounter).SelectedUnits)
                        AddButtonToRow(FileCounter, GISFileGridColumnEnum.GISFileGridColumnEnumMapping)
                    Else
                        If TempEGISWrapper.ShapeFileObjectType = ComponentData.objtypesEnum.objtypePipe Then        'Only one Pipe file is allowed
                            ' Removing the pipe file clears the flag, so a new pipe file can be
                            ' added later.
                            PrivPipesAlreadyLoaded = False          'The file could not just be removed it had to be updated to no longer be loaded into the program
                        End If
                    End If
                Next
                TempEGISWrapperDictionary.Clear()
                TempEGISWrapperDictionary = Nothing
            End If
        End With
        GISImport.TempObjectsClear()            '  When updating the junction type on the shape remove existing shapes from the drawing 
        If EGISWrapperDictionary.Count > 0 Then
            GISImport.GISPlacePreviewComponents(EGISWrapperDictionary)      ' Loads the object to the drawing and to the screen.
        End If
        EnableDisableRemoveFileandImportButtons()
    End Sub


    '************************************************************************************************
    'Import button is pressed move all objects that have been GIS selected to be imported to the sheet.
    '************************************************************************************************
    Private Sub ImportButton_Click(sender As Object, e As EventArgs) Handles ImportButton.Click
        ' The preview objects are cleared before the final components are placed, so the drawing
        ' ends with one copy of each file.
        GISImport.TempObjectsClear()                    '  Make sure to clear any temporary GIS Objects off the OpenGL window and form GISFileGrid
        GISImport.GISPlaceComponents(EGISWrapperDictionary)
        ResetandCloseForm()
        ParentTransferPipeLayout.Close()                ' Close the file so others can use it
    End Sub

    Private Sub GISFileGrid_OwnerDrawCell(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs) Handles GISFileGrid.OwnerDrawCell
        Dim name As String = "RowStyle"
        Dim ds As CellStyle = GISFileGrid.Styles.Add(name)
        ds.Font = New Font("屧峕", 12, FontStyle.Regular, GraphicsUnit.Point, CType(134, Byte))
        ' This style covers rows 1 through 8, from the File column to the last column. The style
        ' is added again on every draw call.
        Dim rg6 As CellRange = GISFileGrid.GetCellRange(1, GISFileGridColumnEnum.GISFileGridColumnEnumFile, 8, GISFileGrid.Cols - 1)
        rg6.Style = GISFileGrid.Styles(name)
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Hosted buttons are not grid cells. Each paint must move them onto their cells after
    ''' scrolling or resizing, and hide any that are out of view.
    ''' </summary>
    Private Sub GISFileGrid_Paint(sender As Object, e As PaintEventArgs) Handles GISFileGrid.Paint
        ' Recalculate position and show/hide all buttons.
        For Each hc As HostedControl In CellButtonArrayList     ' Hide the buttons so they don't reappear during repainting
            hc.UpdatePosition()
        Next
    End Sub

    Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim button = CType(sender, Button)
        Dim DataMapping As New DataMappingForm

        ' Tag is the row number as text. It is converted to the Integer key when the dictionary is
        ' indexed.
        Select Case EGISWrapperDictionary(button.Tag).ShapeFileObjectType           'Selects the table for all data in this form to be entered
            Case ComponentData.objtypesEnum.objtypePipe
                ' Pipes get only the label mapping; the elevation column and units are passed as
                ' Nothing.
                Call DataMapping.LoadData(Me, EGISWrapperDictionary(button.Tag), ApplyDataMapToOthers, LabelColumnText, Nothing, Nothing)
                DataMapping.ShowDialog(Me)
                Return
            Case ComponentData.objtypesEnum.objtypeJct
            ' Object types other than pipe and junction open no mapping dialog.
            Case Else
                Return
        End Select

        Select Case EGISWrapperDictionary(button.Tag).JunctionObjectType
            Case JunctionTypeEnum.BRANCH
                Call DataMapping.LoadData(Me, EGISWrapperDictionary(button.Tag), ApplyDataMapToOthers, LabelColumnText, ElevationColumnText, ElevationUnits)
                DataMapping.ShowDialog(Me)
            Case JunctionTypeEnum.PUMP
                Call DataMapping.LoadData(Me, EGISWrapperDictionary(button.Tag), ApplyDataMapToOthers, LabelColumnText, ElevationColumnText, ElevationUnits)
                DataMapping.ShowDialog(Me)
            Case JunctionTypeEnum.TANK
                Call DataMapping.LoadData(Me, EGISWrapperDictionary(button.Tag), ApplyDataMapToOthers, LabelColumnText, ElevationColumnText, ElevationUnits)
                DataMapping.ShowDialog(Me)
            Case JunctionTypeEnum.VALVE
                Call DataMapping.LoadData(Me, EGISWrapperDictionary(button.Tag), ApplyDataMapToOthers, LabelColumnText, ElevationColumnText, ElevationUnits)
                DataMapping.ShowDialog(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Stores the last label or elevation choice so that later mapping dialogs opened from this
    ''' form start from it. Other WhatToMap values only turn the flag on.
    ''' </summary>
    Friend Sub ApplyDataMappingToOthers(ByVal WhatToMap As String, ByVal ColumnTextToMap As String, ByRef UnitsToMap As String)
        Select Case WhatToMap
            Case "Label"
                LabelColumnText = ColumnTextToMap
            Case "Elevation"
                ElevationColumnText = ColumnTextToMap
                ElevationUnits = UnitsToMap
        End Select
        ApplyDataMapToOthers = True
    End Sub

    Friend Sub StopApplyingDataMappingToOthers()
        ApplyDataMapToOthers = False
    End Sub

    Private Sub GISFileGrid_MouseClick(sender As Object, e As MouseEventArgs) Handles GISFileGrid.MouseClick
        ' Show the full file path as a tool tip for the file name column
        If GISFileGrid.MouseCol = 1 AndAlso GISFileGrid.MouseRow > 0 Then
            ToolTip1.SetToolTip(GISFileGrid, EGISWrapperDictionary(GISFileGrid.MouseRow).FilePath)
        End If
    End Sub

    Private Sub btn_Help_Click(sender As Object, e As EventArgs) Handles btn_Help.Click
        HelpSource.HelpLinks(HelpSource.HelpEnum.GIS_Import).OpenHelpFile()
    End Sub

    ''' <summary>
    ''' Keeps the Row and Column objects rather than their indexes, so the button follows its cell
    ''' when rows move.
    ''' </summary>
    Friend Class HostedControl
        Friend _flex As C1.Win.C1FlexGrid.C1FlexGrid
        Friend _ctl As System.Windows.Forms.Control
        Friend _row As C1.Win.C1FlexGrid.Row
        Friend _col As C1.Win.C1FlexGrid.Column

        ' Create an instance of this class to associate a control with a cell in the grid.
        Friend Sub New(ByVal flex As C1.Win.C1FlexGrid.C1FlexGrid, ByVal hosted As System.Windows.Forms.Control, ByVal row As Integer, ByVal col As Integer)
            ' Save grid, control, and cell information, and host the control on the grid.
            _flex = flex
            _ctl = hosted
            _row = flex.Rows(row)
            _col = flex.Cols(col)
            _flex.Controls.Add(_ctl)
        End Sub

        Friend Function UpdatePosition() As Boolean
            ' Verifies whether the control is visible, repositions the control, and returns the visibility.
            Dim r As Integer = _row.Index
            Dim c As Integer = _col.Index
            ' A negative index leaves the control unchanged and returns False. In every other case
            ' the method returns True, even when the control has been hidden.
            If r < 0 OrElse c < 0 Then
                Return False
            End If

            Dim rc As System.Drawing.Rectangle = _flex.GetCellRect(r, c, False)
            ' A zero-size cell, which is a hidden row or column, or a cell outside the visible
            ' area hides the button instead of drawing it over other controls.
            If rc.Width <= 0 OrElse rc.Height <= 0 OrElse Not rc.IntersectsWith(_flex.ClientRectangle) Then
                _ctl.Visible = False
            Else
                _ctl.Bounds = rc
                _ctl.Visible = True
            End If

            Return True
        End Function

    End Class

    ''' <summary>
    ''' Set to -1 at the start of each Add File click, and to the pipe file's key once one is
    ''' accepted in that click.
    ''' </summary>
    Private PrivKeyOfPipesFile As Integer = 0

    ' This sub finds the GIS Wrapper of the edited row and does the Boolean toggle updating there too and updates the drawing components and screen components
    Private Sub GISFileGrid_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GISFileGrid.AfterEdit
        Select Case e.Col
            Case 0
                ' Only column 0, the check box, is handled. The row's file is found by its key,
                ' which equals the row number.
                If EGISWrapperDictionary.ContainsKey(e.Row) Then
                    ' The drawing lists are updated by key first, and then the preview is
                    ' rebuilt from the whole dictionary.
                    GISImport.AddOrRemoveFileFromDrawing(e.Row) ' Add or remove the values to the comp and screen lists the other places and need to be added and removed  
                    GISImport.TempObjectsClear()            ' Remove everything from the grid because we will replace it with find one matching file
                    GISImport.GISPlacePreviewComponents(EGISWrapperDictionary)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' These values are grid column indexes. They must match the order of the designer ColumnInfo
    ''' and the tab-separated fields passed to AddItem.
    ''' </summary>
    Friend Enum GISFileGridColumnEnum As Integer
        GISFileGridColumnEnumCheck = 0
        GISFileGridColumnEnumFile = 1
        GISFileGridColumnEnumObjectType = 2
        GISFileGridColumnEnumScaling = 3
        GISFileGridColumnEnumMapping = 4
    End Enum
End Class
