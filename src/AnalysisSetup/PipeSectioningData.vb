' Holds the pipe sectioning part of the analysis setup as a DataSection subclass, answering the
' copy, comparison, difference-report, transfer and status calls that the base type defines. Each
' method that takes another section first casts it with TryCast, so a section of a different type
' (or Nothing) fails the same-type check. Status reports each pipe subsection as optional with
' defaults and folds the subsections valid for the app into one group status.
Option Explicit On
Option Strict On

Namespace AnalysisSetup

    Friend Class PipeSectioningData
        Inherits DataSection


        Friend Sub SyncInternalData()

        End Sub

        Friend Sub ForceResection()

        End Sub

        Friend Sub ResizeOutputStations()

        End Sub

        Friend Overrides Sub CopyMeFrom(ByVal SectioningDataIn As DataSection, Optional ByVal SubSection As Section = Section.ALL_SECTIONS_IN_GROUP)

            ' TryCast gives Nothing rather than throwing when the incoming section is another
            ' DataSection type.
            Dim SecDataIn As PipeSectioningData = TryCast(SectioningDataIn, PipeSectioningData)

            If SecDataIn IsNot Nothing Then   'is same type of section data

            End If

            Exit Sub

        End Sub

        ''' <summary>
        ''' Returns False only when the other section is not a PipeSectioningData, including
        ''' Nothing; every same-type section is reported equivalent.
        ''' </summary>
        Friend Overrides Function IsEquivalentTo(ByVal SectioningDataIn As DataSection, Optional ByVal SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As Boolean

            Dim SecDataIn As PipeSectioningData = TryCast(SectioningDataIn, PipeSectioningData)

            If SecDataIn IsNot Nothing Then   'is same type of section data
                With SecDataIn

                End With
            Else
                Return False
            End If

            Return True

        End Function

        Friend Overrides Function GetMyDifferencesListRelativeTo(ByVal SectioningDataIn As DataSection, Optional ByVal SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As System.Text.StringBuilder

            Dim sb As New System.Text.StringBuilder
            Dim SecDataIn As PipeSectioningData = TryCast(SectioningDataIn, PipeSectioningData)

            If SecDataIn IsNot Nothing Then   'is same type of section data
                With SecDataIn

                End With
            End If

            ' Non-empty text gets a leading newline unless it already contains "Advanced Options".
            If sb.Length > 0 And sb.ToString.Contains("Advanced Options") = False Then sb.Insert(0, ControlChars.NewLine)

            Return sb

        End Function

        Friend Overrides Sub TransferDataToExternalObjects(Optional ByVal SubSection As Section = Section.ALL_SECTIONS_IN_GROUP)

            Exit Sub

        End Sub

        Friend Overrides Function Status(Optional ByVal SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As Status

            Select Case SubSection
                Case Section.PipeSectioning
                    ' Steady and other analysis types both yield OptionalDefault here.
                    If FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeSteady Then
                        Return Status.OptionalDefault
                    Else
                        Return Status.OptionalDefault
                    End If

                Case Section.OutputStations, Section.OutputJunctions
                    Return Status.OptionalDefault

                Case Section.ALL_SECTIONS_IN_GROUP
                    ' The group starts as Defined and becomes Undefined if any app-valid
                    ' subsection reports something other than Defined, OptionalDefault or
                    ' OptionalUserDefined; PipeSectioning, OutputStations and OutputJunctions each
                    ' return OptionalDefault, so they keep it Defined.
                    Dim GroupStatus As Status = Status.Defined
                    ' Walks the enum values from PipeSectioning up to 15, calling Status
                    ' recursively for each one.
                    For qSubSection As Section = Section.PipeSectioning To CType(15, Section)
                        If GlobalDeclarations.IsAnalysisSetupSectionValidForApp(qSubSection) Then
                            If (Status(qSubSection) <> Status.Defined And Status(qSubSection) <> Status.OptionalDefault And Status(qSubSection) <> Status.OptionalUserDefined) Then GroupStatus = Status.Undefined
                        End If
                    Next
                    Return GroupStatus

            End Select

        End Function

        Private Function SectioningStatus_xStream() As Status
            Return Status.Defined
        End Function

    End Class

End Namespace
