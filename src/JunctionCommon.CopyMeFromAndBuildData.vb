' Copies one junction's state into another at a chosen copy level, clears its pipe connections,
' and writes the junction out as a single comma-separated record. CopyMeFrom uses the copy level
' to choose which groups of fields come across. It calls RemoveAllPipes before it re-adds the
' source's pipes, and it ends by copying the type-specific data held in mvarInternalType.
' BuildData writes the general fields in a fixed order, grouped into sections that open with the
' numeric tags 2, 3, 4 and 5. It then appends whatever mvarInternalType.BuildJctTypeData returns.
Option Strict Off
Option Explicit On

Partial Friend Class JunctionCommon

    ''' <summary>
    ''' Spatial coordinates in ActualXYZUnits; they are copied at every copy level below 6 and
    ''' written just after the elevation fields.
    ''' </summary>
    Public XActual As Single
    Public YActual As Single
    Public ZActual As Single
    ''' <summary>
    ''' Backing fields for the initial-condition properties; CopyMeFrom assigns through the
    ''' properties, while BuildData reads these fields directly.
    ''' </summary>
    Private mvarInitialPressureType As Integer
    Private mvarInitialPressure As Double
    Private mvarInitialPressureUnits As String
    Private mvarInitialTemperature As Double

    '                                  used to close the graphic on the workspace, the valve name
    ' (writing all the valves that cause the valves with the specified junction to close)
    Public TransientOutput As Integer
    ''' <summary>
    ''' Three parallel arrays in which one index describes one design alert; BuildData reads them
    ''' from 1 to NumDesignAlerts.
    ''' </summary>
    Private mvarDesignAlertSetID() As Integer
    Private mvarDesignAlertVersion() As Integer
    Private mvarDesignAlertObjType() As Integer
    Public ImageIndex As Integer

    ''' <summary>
    ''' Raised at the start of CopyMeFrom and lowered before each of its returns, so it is True only
    ''' while a copy is in progress.
    ''' </summary>
    Private LoadFlag As Boolean
    ''' <summary>
    ''' Lower copy levels copy more. Below 2 the pipe list is rebuilt, below 3 the number is copied,
    ''' below 4 model status, closed-by and design alerts are copied, and below 5 the location,
    ''' labels and workspace settings come across. Level 4 keeps this junction's own type and copies
    ''' pressure-drop, area and constraint data instead. Levels 6, 8 and 9 return early.
    ''' </summary>
    Public Sub CopyMeFrom(ByRef OtherJct As JunctionCommon, ByRef CopyLevel As Integer)
        ' In EXE_Mode a failing statement is skipped and the copy carries on, so the copy can
        ' finish with only some fields transferred.
        If EXE_Mode Then On Error Resume Next
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim NewConstraintIndex As Integer
        Const cTransientSavedFormat As Integer = -1
        LoadFlag = True
        Select Case CopyLevel
            ' Level 6 passes the copy level on to the internal type, level 8 calls the same method
            ' without it, and level 9 copies only identity and cost data; none of them touch the
            ' general fields below.
            Case 6
                Call mvarInternalType.CopyJctTypeFrom(OtherJct, CopyLevel)
                LoadFlag = False
                Exit Sub
            Case 8
                Call mvarInternalType.CopyJctTypeFrom(OtherJct)
                LoadFlag = False
                Exit Sub
            Case 9
                JctType = OtherJct.JctType
                Number = OtherJct.Number
                Name = OtherJct.Name
                Call CopyCostDataFrom(OtherJct)
                LoadFlag = False
                Exit Sub
        End Select

        With OtherJct
            ' At level 4 the junction keeps its own type and data app/version, so the constraint
            ' check further down tests relevance against this junction's type.
            If CopyLevel <> 4 Then JctType = .JctType
            If CopyLevel <> 4 Then
                JctDataAppNum = .JctDataAppNum
                JctDataVersion = .JctDataVersion
            End If

            ' Any level below 3, negative values included, also takes the source's number.
            If CopyLevel < 3 Then Number = .Number
            Name = .Name

            If CopyLevel < 2 Then
                'Save this simple pipe data if this is a full operation
                If CopyLevel = 0 Then
                    i = cTransientSavedFormat
                Else
                    i = 0 'set to 0 so it won't change the currenttime increments
                End If

                ' Existing connections are dropped first so that the pipes added below replace the
                ' list rather than extend it.
                Call RemoveAllPipes() 'clean out all pipe arrays

                'Add back all the pipes
                For j = 1 To If(.JctType = 7, 3, .NumberOfPipes)
                    k = .PipeNumber(j)
                    Call AddPipe(k, i, False, False)
                Next j
            End If

            If CopyLevel < 5 Then
                CenterX = .CenterX 'junction location
                CenterY = .CenterY 'junction location
            End If
            ImageSize = .ImageSize
            IconRotation = .IconRotation
            IconIndex = .IconIndex
            WSLabelColor = .WSLabelColor
            If CopyLevel <> 4 Then Defined = .Defined
            Locked = .Locked

            'junction data
            SecondElevationUsed = .SecondElevationUsed
            Elevation = .Elevation
            ElevationOut = .ElevationOut
            ElevationUnits = .ElevationUnits

            ' This runs after the elevations have been copied, so at level 4 a junction whose own
            ' specific type has pipe values ends with no second elevation and an output elevation
            ' of 0.
            If CopyLevel = 4 Then
                If SpecificJunctionType.JctHasPipeValues = True Then
                    SecondElevationUsed = False
                    ElevationOut = 0
                End If
            End If

            XActual = .XActual 'position in space for vr
            YActual = .YActual
            ZActual = .ZActual
            ActualXYZUnits = .ActualXYZUnits
            DesignFactor = .DesignFactor
            InitialPressureType = .InitialPressureType
            InitialPressure = .InitialPressure
            InitialPressureUnits = .InitialPressureUnits
            InitialTemperature = .InitialTemperature
            InitialTemperatureUnits = .InitialTemperatureUnits
            NumInitialConcentrations = .NumInitialConcentrations
            CustomName = .CustomName
            RawDataFileName = .RawDataFileName

            If CopyLevel <> 4 Then SpecialCondition = .SpecialCondition
            ' Copied at every level that reaches this point, unlike the workspace display flags
            ' that are grouped below.
            ShowNameNum = .ShowNameNum 'this is not an undo item

            If CopyLevel < 4 Then
                ModelStatus = .ModelStatus
                JctClosedBy = .JctClosedBy
            End If

            If CopyLevel < 5 Then
                WorkspaceID = .WorkspaceID
                LabelX = .LabelX
                LabelY = .LabelY
                CenterX = .CenterX
                CenterY = .CenterY
                VRLabelX = .VRLabelX
                VRLabelY = .VRLabelY
                ShowOnWorkspace = .ShowOnWorkspace
                ShowInModelData = .ShowInModelData
                ShowInOutput = .ShowInOutput
                ShowOnVR = .ShowOnVR
            End If

            Notes = .Notes

            If CopyLevel < 5 Then
                WSLabelDefaultLocation = .WSLabelDefaultLocation
                WSLabelFontname = .WSLabelFontname
                WSLabelFontSize = .WSLabelFontSize
                WSLabelFontBold = .WSLabelFontBold
                WSLabelFontItalic = .WSLabelFontItalic
                WSLabelColor = .WSLabelColor
            End If

            Call CopyCostDataFrom(OtherJct)

            ' Alerts are cleared at every level but re-added only below 4, so a level 4 copy of a
            ' source with 2 alerts leaves this junction with 0.
            Call ClearAllDesignAlerts()
            If CopyLevel < 4 Then
                For j = 1 To .NumDesignAlerts
                    Call AddDesignAlert(.DesignAlertSetID(j), .DesignAlertVersion(j), .DesignAlertObjType(j))
                Next
            End If

            If CopyLevel < 5 Then
                ImageIndex = .ImageIndex
            End If

            ' The level 4 transfer of restricted area, optimize flag and constraints happens only
            ' when both junctions support each feature.
            If CopyLevel = 4 Then
                Call CopyPressureDropData(OtherJct)
                If SpecificJunctionType.JctHasRestrictedArea And .SpecificJunctionType.JctHasRestrictedArea Then
                    SpecificJunctionType.RestrictedArea = .SpecificJunctionType.RestrictedArea
                    SpecificJunctionType.RestrictedAreaUnits = .SpecificJunctionType.RestrictedAreaUnits
                End If

                If JctOptimizationLevel >= 0 And .JctOptimizationLevel >= 0 Then
                    SpecificJunctionType.OptimizeFlag = .SpecificJunctionType.OptimizeFlag
                End If

                ' Each constraint name on the source is looked up in JctConstraints. It is added
                ' only when it resolves to an index above 0 and that set is relevant to this
                ' junction's type.
                If IsAutomatedSizingUsedAny() Then
                    If SpecificJunctionType.JctHasConstraints And .SpecificJunctionType.JctHasConstraints Then
                        For j = 1 To .SpecificJunctionType.NumConstraints
                            ' Inside this block, .ConstraintName refers to the source's specific
                            ' type, whereas SpecificJunctionType.AddConstraint acts on this
                            ' junction.
                            With .SpecificJunctionType
                                NewConstraintIndex = JctConstraints.GetConstraintSetIndex(.ConstraintName(j))
                                If NewConstraintIndex > 0 Then
                                    If JctConstraints.IsRelevantConstraintSet(JctType, JctConstraints.ConstraintSet(NewConstraintIndex)) Then
                                        Call SpecificJunctionType.AddConstraint(.ConstraintName(j))
                                    End If
                                End If
                            End With
                        Next

                    End If
                End If
            End If

        End With 'OtherJct

        ' Set on every copy that reaches this point, whatever the level, to the scenario manager's
        ' current path.
        ScenarioName = ScenarioMgr.CurrentPathName

        ' Only a full copy refreshes the labels, and it refreshes those of both junctions.
        If CopyLevel = 0 Then
            Call UpdateJctLabel(True)
            Call OtherJct.UpdateJctLabel(True)
        End If

        LoadFlag = False

        ' LoadFlag is lowered before this call, unlike the early-return levels, where it is
        ' lowered after their internal-type copy.
        Call mvarInternalType.CopyJctTypeFrom(OtherJct)

        'always copy
        Selected = OtherJct.Selected

    End Sub

    ''' <summary>
    ''' For types 7 and 27 each of the three fixed slots is checked, and only the non-zero ones are
    ''' removed. For other types the last pipe is removed again and again, so the loop ends only if
    ''' RemovePipe lowers mvarNumberOfPipes. Afterwards both arrays are reallocated empty at
    ''' mvarMaxNumPipes and the count is reset.
    ''' </summary>
    Public Sub RemoveAllPipes(Optional ByVal FromLoad As Boolean = False, Optional ByVal DoNotChangePipe As Boolean = False)
        If EXE_Mode Then On Error Resume Next
        Dim j As Integer
        Dim i As Integer
        If (JctType = 7 Or JctType = 27) Then
            For i = 1 To 3
                If mvarPipeNumber(i) <> 0 Then
                    j = RemovePipe(mvarPipeNumber(i), FromLoad, DoNotChangePipe)
                End If
            Next i
        Else
            Do While mvarNumberOfPipes > 0
                j = RemovePipe(mvarPipeNumber(mvarNumberOfPipes), FromLoad, DoNotChangePipe)
            Loop
        End If
        ReDim mvarPipeNumber(mvarMaxNumPipes)
        ReDim mvarPipeIndex(mvarMaxNumPipes)
        mvarNumberOfPipes = 0
    End Sub

    ''' <summary>
    ''' Returns the record as a string. When CustomJctDataOnly is True, the whole general section is
    ''' skipped and only the internal type's data is returned. When OutputDependentDataOnly is True,
    ''' the layout fields are left out: position, icon, lock, label positions, show flags, notes and
    ''' label font.
    ''' </summary>
    Public Function BuildData(Optional ByRef CustomJctDataOnly As Boolean = False, Optional ByVal OutputDependentDataOnly As Boolean = False) As Object
        Dim i As Integer
        Dim TempData As New System.Text.StringBuilder
        If EXE_Mode Then On Error Resume Next
        Dim NotesCharNum As Integer

        TempData.Append("")
        'General Junction Data
        If CustomJctDataOnly = False Then
            ' The first field has no leading comma; every later field is prefixed with one.
            TempData.Append(CDecimalWrite(ToSTR(JctType)))
            TempData.Append("," & ToSTR(mvarNumber).Trim())
            TempData.Append("," & CDecimalWrite(ToSTR(JctDataAppNum)))
            TempData.Append("," & CDecimalWrite(ToSTR(JctDataVersion)))
            TempData.Append("," & mvarName.Trim())
            ' The pipe count comes before the pipe numbers, so pipes 5 and 9 are written as
            ' ",2,5,9".
            TempData.Append("," & CDecimalWrite(ToSTR(mvarNumberOfPipes)))
            For i = 1 To mvarNumberOfPipes
                TempData.Append("," & CDecimalWrite(ToSTR(PipeNumber(i))))
            Next

            If OutputDependentDataOnly = False Then
                TempData.Append("," & CDecimalWrite(CenterX.ToString))
                TempData.Append("," & CDecimalWrite(CenterY.ToString))
                TempData.Append("," & CDecimalWrite(ToSTR(ImageSize)))
                TempData.Append("," & CDecimalWrite(ToSTR(IconRotation)))
                TempData.Append("," & CDecimalWrite(ToSTR(IconIndex)))
            End If

            TempData.Append("," & CBooleanWrite(Defined))  'active/inactive icon
            If OutputDependentDataOnly = False Then TempData.Append("," & CBooleanWrite(Locked))

            'Elevation Data
            TempData.Append("," & CDecimalWrite(ToSTR(mvarElevation))) 'elevation
            TempData.Append("," & CDecimalWrite(ToSTR(mvarElevationOut))) 'output elevation
            TempData.Append("," & mvarElevationUnits.Trim()) 'units
            TempData.Append("," & CDecimalWrite(ToSTR(SecondElevationUsed))) 'second elevation is used
            TempData.Append("," & CDecimalWrite(ToSTR(XActual))) 'XActual
            TempData.Append("," & CDecimalWrite(ToSTR(YActual))) 'YActual
            TempData.Append("," & CDecimalWrite(ToSTR(ZActual))) 'ZActual
            TempData.Append("," & ActualXYZUnits.Trim()) 'ActualXYZUnits
            TempData.Append("," & CDecimalWrite(ToSTR(DesignFactor)))
            TempData.Append("," & CDecimalWrite(ToSTR(mvarInitialPressureType)))
            TempData.Append("," & CDecimalWrite(ToSTR(mvarInitialPressure)))
            TempData.Append("," & mvarInitialPressureUnits.Trim())
            TempData.Append("," & CDecimalWrite(ToSTR(mvarInitialTemperature)))
            TempData.Append("," & mvarInitialTemperatureUnits.Trim())
            TempData.Append("," & CDecimalWrite(ToSTR(NumInitialConcentrations)))

            ' Free-text names are passed through RemoveFluidComma, whereas RawDataFileName and
            ' JctClosedBy are only trimmed.
            TempData.Append("," & RemoveFluidComma(CustomName, "", True))
            TempData.Append("," & RawDataFileName.Trim())

            TempData.Append("," & CDecimalWrite(ToSTR(mvarSpecialCondition)))

            TempData.Append("," & CDecimalWrite(ToSTR(mvarModelStatus)))

            TempData.Append("," & JctClosedBy.Trim())
            TempData.Append("," & CDecimalWrite(ToSTR(WorkspaceID)))

            If OutputDependentDataOnly = False Then
                TempData.Append("," & CDecimalWrite(ToSTR(LabelX)))
                TempData.Append("," & CDecimalWrite(ToSTR(LabelY)))
                TempData.Append("," & CDecimalWrite(ToSTR(VRLabelX))) 'VR Label Coordinates
                TempData.Append("," & CDecimalWrite(ToSTR(VRLabelY)))
                TempData.Append("," & CDecimalWrite(ToSTR(ShowNameNum)))
                TempData.Append("," & CDecimalWrite(ToSTR(ShowOnWorkspace)))
                TempData.Append("," & CDecimalWrite(ToSTR(ShowInModelData)))
                TempData.Append("," & CDecimalWrite(ToSTR(ShowInOutput)))
                TempData.Append("," & CDecimalWrite(ToSTR(ShowOnVR)))
            End If

            If OutputDependentDataOnly = False Then
                ' This trims the Notes property itself, so building the record changes the
                ' junction. Notes of "  ab  " are written as ",2,ab", with the length before the
                ' text.
                Notes = If(Not String.IsNullOrEmpty(Notes), Notes.Trim(), Notes)

                NotesCharNum = If(Not String.IsNullOrEmpty(Notes), Notes.Length, 0)

                TempData.Append("," & CDecimalWrite(ToSTR(NotesCharNum)))
                TempData.Append("," & Notes)
            End If

            Dim TempWSLabelColor As Integer
            If OutputDependentDataOnly = False Then
                TempData.Append("," & CDecimalWrite(ToSTR(1))) 'number of sets of workspace data on the component line
                TempData.Append("," & CBooleanWrite(WSLabelDefaultLocation)) 'Logical.
                TempData.Append("," & WSLabelFontname.Trim())
                TempData.Append("," & CDecimalWrite(ToSTR(WSLabelFontSize)))
                TempData.Append("," & CBooleanWrite(WSLabelFontBold <> 0)) 'Logical.
                TempData.Append("," & CBooleanWrite(WSLabelFontItalic <> 0)) 'Logical.
                ' Stored as an OLE colour integer rather than as a .NET Color.
                TempWSLabelColor = ColorTranslator.ToOle(WSLabelColor)
                TempData.Append("," & CDecimalWrite(ToSTR(TempWSLabelColor)))
            End If

            ' The literal 2 opens the section that holds the kbase component type; 3 then opens
            ' the cost database data.
            TempData.Append(("," & CDecimalWrite(ToSTR(2))))  'This value should be the number of non-custom data strings written below
            TempData.Append("," & CDecimalWrite(ToSTR(Me.KbaseComponentType)))  'kbase component type
            TempData.Append("," & CDecimalWrite(ToSTR(3)))

            'cost database data
            TempData.Append(("," & ToSTR(mvarNumCostDBsUsed)))
            For i = 1 To mvarNumCostDBsUsed
                TempData.Append(("," & RemoveFluidComma(mvarCostDBDesc(i), "", True)))
            Next i
            ' Only type 17 writes the energy cost list, count included; for other types the field
            ' is absent rather than zero.
            If JctType = 17 Then
                TempData.Append(("," & ToSTR(mvarNumEnergyCostDBsUsed)))
                For i = 1 To mvarNumEnergyCostDBsUsed
                    TempData.Append(("," & RemoveFluidComma(mvarEnergyCostDBDesc(i), "", True)))
                Next i
            End If
            TempData.Append(("," & ToSTR(mvarNumCostMults)))
            TempData.Append(("," & mvarCostMultUnits))
            For i = 1 To mvarNumCostMults
                TempData.Append(("," & ToSTR(mvarCostMultType(i))))
                TempData.Append(("," & CDecimalWrite(ToSTR(mvarCostMultValue(i)))))
            Next i
            TempData.Append(("," & ToSTR(mvarNumMaxCostGps)))
            For i = 1 To mvarNumMaxCostGps
                TempData.Append(("," & ToSTR(mvarMaxCostGroupType(i))))
                TempData.Append(("," & RemoveFluidComma(mvarMaxCostGroupName(i), "", True)))
            Next

            'service info
            TempData.Append(("," & ToSTR(NumService)))
            TempData.Append(("," & ServiceUnits))
            TempData.Append(("," & CDecimalWrite(ToSTR(ServiceStart))))
            TempData.Append(("," & CDecimalWrite(ToSTR(ServiceEnd))))

            ' Section 4 holds TransientOutput, and section 5 holds the alert count followed by a
            ' set ID, version and object type for each alert.
            TempData.Append(("," & CDecimalWrite(ToSTR(4))))
            TempData.Append(("," & CDecimalWrite(ToSTR(TransientOutput))))

            TempData.Append(("," & CDecimalWrite(ToSTR(5))))
            TempData.Append(("," & CDecimalWrite(ToSTR(NumDesignAlerts))))
            For i = 1 To NumDesignAlerts
                TempData.Append(("," & CDecimalWrite(ToSTR(mvarDesignAlertSetID(i)))))
                TempData.Append(("," & CDecimalWrite(ToSTR(mvarDesignAlertVersion(i)))))
                TempData.Append(("," & CDecimalWrite(ToSTR(mvarDesignAlertObjType(i)))))
            Next

            ' Written after the last general section, before any type-specific data.
            TempData.Append(("," & CDecimalWrite(ToSTR(-999))))

        End If

        ' Appended whenever an internal type exists, including custom-only calls; with no internal
        ' type, a custom-only call returns an empty string.
        If mvarInternalType IsNot Nothing Then
            TempData.Append(mvarInternalType.BuildJctTypeData(CustomJctDataOnly))
        End If

        Return TempData.ToString()
    End Function
End Class
