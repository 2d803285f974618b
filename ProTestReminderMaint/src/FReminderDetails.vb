' Provides a modal dialog for entering or editing one reminder's type, action, description and due
' date. Callers must call LoadReminderData before ShowDialog, because it fills both lists, sets
' the defaults and, when given a reminder, copies in its values. The OK and Cancel buttons record
' the result in m_mbrResponse and close the form. The caller then reads Response and the typed
' properties, which convert the control contents back into enums, text and a date string.
Option Strict On
Imports System.Windows.Forms

Imports ProTestBusinessDataLayer

Partial Public Class FReminderDetails
    Inherits System.Windows.Forms.Form

#Region " Member variables "

    ''' <summary>
    ''' Only the OK and Cancel handlers set this. If the form closes any other way, it keeps its
    ''' default value, which is neither Ok nor Cancel, so callers that test for Ok do not save.
    ''' </summary>
    Private m_mbrResponse As MsgBoxResult

#End Region

#Region " Events "

#End Region

#Region " Delegates "

#End Region

#Region " Constructors and Destructors "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

#Region " Methods "

#End Region

#Region " Properties "

    Public ReadOnly Property Response() As MsgBoxResult
        Get
            Return m_mbrResponse
        End Get
    End Property
    Public ReadOnly Property ReminderType() As ReminderType
        Get
            ' Parses whatever text the combo shows, so that text must be one of the strings that
            ' ReminderTypeConversion produces.
            Return ReminderTypeConversion.StringToType(cmbType.Text)
        End Get
    End Property

    Public ReadOnly Property ReminderActionType() As ReminderActionType
        Get
            Return ReminderActionTypeConversion.StringToType(cmbActionType.Text)
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Return txtDesc.Text
        End Get
    End Property

    Public ReadOnly Property DueDate() As String
        Get
            ' Returns the date as text in the current culture, and callers convert it back with
            ' CDate under the same culture.
            Return CStr(dtDueDate.Value)
        End Get
    End Property
#End Region

    ''' <summary>
    ''' With no argument the form stays titled for a new reminder, the action defaults to other
    ''' reminder, the date defaults to now and the type is left for the user to choose.
    ''' </summary>
    Public Sub LoadReminderData(Optional ByVal objReminder As Reminder = Nothing)

        Dim arrSource As ArrayList
        Dim iIndex As Int32

        'populate the types
        cmbType.Items.Clear()
        ' Clearing the lists first means a repeated call does not duplicate the entries.
        arrSource = ReminderTypeConversion.GetList()
        For iIndex = 0 To arrSource.Count - 1
            cmbType.Items.Add(arrSource(iIndex))
        Next

        'populate the actions
        cmbActionType.Items.Clear()
        arrSource = ProTestBusinessDataLayer.ReminderActionTypeConversion.GetList()
        For iIndex = 0 To arrSource.Count - 1
            cmbActionType.Items.Add(arrSource(iIndex))
        Next

        'default to followup
        cmbActionType.Text = ProTestBusinessDataLayer.ReminderActionTypeConversion.TypeToString(ProTestBusinessDataLayer.ReminderActionType.OtherReminder)

        'default date to today
        dtDueDate.Value = Now

        'populate values from the object, if passed in
        If Not objReminder Is Nothing Then
            'check mode
            Me.Text = "Edit Reminder"
            With objReminder
                ' Setting Text to a string that matches a list item selects that item, so an
                ' edited reminder passes the OK validation without being picked again.
                cmbType.Text = ReminderTypeConversion.TypeToString(.Type)
                txtDesc.Text = .Description
                cmbActionType.Text = ProTestBusinessDataLayer.ReminderActionTypeConversion.TypeToString(.ActionType)
                dtDueDate.Value = .DueDate
            End With
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        'validate user entry before closing form
        If cmbType.SelectedIndex = -1 Then
            ' Returning without setting the response or closing the form keeps the dialog open
            ' until both lists have a selection.
            MsgBox("Please select a reminder type.", MsgBoxStyle.Exclamation, "Select Reminder Type")
            cmbType.Focus()
            Exit Sub
        End If

        If cmbActionType.SelectedIndex = -1 Then
            MsgBox("Please select an action type.", MsgBoxStyle.Exclamation, "Select Action Type")
            cmbActionType.Focus()
            Exit Sub
        End If

        m_mbrResponse = MsgBoxResult.Ok

        ' Closing ends ShowDialog without disposing the form, so the caller can still read the
        ' properties (Hide would leave the other windows disabled under Mono).
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel tells callers to discard the entries.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_mbrResponse = MsgBoxResult.Cancel
        Me.Close()
    End Sub

    Private Sub txtDesc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDesc.TextChanged

    End Sub
    Private Sub txtDesc_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDesc.Enter
        ' Selecting all the text on entry lets the user overwrite an existing description just by
        ' typing.
        txtDesc.SelectAll()
    End Sub

    Private Sub FReminderDetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Initial focus goes to the type list, which is the first required choice.
        Me.ActiveControl = cmbType
    End Sub
End Class
