''' <summary>
''' Holds one link between two junctions, identified by FathomJctTag and ArrowJctTag, along with
''' their display names, a LinkID, a version and a validity flag. BuildData writes the fields as one
''' comma-joined line, and ParseData reads them back in the same order, so the two must be changed
''' together. CopyMeFrom copies every field, while IsEquivalentTo compares only the numeric ones.
''' </summary>
Public Class HeatExchangerLink
    Friend Version As Integer
    Friend LinkID As Integer

    Friend FathomJctTag As Integer
    Friend ArrowJctTag As Integer
    Friend FathomJctName As String
    Friend ArrowJctName As String

    Friend isLinkValid As Boolean

    Public Sub New()
    End Sub

    Friend Function BuildData() As String

        Dim S As New Text.StringBuilder
        ' Field order is Version, LinkID, FathomJctTag, FathomJctName, ArrowJctTag, ArrowJctName,
        ' isLinkValid. For example, a line reads 1,3,12,J12 (Pump),5,HX5,True, with the flag
        ' written by Boolean.ToString.
        S.Append(Me.Version.ToString)
        S.Append("," & LinkID.ToString())
        S.Append("," & FathomJctTag.ToString())
        S.Append("," & FathomJctName)
        S.Append("," & ArrowJctTag.ToString())
        S.Append("," & ArrowJctName)
        S.Append("," & isLinkValid.ToString())
        Return S.ToString

    End Function

    Friend Sub ParseData(ByRef DataString As String)
        '----------------------------------------------------------------------------
        '     Purpose -
        '         Parses a string of input data and stores the data in applicable
        '         variables.

        '     Parameters -
        '         DataString: The string of input data to be parsed, a list of
        '                     values separated by commas.

        '     Date last revised -
        '         January 24, 2006
        '----------------------------------------------------------------------------

        Dim VariantType As Integer = 0
        Dim LenData As Integer, IsPresent As Integer
        ' The same LenData, starting at 1, is passed to each read in field order. The sequence of
        ' calls below must therefore mirror the order of the appends in BuildData.
        LenData = 1

        GetIntegerData(DataString, LenData, VariantType, Version, IsPresent)
        GetIntegerData(DataString, LenData, VariantType, LinkID, IsPresent)
        GetIntegerData(DataString, LenData, VariantType, FathomJctTag, IsPresent)
        GetStringData(DataString, LenData, VariantType, FathomJctName, IsPresent, True)
        GetIntegerData(DataString, LenData, VariantType, ArrowJctTag, IsPresent)
        GetStringData(DataString, LenData, VariantType, ArrowJctName, IsPresent, True)
        Dim ValidText As String = ""
        GetStringData(DataString, LenData, VariantType, ValidText, IsPresent, True)
        ' The validity flag is read as text like the names and only then converted by CBoolean.
        isLinkValid = CBoolean(ValidText)

    End Sub

    Friend Sub CopyMeFrom(ByVal OtherLink As HeatExchangerLink)
        With OtherLink
            Me.Version = .Version
            Me.LinkID = .LinkID

            Me.FathomJctTag = .FathomJctTag
            Me.FathomJctName = .FathomJctName
            Me.ArrowJctTag = .ArrowJctTag
            Me.ArrowJctName = .ArrowJctName
            Me.isLinkValid = .isLinkValid

        End With
    End Sub

    Friend Function IsEquivalentTo(ByVal OtherLink As HeatExchangerLink) As Boolean
        ' Names and isLinkValid are not compared, so two links that differ only in those count as
        ' equivalent.
        If Me.LinkID <> OtherLink.LinkID Then Return False
        If Me.FathomJctTag <> OtherLink.FathomJctTag Then Return False
        If Me.ArrowJctTag <> OtherLink.ArrowJctTag Then Return False
        If Me.Version <> OtherLink.Version Then Return False

        Return True
    End Function
End Class
