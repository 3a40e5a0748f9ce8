Imports System.Text
Namespace AnalysisSetup
''' <summary>
''' Implementers can provide cannonical member function implementations for CopyMeFrom and IsEquivalentTo based on reflection
''' </summary>
Friend MustInherit Class DataSection
	''' <summary>
	''' Sets member variable values to those in AnalysisSetupDataIn 
	''' For sections not contained within the AnalysisSetupDataIn, the approparate member variables remains unchanged
	''' </summary>
	''' <param name="DataSection">A source AnalysisSetupSectionData to be copied</param>
	''' <remarks></remarks>
	Friend MustOverride Sub CopyMeFrom(DataSection As DataSection, Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP)
	''' <summary>
	''' Returns True if all values in the sections of AnalysisSetupDataIn equal to the values of AnalysisSetupDataIn
	''' </summary>
	''' <param name="DataSection">AnalysisSetupSectionData to be compared</param>
	''' <returns></returns>
	Friend MustOverride Function IsEquivalentTo(DataSection As DataSection, Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As Boolean
	''' <summary>
	''' Returns an empty builder when nothing differs within SubSection.
	''' </summary>
	Friend MustOverride Function GetMyDifferencesListRelativeTo(DataSection As DataSection, Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As StringBuilder
	Friend MustOverride Sub TransferDataToExternalObjects(Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP)
	''' <summary>
	''' Group-level callers pass ALL_SECTIONS_IN_GROUP and treat OptionalDefault and
	''' OptionalUserDefined as defined.
	''' </summary>
	Friend MustOverride Function Status(Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As Status
	''' <summary>
	''' For example, ("GSC Enabled", "False", "True") gives: GSC Enabled changed from 'False' to
	''' 'True'.
	''' </summary>
	Friend Shared Function GetDifferenceStringForInput(ByVal InputName As String, ByVal OldValue As String, ByVal NewValue As String) As String
		Return InputName & " changed from '" & OldValue & "' to '" & NewValue & "'"
	End Function

End Class
End namespace
