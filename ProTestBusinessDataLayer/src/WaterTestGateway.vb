' Reads and writes rows of the Tests table through one OleDataGrabber, building SQL as text in the
' same way as PoolGateway: quotes doubled by QuotesToDB, dates in US order inside #. Saving or
' editing a test passes its pool, test type and date to
' ReminderGateway.UpdateRemindersFromWaterTest, so reminders tied to water tests follow the new
' data. With the constructor flag True each data call disposes the grabber before returning.
' PoolGateway relies on this when it makes a fresh gateway just to call DeleteTestsForPool.
Option Strict On
Option Explicit On 

Imports ProTestBusinessDataLayer.OleDataGrabber
Imports ProTestBusinessDataLayer.DBTools

Public Class WaterTestGateway

#Region "Initialized Module and Local Data"

    ' ________________________________________________________________________________

    Private m_objOleDataGrabber As ProTestBusinessDataLayer.OleDataGrabber
    Private m_bDisposeImmediatelyAfterCall As Boolean

    ' ________________________________________________________________________________

    Public Sub New(ByVal bDisposeImmediatelyAfterCall As Boolean)

        TraceLog.Write("In WaterTestGateway New")
        ' One grabber per instance, shared by every method until Dispose sets it to Nothing.
        m_objOleDataGrabber = New OleDataGrabber(SystemFunctions.DatabaseLocation())
        TraceLog.Write("After Initialising OleDataGrabber")
        ' Setting Object Level Variables
        m_bDisposeImmediatelyAfterCall = bDisposeImmediatelyAfterCall
        TraceLog.Write("DisposeImmediatelyAfterCall=" & m_bDisposeImmediatelyAfterCall.ToString)

    End Sub

#End Region

