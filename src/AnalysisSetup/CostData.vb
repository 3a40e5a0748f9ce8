' Keeps a working copy of the cost settings and the cost calculation mode while the analysis setup
' is edited. The constructor copies both from `Optimization_Mod.CostSettings` and the main form.
' `CopyMeFrom`, `IsEquivalentTo` and `GetMyDifferencesListRelativeTo` compare this copy with
' another `CostData`. `TransferDataToExternalObjects` writes the values back to those shared
' objects.
Imports CodeBase.Optimization_Mod.CostInfoType

Namespace AnalysisSetup
    Friend Class CostData
        Inherits DataSection

#Region "shared data"

        Friend CostMode As GlobalDeclarations.costcalcmodeEnum
        Friend CostInfo As CostInfoType

#End Region

#Region "public methods"

        Public Sub New()

            ' The second argument is False here, while `TransferDataToExternalObjects` passes
            ' whether the mode changed.
            CostInfo.CopyMeFrom(Optimization_Mod.CostSettings, False)
            CostMode = GlobalDeclarations.FORMMDI.costcalcMode

        End Sub

        Friend Overrides Sub CopyMeFrom(CostDataIn As DataSection, Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP)

            Dim cd As CostData = TryCast(CostDataIn, CostData)
            ' Any section that is not a `CostData` leaves this instance unchanged.
            If cd Is Nothing Then Exit Sub

            With cd
                CostInfo.CopyMeFrom(cd.CostInfo, False)
                CostMode = .CostMode
            End With

        End Sub

        Friend Overrides Function IsEquivalentTo(CostDataIn As DataSection, Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As Boolean
            Dim cd As CostData = TryCast(CostDataIn, CostData)
            ' CostMode and the cost values entered in CostInfo are compared. The cost level, cost
            ' types, unit names and warning flag are left out, as the cost panel rewrites them when
            ' it is only shown. Differences in CostInfo alone do not appear in the differences list.
            If cd Is Nothing Then Return False
            With cd
                If CostMode <> .CostMode Then Return False
                If CostInfo.SystemLife <> .CostInfo.SystemLife Or CostInfo.InterestRate <> .CostInfo.InterestRate Or
                    CostInfo.InflationRate <> .CostInfo.InflationRate Or CostInfo.MaxInitialCost <> .CostInfo.MaxInitialCost Or
                    CostInfo.EnergyCostSource <> .CostInfo.EnergyCostSource Or CostInfo.EnergyCostValue <> .CostInfo.EnergyCostValue Then Return False
            End With
            Return True
        End Function

        Friend Overrides Function GetMyDifferencesListRelativeTo(CostDataIn As DataSection, Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As System.Text.StringBuilder
            Dim sb As New System.Text.StringBuilder
            Dim cd As CostData = TryCast(CostDataIn, CostData)
            If cd Is Nothing Then Return sb
            With cd
                ' The argument's mode is passed before this instance's mode.
                If CostMode <> .CostMode Then sb.AppendLine(GetDifferenceStringForInput("Cost Mode", .CostMode.ToString, CostMode.ToString))
            End With
            ' The leading newline is added only when at least one difference was found, so an
            ' empty result stays empty.
            If sb.Length > 0 Then sb.Insert(0, vbNewLine)
            Return sb
        End Function

        Friend Overrides Sub TransferDataToExternalObjects(Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP)
            Dim bHasChanges As Boolean = False
            ' The flag is worked out before the form's mode is overwritten on the next line. In
            ' the other order it would always be False.
            If Not GlobalDeclarations.FORMMDI.costcalcMode = CostMode Then bHasChanges = True
            GlobalDeclarations.FORMMDI.costcalcMode = CostMode
            CostSettings.CopyMeFrom(CostInfo, bHasChanges)
        End Sub

        Friend Overrides Function Status(Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As Status
            ' No field can make this section undefined or user-defined, so the result is always
            ' `OptionalDefault`.
            Return [Status].OptionalDefault
        End Function

#End Region

    End Class
End Namespace
