' Loads the engineering and cost libraries when the control loads, parses each engineering library
' file into per-content-type line lists, and builds the connected-libraries tree from them. The
' order of the load steps matters: content headers must exist before files are parsed, and
' LibraryContents and ConnectedLibraries must be filled before AddLibraryToTree reads them to
' build nodes and set check states. Cost libraries linked to the old default internal or local
' user database are rewritten into a renamed old-version file plus a relinked copy under the
' original name. LoadFlag and SuppressUpdateConnectedLibraries are shared flags that let tree
' check events tell load-time changes apart from user changes. On disposal the library files are
' written out before the database and external objects are finalized.
Option Explicit On

#Region "Imports"
Imports System.IO
Imports System.Text
Imports System.GUID
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSpreadsheet.Model
Imports System.Data.SqlClient
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports Northwoods.Go.Draw
#End Region

Partial Public Class LibraryBrowser_UC
    Inherits System.Windows.Forms.UserControl

#Region "Controls"
    Public WithEvents BTN_UserDefaults As Button
#End Region

#Region "Class Variables"

#End Region

#Region "Library Browser Local Functions"

    ''' <summary>
    ''' Each helper casts Node.Tag to NodeData, so the node must carry a NodeData tag: any other tag
    ''' type throws an InvalidCastException, and a Nothing tag throws when its member is read.
    ''' </summary>
    Private Function GetNodeType(ByVal Node As TreeNode) As NodeType
        Dim nodeInfo = DirectCast(Node.Tag, NodeData)
        Return nodeInfo.NodeType
    End Function
    Private Function GetContentType(ByVal Node As TreeNode) As ContentType
        Dim nodeInfo = DirectCast(Node.Tag, NodeData)
        Return nodeInfo.ContentType
    End Function
    Private Function GetNodeFileSource(ByVal Node As TreeNode) As String
        Dim nodeInfo = DirectCast(Node.Tag, NodeData)
        Return nodeInfo.FileSource
    End Function

#End Region

#Region "LibraryBrowser Events"
    ''' <summary>
    ''' Disposal is routed through BrowserClosing, so files are saved and objects finalized however
    ''' the control is torn down.
    ''' </summary>
    Private Sub LibraryBrowser_UC_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        BrowserClosing()
    End Sub

    ''' <summary>
    ''' Both library file writes run before FinalizeDBObject and FinalizeExternalObjects. Being
    ''' Friend, this can also be called directly from elsewhere in the assembly.
    ''' </summary>
    Friend Sub BrowserClosing()
        WriteAvailableLibrariesFile()

        WriteAllLibraryFiles()

        FinalizeDBObject()

        FinalizeExternalObjects()
    End Sub
    Private Sub LibraryMgr_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load 'Called when form is initially loaded
        '"initialize the form when it is first loaded"

#Region "INITIAL CONFIGURATION"

        LoadFlag = True                 'False when initial form load has completed, used to differentiate whether a NodeUnCheck event is triggered by a form load event
        CHK_ShowJunctions.Checked = True
        CHK_ShowFittings.Checked = True
        CHK_ShowFluids.Checked = True
        CHK_ShowInsulation.Checked = True
        CHK_ShowPipeMaterials.Checked = True
        BTN_Search.Image = My.Resources.aft16_magnifyingGlass
        BTN_BrowseCostLib.Visible = True

        ' Check box types are added before any library data is loaded.
        AddCheckboxTypesToTreeView()
#End Region

