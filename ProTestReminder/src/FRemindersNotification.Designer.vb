Partial Public Class FRemindersNotification

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    Friend WithEvents btnCompleted As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents picBanner As System.Windows.Forms.PictureBox
    Friend WithEvents MonthCalendar1 As System.Windows.Forms.MonthCalendar
    Friend WithEvents cmbRemindMeEvery As System.Windows.Forms.ComboBox
    Friend WithEvents chType As System.Windows.Forms.ColumnHeader
    Friend WithEvents chDescription As System.Windows.Forms.ColumnHeader
    Friend WithEvents chDueDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents chPool As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnAction As System.Windows.Forms.Button
    Friend WithEvents lvwReminderList As System.Windows.Forms.ListView
    Friend WithEvents btnAddReminder As System.Windows.Forms.Button
    Friend WithEvents btnEditReminder As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Private components As System.ComponentModel.IContainer

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FRemindersNotification))
        Me.lvwReminderList = New System.Windows.Forms.ListView
        Me.chDueDate = New System.Windows.Forms.ColumnHeader
        Me.chDescription = New System.Windows.Forms.ColumnHeader
        Me.chType = New System.Windows.Forms.ColumnHeader
        Me.chPool = New System.Windows.Forms.ColumnHeader
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.MonthCalendar1 = New System.Windows.Forms.MonthCalendar
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnEditReminder = New System.Windows.Forms.Button
        Me.cmbRemindMeEvery = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.picBanner = New System.Windows.Forms.PictureBox
        Me.btnAction = New System.Windows.Forms.Button
        Me.btnCompleted = New System.Windows.Forms.Button
        Me.btnAddReminder = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lvwReminderList
        '
        Me.lvwReminderList.AutoArrange = False
        Me.lvwReminderList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chDueDate, Me.chDescription, Me.chType, Me.chPool})
        Me.lvwReminderList.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwReminderList.FullRowSelect = True
        Me.lvwReminderList.GridLines = True
        Me.lvwReminderList.HideSelection = False
        Me.lvwReminderList.Location = New System.Drawing.Point(4, 80)
        Me.lvwReminderList.MultiSelect = False
        Me.lvwReminderList.Name = "lvwReminderList"
        Me.lvwReminderList.Size = New System.Drawing.Size(484, 172)
        Me.lvwReminderList.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvwReminderList.StateImageList = Me.ImageList1
        Me.lvwReminderList.TabIndex = 0
        Me.lvwReminderList.View = System.Windows.Forms.View.Details
        '
        'chDueDate
        '
        Me.chDueDate.Text = "Due Date"
        Me.chDueDate.Width = 80
        '
        'chDescription
        '
        Me.chDescription.Text = "Description"
        Me.chDescription.Width = 205
        '
        'chType
        '
        Me.chType.Text = "Recurring"
        Me.chType.Width = 80
        '
        'chPool
        '
        Me.chPool.Text = "Pool/Spa"
        Me.chPool.Width = 95
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'MonthCalendar1
        '
        Me.MonthCalendar1.BackColor = System.Drawing.SystemColors.Window
        Me.MonthCalendar1.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MonthCalendar1.Location = New System.Drawing.Point(500, 80)
        Me.MonthCalendar1.Name = "MonthCalendar1"
        Me.MonthCalendar1.TabIndex = 1
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(600, 260)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Close"
        '
        'btnEditReminder
        '
        Me.btnEditReminder.BackColor = System.Drawing.SystemColors.Control
        Me.btnEditReminder.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEditReminder.Location = New System.Drawing.Point(332, 260)
        Me.btnEditReminder.Name = "btnEditReminder"
        Me.btnEditReminder.Size = New System.Drawing.Size(104, 23)
        Me.btnEditReminder.TabIndex = 5
        Me.btnEditReminder.Text = "&Edit Reminder..."
        '
        'cmbRemindMeEvery
        '
        Me.cmbRemindMeEvery.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRemindMeEvery.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRemindMeEvery.Location = New System.Drawing.Point(588, 232)
        Me.cmbRemindMeEvery.Name = "cmbRemindMeEvery"
        Me.cmbRemindMeEvery.Size = New System.Drawing.Size(88, 22)
        Me.cmbRemindMeEvery.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(496, 228)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(92, 24)
        Me.Label3.TabIndex = 192
        Me.Label3.Text = "Remind  Me In : "
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'picBanner
        '
        Me.picBanner.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picBanner.Location = New System.Drawing.Point(0, 0)
        Me.picBanner.Name = "picBanner"
        Me.picBanner.Size = New System.Drawing.Size(680, 72)
        Me.picBanner.TabIndex = 193
        Me.picBanner.TabStop = False
        '
        'btnAction
        '
        Me.btnAction.BackColor = System.Drawing.SystemColors.Control
        Me.btnAction.Enabled = False
        Me.btnAction.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAction.Location = New System.Drawing.Point(4, 260)
        Me.btnAction.Name = "btnAction"
        Me.btnAction.Size = New System.Drawing.Size(108, 23)
        Me.btnAction.TabIndex = 2
        Me.btnAction.Text = "Action"
        '
        'btnCompleted
        '
        Me.btnCompleted.BackColor = System.Drawing.SystemColors.Control
        Me.btnCompleted.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCompleted.ForeColor = System.Drawing.Color.Black
        Me.btnCompleted.Location = New System.Drawing.Point(120, 260)
        Me.btnCompleted.Name = "btnCompleted"
        Me.btnCompleted.TabIndex = 3
        Me.btnCompleted.Text = "&Completed"
        '
        'btnAddReminder
        '
        Me.btnAddReminder.BackColor = System.Drawing.SystemColors.Control
        Me.btnAddReminder.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddReminder.Location = New System.Drawing.Point(220, 260)
        Me.btnAddReminder.Name = "btnAddReminder"
        Me.btnAddReminder.Size = New System.Drawing.Size(104, 23)
        Me.btnAddReminder.TabIndex = 4
        Me.btnAddReminder.Text = "&Add Reminder..."
        '
        'FRemindersNotification
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.RoyalBlue
        Me.ClientSize = New System.Drawing.Size(680, 286)
        Me.Controls.Add(Me.btnAddReminder)
        Me.Controls.Add(Me.btnCompleted)
        Me.Controls.Add(Me.btnAction)
        Me.Controls.Add(Me.picBanner)
        Me.Controls.Add(Me.cmbRemindMeEvery)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnEditReminder)
        Me.Controls.Add(Me.MonthCalendar1)
        Me.Controls.Add(Me.lvwReminderList)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FRemindersNotification"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ProTEST Reminders"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
