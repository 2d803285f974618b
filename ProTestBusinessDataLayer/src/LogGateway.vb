' Reads, appends and deletes rows of the Log table in the main database. Each insert is stamped
' with the current time and tagged with the client registration id from ClientGateway, and nothing
' is written when that id is the demo id. Reads come back wrapped in a named DataSet.
Imports System.Data

Public Class LogGateway

#Region "INIT"

  Private m_objOleDataGrabber As OleDataGrabber
  Private m_bDisposeImmediatelyAfterCall As Boolean

  Public Sub New(ByVal bDisposeImmediatelyAfterCall As Boolean)

    m_objOleDataGrabber = New OleDataGrabber(DatabaseLocation())
    m_bDisposeImmediatelyAfterCall = bDisposeImmediatelyAfterCall

  End Sub

#End Region

#Region "GET FIRST NUM RECORDS"

  Public Function GetFirstNumLogRecords(ByVal iNumRecordsToGet As Integer) As DataSet

    ' Takes the rows with the lowest LogId first; the names set below become the root and row
    ' element names if the DataSet is written as XML.
    Dim dt As DataTable = m_objOleDataGrabber.GetDataTable("Select TOP " & iNumRecordsToGet.ToString & " * FROM Log ORDER BY LogId ASC")

    If m_bDisposeImmediatelyAfterCall Then Dispose()

    Dim ds As New DataSet
    ds.Tables.Add(dt)
    ds.Tables(0).TableName = "LogInfo"
    ds.DataSetName = "ProTestInfo"

    Return ds

  End Function

#End Region

#Region "INSERT LOG ENTRY"

  ''' <summary>
  ''' The timestamp is a #month/day/year time# literal built with ToShortTimeString, so it has
  ''' minute precision and follows the machine's short-time format. CR and LF are stripped from
  ''' sData, so the data is stored on one line.
  ''' </summary>
  Public Sub InsertLogEntry(ByVal sPoolRegoId As String, ByVal sAction As String, ByVal sObjectType As String, ByVal sData As String)

    ' Get Client Rego Id
    Dim objClientGateway As New ClientGateway(True)
    Dim sCID As String = objClientGateway.GetClientRegoId
    objClientGateway = Nothing

    ' Do Nothing if Demo
    If sCID = RegTag.Demo Then Exit Sub

    ' Write entry
    m_objOleDataGrabber.InsertIntoTable( _
    "ActionTimestamp, ClientRegoId, PoolRegoId, ObjectAction, ObjectType, ObjectData", _
    "#" & DBTools.ConvertDateToUS(Now.Month.ToString, Now.Day.ToString, Now.Year.ToString) & " " & Now.ToShortTimeString & "#, " & _
    "'" & DBTools.QuotesToDB(sCID) & "', '" & DBTools.QuotesToDB(sPoolRegoId) & "', '" & DBTools.QuotesToDB(sAction) & "', '" & DBTools.QuotesToDB(sObjectType) & "', '" & DBTools.QuotesToDB(Replace(Replace(sData, Chr(13), ""), Chr(10), "")) & "'", _
    "Log")

    If m_bDisposeImmediatelyAfterCall Then Dispose()

  End Sub

#End Region

#Region "DELETE ENTRIES"

  Public Sub DeleteLogEntries(ByVal sLogIds As String)

    ' Like matches any string holding a character other than a digit, comma or space, so a list
    ' such as 3, 5,9 is deleted and anything else is skipped without notice.
    If Not sLogIds Like "*[!0-9, ]*" Then
      m_objOleDataGrabber.DeleteInTableWhere("LogId IN (" & sLogIds & ")", "Log")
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
