' Declares the designer half of a Windows Forms dialog for entering a pool's water test readings,
' with track bars, numeric boxes, combo boxes and labels for salt, chlorine, pH, alkalinity,
' stabiliser and calcium. The constructor builds the controls first, then copies the pool id,
' surface, test type and unit type into private fields. In between, it asks an EquipmentGateway
' whether the pool has a salt chlorinator and keeps the answer in m_bSaltPool. Each argument and
' step is written to TraceLog, so the log shows how far construction got. The private fields at
' the end hold the state the rest of the form reads.
Imports System.Drawing.Printing
Imports ProTestBusinessDataLayer


Partial Public Class FWaterTestDetails
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Callers must pass the pool id, surface, salt flag, test type and unit type, since there is
    ''' no parameterless overload. Construction runs: build controls, log inputs, store pool id and
    ''' surface, query equipment, then store test type and unit type.
    ''' </summary>
    Public Sub New(ByVal iPoolId As Integer, ByVal iPoolSurface As PoolSurface, ByVal bShowSalt As Boolean, ByVal iWaterTestType As WaterTestType, ByVal iUnitMeasureType As UnitMeasureType)
        ' Runs the base Form constructor before any control or field on this form is touched.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Each argument is logged before any field is set, so the trace keeps the raw inputs even
        ' if a later step throws.
        TraceLog.Write("PoolId = " & iPoolId.ToString)
        TraceLog.Write("PoolSurface = " & iPoolSurface.ToString)
        TraceLog.Write("ShowSalt = " & bShowSalt.ToString)
        TraceLog.Write("WaterTestType = " & iWaterTestType.ToString)
        TraceLog.Write("UnitMeasureType = " & iUnitMeasureType.ToString)

        ' The pool id must be stored here, before the gateway call below, because that call reads
        ' m_iPoolId rather than the parameter.
        m_iPoolId = iPoolId
        m_iPoolSurface = iPoolSurface

        ' Logging the fields after assignment shows what was actually kept, separately from what
        ' was passed in.
        TraceLog.Write("mPoolId = " & m_iPoolId.ToString)
        TraceLog.Write("mPoolSurface = " & m_iPoolSurface.ToString)

        TraceLog.Write("Asking EquipGateway If Pool Has A Salt Chlorinator")

        ' The gateway exists only for this one query and is created fresh on every construction of
        ' the form.
        Dim oEquipGateway As New EquipmentGateway(True)
        ' The Boolean result goes to m_bSaltPool, and m_sngSaltLevel is handed to the call as its
        ' second argument. If the call throws, the exception leaves New and the form is never
        ' returned to the caller.
        m_bSaltPool = oEquipGateway.DoesPoolHaveASaltChlorinator(m_iPoolId, m_sngSaltLevel)
        ' Only the local reference is dropped here; the gateway object is not disposed by this
        ' code.
        oEquipGateway = Nothing

        ' This log line confirms the gateway returned normally and records the answer it gave.
        TraceLog.Write("Response From EquipGateway = " & m_bSaltPool.ToString)

        ' Test type and unit type are stored after the gateway query, and neither value depends on
        ' it.
        m_iWaterTestType = iWaterTestType
        m_iUnitMeasureType = iUnitMeasureType

        ' The final trace marks that every step of construction completed.
        TraceLog.Write("Water Test Details Form New Sub Finished")

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True when the call comes from Dispose() and False when it comes from the
        ' finalizer, so owned components are released only in the first case.
        If disposing Then
            ' components stays Nothing when the designer created no container-owned components, so
            ' it is checked before use.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base class always gets the call, whatever the value of disposing, so that the form's
        ' own handle and controls are released.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' The designer uses this container to track components that need disposing together with the
    ''' form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Controls are declared WithEvents so that Handles clauses can bind to them, and Friend so
    ''' that other code in the same assembly can reach them.
    ''' </summary>
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents TrackSalt As System.Windows.Forms.TrackBar
    Friend WithEvents grpSalt As System.Windows.Forms.GroupBox
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents grpTest As System.Windows.Forms.GroupBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents lblTestInstructions As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents TrackTotalChlorine As System.Windows.Forms.TrackBar
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents pnlTotalChlorine As System.Windows.Forms.Panel
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents pnlStabiliser As System.Windows.Forms.Panel
    Friend WithEvents pnlAlkalinity As System.Windows.Forms.Panel
    Friend WithEvents pnlPH As System.Windows.Forms.Panel
    Friend WithEvents pnlFreeChlorine As System.Windows.Forms.Panel
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents pnlCalcium As System.Windows.Forms.Panel
    ''' <summary>
    ''' These NumericUpDown controls hold entered readings. Their ranges and decimal places come
    ''' from the designer settings, not from this file.
    ''' </summary>
    Friend WithEvents txtSaltLevel As System.Windows.Forms.NumericUpDown
    Friend WithEvents TrackStabiliser As System.Windows.Forms.TrackBar
    Friend WithEvents TrackCalcium As System.Windows.Forms.TrackBar
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents TrackAlkalinity As System.Windows.Forms.TrackBar
    Friend WithEvents TrackFreeChlorine As System.Windows.Forms.TrackBar
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents TrackPH As System.Windows.Forms.TrackBar
    Friend WithEvents lblSaltLevel As System.Windows.Forms.Label
    Friend WithEvents cmbTestType As System.Windows.Forms.ComboBox
    Friend WithEvents pbLiqTest As System.Windows.Forms.PictureBox
    Friend WithEvents pbAC_Red As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pbAC_Yellow As System.Windows.Forms.PictureBox
    Friend WithEvents pbAC_Silver As System.Windows.Forms.PictureBox
    Friend WithEvents txtNotes As System.Windows.Forms.TextBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents picCross As System.Windows.Forms.PictureBox
    Friend WithEvents cmbSaltReading As System.Windows.Forms.ComboBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    ''' <summary>
    ''' One ToolTip instance can serve hover text for every control on the form.
    ''' </summary>
    Friend WithEvents tpValues As System.Windows.Forms.ToolTip
    Friend WithEvents lblSaltIdeal As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtCalciumHardness As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents lblStabiliserIdeal As System.Windows.Forms.Label
    Friend WithEvents lblTotalAlkalinityIdeal As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents lblpHIdeal As System.Windows.Forms.Label
    Friend WithEvents lblFreeChlorineIdeal As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lblTotalChlorineIdeal As System.Windows.Forms.Label
    Friend WithEvents lblCalciumHardnessIdeal As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents lblCalciumHardness As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents lblTotalChlorine As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblFreeChlorine As System.Windows.Forms.Label
    Friend WithEvents lblpH As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents lblTotalAlkalinity As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents lblStabiliser As System.Windows.Forms.Label
    Friend WithEvents txtSanitiser2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtSanitiser1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtpH As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtTotalAlkalinity As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtStabiliser As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents cmbWaterAppearance As System.Windows.Forms.ComboBox
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents dtTestDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label

#End Region

    ''' <summary>
    ''' Set once in the constructor and passed to the equipment gateway there.
    ''' </summary>
    Private m_iPoolId As Integer
    ''' <summary>
    ''' Holds the gateway's answer to whether this pool has a salt chlorinator. It is False until
    ''' the constructor's query returns.
    ''' </summary>
    Private m_bSaltPool As Boolean
    ''' <summary>
    ''' Starts at 0 and is the value handed to the gateway together with the pool id.
    ''' </summary>
    Private m_sngSaltLevel As Single
    ''' <summary>
    ''' Has the VB message box result type, and it keeps its default value until some code assigns
    ''' it.
    ''' </summary>
    Private m_mbrResponse As MsgBoxResult
    ''' <summary>
    ''' Stores the test type given to the constructor exactly as passed.
    ''' </summary>
    Private m_iWaterTestType As WaterTestType
    ''' <summary>
    ''' Stores the pool surface given to the constructor exactly as passed.
    ''' </summary>
    Private m_iPoolSurface As PoolSurface
    ''' <summary>
    ''' Starts False, so no cancellation of the water appearance selection handling is in effect
    ''' when the form is built.
    ''' </summary>
    Private m_bCancelWaterAppearanceSelectedIndexChanged As Boolean = False
    ''' <summary>
    ''' Starts True at construction, which makes it a flag for telling the loading phase apart from
    ''' later user changes.
    ''' </summary>
    Private m_bLoading As Boolean = True
    ''' <summary>
    ''' Stores the unit measure type given to the constructor exactly as passed.
    ''' </summary>
    Private m_iUnitMeasureType As UnitMeasureType

End Class