#Region "Public Methods"

    ' ________________________________________________________________________________

    Public Function SaveNewWaterTest(ByVal objWaterTest As WaterTest) As Integer
        ' Thirteen columns matched in order by sValuesSQL; TestId is not supplied and is read back
        ' afterwards.
        Dim sFieldsSQL As String = "PoolId, TestDate, WaterAppearance, pH, Sanitiser1, Sanitiser2, " & _
            "Stabiliser, TotalAlkalinity, CalciumHardness, SaltLevel, Notes, TestType, SanitiserType"

        Dim sValuesSQL As String

        With objWaterTest
            ' Readings go in unquoted through ToString, Notes through QuotesToDB, and the enum
            ' fields as text from their conversion classes.
            sValuesSQL = .PoolId.ToString & ", #" & _
                DBTools.ConvertDateToUS(.TestDate.Month.ToString, .TestDate.Day.ToString, .TestDate.Year.ToString) & "#, '" & _
                ProTestBusinessDataLayer.TestWaterAppearanceConversion.TypeToString(.WaterAppearance) & "', " & _
                .pH.ToString & ", " & .Sanitiser1.ToString & ", " & .Sanitiser2.ToString & ", " & .Stabiliser.ToString & ", " & _
                .TotalAlkalinity.ToString & ", " & .CalciumHardness.ToString & ", " & .SaltLevel.ToString & ", '" & _
                DBTools.QuotesToDB(.Notes) & "', '" & ProTestBusinessDataLayer.WaterTestTypeConversion.TypeToString(.TestType) & _
                "', '" & PoolSanitiserTypeConversion.TypeToString(.SanitiserType) & "'"
        End With

        Dim dtMax As DataTable
        Dim iTestId As Integer

        m_objOleDataGrabber.InsertIntoTable(sFieldsSQL, sValuesSQL, "Tests")
        ' The new id is taken as the highest TestId in the table, which relies on the
        ' just-inserted row holding it.
        dtMax = m_objOleDataGrabber.GetDataTable("SELECT Max(TestId) as MaxId FROM Tests") ' Get The Max ID
        iTestId = DBTools.IntNullCheck(dtMax.Rows(0), "MaxId")

        ' Updating Any Reminders That Are Set To A Water Test, If This Water Test Is The Correct One
        Dim objReminderGateway As New ReminderGateway(True)
        ' Reminders are updated only after the test row is stored; this gateway was built with
        ' True and so releases its own grabber.
        objReminderGateway.UpdateRemindersFromWaterTest( _
            objWaterTest.PoolId, objWaterTest.TestType, objWaterTest.TestDate)
        objReminderGateway = Nothing

        If m_bDisposeImmediatelyAfterCall = True Then Dispose()

        Return iTestId

    End Function

    ' ________________________________________________________________________________

    Public Sub UpdateWaterTest(ByVal objWaterTest As WaterTest)

        ' Every editable column is rewritten from objWaterTest; PoolId is left as stored and the
        ' row is found by TestID.
        m_objOleDataGrabber.ExecuteCommand("UPDATE Tests SET " & _
            "TestDate = #" & _
            DBTools.ConvertDateToUS(objWaterTest.TestDate.Month.ToString, objWaterTest.TestDate.Day.ToString, objWaterTest.TestDate.Year.ToString) & _
            "#, WaterAppearance = '" & ProTestBusinessDataLayer.TestWaterAppearanceConversion.TypeToString(objWaterTest.WaterAppearance) & _
            "', pH = " & objWaterTest.pH.ToString & _
            ", Sanitiser1 = " & objWaterTest.Sanitiser1.ToString & _
            ", Sanitiser2 = " & objWaterTest.Sanitiser2.ToString & _
            ", Stabiliser = " & objWaterTest.Stabiliser.ToString & _
            ", TotalAlkalinity = " & objWaterTest.TotalAlkalinity.ToString & _
            ", CalciumHardness = " & objWaterTest.CalciumHardness.ToString & _
            ", SaltLevel = " & objWaterTest.SaltLevel.ToString & _
            ", Notes = '" & DBTools.QuotesToDB(objWaterTest.Notes) & _
            "', TestType = '" & ProTestBusinessDataLayer.WaterTestTypeConversion.TypeToString(objWaterTest.TestType) & _
            "', SanitiserType = '" & PoolSanitiserTypeConversion.TypeToString(objWaterTest.SanitiserType) & _
            "' WHERE TestId = " & objWaterTest.TestID.ToString)

        ' Updating Any Reminders That Are Set To A Water Test, If This Water Test Is The Correct One
        Dim objReminderGateway As New ReminderGateway(True)
        ' Same reminder update as on save, using the edited pool, type and date.
        objReminderGateway.UpdateRemindersFromWaterTest( _
            objWaterTest.PoolId, objWaterTest.TestType, objWaterTest.TestDate)
        objReminderGateway = Nothing

        If m_bDisposeImmediatelyAfterCall = True Then Dispose()

    End Sub

    ' ________________________________________________________________________________

    Public Function GetWaterTestFromId(ByVal iTestId As Integer) As WaterTest

        Dim objWaterTestList As New WaterTestList
        TraceLog.Write("About To Run SQL Query To Get Water Test")
        objWaterTestList.Fill(m_objOleDataGrabber.GetDataTable("Select * FROM Tests WHERE TestId = " & iTestId.ToString))
        TraceLog.Write("After SQL Query To Get Water Test")

        If m_bDisposeImmediatelyAfterCall = True Then Dispose()

        TraceLog.Write("After Dispose If Requested")

        ' Returns the first row, so iTestId must match a test.
        Return objWaterTestList.Item(0)

    End Function

    ' ________________________________________________________________________________

    Public Function GetTop12ForPoolAsXML(ByVal iPoolId As Integer) As String

        Dim dtWaterTests As DataTable

        ' The twelve highest TestIds for the pool, i.e. newest by id rather than by TestDate;
        ' fewer rows come back if the pool has fewer tests.
        dtWaterTests = m_objOleDataGrabber.GetDataTable("SELECT TOP 12 *  from Tests WHERE " _
            & "PoolId = " & iPoolId.ToString & " order by testid desc")

        If m_bDisposeImmediatelyAfterCall = True Then Dispose()

        Dim dsThis As New DataSet
        ' The DataSet keeps its default name, so the XML root is NewDataSet.
        dsThis.Tables.Add(dtWaterTests)
        Return dsThis.GetXml

    End Function

    ' ________________________________________________________________________________

    Public Function GetListOfWaterTests() As WaterTestList

        Dim objWaterTestList As New WaterTestList
        objWaterTestList.Fill(m_objOleDataGrabber.GetDataTable("Select * FROM Tests"))

        If m_bDisposeImmediatelyAfterCall = True Then Dispose()

        Return objWaterTestList

    End Function

    ' ________________________________________________________________________________

    Public Sub Dispose()

        ' The Nothing check lets Dispose be called more than once.
        If Not m_objOleDataGrabber Is Nothing Then m_objOleDataGrabber.Dispose()
        m_objOleDataGrabber = Nothing
        System.GC.SuppressFinalize(Me)

    End Sub

    ' ________________________________________________________________________________

    Public Function GetListOfWaterTestsForPoolId(ByVal iPoolId As Integer) As WaterTestList

        Dim objWaterTestList As New WaterTestList
        ' Ordered by TestDate newest first, unlike GetTop12ForPoolAsXML, which orders by id.
        objWaterTestList.Fill(m_objOleDataGrabber.GetDataTable( _
            "Select * FROM Tests WHERE PoolId = " & iPoolId.ToString & " ORDER BY TestDate DESC"))

        If m_bDisposeImmediatelyAfterCall = True Then Dispose()

        Return objWaterTestList

    End Function

    ' ________________________________________________________________________________

    Public Sub DeleteWaterTest(ByVal iTestId As Integer)

        ' Unlike save and update, deleting a test does not call ReminderGateway.
        m_objOleDataGrabber.ExecuteCommand("DELETE FROM Tests WHERE TestId = " & iTestId.ToString)

        If m_bDisposeImmediatelyAfterCall = True Then Dispose()

    End Sub

    ' ________________________________________________________________________________

    Public Sub DeleteTestsForPool(ByVal iPoolId As Integer)

        ' Removes every test for the pool; PoolGateway.DeletePoolAndAllAssociatedElements calls
        ' this when a pool is deleted.
        m_objOleDataGrabber.ExecuteCommand("DELETE FROM Tests WHERE PoolId = " & iPoolId.ToString)

        If m_bDisposeImmediatelyAfterCall = True Then Dispose()

    End Sub

#End Region


End Class
