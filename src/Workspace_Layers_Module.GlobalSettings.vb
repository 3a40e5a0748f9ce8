Partial Module Workspace_Layers_Module
    Partial Friend Class WorkspaceLayers_GlobalSettings

#Region "Global layer declarations, used to set default values preset options for each layer as they are created"

        ''' <summary>
        ''' Each global text option can be set for a layer, but only to change from the default value or, in some cases,
        ''' to carry a selected global text option over from the parameters panel to the schematic window.  Can probably be satisfied with a HashTable instead
        ''' of a Dictionary, works just as well and uses the userdefined enumerators directly, stored as Objects (but slower).
        ''' </summary>
        Friend TextOptions As New Dictionary(Of textoptEnum, Boolean)

        ''' <summary>number of digits, 2 by default</summary>
        Friend NumDigits As Integer = 2

        ''' <summary>Font used as the default setting for node labels, for which font, font size and style are taken from the user's 
        ''' workspace preferences</summary>
        Friend LabelFont As Drawing.Font
        ''' <summary>Font used as the default setting for titles on layers other than color map, 
        ''' for which font, font style and size 14pt are taken from the user's workspace preferences</summary>
        Friend TitleFont As Drawing.Font
        ''' <summary>Font used as the default setting for legends on layers other than scenario comparison, 
        ''' for which font and style are taken from the user's workspace preferences and size is set to 12pt</summary>
        Friend LegendFont As Drawing.Font
        ''' <summary>Font used as the default setting for graph titles, for which font and style are taken from the user's 
        ''' workspace preferences and size is set to 12pt</summary>
        Friend GraphTitleFont As Drawing.Font
        ''' <summary>Font used as the default setting for graph axis labels, for which font and style are taken from the user's 
        ''' workspace preferences and size is set to 10pt</summary>
        Friend GraphAxesFont As Drawing.Font

        ''' <summary>Global default location for title</summary>
        Friend TitleLocation As New PointF(0, 0)
        ''' <summary>Global default location for legend</summary>
        Friend LegendLocation As New PointF(0, 0)
        ''' <summary>Global default location for the color map legend only</summary>
        Friend ColorMapLegendLocation As New PointF(0, 0)

        ''' <summary>Global default location for animation time label + unit when doing animation from a layer</summary>
        Friend AnimationTimeLabelLocation As New PointF(180, 0)

        ''' <summary>
        ''' The scenario comparison and design alert legend locations are saved and read as fields
        ''' 11 and 12 of the settings record.
        ''' </summary>
        Friend SCLegendLocation As New PointF(0, 0)
        Friend DALegendLocation As New PointF(0, 0)

        ''' <summary>
        ''' These defaults are kept when a saved record has no color fields, that is, fewer than 14
        ''' parts.
        ''' </summary>
        Friend ViolationColor As Color = Color.Fuchsia
        Friend AppliedColor As Color = Color.LimeGreen


#End Region

#Region "Constructors"

        ''' <summary>
        ''' Create a stripped down global text parameter object to use as a global default settings reference
        ''' </summary>
        ''' <remarks>constructor, sets all parametric text settings</remarks>
        Public Sub New()
            ' Fills TextOptions with one entry per textoptEnum value, all False. The parsing
            ' constructor relies on this so that options missing from a record still have a key.
            Dim Option1 As textoptEnum
            For Each Option1 In [Enum].GetValues(GetType(textoptEnum))
                TextOptions.Add(Option1, TextOptionDefaultValue(Option1))
            Next
            ' The label font keeps the workspace font's size. Titles use 14pt, legend and graph
            ' title 12pt, and axes 10pt, all in the workspace family and style.
            LabelFont = New Drawing.Font(WorkspacePref.WkspFont, WorkspacePref.WkspFont.Style)
            TitleFont = New Drawing.Font(WorkspacePref.WkspFont.FontFamily, 14, WorkspacePref.WkspFont.Style)
            LegendFont = New Drawing.Font(WorkspacePref.WkspFont.FontFamily, 12, WorkspacePref.WkspFont.Style)
            GraphTitleFont = New Drawing.Font(WorkspacePref.WkspFont.FontFamily, 12, WorkspacePref.WkspFont.Style)
            GraphAxesFont = New Drawing.Font(WorkspacePref.WkspFont.FontFamily, 10, WorkspacePref.WkspFont.Style)
        End Sub

#End Region

