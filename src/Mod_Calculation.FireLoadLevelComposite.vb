Partial Module Mod_Calculation

    ''' <summary>
    ''' Calcul du niveau de charge au feu qui provoque a ruine
    ''' pour des profils partiellement enrobes.
    ''' </summary>
    Public Sub FireLoadLevel_CompositeSection(ByVal MyMember As cls_Member,
                                              ByVal MyLoadCase As cls_LoadCase,
                                              ByVal I_comb As Integer,
                                              ByVal lbuckling As Double,
                                              ByRef GammaFLScomb() As Double,
                                              ByRef indCombFLS() As Integer,
                                              ByRef xSection() As Double,
                                              ByRef lLimiteLambdaComb As Boolean)

        Dim lSecondOrder As Boolean = False
        Dim e As Double, ey As Double
        Dim fb3 As Double
        Dim alphab_LT As Double, alphab_zz As Double
        Dim EIyy_eff As Double, EIzz_eff As Double
        Dim NbarRk_z As Double, NbarRk_y As Double, alphabarRk_y As Double, alphabarRk_z As Double
        Dim phiRk_y As Double, phiRk_z As Double, EIyyeff2 As Double, EIzzeff2 As Double
        Dim lResult1 As Boolean, lresistanceSectional As Boolean, lLambdaOK As Boolean
        ' Imperfection factors for the flexural buckling reduction further down: 0.34 goes
        ' with the y slenderness and 0.49 with the z slenderness. In EN 1993-1-1 these are the
        ' factors of buckling curves b and c.
        Dim EC3A As Double = 0.34, EC3A_zz As Double = 0.49
        ' The reduction factors stay at 1.0 when the relative slenderness is 0.2 or less,
        ' because the curve formula is applied only above that value.
        Dim chiyNfi As Double = 1.0, chizNfi As Double = 1.0
        ' Eleven result slots, each set to -1. The array is used only for its upper bound, so
        ' nComb is 10 and every output array gets indices 0 to 10.
        Dim GammaFLScombInit(10) As Double
        For k = 0 To 10
            GammaFLScombInit(k) = -1
        Next
        Dim nComb As Integer = UBound(GammaFLScombInit)
        ReDim indCombFLS(nComb)
        ReDim xSection(nComb)
        ' GammaFLScomb slots: 0 is axial; 1 and 2 are shear in z and y; 3 to 5 are bending
        ' with N and V about y, about z and about both; 6 and 7 are buckling about y and z; 8
        ' to 10 are second-order bending about y, about z and about both.
        ReDim GammaFLScomb(nComb)
        ' xSectionTemp keeps, for each slot, the position along the member where the governing
        ' ratio was found.
        Dim xSectionTemp(nComb) As Double
        ' indTemp records which sign of the imperfection governed second-order slots 8, 9 and
        ' 10.
        Dim indTemp(2) As Short
        Dim MyNEd As Double() = Nothing
        Dim MyEdMzEd As Double() = Nothing
        Dim MzNEd As Double() = Nothing
        Dim MyEdNEd As Double() = Nothing
        Dim MzEdNEd As Double() = Nothing
        Dim MyEdMzEdNEd As Double() = Nothing
        Dim GammaNy As Double = -1
        Dim GammaNz As Double = -1
        Dim MyEdNEd2_p As Double() = Nothing
        Dim MzEdNEd2_p As Double() = Nothing
        Dim MyEdNEd2_m As Double() = Nothing
        Dim MzEdNEd2_m As Double() = Nothing
        Dim MyEdMzEdNEd_pp As Double() = Nothing
        Dim MyEdMzEdNEd_pm As Double() = Nothing
        Dim MyEdMzEdNEd_mp As Double() = Nothing
        Dim MyEdMzEdNEd_mm As Double() = Nothing
        Dim combFleche As cls_LoadCase = Nothing
        Dim combFleche_m As cls_LoadCase = Nothing
        Dim combFleche_zz As cls_LoadCase = Nothing
        Dim combFleche_zz_m As cls_LoadCase = Nothing
        Dim ny As Integer = 0
        ' Initialisation de variables
        e = MyMember.Length / 200
        ey = MyMember.Length / 150
        Dim fy As Double = MyMember.CompositeSection.Section.LimiteFy

        ' Each value is a shear area times fy/√3, divided by a partial factor. The loop
        ' divides VzEd and VyEd by the GammaM0 pair, NplRd and NplRd_zz.
        Dim NplRd As Double = MyMember.CompositeSection.Section.Avz(MyMember.ECFactors.Eta) * fy / (Math.Sqrt(3)) / MyMember.Gamma.GammaM0
        Dim NplRd_zz As Double = MyMember.CompositeSection.Section.Avy * fy / (Math.Sqrt(3)) / MyMember.Gamma.GammaM0
        Dim NplRd_Nfi As Double = MyMember.CompositeSection.Section.Avz(MyMember.ECFactors.Eta) * fy / (Math.Sqrt(3)) / MyMember.Gamma.GammaM1
        Dim NplRd_zz_Nfi As Double = MyMember.CompositeSection.Section.Avy * fy / (Math.Sqrt(3)) / MyMember.Gamma.GammaM1
        ' NplRk enters the relative slenderness. NplRd1 (GammaM0) gives the axial ratio, and
        ' NplRdNfi (GammaM1) is the base of the buckling resistance.
        Dim NplRk As Double = MyMember.CompositeSection.NplRk(MyMember, 0.0, 1.0, 0.0)
        Dim NplRd1 As Double = MyMember.CompositeSection.NplRd(MyMember, MyMember.Gamma.GammaM0, 0.0, 1.0, 0.0)
        Dim NplRdNfi As Double = MyMember.CompositeSection.NplRd(MyMember, MyMember.Gamma.GammaM1, 0.0, 1.0, 0.0)
        Dim l2ndOrder_y As Boolean = False
        Dim l2ndOrder_z As Boolean = False
        Dim lAlphacrOK As Boolean = False
        Dim lErrorFleche2nd As Boolean = False
        Dim l2ndOrderOK As Boolean = True
        Dim lLAmbdaPb As Boolean = False
        ' Stays True unless the slenderness limit is exceeded in the buckling step.
        lLimiteLambdaComb = True
        ' Définition des emplacements des sections à étudier
        MyLoadCase.SectionsDefinition(MyMember)

        Dim nsectionsmax As Integer = MyLoadCase.xSections.Count - 1
        Dim nsectionsmax2 As Integer = nsectionsmax - 1
        ' Calcul des efforts
        MyLoadCase.InternalForces(MyMember)
        MyLoadCase.InternalForces_zz(MyMember)
        ny = ny + 1

        'tableaux de resultats
        Dim NEd_rd(nsectionsmax) As Double
        Dim NEd_rd_zz(nsectionsmax) As Double
        Dim MEd_rd(nsectionsmax) As Double
        Dim MEd_rd_zz(nsectionsmax) As Double
        ReDim MyNEd(nsectionsmax)
        ReDim MyEdMzEd(nsectionsmax)
        ReDim MzNEd(nsectionsmax)
        ReDim MyEdNEd(nsectionsmax)
        ReDim MzEdNEd(nsectionsmax)
        ReDim MyEdMzEdNEd(nsectionsmax)
        Dim NEd_rd2(nsectionsmax) As Double
        Dim NEd_rd2_zz(nsectionsmax) As Double
        Dim MEd_rd2(nsectionsmax) As Double
        Dim MEd_rd2_zz(nsectionsmax) As Double
        Dim MEd2_p(nsectionsmax) As Double
        Dim MEd2_zz_p(nsectionsmax) As Double
        Dim MEd2_m(nsectionsmax) As Double
        Dim MEd2_zz_m(nsectionsmax) As Double
        ' A start value of -1 marks a ratio as not computed. A section skipped by the guards
        ' keeps -1, and since computed ratios are not negative, it never wins the maxima.
        For i = 0 To nsectionsmax
            MyNEd(i) = -1
            MyEdMzEd(i) = -1
            MzNEd(i) = -1
            MyEdNEd(i) = -1
            MzEdNEd(i) = -1
            MyEdMzEdNEd(i) = -1
        Next
        GammaNy = -1
        GammaNz = -1
        'reinitialisation des tableaux résultats
        ReDim MyEdNEd2_p(nsectionsmax)
        ReDim MzEdNEd2_p(nsectionsmax)
        ReDim MyEdNEd2_m(nsectionsmax)
        ReDim MzEdNEd2_m(nsectionsmax)
        ReDim MyEdMzEdNEd_pp(nsectionsmax)
        ReDim MyEdMzEdNEd_pm(nsectionsmax)
        ReDim MyEdMzEdNEd_mp(nsectionsmax)
        ReDim MyEdMzEdNEd_mm(nsectionsmax)

        ' Starting at -1 lets the >= comparisons take the first section even when its ratio is
        ' 0. Slots that are never reached, such as 6 to 10 after an early return, stay at -1.
        For i = 0 To nComb
            GammaFLScomb(i) = -1
            xSectionTemp(i) = -1
        Next

        ' Perform calculation
        Dim NEd_mem As Double = MyLoadCase.AxialForce
        Dim MyEdmax As Double = 0
        Dim MzEdmax As Double = 0
        For j = 0 To nsectionsmax

            Dim MyEd As Double = MyLoadCase.MEd(j)
            ' Each shear is the larger magnitude of the two values stored for the section.
            Dim VzEd As Double = Math.Max(Math.Abs(MyLoadCase.VEd(j, 0)), Math.Abs(MyLoadCase.VEd(j, 1)))
            Dim MzEd As Double = MyLoadCase.MEd_zz(j)
            Dim VyEd As Double = Math.Max(Math.Abs(MyLoadCase.VEd_zz(j, 0)), Math.Abs(MyLoadCase.VEd_zz(j, 1)))
            'Calcul des facteurs global d'utilisation axial pur et biaxial(tache 5)
            MyNEd(j) = NEd_mem / NplRd1
            MyEdMzEd(j) = VzEd / NplRd
            MzNEd(j) = VyEd / NplRd_zz

            ' The N–V interaction routines run only when the axial ratio and the matching
            ' shear ratio are both within 1. They return the reduced moment resistance that
            ' the bending ratio divides by.
            If MyNEd(j) <= 1 AndAlso MyEdMzEd(j) <= 1 Then
                PartiallyEncasedSection_MyNVRd(MyMember, MyMember.Gamma.GammaM0, NEd_mem, VzEd, NEd_rd(j), MEd_rd(j))
            End If
            If MyNEd(j) <= 1 AndAlso MzNEd(j) <= 1 Then
                PartiallyEncasedSection_MzNVRd(MyMember, MyMember.Gamma.GammaM0, NEd_mem, VyEd, NEd_rd_zz(j), MEd_rd_zz(j))
            End If
            If MyNEd(j) <= 1 AndAlso MyEdMzEd(j) <= 1 Then
                ' Bending ratio |M|/(MRd·AlphaM), guarded by the same test, so MEd_rd(j) has
                ' been filled whenever it is used. Example: M = 80, MRd = 100 and AlphaM = 0.9
                ' give 0.889.
                MyEdNEd(j) = Math.Abs(MyEd) / (MEd_rd(j) * MyMember.CompositeSection.Section.AlphaM())
            End If
            If MyNEd(j) <= 1 AndAlso MzNEd(j) <= 1 Then
                MzEdNEd(j) = Math.Abs(MzEd) / (MEd_rd_zz(j) * MyMember.CompositeSection.Section.AlphaM())
            End If

            If MyNEd(j) <= 1 AndAlso MyEdMzEd(j) <= 1 AndAlso MzNEd(j) <= 1 Then
                ' The two ratios are added and multiplied back by AlphaM. For example, 0.5 and
                ' 0.3 with AlphaM = 0.9 give 0.72. Both shear guards are required, so neither
                ' term is still -1.
                MyEdMzEdNEd(j) = (MyEdNEd(j) + MzEdNEd(j)) * MyMember.CompositeSection.Section.AlphaM()
            End If
            ' Running maximum for each slot, together with its section position. Because the
            ' test is >=, a later section wins a tie.
            If MyNEd(j) >= GammaFLScomb(0) Then
                GammaFLScomb(0) = MyNEd(j)
                xSectionTemp(0) = MyLoadCase.xSections(j)
            End If
            If MyEdMzEd(j) >= GammaFLScomb(1) Then
                GammaFLScomb(1) = MyEdMzEd(j)
                xSectionTemp(1) = MyLoadCase.xSections(j)
            End If
            If MzNEd(j) >= GammaFLScomb(2) Then
                GammaFLScomb(2) = MzNEd(j)
                xSectionTemp(2) = MyLoadCase.xSections(j)
            End If
            If MyEdNEd(j) >= GammaFLScomb(3) Then
                GammaFLScomb(3) = MyEdNEd(j)
                xSectionTemp(3) = MyLoadCase.xSections(j)
            End If
            If MzEdNEd(j) >= GammaFLScomb(4) Then
                GammaFLScomb(4) = MzEdNEd(j)
                xSectionTemp(4) = MyLoadCase.xSections(j)
            End If
            If MyEdMzEdNEd(j) >= GammaFLScomb(5) Then
                GammaFLScomb(5) = MyEdMzEdNEd(j)
                xSectionTemp(5) = MyLoadCase.xSections(j)
            End If


            ' Keeps the signed moment of largest magnitude. A zero here switches off all
            ' second-order work about that axis.
            If Math.Abs(MyEd) >= Math.Abs(MyEdmax) Then MyEdmax = MyEd
            If Math.Abs(MzEd) >= Math.Abs(MzEdmax) Then MzEdmax = MzEd

        Next

        ' True only when the axial ratio and both shear ratios are at most 1. The second-order
        ' moments and the factored block need this to be true.
        lresistanceSectional = CBool(If(GammaFLScomb(0) <= 1 AndAlso GammaFLScomb(1) <= 1 AndAlso GammaFLScomb(2) <= 1, 1, 0))
        ' A partially encased member under the simplified fire method uses Ecm. Otherwise
        ' Ecefff is taken for combination I_comb.
        If MyMember.ElementType = Enum_ElementTypes.PartiallyEncased AndAlso MyMember.Fire.Method = Enum_FireCalculationMethod.Simplified Then
            fb3 = MyMember.CompositeSection.Ecm
        Else
            fb3 = MyMember.CompositeSection.Ecefff(MyMember, I_comb)
        End If

        ' The stiffness with arguments 0.9 and 0.5 feeds the second-order routines and the
        ' critical loads alphacr. The 1.0 and 0.6 set further down feeds buckling.
        EIyy_eff = MyMember.CompositeSection.EIyeff(0.9, 0.5, fb3)
        EIzz_eff = MyMember.CompositeSection.EIzeff(0.9, 0.5, fb3)
        If Math.Abs(MyEdmax) > 0 Then l2ndOrder_y = True
        If Math.Abs(MzEdmax) > 0 Then l2ndOrder_z = True
        If Math.Abs(MyEdmax) > 0 AndAlso Math.Abs(MzEdmax) > 0 Then lAlphacrOK = True

        lResult1 = True
        lErrorFleche2nd = False
        '----------------------------------------------------------------
        ' Calcul des moments au second ordre
        If lresistanceSectional Then
            ' Four copies of the load case: one per axis and per sign of the imperfection.
            ' They exist only when the section check passed, and that same condition guards
            ' the later reads of their moments.
            combFleche = New cls_LoadCase(MyLoadCase)
            combFleche_m = New cls_LoadCase(MyLoadCase)
            combFleche_zz = New cls_LoadCase(MyLoadCase)
            combFleche_zz_m = New cls_LoadCase(MyLoadCase)

            If Math.Abs(MyEdmax) > 0 Then
                ' Once any run returns lResult1 False, the runs that follow are skipped. An
                ' lErrorFleche2nd from any run sets lLAmbdaPb.
                CalculAu2ndOrdre_yy(MyMember, EIyy_eff, e, combFleche, lResult1, lErrorFleche2nd)
                If lErrorFleche2nd Then lLAmbdaPb = True
                If lResult1 Then CalculAu2ndOrdre_yy(MyMember, EIyy_eff, -e, combFleche_m, lResult1, lErrorFleche2nd)
                If lErrorFleche2nd Then lLAmbdaPb = True
            End If
            If Math.Abs(MzEdmax) > 0 Then
                If lResult1 Then CalculAu2ndOrdre_zz(MyMember, EIzz_eff, ey, combFleche_zz, lResult1, lErrorFleche2nd)
                If lErrorFleche2nd Then lLAmbdaPb = True
                If lResult1 Then CalculAu2ndOrdre_zz(MyMember, EIzz_eff, -ey, combFleche_zz_m, lResult1, lErrorFleche2nd)
                If lErrorFleche2nd Then lLAmbdaPb = True
            End If
            ' A failed run also keeps the factored-moment block from running, because that
            ' block requires lResult1.
            If lResult1 = False Then l2ndOrderOK = False

        End If

        ' Calcul du chargement de flambement
        '--------------------------------------

        EIyyeff2 = MyMember.CompositeSection.EIyeff(1.0, 0.6, fb3)
        EIzzeff2 = MyMember.CompositeSection.EIzeff(1.0, 0.6, fb3)


        ' Euler loads π²EI/L² over the buckling length. Each relative slenderness is
        ' √(NplRk/Ncr).
        NbarRk_z = (9.869604401089358 * EIyyeff2) / (lbuckling ^ 2.0)
        NbarRk_y = (9.869604401089358 * EIzzeff2) / (lbuckling ^ 2.0)
        alphabarRk_y = Math.Sqrt(NplRk / NbarRk_z)
        alphabarRk_z = Math.Sqrt(NplRk / NbarRk_y)

        ' If either slenderness exceeds 2, the routine clears lLimiteLambdaComb and returns,
        ' so slots 6 to 10 stay at -1.
        If alphabarRk_y <= 2 AndAlso alphabarRk_z <= 2 Then
            If alphabarRk_y > 0.2 Then
                ' Example: a slenderness of 1.0 with α = 0.34 gives Φ = 1.136 and χ = 1/(1.136
                ' + √(1.136² − 1)) ≈ 0.597. Min caps χ at 1.
                phiRk_y = 0.5 * (1 + EC3A * (alphabarRk_y - 0.2) + alphabarRk_y ^ 2)
                chiyNfi = Math.Min(1 / (phiRk_y + Math.Sqrt(phiRk_y ^ 2 - alphabarRk_y ^ 2)), 1)
            End If
            If alphabarRk_z > 0.2 Then
                phiRk_z = 0.5 * (1 + EC3A_zz * (alphabarRk_z - 0.2) + alphabarRk_z ^ 2)
                chizNfi = Math.Min(1 / (phiRk_z + Math.Sqrt(phiRk_z ^ 2 - alphabarRk_z ^ 2)), 1)
            End If
            ' The buckling resistance is χ·NplRdNfi. Slots 6 and 7 hold NEd over it: for
            ' example, NEd = 300 against 0.597 × 1000 gives 0.50.
            Dim NRk_buckling_y As Double = chiyNfi * NplRdNfi
            Dim NRk_buckling_z As Double = chizNfi * NplRdNfi

            GammaNy = (MyLoadCase.AxialForce) / NRk_buckling_y
            GammaNz = (MyLoadCase.AxialForce) / NRk_buckling_z
            GammaFLScomb(6) = GammaNy
            GammaFLScomb(7) = GammaNz

        Else
            lLambdaOK = False
            lLimiteLambdaComb = False
            Array.Copy(xSectionTemp, xSection, nComb + 1)
            Exit Sub
        End If

        ' Calcul des moments factorisés
        If Math.Abs(MyEdmax) + Math.Abs(MzEdmax) > 0 Then

            If lResult1 AndAlso lresistanceSectional Then
                lSecondOrder = True

                'computation of 2nd order bending moments for the critical value of NEd due to fire
                Dim alphacr_y As Double = 9.869604401089358 * EIyy_eff / lbuckling ^ 2
                Dim alphacr_z As Double = 9.869604401089358 * EIzz_eff / lbuckling ^ 2

                Dim qeq_y As Double = EquivalentUniformLoad(MyLoadCase, 0, nsectionsmax)
                Dim psi_y As Double, Mpsi_LT As Double
                PsiForLinearM(0, nsectionsmax, MyLoadCase.MEd, psi_y, Mpsi_LT)
                ' AndAlso binds tighter than OrElse. The linear-moment factor is therefore
                ' used when the equivalent load is near zero, or when qL²/8 over |psi_y| is
                ' negligible. Example: Mpsi_LT = -1 gives 0.22, which is raised to 0.44.
                If Math.Abs(psi_y) > 0.00001 AndAlso ((Math.Abs(qeq_y) * (MyMember.Length ^ 2) / 8) / (Math.Abs(psi_y))) <= 0.00001 OrElse Math.Abs(qeq_y) <= 0.00001 Then
                    alphab_LT = Math.Max(0.66 + 0.44 * Mpsi_LT, 0.44)
                Else
                    alphab_LT = 1.0
                End If
                Dim qeq_z As Double = EquivalentUniformLoad_zz(MyLoadCase, 0, nsectionsmax)
                Dim psi_z As Double, Mpsi_LZ As Double
                PsiForLinearM(0, nsectionsmax, MyLoadCase.MEd_zz, psi_z, Mpsi_LZ)
                ' Same test about z, except that the ratio comparison uses a strict < instead
                ' of <=.
                If Math.Abs(psi_z) > 0.00001 AndAlso ((Math.Abs(qeq_z) * (MyMember.Length ^ 2) / 8) / (Math.Abs(psi_z))) < 0.00001 OrElse Math.Abs(qeq_z) <= 0.00001 Then
                    alphab_zz = Math.Max(0.66 + 0.44 * Mpsi_LZ, 0.44)
                Else
                    alphab_zz = 1.0
                End If

                ' Amplifier α/(1 − NEd/Ncr), never below 1. α = 1.0 with NEd at half of Ncr
                ' gives 2.0. α = 0.44 with NEd/Ncr = 0.3 gives 0.63, which is raised to 1.
                Dim etay1_2 As Double = Math.Max((alphab_LT / (1 - NEd_mem / alphacr_y)), 1)
                Dim etaz1_2 As Double = Math.Max((alphab_zz / (1 - NEd_mem / alphacr_z)), 1)

                'computing of MEd due to fire
                For i = 0 To nsectionsmax
                    ' Shear is taken again from both stored values so that the GammaM1
                    ' resistances below use the same magnitude as the first loop.
                    Dim VzEd_fo2 As Double = Math.Max(Math.Abs(MyLoadCase.VEd(i, 0)), Math.Abs(MyLoadCase.VEd(i, 1)))
                    Dim VyEd_fo2 As Double = Math.Max(Math.Abs(MyLoadCase.VEd_zz(i, 0)), Math.Abs(MyLoadCase.VEd_zz(i, 1)))
                    ' In approached mode, the amplifier multiplies the first-order moment plus
                    ' or minus the bow moment NEd·e·sin(πx/L). The sine is 1 at midspan and 0
                    ' at the member ends.
                    If MyMember.ECFactors.SecondOrder = Enum_SecondOrder.Approached Then
                        If Math.Abs(MyEdmax) > 0 Then
                            MEd2_p(i) = etay1_2 * (MyLoadCase.MEd(i) + NEd_mem * e * Math.Sin(Math.PI * MyLoadCase.xSections(i) / MyMember.Length))
                            MEd2_m(i) = etay1_2 * (MyLoadCase.MEd(i) - NEd_mem * e * Math.Sin(Math.PI * MyLoadCase.xSections(i) / MyMember.Length))
                        End If
                        If Math.Abs(MzEdmax) > 0 Then
                            MEd2_zz_p(i) = etaz1_2 * (MyLoadCase.MEd_zz(i) + NEd_mem * ey * Math.Sin(Math.PI * MyLoadCase.xSections(i) / MyMember.Length))
                            MEd2_zz_m(i) = etaz1_2 * (MyLoadCase.MEd_zz(i) - NEd_mem * ey * Math.Sin(Math.PI * MyLoadCase.xSections(i) / MyMember.Length))

                        End If
                    Else 'lsecondary
                        ' In the other mode, the moments are read from the load-case copies
                        ' that the second-order routines computed with +e and −e.
                        If Math.Abs(MyEdmax) > 0 Then
                            MEd2_p(i) = combFleche.MEd(i)
                            MEd2_m(i) = combFleche_m.MEd(i)
                        End If
                        If Math.Abs(MzEdmax) > 0 Then
                            MEd2_zz_p(i) = combFleche_zz.MEd_zz(i)
                            MEd2_zz_m(i) = combFleche_zz_m.MEd_zz(i)
                        End If

                    End If

                    ' Resistances are recomputed with GammaM1 for every section. Unlike the
                    ' first loop, there is no axial or shear guard here.
                    PartiallyEncasedSection_MyNVRd(MyMember, MyMember.Gamma.GammaM1, NEd_mem, VzEd_fo2, NEd_rd2(i), MEd_rd2(i))
                    PartiallyEncasedSection_MzNVRd(MyMember, MyMember.Gamma.GammaM1, NEd_mem, VyEd_fo2, NEd_rd2_zz(i), MEd_rd2_zz(i))

                    If Math.Abs(MyEdmax) > 0 Then
                        ' Both signs are checked about each axis, and the biaxial ratios below
                        ' take all four sign pairs.
                        MyEdNEd2_p(i) = Math.Abs(MEd2_p(i)) / (MEd_rd2(i) * MyMember.CompositeSection.Section.AlphaM())
                        MyEdNEd2_m(i) = Math.Abs(MEd2_m(i)) / (MEd_rd2(i) * MyMember.CompositeSection.Section.AlphaM())
                    End If
                    If Math.Abs(MzEdmax) > 0 Then
                        MzEdNEd2_p(i) = Math.Abs(MEd2_zz_p(i)) / (MEd_rd2_zz(i) * MyMember.CompositeSection.Section.AlphaM())
                        MzEdNEd2_m(i) = Math.Abs(MEd2_zz_m(i)) / (MEd_rd2_zz(i) * MyMember.CompositeSection.Section.AlphaM())
                    End If
                    If Math.Abs(MyEdmax) > 0 AndAlso Math.Abs(MzEdmax) > 0 Then
                        MyEdMzEdNEd_pp(i) = (MyEdNEd2_p(i) + MzEdNEd2_p(i)) * MyMember.CompositeSection.Section.AlphaM()
                        MyEdMzEdNEd_pm(i) = (MyEdNEd2_p(i) + MzEdNEd2_m(i)) * MyMember.CompositeSection.Section.AlphaM()
                        MyEdMzEdNEd_mp(i) = (MyEdNEd2_m(i) + MzEdNEd2_p(i)) * MyMember.CompositeSection.Section.AlphaM()
                        MyEdMzEdNEd_mm(i) = (MyEdNEd2_m(i) + MzEdNEd2_m(i)) * MyMember.CompositeSection.Section.AlphaM()
                    End If

                    If Math.Abs(MyEdmax) > 0 Then
                        ' When the minus case is equal or larger, it replaces the plus case.
                        ' indTemp(0) then records 1 for minus, or keeps 0 for plus.
                        If MyEdNEd2_p(i) >= GammaFLScomb(8) Then
                            GammaFLScomb(8) = MyEdNEd2_p(i)
                            xSectionTemp(8) = MyLoadCase.xSections(i)
                            indTemp(0) = 0
                        End If
                        If MyEdNEd2_m(i) >= GammaFLScomb(8) Then
                            GammaFLScomb(8) = MyEdNEd2_m(i)
                            xSectionTemp(8) = MyLoadCase.xSections(i)
                            indTemp(0) = 1
                        End If

                    End If
                    ' Same running maximum about z in slot 9, with the winning sign recorded
                    ' in indTemp(1).
                    If Math.Abs(MzEdmax) > 0 Then
                        If MzEdNEd2_p(i) >= GammaFLScomb(9) Then
                            GammaFLScomb(9) = MzEdNEd2_p(i)
                            xSectionTemp(9) = MyLoadCase.xSections(i)
                            indTemp(1) = 0
                        End If
                        If MzEdNEd2_m(i) >= GammaFLScomb(9) Then
                            GammaFLScomb(9) = MzEdNEd2_m(i)
                            xSectionTemp(9) = MyLoadCase.xSections(i)
                            indTemp(1) = 1
                        End If
                    End If

                    ' Slot 10 is filled only when both axes carry moment. indTemp(2) takes 0
                    ' to 3 for the pp, pm, mp and mm pairing that governs.
                    If Math.Abs(MyEdmax) > 0 AndAlso Math.Abs(MzEdmax) > 0 Then
                        If MyEdMzEdNEd_pp(i) >= GammaFLScomb(10) Then
                            GammaFLScomb(10) = MyEdMzEdNEd_pp(i)
                            xSectionTemp(10) = MyLoadCase.xSections(i)
                            indTemp(2) = 0
                        End If
                        If MyEdMzEdNEd_pm(i) >= GammaFLScomb(10) Then
                            GammaFLScomb(10) = MyEdMzEdNEd_pm(i)
                            xSectionTemp(10) = MyLoadCase.xSections(i)
                            indTemp(2) = 1
                        End If
                        If MyEdMzEdNEd_mp(i) >= GammaFLScomb(10) Then
                            GammaFLScomb(10) = MyEdMzEdNEd_mp(i)
                            xSectionTemp(10) = MyLoadCase.xSections(i)
                            indTemp(2) = 2
                        End If
                        If MyEdMzEdNEd_mm(i) >= GammaFLScomb(10) Then
                            GammaFLScomb(10) = MyEdMzEdNEd_mm(i)
                            xSectionTemp(10) = MyLoadCase.xSections(i)
                            indTemp(2) = 3
                        End If
                    End If

                Next

            End If
        End If
        Array.Copy(xSectionTemp, xSection, nComb + 1)
        indCombFLS(8) = indTemp(0)
        indCombFLS(9) = indTemp(1)
        indCombFLS(10) = indTemp(2)

    End Sub

End Module
