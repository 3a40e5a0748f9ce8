Option Compare Text

Imports EPAnet
Imports MathSp_Mod
Imports System.Windows.Forms
Imports System.Math
Imports C1.Win.C1FlexGrid
Imports Northwoods.Go
Imports PropertyGrid
Imports T03Techmodule
Imports System.IO
Imports MSScriptControl
Imports Utilities_Mod
Imports ArchiveDatabase_Mod
Imports EGIS.ShapeFileLib
Imports EGIS.Projections
Imports XYGridStringsApp_Mod
Imports ParametricDataDotNetStandard


Partial Module ComponentData

    Friend Sub LoadToolboxPrefDefaults(ByVal defaultcolor As Color)

        Dim col As Color
        Dim i As Integer

        col = defaultcolor
        ' ToolboxData must hold at least 30 entries, and slot 0 is not set.
        For i = 1 To 29
            With ToolboxData(i)
                .RENVEVIADefaultIcon = 1

                Select Case i
                    Case 5
                        .RENVEVIAPosition = 5
                        .RENVEVIADefaultIcon = 3
                        If Not col.IsEmpty Then
                            .RENVEVIADefaultColor = col
                        Else
                            .RENVEVIADefaultColor = Color.Gainsboro
                        End If
                    Case 1
                        .RENVEVIAPosition = 1
                        .RENVEVIADefaultIcon = 8
                        If Not col.IsEmpty Then
                            .RENVEVIADefaultColor = col
                        Else
                            .RENVEVIADefaultColor = Color.Gainsboro
                        End If
                    Case 10
                        .RENVEVIAPosition = 10
                        .RENVEVIADefaultIcon = 3
                        If Not col.IsEmpty Then
                            .RENVEVIADefaultColor = col
                        Else
                            .RENVEVIADefaultColor = Color.Gainsboro
                        End If
                    Case 9
                        .RENVEVIAPosition = 9
                        .RENVEVIADefaultIcon = 6
                        If Not col.IsEmpty Then
                            .RENVEVIADefaultColor = col
                        Else
                            .RENVEVIADefaultColor = Color.Lime
                        End If
                    Case 11
                        .RENVEVIAPosition = 13
                        .RENVEVIADefaultIcon = 3
                        If Not col.IsEmpty Then
                            .RENVEVIADefaultColor = col
                        Else
                            .RENVEVIADefaultColor = Color.Gainsboro
                        End If
                    Case 6
                        .RENVEVIAPosition = 6
                        .RENVEVIADefaultIcon = 3
                        If Not col.IsEmpty Then
                            .RENVEVIADefaultColor = col
                        Else
                            .RENVEVIADefaultColor = Color.Gainsboro
                        End If
                    Case 3
                        .RENVEVIAPosition = 3
                        .RENVEVIADefaultIcon = 24
                        If Not col.IsEmpty Then
                            .RENVEVIADefaultColor = col
                        Else
                            .RENVEVIADefaultColor = Color.NavajoWhite
                        End If
                    ' Select Case takes the first case that matches, so this branch applies only
                    ' if JunType.GenComp differs from every number listed above it.
                    Case JunType.GenComp
                        .RENVEVIAPosition = 23
                        .RENVEVIADefaultIcon = 3
                        If Not col.IsEmpty Then
                            .RENVEVIADefaultColor = col
                        Else
                            .RENVEVIADefaultColor = Color.Gainsboro
                        End If
                    Case 15
                        .RENVEVIAPosition = 17
                        .RENVEVIADefaultIcon = 4
                        If Not col.IsEmpty Then
                            .RENVEVIADefaultColor = col
                        Else
                            .RENVEVIADefaultColor = Color.Red
                        End If
                    Case 18
                        .RENVEVIAPosition = 20
                        .RENVEVIADefaultIcon = 2
                        If Not col.IsEmpty Then
                            .RENVEVIADefaultColor = col
                        Else
                            .RENVEVIADefaultColor = Color.Gainsboro
                        End If
                    Case 12
                        .RENVEVIAPosition = 14
                        .RENVEVIADefaultIcon = 3
                        If Not col.IsEmpty Then
                            .RENVEVIADefaultColor = col
                        Else
                            .RENVEVIADefaultColor = Color.Gainsboro
                        End If
                    Case 4
                        .RENVEVIAPosition = 4
                        .RENVEVIADefaultIcon = 13
                        If Not col.IsEmpty Then
                            .RENVEVIADefaultColor = col
                        Else
                            .RENVEVIADefaultColor = Color.DarkBlue
                        End If
                    Case 17
                        .RENVEVIAPosition = 19
                        .RENVEVIADefaultIcon = 14
                        If Not col.IsEmpty Then
                            .RENVEVIADefaultColor = col
                        Else
                            .RENVEVIADefaultColor = Color.Yellow
                        End If
                    Case 21
                        .RENVEVIAPosition = 11
                        .RENVEVIADefaultIcon = 3
                        If Not col.IsEmpty Then
                            .RENVEVIADefaultColor = col
                        Else
                            .RENVEVIADefaultColor = Color.Gainsboro
                        End If
                    Case 2
                        .RENVEVIAPosition = 2
                        .RENVEVIADefaultIcon = 51
                        If Not col.IsEmpty Then
                            .RENVEVIADefaultColor = col
                        Else
                            .RENVEVIADefaultColor = Color.Cyan
                        End If
                    Case 14
                        .RENVEVIAPosition = 16
                        .RENVEVIADefaultIcon = 3
                        If Not col.IsEmpty Then
                            .RENVEVIADefaultColor = col
                        Else
                            .RENVEVIADefaultColor = Color.Gainsboro
                        End If
                    Case 16
                        .RENVEVIAPosition = 18
                        .RENVEVIADefaultIcon = 5
                        If Not col.IsEmpty Then
                            .RENVEVIADefaultColor = col
                        Else
                            .RENVEVIADefaultColor = Color.Gainsboro
                        End If
                    Case 7
                        .RENVEVIAPosition = 7
                        .RENVEVIADefaultIcon = 3
                        If Not col.IsEmpty Then
                            .RENVEVIADefaultColor = col
                        Else
                            .RENVEVIADefaultColor = Color.Gainsboro
                        End If
                    Case 27
                        .RENVEVIAPosition = 12
                        .RENVEVIADefaultIcon = 3
                        If Not col.IsEmpty Then
                            .RENVEVIADefaultColor = col
                        Else
                            .RENVEVIADefaultColor = Color.Gainsboro
                        End If
                    Case 8
                        .RENVEVIAPosition = 8
                        .RENVEVIADefaultIcon = 3
                        If Not col.IsEmpty Then
                            .RENVEVIADefaultColor = col
                        Else
                            .RENVEVIADefaultColor = Color.Gainsboro
                        End If
                    Case 13
                        .RENVEVIAPosition = 15
                        .RENVEVIADefaultIcon = 3
                        If Not col.IsEmpty Then
                            .RENVEVIADefaultColor = col
                        Else
                            .RENVEVIADefaultColor = Color.Gainsboro
                        End If
                    Case 26
                        .RENVEVIAPosition = 22
                        .RENVEVIADefaultIcon = 3
                        If Not col.IsEmpty Then
                            .RENVEVIADefaultColor = col
                        Else
                            .RENVEVIADefaultColor = Color.Gainsboro
                        End If
                    Case 19
                        .RENVEVIAPosition = 21
                        .RENVEVIADefaultIcon = 2
                        If Not col.IsEmpty Then
                            .RENVEVIADefaultColor = col
                        Else
                            .RENVEVIADefaultColor = Color.Gainsboro
                        End If

                    ' Unlisted types keep icon 1 and position 0, and their default colour is left
                    ' as it was.
                    Case Else
                        .RENVEVIAPosition = 0
                End Select
                .RENVEVIADefaultRotation = 0
                ' The user defaults are overwritten with the built-in ones, so this call discards
                ' any user choice of position, icon, rotation and colour.
                .Position = .RENVEVIAPosition
                .UserDefaultIcon = .RENVEVIADefaultIcon
                .UserDefaultRotation = .RENVEVIADefaultRotation
                .UserDefaultColor = .RENVEVIADefaultColor
            End With
        Next i
        ' Only the first entry shows its shortcut button and label. The other entries keep their
        ' current flags.
        ToolboxData(1).ShowShortcutButton = True
        ToolboxData(1).ShowShortcutLabel = True
    End Sub

    Friend Sub LoadToolboxColors(ByVal c As System.Drawing.Color)
        Dim i As Integer
        ' An empty colour becomes white. Only the user colour changes, and the built-in defaults
        ' are kept.
        If c.IsEmpty Then c = Color.White
        For i = 1 To 29
            With ToolboxData(i)
                .UserDefaultColor = c
            End With
        Next
    End Sub

    Friend Sub CreateJctObject(ByRef WholeLine As String, ByRef JctIndex As Integer, ByRef JctTypeFromString As Integer, ByRef OnlyJctType As Boolean, ByRef ErrFlag As Integer)

        'Delay object initialization for now, until after type is selected by users
        'Changed 2/8/2007 to allow initialization at this point before assignment, so all declaring code
        'is done in the object classes rather than here
        Dim VarNum As Integer, sepType As Integer
        VarNum = 0 '0 or 1 indicating which of two types requested in call to GetXXXData below
        sepType = sepTypeEnum.SepTypeComma
        'Get type from imported file WholeLine
        If Not String.IsNullOrEmpty(WholeLine) Then
            GetIntegerData(WholeLine, VarNum, sepType, JctTypeFromString, ErrFlag)
            ' A read error returns before any array is touched and leaves ErrFlag set for the
            ' caller.
            If ErrFlag Then Exit Sub
        End If

        ' JctObj is resized to MaxJctIndex with existing entries kept, so JctIndex must not exceed
        ' MaxJctIndex.
        ReDim Preserve JctObj(MaxJctIndex)
        ' With OnlyJctType set, the slot must already hold an object, and only its type is
        ' re-initialised.
        If Not OnlyJctType Then JctObj(JctIndex) = New JunctionCommon 'Added 4/17/06 to fix not declaring later when 2nd dataline is received
        JctObj(JctIndex).InitializeJctType(JctTypeFromString)

        'Now assign all sub-common objs to type-based arrays
        'Added 4/18/06 to allow testing for no existing junctions of a given JctType
        Dim JctTypeIndex As Integer = 0
        If JctIndex > 0 Then
            ' Each call with a positive JctIndex adds one to the type count and one slot to that
            ' type's array, so the per-type arrays fill from 1 upward in call order. The first
            ' Branch gets JctTypeIndex 1 and the second gets 2. Index 0 is never counted and keeps
            ' JctTypeIndex 0.
            NumberOfComponentTypes(JctTypeFromString) += 1
            JctTypeIndex = NumberOfComponentTypes(JctTypeFromString)
            ' Types with no case here are still counted but are filed in no type array.
            Select Case JctTypeFromString
                Case JunType.AreaChange
                    ReDim Preserve JctAreaChange(JctTypeIndex)
                    JctAreaChange(JctTypeIndex) = JctObj(JctIndex)
                    JctObj(JctIndex).JAreaChange.Angle = 0
                Case JunType.Branch
                    ReDim Preserve JctBranch(JctTypeIndex)
                    JctBranch(JctTypeIndex) = JctObj(JctIndex)
                Case JunType.CheckValve
                    ReDim Preserve JctCheckValve(JctTypeIndex)
                    JctCheckValve(JctTypeIndex) = JctObj(JctIndex)
                Case JunType.ControlValve
                    ReDim Preserve JctControlValve(JctTypeIndex)
                    JctControlValve(JctTypeIndex) = JctObj(JctIndex)
                Case JunType.DeadEnd
                    ReDim Preserve JctDeadEnd(JctTypeIndex)
                    JctDeadEnd(JctTypeIndex) = JctObj(JctIndex)
                Case JunType.Elbow
                    ReDim Preserve JctElbow(JctTypeIndex)
                    JctElbow(JctTypeIndex) = JctObj(JctIndex)
                Case JunType.FlowKnown
                    ReDim Preserve JctFlowKnown(JctTypeIndex)
                    JctFlowKnown(JctTypeIndex) = JctObj(JctIndex)
                Case JunType.GenComp
                    ReDim Preserve JctGenComp(JctTypeIndex)
                    JctGenComp(JctTypeIndex) = JctObj(JctIndex)
                Case JunType.HeatExch
                    ReDim Preserve JctHeatExch(JctTypeIndex)
                    JctHeatExch(JctTypeIndex) = JctObj(JctIndex)
                Case JunType.Orifice
                    ReDim Preserve JctOrifice(JctTypeIndex)
                    JctOrifice(JctTypeIndex) = JctObj(JctIndex)
                Case JunType.PressureKnown
                    ReDim Preserve JctPressureKnown(JctTypeIndex)
                    JctPressureKnown(JctTypeIndex) = JctObj(JctIndex)
                Case JunType.PumpFan
                    ReDim Preserve JctPump(JctTypeIndex)
                    JctPump(JctTypeIndex) = JctObj(JctIndex)
                Case JunType.ReliefValve
                    ReDim Preserve JctReliefValve(JctTypeIndex)
                    JctReliefValve(JctTypeIndex) = JctObj(JctIndex)
                Case JunType.Tank
                    ReDim Preserve JctTank(JctTypeIndex)
                    JctTank(JctTypeIndex) = JctObj(JctIndex)
                Case JunType.Screen
                    ReDim Preserve JctScreen(JctTypeIndex)
                    JctScreen(JctTypeIndex) = JctObj(JctIndex)
                Case JunType.Spray
                    ReDim Preserve JctSpray(JctTypeIndex)
                    JctSpray(JctTypeIndex) = JctObj(JctIndex)
                Case JunType.TeeWye
                    ReDim Preserve JctTeeWye(JctTypeIndex)
                    JctTeeWye(JctTypeIndex) = JctObj(JctIndex)
                Case JunType.ThreeWayValve
                    ReDim Preserve JctThreeWayValve(JctTypeIndex)
                    JctThreeWayValve(JctTypeIndex) = JctObj(JctIndex)
                Case JunType.Valve
                    ReDim Preserve JctValve(JctTypeIndex)
                    JctValve(JctTypeIndex) = JctObj(JctIndex)
                Case JunType.Venturi
                    ReDim Preserve JctVenturi(JctTypeIndex)
                    JctVenturi(JctTypeIndex) = JctObj(JctIndex)
            End Select
        End If

        JctObj(JctIndex).JctIndex = JctIndex
        JctObj(JctIndex).JctTypeIndex = JctTypeIndex

        JctObj(JctIndex).IconIndex = -1
        JctObj(JctIndex).IconRotation = -1

        'Add current scenario name
        JctObj(JctIndex).ScenarioName = ScenarioMgr.CurrentPathName

    End Sub

    Friend Function ConvertA2PipeDataLine(ByVal OrigDataLine As String) As String
        '      Pipe numbers not re-assigned now
        Dim Common As Pipe_Cls
        Dim NewDataLine As String

        NewDataLine = OrigDataLine

        ' VB stores True as -1 and False as 0. Replace is case-sensitive and acts on the whole
        ' line, so a name containing "True" or "False" is changed as well.
        NewDataLine = NewDataLine.Replace("True", "-1")
        NewDataLine = NewDataLine.Replace("False", "0")

        Return NewDataLine

    End Function

    Friend Function ConvertA2JctDataLine(ByVal OrigDataLine As String) As String

        Dim OrigJctNum As Integer, OrigJctType As Integer, NewJctType As Integer
        Dim VarNum As Integer, SepType As sepTypeEnum
        Dim ErrFlag As Integer, NewJctIntType As Integer

        Dim NewDataLine As String

        VarNum = 1
        SepType = sepTypeEnum.SepTypeComma

        NewDataLine = OrigDataLine

        ' These replacements run before any field is read, so GetIntegerData sees numbers rather
        ' than words.
        NewDataLine = NewDataLine.Replace("True", "-1")
        NewDataLine = NewDataLine.Replace("False", "0")

        'Get type and number
        GetIntegerData(NewDataLine, VarNum, SepType, OrigJctType, ErrFlag)
        NewJctType = ConvertA2JctType(OrigJctType)
        GetIntegerData(NewDataLine, VarNum, SepType, OrigJctNum, ErrFlag)
        'Reconstruct JctDataLine, modified for dimension change and any new or renumbered types
        ' RENVEVIA version >= 7 data header is JctType, JctNumber, icon, rotation.
        NewDataLine = ToSTR(NewJctType) & "," & ToSTR(OrigJctNum) & "," & 6 & "," & 0 & RightX(NewDataLine, VarNum - 2)

        'Get internal new type
        NewJctIntType = AllJctTypeObj.SetInternalToJctType(NewJctType, True)

        'Fix names in old databases with Steam other than "Steam (Simplified)" 
        '  such as "Steam at Exit..." instead
        If NewDataLine.IndexOf("Steam (Simplified)") >= 0 Then
            NewDataLine = ReplaceStringWithString(NewDataLine, " (Simplified)", "", False)
        End If


        Return NewDataLine

    End Function

    Private Function ConvertA2JctType(ByRef OrigJctType As Integer) As Integer

        ' Old types 1, 2 and 3 rotate to 2, 3 and 1, and 16 and 17 move to 17 and 20. All other
        ' types pass through unchanged. No old type maps to 16, 18 or 19, and an old 20 comes out
        ' the same as an old 17.
        Select Case OrigJctType
            Case 1
                Return 2
            Case 2
                Return 3
            Case 3
                Return 1
            Case 4 To 15
                Return OrigJctType
            Case 16
                Return 17
            Case 17
                'A5 had compressor JT = 17; RENVEVIA7, it's 20
                Return 20
            Case Else
                Return OrigJctType
        End Select

    End Function

    'Get number of pipes with the No Snap flag set
    Function GetNumRENVEVIAPipesNoSnap() As Integer
        Dim AFTPipe As AFTView_Pipe
        Dim CountNonSnap As Integer

        ' Slot 0 is not counted, and every pipe from 1 to MaxPipeIndex must have a GoPipe.
        For n = 1 To MaxPipeIndex
            AFTPipe = PipeObj(n).GoPipe
            If AFTPipe.AFTPipe.NoSnap Then CountNonSnap += 1
        Next

        Return CountNonSnap
    End Function

    Friend Sub AutoConnectAll(ByRef FastCheck As Boolean, Optional ByVal FromLoad As Boolean = False)
        'This verifies pipe and junction connections, adds missing pipes, and then checks if all objects are defined

        Dim AllOK As Integer, Skip As Integer

        ' Diagram updates are batched from here until the EndUpdate call at the end, so any step
        ' added below must still reach that call.
        FORMWorkspace.DiagramWS.BeginUpdate()

        'Have to drive this from jct numbers.  Pipe numbers do not correspond one-to-one with pipe tags.
        For n = 1 To MaxPipeIndex
            ' Progress is shown every 200 items with FastCheck and every 50 without. With 1000
            ' pipes and FastCheck, the status reads 20%, 40% and so on.
            If n Mod (If(FastCheck = True, 200, 50)) = 0 Then FORMMDI.displayStatus("Connecting Pipes (" & FormatNumber(n / MaxPipeIndex * 100, 0) & "%)")
            Skip = PipeObj(n).SetConnectedJcts(FastCheck, FromLoad, True) 'This takes care of pipes and their upstream and downstream junctions
        Next

        ' Junctions are connected only after every pipe has set its end junctions.
        For j = 1 To MaxJctIndex
            If j Mod (If(FastCheck = True, 200, 50)) = 0 Then FORMMDI.displayStatus("Connecting Junctions (" & FormatNumber(j / MaxJctIndex * 100, 0) & "%)")
            Skip = JctObj(j).SetConnectedPipes(FastCheck, FromLoad)
        Next

        ' Definition is checked only after both connection passes have run.
        AllOK = AutoDefineAll()

        SetModelDefinedStatus(0, True)

        ' The status bar is left showing the current scenario path.
        FORMMDI.displayStatus(ScenarioMgr.CurrentPathName)

        FORMWorkspace.DiagramWS.EndUpdate()

    End Sub

    Friend Function AutoDefineAll() As Boolean
        'This only checks whether everything is defined.  Does not change pipe or junction connections

        Dim PipeCheck As Boolean, JctCheck As Boolean, AllOK As Boolean

        AllOK = True
        ' Every pipe and junction is checked even after one fails, so each object's own check
        ' always runs. With no pipes or junctions the result is True.
        For n = 1 To MaxPipeIndex
            With PipeObj(n)
                PipeCheck = .IsPipeDefined(False, True)
                If Not PipeCheck Then AllOK = False
            End With
        Next

        For j = 1 To MaxJctIndex
            With JctObj(j)
                JctCheck = .IsJctDefined(False, False)
                If Not JctCheck Then AllOK = False
            End With
        Next

        Return AllOK

    End Function

    Friend Sub FirstPipeInPath(ByRef AnchorPipe As Integer, ByRef FirstPipe As Integer, ByRef FirstJct As Integer)

        'This routine starts at any point in a branch or side and then 
        'traces backwards until either an assigned-flow branch or the first pipe in the serial-or-parallel-started system is reached

        'Updated on 11/22/06 to properly loop through all components and to get FirstPipe correctly

        Dim UpJ As Integer, ThisJ As Integer, ThisP As Integer
        Dim NextP As Integer

        ' Pipe 0 has no path, and both outputs are set to 0.
        Select Case AnchorPipe
            Case 0
                'This happens with empty pipe 0, which is OK.  Do nothing until empty pipes in the model no longer occur.
                FirstPipe = 0
                FirstJct = 0
            Case Else
                'Since obj index = pipe num now, the n-th pipes in series are in the n-th slot
                ThisP = AnchorPipe
                UpJ = PipeObj(ThisP).UpstreamJctLabel

                FirstJct = UpJ
                ThisJ = UpJ

                If UpJ = 0 Then
                    FirstPipe = ThisP
                    FirstJct = 0
                Else
                    'Now trace back
                    ThisJ = JctIndexFromTag(UpJ)
                    ' The walk passes only through junctions that join exactly two pipes. It stops
                    ' at a junction with any other pipe count, and at an assigned-flow junction
                    ' even when that junction has two pipes.
                    Do While JctObj(ThisJ).NumberOfPipes = 2 And JctObj(ThisJ).JctType <> JunType.FlowKnown 'being > count and Jct type as upstream end
                        ' PipeNumber entries are signed, so Abs is taken before each is turned
                        ' into an index. Of the junction's two pipes, the one not just walked is
                        ' followed.
                        NextP = PipeIndexFromTag(Abs(JctObj(ThisJ).PipeNumber(1)))
                        If NextP = ThisP Then
                            ThisP = PipeIndexFromTag(Abs(JctObj(ThisJ).PipeNumber(2)))
                        Else
                            ThisP = NextP
                        End If
                        'In case of no exit and we come back full circle, exit now
                        'This should not occur!

                        If ThisP = AnchorPipe Then
                            FirstPipe = ThisP
                            FirstJct = PipeObj(ThisP).DownstreamJctLabel
                            Exit Sub
                        End If

                        ' Either end of the next pipe may touch the junction just passed, so pipes
                        ' drawn in either direction are followed. If the pipe's upstream label
                        ' equals UpJ, its downstream label is taken instead.
                        ThisJ = PipeObj(ThisP).UpstreamJctLabel
                        If ThisJ = UpJ Then ThisJ = PipeObj(ThisP).DownstreamJctLabel

                        UpJ = ThisJ 'keeps track of upstream jct
                        ' A zero label means the pipe has no junction at that end, so this pipe is
                        ' taken as the first in the path.
                        If ThisJ = 0 Then  'there is no next pipe; exit
                            FirstPipe = ThisP
                            FirstJct = 0
                            Exit Sub
                        End If
                        ThisJ = JctIndexFromTag(ThisJ)
                    Loop
                    'come here when a FlowKnown type that has at least 2 pipes is the ThisJ; use this pipe and jct (unless we want pipe up from this, not down)
                    FirstPipe = ThisP
                    FirstJct = ThisJ
                End If
        End Select

    End Sub

    Friend Function GetJctTypeFromName(ByRef JctTypeName As String) As Integer
        If EXE_Mode Then
            On Error Resume Next
        End If

        ' Option Compare Text makes this match ignore case, so "branch" finds the Branch type. The
        ' lowest type number with matching text wins, and 0 means no match.
        For I As Integer = 1 To 29
            If JctTypeName = JunctionTypeText(I) Then Return I
        Next I

        Return 0

    End Function

    Friend Sub ChangeObjTagOnString(ByRef ObjType As Integer, ByRef DataString As String, ByVal NewTag As Integer)
        'Trimmed A vb version; obsolete

        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim VarNum As Integer = 0, t1 As Integer, t2 As Integer
        Dim sepType As Integer = 0
        VarNum = 1

        'First two characters are always the Junction or PipeIndexFromTag(L)
        If ObjType = 2 Then
            'Replace text between start and first comma with new text
            t2 = DataString.IndexOf(GetSepTypeCharacter(sepType))
            ' For ObjType 2 the text before the first separator becomes NewTag, and the separator
            ' and the rest of the string are kept.
            DataString = NewTag.ToString & DataString.Substring(t2)
            Exit Sub
        End If

        If ObjType = 1 Then
            'Pipe:  skip to second comma and then replace text between commas with new text
            t1 = DataString.IndexOf(GetSepTypeCharacter(sepType))
            t2 = DataString.IndexOf(GetSepTypeCharacter(sepType), t1 + 1)
            ' For ObjType 1 the field between the first and second separators is replaced. With
            ' commas, "7,12,x" and NewTag 30 give "7,30,x". Any other ObjType leaves DataString
            ' unchanged.
            DataString = DataString.Substring(0, t1 + 1) & NewTag.ToString & DataString.Substring(t2)
        End If

    End Sub

    Friend Function GetObjTag(ByRef ObjType As Integer, ByRef DataString As String) As Integer
        ' If ObjType = jct, return Tag parameter in called object;
        '  if ObjType = pipe, return Upstream jct tag
        'Trimmed A vb version; obsolete

        ' 0 or 1 indicating which of two types requested in call to GetXXXData below
        ' 0 or 1 indicating comma or tab or other separator used
        Dim Tag As String ' so value is returned not reference return pass 
        Dim VarNum As Integer = 0
        Dim sepType As Integer = 0
        Dim ErrFlag As Integer

        If EXE_Mode Then
            On Error Resume Next
        End If

        'Added 3/18/09 for the changed deleted object string with upstream and downstream tags at end of string
        If DataString.StartsWith("DELETED") Then
            '      Deleted string consists only of "DELETED" as the name, ObsStat, tag followed by up and down tags.  Each on a new line.
            VarNum = 9
        Else
            VarNum = 1
        End If


        'Do not ever move WholeLine or sep type in routine
        GetStringData(DataString, VarNum, sepType, Tag, ErrFlag, True) 'Skip name

        If ObjType = 1 Then
            'This is a pipe
            GetStringData(DataString, VarNum, sepType, Tag, ErrFlag, True) 'Skip number
        End If

        ' Tag holds the value of the last read: the first read for a junction and the second for a
        ' pipe.
        Return CommonNumbers.CInteger(Tag, False)

    End Function

    Friend Function GetObjName(ByRef ObjType As Integer, ByRef DataString As String) As String
        'UPDATED 7/28/06 to new reformatted strings (name now first in string)

        Dim VarNum As Integer, sepType As Integer, ErrFlag As Integer
        Dim Name As String = ""

        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim DeletedToLoad As Boolean = False

        'Added 3/18/09 for the changed deleted object string with upstream and downstream tags at end of string
        If DataString.StartsWith("DELETED") Then
            '      Deleted string consists only of "DELETED" as the name, ObsStat, tag followed by up and down tags.  Each on a new line.  Return "DELETED"
            VarNum = 9
            DeletedToLoad = True
        Else
            VarNum = 1
            DeletedToLoad = False
        End If

        '      the first datum in all strings sent to loader is the object name
        GetStringData(DataString, VarNum, sepType, Name, ErrFlag, True)
        If ObjType = 1 Then
            'This is a pipe; get and discard number
            GetStringData(DataString, VarNum, sepType, Name, ErrFlag, True) 'skip first pipe number and get second.
        End If

        If ObjType = 1 And Not DeletedToLoad Then
            'This is a pipe
            GetStringData(DataString, VarNum, sepType, Name, ErrFlag, True) 'Get Upstream tag
            GetStringData(DataString, VarNum, sepType, Name, ErrFlag, True) 'Get Downstream tag to move pointer
        End If

        ' The name is the value of the last read. That is the second read for a junction, the
        ' third for a deleted pipe and the fifth for any other pipe.
        GetStringData(DataString, VarNum, sepType, Name, ErrFlag, True)

        Return Name.Trim()
    End Function

    Friend Function GetPreferredFlowUnits(ByRef LocalFlowType As Integer) As String

        ' Flow types other than these four return Nothing.
        Select Case LocalFlowType
            Case FlowTypes.Std
                Return ParameterData.PreferredUnits(UnitFamilyEnum.VolumeFlow).Trim
            Case FlowTypes.Act
                Return ParameterData.PreferredUnits(UnitFamilyEnum.VolumeFlow).Trim
            Case FlowTypes.Mass
                Return ParameterData.PreferredUnits(UnitsType.unitsMassFlow).Trim
            Case FlowTypes.None
                Return "None"
                'Never occurs, but here to cover possible future changes
        End Select

    End Function

    Friend Function GetPreferredPressureUnits(ByRef LocalPressureType As Integer, Optional ByRef Differential As Boolean = False) As String

        ' Only Absolute and Gauge are handled, and Differential matters only for Gauge. Other
        ' types return Nothing.
        Select Case LocalPressureType
            Case PressureTypes.Absolute
                Return ParameterData.PreferredUnits(UnitFamilyEnum.Pressure).Trim
            Case PressureTypes.Gauge
                If Differential Then
                    Return ParameterData.PreferredUnits(UnitFamilyEnum.PressureDeltaSIPopupFamily).Trim
                Else
                    Return ParameterData.PreferredUnits(UnitFamilyEnum.Pressure).Trim
                End If
        End Select

    End Function

    ''' <summary>
    ''' GetJctTypeFromName matches against these texts, so changing one changes which name finds
    ''' that type. Several display names differ from the type name: Elbow is "Bend", FlowKnown is
    ''' "Assigned Flow" and PumpFan is "Compressor/Fan". Unlisted types return Nothing.
    ''' </summary>
    Friend Function JunctionTypeText(ByVal JctType As Integer) As String
        If EXE_Mode Then
            On Error Resume Next
        End If

        Select Case JctType
            Case JunType.AirValve
                Return ("Air Valve")
            Case JunType.AreaChange
                Return ("Area Change")
            Case JunType.Branch
                Return ("Branch")
            Case JunType.CheckValve
                Return ("Check Valve")
            Case JunType.ControlValve
                Return ("Control Valve")
            Case JunType.DeadEnd
                Return ("Dead End")
            Case JunType.Elbow
                Return ("Bend")
            Case JunType.FlowKnown
                Return ("Assigned Flow")
            Case JunType.GasAccumulator
                Return ("Gas Accumulator")
            Case JunType.GenComp
                Return "General Component"
            Case JunType.LiquidAccumulator
                Return "Liquid Accumulator"
            Case JunType.HeatExch
                Return ("Heat Exchanger")
            Case JunType.JetPump
                Return ("Jet Pump")
            Case JunType.ReliefValve
                Return ("Relief Valve")
            Case JunType.Orifice
                Return ("Orifice")
            Case JunType.PressureKnown
                Return ("Assigned Pressure")
            Case JunType.PumpFan
                Return ("Compressor/Fan")
            Case JunType.Tank
                Return ("Tank")
            Case JunType.Screen
                Return ("Screen")
            Case JunType.Spray
                Return ("Spray Discharge")
            Case JunType.SurgeTank
                Return ("Surge Tank")
            Case JunType.TeeWye
                Return ("Tee or Wye")
            Case JunType.ThreeWayValve
                Return ("Three Way Valve")
            Case JunType.Valve
                Return ("Valve")
            Case JunType.Venturi
                Return ("Venturi")
            Case JunType.VolumeBalance
                Return ("Volume Balance")
            Case JunType.Separator
                Return ("Separator")
            Case JunType.Weir
                Return ("Weir")
            Case JunType.Turbine
                Return ("Turbine")
        End Select

    End Function

End Module
