Imports A3C.Elnevik_Analys2D_A3C
Imports A3C.Elnevik_LTBN_A3C
Partial Module Mod_Calculation

#Region "Résistance des section circulaire à la flexion (point aa3)"

    ''' <summary>
    ''' Calcul de la résistance-section circulaire plein rempli à la flexion vz, aa3
    ''' </summary>
    ''' <param name="MyMember"></param>
    ''' <param name="GammaM"></param>
    ''' <param name="NEd"></param>
    ''' <param name="VyEd"></param>
    ''' <param name="eta_az"></param>
    ''' <param name="eta_cz"></param>
    ''' <param name="yANP"></param>
    ''' <param name="MNVRd"></param>
    ''' <remarks></remarks>
    Public Sub CircularSection_MzNVRd_CHS(ByVal MyMember As cls_Member, ByVal GammaM As Double, ByVal NEd As Double, ByVal VyEd As Double, ByVal eta_az As Double, ByVal eta_cz As Double, ByRef yANP As Double, ByRef MNVRd As Double)

        Dim AngleRc As Double
        ' Naming used below: A* are areas, v* are centroid depths measured from the outer tube
        ' edge where the segment starts, and Teta_* are half-angles of circular segments.
        ' Teta_Chord is taken on the tube's outer circle (diameter Dext) and Teta_Beton on the
        ' concrete circle (diameter Dext_BetonCirculaire), both cut by the same chord.
        Dim ABeton, ARc, ASecteur, ATriangle, AFlange, ASecteurBeton, ATriangleBeton, Teta_Chord, Teta_Beton, ACHS_Comp, AWeb, p_fc, fck, fsk, fywk, fywd, limFy, gammac, gammas As Double

        ' Geometry and strengths are read from mySectionEcr, a cls_CompositeSection built from the
        ' member's composite section. The member itself is used only for the partial factors
        ' Gammas and Gammac and as an argument to NplRd_z.
        Dim mySectionEcr As cls_CompositeSection
        mySectionEcr = New cls_CompositeSection(MyMember.CompositeSection)

        fsk = mySectionEcr.fsk
        gammas = MyMember.Gamma.Gammas
        fck = mySectionEcr.fck
        gammac = MyMember.Gamma.Gammac

        Dim NResistant, NplRd_z, NActif As Double
        Dim Rc As Double = mySectionEcr.Section.Rc
        ' Rc is the root-fillet radius only for catalogue rolled profiles. For any other profile
        ' it is forced to 0, so the fillet areas vanish from the formulas and the region limits
        ' that subtract Rc fall on the web face.
        If mySectionEcr.Section.TypeOfProfile <> enu_TypeOfProfile.Rolled_Catalogue Then Rc = 0
        ' Tensile axial force is not handled: both outputs are set to -1 as a marker and nothing
        ' else runs. From here on NEd is non-negative and is treated as compression.
        If NEd < 0 Then
            yANP = -1
            MNVRd = -1
            Exit Sub
        End If
        ' Outputs are cleared here, so if none of the region tests below passes, the sub falls
        ' through to its end and returns zero neutral-axis depth and zero moment.
        yANP = 0.0#
        MNVRd = 0.0#
        ' limFy is the design yield strength of the embedded steel section, while fywd is the
        ' tube's yield strength scaled by eta_az. Every zone force below multiplies section parts
        ' (flanges, fillets, web) by limFy and tube parts by fywd, so the two must stay separate.
        limFy = mySectionEcr.Section.LimiteFy / GammaM

        fywk = mySectionEcr.CHS_Exterior.LimiteFy
        fywd = eta_az * fywk / GammaM

        ' Design concrete strength raised by confinement from the tube: fck/gammac times (1 +
        ' eta_cz·t/Dext·fywk/fck). With eta_cz = 2, t = 10, Dext = 400, fywk = 355, fck = 30 and
        ' gammac = 1.5, the factor is 1 + 0.05·11.83 = 1.59, so p_fc ≈ 31.8 instead of 20.
        p_fc = (1 + eta_cz * mySectionEcr.CHS_Exterior.t / mySectionEcr.Dext * fywk / fck) * fck / gammac

        Dim AireCHS As Double = CDbl(mySectionEcr.AireCHS)
        Dim Ac As Double = mySectionEcr.Section.Area

        Dim rho_V As Double
        ' Shear resistance for VyEd takes the two flanges, 2·Bf·Tf, as shear area at limFy/√3.
        ' rho_V is 0 up to half of VplRd and then (2|VyEd|/VplRd − 1)²; for example, |VyEd| =
        ' 0.75·VplRd gives 0.5² = 0.25. It reaches 1 at VplRd and stays 1 beyond it. The factor is
        ' applied below only to flange strips, as (1 − rho_V).
        Dim VplRd As Double = 2 * mySectionEcr.Section.Bf * mySectionEcr.Section.Tf * limFy / Math.Sqrt(3)
        If Math.Abs(VyEd) <= 0.5 * VplRd Then
            rho_V = 0
        ElseIf Math.Abs(VyEd) <= VplRd Then
            rho_V = (2 * Math.Abs(VyEd) / VplRd - 1) ^ 2
        Else
            rho_V = 1
        End If

        ' NplRd_z is the full-section plastic axial resistance that every balance below starts
        ' from. Zone forces are subtracted from it, so it receives the same rho_V, eta_az and
        ' eta_cz. When |NEd| reaches it, no moment is left and both outputs are returned as zero.
        NplRd_z = mySectionEcr.NplRd_z(MyMember, GammaM, rho_V, eta_az, eta_cz)
        If Math.Abs(NEd) >= NplRd_z Then
            yANP = 0.0#
            MNVRd = 0.0#
            Exit Sub
        End If

        ' Method: yANP is a depth measured from the outer tube edge, and the chord at that depth
        ' cuts a circular segment of half-angle acos((R − y)/R), with R = Dext/2. Here y = t. The
        ' section is split into regions between characteristic depths: tube wall, flange tips,
        ' fillet start, web face and centre. Each region is tested at one boundary, and when NEd
        ' falls inside it, a bisection within that region finds yANP.
        Teta_Chord = Math.Acos((mySectionEcr.Dext / 2 - mySectionEcr.CHS_Exterior.t) / mySectionEcr.Dext * 2)
        ' Expanded, this is R²θ − R²·sinθ·cosθ: the sector minus the triangle, which is the
        ' segment area. The loops write the same triangle term as D·(R − y)·sinθ/4, because R − y
        ' = R·cosθ.
        ACHS_Comp = 2 * (Teta_Chord / (2 * Math.PI) * Math.PI * mySectionEcr.Dext ^ 2 / 4 - mySectionEcr.Dext ^ 2 / 4 * Math.Cos(Teta_Chord) * Math.Sin(Teta_Chord) / 2)
        ' In this first group of regions, the segment of depth yANP is the tension zone. NActif is
        ' the steel force in it and NResistant is the rest of the resistance. The balance is NEd =
        ' NResistant − NActif: the tension steel is taken out of the compressed total and then
        ' acts against it.
        NActif = ACHS_Comp * fywd
        NResistant = NplRd_z - NActif

        Dim ypt_nu, vBeton, vRc, vSecteur, vTriangle, vFlange, vSecteurBeton, vTriangleBeton, BorneMax, BorneMin, vCHS As Double
        ' NResistant − NActif falls as the tension segment deepens. If NEd is at least its value
        ' at y = t, the neutral axis lies within the tube wall, between 0 and t. The regions are
        ' tried in order of increasing depth, so the first inner boundary that passes this test
        ' brackets the solution.
        If NEd >= NResistant - NActif Then
            BorneMin = 0
            BorneMax = mySectionEcr.CHS_Exterior.t
            yANP = BorneMax
            ' Bisection stops when NResistant − NActif matches NEd within Mod_Tools.IsEqual. For
            ' NEd = 0 no ratio can be formed, so NResistant and NActif are compared directly. yANP
            ' starts at BorneMax, which is the boundary just tested; if the balance already holds
            ' there, the loop body never runs and the values computed before the loop are used.
            Do While (Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual(NResistant, NActif)) OrElse (Not Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual((NResistant - NActif) / NEd, 1))
                yANP = (BorneMin + BorneMax) / 2
                ' Only the tube appears in this loop, because a depth of at most t cuts no
                ' concrete.
                Teta_Chord = Math.Acos((mySectionEcr.Dext / 2 - yANP) / mySectionEcr.Dext * 2)
                ACHS_Comp = 2 * (Teta_Chord / (2 * Math.PI) * Math.PI * mySectionEcr.Dext ^ 2 / 4 - mySectionEcr.Dext ^ 2 * Math.Sin(Teta_Chord) * Math.Cos(Teta_Chord) / 4 / 2)
                NActif = ACHS_Comp * fywd
                NResistant = NplRd_z - NActif
                ' If NEd still reaches the balance at this depth, the solution is at this depth or
                ' shallower, so BorneMax moves down; otherwise BorneMin moves up. The bracket
                ' halves on every pass.
                If NEd >= NResistant - NActif Then
                    BorneMax = yANP
                Else
                    BorneMin = yANP
                End If
            Loop
            ' Moment about the tube centre: uniform compression over the whole symmetric section
            ' gives no moment, so MNVRd comes only from what the tension segment changes. There
            ' the steel goes from +fywd to −fywd, a difference of 2·fywd, which gives
            ' area·fywd·2·(R − v) = area·fywd·(Dext − 2v).
            ASecteur = Teta_Chord * mySectionEcr.Dext ^ 2 / 4
            ' Sector centroid: it lies 2R·sinθ/(3θ) from the centre, converted here to a depth
            ' from the edge.
            vSecteur = mySectionEcr.Dext / 2 - 2 * (mySectionEcr.Dext / 2) / (3 * Teta_Chord) * Math.Sin(Teta_Chord)
            ATriangle = mySectionEcr.Dext ^ 2 / 4 * Math.Cos(Teta_Chord) * Math.Sin(Teta_Chord)
            ' Triangle centroid: it lies 2R·cosθ/3 from the centre (apex at the centre, base on
            ' the chord), also converted to a depth from the edge.
            vTriangle = mySectionEcr.Dext / 2 * (1 - Math.Cos(Teta_Chord) * 2 / 3)
            ' Segment centroid found by subtracting first moments: (vSecteur·ASecteur −
            ' vTriangle·ATriangle)/(ASecteur − ATriangle).
            vCHS = (vSecteur * ASecteur - vTriangle * ATriangle) / (ASecteur - ATriangle)
            MNVRd = (ASecteur - ATriangle) * fywd * (mySectionEcr.Dext - 2 * vCHS)
            Exit Sub
        End If

        ' Next boundary: the chord through the flange tips, Bf/2 from the centre, at depth (Dext −
        ' Bf)/2. Beyond the wall the segment also holds concrete. ABeton is the segment of the
        ' concrete circle, and the tube's share is the outer segment minus ABeton. Concrete in the
        ' tension zone carries nothing, so ABeton·p_fc is removed from NResistant.
        ypt_nu = -mySectionEcr.Section.Bf / 2
        Teta_Beton = Math.Acos(Math.Abs(ypt_nu) / mySectionEcr.Dext_BetonCirculaire * 2)
        ABeton = 2 * (Teta_Beton / (2 * Math.PI) * Math.PI * mySectionEcr.Dext_BetonCirculaire ^ 2 / 4 - mySectionEcr.Dext_BetonCirculaire * Math.Abs(ypt_nu) * Math.Sin(Teta_Beton) / 4)
        Teta_Chord = Math.Acos(Math.Abs(ypt_nu) / mySectionEcr.Dext * 2)
        ACHS_Comp = 2 * (Teta_Chord / (2 * Math.PI) * Math.PI * mySectionEcr.Dext ^ 2 / 4 - mySectionEcr.Dext * Math.Abs(ypt_nu) * Math.Sin(Teta_Chord) / 4) - ABeton
        NActif = ACHS_Comp * fywd
        NResistant = NplRd_z - NActif - ABeton * p_fc
        If NEd >= NResistant - NActif Then
            ' Search bracket: from the tube's inner face (depth t) to the flange tips. The
            ' embedded section is not yet reached, so only tube and concrete appear in this loop.
            BorneMin = mySectionEcr.CHS_Exterior.t
            BorneMax = (mySectionEcr.Dext - mySectionEcr.Section.Bf) / 2
            yANP = BorneMax
            Do While (Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual(NResistant, NActif)) OrElse (Not Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual((NResistant - NActif) / NEd, 1))
                yANP = (BorneMin + BorneMax) / 2
                ' Both segments are cut by the same chord, at distance Dext/2 − yANP from their
                ' common centre, each with its own half-angle on its own circle.
                Teta_Beton = Math.Acos((mySectionEcr.Dext / 2 - yANP) / mySectionEcr.Dext_BetonCirculaire * 2)
                ABeton = 2 * (Teta_Beton / (2 * Math.PI) * Math.PI * mySectionEcr.Dext_BetonCirculaire ^ 2 / 4 - mySectionEcr.Dext_BetonCirculaire * (mySectionEcr.Dext / 2 - yANP) * Math.Sin(Teta_Beton) / 4)
                Teta_Chord = Math.Acos((mySectionEcr.Dext / 2 - yANP) / mySectionEcr.Dext * 2)
                ACHS_Comp = 2 * (Teta_Chord / (2 * Math.PI) * Math.PI * mySectionEcr.Dext ^ 2 / 4 - mySectionEcr.Dext * (mySectionEcr.Dext / 2 - yANP) * Math.Sin(Teta_Chord) / 4) - ABeton
                NActif = ACHS_Comp * fywd
                NResistant = NplRd_z - NActif - ABeton * p_fc
                If NEd >= NResistant - NActif Then
                    BorneMax = yANP
                Else
                    BorneMin = yANP
                End If
            Loop
            ASecteurBeton = Teta_Beton * mySectionEcr.Dext_BetonCirculaire ^ 2 / 4
            ' Concrete centroid depths are computed on the concrete circle and shifted by t, so
            ' they are measured from the same outer tube edge as the tube terms.
            vSecteurBeton = mySectionEcr.Dext_BetonCirculaire / 2 - 2 * (mySectionEcr.Dext_BetonCirculaire / 2) / (3 * Teta_Beton) * Math.Sin(Teta_Beton) + mySectionEcr.CHS_Exterior.t
            ATriangleBeton = mySectionEcr.Dext_BetonCirculaire ^ 2 / 4 * Math.Cos(Teta_Beton) * Math.Sin(Teta_Beton)
            vTriangleBeton = mySectionEcr.Dext_BetonCirculaire / 2 * (1 - Math.Cos(Teta_Beton) * 2 / 3) + mySectionEcr.CHS_Exterior.t
            vBeton = (vSecteurBeton * ASecteurBeton - vTriangleBeton * ATriangleBeton) / (ASecteurBeton - ATriangleBeton)
            ' Concrete only loses its compression in the tension zone; it does not reverse. Its
            ' term is therefore p_fc over the segment with lever R − vBeton, half of the steel
            ' lever Dext − 2v.
            MNVRd = (ASecteurBeton - ATriangleBeton) * p_fc * (mySectionEcr.Dext / 2 - vBeton)
            ASecteur = Teta_Chord * mySectionEcr.Dext ^ 2 / 4
            vSecteur = mySectionEcr.Dext / 2 - 2 * (mySectionEcr.Dext / 2) / (3 * Teta_Chord) * Math.Sin(Teta_Chord)
            ATriangle = mySectionEcr.Dext ^ 2 / 4 * Math.Cos(Teta_Chord) * Math.Sin(Teta_Chord)
            vTriangle = mySectionEcr.Dext / 2 * (1 - Math.Cos(Teta_Chord) * 2 / 3)
            ' Tube wall share = outer segment minus concrete segment. Its centroid comes from
            ' subtracting the concrete first moment, and its moment is added to the concrete
            ' moment already held in MNVRd.
            vCHS = (vSecteur * ASecteur - vTriangle * ATriangle - (vSecteurBeton * ASecteurBeton - vTriangleBeton * ATriangleBeton)) / (ASecteur - ATriangle - (ASecteurBeton - ATriangleBeton))
            MNVRd = MNVRd + (ASecteur - ATriangle - (ASecteurBeton - ATriangleBeton)) * fywd * (mySectionEcr.Dext - 2 * vCHS)
            Exit Sub
        End If

        ' Boundary where the chord reaches the start of the root fillets, Tw/2 + Rc from the
        ' centre. AFlange is the two flange strips from the tips to that chord. They are removed
        ' from the concrete segment because that space is steel, and their force uses limFy
        ' reduced by (1 − rho_V).
        ypt_nu = -mySectionEcr.Section.Tw / 2 - Rc
        Teta_Beton = Math.Acos(Math.Abs(ypt_nu) / mySectionEcr.Dext_BetonCirculaire * 2)
        AFlange = 2 * (mySectionEcr.Section.Bf / 2 - mySectionEcr.Section.Tw / 2 - Rc) * mySectionEcr.Section.Tf
        ABeton = 2 * (Teta_Beton / (2 * Math.PI) * Math.PI * mySectionEcr.Dext_BetonCirculaire ^ 2 / 4 - mySectionEcr.Dext_BetonCirculaire * Math.Abs(ypt_nu) * Math.Sin(Teta_Beton) / 4) - AFlange
        Teta_Chord = Math.Acos(Math.Abs(ypt_nu) / mySectionEcr.Dext * 2)
        ACHS_Comp = 2 * (Teta_Chord / (2 * Math.PI) * Math.PI * mySectionEcr.Dext ^ 2 / 4 - mySectionEcr.Dext * Math.Abs(ypt_nu) * Math.Sin(Teta_Chord) / 4) - (ABeton + AFlange)
        NActif = ACHS_Comp * fywd + AFlange * limFy * (1 - rho_V)
        NResistant = NplRd_z - NActif - ABeton * p_fc
        If NEd >= NResistant - NActif Then
            ' Search bracket: from the flange tips to the fillet start, or to the web face when Rc
            ' is 0.
            BorneMin = (mySectionEcr.Dext - mySectionEcr.Section.Bf) / 2
            BorneMax = (mySectionEcr.Dext - mySectionEcr.Section.Tw) / 2 - Rc
            yANP = BorneMax
            Do While (Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual(NResistant, NActif)) OrElse (Not Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual((NResistant - NActif) / NEd, 1))
                yANP = (BorneMin + BorneMax) / 2
                ' The flange strip depth grows with yANP from the tips. For example, Dext = 400,
                ' Bf = 200, Tf = 15 and yANP = 120 give 2·(120 − 100)·15 = 600.
                AFlange = 2 * (yANP - (mySectionEcr.Dext - mySectionEcr.Section.Bf) / 2) * mySectionEcr.Section.Tf
                Teta_Beton = Math.Acos((mySectionEcr.Dext / 2 - yANP) / mySectionEcr.Dext_BetonCirculaire * 2)
                ABeton = 2 * (Teta_Beton / (2 * Math.PI) * Math.PI * mySectionEcr.Dext_BetonCirculaire ^ 2 / 4 - mySectionEcr.Dext_BetonCirculaire * (mySectionEcr.Dext / 2 - yANP) * Math.Sin(Teta_Beton) / 4) - AFlange
                Teta_Chord = Math.Acos((mySectionEcr.Dext / 2 - yANP) / mySectionEcr.Dext * 2)
                ACHS_Comp = 2 * (Teta_Chord / (2 * Math.PI) * Math.PI * mySectionEcr.Dext ^ 2 / 4 - mySectionEcr.Dext * (mySectionEcr.Dext / 2 - yANP) * Math.Sin(Teta_Chord) / 4) - (AFlange + ABeton)
                NActif = ACHS_Comp * fywd + AFlange * limFy * (1 - rho_V)
                NResistant = NplRd_z - NActif - ABeton * p_fc
                If NEd >= NResistant - NActif Then
                    BorneMax = yANP
                Else
                    BorneMin = yANP
                End If
            Loop
            ' The flange strip centroid is midway between the tips and the neutral axis. In the
            ' example above, (120 + 100)/2 = 110, so the lever is 400 − 220 = 180.
            vFlange = (yANP + (mySectionEcr.Dext - mySectionEcr.Section.Bf) / 2) / 2
            MNVRd = AFlange * limFy * (mySectionEcr.Dext - 2 * vFlange) * (1 - rho_V)
            ASecteurBeton = Teta_Beton * mySectionEcr.Dext_BetonCirculaire ^ 2 / 4
            vSecteurBeton = mySectionEcr.Dext_BetonCirculaire / 2 - 2 * (mySectionEcr.Dext_BetonCirculaire / 2) / (3 * Teta_Beton) * Math.Sin(Teta_Beton) + mySectionEcr.CHS_Exterior.t
            ATriangleBeton = mySectionEcr.Dext_BetonCirculaire ^ 2 / 4 * Math.Cos(Teta_Beton) * Math.Sin(Teta_Beton)
            vTriangleBeton = mySectionEcr.Dext_BetonCirculaire / 2 * (1 - Math.Cos(Teta_Beton) * 2 / 3) + mySectionEcr.CHS_Exterior.t
            ' The net concrete centroid excludes the flange strips by subtracting their first
            ' moment, to match the net concrete area ASecteurBeton − ATriangleBeton − AFlange.
            vBeton = (vSecteurBeton * ASecteurBeton - vTriangleBeton * ATriangleBeton - AFlange * vFlange) / (ASecteurBeton - ATriangleBeton - AFlange)
            MNVRd = MNVRd + (ASecteurBeton - ATriangleBeton - AFlange) * p_fc * (mySectionEcr.Dext / 2 - vBeton)
            ASecteur = Teta_Chord * mySectionEcr.Dext ^ 2 / 4
            vSecteur = mySectionEcr.Dext / 2 - 2 * (mySectionEcr.Dext / 2) / (3 * Teta_Chord) * Math.Sin(Teta_Chord)
            ATriangle = mySectionEcr.Dext ^ 2 / 4 * Math.Cos(Teta_Chord) * Math.Sin(Teta_Chord)
            vTriangle = mySectionEcr.Dext / 2 * (1 - Math.Cos(Teta_Chord) * 2 / 3)
            vCHS = (vSecteur * ASecteur - vTriangle * ATriangle - (vSecteurBeton * ASecteurBeton - vTriangleBeton * ATriangleBeton)) / (ASecteur - ATriangle - (ASecteurBeton - ATriangleBeton))
            MNVRd = MNVRd + (ASecteur - ATriangle - (ASecteurBeton - ATriangleBeton)) * fywd * (mySectionEcr.Dext - 2 * vCHS)
            Exit Sub
        End If

        ' The fillet band, between Tw/2 + Rc and Tw/2 from the centre, is searched only for rolled
        ' catalogue profiles. With Rc = 0 it has no width and the Asin argument in its loop would
        ' divide by zero, so other profiles go straight to the web region.
        If mySectionEcr.Section.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue Then
            ypt_nu = -mySectionEcr.Section.Tw / 2
            Teta_Beton = Math.Acos(Math.Abs(ypt_nu) / mySectionEcr.Dext_BetonCirculaire * 2)
            ' At the web face, each flange strip spans (Bf − Tw)/2. ARc = Rc²(4 − π)/2 covers both
            ' fillets on this side of the centre, each a square of side Rc minus a quarter circle.
            ' Only the flange strips carry the (1 − rho_V) factor; the fillets use the full limFy.
            AFlange = 2 * mySectionEcr.Section.Tf * (mySectionEcr.Section.Bf - mySectionEcr.Section.Tw) / 2
            ARc = Rc ^ 2 * (4 - Math.PI) / 2
            ABeton = 2 * (Teta_Beton / (2 * Math.PI) * Math.PI * mySectionEcr.Dext_BetonCirculaire ^ 2 / 4 - mySectionEcr.Dext_BetonCirculaire * Math.Abs(ypt_nu) * Math.Sin(Teta_Beton) / 4) - (AFlange + ARc)
            Teta_Chord = Math.Acos(Math.Abs(ypt_nu) / mySectionEcr.Dext * 2)
            ACHS_Comp = 2 * (Teta_Chord / (2 * Math.PI) * Math.PI * mySectionEcr.Dext ^ 2 / 4 - mySectionEcr.Dext * Math.Abs(ypt_nu) * Math.Sin(Teta_Chord) / 4) - (ABeton + AFlange + ARc)
            NActif = ACHS_Comp * fywd + (AFlange * (1 - rho_V) + ARc) * limFy
            NResistant = NplRd_z - NActif - ABeton * p_fc
            If NEd >= NResistant - NActif Then
                BorneMin = (mySectionEcr.Dext - mySectionEcr.Section.Tw) / 2 - Rc
                BorneMax = (mySectionEcr.Dext - mySectionEcr.Section.Tw) / 2
                yANP = BorneMax
                Do While (Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual(NResistant, NActif)) OrElse (Not Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual((NResistant - NActif) / NEd, 1))
                    yANP = (BorneMin + BorneMax) / 2
                    ' AngleRc is the angle the chord has turned along the fillet arc, from how far
                    ' yANP has entered the fillet band. It is 0 at the band start and π/2 at the
                    ' web face, where ARc reaches the full Rc²(4 − π)/2.
                    AngleRc = Math.Asin((yANP - (mySectionEcr.Dext / 2 - mySectionEcr.Section.Tw / 2 - Rc)) / Rc)
                    AFlange = 2 * (yANP - (mySectionEcr.Dext - mySectionEcr.Section.Bf) / 2) * mySectionEcr.Section.Tf
                    ARc = 2 * Rc ^ 2 * (Math.Sin(AngleRc) - 0.5 * Math.Sin(AngleRc) * Math.Cos(AngleRc) - 0.5 * AngleRc)
                    Teta_Beton = Math.Acos((mySectionEcr.Dext / 2 - yANP) / mySectionEcr.Dext_BetonCirculaire * 2)
                    ABeton = 2 * (Teta_Beton / (2 * Math.PI) * Math.PI * mySectionEcr.Dext_BetonCirculaire ^ 2 / 4 - mySectionEcr.Dext_BetonCirculaire * (mySectionEcr.Dext / 2 - yANP) * Math.Sin(Teta_Beton) / 4) - (AFlange + ARc)
                    Teta_Chord = Math.Acos((mySectionEcr.Dext / 2 - yANP) / mySectionEcr.Dext * 2)
                    ACHS_Comp = 2 * (Teta_Chord / (2 * Math.PI) * Math.PI * mySectionEcr.Dext ^ 2 / 4 - mySectionEcr.Dext * (mySectionEcr.Dext / 2 - yANP) * Math.Sin(Teta_Chord) / 4) - (ABeton + AFlange + ARc)
                    NActif = ACHS_Comp * fywd + (AFlange * (1 - rho_V) + ARc) * limFy
                    NResistant = NplRd_z - NActif - ABeton * p_fc
                    If NEd >= NResistant - NActif Then
                        BorneMax = yANP
                    Else
                        BorneMin = yANP
                    End If
                Loop
                ' Fillet centroid depth: the fillet band start plus the first moment of the
                ' partial fillets divided by their area ARc. AngleRc still holds its value from
                ' the last bisection pass.
                vRc = (mySectionEcr.Dext - mySectionEcr.Section.Tw) / 2 - Rc + 2 * (0.3333 * Rc ^ 3 * ((1.5 - Math.Cos(AngleRc)) * Math.Sin(AngleRc) ^ 2 + Math.Cos(AngleRc) - 1)) / ARc
                ' In this region MNVRd starts from the fillets and then accumulates the flanges,
                ' the concrete and the tube, each with the lever rule used above.
                MNVRd = ARc * limFy * (mySectionEcr.Dext - 2 * vRc)
                vFlange = (yANP + (mySectionEcr.Dext - mySectionEcr.Section.Bf) / 2) / 2
                MNVRd = MNVRd + AFlange * limFy * (mySectionEcr.Dext - 2 * vFlange) * (1 - rho_V)
                ASecteurBeton = Teta_Beton * mySectionEcr.Dext_BetonCirculaire ^ 2 / 4
                vSecteurBeton = mySectionEcr.Dext_BetonCirculaire / 2 - 2 * (mySectionEcr.Dext_BetonCirculaire / 2) / (3 * Teta_Beton) * Math.Sin(Teta_Beton) + mySectionEcr.CHS_Exterior.t
                ATriangleBeton = mySectionEcr.Dext_BetonCirculaire ^ 2 / 4 * Math.Cos(Teta_Beton) * Math.Sin(Teta_Beton)
                vTriangleBeton = mySectionEcr.Dext_BetonCirculaire / 2 * (1 - Math.Cos(Teta_Beton) * 2 / 3) + mySectionEcr.CHS_Exterior.t
                vBeton = (vSecteurBeton * ASecteurBeton - vTriangleBeton * ATriangleBeton - AFlange * vFlange - ARc * vRc) / (ASecteurBeton - ATriangleBeton - (AFlange + ARc))
                MNVRd = MNVRd + (ASecteurBeton - ATriangleBeton - (AFlange + ARc)) * p_fc * (mySectionEcr.Dext / 2 - vBeton)
                ASecteur = Teta_Chord * mySectionEcr.Dext ^ 2 / 4
                vSecteur = mySectionEcr.Dext / 2 - 2 * (mySectionEcr.Dext / 2) / (3 * Teta_Chord) * Math.Sin(Teta_Chord)
                ATriangle = mySectionEcr.Dext ^ 2 / 4 * Math.Cos(Teta_Chord) * Math.Sin(Teta_Chord)
                vTriangle = mySectionEcr.Dext / 2 * (1 - Math.Cos(Teta_Chord) * 2 / 3)
                vCHS = (vSecteur * ASecteur - vTriangle * ATriangle - (vSecteurBeton * ASecteurBeton - vTriangleBeton * ATriangleBeton)) / (ASecteur - ATriangle - (ASecteurBeton - ATriangleBeton))
                MNVRd = MNVRd + (ASecteur - ATriangle - (ASecteurBeton - ATriangleBeton)) * fywd * (mySectionEcr.Dext - 2 * vCHS)
                Exit Sub
            End If
        End If

        ' Last boundary of the tension-side group: the centre itself, where θ = π/2 and the chord
        ' distance is 0. Here half of each circle, the whole flange width, both fillets and half
        ' the web (Hw·Tw/2) lie on the tension side.
        ypt_nu = 0
        Teta_Beton = Math.PI / 2
        AFlange = mySectionEcr.Section.Bf * mySectionEcr.Section.Tf
        ARc = Rc ^ 2 * (4 - Math.PI) / 2
        ' vRc is set once here to the centroid of complete fillets, a fixed fraction of Rc short
        ' of the web face. The web regions on both sides of the centre reuse this value.
        vRc = (mySectionEcr.Dext - mySectionEcr.Section.Tw) / 2 - 0.22336793894575224 * Rc
        AWeb = mySectionEcr.Section.Hw * mySectionEcr.Section.Tw / 2
        ABeton = 2 * (Teta_Beton / (2 * Math.PI) * Math.PI * mySectionEcr.Dext_BetonCirculaire ^ 2 / 4 - mySectionEcr.Dext_BetonCirculaire * Math.Abs(ypt_nu) * Math.Sin(Teta_Beton) / 4) - (AFlange + ARc + AWeb)
        Teta_Chord = Math.PI / 2
        ACHS_Comp = 2 * (Teta_Chord / (2 * Math.PI) * Math.PI * mySectionEcr.Dext ^ 2 / 4 - mySectionEcr.Dext * Math.Abs(ypt_nu) * Math.Sin(Teta_Chord) / 4) - (ABeton + AFlange + ARc + AWeb)
        NActif = ACHS_Comp * fywd + (AFlange * (1 - rho_V) + ARc + AWeb) * limFy
        NResistant = NplRd_z - NActif - ABeton * p_fc
        Dim vWeb As Double
        ' If NEd reaches the balance at the centre, the neutral axis lies in the web half nearer
        ' the reference edge, between the web face and the centre.
        If NEd >= NResistant - NActif Then
            BorneMin = (mySectionEcr.Dext - mySectionEcr.Section.Tw) / 2
            BorneMax = mySectionEcr.Dext / 2
            yANP = BorneMax
            Do While (Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual(NResistant, NActif)) OrElse (Not Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual((NResistant - NActif) / NEd, 1))
                yANP = (BorneMin + BorneMax) / 2
                AFlange = 2 * (yANP - (mySectionEcr.Dext - mySectionEcr.Section.Bf) / 2) * mySectionEcr.Section.Tf
                ' Web strip: its width along the chord is Hw, and its depth is how far yANP has
                ' passed the web face. Like the fillets, it carries limFy without the shear
                ' factor.
                AWeb = (yANP - (mySectionEcr.Dext - mySectionEcr.Section.Tw) / 2) * mySectionEcr.Section.Hw
                Teta_Beton = Math.Acos((mySectionEcr.Dext / 2 - yANP) / mySectionEcr.Dext_BetonCirculaire * 2)
                ABeton = 2 * (Teta_Beton / (2 * Math.PI) * Math.PI * mySectionEcr.Dext_BetonCirculaire ^ 2 / 4 - mySectionEcr.Dext_BetonCirculaire * (mySectionEcr.Dext / 2 - yANP) * Math.Sin(Teta_Beton) / 4) - (AFlange + ARc + AWeb)
                Teta_Chord = Math.Acos((mySectionEcr.Dext / 2 - yANP) / mySectionEcr.Dext * 2)
                ACHS_Comp = 2 * (Teta_Chord / (2 * Math.PI) * Math.PI * mySectionEcr.Dext ^ 2 / 4 - mySectionEcr.Dext * (mySectionEcr.Dext / 2 - yANP) * Math.Sin(Teta_Chord) / 4) - (ABeton + AFlange + ARc + AWeb)
                NActif = ACHS_Comp * fywd + (AFlange * (1 - rho_V) + ARc + AWeb) * limFy
                NResistant = NplRd_z - NActif - ABeton * p_fc
                If NEd >= NResistant - NActif Then
                    BorneMax = yANP
                Else
                    BorneMin = yANP
                End If
            Loop
            ' The fillets are complete in this region, so their full area and the fixed vRc are
            ' used directly.
            MNVRd = ARc * limFy * (mySectionEcr.Dext - 2 * vRc)
            ' The web strip centroid is midway between the web face and the neutral axis.
            vWeb = (yANP + (mySectionEcr.Dext - mySectionEcr.Section.Tw) / 2) / 2
            MNVRd = MNVRd + AWeb * limFy * (mySectionEcr.Dext - 2 * vWeb)
            vFlange = (yANP + (mySectionEcr.Dext - mySectionEcr.Section.Bf) / 2) / 2
            MNVRd = MNVRd + AFlange * limFy * (mySectionEcr.Dext - 2 * vFlange) * (1 - rho_V)
            ASecteurBeton = Teta_Beton * mySectionEcr.Dext_BetonCirculaire ^ 2 / 4
            vSecteurBeton = mySectionEcr.Dext_BetonCirculaire / 2 - 2 * (mySectionEcr.Dext_BetonCirculaire / 2) / (3 * Teta_Beton) * Math.Sin(Teta_Beton) + mySectionEcr.CHS_Exterior.t
            ATriangleBeton = mySectionEcr.Dext_BetonCirculaire ^ 2 / 4 * Math.Cos(Teta_Beton) * Math.Sin(Teta_Beton)
            vTriangleBeton = mySectionEcr.Dext_BetonCirculaire / 2 * (1 - Math.Cos(Teta_Beton) * 2 / 3) + mySectionEcr.CHS_Exterior.t
            vBeton = (vSecteurBeton * ASecteurBeton - vTriangleBeton * ATriangleBeton - AFlange * vFlange - ARc * vRc - AWeb * vWeb) / (ASecteurBeton - ATriangleBeton - (AFlange + ARc + AWeb))
            MNVRd = MNVRd + (ASecteurBeton - ATriangleBeton - (AFlange + ARc + AWeb)) * p_fc * (mySectionEcr.Dext / 2 - vBeton)
            ASecteur = Teta_Chord * mySectionEcr.Dext ^ 2 / 4
            vSecteur = mySectionEcr.Dext / 2 - 2 * (mySectionEcr.Dext / 2) / (3 * Teta_Chord) * Math.Sin(Teta_Chord)
            ATriangle = mySectionEcr.Dext ^ 2 / 4 * Math.Cos(Teta_Chord) * Math.Sin(Teta_Chord)
            vTriangle = mySectionEcr.Dext / 2 * (1 - Math.Cos(Teta_Chord) * 2 / 3)
            vCHS = (vSecteur * ASecteur - vTriangle * ATriangle - (vSecteurBeton * ASecteurBeton - vTriangleBeton * ATriangleBeton)) / (ASecteur - ATriangle - (ASecteurBeton - ATriangleBeton))
            MNVRd = MNVRd + (ASecteur - ATriangle - (ASecteurBeton - ATriangleBeton)) * fywd * (mySectionEcr.Dext - 2 * vCHS)
            Exit Sub
        End If

        ' From here the neutral axis lies past the centre, and the roles flip. yANP is measured
        ' from the opposite edge and its segment is the compression zone. NResistant is the full
        ' force in that segment (tube, section parts and concrete), and NActif is the remaining
        ' steel: NplRd_z minus the segment and minus the concrete outside it, which carries no
        ' tension.
        ypt_nu = -mySectionEcr.Section.Tw / 2
        Teta_Beton = Math.Acos(Math.Abs(ypt_nu) / mySectionEcr.Dext_BetonCirculaire * 2)
        AFlange = 2 * mySectionEcr.Section.Tf * (mySectionEcr.Section.Bf - mySectionEcr.Section.Tw) / 2
        ARc = Rc ^ 2 * (4 - Math.PI) / 2
        ABeton = 2 * (Teta_Beton / (2 * Math.PI) * Math.PI * mySectionEcr.Dext_BetonCirculaire ^ 2 / 4 - mySectionEcr.Dext_BetonCirculaire * Math.Abs(ypt_nu) * Math.Sin(Teta_Beton) / 4) - (AFlange + ARc)
        Teta_Chord = Math.Acos(Math.Abs(ypt_nu) / mySectionEcr.Dext * 2)
        ACHS_Comp = 2 * (Teta_Chord / (2 * Math.PI) * Math.PI * mySectionEcr.Dext ^ 2 / 4 - mySectionEcr.Dext * Math.Abs(ypt_nu) * Math.Sin(Teta_Chord) / 4) - (ABeton + AFlange + ARc)
        NResistant = ACHS_Comp * fywd + (AFlange * (1 - rho_V) + ARc) * limFy + ABeton * p_fc
        NActif = NplRd_z - NResistant - (mySectionEcr.Ac - ABeton) * p_fc
        ' The depth tested here is the web face. NResistant − NActif now grows with yANP, so a NEd
        ' at or above it puts the compression zone between the web face and the centre. No web
        ' term appears at this boundary because the web starts exactly there.
        If NEd >= NResistant - NActif Then
            BorneMin = (mySectionEcr.Dext - mySectionEcr.Section.Tw) / 2
            BorneMax = mySectionEcr.Dext / 2
            yANP = BorneMin
            Do While (Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual(NResistant, NActif)) OrElse (Not Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual((NResistant - NActif) / NEd, 1))
                yANP = (BorneMin + BorneMax) / 2
                AFlange = 2 * (yANP - (mySectionEcr.Dext - mySectionEcr.Section.Bf) / 2) * mySectionEcr.Section.Tf
                AWeb = (yANP - (mySectionEcr.Dext - mySectionEcr.Section.Tw) / 2) * mySectionEcr.Section.Hw
                Teta_Beton = Math.Acos((mySectionEcr.Dext / 2 - yANP) / mySectionEcr.Dext_BetonCirculaire * 2)
                ABeton = 2 * (Teta_Beton / (2 * Math.PI) * Math.PI * mySectionEcr.Dext_BetonCirculaire ^ 2 / 4 - mySectionEcr.Dext_BetonCirculaire * (mySectionEcr.Dext / 2 - yANP) * Math.Sin(Teta_Beton) / 4) - (AFlange + ARc + AWeb)
                Teta_Chord = Math.Acos((mySectionEcr.Dext / 2 - yANP) / mySectionEcr.Dext * 2)
                ACHS_Comp = 2 * (Teta_Chord / (2 * Math.PI) * Math.PI * mySectionEcr.Dext ^ 2 / 4 - mySectionEcr.Dext * (mySectionEcr.Dext / 2 - yANP) * Math.Sin(Teta_Chord) / 4) - (ABeton + AFlange + ARc + AWeb)
                NResistant = ACHS_Comp * fywd + (AFlange * (1 - rho_V) + ARc + AWeb) * limFy + ABeton * p_fc
                NActif = NplRd_z - NResistant - (mySectionEcr.Ac - ABeton) * p_fc
                ' The bisection direction is reversed from the first group: when NEd still reaches
                ' the balance, BorneMin moves up and the compression zone grows.
                If NEd >= NResistant - NActif Then
                    BorneMin = yANP
                Else
                    BorneMax = yANP
                End If
            Loop
            ' vRc is not recomputed in this group; it still holds the complete-fillet centroid set
            ' before the centre test. That statement always runs before this point and must stay
            ' ahead of this block.
            MNVRd = ARc * limFy * (mySectionEcr.Dext - 2 * vRc)
            vWeb = (yANP + (mySectionEcr.Dext - mySectionEcr.Section.Tw) / 2) / 2
            MNVRd = MNVRd + AWeb * limFy * (mySectionEcr.Dext - 2 * vWeb)
            vFlange = (yANP + (mySectionEcr.Dext - mySectionEcr.Section.Bf) / 2) / 2
            MNVRd = MNVRd + AFlange * limFy * (mySectionEcr.Dext - 2 * vFlange) * (1 - rho_V)
            ASecteurBeton = Teta_Beton * mySectionEcr.Dext_BetonCirculaire ^ 2 / 4
            vSecteurBeton = mySectionEcr.Dext_BetonCirculaire / 2 - 2 * (mySectionEcr.Dext_BetonCirculaire / 2) / (3 * Teta_Beton) * Math.Sin(Teta_Beton) + mySectionEcr.CHS_Exterior.t
            ATriangleBeton = mySectionEcr.Dext_BetonCirculaire ^ 2 / 4 * Math.Cos(Teta_Beton) * Math.Sin(Teta_Beton)
            vTriangleBeton = mySectionEcr.Dext_BetonCirculaire / 2 * (1 - Math.Cos(Teta_Beton) * 2 / 3) + mySectionEcr.CHS_Exterior.t
            vBeton = (vSecteurBeton * ASecteurBeton - vTriangleBeton * ATriangleBeton - AFlange * vFlange - ARc * vRc - AWeb * vWeb) / (ASecteurBeton - ATriangleBeton - (AFlange + ARc + AWeb))
            ' The same lever rules hold with signs swapped. Steel inside the compression segment
            ' differs from uniform tension by twice its strength, hence Dext − 2v. Concrete
            ' carries stress only inside the segment, hence R − v.
            MNVRd = MNVRd + (ASecteurBeton - ATriangleBeton - (AFlange + ARc + AWeb)) * p_fc * (mySectionEcr.Dext / 2 - vBeton)
            ASecteur = Teta_Chord * mySectionEcr.Dext ^ 2 / 4
            vSecteur = mySectionEcr.Dext / 2 - 2 * (mySectionEcr.Dext / 2) / (3 * Teta_Chord) * Math.Sin(Teta_Chord)
            ATriangle = mySectionEcr.Dext ^ 2 / 4 * Math.Cos(Teta_Chord) * Math.Sin(Teta_Chord)
            vTriangle = mySectionEcr.Dext / 2 * (1 - Math.Cos(Teta_Chord) * 2 / 3)
            vCHS = (vSecteur * ASecteur - vTriangle * ATriangle - (vSecteurBeton * ASecteurBeton - vTriangleBeton * ATriangleBeton)) / (ASecteur - ATriangle - (ASecteurBeton - ATriangleBeton))
            MNVRd = MNVRd + (ASecteur - ATriangle - (ASecteurBeton - ATriangleBeton)) * fywd * (mySectionEcr.Dext - 2 * vCHS)
            ' yANP is turned back into a depth from the original reference edge, so both groups
            ' report one convention. For example, Dext = 400 and a compression depth of 190 return
            ' 210.
            yANP = mySectionEcr.Dext - yANP
            Exit Sub
        End If

        ' Fillet band on the compression side, tested at the fillet start Tw/2 + Rc from the
        ' centre. As on the tension side, it is searched only for rolled profiles.
        If mySectionEcr.Section.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue Then
            ypt_nu = -mySectionEcr.Section.Tw / 2 - Rc
            Teta_Beton = Math.Acos(Math.Abs(ypt_nu) / mySectionEcr.Dext_BetonCirculaire * 2)
            AFlange = 2 * (mySectionEcr.Section.Bf / 2 - mySectionEcr.Section.Tw / 2 - Rc) * mySectionEcr.Section.Tf
            ABeton = 2 * (Teta_Beton / (2 * Math.PI) * Math.PI * mySectionEcr.Dext_BetonCirculaire ^ 2 / 4 - mySectionEcr.Dext_BetonCirculaire * Math.Abs(ypt_nu) * Math.Sin(Teta_Beton) / 4) - AFlange
            Teta_Chord = Math.Acos(Math.Abs(ypt_nu) / mySectionEcr.Dext * 2)
            ACHS_Comp = 2 * (Teta_Chord / (2 * Math.PI) * Math.PI * mySectionEcr.Dext ^ 2 / 4 - mySectionEcr.Dext * Math.Abs(ypt_nu) * Math.Sin(Teta_Chord) / 4) - (ABeton + AFlange)
            NResistant = ACHS_Comp * fywd + AFlange * limFy * (1 - rho_V) + ABeton * p_fc
            NActif = NplRd_z - NResistant - (mySectionEcr.Ac - ABeton) * p_fc
            If NEd >= NResistant - NActif Then
                BorneMin = (mySectionEcr.Dext - mySectionEcr.Section.Tw) / 2 - Rc
                BorneMax = (mySectionEcr.Dext - mySectionEcr.Section.Tw) / 2
                yANP = BorneMin
                Do While (Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual(NResistant, NActif)) OrElse (Not Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual((NResistant - NActif) / NEd, 1))
                    yANP = (BorneMin + BorneMax) / 2
                    ' Same fillet angle as on the tension side: 0 at the band start and π/2 at the
                    ' web face.
                    AngleRc = Math.Asin((yANP - (mySectionEcr.Dext / 2 - mySectionEcr.Section.Tw / 2 - Rc)) / Rc)
                    AFlange = 2 * (yANP - (mySectionEcr.Dext - mySectionEcr.Section.Bf) / 2) * mySectionEcr.Section.Tf
                    ARc = 2 * Rc ^ 2 * (Math.Sin(AngleRc) - 0.5 * Math.Sin(AngleRc) * Math.Cos(AngleRc) - 0.5 * AngleRc)
                    Teta_Beton = Math.Acos((mySectionEcr.Dext / 2 - yANP) / mySectionEcr.Dext_BetonCirculaire * 2)
                    ABeton = 2 * (Teta_Beton / (2 * Math.PI) * Math.PI * mySectionEcr.Dext_BetonCirculaire ^ 2 / 4 - mySectionEcr.Dext_BetonCirculaire * (mySectionEcr.Dext / 2 - yANP) * Math.Sin(Teta_Beton) / 4) - (AFlange + ARc)
                    Teta_Chord = Math.Acos((mySectionEcr.Dext / 2 - yANP) / mySectionEcr.Dext * 2)
                    ACHS_Comp = 2 * (Teta_Chord / (2 * Math.PI) * Math.PI * mySectionEcr.Dext ^ 2 / 4 - mySectionEcr.Dext * (mySectionEcr.Dext / 2 - yANP) * Math.Sin(Teta_Chord) / 4) - (ABeton + AFlange + ARc)
                    NResistant = ACHS_Comp * fywd + (AFlange * (1 - rho_V) + ARc) * limFy + ABeton * p_fc
                    NActif = NplRd_z - NResistant - (mySectionEcr.Ac - ABeton) * p_fc
                    If NEd >= NResistant - NActif Then
                        BorneMin = yANP
                    Else
                        BorneMax = yANP
                    End If
                Loop
                vRc = (mySectionEcr.Dext - mySectionEcr.Section.Tw) / 2 - Rc + 2 * (0.3333 * Rc ^ 3 * ((1.5 - Math.Cos(AngleRc)) * Math.Sin(AngleRc) ^ 2 + Math.Cos(AngleRc) - 1)) / ARc
                MNVRd = ARc * limFy * (mySectionEcr.Dext - 2 * vRc)
                vFlange = (yANP + (mySectionEcr.Dext - mySectionEcr.Section.Bf) / 2) / 2
                MNVRd = MNVRd + AFlange * limFy * (mySectionEcr.Dext - 2 * vFlange) * (1 - rho_V)
                ASecteurBeton = Teta_Beton * mySectionEcr.Dext_BetonCirculaire ^ 2 / 4
                vSecteurBeton = mySectionEcr.Dext_BetonCirculaire / 2 - 2 * (mySectionEcr.Dext_BetonCirculaire / 2) / (3 * Teta_Beton) * Math.Sin(Teta_Beton) + mySectionEcr.CHS_Exterior.t
                ATriangleBeton = mySectionEcr.Dext_BetonCirculaire ^ 2 / 4 * Math.Cos(Teta_Beton) * Math.Sin(Teta_Beton)
                vTriangleBeton = mySectionEcr.Dext_BetonCirculaire / 2 * (1 - Math.Cos(Teta_Beton) * 2 / 3) + mySectionEcr.CHS_Exterior.t
                vBeton = (vSecteurBeton * ASecteurBeton - vTriangleBeton * ATriangleBeton - AFlange * vFlange - ARc * vRc) / (ASecteurBeton - ATriangleBeton - (AFlange + ARc))
                MNVRd = MNVRd + (ASecteurBeton - ATriangleBeton - (AFlange + ARc)) * p_fc * (mySectionEcr.Dext / 2 - vBeton)
                ASecteur = Teta_Chord * mySectionEcr.Dext ^ 2 / 4
                vSecteur = mySectionEcr.Dext / 2 - 2 * (mySectionEcr.Dext / 2) / (3 * Teta_Chord) * Math.Sin(Teta_Chord)
                ATriangle = mySectionEcr.Dext ^ 2 / 4 * Math.Cos(Teta_Chord) * Math.Sin(Teta_Chord)
                vTriangle = mySectionEcr.Dext / 2 * (1 - Math.Cos(Teta_Chord) * 2 / 3)
                vCHS = (vSecteur * ASecteur - vTriangle * ATriangle - (vSecteurBeton * ASecteurBeton - vTriangleBeton * ATriangleBeton)) / (ASecteur - ATriangle - (ASecteurBeton - ATriangleBeton))
                MNVRd = MNVRd + (ASecteur - ATriangle - (ASecteurBeton - ATriangleBeton)) * fywd * (mySectionEcr.Dext - 2 * vCHS)
                ' Converted back to the tension-side reference edge, as in the web region.
                yANP = mySectionEcr.Dext - yANP
                Exit Sub
            End If
        End If

        ' Flange-tip boundary on the compression side. At the chord Bf/2 from the centre, the
        ' segment holds only tube and concrete, so NResistant has no section parts at this
        ' boundary. A NEd at or above the balance puts the neutral axis in the flange band, up to
        ' the fillet start.
        ypt_nu = -mySectionEcr.Section.Bf / 2
        Teta_Beton = Math.Acos(Math.Abs(ypt_nu) / mySectionEcr.Dext_BetonCirculaire * 2)
        ABeton = 2 * (Teta_Beton / (2 * Math.PI) * Math.PI * mySectionEcr.Dext_BetonCirculaire ^ 2 / 4 - mySectionEcr.Dext_BetonCirculaire * Math.Abs(ypt_nu) * Math.Sin(Teta_Beton) / 4)
        Teta_Chord = Math.Acos(Math.Abs(ypt_nu) / mySectionEcr.Dext * 2)
        ACHS_Comp = 2 * (Teta_Chord / (2 * Math.PI) * Math.PI * mySectionEcr.Dext ^ 2 / 4 - mySectionEcr.Dext * Math.Abs(ypt_nu) * Math.Sin(Teta_Chord) / 4) - ABeton
        NResistant = ACHS_Comp * fywd + ABeton * p_fc
        NActif = NplRd_z - NResistant - (mySectionEcr.Ac - ABeton) * p_fc
        If NEd >= NResistant - NActif Then
            BorneMin = (mySectionEcr.Dext - mySectionEcr.Section.Bf) / 2
            BorneMax = (mySectionEcr.Dext - mySectionEcr.Section.Tw) / 2 - Rc
            yANP = BorneMin
            Do While (Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual(NResistant, NActif)) OrElse (Not Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual((NResistant - NActif) / NEd, 1))
                yANP = (BorneMin + BorneMax) / 2
                ' Compression flange strips count at limFy·(1 − rho_V), as on the tension side.
                AFlange = 2 * (yANP - (mySectionEcr.Dext - mySectionEcr.Section.Bf) / 2) * mySectionEcr.Section.Tf
                Teta_Beton = Math.Acos((mySectionEcr.Dext / 2 - yANP) / mySectionEcr.Dext_BetonCirculaire * 2)
                ABeton = 2 * (Teta_Beton / (2 * Math.PI) * Math.PI * mySectionEcr.Dext_BetonCirculaire ^ 2 / 4 - mySectionEcr.Dext_BetonCirculaire * (mySectionEcr.Dext / 2 - yANP) * Math.Sin(Teta_Beton) / 4) - AFlange
                Teta_Chord = Math.Acos((mySectionEcr.Dext / 2 - yANP) / mySectionEcr.Dext * 2)
                ACHS_Comp = 2 * (Teta_Chord / (2 * Math.PI) * Math.PI * mySectionEcr.Dext ^ 2 / 4 - mySectionEcr.Dext * (mySectionEcr.Dext / 2 - yANP) * Math.Sin(Teta_Chord) / 4) - (AFlange + ABeton)
                NResistant = ACHS_Comp * fywd + AFlange * limFy * (1 - rho_V) + ABeton * p_fc
                NActif = NplRd_z - NResistant - (mySectionEcr.Ac - ABeton) * p_fc
                If NEd >= NResistant - NActif Then
                    BorneMin = yANP
                Else
                    BorneMax = yANP
                End If
            Loop
            vFlange = (yANP + (mySectionEcr.Dext - mySectionEcr.Section.Bf) / 2) / 2
            MNVRd = AFlange * limFy * (mySectionEcr.Dext - 2 * vFlange) * (1 - rho_V)
            ASecteurBeton = Teta_Beton * mySectionEcr.Dext_BetonCirculaire ^ 2 / 4
            vSecteurBeton = mySectionEcr.Dext_BetonCirculaire / 2 - 2 * (mySectionEcr.Dext_BetonCirculaire / 2) / (3 * Teta_Beton) * Math.Sin(Teta_Beton) + mySectionEcr.CHS_Exterior.t
            ATriangleBeton = mySectionEcr.Dext_BetonCirculaire ^ 2 / 4 * Math.Cos(Teta_Beton) * Math.Sin(Teta_Beton)
            vTriangleBeton = mySectionEcr.Dext_BetonCirculaire / 2 * (1 - Math.Cos(Teta_Beton) * 2 / 3) + mySectionEcr.CHS_Exterior.t
            vBeton = (vSecteurBeton * ASecteurBeton - vTriangleBeton * ATriangleBeton - AFlange * vFlange) / (ASecteurBeton - ATriangleBeton - AFlange)
            MNVRd = MNVRd + (ASecteurBeton - ATriangleBeton - AFlange) * p_fc * (mySectionEcr.Dext / 2 - vBeton)
            ASecteur = Teta_Chord * mySectionEcr.Dext ^ 2 / 4
            vSecteur = mySectionEcr.Dext / 2 - 2 * (mySectionEcr.Dext / 2) / (3 * Teta_Chord) * Math.Sin(Teta_Chord)
            ATriangle = mySectionEcr.Dext ^ 2 / 4 * Math.Cos(Teta_Chord) * Math.Sin(Teta_Chord)
            vTriangle = mySectionEcr.Dext / 2 * (1 - Math.Cos(Teta_Chord) * 2 / 3)
            vCHS = (vSecteur * ASecteur - vTriangle * ATriangle - (vSecteurBeton * ASecteurBeton - vTriangleBeton * ATriangleBeton)) / (ASecteur - ATriangle - (ASecteurBeton - ATriangleBeton))
            MNVRd = MNVRd + (ASecteur - ATriangle - (ASecteurBeton - ATriangleBeton)) * fywd * (mySectionEcr.Dext - 2 * vCHS)
            ' Converted back to the tension-side reference edge.
            yANP = mySectionEcr.Dext - yANP
            Exit Sub
        End If

        ' Tube-wall boundary on the compression side. The segment at depth t holds tube steel
        ' only, so NResistant is that force alone. NActif removes it and all of the concrete,
        ' Ac·p_fc, from NplRd_z.
        Teta_Chord = Math.Acos((mySectionEcr.Dext / 2 - mySectionEcr.CHS_Exterior.t) / mySectionEcr.Dext * 2)
        ACHS_Comp = 2 * (Teta_Chord / (2 * Math.PI) * Math.PI * mySectionEcr.Dext ^ 2 / 4 - mySectionEcr.Dext ^ 2 / 4 * Math.Cos(Teta_Chord) * Math.Sin(Teta_Chord) / 2)
        NResistant = ACHS_Comp * fywd
        NActif = NplRd_z - NResistant - mySectionEcr.Ac * p_fc
        If NEd >= NResistant - NActif Then
            ' Search bracket: from the tube's inner face to the flange tips, with tube and
            ' concrete only.
            BorneMin = mySectionEcr.CHS_Exterior.t
            BorneMax = (mySectionEcr.Dext - mySectionEcr.Section.Bf) / 2
            yANP = BorneMin
            Do While (Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual(NResistant, NActif)) OrElse (Not Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual((NResistant - NActif) / NEd, 1))
                yANP = (BorneMin + BorneMax) / 2
                Teta_Beton = Math.Acos((mySectionEcr.Dext / 2 - yANP) / mySectionEcr.Dext_BetonCirculaire * 2)
                ABeton = 2 * (Teta_Beton / (2 * Math.PI) * Math.PI * mySectionEcr.Dext_BetonCirculaire ^ 2 / 4 - mySectionEcr.Dext_BetonCirculaire * (mySectionEcr.Dext / 2 - yANP) * Math.Sin(Teta_Beton) / 4)
                Teta_Chord = Math.Acos((mySectionEcr.Dext / 2 - yANP) / mySectionEcr.Dext * 2)
                ACHS_Comp = 2 * (Teta_Chord / (2 * Math.PI) * Math.PI * mySectionEcr.Dext ^ 2 / 4 - mySectionEcr.Dext * (mySectionEcr.Dext / 2 - yANP) * Math.Sin(Teta_Chord) / 4) - ABeton
                NResistant = ACHS_Comp * fywd + ABeton * p_fc
                NActif = NplRd_z - NResistant - (mySectionEcr.Ac - ABeton) * p_fc
                If NEd >= NResistant - NActif Then
                    BorneMin = yANP
                Else
                    BorneMax = yANP
                End If
            Loop
            ' The moment is assembled as in the concrete-and-tube region of the tension-side
            ' group: a concrete lever of R − vBeton plus a tube wall lever of Dext − 2·vCHS.
            ASecteurBeton = Teta_Beton * mySectionEcr.Dext_BetonCirculaire ^ 2 / 4
            vSecteurBeton = mySectionEcr.Dext_BetonCirculaire / 2 - 2 * (mySectionEcr.Dext_BetonCirculaire / 2) / (3 * Teta_Beton) * Math.Sin(Teta_Beton) + mySectionEcr.CHS_Exterior.t
            ATriangleBeton = mySectionEcr.Dext_BetonCirculaire ^ 2 / 4 * Math.Cos(Teta_Beton) * Math.Sin(Teta_Beton)
            vTriangleBeton = mySectionEcr.Dext_BetonCirculaire / 2 * (1 - Math.Cos(Teta_Beton) * 2 / 3) + mySectionEcr.CHS_Exterior.t
            vBeton = (vSecteurBeton * ASecteurBeton - vTriangleBeton * ATriangleBeton) / (ASecteurBeton - ATriangleBeton)
            MNVRd = (ASecteurBeton - ATriangleBeton) * p_fc * (mySectionEcr.Dext / 2 - vBeton)
            ASecteur = Teta_Chord * mySectionEcr.Dext ^ 2 / 4
            vSecteur = mySectionEcr.Dext / 2 - 2 * (mySectionEcr.Dext / 2) / (3 * Teta_Chord) * Math.Sin(Teta_Chord)
            ATriangle = mySectionEcr.Dext ^ 2 / 4 * Math.Cos(Teta_Chord) * Math.Sin(Teta_Chord)
            vTriangle = mySectionEcr.Dext / 2 * (1 - Math.Cos(Teta_Chord) * 2 / 3)
            vCHS = (vSecteur * ASecteur - vTriangle * ATriangle - (vSecteurBeton * ASecteurBeton - vTriangleBeton * ATriangleBeton)) / (ASecteur - ATriangle - (ASecteurBeton - ATriangleBeton))
            MNVRd = MNVRd + (ASecteur - ATriangle - (ASecteurBeton - ATriangleBeton)) * fywd * (mySectionEcr.Dext - 2 * vCHS)
            ' Converted back to the tension-side reference edge.
            yANP = mySectionEcr.Dext - yANP
            Exit Sub
        End If

    End Sub
#End Region

End Module
