Imports Elnevik_Analys2D_A3C
Partial Module Mod_Calculation

    Private Enum Enum_BucklingCurves As Integer
        a0 = 0
        a = 1
        b = 2
        c = 3
        d = 4
    End Enum

#Region "Résistance aux moments de flexion et à l'effort tranchant"

    ''' <summary>
    ''' Finds the plastic neutral axis for a member carrying NEd and VyEd and returns its position
    ''' yANP and the resisting moment MNVRd, both ByRef. Trial boundaries are tested from the outer
    ''' fibre inward: rebars only, then flange tips, flange/fillet, web face, then the centre line.
    ''' Bisection runs inside the first zone whose test passes. If no test passes, both outputs keep
    ''' the zero set at the start.
    ''' </summary>
    Public Sub CircularSection_MzNVRd_Circulaire(ByVal MyMember As cls_Member, ByVal GammaM As Double, ByVal NEd As Double, ByVal VyEd As Double,
                                       ByRef yANP As Double, ByRef MNVRd As Double)
        Dim AcHaut As Double
        Dim AcBas As Double
        Dim AcRc As Double
        Dim Smax As Double
        Dim yRc As Double
        Dim angleH As Double
        Dim yC As Double
        Dim yH As Double
        Dim distSAsTen As Double
        Dim NiTen As Double
        Dim NEdc As Double
        Dim alfa As Double
        Dim AcTiers As Double
        Dim AsTen As Double
        Dim NiTenWeb As Double
        Dim AcBasWeb As Double
        Dim AsTenWeb As Double
        Dim NplRdz As Double
        Dim r_Weldingline As Double
        ' All geometry and material values below are read from this cls_CompositeSection built
        ' from the member's composite section.
        Dim CompoSection As New cls_CompositeSection(MyMember.CompositeSection)
        Dim fy As Double
        Dim fsk As Double
        Dim gS As Double
        Dim fck As Double
        Dim gC As Double
        fy = CompoSection.Section.LimiteFy
        fsk = CompoSection.fsk
        gS = MyMember.Gamma.Gammas
        fck = CompoSection.fck
        gC = MyMember.Gamma.Gammac
        ' r_Weldingline is the profile's fillet radius Rc. Every fillet area, angle and centroid
        ' below scales with it.
        r_Weldingline = CompoSection.Section.Rc

        ' For non-rolled profiles the radius is forced to zero. Fillet areas then vanish and the
        ' fillet bracket [-Tw/2 - r, -Tw/2] collapses to a point.
        If CompoSection.Section.TypeOfProfile <> enu_TypeOfProfile.Rolled_Catalogue Then
            r_Weldingline = 0
        End If

        ' Tension is not handled: both outputs are set to -1 as a marker and the routine stops.
        If NEd < 0 Then
            yANP = -1
            MNVRd = -1
            Exit Sub
        End If

        ' Zeroed here so that a call in which no zone test passes returns yANP = 0 and MNVRd = 0.
        yANP = 0
        MNVRd = 0
        ' Design strengths: concrete 0.85·fck/γc (fck 30, γc 1.5 gives 17), profile steel
        ' fy/GammaM using the GammaM argument, and rebars fsk/γs.
        Dim fccd As Double = 0.85 * fck / gC
        Dim fyd As Double = fy / GammaM
        Dim fsd As Double = fsk / gS

        Dim shear_ratio As Double
        ' VplRdz is the shear resistance of the two flanges, 2·Bf·Tf·fyd/√3. Example: Bf 200, Tf
        ' 10, fyd 355 gives about 819 800.
        Dim VplRdz As Double = 2 * CompoSection.Section.Bf * CompoSection.Section.Tf * fyd / Math.Sqrt(3)
        ' Shear reduction factor. It is 0 up to half of VplRdz, then (2|V|/Vpl - 1)², then 1 above
        ' VplRdz. Example: |V| = 0.75·Vpl gives (1.5 - 1)² = 0.25. Only flange strips (AcBas) are
        ' multiplied by (1 - shear_ratio) below.
        If Math.Abs(VyEd) <= (0.5 * VplRdz) Then
            shear_ratio = 0
        ElseIf Math.Abs(VyEd) <= (VplRdz) Then
            shear_ratio = (2 * Math.Abs(VyEd) / VplRdz - 1) ^ 2
        Else
            shear_ratio = 1
        End If

        ' NplRdz is the reference squash load, computed with the same shear_ratio. Every boundary
        ' test subtracts zone contributions from it.
        NplRdz = CompoSection.NplRd_z(MyMember, GammaM, shear_ratio, 1, 0)

        ' Axial load at or above NplRdz leaves no bending capacity, so the outputs are zero.
        If Math.Abs(NEd) >= NplRdz Then
            yANP = 0
            MNVRd = 0
            Exit Sub
        End If

        ' y_AsTen is filled once by yBasEnHaut and then passed unchanged to every Calculer_AsTen_y
        ' call.
        Dim y_AsTen As New List(Of Integer)
        CompoSection.yBasEnHaut(y_AsTen)

        'Calculate the section area of rebars
        AsTen = 0 : distSAsTen = 0 : Smax = 0

        ' First boundary: the flange tips at y = -Bf/2. Beyond it only rebars and concrete exist.
        Dim yAsTen As Double = -CompoSection.Section.Bf / 2.0
        ' angleH is the half-angle of the chord at distance |y| from the centre: acos(|y|/(D/2)).
        ' It is π/2 at y = 0 and 0 at |y| = D/2. If |y| exceeds D/2, Math.Acos returns NaN.
        angleH = Math.Acos(Math.Abs(yAsTen) / (CompoSection.Dext_BetonCirculaire()) * 2)
        ' AcHaut is the circular segment beyond the chord, θ·D²/4 - D·|y|·sinθ/2. At y = 0 this
        ' gives πD²/8, half the disc.
        AcHaut = 2 * (angleH / (2 * Math.PI) * Math.PI * (CompoSection.Dext_BetonCirculaire()) ^ 2 / 4 - (CompoSection.Dext_BetonCirculaire()) * Math.Abs(yAsTen) * Math.Sin(angleH) / 4)
        ' Three values are returned ByRef. AsTen is a bar area, used as AsTen·fsd. distSAsTen is
        ' subtracted from the concrete first-moment sum. Smax enters the moment as 2·Smax·fsd.
        CompoSection.Calculer_AsTen_y(yAsTen, y_AsTen, AsTen, distSAsTen, Smax)
        NiTen = AsTen * fsd
        ' NEdc is NplRdz minus the rebar force and the segment concrete net of bars. NEdc - NiTen
        ' is the axial load balanced with the axis at this boundary. If NEd is at least that, the
        ' axis lies further out and bisection starts.
        NEdc = NplRdz - NiTen - (AcHaut - AsTen) * fccd

        Dim y2bis As Double
        Dim y1bis As Double

        Dim d As Double
        Dim e As Double
        Dim s_nc As Double
        Dim s_nt As Double
        Dim centroid_b As Double
        ' Bracket for the rebar-only zone is [-Dext/2, -Bf/2]. yANP starts at the inner bound, so
        ' the loop condition is first evaluated with the boundary values computed just above.
        If NEd >= NEdc - NiTen Then
            y1bis = -CompoSection.Dext / 2
            y2bis = -CompoSection.Section.Bf / 2
            yANP = y2bis
            ' Loop exit is decided only by IsEqual. For nonzero NEd the ratio (NEdc - NiTen)/NEd
            ' must reach 1. For NEd = 0, NEdc must equal NiTen. There is no iteration cap, and the
            ' bracket halves every pass.
            Do While (IsEqual(NEd, 0) AndAlso Not IsEqual(NEdc, NiTen)) OrElse (Not IsEqual(NEd, 0) AndAlso Not IsEqual((NEdc - NiTen) / NEd, 1))
                yANP = (y1bis + y2bis) / 2
                angleH = Math.Acos(Math.Abs(yANP) / (CompoSection.Dext_BetonCirculaire()) * 2)
                AcHaut = 2 * (angleH / (2 * Math.PI) * Math.PI * (CompoSection.Dext_BetonCirculaire()) ^ 2 / 4 - (CompoSection.Dext_BetonCirculaire()) * Math.Abs(yANP) * Math.Sin(angleH) / 4)
                CompoSection.Calculer_AsTen_y(yANP, y_AsTen, AsTen, distSAsTen, Smax)
                NiTen = AsTen * fsd
                NEdc = NplRdz - NiTen - (AcHaut - AsTen) * fccd
                ' The inequality still holding means the balanced position lies nearer the outer
                ' fibre. The inner bound y2bis therefore moves in; otherwise the outer bound y1bis
                ' moves.
                If NEd >= NEdc - NiTen Then
                    y2bis = yANP
                Else
                    y1bis = yANP
                End If
            Loop
            ' Rebar moment, using Smax from the last Calculer_AsTen_y call in the loop.
            MNVRd = 2 * Smax * fsd
            ' d is the sector area θ·D²/4 and e the triangle area (D²/4)·cosθ·sinθ, so d - e is
            ' the segment. s_nc and s_nt are the distances from the outer fibre to the sector and
            ' triangle centroids: R - 2R·sinθ/(3θ) and R·(1 - 2cosθ/3).
            d = angleH * (CompoSection.Dext_BetonCirculaire()) ^ 2 / 4
            s_nc = CompoSection.Dext_BetonCirculaire() / 2 - 2 * (CompoSection.Dext_BetonCirculaire() / 2) / (3 * angleH) * Math.Sin(angleH)
            e = (CompoSection.Dext_BetonCirculaire()) ^ 2 / 4 * Math.Cos(angleH) * Math.Sin(angleH)
            s_nt = CompoSection.Dext_BetonCirculaire() / 2 * (1 - Math.Cos(angleH) * 2 / 3)
            'equivalent rectangle
            centroid_b = (s_nc * d - s_nt * e - distSAsTen) / (d - e - AsTen)
            ' centroid_b is the segment's centroid from the outer fibre after removing the bars
            ' (their area and first moment). The concrete force then acts on the arm Dext/2 -
            ' centroid_b about the centre.
            MNVRd = MNVRd + (d - e - AsTen) * fccd * (CompoSection.Dext / 2 - centroid_b)
            ' Converts yANP to a distance from the fibre at -Dext/2. Example: Dext 400, yANP -150
            ' gives 50.
            yANP = CompoSection.Dext / 2 + yANP
            Exit Sub
        End If

        ' Second boundary, the flange/fillet junction at -Tw/2 - r. AcBas covers both flanges from
        ' tip to y, width Bf/2 + y each. Its steel force is reduced by shear.
        yAsTen = -CompoSection.Section.Tw / 2 - r_Weldingline
        AcBas = 2 * (CompoSection.Section.Bf / 2 + yAsTen) * CompoSection.Section.Tf
        NiTen = AcBas * fyd * (1 - shear_ratio)
        CompoSection.Calculer_AsTen_y(yAsTen, y_AsTen, AsTen, distSAsTen, Smax)
        NiTen = NiTen + AsTen * fsd
        angleH = Math.Acos(Math.Abs(yAsTen) / (CompoSection.Dext_BetonCirculaire()) * 2)
        AcHaut = 2 * (angleH / (2 * Math.PI) * Math.PI * (CompoSection.Dext_BetonCirculaire()) ^ 2 / 4 - (CompoSection.Dext_BetonCirculaire()) * Math.Abs(yAsTen) * Math.Sin(angleH) / 4)
        ' Concrete in the segment is net of both the flange strip and the bars it overlaps.
        NEdc = NplRdz - NiTen - (AcHaut - AcBas - AsTen) * fccd

        ' Bracket for the flange zone is [-Bf/2, -Tw/2 - r]. The same update rule applies: a
        ' passing test moves the inner bound.
        If NEd >= NEdc - NiTen Then
            y1bis = -CompoSection.Section.Bf / 2
            y2bis = -CompoSection.Section.Tw / 2 - r_Weldingline
            yANP = y2bis
            Do While (IsEqual(NEd, 0) AndAlso Not IsEqual(NEdc, NiTen)) OrElse (Not IsEqual(NEd, 0) AndAlso Not IsEqual((NEdc - NiTen) / NEd, 1))
                yANP = (y1bis + y2bis) / 2
                AcBas = 2 * (CompoSection.Section.Bf / 2 + yANP) * CompoSection.Section.Tf
                NiTen = AcBas * fyd * (1 - shear_ratio)
                CompoSection.Calculer_AsTen_y(yANP, y_AsTen, AsTen, distSAsTen, Smax)
                NiTen = NiTen + AsTen * fsd
                angleH = Math.Acos(Math.Abs(yANP) / (CompoSection.Dext_BetonCirculaire()) * 2)
                AcHaut = 2 * (angleH / (2 * Math.PI) * Math.PI * (CompoSection.Dext_BetonCirculaire()) ^ 2 / 4 - (CompoSection.Dext_BetonCirculaire()) * Math.Abs(yANP) * Math.Sin(angleH) / 4)
                NEdc = NplRdz - NiTen - (AcHaut - AcBas - AsTen) * fccd
                If NEd >= NEdc - NiTen Then
                    y2bis = yANP 'flange
                Else
                    y1bis = yANP 'web
                End If
            Loop

            ' yC is the distance from the fibre at -Dext/2 to the middle of the flange strip
            ' between -Bf/2 and yANP. Example: Dext 400, Bf 200, yANP -60 gives yC 120. The arm
            ' Dext - 2·yC is then 160, twice the strip centroid's 80 from the centre.
            yC = (CompoSection.Dext - CompoSection.Section.Bf / 2 + yANP) / 2

            'MpYY
            MNVRd = AcBas * fyd * (CompoSection.Dext - 2 * yC) * (1 - shear_ratio)
            'Contribution des aciers
            MNVRd = MNVRd + 2 * Smax * fsd
            'Contribution du beton auto-compresse
            d = angleH * (CompoSection.Dext_BetonCirculaire()) ^ 2 / 4
            ' Same sector/triangle geometry as in the rebar zone, using the final angleH of the
            ' loop.
            s_nc = CompoSection.Dext_BetonCirculaire() / 2 - 2 * (CompoSection.Dext_BetonCirculaire() / 2) / (3 * angleH) * Math.Sin(angleH)
            e = (CompoSection.Dext_BetonCirculaire()) ^ 2 / 4 * Math.Cos(angleH) * Math.Sin(angleH)
            s_nt = CompoSection.Dext_BetonCirculaire() / 2 * (1 - Math.Cos(angleH) * 2 / 3)
            'equivalent rectangle
            centroid_b = (s_nc * d - s_nt * e - AcBas * yC - distSAsTen) / (d - e - AcBas - AsTen)
            ' The flange strip's area and first moment AcBas·yC are taken out of the concrete too,
            ' because steel occupies that part of the segment.
            MNVRd = MNVRd + (d - e - AcBas - AsTen) * fccd * (CompoSection.Dext / 2 - centroid_b)
            ' Same conversion to a distance from the outer fibre as in the rebar zone.
            yANP = CompoSection.Dext / 2 + yANP
            Exit Sub
        End If

        ' The fillet zone is tested only for rolled profiles. Welded profiles go straight from the
        ' flange zone to the web zone.
        If CompoSection.Section.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue Then
            yAsTen = -CompoSection.Section.Tw / 2
            ' At y = -Tw/2 the strip formula gives 2·Tf·(Bf - Tw)/2, the full outstands of both
            ' flanges.
            AcBas = 2 * CompoSection.Section.Tf * (CompoSection.Section.Bf - CompoSection.Section.Tw) / 2
            ' AcRc here is the whole fillet area, a fixed multiple of r². It is zero whenever
            ' r_Weldingline is zero.
            AcRc = Math.Pow(r_Weldingline, 2) * (0.8584073464102069) / 2
            ' Fillet steel is not reduced by shear; only the flange strip is.
            NiTen = (AcBas * (1 - shear_ratio) + AcRc) * fyd
            CompoSection.Calculer_AsTen_y(yAsTen, y_AsTen, AsTen, distSAsTen, Smax)
            NiTen = NiTen + AsTen * fsd
            angleH = Math.Acos(Math.Abs(yAsTen) / (CompoSection.Dext_BetonCirculaire()) * 2)
            AcHaut = 2 * (angleH / (2 * Math.PI) * Math.PI * (CompoSection.Dext_BetonCirculaire()) ^ 2 / 4 - (CompoSection.Dext_BetonCirculaire()) * Math.Abs(yAsTen) * Math.Sin(angleH) / 4)
            NEdc = NplRdz - NiTen - (AcHaut - AsTen - (AcBas + AcRc)) * fccd

            If NEd >= NEdc - NiTen Then
                ' Bracket for the fillet zone is [-Tw/2 - r, -Tw/2].
                y1bis = -CompoSection.Section.Tw / 2 - r_Weldingline 'radius
                y2bis = -CompoSection.Section.Tw / 2 'Web
                yANP = y2bis
                Do While (IsEqual(NEd, 0) AndAlso Not IsEqual(NEdc, NiTen)) OrElse (Not IsEqual(NEd, 0) AndAlso Not IsEqual((NEdc - NiTen) / NEd, 1))
                    yANP = (y1bis + y2bis) / 2
                    ' alfa runs from 0 at y = -Tw/2 - r to π/2 at y = -Tw/2. AcRc is 0 at alfa = 0
                    ' and grows with it.
                    alfa = Math.Asin((CompoSection.Section.Tw / 2 + r_Weldingline + yANP) / r_Weldingline)
                    AcRc = 2 * Math.Pow(r_Weldingline, 2) * (Math.Sin(alfa) - (0.5) * Math.Sin(alfa) * Math.Cos(alfa) - (0.5) * alfa)
                    AcBas = 2 * (CompoSection.Section.Bf / 2 + yANP) * CompoSection.Section.Tf
                    NiTen = (AcBas * (1 - shear_ratio) + AcRc) * fyd
                    CompoSection.Calculer_AsTen_y(yANP, y_AsTen, AsTen, distSAsTen, Smax)
                    NiTen = NiTen + AsTen * fsd
                    angleH = Math.Acos(Math.Abs(yANP) / (CompoSection.Dext_BetonCirculaire()) * 2)
                    AcHaut = 2 * (angleH / (2 * Math.PI) * Math.PI * (CompoSection.Dext_BetonCirculaire()) ^ 2 / 4 - (CompoSection.Dext_BetonCirculaire()) * Math.Abs(yANP) * Math.Sin(angleH) / 4)
                    NEdc = NplRdz - NiTen - (AcHaut - AsTen - (AcBas + AcRc)) * fccd

                    If NEd >= NEdc - NiTen Then
                        y2bis = yANP
                    Else
                        y1bis = yANP
                    End If
                Loop
                ' yRc is the distance from the outer fibre to the centroid of the fillet part
                ' beyond yANP. It uses the alfa and AcRc left by the last loop pass.
                yRc = (CompoSection.Dext - CompoSection.Section.Tw) / 2 - r_Weldingline + 2 * (0.3333 * Math.Pow(r_Weldingline, 3) * (((3 / 2) - Math.Cos(alfa)) * Math.Pow(Math.Sin(alfa), 2) + Math.Cos(alfa) - 1)) / AcRc
                MNVRd = AcRc * fyd * (CompoSection.Dext - 2 * yRc)

                yC = (CompoSection.Dext - CompoSection.Section.Bf / 2 + yANP) / 2
                ' The flange strip term reuses the yC convention from the flange zone.
                MNVRd = MNVRd + AcBas * fyd * (CompoSection.Dext - 2 * yC) * (1 - shear_ratio)
                MNVRd = MNVRd + 2 * Smax * fsd
                d = angleH * (CompoSection.Dext_BetonCirculaire()) ^ 2 / 4
                s_nc = CompoSection.Dext_BetonCirculaire() / 2 - 2 * (CompoSection.Dext_BetonCirculaire() / 2) / (3 * angleH) * Math.Sin(angleH)
                e = (CompoSection.Dext_BetonCirculaire()) ^ 2 / 4 * Math.Cos(angleH) * Math.Sin(angleH)
                s_nt = CompoSection.Dext_BetonCirculaire() / 2 * (1 - Math.Cos(angleH) * 2 / 3)
                'equivalent rectangle
                centroid_b = (s_nc * d - s_nt * e - AcBas * yC - AcRc * yRc - distSAsTen) / (d - e - (AcBas + AcRc) - AsTen)
                MNVRd = MNVRd + (d - e - (AcBas + AcRc) - AsTen) * fccd * (CompoSection.Dext / 2 - centroid_b)
                ' Distance from the fibre at -Dext/2, as in the earlier zones.
                yANP = CompoSection.Dext / 2 + yANP
                Exit Sub
            End If
        End If

        ' Web boundary at the centre line y = 0, where all steel on one side counts.
        yAsTen = 0
        AcBas = CompoSection.Section.Bf * CompoSection.Section.Tf
        AcRc = Math.Pow(r_Weldingline, 2) * (0.8584073464102069) / 2
        ' yRc for the full fillet is fixed from Dext, Tw and r. The constant is used as given.
        yRc = (CompoSection.Dext - CompoSection.Section.Tw) / 2 - 0.22336793894575224 * r_Weldingline
        ' AcTiers is half the web, Hw·Tw/2, the value the strip formula (Tw/2 + y)·Hw gives at y =
        ' 0.
        AcTiers = CompoSection.Section.Hw * CompoSection.Section.Tw / 2

        NiTen = (AcBas * (1 - shear_ratio) + AcRc + AcTiers) * fyd
        CompoSection.Calculer_AsTen_y(yAsTen, y_AsTen, AsTen, distSAsTen, Smax)
        NiTen = NiTen + AsTen * fsd
        ' With y = 0 the half-angle is exactly π/2, so AcHaut is half the concrete disc.
        angleH = Math.PI / 2
        AcHaut = 2 * (angleH / (2 * Math.PI) * Math.PI * (CompoSection.Dext_BetonCirculaire()) ^ 2 / 4 - (CompoSection.Dext_BetonCirculaire()) * Math.Abs(yAsTen) * Math.Sin(angleH) / 4)
        NEdc = NplRdz - NiTen - (AcHaut - AsTen - (AcBas + AcRc + AcTiers)) * fccd

        ' Bracket for the web zone is [-Tw/2, 0].
        If NEd >= NEdc - NiTen Then
            y1bis = -CompoSection.Section.Tw / 2
            y2bis = 0
            yANP = y2bis
            Do While (IsEqual(NEd, 0) AndAlso Not IsEqual(NEdc, NiTen)) OrElse (Not IsEqual(NEd, 0) AndAlso Not IsEqual((NEdc - NiTen) / NEd, 1))
                yANP = (y1bis + y2bis) / 2
                ' The web strip spans -Tw/2 to yANP over height Hw. Like the fillet, it is not
                ' shear reduced.
                AcTiers = (CompoSection.Section.Tw / 2 + yANP) * CompoSection.Section.Hw
                AcBas = 2 * (CompoSection.Section.Bf / 2 + yANP) * CompoSection.Section.Tf
                NiTen = (AcBas * (1 - shear_ratio) + AcTiers + AcRc) * fyd
                CompoSection.Calculer_AsTen_y(yANP, y_AsTen, AsTen, distSAsTen, Smax)
                NiTen = NiTen + AsTen * fsd
                angleH = Math.Acos(Math.Abs(yANP) / (CompoSection.Dext_BetonCirculaire()) * 2)
                AcHaut = 2 * (angleH / (2 * Math.PI) * Math.PI * (CompoSection.Dext_BetonCirculaire()) ^ 2 / 4 - (CompoSection.Dext_BetonCirculaire()) * Math.Abs(yANP) * Math.Sin(angleH) / 4)
                NEdc = NplRdz - NiTen - (AcHaut - AsTen - (AcBas + AcRc + AcTiers)) * fccd

                If NEd >= NEdc - NiTen Then
                    y2bis = yANP
                Else
                    y1bis = yANP
                End If
            Loop

            'MpYY
            MNVRd = AcRc * fyd * (CompoSection.Dext - 2 * yRc)
            yC = (CompoSection.Dext - CompoSection.Section.Bf / 2 + yANP) / 2
            MNVRd = MNVRd + AcBas * fyd * (CompoSection.Dext - 2 * yC) * (1 - shear_ratio)
            ' yH is the distance from the outer fibre to the middle of that web strip, mirroring
            ' yC.
            yH = (CompoSection.Dext - CompoSection.Section.Tw / 2 + yANP) / 2
            MNVRd = MNVRd + AcTiers * fyd * (CompoSection.Dext - 2 * yH)
            'Contribution des aciers
            MNVRd = MNVRd + 2 * Smax * fsd
            'Contribution du beton auto-compresse
            d = angleH * (CompoSection.Dext_BetonCirculaire()) ^ 2 / 4
            s_nc = CompoSection.Dext_BetonCirculaire() / 2 - 2 * (CompoSection.Dext_BetonCirculaire() / 2) / (3 * angleH) * Math.Sin(angleH)
            e = (CompoSection.Dext_BetonCirculaire()) ^ 2 / 4 * Math.Cos(angleH) * Math.Sin(angleH)
            s_nt = CompoSection.Dext_BetonCirculaire() / 2 * (1 - Math.Cos(angleH) * 2 / 3)
            'equivalent rectangle
            centroid_b = (s_nc * d - s_nt * e - AcBas * yC - AcRc * yRc - AcTiers * yH - distSAsTen) / (d - e - (AcBas + AcRc + AcTiers) - AsTen)
            MNVRd = MNVRd + (d - e - (AcBas + AcRc + AcTiers) - AsTen) * fccd * (CompoSection.Dext / 2 - centroid_b)
            ' Distance from the fibre at -Dext/2, as above.
            yANP = CompoSection.Dext / 2 + yANP
            Exit Sub
        End If

        ' From here each test builds NEdc as the sum of rebar, profile and concrete-segment forces
        ' beyond y. NiTen is what NplRdz leaves after NEdc and the concrete outside the segment,
        ' CompoSection.Ac minus the segment. In these blocks a passing test moves y1bis, and yANP
        ' is finally reported as Dext/2 - yANP.
        yAsTen = -CompoSection.Section.Tw / 2
        ' The three outputs land in AsTenWeb (bar area), NiTenWeb (first-moment term for the
        ' centroid) and AcBasWeb (moment term, used as 2·AcBasWeb·fsd).
        CompoSection.Calculer_AsTen_y(yAsTen, y_AsTen, AsTenWeb, NiTenWeb, AcBasWeb)
        NEdc = AsTenWeb * fsd
        AcBas = 2 * CompoSection.Section.Tf * (CompoSection.Section.Bf - CompoSection.Section.Tw) / 2
        AcRc = Math.Pow(r_Weldingline, 2) * (0.8584073464102069) / 2
        NEdc = NEdc + (AcBas * (1 - shear_ratio) + AcRc) * fyd
        angleH = Math.Acos(Math.Abs(yAsTen) / (CompoSection.Dext_BetonCirculaire()) * 2)
        AcHaut = 2 * (angleH / (2 * Math.PI) * Math.PI * (CompoSection.Dext_BetonCirculaire()) ^ 2 / 4 - (CompoSection.Dext_BetonCirculaire()) * Math.Abs(yAsTen) * Math.Sin(angleH) / 4)
        NEdc = NEdc + (AcHaut - AsTenWeb - AcBas - AcRc) * fccd
        ' CompoSection.Ac is used as the total concrete area.
        NiTen = NplRdz - NEdc - (CompoSection.Ac - (AcHaut - AsTenWeb - AcBas - AcRc)) * fccd

        'Web
        If NEd >= NEdc - NiTen Then
            ' Bracket for the web zone again, [-Tw/2, 0], with the reversed update at the test
            ' below.
            y1bis = -CompoSection.Section.Tw / 2
            y2bis = 0
            yANP = y2bis
            Do While (IsEqual(NEd, 0) AndAlso Not IsEqual(NEdc, NiTen)) OrElse (Not IsEqual(NEd, 0) AndAlso Not IsEqual((NEdc - NiTen) / NEd, 1))
                yANP = (y1bis + y2bis) / 2
                CompoSection.Calculer_AsTen_y(yANP, y_AsTen, AsTenWeb, NiTenWeb, AcBasWeb)
                NEdc = AsTenWeb * fsd
                AcTiers = (CompoSection.Section.Tw / 2 + yANP) * CompoSection.Section.Hw
                AcBas = 2 * (CompoSection.Section.Bf / 2 + yANP) * CompoSection.Section.Tf
                NEdc = NEdc + (AcBas * (1 - shear_ratio) + AcRc + AcTiers) * fyd
                angleH = Math.Acos(Math.Abs(yANP) / (CompoSection.Dext_BetonCirculaire()) * 2)
                AcHaut = 2 * (angleH / (2 * Math.PI) * Math.PI * (CompoSection.Dext_BetonCirculaire()) ^ 2 / 4 - (CompoSection.Dext_BetonCirculaire()) * Math.Abs(yANP) * Math.Sin(angleH) / 4)
                NEdc = NEdc + (AcHaut - AsTenWeb - (AcBas + AcRc + AcTiers)) * fccd
                NiTen = NplRdz - NEdc - (CompoSection.Ac - (AcHaut - AsTenWeb - (AcBas + AcRc + AcTiers))) * fccd

                ' A passing test moves y1bis toward the centre here, the opposite of the first
                ' sequence.
                If NEd >= NEdc - NiTen Then
                    y1bis = yANP
                Else
                    y2bis = yANP
                End If
            Loop
            'Mpyy
            MNVRd = AcRc * fyd * (CompoSection.Dext - 2 * yRc)
            ' MNVRd has just been started with the full-fillet term. It uses yRc from the
            ' web-boundary setup, since AcRc stays at its full value in this loop.
            yC = (CompoSection.Dext - CompoSection.Section.Bf / 2 + yANP) / 2
            'Flange
            MNVRd = MNVRd + AcBas * fyd * (CompoSection.Dext - 2 * yC) * (1 - shear_ratio)

            yH = (CompoSection.Dext - CompoSection.Section.Tw / 2 + yANP) / 2
            'web
            MNVRd = MNVRd + AcTiers * fyd * (CompoSection.Dext - 2 * yH)
            'Contribution des aciers
            MNVRd = MNVRd + 2 * AcBasWeb * fsd
            'Contribution du beton auto-compresse
            d = angleH * (CompoSection.Dext_BetonCirculaire()) ^ 2 / 4
            s_nc = CompoSection.Dext_BetonCirculaire() / 2 - 2 * (CompoSection.Dext_BetonCirculaire() / 2) / (3 * angleH) * Math.Sin(angleH)
            e = (CompoSection.Dext_BetonCirculaire()) ^ 2 / 4 * Math.Cos(angleH) * Math.Sin(angleH)
            s_nt = CompoSection.Dext_BetonCirculaire() / 2 * (1 - Math.Cos(angleH) * 2 / 3)
            'equivalent rectangle
            centroid_b = (s_nc * d - s_nt * e - AcBas * yC - AcRc * yRc - AcTiers * yH - NiTenWeb) / (d - e - (AcBas + AcRc + AcTiers) - AsTenWeb)
            MNVRd = MNVRd + (d - e - (AcBas + AcRc + AcTiers) - AsTenWeb) * fccd * (CompoSection.Dext / 2 - centroid_b)
            ' Here the distance is Dext/2 - yANP. Example: Dext 400, yANP -3 gives 203.
            yANP = CompoSection.Dext / 2 - yANP
            Exit Sub
        End If


        'Case III
        If CompoSection.Section.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue Then
            ' Fillet boundary of the second sequence, rolled profiles only. The flange strip is
            ' measured to the fillet toe.
            yAsTen = -CompoSection.Section.Tw / 2 - r_Weldingline 'radius
            AcBas = 2 * (CompoSection.Section.Bf / 2 + yAsTen) * CompoSection.Section.Tf
            NEdc = AcBas * fyd * (1 - shear_ratio)
            CompoSection.Calculer_AsTen_y(yAsTen, y_AsTen, AsTenWeb, NiTenWeb, AcBasWeb)
            NEdc = NEdc + AsTenWeb * fsd
            angleH = Math.Acos(Math.Abs(yAsTen) / (CompoSection.Dext_BetonCirculaire()) * 2)
            AcHaut = 2 * (angleH / (2 * Math.PI) * Math.PI * (CompoSection.Dext_BetonCirculaire()) ^ 2 / 4 - (CompoSection.Dext_BetonCirculaire()) * Math.Abs(yAsTen) * Math.Sin(angleH) / 4)
            NEdc = NEdc + (AcHaut - AsTenWeb - AcBas) * fccd
            ' The same remainder construction as at the web boundary, with only flanges and rebars
            ' as steel beyond y.
            NiTen = NplRdz - NEdc - (CompoSection.Ac - (AcHaut - AsTenWeb - AcBas)) * fccd

            If NEd >= NEdc - NiTen Then
                y1bis = -CompoSection.Section.Tw / 2 - r_Weldingline
                y2bis = -CompoSection.Section.Tw / 2
                yANP = y2bis
                Do While (IsEqual(NEd, 0) AndAlso Not IsEqual(NEdc, NiTen)) OrElse (Not IsEqual(NEd, 0) AndAlso Not IsEqual((NEdc - NiTen) / NEd, 1))
                    yANP = (y1bis + y2bis) / 2
                    ' Same alfa/AcRc mapping as in the first fillet loop: 0 at the fillet toe, π/2
                    ' at the web face.
                    alfa = Math.Asin((CompoSection.Section.Tw / 2 + r_Weldingline + yANP) / r_Weldingline)
                    AcRc = 2 * Math.Pow(r_Weldingline, 2) * (Math.Sin(alfa) - (0.5) * Math.Sin(alfa) * Math.Cos(alfa) - (0.5) * alfa)
                    AcBas = 2 * (CompoSection.Section.Bf / 2 + yANP) * CompoSection.Section.Tf
                    NEdc = (AcBas * (1 - shear_ratio) + AcRc) * fyd
                    CompoSection.Calculer_AsTen_y(yANP, y_AsTen, AsTenWeb, NiTenWeb, AcBasWeb)
                    NEdc = NEdc + AsTenWeb * fsd
                    angleH = Math.Acos(Math.Abs(yANP) / (CompoSection.Dext_BetonCirculaire()) * 2)
                    AcHaut = 2 * (angleH / (2 * Math.PI) * Math.PI * (CompoSection.Dext_BetonCirculaire()) ^ 2 / 4 - (CompoSection.Dext_BetonCirculaire()) * Math.Abs(yANP) * Math.Sin(angleH) / 4)
                    NEdc = NEdc + (AcHaut - AsTenWeb - (AcBas + AcRc)) * fccd
                    NiTen = NplRdz - NEdc - (CompoSection.Ac - (AcHaut - AsTenWeb - (AcBas + AcRc))) * fccd

                    If NEd >= NEdc - NiTen Then
                        y1bis = yANP 'radius
                    Else
                        y2bis = yANP 'web
                    End If
                Loop

                ' Partial-fillet centroid from the last alfa, as in the first sequence.
                yRc = (CompoSection.Dext - CompoSection.Section.Tw) / 2 - r_Weldingline + 2 * (0.3333 * Math.Pow(r_Weldingline, 3) * (((3 / 2) - Math.Cos(alfa)) * Math.Pow(Math.Sin(alfa), 2) + Math.Cos(alfa) - 1)) / AcRc
                MNVRd = AcRc * fyd * (CompoSection.Dext - 2 * yRc)
                yC = (CompoSection.Dext - CompoSection.Section.Bf / 2 + yANP) / 2
                MNVRd = MNVRd + AcBas * fyd * (CompoSection.Dext - 2 * yC) * (1 - shear_ratio)
                'Contribution des aciers
                MNVRd = MNVRd + 2 * AcBasWeb * fsd
                'Contribution du beton auto-compresse
                d = angleH * (CompoSection.Dext_BetonCirculaire()) ^ 2 / 4
                s_nc = CompoSection.Dext_BetonCirculaire() / 2 - 2 * (CompoSection.Dext_BetonCirculaire() / 2) / (3 * angleH) * Math.Sin(angleH)
                e = (CompoSection.Dext_BetonCirculaire()) ^ 2 / 4 * Math.Cos(angleH) * Math.Sin(angleH)
                s_nt = CompoSection.Dext_BetonCirculaire() / 2 * (1 - Math.Cos(angleH) * 2 / 3)
                'equivalent rectangle
                centroid_b = (s_nc * d - s_nt * e - AcBas * yC - AcRc * yRc - NiTenWeb) / (d - e - (AcBas + AcRc) - AsTenWeb)
                MNVRd = MNVRd + (d - e - (AcBas + AcRc) - AsTenWeb) * fccd * (CompoSection.Dext / 2 - centroid_b)
                ' Reported as Dext/2 - yANP, consistent with the rest of this sequence.
                yANP = CompoSection.Dext / 2 - yANP
                Exit Sub
            End If
        End If
        'FIN ROLLED SECTION

        yAsTen = -CompoSection.Section.Bf / 2
        ' Flange-tip boundary of the second sequence. Only rebars and the concrete segment beyond
        ' -Bf/2 are counted.
        CompoSection.Calculer_AsTen_y(yAsTen, y_AsTen, AsTenWeb, NiTenWeb, AcBasWeb)
        NEdc = AsTenWeb * fsd
        angleH = Math.Acos(Math.Abs(yAsTen) / (CompoSection.Dext_BetonCirculaire()) * 2)
        AcHaut = 2 * (angleH / (2 * Math.PI) * Math.PI * (CompoSection.Dext_BetonCirculaire()) ^ 2 / 4 - (CompoSection.Dext_BetonCirculaire()) * Math.Abs(yAsTen) * Math.Sin(angleH) / 4)
        NEdc = NEdc + (AcHaut - AsTenWeb) * fccd
        NiTen = NplRdz - NEdc - (CompoSection.Ac - (AcHaut - AsTenWeb)) * fccd

        If NEd >= NEdc - NiTen Then
            ' Bracket for the flange zone is [-Bf/2, -Tw/2 - r]. For welded profiles r is 0, so
            ' the inner bound is the web face.
            y1bis = -CompoSection.Section.Bf / 2
            y2bis = -CompoSection.Section.Tw / 2 - r_Weldingline
            yANP = y2bis
            Do While (IsEqual(NEd, 0) AndAlso Not IsEqual(NEdc, NiTen)) OrElse (Not IsEqual(NEd, 0) AndAlso Not IsEqual((NEdc - NiTen) / NEd, 1))
                yANP = (y1bis + y2bis) / 2
                AcBas = 2 * (CompoSection.Section.Bf / 2 + yANP) * CompoSection.Section.Tf
                NEdc = AcBas * fyd * (1 - shear_ratio)
                CompoSection.Calculer_AsTen_y(yANP, y_AsTen, AsTenWeb, NiTenWeb, AcBasWeb)
                NEdc = NEdc + AsTenWeb * fsd
                angleH = Math.Acos(Math.Abs(yANP) / (CompoSection.Dext_BetonCirculaire()) * 2)
                AcHaut = 2 * (angleH / (2 * Math.PI) * Math.PI * (CompoSection.Dext_BetonCirculaire()) ^ 2 / 4 - (CompoSection.Dext_BetonCirculaire()) * Math.Abs(yANP) * Math.Sin(angleH) / 4)
                NEdc = NEdc + (AcHaut - AsTenWeb - AcBas) * fccd
                NiTen = NplRdz - NEdc - (CompoSection.Ac - (AcHaut - AsTenWeb - AcBas)) * fccd
                If NEd >= NEdc - NiTen Then
                    y1bis = yANP
                Else
                    y2bis = yANP
                End If
            Loop

            'MpyY
            yC = (CompoSection.Dext - CompoSection.Section.Bf / 2 + yANP) / 2
            ' Flange strip moment uses the same yC convention; AcBas carries the shear reduction.
            MNVRd = AcBas * fyd * (CompoSection.Dext - 2 * yC) * (1 - shear_ratio)
            'Contribution des aciers
            MNVRd = MNVRd + 2 * AcBasWeb * fsd
            'Contribution du beton auto-compresse
            d = angleH * (CompoSection.Dext_BetonCirculaire()) ^ 2 / 4
            s_nc = CompoSection.Dext_BetonCirculaire() / 2 - 2 * (CompoSection.Dext_BetonCirculaire() / 2) / (3 * angleH) * Math.Sin(angleH)
            e = (CompoSection.Dext_BetonCirculaire()) ^ 2 / 4 * Math.Cos(angleH) * Math.Sin(angleH)
            s_nt = CompoSection.Dext_BetonCirculaire() / 2 * (1 - Math.Cos(angleH) * 2 / 3)
            'equivalent rectangle
            centroid_b = (s_nc * d - s_nt * e - AcBas * yC - NiTenWeb) / (d - e - AcBas - AsTenWeb)
            MNVRd = MNVRd + (d - e - AcBas - AsTenWeb) * fccd * (CompoSection.Dext / 2 - centroid_b)
            ' Distance reported as Dext/2 - yANP.
            yANP = CompoSection.Dext / 2 - yANP
            Exit Sub
        End If

        'Case V
        'Neutral axis below the bottom line
        NEdc = 0
        ' Last case, with NEdc = 0. The test reduces to NEd ≥ Ac·fccd - NplRdz, and bisection runs
        ' over the rebar-only zone [-Dext/2, -Bf/2].
        NiTen = NplRdz - NEdc - (CompoSection.Ac * fccd)
        If NEd >= NEdc - NiTen Then
            y1bis = -CompoSection.Dext / 2
            y2bis = -CompoSection.Section.Bf / 2
            yANP = y2bis
            Do While (IsEqual(NEd, 0) AndAlso Not IsEqual(NEdc, NiTen)) OrElse (Not IsEqual(NEd, 0) AndAlso Not IsEqual((NEdc - NiTen) / NEd, 1))
                yANP = (y1bis + y2bis) / 2
                CompoSection.Calculer_AsTen_y(yANP, y_AsTen, AsTenWeb, NiTenWeb, AcBasWeb)
                NEdc = AsTenWeb * fsd
                angleH = Math.Acos(Math.Abs(yANP) / (CompoSection.Dext_BetonCirculaire()) * 2)
                AcHaut = 2 * (angleH / (2 * Math.PI) * Math.PI * (CompoSection.Dext_BetonCirculaire()) ^ 2 / 4 - (CompoSection.Dext_BetonCirculaire()) * Math.Abs(yANP) * Math.Sin(angleH) / 4)
                NEdc = NEdc + (AcHaut - AsTenWeb) * fccd
                NiTen = NplRdz - NEdc - (CompoSection.Ac - (AcHaut - AsTenWeb)) * fccd

                ' A passing test moves y1bis, as elsewhere in this sequence.
                If NEd >= NEdc - NiTen Then
                    y1bis = yANP
                Else
                    y2bis = yANP
                End If
            Loop
            'MpyY = 0
            'Contribution des aciers
            MNVRd = 2 * AcBasWeb * fsd
            'Contribution du beton auto-compresse
            d = angleH * (CompoSection.Dext_BetonCirculaire()) ^ 2 / 4
            ' No profile steel lies in this zone, so the moment is only the rebar term plus the
            ' concrete segment.
            s_nc = CompoSection.Dext_BetonCirculaire() / 2 - 2 * (CompoSection.Dext_BetonCirculaire() / 2) / (3 * angleH) * Math.Sin(angleH)
            e = (CompoSection.Dext_BetonCirculaire()) ^ 2 / 4 * Math.Cos(angleH) * Math.Sin(angleH)
            s_nt = CompoSection.Dext_BetonCirculaire() / 2 * (1 - Math.Cos(angleH) * 2 / 3)
            'equivalent rectangle
            centroid_b = (s_nc * d - s_nt * e - NiTenWeb) / (d - e - AsTenWeb)
            ' The concrete arm is measured with Dext, while the segment geometry uses
            ' Dext_BetonCirculaire.
            MNVRd = MNVRd + (d - e - AsTenWeb) * fccd * (CompoSection.Dext / 2 - centroid_b)
            ' Same Dext/2 - yANP convention as the other second-sequence cases.
            yANP = CompoSection.Dext / 2 - yANP
            Exit Sub
        End If
    End Sub

#End Region

#Region "Enum"

    ''' <summary>
    ''' Integer codes identifying the resistance checks, ordered from axial and shear through
    ''' combined moments to the buckling variants prefixed b.
    ''' </summary>
    Public Enum Enum_Criteres As Integer
        N = 0
        Vz = 1
        Vy = 2
        MyN = 3
        MzN = 4
        MyMzN = 5
        by = 6
        bz = 7
        bMyN = 8
        bMzN = 9
        bMyMzN = 10
    End Enum

    ''' <summary>
    ''' Integer codes 0 to 20 for the partial-factor categories, one per resistance or stability
    ''' check.
    ''' </summary>
    Private Enum Enum_Gamma As Integer
        N = 0
        Vz = 1
        Vy = 2
        Myy = 3
        Mzz = 4
        MyN = 5
        MzN = 6
        MyMzN = 7
        MyV = 8
        MzV = 9
        MyNV = 10
        MzNV = 11
        MyMzNV = 12
        Vb = 13
        MNVb = 14
        by = 15
        bz = 16
        LT = 17
        bMN1 = 18
        bMN2 = 19
        op = 20
    End Enum

#End Region

End Module
