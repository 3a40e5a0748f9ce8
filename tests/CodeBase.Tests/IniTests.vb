Imports System.IO

''' <summary>
''' The program's INI files (through the Windows INI functions' stand-in): the pipe material library
''' scan of the start-up and the user log.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class IniTests

    <SetUp>
    Public Sub Start()
        StartBehindLicenceCheck()
    End Sub

    ' The start-up's project set-up (InitializeProjectObjects, which a new model runs again) scans
    ' "Pipe Material Libraries" for .dat files whose [Pipe Material List] has a positive Number,
    ' connects each one and reads its materials in.
    <Test>
    Public Sub StartUpConnectsAMaterialLibraryFromTheLibraryFolder()
        Dim Library As String = BuildFilePath("Pipe Material Libraries", 1, 0) & "\Ini Test Materials.dat"
        File.WriteAllLines(Library, {"INI TEST MATERIALS", "[Pipe Material List]", "Number=1",
                                     "0,Ini Test Steel,1 inch,STD,1.049,inches,0.133,inches"})
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        Try
            RunWithDialogs(Sub() Call New AFTAPI.AFTAPIService().AFTAPICreateNewModel())
            Dim Db As Integer = Array.FindIndex(ComponentData.DatabaseObj, Function(D) D IsNot Nothing AndAlso Path.GetFileName(D.FileName) = "Ini Test Materials.dat")
            Assert.That(Db, [Is].GreaterThan(0), "library not connected")
            Assert.That(CInt(ComponentData.DatabaseObj(Db).DBSourceType), [Is].EqualTo(CInt(DatabaseObject.dbsourcetypeEnum.dbsourcetypeAFTPipeMat)))
            Assert.That(ComponentData.DatabaseObj(Db).Description, [Is].EqualTo("INI TEST MATERIALS"))
            Dim Mat As PipeMaterial = ComponentData.PipeMaterialList.FirstOrDefault(Function(M) M IsNot Nothing AndAlso M.Name = "Ini Test Steel")
            Assert.That(Mat, [Is].Not.Null, "material not read")
            Assert.That(Mat.MSTSourceDBIndex, [Is].EqualTo(Db))
        Finally
            File.Delete(Library)
            RunWithDialogs(Sub() Call New AFTAPI.AFTAPIService().AFTAPICreateNewModel())
        End Try
    End Sub

    ' The end of the program logs the user off; on a machine with no user log yet, CreateLogFile
    ' writes it in INI form first, and the log off reads it back.
    <Test>
    Public Sub UserLogIsCreatedInIniFormAndReadBack()
        Dim Log As String = BuildFilePath(AppName & "User.log", 5, ProtectionMode)
        File.Delete(Log)
        Dim Shown = RunWithDialogs(Sub() UserLog.RemoveCurrentUser(logfileTypeEnum.logfileApp))
        Assert.That(Shown.Messages, [Is].Empty)
        Assert.That(File.ReadAllLines(Log)(0), [Is].EqualTo(AFTAppName & " Current User Log"))
        Dim Value As New Text.StringBuilder(128)
        GetPrivateProfileString("file control", "ENABLE LOG", "", Value, Value.Capacity, Log)
        Assert.That(Value.ToString(), [Is].EqualTo("True"))
        GetPrivateProfileString("CURRENT USER INFO", "Number of Current Users", "", Value, Value.Capacity, Log)
        Assert.That(Value.ToString(), [Is].EqualTo("0"))
    End Sub

    ' Read_INI_LastFiles reads the recent files from [Last Files]; when that section is the last
    ' in the INI file, its last entry on the file's last line, the entries are read to the end.
    <Test>
    Public Sub LastFilesSectionAtTheEndOfTheIniIsReadToTheEnd()
        Dim Saved As Byte() = File.ReadAllBytes(INI_FileName)
        Dim SavedLastFiles = CType(LastFile.Clone(), String())
        Dim Model As String = Path.Combine(Path.GetTempPath(), "Ini Test Last File.aro")
        File.WriteAllText(Model, "")
        Try
            File.WriteAllLines(INI_FileName, {"[General Preferences]", "AutoSave= 0", "", "[Last Files]", "1=" & Model})
            Read_INI_LastFiles()
            Assert.That(LastFile(1), [Is].EqualTo(Model))
        Finally
            File.WriteAllBytes(INI_FileName, Saved)
            LastFile = SavedLastFiles
            Update_LastFileOnMenus()
            File.Delete(Model)
        End Try
    End Sub

    ' Write_INI_AnnotDefault rewrites [Annotation Defaults]; when that header is the INI file's last
    ' line, the file keeps one such header, holding the new entry.
    <Test>
    Public Sub AnnotationDefaultsHeaderOnTheLastLineIsWrittenOnce()
        Dim Saved As Byte() = File.ReadAllBytes(INI_FileName)
        Try
            File.WriteAllLines(INI_FileName, {"[General Preferences]", "AutoSave= 0", "", "[Annotation Defaults]"})
            Write_INI_AnnotDefault("Ini Test Annotation")
            Dim Lines = File.ReadAllLines(INI_FileName)
            Assert.That(Lines.Count(Function(L) L = "[Annotation Defaults]"), [Is].EqualTo(1))
            Assert.That(Lines(Array.IndexOf(Lines, "[Annotation Defaults]") + 1), [Is].EqualTo("AnnotDef= Ini Test Annotation"))
        Finally
            File.WriteAllBytes(INI_FileName, Saved)
        End Try
    End Sub

    ' The module selection's Set As Default saves the choice in [Module Startup]; the start-up
    ' reads XTSStart back from there.
    <Test>
    Public Sub ModuleStartupSavesTheXtsChoice()
        Dim Saved As Byte() = File.ReadAllBytes(INI_FileName)
        Try
            Write_INI_ActivateModules(0, 1, 0, 0, 0, 0)
            Assert.That(File.ReadAllLines(INI_FileName), Has.Member("XTSStart= 1"))
        Finally
            File.WriteAllBytes(INI_FileName, Saved)
        End Try
    End Sub

    ' Each INI write is copied to the backup folders; a folder that is gone is named to the user
    ' and taken off the backup list, and the database locations are left alone.
    <Test>
    Public Sub MissingBackupFolderIsTakenOffTheBackupList()
        Dim Old As GeneralPrefDef = GeneralPref
        Dim Missing As String = Path.Combine(Path.GetTempPath(), "no such backup folder")
        Try
            GeneralPref.NumDatabaseLocations = 1
            GeneralPref.DatabaseLocations = {"", "/database location"}
            GeneralPref.NumConfigFileLocations = 1
            GeneralPref.ConfigFileLocations = {"", Missing}
            Dim Shown = RunWithDialogs(Sub() BackupFile(FilePathObj.pathtypeEnum.pathtypeINIFile))
            Assert.That(Shown.Failure, [Is].Null)
            Assert.That(Shown.Messages.Count, [Is].EqualTo(1))
            Assert.That(Shown.Messages(0), Does.Contain(Missing))
            Assert.That(GeneralPref.NumConfigFileLocations, [Is].EqualTo(0))
            Assert.That(GeneralPref.DatabaseLocations, [Is].EqualTo({"", "/database location"}))
        Finally
            GeneralPref = Old
        End Try
    End Sub

End Class
