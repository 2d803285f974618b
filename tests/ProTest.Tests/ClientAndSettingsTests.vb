''' <summary>The client row, the general settings, the edition and the registration codes.</summary>
<TestFixture>
Public Class ClientAndSettingsTests
    Inherits DatabaseTest

    <Test>
    Public Sub SavingAClientReplacesTheOneRowAndLogsIt()
        ' Two saves in a row must leave a single client row holding the later registration id,
        ' while each save adds its own 'A' entry to the Log table, which gives 1 client but 2 log
        ' rows.
        SaveClient("R-1")
        SaveClient("R-2")
        Dim objClients As ClientList = New ClientGateway(True).GetListOfClients()
        Assert.AreEqual(1, objClients.Count)
        Assert.AreEqual("O'Brien", objClients(0).Surname)
        Assert.AreEqual(ClientMaritalStatus.Married, objClients(0).MaritalStatus)
        ' Only the date part is compared, so the test holds whatever time of day the save stamped
        ' on RegoDate.
        Assert.AreEqual(Today, objClients(0).RegoDate.Date)
        Assert.AreEqual(2, Rows("SELECT * FROM Log WHERE ObjectType = 'Client' AND ObjectAction = 'A'").Count)
        ' An insert that is refused leaves the saved client in place.
        Execute("CREATE TRIGGER Refuse BEFORE INSERT ON Client BEGIN SELECT RAISE(ABORT, 'refused'); END")
        Using New Dialogs()
            SaveClient("R-3")
        End Using
        ' A fresh gateway reads the id back from the database, so R-2 is only returned if the
        ' aborted insert did not take the existing row with it.
        Assert.AreEqual("R-2", New ClientGateway(True).GetClientRegoId())
    End Sub

    <Test>
    Public Sub DetailsAndRegoIdAreUpdatedOnTheClientsRow()
        SaveClient("R-1")
        ' The id is read from the saved row rather than assumed, so both updates below target that
        ' row whatever value it was given.
        Dim iClientId As Integer = New ClientGateway(True).GetListOfClients()(0).ClientID
        Dim objGateway As New ClientGateway(False)
        ' Marital status and age group are passed as the strings their conversion helpers produce,
        ' so the Over55 check below also proves the stored string reads back as the same enum
        ' value.
        objGateway.UpdateDetails(iClientId, "Smith", "J", "7", "Reef St", "Cairns", "QLD", "1", "2", "3", "4", "4870", True, _
            "j@example.com", ClientMaritalStatusConversion.TypeToString(ClientMaritalStatus.Partner), _
            ClientAgeGroupConversion.TypeToString(ClientAgeGroup.Over55), "F", "Australia")
        objGateway.UpdateRegoNum(iClientId, "R-9")
        Dim sRegoId As String = ""
        ' The method answers in two ways, through its return value and through the ByRef id, and
        ' after UpdateRegoNum both must reflect R-9.
        Assert.IsTrue(objGateway.HasRegistrationBeenCompleted(sRegoId))
        Assert.AreEqual("R-9", sRegoId)

        Dim objClient As Client = New ClientGateway(True).GetListOfClients()(0)
        Assert.AreEqual("Smith", objClient.Surname)
        Assert.AreEqual("4870", objClient.PostCode)
        Assert.IsTrue(objClient.Rented)
        Assert.AreEqual(ClientAgeGroup.Over55, objClient.AgeGroup)
        Assert.AreEqual("R-9", New ClientGateway(True).GetClientRegoId())
    End Sub

    <Test>
    Public Sub NoClientMeansNoRegistration()
        ' The sentinel shows that when there is no client row, the ByRef argument is left
        ' untouched rather than cleared.
        Dim sRegoId As String = "unchanged"
        Assert.IsFalse(New ClientGateway(True).HasRegistrationBeenCompleted(sRegoId))
        Assert.AreEqual("unchanged", sRegoId)
    End Sub

    <Test>
    Public Sub GeneralInfoKeepsOneRow()
        ' The second save replaces the first, so the one remaining row carries the later unit type
        ' and the False connect flag.
        SaveGeneralInfo(UnitMeasureType.Imperial, True)
        SaveGeneralInfo(UnitMeasureType.USImperial, False)
        Dim objList As GeneralInfoList = New GeneralInfoGateway(True).GetListOfGeneralInfo()
        Assert.AreEqual(1, objList.Count)
        Assert.AreEqual(UnitMeasureType.USImperial, objList(0).UnitMeasureType)
        Assert.AreEqual(10S, objList(0).SummerStart)
        Assert.IsFalse(objList(0).InternetConnect)
    End Sub

    <Test>
    Public Sub EditionIsHomeWithoutASettingOrHMAndProfessionalOtherwise()
        ' Three states of Globals.mdb are checked: no SystemSettings row, the code HM, then the
        ' code PR. The empty table and HM both give Home, and only the PR case is shown giving
        ' Professional.
        Assert.AreEqual(SystemEdition.Home, New GlobalsGateway(True).GetSystemEdition())
        Execute("INSERT INTO SystemSettings (Edition) VALUES ('HM')", "Globals.mdb")
        Assert.AreEqual(SystemEdition.Home, New GlobalsGateway(True).GetSystemEdition())
        Execute("UPDATE SystemSettings SET Edition = 'PR'", "Globals.mdb")
        Assert.AreEqual(SystemEdition.Professional, New GlobalsGateway(True).GetSystemEdition())
    End Sub

    <Test>
    Public Sub ASecurityCodeThatIsNotListedIsRefused()
        Assert.IsFalse(CBool(RegKeyCheck.ValidSecurityCode("ZZZZ")))
    End Sub

    <Test>
    Public Sub CountriesGiveTheirSeasonsAndGroup()
        Assert.IsTrue(CountryList.IsCountryAustralia("Australia"))
        Assert.AreEqual("October", CountryList.GetSummerMonthForCountry("Australia"))
        Assert.AreEqual("April", CountryList.GetWinterMonthForCountry("Australia"))
        ' A country with no season data gives String.Empty rather than a month, and falls into the
        ' group that OtherCountriesGroup returns.
        Assert.AreEqual(String.Empty, CountryList.GetSummerMonthForCountry("Zambia"))
        Assert.AreEqual(CountryList.OtherCountriesGroup(), CountryList.GetCountryGroup("Zambia"))
    End Sub

End Class
