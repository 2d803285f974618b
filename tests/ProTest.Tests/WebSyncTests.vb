Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports ProTestReminder

''' <summary>WebComm's sync with the ProTEST web service, against the service stand-in on this machine.</summary>
<TestFixture>
Public Class WebSyncTests
    Inherits DatabaseTest

    ''' <summary>
    ''' Fixed port on which the service listens and to which the proxy in StartService points, so
    ''' WebComm's requests reach the service.
    ''' </summary>
    Private Const Port As Integer = 18351
    Private m_objService As ProTESTService.ProTESTService
    Private m_sServiceFolder As String

    <SetUp>
    Public Sub StartService()
        SaveClient()
        ' The service keeps its files in this folder, and Received and GiveUpdate read and write
        ' there too.
        m_sServiceFolder = Path.Combine(Folder, "service")
        m_objService = New ProTESTService.ProTESTService(Port, m_sServiceFolder)
        m_objService.Start()
        ' The setting PTR.exe.config gives a run: the service's address goes through a proxy here.
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & Port)
    End Sub

    <TearDown>
    Public Sub StopService()
        m_objService.Stop()
    End Sub

    ''' <summary>One sync, as the tray program starts it, run to its end.</summary>
    Private Shared Sub Sync()
        ' PostDataAndGetUpdatesInOwnThread returns at once and does its work on a thread of its
        ' own.
        Dim objWebComm As New WebComm()
        objWebComm.PostDataAndGetUpdatesInOwnThread(True)
        Dim dtEnd As Date = Now.AddSeconds(60)
        ' Polls the private field every 50 ms until it is Nothing, taken here as the thread having
        ' ended, or until 60 seconds pass; running out of time fails nothing here, and the asserts
        ' that follow do.
        Do While ReminderWindowTests.Member(objWebComm, "m_tPostDataAndGetUpdate") IsNot Nothing AndAlso Now < dtEnd
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    Private Function Received(ByVal sKind As String) As String()
        ' Posts of one kind that the service stored, sorted by file name, or an empty array when
        ' none came.
        Return Directory.GetFiles(Path.Combine(m_sServiceFolder, "received"), sKind & "-*.xml").OrderBy(Function(f) f).ToArray()
    End Function

    Private Sub GiveUpdate(ByVal sContent As String, ByVal dtWritten As Date)
        Dim sZip As String = Path.Combine(m_sServiceFolder, "PTH_Update.zip")
        ' The old zip is deleted first because ZipArchiveMode.Create throws if the file exists;
        ' File.Delete does nothing when it is missing.
        File.Delete(sZip)
        Using objZip As ZipArchive = ZipFile.Open(sZip, ZipArchiveMode.Create)
            Using objWriter As New StreamWriter(objZip.CreateEntry("Ideals.txt").Open())
                objWriter.Write(sContent)
            End Using
        End Using
        ' The time is set after the archive is closed, since closing writes the file again and
        ' would reset it.
        File.SetLastWriteTime(sZip, dtWritten)
    End Sub

    <Test>
    Public Sub LogAndMessageRecordsArePostedTenAtATimeThenDeleted()
        ' Eleven entries, one more than a batch of ten, so one must stay behind.
        For i As Integer = 1 To 11
            Call New LogGateway(True).InsertLogEntry("P-" & i, "U", "Pool", "<a>" & i & "</a>")
        Next
        Dim iPoolId As Integer = SavePool("Sync")
        Call New MessageGateway(True).InsertMsgEntry(iPoolId, "P-Sync", "Help", "Cloudy water")
        Sync()

        Dim objPosted As New DataSet()
        ' Single holds only if the sync posted the log rows once.
        objPosted.ReadXml(Received("LogRecords").Single())
        Assert.AreEqual(10, objPosted.Tables("LogInfo").Rows.Count)
        Assert.AreEqual("R-100", objPosted.Tables("LogInfo").Rows(0)("ClientRegoId"))
        ' The client's own entry and the pool's entry stay for the next sync, with the eleventh.
        Assert.AreEqual(3, Rows("SELECT * FROM Log").Count)
        StringAssert.Contains("Cloudy water", File.ReadAllText(Received("MsgRecords").Single()))
        ' Posted messages are deleted, as posted log rows are.
        Assert.AreEqual(0, Rows("SELECT * FROM Message").Count)
        Assert.AreNotEqual("", RegistryFunctions.GetLocalMachineKeyValue("SOFTWARE\BrivoBex\ProTESTReminder", "Last Web Connect", ""))
    End Sub

    <Test>
    Public Sub ANewerUpdateIsUnpackedAsPlusFilesEachTime()
        ' Dated two days back, and still newer than the nothing the client holds at this point.
        GiveUpdate("first", Now.AddDays(-2))
        Sync()
        Assert.AreEqual("first", File.ReadAllText("+Ideals.txt"))
        File.Delete("+Ideals.txt")
        ' Not newer than the copy it keeps: nothing comes.
        Sync()
        Assert.IsFalse(File.Exists("+Ideals.txt"))
        ' Dated tomorrow, so it is newer than the copy kept from the first sync.
        GiveUpdate("second", Now.AddDays(1))
        Sync()
        Assert.AreEqual("second", File.ReadAllText("+Ideals.txt"))
    End Sub

    <Test>
    Public Sub WhenTheServiceIsDownNothingIsRecordedAndTheRecordsStay()
        m_objService.Stop()
        ' A known earlier value is written so that any change by a failed sync would show.
        Dim sLastConnect As String = CStr(Now.AddDays(-1))
        RegistryFunctions.SetLocalMachineKeyValue("SOFTWARE\BrivoBex\ProTESTReminder", "Last Web Connect", sLastConnect)
        Sync()
        Assert.AreEqual(1, Rows("SELECT * FROM Log").Count)
        Assert.IsEmpty(Received("LogRecords"))
        Assert.AreEqual(sLastConnect, RegistryFunctions.GetLocalMachineKeyValue("SOFTWARE\BrivoBex\ProTESTReminder", "Last Web Connect", ""))
    End Sub

End Class
