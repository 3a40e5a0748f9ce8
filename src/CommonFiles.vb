Imports Arrow.AdoC
Imports Arrow.Dictionary
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Text
Imports DevExpress.XtraSpreadsheet.Mime

Module CommonFiles
    ''' <summary>
    ''' Never throws: a null or empty name returns at once, and any error from the existence check
    ''' or Kill is caught and dropped, so the file may still exist afterwards.
    ''' </summary>
    Friend Sub DeleteFile(ByRef FileName As String)
        Try
            If String.IsNullOrEmpty(FileName) Then Exit Sub 'If file name is empty, then it deleted before

            'Check if file exists
            If FileExists(FileName) = True Then Kill(FileName)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' This writes text only to a file
    ''' </summary>
    ''' <param name="TextToFile">Text that will be added to the file</param>
    ''' <param name="FilePathName">Full path of file name</param>
    ''' <param name="Overwrite">Only set to true to clear the file of other text</param>
    ''' <remarks></remarks>
    Friend Sub WriteTextToFile(ByRef TextToFile As String, ByRef FilePathName As String, Optional ByRef Overwrite As Boolean = False)
        ' Output mode empties an existing file first and Append adds to the end. Both create the
        ' file if it is missing, and PrintLine ends the text with a line break.
        Dim sFileNum As Integer
        sFileNum = FreeFile()
        If Overwrite = True Then
            FileOpen(sFileNum, FilePathName, OpenMode.Output)
        Else
            FileOpen(sFileNum, FilePathName, OpenMode.Append)
        End If
        PrintLine(sFileNum, TextToFile)
        FileClose(sFileNum)
    End Sub

    ''' <summary>
    ''' This writes all items stored in a list box to a file
    ''' </summary>
    ''' <param name="List1">Listbox Item that contains the data that will be written to file</param>
    ''' <param name="FilePathName">Full path of file name</param>
    ''' <param name="Overwrite">Only set to true to clear the file of other text</param>
    ''' <remarks></remarks>
    Friend Sub WriteListToFile(ByRef List1 As RENVEVIAListBox, ByRef FilePathName As String, Optional ByRef Overwrite As Boolean = False)
        Dim i As Integer
        Dim sFileNum As Integer
        ' One line per item Name, then a blank line, so repeated appends to the same file leave a
        ' blank line between lists.
        sFileNum = FreeFile()
        If Overwrite = True Then
            FileOpen(sFileNum, FilePathName, OpenMode.Output)
        Else
            FileOpen(sFileNum, FilePathName, OpenMode.Append)
        End If
        With List1
            For i = 0 To .RENVEVIAList.Count - 1
                PrintLine(sFileNum, List1.RENVEVIAList.Item(i).Name)
            Next i
        End With
        PrintLine(sFileNum, "")
        FileClose(sFileNum)
    End Sub


    ''' <summary>
    ''' This adds each line of a file to the batch error array
    ''' </summary>
    ''' <param name="TextArray">Not used</param>
    ''' <param name="FilePathName">Full path of file name to be read</param>
    ''' <remarks></remarks>
    Friend Sub WriteFileToText(ByRef TextArray As String, ByRef FilePathName As String)
        Dim sFileNum As Integer
        Dim sFileLine As String

        'Make sure file exists
        If FileExists(FilePathName) = False Then Exit Sub

        sFileNum = FreeFile()
        ' OpenShare.Shared lets the read go ahead while other handles on the same file are open.
        FileOpen(sFileNum, FilePathName, OpenMode.Input, , OpenShare.Shared)
        Do Until EOF(sFileNum)
            sFileLine = LineInput(sFileNum)
            AddStringToBatchErrorArray(sFileLine)
        Loop
        FileClose(sFileNum)
    End Sub

    ''' <summary>
    ''' This checks to see if the file exists; Returns true if it does             
    ''' </summary>
    ''' <param name="FileName"></param>
    ''' <returns> </returns>
    ''' <remarks></remarks>
    Friend Function FileExists(ByVal FileName As String) As Boolean
        ' File.Exists returns False rather than throwing for null, empty or invalid paths and when
        ' access is denied.
        FileExists = System.IO.File.Exists(FileName)
    End Function

    ''' <summary>
    ''' This opens a file
    ''' </summary>
    ''' <param name="FileName">Full path name</param>
    ''' <returns>true if the file is already open, false if it isn't</returns>
    ''' <remarks></remarks>
    Friend Function FileOpen_Renamed(ByVal FileName As String) As Boolean
        Dim FileNum As Integer
        ' Cleared first so an error number left over from earlier code is not read as 55, the
        ' "file already open" code.
        Err.Clear()
        FileName = FileName.Trim
        FileNum = FreeFile()
        On Error Resume Next
        FileOpen(FileNum, FileName, OpenMode.Input, , OpenShare.Shared)
        If Err.Number = 55 Then 'File already open
            FileOpen_Renamed = True
        Else
            FileOpen_Renamed = False
            ' When the file was not already open, the test handle is closed again, so the check
            ' leaves no file number in use.
            FileClose(FileNum)
            Err.Clear()
        End If
    End Function


    ''' <summary>
    ''' This copies lines from a source file to an open target file
    ''' </summary>
    ''' <param name="SourceNum"></param>
    ''' <param name="SourceFileName"></param>
    ''' <param name="TargetFileNum"></param>
    ''' <param name="EndString">Copying stops at a line that starts with this text</param>
    ''' <remarks></remarks>
    Friend Sub CopyFile(ByRef SourceNum As Integer, ByRef SourceFileName As String, ByRef TargetFileNum As Integer, ByRef EndString As String)

        'Inputs changed because when re-creating files, the sub had to open and close files too often

        Dim WorkString As String
        Dim Length As Integer
        Dim LocalSourceNum As Integer

        ' Only in EXE_Mode do errors go to ErrorHandler; otherwise they reach the caller.
        If EXE_Mode = True Then On Error GoTo ErrorHandler

        ' A positive SourceNum is a file the caller already has open. It is left open and
        ' positioned after the last line read, so a later call continues from there.
        If SourceNum > 0 Then
            LocalSourceNum = SourceNum
        Else
            LocalSourceNum = FreeFile()
            FileOpen(LocalSourceNum, SourceFileName, OpenMode.Input, , OpenShare.Shared)
        End If

        ' With an empty EndString every remaining line is copied.
        Length = EndString.Length

        Do Until EOF(LocalSourceNum)
            WorkString = LineInput(LocalSourceNum)
            If Length > 0 Then
                ' The line that starts with EndString is consumed but not written, so the next
                ' call on the same SourceNum starts after it.
                If WorkString.Length >= Length AndAlso WorkString.Substring(0, Length) = EndString Then Exit Do
            End If
            'Puts WorkString into the Foxpro records to be promoted, NOT the file being read
            PrintLine(TargetFileNum, WorkString)
        Loop

        If SourceNum = 0 Then
            ' source file was opened here
            FileClose(LocalSourceNum)
        End If

        Exit Sub

