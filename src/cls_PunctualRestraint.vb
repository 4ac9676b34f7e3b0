''' <summary>
''' Records one point restraint: its position x and which flanges it restrains. The second
''' constructor copies both values from another instance.
''' </summary>
Public Class cls_PunctualRestraint
    Public x As Double
    Public RestrainedFlanges As enu_RestrainedFlanges

    Public Sub New(ByVal Myx As Double, ByVal MyRestrainedFlanges As enu_RestrainedFlanges)
        x = Myx
        RestrainedFlanges = MyRestrainedFlanges
    End Sub
    Public Sub New(ByVal MyPunctualRestraint As cls_PunctualRestraint)
        With MyPunctualRestraint
            x = .x
            RestrainedFlanges = .RestrainedFlanges
        End With

    End Sub

End Class
