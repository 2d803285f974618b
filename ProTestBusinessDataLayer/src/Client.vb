''' <summary>
''' Client Details
''' </summary>
Public Class Client

#Region "Declarations"
    Private m_iClientID As Integer
    Private m_sRegoId As String
    Private m_sSurname As String
    Private m_sFirstNameOrInitial As String
    Private m_dtRegoDate As Date
    Private m_sAddressNo As String
    Private m_sAddress As String
    Private m_sSuburb As String
    Private m_sState As String
    Private m_sCountry As String
    Private m_sPostCode As String
    Private m_sHomePhone As String
    Private m_sWorkPhone As String
    Private m_sMobilePhone As String
    Private m_sFax As String
    Private m_sEmailAddress As String
    Private m_bRented As Boolean
    Private m_bReadCityPapers As Boolean
    Private m_bReadLocalPapers As Boolean
    Private m_bReadMags As Boolean
    Private m_bReadFliers As Boolean
    Private m_bReadNewsletters As Boolean
    Private m_bShowsNational As Boolean
    Private m_bShowsLocalFetes As Boolean
    Private m_sGroups As String
    Private m_bMarketingPhone As Boolean
    Private m_bMarketingLetters As Boolean
    Private m_bMarketingAds As Boolean
    Private m_bHowFriend As Boolean
    Private m_bHowPrintAd As Boolean
    Private m_bHowTV As Boolean
    Private m_bHowRadio As Boolean
    Private m_bHowWeb As Boolean
    Private m_sHowDescription As String
    Private m_bHowOther As Boolean
    Private m_sOurGood As String
    Private m_sOurBad As String
    Private m_sOurIdeal As String
    Private m_cmsMartialStatus As ClientMaritalStatus
    Private m_cagAgeGroup As ClientAgeGroup
    Private m_sGender As String
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Default Constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

    End Sub
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Stores new information in the database
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PersistAsNew()
        Dim objClientGateway As New ClientGateway(True)
        objClientGateway.SaveClient(Me)
        objClientGateway = Nothing
    End Sub
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Client indentity number
    ''' </summary>
    Public Property ClientID() As Integer
        Get
            Return m_iClientID
        End Get
        Set(ByVal Value As Integer)
            m_iClientID = Value
        End Set
    End Property

    ''' <summary>
    ''' Client registration Id
    ''' </summary>
    Public Property RegoId() As String
        Get
            Return m_sRegoId
        End Get
        Set(ByVal Value As String)
            m_sRegoId = Value
        End Set
    End Property

    ''' <summary>
    ''' Clients surname
    ''' </summary>
    Public Property Surname() As String
        Get
            Return m_sSurname
        End Get
        Set(ByVal Value As String)
            m_sSurname = Value
        End Set
    End Property

    ''' <summary>
    ''' Clients first 
    ''' </summary>
    Public Property FirstNameOrInitial() As String
        Get
            Return m_sFirstNameOrInitial
        End Get
        Set(ByVal Value As String)
            m_sFirstNameOrInitial = Value
        End Set
    End Property

    ''' <summary>
    ''' Clients rego
    ''' </summary>
    Public Property RegoDate() As DateTime
        Get
            Return m_dtRegoDate
        End Get
        Set(ByVal Value As DateTime)
            m_dtRegoDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Clients address number
    ''' </summary>
    Public Property AddressNo() As String
        Get
            Return m_sAddressNo
        End Get
        Set(ByVal Value As String)
            m_sAddressNo = Value
        End Set
    End Property

    ''' <summary>
    ''' Clients street
    ''' </summary>
    Public Property Address() As String
        Get
            Return m_sAddress
        End Get
        Set(ByVal Value As String)
            m_sAddress = Value
        End Set
    End Property

    ''' <summary>
    ''' Clients suburb
    ''' </summary>
    Public Property Suburb() As String
        Get
            Return m_sSuburb
        End Get
        Set(ByVal Value As String)
            m_sSuburb = Value
        End Set
    End Property

    ''' <summary>
    ''' Clients state
    ''' </summary>
    Public Property State() As String
        Get
            Return m_sState
        End Get
        Set(ByVal Value As String)
            m_sState = Value
        End Set
    End Property

    ''' <summary>
    ''' Clients country
    ''' </summary>
    Public Property Country() As String
        Get
            Return m_sCountry
        End Get
        Set(ByVal Value As String)
            m_sCountry = Value
        End Set
    End Property

    ''' <summary>
    ''' Clients post code
    ''' </summary>
    Public Property PostCode() As String
        Get
            Return m_sPostCode
        End Get
        Set(ByVal Value As String)
            m_sPostCode = Value
        End Set
    End Property

    ''' <summary>
    ''' Clients home phone number
    ''' </summary>
    Public Property HomePhone() As String
        Get
            Return m_sHomePhone
        End Get
        Set(ByVal Value As String)
            m_sHomePhone = Value
        End Set
    End Property

    ''' <summary>
    ''' Clients work no
    ''' </summary>
    Public Property WorkPhone() As String
        Get
            Return m_sWorkPhone
        End Get
        Set(ByVal Value As String)
            m_sWorkPhone = Value
        End Set
    End Property

    ''' <summary>
    ''' Clients mobile no
    ''' </summary>
    Public Property MobilePhone() As String
        Get
            Return m_sMobilePhone
        End Get
        Set(ByVal Value As String)
            m_sMobilePhone = Value
        End Set
    End Property

    ''' <summary>
    ''' Client fax no
    ''' </summary>
    Public Property Fax() As String
        Get
            Return m_sFax
        End Get
        Set(ByVal Value As String)
            m_sFax = Value
        End Set
    End Property

    ''' <summary>
    ''' Clients email
    ''' </summary>
    Public Property EmailAddress() As String
        Get
            Return m_sEmailAddress
        End Get
        Set(ByVal Value As String)
            m_sEmailAddress = Value
        End Set
    End Property

    ''' <summary>
    ''' Is Rented Question
    ''' </summary>
    Public Property Rented() As Boolean
        Get
            Return m_bRented
        End Get
        Set(ByVal Value As Boolean)
            m_bRented = Value
        End Set
    End Property

    ''' <summary>
    ''' Has read City Papers question
    ''' </summary>
    Public Property ReadCityPapers() As Boolean
        Get
            Return m_bReadCityPapers
        End Get
        Set(ByVal Value As Boolean)
            m_bReadCityPapers = Value
        End Set
    End Property

    ''' <summary>
    ''' Has read local papers question
    ''' </summary>
    Public Property ReadLocalPapers() As Boolean
        Get
            Return m_bReadLocalPapers
        End Get
        Set(ByVal Value As Boolean)
            m_bReadLocalPapers = Value
        End Set
    End Property

    ''' <summary>
    ''' Has read magazines question
    ''' </summary>
    Public Property ReadMags() As Boolean
        Get
            Return m_bReadMags
        End Get
        Set(ByVal Value As Boolean)
            m_bReadMags = Value
        End Set
    End Property

    ''' <summary>
    ''' Has read fliers question
    ''' </summary>
    Public Property ReadFliers() As Boolean
        Get
            Return m_bReadFliers
        End Get
        Set(ByVal Value As Boolean)
            m_bReadFliers = Value
        End Set
    End Property

    ''' <summary>
    ''' Has read newsletters question
    ''' </summary>
    Public Property ReadNewsletters() As Boolean
        Get
            Return m_bReadNewsletters
        End Get
        Set(ByVal Value As Boolean)
            m_bReadNewsletters = Value
        End Set
    End Property

    ''' <summary>
    ''' Has watched national tv answer
    ''' </summary>
    Public Property ShowsNational() As Boolean
        Get
            Return m_bShowsNational
        End Get
        Set(ByVal Value As Boolean)
            m_bShowsNational = Value
        End Set
    End Property

    ''' <summary>
    ''' Has interests in local / state community TV answer
    ''' </summary>
    Public Property ShowsLocalFetes() As Boolean
        Get
            Return m_bShowsLocalFetes
        End Get
        Set(ByVal Value As Boolean)
            m_bShowsLocalFetes = Value
        End Set
    End Property

    ''' <summary>
    ''' Membership to Groups answer
    ''' </summary>
    Public Property Groups() As String
        Get
            Return m_sGroups
        End Get
        Set(ByVal Value As String)
            m_sGroups = Value
        End Set
    End Property

    ''' <summary>
    ''' Would allow Marketing Calls to their home question
    ''' </summary>
    Public Property MarketingPhone() As Boolean
        Get
            Return m_bMarketingPhone
        End Get
        Set(ByVal Value As Boolean)
            m_bMarketingPhone = Value
        End Set
    End Property

    ''' <summary>
    ''' Would allow Marketing Letters to their home answer
    ''' </summary>
    Public Property MarketingLetters() As Boolean
        Get
            Return m_bMarketingLetters
        End Get
        Set(ByVal Value As Boolean)
            m_bMarketingLetters = Value
        End Set
    End Property

    ''' <summary>
    ''' Would allow more specific Marketing Advertisements to their home answer
    ''' </summary>
    Public Property MarketingAds() As Boolean
        Get
            Return m_bMarketingAds
        End Get
        Set(ByVal Value As Boolean)
            m_bMarketingAds = Value
        End Set
    End Property

    ''' <summary>
    ''' Heard from friend answer
    ''' </summary>
    Public Property HowFriend() As Boolean
        Get
            Return m_bHowFriend
        End Get
        Set(ByVal Value As Boolean)
            m_bHowFriend = Value
        End Set
    End Property

    ''' <summary>
    ''' How they heard about us from a printed ad answer
    ''' </summary>
    Public Property HowPrintAd() As Boolean
        Get
            Return m_bHowPrintAd
        End Get
        Set(ByVal Value As Boolean)
            m_bHowPrintAd = Value
        End Set
    End Property

    ''' <summary>
    ''' Will find us after they see us on a tv ad
    ''' </summary>
    Public Property HowTV() As Boolean
        Get
            Return m_bHowTV
        End Get
        Set(ByVal Value As Boolean)
            m_bHowTV = Value
        End Set
    End Property

    ''' <summary>
    ''' Will find us after they hear us on the radio
    ''' </summary>
    Public Property HowRadio() As Boolean
        Get
            Return m_bHowRadio
        End Get
        Set(ByVal Value As Boolean)
            m_bHowRadio = Value
        End Set
    End Property

    ''' <summary>
    ''' Will find us after searching the web answer
    ''' </summary>
    Public Property HowWeb() As Boolean
        Get
            Return m_bHowWeb
        End Get
        Set(ByVal Value As Boolean)
            m_bHowWeb = Value
        End Set
    End Property

    ''' <summary>
    ''' If searching the web answer is yes, this needs a description
    ''' </summary>
    Public Property HowDescription() As String
        Get
            Return m_sHowDescription
        End Get
        Set(ByVal Value As String)
            m_sHowDescription = Value
        End Set
    End Property

    ''' <summary>
    ''' How other answer
    ''' </summary>
    Public Property HowOther() As Boolean
        Get
            Return m_bHowOther
        End Get
        Set(ByVal Value As Boolean)
            m_bHowOther = Value
        End Set
    End Property

    ''' <summary>
    ''' What they think is good about our service
    ''' </summary>
    Public Property OurGood() As String
        Get
            Return m_sOurGood
        End Get
        Set(ByVal Value As String)
            m_sOurGood = Value
        End Set
    End Property

    ''' <summary>
    ''' What they think is bad about our service
    ''' </summary>
    Public Property OurBad() As String
        Get
            Return m_sOurBad
        End Get
        Set(ByVal Value As String)
            m_sOurBad = Value
        End Set
    End Property

    ''' <summary>
    ''' What they would like to see offered as an ideal look for our service
    ''' </summary>
    Public Property OurIdeal() As String
        Get
            Return m_sOurIdeal
        End Get
        Set(ByVal Value As String)
            m_sOurIdeal = Value
        End Set
    End Property

    ''' <summary>
    ''' Martial Status
    ''' </summary>
    Public Property MaritalStatus() As ClientMaritalStatus
        Get
            Return m_cmsMartialStatus
        End Get
        Set(ByVal Value As ClientMaritalStatus)
            m_cmsMartialStatus = Value
        End Set
    End Property

    ''' <summary>
    ''' Age group they fit into
    ''' </summary>
    Public Property AgeGroup() As ClientAgeGroup
        Get
            Return m_cagAgeGroup
        End Get
        Set(ByVal Value As ClientAgeGroup)
            m_cagAgeGroup = Value
        End Set
    End Property

    ''' <summary>
    ''' What sex they are(question was a bit male/female centric, so I just used answer text)
    ''' </summary>
    Public Property Gender() As String
        Get
            Return m_sGender
        End Get
        Set(ByVal Value As String)
            m_sGender = Value
        End Set
    End Property
