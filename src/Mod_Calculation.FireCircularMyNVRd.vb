Partial Module Mod_Calculation

#Region "Fields"

#End Region

#Region "CLASS 1, 2 & 3 - STEEL COMPRESSION - CIRCULAR SECTION"

    ' A.6 - INTERACTION BETWEEN AXIAL FORCE & BENDING MOMENT FOR CIRCULAR SECTION
    ' -------------------------------------------------------------------------
    ' Stability rules reference : EN 1993-1-1 &1

    Sub CircularSection_MyNVfiRd_Circulaire(ByVal MyMember As cls_Member, ByVal period As Double, ByVal theta As Double, ByVal theta_s As Double, ByVal ep_500 As Double, ByVal NfiEd As Double, ByVal VzfiEd As Double, _
                                            ByRef zANP As Double, ByRef MNVfiRd As Double)
        ' NfiEd     Axial compression [kN]
        ' VzfiEd   Shear force at fire situation [kN]
        ' zANP      : Position of the plastic neutral axe, from the center of gravity of  composite section [mm]
        ' period: (N/m2) or theta (°C)
        ' ep_500 : Thickness of protection depending of the fire resistance period (in mm)
        ' MNVfiRd  : DESIGN moment resistance of the section under fire with axial compression & shear force example: 20.5 meanings a positive moment of 20.5 [kN.m]
        ' theta_s   : Steel temperature [°C]

        Dim MyCompositeSection As New cls_CompositeSection(MyMember.CompositeSection)

        Dim fy As Double
        ' The strengths returned by the section are scaled by 1000 so they match the areas and
        ' forces used below; fsk and fck get the same scaling.
        fy = 1000 * MyCompositeSection.Section.LimiteFy()

        Dim Gamma_M0fi As Double
        Gamma_M0fi = MyMember.Gamma.GammaMfi_steel

        Dim fsk As Double
        fsk = 1000 * MyCompositeSection.fsk()

        Dim Gamma_ssfi As Double
        Gamma_ssfi = MyMember.Gamma.GammaMfi_reinforcingbars

        Dim fck As Double
        fck = 1000 * MyCompositeSection.fck()

        Dim Gamma_c_fi As Double
        Gamma_c_fi = MyMember.Gamma.GammaMfi_concrete

        ' Rc takes part in the geometry only for Rolled_Catalogue profiles; it is zeroed
        ' otherwise, so every Rc term (Ac1, A_Webc built from Rc) drops out for other profile
        ' types.
        Dim MyRc As Double = MyCompositeSection.Section.Rc
        If Not MyCompositeSection.Section.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue Then
            MyRc = 0
        End If

        ' ==================================================================================

        If NfiEd < 0 Then
            ' A negative NfiEd is rejected with -1 in both outputs; callers must test for this
            ' sentinel before using zANP or MNVfiRd.
            zANP = -1
            MNVfiRd = -1
            Exit Sub
        Else

            ' Zero is the default result and is kept whenever no region test below succeeds.
            zANP = 0
            MNVfiRd = 0

        End If

        ' Material Strength

        Dim Fc_theta As Double
        ' Concrete design strength at temperature theta: 0.85 times the reduction factor from
        ' FacteurReductionTemp, times fck, divided by the concrete partial factor.
        Fc_theta = 0.85 * FacteurReductionTemp(5, theta, 0) * fck / Gamma_c_fi

        Dim Fa_theta As Double
        ' Steel profile strength is the mean of two reduction factors taken at theta, not theta_s,
        ' times fy over the steel partial factor.
        Fa_theta = 0.5 * (FacteurReductionTemp(1, theta, 0) + FacteurReductionTemp(8, theta, 0)) * fy / Gamma_M0fi

        Dim As_steel As Double
        As_steel = MyCompositeSection.Section.Area()

        Dim Fs_theta As Double
        ' Bar strength uses theta_s, so bars and profile can be at different temperatures; again
        ' the mean of two reduction factors, times fsk over the bar partial factor.
        Fs_theta = 0.5 * (FacteurReductionTemp(7, theta_s, 0) + FacteurReductionTemp(9, theta_s, 0)) * fsk / Gamma_ssfi

        Dim A_reinforcing_bars As Double
        A_reinforcing_bars = MyCompositeSection.Areas()

        ' 1. NpaTethay (Yield capacity of steel with tickness less 40mm)

        Dim yAxisShearEdfi_reduct As Double

        Dim A_Web As Double
        ' Steel area left after removing 2·Bf·Tf, used as the shear area for VplRdfi.
        A_Web = As_steel - 2 * MyCompositeSection.Section.Bf * MyCompositeSection.Section.Tf

        Dim VplRdfi As Double
        ' Plastic shear resistance in fire: shear area times Fa_theta over the square root of 3.
        VplRdfi = A_Web * Fa_theta / Math.Sqrt(3)

        ' Reduction factor rho: 0 up to half of VplRdfi, then (2·|V|/VplRdfi − 1)², then 1 beyond
        ' VplRdfi. For example |V| = 0.75·VplRdfi gives (1.5 − 1)² = 0.25. It is applied later as
        ' (1 − rho) on Ac1 and A_Webc only.
        If Math.Abs(VzfiEd) <= 0.5 * VplRdfi Then
            yAxisShearEdfi_reduct = 0
        ElseIf Math.Abs(VzfiEd) <= VplRdfi Then
            yAxisShearEdfi_reduct = ((2 * Math.Abs(VzfiEd) / VplRdfi) - 1) ^ 2
        Else
            yAxisShearEdfi_reduct = 1
        End If

        ' 2. NpaAy & NpaC (Yield in canvera of concrete)

        ' diam_c: external diameter of the circular section
        Dim Rayon_int
        ' The radius is reduced by the protection thickness ep_500. For example Rayon_c = 200 and
        ' ep_500 = 20 give Rayon_int = 180 and diam_c = 360.
        Rayon_int = Rayon_c - ep_500

        Dim diam_c As Double
        diam_c = 2 * Rayon_int

        Dim Dext_c As Double
        Dext_c = diam_c

        Dim As_beton As Double
        ' The concrete area is Ac() minus the annulus between Rayon_c and Rayon_int. With 200 and
        ' 180 the annulus is π·7600, about 23 876.
        As_beton = MyCompositeSection.Ac() - Math.PI * (Rayon_c ^ 2 - Rayon_int ^ 2)

        Dim NplRdfi As Double
        ' Full plastic axial resistance: each material's area times its fire design strength,
        ' summed over profile, concrete and bars.
        NplRdfi = As_steel * Fa_theta + As_beton * Fc_theta + A_reinforcing_bars * Fs_theta

        ' 3. Classification of a section and sign of the axial strength N
        If Math.Abs(NfiEd) >= NplRdfi Then
            ' When the compression reaches NplRdfi no bending capacity is left, so the routine
            ' returns zero for both zANP and MNVfiRd.
            zANP = 0
            MNVfiRd = 0
            Exit Sub
        End If

        ' 3. Calculation of N & MNRd
        Dim VectorZp As New List(Of Integer)
        ' Fills VectorZp, which is then passed unchanged to every Calculer_AsTen_z call below.
        MyCompositeSection.zBasEnHaut(VectorZp)

        Dim AsTen As Double
        Dim zGs_steel As Double
        Dim zGs_MyReinforcingBars As Double
        AsTen = 0
        zGs_steel = 0
        zGs_MyReinforcingBars = 0

        Dim dw As Double
        ' The first trial level is the outer edge of the profile at −Htotal/2, measured from the
        ' section centre.
        dw = -MyCompositeSection.Section.Htotal() / 2
        Dim gama As Double
        ' |dw|·2/diam_c equals |dw|/Rayon_int, so gama is the half-angle of the circular segment
        ' cut at that level. Math.Acos returns NaN when |dw| exceeds Rayon_int, so Htotal/2 must
        ' not exceed the reduced radius.
        gama = Math.Acos(Math.Abs(dw) / diam_c * 2)

        Dim Ac_steel As Double
        ' Area of the circular segment beyond distance |dw| from the centre: gama·R² −
        ' R·|dw|·sin(gama), with R = diam_c/2. For diam_c = 400 and |dw| = 100, gama = π/3 and the
        ' area is 41 888 − 17 321 ≈ 24 567.
        Ac_steel = 2 * ((gama / (2 * Math.PI)) * Math.PI * (diam_c ^ 2) / 4 - (diam_c * Math.Abs(dw) * Math.Sin(gama)) / 4)

        ' Calculer_AsTen_z returns, for the level dw, AsTen together with zGs_steel and
        ' zGs_MyReinforcingBars. These feed the tension force and the centroid and moment sums
        ' below.
        MyCompositeSection.Calculer_AsTen_z(dw, VectorZp, AsTen, zGs_steel, zGs_MyReinforcingBars)

        Dim NssTen As Double 'tension force in the reinforcing bars
        NssTen = AsTen * Fs_theta


        Dim Npy_c As Double
        ' Npy_c removes from NplRdfi the bar force and the concrete force of the segment (net of
        ' AsTen). The test compares NfiEd with Npy_c − NssTen to decide whether the neutral axis
        ' lies in the band between −Dext_c/2 and −Htotal/2.
        Npy_c = NplRdfi - NssTen - (Ac_steel - AsTen) * Fc_theta

        Dim ubDepart As Double
        Dim ubInitial As Double
        Dim As_c_steel_ten As Double
        Dim yG_A_after As Double
        Dim yG_Sz_after As Double
        Dim yG_Sy_after As Double
        Dim yGc_AY_c_after As Double
        Dim T_ten As Double
        Dim zcT As Double
        Dim Ac1 As Double
        Dim A_Webc As Double
        Dim yOC As Double
        Dim ASynsa As Double
        Dim yAxisSector_A1 As Double
        Dim S1 As Double
        Dim S2 As Double
        Dim Cy As Double
        Dim CyG1 As Double
        Dim CZG_1 As Double
        Dim zcA1 As Double
        Dim yOCG As Double
        Dim AsTen2 As Double
        Dim zGs_steel2 As Double
        Dim zGs_MyReinforcingBars2 As Double

        ' The regions are tried from the outer concrete inwards. The first test that succeeds
        ' selects the band, which is then bisected, and the routine exits from it.
        If NfiEd >= Npy_c - NssTen Then

            ubDepart = -Dext_c / 2
            ubInitial = -MyCompositeSection.Section.Htotal / 2
            zANP = ubInitial

            ' Stops when Npy_c − NssTen matches NfiEd within IsEqual, compared directly for zero
            ' load and as a ratio of 1 otherwise. If the boundary values already match, the body
            ' never runs and zANP stays at ubInitial.
            ' It also stops once the midpoint of the bracket equals one of its ends.
            While ((IsEqual(NfiEd, 0) AndAlso Not IsEqual(Npy_c, NssTen)) OrElse (Not IsEqual(NfiEd, 0) AndAlso Not IsEqual((Npy_c - NssTen) / NfiEd, 1))) AndAlso (ubDepart + ubInitial) / 2 <> ubDepart AndAlso (ubDepart + ubInitial) / 2 <> ubInitial

                ' Midpoint of the bracket [ubDepart, ubInitial]. With Dext_c = 360 and Htotal =
                ' 300 the first trial is (−180 − 150)/2 = −165.
                zANP = (ubDepart + ubInitial) / 2
                gama = Math.Acos(Math.Abs(zANP) / diam_c * 2)
                Ac_steel = 2 * ((gama / (2 * Math.PI)) * Math.PI * (diam_c ^ 2) / 4 - (diam_c * Math.Abs(zANP) * Math.Sin(gama)) / 4)

                MyCompositeSection.Calculer_AsTen_z(zANP, VectorZp, AsTen, zGs_steel, zGs_MyReinforcingBars)

                NssTen = AsTen * Fs_theta
                Npy_c = NplRdfi - NssTen - (Ac_steel - AsTen) * Fc_theta

                ' The bracket is narrowed on the side shown by the same inequality used for region
                ' selection, so each pass halves the interval.
                If NfiEd >= Npy_c - NssTen Then
                    'diplacement in a ubTemp to ubFinal
                    ubInitial = zANP

                Else
                    'diplacement in a ubInitial to ubTemp
                    ubDepart = zANP

                End If

            End While

            ' Resistance value of the composite section in plastic in bending

            MNVfiRd = 2 * zGs_MyReinforcingBars * Fs_theta

            ' Area of the sector of half-angle gama, gama·R².
            As_c_steel_ten = gama * (diam_c ^ 2) / 4
            ' Distance from the extreme fibre to the sector centroid: R minus
            ' 2R·sin(gama)/(3·gama).
            yG_A_after = (diam_c / 2) - ((2 * (diam_c / 2)) / (3 * gama)) * Math.Sin(gama)

            ' Area of the triangle inside the sector, R²·sin(gama)·cos(gama). Sector minus
            ' triangle is the segment.
            yG_Sy_after = (diam_c ^ 2 / 4) * Math.Cos(gama) * Math.Sin(gama)
            ' Distance from the extreme fibre to the triangle centroid, R·(1 − 2·cos(gama)/3).
            yG_Sz_after = (diam_c / 2) * (1 - (Math.Cos(gama) * 2 / 3))

            ' The concrete centroid is found by subtracting first moments: sector, minus triangle,
            ' minus the zGs_steel term, all over the net area that is left.
            yGc_AY_c_after = (yG_A_after * As_c_steel_ten - yG_Sz_after * yG_Sy_after - zGs_steel) / (As_c_steel_ten - yG_Sy_after - AsTen)

            ' Concrete force times its lever arm about the centre, Dext_c/2 − centroid distance.
            MNVfiRd = MNVfiRd + (As_c_steel_ten - yG_Sy_after - AsTen) * Fc_theta * (Dext_c / 2 - yGc_AY_c_after)

            ' Changes zANP from a centre-based coordinate to a distance from the −Dext_c/2 fibre.
            ' For example −165 with Dext_c = 360 becomes 15.
            zANP = Dext_c / 2 + zANP

            Exit Sub

        Else
            ' Classification of a section  and sign of the axial strength N and bending MN
            dw = -MyCompositeSection.Section.Htotal / 2 + MyCompositeSection.Section.Tf

            ' Trial level moved inwards by Tf, so this band covers a strip of thickness Tf.
            gama = Math.Acos(Math.Abs(dw) / diam_c * 2)
            Ac_steel = 2 * ((gama / (2 * Math.PI)) * Math.PI * (diam_c ^ 2) / 4 - (diam_c * Math.Abs(dw) * Math.Sin(gama)) / 4)

            MyCompositeSection.Calculer_AsTen_z(dw, VectorZp, AsTen, zGs_steel, zGs_MyReinforcingBars)

            NssTen = AsTen * Fs_theta

            ' The full Bf·Tf strip counts at steel strength Fa_theta and is taken out of the
            ' concrete segment area, so it is not counted twice.
            T_ten = MyCompositeSection.Section.Bf * MyCompositeSection.Section.Tf

            NssTen = NssTen + T_ten * Fa_theta
            Npy_c = NplRdfi - NssTen - (Ac_steel - AsTen - T_ten) * Fc_theta

            ' The axis lies within the Tf band; the bracket runs from −Htotal/2 to −Htotal/2 + Tf.
            If NfiEd >= Npy_c - NssTen Then
                ubDepart = -MyCompositeSection.Section.Htotal / 2
                ubInitial = ubDepart + MyCompositeSection.Section.Tf
                zANP = ubInitial

                While ((IsEqual(NfiEd, 0) AndAlso Not IsEqual(Npy_c, NssTen)) OrElse (Not IsEqual(NfiEd, 0) AndAlso Not IsEqual((Npy_c - NssTen) / NfiEd, 1))) AndAlso (ubDepart + ubInitial) / 2 <> ubDepart AndAlso (ubDepart + ubInitial) / 2 <> ubInitial
                    ' Searching the interval of attach
                    zANP = (ubDepart + ubInitial) / 2
                    gama = Math.Acos(Math.Abs(zANP) / diam_c * 2)
                    Ac_steel = 2 * ((gama / (2 * Math.PI)) * Math.PI * (diam_c ^ 2) / 4 - (diam_c * Math.Abs(zANP) * Math.Sin(gama)) / 4)

                    MyCompositeSection.Calculer_AsTen_z(zANP, VectorZp, AsTen, zGs_steel, zGs_MyReinforcingBars)

                    NssTen = AsTen * Fs_theta

                    ' The strip above the trial axis grows linearly: Bf times the depth from
                    ' −Htotal/2 down to zANP.
                    T_ten = (MyCompositeSection.Section.Htotal / 2 + zANP) * MyCompositeSection.Section.Bf
                    NssTen = NssTen + T_ten * Fa_theta

                    Npy_c = NplRdfi - NssTen - (Ac_steel - AsTen - T_ten) * Fc_theta

                    If NfiEd >= Npy_c - NssTen Then
                        ' diplacement in a ubTemp to ubFinal
                        ubInitial = zANP
                    Else
                        ' diplacement in a ubInitial to ubTemp
                        ubDepart = zANP
                    End If
                End While

                ' Centre of the strip, which the next line turns into the lever Dext_c − 2·zcT.
                zcT = (zANP + Dext_c - MyCompositeSection.Section.Htotal / 2) / 2
                MNVfiRd = T_ten * Fa_theta * (Dext_c - 2 * zcT)

                ' Resistance value of the composite section in plastic in bending

                MNVfiRd = MNVfiRd + 2 * zGs_MyReinforcingBars * Fs_theta

                As_c_steel_ten = gama * (diam_c ^ 2) / 4
                yG_A_after = (diam_c / 2) - ((2 * (diam_c / 2)) / (3 * gama)) * Math.Sin(gama)

                yG_Sy_after = (diam_c ^ 2 / 4) * Math.Cos(gama) * Math.Sin(gama)
                yG_Sz_after = (diam_c / 2) * (1 - (Math.Cos(gama) * 2 / 3))

                ' Same subtraction of first moments as before, now also removing the strip at zcT.
                yGc_AY_c_after = (yG_A_after * As_c_steel_ten - yG_Sz_after * yG_Sy_after - T_ten * zcT - zGs_steel) / (As_c_steel_ten - yG_Sy_after - T_ten - AsTen)

                MNVfiRd = MNVfiRd + (As_c_steel_ten - yG_Sy_after - T_ten - AsTen) * Fc_theta * (Dext_c / 2 - yGc_AY_c_after)

                zANP = Dext_c / 2 + zANP

                Exit Sub

            Else

                ' The band of depth Rc after the Tf strip is checked only for Rolled_Catalogue
                ' profiles; other profiles go straight to the dw = 0 band.
                If MyCompositeSection.Section.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue Then

                    dw = -MyCompositeSection.Section.Htotal / 2 + MyCompositeSection.Section.Tf + MyRc

                    gama = Math.Acos(Math.Abs(dw) / diam_c * 2)
                    Ac_steel = 2 * ((gama / (2 * Math.PI)) * Math.PI * (diam_c ^ 2) / 4 - (diam_c * Math.Abs(dw) * Math.Sin(gama)) / 4)

                    MyCompositeSection.Calculer_AsTen_z(dw, VectorZp, AsTen, zGs_steel, zGs_MyReinforcingBars)

                    NssTen = AsTen * Fs_theta

                    T_ten = MyCompositeSection.Section.Bf * MyCompositeSection.Section.Tf
                    zcT = (Dext_c - MyCompositeSection.Section.Htotal + MyCompositeSection.Section.Tf) / 2

                    ' Full Ac1 value at the end of the Rc band. Like A_Webc it is reduced by (1 −
                    ' rho) as a force, but it is removed from the concrete at its full area.
                    Ac1 = (MyRc ^ 2) * 0.8584073464102069 / 2
                    A_Webc = (MyRc) * MyCompositeSection.Section.Tw

                    NssTen = NssTen + (T_ten + Ac1 * (1 - yAxisShearEdfi_reduct) + A_Webc * (1 - yAxisShearEdfi_reduct)) * Fa_theta
                    Npy_c = NplRdfi - NssTen - (Ac_steel - AsTen - (T_ten + Ac1 + A_Webc)) * Fc_theta

                    If NfiEd >= Npy_c - NssTen Then
                        ' The bracket spans the Rc band starting at −Hw/2.
                        ubDepart = -MyCompositeSection.Section.Hw / 2
                        ubInitial = ubDepart + MyRc

                        zANP = ubInitial

                        While ((IsEqual(NfiEd, 0) AndAlso Not IsEqual(Npy_c, NssTen)) OrElse (Not IsEqual(NfiEd, 0) AndAlso Not IsEqual((Npy_c - NssTen) / NfiEd, 1))) AndAlso (ubDepart + ubInitial) / 2 <> ubDepart AndAlso (ubDepart + ubInitial) / 2 <> ubInitial
                            ' Searching the interval of attach
                            zANP = (ubDepart + ubInitial) / 2
                            gama = Math.Acos(Math.Abs(zANP) / diam_c * 2)
                            Ac_steel = 2 * ((gama / (2 * Math.PI)) * Math.PI * (diam_c ^ 2) / 4 - (diam_c * Math.Abs(zANP) * Math.Sin(gama)) / 4)

                            MyCompositeSection.Calculer_AsTen_z(zANP, VectorZp, AsTen, zGs_steel, zGs_MyReinforcingBars)

                            NssTen = AsTen * Fs_theta
                            ' The angle goes from π/2 at zANP = −Hw/2 down to 0 at zANP = −Hw/2 +
                            ' Rc, so Ac1 below grows from zero across the band.
                            yOC = Math.Asin((MyRc - MyCompositeSection.Section.Hw / 2 - zANP) / MyRc)
                            ASynsa = MyRc ^ 2 * (1 - Math.Cos(yOC)) * (1 - Math.Sin(yOC))

                            yAxisSector_A1 = MyRc ^ 2 * (Math.Cos(yOC) - 0.5 * Math.Sin(yOC) * Math.Cos(yOC) - 0.25 * (Math.PI - 2 * yOC))

                            ' Ac1 is twice the sum of the two parts computed from yOC. At yOC =
                            ' π/2 both parts are zero.
                            Ac1 = 2 * (ASynsa + yAxisSector_A1)
                            A_Webc = MyCompositeSection.Section.Tw * (MyCompositeSection.Section.Hw / 2 + zANP)

                            NssTen = NssTen + (T_ten + Ac1 * (1 - yAxisShearEdfi_reduct) + A_Webc * (1 - yAxisShearEdfi_reduct)) * Fa_theta
                            Npy_c = NplRdfi - NssTen - (Ac_steel - AsTen - (T_ten + Ac1 + A_Webc)) * Fc_theta

                            If NfiEd >= Npy_c - NssTen Then
                                ' diplacement in a ubTemp to ubFinal  
                                ubInitial = zANP
                            Else
                                ' diplacement in a ubInitial to ubTemp
                                ubDepart = zANP
                            End If
                        End While

                        ' S1 and Cy are taken from the yOC of the last bisection pass.
                        S1 = ((2 - Math.Cos(yOC)) * Math.Sin(yOC) - yOC) * (MyRc ^ 2) / 2

                        ' Guards the division: when S1 is zero, Cy is set to zero instead.
                        If Not IsEqual(S1, 0) Then
                            Cy = 0.3333 * (MyRc ^ 3) * ((1.5 - Math.Cos(yOC)) * Math.Pow(Math.Sin(yOC), 2) + Math.Cos(yOC) - 1) / S1
                        Else
                            Cy = 0
                        End If

                        ' S2 is a fixed multiple of Rc² minus S1.
                        S2 = 0.21460183660255172 * (MyRc ^ 2) - S1

                        ' Centroid of the S2 part by subtraction of first moments, (Rc³/6 −
                        ' S1·Cy)/S2.
                        CyG1 = ((MyRc ^ 3 / 6) - S1 * Cy) / S2

                        ' Converts CyG1 to the distance used as CZG_1 in the lever Dext_c −
                        ' 2·CZG_1.
                        CZG_1 = (Dext_c - MyCompositeSection.Section.Hw) / 2 + MyRc - CyG1  ' Depending to zANP and Math.Cos(yOC)

                        ' The moment is built from the Ac1, web and strip forces, each reduced by
                        ' rho where it applies, then the bars and the concrete are added.
                        MNVfiRd = Ac1 * (1 - yAxisShearEdfi_reduct) * Fa_theta * (Dext_c - 2 * CZG_1)

                        yOCG = (zANP + Dext_c - MyCompositeSection.Section.Hw / 2) / 2
                        MNVfiRd = MNVfiRd + A_Webc * (1 - yAxisShearEdfi_reduct) * Fa_theta * (Dext_c - 2 * yOCG)
                        MNVfiRd = MNVfiRd + T_ten * Fa_theta * (Dext_c - 2 * zcT)

                        ' Resistance value of the composite section in plastic in bending

                        MNVfiRd = MNVfiRd + 2 * zGs_MyReinforcingBars * Fs_theta

                        As_c_steel_ten = gama * (diam_c ^ 2) / 4
                        yG_A_after = (diam_c / 2) - ((2 * (diam_c / 2)) / (3 * gama)) * Math.Sin(gama)

                        yG_Sy_after = (diam_c ^ 2 / 4) * Math.Cos(gama) * Math.Sin(gama)
                        yG_Sz_after = (diam_c / 2) * (1 - (Math.Cos(gama) * 2 / 3))

                        ' The concrete centroid now subtracts the strip, Ac1 and web first moments
                        ' as well.
                        yGc_AY_c_after = (yG_A_after * As_c_steel_ten - yG_Sz_after * yG_Sy_after - T_ten * zcT - Ac1 * CZG_1 - A_Webc * yOCG - zGs_steel) / (As_c_steel_ten - yG_Sy_after - (T_ten + Ac1 + A_Webc) - AsTen)

                        MNVfiRd = MNVfiRd + (As_c_steel_ten - yG_Sy_after - (T_ten + Ac1 + A_Webc) - AsTen) * Fc_theta * (Dext_c / 2 - yGc_AY_c_after)

                        zANP = Dext_c / 2 + zANP
                        Exit Sub

                    End If

                End If

                ' Trial level at the centre. gama = π/2, so the segment below is exactly half the
                ' circle.
                dw = 0
                gama = Math.PI / 2
                ' At dw = 0 the formula gives π·diam_c²/8, half the disc.
                Ac_steel = 2 * ((gama / (2 * Math.PI)) * Math.PI * (diam_c ^ 2) / 4 - (diam_c * Math.Abs(dw) * Math.Sin(gama)) / 4)

                MyCompositeSection.Calculer_AsTen_z(dw, VectorZp, AsTen, zGs_steel, zGs_MyReinforcingBars)

                NssTen = AsTen * Fs_theta

                T_ten = MyCompositeSection.Section.Bf * MyCompositeSection.Section.Tf
                zcT = (Dext_c - MyCompositeSection.Section.Htotal + MyCompositeSection.Section.Tf) / 2

                Ac1 = (MyRc ^ 2) * 0.8584073464102069 / 2
                ' Fixed lever position for the full Ac1 value, offset from (Dext_c − Hw)/2.
                zcA1 = (Dext_c - MyCompositeSection.Section.Hw) / 2 + 0.22336793894575224 * MyRc

                ' Web area from −Hw/2 up to the centre.
                A_Webc = (MyCompositeSection.Section.Hw / 2) * MyCompositeSection.Section.Tw

                NssTen = NssTen + (T_ten + Ac1 * (1 - yAxisShearEdfi_reduct) + A_Webc * (1 - yAxisShearEdfi_reduct)) * Fa_theta
                Npy_c = NplRdfi - NssTen - (Ac_steel - AsTen - (T_ten + Ac1 + A_Webc)) * Fc_theta

                ' Band from −Hw/2 + Rc up to 0. If this test fails too, control falls through to
                ' the stages after these blocks.
                If NfiEd >= Npy_c - NssTen Then
                    ubDepart = -MyCompositeSection.Section.Hw / 2 + MyRc
                    ubInitial = 0
                    zANP = ubInitial

                    While ((IsEqual(NfiEd, 0) AndAlso Not IsEqual(Npy_c, NssTen)) OrElse (Not IsEqual(NfiEd, 0) AndAlso Not IsEqual((Npy_c - NssTen) / NfiEd, 1))) AndAlso (ubDepart + ubInitial) / 2 <> ubDepart AndAlso (ubDepart + ubInitial) / 2 <> ubInitial
                        ' Searching the interval of attach
                        zANP = (ubDepart + ubInitial) / 2
                        gama = Math.Acos(Math.Abs(zANP) / diam_c * 2)
                        Ac_steel = 2 * ((gama / (2 * Math.PI)) * Math.PI * (diam_c ^ 2) / 4 - (diam_c * Math.Abs(zANP) * Math.Sin(gama)) / 4)

                        MyCompositeSection.Calculer_AsTen_z(zANP, VectorZp, AsTen, zGs_steel, zGs_MyReinforcingBars)

                        NssTen = AsTen * Fs_theta

                        ' The web area grows with zANP and is recomputed on each pass; T_ten and
                        ' Ac1 keep their full values.
                        A_Webc = MyCompositeSection.Section.Tw * (MyCompositeSection.Section.Hw / 2 + zANP)
                        NssTen = NssTen + (T_ten + Ac1 * (1 - yAxisShearEdfi_reduct) + A_Webc * (1 - yAxisShearEdfi_reduct)) * Fa_theta
                        Npy_c = NplRdfi - NssTen - (Ac_steel - AsTen - (T_ten + Ac1 + A_Webc)) * Fc_theta

                        If NfiEd >= Npy_c - NssTen Then
                            ubInitial = zANP
                        Else
                            ubDepart = zANP
                        End If

                    End While

                    ' Moment from the full Ac1, web, strip, bars and concrete, using the same
                    ' levers as the Rc band but with the fixed zcA1.
                    MNVfiRd = Ac1 * (1 - yAxisShearEdfi_reduct) * Fa_theta * (Dext_c - 2 * zcA1)
                    yOCG = (zANP + Dext_c - MyCompositeSection.Section.Hw / 2) / 2

                    MNVfiRd = MNVfiRd + A_Webc * (1 - yAxisShearEdfi_reduct) * Fa_theta * (Dext_c - 2 * yOCG)
                    MNVfiRd = MNVfiRd + T_ten * Fa_theta * (Dext_c - 2 * zcT)

                    ' Resistance value of the composite section in plastic in bending

                    MNVfiRd = MNVfiRd + 2 * zGs_MyReinforcingBars * Fs_theta

                    As_c_steel_ten = gama * (diam_c ^ 2) / 4

                    yG_A_after = (diam_c / 2) - ((2 * (diam_c / 2)) / (3 * gama)) * Math.Sin(gama)
                    yG_Sy_after = (diam_c ^ 2 / 4) * Math.Cos(gama) * Math.Sin(gama)
                    yG_Sz_after = (diam_c / 2) * (1 - (Math.Cos(gama) * 2 / 3))

                    yGc_AY_c_after = (yG_A_after * As_c_steel_ten - yG_Sz_after * yG_Sy_after - T_ten * zcT - Ac1 * zcA1 - A_Webc * yOCG - zGs_steel) / (As_c_steel_ten - yG_Sy_after - (T_ten + Ac1 + A_Webc) - AsTen)
                    MNVfiRd = MNVfiRd + (As_c_steel_ten - yG_Sy_after - (T_ten + Ac1 + A_Webc) - AsTen) * Fc_theta * (Dext_c / 2 - yGc_AY_c_after)

                    zANP = Dext_c / 2 + zANP
                    Exit Sub
                End If
            End If
        End If

        ' Classification of a section  and sign of the axial strength N and bending MN
        dw = -MyCompositeSection.Section.Htotal / 2 + MyCompositeSection.Section.Tf + MyRc

        ' The later stages use separate outputs (AsTen2 and the others). Npy_c is rebuilt as an
        ' explicit sum of bar, steel and concrete forces, and NssTen becomes what is left of
        ' NplRdfi.
        MyCompositeSection.Calculer_AsTen_z(dw, VectorZp, AsTen2, zGs_steel2, zGs_MyReinforcingBars2)
        Npy_c = AsTen2 * Fs_theta

        T_ten = MyCompositeSection.Section.Bf * MyCompositeSection.Section.Tf

        zcT = (Dext_c - MyCompositeSection.Section.Htotal + MyCompositeSection.Section.Tf) / 2

        Ac1 = (MyRc ^ 2) * 0.8584073464102069 / 2
        zcA1 = (Dext_c - MyCompositeSection.Section.Hw) / 2 + 0.22336793894575224 * MyRc

        A_Webc = MyRc * MyCompositeSection.Section.Tw

        Npy_c = Npy_c + (T_ten + Ac1 * (1 - yAxisShearEdfi_reduct) + A_Webc * (1 - yAxisShearEdfi_reduct)) * Fa_theta

        gama = Math.Acos(Math.Abs(dw) / diam_c * 2)
        Ac_steel = 2 * ((gama / (2 * Math.PI)) * Math.PI * (diam_c ^ 2) / 4 - (diam_c * Math.Abs(dw) * Math.Sin(gama)) / 4)

        Npy_c = Npy_c + (Ac_steel - AsTen2 - (T_ten + Ac1 + A_Webc)) * Fc_theta

        ' Remainder: NplRdfi minus Npy_c minus the rest of the concrete outside the counted
        ' segment.
        NssTen = NplRdfi - Npy_c - (As_beton - (Ac_steel - AsTen2 - (T_ten + Ac1 + A_Webc))) * Fc_theta

        ' Same band limits as before, −Hw/2 + Rc to 0, but with this split of forces.
        If NfiEd >= Npy_c - NssTen Then
            ubDepart = -MyCompositeSection.Section.Hw / 2 + MyRc
            ubInitial = 0
            zANP = ubInitial

            While ((IsEqual(NfiEd, 0) AndAlso Not IsEqual(Npy_c, NssTen)) OrElse (Not IsEqual(NfiEd, 0) AndAlso Not IsEqual((Npy_c - NssTen) / NfiEd, 1))) AndAlso (ubDepart + ubInitial) / 2 <> ubDepart AndAlso (ubDepart + ubInitial) / 2 <> ubInitial
                ' Searching the interval of attach
                zANP = (ubDepart + ubInitial) / 2

                MyCompositeSection.Calculer_AsTen_z(zANP, VectorZp, AsTen2, zGs_steel2, zGs_MyReinforcingBars2)
                Npy_c = AsTen2 * Fs_theta

                A_Webc = MyCompositeSection.Section.Tw * (MyCompositeSection.Section.Hw / 2 + zANP)
                Npy_c = Npy_c + (T_ten + Ac1 * (1 - yAxisShearEdfi_reduct) + A_Webc * (1 - yAxisShearEdfi_reduct)) * Fa_theta

                gama = Math.Acos(Math.Abs(zANP) / diam_c * 2)
                Ac_steel = 2 * ((gama / (2 * Math.PI)) * Math.PI * (diam_c ^ 2) / 4 - (diam_c * Math.Abs(zANP) * Math.Sin(gama)) / 4)
                Npy_c = Npy_c + (Ac_steel - AsTen2 - (T_ten + Ac1 + A_Webc)) * Fc_theta
                NssTen = NplRdfi - Npy_c - (As_beton - (Ac_steel - AsTen2 - (T_ten + Ac1 + A_Webc))) * Fc_theta

                ' The bracket update is opposite to the earlier stages: when the inequality holds,
                ' the lower bound ubDepart moves up.
                If NfiEd >= Npy_c - NssTen Then
                    ubDepart = zANP
                Else
                    ubInitial = zANP
                End If

            End While

            MNVfiRd = Ac1 * (1 - yAxisShearEdfi_reduct) * Fa_theta * (Dext_c - 2 * zcA1)

            yOCG = (zANP + Dext_c - MyCompositeSection.Section.Hw / 2) / 2
            MNVfiRd = MNVfiRd + A_Webc * (1 - yAxisShearEdfi_reduct) * Fa_theta * (Dext_c - 2 * yOCG)

            MNVfiRd = MNVfiRd + T_ten * Fa_theta * (Dext_c - 2 * zcT)
            MNVfiRd = MNVfiRd + 2 * zGs_MyReinforcingBars2 * Fs_theta

            As_c_steel_ten = gama * (diam_c ^ 2) / 4

            yG_A_after = (diam_c / 2) - ((2 * (diam_c / 2)) / (3 * gama)) * Math.Sin(gama)
            yG_Sy_after = (diam_c ^ 2 / 4) * Math.Cos(gama) * Math.Sin(gama)
            yG_Sz_after = (diam_c / 2) * (1 - (Math.Cos(gama) * 2 / 3))

            yGc_AY_c_after = (yG_A_after * As_c_steel_ten - yG_Sz_after * yG_Sy_after - T_ten * zcT - Ac1 * zcA1 - A_Webc * yOCG - zGs_steel2) / (As_c_steel_ten - yG_Sy_after - (T_ten + Ac1 + A_Webc) - AsTen2)

            MNVfiRd = MNVfiRd + (As_c_steel_ten - yG_Sy_after - (T_ten + Ac1 + A_Webc) - AsTen2) * Fc_theta * (Dext_c / 2 - yGc_AY_c_after)

            ' In these stages the reported position is Dext_c/2 − zANP. For example −50 with
            ' Dext_c = 360 gives 230.
            zANP = Dext_c / 2 - zANP
            Exit Sub

        Else

            ' The Rc band under this split, again only for Rolled_Catalogue profiles.
            If MyCompositeSection.Section.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue Then
                dw = -MyCompositeSection.Section.Hw / 2

                MyCompositeSection.Calculer_AsTen_z(dw, VectorZp, AsTen2, zGs_steel2, zGs_MyReinforcingBars2)
                Npy_c = AsTen2 * Fs_theta

                T_ten = MyCompositeSection.Section.Bf * MyCompositeSection.Section.Tf

                Npy_c = Npy_c + T_ten * Fa_theta

                gama = Math.Acos(Math.Abs(dw) / diam_c * 2)
                Ac_steel = 2 * ((gama / (2 * Math.PI)) * Math.PI * (diam_c ^ 2) / 4 - (diam_c * Math.Abs(dw) * Math.Sin(gama)) / 4)
                Npy_c = Npy_c + (Ac_steel - AsTen2 - T_ten) * Fc_theta
                NssTen = NplRdfi - Npy_c - (As_beton - (Ac_steel - AsTen2 - T_ten)) * Fc_theta

                If NfiEd >= Npy_c - NssTen Then
                    ubDepart = -MyCompositeSection.Section.Hw / 2
                    ubInitial = ubDepart + MyRc
                    zANP = ubInitial

                    While ((IsEqual(NfiEd, 0) AndAlso Not IsEqual(Npy_c, NssTen)) OrElse (Not IsEqual(NfiEd, 0) AndAlso Not IsEqual((Npy_c - NssTen) / NfiEd, 1))) AndAlso (ubDepart + ubInitial) / 2 <> ubDepart AndAlso (ubDepart + ubInitial) / 2 <> ubInitial
                        ' Searching the interval of attach
                        zANP = (ubDepart + ubInitial) / 2

                        MyCompositeSection.Calculer_AsTen_z(zANP, VectorZp, AsTen2, zGs_steel2, zGs_MyReinforcingBars2)
                        Npy_c = AsTen2 * Fs_theta

                        ' yOC is recomputed from zANP on each pass, as in the earlier Rc band.
                        yOC = Math.Asin((MyRc - MyCompositeSection.Section.Hw / 2 - zANP) / MyRc)
                        ASynsa = MyRc ^ 2 * (1 - Math.Cos(yOC)) * (1 - Math.Sin(yOC))
                        yAxisSector_A1 = MyRc ^ 2 * (Math.Cos(yOC) - 0.5 * Math.Sin(yOC) * Math.Cos(yOC) - 0.25 * (Math.PI - 2 * yOC))
                        Ac1 = 2 * (ASynsa + yAxisSector_A1)

                        A_Webc = MyCompositeSection.Section.Tw * (MyCompositeSection.Section.Hw / 2 + zANP)
                        Npy_c = Npy_c + (T_ten + Ac1 * (1 - yAxisShearEdfi_reduct) + A_Webc * (1 - yAxisShearEdfi_reduct)) * Fa_theta

                        gama = Math.Acos(Math.Abs(zANP) / diam_c * 2)
                        Ac_steel = 2 * ((gama / (2 * Math.PI)) * Math.PI * (diam_c ^ 2) / 4 - (diam_c * Math.Abs(zANP) * Math.Sin(gama)) / 4)

                        Npy_c = Npy_c + (Ac_steel - AsTen2 - (T_ten + Ac1 + A_Webc)) * Fc_theta
                        NssTen = NplRdfi - Npy_c - (As_beton - (Ac_steel - AsTen2 - (T_ten + Ac1 + A_Webc))) * Fc_theta

                        If NfiEd >= Npy_c - NssTen Then
                            ubDepart = zANP
                        Else
                            ubInitial = zANP
                        End If
                    End While

                    ' S1, Cy, S2 and CyG1 are computed as in the earlier Rc band, from the final
                    ' yOC.
                    S1 = ((2 - Math.Cos(yOC)) * Math.Sin(yOC) - yOC) * (MyRc ^ 2) / 2

                    If Not IsEqual(S1, 0) Then
                        Cy = 0.3333 * (MyRc ^ 3) * ((1.5 - Math.Cos(yOC)) * Math.Pow(Math.Sin(yOC), 2) + Math.Cos(yOC) - 1) / S1
                    Else
                        Cy = 0
                    End If

                    S2 = 0.21460183660255172 * (MyRc ^ 2) - S1

                    CyG1 = ((MyRc ^ 3 / 6) - S1 * Cy) / S2

                    CZG_1 = (Dext_c - MyCompositeSection.Section.Hw) / 2 + MyRc - CyG1

                    MNVfiRd = Ac1 * (1 - yAxisShearEdfi_reduct) * Fa_theta * (Dext_c - 2 * CZG_1)
                    yOCG = (zANP + Dext_c - MyCompositeSection.Section.Hw / 2) / 2

                    MNVfiRd = MNVfiRd + A_Webc * (1 - yAxisShearEdfi_reduct) * Fa_theta * (Dext_c - 2 * yOCG)
                    MNVfiRd = MNVfiRd + T_ten * Fa_theta * (Dext_c - 2 * zcT)

                    MNVfiRd = MNVfiRd + 2 * zGs_MyReinforcingBars2 * Fs_theta

                    As_c_steel_ten = gama * (diam_c ^ 2) / 4

                    yG_A_after = (diam_c / 2) - ((2 * (diam_c / 2)) / (3 * gama)) * Math.Sin(gama)
                    yG_Sy_after = (diam_c ^ 2 / 4) * Math.Cos(gama) * Math.Sin(gama)
                    yG_Sz_after = (diam_c / 2) * (1 - (Math.Cos(gama) * 2 / 3))

                    yGc_AY_c_after = (yG_A_after * As_c_steel_ten - yG_Sz_after * yG_Sy_after - T_ten * zcT - Ac1 * CZG_1 - A_Webc * yOCG - zGs_steel2) / (As_c_steel_ten - yG_Sy_after - (T_ten + Ac1 + A_Webc) - AsTen2)
                    MNVfiRd = MNVfiRd + (As_c_steel_ten - yG_Sy_after - (T_ten + Ac1 + A_Webc) - AsTen2) * Fc_theta * (Dext_c / 2 - yGc_AY_c_after)

                    zANP = Dext_c / 2 - zANP
                    Exit Sub

                End If
            End If

            ' Band from −Htotal/2 to −Htotal/2 + Tf under the later split.
            dw = -MyCompositeSection.Section.Htotal / 2

            MyCompositeSection.Calculer_AsTen_z(dw, VectorZp, AsTen2, zGs_steel2, zGs_MyReinforcingBars2)
            Npy_c = AsTen2 * Fs_theta

            gama = Math.Acos(Math.Abs(dw) / diam_c * 2)
            Ac_steel = 2 * ((gama / (2 * Math.PI)) * Math.PI * (diam_c ^ 2) / 4 - (diam_c * Math.Abs(dw) * Math.Sin(gama)) / 4)

            Npy_c = Npy_c + (Ac_steel - AsTen2) * Fc_theta
            NssTen = NplRdfi - Npy_c - (As_beton - (Ac_steel - AsTen2)) * Fc_theta

            If NfiEd >= Npy_c - NssTen Then
                ubDepart = -MyCompositeSection.Section.Htotal / 2
                ubInitial = ubDepart + MyCompositeSection.Section.Tf
                zANP = ubInitial

                While ((IsEqual(NfiEd, 0) AndAlso Not IsEqual(Npy_c, NssTen)) OrElse (Not IsEqual(NfiEd, 0) AndAlso Not IsEqual((Npy_c - NssTen) / NfiEd, 1))) AndAlso (ubDepart + ubInitial) / 2 <> ubDepart AndAlso (ubDepart + ubInitial) / 2 <> ubInitial
                    ' Searching the interval of attach
                    zANP = (ubDepart + ubInitial) / 2

                    MyCompositeSection.Calculer_AsTen_z(zANP, VectorZp, AsTen2, zGs_steel2, zGs_MyReinforcingBars2)
                    Npy_c = AsTen2 * Fs_theta

                    ' The strip depth follows zANP on each pass.
                    T_ten = (MyCompositeSection.Section.Htotal / 2 + zANP) * MyCompositeSection.Section.Bf
                    Npy_c = Npy_c + T_ten * Fa_theta

                    gama = Math.Acos(Math.Abs(zANP) / diam_c * 2)
                    Ac_steel = 2 * ((gama / (2 * Math.PI)) * Math.PI * (diam_c ^ 2) / 4 - (diam_c * Math.Abs(zANP) * Math.Sin(gama)) / 4)
                    Npy_c = Npy_c + (Ac_steel - T_ten - AsTen2) * Fc_theta
                    NssTen = NplRdfi - Npy_c - (As_beton - (Ac_steel - T_ten - AsTen2)) * Fc_theta

                    If NfiEd >= Npy_c - NssTen Then
                        ubDepart = zANP
                    Else
                        ubInitial = zANP
                    End If

                End While

                ' T_ten and zcT are recomputed from the final zANP before the moment sum.
                T_ten = (MyCompositeSection.Section.Htotal / 2 + zANP) * MyCompositeSection.Section.Bf
                zcT = (zANP + Dext_c - MyCompositeSection.Section.Htotal / 2) / 2

                MNVfiRd = T_ten * Fa_theta * (Dext_c - 2 * zcT)
                MNVfiRd = MNVfiRd + 2 * zGs_MyReinforcingBars2 * Fs_theta

                ' The sector area and the centroid terms all use diam_c.
                As_c_steel_ten = gama * (diam_c ^ 2) / 4

                yG_A_after = (diam_c / 2) - ((2 * (diam_c / 2)) / (3 * gama)) * Math.Sin(gama)
                yG_Sy_after = (diam_c ^ 2 / 4) * Math.Cos(gama) * Math.Sin(gama)
                yG_Sz_after = (diam_c / 2) * (1 - (Math.Cos(gama) * 2 / 3))

                yGc_AY_c_after = (yG_A_after * As_c_steel_ten - yG_Sz_after * yG_Sy_after - T_ten * zcT - zGs_steel2) / (As_c_steel_ten - yG_Sy_after - T_ten - AsTen2)
                MNVfiRd = MNVfiRd + (As_c_steel_ten - yG_Sy_after - T_ten - AsTen2) * Fc_theta * (Dext_c / 2 - yGc_AY_c_after)

                zANP = Dext_c / 2 - zANP
                Exit Sub
            End If
        End If

        ' Classification of a section and sign of the axial strength N
        Npy_c = 0
        ' Final stage: no steel or bar force is counted at the start, and NssTen is NplRdfi minus
        ' all the concrete.
        NssTen = NplRdfi - Npy_c - As_beton * Fc_theta

        If NfiEd >= Npy_c - NssTen Then
            ' Outer concrete band from −Dext_c/2 to −Htotal/2. If this test fails too, the zero
            ' results set near the top are returned.
            ubDepart = -Dext_c / 2
            ubInitial = -MyCompositeSection.Section.Htotal / 2
            zANP = ubInitial

            While ((IsEqual(NfiEd, 0) AndAlso Not IsEqual(Npy_c, NssTen)) OrElse (Not IsEqual(NfiEd, 0) AndAlso Not IsEqual((Npy_c - NssTen) / NfiEd, 1))) AndAlso (ubDepart + ubInitial) / 2 <> ubDepart AndAlso (ubDepart + ubInitial) / 2 <> ubInitial
                ' Searching the interval of attach
                zANP = (ubDepart + ubInitial) / 2

                MyCompositeSection.Calculer_AsTen_z(zANP, VectorZp, AsTen2, zGs_steel2, zGs_MyReinforcingBars2)

                Npy_c = AsTen2 * Fs_theta
                ' The angle here and the segment area on the next line both use diam_c.
                gama = Math.Acos(Math.Abs(zANP) / diam_c * 2)
                Ac_steel = 2 * ((gama / (2 * Math.PI)) * Math.PI * (diam_c ^ 2) / 4 - (diam_c * Math.Abs(zANP) * Math.Sin(gama)) / 4)

                ' The concrete force is added to the bar force from the line above.
                Npy_c = Npy_c + (Ac_steel - AsTen2) * Fc_theta
                NssTen = NplRdfi - Npy_c - (As_beton - (Ac_steel - AsTen2)) * Fc_theta

                If NfiEd >= Npy_c - NssTen Then
                    ubDepart = zANP
                Else
                    ubInitial = zANP
                End If

            End While

            ' Only bar and concrete terms make up the moment in this band.
            MNVfiRd = 2 * zGs_MyReinforcingBars2 * Fs_theta

            As_c_steel_ten = gama * (diam_c ^ 2) / 4
            yG_A_after = (diam_c / 2) - ((2 * (diam_c / 2)) / (3 * gama)) * Math.Sin(gama)
            yG_Sy_after = (diam_c ^ 2 / 4) * Math.Cos(gama) * Math.Sin(gama)

            yG_Sz_after = (diam_c / 2) * (1 - (Math.Cos(gama) * 2 / 3))
            yGc_AY_c_after = (yG_A_after * As_c_steel_ten - yG_Sz_after * yG_Sy_after - zGs_steel2) / (As_c_steel_ten - yG_Sy_after - AsTen2)

            MNVfiRd = MNVfiRd + (As_c_steel_ten - yG_Sy_after - AsTen2) * Fc_theta * (Dext_c / 2 - yGc_AY_c_after)
            ' The same conversion as the other late stages, Dext_c/2 − zANP.
            zANP = Dext_c / 2 - zANP

            Exit Sub
        End If

    End Sub

#End Region

End Module
