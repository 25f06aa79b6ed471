' Holds an integer index, set once in the constructor, and an ordered list of HydrographItem
' points, and exposes them as an ICollection. Points stay in the order Add is called, with no
' sorting, null or duplicate check, and both enumerators walk that same list.
' HydrographCollector.Element looks a hydrograph up by this index.
Namespace Support
Public Class Hydrograph
    Implements ICollection(Of HydrographItem)

    Dim m_index As Integer
    ''' <summary>
    ''' Protected so derived classes can reach the list directly; this class assigns it only in the
    ''' constructor, so here it is never Nothing.
    ''' </summary>
    Protected m_hydrographItems As List(Of HydrographItem)

    Public Sub New(ByVal index As Integer)
        m_index = index
        m_hydrographItems = New List(Of HydrographItem)
    End Sub


    Public ReadOnly Property Index() As Integer
        Get
            Return m_index
        End Get
    End Property


    ''' <summary>
    ''' Returns the live list rather than a copy, so changes made through it show up in Count,
    ''' Contains and enumeration.
    ''' </summary>
    Public ReadOnly Property HydrographItems() As List(Of HydrographItem)
        Get
            Return m_hydrographItems
        End Get
    End Property

    Public Sub Add(ByVal item As HydrographItem) Implements System.Collections.Generic.ICollection(Of HydrographItem).Add
        m_hydrographItems.Add(item)
    End Sub

    Public Sub Clear() Implements System.Collections.Generic.ICollection(Of HydrographItem).Clear
        m_hydrographItems.Clear()
    End Sub

    Public Function Contains(ByVal item As HydrographItem) As Boolean Implements System.Collections.Generic.ICollection(Of HydrographItem).Contains
        Return m_hydrographItems.Contains(item)
    End Function

    Public Sub CopyTo(ByVal array() As HydrographItem, ByVal arrayIndex As Integer) Implements System.Collections.Generic.ICollection(Of HydrographItem).CopyTo
        ' Copying to an array throws, so callers need HydrographItems or enumeration to get the
        ' points out.
        Throw New Exception("Not Supported")
    End Sub

    Public ReadOnly Property Count() As Integer Implements System.Collections.Generic.ICollection(Of HydrographItem).Count
        Get
            Return m_hydrographItems.Count
        End Get
    End Property

    Public ReadOnly Property IsReadOnly() As Boolean Implements System.Collections.Generic.ICollection(Of HydrographItem).IsReadOnly
        Get
            Return False
        End Get
    End Property

    Public Function Remove(ByVal item As HydrographItem) As Boolean Implements System.Collections.Generic.ICollection(Of HydrographItem).Remove
        ' Removing a single point throws; Clear is the only member here that drops points.
        Throw New Exception("Not Supported")
    End Function

    Public Function GetEnumerator() As IEnumerator(Of HydrographItem) Implements System.Collections.Generic.IEnumerable(Of HydrographItem).GetEnumerator
        Return m_hydrographItems.GetEnumerator
    End Function

    Function GetEnumerator1() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return m_hydrographItems.GetEnumerator
    End Function
End Class
End Namespace
