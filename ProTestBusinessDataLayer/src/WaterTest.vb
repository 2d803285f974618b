''' <summary>
''' Holds one water test reading, linked to its pool by PoolId: the date, appearance, chemistry
''' readings, notes, test type and the sanitiser type in use. It has no persistence method.
''' WaterTestList.Fill populates it from a table, rounding pH and both sanitiser readings to one
''' decimal place and the salt level to two before storing them.
''' </summary>
Public Class WaterTest

    ''' <summary>
    ''' The enum and numeric fields start at 0 until they are set, so a test built in code and left
    ''' partly filled reads as zeros rather than as missing values.
    ''' </summary>
    Private m_iTestID As Integer, _
            m_iPoolId As Integer, _
            m_dtTestDate As Date, _
            m_twaWaterAppearance As TestWaterAppearance, _
            m_sngpH As Single, _
            m_sngSanitiser1 As Single, _
            m_sngSanitiser2 As Single, _
            m_iStabiliser As Integer, _
            m_iTotalAlkalinity As Integer, _
            m_iCalciumHardness As Integer, _
            m_sngSaltLevel As Single, _
            m_sNotes As String, _
            m_iTestType As WaterTestType, _
            m_iSanitiserType As PoolSanitiserType

    Public Property TestID() As Integer
        Get
            Return m_iTestID
        End Get
        Set(ByVal Value As Integer)
            m_iTestID = Value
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

    Public Property TestDate() As Date
        Get
            Return m_dtTestDate
        End Get
        Set(ByVal Value As Date)
            m_dtTestDate = Value
        End Set
    End Property

    Public Property WaterAppearance() As TestWaterAppearance
        Get
            Return m_twaWaterAppearance
        End Get
        Set(ByVal Value As TestWaterAppearance)
            m_twaWaterAppearance = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds whatever is assigned. Only the rounding in WaterTestList.Fill limits it to one
    ''' decimal, so a stored 7.46 becomes 7.5.
    ''' </summary>
    Public Property pH() As Single
        Get
            Return m_sngpH
        End Get
        Set(ByVal Value As Single)
            m_sngpH = Value
        End Set
    End Property

    ''' <summary>
    ''' Sanitiser1 and Sanitiser2 are two separate readings, and no code here ties them to each
    ''' other or to SanitiserType.
    ''' </summary>
    Public Property Sanitiser1() As Single
        Get
            Return m_sngSanitiser1
        End Get
        Set(ByVal Value As Single)
            m_sngSanitiser1 = Value
        End Set
    End Property

    Public Property Sanitiser2() As Single
        Get
            Return m_sngSanitiser2
        End Get
        Set(ByVal Value As Single)
            m_sngSanitiser2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Stabiliser, TotalAlkalinity and CalciumHardness are whole numbers, so they are not rounded
    ''' on load.
    ''' </summary>
    Public Property Stabiliser() As Integer
        Get
            Return m_iStabiliser
        End Get
        Set(ByVal Value As Integer)
            m_iStabiliser = Value
        End Set
    End Property

    Public Property TotalAlkalinity() As Integer
        Get
            Return m_iTotalAlkalinity
        End Get
        Set(ByVal Value As Integer)
            m_iTotalAlkalinity = Value
        End Set
    End Property

    Public Property CalciumHardness() As Integer
        Get
            Return m_iCalciumHardness
        End Get
        Set(ByVal Value As Integer)
            m_iCalciumHardness = Value
        End Set
    End Property

    ''' <summary>
    ''' Kept to two decimals when loaded, one more place than pH, so 4.567 becomes 4.57.
    ''' </summary>
    Public Property SaltLevel() As Single
        Get
            Return m_sngSaltLevel
        End Get
        Set(ByVal Value As Single)
            m_sngSaltLevel = Value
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

    Public Property TestType() As WaterTestType
        Get
            Return m_iTestType
        End Get
        Set(ByVal Value As WaterTestType)
            m_iTestType = Value
        End Set
    End Property

    ''' <summary>
    ''' Set for each test from the test row's SanitiserType column, separately from the owning
    ''' Pool's SanitiserType.
    ''' </summary>
    Public Property SanitiserType() As PoolSanitiserType
        Get
            Return m_iSanitiserType
        End Get
        Set(ByVal Value As PoolSanitiserType)
            m_iSanitiserType = Value
        End Set
    End Property
End Class
