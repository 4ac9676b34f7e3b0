Partial Module Mod_Calculation

#Region "Classe section circulaire"
    ''' <summary>
    ''' Calcule Yanp et Mrd section circulaire
    ''' </summary>
    ''' <param name="MyMember">Membrure concernée</param>
    ''' <param name="period">Moment d'inertie quadratique du profilé creux circulaire (mm4)</param>
    ''' <param name="theta">Température acier</param>
    ''' <param name="theta_s">Température armatures</param>
    ''' <param name="ep_500">Longueur b* (mm) </param>
    ''' <param name="NfiEd">Résultante des efforts de compression (N)</param>
    ''' <param name="VyfiEd">Effort tranchant suivant Y (N)</param>
    ''' <param name="yANP">Position de l'axe neutre plastique référentiel y</param>
    ''' <param name="MNVfiRd">Moment accompagné de la sollicitation axiale et de l'effort de cisaillement suivant y du référentiel composite (N.mm)</param>
    ''' <remarks></remarks>
    Public Sub CircularSection_MzNVfiRd_Circulaire(ByVal MyMember As cls_Member, ByVal period As Double, ByVal theta As Double, ByVal theta_s As Double, ByVal ep_500 As Double, ByVal NfiEd As Double, ByVal VyfiEd As Double, ByRef yANP As Double, ByRef MNVfiRd As Double)
        ' All geometry queries below (profile sizes, concrete area, bar areas and the bar scan) go
        ' through this cls_CompositeSection built from the member's composite section.
        Dim My_CompSection As New cls_CompositeSection(MyMember.CompositeSection)
        'COMPOSANTES DE CALCULS
        'Resistance plastique de l'acier
        Dim fy_a As Double = 1000 * My_CompSection.Section.LimiteFy()
        Dim Gamma_a As Double = MyMember.Gamma.GammaMfi_steel
        Dim fs_s As Double = 1000 * My_CompSection.fsk()
        Dim Gamma_s As Double = MyMember.Gamma.GammaMfi_reinforcingbars
        Dim fc_c As Double = 1000 * My_CompSection.fck()
        Dim Gamma_c As Double = MyMember.Gamma.GammaMfi_concrete

        ' r0 is the root fillet radius; any profile that is not Rolled_Catalogue is treated as
        ' having no fillets, which also makes the fillet zones below collapse or be skipped.
        Dim r0 As Double = My_CompSection.Section.Rc
        If My_CompSection.Section.TypeOfProfile <> enu_TypeOfProfile.Rolled_Catalogue Then r0 = 0

        'Variables
        Dim fcfir As Double       'Strength of the concrete in region r (Nmm²)
        Dim fyfia As Double       'Strength of the steel of the section in region a (Nmm²)
        Dim fyfis As Double       'Strength of the reinforcing steel in region s

        Dim Aa As Double
        Dim As_i As Double                  'area of the ith reinforcing steel bar (mm²)

        Dim NRdpl As Double

        'Domaine de plastification de la section
        If NfiEd < 0 Then
            ' A negative NfiEd is flagged by setting both outputs to −1, and nothing else is
            ' computed.
            yANP = -1
            MNVfiRd = -1
            Exit Sub
        Else
            ' Both outputs start at 0, which is also what the caller gets back if no zone test
            ' below ever passes.
            yANP = 0
            MNVfiRd = 0
        End If

        ' Concrete strength takes a 0.85 factor on top of the temperature reduction at theta and
        ' the fire partial factor.
        fcfir = 0.85 * FacteurReductionTemp(5, theta, 0) * fc_c / Gamma_c
        ' The steel strength uses the mean of two reduction factors at theta. The reinforcement
        ' strength uses the same averaging at theta_s.
        fyfia = 0.5 * (FacteurReductionTemp(1, theta, 0) + FacteurReductionTemp(8, theta, 0)) * fy_a / Gamma_a
        Aa = My_CompSection.Section.Area()
        fyfis = 0.5 * (FacteurReductionTemp(7, theta_s, 0) + FacteurReductionTemp(9, theta_s, 0)) * fs_s / Gamma_s
        ' As_i is the total bar area used in the full plastic resistance; the bars beyond the axis
        ' are taken later from Calculer_AsTen_y.
        As_i = My_CompSection.Areas()

        'Réduction due à l'effort tranchant
        Dim R_int As Object
        Dim rho As Double
        ' VplRd counts both flanges (2·Bf·Tf) at the reduced steel strength, so rho only ever
        ' scales flange strip forces below.
        Dim VplRd As Double = 2 * My_CompSection.Section.Bf * My_CompSection.Section.Tf * fyfia / Math.Sqrt(3)
        ' Example: |VyfiEd| = 0.75·VplRd gives rho = (1.5 − 1)² = 0.25, so flange strips keep 75 %
        ' of their strength. Up to half VplRd there is no reduction, and beyond VplRd the flanges
        ' carry nothing.
        If Math.Abs(VyfiEd) <= 0.5 * VplRd Then
            rho = 0
        ElseIf Math.Abs(VyfiEd) <= VplRd Then
            rho = (2 * Math.Abs(VyfiEd) / VplRd - 1) ^ 2
        Else
            rho = 1
        End If

        'Section circulaire
        Dim D_ref As Double
        Dim D_500 As Double
        Dim Aire_max As Double 'Aire cercle rayon 500

        ' The working core has diameter D_ref = D_500 = 2·(Rayon_c − ep_500). All segment areas
        ' and lever arms below are taken on this core, never on the full circle.
        R_int = Rayon_c - ep_500
        D_ref = 2 * R_int
        D_500 = D_ref
        ' The annulus of thickness ep_500 is removed from the concrete area. Example: Rayon_c =
        ' 200 and ep_500 = 20 give R_int = 180 and remove π·(40000 − 32400) ≈ 23876 mm².
        Aire_max = My_CompSection.Ac() - Math.PI * (Rayon_c ^ 2 - R_int ^ 2)

        ' NRdpl is the squash load of profile, reduced core concrete and all bars; it bounds every
        ' equilibrium value tested below.
        NRdpl = Aa * fyfia + Aire_max * fcfir + As_i * fyfis

        ' At or above the squash load no neutral axis exists, so both outputs are returned as 0.
        If Math.Abs(NfiEd) >= NRdpl Then
            yANP = 0
            MNVfiRd = 0
            Exit Sub
        End If

        'Propriété de la section d'acier
        Dim list As New List(Of Integer)
        ' The list is filled once here and is only passed back into Calculer_AsTen_y, so it must
        ' be filled before the first zone test.
        My_CompSection.yBasEnHaut(list)

        'Les composantes de ma section
        Dim myAreaSteel As Double 'Surface acier en parcourant la section de bas en haut
        Dim myYbar_Steel As Double
        Dim MyArea_rs As Double
        Dim MyAreaSteel_w As Double
        Dim myyBar_Steel_w As Double
        Dim MyArea_rs_w As Double
        Dim Dy As Double 'Distance entre étoile et ligne neutre

        Dim A_delta As Double
        Dim NRd_bis As Double
        Dim A_balayage As Double 'Aire balayage supérieur,plastification BA
        Dim TETA As Double
        Dim Ad_1 As Double
        Dim A_RA As Double
        Dim A_ME As Double
        Dim TETA_RA As Double
        Dim d_1 As Double
        Dim d_2 As Double
        Dim d_5 As Double

        myAreaSteel = 0
        myYbar_Steel = 0
        MyArea_rs = 0

        ' Zone 1 test is at the flange tip. Every y below is measured from the section centre,
        ' with the candidate axis on the negative side.
        Dy = -My_CompSection.Section.Bf / 2

        ' TETA is the half-angle of the circular segment cut off by a chord at |Dy| from the
        ' centre, and A_balayage is that segment's area R²·(TETA − sinTETA·cosTETA). Example:
        ' D_ref = 400 and Dy = −100 give TETA = π/3 and A_balayage ≈ 24567 mm². |Dy| must not
        ' exceed D_ref/2, or Acos returns NaN.
        TETA = Math.Acos(Math.Abs(Dy) / D_ref * 2)
        A_balayage = 2 * (TETA / (2 * Math.PI) * Math.PI * D_ref ^ 2 / 4 - D_ref * Math.Abs(Dy) * Math.Sin(TETA) / 4)

        ' Calculer_AsTen_y returns, for the bars beyond Dy, their area, a first-moment term that
        ' is subtracted in Dnp_bis, and MyArea_rs, which enters the moment as 2·MyArea_rs·fyfis.
        My_CompSection.Calculer_AsTen_y(Dy, list, myAreaSteel, myYbar_Steel, MyArea_rs)

        A_delta = myAreaSteel * fyfis
        ' NRd_bis − A_delta works out to NRdpl − 2·(bar resistance below the axis) − (segment
        ' concrete)·fcfir. It is the axial force balanced when the bars below turn to tension and
        ' the concrete below is dropped.
        NRd_bis = NRdpl - A_delta - (A_balayage - myAreaSteel) * fcfir

        ' If NfiEd reaches this value with the axis at the flange tip, the axis lies between the
        ' core edge and the flange tip, where only concrete and bars are cut.
        If NfiEd >= (NRd_bis - A_delta) Then
            Dim y1 As Double = -D_500 / 2
            Dim y2 As Double = -My_CompSection.Section.Bf / 2
            yANP = y2
            ' With NfiEd = 0 the loop compares the two sums directly; otherwise it compares their
            ' ratio to 1. It ends only once IsEqual accepts the balance. Because yANP starts at
            ' y2, where the test values were just computed, an exact match at the bound exits at
            ' once.
            While (IsEqual(NfiEd, 0.0) AndAlso Not IsEqual(NRd_bis, A_delta)) OrElse (Not IsEqual(NfiEd, 0.0) AndAlso Not IsEqual((NRd_bis - A_delta) / NfiEd, 1.0))
                ' Each pass halves [y1, y2] and recomputes the segment and bar terms at the
                ' midpoint exactly as in the zone test, so the comparison stays consistent.
                ' The search stops once the bounds can no longer be split.
                yANP = (y1 + y2) / 2
                If yANP = y1 OrElse yANP = y2 Then Exit While

                TETA = Math.Acos(Math.Abs(yANP) / D_ref * 2)
                A_balayage = 2 * (TETA / (2 * Math.PI) * Math.PI * D_ref ^ 2 / 4 - D_ref * Math.Abs(yANP) * Math.Sin(TETA) / 4)

                My_CompSection.Calculer_AsTen_y(yANP, list, myAreaSteel, myYbar_Steel, MyArea_rs)

                A_delta = myAreaSteel * fyfis
                NRd_bis = NRdpl - A_delta - (A_balayage - myAreaSteel) * fcfir

                ' Meeting the test moves the upper bound down; failing it moves the lower bound
                ' up.
                If NfiEd >= (NRd_bis - A_delta) Then
                    y2 = yANP
                Else
                    y1 = yANP
                End If
            End While

            ' The bar moment is taken from the last Calculer_AsTen_y call, i.e. at the converged
            ' yANP.
            MNVfiRd = 2 * MyArea_rs * fyfis

            ' S1 is the sector area R²·TETA, and x1 is the distance of the sector centroid from
            ' the core edge.
            Dim S1 As Double = TETA * D_ref ^ 2 / 4
            Dim x1 As Double = (D_ref / 2) - (2 * (D_ref / 2) / (3 * TETA)) * Math.Sin(TETA)
            ' S2 is the triangle between the chord and the centre, and x2 is its centroid's
            ' distance from the same edge, so S1 − S2 is the segment and the next line gives its
            ' centroid.
            Dim S2 As Double = D_ref ^ 2 / 4 * Math.Cos(TETA) * Math.Sin(TETA)
            Dim x2 As Double = (D_ref / 2) * (1 - (Math.Cos(TETA) * 2) / 3)

            ' Removing the bars' area and first-moment term leaves the net concrete area and its
            ' centroid distance Dnp_bis from the core edge.
            Dim Dnp_bis As Double = ((x1 * S1) - (x2 * S2) - myYbar_Steel) / (S1 - S2 - myAreaSteel)
            ' The concrete force acts at a lever arm of D_500/2 − Dnp_bis about the centre.
            MNVfiRd += (S1 - S2 - myAreaSteel) * fcfir * (D_500 / 2 - Dnp_bis)

            ' The result is shifted from centre-based to edge-based. Example: D_500 = 400 and yANP
            ' = −150 report 50.
            yANP = D_500 / 2 + yANP

            Exit Sub
        End If

        ' Zone 2 has the axis inside the flange outstands, from the flange tip to the fillet start
        ' (or the web face when r0 = 0).
        Dy = -My_CompSection.Section.Tw / 2 - r0
        ' Ad_1 is both flanges' strips from the tip to the axis, 2·(Bf/2 + Dy)·Tf. At this bound
        ' it is the full outstand.
        Ad_1 = 2 * (My_CompSection.Section.Bf / 2 + Dy) * My_CompSection.Section.Tf

        ' Only flange strips carry the (1 − rho) shear reduction; fillet and web terms never do.
        A_delta = Ad_1 * fyfia * (1 - rho)
        My_CompSection.Calculer_AsTen_y(Dy, list, myAreaSteel, myYbar_Steel, MyArea_rs)
        A_delta += myAreaSteel * fyfis

        TETA = Math.Acos(Math.Abs(Dy) / D_ref * 2)
        A_balayage = 2 * (TETA / (2 * Math.PI) * Math.PI * D_ref ^ 2 / 4 - D_ref * Math.Abs(Dy) * Math.Sin(TETA) / 4)

        NRd_bis = NRdpl - A_delta - (A_balayage - Ad_1 - myAreaSteel) * fcfir

        If NfiEd >= (NRd_bis - A_delta) Then
            Dim y1 As Double = -My_CompSection.Section.Bf / 2
            Dim y2 As Double = -My_CompSection.Section.Tw / 2 - r0
            yANP = y2
            While (IsEqual(NfiEd, 0.0) AndAlso Not IsEqual(NRd_bis, A_delta)) OrElse (Not IsEqual(NfiEd, 0.0) AndAlso Not IsEqual((NRd_bis - A_delta) / NfiEd, 1.0))
                yANP = (y1 + y2) / 2
                If yANP = y1 OrElse yANP = y2 Then Exit While
                Ad_1 = 2 * (My_CompSection.Section.Bf / 2 + yANP) * My_CompSection.Section.Tf
                A_delta = Ad_1 * fyfia * (1 - rho)
                My_CompSection.Calculer_AsTen_y(yANP, list, myAreaSteel, myYbar_Steel, MyArea_rs)
                A_delta += myAreaSteel * fyfis

                TETA = Math.Acos(Math.Abs(yANP) / D_ref * 2)
                A_balayage = 2 * (TETA / (2 * Math.PI) * Math.PI * D_ref ^ 2 / 4 - D_ref * Math.Abs(yANP) * Math.Sin(TETA) / 4)

                NRd_bis = NRdpl - A_delta - (A_balayage - Ad_1 - myAreaSteel) * fcfir

                If NfiEd >= (NRd_bis - A_delta) Then
                    y2 = yANP
                Else
                    y1 = yANP
                End If
            End While

            ' d_2 is the distance from the core edge to the flange strip centroid, so D_500 −
            ' 2·d_2 = Bf/2 − yANP, twice the centroid's distance from the centre. Example: Bf =
            ' 300 and yANP = −120 give a strip 30 wide with a lever term of 270.
            d_2 = (D_500 - My_CompSection.Section.Bf / 2 + yANP) / 2
            MNVfiRd = Ad_1 * fyfia * (D_500 - 2 * d_2) * (1 - rho)
            MNVfiRd += 2 * MyArea_rs * fyfis
            Dim S1 As Double = TETA * D_ref ^ 2 / 4
            Dim x1 As Double = (D_ref / 2) - (2 * (D_ref / 2) / (3 * TETA)) * Math.Sin(TETA)
            Dim S2 As Double = D_ref ^ 2 / 4 * Math.Cos(TETA) * Math.Sin(TETA)
            Dim x2 As Double = (D_ref / 2) * (1 - (Math.Cos(TETA) * 2) / 3)

            ' The flange strip area and its first moment Ad_1·d_2 are removed along with the bars,
            ' so the concrete centroid excludes steel.
            Dim Dnp_bis As Double = ((x1 * S1) - (x2 * S2) - Ad_1 * d_2 - myYbar_Steel) / (S1 - S2 - Ad_1 - myAreaSteel)
            MNVfiRd += (S1 - S2 - Ad_1 - myAreaSteel) * fcfir * (D_500 / 2 - Dnp_bis)

            yANP = D_500 / 2 + yANP
            Exit Sub
        End If

        ' Zone 3, the root fillets, exists only for rolled profiles. For others, control falls
        ' straight to the web zone.
        If My_CompSection.Section.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue Then
            Dy = -My_CompSection.Section.Tw / 2
            Ad_1 = 2 * My_CompSection.Section.Tf * (My_CompSection.Section.Bf - My_CompSection.Section.Tw) / 2
            ' A_RA = r0²·(4 − π)/2 is twice the area left between an r0 square and its quarter
            ' circle. Example: r0 = 10 gives about 42.9 mm².
            A_RA = r0 ^ 2 * (4 - Math.PI) / 2
            A_delta = (Ad_1 * (1 - rho) + A_RA) * fyfia
            My_CompSection.Calculer_AsTen_y(Dy, list, myAreaSteel, myYbar_Steel, MyArea_rs)
            A_delta += myAreaSteel * fyfis

            TETA = Math.Acos(Math.Abs(Dy) / D_ref * 2)
            A_balayage = 2 * (TETA / (2 * Math.PI) * Math.PI * D_ref ^ 2 / 4 - D_ref * Math.Abs(Dy) * Math.Sin(TETA) / 4)

            NRd_bis = NRdpl - A_delta - (A_balayage - myAreaSteel - (Ad_1 + A_RA)) * fcfir

            If NfiEd >= (NRd_bis - A_delta) Then
                Dim y1 As Double = -My_CompSection.Section.Tw / 2 - r0
                Dim y2 As Double = -My_CompSection.Section.Tw / 2
                yANP = y2
                While (IsEqual(NfiEd, 0.0) AndAlso Not IsEqual(NRd_bis, A_delta)) OrElse (Not IsEqual(NfiEd, 0.0) AndAlso Not IsEqual((NRd_bis - A_delta) / NfiEd, 1.0))
                    yANP = (y1 + y2) / 2
                    If yANP = y1 OrElse yANP = y2 Then Exit While
                    ' TETA_RA grows from 0 at the fillet start to π/2 at the web face. At π/2,
                    ' A_RA equals the full fillet value above; at 0 it is zero.
                    TETA_RA = Math.Asin((My_CompSection.Section.Tw / 2 + r0 + yANP) / r0)
                    A_RA = 2 * (r0 ^ 2) * (Math.Sin(TETA_RA) - 0.5 * Math.Sin(TETA_RA) * Math.Cos(TETA_RA) - 0.5 * TETA_RA)
                    Ad_1 = 2 * (My_CompSection.Section.Bf / 2 + yANP) * My_CompSection.Section.Tf
                    A_delta = (Ad_1 * (1 - rho) + A_RA) * fyfia
                    My_CompSection.Calculer_AsTen_y(yANP, list, myAreaSteel, myYbar_Steel, MyArea_rs)
                    A_delta += myAreaSteel * fyfis

                    TETA = Math.Acos(Math.Abs(yANP) / D_ref * 2)
                    A_balayage = 2 * (TETA / (2 * Math.PI) * Math.PI * D_ref ^ 2 / 4 - D_ref * Math.Abs(yANP) * Math.Sin(TETA) / 4)

                    NRd_bis = NRdpl - A_delta - (A_balayage - myAreaSteel - (Ad_1 + A_RA)) * fcfir

                    If NfiEd >= (NRd_bis - A_delta) Then
                        y2 = yANP
                    Else
                        y1 = yANP
                    End If
                End While

                ' d_1 is the fillet part's centroid distance from the core edge, built from
                ' TETA_RA at the converged axis, and it is used both in the moment and in Dnp_bis.
                d_1 = (D_500 - My_CompSection.Section.Tw) / 2 - r0 + (2 * (0.3333 * (r0 ^ 3) * ((3 / 2 - Math.Cos(TETA_RA)) * (Math.Sin(TETA_RA) ^ 2) + (Math.Cos(TETA_RA)) - 1)) / A_RA)
                MNVfiRd = A_RA * fyfia * (D_500 - 2 * d_1)
                d_2 = (D_500 - My_CompSection.Section.Bf / 2 + yANP) / 2
                MNVfiRd += Ad_1 * fyfia * (D_500 - 2 * d_2) * (1 - rho)
                MNVfiRd += 2 * MyArea_rs * fyfis

                Dim S1 As Double = TETA * D_ref ^ 2 / 4
                Dim x1 As Double = (D_ref / 2) - (2 * (D_ref / 2) / (3 * TETA)) * Math.Sin(TETA)
                Dim S2 As Double = D_ref ^ 2 / 4 * Math.Cos(TETA) * Math.Sin(TETA)
                Dim x2 As Double = (D_ref / 2) * (1 - (Math.Cos(TETA) * 2) / 3)

                Dim Dnp_bis As Double = ((x1 * S1) - (x2 * S2) - Ad_1 * d_2 - A_RA * d_1 - myYbar_Steel) / (S1 - S2 - (Ad_1 + A_RA) - myAreaSteel)
                MNVfiRd += (S1 - S2 - (Ad_1 + A_RA) - myAreaSteel) * fcfir * (D_500 / 2 - Dnp_bis)

                yANP = D_500 / 2 + yANP
                Exit Sub
            End If
        End If

        ' Zone 4 has the axis inside the web, between its face and the centre. At Dy = 0 the
        ' flange strip is the whole Bf·Tf, both fillets are full and half the web is included.
        Dy = 0
        Ad_1 = My_CompSection.Section.Bf * My_CompSection.Section.Tf
        A_RA = r0 ^ 2 * (4 - Math.PI) / 2
        ' This full-fillet d_1 is reused by the web zones both here and in the reversed web zone,
        ' so this assignment must run before them.
        d_1 = (D_500 - My_CompSection.Section.Tw) / 2 - 0.22336793894575224 * r0
        ' A_ME is the web strip below the axis, Hw·(Tw/2 + y). It is half the web at y = 0.
        A_ME = My_CompSection.Section.Hw() * My_CompSection.Section.Tw / 2
        A_delta = (Ad_1 * (1 - rho) + A_RA + A_ME) * fyfia

        My_CompSection.Calculer_AsTen_y(Dy, list, myAreaSteel, myYbar_Steel, MyArea_rs)
        A_delta += myAreaSteel * fyfis

        ' At Dy = 0 the segment is exactly half the core, so TETA is set to π/2 directly.
        TETA = Math.PI / 2
        A_balayage = 2 * (TETA / (2 * Math.PI) * Math.PI * D_ref ^ 2 / 4 - D_ref * Math.Abs(Dy) * Math.Sin(TETA) / 4)

        NRd_bis = NRdpl - A_delta - (A_balayage - myAreaSteel - (Ad_1 + A_RA + A_ME)) * fcfir

        If NfiEd >= (NRd_bis - A_delta) Then
            Dim y1 As Double = -My_CompSection.Section.Tw / 2
            Dim y2 As Double = 0
            yANP = y2
            While (IsEqual(NfiEd, 0.0) AndAlso Not IsEqual(NRd_bis, A_delta)) OrElse (Not IsEqual(NfiEd, 0.0) AndAlso Not IsEqual((NRd_bis - A_delta) / NfiEd, 1.0))
                yANP = (y1 + y2) / 2
                If yANP = y1 OrElse yANP = y2 Then Exit While
                ' Web, flange and fillet terms are recomputed with each midpoint, but A_RA stays
                ' full because the axis is past the fillets.
                A_ME = (My_CompSection.Section.Tw / 2 + yANP) * My_CompSection.Section.Hw()
                Ad_1 = 2 * (My_CompSection.Section.Bf / 2 + yANP) * My_CompSection.Section.Tf
                A_delta = (Ad_1 * (1 - rho) + A_ME + A_RA) * fyfia
                My_CompSection.Calculer_AsTen_y(yANP, list, myAreaSteel, myYbar_Steel, MyArea_rs)
                A_delta += myAreaSteel * fyfis

                TETA = Math.Acos(Math.Abs(yANP) / D_ref * 2)
                A_balayage = 2 * (TETA / (2 * Math.PI) * Math.PI * D_ref ^ 2 / 4 - D_ref * Math.Abs(yANP) * Math.Sin(TETA) / 4)

                NRd_bis = NRdpl - A_delta - (A_balayage - myAreaSteel - (Ad_1 + A_RA + A_ME)) * fcfir

                If NfiEd >= (NRd_bis - A_delta) Then
                    y2 = yANP
                Else
                    y1 = yANP
                End If
            End While
            MNVfiRd = A_RA * fyfia * (D_500 - 2 * d_1)
            d_2 = (D_500 - My_CompSection.Section.Bf / 2 + yANP) / 2
            MNVfiRd += Ad_1 * fyfia * (D_500 - 2 * d_2) * (1 - rho)
            ' d_5 is the web strip centroid's distance from the core edge, used the same way as
            ' d_2.
            d_5 = (D_500 - My_CompSection.Section.Tw / 2 + yANP) / 2
            MNVfiRd += A_ME * fyfia * (D_500 - 2 * d_5)
            MNVfiRd += 2 * MyArea_rs * fyfis
            Dim S1 As Double = TETA * D_ref ^ 2 / 4
            Dim x1 As Double = (D_ref / 2) - (2 * (D_ref / 2) / (3 * TETA)) * Math.Sin(TETA)
            Dim S2 As Double = D_ref ^ 2 / 4 * Math.Cos(TETA) * Math.Sin(TETA)
            Dim x2 As Double = (D_ref / 2) * (1 - (Math.Cos(TETA) * 2) / 3)

            Dim Dnp_bis As Double = ((x1 * S1) - (x2 * S2) - Ad_1 * d_2 - A_RA * d_1 - A_ME * d_5 - myYbar_Steel) / (S1 - S2 - (Ad_1 + A_RA + A_ME) - myAreaSteel)
            MNVfiRd += (S1 - S2 - (Ad_1 + A_RA + A_ME) - myAreaSteel) * fcfir * (D_500 / 2 - Dnp_bis)

            yANP = D_500 / 2 + yANP
            Exit Sub
        End If

        ' The zones are now searched again with the compressed side reversed. NRd_bis sums the
        ' resistances of bars, steel strips and concrete below the axis, starting from the web
        ' face.
        Dy = -My_CompSection.Section.Tw / 2
        My_CompSection.Calculer_AsTen_y(Dy, list, MyAreaSteel_w, myyBar_Steel_w, MyArea_rs_w)

        NRd_bis = MyAreaSteel_w * fyfis

        Ad_1 = 2 * My_CompSection.Section.Tf * (My_CompSection.Section.Bf - My_CompSection.Section.Tw) / 2
        A_RA = r0 ^ 2 * (4 - Math.PI) / 2

        NRd_bis += (Ad_1 * (1 - rho) + A_RA) * fyfia
        TETA = Math.Acos(Math.Abs(Dy) / D_ref * 2)
        A_balayage = 2 * (TETA / (2 * Math.PI) * Math.PI * D_ref ^ 2 / 4 - D_ref * Math.Abs(Dy) * Math.Sin(TETA) / 4)

        NRd_bis += (A_balayage - MyAreaSteel_w - Ad_1 - A_RA) * fcfir
        ' NRd_bis − A_delta here equals 2·NRd_bis − NRdpl + (concrete left above the
        ' segment)·fcfir, which is the equilibrium value of this reversed stress split.
        A_delta = NRdpl - NRd_bis - (Aire_max - (A_balayage - MyAreaSteel_w - Ad_1 - A_RA)) * fcfir

        If NfiEd >= (NRd_bis - A_delta) Then
            Dim y1 As Double = -My_CompSection.Section.Tw / 2
            Dim y2 As Double = 0
            yANP = y2
            ' The bisection in these reversed zones moves the lower bound when the test is met,
            ' the opposite of the first search.
            While (IsEqual(NfiEd, 0.0) AndAlso Not IsEqual(NRd_bis, A_delta)) OrElse (Not IsEqual(NfiEd, 0.0) AndAlso Not IsEqual((NRd_bis - A_delta) / NfiEd, 1.0))
                yANP = (y1 + y2) / 2
                If yANP = y1 OrElse yANP = y2 Then Exit While
                My_CompSection.Calculer_AsTen_y(yANP, list, MyAreaSteel_w, myyBar_Steel_w, MyArea_rs_w)
                NRd_bis = MyAreaSteel_w * fyfis
                A_ME = (My_CompSection.Section.Tw / 2 + yANP) * My_CompSection.Section.Hw()
                Ad_1 = 2 * (My_CompSection.Section.Bf / 2 + yANP) * My_CompSection.Section.Tf
                NRd_bis += (Ad_1 * (1 - rho) + A_RA + A_ME) * fyfia

                TETA = Math.Acos(Math.Abs(yANP) / D_ref * 2)
                A_balayage = 2 * (TETA / (2 * Math.PI) * Math.PI * D_ref ^ 2 / 4 - D_ref * Math.Abs(yANP) * Math.Sin(TETA) / 4)

                NRd_bis += (A_balayage - MyAreaSteel_w - (Ad_1 + A_RA + A_ME)) * fcfir
                A_delta = NRdpl - NRd_bis - (Aire_max - (A_balayage - MyAreaSteel_w - (Ad_1 + A_RA + A_ME))) * fcfir

                If NfiEd >= (NRd_bis - A_delta) Then
                    y1 = yANP
                Else
                    y2 = yANP
                End If
            End While

            ' d_1 still holds the full-fillet value set before the first web zone test.
            MNVfiRd = A_RA * fyfia * (D_500 - 2 * d_1)
            d_2 = (D_500 - My_CompSection.Section.Bf / 2 + yANP) / 2
            MNVfiRd += Ad_1 * fyfia * (D_500 - 2 * d_2) * (1 - rho)
            d_5 = (D_500 - My_CompSection.Section.Tw / 2 + yANP) / 2
            MNVfiRd += A_ME * fyfia * (D_500 - 2 * d_5)
            MNVfiRd += 2 * MyArea_rs_w * fyfis

            Dim S1 As Double = TETA * D_ref ^ 2 / 4
            Dim x1 As Double = (D_ref / 2) - (2 * (D_ref / 2) / (3 * TETA)) * Math.Sin(TETA)
            Dim S2 As Double = D_ref ^ 2 / 4 * Math.Cos(TETA) * Math.Sin(TETA)
            Dim x2 As Double = (D_ref / 2) * (1 - (Math.Cos(TETA) * 2) / 3)

            Dim Dnp_bis As Double = ((x1 * S1) - (x2 * S2) - Ad_1 * d_2 - A_RA * d_1 - A_ME * d_5 - myyBar_Steel_w) / (S1 - S2 - (Ad_1 + A_RA + A_ME) - MyAreaSteel_w)
            MNVfiRd += (S1 - S2 - (Ad_1 + A_RA + A_ME) - MyAreaSteel_w) * fcfir * (D_500 / 2 - Dnp_bis)
            ' These zones report yANP as D_500/2 − yANP, so their results fall between mid-depth
            ' and the full depth. Example: D_500 = 400 and yANP = −30 report 230.
            yANP = D_500 / 2 - yANP
            Exit Sub
        End If

        ' Reversed fillet zone, again only for rolled profiles.
        If My_CompSection.Section.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue Then
            Dy = -My_CompSection.Section.Tw / 2 - r0
            Ad_1 = 2 * (My_CompSection.Section.Bf / 2 + Dy) * My_CompSection.Section.Tf
            NRd_bis = Ad_1 * fyfia * (1 - rho)
            My_CompSection.Calculer_AsTen_y(Dy, list, MyAreaSteel_w, myyBar_Steel_w, MyArea_rs_w)
            NRd_bis += MyAreaSteel_w * fyfis

            TETA = Math.Acos(Math.Abs(Dy) / D_ref * 2)
            A_balayage = 2 * (TETA / (2 * Math.PI) * Math.PI * D_ref ^ 2 / 4 - D_ref * Math.Abs(Dy) * Math.Sin(TETA) / 4)

            NRd_bis += (A_balayage - MyAreaSteel_w - Ad_1) * fcfir
            A_delta = NRdpl - NRd_bis - (Aire_max - (A_balayage - MyAreaSteel_w - Ad_1)) * fcfir

            If NfiEd >= (NRd_bis - A_delta) Then
                Dim y1 As Double = -My_CompSection.Section.Tw / 2 - r0
                Dim y2 As Double = -My_CompSection.Section.Tw / 2
                yANP = y2
                While (IsEqual(NfiEd, 0.0) AndAlso Not IsEqual(NRd_bis, A_delta)) OrElse (Not IsEqual(NfiEd, 0.0) AndAlso Not IsEqual((NRd_bis - A_delta) / NfiEd, 1.0))
                    yANP = (y1 + y2) / 2
                    If yANP = y1 OrElse yANP = y2 Then Exit While
                    TETA_RA = Math.Asin((My_CompSection.Section.Tw / 2 + r0 + yANP) / r0)
                    A_RA = 2 * (r0 ^ 2) * (Math.Sin(TETA_RA) - 0.5 * Math.Sin(TETA_RA) * Math.Cos(TETA_RA) - 0.5 * TETA_RA)
                    Ad_1 = 2 * (My_CompSection.Section.Bf / 2 + yANP) * My_CompSection.Section.Tf
                    ' NRd_bis is rebuilt from scratch each pass, so no term from the previous
                    ' midpoint carries over.
                    NRd_bis = (Ad_1 * (1 - rho) + A_RA) * fyfia
                    My_CompSection.Calculer_AsTen_y(yANP, list, MyAreaSteel_w, myyBar_Steel_w, MyArea_rs_w)
                    NRd_bis += MyAreaSteel_w * fyfis

                    TETA = Math.Acos(Math.Abs(yANP) / D_ref * 2)
                    A_balayage = 2 * (TETA / (2 * Math.PI) * Math.PI * D_ref ^ 2 / 4 - D_ref * Math.Abs(yANP) * Math.Sin(TETA) / 4)

                    NRd_bis += (A_balayage - MyAreaSteel_w - (Ad_1 + A_RA)) * fcfir
                    A_delta = NRdpl - NRd_bis - (Aire_max - (A_balayage - MyAreaSteel_w - (Ad_1 + A_RA))) * fcfir

                    If NfiEd >= (NRd_bis - A_delta) Then
                        y1 = yANP
                    Else
                        y2 = yANP
                    End If
                End While

                d_1 = (D_500 - My_CompSection.Section.Tw) / 2 - r0 + (2 * (0.3333 * (r0 ^ 3) * ((3 / 2 - Math.Cos(TETA_RA)) * (Math.Sin(TETA_RA) ^ 2) + (Math.Cos(TETA_RA)) - 1)) / A_RA)
                MNVfiRd = A_RA * fyfia * (D_500 - 2 * d_1)
                d_2 = (D_500 - My_CompSection.Section.Bf / 2 + yANP) / 2
                MNVfiRd += Ad_1 * fyfia * (D_500 - 2 * d_2) * (1 - rho)
                MNVfiRd += 2 * MyArea_rs_w * fyfis

                Dim S1 As Double = TETA * D_ref ^ 2 / 4
                Dim x1 As Double = (D_ref / 2) - (2 * (D_ref / 2) / (3 * TETA)) * Math.Sin(TETA)
                Dim S2 As Double = D_ref ^ 2 / 4 * Math.Cos(TETA) * Math.Sin(TETA)
                Dim x2 As Double = (D_ref / 2) * (1 - (Math.Cos(TETA) * 2) / 3)

                Dim Dnp_bis As Double = ((x1 * S1) - (x2 * S2) - Ad_1 * d_2 - A_RA * d_1 - myyBar_Steel_w) / (S1 - S2 - (Ad_1 + A_RA) - MyAreaSteel_w)
                MNVfiRd += (S1 - S2 - (Ad_1 + A_RA) - MyAreaSteel_w) * fcfir * (D_500 / 2 - Dnp_bis)
                ' A converged fillet axis is reported from the opposite edge as in the reversed
                ' web zone.
                yANP = D_500 / 2 - yANP
                Exit Sub
            End If
        End If

        ' Reversed flange zone, between the flange tip and the fillet start.
        Dy = -My_CompSection.Section.Bf / 2
        My_CompSection.Calculer_AsTen_y(Dy, list, MyAreaSteel_w, myyBar_Steel_w, MyArea_rs_w)
        NRd_bis = MyAreaSteel_w * fyfis

        TETA = Math.Acos(Math.Abs(Dy) / D_ref * 2)
        A_balayage = 2 * (TETA / (2 * Math.PI) * Math.PI * D_ref ^ 2 / 4 - D_ref * Math.Abs(Dy) * Math.Sin(TETA) / 4)

        NRd_bis += (A_balayage - MyAreaSteel_w) * fcfir
        A_delta = NRdpl - NRd_bis - (Aire_max - (A_balayage - MyAreaSteel_w)) * fcfir

        If NfiEd >= (NRd_bis - A_delta) Then
            Dim y1 As Double = -My_CompSection.Section.Bf / 2
            Dim y2 As Double = -My_CompSection.Section.Tw / 2 - r0
            yANP = y2
            While (IsEqual(NfiEd, 0.0) AndAlso Not IsEqual(NRd_bis, A_delta)) OrElse (Not IsEqual(NfiEd, 0.0) AndAlso Not IsEqual((NRd_bis - A_delta) / NfiEd, 1.0))
                yANP = (y1 + y2) / 2
                If yANP = y1 OrElse yANP = y2 Then Exit While
                Ad_1 = 2 * (My_CompSection.Section.Bf / 2 + yANP) * My_CompSection.Section.Tf
                NRd_bis = Ad_1 * fyfia * (1 - rho)
                My_CompSection.Calculer_AsTen_y(yANP, list, MyAreaSteel_w, myyBar_Steel_w, MyArea_rs_w)
                NRd_bis += MyAreaSteel_w * fyfis

                TETA = Math.Acos(Math.Abs(yANP) / D_ref * 2)
                A_balayage = 2 * (TETA / (2 * Math.PI) * Math.PI * D_ref ^ 2 / 4 - D_ref * Math.Abs(yANP) * Math.Sin(TETA) / 4)

                NRd_bis += (A_balayage - MyAreaSteel_w - Ad_1) * fcfir
                A_delta = NRdpl - NRd_bis - (Aire_max - (A_balayage - MyAreaSteel_w - Ad_1)) * fcfir

                If NfiEd >= (NRd_bis - A_delta) Then
                    y1 = yANP
                Else
                    y2 = yANP
                End If
            End While

            d_2 = (D_500 - My_CompSection.Section.Bf / 2 + yANP) / 2
            MNVfiRd = Ad_1 * fyfia * (D_500 - 2 * d_2) * (1 - rho)
            MNVfiRd += 2 * MyArea_rs_w * fyfis

            Dim S1 As Double = TETA * D_ref ^ 2 / 4
            Dim x1 As Double = (D_ref / 2) - (2 * (D_ref / 2) / (3 * TETA)) * Math.Sin(TETA)
            Dim S2 As Double = D_ref ^ 2 / 4 * Math.Cos(TETA) * Math.Sin(TETA)
            Dim x2 As Double = (D_ref / 2) * (1 - (Math.Cos(TETA) * 2) / 3)

            Dim Dnp_bis As Double = ((x1 * S1) - (x2 * S2) - Ad_1 * d_2 - myyBar_Steel_w) / (S1 - S2 - Ad_1 - MyAreaSteel_w)
            MNVfiRd += (S1 - S2 - Ad_1 - MyAreaSteel_w) * fcfir * (D_500 / 2 - Dnp_bis)
            yANP = D_500 / 2 - yANP
            Exit Sub
        End If

        ' In the last zone only concrete and bars are cut. With the axis at the core edge nothing
        ' lies below it, so NRd_bis starts at 0.
        NRd_bis = 0
        A_delta = NRdpl - NRd_bis - Aire_max * fcfir

        If NfiEd >= (NRd_bis - A_delta) Then
            Dim y1 As Double = -D_500 / 2
            Dim y2 As Double = -My_CompSection.Section.Bf / 2
            yANP = y2

            While (IsEqual(NfiEd, 0.0) AndAlso Not IsEqual(NRd_bis, A_delta)) OrElse (Not IsEqual(NfiEd, 0.0) AndAlso Not IsEqual((NRd_bis - A_delta) / NfiEd, 1.0))
                yANP = (y1 + y2) / 2
                If yANP = y1 OrElse yANP = y2 Then Exit While
                My_CompSection.Calculer_AsTen_y(yANP, list, MyAreaSteel_w, myyBar_Steel_w, MyArea_rs_w)

                NRd_bis = MyAreaSteel_w * fyfis

                TETA = Math.Acos(Math.Abs(yANP) / D_ref * 2)
                A_balayage = 2 * (TETA / (2 * Math.PI) * Math.PI * D_ref ^ 2 / 4 - D_ref * Math.Abs(yANP) * Math.Sin(TETA) / 4)

                NRd_bis += (A_balayage - MyAreaSteel_w) * fcfir
                A_delta = NRdpl - NRd_bis - (Aire_max - (A_balayage - MyAreaSteel_w)) * fcfir
                If NfiEd >= (NRd_bis - A_delta) Then
                    y1 = yANP
                Else
                    y2 = yANP
                End If
            End While

            ' Only bars and concrete contribute to the moment here, so no steel strip terms are
            ' added.
            MNVfiRd = 2 * MyArea_rs_w * fyfis
            Dim S1 As Double = TETA * D_ref ^ 2 / 4
            Dim x1 As Double = (D_ref / 2) - (2 * (D_ref / 2) / (3 * TETA)) * Math.Sin(TETA)
            Dim S2 As Double = D_ref ^ 2 / 4 * Math.Cos(TETA) * Math.Sin(TETA)
            Dim x2 As Double = (D_ref / 2) * (1 - (Math.Cos(TETA) * 2) / 3)

            Dim Dnp_bis As Double = ((x1 * S1) - (x2 * S2) - myyBar_Steel_w) / (S1 - S2 - MyAreaSteel_w)
            MNVfiRd += (S1 - S2 - MyAreaSteel_w) * fcfir * (D_500 / 2 - Dnp_bis)
            ' If this last test also fails, the routine ends with the zero outputs set at the
            ' start.
            yANP = D_500 / 2 - yANP
            Exit Sub
        End If
    End Sub
#End Region
End Module
