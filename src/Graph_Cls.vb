' Holds the settings for one saved graph set and converts them to and from the text kept in the
' data file. SetProperties and GetProperties read and write one semicolon-separated string whose
' fields sit at fixed positions. The two ConvertFromPrevVersion methods build the same properties
' from an older tab-and-control keyed layout, using the GetConvert helpers. ReadAllGraphSets fills
' the shared CurrentGraphSets collection from three input lines per set (data, template,
' scenario), picking the parser by the file's application and version, and SaveAllGraphSets writes
' the same three lines back. Option Strict Off is what lets text fields be assigned straight to
' Boolean, Single, Integer and enum properties throughout.
Option Strict Off
Option Explicit On

Friend Class Graph_Cls

    ''' <summary>
    ''' Raised with the instance itself at the end of SetProperties and of both
    ''' ConvertFromPrevVersion methods, after every field has been set, so a handler always sees a
    ''' finished state; it also fires when the input string was empty.
    ''' </summary>
    Friend Event PropertiesChanged(ByVal GS As Graph_Cls)

    ''' <summary>
    ''' The graph's formatting is not part of GetProperties; it is saved and loaded on its own
    ''' Template line, with any child formats appended after character code 22.
    ''' </summary>
    Friend Property Format As New CGraphSetFormat
    ''' <summary>
    ''' Stored on the separate Scenario line by SaveAllGraphSets and restored by ReadAllGraphSets;
    ''' the copy constructor does not carry it over.
    ''' </summary>
    Friend Property ScenarioData As New CGraphScenario
    ''' <summary>
    ''' ChangedFormat and OriginalFormat are neither written by GetProperties nor read by any Set
    ''' method, so they exist only in memory for the session.
    ''' </summary>
    Friend Property ChangedFormat() As Boolean
    Friend Property OriginalFormat As String = "" '12/11/08 TRACK THE FORMAT BEFORE USED IN SAME SESSION

    'Inputs
    Friend Property Name As String = ""
    ''' <summary>
    ''' Copied by the copy constructor but not written by GetProperties or SaveAllGraphSets, so it
    ''' is not kept in the data file.
    ''' </summary>
    Friend Property Type As Integer = 0
    ''' <summary>
    ''' Field 0 of the serialized string; -1 after a reset means no graph type was read, which is
    ''' also what the conversion methods leave for a tab name they do not handle.
    ''' </summary>
    Friend Property GraphType() As GraphData_Form.formusageEnum
    ''' <summary>
    ''' Fields 1 to 3 hold List1 to List3 as colon-separated items; the colon is the separator, so
    ''' an item containing a colon comes back as several items, while semicolons inside items are
    ''' carried as character code 21.
    ''' </summary>
    Friend Property List1 As New List(Of String)
    Friend Property List2 As New List(Of String)
    Friend Property List3 As New List(Of String)
    ''' <summary>
    ''' Besides flow ranges, the conversion methods load the time-range settings of the transient
    ''' and force tabs (all-times option, start and stop time) into FlowRateAuto, FlowRateStart and
    ''' FlowRateEnd.
    ''' </summary>
    Friend Property FlowRateAuto() As Boolean
    Friend Property FlowRateStart() As Single
    Friend Property FlowRateEnd() As Single
    ''' <summary>
    ''' Units are kept as text; a reset assigns 0, which Option Strict Off turns into the string
    ''' "0".
    ''' </summary>
    Friend Property XUnits() As String
    Friend Property YUnits() As String
    Friend Property CurveType() As Integer
    Friend Property FlowType() As Integer
    Friend Property AllowValveStateChanges() As Boolean
    Friend Property GenerationMethod() As Integer
    Friend Property ShowIndividualPumpCurves() As Boolean
    Friend Property ShowAllCompositeCombinations() As Boolean
    Friend Property ShowEfficiencyCurve() As Boolean
    Friend Property DataPointPerCurve() As Integer
    Friend Property PathType() As Integer
    ''' <summary>
    ''' Field 18, written as colon-separated integers; an empty list is written as the single value
    ''' 0, so reading it back gives one entry of 0.
    ''' </summary>
    Friend Property Parameters() As New List(Of Integer)
    ''' <summary>
    ''' The conversion methods map the profile and gradeline radio buttons to 1 for max and min, 2
    ''' for max only, 3 for min only and 0 when none is set.
    ''' </summary>
    Friend Property ShowMaxMin() As Integer
    ''' <summary>
    ''' The conversion methods set 1 for the animate-output option, 2 for the animate-solver option
    ''' and 0 otherwise.
    ''' </summary>
    Friend Property ShowAnimationUsing() As Integer
    Friend Property ShowSteadyState() As Boolean
    Friend Property ShowDesignAlerts() As Boolean
    Friend Property UsesTags() As Boolean
    Friend Property ParameterFilter() As Integer
    Friend Property PressureType() As Integer
    Friend Property ComponentsFilter() As Integer
    ''' <summary>
    ''' Field 27 is read by SetProperties, but ReadAllGraphSets sets AutoRun to True on each graph
    ''' set after parsing, so every loaded set ends up True.
    ''' </summary>
    Friend Property AutoRun() As Boolean
    Friend Property SearchMethod() As Integer
    ''' <summary>
    ''' Written into field 29 without any escaping, so the text must not contain a semicolon for the
    ''' later fields to line up when read back.
    ''' </summary>
    Friend Property Group() As String = ""
    Friend Property Index() As Integer
    ''' <summary>
    ''' Set to True by both ConvertFromPrevVersion methods and stored in field 32; SetProperties
    ''' resets it to False before reading that field.
    ''' </summary>
    Friend Property Converted() As Boolean = False
    ''' <summary>
    ''' Field 31: each item's own GetProperties text joined with colons, rebuilt by passing each
    ''' non-blank piece to the GraphMultiParms constructor.
    ''' </summary>
    Friend Property Multiparams As New List(Of GraphMultiParms)
    ''' <summary>
    ''' Field 33, joined and rebuilt the same way as Multiparams, one GraphMultiPump per non-blank
    ''' colon-separated piece.
    ''' </summary>
    Friend Property MultiPumps As New List(Of GraphMultiPump)
    ''' <summary>
    ''' Field 36, colon-separated; on reading, only numeric items are added, so a stray non-numeric
    ''' item is skipped while the others are still kept.
    ''' </summary>
    Friend Property Scenarios() As New List(Of Integer)
    ''' <summary>
    ''' Field 34; a non-numeric value reads as 0.
    ''' </summary>
    Friend Property PORAOR() As Integer
    ''' <summary>
    ''' Field 35; defaults to steady state and falls back to it when the stored field is not
    ''' numeric.
    ''' </summary>
    Friend Property AnalysisType() As GlobalDeclarations.analysisTypeEnum = GlobalDeclarations.analysisTypeEnum.analysisTypeSteady

    ''' <summary>
    ''' The field initializers have already created empty lists; SetProperties with an empty string
    ''' puts every input at its default. No outside handler can be attached yet, so the
    ''' PropertiesChanged it raises reaches no listener.
    ''' </summary>
    Friend Sub New()
        SetProperties("")
    End Sub
    ''' <summary>
    ''' Copies by serializing the source with GetProperties and parsing that text back, so the copy
    ''' gets its own lists instead of sharing the source's; the format is copied the same way
    ''' through its own string. ScenarioData, ChangedFormat and OriginalFormat keep this new
    ''' instance's defaults.
    ''' </summary>
    Friend Sub New(ByVal gsiCopy As Graph_Cls)
        Me.Name = gsiCopy.Name
        Me.Type = gsiCopy.Type
        Me.SetProperties(gsiCopy.GetProperties)
        Me.Format.SetProperties(gsiCopy.Format.GetProperties)
    End Sub

    ''' <summary>
    ''' Parses the current layout: a semicolon-separated string whose fields sit at the positions
    ''' GetProperties writes them, 0 for GraphType through 36 for Scenarios. A field is read only
    ''' when the split array is long enough to hold it, so a shorter string from an older save
    ''' leaves the later properties at their reset defaults. Each field has its own Try, so one
    ''' unconvertible value keeps its default and the rest are still read.
    ''' </summary>
    Friend Sub SetProperties(ByVal str As String)
        Dim Val1() As String
        Dim Val2() As String
        Dim Item As String

        'Inputs
        Me.GraphType = -1
        Me.List1.Clear()
        Me.List2.Clear()
        Me.List3.Clear()
        Me.FlowRateAuto = True
        Me.FlowRateStart = 0
        Me.FlowRateEnd = 0
        Me.XUnits = 0
        Me.YUnits = 0
        Me.CurveType = 0
        Me.FlowType = 0
        Me.AllowValveStateChanges = False
        Me.GenerationMethod = 0
        Me.ShowIndividualPumpCurves = 0
        Me.ShowAllCompositeCombinations = 0
        Me.ShowEfficiencyCurve = 0
        Me.DataPointPerCurve = 2
        Me.PathType = 0
        Me.Parameters.Clear()
        Me.ShowMaxMin = 0
        Me.ShowAnimationUsing = 0
        Me.ShowSteadyState = 0
        Me.ShowDesignAlerts = 0
        Me.UsesTags = 0
        Me.ParameterFilter = 0
        Me.ComponentsFilter = 0
        Me.AutoRun = 0
        Me.SearchMethod = 0
        Me.Group = ""
        Me.Index = 0
        Me.UsesTags = False
        Multiparams.Clear()
        MultiPumps.Clear()
        Me.Converted = False
        Me.PORAOR = 0
        Me.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeSteady
        Scenarios.Clear()

        ' A null string compares equal to "" in VB, so Nothing also leaves every input at its
        ' default.
        If str = "" Then
        Else
            Try
                ' Worked example: "3;A:B;;;True;0;100" splits into 7 fields, giving GraphType 3,
                ' List1 with A and B, empty List2 and List3, FlowRateAuto True, FlowRateStart 0
                ' and FlowRateEnd 100, while every later property keeps its default.
                Val1 = str.Split(";")
            Catch ex As Exception

            End Try

            If Val1.Length >= 1 Then
                Try
                    ' CInt of non-numeric text throws into the empty Catch, leaving GraphType at
                    ' -1.
                    Me.GraphType = CInt(Val1(0))
                Catch
                End Try
            End If
            If Val1.Length >= 2 Then
                Try
                    Val2 = Val1(1).Split(":")
                    For Each Item In Val2
                        ' Blank pieces are dropped, so an empty field gives an empty list and a
                        ' doubled colon adds nothing; character code 21 is turned back into the
                        ' semicolon that GetProperties replaced.
                        If Item.Trim <> "" Then Me.List1.Add(Item.Replace(Convert.ToChar(21), ";"))
                    Next
                Catch ex As Exception

                End Try
            End If
            If Val1.Length >= 3 Then
                Try
                    Val2 = Val1(2).Split(":")
                    For Each Item In Val2
                        If Item.Trim <> "" Then Me.List2.Add(Item.Replace(Convert.ToChar(21), ";"))
                    Next
                Catch ex As Exception

                End Try
            End If
            If Val1.Length >= 4 Then
                Try
                    Val2 = Val1(3).Split(":")
                    For Each Item In Val2
                        If Item.Trim <> "" Then Me.List3.Add(Item.Replace(Convert.ToChar(21), ";"))
                    Next
                Catch ex As Exception

                End Try
            End If
            Try
                ' The text is converted implicitly; for Booleans the True or False that
                ' GetProperties writes converts back, and text that will not convert throws into
                ' the empty Catch, keeping the default.
                If Val1.Length >= 5 Then Me.FlowRateAuto = Val1(4)
            Catch
            End Try
            Try
                If Val1.Length >= 6 Then Me.FlowRateStart = Val1(5)
            Catch
            End Try
            Try
                If Val1.Length >= 7 Then Me.FlowRateEnd = Val1(6)
            Catch
            End Try
            Try
                If Val1.Length >= 8 Then Me.XUnits = Val1(7)
            Catch
            End Try
            Try
                If Val1.Length >= 9 Then Me.YUnits = Val1(8)
            Catch
            End Try
            Try
                If Val1.Length >= 10 Then Me.CurveType = Val1(9)
            Catch
            End Try
            Try
                If Val1.Length >= 11 Then Me.FlowType = Val1(10)
            Catch
            End Try
            Try
                If Val1.Length >= 12 Then Me.AllowValveStateChanges = Val1(11)
            Catch
            End Try
            Try
                If Val1.Length >= 13 Then Me.GenerationMethod = Val1(12)
            Catch
            End Try
            Try
                If Val1.Length >= 14 Then Me.ShowIndividualPumpCurves = Val1(13)
            Catch
            End Try
            Try
                If Val1.Length >= 15 Then Me.ShowAllCompositeCombinations = Val1(14)
            Catch
            End Try
            Try
                If Val1.Length >= 16 Then Me.ShowEfficiencyCurve = Val1(15)
            Catch
            End Try
            Try
                ' When this field is absent or does not convert, DataPointPerCurve keeps its reset
                ' value of 2.
                If Val1.Length >= 17 Then Me.DataPointPerCurve = Val1(16)
            Catch
            End Try
            Try
                If Val1.Length >= 18 Then Me.PathType = Val1(17)
            Catch
            End Try
            If Val1.Length >= 19 Then
                Try
                    Val2 = Val1(18).Split(":")
                    For Each Item In Val2
                        ' Each item is converted to Integer as it is added; the first non-numeric
                        ' item throws and ends the loop, so items before it are kept and those
                        ' after it are lost.
                        If Item.Trim <> "" Then Me.Parameters.Add(Item)
                    Next
                Catch ex As Exception

                End Try
            End If
            Try
                If Val1.Length >= 20 Then Me.ShowMaxMin = Val1(19)
            Catch
            End Try
            Try
                If Val1.Length >= 21 Then Me.ShowAnimationUsing = Val1(20)
            Catch
            End Try
            Try
                If Val1.Length >= 22 Then Me.ShowSteadyState = Val1(21)
            Catch
            End Try
            Try
                If Val1.Length >= 23 Then Me.ShowDesignAlerts = Val1(22)
            Catch
            End Try
            Try
                If Val1.Length >= 24 Then Me.UsesTags = Val1(23)
            Catch
            End Try
            Try
                If Val1.Length >= 25 Then Me.ParameterFilter = Val1(24)
            Catch
            End Try
            Try
                If Val1.Length >= 26 Then Me.PressureType = Val1(25)
            Catch
            End Try
            Try
                If Val1.Length >= 27 Then Me.ComponentsFilter = Val1(26)
            Catch
            End Try
            Try
                If Val1.Length >= 28 Then Me.AutoRun = Val1(27)
            Catch
            End Try
            Try
                If Val1.Length >= 29 Then Me.SearchMethod = CInt(Val1(28))
            Catch
            End Try
            Try
                If Val1.Length >= 30 Then Me.Group = Val1(29)
            Catch
            End Try
            Try
                If Val1.Length >= 31 Then Me.Index = Val1(30)
            Catch
            End Try
            If Val1.Length >= 32 Then
                Try
                    Val2 = Val1(31).Split(":")
                    For Each Item In Val2
                        ' Each non-blank piece goes to the GraphMultiParms constructor; a throw
                        ' there ends the loop, keeping the items already added.
                        If Item.Trim <> "" Then Multiparams.Add(New GraphMultiParms(Item))
                    Next
                Catch ex As Exception

                End Try
            End If
            Try
                If Val1.Length >= 33 Then Me.Converted = Val1(32)
            Catch
            End Try
            If Val1.Length >= 34 Then
                Try
                    Val2 = Val1(33).Split(":")
                    For Each Item In Val2
                        If Item.Trim <> "" Then MultiPumps.Add(New GraphMultiPump(Item))
                    Next
                Catch ex As Exception

                End Try
            End If
            Try
                If Val1.Length >= 35 Then
                    ' IsNumeric guards the assignment, so text that would not convert gives 0
                    ' instead of throwing.
                    If IsNumeric(Val1(34)) Then
                        PORAOR = Val1(34)
                    Else
                        PORAOR = 0
                    End If
                End If
            Catch
            End Try
            Try
                If Val1.Length >= 36 Then
                    If IsNumeric(Val1(35)) Then
                        ' The integer is assigned to the enum property implicitly, so a numeric
                        ' value outside the named members is stored as it is.
                        AnalysisType = CInt(Val1(35))
                    Else
                        AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeSteady
                    End If
                End If
            Catch
            End Try
            If Val1.Length >= 37 Then
                Try
                    Val2 = Val1(36).Split(":")
                    For Each Item In Val2
                        ' Unlike Parameters, a non-numeric item here is skipped instead of ending
                        ' the loop.
                        If IsNumeric(Item) Then
                            Scenarios.Add(Item)
                        End If
                    Next
                Catch ex As Exception

                End Try
            End If
        End If

        ' Raised only after every field is set, so handlers read a complete state.
        RaiseEvent PropertiesChanged(Me)
    End Sub
    ''' <summary>
    ''' Builds the properties from the older layout "TabName~entry@entry@...", where each entry
    ''' splits on ^ into at least four parts, the control name in part 1 and its value in part 2.
    ''' The tab name picks the graph type and which control names are looked up; properties a tab
    ''' does not mention keep their reset defaults.
    ''' </summary>
    Friend Sub SetPropertiesConvertFromPrevVersionF8A5(ByVal str As String)
        Dim bln As Boolean

        'Inputs
        Me.GraphType = -1
        Me.List1.Clear()
        Me.List2.Clear()
        Me.List3.Clear()
        Me.FlowRateAuto = True
        Me.FlowRateStart = 0
        Me.FlowRateEnd = 0
        Me.XUnits = 0
        Me.YUnits = 0
        Me.CurveType = 0
        Me.FlowType = 0
        Me.AllowValveStateChanges = False
        Me.GenerationMethod = 0
        Me.ShowIndividualPumpCurves = 0
        Me.ShowAllCompositeCombinations = 0
        Me.ShowEfficiencyCurve = 0
        Me.DataPointPerCurve = 2
        Me.PathType = 0
        Me.Parameters.Clear()
        Me.ShowMaxMin = 0
        Me.ShowAnimationUsing = 0
        Me.ShowSteadyState = 0
        Me.ShowDesignAlerts = 0
        Me.UsesTags = 0
        Me.ParameterFilter = 0
        Me.ComponentsFilter = 0
        Me.AutoRun = 0
        Me.SearchMethod = 0
        Me.Group = ""
        Me.Index = 0
        ' Marks the result as converted; the flag travels in field 32 of GetProperties.
        Me.Converted = True

        Dim hshTable As Hashtable = New Hashtable()
        ' Val0(1) needs at least one ~ in the text, otherwise it throws out of this method;
        ' ReadAllGraphSets only calls it when the text contains ~.
        Dim Val0() As String = str.Split("~")
        Dim Val1() As String = Val0(1).Split("@")
        For Each SubVal As String In Val1
            Dim SubVal2() As String = SubVal.Split("^")
            ' Entries with fewer than four parts are ignored. The whole part array is stored under
            ' the control name, and a control name that appears twice makes Hashtable.Add throw,
            ' which is not caught here. Example: "x^CHK_Friction^True^y" is stored under
            ' CHK_Friction with value True.
            If SubVal2.Length >= 4 Then
                hshTable.Add(SubVal2(1), SubVal2)

            Else
            End If
        Next

        ' The tab name is trimmed and upper-cased and each literal is upper-cased too, so the
        ' match ignores case; an unmatched tab leaves GraphType at -1.
        Select Case Val0(0).ToUpper.Trim
            Case "TAB_PumpVsSystem".ToUpper
                GraphType = GraphData_Form.formusageEnum.formusagePumpSystemCurve
                Try
                    ' A control missing from the table gives Nothing, which makes
                    ' GetConvertBoolean fail inside and return False; so a missing all-times
                    ' option sets FlowRateAuto to False instead of keeping its default True.
                    Me.FlowRateAuto = GetConvertBoolean(hshTable("OPT_FlowRangePumpSystem_Automatic"))
                Catch
                End Try

                Try
                    Me.FlowRateStart = GetConvertSingle(hshTable("TXT_StartPumpSystemCurve"))
                Catch
                End Try

                Try
                    Me.FlowRateEnd = GetConvertSingle(hshTable("TXT_EndPumpSystemCurve"))
                Catch
                End Try

                Try
                    Me.XUnits = GetConvertString(hshTable("CMB_XUnits_PumpVsSystem"))
                Catch
                End Try

                Try
                    Me.YUnits = GetConvertString(hshTable("CMB_YUnits_PumpVsSystem"))
                Catch
                End Try
                Try
                    ' Each radio pair is read through one button: its True picks code 0, and
                    ' anything else, including a missing button, picks 1.
                    If GetConvertBoolean(hshTable("OPT_FlowTypePumpSystem_Volumetric")) = True Then
                        Me.FlowType = 0
                    Else
                        Me.FlowType = 1
                    End If
                Catch ex As Exception

                End Try
                Try
                    If GetConvertBoolean(hshTable("OPT_PressureTypePumpSystem_Head")) = True Then
                        Me.PressureType = 0
                    Else
                        Me.PressureType = 1
                    End If
                Catch
                End Try
                Try
                    If GetConvertBoolean(hshTable("OPT_PumpFlowSplit_Enhanced")) = True Then
                        Me.GenerationMethod = 0

                    Else
                        Me.GenerationMethod = 1

                    End If
                Catch
                End Try
                Try
                    Me.AllowValveStateChanges = GetConvertBoolean(hshTable("CHK_ValveStateChangesPumpSystem"))
                Catch
                End Try
                Try
                    Me.ShowIndividualPumpCurves = GetConvertBoolean(hshTable("CHK_ShowIndividualPumpCurves"))
                Catch
                End Try
                Try
                    Me.ShowAllCompositeCombinations = GetConvertBoolean(hshTable("CHK_ShowCompositePumpCurves"))
                Catch
                End Try
                Try
                    Me.ShowEfficiencyCurve = GetConvertBoolean(hshTable("CHK_CompositeEfficiencyCurve"))
                Catch
                End Try
                Try
                    Me.DataPointPerCurve = GetConvertInteger(hshTable("CMB_DataPointsPumpSystem"))
                Catch
                End Try
                Try
                    ' List1 to List3 receive the single-pump, multiple-pump and control-valve
                    ' selections; each list is cleared first, so a missing control leaves it
                    ' empty.
                    GetConvertList(hshTable("LST_SinglePumps"), List1)
                Catch
                End Try
                Try
                    GetConvertList(hshTable("CHKLST_MultiplePumps"), List2)
                Catch
                End Try
                Try
                    GetConvertList(hshTable("CHKLST_ControlValves"), List3)
                Catch
                End Try
                ' The first of the three options that is True sets CurveType to 0, 1 or 2; if none
                ' is, CurveType stays at its reset 0.
                Try
                    If GetConvertBoolean(hshTable("OPT_PumpSystemType_SinglePump")) = True Then
                        CurveType = 0
                    ElseIf GetConvertBoolean(hshTable("OPT_PumpSystemType_Parallel")) = True Then
                        CurveType = 1
                    ElseIf GetConvertBoolean(hshTable("OPT_PumpSystemType_Series")) = True Then
                        CurveType = 2
                    Else

                    End If
                Catch
                End Try
            Case "TAB_ProfilePath".ToUpper
                GraphType = GraphData_Form.formusageEnum.formusageGraphProfile
                Try
                    Me.XUnits = GetConvertString(hshTable("CMB_XUnits_ProfilePath"))
                Catch
                End Try
                Try
                    Me.YUnits = GetConvertString(hshTable("CMB_YUnits_ProfilePath"))
                Catch
                End Try
                Try
                    bln = GetConvertBoolean(hshTable("OPT_ProfilePath_SinglePath"))
                    If bln = True Then
                        Me.PathType = 0
                    Else
                        Me.PathType = 1
                    End If
                Catch
                End Try
                Try
                    Me.ShowDesignAlerts = GetConvertBoolean(hshTable("CHK_DesignAlerts_ProfilePath"))
                Catch
                End Try
                Try
                    GetConvertList(hshTable("LST_PipesProfile"), List1)
                Catch
                End Try
                Try
                    GetConvertList(hshTable("GRD_PipesProfile"), List2)
                Catch
                End Try
                Try
                    ' Parameters is a List(Of Integer), so this call binds to the Integer overload
                    ' of GetConvertList.
                    GetConvertList(hshTable("LST_ParametersProfile"), Parameters)
                Catch
                End Try

                'CMB Only
                Try
                    ' The options are tested in order, so with MaxAndMin False and Max True the
                    ' result is 2; when no option is True the result is 0.
                    If GetConvertBoolean(hshTable("OPT_ParameterProfile_MaxAndMin")) = True Then
                        Me.ShowMaxMin = 1
                    ElseIf GetConvertBoolean(hshTable("OPT_ParameterProfile_Max")) = True Then
                        Me.ShowMaxMin = 2
                    ElseIf GetConvertBoolean(hshTable("OPT_ParameterProfile_Min")) = True Then
                        Me.ShowMaxMin = 3
                    Else
                        Me.ShowMaxMin = 0
                    End If

                Catch
                End Try
                Try
                    If GetConvertBoolean(hshTable("OPT_ParameterProfile_AnimateOutput")) = True Then
                        Me.ShowAnimationUsing = 1
                    ElseIf GetConvertBoolean(hshTable("OPT_ParameterProfile_AnimateSolver")) = True Then
                        Me.ShowAnimationUsing = 2
                    Else
                        Me.ShowAnimationUsing = 0
                    End If
                Catch
                End Try
            Case "TAB_EGLProfile".ToUpper
                GraphType = GraphData_Form.formusageEnum.formusageGraphGradeline
                Try
                    Me.XUnits = GetConvertString(hshTable("CMB_XUnits_EGLProfile"))
                Catch
                End Try
                Try
                    Me.YUnits = GetConvertString(hshTable("CMB_YUnits_EGLProfile"))
                Catch
                End Try
                Try
                    bln = GetConvertBoolean(hshTable("OPT_GradelinePath_SinglePath"))
                    If bln = True Then
                        Me.PathType = 0
                    Else
                        Me.PathType = 1
                    End If
                Catch
                End Try
                Try
                    Me.ShowDesignAlerts = GetConvertBoolean(hshTable("CHK_DesignAlerts_EGLProfile"))
                Catch
                End Try
                Try

                    GetConvertList(hshTable("CHKLST_PipesGradeline"), List1)
                Catch
                End Try
                Try

                    GetConvertList(hshTable("GRD_PipesGradeline"), List2)
                Catch
                End Try
                Try

                    GetConvertList(hshTable("CHKLST_ParametersGradeline"), Parameters)
                Catch
                End Try

                Try
                    If GetConvertBoolean(hshTable("OPT_ParameterGradeline_MaxAndMin")) = True Then
                        Me.ShowMaxMin = 1
                    ElseIf GetConvertBoolean(hshTable("OPT_ParameterGradeline_Max")) = True Then
                        Me.ShowMaxMin = 2
                    ElseIf GetConvertBoolean(hshTable("OPT_ParameterGradeline_Min")) = True Then
                        Me.ShowMaxMin = 3
                    Else
                        Me.ShowMaxMin = 0
                    End If
                Catch
                End Try
                Try
                    If GetConvertBoolean(hshTable("OPT_ParameterGradeline_AnimateOutput")) = True Then
                        Me.ShowAnimationUsing = 1
                    ElseIf GetConvertBoolean(hshTable("OPT_ParameterGradeline_AnimateSolver")) = True Then
                        Me.ShowAnimationUsing = 2
                    Else
                        Me.ShowAnimationUsing = 0
                    End If
                Catch
                End Try
            Case "TAB_Solutions".ToUpper
                GraphType = GraphData_Form.formusageEnum.formusageGraphSolutions
                Try
                    Me.XUnits = GetConvertString(hshTable("CMB_XUnits_Solutions"))
                Catch
                End Try
                Try
                    Me.YUnits = GetConvertString(hshTable("CMB_YUnits_Solutions"))
                Catch
                End Try
                Try
                    If GetConvertBoolean(hshTable("OPT_ComponentsSelectedSolutions_Pipes")) = True Then
                        Me.ComponentsFilter = 0
                    Else
                        Me.ComponentsFilter = 1
                    End If
                Catch
                End Try
                Try
                    If GetConvertBoolean(hshTable("OPT_FilterParamsSelectedSolutions_Output")) = True Then
                        Me.ParameterFilter = 0
                    Else
                        Me.ParameterFilter = 1
                    End If
                Catch
                End Try
                Try
                    GetConvertList(hshTable("CHKLST_ComponentsSelectedSolutions"), List1)
                Catch
                End Try
                Try
                    GetConvertList(hshTable("CHKLST_ParametersSelectedSolutions"), Parameters)
                Catch
                End Try
            Case "TAB_SystemCurve".ToUpper
                GraphType = GraphData_Form.formusageEnum.formusageGraphSystemCurve
                Try
                    Me.FlowRateStart = GetConvertSingle(hshTable("TXT_StartSystemCurve"))
                Catch
                End Try
                Try
                    Me.FlowRateEnd = GetConvertSingle(hshTable("TXT_EndSystemCurve"))
                Catch
                End Try
                Try
                    Me.XUnits = GetConvertString(hshTable("CMB_XUnits_SystemCurve"))
                Catch
                End Try
                Try
                    Me.YUnits = GetConvertString(hshTable("CMB_YUnits_SystemCurve"))
                Catch
                End Try
                Try
                    If GetConvertBoolean(hshTable("OPT_PressureTypeSystem_Head")) = True Then
                        Me.PressureType = 0
                    Else
                        Me.PressureType = 1
                    End If
                Catch
                End Try

                Try
                    If GetConvertBoolean(hshTable("OPT_FlowTypeSystem_Volumetric")) = True Then
                        Me.FlowType = 0
                    Else
                        Me.FlowType = 1
                    End If
                Catch
                End Try
                Try
                    ' Here the option's True gives 1 and anything else 0, the reverse of the other
                    ' radio mappings in this method.
                    If GetConvertBoolean(hshTable("OPT_SearchLogicSystem_Incremental")) = True Then
                        Me.SearchMethod = 1
                    Else
                        Me.SearchMethod = 0
                    End If
                Catch
                End Try
                Try
                    Me.AllowValveStateChanges = GetConvertBoolean(hshTable("CHK_ValveStateChangesSystem"))
                Catch
                End Try
                Try
                    Me.DataPointPerCurve = GetConvertInteger(hshTable("CMB_DataPointsSystem"))
                Catch
                End Try
                Try
                    GetConvertList(hshTable("LST_JunctionsSystemCurve"), List1)
                Catch
                End Try
            Case "TAB_XTS".ToUpper
                GraphType = GraphData_Form.formusageEnum.formusageTransientXTSData
                Try
                    Me.XUnits = GetConvertString(hshTable("CMB_XUnits_XTS"))
                Catch
                End Try
                Try
                    Me.YUnits = GetConvertString(hshTable("CMB_YUnits_XTS"))
                Catch
                End Try

                Try
                    Me.FlowRateAuto = GetConvertBoolean(hshTable("OPT_StartStopTimeXTSObject_AllTimes"))
                Catch
                End Try

                Try
                    Me.FlowRateStart = GetConvertSingle(hshTable("TXT_StartTimeXTSObject"))
                Catch
                End Try
                Try
                    Me.FlowRateEnd = GetConvertSingle(hshTable("TXT_StopTimeXTSObject"))
                Catch
                End Try
                Try
                    ' The selection in the XTS type list is stored as an integer in PathType.
                    Me.PathType = GetConvertInteger(hshTable("LST_TransientXTSTypes"))
                Catch
                End Try
                Try
                    If GetConvertBoolean(hshTable("OPT_TransientXTSParameters_ShowOutput")) = True Then
                        Me.ParameterFilter = 0
                    Else
                        Me.ParameterFilter = 1
                    End If
                Catch
                End Try
                Try
                    Me.ShowDesignAlerts = GetConvertBoolean(hshTable("CHK_DesignAlerts_XTS"))
                Catch
                End Try
                Try
                    GetConvertList(hshTable("CHKLST_TransientXTSObjects"), List1)
                Catch
                End Try
                Try
                    GetConvertList(hshTable("LST_TransientXTSParameters"), Parameters)
                Catch
                End Try
            Case "TAB_SlurrySystem".ToUpper
                GraphType = GraphData_Form.formusageEnum.formusageGraphSlurrySystemCurve
                Try
                    Me.XUnits = GetConvertString(hshTable("CMB_XUnits_SlurrySystem"))
                Catch
                End Try
                Try
                    Me.YUnits = GetConvertString(hshTable("CMB_YUnits_SlurrySystem"))
                Catch
                End Try
                Try
                    Me.DataPointPerCurve = GetConvertInteger(hshTable("CMB_DataPointsSlurrySystem"))
                Catch
                End Try
                Try
                    Me.FlowRateStart = GetConvertSingle(hshTable("TXT_StartSlurrySystemCurve"))
                Catch
                End Try
                Try
                    Me.FlowRateEnd = GetConvertSingle(hshTable("TXT_EndSlurrySystemCurve"))
                Catch
                End Try
                Try
                    ' The slurry tab reuses existing properties: the water-curve check goes into
                    ' ShowIndividualPumpCurves and the pump-curve check into ShowEfficiencyCurve.
                    Me.ShowIndividualPumpCurves = GetConvertBoolean(hshTable("CHK_ShowWaterCurveSlurry"))
                Catch
                End Try
                Try
                    Me.ShowEfficiencyCurve = GetConvertBoolean(hshTable("CHK_ShowPumpCurveSlurry"))
                Catch
                End Try
                Try
                    ' The flow and pressure parameter combo values are read as comma-separated
                    ' lists into List1 and Parameters.
                    GetConvertList(hshTable("CMB_SlurryFlowParameter"), List1)
                Catch
                End Try
                Try
                    GetConvertList(hshTable("CMB_SlurryPressureParameter"), Parameters)
                Catch
                End Try
            Case "Tab_Forces".ToUpper
                GraphType = GraphData_Form.formusageEnum.formusageTransientWHForceData
                Try
                    GetConvertList(hshTable("GRD_ForcePairGraphData"), List1)
                Catch
                End Try
                Try
                    Me.FlowRateAuto = GetConvertBoolean(hshTable("OPT_StartStopTimeForce_AllTimes"))
                Catch
                End Try
                Try
                    Me.FlowRateStart = GetConvertSingle(hshTable("TXT_StartTimeForce"))
                Catch
                End Try
                Try
                    Me.FlowRateEnd = GetConvertSingle(hshTable("TXT_StopTimeForce"))
                Catch
                End Try
                Try
                    Me.XUnits = GetConvertString(hshTable("CMB_XUnits_Forces"))
                Catch
                End Try
                Try
                    Me.YUnits = GetConvertString(hshTable("CMB_YUnits_Forces"))
                Catch
                End Try
                Try
                    ' The force tab stores the momentum check in ShowDesignAlerts and the friction
                    ' check in ShowSteadyState.
                    Me.ShowDesignAlerts = GetConvertBoolean(hshTable("CHK_Momentum"))
                Catch
                End Try
                Try
                    Me.ShowSteadyState = GetConvertBoolean(hshTable("CHK_Friction"))
                Catch
                End Try
            ' The two transient tabs set nothing in this method, so GraphType stays -1;
            ' SetPropertiesConvertFromPrevVersionI5 is the method that fills them.
            Case "Tab_TransientPipe".ToUpper

            Case "Tab_TransientJct".ToUpper

            Case Else

        End Select
        RaiseEvent PropertiesChanged(Me)
    End Sub


    ''' <summary>
    ''' Same layout and lookup scheme as SetPropertiesConvertFromPrevVersionF8A5, but handling only
    ''' the profile, gradeline, forces and transient pipe and junction tabs. Its gradeline case
    ''' reads the unit controls under the _Gradeline names and also reads the steady-state option,
    ''' and it fills the two transient tabs that the other method leaves unset.
    ''' </summary>
    Friend Sub SetPropertiesConvertFromPrevVersionI5(ByVal str As String)
        Dim bln As Boolean

        'Inputs
        Me.GraphType = -1
        Me.List1.Clear()
        Me.List2.Clear()
        Me.List3.Clear()
        Me.FlowRateAuto = True
        Me.FlowRateStart = 0
        Me.FlowRateEnd = 0
        Me.XUnits = 0
        Me.YUnits = 0
        Me.CurveType = 0
        Me.FlowType = 0
        Me.AllowValveStateChanges = False
        Me.GenerationMethod = 0
        Me.ShowIndividualPumpCurves = 0
        Me.ShowAllCompositeCombinations = 0
        Me.ShowEfficiencyCurve = 0
        Me.DataPointPerCurve = 2
        Me.PathType = 0
        Me.Parameters.Clear()
        Me.ShowMaxMin = 0
        Me.ShowAnimationUsing = 0
        Me.ShowSteadyState = 0
        Me.ShowDesignAlerts = 0
        Me.UsesTags = 0
        Me.ParameterFilter = 0
        Me.ComponentsFilter = 0
        Me.AutoRun = 0
        Me.SearchMethod = 0
        Me.Group = ""
        Me.Index = 0
        Me.Converted = True

        Dim hshTable As Hashtable = New Hashtable()
        Dim Val0() As String = str.Split("~")
        Dim Val1() As String = Val0(1).Split("@")
        For Each SubVal As String In Val1
            Dim SubVal2() As String = SubVal.Split("^")
            If SubVal2.Length >= 4 Then
                hshTable.Add(SubVal2(1), SubVal2)

            Else
            End If
        Next

        Select Case Val0(0).ToUpper.Trim
            Case "TAB_ProfilePath".ToUpper
                GraphType = GraphData_Form.formusageEnum.formusageGraphProfile
                Try
                    Me.XUnits = GetConvertString(hshTable("CMB_XUnits_ProfilePath"))
                Catch
                End Try
                Try
                    Me.YUnits = GetConvertString(hshTable("CMB_YUnits_ProfilePath"))
                Catch
                End Try
                Try
                    bln = GetConvertBoolean(hshTable("OPT_ProfilePath_SinglePath"))
                    If bln = True Then
                        Me.PathType = 0
                    Else
                        Me.PathType = 1
                    End If
                Catch
                End Try
                Try
                    Me.ShowDesignAlerts = GetConvertBoolean(hshTable("CHK_DesignAlerts_ProfilePath"))
                Catch
                End Try
                Try
                    GetConvertList(hshTable("LST_PipesProfile"), List1)
                Catch
                End Try
                Try
                    GetConvertList(hshTable("GRD_PipesProfile"), List2)
                Catch
                End Try
                Try
                    GetConvertList(hshTable("LST_ParametersProfile"), Parameters)
                Catch
                End Try

                'CMB Only
                Try
                    If GetConvertBoolean(hshTable("OPT_ParameterProfile_MaxAndMin")) = True Then
                        Me.ShowMaxMin = 1
                    ElseIf GetConvertBoolean(hshTable("OPT_ParameterProfile_Max")) = True Then
                        Me.ShowMaxMin = 2
                    ElseIf GetConvertBoolean(hshTable("OPT_ParameterProfile_Min")) = True Then
                        Me.ShowMaxMin = 3
                    Else
                        Me.ShowMaxMin = 0
                    End If

                Catch
                End Try
                Try
                    If GetConvertBoolean(hshTable("OPT_ParameterProfile_AnimateOutput")) = True Then
                        Me.ShowAnimationUsing = 1
                    ElseIf GetConvertBoolean(hshTable("OPT_ParameterProfile_AnimateSolver")) = True Then
                        Me.ShowAnimationUsing = 2
                    Else
                        Me.ShowAnimationUsing = 0
                    End If
                Catch
                End Try
            Case "TAB_EGLProfile".ToUpper
                GraphType = GraphData_Form.formusageEnum.formusageGraphGradeline
                Try
                    ' The unit controls are looked up under _Gradeline names here, not the
                    ' _EGLProfile names that the F8A5 layout uses.
                    Me.XUnits = GetConvertString(hshTable("CMB_XUnits_Gradeline"))
                Catch
                End Try
                Try
                    Me.YUnits = GetConvertString(hshTable("CMB_YUnits_Gradeline"))
                Catch
                End Try
                Try
                    bln = GetConvertBoolean(hshTable("OPT_GradelinePath_SinglePath"))
                    If bln = True Then
                        Me.PathType = 0
                    Else
                        Me.PathType = 1
                    End If
                Catch
                End Try
                Try
                    Me.ShowDesignAlerts = GetConvertBoolean(hshTable("CHK_DesignAlerts_EGLProfile"))
                Catch
                End Try
                Try

                    GetConvertList(hshTable("CHKLST_PipesGradeline"), List1)
                Catch
                End Try
                Try

                    GetConvertList(hshTable("GRD_PipesGradeline"), List2)
                Catch
                End Try
                Try

                    GetConvertList(hshTable("CHKLST_ParametersGradeline"), Parameters)
                Catch
                End Try

                Try
                    GetConvertList(hshTable("CHKLST_ParametersGradeline"), Parameters)
                Catch
                End Try
                Try
                    ' Only this layout maps the gradeline steady-state option into
                    ' ShowSteadyState.
                    Me.ShowSteadyState = GetConvertBoolean(hshTable("OPT_ParameterGradeline_SteadyState"))
                Catch
                End Try

                Try
                    If GetConvertBoolean(hshTable("OPT_ParameterGradeline_MaxAndMin")) = True Then
                        Me.ShowMaxMin = 1
                    ElseIf GetConvertBoolean(hshTable("OPT_ParameterGradeline_Max")) = True Then
                        Me.ShowMaxMin = 2
                    ElseIf GetConvertBoolean(hshTable("OPT_ParameterGradeline_Min")) = True Then
                        Me.ShowMaxMin = 3
                    Else
                        Me.ShowMaxMin = 0
                    End If
                Catch
                End Try
                Try
                    If GetConvertBoolean(hshTable("OPT_ParameterGradeline_AnimateOutput")) = True Then
                        Me.ShowAnimationUsing = 1
                    ElseIf GetConvertBoolean(hshTable("OPT_ParameterGradeline_AnimateSolver")) = True Then
                        Me.ShowAnimationUsing = 2
                    Else
                        Me.ShowAnimationUsing = 0
                    End If
                Catch
                End Try
            Case "Tab_Forces".ToUpper
                GraphType = GraphData_Form.formusageEnum.formusageTransientWHForceData
                Try
                    GetConvertList(hshTable("GRD_ForcePairGraphData"), List1)
                Catch
                End Try
                Try
                    Me.FlowRateAuto = GetConvertBoolean(hshTable("OPT_StartStopTimeForce_AllTimes"))
                Catch
                End Try
                Try
                    Me.FlowRateStart = GetConvertSingle(hshTable("TXT_StartTimeForce"))
                Catch
                End Try
                Try
                    Me.FlowRateEnd = GetConvertSingle(hshTable("TXT_StopTimeForce"))
                Catch
                End Try
                Try
                    Me.XUnits = GetConvertString(hshTable("CMB_XUnits_Forces"))
                Catch
                End Try
                Try
                    Me.YUnits = GetConvertString(hshTable("CMB_YUnits_Forces"))
                Catch
                End Try
                Try
                    Me.ShowDesignAlerts = GetConvertBoolean(hshTable("CHK_Momentum"))
                Catch
                End Try
                Try
                    Me.ShowSteadyState = GetConvertBoolean(hshTable("CHK_Friction"))
                Catch
                End Try

            Case "Tab_TransientPipe".ToUpper
                ' Start and stop times go into FlowRateStart and FlowRateEnd, and the selected
                ' pipe sections into List1.
                GraphType = GraphData_Form.formusageEnum.formusageTransientWHPipeData
                Try
                    Me.XUnits = GetConvertString(hshTable("CMB_XUnits_TransientPipe"))
                Catch
                End Try
                Try
                    Me.YUnits = GetConvertString(hshTable("CMB_YUnits_TransientPipe"))
                Catch
                End Try
                Try
                    Me.FlowRateAuto = GetConvertBoolean(hshTable("OPT_StartStopTimePipe_AllTimes"))
                Catch
                End Try
                Try
                    Me.FlowRateStart = GetConvertSingle(hshTable("TXT_StartTimePipe"))
                Catch
                End Try
                Try
                    Me.FlowRateEnd = GetConvertSingle(hshTable("TXT_StopTimePipe"))
                Catch
                End Try
                Try
                    Me.ShowDesignAlerts = GetConvertBoolean(hshTable("CHK_DesignAlerts_TransientPipe"))
                Catch
                End Try
                Try
                    GetConvertList(hshTable("LST_TransientPipeSections"), List1)
                Catch
                End Try
                Try
                    GetConvertList(hshTable("LST_ParametersTransientPipeData"), Parameters)
                Catch
                End Try
            Case "Tab_TransientJct".ToUpper
                GraphType = GraphData_Form.formusageEnum.formusageTransientWHJctData
                Try
                    Me.XUnits = GetConvertString(hshTable("CMB_XUnits_TransientJct"))
                Catch
                End Try
                Try
                    Me.YUnits = GetConvertString(hshTable("CMB_YUnits_TransientJct"))
                Catch
                End Try
                Try
                    Me.FlowRateAuto = GetConvertBoolean(hshTable("OPT_StartStopTimeJct_AllTimes"))
                Catch
                End Try
                Try
                    Me.FlowRateStart = GetConvertSingle(hshTable("TXT_StartTimeJct"))
                Catch
                End Try
                Try
                    Me.FlowRateEnd = GetConvertSingle(hshTable("TXT_StopTimeJct"))
                Catch
                End Try

                ' The junction list is read into a local list first because each entry is cut at
                ' character code 18 before it goes into List1.
                Dim newLst As List(Of String) = New List(Of String)()
                Try
                    GetConvertList(hshTable("LST_TransientJunctions"), newLst)
                Catch
                End Try
                For Each i As String In newLst
                    Try
                        ' Only the text before the first character code 18 is kept; an entry with
                        ' no such character comes back whole from Split. List1 was cleared in the
                        ' reset, so the kept names are its only entries.
                        Dim Parts() As String = i.Split(Convert.ToChar(18))
                        List1.Add(Parts(0))
                    Catch ex As Exception

                    End Try
                Next

                Try
                    GetConvertList(hshTable("LST_ParametersTransientJunctionData"), Parameters)
                Catch
                End Try
            Case Else

        End Select
        RaiseEvent PropertiesChanged(Me)
    End Sub

    ''' <summary>
    ''' Every GetConvert helper reads index 2 of an entry array, the value part stored by the
    ''' conversion methods. A Nothing array (a missing control), a short array or text that cannot
    ''' be converted throws inside the Try and yields the fallback, here False.
    ''' </summary>
    Public Function GetConvertBoolean(ss() As String) As Boolean
        Dim RetVal As Boolean
        Try
            RetVal = ss(2)
        Catch ex As Exception
            RetVal = False
        End Try
        Return RetVal
    End Function
    ''' <summary>
    ''' Fallback 0 for a missing control or unconvertible text; for example "250" gives 250 and
    ''' "abc" gives 0.
    ''' </summary>
    Public Function GetConvertSingle(ss() As String) As Single
        Dim RetVal As Single
        Try
            RetVal = ss(2)
        Catch ex As Exception
            RetVal = 0
        End Try
        Return RetVal
    End Function

    ''' <summary>
    ''' Fallback 0 when the control is missing or its value does not convert to Integer.
    ''' </summary>
    Public Function GetConvertInteger(ss() As String) As Integer
        Dim RetVal As Integer
        Try
            RetVal = ss(2)
        Catch ex As Exception
            RetVal = 0
        End Try
        Return RetVal
    End Function
    ''' <summary>
    ''' The Integer fallback 0 is converted to the string "0", so a missing units control yields
    ''' "0", the same value the reset gives XUnits and YUnits.
    ''' </summary>
    Public Function GetConvertString(ss() As String) As String
        Dim RetVal As String
        Try
            RetVal = ss(2)
        Catch ex As Exception
            RetVal = 0
        End Try
        Return RetVal
    End Function

    ''' <summary>
    ''' Splits the value part on commas and appends each item that is not blank, untrimmed; for
    ''' example "P1, P2,," gives "P1" and " P2". The list is cleared before anything else, so a
    ''' missing control (Nothing) or a failure leaves it empty instead of holding old items.
    ''' </summary>
    Public Sub GetConvertList(ss() As String, ByRef List As List(Of String))
        Dim Item As String
        Dim s() As String
        Try
            List.Clear()
            If ss Is Nothing Then
            Else
                s = ss(2).Split(",")

                For Each Item In s
                    If Item.Trim.Length > 0 Then
                        List.Add(Item)
                    End If
                Next
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Integer version: each non-blank item is converted as it is added, so "4,5,x,6" gives 4 and
    ''' 5, the throw at x ending the loop. A Nothing array fails at ss(2) after the Clear, leaving
    ''' the list empty.
    ''' </summary>
    Public Sub GetConvertList(ss() As String, ByRef List As List(Of Integer))
        Dim Item As String
        Dim s() As String
        Try
            List.Clear()
            s = ss(2).Split(",")
            For Each Item In s
                If Item.Trim.Length > 0 Then
                    List.Add(Item)
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Writes the fields in the fixed order SetProperties reads them, each followed by a semicolon,
    ''' including the last. The result therefore splits into 38 pieces with an empty final one that
    ''' SetProperties ignores. Name, Format and ScenarioData are written on other lines by
    ''' SaveAllGraphSets, and Type is not written at all.
    ''' </summary>
    Friend Function GetProperties() As String
        'Inputs
        Dim sb As New System.Text.StringBuilder()
        Dim sb2 As New System.Text.StringBuilder()

        sb.Append(GraphType & ";")
        For Each Name As String In List1
            ' Semicolons inside an item become character code 21 so the item cannot split the
            ' field list; SetProperties turns them back.
            sb2.Append(Name.Replace(";", Convert.ToChar(21)) & ":")
        Next
        If sb2.Length = 0 Then
        Else
            ' Shortening the builder by one drops the trailing colon: items A and B give "A:B",
            ' and an empty list gives an empty field.
            sb2.Length = sb2.Length - 1
        End If
        sb.Append(sb2.ToString & ";")
        sb2.Clear()
        Try
            For Each Name As String In List2
                sb2.Append(Name.Replace(";", Convert.ToChar(21)) & ":")
            Next
            If sb2.Length = 0 Then
            Else
                sb2.Length = sb2.Length - 1
            End If
        Catch ex As Exception

        End Try

        sb.Append(sb2.ToString & ";")
        ' Setting Length to 0 empties the builder just as Clear does.
        sb2.Length = 0
        For Each Name As String In List3
            sb2.Append(Name.Replace(";", Convert.ToChar(21)) & ":")
        Next
        If sb2.Length = 0 Then
        Else
            sb2.Length = sb2.Length - 1
        End If
        sb.Append(sb2.ToString & ";")
        ' Booleans concatenate as True or False and numbers in their default text form, the forms
        ' SetProperties converts back implicitly.
        sb.Append(FlowRateAuto & ";")
        sb.Append(FlowRateStart & ";")
        sb.Append(FlowRateEnd & ";")
        sb.Append(XUnits & ";")
        sb.Append(YUnits & ";")
        sb.Append(CurveType & ";")
        sb.Append(FlowType & ";")
        sb.Append(AllowValveStateChanges & ";")
        sb.Append(GenerationMethod & ";")
        sb.Append(ShowIndividualPumpCurves & ";")
        sb.Append(ShowAllCompositeCombinations & ";")
        sb.Append(ShowEfficiencyCurve & ";")
        sb.Append(DataPointPerCurve & ";")
        sb.Append(PathType & ";")
        sb2.Clear()
        For Each val As Integer In Parameters
            sb2.Append(val & ":")
        Next
        If sb2.Length = 0 Then
            sb2.Append("0")
        Else
            sb2.Length = sb2.Length - 1
        End If
        sb.Append(sb2.ToString & ";")
        sb.Append(ShowMaxMin & ";")
        sb.Append(ShowAnimationUsing & ";")
        sb.Append(ShowSteadyState & ";")
        sb.Append(ShowDesignAlerts & ";")
        sb.Append(UsesTags & ";")
        sb.Append(ParameterFilter & ";")
        sb.Append(PressureType & ";")
        sb.Append(ComponentsFilter & ";")
        sb.Append(AutoRun & ";")
        sb.Append(SearchMethod & ";")
        sb.Append(Group & ";")
        sb.Append(Index & ";")
        sb2.Clear()
        For Each Param As GraphMultiParms In Me.Multiparams
            ' Items are joined with colons, so each item's text must contain neither colons nor
            ' semicolons for SetProperties to split it back the same way.
            sb2.Append(Param.GetProperties & ":")
        Next
        If sb2.Length = 0 Then
            ' No items still writes the field separator, leaving an empty field so the later
            ' positions stay aligned.
            sb.Append(";")
        Else
            sb2.Length = sb2.Length - 1
            sb.Append(sb2.ToString & ";")
        End If
        sb.Append(Converted & ";")
        sb2.Clear()
        For Each MultiPump As GraphMultiPump In Me.MultiPumps
            sb2.Append(MultiPump.GetProperties & ":")
        Next
        If sb2.Length = 0 Then
            sb.Append(";")
        Else
            sb2.Length = sb2.Length - 1
            sb.Append(sb2.ToString & ";")
        End If
        sb.Append(PORAOR & ";")
        ' The enum is written as its integer value, which SetProperties reads back with CInt.
        sb.Append(AnalysisType & ";")
        sb2.Clear()
        For Each Scenario As Integer In Me.Scenarios
            sb2.Append(Scenario & ":")
        Next
        If sb2.Length = 0 Then
            sb.Append(";")

        Else
            sb2.Length = sb2.Length - 1
            sb.Append(sb2.ToString & ";")
        End If

        Return sb.ToString
    End Function
    ''' <summary>
    ''' Rebuilds the shared CurrentGraphSets collection from the input: first the graph-set count,
    ''' then for each set a Data, a Template and a Scenario line, in the order SaveAllGraphSets
    ''' writes them. OrigFileAppNum and OrigFileVer choose which parser reads the Data text. When
    ''' EXE_Mode is False any runtime error jumps to ErrHandler, which ends the method quietly with
    ''' the sets not yet filled left at their defaults; when it is True, errors propagate to the
    ''' caller.
    ''' </summary>
    Friend Shared Sub ReadAllGraphSets(ByRef FileNum As Integer, ByRef ErrLocation As String, ByRef OrigFileAppNum As appNumbers, ByRef OrigFileVer As Single)
        'Get all of the Graph_Clses from the SL3 data file
        Dim InputStr As String
        Dim Temp As String
        Dim GraphName As String
        Dim IP As Integer
        Dim GSNum As Integer
        Dim NumGraphSets As Integer
        Dim I As Integer

        Dim GraphSetFormat As CGraphSetFormat
        Dim GraphSetFormats() As String

        If EXE_Mode = False Then
            On Error GoTo ErrHandler
        End If

        IP = 0
        ErrLocation = ""
        GSNum = 0
        ' Clearing first makes a reload replace the earlier graph sets instead of adding to them.
        CurrentGraphSets.Clear()

        NumGraphSets = 0

        GetInputLine("Number of Graph Sets", IP, InputStr, ErrLocation)
        ' The count is parsed only when IP is positive after the read; otherwise NumGraphSets
        ' stays 0 and no sets are created.
        If IP > 0 Then NumGraphSets = CInteger(InputStr, False)


        '*****************************************************************************
        For I = 0 To NumGraphSets - 1
            ' All instances are created before any is filled, each starting at the defaults of
            ' SetProperties with an empty string.
            CurrentGraphSets.Add(New Graph_Cls())
        Next I
        'Until all data is input we will only set data using a String
        '*****************************************************************************

        For GSNum = 0 To NumGraphSets - 1

            With CurrentGraphSets.Item(GSNum)
                FORMMDI.displayStatus("Reading Graph #" & GSNum + 1)

                Call GetInputLine("Graph Set #" & GSNum + 1 & " Data", IP, InputStr, ErrLocation)

                InputStr = InputStr.Trim

                'Get name off the front
                GraphName = InputStr.Substring(0, InputStr.IndexOf(","))

                'Remove the label portion
                .Name = AddFluidComma(GraphName, True)

                ' The name is the text before the first comma and everything after it is the
                ' properties string; for example "Main,3;P1:P2;..." gives the name "Main" and the
                ' text "3;P1:P2;...". A line with no comma makes IndexOf return -1 and Substring
                ' throw.
                Temp = InputStr.Substring(InputStr.IndexOf(",") + 1)

                If OrigFileAppNum = appNumbers.appNumberImpulse And OrigFileVer < 5 Then
                End If

                ' Older files whose data text contains ~ use the tab-keyed layout: Fathom before
                ' version 9 and Arrow before 6 go to the F8A5 parser. For Impulse before 6 the
                ' first character decides: a digit means the current layout, which starts with
                ' GraphType, and anything else a tab name for the I5 parser, so
                ' "TAB_ProfilePath~..." goes to I5. The ~ check also guarantees the text is not
                ' empty, so Temp(0) exists.
                If OrigFileAppNum = appNumbers.appNumberFathom And OrigFileVer < 9 And Temp.Contains("~") Then
                    .SetPropertiesConvertFromPrevVersionF8A5(Temp)
                ElseIf OrigFileAppNum = appNumbers.appNumberArrow And OrigFileVer < 6 And Temp.Contains("~") Then
                    .SetPropertiesConvertFromPrevVersionF8A5(Temp)
                ElseIf OrigFileAppNum = appNumbers.appNumberImpulse And OrigFileVer < 6 And Temp.Contains("~") Then
                    If IsNumeric(Temp(0)) Then
                        .SetProperties(Temp)
                    Else
                        .SetPropertiesConvertFromPrevVersionI5(Temp)
                    End If


                Else
                    .SetProperties(Temp)
                End If

                '20111019GAC
                Call GetInputLine("Graph Set #" & GSNum + 1 & " Template", IP, InputStr, ErrLocation)
                ' The template is applied only when ErrLocation is still empty after the read;
                ' character code 17 is the same character SaveAllGraphSets passes to
                ' RemoveNotesCRLF.
                If ErrLocation = "" Then
                    InputStr = AddNotesCRLF(InputStr, Convert.ToChar(17), False)
                    '20110725GAC when i added format later 
                    If OrigFileAppNum = appNumbers.appNumberFathom And OrigFileVer < 9 And Temp.Contains("~") Then
                    Else
                        ' Old Fathom files in the tab layout keep the default format. Otherwise
                        ' character code 22 separates the parent format from its children as
                        ' SaveAllGraphSets writes them: a text P, code 22, C1, code 22, C2 sets
                        ' the parent from P and appends two child formats.
                        If InputStr.Contains(System.Convert.ToChar(22)) = True Then
                            GraphSetFormats = InputStr.Split(System.Convert.ToChar(22))
                            .Format.SetProperties(GraphSetFormats(0))
                            For I1 As Integer = 1 To GraphSetFormats.Length - 1
                                GraphSetFormat = New CGraphSetFormat
                                GraphSetFormat.SetProperties(GraphSetFormats(I1))
                                .Format.FormatChildList.Add(GraphSetFormat)
                            Next
                        Else
                            .Format.SetProperties(InputStr)
                        End If
                    End If

                End If


                Call GetInputLine("Graph Set #" & GSNum + 1 & " Scenario", IP, InputStr, ErrLocation)
                If ErrLocation = "" Then
                    InputStr = AddNotesCRLF(InputStr, Convert.ToChar(17), False)
                    ' The scenario line goes through the same AddNotesCRLF step with character
                    ' code 17 before ScenarioData parses it, and is skipped when ErrLocation is
                    ' set.
                    .ScenarioData.SetProperties(InputStr)
                End If

                ' Every loaded set ends with AutoRun True, overriding whatever field 27 held.
                .AutoRun = True
            End With
        Next GSNum
        ' ErrLocation is cleared only on this normal path; a jump to ErrHandler returns with
        ' whatever value it held.
        ErrLocation = ""
        'I7
        FORMMDI.GraphList.GraphStateLoadList(-1)

        Exit Sub
