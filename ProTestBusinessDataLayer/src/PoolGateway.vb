' Reads and writes rows of the Pool table through one OleDataGrabber opened on the database
' location, building each SQL statement as text, with quotes doubled by DBTools.QuotesToDB and
' dates put into US order inside # delimiters. Each insert or update is followed by an audit entry
' sent to LogGateway, whose payload is an XML snapshot of the pool row made by XMLForLog after the
' write. Creating a pool also stores two reminders through ReminderGateway. Deleting one also
' removes chemicals, equipment, reminders, water tests and the picture file. When the constructor
' flag is True, each data call releases the grabber before returning, so such an instance serves a
' single call.
Option Strict On
Option Explicit On 

Imports ProTestBusinessDataLayer.OleDataGrabber
Imports ProTestBusinessDataLayer.DBTools

Public Class PoolGateway

#Region "Initialized Module and Local Data"

    ' ________________________________________________________________________________

    Private m_objOleDataGrabber As ProTestBusinessDataLayer.OleDataGrabber
    ''' <summary>
    ''' When True, the data methods call Dispose before returning, leaving m_objOleDataGrabber as
    ''' Nothing, so a second call on the same instance would have no grabber to work with.
    ''' </summary>
    Private m_bDisposeImmediatelyAfterCall As Boolean

    ' ________________________________________________________________________________

    Public Sub New(ByVal bDisposeImmediatelyAfterCall As Boolean)

        TraceLog.Write("In PoolGateway New")
        ' The grabber is opened once per instance here and shared by every method until Dispose
        ' clears it.
        m_objOleDataGrabber = New OleDataGrabber(SystemFunctions.DatabaseLocation())
        TraceLog.Write("After Initialising OleDataGrabber")
        ' Setting Object Level Variables
        m_bDisposeImmediatelyAfterCall = bDisposeImmediatelyAfterCall
        TraceLog.Write("DisposeImmediatelyAfterCall=" & m_bDisposeImmediatelyAfterCall.ToString)

    End Sub

#End Region

#Region "Private Functions"

    ''' <summary>
    ''' Returns the Pool row for iPoolId as XML with root ProTestInfo and row elements PoolInfo,
    ''' used as the audit payload. The writing methods call it after their own SQL so the snapshot
    ''' holds the new values, and only just before their own Dispose, since this may already release
    ''' the grabber.
    ''' </summary>
    Private Function XMLForLog(ByVal iPoolId As Integer) As String

        Dim dtPool As DataTable

        ' With no matching row the table is empty and the XML carries no PoolInfo element.
        dtPool = m_objOleDataGrabber.GetDataTable("Select * FROM Pool WHERE PoolId = " & iPoolId.ToString)

        ' Dispose runs before the table is wrapped, which works because the rows are already
        ' in dtPool.
        If m_bDisposeImmediatelyAfterCall = True Then Dispose()

        Dim dsThis As New DataSet
        dsThis.Tables.Add(dtPool)
        ' Renaming the first table sets the element name of every row in the XML to PoolInfo.
        dsThis.Tables(0).TableName = "PoolInfo"
        dsThis.DataSetName = "ProTestInfo"
        Return dsThis.GetXml

    End Function

#End Region

