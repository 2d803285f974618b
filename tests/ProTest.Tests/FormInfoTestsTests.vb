''' <summary>The checks the main program's forms make before saving, through FormInfoTests.</summary>
<TestFixture>
Public Class FormInfoTestsTests
    Inherits DatabaseTest

    <Test>
    Public Sub ASaltChlorinatorTurnsThePoolsSanitiserToLiquidChlorine()
        SaveClient()
        Dim iPoolId As Integer = SavePool("Salty", iSanitiser:=PoolSanitiserType.Bromine)
        ' The check takes the sanitiser by reference, so only a variable can show the change; it
        ' starts as Bromine, the same as the saved pool.
        Dim iSanitiser As PoolSanitiserType = PoolSanitiserType.Bromine
        Using objDialogs As New Dialogs()
            ' With a salt chlorinator, the check returns False even though the default Dialogs
            ' answer is OK. It shows exactly one message and switches the sanitiser to liquid
            ' chlorine, both in the variable and in the pool row.
            Assert.IsFalse(New FormInfoTests(UnitMeasureType.Metric).EquipmentTypeSanitiserCheckedOK(EquipmentType.ChlorinatorSalt, iPoolId, iSanitiser))
            StringAssert.Contains("will be changed", objDialogs.Messages.Single())
        End Using
        Assert.AreEqual(PoolSanitiserType.LiquidChlorine, iSanitiser)
        Assert.AreEqual(PoolSanitiserType.LiquidChlorine, New PoolGateway(True).GetPoolFromId(iPoolId).SanitiserType)
    End Sub

    <Test>
    Public Sub OnlyASpaOverTenThousandLitresIsQueried()
        Using objDialogs As New Dialogs()
            ' A 90000 litre inground pool and a 9000 litre spa both pass without a message. Only
            ' the imperial 2500 spa is queried, so Single() sees one message.
            Assert.IsTrue(New FormInfoTests(UnitMeasureType.Metric).PoolVolumeAndTypeCheckedOK(90000, PoolType.IngroundPool))
            Assert.IsTrue(New FormInfoTests(UnitMeasureType.Metric).PoolVolumeAndTypeCheckedOK(9000, PoolType.Spa))
            Assert.IsFalse(New FormInfoTests(UnitMeasureType.Imperial).PoolVolumeAndTypeCheckedOK(2500, PoolType.Spa))
            ' The message quotes the volume as it was passed, 2500, with the gallon unit of the
            ' imperial check.
            StringAssert.Contains("volume of 2500 gallon", objDialogs.Messages.Single())
        End Using
    End Sub

    <Test>
    Public Sub AChemicalThatDoesNotSuitTheChlorinatorIsQueried()
        SaveClient()
        Dim iPoolId As Integer = SavePool("Ozone")
        Dim objFormInfoTests As New FormInfoTests(UnitMeasureType.Metric)
        Using objDialogs As New Dialogs()
            ' Bromine passes silently while the pool has no chlorinator. The chlorinator saved
            ' next makes the same call fail.
            Assert.IsTrue(objFormInfoTests.ChemicalTypeSanitiserCheckedOK(iPoolId, PoolSanitiserType.Bromine))
            Call New EquipmentGateway(True).SaveNewEquipment("P-Ozone", New Equipment() With {.PoolId = iPoolId, .Type = EquipmentType.ChlorinatorNature2, .DateNew = Today})
            Assert.IsFalse(objFormInfoTests.ChemicalTypeSanitiserCheckedOK(iPoolId, PoolSanitiserType.Bromine))
            ' A non-chlorine oxidiser suits the Nature2 chlorinator and shows nothing, so the
            ' single message is the one from the failed bromine check.
            Assert.IsTrue(objFormInfoTests.ChemicalTypeSanitiserCheckedOK(iPoolId, PoolSanitiserType.NonChlorineOxidiser))
            StringAssert.Contains("non-chlorine sanitiser", objDialogs.Messages.Single())
        End Using
    End Sub

End Class
