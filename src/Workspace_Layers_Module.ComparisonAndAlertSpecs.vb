Option Strict Off
Option Explicit On

Imports Northwoods.Go

Partial Module Workspace_Layers_Module

#Region " SCENARIO COMPARISON SPEC "

    ''' <summary>
    ''' Defines how objects on a Scenario Comparison layer are evaluated and which criteria are used.
    ''' </summary>
    Partial Class LayerScenarioComparisonSpec


        Friend Enum ComparisonMode
            [Explicit]
            [Relative]
        End Enum


        ''' <summary>
        ''' The member order matches the field positions written by WriteToFile. Inserting a member
        ''' would shift every later field of a saved line.
        ''' </summary>
        Private Enum DataField
            ComparedScenarioIndex
            ShowDifferencesInLabels
            ShowDeletedObjects
            ComparisonType
            RelativeScenario
            RelativeScenarioIndex
            ShowFullScenario
        End Enum

        Friend Enum RelativeScenarioTypes
            Parent
            PrevSib
            NextSib
            FirstChild
            LastChild
            ' Names the code uses for which no stored value is known: numbered after the last
            ' member, so they match no value stored or compared elsewhere.
            Undefined = 5
        End Enum

#Region " FIND RELATIVE SCENARIO INFORMATION "

        ''' <summary>
        ''' Find the names and indices of each relative scenario based on the relative scenario code (parent, previous sibling, ...)
        ''' </summary>
        ''' <returns></returns>
        Friend Function GetRelativeScenarioNamesAndIndices() As Dictionary(Of RelativeScenarioTypes, Tuple(Of String, Integer))
            ' dictionary to store the name and number of each scenario
            Dim RelativeScenarios As New Dictionary(Of RelativeScenarioTypes, Tuple(Of String, Integer))
            ' This maps a scenario path to a list of paths below it. That list can include deeper
            ' descendants, so siblings and children are picked out by counting slashes.
            Dim scenarioDict As Dictionary(Of String, List(Of String)) = ScenarioMgr.GetScenarioHierarchyDictionary
            ' current scenario, e.g. gulf/current/b
            Dim curScenPath As String = ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).FullPath
            ' parent path
            Dim parentPath As String = ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).Parent


            ' now, store the Parent scenario
            If Not String.IsNullOrEmpty(parentPath) Then
                RelativeScenarios.Add(RelativeScenarioTypes.Parent, Tuple.Create(parentPath, ScenarioMgr.GetScenarioIndex(parentPath)))
            Else
                ' A missing relative is stored as ("N/A", -1). Callers test the index against 0 to
                ' know whether the relative exists.
                RelativeScenarios.Add(RelativeScenarioTypes.Parent, Tuple.Create("N/A", -1))
            End If


            ' count the number of slashes/level to the current scenario
            Dim levelToCurrentScenario As Integer = 0
            ' The depth is the number of "/" characters. For "gulf/current/b" it is 2, so siblings
            ' also have 2 slashes and children have 3.
            For Each c As Char In ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).FullPath
                If c = "/" Then
                    levelToCurrentScenario += 1
                End If
            Next


            Dim siblings As New List(Of Tuple(Of String, Integer))

            ' if the current scenario root has more than 1 child, do something (do not consider the case when the current root has just 1 child)
            If scenarioDict.ContainsKey(parentPath) AndAlso scenarioDict(parentPath).Count > 1 Then

                For Each p As String In scenarioDict(parentPath)
                    Dim newPathLevel As Integer = 0
                    For Each c As Char In p
                        If c = "/" Then
                            newPathLevel += 1
                        End If
                    Next

                    If newPathLevel = levelToCurrentScenario Then
                        ' add to siblings
                        siblings.Add(Tuple.Create(p, ScenarioMgr.GetScenarioIndex(p)))
                    End If
                Next
            End If

            ' now, use the siblings list to define the previous/next siblings
            If siblings.Count > 1 Then
                ' The order of the siblings follows the list order in the hierarchy dictionary.
                ' The first entry has no previous sibling, which also keeps siblings(i - 1) below
                ' from reading index -1.
                If siblings(0).Item1 = curScenPath Then
                    ' current scenario is the root's first child, so we can't define a previous sibling
                    RelativeScenarios.Add(RelativeScenarioTypes.PrevSib, Tuple.Create("N/A", -1))
                Else
                    ' otherwise, find the PS
                    For i = 0 To siblings.Count - 1
                        If siblings(i).Item1 = curScenPath Then
                            ' when current path is found, the previous sibling is simply the previous element in the list
                            RelativeScenarios.Add(RelativeScenarioTypes.PrevSib, siblings(i - 1))
                        End If
                    Next
                End If
            Else
                ' add an invalid relative scenario
                RelativeScenarios.Add(RelativeScenarioTypes.PrevSib, Tuple.Create("N/A", -1))
            End If

            If siblings.Count > 1 Then
                ' The last entry has no next sibling, which keeps siblings(i + 1) below inside the
                ' list.
                If siblings(siblings.Count - 1).Item1 = curScenPath Then
                    ' current scenario is the root's last child, so we can't define a next sibling
                    RelativeScenarios.Add(RelativeScenarioTypes.NextSib, Tuple.Create("N/A", -1))
                Else
                    ' otherwise, find the NS
                    For i = 0 To siblings.Count - 1
                        If siblings(i).Item1 = curScenPath Then
                            ' when current path is found, the next sibling is simply the next element in the list
                            RelativeScenarios.Add(RelativeScenarioTypes.NextSib, siblings(i + 1))
                        End If
                    Next
                End If
            Else
                ' add an invalid relative scenario
                RelativeScenarios.Add(RelativeScenarioTypes.NextSib, Tuple.Create("N/A", -1))
            End If


            ' now, store children
            ' search through the scenario hierarchy dictionary for all paths one level below the current scenario
            Dim children As New List(Of Tuple(Of String, Integer))
            ' The current path must be a key of the hierarchy dictionary, because the indexer
            ' throws if it is absent.
            If scenarioDict(curScenPath).Count > 0 Then
                For Each p As String In scenarioDict(curScenPath)
                    ' get the level
                    Dim newPathLevel As Integer = 0
                    For Each c As Char In p
                        If c = "/" Then
                            newPathLevel += 1
                        End If
                    Next

                    If newPathLevel = (levelToCurrentScenario + 1) Then
                        ' add to children
                        children.Add(Tuple.Create(p, ScenarioMgr.GetScenarioIndex(p)))
                    End If
                Next
            End If

            If children.Count > 0 Then
                RelativeScenarios.Add(RelativeScenarioTypes.FirstChild, children(0))
            Else
                RelativeScenarios.Add(RelativeScenarioTypes.FirstChild, Tuple.Create("N/A", -1))
            End If

            ' LastChild is set only when there are at least two children. With a single child,
            ' FirstChild holds it and LastChild is ("N/A", -1).
            If children.Count > 1 Then
                RelativeScenarios.Add(RelativeScenarioTypes.LastChild, children(children.Count - 1))
            Else
                RelativeScenarios.Add(RelativeScenarioTypes.LastChild, Tuple.Create("N/A", -1))
            End If

            ' finally, add an invalid scenario
            RelativeScenarios.Add(-1, Tuple.Create("N/A", -1))


            Return RelativeScenarios
        End Function

#End Region

#Region " APPLY/RESTORE COLORS AND LEGEND "

        Friend Sub RestoreStandardLayerColors()
            ' The standard layers are reapplied first, then the comparison legend is hidden, so it
            ' does not stay on the diagram.
            ApplyCurrentLayersToWorkspace()
            LBL_ScenarioComparisonLegend.Visible = False
        End Sub

        ''' <summary>
        ''' Initialize and place the legend for the scenario comparison layer.
        ''' </summary>
        ''' <remarks></remarks>
        Friend Sub LoadAndPlaceLegend()
            ' The legend object is added to the document only once. Later calls clear and rebuild
            ' its text in place.
            If Not FORMWorkspace.DiagramWS.Document.Contains(LBL_ScenarioComparisonLegend) Then
                FORMWorkspace.DiagramWS.Document.Add(LBL_ScenarioComparisonLegend)
            End If

            LBL_ScenarioComparisonLegend.ClearText()
            LBL_ScenarioComparisonLegend.Visible = True

            Dim titlePadding As New Padding(8, 12, 8, 4)
            Dim itemPadding As New Padding(8, 0, 8, 0)
            Dim myFont As Font = GlobalLayerSettings.LegendFont
            Dim myBold As Boolean = myFont.Bold


            Dim currentScenarioString As String
            If ShowFullScenarioName Then
                currentScenarioString = ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).FullPath
            Else
                currentScenarioString = ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).Name
            End If

            Dim comparedScenarioString As String
            If ShowFullScenarioName Then
                ' In relative mode the legend reads RelativeScenarioIndex, which Defined()
                ' refreshes. Defined() should run before the legend is built after the scenario
                ' tree or the current scenario changes.
                comparedScenarioString = ScenarioMgr.Scenario(If(ComparisonType = ComparisonMode.Explicit, ComparedScenarioIndex, RelativeScenarioIndex)).FullPath
            Else
                comparedScenarioString = ScenarioMgr.Scenario(If(ComparisonType = ComparisonMode.Explicit, ComparedScenarioIndex, RelativeScenarioIndex)).Name
            End If

            LBL_ScenarioComparisonLegend.AddText("Legend", GlobalLayerSettings.TitleFont, True, ContentAlignment.MiddleCenter, Color.Black, Color.Empty, itemPadding)

            LBL_ScenarioComparisonLegend.AddText(currentScenarioString & " vs. " & comparedScenarioString, myFont, myBold, ContentAlignment.MiddleLeft, Color.Black, Color.Empty, itemPadding)
            LBL_ScenarioComparisonLegend.AddText("---", myFont, myBold, ContentAlignment.MiddleLeft, Color.Black, Color.Empty, itemPadding)

            If Me.NumIdenticalObjects > 0 Then
                LBL_ScenarioComparisonLegend.AddText("No differences  ", myFont, myBold, ContentAlignment.MiddleLeft, Color.Black, Color.Gray, itemPadding)
            End If
            If Me.NumDifferentObjects > 0 Then
                LBL_ScenarioComparisonLegend.AddText("At least one difference  ", myFont, myBold, ContentAlignment.MiddleLeft, Color.Black, GlobalLayerSettings.ViolationColor, itemPadding)
            End If
            ' AddedPipeTags, AddedJctTags, MissingPipeTags and MissingJctTags have no initializer.
            ' They must be assigned while the layer is applied, before the legend is built.
            If Me.AddedPipeTags.Count + Me.AddedJctTags.Count > 0 Then
                LBL_ScenarioComparisonLegend.AddText("Objects do not exist in Compared Scenario  ", myFont, myBold, ContentAlignment.MiddleLeft, Color.Black, GlobalLayerSettings.AppliedColor, itemPadding)
            End If

            ' Deleted objects are listed only when ShowDeletedObjects is set. Each pipe entry
            ' appears as five spaces, "P" and the number, e.g. "     P12"; junctions use "J".
            If (ShowDeletedObjects And Me.MissingPipeTags.Count > 0) Or (ShowDeletedObjects And Me.MissingJctTags.Count > 0) Then
                LBL_ScenarioComparisonLegend.AddText("---", myFont, myBold, ContentAlignment.MiddleLeft, Color.Black, Color.Empty, itemPadding)
                LBL_ScenarioComparisonLegend.AddText("Objects that do not exist in Current Scenario but do exist in Compared Scenario:  ", myFont, myBold, ContentAlignment.MiddleLeft, Color.Black, Color.Empty, itemPadding)

                ' prepare list of deleted objects by number

                Dim tempTagStr As String

                For Each num As Integer In Me.MissingPipeTags
                    tempTagStr = Space(5) & "P" & num
                    LBL_ScenarioComparisonLegend.AddText(tempTagStr, myFont, myBold, ContentAlignment.MiddleLeft, Color.Black, Color.Empty, itemPadding)
                Next

                For Each num As Integer In Me.MissingJctTags
                    tempTagStr = Space(5) & "J" & num
                    LBL_ScenarioComparisonLegend.AddText(tempTagStr, myFont, myBold, ContentAlignment.MiddleLeft, Color.Black, Color.Empty, itemPadding)
                Next
            End If

            LBL_ScenarioComparisonLegend.Location = GlobalLayerSettings.SCLegendLocation

            ' A count of 1 means only the "Legend" title was added, so an otherwise empty legend
            ' is hidden instead of shown as a bare title.
            If LBL_ScenarioComparisonLegend.Count = 1 Then
                LBL_ScenarioComparisonLegend.Visible = False
            End If
        End Sub

#End Region

        Friend Function Defined() As Boolean

            Dim LayerDefined As Boolean
            ' An explicit comparison needs a positive index that is not the current scenario.
            ' Comparing a scenario with itself would show no differences, so that case stays
            ' undefined.
            If ComparisonType = ComparisonMode.Explicit And ComparedScenarioIndex > 0 AndAlso ComparedScenarioIndex <> ScenarioMgr.CurrentNumber Then
                LayerDefined = True

            ElseIf ComparisonType = ComparisonMode.Relative Then
                ' The call returns the whole dictionary, which is then indexed by
                ' RelativeScenario. Item2 is the scenario index, and -1 marks a relative that does
                ' not exist. This recomputes RelativeScenarioIndex from the current hierarchy each
                ' time, so a saved index is never trusted in relative mode.
                RelativeScenarioIndex = GetRelativeScenarioNamesAndIndices(RelativeScenario).Item2
                ' The test is greater than 0, not greater than or equal to 0, so both -1 (no such
                ' relative) and 0 leave the layer undefined.
                If RelativeScenarioIndex > 0 Then
                    LayerDefined = True
                End If

            Else
                LayerDefined = False
            End If

            ' The defined flag is pushed to the layer list icon for LayerID every time this runs,
            ' including when it is False.
            FORMMDI.WorkspaceLayers.SetSCLayersDefinedIcon(LayerID, LayerDefined)

            Return LayerDefined
        End Function

        ''' <summary>
        ''' Write all the scenario comparison layer specifications to a file.
        ''' </summary>
        ''' <param name="sb">The already-initialized StringBuilder into which lines will be written.</param>
        ''' <remarks>Calls to this function should be enclosed by a Try...Catch block.</remarks>
        Friend Sub WriteToFile(ByVal sb As System.Text.StringBuilder)
            Dim s As String = ""

            ' The fields are written in the order of the DataField enum and separated by "|". Enum
            ' values are written as their integer codes, so reordering RelativeScenarioTypes or
            ' ComparisonMode changes the meaning of saved files.
            s &= ComparedScenarioIndex
            s &= "|" & CBooleanWrite(ShowDifferencesInLabels)
            s &= "|" & CBooleanWrite(ShowDeletedObjects)
            s &= "|" & ComparisonType
            s &= "|" & RelativeScenario
            s &= "|" & RelativeScenarioIndex
            s &= "|" & CBooleanWrite(ShowFullScenarioName)

            sb.AppendLine(s)
        End Sub

    End Class

