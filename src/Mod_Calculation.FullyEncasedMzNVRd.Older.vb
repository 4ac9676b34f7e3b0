' Computes, for a fully encased profile under a non-negative axial force NEd and a shear VyEd, the
' position yANP along the y axis that divides the compressed part from the tensioned part, and the
' bending resistance MNVRd about the line y = Trueb/2. Above yANP the concrete works at f1,
' profile steel at f2 and bars at fsd; below it only steel works, in tension, and flange steel is
' scaled by (1 - Ratio) for shear. The search climbs the y axis through fixed zones in order:
' concrete before the flange edge, flange, first curved part, web, second curved part, flange
' again, then concrete. Inside each zone it steps row by row through the bars. At each trial
' level, Nwf (compression above) and Nwfref (tension below) are rebuilt and then adjusted as the
' level crosses a bar band. The first level whose net force Nwf - Nwfref does not exceed NEd
' brackets yANP, which is then solved linearly or interpolated, and the moment is summed before
' returning.
Partial Module Mod_Calculation
    ''' <summary>
    ''' MyMember supplies the section, material factors and the concrete and bar partial factors;
    ''' GammaM only divides the profile's fy. yANP and MNVRd are outputs only. Both come back as -1
    ''' for a negative NEd and as 0 when NEd exceeds the full resistance. Otherwise yANP is a y
    ''' position measured from 0 across Trueb, and MNVRd is the moment about Trueb/2. MNVRd stays 0
    ''' if no zone produces a positive yANP. Every term mixes lengths and stresses directly, so all
    ''' inputs must share one unit set.
    ''' </summary>
    Public Sub FullyEncasedSection_MzNVRd(ByVal MyMember As cls_Member, ByVal GammaM As Double, ByVal NEd As Double, ByVal VyEd As Double, ByRef yANP As Double, ByRef MNVRd As Double)

        Dim A, AbwN1 As Double
        Dim Section As cls_CompositeSection
        Dim TestFlange As Boolean
        Dim yw, zN, zN2, zref, NwN, NwN1, NwN2 As Double
        Dim dNref, NwNref, Nwfref, MNVRd1, MNVRd2 As Double
        Dim i, i1 As Integer
        Dim f1, f2, fsd As Double

        ' All geometry is read from this cls_CompositeSection. Section.Section gives the profile
        ' dimensions Bf, Tf, Tw, Ht and Rc, while Trueh·Trueb is the full rectangle: the concrete
        ' term further down is that product less the profile and bar areas.
        Section = New cls_CompositeSection(MyMember.CompositeSection)

        ' One fy is looked up for the whole profile, using the steel standard and the larger of
        ' the flange and web thicknesses.
        Dim fy As Double = Section.Section.LimiteFy(MyMember.ECFactors.SteelStandard, Math.Max(Section.Section.Tf, Section.Section.Tw))
        Dim fs As Double = Section.fsk()
        Dim GammaS As Double = MyMember.Gamma.Gammas
        Dim fc As Double = Section.fck()
        Dim GammaC As Double = MyMember.Gamma.Gammac

        ' A negative NEd never reaches the zone search. The value -1 in both outputs keeps this
        ' case apart from the 0 used for an overload.
        If NEd < 0 Then
            yANP = -1
            MNVRd = -1
            Exit Sub
        Else
            ' Every later stage tests yANP > 0 to learn whether a zone has already placed it. This
            ' reset therefore matters when the ByRef variables arrive holding earlier values.
            yANP = 0
            MNVRd = 0
        End If

        ' These are the design stresses: f1 = 0.85·fc/GammaC is applied to concrete areas, f2 to
        ' profile steel and fsd to bar steel. For example, fc = 30 with GammaC = 1.5 gives f1 =
        ' 17, and fy = 355 with GammaM = 1.0 gives f2 = 355.
        f1 = 0.85 * fc / GammaC
        f2 = fy / GammaM
        fsd = fs / GammaS

        '-------------Aire du profilé---------------------
        Dim A1 As Double = 2 * Section.Section.Bf * Section.Section.Tf + Section.Section.Tw * (Section.Section.Ht - 2 * Section.Section.Tf) + (4 - Math.PI) * Section.Section.Rc ^ 2

        ' A1, just above, is the profile area: two flanges of Bf·Tf, the web between them and the
        ' (4 - π)·Rc² term for the curved corners. As1 sums, over nbBars rows, Ny(i - 1) bars of
        ' diameter TrueLongDiameter per row. With no rows the loop does nothing and As1 stays 0.
        Dim As1 As Double = 0
        For i = 1 To Section.nbBars
            As1 = As1 + Section.Ny(i - 1) * Math.PI * Section.TrueLongDiameter ^ 2 / 4
        Next i

        '------------------cv---------------------------
        Dim Vplrd As Double = 2 * Section.Section.Bf * Section.Section.Tf * f2 / Math.Sqrt(3)

        ' Ratio weakens only the flange steel for shear, measured against Vplrd = 2·Bf·Tf·f2/√3
        ' computed just above. Every later flange term uses (1 - Ratio)·f2, while web, curved-part
        ' and bar terms keep their full stress.
        Dim Ratio As Double
        ' Up to half of Vplrd there is no reduction. Between half and all of it, the factor grows
        ' as a square: |VyEd| = 0.75·Vplrd gives (1.5 - 1)² = 0.25. Beyond Vplrd the flanges count
        ' for nothing. Using the absolute value makes the sign of VyEd irrelevant.
        If Math.Abs(VyEd) <= 0.5 * Vplrd Then
            Ratio = 0
        ElseIf Math.Abs(VyEd) <= Vplrd Then
            Ratio = (2 * Math.Abs(VyEd) / Vplrd - 1) ^ 2
        Else
            Ratio = 1
        End If

        '-------------------------Ac-------------------------

        Dim NBEd As Double = 0

        ' NBEd is the net force with the whole section compressed: flanges at (1 - Ratio)·f2, the
        ' rest of the profile at f2, bars at fsd and the remaining concrete at f1. It is the
        ' largest net force any position can produce, reached at yANP = 0.
        NBEd = NBEd + 2 * Section.Section.Bf * Section.Section.Tf * (1 - Ratio) * f2 + (A1 - 2 * Section.Section.Bf * Section.Section.Tf) * f2
        NBEd = NBEd + As1 * fsd
        ' The concrete is the full Trueh·Trueb rectangle less the profile and bar areas, so no
        ' area is counted twice.
        NBEd = NBEd + (Section.Trueh * Section.Trueb - A1 - As1) * f1

        '------------------------NNA en dehors ou dans la semelle----------------------------------

        If Math.Abs(NEd) > NBEd Then
            ' No position can balance an NEd above NBEd, so both outputs are returned as 0. NEd is
            ' already non-negative here, so the absolute value changes nothing.
            yANP = 0
            MNVRd = 0
            Exit Sub
        End If

        Dim fitop, fibot As Double

        ' fitop is the side of a square with the same area as one bar, since (√π·D/2)² = π·D²/4.
        ' Each bar row is treated as a band of that height along y, starting at y - fitop/2. fibot
        ' stays 0 and does not move the first test.
        fitop = Math.Sqrt(Math.PI) * Section.TrueLongDiameter / 2
        fibot = 0

        ' This is the net force with the level at the lower edge of row 0's band: only the plain
        ' concrete strip from 0 up to that edge has left compression. Rows are read in index order
        ' as rising y throughout, so row 0 is the first band met.
        Dim Nwf As Double = NBEd - Section.Trueh * (Section.y(0) - fitop / 2) * f1

        '-----------------------------Cas 1 : NNA a l interieur de l'âme 

        If NEd >= Nwf - fibot Then
            ' Case 1: yANP lies in the concrete strip before the first band, where the net force
            ' falls by Trueh·f1 per unit of y. For example, NBEd = 5000, NEd = 4000 and Trueh·f1 =
            ' 100 give yANP = 10.
            yANP = (NBEd - NEd) / (Section.Trueh * f1)
            ' Removing the concrete strip [0, yANP] from a wholly compressed section changes the
            ' moment about Trueb/2 by the strip's force, Trueh·yANP·f1, times its arm, (Trueb -
            ' yANP)/2. The profile, compressed and centred, adds nothing.
            MNVRd = Section.Trueh * yANP * f1 * (Section.Trueb - yANP) / 2
            For i = 1 To Section.nbBars
                ' Every row lies above yANP here. Each row adds its area times (fsd - f1), because
                ' the bar replaces concrete already counted, times its arm y - Trueb/2. Rows
                ' before the centre therefore give negative terms.
                MNVRd = MNVRd + Section.Ny(i - 1) * (Math.PI * Section.TrueLongDiameter ^ 2 / 4) * (Section.y(i - 1) - Section.Trueb / 2) * (fsd - f1)
            Next
            '-------------------------------Cas 2 : NNA a l interieur de la semelle comprimee
        Else
            ' Case 2 handles each row whose band starts before the flange edge (Trueb - Bf)/2. It
            ' tests, in turn, the level at the band's lower edge, the band itself, and then the
            ' concrete up to the next row or the flange edge.
            For i = 1 To Section.nbBars
                fitop = Math.Sqrt(Math.PI) * Section.TrueLongDiameter / 2

                ' zref is the lower edge of row i's band, and it becomes the trial level.
                zref = Section.y(i - 1) - fitop / 2

                If zref < (Section.Trueb - Section.Section.Bf) / 2 Then     ' Si la barre est sur la semelle

                    ' Rows before i lie below zref and count in tension (NwNref). Row i and the
                    ' rows after it stay compressed (NwN).
                    NwN = 0
                    NwNref = 0
                    For i1 = 1 To Section.nbBars
                        If i1 < i Then
                            NwNref = NwNref + Section.Ny(i1 - 1) * Math.PI * Section.TrueLongDiameter ^ 2 / 4
                        Else
                            NwN = NwN + Section.Ny(i1 - 1) * Math.PI * Section.TrueLongDiameter ^ 2 / 4
                        End If
                    Next

                    ' Net force at zref: bars from row i onwards at fsd, the whole profile
                    ' compressed, and the concrete from zref to Trueb at f1, less the profile and
                    ' those compressed bars. Nwfref holds only the bars below zref.
                    Nwf = NwN * fsd
                    Nwfref = NwNref * fsd

                    Nwf = Nwf + 2 * Section.Section.Bf * Section.Section.Tf * (1 - Ratio) * f2 + (A1 - 2 * Section.Section.Bf * Section.Section.Tf) * f2
                    yw = Section.Trueh * (Section.Trueb - zref) - A1
                    Nwf = Nwf + (yw - NwN) * f1

                    ' If NEd reaches the net force at zref, yANP lies in the concrete strip under
                    ' row i. Moving down raises the net force by Trueh·f1 per unit, which gives
                    ' the formula below.
                    If NEd >= Nwf - Nwfref Then
                        yANP = zref - (NEd + Nwfref - Nwf) / (Section.Trueh * f1)
                    Else
                        ' Otherwise yANP lies past zref. If row i's band crosses the flange edge,
                        ' only the slice up to that edge is stepped through here: the bar slice
                        ' moves from compression to tension, and the concrete it shared leaves
                        ' compression.
                        If zref + fitop > (Section.Trueb - Section.Section.Bf) / 2 Then 'on est a cheval entre la semelle et l ame
                            Nwf = Nwf - Section.Ny(i - 1) * fitop * ((Section.Trueb - Section.Section.Bf) / 2 - zref) * fsd
                            Nwfref = Nwfref + Section.Ny(i - 1) * fitop * ((Section.Trueb - Section.Section.Bf) / 2 - zref) * fsd
                            Nwf = Nwf - ((Section.Trueb - Section.Section.Bf) / 2 - zref) * (Section.Trueh - Section.Ny(i - 1) * fitop) * f1
                            If NEd >= Nwf - Nwfref Then
                                ' Inside a bar band, the net force changes per unit y by the
                                ' concrete width left, (Trueh - Ny·fitop)·f1, plus twice the bar
                                ' width, 2·Ny·fitop·fsd. Steel that moves from compression to
                                ' tension counts on both sides. yANP is solved back from the
                                ' flange edge.
                                yANP = (Section.Trueb - Section.Section.Bf) / 2 - (NEd + Nwfref - Nwf) / ((Section.Trueh - Section.Ny(i - 1) * fitop) * f1 + 2 * Section.Ny(i - 1) * fitop * fsd)
                            End If
                        Else
                            'Acier totalement dans la semelle
                            Nwf = Nwf - Section.Ny(i - 1) * fitop ^ 2 * fsd
                            ' Here the band lies wholly before the flange edge. The whole row
                            ' moves to tension, and its strip Trueh·fitop, less the bar area,
                            ' leaves compression.
                            Nwfref = Nwfref + Section.Ny(i - 1) * fitop ^ 2 * fsd
                            Nwf = Nwf - fitop * (Section.Trueh - Section.Ny(i - 1) * fitop) * f1
                            If NEd >= Nwf - Nwfref Then
                                ' The rate is the same as in the straddling case, measured back
                                ' from the band's upper edge zref + fitop.
                                yANP = zref + fitop - (NEd + Nwfref - Nwf) / ((Section.Trueh - Section.Ny(i - 1) * fitop) * f1 + 2 * Section.Ny(i - 1) * fitop * fsd)
                            Else
                                ' The plain concrete from this band's top to the flange edge is
                                ' tested here only when the next row starts at or past that edge.
                                ' Otherwise the next pass, testing at its own zref, covers that
                                ' strip.
                                If Section.y(i) - Math.Sqrt(Math.PI) * Section.TrueLongDiameter / 4 >= (Section.Trueb - Section.Section.Bf) / 2 Then
                                    Nwf = Nwf - ((Section.Trueb - Section.Section.Bf) / 2 - (zref + fitop)) * Section.Trueh * f1
                                    If NEd >= Nwf - Nwfref Then
                                        ' yANP is measured back from the flange edge at Trueh·f1
                                        ' per unit, because only concrete lies between.
                                        yANP = (Section.Trueb - Section.Section.Bf) / 2 - (NEd + Nwfref - Nwf) / (Section.Trueh * f1)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' A positive yANP means one of the tests above placed it in row i's range. The
                    ' moment is then built and the sub returns. Otherwise the loop tries the next
                    ' row with yANP still 0.
                    If yANP > 0 Then
                        MNVRd = Section.Trueh * yANP * f1 * (Section.Trueb - yANP) / 2
                        For i1 = 1 To Section.nbBars
                            ' dNref equals fitop, the band height of one row.
                            dNref = 0.5 * Math.Sqrt(Math.PI) * Section.TrueLongDiameter
                            ' A row whose band contains yANP is split. The slice above counts at
                            ' (fsd - f1) about its own centroid, and the slice below counts in
                            ' tension at fsd about its centroid. Both slices are Ny·dNref wide.
                            If Math.Abs(yANP - Section.y(i1 - 1)) < dNref / 2 Then
                                MNVRd = MNVRd + Section.Ny(i1 - 1) * dNref * (Section.y(i1 - 1) + dNref / 2 - yANP) * ((Section.y(i1 - 1) + dNref / 2 + yANP) / 2 - Section.Trueb / 2) * (fsd - f1)
                                MNVRd = MNVRd - Section.Ny(i1 - 1) * dNref * (yANP - (Section.y(i1 - 1) - dNref / 2)) * ((Section.y(i1 - 1) - dNref / 2 + yANP) / 2 - Section.Trueb / 2) * fsd
                            ElseIf Section.y(i1 - 1) > yANP Then
                                MNVRd = MNVRd + Section.Ny(i1 - 1) * (Math.PI * Section.TrueLongDiameter ^ 2 / 4) * (Section.y(i1 - 1) - Section.Trueb / 2) * (fsd - f1)
                            Else
                                ' Rows wholly below yANP work in tension at fsd with no concrete.
                                ' The minus sign turns a negative arm, for rows before the centre,
                                ' into a positive moment.
                                MNVRd = MNVRd - Section.Ny(i1 - 1) * (Math.PI * Section.TrueLongDiameter ^ 2 / 4) * (Section.y(i1 - 1) - Section.Trueb / 2) * fsd
                            End If
                        Next i1
                        ' Returning at once keeps the later cases, which reuse yANP, Nwf and
                        ' Nwfref, from overwriting the result.
                        Exit Sub
                    End If

                End If
            Next i
            '-------------------------------Cas 3 : NNA à l intersection entre la semelle et l ame 

            TestFlange = False
            ' Case 3 handles rows whose band reaches past the flange edge but starts before the
            ' first curved boundary, Trueb/2 - Tw/2 - Rc. Over that stretch both flanges add 2·Tf
            ' of steel per unit of y.
            For i = 1 To Section.nbBars
                fitop = Math.Sqrt(Math.PI) * Section.TrueLongDiameter / 2

                zref = Section.y(i - 1) - fitop / 2

                ' The test needs the band's top past the flange edge and its start before the
                ' boundary. Bands wholly before the flange edge were already handled by case 2.
                If zref + fitop > (Section.Trueb - Section.Section.Bf) / 2 And zref < Section.Trueb / 2 - Section.Section.Tw / 2 - Section.Section.Rc Then
                    NwN = 0
                    NwNref = 0
                    For i1 = 1 To Section.nbBars
                        If i1 < i Then
                            NwNref = NwNref + Section.Ny(i1 - 1) * Math.PI * Section.TrueLongDiameter ^ 2 / 4
                        Else
                            NwN = NwN + Section.Ny(i1 - 1) * Math.PI * Section.TrueLongDiameter ^ 2 / 4
                        End If
                    Next

                    Nwf = NwN * fsd
                    Nwfref = NwNref * fsd

                    ' The band starts either before the flange edge, with the whole profile
                    ' compressed, or inside the flange zone. In the second case the flange slices
                    ' from the edge to zref are already in tension in Nwfref, and only the rest of
                    ' the profile is compressed.
                    If zref < (Section.Trueb - Section.Section.Bf) / 2 Then
                        'NNa sur le col du profilé
                        Nwf = Nwf + 2 * Section.Section.Bf * Section.Section.Tf * (1 - Ratio) * f2 + (A1 - 2 * Section.Section.Bf * Section.Section.Tf) * f2
                        yw = Section.Trueh * (Section.Trueb - zref) - A1
                        Nwf = Nwf + (yw - NwN) * f1
                    Else
                        'NNa dans semelle
                        Nwf = Nwf + 2 * Section.Section.Tf * (Section.Section.Bf / 2 + Section.Trueb / 2 - zref) * (1 - Ratio) * f2 + (A1 - 2 * Section.Section.Bf * Section.Section.Tf) * f2
                        Nwfref = Nwfref + 2 * Section.Section.Tf * (zref - (Section.Trueb - Section.Section.Bf) / 2) * (1 - Ratio) * f2
                        ' The concrete above zref excludes only the compressed profile: A1 less
                        ' the flange slices 2·Tf·(zref - edge) that lie below zref.
                        yw = Section.Trueh * (Section.Trueb - zref) - (A1 - 2 * Section.Section.Tf * (zref - (Section.Trueb - Section.Section.Bf) / 2))
                        Nwf = Nwf + (yw - NwN) * f1
                    End If

                    'si NNA dans la semelle uniquement
                    If NEd >= Nwf - Nwfref And zref >= (Section.Trueb - Section.Section.Bf) / 2 Then
                        ' Between rows inside the flange zone, the net force changes per unit y by
                        ' the concrete width, (Trueh - 2·Tf)·f1, plus 4·Tf·(1 - Ratio)·f2. The two
                        ' flange thicknesses count once as compression lost and once as tension
                        ' gained.
                        yANP = zref - (NEd + Nwfref - Nwf) / ((Section.Trueh - 2 * Section.Section.Tf) * f1 + 4 * Section.Section.Tf * (1 - Ratio) * f2)

                        'NNA à l'interface semelle âme
                    ElseIf NEd < Nwf - Nwfref Then
                        ' The band ends before the curved boundary, so the whole band moves to
                        ' tension: its bars, any flange slices inside it and the concrete it held.
                        If zref + fitop <= Section.Trueb / 2 - Section.Section.Tw / 2 - Section.Section.Rc Then
                            'on est a cheval entre la semelle et l ame
                            Nwf = Nwf - Section.Ny(i - 1) * fitop ^ 2 * fsd
                            Nwfref = Nwfref + Section.Ny(i - 1) * fitop ^ 2 * fsd
                            If zref < (Section.Trueb - Section.Section.Bf) / 2 Then
                                ' The band starts before the flange edge, so only the flange
                                ' slices from the edge to the band's top change side.
                                Nwf = Nwf - 2 * (zref + fitop - (Section.Trueb - Section.Section.Bf) / 2) * Section.Section.Tf * (1 - Ratio) * f2
                                Nwfref = Nwfref + 2 * (zref + fitop - (Section.Trueb - Section.Section.Bf) / 2) * Section.Section.Tf * (1 - Ratio) * f2
                                Nwf = Nwf - (fitop * (Section.Trueh - Section.Ny(i - 1) * fitop) - 2 * (zref + fitop - (Section.Trueb - Section.Section.Bf) / 2) * Section.Section.Tf) * f1
                            Else
                                ' The band lies wholly inside the flange zone, so a flange slice
                                ' of height fitop on each flange changes side.
                                Nwf = Nwf - 2 * fitop * Section.Section.Tf * (1 - Ratio) * f2
                                Nwfref = Nwfref + 2 * fitop * Section.Section.Tf * (1 - Ratio) * f2
                                Nwf = Nwf - fitop * (Section.Trueh - Section.Ny(i - 1) * fitop - 2 * Section.Section.Tf) * f1
                            End If

                            If NEd >= Nwf - Nwfref Then
                                ' The rate inside the band combines the remaining concrete, (Trueh
                                ' - Ny·fitop - 2·Tf)·f1, the bars' 2·Ny·fitop·fsd and the flanges'
                                ' 4·Tf·(1 - Ratio)·f2.
                                yANP = zref + fitop - (NEd + Nwfref - Nwf) / ((Section.Trueh - Section.Ny(i - 1) * fitop - 2 * Section.Section.Tf) * f1 + 2 * Section.Ny(i - 1) * fitop * fsd + 4 * Section.Section.Tf * (1 - Ratio) * f2)
                            Else
                                ' When the next row starts past the curved boundary, the flange
                                ' strip from this band's top up to that boundary is tested here.
                                ' No later pass of this loop covers that strip.
                                If Section.y(i) - Math.Sqrt(Math.PI) * Section.TrueLongDiameter / 4 > Section.Trueb / 2 - Section.Section.Tw / 2 - Section.Section.Rc Then
                                    Nwf = Nwf - 2 * (Section.Trueb / 2 - Section.Section.Tw / 2 - Section.Section.Rc - (zref + fitop)) * Section.Section.Tf * (1 - Ratio) * f2
                                    Nwfref = Nwfref + 2 * (Section.Trueb / 2 - Section.Section.Tw / 2 - Section.Section.Rc - (zref + fitop)) * Section.Section.Tf * (1 - Ratio) * f2
                                    Nwf = Nwf - (Section.Trueb / 2 - Section.Section.Tw / 2 - Section.Section.Rc - (zref + fitop)) * (Section.Trueh - 2 * Section.Section.Tf) * f1
                                    If NEd >= Nwf - Nwfref Then
                                        yANP = Section.Trueb / 2 - Section.Section.Tw / 2 - Section.Section.Rc - (NEd + Nwfref - Nwf) / ((Section.Trueh - 2 * Section.Section.Tf) * f1 + 4 * Section.Section.Tf * (1 - Ratio) * f2)
                                    End If
                                End If
                            End If
                        Else
                            'on est de le zone d'arrondi de congé
                            Nwf = Nwf - 2 * (Section.Trueb / 2 - Section.Section.Tw / 2 - Section.Section.Rc - zref) * Section.Section.Tf * (1 - Ratio) * f2
                            ' The band runs past the curved boundary, so only the part from zref
                            ' to the boundary is moved: flange slices, bar slice and concrete
                            ' alike. yANP is then solved back from the boundary.
                            Nwfref = Nwfref + 2 * (Section.Trueb / 2 - Section.Section.Tw / 2 - Section.Section.Rc - zref) * Section.Section.Tf * (1 - Ratio) * f2
                            Nwf = Nwf - Section.Ny(i - 1) * fitop * (Section.Trueb / 2 - Section.Section.Tw / 2 - Section.Section.Rc - zref) * fsd
                            Nwfref = Nwfref + Section.Ny(i - 1) * fitop * (Section.Trueb / 2 - Section.Section.Tw / 2 - Section.Section.Rc - zref) * fsd
                            Nwf = Nwf - (Section.Trueb / 2 - Section.Section.Tw / 2 - Section.Section.Rc - zref) * (Section.Trueh - Section.Ny(i - 1) * fitop - 2 * Section.Section.Tf) * f1
                            If NEd >= Nwf - Nwfref Then
                                yANP = Section.Trueb / 2 - Section.Section.Tw / 2 - Section.Section.Rc - (NEd + Nwfref - Nwf) / ((Section.Trueh - Section.Ny(i - 1) * fitop - 2 * Section.Section.Tf) * f1 + 2 * Section.Ny(i - 1) * fitop * fsd + 4 * Section.Section.Tf * (1 - Ratio) * f2)
                            End If
                        End If
                    End If
                    If yANP > 0 Then
                        TestFlange = True
                        ' This is the flange moment with yANP inside the flange zone. The tension
                        ' part below yANP and the compression part above it together integrate to
                        ' 2·Tf·(1 - Ratio)·f2·(yANP - edge)·(Trueb/2 + Bf/2 - yANP). The rest of
                        ' the profile, compressed and centred, adds nothing.
                        MNVRd = 2 * Section.Section.Tf * (yANP - (Section.Trueb - Section.Section.Bf) / 2) * (1 - Ratio) * f2 * (Section.Trueb / 2 + Section.Section.Bf / 2 - yANP)
                        MNVRd = MNVRd + Section.Trueh * yANP * f1 * (Section.Trueb - yANP) / 2
                        ' The concrete term counts the whole rectangle above yANP. The compressed
                        ' flange part, 2·Tf·(Trueb/2 + Bf/2 - yANP), sits in that area, so its
                        ' concrete moment, with arm (yANP - edge)/2, is taken off at f1.
                        MNVRd = MNVRd - 2 * Section.Section.Tf * (yANP - (Section.Trueb - Section.Section.Bf) / 2) * f1 * (Section.Trueb / 4 + Section.Section.Bf / 4 - yANP / 2)

                        For i1 = 1 To Section.nbBars
                            dNref = 0.5 * Math.Sqrt(Math.PI) * Section.TrueLongDiameter
                            If Math.Abs(yANP - Section.y(i1 - 1)) < dNref / 2 Then
                                MNVRd = MNVRd + Section.Ny(i1 - 1) * dNref * (Section.y(i1 - 1) + dNref / 2 - yANP) * ((Section.y(i1 - 1) + dNref / 2 + yANP) / 2 - Section.Trueb / 2) * (fsd - f1)
                                MNVRd = MNVRd - Section.Ny(i1 - 1) * dNref * (yANP - (Section.y(i1 - 1) - dNref / 2)) * ((Section.y(i1 - 1) - dNref / 2 + yANP) / 2 - Section.Trueb / 2) * fsd
                            ElseIf Section.y(i1 - 1) > yANP Then
                                MNVRd = MNVRd + Section.Ny(i1 - 1) * (Math.PI * Section.TrueLongDiameter ^ 2 / 4) * (Section.y(i1 - 1) - Section.Trueb / 2) * (fsd - f1)
                            Else
                                MNVRd = MNVRd - Section.Ny(i1 - 1) * (Math.PI * Section.TrueLongDiameter ^ 2 / 4) * (Section.y(i1 - 1) - Section.Trueb / 2) * fsd
                            End If
                        Next i1
                        Exit Sub
                    End If

                End If
            Next i

            '----------------------------------------------Cas 4 : NNA dans le col du profilé------------------------------------

            If TestFlange = False Then

                ' Case 4 is a single level at the curved boundary Trueb/2 - Tw/2 - Rc, used when
                ' no row placed yANP in the flange zone. Nwfref holds the flange steel before the
                ' boundary in tension; Nwf holds the flange steel past it and the rest of the
                ' profile in compression.
                Nwfref = 2 * (Section.Section.Bf / 2 - Section.Section.Tw / 2 - Section.Section.Rc) * Section.Section.Tf * (1 - Ratio) * f2
                Nwf = 2 * (Section.Section.Bf / 2 + Section.Section.Tw / 2 + Section.Section.Rc) * Section.Section.Tf * (1 - Ratio) * f2
                Nwf = Nwf + (A1 - 2 * Section.Section.Bf * Section.Section.Tf) * f2
                Nwf = Nwf + Section.Trueh * (Section.Trueb / 2 + Section.Section.Tw / 2 + Section.Section.Rc) * f1
                ' Trueh times the length already counted the profile steel as concrete. The
                ' profile steel other than the flanges, and the compressed flange parts, are
                ' therefore taken off at f1.
                Nwf = Nwf - (A1 - 2 * Section.Section.Bf * Section.Section.Tf) * f1
                Nwf = Nwf - 2 * (Section.Section.Bf / 2 + Section.Section.Tw / 2 + Section.Section.Rc) * Section.Section.Tf * f1

                ' Each row falls wholly above the level (compressed, replacing concrete), wholly
                ' below it (tension) or across it. A row across the level is split by the lengths
                ' on each side.
                For i = 1 To Section.nbBars
                    fitop = Math.Sqrt(Math.PI) * Section.TrueLongDiameter / 2
                    If Section.y(i - 1) - fitop / 2 > Section.Trueb / 2 - Section.Section.Tw / 2 - Section.Section.Rc Then
                        Nwf = Nwf + Section.Ny(i - 1) * fitop ^ 2 * (fsd - f1)
                    ElseIf Section.y(i - 1) + fitop / 2 < Section.Trueb / 2 - Section.Section.Tw / 2 - Section.Section.Rc Then
                        Nwfref = Nwfref + Section.Ny(i - 1) * fitop ^ 2 * fsd
                    Else
                        Nwf = Nwf + Section.Ny(i - 1) * fitop * (Section.y(i - 1) + fitop / 2 - (Section.Trueb / 2 - Section.Section.Tw / 2 - Section.Section.Rc)) * (fsd - f1)
                        Nwfref = Nwfref + Section.Ny(i - 1) * fitop * (Section.Trueb / 2 - Section.Section.Tw / 2 - Section.Section.Rc - (Section.y(i - 1) - fitop / 2)) * fsd
                    End If
                Next i

                If NEd >= Nwf - Nwfref Then
                    ' If NEd reaches this net force, yANP lies before the boundary in the flange
                    ' zone. It is solved back from the boundary at the flange-zone rate.
                    yANP = Section.Trueb / 2 - Section.Section.Tw / 2 - Section.Section.Rc - (NEd + Nwfref - Nwf) / ((Section.Trueh - 2 * Section.Section.Tf) * f1 + 4 * Section.Section.Tf * (1 - Ratio) * f2)

                    ' The moment uses the same factored flange term and displaced-concrete term as
                    ' case 3.
                    MNVRd = 2 * Section.Section.Tf * (yANP - (Section.Trueb - Section.Section.Bf) / 2) * (1 - Ratio) * f2 * (Section.Trueb / 2 + Section.Section.Bf / 2 - yANP)
                    MNVRd = MNVRd + Section.Trueh * yANP * f1 * (Section.Trueb - yANP) / 2
                    MNVRd = MNVRd - 2 * Section.Section.Tf * (yANP - (Section.Trueb - Section.Section.Bf) / 2) * f1 * (Section.Trueb / 4 + Section.Section.Bf / 4 - yANP / 2)

                    For i1 = 1 To Section.nbBars
                        dNref = 0.5 * Math.Sqrt(Math.PI) * Section.TrueLongDiameter
                        If Math.Abs(yANP - Section.y(i1 - 1)) < dNref / 2 Then
                            MNVRd = MNVRd + Section.Ny(i1 - 1) * dNref * (Section.y(i1 - 1) + dNref / 2 - yANP) * ((Section.y(i1 - 1) + dNref / 2 + yANP) / 2 - Section.Trueb / 2) * (fsd - f1)
                            MNVRd = MNVRd - Section.Ny(i1 - 1) * dNref * (yANP - (Section.y(i1 - 1) - dNref / 2)) * ((Section.y(i1 - 1) - dNref / 2 + yANP) / 2 - Section.Trueb / 2) * fsd
                        ElseIf Section.y(i1 - 1) > yANP Then
                            MNVRd = MNVRd + Section.Ny(i1 - 1) * (Math.PI * Section.TrueLongDiameter ^ 2 / 4) * (Section.y(i1 - 1) - Section.Trueb / 2) * (fsd - f1)
                        Else
                            MNVRd = MNVRd - Section.Ny(i1 - 1) * (Math.PI * Section.TrueLongDiameter ^ 2 / 4) * (Section.y(i1 - 1) - Section.Trueb / 2) * fsd
                        End If
                    Next i1
                    Exit Sub

                End If
            End If

            'NNA dans la zone courbe
            Nwfref = 2 * (Section.Section.Bf / 2 - Section.Section.Tw / 2) * Section.Section.Tf * (1 - Ratio) * f2
            ' The level moves to the web face, Trueb/2 - Tw/2. The flange steel before it is in
            ' tension and the steel past it compressed. Of the Rc² block with the constant factor,
            ' one copy goes to tension and one to compression.
            Nwf = 2 * (Section.Section.Bf / 2 + Section.Section.Tw / 2) * Section.Section.Tf * (1 - Ratio) * f2
            Nwfref = Nwfref + 0.42920367320510344 * Section.Section.Rc ^ 2 * f2
            Nwf = Nwf + 0.42920367320510344 * Section.Section.Rc ^ 2 * f2

            'acier dans l'ame
            Nwf = Nwf + (Section.Section.Ht - 2 * Section.Section.Tf) * Section.Section.Tw * f2

            ' The concrete past the web face is counted less the steel it contains: the compressed
            ' flange parts, one Rc² block and the whole web.
            Nwf = Nwf + Section.Trueh * (Section.Trueb / 2 + Section.Section.Tw / 2) * f1
            Nwf = Nwf - 2 * (Section.Section.Bf / 2 + Section.Section.Tw / 2) * Section.Section.Tf * f1
            Nwf = Nwf - 0.42920367320510344 * Section.Section.Rc ^ 2 * f1
            Nwf = Nwf - (Section.Section.Ht - 2 * Section.Section.Tf) * Section.Section.Tw * f1

            ' Bars are split about the web face, as in case 4.
            For i = 1 To Section.nbBars
                fitop = Math.Sqrt(Math.PI) * Section.TrueLongDiameter / 2
                If Section.y(i - 1) - fitop / 2 > Section.Trueb / 2 - Section.Section.Tw / 2 Then
                    Nwf = Nwf + Section.Ny(i - 1) * fitop ^ 2 * (fsd - f1)
                ElseIf Section.y(i - 1) + fitop / 2 < Section.Trueb / 2 - Section.Section.Tw / 2 Then
                    Nwfref = Nwfref + Section.Ny(i - 1) * fitop ^ 2 * fsd
                Else
                    Nwf = Nwf + Section.Ny(i - 1) * fitop * (Section.y(i - 1) + fitop / 2 - (Section.Trueb / 2 - Section.Section.Tw / 2)) * (fsd - f1)
                    Nwfref = Nwfref + Section.Ny(i - 1) * fitop * (Section.Trueb / 2 - Section.Section.Tw / 2 - (Section.y(i - 1) - fitop / 2)) * fsd
                End If
            Next i

            ' If NEd reaches the net force at the web face, yANP lies between the curved boundary
            ' and the web face. The code does not solve it directly; it evaluates force and moment
            ' at both ends and interpolates.
            If NEd >= Nwf - Nwfref Then
                zN = Section.Trueb / 2 - Section.Section.Tw / 2
                NwN1 = Nwf - Nwfref

                MNVRd1 = 0
                ' MNVRd1 is the moment with the level at zN. The flange term 2·(Bf²/4 - (Trueb/2 -
                ' zN)²)·Tf·(1 - Ratio)·f2 integrates the flange strips about the centre on both
                ' sides of zN. Then come a fixed term for the Rc² block and the concrete above zN
                ' at arm zN/2.
                MNVRd1 = MNVRd1 + 2 * (Section.Section.Bf ^ 2 / 4 - (Section.Trueb / 2 - zN) ^ 2) * Section.Section.Tf * (1 - Ratio) * f2
                MNVRd1 = MNVRd1 + 0.42920367320510344 * Section.Section.Rc ^ 2 * (Section.Section.Tw + 0.446736 * Section.Section.Rc) * f2
                MNVRd1 = MNVRd1 + (Section.Trueb - zN) * Section.Trueh * f1 * zN / 2
                ' Only the compressed half of each steel moment overlaps concrete. The displaced
                ' concrete is therefore taken off at half the steel term, with f1 in place of the
                ' steel stress.
                MNVRd1 = MNVRd1 - 2 * (Section.Section.Bf ^ 2 / 4 - (Section.Trueb / 2 - zN) ^ 2) * Section.Section.Tf * f1 / 2
                MNVRd1 = MNVRd1 - 0.42920367320510344 * Section.Section.Rc ^ 2 * (Section.Section.Tw + 0.446736 * Section.Section.Rc) / 2 * f1

                For i1 = 1 To Section.nbBars
                    dNref = 0.5 * Math.Sqrt(Math.PI) * Section.TrueLongDiameter
                    If Math.Abs(zN - Section.y(i1 - 1)) < dNref / 2 Then
                        MNVRd1 = MNVRd1 + Section.Ny(i1 - 1) * dNref * (Section.y(i1 - 1) + dNref / 2 - zN) * ((Section.y(i1 - 1) + dNref / 2 + zN) / 2 - Section.Trueb / 2) * (fsd - f1)
                        MNVRd1 = MNVRd1 - Section.Ny(i1 - 1) * dNref * (zN - (Section.y(i1 - 1) - dNref / 2)) * ((Section.y(i1 - 1) - dNref / 2 + zN) / 2 - Section.Trueb / 2) * fsd
                    ElseIf Section.y(i1 - 1) > zN Then
                        MNVRd1 = MNVRd1 + Section.Ny(i1 - 1) * (Math.PI * Section.TrueLongDiameter ^ 2 / 4) * (Section.y(i1 - 1) - Section.Trueb / 2) * (fsd - f1)
                    Else
                        MNVRd1 = MNVRd1 - Section.Ny(i1 - 1) * (Math.PI * Section.TrueLongDiameter ^ 2 / 4) * (Section.y(i1 - 1) - Section.Trueb / 2) * fsd
                    End If
                Next i1

                ' The second end of the bracket is Rc before the web face, which is the case-4
                ' boundary. The forces there are rebuilt with the case-4 formulas.
                zN2 = zN - Section.Section.Rc
                Nwfref = 2 * (Section.Section.Bf / 2 - Section.Section.Tw / 2 - Section.Section.Rc) * Section.Section.Tf * (1 - Ratio) * f2
                Nwf = 2 * (Section.Section.Bf / 2 + Section.Section.Tw / 2 + Section.Section.Rc) * Section.Section.Tf * (1 - Ratio) * f2
                Nwf = Nwf + (A1 - 2 * Section.Section.Bf * Section.Section.Tf) * f2
                Nwf = Nwf + Section.Trueh * (Section.Trueb / 2 + Section.Section.Tw / 2 + Section.Section.Rc) * f1
                Nwf = Nwf - (A1 - 2 * Section.Section.Bf * Section.Section.Tf) * f1
                Nwf = Nwf - 2 * (Section.Section.Bf / 2 + Section.Section.Tw / 2 + Section.Section.Rc) * Section.Section.Tf * f1

                For i = 1 To Section.nbBars
                    fitop = Math.Sqrt(Math.PI) * Section.TrueLongDiameter / 2
                    If Section.y(i - 1) - fitop / 2 > zN2 Then
                        Nwf = Nwf + Section.Ny(i - 1) * fitop ^ 2 * (fsd - f1)
                    ElseIf Section.y(i - 1) + fitop / 2 < zN2 Then
                        Nwfref = Nwfref + Section.Ny(i - 1) * fitop ^ 2 * fsd
                    Else
                        Nwf = Nwf + Section.Ny(i - 1) * fitop * (Section.y(i - 1) + fitop / 2 - zN2) * (fsd - f1)
                        Nwfref = Nwfref + Section.Ny(i - 1) * fitop * (zN2 - (Section.y(i - 1) - fitop / 2)) * fsd
                    End If
                Next i

                ' NwN2 is the net force at zN2. At this level, the profile steel other than the
                ' flanges is wholly compressed and centred, so no Rc² term enters MNVRd2.
                NwN2 = Nwf - Nwfref
                MNVRd2 = 0
                MNVRd2 = MNVRd2 + 2 * (Section.Section.Bf ^ 2 / 4 - (Section.Trueb / 2 - zN2) ^ 2) * Section.Section.Tf * (1 - Ratio) * f2
                MNVRd2 = MNVRd2 + (Section.Trueb - zN2) * Section.Trueh * f1 * zN2 / 2
                MNVRd2 = MNVRd2 - 2 * (Section.Section.Bf ^ 2 / 4 - (Section.Trueb / 2 - zN2) ^ 2) * Section.Section.Tf * f1 / 2

                For i1 = 1 To Section.nbBars
                    dNref = 0.5 * Math.Sqrt(Math.PI) * Section.TrueLongDiameter
                    If Math.Abs(zN2 - Section.y(i1 - 1)) < dNref / 2 Then
                        MNVRd2 = MNVRd2 + Section.Ny(i1 - 1) * dNref * (Section.y(i1 - 1) + dNref / 2 - zN2) * ((Section.y(i1 - 1) + dNref / 2 + zN2) / 2 - Section.Trueb / 2) * (fsd - f1)
                        MNVRd2 = MNVRd2 - Section.Ny(i1 - 1) * dNref * (zN2 - (Section.y(i1 - 1) - dNref / 2)) * ((Section.y(i1 - 1) - dNref / 2 + zN2) / 2 - Section.Trueb / 2) * fsd
                    ElseIf Section.y(i1 - 1) > zN2 Then
                        MNVRd2 = MNVRd2 + Section.Ny(i1 - 1) * (Math.PI * Section.TrueLongDiameter ^ 2 / 4) * (Section.y(i1 - 1) - Section.Trueb / 2) * (fsd - f1)
                    Else
                        MNVRd2 = MNVRd2 - Section.Ny(i1 - 1) * (Math.PI * Section.TrueLongDiameter ^ 2 / 4) * (Section.y(i1 - 1) - Section.Trueb / 2) * fsd
                    End If
                Next i1

                ' yANP and MNVRd are interpolated linearly on NEd between the two ends. For
                ' example, NwN1 = 100, NwN2 = 200, NEd = 150, zN = 60 and zN2 = 50 give yANP = 60
                ' + 50·(-10)/100 = 55, with MNVRd midway between MNVRd1 and MNVRd2. Equal NwN1 and
                ' NwN2 would divide by zero.
                yANP = zN + (NEd - NwN1) * (zN2 - zN) / (NwN2 - NwN1)
                MNVRd = MNVRd1 + (NEd - NwN1) * (MNVRd2 - MNVRd1) / (NwN2 - NwN1)
                Exit Sub
            End If

            '----------------------------------------------------Cas 5 : NNA dans l'âme-------------------------------------------------------- 

            'Test with reinforcement before the curve

            TestFlange = False
            ' Case 5 handles rows whose band overlaps the web, between Trueb/2 - Tw/2 and Trueb/2
            ' + Tw/2. It follows the same sequence of level, band and next strip, with the web now
            ' adding (Ht - 2·Tf) of steel per unit of y.
            For i = 1 To Section.nbBars
                fitop = Math.Sqrt(Math.PI) * Section.TrueLongDiameter / 2

                zref = Section.y(i - 1) - fitop / 2
                If zref + fitop > Section.Trueb / 2 - Section.Section.Tw / 2 And zref < Section.Trueb / 2 + Section.Section.Tw / 2 Then
                    NwN = 0
                    NwNref = 0
                    For i1 = 1 To Section.nbBars
                        If i1 < i Then
                            NwNref = NwNref + Section.Ny(i1 - 1) * Math.PI * Section.TrueLongDiameter ^ 2 / 4
                        Else
                            NwN = NwN + Section.Ny(i1 - 1) * Math.PI * Section.TrueLongDiameter ^ 2 / 4
                        End If
                    Next

                    ' At zref, the flange steel on both sides is split at zref, and the Rc² block
                    ' past the web is always compressed. The compressed share of the rest depends
                    ' on where zref falls: before the curved boundary, inside the curved part, or
                    ' in the web.
                    Nwf = NwN * fsd
                    Nwfref = NwNref * fsd
                    'NNA in the flange
                    Nwf = Nwf + 2 * (Section.Section.Bf / 2 + Section.Trueb / 2 - zref) * Section.Section.Tf * (1 - Ratio) * f2
                    Nwfref = Nwfref + 2 * (zref - (Section.Trueb / 2 - Section.Section.Bf / 2)) * Section.Section.Tf * (1 - Ratio) * f2

                    'Partie courbe
                    Nwf = Nwf + 0.42920367320510344 * Section.Section.Rc ^ 2 * f2

                    ' yw starts as all the concrete above zref, and each branch subtracts the
                    ' profile steel that lies above zref.
                    yw = Section.Trueh * (Section.Trueb - zref)
                    If zref < Section.Trueb / 2 - Section.Section.Tw / 2 - Section.Section.Rc Then
                        'NNa dans le col
                        Nwf = Nwf + 0.42920367320510344 * Section.Section.Rc ^ 2 * f2
                        Nwf = Nwf + (Section.Section.Ht - 2 * Section.Section.Tf) * Section.Section.Tw * f2
                        yw = yw - (A1 - 2 * Section.Section.Tf * (zref - (Section.Trueb - Section.Section.Bf) / 2))
                    ElseIf zref < Section.Trueb / 2 - Section.Section.Tw / 2 Then
                        'NNa dans l'intersection entre l'âme et le col
                        A = Math.Asin((zref - (Section.Trueb / 2 - Section.Section.Tw / 2 - Section.Section.Rc)) / Section.Section.Rc)
                        ' A = asin(d/Rc), where d is how far zref lies past the curved boundary.
                        ' This branch requires 0 ≤ d < Rc, which keeps asin in range. For d =
                        ' Rc/2, A = π/6 and AbwN1 ≈ (1 - 0.433 - 0.524)·Rc²/2 ≈ 0.022·Rc². Twice
                        ' AbwN1 goes to tension and the rest of the block stays compressed.
                        AbwN1 = (2 * Math.Sin(A) - Math.Sin(A) * Math.Cos(A) - A) * Section.Section.Rc ^ 2 / 2
                        Nwfref = Nwfref + 2 * AbwN1 * f2
                        Nwf = Nwf + (0.42920367320510344 * Section.Section.Rc ^ 2 - 2 * AbwN1) * f2
                        Nwf = Nwf + (Section.Section.Ht - 2 * Section.Section.Tf) * Section.Section.Tw * f2
                        yw = yw - (A1 - 2 * Section.Section.Tf * (zref - (Section.Trueb - Section.Section.Bf) / 2) - 2 * AbwN1)
                    Else
                        'NNa dans l'âme
                        Nwfref = Nwfref + 0.42920367320510344 * Section.Section.Rc ^ 2 * f2
                        Nwf = Nwf + (Section.Section.Ht - 2 * Section.Section.Tf) * (Section.Trueb / 2 + Section.Section.Tw / 2 - zref) * f2
                        Nwfref = Nwfref + (Section.Section.Ht - 2 * Section.Section.Tf) * (zref - Section.Trueb / 2 + Section.Section.Tw / 2) * f2
                        yw = yw - (2 * Section.Section.Tf * ((Section.Trueb + Section.Section.Bf) / 2 - zref) + 0.42920367320510344 * Section.Section.Rc ^ 2 + (Section.Section.Ht - 2 * Section.Section.Tf) * (Section.Trueb / 2 + Section.Section.Tw / 2 - zref))
                    End If
                    ' The compressed bars are taken out of the concrete last, once the compressed
                    ' profile part is known.
                    yw = yw - NwN
                    Nwf = Nwf + yw * f1

                    'si NNA dans l'âme uniquement
                    If NEd >= Nwf - Nwfref And zref > Section.Trueb / 2 - Section.Section.Tw / 2 Then
                        ' Here yANP lies between rows inside the web. The rate is (Trueh - Ht)·f1
                        ' for the concrete beside the profile, plus 2·(Ht - 2·Tf)·f2 for the web
                        ' and 4·Tf·(1 - Ratio)·f2 for the flanges.
                        yANP = zref - (NEd + Nwfref - Nwf) / ((Section.Trueh - Section.Section.Ht) * f1 + 2 * (Section.Section.Ht - 2 * Section.Section.Tf) * f2 + 4 * Section.Section.Tf * (1 - Ratio) * f2)
                    ElseIf NEd < Nwf - Nwfref Then
                        ' The band ends inside the web. Its flange slices and bars change side,
                        ' and then the profile part from zref to the band's top is moved according
                        ' to where zref starts.
                        If zref + fitop <= Section.Trueb / 2 + Section.Section.Tw / 2 Then
                            Nwf = Nwf - 2 * fitop * Section.Section.Tf * (1 - Ratio) * f2
                            Nwfref = Nwfref + 2 * fitop * Section.Section.Tf * (1 - Ratio) * f2

                            Nwf = Nwf - Section.Ny(i - 1) * fitop ^ 2 * fsd
                            Nwfref = Nwfref + Section.Ny(i - 1) * fitop ^ 2 * fsd

                            ' The band starts before the curved boundary, so a whole Rc² block
                            ' changes side, together with the web part from the web face to the
                            ' band's top.
                            If zref < Section.Trueb / 2 - Section.Section.Tw / 2 - Section.Section.Rc Then
                                Nwf = Nwf - 0.42920367320510344 * Section.Section.Rc ^ 2 * f2
                                Nwfref = Nwfref + 0.42920367320510344 * Section.Section.Rc ^ 2 * f2

                                Nwf = Nwf - (zref + fitop - (Section.Trueb - Section.Section.Tw) / 2) * (Section.Section.Ht - 2 * Section.Section.Tf) * f2
                                Nwfref = Nwfref + (zref + fitop - (Section.Trueb - Section.Section.Tw) / 2) * (Section.Section.Ht - 2 * Section.Section.Tf) * f2

                                ' yw is now the concrete inside the band, which leaves
                                ' compression: Trueh·fitop less the bars, the flange slices, the
                                ' Rc² block and the web slice.
                                yw = Section.Trueh * fitop
                                yw = yw - Section.Ny(i - 1) * fitop ^ 2
                                yw = yw - 2 * fitop * Section.Section.Tf
                                yw = yw - 0.42920367320510344 * Section.Section.Rc ^ 2
                                yw = yw - (zref + fitop - (Section.Trueb - Section.Section.Tw) / 2) * (Section.Section.Ht - 2 * Section.Section.Tf)

                                Nwf = Nwf - yw * f1

                            ElseIf zref < Section.Trueb / 2 - Section.Section.Tw / 2 Then 'NNA dans l'intersection entre l'âme et le col
                                ' The band starts inside the curved part, so only the block
                                ' remainder past zref changes side: the Rc² block less 2·AbwN1.
                                A = Math.Asin((zref - (Section.Trueb / 2 - Section.Section.Tw / 2 - Section.Section.Rc)) / Section.Section.Rc)
                                AbwN1 = (2 * Math.Sin(A) - Math.Sin(A) * Math.Cos(A) - A) * Section.Section.Rc ^ 2 / 2
                                Nwf = Nwf - (0.42920367320510344 * Section.Section.Rc ^ 2 - 2 * AbwN1) * f2
                                Nwfref = Nwfref + (0.42920367320510344 * Section.Section.Rc ^ 2 - 2 * AbwN1) * f2

                                Nwf = Nwf - (zref + fitop - (Section.Trueb - Section.Section.Tw) / 2) * (Section.Section.Ht - 2 * Section.Section.Tf) * f2
                                Nwfref = Nwfref + (zref + fitop - (Section.Trueb - Section.Section.Tw) / 2) * (Section.Section.Ht - 2 * Section.Section.Tf) * f2

                                yw = Section.Trueh * fitop
                                yw = yw - Section.Ny(i - 1) * fitop ^ 2
                                yw = yw - 2 * fitop * Section.Section.Tf
                                yw = yw - (0.42920367320510344 * Section.Section.Rc ^ 2 - 2 * AbwN1)
                                yw = yw - (zref + fitop - (Section.Trueb - Section.Section.Tw) / 2) * (Section.Section.Ht - 2 * Section.Section.Tf)
                                Nwf = Nwf - yw * f1

                            Else
                                'NNA dans l'âme
                                Nwf = Nwf - fitop * (Section.Section.Ht - 2 * Section.Section.Tf) * f2
                                Nwfref = Nwfref + fitop * (Section.Section.Ht - 2 * Section.Section.Tf) * f2

                                ' The band lies inside the web. The concrete in the band is fitop
                                ' times the width left after the bars and the full profile height
                                ' Ht.
                                yw = (Section.Trueh - Section.Ny(i - 1) * fitop - Section.Section.Ht) * fitop

                                Nwf = Nwf - yw * f1
                            End If

                            If NEd >= Nwf - Nwfref Then
                                ' The rate inside the band adds the bars' 2·Ny·fitop·fsd and
                                ' removes their width from the concrete.
                                yANP = zref + fitop - (NEd + Nwfref - Nwf) / ((Section.Trueh - Section.Section.Ht - Section.Ny(i - 1) * fitop) * f1 + 4 * Section.Section.Tf * (1 - Ratio) * f2 + 2 * Section.Ny(i - 1) * fitop * fsd + 2 * (Section.Section.Ht - 2 * Section.Section.Tf) * f2)
                            Else
                                'NNA plus bas, on verifie si c'est dans le col
                                If Section.y(i) - Math.Sqrt(Math.PI) * Section.TrueLongDiameter / 4 >= Section.Trueb / 2 + Section.Section.Bf / 2 Then
                                    ' This runs only when the next row starts at or past Trueb/2 +
                                    ' Bf/2. The web strip from this band's top to the far web
                                    ' face, Trueb/2 + Tw/2, is then moved and tested here.
                                    Nwf = Nwf - 2 * (Section.Trueb / 2 + Section.Section.Tw / 2 - (zref + fitop)) * Section.Section.Tf * (1 - Ratio) * f2
                                    Nwfref = Nwfref + 2 * (Section.Trueb / 2 + Section.Section.Tw / 2 - (zref + fitop)) * Section.Section.Tf * (1 - Ratio) * f2

                                    Nwf = Nwf - (Section.Trueb / 2 + Section.Section.Tw / 2 - (zref + fitop)) * (Section.Section.Ht - 2 * Section.Section.Tf) * f2
                                    Nwfref = Nwfref + (Section.Trueb / 2 + Section.Section.Tw / 2 - (zref + fitop)) * (Section.Section.Ht - 2 * Section.Section.Tf) * f2

                                    Nwf = Nwf - (Section.Trueb / 2 + Section.Section.Tw / 2 - (zref + fitop)) * (Section.Trueh - Section.Section.Ht) * f1
                                    If NEd >= Nwf - Nwfref Then
                                        ' yANP is solved back from the far web face at the web
                                        ' rate.
                                        yANP = Section.Trueb / 2 + Section.Section.Tw / 2 - (NEd + Nwfref - Nwf) / ((Section.Trueh - Section.Section.Ht) * f1 + 4 * Section.Section.Tf * (1 - Ratio) * f2 + 2 * (Section.Section.Ht - 2 * Section.Section.Tf) * f2)
                                    End If
                                End If
                            End If
                        Else
                            'NNA dans le col
                            Nwf = Nwf - 2 * (Section.Trueb / 2 + Section.Section.Tw / 2 - zref) * Section.Section.Tf * (1 - Ratio) * f2
                            ' The band runs past the web, so only the part from zref to the far
                            ' web face changes side: flange slices, bar slice, the curved or web
                            ' steel, and the concrete.
                            Nwfref = Nwfref + 2 * (Section.Trueb / 2 + Section.Section.Tw / 2 - zref) * Section.Section.Tf * (1 - Ratio) * f2

                            Nwf = Nwf - Section.Ny(i - 1) * fitop * (Section.Trueb / 2 + Section.Section.Tw / 2 - zref) * fsd
                            Nwfref = Nwfref + Section.Ny(i - 1) * fitop * (Section.Trueb / 2 + Section.Section.Tw / 2 - zref) * fsd

                            ' As in the case where the band ends inside the web, the profile steel
                            ' moved depends on whether zref starts before the curved boundary,
                            ' inside the curved part or in the web.
                            If zref < Section.Trueb / 2 - Section.Section.Tw / 2 - Section.Section.Rc Then
                                Nwf = Nwf - 0.42920367320510344 * Section.Section.Rc ^ 2 * f2
                                Nwfref = Nwfref + 0.42920367320510344 * Section.Section.Rc ^ 2 * f2
                                Nwf = Nwf - Section.Section.Tw * (Section.Section.Ht - 2 * Section.Section.Tf) * f2
                                Nwfref = Nwfref + Section.Section.Tw * (Section.Section.Ht - 2 * Section.Section.Tf) * f2

                                yw = Section.Trueh * (Section.Trueb / 2 + Section.Section.Tw / 2 - zref)
                                yw = yw - Section.Ny(i - 1) * fitop * (Section.Trueb / 2 + Section.Section.Tw / 2 - zref)
                                yw = yw - 2 * (Section.Trueb / 2 + Section.Section.Tw / 2 - zref) * Section.Section.Tf
                                yw = yw - 0.42920367320510344 * Section.Section.Rc ^ 2
                                yw = yw - Section.Section.Tw * (Section.Section.Ht - 2 * Section.Section.Tf)

                                Nwf = Nwf - yw * f1

                            ElseIf zref < Section.Trueb / 2 - Section.Section.Tw / 2 Then 'NNA dans l'intersection entre l'âme et le col
                                A = Math.Asin((zref - (Section.Trueb / 2 - Section.Section.Tw / 2 - Section.Section.Rc)) / Section.Section.Rc)
                                AbwN1 = (2 * Math.Sin(A) - Math.Sin(A) * Math.Cos(A) - A) * Section.Section.Rc ^ 2 / 2
                                Nwf = Nwf - (0.42920367320510344 * Section.Section.Rc ^ 2 - 2 * AbwN1) * f2
                                Nwfref = Nwfref + (0.42920367320510344 * Section.Section.Rc ^ 2 - 2 * AbwN1) * f2

                                Nwf = Nwf - Section.Section.Tw * (Section.Section.Ht - 2 * Section.Section.Tf) * f2
                                Nwfref = Nwfref + Section.Section.Tw * (Section.Section.Ht - 2 * Section.Section.Tf) * f2

                                yw = Section.Trueh * (Section.Trueb / 2 + Section.Section.Tw / 2 - zref)
                                yw = yw - Section.Ny(i - 1) * fitop * (Section.Trueb / 2 + Section.Section.Tw / 2 - zref)
                                yw = yw - 2 * (Section.Trueb / 2 + Section.Section.Tw / 2 - zref) * Section.Section.Tf
                                yw = yw - (0.42920367320510344 * Section.Section.Rc ^ 2 - 2 * AbwN1)
                                yw = yw - Section.Section.Tw * (Section.Section.Ht - 2 * Section.Section.Tf)
                                Nwf = Nwf - yw * f1

                            Else 'NNA en dehors de la zone courbe
                                Nwf = Nwf - (Section.Trueb / 2 + Section.Section.Tw / 2 - zref) * (Section.Section.Ht - 2 * Section.Section.Tf) * f2
                                Nwfref = Nwfref + (Section.Trueb / 2 + Section.Section.Tw / 2 - zref) * (Section.Section.Ht - 2 * Section.Section.Tf) * f2

                                yw = Section.Trueh * (Section.Trueb / 2 + Section.Section.Tw / 2 - zref)
                                yw = yw - Section.Ny(i - 1) * fitop * (Section.Trueb / 2 + Section.Section.Tw / 2 - zref)
                                yw = yw - 2 * (Section.Trueb / 2 + Section.Section.Tw / 2 - zref) * Section.Section.Tf
                                yw = yw - (Section.Trueb / 2 + Section.Section.Tw / 2 - zref) * (Section.Section.Ht - 2 * Section.Section.Tf)
                                Nwf = Nwf - yw * f1
                            End If
                            If NEd >= Nwf - Nwfref Then 'on est sur le col
                                ' yANP is solved back from the far web face with the band rate:
                                ' web, flanges, bars and the concrete left after them.
                                yANP = Section.Trueb / 2 + Section.Section.Tw / 2 - (NEd + Nwfref - Nwf) / ((Section.Trueh - Section.Section.Ht - Section.Ny(i - 1) * fitop) * f1 + 4 * Section.Section.Tf * (1 - Ratio) * f2 + 2 * Section.Ny(i - 1) * fitop * fsd + 2 * (Section.Section.Ht - 2 * Section.Section.Tf) * f2)
                            End If
                        End If
                    End If
                    If yANP > 0 Then
                        TestFlange = True
                        MNVRd = 0

                        ' This is the moment with yANP in the web. Each flange and the web give
                        ' width·(half-width² - (Trueb/2 - yANP)²) at their stress, from
                        ' integrating about the centre on both sides of yANP. The Rc² block adds a
                        ' fixed term.
                        MNVRd = MNVRd + 2 * (Section.Section.Bf ^ 2 / 4 - (Section.Trueb / 2 - yANP) ^ 2) * Section.Section.Tf * (1 - Ratio) * f2
                        MNVRd = MNVRd + (Section.Section.Tw ^ 2 / 4 - (Section.Trueb / 2 - yANP) ^ 2) * (Section.Section.Ht - 2 * Section.Section.Tf) * f2
                        MNVRd = MNVRd + 0.42920367320510344 * Section.Section.Rc ^ 2 * (Section.Section.Tw + 0.446736 * Section.Section.Rc) * f2

                        ' The concrete term counts the whole rectangle above yANP. The following
                        ' lines take off, at f1, the compressed half of each steel term.
                        MNVRd = MNVRd + Section.Trueh * (Section.Trueb - yANP) * f1 * yANP / 2
                        MNVRd = MNVRd - 0.42920367320510344 * Section.Section.Rc ^ 2 * (Section.Section.Tw + 0.446736 * Section.Section.Rc) * f1 / 2
                        MNVRd = MNVRd - 2 * (Section.Section.Bf ^ 2 / 4 - (Section.Trueb / 2 - yANP) ^ 2) * Section.Section.Tf * f1 / 2
                        MNVRd = MNVRd - (Section.Section.Tw ^ 2 / 4 - (Section.Trueb / 2 - yANP) ^ 2) * (Section.Section.Ht - 2 * Section.Section.Tf) * f1 / 2

                        For i1 = 1 To Section.nbBars
                            dNref = 0.5 * Math.Sqrt(Math.PI) * Section.TrueLongDiameter
                            If Math.Abs(yANP - Section.y(i1 - 1)) < dNref / 2 Then
                                MNVRd = MNVRd + Section.Ny(i1 - 1) * dNref * (Section.y(i1 - 1) + dNref / 2 - yANP) * ((Section.y(i1 - 1) + dNref / 2 + yANP) / 2 - Section.Trueb / 2) * (fsd - f1)
                                MNVRd = MNVRd - Section.Ny(i1 - 1) * dNref * (yANP - (Section.y(i1 - 1) - dNref / 2)) * ((Section.y(i1 - 1) - dNref / 2 + yANP) / 2 - Section.Trueb / 2) * fsd
                            ElseIf Section.y(i1 - 1) > yANP Then
                                MNVRd = MNVRd + Section.Ny(i1 - 1) * (Math.PI * Section.TrueLongDiameter ^ 2 / 4) * (Section.y(i1 - 1) - Section.Trueb / 2) * (fsd - f1)
                            Else
                                MNVRd = MNVRd - Section.Ny(i1 - 1) * (Math.PI * Section.TrueLongDiameter ^ 2 / 4) * (Section.y(i1 - 1) - Section.Trueb / 2) * fsd
                            End If
                        Next i1
                        Exit Sub
                    End If

                End If

            Next i

            'test with no reinforcement before the curved part
            If TestFlange = False Then
                ' No row placed yANP in the web. The level is tested at the far web face, Trueb/2
                ' + Tw/2, with the flange parts before it, one Rc² block and the whole web in
                ' tension.
                Nwfref = 2 * (Section.Section.Bf / 2 + Section.Section.Tw / 2) * Section.Section.Tf * (1 - Ratio) * f2
                Nwfref = Nwfref + 0.42920367320510344 * Section.Section.Rc ^ 2 * f2
                Nwfref = Nwfref + Section.Section.Tw * (Section.Section.Ht - 2 * Section.Section.Tf) * f2

                Nwf = 2 * (Section.Section.Bf / 2 - Section.Section.Tw / 2) * Section.Section.Tf * (1 - Ratio) * f2
                Nwf = Nwf + 0.42920367320510344 * Section.Section.Rc ^ 2 * f2
                ' The concrete past the far face is counted less the compressed flange parts and
                ' the Rc² block that lie there.
                Nwf = Nwf + Section.Trueh * (Section.Trueb / 2 - Section.Section.Tw / 2) * f1
                Nwf = Nwf - (2 * (Section.Section.Bf / 2 - Section.Section.Tw / 2) * Section.Section.Tf + 0.42920367320510344 * Section.Section.Rc ^ 2) * f1

                For i = 1 To Section.nbBars
                    fitop = Math.Sqrt(Math.PI) * Section.TrueLongDiameter / 2
                    If Section.y(i - 1) - fitop / 2 > (Section.Trueb + Section.Section.Tw) / 2 Then
                        Nwf = Nwf + Section.Ny(i - 1) * fitop ^ 2 * (fsd - f1)
                    ElseIf Section.y(i - 1) + fitop / 2 < (Section.Trueb + Section.Section.Tw) / 2 Then
                        Nwfref = Nwfref + Section.Ny(i - 1) * fitop ^ 2 * fsd
                    Else
                        Nwf = Nwf + Section.Ny(i - 1) * fitop * (Section.y(i - 1) + fitop / 2 - (Section.Trueb + Section.Section.Tw) / 2) * (fsd - f1)
                        Nwfref = Nwfref + Section.Ny(i - 1) * fitop * ((Section.Trueb + Section.Section.Tw) / 2 - (Section.y(i - 1) - fitop / 2)) * fsd
                    End If
                Next i

                If NEd >= Nwf - Nwfref Then
                    ' yANP is solved back from the far web face at the web rate.
                    yANP = Section.Trueb / 2 + Section.Section.Tw / 2 - (NEd + Nwfref - Nwf) / ((Section.Trueh - Section.Section.Ht) * f1 + 4 * Section.Section.Tf * (1 - Ratio) * f2 + 2 * (Section.Section.Ht - 2 * Section.Section.Tf) * f2)
                    MNVRd = 0
                    MNVRd = MNVRd + 2 * (Section.Section.Bf ^ 2 / 4 - (Section.Trueb / 2 - yANP) ^ 2) * Section.Section.Tf * (1 - Ratio) * f2
                    MNVRd = MNVRd + (Section.Section.Tw ^ 2 / 4 - (Section.Trueb / 2 - yANP) ^ 2) * (Section.Section.Ht - 2 * Section.Section.Tf) * f2

                    MNVRd = MNVRd + 0.42920367320510344 * Section.Section.Rc ^ 2 * (Section.Section.Tw + 0.446736 * Section.Section.Rc) * f2

                    MNVRd = MNVRd + Section.Trueh * (Section.Trueb - yANP) * f1 * yANP / 2
                    MNVRd = MNVRd - 0.42920367320510344 * Section.Section.Rc ^ 2 * (Section.Section.Tw / 2 + 0.223368 * Section.Section.Rc) * f1

                    'partie courbe
                    MNVRd = MNVRd - 2 * Section.Section.Tf * (Section.Trueb / 2 + Section.Section.Bf / 2 - yANP) * (Section.Section.Bf / 4 - Section.Trueb / 4 + yANP / 2) * f1
                    ' The concrete displaced by the compressed web slice, (Ht - 2·Tf)·(Trueb/2 +
                    ' Tw/2 - yANP), is removed at its centroid arm, (yANP + Trueb/2 + Tw/2)/2 -
                    ' Trueb/2. The flange slice is treated the same way just above.
                    MNVRd = MNVRd - (Section.Section.Ht - 2 * Section.Section.Tf) * (Section.Trueb / 2 + Section.Section.Tw / 2 - yANP) * (Section.Section.Tw / 4 - Section.Trueb / 4 + yANP / 2) * f1

                    For i1 = 1 To Section.nbBars
                        dNref = 0.5 * Math.Sqrt(Math.PI) * Section.TrueLongDiameter
                        If Math.Abs(yANP - Section.y(i1 - 1)) < dNref / 2 Then
                            MNVRd = MNVRd + Section.Ny(i1 - 1) * dNref * (Section.y(i1 - 1) + dNref / 2 - yANP) * ((Section.y(i1 - 1) + dNref / 2 + yANP) / 2 - Section.Trueb / 2) * (fsd - f1)
                            MNVRd = MNVRd - Section.Ny(i1 - 1) * dNref * (yANP - (Section.y(i1 - 1) - dNref / 2)) * ((Section.y(i1 - 1) - dNref / 2 + yANP) / 2 - Section.Trueb / 2) * fsd
                        ElseIf Section.y(i1 - 1) > yANP Then
                            MNVRd = MNVRd + Section.Ny(i1 - 1) * (Math.PI * Section.TrueLongDiameter ^ 2 / 4) * (Section.y(i1 - 1) - Section.Trueb / 2) * (fsd - f1)
                        Else
                            MNVRd = MNVRd - Section.Ny(i1 - 1) * (Math.PI * Section.TrueLongDiameter ^ 2 / 4) * (Section.y(i1 - 1) - Section.Trueb / 2) * fsd
                        End If
                    Next i1
                    Exit Sub
                End If
            End If

            'Aciers dans le rayon de congé quand il est en dehors de la NNA

            Nwfref = 2 * (Section.Section.Bf / 2 + Section.Section.Tw / 2 + Section.Section.Rc) * Section.Section.Tf * (1 - Ratio) * f2
            ' The next level is the second curved boundary, Trueb/2 + Tw/2 + Rc. The Rc² factor
            ' here is twice the per-block one, so both blocks and the web are in tension, and only
            ' the flange parts past the boundary are compressed.
            Nwf = 2 * (Section.Section.Bf / 2 - Section.Section.Tw / 2 - Section.Section.Rc) * Section.Section.Tf * (1 - Ratio) * f2
            Nwfref = Nwfref + 0.8584073464102069 * Section.Section.Rc ^ 2 * f2
            Nwfref = Nwfref + (Section.Section.Ht - 2 * Section.Section.Tf) * Section.Section.Tw * f2
            Nwf = Nwf + Section.Trueh * (Section.Trueb / 2 - Section.Section.Tw / 2 - Section.Section.Rc) * f1
            Nwf = Nwf - 2 * (Section.Section.Bf / 2 - Section.Section.Tw / 2 - Section.Section.Rc) * Section.Section.Tf * f1

            For i = 1 To Section.nbBars
                fitop = Math.Sqrt(Math.PI) * Section.TrueLongDiameter / 2
                ' Bars are split about the second curved boundary.
                If Section.y(i - 1) - fitop / 2 > Section.Trueb / 2 + Section.Section.Tw / 2 + Section.Section.Rc Then
                    Nwf = Nwf + Section.Ny(i - 1) * fitop ^ 2 * (fsd - f1)
                ElseIf Section.y(i - 1) + fitop / 2 < Section.Trueb / 2 + Section.Section.Tw / 2 + Section.Section.Rc Then
                    Nwfref = Nwfref + Section.Ny(i - 1) * fitop ^ 2 * fsd
                Else
                    Nwf = Nwf + Section.Ny(i - 1) * fitop * (Section.y(i - 1) + fitop / 2 - (Section.Trueb / 2 + Section.Section.Tw / 2 + Section.Section.Rc)) * (fsd - f1)
                    Nwfref = Nwfref + Section.Ny(i - 1) * fitop * (Section.Trueb / 2 + Section.Section.Tw / 2 + Section.Section.Rc - (Section.y(i - 1) - fitop / 2)) * fsd
                End If
            Next i

            'Now if the NNA is in the curved zone
            If NEd >= Nwf - Nwfref Then
                ' If NEd reaches this net force, yANP lies between the far web face and the second
                ' boundary. It is interpolated between these two ends, as for the first curved
                ' part.
                zN = Section.Trueb / 2 + Section.Section.Tw / 2 + Section.Section.Rc
                NwN1 = Nwf - Nwfref
                MNVRd1 = 0
                MNVRd1 = MNVRd1 + 2 * (Section.Section.Bf ^ 2 / 4 - (Section.Trueb / 2 - zN) ^ 2) * Section.Section.Tf * (1 - Ratio) * f2
                MNVRd1 = MNVRd1 + (Section.Trueb - zN) * Section.Trueh * f1 * zN / 2
                ' At zN only the flange parts past it are compressed. Their displaced concrete is
                ' removed at their centroid arm, Bf/4 + Tw/4 + Rc/2, measured from the centre.
                MNVRd1 = MNVRd1 - 2 * (Section.Section.Bf / 2 - Section.Section.Tw / 2 - Section.Section.Rc) * Section.Section.Tf * (Section.Section.Bf / 4 + Section.Section.Tw / 4 + Section.Section.Rc / 2) * f1

                For i1 = 1 To Section.nbBars
                    dNref = 0.5 * Math.Sqrt(Math.PI) * Section.TrueLongDiameter
                    If Math.Abs(zN - Section.y(i1 - 1)) < dNref / 2 Then
                        MNVRd1 = MNVRd1 + Section.Ny(i1 - 1) * dNref * (Section.y(i1 - 1) + dNref / 2 - zN) * ((Section.y(i1 - 1) + dNref / 2 + zN) / 2 - Section.Trueb / 2) * (fsd - f1)
                        MNVRd1 = MNVRd1 - Section.Ny(i1 - 1) * dNref * (zN - (Section.y(i1 - 1) - dNref / 2)) * ((Section.y(i1 - 1) - dNref / 2 + zN) / 2 - Section.Trueb / 2) * fsd
                    ElseIf Section.y(i1 - 1) > zN Then
                        MNVRd1 = MNVRd1 + Section.Ny(i1 - 1) * (Math.PI * Section.TrueLongDiameter ^ 2 / 4) * (Section.y(i1 - 1) - Section.Trueb / 2) * (fsd - f1)
                    Else
                        MNVRd1 = MNVRd1 - Section.Ny(i1 - 1) * (Math.PI * Section.TrueLongDiameter ^ 2 / 4) * (Section.y(i1 - 1) - Section.Trueb / 2) * fsd
                    End If
                Next i1

                ' The second end is at the far web face. Its forces are rebuilt with the same
                ' terms as the earlier test at that face.
                zN2 = zN - Section.Section.Rc
                Nwfref = 2 * (Section.Section.Bf / 2 + Section.Section.Tw / 2) * Section.Section.Tf * (1 - Ratio) * f2
                Nwf = 2 * (Section.Section.Bf / 2 - Section.Section.Tw / 2) * Section.Section.Tf * (1 - Ratio) * f2
                Nwfref = Nwfref + 0.42920367320510344 * Section.Section.Rc ^ 2 * f2
                Nwf = Nwf + 0.42920367320510344 * Section.Section.Rc ^ 2 * f2
                Nwfref = Nwfref + (Section.Section.Ht - 2 * Section.Section.Tf) * Section.Section.Tw * f2
                Nwf = Nwf + Section.Trueh * (Section.Trueb / 2 - Section.Section.Tw / 2) * f1
                Nwf = Nwf - 0.42920367320510344 * Section.Section.Rc ^ 2 * f1
                Nwf = Nwf - 2 * (Section.Section.Bf / 2 - Section.Section.Tw / 2) * Section.Section.Tf * f1

                For i = 1 To Section.nbBars
                    fitop = Math.Sqrt(Math.PI) * Section.TrueLongDiameter / 2
                    If Section.y(i - 1) - fitop / 2 > zN2 Then
                        Nwf = Nwf + Section.Ny(i - 1) * fitop ^ 2 * (fsd - f1)
                    ElseIf Section.y(i - 1) + fitop / 2 < zN2 Then
                        Nwfref = Nwfref + Section.Ny(i - 1) * fitop ^ 2 * fsd
                    Else
                        Nwf = Nwf + Section.Ny(i - 1) * fitop * (Section.y(i - 1) + fitop / 2 - zN2) * (fsd - f1)
                        Nwfref = Nwfref + Section.Ny(i - 1) * fitop * (zN2 - (Section.y(i - 1) - fitop / 2)) * fsd
                    End If
                Next i

                NwN2 = Nwf - Nwfref
                MNVRd2 = 0
                MNVRd2 = MNVRd2 + 2 * (Section.Section.Bf ^ 2 / 4 - (Section.Trueb / 2 - zN2) ^ 2) * Section.Section.Tf * (1 - Ratio) * f2
                MNVRd2 = MNVRd2 + 0.42920367320510344 * Section.Section.Rc ^ 2 * (Section.Section.Tw + 0.446736 * Section.Section.Rc) * f2
                MNVRd2 = MNVRd2 + (Section.Trueb - zN2) * Section.Trueh * f1 * zN2 / 2
                MNVRd2 = MNVRd2 - 2 * (Section.Section.Bf / 2 - Section.Section.Tw / 2) * Section.Section.Tf * (Section.Section.Bf / 4 + Section.Section.Tw / 4) * f1
                MNVRd2 = MNVRd2 - 0.42920367320510344 * Section.Section.Rc ^ 2 * (Section.Section.Tw / 2 + 0.223368 * Section.Section.Rc) * f1

                For i1 = 1 To Section.nbBars
                    dNref = 0.5 * Math.Sqrt(Math.PI) * Section.TrueLongDiameter
                    If Math.Abs(zN2 - Section.y(i1 - 1)) < dNref / 2 Then
                        MNVRd2 = MNVRd2 + Section.Ny(i1 - 1) * dNref * (Section.y(i1 - 1) + dNref / 2 - zN2) * ((Section.y(i1 - 1) + dNref / 2 + zN2) / 2 - Section.Trueb / 2) * (fsd - f1)
                        MNVRd2 = MNVRd2 - Section.Ny(i1 - 1) * dNref * (zN2 - (Section.y(i1 - 1) - dNref / 2)) * ((Section.y(i1 - 1) - dNref / 2 + zN2) / 2 - Section.Trueb / 2) * fsd
                    ElseIf Section.y(i1 - 1) > zN2 Then
                        MNVRd2 = MNVRd2 + Section.Ny(i1 - 1) * (Math.PI * Section.TrueLongDiameter ^ 2 / 4) * (Section.y(i1 - 1) - Section.Trueb / 2) * (fsd - f1)
                    Else
                        MNVRd2 = MNVRd2 - Section.Ny(i1 - 1) * (Math.PI * Section.TrueLongDiameter ^ 2 / 4) * (Section.y(i1 - 1) - Section.Trueb / 2) * fsd
                    End If
                Next i1

                ' This is the same interpolation as for the first curved part. Equal NwN1 and NwN2
                ' would divide by zero.
                yANP = zN + (NEd - NwN1) * (zN2 - zN) / (NwN2 - NwN1)
                MNVRd = MNVRd1 + (NEd - NwN1) * (MNVRd2 - MNVRd1) / (NwN2 - NwN1)
                Exit Sub
            End If

            '-----------------------------Cas 6 : NNA entre le congé et la semelle inférieure

            TestFlange = False
            ' Case 6 handles rows whose band reaches past the second curved boundary and starts
            ' before the far flange edge, (Trueb + Bf)/2. It runs the same level, band and
            ' next-strip tests, now with the flange-zone rate.
            For i = 1 To Section.nbBars
                fitop = Math.Sqrt(Math.PI) * Section.TrueLongDiameter / 2

                zref = Section.y(i - 1) - fitop / 2
                If zref + fitop > Section.Trueb / 2 + Section.Section.Tw / 2 + Section.Section.Rc And zref < Section.Trueb / 2 + Section.Section.Bf / 2 Then
                    NwN = 0
                    NwNref = 0
                    For i1 = 1 To Section.nbBars
                        If i1 < i Then
                            NwNref = NwNref + Section.Ny(i1 - 1) * Math.PI * Section.TrueLongDiameter ^ 2 / 4
                        Else
                            NwN = NwN + Section.Ny(i1 - 1) * Math.PI * Section.TrueLongDiameter ^ 2 / 4
                        End If
                    Next

                    Nwf = NwN * fsd
                    Nwfref = NwNref * fsd
                    Nwf = Nwf + 2 * (Section.Section.Bf / 2 + Section.Trueb / 2 - zref) * Section.Section.Tf * (1 - Ratio) * f2
                    Nwfref = Nwfref + 2 * (zref - (Section.Trueb / 2 - Section.Section.Bf / 2)) * Section.Section.Tf * (1 - Ratio) * f2

                    ' The compressed profile above zref is chosen by where zref lies: before the
                    ' first boundary, in the first curved part, in the web, in the second curved
                    ' part, or past it.
                    yw = Section.Trueh * (Section.Trueb - zref)
                    If zref < Section.Trueb / 2 - Section.Section.Tw / 2 - Section.Section.Rc Then
                        Nwf = Nwf + (A1 - 2 * Section.Section.Bf * Section.Section.Tf) * f2
                        yw = yw - (A1 - 2 * Section.Section.Tf * (zref - (Section.Trueb - Section.Section.Bf) / 2))
                    ElseIf zref < Section.Trueb / 2 - Section.Section.Tw / 2 Then
                        A = Math.Asin((zref - (Section.Trueb / 2 - Section.Section.Tw / 2 - Section.Section.Rc)) / Section.Section.Rc)
                        AbwN1 = (2 * Math.Sin(A) - Math.Sin(A) * Math.Cos(A) - A) * Section.Section.Rc ^ 2 / 2
                        Nwfref = Nwfref + 2 * AbwN1 * f2
                        Nwf = Nwf + (0.8584073464102069 * Section.Section.Rc ^ 2 - 2 * AbwN1) * f2
                        Nwf = Nwf + (Section.Section.Ht - 2 * Section.Section.Tf) * Section.Section.Tw * f2
                        yw = yw - (A1 - 2 * Section.Section.Tf * (zref - (Section.Trueb - Section.Section.Bf) / 2) - 2 * AbwN1)
                    ElseIf zref < Section.Trueb / 2 + Section.Section.Tw / 2 Then
                        Nwfref = Nwfref + 0.42920367320510344 * Section.Section.Rc ^ 2 * f2
                        Nwf = Nwf + 0.42920367320510344 * Section.Section.Rc ^ 2 * f2
                        Nwf = Nwf + (Section.Section.Ht - 2 * Section.Section.Tf) * (Section.Trueb / 2 + Section.Section.Tw / 2 - zref) * f2
                        Nwfref = Nwfref + (Section.Section.Ht - 2 * Section.Section.Tf) * (zref - Section.Trueb / 2 + Section.Section.Tw / 2) * f2
                        yw = yw - (A1 - 2 * Section.Section.Tf * (zref - (Section.Trueb - Section.Section.Bf) / 2) - 0.42920367320510344 * Section.Section.Rc ^ 2 - (Section.Section.Ht - 2 * Section.Section.Tf) * (zref - Section.Trueb / 2 + Section.Section.Tw / 2))
                    ElseIf zref < Section.Trueb / 2 + Section.Section.Tw / 2 + Section.Section.Rc Then
                        ' In the second curved part, the asin distance is measured back from
                        ' Trueb/2 + Tw/2 + Rc. Here 2·AbwN1 is the portion still compressed, and
                        ' the rest of both blocks, with the web, is in tension.
                        A = Math.Asin((Section.Trueb / 2 + Section.Section.Tw / 2 + Section.Section.Rc - zref) / Section.Section.Rc)
                        AbwN1 = (2 * Math.Sin(A) - Math.Sin(A) * Math.Cos(A) - A) * Section.Section.Rc ^ 2 / 2
                        Nwf = Nwf + 2 * AbwN1 * f2
                        Nwfref = Nwfref + (0.8584073464102069 * Section.Section.Rc ^ 2 - 2 * AbwN1) * f2
                        Nwfref = Nwfref + (Section.Section.Ht - 2 * Section.Section.Tf) * Section.Section.Tw * f2
                        yw = yw - (2 * Section.Section.Tf * ((Section.Trueb + Section.Section.Bf) / 2 - zref) + 2 * AbwN1)
                    Else
                        ' Past the second boundary, all the profile steel other than the flanges
                        ' is in tension.
                        Nwfref = Nwfref + 0.8584073464102069 * Section.Section.Rc ^ 2 * f2
                        Nwfref = Nwfref + (Section.Section.Ht - 2 * Section.Section.Tf) * Section.Section.Tw * f2
                        yw = yw - 2 * Section.Section.Tf * ((Section.Trueb + Section.Section.Bf) / 2 - zref)
                    End If
                    yw = yw - NwN
                    Nwf = Nwf + yw * f1

                    If NEd >= Nwf - Nwfref And zref > Section.Trueb / 2 + Section.Section.Tw / 2 + Section.Section.Rc Then
                        ' Between rows past the second boundary, the rate is the flange-zone rate
                        ' from case 3.
                        yANP = zref - (NEd + Nwfref - Nwf) / ((Section.Trueh - 2 * Section.Section.Tf) * f1 + 4 * Section.Section.Tf * (1 - Ratio) * f2)
                    ElseIf NEd < Nwf - Nwfref Then
                        Nwf = Nwf - Section.Ny(i - 1) * fitop ^ 2 * fsd
                        Nwfref = Nwfref + Section.Ny(i - 1) * fitop ^ 2 * fsd
                        ' If the band ends before the far flange edge, flange slices of height
                        ' fitop change side, plus whatever profile part zref selects. Otherwise
                        ' only the part up to the flange edge moves, in the branch below.
                        If zref + fitop <= Section.Trueb / 2 + Section.Section.Bf / 2 Then
                            Nwf = Nwf - 2 * fitop * Section.Section.Tf * (1 - Ratio) * f2
                            Nwfref = Nwfref + 2 * fitop * Section.Section.Tf * (1 - Ratio) * f2
                            If zref < Section.Trueb / 2 - Section.Section.Tw / 2 - Section.Section.Rc Then
                                Nwf = Nwf - 0.8584073464102069 * Section.Section.Rc ^ 2 * f2
                                Nwfref = Nwfref + 0.8584073464102069 * Section.Section.Rc ^ 2 * f2
                                Nwf = Nwf - Section.Section.Tw * (Section.Section.Ht - 2 * Section.Section.Tf) * f2
                                Nwfref = Nwfref + Section.Section.Tw * (Section.Section.Ht - 2 * Section.Section.Tf) * f2
                                yw = Section.Trueh * fitop
                                yw = yw - Section.Ny(i - 1) * fitop ^ 2
                                yw = yw - 2 * fitop * Section.Section.Tf
                                yw = yw - 0.8584073464102069 * Section.Section.Rc ^ 2
                                yw = yw - Section.Section.Tw * (Section.Section.Ht - 2 * Section.Section.Tf)
                                Nwf = Nwf - yw * f1
                            ElseIf zref < Section.Trueb / 2 - Section.Section.Tw / 2 Then
                                A = Math.Asin((zref - (Section.Trueb / 2 - Section.Section.Tw / 2 - Section.Section.Rc)) / Section.Section.Rc)
                                AbwN1 = (2 * Math.Sin(A) - Math.Sin(A) * Math.Cos(A) - A) * Section.Section.Rc ^ 2 / 2
                                Nwf = Nwf - (0.8584073464102069 * Section.Section.Rc ^ 2 - 2 * AbwN1) * f2
                                Nwfref = Nwfref + (0.8584073464102069 * Section.Section.Rc ^ 2 - 2 * AbwN1) * f2
                                Nwf = Nwf - Section.Section.Tw * (Section.Section.Ht - 2 * Section.Section.Tf) * f2
                                Nwfref = Nwfref + Section.Section.Tw * (Section.Section.Ht - 2 * Section.Section.Tf) * f2
                                yw = Section.Trueh * fitop
                                yw = yw - Section.Ny(i - 1) * fitop ^ 2
                                yw = yw - 2 * fitop * Section.Section.Tf
                                yw = yw - (0.8584073464102069 * Section.Section.Rc ^ 2 - 2 * AbwN1)
                                yw = yw - Section.Section.Tw * (Section.Section.Ht - 2 * Section.Section.Tf)
                                Nwf = Nwf - yw * f1
                            ElseIf zref < Section.Trueb / 2 + Section.Section.Tw / 2 Then
                                Nwf = Nwf - (Section.Trueb / 2 + Section.Section.Tw / 2 - zref) * (Section.Section.Ht - 2 * Section.Section.Tf) * f2
                                Nwfref = Nwfref + (Section.Trueb / 2 + Section.Section.Tw / 2 - zref) * (Section.Section.Ht - 2 * Section.Section.Tf) * f2
                                Nwf = Nwf - 0.42920367320510344 * Section.Section.Rc ^ 2 * f2
                                Nwfref = Nwfref + 0.42920367320510344 * Section.Section.Rc ^ 2 * f2
                                yw = Section.Trueh * fitop
                                yw = yw - Section.Ny(i - 1) * fitop ^ 2
                                yw = yw - 2 * fitop * Section.Section.Tf
                                yw = yw - 0.42920367320510344 * Section.Section.Rc ^ 2
                                yw = yw - (Section.Trueb / 2 + Section.Section.Tw / 2 - zref) * (Section.Section.Ht - 2 * Section.Section.Tf)
                                Nwf = Nwf - yw * f1
                            ElseIf zref < Section.Trueb / 2 + Section.Section.Tw / 2 + Section.Section.Rc Then
                                A = Math.Asin((Section.Trueb / 2 + Section.Section.Tw / 2 + Section.Section.Rc - zref) / Section.Section.Rc)
                                AbwN1 = (2 * Math.Sin(A) - Math.Sin(A) * Math.Cos(A) - A) * Section.Section.Rc ^ 2 / 2
                                Nwf = Nwf - 2 * AbwN1 * f2
                                Nwfref = Nwfref + 2 * AbwN1 * f2
                                yw = Section.Trueh * fitop
                                yw = yw - Section.Ny(i - 1) * fitop ^ 2
                                yw = yw - 2 * fitop * Section.Section.Tf
                                yw = yw - 2 * AbwN1
                                Nwf = Nwf - yw * f1
                            Else
                                yw = Section.Trueh * fitop
                                yw = yw - Section.Ny(i - 1) * fitop ^ 2
                                yw = yw - 2 * fitop * Section.Section.Tf
                                Nwf = Nwf - yw * f1
                            End If
                            If NEd >= Nwf - Nwfref Then
                                ' The rate inside the band covers the flanges, the bars and the
                                ' concrete left after both.
                                yANP = zref + fitop - (NEd + Nwfref - Nwf) / ((Section.Trueh - 2 * Section.Section.Tf - Section.Ny(i - 1) * fitop) * f1 + 4 * Section.Section.Tf * (1 - Ratio) * f2 + 2 * Section.Ny(i - 1) * fitop * fsd)
                            ElseIf Section.y(i) - Math.Sqrt(Math.PI) * Section.TrueLongDiameter / 4 >= Section.Trueb / 2 + Section.Section.Bf / 2 Then
                                Nwf = Nwf - 2 * (Section.Trueb / 2 + Section.Section.Bf / 2 - (zref + fitop)) * Section.Section.Tf * (1 - Ratio) * f2
                                Nwfref = Nwfref + 2 * (Section.Trueb / 2 + Section.Section.Bf / 2 - (zref + fitop)) * Section.Section.Tf * (1 - Ratio) * f2
                                Nwf = Nwf - (Section.Trueb / 2 + Section.Section.Bf / 2 - (zref + fitop)) * (Section.Trueh - 2 * Section.Section.Tf) * f1
                                If NEd >= Nwf - Nwfref Then
                                    yANP = Section.Trueb / 2 + Section.Section.Bf / 2 - (NEd + Nwfref - Nwf) / ((Section.Trueh - 2 * Section.Section.Tf) * f1 + 4 * Section.Section.Tf * (1 - Ratio) * f2)
                                End If
                            End If
                        Else
                            ' The band runs past the far flange edge, so only the flange slices up
                            ' to that edge change side.
                            Nwf = Nwf - 2 * (Section.Trueb / 2 + Section.Section.Bf / 2 - zref) * Section.Section.Tf * (1 - Ratio) * f2
                            Nwfref = Nwfref + 2 * (Section.Trueb / 2 + Section.Section.Bf / 2 - zref) * Section.Section.Tf * (1 - Ratio) * f2
                            If zref < Section.Trueb / 2 - Section.Section.Tw / 2 - Section.Section.Rc Then
                                Nwf = Nwf - 0.8584073464102069 * Section.Section.Rc ^ 2 * f2
                                Nwfref = Nwfref + 0.8584073464102069 * Section.Section.Rc ^ 2 * f2
                                Nwf = Nwf - Section.Section.Tw * (Section.Section.Ht - 2 * Section.Section.Tf) * f2
                                Nwfref = Nwfref + Section.Section.Tw * (Section.Section.Ht - 2 * Section.Section.Tf) * f2
                                yw = Section.Trueh * fitop
                                yw = yw - Section.Ny(i - 1) * fitop ^ 2
                                yw = yw - 2 * (Section.Trueb / 2 + Section.Section.Bf / 2 - zref) * Section.Section.Tf
                                yw = yw - 0.8584073464102069 * Section.Section.Rc ^ 2
                                yw = yw - Section.Section.Tw * (Section.Section.Ht - 2 * Section.Section.Tf)
                                Nwf = Nwf - yw * f1
                            ElseIf zref < Section.Trueb / 2 - Section.Section.Tw / 2 Then
                                A = Math.Asin((zref - (Section.Trueb / 2 - Section.Section.Tw / 2 - Section.Section.Rc)) / Section.Section.Rc)
                                AbwN1 = (2 * Math.Sin(A) - Math.Sin(A) * Math.Cos(A) - A) * Section.Section.Rc ^ 2 / 2
                                Nwf = Nwf - (0.8584073464102069 * Section.Section.Rc ^ 2 - 2 * AbwN1) * f2
                                Nwfref = Nwfref + (0.8584073464102069 * Section.Section.Rc ^ 2 - 2 * AbwN1) * f2
                                Nwf = Nwf - Section.Section.Tw * (Section.Section.Ht - 2 * Section.Section.Tf) * f2
                                Nwfref = Nwfref + Section.Section.Tw * (Section.Section.Ht - 2 * Section.Section.Tf) * f2
                                yw = Section.Trueh * fitop
                                yw = yw - Section.Ny(i - 1) * fitop ^ 2
                                yw = yw - 2 * (Section.Trueb / 2 + Section.Section.Bf / 2 - zref) * Section.Section.Tf
                                yw = yw - (0.8584073464102069 * Section.Section.Rc ^ 2 - 2 * AbwN1)
                                yw = yw - Section.Section.Tw * (Section.Section.Ht - 2 * Section.Section.Tf)
                                Nwf = Nwf - yw * f1
                            ElseIf zref < Section.Trueb / 2 + Section.Section.Tw / 2 Then
                                Nwf = Nwf - 0.42920367320510344 * Section.Section.Rc ^ 2 * f2
                                Nwfref = Nwfref + 0.42920367320510344 * Section.Section.Rc ^ 2 * f2
                                Nwf = Nwf - (Section.Trueb / 2 + Section.Section.Tw / 2 - zref) * (Section.Section.Ht - 2 * Section.Section.Tf) * f2
                                Nwfref = Nwfref + (Section.Trueb / 2 + Section.Section.Tw / 2 - zref) * (Section.Section.Ht - 2 * Section.Section.Tf) * f2
                                yw = Section.Trueh * fitop
                                yw = yw - Section.Ny(i - 1) * fitop ^ 2
                                yw = yw - 2 * (Section.Trueb / 2 + Section.Section.Bf / 2 - zref) * Section.Section.Tf
                                yw = yw - 0.42920367320510344 * Section.Section.Rc ^ 2
                                yw = yw - (Section.Trueb / 2 + Section.Section.Tw / 2 - zref) * (Section.Section.Ht - 2 * Section.Section.Tf)
                                Nwf = Nwf - yw * f1
                            ElseIf zref < Section.Trueb / 2 + Section.Section.Tw / 2 + Section.Section.Rc Then
                                A = Math.Asin((Section.Trueb / 2 + Section.Section.Tw / 2 + Section.Section.Rc - zref) / Section.Section.Rc)
                                AbwN1 = (2 * Math.Sin(A) - Math.Sin(A) * Math.Cos(A) - A) * Section.Section.Rc ^ 2 / 2
                                Nwf = Nwf - 2 * AbwN1 * f2
                                Nwfref = Nwfref + 2 * AbwN1 * f2
                                yw = Section.Trueh * fitop
                                yw = yw - Section.Ny(i - 1) * fitop ^ 2
                                yw = yw - 2 * (Section.Trueb / 2 + Section.Section.Bf / 2 - zref) * Section.Section.Tf
                                yw = yw - 2 * AbwN1
                                Nwf = Nwf - yw * f1
                            Else
                                ' Past the second boundary, the band holds only flange steel, bars
                                ' and concrete.
                                yw = Section.Trueh * fitop - Section.Ny(i - 1) * fitop ^ 2 - 2 * Section.Section.Tf * ((Section.Trueb + Section.Section.Bf) / 2 - zref)
                                Nwf = Nwf - yw * f1
                            End If
                            If NEd >= Nwf - Nwfref Then
                                ' yANP is solved back from the far flange edge with the band rate.
                                yANP = Section.Trueb / 2 + Section.Section.Bf / 2 - (NEd + Nwfref - Nwf) / ((Section.Trueh - 2 * Section.Section.Tf - Section.Ny(i - 1) * fitop) * f1 + 4 * Section.Section.Tf * (1 - Ratio) * f2 + 2 * Section.Ny(i - 1) * fitop * fsd)
                            End If
                        End If
                    End If
                    If yANP > 0 Then
                        TestFlange = True
                        MNVRd = 0
                        ' This is the moment with yANP past the second boundary. It uses the
                        ' flange term from the web case, the concrete above yANP, and the concrete
                        ' displaced by the compressed flange slice. The rest of the profile is
                        ' wholly in tension and centred, so it adds no moment.
                        MNVRd = MNVRd + 2 * (Section.Section.Bf ^ 2 / 4 - (Section.Trueb / 2 - yANP) ^ 2) * Section.Section.Tf * (1 - Ratio) * f2
                        MNVRd = MNVRd + Section.Trueh * (Section.Trueb - yANP) * f1 * yANP / 2
                        MNVRd = MNVRd - 2 * Section.Section.Tf * (Section.Trueb / 2 + Section.Section.Bf / 2 - yANP) * (Section.Section.Bf / 4 - Section.Trueb / 4 + yANP / 2) * f1
                        For i1 = 1 To Section.nbBars
                            dNref = 0.5 * Math.Sqrt(Math.PI) * Section.TrueLongDiameter
                            If Math.Abs(yANP - Section.y(i1 - 1)) < dNref / 2 Then
                                MNVRd = MNVRd + Section.Ny(i1 - 1) * dNref * (Section.y(i1 - 1) + dNref / 2 - yANP) * ((Section.y(i1 - 1) + dNref / 2 + yANP) / 2 - Section.Trueb / 2) * (fsd - f1)
                                MNVRd = MNVRd - Section.Ny(i1 - 1) * dNref * (yANP - (Section.y(i1 - 1) - dNref / 2)) * ((Section.y(i1 - 1) - dNref / 2 + yANP) / 2 - Section.Trueb / 2) * fsd
                            ElseIf Section.y(i1 - 1) > yANP Then
                                MNVRd = MNVRd + Section.Ny(i1 - 1) * (Math.PI * Section.TrueLongDiameter ^ 2 / 4) * (Section.y(i1 - 1) - Section.Trueb / 2) * (fsd - f1)
                            Else
                                MNVRd = MNVRd - Section.Ny(i1 - 1) * (Math.PI * Section.TrueLongDiameter ^ 2 / 4) * (Section.y(i1 - 1) - Section.Trueb / 2) * fsd
                            End If
                        Next i1
                        Exit Sub
                    End If
                End If
            Next i

            '-----------------------------Cas 7 : NNA dans la semelle inferieure

            If TestFlange = False Then
                ' Case 7 is a single level at the far flange edge. The whole profile is in
                ' tension, and only the concrete beyond the edge is compressed.
                Nwfref = 2 * Section.Section.Bf * Section.Section.Tf * (1 - Ratio) * f2
                Nwfref = Nwfref + (A1 - 2 * Section.Section.Bf * Section.Section.Tf) * f2
                Nwf = Section.Trueh * (Section.Trueb / 2 - Section.Section.Bf / 2) * f1

                For i = 1 To Section.nbBars
                    fitop = Math.Sqrt(Math.PI) * Section.TrueLongDiameter / 2
                    ' Bars are split about the far flange edge.
                    If Section.y(i - 1) - fitop / 2 > Section.Trueb / 2 + Section.Section.Bf / 2 Then
                        Nwf = Nwf + Section.Ny(i - 1) * fitop ^ 2 * (fsd - f1)
                    ElseIf Section.y(i - 1) + fitop / 2 < Section.Trueb / 2 + Section.Section.Bf / 2 Then
                        Nwfref = Nwfref + Section.Ny(i - 1) * fitop ^ 2 * fsd
                    Else
                        Nwf = Nwf + Section.Ny(i - 1) * fitop * (Section.y(i - 1) + fitop / 2 - (Section.Trueb / 2 + Section.Section.Bf / 2)) * (fsd - f1)
                        Nwfref = Nwfref + Section.Ny(i - 1) * fitop * (Section.Trueb / 2 + Section.Section.Bf / 2 - (Section.y(i - 1) - fitop / 2)) * fsd
                    End If
                Next i

                If NEd >= Nwf - Nwfref Then
                    ' yANP is solved back from the far flange edge at the flange-zone rate.
                    yANP = Section.Trueb / 2 + Section.Section.Bf / 2 - (NEd + Nwfref - Nwf) / ((Section.Trueh - 2 * Section.Section.Tf) * f1 + 4 * Section.Section.Tf * (1 - Ratio) * f2)
                    ' The flange moment and the displaced concrete use the same factored forms as
                    ' cases 3 and 4.
                    MNVRd = 2 * Section.Section.Tf * (yANP - (Section.Trueb - Section.Section.Bf) / 2) * (1 - Ratio) * f2 * (Section.Trueb / 2 + Section.Section.Bf / 2 - yANP)
                    MNVRd = MNVRd + Section.Trueh * yANP * f1 * (Section.Trueb - yANP) / 2
                    MNVRd = MNVRd - 2 * Section.Section.Tf * (yANP - (Section.Trueb - Section.Section.Bf) / 2) * f1 * (Section.Trueb / 4 + Section.Section.Bf / 4 - yANP / 2)
                    For i1 = 1 To Section.nbBars
                        dNref = 0.5 * Math.Sqrt(Math.PI) * Section.TrueLongDiameter
                        If Math.Abs(yANP - Section.y(i1 - 1)) < dNref / 2 Then
                            MNVRd = MNVRd + Section.Ny(i1 - 1) * dNref * (Section.y(i1 - 1) + dNref / 2 - yANP) * ((Section.y(i1 - 1) + dNref / 2 + yANP) / 2 - Section.Trueb / 2) * (fsd - f1)
                            MNVRd = MNVRd - Section.Ny(i1 - 1) * dNref * (yANP - (Section.y(i1 - 1) - dNref / 2)) * ((Section.y(i1 - 1) - dNref / 2 + yANP) / 2 - Section.Trueb / 2) * fsd
                        ElseIf Section.y(i1 - 1) > yANP Then
                            MNVRd = MNVRd + Section.Ny(i1 - 1) * (Math.PI * Section.TrueLongDiameter ^ 2 / 4) * (Section.y(i1 - 1) - Section.Trueb / 2) * (fsd - f1)
                        Else
                            MNVRd = MNVRd - Section.Ny(i1 - 1) * (Math.PI * Section.TrueLongDiameter ^ 2 / 4) * (Section.y(i1 - 1) - Section.Trueb / 2) * fsd
                        End If
                    Next i1
                    Exit Sub
                End If
            End If

            ' The last loop handles rows whose band reaches past the far flange edge, where only
            ' concrete and bars remain beyond the flange. The last row also tests the concrete
            ' strip up to Trueb.
            For i = 1 To Section.nbBars
                fitop = Math.Sqrt(Math.PI) * Section.TrueLongDiameter / 2
                zref = Section.y(i - 1) - fitop / 2
                If zref + fitop > (Section.Trueb + Section.Section.Bf) / 2 Then
                    NwN = 0
                    NwNref = 0
                    For i1 = 1 To Section.nbBars
                        If i1 < i Then
                            NwNref = NwNref + Section.Ny(i1 - 1) * Math.PI * Section.TrueLongDiameter ^ 2 / 4
                        Else
                            NwN = NwN + Section.Ny(i1 - 1) * Math.PI * Section.TrueLongDiameter ^ 2 / 4
                        End If
                    Next
                    Nwf = NwN * fsd
                    Nwfref = NwNref * fsd

                    ' A band starting inside the flange splits the flange steel at zref. A band
                    ' starting past the edge has the whole profile in tension.
                    If zref < (Section.Trueb + Section.Section.Bf) / 2 Then
                        'NNa dans la semelle inferieur
                        Nwf = Nwf + 2 * (Section.Trueb / 2 + Section.Section.Bf / 2 - zref) * Section.Section.Tf * (1 - Ratio) * f2
                        ' Nwfref holds the flange steel before zref and all the other profile
                        ' steel, in tension.
                        Nwfref = Nwfref + 2 * (zref - (Section.Trueb - Section.Section.Bf) / 2) * Section.Section.Tf * (1 - Ratio) * f2 + (A1 - 2 * Section.Section.Bf * Section.Section.Tf) * f2
                        yw = Section.Trueh * (Section.Trueb - zref) - 2 * (Section.Trueb / 2 + Section.Section.Bf / 2 - zref) * Section.Section.Tf
                    Else
                        Nwfref = Nwfref + 2 * Section.Section.Bf * Section.Section.Tf * (1 - Ratio) * f2 + (A1 - 2 * Section.Section.Bf * Section.Section.Tf) * f2
                        yw = Section.Trueh * (Section.Trueb - zref)
                    End If
                    Nwf = Nwf + (yw - NwN) * f1

                    ' Past the flange and between rows, only concrete changes, at Trueh·f1 per
                    ' unit of y.
                    If NEd >= Nwf - Nwfref And zref >= Section.Trueb / 2 + Section.Section.Bf / 2 Then
                        yANP = zref - (NEd + Nwfref - Nwf) / (Section.Trueh * f1)
                    Else
                        ' The band's bars change side before the branch on where zref lies.
                        Nwf = Nwf - Section.Ny(i - 1) * fitop ^ 2 * fsd
                        Nwfref = Nwfref + Section.Ny(i - 1) * fitop ^ 2 * fsd

                        If zref < (Section.Trueb + Section.Section.Bf) / 2 Then
                            'NNA dans la semelle
                            Nwf = Nwf - 2 * Section.Section.Tf * ((Section.Trueb + Section.Section.Bf) / 2 - zref) * (1 - Ratio) * f2
                            Nwfref = Nwfref + 2 * Section.Section.Tf * ((Section.Trueb + Section.Section.Bf) / 2 - zref) * (1 - Ratio) * f2
                            ' The band's concrete leaves compression: Trueh·fitop less the flange
                            ' slice up to the edge and the bars.
                            Nwf = Nwf - (fitop * Section.Trueh - 2 * Section.Section.Tf * ((Section.Trueb + Section.Section.Bf) / 2 - zref) + -Section.Ny(i - 1) * fitop ^ 2) * f1

                            If NEd >= Nwf - Nwfref Then
                                yANP = zref + fitop - (NEd + Nwfref - Nwf) / ((Section.Trueh - Section.Ny(i - 1) * fitop) * f1 + 2 * Section.Ny(i - 1) * fitop * fsd)
                            ElseIf i = Section.nbBars Then
                                Nwf = Nwf - Section.Trueh * (Section.Trueb - (zref + fitop)) * f1
                                If NEd >= Nwf - Nwfref Then
                                    yANP = Section.Trueb - (NEd + Nwfref - Nwf) / (Section.Trueh * f1)
                                End If
                            End If
                        Else
                            'nna dans l'âme
                            Nwf = Nwf - fitop * (Section.Trueh - Section.Ny(i - 1) * fitop) * f1
                            ' The band lies wholly past the flange, so only its bars and concrete
                            ' change side.
                            If NEd >= Nwf - Nwfref Then
                                yANP = zref + fitop - (NEd + Nwfref - Nwf) / ((Section.Trueh - Section.Ny(i - 1) * fitop) * f1 + 2 * Section.Ny(i - 1) * fitop * fsd)
                            ElseIf i = Section.nbBars Then
                                Nwf = Nwf - Section.Trueh * (Section.Trueb - (zref + fitop)) * f1
                                If NEd >= Nwf - Nwfref Then
                                    yANP = Section.Trueb - (NEd + Nwfref - Nwf) / (Section.Trueh * f1)
                                End If
                            End If
                        End If

                    End If

                    If yANP > 0 Then
                        ' Here only the concrete above yANP and the bars give moment, because the
                        ' whole profile is in tension and centred.
                        MNVRd = Section.Trueh * yANP * f1 * (Section.Trueb - yANP) / 2
                        For i1 = 1 To Section.nbBars
                            dNref = 0.5 * Math.Sqrt(Math.PI) * Section.TrueLongDiameter
                            If Math.Abs(yANP - Section.y(i1 - 1)) < dNref / 2 Then
                                MNVRd = MNVRd + Section.Ny(i1 - 1) * dNref * (Section.y(i1 - 1) + dNref / 2 - yANP) * ((Section.y(i1 - 1) + dNref / 2 + yANP) / 2 - Section.Trueb / 2) * (fsd - f1)
                                MNVRd = MNVRd - Section.Ny(i1 - 1) * dNref * (yANP - (Section.y(i1 - 1) - dNref / 2)) * ((Section.y(i1 - 1) - dNref / 2 + yANP) / 2 - Section.Trueb / 2) * fsd
                            ElseIf Section.y(i1 - 1) > yANP Then
                                MNVRd = MNVRd + Section.Ny(i1 - 1) * (Math.PI * Section.TrueLongDiameter ^ 2 / 4) * (Section.y(i1 - 1) - Section.Trueb / 2) * (fsd - f1)
                            Else
                                MNVRd = MNVRd - Section.Ny(i1 - 1) * (Math.PI * Section.TrueLongDiameter ^ 2 / 4) * (Section.y(i1 - 1) - Section.Trueb / 2) * fsd
                            End If
                        Next i1
                        Exit Sub
                    End If
                End If
            Next i

        End If
    End Sub


End Module
