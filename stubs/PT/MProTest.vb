' STAND-IN for the main ProTEST program PT.exe, which is not part of this code. It only records,
' in PT.started.log in the current directory, that it was started (under its file name) and with
' which arguments.
Module MProTest

    Public Sub Main(ByVal CmdArgs() As String)
        IO.File.AppendAllText("PT.started.log", Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & AppDomain.CurrentDomain.FriendlyName & " started" & _
            If(CmdArgs.Length = 0, "", " with " & String.Join(" ", CmdArgs)) & Environment.NewLine)
    End Sub

End Module
