' Computes the plastic neutral-axis depth zANP and the bending resistance MNVRd of a partially
' encased steel section, for a non-negative axial force NEd and a shear VzEd, and returns both
' ByRef. Design strengths come from the partial factors, and shear lowers the steel web and
' fillets through a factor Alpha. The axial force is compared with tension/compression force
' balances at trial axes to place the axis in the flange, in the web near the fillet, or in the
' concrete among the rebar layers. The moment is then found in closed form, by linear
' interpolation, or as a sum of moments about mid-height. Negative NEd returns -1 for both
' outputs, and an axial force above the plastic compression resistance returns 0.
Imports A3C
Partial Module Mod_Calculation

    'Calcul du moment résistant d'une section encastrée partiellement
    'Pas de vérification de label dans cette routine (vérifié en amont)

    Public Sub PartiallyEncasedSection_MyNVRd(ByVal MyMember As cls_Member,
                                 ByVal GammaM As Double,
                                 ByVal NEd As Double,
                                 ByVal VzEd As Double,
                                 ByRef zANP As Double,
                                 ByRef MNVRd As Double)

        'Déclaration des variables
        Dim MyPSAC As New cls_CompositeSection(MyMember.CompositeSection)
        Dim Fy, Fsk As Double
        Dim GammaS, FckC, GammaC As Double
        'Calcul
        Dim FydRd, FcdRd, fsd As Double
        Dim ARebar As Double, ASteel As Double
        Dim TempAire As Double
        ' Despite the names, Wpl_A and Wpl_Ac hold forces. Wpl_A sums the tension side and Wpl_Ac
        ' the compression side of a trial axis, so NEd >= Wpl_Ac - Wpl_A means the real axis lies
        ' at a smaller z than the trial.
        Dim Wpl_A, Wpl_Ac As Double
        Dim M_u, M_l As Double
        Dim zA As Double
        Dim P, Pm As Double
        Dim VplRd, Alpha As Double
        Dim z_u, N_u, N_l, z_l As Double
        Dim A_std, A_rebar As Double

        'Limite d'élasticité et résistance nominale des armatures
        Fy = MyPSAC.Section.LimiteFy(MyMember.ECFactors.SteelStandard, Math.Max(MyPSAC.Section.Tf, MyPSAC.Section.Tw))
        Fsk = MyPSAC.fsk
        'Coefficients de sécurité sur les matériaux
        GammaS = MyMember.Gamma.Gammas
        FckC = MyPSAC.fck
        GammaC = MyMember.Gamma.Gammac


        'Si compression alors on s'arrête
        If NEd < 0 Then
            ' The -1 marks negative NEd, which callers can tell apart from the 0 returned for
            ' overload.
            zANP = -1
            MNVRd = -1
            Exit Sub
        End If
        ' Zero is the fallback result: a branch that finds no axis leaves both outputs at 0.
        zANP = 0
        MNVRd = 0

        'Calcul préliminaire mais nécessaire à l'appréciation de la Classe
        FcdRd = 0.85 * FckC / GammaC
        ' Steel uses the GammaM argument, while concrete and rebar use the member's Gammac and
        ' Gammas.
        FydRd = Fy / GammaM
        fsd = Fsk / GammaS

        'Caractéristiques de la section
        ASteel = MyPSAC.Section.Area
        ARebar = MyPSAC.TrueAs

        'Estimation Preliminaire de l'effort tranchant de plastification en cisaillement
        VplRd = (ASteel - 2 * MyPSAC.Section.Bf * MyPSAC.Section.Tf) * FydRd / Math.Sqrt(3)

        'Calcul de Alpha
        If Math.Abs(VzEd) <= 0.5 * VplRd Then
            Alpha = 0
        ElseIf Math.Abs(VzEd) <= VplRd Then
            ' Example: with VplRd = 400 and |VzEd| = 300, Alpha = (1.5 - 1)^2 = 0.25, so web and
            ' fillets keep 75% of FydRd. Up to |VzEd| = 200, Alpha stays 0.
            Alpha = ((2 * Math.Abs(VzEd) / VplRd) - 1) ^ 2
        Else
            Alpha = 1 ' Pour éviter que Alpha ne soit négatif
        End If

        'Résistance plastique en compression axiale
        Dim NCplRd As Double = MyPSAC.NplRd(MyMember, GammaM)

        'Effort normal trop important par rapport à la résistance maximale en compression axiale
        If System.Math.Abs(NEd) > NCplRd Then
            zANP = 0
            MNVRd = 0
            Exit Sub
        End If

        ' First trial axis is z = Tf. Here Wpl_Ac - Wpl_A = NCplRd - 2·Bf·Tf·FydRd, which is the
        ' axial force with the axis at Tf, so a larger NEd puts the axis inside the flange.
        Wpl_A = MyPSAC.Section.Bf * MyPSAC.Section.Tf * FydRd
        ' In the flange case, only the strip 0..zANP of flange width is in tension. NCplRd -
        ' 2·Bf·zANP·FydRd = NEd then gives zANP; for example, NEd = NCplRd gives zANP = 0 and
        ' MNVRd = 0.
        Wpl_Ac = NCplRd - Wpl_A
        '--
        If NEd >= Wpl_Ac - Wpl_A Then
            'Dans ce cas l'axe neutre est dans la semelle supérieure du profilé
            'Dans ce cas, il s'agit d'un cas simple. L'équation est obtenue par équilibre
            zANP = (NCplRd - NEd) / (2 * MyPSAC.Section.Bf * FydRd)

            'Calcul de MNVRd à partir de zANP
            MNVRd = MyPSAC.Section.Bf * zANP * FydRd * (MyPSAC.Section.Ht - zANP)
        Else
            'Dans ce cas, l'axe neutre est dans l'âme
            'Pour le bas du profilé, calcul de la position de l'axe neutre plastique et de MNVRd dans la partie acier

            'Semelles
            Wpl_A = MyPSAC.Section.Bf * MyPSAC.Section.Tf * FydRd
            ' Second trial axis is z = Tf + Rc. Flange and fillet terms go to both sides, and web
            ' and fillets are reduced by 1 - Alpha.
            Wpl_Ac = MyPSAC.Section.Bf * MyPSAC.Section.Tf * FydRd

            'Congés de raccordement
            Wpl_A += 0.42920367320510344 * MyPSAC.Section.Rc ^ 2 * (1 - Alpha) * FydRd
            Wpl_Ac += 0.42920367320510344 * MyPSAC.Section.Rc ^ 2 * (1 - Alpha) * FydRd

            'Âme du profilé
            Wpl_A += MyPSAC.Section.Rc * MyPSAC.Section.Tw * (1 - Alpha) * FydRd
            ' The compressed web runs from Tf + Rc up to the opposite flange at Ht - Tf.
            Wpl_Ac += (MyPSAC.Section.Ht - 2 * MyPSAC.Section.Tf - MyPSAC.Section.Rc) * MyPSAC.Section.Tw * (1 - Alpha) * FydRd

            'Compression dans le béton
            Wpl_Ac += ((MyPSAC.Section.Bf - MyPSAC.Section.Tw) * (MyPSAC.Section.Ht - 2 * MyPSAC.Section.Tf - MyPSAC.Section.Rc) - 0.42920367320510344 * MyPSAC.Section.Rc ^ 2) * FcdRd

            'Armatures
            For i As Integer = 1 To MyPSAC.nbLayers
                ' Each bar is replaced by a square of side P, since P² = π·d²/4 keeps its area. A
                ' layer is then located by the square's edges at z0 ± P/2.
                P = Math.Sqrt(Math.PI) * MyPSAC.TrueLongDiameter / 2

                If MyPSAC.z0(i - 1) - P / 2 > MyPSAC.Section.Tf + MyPSAC.Section.Rc Then

                    ' A bar wholly past the trial axis counts as fsd - FcdRd because it displaces
                    ' concrete already counted at FcdRd.
                    Wpl_Ac += MyPSAC.Nz(i - 1) * P ^ 2 * (fsd - FcdRd)

                ElseIf MyPSAC.z0(i - 1) + P / 2 < MyPSAC.Section.Tf + MyPSAC.Section.Rc Then

                    Wpl_A += MyPSAC.Nz(i - 1) * P ^ 2 * fsd

                Else

                    ' A straddling layer is split at Tf + Rc in proportion to the square's height
                    ' on each side.
                    Wpl_Ac += (MyPSAC.Nz(i - 1) * P * (MyPSAC.z0(i - 1) + P / 2 - MyPSAC.Section.Tf - MyPSAC.Section.Rc)) * (fsd - FcdRd)

                    Wpl_A += (MyPSAC.Nz(i - 1) * P * (MyPSAC.Section.Tf + MyPSAC.Section.Rc - (MyPSAC.z0(i - 1) - P / 2))) * fsd

                End If

            Next

            ' When NEd exceeds this balance, the axis lies between Tf and Tf + Rc. The code takes
            ' the moment at z_u = Tf + Rc and at z_l = Tf and interpolates linearly in NEd between
            ' them.
            If NEd >= Wpl_Ac - Wpl_A Then

                'Axe neutre dans l'âme AVEC BÉTON
                z_u = MyPSAC.Section.Tf + MyPSAC.Section.Rc

                N_u = Wpl_Ac - Wpl_A

                M_u = 0

                ' Moments are taken about mid-height Ht/2. Each flange force Bf·Tf·FydRd has lever
                ' arm (Ht - Tf)/2, which gives the single term with Ht - Tf.
                M_u += MyPSAC.Section.Bf * MyPSAC.Section.Tf * (MyPSAC.Section.Ht - MyPSAC.Section.Tf) * FydRd

                ' The web's tension part (Tf to z_u) and compression part (z_u to Ht - Tf) about
                ' Ht/2 combine into this difference of squares.
                M_u += ((MyPSAC.Section.Ht - 2 * MyPSAC.Section.Tf) ^ 2 / 4 - (MyPSAC.Section.Ht / 2 - z_u) ^ 2) * MyPSAC.Section.Tw * (1 - Alpha) * FydRd

                M_u += 0.42920367320510344 * MyPSAC.Section.Rc ^ 2 * (MyPSAC.Section.Ht - 2 * MyPSAC.Section.Tf - 0.446736 * MyPSAC.Section.Rc) * (1 - Alpha) * FydRd

                'Béton sans armature
                M_u += (MyPSAC.Section.Ht - MyPSAC.Section.Tf - z_u) * (MyPSAC.Section.Bf - MyPSAC.Section.Tw) * FcdRd * ((MyPSAC.Section.Ht - MyPSAC.Section.Tf + z_u) / 2 - MyPSAC.Section.Ht / 2)

                ' This removes the concrete the fillet occupies, since the term above used the
                ' full width Bf - Tw.
                M_u -= 0.42920367320510344 * MyPSAC.Section.Rc ^ 2 * (MyPSAC.Section.Ht / 2 - MyPSAC.Section.Tf - 0.223368 * MyPSAC.Section.Rc) * FcdRd

                'Armatures
                For i As Integer = 1 To MyPSAC.nbLayers

                    Pm = 0.5 * Math.Sqrt(Math.PI) * MyPSAC.TrueLongDiameter

                    ' A layer whose square straddles z_u is split as in the force loop. Otherwise
                    ' its full area πd²/4 acts, with the sign set by which side of z_u it lies on.
                    If Math.Abs(z_u - MyPSAC.z0(i - 1)) < Pm / 2 Then

                        M_u += (MyPSAC.Nz(i - 1) * Pm * (MyPSAC.z0(i - 1) + Pm / 2 - z_u) * ((MyPSAC.z0(i - 1) + Pm / 2 + z_u) / 2 - MyPSAC.Section.Ht / 2)) * (fsd - FcdRd)

                        M_u -= (MyPSAC.Nz(i - 1) * Pm * (z_u - (MyPSAC.z0(i - 1) - Pm / 2)) * ((MyPSAC.z0(i - 1) - Pm / 2 + z_u) / 2 - MyPSAC.Section.Ht / 2)) * fsd

                    Else

                        If MyPSAC.z0(i - 1) > z_u Then

                            M_u += (MyPSAC.Nz(i - 1) * (Math.PI * MyPSAC.TrueLongDiameter ^ 2 / 4) * (MyPSAC.z0(i - 1) - MyPSAC.Section.Ht / 2)) * (fsd - FcdRd)

                        Else

                            M_u -= (MyPSAC.Nz(i - 1) * (Math.PI * MyPSAC.TrueLongDiameter ^ 2 / 4) * (MyPSAC.z0(i - 1) - MyPSAC.Section.Ht / 2)) * fsd

                        End If

                    End If

                Next

                'On exploite l'équation entre deux points
                z_l = MyPSAC.Section.Tf

                ' N_l and M_l equal the flange-case force and moment at zANP = Tf, so the
                ' interpolation joins the flange formula without a jump.
                N_l = NCplRd - 2 * MyPSAC.Section.Bf * MyPSAC.Section.Tf * FydRd

                M_l = MyPSAC.Section.Bf * MyPSAC.Section.Tf * FydRd * (MyPSAC.Section.Ht - MyPSAC.Section.Tf)

                ' Example: NEd halfway between N_u and N_l gives zANP = Tf + Rc/2 and MNVRd = (M_u
                ' + M_l)/2.
                zANP = z_u + (NEd - N_u) * (z_l - z_u) / (N_l - N_u)

                MNVRd = M_u + (NEd - N_u) * (M_l - M_u) / (N_l - N_u)

            Else

                'Axe Neutre dans Bordure béton
                For i As Integer = 1 To MyPSAC.nbLayers

                    P = Math.Sqrt(Math.PI) * MyPSAC.TrueLongDiameter / 2

                    ' zA is the lower edge of layer i's square. Layers with index below i are
                    ' treated as tension, so the layers are expected in increasing z0.
                    zA = MyPSAC.z0(i - 1) - P / 2

                    A_rebar = 0
                    A_std = 0

                    For k As Integer = 1 To MyPSAC.nbLayers

                        If k < i Then

                            A_std += MyPSAC.Nz(k - 1) * Math.PI * MyPSAC.TrueLongDiameter ^ 2 / 4

                        Else

                            A_rebar += MyPSAC.Nz(k - 1) * Math.PI * MyPSAC.TrueLongDiameter ^ 2 / 4

                        End If

                    Next

                    'Armatures
                    Wpl_Ac = A_rebar * fsd
                    ' At trial axis zA, layers from i onward count at fsd in compression and
                    ' earlier layers count in tension.
                    Wpl_A = A_std * fsd

                    'Semelles
                    Wpl_Ac += MyPSAC.Section.Bf * MyPSAC.Section.Tf * FydRd
                    Wpl_A += MyPSAC.Section.Bf * MyPSAC.Section.Tf * FydRd

                    If zA > MyPSAC.Section.Ht - MyPSAC.Section.Tf - MyPSAC.Section.Rc Then
                        ' zA past Ht - Tf - Rc only beeps; the web and fillets are still counted.
                        Beep()
                    End If
                    'Âme de l'acier
                    Wpl_Ac += 0.42920367320510344 * MyPSAC.Section.Rc ^ 2 * (1 - Alpha) * FydRd
                    ' The web splits at zA: compression from zA to Ht - Tf, tension from Tf to zA.
                    Wpl_Ac += (MyPSAC.Section.Ht - MyPSAC.Section.Tf - zA) * MyPSAC.Section.Tw * (1 - Alpha) * FydRd

                    Wpl_A += 0.42920367320510344 * MyPSAC.Section.Rc ^ 2 * (1 - Alpha) * FydRd
                    Wpl_A += (zA - MyPSAC.Section.Tf) * MyPSAC.Section.Tw * (1 - Alpha) * FydRd

                    'Compression dans la bordure en béton
                    TempAire = (MyPSAC.Section.Bf - MyPSAC.Section.Tw) * (MyPSAC.Section.Ht - MyPSAC.Section.Tf - zA) - 0.42920367320510344 * MyPSAC.Section.Rc ^ 2
                    ' Bar area is taken out of the concrete, so bars are carried here at fsd
                    ' alone.
                    TempAire -= A_rebar
                    Wpl_Ac += TempAire * FcdRd

                    If NEd >= Wpl_Ac - Wpl_A Then

                        ' Axis below zA: each unit of depth moves concrete of width Bf - Tw into
                        ' compression and moves web from tension to compression, hence 2·Tw in the
                        ' denominator.
                        zANP = zA - (NEd + Wpl_A - Wpl_Ac) / ((MyPSAC.Section.Bf - MyPSAC.Section.Tw) * FcdRd + 2 * MyPSAC.Section.Tw * (1 - Alpha) * FydRd)

                    Else

                        ' Otherwise the band of height P holding layer i moves to tension (bars,
                        ' web strip, and the concrete between the bars), and the balance is
                        ' retested with the axis at zA + P.
                        Wpl_Ac -= MyPSAC.Nz(i - 1) * P ^ 2 * fsd
                        Wpl_A += MyPSAC.Nz(i - 1) * P ^ 2 * fsd
                        Wpl_Ac -= P * MyPSAC.Section.Tw * (1 - Alpha) * FydRd
                        Wpl_A += P * MyPSAC.Section.Tw * (1 - Alpha) * FydRd
                        Wpl_Ac -= P * (MyPSAC.Section.Bf - MyPSAC.Section.Tw - MyPSAC.Nz(i - 1) * P) * FcdRd

                        If NEd >= Wpl_Ac - Wpl_A Then

                            '=================>>  On utilise les propriétés de l'armature pour calculer
                            zANP = zA + P - (NEd + Wpl_A - Wpl_Ac) / ((MyPSAC.Section.Bf - MyPSAC.Section.Tw - MyPSAC.Nz(i - 1) * P) * FcdRd + 2 * MyPSAC.Section.Tw * (1 - Alpha) * FydRd + 2 * MyPSAC.Nz(i - 1) * P * fsd)

                        Else

                            ' Only at the last layer, and only if its band ends before Ht - Tf -
                            ' Rc, is the axis placed in the concrete beyond the bars. Otherwise
                            ' zANP is left unchanged and the next layer is tried.
                            If (i = MyPSAC.nbLayers) AndAlso (zA + P / 2 < MyPSAC.Section.Ht - MyPSAC.Section.Tf - MyPSAC.Section.Rc) Then

                                'Partie Bordure béton
                                zANP = zA + P - (NEd + Wpl_A - Wpl_Ac) / ((MyPSAC.Section.Bf - MyPSAC.Section.Tw) * FcdRd + 2 * MyPSAC.Section.Tw * (1 - Alpha) * FydRd)

                            End If

                        End If


                    End If

                    ' The first layer that yields a positive zANP fixes the result. If none does,
                    ' or nbLayers is 0, both outputs stay 0.
                    If zANP > 0 Then

                        MNVRd = 0

                        ' This is the same moment sum about Ht/2 as M_u, evaluated at zANP.
                        MNVRd = MNVRd + MyPSAC.Section.Bf * MyPSAC.Section.Tf * (MyPSAC.Section.Ht - MyPSAC.Section.Tf) * FydRd
                        MNVRd = MNVRd + ((MyPSAC.Section.Ht - 2 * MyPSAC.Section.Tf) ^ 2 / 4 - (MyPSAC.Section.Ht / 2 - zANP) ^ 2) * MyPSAC.Section.Tw * (1 - Alpha) * FydRd
                        MNVRd = MNVRd + 0.42920367320510344 * MyPSAC.Section.Rc ^ 2 * (MyPSAC.Section.Ht - 2 * MyPSAC.Section.Tf - 0.446736 * MyPSAC.Section.Rc) * (1 - Alpha) * FydRd
                        MNVRd = MNVRd + (MyPSAC.Section.Ht - MyPSAC.Section.Tf - zANP) * (MyPSAC.Section.Bf - MyPSAC.Section.Tw) * FcdRd * ((MyPSAC.Section.Ht - MyPSAC.Section.Tf + zANP) / 2 - MyPSAC.Section.Ht / 2)
                        MNVRd = MNVRd - 0.42920367320510344 * MyPSAC.Section.Rc ^ 2 * (MyPSAC.Section.Ht / 2 - MyPSAC.Section.Tf - 0.223368 * MyPSAC.Section.Rc) * FcdRd

                        For k As Integer = 1 To MyPSAC.nbLayers

                            Pm = 0.5 * Math.Sqrt(Math.PI) * MyPSAC.TrueLongDiameter

                            If Math.Abs(zANP - MyPSAC.z0(k - 1)) < Pm / 2 Then

                                MNVRd = MNVRd + (MyPSAC.Nz(k - 1) * Pm * (MyPSAC.z0(k - 1) + Pm / 2 - zANP) * ((MyPSAC.z0(k - 1) + Pm / 2 + zANP) / 2 - MyPSAC.Section.Ht / 2)) * (fsd - FcdRd)

                                MNVRd = MNVRd - (MyPSAC.Nz(k - 1) * Pm * (zANP - (MyPSAC.z0(k - 1) - Pm / 2)) * ((MyPSAC.z0(k - 1) - Pm / 2 + zANP) / 2 - MyPSAC.Section.Ht / 2)) * fsd

                            Else

                                If MyPSAC.z0(k - 1) > zANP Then

                                    MNVRd = MNVRd + (MyPSAC.Nz(k - 1) * (Math.PI * MyPSAC.TrueLongDiameter ^ 2 / 4) * (MyPSAC.z0(k - 1) - MyPSAC.Section.Ht / 2)) * (fsd - FcdRd)

                                Else

                                    MNVRd = MNVRd - (MyPSAC.Nz(k - 1) * (Math.PI * MyPSAC.TrueLongDiameter ^ 2 / 4) * (MyPSAC.z0(k - 1) - MyPSAC.Section.Ht / 2)) * fsd

                                End If

                            End If
                        Next

                        Exit For

                    End If

                Next

            End If

        End If

    End Sub

End Module
