''' <summary>
''' Detials of a Reminder
''' </summary>
''' <remarks></remarks>
Public Class Reminder

#Region "Declarations"
    Private m_iReminderID As Integer
    Private m_iPoolId As Integer
    Private m_dtOriginalDate As Date
    Private m_rtType As ReminderType
    Private m_ratType As ReminderActionType
    Private m_dtDueDate As Date
    Private m_sDescription As String
    Private m_bSystemRemind As Boolean
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Default constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

    End Sub
#End Region

#Region "Public Properties"
    ''' <summary>
    '''Unique Id for this reminder
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ReminderID() As Integer
        Get
            Return m_iReminderID
        End Get
        Set(ByVal Value As Integer)
            m_iReminderID = Value
        End Set
    End Property

    ''' <summary>
    ''' Id of the pool to which this reminder is attached
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PoolId() As Integer
        Get
            Return m_iPoolId
        End Get
        Set(ByVal Value As Integer)
            m_iPoolId = Value
        End Set
    End Property

    ''' <summary>
    ''' Date that this reminder was first made
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property OriginalDate() As Date
        Get
            Return m_dtOriginalDate
        End Get
        Set(ByVal Value As Date)
            m_dtOriginalDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Type of reminder
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Type() As ReminderType
        Get
            Return m_rtType
        End Get
        Set(ByVal Value As ReminderType)
            m_rtType = Value
        End Set
    End Property

    ''' <summary>
    ''' The type of reminder this is
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ActionType() As ReminderActionType
        Get
            Return m_ratType
        End Get
        Set(ByVal Value As ReminderActionType)
            m_ratType = Value
        End Set
    End Property

    ''' <summary>
    ''' Date when the reminder is due
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DueDate() As Date
        Get
            Return m_dtDueDate
        End Get
        Set(ByVal Value As Date)
            m_dtDueDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Description of the reminder
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Description() As String
        Get
            Return m_sDescription
        End Get
        Set(ByVal Value As String)
            m_sDescription = Value
        End Set
    End Property

    ''' <summary>
    ''' Describes if the reminder was made from the systems settings
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SystemRemind() As Boolean
        Get
            Return m_bSystemRemind
        End Get
        Set(ByVal Value As Boolean)
            m_bSystemRemind = Value
        End Set
    End Property
#End Region
End Class
