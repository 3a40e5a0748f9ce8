' Provides a diagram text item tied to a tree node that shows either a one-line link back to its
' parent node or a two-column table of facts about that node. SetDetails fills DetailStrings once,
' choosing its source by the node's type: global optimisation and cost settings, pipe and junction
' pop-up text, candidate sets, constraint sets, or a cost database that FillSummaryTree loads into
' a hidden TreeView and TreeviewToString flattens. Entries use "<:>" to separate a key from its
' value, and an entry that starts with "<:>" is a value-only row under the row above it. Paint,
' DrawDetailText and GetToolTip all read that format, so SetDetails has to run before the item is
' drawn; it also sets DetailHeight from the measured text.
Imports Northwoods.Go
Imports System.Drawing.Drawing2D
''' <summary>
''' A GoText whose behaviour is fixed at construction by IsParentConnection. When it is True, the
''' item draws a clickable link label and selects the parent node on click. When it is False, it
''' draws the DetailStrings table and shows it as a tooltip.
''' </summary>
Friend Class DiagramTreeNodeDetailItem
    Inherits GoText
#Region "Parameters"

    ''' <summary>
    ''' Gets or Sets the Parent DiagramTreeNode
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property ParentDiagramTreeNode As DiagramTreeNode
    ''' <summary>
    ''' Reference to DiagramTreeview - useful for checking state of triple A
    ''' </summary>
    ''' <remarks></remarks>
    Private DiaTreeView As DiagramTreeView
    ''' <summary>
    ''' Bool - If true - then parent connection detailitem
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property IsParentConnection As Boolean

    ''' <summary>
    ''' Each entry is "key&lt;:&gt;value", "&lt;:&gt;value" for a value-only row, or plain text,
    ''' which is drawn in the key column with no value. Blank and Nothing entries are skipped when
    ''' drawing.
    ''' </summary>
    Friend Property DetailStrings As New List(Of String)
    ''' <summary>
    ''' Stays 0 until SetDetails runs. SetDetails then sets it to the measured height of all detail
    ''' lines plus 8, with a floor of 24.
    ''' </summary>
    Friend Property DetailHeight As Single = 0
    Friend Property ParentConnectionNodeHeight As Single = 18

#End Region
#Region "Construction"
    ''' <summary>
    ''' The view passed in is stored in a DiagramTreeView field, so it has to be a DiagramTreeView.
    ''' OnSingleClick later reaches the document through it.
    ''' </summary>
    Public Sub New(node As DiagramTreeNode, Vw As GoView, bIsParentConnection As Boolean)
        ParentDiagramTreeNode = node
        DiaTreeView = Vw
        IsParentConnection = bIsParentConnection
    End Sub


#End Region

#Region "Name Functions"
    ''' <summary>
    ''' Maps the enum to a fixed English label, with NA mapped to an empty string. A value outside
    ''' the four cases leaves the function's return variable unassigned, so the result is Nothing.
    ''' </summary>
    Private Function GetParamLocationText(ByRef ParamLocation As ParamLocationEnum) As String
        Select Case ParamLocation
            Case ParamLocationEnum.NA
                GetParamLocationText = ""
            Case ParamLocationEnum.Inlet
                GetParamLocationText = "Inlet"
            Case ParamLocationEnum.Outlet
                GetParamLocationText = "Outlet"
            Case ParamLocationEnum.Overall
                GetParamLocationText = "Overall"
        End Select
        Return GetParamLocationText
    End Function
#End Region

