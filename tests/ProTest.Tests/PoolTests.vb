''' <summary>Pools through PoolGateway, as the programs save, change, list and delete them.</summary>
<TestFixture>
Public Class PoolTests
    Inherits DatabaseTest

    <Test>
    Public Sub SaveNewPoolCreatesTheTwoSystemRemindersAndALogEntry()
        SaveClient()
        Dim iPoolId As Integer = SavePool("Backyard")

        ' The pool reads back with the values that SavePool gave it, including the built date.
        Dim objPool As Pool = New PoolGateway(True).GetPoolFromId(iPoolId)
        Assert.AreEqual("Backyard", objPool.Name)
        Assert.AreEqual(PoolSurface.Concrete, objPool.Surface)
        Assert.AreEqual(New Date(2015, 3, 5), objPool.BuiltDate)

        ' Home edition (no SystemSettings row): basic test in two weeks, advanced in a month.
        Dim objReminders As ReminderList = New ReminderGateway(True).GetListOfRemindersForPoolId(iPoolId)
        Assert.AreEqual(2, objReminders.Count)
        Assert.AreEqual(ReminderActionType.BasicWaterTestReminder, objReminders(0).ActionType)
        Assert.AreEqual(ReminderType.Weeks2, objReminders(0).Type)
        Assert.AreEqual(Today.AddDays(14), objReminders(0).DueDate.Date)
        Assert.AreEqual(ReminderType.Month1, objReminders(1).Type)
        Assert.IsTrue(objReminders(1).SystemRemind)

        ' Only the pool's save writes a row of type 'Pool'. It is tagged with the client's rego id
        ' and carries the pool serialised as XML.
        Dim objLog As DataRowCollection = Rows("SELECT * FROM Log WHERE ObjectType = 'Pool'")
        Assert.AreEqual(1, objLog.Count)
        Assert.AreEqual("A", objLog(0)("ObjectAction"))
        Assert.AreEqual("R-100", objLog(0)("ClientRegoId"))
        StringAssert.Contains("<Name>Backyard</Name>", objLog(0)("ObjectData").ToString())
    End Sub

    <Test>
    Public Sub FieldUpdatesAreStoredAndReadBack()
        SaveClient()
        Dim iPoolId As Integer = SavePool("Front")
        Dim objGateway As New PoolGateway(False)
        ' The name holds an apostrophe. The volume is passed as text and reads back as the number
        ' 42000.
        objGateway.UpdateNameForPool(iPoolId, "Kids' pool")
        objGateway.UpdateVolumeForPool(iPoolId, "42000")
        ' Surface and sanitiser are stored as the strings their conversion classes produce, then
        ' read back as enum values.
        objGateway.UpdateSurfaceForPool(iPoolId, PoolSurfaceConversion.TypeToString(PoolSurface.Pebbled))
        objGateway.UpdateIndoorForPool(iPoolId, True)
        objGateway.UpdateBuiltDateForPool(iPoolId, New Date(2001, 12, 31))
        objGateway.UpdateSanitiserForPool(iPoolId, PoolSanitiserTypeConversion.TypeToString(PoolSanitiserType.Bromine))
        objGateway.UpdateNotesForPool(iPoolId, "Leaf cover")
        objGateway.Dispose()

        Dim objPool As Pool = New PoolGateway(True).GetPoolFromId(iPoolId)
        Assert.AreEqual("Kids' pool", objPool.Name)
        Assert.AreEqual(42000, objPool.Volume)
        Assert.AreEqual(PoolSurface.Pebbled, objPool.Surface)
        Assert.IsTrue(objPool.Indoor)
        Assert.AreEqual(New Date(2001, 12, 31), objPool.BuiltDate)
        Assert.AreEqual(PoolSanitiserType.Bromine, objPool.SanitiserType)
        Assert.AreEqual("Leaf cover", objPool.Notes)
    End Sub

    <Test>
    Public Sub ListsSplitPoolsByRegistrationDate()
        SaveClient()
        Dim iCurrent As Integer = SavePool("Current")
        Dim iSoon As Integer = SavePool("Soon")
        Dim iDue As Integer = SavePool("Due")
        Dim objGateway As New PoolGateway(False)
        ' The update takes both the old and the new rego id. "Soon" now falls due in a month and
        ' "Due" today, while "Current" stays a year away.
        objGateway.UpdateRegoIdAndDueDateForPool(iSoon, "P-Soon", "P-Soon2", Today.AddMonths(1))
        objGateway.UpdateRegoIdAndDueDateForPool(iDue, "P-Due", "P-Due2", Today)

        ' The plain list leaves out the pool due today. The almost-due list holds the pools due
        ' within a month, including today. The demo list holds only the pool due today.
        CollectionAssert.AreEquivalent({iCurrent, iSoon}, Ids(objGateway.GetListOfPools()))
        CollectionAssert.AreEquivalent({iSoon, iDue}, Ids(objGateway.GetListOfPoolsWithRegoAlmostDue()))
        CollectionAssert.AreEquivalent({iDue}, Ids(objGateway.GetListOfPoolsWithDemoDue()))
        objGateway.Dispose()
    End Sub

    ''' <summary>
    ''' Collects PoolId values by index, so the order is the order the gateway returned.
    ''' </summary>
    Private Shared Function Ids(ByVal objPools As PoolList) As List(Of Integer)
        Dim aIds As New List(Of Integer)
        For i As Integer = 0 To objPools.Count - 1
            aIds.Add(objPools(i).PoolId)
        Next
        Return aIds
    End Function

    <Test>
    Public Sub PoolsAreFoundByIdAndByNameWhateverItsCase()
        SaveClient()
        Dim iFirst As Integer = SavePool("Lagoon")
        Dim iSecond As Integer = SavePool("Spa Pool", iType:=PoolType.Spa)
        Dim objGateway As New PoolGateway(False)
        ' The name lookup ignores case: "spa pool" finds "Spa Pool".
        Assert.AreEqual(iSecond, objGateway.GetPoolFromName("spa pool").PoolId)
        Assert.AreEqual(PoolType.Spa, objGateway.GetPoolFromId(iSecond).Type)
        ' The second argument is a pool id to leave out. "LAGOON" is taken by another pool when
        ' checking from the spa, but not when checking from the Lagoon pool itself.
        Assert.IsTrue(objGateway.DoesPoolWithNameAlreadyExist("LAGOON", iSecond))
        Assert.IsFalse(objGateway.DoesPoolWithNameAlreadyExist("Lagoon", iFirst))
        objGateway.Dispose()
    End Sub

    <Test>
    Public Sub AListIsWalkedByMoveNextAndCurrentOrByForEach()
        SaveClient()
        SavePool("Lagoon")
        SavePool("Spa Pool")
        Dim objPools As PoolList = New PoolGateway(True).GetListOfPools()
        Dim aNames As New List(Of String)
        ' MoveNext and Current walk the two pools in saved order. The count guard only caps the
        ' loop if MoveNext never returns False.
        Do While objPools.MoveNext() AndAlso aNames.Count < 3
            aNames.Add(objPools.Current.Name)
        Loop
        ' Cast to the non-generic IEnumerable, For Each starts again from the first pool, whatever
        ' position MoveNext left behind.
        For Each objPool As Pool In CType(objPools, IEnumerable)
            aNames.Add(objPool.Name)
        Next
        CollectionAssert.AreEqual({"Lagoon", "Spa Pool", "Lagoon", "Spa Pool"}, aNames)
    End Sub

    <Test>
    Public Sub DeletingAPoolDeletesEverythingItHolds()
        SaveClient()
        Dim iPoolId As Integer = SavePool("Gone")
        Dim iKept As Integer = SavePool("Kept")
        ' Both pools get one chemical, one piece of equipment and one water test. Each also has
        ' the two reminders made by SavePool, so every table below has rows for both.
        For Each iId As Integer In {iPoolId, iKept}
            Dim objChemical As New Chemical() With {.PoolId = iId, .Type = ChemicalType.Clarifier, .Rate = ChemicalRate.Weekly, _
                .RateCoverage = ChemicalRateCoverage.AllYearRound, .Units = ChemicalUnit.Litres, .DosageDueDate = Today}
            Call New ChemicalGateway(True).SaveNewChemical(objChemical)
            Call New EquipmentGateway(True).SaveNewEquipment("P-1", New Equipment() With {.PoolId = iId, .Type = EquipmentType.Pump, .DateNew = Today})
            Call New WaterTestGateway(True).SaveNewWaterTest(New WaterTest() With {.PoolId = iId, .TestDate = Today, .WaterAppearance = TestWaterAppearance.Clear})
        Next

        Call New PoolGateway(True).DeletePoolAndAllAssociatedElements(iPoolId)

        For Each sTable As String In {"Pool", "Chemicals", "Equipment", "Reminders", "Tests"}
            ' The delete reaches chemicals, equipment, reminders and tests for that PoolId only.
            ' The kept pool's rows stay in each table.
            Assert.AreEqual(0, Rows("SELECT * FROM " & sTable & " WHERE PoolId = ?", iPoolId).Count, sTable)
            Assert.AreNotEqual(0, Rows("SELECT * FROM " & sTable & " WHERE PoolId = ?", iKept).Count, sTable)
        Next
        ' The delete writes exactly one 'D' log row, whose ObjectData is just the deleted pool's
        ' id.
        Assert.AreEqual(1, Rows("SELECT * FROM Log WHERE ObjectAction = 'D' AND ObjectData = ?", iPoolId).Count)
    End Sub

End Class
