Option Strict Off
Option Explicit On
Friend Class FilePathObj
    'The following is a wrapper class for file paths and associated file names.
    'When used to set up a file path, various strings containing the path can be 
    'accessed using the public methods below. When used to store a current file path 
    'from which to load or save a file, the current path and file name can be accessed
    'using the public methods listed below.
    Friend FileKeyWord As String
    Friend FileName As String
    Friend DefaultPath As String
    Friend FullPathString As String
    Private mvarCurrentPath As String 'indicates the full text current path string where the file exists.
    Private mvarPathIndex As Integer 'index number of path where file was found
    Friend ReadOnly Property CurrentPath() As String
        Get
            'Used to get the current path string, trimmed of any spaces.
            'The path does not include the file name.
            'If the path ends in the character "\", that is assumed because
            'the FileNameAndPrt property is set up with a "\" between path and file.
            CurrentPath = mvarCurrentPath.Trim
        End Get
    End Property

    Friend ReadOnly Property FileNameAndPath() As String
        Get
            'Returns the file name and the path, assuming that they are setup 
            'properly in variables path and FileName.
            'If the path ends in the character "\", that is assumed because
            'the FileNameAndPrt property is set up with a "\" between path and file.
            If String.IsNullOrEmpty(mvarCurrentPath) Then
                FileNameAndPath = FileName
            ElseIf mvarCurrentPath.Substring(mvarCurrentPath.Length - 1) = "\" Then
                FileNameAndPath = mvarCurrentPath & FileName.Trim
            Else
                FileNameAndPath = mvarCurrentPath & "\" & FileName.Trim
            End If
        End Get
    End Property

    Friend ReadOnly Property NumPaths() As Integer
        Get
            'Returns the number of paths in the setup strings
            If EXE_Mode Then
                On Error Resume Next
            End If
            Dim NumFound, CommaNum As Integer
            NumFound = 0
            CommaNum = 0
            'finds the next comma in the string
            While CommaNum < FullPathString.Length
                ' Counts comma-separated entries, for example "C:\A,D:\B,.\C" gives 3. An
                ' empty string gives 0, and a trailing comma adds no entry, so "C:\A," gives
                ' 1.
                CommaNum = FullPathString.IndexOf(",", CommaNum)
                NumFound = NumFound + 1
                If CommaNum = -1 Then
                    CommaNum = FullPathString.Length
                Else
                    CommaNum = CommaNum + 1
                End If
            End While
            'Returns the number of paths in the setup strings
            NumPaths = NumFound
        End Get
    End Property

    Friend ReadOnly Property PathIndex() As Integer
        Get
            PathIndex = mvarPathIndex
        End Get
    End Property
    Friend Function FindPathToFile(Optional ByRef StartingIndex As Integer = 1, Optional ByRef AllowNonExistentFile As Boolean = False) As Integer
        'Run through the list of paths specified in FullPathString until there are no more paths specified.
        'Then the default path is checked.
        'Inputs:    StartingIndex specifies the path index to start at. Normally 1.
        '           AllowNonExistentFile - if true when checking paths that exist
        '           but the target file does not, return the path index if the path exists.
        'Return:    The file path index into the call to SetUpPathobject that contains the file.
        '           -1 if no path and file specified.
        Dim TestPath, FilePathName As String
        Dim PathFound As Integer
        Dim OldCurDirString As String
        If FullPathString = "" Then
            PathFound = -1
            If DebugTokens And DebugFileNum > 0 Then PrintLine(DebugFileNum, "  No path specified, using default")
        Else
            PathFound = StartingIndex - 1
            Do
                PathFound = PathFound + 1
                TestPath = GetPath(PathFound)
                If TestPath = "" Then
                    'no more paths to check
                    PathFound = -1
                    If DebugTokens And DebugFileNum > 0 Then
                        PrintLine(DebugFileNum, "  POTempIndex = " & CStr(PathFound))
                        PrintLine(DebugFileNum, "  No more paths specified")
                    End If
                Else
                    ' The candidate name is built only when FileName has text. FullPathString
                    ' supplies the folders, and FileName is appended to each.
                    If Not EmptyString(FileName) Then
                        If TestPath.Substring(TestPath.Length - 1) = "\" Then
                            FilePathName = TestPath & FileName
                        Else
                            FilePathName = TestPath & "\" & FileName
                        End If
                    End If
                    ' A file found in a listed folder ends the search at once. Later folders
                    ' and the default folder are not checked.
                    If FileExists(FilePathName) Then
                        'Found it.
                        If DebugTokens And DebugFileNum > 0 Then
                            PrintLine(DebugFileNum, "  POTempIndex = " & CStr(PathFound))
                            PrintLine(DebugFileNum, "  POCheckPath = " & TestPath)
                            PrintLine(DebugFileNum, "  Path OK     = " & FilePathName)
                        End If
                        Exit Do
                    ElseIf AllowNonExistentFile Then
                        OldCurDirString = CurDir()
                        Try
                            ' The folder is tested by making it the process current directory
                            ' and switching straight back. If the folder is missing, the first
                            ' assignment throws, so the current directory is never changed on
                            ' that branch.
                            System.Environment.CurrentDirectory = TestPath
                            System.Environment.CurrentDirectory = OldCurDirString
                            If DebugTokens And DebugFileNum > 0 Then
                                PrintLine(DebugFileNum, "  POTempIndex = " & CStr(PathFound))
                                PrintLine(DebugFileNum, "  POCheckPath exists, file will be created as needed.")
                                PrintLine(DebugFileNum, "  POCheckPath = " & TestPath)
                                PrintLine(DebugFileNum, "  Path OK     = " & FilePathName)
                            End If
                            'If the test path exists and the file might be created, exit the while loop.
                            Exit Do
                        Catch ex As Exception
                            If DebugTokens And DebugFileNum > 0 Then
                                PrintLine(DebugFileNum, "  POTempIndex = " & CStr(PathFound))
                                PrintLine(DebugFileNum, "  POCheckPath does not exist to allow non-existent file creation.")
                                PrintLine(DebugFileNum, "  POCheckPath = " & TestPath)
                                PrintLine(DebugFileNum, "  Path not found: " & FilePathName)
                            End If
                            'no exit here. Either keep going to next path if there is one
                            'or, at the end, use the default path.
                        End Try
                    Else
                        'Did not find it.
                        If DebugTokens And DebugFileNum > 0 Then
                            PrintLine(DebugFileNum, "  POTempIndex = " & CStr(PathFound))
                            PrintLine(DebugFileNum, "  POCheckPath = " & TestPath)
                            PrintLine(DebugFileNum, "  Path not found: " & FilePathName)
                            PrintLine(DebugFileNum, "  File Found  = No")
                        End If
                    End If
                End If
            Loop While PathFound > 0
        End If
        ' The default folder is tried only when the list is empty or used up. It is not
        ' checked with AllowNonExistentFile, so here the file itself must exist.
        If PathFound < 0 Then
            If DefaultPath.Substring(DefaultPath.Length - 1) = "\" Then
                FilePathName = DefaultPath & FileName
            Else
                FilePathName = DefaultPath & "\" & FileName
            End If
            If FileExists(FilePathName) Then
                'Found it.
                TestPath = DefaultPath
                PathFound = 0
                If DebugTokens And DebugFileNum > 0 Then
                    PrintLine(DebugFileNum, "  POTempIndex = " & CStr(PathFound))
                    PrintLine(DebugFileNum, "  POCheckPath = " & TestPath)
                    PrintLine(DebugFileNum, "  Def Path OK = " & FilePathName)
                End If
            Else
                'Did not find it.
                If DebugTokens And DebugFileNum > 0 Then
                    PrintLine(DebugFileNum, "  POTempIndex = " & CStr(PathFound))
                    PrintLine(DebugFileNum, "  POCheckPath = " & TestPath)
                    PrintLine(DebugFileNum, "  Def Path not found: " & FilePathName)
                End If
            End If
        End If
        'If file not found in any path but exists in the default path, PathFound = 0
        'If file not found in a path in the list, PathFound is < 0
        'If file found in a path, PathFound is the path index where the file is found.
        If PathFound >= 0 Then
            'path where found for read, path where going to save to otherwise
            mvarCurrentPath = TestPath
            ' When AllowNonExistentFile took the folder, this records where the file will be
            ' written, not where it was read from.
            mvarPathIndex = PathFound
        ElseIf PathFound = -1 Then
            mvarPathIndex = PathFound
        End If
        FindPathToFile = PathFound
    End Function
    Private Function GetPath(ByRef PathNum As Integer) As String
        'This retrieves a path from the list of paths in the object  
        Dim FirstComma As Integer
        Dim LastComma As Integer
        Dim PathCounter As Integer
        Dim PathSub As String
        If EXE_Mode Then
            On Error Resume Next
        End If
        'Gets the PathNum path from the FullPathString string; returns "" if not present
        'First make sure there is something there.
        If FullPathString = "" Then
            GetPath = ""
        Else
            ' PathNum is 1-based. A value of 0 or less assigns nothing, so the result is
            ' Nothing, which the caller's test against "" treats as the end of the list.
            If PathNum > 0 Then
                'gets the desired substring
                LastComma = 0 - 2
                ' Skips PathNum - 1 commas. For "C:\A,.\B,D:\C" and PathNum = 3, this stops on
                ' the second comma at index 8, so the path starts at 9.
                For PathCounter = 1 To PathNum - 1
                    'after skipping past all the paths between the beginning and
                    'the one wanted, all done.
                    If LastComma >= FullPathString.Length Or LastComma = -1 Then
                        GetPath = ""
                        Return GetPath
                    End If
                    If LastComma = -2 Then
                        LastComma = 0
                    Else
                        LastComma = LastComma + 1
                    End If
                    LastComma = FullPathString.IndexOf(",", LastComma)
                Next
                If LastComma = -1 Then
                    'No last comma found, done.
                    GetPath = ""
                Else
                    If LastComma = -2 Then
                        'first comma found is at index beginning of the specification
                        FirstComma = 0
                    Else
                        'first comma found is at index after last comma.
                        FirstComma = LastComma + 1
                    End If
                    'If comma search starts past the end of the string, done.
                    If FirstComma + 1 > FullPathString.Length Then
                        GetPath = ""
                        Return GetPath
                    End If
                    'Now if we got to a path, returns the desired path.
                    'Find the next comma or get the whole remainder.
                    LastComma = FullPathString.IndexOf(",", FirstComma + 1)
                    If LastComma <= 0 Then LastComma = FullPathString.Length
                    PathSub = FullPathString.Substring(FirstComma, LastComma - FirstComma).Trim
                    ' A path starting with "." is made relative to the application folder. For
                    ' example, ".\Data" becomes the application folder & "\.\Data".
                    If PathSub.Substring(0, 1) = "." Then PathSub = My.Application.Info.DirectoryPath & "\" & PathSub
                    GetPath = PathSub
                End If
            End If
        End If
    End Function
    Friend Sub SetUpPathObj(ByRef FileKey As String, ByRef FileNm As String, ByRef DefPath As String)
        'Sets up the path.
        'NOTE - this means the path to the file, NOT including the file name.
        FileKeyWord = FileKey
        FileName = FileNm
        DefaultPath = DefPath
        'setup current path as default path with index 0
        mvarCurrentPath = DefaultPath
        mvarPathIndex = 0
    End Sub
    Private Sub Class_Initialize_Renamed()
        mvarCurrentPath = ""
        ' -1 means no path has been resolved yet. DebugFileNum 0 keeps every debug PrintLine
        ' off, since they all require DebugFileNum > 0.
        mvarPathIndex = -1
        DebugFileNum = 0
    End Sub
    Friend Sub New()
        Class_Initialize_Renamed()
    End Sub
    Friend DebugFileNum As Integer
    Friend Enum pathtypeEnum As Integer
        pathtypeToken = 0
        pathtypeUserData
        pathtypeDBLib
        pathtypeLocalDBConnect
        pathtypeInternalDB
        pathtypeINIFile
        pathtypeCustomTB
        pathtypeAppNetKey
        pathtypeChemPakNetKey
        pathtypeChemPakData
        pathtypeChemPak
        pathtypeOldINIFile
        pathtypeInternalTB
        pathtypeEXE
        pathtypeCrypKey_DEAD
        pathtypeUsageLog
        pathtypeOldUserDB
        pathtypeJalbeliaDLL
        pathtypeExampleFiles
        pathtypeRefpropData
        ''' <summary>
        ''' pathtypeMax must stay equal to the last member. Members run consecutively from 0, so
        ''' inserting one shifts every value after it.
        ''' </summary>
        pathtypeMax = pathtypeRefpropData
    End Enum