#Region "Fill DetailString"


    ''' <summary>
    ''' Fills DetailStrings with the details of the parent tree node
    ''' </summary>
    ''' <remarks>
    ''' Action      Create a list of name-value pairs for the parent tree node
    ''' Assumptions DetailStrings is only filled once
    ''' </remarks>
    Public Sub SetDetails()

        ' Acts as the fill-once guard. If a node type produces no strings, Count stays 0, so the
        ' next call repeats the whole lookup.
        If DetailStrings.Count = 0 Then
            Try
                ' Every branch appends to DetailStrings. Types not listed, and the root and group
                ' types marked "do nothing", leave it empty.
                Select Case ParentDiagramTreeNode.TreeNodeType
                    Case DiagramTreeNodeTypeEnum.TreenodeTypeNone
                        'do nothing
                    Case DiagramTreeNodeTypeEnum.TreeNodeTypeRootSizeCostAssign
                        'do nothing
                    Case DiagramTreeNodeTypeEnum.TreeNodeTypeRootCandidateSets
                        'do nothing
                    Case DiagramTreeNodeTypeEnum.TreeNodeTypeRootDesignRequirements
                        'do nothing
                    Case DiagramTreeNodeTypeEnum.TreeNodeTypeRootAssignedCostDatabases
                        'do nothing
                    Case DiagramTreeNodeTypeEnum.TreeNodeTypeRootGeneralInfo
                        ' The ListBox is never shown. It serves only as a line collector, because
                        ' DispGenOptInfo and DispGenCostInfo write their output into a ListBox.
                        Dim gListbox As New ListBox

                        Try
                            ' Each display routine is wrapped in its own Try, so a failure in the
                            ' optimisation lines does not stop the cost lines from being gathered.
                            DispGenOptInfo(gListbox)
                        Catch ex As Exception
                            'do nothing
                        End Try

                        Try
                            DispGenCostInfo(gListbox)
                        Catch ex As Exception
                            'do nothing
                        End Try

                        ' Those routines emit blank items as spacers, and those are dropped here.
                        ' Each remaining item has every "=" turned into the key/value marker, so
                        ' "Sizing Type = X" becomes "Sizing Type <:> X".
                        For Each s As String In gListbox.Items
                            If s.Trim = "" Then
                            Else
                                DetailStrings.Add(s.Replace("=", "<:>"))
                            End If
                        Next
                        Select Case OptimizationData.ObjectiveCategory
                            Case optobjCategoryEnum.optobjCatEngineering
                                'do nothing
                            Case optobjCategoryEnum.optobjCatMonetary
                                'do nothing
                            Case optobjCategoryEnum.optobjCatNonMonetary
                                'do nothing
                            Case Else
                                'do nothing
                        End Select
                        Select Case OptimizationData.OptimizeLevel
                            Case optlevelEnum.optlevelContinous
                                'do nothing
                            Case optlevelEnum.optlevelCostInObjective
                                'do nothing
                            Case optlevelEnum.optlevelCostReportOnly
                                'do nothing
                            Case optlevelEnum.optlevelDependentDesignCase
                                'do nothing
                            Case optlevelEnum.optlevelDiscrete
                                'do nothing
                            Case optlevelEnum.optlevelJctNA
                                'do nothing
                            Case Else

                        End Select
                    Case DiagramTreeNodeTypeEnum.TreeNodeTypeCommonSizeGroup
                        'do nothing
                    Case DiagramTreeNodeTypeEnum.TreeNodeTypeCommonSizeGroups
                        'do nothing
                    Case DiagramTreeNodeTypeEnum.TreeNodeTypeCandidateSet

                        ' The node key is taken as a numeric candidate-set index. A non-numeric
                        ' key makes CInt throw, and the outer Catch then records the message as a
                        ' detail line.
                        Dim details As String = GetCandidateSetDetails(CInt(ParentDiagramTreeNode.Key))
                        If details.Trim = "" Then
                            'do nothing
                        Else
                            Dim ssDetails() As String
                            Dim i As Integer
                            ' Splitting on CRLF with empty entries removed means the trailing line
                            ' break of each line adds no blank entry.
                            ssDetails = details.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
                            For i = 0 To ssDetails.Length - 1
                                Dim detail As String = ssDetails(i)
                                DetailStrings.Add(detail)
                            Next
                        End If
                    Case DiagramTreeNodeTypeEnum.TreeNodeTypeCandidateSets
                        'do nothing
                    Case DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsPipes
                        'do nothing
                    Case DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsPumps
                        'do nothing
                    Case DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsControlValves
                        'do nothing
                    Case DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsGeneralJunctions
                        'do nothing
                    Case DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsPipe
                        Dim refersto As Integer
                        Dim str As String
                        ' The node key is resolved to a position in the pipe constraint sets. That
                        ' set's text is then split into lines in the same way as the pump, control
                        ' valve and junction branches below.
                        refersto = PipeConstraints.GetConstraintSetIndex(ParentDiagramTreeNode.Key)
                        str = PipeConstraints.ConstraintSet(refersto).ToString(1, True)
                        If str.Trim = "" Then
                            'do nothing
                        Else
                            Dim ssDetails() As String
                            Dim i As Integer
                            ssDetails = str.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
                            For i = 0 To ssDetails.Length - 1
                                Dim detail As String = ssDetails(i)
                                DetailStrings.Add(detail)
                            Next
                        End If

                    Case DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsPump
                        Dim refersto As Integer
                        Dim str As String
                        refersto = PumpConstraints.GetConstraintSetIndex(ParentDiagramTreeNode.Key)
                        str = PumpConstraints.ConstraintSet(refersto).ToString(1, True)
                        If str.Trim = "" Then
                            'do nothing
                        Else
                            Dim ssDetails() As String
                            Dim i As Integer
                            ssDetails = str.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
                            For i = 0 To ssDetails.Length - 1
                                Dim detail As String = ssDetails(i)
                                DetailStrings.Add(detail)
                            Next
                        End If

                    Case DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsControlValve
                        Dim refersto As Integer
                        Dim str As String
                        refersto = CVConstraints.GetConstraintSetIndex(ParentDiagramTreeNode.Key)
                        str = CVConstraints.ConstraintSet(refersto).ToString(1, True)
                        If str.Trim = "" Then
                            'do nothing
                        Else
                            Dim ssDetails() As String
                            Dim i As Integer
                            ssDetails = str.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
                            For i = 0 To ssDetails.Length - 1
                                Dim detail As String = ssDetails(i)
                                DetailStrings.Add(detail)
                            Next
                        End If
                    Case DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsGeneralJunction
                        Dim refersto As Integer
                        Dim str As String
                        refersto = JctConstraints.GetConstraintSetIndex(ParentDiagramTreeNode.Key)
                        str = JctConstraints.ConstraintSet(refersto).ToString(1, True)
                        If str.Trim = "" Then
                            'do nothing
                        Else
                            Dim ssDetails() As String
                            Dim i As Integer
                            ssDetails = str.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
                            For i = 0 To ssDetails.Length - 1
                                Dim detail As String = ssDetails(i)
                                DetailStrings.Add(detail)
                            Next
                        End If

                    Case DiagramTreeNodeTypeEnum.TreeNodeTypePipe
                        ' A non-numeric key would make CInt throw, so it is checked first and
                        ' shown as a visible "Invalid Key" row instead.
                        If IsNumeric(ParentDiagramTreeNode.Key) Then
                            Dim FillPopUpData() As String
                            Dim i As Integer
                            FillPopUpData = PipeObj(CInt(ParentDiagramTreeNode.Key)).FillPopUp(PopUpConstants.popupSelectData)

                            For i = 0 To FillPopUpData.Length - 1
                                If (FillPopUpData(i)) Is Nothing Then
                                    'do nothing
                                Else
                                    ' The name line is skipped, presumably because the parent link
                                    ' row already shows it.
                                    If FillPopUpData(i).StartsWith("Name:") Then
                                        'do nothing
                                    Else
                                        ' Both ":" and "=" become the marker. For a line such as
                                        ' "Flow: a = b", the key column shows "Flow" and the value
                                        ' keeps the rest, including the second marker, because
                                        ' DrawDetailText splits at the first marker.
                                        FillPopUpData(i) = FillPopUpData(i).Replace(":", "<:>").Replace("=", "<:>")
                                        DetailStrings.Add(FillPopUpData(i))
                                        ' The "Fittings" line is added before the loop stops, so
                                        ' it is the last pipe row and later pop-up lines are
                                        ' dropped.
                                        If FillPopUpData(i).StartsWith("Fittings") Then Exit For
                                    End If
                                End If
                            Next
                        Else
                            DetailStrings.Add("Invalid Key")
                            'do nothing on invalid keys
                        End If
                    Case DiagramTreeNodeTypeEnum.TreeNodeTypePump, DiagramTreeNodeTypeEnum.TreeNodeTypeControlValve, DiagramTreeNodeTypeEnum.TreeNodeTypeGeneralJunction
                        If IsNumeric(ParentDiagramTreeNode.Key) Then
                            Dim FillPopUpData() As String
                            Dim i As Integer
                            ' Pumps, control valves and general junctions share one path through
                            ' JctObj. Unlike the pipe branch, it does not stop at a "Fittings"
                            ' line, and it skips any line starting with "Name", with or without a
                            ' colon.
                            FillPopUpData = JctObj(CInt(ParentDiagramTreeNode.Key)).FillPopUp(0)
                            For i = 0 To FillPopUpData.Length - 1
                                If (FillPopUpData(i)) Is Nothing Then
                                    'do nothing
                                Else
                                    If FillPopUpData(i).StartsWith("Name") Then
                                        'do nothing
                                    Else
                                        FillPopUpData(i) = FillPopUpData(i).Replace(":", "<:>").Replace("=", "<:>")
                                        DetailStrings.Add(FillPopUpData(i))
                                    End If

                                End If
                            Next
                        Else
                            DetailStrings.Add("Invalid Key")
                            'do nothing on invalid keys
                        End If

                    Case DiagramTreeNodeTypeEnum.TreeNodeTypeDatabases
                        ' For this type the node key is used as a numeric index into the database
                        ' list, and only that database's file name is shown, as a plain row with
                        ' no key/value split.
                        DetailStrings.Add(ComponentData.DatabaseObj(CInt(ParentDiagramTreeNode.Key)).FileName)
                    Case DiagramTreeNodeTypeEnum.TreeNodeTypeDatabase
                        DetailStrings.Add("Library<:> " & ParentDiagramTreeNode.Key)
                    Case DiagramTreeNodeTypeEnum.TreeNodeTypeDatabaseJunctionCosts
                        ' The four cost-database branches each build a throwaway TreeView, fill it
                        ' with FillSummaryTree from one cost manager, and flatten it into rows
                        ' with TreeviewToString.
                        Dim tvw As New TreeView
                        FillSummaryTree(ComponentData.JctCostDatabase, tvw)
                        DetailStrings.AddRange(TreeviewToString(tvw))
                    Case DiagramTreeNodeTypeEnum.TreeNodeTypeDatabasePipeCosts
                        Dim tvw As New TreeView
                        FillSummaryTree(ComponentData.PipeCostDatabase, tvw)
                        DetailStrings.AddRange(TreeviewToString(tvw))
                    Case DiagramTreeNodeTypeEnum.TreeNodeTypeDatabaseFittingLossCosts
                        Dim tvw As New TreeView
                        FillSummaryTree(ComponentData.AddLossCostDatabase, tvw)
                        DetailStrings.AddRange(TreeviewToString(tvw))
                    Case DiagramTreeNodeTypeEnum.TreeNodeTypeDatabaseEnergyCosts
                        Dim tvw As New TreeView
                        FillSummaryTree(ComponentData.EnergyCostDatabase, tvw)
                        DetailStrings.AddRange(TreeviewToString(tvw))

                    Case Else
                        'do nothing

                End Select

            Catch ex As Exception
                ' Any failure in a branch becomes a visible row holding the exception text. As a
                ' result, Count is no longer 0 and the fill is not retried.
                DetailStrings.Add(ex.Message)
            Finally
                ' Runs even after an exception, so the height always reflects whatever rows exist.
                ' For example, five rows of 13-pixel text measure 65, which gives 73, and a single
                ' 13-pixel row gives 21, which is then raised to 24.
                DetailHeight = TextRenderer.MeasureText(String.Join(vbCrLf, DetailStrings), Font).Height + 8
                If DetailHeight < 24 Then DetailHeight = 24


            End Try
        End If
    End Sub
    ''' <summary>
    ''' Appends "label = value" lines for the current optimisation setup. When the access mode is
    ''' gscAccessUse, only the design-variable count is added. Otherwise, the sizing settings are
    ''' added when either of the two enable flags is set. Labels pass through LanguageObj for
    ''' translation.
    ''' </summary>
    Public Sub DispGenOptInfo(ByRef List1 As ListBox)

        ' WinForms does not allow items to be added while a DataSource is bound, so the binding is
        ' cleared for that list type before adding lines.
        If TypeOf List1 Is RENVEVIAListBox Then List1.DataSource = Nothing

        Dim i As Integer
        'Optimization Info
        Dim tempstring As String
        Dim text1 As String
        ' A leading empty item acts as a spacer in a visible list. SetDetails drops it.
        If FORMMDI.gscAccess = gscAccessEnum.gscAccessUse Then
            With List1
                .Items.Add("")
                .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION,
                 "Number of Design Variables", "", "", "", "", "", "") & " = " & ToSTR(GetNumDesignVariables))
            End With
        ElseIf APSEnabled Or ANSEnabled Then
            With List1
                .Items.Add("")
                .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION,
                     "Sizing Type", "", "", "", "", "", "") & " = " &
                            LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION,
                            GetOptimizationLevelText(OptimizationData.OptimizeLevel), "", "", "", "", "", ""))
                ' Method, objective, cost types and rate lines are added only when the level value
                ' is 4 or above. Below that, only the sizing type line appears.
                If OptimizationData.OptimizeLevel >= 4 Then
                    .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION,
                     "Sizing Method", "", "", "", "", "", "") & " = " &
                               LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION,
                               GetOptimizationMethodText(OptimizationData.Method, False), "", "", "", "", "", ""))
                    tempstring = LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION,
                                    "Objective", "", "", "", "", "", "") & " = "
                    ' A MinMaxFlag of 0 means minimise, and any other value means maximise. The
                    ' objective category name is then appended to the same line.
                    If OptimizationData.MinMaxFlag = 0 Then
                        tempstring = tempstring & LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION,
                                        "Minimize", "", "", "", "", "", "")
                    Else
                        tempstring = tempstring & LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION,
                                     "Maximize", "", "", "", "", "", "")
                    End If
                    text1 = GetObjectiveCategoryName(OptimizationData.ObjectiveCategory)
                    tempstring = tempstring & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION,
                                 text1, "", "", "", "", "", "")
                    .Items.Add(tempstring)
                    ' Cost types are stored 1-based. Each is written as a "<:>     • name" row, so
                    ' it draws as an indented value-only row under the Objective line.
                    For i = 1 To OptimizationData.NumObjectiveCostTypes
                        .Items.Add("<:>     • " & LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION,
                        GetObjectiveCostTypeName(OptimizationData.ObjectiveCostType(i), False), "", "", "", "", "", ""))
                    Next
                    ' System life is listed only when its units are recognised and the value is
                    ' positive. The interest and inflation rates below are listed only when they
                    ' are positive.
                    If UnitsExist(CostSettings.SystemLifeUnits) And CostSettings.SystemLife > 0 Then
                        .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION,
                         "System Life", "", "", "", "", "", "") & " = " & ToSTR(CostSettings.SystemLife) & " " & CostSettings.SystemLifeUnits)
                    End If
                    If CostSettings.InterestRate > 0 Then
                        .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION,
                         "Interest Rate", "", "", "", "", "", "") & " = " & ToSTR(CostSettings.InterestRate) & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION,
                                 "percent per", "", "", "", "", "", "") & " " & CostSettings.RatePerPeriod)
                    End If
                    If CostSettings.InflationRate > 0 Then
                        .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION,
                         "Inflation Rate", "", "", "", "", "", "") & " = " & ToSTR(CostSettings.InflationRate) & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION,
                                 "percent per", "", "", "", "", "", "") & " " & CostSettings.RatePerPeriod)
                    End If
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Lists the fixed energy cost when that source is selected. When full cost information is
    ''' enabled, it also gathers the distinct cost database descriptions, with their file names and
    ''' indexes, used by unique pipes and junctions.
    ''' </summary>
    Public Sub DispGenCostInfo(ByRef List1 As ListBox)

        If TypeOf List1 Is RENVEVIAListBox Then List1.DataSource = Nothing
        ' With no cost or sizing level, nothing is added, not even the energy line.
        If CostOrSizingLevel() = optlevelEnum.optlevelNone Then Exit Sub

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim MatName As String
        Dim MatText() As String
        Dim MatFile() As String
        Dim MatDBIndex() As Integer
        Dim NumMtls As Integer
        Dim NumMtlItems As Integer
        Dim UniquePipeObj As UniquePipe
        Dim DesCostax As globalmultEnum
        Dim foundmat As Boolean

        With CostSettings

            ' An EnergyCostSource of 1 selects the fixed-value form, which is written as "Fixed
            ' Energy Cost = value units per perunits".
            If .EnergyCostSource = 1 Then
                List1.Items.Add("")
                List1.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION,
                "Fixed Energy Cost", "", "", "", "", "", "") & " = " & ToSTR(.EnergyCostValue) & " " & .EnergyCostUnits & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION,
                         "per", "", "", "", "", "", "") & " " & .EnergyCostPerUnits)
            End If
            If ShowFullCostInfo() Then
                ' Next find the Pipe Cost information
                ' First go through and identify the costs by number for all components
                NumMtls = 0
                For i = 1 To ComponentData.UniquePipeSet.NumUniquePipes
                    UniquePipeObj = ComponentData.UniquePipeSet(i)
                    NumMtlItems = UniquePipeObj.NumCostItems
                    For j = 1 To NumMtlItems
                        MatName = UniquePipeObj.CostItem(j).CostDBDesc
                        foundmat = False
                        ' A linear search over the names collected so far removes duplicates. On
                        ' the first item NumMtls is 0, so this loop does not run and the
                        ' still-unallocated MatText array is never read.
                        For k = 1 To NumMtls
                            If MatText(k) = MatName Then
                                foundmat = True
                                Exit For
                            End If
                        Next k
                        If Not foundmat Then
                            NumMtls = NumMtls + 1
                            ' The three parallel arrays grow by one slot at a time and are used
                            ' from index 1. Index 0 is left empty, so MatText(k), MatFile(k) and
                            ' MatDBIndex(k) describe the same database.
                            ReDim Preserve MatText(NumMtls)
                            ReDim Preserve MatFile(NumMtls)
                            ReDim Preserve MatDBIndex(NumMtls)
                            MatText(NumMtls) = MatName
                            MatFile(NumMtls) = UniquePipeObj.CostItem(j).CostFileName
                            MatDBIndex(NumMtls) = UniquePipeObj.CostItem(j).CostDBIndex
                        End If
                    Next j
                Next i
                ' Now do the other junctions
                For i = 1 To MaxJctIndex
                    NumMtlItems = JctObj(i).NumCostItems
                    For j = 1 To NumMtlItems
                        MatName = JctObj(i).CostItem(j).CostDBDesc
                        ' For junctions, the fixed energy cost entry is treated as already found,
                        ' so it never enters the list. The energy line above covers it.
                        If MatName = "Fixed Energy Cost" Then
                            foundmat = True
                        Else
                            foundmat = False
                        End If
                        For k = 1 To NumMtls
                            If MatText(k) = MatName Then
                                foundmat = True
                                Exit For
                            End If
                        Next k
                        If Not foundmat Then
                            NumMtls = NumMtls + 1
                            ReDim Preserve MatText(NumMtls)
                            ReDim Preserve MatFile(NumMtls)
                            ReDim Preserve MatDBIndex(NumMtls)
                            MatText(NumMtls) = MatName
                            MatFile(NumMtls) = JctObj(i).CostItem(j).CostFileName
                            MatDBIndex(NumMtls) = JctObj(i).CostItem(j).CostDBIndex
                        End If
                    Next j
                Next i
            End If
        End With
    End Sub

