''' <summary>
''' Typed ItemsList of Reminder records. Fill turns each DataTable row into a Reminder, and callers
''' read them by index or with MoveNext and Current over the base's shared enumerator.
''' </summary>
Public Class ReminderList
    Inherits ItemsList

    Public Sub New()

        MyBase.New()

    End Sub

    Public Sub Add(ByVal reminderX As Reminder)
        AddItem(reminderX)
    End Sub

    Public Sub Remove(ByVal iIndex As Integer)
        RemoveItem(iIndex)
    End Sub

    ''' <summary>
    ''' Resets the shared enumerator, then appends one Reminder per row without clearing earlier
    ''' items. Any exception becomes error vbObjectError + 513 with the original Source, and rows
    ''' already added stay.
    ''' </summary>
    Public Overrides Sub Fill(ByVal dtDataTable As DataTable)

        Dim drDataRow As DataRow

        m_objEnumerator.Reset()

        Try
            Dim thisReminder As Reminder

            For Each drDataRow In dtDataTable.Rows
                thisReminder = New Reminder
                With thisReminder
                    .ReminderID = DBTools.IntNullCheck(drDataRow, "ReminderId")
                    .PoolId = DBTools.IntNullCheck(drDataRow, "PoolId")
                    .OriginalDate = DBTools.DateNullCheck(drDataRow, "OriginalDate")
                    ' Type and ActionType are string columns mapped through ReminderTypeConversion
                    ' and ReminderActionTypeConversion. Only Description goes through
                    ' DBTools.QuotesFromDB.
                    .Type = ReminderTypeConversion.StringToType(DBTools.StrNullCheck(drDataRow, "Type"))
                    .ActionType = ReminderActionTypeConversion.StringToType(DBTools.StrNullCheck(drDataRow, "ActionType"))

                    .DueDate = DBTools.DateNullCheck(drDataRow, "DueDate")
                    .Description = DBTools.QuotesFromDB(DBTools.StrNullCheck(drDataRow, "Description"))
                    .SystemRemind = DBTools.BoolNullCheck(drDataRow, "SystemRemind")
                End With

                AddItem(thisReminder)
            Next
        Catch excErr As Exception
            Err.Raise(vbObjectError + 513, excErr.Source, "Error Filling Reminder List")
        End Try

    End Sub

    ''' <summary>
    ''' Returns Nothing before the first MoveNext and after MoveNext has returned False, because the
    ''' base enumerator yields Nothing outside the list.
    ''' </summary>
    Public ReadOnly Property Current() As Reminder
        Get
            Return CType(m_objEnumerator.Current, Reminder)
        End Get
    End Property

    Default Public Shadows ReadOnly Property Item(ByVal iIndex As Integer) As Reminder
        Get
            Return CType(ItemAsObject(iIndex), Reminder)
        End Get
    End Property

    Public Function MoveNext() As Boolean
        Return m_objEnumerator.MoveNext()
    End Function

End Class
