''' <summary>
''' Constants and shared values that the program's code uses by name but that were declared
''' nowhere. Values come from what the callers compare, store or show; where the code gives no
''' evidence the value is marked as a guess.
''' </summary>
Friend Module UndeclaredConstants

    ''' <summary>Pipe end passed as Location: 1 is the inlet (as JctElevation's default), 2 the outlet.</summary>
    Friend Const LOCATION_INLET As Integer = 1
    Friend Const LOC_I As Integer = 1
    Friend Const LOC_J As Integer = 2

    ''' <summary>Zero of the Single fields it is stored in or compared with.</summary>
    Friend Const ZERO_SINGLE As Single = 0
    Friend Const Cst_zero As Single = 0

    ''' <summary>Integer false flag (read counts and file flags compare with it).</summary>
    Friend Const PR_FALSE As Integer = 0

    ''' <summary>Absolute pressure units, as the code writes them elsewhere ("psia").</summary>
    Friend Const gstrPSI_abs As String = "psia"
    Friend Const PSIA_Label As String = "psia"

    ''' <summary>Temperature units of the English (FPS) system the solver works in.</summary>
    Friend Const TemperatureUnits_FPS As String = "deg. R"

    ''' <summary>The word the program stores and shows for "no value".</summary>
    Friend Const NONE_TEXT As String = "None"
    Friend Const FILENAME_NONE As String = "None"

    ''' <summary>Caption of the program's message boxes: the application's title.</summary>
    Friend ReadOnly ARROWCAPTION As String = My.Application.Info.Title

    ''' <summary>Twips per screen pixel in Y (1440 twips to the inch).</summary>
    Friend ReadOnly Property TwipsPerPixelY As Single
        Get
            Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromHwnd(IntPtr.Zero)
                Return 1440.0F / g.DpiY
            End Using
        End Get
    End Property

    ''' <summary>Return code of ChkPipeAndJctCostDBs: 0 is no error (as its comment says).</summary>
    Friend Const NoError As Integer = 0

    ''' <summary>Position of an assigned flow junction: inflow or outflow. Guess: 0 and 1, the two values the code stores.</summary>
    Friend Const PosInflow As Integer = 0
    Friend Const PosOutflow As Integer = 1

    ''' <summary>"Yes", "No", "N/A" and "Undefined" in the output language, as the model data columns show them.</summary>
    Friend Function getYesText() As String
        Return LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Yes")
    End Function

    Friend Function getNoText() As String
        Return LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "No")
    End Function

    Friend Function getNATextNoInfo() As String
        Return LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "N/A")
    End Function

    Friend Function getUndefinedText() As String
        Return LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Undefined")
    End Function

End Module

Partial Friend Module SolveMod

    ''' <summary>Each pipe's standard and normal density (lbm/ft3), gathered by GetPipeOutputVars for standard and normal flow units and kept between calls.</summary>
    Private STPOutputArray() As Double
    Private NormOutputArray() As Double

End Module