#Region "WorkspaceLayers_GlobalSettings text file management related to layer-specific text parameter settings"

        ''' <summary>
        ''' Each member's value is the index of its field in the "|"-separated record, and
        ''' WriteToFile writes fields in this same order. New fields must be added at the end in
        ''' both places, or older records are read into the wrong settings.
        ''' </summary>
        Private Enum DataField
            NumDigits
            TextOptions
            LabelFont
            TitleFont
            LegendFont
            TitleLocation
            LegendLocation
            ColorMapLegendLocation
            AnimationTimeLabelLocation
            GrTitleFont
            GrAxesFont
            SCLegendLocation
            DALegendLocation
            ViolatedColor
            AppliedColor
        End Enum

        ''' <summary>
        ''' parse the string to build into the global layer settings - global layer preferences (GlobalLayerSettings, begins with the layer ordinal to build a collection of layer preferences, keyed by ordinal
        ''' for each model and read from a file to apply global text options, etc to each layer and store the settings for easy retrieval for future layers
        ''' </summary>
        ''' <param name="BuildStr">string to parse to build this global layer setting object</param>
        Public Sub New(ByVal BuildStr As String)
            ' Runs the default constructor first, so every setting the record lacks keeps its
            ' default.
            Me.New
            ' Expects only the text after the "GlobalLayerSettings=" qualifier that WriteToFile
            ' puts in front. If the qualifier is left on, CInt on field 0 fails. Fields 0–6 are
            ' required, and later fields are read only when present.
            Dim Parts() As String = BuildStr.Split("|"c)
            'temporarily use the values from the file until more settings are made default
            NumDigits = CInt(Parts(DataField.NumDigits))
            Dim TempTextOptions() As String = Parts(DataField.TextOptions).Split(","c)
            ' Option j is stored under enum value j. This matches WriteToFile's GetValues order
            ' only while textoptEnum runs 0, 1, 2… without gaps. A record with fewer options
            ' leaves the rest at their defaults.
            For j As Integer = 0 To TempTextOptions.Length - 1
                TextOptions(CType(j, textoptEnum)) = CBool(TempTextOptions(j))
            Next
            Dim TempFonts() As String = Parts(DataField.LabelFont).Split(","c)
            ' Each font field is "name,size,style", with style as the integer FontStyle flags. For
            ' example, "Arial,12,1" is bold 12pt.
            LabelFont = New Drawing.Font(TempFonts(0), CSingle(TempFonts(1), True, False), CType(CInt(TempFonts(2)), FontStyle))
            TempFonts = Parts(DataField.TitleFont).Split(","c)
            TitleFont = New Drawing.Font(TempFonts(0), CSingle(TempFonts(1), True, False), CType(CInt(TempFonts(2)), FontStyle))
            TempFonts = Parts(DataField.LegendFont).Split(","c)
            LegendFont = New Drawing.Font(TempFonts(0), CSingle(TempFonts(1), True, False), CType(CInt(TempFonts(2)), FontStyle))
            Dim TempLocation As String() = Parts(DataField.TitleLocation).Split(","c)
            TitleLocation = New PointF(CSingle(TempLocation(0), True, False), CSingle(TempLocation(1), True, False))
            TempLocation = Parts(DataField.LegendLocation).Split(","c)
            LegendLocation = New PointF(CSingle(TempLocation(0), True, False), CSingle(TempLocation(1), True, False))

            ' Parts.Length > index means the field exists. A 7-part record stops after
            ' LegendLocation and keeps the default color map legend and animation label locations.
            If Parts.Length > DataField.ColorMapLegendLocation Then
                TempLocation = Parts(DataField.ColorMapLegendLocation).Split(","c)
                ColorMapLegendLocation = New PointF(CSingle(TempLocation(0), True, False), CSingle(TempLocation(1), True, False))
            End If

            If Parts.Length > DataField.AnimationTimeLabelLocation Then
                TempLocation = Parts(DataField.AnimationTimeLabelLocation).Split(","c)
                AnimationTimeLabelLocation = New PointF(CSingle(TempLocation(0), True, False), CSingle(TempLocation(1), True, False))
            End If

            ' Fields 9 to 12 are read as a group on the strength of field 9 alone, so a record
            ' must carry all four or none.
            If Parts.Length > DataField.GrTitleFont Then
                TempFonts = Parts(DataField.GrTitleFont).Split(","c)
                GraphTitleFont = New Drawing.Font(TempFonts(0), CSingle(TempFonts(1), True, False), CType(CInt(TempFonts(2)), FontStyle))
                TempFonts = Parts(DataField.GrAxesFont).Split(","c)
                GraphAxesFont = New Drawing.Font(TempFonts(0), CSingle(TempFonts(1), True, False), CType(CInt(TempFonts(2)), FontStyle))

                TempLocation = Parts(DataField.SCLegendLocation).Split(","c)
                SCLegendLocation = New PointF(CSingle(TempLocation(0), True, False), CSingle(TempLocation(1), True, False))
                TempLocation = Parts(DataField.DALegendLocation).Split(","c)
                DALegendLocation = New PointF(CSingle(TempLocation(0), True, False), CSingle(TempLocation(1), True, False))
            End If
            ' Both colors are stored as OLE color integers and are read together whenever field 13
            ' is present.
            If Parts.Length > DataField.ViolatedColor Then
                ViolationColor = ColorTranslator.FromOle(CInt(Parts(DataField.ViolatedColor)))
                AppliedColor = ColorTranslator.FromOle(CInt(Parts(DataField.AppliedColor)))

            End If
        End Sub

        ''' <summary>
        ''' Writes one line holding all 15 fields in DataField order, prefixed with the qualifier
        ''' that the parsing constructor expects to have been removed.
        ''' </summary>
        Friend Sub WriteToFile(ByVal sb As System.Text.StringBuilder)
            Dim GlobalLayerPrefsStr As String = "GlobalLayerSettings="  'qualifier used in import wizard to distinguish from layer specific settings (typically 1-based)
            GlobalLayerPrefsStr &= NumDigits & "|"
            Dim IsFirstTextOption As Boolean = True
            ' Options are written comma-separated in GetValues order, and the parser reads them
            ' back by position.
            For Each PrefOption As textoptEnum In [Enum].GetValues(GetType(textoptEnum))
                If Not IsFirstTextOption Then GlobalLayerPrefsStr &= ","
                GlobalLayerPrefsStr &= CBooleanWrite(TextOptions(PrefOption))
                IsFirstTextOption = False
            Next

            ' The label, title and legend fonts fill fields 2–4 in that order. The graph fonts
            ' come after the four locations, as fields 9–10.
            Dim LocalFonts As New List(Of Drawing.Font) From {LabelFont, TitleFont, LegendFont}
            For Each TextFont As Drawing.Font In LocalFonts
                With TextFont
                    GlobalLayerPrefsStr &= "|" & .Name & "," & CDecimalWrite(CStr(.Size)) & "," & CInt(.Style)
                End With
            Next
            GlobalLayerPrefsStr &= "|" & CDecimalWrite(CStr(TitleLocation.X)) & "," & CDecimalWrite(CStr(TitleLocation.Y))
            GlobalLayerPrefsStr &= "|" & CDecimalWrite(CStr(LegendLocation.X)) & "," & CDecimalWrite(CStr(LegendLocation.Y))
            GlobalLayerPrefsStr &= "|" & CDecimalWrite(CStr(ColorMapLegendLocation.X)) & "," & CDecimalWrite(CStr(ColorMapLegendLocation.Y))
            GlobalLayerPrefsStr &= "|" & CDecimalWrite(CStr(AnimationTimeLabelLocation.X)) & "," & CDecimalWrite(CStr(AnimationTimeLabelLocation.Y))

            LocalFonts = New List(Of Drawing.Font) From {GraphTitleFont, GraphAxesFont}
            For Each GraphFont As Drawing.Font In LocalFonts
                With GraphFont
                    GlobalLayerPrefsStr &= "|" & .Name & "," & CDecimalWrite(CStr(.Size)) & "," & CInt(.Style)
                End With
            Next
            GlobalLayerPrefsStr &= "|" & CDecimalWrite(CStr(SCLegendLocation.X)) & "," & CDecimalWrite(CStr(SCLegendLocation.Y))
            GlobalLayerPrefsStr &= "|" & CDecimalWrite(CStr(DALegendLocation.X)) & "," & CDecimalWrite(CStr(DALegendLocation.Y))

            ' ToOle gives an integer, matching the CInt read in the parsing constructor.
            GlobalLayerPrefsStr &= "|" & CDecimalWrite(CStr(ColorTranslator.ToOle(ViolationColor)))
            GlobalLayerPrefsStr &= "|" & CDecimalWrite(CStr(ColorTranslator.ToOle(AppliedColor)))

            sb.AppendLine(GlobalLayerPrefsStr)
        End Sub

        ''' <summary>
        ''' Every text option defaults to False.
        ''' </summary>
        Private Function TextOptionDefaultValue(ByVal TextOption As textoptEnum) As Boolean
            Dim res As Boolean
            Select Case TextOption
                Case Else : res = False
            End Select
            Return res
        End Function

#End Region

        ''' <summary>copy the parameters from the other layer class object to the current one</summary>
        ''' <param name="OtherGlobalSettings">the global layer settings to copy from, like a recipt</param>
        ''' <remarks>copy from the given recipt, ship to the current container</remarks>
        Public Sub CopyMeFrom(ByVal OtherGlobalSettings As WorkspaceLayers_GlobalSettings)
            ' Copies digits, text options, fonts and colors. No location is copied, so all
            ' locations keep this object's values. The fonts become shared references to the other
            ' object's Font instances, not new copies.
            With OtherGlobalSettings
                NumDigits = .NumDigits
                ' Indexes options by 0 to Count-1 cast to textoptEnum, which assumes the enum
                ' values run contiguously from 0.
                For i As Integer = 0 To TextOptions.Count - 1
                    TextOptions(CType(i, textoptEnum)) = .TextOptions(CType(i, textoptEnum))
                Next
                LabelFont = .LabelFont
                TitleFont = .TitleFont
                LegendFont = .LegendFont
                GraphTitleFont = .GraphTitleFont
                GraphAxesFont = .GraphAxesFont

                ViolationColor = .ViolationColor
                AppliedColor = .AppliedColor
            End With
        End Sub

    End Class
End Module
