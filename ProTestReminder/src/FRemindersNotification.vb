' Shows the user's reminders in a list and a bolded calendar, and lets them add, edit, complete or
' act on a reminder, where acting either launches the main application or creates a water test and
' opens its treatment report. Each list row keeps only display text plus the reminder id in its
' Tag, so every button handler reads the selected row's id and reloads the reminder through a
' gateway. Any change that alters reminders is followed by a fresh reload and a full rebuild
' through PopulateReminders. Closing the window only hides it, except during a Windows session
' end, which WndProc detects and the Closing handler honours through a shared flag.
Imports ProTestBusinessDataLayer
Imports ProTestReminderMaint
Imports ProTestWaterTestMaint

Partial Public Class FRemindersNotification
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Raised with the numeric interval whenever the "remind me every" selection changes; the form
    ''' does not keep the value itself, so whatever listens must store or apply it.
    ''' </summary>
    Public Event RemindIntervalChanged(ByVal sngRemindInterval As Single)

    ''' <summary>
    ''' The ampersand marks the access-key letter on the button; these texts are swapped onto
    ''' btnAction according to the selected reminder's action type.
    ''' </summary>
    Private Const ActionBtnLaunchProTest As String = "&Launch ProTEST..."
    Private Const ActionBtnDoWaterTest As String = "Do &Water Test..."

