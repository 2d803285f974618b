''' <summary>
''' Converts between the five PoolSanitiserType values and their display names. GetList,
''' TypeToString and StringToType all use the same private constants, so a name produced by one is
''' accepted by the others. A listed entry round-trips: StringToType(GetList()(2)) gives
''' StabilisedDryChlorine, and TypeToString of that gives back the same text.
''' </summary>
Public Class PoolSanitiserTypeConversion

#Region "Private Constants"

    ''' <summary>
    ''' Each constant is the only source of its name, so changing one changes both what GetList
    ''' shows and what StringToType accepts.
    ''' </summary>
    Private Const BromineName As String = "Bromine"
    Private Const DryChlorineName As String = "Dry Chlorine"
    Private Const StabilisedDryChlorineName As String = "Stabilised Dry Chlorine"
    Private Const LiquidChlorineName As String = "Liquid Chlorine"
    Private Const NonChlorineOxidiserName As String = "Non-Chlorine Oxidiser"

#End Region

    ''' <summary>
    ''' The order of the adds sets the display order. Conversion back to the enum is by name, not by
    ''' list position.
    ''' </summary>
    Shared Function GetList() As ArrayList

        Dim lList As New ArrayList()

        With lList
            .Add(BromineName)
            .Add(DryChlorineName)
            .Add(StabilisedDryChlorineName)
            .Add(LiquidChlorineName)
            .Add(NonChlorineOxidiserName)
        End With

        Return lList

    End Function

    Shared Function TypeToString(ByVal iPoolSanitiserType As PoolSanitiserType) As String

        Select Case iPoolSanitiserType
            Case PoolSanitiserType.Bromine
                Return BromineName

            Case PoolSanitiserType.DryChlorine
                Return DryChlorineName

            Case PoolSanitiserType.StabilisedDryChlorine
                Return StabilisedDryChlorineName

            Case PoolSanitiserType.LiquidChlorine
                Return LiquidChlorineName

            Case PoolSanitiserType.NonChlorineOxidiser
                Return NonChlorineOxidiserName

            ' Unknown values give an empty string.
            Case Else
                Return ""

        End Select

    End Function

    Shared Function StringToType(ByVal sPoolSanitiserType As String) As PoolSanitiserType

        ' Unmatched text falls out of the Select without a Return, so the result is the enum's
        ' default value rather than an error.
        Select Case sPoolSanitiserType

            Case BromineName
                Return PoolSanitiserType.Bromine

            Case DryChlorineName
                Return PoolSanitiserType.DryChlorine

            Case StabilisedDryChlorineName
                Return PoolSanitiserType.StabilisedDryChlorine

            Case LiquidChlorineName
                Return PoolSanitiserType.LiquidChlorine

            Case NonChlorineOxidiserName
                Return PoolSanitiserType.NonChlorineOxidiser

        End Select

    End Function

End Class
