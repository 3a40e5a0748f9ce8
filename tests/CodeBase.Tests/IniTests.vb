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

End Class
