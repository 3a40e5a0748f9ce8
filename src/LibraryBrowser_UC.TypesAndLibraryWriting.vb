' Holds the data types behind a library browser control and the code that writes library data back
' to disk, keeps the splitter layout, and resets or saves default library connections. Engineering
' libraries live in EngLibraries as EngineeringLibraryInfo records whose Contents map each
' ContentType to text entries. WriteLibraryFile turns one record into a file, taking the header
' line from the top-level tree node whose NodeData tag points at that file. Splitter dragging runs
' through a MouseDown flag that the mouse handlers set and clear and that MouseMove reads before
' calling SplitterResize.
Option Explicit On

Imports System.Data.OleDb

Imports CodeBase.FileIO_Mod

Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars.Docking2010.Customization
Imports DevExpress.XtraEditors.ButtonsLoader
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTreeList.Columns

Imports LibArrow

Partial Public Class LibraryBrowser_UC
    Inherits System.Windows.Forms.UserControl

#Region "Private Variables and Classes"

    ''' <summary>
    ''' Holds one engineering library's file, source and entries. The constructor gives Contents an
    ''' empty list for every ContentType value, including None and Cost, so lookups such as
    ''' LibraryContents(File)(Content) in WriteLibraryFile never miss a key.
    ''' </summary>
    Friend Class EngineeringLibraryInfo
        Public Filename As String
        Public Description As String
        Public SourceType As DatabaseObject.dbsourcetypeEnum
        Public IsPipeMatType As Boolean
        Public Contents As New Dictionary(Of ContentType, List(Of String))

        Friend Sub New()

            Filename = ""
            Description = ""
            SourceType = UNDEFINED
            IsPipeMatType = False
            For Each ContentEnum As ContentType In [Enum].GetValues(GetType(ContentType))
                Contents.Add(ContentEnum, New List(Of String))
            Next

        End Sub
    End Class

    ''' <summary>
    ''' Cost library record. Contents is a flat list of entry strings rather than a per-type map,
    ''' and WriteAvailableLibrariesFile writes the EngineeringLibraryLink fields beside Filename.
    ''' </summary>
    Friend Class CostLibraryInfo
        Public Filename As String
        Public Description As String
        Public SourceType As DatabaseObject.dbsourcetypeEnum
        Public LibraryType As DatabaseObject.dbcategoryEnum
        Public EngineeringLibraryLinkFile As String
        Public EngineeringLibraryLinkDescription As String
        Public Contents As List(Of String)

        Friend Sub New()

            Filename = ""
            Description = ""
            SourceType = UNDEFINED
            LibraryType = DatabaseObject.dbcategoryEnum.dbcategoryCost
            EngineeringLibraryLinkFile = ""
            EngineeringLibraryLinkDescription = ""
            Contents = New List(Of String)

        End Sub

        ''' <summary>
        ''' Copies every field from the other record, but appends its entries to this record's
        ''' existing Contents instead of replacing them, so the result is an exact copy only on a
        ''' freshly constructed instance.
        ''' </summary>
        Friend Sub CopyMeFrom(OtherCostLibrary As CostLibraryInfo)
            With OtherCostLibrary
                Filename = .Filename
                Description = .Description
                SourceType = .SourceType
                LibraryType = .LibraryType
                EngineeringLibraryLinkFile = .EngineeringLibraryLinkFile
                EngineeringLibraryLinkDescription = .EngineeringLibraryLinkDescription
                For Each Entry In .Contents
                    Contents.Add(Entry)
                Next
            End With
        End Sub
    End Class

    ''' <summary>
    ''' Section kinds within a library. WriteLibraryFile walks these with Enum.GetValues, which
    ''' orders by unsigned value, so Cost at -1 comes after Other and each library file's sections
    ''' follow this order.
    ''' </summary>
    Friend Enum ContentType
        None
        Junction
        Fluid
        Solid
        PipeMaterial
        Insulation
        Fitting
        Other
        ' The content type AddCostLibraryToTree gives the cost header and cost nodes.
        Cost = -1
    End Enum

    Private Enum NodeType
        None
        Library
        ContentHeader
        Content
    End Enum

    Private Enum TreeViewCheckBoxType
        Checked = 0
        Unchecked = 1
        Indeterminate = 2
        CheckedDisabled = 3
        NoCheck = 4
    End Enum

    ''' <summary>
    ''' Tag stored on tree nodes. WriteLibraryFile reads FileSource from the top-level nodes to find
    ''' which node belongs to a library file.
    ''' </summary>
    Private Class NodeData
        Friend NodeType As LibraryBrowser_UC.NodeType
        Friend ContentType As LibraryBrowser_UC.ContentType
        Friend DataString As String
        Friend AlwaysConnected As Boolean
        Friend FileSource As String
        Friend LibrarySource As DatabaseObject.dbsourcetypeEnum
        Friend JctType As JunctionTypeEnum = UNDEFINED

        Friend Sub New(NodeTypeIn As LibraryBrowser_UC.NodeType,
                       ContentTypeIn As LibraryBrowser_UC.ContentType,
                       FileSourceIn As String,
                       AlwaysConnectedIn As Boolean,
                       LibSourceIn As DatabaseObject.dbsourcetypeEnum,
                       Optional DataStringIn As String = "",
                       Optional JctTypeIn As JunctionTypeEnum = UNDEFINED)

            NodeType = NodeTypeIn
            ContentType = ContentTypeIn
            DataString = DataStringIn
            FileSource = FileSourceIn
            AlwaysConnected = AlwaysConnectedIn
            LibrarySource = LibSourceIn
            JctType = JctTypeIn
        End Sub
    End Class

#End Region

#Region "Library Writing"

    ''' <summary>
    ''' Rewrites the file of each engineering library except those whose name ends in "ecd". The
    ''' check is case-sensitive, so an upper-case extension is not skipped.
    ''' </summary>
    Private Sub WriteAllLibraryFiles()
        For Each [Lib] In EngLibraries
            If [Lib].Filename.EndsWith("ecd") Then
            Else
                WriteLibraryFile([Lib].Filename)
            End If
        Next
    End Sub
    Private Sub WriteLibraryFile(File As String)

        ' Files listed in DoNotWriteFiles and files no longer on disk are left alone.
        ' FileMode.Open below would fail on a missing file rather than create it.
        If DoNotWriteFiles.Contains(File) Then
            Exit Sub
        End If

        If Not IO.File.Exists(File) Then
            Exit Sub
        End If

        Dim FS As IO.StreamWriter
        Try
            FS = New IO.StreamWriter(New IO.FileStream(File, IO.FileMode.Open, IO.FileAccess.Write)) ' opened without truncating; cleared once the header is found

        Catch
            ' Did not get write permissions. Full disk?
            ' Tell the user their changes to this library aren't being saved.
            ShowMessage("The Library at " & File & " could not be opened for writing." & vbNewLine &
                        "Changes to this library were not saved.", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub

        End Try

        Try
            Dim Header As String = ""
            ' The header is the Name of the top-level node whose tag's FileSource equals File
            ' exactly. Only root nodes are searched.
            For Each Node As TreeNode In TVW_LibrariesConnected.Nodes
                Dim CurrentlyConnected = DirectCast(Node.Tag, NodeData)

                If CurrentlyConnected.FileSource = File Then
                    Header = Node.Name
                    Exit For
                End If
            Next

            ' With no matching node the writer closes before SetLength, so the file on disk keeps
            ' its old contents.
            If String.IsNullOrEmpty(Header) Then
                FS.Close()
                Exit Sub
            End If
            ' Clearing happens only here, after the header is known. An exception from this point
            ' on leaves the file holding whatever was written so far.
            FS.BaseStream.SetLength(0)
            FS.WriteLine(Header)

            For Each Content As ContentType In [Enum].GetValues(GetType(ContentType))
                If LibraryContents(File)(Content).Count > 0 Then
                    If Content = ContentType.Junction Then
                        ' merge joineries into a single junction type
                        Dim JunctionListing As New Dictionary(Of String, List(Of String))
                        ' Entries are grouped by their first '|' field into "[field List]"
                        ' sections, and only the second field is written. For A|x|…, A|y|… and
                        ' B|z|…, the output is [A List], Number = 2, x, y, a blank line, then [B
                        ' List], Number = 1, z, a blank line. An entry with no '|' makes Tmp(1)
                        ' throw, which the Catch below handles.
                        For Each JunctionEntry In LibraryContents(File)(ContentType.Junction)
                            Dim Tmp() As String = JunctionEntry.Split(New Char() {"|"}) ' joinery | type | pipe flange description
                            Dim Key As String = "[" & Tmp(0) & " List]" ' junction type
                            If Not JunctionListing.ContainsKey(Key) Then
                                JunctionListing.Add(Key, New List(Of String))
                            End If
                            JunctionListing(Key).Add(Tmp(1))
                        Next

                        ' write out all joinery types
                        For Each Entry In JunctionListing.Keys
                            FS.WriteLine(Entry)
                            FS.WriteLine("Number = " & JunctionListing(Entry).Count)
                            For Each Item In JunctionListing(Entry)
                                FS.WriteLine(Item)
                            Next
                            FS.WriteLine("")
                        Next

                    ElseIf Content = ContentType.Other Then
                        ' Each Other entry becomes its own block: the first '|' field, then each
                        ' further field on its own line, with no Number line and no trailing blank
                        ' line. So "H|a|b" gives the three lines H, a, b.
                        For Each OtherEntry In LibraryContents(File)(ContentType.Other)
                            Dim OtherEntryArray = OtherEntry.Split(New Char() {"|"}) ' header | data | data | ...
                            Dim OtherEntryHeader = OtherEntryArray(0)
                            FS.WriteLine(OtherEntryHeader)
                            For j = 1 To OtherEntryArray.Length - 1
                                FS.WriteLine(OtherEntryArray(j))
                            Next


                        Next

                    Else ' write out all other types

                        ' Only the first element returned by GetContentTypeLibraryHeader is used
                        ' as the section title. This branch also serves None and Cost if they ever
                        ' hold entries.
                        FS.WriteLine(GetContentTypeLibraryHeader(Content)(0))

                        FS.WriteLine("Number = " & LibraryContents(File)(Content).Count)

                        For Each Entry In LibraryContents(File)(Content)
                            FS.WriteLine(Entry)
                        Next

                        FS.WriteLine("")
                    End If

                End If
            Next

            FS.Close()

        Catch ex As Exception
            ' The error is both shown and logged, and the writer is closed so the file handle is
            ' released.
            ShowMessage("There was an error writing the Library at " & File & vbNewLine &
                        "Check the user error log for more information.", MessageBoxButtons.OK, MessageBoxIcon.Error)
            WriteLog(ex)

            FS.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Rewrites the user library directory file with legacy VB file I/O; OpenMode.Output replaces
    ''' any previous contents. Only libraries whose source is network-user are listed. In EXE_Mode,
    ''' On Error Resume Next skips a failing step rather than aborting the method.
    ''' </summary>
    Friend Sub WriteAvailableLibrariesFile()
        If EXE_Mode Then On Error Resume Next
        Dim FO As Integer = FreeFile()
        FileOpen(FO, UserAvailDBFileName, OpenMode.Output)
        PrintLine(FO, "AFT User Library Directory")
        PrintLine(FO, "")

        ' DatabaseObj(1) is used only to get the category header text, so the array must reach
        ' index 1.
        PrintLine(FO, DatabaseObj(1).GetCategoryHeader(DatabaseObject.dbcategoryEnum.dbcategoryEngineering))
        ' Counting is a separate pass because the Number= line has to come before the filenames.
        ' This file uses "Number= " while WriteLibraryFile writes "Number = ".
        Dim i As Integer = 0
        For Each [Lib] In EngLibraries
            If [Lib].SourceType = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetworkUser Then
                i += 1
            End If
        Next
        PrintLine(FO, "Number= " & ToSTR(i))

        For Each [Lib] In EngLibraries
            If [Lib].SourceType = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetworkUser Then
                PrintLine(FO, [Lib].Filename)
            End If
        Next
        PrintLine(FO, "")

        PrintLine(FO, DatabaseObj(1).GetCategoryHeader(DatabaseObject.dbcategoryEnum.dbcategoryCost))
        i = 0
        For Each [Lib] In CostLibraries
            If [Lib].SourceType = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetworkUser Then
                i += 1
            End If
        Next
        PrintLine(FO, "Number= " & ToSTR(i))

        For Each [Lib] In CostLibraries
            If [Lib].SourceType = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetworkUser Then
                ' Each cost line holds the filename, the linked engineering library file and that
                ' library's description, joined by ", ".
                PrintLine(FO, [Lib].Filename & ", " & [Lib].EngineeringLibraryLinkFile & ", " & [Lib].EngineeringLibraryLinkDescription)
            End If
        Next
        FileClose(FO)
    End Sub

