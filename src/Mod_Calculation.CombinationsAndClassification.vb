Imports Elnevik.LTBN
Imports Elnevik.Analys2D

Partial Module Mod_Calculation

#Region "Annexe B"

    ' Calcul des coefficients de moment uniforme equivalent (Annexe B)
    Public Function Cm_AnnexeB(ByVal Ms As Double, ByVal Mh As Double, ByVal psi As Double,
                               ByVal CalculMcr As enu_McrAnalytique) As Double

        ' Calcul du cas particulier
        If IsEqual(Ms - (1.0 + psi) / 2.0 * Mh, 0) Then
            ' When Ms equals (1 + psi) / 2 times Mh, the mid-span moment matches the straight line
            ' between the end values, so only psi matters. The result is floored at 0.4. For
            ' example, psi = 0.5 gives 0.8, and psi = -1 gives 0.2, which is raised to 0.4. The
            ' equality is judged with IsEqual on the difference against zero.
            Cm_AnnexeB = Math.Max(0.6 + 0.4 * psi, 0.4)
            Exit Function
        End If

        ' Traitement du cas général
        If IsGreater(Math.Abs(Mh), 0) AndAlso IsSmallerOrEqual(Math.Abs(Ms), Math.Abs(Mh)) Then
            ' This branch is taken only when Mh is non-zero and |Ms| <= |Mh|, so the division is
            ' defined and tau stays within [-1, 1].
            Dim tau As Double = Ms / Mh
            If IsGreaterOrEqual(tau, 0) Then
                ' Ms and Mh have the same sign here. For example, tau = 0.5 gives 0.6, while tau =
                ' 0.1 gives 0.28, which the 0.4 floor lifts to 0.4.
                Cm_AnnexeB = Math.Max(0.2 + 0.8 * tau, 0.4)
            Else
                ' For opposite-sign moments, the two CasParticulier values of CalculMcr select one
                ' pair of formulas, and every other CalculMcr value selects the 0.1-based pair
                ' below.
                If (CalculMcr = enu_McrAnalytique.CasParticulier1) OrElse
                    (CalculMcr = enu_McrAnalytique.CasParticulier2) Then
                    If IsGreaterOrEqual(psi, 0.0) Then
                        ' psi is non-negative here, so only tau counts. For example, tau = -0.75
                        ' gives 0.6, and tau = -0.25 gives 0.2, which is floored to 0.4.
                        Cm_AnnexeB = Math.Max(-0.8 * tau, 0.4)
                    Else
                        ' A negative psi adds 0.2 * |psi|. For example, psi = -0.5 and tau = -0.5
                        ' give 0.1 + 0.4 = 0.5.
                        Cm_AnnexeB = Math.Max(0.2 * (-psi) - 0.8 * tau, 0.4)
                    End If
                Else
                    If IsGreaterOrEqual(psi, 0.0) Then
                        ' This is the same shape as the CasParticulier branch with a 0.1 offset.
                        ' For example, tau = -0.5 gives 0.5.
                        Cm_AnnexeB = Math.Max(0.1 - 0.8 * tau, 0.4)
                    Else
                        ' For example, psi = -1 and tau = -0.5 give 0.1 * 2 + 0.4 = 0.6. As in
                        ' every branch with |Ms| <= |Mh|, the result never drops below 0.4.
                        Cm_AnnexeB = Math.Max(0.1 * (1.0 - psi) - 0.8 * tau, 0.4)
                    End If
                End If
            End If
        Else
            ' Reached when |Ms| > |Mh| or when Mh is zero, so the ratio is inverted to keep |tau|
            ' below 1. With Mh = 0 and Ms non-zero, tau is 0 and the result is 0.9 or 0.95. No 0.4
            ' floor is applied anywhere in this branch.
            Dim tau As Double = Mh / Ms
            If (CalculMcr = enu_McrAnalytique.CasParticulier1) OrElse
                (CalculMcr = enu_McrAnalytique.CasParticulier2) Then
                If IsGreaterOrEqual(tau, 0) Then
                    ' For example, tau = 0.5 gives 0.95, and tau = 0 gives 0.9.
                    Cm_AnnexeB = 0.9 + 0.1 * tau
                Else
                    If IsGreaterOrEqual(psi, 0) Then
                        ' A negative tau with non-negative psi uses the same linear formula. For
                        ' example, tau = -0.5 gives 0.85.
                        Cm_AnnexeB = 0.9 + 0.1 * tau
                    Else
                        ' The factor (1 + 2 * psi) changes the tau term with psi. For example, psi
                        ' = -1 and tau = -0.5 give 0.9 + 0.1 * (-0.5) * (-1) = 0.95. At psi = -0.5
                        ' the factor is zero and the result is 0.9.
                        Cm_AnnexeB = 0.9 + 0.1 * tau * (1.0 + 2.0 * psi)
                    End If
                End If
            Else
                If IsGreaterOrEqual(tau, 0) Then
                    ' The non-CasParticulier set uses a 0.95 base and half the slope. For example,
                    ' tau = -1 gives 0.9, and tau = 1 gives 1.0.
                    Cm_AnnexeB = 0.95 + 0.05 * tau
                Else
                    If IsGreaterOrEqual(psi, 0) Then
                        Cm_AnnexeB = 0.95 + 0.05 * tau
                    Else
                        ' For example, psi = -0.5 cancels the tau term and gives 0.95. With psi =
                        ' -1 and tau = -0.5, the result is 0.95 + 0.025 = 0.975.
                        Cm_AnnexeB = 0.95 + 0.05 * tau * (1.0 + 2.0 * psi)
                    End If
                End If
            End If
        End If
    End Function

#End Region

