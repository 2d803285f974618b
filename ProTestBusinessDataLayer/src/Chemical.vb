''' <summary>
''' Chemical Fields and methods
''' </summary>
Public Class Chemical

#Region "Declarations"
    Private m_iChemicalID As Integer
    Private m_iPoolId As Integer
    Private m_ctType As ChemicalType
    Private m_sDescription As String
    Private m_crcRateCoverage As ChemicalRateCoverage
    Private m_crRate As ChemicalRate
    Private m_sngDosage As Single
    Private m_cuUnits As ChemicalUnit
    Private m_dtDosageDueDate As Date
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Default Constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

    End Sub
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Stores new information in the database
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PersistAsNew()
        Dim objChemicalGateway As New ChemicalGateway(True)
        objChemicalGateway.SaveNewChemical(Me)
        objChemicalGateway = Nothing
    End Sub
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Chemical identity number
    ''' </summary>
    Public Property ChemicalID() As Integer
        Get
            Return m_iChemicalID
        End Get
        Set(ByVal Value As Integer)
            m_iChemicalID = Value
        End Set
    End Property

    ''' <summary>
    ''' The Id of the pool this chemical has been added to
    ''' </summary>
    Public Property PoolId() As Integer
        Get
            Return m_iPoolId
        End Get
        Set(ByVal Value As Integer)
            m_iPoolId = Value
        End Set
    End Property

    ''' <summary>
    ''' The Type of Chemical
    ''' </summary>
    Public Property Type() As ChemicalType
        Get
            Return m_ctType
        End Get
        Set(ByVal Value As ChemicalType)
            m_ctType = Value
        End Set
    End Property

    ''' <summary>
    ''' This chemicals description(ie. Brand)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Description() As String
        Get
            Return m_sDescription
        End Get
        Set(ByVal Value As String)
            m_sDescription = Value
        End Set
    End Property

    ''' <summary>
    ''' The distance Rate type which the amount of chemical is determined from
    ''' </summary>
    Public Property Rate() As ChemicalRate
        Get
            Return m_crRate
        End Get
        Set(ByVal Value As ChemicalRate)
            m_crRate = Value
        End Set
    End Property

    ''' <summary>
    ''' The amount of chemical required per rate unit
    ''' </summary>
    Public Property RateCoverage() As ChemicalRateCoverage
        Get
            Return m_crcRateCoverage
        End Get
        Set(ByVal Value As ChemicalRateCoverage)
            m_crcRateCoverage = Value
        End Set
    End Property

    ''' <summary>
    ''' Amount dosage to be used for the present size of pool
    ''' </summary>
    Public Property Dosage() As Single
        Get
            Return m_sngDosage
        End Get
        Set(ByVal Value As Single)
            m_sngDosage = Value
        End Set
    End Property

    ''' <summary>
    ''' Type of unit associated with the amount of dosage required
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Units() As ChemicalUnit
        Get
            Return m_cuUnits
        End Get
        Set(ByVal Value As ChemicalUnit)
            m_cuUnits = Value
        End Set
    End Property

    ''' <summary>
    ''' Date the next dosage needs to be applied
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DosageDueDate() As Date
        Get
            Return m_dtDosageDueDate
        End Get
        Set(ByVal Value As Date)
            m_dtDosageDueDate = Value
        End Set
    End Property
#End Region

End Class

#Region " Chemical List Class Declaration "
''' <summary>
''' List of Chemicals
''' </summary>
Public Class ChemicalList
    Inherits ItemsList

#Region "Constructors"
    ''' <summary>
    ''' Default constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

    End Sub
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Adds a chemical to the current filtered list
    ''' </summary>
    ''' <param name="chemicalX">Chemical to be added</param>
    ''' <remarks></remarks>
    Public Overloads Sub Add(ByVal chemicalX As Chemical)
        AddItem(chemicalX)
    End Sub

    ''' <summary>
    ''' Removes an chemicalX from the list at the index passed
    ''' </summary>
    ''' <param name="iIndex"></param>
    ''' <remarks></remarks>
    Public Overloads Sub Remove(ByVal iIndex As Integer)
        MyBase.RemoveItem(iIndex)
    End Sub

    ''' <summary>
    ''' Fills the list with the data from the passed datatable
    ''' </summary>
    ''' <param name="dtDataTable">Datatable to be used to create list from</param>
    ''' <remarks></remarks>
    Public Overrides Sub Fill(ByVal dtDataTable As DataTable)
        m_objEnumerator.Reset()
        Dim chemicalX As Chemical
        Dim drDataRow As DataRow

        'Code
        Try
            'Process Data from each Row into this collection
            For Each drDataRow In dtDataTable.Rows
                chemicalX = New Chemical

                'get updated field details
                With chemicalX
                    .ChemicalID = DBTools.IntNullCheck(drDataRow, "ChemicalId")
                    .PoolId = DBTools.IntNullCheck(drDataRow, "PoolId")
                    .Type = ChemicalTypeConversion.StringToType(DBTools.StrNullCheck(drDataRow, "Type"))
                    .Description = DBTools.QuotesFromDB(DBTools.StrNullCheck(drDataRow, "Description"))
                    .Rate = ChemicalRateConversion.StringToType(DBTools.StrNullCheck(drDataRow, "Rate"))
                    .RateCoverage = ChemicalRateCoverageConversion.StringToType(DBTools.StrNullCheck(drDataRow, "RateCoverage"))
                    .Dosage = DBTools.SngNullCheck(drDataRow, "Dosage")
                    .Units = ChemicalUnitConversion.StringToType(DBTools.StrNullCheck(drDataRow, "Units"))
                    .DosageDueDate = DBTools.DateNullCheck(drDataRow, "DosageDueDate")
                End With

                'Add to List
                AddItem(chemicalX)
            Next

        Catch Ex As Exception
            Err.Raise(-2147220991, Ex.Source, "Error Filling Chemical List")
        End Try

    End Sub

    ''' <summary>
    ''' Provides access to the Chemical object of the current list
    ''' </summary>
    ''' <value></value>
    ''' <returns>Chemical object for the current record</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Current() As Chemical
        Get
            Return CType(m_objEnumerator.Current, Chemical)
        End Get
    End Property

    ''' <summary>
    ''' Provides access to the Chemical object at the index precified
    ''' </summary>
    ''' <param name="iIndex"></param>
    ''' <value></value>
    ''' <returns>Chemical object at the passed index</returns>
    ''' <remarks></remarks>
    Default Public Overloads ReadOnly Property Item(ByVal iIndex As Integer) As Chemical
        Get
            Return CType(MyBase.ItemAsObject(iIndex), Chemical)
        End Get
    End Property

    ''' <summary>
    ''' Moves the enumerator to the next chemical in the list and returns true if successful
    ''' </summary>
    ''' <returns>
    ''' True if successfully moved onto the next chemical in the list
    ''' </returns>
    ''' <remarks></remarks>
    Public Overloads Function MoveNext() As Boolean
        Return m_objEnumerator.MoveNext()
    End Function
#End Region

End Class
#End Region
