' Stand-in for the model's host modelling API, which can't be had here: the model is a plain text
' file, one record a line:
'   Node,<id>,<label>
'   Inflow,<node id>,<inflow type>,<hydrograph index>
'   Point,<node id>,<hydrograph index>,<time>,<flow>
Imports System.Globalization
Imports System.IO
Imports Haestad.Domain
Imports Haestad.Domain.StormSewer
Imports Haestad.Support.Support
Imports Haestad.Support.Units

Namespace Haestad.Domain.ModelingObjects.Dynamic
    ''' <summary>
    ''' The open model: its nodes and their inflow and hydrograph rows. Every element is a node.
    ''' </summary>
    Public Class DynamicDataSource
        Implements IDomainDataSet, IDomainDataSetSearch, IDomainElementManager

        Private Const NodeTypeID As Integer = 1
        Private m_fileName As String
        Private m_labels As New Dictionary(Of Integer, String)
        ' The rows of each list, keyed by the start of their lines: "Inflow,<node id>" or
        ' "Point,<node id>,<hydrograph index>".
        Private m_lists As New Dictionary(Of String, List(Of Object()))

        ''' <summary>False when a line is not one of the three records.</summary>
        Public Function Open(ByVal fileName As String) As Boolean
            For Each line As String In File.ReadAllLines(fileName)
                Dim fields As String() = line.Split(","c)
                Dim id As Integer
                If line.Length = 0 Then
                    Continue For
                ElseIf fields.Length < 3 OrElse Not Integer.TryParse(fields(1), id) Then
                    Return False
                ElseIf fields(0) = "Node" AndAlso fields.Length = 3 Then
                    m_labels(id) = fields(2)
                ElseIf (fields(0) = "Inflow" AndAlso fields.Length = 4) OrElse (fields(0) = "Point" AndAlso fields.Length = 5) Then
                    Dim key As String = String.Join(",", fields, 0, fields.Length - 2)
                    If Not m_lists.ContainsKey(key) Then
                        m_lists(key) = New List(Of Object())
                    End If
                    m_lists(key).Add(New Object() {fields(fields.Length - 2), fields(fields.Length - 1)})
                Else
                    Return False
                End If
            Next
            m_fileName = fileName
            Return True
        End Function

        ''' <summary>Writes the model back to the file it was opened from.</summary>
        Public Sub Close()
            Dim lines As New List(Of String)
            For Each node As KeyValuePair(Of Integer, String) In m_labels
                lines.Add("Node," & node.Key & "," & node.Value)
            Next
            For Each list As KeyValuePair(Of String, List(Of Object())) In m_lists
                For Each row As Object() In list.Value
                    lines.Add(list.Key & "," & Convert.ToString(row(0), CultureInfo.InvariantCulture) & "," & Convert.ToString(row(1), CultureInfo.InvariantCulture))
                Next
            Next
            File.WriteAllLines(m_fileName, lines)
        End Sub

        Public Function DomainElementTypeID(ByVal id As Integer) As Integer Implements IDomainDataSet.DomainElementTypeID
            Return NodeTypeID
        End Function

        Public Function DomainElementManager(ByVal typeID As Integer) As IDomainElementManager Implements IDomainDataSet.DomainElementManager
            Return Me
        End Function

        Public Function GetDomainElementIDsForLabel(ByVal label As String, ByVal searchOption As Boolean) As HmIDCollection Implements IDomainDataSetSearch.GetDomainElementIDsForLabel
            Dim ids As New HmIDCollection
            For Each node As KeyValuePair(Of Integer, String) In m_labels
                If node.Value = label Then
                    ids.Add(node.Key)
                End If
            Next
            Return ids
        End Function

        ''' <summary>Nodes have one field, "InflowList"; any other name throws.</summary>
        Public Function DomainElementField(ByVal name As String, ByVal secondName As String) As IField Implements IDomainElementManager.DomainElementField
            If name <> "InflowList" Then
                Throw New ArgumentException("No field " & name)
            End If
            Return New ListField(m_lists, "Inflow,{0}", New String() {"InflowType", "HydrographLoadType_HydrographIndex"})
        End Function
    End Class

    ''' <summary>
    ''' A list of rows on each node. GetValue hands out a copy of a node's rows, SetValue stores one
    ''' back.
    ''' </summary>
    Friend Class ListField
        Implements IInflowListCollectionField, IInflowHydrographListCollectionField

        Private m_lists As Dictionary(Of String, List(Of Object()))
        Private m_keyFormat As String
        Private m_columns As String()

        Public Sub New(ByVal lists As Dictionary(Of String, List(Of Object())), ByVal keyFormat As String, ByVal columns As String())
            m_lists = lists
            m_keyFormat = keyFormat
            m_columns = columns
        End Sub

        Public Function GetValue(ByVal id As Integer) As Object Implements IField.GetValue
            Dim rows As List(Of Object()) = Nothing
            If Not m_lists.TryGetValue(String.Format(m_keyFormat, id), rows) Then
                rows = New List(Of Object())
            End If
            Return New ListManager(rows.ConvertAll(Function(row) CType(row.Clone(), Object())), m_columns)
        End Function

        Public Sub SetValue(ByVal id As Integer, ByVal value As Object) Implements IEditField.SetValue
            m_lists(String.Format(m_keyFormat, id)) = CType(value, ListManager).Rows
        End Sub

        Public Function GetHydrographFieldFor(ByVal node As Integer, ByVal hydrographIndex As Integer) As IEditField Implements IInflowListCollectionField.GetHydrographFieldFor
            Return New ListField(m_lists, "Point,{0}," & hydrographIndex, New String() {"InflowHydrographList_HydrographTime", "InflowHydrographList_HydrographFlow"})
        End Function
    End Class

    Friend Class ListManager
        Implements IInflowListCollectionFieldListManager, IInflowHydrographListCollectionFieldListManager

        Friend Rows As List(Of Object())
        Private m_columns As String()

        Public Sub New(ByVal rows As List(Of Object()), ByVal columns As String())
            Me.Rows = rows
            m_columns = columns
        End Sub

        ''' <summary>Adds an empty row. An inflow row gets the next free hydrograph index of its node.</summary>
        Public Function Add() As Integer Implements IInflowListCollectionFieldListManager.Add, IInflowHydrographListCollectionFieldListManager.Add
            Dim row(m_columns.Length - 1) As Object
            Dim indexColumn As Integer = Array.IndexOf(m_columns, "HydrographLoadType_HydrographIndex")
            If indexColumn >= 0 Then
                row(indexColumn) = 1
                For Each other As Object() In Rows
                    row(indexColumn) = Math.Max(CInt(row(indexColumn)), CInt(other(indexColumn)) + 1)
                Next
            End If
            Rows.Add(row)
            Return Rows.Count - 1
        End Function

        Public Function Field(ByVal name As String) As IField Implements IInflowListCollectionFieldListManager.Field, IInflowHydrographListCollectionFieldListManager.Field
            Dim column As Integer = Array.IndexOf(m_columns, name)
            If column < 0 Then
                Throw New ArgumentException("No field " & name)
            End If
            Return New ColumnField(Rows, column)
        End Function
    End Class

    ''' <summary>One column of a list manager's rows; GetValue and SetValue take a row number.</summary>
    Friend Class ColumnField
        Implements IEditField, IUnitizedField

        Private m_rows As List(Of Object())
        Private m_column As Integer

        Public Sub New(ByVal rows As List(Of Object()), ByVal column As Integer)
            m_rows = rows
            m_column = column
        End Sub

        Public Property WorkingUnitIndex() As UnitConversionManager.UnitIndex Implements IUnitizedField.WorkingUnitIndex

        Public Function GetValue(ByVal row As Integer) As Object Implements IField.GetValue
            Return m_rows(row)(m_column)
        End Function

        Public Sub SetValue(ByVal row As Integer, ByVal value As Object) Implements IEditField.SetValue
            m_rows(row)(m_column) = value
        End Sub
    End Class
End Namespace