#Region "Gestion des combinaisons"

    ' Coefficient relatif à un piont de calcul et un cas de charge d'une combinaison ELU
    Public Function coefELU(ByVal MyMember As cls_Member,
                            ByVal MyCombination As cls_Combinaison,
                            ByVal iCas As Integer) As Double

        If MyCombination.IsAutoGenerated = True Then
            Select Case iCas

                ' Poids propre de la structure
                Case 0
                    ' TypeOfG selects whether self weight is factored with the unfavourable factor
                    ' (GSup) or the favourable one (GInf).
                    If MyCombination.TypeOfG = Enum_TypeOfG.GSup Then
                        coefELU = MyMember.Gamma.GammaGSup
                    Else
                        coefELU = MyMember.Gamma.GammaGInf
                    End If

                ' Charge variable de base
                Case MyCombination.BasicLiveLoad
                    ' Select Case tests the branches in order, so if BasicLiveLoad were 0, the
                    ' self-weight branch above would win. The leading variable action gets GammaQ
                    ' with no psi reduction.
                    coefELU = MyMember.Gamma.GammaQ

                    ' Autres charges variables
                Case Else
                    ' For the non-leading variable actions, the stored coefficient only switches
                    ' the case on or off, and its size is ignored. For example, with GammaQ = 1.5
                    ' and Psi0 = 0.7, an active case gets 1.05.
                    If MyCombination.Coefficients(iCas) > 0 Then
                        coefELU = MyMember.Gamma.GammaQ * MyMember.LoadCases(iCas).Psi0
                    Else
                        coefELU = 0
                    End If
            End Select
        Else
            ' User-defined combinations use their coefficient as entered, including zero or
            ' negative values. The summing loops then skip any coefficient that is not positive.
            coefELU = MyCombination.Coefficients(iCas)
        End If
    End Function

    ' Coefficient relatif à un piont de calcul et un cas de charge d'une combinaison ELS
    Public Function coefELS(ByVal MyMember As cls_Member,
                            ByVal MyCombination As cls_Combinaison,
                            ByVal iCas As Integer) As Double

        If MyCombination.IsAutoGenerated = True Then
            Select Case iCas

                ' Poids propre de la structure
                Case 0
                    ' In the service combination built here, self weight and the leading variable
                    ' action both enter at 1.0, and the other active variable actions at Psi0.
                    coefELS = 1.0

                    ' Charge variable de base
                Case MyCombination.BasicLiveLoad
                    coefELS = 1.0

                    ' Autres charges variables
                Case Else
                    If MyCombination.Coefficients(iCas) > 0 Then
                        ' As in coefELU, a positive stored coefficient only marks the case as
                        ' active; the factor applied is the case's Psi0 without GammaQ.
                        coefELS = MyMember.LoadCases(iCas).Psi0
                    Else
                        coefELS = 0
                    End If
            End Select
        Else
            coefELS = MyCombination.Coefficients(iCas)
        End If
    End Function

    ' Coefficient relatif à un piont de calcul et un cas de charge d'une combinaison ELF
    Public Function coefELF(ByVal MyMember As cls_Member,
                            ByVal MyCombination As cls_Combinaison,
                            ByVal iCas As Integer) As Double

        If MyCombination.IsAutoGenerated = True Then
            Select Case iCas

                ' Poids propre de la structure
                Case 0
                    ' In the fire combination, self weight enters unfactored.
                    coefELF = 1.0

                    ' Charge variable de base
                Case MyCombination.BasicLiveLoad
                    ' FirePsi chooses whether the leading variable action uses its Psi1 or its
                    ' Psi2 value. Every other active variable action uses Psi2.
                    If MyCombination.FirePsi = Enum_FirePsi.Psi11 Then
                        coefELF = MyMember.LoadCases(iCas).Psi1
                    Else
                        coefELF = MyMember.LoadCases(iCas).Psi2
                    End If

                    ' Autres charges variables
                Case Else
                    If MyCombination.Coefficients(iCas) > 0 Then
                        coefELF = MyMember.LoadCases(iCas).Psi2
                    Else
                        coefELF = 0
                    End If
            End Select
        Else
            ' User-defined fire combinations bypass the psi logic entirely.
            coefELF = MyCombination.Coefficients(iCas)
        End If
    End Function

    ' Créé un cas de charge à partir de l'ELU d'une combinaison
    Private Function LoadsCombinationELU(ByVal MyMember As cls_Member,
                                         ByVal MyCombination As cls_Combinaison) As cls_LoadCase

        ' Déclaration des variables
        Dim coef As Double

        ' Création du cas de charge
        LoadsCombinationELU = New cls_LoadCase(MyCombination.Name, MyCombination.Description)

        ' Parcours de tous les cas de charges de la combinaison
        For i As Integer = 0 To MyCombination.Coefficients.GetUpperBound(0)

            ' Calcul du coeffiicient de la combinaison
            coef = coefELU(MyMember, MyCombination, i)

            ' Teste si le coefficient est non nul
            If coef > 0 Then

                ' Somme des charges
                With LoadsCombinationELU
                    ' Only cases whose coefficient is strictly positive contribute. Scalar
                    ' actions, meaning axial force, both end moments and the surface load, are
                    ' summed as coefficient times the case value, starting from the values held by
                    ' the new cls_LoadCase.
                    .AxialForce += coef * MyMember.LoadCases(i).AxialForce
                    .EndMoments(0) += coef * MyMember.LoadCases(i).EndMoments(0)
                    .EndMoments(1) += coef * MyMember.LoadCases(i).EndMoments(1)
                    .SurfaceLoad += coef * MyMember.LoadCases(i).SurfaceLoad

                    ' Charges concentrées
                    For j As Integer = 0 To MyMember.LoadCases(i).ConcentratedLoads.Count - 1
                        ' Point loads are appended, not merged. The combined case holds one entry
                        ' per source point load per active case, and each entry's F is scaled on
                        ' the object just added to the list.
                        .ConcentratedLoads.Add(New cls_ConcentratedLoads(MyMember.LoadCases(i).ConcentratedLoads(j)))
                        .ConcentratedLoads(.ConcentratedLoads.Count - 1).F *= coef
                    Next

                    ' Charges repartites
                    For j As Integer = 0 To MyMember.LoadCases(i).DistributedLoads.Count - 1
                        .DistributedLoads.Add(New cls_DistributedLoads(MyMember.LoadCases(i).DistributedLoads(j)))
                        ' Both intensities q1 and q2 of every distributed load are scaled by the
                        ' same coefficient, so the load's shape is kept.
                        .DistributedLoads(.DistributedLoads.Count - 1).q1 *= coef
                        .DistributedLoads(.DistributedLoads.Count - 1).q2 *= coef
                    Next

                    ' Somme des charges suivant Z-Z
                    .EndMoments_zz(0) += coef * MyMember.LoadCases(i).EndMoments_zz(0)
                    ' Loads about the Z-Z axis are combined with the same coefficient as the main
                    ' axis, so both bending planes describe the same combination.
                    .EndMoments_zz(1) += coef * MyMember.LoadCases(i).EndMoments_zz(1)
                    .SurfaceLoad_zz += coef * MyMember.LoadCases(i).SurfaceLoad_zz

                    ' Charges concentrées suivantZ-Z
                    For j As Integer = 0 To MyMember.LoadCases(i).ConcentratedLoads_zz.Count - 1
                        ' The Z-Z point loads are appended and scaled in the same way as the
                        ' main-axis point loads.
                        .ConcentratedLoads_zz.Add(New cls_ConcentratedLoads(MyMember.LoadCases(i).ConcentratedLoads_zz(j)))
                        .ConcentratedLoads_zz(.ConcentratedLoads_zz.Count - 1).F *= coef
                    Next

                    ' Charges repartites suivant Z-Z
                    For j As Integer = 0 To MyMember.LoadCases(i).DistributedLoads_zz.Count - 1
                        ' The Z-Z distributed loads scale q1 and q2 exactly like the main-axis
                        ' distributed loads.
                        .DistributedLoads_zz.Add(New cls_DistributedLoads(MyMember.LoadCases(i).DistributedLoads_zz(j)))
                        .DistributedLoads_zz(.DistributedLoads_zz.Count - 1).q1 *= coef
                        .DistributedLoads_zz(.DistributedLoads_zz.Count - 1).q2 *= coef
                    Next
                End With
            End If
        Next
    End Function

    ' Créé un cas de charge à partir de l'ELS d'une combinaison
    Private Function LoadsCombinationELS(ByVal MyMember As cls_Member,
                                         ByVal MyCombination As cls_Combinaison,
                                         ByVal WithG As Boolean) As cls_LoadCase

        ' Déclaration des variables
        Dim coef As Double

        ' Création du cas de charge
        LoadsCombinationELS = New cls_LoadCase(MyCombination.Name, MyCombination.Description)

        ' Parcours de tous les cas de charges de la combinaison
        For i As Integer = 1 + CInt(WithG) To MyCombination.Coefficients.GetUpperBound(0)

            ' Calcul du coeffiicient de la combinaison
            coef = coefELS(MyMember, MyCombination, i)

            ' Teste si le coefficient est non nul
            If coef > 0 Then

                ' Somme des charges
                With LoadsCombinationELS
                    ' This follows the same summation as the ultimate combination, but with
                    ' coefELS factors. Which case indices are visited depends on WithG (see the
                    ' calls in LoadsCombinationEL).
                    .AxialForce += coef * MyMember.LoadCases(i).AxialForce
                    .EndMoments(0) += coef * MyMember.LoadCases(i).EndMoments(0)
                    .EndMoments(1) += coef * MyMember.LoadCases(i).EndMoments(1)
                    .SurfaceLoad += coef * MyMember.LoadCases(i).SurfaceLoad

                    ' Charges concentrées
                    For j As Integer = 0 To MyMember.LoadCases(i).ConcentratedLoads.Count - 1
                        ' Point loads are copied into the service case and scaled by coefELS.
                        .ConcentratedLoads.Add(New cls_ConcentratedLoads(MyMember.LoadCases(i).ConcentratedLoads(j)))
                        .ConcentratedLoads(.ConcentratedLoads.Count - 1).F *= coef
                    Next

                    ' Charges repartites
                    For j As Integer = 0 To MyMember.LoadCases(i).DistributedLoads.Count - 1
                        ' For the service case, q1 and q2 of each distributed load are scaled by
                        ' coefELS.
                        .DistributedLoads.Add(New cls_DistributedLoads(MyMember.LoadCases(i).DistributedLoads(j)))
                        .DistributedLoads(.DistributedLoads.Count - 1).q1 *= coef
                        .DistributedLoads(.DistributedLoads.Count - 1).q2 *= coef
                    Next

                    ' Somme des charges
                    .EndMoments_zz(0) += coef * MyMember.LoadCases(i).EndMoments_zz(0)
                    ' Z-Z end moments and surface load use the same service coefficient as the
                    ' main axis.
                    .EndMoments_zz(1) += coef * MyMember.LoadCases(i).EndMoments_zz(1)
                    .SurfaceLoad_zz += coef * MyMember.LoadCases(i).SurfaceLoad_zz

                    ' Charges concentrées
                    For j As Integer = 0 To MyMember.LoadCases(i).ConcentratedLoads_zz.Count - 1
                        ' Z-Z point loads are appended and scaled by the service coefficient.
                        .ConcentratedLoads_zz.Add(New cls_ConcentratedLoads(MyMember.LoadCases(i).ConcentratedLoads_zz(j)))
                        .ConcentratedLoads_zz(.ConcentratedLoads_zz.Count - 1).F *= coef
                    Next

                    ' Charges repartites
                    For j As Integer = 0 To MyMember.LoadCases(i).DistributedLoads_zz.Count - 1
                        ' Z-Z distributed loads are scaled by the service coefficient at both
                        ' intensities.
                        .DistributedLoads_zz.Add(New cls_DistributedLoads(MyMember.LoadCases(i).DistributedLoads_zz(j)))
                        .DistributedLoads_zz(.DistributedLoads_zz.Count - 1).q1 *= coef
                        .DistributedLoads_zz(.DistributedLoads_zz.Count - 1).q2 *= coef
                    Next
                End With
            End If
        Next
    End Function

    ' Créé un cas de charge à partir de l'ELF d'une combinaison
    Private Function LoadsCombinationELF(ByVal MyMember As cls_Member,
                                         ByVal MyCombination As cls_Combinaison) As cls_LoadCase

        ' Déclaration des variables
        Dim coef As Double

        ' Création du cas de charge
        LoadsCombinationELF = New cls_LoadCase(MyCombination.Name, MyCombination.Description)

        ' Parcours de tous les cas de charges de la combinaison
        For i As Integer = 0 To MyCombination.Coefficients.GetUpperBound(0)

            ' Calcul du coeffiicient de la combinaison
            coef = coefELF(MyMember, MyCombination, i)

            ' Teste si le coefficient est non nul
            If coef > 0 Then

                ' Somme des charges
                With LoadsCombinationELF
                    ' The fire case is built with the same summation as the other two, using
                    ' coefELF factors over every case index from 0.
                    .AxialForce += coef * MyMember.LoadCases(i).AxialForce
                    .EndMoments(0) += coef * MyMember.LoadCases(i).EndMoments(0)
                    .EndMoments(1) += coef * MyMember.LoadCases(i).EndMoments(1)
                    .SurfaceLoad += coef * MyMember.LoadCases(i).SurfaceLoad

                    ' Charges concentrées
                    For j As Integer = 0 To MyMember.LoadCases(i).ConcentratedLoads.Count - 1
                        ' Point loads are appended to the fire case and scaled by coefELF.
                        .ConcentratedLoads.Add(New cls_ConcentratedLoads(MyMember.LoadCases(i).ConcentratedLoads(j)))
                        .ConcentratedLoads(.ConcentratedLoads.Count - 1).F *= coef
                    Next

                    ' Charges repartites
                    For j As Integer = 0 To MyMember.LoadCases(i).DistributedLoads.Count - 1
                        ' Both intensities of each distributed load are scaled by the fire
                        ' coefficient.
                        .DistributedLoads.Add(New cls_DistributedLoads(MyMember.LoadCases(i).DistributedLoads(j)))
                        .DistributedLoads(.DistributedLoads.Count - 1).q1 *= coef
                        .DistributedLoads(.DistributedLoads.Count - 1).q2 *= coef
                    Next

                    ' Somme des charges
                    .EndMoments_zz(0) += coef * MyMember.LoadCases(i).EndMoments_zz(0)
                    ' The Z-Z sums use the fire coefficient, keeping both axes consistent.
                    .EndMoments_zz(1) += coef * MyMember.LoadCases(i).EndMoments_zz(1)
                    .SurfaceLoad_zz += coef * MyMember.LoadCases(i).SurfaceLoad_zz

                    ' Charges concentrées
                    For j As Integer = 0 To MyMember.LoadCases(i).ConcentratedLoads_zz.Count - 1
                        ' Z-Z point loads for the fire case are appended and scaled.
                        .ConcentratedLoads_zz.Add(New cls_ConcentratedLoads(MyMember.LoadCases(i).ConcentratedLoads_zz(j)))
                        .ConcentratedLoads_zz(.ConcentratedLoads_zz.Count - 1).F *= coef
                    Next

                    ' Charges repartites
                    For j As Integer = 0 To MyMember.LoadCases(i).DistributedLoads_zz.Count - 1
                        ' Z-Z distributed loads for the fire case are scaled at q1 and q2.
                        .DistributedLoads_zz.Add(New cls_DistributedLoads(MyMember.LoadCases(i).DistributedLoads_zz(j)))
                        .DistributedLoads_zz(.DistributedLoads_zz.Count - 1).q1 *= coef
                        .DistributedLoads_zz(.DistributedLoads_zz.Count - 1).q2 *= coef
                    Next
                End With
            End If
        Next
    End Function

    ' Calcul des efforts pour chacune des combinaisons
    Public Sub LoadsCombinationEL(ByVal MyMember As cls_Member)

        ' Parcours de toutes les combinaisons ELU 
        For i As Integer = 0 To MyMember.CombinaisonsELU.Count - 1
            ' Only checked combinations are rebuilt. An unchecked combination keeps whatever
            ' LoadCase it held before this call.
            If MyMember.CombinaisonsELU(i).IsChecked Then
                MyMember.CombinaisonsELU(i).LoadCase = New cls_LoadCase(LoadsCombinationELU(MyMember, MyMember.CombinaisonsELU(i)))
            End If
        Next

        ' Parcours de toutes les combinaisons ELS 
        For i As Integer = 0 To MyMember.CombinaisonsELS.Count - 1
            If MyMember.CombinaisonsELS(i).IsChecked Then
                ' The service builders' loop starts at 1 + CInt(WithG). In VB, CInt(True) is -1,
                ' so True starts at index 0 and keeps self weight, while False starts at 1 and
                ' skips it. The without-G case therefore relies on self weight being at index 0,
                ' as the coef functions also assume.
                MyMember.CombinaisonsELS(i).LoadCase = New cls_LoadCase(LoadsCombinationELS(MyMember, MyMember.CombinaisonsELS(i), True))
                ' LoadCaseWithoutG holds only the variable actions of the same service
                ' combination, with the same coefficients as LoadCase.
                MyMember.CombinaisonsELS(i).LoadCaseWithoutG = New cls_LoadCase(LoadsCombinationELS(MyMember, MyMember.CombinaisonsELS(i), False))
            End If
        Next

        ' Parcours de toutes les combinaisons ELF
        For i As Integer = 0 To MyMember.CombinaisonsELF.Count - 1
            If MyMember.CombinaisonsELF(i).IsChecked Then
                MyMember.CombinaisonsELF(i).LoadCase = New cls_LoadCase(LoadsCombinationELF(MyMember, MyMember.CombinaisonsELF(i)))
            End If
        Next
    End Sub

