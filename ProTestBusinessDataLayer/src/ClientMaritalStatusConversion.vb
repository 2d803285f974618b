''' <summary>
''' Conversion short class for ClientMaritalStatus
''' </summary>
Public Class ClientMaritalStatusConversion

    ''' <summary>
    ''' Display text must stay distinct and exact, because StringToType matches against these
    ''' constants.
    ''' </summary>
    Private Const MarriedName As String = "Married"
    Private Const NotMarriedName As String = "Not Married"
    Private Const PartnerName As String = "Partner"

    ''' <summary>
    ''' Creates a string ClientMaritalStatus Arraylist for a Combobox
    ''' </summary>
    ''' <returns>string values</returns>
    Public Shared Function GetList() As ArrayList

        Dim oMaritalStatusStrings As ArrayList = New ArrayList

        ' List order is defined here, not by the enum, so convert a selection by its text rather
        ' than its position.
        With oMaritalStatusStrings
            .Add(MarriedName)
            .Add(NotMarriedName)
            .Add(PartnerName)
        End With

        Return oMaritalStatusStrings

    End Function

    ''' <summary>
    ''' Converts a ClientMaritalStatus to a String
    ''' </summary>
    ''' <param name="iClientMaritalStatus">client marital status to convert</param>
    ''' <returns>string value</returns>
    Public Shared Function TypeToString(ByVal iClientMaritalStatus As ClientMaritalStatus) As String

        Select Case iClientMaritalStatus
            Case ClientMaritalStatus.Married
                Return MarriedName
            Case ClientMaritalStatus.NotMarried
                Return NotMarriedName
            Case ClientMaritalStatus.Partner
                Return PartnerName
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Converts a String to a ClientMaritalStatus
    ''' </summary>
    ''' <param name="sClientMaritalStatus">string to convert</param>
    ''' <returns>enum value</returns>
    Public Shared Function StringToType(ByVal sClientMaritalStatus As String) As ClientMaritalStatus

        ' There is no Case Else, so unknown or empty text returns ClientMaritalStatus's zero
        ' value. Callers cannot tell that result apart from the member holding that value.
        Select Case sClientMaritalStatus
                Case MarriedName
                Return ClientMaritalStatus.Married
                Case NotMarriedName
                Return ClientMaritalStatus.NotMarried
                Case PartnerName
                Return ClientMaritalStatus.Partner
        End Select

    End Function

End Class
