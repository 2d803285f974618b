''' <summary>
''' Saves and loads the GeneralInfo settings through one OleDataGrabber. Each call disposes that
''' grabber afterwards when the constructor flag is True, so such a gateway serves one call.
''' </summary>
Public Class GeneralInfoGateway

    Private m_objOleDataGrabber As OleDataGrabber
    Private m_bDisposeImmediatelyAfterCall As Boolean


    Public Sub New(ByVal bDisposeImmediatelyAfterCall As Boolean)
        m_objOleDataGrabber = New OleDataGrabber(SystemFunctions.DatabaseLocation)
        m_bDisposeImmediatelyAfterCall = bDisposeImmediatelyAfterCall
    End Sub

    Public Sub SaveGeneralInfo(ByVal objGeneralInfo As GeneralInfo)
        Dim sFields, sValues As String
        Dim ogGrabber As OleDataGrabber

        sFields = "SummerStart, WinterStart, UnitMeasureType, InternetConnect"

        With objGeneralInfo
            ' SummerStart and WinterStart are written unquoted; UnitMeasureType is quoted text and
            ' InternetConnect goes through BoolToStr.
            sValues = .SummerStart.ToString & ", " & .WinterStart.ToString & ", '" & UnitMeasureTypeConversion.TypeToString(.UnitMeasureType) _
                & "', " & DBTools.BoolToStr(.InternetConnect)
        End With


        ogGrabber = m_objOleDataGrabber
        With ogGrabber
            ' Saving empties the table and then inserts one row, so after a successful save
            ' GeneralInfo holds exactly that row.
            .DeleteAllInTable("GeneralInfo")
            .InsertIntoTable(sFields, sValues, "GeneralInfo")
        End With

        If m_bDisposeImmediatelyAfterCall Then
            Me.Dispose()
        End If

    End Sub

    Public Function GetListOfGeneralInfo() As GeneralInfoList
        Dim lstGeneralInfo As New GeneralInfoList

        lstGeneralInfo.Fill(m_objOleDataGrabber.GetDataTable("Select * FROM GeneralInfo"))

        If m_bDisposeImmediatelyAfterCall Then
            Me.Dispose()
        End If

        Return lstGeneralInfo

    End Function

    Public Sub Dispose()

        If Not (m_objOleDataGrabber Is Nothing) Then
            m_objOleDataGrabber.Dispose()
        End If
        m_objOleDataGrabber = Nothing
        GC.SuppressFinalize(Me)

    End Sub

End Class
