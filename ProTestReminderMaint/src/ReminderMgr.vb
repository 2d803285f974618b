' Runs the add, edit and advance actions for reminders. It shows FReminderDetails modally, reads
' the form's properties after ShowDialog returns, and builds or updates a Reminder from them. Each
' save or read goes through its own new ReminderGateway. The form is disposed only after its
' properties have been read, because closing the dialog does not dispose it.
Option Strict On
Imports ProTestBusinessDataLayer

Public Class ReminderMgr

    Public Sub New()
    End Sub
    ''' <summary>
    ''' Returns the id that SaveNewReminder gives back when the user confirms, or 0 when the dialog
    ''' ends without OK. The pool id comes from the caller, and OriginalDate is stamped with the
    ''' current time rather than taken from the form.
    ''' </summary>
    Public Function NewReminder(ByVal iPoolId As Int32) As Int32

        Dim frmReminder As FReminderDetails

        Dim objReminder As Reminder
        Dim objReminderGateway As ReminderGateway

        Dim iNewId As Int32

        frmReminder = New FReminderDetails
        frmReminder.LoadReminderData()
        frmReminder.ShowDialog()

        If frmReminder.Response = MsgBoxResult.Ok Then
            'Create new reminder object
            objReminder = New Reminder
            With objReminder
                .PoolId = iPoolId
                .Type = frmReminder.ReminderType
                .ActionType = frmReminder.ReminderActionType
                .Description = frmReminder.Description
                .OriginalDate = Now
                ' Converts the form's date text back into a Date, which works because both
                ' conversions use the same culture.
                .DueDate = CDate(frmReminder.DueDate)
            End With

            objReminderGateway = New ReminderGateway(True)
            iNewId = objReminderGateway.SaveNewReminder(objReminder)
            objReminderGateway = Nothing

        Else
            iNewId = 0
        End If

        frmReminder.Dispose()
        frmReminder = Nothing

        Return iNewId
    End Function

    ''' <summary>
    ''' Hands the whole change to UpdateReminderFromDate, showing no dialog and reporting no result.
    ''' </summary>
    Public Sub AdvanceReminder(ByVal iReminderId As Int32)
        Dim objReminderGateway As ReminderGateway

        objReminderGateway = New ReminderGateway(True)
        objReminderGateway.UpdateReminderFromDate(iReminderId)
        objReminderGateway = Nothing

    End Sub

    ''' <summary>
    ''' Returns True only when the user confirms and UpdateReminder has been called. A system
    ''' reminder is refused before any dialog opens, and the stored reminder is loaded first so the
    ''' form shows its current values.
    ''' </summary>
    Public Function EditReminder(ByVal iReminderId As Int32) As Boolean

        Dim bUpdated As Boolean = False
        Dim objReminderGateway As ReminderGateway
        Dim objReminder As Reminder
        Dim frmReminder As FReminderDetails

        objReminderGateway = New ReminderGateway(True)
        objReminder = objReminderGateway.GetReminderFromId(iReminderId)
        objReminderGateway = Nothing

        If objReminder.SystemRemind = True Then
            MsgBox("System reminders can not be changed.", MsgBoxStyle.Exclamation, "System Reminder")
            bUpdated = False
        Else

            frmReminder = New FReminderDetails
            frmReminder.LoadReminderData(objReminder)
            frmReminder.ShowDialog()

            If frmReminder.Response = MsgBoxResult.Ok Then

                'Update reminder object
                With objReminder
                    ' Fields the form does not cover, such as the pool and original date, keep
                    ' their loaded values in the update.
                    .ReminderID = iReminderId
                    .Type = frmReminder.ReminderType
                    .ActionType = frmReminder.ReminderActionType
                    .Description = frmReminder.Description
                    .DueDate = CDate(frmReminder.DueDate)

                End With

                objReminderGateway = New ReminderGateway(True)
                objReminderGateway.UpdateReminder(objReminder)
                objReminderGateway = Nothing
                bUpdated = True
            End If

            frmReminder.Dispose()
            frmReminder = Nothing
        End If
        objReminder = Nothing
        Return bUpdated

    End Function


End Class