#End Region

#Region "Candidate Sets and Line Size Databases"


    ''' <summary>
    ''' Builds CRLF-separated rows for one candidate set. The first row is "Material&lt;:&gt; name",
    ''' with " (Continuous)" appended when DiameterVariation is 1. Then comes one row per discrete
    ''' size, from index 1 to NumDiscreteSizes.
    ''' </summary>
    Public Function GetCandidateSetDetails(setindex As Integer) As String
        Dim sizeindex As Integer
        Dim tempstr As String = ""

        Dim bFirstLine As Boolean
        tempstr = tempstr & "Material<:> " & PipeSizeRange(setindex).Material
        Select Case PipeSizeRange(setindex).DiameterVariation
            Case 0
                tempstr = tempstr & vbCrLf
            Case 1
                tempstr = tempstr & " (Continuous)" & vbCrLf
        End Select

        bFirstLine = True
        For sizeindex = 1 To PipeSizeRange(setindex).NumDiscreteSizes

            ' Only the first size row has the "Sizes in Set" key, and later rows start with the
            ' bare marker. Two sizes of 2 and 3 with type T therefore give "Sizes in Set<:>2, T"
            ' and then "<:>3, T", which draw as one labelled row and one value-only row.
            If bFirstLine Then
                tempstr = tempstr & "Sizes in Set"
                bFirstLine = False
                tempstr = tempstr & "<:>" & PipeSizeRange(setindex).DiscreteSizeList(sizeindex).MSize & ", " & PipeSizeRange(setindex).DiscreteSizeList(sizeindex).MType & vbCrLf
            Else
                tempstr = tempstr & "<:>" & PipeSizeRange(setindex).DiscreteSizeList(sizeindex).MSize & ", " & PipeSizeRange(setindex).DiscreteSizeList(sizeindex).MType & vbCrLf
            End If
        Next sizeindex
        Return tempstr
    End Function


    ''' <summary>
    ''' Writes a node and its direct children, but not deeper nodes. Each text is indented by four
    ''' spaces per tree level and followed by the separator character, and the block ends with a
    ''' CRLF. A node at level 1 gets 4 spaces, and its children at level 2 get 8.
    ''' </summary>
    Public Function TreeViewnodetostring(tvn As TreeNode) As String
        Dim tempstr As String = ""
        tempstr = New String(" "c, tvn.Level * 4) & tvn.Text & Convert.ToChar(21)
        For Each snode As TreeNode In tvn.Nodes
            tempstr = tempstr & New String(" "c, snode.Level * 4) & snode.Text & Convert.ToChar(21)
        Next
        Return tempstr & vbCrLf
    End Function


    ''' <summary>
    ''' Flattens roots, their children and their grandchildren into one separator-delimited string,
    ''' then splits it into rows. Roots are written without indentation, and deeper nodes are not
    ''' output.
    ''' </summary>
    Public Function TreeviewToString(tvw As TreeView) As String()
        Dim tempstr As String = ""

        For Each tvn As TreeNode In tvw.Nodes
            tempstr = tempstr & tvn.Text & Convert.ToChar(21)
            For Each snode As TreeNode In tvn.Nodes
                tempstr = tempstr & TreeViewnodetostring(snode)
            Next
        Next
        ' Trimming removes the CRLF left after the last separator, which would otherwise survive
        ' RemoveEmptyEntries as a row of its own.
        Return tempstr.Trim.ToString.Split({Convert.ToChar(21)}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ''' <summary>
    ''' Fills tvw_summary with a summary of the passed cost database
    ''' </summary>
    ''' <param name="CostDB"></param>
    ''' <param name="tvw_summary"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FillSummaryTree(CostDB As CostMgr, tvw_summary As TreeView) As String
        ' Fills the given tree in three passes over the same cost groups: pipe groups, then
        ' junction groups, then fitting-loss groups. Node keys are built by appending to the
        ' parent's key, and FindTreeNodeByNameKey is checked first, so groups that share a
        ' material, size or junction reuse the existing nodes. The String result is never
        ' assigned, so callers use only the filled tree.
        Dim i As Integer
        Dim j As Integer
        Dim keysize As String = ""
        Dim keytype As String = ""
        Dim costkey As String = ""
        Dim displaytext As String = ""
        Dim addlossindex As Integer
        Dim addlosscatindex As FittingLossItem.addlossCatEnum
        Dim selItem As FittingLossItem
        Dim junctionmainnode As TreeNode
        Dim junctionroot As TreeNode
        Dim junctionnode As TreeNode
        Dim junctionconfignode As TreeNode
        Dim pipemainnode As TreeNode
        Dim piperoot As TreeNode
        Dim pipesizenode As TreeNode
        Dim pipetypenode As TreeNode
        Dim addlossmainnode As TreeNode
        Dim addlossroot As TreeNode
        Dim addlossnode As TreeNode

        ' The tree is cleared so that repeated calls do not stack results. It is hidden and a wait
        ' cursor is shown while nodes are added, and both are restored at the end.
        tvw_summary.Nodes.Clear()
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        tvw_summary.Visible = False
        'Pipe costs
        Dim foundsubs = False
        With CostDB
            For i = 1 To .NumberOfCostGroups
                With .CostGroup(i)
                    If .RefersToType = GcfgSubTypeEnum.SubTypePipe Then
                        If foundsubs = False Then
                            'Add the pipelevel
                            foundsubs = True
                            ' The foundsubs flag makes the "Pipe Costs" root appear only once, and
                            ' only if at least one pipe group exists. The junction and
                            ' fitting-loss passes reset and reuse the flag in the same way.
                            piperoot = tvw_summary.Nodes.Add("PipeCosts", "Pipe Costs", costdbimageEnum.costdbimagePipeCost, costdbimageEnum.costdbimagePipeCost)

                        End If


                        'Material
                        Dim mymaterialname = GetFieldFromReference(1, .RefersToName, sepTypeEnum.SepTypeComma)
                        ' Keys are built as prefixes. For example, a material value "Steel" gives
                        ' "mSteel", a size "2" gives "mSteel-s2", and a type "A" gives
                        ' "mSteel-s2-tA". Each level is attached under the key of the level above.
                        keysize = "m" & mymaterialname
                        If FindTreeNodeByNameKey(tvw_summary, keysize) Is Nothing Then

                            ' The material type from MaterialDatabaseMgr chooses one of three icon
                            ' variants. The size and type nodes below use the same three-way
                            ' choice.
                            Select Case MaterialDatabaseMgr.GetMaterialType(mymaterialname)
                                Case MaterialTypes.AFT
                                    pipemainnode = AddNodeToTreeView(tvw_summary, "PipeCosts", keysize, mymaterialname, costdbimageEnum.costdbimageMaterialAFT, Nothing)
                                Case MaterialTypes.User
                                    pipemainnode = AddNodeToTreeView(tvw_summary, "PipeCosts", keysize, mymaterialname, costdbimageEnum.costdbimageMaterialUser, Nothing)
                                Case Else
                                    pipemainnode = AddNodeToTreeView(tvw_summary, "PipeCosts", keysize, mymaterialname, costdbimageEnum.costdbimageMaterialNetwork, Nothing)
                            End Select
                        End If
                        'Size
                        Dim mysize = GetFieldFromReference(2, .RefersToName, sepTypeEnum.SepTypeComma)
                        keytype = keysize & "-s" & mysize
                        If FindTreeNodeByNameKey(tvw_summary, keytype) Is Nothing Then
                            Select Case MaterialDatabaseMgr.GetMaterialType(mymaterialname)
                                Case MaterialTypes.AFT
                                    pipesizenode = AddNodeToTreeView(tvw_summary, keysize, keytype, mysize, costdbimageEnum.costdbimageSizeAFT, Nothing)
                                Case MaterialTypes.User
                                    pipesizenode = AddNodeToTreeView(tvw_summary, keysize, keytype, mysize, costdbimageEnum.costdbimageSizeUser, Nothing)
                                Case Else
                                    pipesizenode = AddNodeToTreeView(tvw_summary, keysize, keytype, mysize, costdbimageEnum.costdbimageSizeNetwork, Nothing)
                            End Select
                        End If
                        'Type
                        Dim mytype = GetFieldFromReference(3, .RefersToName, sepTypeEnum.SepTypeComma)
                        displaytext = keytype & "-t" & mytype
                        If FindTreeNodeByNameKey(tvw_summary, displaytext) Is Nothing Then
                            Select Case MaterialDatabaseMgr.GetMaterialType(mymaterialname)
                                Case MaterialTypes.AFT
                                    pipetypenode = AddNodeToTreeView(tvw_summary, keytype, displaytext, mytype, costdbimageEnum.costdbimageTypeAFT, Nothing)
                                Case MaterialTypes.User
                                    pipetypenode = AddNodeToTreeView(tvw_summary, keytype, displaytext, mytype, costdbimageEnum.costdbimageTypeUser, Nothing)
                                Case Else
                                    pipetypenode = AddNodeToTreeView(tvw_summary, keytype, displaytext, mytype, costdbimageEnum.costdbimageTypeNetwork, Nothing)
                            End Select
                        End If

                        For j = 1 To .NumberOfCostItems
                            With .CostItem(j)
                                If EmptyString(.Name) Then
                                    displaytext = GetObjectiveCostTypeNameFromID(.CostID, False) & "= "
                                Else
                                    displaytext = GetObjectiveCostTypeNameFromID(.CostID, False) & " (" & .Name.Trim & ")= "
                                End If
                                'Don't display stuff not assigned in costdatabases yet.
                                'Or stuff that are used for calculated values.
                                Dim objTypeEnum = GetObjectiveCostTypeFromID(.CostID)
                                ' Only capital, construction and operate/maintain cost types are
                                ' listed. Any other type jumps to NextD, which skips the node for
                                ' this item.
                                Select Case objTypeEnum
                                    Case optobjCostTypeEnum.optobjCoCapital, optobjCostTypeEnum.optobjCoConstruct, optobjCostTypeEnum.optobjCoOperateMaintain
                                        'Nothing to do here
                                    Case Else
                                        GoTo NextD
                                End Select


                                ' For pipes, a TableUsage of 2 shows the value per dependent unit.
                                ' Otherwise, a per-item cost shows "per item", and any other cost
                                ' shows two "per" units, the dependent one and the second
                                ' dependent one.
                                If .TableUsage = 2 Then
                                    displaytext = displaytext & ToSTR(.CostValue)
                                    displaytext = displaytext & " per " & .DependentUnits
                                Else
                                    If GetCostPerFromID(.CostID) = costperEnum.costperItem Then
                                        displaytext = displaytext & ToSTR(.CostValue)
                                        displaytext = displaytext & " per item"
                                    Else
                                        displaytext = displaytext & ToSTR(.CostValue)
                                        displaytext = displaytext & " per " & .DependentUnits
                                        displaytext = displaytext & " per " & .Dependent2Units
                                    End If
                                End If

                                ' A time-scale table name, when present, is appended in brackets,
                                ' as in the junction and fitting-loss passes.
                                If Not EmptyString(.TimeScaleTable) Then
                                    displaytext = displaytext & " (Time table: " & .TimeScaleTable & ")"
                                End If
                            End With
                            keytype = keytype & "-c" & ToSTR(j)
                            'Material/Size/Type Scope
                            AddNodeToTreeView(tvw_summary, keysize, keytype, displaytext, costdbimageEnum.costdbimageCostItem, Nothing)