#Region "LOADING LIBRARY DATA"

        'Load library header info
        For Each cont As LibraryBrowser_UC.ContentType In [Enum].GetValues(GetType(LibraryBrowser_UC.ContentType))
            ' One header list is built per ContentType value. ReadLibraryFile later compares each
            ' trimmed, upper-cased "[" line against these lists, so they must be complete before
            ' LoadEngLibContents runs.
            ContentTypeHeaders.Add(cont, New List(Of String))
            ContentTypeHeaders(cont).AddRange(GetContentTypeLibraryHeader(cont))
        Next

        'Create the array of available libraries by reading the libraries.db file
        LoadAvailableEngLibraries(DatabaseObject.dbsourcetypeEnum.dbsourcetypeInternal, EngLibraries)

        'Deal with any copied read-only material properties data files
        FindMaterialLibraries(EngLibraries)

        'Create the array of available cost libraries by reading data files in the Database folder
        LoadAvailableCostLibraries(CostLibraries)

        ' Energy cost libraries are passed the engineering library list, not CostLibraries.
        LoadAvailableEnergyCostLibraries(EngLibraries)

        ' This runs only after LoadAvailableCostLibraries has filled CostLibraries, since it
        ' rewrites and replaces entries in that list.
        ConvertCostLibraries()

        'check for undeletable libraries
        For Each EngLibrary As EngineeringLibraryInfo In EngLibraries
            ' Internal, pipe-material and model-file libraries are recorded by filename in
            ' DoNotWriteFiles. Or evaluates all three comparisons, but the result is the same as
            ' OrElse.
            If EngLibrary.SourceType = DatabaseObject.dbsourcetypeEnum.dbsourcetypeInternal Or
               EngLibrary.SourceType = DatabaseObject.dbsourcetypeEnum.dbsourcetypeAFTPipeMat Or
               EngLibrary.SourceType = DatabaseObject.dbsourcetypeEnum.dbsourcetypeModelFile Then
                DoNotWriteFiles.Add(EngLibrary.Filename)
            End If
        Next

        ' The loop starts at index 1, so DatabaseObj(0) is never added. Entries are keyed by
        ' Description, which AddLibraryToTree later looks up to decide which nodes start checked.
        For n = 1 To DatabaseObj.Length - 1
            ConnectedLibraries.Add(DatabaseObj(n).Description, DatabaseObj(n))
        Next

        ' This must precede LoadLibraryTreeByLibrary, because AddLibraryToTree counts
        ' LibraryContents(FileName) entries to decide which content header nodes to create.
        LoadEngLibContents()

        LoadLibraryTreeByLibrary()

        ' Simulates a left click on the first engineering library's node to fill the information
        ' panel. This needs EngLibraries to still hold at least one entry after bad libraries were
        ' removed; an empty list throws on index 0.
        TVW_LibrariesConnected_NodeMouseClick(Me, New TreeNodeMouseClickEventArgs(Me.TVW_LibrariesConnected.Nodes.Item(EngLibraries(0).Description), Windows.Forms.MouseButtons.Left, 1, 0, 0))

        Cursor = Cursors.Default
        LoadFlag = False
        SuppressUpdateConnectedLibraries = True 'Flag to prevent the UpdateConnectedLibraries Sub from executing TreeNodeMouseClick when its TreeNodeCheck event executes, as we don't want to do it twice
        ' The suppress flag is raised only around this call and cleared straight after, so later
        ' user check changes run UpdateConnectedLibraries as normal.
        SetTreeviewCheckboxes()
        SuppressUpdateConnectedLibraries = False


