' Computes fire-situation utilisation ratios for one member with a partially encased composite
' section under the combination I_comb, and returns the governing ratio and its position for each
' of eleven checks. The load case first builds its sections and internal forces. A first-order
' loop then rates axial force, shear, bending and biaxial bending at each section. Buckling ratios
' come from the member slenderness, and second-order bending is checked with positive and negative
' imperfections only when every section passes the axial and shear checks. Slots 0–10 of
' GammaFLScomb hold N, Vy, Vz, My, Mz, MyMz, the y and z buckling ratios, y and z second-order
' bending, and biaxial second-order bending, with -1 marking a check that was not calculated.
Imports System.Math

Partial Module Mod_Calculation

    ''' <summary>
    ''' Calculation of the level of fire loading
    ''' </summary>
    ''' <param name="MyMember"></param>
    ''' <param name="MyLoadCase">Load conditions</param>
    ''' <param name="I_comb">Combination number</param>
    ''' <param name="lbuckling"></param>
    ''' <param name="GammaFLScomb"></param>
    ''' <param name="indCombFLS"></param>
    ''' <param name="xSection"></param>
    ''' <remarks>For partially encased composite sections</remarks>
    Sub FireLoadLevel_CompositeSection(ByVal MyMember As cls_Member, _
                                       ByVal MyLoadCase As cls_LoadCase, _
                                       ByVal I_comb As Integer, _
                                       ByVal lbuckling As Double, _
                                       ByRef GammaFLScomb() As Double, _
                                       ByRef indCombFLS() As Integer, _
                                       ByRef xSection() As Double)

        Dim MEd_y_ext, MEd_z_ext, psi_y, psi_z As Double
        Dim C_my, C_mz, e_0, f_0, Ecm_II, EIyeff_m, EIyIIeff, EIzeff_m, EIzIIeff, fy As Double
        Dim GammaFLS_yz_mm, GammaFLS_yz_mp, GammaFLS_yz_pm, GammaFLS_yz_pp As Double()
        Dim GammaFLS_y2_m, GammaFLS_y2_p, GammaFLS_z2_m, GammaFLS_z2_p As Double()
        Dim GammaFLS_NcRda, GammaFLS_NcRds As Double
        Dim GammaFLS_MyMz, GammaFLS_My, GammaFLS_Mz, GammaFLS_N, GammaFLS_Vz, GammaFLS_Vy As Double()
        Dim indice_YY_ZZ As Int16()
        Dim auyy, auzz, lambdabar_y, lambdabar_z As Double
        Dim calculOK, calculAuNeed, AllSectionVerifAxial, bucklingOK_y, bucklingOK_z As Boolean
        Dim MyLoadCase_Shall_be_displayed_m As Boolean = False

        'Imperfection factors and reduction factors for flexural buckling
        Dim alpha_y As Double = 0.34
        Dim alpha_z As Double = 0.49
        Dim chi_y As Double = 1.0
        Dim chi_z As Double = 1.0
        ' Upper bound 10 gives the eleven result slots; its bound sizes every output array below.
        Dim GammaFLS_NMy(10) As Double

        Dim aux1, aux2_mn, aux2_mp, secondOrderNeeded, calcul2ndOrdreNec As Boolean
        Dim NEd_yy_2ndOrdre_m, NEd_yy_2ndOrdre, MRd_y2 As Double()
        Dim MEd_y, NEd_yy_max As Double
        Dim calculyy_m, calculyy_p, calculzz_m, calculzz_p As cls_LoadCase
        Dim MRd_y, NEd_zz_2ndOrdre_m, NEd_zz_2ndOrdre, MRd_z2 As Double()
        Dim MEd_z, NEd_zz_max As Double
        Dim MRd_z As Double()
        Dim nbSegments, nbCalculations, upBound, lastSection As Integer
        Dim N_Rdy_min, N_Rdz_min, N_cr_y, N_cr_y_II, N_cr_z, N_cr_z_II As Double
        Dim NEd, NplRd_GammaM0, NplRd_GammaM1, NplRk, phi_y, phi_z As Double
        Dim q_y, q_z, Vz_Rd_M1, VEd_z, Vz_Rd_M0, Vy_Rd_M1, VEd_y, Vy_Rd_M0 As Double
        Dim X_sec_GammaFLS_NMy_max, NRd_z, NRd_z2, NRd_y, NRd_y2 As Double()

        'Default value is impossible (can never be reached, meaning: NOT CALCULATED YET)
        For iGamma As Integer = 0 To 10
            GammaFLS_NMy(iGamma) = -1
        Next

        upBound = GammaFLS_NMy.GetUpperBound(0)
        ' ReDim replaces the caller's arrays with fresh 11-element arrays, so any previous
        ' contents passed in are discarded.
        ReDim indCombFLS(upBound)
        ReDim xSection(upBound)
        ReDim GammaFLScomb(upBound)
        ReDim X_sec_GammaFLS_NMy_max(upBound)

        'Initialisation
        ReDim indice_YY_ZZ(2)
        GammaFLS_N = Nothing
        GammaFLS_Vy = Nothing
        GammaFLS_Vz = Nothing
        GammaFLS_My = Nothing
        GammaFLS_Mz = Nothing
        GammaFLS_MyMz = Nothing
        GammaFLS_NcRda = -1
        GammaFLS_NcRds = -1
        GammaFLS_y2_p = Nothing
        GammaFLS_z2_p = Nothing
        GammaFLS_y2_m = Nothing
        GammaFLS_z2_m = Nothing
        GammaFLS_yz_pp = Nothing
        GammaFLS_yz_pm = Nothing
        GammaFLS_yz_mp = Nothing
        GammaFLS_yz_mm = Nothing
        calculyy_p = Nothing
        calculyy_m = Nothing
        calculzz_p = Nothing
        calculzz_m = Nothing
        nbCalculations = 0

        'Definition of eccentricity e_0 and f_0 initially adopted for flexural buckling.
        e_0 = MyMember.Length / 200.0
        ' For a 6 m member, e_0 = 0.03 and f_0 = 0.04; these are the imperfection amplitudes
        ' applied with both signs in the second-order checks.
        f_0 = MyMember.Length / 150.0

        ' Yield strength is taken for the thicker of flange and web.
        fy = MyMember.CompositeSection.Section.LimiteFy(MyMember.ECFactors.SteelStandard, _
                 Max(MyMember.CompositeSection.Section.Tf, MyMember.CompositeSection.Section.Tw))

        'Shear resistances
        Vy_Rd_M0 = MyMember.CompositeSection.Section.Avz(MyMember.ECFactors.Eta) _
                   * fy / Sqrt(3) / MyMember.Gamma.GammaM0
        Vz_Rd_M0 = MyMember.CompositeSection.Section.Avy() _
                   * fy / Sqrt(3) / MyMember.Gamma.GammaM0
        Vy_Rd_M1 = MyMember.CompositeSection.Section.Avz(MyMember.ECFactors.Eta) * fy / Sqrt(3) / MyMember.Gamma.GammaM1
        Vz_Rd_M1 = MyMember.CompositeSection.Section.Avy() * fy / Sqrt(3) / MyMember.Gamma.GammaM1

        'Normal and plastic resistance of the section
        NplRk = MyMember.CompositeSection.NplRk(MyMember)
        NplRd_GammaM0 = MyMember.CompositeSection.NplRd(MyMember, MyMember.Gamma.GammaM0)
        NplRd_GammaM1 = MyMember.CompositeSection.NplRd(MyMember, MyMember.Gamma.GammaM1)

        aux1 = False
        aux2_mp = False
        aux2_mn = False
        calcul2ndOrdreNec = False
        calculOK = True
        secondOrderNeeded = False
        bucklingOK_z = True

        ' SectionsDefinition must run before xSections is read, and both InternalForces calls must
        ' run before MEd, VEd, MEd_zz and VEd_zz are read in the loops below.
        MyLoadCase.SectionsDefinition(MyMember)
        lastSection = MyLoadCase.xSections.Count - 1
        nbSegments = lastSection - 1
        MyLoadCase.InternalForces(MyMember)
        MyLoadCase.InternalForces_zz(MyMember)
        nbCalculations = nbCalculations + 1

        ReDim NRd_y(lastSection)
        ReDim NRd_z(lastSection)
        ReDim MRd_y(lastSection)
        ReDim MRd_z(lastSection)
        ReDim GammaFLS_N(lastSection)
        ReDim GammaFLS_Vy(lastSection)
        ReDim GammaFLS_Vz(lastSection)
        ReDim GammaFLS_My(lastSection)
        ReDim GammaFLS_Mz(lastSection)
        ReDim GammaFLS_MyMz(lastSection)
        ReDim NRd_y2(lastSection)
        ReDim NRd_z2(lastSection)
        ReDim MRd_y2(lastSection)
        ReDim MRd_z2(lastSection)
        ReDim NEd_yy_2ndOrdre(lastSection)
        ReDim NEd_zz_2ndOrdre(lastSection)
        ReDim NEd_yy_2ndOrdre_m(lastSection)
        ReDim NEd_zz_2ndOrdre_m(lastSection)

        ' Per-section ratios start at -1, so a section whose bending ratio is skipped keeps -1
        ' instead of the 0 left by ReDim.
        For iSection As Integer = 0 To lastSection
            GammaFLS_N(iSection) = -1
            GammaFLS_Vy(iSection) = -1
            GammaFLS_Vz(iSection) = -1
            GammaFLS_My(iSection) = -1
            GammaFLS_Mz(iSection) = -1
            GammaFLS_MyMz(iSection) = -1
        Next

        GammaFLS_NcRda = -1
        GammaFLS_NcRds = -1
        ReDim GammaFLS_y2_p(lastSection)
        ReDim GammaFLS_z2_p(lastSection)
        ReDim GammaFLS_y2_m(lastSection)
        ReDim GammaFLS_z2_m(lastSection)
        ReDim GammaFLS_yz_pp(lastSection)
        ReDim GammaFLS_yz_pm(lastSection)
        ReDim GammaFLS_yz_mp(lastSection)
        ReDim GammaFLS_yz_mm(lastSection)

        ' Filling with -1 after the ReDim at the top makes the first section always win the ">="
        ' comparisons below; slots 6–10 keep -1 when their branch is skipped.
        For iGamma As Integer = 0 To upBound
            GammaFLScomb(iGamma) = -1
            X_sec_GammaFLS_NMy_max(iGamma) = -1
        Next

        NEd = MyLoadCase.AxialForce
        NEd_yy_max = 0.0
        NEd_zz_max = 0.0

        'Loop over the member to calculate the load levels (1st order)
        For iSection As Integer = 0 To lastSection
            MEd_y = MyLoadCase.MEd(iSection)
            ' Two shear values are stored per section, and the larger magnitude governs.
            VEd_y = Max(Abs(MyLoadCase.VEd(iSection, 0)), Abs(MyLoadCase.VEd(iSection, 1)))
            MEd_z = MyLoadCase.MEd_zz(iSection)
            VEd_z = Max(Abs(MyLoadCase.VEd_zz(iSection, 0)), Abs(MyLoadCase.VEd_zz(iSection, 1)))

            'Normal load level
            GammaFLS_N(iSection) = NEd / NplRd_GammaM0

            'Shear load levels
            GammaFLS_Vy(iSection) = VEd_y / Vy_Rd_M0
            GammaFLS_Vz(iSection) = VEd_z / Vz_Rd_M0

            'Resistances under axial and shear forces
            If GammaFLS_N(iSection) <= 1 AndAlso GammaFLS_Vy(iSection) <= 1 Then
                Call PartiallyEncasedSection_MyNVRd(MyMember, MyMember.Gamma.GammaM0, NEd, VEd_y, NRd_y(iSection), MRd_y(iSection))
            End If
            If GammaFLS_N(iSection) <= 1 AndAlso GammaFLS_Vz(iSection) <= 1 Then
                Call PartiallyEncasedSection_MzNVRd(MyMember, MyMember.Gamma.GammaM0, NEd, VEd_z, NRd_z(iSection), MRd_z(iSection))
            End If

            'Flexural load levels
            If GammaFLS_N(iSection) <= 1 AndAlso GammaFLS_Vy(iSection) <= 1 Then
                ' Dividing by MRd times AlphaM makes the ratio reach 1 at AlphaM times the reduced
                ' plastic moment.
                GammaFLS_My(iSection) = Abs(MEd_y) / (MRd_y(iSection) * MyMember.CompositeSection.Section.AlphaM())
            End If
            If GammaFLS_N(iSection) <= 1 AndAlso GammaFLS_Vz(iSection) <= 1 Then
                GammaFLS_Mz(iSection) = Abs(MEd_z) / (MRd_z(iSection) * MyMember.CompositeSection.Section.AlphaM())
            End If
            'Biaxial load level
            If GammaFLS_N(iSection) <= 1 AndAlso GammaFLS_Vy(iSection) <= 1 AndAlso GammaFLS_Vz(iSection) <= 1 Then
                ' Multiplying back by AlphaM turns the sum into |MEd_y|/MRd_y + |MEd_z|/MRd_z,
                ' e.g. 0.4 + 0.3 = 0.7 whatever AlphaM is.
                GammaFLS_MyMz(iSection) = (GammaFLS_My(iSection) + GammaFLS_Mz(iSection)) * MyMember.CompositeSection.Section.AlphaM()
            End If

            'Maximum load levels and their positions
            If GammaFLS_N(iSection) >= GammaFLScomb(0) Then
                GammaFLScomb(0) = GammaFLS_N(iSection)
                X_sec_GammaFLS_NMy_max(0) = MyLoadCase.xSections(iSection)
            End If
            If GammaFLS_Vy(iSection) >= GammaFLScomb(1) Then
                GammaFLScomb(1) = GammaFLS_Vy(iSection)
                X_sec_GammaFLS_NMy_max(1) = MyLoadCase.xSections(iSection)
            End If
            If GammaFLS_Vz(iSection) >= GammaFLScomb(2) Then
                GammaFLScomb(2) = GammaFLS_Vz(iSection)
                X_sec_GammaFLS_NMy_max(2) = MyLoadCase.xSections(iSection)
            End If
            If GammaFLS_My(iSection) >= GammaFLScomb(3) Then
                GammaFLScomb(3) = GammaFLS_My(iSection)
                X_sec_GammaFLS_NMy_max(3) = MyLoadCase.xSections(iSection)
            End If
            If GammaFLS_Mz(iSection) >= GammaFLScomb(4) Then
                GammaFLScomb(4) = GammaFLS_Mz(iSection)
                X_sec_GammaFLS_NMy_max(4) = MyLoadCase.xSections(iSection)
            End If
            If GammaFLS_MyMz(iSection) >= GammaFLScomb(5) Then
                GammaFLScomb(5) = GammaFLS_MyMz(iSection)
                X_sec_GammaFLS_NMy_max(5) = MyLoadCase.xSections(iSection)
            End If

            'Saving maximum bending moments (in y,z)
            If Abs(MEd_y) >= Abs(NEd_yy_max) Then
                NEd_yy_max = MEd_y
            End If
            If Abs(MEd_z) >= Abs(NEd_zz_max) Then
                NEd_zz_max = MEd_z
            End If
        Next 'Loop over the member

        ' Second-order checks further down run only when the worst axial and both worst shear
        ' ratios are at most 1.
        AllSectionVerifAxial = GammaFLScomb(0) <= 1.0 AndAlso GammaFLScomb(1) <= 1.0 AndAlso GammaFLScomb(2) <= 1.0

        ' The simplified fire method uses Ecm; otherwise the modulus depends on the combination
        ' through Ecefff.
        If MyMember.ElementType = Enum_ElementTypes.PartiallyEncased And MyMember.Fire.Method = Enum_FireCalculationMethod.Simplified Then
            Ecm_II = MyMember.CompositeSection.Ecm()
        Else
            Ecm_II = MyMember.CompositeSection.Ecefff(MyMember, I_comb)
        End If

        ' The stiffnesses from arguments 0.9 and 0.5 feed the second-order analyses and
        ' N_cr_y_II/N_cr_z_II; the buckling check uses separate stiffnesses from 1.0 and 0.6.
        EIyIIeff = MyMember.CompositeSection.EIyeff(0.9, 0.5, Ecm_II)
        EIzIIeff = MyMember.CompositeSection.EIzeff(0.9, 0.5, Ecm_II)

        If Abs(NEd_yy_max) > 0.0 Then aux1 = True
        If Abs(NEd_zz_max) > 0.0 Then aux2_mp = True
        If Abs(NEd_yy_max) > 0.0 And Abs(NEd_zz_max) > 0.0 Then aux2_mn = True
        calculAuNeed = True
        calcul2ndOrdreNec = False
        ' Four copies of the load case receive the second-order results so that MyLoadCase itself
        ' keeps its first-order forces.
        If AllSectionVerifAxial Then
            calculyy_p = New cls_LoadCase(MyLoadCase)
            calculyy_m = New cls_LoadCase(MyLoadCase)
            calculzz_p = New cls_LoadCase(MyLoadCase)
            calculzz_m = New cls_LoadCase(MyLoadCase)
            'Second order bending moments along y-y
            If Abs(NEd_yy_max) > 0.0 Then
                ' Each axis is analysed with +e_0 and -e_0 (or ±f_0) because the imperfection can
                ' bow either way.
                Call CalculAu2ndOrdre_yy(MyMember, EIyIIeff, e_0, calculyy_p, calculAuNeed, calcul2ndOrdreNec)
                If calcul2ndOrdreNec Then secondOrderNeeded = True
                If calculAuNeed Then
                    Call CalculAu2ndOrdre_yy(MyMember, EIyIIeff, -e_0, calculyy_m, calculAuNeed, calcul2ndOrdreNec)
                End If
                If calcul2ndOrdreNec Then secondOrderNeeded = True
            End If
            'Second order bending moments along z-z
            If Abs(NEd_zz_max) > 0.0 Then
                ' Once calculAuNeed becomes false, the remaining analyses are skipped and calculOK
                ' is cleared.
                If calculAuNeed Then Call CalculAu2ndOrdre_zz(MyMember, EIzIIeff, f_0, calculzz_p, calculAuNeed, calcul2ndOrdreNec)
                If calcul2ndOrdreNec Then secondOrderNeeded = True
                If calculAuNeed Then Call CalculAu2ndOrdre_zz(MyMember, EIzIIeff, -f_0, calculzz_m, calculAuNeed, calcul2ndOrdreNec)
                If calcul2ndOrdreNec Then secondOrderNeeded = True
            End If
            If Not calculAuNeed Then calculOK = False
        End If 'AllSectionVerifAxial

        'Flexural buckling resistance
        EIyeff_m = MyMember.CompositeSection.EIyeff(1.0, 0.6, Ecm_II)
        EIzeff_m = MyMember.CompositeSection.EIzeff(1.0, 0.6, Ecm_II)
        ' Critical force grows with the effective stiffness and falls with the square of
        ' lbuckling; lambdabar is sqrt(NplRk/N_cr), so NplRk = N_cr gives 1.0.
        N_cr_y = 9.869604401089358 * EIyeff_m / (lbuckling ^ 2)
        N_cr_z = 9.869604401089358 * EIzeff_m / (lbuckling ^ 2)
        lambdabar_y = Sqrt(NplRk / N_cr_y)
        lambdabar_z = Sqrt(NplRk / N_cr_z)

        ' If either slenderness exceeds 2, no buckling ratio is recorded and slots 6 and 7 keep
        ' -1.
        If lambdabar_y <= 2.0 And lambdabar_z <= 2.0 Then

            ' At slenderness 0.2 or below, chi keeps its initial 1.0, i.e. no reduction.
            If lambdabar_y > 0.2 Then
                phi_y = 0.5 * (1 + alpha_y * (lambdabar_y - 0.2) + lambdabar_y ^ 2)
                ' Example with lambdabar_y = 1.0 and alpha_y = 0.34: phi_y = 0.5*(1 + 0.272 + 1) =
                ' 1.136 and chi_y = 1/(1.136 + sqrt(1.2905 - 1)) ≈ 0.597.
                chi_y = Min(1 / (phi_y + Sqrt(phi_y ^ 2 - lambdabar_y ^ 2)), 1.0)
            End If
            If lambdabar_z > 0.2 Then
                phi_z = 0.5 * (1 + alpha_z * (lambdabar_z - 0.2) + lambdabar_z ^ 2)
                chi_z = Min(1 / (phi_z + Sqrt(phi_z ^ 2 - lambdabar_z ^ 2)), 1.0)
            End If

            N_Rdy_min = chi_y * NplRd_GammaM1
            N_Rdz_min = chi_z * NplRd_GammaM1

            ' Ratio of the combination's axial force to the reduced resistance chi times
            ' NplRd_GammaM1, for each axis.
            GammaFLS_NcRda = MyLoadCase.AxialForce / N_Rdy_min
            GammaFLS_NcRds = MyLoadCase.AxialForce / N_Rdz_min

            'Record of the buckling load levels
            GammaFLScomb(6) = GammaFLS_NcRda
            GammaFLScomb(7) = GammaFLS_NcRds
        Else
            bucklingOK_y = False
            bucklingOK_z = False
        End If

        ' Second-order bending is checked only when at least one axis carries moment, no analysis
        ' failed and all sections passed the axial and shear checks, which also guarantees the
        ' load-case copies exist.
        If (Abs(NEd_yy_max) + Abs(NEd_zz_max)) > 0.0 Then
            If calculAuNeed Then
                If AllSectionVerifAxial Then
                    MyLoadCase_Shall_be_displayed_m = True

                    N_cr_y_II = 9.869604401089358 * EIyIIeff / (lbuckling ^ 2)
                    N_cr_z_II = 9.869604401089358 * EIzIIeff / (lbuckling ^ 2)

                    'Equivalent moment factor along y-y
                    q_y = EquivalentUniformLoad(MyLoadCase, 0, lastSection)
                    ' PsiForLinearM supplies MEd_y_ext and psi_y, which choose C_my below.
                    PsiForLinearM(0, lastSection, MyLoadCase.MEd, MEd_y_ext, psi_y)
                    ' When the moment from the equivalent load, q·L²/8, is negligible against the
                    ' extreme moment, or q itself is near zero, the diagram is treated as linear:
                    ' psi_y = 1 gives 1.10, psi_y = -0.5 gives 0.44, and the 0.44 floor holds for
                    ' lower psi_y.
                    If (Abs(MEd_y_ext) > 0.000001 AndAlso Abs(q_y) * MyMember.Length ^ 2 / 8 / Abs(MEd_y_ext) <= 0.000001) _
                       OrElse Abs(q_y) <= 0.000001 Then
                        C_my = Max(0.66 + 0.44 * psi_y, 0.44)
                    Else
                        ' Otherwise (a non-negligible distributed load) C_my is taken as 1.0.
                        C_my = 1.0
                    End If

                    'Equivalent moment factor along z-z
                    q_z = EquivalentUniformLoad_zz(MyLoadCase)
                    PsiForLinearM(0, lastSection, MyLoadCase.MEd_zz, MEd_z_ext, psi_z)
                    If (Abs(MEd_z_ext) > 0.000001 AndAlso Abs(q_z) * MyMember.Length ^ 2 / 8 / Abs(MEd_z_ext) < 0.000001) _
                       OrElse Abs(q_z) <= 0.000001 Then
                        C_mz = Max(0.66 + 0.44 * psi_z, 0.44)
                    Else
                        C_mz = 1.0
                    End If

                    'Amplification factors for the 2nd order bending moments
                    auyy = Max(C_my / (1 - NEd / N_cr_y_II), 1.0)
                    auzz = Max(C_mz / (1 - NEd / N_cr_z_II), 1.0)

                    For iSection As Integer = 0 To lastSection
                        VEd_y = Max(Abs(MyLoadCase.VEd(iSection, 0)), Abs(MyLoadCase.VEd(iSection, 1)))
                        VEd_z = Max(Abs(MyLoadCase.VEd_zz(iSection, 0)), Abs(MyLoadCase.VEd_zz(iSection, 1)))
                        ' The approached option amplifies first-order moments plus an imperfection
                        ' moment; any other option reads the moments from the ±e_0 and ±f_0
                        ' analyses.
                        If MyMember.ECFactors.SecondOrder = Enum_SecondOrder.Approached Then
                            If Abs(NEd_yy_max) > 0.0 Then
                                ' The imperfection moment follows a half sine: it is zero at the
                                ' ends and NEd·e_0 at mid-length.
                                NEd_yy_2ndOrdre(iSection) = auyy * (MyLoadCase.MEd(iSection) + NEd * e_0 * Sin(PI * MyLoadCase.xSections(iSection) / MyMember.Length))
                                NEd_yy_2ndOrdre_m(iSection) = auyy * (MyLoadCase.MEd(iSection) - NEd * e_0 * Sin(PI * MyLoadCase.xSections(iSection) / MyMember.Length))
                            End If
                            If Abs(NEd_zz_max) > 0.0 Then
                                NEd_zz_2ndOrdre(iSection) = auzz * (MyLoadCase.MEd_zz(iSection) + NEd * f_0 * Sin(PI * MyLoadCase.xSections(iSection) / MyMember.Length))
                                NEd_zz_2ndOrdre_m(iSection) = auzz * (MyLoadCase.MEd_zz(iSection) - NEd * f_0 * Sin(PI * MyLoadCase.xSections(iSection) / MyMember.Length))
                            End If
                        Else
                            If Abs(NEd_yy_max) > 0.0 Then
                                NEd_yy_2ndOrdre(iSection) = calculyy_p.MEd(iSection)
                                NEd_yy_2ndOrdre_m(iSection) = calculyy_m.MEd(iSection)
                            End If
                            If Abs(NEd_zz_max) > 0.0 Then
                                NEd_zz_2ndOrdre(iSection) = calculzz_p.MEd_zz(iSection)
                                NEd_zz_2ndOrdre_m(iSection) = calculzz_m.MEd_zz(iSection)
                            End If
                        End If

                        ' Resistances for the second-order checks use GammaM1, while the
                        ' first-order checks used GammaM0.
                        Call PartiallyEncasedSection_MyNVRd(MyMember, MyMember.Gamma.GammaM1, NEd, VEd_y, NRd_y2(iSection), MRd_y2(iSection))
                        Call PartiallyEncasedSection_MzNVRd(MyMember, MyMember.Gamma.GammaM1, NEd, VEd_z, NRd_z2(iSection), MRd_z2(iSection))

                        'The sign of the 2nd order bending moment alternates: both signs are checked
                        If Abs(NEd_yy_max) > 0.0 Then
                            GammaFLS_y2_p(iSection) = Abs(NEd_yy_2ndOrdre(iSection)) / (MRd_y2(iSection) * MyMember.CompositeSection.Section.AlphaM())
                            GammaFLS_y2_m(iSection) = Abs(NEd_yy_2ndOrdre_m(iSection)) / (MRd_y2(iSection) * MyMember.CompositeSection.Section.AlphaM())
                        End If
                        If Abs(NEd_zz_max) > 0.0 Then
                            GammaFLS_z2_p(iSection) = Abs(NEd_zz_2ndOrdre(iSection)) / (MRd_z2(iSection) * MyMember.CompositeSection.Section.AlphaM())
                            GammaFLS_z2_m(iSection) = Abs(NEd_zz_2ndOrdre_m(iSection)) / (MRd_z2(iSection) * MyMember.CompositeSection.Section.AlphaM())
                        End If
                        ' All four sign pairings are formed because positive and negative
                        ' imperfections in y and z can combine either way.
                        If Abs(NEd_yy_max) > 0.0 And Abs(NEd_zz_max) > 0.0 Then
                            GammaFLS_yz_pp(iSection) = (GammaFLS_y2_p(iSection) + GammaFLS_z2_p(iSection)) * MyMember.CompositeSection.Section.AlphaM()
                            GammaFLS_yz_pm(iSection) = (GammaFLS_y2_p(iSection) + GammaFLS_z2_m(iSection)) * MyMember.CompositeSection.Section.AlphaM()
                            GammaFLS_yz_mp(iSection) = (GammaFLS_y2_m(iSection) + GammaFLS_z2_p(iSection)) * MyMember.CompositeSection.Section.AlphaM()
                            GammaFLS_yz_mm(iSection) = (GammaFLS_y2_m(iSection) + GammaFLS_z2_m(iSection)) * MyMember.CompositeSection.Section.AlphaM()
                        End If

                        'Maximum 2nd order load levels and their positions
                        If Abs(NEd_yy_max) > 0.0 Then
                            If GammaFLS_y2_p(iSection) >= GammaFLScomb(8) Then
                                GammaFLScomb(8) = GammaFLS_y2_p(iSection)
                                X_sec_GammaFLS_NMy_max(8) = MyLoadCase.xSections(iSection)
                                ' indice_YY_ZZ records which sign won: 0 for plus, 1 for minus;
                                ' because the minus case is tested second with ">=", it wins ties.
                                indice_YY_ZZ(0) = 0
                            End If
                            If GammaFLS_y2_m(iSection) >= GammaFLScomb(8) Then
                                GammaFLScomb(8) = GammaFLS_y2_m(iSection)
                                X_sec_GammaFLS_NMy_max(8) = MyLoadCase.xSections(iSection)
                                indice_YY_ZZ(0) = 1
                            End If
                        End If
                        If Abs(NEd_zz_max) > 0.0 Then
                            If GammaFLS_z2_p(iSection) >= GammaFLScomb(9) Then
                                GammaFLScomb(9) = GammaFLS_z2_p(iSection)
                                X_sec_GammaFLS_NMy_max(9) = MyLoadCase.xSections(iSection)
                                indice_YY_ZZ(1) = 0
                            End If
                            If GammaFLS_z2_m(iSection) >= GammaFLScomb(9) Then
                                GammaFLScomb(9) = GammaFLS_z2_m(iSection)
                                X_sec_GammaFLS_NMy_max(9) = MyLoadCase.xSections(iSection)
                                indice_YY_ZZ(1) = 1
                            End If
                        End If
                        If Abs(NEd_yy_max) > 0.0 And Abs(NEd_zz_max) > 0.0 Then
                            ' For the biaxial slot the index is 0 = ++, 1 = +-, 2 = -+, 3 = --,
                            ' with later combinations winning ties.
                            If GammaFLS_yz_pp(iSection) >= GammaFLScomb(10) Then
                                GammaFLScomb(10) = GammaFLS_yz_pp(iSection)
                                X_sec_GammaFLS_NMy_max(10) = MyLoadCase.xSections(iSection)
                                indice_YY_ZZ(2) = 0
                            End If

                            If GammaFLS_yz_pm(iSection) >= GammaFLScomb(10) Then
                                GammaFLScomb(10) = GammaFLS_yz_pm(iSection)
                                X_sec_GammaFLS_NMy_max(10) = MyLoadCase.xSections(iSection)
                                indice_YY_ZZ(2) = 1
                            End If

                            If GammaFLS_yz_mp(iSection) >= GammaFLScomb(10) Then
                                GammaFLScomb(10) = GammaFLS_yz_mp(iSection)
                                X_sec_GammaFLS_NMy_max(10) = MyLoadCase.xSections(iSection)
                                indice_YY_ZZ(2) = 2
                            End If

                            If GammaFLS_yz_mm(iSection) >= GammaFLScomb(10) Then
                                GammaFLScomb(10) = GammaFLS_yz_mm(iSection)
                                X_sec_GammaFLS_NMy_max(10) = MyLoadCase.xSections(iSection)
                                indice_YY_ZZ(2) = 3
                            End If
                        End If

                    Next
                End If
            End If
        End If

        ' Every slot is stamped with the same combination number, so a caller comparing
        ' combinations can tell which one produced each governing ratio and its position.
        For iGamma As Integer = 0 To upBound
            xSection(iGamma) = X_sec_GammaFLS_NMy_max(iGamma)
            indCombFLS(iGamma) = I_comb
        Next

    End Sub

End Module
