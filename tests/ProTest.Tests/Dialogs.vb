Imports System.Reflection

''' <summary>
''' Answers the message boxes and dialogs that the code under test shows while it is in use, as
''' a user would click, and keeps what they said. A test never waits on a modal window.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Private ReadOnly m_objTimer As New Timer With {.Interval = 20}
    Private ReadOnly m_aAnswers As Queue(Of DialogResult)
    Public ReadOnly Messages As New List(Of String)

    ''' <summary>Each message box gets the next answer; the last is kept for any that follow.</summary>
    Public Sub New(ByVal ParamArray aAnswers() As DialogResult)
        m_aAnswers = New Queue(Of DialogResult)(If(aAnswers.Length = 0, New DialogResult() {DialogResult.OK}, aAnswers))
        AddHandler m_objTimer.Tick, AddressOf Answer
        m_objTimer.Start()
    End Sub

    ''' <summary>A modal form of the program's own that the next tick hands to this action.</summary>
    Public Property OnForm As Action(Of Form)

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        ' Only the newest modal window is the one a user could click.
        Dim objForm As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible AndAlso f.Modal)
        If objForm Is Nothing Then Return
        If objForm.GetType().Name = "MessageBoxForm" Then
            Dim objText As FieldInfo = objForm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Messages.Add(CStr(objText.GetValue(objForm)))
            objForm.DialogResult = If(m_aAnswers.Count > 1, m_aAnswers.Dequeue(), m_aAnswers.Peek())
        ElseIf OnForm IsNot Nothing Then
            ' Run after this tick, so that a message box the action brings up is answered too.
            objForm.BeginInvoke(OnForm, objForm)
            OnForm = Nothing
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_objTimer.Dispose()
    End Sub

End Class
