''' <summary>
''' Fills the pipe and junction label auto-increment combo boxes with the same step choices on load,
''' then selects each one's stored increment and sets the label-drag option buttons from
''' WorkspacePref.
''' </summary>
Friend Class OptionsWkspLabels_UC

#Region "Subroutines"
    Private Sub LoadWorkspaceLabelOptions()

        '------------------------------------------------------------
        'Manage Workspace_Label drag allowances & increment values
        '------------------------------------------------------------
        CMB_PipeAutoInc.BindStart()
        CMB_JctAutoInc.BindStart()

        Dim j As Integer
        ' Both lists get 19 entries in ascending order: 1 to 10 in steps of 1, then 20 to 100 in
        ' steps of 10.
        For j = 1 To 10
            CMB_PipeAutoInc.RENVEVIAListAdd(ToSTR(j), j)
            CMB_JctAutoInc.RENVEVIAListAdd(ToSTR(j), j)
        Next
        For j = 20 To 100 Step 10
            CMB_PipeAutoInc.RENVEVIAListAdd(ToSTR(j), j)
            CMB_JctAutoInc.RENVEVIAListAdd(ToSTR(j), j)
        Next
        CMB_PipeAutoInc.BindEnd()
        CMB_JctAutoInc.BindEnd()

        CMB_PipeAutoInc.SelectedIndex = 0  'just to give each combobox to selected index value for below
        CMB_JctAutoInc.SelectedIndex = 0

        With WorkspacePref
            ' The stored increment is passed as text, the same ToSTR form used for each entry's
            ' display text.
            Dim b As Boolean = Change_ComboBox_ListIndex(CMB_PipeAutoInc, ToSTR(.AutoIncPipeLabel), False, False, False)
            b = Change_ComboBox_ListIndex(CMB_JctAutoInc, ToSTR(.AutoIncJctLabel), False, False, False)

            ' Any nonzero value selects shift-only dragging, and only zero selects always.
            If .UseShiftForLabelDrags <> 0 Then
                OPT_LabelDrag_ShiftOnly.Checked = True
            Else
                OPT_LabelDrag_Always.Checked = True
            End If

        End With

    End Sub
#End Region
#Region "Form Loads"

    Private Sub OptionsWkspLabels_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetFonts(Me)
        LoadWorkspaceLabelOptions()
    End Sub


#End Region

End Class
