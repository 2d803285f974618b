''' <summary>
''' Typed ItemsList of WaterTest records. Fill turns each DataTable row into a WaterTest, rounding
''' some readings. Callers read the tests by index, or step through them with MoveNext and Current
''' over the base's shared enumerator.
''' </summary>
Public Class WaterTestList
    Inherits ItemsList

    Public Sub New()

        MyBase.New()

    End Sub

    Public Sub Add(ByVal watertestX As WaterTest)
        AddItem(watertestX)
    End Sub

    Public Sub Remove(ByVal iIndex As Integer)
        RemoveItem(iIndex)
    End Sub

    ''' <summary>
    ''' Resets the shared enumerator and appends without clearing earlier items. Any exception is
    ''' replaced by error vbObjectError + 513 carrying the original Source, and tests added before
    ''' the failure stay.
    ''' </summary>
    Public Overrides Sub Fill(ByVal dtDataTable As DataTable)

        Dim drDataRow As DataRow

        m_objEnumerator.Reset()

        Try
            Dim thisWaterTest As WaterTest
            For Each drDataRow In dtDataTable.Rows
                thisWaterTest = New WaterTest
                With thisWaterTest
                    .TestID = DBTools.IntNullCheck(drDataRow, "TestId")
                    .PoolId = DBTools.IntNullCheck(drDataRow, "PoolId")
                    .TestDate = DBTools.DateNullCheck(drDataRow, "TestDate")
                    .WaterAppearance = TestWaterAppearanceConversion.StringToType(DBTools.StrNullCheck(drDataRow, "WaterAppearance"))
                    ' Math.Round takes the Single as a Double, rounds midpoints to even, and the
                    ' result goes back into a Single, so 7.46 gives 7.5.
                    .pH = Math.Round(DBTools.SngNullCheck(drDataRow, "pH"), 1)
                    .Sanitiser1 = Math.Round(DBTools.SngNullCheck(drDataRow, "Sanitiser1"), 1)
                    .Sanitiser2 = Math.Round(DBTools.SngNullCheck(drDataRow, "Sanitiser2"), 1)
                    .Stabiliser = DBTools.IntNullCheck(drDataRow, "Stabiliser")
                    .TotalAlkalinity = DBTools.IntNullCheck(drDataRow, "TotalAlkalinity")
                    .CalciumHardness = DBTools.IntNullCheck(drDataRow, "CalciumHardness")
                    ' The salt level keeps two decimals, so 3.456 gives 3.46. The Stabiliser,
                    ' TotalAlkalinity and CalciumHardness columns are read as integers with no
                    ' rounding.
                    .SaltLevel = Math.Round(DBTools.SngNullCheck(drDataRow, "SaltLevel"), 2)
                    .Notes = DBTools.QuotesFromDB(DBTools.StrNullCheck(drDataRow, "Notes"))
                    .TestType = WaterTestTypeConversion.StringToType(DBTools.StrNullCheck(drDataRow, "TestType"))
                    .SanitiserType = PoolSanitiserTypeConversion.StringToType(DBTools.StrNullCheck(drDataRow, "SanitiserType"))
                End With

                AddItem(thisWaterTest)
            Next
        Catch excErr As Exception
            Err.Raise(vbObjectError + 513, excErr.Source, "Error Filling Water Test List")
        End Try
    End Sub

    ''' <summary>
    ''' Returns Nothing before the first MoveNext and after it returns False, because the base
    ''' enumerator yields Nothing outside the list.
    ''' </summary>
    Public ReadOnly Property Current() As WaterTest
        Get
            Return CType(m_objEnumerator.Current, WaterTest)
        End Get
    End Property

    Default Public Shadows ReadOnly Property Item(ByVal iIndex As Integer) As WaterTest
        Get
            Return CType(ItemAsObject(iIndex), WaterTest)
        End Get
    End Property

    Public Function MoveNext() As Boolean
        Return m_objEnumerator.MoveNext()
    End Function

End Class