#End Region

#Region "Classification des sections CM 66/Ngo"

    ' Classification d'un profil élémentaire (H, U...)
    Private Sub ClassifySectionHS(ByVal MyMember As cls_Member,
                                  ByVal N As Double,
                                  ByVal M As Double,
                                  ByVal MySection As cls_Section,
                                  ByRef ClassWeb As Short,
                                  ByRef ClassFlange As Short)

        ' Variables locales
        Dim alpha As Double
        Dim epsilon As Double
        Dim c_t As Double

        ' Détermine epsilon
        Dim fy As Double = MySection.LimiteFy
        ' epsilon scales every slenderness limit. For example, fy = 235000 gives 1.0, and fy =
        ' 355000 gives about 0.814, so all c/t limits tighten by that ratio.
        epsilon = Math.Sqrt(235000.0 / fy)

        ' Est-ce que la section est entierement comprimée ?
        Dim psi As Double = 2.0 * N / (MySection.Area() * fy) - 1.0
        ' psi estimates the stress ratio from axial force alone, with positive N treated as
        ' compression. For example, N = 0.5 * Area * fy gives psi = 0. It is forced to 1 for pure
        ' compression without moment, or when N exceeds the squash load Area * fy.
        If Math.Abs(M) <= 0.00001 AndAlso N > 0.00001 OrElse N > MySection.Area() * fy Then
            psi = 1.0
        End If

        ' Détermination de la position de l'axe neutre
        If Math.Abs(M) > 0.00001 AndAlso Math.Abs(N) < (2.0 * MySection.t * MySection.Cw() * fy) Then
            ' alpha is the compressed fraction of the web depth Cw. For example, N = 0 gives 0.5
            ' and N = t * Cw * fy gives 0.75. The |N| bound keeps alpha strictly between 0 and 1.
            ' Otherwise compression gives alpha = 1 and tension gives alpha = 0.
            alpha = ((1.0 + N / (2.0 * MySection.Cw() * MySection.t * fy)) / 2.0)
        Else
            If N >= 0 Then
                alpha = 1.0
            Else
                alpha = 0.0
            End If
        End If

        '  Classification de l'âme et des semelles **********************************************************
        If alpha > 0.0 Then

            ' Pas d'effort de compression axiale => Semelles : Classe 1, 2, 3 ou 4. *****************************

            ' Détermination de la classe
            c_t = MySection.c_tf
            ' Any compressed zone sends the flange through the 33/38/42 epsilon limits. For
            ' example, with epsilon = 1, c_tf = 35 falls in class 2.
            If c_t <= 33.0 * epsilon Then   ' Classe 1 : d / t <= 33 epsilon.
                ClassFlange = 1
            ElseIf c_t <= 38.0 * epsilon Then   ' Classe 2 : d / t <= 38 epsilon.
                ClassFlange = 2
            ElseIf c_t <= 42.0 * epsilon Then   ' Classe 3 : d / t <= 42 epsilon.
                ClassFlange = 3
            Else    ' Classe 4.
                ClassFlange = 4
            End If

            ' Détermination de la classe
            c_t = MySection.c_tw
            ' For alpha > 0.5 the limit is 396 epsilon / (13 alpha - 1), which equals 33 epsilon
            ' at alpha = 1. For alpha <= 0.5 it is 36 epsilon / alpha, which equals 72 epsilon at
            ' alpha = 0.5. The outer test guarantees alpha > 0, so no division by zero occurs.
            ' And/Or evaluate every operand.
            If (alpha > 0.5 And c_t <= (396.0 * epsilon / (13.0 * alpha - 1.0))) Or
                (alpha <= 0.5 And c_t <= 36.0 * epsilon / alpha) Then   ' Classe 1.
                ClassWeb = 1
            ElseIf (alpha > 0.5 And c_t <= (456.0 * epsilon / (13.0 * alpha - 1.0))) Or
                (alpha <= 0.5 And c_t <= (41.5 * epsilon / alpha)) Then   ' Classe 2.
                ClassWeb = 2
            ElseIf ((psi > -1.0 And c_t <= (42.0 * epsilon / (0.67 + 0.33 * psi))) OrElse
                (psi <= -1.0 And c_t <= 62.0 * epsilon * (1.0 - psi) * Math.Sqrt(-psi))) Then   ' Classe 3.
                ClassWeb = 3
            Else    ' Classe 4.
                ClassWeb = 4
            End If
        Else

            ' Traction axiale => Semelles : Classe 1. ************************************************************
            ClassWeb = 1

            ' Section uniquement tendue
            If Math.Abs(M) <= 0.00001 AndAlso N < -0.00001 OrElse
               N < (-(MySection.Area() - 2.0 * MySection.Cf * MySection.t) * fy) Then
                ' The flange is class 1 and the method returns early when the section is purely in
                ' tension without moment, or when the tension exceeds the resistance of the area
                ' outside the two flanges Cf * t. ClassWeb has already been set to 1.
                ClassFlange = 1
                Exit Sub
            End If

            ' Détermination de la classe de la semelle
            c_t = MySection.c_tf()
            ' Otherwise, in tension with moment, the flange is still checked against the 33/38/42
            ' epsilon limits.
            If c_t <= 33.0 * epsilon Then   ' Classe 1 : d / t <= 33 epsilon.
                ClassFlange = 1
            ElseIf c_t <= 38.0 * epsilon Then   ' Classe 2 : d / t <= 38 epsilon.
                ClassFlange = 2
            ElseIf c_t <= 42.0 * epsilon Then   ' Classe 3 : d / t <= 42 epsilon.
                ClassFlange = 3
            Else    ' Classe 4.
                ClassFlange = 4
            End If
        End If
    End Sub

    ' Classification d'un profil élémentaire (H, U...)
    Private Sub ClassifySectionHS_zz(ByVal MyMember As cls_Member,
                                     ByVal N As Double,
                                     ByVal M As Double,
                                     ByVal MySection As cls_Section,
                                     ByRef ClassWeb As Short,
                                     ByRef ClassFlange As Short)

        ' Variables locales
        Dim alpha As Double
        Dim epsilon As Double
        Dim c_t As Double

        ' Détermine epsilon
        Dim fy As Double = MySection.LimiteFy
        epsilon = Math.Sqrt(235000.0 / fy)

        ' Est-ce que la section est entierement comprimée ?
        Dim psi As Double = 2.0 * N / (MySection.Area() * fy) - 1.0
        If Math.Abs(M) <= 0.00001 AndAlso N > 0.00001 OrElse N > MySection.Area() * fy Then
            psi = 1.0
        End If

        ' Détermination de la position de l'axe neutre
        If Math.Abs(M) > 0.00001 AndAlso Math.Abs(N) < (2.0 * MySection.t * MySection.Cf() * fy) Then
            ' About Z-Z the roles swap: alpha is measured along the flange depth Cf, and the
            ' tension cut-off below deducts Cw instead of Cf.
            alpha = ((1.0 + N / (2.0 * MySection.Cf() * MySection.t * fy)) / 2.0)
        Else
            If N >= 0 Then
                alpha = 1.0
            Else
                alpha = 0.0
            End If
        End If

        '  Classification de l'âme et des semelles **********************************************************
        If alpha > 0.0 Then

            ' Pas d'effort de compression axiale => Semelles : Classe 1, 2, 3 ou 4. *****************************

            ' Détermination de la classe
            c_t = MySection.c_tw
            ' In this axis c_tw is checked with the uniform 33/38/42 epsilon limits, and the
            ' result is written to ClassFlange.
            If c_t <= 33.0 * epsilon Then   ' Classe 1 : d / t <= 33 epsilon.
                ClassFlange = 1
            ElseIf c_t <= 38.0 * epsilon Then   ' Classe 2 : d / t <= 38 epsilon.
                ClassFlange = 2
            ElseIf c_t <= 42.0 * epsilon Then   ' Classe 3 : d / t <= 42 epsilon.
                ClassFlange = 3
            Else    ' Classe 4.
                ClassFlange = 4
            End If

            ' Détermination de la classe
            c_t = MySection.c_tf
            ' c_tf is checked with the alpha- and psi-dependent limits, and the result is written
            ' to ClassWeb. The numbers match the strong-axis method, for example 33 epsilon at
            ' alpha = 1.
            If (alpha > 0.5 And c_t <= (396.0 * epsilon / (13.0 * alpha - 1.0))) Or
                (alpha <= 0.5 And c_t <= 36.0 * epsilon / alpha) Then   ' Classe 1.
                ClassWeb = 1
            ElseIf (alpha > 0.5 And c_t <= (456.0 * epsilon / (13.0 * alpha - 1.0))) Or
                (alpha <= 0.5 And c_t <= (41.5 * epsilon / alpha)) Then   ' Classe 2.
                ClassWeb = 2
            ElseIf ((psi > -1.0 And c_t <= (42.0 * epsilon / (0.67 + 0.33 * psi))) OrElse
                (psi <= -1.0 And c_t <= 62.0 * epsilon * (1.0 - psi) * Math.Sqrt(-psi))) Then   ' Classe 3.
                ClassWeb = 3
            Else    ' Classe 4.
                ClassWeb = 4
            End If
        Else

            ' Traction axiale => Semelles : Classe 1. ************************************************************
            ClassWeb = 1

            ' Section uniquement tendue
            If Math.Abs(M) <= 0.00001 AndAlso N < -0.00001 OrElse
               N < (-(MySection.Area - 2.0 * MySection.Cw * MySection.t) * fy) Then
                ' Pure tension, or tension beyond the area outside the two Cw * t strips, sets
                ' ClassFlange to 1 and returns with ClassWeb = 1.
                ClassFlange = 1
                Exit Sub
            End If

            ' Détermination de la classe de l'ame
            c_t = MySection.c_tw()
            ' In tension with moment, c_tw goes through the 33/38/42 epsilon limits into
            ' ClassFlange.
            If c_t <= 33.0 * epsilon Then   ' Classe 1 : d / t <= 33 epsilon.
                ClassFlange = 1
            ElseIf c_t <= 38.0 * epsilon Then   ' Classe 2 : d / t <= 38 epsilon.
                ClassFlange = 2
            ElseIf c_t <= 42.0 * epsilon Then   ' Classe 3 : d / t <= 42 epsilon.
                ClassFlange = 3
            Else    ' Classe 4.
                ClassFlange = 4
            End If
        End If
    End Sub

    ' Classification d'un profil laminé (I, IPE...)
    Private Sub ClassifySection(ByVal MyMember As cls_Member,
                                ByVal N As Double,
                                ByVal M As Double,
                                ByVal MySection As cls_Section,
                                ByRef ClassWeb As Short,
                                ByRef ClassFlange As Short)

        ' Variables locales
        Dim alpha As Double
        Dim epsilon As Double
        Dim c_t As Double

        ' Détermine epsilon
        Dim fy As Double = MySection.LimiteFy
        epsilon = Math.Sqrt(235000.0 / fy)

        ' Est-ce que la section est entierement comprimée ?
        Dim psi As Double = 2.0 * N / (MySection.Area() * fy) - 1.0
        If Math.Abs(M) <= 0.00001 AndAlso N > 0.00001 OrElse N > MySection.Area() * fy Then
            psi = 1.0
        End If

        ' Détermination de la position de l'axe neutre
        If Math.Abs(M) > 0.00001 AndAlso Math.Abs(N) < (MySection.Area() - 2.0 * MySection.Bf * MySection.Tf -
                                                        0.8584073464102069 * (MySection.Rc ^ 2) -
                                                        2.0 * MySection.Rc * MySection.Tw) * fy Then
            ' alpha is based on the web's clear depth Ht - 2Tf - 2Rc times Tw. The guard compares
            ' |N| with the web-and-fillet area times fy, so alpha stays strictly between 0 and 1
            ' inside this branch.
            alpha = ((1.0 + N / ((MySection.Ht - 2.0 * MySection.Tf - 2.0 * MySection.Rc) * MySection.Tw * fy)) / 2.0)
        Else
            If N >= 0 Then
                alpha = 1.0
            Else
                alpha = 0.0
            End If
        End If

        '  Classification de l'âme et des semelles **********************************************************
        If alpha > 0.0 Then

            ' Pas d'effort de compression axiale => Semelles : Classe 1, 2, 3 ou 4. *****************************

            ' Détermination de la classe
            c_t = MySection.c_tf
            ' Rolled flanges use outstand limits of 9/10/14 epsilon. For example, with fy =
            ' 355000, epsilon is about 0.814 and the class 1 limit is about 7.32.
            If c_t <= 9.0 * epsilon Then   ' Classe 1 : c / t <= 9 epsilon.
                ClassFlange = 1
            ElseIf c_t <= 10.0 * epsilon Then   ' Classe 2 : c / t <= 10 epsilon.
                ClassFlange = 2
            ElseIf c_t <= 14.0 * epsilon Then   ' Classe 3 : c / t <= 14 epsilon.
                ClassFlange = 3
            Else    ' Classe 4.
                ClassFlange = 4
            End If

            ' Détermination de la classe
            c_t = MySection.c_tw    '(IPE)
            ' Web classification uses the same alpha and psi formulas as the welded case, applied
            ' to c_tw.
            If (alpha > 0.5 And c_t <= (396.0 * epsilon / (13.0 * alpha - 1.0))) Or
                (alpha <= 0.5 And c_t <= 36.0 * epsilon / alpha) Then   ' Classe 1.
                ClassWeb = 1
            ElseIf (alpha > 0.5 And c_t <= (456.0 * epsilon / (13.0 * alpha - 1.0))) Or
                (alpha <= 0.5 And c_t <= (41.5 * epsilon / alpha)) Then   ' Classe 2.
                ClassWeb = 2
            ElseIf ((psi > -1.0 And c_t <= (42.0 * epsilon / (0.67 + 0.33 * psi))) OrElse
                (psi <= -1.0 And c_t <= 62.0 * epsilon * (1.0 - psi) * Math.Sqrt(-psi))) Then   ' Classe 3.
                ClassWeb = 3
            Else    ' Classe 4.
                ClassWeb = 4
            End If
        Else

            ' Traction axiale => Semelles : Classe 1. ************************************************************
            ClassWeb = 1

            ' Section uniquement tendue
            If Math.Abs(M) <= 0.00001 AndAlso N < -0.00001 OrElse
               N < (-(MySection.Area() - 2.0 * MySection.Bf * MySection.Tf) * fy) Then
                ' The flange is class 1 and the method returns early under pure tension, or when
                ' tension exceeds the area outside the two Bf * Tf flanges times fy.
                ClassFlange = 1
                Exit Sub
            End If

            ' Détermination de la classe de la semelle
            c_t = MySection.c_tf()
            ' In tension with moment, the flange still goes through the 9/10/14 epsilon outstand
            ' limits.
            If c_t <= 9.0 * epsilon Then   ' Classe 1 : c / t <= 9 epsilon.
                ClassFlange = 1
            ElseIf c_t <= 10.0 * epsilon Then   ' Classe 2 : c / t <= 10 epsilon.
                ClassFlange = 2
            ElseIf c_t <= 14.0 * epsilon Then   ' Classe 3 : c / t <= 14 epsilon.
                ClassFlange = 3
            Else    ' Classe 4.
                ClassFlange = 4
            End If
        End If
    End Sub

    ' Classification d'un profil laminé (I, IPE...)
    Private Sub ClassifySection_zz(ByVal MyMember As cls_Member,
                                   ByVal N As Double,
                                   ByVal M As Double,
                                   ByVal MySection As cls_Section,
                                   ByRef ClassWeb As Short,
                                   ByRef ClassFlange As Short)

        ' Variables locales
        Dim alpha As Double
        Dim epsilon As Double
        Dim c_t As Double

        ' Détermine epsilon
        Dim fy As Double = MySection.LimiteFy
        epsilon = Math.Sqrt(235000.0 / fy)

        ' Est-ce que la section est entierement comprimée ?
        alpha = 2.0 * N / (MySection.Area() * fy) - 1.0
        If Math.Abs(M) <= 0.00001 AndAlso N > 0.00001 OrElse N > MySection.Area() * fy Then
            alpha = 1.0
        End If

        ' Classification de l'âme et des semelles **********************************************************

        ' Pas d'effort de compression axiale => Semelles : Classe 1, 2, 3 ou 4. *****************************

        ' Détermination de la classe de l'âme
        ClassWeb = 1
        ' ClassWeb stays 1 unless the member is in pure compression or N reaches Ht * Tw * fy.
        ' Only then is c_tw graded against the 33/38/42 epsilon limits.
        If Math.Abs(M) <= 0.00001 AndAlso N > 0.00001 OrElse IsGreaterOrEqual(N, MySection.Ht * MySection.Tw * fy) Then
            c_t = MySection.c_tw()
            If c_t <= 33.0 * epsilon Then   ' Classe 1 : d / t <= 33 epsilon.
                ClassWeb = 1
            ElseIf c_t <= 38.0 * epsilon Then   ' Classe 2 : d / t <= 38 epsilon.
                ClassWeb = 2
            ElseIf c_t <= 42.0 * epsilon Then   ' Classe 3 : d / t <= 42 epsilon.
                ClassWeb = 3
            Else    ' Classe 4.
                ClassWeb = 4
            End If
        End If

        ' Détermination de la classe de la semelle
        If N < -0.00001 AndAlso Math.Abs(M) <= 0.00001 Then
            ' Traction axiale => Semelles : Classe 1. *******************************************************
            ClassFlange = 1
        Else
            ' Pas d'efforts axiaux de compression
            If Math.Abs(M) <= 0.00001 AndAlso N > 0.00001 OrElse
                IsGreaterOrEqual(N, (2.0 * (MySection.Bf - MySection.Tw - 2 * MySection.Rc) * MySection.Tf - MySection.Area) * fy) Then
                ' alpha is set to 1 under pure compression, or once N reaches (2 * (Bf - Tw - 2Rc)
                ' * Tf - Area) * fy. At that threshold the formula below also gives exactly 1, so
                ' the two cases join without a jump.
                alpha = 1.0
            Else
                ' Otherwise alpha grows linearly with N. At N = -Area * fy it is 0, and Double
                ' division at the limits below then yields +Infinity, which places the flange in
                ' class 1.
                alpha = (N + MySection.Area * fy) / (2.0 * (MySection.Bf - MySection.Tw - 2 * MySection.Rc) * MySection.Tf * fy)
            End If

            'Calcul de la classe
            c_t = MySection.c_tf
            ' The class 1 and 2 flange limits are divided by alpha, so a partly compressed flange
            ' gets a looser limit. For example, alpha = 0.5 doubles 9 epsilon to 18 epsilon.
            If c_t <= 9.0 * epsilon / alpha Then
                ClassFlange = 1
            ElseIf c_t <= 10.0 * epsilon / alpha Then
                ClassFlange = 2
            Else
                'Calcul du r
                Dim r = N / MySection.Area / fy + (MySection.Tw / 2 + MySection.Rc) / (MySection.Bf / 2) * (1 - N / MySection.Area / fy)
                ' Calcul du kphi
                Dim kphi = 0.57 - 0.21 * r + 0.07 * r ^ 2
                ' The class 3 limit is 21 epsilon * sqrt(kphi), where r blends N / (Area * fy)
                ' with the fillet-to-half-flange ratio. For example, r = 0 gives kphi = 0.57 and a
                ' limit of about 15.85 epsilon, and r = 1 gives 0.43 and about 13.77 epsilon.
                If MySection.c_tf <= 21 * epsilon * Math.Sqrt(kphi) Then
                    ClassFlange = 3
                Else
                    ClassFlange = 4
                End If
            End If
        End If
    End Sub

    ' Coefficient d'imperfection pour la stabilité locale (5.1.4 Règles CM 66 / Ngo)
    Private Function ElasticLocalImperfection(ByVal MyBucklingCurve As Enum_BucklingCurves) As Integer
        Select Case MyBucklingCurve
            Case Enum_BucklingCurves.a0
                ' Values fall by 50 from curve a0 to curve d. Any curve not listed leaves the
                ' Integer result at its default of 0.
                ElasticLocalImperfection = 350
            Case Enum_BucklingCurves.a
                ElasticLocalImperfection = 300
            Case Enum_BucklingCurves.b
                ElasticLocalImperfection = 250
            Case Enum_BucklingCurves.c
                ElasticLocalImperfection = 200
            Case Enum_BucklingCurves.d
                ElasticLocalImperfection = 150
        End Select
    End Function

    ' Coefficient d'imperfection pour la stabilité locale (5.1.4 Règles CM 66)
    Private Function PlasticLocalImperfection(ByVal MyBucklingCurve As Enum_BucklingCurves) As Integer
        Select Case MyBucklingCurve
            Case Enum_BucklingCurves.a0
                ' Each plastic value is 50 below the elastic value for the same curve. An unlisted
                ' curve also returns 0 here.
                PlasticLocalImperfection = 300
            Case Enum_BucklingCurves.a
                PlasticLocalImperfection = 250
            Case Enum_BucklingCurves.b
                PlasticLocalImperfection = 200
            Case Enum_BucklingCurves.c
                PlasticLocalImperfection = 150
            Case Enum_BucklingCurves.d
                PlasticLocalImperfection = 100
        End Select
    End Function

#End Region

End Module
