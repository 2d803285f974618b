''' <summary>The checks the main program's forms make before saving, through FormInfoTests.</summary>
<TestFixture>
Public Class FormInfoTestsTests
    Inherits DatabaseTest

    <Test>
    Public Sub ASaltChlorinatorTurnsThePoolsSanitiserToLiquidChlorine()
        SaveClient()
        Dim iPoolId As Integer = SavePool("Salty", iSanitiser:=PoolSanitiserType.Bromine)
        Dim iSanitiser As PoolSanitiserType = PoolSanitiserType.Bromine
        Using objDialogs As New Dialogs()
            Assert.IsFalse(New FormInfoTests(UnitMeasureType.Metric).EquipmentTypeSanitiserCheckedOK(EquipmentType.ChlorinatorSalt, iPoolId, iSanitiser))
            StringAssert.Contains("will be changed", objDialogs.Messages.Single())
        End Using
        Assert.AreEqual(PoolSanitiserType.LiquidChlorine, iSanitiser)
        Assert.AreEqual(PoolSanitiserType.LiquidChlorine, New PoolGateway(True).GetPoolFromId(iPoolId).SanitiserType)
    End Sub

End Class
