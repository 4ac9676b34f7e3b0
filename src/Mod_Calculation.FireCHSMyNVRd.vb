Imports System.Math

Partial Module Mod_Calculation

#Region "Methode Générale"
    ''' <summary>
    ''' Calcul du moment résistant plastique M,N,V,fi,Rd d'une section circulaire mixte (profilé enrobé de béton) sans tube acier, en situation d'incendie.
    ''' </summary>
    ''' <param name="MyMember">Membre de la section mixte</param>
    ''' <param name="period">Periode de temps d'exposition au feu en minute</param>
    ''' <param name="theta">Température d'exposition au feu en °C</param>
    ''' <param name="NfiEd">Effort d'axe de compression en [kN] supérieur ou égal a 0.</param>
    ''' <param name="zANP">[mm]- Distance ce l'axe Y au centre de pression. POSITIF: membre sous compression est au dessus de l'axe Y et NEGATIF : membre sous traction est au dessus de l'axe Y.</param>
    ''' <param name="MNVfiRd">[kN.m]- Valeur maximal du moment plastique pour un effort d'axe de compression N,fi,Ed</param>
    Public Sub CircularSection_MyNVfiRd_sansCHS(ByVal MyMember As cls_Member, ByVal period As Double, ByVal theta As Double, _
                                           ByVal ep_500 As Double, ByVal d_Ac As Double, _
                                           ByVal NfiEd As Double, ByVal VzfiEd As Double, ByVal eta_ay As Double, ByVal eta_cy As Double, _
                                           ByRef zANP As Double, ByRef MNVfiRd As Double)
        ' Only assigned inside the two fillet bisection loops. If such a loop does not iterate, it
        ' keeps the Double default of zero. The post-loop fillet formulas then give z0_BD = 0 and
        ' fall into the zero-area guard.
        Dim teta As Double 'Angle du congé de raccordement
        ' Working section built from the member's composite section. Its CHS_Exterior thickness
        ' and diameter are overwritten below, and t1 and D1 are written back before each Exit Sub
        ' that follows the overwrite.
        Dim MyCompositeSection As New cls_CompositeSection(MyMember.CompositeSection)

        'Limite d'écoulement a 20°C de l'acier
        Dim fy20 As Double = 1000 * MyCompositeSection.Section.LimiteFy
        Dim GammaMfi_s As Double = MyMember.Gamma.GammaMfi_steel

        'Résistance du béton
        Dim fck As Double = 1000 * MyCompositeSection.fck
        Dim GammaMfi_c As Double = MyMember.Gamma.GammaMfi_concrete

        ' N1 is the full plastic axial resistance of steel plus concrete. Every zone case
        ' evaluates Nf1 and Nsf1 at its boundary and compares NfiEd with Nf1 - Nsf1. The
        ' lower-half cases redefine both terms, so the same comparison still picks the zone.
        Dim Nf1 As Double, N1 As Double, Nsf1 As Double

        'Rayon du congé de raccordement (profilés laminés uniquement)
        Dim Rc As Double = MyCompositeSection.Section.Rc
        ' Only catalogue rolled profiles keep their fillet radius. With Rc = 0, DM1 = Rc^2*k/2 is
        ' zero and the fillet zone has no depth, so the web cases begin directly under the flange.
        If MyCompositeSection.Section.TypeOfProfile <> enu_TypeOfProfile.Rolled_Catalogue Then
            Rc = 0
        End If

        Dim Aa As Double 'Aire totale du profilé
        ' Shear area is the profile area minus both flanges; for example 5000 mm² with bf = 200
        ' and tf = 10 gives 5000 - 4000 = 1000.
        Dim Av As Double
        Dim Aw As Double 'Aire de l'âme comprimée
        Dim Af As Double 'Aire de la semelle comprimée
        Dim Ac As Double 'Aire du béton

        Dim ComponentH As Double 'Composante H du béton
        Dim ComponentASf As Double 'Composant As * fy du béton
        '----------------------------
        Dim Ef As Double
        Dim b As Double
        Dim zcc As Double
        Dim zs As Double, zs1 As Double
        '------------------------------
        Dim z0_BD As Double, z0_ABC As Double, DM1 As Double
        Dim z0_B As Double, z0_A As Double, zD As Double
        Dim zAf As Double, zAw As Double
        Dim Es As Double, Ec As Double, zEs As Double, zEc As Double
        Dim zc As Double
        Dim ro_Vfi As Double

        ' Tension is not handled. A negative NfiEd returns -1 in both outputs as a sentinel,
        ' before the section geometry is modified.
        If NfiEd < 0 Then
            zANP = -1
            MNVfiRd = -1
            Exit Sub
        End If

        ' Both outputs are reset here, so a case that returns early without setting them leaves
        ' zero.
        zANP = 0
        MNVfiRd = 0

        ' Design stresses at temperature theta. The concrete stress ComponentH is 0.85 times a
        ' reduction factor from FacteurReductionTemp times fck over the concrete fire factor. The
        ' steel stress ComponentASf uses the mean of two reduction factors, e.g. 0.6 and 0.4 give
        ' 0.5*fy20/GammaMfi_s.
        ComponentH = 0.85 * FacteurReductionTemp(5, theta, 0) * fck / GammaMfi_c
        ComponentASf = 0.5 * (FacteurReductionTemp(1, theta, 0) + FacteurReductionTemp(8, theta, 0)) * fy20 / GammaMfi_s

        Aa = MyCompositeSection.Section.Area
        Av = Aa - 2 * MyCompositeSection.Section.bf * MyCompositeSection.Section.tf

        ' Plastic shear resistance of the shear area, Av*ComponentASf/√3. It is compared with
        ' |VzfiEd| to get the shear reduction ro_Vfi.
        Dim tauRdZ As Double = Av * ComponentASf / Sqrt(3)
        ' Shear reduction with tauRdZ = 100: |VzfiEd| = 40 gives 0; |VzfiEd| = 75 gives (1.5 -
        ' 1)^2 = 0.25; |VzfiEd| = 120 gives 1. The factor (1 - ro_Vfi) is later applied only to
        ' the web and fillet areas, never to the flange.
        If Math.Abs(VzfiEd) <= 0.5 * tauRdZ Then
            ro_Vfi = 0
        ElseIf Math.Abs(VzfiEd) <= tauRdZ Then
            ro_Vfi = (2 * Math.Abs(VzfiEd) / (tauRdZ) - 1) ^ 2
        Else
            ro_Vfi = 1
        End If

        '-----------------------------------

        Dim t1 As Double = MyCompositeSection.CHS_Exterior.t
        Dim D1 As Double = MyCompositeSection.CHS_Exterior.Dext

        ' The exterior tube is zeroed and its diameter set to 2*(Rayon_c - ep_500) before Ac() and
        ' every later geometric read. The whole calculation therefore works on this reduced
        ' circle, and t is 0 wherever CHS_Exterior.t appears below.
        MyCompositeSection.CHS_Exterior.t = 0
        MyCompositeSection.CHS_Exterior.Dext = 2 * (Rayon_c - ep_500)

        ' Concrete area of the reduced circle plus 4*d_Ac. It feeds N1 here, and the lower-half
        ' cases use it to get the concrete outside the segment, (Ac - Ef).
        Ac = MyCompositeSection.Ac() + 4 * d_Ac

        ' Squash load of the section. If NfiEd reaches it, no moment capacity is left, so both
        ' outputs stay zero and the geometry is restored.
        N1 = Aa * ComponentASf + Ac * ComponentH
        If Math.Abs(NfiEd) >= N1 Then
            zANP = 0
            MNVfiRd = 0
            MyCompositeSection.CHS_Exterior.t = t1
            MyCompositeSection.CHS_Exterior.Dext = D1
            Exit Sub
        End If

        '-----------------------
        'Calcul de zcc
        zcc = -MyCompositeSection.Section.Htotal / 2

        'Calcul de l'angle b
        b = Math.Acos(Math.Abs(zcc) / MyCompositeSection.Dext_BetonCirculaire * 2)

        'Calcul de Ef
        Ef = 2 * (b / (2 * PI) * PI * MyCompositeSection.Dext_BetonCirculaire ^ 2 / 4 - MyCompositeSection.Dext_BetonCirculaire * Math.Abs(zcc) * Math.Sin(b) / 4)
        ' Case 1 has its axis boundary at the top of the profile. zcc = -Htotal/2 is measured from
        ' the centre, so only the concrete segment beyond that chord is compressed. Ef = r²b -
        ' r·|zcc|·sin b, with b = acos(|zcc|/r). For example D = 400 and |zcc| = 100 give b = π/3
        ' and Ef ≈ 41888 - 17321 = 24567.
        Nsf1 = 0
        Nf1 = N1 - Nsf1 - Ef * ComponentH
        '------------------------
        If NfiEd >= (Nf1 - Nsf1) Then

            ' zANP is a depth measured down from the top of the circle. Here it is bracketed
            ' between the circle top (t is 0 after the override) and the profile top, (Dext -
            ' Htotal)/2.
            zs1 = MyCompositeSection.CHS_Exterior.t
            zs = (MyCompositeSection.Dext - MyCompositeSection.Section.Htotal) / 2
            zANP = zs
            ' The loop runs until the boundary terms balance NfiEd within IsEqual's tolerance.
            ' With NfiEd = 0 it needs Nf1 = Nsf1; otherwise it needs the ratio (Nf1 - Nsf1)/NfiEd
            ' = 1. The terms are first evaluated at the boundary, so if they already match, zANP
            ' stays at zs.
            Do While (IsEqual(NfiEd, 0) AndAlso Not IsEqual(Nf1, Nsf1)) OrElse (Not IsEqual(NfiEd, 0) AndAlso Not IsEqual((Nf1 - Nsf1) / NfiEd, 1))
                zANP = (zs1 + zs) / 2
                ' The segment half-angle and area are recomputed for a chord at distance Dext/2 -
                ' zANP from the centre, which is the same formula as the boundary test.
                b = Math.Acos((MyCompositeSection.Dext / 2 - zANP) / MyCompositeSection.Dext_BetonCirculaire * 2)

                'Calcul de Ef
                Ef = 2 * (b / (2 * PI) * PI * MyCompositeSection.Dext_BetonCirculaire ^ 2 / 4 - MyCompositeSection.Dext_BetonCirculaire * (MyCompositeSection.Dext / 2 - zANP) * Math.Sin(b) / 4)
                Nf1 = N1 - Nsf1 - Ef * ComponentH
                '-------------

                If NfiEd >= (Nf1 - Nsf1) Then
                    zs = zANP
                Else
                    zs1 = zANP
                End If
            Loop

            'Calcul du moment plastique du béton comprimé
            Es = b * MyCompositeSection.Dext_BetonCirculaire ^ 2 / 4
            ' zEs is the depth of the circular sector's centroid, r - 2r·sin b/(3b), from the top.
            ' zEc on the next lines is the depth of the triangle's centroid, r(1 - 2cos b/3).
            ' Their area-weighted difference gives the centroid of the segment Es - Ec.
            zEs = MyCompositeSection.Dext_BetonCirculaire / 2 - 2 * (MyCompositeSection.Dext_BetonCirculaire / 2) / (3 * b) * Math.Sin(b) + MyCompositeSection.CHS_Exterior.t
            Ec = MyCompositeSection.Dext_BetonCirculaire ^ 2 / 4 * Math.Cos(b) * Math.Sin(b)
            zEc = MyCompositeSection.Dext_BetonCirculaire / 2 * (1 - Math.Cos(b) * 2 / 3) + MyCompositeSection.CHS_Exterior.t

            'Calcul de zc
            zc = (zEs * Es - zEc * Ec) / (Es - Ec)

            ' Concrete moment equals the segment force times its lever arm about the centre,
            ' Dext/2 - zc. No steel is compressed in this case.
            MNVfiRd = (Es - Ec) * ComponentH * (MyCompositeSection.Dext / 2 - zc)

            ' The overwritten tube values are written back before returning, because
            ' MyCompositeSection was altered above.
            MyCompositeSection.CHS_Exterior.t = t1
            MyCompositeSection.CHS_Exterior.Dext = D1

            Exit Sub
        End If

        '--
        'Calcul de zcc
        zcc = -MyCompositeSection.Section.Htotal / 2 + MyCompositeSection.Section.tf

        'Calcul de l'angle b
        b = Math.Acos(Math.Abs(zcc) / MyCompositeSection.Dext_BetonCirculaire * 2)

        'Calcul de l'aire Af de la semelle comprimée
        Af = MyCompositeSection.Section.bf * MyCompositeSection.Section.tf

        'Calcul de Ef
        Ef = 2 * (b / (2 * PI) * PI * MyCompositeSection.Dext_BetonCirculaire ^ 2 / 4 - MyCompositeSection.Dext_BetonCirculaire * Math.Abs(zcc) * Math.Sin(b) / 4) - Af
        ' Case 2 has its boundary at the underside of the top flange. The whole flange bf*tf is
        ' compressed steel and is removed from the concrete segment, since concrete cannot occupy
        ' the steel area.
        Nsf1 = Af * ComponentASf
        Nf1 = N1 - Nsf1 - Ef * ComponentH
        '------------------------
        If NfiEd >= (Nf1 - Nsf1) Then

            ' The search interval spans the flange, from its top face to its underside.
            zs1 = (MyCompositeSection.Dext - MyCompositeSection.Section.Htotal) / 2
            zs = zs1 + MyCompositeSection.Section.tf
            zANP = zs
            Do While (IsEqual(NfiEd, 0) AndAlso Not IsEqual(Nf1, Nsf1)) OrElse (Not IsEqual(NfiEd, 0) AndAlso Not IsEqual((Nf1 - Nsf1) / NfiEd, 1))
                zANP = (zs1 + zs) / 2
                ' Compressed flange slice is the depth below the flange top times bf. For example,
                ' flange top at depth 100, zANP = 104 and bf = 200 give 800.
                Af = (zANP - (MyCompositeSection.Dext / 2 + zcc - MyCompositeSection.Section.tf)) * MyCompositeSection.Section.bf

                b = Math.Acos((MyCompositeSection.Dext / 2 - zANP) / MyCompositeSection.Dext_BetonCirculaire * 2)

                'Calcul de Ef
                Ef = 2 * (b / (2 * PI) * PI * MyCompositeSection.Dext_BetonCirculaire ^ 2 / 4 - MyCompositeSection.Dext_BetonCirculaire * (MyCompositeSection.Dext / 2 - zANP) * Math.Sin(b) / 4) - Af
                Nsf1 = Af * ComponentASf
                Nf1 = N1 - Nsf1 - Ef * ComponentH
                '-------------

                If NfiEd >= (Nf1 - Nsf1) Then
                    zs = zANP
                Else
                    zs1 = zANP
                End If
            Loop

            '---------
            'Calcul du moment plastique de la semelle comprimée
            Af = (zANP - (MyCompositeSection.Dext / 2 - MyCompositeSection.Section.Htotal / 2)) * MyCompositeSection.Section.bf
            ' zAf is the mid-depth of the compressed flange slice. The lever arm Dext - 2*zAf is
            ' twice (Dext/2 - zAf), so the steel term counts the symmetric flange part on the
            ' other side of the centre as well.
            zAf = (zANP + (MyCompositeSection.Dext / 2 - MyCompositeSection.Section.Htotal / 2)) / 2
            MNVfiRd = Af * ComponentASf * (MyCompositeSection.Dext - 2 * zAf)

            'Calcul du moment plastique du béton comprimé
            Es = b * MyCompositeSection.Dext_BetonCirculaire ^ 2 / 4
            zEs = MyCompositeSection.Dext_BetonCirculaire / 2 - 2 * (MyCompositeSection.Dext_BetonCirculaire / 2) / (3 * b) * Math.Sin(b) + MyCompositeSection.CHS_Exterior.t
            Ec = MyCompositeSection.Dext_BetonCirculaire ^ 2 / 4 * Math.Cos(b) * Math.Sin(b)
            zEc = MyCompositeSection.Dext_BetonCirculaire / 2 * (1 - Math.Cos(b) * 2 / 3) + MyCompositeSection.CHS_Exterior.t

            'Calcul de zc
            zc = (zEs * Es - zEc * Ec - Af * zAf) / (Es - Ec - Af)

            ' The concrete force uses the segment minus the steel slice it contains. zc subtracts
            ' Af*zAf from the first moment so that the concrete centroid excludes the flange.
            MNVfiRd = MNVfiRd + (Es - Ec - Af) * ComponentH * (MyCompositeSection.Dext / 2 - zc)
            '---------

            MyCompositeSection.CHS_Exterior.t = t1
            MyCompositeSection.CHS_Exterior.Dext = D1

            Exit Sub
        End If

        '----------

        'Dans le cas d'un profilé laminé
        If MyCompositeSection.Section.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue Then
            'Calcul de zcc
            zcc = -MyCompositeSection.Section.Htotal / 2 + MyCompositeSection.Section.tf + Rc

            'Calcul de l'angle b
            b = Math.Acos(Math.Abs(zcc) / MyCompositeSection.Dext_BetonCirculaire * 2)

            'Calcul de l'aire Af de la semelle comprimée
            Af = MyCompositeSection.Section.bf * MyCompositeSection.Section.tf
            ' Full flange centroid depth: (Dext - Htotal)/2 to the profile top plus tf/2.
            zAf = (MyCompositeSection.Dext - MyCompositeSection.Section.Htotal + MyCompositeSection.Section.tf) / 2

            'Calcul de A1D fictif
            DM1 = Rc ^ 2 * 0.8584073464102069 / 2
            'Calcul de Aw
            Aw = Rc * MyCompositeSection.Section.tw

            'Calcul de Ef
            Ef = 2 * (b / (2 * PI) * PI * MyCompositeSection.Dext_BetonCirculaire ^ 2 / 4 - MyCompositeSection.Dext_BetonCirculaire * Math.Abs(zcc) * Math.Sin(b) / 4) - (Af + DM1 + Aw)
            ' Case 3 applies only to rolled profiles, with its boundary at the foot of the fillets
            ' (flange underside + Rc). The full flange, the fillet area DM1 and the web strip
            ' Rc*tw are compressed. Only the fillet and web are reduced by (1 - ro_Vfi).
            Nsf1 = (Af + DM1 * (1 - ro_Vfi) + Aw * (1 - ro_Vfi)) * ComponentASf
            Nf1 = N1 - Nsf1 - Ef * ComponentH
            '------------------------

            If NfiEd >= (Nf1 - Nsf1) Then
                ' Search interval runs from the flange underside to Rc below it, so it covers only
                ' the fillet zone.
                zs1 = (MyCompositeSection.Dext - MyCompositeSection.Section.Htotal) / 2 + MyCompositeSection.Section.tf
                zs = zs1 + Rc
                zANP = zs

                Do While (IsEqual(NfiEd, 0) AndAlso Not IsEqual(Nf1, Nsf1)) OrElse (Not IsEqual(NfiEd, 0) AndAlso Not IsEqual((Nf1 - Nsf1) / NfiEd, 1))
                    zANP = (zs1 + zs) / 2

                    'teta= arcsin(zep/r)
                    teta = Math.Asin((MyCompositeSection.Dext / 2 + zcc - zANP) / Rc)

                    ' teta = asin(h/Rc), where h is the height of zANP above the foot of the
                    ' fillets. It is 0 at the foot and π/2 at the flange underside; for example Rc
                    ' = 20 and h = 10 give π/6. The two partial pieces are summed and doubled to
                    ' get the compressed fillet area DM1.
                    z0_BD = Rc ^ 2 * (1 - Math.Cos(teta)) * (1 - Math.Sin(teta))
                    'ABCDEF
                    z0_ABC = Rc ^ 2 * (Math.Cos(teta) - 0.5 * Math.Sin(teta) * Math.Cos(teta) - 0.25 * (PI - 2 * teta))

                    'Calcul de A1D fictif
                    DM1 = 2 * (z0_BD + z0_ABC)

                    'Calcul de Aw
                    Aw = MyCompositeSection.Section.tw * (MyCompositeSection.Section.Hw / 2 - (MyCompositeSection.Dext / 2 - zANP))

                    'Calcul de l'angle b
                    b = Math.Acos((MyCompositeSection.Dext / 2 - zANP) / MyCompositeSection.Dext_BetonCirculaire * 2)

                    'Calcul de Ef
                    Ef = 2 * (b / (2 * PI) * PI * MyCompositeSection.Dext_BetonCirculaire ^ 2 / 4 - MyCompositeSection.Dext_BetonCirculaire * (MyCompositeSection.Dext / 2 - zANP) * Math.Sin(b) / 4) - (Af + DM1 + Aw)
                    ' Inside this loop the web contribution is tw times zANP - (Dext - Hw)/2, the
                    ' compressed web height below the web top. The flange Af keeps its full value.
                    Nsf1 = (Af + DM1 * (1 - ro_Vfi) + Aw * (1 - ro_Vfi)) * ComponentASf
                    Nf1 = N1 - Nsf1 - Ef * ComponentH
                    '-------------
                    If NfiEd >= (Nf1 - Nsf1) Then
                        zs = zANP
                    Else
                        zs1 = zANP
                    End If
                Loop

                'Calcul du moment plastique Mz
                'Calcul de θ
                z0_BD = ((2 - Math.Cos(teta)) * Math.Sin(teta) - teta) * Rc ^ 2 / 2
                ' z0_BD is reused with a new formula for the fillet piece's area. The guard avoids
                ' dividing by zero when teta = 0, where the area ((2-1)*0 - 0)*Rc²/2 is zero.
                If Not IsEqual(z0_BD, 0) Then
                    z0_B = 0.3333 * Rc ^ 3 * ((1.5 - Math.Cos(teta)) * Math.Sin(teta) ^ 2 + Math.Cos(teta) - 1) / z0_BD
                Else
                    z0_B = 0
                End If

                ' The remaining fillet piece is the full-fillet constant times Rc² minus z0_BD.
                ' z0_A combines the pieces' first moments into a centroid offset.
                z0_ABC = 0.21460183660255172 * Rc ^ 2 - z0_BD
                z0_A = (Rc ^ 3 / 6 - z0_BD * z0_B) / z0_ABC
                ' Depth of the compressed fillet centroid: from the web top (Dext - Hw)/2, down
                ' Rc, then back up by z0_A.
                zD = (MyCompositeSection.Dext - MyCompositeSection.Section.Hw) / 2 + Rc - z0_A

                'calcul de la résultante des efforts de compression dans A1D
                MNVfiRd = DM1 * (1 - ro_Vfi) * ComponentASf * (MyCompositeSection.Dext - 2 * zD)

                'Calcul Mz_Aw
                zAw = (zANP + (MyCompositeSection.Dext - MyCompositeSection.Section.Hw) / 2) / 2
                ' Compressed web force, reduced by shear, acts at the mid-depth between the web
                ' top and zANP. The arm is doubled as for the flange.
                MNVfiRd = MNVfiRd + Aw * (1 - ro_Vfi) * ComponentASf * (MyCompositeSection.Dext - 2 * zAw)

                'Calcul Mz_Af
                MNVfiRd = MNVfiRd + Af * ComponentASf * (MyCompositeSection.Dext - 2 * zAf)

                'Calcul du moment plastique du béton comprimé
                Es = b * MyCompositeSection.Dext_BetonCirculaire ^ 2 / 4
                zEs = MyCompositeSection.Dext_BetonCirculaire / 2 - 2 * (MyCompositeSection.Dext_BetonCirculaire / 2) / (3 * b) * Math.Sin(b) + MyCompositeSection.CHS_Exterior.t
                Ec = MyCompositeSection.Dext_BetonCirculaire ^ 2 / 4 * Math.Cos(b) * Math.Sin(b)
                zEc = MyCompositeSection.Dext_BetonCirculaire / 2 * (1 - Math.Cos(b) * 2 / 3) + MyCompositeSection.CHS_Exterior.t

                'Calcul de zc
                zc = (zEs * Es - zEc * Ec - Af * zAf - DM1 * zD - Aw * zAw) / (Es - Ec - (Af + DM1 + Aw))

                '-----------
                MNVfiRd = MNVfiRd + (Es - Ec - (Af + DM1 + Aw)) * ComponentH * (MyCompositeSection.Dext / 2 - zc)

                ' Tube values are restored before this early return.
                MyCompositeSection.CHS_Exterior.t = t1
                MyCompositeSection.CHS_Exterior.Dext = D1

                Exit Sub
            End If

        End If

        'Calcul de zcc top
        zcc = 0
        '-----------------------------------------

        'Calcul de l'angle b
        b = PI / 2

        'Calcul de l'aire Af de la semelle comprimée
        Af = MyCompositeSection.Section.bf * MyCompositeSection.Section.tf
        ' Case 4 has its boundary at the centre (zcc = 0, b = π/2), so Ef is half the circle minus
        ' all upper steel. The full flange, both full fillets and half the web (Hw/2*tw) are
        ' compressed. This case runs for every profile type.
        zAf = (MyCompositeSection.Dext - MyCompositeSection.Section.Htotal + MyCompositeSection.Section.tf) / 2

        'Calcul de A1D fictif
        DM1 = Rc ^ 2 * 0.8584073464102069 / 2
        ' Centroid depth of the full fillets. It is not recomputed in the lower-half web case,
        ' which relies on this assignment having run first.
        zD = (MyCompositeSection.Dext - MyCompositeSection.Section.Hw) / 2 + 0.22336793894575224 * Rc
        'Calcul de Aw
        Aw = MyCompositeSection.Section.Hw / 2 * MyCompositeSection.Section.tw

        'Calcul de Ef
        Ef = 2 * (b / (2 * PI) * PI * MyCompositeSection.Dext_BetonCirculaire ^ 2 / 4 - MyCompositeSection.Dext_BetonCirculaire * Math.Abs(zcc) * Math.Sin(b) / 4) - (Af + DM1 + Aw)
        Nsf1 = (Af + DM1 * (1 - ro_Vfi) + Aw * (1 - ro_Vfi)) * ComponentASf
        Nf1 = N1 - Nsf1 - Ef * ComponentH
        '------------------------

        If NfiEd >= (Nf1 - Nsf1) Then
            ' Web search in the upper half runs from the foot of the fillets to the centre Dext/2.
            ' With Rc = 0 it starts right at the flange underside.
            zs1 = (MyCompositeSection.Dext - MyCompositeSection.Section.Htotal) / 2 + MyCompositeSection.Section.tf + Rc
            zs = MyCompositeSection.Dext / 2
            zANP = zs

            Do While (IsEqual(NfiEd, 0) AndAlso Not IsEqual(Nf1, Nsf1)) OrElse (Not IsEqual(NfiEd, 0) AndAlso Not IsEqual((Nf1 - Nsf1) / NfiEd, 1))
                zANP = (zs1 + zs) / 2
                'Calcul de Aw
                Aw = MyCompositeSection.Section.tw * (MyCompositeSection.Section.Hw / 2 - (MyCompositeSection.Dext / 2 - zANP))
                'Calcul de l'angle b
                b = Math.Acos((MyCompositeSection.Dext / 2 - zANP) / MyCompositeSection.Dext_BetonCirculaire * 2)

                'Calcul de Ef
                Ef = 2 * (b / (2 * PI) * PI * MyCompositeSection.Dext_BetonCirculaire ^ 2 / 4 - MyCompositeSection.Dext_BetonCirculaire * (MyCompositeSection.Dext / 2 - zANP) * Math.Sin(b) / 4) - (Af + DM1 + Aw)
                Nsf1 = (Af + DM1 * (1 - ro_Vfi) + Aw * (1 - ro_Vfi)) * ComponentASf
                Nf1 = N1 - Nsf1 - Ef * ComponentH
                '-------------

                If NfiEd >= (Nf1 - Nsf1) Then
                    zs = zANP
                Else
                    zs1 = zANP
                End If
            Loop

            'calcul de la résultante des efforts de compression dans A1D
            MNVfiRd = DM1 * (1 - ro_Vfi) * ComponentASf * (MyCompositeSection.Dext - 2 * zD)

            'Calcul Mz_Aw
            zAw = (zANP + (MyCompositeSection.Dext - MyCompositeSection.Section.Hw) / 2) / 2
            ' The same web arm applies as in the fillet case. Here DM1 and zD are the full-fillet
            ' values, because the fillets are entirely in compression.
            MNVfiRd = MNVfiRd + Aw * (1 - ro_Vfi) * ComponentASf * (MyCompositeSection.Dext - 2 * zAw)

            'Calcul Mz_Af
            MNVfiRd = MNVfiRd + Af * ComponentASf * (MyCompositeSection.Dext - 2 * zAf)

            'Calcul du moment plastique du béton comprimé
            Es = b * MyCompositeSection.Dext_BetonCirculaire ^ 2 / 4
            zEs = MyCompositeSection.Dext_BetonCirculaire / 2 - 2 * (MyCompositeSection.Dext_BetonCirculaire / 2) / (3 * b) * Math.Sin(b) + MyCompositeSection.CHS_Exterior.t
            Ec = MyCompositeSection.Dext_BetonCirculaire ^ 2 / 4 * Math.Cos(b) * Math.Sin(b)
            zEc = MyCompositeSection.Dext_BetonCirculaire / 2 * (1 - Math.Cos(b) * 2 / 3) + MyCompositeSection.CHS_Exterior.t

            'Calcul de zc
            zc = (zEs * Es - zEc * Ec - Af * zAf - DM1 * zD - Aw * zAw) / (Es - Ec - (Af + DM1 + Aw))

            ' Concrete term is the segment minus flange, fillets and compressed web, with each
            ' steel first moment removed from zc.
            MNVfiRd = MNVfiRd + (Es - Ec - (Af + DM1 + Aw)) * ComponentH * (MyCompositeSection.Dext / 2 - zc)

            ' Tube values are restored before this early return.
            MyCompositeSection.CHS_Exterior.t = t1
            MyCompositeSection.CHS_Exterior.Dext = D1

            Exit Sub
        End If

        '-------------------------------
        'Axe neutre plastique dans la partie inférieure de la section
        'Calcul de zcc
        zcc = -MyCompositeSection.Section.Htotal / 2 + MyCompositeSection.Section.tf + Rc

        'Calcul de l'angle b
        b = Math.Acos(Math.Abs(zcc) / MyCompositeSection.Dext_BetonCirculaire * 2)

        'Calcul de l'aire Af de la semelle
        Af = MyCompositeSection.Section.bf * MyCompositeSection.Section.tf
        ' The lower-half cases reuse the upper-half geometry. They measure zANP from the top and
        ' mirror the result at the end. This block has its boundary at the foot of the fillets,
        ' like case 3's lower end.
        zAf = (MyCompositeSection.Dext - MyCompositeSection.Section.Htotal + MyCompositeSection.Section.tf) / 2

        'Calcul de A1D fictif
        DM1 = Rc ^ 2 * 0.8584073464102069 / 2
        'Calcul de Aw
        Aw = Rc * MyCompositeSection.Section.tw

        'Calcul de Ef
        Ef = 2 * (b / (2 * PI) * PI * MyCompositeSection.Dext_BetonCirculaire ^ 2 / 4 - MyCompositeSection.Dext_BetonCirculaire * Math.Abs(zcc) * Math.Sin(b) / 4) - (Af + DM1 + Aw)
        ' Nf1 becomes the steel plus concrete force above the boundary. Nsf1 becomes what remains
        ' of N1 after removing Nf1 and the rest of the concrete (Ac - Ef).
        Nf1 = (Af + DM1 * (1 - ro_Vfi) + Aw * (1 - ro_Vfi)) * ComponentASf + Ef * ComponentH
        Nsf1 = N1 - Nf1 - (Ac - Ef) * ComponentH

        If NfiEd >= (Nf1 - Nsf1) Then
            ' The search interval is the same as in case 4, from the foot of the fillets to the
            ' centre.
            zs1 = (MyCompositeSection.Dext - MyCompositeSection.Section.Htotal) / 2 + MyCompositeSection.Section.tf + Rc
            zs = MyCompositeSection.Dext / 2
            zANP = zs

            Do While (IsEqual(NfiEd, 0) AndAlso Not IsEqual(Nf1, Nsf1)) OrElse (Not IsEqual(NfiEd, 0) AndAlso Not IsEqual((Nf1 - Nsf1) / NfiEd, 1))
                zANP = (zs1 + zs) / 2
                'Calcul de Aw
                Aw = MyCompositeSection.Section.tw * (MyCompositeSection.Section.Hw / 2 - (MyCompositeSection.Dext / 2 - zANP))
                'Calcul de l'angle b
                b = Math.Acos((MyCompositeSection.Dext / 2 - zANP) / MyCompositeSection.Dext_BetonCirculaire * 2)

                'Calcul de Ef
                Ef = 2 * (b / (2 * PI) * PI * MyCompositeSection.Dext_BetonCirculaire ^ 2 / 4 - MyCompositeSection.Dext_BetonCirculaire * (MyCompositeSection.Dext / 2 - zANP) * Math.Sin(b) / 4) - (Af + DM1 + Aw)
                Nf1 = (Af + DM1 * (1 - ro_Vfi) + Aw * (1 - ro_Vfi)) * ComponentASf + Ef * ComponentH
                Nsf1 = N1 - Nf1 - (Ac - Ef) * ComponentH

                ' The direction is reversed compared with the upper-half cases. Meeting the
                ' threshold moves the shallow end zs1 down, because these redefined terms change
                ' in the opposite sense with depth.
                If NfiEd >= (Nf1 - Nsf1) Then
                    zs1 = zANP
                Else
                    zs = zANP
                End If
            Loop

            'calcul de la résultante des efforts dans A1D
            MNVfiRd = DM1 * (1 - ro_Vfi) * ComponentASf * (MyCompositeSection.Dext - 2 * zD)

            'Calcul Mz_Aw
            zAw = (zANP + (MyCompositeSection.Dext - MyCompositeSection.Section.Hw) / 2) / 2
            MNVfiRd = MNVfiRd + Aw * (1 - ro_Vfi) * ComponentASf * (MyCompositeSection.Dext - 2 * zAw)

            'Calcul Mz_Af
            MNVfiRd = MNVfiRd + Af * ComponentASf * (MyCompositeSection.Dext - 2 * zAf)

            'Calcul du moment plastique du béton
            Es = b * MyCompositeSection.Dext_BetonCirculaire ^ 2 / 4
            zEs = MyCompositeSection.Dext_BetonCirculaire / 2 - 2 * (MyCompositeSection.Dext_BetonCirculaire / 2) / (3 * b) * Math.Sin(b) + MyCompositeSection.CHS_Exterior.t
            Ec = MyCompositeSection.Dext_BetonCirculaire ^ 2 / 4 * Math.Cos(b) * Math.Sin(b)
            zEc = MyCompositeSection.Dext_BetonCirculaire / 2 * (1 - Math.Cos(b) * 2 / 3) + MyCompositeSection.CHS_Exterior.t

            'Calcul de zc
            zc = (zEs * Es - zEc * Ec - Af * zAf - DM1 * zD - Aw * zAw) / (Es - Ec - (Af + DM1 + Aw))

            MNVfiRd = MNVfiRd + (Es - Ec - (Af + DM1 + Aw)) * ComponentH * (MyCompositeSection.Dext / 2 - zc)

            ' The found depth is mirrored about the centre to give the axis on the lower side. For
            ' example Dext = 400 and zANP = 150 report 250.
            zANP = MyCompositeSection.Dext - zANP
            MyCompositeSection.CHS_Exterior.t = t1
            MyCompositeSection.CHS_Exterior.Dext = D1

            Exit Sub
        End If

        ' This case is for rolled profiles in the lower half. Its boundary is at the flange
        ' underside, so only the flange and its concrete segment form Nf1.
        If MyCompositeSection.Section.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue Then

            'Calcul de zcc
            zcc = -MyCompositeSection.Section.Htotal / 2 + MyCompositeSection.Section.tf

            'Calcul de l'angle b
            b = Math.Acos(Math.Abs(zcc) / MyCompositeSection.Dext_BetonCirculaire * 2)

            'Calcul de l'aire Af de la semelle
            Af = MyCompositeSection.Section.bf * MyCompositeSection.Section.tf

            'Calcul de Ef
            Ef = 2 * (b / (2 * PI) * PI * MyCompositeSection.Dext_BetonCirculaire ^ 2 / 4 - MyCompositeSection.Dext_BetonCirculaire * Math.Abs(zcc) * Math.Sin(b) / 4) - Af

            Nf1 = Af * ComponentASf + Ef * ComponentH
            Nsf1 = N1 - Nf1 - (Ac - Ef) * ComponentH

            '------------------------
            If NfiEd >= (Nf1 - Nsf1) Then

                ' The fillet zone is bracketed from the flange underside to Rc below it.
                zs1 = (MyCompositeSection.Dext - MyCompositeSection.Section.Htotal) / 2 + MyCompositeSection.Section.tf
                zs = zs1 + Rc
                zANP = zs

                Do While (IsEqual(NfiEd, 0) AndAlso Not IsEqual(Nf1, Nsf1)) OrElse (Not IsEqual(NfiEd, 0) AndAlso Not IsEqual((Nf1 - Nsf1) / NfiEd, 1))
                    zANP = (zs1 + zs) / 2

                    'teta= arcsin(zep/r)
                    teta = Math.Asin((Rc - (zANP - (MyCompositeSection.Dext / 2 + zcc))) / Rc)
                    ' The argument Rc - (zANP - flange-underside depth) is the same height above
                    ' the foot of the fillets as in case 3, so teta runs from π/2 at the flange to
                    ' 0 at the foot.
                    z0_BD = Rc ^ 2 * (1 - Math.Cos(teta)) * (1 - Math.Sin(teta))
                    'ABCDEF
                    z0_ABC = Rc ^ 2 * (Math.Cos(teta) - 0.5 * Math.Sin(teta) * Math.Cos(teta) - 0.25 * (PI - 2 * teta))

                    'Calcul de A1D fictif
                    DM1 = 2 * (z0_BD + z0_ABC)

                    'Calcul de Aw
                    Aw = MyCompositeSection.Section.tw * (MyCompositeSection.Section.Hw / 2 - (MyCompositeSection.Dext / 2 - zANP))

                    'Calcul de l'angle b
                    b = Math.Acos((MyCompositeSection.Dext / 2 - zANP) / MyCompositeSection.Dext_BetonCirculaire * 2)

                    'Calcul de Ef
                    Ef = 2 * (b / (2 * PI) * PI * MyCompositeSection.Dext_BetonCirculaire ^ 2 / 4 - MyCompositeSection.Dext_BetonCirculaire * (MyCompositeSection.Dext / 2 - zANP) * Math.Sin(b) / 4) - (Af + DM1 + Aw)
                    ' Inside the loop the flange Af keeps the full value from before the loop. DM1
                    ' and the web strip are reduced by (1 - ro_Vfi).
                    Nf1 = (Af + DM1 * (1 - ro_Vfi) + Aw * (1 - ro_Vfi)) * ComponentASf + Ef * ComponentH
                    Nsf1 = N1 - Nf1 - (Ac - Ef) * ComponentH
                    '-------------
                    If NfiEd >= (Nf1 - Nsf1) Then
                        zs1 = zANP
                    Else
                        zs = zANP
                    End If
                Loop

                'Calcul du moment plastique Mz
                'Calcul de θ
                z0_BD = ((2 - Math.Cos(teta)) * Math.Sin(teta) - teta) * Rc ^ 2 / 2
                ' Same zero-area guard as in case 3, needed when teta is 0.
                If Not IsEqual(z0_BD, 0) Then
                    z0_B = 0.3333 * Rc ^ 3 * ((1.5 - Math.Cos(teta)) * Math.Sin(teta) ^ 2 + Math.Cos(teta) - 1) / z0_BD
                Else
                    z0_B = 0
                End If

                z0_ABC = 0.21460183660255172 * Rc ^ 2 - z0_BD
                z0_A = (Rc ^ 3 / 6 - z0_BD * z0_B) / z0_ABC
                ' Partial fillet centroid, as in case 3. It replaces the full-fillet zD for the
                ' moment below.
                zD = (MyCompositeSection.Dext - MyCompositeSection.Section.Hw) / 2 + Rc - z0_A

                'calcul de la résultante des efforts dans A1D
                MNVfiRd = DM1 * (1 - ro_Vfi) * ComponentASf * (MyCompositeSection.Dext - 2 * zD)

                'Calcul Mz_Aw
                zAw = (zANP + (MyCompositeSection.Dext - MyCompositeSection.Section.Hw) / 2) / 2
                MNVfiRd = MNVfiRd + Aw * (1 - ro_Vfi) * ComponentASf * (MyCompositeSection.Dext - 2 * zAw)

                'Calcul Mz_Af
                MNVfiRd = MNVfiRd + Af * ComponentASf * (MyCompositeSection.Dext - 2 * zAf)

                'Calcul du moment plastique du béton
                Es = b * MyCompositeSection.Dext_BetonCirculaire ^ 2 / 4
                zEs = MyCompositeSection.Dext_BetonCirculaire / 2 - 2 * (MyCompositeSection.Dext_BetonCirculaire / 2) / (3 * b) * Math.Sin(b) + MyCompositeSection.CHS_Exterior.t
                Ec = MyCompositeSection.Dext_BetonCirculaire ^ 2 / 4 * Math.Cos(b) * Math.Sin(b)
                zEc = MyCompositeSection.Dext_BetonCirculaire / 2 * (1 - Math.Cos(b) * 2 / 3) + MyCompositeSection.CHS_Exterior.t

                'Calcul de zc
                zc = (zEs * Es - zEc * Ec - Af * zAf - DM1 * zD - Aw * zAw) / (Es - Ec - (Af + DM1 + Aw))

                '-----------
                MNVfiRd = MNVfiRd + (Es - Ec - (Af + DM1 + Aw)) * ComponentH * (MyCompositeSection.Dext / 2 - zc)

                ' The result is mirrored to the lower side, and the tube values are restored
                ' before returning.
                zANP = MyCompositeSection.Dext - zANP
                MyCompositeSection.CHS_Exterior.t = t1
                MyCompositeSection.CHS_Exterior.Dext = D1

                Exit Sub
            End If
        End If

        'Calcul de zcc
        zcc = -MyCompositeSection.Section.Htotal / 2

        'Calcul de l'angle b
        b = Math.Acos(Math.Abs(zcc) / MyCompositeSection.Dext_BetonCirculaire * 2)

        'Calcul de Ef
        Ef = 2 * (b / (2 * PI) * PI * MyCompositeSection.Dext_BetonCirculaire ^ 2 / 4 - MyCompositeSection.Dext_BetonCirculaire * Math.Abs(zcc) * Math.Sin(b) / 4)
        ' This lower-half case has its boundary at the top of the profile. Nf1 is only the
        ' concrete segment there, and the search runs through the flange thickness.
        Nf1 = Ef * ComponentH
        Nsf1 = N1 - Nf1 - (Ac - Ef) * ComponentH

        If NfiEd >= (Nf1 - Nsf1) Then

            zs1 = (MyCompositeSection.Dext - MyCompositeSection.Section.Htotal) / 2
            zs = zs1 + MyCompositeSection.Section.tf
            zANP = zs
            Do While (IsEqual(NfiEd, 0) AndAlso Not IsEqual(Nf1, Nsf1)) OrElse (Not IsEqual(NfiEd, 0) AndAlso Not IsEqual((Nf1 - Nsf1) / NfiEd, 1))
                zANP = (zs1 + zs) / 2
                ' Compressed flange slice is the depth below the profile top (Dext/2 + zcc) times
                ' bf. Nf1 adds its steel force to the reduced concrete segment.
                Af = (zANP - (MyCompositeSection.Dext / 2 + zcc)) * MyCompositeSection.Section.bf
                'Calcul de l'angle b
                b = Math.Acos((MyCompositeSection.Dext / 2 - zANP) / MyCompositeSection.Dext_BetonCirculaire * 2)
                'Calcul de Ef
                Ef = 2 * (b / (2 * PI) * PI * MyCompositeSection.Dext_BetonCirculaire ^ 2 / 4 - MyCompositeSection.Dext_BetonCirculaire * (MyCompositeSection.Dext / 2 - zANP) * Math.Sin(b) / 4) - Af
                Nf1 = Af * ComponentASf + Ef * ComponentH
                Nsf1 = N1 - Nf1 - (Ac - Ef) * ComponentH
                '----------------

                If NfiEd >= (Nf1 - Nsf1) Then
                    ' Reversed bisection, as in the other lower-half cases.
                    zs1 = zANP
                Else
                    zs = zANP
                End If
            Loop

            'calcul de la résultante des efforts dans la semelle
            Af = (zANP - (MyCompositeSection.Dext / 2 - MyCompositeSection.Section.Htotal / 2)) * MyCompositeSection.Section.bf
            ' Midpoint of the compressed flange slice. The doubled arm counts the symmetric flange
            ' part, as in the upper-half flange case.
            zAf = (zANP + (MyCompositeSection.Dext / 2 - MyCompositeSection.Section.Htotal / 2)) / 2

            MNVfiRd = Af * ComponentASf * (MyCompositeSection.Dext - 2 * zAf)

            'Calcul du moment plastique du béton
            Es = b * MyCompositeSection.Dext_BetonCirculaire ^ 2 / 4
            zEs = MyCompositeSection.Dext_BetonCirculaire / 2 - 2 * (MyCompositeSection.Dext_BetonCirculaire / 2) / (3 * b) * Math.Sin(b) + MyCompositeSection.CHS_Exterior.t
            Ec = MyCompositeSection.Dext_BetonCirculaire ^ 2 / 4 * Math.Cos(b) * Math.Sin(b)
            zEc = MyCompositeSection.Dext_BetonCirculaire / 2 * (1 - Math.Cos(b) * 2 / 3) + MyCompositeSection.CHS_Exterior.t

            'Calcul de zc
            zc = (zEs * Es - zEc * Ec - Af * zAf) / (Es - Ec - Af)

            MNVfiRd = MNVfiRd + (Es - Ec - Af) * ComponentH * (MyCompositeSection.Dext / 2 - zc)

            ' The depth is mirrored to the lower side, and the tube values are restored.
            zANP = MyCompositeSection.Dext - zANP
            MyCompositeSection.CHS_Exterior.t = t1
            MyCompositeSection.CHS_Exterior.Dext = D1

            Exit Sub
        End If
        '-------------------------------
        Nf1 = 0
        ' Last case: only concrete above the profile. With Nf1 = 0, Nsf1 reduces to N1 -
        ' Ac*ComponentH = Aa*ComponentASf, the whole steel force.
        Nsf1 = N1 - Nf1 - Ac * ComponentH

        If NfiEd >= (Nf1 - Nsf1) Then
            ' The search runs from the circle top (t is 0) down to the profile top, inside the
            ' concrete only.
            zs1 = MyCompositeSection.CHS_Exterior.t
            zs = (MyCompositeSection.Dext - MyCompositeSection.Section.Htotal) / 2
            zANP = zs
            Do While (IsEqual(NfiEd, 0) AndAlso Not IsEqual(Nf1, Nsf1)) OrElse (Not IsEqual(NfiEd, 0) AndAlso Not IsEqual((Nf1 - Nsf1) / NfiEd, 1))
                zANP = (zs1 + zs) / 2
                'Calcul de l'angle b
                b = Math.Acos((MyCompositeSection.Dext / 2 - zANP) / MyCompositeSection.Dext_BetonCirculaire * 2)
                'Calcul de Ef
                Ef = 2 * (b / (2 * PI) * PI * MyCompositeSection.Dext_BetonCirculaire ^ 2 / 4 - MyCompositeSection.Dext_BetonCirculaire * (MyCompositeSection.Dext / 2 - zANP) * Math.Sin(b) / 4)
                Nf1 = Ef * ComponentH
                Nsf1 = N1 - Nf1 - (Ac - Ef) * ComponentH
                '-------------------

                If NfiEd >= (Nf1 - Nsf1) Then
                    zs1 = zANP
                Else
                    zs = zANP
                End If
            Loop

            'Calcul du moment plastique du noyau de béton
            Es = b * MyCompositeSection.Dext_BetonCirculaire ^ 2 / 4
            zEs = MyCompositeSection.Dext_BetonCirculaire / 2 - 2 * (MyCompositeSection.Dext_BetonCirculaire / 2) / (3 * b) * Math.Sin(b) + MyCompositeSection.CHS_Exterior.t
            Ec = MyCompositeSection.Dext_BetonCirculaire ^ 2 / 4 * Math.Cos(b) * Math.Sin(b)
            zEc = MyCompositeSection.Dext_BetonCirculaire / 2 * (1 - Math.Cos(b) * 2 / 3) + MyCompositeSection.CHS_Exterior.t

            'Calcul de zc
            zc = (zEs * Es - zEc * Ec) / (Es - Ec)

            ' Only the concrete segment contributes to the moment. No steel lies inside this
            ' compressed zone.
            MNVfiRd = (Es - Ec) * ComponentH * (MyCompositeSection.Dext / 2 - zc)

            ' The depth is mirrored to the lower side, and the tube values are restored before
            ' returning.
            zANP = MyCompositeSection.Dext - zANP
            MyCompositeSection.CHS_Exterior.t = t1
            MyCompositeSection.CHS_Exterior.Dext = D1

            Exit Sub
        End If

    End Sub


#End Region

End Module
