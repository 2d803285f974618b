''' <summary>
''' Converts between PoolSurface values and the eleven surface names, and also supplies an
''' explanatory sentence for each surface. GetList, TypeToString and StringToType share the private
''' name constants, so a name from the list converts back to its enum and forward again to the same
''' text. GetPoolSurfaceDescription is keyed on the enum alone and holds its sentences inline.
''' </summary>
Public Class PoolSurfaceConversion

#Region "Private Constants"

    ''' <summary>
    ''' Each constant is used by GetList, TypeToString and StringToType, so renaming a surface
    ''' changes display and parsing together.
    ''' </summary>
    Private Const ConcreteName As String = "Concrete"
    Private Const FibreGlassName As String = "Fibreglass"
    Private Const FibreSheenName As String = "Fibresheen"
    Private Const MarbledName As String = "Marbled"
    Private Const PaintedName As String = "Painted"
    Private Const PebbledName As String = "Pebbled"
    Private Const QuartzonName As String = "Quartzon"
    Private Const AcrylicName As String = "Acrylic"
    Private Const TiledName As String = "Tiled"
    Private Const VinylName As String = "Vinyl"
    Private Const WoodName As String = "Wood"

#End Region

    ''' <summary>
    ''' The adds follow the order of the enum cases, Concrete through Wood, giving eleven entries. A
    ''' new surface needs a constant, an add here and a case in each converter.
    ''' </summary>
    Shared Function GetList() As ArrayList

        Dim lList As New ArrayList()

        With lList
            .Add(ConcreteName)
            .Add(FibreGlassName)
            .Add(FibreSheenName)
            .Add(MarbledName)
            .Add(PaintedName)
            .Add(PebbledName)
            .Add(QuartzonName)
            .Add(AcrylicName)
            .Add(TiledName)
            .Add(VinylName)
            .Add(WoodName)
        End With

        Return lList

    End Function

    ''' <summary>
    ''' Returns a fixed explanatory sentence for the given surface. There is no Case Else, so an
    ''' unlisted value leaves the function without a Return and yields Nothing, not the empty string
    ''' TypeToString gives.
    ''' </summary>
    Shared Function GetPoolSurfaceDescription(ByVal iSurfaceType As PoolSurface) As String

        Select Case iSurfaceType

            Case PoolSurface.Concrete
                Return "A concrete surface is exposed concrete that does not have a particular rendering or lining in contact with the water."

            Case PoolSurface.FibreGlass
                Return "A fibreglass surface is made up of glass fibres bonded in a resin which is then gel-coated/painted.  A true fibreglass pool or spa looks similar to a plastic painted tub."

            Case PoolSurface.FibreSheen
                Return "A fibresheen surface is a concrete shell with a fibreglass coating (which is gel-coated/painted) in contact with the water."

            Case PoolSurface.Marbled
                Return "A marbled surface is a concrete shell with a coloured plaster rendering which is in contact with the water."

            Case PoolSurface.Painted
                Return "A painted surface is a non-fibreglass shell such as concrete or brick that is painted with a epoxy or rubberised paint."

            Case PoolSurface.Pebbled
                Return "A pebbled surface is a concrete shell that is lined with a pebble and concrete mix."

            Case PoolSurface.Quartzon
                Return "A quartzon surface is a concrete shell with a rendered surface of plaster and crushed pebble."

            Case PoolSurface.Acrylic
                Return "An acrylic surface is a type of plastic shell which looks similar to a plastic tub."

            Case PoolSurface.Tiled
                Return "A tiled surface is a concrete shell that has more than 90% of the surface covered in tiles."

            Case PoolSurface.Vinyl
                Return "A vinyl surface consists of some type of shell (such as concrete or above ground pools) that has a vinyl lining in contact with the water."

            Case PoolSurface.Wood
                Return "A wood surface is usually a wooden structure that has had a water-proof coating applied to the surface in contact with the water."

        End Select

    End Function

    ''' <summary>
    ''' Maps each surface to its constant; any other value gives an empty string.
    ''' </summary>
    Shared Function TypeToString(ByVal iPoolSurface As PoolSurface) As String

        Select Case iPoolSurface
            Case PoolSurface.Concrete
                Return ConcreteName

            Case PoolSurface.FibreGlass
                Return FibreGlassName

            Case PoolSurface.FibreSheen
                Return FibreSheenName

            Case PoolSurface.Marbled
                Return MarbledName

            Case PoolSurface.Painted
                Return PaintedName

            Case PoolSurface.Pebbled
                Return PebbledName

            Case PoolSurface.Quartzon
                Return QuartzonName

            Case PoolSurface.Acrylic
                Return AcrylicName

            Case PoolSurface.Tiled
                Return TiledName

            Case PoolSurface.Vinyl
                Return VinylName

            Case PoolSurface.Wood
                Return WoodName

            Case Else
                Return ""

        End Select

    End Function

    ''' <summary>
    ''' Works in reverse of TypeToString: for example "Quartzon" gives PoolSurface.Quartzon. Text
    ''' matching no constant, including the empty string from TypeToString's fallback, reaches End
    ''' Function and returns the enum's default value.
    ''' </summary>
    Shared Function StringToType(ByVal sPoolSurface As String) As PoolSurface

        Select Case sPoolSurface
            Case ConcreteName
                Return PoolSurface.Concrete

            Case FibreGlassName
                Return PoolSurface.FibreGlass

            Case FibreSheenName
                Return PoolSurface.FibreSheen

            Case MarbledName
                Return PoolSurface.Marbled

            Case PaintedName
                Return PoolSurface.Painted

            Case PebbledName
                Return PoolSurface.Pebbled

            Case QuartzonName
                Return PoolSurface.Quartzon

            Case AcrylicName
                Return PoolSurface.Acrylic

            Case TiledName
                Return PoolSurface.Tiled

            Case VinylName
                Return PoolSurface.Vinyl

            Case WoodName
                Return PoolSurface.Wood

        End Select

    End Function

End Class
