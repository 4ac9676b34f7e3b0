Partial Module Mod_Calculation

    ''' <summary>
    ''' GammaM divides only the structural steel strength, while bars and concrete use the factors
    ''' from MyMember.Gamma. yANP and MzNVRd are written before they are ever read, so any values
    ''' passed in are ignored.
    ''' </summary>
    Sub PartiallyEncasedSection_MzNVRd(ByVal MyMember As cls_Member, ByVal GammaM As Double, ByVal NEd As Double, ByVal VyEd As Double, ByRef yANP As Double, ByRef MzNVRd As Double)

        Dim i As Integer
        Dim j As Integer

        Dim fyk As Double
        Dim fsk As Double
        Dim fck As Double
        Dim gammac As Double
        Dim gammas As Double

        Dim fcd As Double
        Dim fyd As Double
        Dim fsd As Double

        Dim p As Double
        Dim NDs1 As Double
        Dim NDs2 As Double
        Dim NRd1 As Double
        Dim NRd2 As Double
        Dim NRd03 As Double
        Dim ABet1 As Double
        Dim dBet As Double

        Dim A As Double
        Dim Ac As Double
        Dim NplRd As Double
        Dim ro As Double

        Dim cc2 As Double
        Dim y1 As Double
        Dim MzNVRd1 As Double
        Dim nd As Double

        ' All geometry and bar data below are read from this cls_CompositeSection built from the
        ' member's composite section.
        Dim MyCS As New cls_CompositeSection(MyMember.CompositeSection)

        Dim d As Double
        Dim V0Rd As Double
        Dim MzNVRd2 As Double
        Dim MzNVRd3 As Double
        Dim Zf As Double

        ' The steel yield strength comes from LimiteFy, using the steel standard and the thicker
        ' of flange and web.
        fyk = MyCS.Section.LimiteFy(MyMember.ECFactors.SteelStandard, Math.Max(MyCS.Section.Tf, MyCS.Section.Tw))
        fsk = MyCS.fsk
        gammas = MyMember.Gamma.Gammas
        fck = MyCS.fck
        gammac = MyMember.Gamma.Gammac

        ' A negative axial force is not handled: both outputs are set to -1 as a flag for the
        ' caller. Zero and positive forces continue with both outputs reset to 0, and MzNVRd keeps
        ' that 0 unless a later branch assigns it and exits.
        If NEd < 0 Then
            yANP = -1
            MzNVRd = -1
            Exit Sub
        Else
            yANP = 0
            MzNVRd = 0
        End If

        ' Design strengths: concrete applies the 0.85 factor to fck before dividing by gammac,
        ' structural steel uses the GammaM argument, and bars use gammas.
        fcd = 0.85 * fck / gammac
        fyd = fyk / GammaM
        fsd = fsk / gammas

        A = MyCS.Section.Area
        Ac = MyCS.TrueAs

        ' This is the shear resistance of the two flanges, each Bf by Tf at fyd divided by the
        ' square root of 3. It is the reference value for the shear reduction that follows.
        V0Rd = 2 * MyCS.Section.Bf * MyCS.Section.Tf * fyd / Math.Sqrt(3)

        ' ro reduces the flange steel only, entering every flange term as (1 - ro) * fyd. Up to
        ' half of V0Rd there is no reduction. Between half and all of V0Rd it rises as a square,
        ' e.g. |VyEd| = 0.75 * V0Rd gives (1.5 - 1)^2 = 0.25. Above V0Rd the flanges carry no
        ' stress.
        If Math.Abs(VyEd) <= 0.5 * V0Rd Then
            ro = 0
        ElseIf Math.Abs(VyEd) <= V0Rd Then
            ro = ((2 * Math.Abs(VyEd) / V0Rd) - 1) ^ 2
        Else
            ro = 1
        End If


        ' An axial force above the plastic resistance of the whole section leaves no moment
        ' capacity, so both outputs are 0.
        NplRd = MyCS.NplRd(MyMember, GammaM)

        If Math.Abs(NEd) > NplRd Then
            yANP = 0
            MzNVRd = 0
            Exit Sub
        End If


        'analyse du plastique plein
        If MyCS.Section.Bf < MyCS.b Then
            Zf = 2 * (MyCS.Section.Bf - MyCS.Section.Bf) / 2 * MyCS.Section.Tf * (1 - ro) * fyd

            NRd03 = NplRd - Zf
            If NEd >= NRd03 - Zf Then
                ' Moving the axis by dy turns a strip dy of both flanges from compression to
                ' tension, which changes the net force by 4 * Tf * (1 - ro) * fyd * dy. The
                ' distance yANP therefore follows from the surplus NplRd - NEd.
                yANP = (NplRd - NEd) / (4 * MyCS.Section.Tf * (1 - ro) * fyd)
                ' With two flange strips of width yANP in tension and the rest in compression, the
                ' moment about Bf/2 is 2 * Tf * yANP * (Bf - yANP) * (1 - ro) * fyd. For example,
                ' Bf = 200 and yANP = 50 give the width product 50 * 150 = 7500.
                MzNVRd = 2 * MyCS.Section.Tf * yANP * (1 - ro) * fyd * (MyCS.Section.Bf - yANP)
                Exit Sub
            End If
        End If


        'analyse des barres longitudinales
        For j = 1 To CInt(MyCS.nbBars / 2)

            ' p is the side of a square with the same area as one bar, since p^2 = PI * D^2 / 4.
            ' Bars are treated as square bands of width p, so an axis crossing a band can be
            ' handled linearly.
            p = Math.Sqrt(Math.PI) * MyCS.TrueLongDiameter / 2
            ' The trial axis position is the low-y edge of band j. Only bands in the first half of
            ' the bar list are tried here; the rest are tried after the web.
            y1 = MyCS.y0(j - 1) - p / 2

            ' Bands whose low-y edge is at or beyond the fillet start (Bf/2 - Tw/2 - Rc) are
            ' skipped, because the web zone is handled after this loop.
            If y1 < MyCS.Section.Bf / 2 - MyCS.Section.Tw / 2 - MyCS.Section.Rc Then

                NDs1 = 0
                NDs2 = 0
                ' With the axis at y1, bars with a lower index than j go into NDs2 on the tension
                ' side, and band j plus all later bars go into NDs1 on the compression side. This
                ' split by index matches a split by position only when y0 increases with the
                ' index.
                For i = 1 To MyCS.nbBars
                    If i < j Then
                        NDs2 = NDs2 + MyCS.Ny(i - 1) * Math.PI * MyCS.TrueLongDiameter ^ 2 / 4
                    Else
                        NDs1 = NDs1 + MyCS.Ny(i - 1) * Math.PI * MyCS.TrueLongDiameter ^ 2 / 4
                    End If
                Next


                'Calcul de Nrd1 et Nrd2
                NRd1 = NDs1 * fsd
                NRd2 = NDs2 * fsd
                ' The tension side gets both flange strips from 0 to y1. The compression side gets
                ' the rest of both flanges, both fillets and the full web height at fyd, with the
                ' web not reduced by ro.
                NRd2 = NRd2 + 2 * y1 * MyCS.Section.Tf * (1 - ro) * fyd
                NRd1 = NRd1 + 2 * (MyCS.Section.Bf - y1) * MyCS.Section.Tf * (1 - ro) * fyd
                NRd1 = NRd1 + 0.8584073464102069 * MyCS.Section.Rc ^ 2 * fyd
                NRd1 = NRd1 + (MyCS.Section.Ht - 2 * MyCS.Section.Tf) * MyCS.Section.Tw * fyd

                ' The compressed concrete runs from y1 to Bf less the web thickness, over the
                ' clear height Ht - 2 * Tf. The fillet area and the bar area already counted at
                ' fsd are then subtracted from it.
                ABet1 = (MyCS.Section.Bf / 2 + MyCS.Section.Bf / 2 - y1 - MyCS.Section.Tw) * (MyCS.Section.Ht - 2 * MyCS.Section.Tf) - 0.8584073464102069 * MyCS.Section.Rc ^ 2
                ABet1 = ABet1 - NDs1
                NRd1 = NRd1 + ABet1 * fcd

                ' NRd1 - NRd2 is the net force the section carries with the axis at y1. If NEd
                ' reaches it, the axis lies in the concrete-only zone just below y1.
                If NEd >= NRd1 - NRd2 Then

                    ' Moving the axis down by dy adds a compressed concrete strip of the clear
                    ' height and flips two flange strips, which gives the denominator. A surplus
                    ' of 0 puts yANP exactly at y1.
                    yANP = y1 - (NEd + NRd2 - NRd1) / ((MyCS.Section.Ht - 2 * MyCS.Section.Tf) * fcd + 4 * MyCS.Section.Tf * (1 - ro) * fyd)

                Else

                    ' Here band j straddles the fillet start. Only the part of the band below the
                    ' fillet start is moved across, and the axis is then looked for inside the
                    ' band, up to the fillet start.
                    If Math.Abs(MyCS.Section.Bf / 2 - MyCS.Section.Tw / 2 - MyCS.Section.Rc - MyCS.y0(j - 1)) < p / 2 Then

                        ' Each moved steel item leaves NRd1 and enters NRd2 at the same stress, so
                        ' it changes the net value by twice its force. Moved concrete only drops
                        ' out of NRd1.
                        NRd1 = NRd1 - 2 * (MyCS.Section.Bf / 2 - MyCS.Section.Tw / 2 - MyCS.Section.Rc - y1) * MyCS.Section.Tf * (1 - ro) * fyd
                        NRd2 = NRd2 + 2 * (MyCS.Section.Bf / 2 - MyCS.Section.Tw / 2 - MyCS.Section.Rc - y1) * MyCS.Section.Tf * (1 - ro) * fyd
                        NRd1 = NRd1 - MyCS.Ny(j - 1) * p * (MyCS.Section.Bf / 2 - MyCS.Section.Tw / 2 - MyCS.Section.Rc - y1) * fsd
                        NRd2 = NRd2 + MyCS.Ny(j - 1) * p * (MyCS.Section.Bf / 2 - MyCS.Section.Tw / 2 - MyCS.Section.Rc - y1) * fsd
                        NRd1 = NRd1 - (MyCS.Section.Bf / 2 - MyCS.Section.Tw / 2 - MyCS.Section.Rc - y1) * (MyCS.Section.Ht - 2 * MyCS.Section.Tf - MyCS.Ny(j - 1) * p) * fcd

                        If NEd >= NRd1 - NRd2 Then
                            ' The axis is solved downward from the fillet start. The denominator
                            ' adds 2 * Ny(j - 1) * p * fsd because the bar steel in the band also
                            ' changes side.
                            yANP = MyCS.Section.Bf / 2 - MyCS.Section.Tw / 2 - MyCS.Section.Rc - (NEd + NRd2 - NRd1) / ((MyCS.Section.Ht - 2 * MyCS.Section.Tf - MyCS.Ny(j - 1) * p) * fcd + 4 * MyCS.Section.Tf * (1 - ro) * fyd + 2 * MyCS.Ny(j - 1) * p * fsd)
                        End If

                    Else

                        ' Here band j lies wholly below the fillet start. The full width p of
                        ' flanges, bar steel and remaining concrete is moved, giving the net force
                        ' with the axis at the band's high-y edge y1 + p.
                        NRd1 = NRd1 - 2 * p * MyCS.Section.Tf * (1 - ro) * fyd
                        NRd2 = NRd2 + 2 * p * MyCS.Section.Tf * (1 - ro) * fyd
                        NRd1 = NRd1 - MyCS.Ny(j - 1) * p ^ 2 * fsd
                        NRd2 = NRd2 + MyCS.Ny(j - 1) * p ^ 2 * fsd
                        NRd1 = NRd1 - p * (MyCS.Section.Ht - 2 * MyCS.Section.Tf - MyCS.Ny(j - 1) * p) * fcd

                        If NEd >= NRd1 - NRd2 Then

                            ' The axis lies inside band j and is measured back from y1 + p.
                            yANP = y1 + p - (NEd + NRd2 - NRd1) / ((MyCS.Section.Ht - 2 * MyCS.Section.Tf - MyCS.Ny(j - 1) * p) * fcd + 4 * MyCS.Section.Tf * (1 - ro) * fyd + 2 * MyCS.Ny(j - 1) * p * fsd)

                        Else

                            ' The gap from the last first-half band to the fillet start is tried
                            ' only after that last band. For earlier bands, the same gap is
                            ' covered by the next iteration's concrete zone.
                            If j = MyCS.nbBars / 2 Then
                                NRd1 = NRd1 - 2 * (MyCS.Section.Bf / 2 - MyCS.Section.Tw / 2 - MyCS.Section.Rc - (y1 + p)) * MyCS.Section.Tf * (1 - ro) * fyd
                                NRd2 = NRd2 + 2 * (MyCS.Section.Bf / 2 - MyCS.Section.Tw / 2 - MyCS.Section.Rc - (y1 + p)) * MyCS.Section.Tf * (1 - ro) * fyd
                                NRd1 = NRd1 - (MyCS.Section.Bf / 2 - MyCS.Section.Tw / 2 - MyCS.Section.Rc - (y1 + p)) * (MyCS.Section.Ht - 2 * MyCS.Section.Tf) * fcd
                                If NEd >= NRd1 - NRd2 Then
                                    yANP = MyCS.Section.Bf / 2 - MyCS.Section.Tw / 2 - MyCS.Section.Rc - (NEd + NRd2 - NRd1) / ((MyCS.Section.Ht - 2 * MyCS.Section.Tf) * fcd + 4 * MyCS.Section.Tf * (1 - ro) * fyd)
                                End If
                            End If
                        End If

                    End If

                End If

                ' yANP stays 0 from the reset until some branch above assigns it, so a positive
                ' value means the axis was found. The moment is then taken about Bf/2 and the
                ' method ends.
                If yANP > 0 Then

                    MzNVRd = 0
                    ' Flange term: Bf^2/4 - (Bf - 2*yANP)^2/4 equals yANP * (Bf - yANP), the same
                    ' form as in the flange-only case.
                    MzNVRd = MzNVRd + 2 * (MyCS.Section.Bf ^ 2 / 4 - (MyCS.Section.Bf - 2 * yANP) ^ 2 / 4) * MyCS.Section.Tf * (1 - ro) * fyd
                    ' This adds the full concrete block on one side of the web, at lever (Bf +
                    ' Tw)/4. The next line removes the part between yANP and the web face, whose
                    ' lever is Bf/4 + Tw/4 - yANP/2.
                    MzNVRd = MzNVRd + (MyCS.Section.Bf / 2 - MyCS.Section.Tw / 2) * (MyCS.Section.Ht - 2 * MyCS.Section.Tf) * fcd * (MyCS.Section.Bf / 4 + MyCS.Section.Tw / 4)
                    MzNVRd = MzNVRd - (MyCS.Section.Bf / 2 - MyCS.Section.Tw / 2 - yANP) * (MyCS.Section.Ht - 2 * MyCS.Section.Tf) * fcd * (MyCS.Section.Bf / 4 + MyCS.Section.Tw / 4 - yANP / 2)

                    For i = 1 To MyCS.nbBars
                        p = 0.5 * Math.Sqrt(Math.PI) * MyCS.TrueLongDiameter
                        ' A band cut by the axis is split in two. The part above yANP counts at
                        ' fsd - fcd, because it replaces concrete already counted; the part below
                        ' counts at fsd. Each part has its own centroid lever from Bf/2.
                        If Math.Abs(yANP - MyCS.y0(i - 1)) < p / 2 Then
                            MzNVRd = MzNVRd + MyCS.Ny(i - 1) * p * (MyCS.y0(i - 1) + p / 2 - yANP) * ((MyCS.y0(i - 1) + p / 2 + yANP) / 2 - MyCS.Section.Bf / 2) * (fsd - fcd)
                            MzNVRd = MzNVRd - MyCS.Ny(i - 1) * p * (yANP - (MyCS.y0(i - 1) - p / 2)) * ((MyCS.y0(i - 1) - p / 2 + yANP) / 2 - MyCS.Section.Bf / 2) * fsd
                        Else
                            ' Whole bars use the round bar area and the lever y0 - Bf/2. Bars
                            ' below the axis are subtracted as tension forces, with the lever
                            ' carrying its own sign.
                            If MyCS.y0(i - 1) > yANP Then
                                MzNVRd = MzNVRd + MyCS.Ny(i - 1) * (Math.PI * MyCS.TrueLongDiameter ^ 2 / 4) * (MyCS.y0(i - 1) - MyCS.Section.Bf / 2) * (fsd - fcd)
                            Else
                                MzNVRd = MzNVRd - MyCS.Ny(i - 1) * (Math.PI * MyCS.TrueLongDiameter ^ 2 / 4) * (MyCS.y0(i - 1) - MyCS.Section.Bf / 2) * fsd
                            End If
                        End If
                    Next
                    Exit Sub

                End If

            End If

        Next

        'analyse du supplement de resistance de la barre par les deux semi-semelles,l intrados des ailes et l ame

        NRd2 = 2 * (MyCS.Section.Bf / 2 - MyCS.Section.Tw / 2) * MyCS.Section.Tf * (1 - ro) * fyd
        ' The axis is placed at the low-y web face Bf/2 - Tw/2. The flanges split there, each side
        ' gets one fillet share, and the web plus the concrete on the high-y side are in
        ' compression.
        NRd1 = 2 * (MyCS.Section.Bf / 2 + MyCS.Section.Tw / 2) * MyCS.Section.Tf * (1 - ro) * fyd

        NRd2 = NRd2 + 0.42920367320510344 * MyCS.Section.Rc ^ 2 * fyd
        NRd1 = NRd1 + 0.42920367320510344 * MyCS.Section.Rc ^ 2 * fyd

        NRd1 = NRd1 + (MyCS.Section.Ht - 2 * MyCS.Section.Tf) * MyCS.Section.Tw * fyd
        NRd1 = NRd1 + ((MyCS.Section.Bf / 2 - MyCS.Section.Tw / 2) * (MyCS.Section.Ht - 2 * MyCS.Section.Tf) - 0.42920367320510344 * MyCS.Section.Rc ^ 2) * fcd

        For j = 1 To MyCS.nbBars
            p = Math.Sqrt(Math.PI) * MyCS.TrueLongDiameter / 2
            ' Bands lying wholly above the web face count on the compression side; all other bars
            ' count on the tension side at fsd.
            If MyCS.y0(j - 1) - p / 2 > MyCS.Section.Bf / 2 - MyCS.Section.Tw / 2 Then
                NRd1 = NRd1 + MyCS.Ny(j - 1) * p ^ 2 * (fsd - fcd)
            Else
                NRd2 = NRd2 + MyCS.Ny(j - 1) * p ^ 2 * fsd
            End If
        Next

        ' If NEd reaches the net force at the web face, the axis lies between the fillet start d
        ' and the web face dBet.
        If NEd >= NRd1 - NRd2 Then

            dBet = MyCS.Section.Bf / 2 - MyCS.Section.Tw / 2
            nd = NRd1 - NRd2
            MzNVRd2 = 0
            MzNVRd2 = MzNVRd2 + 2 * (MyCS.Section.Bf ^ 2 / 4 - (MyCS.Section.Bf - 2 * dBet) ^ 2 / 4) * MyCS.Section.Tf * (1 - ro) * fyd
            MzNVRd2 = MzNVRd2 + (MyCS.Section.Bf / 2 - MyCS.Section.Tw / 2) * (MyCS.Section.Ht - 2 * MyCS.Section.Tf) * fcd * (MyCS.Section.Bf / 4 + MyCS.Section.Tw / 4)
            ' This removes the moment of the concrete displaced by one fillet, using the same
            ' fixed coefficients as the force sums.
            MzNVRd2 = MzNVRd2 - 0.42920367320510344 * MyCS.Section.Rc ^ 2 * (MyCS.Section.Tw / 2 + 0.223368 * MyCS.Section.Rc) * fcd

            For i = 1 To MyCS.nbBars
                p = 0.5 * Math.Sqrt(Math.PI) * MyCS.TrueLongDiameter
                If MyCS.y0(i - 1) > dBet Then
                    MzNVRd2 = MzNVRd2 + MyCS.Ny(i - 1) * (Math.PI * MyCS.TrueLongDiameter ^ 2 / 4) * (MyCS.y0(i - 1) - MyCS.Section.Bf / 2) * (fsd - fcd)
                Else
                    MzNVRd2 = MzNVRd2 - MyCS.Ny(i - 1) * (Math.PI * MyCS.TrueLongDiameter ^ 2 / 4) * (MyCS.y0(i - 1) - MyCS.Section.Bf / 2) * fsd
                End If

            Next

            ' The second bracket point is the fillet start, d = dBet - Rc. Moving the axis there
            ' flips a flange strip of width Rc on both flanges, the fillet, and a concrete block
            ' Rc wide.
            d = dBet - MyCS.Section.Rc
            NRd1 = NRd1 + 2 * MyCS.Section.Tf * MyCS.Section.Rc * (1 - ro) * fyd
            NRd1 = NRd1 + 0.42920367320510344 * MyCS.Section.Rc ^ 2 * fyd

            NRd2 = NRd2 - 2 * MyCS.Section.Tf * MyCS.Section.Rc * (1 - ro) * fyd
            NRd2 = NRd2 - 0.42920367320510344 * MyCS.Section.Rc ^ 2 * fyd

            NRd1 = NRd1 + ((MyCS.Section.Ht - 2 * MyCS.Section.Tf) * MyCS.Section.Rc - 0.42920367320510344 * MyCS.Section.Rc ^ 2) * fcd

            'lames ajoutés à droit du congé, du coté intrado.
            For j = 1 To CInt(MyCS.nbBars / 2)
                p = 0.5 * Math.Sqrt(Math.PI) * MyCS.TrueLongDiameter
                ' Bars of the first half that reach past d are moved to compression by the part
                ' lying above d.
                If MyCS.y0(j - 1) + 0.5 * p > d Then

                    If MyCS.y0(j - 1) - 0.5 * p > d Then
                        NRd1 = NRd1 + MyCS.Ny(j - 1) * p ^ 2 * (fsd - fcd)
                        NRd2 = NRd2 - MyCS.Ny(j - 1) * p ^ 2 * fsd
                    Else
                        NRd1 = NRd1 + MyCS.Ny(j - 1) * p * (MyCS.y0(j - 1) + 0.5 * p - (MyCS.Section.Bf / 2 - MyCS.Section.Tw / 2 - MyCS.Section.Rc)) * (fsd - fcd)
                        NRd2 = NRd2 - MyCS.Ny(j - 1) * p * (MyCS.y0(j - 1) + 0.5 * p - (MyCS.Section.Bf / 2 - MyCS.Section.Tw / 2 - MyCS.Section.Rc)) * fsd
                    End If
                End If

            Next

            ' ABet1 is reused here to hold the net force at d.
            ABet1 = NRd1 - NRd2

            MzNVRd3 = 0
            MzNVRd3 = MzNVRd3 + 2 * (MyCS.Section.Bf ^ 2 / 4 - (MyCS.Section.Bf - 2 * d) ^ 2 / 4) * MyCS.Section.Tf * (1 - ro) * fyd
            MzNVRd3 = MzNVRd3 + (MyCS.Section.Bf / 2 - MyCS.Section.Tw / 2) * (MyCS.Section.Ht - 2 * MyCS.Section.Tf) * fcd * (MyCS.Section.Bf / 4 + MyCS.Section.Tw / 4)
            MzNVRd3 = MzNVRd3 - MyCS.Section.Rc * (MyCS.Section.Ht - 2 * MyCS.Section.Tf) * fcd * (MyCS.Section.Rc / 2 + MyCS.Section.Tw / 2)

            For i = 1 To MyCS.nbBars
                p = 0.5 * Math.Sqrt(Math.PI) * MyCS.TrueLongDiameter
                If Math.Abs(d - MyCS.y0(i - 1)) < p / 2 Then
                    MzNVRd3 = MzNVRd3 + MyCS.Ny(i - 1) * p * (MyCS.y0(i - 1) + p / 2 - d) * ((MyCS.y0(i - 1) + p / 2 + d) / 2 - MyCS.Section.Bf / 2) * (fsd - fcd)
                    MzNVRd3 = MzNVRd3 - MyCS.Ny(i - 1) * p * (d - (MyCS.y0(i - 1) - p / 2)) * ((MyCS.y0(i - 1) - p / 2 + d) / 2 - MyCS.Section.Bf / 2) * fsd
                Else
                    If MyCS.y0(i - 1) > d Then
                        MzNVRd3 = MzNVRd3 + MyCS.Ny(i - 1) * (Math.PI * MyCS.TrueLongDiameter ^ 2 / 4) * (MyCS.y0(i - 1) - MyCS.Section.Bf / 2) * (fsd - fcd)
                    Else
                        MzNVRd3 = MzNVRd3 - MyCS.Ny(i - 1) * (Math.PI * MyCS.TrueLongDiameter ^ 2 / 4) * (MyCS.y0(i - 1) - MyCS.Section.Bf / 2) * fsd
                    End If
                End If
            Next

            ' yANP and the moment are linearly interpolated between the two bracket points. For
            ' example, nd = 100, a net force at d of 300 and NEd = 200 put yANP at dBet - Rc / 2
            ' and the moment halfway between MzNVRd2 and MzNVRd3.
            yANP = dBet + (NEd - nd) * (d - dBet) / (ABet1 - nd)
            MzNVRd = MzNVRd2 + (NEd - nd) * (MzNVRd3 - MzNVRd2) / (ABet1 - nd)
            Exit Sub

        End If

        ' The axis is placed at the high-y web face Bf/2 + Tw/2. The web is now on the tension
        ' side, and each side keeps one fillet share.
        NRd2 = 2 * (MyCS.Section.Bf / 2 + MyCS.Section.Tw / 2) * MyCS.Section.Tf * (1 - ro) * fyd
        NRd1 = 2 * (MyCS.Section.Bf / 2 - MyCS.Section.Tw / 2) * MyCS.Section.Tf * (1 - ro) * fyd

        NRd2 = NRd2 + 0.42920367320510344 * MyCS.Section.Rc ^ 2 * fyd
        NRd1 = NRd1 + 0.42920367320510344 * MyCS.Section.Rc ^ 2 * fyd

        NRd2 = NRd2 + (MyCS.Section.Ht - 2 * MyCS.Section.Tf) * MyCS.Section.Tw * fyd

        NRd1 = NRd1 + ((MyCS.Section.Bf / 2 - MyCS.Section.Tw / 2) * (MyCS.Section.Ht - 2 * MyCS.Section.Tf) - 0.42920367320510344 * MyCS.Section.Rc ^ 2) * fcd

        For j = 1 To MyCS.nbBars
            p = Math.Sqrt(Math.PI) * MyCS.TrueLongDiameter / 2
            ' From this point on, bars are split at the centre Bf/2 rather than at the web face.
            If MyCS.y0(j - 1) > MyCS.Section.Bf / 2 Then
                NRd1 = NRd1 + MyCS.Ny(j - 1) * p ^ 2 * (fsd - fcd)
            Else
                NRd2 = NRd2 + MyCS.Ny(j - 1) * p ^ 2 * fsd
            End If
        Next

        ' The axis lies inside the web. Moving it by dy flips the web over its clear height as
        ' well as both flange strips, which gives the denominator 2 * (Ht - 2 * Tf) * fyd + 4 * Tf
        ' * (1 - ro) * fyd.
        If NEd >= NRd1 - NRd2 Then

            yANP = MyCS.Section.Bf / 2 + MyCS.Section.Tw / 2 - (NEd + NRd2 - NRd1) / (2 * (MyCS.Section.Ht - 2 * MyCS.Section.Tf) * fyd + 4 * MyCS.Section.Tf * (1 - ro) * fyd)

            MzNVRd = 0
            MzNVRd = MzNVRd + 2 * (MyCS.Section.Bf ^ 2 / 4 - (MyCS.Section.Bf - 2 * yANP) ^ 2 / 4) * MyCS.Section.Tf * (1 - ro) * fyd
            ' The web term is measured from the web's low-y face and has the same form as the
            ' flange term, with Tw in place of Bf.
            MzNVRd = MzNVRd + (MyCS.Section.Tw ^ 2 / 4 - (MyCS.Section.Tw - 2 * (yANP - MyCS.Section.Bf / 2 + MyCS.Section.Tw / 2)) ^ 2 / 4) * (MyCS.Section.Ht - 2 * MyCS.Section.Tf) * fyd
            MzNVRd = MzNVRd + (MyCS.Section.Bf / 2 - MyCS.Section.Tw / 2) * (MyCS.Section.Ht - 2 * MyCS.Section.Tf) * fcd * (MyCS.Section.Bf / 4 + MyCS.Section.Tw / 4)
            MzNVRd = MzNVRd - 0.42920367320510344 * MyCS.Section.Rc ^ 2 * (MyCS.Section.Tw / 2 + 0.223368 * MyCS.Section.Rc) * fcd

            For j = 1 To MyCS.nbBars
                p = 0.5 * Math.Sqrt(Math.PI) * MyCS.TrueLongDiameter
                If MyCS.y0(j - 1) > yANP Then
                    MzNVRd = MzNVRd + MyCS.Ny(j - 1) * (Math.PI * MyCS.TrueLongDiameter ^ 2 / 4) * (MyCS.y0(j - 1) - MyCS.Section.Bf / 2) * (fsd - fcd)
                Else
                    MzNVRd = MzNVRd - MyCS.Ny(j - 1) * (Math.PI * MyCS.TrueLongDiameter ^ 2 / 4) * (MyCS.y0(j - 1) - MyCS.Section.Bf / 2) * fsd
                End If
            Next

            Exit Sub

        End If

        ' nd keeps the net force at the high-y web face before the sums are rebuilt for the fillet
        ' end Bf/2 + Tw/2 + Rc.
        nd = NRd1 - NRd2
        NRd2 = 2 * (MyCS.Section.Bf / 2 + MyCS.Section.Tw / 2 + MyCS.Section.Rc) * MyCS.Section.Tf * (1 - ro) * fyd
        NRd1 = 2 * (MyCS.Section.Bf / 2 - MyCS.Section.Tw / 2 - MyCS.Section.Rc) * MyCS.Section.Tf * (1 - ro) * fyd

        NRd2 = NRd2 + 0.8584073464102069 * MyCS.Section.Rc ^ 2 * fyd
        NRd2 = NRd2 + (MyCS.Section.Ht - 2 * MyCS.Section.Tf) * MyCS.Section.Tw * fyd
        NRd1 = NRd1 + (MyCS.Section.Bf / 2 - MyCS.Section.Tw / 2 - MyCS.Section.Rc) * (MyCS.Section.Ht - 2 * MyCS.Section.Tf) * fcd

        'Plein de barres en flexion composée

        For j = 1 To MyCS.nbBars
            p = Math.Sqrt(Math.PI) * MyCS.TrueLongDiameter / 2
            ' A band cut by the fillet end is shared between the two sides in proportion to its
            ' width on each side.
            If MyCS.y0(j - 1) - p / 2 > MyCS.Section.Bf / 2 + MyCS.Section.Tw / 2 + MyCS.Section.Rc Then
                NRd1 = NRd1 + MyCS.Ny(j - 1) * p ^ 2 * (fsd - fcd)
            ElseIf MyCS.y0(j - 1) + p / 2 < MyCS.Section.Bf / 2 + MyCS.Section.Tw / 2 + MyCS.Section.Rc Then
                NRd2 = NRd2 + MyCS.Ny(j - 1) * p ^ 2 * fsd
            Else
                NRd1 = NRd1 + MyCS.Ny(j - 1) * p * (MyCS.y0(j - 1) + p / 2 - MyCS.Section.Bf / 2 - MyCS.Section.Tw / 2 - MyCS.Section.Rc) * (fsd - fcd)
                NRd2 = NRd2 + MyCS.Ny(j - 1) * p * (MyCS.Section.Bf / 2 + MyCS.Section.Tw / 2 + MyCS.Section.Rc - (MyCS.y0(j - 1) - p / 2)) * fsd
            End If
        Next

        ' The axis lies between the web face and the fillet end. Moments at both ends are computed
        ' and interpolated, as on the other side of the web.
        If NEd >= NRd1 - NRd2 Then

            dBet = MyCS.Section.Bf / 2 + MyCS.Section.Tw / 2

            MzNVRd1 = 0
            MzNVRd1 = MzNVRd1 + 2 * (MyCS.Section.Bf ^ 2 / 4 - (MyCS.Section.Bf - 2 * dBet) ^ 2 / 4) * MyCS.Section.Tf * (1 - ro) * fyd
            MzNVRd1 = MzNVRd1 + (MyCS.Section.Bf / 2 - MyCS.Section.Tw / 2) * (MyCS.Section.Ht - 2 * MyCS.Section.Tf) * fcd * (MyCS.Section.Bf / 4 + MyCS.Section.Tw / 4)
            MzNVRd1 = MzNVRd1 - 0.42920367320510344 * MyCS.Section.Rc ^ 2 * (MyCS.Section.Tw / 2 + 0.223368 * MyCS.Section.Rc) * fcd

            For j = 1 To MyCS.nbBars
                p = 0.5 * Math.Sqrt(Math.PI) * MyCS.TrueLongDiameter
                If Math.Abs(dBet - MyCS.y0(j - 1)) < p / 2 Then
                    MzNVRd1 = MzNVRd1 + MyCS.Ny(j - 1) * p * (MyCS.y0(j - 1) + p / 2 - dBet) * ((MyCS.y0(j - 1) + p / 2 + dBet) / 2 - MyCS.Section.Bf / 2) * (fsd - fcd)
                    MzNVRd1 = MzNVRd1 - MyCS.Ny(j - 1) * p * (dBet - (MyCS.y0(j - 1) - p / 2)) * ((MyCS.y0(j - 1) - p / 2 + dBet) / 2 - MyCS.Section.Bf / 2) * fsd
                Else
                    If MyCS.y0(j - 1) > dBet Then
                        MzNVRd1 = MzNVRd1 + MyCS.Ny(j - 1) * (Math.PI * MyCS.TrueLongDiameter ^ 2 / 4) * (MyCS.y0(j - 1) - MyCS.Section.Bf / 2) * (fsd - fcd)
                    Else
                        MzNVRd1 = MzNVRd1 - MyCS.Ny(j - 1) * (Math.PI * MyCS.TrueLongDiameter ^ 2 / 4) * (MyCS.y0(j - 1) - MyCS.Section.Bf / 2) * fsd
                    End If
                End If

            Next

            ' The second bracket point is at the fillet end.
            d = dBet + MyCS.Section.Rc

            NDs1 = NRd1 - NRd2

            cc2 = 0
            cc2 = cc2 + 2 * (MyCS.Section.Bf ^ 2 / 4 - (MyCS.Section.Bf - 2 * d) ^ 2 / 4) * MyCS.Section.Tf * (1 - ro) * fyd
            cc2 = cc2 + (MyCS.Section.Bf / 2 - MyCS.Section.Tw / 2 - MyCS.Section.Rc) * (MyCS.Section.Ht - 2 * MyCS.Section.Tf) * fcd * (MyCS.Section.Bf / 4 + MyCS.Section.Tw / 4 + MyCS.Section.Rc / 2)

            For j = 1 To MyCS.nbBars
                p = 0.5 * Math.Sqrt(Math.PI) * MyCS.TrueLongDiameter

                If Math.Abs(d - MyCS.y0(j - 1)) < p / 2 Then
                    cc2 = cc2 + MyCS.Ny(j - 1) * p * (MyCS.y0(j - 1) + p / 2 - d) * ((MyCS.y0(j - 1) + p / 2 + d) / 2 - MyCS.Section.Bf / 2) * (fsd - fcd)
                    cc2 = cc2 - MyCS.Ny(j - 1) * p * (d - (MyCS.y0(j - 1) - p / 2)) * ((MyCS.y0(j - 1) - p / 2 + d) / 2 - MyCS.Section.Bf / 2) * fsd
                Else
                    If MyCS.y0(j - 1) > d Then
                        cc2 = cc2 + MyCS.Ny(j - 1) * (Math.PI * MyCS.TrueLongDiameter ^ 2 / 4) * (MyCS.y0(j - 1) - MyCS.Section.Bf / 2) * (fsd - fcd)
                    Else
                        cc2 = cc2 - MyCS.Ny(j - 1) * (Math.PI * MyCS.TrueLongDiameter ^ 2 / 4) * (MyCS.y0(j - 1) - MyCS.Section.Bf / 2) * fsd
                    End If
                End If
            Next

            'Result
            yANP = dBet + (NEd - nd) * (d - dBet) / (NDs1 - nd)
            ' yANP above and MzNVRd here use the same ratio (NEd - nd) / (NDs1 - nd), with NDs1
            ' reused to hold the net force at the fillet end.
            MzNVRd = MzNVRd1 + (NEd - nd) * (cc2 - MzNVRd1) / (NDs1 - nd)
            Exit Sub

        End If

        ' Second-half bands are tried the same way as in the first loop, moving from the fillet
        ' end toward Bf.
        For i = CInt(MyCS.nbBars / 2 + 1) To MyCS.nbBars
            p = Math.Sqrt(Math.PI) * MyCS.TrueLongDiameter / 2
            y1 = MyCS.y0(i - 1) - p / 2

            NDs1 = 0
            NDs2 = 0
            For j = 1 To MyCS.nbBars
                If j < i Then
                    NDs2 = NDs2 + MyCS.Ny(j - 1) * Math.PI * MyCS.TrueLongDiameter ^ 2 / 4
                Else
                    NDs1 = NDs1 + MyCS.Ny(j - 1) * Math.PI * MyCS.TrueLongDiameter ^ 2 / 4
                End If
            Next

            NRd1 = NDs1 * fsd
            NRd2 = NDs2 * fsd

            NRd2 = NRd2 + 2 * y1 * MyCS.Section.Tf * (1 - ro) * fyd
            NRd1 = NRd1 + 2 * (MyCS.Section.Bf - y1) * MyCS.Section.Tf * (1 - ro) * fyd

            ' Both fillets and the whole web are now on the tension side.
            NRd2 = NRd2 + 0.8584073464102069 * MyCS.Section.Rc ^ 2 * fyd
            NRd2 = NRd2 + (MyCS.Section.Ht - 2 * MyCS.Section.Tf) * MyCS.Section.Tw * fyd

            ' The concrete area is measured from y1 to the flange edge, less the bars on that
            ' side.
            ABet1 = (MyCS.Section.Bf - (y1 - (MyCS.Section.Bf - MyCS.Section.Bf) / 2)) * (MyCS.Section.Ht - 2 * MyCS.Section.Tf)
            ' The bar area on the compression side is taken out of the concrete.
            ABet1 = ABet1 - NDs1
            NRd1 = NRd1 + ABet1 * fcd

            If NEd >= NRd1 - NRd2 Then
                yANP = y1 - (NEd + NRd2 - NRd1) / ((MyCS.Section.Ht - 2 * MyCS.Section.Tf) * fcd + 4 * MyCS.Section.Tf * (1 - ro) * fyd)
            Else

                ' Band i is moved whole to the tension side, as in the first loop.
                NRd1 = NRd1 - MyCS.Ny(i - 1) * p ^ 2 * fsd
                NRd2 = NRd2 + MyCS.Ny(i - 1) * p ^ 2 * fsd

                NRd1 = NRd1 - 2 * p * MyCS.Section.Tf * (1 - ro) * fyd
                NRd2 = NRd2 + 2 * p * MyCS.Section.Tf * (1 - ro) * fyd

                NRd1 = NRd1 - p * (MyCS.Section.Ht - 2 * MyCS.Section.Tf - MyCS.Ny(i - 1) * p) * fcd

                If NEd >= NRd1 - NRd2 Then
                    yANP = y1 + p - (NEd + NRd2 - NRd1) / ((MyCS.Section.Ht - 2 * MyCS.Section.Tf - MyCS.Ny(i - 1) * p) * fcd + 4 * MyCS.Section.Tf * (1 - ro) * fyd + 2 * MyCS.Ny(i - 1) * p * fsd)
                Else

                    ' Only after the last band is the remaining gap up to Bf tried.
                    If i = MyCS.nbBars Then
                        NRd1 = NRd1 - 2 * (MyCS.Section.Bf / 2 + MyCS.Section.Bf / 2 - (y1 + p)) * MyCS.Section.Tf * (1 - ro) * fyd
                        NRd2 = NRd2 + 2 * (MyCS.Section.Bf / 2 + MyCS.Section.Bf / 2 - (y1 + p)) * MyCS.Section.Tf * (1 - ro) * fyd
                        NRd1 = NRd1 - (MyCS.Section.Bf / 2 + MyCS.Section.Bf / 2 - (y1 + p)) * (MyCS.Section.Ht - 2 * MyCS.Section.Tf) * fcd
                        If NEd >= NRd1 - NRd2 Then
                            yANP = MyCS.Section.Bf / 2 + MyCS.Section.Bf / 2 - (NEd + NRd2 - NRd1) / ((MyCS.Section.Ht - 2 * MyCS.Section.Tf) * fcd + 4 * MyCS.Section.Tf * (1 - ro) * fyd)
                        End If
                    End If


                End If

            End If

            ' This is the same moment sum as in the first loop, without the web or fillet terms.
            If yANP > 0 Then
                MzNVRd = 0
                MzNVRd = MzNVRd + 2 * (MyCS.Section.Bf ^ 2 / 4 - (MyCS.Section.Bf - 2 * yANP) ^ 2 / 4) * MyCS.Section.Tf * (1 - ro) * fyd
                MzNVRd = MzNVRd + (MyCS.Section.Bf / 2 + MyCS.Section.Bf / 2 - yANP) * (MyCS.Section.Ht - 2 * MyCS.Section.Tf) * fcd * (MyCS.Section.Bf / 4 - MyCS.Section.Bf / 4 + yANP / 2)

                For j = 1 To MyCS.nbBars
                    p = 0.5 * Math.Sqrt(Math.PI) * MyCS.TrueLongDiameter
                    If Math.Abs(yANP - MyCS.y0(j - 1)) < p / 2 Then
                        MzNVRd = MzNVRd + MyCS.Ny(j - 1) * p * (MyCS.y0(j - 1) + p / 2 - yANP) * ((MyCS.y0(j - 1) + p / 2 + yANP) / 2 - MyCS.Section.Bf / 2) * (fsd - fcd)
                        MzNVRd = MzNVRd - MyCS.Ny(j - 1) * p * (yANP - (MyCS.y0(j - 1) - p / 2)) * ((MyCS.y0(j - 1) - p / 2 + yANP) / 2 - MyCS.Section.Bf / 2) * fsd
                    Else
                        If MyCS.y0(j - 1) > yANP Then
                            MzNVRd = MzNVRd + MyCS.Ny(j - 1) * (Math.PI * MyCS.TrueLongDiameter ^ 2 / 4) * (MyCS.y0(j - 1) - MyCS.Section.Bf / 2) * (fsd - fcd)
                        Else
                            MzNVRd = MzNVRd - MyCS.Ny(j - 1) * (Math.PI * MyCS.TrueLongDiameter ^ 2 / 4) * (MyCS.y0(j - 1) - MyCS.Section.Bf / 2) * fsd
                        End If
                    End If
                Next

                Exit Sub

            End If
        Next

        NRd1 = 2 * (MyCS.Section.Bf - MyCS.Section.Bf) / 2 * MyCS.Section.Tf * (1 - ro) * fyd
        NRd2 = NplRd - NRd1
        NRd2 = NRd2 - ((MyCS.Section.Bf - MyCS.Section.Tw) * (MyCS.Section.Ht - 2 * MyCS.Section.Tf) - 0.8584073464102069 * MyCS.Section.Rc ^ 2 - Ac) * fcd
        ' If even this test fails, no output is assigned here, and MzNVRd keeps its reset value of
        ' 0.
        If NEd >= NRd1 - NRd2 Then

            ' The axis lies in the flanges beyond all bands and is solved as in the flange-only
            ' case.
            yANP = (NplRd - NEd) / (4 * MyCS.Section.Tf * (1 - ro) * fyd)
            MzNVRd = 2 * MyCS.Section.Tf * (MyCS.Section.Bf - yANP) * (1 - ro) * fyd * yANP
            Exit Sub

        End If


    End Sub

End Module
