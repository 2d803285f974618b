' Stores and reads the client registration record in the Client table through a single
' OleDataGrabber, writing trace messages around construction and listing. Writes build SQL strings
' from a Client object or from parameters, escaping text with DBTools.QuotesToDB and turning
' booleans into literals with DBTools.BoolToStr. After each write the whole Client table is
' serialised to XML by XMLForLog and passed to a new LogGateway as an audit entry, so the log
' records the table as it stands after the change. SaveClient inserts the new row and then deletes
' all others, keeping the table at one row, and the read methods rely on that by taking the first
' row. As in the other gateways, the constructor flag makes each instance dispose itself after one
' call.
Option Explicit On

Public Class ClientGateway
    ''' <summary>
    ''' Set to Nothing by Dispose; with the flag set, XMLForLog can clear it partway through a
    ''' public write method.
    ''' </summary>
    Private m_objOleDataGrabber As OleDataGrabber
    Private m_bDisposeImmediatelyAfterCall As Boolean

#Region " Public Methods "

    Public Sub New(ByVal bDisposeImmediatelyAfterCall As Boolean)
        TraceLog.Write("In ClientGateway New")
        m_objOleDataGrabber = New OleDataGrabber(DatabaseLocation())
        TraceLog.Write("After Initialising OleDataGrabber")
        m_bDisposeImmediatelyAfterCall = bDisposeImmediatelyAfterCall
        TraceLog.Write("DisposeImmediatelyAfterCall=" & m_bDisposeImmediatelyAfterCall.ToString)
    End Sub


    ''' <summary>
    ''' Serialises every Client row as a DataSet named ProTestInfo whose table is renamed
    ''' ClientInfo. It honours the dispose flag itself, so a write method that calls it with the
    ''' flag set has its grabber released here. That is why every write runs its SQL before this
    ''' call, and why the caller's later Me.Dispose finds Nothing and skips the grabber.
    ''' </summary>
    Private Function XMLForLog() As String
        Dim dtbClients As DataTable = m_objOleDataGrabber.GetDataTable("Select * FROM Client")

        If (m_bDisposeImmediatelyAfterCall) Then
            Me.Dispose()
        End If

        Dim dstLog As New DataSet
        dstLog.Tables.Add(dtbClients)
        dstLog.Tables(0).TableName = "ClientInfo"
        dstLog.DataSetName = "ProTestInfo"

        Return dstLog.GetXml()
    End Function


    Public Sub SaveClient(ByVal objClient As Client)
        ' The column order must match the value order built below, one value per column, 40 in
        ' all. ClientId is not supplied; the delete below relies on the new row getting the
        ' highest ClientId.
        Dim sColumns As String = "RegoId, Surname, FirstNameOrInitial, RegoDate, AddressNo, Address, Suburb, State, Country, PostCode, HomePhone, WorkPhone, MobilePhone, Fax, EmailAddress, Rented, ReadCityPapers, ReadLocalPapers, ReadMags, ReadFliers, ReadNewsletters, ShowsNational, ShowsLocalFetes, Groups, MarketingPhone, MarketingLetters, MarketingAds, HowFriend, HowPrintAd, HowTV, HowRadio, HowWeb, HowOther, HowDescription, OurGood, OurBad, OurIdeal, MaritalStatus, AgeGroup, Gender"
        Dim sValues As String

        With objClient

            ' RegoDate is always today's date from Now, not a value taken from objClient. RegoId
            ' is converted to text and quoted, and marital status and age group go through their
            ' conversion classes instead of QuotesToDB.
            sValues = "'" & DBTools.QuotesToDB(.RegoId.ToString()) & "', " & _
                                                  "'" & DBTools.QuotesToDB(.Surname) & "', " & _
                                                  "'" & DBTools.QuotesToDB(.FirstNameOrInitial) & "', " & _
                                                  "#" & DBTools.ConvertDateToUS(DateAndTime.Month(Now()).ToString(), DateAndTime.Day(Now()).ToString(), Year(Now()).ToString()) & "#, " & _
                                                  "'" & DBTools.QuotesToDB(.AddressNo) & "', " & _
                                                  "'" & DBTools.QuotesToDB(.Address) & "', " & _
                                                  "'" & DBTools.QuotesToDB(.Suburb) & "', " & _
                                                  "'" & DBTools.QuotesToDB(.State) & "', " & _
                                                  "'" & DBTools.QuotesToDB(.Country) & "', " & _
                                                  "'" & DBTools.QuotesToDB(.PostCode) & "', " & _
                                                  "'" & DBTools.QuotesToDB(.HomePhone) & "', " & _
                                                  "'" & DBTools.QuotesToDB(.WorkPhone) & "', " & _
                                                  "'" & DBTools.QuotesToDB(.MobilePhone) & "', " & _
                                                  "'" & DBTools.QuotesToDB(.Fax) & "', " & _
                                                  "'" & DBTools.QuotesToDB(.EmailAddress) & "', " & _
                                                  DBTools.BoolToStr(.Rented) & ", " & _
                                                  DBTools.BoolToStr(.ReadCityPapers) & ", " & _
                                                  DBTools.BoolToStr(.ReadLocalPapers) & ", " & _
                                                  DBTools.BoolToStr(.ReadMags) & ", " & _
                                                  DBTools.BoolToStr(.ReadFliers) & ", " & _
                                                  DBTools.BoolToStr(.ReadNewsletters) & ", " & _
                                                  DBTools.BoolToStr(.ShowsNational) & ", " & _
                                                  DBTools.BoolToStr(.ShowsLocalFetes) & ", " & _
                                                   "'" & DBTools.QuotesToDB(.Groups) & "', " & _
                                                   DBTools.BoolToStr(.MarketingPhone) & ", " & _
                                                   DBTools.BoolToStr(.MarketingLetters) & ", " & _
                                                   DBTools.BoolToStr(.MarketingAds) & ", " & _
                                                   DBTools.BoolToStr(.HowFriend) & ", " & _
                                                   DBTools.BoolToStr(.HowPrintAd) & ", " & _
                                                   DBTools.BoolToStr(.HowTV) & ", " & _
                                                   DBTools.BoolToStr(.HowRadio) & ", " & _
                                                   DBTools.BoolToStr(.HowWeb) & ", " & _
                                                   DBTools.BoolToStr(.HowOther) & ", " & _
                                                   "'" & DBTools.QuotesToDB(.HowDescription) & "', " & _
                                                   "'" & DBTools.QuotesToDB(.OurGood) & "', " & _
                                                   "'" & DBTools.QuotesToDB(.OurBad) & "', " & _
                                                   "'" & DBTools.QuotesToDB(.OurIdeal) & "', " & _
                                                   "'" & ClientMaritalStatusConversion.TypeToString(.MaritalStatus) & "', " & _
                                                   "'" & ClientAgeGroupConversion.TypeToString(.AgeGroup) & "', " & _
                                                   "'" & DBTools.QuotesToDB(.Gender) & "'"
        End With

        With m_objOleDataGrabber
            ' The new row goes in before the older rows are deleted, so an insert that fails
            ' leaves the saved client in place.
            .InsertIntoTable(sColumns, sValues, "Client")
            ' Keeps only the row with the highest ClientId, so after a save the table holds just
            ' the newly inserted client.
            .DeleteInTableWhere("ClientId <> (SELECT Max(ClientId) FROM Client)", "Client")
        End With

        ' The log gateway is built with True, the same single-call mode this class offers. The XML
        ' is taken after the write, so it shows the stored state.
        Dim objLogGateway As New LogGateway(True)
        Dim sXMLForLogging As String = Me.XMLForLog()
        objLogGateway.InsertLogEntry("", "A", "Client", sXMLForLogging)
        objLogGateway = Nothing

        If (m_bDisposeImmediatelyAfterCall = True) Then
            Me.Dispose()
        End If

    End Sub


    ''' <summary>
    ''' Changes only the RegoId of the given client, then logs the full table with the action code
    ''' U.
    ''' </summary>
    Public Sub UpdateRegoNum(ByVal iClientId As Integer, ByVal sRegoId As String)

        With m_objOleDataGrabber
            .ExecuteCommand("UPDATE Client Set " & _
                                       "RegoId = '" & DBTools.QuotesToDB(sRegoId) & "' " & _
                                       "WHERE ClientId = " & iClientId.ToString)
        End With

        Dim objLogGateway As New LogGateway(True)
        Dim sXMLForLogging As String = Me.XMLForLog()
        objLogGateway.InsertLogEntry("", "U", "Client", sXMLForLogging)
        objLogGateway = Nothing

        If (m_bDisposeImmediatelyAfterCall = True) Then
            Me.Dispose()
        End If

    End Sub


    ''' <summary>
    ''' Overwrites the contact and demographic columns for one client. Unlike SaveClient, marital
    ''' status, age group and gender arrive as strings and are stored as given after quote escaping.
    ''' RegoId, RegoDate and the marketing and survey columns are left as they are.
    ''' </summary>
    Public Sub UpdateDetails(ByVal iClientId As Integer, _
                                         ByVal sSurname As String, _
                                         ByVal sFirstNameOrInitial As String, _
                                         ByVal sAddressNum As String, _
                                         ByVal sAddress As String, _
                                         ByVal sSuburb As String, _
                                         ByVal sState As String, _
                                         ByVal sHomePhone As String, _
                                         ByVal sWorkPhone As String, _
                                         ByVal sMobilePhone As String, _
                                         ByVal sFax As String, _
                                         ByVal sPostCode As String, _
                                         ByVal bRented As Boolean, _
                                         ByVal sEmailAddress As String, _
                                         ByVal sMaritalStatus As String, _
                                         ByVal sAgeGroup As String, _
                                         ByVal sGender As String, _
                                         ByVal sCountry As String)

        With m_objOleDataGrabber
            .ExecuteCommand("UPDATE Client Set " & _
                                       "Surname = '" & DBTools.QuotesToDB(sSurname) & "', " & _
                                       "FirstNameOrInitial = '" & DBTools.QuotesToDB(sFirstNameOrInitial) & "', " & _
                                       "AddressNo = '" & DBTools.QuotesToDB(sAddressNum) & "', " & _
                                       "Address = '" & DBTools.QuotesToDB(sAddress) & "', " & _
                                       "Suburb = '" & DBTools.QuotesToDB(sSuburb) & "', " & _
                                       "State = '" & DBTools.QuotesToDB(sState) & "', " & _
                                       "HomePhone = '" & DBTools.QuotesToDB(sHomePhone) & "', " & _
                                       "WorkPhone = '" & DBTools.QuotesToDB(sWorkPhone) & "', " & _
                                       "MobilePhone = '" & DBTools.QuotesToDB(sMobilePhone) & "', " & _
                                       "Fax = '" & DBTools.QuotesToDB(sFax) & "', " & _
                                       "PostCode = '" & DBTools.QuotesToDB(sPostCode) & "', " & _
                                       "Rented = " & DBTools.BoolToStr(bRented) & ", " & _
                                       "EmailAddress = '" & DBTools.QuotesToDB(sEmailAddress) & "', " & _
                                       "MaritalStatus = '" & DBTools.QuotesToDB(sMaritalStatus) & "', " & _
                                       "AgeGroup = '" & DBTools.QuotesToDB(sAgeGroup) & "', " & _
                                       "Gender = '" & DBTools.QuotesToDB(sGender) & "', " & _
                                       "Country = '" & DBTools.QuotesToDB(sCountry) & "' " & _
                                       "WHERE ClientId = " & iClientId.ToString)
        End With

        Dim objLogGateway As New LogGateway(True)
        Dim sXMLForLogging As String = Me.XMLForLog()
        objLogGateway.InsertLogEntry("", "U", "Client", sXMLForLogging)
        objLogGateway = Nothing

        If (m_bDisposeImmediatelyAfterCall = True) Then
            Me.Dispose()
        End If

    End Sub


    ''' <summary>
    ''' Fills a ClientList from every Client row. The trace lines mark the points before and after
    ''' the database read and after the optional dispose.
    ''' </summary>
    Public Function GetListOfClients() As ClientList
        Dim objClientList As ClientList

        objClientList = New ClientList
        TraceLog.Write("About To Get List Of Clients From DB")
        objClientList.Fill(m_objOleDataGrabber.GetDataTable("Select * FROM Client"))
        TraceLog.Write("Got List Of Clients From DB")

        If (m_bDisposeImmediatelyAfterCall = True) Then
            Me.Dispose()
        End If
        TraceLog.Write("After Dispose If Requested")

        Return objClientList

    End Function


    ''' <summary>
    ''' Reads the RegoId of the first Client row. With no rows, Rows(0) throws, so a client must
    ''' already be saved; HasRegistrationBeenCompleted is the variant that accepts an empty table.
    ''' </summary>
    Public Function GetClientRegoId() As String
        Dim dtbResults As DataTable

        dtbResults = m_objOleDataGrabber.GetDataTable("Select RegoId FROM Client")

        If (m_bDisposeImmediatelyAfterCall = True) Then
            Me.Dispose()
        End If

        Return CType(dtbResults.Rows(0).Item(0), String)
    End Function


    ''' <summary>
    ''' Runs the same query as GetListOfClients but returns the raw DataTable.
    ''' </summary>
    Public Function GetListOfClientsAsDataTable() As DataTable
        Dim dtbResults As DataTable

        dtbResults = m_objOleDataGrabber.GetDataTable("Select * FROM Client")

        If (m_bDisposeImmediatelyAfterCall = True) Then
            Me.Dispose()
        End If

        Return dtbResults

    End Function

    ''' <summary>
    ''' Returns False and leaves sRegoId untouched when the table is empty; otherwise copies the
    ''' first client's RegoId into sRegoId and returns True. It works through GetListOfClients, so
    ''' with the dispose flag set this call uses up the instance.
    ''' </summary>
    Public Function HasRegistrationBeenCompleted(ByRef sRegoId As String) As Boolean
        Dim objClientList As ClientList

        objClientList = GetListOfClients()
        If (objClientList.Count = 0) Then
            Return False
        End If

        sRegoId = objClientList.Item(0).RegoId
        Return True

    End Function

    ''' <summary>
    ''' Later calls, including the one a write method makes after XMLForLog has already disposed,
    ''' skip the grabber because the field is already Nothing.
    ''' </summary>
    Public Sub Dispose()
        If Not (m_objOleDataGrabber Is Nothing) Then
            m_objOleDataGrabber.Dispose()
        End If

        m_objOleDataGrabber = Nothing
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
