''' <summary>
''' Checks an entered code against a fixed set of accepted codes, choosing the set by the system
''' edition it reads through GlobalsGateway before comparing.
''' </summary>
Public Class RegKeyCheck

    ''' <summary>
    ''' With no As clause the result is an Object holding True or False. For an edition other than
    ''' Home or Professional, neither inner Select runs and the function returns Nothing.
    ''' </summary>
    Public Shared Function ValidSecurityCode(ByVal sKey As String)

        Dim lGlobalsGateway As New GlobalsGateway(True)
        Dim lSystemEdition As SystemEdition = lGlobalsGateway.GetSystemEdition()
        ' The gateway is only needed to read the edition, so its reference is dropped before the
        ' comparisons.
        lGlobalsGateway = Nothing

        Select Case lSystemEdition
            Case SystemEdition.Home
                ' A code accepted under one edition is rejected under the other, since each
                ' edition has its own list of ten codes.
                Select Case sKey
                    Case "AJDA" : Return True
                    Case "BAJD" : Return True
                    Case "CGAJ" : Return True
                    Case "GDHA" : Return True
                    Case "EHAE" : Return True
                    Case "HAFF" : Return True
                    Case "AJGG" : Return True
                    Case "HAJH" : Return True
                    Case "IIAJ" : Return True
                    Case "JGJA" : Return True
                    Case Else
                        Return False
                End Select

            Case SystemEdition.Professional
                Select Case sKey
                    Case "KMTK" : Return True
                    Case "LKMT" : Return True
                    Case "MMKM" : Return True
                    Case "NNNK" : Return True
                    Case "POKO" : Return True
                    Case "PKPF" : Return True
                    Case "KMSQ" : Return True
                    Case "RKMR" : Return True
                    Case "SWKM" : Return True
                    Case "TRXK" : Return True
                    Case Else
                        Return False
                End Select
        End Select


    End Function

End Class
