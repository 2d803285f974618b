''' <summary>
''' Manages the Reminders table through one OleDataGrabber, which is disposed after each public call
''' when the constructor flag is True. New reminders get their id from the largest ReminderId after
''' the insert. Due dates are pushed forward from a water test date or from today by each reminder
''' type's interval. The two update-from methods read through GetListOfReminders, so they save the
''' flag, hold it False, and restore it before their own final dispose.
''' </summary>
Public Class ReminderGateway

    Private m_objOleDataGrabber As OleDataGrabber
    Private m_bDisposeImmediatelyAfterCall As Boolean

    Public Sub New(ByVal bDisposeImmediatelyAfterCall As Boolean)
        m_objOleDataGrabber = New OleDataGrabber(SystemFunctions.DatabaseLocation)
        m_bDisposeImmediatelyAfterCall = bDisposeImmediatelyAfterCall
    End Sub

    Public Function SaveNewReminder(ByVal objReminder As Reminder) As Integer
        Dim sFields, sValues As String
        Dim dt As DataTable
        Dim objDGRow As DataRow
        Dim ogGrabber As OleDataGrabber

        sFields = "PoolId, OriginalDate, ActionType, Type, Description, DueDate, SystemRemind"


        With objReminder
            ' OriginalDate is always today, taken from Now, whatever the Reminder object holds.
            ' Only month, day and year are written, so any time of day is dropped.
            sValues = .PoolId.ToString & ", #" & DBTools.ConvertDateToUS(Now.Month.ToString, Now.Day.ToString, Now.Year.ToString) & "#, '" _
                & ReminderActionTypeConversion.TypeToString(.ActionType) & "', '" & ReminderTypeConversion.TypeToString(.Type) & "', '" _
                & DBTools.QuotesToDB(.Description) & "', #" & DBTools.ConvertDateToUS(.DueDate.Month.ToString, .DueDate.Day.ToString, .DueDate.Year.ToString) & "#, " _
                & DBTools.BoolToStr(.SystemRemind)
        End With


        ogGrabber = m_objOleDataGrabber
        With ogGrabber
            .InsertIntoTable(sFields, sValues, "Reminders")

            ' The new id is the largest ReminderId; the row is read after the grabber may have
            ' been disposed, so the returned table must keep its rows in memory.
            dt = .GetDataTable("SELECT Max(ReminderId) as MaxId FROM Reminders")
        End With

        If m_bDisposeImmediatelyAfterCall Then
            Me.Dispose()
        End If

        objDGRow = dt.Rows(0)

        Return DBTools.IntNullCheck(objDGRow, "MaxId")

    End Function

    ''' <summary>
    ''' Rewrites OriginalDate, Description, Type, ActionType and DueDate; PoolId and SystemRemind
    ''' stay as stored.
    ''' </summary>
    Public Sub UpdateReminder(ByVal objReminder As Reminder)
        With m_objOleDataGrabber
            .ExecuteCommand("UPDATE Reminders SET OriginalDate = #" _
                & DBTools.ConvertDateToUS(objReminder.OriginalDate.Month.ToString, objReminder.OriginalDate.Day.ToString, objReminder.OriginalDate.Year.ToString) & "#, Description = '" _
                & DBTools.QuotesToDB(objReminder.Description) & "', Type = '" & ReminderTypeConversion.TypeToString(objReminder.Type) & "', ActionType = '" _
                & ReminderActionTypeConversion.TypeToString(objReminder.ActionType) & "', DueDate = #" _
                & DBTools.ConvertDateToUS(objReminder.DueDate.Month.ToString, objReminder.DueDate.Day.ToString, objReminder.DueDate.Year.ToString) _
                & "# WHERE ReminderId = " & objReminder.ReminderID.ToString)
        End With

        If m_bDisposeImmediatelyAfterCall Then
            Me.Dispose()
        End If

    End Sub

    Public Sub UpdateRemindersFromWaterTest(ByVal iPoolId As Integer, ByVal iWaterTestType As WaterTestType, ByVal dtTestDate As Date)
        Dim dtNewDueDate As Date
        Dim iCounter As Integer
        Dim dtiReminderInterval As DateInterval
        Dim iReminderIntervalNumber As Integer
        Dim objCurrentReminder As Reminder
        Dim lstReminders As ReminderList
        Dim bOldImmediatelyAfterCall As Boolean
        Dim sWhere As String

        ' Matching assumes WaterTestTypeConversion yields the same text that
        ' ReminderActionTypeConversion stored in ActionType.
        sWhere = "PoolId = " & iPoolId.ToString & " AND ActionType = '" & WaterTestTypeConversion.TypeToString(iWaterTestType) & "'"

        ' We need to temporarily store the DisposeImmediatelyAfterCall from the calling method
        bOldImmediatelyAfterCall = m_bDisposeImmediatelyAfterCall
        m_bDisposeImmediatelyAfterCall = False
        lstReminders = GetListOfReminders(sWhere)

        For iCounter = 0 To lstReminders.Count - 1
            objCurrentReminder = lstReminders(iCounter)

            ' Fills the interval kind and count for this reminder's type through ByRef arguments.
            ReminderTypeConversion.GetDateIntervalAndNumber(objCurrentReminder.Type, dtiReminderInterval, iReminderIntervalNumber)

            ' Set new date to be something after the original date
            dtNewDueDate = DateAdd(dtiReminderInterval, iReminderIntervalNumber, dtTestDate)

            ' Due dates only ever move later. For example, if the type gives DateInterval.Day and
            ' 7 and the test was on the 10th, the new date is the 17th. A reminder already due on
            ' the 20th is left alone.
            If dtNewDueDate > objCurrentReminder.DueDate Then

                With m_objOleDataGrabber
                    .ExecuteCommand("UPDATE Reminders SET DueDate = #" _
                        & DBTools.ConvertDateToUS(dtNewDueDate.Month.ToString, dtNewDueDate.Day.ToString, dtNewDueDate.Year.ToString) _
                        & "# WHERE ReminderId = " & objCurrentReminder.ReminderID.ToString)
                End With

            End If

        Next



        objCurrentReminder = Nothing
        lstReminders = Nothing

        ' The caller's flag is restored only here, so the grabber stays open across the whole loop
        ' of updates.
        m_bDisposeImmediatelyAfterCall = bOldImmediatelyAfterCall

        If m_bDisposeImmediatelyAfterCall Then
            Me.Dispose()
        End If

    End Sub

    Public Sub UpdateReminderFromDate(ByVal iReminderId As Integer)
        Dim dtNewDueDate As Date
        Dim dtiReminderInterval As DateInterval
        Dim iReminderIntervalNumber As Integer
        Dim objCurrentReminder As Reminder
        Dim lstReminders As ReminderList
        Dim bSavedImmediatelyAfterCall As Boolean
        Dim sSqlString As String

        sSqlString = "ReminderId = " & iReminderId.ToString

        ' We need to temporarily store the DisposeImmediatelyAfterCall from the calling method
        bSavedImmediatelyAfterCall = m_bDisposeImmediatelyAfterCall
        m_bDisposeImmediatelyAfterCall = False
        lstReminders = GetListOfReminders(sSqlString)
        ' Index 0 assumes the id matches a row.
        objCurrentReminder = lstReminders(0)

        ReminderTypeConversion.GetDateIntervalAndNumber(objCurrentReminder.Type, dtiReminderInterval, iReminderIntervalNumber)

        ' Counts from Now instead of a test date. Now carries the time of day, but only month, day
        ' and year are written back.
        dtNewDueDate = DateAdd(dtiReminderInterval, iReminderIntervalNumber, Now)

        If dtNewDueDate > objCurrentReminder.DueDate Then

            With m_objOleDataGrabber
                .ExecuteCommand("UPDATE Reminders SET DueDate = #" _
                    & DBTools.ConvertDateToUS(dtNewDueDate.Month.ToString, dtNewDueDate.Day.ToString, dtNewDueDate.Year.ToString) _
                    & "# WHERE ReminderId = " & objCurrentReminder.ReminderID.ToString)
            End With

        End If


        objCurrentReminder = Nothing
        lstReminders = Nothing

        m_bDisposeImmediatelyAfterCall = bSavedImmediatelyAfterCall

        If m_bDisposeImmediatelyAfterCall Then
            Me.Dispose()
        End If

    End Sub

    Public Sub DeleteReminder(ByVal iReminderId As Integer)

        m_objOleDataGrabber.ExecuteCommand("DELETE FROM Reminders WHERE ReminderId = " & iReminderId.ToString)

        If m_bDisposeImmediatelyAfterCall Then
            Me.Dispose()
        End If

    End Sub

    Public Function GetReminderFromId(ByVal iReminderId As Integer) As Reminder
        Dim lstReminders As New ReminderList

        lstReminders.Fill(m_objOleDataGrabber.GetDataTable("Select * FROM Reminders WHERE ReminderId = " & iReminderId.ToString))

        If m_bDisposeImmediatelyAfterCall Then
            Me.Dispose()
        End If

        Return lstReminders.Item(0)

    End Function
    ''' <summary>
    ''' Returns every reminder due today or earlier.
    ''' </summary>
    Public Function GetListOfDueReminders() As ReminderList
        Dim lstReminders As New ReminderList
        Dim dtToday As Date

        ' The cutoff is tomorrow's date and the comparison is strict, so reminders due today are
        ' included.
        dtToday = Now.AddDays(1)

        lstReminders.Fill(m_objOleDataGrabber.GetDataTable("SELECT * FROM Reminders WHERE DueDate < #" _
         & DBTools.ConvertDateToUS(dtToday.Month.ToString, dtToday.Day.ToString, dtToday.Year.ToString) & "#"))

        If m_bDisposeImmediatelyAfterCall Then
            Me.Dispose()
        End If

        Return lstReminders

    End Function

    ''' <summary>
    ''' sWhere is raw SQL placed after WHERE. Len of an empty string or Nothing is 0, which converts
    ''' to False, so the clause is then omitted and every reminder is returned.
    ''' </summary>
    Public Function GetListOfReminders(Optional ByVal sWhere As String = "") As ReminderList
        Dim lstReminders As New ReminderList
        Dim sSqlString As String

        sSqlString = "Select * FROM Reminders"
        If Len(sWhere) Then
            sSqlString = sSqlString & " WHERE " & sWhere
        End If

        lstReminders.Fill(m_objOleDataGrabber.GetDataTable(sSqlString))

        If m_bDisposeImmediatelyAfterCall Then
            Me.Dispose()
        End If

        Return lstReminders

    End Function

    ''' <summary>
    ''' Same query as GetListOfReminders, but the DataTable is returned instead of a ReminderList.
    ''' </summary>
    Public Function GetListOfRemindersAsDataTable(Optional ByVal sWhere As String = "") As DataTable
        Dim sSqlString As String

        sSqlString = "Select * FROM Reminders"
        If Len(sWhere) Then
            sSqlString = sSqlString & " WHERE " & sWhere
        End If

        GetListOfRemindersAsDataTable = m_objOleDataGrabber.GetDataTable(sSqlString)

        If m_bDisposeImmediatelyAfterCall Then
            Me.Dispose()
        End If

    End Function

    ''' <summary>
    ''' Safe to call repeatedly: a grabber already set to Nothing is skipped.
    ''' </summary>
    Public Sub Dispose()

        If Not (m_objOleDataGrabber Is Nothing) Then
            m_objOleDataGrabber.Dispose()
        End If
        m_objOleDataGrabber = Nothing
        GC.SuppressFinalize(Me)

    End Sub


    Public Function GetListOfRemindersForPoolId(ByVal iPoolId As Integer) As ReminderList

        Dim lstReminders As New ReminderList
        lstReminders.Fill(m_objOleDataGrabber.GetDataTable("Select * FROM Reminders WHERE PoolId = " & iPoolId.ToString))
        If m_bDisposeImmediatelyAfterCall Then
            Me.Dispose()
        End If

        Return lstReminders

    End Function

    Public Sub DeleteRemindersForPool(ByVal iPoolId As Integer)

        ' Removes all of the pool's reminders in one statement, however many match, including
        ' none.
        m_objOleDataGrabber.ExecuteCommand("DELETE FROM Reminders WHERE PoolId = " & iPoolId.ToString)
        If m_bDisposeImmediatelyAfterCall Then
            Me.Dispose()
        End If

    End Sub

End Class
