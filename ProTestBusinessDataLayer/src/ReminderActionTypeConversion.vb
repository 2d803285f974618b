''' <summary>
''' Converts between the three ReminderActionType values and their display names. GetList,
''' TypeToString and StringToType share the same private constants, so a listed name parses back to
''' its enum.
''' </summary>
Public Class ReminderActionTypeConversion

#Region "Private Constants"

    Private Const BasicWaterTestReminderName As String = "Basic Water Test Reminder"
    Private Const AdvancedWaterTestReminderName As String = "Advanced Water Test Reminder"
    Private Const OtherReminderName As String = "Other Reminder"

#End Region

    ''' <summary>
    ''' List order matches the enum cases: basic, advanced, then other.
    ''' </summary>
    Shared Function GetList() As ArrayList

        Dim lList As New ArrayList()

        With lList
            .Add(BasicWaterTestReminderName)
            .Add(AdvancedWaterTestReminderName)
            .Add(OtherReminderName)
        End With

        Return lList

    End Function

    Shared Function TypeToString(ByVal iReminderActionType As ReminderActionType) As String

        Select Case iReminderActionType

            Case ReminderActionType.BasicWaterTestReminder
                Return BasicWaterTestReminderName
            Case ReminderActionType.AdvancedWaterTestReminder
                Return AdvancedWaterTestReminderName
            Case ReminderActionType.OtherReminder
                Return OtherReminderName

            ' Unknown values give an empty string.
            Case Else
                Return ""

        End Select

    End Function

    Shared Function StringToType(ByVal sReminderActionType As String) As ReminderActionType

        ' For example "Other Reminder" gives ReminderActionType.OtherReminder. Text that is not
        ' one of the three names ends without a Return and yields the enum's default value.
        Select Case sReminderActionType

            Case BasicWaterTestReminderName
                Return ReminderActionType.BasicWaterTestReminder
            Case AdvancedWaterTestReminderName
                Return ReminderActionType.AdvancedWaterTestReminder
            Case OtherReminderName
                Return ReminderActionType.OtherReminder

        End Select

    End Function

End Class