ErrorHandler:
        ' Closes the source number whether it was opened here or passed in by the caller.
        FileClose(LocalSourceNum)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Returns the path from a fully qualified path and file name
    ''' </summary>
    ''' <param name="Path1">Full path consisting of drive and directory and optionally the filename (if it does not have the filename, just end with a \)</param>
    ''' <param name="StripDrive">Strips off the drive letter specification if true it does example: "D:\models "will return "\models\" and "D:\models\test.txt" will return "\models\"         </param>
    ''' <returns>Path that that the file resides in</returns>
    ''' <remarks>Can handle CWD, UNC, Absolute and Relative paths.  Example results: 
    '''c:\simplex.dat input "c:\simplex.dat" returns "\"
    '''"\\server\share\path" returns "\\server\share\" (an UNC path, not really a drive)
    '''"c:" returns "" default to current directory is what should happen
    '''"c:simplex" returns "".
    '''"c:.\"  returns .\"  Should really return current directory, but GetDir might be used to check for existance of a path
    ''' </remarks>
    Friend Function GetDir(ByVal Path1 As String, Optional ByRef StripDrive As Boolean = True) As String
        ' Example with StripDrive False: "C:\Proj\Model.chm" gives "C:\Proj" and "C:\Model.chm"
        ' gives "C:". The result has no trailing backslash.
        Dim DriveLen As Integer
        Dim Slash As Integer

        ' DriveLen is the prefix length handed to RightX: 2 for a drive letter, the index of the
        ' backslash after the share name for a UNC path, and 0 otherwise.
        If StripDrive Then
            ' check for drive?
            If Path1.IndexOf(":", 1) > 0 Then
                ' appears to be fully qualified  len = 2 for "c:"
                DriveLen = 2
            ElseIf path1.substring(0, 2) = "\\" Then
                ' should be UNC path "\\server\share\path.ext"
                Slash = Path1.IndexOf("\", 2)
                If Slash = -1 Then
                    ' something wrong
                    DriveLen = 0
                Else
                    DriveLen = Path1.IndexOf("\", Slash + 1)
                    If DriveLen = -1 Then
                        ' just in case someone passes a bad value.
                        DriveLen = Slash
                    End If
                End If
            ElseIf Path1.substring(0, 2) = ".\" Or Path1.substring(0, 2) = ".." Or path1.substring(0, 1) = "\" Then
                ' relative path
                DriveLen = 0
            Else
                DriveLen = 0
            End If
            Path1 = RightX(Path1, DriveLen)
        End If
        ' find the last \
        If Path1.Substring(Path1.Length - 1, 1) = "\" Or Path1.Substring(Path1.Length - 1, 1) = IO.Path.DirectorySeparatorChar Then
            ' A trailing backslash is dropped first, so a folder path yields its parent:
            ' "C:\Proj\Sub\" gives "C:\Proj".
            Path1 = Path1.Substring(0, Path1.Length - 1)
        End If
        Slash = Path1.Length - 1
        ' The system's own separator (a path the system hands back) splits as "\" does.
        Do While Path1.Substring(Slash, 1) <> "\" And Path1.Substring(Slash, 1) <> IO.Path.DirectorySeparatorChar
            Slash = Slash - 1
            ' The search stops at index 0, so a path whose only backslash is at the start, or that
            ' has none, gives "\".
            If Slash = 0 Then
                Exit Do
            End If
        Loop
        If Slash = 0 Then
            Path1 = "\"
        Else
            Path1 = Path1.Substring(0, Slash)
        End If
        Return Path1
    End Function

    ''' <summary>
    ''' This is used to get the drive (eg. C: or \\server\share) for LocalPath
    ''' </summary>
    ''' <param name="LocalPath">Must contain either a UNC path or a local path (something starting with drive letter or ".\" or "..") Otherwise returns ""</param>
    ''' <returns>For UNC paths returns \\server\share. Local paths, returns the drive specification (eg. c:)</returns>
    ''' <remarks>For Local paths Returns the Drive letter with the colon if it is referenced. For UNC paths, returns \\ServerName\SharedDrive 
    ''' (But does not do validity check.) If the local path is C:\Dbase\CBMMath.res, this function would return "C:"  If the ModelPath were 
    ''' specified as  D:MyModels\Model_1.chm, It would also return D:
    ''' </remarks>
    Friend Function GetDrive2(ByRef LocalPath As String) As String

        If EXE_Mode Then On Error Resume Next
        ' Any colon from index 1 on counts as a drive, and the first two characters are returned:
        ' "C:\Dbase\x.res" gives "C:" and "D:Models\m.chm" gives "D:".
        If LocalPath.IndexOf(":", 1) >= 0 Then
            ' appears to be fully qualified
            Return LocalPath.Substring(0, 2)
        Else
            ' Paths starting with ".\", ".." or "\" take the drive of CurDir(), so the result
            ' depends on the current directory at the time of the call. Anything else that is not
            ' UNC gives "".
            If LocalPath.Substring(0, 2) = "\\" Then
                ' should be UNC path "\\server\share\path.ext"
                Dim i As Integer = LocalPath.IndexOf("\", 2)
                If i = -1 Then
                    ' something wrong
                    Return ""
                Else
                    ' Example: "\\srv\share\f.txt" has backslashes at 5 and 11, so the result is
                    ' "\\srv\share". With no backslash after the share, the whole string is
                    ' returned.
                    i = LocalPath.IndexOf("\", i + 1)
                    If i = -1 Then
                        ' just in case someone passes a bad value.
                        i = LocalPath.Length
                    End If
                    Return LocalPath.Substring(0, i)
                End If
            ElseIf LocalPath.Substring(0, 2) = ".\" Or LocalPath.Substring(0, 2) = ".." Or LocalPath.Substring(0, 1) = "\" Then
                ' relative path
                Return GetDrive2(CurDir())
            Else
                Return ""
            End If
        End If

    End Function

    ''' <summary>
    ''' Trims a file name that controls need to store for reminder purposes of what file is being used
    ''' </summary>
    ''' <param name="FullPathName">The file name that needs to be trimmed</param>
    ''' <param name="NumChar">Number of character you want</param>
    ''' <returns>The shortened file name</returns>
    ''' <remarks></remarks>
    Friend Function TrimFileName(ByRef FullPathName As String, Optional ByRef NumChar As Integer = 40) As String
        ' Example with NumChar 20: "C:\Data\Projects\Site\Model.chm" (31 chars) drops whole
        ' folders from the front until Root, "...\" and the rest fit, giving "C:\...\Model.chm"
        ' (16 chars).
        Dim WorkString, Root, RootSeparator, UNCSeparator As String
        Dim SlashPos As Integer

        WorkString = FullPathName
        RootSeparator = "\"         ' How the Root part is separated from the rest of the file name.
        UNCSeparator = "\\"         ' Start of a UNC path. (Drive equivalent)
        TrimFileName = FullPathName

        If FullPathName.Length <= NumChar Then Exit Function

        If WorkString.Substring(1, 1) = ":" Then
            ' in a fully qualified path name  [DriveLetter:}\Root\FileName
            ' Drive Letter Root 
            Root = WorkString.Substring(0, 3)
            WorkString = WorkString.Substring(3)
            SlashPos = WorkString.IndexOf(RootSeparator)

        ElseIf WorkString.Substring(0, 2) = UNCSeparator Then
            'in a UNC path name  //ServerName\ShareName\Root\FileName
            WorkString = WorkString.Substring(2)
            SlashPos = WorkString.IndexOf(RootSeparator)
            Root = UNCSeparator & WorkString.Substring(0, SlashPos + 1)
            WorkString = WorkString.Substring(SlashPos + 1)
            SlashPos = WorkString.IndexOf(RootSeparator)

        Else
            ' Don't know how to trim, return original value
            Return FullPathName
        End If

        ' Find the next separator.
        If SlashPos = -1 Then
            ' No more separators, return original name
            Return FullPathName
        End If

        ' at this point we have what in Windows would be the drive letter.  Now try to replace the most of the rest of the path with "..."
        Do
            ' SlashPos = -1 means only the file name is left. It is never cut, so the result can
            ' still be longer than NumChar.
            If Root.Length + "...\".Length + WorkString.Length <= NumChar Or SlashPos = -1 Then
                TrimFileName = Root & "...\" & WorkString
                Exit Do
            Else
                WorkString = WorkString.Substring(SlashPos + 1)
                SlashPos = WorkString.IndexOf(RootSeparator)
            End If
        Loop
    End Function

    Friend Function TrimFileName_DEAD(ByRef FullPathNameString As String, Optional ByRef NumChar As Integer = 40) As String
    End Function

    ''' <summary>
    ''' This will add proper path information to the file being used
    ''' </summary>
    ''' <param name="RootPathType">
    ''' <list type="table">
    ''' <item>1 : EXE directory</item>
    '''<item>2 : Current working directory (as returned by CurDir())</item>
    '''<item>3 : Windows system directory</item>
    '''<item>4 : Windows\System directory.</item>
    '''<item>5 : Path stored in PathObj(15)</item>
    '''<item>6 : Application Data\Mimerix\Chempak</item>
    '''<item>7 : Project directory (CWD if the project is untitled)</item>
    '''<item>8 : Application Settings</item>
    '''<item>9 : Application Settings - Local</item>
    '''<item>10: Application Settings - Common Application Data</item>
    '''<item>11: Application Settings - Common Application Data - Used for SIMPLEX files</item>
    '''<item>99: Path stored in PathObj(PathType)</item>
    ''' </list>
    '''</param>
    ''' <param name="PathType">When RootPathType = 99 this indicates the item from PathObj array containing the path to use.</param>
    ''' <returns>Full path of the file</returns>
    ''' <remarks></remarks>
    Friend Function BuildFilePath(ByRef FileName As String, ByVal RootPathType As Integer, Optional ByRef PathType As Integer = 0) As String

        ' RootPathType must be one of the listed values. The result is the root folder, one
        ' backslash, then the trimmed FileName.
        Dim TestStr As String

        Select Case RootPathType
            Case 1      ' EXE directory
                TestStr = My.Application.Info.DirectoryPath
            Case 2      ' Current working directory (as returned by CurDir())
                TestStr = CurDir()
            Case 3      ' Windows system directory
                TestStr = Environment.GetFolderPath(Environment.SpecialFolder.System)
            ' Types 3 and 4 give the same folder.
            Case 4      ' Windows\System directory.
                TestStr = Environment.GetFolderPath(Environment.SpecialFolder.System)
            Case 5
                TestStr = PathObj(15).CurrentPath
            Case 6
                'For data needs
                TestStr = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Mimerix\Chempak"
            Case 7
                ' An untitled project has no folder of its own, so the current directory is used.
                If ProjectPathName.Length = 0 Or ProjectPathName = "Untitled" Then
                    TestStr = CurDir()
                Else
                    ' GetDir returns the folder without a trailing backslash; the check below adds
                    ' it.
                    TestStr = GetDir(ProjectPathName, False) 'Keep the drive
                End If
            Case 8  ' ApplicationSettings
                ' GetSpecialFolder maps 26, 28 and 35 to the same per-user folder, so types 8, 9
                ' and 10 all resolve alike. Only 11 uses the all-users folder.
                TestStr = GetSpecialFolder(26)
            Case 9  ' ApplicationSettings local
                TestStr = GetSpecialFolder(28)   'Used for Reports
            Case 10  ' ApplicationSettings common
                TestStr = GetSpecialFolder(35)
            Case 11  'ApplicationSettings common files used in SIMPLEX
                TestStr = GetSpecialFolder(38)

            Case 99     '99 Use PathType as the subscript to PathObj array
                'For dealing with Projects
                TestStr = PathObj(PathType).CurrentPath
        End Select

        ' A separator is added only when missing, so a root that already ends in "\" does not get
        ' a double one.
        If TestStr.Substring(TestStr.Length - 1) <> "\" Then TestStr &= "\"
        TestStr &= FileName.Trim
        Return TestStr

    End Function

    ''' <summary>Get a special folder path, creating the folder if needed.
    ''' </summary>
    ''' <param name="LocalCSIDL">This identifies the folder to return.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetSpecialFolder(ByRef LocalCSIDL As Integer) As String

        Dim FolderPath As String
        Err.Clear()

        ' Only these four values are known; anything else returns "" without touching the disk.
        Select Case LocalCSIDL
            Case 26, 28, 35
                FolderPath = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData
            Case 38
                FolderPath = My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData
            Case Else
                Return ""
        End Select

        If FolderPath.Length = 0 Then Return ""

        'Try to find a folder to be used for returned filename.
        Try
            ' If checking or creating the folder fails, a per-version folder under the all-users
            ' application data folder is used instead.
            If System.IO.Directory.Exists(FolderPath) Then
            Else
                System.IO.Directory.CreateDirectory(FolderPath)
            End If
        Catch ex As Exception
            Dim ErrorMsg As String
            Dim CommonPath As String
            ErrorMsg = My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData
            CommonPath = "Mimerix\" & AFTAppName & "\" & GetAppVersionString(VersionNumEnum.FullVersionNoLetter)
            FolderPath = ErrorMsg & "\" & CommonPath

            ' Each missing level (Mimerix, then AFTAppName, then the version) is created in order
            ' from the top down.
            If Dir(FolderPath, vbDirectory) = "" Then
                FolderPath = ErrorMsg & "\Mimerix"
                If Dir(FolderPath, vbDirectory) = "" Then
                    MkDir(FolderPath)
                End If
                FolderPath = ErrorMsg & "\Mimerix\" & AFTAppName
                If Dir(FolderPath, vbDirectory) = "" Then
                    MkDir(FolderPath)
                End If
                FolderPath = ErrorMsg & "\" & CommonPath
                If Dir(FolderPath, vbDirectory) = "" Then
                    MkDir(FolderPath)
                End If
            End If
        End Try

        Return FolderPath
    End Function

    ''' <summary>Returns just the filename from the end of a path string</summary>
    ''' <param name="FullPath">A string that contains the path of 
    ''' the object to locate and return information about.</param>
    ''' <returns>Returns just the filename from the end of a path string</returns>
    ''' <remarks>This replaces PathFindFileName from Shlwapi.dll for
    ''' VB.NET compatability.</remarks>
    Friend Function GetFileNameOnly(ByRef FullPath As String) As String
        Dim PathLen As Integer
        ' Null, empty or one-character input comes back as given.
        PathLen = If(String.IsNullOrEmpty(FullPath), 0, FullPath.Length)

        'if the path is one character or less return it as the filename
        If PathLen <= 1 Then Return FullPath

        Dim LastSlashPos As Integer = -1
        Dim i As Integer

        ' The scan starts one before the last character, so a trailing "\" or ":" stays in the
        ' name. "C:\Data\" gives "Data\", "D:Model.chm" gives "Model.chm" and "C:" gives "C:".
        ' The system's own separator (a path the system hands back) splits as "\" does.
        For i = PathLen - 2 To 0 Step -1
            If FullPath.Substring(i, 1) = "\" Or FullPath.Substring(i, 1) = ":" Or FullPath.Substring(i, 1) = IO.Path.DirectorySeparatorChar Then
                LastSlashPos = i
                Exit For
            End If
        Next i

        Return FullPath.Substring(LastSlashPos + 1)
    End Function

    ''' <summary>Returns the path info from the beginning of a path string</summary>
    ''' <param name="FullPath">A string that contains the path of 
    ''' the object to locate and return information about.</param>
    ''' <returns>Returns the path info from the beginning of a path string</returns>
    ''' <remarks>This replaces PathRemoveFileSpec from Shlwapi.dll for
    ''' VB.NET compatability and to remove the restriction that pszPath is 260 chars long. </remarks>
    Friend Function GetFolderPathOnly(ByRef FullPath As String) As String
        Dim FileNameOnly As String = GetFileNameOnly(FullPath)
        Dim FolderPath As String

        ' Example: "C:\Data\Model.chm" gives "C:\Data". "C:\Data\" gives "C:", because
        ' GetFileNameOnly treats "Data\" as the name.
        FolderPath = FullPath.Substring(0, FullPath.Length - FileNameOnly.Length)
        ' A bare file name with no folder returns "".
        If FolderPath = "" Then Return FolderPath

        ' Need to remove last "\"
        If FolderPath.Substring(FolderPath.Length - 1) = "\" Then FolderPath = FolderPath.Substring(0, FolderPath.Length - 1)

        Return FolderPath
    End Function


    'Translated code (PathRelativePathTo from Shlwapi.dll)
    Friend Function MakeRelativePath(ByVal TargetPath As String, ByVal RootPath As String) As String
        ' will return path only
        ' either return just "." or file name in case of two files in the same location.
        Dim ResultPath As String
        Dim WorkString As String


        ' In EXE_Mode errors are skipped and execution moves on to the next statement.
        If EXE_Mode = True Then On Error Resume Next

        'Make both target and root paths upper case to avoid case differences causing false errors (eg "Data" vs "DATA")
        TargetPath = ToUpperAFT(TargetPath)
        ' Both paths are upper-cased so the match ignores case; the returned path is upper case as
        ' well.
        RootPath = ToUpperAFT(RootPath)

        ' Initialize the common part of the strings
        If TargetPath = RootPath Then
            ' pathRel can not be just a "." so change it to .\
            Return "."
        End If

        ' Check that the two input paths are on the same drive.
        Dim drvTarget, drvSource As String
        Dim ICommon As Integer
        Dim ISourceCommon As Integer
        drvTarget = GetDrive2(TargetPath)
        drvSource = GetDrive2(RootPath)
        ' Different drives or UNC shares give back the upper-cased TargetPath, since no relative
        ' form exists between them.
        If drvTarget <> drvSource Then
            ' The paths are on different drives, relative path is not possible.
            Return TargetPath
        End If

        ' Find the common part of the given paths (if any).
        ICommon = drvTarget.Length
        If ICommon < TargetPath.Length Then
            If TargetPath.Substring(ICommon, 1) = "\" Then
                ICommon += 1
            End If
        End If
        ' if the filepath ends with \ common will be length of Path file with \ added
        ' if the filepath has a fileportion, common will be length of the Drive\Path\ with \ added
        If ICommon >= TargetPath.Length Then
            'Problem: Sample path passed in has \ on end and Target does not.
            '  infinite recursion occurs.
        End If
        ISourceCommon = drvSource.Length
        If ISourceCommon < RootPath.Length Then
            If RootPath.Substring(ISourceCommon, 1) = "\" Then
                ISourceCommon += 1
            End If
        End If
        If ISourceCommon >= RootPath.Length Then
            'Problem: Sample path passed in has \ on end and Target does not
            'infinite recursion occurs.
        End If
        ICommon += 1
        ISourceCommon += 1

        ' if the filepath ends with \ common will be length of Path file with \ added
        ' if the filepath has a fileportion, common will be length of the Drive\Path\ with \ added
        Dim TargetTerm As String
        Dim RootTerm As String
        Dim iTargetStart As Integer
        Dim iSourceStart As Integer
        Dim TargetLen, RootLen As Integer
        Dim TermsMatch As Boolean
        ' Walks both paths term by term while the terms match. The first difference, or the end of
        ' either path, decides which part of the target WorkString keeps.
        Do
            iTargetStart = ICommon
            iSourceStart = ISourceCommon
            TermsMatch = False
            GetStringData(TargetPath, ICommon, sepTypeEnum.septypeBackSlash, TargetTerm, TargetLen, True)
            GetStringData(RootPath, ISourceCommon, sepTypeEnum.septypeBackSlash, RootTerm, RootLen, True)

            If TargetLen = 1 And RootLen = 1 Then
                ' both are at the ends of their strings.
                Return "."
            ElseIf TargetLen = 1 Then
                ' when target is at the end assume it's a directory and that it
                '   needs a \ after it so the result will be that directory
                ' this code fixes the problem we have occasionally with input strings
                '   like [d:\orders\groups.3dp] and [d:\orders\] defining that they are
                '   in the same directory.
                WorkString = ""
                ' Rewinding ISourceCommon makes the current root term count when the ".." steps
                ' are built below.
                ISourceCommon = iSourceStart
            ElseIf RootLen = 1 Then
                ' directory will need a backup, pop back one to get the \ in the
                ' element of the target path
                WorkString = RightX(TargetPath, iTargetStart - 1)
            ElseIf TargetTerm <> RootTerm Then
                ' when we encounter a difference then we know we
                '  can no longer 'look down' to common parts for both
                '   this code fixes the problem we have occasionally with input strings
                '   like [d:\orders\groups.3dp] and [d:\orders2\] when they aren't 
                '   in the same directory.
                WorkString = RightX(TargetPath, iTargetStart - 1)
                ' since they are not the same, start the root path again from this term.
                ISourceCommon = iSourceStart
            Else
                ' both paths are still the same; keep going.
                TermsMatch = True
            End If
        Loop While TermsMatch

        ' At this point we have a common part between the two paths.  Work out the
        ' relative path by assuming that all path elements in the RootPath must
        ' be expressed as a directory up (..) reference to get back to a known 
        ' common location.
        ' Backup the directory until we reach the root drive if need be.

        ResultPath = ""
        While ISourceCommon < RootPath.Length
            GetStringData(RootPath, ISourceCommon, sepTypeEnum.septypeBackSlash, RootTerm, RootLen, True)
            If RootLen = 0 Then
                ' use .. as the directory UP syntax.
                ResultPath = ResultPath & "..\"
            End If
        End While

        ' No ".." steps means the target lies under the root, so the result is prefixed with ".\".
        If ResultPath = "" Then
            ResultPath = ".\"
        End If

        Return ResultPath & WorkString

    End Function

    ''' <summary>
    ''' This will write a debug line to a text file
    ''' </summary>
    ''' <param name="DebugLine">Text line that is written to file</param>
    ''' <param name="FileNum">File number being used to open this file (if zero, file is opened first) </param>
    ''' <param name="PathType">Root path type passed to BuildFilePath</param>
    ''' <param name="FileName">The file you are writing to</param>
    ''' <param name="WriteToLogFile">0 or 2 - the line is written to the debug file; other values write nothing</param>
    ''' <param name="DoNotWriteTime">Don't add date/time to start of messages - Used if writing multiple lines and in EXE_Mode=False</param>
    ''' <remarks></remarks>
    Friend Sub WriteDebugLineToFile(ByRef DebugLine As String, Optional ByVal FileNum As Integer = 0, Optional ByRef FileName As String = "", Optional ByRef PathType As Integer = 8, Optional ByVal WriteToLogFile As Integer = 0, Optional ByVal DoNotWriteTime As Boolean = False)
        ' if the file number equals 0 the file will be opened here and closed here.

        If EXE_Mode = True Then On Error Resume Next
        ' With FileNum 0 the file is opened for append and closed in this call. A non-zero FileNum
        ' must already be open and is left open.
        Dim LocalFileOpenned As Boolean = False
        If WriteToLogFile = 0 Or WriteToLogFile = 2 Then
            If FileNum = 0 Then
                FileNum = FreeFile()
                Dim FilePathName As String
                If FileName = "" Then
                    ' With no FileName the line goes to GeneralDebugFile.txt in the folder chosen
                    ' by PathType, which is type 8 by default.
                    FilePathName = BuildFilePath("GeneralDebugFile.txt", CInt(PathType))
                Else
                    FilePathName = BuildFilePath(FileName, PathType)
                End If

                FileOpen(FileNum, FilePathName, OpenMode.Append)
                LocalFileOpenned = True
            End If
            If DoNotWriteTime Then
                PrintLine(FileNum, DebugLine)
            Else
                ' Now() is turned into text with the current culture, so the layout of the stamp
                ' follows the regional settings.
                PrintLine(FileNum, Now() & " <-> " & DebugLine)
            End If
            If LocalFileOpenned Then FileClose(FileNum)
        End If

    End Sub


    ''' <summary>
    ''' Shared by both WriteLog overloads. Once a log write fails and the message has been shown,
    ''' later failures stay silent for the rest of the run.
    ''' </summary>
    Friend Property LogErrorWarning As Boolean = False
    Friend Sub WriteLog(ByVal ex As Exception)

        ' Entry layout: blank line, a rule of 80 "=", the time, app name and version, the message,
        ' a rule of 80 "-", a blank line, the full exception text, then a closing rule.
        Dim sb As StringBuilder = New StringBuilder()
        sb.AppendLine()
        sb.Append("="c, 80).AppendLine()
        sb.AppendLine(Now.ToString)
        sb.Append(AFTAppName).Append(" ").Append(GetAppVersionString(VersionNumEnum.FullVersion)).Append(" ").AppendLine(GetAppVersionString(VersionNumEnum.RepairLetterOnly))
        sb.AppendLine(ex.Message.ToString)
        sb.Append("-"c, 80).AppendLine()
        sb.AppendLine()
        sb.AppendLine(ex.ToString())
        sb.Append("-"c, 80).AppendLine()

        Try
            My.Application.Log.WriteEntry(sb.ToString(), TraceEventType.Information)
            ' Flushing here puts the entry on disk before the call returns instead of leaving it
            ' in the writer's buffer.
            My.Application.Log.DefaultFileLogWriter.Flush()
        Catch ex2 As Exception
            If LogErrorWarning = False Then
                Dim sbErr As New StringBuilder
                sbErr.AppendLine("There was an error while attempting to write to the error log file: ")
                sbErr.AppendLine()
                sbErr.AppendLine(ex2.Message)
                sbErr.AppendLine()
                sbErr.Append("Make sure you have permission to write to folder: '").Append(PathObj(PathEnum.Logs).CurrentPath).AppendLine("'")
                ShowMessage(sbErr, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing)
                LogErrorWarning = True
            End If
        End Try

    End Sub

    Friend Sub WriteLog()

        ' Logs the current call stack rather than an exception; the top frames belong to this
        ' method.
        Dim sb As String = Environment.StackTrace.ToString & vbCrLf
        sb += String.Empty.PadLeft(80, "-"c) & vbCrLf

        Try
            My.Application.Log.WriteEntry(sb, TraceEventType.Information)
            My.Application.Log.DefaultFileLogWriter.Flush()
        Catch ex2 As Exception
            If LogErrorWarning = False Then
                Dim sbErr As New StringBuilder
                sbErr.AppendLine("There was an error while attempting to write to the error log file: ")
                sbErr.AppendLine()
                sbErr.AppendLine(ex2.Message)
                sbErr.AppendLine()
                sbErr.Append("Make sure you have permission to write to folder: '").Append(My.Application.Info.DirectoryPath).AppendLine("\logs'")
                ShowMessage(sbErr, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing)
                LogErrorWarning = True
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Makes a string into a proper text item name for Dynamic Boiler 
    ''' </summary>
    ''' <param name="sText">The text you want to return in proper format</param>
    ''' <returns>Proper format text</returns>
    ''' <remarks></remarks>
    Friend Function ReturnValid(ByVal sText As String) As String
        Dim ix As Integer
        Dim sChr As String
        Dim i As Integer

        ' Null or empty input returns "Name". Otherwise the length is kept: a bad first character
        ' becomes "C" and any later bad one becomes "_", so "$ab/c" gives "Cab_c".
        ix = If(String.IsNullOrEmpty(sText), -1, sText.Length - 1)
        sChr = ""

        If ix < 0 Then Return "Name"        'Returns default value

        For i = 0 To ix
            ' search through sText for an invalid character
            sChr = sText.Substring(i, 1)
            If i = 0 Then
                If FirstValid(sChr) Then ReturnValid += sChr Else ReturnValid += "C"
            Else
                If IsValid(sChr) Then ReturnValid += sChr Else ReturnValid += "_"
            End If
        Next i
    End Function

    Private Function IsValid(ByVal sChr As String) As Boolean
        If sChr = "-" Then Return True
        Return (sChr Like "[A-Za-z0-9( ),-,#,!,%,*+,=]")
    End Function

    ''' <summary>
    ''' Same pattern as IsValid, but without its separate "-" check.
    ''' </summary>
    Private Function FirstValid(ByVal sChr As String) As Boolean
        ' check the first character for an invalid character
        Return (sChr Like "[A-Za-z0-9( ),-,#,!,%,*+,=]")
    End Function

End Module
