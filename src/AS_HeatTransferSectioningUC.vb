' Lets the user set the number of heat exchanger thermal sections, working on a private copy of
' the sectioning data made in the constructor. LoadData fills the form from that copy.
' TransferData checks the text box, stores the count in the copy and applies it to every heat
' exchanger junction. The text-changed handler flags an invalid entry while the user types, and
' the pipe sectioning controls stay hidden.
Option Explicit On
Public Class AS_HeatTransferSectioningUC

    Inherits System.Windows.Forms.UserControl

    Friend HTSectioningData As AnalysisSetup.MiscData
    Dim FluidVariablePropertyModel As GlobalDeclarations.fluidVariablePropertiesEnum

    Friend Sub New(HTSectioningDataIn As AnalysisSetup.MiscData, FluidVariablePropertyModelIn As GlobalDeclarations.fluidVariablePropertiesEnum)


        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.ForeColor = SystemColors.WindowText

        HTSectioningData = New AnalysisSetup.MiscData
        ' Copies all sections of the input, so this control's edits go to its own instance and not
        ' to the object passed in.
        HTSectioningData.CopyMeFrom(HTSectioningDataIn, AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP)
        FluidVariablePropertyModel = FluidVariablePropertyModelIn
        LoadData()

    End Sub

    Private Sub LoadData()

        LBL_NumPipeThermSections.Visible = False
        TXT_NumPipeThermSections.Visible = False
        ' With the pipe controls hidden, the heat exchanger controls move up into their place, and
        ' the limitation note sits 26 pixels below the text box's top.
        LBL_NumHEXThermSections.Top = LBL_NumPipeThermSections.Top
        TXT_NumHEXThermSections.Top = TXT_NumPipeThermSections.Top
        LBL_HEXLimitation.Top = TXT_NumHEXThermSections.Top + 26

        With HTSectioningData
            TXT_NumHEXThermSections.Text = CommonStrings.ToSTR(.NumHEXThermSections)

            Dim sb As New Text.StringBuilder
            sb.AppendLine("Heat exchanger thermal sectioning only works for these heat exchanger models:")
            sb.AppendLine("  - Controlled Downstream Temperature")
            sb.AppendLine("  - Enthalpy Stagnation Rise")
            sb.AppendLine("  - Specified Heat Rate In Constant")
            sb.AppendLine("  - Specified Heat Rate In vs. Flow")
            sb.AppendLine("  - Temperature Stagnation Rise")
            LBL_HEXLimitation.Text = sb.ToString

        End With

    End Sub

    Friend Function TransferData() As Boolean

        Dim isError As Boolean

        'Number of Heat Exchanger Thermal Sections
        CommonControls.CheckParameterMagnitude(TXT_NumHEXThermSections, "Number of Heat Exchanger Thermal Sections", 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeEqualOrLessThan, isError, False, True, "")
        ' When the check fails, nothing is stored and no junction is changed.
        If isError Then Return False

        With HTSectioningData
            .NumHEXThermSections = CommonNumbers.CInteger(TXT_NumHEXThermSections.Text, False)
            ' Zero or a negative count falls back to 10, so an entry of 0 passes the check but is
            ' stored as 10.
            If .NumHEXThermSections <= 0 Then .NumHEXThermSections = 10

            Dim i As Integer
            ' Every heat exchanger junction from 1 to MaxJctIndex gets the same count, replacing
            ' any value it had.
            For i = 1 To GlobalDeclarations.MaxJctIndex
                If JctObj(i).JctType = JunctionTypeEnum.HEAT_EXCH Then
                    JctObj(i).JHeatExch.NumThermalHexSections = .NumHEXThermSections
                End If
            Next

        End With

        Return True

    End Function

    ''' <summary>
    ''' Also handles the pipe text box, but only the heat exchanger text is checked and flagged.
    ''' </summary>
    Private Sub TXT_NumHEXThermSections_TextChanged(sender As Object, e As EventArgs) Handles TXT_NumHEXThermSections.TextChanged, TXT_NumPipeThermSections.TextChanged
        If CommonNumbers.ValueOK(TXT_NumHEXThermSections.Text, 0, False, Integer.MaxValue, True, CommonNumbers.ValidationDataType.Int) Then
            Call Graphics.HideControlUndefinedIcon(TXT_NumHEXThermSections)
        Else
            Graphics.ShowControlUndefinedIcon(TXT_NumHEXThermSections, ArrowDirection.Right, Nothing, "")
        End If
    End Sub
End Class
