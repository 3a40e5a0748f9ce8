' Stand-in for DevExpress.XtraDialogs: the file explorer assistant that turns a tree list into a
' folder tree, a grid control into a folder's file list and a bread crumb editor into a path box,
' and passes navigation from one to another through its navigation bindings.

Imports System.ComponentModel
Imports System.IO
Imports DevExpress.XtraDialogs.FileExplorerExtensions
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes

Namespace DevExpress.XtraDialogs.FileExplorerExtensions

    ''' <summary>A file or folder as the explorer lists it.</summary>
    Public Class FileSystemItemInfo
        Friend Sub New(fullPath As String, isFolder As Boolean)
            Me.FullPath = fullPath
            Me.IsFolder = isFolder
        End Sub
        Public ReadOnly Property FullPath As String
        Public ReadOnly Property IsFolder As Boolean
    End Class

    ''' <summary>A row of the file list: the item, its path and its extension (with the dot).</summary>
    Public Class FileExplorerLink
        Friend Sub New(item As FileSystemItemInfo, multiDotted As Boolean)
            Me.Item = item
            FullPath = item.FullPath
            Dim name As String = IO.Path.GetFileName(item.FullPath)
            If item.IsFolder Then
                Extension = ""
            ElseIf multiDotted AndAlso name.IndexOf("."c, 1) > 0 Then
                Extension = name.Substring(name.IndexOf("."c, 1))
            Else
                Extension = IO.Path.GetExtension(name)
            End If
        End Sub
        Public ReadOnly Property Item As FileSystemItemInfo
        Public ReadOnly Property FullPath As String
        Public ReadOnly Property Extension As String
    End Class

    Public Class FocusedLinkChangedEventArgs
        Inherits EventArgs
        Public Sub New(focusedLink As FileExplorerLink)
            Me.FocusedLink = focusedLink
        End Sub
        Public ReadOnly Property FocusedLink As FileExplorerLink
    End Class
    Public Delegate Sub FocusedLinkChangedEventHandler(sender As Object, e As FocusedLinkChangedEventArgs)

    ''' <summary>A root of the folder tree: a special folder (This PC lists the drives).</summary>
    Public Class EnvironmentSpecialFolderNode
        Public Property SpecialFolder As Environment.SpecialFolder = Environment.SpecialFolder.MyComputer
        Friend Function GetPath() As String
            Return Environment.GetFolderPath(SpecialFolder)
        End Function
        Friend Function GetCaption() As String
            If SpecialFolder = Environment.SpecialFolder.MyComputer Then Return "This PC"
            Dim p As String = GetPath()
            Return If(p = "", SpecialFolder.ToString(), IO.Path.GetFileName(p.TrimEnd(IO.Path.DirectorySeparatorChar)))
        End Function
    End Class

    ''' <summary>What the explorer adds to one control: a current path and navigation.</summary>
    <DesignTimeVisible(False), ToolboxItem(False)>
    Public MustInherit Class FileExplorerExtensionBase
        Inherits Component
        Implements ISupportInitialize

        Private _currentPath As String = ""
        Protected Initializing As Boolean

        ''' <summary>Raised when the current folder changes.</summary>
        Friend Event Navigated As EventHandler

        ''' <summary>
        ''' This stub only stores IconSize, and no code here draws icons, whereas the DevExpress
        ''' file explorer extensions show system file and folder icons at this size.
        ''' </summary>
        Public Property IconSize As Size = New Size(16, 16)

        Public Property CurrentPath As String
            Get
                Return _currentPath
            End Get
            Set(value As String)
                _currentPath = If(value, "")
            End Set
        End Property

        ''' <summary>Goes to a folder and shows it; a new folder is passed on through the navigation bindings.</summary>
        Public Sub SetCurrentPath(path As String)
            Dim changed As Boolean = Not String.Equals(If(path, ""), _currentPath, StringComparison.OrdinalIgnoreCase)
            _currentPath = If(path, "")
            ShowPath()
            If changed Then RaiseEvent Navigated(Me, EventArgs.Empty)
        End Sub

        Protected Sub NavigateTo(path As String)
            If String.Equals(path, _currentPath, StringComparison.OrdinalIgnoreCase) Then Return
            SetCurrentPath(path)
        End Sub

        Protected MustOverride Sub ShowPath()

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            Initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Initializing = False
        End Sub

        Friend Shared Function SafeDirectories(path As String) As String()
            Try
                Return Directory.GetDirectories(path).Where(Function(d) (File.GetAttributes(d) And FileAttributes.Hidden) = 0).OrderBy(Function(d) d, StringComparer.CurrentCultureIgnoreCase).ToArray()
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException OrElse TypeOf ex Is ArgumentException
                Return New String() {}
            End Try
        End Function
    End Class

    ''' <summary>Shows the folder tree in a tree list and goes to the folder the user focuses.</summary>
    Public Class TreeListExtension
        Inherits FileExplorerExtensionBase

        Private _control As TreeList
        Private _filling As Boolean

        Public ReadOnly Property RootNodes As New List(Of EnvironmentSpecialFolderNode)()
        Public Property AutoExpandToCurrent As Boolean

        Public Property Control As TreeList
            Get
                Return _control
            End Get
            Set(value As TreeList)
                If _control IsNot Nothing Then
                    RemoveHandler _control.AfterExpand, AddressOf Tree_AfterExpand
                    RemoveHandler _control.FocusedNodeChanged, AddressOf Tree_FocusedNodeChanged
                End If
                _control = value
                If value IsNot Nothing Then
                    AddHandler value.AfterExpand, AddressOf Tree_AfterExpand
                    AddHandler value.FocusedNodeChanged, AddressOf Tree_FocusedNodeChanged
                End If
            End Set
        End Property

        Private Sub FillRoots()
            If _control Is Nothing Then Return
            _filling = True
            _control.BeginUpdate()
            Try
                _control.ClearNodes()
                If _control.Columns.Count = 0 Then _control.Columns.AddVisible("Name")
                _control.OptionsView.ShowColumns = False
                _control.OptionsBehavior.Editable = False
                Dim roots As List(Of EnvironmentSpecialFolderNode) = If(RootNodes.Count > 0, RootNodes, New List(Of EnvironmentSpecialFolderNode) From {New EnvironmentSpecialFolderNode()})
                For Each r As EnvironmentSpecialFolderNode In roots
                    Dim n As TreeListNode = _control.AppendNode(New Object() {r.GetCaption()}, Nothing)
                    Dim p As String = r.GetPath()
                    n.Tag = p
                    If p = "" Then
                        For Each d As DriveInfo In DriveInfo.GetDrives()
                            AddFolder(n, d.RootDirectory.FullName, d.Name)
                        Next
                        n.Expanded = True
                    Else
                        AddPlaceholder(n, p)
                    End If
                Next
            Finally
                _control.EndUpdate()
                _filling = False
            End Try
        End Sub

        Private Sub AddFolder(parent As TreeListNode, path As String, caption As String)
            Dim n As TreeListNode = _control.AppendNode(New Object() {caption}, parent)
            n.Tag = path
            AddPlaceholder(n, path)
        End Sub

        ''' <summary>A folder with subfolders gets an empty child, so that it shows an expand button until it is opened.</summary>
        Private Sub AddPlaceholder(n As TreeListNode, path As String)
            If SafeDirectories(path).Length > 0 Then _control.AppendNode(New Object() {""}, n)
        End Sub

        Private Sub LoadChildren(n As TreeListNode)
            Dim p As String = TryCast(n.Tag, String)
            If String.IsNullOrEmpty(p) OrElse (n.Nodes.Count > 0 AndAlso n.Nodes(0).Tag IsNot Nothing) Then Return
            _filling = True
            Try
                n.Nodes.Clear()
                For Each d As String In SafeDirectories(p)
                    AddFolder(n, d, IO.Path.GetFileName(d))
                Next
            Finally
                _filling = False
            End Try
        End Sub

        Private Sub Tree_AfterExpand(sender As Object, e As NodeEventArgs)
            LoadChildren(e.Node)
        End Sub

        Private Sub Tree_FocusedNodeChanged(sender As Object, e As FocusedNodeChangedEventArgs)
            If _filling OrElse e.Node Is Nothing Then Return
            Dim p As String = TryCast(e.Node.Tag, String)
            If Not String.IsNullOrEmpty(p) Then NavigateTo(p)
        End Sub

        ''' <summary>Shows the tree and opens it down to the current folder.</summary>
        Protected Overrides Sub ShowPath()
            If _control Is Nothing Then Return
            If _control.Nodes.Count = 0 Then FillRoots()
            If CurrentPath = "" Then Return
            Dim target As String = IO.Path.GetFullPath(CurrentPath).TrimEnd(IO.Path.DirectorySeparatorChar)
            _filling = True
            Try
                Dim level As TreeListNodes = _control.Nodes
                Dim found As TreeListNode = Nothing
                Do
                    Dim nextNode As TreeListNode = Nothing
                    For Each n As TreeListNode In level
                        Dim p As String = TryCast(n.Tag, String)
                        If p Is Nothing Then Continue For
                        Dim np As String = p.TrimEnd(IO.Path.DirectorySeparatorChar)
                        If p = "" OrElse target.Equals(np, StringComparison.OrdinalIgnoreCase) OrElse
                           target.StartsWith(np & IO.Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase) OrElse np = "" Then
                            nextNode = n
                            If p <> "" AndAlso target.Equals(np, StringComparison.OrdinalIgnoreCase) Then found = n
                            If p <> "" Then Exit For
                        End If
                    Next
                    If nextNode Is Nothing OrElse found IsNot Nothing Then Exit Do
                    LoadChildren(nextNode)
                    nextNode.Expanded = True
                    level = nextNode.Nodes
                Loop
                If found IsNot Nothing Then _control.FocusedNode = found
            Finally
                _filling = False
            End Try
        End Sub
    End Class

    ''' <summary>A row of the file list grid.</summary>
    Public Class FileListRow
        Friend Sub New(link As FileExplorerLink)
            Me.Link = link
            Dim name As String = IO.Path.GetFileName(link.FullPath)
            Me.Name = name
            If link.Item.IsFolder Then
                Type = "File folder"
                Modified = Directory.GetLastWriteTime(link.FullPath)
            Else
                Dim fi As New FileInfo(link.FullPath)
                Type = If(link.Extension = "", "File", link.Extension.TrimStart("."c).ToUpperInvariant() & " File")
                Size = CStr(Math.Max(1, (fi.Length + 1023) \ 1024)) & " KB"
                Modified = fi.LastWriteTime
            End If
        End Sub
        Friend ReadOnly Link As FileExplorerLink
        Public ReadOnly Property Name As String
        Public ReadOnly Property Modified As Date
        Public ReadOnly Property Type As String
        Public ReadOnly Property Size As String = ""
    End Class

    ''' <summary>Shows the folders and files of the current folder in a grid control.</summary>
    Public Class GridControlExtension
        Inherits FileExplorerExtensionBase

        Private _control As DevExpress.XtraGrid.GridControl
        Private ReadOnly _rows As New BindingList(Of FileListRow)()
        Private _lastFocused As FileExplorerLink
        Private _showing As Boolean

        Public Property FilterString As String = ""
        Public Property SupportMultiDottedExtensions As Boolean
        ''' <summary>The selected rows' links.</summary>
        Public ReadOnly Property Selection As New List(Of FileExplorerLink)()

        Public Event FocusedLinkChanged As FocusedLinkChangedEventHandler

        Public Property Control As DevExpress.XtraGrid.GridControl
            Get
                Return _control
            End Get
            Set(value As DevExpress.XtraGrid.GridControl)
                If _control IsNot Nothing Then
                    RemoveHandler _control.Table.SelectionChanged, AddressOf Grid_SelectionChanged
                    RemoveHandler _control.MouseDoubleClick, AddressOf Grid_MouseDoubleClick
                End If
                _control = value
                If value IsNot Nothing Then
                    AddHandler value.Table.SelectionChanged, AddressOf Grid_SelectionChanged
                    AddHandler value.MouseDoubleClick, AddressOf Grid_MouseDoubleClick
                    value.Table.ReadOnly = True
                    value.Table.MultiSelect = False
                End If
            End Set
        End Property

        ''' <summary>The file name patterns of FilterString ("Text|*.a;*.b|..."); every file when empty.</summary>
        Private Function Patterns() As String()
            If String.IsNullOrEmpty(FilterString) Then Return New String() {"*"}
            Dim parts As String() = FilterString.Split("|"c)
            Dim pats As New List(Of String)()
            For i As Integer = 1 To parts.Length - 1 Step 2
                pats.AddRange(parts(i).Split(";"c).Select(Function(p) p.Trim()).Where(Function(p) p <> ""))
            Next
            If pats.Count = 0 Then pats.Add("*")
            Return pats.ToArray()
        End Function

        Protected Overrides Sub ShowPath()
            If _control Is Nothing Then Return
            _showing = True
            _rows.RaiseListChangedEvents = False
            _rows.Clear()
            Dim p As String = CurrentPath
            If p <> "" AndAlso Directory.Exists(p) Then
                For Each d As String In SafeDirectories(p)
                    _rows.Add(New FileListRow(New FileExplorerLink(New FileSystemItemInfo(d, True), SupportMultiDottedExtensions)))
                Next
                Dim files As New SortedSet(Of String)(StringComparer.CurrentCultureIgnoreCase)
                For Each pat As String In Patterns()
                    Try
                        For Each f As String In Directory.GetFiles(p, pat)
                            files.Add(f)
                        Next
                    Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
                    End Try
                Next
                For Each f As String In files
                    _rows.Add(New FileListRow(New FileExplorerLink(New FileSystemItemInfo(f, False), SupportMultiDottedExtensions)))
                Next
            End If
            _rows.RaiseListChangedEvents = True
            If _control.DataSource IsNot _rows Then _control.DataSource = _rows Else _rows.ResetBindings()
            _control.Table.ClearSelection()
            _showing = False
            UpdateSelection()
        End Sub

        Private Sub UpdateSelection()
            Selection.Clear()
            For Each r As DataGridViewRow In _control.Table.SelectedRows
                Dim fr As FileListRow = TryCast(r.DataBoundItem, FileListRow)
                If fr IsNot Nothing Then Selection.Add(fr.Link)
            Next
            Dim focused As FileExplorerLink = Nothing
            Dim cur As DataGridViewRow = _control.Table.CurrentRow
            If cur IsNot Nothing AndAlso cur.Selected Then focused = TryCast(cur.DataBoundItem, FileListRow)?.Link
            If focused IsNot _lastFocused Then
                _lastFocused = focused
                RaiseEvent FocusedLinkChanged(Me, New FocusedLinkChangedEventArgs(focused))
            End If
        End Sub

        Private Sub Grid_SelectionChanged(sender As Object, e As EventArgs)
            If Initializing OrElse _showing Then Return
            UpdateSelection()
        End Sub

        ''' <summary>A double click on a folder opens it.</summary>
        Private Sub Grid_MouseDoubleClick(sender As Object, e As MouseEventArgs)
            If Selection.Count = 0 OrElse Not Selection(0).Item.IsFolder Then Return
            NavigateTo(Selection(0).FullPath)
        End Sub
    End Class

    ''' <summary>Shows the current folder in a bread crumb editor; typing a folder and Enter goes there.</summary>
    Public Class BreadCrumbExtension
        Inherits FileExplorerExtensionBase

        Private _control As DevExpress.XtraEditors.BreadCrumbEdit

        Public Property Control As DevExpress.XtraEditors.BreadCrumbEdit
            Get
                Return _control
            End Get
            Set(value As DevExpress.XtraEditors.BreadCrumbEdit)
                If _control IsNot Nothing Then RemoveHandler _control.KeyDown, AddressOf Edit_KeyDown
                _control = value
                If value IsNot Nothing Then AddHandler value.KeyDown, AddressOf Edit_KeyDown
            End Set
        End Property

        Private Sub Edit_KeyDown(sender As Object, e As KeyEventArgs)
            If e.KeyCode <> Keys.Enter Then Return
            Dim p As String = _control.Path.Trim()
            If Directory.Exists(p) Then
                NavigateTo(p)
            Else
                _control.Path = CurrentPath
            End If
            e.Handled = True
        End Sub

        Protected Overrides Sub ShowPath()
            If _control IsNot Nothing Then _control.Path = CurrentPath
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraDialogs

    ''' <summary>Passes navigation in the Source extension on to the Target extension.</summary>
    Public Class NavigationBinding
        Public Property Source As FileExplorerExtensionBase
        Public Property Target As FileExplorerExtensionBase
    End Class

    Public Class NavigationBindingCollection
        Inherits System.Collections.ObjectModel.Collection(Of NavigationBinding)
        Friend Owner As FileExplorerAssistant
        Protected Overrides Sub InsertItem(index As Integer, item As NavigationBinding)
            MyBase.InsertItem(index, item)
            Owner?.Wire(item)
        End Sub
    End Class

    ''' <summary>Makes controls into a file explorer through its extensions and bindings.</summary>
    <ToolboxItem(True)>
    Public Class FileExplorerAssistant
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly _wired As New List(Of NavigationBinding)()

        Public Sub New()
            NavigationBindings.Owner = Me
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            container?.Add(Me)
        End Sub

        Public ReadOnly Property Extensions As New List(Of FileExplorerExtensionBase)()
        Public ReadOnly Property NavigationBindings As New NavigationBindingCollection()

        Friend Sub Wire(b As NavigationBinding)
            If _wired.Contains(b) OrElse b.Source Is Nothing OrElse b.Target Is Nothing Then Return
            _wired.Add(b)
            AddHandler b.Source.Navigated, Sub(s, e) b.Target.SetCurrentPath(b.Source.CurrentPath)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            For Each b As NavigationBinding In NavigationBindings
                Wire(b)
            Next
            For Each x As FileExplorerExtensionBase In Extensions
                If x.CurrentPath <> "" AndAlso Directory.Exists(x.CurrentPath) Then x.SetCurrentPath(x.CurrentPath)
            Next
        End Sub
    End Class

End Namespace
