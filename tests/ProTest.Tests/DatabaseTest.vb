Imports System.IO
Imports Mono.Data.Sqlite

''' <summary>
''' Base of the tests that touch data: each test runs in a folder of its own holding fresh copies
''' of the databases the build made and the report images, as the programs find them in their
''' current directory.
''' </summary>
Public MustInherit Class DatabaseTest

    Private m_sStartFolder As String
    Protected Folder As String

    <SetUp>
    Public Sub CopyDatabases()
        m_sStartFolder = Environment.CurrentDirectory
        Folder = Path.Combine(Path.GetTempPath(), "protest-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Dim sProgramFolder As String = TestContext.CurrentContext.TestDirectory
        For Each sFile As String In Directory.GetFiles(sProgramFolder, "*.jpg").Concat({"ProTest.mdb", "Globals.mdb"})
            File.Copy(Path.Combine(sProgramFolder, sFile), Path.Combine(Folder, Path.GetFileName(sFile)))
        Next
        Environment.CurrentDirectory = Folder
    End Sub

    <TearDown>
    Public Sub RemoveFolder()
        Environment.CurrentDirectory = m_sStartFolder
        Try
            Directory.Delete(Folder, True)
        Catch ex As IOException
        End Try
    End Sub

    ''' <summary>Rows of a query of ProTest.mdb (a SQLite file here), its ? marks bound to aValues in order.</summary>
    Protected Shared Function Rows(ByVal sSQL As String, ByVal ParamArray aValues() As Object) As DataRowCollection
        Using objConnection As New SqliteConnection("Data Source=ProTest.mdb"), objCommand As New SqliteCommand(sSQL, objConnection)
            For Each objValue As Object In aValues
                objCommand.Parameters.Add(New SqliteParameter() With {.Value = objValue})
            Next
            Dim objDT As New DataTable()
            Call New SqliteDataAdapter(objCommand).Fill(objDT)
            Return objDT.Rows
        End Using
    End Function

    Protected Shared Sub Execute(ByVal sSQL As String, Optional ByVal sDatabase As String = "ProTest.mdb")
        Dim objGrabber As New OleDataGrabber(sDatabase)
        objGrabber.ExecuteCommand(sSQL)
        objGrabber.Dispose()
    End Sub

    ''' <summary>The client row, as the main program saves it.</summary>
    Protected Shared Sub SaveClient(Optional ByVal sRegoId As String = "R-100", Optional ByVal sCountry As String = "Australia")
        Dim objClient As New Client()
        With objClient
            .RegoId = sRegoId
            .Surname = "O'Brien"
            .FirstNameOrInitial = "Pat"
            .Country = sCountry
            .MaritalStatus = ClientMaritalStatus.Married
            .AgeGroup = ClientAgeGroup.Age35to45
        End With
        objClient.PersistAsNew()
    End Sub

    Protected Shared Sub SaveGeneralInfo(Optional ByVal iUnits As UnitMeasureType = UnitMeasureType.Metric, Optional ByVal bInternet As Boolean = False)
        Dim objInfo As New GeneralInfo()
        With objInfo
            .SummerStart = 10
            .WinterStart = 4
            .UnitMeasureType = iUnits
            .InternetConnect = bInternet
        End With
        Dim objGateway As New GeneralInfoGateway(True)
        objGateway.SaveGeneralInfo(objInfo)
    End Sub

    ''' <summary>A pool with a current registration, saved as the main program saves it.</summary>
    Protected Shared Function SavePool(ByVal sName As String, Optional ByVal iSurface As PoolSurface = PoolSurface.Concrete, _
            Optional ByVal iType As PoolType = PoolType.IngroundPool, _
            Optional ByVal iSanitiser As PoolSanitiserType = PoolSanitiserType.LiquidChlorine) As Integer
        Dim objPool As New Pool()
        With objPool
            .Name = sName
            .Volume = 50000
            .Surface = iSurface
            .Type = iType
            .WaterSource = PoolWaterSource.Town
            .SanitiserType = iSanitiser
            .AcidType = PoolAcidType.LiquidAcid
            .BuiltDate = New Date(2015, 3, 5)
            .RegoId = "P-" & sName
            .RegoDueDate = Today.AddYears(1)
        End With
        Return objPool.PersistAsNew()
    End Function

End Class
