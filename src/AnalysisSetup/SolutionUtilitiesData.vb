' Holds local copies of a parametric study manager and a heat-exchanger link manager. They are
' filled from ComponentData.SolutionUtilitiesData on construction and pushed back by
' TransferDataToExternalObjects. Copying, comparison and difference listing each delegate to the
' managers' own methods of the same name, gated by the requested sub-section. Status combines the
' two managers' results, and the thermal-link status depends on the parametric run flag.
Imports ParametricDataDotNetStandard

Namespace AnalysisSetup
    Friend Class SolutionUtilitiesData
        Inherits DataSection

        ''' <summary>
        ''' Created by the field initializers before the constructor body runs, so CopyMeFrom always
        ''' has instances to copy into. Later copies go through the managers' CopyMeFrom rather than
        ''' replacing these references.
        ''' </summary>
        Friend ParametricStudyManager As New Parametric.Manager
        Friend HeatExchangerLinkManager As New HeatExchangerLinkManager_Cls

        Sub New()
            ' Pulls the current shared managers into the new local ones. If
            ' ComponentData.SolutionUtilitiesData is not a SolutionUtilitiesData, nothing is
            ' copied and the new managers keep their initial state.
            CopyMeFrom(ComponentData.SolutionUtilitiesData)
        End Sub

        Friend Overrides Sub CopyMeFrom(ByVal DataSection As DataSection, Optional ByVal SubSection As Section = Section.ALL_SECTIONS_IN_GROUP)
            Dim M As SolutionUtilitiesData = TryCast(DataSection, SolutionUtilitiesData)
            If TypeOf DataSection Is SolutionUtilitiesData Then
                With M
                    ' Nothing compared with an enum parameter means the enum's zero value, so this
                    ' matches the zero member or ParametricStudy; the same test gates every branch
                    ' in this class.
                    If SubSection = Nothing OrElse SubSection = Section.ParametricStudy Then
                        ParametricStudyManager.CopyMeFrom(.ParametricStudyManager)
                    End If

                    If SubSection = Nothing OrElse SubSection = Section.ThermalLink Then
                        HeatExchangerLinkManager.CopyMeFrom(.HeatExchangerLinkManager)
                    End If

                End With
            End If
        End Sub

        Friend Overrides Sub TransferDataToExternalObjects(Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP)

            If SubSection = Nothing OrElse SubSection = Section.ParametricStudy Then
                ' The shared manager object is kept and receives the local contents through its
                ' own CopyMeFrom.
                ComponentData.SolutionUtilitiesData.ParametricStudyManager.CopyMeFrom(ParametricStudyManager)
            End If

            If SubSection = Nothing OrElse SubSection = Section.ThermalLink Then
                ComponentData.SolutionUtilitiesData.HeatExchangerLinkManager.CopyMeFrom(HeatExchangerLinkManager)
            End If
        End Sub

        ''' <summary>
        ''' Returns False at the first manager that reports a difference, or when the argument has
        ''' another type; otherwise returns True.
        ''' </summary>
        Friend Overrides Function IsEquivalentTo(ByVal DataSection As DataSection, Optional ByVal SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As Boolean
            Dim M As SolutionUtilitiesData = TryCast(DataSection, SolutionUtilitiesData)
            If TypeOf DataSection Is SolutionUtilitiesData Then

                With M
                    If SubSection = Nothing OrElse SubSection = Section.ParametricStudy Then
                        If Not ParametricStudyManager.IsEquivalentTo(.ParametricStudyManager) Then Return False
                    End If
                    If SubSection = Nothing OrElse SubSection = Section.ThermalLink Then
                        If Not HeatExchangerLinkManager.IsEquivalentTo(.HeatExchangerLinkManager) Then Return False
                    End If
                End With
            Else
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' Joins the managers' own difference text, parametric study first. An argument of another
        ''' type gives an empty builder.
        ''' </summary>
        Friend Overrides Function GetMyDifferencesListRelativeTo(ByVal DataSection As DataSection, Optional ByVal SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As System.Text.StringBuilder
            Dim DifferencesList As New System.Text.StringBuilder

            Dim M As SolutionUtilitiesData = TryCast(DataSection, SolutionUtilitiesData)
            If TypeOf DataSection Is SolutionUtilitiesData Then

                With M
                    If SubSection = Nothing OrElse SubSection = Section.ParametricStudy Then
                        DifferencesList.Append(ParametricStudyManager.GetMyDifferencesListRelativeTo(.ParametricStudyManager))
                    End If
                    If SubSection = Nothing OrElse SubSection = Section.ThermalLink Then
                        DifferencesList.Append(HeatExchangerLinkManager.GetMyDifferencesListRelativeTo(.HeatExchangerLinkManager))
                    End If
                End With
            End If

            ' Uses the same leading-line-break convention as other sections, applied once around
            ' both managers' output.
            If DifferencesList.Length > 0 Then DifferencesList.Insert(0, vbCrLf)
            Return DifferencesList

        End Function

        ''' <summary>
        ''' Per-section results come straight from the managers. Any sub-section other than these
        ''' two or the whole group raises ArgumentOutOfRangeException.
        ''' </summary>
        Friend Overrides Function Status(Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As Status
            Select Case SubSection
                Case Section.ParametricStudy
                    Return ParametricStudyManager.Status
                Case Section.ThermalLink
                    ' The link manager's status takes the parametric run flag, so changing
                    ' RunParametric can change ThermalLink's status without touching the link
                    ' data.
                    Return HeatExchangerLinkManager.Status(ParametricStudyManager.RunParametric)

                Case Section.ALL_SECTIONS_IN_GROUP
                    ' Aggregates like the other sections: starts at Defined, and any app-valid
                    ' section whose status is nonzero and neither optional state marks the group
                    ' Undefined.
                    Status = Status.Defined
                    For CurrentSection As Section = Section.ParametricStudy To Section.ThermalLink
                        If GlobalDeclarations.IsAnalysisSetupSectionValidForApp(CurrentSection) Then
                            If (Me.Status(CurrentSection) <> 0 And Not Me.Status(CurrentSection) = Status.OptionalDefault And Not Me.Status(CurrentSection) = Status.OptionalUserDefined) Then Status = Status.Undefined
                        End If
                    Next CurrentSection
                    Return Status
                Case Else : Throw New ArgumentOutOfRangeException("SubSection")
            End Select

        End Function

    End Class
End Namespace
