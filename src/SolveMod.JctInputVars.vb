' Fills a caller-supplied string array with display text for one junction input variable, one
' entry per junction position, chosen by a numeric input-type code. The Sub first settles which
' time step to read, then the range of positions to fill. For each position it calls
' GetJctIndexOrValueFromOutFile to map the position to a junction object index. A positive index
' leads to text built from that JctObj entry; otherwise the NA text is written, except for status,
' which falls back to GetSpecCondAndStatus. Option Compare Text makes string comparisons in this
' file case-insensitive.
Option Compare Text

Imports System.Math

Partial Module SolveMod
#Region "Module Level Variables"

#End Region

#Region "Get Output Procedures"

    '''''''''''''''''''''
    'Junction Output Dlg
    '''''''''''''''''''''

    Friend Sub GetJctInputVars(ByRef TempStrArray() As String, ByRef InputType As Integer, ByRef Index As Integer, Optional ByVal TimeStep As Integer = -1, Optional ByVal DataType As Integer = 0)
        'Returns an array with the inputs for ALL junctions (TempStrArray as be formatted for a text file).
        'This is for ONE selected variable being output.
        'Index = option to a single Junction (Index = JJ)
        'DataType = Output Type (see ShowScnLib): Input/Results = 0 and Basis Input = 1 (basis value even if one exists)
        Dim FirstIndex As Integer 'first object selected
        Dim LastIndex As Integer 'last object selected
        Dim DecString As String
        Dim MaxPrecisionNum As Double
        Dim JJ As Integer
        ' TempInt1 receives the junction object index from each lookup. Only values above zero are
        ' used to index JctObj; any other value means there is no object at that position.
        Dim TempInt1 As Integer
        Dim TempInt2 As Integer
        Dim TempInt3 As Integer
        Dim ModelStatus As Integer
        ' Only the status case passes this flag and TimeStep on to the lookup. Every other case
        ' asks for step 0 with the flag off.
        Dim UseFinalStepOnly As Boolean

        'Set UseFinalStepOnly
        If GlobalDeclarations.FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeSteady Then        'Set UseFinalStepOnly
            UseFinalStepOnly = False
            TimeStep = 0
        ElseIf DataType = 1 Then 'basis data
            UseFinalStepOnly = False
        Else
            UseFinalStepOnly = True
            TimeStep = GlobalDeclarations.FORMOutput.CurrentStep
        End If


        'Set First/LastIndex - if Index > 0, then only output the selected object.  If Index = -1
        'then output all of the nodes in the database even if they are
        'not currently in the network.
        If Index > 0 Then
            FirstIndex = Index
            LastIndex = Index
        ElseIf Index = -1 Then    'Output all nodes
            FirstIndex = 1
            LastIndex = MSJctOutput.NumItems
        Else
            FirstIndex = 1
            LastIndex = GlobalDeclarations.MaxJctIndex
        End If

        ' Codes with no matching branch, including the empty cases 38 and 43, leave TempStrArray
        ' unchanged.
        Select Case InputType
            Case 37     'junction type
                For JJ = FirstIndex To LastIndex
                    ' The junction type code from JctObj is turned into text through
                    ' JunctionTypeText, then passed through the language object for the junction
                    ' type group.
                    GetJctIndexOrValueFromOutFile(Index, JJ, InputType, 0, False, TempInt1, MaxPrecisionNum)
                    If TempInt1 > 0 Then
                        TempStrArray(JJ) = GlobalDeclarations.LanguageObj.GetLangString(
                        GlobalDeclarations.LangGroupEnum.langgroupJCT_TYPE,
                        ComponentData.JunctionTypeText(
                        GlobalDeclarations.JctObj(TempInt1).JctType))
                    Else : TempStrArray(JJ) = GetSpecialOutputTextNA()
                    End If
                Next JJ

            Case 38

            Case 39 'connect pipe
                ' TempInt2 is set to zero once, before the loop. The same variable is then handed
                ' to ConnectPipeText for every position.
                TempInt2 = 0
                For JJ = FirstIndex To LastIndex
                    GetJctIndexOrValueFromOutFile(Index, JJ, InputType, 0, False, TempInt1, MaxPrecisionNum)
                    If TempInt1 > 0 Then
                        TempStrArray(JJ) = ConnectPipeText(TempInt1, TempInt2)
                    Else : TempStrArray(JJ) = GetSpecialOutputTextNA()
                    End If
                Next JJ

            Case 40 'junction name
                For JJ = FirstIndex To LastIndex
                    GetJctIndexOrValueFromOutFile(Index, JJ, InputType, 0, False, TempInt1, MaxPrecisionNum)
                    If TempInt1 > 0 Then
                        TempStrArray(JJ) = GlobalDeclarations.JctObj(TempInt1).Name
                    Else : TempStrArray(JJ) = GetSpecialOutputTextNA()
                    End If
                Next JJ

            Case 41 'junction status
                Dim TempStr As String

                For JJ = FirstIndex To LastIndex
                    ' Status is the only time-dependent variable here, so it reads at the step
                    ' chosen above rather than at step 0.
                    GetJctIndexOrValueFromOutFile(Index, JJ, InputType, TimeStep, UseFinalStepOnly, TempInt1, MaxPrecisionNum)
                    If TempInt1 > 0 Then
                        ModelStatus = GlobalDeclarations.JctObj(TempInt1).ModelStatus
                    Else
                        ' With no junction object at this position, the status comes from
                        ' GetSpecCondAndStatus for this position and time step instead of the NA
                        ' text.
                        ModelStatus = GetSpecCondAndStatus(ComponentData.objtypesEnum.objtypeJct, JJ, 59, TimeStep)
                    End If
                    ' Both scJunctionClosed and scPIPEBreached map to the bare "Closed By" label,
                    ' which is completed further down. Any code not listed gives "Unavailable".
                    Select Case ModelStatus
                        Case 0 : TempStr = "Normal"
                        Case GlobalDeclarations.scPipeSysStatEnum.scUserClosed : TempStr = "Closed By User"
                        Case GlobalDeclarations.scPipeSysStatEnum.scUserOpened : TempStr = "Opened By User"
                        Case GlobalDeclarations.scPipeSysStatEnum.scJunctionClosed : TempStr = "Closed By"
                        Case GlobalDeclarations.scPipeSysStatEnum.scPIPEBreached : TempStr = "Closed By"
                        Case GlobalDeclarations.scPipeSysStatEnum.scFailedClosed : TempStr = "Failed Closed"
                        Case GlobalDeclarations.scPipeSysStatEnum.scFailedOpen : TempStr = "Failed Open"
                        Case GlobalDeclarations.scPipeSysStatEnum.scCrackedOpen : TempStr = "Cracked Open"
                        Case GlobalDeclarations.scPipeSysStatEnum.scIndent : TempStr = "Indeterminent"
                        Case GlobalDeclarations.scPipeSysStatEnum.scDeadendRelief : TempStr = "Failed - Added Pressure"
                        Case GlobalDeclarations.scPipeSysStatEnum.scDecoupled : TempStr = "PAT - Decoupled"
                        Case Else : TempStr = "Unavailable"
                    End Select
                    ' When OutputLanguage is above zero, labels are translated. Otherwise the
                    ' English text is kept. In both paths a closed status gets a suffix: the
                    ' FirstClsBy text for the object's JctClosedBy when an object exists, or
                    ' "Another Object" when it does not.
                    If GlobalDeclarations.LanguageObj.OutputLanguage > 0 Then
                        If ModelStatus = GlobalDeclarations.scPipeSysStatEnum.scJunctionClosed Or ModelStatus = GlobalDeclarations.scPipeSysStatEnum.scPIPEBreached Then
                            If TempInt1 > 0 Then
                                TempStr = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupJCT_STATUS, "Closed By") & " " & FirstClsBy(GlobalDeclarations.JctObj(TempInt1).JctClosedBy)
                            Else
                                TempStr = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupJCT_STATUS, "Closed By") & " " & GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupJCT_STATUS, "Another Object")
                            End If
                        Else
                            ' The English label set above is the key passed to the language
                            ' lookup. Renaming a label therefore changes which translation string
                            ' is requested.
                            TempStr = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupJCT_STATUS, TempStr)
                        End If
                    Else
                        If ModelStatus = GlobalDeclarations.scPipeSysStatEnum.scJunctionClosed Or ModelStatus = GlobalDeclarations.scPipeSysStatEnum.scPIPEBreached Then
                            If TempInt1 > 0 Then
                                TempStr &= " " & FirstClsBy(GlobalDeclarations.JctObj(TempInt1).JctClosedBy)
                            Else
                                TempStr &= " Another Object"
                            End If
                        End If
                    End If
                    TempStrArray(JJ) = TempStr
                Next JJ


            Case 42 'Optimization level
                For JJ = FirstIndex To LastIndex
                    GetJctIndexOrValueFromOutFile(Index, JJ, InputType, 0, False, TempInt1, MaxPrecisionNum)
                    'Get Text
                    If TempInt1 > 0 Then
                        ' A custom solver name is shown only for the discrete and dependent
                        ' design-case optimization levels. Every other level, and a missing
                        ' object, gives the NA text.
                        If GlobalDeclarations.JctObj(TempInt1).JctOptimizationLevel = GlobalDeclarations.optlevelEnum.optlevelDiscrete Then
                            TempStrArray(JJ) = GlobalDeclarations.JctObj(TempInt1).SolverCustomName
                        ElseIf GlobalDeclarations.JctObj(TempInt1).JctOptimizationLevel = GlobalDeclarations.optlevelEnum.optlevelDependentDesignCase Then
                            TempStrArray(JJ) = GlobalDeclarations.JctObj(TempInt1).SolverCustomName
                        Else
                            TempStrArray(JJ) = GetSpecialOutputTextNA()
                        End If
                    Else
                        TempStrArray(JJ) = GetSpecialOutputTextNA()
                    End If
                Next JJ

            Case 43

            Case 44 'Optimization linking
                For JJ = FirstIndex To LastIndex
                    GetJctIndexOrValueFromOutFile(Index, JJ, InputType, 0, False, TempInt1, MaxPrecisionNum)

                    If TempInt1 > 0 Then
                        If GlobalDeclarations.JctObj(TempInt1).JctOptimizationLevel = GlobalDeclarations.optlevelEnum.optlevelDiscrete Then
                            ' OptLinking is read only for discrete optimization. A value of 0
                            ' means not linked and -1 marks the basis junction. Any other value is
                            ' treated as the linked junction number. For example, 12 gives the
                            ' "Linked to" text, then " J", then 12 converted to text by
                            ' CommonStrings.ToSTR.
                            Select Case GlobalDeclarations.JctObj(TempInt1).OptLinking
                                Case 0
                                    'if optlinkung is 0 then it is not linked
                                    TempStrArray(JJ) = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Not linked")

                                Case -1
                                    'if optlinkung is basis, then it is the base junction
                                    TempStrArray(JJ) = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Basis junction")

                                Case Else
                                    'else it is linked to a basis junction
                                    TempStrArray(JJ) = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Linked to") & " J" & CommonStrings.ToSTR(GlobalDeclarations.JctObj(TempInt1).OptLinking)

                            End Select

                        ElseIf GlobalDeclarations.JctObj(TempInt1).JctOptimizationLevel = GlobalDeclarations.optlevelEnum.optlevelDependentDesignCase Then

                            ' The dependent design-case level has no basis-junction branch. Only 0
                            ' gives "Not linked"; every other value is shown after the "Dependent
                            ' Linked to" text and " J".
                            Select Case GlobalDeclarations.JctObj(TempInt1).OptLinking
                                Case 0
                                    TempStrArray(JJ) = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Not linked")
                                Case Else
                                    TempStrArray(JJ) = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Dependent Linked to") & " J" & CommonStrings.ToSTR(GlobalDeclarations.JctObj(TempInt1).OptLinking)
                            End Select

                        Else
                            ' Junctions at any optimization level other than the two above get the
                            ' NA text for linking.
                            TempStrArray(JJ) = GetSpecialOutputTextNA()
                        End If
                    Else
                        TempStrArray(JJ) = GetSpecialOutputTextNA()
                    End If

                Next JJ

            Case 68 'Laminar surge or take high viscosity into account in support calculations
                For JJ = FirstIndex To LastIndex
                    GetJctIndexOrValueFromOutFile(Index, JJ, InputType, 0, False, TempInt1, MaxPrecisionNum)
                    If TempInt1 > 0 Then
                        ' The Boolean LaminarOrNonNewtonianCorrectionWasApplied is shown as the
                        ' translated "Yes" or "No". A position with no junction object gets the NA
                        ' text instead.
                        If GlobalDeclarations.JctObj(TempInt1).LaminarOrNonNewtonianCorrectionWasApplied Then
                            TempStrArray(JJ) = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Yes")
                        Else
                            TempStrArray(JJ) = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "No")
                        End If
                    Else
                        TempStrArray(JJ) = GetSpecialOutputTextNA()
                    End If
                Next JJ


        End Select

    End Sub

#End Region

End Module
