Option Strict Off
Option Explicit On

Imports Elnevik_LTBN_A3C
Imports Elnevik_Analys2D_A3C
Imports System.Math
Partial Module Mod_Calculation

    ''' <summary>
    ''' Finds the plastic neutral axis depth zANP and the plastic moment MNVRd of the partly encased
    ''' section for the axial force NEd, after reducing the web steel by the shear factor Rho. It
    ''' splits the section at trial depths into an NEtfRd part and an NWpaRd part, and compares
    ''' their difference with NEd to find the zone that holds the axis. Depending on that zone, it
    ''' uses a closed form in the flange, a linear blend between two known states near the fillet,
    ''' or a scan over the bar layers. Results come back through the ByRef arguments, and a negative
    ''' NEd returns -1 for both.
    ''' </summary>
    Sub PartiallyEncasedSection_MyNVRd(ByVal MyMember As cls_Member, ByVal GammaM As Double, ByVal NEd As Double, ByVal VzEd As Double, ByRef zANP As Double, ByRef MNVRd As Double)
        Dim MyEncasedSection As New cls_CompositeSection(MyMember.CompositeSection)
        Dim fyk As Double = MyEncasedSection.Section.LimiteFy()
        Dim fsk As Double = MyEncasedSection.fsk

        Dim GammaS As Double = MyMember.Gamma.Gammas
        Dim fck As Double = MyEncasedSection.fck

        Dim GammaC As Double = MyMember.Gamma.Gammac
        ' Both outputs are set on every path, so callers never see leftover values; -1 marks a
        ' tensile NEd, and 0 is the default when no zone is found.
        If NEd < 0 Then
            zANP = -1
            MNVRd = -1
            Exit Sub
        Else
            zANP = 0
            MNVRd = 0
        End If
        ' Concrete design stress per unit area; bars lying in the concrete use fsd - Sigma so the
        ' concrete they displace is not counted twice.
        Dim Sigma = 0.85 * fck / GammaC
        Dim fyd = fyk / GammaM
        Dim fsd = fsk / GammaS
        Dim A = MyEncasedSection.Section.Area
        Dim AS1 = MyEncasedSection.TrueAs
        'Résistance à l'effort tranchant

        Dim hw As Double = A - 2 * MyEncasedSection.Section.Bf * MyEncasedSection.Section.Tf
        ' hw is an area, the section area less both flanges, so VpaRd is a force.
        Dim VpaRd As Double = (hw * fyd / Sqrt(3))
        Dim Rho As Double
        If Abs(VzEd) <= (VpaRd / 2) Then
            Rho = 0
        ElseIf Abs(VzEd) <= (VpaRd) Then
            ' Rho grows from 0 at half of VpaRd to 1 at VpaRd; for example VpaRd = 100 and VzEd =
            ' 75 give (1.5 - 1)^2 = 0.25, and the web steel terms below then carry 0.75 of fyd.
            Rho = Pow(((2 * Abs(VzEd) / VpaRd) - 1), 2)
        Else
            Rho = 1
        End If

        Dim NplRd = MyEncasedSection.NplRd(MyMember, GammaM, Rho, 1, 0)
        'Resistance en compression simple
        If Abs(NEd) >= NplRd Then zANP = 0 : MNVRd = 0 : Exit Sub
        Dim NEtfRd = MyEncasedSection.Section.Bf * MyEncasedSection.Section.Tf * fyd
        Dim NWpaRd = NplRd - NEtfRd

        ' Since NWpaRd = NplRd - NEtfRd, this test is NEd >= NplRd - 2·NEtfRd, so the axis lies
        ' inside the flange of thickness Tf.
        If NEd >= (NWpaRd - NEtfRd) Then
            ' Each unit of depth moves 2·Bf·fyd from one side of the balance to the other; for
            ' example NplRd = 1000, NEd = 900, Bf = 200 and fyd = 0.25 give zANP = 100/100 = 1.
            zANP = (NplRd - NEd) / (2 * MyEncasedSection.Section.Bf * fyd)
            MNVRd = MyEncasedSection.Section.Bf * zANP * fyd * (MyEncasedSection.Section.Ht - zANP)
        Else
            ' Rebuilds both forces for a split at depth Tf + Rc: NEtfRd holds the flange, the Rc
            ' strip of web and the bars below, while NWpaRd holds the other flange, the remaining
            ' web, the concrete and the bars above.
            NEtfRd = MyEncasedSection.Section.Bf * MyEncasedSection.Section.Tf * fyd
            NWpaRd = MyEncasedSection.Section.Bf * MyEncasedSection.Section.Tf * fyd

            NEtfRd += (0.42920367320510344 * MyEncasedSection.Section.Rc ^ 2 * (1 - Rho) * fyd)
            NWpaRd += (0.42920367320510344 * MyEncasedSection.Section.Rc ^ 2 * (1 - Rho) * fyd)

            NEtfRd += (MyEncasedSection.Section.Rc * MyEncasedSection.Section.Tw * (1 - Rho) * fyd)
            NWpaRd += ((MyEncasedSection.Section.Ht - 2 * MyEncasedSection.Section.Tf - MyEncasedSection.Section.Rc) * MyEncasedSection.Section.Tw * (1 - Rho) * fyd)

            ' Concrete between the flanges over the depth Ht - 2·Tf - Rc, less the constant times
            ' Rc², all at Sigma.
            NWpaRd += (((MyEncasedSection.Section.Bf - MyEncasedSection.Section.Tw) * (MyEncasedSection.Section.Ht - 2 * MyEncasedSection.Section.Tf - MyEncasedSection.Section.Rc) - 0.42920367320510344 * MyEncasedSection.Section.Rc ^ 2) * Sigma)

            Dim Diam As Double, cBarre As Integer
            For cBarre = 1 To MyEncasedSection.nbLayers

                ' Diam is the side of a square with the bar's area, since Diam² = PI·d²/4, which
                ' lets a bar be cut by height like a rectangle.
                Diam = Sqrt(PI) * MyEncasedSection.TrueLongDiameter / 2
                ' A layer wholly above Tf + Rc adds its full area to NWpaRd, net of concrete, and
                ' a layer wholly below adds it to NEtfRd at fsd alone.
                If (MyEncasedSection.z0(cBarre - 1)) - Diam / 2 > MyEncasedSection.Section.Tf + MyEncasedSection.Section.Rc Then
                    NWpaRd += (MyEncasedSection.Nz(cBarre - 1) * Diam ^ 2 * (fsd - Sigma))
                ElseIf (MyEncasedSection.z0(cBarre - 1)) + Diam / 2 < MyEncasedSection.Section.Tf + MyEncasedSection.Section.Rc Then
                    NEtfRd += (MyEncasedSection.Nz(cBarre - 1) * Diam ^ 2 * fsd)
                Else
                    ' A layer that straddles the split is divided by height, so the part above
                    ' goes to NWpaRd and the part below goes to NEtfRd.
                    NWpaRd += (MyEncasedSection.Nz(cBarre - 1) * Diam * (MyEncasedSection.z0(cBarre - 1) + Diam / 2 - MyEncasedSection.Section.Tf - MyEncasedSection.Section.Rc) * (fsd - Sigma))
                    NEtfRd += (MyEncasedSection.Nz(cBarre - 1) * Diam * (MyEncasedSection.Section.Tf + MyEncasedSection.Section.Rc - (MyEncasedSection.z0(cBarre - 1) - Diam / 2)) * fsd)
                End If
            Next
            Dim zAFpl As Double
            Dim NzAFpl As Double
            Dim MzAFpl As Double
            Dim zAFtf As Double
            Dim NzAFtf As Double
            Dim MzAFtf As Double
            Dim NPla As Double
            Dim MPla As Double
            'Detection de zAFpl
            If NEd >= NWpaRd - NEtfRd Then
                zAFpl = MyEncasedSection.Section.Tf + MyEncasedSection.Section.Rc
                NzAFpl = NWpaRd - NEtfRd
                MzAFpl = 0
                ' Moments are taken about mid-depth Ht/2; each term is a force times a lever arm z
                ' - Ht/2.
                MzAFpl += (MyEncasedSection.Section.Bf * MyEncasedSection.Section.Tf * (MyEncasedSection.Section.Ht - MyEncasedSection.Section.Tf) * fyd)
                MzAFpl += (((MyEncasedSection.Section.Ht - 2 * MyEncasedSection.Section.Tf) ^ 2 / 4) - (MyEncasedSection.Section.Ht / 2 - zAFpl) ^ 2) * MyEncasedSection.Section.Tw * (1 - Rho) * fyd
                MzAFpl += (0.42920367320510344 * MyEncasedSection.Section.Rc ^ 2 * (MyEncasedSection.Section.Ht - 2 * MyEncasedSection.Section.Tf - 0.446736 * MyEncasedSection.Section.Rc) * (1 - Rho) * fyd)
                ' Concrete from zAFpl to Ht - Tf, acting at the centroid of that strip.
                MzAFpl += (((MyEncasedSection.Section.Ht - MyEncasedSection.Section.Tf - zAFpl) * (MyEncasedSection.Section.Bf - MyEncasedSection.Section.Tw) * Sigma) * ((MyEncasedSection.Section.Ht - MyEncasedSection.Section.Tf + zAFpl) / 2 - MyEncasedSection.Section.Ht / 2))
                MzAFpl -= (0.42920367320510344 * MyEncasedSection.Section.Rc ^ 2 * (MyEncasedSection.Section.Ht / 2 - MyEncasedSection.Section.Tf - 0.223368 * MyEncasedSection.Section.Rc) * Sigma)
                For cBarre = 1 To MyEncasedSection.nbLayers
                    Diam = 0.5 * Sqrt(PI) * MyEncasedSection.TrueLongDiameter
                    ' A bar cut by the axis is split into a compressed part above, net of
                    ' concrete, and a part below that is subtracted at fsd.
                    If Abs(zAFpl - MyEncasedSection.z0(cBarre - 1)) < Diam / 2 Then
                        MzAFpl += (MyEncasedSection.Nz(cBarre - 1) * Diam * (MyEncasedSection.z0(cBarre - 1) + Diam / 2 - zAFpl) * ((MyEncasedSection.z0(cBarre - 1) + Diam / 2 + zAFpl) / 2 - MyEncasedSection.Section.Ht / 2)) * (fsd - Sigma)
                        'AFS-Compression : Negative Steel contribution
                        MzAFpl -= (MyEncasedSection.Nz(cBarre - 1) * Diam * (zAFpl - (MyEncasedSection.z0(cBarre - 1) - Diam / 2)) * ((MyEncasedSection.z0(cBarre - 1) - Diam / 2 + zAFpl) / 2 - MyEncasedSection.Section.Ht / 2)) * fsd
                    ElseIf MyEncasedSection.z0(cBarre - 1) > zAFpl Then
                        ' A whole bar above the axis adds moment at fsd - Sigma, and one below
                        ' subtracts it at fsd.
                        MzAFpl += (MyEncasedSection.Nz(cBarre - 1) * (PI * (MyEncasedSection.TrueLongDiameter) ^ 2 / 4) * (MyEncasedSection.z0(cBarre - 1) - MyEncasedSection.Section.Ht / 2)) * (fsd - Sigma)
                    Else : MzAFpl -= (MyEncasedSection.Nz(cBarre - 1) * (PI * (MyEncasedSection.TrueLongDiameter) ^ 2 / 4) * (MyEncasedSection.z0(cBarre - 1) - MyEncasedSection.Section.Ht / 2)) * fsd
                    End If
                Next cBarre
                zAFtf = MyEncasedSection.Section.Tf
                ' At depth Tf the axis sits at the flange edge, so only two flange forces are
                ' taken from NplRd and the moment is the flange couple alone.
                NzAFtf = NplRd - 2 * MyEncasedSection.Section.Bf * MyEncasedSection.Section.Tf * fyd
                MzAFtf = MyEncasedSection.Section.Bf * MyEncasedSection.Section.Tf * fyd * (MyEncasedSection.Section.Ht - MyEncasedSection.Section.Tf)
                ' Linear blend of the two states; with NzAFpl = 100, NzAFtf = 300 and NEd = 200,
                ' the axis falls halfway between Tf + Rc and Tf.
                zANP = zAFpl + (NEd - NzAFpl) * (zAFtf - zAFpl) / (NzAFtf - NzAFpl)
                MNVRd = MzAFpl + (NEd - NzAFpl) * (MzAFtf - MzAFpl) / (NzAFtf - NzAFpl)
                Exit Sub
            End If
            ' Tries the bottom edge of each layer in turn; layers with a lower index are counted
            ' on the NEtfRd side, so this matches the geometry when z0 increases with index.
            Dim ANzi As Integer
            For ANzi = 1 To MyEncasedSection.nbLayers
                Diam = Sqrt(PI) * MyEncasedSection.TrueLongDiameter / 2

                Dim NzPm As Double
                ' Lower edge of the current layer's equivalent square.
                NzPm = MyEncasedSection.z0(ANzi - 1) - Diam / 2
                NPla = 0
                MPla = 0
                Dim ANzj As Integer

                For ANzj = 1 To MyEncasedSection.nbLayers
                    If ANzj < ANzi Then
                        MPla += (MyEncasedSection.Nz(ANzj - 1) * PI * MyEncasedSection.TrueLongDiameter ^ 2 / 4)
                    Else
                        NPla += (MyEncasedSection.Nz(ANzj - 1) * PI * MyEncasedSection.TrueLongDiameter ^ 2 / 4)
                    End If
                Next

                ' NPla and MPla are bar areas above and below the trial depth; they are reused
                ' here as forces at fsd.
                NWpaRd = NPla * fsd
                NEtfRd = MPla * fsd

                NWpaRd += MyEncasedSection.Section.Bf * MyEncasedSection.Section.Tf * fyd
                NEtfRd += MyEncasedSection.Section.Bf * MyEncasedSection.Section.Tf * fyd

                If NzPm > MyEncasedSection.Section.Ht - MyEncasedSection.Section.Tf - MyEncasedSection.Section.Rc Then
                    Beep()
                End If
                NWpaRd += (0.42920367320510344 * MyEncasedSection.Section.Rc ^ 2 * (1 - Rho) * fyd)
                NWpaRd += ((MyEncasedSection.Section.Ht - MyEncasedSection.Section.Tf - NzPm) * MyEncasedSection.Section.Tw * (1 - Rho) * fyd)
                NEtfRd += (0.42920367320510344 * MyEncasedSection.Section.Rc ^ 2 * (1 - Rho) * fyd)
                NEtfRd += ((NzPm - MyEncasedSection.Section.Tf) * MyEncasedSection.Section.Tw * (1 - Rho) * fyd)

                Dim Acb As Double
                ' Concrete above NzPm less the bars there, because the bar forces were already
                ' counted at full fsd.
                Acb = ((MyEncasedSection.Section.Bf - MyEncasedSection.Section.Tw) * (MyEncasedSection.Section.Ht - MyEncasedSection.Section.Tf - NzPm) - 0.42920367320510344 * MyEncasedSection.Section.Rc ^ 2)
                Acb -= NPla
                NWpaRd += (Acb * Sigma)
                If NEd >= NWpaRd - NEtfRd Then
                    ' Axis below NzPm: the surplus force is spread over the rate per unit depth of
                    ' the concrete width plus twice the web, since the web moves from one side to
                    ' the other.
                    zANP = NzPm - (NEd + NEtfRd - NWpaRd) / ((MyEncasedSection.Section.Bf - MyEncasedSection.Section.Tw) * Sigma + 2 * MyEncasedSection.Section.Tw * (1 - Rho) * fyd)
                Else
                    ' Moves the whole layer band of height Diam, with its bars, web and the
                    ' concrete between its bars, from the NWpaRd side to the NEtfRd side.
                    NWpaRd -= (MyEncasedSection.Nz(ANzi - 1) * Diam ^ 2 * fsd)
                    NEtfRd += (MyEncasedSection.Nz(ANzi - 1) * Diam ^ 2 * fsd)
                    NWpaRd -= (Diam * MyEncasedSection.Section.Tw * (1 - Rho) * fyd)
                    NEtfRd += (Diam * MyEncasedSection.Section.Tw * (1 - Rho) * fyd)
                    NWpaRd -= (Diam * (MyEncasedSection.Section.Bf - MyEncasedSection.Section.Tw - MyEncasedSection.Nz(ANzi - 1) * Diam) * Sigma)

                    If NEd >= NWpaRd - NEtfRd Then
                        ' Axis inside the band: the rate also includes 2·Nz·Diam·fsd from the bars
                        ' that change side.
                        zANP = NzPm + Diam - (NEd + NEtfRd - NWpaRd) / ((MyEncasedSection.Section.Bf - MyEncasedSection.Section.Tw - MyEncasedSection.Nz(ANzi - 1) * Diam) * Sigma + 2 * MyEncasedSection.Section.Tw * (1 - Rho) * fyd + 2 * MyEncasedSection.Nz(ANzi - 1) * Diam * fsd)
                    Else
                        ' Only after the last layer can the axis lie above every bar, and this
                        ' happens only while the band stays below Ht - Tf - Rc.
                        If ANzi = MyEncasedSection.nbLayers Then
                            If NzPm + Diam / 2 < MyEncasedSection.Section.Ht - MyEncasedSection.Section.Tf - MyEncasedSection.Section.Rc Then
                                zANP = NzPm + Diam - (NEd + NEtfRd - NWpaRd) / ((MyEncasedSection.Section.Bf - MyEncasedSection.Section.Tw) * Sigma + 2 * MyEncasedSection.Section.Tw * (1 - Rho) * fyd)
                            End If
                        End If
                    End If
                End If

                ' zANP is still 0 unless a layer placed the axis, so the moment is computed once
                ' and the scan stops; if no layer places it, MNVRd remains 0.
                If zANP > 0 Then
                    MNVRd = 0
                    MNVRd += (MyEncasedSection.Section.Bf * MyEncasedSection.Section.Tf * (MyEncasedSection.Section.Ht - MyEncasedSection.Section.Tf) * fyd)
                    ' Web term: the first moment about Ht/2 of the web parts on both sides of
                    ' zANP, reduced by 1 - Rho.
                    MNVRd += (((MyEncasedSection.Section.Ht - 2 * MyEncasedSection.Section.Tf) ^ 2 / 4) - (MyEncasedSection.Section.Ht / 2 - zANP) ^ 2) * MyEncasedSection.Section.Tw * (1 - Rho) * fyd
                    MNVRd += (0.42920367320510344 * MyEncasedSection.Section.Rc ^ 2 * (MyEncasedSection.Section.Ht - 2 * MyEncasedSection.Section.Tf - 0.446736 * MyEncasedSection.Section.Rc) * (1 - Rho) * fyd)
                    MNVRd += (((MyEncasedSection.Section.Ht - MyEncasedSection.Section.Tf - zANP) * (MyEncasedSection.Section.Bf - MyEncasedSection.Section.Tw) * Sigma) * ((MyEncasedSection.Section.Ht - MyEncasedSection.Section.Tf + zANP) / 2 - MyEncasedSection.Section.Ht / 2))
                    MNVRd -= (0.42920367320510344 * MyEncasedSection.Section.Rc ^ 2 * (MyEncasedSection.Section.Ht / 2 - MyEncasedSection.Section.Tf - 0.223368 * MyEncasedSection.Section.Rc) * Sigma)

                    ' Bars are treated as in the fillet-zone case, but about zANP.
                    For cBarre = 1 To MyEncasedSection.nbLayers
                        Diam = 0.5 * Sqrt(PI) * MyEncasedSection.TrueLongDiameter
                        If Abs(zANP - MyEncasedSection.z0(cBarre - 1)) < Diam / 2 Then
                            MNVRd += (MyEncasedSection.Nz(cBarre - 1) * Diam * (MyEncasedSection.z0(cBarre - 1) + Diam / 2 - zANP) * ((MyEncasedSection.z0(cBarre - 1) + Diam / 2 + zANP) / 2 - MyEncasedSection.Section.Ht / 2)) * (fsd - Sigma)
                            'AFS - Compression : A Steel contribution
                            MNVRd -= (MyEncasedSection.Nz(cBarre - 1) * Diam * (zANP - (MyEncasedSection.z0(cBarre - 1) - Diam / 2)) * ((MyEncasedSection.z0(cBarre - 1) - Diam / 2 + zANP) / 2 - MyEncasedSection.Section.Ht / 2)) * fsd
                        ElseIf MyEncasedSection.z0(cBarre - 1) > zANP Then
                            MNVRd += (MyEncasedSection.Nz(cBarre - 1) * (PI * (MyEncasedSection.TrueLongDiameter) ^ 2 / 4) * (MyEncasedSection.z0(cBarre - 1) - MyEncasedSection.Section.Ht / 2)) * (fsd - Sigma)
                        Else : MNVRd -= (MyEncasedSection.Nz(cBarre - 1) * (PI * (MyEncasedSection.TrueLongDiameter) ^ 2 / 4) * (MyEncasedSection.z0(cBarre - 1) - MyEncasedSection.Section.Ht / 2)) * fsd
                        End If
                    Next cBarre
                    Exit For
                End If
            Next
        End If
    End Sub


End Module
