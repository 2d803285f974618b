Option Strict On
Option Explicit On 

Imports System.Data
Imports System.Data.OleDb

''' <summary>
''' OLE Database class 
''' </summary>
Public Class OleDataGrabber

#Region "Private Enums"
    ''' <summary>
    ''' Class specific error numbers
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum ErrorNumbers As Integer
        ConnectionOpenFailure = -2147220991
    End Enum
#End Region

#Region "Declarations"
    ''' <summary>
    ''' OLE Database connection
    ''' </summary>
    Private m_objOleConn As OleDbConnection
#End Region

#Region "Public Constants"
    ''' <summary>
    ''' Error raised if the Database connection couldn't be opened
    ''' </summary>
    Public ReadOnly Property Error_ConnectionOpenFailure() As Integer
        Get
            Return ErrorNumbers.ConnectionOpenFailure
        End Get
    End Property
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Constructor taking the name of the OLE Database file to connect to
    ''' </summary>
    ''' <param name="sDatabaseNameIncludingPath"></param>
    ''' <remarks>Opens the passed database and keeps the connection open to allow the gathering 
    ''' of data at any time. Make sure this database is disposed of when finished as the database
    ''' file will be used by other users connecting to it.</remarks>
    Public Sub New(ByVal sDatabaseNameIncludingPath As String)
        m_objOleConn = New OleDbConnection()

        Try
            With m_objOleConn
                .ConnectionString _
                    = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sDatabaseNameIncludingPath & _
                        ";Jet OLEDB:Database Password=YOUR_DATABASE_PASSWORD"
                .Open()
            End With
        Catch Ex As Exception
            Err.Raise(ErrorNumbers.ConnectionOpenFailure, "Connection Open Failure", _
                "Connection to OLE database '" & sDatabaseNameIncludingPath & "' failed to open." & ControlChars.Cr & _
                "Actual error : " & Ex.Message)
        End Try
    End Sub
#End Region

