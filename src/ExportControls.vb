''' <summary>Class Control</summary>
Friend Class ExportControl

    Friend Property Export As Boolean
    Friend Property Name As String
    Friend Property CTRL As Control
    ''' <summary>
    ''' Stays -1 until ReIndexControls assigns a position, so -1 marks a node that has not been
    ''' numbered yet.
    ''' </summary>
    Friend Property index As Integer = -1
    ''' <summary>
    ''' Holds one level of nesting: group nodes keep their page entries here, and ReIndexControls
    ''' numbers only these direct children.
    ''' </summary>
    Friend Property Children As New List(Of ExportControl)

    Public Sub New(ByVal sName As String, ByVal bExport As Boolean, ByVal cCTRL As Control)
        Name = sName
        Export = bExport
        CTRL = cCTRL
    End Sub

End Class

''' <summary>Class Controls as Liste</summary>
Friend Class ExportControls


    Inherits List(Of ExportControl)

    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Appends four group nodes in a fixed order (General, Pipes, Junctions, Special), each holding
    ''' the selected pages of that category. Calling it again appends another four groups, so call
    ''' ReIndexControls afterwards.
    ''' </summary>
    Public Sub AddPrintformat(PF As PrintFormatProps)
        ' The group prefix is the first character of the parent form's name, which must therefore
        ' be at least one character long; this line runs outside the Try.
        Dim sName As String = PF.ParentForm.Name.Substring(0, 1)
        ' Group nodes carry no control; only their children point at real controls.
        Dim cp As New ExportControl(sName & " General", True, Nothing)
        Dim cd As New ExportControl(sName & " Pipes", True, Nothing)
        Dim ci As New ExportControl(sName & " Junctions", True, Nothing)
        Dim co As New ExportControl(sName & " Special", True, Nothing)

        Try
            ' A selected entry is skipped when it has no tab page, its tab page is empty, or its
            ' first control is Nothing.
            For Each pci As PrintInfo In PF.General.Values
                If pci.Selected Then
                    If pci.TabPage Is Nothing Then
                        Continue For
                    End If
                    If Not pci.TabPage.Controls.Count > 0 Then
                        Continue For
                    End If
                    If pci.TabPage.Controls(0) Is Nothing Then
                        Continue For
                    End If
                    ' Only the first control on the tab page is exported, under the entry's text.
                    Dim ce As New ExportControl(pci.Text, True, pci.TabPage.Controls(0))
                    cp.Children.Add(ce)
                End If
            Next
            For Each pci As PrintInfo In PF.Pipe.Values
                If pci.Selected Then
                    If pci.TabPage Is Nothing Then
                        Continue For
                    End If
                    If Not pci.TabPage.Controls.Count > 0 Then
                        Continue For
                    End If
                    If pci.TabPage.Controls(0) Is Nothing Then
                        Continue For
                    End If
                    Dim ce As New ExportControl(pci.Text, True, pci.TabPage.Controls(0))
                    cd.Children.Add(ce)
                End If
            Next
            For Each pci As PrintInfo In PF.Junction.Values
                If pci.Selected Then
                    If pci.TabPage Is Nothing Then
                        Continue For
                    End If
                    If Not pci.TabPage.Controls.Count > 0 Then
                        Continue For
                    End If
                    If pci.TabPage.Controls(0) Is Nothing Then
                        Continue For
                    End If
                    Dim ce As New ExportControl(pci.Text, True, pci.TabPage.Controls(0))
                    ci.Children.Add(ce)
                End If
            Next
            For Each pci As PrintInfo In PF.Special.Values
                If pci.Selected Then
                    If pci.TabPage Is Nothing Then
                        Continue For
                    End If
                    If Not pci.TabPage.Controls.Count > 0 Then
                        Continue For
                    End If
                    If pci.TabPage.Controls(0) Is Nothing Then
                        Continue For
                    End If
                    Dim ce As New ExportControl(pci.Text, True, pci.TabPage.Controls(0))
                    co.Children.Add(ce)
                End If
            Next

        Catch ex As Exception

        End Try
        ' Runs after the Catch, so all four groups are added even when empty or when a loop
        ' failed; a group then keeps only the children added before the exception.
        Me.Add(cp)
        Me.Add(cd)
        Me.Add(ci)
        Me.Add(co)
    End Sub
    ''' <summary>
    ''' Numbers the nodes depth-first: each group, then its children. For example, with StartIndex
    ''' 0, a group with two children and then a second group get 0, 1, 2 and 3.
    ''' </summary>
    Public Sub ReIndexControls(ByVal StartIndex As Integer)
        For Each ce As ExportControl In Me

            ce.index = StartIndex
            StartIndex += 1
            For Each cc As ExportControl In ce.Children
                cc.index = StartIndex
                StartIndex += 1
            Next
        Next
    End Sub
End Class
