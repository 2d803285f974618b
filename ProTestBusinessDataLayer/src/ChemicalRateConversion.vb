''' <summary>
''' Conversion short class for ChemicalRate
''' </summary>
Public Class ChemicalRateConversion

    ''' <summary>
    ''' Names must stay unique, because StringToType matches them exactly against what TypeToString
    ''' returns.
    ''' </summary>
    Private Const WeeklyName As String = "Weekly"
    Private Const FortnightlyName As String = "Fortnightly"
    Private Const MonthlyName As String = "Monthly"
    Private Const BiMonthlyName As String = "Bi-Monthly"
    Private Const Monthly3Name As String = "3 Monthly"
    Private Const Monthly6Name As String = "6 Monthly"
    Private Const YearlyName As String = "Yearly"
    Private Const WhenNeededName As String = "When Needed"

    ''' <summary>
    ''' Creates a string ChemicalRates Arraylist for a Combobox
    ''' </summary>
    ''' <returns>string values</returns>
    Public Shared Function GetList() As ArrayList

        Dim RateStrings As ArrayList = New ArrayList

        With RateStrings
            .Add(WeeklyName)
            .Add(FortnightlyName)
            .Add(MonthlyName)
            .Add(BiMonthlyName)
            .Add(Monthly3Name)
            .Add(Monthly6Name)
            .Add(YearlyName)
            .Add(WhenNeededName)
        End With

        Return RateStrings

    End Function

    ''' <summary>
    ''' Converts the business ChemicalRate into a DateInterval object used for calculating a repeating DateTime object.
    ''' For eg, weekly may CalculateRepeatedDate() for 7 days ahead.
    ''' </summary>
    ''' <param name="iChemicalRate">rate to convert</param>
    ''' <param name="iDateInterval">the DateInterval object of DateType passed in to add</param>
    ''' <param name="iNumber">number of times to add to the DateType</param>
    Public Shared Sub GetDateIntervalAndNumber(ByVal iChemicalRate As ChemicalRate, ByRef iDateInterval As DateInterval, ByRef iNumber As Integer)

        ' Both ByRef outputs are set on every path, so callers need not initialise them. The pair
        ' suits DateAdd: Fortnightly gives WeekOfYear and 2, i.e. 14 days, and Monthly3 moves 15
        ' Jan to 15 Apr.
        Select Case iChemicalRate
            Case ChemicalRate.Weekly
                iDateInterval = DateInterval.WeekOfYear
                iNumber = 1
            Case ChemicalRate.Fortnightly
                iDateInterval = DateInterval.WeekOfYear
                iNumber = 2
            Case ChemicalRate.Monthly
                ' Month steps clamp to the end of the month, so one month from 31 Jan gives 28 or
                ' 29 Feb.
                iDateInterval = DateInterval.Month
                iNumber = 1
            Case ChemicalRate.BiMonthly
                iDateInterval = DateInterval.Month
                iNumber = 2
            Case ChemicalRate.Monthly3
                iDateInterval = DateInterval.Month
                iNumber = 3
            Case ChemicalRate.Monthly6
                iDateInterval = DateInterval.Month
                iNumber = 6
            Case ChemicalRate.Yearly
                iDateInterval = DateInterval.Year
                iNumber = 1
            ' WhenNeeded and any undefined value give a zero-day step, so adding it leaves the
            ' date unchanged. Callers can recognise iNumber = 0 as no repeat schedule.
            Case Else
                iDateInterval = DateInterval.Day
                iNumber = 0
        End Select

    End Sub

    ''' <summary>
    ''' Converts a ChemicalRate to a String
    ''' </summary>
    ''' <param name="iChemicalRate">rate to convert</param>
    ''' <returns>string value</returns>
    Public Shared Function TypeToString(ByVal iChemicalRate As ChemicalRate) As String

        Select Case iChemicalRate
            Case ChemicalRate.Weekly
                Return WeeklyName
            Case ChemicalRate.Fortnightly
                Return FortnightlyName
            Case ChemicalRate.Monthly
                Return MonthlyName
            Case ChemicalRate.BiMonthly
                Return BiMonthlyName
            Case ChemicalRate.Monthly3
                Return Monthly3Name
            Case ChemicalRate.Monthly6
                Return Monthly6Name
            Case ChemicalRate.Yearly
                Return YearlyName
            Case ChemicalRate.WhenNeeded
                Return WhenNeededName
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Converts a String to a ChemicalRate
    ''' </summary>
    ''' <param name="sChemicalRate">string to convert</param>
    ''' <returns>enum value</returns>
    Public Shared Function StringToType(ByVal sChemicalRate As String) As ChemicalRate

        ' There is no Case Else, so unmatched, empty or Nothing text returns ChemicalRate's zero
        ' value.
        Select Case sChemicalRate
            Case WeeklyName
                Return ChemicalRate.Weekly
            Case FortnightlyName
                Return ChemicalRate.Fortnightly
            Case MonthlyName
                Return ChemicalRate.Monthly
            Case BiMonthlyName
                Return ChemicalRate.BiMonthly
            Case Monthly3Name
                Return ChemicalRate.Monthly3
            Case Monthly6Name
                Return ChemicalRate.Monthly6
            Case YearlyName
                Return ChemicalRate.Yearly
            Case WhenNeededName
                Return ChemicalRate.WhenNeeded
        End Select

    End Function

End Class
