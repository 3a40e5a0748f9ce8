Imports System.IO

''' <summary>
''' Guessed numbers that broke jobs: the libraries' section numbers.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class LeftoverNumbersTests

    ' An insulation and an additional loss added to the local user library (what the Library
    ' Manager's insulation and fitting windows call) are read back by Database > Reinitialize
    ' Libraries with the libraries a first start connects (Read_INI_Database with no saved
    ' connections), the loss editable.
    <Test>
    Public Sub LocalUserLibrarysInsulationAndFittingAreReadBack()
        StartBehindLicenceCheck()
        Dim UserLibrary As String = File.ReadAllText(UserData_FileName)
        Dim Err As Integer
        Try
            DBCustom_Mod.SetStaticDatabases()
            SetPipeMaterialDBConnect(Err)
            AddCustomInsulation(New Insulation With {.Name = "Test Wool"})
            Dim Loss As New FittingLossItem With {.Category = FittingLossItem.addlossCatEnum.addlossCatOther, .AddLossType = "Strainer",
                .AddLossSubType = "Test basket", .LossModelType = lossModelEnum.lossModelKConstant, .LossValue = 2}
            Loss.ID = ComponentData.AddLossMgr.GetNewID(Loss.Category)
            AddCustomAddLoss(2, ComponentData.AddLossMgr.ParseDatabaseLineAndAdd(Loss.BuildData, 1), Err)

            FORMMDI.tb_Database_Reinitialize.PerformClick()
            Assert.That(Enumerable.Range(1, NumCustomInsulations).Select(Function(i) CustomInsulationObj(i).Name), Has.Member("Test Wool"))
            Dim Read = Enumerable.Range(1, ComponentData.AddLossMgr.count).Select(Function(i) ComponentData.AddLossMgr.AddLossItem(i)).
                FirstOrDefault(Function(L) L.AddLossSubType = "Test basket")
            Assert.That(Read, [Is].Not.Null, "additional loss")
            Assert.That(Read.DBSourceNum, [Is].EqualTo(2))
            Assert.That(Read.ReadOnly_AddLoss, [Is].False)
        Finally
            File.WriteAllText(UserData_FileName, UserLibrary)
            FORMMDI.tb_Database_Reinitialize.PerformClick()
        End Try
    End Sub

End Class
