''' <summary>
''' Holds one piece of pool equipment, either loaded by EquipmentList.Fill or built by a caller, and
''' writes a new one to storage through EquipmentGateway. The properties are plain storage with no
''' validation. PersistAsNew hands the whole object and the sPoolRegoId string to the gateway's
''' SaveNewEquipment. It returns whatever integer that call gives back.
''' </summary>
Public Class Equipment

    ''' <summary>
    ''' Type starts at 0, which is no EquipmentType member, until it is set. EquipmentList.Fill
    ''' assigns every field in this declaration from its row.
    ''' </summary>
    Dim m_iEquipmentID As Integer, _
        m_iPoolId As Integer, _
        m_etType As EquipmentType, _
        m_sBrand As String, _
        m_sModel As String, _
        m_sNotes As String, _
        m_sngSaltLevel As Single

    Dim m_dtDateNew As Date
    ''' <summary>
    ''' EquipmentList.Fill never sets this, so equipment loaded from a table always has it False.
    ''' </summary>
    Dim m_bPictureInRego As Boolean

    Public Property PictureInRego() As Boolean
        Get
            Return m_bPictureInRego
        End Get
        Set(ByVal Value As Boolean)
            m_bPictureInRego = Value
        End Set
    End Property

    ''' <summary>
    ''' The pool is identified by its rego id string here, not by PoolId. The gateway is created for
    ''' this one call and released after the save, and EquipmentID is not updated by this method.
    ''' </summary>
    Public Function PersistAsNew(ByVal sPoolRegoId As String) As Integer

        Dim objEquipmentGateway As EquipmentGateway

        objEquipmentGateway = New EquipmentGateway(True)
        PersistAsNew = objEquipmentGateway.SaveNewEquipment(sPoolRegoId, Me)
        objEquipmentGateway = Nothing

    End Function

    Public Property EquipmentID() As Integer
        Get
            Return m_iEquipmentID
        End Get
        Set(ByVal Value As Integer)
            m_iEquipmentID = Value
        End Set
    End Property

    Public Property PoolId() As Integer
        Get
            Return m_iPoolId
        End Get
        Set(ByVal Value As Integer)
            m_iPoolId = Value
        End Set
    End Property

    Public Property Type() As EquipmentType
        Get
            Return m_etType
        End Get
        Set(ByVal Value As EquipmentType)
            m_etType = Value
        End Set
    End Property

    Public Property Brand() As String
        Get
            Return m_sBrand
        End Get
        Set(ByVal Value As String)
            m_sBrand = Value
        End Set
    End Property

    Public Property Model() As String
        Get
            Return m_sModel
        End Get
        Set(ByVal Value As String)
            m_sModel = Value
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

    ''' <summary>
    ''' EquipmentList.Fill stores this as read, without the two-decimal rounding WaterTestList.Fill
    ''' applies to a test's salt level.
    ''' </summary>
    Public Property SaltLevel() As Single
        Get
            Return m_sngSaltLevel
        End Get
        Set(ByVal Value As Single)
            m_sngSaltLevel = Value
        End Set
    End Property

    Public Property DateNew() As Date
        Get
            Return m_dtDateNew
        End Get
        Set(ByVal Value As Date)
            m_dtDateNew = Value
        End Set
    End Property

End Class
