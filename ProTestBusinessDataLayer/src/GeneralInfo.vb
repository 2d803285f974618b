''' <summary>
''' Holds one settings record: the season start values, the unit system and the internet flag.
''' PersistAsNew saves it by handing the whole object to GeneralInfoGateway.SaveGeneralInfo.
''' </summary>
Public Class GeneralInfo

    Private m_iSummerStart As Short, _
        m_iWinterStart As Short, _
        m_umtUnitMeasureType As UnitMeasureType
    ''' <summary>
    ''' Starts True, so a GeneralInfo built in code and saved without setting this stores True. The
    ''' other fields start at 0.
    ''' </summary>
    Dim m_bInternetConnect As Boolean = True

    ''' <summary>
    ''' Returns nothing to the caller, unlike the Pool and Equipment PersistAsNew methods, which
    ''' return the gateway's integer.
    ''' </summary>
    Public Sub PersistAsNew()

        Dim objGeneralInfoGateway As GeneralInfoGateway

        objGeneralInfoGateway = New GeneralInfoGateway(True)
        objGeneralInfoGateway.SaveGeneralInfo(Me)
        objGeneralInfoGateway = Nothing

    End Sub

    Public Property SummerStart() As Short
        Get
            Return m_iSummerStart
        End Get
        Set(ByVal Value As Short)
            m_iSummerStart = Value
        End Set
    End Property

    Public Property WinterStart() As Short
        Get
            Return m_iWinterStart
        End Get
        Set(ByVal Value As Short)
            m_iWinterStart = Value
        End Set
    End Property

    Public Property UnitMeasureType() As UnitMeasureType
        Get
            Return m_umtUnitMeasureType
        End Get
        Set(ByVal Value As UnitMeasureType)
            m_umtUnitMeasureType = Value
        End Set
    End Property

    Public Property InternetConnect() As Boolean
        Get
            Return m_bInternetConnect
        End Get
        Set(ByVal value As Boolean)
            m_bInternetConnect = value
        End Set
    End Property

End Class
