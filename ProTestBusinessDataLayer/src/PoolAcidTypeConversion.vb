''' <summary>
''' Translates between PoolAcidType values and their display names, with both directions tied to the
''' same two private constants. GetList supplies the names for a picker, and StringToType turns a
''' chosen name back into the enum.
''' </summary>
Public Class PoolAcidTypeConversion

#Region "Private Constants"

    Private Const LiquidAcidName As String = "Liquid Pool Acid"
    Private Const DryAcidName As String = "Dry Pool Acid"

#End Region

    Shared Function GetList() As ArrayList

        Dim lList As New ArrayList()

        With lList
            .Add(LiquidAcidName)
            .Add(DryAcidName)
        End With

        Return lList

    End Function

    Shared Function TypeToString(ByVal iPoolAcidType As PoolAcidType) As String

        Select Case iPoolAcidType

            Case PoolAcidType.LiquidAcid
                Return LiquidAcidName

            Case PoolAcidType.DryAcid
                Return DryAcidName

            Case Else
                ' Any value other than the two known kinds yields an empty string, not an
                ' exception.
                Return ""

        End Select

    End Function

    Shared Function StringToType(ByVal sPoolAcidType As String) As PoolAcidType

        ' A name that is not in the list matches no case, so the function ends without a Return
        ' and yields the enum's default value.
        Select Case sPoolAcidType

            Case LiquidAcidName
                Return PoolAcidType.LiquidAcid

            Case DryAcidName
                Return PoolAcidType.DryAcid

        End Select

    End Function

End Class
