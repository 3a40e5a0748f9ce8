' A file-open dialog that browses folders filtered to the extension tied to the current
' application number, and previews the focused file by drawing its junctions and pipes on the
' shared workspace diagram. Load sets the filter and starting folder and hooks the focus event,
' and each focus change on an existing file clears and redraws that diagram. The SelectedFile
' setter ties the Open button to a non-empty path, and both Open and a double-click on a matching
' file close with OK so the caller can read SelectedFile.
Imports Northwoods.Go

Friend Class OpenPreview_Form
    ''' <summary>
    ''' Every assignment re-syncs btn_Open, so an empty string disables it and any other path
    ''' enables it.
    ''' </summary>
    Friend Property SelectedFile() As String

        Get
            Return mSelectedFile
        End Get

        Set(ByVal value As String)
            mSelectedFile = value
            If mSelectedFile = "" Then
                btn_Open.Enabled = False
            Else
                btn_Open.Enabled = True
            End If
        End Set
    End Property
    Friend Property Extension As String

    Private Sub OpenPreview_Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AddHandler Ext_grd.FocusedLinkChanged, AddressOf GridControlExtension1_FocusedLinkChanged
        Dim FilterString As String = ""
        Dim AppString As String = ""
        Dim AppNumber As Integer
        AppNumber = Common_Mod.GetAppNumber(AppString)
        ' Application numbers other than 1, 9, 6 and 20 leave the filter string empty and
        ' Extension unchanged.
        Select Case AppNumber
            Case 1
                FilterString = "(*.fth)|*.fth"
                Extension = ".fth"
            Case 9
                FilterString = "(*.imp)|*.imp"
                Extension = ".imp"

            Case 6
                FilterString = "(*.aro)|*.aro"
                Extension = ".aro"
            Case 20
                FilterString = "(*.xtr)|*.xtr"
                Extension = ".xtr"

        End Select
        Ext_grd.FilterString = FilterString

        ' The tree, breadcrumb and grid all start at the process's current directory, so they open
        ' in step.
        Ext_TreeList.SetCurrentPath(Environment.CurrentDirectory)
        Ext_BreadCrumb.SetCurrentPath(Environment.CurrentDirectory)

        Ext_grd.SetCurrentPath(Environment.CurrentDirectory)

    End Sub

    Public Sub GridControlExtension1_FocusedLinkChanged(o As Object, e As DevExpress.XtraDialogs.FileExplorerExtensions.FocusedLinkChangedEventArgs)
        Dim ErrorFlag As Integer
        ' A missing link or path clears the selection, and an existing file is previewed before
        ' its path is stored. A folder or non-existent path leaves SelectedFile as it was.
        If e.FocusedLink Is Nothing Then
            SelectedFile = ""
        ElseIf e.FocusedLink.FullPath Is Nothing Then
            SelectedFile = ""
        ElseIf IO.File.Exists(e.FocusedLink.FullPath) Then

            OpenBuildFilePreview(ErrorFlag, e.FocusedLink.FullPath)
            SelectedFile = e.FocusedLink.FullPath
        End If
        Ext_TreeList.AutoExpandToCurrent = True
        ' The grid's fourth column is hidden again on every focus change.
        CType(grd_Files.MainView, DevExpress.XtraGrid.Views.Base.ColumnView).Columns(3).Visible = False
    End Sub
    Private Sub OpenBuildFilePreview(ByRef ErrorFlag As Integer, ByVal SFile As String)

        ' Clearing the shared workspace document means each preview replaces the previous one.
        GlobalDeclarations.FORMWorkspace.DiagramWS.Document.Clear()
        Dim FileBuffer As New System.Text.StringBuilder(128)
        Dim FileDataReader As System.IO.StreamReader
        Dim StringBin() As String
        Dim LineIn As String
        Dim NumberOfVertixes As Integer
        Dim NumOfVertexes As Integer
        Dim VertexCounter As Integer

        Dim startcheck As Integer
        'Get file
        FileDataReader = My.Computer.FileSystem.OpenTextFileReader(SFile)
        Try
        Dim LineArrayJunctions As New List(Of String)
        Dim LineArrayPipes As New List(Of String)
        Dim JCT As Boolean = False
        Dim PIPS = False
        ' A line starting with a junction or pipe section header switches on that section, and a
        ' blank line ends it. The header line itself is collected too and is left to the
        ' field-count checks below.
        While FileDataReader.Peek <> -1
            LineIn = FileDataReader.ReadLine()

            If LineIn.StartsWith("[JUNCTIONS -- SCENARIO #1 ") Then
                JCT = True
                PIPS = False
            End If
            If LineIn.StartsWith("[PIPES -- SCENARIO #1 ") Then
                PIPS = True
                JCT = False
            End If

            If LineIn.Trim = "" Then
                PIPS = False
                JCT = False
            End If
            If JCT = True Then
                LineArrayJunctions.Add(LineIn)
            End If
            If PIPS = True Then
                LineArrayPipes.Add(LineIn)
            End If
        End While
        For Each LineIn In LineArrayJunctions
            StringBin = LineIn.Split(","c)
            ' Field 0 is the junction type and field 5 a count N, and the location sits at fields
            ' 6+N and 7+N. For example, N=2 reads x from field 8 and y from field 9, which needs
            ' at least 10 fields.
            If StringBin.Length > 8 Then
                NumberOfVertixes = CInt(StringBin(5))
                If StringBin.Length > 7 + NumberOfVertixes Then
                    AddPreviewJunction(CType(CInt(StringBin(0)), GlobalDeclarations.JunctionTypeEnum), New PointF(CInt(StringBin(6 + NumberOfVertixes)), CInt(StringBin(7 + NumberOfVertixes))))
                End If
            End If
        Next
        For Each LineIn In LineArrayPipes
            StringBin = LineIn.Split(","c)
            If StringBin.Length > 8 Then
                ' The vertex count follows 7 + 2×field 5. For example, field 5 = 3 puts the count
                ' at field 13.
                startcheck = 7
                If CInt(StringBin(5)) > 0 Then startcheck = startcheck + (CInt(StringBin(5)) * 2)
                If StringBin.Length <= startcheck Then Continue For
                NumOfVertexes = CInt(StringBin(startcheck))
                Dim PointArry As New List(Of PointF)
                Dim PointAdd As Integer = 0
                ' The index advances by the counter plus PointAdd, so pairs are read three fields
                ' apart. With s = startcheck, vertex 1 uses s+1 and s+2, and vertex 2 uses s+4 and
                ' s+5. Non-numeric or out-of-range pairs are skipped, and 32 is added to each
                ' coordinate.
                For VertexCounter = 1 To NumOfVertexes
                    If StringBin.Length > (startcheck + 1 + VertexCounter + PointAdd) Then
                        If (IsNumeric(StringBin(startcheck + VertexCounter + PointAdd)) And IsNumeric(StringBin(startcheck + 1 + VertexCounter + PointAdd))) Then
                            PointArry.Add(New PointF(CInt(StringBin(startcheck + VertexCounter + PointAdd) + 32), CInt(StringBin(startcheck + 1 + VertexCounter + PointAdd) + 32)))
                        End If
                    End If
                    PointAdd += 2
                Next
                AddPreviewPipe(PointArry.ToArray)
            End If
        Next

        Catch ex As Exception
            ' Any parse error stops the remaining lines, but shapes already added stay on the
            ' diagram.
            ErrorFlag = 1
        Finally
            FileDataReader.Close()
        End Try
        ' Zoom-to-fit runs whether or not parsing failed.
        GlobalDeclarations.FORMMDI.DoZoom("Fit", GlobalDeclarations.FORMWorkspace.DiagramWS)
        GlobalDeclarations.FORMMDI.DoZoom("Fit", GlobalDeclarations.FORMWorkspace.DiagramWS)

    End Sub
    Friend Sub AddPreviewJunction(ByVal Junctiontype As GlobalDeclarations.JunctionTypeEnum, ByVal location As PointF)

        Dim JunctionImage As New GoImage
        JunctionImage.Size = New SizeF(32, 32)
        ' The 32×32 image is centred 32 units right of and below the file location.
        JunctionImage.Center = New PointF(location.X + 32, location.Y + 32)


        ' Type 999 gets no image, and a failed icon lookup is swallowed, also leaving the image
        ' empty.
        If Junctiontype = 999 Then
            JunctionImage.Image = Nothing

        Else
            Try
                JunctionImage.Image = Junction_Mod.GetJunctionIcon(Junctiontype, ComponentData.ToolboxData(Junctiontype).UserDefaultIcon, ComponentData.ToolboxData(Junctiontype).UserDefaultRotation, ComponentData.ToolboxData(Junctiontype).UserDefaultColor, False)
            Catch ex As Exception
            End Try

        End If

        GlobalDeclarations.FORMWorkspace.DiagramWS.Document.Add(JunctionImage)

    End Sub

    Friend Sub AddPreviewPipe(ByVal points() As PointF)
        Dim PipeLink As New GoLink
        PipeLink.SetPoints(points)
        GlobalDeclarations.FORMWorkspace.DiagramWS.Document.Add(PipeLink)
        ' After being added, the link is reordered within the links layer.
        GlobalDeclarations.FORMWorkspace.DiagramWS.Document.LinksLayer.MoveBefore(Nothing, PipeLink)
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub OpenPreview_Form_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            ' Errors while disposing the form's controls are ignored so closing is never blocked.
            CommonControls.DisposeControls(Me)
        Catch ex As Exception

        End Try

    End Sub
    Private Sub OpenPreview_Form_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Centres the button panel with integer division, and the folder panel takes a third of
        ' the form height (600 gives 200).
        pnl_button.Left = (pnl_button.Parent.Width \ 2) - (pnl_button.Width \ 2)
        pnl_folders.Height = Me.Height / 3
    End Sub
    Private Sub grd_Files_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles grd_Files.MouseDoubleClick
        ' A folder clears the selection, and a file whose extension matches case-insensitively is
        ' stored and closes the dialog with OK. Any other file clears the selection and marks the
        ' mouse event handled.
        If Ext_grd.Selection.Count = 0 Then Return
        Dim Ext As Object = Ext_grd.Selection.Item(0).Extension
        If Ext_grd.Selection.Item(0).Item.IsFolder Then
            SelectedFile = ""
        ElseIf Ext.toupper = Extension.ToUpper Then
            SelectedFile = Ext_grd.Selection.Item(0).FullPath
            DialogResult = System.Windows.Forms.DialogResult.OK
            Close()
        Else
            SelectedFile = ""

            DevExpress.Utils.DXMouseEventArgs.GetMouseArgs(e).Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Reachable only while SelectedFile is non-empty, because the setter disables the button
    ''' otherwise.
    ''' </summary>
    Private Sub btn_Open_Click(sender As Object, e As EventArgs) Handles btn_Open.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Starts empty, but the Open button's state only changes once the setter runs.
    ''' </summary>
    Dim mSelectedFile As String = ""
End Class
