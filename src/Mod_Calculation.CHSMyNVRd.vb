Imports System.Math
Partial Module Mod_Calculation

    ''' <summary>
    ''' Calcul du moment résistant plastique réduit compte tenu de la compression et de l'effort tranchant Vz
    ''' </summary>
    ''' <param name="MyMember">Classe contenant les données relatives à la barre</param>
    ''' <param name="GammaM">Coefficient de sécurité</param>
    ''' <param name="NEd">Valeur de calcul de l'effort de compression</param>
    ''' <param name="VzEd">Valeur de calcul de l'effort tranchant parallèle à l'âme</param>
    ''' <param name="eta_ay">Coefficient de réduction de la limite élastique de l'acier du tube</param>
    ''' <param name="eta_cy">Coefficient de confinement du béton</param>
    ''' <param name="zANP">Position de l'axe neutre plastique</param>
    ''' <param name="MNVRd">Moment de flexion résistant plastique réduit par l'effort tranchant et l'effort de compression</param>
    Sub CircularSection_MyNVRd_CHS(ByVal MyMember As cls_Member, _
                                   ByVal GammaM As Double, _
                                   ByVal NEd As Double, _
                                   ByVal VzEd As Double, _
                                   ByVal eta_ay As Double, _
                                   ByVal eta_cy As Double, _
                                   ByRef zANP As Double, _
                                   ByRef MNVRd As Double)
        Dim betaRc As Double = 0
        Dim AcComp, ARc1, ARc2, ARc, ASecteurTube, ATriangleTube, ASemelle, ASecteurBeton, ATriangleBeton As Double
        Dim AireCHS, AireSection, alphaTube, alphaBeton, ATubeComp, AAme, fcd, fck, fsk, fyTube, fydTube, fydSection, Gammac, Gammas As Double
        '---------------------------------------------------------------------------
        'on travaille avec une section composite, variable locale
        Dim MyCompositeSection = New cls_CompositeSection(MyMember.CompositeSection)
        '-------------------------------------------------------------------------------
        'raccourcis pour lectures
        fsk = MyCompositeSection.fsk()
        Gammas = MyMember.Gamma.Gammas
        fck = MyCompositeSection.fck()
        Gammac = MyMember.Gamma.Gammac
        Dim N1, NplRd, N2 As Double
        ' Rc is kept only for catalogue rolled profiles; for other profiles it is forced to 0, so
        ' every ARc and Rc·Tw term vanishes and the two fillet zones below are skipped by their
        ' TypeOfProfile tests.
        Dim Rc As Double = MyCompositeSection.Section.Rc
        If MyCompositeSection.Section.TypeOfProfile <> enu_TypeOfProfile.Rolled_Catalogue Then
            Rc = 0
        End If
        ' A tensile axial force is rejected by setting both outputs to -1, which keeps this case
        ' apart from the 0/0 result returned when NEd reaches NplRd or when no zone matches.
        If NEd < 0 Then
            'effort de traction
            'impossible donc sortie de la procédure.
            zANP = -1
            MNVRd = -1
            Exit Sub
        End If
        ' Both ByRef outputs are reset here, so a call that passes every zone test without a match
        ' ends with zANP = 0 and MNVRd = 0.
        zANP = 0
        MNVRd = 0
        ' The section steel uses fy/GammaM unchanged, while the tube steel is also multiplied by
        ' eta_ay; every tube force below uses fydTube and every section force uses fydSection.
        fydSection = MyCompositeSection.Section.LimiteFy() / GammaM
        fyTube = MyCompositeSection.CHS_Exterior.LimiteFy()
        fydTube = eta_ay * fyTube / GammaM
        ' The concrete strength is raised by the term eta_cy·(CHS_Exterior.t/Dext)·(fyTube/fck).
        ' Example: eta_cy = 0.5, CHS_Exterior.t/Dext = 10/400 and fyTube/fck = 355/30 give a
        ' factor of 1 + 0.5·0.025·11.83 ≈ 1.148, so with Gammac = 1.5 we get fcd ≈ 22.96. When
        ' eta_cy = 0, fcd falls back to fck/Gammac.
        fcd = (1 + eta_cy * MyCompositeSection.CHS_Exterior.t / MyCompositeSection.Dext() * fyTube / fck) * fck / Gammac
        AireCHS = CDbl(MyCompositeSection.AireCHS())
        AireSection = MyCompositeSection.Section.Area()
        Dim rho As Double
        ' The shear resistance takes the section area less 2·Bf·Tf at fydSection/√3. Example: Area
        ' = 9000, Bf·Tf = 3000 and fydSection = 355 give (9000 − 6000)·355/1.732 ≈ 614 900.
        Dim VplRd As Double = (AireSection - 2 * MyCompositeSection.Section.Bf * MyCompositeSection.Section.Tf) * fydSection / Sqrt(3)
        ' rho is 0 up to half of VplRd, then rises as (2|VzEd|/VplRd − 1)², and it is capped at 1
        ' beyond VplRd. Example: |VzEd| = 0.75·VplRd gives (1.5 − 1)² = 0.25. The curve is
        ' continuous: it gives 0 at 0.5·VplRd and 1 at VplRd. Only the ARc and AAme terms are
        ' later multiplied by (1 − rho).
        If Abs(VzEd) <= 0.5 * VplRd Then
            rho = 0
        ElseIf Abs(VzEd) <= VplRd Then
            rho = (2 * Abs(VzEd) / VplRd - 1) ^ 2
        Else
            rho = 1
        End If
        ' NplRd receives the same rho, eta_ay and eta_cy as the zone forces below, because each
        ' zone test splits NplRd into the parts above and below a trial axis.
        NplRd = MyCompositeSection.NplRd(MyMember, GammaM, rho, eta_ay, eta_cy)
        ' If the axial force alone uses up the plastic resistance, no bending capacity remains, so
        ' the method returns zero moment and zero axis depth without searching.
        If Abs(NEd) >= NplRd Then
            zANP = 0
            MNVRd = 0
            Exit Sub
        End If
        '-------------------------------------------------------------------------------
        'axe neutre plastique dans la paroi supérieure du tube
        '-------------------------------------------------------------------------------
        alphaTube = Acos((MyCompositeSection.Dext() / 2 - MyCompositeSection.CHS_Exterior.t) / MyCompositeSection.Dext() * 2)
        ' This is the area of a circular segment: the sector α·Dext²/4 minus the triangle
        ' (Dext²/4)·cos α·sin α. Example: Dext = 400 and CHS_Exterior.t = 10 give cos α = 0.95, α
        ' ≈ 0.3176 and sin α ≈ 0.3122. The sector is ≈ 12 703, the triangle is ≈ 11 866, and the
        ' segment is ≈ 837.
        ATubeComp = 2 * (alphaTube / (2 * PI) * PI * MyCompositeSection.Dext() ^ 2 / 4 - MyCompositeSection.Dext() ^ 2 / 4 * Cos(alphaTube) * Sin(alphaTube) / 2)
        N2 = ATubeComp * fydTube
        ' In the upper zones, N2 is the resistance of the steel above the trial axis and N1 is the
        ' remainder of NplRd, so here N1 − N2 = NplRd − 2·N2.
        N1 = NplRd - N2
        ' zSup and zInf bound the bisection interval in depth from the top. zPos is instead
        ' measured from the centre and is negative upward, so Dext/2 + zPos converts it back to a
        ' depth.
        Dim zPos, zBeton, zRc1, zRc2, zRc, zSecteurTube, zTriangleTube, zSemelle, zSecteurBeton, zTriangleBeton, zSup, zInf, zTube As Double
        ' In the upper zones, N1 − N2 falls as the axis moves down. If NEd is at least the value
        ' at this zone's lower boundary, the axis lies inside the zone. Otherwise control drops to
        ' the next zone, which repeats the test at its own lower boundary. This makes the order of
        ' the zone blocks significant.
        If NEd >= N1 - N2 Then
            zInf = 0
            zSup = MyCompositeSection.CHS_Exterior.t
            ' zANP starts at the lower boundary, where N1 and N2 were just evaluated; if that
            ' value already satisfies the loop test, the loop body never runs and the boundary is
            ' returned.
            zANP = zSup
            ' The loop runs until Mod_Tools.IsEqual judges (N1 − N2)/NEd equal to 1. When NEd is
            ' zero, the test compares N1 with N2 instead, which keeps the ratio from dividing by
            ' zero.
            Do While (Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual(N1, N2)) OrElse (Not Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual((N1 - N2) / NEd, 1))
                ' Each pass halves [zInf, zSup] and recomputes the segment at the midpoint. If NEd
                ' ≥ N1 − N2 still holds, the axis is shallower and zSup moves up; otherwise zInf
                ' moves down.
                zANP = (zInf + zSup) / 2
                alphaTube = Acos((MyCompositeSection.Dext() / 2 - zANP) / MyCompositeSection.Dext() * 2)
                ' This matches the boundary formula above, because Dext·(Dext/2 − z)/4 =
                ' (Dext²/4)·cos α/2 when cos α = (Dext/2 − z)/(Dext/2).
                ATubeComp = 2 * (alphaTube / (2 * PI) * PI * MyCompositeSection.Dext() ^ 2 / 4 - MyCompositeSection.Dext() * (MyCompositeSection.Dext() / 2 - zANP) * Sin(alphaTube) / 4)
                N2 = ATubeComp * fydTube
                N1 = NplRd - N2
                If NEd >= N1 - N2 Then
                    zSup = zANP
                Else
                    zInf = zANP
                End If
            Loop
            ASecteurTube = alphaTube * MyCompositeSection.Dext() ^ 2 / 4
            ' The sector centroid lies 2R·sin α/(3α) below the centre of the top, and the triangle
            ' centroid lies (2/3)R·cos α from the centre, with R = Dext/2; both are converted here
            ' to depths from the top.
            zSecteurTube = MyCompositeSection.Dext() / 2 - 2 * (MyCompositeSection.Dext() / 2) / (3 * alphaTube) * Sin(alphaTube)
            ATriangleTube = MyCompositeSection.Dext() ^ 2 / 4 * Cos(alphaTube) * Sin(alphaTube)
            zTriangleTube = MyCompositeSection.Dext() / 2 * (1 - Cos(alphaTube) * 2 / 3)
            ' The segment centroid comes from the first moments: sector minus triangle, divided by
            ' their area difference (≈ 837 in the example above).
            zTube = (zSecteurTube * ASecteurTube - zTriangleTube * ATriangleTube) / (ASecteurTube - ATriangleTube)
            ' The factor Dext − 2·z equals twice the centroid's distance from mid-depth, so the
            ' compressed steel and its mirror image across the centre are counted together.
            ' Concrete terms in later zones use Dext/2 − z, which counts them once.
            MNVRd = (ASecteurTube - ATriangleTube) * fydTube * (MyCompositeSection.Dext() - 2 * zTube)
            Exit Sub
        End If
        '-------------------------------------------------------------------------------
        'axe neutre plastique dans le béton au dessus du profil acier
        '-------------------------------------------------------------------------------
        zPos = -MyCompositeSection.Section.Htotal() / 2
        ' The concrete segment is cut from a concentric circle of diameter Dext_BetonCirculaire at
        ' the same chord, so its half-angle uses that diameter in place of Dext.
        alphaBeton = Acos(Abs(zPos) / MyCompositeSection.Dext_BetonCirculaire() * 2)
        AcComp = 2 * (alphaBeton / (2 * PI) * PI * MyCompositeSection.Dext_BetonCirculaire() ^ 2 / 4 - MyCompositeSection.Dext_BetonCirculaire() * Abs(zPos) * Sin(alphaBeton) / 4)
        alphaTube = Acos(Abs(zPos) / MyCompositeSection.Dext() * 2)
        ' The compressed tube steel is the outer segment less the concrete segment lying inside
        ' it.
        ATubeComp = 2 * (alphaTube / (2 * PI) * PI * MyCompositeSection.Dext() ^ 2 / 4 - MyCompositeSection.Dext() * Abs(zPos) * Sin(alphaTube) / 4) - AcComp
        N2 = ATubeComp * fydTube
        ' Here N1 also removes the compressed concrete, so N1 − N2 = NplRd − 2·N2 − AcComp·fcd.
        N1 = NplRd - N2 - AcComp * fcd
        If NEd >= N1 - N2 Then
            ' The search runs from depth CHS_Exterior.t down to (Dext − Htotal)/2, the upper edge
            ' of the Htotal block centred in the circle.
            zInf = MyCompositeSection.CHS_Exterior.t
            zSup = (MyCompositeSection.Dext() - MyCompositeSection.Section.Htotal()) / 2
            zANP = zSup
            Do While (Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual(N1, N2)) OrElse (Not Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual((N1 - N2) / NEd, 1))
                zANP = (zInf + zSup) / 2
                ' The concrete half-angle still uses the depth from the outer top: cos αBeton =
                ' (Dext/2 − z)/(Dext_BetonCirculaire/2).
                alphaBeton = Acos((MyCompositeSection.Dext() / 2 - zANP) / MyCompositeSection.Dext_BetonCirculaire() * 2)
                AcComp = 2 * (alphaBeton / (2 * PI) * PI * MyCompositeSection.Dext_BetonCirculaire() ^ 2 / 4 - MyCompositeSection.Dext_BetonCirculaire() * (MyCompositeSection.Dext() / 2 - zANP) * Sin(alphaBeton) / 4)
                alphaTube = Acos((MyCompositeSection.Dext() / 2 - zANP) / MyCompositeSection.Dext() * 2)
                ATubeComp = 2 * (alphaTube / (2 * PI) * PI * MyCompositeSection.Dext() ^ 2 / 4 - MyCompositeSection.Dext() * (MyCompositeSection.Dext() / 2 - zANP) * Sin(alphaTube) / 4) - AcComp
                N2 = ATubeComp * fydTube
                N1 = NplRd - N2 - AcComp * fcd
                If NEd >= N1 - N2 Then
                    zSup = zANP
                Else
                    zInf = zANP
                End If
            Loop
            ASecteurBeton = alphaBeton * MyCompositeSection.Dext_BetonCirculaire() ^ 2 / 4
            ' The sector-centroid formula gives a depth from the top of the concrete circle;
            ' adding CHS_Exterior.t moves it into the outer-top depth system shared by all z
            ' values.
            zSecteurBeton = MyCompositeSection.Dext_BetonCirculaire() / 2 - 2 * (MyCompositeSection.Dext_BetonCirculaire() / 2) / (3 * alphaBeton) * Sin(alphaBeton) + MyCompositeSection.CHS_Exterior.t
            ATriangleBeton = MyCompositeSection.Dext_BetonCirculaire() ^ 2 / 4 * Cos(alphaBeton) * Sin(alphaBeton)
            zTriangleBeton = MyCompositeSection.Dext_BetonCirculaire() / 2 * (1 - Cos(alphaBeton) * 2 / 3) + MyCompositeSection.CHS_Exterior.t
            zBeton = (zSecteurBeton * ASecteurBeton - zTriangleBeton * ATriangleBeton) / (ASecteurBeton - ATriangleBeton)
            ' The concrete contributes its force times its distance from mid-depth, only once,
            ' unlike the steel terms.
            MNVRd = (ASecteurBeton - ATriangleBeton) * fcd * (MyCompositeSection.Dext() / 2 - zBeton)
            ASecteurTube = alphaTube * MyCompositeSection.Dext() ^ 2 / 4
            zSecteurTube = MyCompositeSection.Dext() / 2 - 2 * (MyCompositeSection.Dext() / 2) / (3 * alphaTube) * Sin(alphaTube)
            ATriangleTube = MyCompositeSection.Dext() ^ 2 / 4 * Cos(alphaTube) * Sin(alphaTube)
            zTriangleTube = MyCompositeSection.Dext() / 2 * (1 - Cos(alphaTube) * 2 / 3)
            ' The tube-steel centroid is the first moment of the outer segment minus that of the
            ' concrete segment, divided by the area left over.
            zTube = (zSecteurTube * ASecteurTube - zTriangleTube * ATriangleTube - (zSecteurBeton * ASecteurBeton - zTriangleBeton * ATriangleBeton)) / (ASecteurTube - ATriangleTube - (ASecteurBeton - ATriangleBeton))
            MNVRd = MNVRd + (ASecteurTube - ATriangleTube - (ASecteurBeton - ATriangleBeton)) * fydTube * (MyCompositeSection.Dext() - 2 * zTube)
            Exit Sub
        End If
        '-------------------------------------------------------------------------------
        'axe neutre plastique dans la semelle supérieure
        '-------------------------------------------------------------------------------
        zPos = -MyCompositeSection.Section.Htotal() / 2 + MyCompositeSection.Section.Tf
        alphaBeton = Acos(Abs(zPos) / MyCompositeSection.Dext_BetonCirculaire() * 2)
        ASemelle = MyCompositeSection.Section.Bf * MyCompositeSection.Section.Tf
        ' The flange area is removed from the concrete segment, and both are removed from the
        ' outer segment below, so each area is counted once.
        AcComp = 2 * (alphaBeton / (2 * PI) * PI * MyCompositeSection.Dext_BetonCirculaire() ^ 2 / 4 - MyCompositeSection.Dext_BetonCirculaire() * Abs(zPos) * Sin(alphaBeton) / 4) - ASemelle
        alphaTube = Acos(Abs(zPos) / MyCompositeSection.Dext() * 2)
        ATubeComp = 2 * (alphaTube / (2 * PI) * PI * MyCompositeSection.Dext() ^ 2 / 4 - MyCompositeSection.Dext() * Abs(zPos) * Sin(alphaTube) / 4) - (AcComp + ASemelle)
        ' The flange steel enters at fydSection with no (1 − rho) factor; the shear reduction is
        ' applied only to the ARc and AAme terms.
        N2 = ATubeComp * fydTube + ASemelle * fydSection
        N1 = NplRd - N2 - AcComp * fcd
        If NEd >= N1 - N2 Then
            ' The search covers depths from (Dext − Htotal)/2 to Tf below it.
            zInf = (MyCompositeSection.Dext() - MyCompositeSection.Section.Htotal()) / 2
            zSup = zInf + MyCompositeSection.Section.Tf
            zANP = zSup
            Do While (Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual(N1, N2)) OrElse (Not Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual((N1 - N2) / NEd, 1))
                zANP = (zInf + zSup) / 2
                ' Dext/2 + zPos − Tf equals (Dext − Htotal)/2, so ASemelle is Bf times the
                ' compressed depth inside the flange. Example: Dext = 400 and Htotal = 200 put
                ' that edge at 100, so zANP = 107.5 gives ASemelle = 7.5·Bf.
                ASemelle = (zANP - (MyCompositeSection.Dext() / 2 + zPos - MyCompositeSection.Section.Tf)) * MyCompositeSection.Section.Bf
                alphaBeton = Acos((MyCompositeSection.Dext() / 2 - zANP) / MyCompositeSection.Dext_BetonCirculaire() * 2)
                AcComp = 2 * (alphaBeton / (2 * PI) * PI * MyCompositeSection.Dext_BetonCirculaire() ^ 2 / 4 - MyCompositeSection.Dext_BetonCirculaire() * (MyCompositeSection.Dext() / 2 - zANP) * Sin(alphaBeton) / 4) - ASemelle
                alphaTube = Acos((MyCompositeSection.Dext() / 2 - zANP) / MyCompositeSection.Dext() * 2)
                ATubeComp = 2 * (alphaTube / (2 * PI) * PI * MyCompositeSection.Dext() ^ 2 / 4 - MyCompositeSection.Dext() * (MyCompositeSection.Dext() / 2 - zANP) * Sin(alphaTube) / 4) - (ASemelle + AcComp)
                N2 = ATubeComp * fydTube + ASemelle * fydSection
                N1 = NplRd - N2 - AcComp * fcd
                If NEd >= N1 - N2 Then
                    zSup = zANP
                Else
                    zInf = zANP
                End If
            Loop
            ' After convergence, the flange area is rebuilt from zANP, and its centroid is the
            ' midpoint between the block's upper edge and the axis.
            ASemelle = (zANP - (MyCompositeSection.Dext() / 2 - MyCompositeSection.Section.Htotal() / 2)) * MyCompositeSection.Section.Bf
            zSemelle = (zANP + (MyCompositeSection.Dext() / 2 - MyCompositeSection.Section.Htotal() / 2)) / 2
            MNVRd = ASemelle * fydSection * (MyCompositeSection.Dext() - 2 * zSemelle)
            ASecteurBeton = alphaBeton * MyCompositeSection.Dext_BetonCirculaire() ^ 2 / 4
            zSecteurBeton = MyCompositeSection.Dext_BetonCirculaire() / 2 - 2 * (MyCompositeSection.Dext_BetonCirculaire() / 2) / (3 * alphaBeton) * Sin(alphaBeton) + MyCompositeSection.CHS_Exterior.t
            ATriangleBeton = MyCompositeSection.Dext_BetonCirculaire() ^ 2 / 4 * Cos(alphaBeton) * Sin(alphaBeton)
            zTriangleBeton = MyCompositeSection.Dext_BetonCirculaire() / 2 * (1 - Cos(alphaBeton) * 2 / 3) + MyCompositeSection.CHS_Exterior.t
            ' The concrete centroid removes the flange's first moment from the concrete segment,
            ' because the flange occupies part of that segment.
            zBeton = (zSecteurBeton * ASecteurBeton - zTriangleBeton * ATriangleBeton - ASemelle * zSemelle) / (ASecteurBeton - ATriangleBeton - ASemelle)
            MNVRd = MNVRd + (ASecteurBeton - ATriangleBeton - ASemelle) * fcd * (MyCompositeSection.Dext() / 2 - zBeton)
            ASecteurTube = alphaTube * MyCompositeSection.Dext() ^ 2 / 4
            zSecteurTube = MyCompositeSection.Dext() / 2 - 2 * (MyCompositeSection.Dext() / 2) / (3 * alphaTube) * Sin(alphaTube)
            ATriangleTube = MyCompositeSection.Dext() ^ 2 / 4 * Cos(alphaTube) * Sin(alphaTube)
            zTriangleTube = MyCompositeSection.Dext() / 2 * (1 - Cos(alphaTube) * 2 / 3)
            zTube = (zSecteurTube * ASecteurTube - zTriangleTube * ATriangleTube - (zSecteurBeton * ASecteurBeton - zTriangleBeton * ATriangleBeton)) / (ASecteurTube - ATriangleTube - (ASecteurBeton - ATriangleBeton))
            MNVRd = MNVRd + (ASecteurTube - ATriangleTube - (ASecteurBeton - ATriangleBeton)) * fydTube * (MyCompositeSection.Dext() - 2 * zTube)
            Exit Sub
        End If
        Dim zAme As Double
        ' The fillet zone is tested only for catalogue rolled profiles. Other profiles go straight
        ' from the flange zone to the web zone, with Rc already zero.
        If MyCompositeSection.Section.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue Then
            '-------------------------------------------------------------------------------
            'axe neutre plastique dans le congé supérieur
            '-------------------------------------------------------------------------------
            zPos = -MyCompositeSection.Section.Htotal() / 2 + MyCompositeSection.Section.Tf + Rc
            alphaBeton = Acos(Abs(zPos) / MyCompositeSection.Dext_BetonCirculaire() * 2)
            ASemelle = MyCompositeSection.Section.Bf * MyCompositeSection.Section.Tf
            zSemelle = (MyCompositeSection.Dext() - MyCompositeSection.Section.Htotal() + MyCompositeSection.Section.Tf) / 2
            ' At the boundary, ARc takes its full value Rc²(4 − π)/2, which is 2·Rc²(1 − π/4), and
            ' AAme takes Rc·Tw.
            ARc = Rc ^ 2 * (4 - PI) / 2
            AAme = Rc * MyCompositeSection.Section.Tw
            AcComp = 2 * (alphaBeton / (2 * PI) * PI * MyCompositeSection.Dext_BetonCirculaire() ^ 2 / 4 - MyCompositeSection.Dext_BetonCirculaire() * Abs(zPos) * Sin(alphaBeton) / 4) - (ASemelle + ARc + AAme)
            alphaTube = Acos(Abs(zPos) / MyCompositeSection.Dext() * 2)
            ATubeComp = 2 * (alphaTube / (2 * PI) * PI * MyCompositeSection.Dext() ^ 2 / 4 - MyCompositeSection.Dext() * Abs(zPos) * Sin(alphaTube) / 4) - (AcComp + ASemelle + ARc + AAme)
            ' ARc and AAme are reduced by (1 − rho), while ASemelle and the tube keep their full
            ' design strengths.
            N2 = ATubeComp * fydTube + (ASemelle + ARc * (1 - rho) + AAme * (1 - rho)) * fydSection
            N1 = NplRd - N2 - AcComp * fcd
            If NEd >= N1 - N2 Then
                ' The search runs from Tf below the block's upper edge down to a further Rc.
                zInf = (MyCompositeSection.Dext() - MyCompositeSection.Section.Htotal()) / 2 + MyCompositeSection.Section.Tf
                zSup = zInf + Rc
                zANP = zSup
                Do While (Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual(N1, N2)) OrElse (Not Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual((N1 - N2) / NEd, 1))
                    zANP = (zInf + zSup) / 2
                    ' Dext/2 + zPos is the lower edge of this zone, so sin βRc is the share of Rc
                    ' still below the axis. Example: Rc = 20 with the axis 5 into the zone gives
                    ' sin β = 0.75 and β ≈ 0.848.
                    betaRc = Asin((MyCompositeSection.Dext() / 2 + zPos - zANP) / Rc)
                    ARc1 = Rc ^ 2 * (1 - Cos(betaRc)) * (1 - Sin(betaRc))
                    ARc2 = Rc ^ 2 * (Cos(betaRc) - 0.5 * Sin(betaRc) * Cos(betaRc) - 0.25 * (PI - 2 * betaRc))
                    ' At β = π/2 (axis at the zone's top), both parts are 0; at β = 0 (axis at the
                    ' bottom), ARc reaches 2·Rc²(1 − π/4). For the β ≈ 0.848 example, ARc1 ≈ 33.9
                    ' and ARc2 ≈ 20.8, so ARc ≈ 109.3 out of a full 171.7.
                    ARc = 2 * (ARc1 + ARc2)
                    ' AAme is Tw times the depth from (Dext − Hw)/2 down to the axis; it is 0 at
                    ' the top of this zone and Rc·Tw at its bottom.
                    AAme = MyCompositeSection.Section.Tw * (MyCompositeSection.Section.Hw() / 2 - (MyCompositeSection.Dext() / 2 - zANP))
                    alphaBeton = Acos((MyCompositeSection.Dext() / 2 - zANP) / MyCompositeSection.Dext_BetonCirculaire() * 2)
                    AcComp = 2 * (alphaBeton / (2 * PI) * PI * MyCompositeSection.Dext_BetonCirculaire() ^ 2 / 4 - MyCompositeSection.Dext_BetonCirculaire() * (MyCompositeSection.Dext() / 2 - zANP) * Sin(alphaBeton) / 4) - (ASemelle + ARc + AAme)
                    alphaTube = Acos((MyCompositeSection.Dext() / 2 - zANP) / MyCompositeSection.Dext() * 2)
                    ATubeComp = 2 * (alphaTube / (2 * PI) * PI * MyCompositeSection.Dext() ^ 2 / 4 - MyCompositeSection.Dext() * (MyCompositeSection.Dext() / 2 - zANP) * Sin(alphaTube) / 4) - (AcComp + ASemelle + ARc + AAme)
                    N2 = ATubeComp * fydTube + (ASemelle + ARc * (1 - rho) + AAme * (1 - rho)) * fydSection
                    N1 = NplRd - N2 - AcComp * fcd
                    If NEd >= N1 - N2 Then
                        zSup = zANP
                    Else
                        zInf = zANP
                    End If
                Loop
                ' After the loop, ARc1 is redefined as a different piece: it is 0 at β = 0 and (1
                ' − π/4)·Rc² at β = π/2. The complement ARc2 below is therefore the compressed
                ' part of one fillet.
                ARc1 = ((2 - Cos(betaRc)) * Sin(betaRc) - betaRc) * Rc ^ 2 / 2
                ' When β = 0, ARc1 is zero, and this guard sets zRc1 to 0 instead of dividing by
                ' zero.
                If Not Mod_Tools.IsEqual(ARc1, 0) Then
                    zRc1 = 0.3333 * Rc ^ 3 * ((1.5 - Cos(betaRc)) * Sin(betaRc) ^ 2 + Cos(betaRc) - 1) / ARc1
                Else
                    zRc1 = 0
                End If
                ARc2 = (1 - PI / 4) * Rc ^ 2 - ARc1
                ' Rc³/6 is used as the first moment of the whole (1 − π/4)·Rc² piece; subtracting
                ' ARc1·zRc1 leaves ARc2's first moment, which divided by ARc2 gives its centroid.
                zRc2 = (Rc ^ 3 / 6 - ARc1 * zRc1) / ARc2
                ' zRc converts that centroid into a depth from the outer top, measured from (Dext
                ' − Hw)/2 + Rc.
                zRc = (MyCompositeSection.Dext() - MyCompositeSection.Section.Hw()) / 2 + Rc - zRc2
                ' The steel terms are summed first, each at twice its lever arm. The fillet and
                ' web strengths carry (1 − rho), and ASemelle uses the fixed zSemelle of the full
                ' flange.
                MNVRd = ARc * (1 - rho) * fydSection * (MyCompositeSection.Dext() - 2 * zRc)
                zAme = (zANP + (MyCompositeSection.Dext() - MyCompositeSection.Section.Hw()) / 2) / 2
                MNVRd = MNVRd + AAme * (1 - rho) * fydSection * (MyCompositeSection.Dext() - 2 * zAme)
                MNVRd = MNVRd + ASemelle * fydSection * (MyCompositeSection.Dext() - 2 * zSemelle)
                ASecteurBeton = alphaBeton * MyCompositeSection.Dext_BetonCirculaire() ^ 2 / 4
                zSecteurBeton = MyCompositeSection.Dext_BetonCirculaire() / 2 - 2 * (MyCompositeSection.Dext_BetonCirculaire() / 2) / (3 * alphaBeton) * Sin(alphaBeton) + MyCompositeSection.CHS_Exterior.t
                ATriangleBeton = MyCompositeSection.Dext_BetonCirculaire() ^ 2 / 4 * Cos(alphaBeton) * Sin(alphaBeton)
                zTriangleBeton = MyCompositeSection.Dext_BetonCirculaire() / 2 * (1 - Cos(alphaBeton) * 2 / 3) + MyCompositeSection.CHS_Exterior.t
                ' The compressed concrete is the concrete segment less every steel piece inside
                ' it, so their first moments are removed the same way.
                zBeton = (zSecteurBeton * ASecteurBeton - zTriangleBeton * ATriangleBeton - ASemelle * zSemelle - ARc * zRc - AAme * zAme) / (ASecteurBeton - ATriangleBeton - (ASemelle + ARc + AAme))
                MNVRd = MNVRd + (ASecteurBeton - ATriangleBeton - (ASemelle + ARc + AAme)) * fcd * (MyCompositeSection.Dext() / 2 - zBeton)
                ASecteurTube = alphaTube * MyCompositeSection.Dext() ^ 2 / 4
                zSecteurTube = MyCompositeSection.Dext() / 2 - 2 * (MyCompositeSection.Dext() / 2) / (3 * alphaTube) * Sin(alphaTube)
                ATriangleTube = MyCompositeSection.Dext() ^ 2 / 4 * Cos(alphaTube) * Sin(alphaTube)
                zTriangleTube = MyCompositeSection.Dext() / 2 * (1 - Cos(alphaTube) * 2 / 3)
                zTube = (zSecteurTube * ASecteurTube - zTriangleTube * ATriangleTube - (zSecteurBeton * ASecteurBeton - zTriangleBeton * ATriangleBeton)) / (ASecteurTube - ATriangleTube - (ASecteurBeton - ATriangleBeton))
                MNVRd = MNVRd + (ASecteurTube - ATriangleTube - (ASecteurBeton - ATriangleBeton)) * fydTube * (MyCompositeSection.Dext() - 2 * zTube)
                Exit Sub
            End If
        End If
        '-------------------------------------------------------------------------------
        'axe neutre plastique dans la moitié supérieure de l'âme
        '-------------------------------------------------------------------------------
        zPos = 0
        alphaBeton = PI / 2
        ASemelle = MyCompositeSection.Section.Bf * MyCompositeSection.Section.Tf
        zSemelle = (MyCompositeSection.Dext() - MyCompositeSection.Section.Htotal() + MyCompositeSection.Section.Tf) / 2
        ARc = Rc ^ 2 * (4 - PI) / 2
        ' The factor equals what the fillet centroid steps give for a fully compressed fillet.
        ' With β = 0, ARc1 = 0, so zRc2 = (Rc³/6)/((1 − π/4)·Rc²) ≈ 0.7766·Rc, and Rc − zRc2 ≈
        ' 0.2234·Rc.
        zRc = (MyCompositeSection.Dext() - MyCompositeSection.Section.Hw()) / 2 + 0.22336793894575224 * Rc
        ' The boundary counts half of Hw·Tw as compressed, matching an axis at mid-depth.
        AAme = MyCompositeSection.Section.Hw() / 2 * MyCompositeSection.Section.Tw
        AcComp = 2 * (alphaBeton / (2 * PI) * PI * MyCompositeSection.Dext_BetonCirculaire() ^ 2 / 4 - MyCompositeSection.Dext_BetonCirculaire() * Abs(zPos) * Sin(alphaBeton) / 4) - (ASemelle + ARc + AAme)
        alphaTube = PI / 2
        ATubeComp = 2 * (alphaTube / (2 * PI) * PI * MyCompositeSection.Dext() ^ 2 / 4 - MyCompositeSection.Dext() * Abs(zPos) * Sin(alphaTube) / 4) - (AcComp + ASemelle + ARc + AAme)
        N2 = ATubeComp * fydTube + (ASemelle + ARc * (1 - rho) + AAme * (1 - rho)) * fydSection
        N1 = NplRd - N2 - AcComp * fcd
        If NEd >= N1 - N2 Then
            ' The search runs from the lower edge of the fillet zone to the centre. ASemelle, ARc
            ' and zRc stay fixed, and only AAme and the segments change.
            zInf = (MyCompositeSection.Dext() - MyCompositeSection.Section.Htotal()) / 2 + MyCompositeSection.Section.Tf + Rc
            zSup = MyCompositeSection.Dext() / 2
            zANP = zSup
            Do While (Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual(N1, N2)) OrElse (Not Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual((N1 - N2) / NEd, 1))
                zANP = (zInf + zSup) / 2
                AAme = MyCompositeSection.Section.Tw * (MyCompositeSection.Section.Hw() / 2 - (MyCompositeSection.Dext() / 2 - zANP))
                alphaBeton = Acos((MyCompositeSection.Dext() / 2 - zANP) / MyCompositeSection.Dext_BetonCirculaire() * 2)
                AcComp = 2 * (alphaBeton / (2 * PI) * PI * MyCompositeSection.Dext_BetonCirculaire() ^ 2 / 4 - MyCompositeSection.Dext_BetonCirculaire() * (MyCompositeSection.Dext() / 2 - zANP) * Sin(alphaBeton) / 4) - (ASemelle + ARc + AAme)
                alphaTube = Acos((MyCompositeSection.Dext() / 2 - zANP) / MyCompositeSection.Dext() * 2)
                ATubeComp = 2 * (alphaTube / (2 * PI) * PI * MyCompositeSection.Dext() ^ 2 / 4 - MyCompositeSection.Dext() * (MyCompositeSection.Dext() / 2 - zANP) * Sin(alphaTube) / 4) - (AcComp + ASemelle + ARc + AAme)
                N2 = ATubeComp * fydTube + (ASemelle + ARc * (1 - rho) + AAme * (1 - rho)) * fydSection
                N1 = NplRd - N2 - AcComp * fcd
                If NEd >= N1 - N2 Then
                    zSup = zANP
                Else
                    zInf = zANP
                End If
            Loop
            ' zRc comes from the fixed value set before this zone's test, and zSemelle is the
            ' full-flange centroid.
            MNVRd = ARc * (1 - rho) * fydSection * (MyCompositeSection.Dext() - 2 * zRc)
            zAme = (zANP + (MyCompositeSection.Dext() - MyCompositeSection.Section.Hw()) / 2) / 2
            MNVRd = MNVRd + AAme * (1 - rho) * fydSection * (MyCompositeSection.Dext() - 2 * zAme)
            MNVRd = MNVRd + ASemelle * fydSection * (MyCompositeSection.Dext() - 2 * zSemelle)
            ASecteurBeton = alphaBeton * MyCompositeSection.Dext_BetonCirculaire() ^ 2 / 4
            zSecteurBeton = MyCompositeSection.Dext_BetonCirculaire() / 2 - 2 * (MyCompositeSection.Dext_BetonCirculaire() / 2) / (3 * alphaBeton) * Sin(alphaBeton) + MyCompositeSection.CHS_Exterior.t
            ATriangleBeton = MyCompositeSection.Dext_BetonCirculaire() ^ 2 / 4 * Cos(alphaBeton) * Sin(alphaBeton)
            zTriangleBeton = MyCompositeSection.Dext_BetonCirculaire() / 2 * (1 - Cos(alphaBeton) * 2 / 3) + MyCompositeSection.CHS_Exterior.t
            zBeton = (zSecteurBeton * ASecteurBeton - zTriangleBeton * ATriangleBeton - ASemelle * zSemelle - ARc * zRc - AAme * zAme) / (ASecteurBeton - ATriangleBeton - (ASemelle + ARc + AAme))
            MNVRd = MNVRd + (ASecteurBeton - ATriangleBeton - (ASemelle + ARc + AAme)) * fcd * (MyCompositeSection.Dext() / 2 - zBeton)
            ASecteurTube = alphaTube * MyCompositeSection.Dext() ^ 2 / 4
            zSecteurTube = MyCompositeSection.Dext() / 2 - 2 * (MyCompositeSection.Dext() / 2) / (3 * alphaTube) * Sin(alphaTube)
            ATriangleTube = MyCompositeSection.Dext() ^ 2 / 4 * Cos(alphaTube) * Sin(alphaTube)
            zTriangleTube = MyCompositeSection.Dext() / 2 * (1 - Cos(alphaTube) * 2 / 3)
            zTube = (zSecteurTube * ASecteurTube - zTriangleTube * ATriangleTube - (zSecteurBeton * ASecteurBeton - zTriangleBeton * ATriangleBeton)) / (ASecteurTube - ATriangleTube - (ASecteurBeton - ATriangleBeton))
            MNVRd = MNVRd + (ASecteurTube - ATriangleTube - (ASecteurBeton - ATriangleBeton)) * fydTube * (MyCompositeSection.Dext() - 2 * zTube)
            Exit Sub
        End If
        '-------------------------------------------------------------------------------
        'axe neutre plastique dans la moitié inférieure de l'âme
        '-------------------------------------------------------------------------------
        zPos = -MyCompositeSection.Section.Htotal() / 2 + MyCompositeSection.Section.Tf + Rc
        alphaBeton = Acos(Abs(zPos) / MyCompositeSection.Dext_BetonCirculaire() * 2)
        ASemelle = MyCompositeSection.Section.Bf * MyCompositeSection.Section.Tf
        zSemelle = (MyCompositeSection.Dext() - MyCompositeSection.Section.Htotal() + MyCompositeSection.Section.Tf) / 2
        ARc = Rc ^ 2 * (4 - PI) / 2
        AAme = Rc * MyCompositeSection.Section.Tw
        AcComp = 2 * (alphaBeton / (2 * PI) * PI * MyCompositeSection.Dext_BetonCirculaire() ^ 2 / 4 - MyCompositeSection.Dext_BetonCirculaire() * Abs(zPos) * Sin(alphaBeton) / 4) - (ASemelle + ARc + AAme)
        alphaTube = Acos(Abs(zPos) / MyCompositeSection.Dext() * 2)
        ATubeComp = 2 * (alphaTube / (2 * PI) * PI * MyCompositeSection.Dext() ^ 2 / 4 - MyCompositeSection.Dext() * Abs(zPos) * Sin(alphaTube) / 4) - (AcComp + ASemelle + ARc + AAme)
        ' The roles are swapped here. N1 is the full resistance of the region above z, including
        ' concrete, and N2 is what remains of NplRd after removing N1 and the concrete outside
        ' that region.
        N1 = ATubeComp * fydTube + (ASemelle + ARc * (1 - rho) + AAme * (1 - rho)) * fydSection + AcComp * fcd
        N2 = NplRd - N1 - (MyCompositeSection.Ac() - AcComp) * fcd
        ' In these zones N1 − N2 rises with z, so the same test now selects a zone whose range
        ' starts at this boundary and moves the bisection the opposite way.
        If NEd >= N1 - N2 Then
            zInf = (MyCompositeSection.Dext() - MyCompositeSection.Section.Htotal()) / 2 + MyCompositeSection.Section.Tf + Rc
            zSup = MyCompositeSection.Dext() / 2
            zANP = zInf
            Do While (Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual(N1, N2)) OrElse (Not Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual((N1 - N2) / NEd, 1))
                zANP = (zInf + zSup) / 2
                AAme = MyCompositeSection.Section.Tw * (MyCompositeSection.Section.Hw() / 2 - (MyCompositeSection.Dext() / 2 - zANP))
                alphaBeton = Acos((MyCompositeSection.Dext() / 2 - zANP) / MyCompositeSection.Dext_BetonCirculaire() * 2)
                AcComp = 2 * (alphaBeton / (2 * PI) * PI * MyCompositeSection.Dext_BetonCirculaire() ^ 2 / 4 - MyCompositeSection.Dext_BetonCirculaire() * (MyCompositeSection.Dext() / 2 - zANP) * Sin(alphaBeton) / 4) - (ASemelle + ARc + AAme)
                alphaTube = Acos((MyCompositeSection.Dext() / 2 - zANP) / MyCompositeSection.Dext() * 2)
                ATubeComp = 2 * (alphaTube / (2 * PI) * PI * MyCompositeSection.Dext() ^ 2 / 4 - MyCompositeSection.Dext() * (MyCompositeSection.Dext() / 2 - zANP) * Sin(alphaTube) / 4) - (AcComp + ASemelle + ARc + AAme)
                N1 = ATubeComp * fydTube + (ASemelle + ARc * (1 - rho) + AAme * (1 - rho)) * fydSection + AcComp * fcd
                N2 = NplRd - N1 - (MyCompositeSection.Ac() - AcComp) * fcd
                ' If NEd ≥ N1 − N2, the mirrored depth must grow, so zInf moves down; otherwise
                ' zSup moves up.
                If NEd >= N1 - N2 Then
                    zInf = zANP
                Else
                    zSup = zANP
                End If
            Loop
            ' This zone computes neither zRc nor zSemelle; it uses the values assigned before the
            ' upper-web test, which always runs before this point. Reordering the blocks would
            ' leave them unset.
            MNVRd = ARc * (1 - rho) * fydSection * (MyCompositeSection.Dext() - 2 * zRc)
            zAme = (zANP + (MyCompositeSection.Dext() - MyCompositeSection.Section.Hw()) / 2) / 2
            MNVRd = MNVRd + AAme * (1 - rho) * fydSection * (MyCompositeSection.Dext() - 2 * zAme)
            MNVRd = MNVRd + ASemelle * fydSection * (MyCompositeSection.Dext() - 2 * zSemelle)
            ASecteurBeton = alphaBeton * MyCompositeSection.Dext_BetonCirculaire() ^ 2 / 4
            zSecteurBeton = MyCompositeSection.Dext_BetonCirculaire() / 2 - 2 * (MyCompositeSection.Dext_BetonCirculaire() / 2) / (3 * alphaBeton) * Sin(alphaBeton) + MyCompositeSection.CHS_Exterior.t
            ATriangleBeton = MyCompositeSection.Dext_BetonCirculaire() ^ 2 / 4 * Cos(alphaBeton) * Sin(alphaBeton)
            zTriangleBeton = MyCompositeSection.Dext_BetonCirculaire() / 2 * (1 - Cos(alphaBeton) * 2 / 3) + MyCompositeSection.CHS_Exterior.t
            zBeton = (zSecteurBeton * ASecteurBeton - zTriangleBeton * ATriangleBeton - ASemelle * zSemelle - ARc * zRc - AAme * zAme) / (ASecteurBeton - ATriangleBeton - (ASemelle + ARc + AAme))
            MNVRd = MNVRd + (ASecteurBeton - ATriangleBeton - (ASemelle + ARc + AAme)) * fcd * (MyCompositeSection.Dext() / 2 - zBeton)
            ASecteurTube = alphaTube * MyCompositeSection.Dext() ^ 2 / 4
            zSecteurTube = MyCompositeSection.Dext() / 2 - 2 * (MyCompositeSection.Dext() / 2) / (3 * alphaTube) * Sin(alphaTube)
            ATriangleTube = MyCompositeSection.Dext() ^ 2 / 4 * Cos(alphaTube) * Sin(alphaTube)
            zTriangleTube = MyCompositeSection.Dext() / 2 * (1 - Cos(alphaTube) * 2 / 3)
            zTube = (zSecteurTube * ASecteurTube - zTriangleTube * ATriangleTube - (zSecteurBeton * ASecteurBeton - zTriangleBeton * ATriangleBeton)) / (ASecteurTube - ATriangleTube - (ASecteurBeton - ATriangleBeton))
            MNVRd = MNVRd + (ASecteurTube - ATriangleTube - (ASecteurBeton - ATriangleBeton)) * fydTube * (MyCompositeSection.Dext() - 2 * zTube)
            ' Converts the mirrored upper-half depth into the real axis depth in the lower half.
            ' Example: Dext = 400 and a converged z = 180 return zANP = 220.
            zANP = MyCompositeSection.Dext() - zANP
            Exit Sub
        End If
        ' As with the upper fillet, this zone exists only for rolled catalogue profiles.
        If MyCompositeSection.Section.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue Then
            '-------------------------------------------------------------------------------
            'axe neutre plastique dans le congé inférieur
            '-------------------------------------------------------------------------------
            zPos = -MyCompositeSection.Section.Htotal() / 2 + MyCompositeSection.Section.Tf
            alphaBeton = Acos(Abs(zPos) / MyCompositeSection.Dext_BetonCirculaire() * 2)
            ASemelle = MyCompositeSection.Section.Bf * MyCompositeSection.Section.Tf
            AcComp = 2 * (alphaBeton / (2 * PI) * PI * MyCompositeSection.Dext_BetonCirculaire() ^ 2 / 4 - MyCompositeSection.Dext_BetonCirculaire() * Abs(zPos) * Sin(alphaBeton) / 4) - ASemelle
            alphaTube = Acos(Abs(zPos) / MyCompositeSection.Dext() * 2)
            ATubeComp = 2 * (alphaTube / (2 * PI) * PI * MyCompositeSection.Dext() ^ 2 / 4 - MyCompositeSection.Dext() * Abs(zPos) * Sin(alphaTube) / 4) - (AcComp + ASemelle)
            ' This boundary check counts only the tube, the full flange and the concrete, with no
            ' fillet or web terms, because the axis is at the zone edge −Htotal/2 + Tf.
            N1 = ATubeComp * fydTube + ASemelle * fydSection + AcComp * fcd
            N2 = NplRd - N1 - (MyCompositeSection.Ac() - AcComp) * fcd
            If NEd >= N1 - N2 Then
                zInf = (MyCompositeSection.Dext() - MyCompositeSection.Section.Htotal()) / 2 + MyCompositeSection.Section.Tf
                zSup = zInf + Rc
                zANP = zSup
                Do While (Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual(N1, N2)) OrElse (Not Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual((N1 - N2) / NEd, 1))
                    zANP = (zInf + zSup) / 2
                    ' Dext/2 + zPos is the depth at Tf below the block's upper edge, so this
                    ' expression equals the one used in the upper fillet zone; the same mirrored
                    ' geometry is evaluated.
                    betaRc = Asin((Rc - (zANP - (MyCompositeSection.Dext() / 2 + zPos))) / Rc)
                    ARc1 = Rc ^ 2 * (1 - Cos(betaRc)) * (1 - Sin(betaRc))
                    ARc2 = Rc ^ 2 * (Cos(betaRc) - 0.5 * Sin(betaRc) * Cos(betaRc) - 0.25 * (PI - 2 * betaRc))
                    ARc = 2 * (ARc1 + ARc2)
                    AAme = MyCompositeSection.Section.Tw * (MyCompositeSection.Section.Hw() / 2 - (MyCompositeSection.Dext() / 2 - zANP))
                    alphaBeton = Acos((MyCompositeSection.Dext() / 2 - zANP) / MyCompositeSection.Dext_BetonCirculaire() * 2)
                    AcComp = 2 * (alphaBeton / (2 * PI) * PI * MyCompositeSection.Dext_BetonCirculaire() ^ 2 / 4 - MyCompositeSection.Dext_BetonCirculaire() * (MyCompositeSection.Dext() / 2 - zANP) * Sin(alphaBeton) / 4) - (ASemelle + ARc + AAme)
                    alphaTube = Acos((MyCompositeSection.Dext() / 2 - zANP) / MyCompositeSection.Dext() * 2)
                    ATubeComp = 2 * (alphaTube / (2 * PI) * PI * MyCompositeSection.Dext() ^ 2 / 4 - MyCompositeSection.Dext() * (MyCompositeSection.Dext() / 2 - zANP) * Sin(alphaTube) / 4) - (AcComp + ASemelle + ARc + AAme)
                    N1 = ATubeComp * fydTube + (ASemelle + ARc * (1 - rho) + AAme * (1 - rho)) * fydSection + AcComp * fcd
                    N2 = NplRd - N1 - (MyCompositeSection.Ac() - AcComp) * fcd
                    If NEd >= N1 - N2 Then
                        zInf = zANP
                    Else
                        zSup = zANP
                    End If
                Loop
                ' As in the upper fillet zone, ARc1 is recomputed as the complementary piece, and
                ' the guard prevents division by zero at β = 0.
                ARc1 = ((2 - Cos(betaRc)) * Sin(betaRc) - betaRc) * Rc ^ 2 / 2
                If Not Mod_Tools.IsEqual(ARc1, 0) Then
                    zRc1 = 0.3333 * Rc ^ 3 * ((1.5 - Cos(betaRc)) * Sin(betaRc) ^ 2 + Cos(betaRc) - 1) / ARc1
                Else
                    zRc1 = 0
                End If
                ARc2 = (1 - PI / 4) * Rc ^ 2 - ARc1
                zRc2 = (Rc ^ 3 / 6 - ARc1 * zRc1) / ARc2
                zRc = (MyCompositeSection.Dext() - MyCompositeSection.Section.Hw()) / 2 + Rc - zRc2
                MNVRd = ARc * (1 - rho) * fydSection * (MyCompositeSection.Dext() - 2 * zRc)
                zAme = (zANP + (MyCompositeSection.Dext() - MyCompositeSection.Section.Hw()) / 2) / 2
                MNVRd = MNVRd + AAme * (1 - rho) * fydSection * (MyCompositeSection.Dext() - 2 * zAme)
                ' zSemelle here still holds the full-flange centroid assigned before the lower-web
                ' test.
                MNVRd = MNVRd + ASemelle * fydSection * (MyCompositeSection.Dext() - 2 * zSemelle)
                ASecteurBeton = alphaBeton * MyCompositeSection.Dext_BetonCirculaire() ^ 2 / 4
                zSecteurBeton = MyCompositeSection.Dext_BetonCirculaire() / 2 - 2 * (MyCompositeSection.Dext_BetonCirculaire() / 2) / (3 * alphaBeton) * Sin(alphaBeton) + MyCompositeSection.CHS_Exterior.t
                ATriangleBeton = MyCompositeSection.Dext_BetonCirculaire() ^ 2 / 4 * Cos(alphaBeton) * Sin(alphaBeton)
                zTriangleBeton = MyCompositeSection.Dext_BetonCirculaire() / 2 * (1 - Cos(alphaBeton) * 2 / 3) + MyCompositeSection.CHS_Exterior.t
                zBeton = (zSecteurBeton * ASecteurBeton - zTriangleBeton * ATriangleBeton - ASemelle * zSemelle - ARc * zRc - AAme * zAme) / (ASecteurBeton - ATriangleBeton - (ASemelle + ARc + AAme))
                MNVRd = MNVRd + (ASecteurBeton - ATriangleBeton - (ASemelle + ARc + AAme)) * fcd * (MyCompositeSection.Dext() / 2 - zBeton)
                ASecteurTube = alphaTube * MyCompositeSection.Dext() ^ 2 / 4
                zSecteurTube = MyCompositeSection.Dext() / 2 - 2 * (MyCompositeSection.Dext() / 2) / (3 * alphaTube) * Sin(alphaTube)
                ATriangleTube = MyCompositeSection.Dext() ^ 2 / 4 * Cos(alphaTube) * Sin(alphaTube)
                zTriangleTube = MyCompositeSection.Dext() / 2 * (1 - Cos(alphaTube) * 2 / 3)
                zTube = (zSecteurTube * ASecteurTube - zTriangleTube * ATriangleTube - (zSecteurBeton * ASecteurBeton - zTriangleBeton * ATriangleBeton)) / (ASecteurTube - ATriangleTube - (ASecteurBeton - ATriangleBeton))
                MNVRd = MNVRd + (ASecteurTube - ATriangleTube - (ASecteurBeton - ATriangleBeton)) * fydTube * (MyCompositeSection.Dext() - 2 * zTube)
                ' Mirrors the converged depth into the lower half.
                zANP = MyCompositeSection.Dext() - zANP
                Exit Sub
            End If
        End If
        '-------------------------------------------------------------------------------
        'axe neutre plastique dans la semelle inférieure
        '-------------------------------------------------------------------------------
        zPos = -MyCompositeSection.Section.Htotal() / 2
        alphaBeton = Acos(Abs(zPos) / MyCompositeSection.Dext_BetonCirculaire() * 2)
        AcComp = 2 * (alphaBeton / (2 * PI) * PI * MyCompositeSection.Dext_BetonCirculaire() ^ 2 / 4 - MyCompositeSection.Dext_BetonCirculaire() * Abs(zPos) * Sin(alphaBeton) / 4)
        alphaTube = Acos(Abs(zPos) / MyCompositeSection.Dext() * 2)
        ATubeComp = 2 * (alphaTube / (2 * PI) * PI * MyCompositeSection.Dext() ^ 2 / 4 - MyCompositeSection.Dext() * Abs(zPos) * Sin(alphaTube) / 4) - AcComp
        ' N1 holds only the tube and concrete resistance above the block's upper edge; N2 removes
        ' N1 and the remaining concrete from NplRd.
        N1 = ATubeComp * fydTube + AcComp * fcd
        N2 = NplRd - N1 - (MyCompositeSection.Ac() - AcComp) * fcd
        If NEd >= N1 - N2 Then
            zInf = (MyCompositeSection.Dext() - MyCompositeSection.Section.Htotal()) / 2
            zSup = zInf + MyCompositeSection.Section.Tf
            zANP = zInf
            Do While (Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual(N1, N2)) OrElse (Not Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual((N1 - N2) / NEd, 1))
                zANP = (zInf + zSup) / 2
                ' Dext/2 + zPos is the block's upper edge, so ASemelle grows from 0 up to Bf·Tf
                ' across the search interval.
                ASemelle = (zANP - (MyCompositeSection.Dext() / 2 + zPos)) * MyCompositeSection.Section.Bf
                alphaBeton = Acos((MyCompositeSection.Dext() / 2 - zANP) / MyCompositeSection.Dext_BetonCirculaire() * 2)
                AcComp = 2 * (alphaBeton / (2 * PI) * PI * MyCompositeSection.Dext_BetonCirculaire() ^ 2 / 4 - MyCompositeSection.Dext_BetonCirculaire() * (MyCompositeSection.Dext() / 2 - zANP) * Sin(alphaBeton) / 4) - ASemelle
                alphaTube = Acos((MyCompositeSection.Dext() / 2 - zANP) / MyCompositeSection.Dext() * 2)
                ATubeComp = 2 * (alphaTube / (2 * PI) * PI * MyCompositeSection.Dext() ^ 2 / 4 - MyCompositeSection.Dext() * (MyCompositeSection.Dext() / 2 - zANP) * Sin(alphaTube) / 4) - (ASemelle + AcComp)
                N1 = ATubeComp * fydTube + ASemelle * fydSection + AcComp * fcd
                N2 = NplRd - N1 - (MyCompositeSection.Ac() - AcComp) * fcd
                If NEd >= N1 - N2 Then
                    zInf = zANP
                Else
                    zSup = zANP
                End If
            Loop
            ASemelle = (zANP - (MyCompositeSection.Dext() / 2 - MyCompositeSection.Section.Htotal() / 2)) * MyCompositeSection.Section.Bf
            zSemelle = (zANP + (MyCompositeSection.Dext() / 2 - MyCompositeSection.Section.Htotal() / 2)) / 2
            ' MNVRd is restarted from the flange term; the earlier zones' moment values were never
            ' assigned on this path.
            MNVRd = ASemelle * fydSection * (MyCompositeSection.Dext() - 2 * zSemelle)
            ASecteurBeton = alphaBeton * MyCompositeSection.Dext_BetonCirculaire() ^ 2 / 4
            zSecteurBeton = MyCompositeSection.Dext_BetonCirculaire() / 2 - 2 * (MyCompositeSection.Dext_BetonCirculaire() / 2) / (3 * alphaBeton) * Sin(alphaBeton) + MyCompositeSection.CHS_Exterior.t
            ATriangleBeton = MyCompositeSection.Dext_BetonCirculaire() ^ 2 / 4 * Cos(alphaBeton) * Sin(alphaBeton)
            zTriangleBeton = MyCompositeSection.Dext_BetonCirculaire() / 2 * (1 - Cos(alphaBeton) * 2 / 3) + MyCompositeSection.CHS_Exterior.t
            zBeton = (zSecteurBeton * ASecteurBeton - zTriangleBeton * ATriangleBeton - ASemelle * zSemelle) / (ASecteurBeton - ATriangleBeton - ASemelle)
            MNVRd = MNVRd + (ASecteurBeton - ATriangleBeton - ASemelle) * fcd * (MyCompositeSection.Dext() / 2 - zBeton)
            ASecteurTube = alphaTube * MyCompositeSection.Dext() ^ 2 / 4
            zSecteurTube = MyCompositeSection.Dext() / 2 - 2 * (MyCompositeSection.Dext() / 2) / (3 * alphaTube) * Sin(alphaTube)
            ATriangleTube = MyCompositeSection.Dext() ^ 2 / 4 * Cos(alphaTube) * Sin(alphaTube)
            zTriangleTube = MyCompositeSection.Dext() / 2 * (1 - Cos(alphaTube) * 2 / 3)
            zTube = (zSecteurTube * ASecteurTube - zTriangleTube * ATriangleTube - (zSecteurBeton * ASecteurBeton - zTriangleBeton * ATriangleBeton)) / (ASecteurTube - ATriangleTube - (ASecteurBeton - ATriangleBeton))
            MNVRd = MNVRd + (ASecteurTube - ATriangleTube - (ASecteurBeton - ATriangleBeton)) * fydTube * (MyCompositeSection.Dext() - 2 * zTube)
            ' Mirrors the converged depth into the lower half.
            zANP = MyCompositeSection.Dext() - zANP
            Exit Sub
        End If
        '-------------------------------------------------------------------------------
        'axe neutre plastique dans le béton au dessous du profil acier
        '-------------------------------------------------------------------------------
        alphaTube = Acos((MyCompositeSection.Dext() / 2 - MyCompositeSection.CHS_Exterior.t) / MyCompositeSection.Dext() * 2)
        ATubeComp = 2 * (alphaTube / (2 * PI) * PI * MyCompositeSection.Dext() ^ 2 / 4 - MyCompositeSection.Dext() ^ 2 / 4 * Cos(alphaTube) * Sin(alphaTube) / 2)
        N1 = ATubeComp * fydTube
        ' N2 removes the tube segment and the whole Ac·fcd from NplRd.
        N2 = NplRd - N1 - MyCompositeSection.Ac() * fcd
        ' If this last test also fails, the method ends with the zANP = 0 and MNVRd = 0 set near
        ' the start.
        If NEd >= N1 - N2 Then
            ' The search runs from CHS_Exterior.t down to the block's upper edge, in mirrored
            ' upper-half depths.
            zInf = MyCompositeSection.CHS_Exterior.t
            zSup = (MyCompositeSection.Dext() - MyCompositeSection.Section.Htotal()) / 2
            zANP = zInf
            Do While (Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual(N1, N2)) OrElse (Not Mod_Tools.IsEqual(NEd, 0) AndAlso Not Mod_Tools.IsEqual((N1 - N2) / NEd, 1))
                zANP = (zInf + zSup) / 2
                alphaBeton = Acos((MyCompositeSection.Dext() / 2 - zANP) / MyCompositeSection.Dext_BetonCirculaire() * 2)
                AcComp = 2 * (alphaBeton / (2 * PI) * PI * MyCompositeSection.Dext_BetonCirculaire() ^ 2 / 4 - MyCompositeSection.Dext_BetonCirculaire() * (MyCompositeSection.Dext() / 2 - zANP) * Sin(alphaBeton) / 4)
                alphaTube = Acos((MyCompositeSection.Dext() / 2 - zANP) / MyCompositeSection.Dext() * 2)
                ATubeComp = 2 * (alphaTube / (2 * PI) * PI * MyCompositeSection.Dext() ^ 2 / 4 - MyCompositeSection.Dext() * (MyCompositeSection.Dext() / 2 - zANP) * Sin(alphaTube) / 4) - AcComp
                N1 = ATubeComp * fydTube + AcComp * fcd
                N2 = NplRd - N1 - (MyCompositeSection.Ac() - AcComp) * fcd
                If NEd >= N1 - N2 Then
                    zInf = zANP
                Else
                    zSup = zANP
                End If
            Loop
            ASecteurBeton = alphaBeton * MyCompositeSection.Dext_BetonCirculaire() ^ 2 / 4
            zSecteurBeton = MyCompositeSection.Dext_BetonCirculaire() / 2 - 2 * (MyCompositeSection.Dext_BetonCirculaire() / 2) / (3 * alphaBeton) * Sin(alphaBeton) + MyCompositeSection.CHS_Exterior.t
            ATriangleBeton = MyCompositeSection.Dext_BetonCirculaire() ^ 2 / 4 * Cos(alphaBeton) * Sin(alphaBeton)
            zTriangleBeton = MyCompositeSection.Dext_BetonCirculaire() / 2 * (1 - Cos(alphaBeton) * 2 / 3) + MyCompositeSection.CHS_Exterior.t
            zBeton = (zSecteurBeton * ASecteurBeton - zTriangleBeton * ATriangleBeton) / (ASecteurBeton - ATriangleBeton)
            ' Only concrete and tube steel take part here, so MNVRd starts from the concrete term.
            MNVRd = (ASecteurBeton - ATriangleBeton) * fcd * (MyCompositeSection.Dext() / 2 - zBeton)
            ASecteurTube = alphaTube * MyCompositeSection.Dext() ^ 2 / 4
            zSecteurTube = MyCompositeSection.Dext() / 2 - 2 * (MyCompositeSection.Dext() / 2) / (3 * alphaTube) * Sin(alphaTube)
            ATriangleTube = MyCompositeSection.Dext() ^ 2 / 4 * Cos(alphaTube) * Sin(alphaTube)
            zTriangleTube = MyCompositeSection.Dext() / 2 * (1 - Cos(alphaTube) * 2 / 3)
            zTube = (zSecteurTube * ASecteurTube - zTriangleTube * ATriangleTube - (zSecteurBeton * ASecteurBeton - zTriangleBeton * ATriangleBeton)) / (ASecteurTube - ATriangleTube - (ASecteurBeton - ATriangleBeton))
            MNVRd = MNVRd + (ASecteurTube - ATriangleTube - (ASecteurBeton - ATriangleBeton)) * fydTube * (MyCompositeSection.Dext() - 2 * zTube)
            ' Mirrors the converged depth into the lower half.
            zANP = MyCompositeSection.Dext() - zANP
            Exit Sub
        End If
    End Sub

End Module