NextD:
                        Next


                    End If
                End With

            Next
        End With


        'Junction costs
        foundsubs = False
        With CostDB
            For i = 1 To .NumberOfCostGroups
                With .CostGroup(i)

                    ' Junction groups are shown as "Junction Costs", then the junction type text
                    ' (key "j" + type), then a name node (key + "-n" + name). Cost items attach
                    ' under keysubtype.
                    If .RefersToType = GcfgSubTypeEnum.SubTypeJunction Then
                        If foundsubs = False Then
                            'Add the junctionlevel
                            foundsubs = True
                            junctionmainnode = tvw_summary.Nodes.Add("JctCosts", "Junction Costs", costdbimageEnum.costdbimageJctCost, costdbimageEnum.costdbimageJctCost)

                        End If
                        Dim myJcttype = ComponentData.JunctionTypeText(.JctType)
                        keysize = "j" & myJcttype
                        If FindTreeNodeByNameKey(tvw_summary, keysize) Is Nothing Then
                            junctionroot = AddNodeToTreeView(tvw_summary, "JctCosts", keysize, myJcttype, costdbimageEnum.costdbimageJunctionType, Nothing)
                        End If

                        Dim keysubtype As String = ""
                        ' For pumps, field 2 is passed through SplitPumpConfigRefersTo. When a
                        ' configuration name comes back, an extra "-cfg" node is placed under the
                        ' pump name, and the cost items attach to it instead of to the name node.
                        If .JctType = JunctionTypeEnum.PUMP Then
                            Dim mysizename = GetFieldFromReference(2, .RefersToName, sepTypeEnum.SepTypeComma)

                            Dim MyCfgName As String = ""
                            SplitPumpConfigRefersTo(mysizename, MyCfgName)

                            keytype = keysize & "-n" & mysizename
                            If FindTreeNodeByNameKey(tvw_summary, keytype) Is Nothing Then
                                junctionnode = AddNodeToTreeView(tvw_summary, keysize, keytype, mysizename, costdbimageEnum.costdbimageJunction, Nothing)
                            End If
                            keysubtype = keytype
                            If Not String.IsNullOrEmpty(MyCfgName) Then
                                keysubtype = keytype & "-cfg" & MyCfgName
                                If FindTreeNodeByNameKey(tvw_summary, keysubtype) Is Nothing Then
                                    Dim myname = GetFieldFromReference(2, .RefersToName, sepTypeEnum.SepTypeComma)
                                    junctionconfignode = AddNodeToTreeView(tvw_summary, keytype, keysubtype, myname, costdbimageEnum.costdbimagePump, Nothing)
                                End If

                            End If
                        Else
                            Dim myname = GetFieldFromReference(2, .RefersToName, sepTypeEnum.SepTypeComma)
                            keytype = keysize & "-n" & myname
                            If FindTreeNodeByNameKey(tvw_summary, keytype) Is Nothing Then
                                junctionnode = AddNodeToTreeView(tvw_summary, keysize, keytype, myname, costdbimageEnum.costdbimageJunction, Nothing)
                            End If
                            keysubtype = keytype
                        End If
                        For j = 1 To .NumberOfCostItems
                            With .CostItem(j)
                                If EmptyString(.Name) Then
                                    displaytext = GetObjectiveCostTypeNameFromID(.CostID, False) & "= "
                                Else
                                    displaytext = GetObjectiveCostTypeNameFromID(.CostID, False) & " (" & .Name.Trim & ")= "
                                End If
                                'Don't display stuff not assigned in costdatabases yet.
                                'Or stuff that are used for calculated values.
                                Dim objTypeEnum = GetObjectiveCostTypeFromID(.CostID)
                                Select Case objTypeEnum
                                    Case optobjCostTypeEnum.optobjCoCapital, optobjCostTypeEnum.optobjCoConstruct, optobjCostTypeEnum.optobjCoOperateMaintain
                                        'Nothing to do here
                                    Case Else
                                        GoTo NextE
                                End Select

                                ' Unlike pipes, junction and fitting-loss items with a TableUsage
                                ' of 2 show the value as a multiplier of a named cost table. With
                                ' a TableUsage of 1, a non-empty size table is shown as a
                                ' multiplier table after the plain value.
                                If .TableUsage = 2 Then
                                    displaytext = displaytext & "Multiplier: " & ToSTR(.CostValue)
                                    displaytext = displaytext & " (Cost table: " & .SizeScaleTable & ")"
                                Else
                                    If GetCostPerFromID(.CostID) = costperEnum.costperItem Then
                                        displaytext = displaytext & ToSTR(.CostValue)
                                        displaytext = displaytext & " per item"
                                    Else
                                        displaytext = displaytext & ToSTR(.CostValue)
                                        displaytext = displaytext & " per " & .DependentUnits
                                    End If
                                    If .TableUsage = 1 And EmptyString(.SizeScaleTable) = False Then
                                        displaytext = displaytext & " (Multiplier table: " & .SizeScaleTable & ")"
                                    End If
                                End If

                                If Not EmptyString(.TimeScaleTable) Then
                                    displaytext = displaytext & " (Time table: " & .TimeScaleTable & ")"
                                End If
                            End With
                            ' The item key is rebuilt from keysubtype for each item, so item j of
                            ' a group gets keysubtype + "-c" + j.
                            keytype = keysubtype & "-c" & ToSTR(j)
                            'Junction Type/Name Scope
                            AddNodeToTreeView(tvw_summary, keysubtype, keytype, displaytext, costdbimageEnum.costdbimageCostItem, Nothing)
