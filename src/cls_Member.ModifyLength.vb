' Rescales every position stored along a member when its length changes, so that restraints and
' loads keep their relative place on the bar. Lateral restraint sections and the point and
' distributed load abscissas of each load case are all multiplied by the same ratio. Then the
' selected profiles are marked unverified and the sizing index is cleared.
Option Explicit On


Imports A3C
Partial Public Class cls_Member

    Public LateralRestraints As cls_LateralRestraints

    Public LoadCases As List(Of cls_LoadCase)    'Charges de calculs appliquées à la barre
    Public SelectedProfiles As List(Of cls_Section) 'Liste de profilés simililaires choisis pour la barre
    Public indNDCProfile As Integer 'Profilé dimensionnant

    Public Sub ModifyLength(OldLength As Double, NewLength As Double)

        Dim i As Integer
        Dim j As Integer
        Dim StretchingFactor As Double
        ' Example: old 5, new 6 gives 1.2, so a load at x = 2.5 moves to 3.0 and stays at
        ' mid-span.
        StretchingFactor = NewLength / OldLength

        ' Equal lengths leave positions and verification results untouched.
        If StretchingFactor <> 1 Then

            For i = 0 To Me.LateralRestraints.xSections.Count - 1
                Me.LateralRestraints.xSections(i).x = StretchingFactor * Me.LateralRestraints.xSections(i).x
            Next i

            For j = 0 To Me.LoadCases.Count - 1
                With Me.LoadCases(j)
                    For i = 0 To .ConcentratedLoads.Count - 1
                        .ConcentratedLoads(i).x = StretchingFactor * .ConcentratedLoads(i).x
                    Next i
                    For i = 0 To .ConcentratedLoads_zz.Count - 1
                        .ConcentratedLoads_zz(i).x = StretchingFactor * .ConcentratedLoads_zz(i).x
                    Next i
                    For i = 0 To .DistributedLoads.Count - 1
                        .DistributedLoads(i).x1 = StretchingFactor * .DistributedLoads(i).x1
                        .DistributedLoads(i).x2 = StretchingFactor * .DistributedLoads(i).x2
                    Next i
                    For i = 0 To .DistributedLoads_zz.Count - 1
                        .DistributedLoads_zz(i).x1 = StretchingFactor * .DistributedLoads_zz(i).x1
                        .DistributedLoads_zz(i).x2 = StretchingFactor * .DistributedLoads_zz(i).x2
                    Next i
                End With
            Next j

            ' Moved loads invalidate earlier checks, so every selected profile must be verified
            ' again.
            For i = 0 To Me.SelectedProfiles.Count - 1
                Me.SelectedProfiles(i).VerifiedState = Enum_VerifiedState.NoVerified
            Next i
            Me.indNDCProfile = -1
        End If

    End Sub


End Class
