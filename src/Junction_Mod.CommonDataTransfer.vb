' Junction spec windows use these routines to move data between their controls and the junction
' and pipe objects. SetPipeLabels reads the junction's two signed pipe numbers, where a positive
' value means an upstream pipe and a negative value a downstream one, and then optionally calls
' SetBaseAreaOnSpecWindow. That routine reads the value chosen in the base-area combo, so
' LoadUserBaseAreaTypes must fill the combo first. XferCommonJctData writes the shared form fields
' back into the junction and sets the module-level GraphicsChange flag when a visible property
' changes. Option Compare Text makes the VB string operators and StrComp in this module
' case-insensitive, but .NET methods such as IndexOf still compare case-sensitively.
Option Compare Text

Imports System.Reflection
Imports System.Runtime.InteropServices
Imports EGIS.ShapeFileLib
Imports System.Windows.Forms
Imports System.Security.Cryptography
Imports Microsoft.VisualBasic.FileIO.FileSystem

Imports Northwoods.Go
Imports Northwoods.Go.Draw
Imports Northwoods.Go.Layout
Imports CodeBase.MathR

Partial Module Junction_Mod

#Region "Support Routines"
    ''' <summary>
    ''' Refreshes the workspace image of junctions that already have one, skipping index 0 because
    ''' the junction array is used from 1 to MaxJctIndex. In EXE_Mode a failure on one junction does
    ''' not stop the loop.
    ''' </summary>
    Friend Sub ReloadAllJctIcons(ByVal wrkspace As AFTDiagram)
        'reload the icons for all junctions to guard against any stale data from prior unhandled errors
        'they don't take much time at all to load so this should not be noticed by the user
        If EXE_Mode Then On Error Resume Next
And_Button_Code_Starts_Here:
        Dim I As Integer


        ' If MaxJctIndex is 0 the loop body never runs and no icon is touched.
        For I = 1 To GlobalDeclarations.MaxJctIndex
            With GlobalDeclarations.JctObj(I)
                ' Only junctions with a positive ImageIndex and a ShowOnWorkspace value of exactly
                ' 5 are reloaded; every other junction keeps its current image.
                If .ImageIndex > 0 And .ShowOnWorkspace = 5 Then
                    LoadAndSetupJctIcon(I, wrkspace, False, .ImageIndex, 0, False) 'notice the image index 'By reference', this gives the original image index in the database. We don't care about what comes back to it here
                End If
            End With
        Next I

Stop_Here:
    End Sub
    ''' <summary>
    ''' Fills the upstream and downstream pipe labels from the signs of the two stored pipe numbers.
    ''' For example, PipeNumber(1) = 7 and PipeNumber(2) = -12 give upstream "7" and downstream
    ''' "12".
    ''' </summary>
    Public Sub SetPipeLabels(ByRef SourceForm As iCommonJunctionForm, ByVal FindArea As Boolean)
        'sets the up/down labels on the junction spec windows
        If EXE_Mode Then On Error Resume Next
        Dim TempPipeNumber1 As Integer
        Dim TempPipeNumber2 As Integer
        Dim SearchPipeObjIndex1 As Integer
        Dim SearchPipeObjIndex2 As Integer
        With SourceForm.cFormJCTObj
            ' The sign of each slot, not its position, decides the direction, so slot 2 can supply
            ' the upstream pipe when slot 1 is not positive.
            TempPipeNumber1 = .PipeNumber(1)
            TempPipeNumber2 = .PipeNumber(2)
            SearchPipeObjIndex1 = PipeIndexFromTag(System.Math.Abs(TempPipeNumber1))
            SearchPipeObjIndex2 = PipeIndexFromTag(System.Math.Abs(TempPipeNumber2))
        End With

        With SourceForm
            'upstream pipe
            If TempPipeNumber1 > 0 Then
                ' Slot 1 is checked first, so if both numbers are positive the upstream label
                ' shows slot 1 and the downstream label falls to "None".
                .cLBL_ConnectedPipe_Upstream.Text = ToSTR(TempPipeNumber1)
                HideControlUndefinedIcon(.cLBL_ConnectedPipe_Upstream)
            ElseIf TempPipeNumber2 > 0 Then
                .cLBL_ConnectedPipe_Upstream.Text = ToSTR(TempPipeNumber2)
                HideControlUndefinedIcon(.cLBL_ConnectedPipe_Upstream)
            Else
                ' A zero or negative value in both slots means no upstream pipe, so the label
                ' reads "None" and shows the undefined marker.
                .cLBL_ConnectedPipe_Upstream.Text = "None"
                ShowControlUndefinedIcon(.cLBL_ConnectedPipe_Upstream, ArrowDirection.Right, Nothing, "")
            End If

            'downstream pipe
            If TempPipeNumber1 < 0 Then
                ' Downstream numbers are stored negative, so the absolute value is shown. For
                ' example, -12 is displayed as "12".
                .cLBL_ConnectedPipe_Downstream.Text = ToSTR(System.Math.Abs(TempPipeNumber1))
                HideControlUndefinedIcon(.cLBL_ConnectedPipe_Downstream)
            ElseIf TempPipeNumber2 < 0 Then
                .cLBL_ConnectedPipe_Downstream.Text = ToSTR(System.Math.Abs(TempPipeNumber2))
                HideControlUndefinedIcon(.cLBL_ConnectedPipe_Downstream)
            Else
                .cLBL_ConnectedPipe_Downstream.Text = "None"
                ShowControlUndefinedIcon(.cLBL_ConnectedPipe_Downstream, ArrowDirection.Right, Nothing, "")
            End If
        End With


        ' Passing True also rebuilds the base-area text, which uses the same signed pipe numbers.
        If FindArea Then
            SetBaseAreaOnSpecWindow(SourceForm)
        End If
    End Sub
    'loads user base area combo code based on a master list
    Friend Sub LoadUserBaseAreaTypes(ByRef Combo1 As RENVEVIAComboBox, Optional ByRef DefaultBaseAreaType As Integer = BaseAreaSelectEnum.baseAreaUpPipe, Optional ByRef LoadReduced As Boolean = False)

        Dim I As Integer

        ' The combo is filled between BindStart and BindEnd, and each entry stores its enum value
        ' as the item value, so later lookups use the value and not the list position.
        With Combo1
            .BindStart()
            ' Every integer from 0 up to the value of baseAreaDownPipeReduced is visited. The two
            ' reduced-diameter entries are added only when LoadReduced is True.
            For I = 0 To BaseAreaSelectEnum.baseAreaDownPipeReduced
                'skip the assignment of reduced diameter if not reducer
                If I = BaseAreaSelectEnum.baseAreaUpPipeReduced And Not LoadReduced Then
                    GoTo Try_Next_Enums
                ElseIf I = BaseAreaSelectEnum.baseAreaDownPipeReduced And Not LoadReduced Then
                    GoTo Try_Next_Enums
                Else
                    .RENVEVIAListAdd(UserBaseAreaText(I), I)
                End If