NextE:
                        Next
                    End If
                End With
            Next
        End With

        'Fitting Loss costs
        foundsubs = False
        With CostDB
            For i = 1 To .NumberOfCostGroups
                With .CostGroup(i)
                    If .RefersToType = GcfgSubTypeEnum.SubTypeFittingLoss Then
                        If foundsubs = False Then
                            'Add the Fittinglosslevel
                            foundsubs = True
                            addlossmainnode = tvw_summary.Nodes.Add("AddLossCosts", "Fittings/Losses Costs", costdbimageEnum.costdbimageAddLossCost, costdbimageEnum.costdbimageAddLossCost)

                        End If
                        ' RefersToName holds a numeric fitting-loss id, which is mapped to a
                        ' position in AddLossMgr. Groups whose lookup gives 0 or less are skipped
                        ' entirely.
                        addlossindex = ComponentData.AddLossMgr.GetAddLossIndex(CInteger(.RefersToName, False))
                        If addlossindex > 0 Then
                            addlosscatindex = ComponentData.AddLossMgr.AddLossItem(addlossindex).Category
                            'Fitting Loss Category
                            Dim mylosscat = ComponentData.AddLossMgr.GetAddLossCatText(addlosscatindex, 0)
                            ' The category node key is "alt" plus the category text. The loss
                            ' item's display name then forms the "-n" child key beneath it.
                            keysize = "alt" & mylosscat
                            If FindTreeNodeByNameKey(tvw_summary, keysize) Is Nothing Then
                                addlossroot = AddNodeToTreeView(tvw_summary, "AddLossCosts", keysize, mylosscat, costdbimageEnum.costdbimageAddLossType, Nothing)
                            End If
                            'Fittings Loss Name
                            selItem = ComponentData.AddLossMgr.AddLossItem(addlossindex)
                            Dim myname = selItem.GetDisplayName(2, True)
                            keytype = keysize & "-n" & myname
                            If FindTreeNodeByNameKey(tvw_summary, keytype) Is Nothing Then
                                addlossnode = AddNodeToTreeView(tvw_summary, keysize, keytype, myname, costdbimageEnum.costdbimageAddLoss, Nothing)
                            End If

                            For j = 1 To .NumberOfCostItems
                                With .CostItem(j)
                                    displaytext = GetObjectiveCostTypeNameFromID(.CostID, False)
                                    ' Fitting-loss cost items name the material, size and type
                                    ' they apply to, since one fitting can carry different costs
                                    ' per pipe material.
                                    displaytext = displaytext & " (" & .MaterialName & ", " & .MaterialSize & ", " & .MaterialType & ") ="

                                    Dim objTypeEnum = GetObjectiveCostTypeFromID(.CostID)
                                    Select Case objTypeEnum
                                        Case optobjCostTypeEnum.optobjCoCapital, optobjCostTypeEnum.optobjCoConstruct, optobjCostTypeEnum.optobjCoOperateMaintain
                                            'Nothing to do here
                                        Case Else
                                            GoTo NextF
                                    End Select

                                    If .TableUsage = 2 Then
                                        displaytext = displaytext & "Multiplier: " & ToSTR(.CostValue)
                                        displaytext = displaytext & " (Cost table: " & .SizeScaleTable & ")"
                                    Else
                                        If GetCostPerFromID(.CostID) = costperEnum.costperItem Then
                                            displaytext = displaytext & ToSTR(.CostValue)
                                            displaytext = displaytext & " per item"
                                        Else
                                            displaytext = displaytext & ToSTR(.CostValue)
                                            displaytext = displaytext & " per " & .DependentUnits
                                        End If
                                        If .TableUsage = 1 And EmptyString(.SizeScaleTable) = False Then
                                            displaytext = displaytext & " (Multiplier table: " & .SizeScaleTable & ")"
                                        End If
                                    End If


                                    If Not EmptyString(.TimeScaleTable) Then
                                        displaytext = displaytext & " (Time table: " & .TimeScaleTable & ")"
                                    End If
                                End With
                                ' A separate costkey is used here, so keytype stays the name
                                ' node's key for every item in the loop.
                                costkey = keytype & "-c" & ToSTR(j)
                                'Fitting Loss Name Scope
                                AddNodeToTreeView(tvw_summary, keytype, costkey, displaytext, costdbimageEnum.costdbimageCostItem, Nothing)
