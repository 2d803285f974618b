' Wraps an OleDataGrabber opened on DatabaseLocation() to hand out readers and schema tables, and
' to create the three report tables that ReportGateway reads and writes (TreatmentProgram,
' MaintenanceProgram, TmtRptSettings) when they are absent. The constructor flag sets the
' lifetime. When it is True, each schema or table-check call disposes the grabber as soon as it
' finishes, so that instance serves one such call. When it is False, the caller must call Dispose.
Imports System.Collections
Imports System.Data.OleDb

Public Class DBGateway

#Region "INIT"

  Private m_objOleDataGrabber As OleDataGrabber
  Private m_bDisposeImmediatelyAfterCall As Boolean

  Public Sub New(ByVal bDisposeImmediatelyAfterCall As Boolean)

    m_objOleDataGrabber = New OleDataGrabber(DatabaseLocation())
    m_bDisposeImmediatelyAfterCall = bDisposeImmediatelyAfterCall

  End Sub

#End Region

#Region "GET READER"

  ''' <summary>
  ''' The dispose-after-call step never runs here, whatever the flag, so the grabber stays alive
  ''' while the returned reader is in use; call Dispose once reading is done.
  ''' </summary>
  Public Function GetReader(ByVal sSQL As String) As OleDbDataReader

    Return m_objOleDataGrabber.GetReader(sSQL)

  End Function

#End Region

#Region "GET SCHEMA INFO DATA TABLE"

  Public Function GetTableSchemaForAllTables() As DataTable

    ' The result is assigned before Dispose runs, so the returned table is already filled when the
    ' grabber is released.
    GetTableSchemaForAllTables = m_objOleDataGrabber.GetSchemaTable(OleDbSchemaGuid.Tables, String.Empty, "TABLE")
    If m_bDisposeImmediatelyAfterCall Then Dispose()

  End Function

  Public Function GetTableSchemaForTable(ByVal sTableName As String) As DataTable

    GetTableSchemaForTable = m_objOleDataGrabber.GetSchemaTable(OleDbSchemaGuid.Columns, sTableName, String.Empty)
    If m_bDisposeImmediatelyAfterCall Then Dispose()

  End Function

#End Region

#Region "CHECK THAT DB IS UP TO DATE"

  Public Sub CheckDBUpdateToDate()

    Dim objList As New ArrayList

    With objList
      .Add("TreatmentProgram")
      .Add("MaintenanceProgram")
      .Add("TmtRptSettings")
    End With

    m_objOleDataGrabber.RemoveTableNamesFromListThatExist(objList)

    Dim iLoop As Int32
    Dim sCurrentTableName As String

    For iLoop = 0 To objList.Count - 1

      ' Only names still in the list after the grabber's call get a CREATE TABLE. Both sides are
      ' lowercased, so a name returned in different casing still matches its branch.
      sCurrentTableName = objList(iLoop).ToString.ToLower

      If sCurrentTableName = "TreatmentProgram".ToLower Then

        m_objOleDataGrabber.ExecuteCommand("CREATE TABLE TreatmentProgram (OrderNum INTEGER, Step CHAR(50), Details MEMO)")

      ElseIf sCurrentTableName = "MaintenanceProgram".ToLower Then

        m_objOleDataGrabber.ExecuteCommand("CREATE TABLE MaintenanceProgram (OrderNum INTEGER, Details MEMO)")

      ElseIf sCurrentTableName = "TmtRptSettings".ToLower Then

        m_objOleDataGrabber.ExecuteCommand("CREATE TABLE TmtRptSettings (TmtReportPic OLEObject, TmtReportAd OLEObject)")

      End If

    Next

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
