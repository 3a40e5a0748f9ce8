''' <summary>
''' Turns integer setting codes from a pipe model into short fixed text labels. The labels cover
''' seam welds, bends, restraints, wind or wave load entries, and expansion-joint flange options.
''' Each function is a standalone Select Case with no shared state, so the functions can be called
''' in any order. Any code a function does not list falls through to "???". Unknown or corrupt input
''' therefore shows up as a visible placeholder instead of throwing.
''' </summary>
Module CaesarHelper

    ''' <summary>
    ''' Treats the code as a flag: 0 gives "no" and 1 gives "yes", while anything else, such as -1
    ''' or 2, gives "???".
    ''' </summary>
    Friend Function GetSeamWeldString(ByVal weld As Integer) As String
        Select Case weld
            Case 0 : Return "no"
            Case 1 : Return "yes"
            Case Else : Return "???"
        End Select
    End Function

#Region "Pipe Components"

    ''' <summary>
    ''' Accepts codes 0 to 2 only; for example, 1 returns "single flange" and 3 returns "???".
    ''' </summary>
    Friend Function GetBendTypeString(ByVal type As Integer) As String
        Select Case type
            Case 0 : Return "welded"
            Case 1 : Return "single flange"
            Case 2 : Return "double flange"
            Case Else : Return "???"
        End Select
    End Function

    ''' <summary>
    ''' The codes run without gaps from 1 to 62, and 0 is not one of them, so 0 returns "???". Codes
    ''' 2 to 7 are plain axis labels, and 13 to 24 repeat them signed, first all "+" then all "-".
    ''' Codes 36 to 53 repeat both groups with a "2" suffix. For example, code 20 is the eighth
    ''' signed entry and returns "+RY", while 49 is its suffixed twin "+RY2".
    ''' </summary>
    Friend Function GetRestraintTypeString(ByVal type As Integer) As String
        Select Case type
            Case 1 : Return "ANC"
            Case 2 : Return "X"
            Case 3 : Return "Y"
            Case 4 : Return "Z"
            Case 5 : Return "RX"
            Case 6 : Return "RY"
            Case 7 : Return "RZ"
            Case 8 : Return "GUI"
            Case 9 : Return "LIM"
            Case 10 : Return "XSNB"
            Case 11 : Return "YSNB"
            Case 12 : Return "ZSNB"
            Case 13 : Return "+X"
            Case 14 : Return "+Y"
            Case 15 : Return "+Z"
            Case 16 : Return "-X"
            Case 17 : Return "-Y"
            Case 18 : Return "-Z"
            Case 19 : Return "+RX"
            Case 20 : Return "+RY"
            Case 21 : Return "+RZ"
            Case 22 : Return "-RX"
            Case 23 : Return "-RY"
            Case 24 : Return "-RZ"
            Case 25 : Return "+LIM"
            Case 26 : Return "-LIM"
            Case 27 : Return "XROD"
            Case 28 : Return "YROD"
            Case 29 : Return "ZROD"
            Case 30 : Return "+XROD"
            Case 31 : Return "+YROD"
            Case 32 : Return "+ZROD"
            Case 33 : Return "-XROD"
            Case 34 : Return "-YROD"
            Case 35 : Return "-ZROD"
            Case 36 : Return "X2"
            Case 37 : Return "Y2"
            Case 38 : Return "Z2"
            Case 39 : Return "RX2"
            Case 40 : Return "RY2"
            Case 41 : Return "RZ2"
            Case 42 : Return "+X2"
            Case 43 : Return "+Y2"
            Case 44 : Return "+Z2"
            Case 45 : Return "-X2"
            Case 46 : Return "-Y2"
            Case 47 : Return "-Z2"
            Case 48 : Return "+RX2"
            Case 49 : Return "+RY2"
            Case 50 : Return "+RZ2"
            Case 51 : Return "-RX2"
            Case 52 : Return "-RY2"
            Case 53 : Return "-RZ2"
            Case 54 : Return "XSPR"
            Case 55 : Return "YSPR"
            Case 56 : Return "ZSPR"
            Case 57 : Return "+XSNB"
            Case 58 : Return "+YSNB"
            Case 59 : Return "+ZSNB"
            Case 60 : Return "-XSNB"
            Case 61 : Return "-YSNB"
            Case 62 : Return "-ZSNB"
            Case Else : Return "???"
        End Select
    End Function

    ''' <summary>
    ''' Code 2 means the entry is switched off, not a third load kind; codes outside 0 to 2 give
    ''' "???".
    ''' </summary>
    Friend Function GetWindLoadEntryTypeString(ByVal type As Integer) As String
        Select Case type
            Case 0 : Return "wind"
            Case 1 : Return "wave"
            Case 2 : Return "off"
            Case Else : Return "???"
        End Select
    End Function

#End Region

#Region "Expansion joints"

    ''' <summary>
    ''' In which direction the input goes, from the flange, to the flange or from both sides?
    ''' </summary>
    Friend Function GetFlangeFromToString(ByVal mode As Integer) As String
        ' Code 2 returns "both", meaning input applies from both sides of the flange, per the
        ' summary above.
        Select Case mode
            Case 0 : Return "from"
            Case 1 : Return "to"
            Case 2 : Return "both"
            Case Else : Return "???"
        End Select
    End Function

    ''' <summary>
    ''' Only codes 0 and 1 are listed, so 2 or higher returns "???".
    ''' </summary>
    Friend Function GetFlangeMethodString(ByVal method As Integer) As String
        Select Case method
            Case 0 : Return "PEQ"
            Case 1 : Return "ASME NC"
            Case Else : Return "???"
        End Select
    End Function

    ''' <summary>
    ''' Maps codes 0 to 2 to the way equipment limits are checked; for example, 2 returns "unity
    ''' check".
    ''' </summary>
    Friend Function GetEquipmentLimitMethodString(ByVal method As Integer) As String
        Select Case method
            Case 0 : Return "absolute"
            Case 1 : Return "SRSS"
            Case 2 : Return "unity check"
            Case Else : Return "???"
        End Select
    End Function

#End Region

End Module
