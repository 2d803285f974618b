''' <summary>
''' Holds one pool's details, as loaded by PoolList.Fill, and saves a new pool through PoolGateway.
''' PersistAsNew passes the whole object to SaveNewPool and returns the integer it gives back. The
''' properties are plain storage with no checks. A pool is known both by its integer PoolId, which
''' the Equipment, Reminder and WaterTest rows carry, and by its RegoId string, which
''' Equipment.PersistAsNew takes.
''' </summary>
Public Class Pool

    ''' <summary>
    ''' The enum fields start at 0, which names no member of their enums, until they are assigned.
    ''' </summary>
    Private m_iPoolId As Integer, _
            m_sName As String, _
            m_iVolume As Integer, _
            m_psSurface As PoolSurface, _
            m_bIndoor As Boolean, _
            m_ptType As PoolType, _
            m_pwsWaterSource As PoolWaterSource, _
            m_sBuilder As String, _
            m_dtBuiltDate As Date, _
            m_dtRegoDueDate As Date, _
            m_pstSanitiserType As PoolSanitiserType, _
            m_patAcidType As PoolAcidType, _
            m_sNotes As String, _
            m_sRegoId As String

    ''' <summary>
    ''' The gateway is created for this one call and released afterwards. Me.PoolId is not changed
    ''' here, so any id the save produces reaches the caller only through the return value.
    ''' </summary>
    Public Function PersistAsNew() As Integer

        Dim objPoolGateway As PoolGateway

        objPoolGateway = New PoolGateway(True)
        PersistAsNew = objPoolGateway.SaveNewPool(Me)
        objPoolGateway = Nothing

    End Function

    Public Property PoolId() As Integer
        Get
            Return m_iPoolId
        End Get
        Set(ByVal Value As Integer)
            m_iPoolId = Value
        End Set
    End Property

    Public Property RegoId() As String
        Get
            Return m_sRegoId
        End Get
        Set(ByVal Value As String)
            m_sRegoId = Value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return m_sName
        End Get
        Set(ByVal Value As String)
            m_sName = Value
        End Set
    End Property

    ''' <summary>
    ''' A whole number with no unit attached, and GeneralInfo's UnitMeasureType is not consulted
    ''' here.
    ''' </summary>
    Public Property Volume() As Integer
        Get
            Return m_iVolume
        End Get
        Set(ByVal Value As Integer)
            m_iVolume = Value
        End Set
    End Property

    Public Property Surface() As PoolSurface
        Get
            Return m_psSurface
        End Get
        Set(ByVal Value As PoolSurface)
            m_psSurface = Value
        End Set
    End Property

    Public Property Indoor() As Boolean
        Get
            Return m_bIndoor
        End Get
        Set(ByVal Value As Boolean)
            m_bIndoor = Value
        End Set
    End Property

    Public Property Type() As PoolType
        Get
            Return m_ptType
        End Get
        Set(ByVal Value As PoolType)
            m_ptType = Value
        End Set
    End Property

    ''' <summary>
    ''' PoolList.Fill sets this and the other enum properties from string columns through the
    ''' matching StringToType conversion call.
    ''' </summary>
    Public Property WaterSource() As PoolWaterSource
        Get
            Return m_pwsWaterSource
        End Get
        Set(ByVal Value As PoolWaterSource)
            m_pwsWaterSource = Value
        End Set
    End Property

    Public Property Builder() As String
        Get
            Return m_sBuilder
        End Get
        Set(ByVal Value As String)
            m_sBuilder = Value
        End Set
    End Property

    ''' <summary>
    ''' BuiltDate and RegoDueDate come from DBTools.DateNullCheck in PoolList.Fill. A Pool built in
    ''' code keeps Date's default value (DateTime.MinValue) in both until they are set.
    ''' </summary>
    Public Property BuiltDate() As Date
        Get
            Return m_dtBuiltDate
        End Get
        Set(ByVal Value As Date)
            m_dtBuiltDate = Value
        End Set
    End Property

    Public Property RegoDueDate() As Date
        Get
            Return m_dtRegoDueDate
        End Get
        Set(ByVal Value As Date)
            m_dtRegoDueDate = Value
        End Set
    End Property

    ''' <summary>
    ''' This is the pool-level sanitiser. WaterTest carries its own SanitiserType for each test,
    ''' read from that test's row.
    ''' </summary>
    Public Property SanitiserType() As PoolSanitiserType
        Get
            Return m_pstSanitiserType
        End Get
        Set(ByVal Value As PoolSanitiserType)
            m_pstSanitiserType = Value
        End Set
    End Property

    Public Property AcidType() As PoolAcidType
        Get
            Return m_patAcidType
        End Get
        Set(ByVal Value As PoolAcidType)
            m_patAcidType = Value
        End Set
    End Property

    Public Property Notes() As String
        Get
            Return m_sNotes
        End Get
        Set(ByVal Value As String)
            m_sNotes = Value
        End Set
    End Property

End Class