#End Region

#Region "Dictionaries and Library-Finding Functions"


    ''' <summary>
    ''' Returns the Contents of the first engineering library whose Filename matches exactly. With
    ''' no match the function falls through and returns Nothing, so indexing the result then throws.
    ''' </summary>
    Private Function LibraryContents(FileName As String) As Dictionary(Of ContentType, List(Of String))
        For Each [Lib] In EngLibraries
            If [Lib].Filename = FileName Then
                Return [Lib].Contents
            End If
        Next

    End Function

    ''' <summary>
    ''' Same lookup over CostLibraries; the result is Nothing when no filename matches.
    ''' </summary>
    Private Function CostLibraryContents(FileName As String) As List(Of String)
        For Each [Lib] In CostLibraries
            If [Lib].Filename = FileName Then
                Return [Lib].Contents
            End If
        Next

    End Function

#End Region

#Region "Drop-down Menu Writers"

    ''' <summary>
    ''' Menu states are first set from the selected node, then the separator and both pipe-material
    ''' commands are forced visible and enabled. These lines must stay after
    ''' SetMenuCommandEnableStates, or its settings for those items would win.
    ''' </summary>
    Private Sub BTN_OtherActions_DropdownRectangleClicked(o As Object, e As EventArgs) Handles BTN_OtherActions.DropdownRectangleClicked
        SetMenuCommandEnableStates(TVW_LibrariesConnected.SelectedNode)

        mSep.Visible = True
        mConnectAllPipeMaterials.Enabled = True
        mConnectAllPipeMaterials.Visible = True
        mDisconnectAllPipeMaterials.Enabled = True
        mDisconnectAllPipeMaterials.Visible = True
    End Sub


