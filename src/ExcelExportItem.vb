''' <summary>
''' Holds the settings for one item exported to an Excel sheet: its source object, parameter, units,
''' target sheet and cell range, header, units and comments options, and time window. BuildData
''' writes sixteen of these properties as one comma-separated line, and ParseData reads the same
''' sixteen back in the same order. Changing a field in one method therefore needs the matching
''' change in the other. ObjectText, UnitKey, ApplyToExport and CommentsString are not in that line
''' and survive only through CopyMeFrom or direct assignment.
''' </summary>
Friend Class ExcelExportItem

    Friend Property ApplyToExport() As Boolean

    Friend Property ExportItemID As Integer

    Friend Property ExportType As Integer

    Friend Property ObjectText() As String

    Friend Property SourceObjectType As ComponentData.objtypesEnum

    Friend Property ObjectTag As Integer

    Friend Property GraphListName As String

    Friend Property ParameterID As Integer

    Friend Property UnitFamily As Integer

    Friend Property UnitKey As Integer

    Friend Property Units As String

    Friend Property SheetName As String

    Friend Property StartCell As String

    Friend Property EndCell As String

    Friend Property ExcelHeader As Boolean

    Friend Property ExcelUnits As Boolean

    Friend Property ExcelComments As Boolean

    Friend Property CommentsString As String

    Friend Property StartTime As Single = 0
    Friend Property EndTime As Single = 0

    ''' <summary>
    ''' GraphListName starts as "None" rather than Nothing, so a new item still writes a text value
    ''' for that field.
    ''' </summary>
    Friend Sub New()
        Me.GraphListName = "None"
    End Sub

    Friend Sub New(CopyFrom As ExcelExportItem)
        CopyMeFrom(CopyFrom)
    End Sub

    ''' <summary>
    ''' Copies every property, including the four that BuildData leaves out, so a copy keeps them
    ''' where a BuildData and ParseData round trip would lose them.
    ''' </summary>
    Friend Sub CopyMeFrom(CopyFrom As ExcelExportItem)
        Me.ApplyToExport = CopyFrom.ApplyToExport
        Me.ExportItemID = CopyFrom.ExportItemID
        Me.ExportType = CopyFrom.ExportType
        Me.ObjectText = CopyFrom.ObjectText
        Me.SourceObjectType = CopyFrom.SourceObjectType
        Me.ObjectTag = CopyFrom.ObjectTag
        Me.GraphListName = CopyFrom.GraphListName
        Me.ParameterID = CopyFrom.ParameterID
        Me.UnitFamily = CopyFrom.UnitFamily
        Me.UnitKey = CopyFrom.UnitKey
        Me.Units = CopyFrom.Units
        Me.SheetName = CopyFrom.SheetName
        Me.StartCell = CopyFrom.StartCell
        Me.EndCell = CopyFrom.EndCell
        Me.ExcelHeader = CopyFrom.ExcelHeader
        Me.ExcelUnits = CopyFrom.ExcelUnits
        Me.ExcelComments = CopyFrom.ExcelComments
        Me.CommentsString = CopyFrom.CommentsString
        Me.StartTime = CopyFrom.StartTime
        Me.EndTime = CopyFrom.EndTime
    End Sub

    ''' <summary>
    ''' Field order is ID, type, source type, tag, graph list, parameter, units, unit family, sheet,
    ''' start cell, end cell, the three flags, start time and end time.
    ''' </summary>
    Friend Function BuildData() As String

        Dim S As String

        S = CommonNumbers.CDecimalWrite(Me.ExportItemID.ToString)
        S = S & "," & Me.ExportType.ToString
        S = S & "," & CInt(Me.SourceObjectType).ToString
        S = S & "," & Me.ObjectTag.ToString
        ' GraphListName and SheetName go through RemoveFluidComma here and come back through
        ' AddFluidComma in ParseData; the other text fields are written unchanged.
        S = S & "," & CommonStrings.RemoveFluidComma(Me.GraphListName, "", True)
        S = S & "," & Me.ParameterID.ToString
        S = S & "," & Me.Units
        S = S & "," & Me.UnitFamily.ToString
        S = S & "," & CommonStrings.RemoveFluidComma(Me.SheetName, "", True)
        S = S & "," & Me.StartCell
        S = S & "," & Me.EndCell
        ' Flags are written with CBooleanWrite and read back by ParseData as integers, so any
        ' nonzero value becomes True.
        S = S & "," & CommonNumbers.CBooleanWrite(Me.ExcelHeader)
        S = S & "," & CommonNumbers.CBooleanWrite(Me.ExcelUnits)
        S = S & "," & CommonNumbers.CBooleanWrite(Me.ExcelComments)
        S = S & "," & CommonNumbers.CDecimalWrite(Me.StartTime.ToString)
        S = S & "," & CommonNumbers.CDecimalWrite(Me.EndTime.ToString)
        Return S

    End Function

    ''' <summary>
    ''' Pos starts at 1 and, with SepType, is handed to every reader, so each call continues where
    ''' the one before it stopped.
    ''' </summary>
    Friend Function ParseData(ByRef DataString As String) As Integer

        ' In EXE_Mode a runtime error jumps to the next statement, so one bad field does not stop
        ' the fields after it from being read.
        If EXE_Mode Then On Error Resume Next

        Dim ES As String
        Dim SP1 As Single
        Dim ErrVal As Integer
        Dim IP As Integer
        Dim Pos As Integer = 1
        Dim SepType As Integer = 0

        GetIntegerData(DataString, Pos, SepType, IP, ErrVal)
        Me.ExportItemID = IP
        GetIntegerData(DataString, Pos, SepType, IP, ErrVal)
        Me.ExportType = IP
        GetIntegerData(DataString, Pos, SepType, IP, ErrVal)
        ' The integer is assigned straight to the enum property, with no check that it names a
        ' defined member.
        Me.SourceObjectType = IP
        GetIntegerData(DataString, Pos, SepType, IP, ErrVal)
        Me.ObjectTag = IP
        GetStringData(DataString, Pos, SepType, ES, ErrVal, True)
        Me.GraphListName = AddFluidComma(ES, True)
        GetIntegerData(DataString, Pos, SepType, IP, ErrVal)
        Me.ParameterID = IP
        GetStringData(DataString, Pos, SepType, ES, ErrVal, True)
        Me.Units = ES
        GetIntegerData(DataString, Pos, SepType, IP, ErrVal)
        Me.UnitFamily = IP
        GetStringData(DataString, Pos, SepType, ES, ErrVal, True)
        Me.SheetName = AddFluidComma(ES, True)
        GetStringData(DataString, Pos, SepType, ES, ErrVal, True)
        Me.StartCell = ES
        GetStringData(DataString, Pos, SepType, ES, ErrVal, True)
        Me.EndCell = ES
        GetIntegerData(DataString, Pos, SepType, IP, ErrVal)
        Me.ExcelHeader = IP
        GetIntegerData(DataString, Pos, SepType, IP, ErrVal)
        Me.ExcelUnits = IP
        GetIntegerData(DataString, Pos, SepType, IP, ErrVal)
        Me.ExcelComments = IP

        GetSingleData(DataString, Pos, SepType, SP1, ErrVal)
        Me.StartTime = SP1
        GetSingleData(DataString, Pos, SepType, SP1, ErrVal)
        Me.EndTime = SP1

        ' The return value is whatever ErrVal holds after the EndTime read, since every reader is
        ' given the same variable.
        Return ErrVal

    End Function

End Class