NextF:
                            Next
                        End If
                    End If
                End With
            Next
        End With

        ' Restores what was changed at the start: the tree is shown again and the cursor reset.
        tvw_summary.Visible = True
        System.Windows.Forms.Cursor.Current = Cursors.Default
        junctionmainnode = Nothing
    End Function
#End Region

#Region "Paint Functions"


    'Overriding the tool tip to show the details for things that do not have shapes.
    'Show the "Parent" for detail items which will have only text
    Public Overrides Function GetToolTip(view As GoView) As String
        If IsParentConnection Then
            ' A link item's tooltip is the parent node's type name plus the item's own text. A
            ' detail item's tooltip is its DetailStrings rows, one per line.
            Return DiagramTreeModule.GetTreeNodeTypeEnumNameString(ParentDiagramTreeNode.TreeNodeType) & ": " & Text
        Else
            Dim sbToolTip As String = ""
            ' A value-only row loses its leading marker, and other rows have each marker replaced
            ' by ":". So "Length<:> 10" shows as "Length: 10" and "<:>3, T" shows as "3, T".
            For Each s As String In DetailStrings
                If s.StartsWith("<:>") Then
                    sbToolTip = sbToolTip & s.Replace("<:>", "") & vbCrLf
                Else
                    sbToolTip = sbToolTip & s.Replace("<:>", ":") & vbCrLf
                End If
            Next
            Return sbToolTip
        End If

    End Function

    ''' <summary>
    ''' Sets high-quality smoothing and compositing before drawing. A link item draws its label
    ''' directly. A detail item fills its bounds white, draws the table 4 units below the top, and
    ''' closes it with a silver line along the bottom edge.
    ''' </summary>
    Public Overrides Sub Paint(g As System.Drawing.Graphics, view As Northwoods.Go.GoView)
        g.SmoothingMode = SmoothingMode.HighQuality
        g.CompositingQuality = CompositingQuality.HighQuality
        If IsParentConnection Then
            DrawLinkText(g)
        Else
            g.FillRectangle(Brushes.White, Me.Bounds)
            DrawDetailText(g, Me.Location.Y + 4)
            g.DrawLine(Pens.Silver, Left, Top + Height, Left + Width, Top + Height)


        End If
    End Sub
    ''' <summary>
    ''' Draw by specifying boundaries and drawing into those
    ''' </summary>
    ''' <param name="g"></param>
    Public Sub DrawLinkText(ByRef g As System.Drawing.Graphics)
        ' Draws two parts: the parent node's type name plus ": " in black, and the item text in
        ' blue, clipped with an ellipsis to the width left over. Both parts are drawn 2 units from
        ' the left and 3 units from the top.
        Dim leftString As String = DiagramTreeModule.GetTreeNodeTypeEnumNameString(ParentDiagramTreeNode.TreeNodeType) & ": "
        Dim rightString As String = ""
        ' A trailing bracketed part is cut off at the last "(". For example, "Pipe 12 (P12)" shows
        ' as "Pipe 12 ", while text without "(" is shown whole.
        If Text.Contains("(") Then
            rightString = Text.Substring(0, Text.LastIndexOf("("))
        Else
            rightString = Text
        End If

        g.DrawString(leftString, Font, Brushes.Black, Left + 2, Me.Location.Y + 3)
        Dim sLeftSize As SizeF = TextRenderer.MeasureText(leftString, Font)
        Dim sRightSize As SizeF = TextRenderer.MeasureText(rightString, Font)
        ' The blue text gets the item width minus the label width minus 4. The measured size is
        ' kept only for its height.
        Dim rightWidth As Single = Width - sLeftSize.Width - 4
        sRightSize.Width = rightWidth
        Dim sfmt As New StringFormat
        sfmt.Trimming = StringTrimming.EllipsisCharacter
        g.DrawString(rightString, Font, Brushes.Blue, New RectangleF(Left + sLeftSize.Width, Me.Location.Y + 3, rightWidth, sRightSize.Height), sfmt)
        sfmt.Dispose()


    End Sub
    ''' <summary>
    ''' The widest key measured so far, which sets where the value column starts. It is kept between
    ''' paints and only grows, so the column does not shift back when rows change.
    ''' </summary>
    Dim hWidth As Single = 0

    ''' <summary>
    ''' Draws the table in two passes over the same rows. The first pass draws the keys and records
    ''' the widest one in hWidth. The second pass draws the values at Left + 2 + hWidth, so the
    ''' values line up past the widest key.
    ''' </summary>
    Public Sub DrawDetailText(ByRef g As System.Drawing.Graphics, startY As Single)
        Dim y As Single = startY
        'Measure Keys
        For Each s As String In DetailStrings
            ' Nothing and blank rows are skipped without moving y. Both passes apply the same
            ' rule, so their rows stay aligned.
            If s Is Nothing Then
            Else
                If s.Trim = "" Then
                    'continue
                Else
                    Dim key As String = ""
                    ' The key is the text before the first marker plus ": ". A value-only row
                    ' would give a bare ":", so it is swapped for a single space, which still
                    ' takes up a line but draws nothing visible.
                    If s.Contains("<:>") Then
                        key = s.Substring(0, s.IndexOf("<:>")) & ": "
                        If key.Trim = ":" Then key = " "
                    Else
                        key = s
                    End If
                    Dim sKeySize As SizeF = TextRenderer.MeasureText(key, Font)
                    Dim sfmt As New StringFormat
                    sfmt.Trimming = StringTrimming.EllipsisCharacter
                    g.DrawString(key, Font, Brushes.Black, New RectangleF(Left + 2, y, Width - 3, sKeySize.Height), sfmt)
                    sfmt.Dispose()
                    ' Rows advance by the key's measured height. The second pass advances by the
                    ' same amount, so each value sits beside its key.
                    y += sKeySize.Height
                    If sKeySize.Width > hWidth Then hWidth = sKeySize.Width

                End If

            End If
        Next
        ' Reset to the top for the value pass. This pass re-derives each key only to measure it
        ' for the row height and the leader line.
        y = startY
        For Each s As String In DetailStrings
            If s Is Nothing Then
            Else
                If s.Trim = "" Then
                    'continue
                Else


                    'Value
                    Dim key As String = ""
                    If s.Contains("<:>") Then
                        key = s.Substring(0, s.IndexOf("<:>")) & ": "
                        If key.Trim = ":" Then key = " "
                    Else
                        key = s
                    End If

                    Dim value As String = ""
                    If s.Contains("<:>") Then
                        ' The value is everything after the first marker, skipping its three
                        ' characters. Rows without a marker have an empty value and so draw
                        ' nothing in this pass.
                        value = s.Substring(s.IndexOf("<:>") + 3)
                    End If

                    Dim sKeySize As SizeF = TextRenderer.MeasureText(key, Font)
                    Dim sValueSize As SizeF = TextRenderer.MeasureText(value, Font)

                    ' Values are clipped with an ellipsis to the width left after the key column,
                    ' less 4.
                    Dim ValueWidth As Single = Width - hWidth - 4
                    sValueSize.Width = ValueWidth

                    Dim sfmt As New StringFormat
                    sfmt.Trimming = StringTrimming.EllipsisCharacter

                    If value = "" Then
                        'Skip drawing the lines if no key as well
                    Else
                        g.DrawString(value, Font, Brushes.Black, New RectangleF(Left + 2 + hWidth, y, ValueWidth, sValueSize.Height), sfmt)
                    End If
                    sfmt.Dispose()

                    y += sKeySize.Height
                    ' A light grey leader runs from the end of the key to the start of the value
                    ' column, 3 units above the next row. It is drawn only when both the key and
                    ' the value are non-blank. For a key 60 wide and an hWidth of 90, it spans
                    ' Left + 60 to Left + 90.
                    If value.Trim <> "" And key.Trim <> "" Then
                        g.DrawLine(Pens.LightGray, Left + sKeySize.Width, y - 3, Left + hWidth, y - 3)
                    End If

                End If

            End If
        Next

    End Sub


