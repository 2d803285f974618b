''' <summary>
''' Base for the typed lists. It keeps items in a private ArrayList and supplies one shared
''' enumerator that subclasses reset in Fill and step through in their own MoveNext and Current. For
''' Each gets a fresh, independent enumerator instead. Subclasses build typed Add, Remove, Item and
''' Fill on the protected AddItem, RemoveItem and ItemAsObject.
''' </summary>
Public MustInherit Class ItemsList
    Implements IEnumerable

    Private Class ItemEnumerator
        Implements IEnumerator

        Private m_ItemsListRef As ItemsList
        Private m_Location As Integer

        Public Sub New(ByRef ItemsListRef As ItemsList)
            m_ItemsListRef = ItemsListRef
            m_Location = -1
        End Sub

        Public Sub Reset() Implements IEnumerator.Reset
            m_Location = -1
        End Sub

        ''' <summary>
        ''' Steps first and checks afterwards. From -1 the first call moves to 0, so with two items
        ''' the calls return True, True, then False with the position at 2.
        ''' </summary>
        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            m_Location += 1
            Return m_Location <= m_ItemsListRef.m_alListOfItems.Count - 1
        End Function

        Public ReadOnly Property Current() As Object Implements IEnumerator.Current
            Get
                ' Before the first MoveNext or past the end this yields Nothing instead of
                ' throwing, so a typed Current then returns Nothing.
                If m_Location < 0 Or m_Location >= m_ItemsListRef.m_alListOfItems.Count Then
                    Return Nothing
                Else
                    Return m_ItemsListRef.m_alListOfItems.Item(m_Location)
                End If
            End Get
        End Property

    End Class

    Private m_alListOfItems As New ArrayList()
    ''' <summary>
    ''' The one enumerator that a typed list's own Fill, MoveNext and Current reset, step and read.
    ''' </summary>
    Protected ReadOnly m_objEnumerator As IEnumerator = New ItemEnumerator(Me)

    Public Sub New()
    End Sub

    Public Function Count() As Integer

        Count = m_alListOfItems.Count

    End Function

    ''' <summary>
    ''' Each subclass maps DataTable columns to its own item type here.
    ''' </summary>
    Public MustOverride Sub Fill(ByVal dtDataTable As DataTable)

    Protected Sub AddItem(ByVal itemX As Object)
        m_alListOfItems.Add(itemX)
    End Sub

    Protected Sub RemoveItem(ByVal iIndex As Integer)
        m_alListOfItems.RemoveAt(iIndex)
    End Sub

    Default Protected Property ItemAsObject(ByVal iIndex As Integer) As Object
        Get
            Return m_alListOfItems.Item(iIndex)
        End Get
        Set(ByVal Value As Object)
            m_alListOfItems.Item(iIndex) = Value
        End Set
    End Property

    ''' <summary>
    ''' Each call builds a separate enumerator starting at -1, so a For Each over the list does not
    ''' move m_objEnumerator.
    ''' </summary>
    Protected Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return New ItemEnumerator(Me)
    End Function

End Class
