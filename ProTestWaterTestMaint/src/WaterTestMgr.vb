' Runs the add and edit flows for pool water tests. Each method opens a modal FWaterTestDetails
' dialog and, only when its Response is OK, copies the dialog's readings onto a WaterTest and
' writes it through WaterTestGateway. The unit-of-measure choice given to the constructor is the
' only shared state, and it is passed to every dialog the manager opens. In both flows the
' sanitiser type comes from the pool record, read through PoolGateway after the dialog closes,
' rather than from the dialog. Adding opens an empty dialog, while editing first reads the stored
' test and loads it into the dialog.
Imports ProTestBusinessDataLayer

Public Class WaterTestMgr

    ''' <summary>
    ''' Set once in the constructor and passed unchanged to every details form, so all tests opened
    ''' by one manager use the same units.
    ''' </summary>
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
        Dim frmWaterTest As New FWaterTestDetails(iPoolId, iPoolSurface, bPoolHaveSaltChlorinator, iWaterTestType, m_iUnitMeasureType)
        'load the relevant select lists
        TraceLog.Write("About To Load Water Test Data Into Water Test Details Screen")
        ' Nothing is passed because no stored test exists yet, whereas EditWaterTest passes the
        ' loaded record here.
        frmWaterTest.LoadWaterTestData(Nothing)
        'display water test screen
        TraceLog.Write("About To ShowDialog")
        ' ShowDialog blocks until the form closes, so the Response checked next is the user's
        ' final choice.
        frmWaterTest.ShowDialog()

        ' Nothing is saved unless the form was closed with OK, as ReminderMgr.NewReminder does.
        If frmWaterTest.Response <> MsgBoxResult.Ok Then
            frmWaterTest.Dispose()
            Return 0
        End If

        'create new test from test details form values
        Dim objPoolGateway As New PoolGateway(True)
        ' The pool is only looked up on the OK path, so a cancelled dialog costs no database read.
        Dim thisPool As Pool = objPoolGateway.GetPoolFromId(iPoolId)
        objPoolGateway = Nothing
        Dim thisPoolSanitiserType As PoolSanitiserType = thisPool.SanitiserType
        thisPool = Nothing

        Dim objNewWaterTest As New WaterTest

        With objNewWaterTest
            .PoolId = iPoolId
            ' Every conversion runs before SaveNewWaterTest is called, so a value that fails to
            ' convert stops the method before anything is written.
            .TestDate = CDate(frmWaterTest.TestDate)
            .WaterAppearance = frmWaterTest.WaterAppearance
            .TestType = frmWaterTest.TestType
            .pH = CSng(frmWaterTest.pH)
            .Sanitiser1 = CSng(frmWaterTest.Sanitiser1)
            .Sanitiser2 = CSng(frmWaterTest.Sanitiser2)
            .Stabiliser = CInt(frmWaterTest.Stabiliser)
            .TotalAlkalinity = CInt(frmWaterTest.TotalAlkalinity)
            .CalciumHardness = CInt(frmWaterTest.CalciumHardness)
            .SaltLevel = CSng(frmWaterTest.SaltLevel)
            .Notes = frmWaterTest.Notes
            .SanitiserType = thisPoolSanitiserType
        End With
        Dim objWaterTestGateway As WaterTestGateway = New WaterTestGateway(True)
        ' The gateway's returned id is passed straight back to the caller as this method's result.
        iNewWaterTestId = objWaterTestGateway.SaveNewWaterTest(objNewWaterTest)
        objWaterTestGateway = Nothing
        objNewWaterTest = Nothing

        ' The form is disposed only after all its values have been copied into the record.
        frmWaterTest.Dispose()
        frmWaterTest = Nothing
        Return iNewWaterTestId
    End Function

    Public Function EditWaterTest(ByVal iWaterTestId As Integer, ByVal iPoolSurface As PoolSurface, ByVal bPoolHaveSaltChlorinator As Boolean) As Boolean
        EditWaterTest = False

        TraceLog.Write("Initialising WaterTestGateway")
        Dim objWaterTestGateway As WaterTestGateway = New WaterTestGateway(True)

        TraceLog.Write("Getting Water Test = " + iWaterTestId.ToString)
        ' The returned record's PoolId is read immediately below, so the id must match a stored
        ' test.
        Dim thisWaterTest As WaterTest = objWaterTestGateway.GetWaterTestFromId(iWaterTestId)
        TraceLog.Write("About To Clean Up WaterTestGateway")
        objWaterTestGateway = Nothing
        TraceLog.Write("Cleaned Up WaterTestGateway")


        'initialising test details form- existing water test
        Dim frmWaterTest As New FWaterTestDetails(thisWaterTest.PoolId, iPoolSurface, bPoolHaveSaltChlorinator, WaterTestType.YellowTest, m_iUnitMeasureType)
        TraceLog.Write("About to Load Water Test Data")
        frmWaterTest.LoadWaterTestData(thisWaterTest)
        TraceLog.Write("About To ShowDialog")

        frmWaterTest.ShowDialog()

        ' True is returned only after an OK and an update. Any other response leaves the stored
        ' test unchanged and returns False.
        If frmWaterTest.Response = MsgBoxResult.Ok Then

            'update test from test details form values
            Dim objPoolGateway As New PoolGateway(True)
            Dim thisPool As Pool = objPoolGateway.GetPoolFromId(thisWaterTest.PoolId)
            objPoolGateway = Nothing
            Dim thisPoolSanitiserType As PoolSanitiserType = thisPool.SanitiserType
            thisPool = Nothing


            With thisWaterTest
                ' TestID is set to the id the caller asked for, which ties the update to that
                ' record.
                .TestID = iWaterTestId
                .TestDate = CDate(frmWaterTest.TestDate)
                .WaterAppearance = frmWaterTest.WaterAppearance
                .TestType = frmWaterTest.TestType
                .pH = CSng(frmWaterTest.pH)
                .Sanitiser1 = CSng(frmWaterTest.Sanitiser1)
                .Sanitiser2 = CSng(frmWaterTest.Sanitiser2)
                .Stabiliser = CInt(frmWaterTest.Stabiliser)
                .TotalAlkalinity = CInt(frmWaterTest.TotalAlkalinity)
                .CalciumHardness = CInt(frmWaterTest.CalciumHardness)
                .SaltLevel = CSng(frmWaterTest.SaltLevel)
                .Notes = frmWaterTest.Notes
                .SanitiserType = thisPoolSanitiserType
            End With

            ' A new gateway is created because the first one was released right after the read.
            objWaterTestGateway = New WaterTestGateway(True)
            objWaterTestGateway.UpdateWaterTest(thisWaterTest)

            objWaterTestGateway = Nothing
            thisWaterTest = Nothing
            frmWaterTest.Dispose()
            frmWaterTest = Nothing
            Return True
        Else
            thisWaterTest = Nothing
            frmWaterTest.Dispose()
            frmWaterTest = Nothing
            Return False
        End If

    End Function

    ''' <summary>
    ''' Only the unit type is stored. Pool details are supplied per call, so one manager can serve
    ''' any number of pools.
    ''' </summary>
    Public Sub New(ByVal iUnitMeasureType As UnitMeasureType)
        MyBase.New()
        m_iUnitMeasureType = iUnitMeasureType
    End Sub

End Class
