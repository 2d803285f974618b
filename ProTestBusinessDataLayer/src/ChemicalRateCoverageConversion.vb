''' <summary>
''' Conversion short class for ChemicalRateCoverage
''' </summary>
Public Class ChemicalRateCoverageConversion

    ''' <summary>
    ''' Display names shared by GetList, TypeToString and StringToType. Each must stay distinct and
    ''' identical across the three, because StringToType recognises only these literal strings.
    ''' </summary>
    Private Const AllYearRoundName As String = "All Year Round"
    Private Const SummerOnlyName As String = "Summer Only"
    Private Const WinterOnlyName As String = "Winter Only"
    Private Const StartOfSummerName As String = "Start Of Summer"
    Private Const StartOfWinterName As String = "Start Of Winter"

    ''' <summary>
    ''' Creates a string ChemicalRateCoverages Arraylist for a Combobox
    ''' </summary>
    ''' <returns>string values</returns>
    Public Shared Function GetList() As ArrayList

        ' A new list is built on every call, so a caller can change its copy without affecting
        ' later calls. The add order below is the order the entries appear in the combo box.
        Dim oRateCoverageStrings As ArrayList = New ArrayList

        With oRateCoverageStrings
            .Add(AllYearRoundName)
            .Add(SummerOnlyName)
            .Add(WinterOnlyName)
            .Add(StartOfSummerName)
            .Add(StartOfWinterName)
        End With

        Return oRateCoverageStrings

    End Function

    ''' <summary>
    ''' Converts a ChemicalRateCoverage to a String
    ''' </summary>
    ''' <param name="iChemicalRateCoverage">rate coverage to convert</param>
    ''' <returns>string value</returns>
    Public Shared Function TypeToString(ByVal iChemicalRateCoverage As ChemicalRateCoverage) As String

        Select Case iChemicalRateCoverage
            Case ChemicalRateCoverage.AllYearRound
                Return AllYearRoundName
            Case ChemicalRateCoverage.SummerOnly
                Return SummerOnlyName
            Case ChemicalRateCoverage.WinterOnly
                Return WinterOnlyName
            Case ChemicalRateCoverage.StartOfSummer
                Return StartOfSummerName
            Case ChemicalRateCoverage.StartOfWinter
                Return StartOfWinterName
            ' An enum value outside the five named members, such as a cast integer, yields an
            ' empty string, and StringToType does not map that string back.
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Converts a String to a ChemicalRateCoverage
    ''' </summary>
    ''' <param name="sChemicalRateCoverage">string to convert</param>
    ''' <returns>enum value</returns>
    Public Shared Function StringToType(ByVal sChemicalRateCoverage As String) As ChemicalRateCoverage

        ' A string that matches none of the cases leaves the Select without a Return, so the
        ' function returns the ChemicalRateCoverage value zero. An empty string from TypeToString
        ' therefore comes back as that value rather than raising an error.
        Select Case sChemicalRateCoverage
            Case AllYearRoundName
                Return ChemicalRateCoverage.AllYearRound
            Case SummerOnlyName
                Return ChemicalRateCoverage.SummerOnly
            Case WinterOnlyName
                Return ChemicalRateCoverage.WinterOnly
            Case StartOfSummerName
                Return ChemicalRateCoverage.StartOfSummer
            Case StartOfWinterName
                Return ChemicalRateCoverage.StartOfWinter
        End Select

    End Function

End Class
