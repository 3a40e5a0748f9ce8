<TestFixture>
Public Class LicenceCheckTests

    ' The start-up check as Start_Form makes it, without its dialog: with the licence client and the
    ' HASP key stand-ins beside the program, no licence is found.
    <Test>
    Public Sub StartUpCheckFindsNoLicence()
        EXE_Mode = True
        DemoType = 0
        ViewerVersion = False
        ProtectionCheckType = protectmodeEnum.protectmodeNoProtection
        ProtectionMode = protectmodeEnum.protectmodeNoProtection
        Dim message As String = ""
        CheckAppProtection(0, message, False, False)
        Assert.That(ProtectionMode, [Is].EqualTo(protectmodeEnum.protectmodeNoProtection))
    End Sub

End Class
