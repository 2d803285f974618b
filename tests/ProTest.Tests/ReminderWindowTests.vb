Imports System.IO
Imports System.Reflection
Imports ProTestReminder

''' <summary>
''' PTR's jobs: the tray program (FControlContainer), its reminders window and the reminder forms,
''' joined as PTR joins them and driven through their own handlers.
''' </summary>
<TestFixture>
Public Class ReminderWindowTests
    Inherits DatabaseTest

    ''' <summary>
    ''' Id of the pool saved before each test. The window is expected to show its name, "Backyard",
    ''' in the pool column, and its list supplies a system reminder for the edit test.
    ''' </summary>
    Private m_iBackyard As Integer
    ''' <summary>
    ''' Id of the one user-made reminder: monthly and due today. The tests expect it as the first,
    ''' checked row. They edit it, and they move its due date with Completed.
    ''' </summary>
    Private m_iOwnReminder As Integer

    ''' <summary>
    ''' Runs before every test. The client and GeneralInfo are saved first because the tray program
    ''' refuses to start without GeneralInfo, as the first test shows by deleting it. The pool comes
    ''' next, because the reminder points at its id.
    ''' </summary>
    <SetUp>
    Public Sub SaveSample()
        SaveClient()
        SaveGeneralInfo()
        m_iBackyard = SavePool("Backyard")
        ' A DueDate of Today makes this the due row. Month1 is the step that Completed adds: one
        ' month.
        m_iOwnReminder = New ReminderGateway(True).SaveNewReminder(New Reminder() With {.PoolId = m_iBackyard, _
            .Description = "Clean filter", .ActionType = ReminderActionType.OtherReminder, .Type = ReminderType.Month1, .DueDate = Today})
        ' Every test starts with reminders switched on. The "Don't remind me" test writes "No"
        ' here when its container closes, so this reset keeps that value from reaching the next
        ' test.
        RegistryFunctions.SetLocalMachineKeyValue("SOFTWARE\BrilaTroDirect\ProTESTReminder", "Remind Me", "Yes")
    End Sub

    ''' <summary>A member the form keeps to itself (a control, a field, a handler), by name.</summary>
    Friend Shared Function Member(ByVal objFrom As Object, ByVal sName As String) As Object
        ' Static is left out, so only instance members are found. NonPublic reaches the private
        ' fields and designer controls that the forms keep.
        Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
        ' Properties are tried first because VB exposes a WithEvents control as a property over a
        ' hidden field. Plain private fields fall through to GetField.
        Dim objProperty As PropertyInfo = objFrom.GetType().GetProperty(sName, Flags)
        If objProperty IsNot Nothing Then Return objProperty.GetValue(objFrom)
        ' A name that is neither a property nor a field makes GetField return Nothing, and this
        ' line then throws, failing the test.
        Return objFrom.GetType().GetField(sName, Flags).GetValue(objFrom)
    End Function

    ''' <summary>
    ''' Calls a non-public instance event handler directly, with the form as sender and empty
    ''' arguments. This acts like the event firing without any user input or timer. The handler must
    ''' take exactly those two arguments.
    ''' </summary>
    Friend Shared Sub Handle(ByVal objForm As Object, ByVal sHandler As String)
        objForm.GetType().GetMethod(sHandler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(objForm, {objForm, EventArgs.Empty})
    End Sub

    Friend Shared Function Find(Of T As Control)(ByVal objForm As Form, ByVal sName As String) As T
        ' Searching all children finds controls nested in panels and group boxes. Single throws
        ' when a name matches no control or more than one, so a misspelt name fails loudly.
        Return CType(objForm.Controls.Find(sName, True).Single(), T)
    End Function

    ''' <summary>
    ''' Unlike a plain sleep, this pumps the message loop, so Forms timers fire and forms update
    ''' while the test waits. For example, Wait(1500) gives about 75 rounds of DoEvents, with a 20
    ''' ms sleep in each.
    ''' </summary>
    Private Shared Sub Wait(ByVal iMilliseconds As Integer)
        Dim dtEnd As Date = Now.AddMilliseconds(iMilliseconds)
        Do While Now < dtEnd
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    Private Shared Function Window(ByVal objContainer As FControlContainer) As FRemindersNotification
        ' The container creates and keeps the reminders window in a private field. Reading that
        ' field gives the same instance the container shows and hides.
        Return CType(Member(objContainer, "m_frmReminderNotify"), FRemindersNotification)
    End Function

    Private Shared Function Rows(ByVal objWindow As Form) As ListView.ListViewItemCollection
        Return Find(Of ListView)(objWindow, "lvwReminderList").Items
    End Function

    Private Shared Sub SelectReminder(ByVal objWindow As Form, ByVal iReminderId As Integer)
        Dim objList As ListView = Find(Of ListView)(objWindow, "lvwReminderList")
        ' Each row's Tag holds the reminder id. Single throws if no row carries the id, so a
        ' reminder missing from the list fails here.
        objList.Items.Cast(Of ListViewItem).Single(Function(i) CInt(i.Tag) = iReminderId).Selected = True
    End Sub

    Private Shared Sub Click(ByVal objForm As Form, ByVal sButton As String)
        Find(Of Button)(objForm, sButton).PerformClick()
    End Sub

    ''' <summary>Output of a command run to its end.</summary>
    Friend Shared Function Run(ByVal sProgram As String, ByVal sArguments As String) As String
        ' Standard output is redirected, which needs UseShellExecute off.
        Dim objInfo As New ProcessStartInfo(sProgram, sArguments) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using objProcess As Process = Process.Start(objInfo)
            ' The output is read to its end before WaitForExit. A child that fills the pipe would
            ' otherwise block, and the wait would never return.
            Dim sOutput As String = objProcess.StandardOutput.ReadToEnd()
            objProcess.WaitForExit()
            ' Trim drops the trailing newline, so "nothing found" compares equal to "".
            Return sOutput.Trim()
        End Using
    End Function

    <Test>
    Public Sub PTRWillNotStartBeforeTheMainProgramHasBeenSetUp()
        ' Without GeneralInfo the main program counts as not set up, which is the condition PTR
        ' checks at start.
        Execute("DELETE FROM GeneralInfo")
        ' PTR.exe runs as a real process under mono, because the refusal comes before any form the
        ' test could build in-process.
        Using objPTR As Process = Process.Start(New ProcessStartInfo("mono", Path.Combine(TestContext.CurrentContext.TestDirectory, "PTR.exe")) With {.UseShellExecute = False})
            Dim sWindow As String = ""
            ' Polls up to 100 times at 200 ms, about 20 seconds, for the refusal's window by
            ' title. The loop stops early if PTR has already exited, so a crash does not use up
            ' the whole wait.
            For i As Integer = 1 To 100
                sWindow = Run("xdotool", "search --name ""ProTEST Needs To Be Run First""")
                If sWindow <> "" OrElse objPTR.HasExited Then Exit For
                Threading.Thread.Sleep(200)
            Next
            Assert.AreNotEqual("", sWindow, "the refusal is shown")
            ' The search lists one window id per line. The first id gets a Return key press, which
            ' dismisses the message so PTR can end.
            Run("xdotool", "key --window " & sWindow.Split(CChar(vbLf))(0) & " Return")
            ' WaitForExit returns False if PTR is still running after 20 seconds.
            Assert.IsTrue(objPTR.WaitForExit(20000), "PTR ends")
        End Using
    End Sub

    <Test>
    Public Sub DueRemindersPopTheWindowUpAfterTheFirstSecond()
        Using objContainer As New FControlContainer()
            ' The container is never shown, so its Load handler is called directly. The test
            ' expects it to prepare the window and the check that later raises it.
            Handle(objContainer, "FControlContainer_Load")
            Dim objWindow As FRemindersNotification = Window(objContainer)
            Assert.IsFalse(objWindow.Visible)
            ' The window is still hidden right after Load. About 1.5 seconds of message pumping
            ' lets the first check run and show the due reminder.
            Wait(1500)
            Assert.IsTrue(objWindow.Visible)
            Assert.AreEqual("ProTEST Reminder - Home Edition", objWindow.Text)
            Assert.IsNotNull(Find(Of PictureBox)(objWindow, "picBanner").Image)
            ' All reminders, due dates first, the due one checked and its date bolded.
            Dim objRows As ListView.ListViewItemCollection = Rows(objWindow)
            ' Three rows: the own reminder and the two that come with the saved pool, one of them
            ' the system water test reminder.
            Assert.AreEqual(3, objRows.Count)
            Assert.AreEqual(Format(Today, "yyyy/MM/dd"), objRows(0).Text)
            Assert.AreEqual("Clean filter", objRows(0).SubItems(1).Text)
            Assert.AreEqual("1 Month", objRows(0).SubItems(2).Text)
            Assert.AreEqual("Backyard", objRows(0).SubItems(3).Text)
            ' Only the row due today is checked. The system water test row is listed but not
            ' checked.
            Assert.IsTrue(objRows(0).Checked)
            Assert.AreEqual("System - Basic Water Test Due", objRows(1).SubItems(1).Text)
            Assert.IsFalse(objRows(1).Checked)
            ' The due date is also marked in the calendar as a bolded date.
            CollectionAssert.Contains(Find(Of MonthCalendar)(objWindow, "MonthCalendar1").BoldedDates, Today)
        End Using
    End Sub

    <Test>
    Public Sub DontRemindMeKeepsTheWindowDownUntilAskedAndIsKeptOnClose()
        ' Not in a Using block: closing a shown form disposes it, and this test closes the
        ' container itself.
        Dim objContainer As New FControlContainer()
        ' The container is shown so that Close later runs its closing code, which stores the
        ' reminder setting.
        objContainer.Show()
        Dim objTray As NotifyIcon = CType(Member(objContainer, "niSystemTray"), NotifyIcon)
        Dim objRemindIcon As Icon = objTray.Icon
        ' Switches reminders off from the "Yes" set in setup. The tray menu's second item then
        ' offers "Remind Me", and the tray icon is replaced.
        objContainer.RemindToggle(Nothing, EventArgs.Empty)
        Assert.AreEqual("Remind Me", objTray.ContextMenu.MenuItems(1).Text)
        Assert.AreNotSame(objRemindIcon, objTray.Icon)

        ' With reminders off, a tick leaves the window down even though a reminder is due today.
        ' ShowReminders still opens it on request.
        Handle(objContainer, "ReminderChecker_Tick")
        Assert.IsFalse(Window(objContainer).Visible)
        objContainer.ShowReminders(Nothing, EventArgs.Empty)
        Assert.IsTrue(Window(objContainer).Visible)

        objContainer.Close()
        ' The off state persists as "No" once the container closes.
        Assert.AreEqual("No", RegistryFunctions.GetLocalMachineKeyValue("SOFTWARE\BrilaTroDirect\ProTESTReminder", "Remind Me", ""))
        ' A stored interval of 2 hours must survive the next start.
        RegistryFunctions.SetLocalMachineKeyValue("SOFTWARE\BrilaTroDirect\ProTESTReminder", "Remind Me Every", 2)
        Using objAgain As New FControlContainer()
            ' A new container reads the stored "No" and starts with reminders off.
            Assert.AreEqual("Remind Me", CType(Member(objAgain, "niSystemTray"), NotifyIcon).ContextMenu.MenuItems(1).Text)
            ' The first tick of a start keeps the chosen interval.
            Handle(objAgain, "ReminderChecker_Tick")
            Assert.AreEqual("2", RegistryFunctions.GetLocalMachineKeyValue("SOFTWARE\BrilaTroDirect\ProTESTReminder", "Remind Me Every", ""))
        End Using
    End Sub

    <Test>
    Public Sub OpenProTestStartsPTOrSaysWhyNot()
        Using objContainer As New FControlContainer()
            Using objDialogs As New Dialogs()
                ' No PT.exe exists in the working directory yet, so opening fails with exactly one
                ' message, which objDialogs collects.
                objContainer.OpenProTest(Nothing, EventArgs.Empty)
                StringAssert.StartsWith("ProTEST could not be opened", objDialogs.Messages.Single())
            End Using
            File.Copy(Path.Combine(TestContext.CurrentContext.TestDirectory, "PT.exe"), "PT.exe")
            objContainer.OpenProTest(Nothing, EventArgs.Empty)
            StringAssert.Contains("PT.exe started", WrittenLines("PT.started.log", 1).Single())
        End Using
    End Sub

    <Test>
    Public Sub CloseRemindersAsksFirst()
        ' Not in a Using block, because the "Yes" answer below disposes the container.
        Dim objContainer As New FControlContainer()
        objContainer.Show()
        Using New Dialogs(DialogResult.No)
            ' Dialogs answers the confirmation with No, so the container stays open.
            objContainer.CloseReminders(Nothing, EventArgs.Empty)
        End Using
        Assert.IsFalse(objContainer.IsDisposed)
        Using New Dialogs(DialogResult.Yes)
            ' A Yes answer closes the container, which disposes it.
            objContainer.CloseReminders(Nothing, EventArgs.Empty)
        End Using
        Assert.IsTrue(objContainer.IsDisposed)
    End Sub

    <Test>
    Public Sub RemindMeEverySetsTheTimerAndTheRegistry()
        Using objContainer As New FControlContainer()
            objContainer.ShowReminders(Nothing, EventArgs.Empty)
            ' Choosing the item runs the combo box's own change handling, which the test expects
            ' to update the container's timer.
            Find(Of ComboBox)(Window(objContainer), "cmbRemindMeEvery").SelectedItem = "2 hours"
            ' The interval is in milliseconds: 2 x 60 x 60 x 1000 = 7,200,000 for two hours. The
            ' registry stores only the hour count, "2".
            Assert.AreEqual(2 * 60 * 60 * 1000, CType(Member(objContainer, "ReminderCheckTimer"), Timer).Interval)
            Assert.AreEqual("2", RegistryFunctions.GetLocalMachineKeyValue("SOFTWARE\BrilaTroDirect\ProTESTReminder", "Remind Me Every", ""))
        End Using
    End Sub

    ''' <summary>Fills the reminder details form as a user would and presses OK.</summary>
    Private Shared Sub FillDetails(ByVal objForm As Form, ByVal sType As String, ByVal sDescription As String)
        ' The type is set before the description and OK, because OK refuses details that have no
        ' type.
        Find(Of ComboBox)(objForm, "cmbType").SelectedItem = sType
        Find(Of TextBox)(objForm, "txtDesc").Text = sDescription
        Click(objForm, "btnOK")
    End Sub

    <Test>
    Public Sub AddReminderForTheOnlyPoolGoesStraightToTheDetails()
        Using objContainer As New FControlContainer()
            objContainer.ShowReminders(Nothing, EventArgs.Empty)
            Dim objWindow As Form = Window(objContainer)
            Using objDialogs As New Dialogs()
                Dim sForm As String = ""
                ' OnForm is called with each dialog form as it comes up. The first call presses OK
                ' with no type, which gives the one message, then swaps OnForm so the next call
                ' fills the form and confirms.
                objDialogs.OnForm = Sub(f)
                                        sForm = f.Name
                                        ' Without a type the details are refused.
                                        Click(f, "btnOK")
                                        objDialogs.OnForm = Sub(g) FillDetails(g, "1 Week", "Top up salt")
                                    End Sub
                ' There is only one pool, so Add opens the details form straight away, with no
                ' pool choice in between.
                Click(objWindow, "btnAddReminder")
                Assert.AreEqual("FReminderDetails", sForm)
                ' The reminders window must be enabled again after the details form closes.
                Assert.IsTrue(objWindow.Enabled, "the window is usable again")
                Assert.AreEqual("Please select a reminder type.", objDialogs.Messages.Single())
            End Using
            Dim objNew As ListViewItem = Rows(objWindow).Cast(Of ListViewItem).Single(Function(i) i.SubItems(1).Text = "Top up salt")
            Assert.AreEqual("1 Week", objNew.SubItems(2).Text)
            ' A reminder added by the user is saved with ActionType OtherReminder, whatever its
            ' period.
            Assert.AreEqual(ReminderActionType.OtherReminder, New ReminderGateway(True).GetReminderFromId(CInt(objNew.Tag)).ActionType)
        End Using
    End Sub

    <Test>
    Public Sub AddReminderWithSeveralPoolsAsksForOneFirst()
        ' A second pool makes Add ask which pool first.
        Dim iSpa As Integer = SavePool("Spa", iType:=PoolType.Spa)
        Using objContainer As New FControlContainer()
            objContainer.ShowReminders(Nothing, EventArgs.Empty)
            Using objDialogs As New Dialogs()
                objDialogs.OnForm = Sub(f)
                                        ' The first OK has no pool chosen and gives the one
                                        ' message. The Spa is then chosen, and OnForm is replaced
                                        ' before the second OK, so the details form that follows
                                        ' is filled by FillDetails rather than by this handler
                                        ' again.
                                        Click(f, "btnOK")
                                        Find(Of ComboBox)(f, "cmbPoolList").SelectedItem = "Spa"
                                        objDialogs.OnForm = Sub(g) FillDetails(g, "2 Weeks", "Drain spa")
                                        Click(f, "btnOK")
                                    End Sub
                Click(Window(objContainer), "btnAddReminder")
                Assert.AreEqual("Please select a pool for the new reminder.", objDialogs.Messages.Single())
            End Using
            Dim objReminders As ReminderList = New ReminderGateway(True).GetListOfRemindersForPoolId(iSpa)
            ' The newest reminder is the last in the spa's list.
            Assert.AreEqual("Drain spa", objReminders(objReminders.Count - 1).Description)
        End Using
    End Sub

    <Test>
    Public Sub EditNeedsAnOwnReminderAndOKSavesIt()
        Using objContainer As New FControlContainer()
            objContainer.ShowReminders(Nothing, EventArgs.Empty)
            Dim objWindow As Form = Window(objContainer)
            Using objDialogs As New Dialogs()
                ' The first Edit click has nothing selected. The second follows selecting the
                ' first reminder in Backyard's list, a system reminder, as the second message
                ' shows.
                Click(objWindow, "btnEditReminder")
                SelectReminder(objWindow, New ReminderGateway(True).GetListOfRemindersForPoolId(m_iBackyard)(0).ReminderID)
                Click(objWindow, "btnEditReminder")
                CollectionAssert.AreEqual({"Please select a reminder to edit.", "System reminders can not be changed."}, objDialogs.Messages)
                SelectReminder(objWindow, m_iOwnReminder)
                ' "6 Months" is saved as ReminderType.Months6.
                objDialogs.OnForm = Sub(f) FillDetails(f, "6 Months", "Replace cartridge")
                Click(objWindow, "btnEditReminder")
            End Using
            Dim objReminder As Reminder = New ReminderGateway(True).GetReminderFromId(m_iOwnReminder)
            Assert.AreEqual("Replace cartridge", objReminder.Description)
            Assert.AreEqual(ReminderType.Months6, objReminder.Type)
            Assert.IsTrue(Rows(objWindow).Cast(Of ListViewItem).Any(Function(i) i.SubItems(1).Text = "Replace cartridge"))
        End Using
    End Sub

    <Test>
    Public Sub CompletedAsksThenMovesTheDueDateOnByTheReminderType()
        Using objContainer As New FControlContainer()
            objContainer.ShowReminders(Nothing, EventArgs.Empty)
            Dim objWindow As Form = Window(objContainer)
            ' Dialogs answers in turn: OK to the "select a reminder" message, then No to the
            ' question before completion.
            Using objDialogs As New Dialogs(DialogResult.OK, DialogResult.No)
                Click(objWindow, "btnCompleted")
                SelectReminder(objWindow, m_iOwnReminder)
                Click(objWindow, "btnCompleted")
                ' Two messages: the missing selection and the question that was answered No.
                Assert.AreEqual(2, objDialogs.Messages.Count)
            End Using
            ' Answering No leaves the due date at today.
            Assert.AreEqual(Today, New ReminderGateway(True).GetReminderFromId(m_iOwnReminder).DueDate)
            ' Yes confirms completion, and OK closes the message that follows.
            Using New Dialogs(DialogResult.Yes, DialogResult.OK)
                SelectReminder(objWindow, m_iOwnReminder)
                Click(objWindow, "btnCompleted")
            End Using
            ' A Month1 reminder moves on one month from its due date. For example, a due date of
            ' 15 March becomes 15 April. AddMonths clamps month ends, so 31 January becomes the
            ' end of February.
            Assert.AreEqual(Today.AddMonths(1), New ReminderGateway(True).GetReminderFromId(m_iOwnReminder).DueDate)
            ' The row for the reminder shows the new date in the same yyyy/MM/dd text.
            Assert.AreEqual(Format(Today.AddMonths(1), "yyyy/MM/dd"), Rows(objWindow).Cast(Of ListViewItem).Single(Function(i) CInt(i.Tag) = m_iOwnReminder).Text)
        End Using
    End Sub

    <Test>
    Public Sub CancelAndClosingTheWindowOnlyHideIt()
        Using objContainer As New FControlContainer()
            objContainer.ShowReminders(Nothing, EventArgs.Empty)
            Dim objWindow As Form = Window(objContainer)
            Click(objWindow, "btnCancel")
            Assert.IsFalse(objWindow.Visible)
            objContainer.ShowReminders(Nothing, EventArgs.Empty)
            ' Closing by the window's close command must only hide it. The form stays undisposed,
            ' so the container can show the same instance again.
            objWindow.Close()
            Assert.IsFalse(objWindow.Visible)
            Assert.IsFalse(objWindow.IsDisposed)
        End Using
    End Sub

    ''' <summary>The lines a started program wrote to a file, once it holds iCount of them (30 seconds at most).</summary>
    Friend Shared Function WrittenLines(ByVal sFile As String, ByVal iCount As Integer) As String()
        ' Polls every 100 ms for up to 30 seconds. After the time runs out it returns whatever
        ' lines exist, so the caller's assert reports a shortfall. If the file was never written,
        ' ReadAllLines throws.
        Dim dtEnd As Date = Now.AddSeconds(30)
        Do Until (File.Exists(sFile) AndAlso File.ReadAllLines(sFile).Length >= iCount) OrElse Now > dtEnd
            Threading.Thread.Sleep(100)
        Loop
        Return File.ReadAllLines(sFile)
    End Function

    <Test>
    Public Sub TheBannerOpensTheShopForTheClientsCountry()
        ' Five levels up from the test directory is a stubs/browser folder whose browser program
        ' writes each address it is given to browser.log.
        Dim sBrowser As String = Path.GetFullPath(Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "..", "..", "..", "stubs", "browser"))
        Dim sPath As String = Environment.GetEnvironmentVariable("PATH")
        ' The stub is put ahead of PATH, with ':' as the separator, so the banner click's browser
        ' start finds it first.
        Environment.SetEnvironmentVariable("PATH", sBrowser & ":" & sPath)
        Try
            Using objContainer As New FControlContainer()
                objContainer.ShowReminders(Nothing, EventArgs.Empty)
                Handle(Window(objContainer), "picBanner_Click")
                ' The client saved in setup gets the address for its country.
                CollectionAssert.AreEqual({"http://au.poolshop.example"}, WrittenLines("browser.log", 1))
                ' A client in another country gets the general shop address. The log keeps earlier
                ' lines, so the second check waits for two lines.
                SaveClient(sCountry:="New Zealand")
                Handle(Window(objContainer), "picBanner_Click")
                CollectionAssert.AreEqual({"http://au.poolshop.example", "http://www.poolshop.example"}, WrittenLines("browser.log", 2))
            End Using
        Finally
            ' PATH is restored even when an assert fails, so later tests use the real programs.
            Environment.SetEnvironmentVariable("PATH", sPath)
        End Try
    End Sub

End Class
