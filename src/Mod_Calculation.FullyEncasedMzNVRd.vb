Partial Module Mod_Calculation

#Region "Re-usable methods"

#Region "On composite section without perfobond"

#Region "Fully encased section"

    ''' <summary>
    ''' Compute M,N,V,Rd Interaction / Plastic stress distribution
    ''' </summary>
    Public Sub FullyEncasedSection_MzNVRd(ByVal MyMember As cls_Member, ByVal GammaM As Double, ByVal NEd As Double, ByVal VyEd As Double, ByRef yANP As Double, ByRef MNVRd As Double)

#Region "Initialize variables"

        ' Area of the part of a root fillet cut by the neutral axis, and its angle
        Dim ASeg As Double
        ' Theta is the angle from Math.Asin of the depth cut into a fillet divided by Rc. Every
        ' branch that sets it first confirms that the cut lies between the fillet's start and its
        ' end, so the ratio stays within 0 to 1. ASeg is then built from Theta and Rc^2, and it is
        ' 0 when Theta is 0, which is when the cut sits exactly at the fillet start.
        Dim Theta As Double

        ' Total area of rebars
        Dim AsiNy As Double

        ' Concrete area
        Dim Ac As Double

        ' Steel area of the structural profile
        Dim NplStructure As Double

        ' Area of rebars below / above the current rebar
        Dim objet_1er_Bas As Double
        ' Rows with an index below the current row are treated as wholly in tension, and the
        ' current and later rows as wholly in compression. These two sums are therefore only
        ' meaningful if the rows in y and Ny are ordered by increasing position along the width
        ' Trueb.
        Dim objet_1er_Haut As Double

        ' Side of the square equivalent to a rebar
        Dim At_Bas As Double
        ' Both At_Bas and At hold sqrt(pi) * d / 2, whose square equals the bar area pi * d^2 / 4.
        ' For example, d = 20 gives a side of about 17.72 and an area of about 314.16. Replacing
        ' each round bar by this square lets a straight neutral axis cut a row into two
        ' rectangles.
        Dim At As Double

        ' Bottom edge of the current rebar
        Dim objet_Centre As Double

        ' Compression and tension forces
        Dim NComp As Double
        ' Every test in the search compares NEd with NComp - NTens, the net axial resistance for a
        ' trial neutral-axis position. Moving the axis towards larger y moves material from
        ' compression to tension, so this net value falls steadily as the search advances.
        Dim NTens As Double
        ' NLCR is the plastic resistance of the whole section in pure compression, with the
        ' flanges reduced for shear. It is both the upper limit for NEd and the starting value
        ' from which the first zone subtracts concrete.
        Dim NLCR As Double

        ' Shear reduction parameter
        Dim Rho As Double
        ' VplRdStruct is the shear resistance of the two flanges alone. Rho comes from the ratio
        ' of |VyEd| to it and scales only the flange steel everywhere below.
        Dim VplRdStruct As Double

        ' Helpful variables
        Dim ANP_FOUND As Boolean
        ' Each search loop leaves the method as soon as yANP is set. The check that follows each
        ' loop therefore only matters when no row in that zone produced an axis.
        Dim yANP1 As Double
        ' yANP1 and yANP2 are the two edges of a root fillet. The fillet cases evaluate the net
        ' resistance and the moment at both edges, then interpolate linearly in NEd instead of
        ' cutting the curved fillet.
        Dim yANP2 As Double
        ' NRd1 and NRd2 are NComp - NTens at yANP1 and yANP2; their difference is the divisor of
        ' the interpolation.
        Dim NRd1 As Double
        Dim NRd2 As Double
        ' MNVRd1 and MNVRd2 are the moments at those two edges, built with the same terms as the
        ' neighbouring zones.
        Dim MNVRd1 As Double
        Dim MNVRd2 As Double

        'Dimension variables
        Dim fyk, fyd, fsk, fsd, fck, fcd, Gammas, Gammac As Double

        ' Local composite section
        Dim MyLocalSect As cls_CompositeSection = New cls_CompositeSection(MyMember.CompositeSection)

        ' The characteristic strengths are read from MyLocalSect. The bar and concrete factors
        ' come from MyMember.Gamma, while the profile factor is the GammaM argument.
        fyk = MyLocalSect.Section.LimiteFy
        fsk = MyLocalSect.fsk
        Gammas = MyMember.Gamma.Gammas
        fck = MyLocalSect.fck
        Gammac = MyMember.Gamma.Gammac

        ' Tensile axial force is not treated
        If NEd < 0 Then
            ' A tensile NEd is rejected with -1 in both outputs, so callers can tell this case
            ' apart from the zero results returned for a fully compressed section.
            yANP = -1
            MNVRd = -1
            Exit Sub
        End If
        ' Both outputs are reset to 0 here. Every later zone tests yANP > 0 to know whether it
        ' found the axis, and if no zone matches, the method ends with both outputs still 0.
        yANP = 0
        MNVRd = 0

        'definition Colonne
        fcd = 0.85 * fck / Gammac
        ' The concrete design strength is 0.85 * fck / Gammac; for example, fck = 30 with Gammac =
        ' 1.5 gives fcd = 17. Profile steel uses GammaM and bars use Gammas.
        fyd = fyk / GammaM
        fsd = fsk / Gammas

#End Region

#Region "Compression case"

        ' Steel area of the structural profile
        NplStructure = 2 * MyLocalSect.Section.Bf * MyLocalSect.Section.Tf + MyLocalSect.Section.Tw * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) + 0.8584073464102069 * MyLocalSect.Section.Rc ^ 2

        ' Area of all rebars
        AsiNy = 0
        ' Row i holds Ny(i-1) bars, all of diameter TrueLongDiameter, so the loop sums the total
        ' bar area. For example, 4 rows of 2 bars with d = 20 give 8 * 314.16 = 2513.3.
        For i As Integer = 1 To MyLocalSect.nbBars
            AsiNy += MyLocalSect.Ny(i - 1) * Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4
        Next i

        ' Reduced plastic resistance of structural profile
        VplRdStruct = 2 * MyLocalSect.Section.Bf * MyLocalSect.Section.Tf * fyd / Math.Sqrt(3)
        ' Rho is 0 up to half of VplRdStruct and 1 beyond VplRdStruct. In between it is (2 *
        ' |VyEd| / VplRdStruct - 1)^2; for example, |VyEd| = 0.75 * VplRdStruct gives (1.5 - 1)^2
        ' = 0.25, so the flanges work at 75% of fyd.
        If Math.Abs(VyEd) <= 0.5 * VplRdStruct Then
            Rho = 0
        ElseIf Math.Abs(VyEd) <= VplRdStruct Then
            Rho = (2 * Math.Abs(VyEd) / VplRdStruct - 1) ^ 2
        Else
            Rho = 1
        End If

        ' Compression checking
        NLCR = 0
        ' The flanges act at (1 - Rho) * fyd, and the rest of the profile area (web plus the Rc^2
        ' term) acts at full fyd.
        NLCR = NLCR + 2 * MyLocalSect.Section.Bf * MyLocalSect.Section.Tf * (1 - Rho) * fyd + (NplStructure - 2 * MyLocalSect.Section.Bf * MyLocalSect.Section.Tf) * fyd
        ' All bars act at fsd.
        NLCR += AsiNy * fsd
        ' The concrete is the gross Trueh * Trueb rectangle minus the profile and bar areas, so no
        ' area is counted twice at full compression.
        NLCR += (MyLocalSect.Trueh * MyLocalSect.Trueb - NplStructure - AsiNy) * fcd

        ' Fully compressed composite section
        If Math.Abs(NEd) >= NLCR Then
            yANP = 0
            MNVRd = 0
            Exit Sub
        End If

#End Region

#Region "Small encasements"

        ' Neutral axis in the concrete before the first rebar
        At_Bas = Math.Sqrt(Math.PI) * MyLocalSect.TrueLongDiameter / 2
        ' Nothing is in tension yet, because the trial axis lies left of every row and of the
        ' profile.
        NTens = 0
        ' The trial axis is at the bottom edge of the first row, y(0) - At_Bas / 2. Only the
        ' concrete strip between y = 0 and that edge has left compression.
        NComp = NLCR - MyLocalSect.Trueh * (MyLocalSect.y(0) - At_Bas / 2) * fcd
        ' If NEd is at least this net resistance, the axis lies left of the first row in plain
        ' concrete. There the resistance drops by Trueh * fcd per unit of y.
        If NEd >= NComp - NTens Then
            ' This solves NLCR - Trueh * fcd * yANP = NEd. For example, NLCR = 1000, NEd = 900 and
            ' Trueh * fcd = 10 give yANP = 10.
            yANP = (NLCR - NEd) / (MyLocalSect.Trueh * fcd)
            ' Moments are taken about the mid-width Trueb / 2. The compressed concrete spans yANP
            ' to Trueb, with its centroid yANP / 2 from mid-width. The profile is fully compressed
            ' and symmetric about mid-width, so it adds no moment, and the concrete counted over
            ' its area cancels for the same reason.
            MNVRd = MyLocalSect.Trueh * yANP * fcd * (MyLocalSect.Trueb - yANP) / 2
            For i As Integer = 1 To MyLocalSect.nbBars
                ' Every row is compressed here and adds its bar force times its distance from
                ' mid-width. The stress is fsd - fcd because the concrete block already counted
                ' the bar area at fcd.
                MNVRd = MNVRd + MyLocalSect.Ny(i - 1) * (Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4) * (MyLocalSect.y(i - 1) - MyLocalSect.Trueb / 2) * (fsd - fcd)
            Next i
            ' The axis and moment are final, so no later zone is tried.
            Exit Sub
        End If

        ' Neutral axis before the flange
        For i As Integer = 1 To MyLocalSect.nbBars
            ' Each row's bottom edge, objet_Centre, becomes the next trial axis. Rows whose bottom
            ' edge lies left of the left flange tip (Trueb - Bf) / 2 are handled here. The axis is
            ' sought in the gap before the row, inside the row, or in the gap between the row and
            ' the tip.
            At_Bas = Math.Sqrt(Math.PI) * MyLocalSect.TrueLongDiameter / 2
            objet_Centre = MyLocalSect.y(i - 1) - At_Bas / 2
            ' Rows starting at or past the flange tip are left to the flange zone further down.
            If objet_Centre < (MyLocalSect.Trueb - MyLocalSect.Section.Bf) / 2 Then
                objet_1er_Bas = 0
                objet_1er_Haut = 0
                ' This splits the bar area at the current row: earlier rows are in tension, and
                ' this row and later rows are in compression.
                For j As Integer = 1 To MyLocalSect.nbBars
                    If j < i Then
                        objet_1er_Haut += MyLocalSect.Ny(j - 1) * Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4
                    Else
                        objet_1er_Bas += MyLocalSect.Ny(j - 1) * Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4
                    End If
                Next j
                ' This is the net resistance with the axis at this row's bottom edge. The whole
                ' profile is compressed, with the flanges reduced by Rho. The concrete runs from
                ' objet_Centre to Trueb, net of the profile and the compressed bars.
                NComp = objet_1er_Bas * fsd
                NTens = objet_1er_Haut * fsd
                NComp = NComp + 2 * MyLocalSect.Section.Bf * MyLocalSect.Section.Tf * (1 - Rho) * fyd + (NplStructure - 2 * MyLocalSect.Section.Bf * MyLocalSect.Section.Tf) * fyd
                Ac = MyLocalSect.Trueh * (MyLocalSect.Trueb - objet_Centre) - NplStructure
                NComp += (Ac - objet_1er_Bas) * fcd
                ' Here the axis lies in the concrete gap before this row. It is found by stepping
                ' back from objet_Centre by the excess NEd - (NComp - NTens) divided by the rate
                ' Trueh * fcd.
                If NEd >= NComp - NTens Then
                    yANP = objet_Centre - (NEd + NTens - NComp) / (MyLocalSect.Trueh * fcd)
                ElseIf objet_Centre + At_Bas > (MyLocalSect.Trueb - MyLocalSect.Section.Bf) / 2 Then
                    NComp -= MyLocalSect.Ny(i - 1) * At_Bas * ((MyLocalSect.Trueb - MyLocalSect.Section.Bf) / 2 - objet_Centre) * fsd
                    NTens += MyLocalSect.Ny(i - 1) * At_Bas * ((MyLocalSect.Trueb - MyLocalSect.Section.Bf) / 2 - objet_Centre) * fsd
                    ' This removes the concrete strip between objet_Centre and the tip, excluding
                    ' the bar widths.
                    NComp -= ((MyLocalSect.Trueb - MyLocalSect.Section.Bf) / 2 - objet_Centre) * (MyLocalSect.Trueh - MyLocalSect.Ny(i - 1) * At_Bas) * fcd
                    If NEd >= NComp - NTens Then
                        ' The rate combines the concrete lost with twice the bar force switched.
                        ' For example, Trueh - Ny * At_Bas = 300 with fcd = 17, and Ny * At_Bas =
                        ' 35.45 with fsd = 435, give 5100 + 30841.5 per unit of y.
                        yANP = (MyLocalSect.Trueb - MyLocalSect.Section.Bf) / 2 - (NEd + NTens - NComp) / ((MyLocalSect.Trueh - MyLocalSect.Ny(i - 1) * At_Bas) * fcd + 2 * MyLocalSect.Ny(i - 1) * At_Bas * fsd)
                    End If
                Else
                    ' The row lies wholly left of the flange tip, so the trial axis moves to its
                    ' top edge, objet_Centre + At_Bas. The whole row switches to tension, and a
                    ' concrete strip At_Bas wide is lost beside the bars.
                    NComp -= MyLocalSect.Ny(i - 1) * At_Bas ^ 2 * fsd
                    NTens += MyLocalSect.Ny(i - 1) * At_Bas ^ 2 * fsd
                    NComp -= At_Bas * (MyLocalSect.Trueh - MyLocalSect.Ny(i - 1) * At_Bas) * fcd
                    If NEd >= NComp - NTens Then
                        ' The axis lies inside the row, measured back from its top edge at the
                        ' same combined rate.
                        yANP = objet_Centre + At_Bas - (NEd + NTens - NComp) / ((MyLocalSect.Trueh - MyLocalSect.Ny(i - 1) * At_Bas) * fcd + 2 * MyLocalSect.Ny(i - 1) * At_Bas * fsd)
                    ElseIf MyLocalSect.y(i) - Math.Sqrt(Math.PI) * MyLocalSect.TrueLongDiameter / 4 >= (MyLocalSect.Trueb - MyLocalSect.Section.Bf) / 2 Then
                        NComp -= ((MyLocalSect.Trueb - MyLocalSect.Section.Bf) / 2 - (objet_Centre + At_Bas)) * MyLocalSect.Trueh * fcd
                        If NEd >= NComp - NTens Then
                            ' The axis lies in that gap, measured back from the flange tip at the
                            ' rate Trueh * fcd.
                            yANP = (MyLocalSect.Trueb - MyLocalSect.Section.Bf) / 2 - (NEd + NTens - NComp) / (MyLocalSect.Trueh * fcd)
                        End If
                    End If
                End If
                ' yANP > 0 marks success. If no branch matched, yANP is still 0, and the next row
                ' rebuilds NComp and NTens from scratch.
                If yANP > 0 Then
                    ' The moment uses the same concrete block as the first zone. The fully
                    ' compressed, symmetric profile still contributes nothing.
                    MNVRd = MyLocalSect.Trueh * yANP * fcd * (MyLocalSect.Trueb - yANP) / 2
                    For j As Integer = 1 To MyLocalSect.nbBars
                        ' At has the same value as At_Bas, the side of the square standing in for
                        ' one bar.
                        At = 0.5 * Math.Sqrt(Math.PI) * MyLocalSect.TrueLongDiameter
                        ' A row cut by the axis is split in two. The part above yANP, of length y
                        ' + At/2 - yANP with centroid (y + At/2 + yANP)/2, is compressed at fsd -
                        ' fcd. The part below is in tension at fsd. Each part is multiplied by its
                        ' lever from mid-width.
                        If Math.Abs(yANP - MyLocalSect.y(j - 1)) < At / 2 Then
                            MNVRd = MNVRd + MyLocalSect.Ny(j - 1) * At * (MyLocalSect.y(j - 1) + At / 2 - yANP) * ((MyLocalSect.y(j - 1) + At / 2 + yANP) / 2 - MyLocalSect.Trueb / 2) * (fsd - fcd)
                            MNVRd = MNVRd - MyLocalSect.Ny(j - 1) * At * (yANP - (MyLocalSect.y(j - 1) - At / 2)) * ((MyLocalSect.y(j - 1) - At / 2 + yANP) / 2 - MyLocalSect.Trueb / 2) * fsd
                        ElseIf MyLocalSect.y(j - 1) > yANP Then
                            ' A row wholly above the axis is compressed at fsd - fcd, because its
                            ' concrete was already counted in the block.
                            MNVRd = MNVRd + MyLocalSect.Ny(j - 1) * (Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4) * (MyLocalSect.y(j - 1) - MyLocalSect.Trueb / 2) * (fsd - fcd)
                        Else
                            ' A row wholly below the axis is in tension at fsd. For such a row
                            ' left of mid-width, y - Trueb/2 is negative, so the subtraction adds
                            ' moment.
                            MNVRd = MNVRd - MyLocalSect.Ny(j - 1) * (Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4) * (MyLocalSect.y(j - 1) - MyLocalSect.Trueb / 2) * fsd
                        End If
                    Next j
                    ' The result is complete once the bar loop finishes.
                    Exit Sub
                End If
            End If
        Next i

#End Region

#Region "Neutral axis in the flanges, left of the web"

        ' This zone runs from the left flange tip to the left fillet edge, Trueb/2 - Tw/2 - Rc. An
        ' axis here cuts both flanges, and the flange length left of it is in tension.
        ANP_FOUND = False
        For i As Integer = 1 To MyLocalSect.nbBars
            At_Bas = Math.Sqrt(Math.PI) * MyLocalSect.TrueLongDiameter / 2
            objet_Centre = MyLocalSect.y(i - 1) - At_Bas / 2
            ' The rows considered overlap that zone: each row's top edge lies past the flange tip
            ' and its bottom edge lies before the fillet edge.
            If objet_Centre + At_Bas > (MyLocalSect.Trueb - MyLocalSect.Section.Bf) / 2 And objet_Centre < MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc Then
                objet_1er_Bas = 0
                objet_1er_Haut = 0
                For j As Integer = 1 To MyLocalSect.nbBars
                    If j < i Then
                        objet_1er_Haut += MyLocalSect.Ny(j - 1) * Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4
                    Else
                        objet_1er_Bas += MyLocalSect.Ny(j - 1) * Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4
                    End If
                Next j
                NComp = objet_1er_Bas * fsd
                NTens = objet_1er_Haut * fsd
                ' If the bottom edge is still left of the flange tip, the profile is fully
                ' compressed, as in the previous zone.
                If objet_Centre < (MyLocalSect.Trueb - MyLocalSect.Section.Bf) / 2 Then
                    NComp = NComp + 2 * MyLocalSect.Section.Bf * MyLocalSect.Section.Tf * (1 - Rho) * fyd + (NplStructure - 2 * MyLocalSect.Section.Bf * MyLocalSect.Section.Tf) * fyd
                    Ac = MyLocalSect.Trueh * (MyLocalSect.Trueb - objet_Centre) - NplStructure
                    NComp += (Ac - objet_1er_Bas) * fcd
                Else
                    ' Here the bottom edge is on the flanges. Each flange is compressed from
                    ' objet_Centre to its right tip and in tension from its left tip to
                    ' objet_Centre, while the web and the Rc^2 term stay compressed. For example,
                    ' Trueb = 400, Bf = 200 and objet_Centre = 130 give a compressed length of 170
                    ' and a tension length of 30, which sum to Bf.
                    NComp = NComp + 2 * MyLocalSect.Section.Tf * (MyLocalSect.Section.Bf / 2 + MyLocalSect.Trueb / 2 - objet_Centre) * (1 - Rho) * fyd + (NplStructure - 2 * MyLocalSect.Section.Bf * MyLocalSect.Section.Tf) * fyd
                    NTens += 2 * MyLocalSect.Section.Tf * (objet_Centre - (MyLocalSect.Trueb - MyLocalSect.Section.Bf) / 2) * (1 - Rho) * fyd
                    ' The concrete right of objet_Centre is reduced by the steel lying there: the
                    ' profile area minus the tensioned flange parts.
                    Ac = MyLocalSect.Trueh * (MyLocalSect.Trueb - objet_Centre) - (NplStructure - 2 * MyLocalSect.Section.Tf * (objet_Centre - (MyLocalSect.Trueb - MyLocalSect.Section.Bf) / 2))
                    NComp += (Ac - objet_1er_Bas) * fcd
                End If
                ' The axis lies left of this row and inside the flange zone. Moving it adds
                ' concrete Trueh - 2 * Tf high and switches both flanges, each Tf thick, between
                ' tension and compression, hence the term 4 * Tf * (1 - Rho) * fyd.
                If NEd >= NComp - NTens And objet_Centre >= (MyLocalSect.Trueb - MyLocalSect.Section.Bf) / 2 Then
                    yANP = objet_Centre - (NEd + NTens - NComp) / ((MyLocalSect.Trueh - 2 * MyLocalSect.Section.Tf) * fcd + 4 * MyLocalSect.Section.Tf * (1 - Rho) * fyd)
                ElseIf NEd < NComp - NTens Then
                    ' The row ends before the fillet edge, so the trial moves to its top edge,
                    ' switching the bars and the flange strip that lie within it.
                    If objet_Centre + At_Bas <= MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc Then
                        NComp -= MyLocalSect.Ny(i - 1) * At_Bas ^ 2 * fsd
                        NTens += MyLocalSect.Ny(i - 1) * At_Bas ^ 2 * fsd
                        ' The row straddles the left flange tip. Only the flange length from the
                        ' tip to the row's top edge switches, and the concrete lost is the strip
                        ' minus that flange steel and the bars.
                        If objet_Centre < (MyLocalSect.Trueb - MyLocalSect.Section.Bf) / 2 Then
                            NComp -= 2 * (objet_Centre + At_Bas - (MyLocalSect.Trueb - MyLocalSect.Section.Bf) / 2) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
                            NTens += 2 * (objet_Centre + At_Bas - (MyLocalSect.Trueb - MyLocalSect.Section.Bf) / 2) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
                            NComp -= (At_Bas * (MyLocalSect.Trueh - MyLocalSect.Ny(i - 1) * At_Bas) - 2 * (objet_Centre + At_Bas - (MyLocalSect.Trueb - MyLocalSect.Section.Bf) / 2) * MyLocalSect.Section.Tf) * fcd
                        Else
                            ' The row lies wholly within the flanges. A flange length of At_Bas
                            ' switches, and the concrete height lost excludes the bars and both
                            ' flange thicknesses.
                            NComp -= 2 * At_Bas * MyLocalSect.Section.Tf * (1 - Rho) * fyd
                            NTens += 2 * At_Bas * MyLocalSect.Section.Tf * (1 - Rho) * fyd
                            NComp -= At_Bas * (MyLocalSect.Trueh - MyLocalSect.Ny(i - 1) * At_Bas - 2 * MyLocalSect.Section.Tf) * fcd
                        End If
                        If NEd >= NComp - NTens Then
                            ' The axis lies inside the row. The rate adds the concrete, twice the
                            ' bar force and twice the force of both flanges per unit of y.
                            yANP = objet_Centre + At_Bas - (NEd + NTens - NComp) / ((MyLocalSect.Trueh - MyLocalSect.Ny(i - 1) * At_Bas - 2 * MyLocalSect.Section.Tf) * fcd + 2 * MyLocalSect.Ny(i - 1) * At_Bas * fsd + 4 * MyLocalSect.Section.Tf * (1 - Rho) * fyd)
                        ElseIf MyLocalSect.y(i) - Math.Sqrt(Math.PI) * MyLocalSect.TrueLongDiameter / 4 > MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc Then
                            NComp -= 2 * (MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc - (objet_Centre + At_Bas)) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
                            NTens += 2 * (MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc - (objet_Centre + At_Bas)) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
                            NComp -= (MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc - (objet_Centre + At_Bas)) * (MyLocalSect.Trueh - 2 * MyLocalSect.Section.Tf) * fcd
                            If NEd >= NComp - NTens Then
                                yANP = MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc - (NEd + NTens - NComp) / ((MyLocalSect.Trueh - 2 * MyLocalSect.Section.Tf) * fcd + 4 * MyLocalSect.Section.Tf * (1 - Rho) * fyd)
                            End If
                        End If
                    Else
                        ' The row straddles the fillet edge. The trial moves from objet_Centre
                        ' only as far as the edge, switching the flange and bar strips over that
                        ' distance.
                        NComp -= 2 * (MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc - objet_Centre) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
                        NTens += 2 * (MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc - objet_Centre) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
                        NComp -= MyLocalSect.Ny(i - 1) * At_Bas * (MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc - objet_Centre) * fsd
                        NTens += MyLocalSect.Ny(i - 1) * At_Bas * (MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc - objet_Centre) * fsd
                        NComp -= (MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc - objet_Centre) * (MyLocalSect.Trueh - MyLocalSect.Ny(i - 1) * At_Bas - 2 * MyLocalSect.Section.Tf) * fcd
                        If NEd >= NComp - NTens Then
                            ' The axis is measured back from the fillet edge at the flange-zone
                            ' rate plus twice the bar force.
                            yANP = MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc - (NEd + NTens - NComp) / ((MyLocalSect.Trueh - MyLocalSect.Ny(i - 1) * At_Bas - 2 * MyLocalSect.Section.Tf) * fcd + 2 * MyLocalSect.Ny(i - 1) * At_Bas * fsd + 4 * MyLocalSect.Section.Tf * (1 - Rho) * fyd)
                        End If
                    End If
                End If
                If yANP > 0 Then
                    ANP_FOUND = True
                    ' Switching a length L = yANP - (Trueb - Bf)/2 of both flanges to tension
                    ' gives twice the force at lever Bf/2 - L/2, which is written as force times
                    ' (Trueb/2 + Bf/2 - yANP). For example, Bf = 200 and L = 30 give a factor of
                    ' 170.
                    MNVRd = 2 * MyLocalSect.Section.Tf * (yANP - (MyLocalSect.Trueb - MyLocalSect.Section.Bf) / 2) * (1 - Rho) * fyd * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Bf / 2 - yANP)
                    ' The concrete block over yANP..Trueb counts the full height Trueh. The web
                    ' and fillets remain compressed and symmetric, so they need neither a steel
                    ' term nor a concrete correction.
                    MNVRd = MNVRd + MyLocalSect.Trueh * yANP * fcd * (MyLocalSect.Trueb - yANP) / 2
                    ' This removes the concrete counted over the compressed flange parts, which
                    ' run from yANP to the right tip. Their centroid lies L/2 from mid-width, and
                    ' the product is written as L times half that compressed length.
                    MNVRd = MNVRd - 2 * MyLocalSect.Section.Tf * (yANP - (MyLocalSect.Trueb - MyLocalSect.Section.Bf) / 2) * fcd * (MyLocalSect.Trueb / 4 + MyLocalSect.Section.Bf / 4 - yANP / 2)
                    For j As Integer = 1 To MyLocalSect.nbBars
                        At = 0.5 * Math.Sqrt(Math.PI) * MyLocalSect.TrueLongDiameter
                        If Math.Abs(yANP - MyLocalSect.y(j - 1)) < At / 2 Then
                            MNVRd = MNVRd + MyLocalSect.Ny(j - 1) * At * (MyLocalSect.y(j - 1) + At / 2 - yANP) * ((MyLocalSect.y(j - 1) + At / 2 + yANP) / 2 - MyLocalSect.Trueb / 2) * (fsd - fcd)
                            MNVRd = MNVRd - MyLocalSect.Ny(j - 1) * At * (yANP - (MyLocalSect.y(j - 1) - At / 2)) * ((MyLocalSect.y(j - 1) - At / 2 + yANP) / 2 - MyLocalSect.Trueb / 2) * fsd
                        ElseIf MyLocalSect.y(j - 1) > yANP Then
                            MNVRd = MNVRd + MyLocalSect.Ny(j - 1) * (Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4) * (MyLocalSect.y(j - 1) - MyLocalSect.Trueb / 2) * (fsd - fcd)
                        Else
                            MNVRd = MNVRd - MyLocalSect.Ny(j - 1) * (Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4) * (MyLocalSect.y(j - 1) - MyLocalSect.Trueb / 2) * fsd
                        End If
                    Next j
                    ' The search ends with the axis in the left flanges.
                    Exit Sub
                End If
            End If
        Next i

        ' Neutral axis at Tw / 2 + Rc (left side)
        If Not ANP_FOUND Then
            ' No row in the flange zone gave an axis, so the net resistance is evaluated with the
            ' axis exactly at the left fillet edge. Each flange is in tension over Bf/2 - Tw/2 -
            ' Rc and compressed over Bf/2 + Tw/2 + Rc.
            NTens = 2 * (MyLocalSect.Section.Bf / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
            NComp = 2 * (MyLocalSect.Section.Bf / 2 + MyLocalSect.Section.Tw / 2 + MyLocalSect.Section.Rc) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
            ' The web and the whole Rc^2 term lie right of this edge and are compressed.
            NComp += (NplStructure - 2 * MyLocalSect.Section.Bf * MyLocalSect.Section.Tf) * fyd
            ' The concrete right of the edge is added, then the compressed steel counted within it
            ' is removed at fcd.
            NComp += MyLocalSect.Trueh * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 + MyLocalSect.Section.Rc) * fcd
            NComp -= (NplStructure - 2 * MyLocalSect.Section.Bf * MyLocalSect.Section.Tf) * fcd
            NComp -= 2 * (MyLocalSect.Section.Bf / 2 + MyLocalSect.Section.Tw / 2 + MyLocalSect.Section.Rc) * MyLocalSect.Section.Tf * fcd
            For i As Integer = 1 To MyLocalSect.nbBars
                At_Bas = Math.Sqrt(Math.PI) * MyLocalSect.TrueLongDiameter / 2
                ' Each row is placed relative to the edge. A row wholly to the right is compressed
                ' at fsd - fcd, and a row wholly to the left is in tension at fsd.
                If MyLocalSect.y(i - 1) - At_Bas / 2 > MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc Then
                    NComp += MyLocalSect.Ny(i - 1) * At_Bas ^ 2 * (fsd - fcd)
                ElseIf MyLocalSect.y(i - 1) + At_Bas / 2 < MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc Then
                    NTens += MyLocalSect.Ny(i - 1) * At_Bas ^ 2 * fsd
                Else
                    ' A straddling row is split by length at the edge into a compressed part and a
                    ' tensioned part.
                    NComp += MyLocalSect.Ny(i - 1) * At_Bas * (MyLocalSect.y(i - 1) + At_Bas / 2 - (MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc)) * (fsd - fcd)
                    NTens += MyLocalSect.Ny(i - 1) * At_Bas * (MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc - (MyLocalSect.y(i - 1) - At_Bas / 2)) * fsd
                End If
            Next i
            ' The axis lies between the last row tried and the fillet edge. It is measured back
            ' from the edge at the flange-zone rate, and the moment uses the same flange, concrete
            ' and bar terms as the loop above.
            If NEd >= NComp - NTens Then
                yANP = MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc - (NEd + NTens - NComp) / ((MyLocalSect.Trueh - 2 * MyLocalSect.Section.Tf) * fcd + 4 * MyLocalSect.Section.Tf * (1 - Rho) * fyd)
                MNVRd = 2 * MyLocalSect.Section.Tf * (yANP - (MyLocalSect.Trueb - MyLocalSect.Section.Bf) / 2) * (1 - Rho) * fyd * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Bf / 2 - yANP)
                MNVRd = MNVRd + MyLocalSect.Trueh * yANP * fcd * (MyLocalSect.Trueb - yANP) / 2
                MNVRd = MNVRd - 2 * MyLocalSect.Section.Tf * (yANP - (MyLocalSect.Trueb - MyLocalSect.Section.Bf) / 2) * fcd * (MyLocalSect.Trueb / 4 + MyLocalSect.Section.Bf / 4 - yANP / 2)
                For j As Integer = 1 To MyLocalSect.nbBars
                    At = 0.5 * Math.Sqrt(Math.PI) * MyLocalSect.TrueLongDiameter
                    If Math.Abs(yANP - MyLocalSect.y(j - 1)) < At / 2 Then
                        MNVRd = MNVRd + MyLocalSect.Ny(j - 1) * At * (MyLocalSect.y(j - 1) + At / 2 - yANP) * ((MyLocalSect.y(j - 1) + At / 2 + yANP) / 2 - MyLocalSect.Trueb / 2) * (fsd - fcd)
                        MNVRd = MNVRd - MyLocalSect.Ny(j - 1) * At * (yANP - (MyLocalSect.y(j - 1) - At / 2)) * ((MyLocalSect.y(j - 1) - At / 2 + yANP) / 2 - MyLocalSect.Trueb / 2) * fsd
                    ElseIf MyLocalSect.y(j - 1) > yANP Then
                        MNVRd = MNVRd + MyLocalSect.Ny(j - 1) * (Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4) * (MyLocalSect.y(j - 1) - MyLocalSect.Trueb / 2) * (fsd - fcd)
                    Else
                        MNVRd = MNVRd - MyLocalSect.Ny(j - 1) * (Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4) * (MyLocalSect.y(j - 1) - MyLocalSect.Trueb / 2) * fsd
                    End If
                Next j
                Exit Sub
            End If
        End If

#End Region

#Region "Neutral axis in the left root fillet"

        ' Neutral axis at Tw / 2 (left side)
        NTens = 2 * (MyLocalSect.Section.Bf / 2 - MyLocalSect.Section.Tw / 2) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
        ' The trial axis is at the left web face, Trueb/2 - Tw/2. The flanges split there, the
        ' Rc^2 term is divided into two equal halves (0.42920367320510344 is half the coefficient
        ' of the full term), and the whole web is compressed.
        NComp = 2 * (MyLocalSect.Section.Bf / 2 + MyLocalSect.Section.Tw / 2) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
        NTens += 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 * fyd
        NComp += 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 * fyd
        ' The web, of height Ht - 2 * Tf, is compressed.
        NComp += (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * MyLocalSect.Section.Tw * fyd
        ' The concrete right of the web face is added, and the compressed flange, fillet and web
        ' areas are then taken back at fcd.
        NComp += MyLocalSect.Trueh * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2) * fcd
        NComp -= 2 * (MyLocalSect.Section.Bf / 2 + MyLocalSect.Section.Tw / 2) * MyLocalSect.Section.Tf * fcd
        NComp -= 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 * fcd
        NComp -= (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * MyLocalSect.Section.Tw * fcd
        For i As Integer = 1 To MyLocalSect.nbBars
            At_Bas = Math.Sqrt(Math.PI) * MyLocalSect.TrueLongDiameter / 2
            ' Rows are placed relative to the web face, in the same three cases as at the fillet
            ' edge.
            If MyLocalSect.y(i - 1) - At_Bas / 2 > MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 Then
                NComp += MyLocalSect.Ny(i - 1) * At_Bas ^ 2 * (fsd - fcd)
            ElseIf MyLocalSect.y(i - 1) + At_Bas / 2 < MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 Then
                NTens += MyLocalSect.Ny(i - 1) * At_Bas ^ 2 * fsd
            Else
                NComp += MyLocalSect.Ny(i - 1) * At_Bas * (MyLocalSect.y(i - 1) + At_Bas / 2 - (MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2)) * (fsd - fcd)
                NTens += MyLocalSect.Ny(i - 1) * At_Bas * (MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 - (MyLocalSect.y(i - 1) - At_Bas / 2)) * fsd
            End If
        Next i
        ' This test is reached only when the fillet-edge test failed. If NEd is at least the
        ' resistance at the web face, the axis therefore lies inside the left fillet, and the two
        ' edge values are interpolated.
        If NEd >= NComp - NTens Then

            ' Interpolation between Tw / 2 and Tw / 2 + Rc
            yANP1 = MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2
            ' NRd1 is the net resistance at the web face.
            NRd1 = NComp - NTens
            MNVRd1 = 0
            ' With d = Trueb/2 - y, the flange term 2 * (Bf^2/4 - d^2) * Tf * (1 - Rho) * fyd
            ' equals the length-times-lever form used for the flanges earlier, since (Bf/2 - d) *
            ' (Bf/2 + d) = Bf^2/4 - d^2.
            MNVRd1 += 2 * (MyLocalSect.Section.Bf ^ 2 / 4 - (MyLocalSect.Trueb / 2 - yANP1) ^ 2) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
            ' With the axis at the web face, one half of the Rc^2 term is in tension and the other
            ' is compressed, and their lever combines Tw and Rc. The web is compressed and centred
            ' on mid-width, so it adds no moment.
            MNVRd1 += 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 * (MyLocalSect.Section.Tw + 0.446736 * MyLocalSect.Section.Rc) * fyd
            ' This is the concrete block from yANP1 to Trueb.
            MNVRd1 += (MyLocalSect.Trueb - yANP1) * MyLocalSect.Trueh * fcd * yANP1 / 2
            ' These two lines remove the concrete counted over the compressed flange parts and
            ' over the compressed fillet half. Each is priced at fcd and equals half the matching
            ' steel expression, because the steel expression counts the switched part twice.
            MNVRd1 -= 2 * (MyLocalSect.Section.Bf ^ 2 / 4 - (MyLocalSect.Trueb / 2 - yANP1) ^ 2) * MyLocalSect.Section.Tf * fcd / 2
            MNVRd1 -= 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 * (MyLocalSect.Section.Tw + 0.446736 * MyLocalSect.Section.Rc) / 2 * fcd
            For j As Integer = 1 To MyLocalSect.nbBars
                At = 0.5 * Math.Sqrt(Math.PI) * MyLocalSect.TrueLongDiameter
                If Math.Abs(yANP1 - MyLocalSect.y(j - 1)) < At / 2 Then
                    ' Rows cut by yANP1 are split exactly as in the earlier zones.
                    MNVRd1 += MyLocalSect.Ny(j - 1) * At * (MyLocalSect.y(j - 1) + At / 2 - yANP1) * ((MyLocalSect.y(j - 1) + At / 2 + yANP1) / 2 - MyLocalSect.Trueb / 2) * (fsd - fcd)
                    MNVRd1 -= MyLocalSect.Ny(j - 1) * At * (yANP1 - (MyLocalSect.y(j - 1) - At / 2)) * ((MyLocalSect.y(j - 1) - At / 2 + yANP1) / 2 - MyLocalSect.Trueb / 2) * fsd
                ElseIf MyLocalSect.y(j - 1) > yANP1 Then
                    MNVRd1 += MyLocalSect.Ny(j - 1) * (Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4) * (MyLocalSect.y(j - 1) - MyLocalSect.Trueb / 2) * (fsd - fcd)
                Else
                    MNVRd1 -= MyLocalSect.Ny(j - 1) * (Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4) * (MyLocalSect.y(j - 1) - MyLocalSect.Trueb / 2) * fsd
                End If
            Next j

            ' The second edge is the left fillet edge, one Rc further left. The resistances are
            ' rebuilt exactly as in the fallback check, which makes NRd2 larger than NRd1 because
            ' more of the section is compressed.
            yANP2 = yANP1 - MyLocalSect.Section.Rc
            NTens = 2 * (MyLocalSect.Section.Bf / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
            NComp = 2 * (MyLocalSect.Section.Bf / 2 + MyLocalSect.Section.Tw / 2 + MyLocalSect.Section.Rc) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
            NComp += (NplStructure - 2 * MyLocalSect.Section.Bf * MyLocalSect.Section.Tf) * fyd
            NComp += MyLocalSect.Trueh * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 + MyLocalSect.Section.Rc) * fcd
            NComp -= (NplStructure - 2 * MyLocalSect.Section.Bf * MyLocalSect.Section.Tf) * fcd
            NComp -= 2 * (MyLocalSect.Section.Bf / 2 + MyLocalSect.Section.Tw / 2 + MyLocalSect.Section.Rc) * MyLocalSect.Section.Tf * fcd
            For i As Integer = 1 To MyLocalSect.nbBars
                At_Bas = Math.Sqrt(Math.PI) * MyLocalSect.TrueLongDiameter / 2
                If MyLocalSect.y(i - 1) - At_Bas / 2 > yANP2 Then
                    NComp += MyLocalSect.Ny(i - 1) * At_Bas ^ 2 * (fsd - fcd)
                ElseIf MyLocalSect.y(i - 1) + At_Bas / 2 < yANP2 Then
                    NTens += MyLocalSect.Ny(i - 1) * At_Bas ^ 2 * fsd
                Else
                    NComp += MyLocalSect.Ny(i - 1) * At_Bas * (MyLocalSect.y(i - 1) + At_Bas / 2 - yANP2) * (fsd - fcd)
                    NTens += MyLocalSect.Ny(i - 1) * At_Bas * (yANP2 - (MyLocalSect.y(i - 1) - At_Bas / 2)) * fsd
                End If
            Next i
            ' NRd2 is the net resistance at the fillet edge.
            NRd2 = NComp - NTens
            ' At this position all fillets and the web are compressed and symmetric about
            ' mid-width, so no fillet or web term appears.
            MNVRd2 = 0
            MNVRd2 += 2 * (MyLocalSect.Section.Bf ^ 2 / 4 - (MyLocalSect.Trueb / 2 - yANP2) ^ 2) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
            MNVRd2 += (MyLocalSect.Trueb - yANP2) * MyLocalSect.Trueh * fcd * yANP2 / 2
            MNVRd2 -= 2 * (MyLocalSect.Section.Bf ^ 2 / 4 - (MyLocalSect.Trueb / 2 - yANP2) ^ 2) * MyLocalSect.Section.Tf * fcd / 2
            For j As Integer = 1 To MyLocalSect.nbBars
                At = 0.5 * Math.Sqrt(Math.PI) * MyLocalSect.TrueLongDiameter
                If Math.Abs(yANP2 - MyLocalSect.y(j - 1)) < At / 2 Then
                    MNVRd2 += MyLocalSect.Ny(j - 1) * At * (MyLocalSect.y(j - 1) + At / 2 - yANP2) * ((MyLocalSect.y(j - 1) + At / 2 + yANP2) / 2 - MyLocalSect.Trueb / 2) * (fsd - fcd)
                    MNVRd2 -= MyLocalSect.Ny(j - 1) * At * (yANP2 - (MyLocalSect.y(j - 1) - At / 2)) * ((MyLocalSect.y(j - 1) - At / 2 + yANP2) / 2 - MyLocalSect.Trueb / 2) * fsd
                ElseIf MyLocalSect.y(j - 1) > yANP2 Then
                    MNVRd2 += MyLocalSect.Ny(j - 1) * (Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4) * (MyLocalSect.y(j - 1) - MyLocalSect.Trueb / 2) * (fsd - fcd)
                Else
                    MNVRd2 -= MyLocalSect.Ny(j - 1) * (Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4) * (MyLocalSect.y(j - 1) - MyLocalSect.Trueb / 2) * fsd
                End If
            Next j
            ' This is linear interpolation between the edges. For example, NRd1 = 200, NRd2 = 300
            ' and NEd = 250 put yANP halfway, at yANP1 - Rc/2, and MNVRd halfway between MNVRd1
            ' and MNVRd2.
            yANP = yANP1 + (NEd - NRd1) * (yANP2 - yANP1) / (NRd2 - NRd1)
            MNVRd = MNVRd1 + (NEd - NRd1) * (MNVRd2 - MNVRd1) / (NRd2 - NRd1)
            Exit Sub
        End If

#End Region

#Region "Neutral axis in the web"

        ' The web zone covers rows that overlap the span from Trueb/2 - Tw/2 to Trueb/2 + Tw/2.
        ANP_FOUND = False
        For i As Integer = 1 To MyLocalSect.nbBars
            At_Bas = Math.Sqrt(Math.PI) * MyLocalSect.TrueLongDiameter / 2
            objet_Centre = MyLocalSect.y(i - 1) - At_Bas / 2
            ' A row qualifies when its top edge lies past the left web face and its bottom edge
            ' lies before the right web face.
            If objet_Centre + At_Bas > MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 And objet_Centre < MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 Then
                objet_1er_Bas = 0
                objet_1er_Haut = 0
                For j As Integer = 1 To MyLocalSect.nbBars
                    If j < i Then
                        objet_1er_Haut += MyLocalSect.Ny(j - 1) * Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4
                    Else
                        objet_1er_Bas += MyLocalSect.Ny(j - 1) * Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4
                    End If
                Next j
                NComp = objet_1er_Bas * fsd
                NTens = objet_1er_Haut * fsd
                ' The flanges split at objet_Centre as in the flange zone, and the right half of
                ' the Rc^2 term is always compressed here.
                NComp += 2 * (MyLocalSect.Section.Bf / 2 + MyLocalSect.Trueb / 2 - objet_Centre) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
                NTens += 2 * (objet_Centre - (MyLocalSect.Trueb / 2 - MyLocalSect.Section.Bf / 2)) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
                NComp += 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 * fyd
                Ac = MyLocalSect.Trueh * (MyLocalSect.Trueb - objet_Centre)
                ' If the bottom edge lies before the left fillet, the left fillet half and the
                ' whole web are compressed as well.
                If objet_Centre < MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc Then
                    NComp += 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 * fyd
                    NComp += (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * MyLocalSect.Section.Tw * fyd
                    Ac -= NplStructure - 2 * MyLocalSect.Section.Tf * (objet_Centre - (MyLocalSect.Trueb - MyLocalSect.Section.Bf) / 2)
                ElseIf objet_Centre < MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 Then
                    ' If the bottom edge lies inside the left fillet, Theta is measured from the
                    ' fillet start. 2 * ASeg is the cut area of the two fillets on that side and
                    ' goes into tension, while the rest of that half stays compressed.
                    Theta = Math.Asin((objet_Centre - (MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc)) / MyLocalSect.Section.Rc)
                    ASeg = (2 * Math.Sin(Theta) - Math.Sin(Theta) * Math.Cos(Theta) - Theta) * MyLocalSect.Section.Rc ^ 2 / 2
                    NTens += 2 * ASeg * fyd
                    NComp += (0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 - 2 * ASeg) * fyd
                    NComp += (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * MyLocalSect.Section.Tw * fyd
                    Ac -= NplStructure - 2 * MyLocalSect.Section.Tf * (objet_Centre - (MyLocalSect.Trueb - MyLocalSect.Section.Bf) / 2) - 2 * ASeg
                Else
                    ' If the bottom edge lies in the web, the left fillet half is in tension. The
                    ' web is split at objet_Centre; for example, Tw = 10, Trueb = 400 and
                    ' objet_Centre = 198 give 7 compressed and 3 in tension.
                    NTens += 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 * fyd
                    NComp += (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 - objet_Centre) * fyd
                    NTens += (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * (objet_Centre - MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2) * fyd
                    ' Only the steel right of objet_Centre is removed from the concrete: the
                    ' compressed flange parts, the right fillet half and the compressed web part.
                    Ac -= 2 * MyLocalSect.Section.Tf * ((MyLocalSect.Trueb + MyLocalSect.Section.Bf) / 2 - objet_Centre) + 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 + (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 - objet_Centre)
                End If
                ' The bars of this row and later rows are removed from the concrete before it is
                ' priced at fcd.
                Ac -= objet_1er_Bas
                NComp += Ac * fcd
                ' The axis lies left of this row inside the web. The rate adds the concrete
                ' outside the profile depth (Trueh - Ht), twice the web force over Ht - 2 * Tf,
                ' and the four flange thicknesses.
                If NEd >= NComp - NTens And objet_Centre > MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 Then
                    yANP = objet_Centre - (NEd + NTens - NComp) / ((MyLocalSect.Trueh - MyLocalSect.Section.Ht) * fcd + 2 * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * fyd + 4 * MyLocalSect.Section.Tf * (1 - Rho) * fyd)
                ElseIf NEd < NComp - NTens Then
                    ' The row ends inside the web, so the trial moves to the row's top edge,
                    ' switching every part of the profile, bars and concrete that lies within the
                    ' strip.
                    If objet_Centre + At_Bas <= MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 Then
                        NComp -= 2 * At_Bas * MyLocalSect.Section.Tf * (1 - Rho) * fyd
                        NTens += 2 * At_Bas * MyLocalSect.Section.Tf * (1 - Rho) * fyd
                        NComp -= MyLocalSect.Ny(i - 1) * At_Bas ^ 2 * fsd
                        NTens += MyLocalSect.Ny(i - 1) * At_Bas ^ 2 * fsd
                        If objet_Centre < MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc Then
                            NComp -= 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 * fyd
                            NTens += 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 * fyd
                            ' The web length from the left web face to the row's top edge
                            ' switches, together with the whole left fillet half.
                            NComp -= (objet_Centre + At_Bas - (MyLocalSect.Trueb - MyLocalSect.Section.Tw) / 2) * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * fyd
                            NTens += (objet_Centre + At_Bas - (MyLocalSect.Trueb - MyLocalSect.Section.Tw) / 2) * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * fyd
                            ' The concrete lost in the strip is Trueh * At_Bas minus the bars, the
                            ' flange strip, the fillet half and the web part already switched as
                            ' steel.
                            Ac = MyLocalSect.Trueh * At_Bas
                            Ac -= MyLocalSect.Ny(i - 1) * At_Bas ^ 2
                            Ac -= 2 * At_Bas * MyLocalSect.Section.Tf
                            Ac -= 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2
                            Ac -= (objet_Centre + At_Bas - (MyLocalSect.Trueb - MyLocalSect.Section.Tw) / 2) * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf)
                            NComp -= Ac * fcd
                        ElseIf objet_Centre < MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 Then
                            ' The bottom edge lies inside the left fillet, so only the uncut
                            ' remainder of that fillet half switches.
                            Theta = Math.Asin((objet_Centre - (MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc)) / MyLocalSect.Section.Rc)
                            ASeg = (2 * Math.Sin(Theta) - Math.Sin(Theta) * Math.Cos(Theta) - Theta) * MyLocalSect.Section.Rc ^ 2 / 2
                            NComp -= (0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 - 2 * ASeg) * fyd
                            NTens += (0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 - 2 * ASeg) * fyd
                            NComp -= (objet_Centre + At_Bas - (MyLocalSect.Trueb - MyLocalSect.Section.Tw) / 2) * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * fyd
                            NTens += (objet_Centre + At_Bas - (MyLocalSect.Trueb - MyLocalSect.Section.Tw) / 2) * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * fyd
                            Ac = MyLocalSect.Trueh * At_Bas
                            Ac -= MyLocalSect.Ny(i - 1) * At_Bas ^ 2
                            Ac -= 2 * At_Bas * MyLocalSect.Section.Tf
                            Ac -= 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 - 2 * ASeg
                            Ac -= (objet_Centre + At_Bas - (MyLocalSect.Trueb - MyLocalSect.Section.Tw) / 2) * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf)
                            NComp -= Ac * fcd
                        Else
                            ' The row lies wholly within the web, so a web strip At_Bas wide
                            ' switches.
                            NComp -= At_Bas * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * fyd
                            NTens += At_Bas * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * fyd
                            Ac = (MyLocalSect.Trueh - MyLocalSect.Ny(i - 1) * At_Bas - MyLocalSect.Section.Ht) * At_Bas
                            NComp -= Ac * fcd
                        End If
                        If NEd >= NComp - NTens Then
                            ' The axis lies inside the row, at the web-zone rate plus twice the
                            ' bar force.
                            yANP = objet_Centre + At_Bas - (NEd + NTens - NComp) / ((MyLocalSect.Trueh - MyLocalSect.Section.Ht - MyLocalSect.Ny(i - 1) * At_Bas) * fcd + 4 * MyLocalSect.Section.Tf * (1 - Rho) * fyd + 2 * MyLocalSect.Ny(i - 1) * At_Bas * fsd + 2 * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * fyd)
                        ElseIf MyLocalSect.y(i) - Math.Sqrt(Math.PI) * MyLocalSect.TrueLongDiameter / 4 >= MyLocalSect.Trueb / 2 + MyLocalSect.Section.Bf / 2 Then
                            NComp -= 2 * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 - (objet_Centre + At_Bas)) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
                            NTens += 2 * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 - (objet_Centre + At_Bas)) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
                            NComp -= (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 - (objet_Centre + At_Bas)) * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * fyd
                            NTens += (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 - (objet_Centre + At_Bas)) * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * fyd
                            NComp -= (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 - (objet_Centre + At_Bas)) * (MyLocalSect.Trueh - MyLocalSect.Section.Ht) * fcd
                            If NEd >= NComp - NTens Then
                                ' The axis is measured back from the right web face.
                                yANP = MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 - (NEd + NTens - NComp) / ((MyLocalSect.Trueh - MyLocalSect.Section.Ht) * fcd + 4 * MyLocalSect.Section.Tf * (1 - Rho) * fyd + 2 * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * fyd)
                            End If
                        End If
                    Else
                        ' The row straddles the right web face, so the trial moves from
                        ' objet_Centre to that face. The flange and bar strips over that distance
                        ' switch.
                        NComp -= 2 * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 - objet_Centre) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
                        NTens += 2 * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 - objet_Centre) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
                        NComp -= MyLocalSect.Ny(i - 1) * At_Bas * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 - objet_Centre) * fsd
                        NTens += MyLocalSect.Ny(i - 1) * At_Bas * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 - objet_Centre) * fsd
                        ' The web and fillet parts that switch depend on where the bottom edge
                        ' sits: before the left fillet, inside it, or in the web.
                        If objet_Centre < MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc Then
                            NComp -= 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 * fyd
                            NTens += 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 * fyd
                            NComp -= MyLocalSect.Section.Tw * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * fyd
                            NTens += MyLocalSect.Section.Tw * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * fyd
                            Ac = MyLocalSect.Trueh * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 - objet_Centre)
                            Ac -= MyLocalSect.Ny(i - 1) * At_Bas * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 - objet_Centre)
                            Ac -= 2 * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 - objet_Centre) * MyLocalSect.Section.Tf
                            Ac -= 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2
                            Ac -= MyLocalSect.Section.Tw * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf)
                            NComp -= Ac * fcd
                        ElseIf objet_Centre < MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 Then
                            Theta = Math.Asin((objet_Centre - (MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc)) / MyLocalSect.Section.Rc)
                            ASeg = (2 * Math.Sin(Theta) - Math.Sin(Theta) * Math.Cos(Theta) - Theta) * MyLocalSect.Section.Rc ^ 2 / 2
                            NComp -= (0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 - 2 * ASeg) * fyd
                            NTens += (0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 - 2 * ASeg) * fyd
                            NComp -= MyLocalSect.Section.Tw * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * fyd
                            NTens += MyLocalSect.Section.Tw * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * fyd
                            Ac = MyLocalSect.Trueh * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 - objet_Centre)
                            Ac -= MyLocalSect.Ny(i - 1) * At_Bas * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 - objet_Centre)
                            Ac -= 2 * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 - objet_Centre) * MyLocalSect.Section.Tf
                            Ac -= 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 - 2 * ASeg
                            Ac -= MyLocalSect.Section.Tw * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf)
                            NComp -= Ac * fcd
                        Else
                            NComp -= (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 - objet_Centre) * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * fyd
                            NTens += (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 - objet_Centre) * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * fyd
                            Ac = MyLocalSect.Trueh * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 - objet_Centre)
                            Ac -= MyLocalSect.Ny(i - 1) * At_Bas * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 - objet_Centre)
                            Ac -= 2 * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 - objet_Centre) * MyLocalSect.Section.Tf
                            Ac -= (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 - objet_Centre) * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf)
                            NComp -= Ac * fcd
                        End If
                        If NEd >= NComp - NTens Then
                            ' The axis is measured back from the right web face at the web-zone
                            ' rate plus twice the bar force.
                            yANP = MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 - (NEd + NTens - NComp) / ((MyLocalSect.Trueh - MyLocalSect.Section.Ht - MyLocalSect.Ny(i - 1) * At_Bas) * fcd + 4 * MyLocalSect.Section.Tf * (1 - Rho) * fyd + 2 * MyLocalSect.Ny(i - 1) * At_Bas * fsd + 2 * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * fyd)
                        End If
                    End If
                End If
                If yANP > 0 Then
                    ANP_FOUND = True
                    ' The moment is rebuilt from zero.
                    MNVRd = 0
                    ' The flange term is the Bf^2/4 - d^2 form.
                    MNVRd = MNVRd + 2 * (MyLocalSect.Section.Bf ^ 2 / 4 - (MyLocalSect.Trueb / 2 - yANP) ^ 2) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
                    ' The web term has the same form with Tw in place of Bf, over the web height
                    ' Ht - 2 * Tf.
                    MNVRd = MNVRd + (MyLocalSect.Section.Tw ^ 2 / 4 - (MyLocalSect.Trueb / 2 - yANP) ^ 2) * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * fyd
                    ' The full fillet term applies, with the left half in tension and the right
                    ' half compressed.
                    MNVRd = MNVRd + 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 * (MyLocalSect.Section.Tw + 0.446736 * MyLocalSect.Section.Rc) * fyd
                    ' This is the concrete block from yANP to Trueb.
                    MNVRd = MNVRd + MyLocalSect.Trueh * (MyLocalSect.Trueb - yANP) * fcd * yANP / 2
                    ' The concrete counted over the compressed fillet, flange and web parts is
                    ' removed at fcd, each at half the matching steel expression.
                    MNVRd = MNVRd - 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 * (MyLocalSect.Section.Tw + 0.446736 * MyLocalSect.Section.Rc) * fcd / 2
                    MNVRd = MNVRd - 2 * (MyLocalSect.Section.Bf ^ 2 / 4 - (MyLocalSect.Trueb / 2 - yANP) ^ 2) * MyLocalSect.Section.Tf * fcd / 2
                    MNVRd = MNVRd - (MyLocalSect.Section.Tw ^ 2 / 4 - (MyLocalSect.Trueb / 2 - yANP) ^ 2) * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * fcd / 2
                    For j As Integer = 1 To MyLocalSect.nbBars
                        At = 0.5 * Math.Sqrt(Math.PI) * MyLocalSect.TrueLongDiameter
                        If Math.Abs(yANP - MyLocalSect.y(j - 1)) < At / 2 Then
                            MNVRd = MNVRd + MyLocalSect.Ny(j - 1) * At * (MyLocalSect.y(j - 1) + At / 2 - yANP) * ((MyLocalSect.y(j - 1) + At / 2 + yANP) / 2 - MyLocalSect.Trueb / 2) * (fsd - fcd)
                            MNVRd = MNVRd - MyLocalSect.Ny(j - 1) * At * (yANP - (MyLocalSect.y(j - 1) - At / 2)) * ((MyLocalSect.y(j - 1) - At / 2 + yANP) / 2 - MyLocalSect.Trueb / 2) * fsd
                        ElseIf MyLocalSect.y(j - 1) > yANP Then
                            MNVRd = MNVRd + MyLocalSect.Ny(j - 1) * (Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4) * (MyLocalSect.y(j - 1) - MyLocalSect.Trueb / 2) * (fsd - fcd)
                        Else
                            MNVRd = MNVRd - MyLocalSect.Ny(j - 1) * (Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4) * (MyLocalSect.y(j - 1) - MyLocalSect.Trueb / 2) * fsd
                        End If
                    Next j
                    Exit Sub
                End If
            End If
        Next i

        ' Neutral axis at Tw / 2 (right side)
        If Not ANP_FOUND Then
            ' No row in the web zone matched, so the net resistance is evaluated with the axis at
            ' the right web face. The web and the left fillet half are in tension, and each flange
            ' is in tension over Bf/2 + Tw/2.
            NTens = 2 * (MyLocalSect.Section.Bf / 2 + MyLocalSect.Section.Tw / 2) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
            NTens += 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 * fyd
            NTens += MyLocalSect.Section.Tw * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * fyd
            ' The flanges beyond the web face and the right fillet half are compressed.
            NComp = 2 * (MyLocalSect.Section.Bf / 2 - MyLocalSect.Section.Tw / 2) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
            NComp += 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 * fyd
            ' The concrete right of the web face is reduced by the compressed flange parts and the
            ' fillet half.
            NComp += MyLocalSect.Trueh * (MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2) * fcd
            NComp -= (2 * (MyLocalSect.Section.Bf / 2 - MyLocalSect.Section.Tw / 2) * MyLocalSect.Section.Tf + 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2) * fcd
            For i As Integer = 1 To MyLocalSect.nbBars
                At_Bas = Math.Sqrt(Math.PI) * MyLocalSect.TrueLongDiameter / 2
                ' Rows are placed relative to the right web face.
                If MyLocalSect.y(i - 1) - At_Bas / 2 > (MyLocalSect.Trueb + MyLocalSect.Section.Tw) / 2 Then
                    NComp += MyLocalSect.Ny(i - 1) * At_Bas ^ 2 * (fsd - fcd)
                ElseIf MyLocalSect.y(i - 1) + At_Bas / 2 < (MyLocalSect.Trueb + MyLocalSect.Section.Tw) / 2 Then
                    NTens += MyLocalSect.Ny(i - 1) * At_Bas ^ 2 * fsd
                Else
                    NComp += MyLocalSect.Ny(i - 1) * At_Bas * (MyLocalSect.y(i - 1) + At_Bas / 2 - (MyLocalSect.Trueb + MyLocalSect.Section.Tw) / 2) * (fsd - fcd)
                    NTens += MyLocalSect.Ny(i - 1) * At_Bas * ((MyLocalSect.Trueb + MyLocalSect.Section.Tw) / 2 - (MyLocalSect.y(i - 1) - At_Bas / 2)) * fsd
                End If
            Next i
            If NEd >= NComp - NTens Then
                ' The axis lies left of the right web face and is measured back from it at the
                ' web-zone rate.
                yANP = MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 - (NEd + NTens - NComp) / ((MyLocalSect.Trueh - MyLocalSect.Section.Ht) * fcd + 4 * MyLocalSect.Section.Tf * (1 - Rho) * fyd + 2 * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * fyd)
                MNVRd = 0
                MNVRd = MNVRd + 2 * (MyLocalSect.Section.Bf ^ 2 / 4 - (MyLocalSect.Trueb / 2 - yANP) ^ 2) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
                MNVRd = MNVRd + (MyLocalSect.Section.Tw ^ 2 / 4 - (MyLocalSect.Trueb / 2 - yANP) ^ 2) * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * fyd
                MNVRd = MNVRd + 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 * (MyLocalSect.Section.Tw + 0.446736 * MyLocalSect.Section.Rc) * fyd
                MNVRd = MNVRd + MyLocalSect.Trueh * (MyLocalSect.Trueb - yANP) * fcd * yANP / 2
                ' This removes the concrete over the right fillet half.
                MNVRd = MNVRd - 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 * (MyLocalSect.Section.Tw / 2 + 0.223368 * MyLocalSect.Section.Rc) * fcd
                ' This removes the concrete over the compressed flange parts, which run from yANP
                ' to the right tip, with centroid yANP/2 + Bf/4 - Trueb/4 from mid-width.
                MNVRd = MNVRd - 2 * MyLocalSect.Section.Tf * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Bf / 2 - yANP) * (MyLocalSect.Section.Bf / 4 - MyLocalSect.Trueb / 4 + yANP / 2) * fcd
                ' This removes the concrete over the compressed web part, from yANP to the right
                ' web face, with centroid yANP/2 + Tw/4 - Trueb/4 from mid-width.
                MNVRd = MNVRd - (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 - yANP) * (MyLocalSect.Section.Tw / 4 - MyLocalSect.Trueb / 4 + yANP / 2) * fcd
                For j As Integer = 1 To MyLocalSect.nbBars
                    At = 0.5 * Math.Sqrt(Math.PI) * MyLocalSect.TrueLongDiameter
                    If Math.Abs(yANP - MyLocalSect.y(j - 1)) < At / 2 Then
                        MNVRd = MNVRd + MyLocalSect.Ny(j - 1) * At * (MyLocalSect.y(j - 1) + At / 2 - yANP) * ((MyLocalSect.y(j - 1) + At / 2 + yANP) / 2 - MyLocalSect.Trueb / 2) * (fsd - fcd)
                        MNVRd = MNVRd - MyLocalSect.Ny(j - 1) * At * (yANP - (MyLocalSect.y(j - 1) - At / 2)) * ((MyLocalSect.y(j - 1) - At / 2 + yANP) / 2 - MyLocalSect.Trueb / 2) * fsd
                    ElseIf MyLocalSect.y(j - 1) > yANP Then
                        MNVRd = MNVRd + MyLocalSect.Ny(j - 1) * (Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4) * (MyLocalSect.y(j - 1) - MyLocalSect.Trueb / 2) * (fsd - fcd)
                    Else
                        MNVRd = MNVRd - MyLocalSect.Ny(j - 1) * (Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4) * (MyLocalSect.y(j - 1) - MyLocalSect.Trueb / 2) * fsd
                    End If
                Next j
                Exit Sub
            End If
        End If

#End Region

#Region "Neutral axis in the right root fillet"

        ' Neutral axis at Tw / 2 + Rc (right side)
        NTens = 2 * (MyLocalSect.Section.Bf / 2 + MyLocalSect.Section.Tw / 2 + MyLocalSect.Section.Rc) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
        ' The trial axis is at the right fillet edge, Trueb/2 + Tw/2 + Rc. The whole web and the
        ' full Rc^2 term are in tension, and the flanges are compressed only beyond the edge.
        NComp = 2 * (MyLocalSect.Section.Bf / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
        NTens += 0.8584073464102069 * MyLocalSect.Section.Rc ^ 2 * fyd
        NTens += (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * MyLocalSect.Section.Tw * fyd
        ' The concrete beyond the fillet edge has width Trueb - (Trueb/2 + Tw/2 + Rc).
        NComp += MyLocalSect.Trueh * (MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc) * fcd
        NComp -= 2 * (MyLocalSect.Section.Bf / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc) * MyLocalSect.Section.Tf * fcd
        For i As Integer = 1 To MyLocalSect.nbBars
            At_Bas = Math.Sqrt(Math.PI) * MyLocalSect.TrueLongDiameter / 2
            ' Rows are placed relative to the right fillet edge.
            If MyLocalSect.y(i - 1) - At_Bas / 2 > MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 + MyLocalSect.Section.Rc Then
                NComp += MyLocalSect.Ny(i - 1) * At_Bas ^ 2 * (fsd - fcd)
            ElseIf MyLocalSect.y(i - 1) + At_Bas / 2 < MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 + MyLocalSect.Section.Rc Then
                NTens += MyLocalSect.Ny(i - 1) * At_Bas ^ 2 * fsd
            Else
                NComp += MyLocalSect.Ny(i - 1) * At_Bas * (MyLocalSect.y(i - 1) + At_Bas / 2 - (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 + MyLocalSect.Section.Rc)) * (fsd - fcd)
                NTens += MyLocalSect.Ny(i - 1) * At_Bas * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 + MyLocalSect.Section.Rc - (MyLocalSect.y(i - 1) - At_Bas / 2)) * fsd
            End If
        Next i
        ' The web-face test failed, so if NEd is at least the resistance here, the axis lies
        ' inside the right fillet. The values are interpolated between its two edges, as for the
        ' left fillet.
        If NEd >= NComp - NTens Then

            ' Interpolation between Tw / 2 + Rc and Tw / 2
            yANP1 = MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 + MyLocalSect.Section.Rc
            ' NRd1 is the net resistance at the right fillet edge.
            NRd1 = NComp - NTens
            MNVRd1 = 0
            ' Everything between the fillet edges is in tension and symmetric, so only the flange
            ' term and the concrete need computing here.
            MNVRd1 += 2 * (MyLocalSect.Section.Bf ^ 2 / 4 - (MyLocalSect.Trueb / 2 - yANP1) ^ 2) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
            MNVRd1 += (MyLocalSect.Trueb - yANP1) * MyLocalSect.Trueh * fcd * yANP1 / 2
            ' This removes the concrete over the compressed flange parts. Each is Bf/2 - Tw/2 - Rc
            ' long, with centroid (Tw/2 + Rc + Bf/2)/2 = Bf/4 + Tw/4 + Rc/2 from mid-width.
            MNVRd1 -= 2 * (MyLocalSect.Section.Bf / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc) * MyLocalSect.Section.Tf * (MyLocalSect.Section.Bf / 4 + MyLocalSect.Section.Tw / 4 + MyLocalSect.Section.Rc / 2) * fcd
            For j As Integer = 1 To MyLocalSect.nbBars
                At = 0.5 * Math.Sqrt(Math.PI) * MyLocalSect.TrueLongDiameter
                If Math.Abs(yANP1 - MyLocalSect.y(j - 1)) < At / 2 Then
                    MNVRd1 += MyLocalSect.Ny(j - 1) * At * (MyLocalSect.y(j - 1) + At / 2 - yANP1) * ((MyLocalSect.y(j - 1) + At / 2 + yANP1) / 2 - MyLocalSect.Trueb / 2) * (fsd - fcd)
                    MNVRd1 -= MyLocalSect.Ny(j - 1) * At * (yANP1 - (MyLocalSect.y(j - 1) - At / 2)) * ((MyLocalSect.y(j - 1) - At / 2 + yANP1) / 2 - MyLocalSect.Trueb / 2) * fsd
                ElseIf MyLocalSect.y(j - 1) > yANP1 Then
                    MNVRd1 += MyLocalSect.Ny(j - 1) * (Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4) * (MyLocalSect.y(j - 1) - MyLocalSect.Trueb / 2) * (fsd - fcd)
                Else
                    MNVRd1 -= MyLocalSect.Ny(j - 1) * (Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4) * (MyLocalSect.y(j - 1) - MyLocalSect.Trueb / 2) * fsd
                End If
            Next j

            ' The second edge is the right web face. The resistances are rebuilt as in the
            ' web-face check, so NRd2 exceeds NRd1.
            yANP2 = yANP1 - MyLocalSect.Section.Rc
            NTens = 2 * (MyLocalSect.Section.Bf / 2 + MyLocalSect.Section.Tw / 2) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
            NComp = 2 * (MyLocalSect.Section.Bf / 2 - MyLocalSect.Section.Tw / 2) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
            NTens += 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 * fyd
            NComp += 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 * fyd
            NTens += (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * MyLocalSect.Section.Tw * fyd
            NComp += MyLocalSect.Trueh * (MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2) * fcd
            NComp -= 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 * fcd
            NComp -= 2 * (MyLocalSect.Section.Bf / 2 - MyLocalSect.Section.Tw / 2) * MyLocalSect.Section.Tf * fcd
            For i As Integer = 1 To MyLocalSect.nbBars
                At_Bas = Math.Sqrt(Math.PI) * MyLocalSect.TrueLongDiameter / 2
                If MyLocalSect.y(i - 1) - At_Bas / 2 > yANP2 Then
                    NComp += MyLocalSect.Ny(i - 1) * At_Bas ^ 2 * (fsd - fcd)
                ElseIf MyLocalSect.y(i - 1) + At_Bas / 2 < yANP2 Then
                    NTens += MyLocalSect.Ny(i - 1) * At_Bas ^ 2 * fsd
                Else
                    NComp += MyLocalSect.Ny(i - 1) * At_Bas * (MyLocalSect.y(i - 1) + At_Bas / 2 - yANP2) * (fsd - fcd)
                    NTens += MyLocalSect.Ny(i - 1) * At_Bas * (yANP2 - (MyLocalSect.y(i - 1) - At_Bas / 2)) * fsd
                End If
            Next i
            NRd2 = NComp - NTens
            MNVRd2 = 0
            MNVRd2 += 2 * (MyLocalSect.Section.Bf ^ 2 / 4 - (MyLocalSect.Trueb / 2 - yANP2) ^ 2) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
            ' The left fillet half is in tension and the right half is compressed.
            MNVRd2 += 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 * (MyLocalSect.Section.Tw + 0.446736 * MyLocalSect.Section.Rc) * fyd
            MNVRd2 += (MyLocalSect.Trueb - yANP2) * MyLocalSect.Trueh * fcd * yANP2 / 2
            ' This removes the concrete over the compressed flange parts beyond the web face, with
            ' lever Bf/4 + Tw/4.
            MNVRd2 -= 2 * (MyLocalSect.Section.Bf / 2 - MyLocalSect.Section.Tw / 2) * MyLocalSect.Section.Tf * (MyLocalSect.Section.Bf / 4 + MyLocalSect.Section.Tw / 4) * fcd
            ' This removes the concrete over the compressed right fillet half.
            MNVRd2 -= 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 * (MyLocalSect.Section.Tw / 2 + 0.223368 * MyLocalSect.Section.Rc) * fcd
            For j As Integer = 1 To MyLocalSect.nbBars
                At = 0.5 * Math.Sqrt(Math.PI) * MyLocalSect.TrueLongDiameter
                If Math.Abs(yANP2 - MyLocalSect.y(j - 1)) < At / 2 Then
                    MNVRd2 += MyLocalSect.Ny(j - 1) * At * (MyLocalSect.y(j - 1) + At / 2 - yANP2) * ((MyLocalSect.y(j - 1) + At / 2 + yANP2) / 2 - MyLocalSect.Trueb / 2) * (fsd - fcd)
                    MNVRd2 -= MyLocalSect.Ny(j - 1) * At * (yANP2 - (MyLocalSect.y(j - 1) - At / 2)) * ((MyLocalSect.y(j - 1) - At / 2 + yANP2) / 2 - MyLocalSect.Trueb / 2) * fsd
                ElseIf MyLocalSect.y(j - 1) > yANP2 Then
                    MNVRd2 += MyLocalSect.Ny(j - 1) * (Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4) * (MyLocalSect.y(j - 1) - MyLocalSect.Trueb / 2) * (fsd - fcd)
                Else
                    MNVRd2 -= MyLocalSect.Ny(j - 1) * (Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4) * (MyLocalSect.y(j - 1) - MyLocalSect.Trueb / 2) * fsd
                End If
            Next j
            ' The interpolation is the same as for the left fillet.
            yANP = yANP1 + (NEd - NRd1) * (yANP2 - yANP1) / (NRd2 - NRd1)
            MNVRd = MNVRd1 + (NEd - NRd1) * (MNVRd2 - MNVRd1) / (NRd2 - NRd1)
            Exit Sub
        End If

#End Region

#Region "Neutral axis in the flanges, right of the web"

        ' The right flange zone covers rows overlapping the span from the right fillet edge to the
        ' right flange tip.
        ANP_FOUND = False
        For i As Integer = 1 To MyLocalSect.nbBars
            At_Bas = Math.Sqrt(Math.PI) * MyLocalSect.TrueLongDiameter / 2
            objet_Centre = MyLocalSect.y(i - 1) - At_Bas / 2
            ' A row qualifies when its top edge lies past the right fillet edge and its bottom
            ' edge lies before the right flange tip.
            If objet_Centre + At_Bas > MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 + MyLocalSect.Section.Rc And objet_Centre < MyLocalSect.Trueb / 2 + MyLocalSect.Section.Bf / 2 Then
                objet_1er_Bas = 0
                objet_1er_Haut = 0
                For j As Integer = 1 To MyLocalSect.nbBars
                    If j < i Then
                        objet_1er_Haut += MyLocalSect.Ny(j - 1) * Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4
                    Else
                        objet_1er_Bas += MyLocalSect.Ny(j - 1) * Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4
                    End If
                Next j
                NComp = objet_1er_Bas * fsd
                NTens = objet_1er_Haut * fsd
                ' The flanges split at objet_Centre, compressed to the right tip and in tension
                ' from the left tip.
                NComp += 2 * (MyLocalSect.Section.Bf / 2 + MyLocalSect.Trueb / 2 - objet_Centre) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
                NTens += 2 * (objet_Centre - (MyLocalSect.Trueb / 2 - MyLocalSect.Section.Bf / 2)) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
                Ac = MyLocalSect.Trueh * (MyLocalSect.Trueb - objet_Centre)
                ' Each branch places the profile parts left of objet_Centre in tension and the
                ' rest in compression, according to which part of the profile the bottom edge lies
                ' in.
                If objet_Centre < MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc Then
                    NComp += (NplStructure - 2 * MyLocalSect.Section.Bf * MyLocalSect.Section.Tf) * fyd
                    Ac -= NplStructure - 2 * MyLocalSect.Section.Tf * (objet_Centre - (MyLocalSect.Trueb - MyLocalSect.Section.Bf) / 2)
                ElseIf objet_Centre < MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 Then
                    Theta = Math.Asin((objet_Centre - (MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc)) / MyLocalSect.Section.Rc)
                    ASeg = (2 * Math.Sin(Theta) - Math.Sin(Theta) * Math.Cos(Theta) - Theta) * MyLocalSect.Section.Rc ^ 2 / 2
                    NTens += 2 * ASeg * fyd
                    NComp += (0.8584073464102069 * MyLocalSect.Section.Rc ^ 2 - 2 * ASeg) * fyd
                    NComp += (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * MyLocalSect.Section.Tw * fyd
                    Ac -= NplStructure - 2 * MyLocalSect.Section.Tf * (objet_Centre - (MyLocalSect.Trueb - MyLocalSect.Section.Bf) / 2) - 2 * ASeg
                ElseIf objet_Centre < MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 Then
                    NTens += 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 * fyd
                    NComp += 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 * fyd
                    NComp += (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 - objet_Centre) * fyd
                    NTens += (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * (objet_Centre - MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2) * fyd
                    Ac -= NplStructure - 2 * MyLocalSect.Section.Tf * (objet_Centre - (MyLocalSect.Trueb - MyLocalSect.Section.Bf) / 2) - 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 - (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * (objet_Centre - MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2)
                ElseIf objet_Centre < MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 + MyLocalSect.Section.Rc Then
                    ' If the bottom edge lies inside the right fillet, Theta is measured from the
                    ' right fillet edge back towards the web. 2 * ASeg is the compressed piece of
                    ' the right fillets, and the rest of the full Rc^2 term is in tension.
                    Theta = Math.Asin((MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 + MyLocalSect.Section.Rc - objet_Centre) / MyLocalSect.Section.Rc)
                    ASeg = (2 * Math.Sin(Theta) - Math.Sin(Theta) * Math.Cos(Theta) - Theta) * MyLocalSect.Section.Rc ^ 2 / 2
                    NComp += 2 * ASeg * fyd
                    NTens += (0.8584073464102069 * MyLocalSect.Section.Rc ^ 2 - 2 * ASeg) * fyd
                    NTens += (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * MyLocalSect.Section.Tw * fyd
                    Ac -= 2 * MyLocalSect.Section.Tf * ((MyLocalSect.Trueb + MyLocalSect.Section.Bf) / 2 - objet_Centre) + 2 * ASeg
                Else
                    ' If the bottom edge lies past the right fillet, all fillets and the whole web
                    ' are in tension.
                    NTens += 0.8584073464102069 * MyLocalSect.Section.Rc ^ 2 * fyd
                    NTens += (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * MyLocalSect.Section.Tw * fyd
                    Ac -= 2 * MyLocalSect.Section.Tf * ((MyLocalSect.Trueb + MyLocalSect.Section.Bf) / 2 - objet_Centre)
                End If
                Ac -= objet_1er_Bas
                NComp += Ac * fcd
                ' The axis lies left of this row but past the right fillet edge, so the
                ' flange-zone rate applies.
                If NEd >= NComp - NTens And objet_Centre > MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 + MyLocalSect.Section.Rc Then
                    yANP = objet_Centre - (NEd + NTens - NComp) / ((MyLocalSect.Trueh - 2 * MyLocalSect.Section.Tf) * fcd + 4 * MyLocalSect.Section.Tf * (1 - Rho) * fyd)
                ElseIf NEd < NComp - NTens Then
                    ' Moving the trial to the row's top edge switches the bars.
                    NComp -= MyLocalSect.Ny(i - 1) * At_Bas ^ 2 * fsd
                    NTens += MyLocalSect.Ny(i - 1) * At_Bas ^ 2 * fsd
                    If objet_Centre + At_Bas <= MyLocalSect.Trueb / 2 + MyLocalSect.Section.Bf / 2 Then
                        ' The flange strip At_Bas long switches too, along with whatever web or
                        ' fillet area lies in the strip.
                        NComp -= 2 * At_Bas * MyLocalSect.Section.Tf * (1 - Rho) * fyd
                        NTens += 2 * At_Bas * MyLocalSect.Section.Tf * (1 - Rho) * fyd
                        If objet_Centre < MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc Then
                            NComp -= 0.8584073464102069 * MyLocalSect.Section.Rc ^ 2 * fyd
                            NTens += 0.8584073464102069 * MyLocalSect.Section.Rc ^ 2 * fyd
                            NComp -= MyLocalSect.Section.Tw * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * fyd
                            NTens += MyLocalSect.Section.Tw * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * fyd
                            Ac = MyLocalSect.Trueh * At_Bas
                            Ac -= MyLocalSect.Ny(i - 1) * At_Bas ^ 2
                            Ac -= 2 * At_Bas * MyLocalSect.Section.Tf
                            Ac -= 0.8584073464102069 * MyLocalSect.Section.Rc ^ 2
                            Ac -= MyLocalSect.Section.Tw * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf)
                            NComp -= Ac * fcd
                        ElseIf objet_Centre < MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 Then
                            Theta = Math.Asin((objet_Centre - (MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc)) / MyLocalSect.Section.Rc)
                            ASeg = (2 * Math.Sin(Theta) - Math.Sin(Theta) * Math.Cos(Theta) - Theta) * MyLocalSect.Section.Rc ^ 2 / 2
                            NComp -= (0.8584073464102069 * MyLocalSect.Section.Rc ^ 2 - 2 * ASeg) * fyd
                            NTens += (0.8584073464102069 * MyLocalSect.Section.Rc ^ 2 - 2 * ASeg) * fyd
                            NComp -= MyLocalSect.Section.Tw * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * fyd
                            NTens += MyLocalSect.Section.Tw * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * fyd
                            Ac = MyLocalSect.Trueh * At_Bas
                            Ac -= MyLocalSect.Ny(i - 1) * At_Bas ^ 2
                            Ac -= 2 * At_Bas * MyLocalSect.Section.Tf
                            Ac -= 0.8584073464102069 * MyLocalSect.Section.Rc ^ 2 - 2 * ASeg
                            Ac -= MyLocalSect.Section.Tw * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf)
                            NComp -= Ac * fcd
                        ElseIf objet_Centre < MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 Then
                            NComp -= (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 - objet_Centre) * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * fyd
                            NTens += (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 - objet_Centre) * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * fyd
                            NComp -= 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 * fyd
                            NTens += 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 * fyd
                            Ac = MyLocalSect.Trueh * At_Bas
                            Ac -= MyLocalSect.Ny(i - 1) * At_Bas ^ 2
                            Ac -= 2 * At_Bas * MyLocalSect.Section.Tf
                            Ac -= 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2
                            Ac -= (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 - objet_Centre) * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf)
                            NComp -= Ac * fcd
                        ElseIf objet_Centre < MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 + MyLocalSect.Section.Rc Then
                            Theta = Math.Asin((MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 + MyLocalSect.Section.Rc - objet_Centre) / MyLocalSect.Section.Rc)
                            ASeg = (2 * Math.Sin(Theta) - Math.Sin(Theta) * Math.Cos(Theta) - Theta) * MyLocalSect.Section.Rc ^ 2 / 2
                            NComp -= 2 * ASeg * fyd
                            NTens += 2 * ASeg * fyd
                            Ac = MyLocalSect.Trueh * At_Bas
                            Ac -= MyLocalSect.Ny(i - 1) * At_Bas ^ 2
                            Ac -= 2 * At_Bas * MyLocalSect.Section.Tf
                            Ac -= 2 * ASeg
                            NComp -= Ac * fcd
                        Else
                            Ac = MyLocalSect.Trueh * At_Bas
                            Ac -= MyLocalSect.Ny(i - 1) * At_Bas ^ 2
                            Ac -= 2 * At_Bas * MyLocalSect.Section.Tf
                            NComp -= Ac * fcd
                        End If
                        If NEd >= NComp - NTens Then
                            ' The axis lies inside the row, at the flange-zone rate plus twice the
                            ' bar force.
                            yANP = objet_Centre + At_Bas - (NEd + NTens - NComp) / ((MyLocalSect.Trueh - 2 * MyLocalSect.Section.Tf - MyLocalSect.Ny(i - 1) * At_Bas) * fcd + 4 * MyLocalSect.Section.Tf * (1 - Rho) * fyd + 2 * MyLocalSect.Ny(i - 1) * At_Bas * fsd)
                        ElseIf MyLocalSect.y(i) - Math.Sqrt(Math.PI) * MyLocalSect.TrueLongDiameter / 4 >= MyLocalSect.Trueb / 2 + MyLocalSect.Section.Bf / 2 Then
                            NComp -= 2 * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Bf / 2 - (objet_Centre + At_Bas)) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
                            NTens += 2 * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Bf / 2 - (objet_Centre + At_Bas)) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
                            NComp -= (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Bf / 2 - (objet_Centre + At_Bas)) * (MyLocalSect.Trueh - 2 * MyLocalSect.Section.Tf) * fcd
                            If NEd >= NComp - NTens Then
                                ' The axis is measured back from the right flange tip.
                                yANP = MyLocalSect.Trueb / 2 + MyLocalSect.Section.Bf / 2 - (NEd + NTens - NComp) / ((MyLocalSect.Trueh - 2 * MyLocalSect.Section.Tf) * fcd + 4 * MyLocalSect.Section.Tf * (1 - Rho) * fyd)
                            End If
                        End If
                    Else
                        ' The row straddles the right flange tip, so the flange strip from
                        ' objet_Centre to the tip switches.
                        NComp -= 2 * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Bf / 2 - objet_Centre) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
                        NTens += 2 * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Bf / 2 - objet_Centre) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
                        If objet_Centre < MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc Then
                            NComp -= 0.8584073464102069 * MyLocalSect.Section.Rc ^ 2 * fyd
                            NTens += 0.8584073464102069 * MyLocalSect.Section.Rc ^ 2 * fyd
                            NComp -= MyLocalSect.Section.Tw * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * fyd
                            NTens += MyLocalSect.Section.Tw * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * fyd
                            Ac = MyLocalSect.Trueh * At_Bas
                            Ac -= MyLocalSect.Ny(i - 1) * At_Bas ^ 2
                            Ac -= 2 * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Bf / 2 - objet_Centre) * MyLocalSect.Section.Tf
                            Ac -= 0.8584073464102069 * MyLocalSect.Section.Rc ^ 2
                            Ac -= MyLocalSect.Section.Tw * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf)
                            NComp -= Ac * fcd
                        ElseIf objet_Centre < MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 Then
                            Theta = Math.Asin((objet_Centre - (MyLocalSect.Trueb / 2 - MyLocalSect.Section.Tw / 2 - MyLocalSect.Section.Rc)) / MyLocalSect.Section.Rc)
                            ASeg = (2 * Math.Sin(Theta) - Math.Sin(Theta) * Math.Cos(Theta) - Theta) * MyLocalSect.Section.Rc ^ 2 / 2
                            NComp -= (0.8584073464102069 * MyLocalSect.Section.Rc ^ 2 - 2 * ASeg) * fyd
                            NTens += (0.8584073464102069 * MyLocalSect.Section.Rc ^ 2 - 2 * ASeg) * fyd
                            NComp -= MyLocalSect.Section.Tw * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * fyd
                            NTens += MyLocalSect.Section.Tw * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * fyd
                            Ac = MyLocalSect.Trueh * At_Bas
                            Ac -= MyLocalSect.Ny(i - 1) * At_Bas ^ 2
                            Ac -= 2 * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Bf / 2 - objet_Centre) * MyLocalSect.Section.Tf
                            Ac -= 0.8584073464102069 * MyLocalSect.Section.Rc ^ 2 - 2 * ASeg
                            Ac -= MyLocalSect.Section.Tw * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf)
                            NComp -= Ac * fcd
                        ElseIf objet_Centre < MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 Then
                            NComp -= 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 * fyd
                            NTens += 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2 * fyd
                            NComp -= (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 - objet_Centre) * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * fyd
                            NTens += (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 - objet_Centre) * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf) * fyd
                            Ac = MyLocalSect.Trueh * At_Bas
                            Ac -= MyLocalSect.Ny(i - 1) * At_Bas ^ 2
                            Ac -= 2 * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Bf / 2 - objet_Centre) * MyLocalSect.Section.Tf
                            Ac -= 0.42920367320510344 * MyLocalSect.Section.Rc ^ 2
                            Ac -= (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 - objet_Centre) * (MyLocalSect.Section.Ht - 2 * MyLocalSect.Section.Tf)
                            NComp -= Ac * fcd
                        ElseIf objet_Centre < MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 + MyLocalSect.Section.Rc Then
                            Theta = Math.Asin((MyLocalSect.Trueb / 2 + MyLocalSect.Section.Tw / 2 + MyLocalSect.Section.Rc - objet_Centre) / MyLocalSect.Section.Rc)
                            ASeg = (2 * Math.Sin(Theta) - Math.Sin(Theta) * Math.Cos(Theta) - Theta) * MyLocalSect.Section.Rc ^ 2 / 2
                            NComp -= 2 * ASeg * fyd
                            NTens += 2 * ASeg * fyd
                            Ac = MyLocalSect.Trueh * At_Bas
                            Ac -= MyLocalSect.Ny(i - 1) * At_Bas ^ 2
                            Ac -= 2 * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Bf / 2 - objet_Centre) * MyLocalSect.Section.Tf
                            Ac -= 2 * ASeg
                            NComp -= Ac * fcd
                        Else
                            Ac = MyLocalSect.Trueh * At_Bas
                            Ac -= MyLocalSect.Ny(i - 1) * At_Bas ^ 2
                            Ac -= 2 * MyLocalSect.Section.Tf * ((MyLocalSect.Trueb + MyLocalSect.Section.Bf) / 2 - objet_Centre)
                            NComp -= Ac * fcd
                        End If
                        If NEd >= NComp - NTens Then
                            yANP = MyLocalSect.Trueb / 2 + MyLocalSect.Section.Bf / 2 - (NEd + NTens - NComp) / ((MyLocalSect.Trueh - 2 * MyLocalSect.Section.Tf - MyLocalSect.Ny(i - 1) * At_Bas) * fcd + 4 * MyLocalSect.Section.Tf * (1 - Rho) * fyd + 2 * MyLocalSect.Ny(i - 1) * At_Bas * fsd)
                        End If
                    End If
                End If
                ' With the axis in the right flanges, the web and fillets are all in tension and
                ' symmetric.
                If yANP > 0 Then
                    ANP_FOUND = True
                    MNVRd = 0
                    ' Only the flange term, the concrete block and the concrete over the
                    ' compressed flange parts remain.
                    MNVRd = MNVRd + 2 * (MyLocalSect.Section.Bf ^ 2 / 4 - (MyLocalSect.Trueb / 2 - yANP) ^ 2) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
                    MNVRd = MNVRd + MyLocalSect.Trueh * (MyLocalSect.Trueb - yANP) * fcd * yANP / 2
                    MNVRd = MNVRd - 2 * MyLocalSect.Section.Tf * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Bf / 2 - yANP) * (MyLocalSect.Section.Bf / 4 - MyLocalSect.Trueb / 4 + yANP / 2) * fcd
                    For j As Integer = 1 To MyLocalSect.nbBars
                        At = 0.5 * Math.Sqrt(Math.PI) * MyLocalSect.TrueLongDiameter
                        If Math.Abs(yANP - MyLocalSect.y(j - 1)) < At / 2 Then
                            MNVRd = MNVRd + MyLocalSect.Ny(j - 1) * At * (MyLocalSect.y(j - 1) + At / 2 - yANP) * ((MyLocalSect.y(j - 1) + At / 2 + yANP) / 2 - MyLocalSect.Trueb / 2) * (fsd - fcd)
                            MNVRd = MNVRd - MyLocalSect.Ny(j - 1) * At * (yANP - (MyLocalSect.y(j - 1) - At / 2)) * ((MyLocalSect.y(j - 1) - At / 2 + yANP) / 2 - MyLocalSect.Trueb / 2) * fsd
                        ElseIf MyLocalSect.y(j - 1) > yANP Then
                            MNVRd = MNVRd + MyLocalSect.Ny(j - 1) * (Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4) * (MyLocalSect.y(j - 1) - MyLocalSect.Trueb / 2) * (fsd - fcd)
                        Else
                            MNVRd = MNVRd - MyLocalSect.Ny(j - 1) * (Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4) * (MyLocalSect.y(j - 1) - MyLocalSect.Trueb / 2) * fsd
                        End If
                    Next j
                    Exit Sub
                End If
            End If
        Next i

        ' Neutral axis at the flange tip (right side)
        If Not ANP_FOUND Then
            ' The trial axis is at the right flange tip. The whole profile is in tension, and only
            ' the concrete beyond the tip is compressed.
            NTens = 2 * MyLocalSect.Section.Bf * MyLocalSect.Section.Tf * (1 - Rho) * fyd
            NTens += (NplStructure - 2 * MyLocalSect.Section.Bf * MyLocalSect.Section.Tf) * fyd
            NComp = MyLocalSect.Trueh * (MyLocalSect.Trueb / 2 - MyLocalSect.Section.Bf / 2) * fcd
            For i As Integer = 1 To MyLocalSect.nbBars
                At_Bas = Math.Sqrt(Math.PI) * MyLocalSect.TrueLongDiameter / 2
                ' Rows are placed relative to the right flange tip.
                If MyLocalSect.y(i - 1) - At_Bas / 2 > MyLocalSect.Trueb / 2 + MyLocalSect.Section.Bf / 2 Then
                    NComp += MyLocalSect.Ny(i - 1) * At_Bas ^ 2 * (fsd - fcd)
                ElseIf MyLocalSect.y(i - 1) + At_Bas / 2 < MyLocalSect.Trueb / 2 + MyLocalSect.Section.Bf / 2 Then
                    NTens += MyLocalSect.Ny(i - 1) * At_Bas ^ 2 * fsd
                Else
                    NComp += MyLocalSect.Ny(i - 1) * At_Bas * (MyLocalSect.y(i - 1) + At_Bas / 2 - (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Bf / 2)) * (fsd - fcd)
                    NTens += MyLocalSect.Ny(i - 1) * At_Bas * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Bf / 2 - (MyLocalSect.y(i - 1) - At_Bas / 2)) * fsd
                End If
            Next i
            If NEd >= NComp - NTens Then
                ' The axis lies left of the tip and is found at the flange-zone rate.
                yANP = MyLocalSect.Trueb / 2 + MyLocalSect.Section.Bf / 2 - (NEd + NTens - NComp) / ((MyLocalSect.Trueh - 2 * MyLocalSect.Section.Tf) * fcd + 4 * MyLocalSect.Section.Tf * (1 - Rho) * fyd)
                ' The flange term uses L measured from the left tip, which equals the Bf^2/4 - d^2
                ' form.
                MNVRd = 2 * MyLocalSect.Section.Tf * (yANP - (MyLocalSect.Trueb - MyLocalSect.Section.Bf) / 2) * (1 - Rho) * fyd * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Bf / 2 - yANP)
                MNVRd = MNVRd + MyLocalSect.Trueh * yANP * fcd * (MyLocalSect.Trueb - yANP) / 2
                MNVRd = MNVRd - 2 * MyLocalSect.Section.Tf * (yANP - (MyLocalSect.Trueb - MyLocalSect.Section.Bf) / 2) * fcd * (MyLocalSect.Trueb / 4 + MyLocalSect.Section.Bf / 4 - yANP / 2)
                For j As Integer = 1 To MyLocalSect.nbBars
                    At = 0.5 * Math.Sqrt(Math.PI) * MyLocalSect.TrueLongDiameter
                    If Math.Abs(yANP - MyLocalSect.y(j - 1)) < At / 2 Then
                        MNVRd = MNVRd + MyLocalSect.Ny(j - 1) * At * (MyLocalSect.y(j - 1) + At / 2 - yANP) * ((MyLocalSect.y(j - 1) + At / 2 + yANP) / 2 - MyLocalSect.Trueb / 2) * (fsd - fcd)
                        MNVRd = MNVRd - MyLocalSect.Ny(j - 1) * At * (yANP - (MyLocalSect.y(j - 1) - At / 2)) * ((MyLocalSect.y(j - 1) - At / 2 + yANP) / 2 - MyLocalSect.Trueb / 2) * fsd
                    ElseIf MyLocalSect.y(j - 1) > yANP Then
                        MNVRd = MNVRd + MyLocalSect.Ny(j - 1) * (Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4) * (MyLocalSect.y(j - 1) - MyLocalSect.Trueb / 2) * (fsd - fcd)
                    Else
                        MNVRd = MNVRd - MyLocalSect.Ny(j - 1) * (Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4) * (MyLocalSect.y(j - 1) - MyLocalSect.Trueb / 2) * fsd
                    End If
                Next j
                Exit Sub
            End If
        End If

#End Region

#Region "Neutral axis after the flange"

        ' The last zone covers rows whose top edge passes the right flange tip, where the axis can
        ' fall in the concrete beyond the profile or within these rows.
        For i As Integer = 1 To MyLocalSect.nbBars
            At_Bas = Math.Sqrt(Math.PI) * MyLocalSect.TrueLongDiameter / 2
            objet_Centre = MyLocalSect.y(i - 1) - At_Bas / 2
            If objet_Centre + At_Bas > (MyLocalSect.Trueb + MyLocalSect.Section.Bf) / 2 Then
                objet_1er_Bas = 0
                objet_1er_Haut = 0
                For j As Integer = 1 To MyLocalSect.nbBars
                    If j < i Then
                        objet_1er_Haut += MyLocalSect.Ny(j - 1) * Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4
                    Else
                        objet_1er_Bas += MyLocalSect.Ny(j - 1) * Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4
                    End If
                Next j
                NComp = objet_1er_Bas * fsd
                NTens = objet_1er_Haut * fsd
                ' If the bottom edge is still on the flanges, the flange strip from objet_Centre
                ' to the tip is compressed, and the concrete excludes that flange steel.
                If objet_Centre < (MyLocalSect.Trueb + MyLocalSect.Section.Bf) / 2 Then
                    NComp += 2 * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Bf / 2 - objet_Centre) * MyLocalSect.Section.Tf * (1 - Rho) * fyd
                    NTens = NTens + 2 * (objet_Centre - (MyLocalSect.Trueb - MyLocalSect.Section.Bf) / 2) * MyLocalSect.Section.Tf * (1 - Rho) * fyd + (NplStructure - 2 * MyLocalSect.Section.Bf * MyLocalSect.Section.Tf) * fyd
                    Ac = MyLocalSect.Trueh * (MyLocalSect.Trueb - objet_Centre) - 2 * (MyLocalSect.Trueb / 2 + MyLocalSect.Section.Bf / 2 - objet_Centre) * MyLocalSect.Section.Tf
                Else
                    ' If the bottom edge lies past the flanges, the whole profile is in tension.
                    NTens = NTens + 2 * MyLocalSect.Section.Bf * MyLocalSect.Section.Tf * (1 - Rho) * fyd + (NplStructure - 2 * MyLocalSect.Section.Bf * MyLocalSect.Section.Tf) * fyd
                    Ac = MyLocalSect.Trueh * (MyLocalSect.Trueb - objet_Centre)
                End If
                NComp += (Ac - objet_1er_Bas) * fcd
                ' The axis lies in the concrete left of this row and past the flange tip, so only
                ' the rate Trueh * fcd applies.
                If NEd >= NComp - NTens And objet_Centre >= MyLocalSect.Trueb / 2 + MyLocalSect.Section.Bf / 2 Then
                    yANP = objet_Centre - (NEd + NTens - NComp) / (MyLocalSect.Trueh * fcd)
                Else
                    ' Moving the trial to the row's top edge switches the bars.
                    NComp -= MyLocalSect.Ny(i - 1) * At_Bas ^ 2 * fsd
                    NTens += MyLocalSect.Ny(i - 1) * At_Bas ^ 2 * fsd
                    If objet_Centre < (MyLocalSect.Trueb + MyLocalSect.Section.Bf) / 2 Then
                        ' The flange strip still compressed right of objet_Centre switches too.
                        NComp -= 2 * MyLocalSect.Section.Tf * ((MyLocalSect.Trueb + MyLocalSect.Section.Bf) / 2 - objet_Centre) * (1 - Rho) * fyd
                        NTens += 2 * MyLocalSect.Section.Tf * ((MyLocalSect.Trueb + MyLocalSect.Section.Bf) / 2 - objet_Centre) * (1 - Rho) * fyd
                        NComp -= (At_Bas * MyLocalSect.Trueh - 2 * MyLocalSect.Section.Tf * ((MyLocalSect.Trueb + MyLocalSect.Section.Bf) / 2 - objet_Centre) - MyLocalSect.Ny(i - 1) * At_Bas ^ 2) * fcd
                        If NEd >= NComp - NTens Then
                            ' The axis lies inside the row, at the concrete rate net of the bars
                            ' plus twice the bar force.
                            yANP = objet_Centre + At_Bas - (NEd + NTens - NComp) / ((MyLocalSect.Trueh - MyLocalSect.Ny(i - 1) * At_Bas) * fcd + 2 * MyLocalSect.Ny(i - 1) * At_Bas * fsd)
                        ElseIf i = MyLocalSect.nbBars Then
                            NComp -= MyLocalSect.Trueh * (MyLocalSect.Trueb - (objet_Centre + At_Bas)) * fcd
                            If NEd >= NComp - NTens Then
                                ' The axis is measured back from Trueb.
                                yANP = MyLocalSect.Trueb - (NEd + NTens - NComp) / (MyLocalSect.Trueh * fcd)
                            End If
                        End If
                    Else
                        ' A concrete strip At_Bas wide, excluding the bars, is lost.
                        NComp -= At_Bas * (MyLocalSect.Trueh - MyLocalSect.Ny(i - 1) * At_Bas) * fcd
                        If NEd >= NComp - NTens Then
                            yANP = objet_Centre + At_Bas - (NEd + NTens - NComp) / ((MyLocalSect.Trueh - MyLocalSect.Ny(i - 1) * At_Bas) * fcd + 2 * MyLocalSect.Ny(i - 1) * At_Bas * fsd)
                        ElseIf i = MyLocalSect.nbBars Then
                            NComp -= MyLocalSect.Trueh * (MyLocalSect.Trueb - (objet_Centre + At_Bas)) * fcd
                            If NEd >= NComp - NTens Then
                                yANP = MyLocalSect.Trueb - (NEd + NTens - NComp) / (MyLocalSect.Trueh * fcd)
                            End If
                        End If
                    End If
                End If
                ' No profile term is added, because a wholly tensioned profile is symmetric about
                ' mid-width and gives no moment.
                If yANP > 0 Then
                    ' The concrete block and the bars are summed as in the first zone. If no row
                    ' here matches, the method ends with both outputs still 0.
                    MNVRd = MyLocalSect.Trueh * yANP * fcd * (MyLocalSect.Trueb - yANP) / 2
                    For j As Integer = 1 To MyLocalSect.nbBars
                        At = 0.5 * Math.Sqrt(Math.PI) * MyLocalSect.TrueLongDiameter
                        If Math.Abs(yANP - MyLocalSect.y(j - 1)) < At / 2 Then
                            ' A row cut by the axis is split into a compressed part and a
                            ' tensioned part, each at its own lever.
                            MNVRd = MNVRd + MyLocalSect.Ny(j - 1) * At * (MyLocalSect.y(j - 1) + At / 2 - yANP) * ((MyLocalSect.y(j - 1) + At / 2 + yANP) / 2 - MyLocalSect.Trueb / 2) * (fsd - fcd)
                            MNVRd = MNVRd - MyLocalSect.Ny(j - 1) * At * (yANP - (MyLocalSect.y(j - 1) - At / 2)) * ((MyLocalSect.y(j - 1) - At / 2 + yANP) / 2 - MyLocalSect.Trueb / 2) * fsd
                        ElseIf MyLocalSect.y(j - 1) > yANP Then
                            MNVRd = MNVRd + MyLocalSect.Ny(j - 1) * (Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4) * (MyLocalSect.y(j - 1) - MyLocalSect.Trueb / 2) * (fsd - fcd)
                        Else
                            MNVRd = MNVRd - MyLocalSect.Ny(j - 1) * (Math.PI * MyLocalSect.TrueLongDiameter ^ 2 / 4) * (MyLocalSect.y(j - 1) - MyLocalSect.Trueb / 2) * fsd
                        End If
                    Next j
                    Exit Sub
                End If
            End If
        Next i

#End Region

    End Sub

#End Region

#End Region

#End Region

End Module
