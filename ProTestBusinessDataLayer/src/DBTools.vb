' Shared helpers for building SQL text and reading DataRow fields. They escape quotes and build
' month-first date strings for literals, and provide per-type readers that turn DBNull into a
' fixed default before any conversion is tried.
Imports System.Data.OleDb

Public Class DBTools

  Public Shared Function BoolToStr(ByVal bValue As Boolean) As String

    If bValue Then
      Return "True"
    Else
      Return "False"
    End If

  End Function

  ''' <summary>
  ''' Doubles each single quote so the value can sit inside a '...' SQL literal; O'Brien becomes
  ''' O''Brien.
  ''' </summary>
  Public Shared Function QuotesToDB(ByVal sValue As String) As String

    Return Replace(sValue, "'", "''")

  End Function

  ''' <summary>
  ''' Reverses QuotesToDB by collapsing each '' pair back to one quote, so O''Brien becomes O'Brien.
  ''' </summary>
  Public Shared Function QuotesFromDB(ByVal sValue As String) As String

    Return Replace(sValue, "''", "'")

  End Function

  ''' <summary>
  ''' Joins the parts month first with slashes, with no padding or validation; LogGateway and
  ''' MessageGateway put the result inside #...# date literals, which Access reads month first.
  ''' </summary>
  Public Shared Function ConvertDateToUS(ByVal sMonth As String, ByVal sDay As String, ByVal sYear As String) As String

    Return sMonth & "/" & sDay & "/" & sYear

  End Function

#Region "STR NULL CHECK"

  ''' <summary>
  ''' Both overloads return an empty string for DBNull; any other value goes through CStr, so a
  ''' number comes back as its string form.
  ''' </summary>
  Public Shared Function StrNullCheck(ByRef drX As System.Data.DataRow, ByVal sFieldName As String) As String

    If drX.IsNull(sFieldName) Then
      Return String.Empty
    Else
      Return CStr(drX(sFieldName))
    End If

  End Function

  Public Shared Function StrNullCheck(ByRef drX As System.Data.DataRow, ByVal iFieldIndex As Int32) As String

    If drX.IsNull(iFieldIndex) Then
      Return String.Empty
    Else
      Return CStr(drX(iFieldIndex))
    End If

  End Function

#End Region

#Region "INT NULL CHECK"

  ''' <summary>
  ''' DBNull gives 0; otherwise CInt rounds fractions to the nearest even integer, so 2.5 gives 2
  ''' and 3.5 gives 4, and a value outside Int32 range throws.
  ''' </summary>
  Public Shared Function IntNullCheck(ByRef drX As System.Data.DataRow, ByVal sFieldName As String) As Int32

    If drX.IsNull(sFieldName) Then
      Return 0
    Else
      Return CInt(drX(sFieldName))
    End If

  End Function

  Public Shared Function IntNullCheck(ByRef drX As System.Data.DataRow, ByVal iFieldIndex As Int32) As Int32

    If drX.IsNull(iFieldIndex) Then
      Return 0
    Else
      Return CInt(drX(iFieldIndex))
    End If

  End Function

#End Region

#Region "SNG NULL CHECK"

  Public Shared Function SngNullCheck(ByRef drX As System.Data.DataRow, ByVal sFieldName As String) As Single

    If drX.IsNull(sFieldName) Then
      Return 0
    Else
      Return CSng(drX(sFieldName))
    End If

  End Function

  Public Shared Function SngNullCheck(ByRef drX As System.Data.DataRow, ByVal iFieldIndex As Int32) As Single

    If drX.IsNull(iFieldIndex) Then
      Return 0
    Else
      Return CSng(drX(iFieldIndex))
    End If

  End Function

#End Region

#Region "DATE NULL CHECK"

  ''' <summary>
  ''' A null field returns the current local time at the moment of the call, not a fixed value, so
  ''' two reads of the same null field can differ.
  ''' </summary>
  Public Shared Function DateNullCheck(ByRef drX As System.Data.DataRow, ByVal sFieldName As String) As Date

    If drX.IsNull(sFieldName) Then
      Return Now
    Else
      Return CDate(drX(sFieldName))
    End If

  End Function

  Public Shared Function DateNullCheck(ByRef drX As System.Data.DataRow, ByVal iFieldIndex As Int32) As Date

    If drX.IsNull(iFieldIndex) Then
      Return Now
    Else
      Return CDate(drX(iFieldIndex))
    End If

  End Function

#End Region

#Region "BOOL NULL CHECK"

  ''' <summary>
  ''' DBNull gives False; otherwise the value is converted to Boolean, so any nonzero number gives
  ''' True.
  ''' </summary>
  Public Shared Function BoolNullCheck(ByRef drX As System.Data.DataRow, ByVal sFieldName As String) As Boolean

    If drX.IsNull(sFieldName) Then
      Return False
    Else
      Return CBool(drX(sFieldName))
    End If

  End Function

  Public Shared Function BoolNullCheck(ByRef drX As System.Data.DataRow, ByVal iFieldIndex As Int32) As Boolean

    If drX.IsNull(iFieldIndex) Then
      Return False
    Else
      Return CType(drX(iFieldIndex), Boolean)
    End If

  End Function

#End Region

End Class
