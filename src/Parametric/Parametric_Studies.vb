' Defines a parametric study: an ordered list of independent collections, each holding one or more
' input parameters whose value lists advance together, plus an ordered list of dependent output
' parameters. Editing methods add, move and duplicate entries by list index, shifting indices so
' drop positions land correctly. SetupToRun must be called before a run. It generates every
' child's values, checks that sibling counts match, records names and descriptions in a new Model
' and resets the per-collection counters. A run then reads values with GetCurrentIndependentValue
' and steps through every combination with IncrementIndices. CopyMeFrom, IsEquivalentTo and
' GetDifferenceList support snapshotting and comparing studies.
Namespace Parametric

    ''' <summary>
    ''' Holds the study configuration plus run-time iteration state. The index lists,
    ''' TotalNumberOfRuns and Model only mean something after SetupToRun has run for the current
    ''' configuration.
    ''' </summary>
    Public Class Study

        ''' <summary>
        ''' Current position of each independent collection in its value list, one entry per
        ''' collection in Independents order. SetupToRun resets every entry to zero, and
        ''' IncrementIndices advances them like an odometer.
        ''' </summary>
        Private ReadOnly _currentIndices As New List(Of Integer)
        ''' <summary>
        ''' Number of values for each collection, parallel to _currentIndices. Each entry is the
        ''' count shared by all children of that collection, which SetupToRun checks are equal.
        ''' </summary>
        Private ReadOnly _valueCounts As New List(Of Integer)


        'Last selected tree row stuff
        Private _LastFocusedPrimaryIndex As Integer

        ''' <summary>
        ''' ToString returns this, so any list that displays a Study shows this name.
        ''' </summary>
        Public Property Name As String = "Unnamed Study"
        Public Overrides Function ToString() As String
            Return Name
        End Function

        ''' <summary>
        ''' Each collection groups independents that vary together, while collections vary against
        ''' each other, so the number of runs is the product of their value counts.
        ''' </summary>
        Public ReadOnly Property Independents As New List(Of ParamIndependentCollection)
        Public ReadOnly Property Dependents As New List(Of ParamDependent)

        ''' <summary>
        ''' IsDefined requires this to be above zero and RunTimeLimitUnits to belong to the unit
        ''' family that method tests.
        ''' </summary>
        Public Property RunTimeLimit As Single = 5.0
        Public Property RunTimeLimitUnits As String = "minutes"


        ''' <summary>
        ''' Only SetupToRun sets this, so it reads zero or a stale value until setup has run for the
        ''' current configuration.
        ''' </summary>
        Private _totalNumberOfRuns As Integer
        Public ReadOnly Property TotalNumberOfRuns As Integer
            Get
                Return _totalNumberOfRuns
            End Get
        End Property


        Public Property IsRunning As Boolean
        Public Property RunTimeLimitExceeded As Boolean

        'Last selected tree row stuff
        Public Property LastFocusedIsIndependent As Boolean = True
        ''' <summary>
        ''' Tree-row focus is copied by CopyMeFrom but not compared by IsEquivalentTo or
        ''' GetDifferenceList, so a change of focus alone never makes two studies differ.
        ''' </summary>
        Public Property LastFocusedPrimaryIndex As Integer
            Get
                Return _LastFocusedPrimaryIndex
            End Get
            Set(value As Integer)
                _LastFocusedPrimaryIndex = value
            End Set
        End Property
        Public Property LastFocusedChildIndex As Integer = 0


        '------------------
        'Core Creation Code
        '------------------
        Public Sub New()
            'Nothing to do
        End Sub
        Public Sub New(name As String)
            Me.Name = name
        End Sub


        ''' <summary>
        ''' Creates a collection and its single parameter under the same name. ShowOnlyFirstChild
        ''' marks it as a one-parameter entry, and the parameter starts as a pipe input with a
        ''' linear start/stop/count distribution.
        ''' </summary>
        Public Sub AddNewChildlessIndependent(name As String)

            Dim newCollection As New ParamIndependentCollection(name)
            newCollection.ShowOnlyFirstChild = True

            Dim newParam As New ParamIndependent(name)
            newParam.APIParameter.ObjectType = AFTAPIParameters.APIParamObj.PipeInput

            newParam.Distribution.DistributionType = Distribution.Distributions.LinearStartStopCount

            newCollection.Children.Add(newParam)
            Me.Independents.Add(newCollection)

        End Sub
        ''' <summary>
        ''' Unlike AddNewChildlessIndependent, the collection starts with no children, and
        ''' SetupToRun throws if it is still empty at run time.
        ''' </summary>
        Public Function AddNewEmptyIndependentCollection(name As String) As ParamIndependentCollection

            Dim newCollection As New ParamIndependentCollection(name)

            Me.Independents.Add(newCollection)

            Return newCollection

        End Function

        Public Sub AddCollection(collection As ParamIndependentCollection)

            ' Appends the given collection object itself at the end of Independents.
            Me.Independents.Add(collection)

        End Sub

        ''' <summary>
        ''' The parameter keeps the default object type and distribution of a new ParamIndependent,
        ''' and the collection passed in need not belong to this study.
        ''' </summary>
        Public Function AddNewParameterToCollection(collection As ParamIndependentCollection, name As String) As ParamIndependent

            Dim newParam As New ParamIndependent(name)
            collection.Children.Add(newParam)

            Return newParam

        End Function

        ''' <summary>
        ''' Appends to the end of Dependents and defaults the parameter to a pipe output with a
        ''' fixed parameter id, which the caller can change afterwards.
        ''' </summary>
        Public Function AddNewDependent(name As String) As ParamDependent

            Dim newdependent As New ParamDependent(name)
            Me.Dependents.Add(newdependent)

            newdependent.APIParameter.ObjectType = AFTAPIParameters.APIParamObj.PipeOutput
            newdependent.APIParameter.ParameterId = 21


            Return newdependent

        End Function

        Public Sub AddDependent(dependent As ParamDependent)

            Me.Dependents.Add(dependent)

        End Sub

        '------------------
        'Core Movement Code
        '------------------
        Friend Sub MoveIndependentCollection(toMoveCollectionIndex As Integer, targetCollectionIndex As Integer)

            'collection Drop target variables seem poorly designed, they're backwards, the target is effectively the inserted datum...
            'so when moving "down" the targetIndex is effectively the index of the collection AFTER where it will be dropped/inserted.
            '...so it ends up off by one.

            Dim movedCollection As ParamIndependentCollection = Me.Independents.Item(toMoveCollectionIndex)

            ' The target index is applied after removal, so it counts positions in the shortened
            ' list: moving index 0 to 2 in A,B,C,D gives B,C,A,D.
            Me.Independents.RemoveAt(toMoveCollectionIndex)
            Me.Independents.Insert(targetCollectionIndex, movedCollection)

        End Sub
        Friend Sub MoveChildlessCollectionParamIntoExistingCollectionWithChildren(toMoveCollectionIndex As Integer, targetCollectionIndex As Integer, targetChildIndex As Integer)

            'collection Drop target variables seem poorly designed, they're backwards, the target is effectively the inserted datum...
            'so when moving "down" the targetIndex is effectively the index of the collection AFTER where it will be dropped/inserted.
            '...so it ends up off by one.

            If (toMoveCollectionIndex < targetCollectionIndex AndAlso targetChildIndex <> Me.Independents(targetCollectionIndex).Children.Count) Then

                ' When moving down, the drop index refers to the shifted row, so it is bumped by
                ' one. When it already equals the child count, the param is appended, and a bump
                ' would pass Insert's upper bound. Example: dropping from collection 1 into
                ' collection 3 at child 2 of 5 inserts at child 3.
                targetChildIndex += 1

            End If

            ' A childless entry holds its one param at position 0, and the whole source collection
            ' is dropped afterwards, not just emptied.
            Dim movedParam As ParamIndependent = Me.Independents.Item(toMoveCollectionIndex).Children(0)

            ' Inserting before the removal keeps targetCollectionIndex valid. Removing first would
            ' shift every later collection down by one when moving down.
            Me.Independents.Item(targetCollectionIndex).Children.Insert(targetChildIndex, movedParam)

            'be careful, this can change the count, so only after we've relied on them.
            Me.Independents.RemoveAt(toMoveCollectionIndex)

        End Sub
        Friend Sub MoveChildParamOutOfCollectionIntoNewChildlessCollection(toMoveCollectionIndex As Integer, targetCollectionIndex As Integer, toMoveChildIndex As Integer)

            'collection Drop target variables seem poorly designed, they're backwards, the target is effectively the inserted datum...
            'so when moving "down" the targetIndex is effectively the index of the collection AFTER where it will be dropped/inserted.
            '...so it ends up off by one.

            If ((toMoveCollectionIndex < targetCollectionIndex)) Then
                ' Example: a param from collection 0 dropped at 2 becomes a new collection at
                ' index 3. The source collection is not removed here, so no removal shift offsets
                ' the bump.
                targetCollectionIndex += 1
            End If

            Dim movedParam As ParamIndependent = Me.Independents.Item(toMoveCollectionIndex).Children(toMoveChildIndex)

            ' The source collection stays in the list even if this empties it, and an empty
            ' collection makes SetupToRun throw.
            Me.Independents.Item(toMoveCollectionIndex).Children.RemoveAt(toMoveChildIndex)

            ' Built without a name, unlike AddNewChildlessIndependent. SetupToRun reports
            ' single-child collections under their parameter's name anyway.
            Dim newCollection As New ParamIndependentCollection()
            newCollection.ShowOnlyFirstChild = True
            newCollection.Children.Add(movedParam)
            Me.Independents.Insert(targetCollectionIndex, newCollection)

        End Sub
        Friend Sub MoveChildBetweenCollectionsWithChildren(toMoveCollectionIndex As Integer, targetCollectionIndex As Integer, toMoveChildIndex As Integer, targetChildIndex As Integer)

            'collection Drop target variables seem poorly designed, they're backwards, the target is effectively the inserted datum...
            'so when moving "down" the targetIndex is effectively the index of the collection AFTER where it will be dropped/inserted.
            '...so it ends up off by one.

            If (toMoveCollectionIndex < targetCollectionIndex AndAlso targetChildIndex <> Me.Independents(targetCollectionIndex).Children.Count) Then

                ' Same rule as MoveChildlessCollectionParamIntoExistingCollectionWithChildren: the
                ' index is bumped when moving down unless the drop is at the end of the target's
                ' children.
                targetChildIndex += 1

            End If

            Dim movedParam As ParamIndependent = Me.Independents.Item(toMoveCollectionIndex).Children(toMoveChildIndex)

            'be careful, this can change the count, so only after we've relied on toMoveChild.
            Me.Independents.Item(targetCollectionIndex).Children.Insert(targetChildIndex, movedParam)
            ' Collection indices don't change here, because only children lists are edited.
            Me.Independents.Item(toMoveCollectionIndex).Children.RemoveAt(toMoveChildIndex)

        End Sub
        Friend Sub MoveDependent(toMoveIndex As Integer, targetIndex As Integer)

            ' Both indices are clamped into 0..Count-1, so an out-of-range drop moves the item to
            ' the first or last position instead of throwing. With 3 dependents, a target of 7
            ' becomes 2.
            If toMoveIndex < 0 Then toMoveIndex = 0
            If toMoveIndex > Dependents.Count - 1 Then toMoveIndex = Dependents.Count - 1
            If targetIndex < 0 Then targetIndex = 0
            If targetIndex > Dependents.Count - 1 Then targetIndex = Dependents.Count - 1

            Dim movedDependent As ParamDependent

            ' Because the item is removed before it is inserted, targetIndex counts positions in
            ' the list without the moved item.
            movedDependent = Dependents.Item(toMoveIndex)
            Dependents.RemoveAt(toMoveIndex)
            Dependents.Insert(targetIndex, movedDependent)

        End Sub

        '------------------
        'Core Duplication Code
        '------------------
        Friend Sub DuplicateCollection(collectionIndex As Integer, addCopyToChildren As Boolean)

            ' The copy is a new collection filled by CopyMeFrom. It is placed right after the
            ' source, pushing later collections down by one.
            Dim new_Collection As New ParamIndependentCollection
            new_Collection.CopyMeFrom(Me.Independents(collectionIndex))

            With new_Collection
                .Name = .Name + " - Copy"
            End With

            ' The collection name always gets the suffix, but child names get it only on request.
            ' 'Flow' with child 'Q' becomes 'Flow - Copy' with 'Q - Copy' when addCopyToChildren
            ' is True.
            If addCopyToChildren Then
                For Each item As ParamIndependent In new_Collection.Children
                    With item
                        .Name = .Name + " - Copy"
                    End With
                Next
            End If

            Me.Independents.Insert(collectionIndex + 1, new_Collection)

        End Sub
        Friend Sub DuplicateDependent(dependentIndex As Integer)

            ' Same pattern as DuplicateCollection: copy, add ' - Copy' to the name, then insert
            ' right after the original.
            Dim new_dependent As New ParamDependent()
            new_dependent.CopyMeFrom(Me.Dependents(dependentIndex))

            With new_dependent
                .Name = .Name + " - Copy"
            End With

            Me.Dependents.Insert(dependentIndex + 1, new_dependent)

        End Sub
        Friend Sub DebugPrintIndependents()

            ' Debug.Print writes to the attached trace listeners and is compiled out of builds
            ' without the DEBUG constant.
            Debug.Print("---Study Independents---")
            For Each group As ParamIndependentCollection In Me.Independents
                Debug.Print("GROUP: " & group.Name)
                For Each Param As ParamIndependent In group.Children
                    Debug.Print(vbTab & Param.Name)
                Next
            Next
            Debug.Print("------------------------")
            Debug.Print("")

        End Sub

        ''' <summary>
        ''' Each SetupToRun assigns a new Model and fills it with the study's names, descriptions
        ''' and value lists.
        ''' </summary>
        Friend Property Model As ParametricDataDotNetStandard.Model.ParametricStudyModel

        Friend Sub SetupToRun()

            'Setup Available

            _currentIndices.Clear()
            ' Both lists are rebuilt from scratch on every setup, so positions from a previous run
            ' never carry over.
            _valueCounts.Clear()

            ' Model is replaced before validation, so if a check below throws, Model and the index
            ' lists are left partly filled.
            Model = New ParametricDataDotNetStandard.Model.ParametricStudyModel() With {.StudyInfo = New ParametricDataDotNetStandard.Model.StudyInfoModel() With _
                                                                                            {.StudyName = Name, .ModelName = ProjectName, _
                                                                                             .ScenarioName = ComponentData.ScenarioMgr.ActiveScenario.Name, _
                                                                                             .StudyRunStartedTime = Now, _
                                                                                             .StudySource = My.Application.Info.ProductName & " " & My.Application.Info.Version.ToString()}}

            If Me.Independents.Count = 0 Then
                Throw New System.InvalidOperationException("Attempted to start parametric run with no independents")
            End If

            ' Running product of the collection value counts. A single-child collection with 3
            ' values and a two-child collection with 4 values each give 3 × 4 = 12 runs.
            Dim totalCount As Integer = 1
            For Each collection In Me.Independents

                If collection.Children.Count = 0 Then
                    Throw New System.InvalidOperationException("An independent with no children exists")
                End If

                Dim colData As New List(Of List(Of Single))
                Dim paramNames As New List(Of String)
                Dim paramFriendlyNames As New List(Of String)

                Dim count As Integer
                ' Children are parallel columns: value k of every child is used together in the
                ' same run.
                For synchronizedColumnIndex = 0 To collection.Children.Count - 1
                    Dim param = collection.Children(synchronizedColumnIndex)
                    ' Generates the values from the distribution settings. They must exist before
                    ' the count check below and before GetCurrentIndependentValue reads them.
                    param.Distribution.SetValuesFromDistribution()

                    'Add values to data
                    colData.Add(param.Distribution.Values)
                    paramNames.Add(param.Name)

                    ' The first child fixes the count, and every later sibling must match it
                    ' because they share one entry in _currentIndices.
                    If synchronizedColumnIndex = 0 Then
                        count = collection.Children(0).Distribution.Values.Count
                    Else
                        If count <> param.Distribution.Values.Count Then
                            Throw New System.InvalidOperationException("A child independent with a count differing from its siblings exists")
                        End If
                    End If

                    paramFriendlyNames.Add(param.FriendlyDescription & " " & param.Distribution.FriendlyDescription)

                Next

                ' Descriptions are kept per collection, with one inner entry per child.
                Model.StudyInfo.IndependentInputParameterDescription.Add(paramFriendlyNames)

                ' A single-child collection is reported under its parameter's name, in line with
                ' such entries showing only their first child.
                If collection.Children.Count = 1 Then
                    Model.RawData.IndependentCollectionNames.Add(paramNames(0))
                Else
                    Model.RawData.IndependentCollectionNames.Add(collection.Name)
                End If
                Model.RawData.IndependentParameterNames.Add(paramNames)
                Model.RawData.IndependentData.Add(colData)

                ' Every collection starts at its first value, so the first run uses value 0 of
                ' each.
                _currentIndices.Add(0)
                _valueCounts.Add(count)

                totalCount *= count

            Next

            _totalNumberOfRuns = totalCount

            ' Dependents have no values to generate, so only their names and descriptions go into
            ' the model, in list order.
            For Each dependent In Me.Dependents

                Model.RawData.DependentParameterNames.Add(dependent.Name)
                Model.StudyInfo.DependentInputParameterDescription.Add(dependent.FriendlyDescription)

            Next

        End Sub

        ''' <summary>
        ''' Every child of a collection is read at the collection's shared index, so siblings
        ''' advance in lockstep. This is only valid after SetupToRun has filled both the values and
        ''' the index lists.
        ''' </summary>
        Friend Function GetCurrentIndependentValue(independentIndex As Integer, childIndex As Integer) As Single
            Return Me.Independents(independentIndex).Children(childIndex).Distribution.Values(_currentIndices(independentIndex))
        End Function

        ''' <summary>
        ''' Advances _currentIndices like an odometer, with the last collection moving fastest. With
        ''' counts [2,3] at [0,2], index 1 rolls to 0 and index 0 becomes 1, giving [1,0] and True.
        ''' At [1,2], index 1 rolls over and index 0 is already full, so it returns False. Across N
        ''' combinations it returns True N-1 times.
        ''' </summary>
        Public Function IncrementIndices() As Boolean

            ' With no entries the loop body never runs and the exception below is thrown, so
            ' SetupToRun must come first.
            For i = _currentIndices.Count - 1 To 0 Step -1

                Dim val = _currentIndices(i)

                'See if the value can be incremented without rollover
                If val < _valueCounts(i) - 1 Then
                    _currentIndices(i) += 1
                    'Increment was successful, return true
                    Return True
                End If

                'if we made it this far, incrementing at this index level caused rollover

                'if we are at the last index and can't increment, return false
                If i = 0 Then Return False

                'set current value to 0 and proceed to increment the next (outer) loop 
                _currentIndices(i) = 0

            Next

            'if we made it this far something went horribly wrong
            Throw New InvalidOperationException("Parametric index increment fell through loop unexpectedly")

        End Function

        ''' <summary>
        ''' Builds new collection and dependent objects from the other study's, so these lists don't
        ''' hold the other study's objects. Run state such as IsRunning, TotalNumberOfRuns and Model
        ''' is not copied.
        ''' </summary>
        Friend Sub CopyMeFrom(ByVal otherStudy As Study)

            Name = otherStudy.Name
            LastFocusedIsIndependent = otherStudy.LastFocusedIsIndependent
            LastFocusedPrimaryIndex = otherStudy.LastFocusedPrimaryIndex
            LastFocusedChildIndex = otherStudy.LastFocusedChildIndex

            ' Existing entries are cleared first, so copying replaces the lists rather than
            ' merging into them.
            Me.Independents.Clear()
            For Each otherIndependent As ParamIndependentCollection In otherStudy.Independents
                Dim new_independent As New ParamIndependentCollection
                new_independent.CopyMeFrom(otherIndependent)
                Me.Independents.Add(new_independent)
            Next

            Me.Dependents.Clear()
            For Each otherDependent As ParamDependent In otherStudy.Dependents
                Dim new_dependent As New ParamDependent
                new_dependent.CopyMeFrom(otherDependent)
                Me.Dependents.Add(new_dependent)
            Next

            Me.RunTimeLimit = otherStudy.RunTimeLimit
            Me.RunTimeLimitUnits = otherStudy.RunTimeLimitUnits

        End Sub
        ''' <summary>
        ''' Order-sensitive: collections and dependents are compared pairwise by position, so the
        ''' same items in a different order count as different. Focus fields are not compared.
        ''' </summary>
        Friend Function IsEquivalentTo(ByVal otherStudy As Study) As Boolean

            If Name <> otherStudy.Name Then
                Return False
            End If

            If Me.Independents.Count <> otherStudy.Independents.Count Then
                Return False
            End If
            For i As Integer = 0 To Me.Independents.Count - 1
                If Me.Independents.Item(i).IsEquivalentTo(otherStudy.Independents(i)) = False Then
                    Return False
                End If
            Next

            If Me.Dependents.Count <> otherStudy.Dependents.Count Then
                Return False
            End If
            For i As Integer = 0 To Me.Dependents.Count - 1
                If Me.Dependents.Item(i).IsEquivalentTo(otherStudy.Dependents(i)) = False Then
                    Return False
                End If
            Next

            If Me.RunTimeLimit <> otherStudy.RunTimeLimit Then
                Return False
            End If
            If Me.RunTimeLimitUnits <> otherStudy.RunTimeLimitUnits Then
                Return False
            End If

            Return True

        End Function
        ''' <summary>
        ''' Each tuple is (label, old text, new text). Comparison is by position, so inserting one
        ''' independent at the front reports differences at every later index plus an Existence row
        ''' at the end. With 2 old and 3 new independents, the result includes 'Independent 2:
        ''' Existence' with No and Yes.
        ''' </summary>
        Friend Shared Function GetDifferenceList(ByVal oldItem As Study, ByVal newItem As Study) As List(Of Tuple(Of String, String, String))

            Dim DiffList As New List(Of Tuple(Of String, String, String))

            If oldItem.Name <> newItem.Name Then DiffList.Add(New Tuple(Of String, String, String)("Name", oldItem.Name, newItem.Name))
            If oldItem.RunTimeLimit <> newItem.RunTimeLimit Then
                DiffList.Add(New Tuple(Of String, String, String)("Run Time Limit", oldItem.RunTimeLimit.ToString, newItem.RunTimeLimit.ToString))
            End If
            If oldItem.RunTimeLimitUnits <> newItem.RunTimeLimitUnits Then DiffList.Add(New Tuple(Of String, String, String)("Run Time Limit Units", oldItem.RunTimeLimitUnits, newItem.RunTimeLimitUnits))

            Dim indy As Integer
            ' Loops up to the longer list's count. Past the shorter list's end, only an Existence
            ' row is added for that index.
            For indy = 0 To Math.Max(oldItem.Independents.Count, newItem.Independents.Count) - 1

                If (indy < oldItem.Independents.Count AndAlso indy < newItem.Independents.Count) Then
                    'Item both exist, compare them
                    For Each diff In ParamIndependentCollection.GetDifferenceList(oldItem.Independents(indy), newItem.Independents(indy))
                        DiffList.Add(New Tuple(Of String, String, String)("Independent " & indy.ToString & ": " & diff.Item1, diff.Item2, diff.Item3))
                    Next
                Else
                    If (indy < oldItem.Independents.Count) Then
                        'New doesn't have this parameter, old does
                        DiffList.Add(New Tuple(Of String, String, String)("Independent " & indy.ToString & ": Existence", "Yes", "No"))
                    End If
                    If (indy < newItem.Independents.Count) Then
                        'New has this collection, old doesn't
                        DiffList.Add(New Tuple(Of String, String, String)("Independent " & indy.ToString & ": Existence", "No", "Yes"))
                    End If
                End If

            Next

            Dim depy As Integer
            ' Same positional scheme as for independents, with 'Dependent N' labels.
            For depy = 0 To Math.Max(oldItem.Dependents.Count, newItem.Dependents.Count) - 1

                If (depy < oldItem.Dependents.Count AndAlso depy < newItem.Dependents.Count) Then
                    'Item both exist, compare them
                    For Each diff In ParamDependent.GetDifferenceList(oldItem.Dependents(depy), newItem.Dependents(depy))
                        DiffList.Add(New Tuple(Of String, String, String)("Dependent " & depy.ToString & ": " & diff.Item1, diff.Item2, diff.Item3))
                    Next
                Else
                    If (depy < oldItem.Dependents.Count) Then
                        'New doesn't have this parameter, old does
                        DiffList.Add(New Tuple(Of String, String, String)("Dependent " & depy.ToString & ": Existence", "Yes", "No"))
                    End If
                    If (depy < newItem.Dependents.Count) Then
                        'New has this parameter, old doesn't
                        DiffList.Add(New Tuple(Of String, String, String)("Dependent " & depy.ToString & ": Existence", "No", "Yes"))
                    End If
                End If

            Next

            Return DiffList

        End Function
        ''' <summary>
        ''' With onlyCheckInputLevel, the check stops after the independents and skips the run time
        ''' limit and the dependents' own checks. At least one dependent is still required.
        ''' </summary>
        Friend Function IsDefined(Optional ByVal onlyCheckInputLevel As Boolean = False) As Boolean

            If Me.Independents.Count = 0 Then Return False
            If Me.Dependents.Count = 0 Then Return False

            For Each group In Me.Independents
                If group.IsDefined = False Then Return False
            Next

            If onlyCheckInputLevel Then Return True

            If Me.RunTimeLimit <= 0 Then Return False

            ' IsUnitsInFamily decides whether RunTimeLimitUnits belongs to the family given by
            ' this code.
            Dim unitType As Integer = 24
            If IsUnitsInFamily(unitType, Me.RunTimeLimitUnits) = False Then Return False

            For Each resp In Me.Dependents
                If resp.IsDefined = False Then Return False
            Next

            Return True

        End Function

    End Class

    ''' <summary>
    ''' An output value reported by a run: a display name plus the APIParameter that selects which
    ''' object and parameter to read. ParamIndependent extends it with a value distribution.
    ''' </summary>
    <DebuggerDisplay("ParamDependent {Name}")>
    Public Class ParamDependent

        Public Property Name As String = "Unnamed Parameter"

        Public Property APIParameter As New APIParameter

        Public Sub New()
            'nothing to do
        End Sub
        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub
        ''' <summary>
        ''' Copies the name and hands the parameter fields to APIParameter.CopyMeFrom, keeping this
        ''' instance's own APIParameter object.
        ''' </summary>
        Friend Sub CopyMeFrom(ByVal otherParamDependent As ParamDependent)

            Me.Name = otherParamDependent.Name
            APIParameter.CopyMeFrom(otherParamDependent.APIParameter)

        End Sub
        Friend Function IsEquivalentTo(ByVal otherParamDependent As ParamDependent) As Boolean

            If Me.Name <> otherParamDependent.Name Then Return False
            If Me.APIParameter.IsEquivalentTo(otherParamDependent.APIParameter) = False Then Return False

            Return True

        End Function
        ''' <summary>
        ''' Parameter rows are prefixed 'Parameter - ' so they can be told apart from the Name row.
        ''' </summary>
        Friend Shared Function GetDifferenceList(ByVal oldItem As ParamDependent, ByVal newItem As ParamDependent) As List(Of Tuple(Of String, String, String))

            Dim DiffList As New List(Of Tuple(Of String, String, String))

            If oldItem.Name <> newItem.Name Then DiffList.Add(New Tuple(Of String, String, String)("Name", oldItem.Name, newItem.Name))

            For Each diff In APIParameter.GetDifferenceList(oldItem.APIParameter, newItem.APIParameter)
                DiffList.Add(New Tuple(Of String, String, String)("Parameter - " & diff.Item1, diff.Item2, diff.Item3))
            Next

            Return DiffList

        End Function
        Friend Function IsDefined() As Boolean

            If Me.APIParameter.IsDefined = False Then Return False

            Return True

        End Function

        ''' <summary>
        ''' Looks up object info by ObjectType and parameter info by ParameterId, then composes one
        ''' sentence. A pipe with tag 5 and units 'gpm' ends the sentence with " in units 'gpm' for
        ''' P5." Categories other than analysis, pipe or junction throw NotImplementedException.
        ''' </summary>
        Friend ReadOnly Property FriendlyDescription As String
            Get

                Dim objInfo As AFTAPIParameters.APIParamObjInfo = AFTAPIParameters.APIParamObjInfos(APIParameter.ObjectType)
                Dim paramInfo As AFTAPIParameters.APIParamInfoExt = objInfo.ParameterInfos(APIParameter.ParameterId)

                Dim unitsText As String = If(APIParameter.ParameterUnits = "", "", String.Format(" in units '{0}'", APIParameter.ParameterUnits))

                Dim objTagText As String
                Select Case objInfo.ParamObjCategory
                    Case AFTAPIParameters.APIParamObjCategory.Analysis
                        objTagText = ""
                    Case AFTAPIParameters.APIParamObjCategory.Pipe
                        objTagText = " for P" & APIParameter.ObjectTag.ToString
                    Case AFTAPIParameters.APIParamObjCategory.Junction
                        objTagText = " for J" & APIParameter.ObjectTag.ToString
                    Case Else
                        Throw New NotImplementedException
                End Select

                Return String.Format("The dependent '{0}' will report the parameter '{1}' '{2}'{3}{4}.", Name, objInfo.Name, paramInfo.Name, unitsText, objTagText)

            End Get
        End Property
    End Class

    ''' <summary>
    ''' An input parameter: a ParamDependent with a Distribution that generates the values
    ''' SetupToRun uses, plus the original value and units kept for display. Its members are
    ''' declared Overloads and the base members aren't Overridable, so a call through a
    ''' ParamDependent-typed reference runs the base version.
    ''' </summary>
    <DebuggerDisplay("ParamIndependent {Name}")>
    Public Class ParamIndependent
        Inherits ParamDependent

        Public Property Distribution As New Distribution

        'For parametric display
        Public Property OriginalValue As Single
        Public Property OriginalUnits As String

        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal name As String)
            MyBase.New(name)
        End Sub
        ''' <summary>
        ''' Chains to the base copy for the name and APIParameter, then copies the distribution and
        ''' the display originals.
        ''' </summary>
        Friend Overloads Sub CopyMeFrom(ByVal otherParamIndependent As ParamIndependent)

            MyBase.CopyMeFrom(otherParamIndependent)
            Me.Distribution.CopyMeFrom(otherParamIndependent.Distribution)
            OriginalValue = otherParamIndependent.OriginalValue
            OriginalUnits = otherParamIndependent.OriginalUnits

        End Sub
        ''' <summary>
        ''' Base checks run first, so a name or parameter mismatch returns before the distribution
        ''' is compared.
        ''' </summary>
        Friend Overloads Function IsEquivalentTo(ByVal otherParamIndependent As ParamIndependent) As Boolean

            If MyBase.IsEquivalentTo(otherParamIndependent) = False Then Return False
            If Me.Distribution.IsEquivalentTo(otherParamIndependent.Distribution) = False Then Return False
            If Me.OriginalValue <> otherParamIndependent.OriginalValue Then Return False
            If Me.OriginalUnits <> otherParamIndependent.OriginalUnits Then Return False

            Return True

        End Function
        Friend Shared Overloads Function GetDifferenceList(ByVal oldItem As ParamIndependent, ByVal newItem As ParamIndependent) As List(Of Tuple(Of String, String, String))

            ' Starts from the base list, so the Name and 'Parameter - ' rows come first, followed
            ' by 'Distribution - ' rows.
            Dim DiffList As List(Of Tuple(Of String, String, String)) = ParamDependent.GetDifferenceList(oldItem, newItem)

            For Each diff In Distribution.GetDifferenceList(oldItem.Distribution, newItem.Distribution)
                DiffList.Add(New Tuple(Of String, String, String)("Distribution - " & diff.Item1, diff.Item2, diff.Item3))
            Next

            ' These two rows are appended only when the values differ.
            If oldItem.OriginalValue <> newItem.OriginalValue Then DiffList.Add(New Tuple(Of String, String, String)("Original Value - ", CStr(oldItem.OriginalValue), CStr(newItem.OriginalValue)))
            If oldItem.OriginalUnits <> newItem.OriginalUnits Then DiffList.Add(New Tuple(Of String, String, String)("Original Units - ", oldItem.OriginalUnits, newItem.OriginalUnits))

            Return DiffList

        End Function
        ''' <summary>
        ''' Requires both the parameter selection and the distribution to be defined.
        ''' </summary>
        Friend Overloads Function IsDefined() As Boolean

            If MyBase.IsDefined = False Then Return False
            If Me.Distribution.IsDefined = False Then Return False

            Return True

        End Function

        ''' <summary>
        ''' Same lookup and tag rules as the base description, but worded as 'varies' instead of
        ''' 'will report'. SetupToRun appends the distribution's own description after it.
        ''' </summary>
        Friend Overloads ReadOnly Property FriendlyDescription As String
            Get

                Dim objInfo As AFTAPIParameters.APIParamObjInfo = AFTAPIParameters.APIParamObjInfos(APIParameter.ObjectType)
                Dim paramInfo As AFTAPIParameters.APIParamInfoExt = objInfo.ParameterInfos(APIParameter.ParameterId)

                Dim unitsText As String = If(APIParameter.ParameterUnits = "", "", String.Format(" in units '{0}'", APIParameter.ParameterUnits))

                Dim objTagText As String
                Select Case objInfo.ParamObjCategory
                    Case AFTAPIParameters.APIParamObjCategory.Analysis
                        objTagText = ""
                    Case AFTAPIParameters.APIParamObjCategory.Pipe
                        objTagText = " for P" & APIParameter.ObjectTag.ToString
                    Case AFTAPIParameters.APIParamObjCategory.Junction
                        objTagText = " for J" & APIParameter.ObjectTag.ToString
                    Case Else
                        Throw New NotImplementedException
                End Select

                Return String.Format("The independent '{0}' varies the parameter '{1}' '{2}'{3}{4}.", Name, objInfo.Name, paramInfo.Name, unitsText, objTagText)

            End Get
        End Property
    End Class



End Namespace