#Region "Public Functions"

    ' ________________________________________________________________________________

    Public Function SaveNewPool(ByVal objPool As Pool) As Integer

        ' Thirteen columns whose order must match the values in sValuesSQL one for one; PoolId is
        ' not supplied here and is read back after the insert.
        Dim sFieldsSQL As String = "Name, Volume, Surface, Indoor, Type, WaterSource, Builder, BuiltDate, " & _
            "SanitiserType, AcidType, Notes, RegoId, RegoDueDate"

        ' Text columns are single-quoted after QuotesToDB, Volume goes in as a bare number, Indoor
        ' goes through BoolToStr, and each date is split into month, day and year for
        ' ConvertDateToUS, e.g. a BuiltDate of 5 March 2010 passes "3", "5", "2010".
        Dim sValuesSQL As String = "'" & DBTools.QuotesToDB(objPool.Name) & "', " & objPool.Volume.ToString & ", '" & _
            PoolSurfaceConversion.TypeToString(objPool.Surface) & "', " & DBTools.BoolToStr(objPool.Indoor) & ", '" & _
            PoolTypeConversion.TypeToString(objPool.Type) & "', '" & PoolWaterSourceConversion.TypeToString(objPool.WaterSource) & "', '" & _
            DBTools.QuotesToDB(objPool.Builder) & "', #" & _
            DBTools.ConvertDateToUS(objPool.BuiltDate.Month.ToString, objPool.BuiltDate.Day.ToString, objPool.BuiltDate.Year.ToString) & "#, '" & _
            PoolSanitiserTypeConversion.TypeToString(objPool.SanitiserType) & "', '" & _
            PoolAcidTypeConversion.TypeToString(objPool.AcidType) & "', '" & DBTools.QuotesToDB(objPool.Notes) & "', '" & _
            DBTools.QuotesToDB(objPool.RegoId) & "', #" & _
            DBTools.ConvertDateToUS(objPool.RegoDueDate.Month.ToString, objPool.RegoDueDate.Day.ToString, objPool.RegoDueDate.Year.ToString) & "#"

        Dim dtMax As DataTable
        Dim iPoolId As Integer

        m_objOleDataGrabber.InsertIntoTable(sFieldsSQL, sValuesSQL, "Pool")
        ' The new id is found by looking the row up by name and taking row 0, so the name needs to
        ' be unique; callers can check with DoesPoolWithNameAlreadyExist first.
        dtMax = m_objOleDataGrabber.GetDataTable("SELECT PoolId FROM pool WHERE name = '" & DBTools.QuotesToDB(objPool.Name) & "'")
        iPoolId = DBTools.IntNullCheck(dtMax.Rows(0), "PoolId")

        ' Saving Default Reminders - Weekly Water Test
        Dim objReminderGateway As New ProTestBusinessDataLayer.ReminderGateway(False)
        ' Built with True, this gateway releases its own grabber inside GetSystemEdition, so the
        ' edition is read once and the object dropped.
        Dim objGlobalsGateway As New ProTestBusinessDataLayer.GlobalsGateway(True)
        Dim eSystemEdition As SystemEdition = objGlobalsGateway.GetSystemEdition
        objGlobalsGateway = Nothing

        ' Setting Up Basic Water Test Reminder
        Dim objBasicReminder As New Reminder
        With objBasicReminder
            .PoolId = iPoolId
            .Description = "Basic Water Test Due"
            .OriginalDate = Now
            .ActionType = ReminderActionType.BasicWaterTestReminder
            ' Home edition puts the basic test two weeks out, other editions one week, e.g. a pool
            ' saved on 1 June gets 15 June on Home and 8 June otherwise.
            If eSystemEdition = SystemEdition.Home Then
                .DueDate = DateAdd(DateInterval.WeekOfYear, 2, Now)
                .Type = ReminderType.Weeks2
            Else
                .DueDate = DateAdd(DateInterval.WeekOfYear, 1, Now)
                .Type = ReminderType.Week1
            End If
            .SystemRemind = True
        End With
        ' The reminder gateway was built with False so it stays open for both saves and is
        ' disposed explicitly afterwards.
        objReminderGateway.SaveNewReminder(objBasicReminder)

        ' Setting Up Advanced Water Test Reminder
        Dim objAdvancedReminder As New Reminder
        With objAdvancedReminder
            .PoolId = iPoolId
            .Description = "Advanced Water Test Due"
            .OriginalDate = Now
            .ActionType = ReminderActionType.AdvancedWaterTestReminder
            ' Advanced tests follow the same split with longer spans: one month on Home, two weeks
            ' on other editions.
            If eSystemEdition = SystemEdition.Home Then
                .DueDate = DateAdd(DateInterval.Month, 1, Now)
                .Type = ReminderType.Month1
            Else
                .DueDate = DateAdd(DateInterval.WeekOfYear, 2, Now)
                .Type = ReminderType.Weeks2
            End If
            .SystemRemind = True
        End With
        objReminderGateway.SaveNewReminder(objAdvancedReminder)

        objReminderGateway.Dispose()
        objReminderGateway = Nothing

        ' Inserting Event Into Log Table
        Dim objLogGateway As New LogGateway(True)
        ' Inserts log the code "A", updates "U" and deletes "D"; the snapshot is taken after both
        ' reminders are saved.
        objLogGateway.InsertLogEntry("", "A", "Pool", XMLForLog(iPoolId))
        objLogGateway = Nothing

        ' If XMLForLog already disposed, this second Dispose is harmless because Dispose checks
        ' for Nothing.
        If m_bDisposeImmediatelyAfterCall = True Then Dispose()

        Return iPoolId

    End Function

    ' ________________________________________________________________________________

    Public Sub UpdateNameForPool(ByVal iPoolId As Integer, ByVal sName As String)

        ' Each single-field update follows this pattern: one UPDATE keyed on PoolId, then a "U"
        ' log entry with the fresh snapshot. An id that matches no row changes nothing but still
        ' writes a log entry, with an empty snapshot.
        m_objOleDataGrabber.ExecuteCommand("UPDATE pool Set Name = '" & DBTools.QuotesToDB(sName) & "' WHERE PoolId = " & iPoolId.ToString)

        ' Inserting Event Into Log Table
        Dim objLogGateway As New LogGateway(True)
        objLogGateway.InsertLogEntry("", "U", "Pool", XMLForLog(iPoolId))
        objLogGateway = Nothing

        If m_bDisposeImmediatelyAfterCall = True Then Dispose()

    End Sub

    ' ________________________________________________________________________________

    Public Sub UpdateVolumeForPool(ByVal iPoolId As Integer, ByVal sVolume As String)

        ' Val reads the leading number and ignores the rest, so "12500 L" gives 12500 and "abc"
        ' gives 0; the invariant culture keeps "12.5" as 12.5 rather than 12,5 whatever the
        ' machine locale.
        m_objOleDataGrabber.ExecuteCommand("UPDATE pool Set Volume = " & _
            Val(sVolume).ToString(System.Globalization.CultureInfo.InvariantCulture) & " WHERE PoolId = " & iPoolId.ToString)

        ' Inserting Event Into Log Table
        Dim objLogGateway As New LogGateway(True)
        objLogGateway.InsertLogEntry("", "U", "Pool", XMLForLog(iPoolId))
        objLogGateway = Nothing

        If m_bDisposeImmediatelyAfterCall = True Then Dispose()

    End Sub

    ' ________________________________________________________________________________

    Public Sub UpdateSurfaceForPool(ByVal iPoolId As Integer, ByVal sSurface As String)

        ' Surface is stored as the text given; SaveNewPool writes it through
        ' PoolSurfaceConversion.TypeToString, so callers should pass strings in that same form, as
        ' with Type, WaterSource, SanitiserType and AcidType below.
        m_objOleDataGrabber.ExecuteCommand("UPDATE pool Set Surface = '" & DBTools.QuotesToDB(sSurface) & "' WHERE PoolId = " & iPoolId.ToString)

        ' Inserting Event Into Log Table
        Dim objLogGateway As New LogGateway(True)
        objLogGateway.InsertLogEntry("", "U", "Pool", XMLForLog(iPoolId))
        objLogGateway = Nothing

        If m_bDisposeImmediatelyAfterCall = True Then Dispose()

    End Sub

    ' ________________________________________________________________________________

    Public Sub UpdateIndoorForPool(ByVal iPoolId As Integer, ByVal bIndoor As Boolean)

        ' Uses BoolToStr, the same conversion SaveNewPool uses for Indoor.
        m_objOleDataGrabber.ExecuteCommand("UPDATE pool Set Indoor = " & DBTools.BoolToStr(bIndoor) & " WHERE PoolId = " & iPoolId.ToString)

        ' Inserting Event Into Log Table
        Dim objLogGateway As New LogGateway(True)
        objLogGateway.InsertLogEntry("", "U", "Pool", XMLForLog(iPoolId))
        objLogGateway = Nothing

        If m_bDisposeImmediatelyAfterCall = True Then Dispose()

    End Sub

    ' ________________________________________________________________________________

    Public Sub UpdateTypeForPool(ByVal iPoolId As Integer, ByVal sType As String)

        m_objOleDataGrabber.ExecuteCommand("UPDATE pool Set Type = '" & DBTools.QuotesToDB(sType) & "' WHERE PoolId = " & iPoolId.ToString)

        ' Inserting Event Into Log Table
        Dim objLogGateway As New LogGateway(True)
        objLogGateway.InsertLogEntry("", "U", "Pool", XMLForLog(iPoolId))
        objLogGateway = Nothing

        If m_bDisposeImmediatelyAfterCall = True Then Dispose()

    End Sub

    ' ________________________________________________________________________________

    Public Sub UpdateWaterSourceForPool(ByVal iPoolId As Integer, ByVal sWaterSource As String)

        m_objOleDataGrabber.ExecuteCommand("UPDATE pool Set WaterSource = '" & DBTools.QuotesToDB(sWaterSource) & "' WHERE PoolId = " & iPoolId.ToString)

        ' Inserting Event Into Log Table
        Dim objLogGateway As New LogGateway(True)
        objLogGateway.InsertLogEntry("", "U", "Pool", XMLForLog(iPoolId))
        objLogGateway = Nothing

        If m_bDisposeImmediatelyAfterCall = True Then Dispose()

    End Sub

    ' ________________________________________________________________________________

    Public Sub UpdateBuilderForPool(ByVal iPoolId As Integer, ByVal sBuilder As String)

        m_objOleDataGrabber.ExecuteCommand("UPDATE pool Set Builder = '" & DBTools.QuotesToDB(sBuilder) & "' WHERE PoolId = " & iPoolId.ToString)

        ' Inserting Event Into Log Table
        Dim objLogGateway As New LogGateway(True)
        objLogGateway.InsertLogEntry("", "U", "Pool", XMLForLog(iPoolId))
        objLogGateway = Nothing

        If m_bDisposeImmediatelyAfterCall = True Then Dispose()

    End Sub

    ' ________________________________________________________________________________

    Public Sub UpdateBuiltDateForPool(ByVal iPoolId As Integer, ByVal dtBuiltDate As DateTime)

        ' Only the date parts reach the SQL, so any time of day on dtBuiltDate is dropped.
        m_objOleDataGrabber.ExecuteCommand("UPDATE pool Set BuiltDate = #" & _
            DBTools.ConvertDateToUS(dtBuiltDate.Month.ToString, dtBuiltDate.Day.ToString, dtBuiltDate.Year.ToString) & _
            "# WHERE PoolId = " & iPoolId.ToString)

        ' Inserting Event Into Log Table
        Dim objLogGateway As New LogGateway(True)
        objLogGateway.InsertLogEntry("", "U", "Pool", XMLForLog(iPoolId))
        objLogGateway = Nothing

        If m_bDisposeImmediatelyAfterCall = True Then Dispose()

    End Sub

    ' ________________________________________________________________________________

    Public Sub UpdateRegoIdAndDueDateForPool(ByVal iPoolId As Integer, _
        ByVal sOldRegoId As String, ByVal sNewRegoId As String, ByVal dtRegoDueDate As DateTime)

        ' Both registration columns change in one statement so they cannot get out of step.
        m_objOleDataGrabber.ExecuteCommand("UPDATE pool Set RegoId = '" & _
            DBTools.QuotesToDB(sNewRegoId) & "', RegoDueDate = #" & _
            DBTools.ConvertDateToUS(dtRegoDueDate.Month.ToString, dtRegoDueDate.Day.ToString, dtRegoDueDate.Year.ToString) & _
            "# WHERE PoolId = " & iPoolId.ToString)

        ' Inserting Event Into Log Table
        Dim objLogGateway As New LogGateway(True)
        ' The old registration id goes in the first log argument, where every other call in this
        ' class passes an empty string.
        objLogGateway.InsertLogEntry(sOldRegoId, "U", "Pool", XMLForLog(iPoolId))
        objLogGateway = Nothing

        If m_bDisposeImmediatelyAfterCall = True Then Dispose()

    End Sub

    ' ________________________________________________________________________________

    Public Sub UpdateSanitiserForPool(ByVal iPoolId As Integer, ByVal sSanitiser As String)

        m_objOleDataGrabber.ExecuteCommand("UPDATE pool Set SanitiserType = '" & DBTools.QuotesToDB(sSanitiser) & "' WHERE PoolId = " & iPoolId.ToString)

        ' Inserting Event Into Log Table
        Dim objLogGateway As New LogGateway(True)
        objLogGateway.InsertLogEntry("", "U", "Pool", XMLForLog(iPoolId))
        objLogGateway = Nothing

        If m_bDisposeImmediatelyAfterCall = True Then Dispose()

    End Sub

    ' ________________________________________________________________________________

    Public Sub UpdateAcidForPool(ByVal iPoolId As Integer, ByVal sAcid As String)

        m_objOleDataGrabber.ExecuteCommand("UPDATE pool Set AcidType = '" & DBTools.QuotesToDB(sAcid) & "' WHERE PoolId = " & iPoolId.ToString)

        ' Inserting Event Into Log Table
        Dim objLogGateway As New LogGateway(True)
        objLogGateway.InsertLogEntry("", "U", "Pool", XMLForLog(iPoolId))
        objLogGateway = Nothing

        If m_bDisposeImmediatelyAfterCall = True Then Dispose()

    End Sub

    ' ________________________________________________________________________________

    Public Sub UpdateNotesForPool(ByVal iPoolId As Integer, ByVal sNotes As String)

        ' Notes pass through QuotesToDB like the other free-text columns.
        m_objOleDataGrabber.ExecuteCommand("UPDATE pool Set Notes = '" & DBTools.QuotesToDB(sNotes) & _
            "' WHERE PoolId = " & iPoolId.ToString)

        ' Inserting Event Into Log Table
        Dim objLogGateway As New LogGateway(True)
        objLogGateway.InsertLogEntry("", "U", "Pool", XMLForLog(iPoolId))
        objLogGateway = Nothing

        If m_bDisposeImmediatelyAfterCall = True Then Dispose()

    End Sub

    ' ________________________________________________________________________________

    Public Function GetListOfPoolsWithDemoDue() As PoolList

        Dim objPoolList As New PoolList

        ' Picks pools whose RegoDueDate is today or earlier; only today's month, day and year are
        ' used, so the time of day plays no part.
        objPoolList.Fill(m_objOleDataGrabber.GetDataTable("SELECT * FROM Pool WHERE " & _
            "RegoDueDate <= #" & DBTools.ConvertDateToUS(Now.Month.ToString, Now.Day.ToString, Now.Year.ToString) & "#"))

        If m_bDisposeImmediatelyAfterCall = True Then Dispose()

        Return objPoolList

    End Function

    ' ________________________________________________________________________________

    Public Function GetListOfPoolsWithRegoAlmostDue() As PoolList

        ' Cutoff two months ahead, e.g. on 15 January it is 15 March; there is no lower bound, so
        ' pools already overdue are included too. AddMonths clamps the day, so 31 December gives
        ' the end of February.
        Dim dtRegoDueBy As DateTime = Now.AddMonths(2)
        Dim objPoolList As New PoolList

        objPoolList.Fill(m_objOleDataGrabber.GetDataTable("SELECT * FROM Pool WHERE " & _
            "RegoDueDate <= #" & DBTools.ConvertDateToUS(dtRegoDueBy.Month.ToString, dtRegoDueBy.Day.ToString, dtRegoDueBy.Year.ToString) & "#"))

        If m_bDisposeImmediatelyAfterCall = True Then Dispose()

        Return objPoolList

    End Function

    ' ________________________________________________________________________________

    Public Function GetListOfPools() As PoolList

        Dim objPoolList As New PoolList

        ' Strictly after today, the complement of GetListOfPoolsWithDemoDue: a pool due today
        ' appears there and not here.
        objPoolList.Fill(m_objOleDataGrabber.GetDataTable("Select * FROM Pool WHERE RegoDueDate > #" & _
            DBTools.ConvertDateToUS(Today.Month.ToString, Today.Day.ToString, Today.Year.ToString) & "#"))

        If m_bDisposeImmediatelyAfterCall = True Then Dispose()

        Return objPoolList

    End Function

    ' ________________________________________________________________________________

    Public Function GetListOfPoolsAsDataTable() As DataTable

        ' Unlike the list methods, this returns every Pool row, whatever its registration date, as
        ' a raw DataTable.
        Dim dtPools As DataTable = m_objOleDataGrabber.GetDataTable("Select * FROM Pool")

        If m_bDisposeImmediatelyAfterCall = True Then Dispose()

        Return dtPools

    End Function

    ' ________________________________________________________________________________

    Public Sub DeletePoolAndAllAssociatedElements(ByVal iPoolId As Integer)

        ' Deleting Pool From DB First
        m_objOleDataGrabber.ExecuteCommand("DELETE FROM Pool WHERE PoolId = " & iPoolId.ToString)

        ' Then Deleting Picture From Disk
        Try
            ' Kill raises when the file is missing, and the empty Catch lets the deletion carry
            ' on; the picture is EquipPic followed by the id and .jpg in the application folder.
            Kill(SystemFunctions.AppPathWithLastSlash & "EquipPic" & iPoolId.ToString & ".jpg")
        Catch ex As Exception
        End Try

        ' Now Deleting All Other Associated Elements
        Dim objChemicalGateway As New ChemicalGateway(True)
        ' Each related gateway is built with True, so it opens its own grabber and releases it
        ' after the one delete call.
        objChemicalGateway.DeleteChemicalsForPool(iPoolId)
        objChemicalGateway = Nothing

        Dim objEquipmentGateway As New EquipmentGateway(True)
        objEquipmentGateway.DeleteEquipmentForPool(iPoolId)
        objEquipmentGateway = Nothing

        Dim objReminderGateway As New ReminderGateway(True)
        objReminderGateway.DeleteRemindersForPool(iPoolId)
        objReminderGateway = Nothing

        Dim objWaterTestGateway As New WaterTestGateway(True)
        objWaterTestGateway.DeleteTestsForPool(iPoolId)
        objWaterTestGateway = Nothing

        ' Finally Inserting Event Into Log Table
        Dim objLogGateway As New LogGateway(True)
        ' The payload is only the id, since the row is already deleted and XMLForLog would find
        ' nothing.
        objLogGateway.InsertLogEntry("", "D", "Pool", iPoolId.ToString)
        objLogGateway = Nothing

        If m_bDisposeImmediatelyAfterCall = True Then Dispose()

    End Sub

    ' ________________________________________________________________________________

    Public Function DoesPoolWithNameAlreadyExist(ByVal sName As String, ByVal iNotForThisPoolId As Integer) As Boolean

        Dim objPoolList As New PoolList

        ' The pool being edited is left out, so keeping its current name does not count as a
        ' clash; e.g. pool 7 named Home checked as ("Home", 7) gives False, while ("Home", 3)
        ' gives True.
        objPoolList.Fill(m_objOleDataGrabber.GetDataTable( _
            "SELECT * FROM Pool WHERE Name = '" & DBTools.QuotesToDB(sName) & "' AND " & _
            "PoolId <> " & iNotForThisPoolId.ToString))

        If m_bDisposeImmediatelyAfterCall = True Then Dispose()

        If objPoolList.Count = 0 Then
            Return False
        Else
            Return True
        End If

    End Function

    ' ________________________________________________________________________________

    Public Function GetPoolFromName(ByVal sName As String) As Pool

        Dim objPoolList As New PoolList

        objPoolList.Fill(m_objOleDataGrabber.GetDataTable( _
            "SELECT * FROM Pool WHERE Name = '" & DBTools.QuotesToDB(sName) & "'"))

        If m_bDisposeImmediatelyAfterCall = True Then Dispose()

        ' Returns the first matching row; the caller needs a name that exists in the table.
        Return objPoolList.Item(0)

    End Function

    ' ________________________________________________________________________________

    Public Function GetPoolFromId(ByVal iPoolId As Integer) As Pool

        Dim objPoolList As New PoolList

        TraceLog.Write("Getting Pool Info From DB")
        objPoolList.Fill(m_objOleDataGrabber.GetDataTable( _
            "SELECT * FROM Pool WHERE PoolId = " & iPoolId.ToString))

        TraceLog.Write("Got Pool Info From DB")

        If m_bDisposeImmediatelyAfterCall = True Then Dispose()

        TraceLog.Write("After Dispose If Requested")
        ' As with GetPoolFromName, the id must match a row, since the first entry is returned.
        Return objPoolList.Item(0)

    End Function

    ' ________________________________________________________________________________

    Public Function HasPoolSetupBeenCompleted() As Boolean

        ' Goes through GetListOfPools, so only pools with RegoDueDate after today count, and that
        ' call disposes the grabber when the flag is True.
        Dim objPoolList As PoolList = GetListOfPools()

        If objPoolList.Count = 0 Then
            ' Assigning to the function name sets the return value, which is returned when the
            ' method ends.
            HasPoolSetupBeenCompleted = False
            ' The message box is shown before the method returns False.
            MsgBox("Pool registration is not active. If you do not have a current registration then please visit http://www.poolregistration.example to purchase a yearly registration. Otherwise continue with the pool/spa registration.")
        Else
            HasPoolSetupBeenCompleted = True
        End If

        objPoolList = Nothing

    End Function

    ' ________________________________________________________________________________

    Public Sub Dispose()

        ' The Nothing check lets Dispose run more than once, as happens when XMLForLog and its
        ' caller both dispose.
        If Not m_objOleDataGrabber Is Nothing Then m_objOleDataGrabber.Dispose()
        m_objOleDataGrabber = Nothing
        System.GC.SuppressFinalize(Me)

    End Sub

#End Region

End Class
