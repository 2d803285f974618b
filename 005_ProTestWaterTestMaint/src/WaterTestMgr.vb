Imports ProTestBusinessDataLayer

Public Class WaterTestMgr

    Private m_iUnitMeasureType As UnitMeasureType

    ''' <summary>
    ''' Returns the id that SaveNewWaterTest gives the new record, or 0 when the form was cancelled.
    ''' </summary>
    Public Function NewWaterTest(ByVal iPoolId As Integer, ByVal iPoolSurface As PoolSurface, ByVal bPoolHaveSaltChlorinator As Boolean, Optional ByVal iWaterTestType As WaterTestType = WaterTestType.YellowTest) As Integer
        Dim iNewWaterTestId As Integer
        TraceLog.Write("Displaying Water Test Details Screen")
        TraceLog.Write("  PoolId=" + iPoolId.ToString)
        TraceLog.Write("  PoolSurfaceId=" + iPoolSurface.ToString)
        TraceLog.Write("  PoolHaveSaltChlorinator=" + bPoolHaveSaltChlorinator.ToString)
        TraceLog.Write("  WaterTestType=" + iWaterTestType.ToString)
        TraceLog.Write("  UnitMeasureType=" + m_iUnitMeasureType.ToString)

        'initialising test details form- new water test
        Dim FWaterTest As New FWaterTestDetails(iPoolId, iPoolSurface, bPoolHaveSaltChlorinator, iWaterTestType, m_iUnitMeasureType)
        'load the relevant select lists
        TraceLog.Write("About To Load Water Test Data Into Water Test Details Screen")
        ' Passing Nothing loads the form with no existing test for a new entry.
        FWaterTest.LoadWaterTestData(Nothing)
        'display water test screen
        TraceLog.Write("About To ShowDialog")
        FWaterTest.ShowDialog()

        ' Nothing is saved unless the form was closed with OK, as ReminderMgr.NewReminder does.
        If FWaterTest.Response <> MsgBoxResult.Ok Then
            FWaterTest.Dispose()
            Return 0
        End If

        'create new test from test details form values
        Dim PoolManager As New PoolGateway(True)
        ' The sanitiser type is read from the pool at save time, in the same way as in
        ' EditWaterTest.
        Dim thisPool As Pool = PoolManager.GetPoolFromId(iPoolId)
        PoolManager = Nothing
        Dim thisPoolSanitiserType As PoolSanitiserType = thisPool.SanitiserType
        thisPool = Nothing

        Dim objNewWaterTest As New WaterTest

        With objNewWaterTest
            .PoolId = iPoolId
            .TestDate = CDate(FWaterTest.TestDate)
            .WaterAppearance = FWaterTest.WaterAppearance
            .TestType = FWaterTest.TestType
            .pH = CSng(FWaterTest.pH)
            .Sanitiser1 = CSng(FWaterTest.Sanitiser1)
            .Sanitiser2 = CSng(FWaterTest.Sanitiser2)
            ' CInt rounds to the nearest even integer on a tie, so 2.5 is stored as 2.
            .Stabiliser = CInt(FWaterTest.Stabiliser)
            .TotalAlkalinity = CInt(FWaterTest.TotalAlkalinity)
            .CalciumHardness = CInt(FWaterTest.CalciumHardness)
            .SaltLevel = CSng(FWaterTest.SaltLevel)
            .Notes = FWaterTest.Notes
            .SanitiserType = thisPoolSanitiserType
        End With
        Dim WaterTestManager As WaterTestGateway = New WaterTestGateway(True)
        iNewWaterTestId = WaterTestManager.SaveNewWaterTest(objNewWaterTest)
        WaterTestManager = Nothing
        objNewWaterTest = Nothing

        FWaterTest.Dispose()
        FWaterTest = Nothing
        Return iNewWaterTestId
    End Function

    ''' <summary>
    ''' Returns True only when the dialog closed with OK and the update was sent.
    ''' </summary>
    Public Function EditWaterTest(ByVal iWaterTestId As Integer, ByVal iPoolSurface As PoolSurface, ByVal bPoolHaveSaltChlorinator As Boolean) As Boolean
        EditWaterTest = False

        TraceLog.Write("Initialising WaterTestGateway")
        Dim Manager As WaterTestGateway = New WaterTestGateway(True)

        TraceLog.Write("Getting Water Test = " + iWaterTestId.ToString)
        Dim thisWaterTest As WaterTest = Manager.GetWaterTestFromId(iWaterTestId)
        TraceLog.Write("About To Clean Up WaterTestGateway")
        Manager = Nothing
        TraceLog.Write("Cleaned Up WaterTestGateway")


        'initialising test details form- existing water test
        Dim FWaterTest As New FWaterTestDetails(thisWaterTest.PoolId, iPoolSurface, bPoolHaveSaltChlorinator, WaterTestType.YellowTest, m_iUnitMeasureType)
        TraceLog.Write("About to Load Water Test Data")
        FWaterTest.LoadWaterTestData(thisWaterTest)
        TraceLog.Write("About To ShowDialog")

        FWaterTest.ShowDialog()

        ' Only an OK result writes the edited values back. Any other result returns False and
        ' leaves the stored test unchanged.
        If FWaterTest.Response = MsgBoxResult.Ok Then

            'update test from test details form values
            Dim PoolManager As New PoolGateway(True)
            ' The sanitiser type comes from the pool record as it stands when the dialog
            ' closes, not from the form. A saved test therefore carries the pool's current
            ' sanitiser type.
            Dim thisPool As Pool = PoolManager.GetPoolFromId(thisWaterTest.PoolId)
            PoolManager = Nothing
            Dim thisPoolSanitiserType As PoolSanitiserType = thisPool.SanitiserType
            thisPool = Nothing


            With thisWaterTest
                ' TestID is set again to the requested id, so UpdateWaterTest targets the
                ' record that was loaded.
                .TestID = iWaterTestId
                .TestDate = CDate(FWaterTest.TestDate)
                .WaterAppearance = FWaterTest.WaterAppearance
                .TestType = FWaterTest.TestType
                .pH = CSng(FWaterTest.pH)
                .Sanitiser1 = CSng(FWaterTest.Sanitiser1)
                .Sanitiser2 = CSng(FWaterTest.Sanitiser2)
                ' CInt rounds to the nearest even integer on a tie. For example, 80.5 becomes
                ' 80 and 81.5 becomes 82.
                .Stabiliser = CInt(FWaterTest.Stabiliser)
                .TotalAlkalinity = CInt(FWaterTest.TotalAlkalinity)
                .CalciumHardness = CInt(FWaterTest.CalciumHardness)
                .SaltLevel = CSng(FWaterTest.SaltLevel)
                .Notes = FWaterTest.Notes
                .SanitiserType = thisPoolSanitiserType
            End With

            Dim NewManager As New WaterTestGateway(True)
            NewManager.UpdateWaterTest(thisWaterTest)

            NewManager = Nothing
            thisWaterTest = Nothing
            FWaterTest.Dispose()
            FWaterTest = Nothing
            Return True
        Else
            thisWaterTest = Nothing
            FWaterTest.Dispose()
            FWaterTest = Nothing
            Return False
        End If

    End Function

    ''' <summary>
    ''' The unit type is fixed for this manager and passed to every form it opens.
    ''' </summary>
    Public Sub New(ByVal iUnitMeasureType As UnitMeasureType)
        MyBase.New()
        m_iUnitMeasureType = iUnitMeasureType
    End Sub

End Class
