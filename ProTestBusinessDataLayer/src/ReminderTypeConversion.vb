''' <summary>
''' Converts between ReminderType values and their display names, and turns each type into a date
''' unit plus a count. GetList, TypeToString and StringToType share the name constants, so listed
''' names parse back. GetDateIntervalAndNumber turns a type into the interval-and-count pair in the
''' form DateAdd takes for stepping a date forward.
''' </summary>
Public Class ReminderTypeConversion

#Region "Private Constants"

    Private Const Week1Name As String = "1 Week"
    Private Const Weeks2Name As String = "2 Weeks"
    Private Const Month1Name As String = "1 Month"
    Private Const Months2Name As String = "2 Months"
    Private Const Months3Name As String = "3 Months"
    Private Const Months6Name As String = "6 Months"
    ''' <summary>
    ''' "1 Year" and "Yearly" are separate enum values with separate names, yet both produce the
    ''' same interval below.
    ''' </summary>
    Private Const Year1Name As String = "1 Year"
    Private Const YearlyName As String = "Yearly"

#End Region

    Shared Function GetList() As ArrayList

        Dim lList As New ArrayList()

        With lList
            .Add(Week1Name)
            .Add(Weeks2Name)
            .Add(Month1Name)
            .Add(Months2Name)
            .Add(Months3Name)
            .Add(Months6Name)
            .Add(Year1Name)
            .Add(YearlyName)
        End With

        Return lList

    End Function

    ''' <summary>
    ''' Results come back through the two ByRef parameters rather than a return value. For example,
    ''' Months3 sets Month and 3, so DateAdd(iDateInterval, iNumber, d) moves d three months. Weeks2
    ''' sets WeekOfYear and 2, which DateAdd treats as fourteen days.
    ''' </summary>
    Shared Sub GetDateIntervalAndNumber(ByVal iReminderType As ReminderType, ByRef iDateInterval As DateInterval, ByRef iNumber As Integer)

        Select Case iReminderType

            Case ReminderType.Week1
                iDateInterval = DateInterval.WeekOfYear
                iNumber = 1
            Case ReminderType.Weeks2
                iDateInterval = DateInterval.WeekOfYear
                iNumber = 2
            Case ReminderType.Month1
                iDateInterval = DateInterval.Month
                iNumber = 1
            Case ReminderType.Months2
                iDateInterval = DateInterval.Month
                iNumber = 2
            Case ReminderType.Months3
                iDateInterval = DateInterval.Month
                iNumber = 3
            Case ReminderType.Months6
                iDateInterval = DateInterval.Month
                iNumber = 6
            Case ReminderType.Year1, ReminderType.Yearly
                iDateInterval = DateInterval.Year
                iNumber = 1
            ' An unrecognised type sets Day and 0, a zero-length step, so a date advanced with it
            ' stays the same.
            Case Else
                iDateInterval = DateInterval.Day
                iNumber = 0

        End Select

    End Sub

    Shared Function TypeToString(ByVal iReminderType As ReminderType) As String

        Select Case iReminderType
            Case ReminderType.Week1
                Return Week1Name
            Case ReminderType.Weeks2
                Return Weeks2Name
            Case ReminderType.Month1
                Return Month1Name
            Case ReminderType.Months2
                Return Months2Name
            Case ReminderType.Months3
                Return Months3Name
            Case ReminderType.Months6
                Return Months6Name
            Case ReminderType.Year1
                Return Year1Name
            Case ReminderType.Yearly
                Return YearlyName

            ' Unknown values give an empty string.
            Case Else
                Return ""

        End Select

    End Function

    Shared Function StringToType(ByVal sReminderType As String) As ReminderType

        ' Text matching no name ends without a Return and yields the enum's default value.
        Select Case sReminderType
            Case Week1Name
                Return ReminderType.Week1
            Case Weeks2Name
                Return ReminderType.Weeks2
            Case Month1Name
                Return ReminderType.Month1
            Case Months2Name
                Return ReminderType.Months2
            Case Months3Name
                Return ReminderType.Months3
            Case Months6Name
                Return ReminderType.Months6
            Case Year1Name
                Return ReminderType.Year1
            Case YearlyName
                Return ReminderType.Yearly

        End Select

    End Function

End Class