#End Region

End Class

''' <summary>
''' List of CLient's
''' </summary>
''' <remarks></remarks>
Public Class ClientList
    Inherits ItemsList

#Region "Constructors"
    ''' <summary>
    ''' Default constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

    End Sub
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Adds a client to the current filtered list
    ''' </summary>
    ''' <param name="clientX">Client to be added</param>
    ''' <remarks></remarks>
    Public Overloads Sub Add(ByVal clientX As Client)
        AddItem(clientX)
    End Sub

    ''' <summary>
    ''' Removes an clientX from the list at the index passed
    ''' </summary>
    ''' <param name="iIndex"></param>
    ''' <remarks></remarks>
    Public Overloads Sub Remove(ByVal iIndex As Integer)
        MyBase.RemoveItem(iIndex)
    End Sub

    ''' <summary>
    ''' Fills the list with the data from the passed datatable
    ''' </summary>
    ''' <param name="dtDataTable">Datatable to be used to create list from</param>
    ''' <remarks></remarks>
    Public Overrides Sub Fill(ByVal dtDataTable As DataTable)
        m_objEnumerator.Reset()
        Dim clientX As Client
        Dim drDataRow As DataRow

        'Code
        Try
            'Process Data from each Row into this collection
            For Each drDataRow In dtDataTable.Rows
                clientX = New Client

                'get updated field details
                With clientX
                    .ClientID = DBTools.IntNullCheck(drDataRow, "ClientId")
                    .RegoId = DBTools.StrNullCheck(drDataRow, "RegoId")
                    .Surname = DBTools.QuotesFromDB(DBTools.StrNullCheck(drDataRow, "Surname"))
                    .FirstNameOrInitial = DBTools.QuotesFromDB(DBTools.StrNullCheck(drDataRow, "FirstNameOrInitial"))
                    .RegoDate = DBTools.DateNullCheck(drDataRow, "RegoDate")
                    .AddressNo = DBTools.QuotesFromDB(DBTools.StrNullCheck(drDataRow, "AddressNo"))
                    .Address = DBTools.QuotesFromDB(DBTools.StrNullCheck(drDataRow, "Address"))
                    .Suburb = DBTools.QuotesFromDB(DBTools.StrNullCheck(drDataRow, "Suburb"))
                    .State = DBTools.QuotesFromDB(DBTools.StrNullCheck(drDataRow, "State"))
                    .Country = DBTools.QuotesFromDB(DBTools.StrNullCheck(drDataRow, "Country"))
                    .PostCode = DBTools.QuotesFromDB(DBTools.StrNullCheck(drDataRow, "PostCode"))
                    .HomePhone = DBTools.QuotesFromDB(DBTools.StrNullCheck(drDataRow, "HomePhone"))
                    .WorkPhone = DBTools.QuotesFromDB(DBTools.StrNullCheck(drDataRow, "WorkPhone"))
                    .MobilePhone = DBTools.QuotesFromDB(DBTools.StrNullCheck(drDataRow, "MobilePhone"))
                    .Fax = DBTools.QuotesFromDB(DBTools.StrNullCheck(drDataRow, "Fax"))
                    .EmailAddress = DBTools.QuotesFromDB(DBTools.StrNullCheck(drDataRow, "EmailAddress"))
                    .Rented = DBTools.BoolNullCheck(drDataRow, "Rented")
                    .ReadCityPapers = DBTools.BoolNullCheck(drDataRow, "ReadCityPapers")
                    .ReadLocalPapers = DBTools.BoolNullCheck(drDataRow, "ReadLocalPapers")
                    .ReadMags = DBTools.BoolNullCheck(drDataRow, "ReadMags")
                    .ReadFliers = DBTools.BoolNullCheck(drDataRow, "ReadFliers")
                    .ReadNewsletters = DBTools.BoolNullCheck(drDataRow, "ReadNewsletters")
                    .ShowsNational = DBTools.BoolNullCheck(drDataRow, "ShowsNational")
                    .ShowsLocalFetes = DBTools.BoolNullCheck(drDataRow, "ShowsLocalFetes")
                    .Groups = DBTools.QuotesFromDB(DBTools.StrNullCheck(drDataRow, "Groups"))
                    .MarketingPhone = DBTools.BoolNullCheck(drDataRow, "MarketingPhone")
                    .MarketingLetters = DBTools.BoolNullCheck(drDataRow, "MarketingLetters")
                    .MarketingAds = DBTools.BoolNullCheck(drDataRow, "MarketingAds")
                    .HowFriend = DBTools.BoolNullCheck(drDataRow, "HowFriend")
                    .HowPrintAd = DBTools.BoolNullCheck(drDataRow, "HowPrintAd")
                    .HowTV = DBTools.BoolNullCheck(drDataRow, "HowTV")
                    .HowRadio = DBTools.BoolNullCheck(drDataRow, "HowRadio")
                    .HowWeb = DBTools.BoolNullCheck(drDataRow, "HowWeb")
                    .HowDescription = DBTools.QuotesFromDB(DBTools.StrNullCheck(drDataRow, "HowDescription"))
                    .HowOther = DBTools.BoolNullCheck(drDataRow, "HowOther")
                    .OurGood = DBTools.QuotesFromDB(DBTools.StrNullCheck(drDataRow, "OurGood"))
                    .OurBad = DBTools.QuotesFromDB(DBTools.StrNullCheck(drDataRow, "OurBad"))
                    .OurIdeal = DBTools.QuotesFromDB(DBTools.StrNullCheck(drDataRow, "OurIdeal"))
                    .MaritalStatus = ClientMaritalStatusConversion.StringToType(DBTools.StrNullCheck(drDataRow, "MaritalStatus"))
                    .AgeGroup = ClientAgeGroupConversion.StringToType(DBTools.StrNullCheck(drDataRow, "AgeGroup"))
                    .Gender = DBTools.StrNullCheck(drDataRow, "Gender")
                End With

                'Add to List
                AddItem(clientX)
            Next

        Catch Ex As Exception
            Err.Raise(-2147220991, Ex.Source, "Error Filling Client List")
        End Try

    End Sub

    ''' <summary>
    ''' Provides access to the Client object of the current list
    ''' </summary>
    ''' <value></value>
    ''' <returns>Client object for the current record</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Current() As Client
        Get
            Return CType(m_objEnumerator.Current, Client)
        End Get
    End Property

    ''' <summary>
    ''' Provides access to the Client object at the index precified
    ''' </summary>
    ''' <param name="iIndex"></param>
    ''' <value></value>
    ''' <returns>Client object at the passed index</returns>
    ''' <remarks></remarks>
    Default Public Overloads ReadOnly Property Item(ByVal iIndex As Integer) As Client
        Get
            Return CType(MyBase.ItemAsObject(iIndex), Client)
        End Get
    End Property

    ''' <summary>
    ''' Moves the enumerator to the next client in the list and returns true if successful
    ''' </summary>
    ''' <returns>
    ''' True if successfully moved onto the next client in the list
    ''' </returns>
    ''' <remarks></remarks>
    Public Overloads Function MoveNext() As Boolean
        Return m_objEnumerator.MoveNext()
    End Function
#End Region

End Class
