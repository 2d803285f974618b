' Reads and fills the report tables that DBGateway.CheckDBUpdateToDate creates: the ordered
' treatment and maintenance steps, and a settings row holding two images. Each getter renames its
' DataTable after the source table and leaves the grabber open whatever the flag. The image,
' insert and delete calls honour the dispose-after-call flag.
Imports System.Data
Imports System.Data.OleDb

Public Class ReportGateway

#Region "INIT"

  Private m_objOleDataGrabber As OleDataGrabber
  Private m_bDisposeImmediatelyAfterCall As Boolean

  Public Sub New(ByVal bDisposeImmediatelyAfterCall As Boolean)

    m_objOleDataGrabber = New OleDataGrabber(DatabaseLocation())
    m_bDisposeImmediatelyAfterCall = bDisposeImmediatelyAfterCall

  End Sub

#End Region

#Region "TREATMENT PROGRAM TABLE"

  Private Const m_cTreatmentProgram As String = "TreatmentProgram"

  ''' <summary>
  ''' Get All Treatment Program Data for Treatment Reports
  ''' </summary>
  '''  
  Public Function GetTreatmentProgramDataTable() As DataTable

    Dim dt As DataTable

    dt = m_objOleDataGrabber.GetDataTable("SELECT * FROM TreatmentProgram")

    ' The table is named after its source so callers can find it by that name; the other two
    ' getters do the same.
    dt.TableName = m_cTreatmentProgram

    Return dt

  End Function

#End Region

#Region "MAINTENANCE PROGRAM TABLE"

  Private Const m_cMaintenanceProgram As String = "MaintenanceProgram"

  ''' <summary>
  ''' Get All Maintenance Program Data for Treatment Reports
  ''' </summary>
  ''' 
  Public Function GetMaintenanceProgramDataTable() As DataTable

    Dim dt As DataTable

    dt = m_objOleDataGrabber.GetDataTable("SELECT * FROM MaintenanceProgram")

    dt.TableName = m_cMaintenanceProgram

    Return dt

  End Function

#End Region

#Region "TMH REPORT SETTINGS TABLE "

  Private Const m_cTmtRptSettings As String = "TmtRptSettings"

  Public Function GetTmtRptSettingsDataTable() As DataTable

    Dim dt As DataTable

    dt = m_objOleDataGrabber.GetDataTable("SELECT * FROM TmtRptSettings")

    dt.TableName = m_cTmtRptSettings

    Return dt

  End Function

  Public Sub LoadTmtRptImage(ByRef bImage() As Byte, ByRef bADImage() As Byte)

    ' Clearing first keeps TmtRptSettings at a single row, so each load replaces both images
    ' together.
    m_objOleDataGrabber.DeleteAllInTable(m_cTmtRptSettings)

    Dim objCommand As New OleDbCommand("INSERT INTO TmtRptSettings (TmtReportPic, TmtReportAd) Values(@TmtReportPic, @TmtReportAd)")

    ' OLE DB binds parameters by position, not name, so these Add calls must stay in the same
    ' order as the VALUES list. Each size comes from the array length, so a Nothing array throws
    ' here.
    objCommand.Parameters.Add("@TmtReportPic", OleDbType.Binary, bImage.Length).Value = bImage
    objCommand.Parameters.Add("@TmtReportAd", OleDbType.Binary, bADImage.Length).Value = bADImage

    m_objOleDataGrabber.InsertIntoTable(objCommand)

    If m_bDisposeImmediatelyAfterCall Then Dispose()

  End Sub

#End Region

#Region "INSERT"

  Public Sub InsertIntoTreatmentProgram(ByVal iStep As Integer, ByVal sDetails As String)

    ' For iStep 3, the values become 3, 'STEP 3: ', '<escaped details>'; OrderNum holds the number
    ' and Step holds the label text.
    m_objOleDataGrabber.InsertIntoTable( _
    "OrderNum, Step, Details", _
    iStep.ToString & ", '" & "STEP " & iStep.ToString & ": ', '" & DBTools.QuotesToDB(sDetails) & "'", _
    m_cTreatmentProgram)

    If m_bDisposeImmediatelyAfterCall Then Dispose()

  End Sub

  Public Sub InsertIntoMaintenanceProgram(ByVal iStep As Integer, ByVal sDetails As String)

    ' Same as the treatment insert but without the label column, matching the two columns
    ' MaintenanceProgram is created with.
    m_objOleDataGrabber.InsertIntoTable( _
    "OrderNum, Details", _
    iStep.ToString & ", '" & DBTools.QuotesToDB(sDetails) & "'", _
    m_cMaintenanceProgram)

    If m_bDisposeImmediatelyAfterCall Then Dispose()

  End Sub

#End Region

#Region "DELETE"

  Public Sub DeleteInfoInAllReportTables()

    ' Only the two step tables are cleared; the TmtRptSettings row with the images is kept.
    m_objOleDataGrabber.DeleteAllInTable(m_cTreatmentProgram)
    m_objOleDataGrabber.DeleteAllInTable(m_cMaintenanceProgram)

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
