Imports System.Drawing.Drawing2D
Imports System.Text

Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes

Partial Module Workspace_Layers_Module


#Region "Structures"

    Partial Friend Class WorkspaceLayers_GlobalSettings
        ''' <summary>
        ''' Types of workspace text options that are no longer used, but the enum can't be removed because map files
        ''' that were saved using the text options system with files that contained the text option still need to be
        ''' read.
        ''' </summary>
        Friend Enum textoptEnum
            'IMPORTANT: these should not be renamed because this changes the text the user sees in the UI!
            textoptTitle
            textoptFileName
            textoptComment_DEAD
            textoptLegendUnits
            textoptScenarioName
            textoptGrid_DEAD
            textoptBackPicture_DEAD
            textoptClosedSymbols_DEAD
            textoptClosedStyle_DEAD
            textoptXTSTime
            textoptLinkedPipes_DEAD
            textoptWkspcSymbols_DEAD
        End Enum
    End Class

    ''' <summary>
    ''' Stores a particular parameter grouping for output combination and its units.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Class ParameterCombination
        Friend Group As OutputParamGroupEnum
        Friend ID As Integer 'For a Hyd/Hydt param, just ID of the hydparam, for others, tank or junc/valve/pump
        Friend Units As String
        Public Sub New(GroupIn As OutputParamGroupEnum,
                       IDIn As Integer,
                       UnitsIn As String)
            'Constructor
            Group = GroupIn
            ID = IDIn
            Units = UnitsIn
        End Sub
        Public Sub New(ParameterComboIn As ParameterCombination)
            'This is like a copy constructor. It takes another ParameterCombination object as input and returns a new separate object
            With ParameterComboIn
            Group = .Group
            ID = .ID
            Units = .Units
            End With
        End Sub
        Public Sub New(ParameterTupleIn As Tuple(Of OutputParamGroupEnum, Integer, String))
            'This would take in the type of tuple comprised of OutputParamGroupEnum, integer tag id, and string units
            With ParameterTupleIn
            Group = .Item1
            ID = .Item2
            Units = .Item3
            End With
        End Sub
        ''' <summary>
        ''' Needed so that ParameterCombination can be key in dictionaries
        ''' </summary>
        ''' <param name="obj"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function Equals(obj As Object) As Boolean
            If obj Is Nothing Then Return False
            Dim objAsParameterCombination = TryCast(obj, ParameterCombination)
            If objAsParameterCombination Is Nothing Then Return False
            ' Equal only when group, ID and units all match, so the same parameter in different
            ' units is a separate entry.
            If Group = objAsParameterCombination.Group And ID = objAsParameterCombination.ID And Units = objAsParameterCombination.Units Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

    ''' <summary>
    ''' Stores info for the display text at the layer level.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Class LayerDisplayTextSpecification

        Friend PipeParameterCombinations As New List(Of ParameterCombination) 'list of parameters that can be selected for display for all objects in layer (pipes)
        Friend JunctionParameterCombinations As New List(Of ParameterCombination) 'list of parameters that can be selected for display for all objects in layer (joints)
        Friend ShowPipeSymbols As Boolean = False 'show symbols for pipes as well
        Friend ShowJctSymbols As Boolean = False 'show symbols for junctions as well
        Friend AppliedObjectsSameAsLayerObjects As Boolean = True 'Flag indicating whether the display text should apply to all objects in the layer or just a specified list of objects
        Friend AppliedPipeTags As New Dictionary(Of Integer, ObjectDisplayText) 'if list of objects to apply this to is specified, it goes in here, tags are the keys
        Friend AppliedJctTags As New Dictionary(Of Integer, ObjectDisplayText) 'same as above, but for junctions
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Rather than having two separate constructors for bool OnConversion
        ''' </summary>
        ''' <param name="SelectedParametersBuildStr"></param>
        ''' <param name="AppliedObjectsBuildStr"></param>
        ''' <param name="LayerID"></param>
        ''' <param name="OnConversion"></param>
        ''' <remarks></remarks>
        Public Sub New(SelectedParametersBuildStr As String, AppliedObjectsBuildStr As String, LayerID As Integer, Optional ByVal OnConversion As Boolean = False)
            ' Expected format is "group,id,units|group,id,units:group,id,units", with pipes before
            ' the colon and junctions after. A string without a colon throws at the (1) index, and
            ' units can't contain ",", "|" or ":" because each is a separator.
            Dim PipeParameterBuildStr As String = SelectedParametersBuildStr.Split(":")(0)
            Dim JctParameterBuildStr As String = SelectedParametersBuildStr.Split(":")(1)

            Dim PipeParameterStringParts = PipeParameterBuildStr.Split("|")
            Dim JctParameterStringParts = JctParameterBuildStr.Split("|")
            For Each PipeStringPart In PipeParameterStringParts
                ' An empty list is written as nothing, so the part before or after the colon is ""
                ' and is skipped here.
                If String.IsNullOrEmpty(PipeStringPart) Then Continue For
                Dim OneParamDetailStr = PipeStringPart.Split(",")
                ' Parameters not valid for the running application are dropped without notice, so
                ' saving again removes them from the file.
                Dim IsParamValid = IsDTParamValidForApp(CInt(OneParamDetailStr(1)), CType(CInt(OneParamDetailStr(0)), OutputParamGroupEnum))
                If IsParamValid <> ParamValidEnum.ParamValid Then Continue For
                ' On conversion only pipe group 21 is kept; every other group is dropped even when
                ' valid.
                If OnConversion Then
                    'Only one parameter group needs this modification upon conversion, so if conversion is true
                    'and this parameter group is not the right one then continue
                    If CInt(OneParamDetailStr(0)) <> 21 Then Continue For
                End If
                Me.PipeParameterCombinations.Add(New ParameterCombination(CType(CInt(OneParamDetailStr(0)), OutputParamGroupEnum), CInt(OneParamDetailStr(1)), OneParamDetailStr(2)))
            Next
            For Each JctStringPart In JctParameterStringParts
                If String.IsNullOrEmpty(JctStringPart) Then Continue For
                Dim OneParamDetailStr = JctStringPart.Split(",")
                Dim IsParamValid = IsDTParamValidForApp(CInt(OneParamDetailStr(1)), CType(CInt(OneParamDetailStr(0)), OutputParamGroupEnum))
                If IsParamValid <> ParamValidEnum.ParamValid Then Continue For
                ' On conversion only junction group 22 is kept; every other group is dropped even
                ' when valid.
                If OnConversion Then
                    'Only one parameter group needs this modification upon conversion, so if conversion is true
                    'and this parameter group is not the right one then continue
                    If CInt(OneParamDetailStr(0)) <> 22 Then Continue For
                End If
                Me.JunctionParameterCombinations.Add(New ParameterCombination(CType(CInt(OneParamDetailStr(0)), OutputParamGroupEnum), CInt(OneParamDetailStr(1)), OneParamDetailStr(2)))
            Next

            'Read in whether applied objects are the same and core string builds
            Me.AppliedObjectsSameAsLayerObjects = CBoolean(AppliedObjectsBuildStr.Split("|")(0))
            ' Applied-object format is "flag|pipeTags:jctTags" with comma-separated tags. Both
            ' splits throw if "|" or ":" is missing, even when the flag is True and the stored
            ' tags go unused.
            Dim PipeTagsStrCore As String = AppliedObjectsBuildStr.Split("|")(1).Split(":")(0)
            Dim JctTagsStrCore As String = AppliedObjectsBuildStr.Split("|")(1).Split(":")(1)

            'Parse the core strings and pick out applied objects
            Dim PipeTagStrs = PipeTagsStrCore.Split(",")
            Dim JctTagStrs = JctTagsStrCore.Split(",")
            ' When the flag is True, tags stored in the file are ignored and the layer's current
            ' objects are used, so objects added to the layer since saving are included.
            If Me.AppliedObjectsSameAsLayerObjects Then
                '**NOTE: here we iterate through all where Objects Same as Layer Objects is TRUE
                For Each TagStr In GetAllPipeTagsInLayer(LayerID)
                    Me.AppliedPipeTags.Add(TagStr, New ObjectDisplayText(True, TagStr))
                Next
                For Each TagStr In GetAllJctTagsInLayer(LayerID)
                    Me.AppliedJctTags.Add(TagStr, New ObjectDisplayText(False, TagStr))
                Next
            Else
                For Each TagStr In PipeTagStrs
                    If String.IsNullOrEmpty(TagStr) Then Continue For
                    ' Each tag must convert to an Integer key; a repeated tag throws
                    ' ArgumentException from Dictionary.Add.
                    Me.AppliedPipeTags.Add(TagStr, New ObjectDisplayText(True, TagStr))
                Next
                For Each TagStr In JctTagStrs
                    If String.IsNullOrEmpty(TagStr) Then Continue For
                    Me.AppliedJctTags.Add(TagStr, New ObjectDisplayText(False, TagStr))
                Next
            End If
        End Sub

        ''' <summary>
        ''' Writes one line in the format the reading constructor expects; an empty pipe list gives
        ''' a line starting with ":". Group is written as its numeric value, matching the CInt read.
        ''' </summary>
        Public Sub WriteSelectedParamsToFile(ByVal sb As StringBuilder)
            Dim First As Boolean = True
            For Each ParamComboItem In Me.PipeParameterCombinations
                If Not First Then sb.Append("|")
                sb.Append(ParamComboItem.Group & "," & ParamComboItem.ID & "," & ParamComboItem.Units)
                First = False
            Next
            sb.Append(":")
            First = True
            For Each ParamComboItem In Me.JunctionParameterCombinations
                If Not First Then sb.Append("|")
                sb.Append(ParamComboItem.Group & "," & ParamComboItem.ID & "," & ParamComboItem.Units)
                First = False
            Next
            sb.AppendLine("")
        End Sub


        ''' <summary>
        ''' Written as e.g. "True|3,7:12" for pipe tags 3 and 7 and junction tag 12. Tags are
        ''' written even when the flag is True, although the reader then replaces them with the
        ''' layer's current tags.
        ''' </summary>
        Public Sub WriteAppliedObjectsToFile(ByVal sb As StringBuilder)
            Dim OutString As String = CBooleanWrite(Me.AppliedObjectsSameAsLayerObjects) & "|"
            Dim First As Boolean = True
            For Each pipeTag In Me.AppliedPipeTags.Keys
                OutString &= If(First = False, ",", "") & pipeTag
                First = False
            Next
            OutString &= ":"
            First = True
            For Each JctTag In Me.AppliedJctTags.Keys
                OutString &= If(First = False, ",", "") & JctTag
                First = False
            Next

            sb.AppendLine(OutString)
        End Sub

    End Class

    ''' <summary>
    ''' Stores a list of a particular type of parameter to be displayed for this layer.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Class ObjectDisplayText
        'Note: I'm making this a class rather than structure so that Dictionary TryGetValue can be used and returns the reference
        '(so it can be edited without reading into a dictionary variable and writing back in one line)
        Friend isPipe As Boolean
        Friend ObjTag As Integer
        Friend DisplayTexts As List(Of String) 'this stores info for h time, outflow, pressures, etc.
        Public Sub New(ByVal isPipeIn As Boolean, ByVal ObjTagIn As Integer)
            isPipe = isPipeIn
            ObjTag = ObjTagIn
            DisplayTexts = New List(Of String)
        End Sub

        Public Sub New(CopyObj As ObjectDisplayText)
            'Copy constructor
            With CopyObj
                Me.isPipe = .isPipe
                Me.ObjTag = .ObjTag
                ' A new list is made so adding or removing texts on the copy leaves the source's
                ' list unchanged.
                Me.DisplayTexts = New List(Of String)(.DisplayTexts)
            End With
        End Sub
    End Class

    ''' <summary>
    ''' Stores snapshots of a layer state.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Class LayerSnapshot

        Private SnapshotName As String
        Private PresetID As Integer 'Used to keep track of this snapshot (needs to remain unchanged when switching from one preset to another)
        'Dictionary contains layer id, layer visible / editable status
        Private LayerStates As New Dictionary(Of Integer, Tuple(Of Boolean, Boolean))
        ''' <summary>
        ''' Origin (0, 0) at scale 100 until a capture or file read replaces it.
        ''' </summary>
        Private WorkspaceLocation As Tuple(Of PointF, Single) = Tuple.Create(Of PointF, Single)(New PointF(0, 0), 100)   'upper left point, scale
        Private UseWorkspaceInfo As Boolean = False

        ''' <summary>
        ''' Snapshots built from a file get preset ID 0 here and take their real ID from the file;
        ''' all others take the next value of NextPresetID.
        ''' </summary>
        Public Sub New(Optional FromFile As Boolean = False)

            Me.SnapshotName = ""
            If FromFile Then
                Me.PresetID = 0
            Else
                Me.PresetID = GetNewPresetID()
            End If
        End Sub

        Public Sub New(SnapFromFile As String)
            'This constructor will create a new object based on a string from the file, taking out the different components and then passing them
            'to the private setters
            'Initiate with values that could potentially carry over from previous items (or if PresetID not in the file)
            Me.New(True)

            ' The record is name, layer count, then three fields per layer (ID, visible,
            ' editable), then X, Y, scale, use-location flag and preset ID. With two layers that
            ' is 13 fields: layers at 2-7, X at 8, Y at 9, scale at 10, flag at 11 and preset ID
            ' at 12. A count larger than the stored layers throws IndexOutOfRangeException.
            Dim SnapAsStrAry() As String = SnapFromFile.Split(",")

            Me.SnapshotName = AddFluidComma(SnapAsStrAry(0), True)

            'Figure out how many layers there are and then read that many states into the dictionary
            Dim NumLayers As Integer = CInt(SnapAsStrAry(1))
            Dim ii As Integer = 2
            For index = 0 To NumLayers - 1
                Me.LayerStates.Add(CInt(SnapAsStrAry(ii)), Tuple.Create(Of Boolean, Boolean)(CBool(SnapAsStrAry(ii + 1)), CBool(SnapAsStrAry(ii + 2))))
                ii += 3
            Next
            Me.WorkspaceLocation = Tuple.Create(Of PointF, Single)(New PointF(Single.Parse(SnapAsStrAry(ii), Globalization.CultureInfo.InvariantCulture), Single.Parse(SnapAsStrAry(ii + 1), Globalization.CultureInfo.InvariantCulture)), Single.Parse(SnapAsStrAry(ii + 2), Globalization.CultureInfo.InvariantCulture))
            Me.UseWorkspaceInfo = CBool(SnapAsStrAry(ii + 3))

            'PresetID
            Me.PresetID = CInt(SnapAsStrAry(ii + 4))
        End Sub
        ''' <summary>
        ''' Layer dictionary (keys are layer id)
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property LayerStatesDict As Dictionary(Of Integer, Tuple(Of Boolean, Boolean))
            Get
                Return Me.LayerStates
            End Get
            Set(ByVal value As Dictionary(Of Integer, Tuple(Of Boolean, Boolean)))
                Me.LayerStates = value
            End Set
        End Property

        ''' <summary>
        ''' Used to get or set workspace info: (PointF for worksapce upper left point, float for workspace scale)
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property WorkspaceLocationInfo As Tuple(Of PointF, Single)
            Get
                Return Me.WorkspaceLocation
            End Get
            Set(ByVal value As Tuple(Of PointF, Single))
                Me.WorkspaceLocation = value
            End Set
        End Property

        ''' <summary>
        ''' Used to get or set whether the workspace location should be modified upon loading in the snapshot
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property UseWorkspaceLocation As Boolean
            Get
                Return Me.UseWorkspaceInfo
            End Get
            Set(ByVal value As Boolean)
                Me.UseWorkspaceInfo = value
            End Set
        End Property

        ''' <summary>
        ''' Used to get or set the name of the layer snapshot.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property LayerSnapshotName As String
            Get
                Return Me.SnapshotName
            End Get
            Set(ByVal value As String)
                Me.SnapshotName = value
            End Set
        End Property

        ''' <summary>
        ''' Used to get or set the layer preset ID
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property LayerPresetID As Integer
            Get
                Return Me.PresetID
            End Get
            Set(ByVal value As Integer)
                Me.PresetID = value
            End Set
        End Property
        ''' <summary>
        ''' Captures current layer states into this snapshot.
        ''' </summary>
        ''' <param name="TreeList">The layers treelist. This is needed in order to find the layers that exist and get the current check states.</param>
        ''' <remarks></remarks>
        Public Sub CaptureSnapshot(ByVal TreeList As TreeList)
            'Clear the existing layer dictionary
            Me.LayerStates.Clear()
            For Each node As TreeListNode In TreeList.GetNodeList
                ' Level 0 nodes are skipped; every deeper node must carry a
                ' Workspace_Layers_DS.LayerRow in its Tag or the cast throws, and a repeated
                ' LayerID throws from Dictionary.Add.
                If node.Level <= 0 Then Continue For
                Dim currentlayerdatarow As Workspace_Layers_DS.LayerRow = CType(node.Tag, Workspace_Layers_DS.LayerRow)
                ' Visible and editable flags are read from the layer data row, not from the node's
                ' check state.
                Me.LayerStates.Add(currentlayerdatarow.LayerID, Tuple.Create(Of Boolean, Boolean)(currentlayerdatarow.LayerVisible, currentlayerdatarow.LayerEditable))
            Next
            'Store current workspace location (Point and single)
            Me.WorkspaceLocation = Tuple.Create(Of PointF, Single)(FORMWorkspace.DiagramWS.DocPosition, FORMWorkspace.DiagramWS.DocScale)
        End Sub
        ''' <summary>
        ''' Returns the value of the next presetID to be used. Increments NextPresetID so that it is not used again
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetNewPresetID() As Integer
            ' Each call uses up one value of NextPresetID, so two snapshots built with New() never
            ' get the same ID from this function.
            Dim PresetToUse As Integer = NextPresetID
            NextPresetID += 1 'Increment so that this presetID is not used again
            Return PresetToUse
        End Function

        ''' <summary>
        ''' Copy to another snapshot
        ''' </summary>
        ''' <param name="OtherSnapshot">The other snapshot which will be filled in by the contents of this one.</param>
        ''' <remarks></remarks>
        Public Sub CopyTo(ByVal OtherSnapshot As LayerSnapshot)
            ' Copies name, layer states, location and the use-location flag but never PresetID, so
            ' the target keeps its own ID. A fresh dictionary is built so later edits to either
            ' snapshot's states don't reach the other.
            With OtherSnapshot
                Dim NewLayerStates As New Dictionary(Of Integer, Tuple(Of Boolean, Boolean))
                Dim NewName As String = Me.SnapshotName
                For index = 0 To Me.LayerStates.Count - 1
                    Dim NewKey = Me.LayerStates.Keys(index)
                    NewLayerStates.Add(NewKey, Tuple.Create(Of Boolean, Boolean)(Me.LayerStates(NewKey).Item1, Me.LayerStates(NewKey).Item2))
                Next
                Dim NewWorkspaceLocInfo = Tuple.Create(Of PointF, Single)(Me.WorkspaceLocation.Item1, Me.WorkspaceLocation.Item2)
                Dim NewUseWorkspaceLocation As Boolean = Me.UseWorkspaceLocation

                'Copy name, states, location info, and use location info
                .LayerSnapshotName = NewName
                .LayerStatesDict = NewLayerStates
                .WorkspaceLocationInfo = NewWorkspaceLocInfo
                .UseWorkspaceLocation = NewUseWorkspaceLocation
            End With
        End Sub

        ''' <summary>
        ''' Formats the information in the snapshot in a way needed for file writing
        ''' </summary>
        ''' <param name="IdentifierNum">The identifier used in the file</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Friend Function GetSnapshotFileWriteLine(IdentifierNum As Integer) As String
            Dim sb As New System.Text.StringBuilder
            ' Field order must match the New(SnapFromFile) parser exactly. Booleans are written as
            ' True/False so CBool can read them back, and layers go out in dictionary order, which
            ' the parser rebuilds in the same order.
            sb.Append("Snapshot" & IdentifierNum & "=")
            'This first section is in same order as constructor
            sb.Append(RemoveFluidComma(Me.SnapshotName, "", True) & ",")
            sb.Append(Me.LayerStates.Count & ",")
            For Each ID In Me.LayerStates.Keys
                sb.Append(ID & "," & Me.LayerStates(ID).Item1 & "," & Me.LayerStates(ID).Item2 & ",")
            Next
            sb.Append(Me.WorkspaceLocation.Item1.X.ToString(Globalization.CultureInfo.InvariantCulture) & "," & Me.WorkspaceLocation.Item1.Y.ToString(Globalization.CultureInfo.InvariantCulture) & "," & Me.WorkspaceLocation.Item2.ToString(Globalization.CultureInfo.InvariantCulture) & ",")
            sb.Append(Me.UseWorkspaceLocation & ",")
            sb.Append(Me.PresetID)
            Return sb.ToString
        End Function
    End Class

    ''' <summary>
    ''' Stores information about the layer scenario comparison.
    ''' </summary>
    ''' <remarks></remarks>
    Partial Friend Class LayerScenarioComparisonSpec

        Friend ComparedScenarioIndex As Integer = 1 'in reference to the index number of the scenario being compared to, whether relative or not
        Friend ShowDifferencesInLabels As Boolean = False
        Friend ShowDeletedObjects As Boolean = True
        Friend ComparisonType As ComparisonMode = ComparisonMode.Explicit
        Friend RelativeScenario As RelativeScenarioTypes = RelativeScenarioTypes.Parent
        Friend RelativeScenarioIndex As Integer = -1
        Friend ShowFullScenarioName As Boolean = False
        Friend LayerID As Integer = -1
        'Not written to file
        Friend ReloadDifferences As Boolean = True
        'Upon load, difference lists referred to in the layers will be filled in and stored here
        Friend PipeDifferencesPerObject As New Dictionary(Of Integer, SortedList(Of String, Tuple(Of Object, Object)))
        'key is name of pipe, then within, sorted list, parameter name, current value, relative (to layer comparison) value
        Friend JctDifferencesPerObject As New Dictionary(Of Integer, SortedList(Of String, Tuple(Of Object, Object)))
        'key is name of pipe (or junction), then within, item 1 is current value, item 2 is relative (to layer comparison) value
        Friend AddedPipeTags As New List(Of Integer)
        Friend AddedJctTags As New List(Of Integer)
        Friend MissingPipeTags As List(Of Integer)
        Friend MissingJctTags As List(Of Integer)

        'Number of different / identical objects in both type comparison and legend datatable information building
        Private NumDifferentObjects As Integer
        Private NumIdenticalObjects As Integer
        Public Sub New()
        End Sub
        Public Sub New(BuildStr As String)
            ' An empty string or one with fewer than five fields leaves every default in place.
            ' The sixth and seventh fields are optional, so shorter strings still load with
            ' RelativeScenarioIndex -1 and ShowFullScenarioName False.
            If String.IsNullOrEmpty(BuildStr) Then Exit Sub
            Dim BuildStrAry() As String = BuildStr.Split("|")
            If BuildStrAry.Length < 5 Then Exit Sub
            Me.ComparedScenarioIndex = CInt(BuildStrAry(0))
            Me.ShowDifferencesInLabels = CBoolean(BuildStrAry(1))
            Me.ShowDeletedObjects = CBoolean(BuildStrAry(2))
            Me.ComparisonType = CType(CInt(BuildStrAry(3)), ComparisonMode)
            Me.RelativeScenario = CType(CInt(BuildStrAry(4)), RelativeScenarioTypes)
            If BuildStrAry.Length > 5 Then Me.RelativeScenarioIndex = CInt(BuildStrAry(5))
            If BuildStrAry.Length > 6 Then Me.ShowFullScenarioName = CBoolean(BuildStrAry(6))
        End Sub

        ''' <summary>
        ''' Loads differences between layer source scenario and this layer based on this layers source scenario
        ''' </summary>
        ''' <remarks></remarks>
        Friend Sub LoadDifferences()
            ' Cleared first so the flag is off even when the spec is not defined and the method
            ' exits early.
            Me.ReloadDifferences = False
            ' LoadingSCDifferences must be reset on every exit path; both the early exit and the
            ' normal end below clear it.
            LoadingSCDifferences = True
            Me.NumDifferentObjects = 0
            Me.NumIdenticalObjects = 0

            'This clears out layer differences, as well as scenario pipe objects that have totals already calculated
            ComponentData.ScenarioMgr.UpdateCurrentScenario(True, True, False)
            ComponentData.ScenarioMgr.ClearScenarioPipeJctTotalDoneFlags() 'Don't recalculate scenario object totals if not needed
            ComponentData.ScenarioMgr.ClearScenarioUDTsDoneFlags() 'Don't recalculate scenario UDTs if not needed
            Me.PipeDifferencesPerObject.Clear()
            Me.JctDifferencesPerObject.Clear()
            Me.AddedPipeTags.Clear()
            Me.AddedJctTags.Clear()
            Dim NumsToCompare As Integer = If(Me.ComparisonType = ComparisonMode.Explicit, Me.ComparedScenarioIndex, Me.GetRelativeScenarioNamesAndIndices()(Me.RelativeScenario).Item2)
            If Not Me.Defined() Then
                LoadingSCDifferences = False
                Exit Sub
            End If
            Dim FirstScenarioData As New ScenarioCompare.ScenarioComparisonLayerData(NumsToCompare)
            FirstScenarioData.ProcessDataForScenarioComparisonLayer(Me)
            LoadingSCDifferences = False
        End Sub

        ''' <summary>
        ''' Assigns appropriate violation color to pipes and junctions that have a difference.
        ''' </summary>
        ''' <remarks></remarks>
        Friend Sub ApplyColors()
            ' Each of these checks returns before LoadDifferences, so the colours and counts from
            ' the previous run stay on the diagram.
            If ComponentData.ScenarioMgr.SettingScenario Then Exit Sub

            If SuppressApplySCLayer Then Exit Sub
            'If set, this flag indicates that we're in the process of changing scenarios. When we switch scenarios, the scenario index
            'stored in the layer info is set before the scenarios are actually changed (see LayerScenarioComparisonSpec.LoadDifferences
            'for similar code). The difference is that if we switch scenarios back and forth, this code runs and takes a huge amount of
            'time -- especially if there's a large number of differences in the list. Instead, we'll wait until the scenario has
            'actually changed before we update the colors.

            If FORMMDI.WorkspaceLayers.NodesLoading Then Exit Sub 'do not do if Workspace_Layers is being loaded or a layer is copied, etc., else it takes a very long time to build it!
            ' Recomputes differences on every call and resets both counters, so the counts reflect
            ' only this run.
            LoadDifferences()

            'NOTE: Apply colors does not color the legend (of course) - this has to be done at the time of making it
            'for pipes
            For Each DifferentPipeTag As Integer In Me.PipeDifferencesPerObject.Keys
                Dim PipeInd As Integer = PipeIndexFromTag(DifferentPipeTag)
                If Me.AddedPipeTags.Contains(DifferentPipeTag) Then
                    'Change this color at the same time when making the legend...
                    PipeObj(PipeInd).GoPipe.LayerColor = GlobalLayerSettings.AppliedColor
                ElseIf PipeDifferencesPerObject(DifferentPipeTag).Count > 0 Then
                    PipeObj(PipeInd).GoPipe.LayerColor = GlobalLayerSettings.ViolationColor
                    NumDifferentObjects += 1
                Else
                    'Here the tag exists in both scenarios, but the item is the same
                    'Default pipe color:
                    PipeObj(PipeInd).GoPipe.LayerColor = ComponentData.WorkspacePref.PipeColor
                    NumIdenticalObjects += 1
                End If
                PipeObj(PipeInd).UpdateLabel(True)
            Next
            'for junctions
            For Each DifferentJctTag As Integer In Me.JctDifferencesPerObject.Keys
                Dim JctInd As Integer = JctIndexFromTag(DifferentJctTag)
                Dim JctUseIconInd As Integer = JctObj(JctInd).IconIndex
                ' -1 means no per-object icon or rotation, so the toolbox default for the junction
                ' type is used.
                If JctUseIconInd = -1 Then JctUseIconInd = ComponentData.ToolboxData(JctObj(JctInd).JctType).UserDefaultIcon
                Dim JctUseIconRot As Integer = JctObj(JctInd).IconRotation
                If JctUseIconRot = -1 Then JctUseIconRot = ComponentData.ToolboxData(JctObj(JctInd).JctType).UserDefaultRotation
                If Me.AddedJctTags.Contains(DifferentJctTag) Then
                    'Change this color at the same time when making the legend...
                    JctObj(JctInd).GoJunction.Image.Image = GetJunctionIcon(CType(JctObj(JctInd).JctType, JunctionTypeEnum), JctUseIconInd, CType(JctUseIconRot, System.Drawing.RotateFlipType), Workspace_Layers_Module.GlobalLayerSettings.AppliedColor, False)
                Else
                    If Me.JctDifferencesPerObject(DifferentJctTag).Count > 0 Then
                        JctObj(JctInd).GoJunction.Image.Image = GetJunctionIcon(CType(JctObj(JctInd).JctType, JunctionTypeEnum), JctUseIconInd, CType(JctUseIconRot, System.Drawing.RotateFlipType), GlobalLayerSettings.ViolationColor, False)
                        NumDifferentObjects += 1
                    Else
                        JctObj(JctInd).GoJunction.Image.Image = GetJunctionIcon(CType(JctObj(JctInd).JctType, JunctionTypeEnum), JctUseIconInd, CType(JctUseIconRot, System.Drawing.RotateFlipType), Drawing.Color.Gray, False)
                        NumIdenticalObjects += 1
                    End If
                End If
                JctObj(JctInd).UpdateJctLabel(True) 'Must be called after changing the color (so colored label can be recreated)
            Next
            ' Placed after both loops so the legend sees the final different and identical counts.
            Me.LoadAndPlaceLegend()
            FORMWorkspace.DiagramWS.Invalidate() 'We want to see changes after the scenario is applied so we invalidate at the end
        End Sub
        ''' <summary>
        ''' Format layer differences for the popup that appears when hovering the mouse over a time series point. Data formatted a particular way
        ''' so that text doesn't wrap, the index is one column, item is two columns, etc.
        ''' </summary>
        ''' <param name="isPipe">flag indicating whether the object is a pipe</param>
        ''' <param name="ObjectTag">object tag</param>
        ''' <returns>list of string arrays that can be inserted into a spreadsheet control</returns>
        ''' <remarks></remarks>
        Friend Function GetDifferencesPerObjectForPopup(ByVal isPipe As Boolean, ByVal ObjectTag As Integer) As List(Of String())
            Dim DifferencesToReturn As New List(Of String())
            Dim currentScenarioName = If(Me.ShowFullScenarioName,
                                         ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).FullPath,
                                         ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).Name)
            ' Explicit mode names ComparedScenarioIndex; relative mode names
            ' RelativeScenarioIndex, which must have been set from its default of -1.
            Dim otherScenarioName = If(Me.ShowFullScenarioName,
                                       ComponentData.ScenarioMgr.Scenario(If(Me.ComparisonType = ComparisonMode.Explicit,
                                                                             Me.ComparedScenarioIndex, Me.RelativeScenarioIndex)).FullPath,
                                       ComponentData.ScenarioMgr.Scenario(If(Me.ComparisonType = ComparisonMode.Explicit,
                                                                             Me.ComparedScenarioIndex, Me.RelativeScenarioIndex)).Name)
            ' Header row is label, current scenario, compared scenario; each later row is
            ' parameter name, current value, compared value.
            DifferencesToReturn.Add({"Scenario", currentScenarioName, otherScenarioName})
            'Note: if object does not exist in one it is not necessarily a new tank (the object that is paired with it must still exist in both scenarios)

            Dim TotalsToUse = If(isPipe, Me.PipeDifferencesPerObject, Me.JctDifferencesPerObject)
            ' An added tag replaces the header row with a single "DELETED" cell, giving one row of
            ' one column. Otherwise ObjectTag must be a key of the matching difference dictionary
            ' or the lookup throws.
            If If(isPipe, Me.AddedPipeTags, Me.AddedJctTags).Contains(ObjectTag) Then
                DifferencesToReturn(0) = {"DELETED"}
            Else
                For Each ParamName In TotalsToUse(ObjectTag).Keys
                    DifferencesToReturn.Add({ParamName, CStr(TotalsToUse(ObjectTag)(ParamName).Item1), CStr(TotalsToUse(ObjectTag)(ParamName).Item2)})
                Next
            End If
            Return DifferencesToReturn
        End Function

    End Class

#End Region

End Module
