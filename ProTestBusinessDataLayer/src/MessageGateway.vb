' Stores outgoing messages in the Message table of the main database and reads or deletes them by
' MessageId. Each message is bundled with the client registration id, plus the pool's chemical
' list and water-test history as XML from other gateways. Each helper gateway is built with True,
' so it serves one call and releases itself.
Imports System.Data

Public Class MessageGateway

#Region "INIT"

  Private m_objOleDataGrabber As OleDataGrabber
  Private m_bDisposeImmediatelyAfterCall As Boolean

  Public Sub New(ByVal bDisposeImmediatelyAfterCall As Boolean)

    m_objOleDataGrabber = New OleDataGrabber(DatabaseLocation())
    m_bDisposeImmediatelyAfterCall = bDisposeImmediatelyAfterCall

  End Sub

#End Region

#Region "GET FIRST NUM RECORDS"

  Public Function GetFirstNumMessageRecords(ByVal iNumRecordsToGet As Integer) As DataSet

    ' Lowest MessageId first; the DataSet is named ProTestInfo with table MessageInfo, the names
    ' used as root and row elements if it is written as XML.
    Dim dt As DataTable = m_objOleDataGrabber.GetDataTable("Select TOP " & iNumRecordsToGet.ToString & " * FROM Message ORDER BY MessageId ASC")

    If m_bDisposeImmediatelyAfterCall Then Dispose()

    Dim ds As New DataSet
    ds.Tables.Add(dt)
    ds.Tables(0).TableName = "MessageInfo"
    ds.DataSetName = "ProTestInfo"

    Return ds

  End Function

#End Region

#Region "INSERT MSG ENTRY"

  Public Sub InsertMsgEntry(ByVal iPoolId As Integer, ByVal sPoolRegoId As String, ByVal sSubject As String, ByVal sMessage As String)

    ' Get Client Rego Id
    Dim objClientGateway As New ClientGateway(True)
    Dim sCID As String = objClientGateway.GetClientRegoId
    objClientGateway = Nothing

    ' Get Chemical Data for Pool

    Dim objChemicalGateway As New ChemicalGateway(True)
    ' Both XML strings are stored as text columns, so they pass through QuotesToDB like the
    ' subject and message.
    Dim sChemXML As String = objChemicalGateway.GetListOfChemicalsForPoolIdAsXML(iPoolId)
    objChemicalGateway = Nothing

    ' Get Test History for Pool
    Dim objWaterTestGateway As New WaterTestGateway(True)
    Dim sTstXML As String = objWaterTestGateway.GetTop12ForPoolAsXML(iPoolId)
    objWaterTestGateway = Nothing

    ' The timestamp is a month-first #...# literal with minute precision from ToShortTimeString.
    m_objOleDataGrabber.InsertIntoTable( _
    "MsgTimestamp, ClientRegoId, PoolRegoId, Subject, Message, ChemicalDetails, WaterTestHistory", _
    "#" & DBTools.ConvertDateToUS(Now.Month.ToString, Now.Day.ToString, Now.Year.ToString) & " " & Now.ToShortTimeString & "#, " & _
    "'" & DBTools.QuotesToDB(sCID) & "', '" & DBTools.QuotesToDB(sPoolRegoId) & "', '" & DBTools.QuotesToDB(sSubject) & "', '" & DBTools.QuotesToDB(sMessage) & "' , '" & DBTools.QuotesToDB(sChemXML) & "', '" & DBTools.QuotesToDB(sTstXML) & "'", _
    "Message")

    If m_bDisposeImmediatelyAfterCall Then Dispose()

  End Sub

#End Region

#Region "DELETE ENTRIES"

  Public Sub DeleteMessageEntries(ByVal sMessageIds As String)

    ' The id list goes straight into the IN clause, so the delete runs only when every character
    ' is a digit, comma or space.
    If Not sMessageIds Like "*[!0-9, ]*" Then
      m_objOleDataGrabber.DeleteInTableWhere("MessageId IN (" & sMessageIds & ")", "Message")
    End If

    If m_bDisposeImmediatelyAfterCall Then Dispose()

  End Sub

#End Region

#Region "DISPOSE"

  Public Sub Dispose()

    If Not (m_objOleDataGrabber Is Nothing) Then m_objOleDataGrabber.Dispose()
    m_objOleDataGrabber = Nothing
    GC.SuppressFinalize(Me)

  End Sub

#End Region

End Class
