''' <summary>
''' Conversion short class for ChemicalType
''' </summary>
Public Class ChemicalTypeConversion

    ''' <summary>
    ''' These names serve both as combo box entries and as the keys StringToType matches on.
    ''' Renaming one changes which stored or selected text can be converted back to a ChemicalType.
    ''' </summary>
    Private Const AlgaecideStandardName As String = "Algaecide (Standard)"
    Private Const AlgaecideBlackSpotName As String = "Algaecide (For Black Spot - Organic)"
	Private Const ClarifierName As String = "Clarifier"
	Private Const CleanerName As String = "Filter Degreaser/Cleaner"
    ''' <summary>
    ''' The dashes are part of the text, so StringToType maps only the exact string "- Other -" to
    ''' ChemicalType.Other.
    ''' </summary>
    Private Const OtherTypeName As String = "- Other -"
    Private Const CalStopName As String = "Cal-Stop"

    ''' <summary>
    ''' Creates a string ChemicalTypes Arraylist for a Combobox
    ''' </summary>
    ''' <returns>string values</returns>
    Public Shared Function GetList() As ArrayList

        Dim oTypeStrings As ArrayList = New ArrayList

        With oTypeStrings
            .Add(AlgaecideStandardName)
            .Add(AlgaecideBlackSpotName)
            .Add(ClarifierName)
            .Add(CleanerName)
            ' Cal-Stop is added before the Other entry so that "- Other -" stays last in the combo
            ' box, even though the Select blocks below handle CalStop after Other.
            .Add(CalStopName)
            .Add(OtherTypeName)
        End With

        Return oTypeStrings

    End Function

    ''' <summary>
    ''' Converts a ChemicalType to a String
    ''' </summary>
    ''' <param name="iChemicalType">type to convert</param>
    ''' <returns>string value</returns>
    Public Shared Function TypeToString(ByVal iChemicalType As ChemicalType) As String

        Select Case iChemicalType
            Case ChemicalType.AlgaecideStandard
                Return AlgaecideStandardName
            Case ChemicalType.AlgaecideBlackSpot
                Return AlgaecideBlackSpotName
            Case ChemicalType.Clarifier
                Return ClarifierName
            Case ChemicalType.Cleaner
                Return CleanerName
            Case ChemicalType.Other
                Return OtherTypeName
            Case ChemicalType.CalStop
                Return CalStopName
            ' Any ChemicalType value without a case here returns an empty string.
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Converts a String to a ChemicalType
    ''' </summary>
    ''' <param name="sChemicalType">string to convert</param>
    ''' <returns>enum value</returns>
    Public Shared Function StringToType(ByVal sChemicalType As String) As ChemicalType

        ' Unrecognised text, including the empty string returned above, leaves the Select without
        ' a Return. The result is then the ChemicalType value zero rather than an error.
        Select Case sChemicalType
            Case AlgaecideStandardName
                Return ChemicalType.AlgaecideStandard
            Case AlgaecideBlackSpotName
                Return ChemicalType.AlgaecideBlackSpot
            Case ClarifierName
                Return ChemicalType.Clarifier
            Case CleanerName
                Return ChemicalType.Cleaner
            Case OtherTypeName
                Return ChemicalType.Other
            Case CalStopName
                Return ChemicalType.CalStop
        End Select

    End Function

End Class
