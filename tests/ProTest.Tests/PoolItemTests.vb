Imports System.Globalization
Imports System.Threading

''' <summary>What a pool holds: chemicals, equipment, reminders and water tests, through their gateways.</summary>
<TestFixture>
Public Class PoolItemTests
    Inherits DatabaseTest

    ''' <summary>
    ''' Set before every test by the SetUp below. NUnit runs the base class's SetUp first, so the
    ''' databases are already copied into the test folder.
    ''' </summary>
    Private m_iPoolId As Integer

    ''' <summary>
    ''' Every test here starts with one client and one pool registered as "P-Home". That pool
    ''' already has its two system reminders.
    ''' </summary>
    <SetUp>
    Public Sub SavePoolWithClient()
        SaveClient()
        m_iPoolId = SavePool("Home")
    End Sub

    Private Function NewChemical(ByVal iType As ChemicalType) As Chemical
        ' The apostrophe in the description checks that quoted text is saved and read back
        ' unchanged. Dosage 2.5! is a Single, compared below as the same Single.
        Return New Chemical() With {.PoolId = m_iPoolId, .Type = iType, .Description = "Clear'n", .Rate = ChemicalRate.Weekly, _
            .RateCoverage = ChemicalRateCoverage.AllYearRound, .Dosage = 2.5!, .Units = ChemicalUnit.Litres, .DosageDueDate = New Date(2027, 3, 1)}
    End Function

    <Test>
    Public Sub ChemicalsAreSavedUpdatedAndDeleted()
        Dim objGateway As New ChemicalGateway(False)
        Dim iId As Integer = objGateway.SaveNewChemical(NewChemical(ChemicalType.Clarifier))
        Dim objChemical As Chemical = objGateway.GetChemicalFromId(iId)
        Assert.AreEqual("Clear'n", objChemical.Description)
        Assert.AreEqual(2.5!, objChemical.Dosage)
        Assert.AreEqual(ChemicalUnit.Litres, objChemical.Units)
        ' A clarifier is not a Cal-Stop, so the pool has no Cal-Stop reminder until the type
        ' changes below.
        Assert.IsFalse(objGateway.DoesPoolHaveCalStopReminder(m_iPoolId))

        objChemical.Type = ChemicalType.CalStop
        objChemical.Units = ChemicalUnit.Kilograms
        objGateway.UpdateChemical(objChemical)
        Assert.AreEqual(ChemicalUnit.Kilograms, objGateway.GetChemicalFromId(iId).Units)
        Assert.IsTrue(objGateway.DoesPoolHaveCalStopReminder(m_iPoolId))
        ' The chemical type appears in the pool's XML by its display name, "Cal-Stop", not by the
        ' enum name.
        StringAssert.Contains("<Type>Cal-Stop</Type>", objGateway.GetListOfChemicalsForPoolIdAsXML(m_iPoolId))

        objGateway.DeleteChemical(iId)
        Assert.AreEqual(0, objGateway.GetListOfChemicalsForPoolId(m_iPoolId).Count)
        objGateway.Dispose()
    End Sub

    <Test>
    Public Sub ChemicalDueDatesMoveByRateAndStayInTheirSeason()
        ' Summer from October, winter from April; the season's start is parsed as an Australian date.
        Dim objCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        ' The whole check runs under en-AU. The Finally block restores the caller's culture so
        ' later tests are unaffected.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-AU")
        Try
            Dim objGateway As New ChemicalGateway(False)
            Dim iId As Integer = objGateway.SaveNewChemical(NewChemical(ChemicalType.Clarifier))
            ' The last two arguments are the winter and summer start months, 4 and 10. A fortnight
            ' from 1 March 2027 all year round gives 15 March 2027.
            objGateway.UpdateDueDateForChemical(iId, New Date(2027, 3, 1), ChemicalRate.Fortnightly, ChemicalRateCoverage.AllYearRound, 4, 10)
            Assert.AreEqual(New Date(2027, 3, 15), objGateway.GetChemicalFromId(iId).DosageDueDate)
            ' A summer-only dose that lands in winter waits for the start of summer.
            objGateway.UpdateDueDateForChemical(iId, New Date(2027, 3, 1), ChemicalRate.Monthly, ChemicalRateCoverage.SummerOnly, 4, 10)
            ' A month from 1 March is 1 April, which is inside winter (April to September). The
            ' date therefore moves to the summer start, 1 October 2027.
            Assert.AreEqual(New Date(2027, 10, 1), objGateway.GetChemicalFromId(iId).DosageDueDate)
            ' A winter-only dose that lands in summer waits for the next winter.
            objGateway.UpdateDueDateForChemical(iId, New Date(2027, 10, 20), ChemicalRate.Monthly, ChemicalRateCoverage.WinterOnly, 4, 10)
            ' A month from 20 October is 20 November, which is summer. The date waits for the next
            ' winter start, 1 April 2028.
            Assert.AreEqual(New Date(2028, 4, 1), objGateway.GetChemicalFromId(iId).DosageDueDate)
            objGateway.Dispose()
        Finally
            Thread.CurrentThread.CurrentCulture = objCulture
        End Try
    End Sub

    <Test>
    Public Sub EquipmentIsSavedUpdatedAndDeletedWithLogEntries()
        Dim objGateway As New EquipmentGateway(False)
        ' The rego id string is passed on every save, update and delete. Each of these three calls
        ' is expected to write one Log row of type 'Equip'.
        Dim iId As Integer = objGateway.SaveNewEquipment("P-Home", New Equipment() With {.PoolId = m_iPoolId, .Type = EquipmentType.FilterSand, _
            .Brand = "Aqua", .Model = "S1", .SaltLevel = 0, .DateNew = New Date(2020, 1, 2)})
        Dim objEquipment As Equipment = objGateway.GetEquipmentFromId(iId)
        Assert.AreEqual(EquipmentType.FilterSand, objEquipment.Type)
        objEquipment.Model = "S2"
        objGateway.UpdateEquipment("P-Home", objEquipment)
        Assert.AreEqual("S2", objGateway.GetEquipmentFromId(iId).Model)
        objGateway.DeleteEquipment("P-Home", iId)
        Assert.AreEqual(0, objGateway.GetListOfEquipmentForPoolId(m_iPoolId).Count)
        objGateway.Dispose()
        Dim objLog As DataRowCollection = Rows("SELECT ObjectAction FROM Log WHERE ObjectType = 'Equip' ORDER BY LogId")
        ' Ordered by LogId, the rows read A, U, D: add, update, delete, in the order the calls
        ' were made.
        CollectionAssert.AreEqual({"A", "U", "D"}, objLog.Cast(Of DataRow).Select(Function(r) r(0).ToString()))
    End Sub

    <Test>
    Public Sub ChlorinatorChecksFindSaltAndNature2OrOzone()
        Dim objGateway As New EquipmentGateway(False)
        ' Starting at -1 shows that the check writes the salt level even when it finds no salt
        ' chlorinator, setting it to 0.
        Dim sngSalt As Single = -1
        Assert.IsFalse(objGateway.DoesPoolHaveASaltChlorinator(m_iPoolId, sngSalt))
        Assert.AreEqual(0!, sngSalt)
        ' A self-cleaning salt chlorinator counts as a salt chlorinator, and its SaltLevel of 4500
        ' is handed back.
        objGateway.SaveNewEquipment("P-Home", New Equipment() With {.PoolId = m_iPoolId, .Type = EquipmentType.ChlorinatorSaltSelfCleaning, .SaltLevel = 4500, .DateNew = Today})
        Assert.IsTrue(objGateway.DoesPoolHaveASaltChlorinator(m_iPoolId, sngSalt))
        Assert.AreEqual(4500!, sngSalt)
        Assert.IsFalse(objGateway.DoesPoolHaveANature2OrOzoneChlorinator(m_iPoolId))
        ' An ozone chlorinator satisfies the Nature2-or-ozone check, which the salt chlorinator
        ' alone did not.
        objGateway.SaveNewEquipment("P-Home", New Equipment() With {.PoolId = m_iPoolId, .Type = EquipmentType.ChlorinatorOzone, .DateNew = Today})
        Assert.IsTrue(objGateway.DoesPoolHaveANature2OrOzoneChlorinator(m_iPoolId))
        objGateway.Dispose()
    End Sub

    <Test>
    Public Sub RemindersAreSavedUpdatedListedWhenDueAndDeleted()
        Dim objGateway As New ReminderGateway(False)
        Dim iId As Integer = objGateway.SaveNewReminder(New Reminder() With {.PoolId = m_iPoolId, .Description = "Clean filter", _
            .ActionType = ReminderActionType.OtherReminder, .Type = ReminderType.Months3, .DueDate = Today})
        Dim objReminder As Reminder = objGateway.GetReminderFromId(iId)
        Assert.AreEqual("Clean filter", objReminder.Description)
        ' A reminder saved this way is not a system reminder, unlike the two that SavePool
        ' created.
        Assert.IsFalse(objReminder.SystemRemind)
        ' Due today counts; the two system reminders of the new pool are not due yet.
        Assert.AreEqual({iId}, Ids(objGateway.GetListOfDueReminders()))

        objReminder.Description = "Backwash"
        objReminder.DueDate = Today.AddDays(3)
        objGateway.UpdateReminder(objReminder)
        Assert.AreEqual("Backwash", objGateway.GetReminderFromId(iId).Description)
        Assert.AreEqual(0, objGateway.GetListOfDueReminders().Count)
        ' After the edit, none is due. The pool holds three reminders: this one plus the two
        ' system reminders.
        Assert.AreEqual(3, objGateway.GetListOfRemindersForPoolId(m_iPoolId).Count)

        objGateway.DeleteReminder(iId)
        Assert.AreEqual(2, objGateway.GetListOfRemindersForPoolId(m_iPoolId).Count)
        objGateway.DeleteRemindersForPool(m_iPoolId)
        ' DeleteRemindersForPool removes the system reminders too. With only one pool in the
        ' database, the full list is then empty.
        Assert.AreEqual(0, objGateway.GetListOfReminders().Count)
        objGateway.Dispose()
    End Sub

    <Test>
    Public Sub ACompletedReminderMovesOnByItsTypeFromToday()
        Dim objGateway As New ReminderGateway(False)
        Dim iId As Integer = objGateway.SaveNewReminder(New Reminder() With {.PoolId = m_iPoolId, .Description = "Shock", _
            .ActionType = ReminderActionType.OtherReminder, .Type = ReminderType.Weeks2, .DueDate = Today.AddDays(-5)})
        ' The reminder was five days overdue. Completing it counts the two weeks of Weeks2 from
        ' today, not from the old due date, giving Today+14.
        objGateway.UpdateReminderFromDate(iId)
        Assert.AreEqual(Today.AddDays(14), objGateway.GetReminderFromId(iId).DueDate)
        ' A due date already later than the new one stays.
        Dim iLater As Integer = objGateway.SaveNewReminder(New Reminder() With {.PoolId = m_iPoolId, .Description = "Later", _
            .ActionType = ReminderActionType.OtherReminder, .Type = ReminderType.Week1, .DueDate = Today.AddDays(30)})
        ' Week1 would give Today+7, which is earlier than the Today+30 already set, so the due
        ' date is left alone.
        objGateway.UpdateReminderFromDate(iLater)
        Assert.AreEqual(Today.AddDays(30), objGateway.GetReminderFromId(iLater).DueDate)
        objGateway.Dispose()
    End Sub

    Private Shared Function Ids(ByVal objReminders As ReminderList) As Integer()
        ' Reads the list by index, 0 to Count-1, to collect the ReminderID values in list order.
        Return Enumerable.Range(0, objReminders.Count).Select(Function(i) objReminders(i).ReminderID).ToArray()
    End Function

    Private Function NewTest(ByVal dtDate As Date) As WaterTest
        ' Every field has a value that is not its default. A round trip can then be checked field
        ' by field.
        Return New WaterTest() With {.PoolId = m_iPoolId, .TestDate = dtDate, .WaterAppearance = TestWaterAppearance.Cloudy, _
            .pH = 7.4!, .Sanitiser1 = 1.5!, .Stabiliser = 40, .TotalAlkalinity = 100, .CalciumHardness = 250, .SaltLevel = 0, _
            .Notes = "ok", .TestType = WaterTestType.SilverTest, .SanitiserType = PoolSanitiserType.LiquidChlorine}
    End Function

    <Test>
    Public Sub WaterTestsAreSavedUpdatedAndDeleted()
        Dim objGateway As New WaterTestGateway(False)
        Dim iId As Integer = objGateway.SaveNewWaterTest(NewTest(New Date(2026, 12, 1)))
        Dim objTest As WaterTest = objGateway.GetWaterTestFromId(iId)
        Assert.AreEqual(7.4!, objTest.pH)
        Assert.AreEqual(WaterTestType.SilverTest, objTest.TestType)
        Assert.AreEqual(TestWaterAppearance.Cloudy, objTest.WaterAppearance)

        objTest.pH = 7.8!
        objTest.TotalAlkalinity = 80
        Using objDialogs As New Dialogs()
            ' Changing pH and alkalinity on update brings up no message box. Dialogs would record
            ' any that appeared.
            objGateway.UpdateWaterTest(objTest)
            Assert.IsEmpty(objDialogs.Messages)
        End Using
        objTest = objGateway.GetWaterTestFromId(iId)
        Assert.AreEqual(7.8!, objTest.pH)
        Assert.AreEqual(80, objTest.TotalAlkalinity)

        objGateway.DeleteWaterTest(iId)
        Assert.AreEqual(0, objGateway.GetListOfWaterTestsForPoolId(m_iPoolId).Count)
        objGateway.Dispose()
    End Sub

    <Test>
    Public Sub OnlyTheTwelveLatestTestsGoIntoTheXml()
        Dim objGateway As New WaterTestGateway(False)
        Dim aIds As New List(Of Integer)
        For i As Integer = 1 To 14
            ' Fourteen tests fall on 1 to 14 January 2026, one per day, so a later date means a
            ' later id.
            aIds.Add(objGateway.SaveNewWaterTest(NewTest(New Date(2026, 1, i))))
        Next
        Dim sXml As String = objGateway.GetTop12ForPoolAsXML(m_iPoolId)
        objGateway.Dispose()
        Dim objSet As New DataSet()
        ' ReadXml without a schema reads every element as a string, so TestId is compared with
        ' ToString().
        objSet.ReadXml(New IO.StringReader(sXml))
        Assert.AreEqual(12, objSet.Tables(0).Rows.Count)
        ' Newest first: the row for 14 January leads. The twelve kept are 3 to 14 January, so the
        ' test from 2 January is missing.
        Assert.AreEqual(aIds.Last().ToString(), objSet.Tables(0).Rows(0)("TestId"))
        StringAssert.DoesNotContain("<TestId>" & aIds(1) & "</TestId>", sXml)
    End Sub

End Class
