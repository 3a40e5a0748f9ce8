''' <summary>
''' Checklist of junctions to change to another junction type, with the new type chosen in
''' CMB_ToType. OK leaves the checked junction numbers in ChkListChecked.
''' </summary>
Friend Class GlobalMorph_Form
    Inherits General_Checklist_Form

    ''' <summary>
    ''' What the form is used for. Only the global junction morph exists.
    ''' </summary>
    Friend Enum FormUsageEnum
        formUsageGlobalMorph = 0
    End Enum

    Friend WithEvents PNL_ToType As Panel
    Friend WithEvents LBL_ToType As Label
    Friend WithEvents CMB_ToType As RENVEVIAComboBox

    Friend Property FormUsage As FormUsageEnum = FormUsageEnum.formUsageGlobalMorph

    Friend Sub New()
        MyBase.New()
        Me.PNL_ToType = New Panel()
        Me.LBL_ToType = New Label()
        Me.CMB_ToType = New RENVEVIAComboBox()
        Me.LBL_ToType.AutoSize = True
        Me.LBL_ToType.Location = New Point(8, 9)
        Me.LBL_ToType.Name = "LBL_ToType"
        Me.LBL_ToType.Text = "Change to junction type:"
        Me.CMB_ToType.DropDownStyle = ComboBoxStyle.DropDownList
        Me.CMB_ToType.Location = New Point(150, 5)
        Me.CMB_ToType.Name = "CMB_ToType"
        Me.CMB_ToType.Size = New Size(180, 21)
        Me.PNL_ToType.Controls.Add(Me.LBL_ToType)
        Me.PNL_ToType.Controls.Add(Me.CMB_ToType)
        Me.PNL_ToType.Dock = DockStyle.Top
        Me.PNL_ToType.Height = 32
        Me.PNL_ToType.Name = "PNL_ToType"
        Me.Controls.Add(Me.PNL_ToType)
    End Sub

    ''' <summary>
    ''' The checked state of each junction, keyed by junction number.
    ''' </summary>
    Friend ReadOnly Property ChkListChecked As SortedList(Of Integer, Boolean)
        Get
            Return FormChkListChecked
        End Get
    End Property

    ''' <summary>
    ''' Lists every junction of the model, checked where it is selected on the workspace, and
    ''' every junction type it can be changed to. Call FinializeLists afterwards.
    ''' </summary>
    Friend Sub SetupFormForGlobalMorph()
        Me.Text = "Change Junction Types"
        LBL_GeneralCheckListHeader.Text = "Select Junctions to Change"
        For Indx As Integer = 1 To MaxJctIndex
            AddItemToList(JctObj(Indx).Number, JctObj(Indx).NumberAndName(True, 1, False), JctObj(Indx).Selected)
        Next
        CMB_ToType.BindStart()
        For Each jType As JunctionTypeEnum In [Enum].GetValues(GetType(JunctionTypeEnum))
            Dim typeText As String = ComponentData.JunctionTypeText(jType)
            If Not String.IsNullOrEmpty(typeText) Then CMB_ToType.RENVEVIAListAdd(typeText, CInt(jType))
        Next
        CMB_ToType.BindEnd()
        If CMB_ToType.Items.Count > 0 Then CMB_ToType.SelectedIndex = 0
    End Sub

End Class
