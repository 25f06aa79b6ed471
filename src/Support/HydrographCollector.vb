' Groups Hydrograph objects under a text label fixed at construction and exposes them as an
' ICollection. Hydrographs are appended in Add order with no check on their Index values, and
' Element finds one by that index with a linear scan. Single removal and copying to an array
' throw, so the group only shrinks through Clear.
Namespace Support
Public Class HydrographCollector
    Implements ICollection(Of Hydrograph)

    Dim m_hydrographs As List(Of Hydrograph)
    Dim m_label As String

    Public Sub New(ByVal label As String)
        m_label = label
        m_hydrographs = New List(Of Hydrograph)
    End Sub

    ''' <summary>
    ''' Scans in insertion order and returns the first hydrograph whose Index matches, or Nothing if
    ''' none does; for example, after adding hydrographs with indexes 3, 5 and 3, Element(3) returns
    ''' the first one added and the second cannot be reached this way.
    ''' </summary>
    Public Function Element(ByVal index As Integer) As Hydrograph
        For Each hy As Hydrograph In m_hydrographs
            If hy.Index = index Then
                Return hy
            End If
        Next
        Return Nothing
    End Function

    Public ReadOnly Property Label() As String
        Get
            Return m_label
        End Get
    End Property

    ''' <summary>
    ''' Hands out the live inner list, so additions through it are visible to Element, Count and
    ''' enumeration.
    ''' </summary>
    Public ReadOnly Property Hydrographs() As List(Of Hydrograph)
        Get
            Return m_hydrographs
        End Get
    End Property


    Public Sub Add(ByVal item As Hydrograph) Implements System.Collections.Generic.ICollection(Of Hydrograph).Add
        m_hydrographs.Add(item)
    End Sub

    Public Sub Clear() Implements System.Collections.Generic.ICollection(Of Hydrograph).Clear
        m_hydrographs.Clear()
    End Sub

    Public Function Contains(ByVal item As Hydrograph) As Boolean Implements System.Collections.Generic.ICollection(Of Hydrograph).Contains
        Return m_hydrographs.Contains(item)
    End Function

    Public Sub CopyTo(ByVal array() As Hydrograph, ByVal arrayIndex As Integer) Implements System.Collections.Generic.ICollection(Of Hydrograph).CopyTo
        Throw New Exception("Not Supported")
    End Sub

    Public ReadOnly Property Count() As Integer Implements System.Collections.Generic.ICollection(Of Hydrograph).Count
        Get
            Return m_hydrographs.Count
        End Get
    End Property

    Public ReadOnly Property IsReadOnly() As Boolean Implements System.Collections.Generic.ICollection(Of Hydrograph).IsReadOnly
        Get
            Return False
        End Get
    End Property

    Public Function Remove(ByVal item As Hydrograph) As Boolean Implements System.Collections.Generic.ICollection(Of Hydrograph).Remove
        Throw New Exception("Not Supported")
    End Function

    Public Function GetEnumerator() As IEnumerator(Of Hydrograph) Implements System.Collections.Generic.IEnumerable(Of Hydrograph).GetEnumerator
        Return m_hydrographs.GetEnumerator
    End Function

    Function GetEnumerator1() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return m_hydrographs.GetEnumerator
    End Function
End Class
End Namespace
