' Fills one scenario's VisualPrefInfo record from keyed lines, so that visual reports can be shown
' without operating on the model. GetInputLine finds each key and sets TransGroup above zero when
' the line is present; a missing key leaves the matching fields at the values the caller passed
' in. The keys are read in a fixed sequence: show flags (merged with ParentShowDataInfo when that
' is given), display options, three fonts, up to three colour maps, output and input filters with
' their parameter groups, title and legend positions, animation settings and the background
' colour. A parse error exits at once and leaves every later field untouched, with ErrLocation
' still naming the section that failed.
Option Strict Off
Option Explicit On

Imports ARMDLL
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports System.ServiceModel
Imports Northwoods.Go
Imports Northwoods.Go.Layout
Imports EGIS.ShapeFileLib
Imports System.Drawing.Drawing2D
Imports C1.C1Excel
Imports System.Drawing.Imaging
Imports System.Web
Imports CodeBase.ComponentData
Imports System.Drawing.Printing
Imports VBDrawTools
Imports System.Reflection
Imports System.Text.Json
Imports ARMRunDLL
Imports C1.Win.C1FlexGrid
Imports System.Net.Mail
Imports DevExpress.XtraCharts


Partial Module FileIO_Mod

    Friend Sub BuildVRControlData(ByRef ScenarioIndex As Integer, ByRef LocalVRDataUDT As VisualPrefInfo, ByRef ParentShowDataInfo As String, ByRef ErrLocation As String)
        '-------------------------------------------------------
        'Purpose: Reads in stripped down version of the model file
        'to build the control data so that the model does not have
        'to be operated on in order to view the visual reports
        '-------------------------------------------------------

        '======================   VR Current File  ===========================
        '--------------------------------------------------
        'This section gets the information for the currently
        'active visual report that was selected by the user.
        '--------------------------------------------------

        Dim ii As Integer
        Dim i As Integer
        Dim ParamValue As Integer
        Dim TransGroup As Integer
        ' Scratch buffers with slots 0 to 100, shared by the show-option read and the colour-map
        ' operator read; the code uses slots from 1 upward.
        Dim TempParamValues(100) As Integer
        Dim TempParamNames(100) As String
        Dim Errmsg As Integer
        Dim ParentErrValue As Integer
        Dim inLine As String
        Dim datValue As String
        Dim ShowDataValues As String
        Dim ParentShowDataValues As String
        Dim tempParamType As datasourceEnum
        Dim tempParentParamType As datasourceEnum
        Dim TempDatStr As String
        Dim TempInputStr As String
        Dim fontName As String
        Dim fntSize As Single
        Dim fntStyle As Integer
        Dim ParamIndex As Integer
        Dim ParentParamIndex As Integer
        Dim NumShowFields As Integer
        Dim NumDRItems As Integer
        Dim searchString As String
        Dim VRDataValue() As Single
        Dim ColorValues() As Integer
        Dim retCode As Integer
        Dim sepType As Integer

        ' In EXE_Mode a runtime error skips only the failing statement, so a bad value leaves that
        ' one field unchanged and reading carries on.
        If EXE_Mode Then On Error Resume Next

        ' retCode stays 0 until the group readers further down receive it, so each "TransGroup = 0
        ' And retCode" exit before them cannot fire. A missing key there is simply skipped.
        retCode = 0
        sepType = 0

        TransGroup = 0

        'search for "VRShowOptions" in the local scenario file
        ErrLocation = "Building Visual Report Control Data"
        GetInputLine("VRShowOptions", TransGroup, inLine, ErrLocation)

        ' Under Option Strict Off, And works bitwise on True (-1) and the integer retCode, so this
        ' exits only when the key is missing and retCode is nonzero.
        If TransGroup = 0 And retCode Then
            Exit Sub
        End If
        If TransGroup > 0 Then

            ' With parent info, each of the 17 show fields is taken from the local line and from
            ' the parent line side by side, and CompareDataString builds a single merged line from
            ' each pair.
            If Not String.IsNullOrEmpty(ParentShowDataInfo) Then
                ParamIndex = 1
                ShowDataValues = inLine
                ParentParamIndex = 1
                ParentShowDataValues = ParentShowDataInfo
                NumShowFields = 17
                TempInputStr = ""
                sepType = 0
                'VR Control specific data
                For i = 1 To NumShowFields 'add up to 17 pref/control fields, including potentially new fields
                    ' The same ParamIndex is passed to every call and is never stepped here, so
                    ' the reads move along the line through it; the parent line keeps its own
                    ' position in ParentParamIndex.
                    GetStringData(ShowDataValues, ParamIndex, sepType, TempDatStr, Errmsg, True)
                    GetStringData(ParentShowDataValues, ParentParamIndex, sepType, datValue, ParentErrValue, True)
                    CompareDataString(1, TempInputStr, TempDatStr, datValue, _
                        tempParamType, tempParentParamType, Errmsg, ParentErrValue, 0)
                    If i = 1 Then TempInputStr = RightX(TempInputStr, 1)
                Next i
            Else
                TempInputStr = inLine
            End If

            ' NumDRItems is set to -1 before GetIntArray, which reports the number of fields it
            ' read back through this argument; the check after the call relies on that count.
            NumDRItems = -1
            'Set up to read the VR show info from the local scenario file
            ErrLocation = "Visual Report Show Options"
            ' The merged or local line is parsed into TempParamValues starting at slot 1. Any
            ' parse error leaves every show flag at its incoming value.
            GetIntArray(TempInputStr, 1, NumDRItems, TempParamValues, Errmsg, ErrLocation, False)
            If Errmsg > 0 Then Exit Sub
            ' Without parent info, i is the number of fields on the local line.
            If String.IsNullOrEmpty(ParentShowDataInfo) Then i = NumDRItems

            ' Slots 5 to 11 are always copied into the record, whether or not the line held that
            ' many fields. Slots 1 to 4 are not used by this routine.
            LocalVRDataUDT.ShowTitle = TempParamValues(5)
            LocalVRDataUDT.ShowFilename = TempParamValues(6)
            LocalVRDataUDT.ShowComment = TempParamValues(7)
            LocalVRDataUDT.ShowUnits = TempParamValues(8)
            LocalVRDataUDT.ShowOnFirstPipe = TempParamValues(9)
            LocalVRDataUDT.UseClosedSymbols = TempParamValues(10)
            LocalVRDataUDT.UseClosedStyle = TempParamValues(11)
            ' i is the value left by the merge loop, which is 18 after all 17 fields. When
            ' ParentShowDataInfo is empty it is the local line's field count, so a shorter line
            ' leaves the later show flags at their incoming values.
            If i > 11 Then
                ' Example: a local line of 11 fields with no parent info gives i = 11. That skips
                ' this block and the two below, so the background, grid, scenario-name, time,
                ' linked-pipe and workspace-symbol flags keep their incoming values.
                LocalVRDataUDT.ShowBackgroundPicture = TempParamValues(12)
                LocalVRDataUDT.ShowGrid = TempParamValues(13)
                LocalVRDataUDT.ShowScenarioName = TempParamValues(14)
                LocalVRDataUDT.ShowTime = TempParamValues(15)
            End If
            If i > 15 Then
                LocalVRDataUDT.VRShowLinkedPipes = TempParamValues(16)
            End If
            If i > 16 Then
                LocalVRDataUDT.ShowWkspcSymbols = TempParamValues(17)
            End If
        End If

        'Get the auto refresh value
        GetInputLine("AutoRefresh", TransGroup, inLine, ErrLocation)

        If TransGroup = 0 And retCode Then
            Exit Sub
        End If
        If TransGroup > 0 Then
            ' CInteger is called with False for each single-value key here and below.
            LocalVRDataUDT.AutoRefresh = CInteger(inLine, False)
        End If

        'Get the number of digits
        GetInputLine("VRNumDigits", TransGroup, inLine, ErrLocation)

        If TransGroup = 0 And retCode Then
            Exit Sub
        End If
        If TransGroup > 0 Then
            LocalVRDataUDT.Digits = CInteger(inLine, False)
        End If

        'Get VR font
        GetInputLine("VRFont", TransGroup, inLine, ErrLocation)

        If TransGroup = 0 And retCode Then
            Exit Sub
        End If
        ' fontName is cleared so that the style line below is applied only when a VRFont line was
        ' found.
        fontName = ""
        If TransGroup > 0 Then
            fontName = inLine
        End If
        'Get VR font style
        GetInputLine("VRFontStyle", TransGroup, inLine, ErrLocation)

        If TransGroup = 0 And retCode Then
            Exit Sub
        End If
        If TransGroup > 0 And fontName.Length > 0 Then
            ErrLocation = "Visual Report Font Style"
            ParamIndex = 1
            ' The style line holds a size, then a bold flag, then an italic flag. Example: fields
            ' 10, 1 and 0 give a 10-point font that is bold and not italic. A size of zero or less
            ' keeps the incoming Font and applies only the two flags to it.
            GetSingleData(inLine, ParamIndex, sepType, fntSize, Errmsg)
            If fntSize > 0 Then LocalVRDataUDT.Font = New System.Drawing.Font(fontName, fntSize)
            GetIntegerData(inLine, ParamIndex, sepType, fntStyle, Errmsg)
            ' Building a Font from an existing Font plus a style sets or clears only the Bold bit,
            ' so other style bits such as underline are kept; the italic step below does the same
            ' for Italic.
            LocalVRDataUDT.Font = New System.Drawing.Font(LocalVRDataUDT.Font,
                If(fntStyle = 0, LocalVRDataUDT.Font.Style And Not FontStyle.Bold, LocalVRDataUDT.Font.Style Or FontStyle.Bold))
            GetIntegerData(inLine, ParamIndex, sepType, fntStyle, Errmsg)
            LocalVRDataUDT.Font = New System.Drawing.Font(LocalVRDataUDT.Font,
                If(fntStyle = 0, LocalVRDataUDT.Font.Style And Not FontStyle.Italic, LocalVRDataUDT.Font.Style Or FontStyle.Italic))
        End If

        'Get VR title font
        GetInputLine("VRTitleFont", TransGroup, inLine, ErrLocation)

        If TransGroup = 0 And retCode Then
            Exit Sub
        End If
        ' fontName is not cleared before this read. If VRTitleFont is absent, the name left from
        ' VRFont is what the title style line is applied with, and the legend section below works
        ' the same way.
        If TransGroup > 0 Then
            fontName = inLine
        End If
        'Get VR title font style
        GetInputLine("VRTitleFontStyle", TransGroup, inLine, ErrLocation)
        If TransGroup = 0 And retCode Then Exit Sub
        ' Same three-field layout as the body font: a size first, then a bold flag and an italic
        ' flag, each read in turn through ParamIndex.
        If TransGroup > 0 And fontName.Length > 0 Then
            ErrLocation = "Visual Report Title Font Style"
            ParamIndex = 1
            GetSingleData(inLine, ParamIndex, sepType, fntSize, Errmsg)
            If fntSize > 0 Then LocalVRDataUDT.TitleFont = New System.Drawing.Font(fontName, fntSize)
            GetIntegerData(inLine, ParamIndex, sepType, fntStyle, Errmsg)
            LocalVRDataUDT.TitleFont = New System.Drawing.Font(LocalVRDataUDT.TitleFont,
                If(fntStyle = 0, LocalVRDataUDT.TitleFont.Style And Not FontStyle.Bold, LocalVRDataUDT.TitleFont.Style Or FontStyle.Bold))
            GetIntegerData(inLine, ParamIndex, sepType, fntStyle, Errmsg)
            LocalVRDataUDT.TitleFont = New System.Drawing.Font(LocalVRDataUDT.TitleFont,
                If(fntStyle = 0, LocalVRDataUDT.TitleFont.Style And Not FontStyle.Italic, LocalVRDataUDT.TitleFont.Style Or FontStyle.Italic))
        End If

        'Get VR Legend font
        GetInputLine("VRLegendFont", TransGroup, inLine, ErrLocation)

        If TransGroup = 0 And retCode Then
            Exit Sub
        End If
        If TransGroup > 0 Then
            fontName = inLine
        End If
        'Get VR legend font style
        GetInputLine("VRLegendFontStyle", TransGroup, inLine, ErrLocation)
        If TransGroup = 0 And retCode Then Exit Sub
        If TransGroup > 0 And fontName.Length > 0 Then
            ErrLocation = "Visual Report Legend Font Style"
            ParamIndex = 1
            GetSingleData(inLine, ParamIndex, sepType, fntSize, Errmsg)
            If fntSize > 0 Then LocalVRDataUDT.LegendFont = New System.Drawing.Font(fontName, fntSize)
            GetIntegerData(inLine, ParamIndex, sepType, fntStyle, Errmsg)
            LocalVRDataUDT.LegendFont = New System.Drawing.Font(LocalVRDataUDT.LegendFont,
                If(fntStyle = 0, LocalVRDataUDT.LegendFont.Style And Not FontStyle.Bold, LocalVRDataUDT.LegendFont.Style Or FontStyle.Bold))
            GetIntegerData(inLine, ParamIndex, sepType, fntStyle, Errmsg)
            LocalVRDataUDT.LegendFont = New System.Drawing.Font(LocalVRDataUDT.LegendFont,
                If(fntStyle = 0, LocalVRDataUDT.LegendFont.Style And Not FontStyle.Italic, LocalVRDataUDT.LegendFont.Style Or FontStyle.Italic))
        End If

        'Get VR colorcode Modes
        GetInputLine("VRColorMapOptions", TransGroup, inLine, ErrLocation)

        If TransGroup = 0 And retCode Then
            Exit Sub
        End If
        If TransGroup > 0 Then
            LocalVRDataUDT.VRColorMapOptions = CInteger(inLine, False)
        End If

        ' Up to three colour maps, numbered 0 to 2, are read. Each map's detail lines are read
        ' only when its count is above zero.
        For ii = 0 To 2
            'Get the number of control maps
            searchString = "VRNumColorMaps" & ToSTR(ii)
            GetInputLine(searchString, TransGroup, inLine, ErrLocation)

            If TransGroup > 0 Then
                ErrLocation = searchString
                LocalVRDataUDT.VRColorMaps(ii) = CInteger(inLine, False)
            End If

            ' The second dimension is sized to the largest of the three current counts, with a
            ' minimum of 1. For maps not yet read, that means their incoming counts. Example: with
            ' final counts 3, 0 and 5, the last pass sizes every row to indices 0 to 5, so each
            ' map's entries 1 to count fit.
            ParamValue = Maximum(LocalVRDataUDT.VRColorMaps(0), LocalVRDataUDT.VRColorMaps(1))
            ParamValue = Maximum(ParamValue, LocalVRDataUDT.VRColorMaps(2))

            If ParamValue < 1 Then ParamValue = 1
            ' ReDim Preserve may change only the last dimension, so the first stays at 0 to 2, one
            ' row per map, while the existing entries are kept.
            ReDim Preserve LocalVRDataUDT.VRColorMapValue(2, ParamValue)
            ReDim Preserve LocalVRDataUDT.VRColorMapOper(2, ParamValue)
            ReDim Preserve LocalVRDataUDT.VRColorMapColor(2, ParamValue)
            'Get the control map parameter names
            If LocalVRDataUDT.VRColorMaps(ii) > 0 Then
                searchString = "VRColorMapParam" & ToSTR(ii)
                GetInputLine(searchString, TransGroup, inLine, ErrLocation)

                If TransGroup = 0 And retCode Then
                    Exit Sub
                End If
                If TransGroup > 0 Then
                    ErrLocation = searchString
                    ' fntSize is reused as scratch to receive the numeric part, while the units
                    ' text goes into VRColorMapUnits. ErrLocation was just set to searchString, so
                    ' the check that follows depends on this call leaving it empty when it
                    ' succeeds.
                    SplitValueAndUnits(inLine, fntSize, LocalVRDataUDT.VRColorMapUnits(ii), ErrLocation)

                    ' CInt rounds the Single to the nearest integer, with halves going to the even
                    ' neighbour, to give the parameter number.
                    LocalVRDataUDT.VRColorMapParam(ii) = CInt(fntSize)
                    If Not String.IsNullOrEmpty(ErrLocation) Then Exit Sub
                End If

                ' Reset first, so that a map with no VRColorMapAbsolute line ends up with 0 rather
                ' than an incoming value.
                LocalVRDataUDT.VRColorMapAbs(ii) = 0
                searchString = "VRColorMapAbsolute" & ToSTR(ii)
                GetInputLine(searchString, TransGroup, inLine, ErrLocation)

                If TransGroup = 0 And retCode Then
                    Exit Sub
                End If
                If TransGroup > 0 Then
                    ErrLocation = searchString
                    LocalVRDataUDT.VRColorMapAbs(ii) = CInteger(inLine, False)
                End If

                'Get the control map value(s)
                searchString = "VRColorMapValue" & ToSTR(ii)
                GetInputLine(searchString, TransGroup, inLine, ErrLocation)

                If TransGroup = 0 And retCode Then
                    Exit Sub
                End If
                If TransGroup > 0 Then
                    NumDRItems = LocalVRDataUDT.VRColorMaps(ii)
                    ErrLocation = "Visual Report Color Map Values " & ToSTR(ii)
                    ' The buffer is sized to the map's count. Only entries 1 to count are copied
                    ' into row ii, and slot 0 is ignored.
                    ReDim VRDataValue(NumDRItems)
                    GetSingleArray(inLine, 1, NumDRItems, VRDataValue, Errmsg, ErrLocation)

                    If Errmsg > 0 Then Exit Sub

                    ' Entries past this count in row ii keep whatever they held before, since the
                    ' whole row is not cleared.
                    For i = 1 To NumDRItems
                        LocalVRDataUDT.VRColorMapValue(ii, i) = VRDataValue(i)
                    Next i
                End If
                'Get the control map operands
                searchString = "VRColorMapOperation" & ToSTR(ii)
                GetInputLine(searchString, TransGroup, inLine, ErrLocation)

                If TransGroup = 0 And retCode Then
                    Exit Sub
                End If
                If TransGroup > 0 Then
                    NumDRItems = LocalVRDataUDT.VRColorMaps(ii)
                    ErrLocation = "Visual Report Color Map Operators" & ToSTR(ii)
                    ' The operators reuse the shared TempParamValues buffer rather than a new
                    ' array sized to the count, unlike the values and colours.
                    GetIntArray(inLine, 1, NumDRItems, TempParamValues, Errmsg, ErrLocation, False)

                    If Errmsg > 0 Then Exit Sub

                    For i = 1 To NumDRItems
                        LocalVRDataUDT.VRColorMapOper(ii, i) = TempParamValues(i)
                    Next i
                End If
                'Get the color map color.
                searchString = "VRColorMapColor" & ToSTR(ii)
                GetInputLine(searchString, TransGroup, inLine, ErrLocation)

                If TransGroup = 0 And retCode Then
                    Exit Sub
                End If
                If TransGroup > 0 Then
                    NumDRItems = LocalVRDataUDT.VRColorMaps(ii)
                    ErrLocation = "Visual Report Color Map Colors " & ToSTR(ii)
                    ' A fresh array is sized to this map's count for the colour codes, then
                    ' entries 1 to count are copied into row ii of VRColorMapColor.
                    ReDim ColorValues(NumDRItems)
                    GetIntArray(inLine, 1, NumDRItems, ColorValues, Errmsg, ErrLocation, False)

                    If Errmsg > 0 Then Exit Sub

                    For i = 1 To NumDRItems
                        LocalVRDataUDT.VRColorMapColor(ii, i) = ColorValues(i)

                    Next i
                End If
            End If
        Next ii

        'Get the VR image File (INI Files) current entry
        GetInputLine("InOutType", TransGroup, inLine, ErrLocation)

        If TransGroup And retCode Then
            Exit Sub
        End If
        If TransGroup > 0 Then
            ' Convert.ToInt32 throws on text that is not an integer, unlike the CInteger reads.
            ' With On Error Resume Next active, the assignment is skipped and CurrentVRImage keeps
            ' its value.
            LocalVRDataUDT.CurrentVRImage = Convert.ToInt32(inLine)
        End If

        'look for output parameter filter
        GetInputLine("VROutputFilter", TransGroup, inLine, ErrLocation)

        If TransGroup = 0 And retCode Then
            Exit Sub
        End If
        If TransGroup > 0 Then
            ' Slot 1 of VRParamFilter holds the output filter, while slot 0 is filled from
            ' VRInputFilter further down.
            LocalVRDataUDT.VRParamFilter(1) = CInteger(inLine, False)
        End If

        'Set the size of the Value data based on the configuration
        'and get the specific parameters from file and assign parameter names and values into VR data structure
        ReadVRGroupParametersFromFileAndLoadVRObj(LocalVRDataUDT, OutputParamGroupEnum.paramGroupPipe,
            "Pipe", 198, VRModeEnum.ModeSteadyOutput, retCode)
        ReadVRGroupParametersFromFileAndLoadVRObj(LocalVRDataUDT, OutputParamGroupEnum.paramGroupPipeHT,
            "PipeHeatTransfer", 198, VRModeEnum.ModeSteadyOutput, retCode)
        ReadVRGroupParametersFromFileAndLoadVRObj(LocalVRDataUDT, OutputParamGroupEnum.paramGroupSlurry,
            "PipeSlurry", 90, VRModeEnum.ModeSteadyOutput, retCode)
        ' ResizeDRArrays runs after the pipe, heat-transfer and slurry groups and before the
        ' sizing group and the design requirements. Moving it would change which loaded groups
        ' exist when the arrays are sized.
        VisualOutput.ResizeDRArrays()

        ReadVRGroupParametersFromFileAndLoadVRObj(LocalVRDataUDT, OutputParamGroupEnum.paramGroupPipeSizing,
           "PipeSizing", 19, VRModeEnum.ModeSteadyOutput, retCode)
        ReadVRDesignRequirementsFromFileAndLoadVRObj(LocalVRDataUDT,
            DesignRequirementTypeEnum.DesReqsPipes, VRModeEnum.ModeSteadyOutput, retCode)

        ReadVRGroupParametersFromFileAndLoadVRObj(LocalVRDataUDT, OutputParamGroupEnum.paramGroupJct,
            "Jct", 70, VRModeEnum.ModeSteadyOutput, retCode)
        ReadVRDesignRequirementsFromFileAndLoadVRObj(LocalVRDataUDT,
            DesignRequirementTypeEnum.DesReqsJcts, VRModeEnum.ModeSteadyOutput, retCode)

        ReadVRGroupParametersFromFileAndLoadVRObj(LocalVRDataUDT, OutputParamGroupEnum.paramGroupPmpSmry,
            "Pump", 55, VRModeEnum.ModeSteadyOutput, retCode)
        ReadVRDesignRequirementsFromFileAndLoadVRObj(LocalVRDataUDT,
            DesignRequirementTypeEnum.DesReqsPmps, VRModeEnum.ModeSteadyOutput, retCode)

        ReadVRGroupParametersFromFileAndLoadVRObj(LocalVRDataUDT, OutputParamGroupEnum.paramGroupValveSmry,
            "Valve", 31, VRModeEnum.ModeSteadyOutput, retCode)
        ReadVRDesignRequirementsFromFileAndLoadVRObj(LocalVRDataUDT,
           DesignRequirementTypeEnum.DesReqsValves, VRModeEnum.ModeSteadyOutput, retCode)

        ReadVRGroupParametersFromFileAndLoadVRObj(LocalVRDataUDT, OutputParamGroupEnum.paramGroupHexSmry,
            "HEX", 25, VRModeEnum.ModeSteadyOutput, retCode)

        ReadVRGroupParametersFromFileAndLoadVRObj(LocalVRDataUDT, OutputParamGroupEnum.paramGroupTankSmry,
            "Tank", 16, VRModeEnum.ModeSteadyOutput, retCode)

        ' Input filter for Input Sheet
        GetInputLine("VRInputFilter", TransGroup, inLine, ErrLocation)
        If TransGroup = 0 And retCode Then
            Exit Sub
        End If
        If TransGroup > 0 Then
            ' The input filter is read before the Pipe and Jct groups are loaded again in input
            ' mode. The output filter was read at the same point before the output groups.
            LocalVRDataUDT.VRParamFilter(0) = CInteger(inLine, False)
        End If

        'Set the size of the Value data based on the configuration
        ReadVRGroupParametersFromFileAndLoadVRObj(LocalVRDataUDT, OutputParamGroupEnum.paramGroupPipe,
           "Pipe", 198, VRModeEnum.ModeInput, retCode)

        ' The same Pipe and Jct group names and sizes as the output pass are read again, but with
        ' ModeInput, so the input-sheet parameters are loaded separately from the steady-output
        ' ones.
        ReadVRGroupParametersFromFileAndLoadVRObj(LocalVRDataUDT, OutputParamGroupEnum.paramGroupJct,
            "Jct", 70, VRModeEnum.ModeInput, retCode)

        'Get the location of the Title
        GetInputLine("VRTitleLocation", TransGroup, inLine, ErrLocation)
        If TransGroup = 0 And retCode Then
            Exit Sub
        End If
        If TransGroup > 0 Then
            ErrLocation = "Visual Report Title Location"
            ' ReadXYValues reports failure by leaving ErrLocation non-empty, the same convention
            ' as SplitValueAndUnits above. The legend location below uses it too.
            ReadXYValues(inLine, LocalVRDataUDT.VRTitleX, LocalVRDataUDT.VRTitleY,
                ErrLocation)
            If Not String.IsNullOrEmpty(ErrLocation) Then Exit Sub ' Error
        End If

        'Get the location of the legend
        GetInputLine("VRLegendLocation", TransGroup, inLine, ErrLocation)
        If TransGroup = 0 And retCode Then
            Exit Sub
        End If
        If TransGroup > 0 Then
            ErrLocation = "Visual Report Legend Location"
            ReadXYValues(inLine, LocalVRDataUDT.VRLegendX, LocalVRDataUDT.VRLegendY, ErrLocation)

            If Not String.IsNullOrEmpty(ErrLocation) Then  ' Error
                Exit Sub
            End If
        End If

        'Get whether the visual report is animated
        GetInputLine("AnimateOn", TransGroup, inLine, ErrLocation)
        If TransGroup = 0 And retCode Then Exit Sub
        If TransGroup > 0 Then
            ' CBoolean converts the stored text to a flag, as for the other on/off animation keys
            ' below.
            LocalVRDataUDT.AnimateOn = CBoolean(inLine)
        End If

        'Get the parameter type that the animation is based on
        GetInputLine("AnimateDataType", TransGroup, inLine, ErrLocation)
        If TransGroup = 0 And retCode Then
            Exit Sub
        End If
        If TransGroup > 0 Then
            LocalVRDataUDT.AnimateDataType = CInteger(inLine, False)
        End If

        'Get the parameter number that the animation is based on
        GetInputLine("AnimateParameter", TransGroup, inLine, ErrLocation)
        If TransGroup = 0 And retCode Then
            Exit Sub
        End If
        If TransGroup > 0 Then
            LocalVRDataUDT.AnimateParameter = CInteger(inLine, False)
        End If
        'Get the parameter units that the animation is base on
        GetInputLine("AnimateParameterUnits", TransGroup, inLine, ErrLocation)
        If TransGroup = 0 And retCode Then
            Exit Sub
        End If
        If TransGroup > 0 Then LocalVRDataUDT.AnimateParameterUnits = inLine.Trim

        'Get the animation scale maximum
        GetInputLine("AnimateScaleMax", TransGroup, inLine, ErrLocation)

        If TransGroup = 0 And retCode Then
            Exit Sub
        End If
        If TransGroup > 0 Then
            ' CDecimalRead parses the scale limits. The maximum is read before the minimum, and
            ' neither is checked against the other here.
            LocalVRDataUDT.AnimateScaleMax = CDecimalRead(inLine)
        End If
        'Get the animation scale minimum
        GetInputLine("AnimateScaleMin", TransGroup, inLine, ErrLocation)

        If TransGroup = 0 And retCode Then
            Exit Sub
        End If
        If TransGroup > 0 Then
            LocalVRDataUDT.AnimateScaleMin = CDecimalRead(inLine)
        End If

        GetInputLine("AnimateShowSmoothColors", TransGroup, inLine, ErrLocation)
        If TransGroup = 0 And retCode Then Exit Sub
        If TransGroup > 0 Then
            LocalVRDataUDT.AnimateShowSmoothColors = CBoolean(inLine)
        End If

        GetInputLine("AnimateShowBorders", TransGroup, inLine, ErrLocation)
        If TransGroup = 0 And retCode Then Exit Sub
        If TransGroup > 0 Then
            LocalVRDataUDT.AnimateShowBorders = CBoolean(inLine)
        End If

        'Get the Pipe Thickness for the Animate VR
        GetInputLine("AnimatePipeThickness", TransGroup, inLine, ErrLocation)
        If TransGroup = 0 And retCode Then
            Exit Sub
        End If
        If TransGroup > 0 Then
            LocalVRDataUDT.AnimatePipeThickness = CInteger(inLine, False)
        End If

        'Get the indices for Pipes that tags are disabled for
        GetInputLine("AnimatePipeTagsDisabled", TransGroup, inLine, ErrLocation)
        If TransGroup = 0 And retCode Then
            Exit Sub
        End If
        If TransGroup > 0 Then
            ' The list is cleared first, so a present line replaces the earlier indices rather
            ' than adding to them. A missing line keeps them.
            LocalVRDataUDT.AnimatePipeTagsDisabled.Clear()
            ' Each comma-separated field goes through Val, so "3,7,12" adds 3, 7 and 12, and an
            ' empty or non-numeric field adds 0.
            For Each objStr As String In inLine.Split(",")
                LocalVRDataUDT.AnimatePipeTagsDisabled.Add(Val(objStr))
            Next
        End If

        'Get the time location for a animated VR
        GetInputLine("AnimateLabelTimeLocation", TransGroup, inLine, ErrLocation)
        If TransGroup = 0 And retCode Then Exit Sub
        If TransGroup > 0 Then
            ' At least two comma-separated fields are needed. A line with one field leaves the
            ' time label location unchanged, and the scale label below follows the same rule.
            Dim arrVals() As String = inLine.Split(",")
            If arrVals.Length > 1 Then
                LocalVRDataUDT.AnimateLabelTimeLocation.X = Val(arrVals(0))
                LocalVRDataUDT.AnimateLabelTimeLocation.Y = Val(arrVals(1))
            End If
        End If

        'Get the scale label location for a animated VR
        GetInputLine("AnimateLabelScaleLocation", TransGroup, inLine, ErrLocation)
        If TransGroup = 0 And retCode Then Exit Sub
        If TransGroup > 0 Then
            Dim arrVals() As String = inLine.Split(",")
            If arrVals.Length > 1 Then
                LocalVRDataUDT.AnimateLabelScaleLocation.X = Val(arrVals(0))
                LocalVRDataUDT.AnimateLabelScaleLocation.Y = Val(arrVals(1))
            End If
        End If

        'Get whether the animation scale is set automatically
        GetInputLine("AnimateAutoScale", TransGroup, inLine, ErrLocation)
        If TransGroup = 0 And retCode Then
            Exit Sub
        End If
        If TransGroup > 0 Then
            LocalVRDataUDT.AnimateAutoScale = CBoolean(inLine)
        End If
        'Get the Junction size for the Animate VR
        GetInputLine("AnimateJunctionSize", TransGroup, inLine, ErrLocation)
        If TransGroup = 0 And retCode Then
            Exit Sub
        End If
        If TransGroup > 0 Then
            LocalVRDataUDT.AnimateJunctionSize = CInteger(inLine, False)
        End If
        'Get the Junction lines for the Animate VR
        GetInputLine("AnimateJunctionLines", TransGroup, inLine, ErrLocation)
        If TransGroup = 0 And retCode Then
            Exit Sub
        End If
        If TransGroup > 0 Then
            LocalVRDataUDT.AnimateJunctionLines = CInteger(inLine, False)
        End If

        GetInputLine("VRBackColor", TransGroup, inLine, ErrLocation)
        If TransGroup = 0 And retCode Then
            Exit Sub
        End If
        If TransGroup > 0 Then
            ' -1 or non-numeric text gives Color.Empty. Any other number is an OLE colour, with
            ' red in the low byte, so 255 becomes pure red.
            If IsNumeric(inLine) Then
                If CInt(inLine) = -1 Then
                    LocalVRDataUDT.VRBackColor = Color.Empty
                Else
                    LocalVRDataUDT.VRBackColor = ColorTranslator.FromOle(CInt(inLine))
                End If
            Else
                LocalVRDataUDT.VRBackColor = Color.Empty
            End If
        End If
        'Get whether the animation uses an inverted scale
        GetInputLine("AnimateUseInvertedScale", TransGroup, inLine, ErrLocation)
        If TransGroup = 0 And retCode Then
            Exit Sub
        End If
        If TransGroup > 0 Then
            LocalVRDataUDT.AnimateUseInvertedScale = CBoolean(inLine)
        End If

        ' Not is bitwise on an Integer, so ErrLocation is cleared for every retCode except -1,
        ' because Not -1 is 0.
        If Not retCode Then ErrLocation = ""
    End Sub

End Module
