Imports ProTestBusinessDataLayer.SystemFunctions
Imports System.IO
Imports Microsoft.VisualBasic.FileIO.FileSystem

Module MAutoUpdate
    <STAThread()> _
    Public Sub Main(ByVal CmdArgs() As String)

        Dim NewFileName As String
        Dim DirResult As String
        Dim AppPath As String
        Dim TraceMode As Boolean
        Dim GotoReminder As Boolean
        Dim n As Integer

        AppPath = AppPathWithLastSlash()

        'Update files
        DirResult = Dir(AppPath + "+*.*")
        Do While DirResult <> ""
            'Strip away the +
            NewFileName = Right$(DirResult, Len(DirResult) - 1)

            'If there is an old copy of the file, rename it to -<filename>
            If Dir$(AppPath + NewFileName) <> "" Then
                ' Rename fails if the target exists, so the old copy is moved aside first, and an
                ' older copy that an earlier update could not delete goes now.
                If Dir$(AppPath + "-" + NewFileName) <> "" Then Kill(AppPath + "-" + NewFileName)
                Rename(AppPath + NewFileName, AppPath + "-" + NewFileName)
            End If

            'Rename the file to something without a plus
            Rename(AppPath + DirResult, AppPath + NewFileName)


            ' Dir is restarted with the pattern rather than continued, because renaming changes
            ' the directory. Each pass renames one match away, so the loop ends.
            DirResult = Dir(AppPath + "+*.*")
        Loop

        'Finally delete any old copies and their property files we marked for deletion
        'with a leading -
        Try
            ' Kill throws when nothing matches, so the empty Catch also covers there being no old
            ' copies.
            Kill(AppPath + "-*.*")

        Catch ex As Exception
        End Try



        TraceMode = False
        GotoReminder = False
        For n = 0 To CmdArgs.Length - 1
            ' Switches match case-insensitively, with either slash.
            If LCase(CmdArgs(n)) = "\reminder" Or LCase(CmdArgs(n)) = "/reminder" Then
                GotoReminder = True
            ElseIf LCase(CmdArgs(n)) = "\trace" Or LCase(CmdArgs(n)) = "/trace" Then
                TraceMode = True
            End If

        Next

        If GotoReminder Then
            If TraceMode Then
                System.Diagnostics.Process.Start("PTR.exe", "/trace")
            Else
                System.Diagnostics.Process.Start("PTR.exe")
            End If
        Else
            If TraceMode Then
                System.Diagnostics.Process.Start("PT.exe", "/trace")
            Else
                System.Diagnostics.Process.Start("PT.exe")
            End If
        End If


    End Sub
End Module
