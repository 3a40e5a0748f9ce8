' Writes a plain-text summary of cost settings into a list box. The fixed energy cost line comes
' first. When full cost information is requested, the distinct cost library descriptions from
' every unique pipe and every junction are gathered into parallel arrays. Each description is then
' listed with its file name and, for pipe-type databases, any non-unit multipliers and scale-table
' notes. A second routine prints solver leg and junction results to the debug output.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Diagnostics

Partial Module SolveMod

    ''' <summary>
    ''' Appends to whatever the list box already holds and never clears its items. Output order is
    ''' the energy cost line, a blank line, the heading, then libraries in the order they were first
    ''' met: pipes before junctions.
    ''' </summary>
    Friend Sub DispGenCostInfo(ByRef List1 As System.Windows.Forms.ListBox)

        Dim i, j, k As Integer
        Dim DBDesc As String
        Dim NumCostComps As Integer
        ' These three arrays run in parallel and are 1-based, so entry i of each describes the
        ' same library. Each ReDim Preserve grows all three together, and index 0 is never filled.
        Dim DBDescArray(), FileNameArray() As String
        Dim DBIndexArray() As Integer
        Dim c As globalmultEnum
        Dim FoundIt As Boolean

        Dim UPipe As UniquePipe

        ' Windows Forms does not allow Items.Add while a DataSource is bound, so the binding is
        ' cleared first. This happens only for RENVEVIAListBox; other list boxes are used as
        ' passed.
        If TypeOf List1 Is RENVEVIAListBox Then List1.DataSource = Nothing

        ' With no cost or sizing level, the routine adds nothing beyond clearing the binding
        ' above.
        If CostOrSizingLevel() = optlevelEnum.optlevelNone Then GoTo BypassAll

        With CostSettings

            ' The Else branch is empty, so other energy cost sources write no energy cost line.
            If .EnergyCostSource = costsourceEnum.costsourceValue Then

                List1.Items.Add("")

                List1.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "Fixed Energy Cost") _
                                & " = " & CStr(.EnergyCostValue) & " " & .EnergyCostUnits & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "per") _
                                & " " & .EnergyCostPerUnits)

            Else

            End If

        End With

        If ShowFullCostInfo() Then

            ' NumCostComps is both the library count and the upper bound of the arrays. While it
            ' is zero the arrays are unallocated, but each search loop runs 1 To 0 and never
            ' indexes them.
            NumCostComps = 0

            With ComponentData.UniquePipeSet

                For j = 1 To .NumUniquePipes

                    UPipe = .UniquePipe(j)

                    With UPipe
                        For k = 1 To .NumCostItems

                            ' Duplicates are detected by description alone, and Option Compare
                            ' Text makes the match case-insensitive. For example, a "Steel" item
                            ' seen first and a "STEEL" item later give one entry, which keeps the
                            ' first item's file name and database index.
                            DBDesc = .CostItem(k).CostDBDesc
                            FoundIt = False
                            For i = 1 To NumCostComps
                                If DBDescArray(i) = DBDesc Then
                                    FoundIt = True
                                    Exit For
                                End If
                            Next i

                            If Not FoundIt Then

                                NumCostComps = NumCostComps + 1

                                ReDim Preserve DBDescArray(NumCostComps)
                                ReDim Preserve FileNameArray(NumCostComps)
                                ReDim Preserve DBIndexArray(NumCostComps)

                                DBDescArray(NumCostComps) = DBDesc
                                FileNameArray(NumCostComps) = .CostItem(k).CostFileName
                                DBIndexArray(NumCostComps) = .CostItem(k).CostDBIndex

                            End If
                        Next k
                    End With
                Next j

            End With

            For j = 1 To MaxJctIndex

                With JctObj(j)
                    For k = 1 To .NumCostItems

                        DBDesc = .CostItem(k).CostDBDesc
                        ' Only junction descriptions are trimmed before comparison; pipe
                        ' descriptions are stored as read.
                        DBDesc = Trim(DBDesc)

                        ' Marking this description as found keeps it out of the library list.
                        If DBDesc = "Fixed Energy Cost" Then
                            FoundIt = True

                        Else

                            FoundIt = False

                            For i = 1 To NumCostComps
                                If DBDescArray(i) = DBDesc Then
                                    FoundIt = True
                                    Exit For
                                End If
                            Next i

                        End If

                        If Not FoundIt Then

                            NumCostComps = NumCostComps + 1

                            ReDim Preserve DBDescArray(NumCostComps)
                            ReDim Preserve FileNameArray(NumCostComps)
                            ReDim Preserve DBIndexArray(NumCostComps)

                            DBDescArray(NumCostComps) = DBDesc
                            FileNameArray(NumCostComps) = .CostItem(k).CostFileName
                            DBIndexArray(NumCostComps) = .CostItem(k).CostDBIndex

                        End If
                    Next k
                End With

            Next j

            With List1
                .Items.Add("")
                .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "The following cost libraries were used") & ":")

                For i = 1 To NumCostComps

                    ' A database index above zero links the entry to a ComponentData database
                    ' object. Otherwise only the description is printed, indented 10 spaces.
                    If DBIndexArray(i) > 0 Then
                        .Items.Add("".PadLeft(10) & DBDescArray(i) & "    (" & FileNameArray(i) & ")")
                        With ComponentData.DatabaseObj(DBIndexArray(i))

                            If .DBCategory = Database.dbCategEnum.cmPipe _
                            Or .DBCategory = Database.dbCategEnum.cmPipeWorkmanshipCost Then

                                ' Loops from the pipe material multiplier up to the database's
                                ' multiplier count cast to the enum. Only multipliers differing
                                ' from 1 are printed, each indented 15 spaces under its library.
                                For c = globalmultEnum.globalmultPipeMaterial To CType(.NumUserCostMultipliers, globalmultEnum)
                                    If .UserCostMultiplier(c) <> 1 Then
                                        List1.Items.Add("".PadLeft(15) & ComponentData.PipeCostDatabase.GetGlobalMultiplierHeader(CInteger(c), True) _
                                                   & " = " & ToSTR(.UserCostMultiplier(c)))
                                    End If
                                Next c

                                ' A flag value of exactly 1 triggers the discrete-cost note; any
                                ' other value prints nothing.
                                If .GetScaleTableFlag(scaletableEnum.scaletablePower) = 1 Then
                                    List1.Items.Add("".PadLeft(15) & "Some or All Pump power scale tables set to use the next higher cost (discrete costs).")
                                End If

                                If .GetScaleTableFlag(scaletableEnum.scaletableCv) = 1 Then
                                    List1.Items.Add("".PadLeft(15) & "Some or All Control valve CV scale tables set to use the next higher cost (discrete costs).")
                                End If

                            End If
                        End With
                    Else
                        .Items.Add("".PadLeft(10) & DBDescArray(i))
                    End If

                Next i

            End With

        End If

BypassAll:


    End Sub

    ''' <summary>
    ''' Prints each solver leg's flow, resistance and choke resistance to the debug output. Then,
    ''' for each equation, it prints the stagnation pressure, temperature and enthalpy of that
    ''' equation's junction.
    ''' </summary>
    Private Sub DbgDisplayCurrentResults()

        Dim LegNum, n, JctIndex As Integer

        Dim SLegObj As SolverLegObject

        For LegNum = 1 To NumSolverLegObjs

            SLegObj = SolverLegObj(LegNum)

            With SLegObj

                Debug.Print("Leg = " & ToSTR(LegNum) & ": Flow = " & ToSTR(.FlowLeg) _
                & ", R = " & ToSTR(.RLeg) & ", RChoke = " & ToSTR(.RLegChoke))

            End With
        Next

        For n = 1 To NEQNS

            ' JctNumOfEqn maps an equation number to a junction index. Only junctions that own an
            ' equation are printed, in equation order rather than junction order.
            JctIndex = JctNumOfEqn(n)

            With JctObj(JctIndex)

                Debug.Print("Jct Number= " & ToSTR(.Number) _
                    & ": Po = " & ToSTR(.OutputPressureStag) _
                    & ", To = " & ToSTR(.OutputTemperatureStag) _
                    & ", Ho = " & ToSTR(.OutputEnthalpyStag))

            End With
        Next

        For LegNum = 1 To NumSolverLegObjs

            SLegObj = SolverLegObj(LegNum)

            With SLegObj

            End With
        Next


        For n = 1 To NEQNS

            JctIndex = JctNumOfEqn(n)

        Next

    End Sub

End Module
