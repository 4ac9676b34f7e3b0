Imports A3C.cls_Materials
Imports A3C.cls_Section
Imports System.Math
Imports Elnevik_Analys2D_A3C
Imports Elnevik_LTBN_A3C.Calcul_LTBN_Classe_4
Imports Elnevik_LTBN_A3C.Calcul_LTBN_Classe_1_2_3
Imports A3C.Enums

Partial Module Mod_Calculation
    '---------------------------------------------'

    '----------    Conditions de température Beton circulaire    -----------'

    '---------------------------------------------'
    Sub Intro_data(ByRef MyMember As cls_Member, ByRef nbr_maille As Integer, ByRef d_r As Double)
        Dim quotient As Double
        Dim MyFire As cls_Fire = MyMember.Fire
        Dim MyComposite As cls_CompositeSection = MyMember.CompositeSection
        Dim MySection As cls_Section = MyComposite.CHS_Exterior

        '--- Si Elément enrobé circulaire
        If MyMember.ElementType = Enum_ElementTypes.CHS_I Then
            ' For CHS_I the concrete radius is the inner radius of the steel tube; any other
            ' element type leaves Rayon_c as it was.
            Rayon_c = MyComposite.CHS_Exterior.Dext / 2 - MyComposite.CHS_Exterior.Tparoi
        ElseIf MyMember.ElementType = Enum_ElementTypes.Circular_I Then
            Rayon_c = MyComposite.Dext_BetonCirculaire / 2
        End If
        ' The meshed depth is fixed at 150 mm whatever the section size. The d_r set on the next
        ' line is replaced at the end of the routine.
        Rayon_f = 150 / 1000 '[m]
        d_r = 1 / 1000        'discretisation en r

        Dim i As Integer
        Dim bid1 As Double
        bid1 = Rayon_f / 16.0

        Dim decal As Double
        decal = 0.01

        ' Rayon_f / 16 = 0.009375 is already below the starting 0.01, so with Rayon_f = 0.15 this
        ' loop does not run and decal stays 0.01.
        While bid1 > decal
            decal += 0.01
        End While

        i = 2
        quotient = Rayon_f / i

        ' Raises i in even steps until Rayon_f / i <= decal: 0.15/14 = 0.0107 is too large and
        ' 0.15/16 = 0.009375 fits, so i ends at 16.
        Do While quotient > decal
            i += 2
            quotient = Rayon_f / i
        Loop

        ' nbr_maille and d_r here are the ByRef parameters, which hide the module fields of the
        ' same name. Example: i = 16 gives 32 rings and d_r = 0.0046875 m.
        nbr_maille = i * 2
        d_r = quotient / 2
        MyMember.Fire = MyFire
    End Sub

    ''' <summary>
    ''' Sizes all ring arrays from nbr_maille and resets every ring to ambient temperature and
    ''' properties, so nbr_maille must be set before this call. It returns in dt the first time
    ''' step, d_r² times RC/λ divided by 100, a hundredth of the explicit diffusion scale.
    ''' </summary>
    Sub Rond_init(ByRef dt As Double)
        Dim i As Integer
        Dim RObeton As Double
        Dim Lambdabeton As Double
        Dim alphabeton As Double

        Dim MasseVol As Double = MasseVolumiqueBeton(T_AMBIANTE, 1)            'masse volumique
        RObeton = MasseVol * ChaleurSpecBeton(T_AMBIANTE, TAUX_HUMIDITE, 0)     'capacité thermique volumique
        Lambdabeton = ConductThermBeton(T_AMBIANTE, 0, 1)                      'lambda
        alphabeton = RObeton / Lambdabeton

        ReDim RC(nbr_maille - 1) 'boucle de 0 à nbr_maille-1
        ReDim T0(nbr_maille - 1)
        ReDim T1(nbr_maille - 1)
        ReDim Lambda(nbr_maille - 1)
        ReDim Maille_r(nbr_maille - 1)

        For i = 0 To nbr_maille - 1
            ' With 32 rings each ring is 0.15 / 32 = 0.0046875 m thick, which equals d_r from
            ' Intro_data.
            Maille_r(i) = Rayon_f / nbr_maille 'rayon de la section [m] divisé par le nbr de mailles
            RC(i) = RObeton
            Lambda(i) = Lambdabeton
            T0(i) = T_AMBIANTE
            T1(i) = T_AMBIANTE
        Next i

        'calcul du pas de temps maximal pour assurer la stabilité de l'algorithme
        dt = (d_r ^ 2) * alphabeton / 100       ' Convergence de l'algorithme
    End Sub

    'Procedure de calcul de la température en chaque maille pour un diamètre donnée à un instant t=time
    Sub Rond_Temp(ByVal MyMember As cls_Member, ByVal duree As Double)

        Dim t As Double = 0.0
        Dim dt As Double
        Dim T0four As Double = T_AMBIANTE
        Dim T1four As Double = T_AMBIANTE
        Dim temps_precedent As Double = 0

        ' Every run restarts from ambient at t = 0 and steps up to duree, in seconds as
        ' Gaz_temperature expects.
        Rond_init(dt)

        ' For duree of 0.00001 or less no step is taken, and T1 stays at ambient.
        If duree > 0.00001 Then
            dt = Min(dt, duree)
            While True
                ' Clamps the step so that t lands exactly on duree. On every other pass dt is the
                ' stability bound that Rond_temperatures wrote back through its ByRef argument.
                dt = Min(dt, duree - t)
                If dt < 0.00001 Then
                    Rond_MAJ()
                    Exit While
                End If

                t += dt
                ' Furnace temperature at the end of the step. T0four holds it at the start, and
                ' Rond_temperatures uses their mean.
                T1four = Gaz_temperature(CSng(t), CSng(dt))
                Rond_temperatures(MyMember, dt, T0four, T1four)
                If Abs(t - duree) < 0.00001 Then
                    Rond_MAJ()
                    Exit While
                End If
                T0four = T1four
                ' Updates the properties and copies T1 into T0 before the next step, because
                ' Rond_temperatures reads only T0, RC and Lambda.
                Rond_MAJ()
            End While
        End If
    End Sub

    ''' <summary>
    ''' Makes the new temperatures the start of the next step and re-evaluates heat capacity and
    ''' conductivity for each ring at those temperatures.
    ''' </summary>
    Sub Rond_MAJ()
        Dim i As Integer
        Dim RObeton As Double
        For i = 0 To Maille_r.GetUpperBound(0)
            RObeton = MasseVolumiqueBeton(T1(i), 1)                                         'masse volume
            RC(i) = RObeton * ChaleurSpecBeton(T1(i), TAUX_HUMIDITE, 0)             'chaleur massique
            Lambda(i) = ConductThermBeton(T1(i), 0, 1)                                            'lambda
            T0(i) = T1(i)
        Next i
    End Sub

    'Température des gaz suivant la courbe d'incendie normalisée (time en secondes)
    Function Gaz_temperature(ByVal time As Single, ByVal dt As Single) As Single
        ' ISO 834 standard fire curve with time in minutes. Example: time = 60 s gives T_AMBIANTE
        ' + 345·log10(9) ≈ T_AMBIANTE + 329.
        Return CSng(T_AMBIANTE + 345 * Log10(8 * (time / 60.0) + 1))
    End Function

    ''' <summary>
    ''' Explicit finite-volume step in cylindrical coordinates. F walks from the surface inward to
    ''' each ring centre. Each face flux is the temperature difference over two half-ring
    ''' resistances (Δr / 2λ), weighted by the face radius. The outer face of ring 0 exchanges with
    ''' the gas, and the innermost ring has no inner flux.
    ''' </summary>
    Sub Rond_temperatures(ByVal MyMember As cls_Member, ByRef dt As Double, ByVal T0_four As Double, ByVal T1_four As Double) 'T1_four et T0_four : température du four
        'Différences finies, schéma explicite
        Dim A As Double 'Terme 1 
        Dim B As Double 'Terme 2 
        Dim C As Double 'Terme 3 
        Dim Cbis As Double
        Dim D As Double 'Résistance thermique sur la face ouest
        Dim E As Double 'Résistance thermique sur la face est 
        Dim G As Double
        Dim H As Double
        Dim Hc As Double 'Coefficient d'échange global (convection + rayonnement)
        Dim i As Integer
        'Recherche du pas de temps
        Dim dt_max As Double
        dt_max = BIDON ' constante

        Dim SIGMA As Double
        SIGMA = FireConstants.EPSILONF * FireConstants.EPSILONM * FireConstants.CONSTSB
        Dim alpha As Double
        alpha = FireConstants.ALPHAC

        Dim Tf As Double 'Température du four moyenne sur le pas de temps
        Dim F As Double
        Dim I_max As Integer

        Tf = (T1_four + T0_four) / 2
        F = Rayon_f
        I_max = Maille_r.GetUpperBound(0) 'indice maximal du tableau

        For i = 0 To I_max
            If i = 0 Then
                F -= Maille_r(i) / 2
                ' Linearised radiation coefficient, σε·(Tf⁴ − T⁴)/(Tf − T) in kelvin, added to the
                ' convective coefficient alpha. Its inverse acts as the surface resistance D.
                Hc = SIGMA * ((Tf + T_KELVIN) ^ 4 - (T0(i) + T_KELVIN) ^ 4)
                Hc = alpha + Hc / (Tf - T0(i))
                D = 1 / Hc
            Else
                F -= (Maille_r(i - 1) + Maille_r(i)) / 2
                D = Maille_r(i - 1) / (2 * Lambda(i - 1))
            End If

            If i < I_max Then
                G = Maille_r(i + 1) / (2 * Lambda(i + 1))
            Else
                G = 0.0
            End If

            E = Maille_r(i) / (2 * Lambda(i))
            H = Maille_r(i) / (2 * Lambda(i))
            ' Heat capacity of the ring per radian and unit length: centre radius times thickness
            ' times RC.
            A = F * Maille_r(i) * RC(i)

            If i = 0 Then
                B = (F + Maille_r(i) / 2) * (Tf - T0(i)) / (D + E)
            Else
                B = (F + Maille_r(i) / 2) * (T0(i - 1) - T0(i)) / (D + E)
            End If

            If i < I_max Then
                ' For the innermost ring with 32 equal rings, F = Δr/2, so its inner face sits at
                ' radius 0 and no flux is added, which makes the centre adiabatic.
                B += (F - Maille_r(i) / 2) * (T0(i + 1) - T0(i)) / (G + H)
            End If

            ' Uses only T0 on the right side, so the order of the ring loop does not change the
            ' result.
            T1(i) = T0(i) + dt / A * B
            'calcul pas
            C = (F + Maille_r(i) / 2) / (D + E)
            If i < I_max Then
                Cbis = (F - Maille_r(i) / 2) / (G + H)
            Else
                Cbis = 0.0
            End If
            ' Capacity divided by the sum of face conductances gives the largest explicit step
            ' this ring allows. The loop keeps the smallest value over all rings.
            A /= (C + Cbis)
            A = Abs(A)
            If (1 / dt_max > 0.00001) And (1 / A > 0.00001) Then
                dt_max = Min(dt_max, A)
            ElseIf 1 / A > 0.00001 Then
                dt_max = A
            End If
        Next
        dt = REDUCTION * dt_max
    End Sub


    ' Fonction calculant la température d'un beton avec cage suivant la variable "i_part"
    Function Calcul_Temperatures_Circular_I(ByVal MyMember As cls_Member, ByVal time As Double, ByVal i_part As String) As Double
        Dim Temp As Double
        Dim i As Integer
        Dim r_sup As Double
        Dim r_inf As Double
        Dim r_B1 As Double
        Dim r_T1min As Double
        Dim T_sup As Double
        Dim T_inf As Double

        Temp = 0.0
        r_sup = 0.0
        r_inf = 0.0
        r_B1 = 0.0
        r_T1min = 0.0
        T_sup = 0.0
        T_inf = 0.0

        ' A: r_B1 is the section radius where the mesh ends, and r_T1min is the distance from the
        ' section centre to the flange at a quarter of its width. Physical radius minus r_B1 gives
        ' the mesh radius.
        If i_part = "A" Then
            r_B1 = Rayon_c - Rayon_f
            Dim MySection As cls_Section = MyMember.CompositeSection.Section
            r_T1min = Sqrt((MySection.Ht / 2 - MySection.Tf) ^ 2 + (MySection.Bf / 4) ^ 2)
            If MyMember.ElementType = Enum_ElementTypes.Circular_I Then
                r_T1min = Sqrt((MySection.Ht / 2 - MySection.Tf / 2) ^ 2 + (MySection.Bf / 4) ^ 2)
            End If
            MySection = Nothing

            If r_B1 <= r_T1min + 0.00001 Then
                r_inf = Rayon_f - Maille_r(0) / 2
                ' r_inf and r_sup are the centre radii of rings i and i+1, with r_inf the larger.
                ' The search stops at the pair that brackets the target radius.
                For i = 0 To Maille_r.GetUpperBound(0) - 1
                    r_sup = r_inf - 0.5 * (Maille_r(i) + Maille_r(i + 1))
                    If r_sup <= r_T1min - r_B1 + 0.00001 And r_inf >= r_T1min - r_B1 - 0.00001 Then
                        T_inf = T1(i)
                        T_sup = T1(i + 1)
                        Exit For
                    End If
                    r_inf = r_sup
                Next
                ' Linear interpolation between the two ring centres. Example: with Δr = 0.0046875
                ' and a target of 0.145, (0.145 − 0.1429688)/0.0046875 = 0.433, so Temp = T1(1) +
                ' 0.433·(T1(0) − T1(1)).
                If i < Maille_r.GetUpperBound(0) Then
                    Temp = T_sup + (T_inf - T_sup) * (r_T1min - r_B1 - r_sup) / (r_inf - r_sup)
                Else
                    Temp = T1(Maille_r.GetUpperBound(0))
                End If
            Else
                ' The flange point lies inside r_B1, deeper than the mesh reaches, so the
                ' innermost ring temperature is used.
                Temp = T1(Maille_r.GetUpperBound(0))
            End If
        ElseIf i_part = "S" Then
            ' S: depth from the surface to the centre of the longitudinal bars, made of cover,
            ' transverse bar diameter and half the longitudinal bar diameter. Rayon_f minus this
            ' depth is the mesh radius to interpolate at.
            r_B1 = MyMember.CompositeSection.csc + TransDiameters(MyMember.CompositeSection.ind_dTransBars) + 0.5 * LongDiameters(MyMember.CompositeSection.ind_dLongBars)
            r_inf = Rayon_f - Maille_r(0) / 2
            For i = 0 To Maille_r.GetUpperBound(0) - 1
                r_sup = r_inf - 0.5 * (Maille_r(i) + Maille_r(i + 1))
                If r_sup <= Rayon_f - r_B1 + 0.00001 And r_inf >= Rayon_f - r_B1 - 0.00001 Then
                    T_inf = T1(i)
                    T_sup = T1(i + 1)
                    Exit For
                End If
                r_inf = r_sup
            Next
            Temp = T_sup + (T_inf - T_sup) * (Rayon_f - r_B1 - r_sup) / (r_inf - r_sup)
        End If

        If MyMember.ElementType = Enum_ElementTypes.Circular_I Then
            'La température minimale de 100°C suppose que la température de pelage est atteinte, au cas contraire on neglige l’enrobage élevé = Max(100,Temp)
            Temp = Max(Temp, 100)
            'et que la température d’évaporation de l’eau est atteinte au bout de 90 minutes d’incendie. Si t ≥ 90min alors θc = Max(200,θc)
            If IsGreaterOrEqual(time, 90) Then
                Temp = Max(Temp, 200)
            End If
        End If

        Return Temp
    End Function
    '-------------------------------------------------------'
    '----------    epaisseur de beton negliger    ----------'
    '-------------------------------------------------------'
    Function Calcul_ep_neglige(ByVal MyMember As cls_Member, ByVal time As Double) As Double
        ' Walks inward from the surface to the first pair of ring centres whose temperatures
        ' bracket 500, interpolates the radius there, and returns its depth below the surface.
        ' Example: T1(0) = 600 and T1(1) = 450 give r_pelage = 0.1429688 + 0.0046875·50/150 =
        ' 0.1445313, so the depth is 0.0054688 m.
        Dim i As Integer
        Dim T1_inf As Double
        Dim T1_sup As Double
        Dim T_pelage As Double
        Dim r_inf As Double
        Dim r_sup As Double
        Dim r_pelage As Double
        Dim ep_n As Double

        T1_inf = 0.0
        T1_sup = 0.0
        T_pelage = 500
        r_inf = 0.0
        r_sup = 0.0
        i = 0
        ep_n = 0.0

        T1_inf = T1(0)
        r_inf = Rayon_f - Maille_r(0) / 2
        For i = 0 To Maille_r.GetUpperBound(0) - 1
            T1_sup = T1(i + 1)
            r_sup = r_inf - 0.5 * (Maille_r(i) + Maille_r(i + 1))
            If T1_inf >= T_pelage - 0.00001 And T1_sup <= T_pelage + 0.00001 Then Exit For
            r_inf = r_sup
            T1_inf = T1_sup
        Next
        If i < Maille_r.GetUpperBound(0) Then
            r_pelage = r_sup + (r_inf - r_sup) * (T_pelage - T1_sup) / (T1_inf - T1_sup)
        ElseIf T1(0) < T_pelage Then
            r_pelage = Rayon_f
        Else
            r_pelage = 0.0
        End If
        ep_n = Rayon_f - r_pelage
        Calcul_ep_neglige = ep_n
    End Function

    ''' <summary>
    ''' Secant modulus: finds the strain where the curve σ/fc = 3(ε/εcu)/(2 + (ε/εcu)³) reaches
    ''' ksigma_c, first in 0.0005 steps and then in 0.00001 steps from the lower bracket. The curve
    ''' peaks at 1 when eps = epscuth, so a crossing exists only for ksigma_c up to 1. Example:
    ''' ksigma_c = 0.5 gives eps ≈ 0.34·epscuth and Ecm ≈ 1.47·fcth/epscuth.
    ''' </summary>
    Function Calcul_Ecm_CHS_I(ByVal fcth As Double,
                     ByVal ksigma_c As Double,
                     ByVal epscuth As Double) As Double

        Dim Ecm As Double = 0.0
        Dim eps As Double = 0.0
        Dim eps1 As Double = 0.0
        Dim Sigma As Double = 0.0
        Dim Sigma1 As Double = 0.0

        Do
            eps1 += 0.0005
            Sigma = 3 * (eps / epscuth) / (2 + (eps / epscuth) ^ 3)
            Sigma1 = 3 * (eps1 / epscuth) / (2 + (eps1 / epscuth) ^ 3)
            If Sigma <= ksigma_c + 0.00001 And Sigma1 >= ksigma_c - 0.00001 Then Exit Do
            eps = eps1
        Loop

        eps1 = eps
        Do
            eps1 += 0.00001
            Sigma = 3 * (eps / epscuth) / (2 + (eps / epscuth) ^ 3)
            Sigma1 = 3 * (eps1 / epscuth) / (2 + (eps1 / epscuth) ^ 3)
            If Sigma <= ksigma_c + 0.00001 And Sigma1 >= ksigma_c - 0.00001 Then Exit Do
            eps = eps1
        Loop
        ' eps is the lower end of the fine bracket, so it lies at most 0.00001 below the crossing
        ' strain.
        Ecm = ksigma_c * fcth / eps
        Calcul_Ecm_CHS_I = Ecm
    End Function

End Module
