Imports Haestad.Domain
Imports Haestad.Domain.ModelingObjects.Dynamic

Namespace Support
''' <summary>
''' Joins the form to the model: opens the model file and hands out its data source and domain
''' data set, both Nothing until a model is open.
''' </summary>
Public Class HydraulicModel
    Dim m_dataSource As DynamicDataSource

    ''' <summary>
    ''' False when the file is no model or can't be read, and then no model is open.
    ''' </summary>
    Public Function Open(ByVal fileName As String) As Boolean
        Dim dataSource As New DynamicDataSource()
        Try
            If Not dataSource.Open(fileName) Then
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
        m_dataSource = dataSource
        Return True
    End Function

    Public ReadOnly Property DataSource() As DynamicDataSource
        Get
            Return m_dataSource
        End Get
    End Property

    Public ReadOnly Property DomainDataSet() As IDomainDataSet
        Get
            Return m_dataSource
        End Get
    End Property
End Class
End Namespace
