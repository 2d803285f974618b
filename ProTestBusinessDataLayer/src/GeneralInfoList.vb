''' <summary>
''' Typed ItemsList of GeneralInfo records, with one record per DataTable row. Records are read by
''' index, or with MoveNext and Current over the base's shared enumerator.
''' </summary>
Public Class GeneralInfoList
    Inherits ItemsList

    Public Sub New()

        MyBase.New()

    End Sub

    Public Sub Add(ByVal generalinfoX As GeneralInfo)
        AddItem(generalinfoX)
    End Sub

    Public Sub Remove(ByVal iIndex As Integer)
        RemoveItem(iIndex)
    End Sub

    ''' <summary>
    ''' Resets the shared enumerator and appends one GeneralInfo per row without clearing earlier
    ''' items. Any failure surfaces as error vbObjectError + 513 with the original exception's
    ''' Source, and rows already added stay in place.
    ''' </summary>
    Public Overrides Sub Fill(ByVal dtDataTable As DataTable)

        Dim drDataRow As DataRow

        m_objEnumerator.Reset()

        Try
            Dim generalInfo As GeneralInfo
            For Each drDataRow In dtDataTable.Rows
                generalInfo = New GeneralInfo
                With generalInfo
                    .SummerStart = DBTools.IntNullCheck(drDataRow, "SummerStart")
                    .WinterStart = DBTools.IntNullCheck(drDataRow, "WinterStart")
                    .UnitMeasureType = UnitMeasureTypeConversion.StringToType(DBTools.StrNullCheck(drDataRow, "UnitMeasureType"))
                    ' This overwrites the True default that GeneralInfo starts with, using
                    ' whatever DBTools.BoolNullCheck returns for the column.
                    .InternetConnect = DBTools.BoolNullCheck(drDataRow, "InternetConnect")
                End With

                AddItem(generalInfo)
            Next
        Catch excErr As Exception
            Err.Raise(vbObjectError + 513, excErr.Source, "Error Filling General Info List")
        End Try

    End Sub

    Public ReadOnly Property Current() As GeneralInfo
        Get
            Return CType(m_objEnumerator.Current, GeneralInfo)
        End Get
    End Property

    Default Public Shadows ReadOnly Property Item(ByVal iIndex As Integer) As GeneralInfo
        Get
            Return CType(ItemAsObject(iIndex), GeneralInfo)
        End Get
    End Property

    Public Function MoveNext() As Boolean
        Return m_objEnumerator.MoveNext()
    End Function

End Class
