' Keeps the list of MD parameter codes selected for this pump junction type and offers the
' code-to-label choices that can be selected. GetJctTypeMDParamDictionary builds the choices from
' the complexity level and feature flags. MDParamIndex finds a code in the 1-based
' mvarMDParameters array, whose count is mvarNumMDParameters and whose slot 0 is unused.
' SetJctTypeMDParam adds or removes codes, and SelectJctTypeMDParamsInListBox checks list items by
' looking each up. Other methods grow the config array and the parallel seal-drag arrays one entry
' at a time.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports MatLibArrow11
Imports EGIS.ShapeFileLib

Partial Friend Class Pump
	
	

	Friend Sub GetJctTypeMDParamDictionary(ByRef LocalDictionary As Dictionary(Of Integer, String))
		' Dictionary.Add throws on a key already present; in EXE_Mode the error is passed over and
		' the next Add still runs.
		If EXE_Mode Then On Error Resume Next
		With LocalDictionary
			.Add(101, "Special Condition")
            .Add(184, "Pump Category")
            .Add(102, "Comp./Fan Type")
            .Add(185, "Pump Interstage Bleed Links")
            .Add(105, "Flow Rate")
            ' Entries 103 and 114 appear only below complexity level 100; the groups further down
            ' depend on the slurry, transient, sizing and other feature flags.
            If ComplexityLevel < 100 Then .Add(103, "Current Configuration")
            .Add(118, "Curve Fit Parameters")
            .Add(119, "Comp./Fan Curve Constants")
            .Add(121, "Efficiency/Power Curve Constants")
            .Add(151, "Added Pressure Type")
            If ComplexityLevel < 100 Then .Add(114, "Reference Density")
            .Add(197, "Reference Inlet Conditions")
            .Add(123, "Runout Flow")
            .Add(106, "Speed")
            .Add(152, "Control Discharge")
            .Add(107, "Compressor/Fan Control Type")
            .Add(124, "Compression Process")
            .Add(128, "Nominal Efficiency")
            If SSLEnabled Then
                .Add(166, "User CH")
                .Add(167, "User CQ")
                .Add(168, "User CE")
                .Add(154, "Slurry Derating Method")
                .Add(155, "Efficiency Derating")
            End If
            If ShowTransientFeatures() Then
                .Add(142, "First Transient Data Exists")
                .Add(143, "Second Transient Data Exists")
                .Add(144, "Absolute Transient Data")
                .Add(145, "Transient Special Condition")
                .Add(146, "Repeat Transient")
                .Add(147, "Transient Start")
                .Add(148, "First Event")
                .Add(149, "Second Event")
            End If
            If GlobalDeclarations.IsAutomatedSizingUsedAny() Then
                .Add(115, "Sizing Level")
                .Add(117, "Design Requirement List")
            End If
            If EnableMisaVoFeatures Then
                .Add(182, "Minimim Speed")
                .Add(183, "Piping Group")
                .Add(173, "POR Settings")
                .Add(176, "AOR Settings")
            End If

        End With
    End Sub 'GetJctTypeMDParamDictionary

    ''' <summary>
    ''' MDParamIndex returns 0 when the code is absent, so any positive position means selected.
    ''' </summary>
    Friend Function JctTypeMDParamIsSelected(ByVal iMDParam As Integer) As Boolean
        JctTypeMDParamIsSelected = (MDParamIndex(iMDParam) > 0)

    End Function
    Friend Sub SelectJctTypeMDParamsInListBox(ByVal LocalList As RENVEVIACheckedListBox)
        With LocalList
            Dim i As Integer
            For i = 0 To .RENVEVIAList.Count - 1
                ' Each item's Value is taken as the MD parameter code, so checks follow the
                ' current selection rather than list order.
                .SetItemChecked(i, JctTypeMDParamIsSelected(LocalList.RENVEVIAList.Item(i).Value))
            Next
        End With
    End Sub
    ''' <summary>
    ''' A linear scan from slot 1 returns the position of the first match, or 0 if none; Param is
    ''' read only.
    ''' </summary>
    Public Function MDParamIndex(ByRef Param As Integer) As Integer
        If EXE_Mode Then On Error Resume Next
        MDParamIndex = 0
        With Me
            Dim i As Integer
            For i = 1 To .mvarNumMDParameters
                If .mvarMDParameters(i) = Param Then
                    MDParamIndex = i
                    Exit For
                End If
            Next
        End With
    End Function
    Public Sub SetJctTypeMDParam(ByRef Param As Integer, ByRef Selected As Boolean) 'Selects whether a given MD parameter da is active
        'for this junction type
        If EXE_Mode Then On Error Resume Next

        With Me
            Dim index As Integer
            index = .MDParamIndex(Param)
            ' Selecting an existing code or deselecting an absent one does nothing, so codes never
            ' repeat. For example, with [_,105,106], selecting 118 raises the count to 3 and
            ' stores 118 in slot 3.
            If Selected = True And index = 0 Then 'The Param is not currently selected, but we want to select it.
                .mvarNumMDParameters = .mvarNumMDParameters + 1
                ReDim Preserve .mvarMDParameters(0 To .mvarNumMDParameters)
                .mvarMDParameters(.mvarNumMDParameters) = Param
            ElseIf Selected = False And index > 0 Then 'The Param is currently selected, but we want it deselected
                Dim i As Integer
                ' Removing 106 from [_,105,106,118] at index 2 moves 118 into slot 2, then the
                ' count drops to 2 and the ReDim trims the stale last slot.
                For i = index + 1 To .mvarNumMDParameters 'The following
                    'loop shifts all elements by 1
                    .mvarMDParameters(i - 1) = .mvarMDParameters(i)
                Next
                .mvarNumMDParameters = .mvarNumMDParameters - 1
                ReDim Preserve .mvarMDParameters(0 To .mvarNumMDParameters)
            End If
        End With
    End Sub

    Public Sub AddPumpConfig()
        If EXE_Mode Then On Error Resume Next
        With Me
            .mvarNumConfigs = .mvarNumConfigs + 1
            ' Each new PumpConfig goes in at the new count, so configs are 1-based and slot 0
            ' stays empty.
            ReDim Preserve .mvarPumpConfig(0 To .mvarNumConfigs)
            .mvarPumpConfig(.mvarNumConfigs) = New PumpConfig
        End With
    End Sub

    Public Sub AddSealDrag(ByRef DragName As String, ByRef DragValue As Single, ByRef DragUnits As String)
        'Adds data from one seal.
        If EXE_Mode Then On Error Resume Next
        With Me
            .NumSealDrags = .NumSealDrags + 1
            ' The first drag makes fresh arrays without Preserve; later drags keep earlier
            ' entries. The three arrays share one index, so name, value and units of a seal stay
            ' aligned.
            If .NumSealDrags = 1 Then
                ReDim .mvarSealDragName(0 To .NumSealDrags)
                ReDim .mvarSealDrag(0 To .NumSealDrags)
                ReDim .mvarSealDragUnits(0 To .NumSealDrags)
            Else
                ReDim Preserve .mvarSealDragName(0 To .NumSealDrags)
                ReDim Preserve .mvarSealDrag(0 To .NumSealDrags)
                ReDim Preserve .mvarSealDragUnits(0 To .NumSealDrags)
            End If
            .mvarSealDragName(.NumSealDrags) = DragName
            .mvarSealDrag(.NumSealDrags) = DragValue
            .mvarSealDragUnits(.NumSealDrags) = DragUnits
        End With
    End Sub

    Public Function GetCustomHeader() As String
        Return "[Compressor/Fan List]"
    End Function
End Class
