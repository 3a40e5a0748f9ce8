' Holds shared settings data: pulsation frequency analysis parameters, model parameter defaults,
' workspace display preferences, loss names, change and friction-method codes, and two classes
' that keep label and graph parameter selections. The structures own arrays, a list or a Font that
' stay Nothing until their Initialize method runs, so a caller must initialize one before indexing
' into it. The CopyMeFrom methods move values one member at a time from a source passed ByRef into
' the receiver. WorkspaceLabelDefaults writes the current pipe and junction label selections as
' "group,id,units" lines ended by a blank line, and reads back text of the same shape.
' GraphParamSelection keeps eleven integer lists keyed by graph option, filled from built-in
' defaults, from the settings file or from another instance.
Partial Module ComponentData

#Region "Pulsation Frequency Analysis Data Structure"
    Partial Public Structure PFAParamsStruct

        'Note that if PFA is not turned on, the values of these data members should be Nothing.

        ' Member properties for determining frequency range

        'member properties for determining magnitude

        'member properties for setting convergence of mismatch associated with pulsations

        'Determines the default pulsation magnitude. Not used otherwise.
        Friend Enum PulseMagnitudeType As Integer
            ''' <summary>
            ''' AutomaticallyCalculated has the value 0 and UserSpecified the value 1.
            ''' GetPulsationParameterValue shows the user magnitude only when the type is not
            ''' AutomaticallyCalculated.
            ''' </summary>
            AutomaticallyCalculated
            UserSpecified
        End Enum

        'Determine how many ways the pulsation mismatch must be smaller than alloewed to stop calculations.
        Friend Enum ToleranceType As Integer
            ''' <summary>
            ''' The values run from 0 to 3 in the order written.
            ''' </summary>
            BothAbsoluteAndRelative
            EitherAbsoluteOrRelative
            AbsoluteOnly
            RelativeOnly
        End Enum

        'Copies the information from one PFAParamsStruct over to another 
        Friend Sub CopyMeFrom(ByRef OtherPFAParamStruct As PFAParamsStruct)
            ' Each member is assigned on its own, so a member added to the structure is carried
            ' over only if a line for it is added here. The source is passed ByRef but is only
            ' read.
            PulsationFrequencyAnalysisMode = OtherPFAParamStruct.PulsationFrequencyAnalysisMode
            UsePulsationSteadying = OtherPFAParamStruct.UsePulsationSteadying
            PFAPulseLocationTag = OtherPFAParamStruct.PFAPulseLocationTag
            PFAPulseLocationJctIndex = OtherPFAParamStruct.PFAPulseLocationJctIndex
            PFAPulseSource = OtherPFAParamStruct.PFAPulseSource
            ReciprocatingCompressorTag = OtherPFAParamStruct.ReciprocatingCompressorTag
            PFAPumpNumHeads = OtherPFAParamStruct.PFAPumpNumHeads
            PFAPumpSpeed = OtherPFAParamStruct.PFAPumpSpeed
            EvaluatingAPI618 = OtherPFAParamStruct.EvaluatingAPI618
            MinNumFequencySamples = OtherPFAParamStruct.MinNumFequencySamples
            PFACutoffFequencyType = OtherPFAParamStruct.PFACutoffFequencyType
            PFACutoffFrequency = OtherPFAParamStruct.PFACutoffFrequency
            PFANumHeads_CutoffFreq = OtherPFAParamStruct.PFANumHeads_CutoffFreq
            PFAPumpSpeed_CutoffFreq = OtherPFAParamStruct.PFAPumpSpeed_CutoffFreq
            PFAPumpSpeedBuffer = OtherPFAParamStruct.PFAPumpSpeedBuffer
            PFAPulseMagnitudeType = OtherPFAParamStruct.PFAPulseMagnitudeType
            PFAUserPulseMagnitudeValue = OtherPFAParamStruct.PFAUserPulseMagnitudeValue
            PFAPulseMagnitudeUnits = OtherPFAParamStruct.PFAPulseMagnitudeUnits
            PFAPulseMagnitudeValue = OtherPFAParamStruct.PFAPulseMagnitudeValue
            AllowedMismatchAvgPressure_ToleranceType = OtherPFAParamStruct.AllowedMismatchAvgPressure_ToleranceType
            AllowedMismatchAvgPressure_Absolute = OtherPFAParamStruct.AllowedMismatchAvgPressure_Absolute
            AllowedMismatchAvgPressure_Absolute_Units = OtherPFAParamStruct.AllowedMismatchAvgPressure_Absolute_Units
            AllowedMismatchAvgPressure_Relative = OtherPFAParamStruct.AllowedMismatchAvgPressure_Relative
            MaximumSettlingBlocks = OtherPFAParamStruct.MaximumSettlingBlocks
            RevolutionsOrStepsPerSettlingBlock = OtherPFAParamStruct.RevolutionsOrStepsPerSettlingBlock
            SuccessiveSettlingBlocksRequired = OtherPFAParamStruct.SuccessiveSettlingBlocksRequired
        End Sub

        ''' <summary>
        ''' PulseProperties is 1 and FrequencyAnalysis follows as 2. These values are the dictionary
        ''' keys in GetPulsationParamDictionary and the cases in GetPulsationParameterValue, so a
        ''' new entry needs a case in both.
        ''' </summary>
        Friend Enum PulsationParamID As Integer
            PulseProperties = 1
            FrequencyAnalysis

        End Enum

        ''' <summary>
        ''' Return the dictionary of parameters to be displayed in the property grid of the PulsationHelperForm.
        ''' </summary>
        ''' <returns></returns>
        Friend Function GetPulsationParamDictionary() As Dictionary(Of Integer, String)
            ' A new dictionary is built on each call, so callers never share or change a stored
            ' instance.
            Dim mDictionary As New Dictionary(Of Integer, String)
            ' Only in EXE_Mode does a failing Add get skipped without stopping the method.
            ' Otherwise any exception reaches the caller.
            If EXE_Mode Then On Error Resume Next
            With mDictionary
                .Add(PulsationParamID.PulseProperties, "Pulse Properties")
                .Add(PulsationParamID.FrequencyAnalysis, "Frequency Analysis")
            End With
            Return mDictionary
        End Function

        ''' <summary>
        ''' Return the text to be displayed for the given pulsation parameter.
        ''' </summary>
        ''' <returns>text to be displayed</returns>
        Friend Function GetPulsationParameterValue(ByVal PulsationParamID As PulsationParamID) As Object
            Dim Shell As String = ""
            Dim Result As Object = Nothing
            ' An ID other than the two handled cases falls through, and the method returns
            ' Nothing.
            Select Case PulsationParamID
                Case PulsationParamID.PulseProperties
                    Shell = "Applied Junction Number: "
                    ' A tag of zero or less shows as "Undefined". For example, a tag of 7 gives
                    ' "Applied Junction Number: 7".
                    Shell &= If(PFAPulseLocationTag > 0, PFAPulseLocationTag, "Undefined")
                    If PFAPulseMagnitudeType = PulseMagnitudeType.AutomaticallyCalculated Then
                        Shell &= vbCrLf & "Magnitude = Automatic"
                    Else
                        ' With a user value of 12.5 the line reads "Magnitude = 12.5 m3/hr". A
                        ' value of zero or less reads "Undefined". The suffix is always the
                        ' literal m3/hr.
                        Shell &= vbCrLf & "Magnitude = " & If(PFAUserPulseMagnitudeValue > 0, CStr(PFAUserPulseMagnitudeValue) & " m3/hr", "Undefined")
                    End If
                    Result = Shell

                Case PulsationParamID.FrequencyAnalysis
                    Shell = "Cutoff Frequency = "
                    ' The cutoff frequency and the sample count are shown without units. Each
                    ' reads "Undefined" when it is not positive.
                    Shell &= If(PFACutoffFrequency > 0, PFACutoffFrequency, "Undefined")
                    Shell &= vbCrLf & "Minimum Number of Frequency Samples = " & If(MinNumFequencySamples > 0, MinNumFequencySamples, "Undefined")
                    Result = Shell

            End Select
            Return Result
        End Function


    End Structure
#End Region

    ''' <summary>
    ''' The members are plain public fields. Assigning one ParameterSpecs to another copies the
    ''' PreferredUnits array and UnitIndustries list references, so both copies then share the same
    ''' array and list.
    ''' </summary>
    Public Structure ParameterSpecs
        Dim UseLastPipeAsDefault As Integer '5.0.1
        Dim DefaultMaterial As String
        Dim LossType As Integer
        Dim ElevationSpecified As Integer
        Dim DefaultElevation As Single
        Dim DefaultElevationUnits As String
        Dim PressureType As Integer
        Dim FlowType As Integer
        Dim PowerEffType As Integer
        Dim UnitSystem As Integer
        Dim PreferredUnits() As String
        Dim SIDefault As Boolean
        Dim UnitFilter As Units_Mod.unitcommonlevelEnum
        Dim UnitIndustries As List(Of Integer)
        Dim DesignFactorPipe As Single
        Dim DesignFactorPipeLosses As Single ' 6/15/2009 Issue 1863
        Dim DesignFactorJct As Single
        Dim DesignFactorPump As Single
        Dim DesignFactorHeatTransfer As Single
        Dim Highlight As Integer
        Dim MaxDataPointsInTablesThisModel As Integer
        Dim TankDefaultUseElevation As Integer '6.0.2 
        Dim ControlValveDefaultAlwaysControl As Boolean 'Issue 3246  3.11.2015
        Dim LastMaterial As String
        Dim LastSize As String
        Dim LastType As String
        Dim LastElevation As Single
        Dim LastElevationUnits As String

        'prevents out of range error for MatParam
        Friend Sub Initialize()
            ' This gives 45 slots, indices 0 to 44. Before this runs, PreferredUnits and
            ' UnitIndustries are Nothing.
            ReDim PreferredUnits(44)
            UnitIndustries = New List(Of Integer)
        End Sub

    End Structure

    ''' <summary>
    ''' Like ParameterSpecs, a plain assignment of this structure shares its arrays and its Font.
    ''' CopyMeFrom instead gives the receiver its own arrays.
    ''' </summary>
    Public Structure WorkspaceInfo
        Dim GridSizeIndex As Integer
        Dim ShowGrid As Boolean
        Dim GridLineStyle As Integer
        Dim SnapToGrid As Integer
        Dim PipeDrawMode As PipeDrawModeEnum
        Dim PerformanceMode As Boolean
        Dim PipeLineThickness As Integer
        Dim ReverseCTRL As Integer
        Dim VaryThickness As Integer
        Dim DiaThickValues(,) As Single
        Dim DiaThickUnits As String
        Dim ClosedPipeStyle As System.Drawing.Drawing2D.DashStyle
        Dim ArrowsOnPipes As Integer
        Dim AutoAdjust As Boolean
        Dim JctIconStyle As JctIconStyleEnum
        Dim JunctionIconSize As Integer
        Dim JctLabelLoc As Integer
        Dim ShowClosedJctBorder As Integer '6.0.2 Issue 3520
        Dim AutoIncPipeLabel As Integer 'Issue 4750
        Dim AutoIncJctLabel As Integer
        Dim ShowNameNum As Integer
        Dim UseShiftForLabelDrags As Integer '6.0.1 Issue 3008
        Dim PipeLabelColor As System.Drawing.Color
        Dim JctLabelColor As System.Drawing.Color
        Dim WorkspaceBaseColor As System.Drawing.Color
        Dim WorkspaceChildColor As System.Drawing.Color
        Dim WorkspaceGrandChildColor As System.Drawing.Color
        Dim WorkspaceGen3Color As System.Drawing.Color
        Dim WorkspaceGen4Color As System.Drawing.Color
        Dim WorkspaceOptimizedColor As System.Drawing.Color
        Dim UndefinedColor As System.Drawing.Color
        Dim PipeColor As System.Drawing.Color
        Dim SelectColor As System.Drawing.Color
        Dim ClosedJctColor As System.Drawing.Color
        Dim GridColor As System.Drawing.Color

        Dim WkspFont As Font
        Dim InflowSymbol As Char '6.0.1
        Dim OutflowSymbol As Char '6.0.1
        Dim ClosedPipeSymbol As Char '6.0.1
        Dim ClosedJctSymbol As Char 'new ClosedJunction symbol Issue 4722
        Dim PipeFittingSymbol As Char
        Dim TransientSpecialConditionSymbol As Char
        Dim TransientExistsSymbol As Char
        Dim InfinitePipeSpecialConditionSymbol As Char
        Dim GSCVariable As Char
        Dim GSCGoal As Char
        Dim ReverseSelectBehavior As Integer
        Dim Popup As Boolean
        Dim BackgroundPictureScaling As Single
        Dim UseFlowSymbols As Integer
        Dim UseClosedSymbols As Integer '6.0.2 Issue 3688
        Dim ForceUpdateConnections As Integer
        Dim MaxMinDiaDirty As Boolean

        'Tells you what is the max diameter of the pipe in the workspace. Used to help determine size of junction icons
        Dim mvarMaxDiameter As Single
        ''' <summary>
        ''' The getter calls FindMaxMinDia first when MaxMinDiaDirty is set, so the returned field
        ''' reflects that call rather than a possibly stale stored value.
        ''' </summary>
        Friend Property MaxDiameter As Single
            Get
                If MaxMinDiaDirty Then FindMaxMinDia()
                Return mvarMaxDiameter
            End Get
            Set(Value As Single)
                ' The setter stores the value without touching MaxMinDiaDirty. While the flag
                ' stays set, the next read calls FindMaxMinDia before returning.
                mvarMaxDiameter = Value
            End Set
        End Property

        'Tells you what is the min diameter of the pipe in the workspace. Used to help determine size of junction icons
        Dim mvarMinDiameter As Single
        ''' <summary>
        ''' The getter follows the same dirty-flag rule as MaxDiameter.
        ''' </summary>
        Friend Property MinDiameter As Single
            Get
                If MaxMinDiaDirty Then FindMaxMinDia()
                Return mvarMinDiameter
            End Get
            Set(Value As Single)
                mvarMinDiameter = Value
            End Set
        End Property

        'modified 11/30/2010 to allow user to change opacity
        Dim ColorArray() As Integer
        Dim ColorKey As Integer
        Dim ColorOffSet As Integer
        Dim ColorRGB() As Double


        Friend Sub Initialize()
            ' The bounds (2, 2) make a 3 by 3 array, indices 0 to 2. CopyMeFrom copies only the
            ' entries with both indices in 1 to 2.
            ReDim DiaThickValues(2, 2)
            ' ColorArray gets 101 elements (0 to 100) and ColorRGB gets 4 (0 to 3). The copy loops
            ' in CopyMeFrom depend on these sizes.
            ReDim ColorArray(100)
            ReDim ColorRGB(3)
            ' Each call creates a new 8.25 point Font, so calling Initialize replaces whatever
            ' Font the structure held.
            WkspFont = New Font("Microsoft Sans Serif", 8.25)
        End Sub

        Friend Sub CopyMeFrom(ByRef OtherWorkspacePref As ComponentData.WorkspaceInfo)
            ' Initialize runs first so the receiver gets fresh arrays of its own. The
            ' element-by-element copies below then fill them, and later changes to the source's
            ' arrays do not show up in the receiver.
            Initialize()
            GridSizeIndex = OtherWorkspacePref.GridSizeIndex
            ShowGrid = OtherWorkspacePref.ShowGrid
            GridLineStyle = OtherWorkspacePref.GridLineStyle
            SnapToGrid = OtherWorkspacePref.SnapToGrid
            PipeDrawMode = OtherWorkspacePref.PipeDrawMode
            PipeLineThickness = OtherWorkspacePref.PipeLineThickness
            ReverseCTRL = OtherWorkspacePref.ReverseCTRL
            VaryThickness = OtherWorkspacePref.VaryThickness
            ' Only these four entries are copied. Row 0 and column 0 keep the zeros left by
            ' Initialize.
            DiaThickValues(1, 1) = OtherWorkspacePref.DiaThickValues(1, 1)
            DiaThickValues(1, 2) = OtherWorkspacePref.DiaThickValues(1, 2)
            DiaThickValues(2, 1) = OtherWorkspacePref.DiaThickValues(2, 1)
            DiaThickValues(2, 2) = OtherWorkspacePref.DiaThickValues(2, 2)
            DiaThickUnits = OtherWorkspacePref.DiaThickUnits
            ClosedPipeStyle = OtherWorkspacePref.ClosedPipeStyle
            ArrowsOnPipes = OtherWorkspacePref.ArrowsOnPipes
            AutoAdjust = OtherWorkspacePref.AutoAdjust
            JctIconStyle = OtherWorkspacePref.JctIconStyle
            JunctionIconSize = OtherWorkspacePref.JunctionIconSize
            JctLabelLoc = OtherWorkspacePref.JctLabelLoc
            ShowClosedJctBorder = OtherWorkspacePref.ShowClosedJctBorder
            AutoIncPipeLabel = OtherWorkspacePref.AutoIncPipeLabel
            AutoIncJctLabel = OtherWorkspacePref.AutoIncJctLabel
            ShowNameNum = OtherWorkspacePref.ShowNameNum
            UseShiftForLabelDrags = OtherWorkspacePref.UseShiftForLabelDrags
            PipeLabelColor = OtherWorkspacePref.PipeLabelColor
            JctLabelColor = OtherWorkspacePref.JctLabelColor
            WorkspaceBaseColor = OtherWorkspacePref.WorkspaceBaseColor
            WorkspaceChildColor = OtherWorkspacePref.WorkspaceChildColor
            WorkspaceGrandChildColor = OtherWorkspacePref.WorkspaceGrandChildColor
            WorkspaceGen3Color = OtherWorkspacePref.WorkspaceGen3Color
            WorkspaceGen4Color = OtherWorkspacePref.WorkspaceGen4Color
            WorkspaceOptimizedColor = OtherWorkspacePref.WorkspaceOptimizedColor
            UndefinedColor = OtherWorkspacePref.UndefinedColor
            PipeColor = OtherWorkspacePref.PipeColor
            SelectColor = OtherWorkspacePref.SelectColor
            ClosedJctColor = OtherWorkspacePref.ClosedJctColor
            GridColor = OtherWorkspacePref.GridColor
            ' Font is a reference type, so both structures now point at the same Font object. The
            ' Font created in Initialize is disposed.
            If WkspFont IsNot OtherWorkspacePref.WkspFont Then WkspFont.Dispose()
            WkspFont = OtherWorkspacePref.WkspFont
            InflowSymbol = OtherWorkspacePref.InflowSymbol
            OutflowSymbol = OtherWorkspacePref.OutflowSymbol
            ClosedPipeSymbol = OtherWorkspacePref.ClosedPipeSymbol
            ClosedJctSymbol = OtherWorkspacePref.ClosedJctSymbol
            PipeFittingSymbol = OtherWorkspacePref.PipeFittingSymbol
            TransientSpecialConditionSymbol = OtherWorkspacePref.TransientSpecialConditionSymbol
            TransientExistsSymbol = OtherWorkspacePref.TransientExistsSymbol
            InfinitePipeSpecialConditionSymbol = OtherWorkspacePref.InfinitePipeSpecialConditionSymbol
            GSCVariable = OtherWorkspacePref.GSCVariable
            GSCGoal = OtherWorkspacePref.GSCGoal
            ReverseSelectBehavior = OtherWorkspacePref.ReverseSelectBehavior
            Popup = OtherWorkspacePref.Popup
            BackgroundPictureScaling = OtherWorkspacePref.BackgroundPictureScaling
            UseFlowSymbols = OtherWorkspacePref.UseFlowSymbols
            UseClosedSymbols = OtherWorkspacePref.UseClosedSymbols
            ForceUpdateConnections = OtherWorkspacePref.ForceUpdateConnections
            ' Reading the source's MaxDiameter through the ByRef parameter can run FindMaxMinDia
            ' on the source when it is marked dirty. The value then lands in the receiver through
            ' the plain setter.
            MaxDiameter = OtherWorkspacePref.MaxDiameter
            MinDiameter = OtherWorkspacePref.MinDiameter
            ' The source's ColorArray must have at least 101 elements, so the source must have
            ' been initialized, or this loop throws.
            For a = 0 To 100
                ColorArray(a) = OtherWorkspacePref.ColorArray(a)
            Next
            ColorKey = OtherWorkspacePref.ColorKey
            ColorOffSet = OtherWorkspacePref.ColorOffSet
            ' Indices 1 to 3 are copied. Index 0 of the receiver keeps the zero from Initialize.
            For a = 1 To 3
                ColorRGB(a) = OtherWorkspacePref.ColorRGB(a)
            Next
        End Sub
    End Structure

    Public Structure AddLossType
        Dim LossName() As String
        Friend Sub Initialize()
            ' This gives eight names, indices 0 to 7. LossName is Nothing until Initialize runs.
            ReDim LossName(7)
        End Sub
    End Structure

    '----------------------------Begin Friction Factor Method----------------------------------------
    Friend Enum ATKFMethodEnum
        ''' <summary>
        ''' Zero marks no method chosen, and atkfImproved takes the value 2 implicitly.
        ''' </summary>
        atkfUndefined = 0
        atkfOriginal = 1
        atkfImproved
    End Enum
    Public Enum ChangeObjErrorEnum As Integer
        ''' <summary>
        ''' Zero means success. The other codes follow from 1 to 11 in the order written.
        ''' </summary>
        chngerrNone = 0
        chngerrObjNotFound
        chngerrInvalidParamID
        chngerrParamConflict
        chngerrParamValueInvalid
        chngerrChangeTypeInvalid
        chngerrExcelDataInvalid
        chngerrParamNoUnits
        chngerrObjTypeInvalid
        chngerrScenarioNotFound
        chngerrScenarioNotUnique
        chngerrJctTypeInvalid
    End Enum
    Public Enum ChangeCodeEnum
        ''' <summary>
        ''' The values sit in separate ranges: 1 to 3 for the set and add forms, 11 and 12 for the
        ''' integer forms, and 21 to 23 for the string forms. A new code added in one group must not
        ''' run into the next range.
        ''' </summary>
        chngSetEqualTo = 1
        chngAddValue
        chngAddValuePct
        chngSetIntegerTo = 11
        chngAddIntegerValue
        chngSetStringTo = 21
        chngAddString
        chngDeleteString
    End Enum

    Friend Class WorkspaceLabelDefaults
        ''' <summary>
        ''' Each dictionary maps an output parameter group to an ordered list of (parameter ID,
        ''' units) pairs. The lists keep insertion order.
        ''' </summary>
        Public PipeParameters As New Dictionary(Of OutputParamGroupEnum, List(Of Tuple(Of Integer, String)))
        Public JctParameters As New Dictionary(Of OutputParamGroupEnum, List(Of Tuple(Of Integer, String)))
        ''' <summary>
        ''' Initializes a new instance of the WorkspaceLabelDefaults class with predefined pipe and junction 
        ''' parameter labels.
        ''' </summary>
        ''' <remarks>The constructor sets up the initial parameter groups and their respective labels for pipes 
        ''' and junctions. Each parameter group contains a list of tuples, where each tuple consists of an integer 
        ''' ID and a string label. This setup is essential for managing the labels associated with pipe and 
        ''' junction parameters in the workspace.</remarks>
        Public Sub New()
            ' A new instance starts with one special group for pipes and one for junctions. Each
            ' holds three IDs with units "None", in the order 2, 1, 5 for pipes and 2, 1, 3 for
            ' junctions.
            PipeParameters.Add(OutputParamGroupEnum.paramGroupPipeSpecial, New List(Of Tuple(Of Integer, String)))
            PipeParameters(OutputParamGroupEnum.paramGroupPipeSpecial).Add(Tuple.Create(Of Integer, String)(2, "None"))
            PipeParameters(OutputParamGroupEnum.paramGroupPipeSpecial).Add(Tuple.Create(Of Integer, String)(1, "None"))
            PipeParameters(OutputParamGroupEnum.paramGroupPipeSpecial).Add(Tuple.Create(Of Integer, String)(5, "None"))

            JctParameters.Add(OutputParamGroupEnum.paramGroupJctSpecial, New List(Of Tuple(Of Integer, String)))
            JctParameters(OutputParamGroupEnum.paramGroupJctSpecial).Add(Tuple.Create(Of Integer, String)(2, "None"))
            JctParameters(OutputParamGroupEnum.paramGroupJctSpecial).Add(Tuple.Create(Of Integer, String)(1, "None"))
            JctParameters(OutputParamGroupEnum.paramGroupJctSpecial).Add(Tuple.Create(Of Integer, String)(3, "None"))

        End Sub
        ''' <summary>
        ''' Saves the current pipe parameters to a file using the specified StreamWriter.
        ''' </summary>
        ''' <remarks>This method clears the existing pipe parameters before saving new ones. Each parameter is 
        ''' written as a comma-separated line in the file, including the group ID, parameter ID, and units. An empty 
        ''' line is written at the end of the parameters.</remarks>
        ''' <param name="writer">The StreamWriter used to write the pipe parameters to the file. This must be a valid and open StreamWriter 
        ''' instance.</param>
        Public Sub SavePipePrefsToFile(ByRef writer As IO.StreamWriter)
            ' The dictionary is rebuilt from
            ' Workspace_Layers_Module.CurrentPipeSelectedParameters. After saving, it mirrors
            ' exactly what was written, and the constructor's seed entries are gone.
            PipeParameters.Clear()
            Dim grp As OutputParamGroupEnum
            Dim paramId As Integer
            Dim paramunits As String
            For i = 0 To Workspace_Layers_Module.CurrentPipeSelectedParameters.Count - 1
                grp = Workspace_Layers_Module.CurrentPipeSelectedParameters.Item(i).Group
                paramId = Workspace_Layers_Module.CurrentPipeSelectedParameters.Item(i).ID
                paramunits = Workspace_Layers_Module.CurrentPipeSelectedParameters.Item(i).Units
                If PipeParameters.Keys.Contains(grp) Then
                    PipeParameters(grp).Add(Tuple.Create(Of Integer, String)(paramId, paramunits))
                Else
                    PipeParameters.Add(grp, New List(Of Tuple(Of Integer, String)))
                    PipeParameters(grp).Add(Tuple.Create(Of Integer, String)(paramId, paramunits))
                End If
                ' Str puts a leading space before non-negative numbers, which Trim removes. For
                ' example, group 4, ID 12 and units "m/sec" give the line "4,12,m/sec".
                writer.WriteLine(Str(grp).Trim & "," & Str(paramId).Trim & "," & paramunits)
            Next
            ' The blank line ends the block. LoadPipePrefsFromFile stops reading there, so the two
            ' methods must stay paired in format.
            writer.WriteLine()
        End Sub
        Public Sub LoadPipePrefsFromFile(ByRef reader As IO.StreamReader)
            PipeParameters.Clear()
            Dim grp As OutputParamGroupEnum
            Dim paramId As Integer
            Dim paramunits As String
            ' The sentinel "temp" only lets the loop start. The real exit is the Exit Sub on the
            ' next empty line, or on Nothing at the end of the stream.
            Dim templine As String = "temp"
            While Not String.IsNullOrEmpty(templine)
                templine = reader.ReadLine()
                If String.IsNullOrEmpty(templine) Then Exit Sub
                ' Only the first three comma fields are read, so units containing a comma are cut
                ' at that comma. A line with fewer than three fields, or with a non-numeric group
                ' or ID, throws.
                Dim split() As String = templine.Split(","c)
                grp = CInt(split(0))
                paramId = CInt(split(1))
                paramunits = split(2)
                ' Lines with the same group are appended to one list in file order, which rebuilds
                ' the grouping SavePipePrefsToFile wrote out.
                If PipeParameters.Keys.Contains(grp) Then
                    PipeParameters(grp).Add(Tuple.Create(Of Integer, String)(paramId, paramunits))
                Else
                    PipeParameters.Add(grp, New List(Of Tuple(Of Integer, String)))
                    PipeParameters(grp).Add(Tuple.Create(Of Integer, String)(paramId, paramunits))
                End If

            End While
        End Sub
        Public Sub SaveJctPrefsToFile(ByRef writer As IO.StreamWriter)
            ' This is the junction counterpart of SavePipePrefsToFile, using
            ' CurrentJctSelectedParameters and the same line format and blank-line terminator.
            JctParameters.Clear()
            Dim grp As OutputParamGroupEnum
            Dim paramId As Integer
            Dim paramunits As String
            For i = 0 To Workspace_Layers_Module.CurrentJctSelectedParameters.Count - 1
                grp = Workspace_Layers_Module.CurrentJctSelectedParameters.Item(i).Group
                paramId = Workspace_Layers_Module.CurrentJctSelectedParameters.Item(i).ID
                paramunits = Workspace_Layers_Module.CurrentJctSelectedParameters.Item(i).Units
                If JctParameters.Keys.Contains(grp) Then
                    JctParameters(grp).Add(Tuple.Create(Of Integer, String)(paramId, paramunits))
                Else
                    JctParameters.Add(grp, New List(Of Tuple(Of Integer, String)))
                    JctParameters(grp).Add(Tuple.Create(Of Integer, String)(paramId, paramunits))
                End If
                writer.WriteLine(Str(grp).Trim & "," & Str(paramId).Trim & "," & paramunits)
            Next
            writer.WriteLine()
        End Sub
        Public Sub LoadJctPrefsFromFile(ByRef reader As IO.StreamReader)
            ' This reads until an empty line or the end of the stream, in the same way as
            ' LoadPipePrefsFromFile.
            JctParameters.Clear()
            Dim grp As OutputParamGroupEnum
            Dim paramId As Integer
            Dim paramunits As String
            Dim templine As String = "temp"
            While Not String.IsNullOrEmpty(templine)
                templine = reader.ReadLine()
                If String.IsNullOrEmpty(templine) Then Exit Sub
                Dim split() As String = templine.Split(","c)
                grp = CInt(split(0))
                paramId = CInt(split(1))
                paramunits = split(2)
                If JctParameters.Keys.Contains(grp) Then
                    JctParameters(grp).Add(Tuple.Create(Of Integer, String)(paramId, paramunits))
                Else
                    JctParameters.Add(grp, New List(Of Tuple(Of Integer, String)))
                    JctParameters(grp).Add(Tuple.Create(Of Integer, String)(paramId, paramunits))
                End If

            End While
        End Sub
    End Class
    Friend Class GraphParamSelection
        ''' <summary>
        ''' There is one list of parameter IDs per graph option. AddComponentContainers creates all
        ''' eleven keys, and the other methods assume they exist.
        ''' </summary>
        Public Selected As New Dictionary(Of GraphOptionsEnum, List(Of Integer))
        ''' <summary>
        ''' Position i here names the option at position i in Selected. These names start each saved
        ''' line and are the keys looked up when reading the settings file.
        ''' </summary>
        Dim ParamStrs() As String = {"ProfileSteadyPipe", "ProfileTransientPipe", "TransientPipe", "CheckValve", "CompressorFan", "ControlValve", "HeatExch", "ReliefValve", "Tank", "Valve", "Common"}

        Public Sub New(Optional Temporary As Boolean = False)
            AddComponentContainers()
            ' With Temporary set, the new instance starts as a copy of the selections in
            ' GraphParameters, so edits to it leave that object alone until CopyData copies them
            ' back.
            If Temporary Then CopyData(GraphParameters)
        End Sub

        'Copy data from a temorary UI display object into the permanent module-level variable
        Public Sub CopyData(FromObj As ComponentData.GraphParamSelection)
            ClearAllSelections() 'clears the values held in each list, not the variable itself
            ' The index i is used both as a position in FromObj.Selected.Values and as the
            ' GraphOptionsEnum key in Selected. The two line up only while the options added in
            ' AddComponentContainers have the values 0 to 10 in that order.
            For i = 0 To 10
                For Each valueItem In FromObj.Selected.Values(i)
                    ' The values are Integers, so the receiver's lists hold copies and share
                    ' nothing with FromObj.
                    Selected.Item(i).Add(valueItem)
                Next
            Next
        End Sub
        Public Sub ClearAllSelections()
            For Each x In Selected.Values
                x.Clear()
            Next
        End Sub
        ''Loads the default parameters for every transient Graph Option, avoiding the need to read a file for different starting defaults.
        Public Sub LoadXTSDefaults()
            ' Positions 3 to 10 are the junction options, CheckValve through Common in ParamStrs.
            ' The pipe options 0 to 2 get no values here.
            For i = 3 To 10
                Dim XTSParams() As OutputParameter = PrimaryWindowTools.GetXTSParams(CType(i, GraphOptionsEnum), True)
                Dim IDlist As New List(Of Integer)
                For Each p In XTSParams
                    IDlist.Add(p.ID)
                Next
                ' AddRange appends without clearing first, so calling this method alone adds to
                ' existing selections. LoadAppDefaults clears before it calls here.
                Selected.Item(CType(i, GraphOptionsEnum)).AddRange(IDlist)
            Next
        End Sub
        ''Saves all the user's selected parameters for every graph option; each line begins with the ParamStrs name (e.g. "TransientPipe", "CheckValve", etc.)
        Public Sub SaveUserDefaults(StreamWriter As System.IO.StreamWriter)
            ' In EXE_Mode a failing write is skipped and the loop goes on to the next option.
            If EXE_Mode Then On Error Resume Next
            For i = 0 To 10
                ' Each line has the form name, "= ", then comma-joined IDs, for example
                ' "ProfileSteadyPipe= 5,6,7,9,10,11,12,15,16,18". An empty list writes the name
                ' and "= " only.
                StreamWriter.WriteLine(ParamStrs(i) & "= " & String.Join(",", Selected(i).ToArray))
            Next
        End Sub
        ''Reads the settings file to retrieve the saved defaults for the graph options; each line begins with the ParamStrs name (e.g. "TransientPipe", "CheckValve", etc.)
        ''If the section is empty the application defaults are used.
        Public Sub ReadTransferUserDefaults()
            ' Clearing first means an option missing from the file ends up with no selections
            ' rather than keeping old ones.
            ClearAllSelections()
            Dim sMsg As String = "Opening " & INI_FileName
            Dim iFile As Integer
            iFile = FreeFile()
            ' The file is opened shared for input. Every exit after this point, including the
            ' early Exit Sub, passes through Finally, which closes the file handle.
            FileOpen(iFile, INI_FileName, OpenMode.Input, , OpenShare.Shared)
            Try
            Dim NumInputLines As Integer
            ' LoadHeadingData finds the section whose header comes from GetDBSectionHeader(24,
            ' False) and reports how many input lines it holds.
            LoadHeadingData(iFile, DatabaseObj(1).GetDBSectionHeader(24, False), NumInputLines, False, False)
            If NumInputLines = 0 Then
                'the file is empty; this will set the values to when the program started (original or last defaults).
                LoadAppDefaults(False)
                Exit Sub
            End If
            'Read each input line and assign the defaults to that GraphOptionsEnum.
            Dim LastParamAsInteger As Integer
            Dim tempStr As String
            For i As Integer = 0 To 10
                ' GetInputLine looks up the line named ParamStrs(i) and fills tempStr with the
                ' text for that option.
                GetInputLine(ParamStrs(i), LastParamAsInteger, tempStr, sMsg) 'modify tempstr output
                ' Values are taken only when GetInputLine sets LastParamAsInteger above zero.
                ' Otherwise the option stays cleared.
                If LastParamAsInteger > 0 Then
                    ' An empty value leaves that option with no selections, which is how a saved
                    ' empty list comes back.
                    If tempStr.Length = 0 Then Continue For
                    'turn the temporary string into a temporary list of integers.
                    Dim intarray As New List(Of Integer)
                    For Each s As String In tempStr.Split(","c)
                        ' Convert.ToInt32 allows spaces before and after a number, so " 5" parses
                        ' as 5. A non-numeric entry throws FormatException, and that exception
                        ' reaches the caller after the file is closed.
                        intarray.Add(System.Convert.ToInt32(s))
                    Next
                    Selected(i).AddRange(intarray) 'transfer to the permanent/primary list
                End If
            Next
            Finally
                FileClose(iFile)
            End Try
        End Sub
        Private Sub AddComponentContainers()
            ' The insertion order here fixes the positions that CopyData reads through Values(i).
            Selected.Add(GraphOptionsEnum.ProfileSteadyPipe, New List(Of Integer))
            Selected.Add(GraphOptionsEnum.ProfileTransientPipe, New List(Of Integer))
            Selected.Add(GraphOptionsEnum.TransientPipe, New List(Of Integer))
            Selected.Add(GraphOptionsEnum.TransientCheckValve, New List(Of Integer))
            Selected.Add(GraphOptionsEnum.TransientCompressorFan, New List(Of Integer))
            Selected.Add(GraphOptionsEnum.TransientControlValve, New List(Of Integer))
            Selected.Add(GraphOptionsEnum.TransientHex, New List(Of Integer))
            Selected.Add(GraphOptionsEnum.TransientReliefValve, New List(Of Integer))
            Selected.Add(GraphOptionsEnum.TransientTank, New List(Of Integer))
            Selected.Add(GraphOptionsEnum.TransientValve, New List(Of Integer))
            Selected.Add(GraphOptionsEnum.TransientCommonJct, New List(Of Integer))
        End Sub
        Public Sub LoadAppDefaults(Optional SkipXTSCall As Boolean = False)
            ClearAllSelections()
            ' These are fixed parameter IDs for the steady and transient profile graphs. Both
            ' lists hold the same ten values.
            Selected.Item(GraphOptionsEnum.ProfileSteadyPipe).AddRange({5, 6, 7, 9, 10, 11, 12, 15, 16, 18})
            Selected.Item(GraphOptionsEnum.ProfileTransientPipe).AddRange({5, 6, 7, 9, 10, 11, 12, 15, 16, 18})
            ' The order of these IDs is kept as written and is the order SaveUserDefaults later
            ' writes out.
            Selected.Item(GraphOptionsEnum.TransientPipe).AddRange({50, 51, 42, 43, 39, 40, 83, 84, 4, 8, 9, 11, 12, 35, 36, 32, 33, 5, 6})
            ' With SkipXTSCall set to True, the eight junction options stay empty after the clear
            ' above.
            If SkipXTSCall = False Then LoadXTSDefaults()
        End Sub
    End Class

End Module
