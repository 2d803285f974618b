''' <summary>
''' Reads and writes Equipment rows through one OleDataGrabber, which the constructor opens on
''' SystemFunctions.DatabaseLocation. Each public method builds its SQL by concatenation, runs it
''' and, if the constructor flag was True, disposes the grabber afterwards, so such a gateway serves
''' one public call; with False the caller must call Dispose. Add, update and delete also write a
''' LogGateway entry, using XMLForLog to turn the stored row into XML. DeleteEquipmentForPool reads
''' through another public method, so it holds the flag off around that call.
''' </summary>
Public Class EquipmentGateway

    ''' <summary>
    ''' Shared by every method; it becomes Nothing after Dispose, so later calls on this gateway
    ''' have no grabber to use.
    ''' </summary>
    Private m_objOleDataGrabber As OleDataGrabber
    Private m_bDisposeImmediatelyAfterCall As Boolean

    Public Sub New(ByVal bDisposeImmediatelyAfterCall As Boolean)
        TraceLog.Write("In EquipmentGateway New")
        m_objOleDataGrabber = New OleDataGrabber(SystemFunctions.DatabaseLocation)
        TraceLog.Write("After Initialising OleDataGrabber")
        m_bDisposeImmediatelyAfterCall = bDisposeImmediatelyAfterCall
        TraceLog.Write("DisposeImmediatelyAfterCall=" & m_bDisposeImmediatelyAfterCall.ToString)
    End Sub

    ''' <summary>
    ''' Builds the XML logged for adds and updates: root element ProTestInfo holding the row as
    ''' EquipmentInfo.
    ''' </summary>
    Private Function XMLForLog(ByVal iEquipmentId As Integer) As String
        Dim dt As DataTable
        Dim ds As DataSet

        dt = m_objOleDataGrabber.GetDataTable("Select * FROM Equipment WHERE EquipmentId = " & iEquipmentId.ToString)

        ' Disposing here happens before the table is used, so the code relies on the returned
        ' DataTable keeping its rows in memory.
        If m_bDisposeImmediatelyAfterCall Then
            Me.Dispose()
        End If

        ds = New DataSet
        ds.Tables.Add(dt)
        ds.Tables(0).TableName = "EquipmentInfo"
        ds.DataSetName = "ProTestInfo"

        Return ds.GetXml
    End Function

    Public Sub UpdateEquipment(ByVal sPoolRegoId As String, ByVal objEquipment As Equipment)
        Dim objLogGateway As LogGateway

        With m_objOleDataGrabber
            ' The # characters delimit date literals, and ConvertDateToUS is passed month first.
            ' Text fields go through QuotesToDB before being placed inside single quotes.
            .ExecuteCommand("UPDATE Equipment SET Type = '" & EquipmentTypeConversion.TypeToString(objEquipment.Type) _
                             & "', Brand = '" & DBTools.QuotesToDB(objEquipment.Brand) _
                             & "', Model = '" & DBTools.QuotesToDB(objEquipment.Model) & "', Notes = '" _
                             & DBTools.QuotesToDB(objEquipment.Notes) & "', SaltLevel = " & objEquipment.SaltLevel.ToString _
                             & ", DateNew = #" & DBTools.ConvertDateToUS(objEquipment.DateNew.Month.ToString, objEquipment.DateNew.Day.ToString, objEquipment.DateNew.Year.ToString) _
                             & "# WHERE EquipmentId = " & objEquipment.EquipmentID.ToString)
        End With

        objLogGateway = New LogGateway(True)
        ' XMLForLog runs after the UPDATE, so the logged XML shows the new values. With the flag
        ' set it also disposes the grabber; the Dispose below then finds Nothing and only
        ' suppresses finalization.
        objLogGateway.InsertLogEntry(sPoolRegoId, "U", _
        "Equip", XMLForLog(objEquipment.EquipmentID))
        objLogGateway = Nothing

        If m_bDisposeImmediatelyAfterCall Then
            Me.Dispose()
        End If

    End Sub
    Public Sub DeleteEquipment(ByVal sPoolRegoId As String, ByVal iEquipmentId As Integer)
        Dim objLogGateway As LogGateway

        ' The row is already gone when logging, so this entry records only the id as text, not
        ' XML.
        m_objOleDataGrabber.ExecuteCommand("DELETE FROM Equipment WHERE EquipmentId = " & iEquipmentId.ToString)

        ' Delete file if it exists (e.g. if user has added an equipment pic)
        Try
            ' Kill throws if the picture is absent; any exception is swallowed. For id 42 the file
            ' is EquipPic42.jpg in the application folder.
            Kill(SystemFunctions.AppPathWithLastSlash & "EquipPic" & iEquipmentId.ToString & ".jpg")
        Catch exNotFound As Exception
        End Try
        objLogGateway = New LogGateway(True)
        objLogGateway.InsertLogEntry(sPoolRegoId, "D", _
        "Equip", iEquipmentId.ToString)
        objLogGateway = Nothing

        If m_bDisposeImmediatelyAfterCall Then
            Me.Dispose()
        End If

    End Sub
    Public Function SaveNewEquipment(ByVal sPoolRegoId As String, ByVal objEquipment As Equipment) As Integer
        Dim sFields, sValues As String
        Dim dt As DataTable
        Dim objDGRow As DataRow
        Dim ogGrabber As OleDataGrabber
        Dim objLogGateway As LogGateway

        sFields = "PoolId, Type, Brand, Model, Notes, SaltLevel, DateNew"


        With objEquipment
            ' Column order must match sFields exactly: PoolId, Type, Brand, Model, Notes,
            ' SaltLevel, DateNew.
            sValues = .PoolId.ToString & ", '" & EquipmentTypeConversion.TypeToString(.Type) _
                        & "', '" & DBTools.QuotesToDB(.Brand) & "', '" _
                        & DBTools.QuotesToDB(.Model) & "', '" & DBTools.QuotesToDB(.Notes) _
                        & "', " & .SaltLevel.ToString _
                        & ", #" & DBTools.ConvertDateToUS(.DateNew.Month.ToString, .DateNew.Day.ToString, .DateNew.Year.ToString) _
                        & "#"
        End With


        ogGrabber = m_objOleDataGrabber
        With ogGrabber


            .InsertIntoTable(sFields, sValues, "Equipment")

            ' The new id is taken as the largest EquipmentId after the insert, which holds only if
            ' no higher id exists or is added in between.
            dt = .GetDataTable("SELECT Max(EquipmentId) as MaxId FROM equipment")
            objDGRow = dt.Rows(0)

            SaveNewEquipment = DBTools.IntNullCheck(objDGRow, "MaxId")
        End With

        objLogGateway = New LogGateway(True)
        ' The add is logged with the XML of the row just found by its new id.
        objLogGateway.InsertLogEntry(sPoolRegoId, "A", _
        "Equip", XMLForLog(SaveNewEquipment))
        objLogGateway = Nothing

        If m_bDisposeImmediatelyAfterCall Then
            Me.Dispose()
        End If

    End Function
    ''' <summary>
    ''' Picture files are removed before the rows, because their ids come from the list read first.
    ''' </summary>
    Public Sub DeleteEquipmentForPool(ByVal iPoolId As Integer)
        Dim iCounter, iEquipmentId As Integer
        Dim lstEquipment As EquipmentList

        ' The list is read with the dispose flag held off, so the grabber stays open for the
        ' delete below.
        Dim bDisposeAfterCall As Boolean = m_bDisposeImmediatelyAfterCall
        m_bDisposeImmediatelyAfterCall = False
        lstEquipment = GetListOfEquipmentForPoolId(iPoolId)
        m_bDisposeImmediatelyAfterCall = bDisposeAfterCall

        For iCounter = 0 To lstEquipment.Count - 1
            iEquipmentId = lstEquipment(iCounter).EquipmentID

            ' Delete file if it exists (e.g. if user has added an equipment pic)
            Try
                Kill(SystemFunctions.AppPathWithLastSlash & "EquipPic" & iEquipmentId.ToString & ".jpg")
            Catch exNotFound As Exception
            End Try
        Next

        lstEquipment = Nothing

        ' One statement removes all the pool's equipment; no log entry is written for it.
        m_objOleDataGrabber.ExecuteCommand("DELETE FROM Equipment WHERE PoolId = " & iPoolId.ToString)

        If m_bDisposeImmediatelyAfterCall Then
            Me.Dispose()
        End If

    End Sub

    Public Function DoesPoolHaveANature2OrOzoneChlorinator(ByVal iPoolId As Integer) As Boolean

        Dim dt As DataTable
        ' The type condition from EquipmentTypeConversion is appended after AND as-is, so it must
        ' be a complete SQL condition.
        dt = m_objOleDataGrabber.GetDataTable("Select * FROM Equipment WHERE PoolId = " & iPoolId.ToString & " AND " & EquipmentTypeConversion.GetNature2OrOzoneChlorinatorTypeORString)

        If m_bDisposeImmediatelyAfterCall Then
            Me.Dispose()
        End If

        If dt.Rows.Count > 0 Then
            Return True
        End If
        Return False
    End Function


    ''' <summary>
    ''' Returns True if any matching row exists, and sets sngSaltIdeal from the SaltLevel of the
    ''' first row. There is no ORDER BY, so with several rows the one used is not fixed.
    ''' </summary>
    Public Function DoesPoolHaveASaltChlorinator(ByVal iPoolId As Integer, ByRef sngSaltIdeal As Single) As Boolean
        Dim dt As DataTable

        TraceLog.Write("About To Run SQL Query To Find Out If Pool Has A Salt Chlorinator")
        dt = m_objOleDataGrabber.GetDataTable("Select * FROM Equipment WHERE PoolId = " & iPoolId.ToString & " AND " & EquipmentTypeConversion.GetSaltChlorinatorTypeORString)
        TraceLog.Write("After SQL Query To Find Out If Pool Has A Salt Chlorinator")

        If m_bDisposeImmediatelyAfterCall Then
            Me.Dispose()
        End If
        TraceLog.Write("After Dispose If Requested")

        If dt.Rows.Count > 0 Then
            TraceLog.Write("Some Rows Returned")
            sngSaltIdeal = DBTools.SngNullCheck(dt.Rows(0), "SaltLevel")
            TraceLog.Write("SaltIdeal=" & sngSaltIdeal.ToString)
            Return True
        Else
            TraceLog.Write("No Rows Returned")
            ' The ByRef output is reset to 0 when nothing matches, so callers never keep a stale
            ' value.
            sngSaltIdeal = 0
            Return False
        End If

    End Function

    Public Function GetListOfEquipmentForPoolId(ByVal iPoolId As Integer) As EquipmentList
        Dim lstEquipment As New EquipmentList
        TraceLog.Write("About To Run SQL Query To Get List Of Equipment For Pool")
        lstEquipment.Fill(m_objOleDataGrabber.GetDataTable("Select * FROM Equipment WHERE PoolId = " & iPoolId.ToString))
        TraceLog.Write("After SQL Query To Get List Of Equipment For Pool")
        If m_bDisposeImmediatelyAfterCall Then
            Me.Dispose()
        End If
        TraceLog.Write("After Dispose If Requested")

        Return lstEquipment

    End Function

    ''' <summary>
    ''' Item(0) assumes the id matches a row.
    ''' </summary>
    Public Function GetEquipmentFromId(ByVal iEquipmentId As Integer) As Equipment
        Dim lstEquipment As New EquipmentList

        lstEquipment.Fill(m_objOleDataGrabber.GetDataTable("Select * FROM Equipment WHERE EquipmentId = " & iEquipmentId.ToString))

        If m_bDisposeImmediatelyAfterCall Then
            Me.Dispose()
        End If

        Return lstEquipment.Item(0)

    End Function

    ''' <summary>
    ''' Safe to call more than once: the Nothing check skips a grabber that is already gone.
    ''' </summary>
    Public Sub Dispose()
        If Not (m_objOleDataGrabber Is Nothing) Then
            m_objOleDataGrabber.Dispose()
        End If
        m_objOleDataGrabber = Nothing
        ' Tells the runtime not to run a finalizer for this object.
        GC.SuppressFinalize(Me)
    End Sub

End Class