Try_Next_Enums:
            Next I
            .BindEnd()
            ' The selection is cleared before it is set by value, so the combo moves from no
            ' selection to the new one.
            .SelectedIndex = -1
            ' If the default type was not added, for example a reduced type while LoadReduced is
            ' False, the lookup gives a negative index and the next line falls back to the first
            ' entry.
            .SelectedIndex = .RENVEVIAListGetIndex(DefaultBaseAreaType)
            If .SelectedIndex < 0 Then .SelectedIndex = 0
        End With 'cCMB_BaseAreaType

    End Sub
    'routine split pump custom name into config and name
    Friend Sub SplitPumpConfigRefersTo(ByRef CustName As String, ByRef PumpConfigString As String)
        ' Only the first "RPM=" is used; CustName is cut at that point and trimmed, and the config
        ' part is taken with RightX.
        Dim TempIndex As Integer

        ' A null or empty name clears the config string and leaves CustName unchanged.
        If String.IsNullOrEmpty(CustName) Then PumpConfigString = "" : Exit Sub

        'search string for pump curve type, then save and strip out value. Note that we assume no other instance of a leading 'rpm' in the custom name
        TempIndex = CustName.IndexOf("RPM=")
        ' IndexOf is case-sensitive even under Option Compare Text, so "rpm=" is not found. For
        ' "Main Pump RPM=1750", TempIndex is 10 and CustName becomes "Main Pump".
        If TempIndex >= 0 Then
            PumpConfigString = RightX(CustName, TempIndex)
            CustName = CustName.Substring(0, TempIndex).Trim
            'should be something left in CustName at this point
        Else
            PumpConfigString = ""
        End If

    End Sub
    'base area select routine - it's used in multiple places
    Friend Function UserBaseAreaText(ByRef BaseAreaType As Integer) As String

        ' Any value that is not one of the six listed types returns Nothing, because no Case
        ' matches and the function result is never assigned.
        Select Case BaseAreaType
            Case BaseAreaSelectEnum.baseAreaDownPipe : UserBaseAreaText = "Downstream Pipe"
            Case BaseAreaSelectEnum.baseAreaUpPipe : UserBaseAreaText = "Upstream Pipe"
            Case BaseAreaSelectEnum.baseAreaUserArea : UserBaseAreaText = "User Specified Area"
            Case BaseAreaSelectEnum.baseAreaUserDiam : UserBaseAreaText = "User Specified Diameter"
            Case BaseAreaSelectEnum.baseAreaUpPipeReduced : UserBaseAreaText = "Upstream Pipe Reduced"
            Case BaseAreaSelectEnum.baseAreaDownPipeReduced : UserBaseAreaText = "Downstream Pipe Reduced"
        End Select

    End Function
    'routine to set base area calculation on spec window
    Friend Sub SetBaseAreaOnSpecWindow(ByRef SourceForm As iCommonJunctionForm)
        ' Builds the base-area text box from the pipe chosen by the base-area type, with a
        ' diameter note when the pipe is circular or annular.
        If EXE_Mode Then On Error Resume Next
        Dim TempArea As Single
        Dim TempUnits As String
        Dim TempDiameter As Single
        Dim TempDiameterUnits As String
        Dim I As Integer

        Dim TempBaseAreaType As Integer
        Dim TempBaseAreaPipeIndex As Integer
        Dim TempPipeNumber1 As Integer
        Dim TempPipeNumber2 As Integer
        Dim SearchPipeObjIndex1 As Integer
        Dim SearchPipeObjIndex2 As Integer
        Dim TempStr As String
        Dim TempBaseAreaAdder As Integer

        With SourceForm
            ' User-entered area or diameter types need no pipe data, so the text is fixed and the
            ' routine ends here.
            TempBaseAreaType = .cCMB_BaseAreaType.RENVEVIAListSelectedValue
            If (TempBaseAreaType = BaseAreaSelectEnum.baseAreaUserDiam) Or (TempBaseAreaType = BaseAreaSelectEnum.baseAreaUserArea) Then
                With .cTXT_BaseArea
                    .Multiline = True
                    .WordWrap = True
                    .Text = "Base Area: User Specified"
                End With
                Exit Sub
            End If
        End With

        With SourceForm.cFormJCTObj
            TempPipeNumber1 = .PipeNumber(1)
            TempPipeNumber2 = .PipeNumber(2)
            SearchPipeObjIndex1 = PipeIndexFromTag(System.Math.Abs(TempPipeNumber1))
            SearchPipeObjIndex2 = PipeIndexFromTag(System.Math.Abs(TempPipeNumber2))
        End With
        'now use the base area type to determine the pipe index to use
        Select Case TempBaseAreaType
            ' Upstream types use slot 1 with its sign kept, and downstream types use the absolute
            ' value of slot 2. If nothing matches, for example when no item is selected, both
            ' values stay 0 and the text reads "Base Area: Unspecified".
            Case BaseAreaSelectEnum.baseAreaUpPipe, BaseAreaSelectEnum.baseAreaUpPipeReduced
                TempBaseAreaPipeIndex = SearchPipeObjIndex1
                TempBaseAreaAdder = TempPipeNumber1
            Case BaseAreaSelectEnum.baseAreaDownPipe, BaseAreaSelectEnum.baseAreaDownPipeReduced
                TempBaseAreaPipeIndex = SearchPipeObjIndex2
                TempBaseAreaAdder = System.Math.Abs(TempPipeNumber2)
        End Select
        With SourceForm.cTXT_BaseArea
            ' A negative adder means slot 1 holds a downstream pipe, so it cannot give an upstream
            ' area. For example, -4 gives "Base Area: Unspecified", while a pipe index of 0 with
            ' adder 4 gives "Base Area from Pipe 4: Unspecified".
            If (TempBaseAreaPipeIndex = 0) Or (TempBaseAreaAdder < 0) Then
                .Multiline = True
                .WordWrap = True
                If TempBaseAreaAdder > 0 Then
                    .Text = "Base Area from Pipe " & ToSTR(System.Math.Abs(TempBaseAreaAdder)) & ": Unspecified"
                Else
                    .Text = "Base Area: Unspecified"
                End If
            Else
                With PipeObj(TempBaseAreaPipeIndex)
                    Select Case .Geometry
                        Case PipeShapeEnum.pipeCircular, PipeShapeEnum.pipeAnnular
                            If UnitsExist(.IDUnits) Then
                                ' The reduced input diameter in feet is converted into the pipe's
                                ' own ID units before the area is computed. Missing units give a
                                ' diameter of 0.
                                TempDiameter = CSng(.IDFeet(GlobalDeclarations.diaChangeEnum.diaInputReduced) * Convert_From_Feet(.IDUnits))
                            Else
                                TempDiameter = 0
                            End If
                            TempDiameterUnits = .IDUnits.Trim

                            ' The constant is pi/4, so the area is pi D²/4. For example, D = 2
                            ' gives about 3.1416 in the square of the ID units, before GetBaseArea
                            ' produces the output units.
                            TempArea = CSng(0.785398175 * TempDiameter ^ 2)
                            GetBaseArea(.IDUnits, TempArea, TempUnits)
                        Case PipeShapeEnum.pipeNonCircularClosed
                            If UnitsExist(.NonCylinderDimension1Units) Then
                                ' Dimension 2 is scaled through feet from its own units into
                                ' dimension 1's units, so both squared terms share one unit before
                                ' the difference is taken.
                                TempArea = CSng(0.785398175 * (.NonCylinderDimension1 ^ 2 - (Convert_From_Feet(.NonCylinderDimension1Units) * Convert_To_Feet(.NonCylinderDimension2Units) * .NonCylinderDimension2) ^ 2))
                                GetBaseArea(.NonCylinderDimension1Units, TempArea, TempUnits)
                            Else
                                TempArea = 0.0!
                                TempUnits = ""
                            End If
                        Case PipeShapeEnum.pipeRectangularClosed
                            ' The units check is on dimension 1, but the area comes from the duct
                            ' width and height in feet, converted from square feet into the
                            ' preferred area units.
                            If UnitsExist(.NonCylinderDimension1Units) Then
                                TempArea = CSng(.DuctWidthFeet(GlobalDeclarations.diaChangeEnum.diaInput) * .DuctHeightFeet(GlobalDeclarations.diaChangeEnum.diaInput))
                                TempUnits = ParameterData.PreferredUnits(UnitsEnum.unitsArea)
                                TempArea = TempArea * Convert_From_Feet_Squared(TempUnits)
                            Else
                                TempArea = 0.0!
                                TempUnits = ""
                            End If
                        Case PipeShapeEnum.pipeUserInput
                            ' For user-input geometry, dimension 1 already holds an area and is
                            ' passed on as is.
                            TempArea = CSng(.NonCylinderDimension1)
                            GetBaseArea(.NonCylinderDimension1Units, TempArea, TempUnits)
                    End Select
                End With

                With SourceForm.cTXT_BaseArea
                    I = 0

                    ' Output units containing "None" mean the pipe lacks the data needed for an
                    ' area.
                    If TempUnits.IndexOf("None") >= 0 Then
                        'we don't posess enough information to calculate the base area
                        .WordWrap = True
                        .Text = "Base Area from Pipe " & ToSTR(TempBaseAreaAdder) & ": Unspecified"
                    Else
                        .Text = FormatStandard(TempArea, True) & " " & Units_Mod.GetCustomDisplayUnit(UnitsEnum.unitsArea, TempUnits)
                        ' TempDiameterUnits is set only in the circular and annular case, so the
                        ' "(D = …)" suffix appears only for those shapes.
                        If Not String.IsNullOrEmpty(TempDiameterUnits) Then
                            .Text = .Text & " (D = " & FormatStandard(TempDiameter, True) & " " & Units_Mod.GetCustomDisplayUnit(UnitsEnum.unitsLength, TempDiameterUnits) & ")"
                        End If
                        .Multiline = True
                        .WordWrap = True


                        ' The pipe header is put in front, so the box shows two lines: "Base Area
                        ' from Pipe 7:" and then the area with its units.
                        TempStr = "Base Area from Pipe " & TempBaseAreaAdder & ":"
                        .Text = TempStr & vbCrLf & .Text

                        I = .TextLength
                    End If
                End With
            End If

        End With
    End Sub

    ''' <summary>
    ''' Builds the name combo from all junction names with duplicates removed, then makes sure the
    ''' form's own junction name is present and selected. Each entry gets -1 as its value.
    ''' </summary>
    Public Sub SetupJctName(ByRef SourceForm As iCommonJunctionForm)
        'added to support new name combos for junctions
        Dim I As Integer

        Dim jcthash As New Hashtable

        With SourceForm.cCMB_Name
            .BindStart() 'adding in block to try and fix slow creation of name combo
            For I = 1 To GlobalDeclarations.MaxJctIndex
                ' Hashtable.Contains and Add throw on a Nothing key, so a junction without a name
                ' is dropped by the empty Catch and the loop goes on.
                Try
                    If Not jcthash.Contains(JctObj(I).Name) Then
                        jcthash.Add(JctObj(I).Name, -1)
                        .RENVEVIAListAdd(JctObj(I).Name, -1)
                    Else
                        'had a strange issue with duplicate database names here, probably due to a corrupt data file
                    End If
                Catch ex As Exception

                End Try
            Next I
            ' The form's name may differ from every stored name, for example a name already edited
            ' on this form, so it is added before it is selected.
            If Not jcthash.Contains(SourceForm.cFormJCTObj.Name) Then
                jcthash.Add(SourceForm.cFormJCTObj.Name, -1)
                .RENVEVIAListAdd(SourceForm.cFormJCTObj.Name, -1)
            End If
            .BindEnd()
            .RENVEVIAListSetSelectedItem(SourceForm.cFormJCTObj.Name, True)
        End With
    End Sub
    Friend Sub XferCommonJctData(ByRef CurrentForm As iCommonJunctionForm, ByVal ChangeTag As Boolean)
        If EXE_Mode Then On Error Resume Next
        ' Reset at the start, so after the call the flag reflects only changes made by this
        ' transfer: name, display flags or icon size.
        GraphicsChange = False

        Dim FirstDisplay As Boolean
        Dim FirstInitTemp As Boolean
        Dim FirstElev As Boolean
        Dim SecondElev As Boolean
        Dim SpConChange As Boolean
        Dim Temp As Integer

        With CurrentForm.cFormJCTObj
            If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then Call WriteDebugLineToFile("  Starting common transfer", 0, "", 8, 0, False)
            'get these for copy functions later. Note that these work every time
            Select Case .JctType
                ' Only sink and source junctions skip the initial pressure and initial temperature
                ' transfer below. Every other type transfers both.
                Case JunctionTypeEnum.cttypeNonPressure
                    FirstDisplay = False
                    FirstInitTemp = False
                Case JunctionTypeEnum.cttypeSink, JunctionTypeEnum.cttypeSource
                    FirstDisplay = True
                    FirstInitTemp = True
                Case Else
                    FirstDisplay = False
                    FirstInitTemp = False
            End Select
            ' With FirstElev fixed False and SecondElev fixed True, the regular elevation is
            ' always transferred and SecondElevationUsed always ends as 0.
            FirstElev = False
            SecondElev = True


            ' Under Option Compare Text this StrComp ignores case, so changing only the letter
            ' case of the name does not count as a rename and leaves GraphicsChange unset.
            If StrComp(CurrentForm.cFormJCTObj.Name, CType(CurrentForm.cCMB_Name, ComboBox).Text) <> 0 Then
                If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then Call WriteDebugLineToFile("  Name changed checks", 0, "", 8, 0, False)
                ' The name checkbox is forced on before the display-flag transfer further down, so
                ' the forced tick is included in ShowNameNum.
                If ComponentData.WorkspacePref.ShowNameNum = 3 Then
                    CurrentForm.cCHK_DisplayName.Checked = True 'don't need to set numbers as we seem to overwrite them with the name later if a name is present. Numbers can still be present in the name itself and show
                End If
                .Name = CType(CurrentForm.cCMB_Name, ComboBox).Text
                GraphicsChange = True
            End If

            If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then Call WriteDebugLineToFile("  Second elevation checks", 0, "", 8, 0, False)
            If Not SecondElev Then
                If CurrentForm.cCHK_ElevationSame.CheckState = CheckState.Checked Or String.IsNullOrEmpty(CurrentForm.cTXT_ElevationOut.Text) Then
                    .SecondElevationUsed = 0
                Else
                    .SecondElevationUsed = -1
                    .ElevationOut = CSingle(CurrentForm.cTXT_ElevationOut.Text, False, False)
                End If
            Else
                .SecondElevationUsed = 0
            End If

            If Not FirstElev Then

                If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then Call WriteDebugLineToFile("  Regular elevation checks", 0, "", 8, 0, False)
                ' An empty text box stores 0 with units "None" as the unspecified marker, rather
                ' than trying to parse the empty text.
                If Not String.IsNullOrEmpty(CurrentForm.cTXT_Elevation.Text) Then
                    .Elevation = CSingle(CurrentForm.cTXT_Elevation.Text, False, False)
                    .ElevationUnits = CurrentForm.cCMB_ElevationUnits.Text
                Else
                    .Elevation = 0
                    .ElevationUnits = "None"
                End If
            End If 'firstelev

            If Not FirstDisplay Then

                If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then Call WriteDebugLineToFile("  Initial pressure transfer", 0, "", 8, 0, False)
                ' The pressure type is forced to 1 whenever the initial pressure is transferred
                ' from this form.
                .InitialPressureType = 1

                If Not String.IsNullOrEmpty(CurrentForm.cTXT_InitialPressure.Text) Then
                    .InitialPressure = CDouble(CurrentForm.cTXT_InitialPressure.Text, False, False)
                    .InitialPressureUnits = CurrentForm.cCMB_InitialPressureUnits.Text
                Else
                    .InitialPressure = 0
                    .InitialPressureUnits = "None"
                End If

            End If 'firstdisplay

            If Not FirstInitTemp Then
                If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then Call WriteDebugLineToFile("  Initial temperature transfer", 0, "", 8, 0, False)
                If Not String.IsNullOrEmpty(CurrentForm.cTXT_InitialTemperature.Text) Then
                    .InitialTemperature = CDouble(CurrentForm.cTXT_InitialTemperature.Text, False, False)
                    .InitialTemperatureUnits = CurrentForm.cCMB_InitialTemperatureUnits.Text
                Else
                    .InitialTemperature = 0
                    .InitialTemperatureUnits = "None"
                End If
            End If

            SpConChange = False

            If .JctSupportsSpecialConditions Then

                If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then Call WriteDebugLineToFile("  Special condition transfer", 0, "", 8, 0, False)
                ' The old value is kept so that a user change can be detected once the new value
                ' is set.
                Temp = .SpecialCondition 'check for graphical relevance of the user change below

                Select Case .JctType
                    Case JunctionTypeEnum.cttypeUserMisc 'in some cases the special condition is not set by these controls (but the current setting is still used for routing) so no action is needed, the setting isn't changed.
                    Case Else
                        ' The None option is tested first, so it sets 0 for every supporting type
                        ' except UserMisc, whose setting is never changed here.
                        If CurrentForm.cOPT_SpecialCondition_None.Checked Then
                            .SpecialCondition = 0
                        ' For boundary, pump/fan and valve junctions, Alt1 maps to 1 and Alt2 to
                        ' 2, and a valve's Alt3 maps to 6. If no option is checked the old value
                        ' stays.
                        ElseIf .JctType = JunctionTypeEnum.cttypeBoundary Or .JctType = JunctionTypeEnum.cttypePumpFan Or .JctType = JunctionTypeEnum.cttypeValve Then
                            If CurrentForm.cOPT_SpecialCondition_Alt1.Checked Then
                                .SpecialCondition = 1
                            ElseIf CurrentForm.cOPT_SpecialCondition_Alt2.Checked Then
                                .SpecialCondition = 2
                            ElseIf .JctType = JunctionTypeEnum.cttypeValve Then
                                If CurrentForm.cOPT_SpecialCondition_Alt3.Checked Then .SpecialCondition = 6
                            End If
                        ' ABS and surge tank junctions offer one alternative, so any choice other
                        ' than None stores 2.
                        ElseIf .JctType = JunctionTypeEnum.cttypeABS Then
                            .SpecialCondition = 2
                        ElseIf .JctType = JunctionTypeEnum.cttypeSurgeTank Then
                            .SpecialCondition = 2
                        ElseIf .JctType = JunctionTypeEnum.cttypeCV Then 'single choice special condition
                            ' GetOption reads the chosen option from the option buttons' shared
                            ' parent, with -1 as its default. Option 1 stores 2, option 2 stores
                            ' 5, and any other result leaves the value unchanged.
                            Select Case GetOption(CurrentForm.cOPT_SpecialCondition_None.Parent, -1)
                                Case 1 : .SpecialCondition = 2
                                Case 2 : .SpecialCondition = 5
                            End Select
                        ' The check depends on the enum order placing the regulating valve types
                        ' from PRV to FCV next to each other. Only option 2 changes the value
                        ' here, to 5.
                        ElseIf .JctType >= JunctionTypeEnum.cttypePRV And .JctType <= JunctionTypeEnum.cttypeFCV Then
                            Select Case GetOption(CurrentForm.cOPT_SpecialCondition_None.Parent, -1)
                                Case 2 : .SpecialCondition = 5
                            End Select
                        ' Surge valves map Alt1 to 1 and Alt2 to 7.
                        ElseIf .JctType = JunctionTypeEnum.cttypeSurgeValve Then
                            If CurrentForm.cOPT_SpecialCondition_Alt1.Checked Then
                                .SpecialCondition = 1
                            ElseIf CurrentForm.cOPT_SpecialCondition_Alt2.Checked Then
                                .SpecialCondition = 7
                            End If
                        Else
                            If CurrentForm.cOPT_SpecialCondition_Alt1.Checked Then .SpecialCondition = 1 'transmitter special condition, one possible setting
                        End If
                End Select
                ' SpConChange is cleared before this block, so it becomes True only when the value
                ' actually changed.
                If Temp <> .SpecialCondition Then SpConChange = True 'check for graphical relevance of the user change above
            End If 'SpecialCondition.SupportsSpecialConditions

            Temp = CInt(.SpecificJunctionType.TransientSpecialCondition) 'check for graphical relevance of the user change below

            ' A negative transient condition is left alone. Otherwise the option group's choice
            ' replaces it, with 0 as GetOption's default.
            If .SpecificJunctionType.TransientSpecialCondition >= transientSpecConEnums.transientSpecConNone Then
                .SpecificJunctionType.TransientSpecialCondition = GetOption(CurrentForm.cOPT_ApplyTransientNone.Parent, 0)
                If Temp <> .SpecificJunctionType.TransientSpecialCondition Then SpConChange = True 'check for graphical relevance of the user change above
            End If


            If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then Call WriteDebugLineToFile("  Workspace display transfer", 0, "", 8, 0, False)
            Temp = .ShowNameNum

            ' The flag is rebuilt from nothing each time: number on, plus name on. With both boxes
            ' checked the value becomes shownumNumOn + shownumNameOn.
            .ShowNameNum = ShowNumberEnums.shownumNone
            If CurrentForm.cCHK_DisplayNumber.CheckState = CheckState.Checked Then
                .ShowNameNum = ShowNumberEnums.shownumNumOn
            End If
            If CurrentForm.cCHK_DisplayName.CheckState = CheckState.Checked Then
                .ShowNameNum = .ShowNameNum + ShowNumberEnums.shownumNameOn
            End If

            If Temp <> .ShowNameNum Then GraphicsChange = True

            If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then Call WriteDebugLineToFile("  Icon size transfer", 0, "", 8, 0, False)
            Temp = .ImageSize
            ' An indeterminate checkbox matches neither case and leaves ImageSize unchanged.
            Select Case CurrentForm.cCHK_DefaultIconSize.CheckState
                Case CheckState.Checked
                    .ImageSize = ImageSizeEnum.isizeUndefined
                Case CheckState.Unchecked
                    .ImageSize = CurrentForm.cCMB_IconSize.SelectedItem.value
            End Select
            If Temp <> .ImageSize Then GraphicsChange = True


            If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then Call WriteDebugLineToFile("  Notes transfer", 0, "", 8, 0, False)
            .Notes = RemoveNotesCRLF(CurrentForm.cTXT_Notes.Text, "", True)


            If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then Call WriteDebugLineToFile("  Icon image transfer", 0, "", 8, 0, False)

            Temp = .IconIndex
            ' The icon choice is stored in the picture control's Tag.
            .IconIndex = CType(CurrentForm.cIMG_Icon.Tag, Integer) 'the actual user selection
            'the icon should already be set at this point, only resolves default conditions in the database, which don't represent a change by a newly opened spec window
            If .ImageIndex > 0 And CurrentForm.cCurrentJctIndex > 0 Then

                ' The image is rebuilt only for a junction that already has an image and is tied
                ' to a real junction index. An empty colour, a negative rotation or a negative
                ' icon each fall back to the toolbox default for the junction type.
                Dim UseColor As Color
                UseColor = .WSLabelColor
                If UseColor.IsEmpty Then UseColor = ComponentData.ToolboxData(.JctType).UserDefaultColor
                Dim UseRotation As System.Drawing.RotateFlipType
                UseRotation = .IconRotation
                If UseRotation < 0 Then UseRotation = ComponentData.ToolboxData(.JctType).UserDefaultRotation
                Dim UseIcon As Integer
                UseIcon = .IconIndex
                If UseIcon < 0 Then UseIcon = ComponentData.ToolboxData(.JctType).UserDefaultIcon
                ' Assigning a new image to the diagram node updates the icon on the workspace at
                ' once.
                .GoJunction.Image.Image = GetJunctionIcon(.JctType, UseIcon, UseRotation, UseColor, False)

            End If

            ' An empty design factor box stores 1.0, so a cleared field does not end up as zero.
            If JctUsesDesignFactor(.JctType) Then
                If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then Call WriteDebugLineToFile("  Design factor transfer", 0, "", 8, 0, False)
                If Not String.IsNullOrEmpty(CurrentForm.cTXT_DesignFactorJct.Text) Then
                    .DesignFactor = CSingle(CurrentForm.cTXT_DesignFactorJct.Text, False, False)
                Else
                    .DesignFactor = 1.0!
                End If
            End If

            ' Both an empty name and "None" (in any letter case, because of Option Compare Text)
            ' are stored as "None".
            If String.IsNullOrEmpty(CurrentForm.cRawDataFileName) Or CurrentForm.cRawDataFileName = "None" Then
                If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then Call WriteDebugLineToFile("  Raw Data empty", 0, "", 8, 0, False)
                .RawDataFileName = "None"
            Else
                If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then Call WriteDebugLineToFile("  Raw Data transfer", 0, "", 8, 0, False)
                .RawDataFileName = CurrentForm.cRawDataFileName
            End If

            ' Some forms have no custom list, so the check for Nothing keeps this step from
            ' running on them.
            If CurrentForm.cCMB_CustomList IsNot Nothing Then 'check first
                ' Empty text and the two placeholder entries count as no selection and store
                ' "None". Any other text is stored and then cleaned with Clean_String.
                If Not String.IsNullOrEmpty(CType(CurrentForm.cCMB_CustomList, ComboBox).Text) And CType(CurrentForm.cCMB_CustomList, ComboBox).Text <> "(None)" And CType(CurrentForm.cCMB_CustomList, ComboBox).Text <> "What is this?" Then
                    If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then Call WriteDebugLineToFile("  Custom name transfer", 0, "", 8, 0, False)
                    .CustomName = CType(CurrentForm.cCMB_CustomList, ComboBox).Text
                    .CustomName = Clean_String(.CustomName, Nothing)
                Else
                    If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then Call WriteDebugLineToFile("  Custom name empty", 0, "", 8, 0, False)
                    .CustomName = "None"
                End If
            End If


            ' Clears any error ignored under On Error Resume Next during the transfer, so no error
            ' stays in Err after the routine returns.
            Err.Clear()
            If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then Call WriteDebugLineToFile("  Done with common transfer", 0, "", 8, 0, False)

        End With
    End Sub

    Friend Function VlvDBType(ByRef ValveName As String, Optional ByRef SuppressMessage As Boolean = False) As Integer

        'returns the index of a valve component for a given named type, or
        'zero if the valve is not found. This works for non-custom valves only
        Dim TempStr As String
        Dim I As Integer

        VlvDBType = 0 'initialize to avoid pesky message
        If EmptyString(ValveName) Then Exit Function

        'check for whether this is a custom valve name
        If GetCustomCompIndex(ValveName) > 0 Then
            ' A custom component name returns -1 at once, before any built-in valve is searched.
            VlvDBType = -1 'if a custom component index is found for this name, the indexing is different for it
            Exit Function
        End If

        'cycle through the valves and find its index
        With AddLossMgr
            ' Add-loss items are numbered from 1 to count, and only items in the valve category
            ' are compared.
            For I = 1 To .count
                If .AddLossItem(I).Category = FittingLossItem.addlossCatEnum.addlossCatValve Then
                    ' Both sides are uppercased before the compare, and the first match returns
                    ' its index, so with duplicate display names the lowest index wins.
                    If ToUpperAFT(.AddLossItem(I).GetDisplayName(FittingLossItem.CustomNameOptionEnum.useMaxLength, True)) = ToUpperAFT(ValveName) Then
                        VlvDBType = I
                        Exit Function
                    End If
                End If
            Next I
        End With
        ' Reached only when no valve matched. The cursor is reset before the optional message
        ' appears.
        Cursor.Current = Cursors.Default 'just makes sure we aren't stuck in an annoying hourglass
        If Not SuppressMessage Then
            TempStr = "Error reading in custom junction component '" & ValveName & "'. This component is no longer in your user data file."
            ShowMessage(TempStr, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
        End If

        ' Not-found returns 0, the same as an empty name, so callers cannot tell those two cases
        ' apart by the result.
        VlvDBType = 0


    End Function

#End Region
End Module