#End Region

    ''' <summary>
    ''' Specifies which Design Alerts are evaluated when a Design Alert layer is defined and how to color-code objects if the Design Alert conditions are
    ''' or are not met.
    ''' </summary>
    ''' <remarks></remarks>
    Class LayerDesignAlertSpec

        ''' <summary>
        ''' If True, color-code objects for which the selected Design Alert set is applied. If False, only color-code objects for which the condition
        ''' specified in the selected Design Alert set is violated.
        ''' </summary>
        ''' <remarks>Typically set using a reference to something in the ACCESS database.</remarks>
        Friend ShowAppliedObjs As Boolean = True

        ''' <summary>
        ''' ONLY CURRENTLY IMPLEMENTED FOR TUTORIAL EXPORT. 
        ''' If True, display the condition associated with each selected Design Alert set at each applied/violated junction.
        ''' If False, do not display the condition at each junction but only when the user hovers the mouse over the junction.
        ''' </summary>
        ''' <remarks>Set when adding objects to the layer. If set to True during object add, all labels are cleared at that point. Set to True by default.</remarks>
        Friend ShowConditionsInLabels As Boolean = True

        ''' <summary>
        ''' If True, show the object number.
        ''' </summary>
        ''' <remarks>May be changed from the Legend and Labels dialog.</remarks>
        Friend ShowObjNumbers As Boolean = True

        ''' <summary>
        ''' List of the IDs of the selected Design Alerts to be evaluated on the Design Alert layer.
        ''' </summary>
        ''' <remarks>Set when adding objects to the layer. Used to evaluate whether the layer is satisfied.</remarks>
        Friend DesignAlertSelectedIDs As New List(Of Integer)

        Public Sub New()
            ' nothing to initialize
        End Sub

        Public Sub New(ByVal BuildStr As String)
            ' A null or empty string leaves the defaults: all three flags True and no selected
            ' alerts.
            If String.IsNullOrEmpty(BuildStr) Then
                Exit Sub
            End If

            ' The expected format is three Boolean fields followed by zero or more alert set IDs,
            ' as written by WriteToFile. For example, "True|False|True|4|7" selects sets 4 and 7.
            ' A line with fewer than three fields throws IndexOutOfRangeException.
            Dim myStringArray() As String = BuildStr.Split("|"c)

            Me.ShowAppliedObjs = CBool(myStringArray(0))
            Me.ShowConditionsInLabels = CBool(myStringArray(1))
            Me.ShowObjNumbers = CBool(myStringArray(2))
            For i As Integer = 3 To myStringArray.Length - 1
                Me.DesignAlertSelectedIDs.Add(CInt(myStringArray(i)))
            Next

        End Sub

