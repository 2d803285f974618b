Option Strict On

Imports Microsoft.Win32
Imports System.Data.SqlClient

''' <summary>
''' Values and helpers shared across the reminder: registry value names under one key path, starting
''' the main program, the folder of the running assembly, and the current reminder interval.
''' </summary>
Friend Module SharedFunctions
    Public Const AppRegistryKeyPath As String = "SOFTWARE\BrivoBex\ProTESTReminder"
    Public Const AppRegistryRemindMeKey As String = "Remind Me"
    Public Const AppRegistryRemindMeYes As String = "Yes"
    Public Const AppRegistryRemindMeNo As String = "No"
    Public Const AppRegistryLastWebConnectKey As String = "Last Web Connect"
    Public Const AppRegistryRemindMeEvery As String = "Remind Me Every"
    ''' <summary>
    ''' Holds the interval in hours, in the units RemindIntervals converts, and is 0 until something
    ''' sets it.
    ''' </summary>
    Private m_sngRemindInterval As Single


    Public Sub LaunchProTest()
        Try
            ' Only a file name is given, with no folder, so it is not resolved against
            ' AppPathWithLastSlash.
            System.Diagnostics.Process.Start("PT.exe")
        Catch ex As Exception
            ' Chr(13) puts the exception text on its own line below the fixed message.
            MsgBox("ProTEST could not be opened for the following reason:" & Chr(13) & ex.Message, MsgBoxStyle.Exclamation, _
            "ProTEST Could Not Be Opened")
        End Try
    End Sub

    Public Function AppPathWithLastSlash() As String
        Dim sOrigAppPath As String
        Dim iPosOfLastBackSlash As Integer

        sOrigAppPath = System.Reflection.Assembly.GetExecutingAssembly.Location
        ' For "C:\App\X.exe" the last backslash is at position 7, so Left returns "C:\App\"; a
        ' path with no backslash gives 0 and so an empty string.
        iPosOfLastBackSlash = InStrRev(sOrigAppPath, "\")
        AppPathWithLastSlash = Left(sOrigAppPath, iPosOfLastBackSlash)
    End Function

    Public Property RemindInterval() As Single
        Get
            RemindInterval = m_sngRemindInterval
        End Get
        Set(ByVal Value As Single)
            m_sngRemindInterval = Value
        End Set
    End Property

End Module
