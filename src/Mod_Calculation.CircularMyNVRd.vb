Imports System.Math
Imports Elnevik_Analys2D_A3C.Cls_Connection_V16
Imports Elnevik_Analys2D_A3C.Results
Imports Elnevik_Analys2D_A3C.Cls_Member
Imports Elnevik_Analys2D_A3C.Cls_Section
Imports Elnevik_Analys2D_A3C.Cls_Bar_and_PlateElement
Imports Elnevik_Analys2D_A3C.Cls_AssemblingSystem_main_AS_2D

Partial Module Mod_Calculation


    ''' <summary>
    ''' Finds where the plastic neutral axis lies (zANP) and the reduced plastic moment (MNVRd) by
    ''' trying zones in a fixed order: top cover, upper flange, upper fillet, web above and below
    ''' centre, lower fillet, lower flange and lower cover. The first zone whose boundary test holds
    ''' is bisected until the axial balance matches NEd. The moment is then summed from steel,
    ''' reinforcement and concrete, and the sub exits. Both results come back only through the ByRef
    ''' arguments.
    ''' </summary>
    Public Sub CircularSection_MyNVRd_Circulaire(ByVal MyMember As cls_Member, ByVal GammaM As Double, ByVal NEd As Double, ByVal VzEd As Double, ByRef zANP As Double, ByRef MNVRd As Double)

        ' Detection de l'axe neutre plastique

        Dim theta, Ftop_Ten, Ok2_Ten, Ok_Ten As Double
        ' Ac holds the area of the concrete circular segment beyond the trial axis. Ctop and
        ' Stop_Centre are the sector and the pair of triangles whose difference is that segment,
        ' and they are used only to place its centroid.
        Dim Ac, Area_i, Stot, Iy, Area_theta, Area, Ctop, Stop_Centre, thetaE, Ftop, Area_p As Double
        ' Zef is filled once by zBasEnHaut and then handed to every Calculer_AsTen_z call below.
        Dim Zef As List(Of Integer)

        Dim CompoB As New cls_CompositeSection(MyMember.CompositeSection)

        ' YieldBar is read from the steel profile and feeds fs. Fsk feeds fy, the stress applied
        ' to the areas that Calculer_AsTen_z returns.
        Dim YieldBar As Double = CompoB.Section.LimiteFy
        Dim Fsk As Double = CompoB.fsk

        Dim Gammas As Double = MyMember.Gamma.Gammas

        Dim Fck As Double = CompoB.fck
        Dim Gammac As Double = MyMember.Gamma.Gammac


        Dim Act, NplRd, Fbot As Double

        Dim Rc As Double = CompoB.Section.Rc

        ' The root radius is kept only for rolled catalogue profiles. With Rc = 0, every fillet
        ' area and lever term that scales with Rc vanishes, and the two fillet zones are skipped
        ' by their own type tests.
        If CompoB.Section.TypeOfProfile <> enu_TypeOfProfile.Rolled_Catalogue Then Rc = 0.0

        ' Negative axial force is rejected. Both outputs are set to -1 as a marker and the sub
        ' returns before any strength is computed.
        If NEd < 0.0 Then
            zANP = -1.0
            MNVRd = -1.0
            Exit Sub
        End If

        ' These zeros are what the caller receives if no zone test below succeeds.
        zANP = 0.0
        MNVRd = 0.0

        ' Design strengths: fc is the concrete stress-block value 0.85·fck/γc, fs is the profile
        ' yield over GammaM, and fy is the reinforcement strength over γs. Example: fck = 30 and
        ' γc = 1.5 give fc = 17.
        Dim fc As Double = 0.85 * Fck / Gammac
        Dim fs As Double = YieldBar / GammaM
        Dim fy As Double = Fsk / Gammas
        Dim Rho, Ok2, Ok As Double

        ' The shear area is the profile area minus both flanges (2·Bf·Tf), and the shear strength
        ' is fs/√3.
        Dim VplRd As Double = (CompoB.Section.Area - 2.0 * CompoB.Section.Bf * CompoB.Section.Tf) * fs / Sqrt(3)

        ' Rho reduces the web and fillet steel in every force and moment sum below. It is zero up
        ' to half of VplRd, then (2·|VzEd|/VplRd − 1)², reaching 1 at VplRd. Example: |VzEd| =
        ' 0.75·VplRd gives (1.5 − 1)² = 0.25.
        If Abs(VzEd) <= 0.5 * VplRd Then
            Rho = 0.0
        ElseIf Abs(VzEd) <= VplRd Then
            Rho = (2.0 * Abs(VzEd) / VplRd - 1.0) ^ 2
        Else
            ' Above VplRd the web and fillets carry no axial stress, because every term using them
            ' is multiplied by (1 − Rho).
            Rho = 1.0
        End If

        ' The squash resistance is computed once with the current Rho and is the quantity every
        ' zone test below starts from.
        NplRd = CompoB.NplRd(MyMember, GammaM, Rho, 1.0, 0.0)

        ' At or beyond the squash load no bending capacity remains, so both outputs are returned
        ' as zero.
        If Abs(NEd) >= NplRd Then
            zANP = 0.0
            MNVRd = 0.0
            Exit Sub
        End If

        Zef = New List(Of Integer)

        CompoB.zBasEnHaut(Zef)

        Ftop = 0.0
        Ok = 0.0
        Ok2 = 0.0

        ' Grande inconnue de l'axe neutre plastique
        Dim zANPE1 As Double = -CompoB.Section.Htotal / 2

        ' thetaE is the half-angle of the chord at distance |z| from the centre. Ac = θ·D²/4 −
        ' D·|z|·sinθ/2 is the segment area beyond that chord. Example: z = 0 gives θ = π/2 and Ac
        ' = π·D²/8, half the disc. An |z| above D/2 makes Acos return NaN.
        thetaE = Acos(Abs(zANPE1) / CompoB.Dext_BetonCirculaire * 2.0)
        Ac = 2.0 * (thetaE / (2.0 * PI) * PI * CompoB.Dext_BetonCirculaire ^ 2 / 4.0 - CompoB.Dext_BetonCirculaire * Abs(zANPE1) * Sin(thetaE) / 4.0)

        '  Calcul de l'axe neutre plastique
        '  Traction
        CompoB.Calculer_AsTen_z(zANPE1, Zef, Ftop, Ok, Ok2)

        ' Fbot is the yield force of the reinforcement area returned in Ftop. Act removes that
        ' force and the net concrete of the segment (segment minus reinforcement area, at fc) from
        ' NplRd.
        Fbot = Ftop * fy
        Act = NplRd - Fbot - (Ac - Ftop) * fc

        Dim Zan, zc, z_ANC, z_sa, z_Area, z_rA, z_Scb, z_Stot, zANPE2, zANPE3 As Double

        ' Bornes
        If NEd >= Act - Fbot Then
            ' zANPE2 starts at the outer concrete edge and zANPE3 at the zone's lower edge. zANP
            ' starts at zANPE3 so that, if the boundary values already balance and the loop body
            ' never runs, the boundary is the answer.
            zANPE2 = -CompoB.Dext / 2
            zANPE3 = -CompoB.Section.Htotal / 2

            zANP = zANPE3

            ' Trouver la position de l'axe neutre plastique
            Do While (IsEqual(NEd, 0.0) AndAlso Not IsEqual(Act, Fbot)) OrElse (Not IsEqual(NEd, 0.0) AndAlso Not IsEqual((Act - Fbot) / NEd, 1.0))
                ' The loop ends when Act − Fbot matches NEd as judged by IsEqual. For nonzero NEd
                ' their ratio is compared with 1; for zero NEd, Act is compared with Fbot directly
                ' so that nothing is divided by zero.
                zANP = (zANPE2 + zANPE3) / 2.0

                ' Each midpoint recomputes the segment, the reinforcement split and the balance
                ' from scratch, so the last pass leaves thetaE, Ftop, Ok and Ok2 consistent with
                ' the converged zANP.
                thetaE = Acos(Abs(zANP) / CompoB.Dext_BetonCirculaire * 2.0)
                Ac = 2.0 * (thetaE / (2.0 * PI) * PI * CompoB.Dext_BetonCirculaire ^ 2 / 4.0 - CompoB.Dext_BetonCirculaire * Abs(zANP) * Sin(thetaE) / 4.0)
                CompoB.Calculer_AsTen_z(zANP, Zef, Ftop, Ok, Ok2)
                Fbot = Ftop * fy
                Act = NplRd - Fbot - (Ac - Ftop) * fc

                ' The bisection assumes Act − Fbot falls as z moves down. When NEd is at or above
                ' the midpoint value, the axis is above the midpoint, so the lower bound zANPE3
                ' moves up; otherwise the upper bound moves down.
                If NEd >= Act - Fbot Then
                    zANPE3 = zANP
                Else
                    zANPE2 = zANP
                End If
            Loop

            ' Calcul du moment resistant plastique
            ' Moment dans les fibres tendues + moment dans les fibres comprimees
            MNVRd = 2.0 * Ok2 * fy

            ' Contribution de l'enrobage en beton
            Ctop = thetaE * CompoB.Dext_BetonCirculaire ^ 2 / 4
            ' z_rA is the sector's centroid depth from the top of the concrete circle, R −
            ' 2R·sinθ/(3θ). Stop_Centre = R²·sinθ·cosθ is the triangle pair between the centre and
            ' the chord. z_Scb is the depth of their centroid, R·(1 − 2·cosθ/3).
            z_rA = CompoB.Dext_BetonCirculaire / 2 - 2 * (CompoB.Dext_BetonCirculaire / 2) / (3 * thetaE) * Sin(thetaE)
            Stop_Centre = CompoB.Dext_BetonCirculaire ^ 2 / 4 * Cos(thetaE) * Sin(thetaE)
            z_Scb = CompoB.Dext_BetonCirculaire / 2 * (1 - Cos(thetaE) * 2 / 3)

            ' Zan is the centroid depth of the compressed concrete: the first moments of sector
            ' minus triangles minus reinforcement (Ok), divided by the net area. Example: with no
            ' reinforcement and θ = π/2, Zan = R − 4R/(3π), the centroid depth of a half disc.
            Zan = (z_rA * Ctop - z_Scb * Stop_Centre - Ok) / (Ctop - Stop_Centre - Ftop)

            ' The concrete force times its lever arm about mid-depth, Dext/2 − Zan. Unlike the
            ' steel and reinforcement terms, this one is not doubled.
            MNVRd += (Ctop - Stop_Centre - Ftop) * fc * (CompoB.Dext / 2 - Zan)

            ' Torseur resistant
            zANP += CompoB.Dext / 2

            ' zANP leaves as depth from the top edge after the Dext/2 shift. An axis at −Htotal/2,
            ' for example, is returned as (Dext − Htotal)/2.
            Exit Sub
        End If

        ' Axe neutre dans la semelle superieure
        zANPE1 = -CompoB.Section.Htotal / 2 + CompoB.Section.Tf

        ' The next test is taken at the underside of the upper flange.
        thetaE = Acos(Abs(zANPE1) / CompoB.Dext_BetonCirculaire * 2.0)
        Ac = 2.0 * (thetaE / (2.0 * PI) * PI * CompoB.Dext_BetonCirculaire ^ 2 / 4.0 - CompoB.Dext_BetonCirculaire * Abs(zANPE1) * Sin(thetaE) / 4.0)

        CompoB.Calculer_AsTen_z(zANPE1, Zef, Ftop, Ok, Ok2)

        Fbot = Ftop * fy

        Area = CompoB.Section.Bf * CompoB.Section.Tf

        ' At that edge the whole flange Bf·Tf yields at fs, with no Rho reduction, and is removed
        ' from the concrete area before fc is applied.
        Fbot = Fbot + Area * fs

        Act = NplRd - Fbot - (Ac - Ftop - Area) * fc

        ' Bornes
        If NEd >= Act - Fbot Then
            ' The bisection runs over the flange thickness only, from the top of the steel down to
            ' −Htotal/2 + Tf.
            zANPE2 = -CompoB.Section.Htotal / 2
            zANPE3 = zANPE2 + CompoB.Section.Tf

            zANP = zANPE3

            ' Trouver la position de l'axe neutre plastique
            Do While (IsEqual(NEd, 0.0) AndAlso Not IsEqual(Act, Fbot)) OrElse (Not IsEqual(NEd, 0.0) AndAlso Not IsEqual((Act - Fbot) / NEd, 1.0))
                zANP = (zANPE2 + zANPE3) / 2.0

                thetaE = Acos(Abs(zANP) / CompoB.Dext_BetonCirculaire * 2.0)
                Ac = 2.0 * (thetaE / (2.0 * PI) * PI * CompoB.Dext_BetonCirculaire ^ 2 / 4.0 - CompoB.Dext_BetonCirculaire * Abs(zANP) * Sin(thetaE) / 4.0)
                CompoB.Calculer_AsTen_z(zANP, Zef, Ftop, Ok, Ok2)
                Fbot = Ftop * fy

                ' Only the flange strip between its top (−Htotal/2) and the trial axis counts.
                ' Example: Htotal = 200, Bf = 100 and zANP = −95 give Area = 5·100 = 500.
                Area = (CompoB.Section.Htotal / 2.0 + zANP) * CompoB.Section.Bf
                Fbot = Fbot + Area * fs

                Act = NplRd - Fbot - (Ac - Ftop - Area) * fc

                If NEd >= Act - Fbot Then
                    zANPE3 = zANP
                Else
                    zANPE2 = zANP
                End If
            Loop

            ' Moment dans les fibres tendues + moment dans les fibres comprimees

            z_Area = (zANP + CompoB.Dext - CompoB.Section.Htotal / 2.0) / 2.0

            ' z_Area is the strip's centroid depth from the top edge, so Dext − 2·z_Area is twice
            ' its distance from mid-depth. Example: Dext = 400, Htotal = 200 and zANP = −95 give
            ' z_Area = 102.5 and a factor of 195.
            MNVRd = Area * fs * (CompoB.Dext - 2.0 * z_Area)

            MNVRd += 2.0 * Ok2 * fy

            ' Contribution de l'enrobage en beton

            Ctop = thetaE * CompoB.Dext_BetonCirculaire ^ 2 / 4
            z_rA = CompoB.Dext_BetonCirculaire / 2 - 2 * (CompoB.Dext_BetonCirculaire / 2) / (3 * thetaE) * Sin(thetaE)
            Stop_Centre = CompoB.Dext_BetonCirculaire ^ 2 / 4 * Cos(thetaE) * Sin(thetaE)
            z_Scb = CompoB.Dext_BetonCirculaire / 2 * (1 - Cos(thetaE) * 2 / 3)

            ' The flange strip and the reinforcement are removed from both the concrete area and
            ' its first moment, since concrete is not counted where steel sits.
            Zan = (z_rA * Ctop - z_Scb * Stop_Centre - Area * z_Area - Ok) / (Ctop - Stop_Centre - Area - Ftop)

            MNVRd += (Ctop - Stop_Centre - Area - Ftop) * fc * (CompoB.Dext / 2 - Zan)

            ' Torseur resistant
            zANP += CompoB.Dext / 2

            Exit Sub
        End If

        ' Axe neutre dans le conge de raccordement
        If CompoB.Section.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue Then

            ' The fillet zone reaches Rc below the flange underside and is tried only for rolled
            ' profiles.
            zANPE1 = -CompoB.Section.Htotal / 2 + CompoB.Section.Tf + Rc

            thetaE = Acos(Abs(zANPE1) / CompoB.Dext_BetonCirculaire * 2.0)
            Ac = 2.0 * (thetaE / (2.0 * PI) * PI * CompoB.Dext_BetonCirculaire ^ 2 / 4.0 - CompoB.Dext_BetonCirculaire * Abs(zANPE1) * Sin(thetaE) / 4.0)
            CompoB.Calculer_AsTen_z(zANPE1, Zef, Ftop, Ok, Ok2)

            Fbot = Ftop * fy

            Area = CompoB.Section.Bf * CompoB.Section.Tf
            ' This is the mid-thickness of the full flange measured from the top edge, used
            ' whenever the flange lies wholly above the axis.
            z_Area = (CompoB.Dext - CompoB.Section.Htotal + CompoB.Section.Tf) / 2.0

            ' The boundary values take both fillets as complete and a web strip of height Rc.
            Area_theta = Rc ^ 2 * 0.8584073464102069 / 2.0
            Area_p = Rc * CompoB.Section.Tw

            ' The fillets and web carry (1 − Rho)·fs and the flange carries full fs. The concrete
            ' deduction in the next line uses the unreduced areas.
            Fbot = Fbot + (Area + Area_theta * (1 - Rho) + Area_p * (1 - Rho)) * fs

            Act = NplRd - Fbot - (Ac - Ftop - (Area + Area_theta + Area_p)) * fc

            ' Bornes
            If NEd >= Act - Fbot Then
                ' The bisection runs from the web top −Hw/2 down Rc into the fillets.
                zANPE2 = -CompoB.Section.Hw() / 2.0
                zANPE3 = zANPE2 + Rc

                zANP = zANPE3

                ' Trouver la position de l'axe neutre plastique
                Do While (IsEqual(NEd, 0.0) AndAlso Not IsEqual(Act, Fbot)) OrElse (Not IsEqual(NEd, 0.0) AndAlso Not IsEqual((Act - Fbot) / NEd, 1.0))
                    zANP = (zANPE2 + zANPE3) / 2.0

                    ' Aire de la partie du cercle traversée par l'axe neutre
                    '*******************************************************
                    thetaE = Acos(Abs(zANP) / CompoB.Dext_BetonCirculaire * 2.0)
                    Ac = 2.0 * (thetaE / (2.0 * PI) * PI * CompoB.Dext_BetonCirculaire ^ 2 / 4.0 - CompoB.Dext_BetonCirculaire * Abs(zANP) * Sin(thetaE) / 4.0)

                    CompoB.Calculer_AsTen_z(zANP, Zef, Ftop, Ok, Ok2)

                    Fbot = Ftop * fy

                    ' theta tracks how deep the axis is inside the fillet. At zANP = −Hw/2 the
                    ' Asin argument is 1 and theta = π/2; at zANP = −Hw/2 + Rc it is 0 and theta =
                    ' 0.
                    theta = Asin((Rc - CompoB.Section.Hw() / 2.0 - zANP) / Rc)

                    ' Calcul de l'aire
                    '*****************
                    Area_i = Rc ^ 2 * (1.0 - Cos(theta)) * (1.0 - Sin(theta))

                    Stot = Rc ^ 2 * (Cos(theta) - 0.5 * Sin(theta) * Cos(theta) - 0.25 * (PI - 2 * theta))

                    ' The factor of two covers the fillets on both sides of the web.
                    Area_theta = 2.0 * (Area_i + Stot)

                    ' The web strip runs from the web top −Hw/2 down to the trial axis.
                    Area_p = CompoB.Section.Tw * (CompoB.Section.Hw() / 2.0 + zANP)
                    Fbot = Fbot + (Area + Area_theta * (1 - Rho) + Area_p * (1 - Rho)) * fs

                    Act = NplRd - Fbot - (Ac - Ftop - (Area + Area_theta + Area_p)) * fc

                    If NEd >= Act - Fbot Then
                        zANPE3 = zANP
                    Else
                        zANPE2 = zANP
                    End If
                Loop

                ' After convergence, Area_i is overwritten by another expression in the last
                ' iteration's theta, and it serves only to place the fillet centroid.
                Area_i = ((2 - Cos(theta)) * Sin(theta) - theta) * Rc ^ 2 / 2.0

                ' theta = 0 makes Area_i zero, so zc is set to 0 rather than divided by it.
                If Not IsEqual(Area_i, 0.0) Then
                    zc = 0.3333 * Rc ^ 3 * ((1.5 - Cos(theta)) * Sin(theta) ^ 2 + Cos(theta) - 1) / Area_i
                Else
                    zc = 0.0
                End If

                Iy = 0.21460183660255172 * Rc ^ 2 - Area_i

                z_ANC = (Rc ^ 3 / 6.0 - Area_i * zc) / Iy

                ' z_sa is the fillet centroid depth from the top edge: the web top depth (Dext −
                ' Hw)/2, plus Rc, minus z_ANC.
                z_sa = (CompoB.Dext - CompoB.Section.Hw()) / 2.0 + Rc - z_ANC

                ' Partie plate
                MNVRd = Area_theta * (1 - Rho) * fs * (CompoB.Dext - 2.0 * z_sa)

                ' z_Stot is the centroid depth of the web strip between −Hw/2 and the axis,
                ' measured from the top edge.
                z_Stot = (zANP + CompoB.Dext - CompoB.Section.Hw() / 2.0) / 2.0

                MNVRd += Area_p * (1 - Rho) * fs * (CompoB.Dext - 2.0 * z_Stot)

                ' z_Area still holds the full-flange value set at this zone's boundary, since the
                ' whole flange lies above the axis.
                MNVRd += Area * fs * (CompoB.Dext - 2.0 * z_Area)

                MNVRd += 2.0 * Ok2 * fy

                ' Contribution de l'enrobage en beton
                Ctop = thetaE * CompoB.Dext_BetonCirculaire ^ 2 / 4
                z_rA = CompoB.Dext_BetonCirculaire / 2 - 2 * (CompoB.Dext_BetonCirculaire / 2) / (3 * thetaE) * Sin(thetaE)
                Stop_Centre = CompoB.Dext_BetonCirculaire ^ 2 / 4 * Cos(thetaE) * Sin(thetaE)
                z_Scb = CompoB.Dext_BetonCirculaire / 2 * (1 - Cos(thetaE) * 2 / 3)

                ' All steel in the compressed part (flange, fillets, web strip and reinforcement)
                ' is removed from the concrete area and its first moment, using areas not reduced
                ' by Rho.
                Zan = (z_rA * Ctop - z_Scb * Stop_Centre - Area * z_Area - Area_theta * z_sa - Area_p * z_Stot - Ok) / (Ctop - Stop_Centre - (Area + Area_theta + Area_p) - Ftop)

                MNVRd += (Ctop - Stop_Centre - (Area + Area_theta + Area_p) - Ftop) * fc * (CompoB.Dext / 2 - Zan)

                ' Torseur resistant
                zANP += (CompoB.Dext / 2)

                Exit Sub
            End If
        End If

        ' Axe neutre dans l'ame, au-dessus du centre
        zANPE1 = 0.0
        ' The web test is taken at mid-depth, where thetaE = π/2 and Ac is half the concrete disc.
        thetaE = PI / 2.0

        Ac = 2.0 * (thetaE / (2.0 * PI) * PI * CompoB.Dext_BetonCirculaire ^ 2 / 4.0 - CompoB.Dext_BetonCirculaire * Abs(zANPE1) * Sin(thetaE) / 4.0)

        CompoB.Calculer_AsTen_z(zANPE1, Zef, Ftop, Ok, Ok2)
        Fbot = Ftop * fy

        Area = CompoB.Section.Bf * CompoB.Section.Tf
        z_Area = (CompoB.Dext - CompoB.Section.Htotal + CompoB.Section.Tf) / 2.0

        Area_theta = Rc ^ 2 * 0.8584073464102069 / 2.0
        ' z_sa is fixed throughout this zone because both fillets lie entirely above the axis.
        z_sa = (CompoB.Dext - CompoB.Section.Hw()) / 2.0 + 0.22336793894575224 * Rc

        ' At the boundary the web counts from its top down to mid-depth, Hw/2·Tw.
        Area_p = CompoB.Section.Hw() / 2.0 * CompoB.Section.Tw

        Fbot = Fbot + (Area + Area_theta * (1 - Rho) + Area_p * (1 - Rho)) * fs

        Act = NplRd - Fbot - (Ac - Ftop - (Area + Area_theta + Area_p)) * fc

        If NEd >= Act - Fbot Then
            ' The bisection runs from the lower edge of the upper fillets down to the centre.
            zANPE2 = -CompoB.Section.Hw() / 2.0 + Rc
            zANPE3 = 0.0

            zANP = zANPE3

            ' Trouver la position de l'axe neutre plastique
            Do While (IsEqual(NEd, 0.0) AndAlso Not IsEqual(Act, Fbot)) OrElse (Not IsEqual(NEd, 0.0) AndAlso Not IsEqual((Act - Fbot) / NEd, 1.0))
                zANP = (zANPE2 + zANPE3) / 2.0

                ' Aire de la partie du cercle traversée par l'axe neutre
                ' *******************************************************
                thetaE = Acos(Abs(zANP) / CompoB.Dext_BetonCirculaire * 2.0)
                Ac = 2.0 * (thetaE / (2.0 * PI) * PI * CompoB.Dext_BetonCirculaire ^ 2 / 4.0 - CompoB.Dext_BetonCirculaire * Abs(zANP) * Sin(thetaE) / 4.0)
                CompoB.Calculer_AsTen_z(zANP, Zef, Ftop, Ok, Ok2)
                Fbot = Ftop * fy

                ' Only the web strip grows with the axis. zANP = 0 gives back Hw/2·Tw.
                Area_p = CompoB.Section.Tw * (CompoB.Section.Hw() / 2 + zANP)
                Fbot = Fbot + (Area + Area_theta * (1 - Rho) + Area_p * (1 - Rho)) * fs
                Act = NplRd - Fbot - (Ac - Ftop - (Area + Area_theta + Area_p)) * fc

                If NEd >= Act - Fbot Then
                    zANPE3 = zANP
                Else
                    zANPE2 = zANP
                End If
            Loop

            'Partie plate
            MNVRd = Area_theta * (1 - Rho) * fs * (CompoB.Dext - 2.0 * z_sa)

            ' Partie haute du profile
            z_Stot = (zANP + CompoB.Dext - CompoB.Section.Hw() / 2.0) / 2.0

            MNVRd += Area_p * (1 - Rho) * fs * (CompoB.Dext - 2.0 * z_Stot)

            MNVRd += Area * fs * (CompoB.Dext - 2.0 * z_Area)

            MNVRd += 2.0 * Ok2 * fy

            ' Contribution de l'enrobage en beton
            Ctop = thetaE * CompoB.Dext_BetonCirculaire ^ 2 / 4
            z_rA = CompoB.Dext_BetonCirculaire / 2 - 2 * (CompoB.Dext_BetonCirculaire / 2) / (3 * thetaE) * Sin(thetaE)
            Stop_Centre = CompoB.Dext_BetonCirculaire ^ 2 / 4 * Cos(thetaE) * Sin(thetaE)
            z_Scb = CompoB.Dext_BetonCirculaire / 2 * (1 - Cos(thetaE) * 2 / 3)

            Zan = (z_rA * Ctop - z_Scb * Stop_Centre - Area * z_Area - Area_theta * z_sa - Area_p * z_Stot - Ok) / (Ctop - Stop_Centre - (Area + Area_theta + Area_p) - Ftop)

            MNVRd += (Ctop - Stop_Centre - (Area + Area_theta + Area_p) - Ftop) * fc * (CompoB.Dext / 2 - Zan)

            zANP += (CompoB.Dext / 2.0)

            Exit Sub
        End If

        ' Axe neutre dans l'ame, en dessous du centre
        zANPE1 = -CompoB.Section.Htotal / 2.0 + CompoB.Section.Tf + Rc

        ' traction
        CompoB.Calculer_AsTen_z(zANPE1, Zef, Ftop_Ten, Ok_Ten, Ok2_Ten)

        ' From here on the balance is built the other way round. Act gathers the reinforcement,
        ' steel and concrete forces of the region returned for z, in separate _Ten variables.
        Act = Ftop_Ten * fy

        Area = CompoB.Section.Bf * CompoB.Section.Tf
        z_Area = (CompoB.Dext - CompoB.Section.Htotal + CompoB.Section.Tf) / 2.0

        Area_theta = Rc ^ 2 * 0.8584073464102069 / 2.0
        z_sa = (CompoB.Dext - CompoB.Section.Hw()) / 2.0 + 0.22336793894575224 * Rc

        Area_p = Rc * CompoB.Section.Tw

        Act += (Area + Area_theta * (1 - Rho) + Area_p * (1 - Rho)) * fs

        thetaE = Acos(Abs(zANPE1) / CompoB.Dext_BetonCirculaire * 2.0)
        Ac = 2.0 * (thetaE / (2.0 * PI) * PI * CompoB.Dext_BetonCirculaire ^ 2 / 4.0 - CompoB.Dext_BetonCirculaire * Abs(zANPE1) * Sin(thetaE) / 4.0)

        Act += (Ac - Ftop_Ten - (Area + Area_theta + Area_p)) * fc

        ' Fbot is what remains of NplRd after Act and the concrete outside the region, that is
        ' CompoB.Ac minus the local net concrete, at fc.
        Fbot = NplRd - Act - (CompoB.Ac - (Ac - Ftop_Ten - (Area + Area_theta + Area_p))) * fc

        ' Bornes
        If NEd >= Act - Fbot Then
            ' This uses the same interval as the web-above-centre zone, but with Act and Fbot
            ' swapped, so a passing test now moves zANPE2 instead of zANPE3.
            zANPE2 = -CompoB.Section.Hw() / 2.0 + Rc
            zANPE3 = 0.0

            zANP = zANPE3

            '  Trouver la position de l'axe neutre plastique
            Do While (IsEqual(NEd, 0.0) AndAlso Not IsEqual(Act, Fbot)) OrElse (Not IsEqual(NEd, 0.0) AndAlso Not IsEqual((Act - Fbot) / NEd, 1.0))
                zANP = (zANPE2 + zANPE3) / 2.0

                ' traction
                CompoB.Calculer_AsTen_z(zANP, Zef, Ftop_Ten, Ok_Ten, Ok2_Ten)
                Act = Ftop_Ten * fy

                ' Contribution plastique
                Area_p = CompoB.Section.Tw * (CompoB.Section.Hw() / 2.0 + zANP)

                Act += (Area + Area_theta * (1 - Rho) + Area_p * (1 - Rho)) * fs

                thetaE = Acos(Abs(zANP) / CompoB.Dext_BetonCirculaire * 2.0)
                Ac = 2.0 * (thetaE / (2.0 * PI) * PI * CompoB.Dext_BetonCirculaire ^ 2 / 4.0 - CompoB.Dext_BetonCirculaire * Abs(zANP) * Sin(thetaE) / 4.0)

                Act += (Ac - Ftop_Ten - (Area + Area_theta + Area_p)) * fc

                Fbot = NplRd - Act - (CompoB.Ac - (Ac - Ftop_Ten - (Area + Area_theta + Area_p))) * fc

                If NEd >= Act - Fbot Then
                    zANPE2 = zANP
                Else
                    zANPE3 = zANP
                End If
            Loop

            'Partie plate
            MNVRd = Area_theta * (1 - Rho) * fs * (CompoB.Dext - 2.0 * z_sa)

            ' Partie haute du profile
            z_Stot = (zANP + CompoB.Dext - CompoB.Section.Hw() / 2.0) / 2.0
            MNVRd += Area_p * (1 - Rho) * fs * (CompoB.Dext - 2.0 * z_Stot)

            MNVRd += Area * fs * (CompoB.Dext - 2.0 * z_Area)

            ' The reinforcement term uses Ok2_Ten from the last call at the converged axis.
            MNVRd += 2.0 * Ok2_Ten * fy

            ' Contribution de l'enrobage en beton
            Ctop = thetaE * CompoB.Dext_BetonCirculaire ^ 2 / 4
            z_rA = CompoB.Dext_BetonCirculaire / 2 - 2 * (CompoB.Dext_BetonCirculaire / 2) / (3 * thetaE) * Sin(thetaE)
            Stop_Centre = CompoB.Dext_BetonCirculaire ^ 2 / 4 * Cos(thetaE) * Sin(thetaE)
            z_Scb = CompoB.Dext_BetonCirculaire / 2 * (1 - Cos(thetaE) * 2 / 3)

            Zan = (z_rA * Ctop - z_Scb * Stop_Centre - Area * z_Area - Area_theta * z_sa - Area_p * z_Stot - Ok_Ten) / (Ctop - Stop_Centre - (Area + Area_theta + Area_p) - Ftop_Ten)

            MNVRd += (Ctop - Stop_Centre - (Area + Area_theta + Area_p) - Ftop_Ten) * fc * (CompoB.Dext / 2 - Zan)

            ' The result is the mirrored depth Dext/2 − zANP. zANP = 0 returns Dext/2, and zANP =
            ' −Hw/2 returns (Dext + Hw)/2, below mid-depth.
            zANP = CompoB.Dext / 2.0 - zANP

            Exit Sub
        End If

        ' Axe neutre dans le conge de raccordement inferieur
        If CompoB.Section.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue Then

            ' The lower-fillet test is taken at −Hw/2, where only the flange is counted and no
            ' fillet or web area yet.
            zANPE1 = -CompoB.Section.Hw() / 2.0

            CompoB.Calculer_AsTen_z(zANPE1, Zef, Ftop_Ten, Ok_Ten, Ok2_Ten)

            Act = Ftop_Ten * fy

            Area = CompoB.Section.Bf * CompoB.Section.Tf
            Act += Area * fs

            thetaE = Acos(Abs(zANPE1) / CompoB.Dext_BetonCirculaire * 2.0)
            Ac = 2.0 * (thetaE / (2.0 * PI) * PI * CompoB.Dext_BetonCirculaire ^ 2 / 4.0 - CompoB.Dext_BetonCirculaire * Abs(zANPE1) * Sin(thetaE) / 4.0)

            Act += (Ac - Ftop_Ten - Area) * fc

            Fbot = NplRd - Act - (CompoB.Ac - (Ac - Ftop_Ten - Area)) * fc

            ' Bornes
            If NEd >= Act - Fbot Then
                ' The bisection runs over the fillet height from −Hw/2 to −Hw/2 + Rc, with the
                ' same theta mapping as the upper fillet.
                zANPE2 = -CompoB.Section.Hw() / 2.0
                zANPE3 = zANPE2 + Rc

                zANP = zANPE3

                ' Trouver la position de l'axe neutre plastique
                Do While (IsEqual(NEd, 0.0) AndAlso Not IsEqual(Act, Fbot)) OrElse (Not IsEqual(NEd, 0.0) AndAlso Not IsEqual((Act - Fbot) / NEd, 1.0))
                    zANP = (zANPE2 + zANPE3) / 2.0

                    CompoB.Calculer_AsTen_z(zANP, Zef, Ftop_Ten, Ok_Ten, Ok2_Ten)
                    Act = Ftop_Ten * fy

                    theta = Asin((Rc - CompoB.Section.Hw() / 2.0 - zANP) / Rc)

                    ' Calcul de l'aire
                    '*****************
                    Area_i = Rc ^ 2 * (1.0 - Cos(theta)) * (1.0 - Sin(theta))

                    Stot = Rc ^ 2 * (Cos(theta) - 0.5 * Sin(theta) * Cos(theta) - 0.25 * (PI - 2 * theta))

                    Area_theta = 2.0 * (Area_i + Stot)

                    Area_p = CompoB.Section.Tw * (CompoB.Section.Hw() / 2.0 + zANP)

                    Act += (Area + Area_theta * (1 - Rho) + Area_p * (1 - Rho)) * fs

                    thetaE = Acos(Abs(zANP) / CompoB.Dext_BetonCirculaire * 2.0)
                    Ac = 2.0 * (thetaE / (2.0 * PI) * PI * CompoB.Dext_BetonCirculaire ^ 2 / 4.0 - CompoB.Dext_BetonCirculaire * Abs(zANP) * Sin(thetaE) / 4.0)

                    Act += (Ac - Ftop_Ten - (Area + Area_theta + Area_p)) * fc

                    Fbot = NplRd - Act - (CompoB.Ac - (Ac - Ftop_Ten - (Area + Area_theta + Area_p))) * fc

                    If NEd >= Act - Fbot Then
                        zANPE2 = zANP
                    Else
                        zANPE3 = zANP
                    End If
                Loop

                ' As in the upper fillet branch, Area_i is recomputed from the final theta only to
                ' place the fillet centroid.
                Area_i = ((2 - Cos(theta)) * Sin(theta) - theta) * Rc ^ 2 / 2.0

                If Not IsEqual(Area_i, 0.0) Then
                    zc = 0.3333 * Rc ^ 3 * ((1.5 - Cos(theta)) * Sin(theta) ^ 2 + Cos(theta) - 1) / Area_i
                Else
                    zc = 0.0
                End If

                Iy = 0.21460183660255172 * Rc ^ 2 - Area_i

                z_ANC = (Rc ^ 3 / 6.0 - Area_i * zc) / Iy

                z_sa = (CompoB.Dext - CompoB.Section.Hw()) / 2.0 + Rc - z_ANC

                MNVRd = Area_theta * (1 - Rho) * fs * (CompoB.Dext - 2.0 * z_sa)

                z_Stot = (zANP + CompoB.Dext - CompoB.Section.Hw() / 2.0) / 2.0

                MNVRd += Area_p * (1 - Rho) * fs * (CompoB.Dext - 2.0 * z_Stot)

                ' z_Area still holds the full-flange value set in the web-below-centre step,
                ' because this branch does not assign it.
                MNVRd += Area * fs * (CompoB.Dext - 2.0 * z_Area)

                MNVRd += 2.0 * Ok2_Ten * fy

                ' Contribution de l'enrobage en beton
                Ctop = thetaE * CompoB.Dext_BetonCirculaire ^ 2 / 4
                z_rA = CompoB.Dext_BetonCirculaire / 2 - 2 * (CompoB.Dext_BetonCirculaire / 2) / (3 * thetaE) * Sin(thetaE)
                Stop_Centre = CompoB.Dext_BetonCirculaire ^ 2 / 4 * Cos(thetaE) * Sin(thetaE)
                z_Scb = CompoB.Dext_BetonCirculaire / 2 * (1 - Cos(thetaE) * 2 / 3)

                Zan = (z_rA * Ctop - z_Scb * Stop_Centre - Area * z_Area - Area_theta * z_sa - Area_p * z_Stot - Ok_Ten) / (Ctop - Stop_Centre - (Area + Area_theta + Area_p) - Ftop_Ten)

                MNVRd += (Ctop - Stop_Centre - (Area + Area_theta + Area_p) - Ftop_Ten) * fc * (CompoB.Dext / 2 - Zan)

                zANP = CompoB.Dext / 2.0 - zANP

                Exit Sub
            End If
        End If

        ' Axe neutre dans la semelle inferieure
        zANPE1 = -CompoB.Section.Htotal / 2.0

        ' The lower-flange test is taken at −Htotal/2 and counts only reinforcement and concrete
        ' in the region.
        CompoB.Calculer_AsTen_z(zANPE1, Zef, Ftop_Ten, Ok_Ten, Ok2_Ten)

        Act = Ftop_Ten * fy

        thetaE = Acos(Abs(zANPE1) / CompoB.Dext_BetonCirculaire * 2.0)
        Ac = 2.0 * (thetaE / (2.0 * PI) * PI * CompoB.Dext_BetonCirculaire ^ 2 / 4.0 - CompoB.Dext_BetonCirculaire * Abs(zANPE1) * Sin(thetaE) / 4.0)

        Act += (Ac - Ftop_Ten) * fc

        Fbot = NplRd - Act - (CompoB.Ac - (Ac - Ftop_Ten)) * fc

        ' Bornes
        If NEd >= Act - Fbot Then
            ' The bisection runs over the flange thickness from −Htotal/2 to −Htotal/2 + Tf,
            ' moving zANPE2 when the test holds.
            zANPE2 = -CompoB.Section.Htotal / 2.0
            zANPE3 = zANPE2 + CompoB.Section.Tf

            zANP = zANPE3

            ' Trouver la position de l'axe neutre plastique
            Do While (IsEqual(NEd, 0.0) AndAlso Not IsEqual(Act, Fbot)) OrElse (Not IsEqual(NEd, 0.0) AndAlso Not IsEqual((Act - Fbot) / NEd, 1.0))
                zANP = (zANPE2 + zANPE3) / 2.0

                CompoB.Calculer_AsTen_z(zANP, Zef, Ftop_Ten, Ok_Ten, Ok2_Ten)
                Act = Ftop_Ten * fy

                ' This is the flange strip between −Htotal/2 and the trial axis, at full fs.
                Area = (CompoB.Section.Htotal / 2.0 + zANP) * CompoB.Section.Bf
                Act += Area * fs

                thetaE = Acos(Abs(zANP) / CompoB.Dext_BetonCirculaire * 2.0)
                Ac = 2.0 * (thetaE / (2.0 * PI) * PI * CompoB.Dext_BetonCirculaire ^ 2 / 4.0 - CompoB.Dext_BetonCirculaire * Abs(zANP) * Sin(thetaE) / 4.0)

                Act += (Ac - Area - Ftop_Ten) * fc

                Fbot = NplRd - Act - (CompoB.Ac - (Ac - Area - Ftop_Ten)) * fc

                If NEd >= Act - Fbot Then
                    zANPE2 = zANP
                Else
                    zANPE3 = zANP
                End If
            Loop

            ' Area and z_Area are recomputed from the converged zANP so that they match it even
            ' when the loop body never ran.
            Area = (CompoB.Section.Htotal / 2.0 + zANP) * CompoB.Section.Bf
            z_Area = (zANP + CompoB.Dext - CompoB.Section.Htotal / 2.0) / 2.0

            MNVRd = Area * fs * (CompoB.Dext - 2.0 * z_Area)

            MNVRd += 2.0 * Ok2_Ten * fy

            ' Contribution de l'enrobage en beton
            Ctop = thetaE * CompoB.Dext_BetonCirculaire ^ 2 / 4
            z_rA = CompoB.Dext_BetonCirculaire / 2 - 2 * (CompoB.Dext_BetonCirculaire / 2) / (3 * thetaE) * Sin(thetaE)
            Stop_Centre = CompoB.Dext_BetonCirculaire ^ 2 / 4 * Cos(thetaE) * Sin(thetaE)
            z_Scb = CompoB.Dext_BetonCirculaire / 2 * (1 - Cos(thetaE) * 2 / 3)

            Zan = (z_rA * Ctop - z_Scb * Stop_Centre - Area * z_Area - Ok_Ten) / (Ctop - Stop_Centre - Area - Ftop_Ten)

            MNVRd += (Ctop - Stop_Centre - Area - Ftop_Ten) * fc * (CompoB.Dext / 2 - Zan)

            ' Torseur resistant
            zANP = CompoB.Dext / 2.0 - zANP

            Exit Sub
        End If

        ' Axe neutre dans l'enrobage inferieur
        Act = 0.0
        ' Act − Fbot reduces here to CompoB.Ac·fc − NplRd, so this final test compares NEd with
        ' that value.
        Fbot = NplRd - Act - CompoB.Ac * fc

        ' If this last test fails, the sub ends with the zeros set at the start.
        If NEd >= Act - Fbot Then
            ' The last bisection runs from the outer concrete edge −Dext/2 to the steel edge
            ' −Htotal/2.
            zANPE2 = -CompoB.Dext / 2.0
            zANPE3 = -CompoB.Section.Htotal / 2.0

            zANP = zANPE3

            ' Trouver la position de l'axe neutre plastique
            Do While (IsEqual(NEd, 0.0) AndAlso Not IsEqual(Act, Fbot)) OrElse (Not IsEqual(NEd, 0.0) AndAlso Not IsEqual((Act - Fbot) / NEd, 1.0))
                zANP = (zANPE2 + zANPE3) / 2.0

                CompoB.Calculer_AsTen_z(zANP, Zef, Ftop_Ten, Ok_Ten, Ok2_Ten)
                Act = Ftop_Ten * fy

                thetaE = Acos(Abs(zANP) / CompoB.Dext_BetonCirculaire * 2.0)
                Ac = 2.0 * (thetaE / (2.0 * PI) * PI * CompoB.Dext_BetonCirculaire ^ 2 / 4.0 - CompoB.Dext_BetonCirculaire * Abs(zANP) * Sin(thetaE) / 4.0)

                Act += (Ac - Ftop_Ten) * fc

                Fbot = NplRd - Act - (CompoB.Ac - (Ac - Ftop_Ten)) * fc

                If NEd >= Act - Fbot Then
                    zANPE2 = zANP
                Else
                    zANPE3 = zANP
                End If
            Loop

            ' No profile steel lies in the region, so only the reinforcement and concrete terms
            ' make up the moment.
            MNVRd = 2.0 * Ok2_Ten * fy

            ' Contribution de l'enrobage en beton
            Ctop = thetaE * CompoB.Dext_BetonCirculaire ^ 2 / 4
            z_rA = CompoB.Dext_BetonCirculaire / 2 - 2 * (CompoB.Dext_BetonCirculaire / 2) / (3 * thetaE) * Sin(thetaE)
            Stop_Centre = CompoB.Dext_BetonCirculaire ^ 2 / 4 * Cos(thetaE) * Sin(thetaE)
            z_Scb = CompoB.Dext_BetonCirculaire / 2 * (1 - Cos(thetaE) * 2 / 3)

            Zan = (z_rA * Ctop - z_Scb * Stop_Centre - Ok_Ten) / (Ctop - Stop_Centre - Ftop_Ten)

            MNVRd += (Ctop - Stop_Centre - Ftop_Ten) * fc * (CompoB.Dext / 2 - Zan)

            ' Torseur resistant
            zANP = CompoB.Dext / 2.0 - zANP
        End If
    End Sub

End Module
