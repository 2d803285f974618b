Option Strict On
Option Explicit On 

Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' SQL database class to allow simple querys to the local ProTest Database
''' </summary>
Public Class SQLDataGrabber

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
    ''' SQL Database connection
    ''' </summary>
    Private m_objSQLConn As SqlConnection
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
    ''' Constructor taking the name of the SQL Database file to connect to
    ''' </summary>
    ''' <param name="sLocalDatabaseName"></param>
    ''' <remarks>Opens the passed database and keeps the connection open to allow the gathering 
    ''' of data at any time. Make sure this database is disposed of when finished as the database
    ''' file will be used by other users connecting to it.</remarks>
    Public Sub New(ByVal sLocalDatabaseName As String)
        m_objSQLConn = New SqlConnection()
        Try
            With m_objSQLConn
                .ConnectionString _
                    = "Integrated Security=True;Data Source=LocalHost;Initial Catalog=" & sLocalDatabaseName & ";"
                .Open()
            End With
        Catch Ex As Exception
            Err.Raise(SQLDataGrabber.ErrorNumbers.ConnectionOpenFailure, "Connection Open Failure", _
                "Connection to local SQL database '" & sLocalDatabaseName & "' failed to open." & ControlChars.Cr & _
                "Actual error : " & Ex.Message)
        End Try
    End Sub
#End Region

#Region "Get Functions"
    '''<summary>
    ''' Returns a datatable with a filter applied
    ''' </summary>
    Public Function GetList(ByVal sSelectStatement As String) As DataTable
        Try
            Dim objDataAdapter As New SqlDataAdapter(sSelectStatement, m_objSQLConn)
            Dim objDT As New DataTable
            objDataAdapter.Fill(objDT)
            Return objDT
        Catch Ex As Exception
            Throw
        End Try
    End Function
#End Region

End Class
