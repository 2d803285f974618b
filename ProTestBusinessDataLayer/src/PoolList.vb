''' <summary>
''' Typed ItemsList of Pool records. Fill builds one Pool per DataTable row, and
''' FindIndexOfPoolWithId searches by PoolId. The remaining members give typed access by index, or
''' through MoveNext and Current over the base's shared enumerator.
''' </summary>
Public Class PoolList
    Inherits ItemsList

    Public Sub New()

        MyBase.New()

    End Sub

    ''' <summary>
    ''' Scans from index 0 and returns the first match, so with duplicate PoolIds the earliest wins.
    ''' For example, PoolIds 4, 9, 9 searched for 9 give 1. With no match or an empty list, the loop
    ''' ends without a Return and the Integer result is 0.
    ''' </summary>
    Public Function FindIndexOfPoolWithId(ByVal iPoolId As Integer) As Integer

        Dim iCounter As Integer

        For iCounter = 0 To Me.Count - 1
            If CType(Me(iCounter), Pool).PoolId = iPoolId Then
                Return iCounter
            End If
        Next

    End Function

    Public Sub Add(ByVal poolX As Pool)
        AddItem(poolX)
    End Sub

    Public Sub Remove(ByVal iIndex As Integer)
        RemoveItem(iIndex)
    End Sub

    ''' <summary>
    ''' Resets the shared enumerator and appends without clearing, so filling twice from the same
    ''' table holds every pool twice. Any exception is reraised as error vbObjectError + 513, and
    ''' pools added before it remain.
    ''' </summary>
    Public Overrides Sub Fill(ByVal dtDataTable As DataTable)

        Dim drDataRow As DataRow

        m_objEnumerator.Reset()

        Try
            Dim thisPool As Pool
            For Each drDataRow In dtDataTable.Rows

                thisPool = New Pool
                With thisPool

                    .PoolId = DBTools.IntNullCheck(drDataRow, "PoolId")
                    ' Unlike Name, Builder and Notes, RegoId is kept as read and is not passed
                    ' through DBTools.QuotesFromDB.
                    .RegoId = DBTools.StrNullCheck(drDataRow, "RegoId")
                    .Name = DBTools.QuotesFromDB(DBTools.StrNullCheck(drDataRow, "Name"))
                    .Volume = DBTools.IntNullCheck(drDataRow, "Volume")
                    .Surface = PoolSurfaceConversion.StringToType(DBTools.StrNullCheck(drDataRow, "Surface"))
                    .Indoor = DBTools.BoolNullCheck(drDataRow, "Indoor")
                    .Type = PoolTypeConversion.StringToType(DBTools.StrNullCheck(drDataRow, "Type"))
                    .WaterSource = PoolWaterSourceConversion.StringToType(DBTools.StrNullCheck(drDataRow, "WaterSource"))
                    .Builder = DBTools.QuotesFromDB(DBTools.StrNullCheck(drDataRow, "Builder"))
                    .BuiltDate = DBTools.DateNullCheck(drDataRow, "BuiltDate")
                    .RegoDueDate = DBTools.DateNullCheck(drDataRow, "RegoDueDate")
                    .SanitiserType = PoolSanitiserTypeConversion.StringToType(DBTools.StrNullCheck(drDataRow, "SanitiserType"))
                    .AcidType = PoolAcidTypeConversion.StringToType(DBTools.StrNullCheck(drDataRow, "AcidType"))
                    .Notes = DBTools.QuotesFromDB(DBTools.StrNullCheck(drDataRow, "Notes"))

                End With

                AddItem(thisPool)
            Next
        Catch excErr As Exception
            Err.Raise(vbObjectError + 513, excErr.Source, "Error Filling Pool List")
        End Try
    End Sub

    Public ReadOnly Property Current() As Pool
        Get
            Return CType(m_objEnumerator.Current, Pool)
        End Get
    End Property

    Default Public Shadows ReadOnly Property Item(ByVal iIndex As Integer) As Pool
        Get
            Return CType(ItemAsObject(iIndex), Pool)
        End Get
    End Property

    Public Function MoveNext() As Boolean
        Return m_objEnumerator.MoveNext()
    End Function

End Class
