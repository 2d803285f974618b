''' <summary>
''' Converts between the three PoolType values and their display names, and gives a longer
''' explanatory sentence for each type. The name constants are shared by GetList, TypeToString and
''' StringToType, so names offered by the list parse back to the same enum value.
''' </summary>
Public Class PoolTypeConversion

#Region "Private Constants"

    Private Const AboveGroundPoolName As String = "Above Ground Pool"
    Private Const IngroundPoolName As String = "Inground Pool"
    Private Const SpaName As String = "Spa"

#End Region

    ''' <summary>
    ''' There is no Case Else, so an unlisted type makes the function end without a Return, giving
    ''' Nothing rather than a description.
    ''' </summary>
    Shared Function GetPoolTypeDescription(ByVal iPoolType As PoolType) As String

        Select Case iPoolType

            Case PoolType.AboveGroundPool
                Return "An above ground pool is a demountable style of pool such as a sheet metal structure with a vinyl liner or an inflatable style of pool.  Although these can be sunk into the ground, they are still classed as above ground pools."
            Case PoolType.IngroundPool
                Return "An inground pool is a non-demountable style of pool such as a fibreglass or concrete shell dug into the ground and painted or pebbled."
            Case PoolType.Spa
                Return "A spa is essentially a very small pool (less than 5000 litres / 1000 gallons / 1300 US gallons) which usually has equipment such as air blowers and more than four water jets."

        End Select

    End Function

    Shared Function GetList() As ArrayList

        Dim lList As New ArrayList()

        With lList
            .Add(AboveGroundPoolName)
            .Add(IngroundPoolName)
            .Add(SpaName)
        End With

        Return lList

    End Function

    Shared Function TypeToString(ByVal iPoolType As PoolType) As String

        Select Case iPoolType
            Case PoolType.AboveGroundPool
                Return AboveGroundPoolName


            Case PoolType.IngroundPool
                Return IngroundPoolName

            Case PoolType.Spa
                Return SpaName


            ' Unknown values map to an empty string.
            Case Else
                Return ""

        End Select

    End Function

    Shared Function StringToType(ByVal sPoolType As String) As PoolType

        ' For example "Spa" gives PoolType.Spa. Unmatched text returns the enum's default value,
        ' because there is no Case Else.
        Select Case sPoolType

            Case AboveGroundPoolName
                Return PoolType.AboveGroundPool

            Case IngroundPoolName
                Return PoolType.IngroundPool

            Case SpaName
                Return PoolType.Spa

        End Select

    End Function

End Class
