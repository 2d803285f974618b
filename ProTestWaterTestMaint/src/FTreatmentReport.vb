' Shows a pool water-test treatment report in a Crystal Reports viewer on a maximized form. The
' constructor only stores the pool id, water test, unit type and season start values. On the first
' Activated event the form builds a TreatmentCalc from those values and passes itself to its Calc
' method. The form exposes progress setters and public StringBuilder fields for that run to use.
' LoadText then turns the builders into report formulas, loads two images and the gateway tables,
' and hands the finished report to the viewer.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.IO

Imports ProTestBusinessDataLayer
Imports ProTestBusinessDataLayer.SystemFunctions

Public Class FTreatmentReport
    Inherits System.Windows.Forms.Form

    Private Const mc_sIEPageSetupRegKey As String = "Software\Microsoft\Internet Explorer\PageSetup"
    Private Const mc_sIEPageSetupHeaderRegKey As String = "header"
    Private Const mc_sIEPageSetupFooterRegKey As String = "footer"
    Private m_bIEPageHeaderFooterChanged As Boolean = False
    Private m_oIEPageHeaderOfUser As Object
    Private m_oIEPageFooterOfUser As Object

    ''' <summary>
    ''' Activated fires every time the form regains focus, so this flag keeps the treatment
    ''' calculation to a single run per form instance.
    ''' </summary>
    Private m_bDoneAlready As Boolean = False
    Private m_iCurrentPoolId As Integer
    Private m_objWaterTest As WaterTest
    Private m_iUnitMeasureType As UnitMeasureType
    Private m_sDefaultIEHeaderOfUser As String
    Private m_sDefaultIEFooterOfUser As String
    Private m_iWinterStart As Integer
    Private m_iSummerStart As Integer

    ''' <summary>
    ''' Nothing is calculated here; the stored values are used only when the form is first
    ''' activated.
    ''' </summary>
    Public Sub New(ByVal iCurrentPoolId As Integer, ByVal objWaterTest As WaterTest, ByVal iUnitMeasureType As UnitMeasureType, ByVal iWinterStart As Integer, ByVal iSummerStart As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        m_iCurrentPoolId = iCurrentPoolId
        m_objWaterTest = objWaterTest
        m_iUnitMeasureType = iUnitMeasureType
        m_iWinterStart = iWinterStart
        m_iSummerStart = iSummerStart

    End Sub

    ''' <summary>
    ''' Refresh repaints the bar at once, because Calc runs synchronously on the UI thread inside
    ''' the Activated handler and would otherwise block painting until it returns.
    ''' </summary>
    Public WriteOnly Property SetProgressValue() As Integer
        Set(ByVal Value As Integer)
            pbProgress.Value = Value
            pbProgress.Refresh()
        End Set
    End Property
    ''' <summary>
    ''' ProgressBar rejects a Value outside Minimum..Maximum with ArgumentOutOfRangeException, so
    ''' the maximum has to be set before any value above the old maximum.
    ''' </summary>
    Public WriteOnly Property SetProgressMax() As Integer
        Set(ByVal Value As Integer)
            pbProgress.Maximum = Value
        End Set
    End Property
    ''' <summary>
    ''' Refresh is needed for the same reason as the progress value: the label must repaint while
    ''' the UI thread is still busy with the calculation.
    ''' </summary>
    Public WriteOnly Property ProgressDesc() As String
        Set(ByVal Value As String)
            lblProgressDesc.Text = Value
            lblProgressDesc.Refresh()
        End Set
    End Property
    ''' <summary>
    ''' Hides the progress panel once the work is done and repaints the whole form.
    ''' </summary>
    Public Sub ProgressCompleted()
        pnlProgress.Visible = False
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Each builder holds the text for one report formula of the same name. LoadText reads it with
    ''' ToString, so a builder left empty produces an empty string literal in the report.
    ''' </summary>
    Public ReportTitle As New System.Text.StringBuilder()
    Public PoolOwnerName As New System.Text.StringBuilder()
    Public Address1 As New System.Text.StringBuilder()
    Public Address2 As New System.Text.StringBuilder()
    Public PoolDetails1 As New System.Text.StringBuilder()
    Public PoolDetails2 As New System.Text.StringBuilder()
    Public SanitiserEquipment As New System.Text.StringBuilder()
    Public OtherEquipment As New System.Text.StringBuilder()
    Public SanitiserType As New System.Text.StringBuilder()
    Public AcidType As New System.Text.StringBuilder()
    Public TestDetails As New System.Text.StringBuilder()
    Public Appearance As New System.Text.StringBuilder()
    Public Season As New System.Text.StringBuilder()
    Public MaintenanceProgramTitle As New System.Text.StringBuilder()

    ''' <summary>
    ''' Each water parameter has a label, measured value and ideal range, and each of these maps to
    ''' its own s-prefixed formula in LoadText.
    ''' </summary>
    Public StabiliserLabel As New System.Text.StringBuilder()
    Public StabiliserValue As New System.Text.StringBuilder()
    Public StabiliserIdeal As New System.Text.StringBuilder()
    Public TotalAlkalinityLabel As New System.Text.StringBuilder()
    Public TotalAlkalinityValue As New System.Text.StringBuilder()
    Public TotalAlkalinityIdeal As New System.Text.StringBuilder()
    Public pHLabel As New System.Text.StringBuilder()
    Public pHValue As New System.Text.StringBuilder()
    Public pHIdeal As New System.Text.StringBuilder()
    Public Sanitiser1Label As New System.Text.StringBuilder()
    Public Sanitiser1Value As New System.Text.StringBuilder()
    Public Sanitiser1Ideal As New System.Text.StringBuilder()
    Public Sanitiser2Label As New System.Text.StringBuilder()
    Public Sanitiser2Value As New System.Text.StringBuilder()
    Public Sanitiser2Ideal As New System.Text.StringBuilder()
    Public CalciumHardnessLabel As New System.Text.StringBuilder()
    Public CalciumHardnessValue As New System.Text.StringBuilder()
    Public CalciumHardnessIdeal As New System.Text.StringBuilder()
    Public SaltLevelLabel As New System.Text.StringBuilder()
    Public SaltValue As New System.Text.StringBuilder()
    Public SaltIdeal As New System.Text.StringBuilder()

    ''' <summary>
    ''' Both paths are relative to the application folder, because LoadText prefixes them with
    ''' AppPathWithLastSlash.
    ''' </summary>
    Public ImagePath As String
    Public AdImagePath As String

    ''' <summary>
    ''' The order matters: the image bytes must be read before the gateway loads them, the gateway
    ''' tables must be in the DataSet before the report tables are bound, and the formulas must be
    ''' set before the report reaches the viewer.
    ''' </summary>
    Public Sub LoadText()

        WindowState = FormWindowState.Maximized

        ' Reads the whole file into memory. FileMode.Open throws if the file is missing, and
        ' nothing here catches it. CInt overflows for files of 2 GB or more.
        Dim fs As New FileStream(AppPathWithLastSlash() & ImagePath, FileMode.Open, FileAccess.Read)
        Dim binRead As New BinaryReader(fs)
        Dim ImgData() As Byte = binRead.ReadBytes(CInt(fs.Length))
        binRead.Close()
        fs.Close()

        Dim adsFs As New FileStream(AppPathWithLastSlash() & AdImagePath, FileMode.Open, FileAccess.Read)
        Dim adsBinRead As New BinaryReader(adsFs)
        Dim AdsImgData() As Byte = adsBinRead.ReadBytes(CInt(adsFs.Length))
        adsBinRead.Close()
        adsFs.Close()

        Dim objDataSet As New DataSet()

        ' The gateway receives both image byte arrays and returns three tables. The tables are
        ' added to the DataSet first, so they stay reachable after the gateway is disposed.
        Dim objGateway As New ReportGateway(False)
        objGateway.LoadTmtRptImage(ImgData, AdsImgData)
        objDataSet.Tables.Add(objGateway.GetTreatmentProgramDataTable)
        objDataSet.Tables.Add(objGateway.GetMaintenanceProgramDataTable)
        objDataSet.Tables.Add(objGateway.GetTmtRptSettingsDataTable)
        objGateway.Dispose()
        objGateway = Nothing

        Dim rpt As New TmtReport()
        ' Suppresses report section 1 so it does not render.
        rpt.Section1.SectionFormat.EnableSuppress = True


        ' All three report tables are bound to the same DataSet. Each report table is matched to
        ' the DataSet table with the same name.
        rpt.Database.Tables("TreatmentProgram").SetDataSource(objDataSet)
        rpt.Database.Tables("MaintenanceProgram").SetDataSource(objDataSet)
        rpt.Database.Tables("TmtRptSettings").SetDataSource(objDataSet)

        Dim formulas As CrystalDecisions.CrystalReports.Engine.FormulaFieldDefinitions = rpt.DataDefinition.FormulaFields

        ' Each formula becomes a Crystal string literal wrapped in ToText. Single quotes are
        ' doubled so the text cannot end the literal early, e.g. Owner's pool becomes ToText
        ' ('Owner''s pool'). Every formula name must exist in TmtReport, or Item fails.
        formulas.Item("sReportTitle").Text = "ToText ('" + Replace(ReportTitle.ToString, "'", "''") + "')"
        formulas.Item("sName").Text = "ToText ('" + Replace(PoolOwnerName.ToString, "'", "''") + "')"
        formulas.Item("sAddress1").Text = "ToText ('" + Replace(Address1.ToString, "'", "''") + "')"
        formulas.Item("sAddress2").Text = "ToText ('" + Replace(Address2.ToString, "'", "''") + "')"
        formulas.Item("sPoolDetails1").Text = "ToText ('" + Replace(PoolDetails1.ToString, "'", "''") + "')"
        formulas.Item("sPoolDetails2").Text = "ToText ('" + Replace(PoolDetails2.ToString, "'", "''") + "')"
        formulas.Item("sSanitiserEquipment").Text = "ToText ('" + Replace(SanitiserEquipment.ToString, "'", "''") + "')"
        formulas.Item("sOtherEquipment").Text = "ToText ('" + Replace(OtherEquipment.ToString, "'", "''") + "')"
        formulas.Item("sSanitiserType").Text = "ToText ('" + Replace(SanitiserType.ToString, "'", "''") + "')"
        formulas.Item("sAcidType").Text = "ToText ('" + Replace(AcidType.ToString, "'", "''") + "')"
        formulas.Item("sTestDetails").Text = "ToText ('" + Replace(TestDetails.ToString, "'", "''") + "')"
        formulas.Item("sAppearance").Text = "ToText ('" + Replace(Appearance.ToString, "'", "''") + "')"
        formulas.Item("sSeason").Text = "ToText ('" + Replace(Season.ToString, "'", "''") + "')"
        formulas.Item("sMaintenanceProgramTitle").Text = "ToText ('" + Replace(MaintenanceProgramTitle.ToString, "'", "''") + "')"

        ' The parameter rows use the same quoting. The formula names keep the s prefix plus the
        ' builder name, except SaltLevelLabel, SaltValue and SaltIdeal, whose names match their
        ' builders exactly.
        formulas.Item("sStabiliserLabel").Text = "ToText ('" + Replace(StabiliserLabel.ToString, "'", "''") + "')"
        formulas.Item("sStabiliserValue").Text = "ToText ('" + Replace(StabiliserValue.ToString, "'", "''") + "')"
        formulas.Item("sStabiliserIdeal").Text = "ToText ('" + Replace(StabiliserIdeal.ToString, "'", "''") + "')"
        formulas.Item("sTotalAlkalinityLabel").Text = "ToText ('" + Replace(TotalAlkalinityLabel.ToString, "'", "''") + "')"
        formulas.Item("sTotalAlkalinityValue").Text = "ToText ('" + Replace(TotalAlkalinityValue.ToString, "'", "''") + "')"
        formulas.Item("sTotalAlkalinityIdeal").Text = "ToText ('" + Replace(TotalAlkalinityIdeal.ToString, "'", "''") + "')"
        formulas.Item("spHLabel").Text = "ToText ('" + Replace(pHLabel.ToString, "'", "''") + "')"
        formulas.Item("spHValue").Text = "ToText ('" + Replace(pHValue.ToString, "'", "''") + "')"
        formulas.Item("spHIdeal").Text = "ToText ('" + Replace(pHIdeal.ToString, "'", "''") + "')"
        formulas.Item("sSanitiser1Label").Text = "ToText ('" + Replace(Sanitiser1Label.ToString, "'", "''") + "')"
        formulas.Item("sSanitiser1Value").Text = "ToText ('" + Replace(Sanitiser1Value.ToString, "'", "''") + "')"
        formulas.Item("sSanitiser1Ideal").Text = "ToText ('" + Replace(Sanitiser1Ideal.ToString, "'", "''") + "')"
        formulas.Item("sSanitiser2Label").Text = "ToText ('" + Replace(Sanitiser2Label.ToString, "'", "''") + "')"
        formulas.Item("sSanitiser2Value").Text = "ToText ('" + Replace(Sanitiser2Value.ToString, "'", "''") + "')"
        formulas.Item("sSanitiser2Ideal").Text = "ToText ('" + Replace(Sanitiser2Ideal.ToString, "'", "''") + "')"
        formulas.Item("sCalciumHardnessLabel").Text = "ToText ('" + Replace(CalciumHardnessLabel.ToString, "'", "''") + "')"
        formulas.Item("sCalciumHardnessValue").Text = "ToText ('" + Replace(CalciumHardnessValue.ToString, "'", "''") + "')"
        formulas.Item("sCalciumHardnessIdeal").Text = "ToText ('" + Replace(CalciumHardnessIdeal.ToString, "'", "''") + "')"
        formulas.Item("sSaltLevelLabel").Text = "ToText ('" + Replace(SaltLevelLabel.ToString, "'", "''") + "')"
        formulas.Item("sSaltValue").Text = "ToText ('" + Replace(SaltValue.ToString, "'", "''") + "')"
        formulas.Item("sSaltIdeal").Text = "ToText ('" + Replace(SaltIdeal.ToString, "'", "''") + "')"
        ' Only clears the local reference; the formula texts stay on the report.
        formulas = Nothing

        ' The viewer renders the report only after this assignment, by which time the data and all
        ' formulas have been set.
        Me.CrystalReportViewer1.ReportSource = rpt
        Me.CrystalReportViewer1.Show()

    End Sub

    ''' <summary>
    ''' Returns False on any exception instead of throwing. Finally closes the writer on both
    ''' success and failure. With Append left False, an existing file is overwritten.
    ''' </summary>
    Private Function SaveTextFile(ByVal FilePath As String, ByVal FileContent As String, Optional ByVal Append As Boolean = False) As Boolean
        Dim oStreamWriter As System.IO.StreamWriter = Nothing
        Try
            oStreamWriter = New System.IO.StreamWriter(FilePath, Append)
            oStreamWriter.Write(FileContent)
            Return True
        Catch ex As Exception
            Return False
        Finally
            If Not oStreamWriter Is Nothing Then oStreamWriter.Close()
        End Try
    End Function
    ''' <summary>
    ''' Hides rather than disposes the form. If the same instance is shown again, m_bDoneAlready is
    ''' still True, so the calculation does not rerun.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Hide()
    End Sub
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub FTreatmentReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Set the flag before the calculation, so an Activated event raised while Calc runs does
        ' not start a second calculation.
        If m_bDoneAlready = False Then
            m_bDoneAlready = True

            ' Paints the form before the long-running calculation begins, so the progress panel is
            ' visible while it runs.
            Me.Refresh()

            ' Passes the values the constructor stored. Calc receives this form as its argument,
            ' and the reference is dropped as soon as Calc returns.
            Dim objTreatmentCalc As TreatmentCalc = New TreatmentCalc(m_iCurrentPoolId, m_objWaterTest, m_iUnitMeasureType, m_iWinterStart, m_iSummerStart)
            objTreatmentCalc.Calc(Me)
            objTreatmentCalc = Nothing
        End If
    End Sub

    Private Sub FTreatmentReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub CrystalReportViewer1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrystalReportViewer1.Load

    End Sub
End Class