#Region "Database Functions"
    ''' <summary>
    ''' Inserts the passed insert statement into the current database
    ''' </summary>
    ''' <param name="objCommand"></param>
    ''' <remarks></remarks>
    Public Sub InsertIntoTable(ByVal objCommand As OleDbCommand)
        Dim objTrans As OleDbTransaction = m_objOleConn.BeginTransaction()
        Try
            objCommand.Connection = m_objOleConn
            objCommand.Transaction = objTrans
            objCommand.ExecuteNonQuery()
            objTrans.Commit()
        Catch Ex As Exception
            objTrans.Rollback()
            MsgBox(Ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the passed insert information into the given table in the current database
    ''' </summary>
    ''' <param name="sInsertNames">List of fields to be inserted into</param>
    ''' <param name="sInsertValues">List of values to be inserted</param>
    ''' <param name="sTableName">Name of the table to put the data into</param>
    ''' <remarks></remarks>
    Public Sub InsertIntoTable(ByVal sInsertNames As String, ByVal sInsertValues As String, ByVal sTableName As String)
        Dim objTrans As OleDbTransaction = m_objOleConn.BeginTransaction()
        Try
            Dim objCommand As OleDbCommand = New OleDbCommand("INSERT INTO " & sTableName & _
                " (" & sInsertNames & ") VALUES (" & sInsertValues & ")", m_objOleConn, objTrans)
            objCommand.ExecuteNonQuery()
            objTrans.Commit()
        Catch Ex As Exception
            objTrans.Rollback()
            MsgBox(Ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the table names included in an array from names in the opened database
    ''' </summary>
    ''' <param name="alTableNames"></param>
    ''' <remarks></remarks>
    Public Sub RemoveTableNamesFromListThatExist(ByRef alTableNames As ArrayList)
        Dim objDT As DataTable
        objDT = m_objOleConn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, Nothing)
        Dim i As Integer
        Dim sTableName As String
        For i = 0 To objDT.Rows.Count - 1
            sTableName = objDT.Rows(i).Item(2).ToString
            If alTableNames.Contains(sTableName) = True Then
                alTableNames.Remove(sTableName)
            End If
        Next
        objDT = Nothing
    End Sub

    ''' <summary>
    ''' Deletes rows from the opened database where the passed where value is true
    ''' </summary>
    ''' <param name="sWhere"></param>
    ''' <param name="sTableName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DeleteInTableWhere(ByVal sWhere As String, ByVal sTableName As String) As Object
        Dim objTrans As OleDbTransaction = m_objOleConn.BeginTransaction()
        Try
            Dim objCommand As OleDbCommand = New OleDbCommand( _
                "DELETE FROM " & sTableName & " WHERE " & sWhere, m_objOleConn, objTrans)
            objCommand.ExecuteNonQuery()
            objTrans.Commit()
        Catch Ex As Exception
            objTrans.Rollback()
            MsgBox(Ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Deletes all rows in the given table in the opened database
    ''' </summary>
    ''' <param name="sTableName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DeleteAllInTable(ByVal sTableName As String) As Object
        Dim objTrans As OleDbTransaction = m_objOleConn.BeginTransaction()
        Try
            Dim objCommand As OleDbCommand = New OleDbCommand( _
                "DELETE FROM " & sTableName, m_objOleConn, objTrans)
            objCommand.ExecuteNonQuery()
            objTrans.Commit()
        Catch Ex As Exception
            objTrans.Rollback()
            MsgBox(Ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Executes a database command
    ''' </summary>
    ''' <param name="sCommand"></param>
    ''' <remarks></remarks>
    Public Sub ExecuteCommand(ByVal sCommand As String)
        Dim objTrans As OleDbTransaction = m_objOleConn.BeginTransaction()
        Try
            Dim objCommand As OleDbCommand = New OleDbCommand( _
                sCommand, m_objOleConn, objTrans)
            objCommand.ExecuteNonQuery()
            objTrans.Commit()
        Catch Ex As Exception
            objTrans.Rollback()
            MsgBox(Ex.Message)
        End Try
    End Sub
#End Region

#Region "Data Gathering Functions"
    ''' <summary>
    ''' Returns a data reader for the passed db connection and sql statement
    ''' </summary>
    ''' <param name="sSQL"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetReader(ByVal sSQL As String) As OleDbDataReader
        Dim command As New OleDbCommand(sSQL, m_objOleConn)
        Return command.ExecuteReader()
    End Function

    ''' <summary>
    ''' Gets the database schema for the passed database connection and table name
    ''' </summary>
    ''' <param name="schemaGUID">GUID (via OledbSchemaGuid. whatever Table, View etc)</param>
    ''' <param name="sTableName">Limit search to a particular table name, blank for all</param>
    ''' <param name="sType">Limit search to a particular type, blank for all</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetSchemaTable(ByVal schemaGUID As System.Guid, ByVal sTableName As String, _
            ByVal sType As String) As DataTable
        If sTableName <> String.Empty Then
            If sType <> String.Empty Then
                Return m_objOleConn.GetOleDbSchemaTable(schemaGUID, _
                    New [Object]() {Nothing, Nothing, sTableName, sType})
            Else
                Return m_objOleConn.GetOleDbSchemaTable(schemaGUID, _
                    New [Object]() {Nothing, Nothing, sTableName, Nothing})
            End If
        Else
            If sType <> String.Empty Then
                Return m_objOleConn.GetOleDbSchemaTable(schemaGUID, _
                    New [Object]() {Nothing, Nothing, Nothing, sType})
            Else
                Return m_objOleConn.GetOleDbSchemaTable(schemaGUID, _
                    New [Object]() {Nothing, Nothing, Nothing, Nothing})
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns a datatable from the db using the given select statement
    ''' </summary>
    ''' <param name="sSelectStatement"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDataTable(ByVal sSelectStatement As String) As DataTable
        Try
            Dim objDataAdapter As New OleDbDataAdapter(sSelectStatement, m_objOleConn)
            Dim objDT As New DataTable
            objDataAdapter.Fill(objDT)
            objDataAdapter.Dispose()
            Return objDT
        Catch Ex As Exception
            MsgBox(Ex.Message)
        End Try
    End Function
#End Region

#Region "Dispose"
    Public Sub Dispose()

        Try
            If m_objOleConn.State = ConnectionState.Open Then m_objOleConn.Close()
            m_objOleConn = Nothing
            GC.SuppressFinalize(Me)
        Catch Ex As Exception
        End Try

    End Sub
#End Region

End Class
