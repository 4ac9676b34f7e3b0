Option Explicit On
Imports System.Math

Partial Module Mod_Calculation

    ''' <summary>
    ''' Clcul du moment rsistant plastique MR pour une section circulaire, pour le risque d'instabilit  l'extrieur du plan
    ''' </summary>
    ''' <param name="MyMember">Objet contenant toutes les informations propres  la barre mtallique</param>
    ''' <param name="period">Temprature de la barre,  analyser : 0 -> 20C ; 1 -> 500C[s]</param>
    ''' <param name="theta">Temprature de la barre,  analyser : 0 -> 20C ; 1 -> 500C[C]</param>
    ''' <param name="ep_500">Epaisseur de la tle d'acier  prendre avec effet de feu [mm]</param>
    ''' <param name="d_Ac">Distance par rapport au demi primtre, proprits tlbres  prendre en compte avec effet de feu</param>
    ''' <param name="NfiEd">Effort axial obtenu par l'analyse l'incendie pour une inclinaison autour de l'axe de forte inertie de la section de la barre [N]</param>
    ''' <param name="VyfiEd">Effort tranchant obtenu par l'analyse l'incendie pour une inclinaison autour de l'axe de forte inertie de la section de la barre [N]</param>
    ''' <param name="eta_az">Coefficient rduisant la rsistance en traction de l'acier en fonction de sa temprature moyenne et de ses dilatations axiale et thermique</param>
    ''' <param name="eta_cz">Coefficient rduisant la rsistance en compression du bton en fonction de sa temprature moyenne et de ses dilatations axiale et thermique - sans fissuration prise en compte -</param>
    ''' <param name="yANP">Position de l'axe neutre plastique par rapport au demi primtre de la section mixte [mm]</param>
    ''' <param name="MNVfiRd">Moment maximum rsistant plastique de la section mixte d' la plastification de la section [Nmm]</param>
    ''' <remarks></remarks>
    Public Sub CircularSection_MzNVfiRd_sansCHS(ByVal MyMember As cls_Member, ByVal period As Double, ByVal theta As Double, ByVal ep_500 As Double, ByVal d_Ac As Double, ByVal NfiEd As Double, ByVal VyfiEd As Double, ByVal eta_az As Double, ByVal eta_cz As Double, ByRef yANP As Double, ByRef MNVfiRd As Double)

        ' Angle reached inside the fillets. The fillet-band loops set it with Asin, and after
        ' those loops it places the centroid of the partly crossed fillets.
        Dim teta As Double
        ' Working section built from the member's composite section. Its CHS_Exterior thickness
        ' and diameter are overwritten below and written back from saved values at each converged
        ' exit.
        Dim MyCompoSection As New cls_CompositeSection(MyMember.CompositeSection)
        ' Ambient design strengths are the section values multiplied by 1000. The heated strengths
        ' below scale them by temperature reduction factors and divide by the fire partial
        ' factors.
        Dim fyd_20 As Double = 1000 * MyCompoSection.Section.LimiteFy
        Dim GammaMfi_Steel As Double = MyMember.Gamma.GammaMfi_steel
        Dim fcd_20 As Double = 1000 * MyCompoSection.fck
        Dim GammaMfi_Concrete As Double = MyMember.Gamma.GammaMfi_concrete
        Dim fcd_theta As Double
        Dim fycd_theta As Double
        ' Fillet radius. It enters every fillet area and fillet centroid, and every band limit
        ' placed at (Dext − Tw)/2 − rc.
        Dim rc As Double = MyCompoSection.Section.Rc

        ' Forcing rc to zero for other profile types removes the fillet terms. The full fillet
        ' area rc²(4 − π)/2 becomes 0, and the boundary −Tw/2 − rc collapses onto −Tw/2. The two
        ' fillet bands are skipped by their own type test.
        If MyCompoSection.Section.TypeOfProfile <> enu_TypeOfProfile.Rolled_Catalogue Then rc = 0

        'Vrification des sollicitations appliques
        If NfiEd < 0 Then
            ' A negative axial force is not evaluated. Both outputs get −1 as a marker, and the
            ' working section is left untouched.
            yANP = -1
            MNVfiRd = -1
            Exit Sub
        End If

        'Initialisation de la résistance
        yANP = 0
        ' Zero stays as the result when the section cannot carry NfiEd, or when none of the band
        ' tests below is met.
        MNVfiRd = 0

        'Calcul des valeurs de calcul des rsistances la temprature thta
        fcd_theta = 0.85 * FacteurReductionTemp(5, theta, 0) * fcd_20 / GammaMfi_Concrete
        ' Steel strength uses the mean of the factors FacteurReductionTemp returns for indices 1
        ' and 8. Example: factors 0.8 and 0.6, with fyd_20 = 355000 and GammaMfi_Steel = 1, give
        ' 0.5 × 1.4 × 355000 = 248500.
        fycd_theta = 0.5 * (FacteurReductionTemp(1, theta, 0) + FacteurReductionTemp(8, theta, 0)) * fyd_20 / GammaMfi_Steel

        'Calcul de l'aire de la section de l'lment d'acier
        Dim Aa As Double = MyCompoSection.Section.Area()

        'Calcul de la rduction de l'aire de l'lment d'acier due  l'effort tranchant occup
        Dim Vpl_RD As Double = 2 * MyCompoSection.Section.Bf * MyCompoSection.Section.Tf * fycd_theta / Sqrt(3)
        ' Shear reduction applies to flange steel only. Every later steel-force term multiplies
        ' the flange area by (1 − psi_red), while fillet and web areas enter at full fycd_theta.
        Dim psi_red As Double
        ' Shear capacity comes from the two flanges, 2·Bf·Tf·fycd_theta/√3. psi_red rises smoothly
        ' from 0 at half that capacity to 1 at full capacity. Example: |VyfiEd| = 0.75·Vpl_RD
        ' gives (1.5 − 1)² = 0.25.
        If Abs(VyfiEd) <= 0.5 * Vpl_RD Then
            psi_red = 0
        ElseIf Abs(VyfiEd) <= Vpl_RD Then
            psi_red = (2 * Abs(VyfiEd) / Vpl_RD - 1) ^ 2
        Else
            ' Above the flange shear capacity the flanges carry no normal force. The plastic
            ' moment then comes from fillets, web and concrete only.
            psi_red = 1
        End If

        'Calcul de Ac
        Dim ep_500_save As Double = MyMember.CompositeSection.CHS_Exterior.t
        ' Thickness and diameter are read from MyMember.CompositeSection, not from the working
        ' section. They are written back to the working section before every converged exit.
        Dim Dext_500_save As Double = MyMember.CompositeSection.CHS_Exterior.Dext
        ' Zeroing the tube and setting the diameter to the heated core, 2 × (Rayon_c − ep_500),
        ' makes MyCompoSection.Ac the area of that reduced core. Every later use of the tube
        ' thickness as a depth offset therefore adds the value held here.
        MyCompoSection.CHS_Exterior.t = 0
        MyCompoSection.CHS_Exterior.Dext = 2 * (Rayon_c - ep_500)
        ' The four d_Ac strips are added only to this local Ac, which feeds NRd_pl. The far-side
        ' balances further down read MyCompoSection.Ac directly.
        Dim Ac As Double = MyCompoSection.Ac + 4 * d_Ac

        'Dfinition de l'aire maximale plastifiable de la section (h),0 -> 20C]
        Dim NRd_pl As Double = Aa * fycd_theta + Ac * fcd_theta
        ' When the axial force reaches the full plastic resistance of steel plus concrete, no
        ' moment capacity remains. Both outputs are zero and no search is made.
        If Abs(NfiEd) >= NRd_pl Then
            yANP = 0 : MNVfiRd = 0
            Exit Sub
        End If

        'Compression section tendue - Mthode itrative sur l'aire comprimer
        Dim Aa_Ame_0 As Double
        Dim Aa_AmeRect_0 As Double
        ' Concrete area of the circular segment above the trial axis, net of the steel strips
        ' inside it. The gross area is R²(β − sinβ·cosβ) with R = Dext_BetonCirculaire/2. When the
        ' chord passes through the centre (β = π/2), this is half the disk.
        Dim Ac_Beton_0 As Double
        ' Balance term of plastic axial equilibrium. In the near-side bands, the tested value
        ' Alpha_2_Aac_3 − Aa_partiecomprimee equals NRd_pl − 2 × compressed steel force −
        ' compressed concrete force. In the far-side bands its role swaps with Aa_partiecomprimee.
        Dim Alpha_2_Aac_3 As Double
        ' Deeper limit of the current bisection, whatever band is being searched.
        Dim y_SemelleInf_NP As Double
        ' Shallower limit of the current bisection, whatever band is being searched.
        Dim y_AamePlast As Double
        Dim Aa_Semelle_0 As Double
        ' Mid-depth of the crossed flange strips, halfway between the flange tips (Dext − Bf)/2
        ' and the final axis.
        Dim y_AameC_0 As Double
        Dim y_AameRectC_0 As Double
        ' Depth of the centroid of the crossed fillets, below the compressed edge.
        Dim x_AameCirculaireC_0 As Double
        Dim y_BetonC_0 As Double
        Dim y_BetEtCHS_NP As Double
        ' Centroid depth of the concrete segment net of the steel inside it. It sets the lever arm
        ' of the concrete force to Dext/2.
        Dim y_Compo_NP As Double
        ' Half-angle of the concrete segment above the trial axis: β = Acos(d / R), with d the
        ' distance from the centre to the chord. d = 0 gives π/2, and d = R gives 0.
        Dim beta_NP As Double
        ' Sector area β·R², since D²/4 = R². Ic holds the triangle area R²·sinβ·cosβ, so
        ' X_alpha_ANP − Ic is the segment area.
        Dim X_alpha_ANP As Double
        Dim Ic As Double
        ' Holds a force (area times design strength), not an area. It is zero in this first band,
        ' because no steel lies above the flange tips.
        Dim Aa_partiecomprimee As Double

        'Calcul de la valeur de x d'espace entre le demi primtre et le dbut de la semelle suprieure
        Dim x As Double = -MyCompoSection.Section.Bf / 2

        'Calcul de l'angle total [intervalle : 0 => PI]
        beta_NP = Acos(Abs(x) / MyCompoSection.Dext_BetonCirculaire * 2)

        'Calcul de l'aire de bton comprim par rapport  l'axe du profilM
        Ac_Beton_0 = 2 * ((beta_NP / (2 * PI)) * PI * MyCompoSection.Dext_BetonCirculaire ^ 2 / 4 - _
                          MyCompoSection.Dext_BetonCirculaire * Abs(x) * Sin(beta_NP) / 4)

        'Calcul de l'aire de l'lment d'acier comprime
        Aa_partiecomprimee = 0

        'Calcul de l'aire de bton ncessaire afin de rfrencer la position de l'axe neutre plastique de la section mixte
        Alpha_2_Aac_3 = NRd_pl - Aa_partiecomprimee - Ac_Beton_0 * fcd_theta

        ' Band test at the deeper limit. The tested value falls as the axis goes deeper, so NfiEd
        ' at or above it means the axis lies between the tube edge and the flange tips.
        If NfiEd >= Alpha_2_Aac_3 - Aa_partiecomprimee Then
            'Dfinition des valeurs y limites
            y_AamePlast = MyCompoSection.CHS_Exterior.t
            y_SemelleInf_NP = (MyCompoSection.Dext - MyCompoSection.Section.Bf) / 2

            'Attribution de la position de l'axe neutre plastique de la section mixte
            yANP = y_SemelleInf_NP

            ' Bisection stop. For NfiEd ≠ 0 it ends when the tested value divided by NfiEd equals
            ' 1 under IsEqual; for NfiEd = 0 it ends when the two terms match. If the condition
            ' already holds, the body never runs, and yANP stays at the deeper limit with beta_NP
            ' from the band test.
            Do While (IsEqual(NfiEd, 0) AndAlso Not IsEqual(Alpha_2_Aac_3, Aa_partiecomprimee)) OrElse (Not IsEqual(NfiEd, 0) AndAlso Not IsEqual((Alpha_2_Aac_3 - Aa_partiecomprimee) / NfiEd, 1))

                'Attribution de la position de l'axe neutre plastique de la section mixte
                yANP = (y_AamePlast + y_SemelleInf_NP) / 2
                ' The chord lies Dext/2 − yANP from the centre, so yANP is measured downward from
                ' the compressed edge.
                beta_NP = Acos((MyCompoSection.Dext / 2 - yANP) / (MyCompoSection.Dext_BetonCirculaire) * 2)

                'Calcul de l'aire de bton ncessaire afin de rfrencer la position de l'axe neutre plastique de la section mixte
                Ac_Beton_0 = 2 * (((beta_NP / (2 * PI)) * PI * (MyCompoSection.Dext_BetonCirculaire) ^ 2 / 4) - _
                                  (MyCompoSection.Dext_BetonCirculaire) * ((MyCompoSection.Dext / 2) - yANP) * Sin(beta_NP) / 4)

                Alpha_2_Aac_3 = NRd_pl - Aa_partiecomprimee - Ac_Beton_0 * fcd_theta

                ' NfiEd at or above the tested value means the axis must be shallower, so the
                ' deeper limit moves up to the trial point; otherwise the shallow limit moves
                ' down. Example: limits 0 and 100 give 50, then 25 or 75.
                If NfiEd >= Alpha_2_Aac_3 - Aa_partiecomprimee Then
                    y_SemelleInf_NP = yANP
                Else
                    y_AamePlast = yANP
                End If

            Loop

            'Calcul de la position de l'axe neutre plastique dans la section d'acier
            X_alpha_ANP = beta_NP * (MyCompoSection.Dext_BetonCirculaire) ^ 2 / 4
            ' Depth of the sector centroid below the compressed edge: R − 2R·sinβ/(3β), plus the
            ' tube-thickness offset. Example: β = π/2 and R = 190 give 190 − 80.6 ≈ 109.4.
            y_BetonC_0 = (MyCompoSection.Dext_BetonCirculaire) / 2 - 2 * ((MyCompoSection.Dext_BetonCirculaire) / 2) / (3 * beta_NP) * Sin(beta_NP) + MyCompoSection.CHS_Exterior.t

            'Calcul de l'inertie de la section de bton [ATTENTION inertie compte par ProtoStruct un peu diffrente que l'effet rel dans case du rel  cause du bton que faire]
            Ic = (MyCompoSection.Dext_BetonCirculaire) ^ 2 / 4 * Cos(beta_NP) * Sin(beta_NP)
            ' Depth of the triangle centroid. The apex is at the centre and the chord at R·cosβ,
            ' so the centroid lies 2/3·R·cosβ from the centre, that is R(1 − 2/3·cosβ) below the
            ' edge.
            y_BetEtCHS_NP = (MyCompoSection.Dext_BetonCirculaire) / 2 * (1 - Cos(beta_NP) * 2 / 3) + MyCompoSection.CHS_Exterior.t
            ' Segment centroid, found by subtracting the triangle's first moment from the
            ' sector's. The moment that follows is the segment force times this centroid's
            ' distance to Dext/2.
            y_Compo_NP = (y_BetonC_0 * X_alpha_ANP - y_BetEtCHS_NP * Ic) / (X_alpha_ANP - Ic)

            'Calcul du moment rsistant plastique
            MNVfiRd = (X_alpha_ANP - Ic) * fcd_theta * (MyCompoSection.Dext / 2 - y_Compo_NP)

            'Remise  l'tat initial
            MyCompoSection.CHS_Exterior.t = ep_500_save
            ' Both saved values go back together before leaving. The same pair is repeated at
            ' every converged exit below.
            MyCompoSection.CHS_Exterior.Dext = Dext_500_save
            Exit Sub
        End If

        'Compression section tendue - Mthode itrative sur l'aire comprimer - Si le feu n'atteint pas ywANP
        'Calcul de la valeur de x d'espace entre le demi primtre et le dbut de la zone sous feu de l'me
        x = -MyCompoSection.Section.Tw / 2 - rc
        'Calcul de l'angle total [intervalle : 0 => PI]
        beta_NP = Acos(Abs(x) / MyCompoSection.Dext_BetonCirculaire * 2)
        'Calcul de l'aire de la semelle suprieure soumise au feu
        Aa_Semelle_0 = 2 * (MyCompoSection.Section.Bf / 2 - MyCompoSection.Section.Tw / 2 - rc) * MyCompoSection.Section.Tf
        'Calcul de l'aire de bton comprim par rapport  l'axe du profil
        Ac_Beton_0 = 2 * ((beta_NP / (2 * PI)) * PI * (MyCompoSection.Dext_BetonCirculaire) ^ 2 / 4 - _
                          MyCompoSection.Dext_BetonCirculaire * Abs(x) * Sin(beta_NP) / 4) - Aa_Semelle_0
        'Calcul de l'aire de l'lment d'acier comprime
        Aa_partiecomprimee = Aa_Semelle_0 * fycd_theta * (1 - psi_red)

        'Calcul de l'aire de bton ncessaire afin de rfrencer la position de l'axe neutre plastique de la section mixte
        Alpha_2_Aac_3 = NRd_pl - Aa_partiecomprimee - Ac_Beton_0 * fcd_theta

        If NfiEd >= Alpha_2_Aac_3 - Aa_partiecomprimee Then

            'Dfinition des valeurs y limites
            y_AamePlast = (MyCompoSection.Dext - MyCompoSection.Section.Bf) / 2
            ' Second band: the axis crosses the flanges, from the flange tips (Dext − Bf)/2 down
            ' to the fillet start (Dext − Tw)/2 − rc.
            y_SemelleInf_NP = (MyCompoSection.Dext - MyCompoSection.Section.Tw) / 2 - rc

            'Attribution de la position de l'axe neutre plastique de la section mixte
            yANP = y_SemelleInf_NP

            ' Same bisection stop as the first band, now with flange steel in the balance.
            Do While (IsEqual(NfiEd, 0) AndAlso Not IsEqual(Alpha_2_Aac_3, Aa_partiecomprimee)) OrElse (Not IsEqual(NfiEd, 0) AndAlso Not IsEqual((Alpha_2_Aac_3 - Aa_partiecomprimee) / NfiEd, 1))

                'Attribution de la position de l'axe neutre plastique de la section mixte
                yANP = (y_AamePlast + y_SemelleInf_NP) / 2
                'Calcul de l'aire de l'lment d'acier comprime
                Aa_Semelle_0 = 2 * (yANP - _
                                    (MyCompoSection.Dext - MyCompoSection.Section.Bf) / 2) * MyCompoSection.Section.Tf
                ' The flange strip computed just above is removed from the concrete segment, so
                ' its area is not counted twice.
                beta_NP = Acos((MyCompoSection.Dext / 2 - yANP) / (MyCompoSection.Dext_BetonCirculaire) * 2)
                'Calcul de l'aire de bton ncessaire afin de rfrencer la position de l'axe neutre plastique de la section mixte
                Ac_Beton_0 = 2 * (((beta_NP / (2 * PI)) * PI * (MyCompoSection.Dext_BetonCirculaire) ^ 2 / 4) - _
                                  (MyCompoSection.Dext_BetonCirculaire) * ((MyCompoSection.Dext / 2) - yANP) * Sin(beta_NP) / 4) - Aa_Semelle_0
                ' Compressed flange force, reduced for shear. Example: Dext = 400, Bf = 200, yANP
                ' = 130 and Tf = 15 give a strip of 2 × 30 × 15 = 900. With psi_red = 0.25 and
                ' fycd_theta = 248500, the force is 900 × 0.75 × 248500.
                Aa_partiecomprimee = Aa_Semelle_0 * fycd_theta * (1 - psi_red)

                ' Tested value recomputed from the new flange force and the concrete net of steel.
                Alpha_2_Aac_3 = NRd_pl - Aa_partiecomprimee - Ac_Beton_0 * fcd_theta

                ' Same direction rule as the first band: a higher NfiEd pulls the deeper limit up.
                If NfiEd >= Alpha_2_Aac_3 - Aa_partiecomprimee Then
                    y_SemelleInf_NP = yANP
                Else
                    y_AamePlast = yANP
                End If

            Loop

            'Calcul de la position du centre de pression dans la semelle sous feu
            y_AameC_0 = (yANP + (MyCompoSection.Dext - MyCompoSection.Section.Bf) / 2) / 2
            'Calcul du moment rsistant plastique dans la semelle sous feu
            MNVfiRd = Aa_Semelle_0 * fycd_theta * (MyCompoSection.Dext - 2 * y_AameC_0) * (1 - psi_red)

            ' The concrete part of the moment uses the segment minus the flange strip. The
            ' deduction applies to both the force and the first moment, with the strip placed at
            ' its mid-depth y_AameC_0.
            X_alpha_ANP = beta_NP * (MyCompoSection.Dext_BetonCirculaire) ^ 2 / 4
            ' Same sector-centroid formula as the first band, evaluated at the final angle.
            y_BetonC_0 = (MyCompoSection.Dext_BetonCirculaire) / 2 - 2 * ((MyCompoSection.Dext_BetonCirculaire) / 2) / (3 * beta_NP) * Sin(beta_NP) + MyCompoSection.CHS_Exterior.t
            'Calcul de l'inertie de la section de bton [ATTENTION inertie compte par ProtoStruct un peu diffrente que l'effet rel dans case du rel  cause du bton que faire]
            Ic = (MyCompoSection.Dext_BetonCirculaire) ^ 2 / 4 * Cos(beta_NP) * Sin(beta_NP)
            'Calcul de y_BetonEtCHS_NP
            y_BetEtCHS_NP = (MyCompoSection.Dext_BetonCirculaire) / 2 * (1 - Cos(beta_NP) * 2 / 3) + MyCompoSection.CHS_Exterior.t
            'Calcul de y_Aa_NP
            y_Compo_NP = (y_BetonC_0 * X_alpha_ANP - y_BetEtCHS_NP * Ic - Aa_Semelle_0 * y_AameC_0) / (X_alpha_ANP - Ic - Aa_Semelle_0)
            'Calcul du moment rsistant plastique
            MNVfiRd = MNVfiRd + (X_alpha_ANP - Ic - Aa_Semelle_0) * fcd_theta * (MyCompoSection.Dext / 2 - y_Compo_NP)

            'Remise  l'tat initial
            MyCompoSection.CHS_Exterior.t = ep_500_save
            ' Restore the saved tube values and leave, as at every converged exit.
            MyCompoSection.CHS_Exterior.Dext = Dext_500_save
            Exit Sub
        End If

        'Compression section tendue - Mthode itrative sur l'aire comprimer - Si le feu atteint ywANP mais pas ywANP
        If MyCompoSection.Section.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue Then
            'Calcul de la valeur de x d'espace entre le demi primtre et le dbut de la partie circulaire (congs) de l'me
            x = -MyCompoSection.Section.Tw / 2
            'Calcul de l'angle total [intervalle : 0 => PI]
            beta_NP = Acos(Abs(x) / MyCompoSection.Dext_BetonCirculaire * 2)
            'Calcul de l'aire de la semelle suprieure soumise au feu
            Aa_Semelle_0 = 2 * MyCompoSection.Section.Tf * (MyCompoSection.Section.Bf - MyCompoSection.Section.Tw) / 2
            'Calcul de l'aire de la zone circulaire de l'me tenant compte de l'videment du profil (congs) soumise au feu
            Aa_Ame_0 = (rc) ^ 2 * (4 - PI) / 2
            'Calcul de l'aire de bton comprim par rapport  l'axe du profil
            Ac_Beton_0 = 2 * ((beta_NP / (2 * PI)) * PI * (MyCompoSection.Dext_BetonCirculaire) ^ 2 / 4 - _
                              MyCompoSection.Dext_BetonCirculaire * Abs(x) * Sin(beta_NP) / 4) - (Aa_Semelle_0 + Aa_Ame_0)
            'Calcul de l'aire de l'lment d'acier comprime
            Aa_partiecomprimee = (Aa_Semelle_0 * (1 - psi_red) + Aa_Ame_0) * fycd_theta

            'Calcul de l'aire de bton ncessaire afin de rfrencer la position de l'axe neutre plastique de la section mixte
            Alpha_2_Aac_3 = NRd_pl - Aa_partiecomprimee - Ac_Beton_0 * fcd_theta

            ' Fillet band, reached only for catalogue rolled profiles. At its deeper limit, the
            ' full flange length Tf·(Bf − Tw) and both full fillets rc²(4 − π)/2 count as
            ' compressed.
            If NfiEd >= Alpha_2_Aac_3 - Aa_partiecomprimee Then
                'Dfinition des valeurs y limites
                y_AamePlast = (MyCompoSection.Dext - MyCompoSection.Section.Tw) / 2 - rc
                ' Limits run from the fillet start to the web face (Dext − Tw)/2. Example: Dext =
                ' 400, Tw = 10 and rc = 15 give 180 to 195.
                y_SemelleInf_NP = (MyCompoSection.Dext - MyCompoSection.Section.Tw) / 2

                'Attribution de la position de l'axe neutre plastique de la section mixte
                yANP = y_SemelleInf_NP

                ' Bisection stop as in the earlier bands.
                Do While (IsEqual(NfiEd, 0) AndAlso Not IsEqual(Alpha_2_Aac_3, Aa_partiecomprimee)) OrElse (Not IsEqual(NfiEd, 0) AndAlso Not IsEqual((Alpha_2_Aac_3 - Aa_partiecomprimee) / NfiEd, 1))

                    'Attribution de la position de l'axe neutre plastique de la section mixte
                    yANP = (y_AamePlast + y_SemelleInf_NP) / 2
                    ' Angle inside the fillet: the offset from the fillet start grows from 0 to rc
                    ' across the band, so teta goes from 0 to π/2. Example: an offset of rc/2
                    ' gives π/6.
                    teta = Asin((yANP - (MyCompoSection.Dext / 2 - MyCompoSection.Section.Tw / 2 - rc)) / (rc))
                    ' The flange strips keep growing through this band, since their length is
                    ' measured from the tips regardless of the fillets.
                    Aa_Semelle_0 = 2 * (yANP - (MyCompoSection.Dext - MyCompoSection.Section.Bf) / 2) * MyCompoSection.Section.Tf
                    ' Crossed fillet area, 2rc²(sinθ − ½sinθ·cosθ − ½θ). It is 0 at θ = 0 and
                    ' rc²(4 − π)/2 at θ = π/2, matching the full-fillet value at the band limit.
                    Aa_Ame_0 = 2 * (rc) ^ 2 * ((Sin(teta) - 0.5 * Sin(teta) * Cos(teta) - 0.5 * teta))
                    ' Segment angle at the trial depth.
                    beta_NP = Acos((MyCompoSection.Dext / 2 - yANP) / (MyCompoSection.Dext_BetonCirculaire) * 2)
                    'Calcul de l'aire de bton ncessaire afin de rfrencer la position de l'axe neutre plastique de la section mixte

                    Ac_Beton_0 = 2 * (((beta_NP / (2 * PI)) * PI * (MyCompoSection.Dext_BetonCirculaire) ^ 2 / 4) - _
                                      (MyCompoSection.Dext_BetonCirculaire) * ((MyCompoSection.Dext / 2) - yANP) * Sin(beta_NP) / 4) - (Aa_Semelle_0 + Aa_Ame_0)
                    ' Shear reduction touches only the flange part; the crossed fillet steel
                    ' enters at full fycd_theta.
                    Aa_partiecomprimee = (Aa_Semelle_0 * (1 - psi_red) + Aa_Ame_0) * fycd_theta

                    Alpha_2_Aac_3 = NRd_pl - Aa_partiecomprimee - Ac_Beton_0 * fcd_theta

                    ' Same direction rule as the bands above.
                    If NfiEd >= Alpha_2_Aac_3 - Aa_partiecomprimee Then
                        y_SemelleInf_NP = yANP
                    Else
                        y_AamePlast = yANP
                    End If
                Loop

                'Calcul de la position du centre de pression dans la zone circulaire de l'me
                x_AameCirculaireC_0 = (MyCompoSection.Dext - MyCompoSection.Section.Tw) / 2 - rc + 2 * (0.3333 * (rc) ^ 3 * _
                                     ((1.5 - Cos(teta)) * (Sin(teta)) ^ 2 + Cos(teta) - 1)) / Aa_Ame_0
                'Calcul du moment rsistant plastique dans la zone circulaire de l'me
                MNVfiRd = Aa_Ame_0 * fycd_theta * (MyCompoSection.Dext - 2 * x_AameCirculaireC_0)

                'Calcul de la position du centre de pression dans la semelle sous feu
                y_AameC_0 = (yANP + (MyCompoSection.Dext - MyCompoSection.Section.Bf) / 2) / 2
                'Calcul du moment rsistant plastique dans la semelle sous feu
                MNVfiRd = MNVfiRd + Aa_Semelle_0 * fycd_theta * (MyCompoSection.Dext - 2 * y_AameC_0) * (1 - psi_red)

                ' The concrete moment uses the segment net of the flange strip and the crossed
                ' fillets. Their first moments, at y_AameC_0 and x_AameCirculaireC_0, are deducted
                ' from the segment's.
                X_alpha_ANP = beta_NP * (MyCompoSection.Dext_BetonCirculaire) ^ 2 / 4
                ' Sector centroid at the final angle.
                y_BetonC_0 = (MyCompoSection.Dext_BetonCirculaire) / 2 - 2 * ((MyCompoSection.Dext_BetonCirculaire) / 2) / (3 * beta_NP) * Sin(beta_NP) + MyCompoSection.CHS_Exterior.t
                'Calcul de l'inertie de la section de bton [ATTENTION inertie compte par ProtoStruct un peu diffrente que l'effet rel dans case du rel  cause du bton que faire]
                Ic = (MyCompoSection.Dext_BetonCirculaire) ^ 2 / 4 * Cos(beta_NP) * Sin(beta_NP)
                'Calcul de y_BetonEtCHS_NP
                y_BetEtCHS_NP = (MyCompoSection.Dext_BetonCirculaire) / 2 * (1 - Cos(beta_NP) * 2 / 3) + MyCompoSection.CHS_Exterior.t
                'Calcul de y_Aa_NP
                y_Compo_NP = (y_BetonC_0 * X_alpha_ANP - y_BetEtCHS_NP * Ic - Aa_Semelle_0 * y_AameC_0 - Aa_Ame_0 * x_AameCirculaireC_0) / (X_alpha_ANP - Ic - (Aa_Semelle_0 + Aa_Ame_0))
                'Calcul du moment rsistant plastique
                MNVfiRd = MNVfiRd + (X_alpha_ANP - Ic - (Aa_Semelle_0 + Aa_Ame_0)) * fcd_theta * (MyCompoSection.Dext / 2 - y_Compo_NP)

                'Remise  l'tat initial
                MyCompoSection.CHS_Exterior.t = ep_500_save
                ' Restore the saved tube values and leave.
                MyCompoSection.CHS_Exterior.Dext = Dext_500_save
                Exit Sub

            End If
        End If

        'Compression section tendue - Mthode itrative sur l'aire comprimer - Si le feu atteint yclNp
        'Calcul de la valeur de x d'espace entre le demi primtre et le dbut de la zone circulaire extrieure (me) de la section d'acier
        x = 0
        'Calcul de l'angle total [intervalle : 0 => PI]
        beta_NP = PI / 2
        'Calcul de la semelle comprime
        Aa_Semelle_0 = MyCompoSection.Section.Bf * MyCompoSection.Section.Tf
        'Calcul de l'aire de la zone circulaire de l'me tenant compte de l'videment du profil (congs) soumise au feu
        Aa_Ame_0 = (rc) ^ 2 * (4 - PI) / 2
        'Calcul de la position du centre de pression dans la zone circulaire de l'me
        x_AameCirculaireC_0 = (MyCompoSection.Dext - MyCompoSection.Section.Tw) / 2 - 0.22336793894575224 * rc
        'Calcul de l'aire comprime de l'me rectangulaire
        Aa_AmeRect_0 = MyCompoSection.Section.Hw * MyCompoSection.Section.Tw / 2

        'Calcul de l'aire de bton ncessaire afin de rfrencer la position de l'axe neutre plastique de la section mixte
        Ac_Beton_0 = 2 * ((beta_NP / (2 * PI)) * PI * (MyCompoSection.Dext_BetonCirculaire) ^ 2 / 4 - _
                          MyCompoSection.Dext_BetonCirculaire * Abs(x) * Sin(beta_NP) / 4) - _
                  (Aa_Semelle_0 + Aa_Ame_0 + Aa_AmeRect_0)

        'Calcul de l'aire de l'lment d'acier comprime
        Aa_partiecomprimee = (Aa_Semelle_0 * (1 - psi_red) + Aa_Ame_0 + Aa_AmeRect_0) * fycd_theta
        ' Web band. The start values are those with the chord through the centre: β = π/2 (half
        ' disk), full flange length Bf·Tf, both full fillets, and web strip Hw·Tw/2. The fillet
        ' centroid set just above stays fixed for this band.
        Alpha_2_Aac_3 = NRd_pl - Aa_partiecomprimee - Ac_Beton_0 * fcd_theta

        ' If NfiEd reaches the tested value at mid-depth, the axis lies between the web face and
        ' Dext/2.
        If NfiEd >= Alpha_2_Aac_3 - Aa_partiecomprimee Then
            'Dfinition des valeurs y limites
            y_AamePlast = (MyCompoSection.Dext - MyCompoSection.Section.Tw) / 2
            ' The deeper limit is the centre line Dext/2; this band never searches past it.
            y_SemelleInf_NP = MyCompoSection.Dext / 2
            'Attribution de la position de l'axe neutre plastique de la section mixte
            yANP = y_SemelleInf_NP
            ' Bisection stop as in the earlier bands.
            Do While (IsEqual(NfiEd, 0) AndAlso Not IsEqual(Alpha_2_Aac_3, Aa_partiecomprimee)) OrElse (Not IsEqual(NfiEd, 0) AndAlso Not IsEqual((Alpha_2_Aac_3 - Aa_partiecomprimee) / NfiEd, 1))
                'Attribution de la position de l'axe neutre plastique de la section mixte
                yANP = (y_AamePlast + y_SemelleInf_NP) / 2
                ' Flange strips at the trial depth. At yANP = Dext/2 this gives 2·(Bf/2)·Tf =
                ' Bf·Tf, the start value.
                Aa_Semelle_0 = 2 * (yANP - (MyCompoSection.Dext - MyCompoSection.Section.Bf) / 2) * MyCompoSection.Section.Tf
                ' Web strip is the depth crossed past the web face times Hw. At Dext/2 it is
                ' (Tw/2)·Hw, the start value. The full fillets are not recomputed inside the loop.
                Aa_AmeRect_0 = (yANP - (MyCompoSection.Dext - MyCompoSection.Section.Tw) / 2) * MyCompoSection.Section.Hw
                'Calcul de l'aire de bton ncessaire afin de rfrencer la position de l'axe neutre plastique de la section mixte
                beta_NP = Acos((MyCompoSection.Dext / 2 - yANP) / (MyCompoSection.Dext_BetonCirculaire) * 2)
                ' Segment net of all steel above the trial axis.
                Ac_Beton_0 = 2 * (((beta_NP / (2 * PI)) * PI * (MyCompoSection.Dext_BetonCirculaire) ^ 2 / 4) - _
                                  (MyCompoSection.Dext_BetonCirculaire) * ((MyCompoSection.Dext / 2) - yANP) * Sin(beta_NP) / 4) - _
                          (Aa_Semelle_0 + Aa_Ame_0 + Aa_AmeRect_0)

                'Calcul de l'aire de l'lment d'acier comprime
                Aa_partiecomprimee = (Aa_Semelle_0 * (1 - psi_red) + Aa_Ame_0 + Aa_AmeRect_0) * fycd_theta
                ' Tested value with flanges reduced for shear, and fillet and web steel at full
                ' strength.
                Alpha_2_Aac_3 = NRd_pl - Aa_partiecomprimee - Ac_Beton_0 * fcd_theta

                ' Same direction rule as the bands above.
                If NfiEd >= Alpha_2_Aac_3 - Aa_partiecomprimee Then
                    y_SemelleInf_NP = yANP
                Else
                    y_AamePlast = yANP
                End If

            Loop

            'Calcul du moment rsistant plastique dans la zone circulaire de l'me
            MNVfiRd = Aa_Ame_0 * fycd_theta * (MyCompoSection.Dext - 2 * x_AameCirculaireC_0)

            'Calcul de la position du centre de pression dans l'me rectangulaire
            y_AameRectC_0 = (yANP + (MyCompoSection.Dext - MyCompoSection.Section.Tw) / 2) / 2
            'Calcul du moment rsistant plastique dans la zone rectangulaire de l'me
            MNVfiRd = MNVfiRd + Aa_AmeRect_0 * fycd_theta * (MyCompoSection.Dext - 2 * y_AameRectC_0)

            'Calcul de la position du centre de pression dans la semelle comprime
            y_AameC_0 = (yANP + (MyCompoSection.Dext - MyCompoSection.Section.Bf) / 2) / 2
            'Calcul du moment rsistant plastique dans la semelle sous feu
            MNVfiRd = MNVfiRd + Aa_Semelle_0 * fycd_theta * (MyCompoSection.Dext - 2 * y_AameC_0) * (1 - psi_red)

            ' Concrete contribution, added after three steel terms: fillets at the fixed centroid,
            ' and web and flange strips at their mid-depths.
            X_alpha_ANP = beta_NP * (MyCompoSection.Dext_BetonCirculaire) ^ 2 / 4
            ' Sector centroid at the final angle.
            y_BetonC_0 = (MyCompoSection.Dext_BetonCirculaire) / 2 - 2 * ((MyCompoSection.Dext_BetonCirculaire) / 2) / (3 * beta_NP) * Sin(beta_NP) + MyCompoSection.CHS_Exterior.t
            'Calcul de l'inertie de la section de bton [ATTENTION inertie compte par ProtoStruct un peu diffrente que l'effet rel dans case du rel  cause du bton que faire]
            Ic = (MyCompoSection.Dext_BetonCirculaire) ^ 2 / 4 * Cos(beta_NP) * Sin(beta_NP)
            'Calcul de y_BetonEtCHS_NP
            y_BetEtCHS_NP = (MyCompoSection.Dext_BetonCirculaire) / 2 * (1 - Cos(beta_NP) * 2 / 3) + MyCompoSection.CHS_Exterior.t
            'Calcul de y_Aa_NP
            y_Compo_NP = (y_BetonC_0 * X_alpha_ANP - y_BetEtCHS_NP * Ic - Aa_Semelle_0 * y_AameC_0 - Aa_Ame_0 * x_AameCirculaireC_0 - Aa_AmeRect_0 * y_AameRectC_0) / (X_alpha_ANP - Ic - (Aa_Semelle_0 + Aa_Ame_0 + Aa_AmeRect_0))
            'Calcul du moment rsistant plastique
            MNVfiRd = MNVfiRd + (X_alpha_ANP - Ic - (Aa_Semelle_0 + Aa_Ame_0 + Aa_AmeRect_0)) * fcd_theta * (MyCompoSection.Dext / 2 - y_Compo_NP)

            'Remise  l'tat initial
            MyCompoSection.CHS_Exterior.t = ep_500_save
            ' Restore the saved tube values and leave.
            MyCompoSection.CHS_Exterior.Dext = Dext_500_save
            Exit Sub

        End If

        'Compression section tendue - Mthode itrative sur l'aire comprimer - Si le feu n'atteint pas ywANPSup
        'Calcul de la valeur de x d'espace entre le demi primtre et le dbut de la partie circulaire (congs) de l'me
        x = -MyCompoSection.Section.Tw / 2
        'Calcul de l'angle total [intervalle : 0 => PI]
        beta_NP = Acos(Abs(x) / MyCompoSection.Dext_BetonCirculaire * 2)
        'Calcul de l'aire de la semelle suprieure soumise au feu
        Aa_Semelle_0 = 2 * MyCompoSection.Section.Tf * (MyCompoSection.Section.Bf - MyCompoSection.Section.Tw) / 2
        'Calcul de l'aire de la zone circulaire de l'me tenant compte de l'videment du profil (congs) soumise au feu
        Aa_Ame_0 = (rc) ^ 2 * (4 - PI) / 2
        'Calcul de l'aire de bton comprim par rapport  l'axe du profil
        Ac_Beton_0 = 2 * ((beta_NP / (2 * PI)) * PI * (MyCompoSection.Dext_BetonCirculaire) ^ 2 / 4 - _
                          MyCompoSection.Dext_BetonCirculaire * Abs(x) * Sin(beta_NP) / 4) - (Aa_Semelle_0 + Aa_Ame_0)

        ' From here on the axis is sought on the far side of the centre, and the two terms swap
        ' roles. Alpha_2_Aac_3 becomes the compressed force of flanges, full fillets and concrete
        ' above the fillet start. Aa_partiecomprimee is NRd_pl less that force, less the concrete
        ' outside the segment taken from MyCompoSection.Ac.
        Alpha_2_Aac_3 = (Aa_Semelle_0 * (1 - psi_red) + Aa_Ame_0) * fycd_theta + Ac_Beton_0 * fcd_theta
        Aa_partiecomprimee = NRd_pl - Alpha_2_Aac_3 - (MyCompoSection.Ac - Ac_Beton_0) * fcd_theta

        ' Tested with no web strip. NfiEd at or above the difference sends the search into the
        ' far-side web band.
        If NfiEd >= Alpha_2_Aac_3 - Aa_partiecomprimee Then
            'Dfinition des valeurs y limites
            y_AamePlast = (MyCompoSection.Dext - MyCompoSection.Section.Tw) / 2
            ' The search covers the same depths as the web band, from the web face to the centre
            ' line; the found depth is reflected at the end.
            y_SemelleInf_NP = (MyCompoSection.Dext) / 2

            'Attribution de la position de l'axe neutre plastique de la section mixte
            yANP = y_SemelleInf_NP

            ' Bisection stop, now on the swapped terms.
            Do While (IsEqual(NfiEd, 0) AndAlso Not IsEqual(Alpha_2_Aac_3, Aa_partiecomprimee)) OrElse (Not IsEqual(NfiEd, 0) AndAlso Not IsEqual((Alpha_2_Aac_3 - Aa_partiecomprimee) / NfiEd, 1))

                'Attribution de la position de l'axe neutre plastique de la section mixte
                yANP = (y_AamePlast + y_SemelleInf_NP) / 2
                ' Flange strips, and next the web strip, computed exactly as in the web band.
                Aa_Semelle_0 = 2 * (yANP - _
                                    (MyCompoSection.Dext - MyCompoSection.Section.Bf) / 2) * MyCompoSection.Section.Tf
                'Calcul de l'aire de la partie rectangulaire de l'me soumise au feu
                Aa_AmeRect_0 = (yANP - (MyCompoSection.Dext - MyCompoSection.Section.Tw) / 2) * MyCompoSection.Section.Hw
                ' Segment angle at the trial depth.
                beta_NP = Acos((MyCompoSection.Dext / 2 - yANP) / (MyCompoSection.Dext_BetonCirculaire) * 2)
                'Calcul de l'aire de bton ncessaire afin de rfrencer la position de l'axe neutre plastique de la section mixte
                Ac_Beton_0 = 2 * (((beta_NP / (2 * PI)) * PI * (MyCompoSection.Dext_BetonCirculaire) ^ 2 / 4) - _
                                  (MyCompoSection.Dext_BetonCirculaire) * ((MyCompoSection.Dext / 2) - yANP) * Sin(beta_NP) / 4) - (Aa_Semelle_0 + Aa_Ame_0 + Aa_AmeRect_0)

                ' Compressed force, now including the web strip.
                Alpha_2_Aac_3 = (Aa_Semelle_0 * (1 - psi_red) + Aa_Ame_0 + Aa_AmeRect_0) * fycd_theta + Ac_Beton_0 * fcd_theta
                ' Remaining force, again using MyCompoSection.Ac for the concrete outside the
                ' segment.
                Aa_partiecomprimee = NRd_pl - Alpha_2_Aac_3 - (MyCompoSection.Ac - Ac_Beton_0) * fcd_theta

                ' The limits move the opposite way to the near-side bands: a higher NfiEd moves
                ' the shallow limit down to the trial point.
                If NfiEd >= Alpha_2_Aac_3 - Aa_partiecomprimee Then
                    y_AamePlast = yANP
                Else
                    y_SemelleInf_NP = yANP
                End If

            Loop

            'Calcul du moment rsistant plastique dans la zone circulaire de l'me
            MNVfiRd = Aa_Ame_0 * fycd_theta * (MyCompoSection.Dext - 2 * x_AameCirculaireC_0)
            'Calcul de la position du centre de pression dans l'me rectangulaire
            y_AameRectC_0 = (yANP + (MyCompoSection.Dext - MyCompoSection.Section.Tw) / 2) / 2
            'Calcul du moment rsistant plastique dans la zone rectangulaire de l'me
            MNVfiRd = MNVfiRd + Aa_AmeRect_0 * fycd_theta * (MyCompoSection.Dext - 2 * y_AameRectC_0)
            'Calcul de la position du centre de pression dans la semelle sous feu
            y_AameC_0 = (yANP + (MyCompoSection.Dext - MyCompoSection.Section.Bf) / 2) / 2
            'Calcul du moment rsistant plastique dans la semelle sous feu
            MNVfiRd = MNVfiRd + Aa_Semelle_0 * fycd_theta * (MyCompoSection.Dext - 2 * y_AameC_0) * (1 - psi_red)

            ' The fillet term above used x_AameCirculaireC_0 as last assigned: the fixed value set
            ' before the web band, since no step in between reassigns it.
            X_alpha_ANP = beta_NP * (MyCompoSection.Dext_BetonCirculaire) ^ 2 / 4
            ' Sector centroid at the final angle.
            y_BetonC_0 = (MyCompoSection.Dext_BetonCirculaire) / 2 - 2 * ((MyCompoSection.Dext_BetonCirculaire) / 2) / (3 * beta_NP) * Sin(beta_NP) + MyCompoSection.CHS_Exterior.t
            'Calcul de l'inertie de la section de bton [ATTENTION inertie compte par ProtoStruct un peu diffrente que l'effet rel dans case du rel  cause du bton que faire]
            Ic = (MyCompoSection.Dext_BetonCirculaire) ^ 2 / 4 * Cos(beta_NP) * Sin(beta_NP)

            'Calcul de y_BetonEtCHS_NP
            y_BetEtCHS_NP = (MyCompoSection.Dext_BetonCirculaire) / 2 * (1 - Cos(beta_NP) * 2 / 3) + MyCompoSection.CHS_Exterior.t

            'Calcul de y_Aa_NP
            y_Compo_NP = (y_BetonC_0 * X_alpha_ANP - y_BetEtCHS_NP * Ic - Aa_Semelle_0 * y_AameC_0 - Aa_Ame_0 * x_AameCirculaireC_0 - Aa_AmeRect_0 * y_AameRectC_0) / (X_alpha_ANP - Ic - (Aa_Semelle_0 + Aa_Ame_0 + Aa_AmeRect_0))

            'Calcul du moment rsistant plastique
            MNVfiRd = MNVfiRd + (X_alpha_ANP - Ic - (Aa_Semelle_0 + Aa_Ame_0 + Aa_AmeRect_0)) * fcd_theta * (MyCompoSection.Dext / 2 - y_Compo_NP)

            ' Reflect the found depth about Dext, so it is reported on the far side. Example: Dext
            ' = 400 and yANP = 190 give 210.
            yANP = MyCompoSection.Dext - yANP

            'Remise  l'tat initial
            MyCompoSection.CHS_Exterior.t = ep_500_save
            ' Restore the saved tube values and leave.
            MyCompoSection.CHS_Exterior.Dext = Dext_500_save
            Exit Sub

        End If

        'Compression section tendue - Mthode itrative sur l'aire comprimer - Si le feu atteint ywANP
        If MyCompoSection.Section.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue Then
            'Calcul de la valeur de x d'espace entre le demi primtre et le dbut de la zone sous feu de l'me
            x = -MyCompoSection.Section.Tw / 2 - rc
            'Calcul de l'angle total [intervalle : 0 => PI]
            beta_NP = Acos(Abs(x) / MyCompoSection.Dext_BetonCirculaire * 2)
            'Calcul de l'aire de la semelle suprieure soumise au feu
            Aa_Semelle_0 = 2 * (MyCompoSection.Section.Bf / 2 - MyCompoSection.Section.Tw / 2 - rc) * MyCompoSection.Section.Tf
            'Calcul de l'aire de bton comprim par rapport  l'axe du profil
            Ac_Beton_0 = 2 * ((beta_NP / (2 * PI)) * PI * (MyCompoSection.Dext_BetonCirculaire) ^ 2 / 4 - _
                              MyCompoSection.Dext_BetonCirculaire * Abs(x) * Sin(beta_NP) / 4) - Aa_Semelle_0

            ' Far-side fillet band, rolled profiles only. It is tested at the fillet start with
            ' flange strips (Bf − Tw − 2rc)·Tf, no fillet steel, and concrete net of the strips.
            Alpha_2_Aac_3 = Aa_Semelle_0 * fycd_theta * (1 - psi_red) + Ac_Beton_0 * fcd_theta
            ' Remaining force, as in the far-side web band.
            Aa_partiecomprimee = NRd_pl - Alpha_2_Aac_3 - (MyCompoSection.Ac - Ac_Beton_0) * fcd_theta

            ' NfiEd at or above the difference places the axis in this fillet band.
            If NfiEd >= Alpha_2_Aac_3 - Aa_partiecomprimee Then
                'Dfinition des valeurs y limites
                y_AamePlast = (MyCompoSection.Dext - MyCompoSection.Section.Tw) / 2 - rc
                ' Same limits as the near-side fillet band: fillet start to web face.
                y_SemelleInf_NP = (MyCompoSection.Dext - MyCompoSection.Section.Tw) / 2

                'Attribution de la position de l'axe neutre plastique de la section mixte
                yANP = y_SemelleInf_NP

                ' Bisection stop on the swapped terms.
                Do While (IsEqual(NfiEd, 0) AndAlso Not IsEqual(Alpha_2_Aac_3, Aa_partiecomprimee)) OrElse (Not IsEqual(NfiEd, 0) AndAlso Not IsEqual((Alpha_2_Aac_3 - Aa_partiecomprimee) / NfiEd, 1))

                    'Attribution de la position de l'axe neutre plastique de la section mixte
                    yANP = (y_AamePlast + y_SemelleInf_NP) / 2
                    ' Same fillet angle as the near-side fillet band: 0 at the fillet start, π/2
                    ' at the web face.
                    teta = Asin((yANP - (MyCompoSection.Dext / 2 - MyCompoSection.Section.Tw / 2 - rc)) / (rc))
                    ' Flange strip measured from the tips, as before.
                    Aa_Semelle_0 = 2 * (yANP - (MyCompoSection.Dext - MyCompoSection.Section.Bf) / 2) * MyCompoSection.Section.Tf
                    ' Crossed fillet area, equal to the full rc²(4 − π)/2 at teta = π/2.
                    Aa_Ame_0 = 2 * (rc) ^ 2 * ((Sin(teta) - 0.5 * Sin(teta) * Cos(teta) - 0.5 * teta))
                    ' Segment angle at the trial depth.
                    beta_NP = Acos((MyCompoSection.Dext / 2 - yANP) / (MyCompoSection.Dext_BetonCirculaire) * 2)
                    'Calcul de l'aire de bton ncessaire afin de rfrencer la position de l'axe neutre plastique de la section mixte
                    Ac_Beton_0 = 2 * (((beta_NP / (2 * PI)) * PI * (MyCompoSection.Dext_BetonCirculaire) ^ 2 / 4) - _
                                      (MyCompoSection.Dext_BetonCirculaire) * ((MyCompoSection.Dext / 2) - yANP) * Sin(beta_NP) / 4) - (Aa_Semelle_0 + Aa_Ame_0)

                    ' Compressed force of the shear-reduced flanges, the crossed fillets and the
                    ' net concrete.
                    Alpha_2_Aac_3 = (Aa_Semelle_0 * (1 - psi_red) + Aa_Ame_0) * fycd_theta + Ac_Beton_0 * fcd_theta
                    ' Remaining force using MyCompoSection.Ac.
                    Aa_partiecomprimee = NRd_pl - Alpha_2_Aac_3 - (MyCompoSection.Ac - Ac_Beton_0) * fcd_theta

                    ' Limits move as in the far-side web band.
                    If NfiEd >= Alpha_2_Aac_3 - Aa_partiecomprimee Then
                        y_AamePlast = yANP
                    Else
                        y_SemelleInf_NP = yANP
                    End If
                Loop

                'Calcul de la position du centre de pression dans la zone circulaire de l'me
                x_AameCirculaireC_0 = (MyCompoSection.Dext - MyCompoSection.Section.Tw) / 2 - rc + 2 * (0.3333 * (rc) ^ 3 * _
                                     ((1.5 - Cos(teta)) * (Sin(teta)) ^ 2 + Cos(teta) - 1)) / Aa_Ame_0
                'Calcul du moment rsistant plastique dans la zone circulaire de l'me
                MNVfiRd = Aa_Ame_0 * fycd_theta * (MyCompoSection.Dext - 2 * x_AameCirculaireC_0)

                'Calcul de la position du centre de pression dans la semelle sous feu
                y_AameC_0 = (yANP + (MyCompoSection.Dext - MyCompoSection.Section.Bf) / 2) / 2
                'Calcul du moment rsistant plastique dans la semelle sous feu
                MNVfiRd = MNVfiRd + Aa_Semelle_0 * fycd_theta * (MyCompoSection.Dext - 2 * y_AameC_0) * (1 - psi_red)

                ' Concrete moment net of flange and fillet steel, added after the fillet and
                ' flange terms.
                X_alpha_ANP = beta_NP * (MyCompoSection.Dext_BetonCirculaire) ^ 2 / 4
                ' Sector centroid at the final angle.
                y_BetonC_0 = (MyCompoSection.Dext_BetonCirculaire) / 2 - 2 * ((MyCompoSection.Dext_BetonCirculaire) / 2) / (3 * beta_NP) * Sin(beta_NP) + MyCompoSection.CHS_Exterior.t
                'Calcul de l'inertie de la section de bton [ATTENTION inertie compte par ProtoStruct un peu diffrente que l'effet rel dans case du rel  cause du bton que faire]
                Ic = (MyCompoSection.Dext_BetonCirculaire) ^ 2 / 4 * Cos(beta_NP) * Sin(beta_NP)
                'Calcul de y_BetonEtCHS_NP
                y_BetEtCHS_NP = (MyCompoSection.Dext_BetonCirculaire) / 2 * (1 - Cos(beta_NP) * 2 / 3) + MyCompoSection.CHS_Exterior.t
                'Calcul de y_Aa_NP
                y_Compo_NP = (y_BetonC_0 * X_alpha_ANP - y_BetEtCHS_NP * Ic - Aa_Semelle_0 * y_AameC_0 - Aa_Ame_0 * x_AameCirculaireC_0) / (X_alpha_ANP - Ic - (Aa_Semelle_0 + Aa_Ame_0))
                'Calcul du moment rsistant plastique
                MNVfiRd = MNVfiRd + (X_alpha_ANP - Ic - (Aa_Semelle_0 + Aa_Ame_0)) * fcd_theta * (MyCompoSection.Dext / 2 - y_Compo_NP)
                ' Reflect about Dext, as in the far-side web band.
                yANP = MyCompoSection.Dext - yANP

                'Remise  l'tat initial
                MyCompoSection.CHS_Exterior.t = ep_500_save
                ' Restore the saved tube values and leave.
                MyCompoSection.CHS_Exterior.Dext = Dext_500_save
                Exit Sub

            End If
        End If

        'Compression section tendue - Mthode itrative sur l'aire comprimer - Si le feu atteint ywANP mais pas ywANP
        'Calcul de la valeur de x d'espace entre le demi primtre et le dbut de la semelle suprieure
        x = -MyCompoSection.Section.Bf / 2
        'Calcul de l'angle total [intervalle : 0 => PI]
        beta_NP = Acos(Abs(x) / MyCompoSection.Dext_BetonCirculaire * 2)
        'Calcul de l'aire de bton comprim par rapport  l'axe du profil
        Ac_Beton_0 = 2 * ((beta_NP / (2 * PI)) * PI * (MyCompoSection.Dext_BetonCirculaire) ^ 2 / 4 - _
                          MyCompoSection.Dext_BetonCirculaire * Abs(x) * Sin(beta_NP) / 4)
        ' Far-side flange band, tested at the flange tips with concrete only, since no steel lies
        ' above them.
        Alpha_2_Aac_3 = Ac_Beton_0 * fcd_theta
        'Calcul de l'aire de bton ncessaire afin de rfrencer la position de l'axe neutre plastique de la section mixte
        Aa_partiecomprimee = NRd_pl - Alpha_2_Aac_3 - (MyCompoSection.Ac - Ac_Beton_0) * fcd_theta

        ' NfiEd at or above the difference places the axis among the flanges.
        If NfiEd >= Alpha_2_Aac_3 - Aa_partiecomprimee Then
            'Dfinition des valeurs y limites
            y_AamePlast = (MyCompoSection.Dext - MyCompoSection.Section.Bf) / 2
            ' Limits run from the flange tips to the fillet start. With rc = 0 the deeper limit is
            ' the web face.
            y_SemelleInf_NP = (MyCompoSection.Dext - MyCompoSection.Section.Tw) / 2 - rc

            'Attribution de la position de l'axe neutre plastique de la section mixte
            yANP = y_SemelleInf_NP

            ' Bisection stop on the swapped terms.
            Do While (IsEqual(NfiEd, 0) AndAlso Not IsEqual(Alpha_2_Aac_3, Aa_partiecomprimee)) OrElse (Not IsEqual(NfiEd, 0) AndAlso Not IsEqual((Alpha_2_Aac_3 - Aa_partiecomprimee) / NfiEd, 1))

                'Attribution de la position de l'axe neutre plastique de la section mixte
                yANP = (y_AamePlast + y_SemelleInf_NP) / 2

                'Calcul de l'aire de la semelle suprieure soumise au feu
                Aa_Semelle_0 = 2 * (yANP - (MyCompoSection.Dext - MyCompoSection.Section.Bf) / 2) * MyCompoSection.Section.Tf
                ' Segment angle, with the flange strip measured from the tips as in the near-side
                ' flange band.
                beta_NP = Acos((MyCompoSection.Dext / 2 - yANP) / (MyCompoSection.Dext_BetonCirculaire) * 2)
                'Calcul de l'aire de bton ncessaire afin de rfrencer la position de l'axe neutre plastique de la section mixte
                Ac_Beton_0 = 2 * (((beta_NP / (2 * PI)) * PI * (MyCompoSection.Dext_BetonCirculaire) ^ 2 / 4) - _
                                  (MyCompoSection.Dext_BetonCirculaire) * ((MyCompoSection.Dext / 2) - yANP) * Sin(beta_NP) / 4) - Aa_Semelle_0
                ' Compressed force of the shear-reduced flange strips and the net concrete.
                Alpha_2_Aac_3 = Aa_Semelle_0 * fycd_theta * (1 - psi_red) + Ac_Beton_0 * fcd_theta

                ' Remaining force using MyCompoSection.Ac.
                Aa_partiecomprimee = NRd_pl - Alpha_2_Aac_3 - (MyCompoSection.Ac - Ac_Beton_0) * fcd_theta

                ' Limits move as in the other far-side bands.
                If NfiEd >= Alpha_2_Aac_3 - Aa_partiecomprimee Then
                    y_AamePlast = yANP
                Else
                    y_SemelleInf_NP = yANP
                End If

            Loop

            'Calcul de la position du centre de pression dans la semelle sous feu
            y_AameC_0 = (yANP + (MyCompoSection.Dext - MyCompoSection.Section.Bf) / 2) / 2
            'Calcul du moment rsistant plastique dans la semelle sous feu
            MNVfiRd = Aa_Semelle_0 * fycd_theta * (MyCompoSection.Dext - 2 * y_AameC_0) * (1 - psi_red)

            ' Concrete moment net of the flange strip, added to the flange term.
            X_alpha_ANP = beta_NP * (MyCompoSection.Dext_BetonCirculaire) ^ 2 / 4
            ' Sector centroid at the final angle.
            y_BetonC_0 = (MyCompoSection.Dext_BetonCirculaire) / 2 - 2 * ((MyCompoSection.Dext_BetonCirculaire) / 2) / (3 * beta_NP) * Sin(beta_NP) + MyCompoSection.CHS_Exterior.t
            'Calcul de l'inertie de la section de bton [ATTENTION inertie compte par ProtoStruct un peu diffrente que l'effet rel dans case du rel  cause du bton que faire]
            Ic = (MyCompoSection.Dext_BetonCirculaire) ^ 2 / 4 * Cos(beta_NP) * Sin(beta_NP)
            ' Triangle centroid, R(1 − 2/3·cosβ) below the edge.
            y_BetEtCHS_NP = (MyCompoSection.Dext_BetonCirculaire) / 2 * (1 - Cos(beta_NP) * 2 / 3) + MyCompoSection.CHS_Exterior.t
            ' Centroid of the segment minus the triangle and the flange strip.
            y_Compo_NP = (y_BetonC_0 * X_alpha_ANP - y_BetEtCHS_NP * Ic - Aa_Semelle_0 * y_AameC_0) / (X_alpha_ANP - Ic - Aa_Semelle_0)
            ' Concrete force times its distance to Dext/2.
            MNVfiRd = MNVfiRd + (X_alpha_ANP - Ic - Aa_Semelle_0) * fcd_theta * (MyCompoSection.Dext / 2 - y_Compo_NP)
            ' Reflect about Dext.
            yANP = MyCompoSection.Dext - yANP

            'Remise  l'tat initial
            MyCompoSection.CHS_Exterior.t = ep_500_save
            ' Restore the saved tube values and leave.
            MyCompoSection.CHS_Exterior.Dext = Dext_500_save
            Exit Sub

        End If

        'Compression section tendue - Mthode itrative sur l'aire comprimer - Si le feu atteint ywANP mais pas ywANP
        'Calcul de l'aire de bton ncessaire afin de rfrencer la position de l'axe neutre plastique de la section mixte
        Alpha_2_Aac_3 = 0
        ' Last band: concrete only, between the tube edge and the flange tips. With Alpha_2_Aac_3
        ' zero, the tested value is MyCompoSection.Ac·fcd_theta − NRd_pl.
        Aa_partiecomprimee = NRd_pl - Alpha_2_Aac_3 - MyCompoSection.Ac * fcd_theta

        ' If this test also fails, the outputs keep the zeros set at the start.
        If NfiEd >= Alpha_2_Aac_3 - Aa_partiecomprimee Then
            'Dfinition des valeurs y limites
            y_AamePlast = MyCompoSection.CHS_Exterior.t
            ' Same limits as the near-side concrete band: tube thickness to flange tips.
            y_SemelleInf_NP = (MyCompoSection.Dext - MyCompoSection.Section.Bf) / 2

            'Attribution de la position de l'axe neutre plastique de la section mixte
            yANP = y_SemelleInf_NP

            ' Bisection stop.
            Do While (IsEqual(NfiEd, 0) AndAlso Not IsEqual(Alpha_2_Aac_3, Aa_partiecomprimee)) OrElse (Not IsEqual(NfiEd, 0) AndAlso Not IsEqual((Alpha_2_Aac_3 - Aa_partiecomprimee) / NfiEd, 1))

                'Attribution de la position de l'axe neutre plastique de la section mixte
                yANP = (y_AamePlast + y_SemelleInf_NP) / 2
                ' Segment angle at the trial depth.
                beta_NP = Acos((MyCompoSection.Dext / 2 - yANP) / (MyCompoSection.Dext_BetonCirculaire) * 2)
                'Calcul de l'aire de bton ncessaire afin de rfrencer la position de l'axe neutre plastique de la section mixte
                Ac_Beton_0 = 2 * (((beta_NP / (2 * PI)) * PI * (MyCompoSection.Dext_BetonCirculaire) ^ 2 / 4) - _
                                  (MyCompoSection.Dext_BetonCirculaire) * ((MyCompoSection.Dext / 2) - yANP) * Sin(beta_NP) / 4)
                ' Compressed force is the concrete segment alone.
                Alpha_2_Aac_3 = Ac_Beton_0 * fcd_theta
                ' Remaining force using MyCompoSection.Ac.
                Aa_partiecomprimee = NRd_pl - Alpha_2_Aac_3 - (MyCompoSection.Ac - Ac_Beton_0) * fcd_theta

                ' Limits move as in the other far-side bands.
                If NfiEd >= Alpha_2_Aac_3 - Aa_partiecomprimee Then
                    y_AamePlast = yANP
                Else
                    y_SemelleInf_NP = yANP
                End If

            Loop

            ' Moment from the concrete segment alone, using the same sector-and-triangle centroid
            ' construction. yANP is then reflected about Dext.
            X_alpha_ANP = beta_NP * (MyCompoSection.Dext_BetonCirculaire) ^ 2 / 4
            ' Sector centroid at the final angle.
            y_BetonC_0 = (MyCompoSection.Dext_BetonCirculaire) / 2 - 2 * ((MyCompoSection.Dext_BetonCirculaire) / 2) / (3 * beta_NP) * Sin(beta_NP) + MyCompoSection.CHS_Exterior.t
            'Calcul de l'inertie de la section de bton [ATTENTION inertie compte par ProtoStruct un peu diffrente que l'effet rel dans case du rel  cause du bton que faire]
            Ic = (MyCompoSection.Dext_BetonCirculaire) ^ 2 / 4 * Cos(beta_NP) * Sin(beta_NP)
            'Calcul de y_BetonEtCHS_NP
            y_BetEtCHS_NP = (MyCompoSection.Dext_BetonCirculaire) / 2 * (1 - Cos(beta_NP) * 2 / 3) + MyCompoSection.CHS_Exterior.t

            'Calcul de y_Aa_NP
            y_Compo_NP = (y_BetonC_0 * X_alpha_ANP - y_BetEtCHS_NP * Ic) / (X_alpha_ANP - Ic)

            'Calcul du moment rsistant plastique
            MNVfiRd = (X_alpha_ANP - Ic) * fcd_theta * (MyCompoSection.Dext / 2 - y_Compo_NP)
            ' Reflect about Dext.
            yANP = MyCompoSection.Dext - yANP

            'Remise  l'tat initial
            MyCompoSection.CHS_Exterior.t = ep_500_save
            ' Restore the saved tube values and leave.
            MyCompoSection.CHS_Exterior.Dext = Dext_500_save
            Exit Sub

        End If
    End Sub

End Module
