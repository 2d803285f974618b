''' <summary>
''' Typed list of Equipment built on ItemsList. Fill turns each DataTable row into an Equipment and
''' appends it. Callers then index it with Item, or walk it with MoveNext followed by Current over
''' the base class's shared enumerator.
''' </summary>
Public Class EquipmentList
    Inherits ItemsList

    Public Sub New()

        MyBase.New()

    End Sub

    Public Sub Add(ByVal equipmentX As Equipment)
        AddItem(equipmentX)
    End Sub

    Public Sub Remove(ByVal iIndex As Integer)
        RemoveItem(iIndex)
    End Sub

    ''' <summary>
    ''' Resets the shared enumerator so the next MoveNext lands on index 0. Existing items are not
    ''' cleared, so a second Fill appends after them. Any exception is replaced by error
    ''' vbObjectError + 513, and rows added before the failing one stay in the list.
    ''' </summary>
    Public Overrides Sub Fill(ByVal dtDataTable As DataTable)

        Dim drDataRow As DataRow

        m_objEnumerator.Reset()

        Try
            Dim thisEquipment As Equipment
            For Each drDataRow In dtDataTable.Rows
                thisEquipment = New Equipment
                With thisEquipment
                    .EquipmentID = DBTools.IntNullCheck(drDataRow, "EquipmentId")
                    .PoolId = DBTools.IntNullCheck(drDataRow, "PoolId")
                    ' The Type column is read as a string and mapped by
                    ' EquipmentTypeConversion.StringToType. Brand, Model and Notes pass through
                    ' DBTools.QuotesFromDB, while the numeric and date columns do not.
                    .Type = EquipmentTypeConversion.StringToType(DBTools.StrNullCheck(drDataRow, "Type"))
                    .Brand = DBTools.QuotesFromDB(DBTools.StrNullCheck(drDataRow, "Brand"))
                    .Model = DBTools.QuotesFromDB(DBTools.StrNullCheck(drDataRow, "Model"))
                    .SaltLevel = DBTools.SngNullCheck(drDataRow, "SaltLevel")
                    .DateNew = DBTools.DateNullCheck(drDataRow, "DateNew")
                    .Notes = DBTools.QuotesFromDB(DBTools.StrNullCheck(drDataRow, "Notes"))
                End With

                AddItem(thisEquipment)
            Next
        Catch excErr As Exception
            Err.Raise(vbObjectError + 513, excErr.Source, "Error Filling Equipment List")
        End Try

    End Sub

    Public ReadOnly Property Current() As Equipment
        Get
            Return CType(m_objEnumerator.Current, Equipment)
        End Get
    End Property

    Default Public Shadows ReadOnly Property Item(ByVal iIndex As Integer) As Equipment
        Get
            Return CType(ItemAsObject(iIndex), Equipment)
        End Get
    End Property

    Public Function MoveNext() As Boolean
        Return m_objEnumerator.MoveNext()
    End Function

End Class
