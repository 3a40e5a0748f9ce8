Imports System.Math

''' <summary>
''' Dialog that derives a pipe material's density from its diameters and weight per unit length;
''' Cancelled records whether it was closed without OK (by Cancel or the close box).
''' </summary>
Friend Class WeightDensityConversion_Form
	Inherits System.Windows.Forms.Form
	
	'Flag variable to indicate if the cancel button was selected for ANY reason
	Friend Cancelled As Boolean
	
    
	
    Private Sub Label2_Click()
		
	End Sub
	
	Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click

		''Get the user's selection and load the variable
		Cancelled = True
		
		''Unload the form
		Me.Close()
		
	End Sub
	
	''' <summary>
	''' Works in feet and lbm/ft internally so the area comes out in ft² and the density in lbm/ft³
	''' before converting to the chosen units.
	''' </summary>
	Private Sub BTN_Convert_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Convert.Click

		''Perform the unit conversion
		Dim ID_ft, OD_ft, UW_lbm_ft, Area_ft2, Density_lbm_ft3, MaterialDensity_user As Single

		''ID
		ID_ft = CSingle(TXT_ID.Text, False, False) * Convert_To_Feet((CMB_DiameterUnits.Text))

		''OD
		OD_ft = CSingle(TXT_OD.Text, False, False) * Convert_To_Feet((CMB_DiameterUnits.Text))

		''Validation OD > ID
		If ID_ft >= OD_ft Then
            ' Equal or reversed diameters would give a zero or negative area, so the density would
            ' divide by zero or turn negative.
            Call ShowMessage("Pipe Outside Diameter must be greater than the Inside Diameter.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
            Exit Sub
        End If

		''Weight
        UW_lbm_ft = CSingle(TXT_UnitWeight.Text, False, False) * Convert_To_lbm_p_ft((CMB_UnitWeightUnits.Text))

		''Calculate the area, density, and convert the density to the user's units
		Area_ft2 = CSng(PI / 4) * (OD_ft ^ 2 - ID_ft ^ 2)
		' For OD 1 ft, ID 0.5 ft and 10 lbm/ft, the area is 0.589 ft² and the density about 16.98
		' lbm/ft³.
		Density_lbm_ft3 = UW_lbm_ft / Area_ft2
		MaterialDensity_user = Density_lbm_ft3 * Convert_From_lbm_ft3((CMB_DensityUnits.Text))

		''Show the converted value
		TXT_MaterialDensity.Text = ToSTR(MaterialDensity_user)
	End Sub
	
	''' <summary>
	''' Clears the Cancelled set at load, marking the result as accepted.
	''' </summary>
	Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click

		Cancelled = False
		''Unload the form
		Me.Close()
	End Sub
	
	Private Sub CMB_DiameterUnits_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_DiameterUnits.SelectedIndexChanged
		
		''Clear the results
		TXT_MaterialDensity.Text = ""
    End Sub
	
	Private Sub CMB_UnitWeightUnits_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_UnitWeightUnits.SelectedIndexChanged
		
		''Clear the results
		TXT_MaterialDensity.Text = ""
    End Sub
	
	Private Sub CMB_DensityUnits_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_DensityUnits.SelectedIndexChanged

		''Make sure the Convert button is enabled and that there is a material density
		'   to convert.
		If BTN_Convert.Enabled = True And Not String.IsNullOrEmpty(TXT_MaterialDensity.Text) Then
			' Recalculates only when a result is already shown; an empty box means the inputs
			' changed since, so nothing is computed.
			Call BTN_Convert_Click(BTN_Convert, New System.EventArgs())
		End If
		
	End Sub
	
	Private Sub WeightDensityConversionForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		''Set the form's font
		Call SetFonts(Me)

		''Set the cancelled property; only OK clears it
		Cancelled = True
		
		''Center the form on the monitor
		Call CenterForm((Me))

		''Set the initial value for the density units
		Load_Density_Units(CMB_DensityUnits)

		''Set the initial value for the weight units
		Load_WeightPerLength_Units(CMB_UnitWeightUnits)

		''Load the diameter units and set the initial value for the diameter units
		Load_Diameter_Units(CMB_DiameterUnits)

		Call EnableTextBox(TXT_MaterialDensity, False, False, False)
	End Sub
	
	Private Sub TXT_MaterialDensity_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_MaterialDensity.TextChanged
		
		''Make sure we have a valid material density to enable the OK button
		If String.IsNullOrEmpty(TXT_MaterialDensity.Text) Then
			' Any input or unit change clears the density, so OK can never accept a stale result.
			BTN_OK.Enabled = False
        Else
            BTN_OK.Enabled = True
        End If
    End Sub
	
	Private Sub TXT_ID_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_ID.TextChanged
		
		''Clear the density
		TXT_MaterialDensity.Text = ""

		''Enable the *CALCULATE* button, if necessary
		Call CheckCalcEnabled()
    End Sub
	
	Private Sub TXT_OD_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_OD.TextChanged
		
        ''Clear the density
        TXT_MaterialDensity.Text = ""

        ''Enable the *CALCULATE* button, if necessary
        Call CheckCalcEnabled()
    End Sub
	
	Private Sub CheckCalcEnabled()
		
        ' All three inputs must be above zero before calculating is offered.
        If CSingle(TXT_ID.Text, False, False) > 0 And CSingle(TXT_OD.Text, False, False) > 0 And CSingle(TXT_UnitWeight.Text, False, False) > 0 Then
            BTN_Convert.Enabled = True
        Else
            BTN_Convert.Enabled = False
        End If
    End Sub
	
	Private Sub TXT_UnitWeight_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_UnitWeight.TextChanged
		
		''Clear the density
		TXT_MaterialDensity.Text = ""

		''Enable the *CALCULATE* button, if necessary
		Call CheckCalcEnabled()
    End Sub
End Class
