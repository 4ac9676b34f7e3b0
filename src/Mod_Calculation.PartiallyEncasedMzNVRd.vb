Partial Module Mod_Calculation

    ''' <summary>
    ''' Finds the plastic neutral axis position yANP and the matching moment MzNVRd by trying axis
    ''' positions in a fixed order: the flange tips, the bars and the fillet toe on the first half,
    ''' both web faces and the far fillet toe, then the far-half bars and the far tips. At each
    ''' trial the code sums NRd1 on one side and Ar2 on the other. The first trial where NEd ≥ NRd1
    ''' − Ar2 brackets the axis, which is then solved linearly. yANP is compared directly with y0
    ''' values, and moment arms are taken about Bf/2.
    ''' </summary>
    Public Sub PartiallyEncasedSection_MzNVRd(ByVal MyMember As cls_Member, ByVal GammaM As Double, _
                  ByVal NEd As Double, ByVal VyEd As Double, ByRef yANP As Double, ByRef MzNVRd As Double)

        ' Every geometry and strength value below is read from this Cmpd object, which is built
        ' from MyMember.CompositeSection.
        Dim Cmpd As New cls_CompositeSection(MyMember.CompositeSection)
        Dim Fy, fsk, yieldStress_rebars, fck, gammac As Double
        Dim k, An, fsd As Double
        Dim NplRd_z, TauEd, VplRd As Double
        Dim Ap, Ac, Ar As Double
        Dim NRd1, Ar2 As Double
        Dim NUd, NUd1 As Double
        Dim MzNVRd1, MzNVRd2 As Double
        Dim d, d1, d1g As Double
        Dim Ny1, h1 As Double
        Dim NyAP, NyAR As Double
        ' i and j count bars from 1, while y0 and Ny are indexed from 0, hence every (i − 1) and
        ' (j − 1).
        Dim i, j, nbLd As Integer

        Fy = Cmpd.Section.LimiteFy
        fsk = Cmpd.fsk
        ' The member's Gammas factor is stored under this name and is later used to divide fsk to
        ' give fsd.
        yieldStress_rebars = MyMember.Gamma.Gammas
        fck = Cmpd.fck
        gammac = MyMember.Gamma.Gammac

        ' A negative NEd is not handled. Both outputs get −1 as a sentinel that callers can test,
        ' and every case below is skipped.
        If NEd < 0 Then
            yANP = -1
            MzNVRd = -1
            Exit Sub
        Else
            ' Zero is the starting value. The bar scans treat yANP > 0 as a hit, so this reset is
            ' what lets them detect that no position was found.
            yANP = 0
            MzNVRd = 0
        End If

        ' Partie 1: Initialisation
        k = 0.85 * fck / gammac
        ' An is the design steel stress applied to the flanges, web and fillets. k, set just
        ' above, is the concrete stress 0.85·fck/gammac, so fck = 30 with gammac = 1.5 gives k =
        ' 17.
        An = Fy / GammaM
        ' fsd is the design bar stress. Bars counted in NRd1 get fsd − k because the concrete they
        ' displace is already counted at k.
        fsd = fsk / yieldStress_rebars
        Ap = Cmpd.Section.Area
        ' Ar is used only in the last flange-tip case, where it is taken out of the concrete area.
        Ar = Cmpd.TrueAs


        'Partie 2: Détermination de NVev en fonction des caractéristiques de l'élément
        VplRd = 2 * Cmpd.Section.Bf * Cmpd.Section.Tf * An / Math.Sqrt(3)
        ' VplRd is 2·Bf·Tf·An/√3. TauEd then scales the flanges everywhere by (1 − TauEd): it is 0
        ' up to half of VplRd, then (2·|VyEd|/VplRd − 1)², then 1 beyond VplRd. For example,
        ' |VyEd| = 0.75·VplRd gives (1.5 − 1)² = 0.25, so the flanges keep 75 % of An.
        If Math.Abs(VyEd) <= 0.5 * VplRd Then
            TauEd = 0
        ElseIf Math.Abs(VyEd) <= VplRd Then
            TauEd = (2 * Math.Abs(VyEd) / VplRd - 1) ^ 2
        Else
            TauEd = 1
        End If
        ' TauEd is passed in so that the axial resistance returned matches the reduced flanges.
        ' The last two arguments are fixed at 1 and 0.
        NplRd_z = Cmpd.NplRd_z(MyMember, GammaM, TauEd, 1, 0)

        ' When NEd reaches or passes this resistance, no bending capacity is left, so both outputs
        ' are reported as 0.
        If Math.Abs(NEd) >= NplRd_z Then
            yANP = 0
            MzNVRd = 0
            Exit Sub
        End If

        ' First case: the axis lies inside the flange tips, so only flange steel changes side.
        If Cmpd.Section.Bf < Cmpd.b Then
            Ar2 = 2 * (Cmpd.Section.Bf - Cmpd.Section.Bf) / 2 * Cmpd.Section.Tf * (1 - TauEd) * An
            NRd1 = NplRd_z - Ar2
            If NEd >= NRd1 - Ar2 Then
                ' Shifting the axis by one unit moves a Tf-thick strip in each of the two flanges
                ' to the other side. That changes NRd1 − Ar2 by twice the strip, hence the 4·Tf
                ' divisor. For example, NplRd_z − NEd = 400, Tf = 10, TauEd = 0 and An = 0.25 give
                ' 400/10 = 40.
                yANP = (NplRd_z - NEd) / (4 * Cmpd.Section.Tf * (1 - TauEd) * An)
                ' The moment is the force of the two flange strips of width yANP, 2·Tf·yANP·(1 −
                ' TauEd)·An, times the lever arm Bf − yANP.
                MzNVRd = 2 * Cmpd.Section.Tf * yANP * (1 - TauEd) * An * (Cmpd.Section.Bf - yANP)
                Exit Sub
            End If
        End If

        ' Bars of the first half are tried in order. Each bar whose near edge d lies before the
        ' fillet toe Bf/2 − Tw/2 − Rc becomes a trial position. nbLd keeps the latest such index,
        ' so the web-side trial below knows how many bars were passed.
        For i = 1 To Cmpd.nbBars / 2
            ' Each bar is replaced by a square of equal area with side Ny1 = √π·D/2, so that Ny1²
            ' = π·D²/4. For example, D = 20 gives Ny1 ≈ 17.72 and Ny1² ≈ 314.2.
            Ny1 = Math.Sqrt(Math.PI) * Cmpd.TrueLongDiameter / 2
            d = Cmpd.y0(i - 1) - Ny1 / 2
            If d < Cmpd.Section.Bf / 2 - Cmpd.Section.Tw / 2 - Cmpd.Section.Rc Then
                nbLd = i
                NyAP = 0 : NyAR = 0
                ' Bars before i go to Ar2's side and bars from i onward go to NRd1's side. Both
                ' sums are circle areas scaled by Ny(j − 1).
                For j = 1 To Cmpd.nbBars
                    If j < i Then
                        NyAR = NyAR + Cmpd.Ny(j - 1) * Math.PI * Math.Pow(Cmpd.TrueLongDiameter, 2) / 4
                    Else
                        NyAP = NyAP + Cmpd.Ny(j - 1) * Math.PI * Math.Pow(Cmpd.TrueLongDiameter, 2) / 4
                    End If
                Next

                NRd1 = NyAP * fsd
                Ar2 = NyAR * fsd
                Ar2 = Ar2 + 2 * d * Cmpd.Section.Tf * (1 - TauEd) * An
                NRd1 = NRd1 + 2 * (Cmpd.Section.Bf - d) * Cmpd.Section.Tf * (1 - TauEd) * An
                ' The four root fillets, each an Rc by Rc square less a quarter circle, total (4 −
                ' π)·Rc². For this trial they are counted at An in NRd1, together with the whole
                ' web.
                NRd1 = NRd1 + (4 - Math.PI) * (Cmpd.Section.Rc ^ 2) * An
                NRd1 = NRd1 + (Cmpd.Section.Ht - 2 * Cmpd.Section.Tf) * Cmpd.Section.Tw * An
                ' The concrete on NRd1's side spans from d to the web face, a width of Bf − d −
                ' Tw, over the clear height Ht − 2Tf. The fillets and the bar area NyAP it holds
                ' are then taken out.
                Ac = (Cmpd.Section.Bf / 2 + Cmpd.Section.Bf / 2 - d - Cmpd.Section.Tw) * (Cmpd.Section.Ht - 2 * Cmpd.Section.Tf) - (4 - Math.PI) * (Cmpd.Section.Rc ^ 2)
                Ac = Ac - NyAP
                NRd1 = NRd1 + Ac * k
                ' NRd1 − Ar2 shrinks as the trial moves on. Once NEd reaches it, the axis lies
                ' before d and is found by backing off at the rate per unit shift: the concrete
                ' height times k plus the four flange strips.
                If NEd >= NRd1 - Ar2 Then
                    yANP = d - (NEd + Ar2 - NRd1) / ((Cmpd.Section.Ht - 2 * Cmpd.Section.Tf) * k + 4 * Cmpd.Section.Tf * (1 - TauEd) * An)

                ElseIf Math.Abs(Cmpd.Section.Bf / 2 - Cmpd.Section.Tw / 2 - Cmpd.Section.Rc - Cmpd.y0(i - 1)) < Ny1 / 2 Then
                    NRd1 = NRd1 - 2 * (Cmpd.Section.Bf / 2 - Cmpd.Section.Tw / 2 - Cmpd.Section.Rc - d) * Cmpd.Section.Tf * (1 - TauEd) * An
                    Ar2 = Ar2 + 2 * (Cmpd.Section.Bf / 2 - Cmpd.Section.Tw / 2 - Cmpd.Section.Rc - d) * Cmpd.Section.Tf * (1 - TauEd) * An
                    NRd1 = NRd1 - Cmpd.Ny(i - 1) * Ny1 * (Cmpd.Section.Bf / 2 - Cmpd.Section.Tw / 2 - Cmpd.Section.Rc - d) * fsd
                    Ar2 = Ar2 + Cmpd.Ny(i - 1) * Ny1 * (Cmpd.Section.Bf / 2 - Cmpd.Section.Tw / 2 - Cmpd.Section.Rc - d) * fsd
                    NRd1 = NRd1 - (Cmpd.Section.Bf / 2 - Cmpd.Section.Tw / 2 - Cmpd.Section.Rc - d) * (Cmpd.Section.Ht - 2 * Cmpd.Section.Tf - Cmpd.Ny(i - 1) * Ny1) * k
                    If NEd >= NRd1 - Ar2 Then
                        yANP = Cmpd.Section.Bf / 2 - Cmpd.Section.Tw / 2 - Cmpd.Section.Rc - (NEd + Ar2 - NRd1) / ((Cmpd.Section.Ht - 2 * Cmpd.Section.Tf - Cmpd.Ny(i - 1) * Ny1) * k + 4 * Cmpd.Section.Tf * (1 - TauEd) * An + 2 * Cmpd.Ny(i - 1) * Ny1 * fsd)
                    End If
                Else
                    ' Otherwise the trial moves across the full bar height Ny1. The flange strips
                    ' 2·Ny1·Tf, the bar square and the concrete beside it pass from NRd1 to Ar2,
                    ' and the axis is solved inside that band if NEd falls there.
                    NRd1 = NRd1 - 2 * Ny1 * Cmpd.Section.Tf * (1 - TauEd) * An
                    Ar2 = Ar2 + 2 * Ny1 * Cmpd.Section.Tf * (1 - TauEd) * An
                    NRd1 = NRd1 - Cmpd.Ny(i - 1) * (Ny1 ^ 2) * fsd
                    Ar2 = Ar2 + Cmpd.Ny(i - 1) * (Ny1 ^ 2) * fsd
                    NRd1 = NRd1 - Ny1 * (Cmpd.Section.Ht - 2 * Cmpd.Section.Tf - Cmpd.Ny(i - 1) * Ny1) * k
                    If NEd >= NRd1 - Ar2 Then
                        yANP = d + Ny1 - (NEd + Ar2 - NRd1) / ((Cmpd.Section.Ht - 2 * Cmpd.Section.Tf - Cmpd.Ny(i - 1) * Ny1) * k + 4 * Cmpd.Section.Tf * (1 - TauEd) * An + 2 * Cmpd.Ny(i - 1) * Ny1 * fsd)
                    ElseIf i = Cmpd.nbBars / 2 Then
                        ' After the last bar of the first half, one more step carries the trial
                        ' from the bar's far edge to the fillet toe, with only concrete and
                        ' flanges changing side.
                        NRd1 = NRd1 - 2 * (Cmpd.Section.Bf / 2 - Cmpd.Section.Tw / 2 - Cmpd.Section.Rc - (d + Ny1)) * Cmpd.Section.Tf * (1 - TauEd) * An
                        Ar2 = Ar2 + 2 * (Cmpd.Section.Bf / 2 - Cmpd.Section.Tw / 2 - Cmpd.Section.Rc - (d + Ny1)) * Cmpd.Section.Tf * (1 - TauEd) * An
                        NRd1 = NRd1 - (Cmpd.Section.Bf / 2 - Cmpd.Section.Tw / 2 - Cmpd.Section.Rc - (d + Ny1)) * (Cmpd.Section.Ht - 2 * Cmpd.Section.Tf) * k
                        If NEd >= NRd1 - Ar2 Then
                            yANP = Cmpd.Section.Bf / 2 - Cmpd.Section.Tw / 2 - Cmpd.Section.Rc - (NEd + Ar2 - NRd1) / ((Cmpd.Section.Ht - 2 * Cmpd.Section.Tf) * k + 4 * Cmpd.Section.Tf * (1 - TauEd) * An)
                        End If
                    End If
                End If
                ' The moment is summed about Bf/2 from three parts: the two flanges, the concrete
                ' from the outer edge up to yANP, and each bar row.
                If yANP > 0 Then
                    MzNVRd = 0
                    ' The flange term 2·(Bf²/4 − (Bf − 2y)²/4)·Tf·(1 − TauEd)·An is zero at y = 0.
                    ' It peaks at y = Bf/2, where it equals Bf²/2·Tf·(1 − TauEd)·An.
                    MzNVRd = MzNVRd + 2 * ((Cmpd.Section.Bf ^ 2) / 4 - (Cmpd.Section.Bf - 2 * yANP) ^ 2 / 4) * Cmpd.Section.Tf * (1 - TauEd) * An
                    MzNVRd = MzNVRd + (Cmpd.Section.Bf / 2 - Cmpd.Section.Tw / 2) * (Cmpd.Section.Ht - 2 * Cmpd.Section.Tf) * k * (Cmpd.Section.Bf / 4 + Cmpd.Section.Tw / 4)
                    ' The full block between the edge and the web face, with its centroid Bf/4 +
                    ' Tw/4 from Bf/2, less the part beyond yANP with arm Bf/4 + Tw/4 − yANP/2,
                    ' leaves only the concrete from the edge to yANP.
                    MzNVRd = MzNVRd - (Cmpd.Section.Bf / 2 - Cmpd.Section.Tw / 2 - yANP) * (Cmpd.Section.Ht - 2 * Cmpd.Section.Tf) * k * (Cmpd.Section.Bf / 4 + Cmpd.Section.Tw / 4 - yANP / 2)
                    For j = 1 To Cmpd.nbBars
                        h1 = 0.5 * Math.Sqrt(Math.PI) * Cmpd.TrueLongDiameter
                        ' A row whose square straddles yANP is split in two. The part beyond yANP
                        ' takes fsd − k and the part before it takes fsd with the opposite sign,
                        ' each with the arm to its own mid-point. Rows wholly on one side use the
                        ' full circle area with the arm y0 − Bf/2.
                        If Math.Abs(yANP - Cmpd.y0(j - 1)) < h1 / 2 Then
                            MzNVRd = MzNVRd + Cmpd.Ny(j - 1) * h1 * (Cmpd.y0(j - 1) + h1 / 2 - yANP) * ((Cmpd.y0(j - 1) + h1 / 2 + yANP) / 2 - Cmpd.Section.Bf / 2) * (fsd - k)
                            MzNVRd = MzNVRd - Cmpd.Ny(j - 1) * h1 * (yANP - (Cmpd.y0(j - 1) - h1 / 2)) * ((Cmpd.y0(j - 1) - h1 / 2 + yANP) / 2 - Cmpd.Section.Bf / 2) * fsd
                        ElseIf Cmpd.y0(j - 1) > yANP Then
                            MzNVRd = MzNVRd + Cmpd.Ny(j - 1) * (Math.PI * Math.Pow(Cmpd.TrueLongDiameter, 2) / 4) * (Cmpd.y0(j - 1) - Cmpd.Section.Bf / 2) * (fsd - k)
                        Else
                            MzNVRd = MzNVRd - Cmpd.Ny(j - 1) * (Math.PI * Math.Pow(Cmpd.TrueLongDiameter, 2) / 4) * (Cmpd.y0(j - 1) - Cmpd.Section.Bf / 2) * fsd
                        End If
                    Next
                    Exit Sub
                End If
            End If
        Next

        ' Cas 3: La ligne neutre passe par le profilé
        If nbLd < Cmpd.nbBars / 2 Then
            d = Cmpd.Section.Bf / 2 - Cmpd.Section.Tw / 2 - Cmpd.Section.Rc
            NyAP = 0 : NyAR = 0
            For j = 1 To Cmpd.nbBars
                If j < nbLd + 1 Then
                    NyAR = NyAR + Cmpd.Ny(j - 1) * Math.PI * Math.Pow(Cmpd.TrueLongDiameter, 2) / 4
                Else
                    NyAP = NyAP + Cmpd.Ny(j - 1) * Math.PI * Math.Pow(Cmpd.TrueLongDiameter, 2) / 4
                End If
            Next

            NRd1 = NyAP * fsd
            Ar2 = NyAR * fsd
            Ar2 = Ar2 + 2 * d * Cmpd.Section.Tf * (1 - TauEd) * An
            NRd1 = NRd1 + 2 * (Cmpd.Section.Bf - d) * Cmpd.Section.Tf * (1 - TauEd) * An
            NRd1 = NRd1 + (4 - Math.PI) * (Cmpd.Section.Rc ^ 2) * An
            NRd1 = NRd1 + (Cmpd.Section.Ht - 2 * Cmpd.Section.Tf) * Cmpd.Section.Tw * An
            Ac = (Cmpd.Section.Bf / 2 + Cmpd.Section.Bf / 2 - d - Cmpd.Section.Tw) * (Cmpd.Section.Ht - 2 * Cmpd.Section.Tf) - (4 - Math.PI) * (Cmpd.Section.Rc ^ 2)
            Ac = Ac - NyAP
            NRd1 = NRd1 + Ac * k
            If NEd >= NRd1 - Ar2 Then
                yANP = d - (NEd + Ar2 - NRd1) / ((Cmpd.Section.Ht - 2 * Cmpd.Section.Tf) * k + 4 * Cmpd.Section.Tf * (1 - TauEd) * An)
                MzNVRd = 0
                MzNVRd = MzNVRd + 2 * ((Cmpd.Section.Bf ^ 2) / 4 - (Cmpd.Section.Bf - 2 * yANP) ^ 2 / 4) * Cmpd.Section.Tf * (1 - TauEd) * An
                MzNVRd = MzNVRd + (Cmpd.Section.Bf / 2 - Cmpd.Section.Tw / 2) * (Cmpd.Section.Ht - 2 * Cmpd.Section.Tf) * k * (Cmpd.Section.Bf / 4 + Cmpd.Section.Tw / 4)
                MzNVRd = MzNVRd - (Cmpd.Section.Bf / 2 - Cmpd.Section.Tw / 2 - yANP) * (Cmpd.Section.Ht - 2 * Cmpd.Section.Tf) * k * (Cmpd.Section.Bf / 4 + Cmpd.Section.Tw / 4 - yANP / 2)
                For j = 1 To Cmpd.nbBars
                    h1 = 0.5 * Math.Sqrt(Math.PI) * Cmpd.TrueLongDiameter
                    If Math.Abs(yANP - Cmpd.y0(j - 1)) < h1 / 2 Then
                        MzNVRd = MzNVRd + Cmpd.Ny(j - 1) * h1 * (Cmpd.y0(j - 1) + h1 / 2 - yANP) * ((Cmpd.y0(j - 1) + h1 / 2 + yANP) / 2 - Cmpd.Section.Bf / 2) * (fsd - k)
                        MzNVRd = MzNVRd - Cmpd.Ny(j - 1) * h1 * (yANP - (Cmpd.y0(j - 1) - h1 / 2)) * ((Cmpd.y0(j - 1) - h1 / 2 + yANP) / 2 - Cmpd.Section.Bf / 2) * fsd
                    ElseIf Cmpd.y0(j - 1) > yANP Then
                        MzNVRd = MzNVRd + Cmpd.Ny(j - 1) * (Math.PI * Math.Pow(Cmpd.TrueLongDiameter, 2) / 4) * (Cmpd.y0(j - 1) - Cmpd.Section.Bf / 2) * (fsd - k)
                    Else
                        MzNVRd = MzNVRd - Cmpd.Ny(j - 1) * (Math.PI * Math.Pow(Cmpd.TrueLongDiameter, 2) / 4) * (Cmpd.y0(j - 1) - Cmpd.Section.Bf / 2) * fsd
                    End If
                Next
                Exit Sub
            End If
        End If

        ' Cas 4: la ligne neutre se trouve dans la semelle supérieure du profile
        Ar2 = 2 * (Cmpd.Section.Bf / 2 - Cmpd.Section.Tw / 2) * Cmpd.Section.Tf * (1 - TauEd) * An
        ' The next trial sits at the near web face, Bf/2 − Tw/2. The flanges split at that face,
        ' half the fillets go to each side, and the web is wholly on NRd1's side. Each bar square
        ' is assigned by whether its near edge passes the face.
        NRd1 = 2 * (Cmpd.Section.Bf / 2 + Cmpd.Section.Tw / 2) * Cmpd.Section.Tf * (1 - TauEd) * An
        Ar2 = Ar2 + (4 - Math.PI) / 2 * (Cmpd.Section.Rc ^ 2) * An
        NRd1 = NRd1 + (4 - Math.PI) / 2 * (Cmpd.Section.Rc ^ 2) * An
        NRd1 = NRd1 + (Cmpd.Section.Ht - 2 * Cmpd.Section.Tf) * Cmpd.Section.Tw * An
        NRd1 = NRd1 + ((Cmpd.Section.Bf / 2 - Cmpd.Section.Tw / 2) * (Cmpd.Section.Ht - 2 * Cmpd.Section.Tf) - (4 - Math.PI) / 2 * (Cmpd.Section.Rc ^ 2)) * k
        For j = 1 To Cmpd.nbBars
            Ny1 = Math.Sqrt(Math.PI) * Cmpd.TrueLongDiameter / 2
            If Cmpd.y0(j - 1) - Ny1 / 2 > Cmpd.Section.Bf / 2 - Cmpd.Section.Tw / 2 Then
                NRd1 = NRd1 + Cmpd.Ny(j - 1) * (Ny1 ^ 2) * (fsd - k)
            Else
                Ar2 = Ar2 + Cmpd.Ny(j - 1) * (Ny1 ^ 2) * fsd
            End If
        Next
        ' Between the web face d1 and the fillet toe d1g = d1 − Rc, the net resistance and the
        ' moment are treated as linear. Both are therefore evaluated at the two ends, as NUd with
        ' MzNVRd1 and NUd1 with MzNVRd2, and then interpolated.
        If NEd >= NRd1 - Ar2 Then
            d1 = Cmpd.Section.Bf / 2 - Cmpd.Section.Tw / 2
            NUd = NRd1 - Ar2
            MzNVRd1 = 0
            MzNVRd1 = MzNVRd1 + 2 * ((Cmpd.Section.Bf ^ 2) / 4 - (Cmpd.Section.Bf - 2 * d1) ^ 2 / 4) * Cmpd.Section.Tf * (1 - TauEd) * An
            MzNVRd1 = MzNVRd1 + (Cmpd.Section.Bf / 2 - Cmpd.Section.Tw / 2) * (Cmpd.Section.Ht - 2 * Cmpd.Section.Tf) * k * (Cmpd.Section.Bf / 4 + Cmpd.Section.Tw / 4)
            MzNVRd1 = MzNVRd1 - (4 - Math.PI) / 2 * (Cmpd.Section.Rc ^ 2) * (Cmpd.Section.Tw / 2 + 0.223368 * Cmpd.Section.Rc) * k
            For j = 1 To Cmpd.nbBars
                h1 = 0.5 * Math.Sqrt(Math.PI) * Cmpd.TrueLongDiameter
                If Cmpd.y0(j - 1) > d1 Then
                    MzNVRd1 = MzNVRd1 + Cmpd.Ny(j - 1) * (Math.PI * Math.Pow(Cmpd.TrueLongDiameter, 2) / 4) * (Cmpd.y0(j - 1) - Cmpd.Section.Bf / 2) * (fsd - k)
                Else
                    MzNVRd1 = MzNVRd1 - Cmpd.Ny(j - 1) * (Math.PI * Math.Pow(Cmpd.TrueLongDiameter, 2) / 4) * (Cmpd.y0(j - 1) - Cmpd.Section.Bf / 2) * fsd
                End If
            Next
            d1g = d1 - Cmpd.Section.Rc
            ' Moving from d1 to d1g shifts a flange width of Rc per flange and half the fillets
            ' from Ar2 to NRd1. The concrete of width Rc over the clear height, less the fillets,
            ' is added at k.
            NRd1 = NRd1 + 2 * Cmpd.Section.Tf * Cmpd.Section.Rc * (1 - TauEd) * An
            NRd1 = NRd1 + (4 - Math.PI) / 2 * (Cmpd.Section.Rc ^ 2) * An
            Ar2 = Ar2 - 2 * Cmpd.Section.Tf * Cmpd.Section.Rc * (1 - TauEd) * An
            Ar2 = Ar2 - (4 - Math.PI) / 2 * (Cmpd.Section.Rc ^ 2) * An
            NRd1 = NRd1 + ((Cmpd.Section.Ht - 2 * Cmpd.Section.Tf) * Cmpd.Section.Rc - (4 - Math.PI) / 2 * (Cmpd.Section.Rc ^ 2)) * k
            ' Only first-half bars that reach past d1g are moved. A bar wholly past d1g moves its
            ' full square, and a straddling bar moves only the part beyond.
            For j = 1 To Cmpd.nbBars / 2
                h1 = 0.5 * Math.Sqrt(Math.PI) * Cmpd.TrueLongDiameter
                If Cmpd.y0(j - 1) + h1 / 2 > d1g Then
                    If Cmpd.y0(j - 1) - h1 / 2 > d1g Then
                        NRd1 = NRd1 + Cmpd.Ny(j - 1) * (Ny1 ^ 2) * (fsd - k)
                        Ar2 = Ar2 - Cmpd.Ny(j - 1) * (Ny1 ^ 2) * fsd
                    Else
                        NRd1 = NRd1 + Cmpd.Ny(j - 1) * Ny1 * (Cmpd.y0(j - 1) + h1 / 2 - (Cmpd.Section.Bf / 2 - Cmpd.Section.Tw / 2 - Cmpd.Section.Rc)) * (fsd - k)
                        Ar2 = Ar2 - Cmpd.Ny(j - 1) * Ny1 * (Cmpd.y0(j - 1) + h1 / 2 - (Cmpd.Section.Bf / 2 - Cmpd.Section.Tw / 2 - Cmpd.Section.Rc)) * fsd
                    End If
                End If
            Next
            NUd1 = NRd1 - Ar2
            MzNVRd2 = 0
            MzNVRd2 = MzNVRd2 + 2 * ((Cmpd.Section.Bf ^ 2) / 4 - (Cmpd.Section.Bf - 2 * d1g) ^ 2 / 4) * Cmpd.Section.Tf * (1 - TauEd) * An
            MzNVRd2 = MzNVRd2 + (Cmpd.Section.Bf / 2 - Cmpd.Section.Tw / 2) * (Cmpd.Section.Ht - 2 * Cmpd.Section.Tf) * k * (Cmpd.Section.Bf / 4 + Cmpd.Section.Tw / 4)
            MzNVRd2 = MzNVRd2 - Cmpd.Section.Rc * (Cmpd.Section.Ht - 2 * Cmpd.Section.Tf) * k * (Cmpd.Section.Rc / 2 + Cmpd.Section.Tw / 2)
            For j = 1 To Cmpd.nbBars
                h1 = 0.5 * Math.Sqrt(Math.PI) * Cmpd.TrueLongDiameter
                If Math.Abs(d1g - Cmpd.y0(j - 1)) < h1 / 2 Then
                    MzNVRd2 = MzNVRd2 + Cmpd.Ny(j - 1) * h1 * (Cmpd.y0(j - 1) + h1 / 2 - d1g) * ((Cmpd.y0(j - 1) + h1 / 2 + d1g) / 2 - Cmpd.Section.Bf / 2) * (fsd - k)
                    MzNVRd2 = MzNVRd2 - Cmpd.Ny(j - 1) * h1 * (d1g - (Cmpd.y0(j - 1) - h1 / 2)) * ((Cmpd.y0(j - 1) - h1 / 2 + d1g) / 2 - Cmpd.Section.Bf / 2) * fsd
                ElseIf Cmpd.y0(j - 1) > d1g Then
                    MzNVRd2 = MzNVRd2 + Cmpd.Ny(j - 1) * (Math.PI * Math.Pow(Cmpd.TrueLongDiameter, 2) / 4) * (Cmpd.y0(j - 1) - Cmpd.Section.Bf / 2) * (fsd - k)
                Else
                    MzNVRd2 = MzNVRd2 - Cmpd.Ny(j - 1) * (Math.PI * Math.Pow(Cmpd.TrueLongDiameter, 2) / 4) * (Cmpd.y0(j - 1) - Cmpd.Section.Bf / 2) * fsd
                End If
            Next
            ' For example, NUd = 200, NUd1 = 300 and NEd = 250 give a fraction of 0.5. Then yANP =
            ' d1 − Rc/2, and MzNVRd lies midway between MzNVRd1 and MzNVRd2.
            yANP = d1 + (NEd - NUd) * (d1g - d1) / (NUd1 - NUd)
            MzNVRd = MzNVRd1 + (NEd - NUd) * (MzNVRd2 - MzNVRd1) / (NUd1 - NUd)
            Exit Sub
        End If


        ' Cas 2: la ligne neutre se trouve dans l'ame du profile
        Ar2 = 2 * (Cmpd.Section.Bf / 2 + Cmpd.Section.Tw / 2) * Cmpd.Section.Tf * (1 - TauEd) * An
        ' The next trial is at the far web face, Bf/2 + Tw/2. The whole web now counts on Ar2's
        ' side, and each bar is assigned by whether y0 lies beyond Bf/2.
        NRd1 = 2 * (Cmpd.Section.Bf / 2 - Cmpd.Section.Tw / 2) * Cmpd.Section.Tf * (1 - TauEd) * An
        Ar2 = Ar2 + (4 - Math.PI) / 2 * (Cmpd.Section.Rc ^ 2) * An
        NRd1 = NRd1 + (4 - Math.PI) / 2 * (Cmpd.Section.Rc ^ 2) * An
        Ar2 = Ar2 + (Cmpd.Section.Ht - 2 * Cmpd.Section.Tf) * Cmpd.Section.Tw * An
        NRd1 = NRd1 + ((Cmpd.Section.Bf / 2 - Cmpd.Section.Tw / 2) * (Cmpd.Section.Ht - 2 * Cmpd.Section.Tf) - (4 - Math.PI) / 2 * (Cmpd.Section.Rc ^ 2)) * k
        For j = 1 To Cmpd.nbBars
            Ny1 = Math.Sqrt(Math.PI) * Cmpd.TrueLongDiameter / 2
            If Cmpd.y0(j - 1) > Cmpd.Section.Bf / 2 Then
                NRd1 = NRd1 + Cmpd.Ny(j - 1) * (Ny1 ^ 2) * (fsd - k)
            Else
                Ar2 = Ar2 + Cmpd.Ny(j - 1) * (Ny1 ^ 2) * fsd
            End If
        Next
        If NEd >= NRd1 - Ar2 Then
            ' Inside the web, the slope adds the web strip counted twice, 2·(Ht − 2Tf)·An, to the
            ' flange strips. There is no concrete term, because no concrete lies between the web
            ' faces.
            yANP = Cmpd.Section.Bf / 2 + Cmpd.Section.Tw / 2 - (NEd + Ar2 - NRd1) / (2 * (Cmpd.Section.Ht - 2 * Cmpd.Section.Tf) * An + 4 * Cmpd.Section.Tf * (1 - TauEd) * An)
            MzNVRd = 0
            MzNVRd = MzNVRd + 2 * ((Cmpd.Section.Bf ^ 2) / 4 - (Cmpd.Section.Bf - 2 * yANP) ^ 2 / 4) * Cmpd.Section.Tf * (1 - TauEd) * An
            ' The web term mirrors the flange term, using the web thickness and the depth of yANP
            ' into the web, yANP − (Bf/2 − Tw/2).
            MzNVRd = MzNVRd + ((Cmpd.Section.Tw ^ 2) / 4 - (Cmpd.Section.Tw - 2 * (yANP - Cmpd.Section.Bf / 2 + Cmpd.Section.Tw / 2)) ^ 2 / 4) * (Cmpd.Section.Ht - 2 * Cmpd.Section.Tf) * An
            MzNVRd = MzNVRd + (Cmpd.Section.Bf / 2 - Cmpd.Section.Tw / 2) * (Cmpd.Section.Ht - 2 * Cmpd.Section.Tf) * k * (Cmpd.Section.Bf / 4 + Cmpd.Section.Tw / 4)
            MzNVRd = MzNVRd - (4 - Math.PI) / 2 * (Cmpd.Section.Rc ^ 2) * (Cmpd.Section.Tw / 2 + 0.223368 * Cmpd.Section.Rc) * k
            For j = 1 To Cmpd.nbBars
                h1 = 0.5 * Math.Sqrt(Math.PI) * Cmpd.TrueLongDiameter
                If Cmpd.y0(j - 1) > yANP Then
                    MzNVRd = MzNVRd + Cmpd.Ny(j - 1) * (Math.PI * Math.Pow(Cmpd.TrueLongDiameter, 2) / 4) * (Cmpd.y0(j - 1) - Cmpd.Section.Bf / 2) * (fsd - k)
                Else
                    MzNVRd = MzNVRd - Cmpd.Ny(j - 1) * (Math.PI * Math.Pow(Cmpd.TrueLongDiameter, 2) / 4) * (Cmpd.y0(j - 1) - Cmpd.Section.Bf / 2) * fsd
                End If
            Next
            Exit Sub
        End If

        ' Cas 1: la ligne neutre se trouve en dessous de la semelle inferieure
        Ar2 = 2 * (Cmpd.Section.Bf / 2 + Cmpd.Section.Tw / 2 + Cmpd.Section.Rc) * Cmpd.Section.Tf * (1 - TauEd) * An
        ' The next trial is at the far fillet toe, d1 = Bf/2 + Tw/2 + Rc, with the web and all
        ' fillets on Ar2's side. A bar square that straddles the toe is split by height, and each
        ' part gets its own stress.
        NRd1 = 2 * (Cmpd.Section.Bf / 2 - Cmpd.Section.Tw / 2 - Cmpd.Section.Rc) * Cmpd.Section.Tf * (1 - TauEd) * An
        Ar2 = Ar2 + (4 - Math.PI) * (Cmpd.Section.Rc ^ 2) * An
        Ar2 = Ar2 + (Cmpd.Section.Ht - 2 * Cmpd.Section.Tf) * Cmpd.Section.Tw * An
        NRd1 = NRd1 + (Cmpd.Section.Bf / 2 - Cmpd.Section.Tw / 2 - Cmpd.Section.Rc) * (Cmpd.Section.Ht - 2 * Cmpd.Section.Tf) * k
        For j = 1 To Cmpd.nbBars
            Ny1 = Math.Sqrt(Math.PI) * Cmpd.TrueLongDiameter / 2
            If Cmpd.y0(j - 1) - Ny1 / 2 > Cmpd.Section.Bf / 2 + Cmpd.Section.Tw / 2 + Cmpd.Section.Rc Then
                NRd1 = NRd1 + Cmpd.Ny(j - 1) * (Ny1 ^ 2) * (fsd - k)
            ElseIf Cmpd.y0(j - 1) + Ny1 / 2 < Cmpd.Section.Bf / 2 + Cmpd.Section.Tw / 2 + Cmpd.Section.Rc Then
                Ar2 = Ar2 + Cmpd.Ny(j - 1) * (Ny1 ^ 2) * fsd
            Else
                NRd1 = NRd1 + Cmpd.Ny(j - 1) * Ny1 * (Cmpd.y0(j - 1) + Ny1 / 2 - Cmpd.Section.Bf / 2 - Cmpd.Section.Tw / 2 - Cmpd.Section.Rc) * (fsd - k)
                Ar2 = Ar2 + Cmpd.Ny(j - 1) * Ny1 * (Cmpd.Section.Bf / 2 + Cmpd.Section.Tw / 2 + Cmpd.Section.Rc - (Cmpd.y0(j - 1) - Ny1 / 2)) * fsd
            End If
        Next
        ' As at the near face, the axis between the toe d1 and the face d1g = d1 − Rc is found by
        ' linear interpolation between two fully evaluated trials. The sums for the second trial
        ' are rebuilt from scratch.
        If NEd >= NRd1 - Ar2 Then
            d1 = Cmpd.Section.Bf / 2 + Cmpd.Section.Tw / 2 + Cmpd.Section.Rc
            NUd = NRd1 - Ar2
            MzNVRd1 = 0
            MzNVRd1 = MzNVRd1 + 2 * ((Cmpd.Section.Bf ^ 2) / 4 - (Cmpd.Section.Bf - 2 * d1) ^ 2 / 4) * Cmpd.Section.Tf * (1 - TauEd) * An
            MzNVRd1 = MzNVRd1 + (Cmpd.Section.Bf / 2 - Cmpd.Section.Tw / 2 - Cmpd.Section.Rc) * (Cmpd.Section.Ht - 2 * Cmpd.Section.Tf) * k * (Cmpd.Section.Bf / 4 + Cmpd.Section.Tw / 4 + Cmpd.Section.Rc / 2)
            For j = 1 To Cmpd.nbBars
                h1 = 0.5 * Math.Sqrt(Math.PI) * Cmpd.TrueLongDiameter
                If Math.Abs(d1 - Cmpd.y0(j - 1)) < h1 / 2 Then
                    MzNVRd1 = MzNVRd1 + Cmpd.Ny(j - 1) * h1 * (Cmpd.y0(j - 1) + h1 / 2 - d1) * ((Cmpd.y0(j - 1) + h1 / 2 + d1) / 2 - Cmpd.Section.Bf / 2) * (fsd - k)
                    MzNVRd1 = MzNVRd1 - Cmpd.Ny(j - 1) * h1 * (d1 - (Cmpd.y0(j - 1) - h1 / 2)) * ((Cmpd.y0(j - 1) - h1 / 2 + d1) / 2 - Cmpd.Section.Bf / 2) * fsd
                ElseIf Cmpd.y0(j - 1) > d1 Then
                    MzNVRd1 = MzNVRd1 + Cmpd.Ny(j - 1) * (Math.PI * Math.Pow(Cmpd.TrueLongDiameter, 2) / 4) * (Cmpd.y0(j - 1) - Cmpd.Section.Bf / 2) * (fsd - k)
                Else
                    MzNVRd1 = MzNVRd1 - Cmpd.Ny(j - 1) * (Math.PI * Math.Pow(Cmpd.TrueLongDiameter, 2) / 4) * (Cmpd.y0(j - 1) - Cmpd.Section.Bf / 2) * fsd
                End If
            Next
            d1g = d1 - Cmpd.Section.Rc
            Ar2 = 2 * (Cmpd.Section.Bf / 2 + Cmpd.Section.Tw / 2) * Cmpd.Section.Tf * (1 - TauEd) * An
            NRd1 = 2 * (Cmpd.Section.Bf / 2 - Cmpd.Section.Tw / 2) * Cmpd.Section.Tf * (1 - TauEd) * An
            Ar2 = Ar2 + (4 - Math.PI) * (Cmpd.Section.Rc ^ 2) * An / 2
            NRd1 = NRd1 + (4 - Math.PI) * (Cmpd.Section.Rc ^ 2) * An / 2
            Ar2 = Ar2 + (Cmpd.Section.Ht - 2 * Cmpd.Section.Tf) * Cmpd.Section.Tw * An
            ' At this web-face trial, half of Cmpd.Ac is counted as concrete on NRd1's side.
            NRd1 = NRd1 + Cmpd.Ac / 2 * k
            For j = 1 To Cmpd.nbBars
                Ny1 = Math.Sqrt(Math.PI) * Cmpd.TrueLongDiameter / 2
                If Cmpd.y0(j - 1) - Ny1 / 2 > Cmpd.Section.Bf / 2 + Cmpd.Section.Tw / 2 Then
                    NRd1 = NRd1 + Cmpd.Ny(j - 1) * (Ny1 ^ 2) * (fsd - k)
                ElseIf Cmpd.y0(j - 1) + Ny1 / 2 < Cmpd.Section.Bf / 2 + Cmpd.Section.Tw / 2 Then
                    Ar2 = Ar2 + Cmpd.Ny(j - 1) * (Ny1 ^ 2) * fsd
                Else
                    NRd1 = NRd1 + Cmpd.Ny(j - 1) * Ny1 * (Cmpd.y0(j - 1) + Ny1 / 2 - Cmpd.Section.Bf / 2 - Cmpd.Section.Tw / 2) * (fsd - k)
                    Ar2 = Ar2 + Cmpd.Ny(j - 1) * Ny1 * (Cmpd.Section.Bf / 2 + Cmpd.Section.Tw / 2 - (Cmpd.y0(j - 1) - Ny1 / 2)) * fsd
                End If
            Next
            NUd1 = NRd1 - Ar2
            MzNVRd2 = 0
            MzNVRd2 = MzNVRd2 + 2 * ((Cmpd.Section.Bf ^ 2) / 4 - (Cmpd.Section.Bf - 2 * d1g) ^ 2 / 4) * Cmpd.Section.Tf * (1 - TauEd) * An
            MzNVRd2 = MzNVRd2 + (Cmpd.Section.Bf / 2 - Cmpd.Section.Tw / 2) * (Cmpd.Section.Ht - 2 * Cmpd.Section.Tf) * k * (Cmpd.Section.Bf / 4 + Cmpd.Section.Tw / 4)
            MzNVRd2 = MzNVRd2 - (4 - Math.PI) / 2 * (Cmpd.Section.Rc ^ 2) * (Cmpd.Section.Tw / 2 + 0.223368 * Cmpd.Section.Rc) * k
            For j = 1 To Cmpd.nbBars
                h1 = 0.5 * Math.Sqrt(Math.PI) * Cmpd.TrueLongDiameter
                If Math.Abs(d1g - Cmpd.y0(j - 1)) < h1 / 2 Then
                    MzNVRd2 = MzNVRd2 + Cmpd.Ny(j - 1) * h1 * (Cmpd.y0(j - 1) + h1 / 2 - d1g) * ((Cmpd.y0(j - 1) + h1 / 2 + d1g) / 2 - Cmpd.Section.Bf / 2) * (fsd - k)
                    MzNVRd2 = MzNVRd2 - Cmpd.Ny(j - 1) * h1 * (d1g - (Cmpd.y0(j - 1) - h1 / 2)) * ((Cmpd.y0(j - 1) - h1 / 2 + d1g) / 2 - Cmpd.Section.Bf / 2) * fsd
                ElseIf Cmpd.y0(j - 1) > d1g Then
                    MzNVRd2 = MzNVRd2 + Cmpd.Ny(j - 1) * (Math.PI * Math.Pow(Cmpd.TrueLongDiameter, 2) / 4) * (Cmpd.y0(j - 1) - Cmpd.Section.Bf / 2) * (fsd - k)
                Else
                    MzNVRd2 = MzNVRd2 - Cmpd.Ny(j - 1) * (Math.PI * Math.Pow(Cmpd.TrueLongDiameter, 2) / 4) * (Cmpd.y0(j - 1) - Cmpd.Section.Bf / 2) * fsd
                End If
            Next
            yANP = d1 + (NEd - NUd) * (d1g - d1) / (NUd1 - NUd)
            MzNVRd = MzNVRd1 + (NEd - NUd) * (MzNVRd2 - MzNVRd1) / (NUd1 - NUd)
            Exit Sub
        End If

        ' Far-half bars are tried the same way as the first half, but without the fillet branch.
        ' After the last bar, the trial runs on to the far tip, Bf/2 + Bf/2.
        For i = Cmpd.nbBars / 2 + 1 To Cmpd.nbBars
            Ny1 = Math.Sqrt(Math.PI) * Cmpd.TrueLongDiameter / 2
            d = Cmpd.y0(i - 1) - Ny1 / 2
            NyAP = 0 : NyAR = 0
            For j = 1 To Cmpd.nbBars
                If j < i Then
                    NyAR = NyAR + Cmpd.Ny(j - 1) * Math.PI * Math.Pow(Cmpd.TrueLongDiameter, 2) / 4
                Else
                    NyAP = NyAP + Cmpd.Ny(j - 1) * Math.PI * Math.Pow(Cmpd.TrueLongDiameter, 2) / 4
                End If
            Next

            NRd1 = NyAP * fsd
            Ar2 = NyAR * fsd
            Ar2 = Ar2 + 2 * d * Cmpd.Section.Tf * (1 - TauEd) * An
            NRd1 = NRd1 + 2 * (Cmpd.Section.Bf - d) * Cmpd.Section.Tf * (1 - TauEd) * An
            Ar2 = Ar2 + (4 - Math.PI) * (Cmpd.Section.Rc ^ 2) * An
            Ar2 = Ar2 + (Cmpd.Section.Ht - 2 * Cmpd.Section.Tf) * Cmpd.Section.Tw * An
            Ac = (Cmpd.Section.Bf - (d - (Cmpd.Section.Bf - Cmpd.Section.Bf) / 2)) * (Cmpd.Section.Ht - 2 * Cmpd.Section.Tf)
            Ac = Ac - NyAP
            NRd1 = NRd1 + Ac * k
            If NEd >= NRd1 - Ar2 Then
                yANP = d - (NEd + Ar2 - NRd1) / ((Cmpd.Section.Ht - 2 * Cmpd.Section.Tf) * k + 4 * Cmpd.Section.Tf * (1 - TauEd) * An)
            Else
                NRd1 = NRd1 - Cmpd.Ny(i - 1) * (Ny1 ^ 2) * fsd
                Ar2 = Ar2 + Cmpd.Ny(i - 1) * (Ny1 ^ 2) * fsd
                NRd1 = NRd1 - 2 * Ny1 * Cmpd.Section.Tf * (1 - TauEd) * An
                Ar2 = Ar2 + 2 * Ny1 * Cmpd.Section.Tf * (1 - TauEd) * An
                NRd1 = NRd1 - Ny1 * (Cmpd.Section.Ht - 2 * Cmpd.Section.Tf - Cmpd.Ny(i - 1) * Ny1) * k
                If NEd >= NRd1 - Ar2 Then
                    yANP = d + Ny1 - (NEd + Ar2 - NRd1) / ((Cmpd.Section.Ht - 2 * Cmpd.Section.Tf - Cmpd.Ny(i - 1) * Ny1) * k + 4 * Cmpd.Section.Tf * (1 - TauEd) * An + 2 * Cmpd.Ny(i - 1) * Ny1 * fsd)
                ElseIf i = Cmpd.nbBars Then
                    NRd1 = NRd1 - 2 * (Cmpd.Section.Bf / 2 + Cmpd.Section.Bf / 2 - (d + Ny1)) * Cmpd.Section.Tf * (1 - TauEd) * An
                    Ar2 = Ar2 + 2 * (Cmpd.Section.Bf / 2 + Cmpd.Section.Bf / 2 - (d + Ny1)) * Cmpd.Section.Tf * (1 - TauEd) * An
                    NRd1 = NRd1 - (Cmpd.Section.Bf / 2 + Cmpd.Section.Bf / 2 - (d + Ny1)) * (Cmpd.Section.Ht - 2 * Cmpd.Section.Tf) * k
                    If NEd >= NRd1 - Ar2 Then
                        yANP = Cmpd.Section.Bf / 2 + Cmpd.Section.Bf / 2 - (NEd + Ar2 - NRd1) / ((Cmpd.Section.Ht - 2 * Cmpd.Section.Tf) * k + 4 * Cmpd.Section.Tf * (1 - TauEd) * An)
                    End If
                End If
            End If
            ' The test and the moment sum match the first-half scan, except that the concrete
            ' block here is the strip from yANP to the far tip, whose arm about Bf/2 is yANP/2.
            If yANP > 0 Then
                MzNVRd = 0
                MzNVRd = MzNVRd + 2 * ((Cmpd.Section.Bf ^ 2) / 4 - (Cmpd.Section.Bf - 2 * yANP) ^ 2 / 4) * Cmpd.Section.Tf * (1 - TauEd) * An
                MzNVRd = MzNVRd + (Cmpd.Section.Bf / 2 + Cmpd.Section.Bf / 2 - yANP) * (Cmpd.Section.Ht - 2 * Cmpd.Section.Tf) * k * (Cmpd.Section.Bf / 4 - Cmpd.Section.Bf / 4 + yANP / 2)
                For j = 1 To Cmpd.nbBars
                    h1 = 0.5 * Math.Sqrt(Math.PI) * Cmpd.TrueLongDiameter
                    If Math.Abs(yANP - Cmpd.y0(j - 1)) < h1 / 2 Then
                        MzNVRd = MzNVRd + Cmpd.Ny(j - 1) * h1 * (Cmpd.y0(j - 1) + h1 / 2 - yANP) * ((Cmpd.y0(j - 1) + h1 / 2 + yANP) / 2 - Cmpd.Section.Bf / 2) * (fsd - k)
                        MzNVRd = MzNVRd - Cmpd.Ny(j - 1) * h1 * (yANP - (Cmpd.y0(j - 1) - h1 / 2)) * ((Cmpd.y0(j - 1) - h1 / 2 + yANP) / 2 - Cmpd.Section.Bf / 2) * fsd
                    ElseIf Cmpd.y0(j - 1) > yANP Then
                        MzNVRd = MzNVRd + Cmpd.Ny(j - 1) * (Math.PI * Math.Pow(Cmpd.TrueLongDiameter, 2) / 4) * (Cmpd.y0(j - 1) - Cmpd.Section.Bf / 2) * (fsd - k)
                    Else
                        MzNVRd = MzNVRd - Cmpd.Ny(j - 1) * (Math.PI * Math.Pow(Cmpd.TrueLongDiameter, 2) / 4) * (Cmpd.y0(j - 1) - Cmpd.Section.Bf / 2) * fsd
                    End If
                Next
                Exit Sub
            End If
        Next

        ' Last case: the axis lies among the far flange tips. yANP and the moment use the same
        ' two-flange form as the first flange-tip case.
        NRd1 = 2 * (Cmpd.Section.Bf - Cmpd.Section.Bf) / 2 * Cmpd.Section.Tf * (1 - TauEd) * An
        Ar2 = NplRd_z - NRd1
        Ar2 = Ar2 - ((Cmpd.Section.Bf - Cmpd.Section.Tw) * (Cmpd.Section.Ht - 2 * Cmpd.Section.Tf) - (4 - Math.PI) * (Cmpd.Section.Rc ^ 2) - Ar) * k
        ' If this test also fails, the outputs keep their earlier values: 0 from the reset, unless
        ' a scan stored a non-positive yANP.
        If NEd >= NRd1 - Ar2 Then
            yANP = (NplRd_z - NEd) / (4 * Cmpd.Section.Tf * (1 - TauEd) * An)
            MzNVRd = 2 * Cmpd.Section.Tf * (Cmpd.Section.Bf - yANP) * (1 - TauEd) * An * yANP
            Exit Sub
        End If

    End Sub


End Module