#End Region

#Region "OnClick"
    ''' <summary> - Overrides onsingleclick
    '''     Selects the Parent Node if clicked
    ''' END Help Text
    ''' </summary>
    ''' <param name="evt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function OnSingleClick(evt As GoInputEventArgs, view As GoView) As Boolean
        ' Only link items act on a click: they ask the tree view's document to select and show the
        ' parent node. Any failure is swallowed so the click still reaches GoText's handling.
        Try
            If Me.IsParentConnection Then DiaTreeView.Doc.SelectandShowNodes(MyBase.ParentNode, ParentDiagramTreeNode)
        Catch ex As Exception
            'do nothing
        End Try

        ' The base result is returned in both cases, so the click's normal processing is
        ' unchanged.
        Return MyBase.OnSingleClick(evt, view)
    End Function
#End Region

#Region "Cursor"
    ''' <summary>
    ''' Overriding the cursor if the detailstring is a parent connection
    ''' </summary>
    ''' <param name="view"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetCursorName(view As GoView) As String
        ' The hand cursor marks link items as clickable, matching OnSingleClick, which acts only
        ' for them.
        If IsParentConnection Then
            Return "Hand"
        Else
            Return "Default"
        End If

    End Function
#End Region

    ''' <summary>
    ''' These values are passed as imageIndex and selectedImageIndex for the summary tree's nodes,
    ''' so each value picks an image position for that kind of node.
    ''' </summary>
    Private Enum costdbimageEnum As Integer
        costdbimageMaster = 0
        costdbimageMaterialAFT = 1
        costdbimageMaterialNetwork = 2
        costdbimageMaterialUser = 3
        costdbimageSizeAFT = 4
        costdbimageSizeNetwork = 5
        costdbimageSizeUser = 6
        costdbimageTypeAFT = 7
        costdbimageTypeNetwork = 8
        costdbimageTypeUser = 9
        costdbimageCostItem = 10
        costdbimagePipeCost = 11
        costdbimageJctCost = 12
        costdbimageAddLossCost = 13
        costdbimageFlangeCost = 14
        costdbimageJunction = 15
        costdbimageAddLoss = 16
        costdbimageFlange = 17
        costdbimageJunctionType = 18
        costdbimageAddLossType = 19
        costdbimageFlangeType = 20
        costdbimagePump = 21
    End Enum

End Class
