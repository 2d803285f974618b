' STAND-IN for the Jet 4.0 OLE DB provider (System.Data.OleDb), which Mono does not implement.
' It is compiled into ProTestBusinessDataLayer on non-Windows builds, where these types take the
' place of System.Data's, and hands the work on to SQLite through Mono.Data.Sqlite. The Access
' files ProTest.mdb and Globals.mdb are SQLite files here. Only the members the data layer calls,
' and only the Jet SQL it issues: #m/d/yyyy# and #m/d/yyyy h:mm AM# date literals, TOP n, and the
' MEMO/OLEObject column types of CREATE TABLE are turned into SQLite's; the rest is common to both.

Imports System.Data.Common
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Enum OleDbType
        Binary = 128
    End Enum

    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Tables As New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
        Public Shared ReadOnly Columns As New Guid("c8b52214-5cf3-11ce-ade5-00aa0044773d")
    End Class

    Public Class OleDbConnection
        Friend Sqlite As SqliteConnection

        Public Property ConnectionString As String

        Public ReadOnly Property State As ConnectionState
            Get
                Return If(Sqlite Is Nothing, ConnectionState.Closed, Sqlite.State)
            End Get
        End Property

        ''' <summary>Opens the file named by Data Source; a missing file is refused, as Jet does.</summary>
        Public Sub Open()
            Dim sFile As String = Regex.Match(ConnectionString, "Data Source=([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value
            If Not File.Exists(sFile) Then Throw New FileNotFoundException("Could not find file '" & sFile & "'.", sFile)
            Sqlite = New SqliteConnection("Data Source=" & sFile & ";Version=3")
            Sqlite.Open()
        End Sub

        Public Sub Close()
            ' Calling Close before Open throws here, because there is no inner connection yet;
            ' System.Data.OleDb's Close does nothing on a connection that is not open.
            Sqlite.Close()
        End Sub

        Public Function BeginTransaction() As OleDbTransaction
            Return New OleDbTransaction(Sqlite.BeginTransaction())
        End Function

        ''' <summary>
        ''' The Tables rowset (TABLE_CATALOG, TABLE_SCHEMA, TABLE_NAME, TABLE_TYPE) or the Columns
        ''' rowset (TABLE_CATALOG, TABLE_SCHEMA, TABLE_NAME, COLUMN_NAME), restricted by the
        ''' non-empty entries of aRestrictions.
        ''' </summary>
        Public Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal aRestrictions As Object()) As DataTable
            Dim sLast As String = If(schema = OleDbSchemaGuid.Columns, "COLUMN_NAME", "TABLE_TYPE")
            Dim objDT As New DataTable("Schema")
            ' Only four columns are built, while the real Tables and Columns rowsets carry more
            ' (TABLE_GUID, DESCRIPTION, DATA_TYPE, ORDINAL_POSITION and others), so code that
            ' reads any other column finds none here.
            For Each sColumn As String In New String() {"TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", sLast}
                objDT.Columns.Add(sColumn, GetType(String))
            Next
            For Each objTable As DataRow In Query("SELECT name, type FROM sqlite_master WHERE type IN ('table', 'view')").Rows
                Dim sName As String = objTable(0).ToString()
                If schema = OleDbSchemaGuid.Columns Then
                    For Each objColumn As DataRow In Query("PRAGMA table_info(""" & sName & """)").Rows
                        objDT.Rows.Add(Nothing, Nothing, sName, objColumn("name").ToString())
                    Next
                Else
                    objDT.Rows.Add(Nothing, Nothing, sName, If(sName.StartsWith("sqlite_"), "SYSTEM TABLE", objTable(1).ToString().ToUpper()))
                End If
            Next
            If aRestrictions IsNot Nothing Then
                ' Only the TABLE_NAME restriction and the fourth restriction are applied, and
                ' catalog and schema restrictions are ignored; the real provider filters on those
                ' as well.
                For i As Integer = 2 To Math.Min(3, aRestrictions.Length - 1)
                    If aRestrictions(i) Is Nothing Then Continue For
                    For Each objRow As DataRow In objDT.Select()
                        If Not String.Equals(objRow(i).ToString(), aRestrictions(i).ToString(), StringComparison.OrdinalIgnoreCase) Then objRow.Delete()
                    Next
                Next
                objDT.AcceptChanges()
            End If
            Return objDT
        End Function

        Private Function Query(ByVal sSQL As String) As DataTable
            Dim objDT As New DataTable()
            Using objAdapter As New SqliteDataAdapter(sSQL, Sqlite)
                objAdapter.Fill(objDT)
            End Using
            Return objDT
        End Function
    End Class

    Public Class OleDbTransaction
        Friend ReadOnly Sqlite As SqliteTransaction

        Friend Sub New(ByVal objTransaction As SqliteTransaction)
            Sqlite = objTransaction
        End Sub

        Public Sub Commit()
            Sqlite.Commit()
        End Sub

        Public Sub Rollback()
            Sqlite.Rollback()
        End Sub
    End Class

    Public Class OleDbParameter
        Friend ReadOnly Sqlite As SqliteParameter

        Friend Sub New(ByVal objParameter As SqliteParameter)
            Sqlite = objParameter
        End Sub

        Public Property Value As Object
            Get
                Return Sqlite.Value
            End Get
            Set(ByVal objValue As Object)
                Sqlite.Value = objValue
            End Set
        End Property
    End Class

    Public Class OleDbParameterCollection
        Private ReadOnly m_objCommand As SqliteCommand

        Friend Sub New(ByVal objCommand As SqliteCommand)
            m_objCommand = objCommand
        End Sub

        Public Function Add(ByVal sName As String, ByVal iType As OleDbType, ByVal iSize As Integer) As OleDbParameter
            ' The OleDbType argument is ignored and every parameter is made Binary, unlike
            ' System.Data.OleDb, which gives the parameter the type that is passed.
            Return New OleDbParameter(m_objCommand.Parameters.Add(sName, DbType.Binary, iSize))
        End Function
    End Class

    Public Class OleDbCommand
        Friend ReadOnly Sqlite As New SqliteCommand()
        Private m_objConnection As OleDbConnection

        Public Sub New(ByVal sSQL As String, Optional ByVal objConnection As OleDbConnection = Nothing, Optional ByVal objTransaction As OleDbTransaction = Nothing)
            Sqlite.CommandText = JetToSqlite(sSQL)
            Connection = objConnection
            Transaction = objTransaction
        End Sub

        Public ReadOnly Property Parameters As New OleDbParameterCollection(Sqlite)

        Public Property Connection As OleDbConnection
            Get
                Return m_objConnection
            End Get
            Set(ByVal objConnection As OleDbConnection)
                m_objConnection = objConnection
                ' Setting Connection to Nothing leaves the inner command on its old connection,
                ' whereas the real OleDbCommand is detached from it.
                If objConnection IsNot Nothing Then Sqlite.Connection = objConnection.Sqlite
            End Set
        End Property

        Public WriteOnly Property Transaction As OleDbTransaction
            Set(ByVal objTransaction As OleDbTransaction)
                If objTransaction IsNot Nothing Then Sqlite.Transaction = objTransaction.Sqlite
            End Set
        End Property

        Public Function ExecuteNonQuery() As Integer
            Return Sqlite.ExecuteNonQuery()
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(Sqlite.ExecuteReader())
        End Function

        ''' <summary>
        ''' Jet SQL to SQLite, outside quoted text only: #m/d/yyyy[ h:mm[ AM|PM]]# becomes
        ''' 'yyyy-MM-dd HH:mm:ss', SELECT TOP n becomes a LIMIT n at the end, MEMO becomes TEXT and
        ''' OLEObject becomes BLOB.
        ''' </summary>
        Friend Shared Function JetToSqlite(ByVal sSQL As String) As String
            Dim sLimit As String = ""
            Dim aParts() As String = Regex.Split(sSQL, "('(?:[^']|'')*')")
            For i As Integer = 0 To aParts.Length - 1 Step 2
                aParts(i) = Regex.Replace(aParts(i), "#([^#]+)#", Function(m) "'" & Date.Parse(m.Groups(1).Value, Globalization.CultureInfo.GetCultureInfo("en-US")).ToString("yyyy-MM-dd HH:mm:ss") & "'")
                aParts(i) = Regex.Replace(aParts(i), "\bTOP\s+(\d+)\s", Function(m)
                                                                            sLimit = " LIMIT " & m.Groups(1).Value
                                                                            Return ""
                                                                        End Function, RegexOptions.IgnoreCase)
                aParts(i) = Regex.Replace(aParts(i), "\bMEMO\b", "TEXT", RegexOptions.IgnoreCase)
                aParts(i) = Regex.Replace(aParts(i), "\bOLEObject\b", "BLOB", RegexOptions.IgnoreCase)
            Next
            Return String.Concat(aParts) & sLimit
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly m_objReader As SqliteDataReader

        Friend Sub New(ByVal objReader As SqliteDataReader)
            m_objReader = objReader
        End Sub

        Public Function Read() As Boolean
            Return m_objReader.Read()
        End Function

        Default Public ReadOnly Property Item(ByVal sName As String) As Object
            Get
                Return m_objReader(sName)
            End Get
        End Property

        Public Sub Close()
            m_objReader.Close()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Private ReadOnly m_objAdapter As SqliteDataAdapter

        Public Sub New(ByVal sSQL As String, ByVal objConnection As OleDbConnection)
            m_objAdapter = New SqliteDataAdapter(New OleDbCommand(sSQL, objConnection).Sqlite)
        End Sub

        Public Function Fill(ByVal objDT As DataTable) As Integer
            Return m_objAdapter.Fill(objDT)
        End Function

        Public Sub Dispose()
            m_objAdapter.Dispose()
        End Sub
    End Class

End Namespace
