Imports ProTestWaterTestMaint

''' <summary>
''' The treatment rules: TreatmentCalc.Calc as the report runs it, for a few distinct pools and
''' readings, through the report tables and the report's formula values.
''' </summary>
<TestFixture>
Public Class TreatmentTests
    Inherits DatabaseTest

    ''' <summary>
    ''' Runs before every test. The report reads the client and the general settings, so both must
    ''' exist before any calculation.
    ''' </summary>
    <SetUp>
    Public Sub SaveClientAndSettings()
        SaveClient()
        SaveGeneralInfo()
    End Sub

    ''' <summary>Runs the calculation for a test of the pool and returns the report's text.</summary>
    Private Shared Function Report(ByVal iPoolId As Integer, ByVal iAppearance As TestWaterAppearance, ByVal sngPH As Single, _
            ByVal iAlkalinity As Integer, ByVal sngChlorine As Single, Optional ByVal iCalcium As Integer = 250, Optional ByVal iStabiliser As Integer = 40) As String
        ' A fixed date of 15 January keeps the season the same on every run. Both sanitiser
        ' readings get the same chlorine value.
        Dim objTest As New WaterTest() With {.PoolId = iPoolId, .TestDate = New Date(Today.Year, 1, 15), .WaterAppearance = iAppearance, .pH = sngPH, _
            .Sanitiser1 = sngChlorine, .Sanitiser2 = sngChlorine, .Stabiliser = iStabiliser, .TotalAlkalinity = iAlkalinity, .CalciumHardness = iCalcium, _
            .TestType = WaterTestType.SilverTest, .SanitiserType = PoolSanitiserType.LiquidChlorine}
        ' The test is saved first so that it carries its id into the report and the calculation.
        objTest.TestID = New WaterTestGateway(True).SaveNewWaterTest(objTest)
        ' The report form and TreatmentCalc get the same pool, test, units and numbers. Calc fills
        ' the report, whose viewer then holds the text.
        Using objReport As New FTreatmentReport(iPoolId, objTest, UnitMeasureType.Metric, 4, 10)
            Call New TreatmentCalc(iPoolId, objTest, UnitMeasureType.Metric, 4, 10).Calc(objReport)
            ' The viewer's first child control holds the report's text as lines of "formula:
            ' value" pairs and numbered steps, which the asserts search.
            Dim sText As String = CType(ReminderWindowTests.Member(objReport, "CrystalReportViewer1"), Control).Controls(0).Text
            Return sText
        End Using
    End Function

    <Test>
    Public Sub ClearWaterOutOfBalanceGetsAcidChlorineAndBufferDosedToItsVolume()
        ' A pool saved with defaults is a 50000 litre concrete pool, as the pool details line
        ' shows.
        Dim sReport As String = Report(SavePool("Clear"), TestWaterAppearance.Clear, 8.0!, 60, 0.5!)
        StringAssert.Contains("sReportTitle: Clear Treatment", sReport)
        StringAssert.Contains("sPoolDetails1: 50000 Litre Concrete", sReport)
        StringAssert.Contains("2 STEP 2: Add 900 mL of ''liquid pool acid''", sReport)
        StringAssert.Contains("3 STEP 3: Add 5 L of ''Liquid Chlorine''", sReport)
        StringAssert.Contains("Add 5.2 kg of ''pH buffer''", sReport)
        StringAssert.Contains("1 DAILY FILTER: Filter for 4 hours in the morning and 4 hours at night.", sReport)
        ' The weekly acid dose is (50000 / 1000) x 20 x 1.35 = 1350 mL, rounded to tens, shown in litres.
        StringAssert.Contains("SUNDAY NIGHT (and after heavy rain, topping up or heavy bather loads): After all swimmers have finished for the day, add 1.4 L of ''liquid pool acid''", sReport)
        ' Readings at the ideals (a fibreglass pool's) need no treatment.
        StringAssert.Contains("STEP 0: Congratulations! Your Inground Pool is in perfect chemical balance", _
            Report(SavePool("Balanced", PoolSurface.FibreGlass), TestWaterAppearance.Clear, 7.0!, 90, 3.0!, 100, 50))
    End Sub

    <Test>
    Public Sub ALargePoolsDosesFollowItsVolume()
        ' The daily maximum of buffer applies per 50000 L: 10.3 kg at 2 kg a day for each 50000 L takes 3 days.
        Dim iPainted As Integer = SavePool("Painted", PoolSurface.Painted)
        ' The volume is passed as text.
        Call New PoolGateway(True).UpdateVolumeForPool(iPainted, "100000")
        ' At 100000 L the daily buffer cap is 2 x 2 = 4 kg, and 10.3 / 4 = 2.6 rounds up to 3
        ' days.
        StringAssert.Contains(" over 3 days. Dissolve", Report(iPainted, TestWaterAppearance.Clear, 7.4!, 60, 2.0!))
        ' Nature2's monthly dose is twice the weekly one, in the units it comes to.
        Dim iNature2 As Integer = SavePool("Nature2", iSanitiser:=PoolSanitiserType.NonChlorineOxidiser)
        ' At 500000 L the weekly dose is 2.5 kg and the monthly dose is twice that, 5 kg.
        Call New PoolGateway(True).UpdateVolumeForPool(iNature2, "500000")
        Dim sReport As String = Report(iNature2, TestWaterAppearance.Clear, 7.4!, 100, 2.0!)
        StringAssert.Contains("SUNDAY NIGHT: After all swimmers have finished for the day, add 2.5 kg", sReport)
        StringAssert.Contains("MONTHLY: After all swimmers have finished for the day, add 5 kg", sReport)
    End Sub

    <Test>
    Public Sub AGreenPoolGetsASuperDoseAlgaecideAndClarifier()
        ' A chlorine reading of 0 in a green pool gets the super dose with algaecide and
        ' clarifier, then a retest after 7 days.
        Dim sReport As String = Report(SavePool("Green"), TestWaterAppearance.GreenPool, 7.4!, 100, 0!)
        StringAssert.Contains("sReportTitle: Green Pool (Walls and Water) Treatment", sReport)
        StringAssert.Contains("STEP 6: SUPER DOSE: Add 50 L of ''liquid chlorine''", sReport)
        StringAssert.Contains("STEP 7: Add 1 L of ''algaecide''", sReport)
        StringAssert.Contains("STEP 8: Add 1 L of ''clarifier''", sReport)
        StringAssert.Contains("STEP 15: Perform an advanced water test in 7 days.", sReport)
    End Sub

    <Test>
    Public Sub BlackSpotAlgaeIsScrubbedAndDosedWithBlackSpotAlgaecide()
        ' A pebbled surface takes the black spot treatment: dry chlorine sprinkled on the spots,
        ' scrubbing and black spot algaecide.
        Dim sReport As String = Report(SavePool("Spots", PoolSurface.Pebbled), TestWaterAppearance.BlackSpotAlgaeMedium, 7.4!, 100, 2.0!)
        StringAssert.Contains("sReportTitle: Black Spot Algae (Medium) Treatment", sReport)
        StringAssert.Contains("Sprinkle 1kg of ''stabilised dry chlorine", sReport)
        StringAssert.Contains("STEP 3: Scrub these areas with a stainless steel brush.", sReport)
        StringAssert.Contains("STEP 4: Add 1 L of ''black spot algaecide", sReport)
    End Sub

    <Test>
    Public Sub OsmosisIsTreatedWithAcidInWinter()
        ' Osmosis starts with the winter warning, then acid.
        Dim sReport As String = Report(SavePool("Gel", PoolSurface.FibreGlass), TestWaterAppearance.Osmosis, 7.4!, 100, 2.0!)
        StringAssert.Contains("sReportTitle: Osmosis Treatment", sReport)
        StringAssert.Contains("STEP 1: WARNING :This treatment should only be done during the winter months.", sReport)
        StringAssert.Contains("STEP 3: Add 5 L of ''liquid pool acid''", sReport)
    End Sub

    <Test>
    Public Sub AGreenSpaIsDrainedAndStartedAgainForItsSanitiser()
        ' A spa is drained and refilled instead of dosed, so the report has no super dose step.
        ' The start-up step names the spa's sanitiser, bromine.
        Dim sReport As String = Report(SavePool("Spa", PoolSurface.Acrylic, PoolType.Spa, PoolSanitiserType.Bromine), TestWaterAppearance.GreenWater, 7.4!, 100, 0!)
        StringAssert.Contains("sPoolDetails2: Spa", sReport)
        StringAssert.Contains("1 STEP 1: Please drain the spa, wipe the walls down and refill spa with fresh water.", sReport)
        StringAssert.Contains("2 STEP 2: Do the ''bromine'' start up treatment for the spa.", sReport)
        StringAssert.DoesNotContain("SUPER DOSE", sReport)
    End Sub

End Class
