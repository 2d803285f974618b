' Reads system settings from the database at GlobalsLocation() rather than the one the other
' gateways open. It uses the same dispose-after-call flag as they do.
Imports System.Data

Public Class GlobalsGateway

#Region "INIT"

  Private m_objOleDataGrabber As OleDataGrabber
  Private m_bDisposeImmediatelyAfterCall As Boolean

  Public Sub New(ByVal bDisposeImmediatelyAfterCall As Boolean)

    m_objOleDataGrabber = New OleDataGrabber(GlobalsLocation())
    m_bDisposeImmediatelyAfterCall = bDisposeImmediatelyAfterCall

  End Sub

#End Region

#Region "SYSTEM SETTINGS"

  Public Function GetSystemEdition() As ProTestBusinessDataLayer.SystemEdition

    ' The whole table is loaded before the optional Dispose, so releasing the grabber here does
    ' not affect the rows read below.
    Dim dt As DataTable = m_objOleDataGrabber.GetDataTable("Select Edition FROM SystemSettings")

    If m_bDisposeImmediatelyAfterCall Then Dispose()

    Dim sEdition As String

    ' Only the first row counts. No rows at all defaults to HM and so to Home, while any other
    ' value, including the empty string that a null Edition gives, yields Professional.
    If dt.Rows.Count.Equals(0) Then
      sEdition = "HM"
    Else
      sEdition = DBTools.StrNullCheck(dt.Rows(0), "Edition")
    End If

    dt = Nothing

    If sEdition = "HM" Then
      Return ProTestBusinessDataLayer.SystemEdition.Home
    Else
      Return ProTestBusinessDataLayer.SystemEdition.Professional
    End If

  End Function

#End Region

#Region "IDEALS (OBSOLETE AFTER v2.3) | EvaluationGateway is used instead"

  Private Sub oldGetIdeals(ByRef sngAlkalinityIdeal As Single, ByRef sngCalciumIdeal As Single, ByRef pHIdeal As Single, ByRef sngSanitiserIdeal As Single, ByRef sngStabiliserIdeal As Single)

    Dim dt As DataTable = m_objOleDataGrabber.GetDataTable("Select * FROM Ideals")

    If m_bDisposeImmediatelyAfterCall Then Dispose()

    If Not dt.Rows.Count.Equals(0) Then
      ' Each field is read through StrNullCheck as text and then converted to Single with CType.
      sngAlkalinityIdeal = CType(DBTools.StrNullCheck(dt.Rows(0), "AlkalinityIdeal"), Single)
      sngCalciumIdeal = CType(DBTools.StrNullCheck(dt.Rows(0), "CalciumIdeal"), Single)
      pHIdeal = CType(DBTools.StrNullCheck(dt.Rows(0), "pHIdeal"), Single)
      sngSanitiserIdeal = CType(DBTools.StrNullCheck(dt.Rows(0), "SanitiserIdeal"), Single)
      sngStabiliserIdeal = CType(DBTools.StrNullCheck(dt.Rows(0), "StabiliserIdeal"), Single)
    End If

    dt = Nothing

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
