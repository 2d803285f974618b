Imports ProTestBusinessDataLayer

''' <summary>
''' Dialog that lists pool names taken from a PoolList and reports whether the user confirmed a
''' choice and which name was chosen.
''' </summary>
Public Class FSelectPool

    ''' <summary>
    ''' Stays at 0, which is neither Ok nor Cancel, if the form is closed any way other than the two
    ''' buttons.
    ''' </summary>
    Private m_mbrResponse As MsgBoxResult

    Public Sub New(ByVal objPoolList As PoolList)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Dim intLoopIndex As Integer

        ' Only names go into the list, so the caller gets the choice back as a name through
        ' GetSelectedPoolName, not as a PoolList item.
        For intLoopIndex = 0 To objPoolList.Count - 1
            cmbPoolList.Items.Add(objPoolList.Item(intLoopIndex).Name)
        Next
    End Sub

    Public ReadOnly Property Response() As MsgBoxResult
        Get
            Response = m_mbrResponse
        End Get
    End Property

    Private Sub FSelectPool_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

    End Sub

    Public ReadOnly Property GetSelectedPoolName() As String
        Get
            ' This is the combo's text, which after a confirmed OK is the selected pool's name.
            GetSelectedPoolName = cmbPoolList.Text
        End Get

    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' OK is refused while nothing is selected: the form stays open, Response is not set, and
        ' focus returns to the list.
        If cmbPoolList.SelectedIndex = -1 Then
            MsgBox("Please select a pool for the new reminder.", MsgBoxStyle.Exclamation, "Select Pool For Reminder")
            cmbPoolList.Focus()
        Else
            m_mbrResponse = MsgBoxResult.Ok
            Me.Close()
        End If

    End Sub


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_mbrResponse = MsgBoxResult.Cancel

        Me.Close()
    End Sub

End Class
