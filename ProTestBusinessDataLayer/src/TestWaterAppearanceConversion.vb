''' <summary>
''' Converts between the nine TestWaterAppearance values and their display names, and exposes the
''' shared "Black Spot Algae" stem. GetList, TypeToString and StringToType all use the same private
''' constants, so each listed name round-trips. The stem is kept separate and is not one of the
''' listed names.
''' </summary>
Public Class TestWaterAppearanceConversion

#Region "Private Constants"

    Private Const ClearName As String = "Clear"
    Private Const CloudyName As String = "Cloudy"
    Private Const GreenWallsName As String = "Green Walls"
    Private Const GreenWaterName As String = "Green Water"
    Private Const GreenPoolName As String = "Green Pool"
    ''' <summary>
    ''' The three black spot severities are separate enum values whose names all begin with the stem
    ''' held in mc_sBlackSpotAlgaeName.
    ''' </summary>
    Private Const BlackSpotAlgaeLightName As String = "Black Spot Algae (Light)"
    Private Const BlackSpotAlgaeMediumName As String = "Black Spot Algae (Medium)"
    Private Const BlackSpotAlgaeHeavyName As String = "Black Spot Algae (Heavy)"
    Private Const OsmosisName As String = "Osmosis"

#End Region

    ''' <summary>
    ''' Nine names, in the same order as the enum cases handled below, Clear through Osmosis.
    ''' </summary>
    Shared Function GetList() As ArrayList

        Dim lList As New ArrayList()

        With lList
            .Add(ClearName)
            .Add(CloudyName)
            .Add(GreenWallsName)
            .Add(GreenWaterName)
            .Add(GreenPoolName)
            .Add(BlackSpotAlgaeLightName)
            .Add(BlackSpotAlgaeMediumName)
            .Add(BlackSpotAlgaeHeavyName)
            .Add(OsmosisName)
        End With

        Return lList

    End Function

    ''' <summary>
    ''' GetList does not add the bare stem, which has no severity in brackets. StringToType
    ''' therefore does not recognise it and returns the default value for it.
    ''' </summary>
    Private Const mc_sBlackSpotAlgaeName As String = "Black Spot Algae"

    ''' <summary>
    ''' Lets callers get the stem that the three severity names start with, without repeating the
    ''' literal.
    ''' </summary>
    Shared Function GetBlackSpotAlgaeName() As String
        Return mc_sBlackSpotAlgaeName
    End Function


    Shared Function TypeToString(ByVal iTestWaterAppearance As TestWaterAppearance) As String

        Select Case iTestWaterAppearance

            Case TestWaterAppearance.Clear
                Return ClearName

            Case TestWaterAppearance.Cloudy
                Return CloudyName

            Case TestWaterAppearance.GreenWalls
                Return GreenWallsName

            Case TestWaterAppearance.GreenWater
                Return GreenWaterName

            Case TestWaterAppearance.GreenPool
                Return GreenPoolName

            Case TestWaterAppearance.BlackSpotAlgaeLight
                Return BlackSpotAlgaeLightName

            Case TestWaterAppearance.BlackSpotAlgaeMedium
                Return BlackSpotAlgaeMediumName

            Case TestWaterAppearance.BlackSpotAlgaeHeavy
                Return BlackSpotAlgaeHeavyName

            Case TestWaterAppearance.Osmosis
                Return OsmosisName

            ' Unknown values give an empty string.
            Case Else
                Return ""

        End Select

    End Function

    Shared Function StringToType(ByVal sTestWaterAppearance As String) As TestWaterAppearance

        ' For example "Black Spot Algae (Medium)" gives BlackSpotAlgaeMedium. Unmatched text ends
        ' without a Return and yields the enum's default value.
        Select Case sTestWaterAppearance

            Case ClearName
                Return TestWaterAppearance.Clear

            Case CloudyName
                Return TestWaterAppearance.Cloudy

            Case GreenWallsName
                Return TestWaterAppearance.GreenWalls

            Case GreenWaterName
                Return TestWaterAppearance.GreenWater

            Case GreenPoolName
                Return TestWaterAppearance.GreenPool

            Case BlackSpotAlgaeLightName
                Return TestWaterAppearance.BlackSpotAlgaeLight

            Case BlackSpotAlgaeMediumName
                Return TestWaterAppearance.BlackSpotAlgaeMedium

            Case BlackSpotAlgaeHeavyName
                Return TestWaterAppearance.BlackSpotAlgaeHeavy

            Case OsmosisName
                Return TestWaterAppearance.Osmosis

        End Select

    End Function


End Class
