''' <summary>The data layer's conversion rules, which need no database.</summary>
<TestFixture>
Public Class ConversionTests

    <Test>
    Public Sub ReminderTypesMoveByTheirInterval()
        ' The conversion answers through two ByRef arguments, and each call overwrites both of
        ' these same variables.
        Dim iInterval As DateInterval, iNumber As Integer
        ReminderTypeConversion.GetDateIntervalAndNumber(ReminderType.Weeks2, iInterval, iNumber)
        Assert.AreEqual(DateInterval.WeekOfYear, iInterval)
        Assert.AreEqual(2, iNumber)
        ReminderTypeConversion.GetDateIntervalAndNumber(ReminderType.Yearly, iInterval, iNumber)
        Assert.AreEqual(DateInterval.Year, iInterval)
        Assert.AreEqual(1, iNumber)
        ' For the value 0 only the count is asserted; with a count of 0, applying the pair with
        ' DateAdd leaves a date unchanged whatever interval comes back.
        ReminderTypeConversion.GetDateIntervalAndNumber(CType(0, ReminderType), iInterval, iNumber)
        Assert.AreEqual(0, iNumber)
    End Sub

    <Test>
    Public Sub EveryReminderTypeNameRoundTrips()
        ' The round trip runs from the name side: each listed name must parse to a type that
        ' prints back as that same name, so no two listed names may share one type.
        For Each sName As String In ReminderTypeConversion.GetList()
            Assert.AreEqual(sName, ReminderTypeConversion.TypeToString(ReminderTypeConversion.StringToType(sName)))
        Next
    End Sub

    <Test>
    Public Sub WaterTestTypesRoundTripAndBlackIsStoredAsLiquid()
        For Each sName As String In WaterTestTypeConversion.GetList()
            Assert.AreEqual(sName, WaterTestTypeConversion.TypeToString(WaterTestTypeConversion.StringToType(sName)))
        Next
        ' Stored text does not keep BlackTest apart from the liquid test: BlackTest is written as
        ' Liquid, and the word Black is read back as the enum's 0 value rather than as BlackTest.
        Assert.AreEqual("Liquid", WaterTestTypeConversion.TypeToString(WaterTestType.BlackTest))
        Assert.AreEqual(CType(0, WaterTestType), WaterTestTypeConversion.StringToType("Black"))
    End Sub

    <Test>
    Public Sub MetricDosesMoveUpToKilogramsOrLitresAndTreatmentDosesRoundDownToTens()
        Dim sngDose As Single = 1234.6!, iUnits As ChemicalUnit
        ' Worked case: 1234.6 g of dry chemical, passed with True, ends as 1.2 kg, because the
        ' amount moves up to kilograms and only one decimal is kept.
        UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngDose, iUnits, ChemicalLiquidOrDry.Dry, UnitMeasureType.Metric, True)
        Assert.AreEqual(1.2!, sngDose)
        Assert.AreEqual(ChemicalUnit.Kilograms, iUnits)
        sngDose = 999.96!
        ' 999.96 ml is rounded to 1000 yet stays in millilitres, so an amount just below the
        ' move-up point is not taken to litres even when its rounded form reaches 1000.
        UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngDose, iUnits, ChemicalLiquidOrDry.Liquid, UnitMeasureType.Metric, False)
        Assert.AreEqual(1000.0!, sngDose)
        Assert.AreEqual(ChemicalUnit.Millilitres, iUnits)
    End Sub

    <Test>
    Public Sub ImperialAndUSDosesMoveUpToPoundsOrGallons()
        Dim sngDose As Single = 500, iUnits As ChemicalUnit
        ' 500 g is about 1.102 lb, which shows as 1.1 at one decimal.
        UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngDose, iUnits, ChemicalLiquidOrDry.Dry, UnitMeasureType.Imperial, False)
        Assert.AreEqual(1.1!, sngDose)
        Assert.AreEqual(ChemicalUnit.Pounds, iUnits)
        sngDose = 5000
        ' 5000 ml is about 1.32 US gallons (3785 ml each), which shows as 1.3.
        UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngDose, iUnits, ChemicalLiquidOrDry.Liquid, UnitMeasureType.USImperial, False)
        Assert.AreEqual(1.3!, sngDose)
        Assert.AreEqual(ChemicalUnit.USGallons, iUnits)
        sngDose = 1000
        ' 1000 ml is about 1.76 Imperial pints (568 ml each), which gives 1.8. This smaller
        ' Imperial amount stops at pints, whereas the 5000 ml US amount above went on to gallons.
        UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngDose, iUnits, ChemicalLiquidOrDry.Liquid, UnitMeasureType.Imperial, False)
        Assert.AreEqual(1.8!, sngDose)
        Assert.AreEqual(ChemicalUnit.Pints, iUnits)
    End Sub

    <Test>
    Public Sub UnitConversionKeepsCountsAndTheTargetSystemsOwnUnits()
        Dim sngAmt As Single = 3, iUnits As ChemicalUnit = ChemicalUnit.Tablets
        ' Tablets are a count, so both the amount and the unit pass through unchanged whatever the
        ' target system.
        UnitMeasureTypeConversion.UnitConversion(sngAmt, iUnits, UnitMeasureType.Imperial)
        Assert.AreEqual(3!, sngAmt)
        Assert.AreEqual(ChemicalUnit.Tablets, iUnits)
        iUnits = ChemicalUnit.Kilograms
        sngAmt = 2
        UnitMeasureTypeConversion.UnitConversion(sngAmt, iUnits, UnitMeasureType.Imperial)
        ' 2 kg times about 2.2046 gives 4.409 lb, kept as 4.4.
        Assert.AreEqual(4.4!, sngAmt)
        Assert.AreEqual(ChemicalUnit.Pounds, iUnits)
        iUnits = ChemicalUnit.Ounces
        sngAmt = 10
        UnitMeasureTypeConversion.UnitConversion(sngAmt, iUnits, UnitMeasureType.Metric)
        ' 10 oz at about 28.35 g each gives 283.5 g, so a metric target takes ounces to grams.
        Assert.AreEqual(283.5!, sngAmt)
        Assert.AreEqual(ChemicalUnit.Grams, iUnits)
        iUnits = ChemicalUnit.Pounds
        sngAmt = 10
        UnitMeasureTypeConversion.UnitConversion(sngAmt, iUnits, UnitMeasureType.Metric)
        ' 10 lb is about 4.536 kg, kept as 4.5, so pounds go to kilograms where ounces went to
        ' grams.
        Assert.AreEqual(4.5!, sngAmt)
        Assert.AreEqual(ChemicalUnit.Kilograms, iUnits)
    End Sub

    <Test>
    Public Sub VolumesInGallonsAreTakenToLitres()
        ' The 1000-gallon results imply 4.55 litres per Imperial gallon and 3.79 per US gallon,
        ' while metric volumes come back as given.
        Assert.AreEqual(4550!, PoolVolumeConversion.ConvertedVolumeToMetric(1000, UnitMeasureType.Imperial))
        Assert.AreEqual(3790!, PoolVolumeConversion.ConvertedVolumeToMetric(1000, UnitMeasureType.USImperial))
        Assert.AreEqual(1000!, PoolVolumeConversion.ConvertedVolumeToMetric(1000, UnitMeasureType.Metric))
    End Sub

    <Test>
    Public Sub EveryStoredNameRoundTrips()
        ' The enum-driven loops go type to text to type, so every enum member needs a stored text
        ' that parses back to itself; the sanitiser loop goes from listed names instead and covers
        ' only those names.
        For Each iType As PoolSurface In [Enum].GetValues(GetType(PoolSurface))
            Assert.AreEqual(iType, PoolSurfaceConversion.StringToType(PoolSurfaceConversion.TypeToString(iType)))
        Next
        For Each sName As String In PoolSanitiserTypeConversion.GetList()
            Assert.AreEqual(sName, PoolSanitiserTypeConversion.TypeToString(PoolSanitiserTypeConversion.StringToType(sName)))
        Next
        For Each iType As EquipmentType In [Enum].GetValues(GetType(EquipmentType))
            Assert.AreEqual(iType, EquipmentTypeConversion.StringToType(EquipmentTypeConversion.TypeToString(iType)))
        Next
        For Each iType As ChemicalUnit In [Enum].GetValues(GetType(ChemicalUnit))
            ' Chemical units are checked twice, once through the full name and once through the
            ' abbreviation, so each unit needs a full name and an abbreviation that both parse
            ' back to that unit.
            Assert.AreEqual(iType, ChemicalUnitConversion.StringToType(ChemicalUnitConversion.TypeToFullString(iType)))
            Assert.AreEqual(iType, ChemicalUnitConversion.AbbrevStringToType(ChemicalUnitConversion.TypeToAbbrevString(iType)))
        Next
        For Each iType As TestWaterAppearance In [Enum].GetValues(GetType(TestWaterAppearance))
            Assert.AreEqual(iType, TestWaterAppearanceConversion.StringToType(TestWaterAppearanceConversion.TypeToString(iType)))
        Next
        For Each iType As UnitMeasureType In [Enum].GetValues(GetType(UnitMeasureType))
            Assert.AreEqual(iType, UnitMeasureTypeConversion.StringToType(UnitMeasureTypeConversion.TypeToString(iType)))
        Next
        For Each iType As ReminderActionType In [Enum].GetValues(GetType(ReminderActionType))
            Assert.AreEqual(iType, ReminderActionTypeConversion.StringToType(ReminderActionTypeConversion.TypeToString(iType)))
        Next
    End Sub

End Class
