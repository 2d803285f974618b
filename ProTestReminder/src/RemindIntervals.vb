''' <summary>
''' Converts reminder intervals between a number of hours held as a Single and the display text
''' offered to the user. GetRemindIntervalList supplies the nine choices from shortest to longest,
''' and the two converters turn a stored value into its list entry and a chosen entry back into
''' hours. Both converters use the same constants, so a value survives a round trip: 2 gives "2
''' hours", which gives 2 again. Any value outside the nine falls back to 30 minutes in both
''' directions.
''' </summary>
Friend Module RemindIntervals
    ' WARNING
    ' If you adjust any of these strings, you need to also adjust the 
    ' ConvertRemindIntervalToText procedure
    Private Const Mins30 As String = "30 minutes"
    Private Const Hour1 As String = "1 hour"
    Private Const Hours2 As String = "2 hours"
    Private Const Hours3 As String = "3 hours"
    Private Const Hours4 As String = "4 hours"
    Private Const Hours5 As String = "5 hours"
    Private Const Hours6 As String = "6 hours"
    Private Const Hours7 As String = "7 hours"
    Private Const Hours8 As String = "8 hours"
    ''' <summary>
    ''' A new list is built on each call, so a caller can change its copy without affecting other
    ''' callers.
    ''' </summary>
    Public Function GetRemindIntervalList() As ArrayList
        Dim objList As New ArrayList


        With objList
            .Add(Mins30)
            .Add(Hour1)
            .Add(Hours2)
            .Add(Hours3)
            .Add(Hours4)
            .Add(Hours5)
            .Add(Hours6)
            .Add(Hours7)
            .Add(Hours8)
        End With

        GetRemindIntervalList = objList

    End Function

    ''' <summary>
    ''' Select Case compares the Single exactly, so only 0.5 and the whole numbers 1 to 8 match; 1.5
    ''' falls to Case Else and shows as "30 minutes".
    ''' </summary>
    Public Function ConvertRemindIntervalToText(ByVal sngRemindInterval As Single) As String
        Select Case sngRemindInterval
            Case 0.5
                ConvertRemindIntervalToText = Mins30
            Case 1
                ConvertRemindIntervalToText = Hour1
            Case 2
                ConvertRemindIntervalToText = Hours2
            Case 3
                ConvertRemindIntervalToText = Hours3
            Case 4
                ConvertRemindIntervalToText = Hours4
            Case 5
                ConvertRemindIntervalToText = Hours5
            Case 6
                ConvertRemindIntervalToText = Hours6
            Case 7
                ConvertRemindIntervalToText = Hours7
            Case 8
                ConvertRemindIntervalToText = Hours8
            Case Else
                ConvertRemindIntervalToText = Mins30
        End Select

    End Function

    ''' <summary>
    ''' Text that is not exactly one of the nine constants, such as an empty string, gives 0.5.
    ''' </summary>
    Public Function ConvertTextToRemindInterval(ByVal sRemindInterval As String) As Single
        Select Case sRemindInterval
            Case Mins30
                ConvertTextToRemindInterval = 0.5
            Case Hour1
                ConvertTextToRemindInterval = 1
            Case Hours2
                ConvertTextToRemindInterval = 2
            Case Hours3
                ConvertTextToRemindInterval = 3
            Case Hours4
                ConvertTextToRemindInterval = 4
            Case Hours5
                ConvertTextToRemindInterval = 5
            Case Hours6
                ConvertTextToRemindInterval = 6
            Case Hours7
                ConvertTextToRemindInterval = 7
            Case Hours8
                ConvertTextToRemindInterval = 8
            Case Else
                ConvertTextToRemindInterval = 0.5

        End Select
    End Function

End Module
