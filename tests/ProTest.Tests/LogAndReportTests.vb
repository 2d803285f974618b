''' <summary>The log and message rows that travel to the web service, and the report tables.</summary>
<TestFixture>
Public Class LogAndReportTests
    Inherits DatabaseTest

    <Test>
    Public Sub NothingIsLoggedForTheDemoRegistration()
        ' The client's rego id is the demo tag. Saving the client and its pool then writes no Log
        ' row at all.
        SaveClient(RegTag.Demo)
        SavePool("Demo pool")
        Assert.AreEqual(0, Rows("SELECT * FROM Log").Count)
    End Sub

    <Test>
    Public Sub LogRecordsComeOldestFirstAndOnlyDigitListsDelete()
        SaveClient()
        For i As Integer = 1 To 4
            ' Each entry's ObjectData holds a line break inside the tag. The later check expects
            ' "<a>1</a>", so the line break is gone when the row is read back.
            Call New LogGateway(True).InsertLogEntry("P-" & i, "U", "Pool", "<a>" & vbCrLf & i & "</a>")
        Next
        ' The log now has five rows: one from SaveClient and the four just inserted. Asking for
        ' the first three returns the client's row first, then entries 1 and 2, oldest first, in
        ' the LogInfo table of a DataSet named ProTestInfo.
        Dim objSet As DataSet = New LogGateway(True).GetFirstNumLogRecords(3)
        Assert.AreEqual("ProTestInfo", objSet.DataSetName)
        Dim objRows As DataRowCollection = objSet.Tables("LogInfo").Rows
        Assert.AreEqual(3, objRows.Count)
        Assert.AreEqual("R-100", objRows(0)("ClientRegoId"))
        Assert.AreEqual("<a>1</a>", objRows(1)("ObjectData"))
        ' These are the ids of inserted entries 1 and 2, joined as a comma-separated list, the
        ' form DeleteLogEntries accepts.
        Dim sIds As String = objRows(1)("LogId").ToString() & ", " & objRows(2)("LogId").ToString()

        ' This text would match every row if it were used as SQL. The count staying at five shows
        ' that a list holding anything but digits and commas deletes nothing.
        Call New LogGateway(True).DeleteLogEntries("1 OR 1=1")
        Assert.AreEqual(5, Rows("SELECT * FROM Log").Count)
        Call New LogGateway(True).DeleteLogEntries(sIds)
        ' Removing the two listed ids leaves the client's row and entries 3 and 4.
        Assert.AreEqual(3, Rows("SELECT * FROM Log").Count)
    End Sub

    <Test>
    Public Sub MessagesCarryThePoolsChemicalsAndTests()
        SaveClient()
        Dim iPoolId As Integer = SavePool("Msg")
        Call New WaterTestGateway(True).SaveNewWaterTest(New WaterTest() With {.PoolId = iPoolId, .TestDate = Today, .pH = 7.2!})
        Call New MessageGateway(True).InsertMsgEntry(iPoolId, "P-Msg", "Help", "Green again")
        ' The message row also carries the pool's water tests as XML. The pH saved as 7.2! shows
        ' up as the element text 7.2.
        Dim objRows As DataRowCollection = New MessageGateway(True).GetFirstNumMessageRecords(10).Tables("MessageInfo").Rows
        Assert.AreEqual(1, objRows.Count)
        Assert.AreEqual("Green again", objRows(0)("Message"))
        StringAssert.Contains("<pH>7.2</pH>", objRows(0)("WaterTestHistory").ToString())
        ' "x" is not a list of ids, so the message stays. Deleting by its real MessageId then
        ' empties the table.
        Call New MessageGateway(True).DeleteMessageEntries("x")
        Assert.AreEqual(1, Rows("SELECT * FROM Message").Count)
        Call New MessageGateway(True).DeleteMessageEntries(objRows(0)("MessageId").ToString())
        Assert.AreEqual(0, Rows("SELECT * FROM Message").Count)
    End Sub

    <Test>
    Public Sub ReportTablesHoldTheStepsAndImagesUntilCleared()
        Dim objGateway As New ReportGateway(False)
        ' Steps go in out of order, and one holds quotes. The step is later found by OrderNum, and
        ' its Details come back unchanged.
        objGateway.InsertIntoTreatmentProgram(2, "Add 'Shock'")
        objGateway.InsertIntoTreatmentProgram(1, "Brush")
        objGateway.InsertIntoMaintenanceProgram(1, "Weekly test")
        objGateway.LoadTmtRptImage({1, 2, 3}, {9})
        ' A second image load replaces the first rather than adding a row: one settings row
        ' remains, holding {4, 5} as the picture.
        objGateway.LoadTmtRptImage({4, 5}, {8, 7})

        Dim objSteps As DataTable = objGateway.GetTreatmentProgramDataTable()
        Assert.AreEqual("TreatmentProgram", objSteps.TableName)
        Dim objStep As DataRow = objSteps.Select("OrderNum = 2")(0)
        ' The Step column is built from OrderNum as "STEP n: ", here "STEP 2: ".
        Assert.AreEqual("STEP 2: ", objStep("Step"))
        Assert.AreEqual("Add 'Shock'", objStep("Details"))
        Dim objImages As DataTable = objGateway.GetTmtRptSettingsDataTable()
        Assert.AreEqual(1, objImages.Rows.Count)
        Assert.AreEqual(New Byte() {4, 5}, objImages.Rows(0)("TmtReportPic"))

        objGateway.DeleteInfoInAllReportTables()
        Assert.AreEqual(0, objGateway.GetTreatmentProgramDataTable().Rows.Count)
        Assert.AreEqual(0, objGateway.GetMaintenanceProgramDataTable().Rows.Count)
        ' Clearing removes the treatment and maintenance steps but keeps the single image settings
        ' row.
        Assert.AreEqual(1, objGateway.GetTmtRptSettingsDataTable().Rows.Count)
        objGateway.Dispose()
    End Sub

    <Test>
    Public Sub CheckDBUpdateToDateCreatesOnlyTheMissingReportTables()
        ' Two of the three report tables are dropped, and the third gets a row. Execute goes
        ' through OleDataGrabber, while Rows reads the same file with SQLite.
        Execute("DROP TABLE TreatmentProgram")
        Execute("DROP TABLE TmtRptSettings")
        Execute("INSERT INTO MaintenanceProgram (OrderNum, Details) VALUES (1, 'kept')")
        Dim objGateway As New DBGateway(False)
        ' CheckDBUpdateToDate recreates only the two missing tables. MaintenanceProgram, which
        ' still existed, keeps its one row, as the count after Dispose shows.
        objGateway.CheckDBUpdateToDate()
        Dim objNames As IEnumerable(Of String) = objGateway.GetTableSchemaForAllTables().Rows.Cast(Of DataRow).Select(Function(r) r("TABLE_NAME").ToString())
        CollectionAssert.IsSubsetOf({"TreatmentProgram", "MaintenanceProgram", "TmtRptSettings"}, objNames)
        objGateway.Dispose()
        Assert.AreEqual(1, Rows("SELECT * FROM MaintenanceProgram").Count)

        Dim objReport As New ReportGateway(True)
        ' Into the recreated table, the second array is stored as TmtReportAd, so that column
        ' reads back {2}.
        objReport.LoadTmtRptImage({1}, {2})
        Assert.AreEqual(New Byte() {2}, New ReportGateway(True).GetTmtRptSettingsDataTable().Rows(0)("TmtReportAd"))
    End Sub

End Class
