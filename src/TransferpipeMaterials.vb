' Lets the user assign a catalog pipe material, size and type to each group of pipe objects taken
' from the transfer pipe layout form. LoadTree groups the Pipe objects into ItemCodes, either by
' item code and description or by formatted diameter, and builds one parent row per group with one
' child row per pipe. Edits on a parent row reload the size and type lists through
' Load_User_PipeSizes and Load_User_PipeTypes, which also rebuild SizeKeys and TypeKeys, and then
' copy the values down to the children. BTN_OK_Click writes each parent row's choices back to
' every pipe in its group, and focusing a row selects the matching objects on the workspace
' diagram.
Option Strict Off
Option Explicit On
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes

Friend Class TransferpipeMaterials
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Maps each material name to its zero-based position in cmb_Material's list; position 0 is
    ''' treated as "no material" by both loaders.
    ''' </summary>
    Private MaterialKeys As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' Both SizeKeys and TypeKeys are cleared and refilled by the loaders, so they hold one-based
    ''' indices only for the most recently loaded material (and size).
    ''' </summary>
    Private SizeKeys As New Dictionary(Of String, Integer)
    Private TypeKeys As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' Group key "code~description" mapped to the pipes in that group; BTN_OK_Click rebuilds the
    ''' same key from a parent row's cells to find them.
    ''' </summary>
    Private ItemCodes As New Dictionary(Of String, List(Of PCFObject))

    Private FormTransferPipeLayout As TransferPipeLayout_Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        CommonControls.InitListControls(Me)

    End Sub


    ''' <summary>
    ''' Must run before the tree is shown: LoadTree and every cell edit look up material names in
    ''' MaterialKeys, which is filled only here. A repeated material name would make
    ''' MaterialKeys.Add throw.
    ''' </summary>
    Friend Sub InitializeForm(ByVal frm As TransferPipeLayout_Form)

        Dim i As Integer

        'Load the Integrated RENVEVIA Materials list for this catalog
        Pipe_Mod.LoadPipeMaterialsIntoList(cmb_Material, True, False, False)

        i = 0
        'Load the materials list into the tree's material editor.
        For Each Item As AFTListItem In cmb_Material.RENVEVIAList
            cb_Material.Items.Add(Item.Name)
            MaterialKeys.Add(Item.Name, i)
            i += 1
        Next

        FormTransferPipeLayout = frm

        ' Opens in diameter grouping mode.
        LoadTree(FormTransferPipeLayout.PCFObjs, False)

    End Sub

    ''' <summary>
    ''' Clears and rebuilds the tree. In schedule mode, pipes are grouped by ITEM-CODE and
    ''' ITEM-DESCRIPTION property values, matched after trimming and case folding. Otherwise they
    ''' are grouped by diameter, for example 4 with units "in" gives key "4.00 in~". Each group's
    ''' first pipe supplies the material, size and type shown on its parent row.
    ''' </summary>
    Friend Sub LoadTree(ByVal Objs As PCFObjects, ByVal GroupBySchedule As Boolean)


        Dim nQty As Integer

        ' Batches node additions until EndUnboundLoad.
        tvw_Objects.BeginUnboundLoad()

        tvw_Objects.Nodes.Clear()
        ItemCodes.Clear()

        Dim txtCode As String = "'"
        Dim txtDescrip As String = ""

        If Objs Is Nothing Then
            Exit Sub
        End If

        If GroupBySchedule Then

            For Each PCFObj In Objs
                If PCFObj.PCFObjectType = PCFObjectTypeEnum.Pipe Then
                    txtCode = ""
                    txtDescrip = ""
                    ' Values are trimmed and uppercased, so codes differing only in case or
                    ' padding share a group; if a property appears twice, the last one wins.
                    For Each Prop In PCFObj.PCFProperties
                        If Prop.Name.ToUpper.Trim = "ITEM-CODE" Then
                            txtCode = Prop.Value.ToUpper.Trim
                        End If
                        If Prop.Name.ToUpper.Trim = "ITEM-DESCRIPTION" Then
                            txtDescrip = Prop.Value.ToUpper.Trim
                        End If
                    Next
                    ' Pipes with no item code all go into one "(None)" group.
                    If txtCode <> "" Then
                        If ItemCodes.ContainsKey(txtCode & "~" & txtDescrip) Then
                        Else
                            ItemCodes.Add(txtCode & "~" & txtDescrip, New List(Of PCFObject))
                        End If
                        ItemCodes(txtCode & "~" & txtDescrip).Add(PCFObj)
                    Else
                        If ItemCodes.ContainsKey("(None)~(No Schedule Found with Pipe)") Then
                        Else
                            ItemCodes.Add("(None)~(No Schedule Found with Pipe)", New List(Of PCFObject))
                        End If
                        ItemCodes("(None)~(No Schedule Found with Pipe)").Add(PCFObj)

                    End If
                End If
            Next

            clCode.Caption = "File Materials Code"
            clDescription.Caption = "File Materials Description"
        Else
            For Each PCFObj In Objs
                If PCFObj.PCFObjectType = PCFObjectTypeEnum.Pipe Then
                    txtCode = ""
                    txtDescrip = ""
                    txtCode = Format(PCFObj.PropDiameter, "0.00") & " " & PCFObj.PropDiameterUnits

                    ' The test is on the formatted text, so a diameter of 0.004 rounds to "0.00"
                    ' and joins the "(None)~" group along with zero diameters.
                    If Format(PCFObj.PropDiameter, "0.00") <> "0.00" Then
                        If ItemCodes.ContainsKey(txtCode & "~") Then
                        Else
                            ItemCodes.Add(txtCode & "~", New List(Of PCFObject))
                        End If
                        ItemCodes(txtCode & "~").Add(PCFObj)
                    Else
                        If ItemCodes.ContainsKey("(None)~") Then
                        Else
                            ItemCodes.Add("(None)~" & txtDescrip, New List(Of PCFObject))
                        End If
                        ItemCodes("(None)~").Add(PCFObj)
                    End If
                End If
            Next

            clCode.Caption = "Diameter"
            clDescription.Caption = "Length"

        End If



        ' nQty grows once per parent and once per child, so parent rows get the negated running
        ' count: with two pipes in the first group, its parent gets -1 and the next parent gets
        ' -4.
        nQty = 1

        Dim RootNode As TreeListNode = Nothing

        For Each key As String In ItemCodes.Keys
            Dim PCFObj As PCFObject = ItemCodes(key)(0)

            Dim MaterialIndex As Integer = 0
            Dim MaterialName As String = "(User Specified)"
            ' An unknown material is replaced by "(User Specified)" at index 0, and that name is
            ' written back to the group's first pipe only.
            If MaterialKeys.ContainsKey(PCFObj.PipeRENVEVIAMaterial) Then
                MaterialIndex = MaterialKeys(PCFObj.PipeRENVEVIAMaterial)
                MaterialName = PCFObj.PipeRENVEVIAMaterial
            Else
                PCFObj.PipeRENVEVIAMaterial = MaterialName
            End If

            Dim nSize As Integer = -1
            Dim tSize As String = ""
            Dim nType As Integer = -1
            Dim tType As String = ""

            ' Sizes must be loaded before the SizeKeys lookup because this call rebuilds SizeKeys
            ' for the material.
            Load_User_PipeSizes(MaterialIndex)

            If SizeKeys.ContainsKey(PCFObj.PipeRENVEVIASize) Then
                nSize = SizeKeys(PCFObj.PipeRENVEVIASize)
                tSize = PCFObj.PipeRENVEVIASize
            Else
                ' A size not offered for the material is cleared on the first pipe and nSize stays
                ' -1, which makes the following type load find no types.
                PCFObj.PipeRENVEVIASize = ""
            End If

            Load_User_PipeTypes(MaterialIndex, nSize)

            If TypeKeys.ContainsKey(PCFObj.PipeRENVEVIAType) Then
                nType = TypeKeys(PCFObj.PipeRENVEVIAType)
                tType = PCFObj.PipeRENVEVIAType
            Else
                PCFObj.PipeRENVEVIAType = ""
            End If

            ' The parent row's code and description cells come from splitting the group key on
            ' "~".
            Dim newnode As TreeListNode = tvw_Objects.AppendNode(New Object() {-nQty, key.Split("~"c)(0), key.Split("~"c)(1),
                                                            MaterialName, tSize, tType}, RootNode)
            nQty += 1

            For Each PCFObj In ItemCodes(key)
                Dim Dia As String
                Dia = Format(PCFObj.PropDiameter, "0.00") & " " & PCFObj.PropDiameterUnits
                Dim Len As String
                Len = Format(PCFObj.PropLength, "0.00") & " " & PCFObj.PropLengthUnits
                ' Child rows carry the pipe's unique index, which SelectObjects reads back, plus
                ' its formatted diameter and length.
                Dim n As TreeListNode = tvw_Objects.AppendNode(New Object() {PCFObj.PCFUniqueIndex, Dia, Len,
                                                        MaterialName, tSize, tType}, newnode)
                nQty += 1
            Next
        Next

        tvw_Objects.EndUnboundLoad()

    End Sub


    ''' <summary>
    ''' Only parent-row edits are acted on. A material change resets size to the first catalog size
    ''' and type to that size's first type, or blanks both when the material has no sizes. A size
    ''' change resets only the children's type. Every change is copied to all children.
    ''' </summary>
    Private Sub tvw_Objects_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.CellValueChangedEventArgs) Handles tvw_Objects.CellValueChanged

        Dim nIndex As Integer
        Dim nSIndex As Integer
        Dim tSIndex As Integer

        If e.Node.Level = 0 Then
            If e.Column Is clRENVEVIAMaterial Then

                'Load the RENVEVIA sizes for the selected material
                nSIndex = Load_User_PipeSizes(MaterialKeys(CStr(e.Value)))
                ' -99 means the material index was 0 or the material lists no sizes.
                If nSIndex = -99 Then
                    e.Node.SetValue(clRENVEVIASize, "")
                    e.Node.SetValue(clRENVEVIAType, "")
                    For Each N As TreeListNode In e.Node.Nodes
                        N.SetValue(clRENVEVIAMaterial, e.Value)
                        N.SetValue(clRENVEVIASize, "")
                        N.SetValue(clRENVEVIAType, "")
                    Next
                Else
                    'Load the integrated RENVEVIA type list
                    e.Node.SetValue(clRENVEVIASize, cb_Size.Items(0))
                    tSIndex = Load_User_PipeTypes(MaterialKeys(CStr(e.Value)), nSIndex)
                    ' -1 from the type loader means the type list came out empty, so a blank is
                    ' used instead of cb_type.Items(0).
                    e.Node.SetValue(clRENVEVIAType, If(tSIndex = -1, "", cb_type.Items(0)))
                    For Each N As TreeListNode In e.Node.Nodes
                        N.SetValue(clRENVEVIAMaterial, e.Value)
                        N.SetValue(clRENVEVIASize, cb_Size.Items(0))
                        N.SetValue(clRENVEVIAType, If(tSIndex = -1, "", cb_type.Items(0)))
                    Next
                End If
            ElseIf e.Column Is clRENVEVIASize Then

                'Load the RENVEVIA Types for the specified Material and Size
                nIndex = Load_User_PipeTypes(MaterialKeys(CStr(e.Node.GetValue(clRENVEVIAMaterial))), SizeKeys(CStr(e.Value)))
                For Each N As TreeListNode In e.Node.Nodes
                    N.SetValue(clRENVEVIASize, e.Value)
                    N.SetValue(clRENVEVIAType, If(nIndex = -1, "", cb_type.Items(0)))
                Next

            ElseIf (e.Column Is clRENVEVIAType) Then
                For Each N As TreeListNode In e.Node.Nodes
                    N.SetValue(clRENVEVIAType, e.Value)
                Next

            End If
        Else
            'This is a child node


        End If

        ' Commits the active editor value to the cell.
        tvw_Objects.PostEditor()

    End Sub

    ''' <summary>
    ''' Refills cmb_Size, the cb_Size editor items and SizeKeys with the material's sizes, numbered
    ''' from 1. It returns the first size index (1) when any exist, or -99 when MaterialIndex is 0
    ''' or below or the material has no sizes.
    ''' </summary>
    Private Function Load_User_PipeSizes(MaterialIndex As Integer) As Integer

        'Load the pipe sizes for the specified pipe material
        Dim i As Integer
        Dim nIndex As Integer = -99

        cmb_Size.BindStart()
        cb_Size.Items.Clear()
        SizeKeys.Clear()

        'Load this if material not found
        If MaterialIndex > 0 Then

            With ComponentData.PipeMaterialList(MaterialIndex)
                For i = 1 To .NumSizes
                    cmb_Size.RENVEVIAListAdd(.PipeSize(i).Name, i)
                    cb_Size.Items.Add(.PipeSize(i).Name)
                    SizeKeys.Add(.PipeSize(i).Name, i)
                    If nIndex = -99 Then
                        nIndex = i
                    End If
                Next
            End With
        End If

        cmb_Size.BindEnd()

        Return nIndex

    End Function


    ''' <summary>
    ''' Refills cmb_Type, the cb_type editor items and TypeKeys for one material and size. It
    ''' returns -1 when cmb_Type's list is empty after binding, otherwise the first type index
    ''' found, or -99 when none was added.
    ''' </summary>
    Private Function Load_User_PipeTypes(ByVal MaterialIndex As Integer, ByVal SizeIndex As Integer) As Integer

        'Load the pipe types for the specified pipe material and size
        Dim i As Integer
        Dim nIndex As Integer = -99

        ' In EXE_Mode, run-time errors in this function are skipped rather than raised.
        If EXE_Mode Then
            On Error Resume Next
        End If

        cmb_Type.BindStart()
        cb_type.Items.Clear()
        TypeKeys.Clear()

        'Load this if material not found
        If (MaterialIndex > 0) And (SizeIndex > 0) Then

            With ComponentData.PipeMaterialList(MaterialIndex).PipeSize(SizeIndex)
                For i = 1 To .NumTypes
                    cmb_Type.RENVEVIAListAdd(.PipeType(i).Name, i)
                    cb_type.Items.Add(.PipeType(i).Name)
                    TypeKeys.Add(.PipeType(i).Name, i)
                    If nIndex = -99 Then
                        nIndex = i
                    End If
                Next
            End With
        End If

        cmb_Type.BindEnd()

        If cmb_Type.RENVEVIAList.Count = 0 Then
            Return -1
        End If

        Return nIndex

    End Function

    ''' <summary>
    ''' Only parent rows are read; their material, size and type overwrite the values on every pipe
    ''' in the group, including any set earlier by LoadTree.
    ''' </summary>
    Private Sub BTN_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_OK.Click

        For Each n As TreeListNode In tvw_Objects.Nodes
            For Each PCFObj As PCFObject In ItemCodes(n.GetValue(clCode) & "~" & n.GetValue(clDescription))
                PCFObj.PipeRENVEVIAMaterial = n.GetValue(clRENVEVIAMaterial)
                PCFObj.PipeRENVEVIASize = n.GetValue(clRENVEVIASize)
                PCFObj.PipeRENVEVIAType = n.GetValue(clRENVEVIAType)
            Next
        Next
        Me.Close()

    End Sub

    ''' <summary>
    ''' Parent cells that can be edited are painted in window color, other parent cells in control
    ''' color, child rows in GhostWhite, and selected rows in the highlight colors.
    ''' </summary>
    Private Sub tvw_Objects_CustomDrawNodeCell(sender As Object, e As DevExpress.XtraTreeList.CustomDrawNodeCellEventArgs) Handles tvw_Objects.CustomDrawNodeCell
        If e.Node Is Nothing Then Exit Sub

        If e.Node.IsSelected Then
            e.Appearance.BackColor = SystemColors.Highlight
            e.Appearance.ForeColor = SystemColors.HighlightText
            Exit Sub
        End If

        If e.Node.Level = 0 Then
            If e.Column Is clRENVEVIAMaterial Or e.Column Is clRENVEVIASize Or e.Column Is clRENVEVIAType Then
                e.Appearance.BackColor = SystemColors.Window
            Else

                e.Appearance.BackColor = SystemColors.Control
            End If
        Else
            e.Appearance.BackColor = Color.GhostWhite
        End If
    End Sub

    ''' <summary>
    ''' Makes only the three catalog columns editable, and only on parent rows. It reloads the size
    ''' and type lists for the row's material so the dropdown editors match, but the type list is
    ''' loaded for the material's first size.
    ''' </summary>
    Private Sub tvw_Objects_FocusedNodeChanged(sender As Object, e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles tvw_Objects.FocusedNodeChanged
        If e.Node Is Nothing Then Exit Sub

        If e.Node.Level = 0 Then
            clCode.OptionsColumn.AllowEdit = False
            clDescription.OptionsColumn.AllowEdit = False

            clRENVEVIAMaterial.OptionsColumn.AllowEdit = True
            clRENVEVIASize.OptionsColumn.AllowEdit = True
            clRENVEVIAType.OptionsColumn.AllowEdit = True

            Dim nMat As Integer

            If e.Node.GetValue(clRENVEVIAMaterial) Is Nothing Then
                'Do nothing here
            ElseIf e.Node.GetValue(clRENVEVIAMaterial) = "" Or e.Node.GetValue(clRENVEVIAMaterial) = "0" Then
                'Do nothing here
            Else
                nMat = MaterialKeys(e.Node.GetValue(clRENVEVIAMaterial))
                If nMat > -1 Then

                    Dim nSize As Integer = Load_User_PipeSizes(MaterialKeys(e.Node.GetValue(clRENVEVIAMaterial)))
                    Dim nType As Integer = Load_User_PipeTypes(MaterialKeys(e.Node.GetValue(clRENVEVIAMaterial)), nSize)

                End If

            End If
        Else
            clCode.OptionsColumn.AllowEdit = False
            clDescription.OptionsColumn.AllowEdit = False

            clRENVEVIAMaterial.OptionsColumn.AllowEdit = False
            clRENVEVIASize.OptionsColumn.AllowEdit = False
            clRENVEVIAType.OptionsColumn.AllowEdit = False
        End If

        SelectObjects()
    End Sub

    ''' <summary>
    ''' Committing on selection or dropdown close makes CellValueChanged run as soon as a value is
    ''' picked, so child rows update at once.
    ''' </summary>
    Private Sub cb_Size_SelectedValueChanged(sender As Object, e As EventArgs) Handles cb_Size.SelectedValueChanged, cmb_Size.DropDownClosed
        tvw_Objects.PostEditor()
    End Sub

    Private Sub cb_Type_SelectedValueChanged(sender As Object, e As EventArgs) Handles cb_type.SelectedValueChanged, cmb_Type.DropDownClosed
        tvw_Objects.PostEditor()
    End Sub

    Private Sub cmb_Material_SelectedValueChanged(sender As Object, e As EventArgs) Handles cb_Material.SelectedValueChanged, cmb_Material.DropDownClosed
        tvw_Objects.PostEditor()
    End Sub

    ''' <summary>
    ''' Clears the workspace diagram selection, then selects either every child pipe of a focused
    ''' parent row or the single focused pipe, using the index stored in each child row.
    ''' </summary>
    Public Sub SelectObjects()
        FORMWorkspace.DiagramWS.Selection.Clear()

        If tvw_Objects.FocusedNode Is Nothing Then Exit Sub

        If tvw_Objects.FocusedNode.Level = 0 Then
            For Each N As TreeListNode In tvw_Objects.FocusedNode.Nodes
                FormTransferPipeLayout.SelectTempObject(N.GetValue(clIndex))
            Next
        Else
            FormTransferPipeLayout.SelectTempObject(tvw_Objects.FocusedNode.GetValue(clIndex))
        End If
    End Sub

    Private Sub optGroupByFoundDiameters_CheckedChanged(sender As Object, e As EventArgs) Handles optGroupByFoundDiameters.CheckedChanged
        ' Each radio toggle fires CheckedChanged on both options; acting only on the checked one
        ' rebuilds the tree once. FormTransferPipeLayout is Nothing until InitializeForm runs.
        If Not optGroupByFoundDiameters.Checked Then Exit Sub
        If FormTransferPipeLayout Is Nothing Then Exit Sub

        LoadTree(FormTransferPipeLayout.PCFObjs, False)
    End Sub

    Private Sub optGroupByFoundSchedules_CheckedChanged(sender As Object, e As EventArgs) Handles optGroupByFoundSchedules.CheckedChanged
        If Not optGroupByFoundSchedules.Checked Then Exit Sub
        If FormTransferPipeLayout Is Nothing Then Exit Sub

        LoadTree(FormTransferPipeLayout.PCFObjs, True)

    End Sub
End Class
