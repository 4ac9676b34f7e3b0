''' <summary>
''' Stores two kinds of load as plain records: a point load F at position x, and a distributed load
''' given by two end pairs (x1, q1) and (x2, q2). The second constructor of each class copies every
''' field from an existing instance.
''' </summary>
Public Class cls_ConcentratedLoads
    Public F As Double
    Public x As Double
    Public Sub New(ByVal F As Double, ByVal x As Double)
        Me.F = F
        Me.x = x
    End Sub
    Public Sub New(ByVal ConcentratedLoad As cls_ConcentratedLoads)
        Me.F = ConcentratedLoad.F
        Me.x = ConcentratedLoad.x
    End Sub
End Class


Public Class cls_DistributedLoads
    Public q1 As Double
    Public q2 As Double
    Public x1 As Double
    Public x2 As Double
    ''' <summary>
    ''' Arguments come as position/value pairs (x1, q1, x2, q2), which is not the order in which the
    ''' fields are declared.
    ''' </summary>
    Public Sub New(ByVal x1 As Double, ByVal q1 As Double, ByVal x2 As Double, ByVal q2 As Double)
        Me.q1 = q1
        Me.x1 = x1
        Me.q2 = q2
        Me.x2 = x2
    End Sub
    Public Sub New(ByVal MyDistributedLoad As cls_DistributedLoads)
        Me.q1 = MyDistributedLoad.q1
        Me.x1 = MyDistributedLoad.x1
        Me.q2 = MyDistributedLoad.q2
        Me.x2 = MyDistributedLoad.x2
    End Sub
End Class