#End Region

#Region "Panel Resizing"
    ''' <summary>
    ''' MouseDown is a flag field shared with MouseMove. Only a press on the separator sets it, and
    ''' a release over either the separator or the control clears it.
    ''' </summary>
    Private Sub PNL_NavSeparator_MouseDown(sender As Object, e As MouseEventArgs) Handles PNL_NavSeparator.MouseDown
        MouseDown = True
    End Sub

    Private Sub PNL_NavSeparator_MouseEnter(sender As Object, e As EventArgs) Handles PNL_NavSeparator.MouseEnter
        Cursor = Cursors.VSplit
    End Sub

    Private Sub PNL_NavSeparator_MouseLeave(sender As Object, e As EventArgs) Handles PNL_NavSeparator.MouseLeave
        Cursor = Cursors.Default
    End Sub

    Private Sub PNL_NavSeparator_MouseUp(sender As Object, e As MouseEventArgs) Handles PNL_NavSeparator.MouseUp
        MouseDown = False
    End Sub

    ''' <summary>
    ''' e.X is the cursor position inside the separator panel, so shifting by it moves the
    ''' separator's left edge to the cursor. It goes negative when dragging left, because the panel
    ''' keeps the mouse capture while the button is held.
    ''' </summary>
    Private Sub PNL_NavSeparator_MouseMove(sender As Object, e As MouseEventArgs) Handles PNL_NavSeparator.MouseMove
        If MouseDown Then
            Dim delta As Integer = e.X
            SplitterResize(delta)
        End If
    End Sub

    Private Sub LibraryBrowser_UC_MouseUp(sender As Object, e As MouseEventArgs) Handles Me.MouseUp
        MouseDown = False
    End Sub


    ''' <summary>
    ''' Keeps Panel7 15 pixels right of the separator and as wide as the info list, and centres the
    ''' header label over that list. Int floors, so a 300-wide list and a 101-wide label give Left =
    ''' Int(99.5) = 99.
    ''' </summary>
    Private Sub LibraryBrowser_UC_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Panel7.Left = PNL_NavSeparator.Left + 15
        Panel7.Width = LSB_LibraryInfo.Width
        LBL_SelectedInfoHeader.Left = Int((LSB_LibraryInfo.Width - LBL_SelectedInfoHeader.Width) / 2)
    End Sub

    ''' <summary>
    ''' Moves the separator by Delta pixels and resizes the controls on both sides, holding the tree
    ''' near a 330 minimum width and the info list near a 240 minimum width.
    ''' </summary>
    Private Sub SplitterResize(Delta As Integer)

        'first check borders

        'trying to grow right
        If TVW_LibrariesConnected.Width <= 330 And Delta < 0 Then
            ' The limit is checked before the move is applied. A width of 335 with a delta of -20
            ' becomes 315, and the next leftward move shifts the splitter back so the tree is 330.
            SplitterResize(330 - TVW_LibrariesConnected.Width)
            ' The recursive call passes a delta of zero or more, which lands in the right-move
            ' branch or the Else branch, so recursion stops after one more level.
            Exit Sub

        ElseIf LSB_LibraryInfo.Width <= 240 And Delta > 0 Then
            ' The info list can also drop below 240 by one delta. When the next rightward drag
            ' arrives, only its width is restored and nothing else moves.
            LSB_LibraryInfo.Width = 240
            Exit Sub

        Else
            'trying to grow left
            PNL_NavSeparator.Left += Delta
            ' Every control on the splitter moves by the same Delta: the tree and the search box
            ' grow, the info list and Panel7 shrink and shift, and the search and filter buttons
            ' follow the search box's right edge.
            TVW_LibrariesConnected.Width += Delta
            LSB_LibraryInfo.Width -= Delta
            LSB_LibraryInfo.Left += Delta

            Panel7.Width -= Delta
            Panel7.Left += Delta

            TXT_Search.Width += Delta
            BTN_Search.Left += Delta
            BTN_Filter.Left += Delta


            ' The label is centred again because the info list's width just changed.
            LBL_SelectedInfoHeader.Left = Int((LSB_LibraryInfo.Width - LBL_SelectedInfoHeader.Width) / 2)
        End If

    End Sub
