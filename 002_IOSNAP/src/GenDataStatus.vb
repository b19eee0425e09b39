Imports Matrix_Lib

<Serializable()> Public Class GenDataStatus
    Implements ICloneable
    Public Enum dataStatusType
        ImputedGov
        FedStateLocal
        TotalGovernment
    End Enum
    Public Const COMPENSATION_RATE_SCALE_FACTOR As Double = 1000000.0
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Shared, so one level applies to every instance; setting it through any object changes it for
    ''' all.
    ''' </summary>
    Private Shared aggLevel As dataStatusType
    ''' <summary>
    ''' This is a temporary variable that aggLevel can take on. aggLevel must equal _tmpAggLevel in this
    ''' class before and after a client opertaion. _tmpAggLevel is used when a temporary change in the state
    ''' of the this obect is required. For example, to convert from one state to another
    ''' </summary>
    Private _tmpAgglevel As dataStatusType
    ''' <summary>
    ''' Shared with every instance, like aggLevel.
    ''' </summary>
    Private Shared FTE_Type As dataEmpStatus
    Enum dataEmpStatus
        FTE_BASED
        JOB_BASED
    End Enum
    ''' <summary>
    ''' Returns a new object. The shared level and FTE type carry over, but _tmpAgglevel starts at
    ''' ImputedGov.
    ''' </summary>
    Public Function Clone() As System.Object Implements System.ICloneable.Clone
        Dim g As New GenDataStatus
        Return g
    End Function
    ''' <summary>
    ''' Returns n copies of 1,000,000 for scaling compensation rates.
    ''' </summary>
    Public Function getCompRateScaleFactorVECTOR(ByVal n As Integer)
        Dim v As New Vector(n)
        Dim i As Integer
        For i = 0 To v.Count - 1
            v(i) = COMPENSATION_RATE_SCALE_FACTOR
        Next
        Return v
    End Function
    ''' <summary>
    ''' Resets the shared level for every instance as well as this object's temporary level.
    ''' </summary>
    Public Sub Initiate()
        aggLevel = dataStatusType.ImputedGov
        _tmpAgglevel = dataStatusType.ImputedGov
        FTE_Type = dataEmpStatus.FTE_BASED
    End Sub
    Public Function getTMP_AggLevel() As dataStatusType
        Return _tmpAgglevel
    End Function
    Public Sub setTMP_AggLevel(ByVal v1 As dataStatusType)
        _tmpAgglevel = v1
    End Sub
    Public Function getAggLevel() As dataStatusType
        Return aggLevel
    End Function
    Public Sub setAggLevel(ByVal v1 As dataStatusType)
        aggLevel = v1
    End Sub
    Public Function getFTE_Type() As dataEmpStatus
        Return FTE_Type
    End Function
    Public Sub setFTE_TYPE(ByVal v1 As dataEmpStatus)
        FTE_Type = v1
    End Sub
End Class
