Partial Module Junction_Mod

    ' Equivalent-length tables of fittings and valves, in feet of schedule 40 steel pipe, valid
    ' for a Hazen-Williams C of 120. One column per nominal size: 1/2, 3/4, 1, 1-1/4, 1-1/2, 2,
    ' 2-1/2, 3, 3-1/2, 4, 5, 6, 8, 10 and 12 inch. -1 marks a size with no table value.
    Private ReadOnly EquivLengthTableSch40ID() As Single = {0.622, 0.824, 1.049, 1.38, 1.61, 2.067, 2.469, 3.068, 3.548, 4.026, 5.047, 6.065, 7.981, 10.02, 11.938}
    Private ReadOnly EquivLengthTableElbow45() As Single = {-1, 1, 1, 1, 2, 2, 3, 3, 3, 4, 5, 7, 9, 11, 13}
    Private ReadOnly EquivLengthTableElbow90Standard() As Single = {1, 2, 2, 3, 4, 5, 6, 7, 8, 10, 12, 14, 18, 22, 27}
    Private ReadOnly EquivLengthTableElbow90LR() As Single = {0.5, 1, 2, 2, 2, 3, 4, 5, 5, 6, 8, 9, 13, 16, 18}
    Private ReadOnly EquivLengthTableTee90Branch() As Single = {3, 4, 5, 6, 8, 10, 12, 15, 17, 20, 25, 30, 35, 50, 60}
    Private ReadOnly EquivLengthTableValveButterfly() As Single = {-1, -1, -1, -1, -1, 6, 7, 10, -1, 12, 9, 10, 12, 19, 21}
    Private ReadOnly EquivLengthTableValveGate() As Single = {-1, -1, -1, -1, -1, 1, 1, 1, 1, 2, 2, 3, 4, 5, 6}
    Private ReadOnly EquivLengthTableValveSwingCheck() As Single = {-1, -1, 5, 7, 9, 11, 14, 16, 19, 22, 27, 32, 45, 55, 65}

    ''' <summary>
    ''' Equivalent lengths in feet of an elbow type (equivLengthLossTypeElbowEnum) in a pipe of
    ''' inside diameter D inches with Hazen-Williams coefficient C. TableLength is the table value
    ''' of the nominal size nearest D; AdjustedLength is that value for the actual diameter and C.
    ''' Both are -1 where the table has no value (user type, diameter outside the table).
    ''' </summary>
    Friend Sub EquivLengthLossTypeValues_Elbows(ByVal LossType As Integer, ByVal D As Single, ByRef TableLength As Single, ByRef AdjustedLength As Single, Optional ByVal C As Single = 120)
        Select Case LossType
            Case equivLengthLossTypeElbowEnum.equivLengthLossTypeElbow45
                EquivLengthFromTable(EquivLengthTableElbow45, D, C, TableLength, AdjustedLength)
            Case equivLengthLossTypeElbowEnum.equivLengthLossTypeElbow90Standard
                EquivLengthFromTable(EquivLengthTableElbow90Standard, D, C, TableLength, AdjustedLength)
            Case equivLengthLossTypeElbowEnum.equivLengthLossTypeElbow90LR
                EquivLengthFromTable(EquivLengthTableElbow90LR, D, C, TableLength, AdjustedLength)
            Case Else
                TableLength = -1
                AdjustedLength = -1
        End Select
    End Sub

    ''' <summary>
    ''' As EquivLengthLossTypeValues_Elbows, for a tee type (equivLengthLossTypeTeeEnum).
    ''' </summary>
    Friend Sub EquivLengthLossTypeValues_Tees(ByVal LossType As Integer, ByVal D As Single, ByRef TableLength As Single, ByRef AdjustedLength As Single, Optional ByVal C As Single = 120)
        If LossType = equivLengthLossTypeTeeEnum.equivLengthLossTypeTee90Branch Then
            EquivLengthFromTable(EquivLengthTableTee90Branch, D, C, TableLength, AdjustedLength)
        Else
            TableLength = -1
            AdjustedLength = -1
        End If
    End Sub

    ''' <summary>
    ''' As EquivLengthLossTypeValues_Elbows, for a valve type (equivLengthLossTypeValveEnum).
    ''' </summary>
    Friend Sub EquivLengthLossTypeValues_Valves(ByVal LossType As Integer, ByVal D As Single, ByRef TableLength As Single, ByRef AdjustedLength As Single, Optional ByVal C As Single = 120)
        Select Case LossType
            Case equivLengthLossTypeValveEnum.equivLengthLossTypeValveButterfly
                EquivLengthFromTable(EquivLengthTableValveButterfly, D, C, TableLength, AdjustedLength)
            Case equivLengthLossTypeValveEnum.equivLengthLossTypeValveGate
                EquivLengthFromTable(EquivLengthTableValveGate, D, C, TableLength, AdjustedLength)
            Case equivLengthLossTypeValveEnum.equivLengthLossTypeValveSwingCheck
                EquivLengthFromTable(EquivLengthTableValveSwingCheck, D, C, TableLength, AdjustedLength)
            Case Else
                TableLength = -1
                AdjustedLength = -1
        End Select
    End Sub

    ''' <summary>
    ''' Picks the nominal size whose schedule 40 inside diameter is nearest D (by ratio; the end
    ''' sizes reach as far beyond as halfway to their neighbour) and returns its table length.
    ''' The adjusted length scales it by (C / 120)^1.852 for the roughness and by
    ''' (D / schedule 40 ID)^4.87 for the actual diameter, the Hazen-Williams exponents.
    ''' </summary>
    Private Sub EquivLengthFromTable(ByVal Lengths() As Single, ByVal D As Single, ByVal C As Single, ByRef TableLength As Single, ByRef AdjustedLength As Single)
        Dim IDs() As Single = EquivLengthTableSch40ID
        Dim Last As Integer = IDs.Length - 1
        Dim Nearest As Integer = 0

        TableLength = -1
        AdjustedLength = -1
        If D <= 0 Or C <= 0 Then Exit Sub
        If D < IDs(0) * Math.Sqrt(IDs(0) / IDs(1)) Or D > IDs(Last) * Math.Sqrt(IDs(Last) / IDs(Last - 1)) Then Exit Sub

        For I As Integer = 1 To Last
            If Math.Abs(Math.Log(D / IDs(I))) < Math.Abs(Math.Log(D / IDs(Nearest))) Then Nearest = I
        Next
        If Lengths(Nearest) < 0 Then Exit Sub

        TableLength = Lengths(Nearest)
        AdjustedLength = CSng(TableLength * (C / 120.0) ^ 1.852 * (D / IDs(Nearest)) ^ 4.87)
    End Sub

End Module
