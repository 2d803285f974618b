Partial Class FControlContainer
    Inherits System.Windows.Forms.Form

    Friend WithEvents niSystemTray As System.Windows.Forms.NotifyIcon
    Friend WithEvents WebServerChecker As System.Windows.Forms.Timer
    Friend WithEvents ReminderCheckTimer As System.Windows.Forms.Timer

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.WebServerChecker = New System.Windows.Forms.Timer(Me.components)
        Me.niSystemTray = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ReminderCheckTimer = New System.Windows.Forms.Timer(Me.components)
        '
        'WebServerChecker
        '
        Me.WebServerChecker.Interval = 600000
        '
        'niSystemTray
        '
        Me.niSystemTray.Text = "ProTEST Reminder"
        '
        'ReminderCheckTimer
        '
        Me.ReminderCheckTimer.Interval = 600000
        '
        'FControlContainer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(136, 32)
        Me.ControlBox = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FControlContainer"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized

    End Sub

End Class
