' Shows the stored waterhammer preferences from GeneralPref on this options control when it loads.
' Fonts are applied first, then the assistant check box and two pairs of option buttons are set
' from the saved values.
Option Strict Off
Option Explicit On

Partial Friend Class OptionsWaterhammer_UC
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub OptionsWaterhammer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CommonControls.SetFonts(Me)
        LoadOptionsWaterhammer()
    End Sub

    ''' <summary>
    ''' Only reads GeneralPref and writes nothing back to it.
    ''' </summary>
    Private Sub LoadOptionsWaterhammer()

        With GeneralPref

            'If true, provide user help
            CommonControls.SetCheckBox(CHK_WaterhammerAssistant, .WaterhammerAssistantEachRun <> 0)
            'Determine user's choice concerning extrapolating or using the last data point
            If .ExtrapolateData Then
                OPT_TransientData_Extrapolate.Checked = True
            Else
                OPT_TransientData_UseLast.Checked = True
            End If

            ' Any value other than StaticType selects the stagnation option.
            If .CavitationPressureType = GlobalDeclarations.StagStaticTypeEnum.StaticType Then
                OPT_CavitateStatic.Checked = True
            Else
                OPT_CavitateStagnation.Checked = True
            End If

        End With

    End Sub

End Class
