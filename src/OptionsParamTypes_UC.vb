''' <summary>
''' On load, applies the shared font settings and then shows three stored parameter choices from
''' ComponentData.ParameterData as pairs of option buttons, one pair per setting.
''' </summary>
Friend Class OptionsParamTypes_UC
#Region "Event Handlers"
    Private Sub OptionsParamTypes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CommonControls.SetFonts(Me)
        LoadOptionsParamTypes()
    End Sub

#End Region

#Region "Methods"

    Private Sub LoadOptionsParamTypes()
        With ComponentData.ParameterData
            ' Each setting is read only as zero or non-zero: 0 checks the first option of its pair
            ' (HGL, volumetric flow, efficiency), and any other value, such as 1 or -1, checks the
            ' second.
            If .PressureType = 0 Then
                OPT_HGL.Checked = True
                OPT_Pressure.Checked = False
            Else
                OPT_HGL.Checked = False
                OPT_Pressure.Checked = True
            End If

            If .FlowType = 0 Then
                OPT_VolumetricFlowRate.Checked = True
                OPT_MassFlowRate.Checked = False
            Else
                OPT_VolumetricFlowRate.Checked = False
                OPT_MassFlowRate.Checked = True
            End If

            If .PowerEffType = 0 Then
                OPT_Efficiency.Checked = True
                Opt_Power.Checked = False
            Else
                OPT_Efficiency.Checked = False
                Opt_Power.Checked = True
            End If
        End With
    End Sub
#End Region

End Class
