''' <summary>
''' Conversion short class for DistanceUnit; only metres and feet are handled.
''' </summary>
Public Class DistanceUnitConversion

    Private Const MetresNameAbbrev As String = "m"
	Private Const FeetNameAbbrev As String = "ft"

    Private Const MetresName As String = "metre(s)"
    ''' <summary>
    ''' The plural is "feet" while the singular is "foot", so StringToType accepts "feet" but not
    ''' "foot".
    ''' </summary>
    Private Const FeetName As String = "feet"
	Private Const MetresSingleName As String = "metre"
	Private Const FeetSingleName As String = "foot"

	''' <summary>
    ''' Creates a string distance (full units) Arraylist for a Combobox
    ''' </summary>
    ''' <param name="iUnitMeasureType">unit to convert to</param>
    ''' <returns>string format full names</returns>
    Public Shared Function GetListFullNames(ByVal iUnitMeasureType As UnitMeasureType) As ArrayList

        Dim oUnitStrings As ArrayList = New ArrayList

        With oUnitStrings

            Select Case iUnitMeasureType
                Case UnitMeasureType.Metric
                    .Add(MetresName)

                ' Imperial and US imperial both offer only feet, so the chosen distance unit does
                ' not reveal which of the two systems applied. A measure type not listed gives an
                ' empty list.
                Case UnitMeasureType.Imperial
                    .Add(FeetName)

                Case UnitMeasureType.USImperial
                    .Add(FeetName)
            End Select

        End With

        Return oUnitStrings

    End Function

    ''' <summary>
    ''' Converts a DistanceUnit to a String (full name format, singular)
    ''' </summary>
    ''' <param name="iDistanceUnit">unit to convert</param>
    ''' <returns>string value</returns>
    Public Shared Function TypeToFullStringSingle(ByVal iDistanceUnit As DistanceUnit) As String

        Select Case iDistanceUnit
            Case DistanceUnit.Metres
                Return MetresSingleName
            Case DistanceUnit.Feet
                Return FeetSingleName
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Converts a DistanceUnit to a String (full name format)
    ''' </summary>
    ''' <param name="iDistanceUnit">unit to convert</param>
    ''' <returns>string value</returns>
    Public Shared Function TypeToFullString(ByVal iDistanceUnit As DistanceUnit) As String

        Select Case iDistanceUnit
            Case DistanceUnit.Metres
                Return MetresName
            Case DistanceUnit.Feet
                Return FeetName
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Converts a DistanceUnit to its abbreviation; undefined values give an empty string.
    ''' </summary>
    Public Shared Function TypeToAbbrevString(ByVal iDistanceUnit As DistanceUnit) As String

        Select Case iDistanceUnit
            Case DistanceUnit.Metres
                Return MetresNameAbbrev
            Case DistanceUnit.Feet
                Return FeetNameAbbrev
            Case Else
                Return ""
        End Select

    End Function
    ''' <summary>
    ''' Converts a String (full name format) to a DistanceUnit
    ''' </summary>
    ''' <param name="sDistanceUnit">string to convert</param>
    ''' <returns>enum value distance</returns>
    Public Shared Function StringToType(ByVal sDistanceUnit As String) As DistanceUnit

        ' There is no Case Else, so unmatched, empty or Nothing text returns DistanceUnit's zero
        ' value.
        Select Case sDistanceUnit
            Case MetresName
                Return DistanceUnit.Metres
            Case FeetName
                Return DistanceUnit.Feet
        End Select


    End Function

    ''' <summary>
    ''' This reverses TypeToAbbrevString. Only "m" and "ft" match; anything else returns the zero
    ''' value.
    ''' </summary>
    Public Shared Function AbbrevStringToType(ByVal sDistanceUnit As String) As DistanceUnit

        Select Case sDistanceUnit
            Case MetresNameAbbrev
                Return DistanceUnit.Metres
            Case FeetNameAbbrev
                Return DistanceUnit.Feet
        End Select


    End Function

End Class
