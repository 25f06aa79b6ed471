' Stand-in for the model's host modelling API, which can't be had here: only the types and members
' that the importer calls, in the namespaces that it imports.

Namespace Haestad.Support.Support
    ''' <summary>The IDs that a search found.</summary>
    Public Class HmIDCollection
        Inherits List(Of Integer)
    End Class
End Namespace

Namespace Haestad.Support.Units
    Public Class UnitConversionManager
        Public Enum UnitIndex
            Duration__min
            FlowRate__cfs
        End Enum
    End Class

    ''' <summary>The unit that values are given in. This stand-in keeps it and stores values as given.</summary>
    Public Interface IUnitizedField
        Property WorkingUnitIndex() As UnitConversionManager.UnitIndex
    End Interface
End Namespace

Namespace Haestad.Domain
    Public Interface IField
        Function GetValue(ByVal id As Integer) As Object
    End Interface

    Public Interface IEditField
        Inherits IField
        Sub SetValue(ByVal id As Integer, ByVal value As Object)
    End Interface

    Public Interface IDomainElementManager
        Function DomainElementField(ByVal name As String, ByVal secondName As String) As IField
    End Interface

    Public Interface IDomainDataSet
        Function DomainElementTypeID(ByVal id As Integer) As Integer
        Function DomainElementManager(ByVal typeID As Integer) As IDomainElementManager
    End Interface

    Public Interface IDomainDataSetSearch
        Function GetDomainElementIDsForLabel(ByVal label As String, ByVal searchOption As Boolean) As Haestad.Support.Support.HmIDCollection
    End Interface
End Namespace

Namespace Haestad.Domain.StormSewer
    ''' <summary>A node's inflow rows. GetValue and SetValue take a node ID and an inflow list manager.</summary>
    Public Interface IInflowListCollectionField
        Inherits IEditField
        Function GetHydrographFieldFor(ByVal node As Integer, ByVal hydrographIndex As Integer) As IEditField
    End Interface

    ''' <summary>The time and flow rows of one hydrograph. GetValue and SetValue take a node ID.</summary>
    Public Interface IInflowHydrographListCollectionField
        Inherits IEditField
    End Interface

    Public Interface IInflowListCollectionFieldListManager
        Function Add() As Integer
        Function Field(ByVal name As String) As IField
    End Interface

    Public Interface IInflowHydrographListCollectionFieldListManager
        Function Add() As Integer
        Function Field(ByVal name As String) As IField
    End Interface
End Namespace
