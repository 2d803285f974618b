''' <summary>The data layer's conversion rules, which need no database.</summary>
<TestFixture>
Public Class ConversionTests

    <Test>
    Public Sub ReminderTypesMoveByTheirInterval()
        Dim iInterval As DateInterval, iNumber As Integer
        ReminderTypeConversion.GetDateIntervalAndNumber(ReminderType.Weeks2, iInterval, iNumber)
        Assert.AreEqual(DateInterval.WeekOfYear, iInterval)
        Assert.AreEqual(2, iNumber)
        ReminderTypeConversion.GetDateIntervalAndNumber(ReminderType.Yearly, iInterval, iNumber)
        Assert.AreEqual(DateInterval.Year, iInterval)
        Assert.AreEqual(1, iNumber)
        ReminderTypeConversion.GetDateIntervalAndNumber(CType(0, ReminderType), iInterval, iNumber)
        Assert.AreEqual(0, iNumber)
    End Sub

    <Test>
    Public Sub EveryReminderTypeNameRoundTrips()
        For Each sName As String In ReminderTypeConversion.GetList()
            Assert.AreEqual(sName, ReminderTypeConversion.TypeToString(ReminderTypeConversion.StringToType(sName)))
        Next
    End Sub

    <Test>
    Public Sub WaterTestTypesRoundTripAndBlackIsStoredAsLiquid()
        For Each sName As String In WaterTestTypeConversion.GetList()
            Assert.AreEqual(sName, WaterTestTypeConversion.TypeToString(WaterTestTypeConversion.StringToType(sName)))
        Next
        Assert.AreEqual("Liquid", WaterTestTypeConversion.TypeToString(WaterTestType.BlackTest))
        Assert.AreEqual(CType(0, WaterTestType), WaterTestTypeConversion.StringToType("Black"))
    End Sub

End Class