End Class

Partial Module FileIO_Mod

#Region "FileIO Code Base Classes"
    Partial Friend Class XMLStringWriter
        ''' <summary>
        ''' The working string buffer.
        ''' </summary>
        Public Contents As New System.Text.StringBuilder

        ''' <summary>
        ''' Initializes a new instance of the <see cref="XMLStringWriter"/> class.
        ''' </summary>
        Public Sub New()
            Contents.AppendLine("<?xml version=""1.0"" encoding=""utf-8"" ?>")
            UnclosedElements = New Stack(Of String)
        End Sub

        ''' <summary>
        ''' Adds an XML element with inner data to the string.
        ''' </summary>
        ''' <param name="elementName">Name of the XML element.</param>
        ''' <param name="elementInnerData">Data inside element.</param>
        ''' <param name="Attributes">Optional: Attributes stored in Dictionary(element, value).</param>
        Public Sub AddFullElement(elementName As String, elementInnerData As String, Optional Attributes As Dictionary(Of String, String) = Nothing)
            ' The whole element goes on one line. The closing tag is not indented, and the
            ' line ends after it.
            BeginElement(elementName, False, Attributes)
            AddInnerDataToMostRecentOpenedElement(elementInnerData, False)
            EndElement(False)
        End Sub

        ''' <summary>
        ''' Adds an unclosed XML element to the string.
        ''' </summary>
        ''' <param name="elementName">Name of the XML element.</param>
        ''' <param name="NewLine">Optional: Use a create a new line or continue on the existing one. Defaults to True if unspecified.</param>
        ''' <param name="Attributes">Optional: Attributes stored in Dictionary(element, value).</param>
        Public Sub BeginElement(elementName As String, Optional NewLine As Boolean = True, Optional Attributes As Dictionary(Of String, String) = Nothing)
            ' The indent is taken before the push, so the root element has none and each open
            ' ancestor adds two spaces. Inside two open elements the tag starts with 4 spaces.
            Dim stringsub As String = Space(UnclosedElements.Count * 2) + "<" + elementName
            UnclosedElements.Push(elementName)
            If Attributes IsNot Nothing Then
                For Each pair In Attributes
                    stringsub += " " + pair.Key + "=""" + System.Security.SecurityElement.Escape(pair.Value) + """"
                Next
            End If
            stringsub += ">"

            If NewLine Then
                Contents.AppendLine(stringsub)
            Else
                Contents.Append(stringsub)
            End If
        End Sub

        ''' <summary>
        ''' Adds inner data to an unclosed element.
        ''' </summary>
        ''' <param name="elementInnerData">Data inside element.</param>
        ''' <param name="NewLine">Optional: Use a create a new line or continue on the existing one. Defaults to True if unspecified.</param>
        Public Sub AddInnerDataToMostRecentOpenedElement(elementInnerData As String, Optional NewLine As Boolean = True)
            If NewLine Then
                Contents.AppendLine(System.Security.SecurityElement.Escape(elementInnerData))
            Else
                Contents.Append(System.Security.SecurityElement.Escape(elementInnerData))
            End If
        End Sub

        ''' <summary>
        ''' Closes an element.
        ''' </summary>
        ''' <param name="NewLine">Optional: Use a create a new line or continue on the existing one. Defaults to True if unspecified.</param>
        Public Sub EndElement(Optional NewLine As Boolean = True)
            ' With nothing open, a message goes to the console and the buffer is left
            ' unchanged.
            If UnclosedElements.Count < 1 Then
                Console.WriteLine("Error: No elements are unclosed.")
            Else
                ' Both branches end the line. NewLine only decides whether the closing tag is
                ' indented or follows the inner data on the same line.
                If NewLine Then
                    ' The depth is read before Pop in this expression, so the closing tag gets
                    ' the same indent as its opening tag.
                    Contents.AppendLine(Space(2 * (UnclosedElements.Count - 1)) + "</" + UnclosedElements.Pop + ">")
                Else
                    Contents.AppendLine("</" + UnclosedElements.Pop + ">")
                End If
            End If
        End Sub

        ''' <summary>
        ''' Close all opened elements.
        ''' </summary>
        Public Sub CloseAllOpenedElements()
            If UnclosedElements.Count > 0 Then
                While UnclosedElements.Count <> 0
                    EndElement()
                End While
            End If
        End Sub

        ''' <summary>
        ''' Compiles the <see cref="XMLStringWriter"/> into a string.
        ''' </summary>
        ''' <returns>The <see cref="XMLStringWriter"/> as a string.</returns>
        Public Overrides Function ToString() As String
            ' ToString changes the writer. It closes all open elements.
            CloseAllOpenedElements()
            ' Inner data and attribute values are escaped as they are added. Text must be
            ' passed in raw: "&lt;" would come out as "&amp;lt;".
            Return Contents.ToString
        End Function
    End Class

    Friend Class APIGetInfo
        Friend ObjectInfo As APIObjectInfo
        Friend ParamInfo As APIParameterInfo
        Public Sub New()
        End Sub
        Public Sub New(ByVal ObjType As AFTAPI.ObjectType, OutputGroup As ComponentData.OutputParamGroupEnum, ByVal ObjTag As Integer, OutputParam As Integer, Optional ReturnUnits As String = "None")
            ObjectInfo = New APIObjectInfo(ObjType, ObjTag)
            ParamInfo = New APIParameterInfo(OutputParam, OutputGroup)
            ParamInfo.ReturnUnits = ReturnUnits
        End Sub
        Public Sub New(ByVal ObjType As AFTAPI.ObjectType, OutputGroup As ComponentData.OutputParamGroupEnum, ByVal PipeTag As Integer, ByVal PipeSection As Integer, ByVal TimeStep As Integer, ByVal OutputParam As Integer, Optional ReturnUnits As String = "None")
            ' This constructor always builds a pipe target with a section, whatever ObjType
            ' holds.
            ObjectInfo = New APIObjectInfo(PipeTag, PipeSection)
            ParamInfo = New APIParameterInfo(OutputParam, TimeStep, OutputGroup)
            ParamInfo.ReturnUnits = ReturnUnits
        End Sub
        Public Sub New(ByVal ObjTag As Integer, InputParam As ComponentData.ChangeCodeEnum, Optional ReturnUnits As String = "None")
            ' Input-parameter lookups always target a junction, because the single-tag
            ' APIObjectInfo constructor fixes the type.
            ObjectInfo = New APIObjectInfo(ObjTag)
            ParamInfo = New APIParameterInfo(InputParam)
            ParamInfo.ReturnUnits = ReturnUnits
        End Sub
    End Class

    Friend Class APISetInfo
        Friend SetType As AFTAPI.SetType
        Friend ParamPreviousValue As Object
        Friend UserValue As Object
        ''' <summary>
        ''' Unless set otherwise, a change is treated as "set equal to" the user value.
        ''' </summary>
        Friend ChangeCodeEquivalentID As ComponentData.ChangeCodeEnum = ComponentData.ChangeCodeEnum.chngSetEqualTo
        Friend ObjectInfo As APIObjectInfo
        Friend ParamInfo As APIParameterInfo
        Public Sub New()
        End Sub
        Public Sub New(ByVal ObjTag As Integer, ChangeParamIn As ComponentData.ChangeParamsEnum, SetTypeIn As AFTAPI.SetType, UserValueIn As Object, Optional UserUnitsIn As String = Nothing)
            SetType = SetTypeIn
            UserValue = UserValueIn
            ObjectInfo = New APIObjectInfo(ObjTag)
            ParamInfo = New APIParameterInfo(ChangeParamIn)
            ' When no units are given, ReturnUnits becomes Nothing and overrides the "None"
            ' set by Initialize. This differs from APIGetInfo, where omitted units give
            ' "None".
            ParamInfo.ReturnUnits = UserUnitsIn
        End Sub

    End Class
    Friend Class APISetRawDataInfo
        Friend ParamPreviousValue As Object
        Friend TransientEventNum As AFTAPI.TransientEventNum
        Friend UserValue As Object
        Friend ObjectInfo As APIObjectInfo
        Friend Row As Integer
        Friend Col As Integer
        Public Sub New()
        End Sub
        Public Sub New(ByVal ObjTag As Integer, ByVal TransientEvent As AFTAPI.TransientEventNum, RowIn As Integer, ColIn As Integer, UserValueIn As String)
            UserValue = UserValueIn
            TransientEventNum = TransientEvent
            Row = RowIn
            Col = ColIn
            ' Raw data is always addressed to a junction by tag. The value is kept as the
            ' string passed in.
            ObjectInfo = New APIObjectInfo(ObjTag)
        End Sub
    End Class
    Friend Class APIObjectInfo
        Friend Type As AFTAPI.ObjectType
        Friend JctType As JunctionTypeEnum
        Friend Tag As Integer
        Friend PipeSection As Integer
        Friend Index As Integer
        Friend Name As String
        Friend ObjError As String
        Public Sub New(TypeIn As AFTAPI.ObjectType, TagIn As Integer)
            Type = TypeIn
            ' A value of -1 in JctType and Index, and "None" in ObjError, mark "not yet
            ' resolved" and "no error". PipeSection stays 0 unless the pipe constructor is
            ' used.
            JctType = -1

            Tag = TagIn
            Index = -1
            Name = ""
            ObjError = "None"
        End Sub
        Public Sub New(ByVal TagIn As Integer, ByVal SectionIn As Integer)
            Type = AFTAPI.ObjectType.Pipe
            JctType = -1
            Tag = TagIn
            PipeSection = SectionIn
            Index = -1
            Name = ""
            ObjError = "None"
        End Sub
        Public Sub New(TagIn As Integer)
            Type = AFTAPI.ObjectType.Junction
            JctType = -1
            Tag = TagIn
            Index = -1
            Name = ""
            ObjError = "None"
        End Sub
    End Class
    Friend Class APIParameterInfo
        Friend Name As String
        Friend DataType As String
        Friend Value As String
        Friend ReturnUnits As String
        Friend TimeStep As Integer
        Friend ParamError As String
        Friend UnitFamily As Integer
        Friend StrongDataType As Type
        Friend MaxValue As Single
        Friend MaxPipeSection As Integer
        Friend MaxTime As Single
        Friend MinValue As Single
        Friend MinPipeSection As Integer
        Friend MinTime As Single
        ''' <summary>
        ''' Each constructor sets only the ID that fits its use. The other IDs keep -1 as the
        ''' "not used" marker.
        ''' </summary>
        Friend ChangeParamEquivalentID As ComponentData.ChangeParamsEnum = -1
        Friend OutputGroup As ComponentData.OutputParamGroupEnum = -1
        Friend OutputParamEquivalentID As Integer = -1
        Public Sub New(ChangeParam As ComponentData.ChangeParamsEnum)
            ChangeParamEquivalentID = ChangeParam
            Initialize()
        End Sub
        Public Sub New(OutputParam As Integer, OutputGroupIn As ComponentData.OutputParamGroupEnum)
            OutputParamEquivalentID = OutputParam
            OutputGroup = OutputGroupIn
            Initialize()
        End Sub
        Public Sub New(OutputParam As Integer, TimeStepIn As Integer, OutputGroupIn As ComponentData.OutputParamGroupEnum)
            ' Initialize must run first here, because it resets TimeStep to -1 and would
            ' otherwise wipe the time step passed in. The other constructors can call it last
            ' since it leaves the ID fields alone.
            Initialize()
            OutputParamEquivalentID = OutputParam
            OutputGroup = OutputGroupIn
            TimeStep = TimeStepIn
        End Sub
        Private Sub Initialize()
            Name = ""
            DataType = ""
            Value = ""
            ReturnUnits = "None"
            TimeStep = -1
            ParamError = "None"
        End Sub
    End Class
#End Region

    Friend Enum SaveStateEnum
        ''' <summary>
        ''' Numbering starts at 1, so a field left at its default of 0 matches no state. The
        ''' steps run in declared order up to Complete.
        ''' </summary>
        NotInProgress = 1
        Started = 2
        Headers = 3
        Preferences = 4
        Annotations = 5
        Bookmarks = 6
        Groups = 7
        DesignAlertsAndEvents = 8
        Graphs = 9
        GSCData = 10
        ForceData = 11
        HeatExchangerLinks = 12
        ExcelExport = 13
        Layers = 14
        DatabaseConnections = 15
        ScenarioManager = 16
        UserAddLoss = 17
        RawData = 18
        DesignNotebook = 19
        OutputReferences = 20
        Complete = 21
    End Enum
End Module