#Region "WM_QUERYENDSESSION Handler Support"
    ''' <summary>
    ''' WM_QUERYENDSESSION is the Windows message sent when the session is about to end; the flag
    ''' below is shared so the Closing handler can tell a shutdown from a user close.
    ''' </summary>
    Private Shared WM_QUERYENDSESSION As Integer = &H11
    Private Shared systemShutdown As Boolean = False

    ''' <summary>
    ''' Only records the shutdown request and still passes every message on to the base handler, so
    ''' normal processing is unchanged.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = WM_QUERYENDSESSION Then
            systemShutdown = True
        End If
        MyBase.WndProc(m)
    End Sub
#End Region

    ''' <summary>
    ''' Clears and rebuilds every row from the given list, so callers pass the complete current
    ''' reminder list, not just changed items.
    ''' </summary>
    Public Sub PopulateReminders(ByVal objAllReminderList As ReminderList)
        Dim i As Integer
        Dim objListItem As ListViewItem
        Dim objPoolGateway As PoolGateway
        Dim objPoolList As PoolList
        Dim objPool As Pool
        Dim objReminder As Reminder
        Dim arrReminders As Array

        ' The pool list is loaded once up front so each row's pool name comes from an in-memory
        ' lookup by PoolId rather than one query per reminder.
        objPoolGateway = New PoolGateway(True)
        objPoolList = objPoolGateway.GetListOfPools
        objPoolGateway = Nothing

        lvwReminderList.Items.Clear()

        With objAllReminderList
            For i = 0 To .Count - 1
                objListItem = New ListViewItem
                objReminder = objAllReminderList(i)
                With objReminder
                    ' The zero-padded year/month/day text makes alphabetical order match date
                    ' order, which the ascending sort below relies on since it sorts by this text.
                    objListItem.Text = Format(.DueDate, "yyyy/MM/dd")
                    ' The reminder id in the Tag is the only link from a row back to its stored
                    ' reminder; every handler below reads it.
                    objListItem.Tag = .ReminderID
                    If objReminder.SystemRemind = True Then
                        objListItem.SubItems.Add("System - " & .Description)
                    Else
                        objListItem.SubItems.Add(.Description)
                    End If
                    objListItem.SubItems.Add(ReminderTypeConversion.TypeToString(.Type))
                    objPool = objPoolList(objPoolList.FindIndexOfPoolWithId(.PoolId))
                    objListItem.SubItems.Add(objPool.Name)
                    objPool = Nothing
                    ' Marks overdue reminders and anything due within the next 24 hours: one due
                    ' 23 hours from now is checked, one due 25 hours from now is not.
                    If .DueDate < DateAdd(DateInterval.Day, 1, Now) Then
                        objListItem.Checked = True
                    End If
                    lvwReminderList.Items.Add(objListItem)
                End With
            Next
            objReminder = Nothing

            ' Sorts by the item Text, which is the formatted due date, so the earliest reminders
            ' appear first.
            lvwReminderList.Sorting = SortOrder.Ascending
            lvwReminderList.Sort()

            lvwReminderList.Refresh()

            ' Set up the array of dates to bold
            arrReminders = Array.CreateInstance(GetType(Date), objAllReminderList.Count)

            For i = 0 To objAllReminderList.Count - 1
                objReminder = objAllReminderList(i)
                arrReminders.SetValue(objReminder.DueDate, i)
            Next i

            Me.MonthCalendar1.BoldedDates = arrReminders

        End With

    End Sub

    ''' <summary>
    ''' Runs once when the form loads, choosing its title and banner from the stored system edition
    ''' and filling the interval drop-down.
    ''' </summary>
    Private Sub FRemindersNotification_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim objStream As System.IO.Stream
        Dim iSystemEdition As SystemEdition
        Dim objGlobalsGateway As GlobalsGateway

        ' Define the mimimum window size
        Me.MinimumSize = Me.Size

        objGlobalsGateway = New ProTestBusinessDataLayer.GlobalsGateway(True)
        iSystemEdition = objGlobalsGateway.GetSystemEdition
        objGlobalsGateway = Nothing

        ' Any edition other than Home gets the Resort title and banner.
        If iSystemEdition = ProTestBusinessDataLayer.SystemEdition.Home Then
            ' The Home Edition of the software
            Me.Text = "ProTEST Reminder - Home Edition"
            objStream = GetType(FRemindersNotification).Assembly.GetManifestResourceStream("ProTestReminder.ProTESTHomeBanner.jpg")
        Else
            ' The Resort Edition of the software
            Me.Text = "ProTEST Reminder - Resort Edition"
            objStream = GetType(FRemindersNotification).Assembly.GetManifestResourceStream("ProTestReminder.ResortBanner.jpg")
        End If

        ' Set the top banner picture
        Me.picBanner.Image = System.Drawing.Image.FromStream(objStream)

        ' Set the labels on the reminder notification screen
        PopulateRemindMeEvery()

        ' Set the correct value in the drop down
        Me.cmbRemindMeEvery.Text = RemindIntervals.ConvertRemindIntervalToText(SharedFunctions.RemindInterval)
    End Sub

    ''' <summary>
    ''' Replaces the drop-down items with the interval texts, keeping their order.
    ''' </summary>
    Private Sub PopulateRemindMeEvery()
        Dim i As Integer
        Dim oRemindIntervalList As ArrayList

        oRemindIntervalList = RemindIntervals.GetRemindIntervalList()

        ' Get the items collection of the units combo box
        With Me.cmbRemindMeEvery.Items
            ' Empty combo box
            .Clear()

            ' Add each of the units of measurements to the combo box
            For i = 0 To oRemindIntervalList.Count - 1
                .Add(oRemindIntervalList(i))
            Next
        End With
    End Sub

    ''' <summary>
    ''' Sets the action button's caption and enabled state to match the selected reminder, or
    ''' disables it when nothing is selected.
    ''' </summary>
    Private Sub lvwReminderList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvwReminderList.SelectedIndexChanged
        Dim objReminder As Reminder
        Dim objReminderGateway As ReminderGateway

        ' If the user has not selected a reminder, set the action button to "Action" and disable it
        If lvwReminderList.SelectedItems.Count = 0 Then
            Me.btnAction.Enabled = False
            Me.btnAction.Text = "Action"
            Me.lvwReminderList.Focus()
            Return
        End If

        ' Determine which of the action buttons to display based on the action of the
        ' selected reminder
        objReminderGateway = New ReminderGateway(True)
        ' The row holds no action type, so the reminder is reloaded by its Tag id to decide which
        ' caption applies.
        objReminder = objReminderGateway.GetReminderFromId(lvwReminderList.SelectedItems(0).Tag)
        objReminderGateway = Nothing

        ' Any action type other than OtherReminder gets the water-test caption.
        If objReminder.ActionType = ReminderActionType.OtherReminder Then
            Me.btnAction.Text = ActionBtnLaunchProTest
            Me.btnAction.Enabled = True
        Else    'Test Action
            Me.btnAction.Text = ActionBtnDoWaterTest
            Me.btnAction.Enabled = True
        End If

        objReminder = Nothing

        Me.lvwReminderList.Focus()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Visible = False
    End Sub

    ''' <summary>
    ''' Performs the selected reminder's action: OtherReminder launches the main application, and
    ''' both water-test types create a new test for the reminder's pool and open its treatment
    ''' report.
    ''' </summary>
    Private Sub btnAction_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAction.Click

        Dim objReminder As Reminder
        Dim objReminderGateway As ReminderGateway
        Dim iWaterTestId As Integer
        Dim iPoolId As Integer
        Dim bIsSaltChlorinator As Boolean
        Dim iUnitMeasureType As UnitMeasureType
        Dim iWinterStart As Integer
        Dim iSummerStart As Integer
        Dim sngSaltChlorinatorValue As Single
        Dim objEquipmentGateway As EquipmentGateway
        Dim objGeneralInfoGateway As GeneralInfoGateway
        Dim objGeneralInfoList As GeneralInfoList
        Dim objWaterTestMgr As WaterTestMgr

        ' If the user has not selected a reminder, set the action button to "Action" and disable it
        If lvwReminderList.SelectedItems.Count = 0 Then
            Me.btnAction.Enabled = False
            Me.btnAction.Text = "Action"
            Return
        End If

        objReminderGateway = New ReminderGateway(True)
        objReminder = objReminderGateway.GetReminderFromId(lvwReminderList.SelectedItems(0).Tag)
        objReminderGateway = Nothing

        Select Case objReminder.ActionType
            Case ReminderActionType.OtherReminder
                SharedFunctions.LaunchProTest()

            Case ReminderActionType.BasicWaterTestReminder, ReminderActionType.AdvancedWaterTestReminder
                iPoolId = objReminder.PoolId

                ' Get the needed pool/spa/general info gateways
                objEquipmentGateway = New EquipmentGateway(True)
                ' Asks whether the reminder's pool has a salt chlorinator, also passing a Single
                ' variable for a chlorinator value.
                bIsSaltChlorinator = objEquipmentGateway.DoesPoolHaveASaltChlorinator(iPoolId, sngSaltChlorinatorValue)
                objEquipmentGateway = Nothing

                ' Get the general information lists info
                objGeneralInfoGateway = New GeneralInfoGateway(True)
                objGeneralInfoList = objGeneralInfoGateway.GetListOfGeneralInfo
                objGeneralInfoGateway = Nothing

                ' Unit system and season starts come from the first general-info record and are
                ' passed on to both the test manager and the treatment report.
                iUnitMeasureType = objGeneralInfoList(0).UnitMeasureType
                iWinterStart = objGeneralInfoList(0).WinterStart
                iSummerStart = objGeneralInfoList(0).SummerStart
                objGeneralInfoList = Nothing

                ' Create a new water test
                objWaterTestMgr = New WaterTestMgr(iUnitMeasureType)
                If objReminder.ActionType = ReminderActionType.BasicWaterTestReminder Then
                    ' A new blank water test
                    iWaterTestId = objWaterTestMgr.NewWaterTest(iPoolId, _
                                            New PoolGateway(True).GetPoolFromId(iPoolId).Surface, _
                                            True, WaterTestType.YellowTest)
                Else
                    ' A blank water test in the form of an existing water test
                    iWaterTestId = objWaterTestMgr.NewWaterTest(iPoolId, New PoolGateway(True).GetPoolFromId(iPoolId).Surface, True, WaterTestType.YellowTest)
                End If


                ' If user created a new water test, automatically jump to the
                ' treatment report form
                If iWaterTestId <> 0 Then
                    DoViewTreatment(iWaterTestId, iPoolId, iUnitMeasureType, iWinterStart, iSummerStart)
                End If

                objWaterTestMgr = Nothing
        End Select
        objReminder = Nothing

    End Sub

    ''' <summary>
    ''' Loads the new water test by id and shows its treatment report modally, so this method
    ''' returns only after the report closes.
    ''' </summary>
    Private Sub DoViewTreatment(ByVal iWaterTestId As Integer, _
                           ByVal iPoolId As Integer, _
                           ByVal iUnitMeasureType As UnitMeasureType, _
                           ByVal iWinterStart As Integer, _
                           ByVal iSummerStart As Integer)


        Dim objFTreatmentReport As FTreatmentReport

        Dim objWaterTestGateway As WaterTestGateway
        Dim objWaterTest As WaterTest

        objWaterTestGateway = New ProTestBusinessDataLayer.WaterTestGateway(True)
        objWaterTest = objWaterTestGateway.GetWaterTestFromId(iWaterTestId)
        objWaterTestGateway = Nothing

        objFTreatmentReport = New FTreatmentReport(iPoolId, objWaterTest, iUnitMeasureType, iWinterStart, iSummerStart)
        objFTreatmentReport.ShowDialog()

        ' ShowDialog does not dispose the form when it closes, so it is disposed here explicitly.
        objFTreatmentReport.Dispose()
        objFTreatmentReport = Nothing

    End Sub

    ''' <summary>
    ''' Opens the selected reminder for editing and rebuilds the list only when the edit reports a
    ''' change.
    ''' </summary>
    Private Sub btnEditReminder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEditReminder.Click
        Dim objReminderMgr As ReminderMgr
        Dim iReminderId As Integer
        Dim bUserDidEditReminder As Boolean
        Dim objReminderGateway As ReminderGateway
        Dim objReminderList As ReminderList

        If Me.lvwReminderList.SelectedItems.Count = 0 Then
            MsgBox("Please select a reminder to edit.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Select Reminder To Edit")
            Me.lvwReminderList.Focus()
            Return
        End If


        ' CInt converts the Object-typed Tag back to the reminder id stored by PopulateReminders.
        iReminderId = CInt(Me.lvwReminderList.SelectedItems(0).Tag)
        objReminderMgr = New ReminderMgr
        bUserDidEditReminder = objReminderMgr.EditReminder(iReminderId)
        objReminderMgr = Nothing


        If bUserDidEditReminder Then
            objReminderGateway = New ReminderGateway(True)
            objReminderList = objReminderGateway.GetListOfReminders("")
            objReminderGateway = Nothing

            Call PopulateReminders(objReminderList)
            objReminderList = Nothing
        End If

    End Sub

    ''' <summary>
    ''' After a confirmation prompt, moves the selected reminder's due date on to its next
    ''' occurrence and rebuilds the list to show the new date.
    ''' </summary>
    Private Sub btnCompleted_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCompleted.Click
        Dim iReminderId As Integer
        Dim objReminderGateway As ReminderGateway
        Dim objReminderList As ReminderList
        Dim objReminderMgr As ReminderMgr

        If Me.lvwReminderList.SelectedItems.Count = 0 Then
            MsgBox("Please select a reminder to mark as completed.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Select Reminder To Mark As Completed")
            Me.lvwReminderList.Focus()
            Return
        End If

        ' Answering No leaves the reminder untouched.
        If MsgBox("Are you sure you want to mark the reminder as completed?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Are you sure?") = MsgBoxResult.No Then
            Return
        End If

        iReminderId = CInt(Me.lvwReminderList.SelectedItems(0).Tag)
        objReminderMgr = New ReminderMgr
        objReminderMgr.AdvanceReminder(iReminderId)
        objReminderMgr = Nothing

        ' Update the list box to no longer display the selected reminder
        objReminderGateway = New ReminderGateway(True)
        objReminderList = objReminderGateway.GetListOfReminders("")
        objReminderGateway = Nothing

        Call PopulateReminders(objReminderList)
        objReminderList = Nothing

        MsgBox("Your selected reminder's due date has been" & vbCr & "advanced to the next due date.", _
               MsgBoxStyle.Information + MsgBoxStyle.OkOnly, _
               "Reminder Due Date Advanced")
    End Sub

    ''' <summary>
    ''' Creates a reminder for a pool, picking the pool automatically when exactly one exists and
    ''' otherwise asking the user to choose.
    ''' </summary>
    Private Sub btnAddReminder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddReminder.Click
        Dim objReminderMgr As ReminderMgr
        Dim iPoolId As Integer
        Dim bUserSelectedPool As Boolean
        Dim iReminderId As Integer
        Dim objPoolGateway As PoolGateway
        Dim objPoolList As PoolList

        objReminderMgr = New ReminderMgr

        ' Get a list of all the pools
        objPoolGateway = New PoolGateway(True)
        objPoolList = objPoolGateway.GetListOfPools
        objPoolGateway = Nothing

        bUserSelectedPool = False
        iReminderId = 0

        ' With a single pool no prompt is shown and that pool is used directly.
        If objPoolList.Count = 1 Then
            iPoolId = objPoolList(0).PoolId
            bUserSelectedPool = True

        Else  ' Multipool, prompt user to create a reminder for which pool
            Dim frmSelectPool As FSelectPool = New FSelectPool(objPoolList)
            frmSelectPool.ShowDialog()

            If frmSelectPool.Response = MsgBoxResult.Ok Then
                objPoolGateway = New PoolGateway(True)
                ' Get the name of the selected pool
                iPoolId = objPoolGateway.GetPoolFromName(frmSelectPool.GetSelectedPoolName).PoolId
                objPoolGateway = Nothing
                bUserSelectedPool = True
            End If

            frmSelectPool.Dispose()
            frmSelectPool = Nothing

        End If

        If bUserSelectedPool Then
            ' Show form to create new reminder if the user did not cancel the action
            iReminderId = objReminderMgr.NewReminder(iPoolId)

            ' NewReminder returns 0 when no reminder was created, in which case the list is left
            ' as it is.
            If iReminderId <> 0 Then
                Dim objReminderGateway As ReminderGateway
                Dim objReminderList As ReminderList

                ' Get the current list of reminders, in case one was added
                objReminderGateway = New ReminderGateway(True)
                objReminderList = objReminderGateway.GetListOfReminders("")
                objReminderGateway = Nothing

                Call PopulateReminders(objReminderList)
                objReminderList = Nothing

            End If
        End If

        objReminderMgr = Nothing

    End Sub

    Private Sub cmbRemindMeEvery_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRemindMeEvery.SelectedIndexChanged
        Dim sngRemindInterval As Single

        ' The displayed text is mapped back to its numeric interval before being broadcast to
        ' listeners.
        sngRemindInterval = RemindIntervals.ConvertTextToRemindInterval(Me.cmbRemindMeEvery.Text)

        ' Notify any listeners that the remind interval frequency has changed
        RaiseEvent RemindIntervalChanged(sngRemindInterval)

    End Sub

    ''' <summary>
    ''' Opens one of two web addresses in the default handler, chosen by whether the first stored
    ''' client's country is Australia.
    ''' </summary>
    Private Sub picBanner_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picBanner.Click
        Dim objClient As Client
        Dim objClientGateway As ClientGateway
        Dim objClientList As ClientList

        objClientGateway = New ClientGateway(True)
        objClientList = objClientGateway.GetListOfClients
        objClientGateway = Nothing

        objClient = objClientList(0)

        If CountryList.IsCountryAustralia(objClient.Country) = True Then
            System.Diagnostics.Process.Start("http://au.poolshop.example")
        Else
            System.Diagnostics.Process.Start("http://www.poolshop.example")
        End If

        objClient = Nothing
        objClientList = Nothing

    End Sub

    ''' <summary>
    ''' Closing by the user only hides the form and cancels the close, so the same instance survives
    ''' to show later reminders.
    ''' </summary>
    Private Sub FRemindersNotification_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If FRemindersNotification.systemShutdown Then
            ' The flag is cleared before letting the close proceed, so the next close is again
            ' treated as a user close unless another session-end message arrives.
            FRemindersNotification.systemShutdown = False
            e.Cancel = False
        Else
            ' Reuses the Cancel button's logic to hide the form.
            Call btnCancel_Click(sender, e)
            e.Cancel = True
        End If
    End Sub
End Class
