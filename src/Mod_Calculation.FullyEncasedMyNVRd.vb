Imports System.Math

Partial Module Mod_Calculation

    ''' <summary>
    ''' Compute the plastic normal resistance and the associated height vector in shear interaction in the case of a completely encased I section 
    ''' </summary>
    ''' <param name="MyMember">Member to be studied</param>
    ''' <param name="GammaM">Partial factor safety</param>
    ''' <param name="NEd">Normal Force to be studied. If NEd is negative, zANP and MNVRd are set to -1</param>
    ''' <param name="VzEd">Shear force</param>
    ''' <param name="zANP">Position of the plastic neutral axis associated to MNVRd</param>
    ''' <param name="MNVRd">Plastic normal Resistance to the minor axis bending with shear </param>
    Public Sub FullyEncasedSection_MyNVRd(ByVal MyMember As cls_Member, _
                                           ByVal GammaM As Double, _
                                           ByVal NEd As Double, _
                                           ByVal VzEd As Double, _
                                           ByRef zANP As Double, _
                                           ByRef MNVRd As Double)

        'GammaM from RNBx -> No need for coeq in recycling


        Dim CompositeSection As cls_CompositeSection
        ' Every geometric and material value below is read from this cls_CompositeSection, built
        ' from the member's section: the depth coordinate z, Trueh, Trueb, Nz and the section
        ' dimensions. This method assigns nothing back to MyMember.
        CompositeSection = New cls_CompositeSection(MyMember.CompositeSection)


        ' A is used mostly as A - 2*Bf*Tf, the steel area outside the two flanges. Wherever that
        ' area appears, the code scales it by (1 - etaSh).
        Dim A As Double 'Total area of the steel part

        ' For a trial neutral-axis depth, d2 collects the magnitude of every compressive force and
        ' d3 every tensile force, so d2 - d3 is the axial force carried with the axis there. d1 is
        ' the depth of the top edge of the current bar layer's square.
        Dim d1 As Double, d2, d3 As Double
        ' r1 is the side of a square with the same area as one bar. alpha is the angle used to cut
        ' a fillet at depth d1.
        Dim alpha As Double, r1 As Double
        ' A_Curve is set only when d1 falls inside a fillet. Twice its value is the fillet steel
        ' the code places on one side of d1.
        Dim A_Curve As Double
        ' Set to True only in branches that then leave the method with Exit Sub.
        Dim IsNeutralAxisInTheFlanges As Boolean

        Dim Ac As Double
        ' Formed as the full width times the depth below d1, less the steel below d1. The bar area
        ' C1 is taken off where Cc1 is used.
        Dim Cc1 As Double 'area of the concrete part in compression

        Dim fck As Double
        Dim fyd As Double
        Dim fsd As Double
        Dim GammaMa As Double
        Dim GammaC As Double

        ' C1 is the total bar area of the current layer and all later layers, which are compressed
        ' when the axis is at the current layer. C2 is that of earlier layers, which are in
        ' tension. The split by index relies on layers being numbered from the top edge downward.
        Dim C1 As Double, C2 As Double

        'Two positions of the neutral axis used for a linear interpolation
        Dim z1 As Double, z2 As Double
        ' N1 and N2 are the axial forces d2 - d3 with the axis at z1 and at z2, and M1 and M2 are
        ' the moments there. Only the two fillet cases use them, interpolating linearly between
        ' the pairs.
        Dim N1 As Double, N2 As Double
        Dim M1 As Double, M2 As Double


        ' This is the value returned by LimiteFy; it becomes the design stress only once divided
        ' by GammaM at fyd_star.
        fyd = CompositeSection.Section.LimiteFy()
        fsd = CompositeSection.fsk()
        ' Gammas divides the bar stress fsd. The structural steel uses the GammaM argument
        ' instead, and the concrete uses Gammac.
        GammaMa = MyMember.Gamma.Gammas
        fck = CompositeSection.fck()
        GammaC = MyMember.Gamma.Gammac

        'initialisation of the output
        If NEd < 0 Then
            ' A negative (tensile) axial force is not handled. Both outputs are set to -1 as a
            ' marker, and the method returns before any resistance is computed.
            zANP = -1
            MNVRd = -1
            Exit Sub
        Else
            ' zANP must start at 0, because every search pass below tests zANP > 0 to tell whether
            ' one of its branches has placed the axis.
            zANP = 0
            MNVRd = 0
        End If

        Dim fcd As Double
        Dim fyd_star As Double
        Dim fsd_star As Double

        ' Concrete design stress with the 0.85 factor: fck = 30 and GammaC = 1.5 give fcd = 0.85 *
        ' 30 / 1.5 = 17. Concrete on the tension side of the axis is given no stress anywhere
        ' below.
        fcd = 0.85 * fck / GammaC
        ' Design stress of the steel section. The flanges always get the full value; the rest of
        ' the steel gets it times (1 - etaSh).
        fyd_star = fyd / GammaM
        ' Design stress of the bars. Wherever a bar sits in the compressed zone the code adds
        ' fsd_star - fcd, because the concrete block has already counted fcd over the bar's area.
        fsd_star = fsd / GammaMa

        'concrete and shear area
        A = CompositeSection.Section.Area()
        Ac = CompositeSection.TrueAs()

        'computation of the resistance using full interaction
        Dim etaSh As Double

        ' Full plastic axial resistance including the shear reduction. It caps NEd, and it is the
        ' starting total for the case where all steel and every bar are compressed.
        Dim NplRd As Double
        Dim r2 As Double

        ' Shear resistance of the steel outside the flanges: area A - 2*Bf*Tf at fyd_star /
        ' Sqrt(3). For example, A = 15000, Bf = 300, Tf = 20 and fyd_star = 355 give 3000 * 355 /
        ' 1.732 ≈ 614900. r2 is reused later for the bar square side.
        r2 = (A - 2 * CompositeSection.Section.Bf * CompositeSection.Section.Tf) * fyd_star / Sqrt(3)


        'end Interaction
        If Math.Abs(VzEd) <= 0.5 * r2 Then
            ' Up to half the shear resistance, the steel outside the flanges keeps its full
            ' strength.
            etaSh = 0
        ElseIf Math.Abs(VzEd) <= r2 Then
            ' Between half and the full resistance, the reduction grows quadratically. With r2 =
            ' 200 and |VzEd| = 150: 2 * 150 / 200 - 1 = 0.5, so etaSh = 0.25 and that steel works
            ' at 75 % of fyd_star.
            etaSh = ((2 * Math.Abs(VzEd) / r2 - 1) ^ 2)
        Else
            ' Beyond the shear resistance, the steel outside the flanges contributes nothing
            ' axially or in bending, since every use multiplies it by (1 - etaSh) = 0.
            etaSh = 1
        End If


        ' NplRd uses the same etaSh, so its total matches the d2 sums below, which also scale the
        ' non-flange steel by (1 - etaSh).
        NplRd = CompositeSection.NplRd(MyMember, GammaM, etaSh, 1, 0)


        ' NEd is non-negative at this point, so this fires when the axial force reaches the full
        ' plastic resistance. No bending capacity remains, and both outputs are reported as 0.
        If Math.Abs(NEd) >= NplRd Then
            zANP = 0
            MNVRd = 0
            Exit Sub
        End If


        ' Each bar is replaced by a square of equal area, r1^2 = PI * D^2 / 4. For D = 20, r1 =
        ' 1.7725 * 20 / 2 ≈ 17.72 and r1^2 ≈ 314.2. An axis crossing a bar is handled on this
        ' square, so the bar force varies linearly with depth across it.
        r1 = Sqrt(PI) * CompositeSection.TrueLongDiameter / 2.0

        ' With the axis above the first bar layer nothing is in tension, so the tensile sum starts
        ' empty.
        d3 = 0

        'If all the concrete part is in compression:
        d2 = NplRd - CompositeSection.Trueb * (CompositeSection.z(0) - r1 / 2) * fcd

        ' d2 is the axial force with the axis at the top edge of the first layer's square: NplRd
        ' less the uncompressed concrete strip above it. A larger NEd means a thinner uncompressed
        ' strip, so the axis lies higher, in plain concrete.
        If NEd >= d2 - d3 Then
            ' Only plain concrete lies above the axis here, so each unit of depth removes Trueb *
            ' fcd. With NplRd = 5000, NEd = 4000 and Trueb * fcd = 10 per unit depth, zANP = 1000
            ' / 10 = 100.
            zANP = (NplRd - NEd) / (CompositeSection.Trueb * fcd)
            ' Moment about mid-depth Trueh / 2 of the compressed concrete block from zANP to
            ' Trueh: force Trueb*(Trueh - zANP)*fcd at arm zANP / 2. The steel section gets no
            ' term because it is fully compressed and symmetric about Trueh / 2, so its moment
            ' there is zero.
            MNVRd = CompositeSection.Trueb * zANP * fcd * (CompositeSection.Trueh - zANP) / 2
            ' Every bar is compressed in this case. Each layer adds its extra stress over concrete
            ' times its arm z - Trueh/2, so layers below mid-depth raise the moment and layers
            ' above lower it.
            For T = 1 To CompositeSection.nbLayers
                MNVRd += CompositeSection.Nz(T - 1) * (PI * CompositeSection.TrueLongDiameter ^ 2 / 4) * (CompositeSection.z(T - 1) - CompositeSection.Trueh / 2) * (fsd_star - fcd)
            Next
            Exit Sub
        End If
        'Find the layer on which the neutral axis is

        'case 1: Neutral axis in the concrete part

        For i = 1 To CompositeSection.nbLayers

            ' Recomputed every iteration, but always the same side length as before.
            r1 = Sqrt(PI) * CompositeSection.TrueLongDiameter / 2.0
            ' z holds the layer centre, so d1 is the top edge of the layer's square, half a side
            ' above the centre.
            d1 = CompositeSection.z(i - 1) - r1 / 2

            ' This first pass only treats layers whose square starts above the top of the steel,
            ' where the axis can cross only concrete and bars. Deeper layers are left to the
            ' flange, web and lower passes.
            If d1 < (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 Then

                C1 = 0
                C2 = 0

                ' With the axis at d1, layer i and every later layer are compressed, and every
                ' earlier layer is in tension.
                For j = 1 To CompositeSection.nbLayers
                    If j < i Then
                        C2 += CompositeSection.Nz(j - 1) * PI * CompositeSection.TrueLongDiameter ^ 2 / 4
                    Else
                        C1 += CompositeSection.Nz(j - 1) * PI * CompositeSection.TrueLongDiameter ^ 2 / 4
                    End If
                Next

                'Steel: full in compression, Concrete : fcd

                'Components in compression => d2
                d2 = C1 * fsd_star
                'Components in tension => d3
                d3 = C2 * fsd_star

                'reinforcement
                'Steel: full in compression
                'Concrete : fcd
                d2 = d2 + 2 * CompositeSection.Section.Bf * CompositeSection.Section.Tf * fyd_star + (A - 2 * CompositeSection.Section.Bf * CompositeSection.Section.Tf) * (1 - etaSh) * fyd_star

                'Concrete part in compression => d2
                'Concrete part in tension => d3
                'Cc1 is the area of the concrete part in compression
                Cc1 = CompositeSection.Trueb * (CompositeSection.Trueh - d1) - A
                ' Cc1 still includes the bar area below d1, which was already counted at fsd_star
                ' through C1, so that area is removed before applying fcd.
                d2 += (Cc1 - C1) * fcd

                'test 1 : between d1 and end 1
                'If the neutral axis of the composite section is between d1 and end 1

                If NEd >= d2 - d3 Then
                    ' Test 1: NEd reaches the force at d1, so the axis lies above d1, in plain
                    ' concrete. Depth there trades against Trueb * fcd alone.
                    zANP = d1 - (NEd + d3 - d2) / (CompositeSection.Trueb * fcd)
                    'test 2: If the layer is not cut by the neutral axis but if the neutral axis is under it
                ElseIf d1 + r1 > (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 Then

                    'Steel => no transfert
                    'Caculation only for concrete part
                    d2 = d2 - CompositeSection.Nz(i - 1) * r1 * ((CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 - d1) * fsd_star
                    ' Test 2, the layer straddles the top of the steel. The trial axis moves to
                    ' the steel top, so the part of the square between d1 and the steel top
                    ' switches from compression to tension. Its force therefore leaves d2 and
                    ' joins d3.
                    d3 = d3 + CompositeSection.Nz(i - 1) * r1 * ((CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 - d1) * fsd_star

                    ' The concrete beside the bars in the same strip (width Trueb less the bars'
                    ' width Nz*r1) stops being compressed. Concrete in tension is ignored, so d3
                    ' gains nothing.
                    d2 = d2 - ((CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 - d1) * (CompositeSection.Trueb - CompositeSection.Nz(i - 1) * r1) * fcd

                    If NEd >= d2 - d3 Then
                        ' Axis between d1 and the steel top. Per unit depth, concrete of width
                        ' Trueb - Nz*r1 loses fcd, while bar width Nz*r1 goes from +fsd_star to
                        ' -fsd_star; that change is the 2*Nz*r1*fsd_star term.
                        zANP = (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 - (NEd + d3 - d2) / ((CompositeSection.Trueb - CompositeSection.Nz(i - 1) * r1) * fcd + 2 * CompositeSection.Nz(i - 1) * r1 * fsd_star)
                    End If
                Else
                    ' test 3

                    d2 = d2 - CompositeSection.Nz(i - 1) * (r1 ^ 2) * fsd_star
                    ' Test 3, the layer lies wholly above the steel. The trial axis moves to its
                    ' bottom edge d1 + r1, and the whole square area Nz*r1^2 turns from
                    ' compression to tension.
                    d3 = d3 + CompositeSection.Nz(i - 1) * (r1 ^ 2) * fsd_star

                    ' The concrete left in the band of height r1 across the layer, outside the
                    ' bars, is no longer compressed.
                    d2 = d2 - (r1 * (CompositeSection.Trueb - CompositeSection.Nz(i - 1) * r1)) * fcd

                    If NEd >= d2 - d3 Then
                        ' Axis inside the layer band, solved with the same slope as in test 2.
                        zANP = d1 + r1 - (NEd + d3 - d2) / ((CompositeSection.Trueb - CompositeSection.Nz(i - 1) * r1) * fcd + 2 * CompositeSection.Nz(i - 1) * r1 * fsd_star)

                    ElseIf CompositeSection.z(i) - Sqrt(PI) * CompositeSection.TrueLongDiameter / 4 >= (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 Then
                        'test 4
                        d2 = d2 - ((CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 - (d1 + r1)) * CompositeSection.Trueb * fcd

                        ' Test 4: the next layer's top edge (its centre z(i) less Sqrt(PI)*D/4,
                        ' half a square side) lies at or below the steel top. d2 now holds the
                        ' force with the axis at the steel top, and only plain concrete lies
                        ' between this layer's bottom and that depth.
                        If NEd >= d2 - d3 Then
                            ' Axis in plain concrete between the layer bottom and the steel top.
                            zANP = (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 - (NEd + d3 - d2) / (CompositeSection.Trueb * fcd)
                        End If

                    End If
                End If


                ' A positive zANP means one of the tests placed the axis. Otherwise the next layer
                ' is tried, with d2 and d3 rebuilt from scratch through C1 and C2.
                If zANP > 0 Then

                    ' The axis is above the steel top, so the whole steel is compressed and adds
                    ' no moment about mid-depth by symmetry. Only the concrete block and the bars
                    ' appear.
                    MNVRd = CompositeSection.Trueb * zANP * fcd * (CompositeSection.Trueh - zANP) / 2

                    For T = 1 To CompositeSection.nbLayers
                        ' Same value as r1: the side of the equal-area square.
                        r2 = 0.5 * Sqrt(PI) * CompositeSection.TrueLongDiameter
                        ' A layer whose square is crossed by the axis is split. The part from zANP
                        ' down to z + r2/2 is compressed, the part from z - r2/2 down to zANP is
                        ' in tension, and each acts at its own mid-height.
                        If Abs(zANP - CompositeSection.z(T - 1)) < r2 / 2 Then
                            ' Compressed part: width Nz*r2, height z + r2/2 - zANP, arm from its
                            ' centre (z + r2/2 + zANP)/2 to mid-depth. The stress is net of the
                            ' concrete already counted there.
                            MNVRd += CompositeSection.Nz(T - 1) * r2 * (CompositeSection.z(T - 1) + r2 / 2 - zANP) * (((CompositeSection.z(T - 1) + r2 / 2 + zANP) / 2) - CompositeSection.Trueh / 2) * (fsd_star - fcd)
                            ' Tension part above the axis at full fsd_star, since the concrete
                            ' around it carries nothing.
                            MNVRd -= CompositeSection.Nz(T - 1) * r2 * (zANP - (CompositeSection.z(T - 1) - r2 / 2)) * (((CompositeSection.z(T - 1) - r2 / 2 + zANP) / 2) - CompositeSection.Trueh / 2) * fsd_star
                        ElseIf CompositeSection.z(T - 1) > zANP Then
                            ' A layer wholly below the axis is compressed. The concrete block has
                            ' already counted fcd over its area.
                            MNVRd += CompositeSection.Nz(T - 1) * (PI * CompositeSection.TrueLongDiameter ^ 2 / 4) * (CompositeSection.z(T - 1) - CompositeSection.Trueh / 2) * (fsd_star - fcd)
                        Else
                            ' A layer wholly above the axis is in tension, and there is no
                            ' concrete stress to remove there.
                            MNVRd -= CompositeSection.Nz(T - 1) * (PI * CompositeSection.TrueLongDiameter ^ 2 / 4) * (CompositeSection.z(T - 1) - CompositeSection.Trueh / 2) * fsd_star
                        End If

                    Next

                    Exit Sub
                End If

            End If
        Next
        'Case 2: The neutral axis is in the flanges
        IsNeutralAxisInTheFlanges = False

        'Case 2-a: The Neutral Axis is in top Flange
        For i = 1 To CompositeSection.nbLayers

            r1 = Sqrt(PI) * CompositeSection.TrueLongDiameter / 2
            d1 = CompositeSection.z(i - 1) - r1 / 2

            ' Second pass: layers whose square overlaps the top flange band, from the steel top
            ' (Trueh - Ht)/2 down to that plus Tf.
            If d1 + r1 > (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 And d1 < (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 + CompositeSection.Section.Tf Then
                C1 = 0
                C2 = 0
                For j = 1 To CompositeSection.nbLayers
                    If j < i Then
                        C2 += CompositeSection.Nz(j - 1) * PI * CompositeSection.TrueLongDiameter ^ 2 / 4
                    Else
                        C1 += CompositeSection.Nz(j - 1) * PI * CompositeSection.TrueLongDiameter ^ 2 / 4
                    End If
                Next
                'Steel: full in compression, Concrete : fcd

                'Components in compression => d2
                d2 = C1 * fsd_star

                'Components in tension => d3
                d3 = C2 * fsd_star


                ' The layer meets the flange in one of two ways. Either its top edge is above the
                ' steel (whole steel still compressed at d1), or it lies inside the flange (flange
                ' split at d1).
                If d1 < (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 Then
                    'reinforcement
                    'Steel: full in compression
                    'Concrete : fcd
                    d2 = d2 + 2 * CompositeSection.Section.Bf * CompositeSection.Section.Tf * fyd_star + (A - 2 * CompositeSection.Section.Bf * CompositeSection.Section.Tf) * (1 - etaSh) * fyd_star

                    'Concrete part in compression => d2
                    'Concrete part in tension => d3
                    'Cc1 is the area of the concrete part in compression
                    Cc1 = CompositeSection.Trueb * (CompositeSection.Trueh - d1) - A

                    ' Concrete below d1, less the bars already counted at fsd_star.
                    d2 += (Cc1 - C1) * fcd

                Else 'd1>=(CompositeSection.Trueh-CompositeSection.Section.Ht)/2
                    'reinforcement
                    'Steel: full in compression
                    'Concrete : fcd
                    d2 = d2 + CompositeSection.Section.Bf * (2 * CompositeSection.Section.Tf + (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 - d1) * fyd_star + (A - 2 * CompositeSection.Section.Bf * CompositeSection.Section.Tf) * (1 - etaSh) * fyd_star

                    'Concrete part in compression => d2
                    'Concrete part in tension => d3
                    'Cc1 is the area of the concrete part in compression
                    d3 += CompositeSection.Section.Bf * (d1 - (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2) * fyd_star
                    ' The flange part above d1 is in tension, so only A less that part is removed
                    ' from the gross concrete below d1.
                    Cc1 = CompositeSection.Trueb * (CompositeSection.Trueh - d1) - (A - CompositeSection.Section.Bf * (d1 - (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2))
                    ' Bars from this layer down were counted at fsd_star, so their area leaves the
                    ' concrete term.
                    d2 += (Cc1 - C1) * fcd
                End If


                'test 1

                If NEd >= d2 - d3 And d1 >= (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 Then
                    'If the neutral axis of the composite section is between d1 and end 1
                    zANP = d1 - (NEd + d3 - d2) / (((CompositeSection.Trueb - CompositeSection.Section.Bf) * fcd) + (2 * CompositeSection.Section.Bf * fyd_star))
                ElseIf NEd < d2 - d3 Then

                    ' If the layer is not cut by the neutral axis
                    If d1 + r1 <= (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 + CompositeSection.Section.Tf Then
                        'Test 2

                        d2 = d2 - CompositeSection.Nz(i - 1) * (r1 ^ 2) * fsd_star
                        ' Test 2, the layer ends inside the flange. The trial axis moves to the
                        ' layer's bottom edge d1 + r1, and the whole square switches to tension.
                        d3 = d3 + CompositeSection.Nz(i - 1) * (r1 ^ 2) * fsd_star

                        ' If the square starts above the steel, only the flange piece from the
                        ' steel top to d1 + r1 switches. Otherwise the whole band of height r1 is
                        ' flange.
                        If d1 < (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 Then
                            d2 = d2 - (d1 + r1 - (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2) * CompositeSection.Section.Bf * fyd_star
                            d3 = d3 + (d1 + r1 - (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2) * CompositeSection.Section.Bf * fyd_star

                            ' Concrete lost in the band: the band width less the bars, minus the
                            ' flange piece already counted as steel.
                            d2 = d2 - (r1 * (CompositeSection.Trueb - CompositeSection.Nz(i - 1) * r1) - (d1 + r1 - (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2) * CompositeSection.Section.Bf) * fcd
                        Else

                            'Concrete part Above the section
                            d2 = d2 - (r1 * CompositeSection.Section.Bf) * fyd_star
                            ' The layer lies within the flange thickness, so a flange band of
                            ' width Bf and height r1 switches to tension.
                            d3 = d3 + (r1 * CompositeSection.Section.Bf) * fyd_star

                            ' Concrete beside both the bars and the flange in that band.
                            d2 = d2 - (r1 * (CompositeSection.Trueb - CompositeSection.Nz(i - 1) * r1 - CompositeSection.Section.Bf)) * fcd
                        End If

                        ' Axis inside the layer band within the flange. Per unit depth, concrete,
                        ' bars and flange all change, giving the three terms of the slope.
                        If NEd >= d2 - d3 Then
                            'TEST 3

                            zANP = d1 + r1 - (NEd + d3 - d2) / ((CompositeSection.Trueb - CompositeSection.Nz(i - 1) * r1 - CompositeSection.Section.Bf) * fcd + 2 * CompositeSection.Nz(i - 1) * r1 * fsd_star + (2 * CompositeSection.Section.Bf * fyd_star))
                        ElseIf CompositeSection.z(i) - Sqrt(PI) * CompositeSection.TrueLongDiameter / 4 > (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 + CompositeSection.Section.Tf Then

                            'Test 5
                            d2 = d2 - ((CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 + CompositeSection.Section.Tf - (d1 + r1)) * CompositeSection.Section.Bf * fyd_star
                            ' Test 5: the next layer's top lies below the flange bottom. The trial
                            ' axis moves to the flange bottom, so the flange strip between this
                            ' layer's bottom and the flange bottom switches to tension.
                            d3 = d3 + ((CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 + CompositeSection.Section.Tf - (d1 + r1)) * CompositeSection.Section.Bf * fyd_star

                            ' The concrete beside the flange in that strip is removed from
                            ' compression.
                            d2 = d2 - ((CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 + CompositeSection.Section.Tf - (d1 + r1)) * (CompositeSection.bc - CompositeSection.Section.Bf) * fcd
                            If NEd >= d2 - d3 Then
                                ' Axis between the layer bottom and the flange bottom. Concrete of
                                ' width Trueb - Bf counts at fcd and the flange at 2 * fyd_star.
                                zANP = (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 + CompositeSection.Section.Tf - (NEd + d3 - d2) / (((CompositeSection.Trueb - CompositeSection.Section.Bf) * fcd) + (2 * CompositeSection.Section.Bf * fyd_star))
                            End If
                        End If

                    Else
                        'Test 4

                        'Steel: no tranfer
                        ' evaluate d2 and d3 for concrete part only
                        d2 -= ((CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 + CompositeSection.Section.Tf - d1) * CompositeSection.Section.Bf * fyd_star
                        ' Together with the line above, the flange strip from d1 to the flange
                        ' bottom moves from compression to tension. The layer crosses the flange
                        ' bottom, and the trial axis is placed there.
                        d3 += ((CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 + CompositeSection.Section.Tf - d1) * CompositeSection.Section.Bf * fyd_star

                        ' The layer's part between d1 and the flange bottom switches as well.
                        d2 = d2 - (CompositeSection.Nz(i - 1) * r1 * ((CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 + CompositeSection.Section.Tf - d1)) * fsd_star
                        d3 = d3 + (CompositeSection.Nz(i - 1) * r1 * ((CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 + CompositeSection.Section.Tf - d1)) * fsd_star
                        ' The remaining concrete in that strip leaves compression.
                        d2 = d2 - ((CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 + CompositeSection.Section.Tf - d1) * (CompositeSection.Trueb - CompositeSection.Nz(i - 1) * r1 - CompositeSection.Section.Bf) * fcd
                        If NEd >= d2 - d3 Then
                            ' Axis within the part of the layer that overlaps the flange. The
                            ' slope combines concrete, bars and flange.
                            zANP = (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 + CompositeSection.Section.Tf - (NEd + d3 - d2) / ((CompositeSection.Trueb - CompositeSection.Nz(i - 1) * r1 - CompositeSection.Section.Bf) * fcd + 2 * CompositeSection.Nz(i - 1) * r1 * fsd_star + (2 * CompositeSection.Section.Bf * fyd_star))
                        End If
                    End If
                End If
                If zANP > 0 Then

                    IsNeutralAxisInTheFlanges = True
                    ' The flange strip from the steel top to zANP (height h) is in tension instead
                    ' of compression. That switch is worth 2*fyd_star over the strip; with its arm
                    ' to mid-depth it simplifies to Bf*h*fyd_star*((Trueh+Ht)/2 - zANP). The rest
                    ' of the steel is compressed and symmetric, so it adds no moment.
                    MNVRd = CompositeSection.Section.Bf * (zANP - (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2) * fyd_star * ((CompositeSection.Trueh / 2) + (CompositeSection.Section.Ht / 2) - zANP)
                    ' Concrete block below zANP across the full width, steel area included.
                    MNVRd += CompositeSection.Trueb * zANP * fcd * (CompositeSection.Trueh - zANP) / 2
                    ' Takes out the concrete stress the block gave to steel area below zANP. The
                    ' whole steel outline is symmetric about Trueh/2, so that moment equals minus
                    ' the flange strip's: Bf*h*fcd*(Trueh/4 + Ht/4 - zANP/2).
                    MNVRd -= CompositeSection.Section.Bf * (zANP - (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2) * fcd * (CompositeSection.Trueh / 4 + CompositeSection.Section.Ht / 4 - zANP / 2)

                    For T = 1 To CompositeSection.nbLayers
                        r2 = 0.5 * Sqrt(PI) * CompositeSection.TrueLongDiameter
                        If Abs(zANP - CompositeSection.z(T - 1)) < r2 / 2 Then
                            MNVRd += CompositeSection.Nz(T - 1) * r2 * (CompositeSection.z(T - 1) + r2 / 2 - zANP) * (((CompositeSection.z(T - 1) + r2 / 2 + zANP) / 2) - CompositeSection.Trueh / 2) * (fsd_star - fcd)
                            MNVRd -= CompositeSection.Nz(T - 1) * r2 * (zANP - (CompositeSection.z(T - 1) - r2 / 2)) * (((CompositeSection.z(T - 1) - r2 / 2 + zANP) / 2) - CompositeSection.Trueh / 2) * fsd_star
                        ElseIf CompositeSection.z(T - 1) > zANP Then
                            MNVRd += CompositeSection.Nz(T - 1) * (PI * CompositeSection.TrueLongDiameter ^ 2 / 4) * (CompositeSection.z(T - 1) - CompositeSection.Trueh / 2) * (fsd_star - fcd)
                        Else
                            MNVRd -= CompositeSection.Nz(T - 1) * (PI * CompositeSection.TrueLongDiameter ^ 2 / 4) * (CompositeSection.z(T - 1) - CompositeSection.Trueh / 2) * fsd_star
                        End If
                    Next
                    Exit Sub
                End If
            End If
        Next


        'The NA is located in the top Flange

        If Not IsNeutralAxisInTheFlanges Then

            ' The axis is in the top flange with no layer crossing it. The trial axis sits at the
            ' flange bottom: the top flange is in tension, while the bottom flange and the reduced
            ' non-flange steel are compressed.
            d3 = CompositeSection.Section.Bf * CompositeSection.Section.Tf * fyd_star
            d2 = CompositeSection.Section.Bf * CompositeSection.Section.Tf * fyd_star + (A - 2 * CompositeSection.Section.Bf * CompositeSection.Section.Tf) * (1 - etaSh) * fyd_star
            ' Concrete below the flange bottom, less the steel below it (A without the top
            ' flange).
            d2 += (CompositeSection.Trueb * ((CompositeSection.Trueh / 2) + (CompositeSection.Section.Ht / 2) - CompositeSection.Section.Tf) - (A - (CompositeSection.Section.Bf * CompositeSection.Section.Tf))) * fcd

            For C = 1 To CompositeSection.nbLayers

                r1 = (Sqrt(PI) * CompositeSection.TrueLongDiameter / 2)

                ' Each layer is classified against the flange bottom. A layer wholly below adds
                ' fsd_star - fcd, one wholly above adds tension, and a crossing layer is split at
                ' that depth.
                If CompositeSection.z(C - 1) - r1 / 2 > (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 + CompositeSection.Section.Tf Then
                    'test 2

                    d2 = d2 + CompositeSection.Nz(C - 1) * (r1 ^ 2) * (fsd_star - fcd)
                ElseIf CompositeSection.z(C - 1) + r1 / 2 < (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 + CompositeSection.Section.Tf Then
                    'test 3

                    d3 = d3 + CompositeSection.Nz(C - 1) * (r1 ^ 2) * fsd_star
                Else
                    ' Here the layer is cut by the NA
                    'test 1

                    d2 = d2 + CompositeSection.Nz(C - 1) * r1 * (CompositeSection.z(C - 1) + r1 / 2 - (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf) * (fsd_star - fcd)

                    ' Upper part of the crossing layer, above the trial axis, in tension.
                    d3 = d3 + CompositeSection.Nz(C - 1) * r1 * ((CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 + CompositeSection.Section.Tf - (CompositeSection.z(C - 1) - r1 / 2)) * fsd_star

                End If
            Next

            ' NEd reaches the force at the flange bottom, so the axis lies inside the flange.
            ' Since no bar crosses it there, the slope is (Trueb - Bf)*fcd + 2*Bf*fyd_star.
            If NEd >= d2 - d3 Then
                zANP = (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 + CompositeSection.Section.Tf - (NEd + d3 - d2) / (((CompositeSection.Trueb - CompositeSection.Section.Bf) * fcd) + (2 * CompositeSection.Section.Bf * fyd_star))


                ' Same moment build as in the flange pass: the flange strip above zANP is in
                ' tension, then the concrete block, then the concrete removed over steel below
                ' zANP.
                MNVRd = CompositeSection.Section.Bf * (zANP - (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2) * fyd_star * ((CompositeSection.Trueh / 2) + (CompositeSection.Section.Ht / 2) - zANP)
                MNVRd += CompositeSection.Trueb * zANP * fcd * (CompositeSection.Trueh - zANP) / 2
                MNVRd -= CompositeSection.Section.Bf * (zANP - (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2) * fcd * (CompositeSection.Trueh / 4 + CompositeSection.Section.Ht / 4 - zANP / 2)


                For T = 1 To CompositeSection.nbLayers
                    r2 = 0.5 * Sqrt(PI) * CompositeSection.TrueLongDiameter
                    If Abs(zANP - CompositeSection.z(T - 1)) < r2 / 2 Then
                        MNVRd += CompositeSection.Nz(T - 1) * r2 * (CompositeSection.z(T - 1) + r2 / 2 - zANP) * (((CompositeSection.z(T - 1) + r2 / 2 + zANP) / 2) - CompositeSection.Trueh / 2) * (fsd_star - fcd)
                        MNVRd -= CompositeSection.Nz(T - 1) * r2 * (zANP - (CompositeSection.z(T - 1) - r2 / 2)) * (((CompositeSection.z(T - 1) - r2 / 2 + zANP) / 2) - CompositeSection.Trueh / 2) * fsd_star
                    ElseIf CompositeSection.z(T - 1) > zANP Then
                        MNVRd += CompositeSection.Nz(T - 1) * (PI * CompositeSection.TrueLongDiameter ^ 2 / 4) * (CompositeSection.z(T - 1) - CompositeSection.Trueh / 2) * (fsd_star - fcd)
                    Else
                        MNVRd -= CompositeSection.Nz(T - 1) * (PI * CompositeSection.TrueLongDiameter ^ 2 / 4) * (CompositeSection.z(T - 1) - CompositeSection.Trueh / 2) * fsd_star
                    End If
                Next

                Exit Sub
            End If

        End If

        'Case 3 : Neutral axis in the top Fillet
        d3 = CompositeSection.Section.Bf * CompositeSection.Section.Tf * fyd_star
        ' Case 3, trial axis at the bottom of the top fillet, z1 = steel top + Tf + Rc. The top
        ' flange is in tension and the bottom flange compressed, and the Rc^2 term with the
        ' constant as given is split equally between the two sums.
        d2 = CompositeSection.Section.Bf * CompositeSection.Section.Tf * fyd_star
        d3 += 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 * (1 - etaSh) * fyd_star
        d2 += 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 * (1 - etaSh) * fyd_star
        ' The web strip of height Rc beside the top fillet lies above z1 and is in tension.
        d3 += CompositeSection.Section.Rc * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star
        ' The web from z1 down to the bottom flange, length Ht - 2*Tf - Rc, is compressed.
        d2 += (CompositeSection.Section.Ht - 2 * CompositeSection.Section.Tf - CompositeSection.Section.Rc) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star
        ' Concrete below z1 across the full width, less the steel area below z1.
        d2 += (CompositeSection.Trueb * ((CompositeSection.Trueh / 2) + (CompositeSection.Section.Ht / 2) - CompositeSection.Section.Tf - CompositeSection.Section.Rc) - (A - (CompositeSection.Section.Bf * CompositeSection.Section.Tf) - (0.42920367320510344 * CompositeSection.Section.Rc ^ 2) - (CompositeSection.Section.Tw * CompositeSection.Section.Rc))) * fcd

        ' Bars are classified against z1: wholly below, wholly above, or split.
        For C = 1 To CompositeSection.nbLayers
            r1 = (Sqrt(PI) * CompositeSection.TrueLongDiameter / 2)

            If CompositeSection.z(C - 1) - r1 / 2 > (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 + CompositeSection.Section.Tf + CompositeSection.Section.Rc Then
                'test 2

                d2 += CompositeSection.Nz(C - 1) * (r1 ^ 2) * (fsd_star - fcd)

            ElseIf CompositeSection.z(C - 1) + r1 / 2 < (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 + CompositeSection.Section.Tf + CompositeSection.Section.Rc Then
                'test 3
                d3 += CompositeSection.Nz(C - 1) * (r1 ^ 2) * fsd_star
            Else
                'test 1 : the layer is cut by the NA
                d2 += CompositeSection.Nz(C - 1) * r1 * (CompositeSection.z(C - 1) + r1 / 2 - (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf - CompositeSection.Section.Rc) * (fsd_star - fcd)
                d3 += CompositeSection.Nz(C - 1) * r1 * ((CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 + CompositeSection.Section.Tf + CompositeSection.Section.Rc - (CompositeSection.z(C - 1) - r1 / 2)) * fsd_star
            End If

        Next

        ' NEd reaches the force at the fillet bottom, so the axis is at or above it. The flange
        ' checks have failed, so it lies within the fillet, where the curved outline makes the
        ' force nonlinear; the code interpolates there instead of solving.
        If NEd >= d2 - d3 Then
            'Interpolation between the beginning and the end of the top Fillet
            z1 = (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 + CompositeSection.Section.Tf + CompositeSection.Section.Rc
            ' N1 is the axial force with the axis at the fillet bottom.
            N1 = d2 - d3

            M1 = 0
            ' Flanges: the top in tension and the bottom compressed, each at arm (Ht - Tf)/2 from
            ' mid-depth, together Bf*Tf*(Ht - Tf)*fyd_star.
            M1 += CompositeSection.Section.Bf * CompositeSection.Section.Tf * (CompositeSection.Section.Ht - CompositeSection.Section.Tf) * fyd_star
            ' Web between the flanges, clear height hw = Ht - 2*Tf, with the axis offset e =
            ' Trueh/2 - z1 from mid-depth. Its plastic moment is Tw*(hw^2/4 - e^2) at the reduced
            ' stress; hw = 400 and e = 150 give 40000 - 22500 = 17500 times Tw.
            M1 += (((CompositeSection.Section.Ht - 2 * CompositeSection.Section.Tf) ^ 2) / 4 - (CompositeSection.Trueh / 2 - z1) ^ 2) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star
            ' Fillet steel term, with the constants as given.
            M1 += 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 * (CompositeSection.Section.Ht - 2 * CompositeSection.Section.Tf - 0.446736 * CompositeSection.Section.Rc) * (1 - etaSh) * fyd_star
            ' Concrete block below z1 at full width, force (Trueh - z1)*Trueb*fcd at arm z1/2.
            M1 += (CompositeSection.Trueh - z1) * CompositeSection.Trueb * fcd * z1 / 2
            ' Removes the concrete stress the block gave to the bottom flange, at arm Ht/2 - Tf/2.
            M1 -= CompositeSection.Section.Bf * CompositeSection.Section.Tf * (CompositeSection.Section.Ht / 2 - CompositeSection.Section.Tf / 2) * fcd
            ' The same removal for the fillet term and for a web strip of height Rc, with the
            ' constants as given.
            M1 -= 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 * (CompositeSection.Section.Ht / 2 - CompositeSection.Section.Tf - 0.223368 * CompositeSection.Section.Rc) * fcd
            M1 -= CompositeSection.Section.Tw * CompositeSection.Section.Rc * (CompositeSection.Section.Ht / 2 - CompositeSection.Section.Tf - CompositeSection.Section.Rc / 2) * fcd

            ' Bar moments at z1, handled as at the other axis positions.
            For T = 1 To CompositeSection.nbLayers
                r2 = 0.5 * Sqrt(PI) * CompositeSection.TrueLongDiameter
                If Abs(z1 - CompositeSection.z(T - 1)) < r2 / 2 Then
                    M1 += CompositeSection.Nz(T - 1) * r2 * (CompositeSection.z(T - 1) + r2 / 2 - z1) * (((CompositeSection.z(T - 1) + r2 / 2 + z1) / 2) - CompositeSection.Trueh / 2) * (fsd_star - fcd)
                    M1 -= CompositeSection.Nz(T - 1) * r2 * (z1 - (CompositeSection.z(T - 1) - r2 / 2)) * (((CompositeSection.z(T - 1) - r2 / 2 + z1) / 2) - CompositeSection.Trueh / 2) * fsd_star
                ElseIf CompositeSection.z(T - 1) > z1 Then
                    M1 += CompositeSection.Nz(T - 1) * (PI * CompositeSection.TrueLongDiameter ^ 2 / 4) * (CompositeSection.z(T - 1) - CompositeSection.Trueh / 2) * (fsd_star - fcd)
                Else
                    M1 -= CompositeSection.Nz(T - 1) * (PI * CompositeSection.TrueLongDiameter ^ 2 / 4) * (CompositeSection.z(T - 1) - CompositeSection.Trueh / 2) * fsd_star
                End If
            Next

            ' Second interpolation end: the flange bottom, Rc above z1.
            z2 = z1 - CompositeSection.Section.Rc
            d3 = CompositeSection.Section.Bf * CompositeSection.Section.Tf * fyd_star
            d2 = CompositeSection.Section.Bf * CompositeSection.Section.Tf * fyd_star
            ' At z2, the whole fillet term and the whole web are compressed; only the top flange
            ' is in tension.
            d2 += 0.8584073464102069 * CompositeSection.Section.Rc ^ 2 * (1 - etaSh) * fyd_star
            d2 += (CompositeSection.Section.Ht - 2 * CompositeSection.Section.Tf) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star
            ' Concrete below the flange bottom, less the steel below it.
            d2 += (CompositeSection.Trueb * ((CompositeSection.Trueh / 2) + (CompositeSection.Section.Ht / 2) - CompositeSection.Section.Tf) - (A - (CompositeSection.Section.Bf * CompositeSection.Section.Tf))) * fcd

            ' Bars are classified again, against z2.
            For C = 1 To CompositeSection.nbLayers
                r1 = (Sqrt(PI) * CompositeSection.TrueLongDiameter / 2)
                If CompositeSection.z(C - 1) - r1 / 2 > z2 Then
                    d2 += CompositeSection.Nz(C - 1) * (r1 ^ 2) * (fsd_star - fcd)
                ElseIf CompositeSection.z(C - 1) + r1 / 2 < z2 Then
                    d3 += CompositeSection.Nz(C - 1) * (r1 ^ 2) * fsd_star
                Else
                    d2 += CompositeSection.Nz(C - 1) * r1 * (CompositeSection.z(C - 1) + r1 / 2 - z2) * (fsd_star - fcd)
                    d3 += CompositeSection.Nz(C - 1) * r1 * (z2 - (CompositeSection.z(C - 1) - r1 / 2)) * fsd_star
                End If
            Next

            ' NEd >= N1 was just checked. Moving the axis up to z2 adds compressed area, so N2
            ' lies above N1.
            N2 = d2 - d3

            M2 = 0
            ' At z2 the web and fillets lie wholly below the axis, compressed and symmetric about
            ' mid-depth, so they add no moment. Only the flanges, the block and the bottom-flange
            ' correction remain.
            M2 += CompositeSection.Section.Bf * CompositeSection.Section.Tf * (CompositeSection.Section.Ht - CompositeSection.Section.Tf) * fyd_star
            M2 += (CompositeSection.Trueh - z2) * CompositeSection.Trueb * fcd * z2 / 2
            M2 -= CompositeSection.Section.Bf * CompositeSection.Section.Tf * (CompositeSection.Section.Ht / 2 - CompositeSection.Section.Tf / 2) * fcd

            For T = 1 To CompositeSection.nbLayers
                r2 = 0.5 * Sqrt(PI) * CompositeSection.TrueLongDiameter
                If Abs(z2 - CompositeSection.z(T - 1)) < r2 / 2 Then
                    M2 += CompositeSection.Nz(T - 1) * r2 * (CompositeSection.z(T - 1) + r2 / 2 - z2) * (((CompositeSection.z(T - 1) + r2 / 2 + z2) / 2) - CompositeSection.Trueh / 2) * (fsd_star - fcd)
                    M2 -= CompositeSection.Nz(T - 1) * r2 * (z2 - (CompositeSection.z(T - 1) - r2 / 2)) * (((CompositeSection.z(T - 1) - r2 / 2 + z2) / 2) - CompositeSection.Trueh / 2) * fsd_star
                ElseIf CompositeSection.z(T - 1) > z2 Then
                    M2 += CompositeSection.Nz(T - 1) * (PI * CompositeSection.TrueLongDiameter ^ 2 / 4) * (CompositeSection.z(T - 1) - CompositeSection.Trueh / 2) * (fsd_star - fcd)
                Else
                    M2 -= CompositeSection.Nz(T - 1) * (PI * CompositeSection.TrueLongDiameter ^ 2 / 4) * (CompositeSection.z(T - 1) - CompositeSection.Trueh / 2) * fsd_star
                End If
            Next

            ' Linear interpolation in axial force. N1 = 1000, N2 = 1400, NEd = 1100, z1 = 200 and
            ' z2 = 180 give zANP = 200 + 100 * (-20) / 400 = 195.
            zANP = z1 + (NEd - N1) * (z2 - z1) / (N2 - N1)
            ' The moment uses the same fraction, 0.25 in that example, between M1 and M2.
            MNVRd = M1 + (NEd - N1) * (M2 - M1) / (N2 - N1)
            Exit Sub
        End If

        'the NA is located in the Web
        IsNeutralAxisInTheFlanges = False
        For C = 1 To CompositeSection.nbLayers
            r1 = (Sqrt(PI) * CompositeSection.TrueLongDiameter / 2)
            d1 = CompositeSection.z(C - 1) - r1 / 2

            ' Web pass: layers whose square reaches below the top fillet's bottom and starts above
            ' the bottom fillet's top.
            If d1 + r1 > CompositeSection.Trueh / 2 - CompositeSection.Section.Ht / 2 + CompositeSection.Section.Tf + CompositeSection.Section.Rc And d1 < CompositeSection.Trueh / 2 + CompositeSection.Section.Ht / 2 - CompositeSection.Section.Tf - CompositeSection.Section.Rc Then

                C1 = 0
                C2 = 0
                For j = 1 To CompositeSection.nbLayers
                    If j < C Then
                        C2 += CompositeSection.Nz(j - 1) * PI * CompositeSection.TrueLongDiameter ^ 2 / 4
                    Else
                        C1 += CompositeSection.Nz(j - 1) * PI * CompositeSection.TrueLongDiameter ^ 2 / 4
                    End If
                Next

                'Steel: full in compression, Concrete : fcd
                'Components in compression => d2
                'Components in tension => d3
                d2 = C1 * fsd_star
                d3 = C2 * fsd_star
                ' The layer's top edge always lies above the bottom fillet, so the bottom flange
                ' and half of the fillet term are compressed in every branch.
                d2 += CompositeSection.Section.Bf * CompositeSection.Section.Tf * fyd_star
                d2 += 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 * (1 - etaSh) * fyd_star
                'Concrete part in compression


                Cc1 = CompositeSection.Trueb * (CompositeSection.Trueh - d1)

                ' The branches place d1 above the steel, in the top flange, in the top fillet or
                ' in the web. Each decides which parts of the top flange, top fillet and web lie
                ' above d1 (tension) or below it (compression).
                If d1 < CompositeSection.Trueh / 2 - CompositeSection.Section.Ht / 2 Then
                    'reinforcement
                    d2 += CompositeSection.Section.Bf * CompositeSection.Section.Tf * fyd_star
                    d2 += 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 * (1 - etaSh) * fyd_star
                    ' d1 is above the steel, so the whole steel section is compressed.
                    d2 += (CompositeSection.Section.Ht - 2 * CompositeSection.Section.Tf) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star

                    'Cc1 is the area of the concrete part in compression
                    Cc1 -= A
                ElseIf d1 < CompositeSection.Trueh / 2 - CompositeSection.Section.Ht / 2 + CompositeSection.Section.Tf Then
                    ' The layer is located in the part between the flange and the top of the curve

                    'reinforcement
                    d2 += CompositeSection.Section.Bf * (CompositeSection.Trueh / 2 - CompositeSection.Section.Ht / 2 + CompositeSection.Section.Tf - d1) * fyd_star
                    ' d1 is inside the top flange: the part below d1 is compressed and the part
                    ' above it is in tension.
                    d3 += CompositeSection.Section.Bf * (d1 - (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2) * fyd_star
                    d2 += 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 * (1 - etaSh) * fyd_star
                    d2 += (CompositeSection.Section.Ht - 2 * CompositeSection.Section.Tf) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star
                    ' Concrete below d1 excludes the steel below d1, that is, A less the flange
                    ' part above d1.
                    Cc1 -= A - CompositeSection.Section.Bf * (d1 - (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2)
                ElseIf d1 < CompositeSection.Trueh / 2 - CompositeSection.Section.Ht / 2 + CompositeSection.Section.Tf + CompositeSection.Section.Rc Then
                    ' The layer is located in the curve

                    'reinforcement
                    d3 += CompositeSection.Section.Bf * CompositeSection.Section.Tf * fyd_star
                    ' alpha comes from the height of the fillet bottom above d1, divided by Rc.
                    ' The branch condition keeps this ratio between 0 and 1, so Asin is defined;
                    ' with d1 at the fillet bottom, alpha = 0.
                    alpha = Asin((CompositeSection.Trueh / 2 - CompositeSection.Section.Ht / 2 + CompositeSection.Section.Tf + CompositeSection.Section.Rc - d1) / CompositeSection.Section.Rc)

                    ' With alpha = 0 every term vanishes, so A_Curve = 0 and no fillet steel lies
                    ' below d1.
                    A_Curve = (2 * Sin(alpha) - Sin(alpha) * Cos(alpha) - alpha) * (CompositeSection.Section.Rc ^ 2) / 2

                    ' 2*A_Curve, the two fillet pieces below d1, goes to compression, and the rest
                    ' of the fillet term to tension.
                    d2 += 2 * A_Curve * (1 - etaSh) * fyd_star
                    d3 += (0.42920367320510344 * CompositeSection.Section.Rc ^ 2 - 2 * A_Curve) * (1 - etaSh) * fyd_star
                    ' The web from d1 down to the bottom flange is compressed; the web from the
                    ' top flange down to d1 is in tension.
                    d2 += ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf - d1) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star
                    d3 += (d1 - (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star

                    'Cc1 is the area of the concrete part in compression
                    Cc1 -= CompositeSection.Section.Bf * CompositeSection.Section.Tf
                    ' Concrete below d1 loses the bottom flange, the fillet term, the web below d1
                    ' and the fillet pieces below d1.
                    Cc1 -= 0.42920367320510344 * CompositeSection.Section.Rc ^ 2
                    Cc1 -= ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf - d1) * CompositeSection.Section.Tw
                    Cc1 -= 2 * A_Curve
                Else

                    'reinforcement
                    d3 += CompositeSection.Section.Bf * CompositeSection.Section.Tf * fyd_star
                    ' d1 is in the straight web, so both the top flange and the fillet term of the
                    ' top side are in tension.
                    d3 += 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 * (1 - etaSh) * fyd_star
                    d2 += ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf - d1) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star
                    d3 += (d1 - (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star

                    'Cc1 is the area of the concrete part in compression
                    Cc1 -= CompositeSection.Section.Bf * CompositeSection.Section.Tf
                    Cc1 -= 0.42920367320510344 * CompositeSection.Section.Rc ^ 2
                    Cc1 -= ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf - d1) * CompositeSection.Section.Tw
                End If

                ' Bars from this layer on were counted at fsd_star, so their area leaves the
                ' concrete.
                Cc1 -= C1

                d2 += Cc1 * fcd

                ' The axis is solved above d1 only when d1 lies in the straight web. The slope
                ' there is concrete width Trueb - Tw plus web width at 2 * reduced stress.
                If NEd >= d2 - d3 And d1 > CompositeSection.Trueh / 2 - CompositeSection.Section.Ht / 2 + CompositeSection.Section.Tf + CompositeSection.Section.Rc Then
                    'Case 1 : If the neutral axis of the
                    'composite section is between d1 and end 1

                    zANP = d1 - (NEd + d3 - d2) / ((CompositeSection.Trueb - CompositeSection.Section.Tw) * fcd + 2 * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star)

                ElseIf NEd < d2 - d3 Then
                    'if the layer is not cut by the NP
                    If d1 + r1 <= CompositeSection.Trueh / 2 + CompositeSection.Section.Ht / 2 - CompositeSection.Section.Tf - CompositeSection.Section.Rc Then

                        ' The square ends above the bottom fillet. The trial axis moves to its
                        ' bottom edge d1 + r1, and the whole square switches to tension.
                        d2 -= CompositeSection.Nz(C - 1) * (r1 ^ 2) * fsd_star
                        d3 += CompositeSection.Nz(C - 1) * (r1 ^ 2) * fsd_star

                        ' The branches choose which steel lies in the band from d1 to d1 + r1 and
                        ' switches to tension with it.
                        If d1 < CompositeSection.Trueh / 2 - CompositeSection.Section.Ht / 2 Then
                            'reinforcement
                            d2 -= CompositeSection.Section.Bf * CompositeSection.Section.Tf * fyd_star
                            ' With d1 above the steel, the band holds the whole top flange, the
                            ' fillet term and the web down to d1 + r1.
                            d3 += CompositeSection.Section.Bf * CompositeSection.Section.Tf * fyd_star
                            d2 -= 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 * (1 - etaSh) * fyd_star
                            d3 += 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 * (1 - etaSh) * fyd_star
                            d2 -= (d1 + r1 - (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star
                            d3 += (d1 + r1 - (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star

                            'Cc1 is the area of the concrete part in compression
                            Cc1 = CompositeSection.Trueb * r1
                            ' Concrete in the band: Trueb * r1, less the bars and the steel in it.
                            Cc1 -= CompositeSection.Nz(C - 1) * (r1 ^ 2)
                            Cc1 -= CompositeSection.Section.Bf * CompositeSection.Section.Tf
                            Cc1 -= 0.42920367320510344 * CompositeSection.Section.Rc ^ 2
                            Cc1 -= (d1 + r1 - (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf) * CompositeSection.Section.Tw
                            d2 -= Cc1 * fcd

                        ElseIf d1 < CompositeSection.Trueh / 2 - CompositeSection.Section.Ht / 2 + CompositeSection.Section.Tf Then
                            'flange cuts by the neutral axis
                            'reinforcement
                            d2 -= CompositeSection.Section.Bf * (CompositeSection.Trueh / 2 - CompositeSection.Section.Ht / 2 + CompositeSection.Section.Tf - d1) * fyd_star
                            ' With d1 inside the flange, only the flange part from d1 to the
                            ' flange bottom switches.
                            d3 += CompositeSection.Section.Bf * (CompositeSection.Trueh / 2 - CompositeSection.Section.Ht / 2 + CompositeSection.Section.Tf - d1) * fyd_star
                            d2 -= 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 * (1 - etaSh) * fyd_star
                            d3 += 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 * (1 - etaSh) * fyd_star
                            d2 -= (d1 + r1 - (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star
                            d3 += (d1 + r1 - (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star

                            'Cc1 is the area of the concrete part in compression
                            Cc1 = CompositeSection.Trueb * r1
                            Cc1 -= CompositeSection.Nz(C - 1) * (r1 ^ 2)
                            Cc1 -= CompositeSection.Section.Bf * (CompositeSection.Trueh / 2 - CompositeSection.Section.Ht / 2 + CompositeSection.Section.Tf - d1)
                            Cc1 -= 0.42920367320510344 * CompositeSection.Section.Rc ^ 2
                            Cc1 -= (d1 + r1 - (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf) * CompositeSection.Section.Tw
                            d2 -= Cc1 * fcd

                        ElseIf d1 < CompositeSection.Trueh / 2 - CompositeSection.Section.Ht / 2 + CompositeSection.Section.Tf + CompositeSection.Section.Rc Then
                            'the layer is located in the curve of the I section
                            alpha = Asin((CompositeSection.Trueh / 2 - CompositeSection.Section.Ht / 2 + CompositeSection.Section.Tf + CompositeSection.Section.Rc - d1) / CompositeSection.Section.Rc)
                            A_Curve = (2 * Sin(alpha) - Sin(alpha) * Cos(alpha) - alpha) * (CompositeSection.Section.Rc ^ 2) / 2

                            'reinforcement
                            d2 -= 2 * A_Curve * (1 - etaSh) * fyd_star
                            ' The fillet pieces below d1 are now above the trial axis d1 + r1, so
                            ' they move to tension.
                            d3 += 2 * A_Curve * (1 - etaSh) * fyd_star
                            d2 -= r1 * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star
                            ' Web of height r1 in the band.
                            d3 += r1 * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star

                            'Cc1 is the area of the concrete part in compression
                            Cc1 = CompositeSection.Trueb * r1
                            Cc1 -= CompositeSection.Nz(C - 1) * (r1 ^ 2)
                            Cc1 -= 2 * A_Curve
                            Cc1 -= r1 * CompositeSection.Section.Tw
                            ' The band's concrete leaves compression.
                            d2 -= Cc1 * fcd

                        Else
                            'the layer is located in the web
                            'reinforcement
                            d2 -= r1 * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star
                            ' With d1 in the web, the band holds only the web strip of height r1.
                            d3 += r1 * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star

                            'Cc1 is the area of the concrete part in compression
                            Cc1 = (CompositeSection.Trueb - CompositeSection.Section.Tw - (CompositeSection.Nz(C - 1) * r1)) * r1
                            ' Concrete in the band beside the web and the bars.
                            d2 -= Cc1 * fcd
                        End If

                        If NEd >= d2 - d3 Then
                            ' Axis inside the layer band in the web. The slope is concrete (Trueb
                            ' - Tw - Nz*r1)*fcd, plus the web at 2*Tw*(1-etaSh)*fyd_star, plus the
                            ' bars at 2*Nz*r1*fsd_star.
                            zANP = d1 + r1 - (NEd + d3 - d2) / ((CompositeSection.Trueb - CompositeSection.Section.Tw - CompositeSection.Nz(C - 1) * r1) * fcd + 2 * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star + 2 * CompositeSection.Nz(C - 1) * r1 * fsd_star)
                        ElseIf CompositeSection.z(C) - Sqrt(PI) * CompositeSection.TrueLongDiameter / 4 >= (CompositeSection.Trueh / 2) + (CompositeSection.Section.Ht / 2) - CompositeSection.Section.Tf - CompositeSection.Section.Rc Then
                            'Here the NA is located above the bottom Fillet
                            d2 -= ((CompositeSection.Trueh / 2) + (CompositeSection.Section.Ht / 2) - CompositeSection.Section.Tf - CompositeSection.Section.Rc - (d1 + r1)) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star
                            ' The next layer starts below the bottom fillet's top. The trial axis
                            ' moves down to that depth, and the web strip between this layer's
                            ' bottom and it switches to tension.
                            d3 += ((CompositeSection.Trueh / 2) + (CompositeSection.Section.Ht / 2) - CompositeSection.Section.Tf - CompositeSection.Section.Rc - (d1 + r1)) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star

                            ' Concrete beside the web in that strip leaves compression.
                            d2 = d2 - ((CompositeSection.Trueh / 2) + (CompositeSection.Section.Ht / 2) - CompositeSection.Section.Tf - CompositeSection.Section.Rc - (d1 + r1)) * (CompositeSection.Trueb - CompositeSection.Section.Tw) * fcd

                            If NEd >= d2 - d3 Then
                                ' Axis in the web between the layer bottom and the bottom fillet's
                                ' top, where no bar lies.
                                zANP = (CompositeSection.Trueh / 2) + (CompositeSection.Section.Ht / 2) - CompositeSection.Section.Tf - CompositeSection.Section.Rc - (NEd + d3 - d2) / ((CompositeSection.Trueb - CompositeSection.Section.Tw) * fcd + 2 * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star)
                            End If

                        End If
                    Else
                        ' The layer crosses the bottom fillet's top. The trial axis moves there,
                        ' and the layer part between d1 and that depth switches.
                        d2 -= CompositeSection.Nz(C - 1) * r1 * ((CompositeSection.Trueh / 2) + (CompositeSection.Section.Ht / 2) - CompositeSection.Section.Tf - CompositeSection.Section.Rc - d1) * fsd_star
                        d3 += CompositeSection.Nz(C - 1) * r1 * ((CompositeSection.Trueh / 2) + (CompositeSection.Section.Ht / 2) - CompositeSection.Section.Tf - CompositeSection.Section.Rc - d1) * fsd_star
                        ' The web and the concrete in the same strip switch as well.
                        d2 -= ((CompositeSection.Trueh / 2) + (CompositeSection.Section.Ht / 2) - CompositeSection.Section.Tf - CompositeSection.Section.Rc - d1) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star
                        d3 += ((CompositeSection.Trueh / 2) + (CompositeSection.Section.Ht / 2) - CompositeSection.Section.Tf - CompositeSection.Section.Rc - d1) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star

                        d2 = d2 - ((CompositeSection.Trueh / 2) + (CompositeSection.Section.Ht / 2) - CompositeSection.Section.Tf - CompositeSection.Section.Rc - d1) * (CompositeSection.Trueb - CompositeSection.Section.Tw - (CompositeSection.Nz(C - 1) * r1)) * fcd
                        If NEd >= d2 - d3 Then
                            ' Axis inside that strip, with concrete, web and bar terms in the
                            ' slope.
                            zANP = (CompositeSection.Trueh / 2) + (CompositeSection.Section.Ht / 2) - CompositeSection.Section.Tf - CompositeSection.Section.Rc - (NEd + d3 - d2) / ((CompositeSection.Trueb - CompositeSection.Section.Tw - CompositeSection.Nz(C - 1) * r1) * fcd + 2 * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star + 2 * CompositeSection.Nz(C - 1) * r1 * fsd_star)
                        End If
                    End If

                End If

                If zANP > 0 Then
                    IsNeutralAxisInTheFlanges = True
                    MNVRd = 0
                    ' Flanges: the top in tension and the bottom compressed, as in M1.
                    MNVRd += CompositeSection.Section.Bf * CompositeSection.Section.Tf * (CompositeSection.Section.Ht - CompositeSection.Section.Tf) * fyd_star
                    ' Web plastic moment, with the axis offset Trueh/2 - zANP from mid-depth.
                    MNVRd += (((CompositeSection.Section.Ht - 2 * CompositeSection.Section.Tf) ^ 2) / 4 - (CompositeSection.Trueh / 2 - zANP) ^ 2) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star
                    ' Fillet steel term, with the constants as given.
                    MNVRd += 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 * (CompositeSection.Section.Ht - 2 * CompositeSection.Section.Tf - 0.446736 * CompositeSection.Section.Rc) * (1 - etaSh) * fyd_star
                    ' Concrete between zANP and the bottom flange top, width Trueb - Tw, at the
                    ' arm of its centre to mid-depth.
                    MNVRd += (CompositeSection.Trueh / 2 + CompositeSection.Section.Ht / 2 - CompositeSection.Section.Tf - zANP) * (CompositeSection.Trueb - CompositeSection.Section.Tw) * fcd * ((CompositeSection.Trueh / 2 + CompositeSection.Section.Ht / 2 - CompositeSection.Section.Tf + zANP) / 2 - CompositeSection.Trueh / 2)
                    ' Removes the concrete stress on the fillet term within that zone.
                    MNVRd -= 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 * (CompositeSection.Section.Ht / 2 - CompositeSection.Section.Tf - 0.223368 * CompositeSection.Section.Rc) * fcd
                    ' Concrete strip from the bottom flange top to Trueh across the full width.
                    ' Its height is Trueh/2 - Ht/2 + Tf, and its arm is half that height plus Ht/2
                    ' - Tf.
                    MNVRd += (CompositeSection.Trueh / 2 - CompositeSection.Section.Ht / 2 + CompositeSection.Section.Tf) * CompositeSection.Trueb * fcd * ((CompositeSection.Trueh / 2 - CompositeSection.Section.Ht / 2 + CompositeSection.Section.Tf) / 2 + (CompositeSection.Section.Ht / 2 - CompositeSection.Section.Tf))
                    ' Removes the concrete stress on the bottom flange, which that strip included.
                    MNVRd -= CompositeSection.Section.Tf * CompositeSection.Section.Bf * (CompositeSection.Section.Ht / 2 - CompositeSection.Section.Tf / 2) * fcd

                    For T = 1 To CompositeSection.nbLayers
                        r2 = 0.5 * Sqrt(PI) * CompositeSection.TrueLongDiameter
                        If Abs(zANP - CompositeSection.z(T - 1)) < r2 / 2 Then
                            MNVRd += CompositeSection.Nz(T - 1) * r2 * (CompositeSection.z(T - 1) + r2 / 2 - zANP) * (((CompositeSection.z(T - 1) + r2 / 2 + zANP) / 2) - CompositeSection.Trueh / 2) * (fsd_star - fcd)
                            MNVRd -= CompositeSection.Nz(T - 1) * r2 * (zANP - (CompositeSection.z(T - 1) - r2 / 2)) * (((CompositeSection.z(T - 1) - r2 / 2 + zANP) / 2) - CompositeSection.Trueh / 2) * fsd_star
                        ElseIf CompositeSection.z(T - 1) > zANP Then
                            MNVRd += CompositeSection.Nz(T - 1) * (PI * CompositeSection.TrueLongDiameter ^ 2 / 4) * (CompositeSection.z(T - 1) - CompositeSection.Trueh / 2) * (fsd_star - fcd)
                        Else
                            MNVRd -= CompositeSection.Nz(T - 1) * (PI * CompositeSection.TrueLongDiameter ^ 2 / 4) * (CompositeSection.z(T - 1) - CompositeSection.Trueh / 2) * fsd_star
                        End If
                    Next
                    Exit Sub
                End If
            End If

        Next

        'The NA is located in the web, outside the rebars
        If Not IsNeutralAxisInTheFlanges Then
            ' The axis is in the web with no layer crossing it. The trial axis sits at the top of
            ' the bottom fillet, (Trueh + Ht)/2 - Tf - Rc. The top flange, half the fillet term
            ' and the web above that depth are in tension.
            d3 = CompositeSection.Section.Bf * CompositeSection.Section.Tf * fyd_star
            d3 += 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 * (1 - etaSh) * fyd_star
            d3 += CompositeSection.Section.Tw * (CompositeSection.Section.Ht - 2 * CompositeSection.Section.Tf - CompositeSection.Section.Rc) * (1 - etaSh) * fyd_star
            d2 = CompositeSection.Section.Bf * CompositeSection.Section.Tf * fyd_star
            d2 += 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 * (1 - etaSh) * fyd_star
            ' Below the trial depth, the bottom flange, half the fillet term and the web strip of
            ' height Rc are compressed.
            d2 += CompositeSection.Section.Tw * CompositeSection.Section.Rc * (1 - etaSh) * fyd_star
            ' Concrete below the trial depth across the full width; its height Trueh - (Trueh +
            ' Ht)/2 + Tf + Rc simplifies to the expression shown.
            d2 += CompositeSection.Trueb * (CompositeSection.Trueh / 2 - CompositeSection.Section.Ht / 2 + CompositeSection.Section.Tf + CompositeSection.Section.Rc) * fcd
            ' Less the steel lying within that concrete zone.
            d2 -= (CompositeSection.Section.Bf * CompositeSection.Section.Tf + 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 + CompositeSection.Section.Tw * CompositeSection.Section.Rc) * fcd

            ' Bars are classified against the bottom fillet's top.
            For C = 1 To CompositeSection.nbLayers
                r1 = (Sqrt(PI) * CompositeSection.TrueLongDiameter / 2)
                If CompositeSection.z(C - 1) - r1 / 2 > (CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf - CompositeSection.Section.Rc Then
                    'test 2
                    d2 += CompositeSection.Nz(C - 1) * (r1 ^ 2) * (fsd_star - fcd)

                ElseIf CompositeSection.z(C - 1) + r1 / 2 < (CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf - CompositeSection.Section.Rc Then
                    'test 3
                    d3 += CompositeSection.Nz(C - 1) * (r1 ^ 2) * fsd_star
                Else
                    'test 1 : the layer is cut by the NA
                    d2 += CompositeSection.Nz(C - 1) * r1 * (CompositeSection.z(C - 1) + r1 / 2 - (CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 + CompositeSection.Section.Tf + CompositeSection.Section.Rc) * (fsd_star - fcd)
                    d3 += CompositeSection.Nz(C - 1) * r1 * ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf - CompositeSection.Section.Rc - (CompositeSection.z(C - 1) - r1 / 2)) * fsd_star
                End If
            Next
            ' NEd reaches this force, so the axis is above the bottom fillet, in the straight web.
            If NEd >= d2 - d3 Then

                ' The slope is concrete width Trueb - Tw plus the web at twice the reduced stress.
                zANP = (CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf - CompositeSection.Section.Rc - (NEd + d3 - d2) / ((CompositeSection.Trueb - CompositeSection.Section.Tw) * fcd + 2 * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star)

                ' Same moment build as in the web pass.
                MNVRd = 0
                MNVRd += CompositeSection.Section.Bf * CompositeSection.Section.Tf * (CompositeSection.Section.Ht - CompositeSection.Section.Tf) * fyd_star
                MNVRd += (((CompositeSection.Section.Ht - 2 * CompositeSection.Section.Tf) ^ 2) / 4 - (CompositeSection.Trueh / 2 - zANP) ^ 2) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star
                MNVRd += 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 * (CompositeSection.Section.Ht - 2 * CompositeSection.Section.Tf - 0.446736 * CompositeSection.Section.Rc) * (1 - etaSh) * fyd_star
                MNVRd += (CompositeSection.Trueh / 2 + CompositeSection.Section.Ht / 2 - CompositeSection.Section.Tf - zANP) * (CompositeSection.Trueb - CompositeSection.Section.Tw) * fcd * ((CompositeSection.Trueh / 2 + CompositeSection.Section.Ht / 2 - CompositeSection.Section.Tf + zANP) / 2 - CompositeSection.Trueh / 2)
                MNVRd -= 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 * (CompositeSection.Section.Ht / 2 - CompositeSection.Section.Tf - 0.223368 * CompositeSection.Section.Rc) * fcd
                MNVRd += (CompositeSection.Trueh / 2 - CompositeSection.Section.Ht / 2 + CompositeSection.Section.Tf) * CompositeSection.Trueb * fcd * ((CompositeSection.Trueh / 2 - CompositeSection.Section.Ht / 2 + CompositeSection.Section.Tf) / 2 + (CompositeSection.Section.Ht / 2 - CompositeSection.Section.Tf))
                MNVRd -= CompositeSection.Section.Tf * CompositeSection.Section.Bf * (CompositeSection.Section.Ht / 2 - CompositeSection.Section.Tf / 2) * fcd

                For T = 1 To CompositeSection.nbLayers
                    r2 = 0.5 * Sqrt(PI) * CompositeSection.TrueLongDiameter
                    If Abs(zANP - CompositeSection.z(T - 1)) < r2 / 2 Then
                        MNVRd += CompositeSection.Nz(T - 1) * r2 * (CompositeSection.z(T - 1) + r2 / 2 - zANP) * (((CompositeSection.z(T - 1) + r2 / 2 + zANP) / 2) - CompositeSection.Trueh / 2) * (fsd_star - fcd)
                        MNVRd -= CompositeSection.Nz(T - 1) * r2 * (zANP - (CompositeSection.z(T - 1) - r2 / 2)) * (((CompositeSection.z(T - 1) - r2 / 2 + zANP) / 2) - CompositeSection.Trueh / 2) * fsd_star
                    ElseIf CompositeSection.z(T - 1) > zANP Then
                        MNVRd += CompositeSection.Nz(T - 1) * (PI * CompositeSection.TrueLongDiameter ^ 2 / 4) * (CompositeSection.z(T - 1) - CompositeSection.Trueh / 2) * (fsd_star - fcd)
                    Else
                        MNVRd -= CompositeSection.Nz(T - 1) * (PI * CompositeSection.TrueLongDiameter ^ 2 / 4) * (CompositeSection.z(T - 1) - CompositeSection.Trueh / 2) * fsd_star
                    End If
                Next

                Exit Sub
            End If
        End If

        'Case 4 : Neutral axis in the bottom Fillet
        d3 = CompositeSection.Section.Bf * CompositeSection.Section.Tf * fyd_star
        ' Case 4, trial axis at the bottom flange top. The top flange, the whole fillet term and
        ' the whole web are in tension, and only the bottom flange is compressed.
        d2 = CompositeSection.Section.Bf * CompositeSection.Section.Tf * fyd_star
        d3 += 0.8584073464102069 * CompositeSection.Section.Rc ^ 2 * (1 - etaSh) * fyd_star
        d3 += (CompositeSection.Section.Ht - 2 * CompositeSection.Section.Tf) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star
        ' Concrete below the flange top, less the bottom flange.
        d2 += (CompositeSection.Trueb * ((CompositeSection.Trueh / 2) - (CompositeSection.Section.Ht / 2) + CompositeSection.Section.Tf) - (CompositeSection.Section.Bf * CompositeSection.Section.Tf)) * fcd

        For C = 1 To CompositeSection.nbLayers
            r1 = (Sqrt(PI) * CompositeSection.TrueLongDiameter / 2)

            ' Bars are classified against the bottom flange top.
            If CompositeSection.z(C - 1) - r1 / 2 > (CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf Then
                'test 2

                d2 += CompositeSection.Nz(C - 1) * (r1 ^ 2) * (fsd_star - fcd)
            ElseIf CompositeSection.z(C - 1) + r1 / 2 < (CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf Then
                'test 3
                d3 += CompositeSection.Nz(C - 1) * (r1 ^ 2) * fsd_star
            Else
                'test 1 : the layer is cut by the NA

                d2 += CompositeSection.Nz(C - 1) * r1 * (CompositeSection.z(C - 1) + r1 / 2 - (CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 + CompositeSection.Section.Tf) * (fsd_star - fcd)

                d3 += CompositeSection.Nz(C - 1) * r1 * ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf - (CompositeSection.z(C - 1) - r1 / 2)) * fsd_star
            End If
        Next
        ' NEd reaches this force, so the axis is above the flange top. The web check failed, so it
        ' lies within the bottom fillet, and the code interpolates between the flange top z1 and
        ' the fillet top z2 = z1 - Rc.
        If NEd >= d2 - d3 Then
            'Interpolation between the end and the beginning of the bottom Fillet
            z1 = (CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf
            N1 = d2 - d3

            M1 = 0
            ' At z1 the web and fillets lie wholly above the axis, in tension and symmetric about
            ' mid-depth, so they add no moment. The flanges, the block and the bottom-flange
            ' correction remain.
            M1 += CompositeSection.Section.Bf * CompositeSection.Section.Tf * (CompositeSection.Section.Ht - CompositeSection.Section.Tf) * fyd_star
            M1 += (CompositeSection.Trueh - z1) * CompositeSection.Trueb * fcd * z1 / 2
            M1 -= CompositeSection.Section.Bf * CompositeSection.Section.Tf * (CompositeSection.Section.Ht - CompositeSection.Section.Tf) / 2 * fcd

            For T = 1 To CompositeSection.nbLayers
                r2 = 0.5 * Sqrt(PI) * CompositeSection.TrueLongDiameter
                If Abs(z1 - CompositeSection.z(T - 1)) < r2 / 2 Then
                    M1 += CompositeSection.Nz(T - 1) * r2 * (CompositeSection.z(T - 1) + r2 / 2 - z1) * (((CompositeSection.z(T - 1) + r2 / 2 + z1) / 2) - CompositeSection.Trueh / 2) * (fsd_star - fcd)
                    M1 -= CompositeSection.Nz(T - 1) * r2 * (z1 - (CompositeSection.z(T - 1) - r2 / 2)) * (((CompositeSection.z(T - 1) - r2 / 2 + z1) / 2) - CompositeSection.Trueh / 2) * fsd_star
                ElseIf CompositeSection.z(T - 1) > z1 Then
                    M1 += CompositeSection.Nz(T - 1) * (PI * CompositeSection.TrueLongDiameter ^ 2 / 4) * (CompositeSection.z(T - 1) - CompositeSection.Trueh / 2) * (fsd_star - fcd)
                Else
                    M1 -= CompositeSection.Nz(T - 1) * (PI * CompositeSection.TrueLongDiameter ^ 2 / 4) * (CompositeSection.z(T - 1) - CompositeSection.Trueh / 2) * fsd_star
                End If
            Next

            ' Second end, z2: the axis is at the top of the bottom fillet.
            z2 = z1 - CompositeSection.Section.Rc
            d3 = CompositeSection.Section.Bf * CompositeSection.Section.Tf * fyd_star
            d2 = CompositeSection.Section.Bf * CompositeSection.Section.Tf * fyd_star
            ' The fillet term is split equally. The web above z2 is in tension, and the strip of
            ' height Rc below it is compressed.
            d3 += 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 * (1 - etaSh) * fyd_star
            d2 += 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 * (1 - etaSh) * fyd_star
            d3 += (CompositeSection.Section.Ht - 2 * CompositeSection.Section.Tf - CompositeSection.Section.Rc) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star
            d2 += CompositeSection.Section.Rc * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star
            ' Concrete below z2, less the steel within it.
            d2 += CompositeSection.Trueb * (CompositeSection.Trueh / 2 - CompositeSection.Section.Ht / 2 + CompositeSection.Section.Tf + CompositeSection.Section.Rc) * fcd
            d2 -= (CompositeSection.Section.Bf * CompositeSection.Section.Tf + 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 + CompositeSection.Section.Tw * CompositeSection.Section.Rc) * fcd

            For C = 1 To CompositeSection.nbLayers
                r1 = (Sqrt(PI) * CompositeSection.TrueLongDiameter / 2)
                If CompositeSection.z(C - 1) - r1 / 2 > z2 Then
                    d2 += CompositeSection.Nz(C - 1) * (r1 ^ 2) * (fsd_star - fcd)
                ElseIf CompositeSection.z(C - 1) + r1 / 2 < z2 Then
                    d3 += CompositeSection.Nz(C - 1) * (r1 ^ 2) * fsd_star
                Else
                    d2 += CompositeSection.Nz(C - 1) * r1 * (CompositeSection.z(C - 1) + r1 / 2 - z2) * (fsd_star - fcd)
                    d3 += CompositeSection.Nz(C - 1) * r1 * (z2 - (CompositeSection.z(C - 1) - r1 / 2)) * fsd_star
                End If
            Next

            ' N2 is the axial force at z2. The flange-top check gave the smaller value N1, and NEd
            ' lies between the two.
            N2 = d2 - d3

            M2 = 0
            M2 += CompositeSection.Section.Bf * CompositeSection.Section.Tf * (CompositeSection.Section.Ht - CompositeSection.Section.Tf) * fyd_star
            ' Web moment with axis offset Trueh/2 - z2, followed by the fillet and concrete
            ' corrections as in Case 3.
            M2 += (((CompositeSection.Section.Ht - 2 * CompositeSection.Section.Tf) ^ 2) / 4 - (CompositeSection.Trueh / 2 - z2) ^ 2) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star
            M2 += 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 * (CompositeSection.Section.Ht - 2 * CompositeSection.Section.Tf - 0.446736 * CompositeSection.Section.Rc) * (1 - etaSh) * fyd_star
            M2 += (CompositeSection.Trueh - z2) * CompositeSection.Trueb * fcd * z2 / 2
            M2 -= CompositeSection.Section.Bf * CompositeSection.Section.Tf * (CompositeSection.Section.Ht / 2 - CompositeSection.Section.Tf / 2) * fcd
            M2 -= 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 * (CompositeSection.Section.Ht / 2 - CompositeSection.Section.Tf - 0.223368 * CompositeSection.Section.Rc) * fcd
            M2 -= CompositeSection.Section.Tw * CompositeSection.Section.Rc * (CompositeSection.Section.Ht / 2 - CompositeSection.Section.Tf - CompositeSection.Section.Rc / 2) * fcd

            For T = 1 To CompositeSection.nbLayers
                r2 = 0.5 * Sqrt(PI) * CompositeSection.TrueLongDiameter
                If Abs(z2 - CompositeSection.z(T - 1)) < r2 / 2 Then
                    M2 += CompositeSection.Nz(T - 1) * r2 * (CompositeSection.z(T - 1) + r2 / 2 - z2) * (((CompositeSection.z(T - 1) + r2 / 2 + z2) / 2) - CompositeSection.Trueh / 2) * (fsd_star - fcd)
                    M2 -= CompositeSection.Nz(T - 1) * r2 * (z2 - (CompositeSection.z(T - 1) - r2 / 2)) * (((CompositeSection.z(T - 1) - r2 / 2 + z2) / 2) - CompositeSection.Trueh / 2) * fsd_star
                ElseIf CompositeSection.z(T - 1) > z2 Then
                    M2 += CompositeSection.Nz(T - 1) * (PI * CompositeSection.TrueLongDiameter ^ 2 / 4) * (CompositeSection.z(T - 1) - CompositeSection.Trueh / 2) * (fsd_star - fcd)
                Else
                    M2 -= CompositeSection.Nz(T - 1) * (PI * CompositeSection.TrueLongDiameter ^ 2 / 4) * (CompositeSection.z(T - 1) - CompositeSection.Trueh / 2) * fsd_star
                End If
            Next

            ' Same linear interpolation as in Case 3, now from the flange top upward.
            zANP = z1 + (NEd - N1) * (z2 - z1) / (N2 - N1)
            MNVRd = M1 + (NEd - N1) * (M2 - M1) / (N2 - N1)
            Exit Sub
        End If

        'The NA is located in the bottom Flange
        IsNeutralAxisInTheFlanges = False
        For C = 1 To CompositeSection.nbLayers
            r1 = (Sqrt(PI) * CompositeSection.TrueLongDiameter / 2)
            d1 = CompositeSection.z(C - 1) - r1 / 2

            ' Bottom flange pass: layers whose square overlaps the bottom flange band.
            If d1 + r1 > (CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf And d1 < (CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 Then

                C1 = 0
                C2 = 0
                For j = 1 To CompositeSection.nbLayers
                    If j < C Then
                        C2 += CompositeSection.Nz(j - 1) * PI * CompositeSection.TrueLongDiameter ^ 2 / 4
                    Else
                        C1 += CompositeSection.Nz(j - 1) * PI * CompositeSection.TrueLongDiameter ^ 2 / 4
                    End If
                Next

                'Components in compression => d2
                'Components in tension => d3
                d2 = C1 * fsd_star
                d3 = C2 * fsd_star

                ' d1 lies above the bottom fillet, inside it, or inside the bottom flange.
                If d1 < (CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf - CompositeSection.Section.Rc Then
                    'reinforcement
                    d2 += CompositeSection.Section.Bf * CompositeSection.Section.Tf * fyd_star
                    ' Top flange in tension, bottom flange compressed, and the fillet term split
                    ' between the two sums.
                    d3 += CompositeSection.Section.Bf * CompositeSection.Section.Tf * fyd_star
                    d2 += 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 * (1 - etaSh) * fyd_star
                    d3 += 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 * (1 - etaSh) * fyd_star
                    ' The web from d1 to the bottom flange is compressed; the web from the top
                    ' flange down to d1 is in tension.
                    d2 += ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf - d1) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star
                    d3 += (d1 - (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star

                    'Cc1 is the area of the concrete part in compression
                    Cc1 = CompositeSection.Trueb * (CompositeSection.Trueh - d1)
                    Cc1 -= CompositeSection.Section.Bf * CompositeSection.Section.Tf + 0.42920367320510344 * CompositeSection.Section.Rc ^ 2
                    Cc1 -= ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf - d1) * CompositeSection.Section.Tw
                    d2 += (Cc1 - C1) * fcd
                ElseIf d1 < (CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf Then
                    'in the curve of the section
                    d2 += CompositeSection.Section.Bf * CompositeSection.Section.Tf * fyd_star
                    d3 += CompositeSection.Section.Bf * CompositeSection.Section.Tf * fyd_star

                    ' alpha is measured from the bottom fillet's top down to d1. With d1 at that
                    ' top, alpha = 0 and A_Curve = 0.
                    alpha = Asin((d1 - ((CompositeSection.Trueh / 2) + (CompositeSection.Section.Ht / 2) - CompositeSection.Section.Tf - CompositeSection.Section.Rc)) / CompositeSection.Section.Rc)

                    A_Curve = (2 * Sin(alpha) - Sin(alpha) * Cos(alpha) - alpha) * (CompositeSection.Section.Rc ^ 2) / 2

                    ' For the bottom fillet, 2*A_Curve lies above d1 and goes to tension; the rest
                    ' of its term is compressed.
                    d3 += 2 * A_Curve * (1 - etaSh) * fyd_star
                    d2 += (0.42920367320510344 * CompositeSection.Section.Rc ^ 2 - 2 * A_Curve) * (1 - etaSh) * fyd_star
                    ' The fillet term of the top side is wholly in tension.
                    d3 += 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 * (1 - etaSh) * fyd_star
                    d2 += ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf - d1) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star
                    d3 += (d1 - (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star

                    'Cc1 is the area of the concrete part in compression
                    Cc1 = CompositeSection.Trueb * (CompositeSection.Trueh - d1)
                    Cc1 -= CompositeSection.Section.Bf * CompositeSection.Section.Tf + 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 - 2 * A_Curve
                    Cc1 -= ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf - d1) * CompositeSection.Section.Tw
                    d2 += (Cc1 - C1) * fcd
                Else
                    'in the flange
                    d2 += CompositeSection.Section.Bf * ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - d1) * fyd_star
                    ' With d1 in the flange, only the flange part below d1 is compressed. The top
                    ' flange, the part of the bottom flange above d1 and all non-flange steel are
                    ' in tension.
                    d3 = d3 + CompositeSection.Section.Bf * (d1 - (CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 + 2 * CompositeSection.Section.Tf) * fyd_star + (A - 2 * CompositeSection.Section.Bf * CompositeSection.Section.Tf) * (1 - etaSh) * fyd_star

                    'Cc1 is the area of the concrete part in compression
                    Cc1 = CompositeSection.Trueb * (CompositeSection.Trueh - d1) - CompositeSection.Section.Bf * ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - d1)
                    d2 += (Cc1 - C1) * fcd
                End If

                ' The axis is solved above d1 only when d1 lies in the flange, where the slope is
                ' concrete Trueb - Bf plus the flange at 2*fyd_star.
                If NEd >= d2 - d3 And d1 >= (CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf Then
                    zANP = d1 - (NEd + d3 - d2) / ((CompositeSection.Trueb - CompositeSection.Section.Bf) * fcd + 2 * CompositeSection.Section.Bf * fyd_star)
                ElseIf NEd < d2 - d3 Then
                    'if the layer is not cut by the NA
                    If d1 + r1 <= (CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 Then
                        ' The square ends within the steel. The trial axis moves to its bottom d1
                        ' + r1, and the whole square switches to tension.
                        d2 -= CompositeSection.Nz(C - 1) * (r1 ^ 2) * fsd_star
                        d3 += CompositeSection.Nz(C - 1) * (r1 ^ 2) * fsd_star

                        ' Band concrete: Trueb * r1, less the bars and the flange piece in the
                        ' band.
                        Cc1 = CompositeSection.Trueb * r1
                        Cc1 -= CompositeSection.Nz(C - 1) * (r1 ^ 2)
                        Cc1 -= (d1 + r1 - (CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 + CompositeSection.Section.Tf) * CompositeSection.Section.Bf

                        ' The branches add whatever fillet and web steel also lies in the band.
                        If d1 < (CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf - CompositeSection.Section.Rc Then
                            d2 -= (d1 + r1 - (CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 + CompositeSection.Section.Tf) * CompositeSection.Section.Bf * fyd_star
                            d3 += (d1 + r1 - (CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 + CompositeSection.Section.Tf) * CompositeSection.Section.Bf * fyd_star
                            d2 -= 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 * (1 - etaSh) * fyd_star
                            d3 += 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 * (1 - etaSh) * fyd_star
                            d2 -= ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf - d1) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star
                            d3 += ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf - d1) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star
                            Cc1 -= 0.42920367320510344 * CompositeSection.Section.Rc ^ 2
                            Cc1 -= ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf - d1) * CompositeSection.Section.Tw
                        ElseIf d1 < (CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf Then
                            d2 -= (d1 + r1 - (CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 + CompositeSection.Section.Tf) * CompositeSection.Section.Bf * fyd_star
                            d3 += (d1 + r1 - (CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 + CompositeSection.Section.Tf) * CompositeSection.Section.Bf * fyd_star

                            alpha = Asin((d1 - ((CompositeSection.Trueh / 2) + (CompositeSection.Section.Ht / 2) - CompositeSection.Section.Tf - CompositeSection.Section.Rc)) / CompositeSection.Section.Rc)

                            A_Curve = (2 * Sin(alpha) - Sin(alpha) * Cos(alpha) - alpha) * (CompositeSection.Section.Rc ^ 2) / 2

                            d2 -= (0.42920367320510344 * CompositeSection.Section.Rc ^ 2 - 2 * A_Curve) * (1 - etaSh) * fyd_star
                            d3 += (0.42920367320510344 * CompositeSection.Section.Rc ^ 2 - 2 * A_Curve) * (1 - etaSh) * fyd_star
                            d2 -= ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf - d1) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star
                            d3 += ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf - d1) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star
                            Cc1 -= 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 - 2 * A_Curve
                            Cc1 -= ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf - d1) * CompositeSection.Section.Tw
                        Else
                            ' With d1 in the flange, the band is flange of width Bf.
                            d2 -= r1 * CompositeSection.Section.Bf * fyd_star
                            d3 += r1 * CompositeSection.Section.Bf * fyd_star
                            Cc1 += (d1 - ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf)) * CompositeSection.Section.Bf
                        End If

                        ' The remaining band concrete leaves compression.
                        d2 -= Cc1 * fcd

                        If NEd >= d2 - d3 Then
                            ' Axis inside the layer band within the bottom flange.
                            zANP = d1 + r1 - (NEd + d3 - d2) / ((CompositeSection.Trueb - CompositeSection.Nz(C - 1) * r1 - CompositeSection.Section.Bf) * fcd + 2 * CompositeSection.Nz(C - 1) * r1 * fsd_star + 2 * CompositeSection.Section.Bf * fyd_star)
                        ElseIf CompositeSection.z(C) - Sqrt(PI) * CompositeSection.TrueLongDiameter / 4 >= CompositeSection.Trueh / 2 + CompositeSection.Section.Ht / 2 Then
                            ' The next layer starts below the steel. The trial axis moves to the
                            ' steel bottom, and the flange strip under this layer switches.
                            d2 -= CompositeSection.Section.Bf * ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - (d1 + r1)) * fyd_star
                            d3 += CompositeSection.Section.Bf * ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - (d1 + r1)) * fyd_star
                            d2 -= (CompositeSection.Trueb - CompositeSection.Section.Bf) * ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - (d1 + r1)) * fcd
                            If NEd >= d2 - d3 Then
                                ' Axis between the layer bottom and the steel bottom, solved on
                                ' flange and concrete only.
                                zANP = (CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - (NEd + d3 - d2) / ((CompositeSection.Trueb - CompositeSection.Section.Bf) * fcd + 2 * CompositeSection.Section.Bf * fyd_star)
                            End If
                        End If
                    Else
                        ' The layer crosses the steel bottom. The trial axis moves there, and the
                        ' flange, bar and concrete parts between d1 and it switch.
                        d2 -= ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - d1) * CompositeSection.Section.Bf * fyd_star
                        d3 += ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - d1) * CompositeSection.Section.Bf * fyd_star
                        d2 -= CompositeSection.Nz(C - 1) * r1 * ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - d1) * fsd_star
                        d3 += CompositeSection.Nz(C - 1) * r1 * ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - d1) * fsd_star
                        d2 -= ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - d1) * (CompositeSection.Trueb - CompositeSection.Nz(C - 1) * r1 - CompositeSection.Section.Bf) * fcd
                        If NEd >= d2 - d3 Then
                            ' Axis inside that strip.
                            zANP = (CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - (NEd + d3 - d2) / ((CompositeSection.Trueb - CompositeSection.Nz(C - 1) * r1 - CompositeSection.Section.Bf) * fcd + 2 * CompositeSection.Nz(C - 1) * r1 * fsd_star + 2 * CompositeSection.Section.Bf * fyd_star)
                        End If
                    End If
                End If

                If zANP > 0 Then
                    IsNeutralAxisInTheFlanges = True
                    ' The steel is in tension except the flange strip below zANP (height h). The
                    ' switch to compression is worth 2*fyd_star, which with its arm simplifies to
                    ' Bf*h*fyd_star*(zANP - Trueh/2 + Ht/2).
                    MNVRd = CompositeSection.Section.Bf * ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - zANP) * fyd_star * (zANP - CompositeSection.Trueh / 2 + CompositeSection.Section.Ht / 2)
                    ' Concrete block below zANP, full width.
                    MNVRd += CompositeSection.Trueb * (CompositeSection.Trueh - zANP) * fcd * zANP / 2
                    ' Removes the block's concrete stress over that flange strip, the only steel
                    ' below zANP, at arm Ht/4 - Trueh/4 + zANP/2.
                    MNVRd -= CompositeSection.Section.Bf * ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - zANP) * fcd * (CompositeSection.Section.Ht / 4 - CompositeSection.Trueh / 4 + zANP / 2)

                    For T = 1 To CompositeSection.nbLayers
                        r2 = 0.5 * Sqrt(PI) * CompositeSection.TrueLongDiameter
                        If Abs(zANP - CompositeSection.z(T - 1)) < r2 / 2 Then
                            MNVRd += CompositeSection.Nz(T - 1) * r2 * (CompositeSection.z(T - 1) + r2 / 2 - zANP) * (((CompositeSection.z(T - 1) + r2 / 2 + zANP) / 2) - CompositeSection.Trueh / 2) * (fsd_star - fcd)
                            MNVRd -= CompositeSection.Nz(T - 1) * r2 * (zANP - (CompositeSection.z(T - 1) - r2 / 2)) * (((CompositeSection.z(T - 1) - r2 / 2 + zANP) / 2) - CompositeSection.Trueh / 2) * fsd_star
                        ElseIf CompositeSection.z(T - 1) > zANP Then
                            MNVRd += CompositeSection.Nz(T - 1) * (PI * CompositeSection.TrueLongDiameter ^ 2 / 4) * (CompositeSection.z(T - 1) - CompositeSection.Trueh / 2) * (fsd_star - fcd)
                        Else
                            MNVRd -= CompositeSection.Nz(T - 1) * (PI * CompositeSection.TrueLongDiameter ^ 2 / 4) * (CompositeSection.z(T - 1) - CompositeSection.Trueh / 2) * fsd_star
                        End If
                    Next
                    Exit Sub
                End If
            End If
        Next

        If Not IsNeutralAxisInTheFlanges Then
            ' Bottom flange with no layer crossing it. The trial axis is at the steel bottom, so
            ' all steel is in tension at the reduced values.
            d2 = 0
            'Neutral axis in the lower flange

            d3 = 2 * CompositeSection.Section.Bf * CompositeSection.Section.Tf * fyd_star + (A - 2 * CompositeSection.Section.Bf * CompositeSection.Section.Tf) * (1 - etaSh) * fyd_star
            ' Concrete below the steel, across the full width.
            d2 += CompositeSection.Trueb * ((CompositeSection.Trueh / 2) - (CompositeSection.Section.Ht / 2)) * fcd

            ' Bars are classified against the steel bottom.
            For C = 1 To CompositeSection.nbLayers
                r1 = (Sqrt(PI) * CompositeSection.TrueLongDiameter / 2)
                If CompositeSection.z(C - 1) - r1 / 2 > ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2) Then
                    'test 2
                    d2 += CompositeSection.Nz(C - 1) * (r1 ^ 2) * (fsd_star - fcd)

                ElseIf CompositeSection.z(C - 1) + r1 / 2 < ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2) Then
                    'test 3
                    d3 += CompositeSection.Nz(C - 1) * (r1 ^ 2) * fsd_star
                Else
                    'test 1 : the layer is cut by the NA

                    d2 += CompositeSection.Nz(C - 1) * r1 * (CompositeSection.z(C - 1) + r1 / 2 - ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2)) * (fsd_star - fcd)
                    d3 += CompositeSection.Nz(C - 1) * r1 * (((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2) - (CompositeSection.z(C - 1) - r1 / 2)) * fsd_star

                End If
            Next
            If NEd >= d2 - d3 Then

                ' The axis lies in the bottom flange: concrete Trueb - Bf plus the flange at
                ' 2*fyd_star.
                zANP = (CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - (NEd + d3 - d2) / (((CompositeSection.Trueb - CompositeSection.Section.Bf) * fcd) + (2 * CompositeSection.Section.Bf * fyd_star))

                ' Same moment build as in the bottom flange pass.
                MNVRd = CompositeSection.Section.Bf * ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - zANP) * fyd_star * ((zANP) - (CompositeSection.Trueh / 2) + (CompositeSection.Section.Ht / 2))
                MNVRd += CompositeSection.Trueb * (CompositeSection.Trueh - zANP) * fcd * zANP / 2
                MNVRd -= CompositeSection.Section.Bf * ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - zANP) * fcd * (CompositeSection.Section.Ht / 4 - CompositeSection.Trueh / 4 + zANP / 2)

                For T = 1 To CompositeSection.nbLayers
                    r2 = 0.5 * Sqrt(PI) * CompositeSection.TrueLongDiameter


                    If Abs(zANP - CompositeSection.z(T - 1)) < r2 / 2 Then
                        MNVRd += CompositeSection.Nz(T - 1) * r2 * (CompositeSection.z(T - 1) + r2 / 2 - zANP) * (((CompositeSection.z(T - 1) + r2 / 2 + zANP) / 2) - CompositeSection.Trueh / 2) * (fsd_star - fcd)
                        MNVRd -= CompositeSection.Nz(T - 1) * r2 * (zANP - (CompositeSection.z(T - 1) - r2 / 2)) * (((CompositeSection.z(T - 1) - r2 / 2 + zANP) / 2) - CompositeSection.Trueh / 2) * fsd_star
                    ElseIf CompositeSection.z(T - 1) > zANP Then
                        MNVRd += CompositeSection.Nz(T - 1) * (PI * CompositeSection.TrueLongDiameter ^ 2 / 4) * (CompositeSection.z(T - 1) - CompositeSection.Trueh / 2) * (fsd_star - fcd)
                    Else
                        MNVRd -= CompositeSection.Nz(T - 1) * (PI * CompositeSection.TrueLongDiameter ^ 2 / 4) * (CompositeSection.z(T - 1) - CompositeSection.Trueh / 2) * fsd_star
                    End If

                Next

                Exit Sub
            End If
        End If

        'The NA is located under the steel section
        For C = 1 To CompositeSection.nbLayers
            ' Last pass: layers whose square reaches below the steel.
            r1 = (Sqrt(PI) * CompositeSection.TrueLongDiameter / 2)


            d1 = CompositeSection.z(C - 1) - r1 / 2
            ' Only squares extending past the steel bottom are treated here.
            If d1 + r1 > ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2) Then
                C1 = 0
                C2 = 0
                For j = 1 To CompositeSection.nbLayers
                    If j < C Then
                        C2 += CompositeSection.Nz(j - 1) * PI * CompositeSection.TrueLongDiameter ^ 2 / 4
                    Else
                        C1 += CompositeSection.Nz(j - 1) * PI * CompositeSection.TrueLongDiameter ^ 2 / 4
                    End If
                Next
                d2 = C1 * fsd_star
                d3 = C2 * fsd_star

                ' The branches split the steel at d1, exactly as in the bottom flange pass.
                If d1 < CompositeSection.Trueh / 2 + CompositeSection.Section.Ht / 2 - CompositeSection.Section.Tf - CompositeSection.Section.Rc Then
                    'reinforcement
                    d2 += CompositeSection.Section.Bf * CompositeSection.Section.Tf * fyd_star
                    d3 += CompositeSection.Section.Bf * CompositeSection.Section.Tf * fyd_star
                    d2 += 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 * (1 - etaSh) * fyd_star
                    d3 += 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 * (1 - etaSh) * fyd_star
                    d2 += ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf - d1) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star
                    d3 += (d1 - (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star

                    'Cc1 is the area of the concrete part in compression
                    Cc1 = (CompositeSection.Trueh - d1) * CompositeSection.Trueb
                    Cc1 -= CompositeSection.Section.Bf * CompositeSection.Section.Tf
                    Cc1 -= 0.42920367320510344 * CompositeSection.Section.Rc ^ 2
                    Cc1 -= ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf - d1) * CompositeSection.Section.Tw

                ElseIf d1 < CompositeSection.Trueh / 2 + CompositeSection.Section.Ht / 2 - CompositeSection.Section.Tf Then
                    'in the curve of the section
                    d2 += CompositeSection.Section.Bf * CompositeSection.Section.Tf * fyd_star
                    d3 += CompositeSection.Section.Bf * CompositeSection.Section.Tf * fyd_star

                    alpha = Asin((d1 - ((CompositeSection.Trueh / 2) + (CompositeSection.Section.Ht / 2) - CompositeSection.Section.Tf - CompositeSection.Section.Rc)) / CompositeSection.Section.Rc)

                    A_Curve = (2 * Sin(alpha) - Sin(alpha) * Cos(alpha) - alpha) * (CompositeSection.Section.Rc ^ 2) / 2

                    d2 += (0.42920367320510344 * CompositeSection.Section.Rc ^ 2 - 2 * A_Curve) * (1 - etaSh) * fyd_star
                    d3 += 2 * A_Curve * (1 - etaSh) * fyd_star
                    d2 += ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf - d1) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star
                    d3 += (d1 - (CompositeSection.Trueh - CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star

                    'Cc1 is the area of the concrete part in compression
                    Cc1 = (CompositeSection.Trueh - d1) * CompositeSection.Trueb
                    Cc1 -= CompositeSection.Section.Bf * CompositeSection.Section.Tf
                    Cc1 -= 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 - 2 * A_Curve
                    Cc1 -= ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf - d1) * CompositeSection.Section.Tw

                ElseIf d1 < CompositeSection.Trueh / 2 + CompositeSection.Section.Ht / 2 Then
                    'in the bottom flange
                    d2 += CompositeSection.Section.Bf * (CompositeSection.Trueh / 2 + CompositeSection.Section.Ht / 2 - d1) * fyd_star
                    d3 += CompositeSection.Section.Bf * (CompositeSection.Section.Tf + d1 - (CompositeSection.Trueh / 2 + CompositeSection.Section.Ht / 2 - CompositeSection.Section.Tf)) * fyd_star
                    d3 += 0.8584073464102069 * CompositeSection.Section.Rc ^ 2 * (1 - etaSh) * fyd_star
                    d3 += (CompositeSection.Section.Ht - 2 * CompositeSection.Section.Tf) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star

                    'Cc1 is the area of the concrete part in compression
                    Cc1 = (CompositeSection.Trueh - d1) * CompositeSection.Trueb
                    Cc1 -= CompositeSection.Section.Bf * (CompositeSection.Trueh / 2 + CompositeSection.Section.Ht / 2 - d1)

                Else
                    'under the steel section: the whole steel part is in tension
                    d3 = d3 + 2 * CompositeSection.Section.Bf * CompositeSection.Section.Tf * fyd_star + (A - 2 * CompositeSection.Section.Bf * CompositeSection.Section.Tf) * (1 - etaSh) * fyd_star

                    'Cc1 is the area of the concrete part in compression
                    Cc1 = (CompositeSection.Trueh - d1) * CompositeSection.Trueb
                End If

                ' In the branch below the steel, all steel was put in tension and the concrete
                ' below d1 is the plain full-width rectangle. Here, as everywhere, the bar area C1
                ' is taken off the concrete.
                d2 += (Cc1 - C1) * fcd

                ' The axis is solved above d1 only when the square lies wholly below the steel,
                ' where only concrete of width Trueb remains above it.
                If NEd >= d2 - d3 And d1 >= CompositeSection.Trueh / 2 + CompositeSection.Section.Ht / 2 Then
                    zANP = d1 - (NEd + d3 - d2) / (CompositeSection.Trueb * fcd)
                Else
                    ' Otherwise the trial axis moves to the layer bottom d1 + r1, and the whole
                    ' square switches to tension.
                    d2 -= CompositeSection.Nz(C - 1) * (r1 ^ 2) * fsd_star
                    d3 += CompositeSection.Nz(C - 1) * (r1 ^ 2) * fsd_star

                    ' Steel in the band from d1 to d1 + r1 switches as well, depending on where d1
                    ' sits.
                    If d1 < CompositeSection.Trueh / 2 + CompositeSection.Section.Ht / 2 - CompositeSection.Section.Tf - CompositeSection.Section.Rc Then
                        'reinforcement
                        d2 -= CompositeSection.Section.Bf * CompositeSection.Section.Tf * fyd_star
                        d3 += CompositeSection.Section.Bf * CompositeSection.Section.Tf * fyd_star
                        d2 -= 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 * (1 - etaSh) * fyd_star
                        d3 += 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 * (1 - etaSh) * fyd_star
                        d2 -= ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf - d1) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star
                        d3 += ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf - d1) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star

                        'Cc1 is the area of the concrete part in compression
                        Cc1 = r1 * CompositeSection.Trueb
                        Cc1 -= CompositeSection.Section.Bf * CompositeSection.Section.Tf
                        Cc1 -= 0.42920367320510344 * CompositeSection.Section.Rc ^ 2
                        Cc1 -= ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf - d1) * CompositeSection.Section.Tw

                    ElseIf d1 < CompositeSection.Trueh / 2 + CompositeSection.Section.Ht / 2 - CompositeSection.Section.Tf Then
                        'in the curve of the section
                        d2 -= CompositeSection.Section.Bf * CompositeSection.Section.Tf * fyd_star
                        d3 += CompositeSection.Section.Bf * CompositeSection.Section.Tf * fyd_star

                        alpha = Asin((d1 - ((CompositeSection.Trueh / 2) + (CompositeSection.Section.Ht / 2) - CompositeSection.Section.Tf - CompositeSection.Section.Rc)) / CompositeSection.Section.Rc)

                        A_Curve = (2 * Sin(alpha) - Sin(alpha) * Cos(alpha) - alpha) * (CompositeSection.Section.Rc ^ 2) / 2

                        d2 -= (0.42920367320510344 * CompositeSection.Section.Rc ^ 2 - 2 * A_Curve) * (1 - etaSh) * fyd_star
                        d3 += (0.42920367320510344 * CompositeSection.Section.Rc ^ 2 - 2 * A_Curve) * (1 - etaSh) * fyd_star
                        d2 -= ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf - d1) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star
                        d3 += ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf - d1) * CompositeSection.Section.Tw * (1 - etaSh) * fyd_star

                        'Cc1 is the area of the concrete part in compression
                        Cc1 = r1 * CompositeSection.Trueb
                        Cc1 -= CompositeSection.Section.Bf * CompositeSection.Section.Tf
                        Cc1 -= 0.42920367320510344 * CompositeSection.Section.Rc ^ 2 - 2 * A_Curve
                        Cc1 -= ((CompositeSection.Trueh + CompositeSection.Section.Ht) / 2 - CompositeSection.Section.Tf - d1) * CompositeSection.Section.Tw

                    ElseIf d1 < CompositeSection.Trueh / 2 + CompositeSection.Section.Ht / 2 Then
                        'in the bottom flange
                        d2 -= CompositeSection.Section.Bf * (CompositeSection.Trueh / 2 + CompositeSection.Section.Ht / 2 - d1) * fyd_star
                        d3 += CompositeSection.Section.Bf * (CompositeSection.Trueh / 2 + CompositeSection.Section.Ht / 2 - d1) * fyd_star

                        'Cc1 is the area of the concrete part in compression
                        Cc1 = r1 * CompositeSection.Trueb
                        Cc1 -= CompositeSection.Section.Bf * (CompositeSection.Trueh / 2 + CompositeSection.Section.Ht / 2 - d1)

                    Else
                        'Cc1 is the area of the concrete part in compression
                        Cc1 = r1 * CompositeSection.Trueb
                    End If

                    ' Band concrete less the bars in it.
                    d2 -= (Cc1 - CompositeSection.Nz(C - 1) * (r1 ^ 2)) * fcd

                    If NEd >= d2 - d3 Then
                        ' Axis inside the layer band.
                        zANP = d1 + r1 - (NEd + d3 - d2) / ((CompositeSection.Trueb - CompositeSection.Nz(C - 1) * r1) * fcd + 2 * CompositeSection.Nz(C - 1) * r1 * fsd_star)
                    ElseIf C = CompositeSection.nbLayers Then
                        'The NA is under the last layer
                        d2 -= (CompositeSection.Trueh - (d1 + r1)) * CompositeSection.Trueb * fcd
                        ' Only for the last layer: d2 now reflects the axis at Trueh, with nothing
                        ' below it, and the axis is solved in the plain concrete under the last
                        ' layer.
                        If NEd >= d2 - d3 Then
                            ' Plain concrete, slope Trueb * fcd, measured up from the bottom edge
                            ' Trueh.
                            zANP = CompositeSection.Trueh - (NEd + d3 - d2) / (CompositeSection.Trueb * fcd)
                        End If
                    End If
                End If

                ' MNVRd is assigned only just before an Exit Sub. If no pass places the axis, the
                ' method ends with MNVRd still holding the 0 set at the start.
                If zANP > 0 Then
                    ' The steel lies wholly above the axis, in tension and symmetric about
                    ' mid-depth, so only the concrete block and the bars give moment.
                    MNVRd = CompositeSection.Trueb * zANP * fcd * (CompositeSection.Trueh - zANP) / 2

                    For T = 1 To CompositeSection.nbLayers
                        r2 = 0.5 * Sqrt(PI) * CompositeSection.TrueLongDiameter
                        If Abs(zANP - CompositeSection.z(T - 1)) < r2 / 2 Then
                            MNVRd += CompositeSection.Nz(T - 1) * r2 * (CompositeSection.z(T - 1) + r2 / 2 - zANP) * (((CompositeSection.z(T - 1) + r2 / 2 + zANP) / 2) - CompositeSection.Trueh / 2) * (fsd_star - fcd)
                            MNVRd -= CompositeSection.Nz(T - 1) * r2 * (zANP - (CompositeSection.z(T - 1) - r2 / 2)) * (((CompositeSection.z(T - 1) - r2 / 2 + zANP) / 2) - CompositeSection.Trueh / 2) * fsd_star
                        ElseIf CompositeSection.z(T - 1) > zANP Then
                            MNVRd += CompositeSection.Nz(T - 1) * (PI * CompositeSection.TrueLongDiameter ^ 2 / 4) * (CompositeSection.z(T - 1) - CompositeSection.Trueh / 2) * (fsd_star - fcd)
                        Else
                            MNVRd -= CompositeSection.Nz(T - 1) * (PI * CompositeSection.TrueLongDiameter ^ 2 / 4) * (CompositeSection.z(T - 1) - CompositeSection.Trueh / 2) * fsd_star
                        End If
                    Next

                    Exit Sub
                End If

            End If
        Next

    End Sub

End Module
