' Records the legs that make up one loop in two parallel 1-based arrays, leg index and starting
' endpoint. AddLeg grows them by one slot per call, ClearAllLegs empties them, and slot 0 is never
' filled. Queries search these arrays linearly: CheckLoop tests whether a set of legs all belong
' to the loop, and LegPositionInLoop finds a leg's slot. LoopType and PressureJctIndex are not set
' by this class; here they are only read for debug output.
Option Strict Off
Option Explicit On
Friend Class Loop_Cls

    Private mvarNumLegs As Integer
    Private mvarLegIndex() As Integer
    Private mvarLegStartEndpoint() As Integer
    Friend PressureJctIndex As Integer
    Friend LoopType As looptypeEnum
    Friend Enum looptypeEnum
        looptypeNotIsolated = 0
        looptypeSetPressure = 1
        looptypeCalcPressure = 2
        looptypeNoPressure = 3
    End Enum

    Friend Sub AddLeg(ByRef LegIndex As Integer, ByRef StartingPoint As Integer)

        If EXE_Mode Then On Error GoTo ErrHandler

        ' ReDim Preserve copies both arrays for each added leg. Duplicates are not rejected, and
        ' LegPositionInLoop then finds the first one.
        mvarNumLegs = mvarNumLegs + 1
        ReDim Preserve mvarLegIndex(mvarNumLegs)
        ReDim Preserve mvarLegStartEndpoint(mvarNumLegs)
        mvarLegIndex(mvarNumLegs) = LegIndex
        mvarLegStartEndpoint(mvarNumLegs) = StartingPoint

        Exit Sub

' In EXE_Mode, errors here are swallowed without a message.
ErrHandler:
    End Sub

    ''' <summary>
    ''' Returns True only when every one of CheckLegs(1 to NumCheckLegs) is among the loop's legs,
    ''' stopping at the first missing one. Extra loop legs do not matter, and NumCheckLegs 0 gives
    ''' False. E.g. loop legs 4, 7, 9 with CheckLegs 7, 9 give True; with 7, 8 they give False.
    ''' </summary>
    Friend Function CheckLoop(ByRef NumCheckLegs As Integer, ByRef CheckLegs() As Integer) As Boolean

        If EXE_Mode Then On Error GoTo ErrHandler

        Dim ILeg, IType As Integer
        CheckLoop = False
        For ILeg = 1 To NumCheckLegs
            CheckLoop = False
            For IType = 1 To mvarNumLegs
                If mvarLegIndex(IType) = CheckLegs(ILeg) Then
                    CheckLoop = True
                    Exit For
                End If
            Next IType
            If Not CheckLoop Then
                Exit For
            End If
        Next ILeg

        Exit Function

ErrHandler:
        MsgBox("Program error in Loop_Cls.CheckLoop." & vbCrLf & vbCrLf & "Error number = " & ErrorToString(), MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "Program Error")
    End Function

    Friend Sub ClearAllLegs()
        mvarNumLegs = 0
        ' Both arrays keep a single unused slot 0, so the 1-based indexing stays valid.
        ReDim mvarLegIndex(mvarNumLegs)
        ReDim mvarLegStartEndpoint(mvarNumLegs)
    End Sub

    Friend Sub dbgPrintLoopInfo(Optional ByRef IncludeFullLegInfo As Boolean = False)

        ' Nothing is printed for a loop that is not isolated, so the first case below is never
        ' reached.
        If LoopType = looptypeEnum.looptypeNotIsolated Then Exit Sub

        Select Case LoopType
            Case looptypeEnum.looptypeNotIsolated : Debug.Print("Loop Type = Not Isolated")
            Case looptypeEnum.looptypeSetPressure : Debug.Print("Loop Type = Set Pressure")
            Case looptypeEnum.looptypeCalcPressure : Debug.Print("Loop Type = Calc Pressure")
            Case looptypeEnum.looptypeNoPressure : Debug.Print("Loop Type = No Pressure")
        End Select
        Debug.Print("PressJctIndex = " & ToSTR(PressureJctIndex))
        Debug.Print("NumLegs = " & mvarNumLegs)

    End Sub

    Friend Function LegPositionInLoop(ByRef CheckLegIndex As Integer) As Integer
        Dim ILeg As Integer
        ' False converts to 0, so a result of 0 means the leg is not in the loop.
        LegPositionInLoop = False
        For ILeg = 1 To mvarNumLegs
            If CheckLegIndex = mvarLegIndex(ILeg) Then
                LegPositionInLoop = ILeg
                Exit For
            End If
        Next ILeg
    End Function

    Friend ReadOnly Property LegIndex(ByVal ArrayIndex As Integer) As Integer
        Get
            ' Out-of-range positions, including 0, return 0.
            If ArrayIndex > 0 And ArrayIndex <= mvarNumLegs Then
                LegIndex = mvarLegIndex(ArrayIndex)
            End If
        End Get
    End Property

    Friend ReadOnly Property StartingEndpoint(ByVal ArrayIndex As Integer) As Integer
        Get
            ' Out-of-range positions, including 0, return 0.
            If ArrayIndex > 0 And ArrayIndex <= mvarNumLegs Then
                StartingEndpoint = mvarLegStartEndpoint(ArrayIndex)
            End If
        End Get
    End Property

    Friend ReadOnly Property NumLegs() As Integer
        Get
            NumLegs = mvarNumLegs
        End Get
    End Property


End Class
