Imports System.ComponentModel
Partial Friend Class DBManage_Material_Form
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Members take implicit values from 0 in declaration order, so editNewSize is 8 and
    ''' editNewType is 9. Inserting or reordering members shifts every later value.
    ''' </summary>
    Private Enum editEnum
        editMaterial
        EditSize
        EditType
        editDiameter
        editFriction
        editInsulation
        editall
        editNewMaterial
        editNewSize ' = 8
        editNewType ' = 9
    End Enum

#Region "Windows Form Designer generated code "

	'UPGRADE_WARNING: Event handler delegate signatures have changed. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?ClickedID="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
	Private Sub GRD_PhysicalProperties_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_PhysicalProperties.MouseWheel
		With GRD_PhysicalProperties
			' Each wheel notch moves the grid by 5 rows whatever the size of Delta. It scrolls up
			' only when TopRow is at least 1, and down only while BottomRow is below Rows.
			If e.Delta > 0 And .TopRow >= 1 Then
				.TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With
	End Sub
#End Region

#Region "Event Handlers"
	'UPGRADE_WARNING: Event handler delegate signatures have changed. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?ClickedID="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
	Private Sub CHK_ShowInternalLibrary_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_ShowInternalLibrary.CheckedChanged
		' Changes made while the form is hidden, such as setting the initial check state, do not
		' trigger a reload.
		If Not Me.Visible Then Return
		'UPGRADE_WARNING: Screen property Screen.MousePointer has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
		Cursor.Current = Cursors.WaitCursor
		' The wait cursor stays up for the whole reload.
		LoadUserMaterial()
		'UPGRADE_WARNING: Screen property Screen.MousePointer has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
		Cursor.Current = Cursors.Default
	End Sub
#End Region

End Class
