' Validates the load entry form by reading the Tag of each input control: a control whose Tag is
' not empty counts as a flagged entry, and CheckDataAllOK returns True only when none is flagged.
' The load case grid is checked across all load cases, while the load grids and text boxes are
' checked only for the load case at indLoadCaseEnCours. Z-Z grids and boxes are skipped for steel
' elements. Pressing Escape closes the form.
Option Explicit On
Imports System.Math

Partial Public Class frm_Loads
    Inherits System.Windows.Forms.Form


#Region " Variables "

    Private Enum Enum_MouseEvens
        [Null]
        MouseDown
    End Enum

#End Region


#Region "DataCheck"


    ''' <summary>
    ''' Closes the form when Escape reaches the form's own KeyPress event.
    ''' </summary>
    Private Sub frm_Loads_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(Keys.Escape) Then Me.Close()
    End Sub


    '---------------------------------------------------------------------------
    'Vérifie si toutes les cellules non manquantes sont remplies
    '----------------------------------------------------------------------------
    Private Function CheckDataAllOK() As Boolean
        ' Starts True and is only ever set to False, so after the first flagged entry each later
        ' section is skipped by its If Ok test.
        Dim Ok As Boolean = True
        Dim ic, il As Integer

        'Cas de charge
        '--------------------------------------------------------------------------------
        For il = 2 To MyMember.LoadCases.Count
            ' Rows run from 2 to the load case count, and column 2 is never tested; with 3 load
            ' cases the cells checked are rows 2 and 3 at columns 1, 3, 4 and 5. Exit For leaves
            ' only this column loop, so later rows are still visited, but Ok stays False.
            For ic = 1 To 5
                If ic <> 2 And tpanel_LoadCases.GetControlFromPosition(ic, il).Tag <> String.Empty Then
                    Ok = False
                    Exit For
                End If
            Next
        Next

        'Charges ponctuelles
        '--------------------------------------------------------------------------------
        If Ok Then
            ' Rows 1 through the number of concentrated loads in the current load case are tested
            ' in columns 1 and 2; the Not Ok test after the column loop stops at the first flagged
            ' row.
            For il = 1 To MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads.Count
                For ic = 1 To 2
                    If tpanel_ConcentratedLoads.GetControlFromPosition(ic, il).Tag <> String.Empty Then
                        Ok = False
                        Exit For
                    End If
                Next
                If Not Ok Then Exit For
            Next
        End If

        'Charges réparties
        '--------------------------------------------------------------------------------
        If Ok Then
            ' Same row and column scheme as the concentrated loads, applied to the distributed
            ' load grid.
            For il = 1 To MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads.Count
                For ic = 1 To 2
                    If tpanel_DistributedLoads.GetControlFromPosition(ic, il).Tag <> String.Empty Then
                        Ok = False
                        Exit For
                    End If
                Next
                If Not Ok Then Exit For
            Next
        End If

        'Effort axial, moments d'extrémité, charge surfacique
        '--------------------------------------------------------------------------------
        If Ok Then
            ' All four boxes must have an empty Tag; And evaluates every operand, so each Tag is
            ' read.
            Ok = txt_AxialForce_Force.Tag = String.Empty And txt_EndMoments_Left.Tag = String.Empty And
                   txt_EndMoments_Right.Tag = String.Empty And txt_SurfaceLoad_Load.Tag = String.Empty
        End If

        'Charges ponctuelles (Z-Z)
        '--------------------------------------------------------------------------------
        If Ok AndAlso MyMember.ElementType <> Enum_ElementTypes.Steel Then
            ' Runs only for non-steel elements, with the same row and column scheme as the other
            ' grids.
            For il = 1 To MyMember.LoadCases(indLoadCaseEnCours).ConcentratedLoads_zz.Count
                For ic = 1 To 2
                    If tpanel_ConcentratedLoads_zz.GetControlFromPosition(ic, il).Tag <> String.Empty Then
                        Ok = False
                        Exit For
                    End If
                Next
                If Not Ok Then Exit For
            Next
        End If

        'Charges réparties (Z-Z)
        '--------------------------------------------------------------------------------
        If Ok AndAlso MyMember.ElementType <> Enum_ElementTypes.Steel Then
            For il = 1 To MyMember.LoadCases(indLoadCaseEnCours).DistributedLoads_zz.Count
                For ic = 1 To 2
                    If tpanel_DistributedLoads_zz.GetControlFromPosition(ic, il).Tag <> String.Empty Then
                        Ok = False
                        Exit For
                    End If
                Next
                If Not Ok Then Exit For
            Next
        End If

        'Moments d'extrémité, charge surfacique (Z-Z)
        '--------------------------------------------------------------------------------
        If Ok AndAlso MyMember.ElementType <> Enum_ElementTypes.Steel Then
            ' Gives False as soon as one of the three Z-Z boxes has a non-empty Tag, otherwise
            ' True.
            Ok = If((txt_EndMoments_zz_Left.Tag <> String.Empty OrElse
                     txt_EndMoments_zz_Right.Tag <> String.Empty OrElse
                     txt_SurfaceLoad_zz_Load.Tag <> String.Empty), False, True)
        End If

        ' With zero loads, or a single load case, the matching loops run no times, so only the
        ' text boxes can make the result False.
        Return Ok
    End Function

#End Region

End Class
