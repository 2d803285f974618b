Imports ProTestWaterTestMaint

''' <summary>The water test jobs of ProTestWaterTestMaint: new and edited tests through WaterTestMgr and FWaterTestDetails, and the osmosis check.</summary>
<TestFixture>
Public Class WaterTestTests
    Inherits DatabaseTest

    ''' <summary>
    ''' Id of the fibreglass pool saved before each test, with the client and general settings the
    ''' forms read.
    ''' </summary>
    Private m_iPoolId As Integer

    <SetUp>
    Public Sub SavePoolWithClient()
        SaveClient()
        SaveGeneralInfo()
        m_iPoolId = SavePool("Glass", PoolSurface.FibreGlass)
    End Sub

    Private Shared Function Find(Of T As Control)(ByVal objForm As Form, ByVal sName As String) As T
        ' Uses the same lookup as the reminder tests: nested controls are searched, and the name
        ' must match exactly one control.
        Return ReminderWindowTests.Find(Of T)(objForm, sName)
    End Function

    ''' <summary>Fills the water test form as a user would: the appearance and the pH, then OK.</summary>
    Friend Shared Sub FillTest(ByVal objForm As Form, ByVal sAppearance As String, ByVal dPH As Decimal)
        ' The appearance is set first because OK refuses a test without one. The pH is a Decimal
        ' because NumericUpDown.Value is Decimal.
        Find(Of ComboBox)(objForm, "cmbWaterAppearance").SelectedItem = sAppearance
        Find(Of NumericUpDown)(objForm, "txtpH").Value = dPH
        Find(Of Button)(objForm, "btnOK").PerformClick()
    End Sub

    <Test>
    Public Sub ANewTestIsSavedOnOKAndNotWhenCancelled()
        Dim objManager As New WaterTestMgr(UnitMeasureType.Metric)
        Using objDialogs As New Dialogs()
            ' Cancel on the form makes NewWaterTest return 0 and saves nothing, as the empty list
            ' for the pool shows.
            objDialogs.OnForm = Sub(f) Find(Of Button)(f, "btnCancel").PerformClick()
            Assert.AreEqual(0, objManager.NewWaterTest(m_iPoolId, PoolSurface.FibreGlass, False))
            Assert.AreEqual(0, New WaterTestGateway(True).GetListOfWaterTestsForPoolId(m_iPoolId).Count)

            ' The first call presses OK with no appearance, which gives the one message and keeps
            ' the form. OnForm is then swapped so the next call fills the form as a cloudy test
            ' with pH 7.8.
            objDialogs.OnForm = Sub(f)
                                    ' No appearance: refused, the form stays.
                                    Find(Of Button)(f, "btnOK").PerformClick()
                                    objDialogs.OnForm = Sub(g) FillTest(g, "Cloudy", 7.8D)
                                End Sub
            ' The returned value is the new test's id, used to read the saved test back.
            Dim iTestId As Integer = objManager.NewWaterTest(m_iPoolId, PoolSurface.Concrete, False)
            Assert.AreEqual("Please select the water appearance.", objDialogs.Messages.Single())
            Dim objTest As WaterTest = New WaterTestGateway(True).GetWaterTestFromId(iTestId)
            Assert.AreEqual(TestWaterAppearance.Cloudy, objTest.WaterAppearance)
            Assert.AreEqual(7.8!, objTest.pH)
            ' Fields the form was not given are saved as a yellow strip test with liquid chlorine.
            Assert.AreEqual(WaterTestType.YellowTest, objTest.TestType)
            Assert.AreEqual(PoolSanitiserType.LiquidChlorine, objTest.SanitiserType)
        End Using
    End Sub

    <Test>
    Public Sub AnEditIsSavedOnOKAndNotWhenCancelled()
        ' Saved directly through the gateway with pH 7.2, so the edit test has a known starting
        ' value.
        Dim iTestId As Integer = New WaterTestGateway(True).SaveNewWaterTest(New WaterTest() With {.PoolId = m_iPoolId, .TestDate = Today, _
            .WaterAppearance = TestWaterAppearance.Clear, .pH = 7.2!, .TotalAlkalinity = 100, .TestType = WaterTestType.SilverTest})
        Dim objManager As New WaterTestMgr(UnitMeasureType.Metric)
        Using objDialogs As New Dialogs()
            ' The pH is changed on the form but cancelled. EditWaterTest returns False, and the
            ' stored pH stays at 7.2.
            objDialogs.OnForm = Sub(f)
                                    Find(Of NumericUpDown)(f, "txtpH").Value = 7.9D
                                    Find(Of Button)(f, "btnCancel").PerformClick()
                                End Sub
            Assert.IsFalse(objManager.EditWaterTest(iTestId, PoolSurface.FibreGlass, False))
            Assert.AreEqual(7.2!, New WaterTestGateway(True).GetWaterTestFromId(iTestId).pH)

            objDialogs.OnForm = Sub(f)
                                    ' The form loads the saved kit, a silver strip test, into its
                                    ' kit box before anything is changed.
                                    Assert.AreEqual("AquaChek SILVER Test Strips", Find(Of ComboBox)(f, "cmbTestType").Text)
                                    FillTest(f, "Green Walls", 7.9D)
                                End Sub
            ' OK saves both the new pH and the new appearance, and EditWaterTest returns True.
            Assert.IsTrue(objManager.EditWaterTest(iTestId, PoolSurface.FibreGlass, False))
        End Using
        Dim objTest As WaterTest = New WaterTestGateway(True).GetWaterTestFromId(iTestId)
        Assert.AreEqual(7.9!, objTest.pH)
        Assert.AreEqual(TestWaterAppearance.GreenWalls, objTest.WaterAppearance)
    End Sub

    <Test>
    Public Sub TheKitChoiceSetsTheReadingsAndTheSlidersSetTheBoxes()
        ' Salt chlorinator equipment at a 0.5 salt level makes the form read salt and show that
        ' level as the ideal.
        Call New EquipmentGateway(True).SaveNewEquipment("P-Glass", New Equipment() With {.PoolId = m_iPoolId, .Type = EquipmentType.ChlorinatorSalt, .SaltLevel = 0.5!, .DateNew = Today})
        Using objForm As New FWaterTestDetails(m_iPoolId, PoolSurface.FibreGlass, True, WaterTestType.YellowTest, UnitMeasureType.Metric)
            objForm.LoadWaterTestData(Nothing)
            ' The form is shown because a child control's Visible reads False while its form is
            ' hidden, and the picture asserts rely on it.
            objForm.Show()
            Dim objKit As ComboBox = Find(Of ComboBox)(objForm, "cmbTestType")
            Assert.IsFalse(Find(Of NumericUpDown)(objForm, "txtStabiliser").Enabled, "the yellow strips read no stabiliser")
            Assert.IsTrue(Find(Of NumericUpDown)(objForm, "txtSaltLevel").Enabled, "a salt pool reads salt")
            Assert.AreEqual("0.5 %", Find(Of Label)(objForm, "lblSaltIdeal").Text)
            ' Each kit choice enables the readings that kit gives, swaps the kit picture and group
            ' title, and sets TestType.
            objKit.SelectedItem = "Liquid Test Kit"
            Assert.IsTrue(Find(Of NumericUpDown)(objForm, "txtStabiliser").Enabled)
            Assert.IsTrue(Find(Of NumericUpDown)(objForm, "txtSanitiser2").Enabled)
            Assert.IsTrue(Find(Of PictureBox)(objForm, "pbLiqTest").Visible)
            Assert.IsFalse(Find(Of PictureBox)(objForm, "pbAC_Yellow").Visible)
            objKit.SelectedItem = "AquaChek RED Test Strips"
            Assert.IsFalse(Find(Of NumericUpDown)(objForm, "txtSanitiser2").Enabled)
            Assert.AreEqual("AquaCHECK - RED", Find(Of GroupBox)(objForm, "grpTest").Text)
            Assert.AreEqual(WaterTestType.RedTest, objForm.TestType)

            ' Setting Value does not raise Scroll, because Scroll is raised by user moves only.
            ' The handler is therefore called directly to copy the slider's position into the pH
            ' box.
            Find(Of TrackBar)(objForm, "TrackPH").Value = 9
            ReminderWindowTests.Handle(objForm, "TrackPH_Scroll")
            Assert.AreEqual("7.8", objForm.pH)
        End Using
        ' Under a culture with a decimal comma the salt scale still reads the level's point.
        Dim objCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' The de-DE culture uses a decimal comma. The salt slider must still come out at 62 for
        ' the 0.5 level.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Using objForm As New FWaterTestDetails(m_iPoolId, PoolSurface.FibreGlass, True, WaterTestType.YellowTest, UnitMeasureType.Metric)
                objForm.LoadWaterTestData(Nothing)
                Assert.AreEqual(62, Find(Of TrackBar)(objForm, "TrackSalt").Value)
            End Using
        Finally
            ' The thread culture is restored in Finally, so a failed assert does not change the
            ' culture for later tests.
            Threading.Thread.CurrentThread.CurrentCulture = objCulture
        End Try
    End Sub

    <Test>
    Public Sub TheOsmosisCheckGivesTheSameDescriptionsOnceShown()
        ' One form is shown and one never is, so the descriptions must not depend on its Load code
        ' having run.
        Using objFresh As New FOsmosisConfirmation(), objShown As New FOsmosisConfirmation()
            objShown.Show()
            Assert.AreEqual(objFresh.GetOsmosisDesc, objShown.GetOsmosisDesc)
            Assert.AreEqual(objFresh.GetBlackSpotAlgaeDesc, objShown.GetBlackSpotAlgaeDesc)
        End Using
    End Sub

    <Test>
    Public Sub ADueWaterTestReminderLeadsToTheSavedTestAndItsReport()
        Dim sReport As String = ""
        Using objContainer As New ProTestReminder.FControlContainer()
            objContainer.ShowReminders(Nothing, EventArgs.Empty)
            ' The container's private reminders window, reached the same way as in the reminder
            ' tests.
            Dim objWindow As Form = CType(ReminderWindowTests.Member(objContainer, "m_frmReminderNotify"), Form)
            Dim objList As ListView = Find(Of ListView)(objWindow, "lvwReminderList")
            ' Selecting the system water test reminder makes the window's action button offer a
            ' water test.
            objList.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(1).Text = "System - Basic Water Test Due").Selected = True
            Assert.AreEqual("Do &Water Test...", Find(Of Button)(objWindow, "btnAction").Text)
            Using objDialogs As New Dialogs()
                ' While the next dialog is still being shown, a tick may hand over the form before it:
                ' each step waits for its own form.
                Dim objReport As Action(Of Form) = Nothing
                ' A form that is not the report re-arms this handler and returns, because an
                ' earlier form can still be handed over first.
                objReport = Sub(g)
                                If TypeOf g IsNot FTreatmentReport Then
                                    objDialogs.OnForm = objReport
                                    Return
                                End If
                                Dim dtEnd As Date = Now.AddSeconds(30)
                                ' Pumps messages for up to 30 seconds until the progress panel
                                ' hides, so the text is read only after the report is filled. The
                                ' report is then closed, which lets the modal chain return.
                                Do While g.Controls.Find("pnlProgress", True)(0).Visible AndAlso Now < dtEnd
                                    Application.DoEvents()
                                Loop
                                sReport = CType(ReminderWindowTests.Member(g, "CrystalReportViewer1"), Control).Controls(0).Text
                                g.Close()
                            End Sub
                ' The pool is fibreglass: black spots bring up the osmosis check, answered "osmosis".
                Dim objOsmosis As Action(Of Form) = Nothing
                objOsmosis = Sub(o)
                                 ' Only a click that took effect sets Response to OK. Otherwise
                                 ' OnForm stays on this handler, so the next call clicks again.
                                 If TypeOf o Is FOsmosisConfirmation Then Find(Of Button)(o, "btnOsmosis").PerformClick()
                                 ' A click on a dialog still being shown does nothing: the next tick clicks again.
                                 If TypeOf o Is FOsmosisConfirmation AndAlso CType(o, FOsmosisConfirmation).Response = MsgBoxResult.Ok Then
                                     objDialogs.OnForm = objReport
                                 Else
                                     objDialogs.OnForm = objOsmosis
                                 End If
                             End Sub
                objDialogs.OnForm = Sub(f)
                                        ' OnForm is moved on before FillTest, because OK on the
                                        ' test form is what brings up the osmosis check.
                                        objDialogs.OnForm = objOsmosis
                                        FillTest(f, "Black Spot Algae (Light)", 7.4D)
                                    End Sub
                ' The whole chain runs inside this click: the test form, the osmosis check, then
                ' the report.
                Find(Of Button)(objWindow, "btnAction").PerformClick()
            End Using
        End Using
        ' Answering "osmosis" changes the saved appearance from black spot algae to Osmosis.
        Assert.AreEqual(TestWaterAppearance.Osmosis, New WaterTestGateway(True).GetListOfWaterTestsForPoolId(m_iPoolId)(0).WaterAppearance)
        StringAssert.Contains("sReportTitle: Osmosis Treatment", sReport)
        StringAssert.Contains("sName: Pat O'Brien", sReport)
        StringAssert.Contains("1 STEP 1: WARNING :This treatment should only be done during the winter months.", sReport)
    End Sub

End Class
