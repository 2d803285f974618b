''' <summary>
''' Converts between the nine PoolWaterSource values and their display names, and returns a
''' one-sentence explanation for each source. GetList, TypeToString and StringToType all read the
''' same private constants, so each listed name converts to its enum and back unchanged. The
''' description method is keyed only on the enum.
''' </summary>
Public Class PoolWaterSourceConversion

#Region "Private Constants"

    ''' <summary>
    ''' Constant names are shorter than their text. RainName holds "Rainwater Tank Water", and that
    ''' full string is what StringToType expects for PoolWaterSource.Rain.
    ''' </summary>
    Private Const BoreName As String = "Bore Water"
    Private Const CreekName As String = "Creek Water"
    Private Const DamName As String = "Dam Water"
    Private Const RainName As String = "Rainwater Tank Water"
    Private Const RiverName As String = "River Water"
    Private Const SpearName As String = "Spear Water"
    Private Const TankerName As String = "Tanker Water"
    Private Const TownName As String = "Town Water"
    Private Const WellName As String = "Well Water"

#End Region

    ''' <summary>
    ''' Nine entries, in the same order as the cases below, Bore through Well.
    ''' </summary>
    Shared Function GetList() As ArrayList

        Dim lList As New ArrayList()

        With lList
            .Add(BoreName)
            .Add(CreekName)
            .Add(DamName)
            .Add(RainName)
            .Add(RiverName)
            .Add(SpearName)
            .Add(TankerName)
            .Add(TownName)
            .Add(WellName)
        End With

        Return lList

    End Function

    ''' <summary>
    ''' With no As clause the result is typed Object. Each known source returns its sentence, and an
    ''' unlisted one ends without a Return, giving Nothing.
    ''' </summary>
    Shared Function GetPoolWaterSourceDescription(ByVal iPoolWaterSource As PoolWaterSource)

        Select Case iPoolWaterSource

            Case PoolWaterSource.Bore
                Return "Bore water is water pumped directly from underground into your pool or spa."

            Case PoolWaterSource.Creek
                Return "Creek water is water pumped directly from a nearby creek into your pool or spa."

            Case PoolWaterSource.Dam
                Return "Dam water is water pumped directly from a dam into your pool or spa."

            Case PoolWaterSource.Rain
                Return "Rainwater tank water is rainwater that has been collected in a tank that you use to fill your pool or spa."

            Case PoolWaterSource.River
                Return "River water is water pumped directly from a nearby river into your pool or spa."

            ' Bore and Spear share the same explanatory wording but remain separate sources with
            ' separate names.
            Case PoolWaterSource.Spear
                Return "Spear water is water pumped directly from underground into your pool or spa."

            Case PoolWaterSource.Tanker
                Return "Tanker water is water that has been trucked in from elsewhere."

            Case PoolWaterSource.Town
                Return "Town water is water from your household tap."

            Case PoolWaterSource.Well
                Return "Well water is water pumped directly from a well into your pool or spa."

        End Select

    End Function

    Shared Function TypeToString(ByVal iPoolWaterSource As PoolWaterSource) As String

        Select Case iPoolWaterSource
            Case PoolWaterSource.Bore
                Return BoreName

            Case PoolWaterSource.Creek
                Return CreekName

            Case PoolWaterSource.Dam
                Return DamName

            Case PoolWaterSource.Rain
                Return RainName

            Case PoolWaterSource.River
                Return RiverName

            Case PoolWaterSource.Spear
                Return SpearName

            Case PoolWaterSource.Tanker
                Return TankerName

            Case PoolWaterSource.Town
                Return TownName

            Case PoolWaterSource.Well
                Return WellName

            ' Unknown values give an empty string.
            Case Else
                Return ""

        End Select

    End Function

    Shared Function StringToType(ByVal sPoolWaterSource As String) As PoolWaterSource

        ' For example "Town Water" gives PoolWaterSource.Town, while "Town" alone matches nothing
        ' and the function returns the enum's default value.
        Select Case sPoolWaterSource

            Case BoreName
                Return PoolWaterSource.Bore

            Case CreekName
                Return PoolWaterSource.Creek

            Case DamName
                Return PoolWaterSource.Dam

            Case RainName
                Return PoolWaterSource.Rain

            Case RiverName
                Return PoolWaterSource.River

            Case SpearName
                Return PoolWaterSource.Spear

            Case TankerName
                Return PoolWaterSource.Tanker

            Case TownName
                Return PoolWaterSource.Town

            Case WellName
                Return PoolWaterSource.Well

        End Select

    End Function

End Class
