''' <summary>
''' Conversion short class for ClientAgeGroup
''' </summary>
Public Class ClientAgeGroupConversion

    ''' <summary>
    ''' StringToType matches these labels exactly. "45" appears in two ranges, and nothing here
    ''' decides which group an actual age belongs to.
    ''' </summary>
    Private Const Under35Name As String = "Under 35"
    Private Const Age35to45Name As String = "35-45"
    Private Const Age45to55Name As String = "45-55"
    Private Const Over55Name As String = "Over 55"

    ''' <summary>
    ''' Creates a string ClientAgeGroups Arraylist for a Combobox
    ''' </summary>
    ''' <returns>string values</returns>
    Public Shared Function GetList() As ArrayList

        Dim oAgeGroupStrings As ArrayList = New ArrayList

        ' List order is defined independently of the enum, so map a selection by its text, not its
        ' index.
        With oAgeGroupStrings
            .Add(Under35Name)
            .Add(Age35to45Name)
            .Add(Age45to55Name)
            .Add(Over55Name)
        End With

        Return oAgeGroupStrings

    End Function

    ''' <summary>
    ''' Converts a ClientAgeGroup to a String
    ''' </summary>
    ''' <param name="iClientAgeGroup">client age group to convert</param>
    ''' <returns>string value</returns>
    Public Shared Function TypeToString(ByVal iClientAgeGroup As ClientAgeGroup) As String

        Select Case iClientAgeGroup
            Case ClientAgeGroup.Under35
                Return Under35Name
            Case ClientAgeGroup.Age35to45
                Return Age35to45Name
            Case ClientAgeGroup.Age45to55
                Return Age45to55Name
            Case ClientAgeGroup.Over55
                Return Over55Name
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Converts a String to a ClientAgeGroup
    ''' </summary>
    ''' <param name="sClientAgeGroup">string to convert</param>
    ''' <returns>enum value</returns>
    Public Shared Function StringToType(ByVal sClientAgeGroup As String) As ClientAgeGroup

        ' Unmatched, empty or Nothing text returns ClientAgeGroup's zero value rather than
        ' failing.
        Select Case sClientAgeGroup
            Case Under35Name
                Return ClientAgeGroup.Under35
            Case Age35to45Name
                Return ClientAgeGroup.Age35to45
            Case Age45to55Name
                Return ClientAgeGroup.Age45to55
            Case Over55Name
                Return ClientAgeGroup.Over55
        End Select

    End Function

End Class