#Region " APPLY/RESTORE COLORS AND LEGEND "

        ''' <summary>
        ''' Everything starts gray so that objects no alert covers keep the "none applied/violated"
        ''' colour shown in the legend.
        ''' </summary>
        Friend Sub ApplyColors()
            Dim DAApplied As New List(Of Integer)
            Dim DAViolated As New List(Of Integer)

            ' loop through pipes, coloring all gray
            For p As Integer = 1 To GlobalDeclarations.MaxPipeIndex
                PipeObj(p).GoPipe.LayerColor = Color.Gray
            Next

            ' loop through junctions, coloring all gray
            For j As Integer = 1 To GlobalDeclarations.MaxJctIndex
                ' An icon index or rotation of -1 means the junction uses its toolbox type's user
                ' default.
                Dim myIconIndex As Integer = JctObj(j).IconIndex
                If myIconIndex = -1 Then myIconIndex = ToolboxData(JctObj(j).JctType).UserDefaultIcon
                Dim myIconRotation As Integer = JctObj(j).IconRotation
                If myIconRotation = -1 Then myIconRotation = ToolboxData(JctObj(j).JctType).UserDefaultRotation
                JctObj(j).GoJunction.Image.Image = GetJunctionIcon(JctObj(j).JctType, myIconIndex, myIconRotation, Color.Gray, False)
            Next

            ' different approach depending on whether an output is being used (if the transient solution has run and criteria were modified but not yet evaluated)
            If OutputData.IsThereOutput AndAlso (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH) And DesignAlertMgr.WasModifiedSinceLastRun Then
                For p As Integer = 1 To MaxPipeIndex
                    PipeObj(p).WSLabelFont = GlobalLayerSettings.LabelFont
                    PipeObj(p).UpdateLabel(True)
                Next

                For j As Integer = 1 To GlobalDeclarations.MaxJctIndex
                    JctObj(j).WSLabelFont = GlobalLayerSettings.LabelFont
                    JctObj(j).UpdateJctLabel(True)
                Next

                LoadAndPlaceLegend()

            Else
                ' loop through all selected design alerts, and apply the layer colors
                For Each s As Integer In Me.DesignAlertSelectedIDs

                    ' The loop stores set IDs, not indices. A result below 1 means the set no
                    ' longer resolves, and it is skipped instead of failing.
                    Dim myIndex As Integer = DesignAlertMgr.GetDAIndexFromSetID(s)

                    If myIndex < 1 Then
                        Continue For
                    End If

                    ' Only the first parameter of each set decides its object type and its hit
                    ' status.
                    Dim testAlert As DesignAlert = DesignAlertMgr.DesignAlertSet(myIndex).DesignAlertParam(1)

                    If testAlert.ObjType = objtypesEnum.objtypePipe Then
                        'loop through pipes
                        For p As Integer = 1 To MaxPipeIndex
                            Dim myNum As Integer = PipeObj(p).Number
                            If testAlert.DAHitStatusDict.ContainsKey(myNum) Then
                                ' An object counts as violated when DAHitStatus is True or a hit
                                ' time step has been recorded (anything above -1).
                                If testAlert.DAHitStatusDict(myNum).DAHitStatus OrElse testAlert.DAHitStatusDict(myNum).DAHitTimeStep > -1 Then
                                    ' if the pipe was violated or conditionally violated...
                                    DAApplied.Add(myNum)
                                    PipeObj(p).GoPipe.LayerColor = GlobalLayerSettings.ViolationColor
                                Else
                                    ' if the pipe was not violated...
                                    If ShowAppliedObjs AndAlso Not DAApplied.Contains(myNum) Then
                                        PipeObj(p).GoPipe.LayerColor = GlobalLayerSettings.AppliedColor
                                    End If
                                End If
                            End If
                        Next

                    Else
                        ' loop through junctions
                        For j As Integer = 1 To MaxJctIndex
                            Dim myNum As Integer = JctObj(j).Number
                            If testAlert.DAHitStatusDict.ContainsKey(myNum) Then
                                Dim myIconIndex As Integer = JctObj(j).IconIndex
                                If myIconIndex = -1 Then myIconIndex = ToolboxData(JctObj(j).JctType).UserDefaultIcon
                                Dim myIconRotation As Integer = JctObj(j).IconRotation
                                If myIconRotation = -1 Then myIconRotation = ToolboxData(JctObj(j).JctType).UserDefaultRotation

                                If testAlert.DAHitStatusDict(myNum).DAHitStatus OrElse testAlert.DAHitStatusDict(myNum).DAHitTimeStep > -1 Then
                                    ' if the junction was violated or conditionally violated...
                                    DAViolated.Add(myNum)
                                    JctObj(j).GoJunction.Image.Image = GetJunctionIcon(JctObj(j).JctType, myIconIndex, myIconRotation, GlobalLayerSettings.ViolationColor, False)
                                Else
                                    ' if the junction was not violated...
                                    If ShowAppliedObjs AndAlso Not DAViolated.Contains(myNum) Then
                                        JctObj(j).GoJunction.Image.Image = GetJunctionIcon(JctObj(j).JctType, myIconIndex, myIconRotation, GlobalLayerSettings.AppliedColor, False)
                                    End If
                                End If
                            End If
                        Next
                    End If

                Next

                ' Update the pipe and junction labels, and finally add the legend
                For p As Integer = 1 To MaxPipeIndex
                    PipeObj(p).WSLabelFont = GlobalLayerSettings.LabelFont
                    PipeObj(p).UpdateLabel(True)
                Next

                For j As Integer = 1 To GlobalDeclarations.MaxJctIndex
                    JctObj(j).WSLabelFont = GlobalLayerSettings.LabelFont
                    JctObj(j).UpdateJctLabel(True)
                Next

                LoadAndPlaceLegend()

                ' finally, refresh with the new object coloring
                FORMWorkspace.DiagramWS.Invalidate()
            End If

        End Sub

        Friend Sub RestoreStandardLayerColors()
            ' The standard layers are reapplied first, then the Design Alert legend is hidden.
            ApplyCurrentLayersToWorkspace()
            LBL_DesignAlertLegend.Visible = False
        End Sub

        ''' <summary>
        ''' Initialize and place the legend for the Design Alert layer.
        ''' </summary>
        ''' <remarks></remarks>
        Friend Sub LoadAndPlaceLegend()
            ' The legend object is added to the document only once. Later calls clear and rebuild
            ' its text in place.
            If Not FORMWorkspace.DiagramWS.Document.Contains(LBL_DesignAlertLegend) Then
                FORMWorkspace.DiagramWS.Document.Add(LBL_DesignAlertLegend)
            End If

            LBL_DesignAlertLegend.ClearText()
            LBL_DesignAlertLegend.Visible = True

            Dim titlePadding As New Padding(8, 12, 8, 4)
            Dim itemPadding As New Padding(8, 0, 8, 0)
            Dim myFont As Font = GlobalLayerSettings.LegendFont
            Dim myBold As Boolean = myFont.Bold

            LBL_DesignAlertLegend.AddText("Legend", GlobalLayerSettings.TitleFont, True, ContentAlignment.MiddleCenter, Color.Black, Color.Empty, itemPadding)

            ' different approach depending on whether an output is being used (if the transient solution has run and criteria were modified but not yet evaluated)
            If OutputData.IsThereOutput AndAlso (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH) And DesignAlertMgr.WasModifiedSinceLastRun Then
                LBL_DesignAlertLegend.AddText("     Note: Design Alerts were modified since the last time Output was run. Please re-run to evaluate the layer.", myFont, True, ContentAlignment.MiddleLeft, Color.Black, Color.Empty, itemPadding)

            Else
                ' Design Alert Layer Coloring
                If ShowAppliedObjs Then
                    LBL_DesignAlertLegend.AddText("No selected Design Alert applied ", myFont, myBold, ContentAlignment.MiddleLeft, Color.Black, Color.Gray, itemPadding)
                    LBL_DesignAlertLegend.AddText("At least 1 selected Design Alert applied (not violated) ", myFont, myBold, ContentAlignment.MiddleLeft, Color.Black, GlobalLayerSettings.AppliedColor, itemPadding)
                Else
                    LBL_DesignAlertLegend.AddText("No selected Design Alert violated ", myFont, myBold, ContentAlignment.MiddleLeft, Color.Black, Color.Gray, itemPadding)
                End If

                ' check if there is output
                If OutputData.IsThereOutput Then
                    LBL_DesignAlertLegend.AddText("At least 1 selected Design Alert violated ", myFont, myBold, ContentAlignment.MiddleLeft, Color.Black, GlobalLayerSettings.ViolationColor, itemPadding)

                Else
                    LBL_DesignAlertLegend.AddText("     Note: there is no Output ", myFont, True, ContentAlignment.MiddleLeft, Color.Red, Color.Empty, itemPadding)
                End If

                If DesignAlertSelectedIDs.Count > 0 Then
                    ' Design Alert Information (Name and Conditions)
                    LBL_DesignAlertLegend.AddText(" ", myFont, myBold, ContentAlignment.MiddleLeft, Color.Black, Color.Empty, itemPadding)
                    LBL_DesignAlertLegend.AddText("Design Alerts evaluated: ", myFont, myBold, ContentAlignment.MiddleLeft, Color.Black, Color.Empty, itemPadding)

                    For Each s As Integer In Me.DesignAlertSelectedIDs
                        Dim myIndex As Integer = DesignAlertMgr.GetDAIndexFromSetID(s)
                        ' A set ID that no longer resolves is left out of the legend, matching the
                        ' skip in ApplyColors.
                        If myIndex < 1 Then Continue For

                        ' show the name of the alert and the conditions
                        LBL_DesignAlertLegend.AddText(Space(5) & DesignAlertMgr.DesignAlertSet(myIndex).DASetName & " " & AddParen(DesignAlertMgr.DesignAlertSet(myIndex).DesignAlertParam(1).GetDisplayString, False), myFont, myBold, ContentAlignment.MiddleLeft, Color.Black, Color.Empty, itemPadding)
                    Next
                Else
                    LBL_DesignAlertLegend.AddText("     Note: this layer has no Design Alerts selected to be evaluated ", myFont, True, ContentAlignment.MiddleLeft, Color.Black, Color.Empty, itemPadding)
                End If
            End If

            LBL_DesignAlertLegend.Location = GlobalLayerSettings.DALegendLocation

            ' A count of 1 means only the "Legend" title line exists, and then the box is hidden.
            If LBL_DesignAlertLegend.Count = 1 Then
                LBL_DesignAlertLegend.Visible = False
            End If
        End Sub

