' Finds the plastic neutral plane and the plastic bending resistance of a fully encased steel
' section under a non-negative axial force NEd, with the web and fillet steel weakened for shear,
' and returns both through the ByRef zANP and MNVRd. After setting design strengths and the shear
' factor rho, it walks upward through zones: concrete below the steel, bottom flange, bottom
' fillets, web, top fillets, top flange, concrete above. In each zone it first tries levels tied
' to reinforcement layers, then one level between layers. The first level where the net resistance
' NT − Nc reaches NEd fixes the plane. The moment is then summed about Trueh/2 and the sub
' returns.
Option Strict On
Partial Module Mod_Calculation

#Region "/////////////// Plastic Resistance ///////////////"

    ''' <summary>
    ''' Calculate the plastic moment resistance of a fully encased section, reduced by the axial and shear forces.
    ''' </summary>
    ''' <param name="MyMember">Name of member to be calculated</param>
    ''' <param name="GammaM">Safety factor Gamma M to be used for calculations</param>
    ''' <param name="NEd">Axial Force</param>
    ''' <param name="VzEd">Shear Force along Z</param>
    ''' <param name="zANP">Position of Neutral Plane</param>
    ''' <param name="MNVRd">Plastic Moment reduced by the axial force</param>
    Public Sub FullyEncasedSection_MyNVRd(
                                   ByVal MyMember As cls_Member,
                                   ByVal GammaM As Double,
                                   ByVal NEd As Double,
                                   ByVal VzEd As Double,
                                   ByRef zANP As Double,
                                   ByRef MNVRd As Double)


        'Definition of variables
        Dim A_segment As Double 'area of the part of a root fillet cut by the considered level
        Dim As_reinforcement_in_compression As Double 'area of the reinforcements
        Dim A_concrete As Double 'area of the concrete taken into account
        Dim Aa As Double 'area of the steel I-section
        Dim theta As Double 'angle of the root fillet at the considered level
        Dim As_tension As Double 'area of the reinforcement layers in tension
        Dim As_compression As Double 'area of the reinforcement layers in compression
        Dim Wr1 As Double 'side of the square equivalent to a rebar
        Dim D As Double 'side of the square equivalent to a rebar, for the moment calculation
        Dim phy2d As Double 'design compressive stress of the encased concrete (0.85 fck / gamma_c)
        Dim fck As Double 'characteristic compressive strength of the concrete
        Dim physd As Double 'design yield limit of the reinforcing bars
        Dim fsk As Double 'characteristic yield limit of the reinforcing bars
        Dim fy As Double 'yield limit of the I-section
        Dim phy1d As Double 'design yield limit of the I-section
        Dim gamma_c As Double 'safety factor for concrete
        Dim gamma_s As Double 'safety factor for reinforcement steel
        ' Set to True just before a layer-level search returns. Each "between reinforcement
        ' layers" block below runs only when it is still False.
        Dim boolPartialDesignResistance As Boolean
        Dim MNVRd_n1 As Double 'plastic moment for the neutral plane at zANP_n1
        Dim MNVRd_n2 As Double 'plastic moment for the neutral plane at zANP_n2

        Dim i As Integer
        Dim j As Integer

        ' Every geometric and material value used below is read from mdTs, a cls_CompositeSection
        ' constructed from MyMember.CompositeSection, or from MyMember's own gamma factors.
        Dim mdTs As New cls_CompositeSection(MyMember.CompositeSection)
        ' The yield limit is looked up with the member's steel standard and the larger of
        ' mdTs.Section.Tf and mdTs.Section.Tw. The thicker of the two plates therefore decides fy
        ' for the whole steel section.
        fy = mdTs.Section.LimiteFy(MyMember.ECFactors.SteelStandard, Math.Max(mdTs.Section.Tf, mdTs.Section.Tw))
        fsk = mdTs.fsk
        gamma_s = MyMember.Gamma.Gammas

        fck = mdTs.fck

        'calculate gamma_c, safety factor for concrete
        gamma_c = MyMember.Gamma.Gammac

        ' A negative NEd returns -1 in both outputs before any strength is computed. This keeps it
        ' apart from the 0 results used for an overloaded section, or for a plane that no zone
        ' could locate.
        If NEd < 0 Then
            zANP = -1
            MNVRd = -1
            Exit Sub
        End If

        ' zANP stays 0 until some branch solves for it. After each layer, the searches below test
        ' zANP > 0 to tell whether the plane was found, so a plane solved at exactly 0 would not
        ' be recognised as found.
        zANP = 0.0#
        MNVRd = 0.0#

        ' These design strengths feed every force sum below. Example: fck = 30 and gamma_c = 1.5
        ' give phy2d = 0.85 · 30 / 1.5 = 17, while fy = 355 with GammaM = 1.0 gives phy1d = 355.
        ' Only the concrete strength carries the 0.85 factor.
        phy2d = 0.85 * fck / gamma_c
        phy1d = fy / GammaM
        physd = fsk / gamma_s

        'calculate the area of the steel section
        Aa = mdTs.Section.Area()

        'calculate As_reinforcement_in_compression (reinforcement area)
        As_reinforcement_in_compression = mdTs.TrueAs()

        ' NT collects the resistance of everything above the current trial level, and Nc that of
        ' the steel below it; concrete below a level is never counted. Equilibrium is NEd = NT −
        ' Nc. Since NT − Nc falls as the level rises, NEd >= NT − Nc means the plane lies at or
        ' below that level. N_n1 and N_n2 hold NT − Nc at the two ends of a fillet zone.
        Dim N_n1, N_n2, NT, NplRd, Nc, rho As Double

        'calculate Vplrd, plastic resistance of the steel section for shear
        Dim Vplrd As Double = (Aa - 2 * mdTs.Section.Bf * mdTs.Section.Tf) * phy1d / Math.Sqrt(3)

        ' Vplrd prices the steel area left after removing the two Bf·Tf rectangles at phy1d / √3.
        ' rho then scales only the web and fillet terms, through (1 − rho) wherever they appear
        ' below. The flanges and the reinforcement keep their full strength.
        If Math.Abs(VzEd) <= 0.5 * Vplrd Then
            rho = 0.0# 'no stress reduction for shear force
        ElseIf Math.Abs(VzEd) <= Vplrd Then
            ' Between half of Vplrd and the full Vplrd, the reduction grows quadratically.
            ' Example: with Vplrd = 1000 kN and |VzEd| = 750 kN, rho = (2 · 0.75 − 1)² = 0.25, so
            ' the web steel works at 75 % of phy1d. |VzEd| = 500 kN gives rho = 0. Anything above
            ' 1000 kN gives rho = 1, which removes the web and fillet steel entirely.
            rho = (2 * Math.Abs(VzEd) / Vplrd - 1.0#) ^ 2
        Else
            rho = 1.0#
        End If

        'calculate NplRd, full (no-shear) plastic resistance of the combined cross-section
        NplRd = mdTs.NplRd(MyMember, GammaM)
        ' NEd is already known to be non-negative here, so the absolute value changes nothing. An
        ' axial force above the full plastic resistance returns zero for both outputs rather than
        ' a sentinel.
        If Math.Abs(NEd) > NplRd Then
            zANP = 0.0#
            MNVRd = 0.0#
            Exit Sub
        End If

        'neutral plane in the concrete below the first reinforcement layer
        Wr1 = Math.Sqrt(Math.PI) * mdTs.TrueLongDiameter / 2
        Nc = 0.0#
        ' First zone. The trial level is mdTs.z(0) − Wr1/2 and no steel is counted below it, so Nc
        ' is 0 and NT is NplRd minus the full-width concrete under that level. If NEd still
        ' reaches NT, the plane sits in plain concrete beneath that level.
        NT = NplRd - mdTs.Trueb * (mdTs.z(0) - Wr1 / 2) * phy2d

        Dim z1, zANP_n1, zANP_n2 As Double

        ' Only concrete lies between this plane and the base, so each unit of height removes
        ' Trueb·phy2d. Example: Trueb = 400, phy2d = 20, NplRd = 10 000 kN and NEd = 9 200 kN give
        ' zANP = 800 000 N / 8 000 N/mm = 100 mm.
        If NEd >= NT - Nc Then

            'calculate zANP, the height of the neutral plane
            zANP = (NplRd - NEd) / (mdTs.Trueb * phy2d)

            'calculate ponderal section modules of the concrete part
            MNVRd = mdTs.Trueb * zANP * phy2d * (mdTs.Trueh - zANP) / 2

            'add MNVRd due to the reinforcement
            For i = 1 To mdTs.nbLayers
                ' With the plane this low, every layer adds its bar area at physd − phy2d, because
                ' the concrete term above already counts concrete where the bars sit. The lever is
                ' the distance from Trueh/2, so layers below mid-height reduce MNVRd.
                MNVRd += mdTs.Nz(i - 1) * (Math.PI * mdTs.TrueLongDiameter ^ 2 / 4) * (mdTs.z(i - 1) - mdTs.Trueh / 2) * (physd - phy2d)
            Next
            ' Returns with the plane in the lowest concrete zone. Every later zone is reached only
            ' when NEd is smaller than NT at mdTs.z(0) − Wr1/2.
            Exit Sub
        End If

        'neutral plane below the bottom flange
        For i = 1 To mdTs.nbLayers
            'calculate the position of the bottom edge of the considered reinforcement layer
            Wr1 = Math.Sqrt(Math.PI) * mdTs.TrueLongDiameter / 2
            ' z1 is the lower edge of the equivalent square of layer i. Each trial level in the
            ' layer searches below starts from such an edge and may then be raised in steps.
            z1 = mdTs.z(i - 1) - Wr1 / 2

            ' This zone handles only layers whose lower edge is under (Trueh − Ht)/2, the level
            ' below which the code counts the whole steel section above z1. Example: Trueh = 500
            ' and Ht = 300 put that level at 100, and (Trueh + Ht)/2 at 400.
            If z1 < (mdTs.Trueh - mdTs.Section.Ht) / 2 Then
                As_tension = 0.0#
                As_compression = 0.0#
                ' Layers with an index below i go to As_compression and end up in Nc. The rest,
                ' layer i included, go to As_tension and end up in NT with the material above z1.
                ' The split is only right when layer indices rise from bottom to top.
                For j = 1 To mdTs.nbLayers
                    If j < i Then
                        As_compression += mdTs.Nz(j - 1) * Math.PI * mdTs.TrueLongDiameter ^ 2 / 4
                    Else
                        As_tension += mdTs.Nz(j - 1) * Math.PI * mdTs.TrueLongDiameter ^ 2 / 4
                    End If
                Next j
                'axial force limit in steel reinforcement rebars in tension
                NT = As_tension * physd
                'axial force limit in steel reinforcement rebars in compression
                Nc = As_compression * physd

                ' Below (Trueh − Ht)/2 the whole steel section sits above z1. The two Bf·Tf
                ' rectangles count at full phy1d, and the remaining area Aa − 2·Bf·Tf counts at (1
                ' − rho)·phy1d.
                NT = NT + 2 * mdTs.Section.Bf * mdTs.Section.Tf * phy1d + (Aa - 2 * mdTs.Section.Bf * mdTs.Section.Tf) * (1 - rho) * phy1d
                ' Concrete above z1 is the full rectangle Trueb·(Trueh − z1) minus the steel. The
                ' next step also removes the bar area held in As_tension, so no area is priced
                ' both as concrete and as reinforcement.
                A_concrete = mdTs.Trueb * (mdTs.Trueh - z1) - Aa
                NT += (A_concrete - As_tension) * phy2d

                ' Here the plane lies below z1. The gap NEd + Nc − NT is closed by lowering the
                ' plane through concrete alone, at Trueb·phy2d per unit height.
                If NEd >= NT - Nc Then
                    zANP = z1 - (NEd + Nc - NT) / (mdTs.Trueb * phy2d)
                ElseIf z1 + Wr1 > (mdTs.Trueh - mdTs.Section.Ht) / 2 Then
                    ' The bar strip of height (Trueh − Ht)/2 − z1 leaves NT and joins Nc, so NT −
                    ' Nc drops by twice its resistance. The concrete beside the bars, width Trueb
                    ' − mdTs.Nz(i − 1)·Wr1, only leaves NT, because concrete under a level is not
                    ' counted.
                    NT -= mdTs.Nz(i - 1) * Wr1 * ((mdTs.Trueh - mdTs.Section.Ht) / 2 - z1) * physd
                    Nc += mdTs.Nz(i - 1) * Wr1 * ((mdTs.Trueh - mdTs.Section.Ht) / 2 - z1) * physd
                    NT -= ((mdTs.Trueh - mdTs.Section.Ht) / 2 - z1) * (mdTs.Trueb - mdTs.Nz(i - 1) * Wr1) * phy2d

                    If NEd >= NT - Nc Then
                        ' Inside the layer band, a unit drop of the plane adds concrete once and
                        ' bar steel twice (out of Nc, into NT). This gives the divisor (Trueb −
                        ' Nz·Wr1)·phy2d + 2·Nz·Wr1·physd, measured down from (Trueh − Ht)/2.
                        zANP = (mdTs.Trueh - mdTs.Section.Ht) / 2 - (NEd + Nc - NT) / ((mdTs.Trueb - mdTs.Nz(i - 1) * Wr1) * phy2d + 2 * mdTs.Nz(i - 1) * Wr1 * physd)
                    End If
                Else
                    ' Layer i lies wholly under (Trueh − Ht)/2. The level is raised to its top
                    ' edge z1 + Wr1, which shifts the full Wr1² area per bar into Nc and takes the
                    ' concrete strip of height Wr1 out of NT.
                    NT -= mdTs.Nz(i - 1) * Wr1 ^ 2 * physd
                    Nc += mdTs.Nz(i - 1) * Wr1 ^ 2 * physd
                    NT -= Wr1 * (mdTs.Trueb - mdTs.Nz(i - 1) * Wr1) * phy2d

                    If NEd >= NT - Nc Then
                        ' The plane is inside the layer band, so it is solved down from z1 + Wr1
                        ' with the same combined concrete and bar divisor.
                        zANP = z1 + Wr1 - (NEd + Nc - NT) / ((mdTs.Trueb - mdTs.Nz(i - 1) * Wr1) * phy2d + 2 * mdTs.Nz(i - 1) * Wr1 * physd)
                    ElseIf mdTs.z(i) - Math.Sqrt(Math.PI) * mdTs.TrueLongDiameter / 4 >= (mdTs.Trueh - mdTs.Section.Ht) / 2 Then
                        NT -= ((mdTs.Trueh - mdTs.Section.Ht) / 2 - (z1 + Wr1)) * mdTs.Trueb * phy2d
                        If NEd >= NT - Nc Then
                            zANP = (mdTs.Trueh - mdTs.Section.Ht) / 2 - (NEd + Nc - NT) / (mdTs.Trueb * phy2d)
                        End If
                    End If
                End If

                ' Any branch above that solved for zANP leaves it positive. Otherwise the loop
                ' moves on to the next layer, with a higher z1.
                If zANP > 0.0# Then

                    'calculate ponderal section modules of the concrete part
                    MNVRd = mdTs.Trueb * zANP * phy2d * (mdTs.Trueh - zANP) / 2

                    'add MNVRd due to the reinforcement
                    For j = 1 To mdTs.nbLayers
                        ' D has the same value as Wr1, so layers straddling the plane are split
                        ' with the same square geometry used in the force sums.
                        D = 0.5 * Math.Sqrt(Math.PI) * mdTs.TrueLongDiameter
                        ' A layer straddles the plane when zANP lies within D/2 of mdTs.z(j − 1).
                        ' Example: zANP = 200, mdTs.z(j − 1) = 205 and D ≈ 17.72. Then 13.86 of
                        ' the square is above, at physd − phy2d with its centroid at 206.93. The
                        ' other 3.86 is below, at physd, and is subtracted.
                        If Math.Abs(zANP - mdTs.z(j - 1)) < D / 2 Then
                            'add MNVRd due to the part of the layer above the neutral plane
                            MNVRd += mdTs.Nz(j - 1) * D * (mdTs.z(j - 1) + D / 2 - zANP) * ((mdTs.z(j - 1) + D / 2 + zANP) / 2 - mdTs.Trueh / 2) * (physd - phy2d)
                            'substract MNVRd due to the part of the layer below the neutral plane
                            MNVRd -= mdTs.Nz(j - 1) * D * (zANP - (mdTs.z(j - 1) - D / 2)) * ((mdTs.z(j - 1) - D / 2 + zANP) / 2 - mdTs.Trueh / 2) * physd
                        ElseIf mdTs.z(j - 1) > zANP Then
                            ' A whole layer above the plane adds bar area times its lever to
                            ' Trueh/2 at physd − phy2d. In the next branch, a layer below has its
                            ' full physd subtracted, because concrete under the plane carries
                            ' nothing. A layer under mid-height therefore adds resistance through
                            ' its negative lever.
                            MNVRd += mdTs.Nz(j - 1) * (Math.PI * mdTs.TrueLongDiameter ^ 2 / 4) * (mdTs.z(j - 1) - mdTs.Trueh / 2) * (physd - phy2d)
                        Else
                            MNVRd -= mdTs.Nz(j - 1) * (Math.PI * mdTs.TrueLongDiameter ^ 2 / 4) * (mdTs.z(j - 1) - mdTs.Trueh / 2) * physd
                        End If
                    Next j
                    ' Returns with the plane below the steel section, between or inside
                    ' reinforcement layers.
                    Exit Sub
                End If
            End If
        Next i

        'neutral plane in the bottom flange, at a reinforcement layer
        boolPartialDesignResistance = False
        ' Bottom flange zone, first pass. Each layer whose square overlaps the band from (Trueh −
        ' Ht)/2 to (Trueh − Ht)/2 + Tf gives a starting level z1.
        For i = 1 To mdTs.nbLayers

            'calculate the position of the bottom edge of the considered reinforcement layer
            Wr1 = Math.Sqrt(Math.PI) * mdTs.TrueLongDiameter / 2
            z1 = mdTs.z(i - 1) - Wr1 / 2

            If z1 + Wr1 > (mdTs.Trueh - mdTs.Section.Ht) / 2 And z1 < (mdTs.Trueh - mdTs.Section.Ht) / 2 + mdTs.Section.Tf Then
                As_tension = 0.0#
                As_compression = 0.0#
                For j = 1 To mdTs.nbLayers
                    If j < i Then 'Careful, i is not starting from 0
                        As_compression += mdTs.Nz(j - 1) * Math.PI * mdTs.TrueLongDiameter ^ 2 / 4
                    Else
                        As_tension += mdTs.Nz(j - 1) * Math.PI * mdTs.TrueLongDiameter ^ 2 / 4
                    End If
                Next j

                'axial force limit in steel reinforcement rebars in tension
                NT = As_tension * physd
                'axial force limit in steel reinforcement rebars in compression
                Nc = As_compression * physd

                ' There are two starting states. Either z1 is under the flange, with all steel
                ' above it, or z1 is inside the flange. In the second case the flange splits into
                ' Bf·((Trueh − Ht)/2 + Tf − z1) above (plus the other Bf·Tf, hence the 2·Tf in the
                ' bracket) and Bf·(z1 − (Trueh − Ht)/2) below.
                If z1 < (mdTs.Trueh - mdTs.Section.Ht) / 2 Then
                    NT = NT + 2 * mdTs.Section.Bf * mdTs.Section.Tf * phy1d + (Aa - 2 * mdTs.Section.Bf * mdTs.Section.Tf) * (1 - rho) * phy1d
                    A_concrete = mdTs.Trueb * (mdTs.Trueh - z1) - Aa
                    NT += (A_concrete - As_tension) * phy2d
                Else
                    NT = NT + mdTs.Section.Bf * (2 * mdTs.Section.Tf + (mdTs.Trueh - mdTs.Section.Ht) / 2 - z1) * phy1d + (Aa - 2 * mdTs.Section.Bf * mdTs.Section.Tf) * (1 - rho) * phy1d
                    Nc += mdTs.Section.Bf * (z1 - (mdTs.Trueh - mdTs.Section.Ht) / 2) * phy1d
                    ' Only the steel that lies above z1 is removed from the concrete rectangle.
                    ' The flange part under z1 is outside that rectangle already.
                    A_concrete = mdTs.Trueb * (mdTs.Trueh - z1) - (Aa - mdTs.Section.Bf * (z1 - (mdTs.Trueh - mdTs.Section.Ht) / 2))
                    NT += (A_concrete - As_tension) * phy2d
                End If

                ' The plane is below z1 but still inside the flange band. A unit drop adds the
                ' concrete beside the flange, width Trueb − Bf, once and the flange steel twice,
                ' hence this divisor.
                If NEd >= NT - Nc And z1 >= (mdTs.Trueh - mdTs.Section.Ht) / 2 Then
                    zANP = z1 - (NEd + Nc - NT) / ((mdTs.Trueb - mdTs.Section.Bf) * phy2d + 2 * mdTs.Section.Bf * phy1d)
                ElseIf NEd < NT - Nc Then
                    ' Layer top still inside the flange band. The level rises to z1 + Wr1, moving
                    ' the bar strip and any flange steel between the flange underside (or z1) and
                    ' z1 + Wr1 from NT to Nc. The remaining concrete of that strip leaves NT.
                    If z1 + Wr1 <= (mdTs.Trueh - mdTs.Section.Ht) / 2 + mdTs.Section.Tf Then
                        NT -= mdTs.Nz(i - 1) * Wr1 ^ 2 * physd
                        Nc += mdTs.Nz(i - 1) * Wr1 ^ 2 * physd

                        If z1 < (mdTs.Trueh - mdTs.Section.Ht) / 2 Then
                            NT -= (z1 + Wr1 - (mdTs.Trueh - mdTs.Section.Ht) / 2) * mdTs.Section.Bf * phy1d
                            Nc += (z1 + Wr1 - (mdTs.Trueh - mdTs.Section.Ht) / 2) * mdTs.Section.Bf * phy1d
                            ' The concrete in the strip is the full Wr1 band minus the bar squares
                            ' minus the flange part lying inside the strip.
                            NT -= (Wr1 * (mdTs.Trueb - mdTs.Nz(i - 1) * Wr1) - (z1 + Wr1 - (mdTs.Trueh - mdTs.Section.Ht) / 2) * mdTs.Section.Bf) * phy2d
                        Else
                            NT -= Wr1 * mdTs.Section.Bf * phy1d
                            Nc += Wr1 * mdTs.Section.Bf * phy1d
                            NT -= Wr1 * (mdTs.Trueb - mdTs.Nz(i - 1) * Wr1 - mdTs.Section.Bf) * phy2d
                        End If

                        If NEd >= NT - Nc Then
                            ' Within the layer band a unit drop moves concrete once and both bar
                            ' and flange steel twice, so all three appear in the divisor.
                            zANP = z1 + Wr1 - (NEd + Nc - NT) / ((mdTs.Trueb - mdTs.Nz(i - 1) * Wr1 - mdTs.Section.Bf) * phy2d + 2 * mdTs.Nz(i - 1) * Wr1 * physd + 2 * mdTs.Section.Bf * phy1d)
                        ElseIf mdTs.z(i) - Math.Sqrt(Math.PI) * mdTs.TrueLongDiameter / 4 > (mdTs.Trueh - mdTs.Section.Ht) / 2 + mdTs.Section.Tf Then
                            NT -= ((mdTs.Trueh - mdTs.Section.Ht) / 2 + mdTs.Section.Tf - (z1 + Wr1)) * mdTs.Section.Bf * phy1d
                            Nc += ((mdTs.Trueh - mdTs.Section.Ht) / 2 + mdTs.Section.Tf - (z1 + Wr1)) * mdTs.Section.Bf * phy1d
                            NT -= ((mdTs.Trueh - mdTs.Section.Ht) / 2 + mdTs.Section.Tf - (z1 + Wr1)) * (mdTs.bc - mdTs.Section.Bf) * phy2d
                            If NEd >= NT - Nc Then
                                zANP = (mdTs.Trueh - mdTs.Section.Ht) / 2 + mdTs.Section.Tf - (NEd + Nc - NT) / ((mdTs.Trueb - mdTs.Section.Bf) * phy2d + 2 * mdTs.Section.Bf * phy1d)
                            End If
                        End If
                    Else
                        ' The layer extends past the flange top. The level jumps straight from z1
                        ' to the flange top, moving flange and bar steel of that height into Nc
                        ' and dropping the concrete beside them. The plane is then solved down
                        ' from the flange top.
                        NT -= ((mdTs.Trueh - mdTs.Section.Ht) / 2 + mdTs.Section.Tf - z1) * mdTs.Section.Bf * phy1d
                        Nc += ((mdTs.Trueh - mdTs.Section.Ht) / 2 + mdTs.Section.Tf - z1) * mdTs.Section.Bf * phy1d
                        NT -= mdTs.Nz(i - 1) * Wr1 * ((mdTs.Trueh - mdTs.Section.Ht) / 2 + mdTs.Section.Tf - z1) * physd
                        Nc += mdTs.Nz(i - 1) * Wr1 * ((mdTs.Trueh - mdTs.Section.Ht) / 2 + mdTs.Section.Tf - z1) * physd
                        NT -= ((mdTs.Trueh - mdTs.Section.Ht) / 2 + mdTs.Section.Tf - z1) * (mdTs.Trueb - mdTs.Nz(i - 1) * Wr1 - mdTs.Section.Bf) * phy2d

                        If NEd >= NT - Nc Then
                            zANP = (mdTs.Trueh - mdTs.Section.Ht) / 2 + mdTs.Section.Tf - (NEd + Nc - NT) / ((mdTs.Trueb - mdTs.Nz(i - 1) * Wr1 - mdTs.Section.Bf) * phy2d + 2 * mdTs.Nz(i - 1) * Wr1 * physd + 2 * mdTs.Section.Bf * phy1d)
                        End If
                    End If
                End If

                ' zANP > 0 again marks success. The flag is raised, and the moment is built from
                ' the flange, concrete and replaced-concrete terms followed by the shared rebar
                ' loop.
                If zANP > 0.0# Then
                    boolPartialDesignResistance = True
                    'calculate ponderal section modules of the bottom flange
                    MNVRd = mdTs.Section.Bf * (zANP - (mdTs.Trueh - mdTs.Section.Ht) / 2) * phy1d * (mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - zANP)

                    'calculate ponderal section modules of the concrete part
                    MNVRd += mdTs.Trueb * zANP * phy2d * (mdTs.Trueh - zANP) / 2

                    'substract the concrete replaced by the bottom flange
                    MNVRd -= mdTs.Section.Bf * (zANP - (mdTs.Trueh - mdTs.Section.Ht) / 2) * phy2d * (mdTs.Trueh / 4 + mdTs.Section.Ht / 4 - zANP / 2)

                    'add MNVRd due to the reinforcement
                    For j = 1 To mdTs.nbLayers
                        ' This rebar loop is repeated after every solved plane in this sub, so any
                        ' change to its straddle test, levers or strengths must be made in each
                        ' copy.
                        D = 0.5 * Math.Sqrt(Math.PI) * mdTs.TrueLongDiameter
                        If Math.Abs(zANP - mdTs.z(j - 1)) < D / 2 Then
                            MNVRd += mdTs.Nz(j - 1) * D * (mdTs.z(j - 1) + D / 2 - zANP) * ((mdTs.z(j - 1) + D / 2 + zANP) / 2 - mdTs.Trueh / 2) * (physd - phy2d)
                            MNVRd -= mdTs.Nz(j - 1) * D * (zANP - (mdTs.z(j - 1) - D / 2)) * ((mdTs.z(j - 1) - D / 2 + zANP) / 2 - mdTs.Trueh / 2) * physd
                        ElseIf mdTs.z(j - 1) > zANP Then
                            MNVRd += mdTs.Nz(j - 1) * (Math.PI * mdTs.TrueLongDiameter ^ 2 / 4) * (mdTs.z(j - 1) - mdTs.Trueh / 2) * (physd - phy2d)
                        Else
                            MNVRd -= mdTs.Nz(j - 1) * (Math.PI * mdTs.TrueLongDiameter ^ 2 / 4) * (mdTs.z(j - 1) - mdTs.Trueh / 2) * physd
                        End If
                    Next j
                    Exit Sub
                End If
            End If
        Next i

        ' No layer search solved the plane, so the trial level is fixed at the flange top, (Trueh
        ' − Ht)/2 + Tf. Nc holds one Bf·Tf rectangle. NT holds the other rectangle, the web and
        ' fillet area at (1 − rho), and the concrete above that level less the steel there.
        If boolPartialDesignResistance = False Then
            'neutral plane in the bottom flange, between reinforcement layers
            Nc = mdTs.Section.Bf * mdTs.Section.Tf * phy1d
            NT = mdTs.Section.Bf * mdTs.Section.Tf * phy1d + (Aa - 2 * mdTs.Section.Bf * mdTs.Section.Tf) * (1 - rho) * phy1d
            NT += (mdTs.Trueb * (mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - mdTs.Section.Tf) - (Aa - mdTs.Section.Bf * mdTs.Section.Tf)) * phy2d

            ' Each layer is split at the fixed level. A layer fully above adds Wr1² at physd −
            ' phy2d, replacing concrete already counted. A layer fully below adds Wr1² at physd to
            ' Nc. A straddling layer is divided by height at the level.
            For i = 1 To mdTs.nbLayers
                Wr1 = Math.Sqrt(Math.PI) * mdTs.TrueLongDiameter / 2
                If mdTs.z(i - 1) - Wr1 / 2 > (mdTs.Trueh - mdTs.Section.Ht) / 2 + mdTs.Section.Tf Then
                    'layer completely above the level
                    NT += mdTs.Nz(i - 1) * Wr1 ^ 2 * (physd - phy2d)
                ElseIf mdTs.z(i - 1) + Wr1 / 2 < (mdTs.Trueh - mdTs.Section.Ht) / 2 + mdTs.Section.Tf Then
                    'layer completely below the level
                    Nc += mdTs.Nz(i - 1) * Wr1 ^ 2 * physd
                Else
                    NT += mdTs.Nz(i - 1) * Wr1 * (mdTs.z(i - 1) + Wr1 / 2 - (mdTs.Trueh - mdTs.Section.Ht) / 2 - mdTs.Section.Tf) * (physd - phy2d)
                    Nc += mdTs.Nz(i - 1) * Wr1 * ((mdTs.Trueh - mdTs.Section.Ht) / 2 + mdTs.Section.Tf - (mdTs.z(i - 1) - Wr1 / 2)) * physd
                End If
            Next i

            ' NEd >= NT − Nc puts the plane inside the flange, below its top. It is found with the
            ' same flange divisor as in the layer search; otherwise the search moves on to the
            ' fillets.
            If NEd >= NT - Nc Then
                zANP = (mdTs.Trueh - mdTs.Section.Ht) / 2 + mdTs.Section.Tf - (NEd + Nc - NT) / ((mdTs.Trueb - mdTs.Section.Bf) * phy2d + 2 * mdTs.Section.Bf * phy1d)
                MNVRd = mdTs.Section.Bf * (zANP - (mdTs.Trueh - mdTs.Section.Ht) / 2) * phy1d * (mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - zANP)
                MNVRd += mdTs.Trueb * zANP * phy2d * (mdTs.Trueh - zANP) / 2
                MNVRd -= mdTs.Section.Bf * (zANP - (mdTs.Trueh - mdTs.Section.Ht) / 2) * phy2d * (mdTs.Trueh / 4 + mdTs.Section.Ht / 4 - zANP / 2)

                For j = 1 To mdTs.nbLayers
                    D = 0.5 * Math.Sqrt(Math.PI) * mdTs.TrueLongDiameter
                    If Math.Abs(zANP - mdTs.z(j - 1)) < D / 2 Then
                        MNVRd += mdTs.Nz(j - 1) * D * (mdTs.z(j - 1) + D / 2 - zANP) * ((mdTs.z(j - 1) + D / 2 + zANP) / 2 - mdTs.Trueh / 2) * (physd - phy2d)
                        MNVRd -= mdTs.Nz(j - 1) * D * (zANP - (mdTs.z(j - 1) - D / 2)) * ((mdTs.z(j - 1) - D / 2 + zANP) / 2 - mdTs.Trueh / 2) * physd
                    ElseIf mdTs.z(j - 1) > zANP Then
                        MNVRd += mdTs.Nz(j - 1) * (Math.PI * mdTs.TrueLongDiameter ^ 2 / 4) * (mdTs.z(j - 1) - mdTs.Trueh / 2) * (physd - phy2d)
                    Else
                        MNVRd -= mdTs.Nz(j - 1) * (Math.PI * mdTs.TrueLongDiameter ^ 2 / 4) * (mdTs.z(j - 1) - mdTs.Trueh / 2) * physd
                    End If
                Next j
                Exit Sub
            End If
        End If

        '======================================
        'neutral plane in the root fillets of the bottom flange
        Nc = mdTs.Section.Bf * mdTs.Section.Tf * phy1d
        NT = mdTs.Section.Bf * mdTs.Section.Tf * phy1d
        ' The coefficient 0.42920367320510344 times Rc² is used here and throughout for the fillet
        ' terms, always scaled by (1 − rho) as steel. Where both fillet terms sit on one side, the
        ' code uses 0.8584073464102069, which is exactly twice it.
        Nc += 0.42920367320510344 * mdTs.Section.Rc ^ 2 * (1 - rho) * phy1d
        NT += 0.42920367320510344 * mdTs.Section.Rc ^ 2 * (1 - rho) * phy1d
        Nc += mdTs.Section.Rc * mdTs.Section.Tw * (1 - rho) * phy1d
        NT += (mdTs.Section.Ht - 2 * mdTs.Section.Tf - mdTs.Section.Rc) * mdTs.Section.Tw * (1 - rho) * phy1d
        NT += (mdTs.Trueb * (mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - mdTs.Section.Tf - mdTs.Section.Rc) - (Aa - mdTs.Section.Bf * mdTs.Section.Tf - 0.42920367320510344 * mdTs.Section.Rc ^ 2 - mdTs.Section.Rc * mdTs.Section.Tw)) * phy2d

        ' The reinforcement is split at the fillet-top level with the same three cases as in the
        ' flange fallback.
        For i = 1 To mdTs.nbLayers
            Wr1 = Math.Sqrt(Math.PI) * mdTs.TrueLongDiameter / 2
            If mdTs.z(i - 1) - Wr1 / 2 > (mdTs.Trueh - mdTs.Section.Ht) / 2 + mdTs.Section.Tf + mdTs.Section.Rc Then
                NT += mdTs.Nz(i - 1) * Wr1 ^ 2 * (physd - phy2d)
            ElseIf mdTs.z(i - 1) + Wr1 / 2 < (mdTs.Trueh - mdTs.Section.Ht) / 2 + mdTs.Section.Tf + mdTs.Section.Rc Then
                Nc += mdTs.Nz(i - 1) * Wr1 ^ 2 * physd
            Else
                NT += mdTs.Nz(i - 1) * Wr1 * (mdTs.z(i - 1) + Wr1 / 2 - (mdTs.Trueh - mdTs.Section.Ht) / 2 - mdTs.Section.Tf - mdTs.Section.Rc) * (physd - phy2d)
                Nc += mdTs.Nz(i - 1) * Wr1 * ((mdTs.Trueh - mdTs.Section.Ht) / 2 + mdTs.Section.Tf + mdTs.Section.Rc - (mdTs.z(i - 1) - Wr1 / 2)) * physd
            End If
        Next i

        ' The flange fallback fell through only when NT − Nc at the flange top exceeded NEd, and
        ' here NT − Nc at the fillet top is at most NEd. The plane therefore lies between these
        ' two levels, and the result is interpolated between them.
        If NEd >= NT - Nc Then
            'first point : top of the root fillets of the bottom flange
            zANP_n1 = (mdTs.Trueh - mdTs.Section.Ht) / 2 + mdTs.Section.Tf + mdTs.Section.Rc
            N_n1 = NT - Nc
            MNVRd_n1 = 0.0#
            MNVRd_n1 += mdTs.Section.Bf * mdTs.Section.Tf * (mdTs.Section.Ht - mdTs.Section.Tf) * phy1d
            ' Web term. With the plane offset e = Trueh/2 − zANP from mid-height, the plastic web
            ' couple shrinks by Tw·e². Example: Ht − 2·Tf = 270 gives 18 225·Tw for e = 0 and 15
            ' 725·Tw for e = 50, both times (1 − rho)·phy1d.
            MNVRd_n1 += ((mdTs.Section.Ht - 2 * mdTs.Section.Tf) ^ 2 / 4 - (mdTs.Trueh / 2 - zANP_n1) ^ 2) * mdTs.Section.Tw * (1 - rho) * phy1d
            MNVRd_n1 += 0.42920367320510344 * mdTs.Section.Rc ^ 2 * (mdTs.Section.Ht - 2 * mdTs.Section.Tf - 0.446736 * mdTs.Section.Rc) * (1 - rho) * phy1d
            MNVRd_n1 += (mdTs.Trueh - zANP_n1) * mdTs.Trueb * phy2d * zANP_n1 / 2
            MNVRd_n1 -= mdTs.Section.Bf * mdTs.Section.Tf * (mdTs.Section.Ht / 2 - mdTs.Section.Tf / 2) * phy2d
            MNVRd_n1 -= 0.42920367320510344 * mdTs.Section.Rc ^ 2 * (mdTs.Section.Ht / 2 - mdTs.Section.Tf - 0.223368 * mdTs.Section.Rc) * phy2d
            MNVRd_n1 -= mdTs.Section.Tw * mdTs.Section.Rc * (mdTs.Section.Ht / 2 - mdTs.Section.Tf - mdTs.Section.Rc / 2) * phy2d

            For j = 1 To mdTs.nbLayers
                D = 0.5 * Math.Sqrt(Math.PI) * mdTs.TrueLongDiameter
                If Math.Abs(zANP_n1 - mdTs.z(j - 1)) < D / 2 Then
                    MNVRd_n1 += mdTs.Nz(j - 1) * D * (mdTs.z(j - 1) + D / 2 - zANP_n1) * ((mdTs.z(j - 1) + D / 2 + zANP_n1) / 2 - mdTs.Trueh / 2) * (physd - phy2d)
                    MNVRd_n1 -= mdTs.Nz(j - 1) * D * (zANP_n1 - (mdTs.z(j - 1) - D / 2)) * ((mdTs.z(j - 1) - D / 2 + zANP_n1) / 2 - mdTs.Trueh / 2) * physd
                ElseIf mdTs.z(j - 1) > zANP_n1 Then
                    MNVRd_n1 += mdTs.Nz(j - 1) * (Math.PI * mdTs.TrueLongDiameter ^ 2 / 4) * (mdTs.z(j - 1) - mdTs.Trueh / 2) * (physd - phy2d)
                Else
                    MNVRd_n1 -= mdTs.Nz(j - 1) * (Math.PI * mdTs.TrueLongDiameter ^ 2 / 4) * (mdTs.z(j - 1) - mdTs.Trueh / 2) * physd
                End If
            Next j

            'second point : top of the bottom flange
            zANP_n2 = zANP_n1 - mdTs.Section.Rc
            ' Second point, at the flange top, with zANP_n2 = zANP_n1 − Rc. Here the lower flange
            ' rectangle is the only steel in Nc, while both fillet terms, the full web and the
            ' concrete above the flange top are in NT.
            Nc = mdTs.Section.Bf * mdTs.Section.Tf * phy1d
            NT = mdTs.Section.Bf * mdTs.Section.Tf * phy1d
            NT += 0.8584073464102069 * mdTs.Section.Rc ^ 2 * (1 - rho) * phy1d
            NT += (mdTs.Section.Ht - 2 * mdTs.Section.Tf) * mdTs.Section.Tw * (1 - rho) * phy1d
            NT += (mdTs.Trueb * (mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - mdTs.Section.Tf) - (Aa - mdTs.Section.Bf * mdTs.Section.Tf)) * phy2d

            For i = 1 To mdTs.nbLayers
                Wr1 = Math.Sqrt(Math.PI) * mdTs.TrueLongDiameter / 2
                ' The reinforcement is split again, now at zANP_n2, so N_n2 and MNVRd_n2 describe
                ' the plane exactly at the flange top.
                If mdTs.z(i - 1) - Wr1 / 2 > zANP_n2 Then
                    NT += mdTs.Nz(i - 1) * Wr1 ^ 2 * (physd - phy2d)
                ElseIf mdTs.z(i - 1) + Wr1 / 2 < zANP_n2 Then
                    Nc += mdTs.Nz(i - 1) * Wr1 ^ 2 * physd
                Else
                    NT += mdTs.Nz(i - 1) * Wr1 * (mdTs.z(i - 1) + Wr1 / 2 - zANP_n2) * (physd - phy2d)
                    Nc += mdTs.Nz(i - 1) * Wr1 * (zANP_n2 - (mdTs.z(i - 1) - Wr1 / 2)) * physd
                End If
            Next i

            ' N_n2 is larger than N_n1 because the lower level adds the Rc-high band of concrete,
            ' fillet and web to NT.
            N_n2 = NT - Nc
            MNVRd_n2 = 0.0#
            MNVRd_n2 += mdTs.Section.Bf * mdTs.Section.Tf * (mdTs.Section.Ht - mdTs.Section.Tf) * phy1d
            MNVRd_n2 += (mdTs.Trueh - zANP_n2) * mdTs.Trueb * phy2d * zANP_n2 / 2
            MNVRd_n2 -= mdTs.Section.Bf * mdTs.Section.Tf * (mdTs.Section.Ht / 2 - mdTs.Section.Tf / 2) * phy2d

            For j = 1 To mdTs.nbLayers
                D = 0.5 * Math.Sqrt(Math.PI) * mdTs.TrueLongDiameter
                If Math.Abs(zANP_n2 - mdTs.z(j - 1)) < D / 2 Then
                    MNVRd_n2 += mdTs.Nz(j - 1) * D * (mdTs.z(j - 1) + D / 2 - zANP_n2) * ((mdTs.z(j - 1) + D / 2 + zANP_n2) / 2 - mdTs.Trueh / 2) * (physd - phy2d)
                    MNVRd_n2 -= mdTs.Nz(j - 1) * D * (zANP_n2 - (mdTs.z(j - 1) - D / 2)) * ((mdTs.z(j - 1) - D / 2 + zANP_n2) / 2 - mdTs.Trueh / 2) * physd
                ElseIf mdTs.z(j - 1) > zANP_n2 Then
                    MNVRd_n2 += mdTs.Nz(j - 1) * (Math.PI * mdTs.TrueLongDiameter ^ 2 / 4) * (mdTs.z(j - 1) - mdTs.Trueh / 2) * (physd - phy2d)
                Else
                    MNVRd_n2 -= mdTs.Nz(j - 1) * (Math.PI * mdTs.TrueLongDiameter ^ 2 / 4) * (mdTs.z(j - 1) - mdTs.Trueh / 2) * physd
                End If
            Next j

            'linear interpolation between both points
            zANP = zANP_n1 + (NEd - N_n1) * (zANP_n2 - zANP_n1) / (N_n2 - N_n1)
            ' zANP and MNVRd are both taken linearly in NEd between the two points. Example:
            ' zANP_n1 = 150 with N_n1 = 3 000 kN, zANP_n2 = 130 with N_n2 = 3 600 kN, and NEd = 3
            ' 300 kN give a fraction of 0.5. So zANP = 140, and MNVRd lies midway between MNVRd_n1
            ' and MNVRd_n2.
            MNVRd = MNVRd_n1 + (NEd - N_n1) * (MNVRd_n2 - MNVRd_n1) / (N_n2 - N_n1)
            Exit Sub
        End If

        '=======================================================================
        'neutral plane in the web, at a reinforcement layer
        boolPartialDesignResistance = False
        ' Web zone. Each layer whose square overlaps the band between the two fillet tops, from
        ' (Trueh − Ht)/2 + Tf + Rc up to (Trueh + Ht)/2 − Tf − Rc, gives a starting level z1.
        For i = 1 To mdTs.nbLayers
            'calculate the position of the bottom edge of the considered reinforcement layer
            Wr1 = Math.Sqrt(Math.PI) * mdTs.TrueLongDiameter / 2
            z1 = mdTs.z(i - 1) - Wr1 / 2

            If z1 + Wr1 > mdTs.Trueh / 2 - mdTs.Section.Ht / 2 + mdTs.Section.Tf + mdTs.Section.Rc And z1 < mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - mdTs.Section.Tf - mdTs.Section.Rc Then
                As_tension = 0.0#
                As_compression = 0.0#
                For j = 1 To mdTs.nbLayers
                    If j < i Then 'Careful, i should not start from 0
                        As_compression += mdTs.Nz(j - 1) * Math.PI * mdTs.TrueLongDiameter ^ 2 / 4
                    Else
                        As_tension += mdTs.Nz(j - 1) * Math.PI * mdTs.TrueLongDiameter ^ 2 / 4
                    End If
                Next j

                'axial force limit in steel reinforcement rebars in tension
                NT = As_tension * physd
                'axial force limit in steel reinforcement rebars in compression
                Nc = As_compression * physd

                'top flange and its root fillets
                NT += mdTs.Section.Bf * mdTs.Section.Tf * phy1d
                ' The upper flange and its fillet term are added to NT unconditionally, because in
                ' this zone z1 stays below (Trueh + Ht)/2 − Tf − Rc.
                NT += 0.42920367320510344 * mdTs.Section.Rc ^ 2 * (1 - rho) * phy1d
                A_concrete = mdTs.Trueb * (mdTs.Trueh - z1)

                ' There are four starting states, depending on where z1 falls: under the steel,
                ' inside the bottom flange, inside the bottom fillets, or in the web. Each decides
                ' which part of the lower flange, fillets and web goes to NT or to Nc, and which
                ' steel is cut from A_concrete.
                If z1 < mdTs.Trueh / 2 - mdTs.Section.Ht / 2 Then
                    NT += mdTs.Section.Bf * mdTs.Section.Tf * phy1d
                    NT += 0.42920367320510344 * mdTs.Section.Rc ^ 2 * (1 - rho) * phy1d
                    NT += (mdTs.Section.Ht - 2 * mdTs.Section.Tf) * mdTs.Section.Tw * (1 - rho) * phy1d
                    A_concrete -= Aa
                ElseIf z1 < mdTs.Trueh / 2 - mdTs.Section.Ht / 2 + mdTs.Section.Tf Then
                    NT += mdTs.Section.Bf * (mdTs.Trueh / 2 - mdTs.Section.Ht / 2 + mdTs.Section.Tf - z1) * phy1d
                    Nc += mdTs.Section.Bf * (z1 - (mdTs.Trueh - mdTs.Section.Ht) / 2) * phy1d
                    NT += 0.42920367320510344 * mdTs.Section.Rc ^ 2 * (1 - rho) * phy1d
                    NT += (mdTs.Section.Ht - 2 * mdTs.Section.Tf) * mdTs.Section.Tw * (1 - rho) * phy1d
                    A_concrete -= Aa - mdTs.Section.Bf * (z1 - (mdTs.Trueh - mdTs.Section.Ht) / 2)
                ElseIf z1 < mdTs.Trueh / 2 - mdTs.Section.Ht / 2 + mdTs.Section.Tf + mdTs.Section.Rc Then
                    'the considered level cuts the root fillets of the bottom flange
                    Nc += mdTs.Section.Bf * mdTs.Section.Tf * phy1d
                    ' Inside the bottom fillets, theta comes from the height between z1 and the
                    ' fillet top divided by Rc. The branch test keeps that ratio in (0, 1], so
                    ' Math.Asin is defined. Example: z1 just under the fillet top gives theta near
                    ' 0 and A_segment near 0, which leaves almost the whole fillet term in Nc.
                    theta = Math.Asin((mdTs.Trueh / 2 - mdTs.Section.Ht / 2 + mdTs.Section.Tf + mdTs.Section.Rc - z1) / mdTs.Section.Rc)
                    ' A_segment = (2·sinθ − sinθ·cosθ − θ)·Rc²/2 is the fillet area taken as lying
                    ' above z1. It is doubled wherever it is used, and the remainder of the fixed
                    ' fillet term goes to Nc.
                    A_segment = (2 * Math.Sin(theta) - Math.Sin(theta) * Math.Cos(theta) - theta) * mdTs.Section.Rc ^ 2 / 2
                    NT += 2 * A_segment * (1 - rho) * phy1d
                    Nc += (0.42920367320510344 * mdTs.Section.Rc ^ 2 - 2 * A_segment) * (1 - rho) * phy1d
                    NT += ((mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf - z1) * mdTs.Section.Tw * (1 - rho) * phy1d
                    Nc += (z1 - (mdTs.Trueh - mdTs.Section.Ht) / 2 - mdTs.Section.Tf) * mdTs.Section.Tw * (1 - rho) * phy1d
                    A_concrete -= mdTs.Section.Bf * mdTs.Section.Tf
                    A_concrete -= 0.42920367320510344 * mdTs.Section.Rc ^ 2
                    A_concrete -= ((mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf - z1) * mdTs.Section.Tw
                    A_concrete -= 2 * A_segment
                Else
                    Nc += mdTs.Section.Bf * mdTs.Section.Tf * phy1d
                    Nc += 0.42920367320510344 * mdTs.Section.Rc ^ 2 * (1 - rho) * phy1d
                    NT += ((mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf - z1) * mdTs.Section.Tw * (1 - rho) * phy1d
                    Nc += (z1 - (mdTs.Trueh - mdTs.Section.Ht) / 2 - mdTs.Section.Tf) * mdTs.Section.Tw * (1 - rho) * phy1d
                    A_concrete -= mdTs.Section.Bf * mdTs.Section.Tf
                    A_concrete -= 0.42920367320510344 * mdTs.Section.Rc ^ 2
                    A_concrete -= ((mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf - z1) * mdTs.Section.Tw
                End If

                ' The bar area above z1 is taken out of the concrete before it is priced, since
                ' those bars are already in NT at physd.
                A_concrete -= As_tension
                NT += A_concrete * phy2d

                ' The plane is below z1 but above the bottom fillet band. Only the web and the
                ' concrete beside it change per unit height, giving (Trueb − Tw)·phy2d + 2·Tw·(1 −
                ' rho)·phy1d.
                If NEd >= NT - Nc And z1 > mdTs.Trueh / 2 - mdTs.Section.Ht / 2 + mdTs.Section.Tf + mdTs.Section.Rc Then
                    zANP = z1 - (NEd + Nc - NT) / ((mdTs.Trueb - mdTs.Section.Tw) * phy2d + 2 * mdTs.Section.Tw * (1 - rho) * phy1d)
                ElseIf NEd < NT - Nc Then
                    ' Layer top inside the web band. The level rises to z1 + Wr1. The four
                    ' subcases move whatever steel lies between z1 and z1 + Wr1 (lower flange,
                    ' fillets, web) from NT to Nc, then rebuild A_concrete for just that strip
                    ' before removing it from NT.
                    If z1 + Wr1 <= mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - mdTs.Section.Tf - mdTs.Section.Rc Then
                        NT -= mdTs.Nz(i - 1) * Wr1 ^ 2 * physd
                        Nc += mdTs.Nz(i - 1) * Wr1 ^ 2 * physd

                        If z1 < mdTs.Trueh / 2 - mdTs.Section.Ht / 2 Then
                            NT -= mdTs.Section.Bf * mdTs.Section.Tf * phy1d
                            Nc += mdTs.Section.Bf * mdTs.Section.Tf * phy1d
                            NT -= 0.42920367320510344 * mdTs.Section.Rc ^ 2 * (1 - rho) * phy1d
                            Nc += 0.42920367320510344 * mdTs.Section.Rc ^ 2 * (1 - rho) * phy1d
                            NT -= (z1 + Wr1 - (mdTs.Trueh - mdTs.Section.Ht) / 2 - mdTs.Section.Tf) * mdTs.Section.Tw * (1 - rho) * phy1d
                            Nc += (z1 + Wr1 - (mdTs.Trueh - mdTs.Section.Ht) / 2 - mdTs.Section.Tf) * mdTs.Section.Tw * (1 - rho) * phy1d
                            A_concrete = mdTs.Trueb * Wr1
                            A_concrete -= mdTs.Nz(i - 1) * Wr1 ^ 2
                            A_concrete -= mdTs.Section.Bf * mdTs.Section.Tf
                            A_concrete -= 0.42920367320510344 * mdTs.Section.Rc ^ 2
                            A_concrete -= (z1 + Wr1 - (mdTs.Trueh - mdTs.Section.Ht) / 2 - mdTs.Section.Tf) * mdTs.Section.Tw
                            NT -= A_concrete * phy2d
                        ElseIf z1 < mdTs.Trueh / 2 - mdTs.Section.Ht / 2 + mdTs.Section.Tf Then
                            NT -= mdTs.Section.Bf * (mdTs.Trueh / 2 - mdTs.Section.Ht / 2 + mdTs.Section.Tf - z1) * phy1d
                            Nc += mdTs.Section.Bf * (mdTs.Trueh / 2 - mdTs.Section.Ht / 2 + mdTs.Section.Tf - z1) * phy1d
                            NT -= 0.42920367320510344 * mdTs.Section.Rc ^ 2 * (1 - rho) * phy1d
                            Nc += 0.42920367320510344 * mdTs.Section.Rc ^ 2 * (1 - rho) * phy1d
                            NT -= (z1 + Wr1 - (mdTs.Trueh - mdTs.Section.Ht) / 2 - mdTs.Section.Tf) * mdTs.Section.Tw * (1 - rho) * phy1d
                            Nc += (z1 + Wr1 - (mdTs.Trueh - mdTs.Section.Ht) / 2 - mdTs.Section.Tf) * mdTs.Section.Tw * (1 - rho) * phy1d
                            A_concrete = mdTs.Trueb * Wr1
                            A_concrete -= mdTs.Nz(i - 1) * Wr1 ^ 2
                            A_concrete -= mdTs.Section.Bf * (mdTs.Trueh / 2 - mdTs.Section.Ht / 2 + mdTs.Section.Tf - z1)
                            A_concrete -= 0.42920367320510344 * mdTs.Section.Rc ^ 2
                            A_concrete -= (z1 + Wr1 - (mdTs.Trueh - mdTs.Section.Ht) / 2 - mdTs.Section.Tf) * mdTs.Section.Tw
                            NT -= A_concrete * phy2d
                        ElseIf z1 < mdTs.Trueh / 2 - mdTs.Section.Ht / 2 + mdTs.Section.Tf + mdTs.Section.Rc Then
                            theta = Math.Asin((mdTs.Trueh / 2 - mdTs.Section.Ht / 2 + mdTs.Section.Tf + mdTs.Section.Rc - z1) / mdTs.Section.Rc)
                            A_segment = (2 * Math.Sin(theta) - Math.Sin(theta) * Math.Cos(theta) - theta) * mdTs.Section.Rc ^ 2 / 2
                            NT -= 2 * A_segment * (1 - rho) * phy1d
                            Nc += 2 * A_segment * (1 - rho) * phy1d
                            NT -= Wr1 * mdTs.Section.Tw * (1 - rho) * phy1d
                            Nc += Wr1 * mdTs.Section.Tw * (1 - rho) * phy1d
                            A_concrete = mdTs.Trueb * Wr1
                            A_concrete -= mdTs.Nz(i - 1) * Wr1 ^ 2
                            A_concrete -= 2 * A_segment
                            A_concrete -= Wr1 * mdTs.Section.Tw
                            NT -= A_concrete * phy2d
                        Else
                            NT -= Wr1 * mdTs.Section.Tw * (1 - rho) * phy1d
                            Nc += Wr1 * mdTs.Section.Tw * (1 - rho) * phy1d
                            A_concrete = (mdTs.Trueb - mdTs.Section.Tw - mdTs.Nz(i - 1) * Wr1) * Wr1
                            NT -= A_concrete * phy2d
                        End If

                        If NEd >= NT - Nc Then
                            ' The plane is inside the layer band. Its divisor combines the
                            ' concrete beside web and bars with twice the web and bar steel.
                            zANP = z1 + Wr1 - (NEd + Nc - NT) / ((mdTs.Trueb - mdTs.Section.Tw - mdTs.Nz(i - 1) * Wr1) * phy2d + 2 * mdTs.Section.Tw * (1 - rho) * phy1d + 2 * mdTs.Nz(i - 1) * Wr1 * physd)
                        ElseIf mdTs.z(i) - Math.Sqrt(Math.PI) * mdTs.TrueLongDiameter / 4 >= mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - mdTs.Section.Tf - mdTs.Section.Rc Then
                            NT -= (mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - mdTs.Section.Tf - mdTs.Section.Rc - (z1 + Wr1)) * mdTs.Section.Tw * (1 - rho) * phy1d
                            Nc += (mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - mdTs.Section.Tf - mdTs.Section.Rc - (z1 + Wr1)) * mdTs.Section.Tw * (1 - rho) * phy1d
                            NT -= (mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - mdTs.Section.Tf - mdTs.Section.Rc - (z1 + Wr1)) * (mdTs.Trueb - mdTs.Section.Tw) * phy2d
                            If NEd >= NT - Nc Then
                                zANP = mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - mdTs.Section.Tf - mdTs.Section.Rc - (NEd + Nc - NT) / ((mdTs.Trueb - mdTs.Section.Tw) * phy2d + 2 * mdTs.Section.Tw * (1 - rho) * phy1d)
                            End If
                        End If
                    Else
                        ' The layer reaches past the bottom of the top fillets. The level jumps
                        ' from z1 to that height, moving bar and web strips of that height into Nc
                        ' and removing the concrete beside them from NT.
                        NT -= mdTs.Nz(i - 1) * Wr1 * (mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - mdTs.Section.Tf - mdTs.Section.Rc - z1) * physd
                        Nc += mdTs.Nz(i - 1) * Wr1 * (mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - mdTs.Section.Tf - mdTs.Section.Rc - z1) * physd
                        NT -= (mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - mdTs.Section.Tf - mdTs.Section.Rc - z1) * mdTs.Section.Tw * (1 - rho) * phy1d
                        Nc += (mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - mdTs.Section.Tf - mdTs.Section.Rc - z1) * mdTs.Section.Tw * (1 - rho) * phy1d
                        NT -= (mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - mdTs.Section.Tf - mdTs.Section.Rc - z1) * (mdTs.Trueb - mdTs.Section.Tw - mdTs.Nz(i - 1) * Wr1) * phy2d
                        If NEd >= NT - Nc Then
                            zANP = mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - mdTs.Section.Tf - mdTs.Section.Rc - (NEd + Nc - NT) / ((mdTs.Trueb - mdTs.Section.Tw - mdTs.Nz(i - 1) * Wr1) * phy2d + 2 * mdTs.Section.Tw * (1 - rho) * phy1d + 2 * mdTs.Nz(i - 1) * Wr1 * physd)
                        End If
                    End If
                End If

                If zANP > 0.0# Then
                    boolPartialDesignResistance = True
                    ' Web-zone moment. The flange couple Bf·Tf·(Ht − Tf)·phy1d is independent of
                    ' zANP, because both flanges lie fully on opposite sides of a plane in the
                    ' web. Only the web term and the concrete terms move with zANP.
                    MNVRd = 0.0#
                    'add the plastic resistance of the flanges
                    MNVRd += mdTs.Section.Bf * mdTs.Section.Tf * (mdTs.Section.Ht - mdTs.Section.Tf) * phy1d
                    'add the plastic resistance of the web
                    MNVRd += ((mdTs.Section.Ht - 2 * mdTs.Section.Tf) ^ 2 / 4 - (mdTs.Trueh / 2 - zANP) ^ 2) * mdTs.Section.Tw * (1 - rho) * phy1d
                    'add the plastic resistance of the root fillets
                    MNVRd += 0.42920367320510344 * mdTs.Section.Rc ^ 2 * (mdTs.Section.Ht - 2 * mdTs.Section.Tf - 0.446736 * mdTs.Section.Rc) * (1 - rho) * phy1d
                    'add the concrete between the neutral plane and the top flange
                    MNVRd += (mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - mdTs.Section.Tf - zANP) * (mdTs.Trueb - mdTs.Section.Tw) * phy2d * ((mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - mdTs.Section.Tf + zANP) / 2 - mdTs.Trueh / 2)
                    MNVRd -= 0.42920367320510344 * mdTs.Section.Rc ^ 2 * (mdTs.Section.Ht / 2 - mdTs.Section.Tf - 0.223368 * mdTs.Section.Rc) * phy2d
                    'add the concrete above the top flange
                    MNVRd += (mdTs.Trueh / 2 - mdTs.Section.Ht / 2 + mdTs.Section.Tf) * mdTs.Trueb * phy2d * ((mdTs.Trueh / 2 - mdTs.Section.Ht / 2 + mdTs.Section.Tf) / 2 + (mdTs.Section.Ht / 2 - mdTs.Section.Tf))
                    'substract the concrete replaced by the top flange
                    MNVRd -= mdTs.Section.Tf * mdTs.Section.Bf * (mdTs.Section.Ht / 2 - mdTs.Section.Tf / 2) * phy2d

                    ' This is the shared rebar loop again, here with zANP somewhere in the web
                    ' band.
                    For j = 1 To mdTs.nbLayers
                        D = 0.5 * Math.Sqrt(Math.PI) * mdTs.TrueLongDiameter
                        If Math.Abs(zANP - mdTs.z(j - 1)) < D / 2 Then
                            MNVRd += mdTs.Nz(j - 1) * D * (mdTs.z(j - 1) + D / 2 - zANP) * ((mdTs.z(j - 1) + D / 2 + zANP) / 2 - mdTs.Trueh / 2) * (physd - phy2d)
                            MNVRd -= mdTs.Nz(j - 1) * D * (zANP - (mdTs.z(j - 1) - D / 2)) * ((mdTs.z(j - 1) - D / 2 + zANP) / 2 - mdTs.Trueh / 2) * physd
                        ElseIf mdTs.z(j - 1) > zANP Then
                            MNVRd += mdTs.Nz(j - 1) * (Math.PI * mdTs.TrueLongDiameter ^ 2 / 4) * (mdTs.z(j - 1) - mdTs.Trueh / 2) * (physd - phy2d)
                        Else
                            MNVRd -= mdTs.Nz(j - 1) * (Math.PI * mdTs.TrueLongDiameter ^ 2 / 4) * (mdTs.z(j - 1) - mdTs.Trueh / 2) * physd
                        End If
                    Next j
                    Exit Sub
                End If
            End If
        Next i

        ' Fallback for the web. The trial level is fixed at (Trueh + Ht)/2 − Tf − Rc. Nc holds the
        ' lower flange, the lower fillet term and the web below that level. NT holds the upper
        ' flange, the upper fillet term, the Rc web strip and the concrete above, less that steel.
        If boolPartialDesignResistance = False Then
            'neutral plane in the web, between reinforcement layers
            Nc = mdTs.Section.Bf * mdTs.Section.Tf * phy1d
            Nc += 0.42920367320510344 * mdTs.Section.Rc ^ 2 * (1 - rho) * phy1d
            Nc += mdTs.Section.Tw * (mdTs.Section.Ht - 2 * mdTs.Section.Tf - mdTs.Section.Rc) * (1 - rho) * phy1d
            NT = mdTs.Section.Bf * mdTs.Section.Tf * phy1d
            NT += 0.42920367320510344 * mdTs.Section.Rc ^ 2 * (1 - rho) * phy1d
            NT += mdTs.Section.Tw * mdTs.Section.Rc * (1 - rho) * phy1d
            NT += mdTs.Trueb * (mdTs.Trueh / 2 - mdTs.Section.Ht / 2 + mdTs.Section.Tf + mdTs.Section.Rc) * phy2d
            NT -= (mdTs.Section.Bf * mdTs.Section.Tf + 0.42920367320510344 * mdTs.Section.Rc ^ 2 + mdTs.Section.Tw * mdTs.Section.Rc) * phy2d

            For i = 1 To mdTs.nbLayers
                Wr1 = Math.Sqrt(Math.PI) * mdTs.TrueLongDiameter / 2
                ' Layers are split at the fixed level with the same three cases as in the other
                ' fallbacks.
                If mdTs.z(i - 1) - Wr1 / 2 > (mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf - mdTs.Section.Rc Then
                    NT += mdTs.Nz(i - 1) * Wr1 ^ 2 * (physd - phy2d)
                ElseIf mdTs.z(i - 1) + Wr1 / 2 < (mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf - mdTs.Section.Rc Then
                    Nc += mdTs.Nz(i - 1) * Wr1 ^ 2 * physd
                Else
                    NT += mdTs.Nz(i - 1) * Wr1 * (mdTs.z(i - 1) + Wr1 / 2 - (mdTs.Trueh + mdTs.Section.Ht) / 2 + mdTs.Section.Tf + mdTs.Section.Rc) * (physd - phy2d)
                    Nc += mdTs.Nz(i - 1) * Wr1 * ((mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf - mdTs.Section.Rc - (mdTs.z(i - 1) - Wr1 / 2)) * physd
                End If
            Next i

            ' NEd >= NT − Nc places the plane in the web below the fixed level. It is solved with
            ' the web divisor, and the moment follows the same terms as the web layer search.
            If NEd >= NT - Nc Then
                zANP = (mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf - mdTs.Section.Rc - (NEd + Nc - NT) / ((mdTs.Trueb - mdTs.Section.Tw) * phy2d + 2 * mdTs.Section.Tw * (1 - rho) * phy1d)
                MNVRd = 0.0#
                MNVRd += mdTs.Section.Bf * mdTs.Section.Tf * (mdTs.Section.Ht - mdTs.Section.Tf) * phy1d
                ' Example for the web term: Ht − 2·Tf = 270 and zANP = Trueh/2 give 18 225·Tw·(1 −
                ' rho)·phy1d. Moving the plane 50 below mid-height subtracts 2 500·Tw from the
                ' bracket.
                MNVRd += ((mdTs.Section.Ht - 2 * mdTs.Section.Tf) ^ 2 / 4 - (mdTs.Trueh / 2 - zANP) ^ 2) * mdTs.Section.Tw * (1 - rho) * phy1d
                MNVRd += 0.42920367320510344 * mdTs.Section.Rc ^ 2 * (mdTs.Section.Ht - 2 * mdTs.Section.Tf - 0.446736 * mdTs.Section.Rc) * (1 - rho) * phy1d
                MNVRd += (mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - mdTs.Section.Tf - zANP) * (mdTs.Trueb - mdTs.Section.Tw) * phy2d * ((mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - mdTs.Section.Tf + zANP) / 2 - mdTs.Trueh / 2)
                MNVRd -= 0.42920367320510344 * mdTs.Section.Rc ^ 2 * (mdTs.Section.Ht / 2 - mdTs.Section.Tf - 0.223368 * mdTs.Section.Rc) * phy2d
                MNVRd += (mdTs.Trueh / 2 - mdTs.Section.Ht / 2 + mdTs.Section.Tf) * mdTs.Trueb * phy2d * ((mdTs.Trueh / 2 - mdTs.Section.Ht / 2 + mdTs.Section.Tf) / 2 + (mdTs.Section.Ht / 2 - mdTs.Section.Tf))
                MNVRd -= mdTs.Section.Tf * mdTs.Section.Bf * (mdTs.Section.Ht / 2 - mdTs.Section.Tf / 2) * phy2d

                For j = 1 To mdTs.nbLayers
                    D = 0.5 * Math.Sqrt(Math.PI) * mdTs.TrueLongDiameter
                    If Math.Abs(zANP - mdTs.z(j - 1)) < D / 2 Then
                        MNVRd += mdTs.Nz(j - 1) * D * (mdTs.z(j - 1) + D / 2 - zANP) * ((mdTs.z(j - 1) + D / 2 + zANP) / 2 - mdTs.Trueh / 2) * (physd - phy2d)
                        MNVRd -= mdTs.Nz(j - 1) * D * (zANP - (mdTs.z(j - 1) - D / 2)) * ((mdTs.z(j - 1) - D / 2 + zANP) / 2 - mdTs.Trueh / 2) * physd
                    ElseIf mdTs.z(j - 1) > zANP Then
                        MNVRd += mdTs.Nz(j - 1) * (Math.PI * mdTs.TrueLongDiameter ^ 2 / 4) * (mdTs.z(j - 1) - mdTs.Trueh / 2) * (physd - phy2d)
                    Else
                        MNVRd -= mdTs.Nz(j - 1) * (Math.PI * mdTs.TrueLongDiameter ^ 2 / 4) * (mdTs.z(j - 1) - mdTs.Trueh / 2) * physd
                    End If
                Next j
                Exit Sub
            End If
        End If

        '============================================================================================
        'neutral plane in the root fillets of the top flange
        Nc = mdTs.Section.Bf * mdTs.Section.Tf * phy1d
        NT = mdTs.Section.Bf * mdTs.Section.Tf * phy1d
        Nc += 0.8584073464102069 * mdTs.Section.Rc ^ 2 * (1 - rho) * phy1d
        Nc += (mdTs.Section.Ht - 2 * mdTs.Section.Tf) * mdTs.Section.Tw * (1 - rho) * phy1d
        NT += (mdTs.Trueb * (mdTs.Trueh / 2 - mdTs.Section.Ht / 2 + mdTs.Section.Tf) - mdTs.Section.Bf * mdTs.Section.Tf) * phy2d

        For i = 1 To mdTs.nbLayers
            Wr1 = Math.Sqrt(Math.PI) * mdTs.TrueLongDiameter / 2
            If mdTs.z(i - 1) - Wr1 / 2 > (mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf Then
                NT += mdTs.Nz(i - 1) * Wr1 ^ 2 * (physd - phy2d)
            ElseIf mdTs.z(i - 1) + Wr1 / 2 < (mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf Then
                Nc += mdTs.Nz(i - 1) * Wr1 ^ 2 * physd
            Else
                NT += mdTs.Nz(i - 1) * Wr1 * (mdTs.z(i - 1) + Wr1 / 2 - (mdTs.Trueh + mdTs.Section.Ht) / 2 + mdTs.Section.Tf) * (physd - phy2d)
                Nc += mdTs.Nz(i - 1) * Wr1 * ((mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf - (mdTs.z(i - 1) - Wr1 / 2)) * physd
            End If
        Next i

        ' Reached only when the web fallback did not solve, so NT − Nc at the top fillet bottom
        ' exceeds NEd. Here it is at most NEd at the flange underside, and the plane is
        ' interpolated between these two levels.
        If NEd >= NT - Nc Then
            'first point : bottom of the top flange
            zANP_n1 = (mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf
            N_n1 = NT - Nc
            MNVRd_n1 = 0.0#
            MNVRd_n1 += mdTs.Section.Bf * mdTs.Section.Tf * (mdTs.Section.Ht - mdTs.Section.Tf) * phy1d
            MNVRd_n1 += (mdTs.Trueh - zANP_n1) * mdTs.Trueb * phy2d * zANP_n1 / 2
            ' Bf·Tf·(Ht − Tf)/2 here equals Bf·Tf·(Ht/2 − Tf/2) in the other zones, the concrete
            ' replaced by one flange.
            MNVRd_n1 -= mdTs.Section.Bf * mdTs.Section.Tf * (mdTs.Section.Ht - mdTs.Section.Tf) / 2 * phy2d

            For j = 1 To mdTs.nbLayers
                D = 0.5 * Math.Sqrt(Math.PI) * mdTs.TrueLongDiameter
                If Math.Abs(zANP_n1 - mdTs.z(j - 1)) < D / 2 Then
                    MNVRd_n1 += mdTs.Nz(j - 1) * D * (mdTs.z(j - 1) + D / 2 - zANP_n1) * ((mdTs.z(j - 1) + D / 2 + zANP_n1) / 2 - mdTs.Trueh / 2) * (physd - phy2d)
                    MNVRd_n1 -= mdTs.Nz(j - 1) * D * (zANP_n1 - (mdTs.z(j - 1) - D / 2)) * ((mdTs.z(j - 1) - D / 2 + zANP_n1) / 2 - mdTs.Trueh / 2) * physd
                ElseIf mdTs.z(j - 1) > zANP_n1 Then
                    MNVRd_n1 += mdTs.Nz(j - 1) * (Math.PI * mdTs.TrueLongDiameter ^ 2 / 4) * (mdTs.z(j - 1) - mdTs.Trueh / 2) * (physd - phy2d)
                Else
                    MNVRd_n1 -= mdTs.Nz(j - 1) * (Math.PI * mdTs.TrueLongDiameter ^ 2 / 4) * (mdTs.z(j - 1) - mdTs.Trueh / 2) * physd
                End If
            Next j

            'second point : bottom of the root fillets of the top flange
            zANP_n2 = zANP_n1 - mdTs.Section.Rc
            ' Second point, at the bottom of the top fillets. This rebuilds the same forces as the
            ' web fallback so that N_n2 matches that state.
            Nc = mdTs.Section.Bf * mdTs.Section.Tf * phy1d
            NT = mdTs.Section.Bf * mdTs.Section.Tf * phy1d
            Nc += 0.42920367320510344 * mdTs.Section.Rc ^ 2 * (1 - rho) * phy1d
            NT += 0.42920367320510344 * mdTs.Section.Rc ^ 2 * (1 - rho) * phy1d
            Nc += (mdTs.Section.Ht - 2 * mdTs.Section.Tf - mdTs.Section.Rc) * mdTs.Section.Tw * (1 - rho) * phy1d
            NT += mdTs.Section.Rc * mdTs.Section.Tw * (1 - rho) * phy1d
            NT += mdTs.Trueb * (mdTs.Trueh / 2 - mdTs.Section.Ht / 2 + mdTs.Section.Tf + mdTs.Section.Rc) * phy2d
            NT -= (mdTs.Section.Bf * mdTs.Section.Tf + 0.42920367320510344 * mdTs.Section.Rc ^ 2 + mdTs.Section.Tw * mdTs.Section.Rc) * phy2d

            For i = 1 To mdTs.nbLayers
                Wr1 = Math.Sqrt(Math.PI) * mdTs.TrueLongDiameter / 2
                If mdTs.z(i - 1) - Wr1 / 2 > zANP_n2 Then
                    NT += mdTs.Nz(i - 1) * Wr1 ^ 2 * (physd - phy2d)
                ElseIf mdTs.z(i - 1) + Wr1 / 2 < zANP_n2 Then
                    Nc += mdTs.Nz(i - 1) * Wr1 ^ 2 * physd
                Else
                    NT += mdTs.Nz(i - 1) * Wr1 * (mdTs.z(i - 1) + Wr1 / 2 - zANP_n2) * (physd - phy2d)
                    Nc += mdTs.Nz(i - 1) * Wr1 * (zANP_n2 - (mdTs.z(i - 1) - Wr1 / 2)) * physd
                End If
            Next i

            N_n2 = NT - Nc
            MNVRd_n2 = 0.0#
            MNVRd_n2 += mdTs.Section.Bf * mdTs.Section.Tf * (mdTs.Section.Ht - mdTs.Section.Tf) * phy1d
            MNVRd_n2 += ((mdTs.Section.Ht - 2 * mdTs.Section.Tf) ^ 2 / 4 - (mdTs.Trueh / 2 - zANP_n2) ^ 2) * mdTs.Section.Tw * (1 - rho) * phy1d
            MNVRd_n2 += 0.42920367320510344 * mdTs.Section.Rc ^ 2 * (mdTs.Section.Ht - 2 * mdTs.Section.Tf - 0.446736 * mdTs.Section.Rc) * (1 - rho) * phy1d
            MNVRd_n2 += (mdTs.Trueh - zANP_n2) * mdTs.Trueb * phy2d * zANP_n2 / 2
            MNVRd_n2 -= mdTs.Section.Bf * mdTs.Section.Tf * (mdTs.Section.Ht / 2 - mdTs.Section.Tf / 2) * phy2d
            MNVRd_n2 -= 0.42920367320510344 * mdTs.Section.Rc ^ 2 * (mdTs.Section.Ht / 2 - mdTs.Section.Tf - 0.223368 * mdTs.Section.Rc) * phy2d
            MNVRd_n2 -= mdTs.Section.Tw * mdTs.Section.Rc * (mdTs.Section.Ht / 2 - mdTs.Section.Tf - mdTs.Section.Rc / 2) * phy2d

            For j = 1 To mdTs.nbLayers
                D = 0.5 * Math.Sqrt(Math.PI) * mdTs.TrueLongDiameter
                If Math.Abs(zANP_n2 - mdTs.z(j - 1)) < D / 2 Then
                    MNVRd_n2 += mdTs.Nz(j - 1) * D * (mdTs.z(j - 1) + D / 2 - zANP_n2) * ((mdTs.z(j - 1) + D / 2 + zANP_n2) / 2 - mdTs.Trueh / 2) * (physd - phy2d)
                    MNVRd_n2 -= mdTs.Nz(j - 1) * D * (zANP_n2 - (mdTs.z(j - 1) - D / 2)) * ((mdTs.z(j - 1) - D / 2 + zANP_n2) / 2 - mdTs.Trueh / 2) * physd
                ElseIf mdTs.z(j - 1) > zANP_n2 Then
                    MNVRd_n2 += mdTs.Nz(j - 1) * (Math.PI * mdTs.TrueLongDiameter ^ 2 / 4) * (mdTs.z(j - 1) - mdTs.Trueh / 2) * (physd - phy2d)
                Else
                    MNVRd_n2 -= mdTs.Nz(j - 1) * (Math.PI * mdTs.TrueLongDiameter ^ 2 / 4) * (mdTs.z(j - 1) - mdTs.Trueh / 2) * physd
                End If
            Next j

            'linear interpolation between both points
            zANP = zANP_n1 + (NEd - N_n1) * (zANP_n2 - zANP_n1) / (N_n2 - N_n1)
            ' Interpolation, as in the bottom fillet zone. zANP_n2 is Rc below zANP_n1, so a
            ' larger NEd moves the plane down towards the fillet bottom.
            MNVRd = MNVRd_n1 + (NEd - N_n1) * (MNVRd_n2 - MNVRd_n1) / (N_n2 - N_n1)
            Exit Sub
        End If

        '============================================================================================
        'neutral plane in the top flange, at a reinforcement layer
        boolPartialDesignResistance = False
        ' Top flange zone. Each layer whose square overlaps the band from (Trueh + Ht)/2 − Tf to
        ' (Trueh + Ht)/2 gives a starting level z1.
        For i = 1 To mdTs.nbLayers
            'calculate the position of the bottom edge of the considered reinforcement layer
            Wr1 = Math.Sqrt(Math.PI) * mdTs.TrueLongDiameter / 2
            z1 = mdTs.z(i - 1) - Wr1 / 2

            If z1 + Wr1 > (mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf And z1 < (mdTs.Trueh + mdTs.Section.Ht) / 2 Then
                As_tension = 0.0#
                As_compression = 0.0#
                For j = 1 To mdTs.nbLayers
                    If j < i Then
                        As_compression += mdTs.Nz(j - 1) * Math.PI * mdTs.TrueLongDiameter ^ 2 / 4
                    Else
                        As_tension += mdTs.Nz(j - 1) * Math.PI * mdTs.TrueLongDiameter ^ 2 / 4
                    End If
                Next j

                'axial force limit in steel reinforcement rebars in tension
                NT = As_tension * physd
                'axial force limit in steel reinforcement rebars in compression
                Nc = As_compression * physd

                ' There are three starting states: z1 in the web under the top fillets, z1 inside
                ' the top fillets, or z1 inside the top flange. In each, the steel and concrete
                ' above z1 go to NT and the steel below to Nc.
                If z1 < (mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf - mdTs.Section.Rc Then
                    NT += mdTs.Section.Bf * mdTs.Section.Tf * phy1d
                    Nc += mdTs.Section.Bf * mdTs.Section.Tf * phy1d
                    NT += 0.42920367320510344 * mdTs.Section.Rc ^ 2 * (1 - rho) * phy1d
                    Nc += 0.42920367320510344 * mdTs.Section.Rc ^ 2 * (1 - rho) * phy1d
                    NT += ((mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf - z1) * mdTs.Section.Tw * (1 - rho) * phy1d
                    Nc += (z1 - (mdTs.Trueh - mdTs.Section.Ht) / 2 - mdTs.Section.Tf) * mdTs.Section.Tw * (1 - rho) * phy1d
                    A_concrete = mdTs.Trueb * (mdTs.Trueh - z1)
                    A_concrete -= mdTs.Section.Bf * mdTs.Section.Tf + 0.42920367320510344 * mdTs.Section.Rc ^ 2
                    A_concrete -= ((mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf - z1) * mdTs.Section.Tw
                    NT += (A_concrete - As_tension) * phy2d
                ElseIf z1 < (mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf Then
                    'the considered level cuts the root fillets of the top flange
                    NT += mdTs.Section.Bf * mdTs.Section.Tf * phy1d
                    Nc += mdTs.Section.Bf * mdTs.Section.Tf * phy1d
                    ' Here theta measures z1 above the bottom of the top fillets, and 2·A_segment
                    ' goes to Nc as the part under z1. With z1 at the fillet bottom, theta = 0 and
                    ' the whole upper fillet term stays in NT.
                    theta = Math.Asin((z1 - (mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - mdTs.Section.Tf - mdTs.Section.Rc)) / mdTs.Section.Rc)
                    A_segment = (2 * Math.Sin(theta) - Math.Sin(theta) * Math.Cos(theta) - theta) * mdTs.Section.Rc ^ 2 / 2
                    Nc += 2 * A_segment * (1 - rho) * phy1d
                    NT += (0.42920367320510344 * mdTs.Section.Rc ^ 2 - 2 * A_segment) * (1 - rho) * phy1d
                    Nc += 0.42920367320510344 * mdTs.Section.Rc ^ 2 * (1 - rho) * phy1d
                    NT += ((mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf - z1) * mdTs.Section.Tw * (1 - rho) * phy1d
                    Nc += (z1 - (mdTs.Trueh - mdTs.Section.Ht) / 2 - mdTs.Section.Tf) * mdTs.Section.Tw * (1 - rho) * phy1d
                    A_concrete = mdTs.Trueb * (mdTs.Trueh - z1)
                    A_concrete -= mdTs.Section.Bf * mdTs.Section.Tf + 0.42920367320510344 * mdTs.Section.Rc ^ 2 - 2 * A_segment
                    A_concrete -= ((mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf - z1) * mdTs.Section.Tw
                    NT += (A_concrete - As_tension) * phy2d
                Else
                    NT += mdTs.Section.Bf * ((mdTs.Trueh + mdTs.Section.Ht) / 2 - z1) * phy1d
                    ' With z1 inside the upper flange, Nc takes the flange part under z1, the
                    ' whole lower flange and the web and fillet area at (1 − rho).
                    Nc = Nc + mdTs.Section.Bf * (z1 - (mdTs.Trueh + mdTs.Section.Ht) / 2 + 2 * mdTs.Section.Tf) * phy1d + (Aa - 2 * mdTs.Section.Bf * mdTs.Section.Tf) * (1 - rho) * phy1d
                    A_concrete = mdTs.Trueb * (mdTs.Trueh - z1) - mdTs.Section.Bf * ((mdTs.Trueh + mdTs.Section.Ht) / 2 - z1)
                    NT += (A_concrete - As_tension) * phy2d
                End If

                ' The plane is below z1 but still inside the flange. It uses the flange divisor
                ' (Trueb − Bf)·phy2d + 2·Bf·phy1d.
                If NEd >= NT - Nc And z1 >= (mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf Then
                    zANP = z1 - (NEd + Nc - NT) / ((mdTs.Trueb - mdTs.Section.Bf) * phy2d + 2 * mdTs.Section.Bf * phy1d)
                ElseIf NEd < NT - Nc Then
                    ' Layer top still within the steel section. The level rises to z1 + Wr1.
                    ' A_concrete first removes the flange part from its underside up to z1 + Wr1,
                    ' then the subcases adjust it for the fillets and web inside the strip.
                    If z1 + Wr1 <= (mdTs.Trueh + mdTs.Section.Ht) / 2 Then
                        NT -= mdTs.Nz(i - 1) * Wr1 ^ 2 * physd
                        Nc += mdTs.Nz(i - 1) * Wr1 ^ 2 * physd
                        A_concrete = mdTs.Trueb * Wr1
                        A_concrete -= mdTs.Nz(i - 1) * Wr1 ^ 2
                        A_concrete -= (z1 + Wr1 - (mdTs.Trueh + mdTs.Section.Ht) / 2 + mdTs.Section.Tf) * mdTs.Section.Bf

                        If z1 < (mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf - mdTs.Section.Rc Then
                            NT -= (z1 + Wr1 - (mdTs.Trueh + mdTs.Section.Ht) / 2 + mdTs.Section.Tf) * mdTs.Section.Bf * phy1d
                            Nc += (z1 + Wr1 - (mdTs.Trueh + mdTs.Section.Ht) / 2 + mdTs.Section.Tf) * mdTs.Section.Bf * phy1d
                            NT -= 0.42920367320510344 * mdTs.Section.Rc ^ 2 * (1 - rho) * phy1d
                            Nc += 0.42920367320510344 * mdTs.Section.Rc ^ 2 * (1 - rho) * phy1d
                            NT -= ((mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf - z1) * mdTs.Section.Tw * (1 - rho) * phy1d
                            Nc += ((mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf - z1) * mdTs.Section.Tw * (1 - rho) * phy1d
                            A_concrete -= 0.42920367320510344 * mdTs.Section.Rc ^ 2
                            A_concrete -= ((mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf - z1) * mdTs.Section.Tw
                        ElseIf z1 < (mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf Then
                            NT -= (z1 + Wr1 - (mdTs.Trueh + mdTs.Section.Ht) / 2 + mdTs.Section.Tf) * mdTs.Section.Bf * phy1d
                            Nc += (z1 + Wr1 - (mdTs.Trueh + mdTs.Section.Ht) / 2 + mdTs.Section.Tf) * mdTs.Section.Bf * phy1d
                            theta = Math.Asin((z1 - (mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - mdTs.Section.Tf - mdTs.Section.Rc)) / mdTs.Section.Rc)
                            A_segment = (2 * Math.Sin(theta) - Math.Sin(theta) * Math.Cos(theta) - theta) * mdTs.Section.Rc ^ 2 / 2
                            NT -= (0.42920367320510344 * mdTs.Section.Rc ^ 2 - 2 * A_segment) * (1 - rho) * phy1d
                            Nc += (0.42920367320510344 * mdTs.Section.Rc ^ 2 - 2 * A_segment) * (1 - rho) * phy1d
                            NT -= ((mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf - z1) * mdTs.Section.Tw * (1 - rho) * phy1d
                            Nc += ((mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf - z1) * mdTs.Section.Tw * (1 - rho) * phy1d
                            A_concrete -= 0.42920367320510344 * mdTs.Section.Rc ^ 2 - 2 * A_segment
                            A_concrete -= ((mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf - z1) * mdTs.Section.Tw
                        Else
                            NT -= Wr1 * mdTs.Section.Bf * phy1d
                            Nc += Wr1 * mdTs.Section.Bf * phy1d
                            ' The earlier step removed flange area from the flange underside up to
                            ' z1 + Wr1. With z1 already inside the flange, this adds back the part
                            ' under z1, leaving Bf·Wr1 of flange in the strip.
                            A_concrete += (z1 - ((mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf)) * mdTs.Section.Bf
                        End If
                        NT -= A_concrete * phy2d

                        If NEd >= NT - Nc Then
                            ' The plane is within the layer band, which is assumed to lie in the
                            ' flange. Bars, flange and the concrete beside them all enter the
                            ' divisor.
                            zANP = z1 + Wr1 - (NEd + Nc - NT) / ((mdTs.Trueb - mdTs.Nz(i - 1) * Wr1 - mdTs.Section.Bf) * phy2d + 2 * mdTs.Nz(i - 1) * Wr1 * physd + 2 * mdTs.Section.Bf * phy1d)
                        ElseIf mdTs.z(i) - Math.Sqrt(Math.PI) * mdTs.TrueLongDiameter / 4 >= mdTs.Trueh / 2 + mdTs.Section.Ht / 2 Then
                            NT -= mdTs.Section.Bf * ((mdTs.Trueh + mdTs.Section.Ht) / 2 - (z1 + Wr1)) * phy1d
                            Nc += mdTs.Section.Bf * ((mdTs.Trueh + mdTs.Section.Ht) / 2 - (z1 + Wr1)) * phy1d
                            NT -= (mdTs.Trueb - mdTs.Section.Bf) * ((mdTs.Trueh + mdTs.Section.Ht) / 2 - (z1 + Wr1)) * phy2d
                            If NEd >= NT - Nc Then
                                zANP = (mdTs.Trueh + mdTs.Section.Ht) / 2 - (NEd + Nc - NT) / ((mdTs.Trueb - mdTs.Section.Bf) * phy2d + 2 * mdTs.Section.Bf * phy1d)
                            End If
                        End If
                    Else
                        ' The layer passes the top face. The level jumps from z1 to (Trueh +
                        ' Ht)/2, moving flange and bar strips into Nc and dropping the concrete
                        ' beside them.
                        NT -= ((mdTs.Trueh + mdTs.Section.Ht) / 2 - z1) * mdTs.Section.Bf * phy1d
                        Nc += ((mdTs.Trueh + mdTs.Section.Ht) / 2 - z1) * mdTs.Section.Bf * phy1d
                        NT -= mdTs.Nz(i - 1) * Wr1 * ((mdTs.Trueh + mdTs.Section.Ht) / 2 - z1) * physd
                        Nc += mdTs.Nz(i - 1) * Wr1 * ((mdTs.Trueh + mdTs.Section.Ht) / 2 - z1) * physd
                        NT -= ((mdTs.Trueh + mdTs.Section.Ht) / 2 - z1) * (mdTs.Trueb - mdTs.Nz(i - 1) * Wr1 - mdTs.Section.Bf) * phy2d
                        If NEd >= NT - Nc Then
                            zANP = (mdTs.Trueh + mdTs.Section.Ht) / 2 - (NEd + Nc - NT) / ((mdTs.Trueb - mdTs.Nz(i - 1) * Wr1 - mdTs.Section.Bf) * phy2d + 2 * mdTs.Nz(i - 1) * Wr1 * physd + 2 * mdTs.Section.Bf * phy1d)
                        End If
                    End If
                End If

                ' Top flange moment. Only the flange part between zANP and the top face is priced
                ' against the concrete term, and the lower flange, web and fillets do not appear
                ' in this sum.
                If zANP > 0.0# Then
                    boolPartialDesignResistance = True
                    'calculate ponderal section modules of the top flange
                    MNVRd = mdTs.Section.Bf * ((mdTs.Trueh + mdTs.Section.Ht) / 2 - zANP) * phy1d * (zANP - mdTs.Trueh / 2 + mdTs.Section.Ht / 2)
                    'calculate ponderal section modules of the concrete part
                    MNVRd += mdTs.Trueb * (mdTs.Trueh - zANP) * phy2d * zANP / 2
                    'substract the concrete replaced by the top flange
                    MNVRd -= mdTs.Section.Bf * ((mdTs.Trueh + mdTs.Section.Ht) / 2 - zANP) * phy2d * (mdTs.Section.Ht / 4 - mdTs.Trueh / 4 + zANP / 2)

                    For j = 1 To mdTs.nbLayers
                        D = 0.5 * Math.Sqrt(Math.PI) * mdTs.TrueLongDiameter
                        If Math.Abs(zANP - mdTs.z(j - 1)) < D / 2 Then
                            MNVRd += mdTs.Nz(j - 1) * D * (mdTs.z(j - 1) + D / 2 - zANP) * ((mdTs.z(j - 1) + D / 2 + zANP) / 2 - mdTs.Trueh / 2) * (physd - phy2d)
                            MNVRd -= mdTs.Nz(j - 1) * D * (zANP - (mdTs.z(j - 1) - D / 2)) * ((mdTs.z(j - 1) - D / 2 + zANP) / 2 - mdTs.Trueh / 2) * physd
                        ElseIf mdTs.z(j - 1) > zANP Then
                            MNVRd += mdTs.Nz(j - 1) * (Math.PI * mdTs.TrueLongDiameter ^ 2 / 4) * (mdTs.z(j - 1) - mdTs.Trueh / 2) * (physd - phy2d)
                        Else
                            MNVRd -= mdTs.Nz(j - 1) * (Math.PI * mdTs.TrueLongDiameter ^ 2 / 4) * (mdTs.z(j - 1) - mdTs.Trueh / 2) * physd
                        End If
                    Next j
                    Exit Sub
                End If
            End If
        Next i

        ' Fallback at the top face (Trueh + Ht)/2. All steel is in Nc: both flange rectangles,
        ' plus the rest of Aa at (1 − rho). NT is the concrete cover above, Trueb·(Trueh/2 −
        ' Ht/2).
        If boolPartialDesignResistance = False Then
            'neutral plane in the top flange, between reinforcement layers
            NT = 0.0#
            Nc = 2 * mdTs.Section.Bf * mdTs.Section.Tf * phy1d + (Aa - 2 * mdTs.Section.Bf * mdTs.Section.Tf) * (1 - rho) * phy1d
            NT += mdTs.Trueb * (mdTs.Trueh / 2 - mdTs.Section.Ht / 2) * phy2d

            For i = 1 To mdTs.nbLayers
                Wr1 = Math.Sqrt(Math.PI) * mdTs.TrueLongDiameter / 2
                If mdTs.z(i - 1) - Wr1 / 2 > (mdTs.Trueh + mdTs.Section.Ht) / 2 Then
                    NT += mdTs.Nz(i - 1) * Wr1 ^ 2 * (physd - phy2d)
                ElseIf mdTs.z(i - 1) + Wr1 / 2 < (mdTs.Trueh + mdTs.Section.Ht) / 2 Then
                    Nc += mdTs.Nz(i - 1) * Wr1 ^ 2 * physd
                Else
                    NT += mdTs.Nz(i - 1) * Wr1 * (mdTs.z(i - 1) + Wr1 / 2 - (mdTs.Trueh + mdTs.Section.Ht) / 2) * (physd - phy2d)
                    Nc += mdTs.Nz(i - 1) * Wr1 * ((mdTs.Trueh + mdTs.Section.Ht) / 2 - (mdTs.z(i - 1) - Wr1 / 2)) * physd
                End If
            Next i

            ' The plane is inside the top flange, below its face. It is solved with the flange
            ' divisor, followed by the same top flange moment terms.
            If NEd >= NT - Nc Then
                zANP = (mdTs.Trueh + mdTs.Section.Ht) / 2 - (NEd + Nc - NT) / ((mdTs.Trueb - mdTs.Section.Bf) * phy2d + 2 * mdTs.Section.Bf * phy1d)
                MNVRd = mdTs.Section.Bf * ((mdTs.Trueh + mdTs.Section.Ht) / 2 - zANP) * phy1d * (zANP - mdTs.Trueh / 2 + mdTs.Section.Ht / 2)
                MNVRd += mdTs.Trueb * (mdTs.Trueh - zANP) * phy2d * zANP / 2
                MNVRd -= mdTs.Section.Bf * ((mdTs.Trueh + mdTs.Section.Ht) / 2 - zANP) * phy2d * (mdTs.Section.Ht / 4 - mdTs.Trueh / 4 + zANP / 2)

                For j = 1 To mdTs.nbLayers
                    D = 0.5 * Math.Sqrt(Math.PI) * mdTs.TrueLongDiameter
                    If Math.Abs(zANP - mdTs.z(j - 1)) < D / 2 Then
                        MNVRd += mdTs.Nz(j - 1) * D * (mdTs.z(j - 1) + D / 2 - zANP) * ((mdTs.z(j - 1) + D / 2 + zANP) / 2 - mdTs.Trueh / 2) * (physd - phy2d)
                        MNVRd -= mdTs.Nz(j - 1) * D * (zANP - (mdTs.z(j - 1) - D / 2)) * ((mdTs.z(j - 1) - D / 2 + zANP) / 2 - mdTs.Trueh / 2) * physd
                    ElseIf mdTs.z(j - 1) > zANP Then
                        MNVRd += mdTs.Nz(j - 1) * (Math.PI * mdTs.TrueLongDiameter ^ 2 / 4) * (mdTs.z(j - 1) - mdTs.Trueh / 2) * (physd - phy2d)
                    Else
                        MNVRd -= mdTs.Nz(j - 1) * (Math.PI * mdTs.TrueLongDiameter ^ 2 / 4) * (mdTs.z(j - 1) - mdTs.Trueh / 2) * physd
                    End If
                Next j
                Exit Sub
            End If
        End If

        '============================================================================================
        'neutral plane in the concrete above the top flange
        For i = 1 To mdTs.nbLayers
            'calculate the position of the bottom edge of the considered reinforcement layer
            Wr1 = Math.Sqrt(Math.PI) * mdTs.TrueLongDiameter / 2
            ' Concrete zone above the steel, entered only when no earlier zone solved.
            z1 = mdTs.z(i - 1) - Wr1 / 2

            ' Only layers whose top edge passes (Trueh + Ht)/2 are tried here, so z1 may still lie
            ' inside the steel.
            If z1 + Wr1 > (mdTs.Trueh + mdTs.Section.Ht) / 2 Then
                As_tension = 0.0#
                As_compression = 0.0#
                For j = 1 To mdTs.nbLayers
                    If j < i Then
                        As_compression += mdTs.Nz(j - 1) * Math.PI * mdTs.TrueLongDiameter ^ 2 / 4
                    Else
                        As_tension += mdTs.Nz(j - 1) * Math.PI * mdTs.TrueLongDiameter ^ 2 / 4
                    End If
                Next j

                'axial force limit in steel reinforcement rebars in tension
                NT = As_tension * physd
                'axial force limit in steel reinforcement rebars in compression
                Nc = As_compression * physd

                ' There are four starting states, depending on where z1 falls: in the web, in the
                ' top fillets, in the top flange, or above all steel. The last case puts the whole
                ' of Aa into Nc.
                If z1 < mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - mdTs.Section.Tf - mdTs.Section.Rc Then
                    NT += mdTs.Section.Bf * mdTs.Section.Tf * phy1d
                    Nc += mdTs.Section.Bf * mdTs.Section.Tf * phy1d
                    NT += 0.42920367320510344 * mdTs.Section.Rc ^ 2 * (1 - rho) * phy1d
                    Nc += 0.42920367320510344 * mdTs.Section.Rc ^ 2 * (1 - rho) * phy1d
                    NT += ((mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf - z1) * mdTs.Section.Tw * (1 - rho) * phy1d
                    Nc += (z1 - (mdTs.Trueh - mdTs.Section.Ht) / 2 - mdTs.Section.Tf) * mdTs.Section.Tw * (1 - rho) * phy1d
                    A_concrete = (mdTs.Trueh - z1) * mdTs.Trueb
                    A_concrete -= mdTs.Section.Bf * mdTs.Section.Tf
                    A_concrete -= 0.42920367320510344 * mdTs.Section.Rc ^ 2
                    A_concrete -= ((mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf - z1) * mdTs.Section.Tw
                ElseIf z1 < mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - mdTs.Section.Tf Then
                    NT += mdTs.Section.Bf * mdTs.Section.Tf * phy1d
                    Nc += mdTs.Section.Bf * mdTs.Section.Tf * phy1d
                    theta = Math.Asin((z1 - (mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - mdTs.Section.Tf - mdTs.Section.Rc)) / mdTs.Section.Rc)
                    A_segment = (2 * Math.Sin(theta) - Math.Sin(theta) * Math.Cos(theta) - theta) * mdTs.Section.Rc ^ 2 / 2
                    NT += (0.42920367320510344 * mdTs.Section.Rc ^ 2 - 2 * A_segment) * (1 - rho) * phy1d
                    Nc += 2 * A_segment * (1 - rho) * phy1d
                    NT += ((mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf - z1) * mdTs.Section.Tw * (1 - rho) * phy1d
                    Nc += (z1 - (mdTs.Trueh - mdTs.Section.Ht) / 2 - mdTs.Section.Tf) * mdTs.Section.Tw * (1 - rho) * phy1d
                    A_concrete = (mdTs.Trueh - z1) * mdTs.Trueb
                    A_concrete -= mdTs.Section.Bf * mdTs.Section.Tf
                    A_concrete -= 0.42920367320510344 * mdTs.Section.Rc ^ 2 - 2 * A_segment
                    A_concrete -= ((mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf - z1) * mdTs.Section.Tw
                ElseIf z1 < mdTs.Trueh / 2 + mdTs.Section.Ht / 2 Then
                    NT += mdTs.Section.Bf * (mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - z1) * phy1d
                    Nc += mdTs.Section.Bf * (mdTs.Section.Tf + z1 - (mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - mdTs.Section.Tf)) * phy1d
                    Nc += 0.8584073464102069 * mdTs.Section.Rc ^ 2 * (1 - rho) * phy1d
                    Nc += (mdTs.Section.Ht - 2 * mdTs.Section.Tf) * mdTs.Section.Tw * (1 - rho) * phy1d
                    A_concrete = (mdTs.Trueh - z1) * mdTs.Trueb
                    A_concrete -= mdTs.Section.Bf * (mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - z1)
                Else
                    Nc = Nc + 2 * mdTs.Section.Bf * mdTs.Section.Tf * phy1d + (Aa - 2 * mdTs.Section.Bf * mdTs.Section.Tf) * (1 - rho) * phy1d
                    A_concrete = (mdTs.Trueh - z1) * mdTs.Trueb
                End If
                ' The concrete above z1, less bar area already priced at physd, is added to NT.
                NT += (A_concrete - As_tension) * phy2d

                ' The plane is below z1 but above the steel, so only concrete changes per unit
                ' height, at Trueb·phy2d.
                If NEd >= NT - Nc And z1 >= mdTs.Trueh / 2 + mdTs.Section.Ht / 2 Then
                    zANP = z1 - (NEd + Nc - NT) / (mdTs.Trueb * phy2d)
                Else
                    ' Otherwise the level rises to z1 + Wr1. The bars of layer i move to Nc, the
                    ' steel inside the strip moves as in the earlier zones, and the strip's
                    ' concrete less the bar squares leaves NT.
                    NT -= mdTs.Nz(i - 1) * Wr1 ^ 2 * physd
                    Nc += mdTs.Nz(i - 1) * Wr1 ^ 2 * physd

                    If z1 < mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - mdTs.Section.Tf - mdTs.Section.Rc Then
                        NT -= mdTs.Section.Bf * mdTs.Section.Tf * phy1d
                        Nc += mdTs.Section.Bf * mdTs.Section.Tf * phy1d
                        NT -= 0.42920367320510344 * mdTs.Section.Rc ^ 2 * (1 - rho) * phy1d
                        Nc += 0.42920367320510344 * mdTs.Section.Rc ^ 2 * (1 - rho) * phy1d
                        NT -= ((mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf - z1) * mdTs.Section.Tw * (1 - rho) * phy1d
                        Nc += ((mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf - z1) * mdTs.Section.Tw * (1 - rho) * phy1d
                        A_concrete = Wr1 * mdTs.Trueb
                        A_concrete -= mdTs.Section.Bf * mdTs.Section.Tf
                        A_concrete -= 0.42920367320510344 * mdTs.Section.Rc ^ 2
                        A_concrete -= ((mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf - z1) * mdTs.Section.Tw
                    ElseIf z1 < mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - mdTs.Section.Tf Then
                        NT -= mdTs.Section.Bf * mdTs.Section.Tf * phy1d
                        Nc += mdTs.Section.Bf * mdTs.Section.Tf * phy1d
                        theta = Math.Asin((z1 - (mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - mdTs.Section.Tf - mdTs.Section.Rc)) / mdTs.Section.Rc)
                        A_segment = (2 * Math.Sin(theta) - Math.Sin(theta) * Math.Cos(theta) - theta) * mdTs.Section.Rc ^ 2 / 2
                        NT -= (0.42920367320510344 * mdTs.Section.Rc ^ 2 - 2 * A_segment) * (1 - rho) * phy1d
                        Nc += (0.42920367320510344 * mdTs.Section.Rc ^ 2 - 2 * A_segment) * (1 - rho) * phy1d
                        NT -= ((mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf - z1) * mdTs.Section.Tw * (1 - rho) * phy1d
                        Nc += ((mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf - z1) * mdTs.Section.Tw * (1 - rho) * phy1d
                        A_concrete = Wr1 * mdTs.Trueb
                        A_concrete -= mdTs.Section.Bf * mdTs.Section.Tf
                        A_concrete -= 0.42920367320510344 * mdTs.Section.Rc ^ 2 - 2 * A_segment
                        A_concrete -= ((mdTs.Trueh + mdTs.Section.Ht) / 2 - mdTs.Section.Tf - z1) * mdTs.Section.Tw
                    ElseIf z1 < mdTs.Trueh / 2 + mdTs.Section.Ht / 2 Then
                        NT -= mdTs.Section.Bf * (mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - z1) * phy1d
                        Nc += mdTs.Section.Bf * (mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - z1) * phy1d
                        A_concrete = Wr1 * mdTs.Trueb
                        A_concrete -= mdTs.Section.Bf * (mdTs.Trueh / 2 + mdTs.Section.Ht / 2 - z1)
                    Else
                        A_concrete = Wr1 * mdTs.Trueb
                    End If
                    NT -= (A_concrete - mdTs.Nz(i - 1) * Wr1 ^ 2) * phy2d

                    ' The plane is inside the layer band. The divisor combines the concrete beside
                    ' the bars with twice the bar steel.
                    If NEd >= NT - Nc Then
                        zANP = z1 + Wr1 - (NEd + Nc - NT) / ((mdTs.Trueb - mdTs.Nz(i - 1) * Wr1) * phy2d + 2 * mdTs.Nz(i - 1) * Wr1 * physd)
                    ElseIf i = mdTs.nbLayers Then
                        'last layer : neutral plane in the concrete cover
                        NT -= (mdTs.Trueh - (z1 + Wr1)) * mdTs.Trueb * phy2d
                        If NEd >= NT - Nc Then
                            zANP = mdTs.Trueh - (NEd + Nc - NT) / (mdTs.Trueb * phy2d)
                        End If
                    End If
                End If

                ' If no branch up to the last layer solved for zANP, the loop ends with zANP and
                ' MNVRd still at the 0 set at the start.
                If zANP > 0.0# Then
                    'calculate ponderal section modules of the concrete part
                    MNVRd = mdTs.Trueb * zANP * phy2d * (mdTs.Trueh - zANP) / 2

                    For j = 1 To mdTs.nbLayers
                        D = 0.5 * Math.Sqrt(Math.PI) * mdTs.TrueLongDiameter
                        If Math.Abs(zANP - mdTs.z(j - 1)) < D / 2 Then
                            MNVRd += mdTs.Nz(j - 1) * D * (mdTs.z(j - 1) + D / 2 - zANP) * ((mdTs.z(j - 1) + D / 2 + zANP) / 2 - mdTs.Trueh / 2) * (physd - phy2d)
                            MNVRd -= mdTs.Nz(j - 1) * D * (zANP - (mdTs.z(j - 1) - D / 2)) * ((mdTs.z(j - 1) - D / 2 + zANP) / 2 - mdTs.Trueh / 2) * physd
                        ElseIf mdTs.z(j - 1) > zANP Then
                            MNVRd += mdTs.Nz(j - 1) * (Math.PI * mdTs.TrueLongDiameter ^ 2 / 4) * (mdTs.z(j - 1) - mdTs.Trueh / 2) * (physd - phy2d)
                        Else
                            MNVRd -= mdTs.Nz(j - 1) * (Math.PI * mdTs.TrueLongDiameter ^ 2 / 4) * (mdTs.z(j - 1) - mdTs.Trueh / 2) * physd
                        End If
                    Next j
                    Exit Sub
                End If
            End If
        Next i
    End Sub
#End Region

End Module
