Imports System.IO

''' <summary>
''' The updater (ProTestAutoUpdate.exe), run as a program in a folder of its own that holds it, the
''' data layer and the PT.exe stand-in, also under the name PTR.exe so that what starts is recorded.
''' </summary>
<TestFixture>
Public Class UpdaterTests

    Private m_sFolder As String

    <SetUp>
    Public Sub MakeFolder()
        m_sFolder = Path.Combine(Path.GetTempPath(), "protest-update-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(m_sFolder)
        Dim sFrom As String = TestContext.CurrentContext.TestDirectory
        For Each sFile As String In {"ProTestAutoUpdate.exe", "ProTestBusinessDataLayer.dll", "PT.exe"}
            File.Copy(Path.Combine(sFrom, sFile), Path.Combine(m_sFolder, sFile))
        Next
        File.Copy(Path.Combine(sFrom, "PT.exe"), Path.Combine(m_sFolder, "PTR.exe"))
    End Sub

    <TearDown>
    Public Sub RemoveFolder()
        Directory.Delete(m_sFolder, True)
    End Sub

    ''' <summary>Runs the updater with its arguments and returns what the started program recorded.</summary>
    Private Function Update(ByVal sArguments As String) As String
        Dim objInfo As New ProcessStartInfo("mono", "ProTestAutoUpdate.exe " & sArguments) With {.UseShellExecute = False, .WorkingDirectory = m_sFolder}
        Using objProcess As Process = Process.Start(objInfo)
            Assert.IsTrue(objProcess.WaitForExit(30000))
        End Using
        Dim sLog As String = Path.Combine(m_sFolder, "PT.started.log")
        Dim sStarted As String = ReminderWindowTests.WrittenLines(sLog, 1).Single()
        File.Delete(sLog)
        Return sStarted.Substring(sStarted.IndexOf(" "c, 11) + 1)
    End Function

    <Test>
    Public Sub PlusFilesReplaceTheLiveOnesAndOldCopiesGo()
        File.WriteAllText(Path.Combine(m_sFolder, "Ideals.txt"), "old")
        File.WriteAllText(Path.Combine(m_sFolder, "+Ideals.txt"), "new")
        File.WriteAllText(Path.Combine(m_sFolder, "+Readme"), "added")
        File.WriteAllText(Path.Combine(m_sFolder, "-Left.txt"), "left over")
        File.WriteAllText(Path.Combine(m_sFolder, "-Ideals.txt"), "older, left by an earlier update")
        Update("")
        Assert.AreEqual("new", File.ReadAllText(Path.Combine(m_sFolder, "Ideals.txt")))
        Assert.AreEqual("added", File.ReadAllText(Path.Combine(m_sFolder, "Readme")))
        Assert.IsEmpty(Directory.GetFiles(m_sFolder, "+*"))
        Assert.IsEmpty(Directory.GetFiles(m_sFolder, "-*"))
    End Sub

    <Test>
    Public Sub ItStartsPTOrWithReminderPTRAndPassesTraceOn()
        Assert.AreEqual("PT.exe started", Update(""))
        ' Under Mono a backslash escapes in an argument string: "\\trace" arrives as \trace.
        Assert.AreEqual("PT.exe started with /trace", Update("\\trace"))
        Assert.AreEqual("PTR.exe started", Update("/REMINDER"))
        Assert.AreEqual("PTR.exe started with /trace", Update("\\reminder /trace"))
    End Sub

End Class