#End Region

    End Sub

    ''' <summary>
    ''' For each cost library linked to the old default internal database or the old local user
    ''' database, the existing data is saved under a version-suffixed filename. A relinked copy then
    ''' takes the original filename. Example: AppName "Abc", major version 11, file "C:\L\Cost.cst"
    ''' gives "C:\L\Cost-A10.cst".
    ''' </summary>
    Private Sub ConvertCostLibraries()
        Dim RemoveLibs As New List(Of CostLibraryInfo)
        Dim AddLibs As New List(Of CostLibraryInfo)
        For Each [lib] In CostLibraries
            Dim tempinternal As CostLibraryInfo
            Dim tempuser As CostLibraryInfo

            ' The copy is made before Filename is changed, so tempinternal keeps the original
            ' filename and is later written back to it.
            If [lib].EngineeringLibraryLinkDescription = "AFT DEFAULT INTERNAL DATABASE" Then
                tempinternal = New CostLibraryInfo
                tempinternal.CopyMeFrom([lib])

                ' IndexOf takes the first ".cst". A filename without ".cst" yields -1 and
                ' Substring throws. Because - binds tighter than &, Major - 1 is computed before
                ' concatenation.
                [lib].Filename = [lib].Filename.Substring(0, [lib].Filename.IndexOf(".cst")) & "-" & AppName.ToUpper().Substring(0, 1) & My.Application.Info.Version.Major - 1 & ".cst"
                ' Append is False, so an existing file at the renamed path is overwritten. Output
                ' is ASCII, one line per Contents entry.
                Dim writer = New StreamWriter([lib].Filename, False, Encoding.ASCII)
                For Each line As String In [lib].Contents
                    writer.WriteLine(line)
                Next
                writer.Close()
                ' The old entry is only queued here; removal happens after the loop, because
                ' changing CostLibraries during For Each would break the enumeration.
                RemoveLibs.Add([lib])

                tempinternal.EngineeringLibraryLinkDescription = "AFT INTERNAL LIBRARY"
                ' Both spaced and unspaced forms of the previous-version name in the link path are
                ' moved to the current version, e.g. "Abc 10" becomes "Abc 11" and "Abc10" becomes
                ' "Abc11".
                tempinternal.EngineeringLibraryLinkFile = tempinternal.EngineeringLibraryLinkFile.Replace(AppName & " " & My.Application.Info.Version.Major - 1, AppName & " " & My.Application.Info.Version.Major) _
                    .Replace(AppName & My.Application.Info.Version.Major - 1, AppName & My.Application.Info.Version.Major)
                ' Each line naming the old description is renamed in place. Any line containing
                ' EngDataFileName is replaced whole, and the first match wins.
                For n = 0 To (tempinternal.Contents.Count - 1)
                    If tempinternal.Contents(n).Contains("AFT DEFAULT INTERNAL DATABASE") Then
                        tempinternal.Contents(n) = tempinternal.Contents(n).Replace("AFT DEFAULT INTERNAL DATABASE", "AFT INTERNAL LIBRARY")
                    ElseIf tempinternal.Contents(n).Contains("EngDataFileName") Then
                        tempinternal.Contents(n) = "EngDataFileName=" & PathObj(4).FileNameAndPath 'cant rely day 1 on internaldatabase.eng existing in internal database folder or incorrect default
                    End If
                Next
                ' The relinked copy overwrites the file at the original filename.
                writer = New StreamWriter(tempinternal.Filename, False, Encoding.ASCII)
                For Each line As String In tempinternal.Contents
                    writer.WriteLine(line)
                Next
                writer.Close()
                AddLibs.Add(tempinternal)
            ElseIf [lib].EngineeringLibraryLinkDescription = "AFT " & AppName.ToUpper() & " LOCAL USER DATABASE" Then
                tempuser = New CostLibraryInfo
                tempuser.CopyMeFrom([lib])

                [lib].Filename = [lib].Filename.Substring(0, [lib].Filename.IndexOf(".cst")) & "-" & AppName.ToUpper().Substring(0, 1) & My.Application.Info.Version.Major - 1 & ".cst"

                Dim writer = New StreamWriter([lib].Filename, False, Encoding.ASCII)
                For Each line As String In [lib].Contents
                    writer.WriteLine(line)
                Next
                writer.Close()
                RemoveLibs.Add([lib])

                tempuser.EngineeringLibraryLinkDescription = "LOCAL USER LIBRARY"
                tempuser.EngineeringLibraryLinkFile = PathObj(1).FileName 'because we moved the engdata dir to the root install dir, instead of the dir standard in config.xml
                For n = 0 To (tempuser.Contents.Count - 1)
                    If tempuser.Contents(n).Contains("AFT " & AppName.ToUpper() & " LOCAL USER DATABASE") Then
                        tempuser.Contents(n) = tempuser.Contents(n).Replace("AFT " & AppName.ToUpper() & " LOCAL USER DATABASE", "LOCAL USER LIBRARY")
                    ElseIf tempuser.Contents(n).Contains("EngDataFileName") Then
                        tempuser.Contents(n) = "EngDataFileName=" & PathObj(1).FileNameAndPath 'because we moved the engdata dir to the root install dir, instead of the dir standard in config.xml
                    End If
                Next
                writer = New StreamWriter(tempuser.Filename, False, Encoding.ASCII)
                For Each line As String In tempuser.Contents
                    writer.WriteLine(line)
                Next
                writer.Close()
                AddLibs.Add(tempuser)
            End If
        Next
        ' Old entries are removed first and new ones appended, so converted libraries end up at
        ' the end of CostLibraries.
        For Each rlib In RemoveLibs
            CostLibraries.Remove(rlib)
        Next
        For Each Alib In AddLibs
            CostLibraries.Add(Alib)
        Next

    End Sub
    ''' <summary>
    ''' Libraries that fail to read are collected first and removed after the loop, so EngLibraries
    ''' is not changed while it is enumerated.
    ''' </summary>
    Private Sub LoadEngLibContents()
        'create list of invalid libs 
        Dim tmpBadLibs As New List(Of EngineeringLibraryInfo)
        For Each [lib] As EngineeringLibraryInfo In EngLibraries
            If Not ReadLibraryFile([lib]) Then tmpBadLibs.Add([lib])
        Next

        Dim sErrorstr As String = ""
        For Each [lib] In tmpBadLibs
            EngLibraries.Remove([lib])
            ' Each failed library is removed from EngLibraries and from the database objects by
            ' filename, and listed with a "* " prefix.
            Me.RemoveLibraryFromDatabaseObj([lib].Filename)
            sErrorstr &= "* " & [lib].Filename & ControlChars.NewLine
        Next
        ' String.Count here counts characters, so the message appears only when at least one
        ' library failed.
        If sErrorstr.Count > 0 Then ShowMessage("There was a problem loading the following Libraries:" & ControlChars.NewLine & sErrorstr & ControlChars.NewLine & "This is typically caused by a previous file write error. The library has been removed from the available libraries list to prevent data loss. Please open the file in a text editor and verify integrity. The file may need to be remade.", MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
    End Sub
    ''' <summary>
    ''' Returns False only when the file exists but cannot be read; a missing file counts as valid
    ''' and adds nothing. Parsed lines are appended to LibraryContents(Library.Filename), which must
    ''' already hold a list for every content type.
    ''' </summary>
    Private Function ReadLibraryFile(ByVal Library As EngineeringLibraryInfo) As Boolean
        'make sure file exists so we don't error out on bad or nonexistent library files
        If Not File.Exists(Library.Filename) Then Return True

        'Read in the entire file, and find all possible headers
        Dim AllLines As List(Of String)
        Try
            AllLines = New List(Of String)(File.ReadAllLines(Library.Filename))
        Catch ex As Exception
            Return False
        End Try

        'Find and parse all header lines
        For n = 0 To (AllLines.Count - 1)

            ' Any line containing "[" is a candidate header, but only lines whose trimmed,
            ' upper-cased text is in a ContentTypeHeaders list are parsed; other bracketed lines
            ' are ignored.
            If AllLines(n).Contains("[") Then

                'Find which type of content header this is
                For Each conttype As LibraryBrowser_UC.ContentType In [Enum].GetValues(GetType(LibraryBrowser_UC.ContentType))

                    If CType(conttype, LibraryBrowser_UC.ContentType) <> LibraryBrowser_UC.ContentType.Other Then

                        ' The first content type whose header list matches claims the line; Exit
                        ' For then stops the type search.
                        If ContentTypeHeaders(CType(conttype, LibraryBrowser_UC.ContentType)).Contains(AllLines(n).Trim.ToUpper) Then
                            Dim JunctionType As String = ""
                            If CType(conttype, LibraryBrowser_UC.ContentType) = LibraryBrowser_UC.ContentType.Junction Then
                                ' For junction headers, every word except the last becomes a
                                ' prefix for each data line. Example: "[Heat Exchanger Data]"
                                ' gives JunctionType "Heat Exchanger", and line "x=1" is stored as
                                ' "Heat Exchanger|x=1" with its original case.
                                Dim st = AllLines(n).Trim("[]".ToCharArray).Split(" "c)
                                For ni = 0 To st.Length - 2
                                    JunctionType &= (If(ni <> 0, " ", "")) & st(ni)
                                Next

                            End If

                            'Found a header line, next add lines to the header node until we find
                            'a line with another [ ] pair; blank lines are skipped
                            For k = n + 2 To AllLines.Count - 1
                                ' Data for non-Other types starts at n + 2, so the line right
                                ' after the header is always skipped, even when it holds data.
                                If String.IsNullOrEmpty(AllLines(k)) OrElse String.IsNullOrWhiteSpace(AllLines(k)) Then Continue For
                                If AllLines(k).Contains("[") Then
                                    ' Setting n to k - 1 lets the outer For's increment land on
                                    ' the next header line, so it is parsed in turn. If no further
                                    ' header exists, n is left alone and the remaining lines are
                                    ' scanned without a match.
                                    n = k - 1
                                    Exit For
                                Else
                                    If CType(conttype, LibraryBrowser_UC.ContentType) = LibraryBrowser_UC.ContentType.Junction Then
                                        LibraryContents(Library.Filename)(CType(conttype, LibraryBrowser_UC.ContentType)).Add(JunctionType & "|" & AllLines(k))
                                    Else
                                        LibraryContents(Library.Filename)(CType(conttype, LibraryBrowser_UC.ContentType)).Add(AllLines(k))
                                    End If
                                End If
                            Next
                            Exit For

                        End If

                    Else

                        ' An Other-type section is stored as a single entry, and here data starts
                        ' right after the header.
                        If ContentTypeHeaders(CType(conttype, LibraryBrowser_UC.ContentType)).Contains(AllLines(n).Trim.ToUpper) Then

                            Dim delim As String = "|"
                            ' Example: "[misc]" followed by "a=1" and "b=2" becomes
                            ' "[MISC]|a=1|b=2". The header part is upper-cased but data lines keep
                            ' their case.
                            Dim tstr As String = AllLines(n).Trim.ToUpper & delim
                            For k = n + 1 To AllLines.Count - 1
                                If String.IsNullOrEmpty(AllLines(k)) OrElse String.IsNullOrWhiteSpace(AllLines(k)) Then Continue For
                                If AllLines(k).Contains("[") Then
                                    n = k - 1
                                    Exit For
                                Else
                                    tstr &= AllLines(k) & delim
                                End If
                            Next
                            ' Drops the trailing delimiter; a header with no data lines leaves
                            ' just the header text.
                            tstr = tstr.Substring(0, tstr.Length - 1)
                            LibraryContents(Library.Filename)(CType(conttype, LibraryBrowser_UC.ContentType)).Add(tstr)
                            Exit For

                        End If  'finished Other-type content header

                    End If  'endif Junction, other content 

                Next  'next ContentType

            End If  'endif header line found

        Next  'next line in library.filename

        Return True

    End Function

    ''' <summary>
    ''' The tree is hidden while it is cleared and rebuilt, and shown again at the end.
    ''' </summary>
    Private Sub LoadLibraryTreeByLibrary()
        TVW_LibrariesConnected.Visible = False
        TVW_LibrariesConnected.Nodes.Clear()
        Dim badlibs As New List(Of EngineeringLibraryInfo)
        For Each [lib] As EngineeringLibraryInfo In EngLibraries
            ' A library with an empty description cannot serve as a node key, so it is skipped and
            ' then removed from EngLibraries and the database objects after the loop.
            If String.IsNullOrEmpty([lib].Description) Then
                badlibs.Add([lib])
                Continue For
            End If
            AddLibraryToTree([lib].Description, [lib].Filename, [lib].SourceType)
        Next
        Dim sErrorstr As String = ""
        For Each [lib] In badlibs
            EngLibraries.Remove([lib])
            Me.RemoveLibraryFromDatabaseObj([lib].Filename)
            sErrorstr &= "* " & [lib].Filename & ControlChars.NewLine
        Next

        ' Cost libraries are added after all engineering libraries, so their nodes follow them in
        ' the tree.
        For Each costlib As CostLibraryInfo In CostLibraries
            AddCostLibraryToTree(costlib)
        Next

        ' Collapsing everything and then expanding only the top level leaves each library showing
        ' just its content header nodes.
        For Each node As TreeNode In TVW_LibrariesConnected.Nodes
            CollapseAllNodes(node)
        Next
        For Each node As TreeNode In TVW_LibrariesConnected.Nodes
            node.Expand()
        Next

        GRP_LibraryInfo.Caption = "Selected Library Information"
        TVW_LibrariesConnected.Visible = True

        ' As in LoadEngLibContents, the message appears only when at least one library was
        ' dropped.
        If sErrorstr.Count > 0 Then ShowMessage("There was a problem loading the following Libraries:" & ControlChars.NewLine & sErrorstr & ControlChars.NewLine & "This is typically caused by a corrupted file. Please open the file in a text editor and verify integrity. The file may need to be remade.", MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)


    End Sub
    ''' <summary>
    ''' Node key and text are both Description, so a second library with the same description is
    ''' silently skipped. When InsertAbovePipeMat is set, the node goes before the first
    ''' pipe-material library node, or at the end if there is none.
    ''' </summary>
    Private Sub AddLibraryToTree(ByVal Description As String, ByVal FileName As String, ByVal LibSource As DatabaseObject.dbsourcetypeEnum, Optional ByVal InsertAbovePipeMat As Boolean = False)
        With TVW_LibrariesConnected
            'Check if the node has already been added
            If .Nodes.ContainsKey(Description) Then
                Exit Sub
            End If

            Dim IsConnectedToComponentData As Boolean

            If InsertAbovePipeMat Then
                Dim tmpn As Integer = -1
                For i = 0 To TVW_LibrariesConnected.Nodes.Count - 1
                    ' Every existing top-level node must carry a NodeData tag here, or the cast
                    ' fails.
                    Dim libData = DirectCast(TVW_LibrariesConnected.Nodes(i).Tag, NodeData)
                    If libData.LibrarySource = DatabaseObject.dbsourcetypeEnum.dbsourcetypeAFTPipeMat Then
                        tmpn = i
                        Exit For
                    End If
                Next

                If tmpn > -1 Then
                    .Nodes.Insert(tmpn, Description, Description)
                Else
                    .Nodes.Add(Description, Description)
                End If

            Else

                .Nodes.Add(Description, Description)

            End If

            ' Pipe-material and internal libraries get a distinct background colour; others keep
            ' the default.
            If LibSource = DatabaseObject.dbsourcetypeEnum.dbsourcetypeAFTPipeMat Or LibSource = DatabaseObject.dbsourcetypeEnum.dbsourcetypeInternal Then .Nodes(Description).BackColor = RENVEVIAInternalLibraryColor
            'AFT internal library easter egg

            IsConnectedToComponentData = False
            If ConnectedLibraries.ContainsKey(Description) Then
                IsConnectedToComponentData = True
                'If connected, the node is checked
                .Nodes(Description).Checked = True
            End If
            ' The library node's NodeData has ContentType.None; the content header nodes below
            ' carry the specific type.
            Dim myNodeLibInfo As New NodeData(NodeType.Library, ContentType.None, FileName, LibraryIsAlwaysConnected(Description), LibSource)
            .Nodes(Description).Tag = myNodeLibInfo
            Dim tfont = Me.TVW_LibrariesConnected.Font
            .Nodes(Description).NodeFont = New Drawing.Font(tfont.FontFamily, tfont.Size, FontStyle.Bold)
            .Nodes(Description).Text = Description

            For Each cont As ContentType In [Enum].GetValues(GetType(ContentType))
                ' A header node is created only for content types that are not hidden and have at
                ' least one parsed line. Solid is skipped unless SSLEnabled, and Other is skipped
                ' for model-file libraries.
                If Not HideContentTypes.Contains(cont) AndAlso LibraryContents(FileName)(cont).Count > 0 Then
                    If cont = ContentType.Solid AndAlso Not SSLEnabled Then Continue For
                    If LibSource = DatabaseObject.dbsourcetypeEnum.dbsourcetypeModelFile AndAlso cont = ContentType.Other Then Continue For
                    .Nodes(Description).Nodes.Add(GetContentTypeText(cont) & "s", GetContentTypeText(cont) & "s")
                    Dim myNodeContentInfo = New NodeData(NodeType.ContentHeader, cont, FileName, LibraryIsAlwaysConnected(Description), LibSource)
                    .Nodes(Description).Nodes.Item(GetContentTypeText(cont) & "s").Tag = myNodeContentInfo
                    ' The single " " child makes the header expandable before its real children
                    ' are loaded.
                    .Nodes(Description).Nodes.Item(GetContentTypeText(cont) & "s").Nodes.Add(" ", " ") 'this allows us to have a node that expands
                    'but has no children, as the RecreateTree will fail on a node with children of type 0 (i.e. TreeViewLibrary doesn't appear on node)

                    'set the check state of the content nodes
                    If IsConnectedToComponentData Then
                        ' In a connected library, each non-Other header takes its check state from
                        ' whether the matching database field is connected; Other headers are
                        ' always checked. Setting Checked raises the tree's check events, which
                        ' during form load still run with LoadFlag True.
                        If cont <> ContentType.Other Then
                            If ConnectedLibraries.ContainsKey(.Nodes(Description).Name) Then
                                If ConnectedLibraries(.Nodes(Description).Name).IsDBFieldConnected(GetDBFieldTypeFromNodeData(myNodeContentInfo)) Then
                                    .Nodes(Description).Nodes.Item(GetContentTypeText(cont) & "s").Checked = True
                                Else
                                    .Nodes(Description).Nodes.Item(GetContentTypeText(cont) & "s").Checked = False
                                End If
                            End If

                        Else
                            .Nodes(Description).Nodes.Item(GetContentTypeText(cont) & "s").Checked = True
                        End If
                    End If
                End If
            Next

        End With
    End Sub

#End Region

End Class
