Imports System.Threading
Imports ProTestReminder.FRemindersNotification
Imports System.ComponentModel

Public Class FControlContainer

    ''' <summary>
    ''' Whether due reminders open the reminder window on their own. InitialiseNotifyIcon loads it
    ''' from the registry, RemindToggle flips it, and the Closing handler writes it back.
    ''' </summary>
    Private m_bRemindMe As Boolean = True
    ''' <summary>
    ''' Both web update calls pass this flag, and nothing in this class assigns it, so it stays
    ''' True.
    ''' </summary>
    Private m_bNotifyOfNoInternet As Boolean = True
    ''' <summary>
    ''' The one reminder window. The constructor creates it hidden, and each CheckReminders call
    ''' reuses it rather than building a new one.
    ''' </summary>
    Private m_frmReminderNotify As FRemindersNotification
    ''' <summary>
    ''' The constructor copies this once from the first general-info record. While it is False,
    ''' neither the Load handler nor the ten-minute timer contacts the web service.
    ''' </summary>
    Private m_bInternetConnection As Boolean

    ''' <summary>
    ''' The resource names must match the embedded file names exactly. Otherwise
    ''' GetManifestResourceStream returns Nothing and the Icon cannot be built.
    ''' </summary>
    Private m_RemindMeIcon As New System.Drawing.Icon(GetType(ProTestReminder.FControlContainer).Assembly.GetManifestResourceStream("ProTestReminder.RemindMe.ico"))
    Private m_DoNotRemindMeIcon As New System.Drawing.Icon(GetType(ProTestReminder.FControlContainer).Assembly.GetManifestResourceStream("ProTestReminder.DoNotRemindMe.ico"))

    ''' <summary>
    ''' The Closing handler disposes this and sets it to Nothing, so nothing may use it once the
    ''' form starts closing.
    ''' </summary>
    Private m_objWebComm As New WebComm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Unhandled exceptions raised on the UI thread, including those from timer ticks and menu
        ' clicks, go to HandleException and appear as a message box.
        AddHandler Application.ThreadException, AddressOf HandleException
        ' The container form stays hidden; the user works with the program only through the tray
        ' icon and its menu.
        Visible = False

        Dim objGeneralInfoGateway As New ProTestBusinessDataLayer.GeneralInfoGateway(False)
        Dim objGenInfoList As ProTestBusinessDataLayer.GeneralInfoList

        objGenInfoList = objGeneralInfoGateway.GetListOfGeneralInfo()
        ' An empty general-info list means the main program has not been configured yet. The user
        ' is told, and End stops the process before any timer or tray icon exists.
        If objGenInfoList.Count = 0 Then
            objGenInfoList = Nothing
            objGeneralInfoGateway.Dispose()
            objGeneralInfoGateway = Nothing
            MsgBox("ProTEST needs to be run first so that" & vbCr & _
                "it can be configured to your details.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "ProTEST Needs To Be Run First")
            End
        Else
            ' Only the first record's InternetConnect value is used, and it decides whether web
            ' updates run at all.
            m_bInternetConnection = objGeneralInfoGateway.GetListOfGeneralInfo()(0).InternetConnect
        End If
        objGenInfoList = Nothing
        objGeneralInfoGateway.Dispose()
        objGeneralInfoGateway = Nothing

        ' Half an hour is the starting value; CheckReminders replaces it with the stored registry
        ' value on every check.
        RemindInterval = 0.5  'From Shared Module

        ' 10 × 60 × 1000 = 600000 ms, so WebServerCheckTimer_Tick runs every ten minutes.
        Me.WebServerChecker.Interval = 600000  '10 minutes
        Me.WebServerChecker.Enabled = True

        m_frmReminderNotify = New FRemindersNotification
        m_frmReminderNotify.Visible = False
        ' When the interval is changed in the reminder window, RemindIntervalChanged reschedules
        ' the check timer and stores the new value.
        AddHandler m_frmReminderNotify.RemindIntervalChanged, AddressOf RemindIntervalChanged

        ' The tray icon is built here but stays hidden until the Load handler has finished its
        ' start-up work.
        InitialiseNotifyIcon()
    End Sub

    ''' <summary>
    ''' Converts hours to milliseconds, so 0.5 h × 60 × 60 × 1000 gives 1800000 ms. A value above
    ''' about 596 hours exceeds the Integer range in CInt, and the timer rejects zero or less. The
    ''' value is also written to the registry, where CheckReminders reads it back.
    ''' </summary>
    Private Sub RemindIntervalChanged(ByVal sngRemindInterval As Single)
        RemindInterval = sngRemindInterval
        ReminderCheckTimer.Interval = CInt(RemindInterval * 60 * 60 * 1000)
        If Me.ReminderCheckTimer.Enabled = False Then
            Me.ReminderCheckTimer.Enabled = True
        End If
        Call ProTestBusinessDataLayer.RegistryFunctions.SetLocalMachineKeyValue( _
                    "SOFTWARE\BrilaTroDirect\ProTESTReminder", AppRegistryRemindMeEvery, RemindInterval)
    End Sub

    ''' <summary>
    ''' GetProcessesByName includes this process, so with one copy running the array's upper bound
    ''' is 0. Any other process with the same executable name makes it greater than 0.
    ''' </summary>
    Private Function PrevInstance() As Boolean
        ' Returns True or False ... True if a previous instance of this application is running
        Dim strProcessName As String = Process.GetCurrentProcess.ProcessName
        Return (Process.GetProcessesByName(strProcessName).GetUpperBound(0) > 0)
    End Function

    ''' <summary>
    ''' Three common exception types get short wording, and every other type shows its full type
    ''' name. The handler returns afterwards, so the application keeps running.
    ''' </summary>
    Public Sub HandleException(ByVal sender As Object, ByVal t As ThreadExceptionEventArgs)
        Dim errorType As Type = t.Exception.GetType
        Dim errorMessage As String
        If errorType Is GetType(System.FormatException) Then
            errorMessage = "Conversion function error."
        ElseIf errorType Is GetType(System.DivideByZeroException) Then
            errorMessage = "Divide by zero error."
        ElseIf errorType Is GetType(System.InvalidCastException) Then
            errorMessage = "Type cast error."
        Else
            errorMessage = errorType.ToString
        End If
        MsgBox("An error has occurred in ProTEST.  Please contact BrilaTro" & vbCr & _
            "on 61-7-5550 0100 or via e-mail at support@reminders.example" & vbCr & _
            "with the following information so that the problem can be fixed:" & vbCr & vbCr & _
            "Source : " & t.Exception.Source & vbCr & _
            "Message : " & errorMessage, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, _
            "Error In ProTEST - Contact BrilaTro")
    End Sub

    ''' <summary>
    ''' A missing registry value defaults to the Yes value, so a first run starts with reminders on.
    ''' </summary>
    Private Sub InitialiseNotifyIcon()
        'Create the icon
        ChangeCursor.PlsWait()

        'Get value for RemindMe from the last time the program was run.
        If ProTestBusinessDataLayer.RegistryFunctions.GetLocalMachineKeyValue( _
                    "SOFTWARE\BrilaTroDirect\ProTESTReminder", AppRegistryRemindMeKey, AppRegistryRemindMeYes) = AppRegistryRemindMeYes Then
            m_bRemindMe = True
        Else
            m_bRemindMe = False
        End If

        ' Adding the NotifyIcon to components means it is disposed along with the form.
        Me.niSystemTray = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.niSystemTray.Text = "ProTEST Reminder - Right Click For Menu"
        'Create the MenuItems
        Dim menuSystemTrayMenuItems(5) As MenuItem
        menuSystemTrayMenuItems(0) = New MenuItem("Show Reminders...", _
            New EventHandler(AddressOf ShowReminders))
        ' A DefaultItem is drawn in bold in the menu.
        menuSystemTrayMenuItems(0).DefaultItem = True
        If m_bRemindMe Then
            menuSystemTrayMenuItems(1) = New MenuItem("Don't Remind Me", _
                    New EventHandler(AddressOf RemindToggle))
            Me.niSystemTray.Icon = m_RemindMeIcon
        Else
            menuSystemTrayMenuItems(1) = New MenuItem("Remind Me", _
                    New EventHandler(AddressOf RemindToggle))
            Me.niSystemTray.Icon = m_DoNotRemindMeIcon
        End If
        ' A caption of "-" makes the item a separator line.
        menuSystemTrayMenuItems(2) = New MenuItem("-")
        menuSystemTrayMenuItems(3) = New MenuItem("Open ProTEST...", _
            New EventHandler(AddressOf OpenProTest))
        menuSystemTrayMenuItems(4) = New MenuItem("-")
        menuSystemTrayMenuItems(5) = New MenuItem("Close Reminders", _
            New EventHandler(AddressOf CloseReminders))

        'Create the menu itself
        Dim cmSystemTrayContextMenu As New ContextMenu(menuSystemTrayMenuItems)

        'Add the cm to the ni
        Me.niSystemTray.ContextMenu = cmSystemTrayContextMenu
        ChangeCursor.NoWait()

    End Sub

    Public Sub ShowReminders(ByVal sender As Object, ByVal e As EventArgs)
        CheckReminders(True)
    End Sub

    Public Sub OpenProTest(ByVal sender As Object, ByVal e As EventArgs)
        LaunchProTest()
    End Sub

    ''' <summary>
    ''' The toggle changes only the in-memory flag, the menu caption and the icon; the registry is
    ''' updated when the form closes.
    ''' </summary>
    Public Sub RemindToggle(ByVal sender As Object, ByVal e As EventArgs)
        m_bRemindMe = Not m_bRemindMe
        With Me.niSystemTray
            If m_bRemindMe = True Then
                .ContextMenu.MenuItems.Item(1).Text = "Don't Remind Me"
                .Icon = m_RemindMeIcon
            Else
                .ContextMenu.MenuItems.Item(1).Text = "Remind Me"
                .Icon = m_DoNotRemindMeIcon
            End If
        End With
    End Sub

    ''' <summary>
    ''' Answering No leaves everything running.
    ''' </summary>
    Public Sub CloseReminders(ByVal sender As Object, ByVal e As EventArgs)
        If MsgBox("Closing ProTEST Reminders affects the effectiveness of ProTEST." & vbCr & _
            "Are you sure you want to close ProTEST Reminders?", MsgBoxStyle.YesNo, _
            "Affects Effectiveness - Close Reminders?") = MsgBoxResult.No Then
            Exit Sub
        End If

        ' The tray icon is hidden before Close so that it does not stay in the tray after the
        ' process ends.
        niSystemTray.Visible = False

        ' Close raises the Closing handler, which saves the flag and disposes the web helper.
        Close()
    End Sub

    Private Sub WebServerCheckTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles WebServerChecker.Tick
        If m_bInternetConnection Then
            m_objWebComm.PostDataAndGetUpdatesInOwnThread(m_bNotifyOfNoInternet)
        End If
    End Sub

    ''' <summary>
    ''' Saves the remind-me choice so that InitialiseNotifyIcon restores it on the next start.
    ''' </summary>
    Private Sub FControlContainer_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If m_bRemindMe Then
            Call ProTestBusinessDataLayer.RegistryFunctions.SetLocalMachineKeyValue( _
                        "SOFTWARE\BrilaTroDirect\ProTESTReminder", AppRegistryRemindMeKey, AppRegistryRemindMeYes)
        Else
            Call ProTestBusinessDataLayer.RegistryFunctions.SetLocalMachineKeyValue( _
                        "SOFTWARE\BrilaTroDirect\ProTESTReminder", AppRegistryRemindMeKey, AppRegistryRemindMeNo)
        End If

        If Not IsNothing(m_objWebComm) Then
            m_objWebComm.Dispose()
        End If
        m_objWebComm = Nothing

    End Sub

    ''' <summary>
    ''' bShowFormAnyway is True when called from the menu, so the window opens even with nothing due
    ''' or with reminders switched off.
    ''' </summary>
    Private Sub CheckReminders(ByVal bShowFormAnyway As Boolean)
        Dim objReminderGateway As ProTestBusinessDataLayer.ReminderGateway
        Dim RemindersAll As ProTestBusinessDataLayer.ReminderList
        Dim RemindersDue As ProTestBusinessDataLayer.ReminderList
        Dim sngRemindIntervalOriginal As Single

        ChangeCursor.PlsWait()

        'Get value for RemindInterval from the registry in case it changed since the program was run.
        RemindInterval = CSng(ProTestBusinessDataLayer.RegistryFunctions.GetLocalMachineKeyValue( _
                    "SOFTWARE\BrilaTroDirect\ProTESTReminder", AppRegistryRemindMeEvery, "0.5"))
        sngRemindIntervalOriginal = RemindInterval

        ' The Finally block disposes the gateway even if either query throws, and both lists are
        ' fetched before it is closed.
        objReminderGateway = New ProTestBusinessDataLayer.ReminderGateway(False)
        Try
            RemindersDue = objReminderGateway.GetListOfDueReminders()
            RemindersAll = objReminderGateway.GetListOfReminders("")
        Finally
            objReminderGateway.Dispose()
        End Try
        objReminderGateway = Nothing
        ' While "Don't Remind Me" is on, due reminders do not pop the window up.
        If (RemindersDue.Count > 0 And m_bRemindMe) Or bShowFormAnyway = True Then
            'then populate the form with ALL the reminders if there are any due
            With m_frmReminderNotify
                .Visible = True
                .BringToFront()
                ' The window is filled with all reminders, not only the due ones.
                .PopulateReminders(RemindersAll)
                .Refresh()
                .Enabled = True
                ChangeCursor.NoWait()
            End With
        End If
        RemindersDue = Nothing
        RemindersAll = Nothing
        ChangeCursor.NoWait()
    End Sub

    Private Sub FControlContainer_Load(ByVal sender As Object, _
                                        ByVal e As System.EventArgs) Handles MyBase.Load

        ' The single-instance check runs before any web update starts, and End exits at once if
        ' another copy is found.
        If PrevInstance() Then
            MsgBox("An instance of ProTEST Reminder is already running.", MsgBoxStyle.Exclamation, "ProTEST Reminder Already Running")
            End
        End If

        'Make the systray icon invisible so that it does not appear as the Reminder still loads OR if it has to respond
        'to getting new reminders from the internet when running for the first time.  The icon is then made visible
        'before the program starts timers running.
        Me.niSystemTray.Visible = False

        ' Get new Reminders
        If m_bInternetConnection Then
            ' This runs the same update as the ten-minute timer, once at start-up.
            m_objWebComm.PostDataAndGetUpdatesInOwnThread(m_bNotifyOfNoInternet)
        End If

        ' The one-second interval applies only to the first tick. That tick calls
        ' RemindIntervalChanged, which resets the interval to the stored number of hours.
        Me.ReminderCheckTimer.Interval = 1000  'One second
        Me.ReminderCheckTimer.Enabled = True
        'Show Icon in System Tray
        Me.niSystemTray.Visible = True
    End Sub

    Private Sub ReminderChecker_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReminderCheckTimer.Tick
        ' CheckReminders refreshes RemindInterval from the registry first. RemindIntervalChanged
        ' then applies that value to the timer and writes it back, so a changed setting governs
        ' the next wait.
        CheckReminders(False)
        RemindIntervalChanged(RemindInterval)
    End Sub

End Class
