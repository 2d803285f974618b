Option Strict On
Option Explicit On 

Imports System.Security.Cryptography


Module MStartingPoint
    ''' <summary>
    ''' Set only by Main's argument scan. The read-only properties below expose it to the rest of
    ''' the program.
    ''' </summary>
    Private m_bTraceMode As Boolean = False
    Private m_sTraceLogFile As String


    <STAThread()> _
    Public Sub Main(ByVal CmdArgs() As String)
        Dim i As Integer
        Dim objContainerForm As FControlContainer

        For i = 0 To CmdArgs.Length - 1
            ' The switch matches case-insensitively with either slash, and repeating it just sets
            ' the same values again.
            If LCase(CmdArgs(i)) = "\trace" Or LCase(CmdArgs(i)) = "/trace" Then
                m_bTraceMode = True
                m_sTraceLogFile = AppPathWithLastSlash() & "ptrtrace.log"
            End If

        Next

        ' In trace mode the data layer's (encrypted) trace lines go to the trace log file.
        If TraceMode Then
            ProTestBusinessDataLayer.TraceLog.Switch.Level = TraceLevel.Verbose
            Trace.Listeners.Add(New TextWriterTraceListener(TraceLogFile))
            ' AutoFlush writes each trace line to the file at once, so the log stays complete even
            ' if the program ends abruptly.
            Trace.AutoFlush = True
        End If

        objContainerForm = New FControlContainer
        ' ShowDialog blocks until the container form closes, and then Main returns.
        objContainerForm.ShowDialog()
        objContainerForm = Nothing
    End Sub

    ReadOnly Property TraceMode() As Boolean
        Get
            TraceMode = m_bTraceMode
        End Get
    End Property

    ReadOnly Property TraceLogFile() As String
        Get
            TraceLogFile = m_sTraceLogFile
        End Get
    End Property

End Module
