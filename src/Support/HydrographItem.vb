' Holds one hydrograph point, a time and a flow value set in the constructor and read-only
' afterwards; note the constructor takes time before flow.
Namespace Support
Public Class HydrographItem
    Dim m_flowInCfs As Double
    Dim m_timeInMin As Double

    Public Sub New(ByVal timeInMinute As Double, ByVal flowInCfs As Double)
        m_timeInMin = timeInMinute
        m_flowInCfs = flowInCfs
    End Sub

    Public ReadOnly Property FlowInCfs() As Double
        Get
            Return m_flowInCfs
        End Get
    End Property

    Public ReadOnly Property TimeInMin() As Double
        Get
            Return m_timeInMin
        End Get
    End Property
End Class
End Namespace