ErrHandler:
    End Sub

    ''' <summary>
    ''' Writes the [GRAPH SETS] section: a blank line, the header, the count, then three lines per
    ''' set labelled Data, Template and Scenario, numbered from 1 with the labels ReadAllGraphSets
    ''' asks for. The Data line is the name passed through RemoveFluidComma, the separator character
    ''' and GetProperties; the reader takes the name up to the first comma.
    ''' </summary>
    Friend Shared Sub SaveAllGraphSets(ByRef StreamWriter As System.IO.StreamWriter)
        'Save all Graphs
        Dim GraphIndex As Integer
        Dim Separator As String
        Dim strTemp As String
        Separator = GetSepTypeCharacter(sepTypeEnum.SepTypeComma)

        StreamWriter.WriteLine()
        StreamWriter.WriteLine("[GRAPH SETS]")
        StreamWriter.WriteLine("Number of Graph Sets=" & CurrentGraphSets.Count)
        For GraphIndex = 0 To CurrentGraphSets.Count - 1
            StreamWriter.WriteLine("Graph Set #" & GraphIndex + 1 & " Data = " & RemoveFluidComma(CurrentGraphSets.Item(GraphIndex).Name, "", True) & Separator & CurrentGraphSets.Item(GraphIndex).GetProperties)

            'GSFORMAT20111019GAC
            strTemp = CurrentGraphSets.Item(GraphIndex).Format.GetProperties
            ' Child formats follow the parent, each preceded by character code 22, the separator
            ' ReadAllGraphSets splits the template on.
            If CurrentGraphSets.Item(GraphIndex).Format.FormatChildList.Count > 0 Then
                For Each GraphSetFormat As CGraphSetFormat In CurrentGraphSets.Item(GraphIndex).Format.FormatChildList
                    strTemp = strTemp & Convert.ToChar(22) & GraphSetFormat.GetProperties
                Next
            End If
            ' Character code 17 is passed to RemoveNotesCRLF here, the same character
            ' ReadAllGraphSets passes to AddNotesCRLF when it reads this line back.
            StreamWriter.WriteLine("Graph Set #" & CStr(GraphIndex + 1) & " Template = " & RemoveNotesCRLF(strTemp, Convert.ToChar(17), False))
            StreamWriter.WriteLine("Graph Set #" & CStr(GraphIndex + 1) & " Scenario = " & RemoveNotesCRLF(CurrentGraphSets.Item(GraphIndex).ScenarioData.GetProperties, Convert.ToChar(17), False))
        Next GraphIndex
    End Sub
End Class