#End Region

#Region "Searching"

    Private Sub TXT_Search_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_Search.KeyDown
        ' Enter runs the search button's handler with Nothing for both sender and arguments, so
        ' that handler must not rely on either.
        If e.KeyCode = Keys.Return Then BTN_Search_Click(Nothing, Nothing)
    End Sub

#End Region

#Region "Connection and Loading Control"

    ''' <summary>
    ''' Discards the current connections and rebuilds them from the defaults that Read_INI_Database
    ''' loads into DatabaseObj, keyed by each object's Description and skipping index 0. The tree is
    ''' rebuilt before the checkboxes are set, so the checkboxes apply to the new nodes.
    ''' </summary>
    Private Sub BTN_UserDefaults_Click(sender As Object, e As EventArgs) Handles BTN_UserDefaults.Click
        If EXE_Mode Then On Error Resume Next

        Read_INI_Database()

        ConnectedLibraries.Clear()

        For i As Integer = 1 To DatabaseObj.Length - 1
            ConnectedLibraries.Add(DatabaseObj(i).Description, DatabaseObj(i))
        Next

        LoadLibraryTreeByLibrary()

        SetTreeviewCheckboxes()


    End Sub

    ''' <summary>
    ''' Asks for confirmation with No as the default button. Only on Yes is the database object
    ''' finalized and then written to the INI, in that order.
    ''' </summary>
    Private Sub BTN_SetDefaults_Click(sender As Object, e As EventArgs) Handles BTN_SetDefaults.Click
        Dim response As DialogResult = ShowMessage("Setting current connected library selections as the default will erase all previous user default settings. " &
                                                "Are you sure you want to change the user defaults?", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me,, MessageBoxDefaultButton.Button2)


        If response = vbYes Then

            FinalizeDBObject()
            Write_INI_Database()

        End If
    End Sub

    ''' <summary>
    ''' Keeps pipe-material libraries at the end of EngLibraries by inserting before the first one,
    ''' and returns the new record's index. With sources [user, user, pipe, pipe] it inserts at 2
    ''' and returns 2. With no pipe-material library it appends and returns Count - 1.
    ''' </summary>
    Private Function InsertEngineeringLibrary(NewEngLib As EngineeringLibraryInfo) As Integer
        'find the first pipe material type
        Dim IndexToInsert As Integer = -1
        For i = 0 To EngLibraries.Count - 1
            If EngLibraries(i).SourceType = DatabaseObject.dbsourcetypeEnum.dbsourcetypeAFTPipeMat Then
                IndexToInsert = i
                Exit For
            End If
        Next

        If IndexToInsert > -1 Then
            EngLibraries.Insert(IndexToInsert, NewEngLib)
            Return IndexToInsert
        Else
            EngLibraries.Add(NewEngLib)
            Return EngLibraries.Count - 1
        End If
    End Function

    ''' <summary>
    ''' Removes the DatabaseObj entry whose FileName equals File by shifting later entries down and
    ''' shrinking the array by one. The loop keeps the last match, and Index stays 0 when nothing
    ''' matches.
    ''' </summary>
    Private Sub RemoveLibraryFromDatabaseObj(File As String)
        Dim Index As Integer
        For i = 1 To DatabaseObj.Length - 1
            If DatabaseObj(i).FileName = File Then
                Index = i
            End If
        Next

        ' Only indexes above 2 are removed, so entries 1 and 2 and an unmatched file leave the
        ' array unchanged.
        If Index > 2 Then
            For i = Index To DatabaseObj.Length - 2
                DatabaseObj(i) = DatabaseObj(i + 1)
            Next
        End If

        If Index > 2 Then
            ' ReDim takes an upper bound, so Length - 2 drops exactly one slot, and NumDatabases
            ' becomes the new highest index. For length 6 and Index 3, entries 4 and 5 shift to 3
            ' and 4, and both the upper bound and NumDatabases become 4.
            ReDim Preserve DatabaseObj(DatabaseObj.Length - 2)
            NumDatabases = DatabaseObj.Length - 1
        End If
    End Sub

#End Region
End Class
