' Reads and writes rows of the Chemicals table for pool chemical dosing, building each SQL
' statement as a string and running it through a single OleDataGrabber opened on
' DatabaseLocation() in the constructor. Enum-typed fields of a Chemical are turned into text by
' the matching conversion classes, free text goes through DBTools.QuotesToDB, and dates are
' written as #...# literals built by DBTools.ConvertDateToUS. Each public method other than
' Dispose ends by disposing the instance when the constructor flag asked for it, so with that flag
' set a gateway serves exactly one call. UpdateDueDateForChemical is the one method with logic of
' its own: it works out the next dosage date from the rate and seasonal coverage before storing
' it.
Option Explicit On

Public Class ChemicalGateway
    ''' <summary>
    ''' Shared by all methods; Dispose sets it to Nothing, after which any further call on this
    ''' instance fails on a null reference.
    ''' </summary>
    Private m_objOleDataGrabber As OleDataGrabber
    ''' <summary>
    ''' When True, each public method disposes the instance before returning, so the caller must
    ''' create a new gateway for every call.
    ''' </summary>
    Private m_bDisposeImmediatelyAfterCall As Boolean

    Public Sub New(ByVal bDisposeImmediatelyAfterCall As Boolean)
        m_objOleDataGrabber = New OleDataGrabber(DatabaseLocation())
        m_bDisposeImmediatelyAfterCall = bDisposeImmediatelyAfterCall
    End Sub

    ''' <summary>
    ''' Overwrites every editable column of the row matching objChemical.ChemicalID; PoolId is left
    ''' unchanged. Dosage is written unquoted as a numeric literal, while the enum fields are stored
    ''' as their converted text.
    ''' </summary>
    Public Sub UpdateChemical(ByVal objChemical As Chemical)

        With m_objOleDataGrabber
            .ExecuteCommand("UPDATE Chemicals " & _
                                "SET Type = '" & ChemicalTypeConversion.TypeToString(objChemical.Type) & "', " & _
                                "Description = '" & DBTools.QuotesToDB(objChemical.Description) & "', " & _
                                "Rate = '" & ChemicalRateConversion.TypeToString(objChemical.Rate) & "', " & _
                                "RateCoverage = '" & ChemicalRateCoverageConversion.TypeToString(objChemical.RateCoverage) & "', " & _
                                "Dosage = " & CType(objChemical.Dosage, String) & ", " & _
                                "Units = '" & ChemicalUnitConversion.TypeToFullString(objChemical.Units) & "', " & _
                                "DosageDueDate = #" & DBTools.ConvertDateToUS(objChemical.DosageDueDate.Month.ToString(), objChemical.DosageDueDate.Day.ToString(), objChemical.DosageDueDate.Year.ToString()) & "# " & _
                                "WHERE ChemicalId = " & objChemical.ChemicalID.ToString())
        End With

        If (m_bDisposeImmediatelyAfterCall) Then
            Me.Dispose()
        End If

    End Sub


    ''' <summary>
    ''' Computes the next due date from dtDate and writes only the DosageDueDate column.
    ''' iSummerStart and iWinterStart are month numbers marking the first month of each season;
    ''' which one comes earlier in the calendar decides how the season ranges are tested below.
    ''' </summary>
    Public Sub UpdateDueDateForChemical(ByVal iChemicalId As Integer, _
                                                  ByVal dtDate As Date, _
                                                  ByVal iRate As ChemicalRate, _
                                                  ByVal iRateCoverage As ChemicalRateCoverage, _
                                                  ByVal iWinterStart As Integer, _
                                                  ByVal iSummerStart As Integer)

        Dim iRateInterval As DateInterval
        Dim iRateNumber As Integer

        ' StartOfSummer and StartOfWinter ignore the rate and jump straight to the first of the
        ' season's month; the other coverages first advance by one rate interval, and the
        ' seasonal-only ones then push the date to the next season start if it fell outside the
        ' season.
        Select Case iRateCoverage
            Case ChemicalRateCoverage.StartOfSummer
                ' The test uses today's month, but the year comes from dtDate. Example:
                ' iSummerStart 10, today in November, dtDate in 2023 gives 01/10/2024; today in
                ' October or earlier keeps 2023. The text 01/month/year is parsed with the current
                ' culture, so it means the first of that month under a day-first format.
                If DateAndTime.Month(Now()) > iSummerStart Then
                    dtDate = CType("01/" & CType(iSummerStart, String) & "/" & CType(dtDate.Year + 1, String), Date)
                Else
                    dtDate = CType("01/" & CType(iSummerStart, String) & "/" & CType(dtDate.Year, String), Date)
                End If
            Case ChemicalRateCoverage.StartOfWinter
                If DateAndTime.Month(Now()) > iWinterStart Then
                    dtDate = CType("01/" & CType(iWinterStart, String) & "/" & CType(dtDate.Year + 1, String), Date)
                Else
                    dtDate = CType("01/" & CType(iWinterStart, String) & "/" & CType(dtDate.Year, String), Date)
                End If
            ' When summer starts earlier, summer is the months from iSummerStart up to but not
            ' including iWinterStart; otherwise winter is iWinterStart up to iSummerStart and
            ' summer is every other month.
            Case ChemicalRateCoverage.SummerOnly
                ' The interval kind and count for the rate are filled in here and then added to
                ' dtDate by DateAdd.
                ChemicalRateConversion.GetDateIntervalAndNumber(iRate, iRateInterval, iRateNumber)
                dtDate = DateAdd(iRateInterval, CType(iRateNumber, Double), dtDate)
                If iSummerStart < iWinterStart Then
                    ' Example with summer 4 and winter 10: a new date in November is out of season
                    ' and 11 is past 4, so it becomes 01/4 of the next year; one in February
                    ' becomes 01/4 of the same year; one in June stays as computed.
                    If dtDate.Month < iSummerStart Or dtDate.Month >= iWinterStart Then
                        If dtDate.Month > iSummerStart Then
                            dtDate = CType("01/" & CType(iSummerStart, String) & "/" & CType(dtDate.Year + 1, String), Date)
                        Else
                            dtDate = CType("01/" & CType(iSummerStart, String) & "/" & CType(dtDate.Year, String), Date)
                        End If
                    End If
                Else
                    ' Example with summer 10 and winter 4: a new date in June falls in winter, and
                    ' June comes before October, so it becomes 01/10 of the same year; a date in
                    ' November is left alone.
                    If dtDate.Month >= iWinterStart And dtDate.Month < iSummerStart Then
                        If dtDate.Month > iSummerStart Then
                            dtDate = CType("01/" & CType(iSummerStart, String) & "/" & CType(dtDate.Year + 1, String), Date)
                        Else
                            dtDate = CType("01/" & CType(iSummerStart, String) & "/" & CType(dtDate.Year, String), Date)
                        End If
                    End If
                End If
            Case ChemicalRateCoverage.WinterOnly
                ChemicalRateConversion.GetDateIntervalAndNumber(iRate, iRateInterval, iRateNumber)
                dtDate = DateAdd(iRateInterval, CType(iRateNumber, Double), dtDate)
                If iSummerStart < iWinterStart Then
                    ' Example with summer 4 and winter 10: a new date in June lies in summer and
                    ' moves to 01/10 of the same year; dates from October through March are left
                    ' as computed.
                    If Not (dtDate.Month < iSummerStart Or dtDate.Month >= iWinterStart) Then
                        If dtDate.Month > iWinterStart Then
                            dtDate = CType("01/" & CType(iWinterStart, String) & "/" & CType(dtDate.Year + 1, String), Date)
                        Else
                            dtDate = CType("01/" & CType(iWinterStart, String) & "/" & CType(dtDate.Year, String), Date)
                        End If
                    End If
                Else
                    ' Example with summer 10 and winter 4: a new date in November is outside
                    ' winter and past month 4, so it becomes 01/4 of the next year; a date in
                    ' February becomes 01/4 of the same year.
                    If Not (dtDate.Month >= iWinterStart And dtDate.Month < iSummerStart) Then
                        If dtDate.Month > iWinterStart Then
                            dtDate = CType("01/" & CType(iWinterStart, String) & "/" & CType(dtDate.Year + 1, String), Date)
                        Else
                            dtDate = CType("01/" & CType(iWinterStart, String) & "/" & CType(dtDate.Year, String), Date)
                        End If
                    End If
                End If
            ' Coverages with no seasonal rule just add one rate interval to dtDate.
            Case Else
                ChemicalRateConversion.GetDateIntervalAndNumber(iRate, iRateInterval, iRateNumber)
                dtDate = DateAdd(iRateInterval, CType(iRateNumber, Double), dtDate)
        End Select

        With m_objOleDataGrabber
            .ExecuteCommand("UPDATE Chemicals " & _
                                "SET DosageDueDate = #" & DBTools.ConvertDateToUS(dtDate.Month.ToString(), dtDate.Day.ToString(), dtDate.Year.ToString()) & "# " & _
                                "WHERE ChemicalId = " & iChemicalId.ToString())
        End With

        If (m_bDisposeImmediatelyAfterCall) Then
            Me.Dispose()
        End If

    End Sub

    Public Sub DeleteChemical(ByVal iChemicalId As Integer)

        m_objOleDataGrabber.ExecuteCommand("DELETE FROM Chemicals WHERE ChemicalId = " & iChemicalId.ToString())

        If (m_bDisposeImmediatelyAfterCall) Then
            Me.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Inserts the chemical and returns its new ChemicalId, taken as the highest ChemicalId in the
    ''' table right after the insert; this matches the new row only if no other insert lands between
    ''' the two statements.
    ''' </summary>
    Public Function SaveNewChemical(ByVal objChemical As Chemical) As Integer
        Dim sColumns As String = "PoolId, Type, Description, RateCoverage, Rate, Dosage, Units, DosageDueDate"
        Dim dtbResults As DataTable
        Dim sValues As String
        Dim iChemicalId As Integer
        Dim drwResult As DataRow

        With objChemical
            sValues = .PoolId.ToString() & ", " & _
                            "'" & ChemicalTypeConversion.TypeToString(.Type) & "', " & _
                            "'" & DBTools.QuotesToDB(.Description) & "', " & _
                            "'" & ChemicalRateCoverageConversion.TypeToString(.RateCoverage) & "', " & _
                            "'" & ChemicalRateConversion.TypeToString(.Rate) & "', " & _
                            .Dosage.ToString() & ", " & _
                            "'" & ChemicalUnitConversion.TypeToFullString(.Units) & "', " & _
                            "#" & DBTools.ConvertDateToUS(.DosageDueDate.Month.ToString(), .DosageDueDate.Day.ToString(), .DosageDueDate.Year.ToString()) & "#"
        End With

        With m_objOleDataGrabber
            .InsertIntoTable(sColumns, sValues, "Chemicals")
            dtbResults = .GetDataTable("SELECT Max(ChemicalId) as MaxId FROM Chemicals")
        End With

        If (m_bDisposeImmediatelyAfterCall) Then
            Me.Dispose()
        End If

        ' A Max aggregate returns exactly one row even on an empty table, so Rows(0) exists; the
        ' null MaxId that an empty table would give goes through DBTools.IntNullCheck.
        drwResult = dtbResults.Rows(0)
        iChemicalId = DBTools.IntNullCheck(drwResult, "MaxId")

        Return iChemicalId

    End Function

    ''' <summary>
    ''' Expects the id to match a row and returns the first Chemical that ChemicalList.Fill built
    ''' from the result.
    ''' </summary>
    Public Function GetChemicalFromId(ByVal iChemicalId As Integer) As Chemical
        Dim objChemicalList As New ChemicalList

        objChemicalList.Fill(m_objOleDataGrabber.GetDataTable("Select * FROM Chemicals WHERE ChemicalId = " & iChemicalId.ToString()))

        If (m_bDisposeImmediatelyAfterCall) Then
            Me.Dispose()
        End If

        Return objChemicalList.Item(0)

    End Function

    ''' <summary>
    ''' True when the pool has at least one Chemicals row whose Type equals the CalStop text; only
    ''' the number of matching rows is used.
    ''' </summary>
    Public Function DoesPoolHaveCalStopReminder(ByVal iPoolId As Integer) As Boolean
        Dim objChemicalList As New ChemicalList
        Dim bHasReminder As Boolean

        objChemicalList.Fill(m_objOleDataGrabber.GetDataTable("Select * FROM Chemicals WHERE " & _
                                                          "PoolId = " & iPoolId.ToString() & " AND " & _
                                                          "Type = '" & ChemicalTypeConversion.TypeToString(ChemicalType.CalStop) & "'"))

        If (objChemicalList.Count = 0) Then
            bHasReminder = False
        Else
            bHasReminder = True
        End If
        objChemicalList = Nothing

        If (m_bDisposeImmediatelyAfterCall) Then
            Me.Dispose()
        End If

        Return bHasReminder

    End Function


    ''' <summary>
    ''' Loads every chemical of every pool into one ChemicalList.
    ''' </summary>
    Public Function GetListOfAllChemicals() As ChemicalList
        Dim objChemicalList As New ChemicalList

        objChemicalList.Fill(m_objOleDataGrabber.GetDataTable("Select * FROM Chemicals"))

        If (m_bDisposeImmediatelyAfterCall) Then
            Me.Dispose()
        End If

        Return objChemicalList

    End Function

    ''' <summary>
    ''' Same query as the XML variant below, returned as Chemical objects instead of raw rows.
    ''' </summary>
    Public Function GetListOfChemicalsForPoolId(ByVal iPoolId As Integer) As ChemicalList
        Dim objChemicalList As New ChemicalList

        objChemicalList.Fill(m_objOleDataGrabber.GetDataTable("Select * FROM Chemicals WHERE PoolId = " & iPoolId.ToString()))

        If (m_bDisposeImmediatelyAfterCall) Then
            Me.Dispose()
        End If

        Return objChemicalList

    End Function


    ''' <summary>
    ''' Returns the pool's chemical rows serialised by DataSet.GetXml; the DataSet keeps its default
    ''' name and the table keeps whatever name the grabber gave it, since neither is set here.
    ''' </summary>
    Public Function GetListOfChemicalsForPoolIdAsXML(ByVal iPoolId As Integer) As String
        Dim dtbChemicals As DataTable = m_objOleDataGrabber.GetDataTable("Select * FROM Chemicals WHERE PoolId = " & iPoolId.ToString())

        If (m_bDisposeImmediatelyAfterCall) Then
            Me.Dispose()
        End If

        Dim dstLog As New DataSet
        dstLog.Tables.Add(dtbChemicals)

        Return dstLog.GetXml()
    End Function


    ''' <summary>
    ''' Releases the grabber if it is still held and clears the field, so a second call only repeats
    ''' GC.SuppressFinalize; after it runs, no other method of this instance can be used.
    ''' </summary>
    Public Sub Dispose()
        If Not (m_objOleDataGrabber Is Nothing) Then
            m_objOleDataGrabber.Dispose()
        End If

        m_objOleDataGrabber = Nothing
        GC.SuppressFinalize(Me)
    End Sub


    ''' <summary>
    ''' Removes every chemical row of the pool in one statement; no other table is touched.
    ''' </summary>
    Public Sub DeleteChemicalsForPool(ByVal iPoolId As Integer)

        m_objOleDataGrabber.ExecuteCommand("DELETE FROM Chemicals WHERE PoolId = " & iPoolId.ToString())
        If (m_bDisposeImmediatelyAfterCall) Then
            Me.Dispose()
        End If
    End Sub
End Class