#End Region

        Friend Function Defined() As Boolean
            ' The layer counts as defined whenever any set ID is stored, even if none of the IDs
            ' still resolves to a set.
            If DesignAlertSelectedIDs.Count > 0 Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Write all the DesignAlert layer specifications to a file.
        ''' </summary>
        ''' <param name="sb">The already-initialized StringBuilder into which lines will be written.</param>
        ''' <remarks>Calls to this function should be enclosed by a Try...Catch block.</remarks>
        Friend Sub WriteToFile(ByVal sb As System.Text.StringBuilder)
            Dim s As String = ""

            ' The Booleans are concatenated as "True"/"False", and CBool in the string constructor
            ' reads them back in that same form.
            s &= Me.ShowAppliedObjs
            s &= "|" & Me.ShowConditionsInLabels
            s &= "|" & Me.ShowObjNumbers

            For Each objNum As Integer In Me.DesignAlertSelectedIDs
                s &= "|" & objNum
            Next

            sb.AppendLine(s)
        End Sub

    End Class

    ''' <summary>
    ''' Restricts the data displayed in the LayerDisplayTextForm to the current layer objects, the selected workspace objects, or current applied objects.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Enum LayerDisplayTextSyncType
        'no items selected
        CurrentAppliedObjects
        'empty selection
        CurrentSelectedParameters
        'current layer
        CurrentLayerObjects
        'selection in workspace
        SelectedWorkspaceObjects
    End Enum

    ''' <summary>
    ''' Is the parameter available for all objects on the layer, or just some?
    ''' </summary>
    ''' <remarks>If a parameter is defined for an object's type group but not for a specific type,
    ''' the parameter is valid for the type group but not for all types.</remarks>
    Friend Enum ParamValidEnum
        ''' <summary>
        ''' The parameter is available for at least one object on the layer.
        ''' </summary>
        ''' <remarks></remarks>
        ParamValid = 1
        ''' <summary>
        ''' When applied to the current layer, the parameter is not available for any objects on the layer.
        ''' </summary>
        ''' <remarks></remarks>
        ParamInvalid = 2
        ''' <summary>
        ''' When applied to all objects, the parameter is not available for the current layer objects because they are not members of the same class.
        ''' </summary>
        ''' <remarks></remarks>
        GroupInvalid = 3
    End Enum

    ''' <summary>
    ''' General classification for layer objects. 
    ''' </summary>
    ''' <remarks></remarks>
    Friend Enum LayerCategoryEnum
        [Standard]
        [ColorResultsAnimations]
        [ScenarioComparison]
        [Folder]
        [DesignAlert]
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        ParameterText = 5
        [Default] = 6
        Advanced = 7
        Sensitivity = 8
        DataArea = 9
        AllObjects = 10
        DisplayText = 11
    End Enum


    Friend Enum LayersImportItems
        ''' <summary>
        ''' The values start at 1, so 0 is not a valid import item.
        ''' </summary>
        Numbers = 1
        Names = 2
        Sizes = 3
        Schedules = 4
        Styles = 5
    End Enum

End Module
