Partial Module Mod_Calculation


#Region "Courbe de température"

    ''' <summary>
    ''' Declared without an As clause, so the result is an Object holding the steel temperature of
    ''' the last time step. With time = 0, Nbre is 1, neither step loop runs and 0 is returned.
    ''' </summary>
    Public Function Calcul_Temp(ByVal Epaisseur As Double, ByVal time As Double, ByVal MyFire As cls_Fire, ByVal Mysection As cls_Section, ByVal MyMaterial As cls_GenericMaterial)
        Dim i As Integer
        Dim Massivite As Double
        Dim Massivite_Box As Double
        Dim Facteur_Autoprot As Double
        Dim j As Integer
        Dim Nbre As Double
        Dim Temp_Init As Double
        Dim k As Integer
        Dim TabTemp(,) As Double
        Dim Temp_acier As Double
        Dim Temp_iter As Double
        Dim Phi_Conv As Double
        Dim Phi_Rad As Double
        Dim Hnet As Double
        Dim Epsilonr As Double
        Dim Cp_acier As Double
        Dim DT_acier As Double

        ' Thickness arrives in millimetres and is converted to metres here; everything below,
        ' including the 0.00001 bare-steel threshold (0.01 mm), works in metres.
        Epaisseur = Epaisseur * 10 ^ (-3)

        Dim Newtemp_acier As Double
        'TabTemp(i,0)=Time_acier
        'TabTemp(i,1)=Time_feu
        'TabTemp(i,2)=Temp_feu
        'TabTemp(i,3)=Temp_structure
        'TabTemp(i,4)=Phi_conv
        'TabTemp(i,5)=Phi_Rad
        'TabTemp(i,6)=Hnet
        'TabTemp(i,7)=Cp_acier
        'TabTemp(i,8)=Delta_Temp


#Region "Calcul des grandeurs pour Courbe de feu fonction de T"
        'Calcul de la Massivite et du Facteur d'Autoprotection
        Massivite = Massivete(MyFire, Mysection)
        ' The box (enclosing rectangle) section factor, used both for the I-section shadow factor
        ' and as the section factor of hollow encasement.
        Massivite_Box = MassiveteCaisson(MyFire, Mysection)

#End Region

#Region "Paramètres pour le DC"
        Dim TempFeu_init As Double
        Dim Pas_TempsAcier As Double

        'calcul du nombre de pas de temps
        Pas_TempsAcier = 5
        ' One row per 5 s step plus the row for t = 0, for example time = 30 min gives 1800 / 5 +
        ' 1 = 361 rows, the last at index 360, which is 30 min.
        Nbre = (time * 60) / Pas_TempsAcier + 1

        ' Column 9 and 10 are never written in the bare-steel path; the protected path
        ' re-dimensions to 11 columns and also leaves the extra ones at zero.
        ReDim TabTemp(0 To Nbre, 0 To 10)

        ' Index 0 stays unused; indices 1 to 6 receive the steel temperature at 15, 30, 60, 90,
        ' 180 and 240 minutes when the run reaches those times.
        Dim Lambda(0 To 6) As Double
        For k = 1 To 6
            Lambda(k) = 0
        Next k

        'calcul du facteur d'autoprotection du profilé
        Select Case Mysection.TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                ' Shadow factor for I-sections: 0.9 times box factor over contour factor, for
                ' example 0.9 × 140 / 200 = 0.63, which slows heating. Hollow sections keep 1.
                Facteur_Autoprot = 0.9 * Massivite_Box / Massivite
            Case Else
                Facteur_Autoprot = 1
        End Select

#End Region

#Region "Calcul de la Temperature Acier"

        ' A thickness under 0.01 mm is treated as unprotected steel and heated directly by
        ' convection and radiation; otherwise the protected-member formula below is used.
        If Epaisseur < 0.00001 Then
            'Remplissage temps acier et feu
            For i = 0 To Nbre - 1
                ' Column 0 is elapsed time in minutes, column 1 the same time in seconds; the
                ' Select Case checkpoints compare column 0 against whole minutes.
                TabTemp(i, 0) = i * Pas_TempsAcier / 60
                TabTemp(i, 1) = i * Pas_TempsAcier
            Next i
            'initialisation des T°
            For j = 0 To 8
                TabTemp(0, j) = 0
            Next j
            'A t=0, T_acier=20
            TabTemp(0, 3) = 20
            ' Row 0 column 4 is set to 20, the same starting value as the steel, although later
            ' rows store the convective flux there.
            TabTemp(0, 4) = 20

            TabTemp(0, 7) = ChaleurSpecAcier(20)
            ' Each step heats from the previous row's steel temperature. The gas follows the
            ' standard curve 345 log10(8t + 1) + 20 with t in minutes; at 15 min this gives 345 ×
            ' log10(121) + 20 ≈ 739 °C.
            For i = 1 To Nbre - 1
                'On part de t-1
                TempFeu_init = TabTemp(i, 1)
                'Température des gaz
                Newtemp_acier = 345 * Math.Log10(8 * (TempFeu_init / 60) + 1) + 20
                'Température de la structure
                Temp_Init = TabTemp(i - 1, 3)
                ' Temp_Init stays fixed for the whole step; Temp_iter is the estimate at which the
                ' temperature-dependent properties and fluxes are evaluated.
                Temp_iter = Temp_Init

                'a t, on calcule les flux et les différentes températures (par pas de 5 secondes)
                'Flux de convection
                Phi_Conv = FireConstants.ALPHAC * (Newtemp_acier - Temp_iter)
                ' Galvanized members use half the member emissivity until the test value reaches
                ' 500 °C. The test reads Temp_acier, which at this point still holds the
                ' temperature from the previous step.
                If MyFire.lGalvanizedSteelProfile Then
                    If IsGreaterOrEqual(Temp_acier, 500) Then
                        Epsilonr = FireConstants.EPSILONM
                    Else : Epsilonr = 0.5 * FireConstants.EPSILONM
                    End If
                Else
                    Epsilonr = FireConstants.EPSILONM
                End If

                'Flux de radiation
                Phi_Rad = 1 * Epsilonr * FireConstants.EPSILONF * FireConstants.CONSTSB * ((Newtemp_acier + 273) ^ 4 - (Temp_iter + 273) ^ 4)

                'Flux Net
                Hnet = Phi_Rad + Phi_Conv 'flux net abs structure (W/m2)

                Cp_acier = ChaleurSpecAcier(Temp_iter)

                ' Lumped-mass increment: shadow factor × section factor × net flux × 5 s, divided
                ' by steel specific heat times steel density.
                DT_acier = Facteur_Autoprot * Massivite * Hnet * Pas_TempsAcier / (Cp_acier * RHOACIER)

                ' The increment is always added to the start-of-step temperature, never to the
                ' iterate, so the loop refines only the property values used.
                Temp_acier = Temp_Init + DT_acier

                ' Fixed-point iteration that repeats while the new estimate exceeds the previous
                ' one by more than 0.1 °C. A result that falls below the estimate, for example
                ' once the gas is cooler than the steel, stops the loop at once.
                While (Temp_acier - Temp_iter > 0.1)
                    Temp_iter = Temp_acier
                    Phi_Conv = FireConstants.ALPHAC * (Newtemp_acier - Temp_iter)
                    If MyFire.lGalvanizedSteelProfile Then
                        If IsGreaterOrEqual(Temp_acier, 500) Then
                            Epsilonr = FireConstants.EPSILONM
                        Else : Epsilonr = 0.5 * FireConstants.EPSILONM
                        End If
                    Else
                        Epsilonr = FireConstants.EPSILONM
                    End If

                    Phi_Rad = 1 * Epsilonr * FireConstants.EPSILONF * FireConstants.CONSTSB * ((Newtemp_acier + 273) ^ 4 - (Temp_iter + 273) ^ 4)

                    Hnet = Phi_Rad + Phi_Conv 'flux net abs structure (W/m2)

                    Cp_acier = ChaleurSpecAcier(Temp_iter)

                    DT_acier = Facteur_Autoprot * Massivite * Hnet * Pas_TempsAcier / (Cp_acier * RHOACIER)

                    Temp_acier = Temp_Init + DT_acier
                End While

                'remplissage du tableau des température
                TabTemp(i, 2) = Newtemp_acier
                TabTemp(i, 3) = Temp_acier
                TabTemp(i, 4) = Phi_Conv
                TabTemp(i, 5) = Phi_Rad
                TabTemp(i, 6) = Hnet
                TabTemp(i, 7) = Cp_acier
                TabTemp(i, 8) = DT_acier

                ' Exact equality works because i × 5 / 60 is a whole number at these rows, for
                ' example i = 180 gives 900 / 60 = 15 exactly.
                Select Case TabTemp(i, 0)
                    Case Is = 15
                        Lambda(1) = Temp_acier
                    Case Is = 30
                        Lambda(2) = Temp_acier
                    Case Is = 60
                        Lambda(3) = Temp_acier
                    Case Is = 90
                        Lambda(4) = Temp_acier
                    Case Is = 180
                        Lambda(5) = Temp_acier
                    Case Is = 240
                        Lambda(6) = Temp_acier
                End Select
            Next i

        Else
            ' For hollow encasement the section factor becomes the box factor, so heat input
            ' follows the enclosing rectangle rather than the section contour.
            If MyFire.Protection = Enum_FireProtection.Hollow Then
                Massivite = Massivite_Box
            End If

            ' Re-dimensioning discards the table built above; the time columns are refilled just
            ' below.
            ReDim TabTemp(0 To Nbre, 0 To 11)
            'massivité acier = facteur d'autoprotection

            Facteur_Autoprot = 1
            'Remplissage temps acier et feu
            For i = 0 To Nbre - 1
                TabTemp(i, 0) = i * Pas_TempsAcier / 60
                TabTemp(i, 1) = i * Pas_TempsAcier
            Next i

            'initialisation des T°
            For j = 0 To 8
                TabTemp(0, j) = 0
            Next j
            'A t=0, T_acier=20
            TabTemp(0, 3) = 20
            TabTemp(0, 4) = 20

            ' Same stepping as the bare case. The material tables are sampled at the current steel
            ' estimate, not at the protection's mean temperature.
            For i = 1 To Nbre - 1
                'On part de t-1
                TempFeu_init = TabTemp(i, 1)
                'Température des gaz
                Newtemp_acier = 345 * Math.Log10(8 * (TempFeu_init / 60) + 1) + 20
                'Température de la structure
                Temp_Init = TabTemp(i - 1, 3)
                Temp_iter = Temp_Init

                'Flux Net
                Dim Ro_prot As Double
                Dim Lambda_prot As Double
                Dim Cp_prot As Double
                Dim PHI As Double
                Dim DT As Double
                'Massivite=Hp/Vol prot
                '=Surf_prot/vol prot
                '=Surf_prot/Surf_acier*Surf_acier/Vol_acier
                '=Surf_prot/Surf_acier*Section_acier/Perimetre_acier

                Ro_prot = InterpolateTab(MyMaterial.Rho, Temp_iter)
                ' MyMaterial tables must use InterpolateTab's layout: abscissae in row 0, values
                ' in row 1, one column per point.
                Lambda_prot = InterpolateTab(MyMaterial.Lambda, Temp_iter)
                Cp_prot = InterpolateTab(MyMaterial.CP, Temp_iter)
                Cp_acier = ChaleurSpecAcier(Temp_iter)


                Dim constante_de_temps As Double
                ' Ratio of heat capacity held by the protection layer to that of the steel. For
                ' example, cp·ρ of 1000 × 300 against 600 × 7850, with 0.02 m and 200 m⁻¹, gives
                ' 0.0637 × 4 ≈ 0.25.
                constante_de_temps = (Cp_prot * Ro_prot) / (Cp_acier * RHOACIER) * Epaisseur * Massivite

                Dim X1 As Double
                ' Rise of the gas temperature over the step, which the exponential term subtracts.
                X1 = Newtemp_acier - (345 * Math.Log10(8 * (TabTemp(i - 1, 1) / 60) + 1) + 20)
                ' Heat conducted through the layer (conductivity over thickness, times section
                ' factor over steel heat capacity) is damped by 1 / (1 + φ / 3) and applied for 5
                ' s. With φ ≈ 0.25, the correction factor is e^0.025 − 1 ≈ 0.025.
                PHI = (Lambda_prot / Epaisseur) * (Massivite / (Cp_acier * RHOACIER)) * (1 / (1 + constante_de_temps / 3)) * (Newtemp_acier - Temp_iter) * Pas_TempsAcier _
                      - (Math.Exp(constante_de_temps / 10) - 1) * X1

                ' The steel does not cool while the gas heats: EN 1993-1-2 (4.27), Δθa,t >= 0 if Δθg,t > 0.
                DT = If(X1 > 0 AndAlso PHI < 0, 0, PHI)
                Temp_acier = Temp_Init + DT
                ' Same 0.1 °C convergence test as the bare branch, with every property re-sampled
                ' at the new estimate.
                While (Temp_acier - Temp_iter > 0.1)
                    Temp_iter = Temp_acier
                    Ro_prot = InterpolateTab(MyMaterial.Rho, Temp_iter)
                    Lambda_prot = InterpolateTab(MyMaterial.Lambda, Temp_iter)
                    Cp_prot = InterpolateTab(MyMaterial.CP, Temp_iter)
                    Cp_acier = ChaleurSpecAcier(Temp_iter)
                    constante_de_temps = (Cp_prot * Ro_prot) / (Cp_acier * RHOACIER) * Epaisseur * Massivite

                    X1 = Newtemp_acier - (345 * Math.Log10(8 * (TabTemp(i - 1, 1) / 60) + 1) + 20)
                    PHI = (Lambda_prot / Epaisseur) * (Massivite / (Cp_acier * RHOACIER)) * (1 / (1 + constante_de_temps / 3)) * (Newtemp_acier - Temp_iter) * Pas_TempsAcier _
                          - (Math.Exp(constante_de_temps / 10) - 1) * X1

                    DT = If(X1 > 0 AndAlso PHI < 0, 0, PHI)
                    Temp_acier = Temp_Init + DT

                End While

                'remplissage du tableau des température
                TabTemp(i, 2) = Newtemp_acier
                TabTemp(i, 3) = Temp_acier
                ' In this branch columns 4 to 8 hold the protection specific heat, protection
                ' conductivity, steel density, steel specific heat and the step increment, not the
                ' fluxes listed in the header comment.
                TabTemp(i, 4) = Cp_prot
                TabTemp(i, 5) = Lambda_prot
                TabTemp(i, 6) = RHOACIER
                TabTemp(i, 7) = Cp_acier
                TabTemp(i, 8) = PHI

                Select Case TabTemp(i, 0)
                    Case Is = 15
                        Lambda(1) = Temp_acier
                    Case Is = 30
                        Lambda(2) = Temp_acier
                    Case Is = 60
                        Lambda(3) = Temp_acier
                    Case Is = 90
                        Lambda(4) = Temp_acier
                    Case Is = 180
                        Lambda(5) = Temp_acier
                    Case Is = 240
                        Lambda(6) = Temp_acier
                End Select
            Next i

        End If

#End Region

        ' Temperature at the final step only; the per-step table is not returned.
        Calcul_Temp = Temp_acier

    End Function

    ''' <summary>
    ''' Section factor as exposed perimeter over area, selected by profile type. Profile types not
    ''' listed leave the result at 0.
    ''' </summary>
    Private Function Massivete(ByVal MyFire As cls_Fire, ByVal MySection As cls_Section) As Double
        Dim P As Double
        Select Case MySection.TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                ' I-section contour: four flange widths, twice the depth, minus twice the web
                ' thickness, reduced by a term in the root radius.
                P = 2 * (2 * MySection.Bf + MySection.Ht - MySection.Tw - MySection.Rc * 0.8584073464102069)
                ' Three-sided exposure removes one flange width, the face taken as shielded.
                If MyFire.FireExposure = Enum_FireExposure.ThreeSides Then P = P - MySection.Bf
                Massivete = P / MySection.Area

            Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.CHS_Dimensions
                ' For circular hollow sections perimeter over area reduces to the inverse of wall
                ' thickness.
                Massivete = 1 / MySection.t

            Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions, enu_TypeOfProfile.RHS_Dimensions
                P = 2 * (MySection.B + MySection.H_HS)
                If MyFire.FireExposure = Enum_FireExposure.ThreeSides Then P = P - MySection.B
                Massivete = P / MySection.Area
        End Select
    End Function

    ''' <summary>
    ''' Box section factor: the perimeter of the enclosing rectangle over area. Hollow sections give
    ''' the same value as Massivete, since their contour already is that rectangle.
    ''' </summary>
    Private Function MassiveteCaisson(ByVal MyFire As cls_Fire, ByVal MySection As cls_Section) As Double
        Dim P As Double
        Select Case MySection.TypeOfProfile
            Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                P = 2 * (MySection.Bf + MySection.Ht)
                If MyFire.FireExposure = Enum_FireExposure.ThreeSides Then P = P - MySection.Bf
                MassiveteCaisson = P / MySection.Area

            Case enu_TypeOfProfile.CHS_Catalogue, enu_TypeOfProfile.CHS_Dimensions
                MassiveteCaisson = 1 / MySection.t

            Case enu_TypeOfProfile.SHS_Catalogue, enu_TypeOfProfile.RHS_Catalogue, enu_TypeOfProfile.SHS_Dimensions, enu_TypeOfProfile.RHS_Dimensions
                P = 2 * (MySection.B + MySection.H_HS)
                If MyFire.FireExposure = Enum_FireExposure.ThreeSides Then P = P - MySection.B
                MassiveteCaisson = P / MySection.Area
        End Select
    End Function

    ''' <summary>
    ''' Coefficient picks a column: 1 ky, 2 kp, 3 kE, 4 Kb, 5 Ap/Am, 6 steel strain, 7 to 10
    ''' concrete. Norme 0 selects the first kE set and any other value the second. Coefficient 0
    ''' would return the temperature itself.
    ''' </summary>
    Public Function FacteurReductionTemp(ByVal Coefficient As Byte, ByVal temperature As Double, ByVal Norme As Integer) As Double
        'ky(temp)
        'kp(temp)
        'kE(temp)
        'Module d'élasticité Ea
        'Loi de comportement

        Dim tab(0 To 12, 0 To 10) As Double
        ' Two-column copy (temperature, chosen coefficient) in the row-per-point layout that
        ' InterpolateTabc reads.
        Dim Tabtemp(0 To 12, 0 To 1) As Double
        Dim i As Integer

        'FIREPRO NORMES

        tab(0, 0) = 20
        tab(1, 0) = 100
        tab(2, 0) = 200
        tab(3, 0) = 300
        tab(4, 0) = 400
        tab(5, 0) = 500
        tab(6, 0) = 600
        tab(7, 0) = 700
        tab(8, 0) = 800
        tab(9, 0) = 900
        tab(10, 0) = 1000
        tab(11, 0) = 1100
        tab(12, 0) = 1200

        'Ky
        tab(0, 1) = 1
        tab(1, 1) = 1
        tab(2, 1) = 1
        tab(3, 1) = 1
        tab(4, 1) = 1
        tab(5, 1) = 0.78
        tab(6, 1) = 0.47
        tab(7, 1) = 0.23
        tab(8, 1) = 0.11
        tab(9, 1) = 0.06
        tab(10, 1) = 0.04
        tab(11, 1) = 0.02
        tab(12, 1) = 0

        'kp
        tab(0, 2) = 1
        tab(1, 2) = 1
        tab(2, 2) = 0.9
        tab(3, 2) = 0.8
        tab(4, 2) = 0.7
        tab(5, 2) = 0.6
        tab(6, 2) = 0.31
        tab(7, 2) = 0.13
        tab(8, 2) = 0.09
        tab(9, 2) = 0.0675
        tab(10, 2) = 0.045
        tab(11, 2) = 0.0225
        tab(12, 2) = 0

        'kE
        ''Evrot=60%; Eg(20°C)=210 000 N/mm2
        If Norme = 0 Then 'EC
            tab(0, 3) = 1
            tab(1, 3) = 1
            tab(2, 3) = 0.89
            tab(3, 3) = 0.78
            tab(4, 3) = 0.65
            tab(5, 3) = 0.53
            tab(6, 3) = 0.3
            tab(7, 3) = 0.13
            tab(8, 3) = 0.07
            tab(9, 3) = 0.05
            tab(10, 3) = 0.03
            tab(11, 3) = 0.02
            tab(12, 3) = 0
        Else 'AFNOR
            tab(0, 3) = 1
            tab(1, 3) = 1
            tab(2, 3) = 0.896
            tab(3, 3) = 0.793
            tab(4, 3) = 0.694
            tab(5, 3) = 0.557
            tab(6, 3) = 0.318
            tab(7, 3) = 0.15
            tab(8, 3) = 0.078
            tab(9, 3) = 0.048
            tab(10, 3) = 0.032
            tab(11, 3) = 0.046
            tab(12, 3) = 0
        End If

        'Kb
        tab(0, 4) = 1.25
        tab(1, 4) = 1.25
        tab(2, 4) = 1.25
        tab(3, 4) = 1.25
        tab(4, 4) = 1
        tab(5, 4) = 0.78
        tab(6, 4) = 0.47
        tab(7, 4) = 0.23
        tab(8, 4) = 0.11
        tab(9, 4) = 0.06
        tab(10, 4) = 0.04
        tab(11, 4) = 0.02
        tab(12, 4) = 0

        'Ap/Am
        tab(0, 5) = 1
        tab(1, 5) = 1
        tab(2, 5) = 0.95
        tab(3, 5) = 0.85
        tab(4, 5) = 0.75
        tab(5, 5) = 0.6
        tab(6, 5) = 0.45
        tab(7, 5) = 0.3
        tab(8, 5) = 0.15
        tab(9, 5) = 0.08
        tab(10, 5) = 0.04
        tab(11, 5) = 0.01
        tab(12, 5) = 0

        'Eps Acier
        tab(0, 6) = 0.0025
        tab(1, 6) = 0.004
        tab(2, 6) = 0.0055
        tab(3, 6) = 0.007
        tab(4, 6) = 0.01
        tab(5, 6) = 0.015
        tab(6, 6) = 0.025
        tab(7, 6) = 0.025
        tab(8, 6) = 0.025
        tab(9, 6) = 0.025
        tab(10, 6) = 0.025
        tab(12, 6) = 0
        tab(11, 6) = 0.025

        'Ky beton Normal 
        tab(0, 7) = 1
        tab(1, 7) = 1
        tab(2, 7) = 1
        tab(3, 7) = 1
        tab(4, 7) = 0.94
        tab(5, 7) = 0.67
        tab(6, 7) = 0.4
        tab(7, 7) = 0.12
        tab(8, 7) = 0.11
        tab(9, 7) = 0.08
        tab(10, 7) = 0.05
        tab(11, 7) = 0.03
        tab(12, 7) = 0

        'Ky beton Leger 
        tab(0, 8) = 1
        tab(1, 8) = 1
        tab(2, 8) = 0.807
        tab(3, 8) = 0.613
        tab(4, 8) = 0.42
        tab(5, 8) = 0.36
        tab(6, 8) = 0.18
        tab(7, 8) = 0.075
        tab(8, 8) = 0.05
        tab(9, 8) = 0.0375
        tab(10, 8) = 0.025
        tab(11, 8) = 0.0125
        tab(12, 8) = 0

        'ky beton Siliceux
        tab(0, 9) = 1
        tab(1, 9) = 0.96
        tab(2, 9) = 0.92
        tab(3, 9) = 0.81
        tab(4, 9) = 0.63
        tab(5, 9) = 0.44
        tab(6, 9) = 0.26
        tab(7, 9) = 0.08
        tab(8, 9) = 0.06
        tab(9, 9) = 0.05
        tab(10, 9) = 0.03
        tab(11, 9) = 0.02
        tab(12, 9) = 0

        'ky beton calcaire
        tab(0, 10) = 1
        tab(1, 10) = 1
        tab(2, 10) = 0.87
        tab(3, 10) = 0.72
        tab(4, 10) = 0.56
        tab(5, 10) = 0.4
        tab(6, 10) = 0.24
        tab(7, 10) = 0.08
        tab(8, 10) = 0.06
        tab(9, 10) = 0.05
        tab(10, 10) = 0.03
        tab(11, 10) = 0.02
        tab(12, 10) = 0

        'seul les valeurs entre l'indice 0 et 1, 0 et 2 ... sont conservées pour la lecture des valeurs.
        'ex: on ne conserve pour le tableau Temp, que les valeurs 0 et 1 pour ky, 0 et 2/3... et enfin 0 et 7/8/9/10 pour le béton

        For i = 0 To 12
            Tabtemp(i, 0) = tab(i, 0)
            Tabtemp(i, 1) = tab(i, Coefficient)
        Next i
        ' Linear interpolation between 100 °C points, for example ky at 550 °C is 0.78 + (0.47 −
        ' 0.78) × 50 / 100 = 0.625.
        FacteurReductionTemp = InterpolateTabc(Tabtemp, temperature)
    End Function

    ''' <summary>
    ''' Linear interpolation on a table with abscissae in row 0 and values in row 1. A value below
    ''' the first abscissa is extrapolated from the first segment.
    ''' </summary>
    Private Function InterpolateTab(ByVal table(,) As Double, ByVal temperature As Double) As Double

        Dim i As Integer
        'procedure donnant le coefficient kscor. ou kscr en fonction de la température pour les sections 1, 2 ou 3 

        Dim valeur1 As Double
        Dim valeur2 As Double

        valeur1 = table(0, 0)
        valeur2 = table(0, 1)
        i = 0

        Do While temperature > valeur2
            ' The index stops advancing at the last segment, so callers must keep the argument at
            ' or below the last abscissa for the While condition to become false.
            If i < UBound(table, 2) - 1 Then
                i = i + 1
                valeur1 = table(0, i)
                valeur2 = table(0, i + 1)
            End If
        Loop

        ' Exact hits return the stored value directly; this also avoids the slope division on a
        ' point shared by two segments.
        If temperature = valeur1 Then
            InterpolateTab = table(1, i)
        ElseIf temperature = valeur2 Then
            InterpolateTab = table(1, i + 1)
        Else
            ' Example from ChaleurSpecBeton: uw = 2 lies between 1.5 and 3, giving 1470 + (2020 −
            ' 1470) / 1.5 × 0.5 ≈ 1653.
            InterpolateTab = table(1, i) + (table(1, i + 1) - table(1, i)) / (valeur2 - valeur1) * (temperature - valeur1)
        End If
    End Function

    ''' <summary>
    ''' Same algorithm as InterpolateTab, with one row per point, abscissa in column 0 and value in
    ''' column 1.
    ''' </summary>
    Private Function InterpolateTabc(ByVal table(,) As Double, ByVal temperature As Double) As Double

        Dim i As Integer
        'procedure donnant le coefficient kscor. ou kscr en fonction de la température pour les sections 1, 2 ou 3 

        Dim valeur1 As Double
        Dim valeur2 As Double

        valeur1 = table(0, 0)
        valeur2 = table(1, 0)
        i = 0

        Do While temperature > valeur2
            ' Same rule as the row-0 version: the argument must not exceed the last abscissa, here
            ' 1200 °C for FacteurReductionTemp.
            If i < UBound(table, 1) - 1 Then
                i = i + 1
                valeur1 = table(i, 0)
                valeur2 = table(i + 1, 0)
            End If
        Loop

        If temperature = valeur1 Then
            InterpolateTabc = table(i, 1)
        ElseIf temperature = valeur2 Then
            InterpolateTabc = table(i + 1, 1)
        Else
            InterpolateTabc = table(i, 1) + (table(i + 1, 1) - table(i, 1)) / (valeur2 - valeur1) * (temperature - valeur1)
        End If
    End Function

#End Region

#Region "Loi température Acier et Béton"

    ''' <summary>
    ''' Steel conductivity falls linearly from 54 W/m·K, for example 54 − 0.0333 × 400 ≈ 40.7 at 400
    ''' °C, and stays at 27.3 from 800 to 1200 °C. Above 1200 °C the Single default of 0 is
    ''' returned.
    ''' </summary>
    Public Function ConductThermAcier(ByVal temperature As Single) As Double
        Dim Lambda As Single
        If temperature < 800 Then
            Lambda = 54 - 0.0333 * temperature
        ElseIf temperature <= 1200 Then
            'Conductivité thermique ?a(T) = 27.3 W/m.?C
            Lambda = 27.3
        End If
        ConductThermAcier = Lambda
    End Function

    ''' <summary>
    ''' Piecewise steel specific heat with a peak around 735 °C: 666 + 13002 / 4 ≈ 3917 at 734 °C,
    ''' and 545 + 17820 / 4 = 5000 at 735 °C. It gives about 440 at 20 °C and a constant 650 from
    ''' 900 °C.
    ''' </summary>
    Private Function ChaleurSpecAcier(ByVal temperature As Double) As Double
        If temperature < 600 Then
            ChaleurSpecAcier = 425 + 7.73 * 10 ^ (-1) * temperature - 1.69 * 10 ^ (-3) * temperature ^ 2 + 2.22 * 10 ^ (-6) * temperature ^ 3
        ElseIf temperature >= 600 And temperature < 735 Then
            ' The denominator 738 − T stays positive because this branch ends below 735.
            ChaleurSpecAcier = 666 + 13002 / (738 - temperature)
        ElseIf temperature >= 735 And temperature < 900 Then
            ChaleurSpecAcier = 545 + 17820 / (temperature - 731)
        Else
            ChaleurSpecAcier = 650
        End If
    End Function

    ''' <summary>
    ''' Normal concrete (TypeBeton 0) rises from 900 at 100 °C to a moisture-dependent peak C at 115
    ''' °C, then falls to 1000 at 200 °C. Any other TypeBeton returns 840.
    ''' </summary>
    Public Function ChaleurSpecBeton(ByVal temperature As Double, ByVal uw As Double, ByVal TypeBeton As Integer) As Double
        'Règle le problème des interpolations voisines par 0, il faut partir de 0 pour une teneur en eau nulle
        'Table 8.1 pour matériaux de densités cO

        Dim C As Double 'Cp à 115°C
        Dim tableau(0 To 1, 0 To 3) As Double 'définition tableau

        If TypeBeton = 0 Then
            tableau(0, 0) = 0
            tableau(0, 1) = 1.5
            tableau(0, 2) = 3
            tableau(0, 3) = 10
            tableau(1, 0) = 900
            tableau(1, 1) = 1470
            tableau(1, 2) = 2020
            tableau(1, 3) = 5600

            ' C is read from the moisture-content table, for example 1470 for uw = 1.5;
            ' InterpolateTab's range rule caps uw at 10.
            C = InterpolateTab(tableau, uw)

            If temperature <= 100 Then
                ChaleurSpecBeton = 900
            ElseIf temperature <= 115 Then
                ' This line and the next are straight lines through (100, 900) and (115, C), then
                ' (115, C) and (200, 1000), so the curve has no jump: substituting 115 gives
                ' exactly C.
                ChaleurSpecBeton = (C - 900) / 15 * temperature + 900 - 100 * (C - 900) / 15
            ElseIf temperature <= 200 Then
                ChaleurSpecBeton = (1000 - C) / 85 * temperature + 1000 - 200 * (1000 - C) / 85
            ElseIf temperature <= 400 Then
                ' 900 + T / 2 continues from 1000 at 200 °C to 1100 at 400 °C, matching the
                ' constant used beyond.
                ChaleurSpecBeton = 900 + temperature / 2
            Else : ChaleurSpecBeton = 1100
            End If
        Else : ChaleurSpecBeton = 840 'béton léger
        End If
    End Function

    ''' <summary>
    ''' Concrete conductivity for TypeBeton 0 (upper, lower or blended curve) or 1. Other
    ''' combinations leave the result at 0.
    ''' </summary>
    Public Function ConductThermBeton(ByVal temperature As Double, ByVal TypeBeton As Integer, ByVal TypeCourbe As Integer) As Double
        If TypeBeton = 0 Then
            If TypeCourbe = 0 Then 'Borne sup
                ConductThermBeton = 2 - 2.451 * 10 ^ (-3) * temperature + 1.07 * 10 ^ (-6) * temperature ^ 2
            ElseIf TypeCourbe = 1 Then 'Borne inf
                ConductThermBeton = 1.36 - 1.36 * 10 ^ (-3) * temperature + 5.7 * 10 ^ (-7) * temperature ^ 2
            ElseIf TypeCourbe = 2 Then 'Recommandation (moyenne)
                If temperature <= 140 Then
                    ' The blend uses the upper curve to 140 °C, a line to 160 °C, then the lower
                    ' curve. The line meets them at about 1.678 and 1.157, which both curves give
                    ' at those temperatures.
                    ConductThermBeton = 2 - 2.451 * 10 ^ (-3) * temperature + 1.07 * 10 ^ (-6) * temperature ^ 2
                ElseIf temperature <= 160 Then
                    ConductThermBeton = -2.604 * 10 ^ (-2) * temperature + 5.324
                Else
                    ConductThermBeton = 1.36 - 1.36 * 10 ^ (-3) * temperature + 5.7 * 10 ^ (-7) * temperature ^ 2
                End If
            End If
        ElseIf TypeBeton = 1 Then 'béton léger
            If temperature <= 800 Then
                ' Light concrete falls linearly from 1 to 0.5 at 800 °C and stays there.
                ConductThermBeton = 1 - temperature / 1600
            Else
                ConductThermBeton = 0.5
            End If
        End If
    End Function

    ''' <summary>
    ''' TypeCourbe 0 returns the constant RHOBETON_F. TypeCourbe 1 scales it to 0.98 at 200 °C, 0.95
    ''' at 400 °C and 0.88 at 1200 °C, for example 0.965 at 300 °C. Above 1200 °C or for other
    ''' TypeCourbe values the result is 0.
    ''' </summary>
    Public Function MasseVolumiqueBeton(ByVal temperature As Double, ByVal TypeCourbe As Integer) As Double
        If TypeCourbe = 0 Then 'densité constante pour EN-AFNOR
            MasseVolumiqueBeton = Mod_Calculation.RHOBETON_F 'PF 04-02
        ElseIf TypeCourbe = 1 Then 'voir figure 5.1-5 DTU P92-702 WET method
            If temperature <= 115 Then
                MasseVolumiqueBeton = Mod_Calculation.RHOBETON_F
            ElseIf temperature <= 200 Then
                MasseVolumiqueBeton = Mod_Calculation.RHOBETON_F * (1 - 0.02 * (temperature - 115) / 85)
            ElseIf temperature <= 400 Then
                MasseVolumiqueBeton = Mod_Calculation.RHOBETON_F * (0.98 - 0.03 * (temperature - 200) / 200)
            ElseIf temperature <= 1200 Then
                MasseVolumiqueBeton = Mod_Calculation.RHOBETON_F * (0.95 - 0.07 * (temperature - 400) / 800)
            End If
        End If
    End Function

#End Region

#Region "Classe de la section"

    ''' <summary>
    ''' Classifies web and flange for fire through the ByRef outputs. N is positive in compression:
    ''' it sets rank and alphap, which choose the limits on c_tw and c_tf. Only MyAxis 0 and 1 are
    ''' handled; otherwise the outputs keep their incoming values.
    ''' </summary>
    Private Sub ClassifySectionfi(ByVal MyMember As cls_Member, ByVal MyAxis As Integer, ByVal N As Double, ByVal M As Double, ByVal MySection As cls_Section, ByRef ClassWeb As Short, ByRef ClassFlange As Short)
        'Table 0.1 annexe B
        Dim alphap As Double
        Dim lambda_acier As Double
        Dim lambdap As Double
        Dim fy_in As Double
        Dim rank As Double
        Dim kF2 As Double

        fy_in = MySection.LimiteFy
        ' With fy_in = 235000 the factor is 1, so lambdap = 0.85 and the first flange limit is 9 ×
        ' 0.85 = 7.65.
        lambda_acier = Math.Sqrt(235000 / fy_in)
        lambdap = 0.85 * lambda_acier

        ' A CHS has neither flange nor web: D/t against 50, 70 and 90 times the square of the fire
        ' epsilon, as Classe_CHS does at normal temperature.
        If MySection.TypeOfProfile = enu_TypeOfProfile.CHS_Catalogue OrElse MySection.TypeOfProfile = enu_TypeOfProfile.CHS_Dimensions Then
            If MySection.Dext / MySection.t <= 50 * lambdap ^ 2 Then
                ClassWeb = 1
            ElseIf MySection.Dext / MySection.t <= 70 * lambdap ^ 2 Then
                ClassWeb = 2
            ElseIf MySection.Dext / MySection.t <= 90 * lambdap ^ 2 Then
                ClassWeb = 3
            Else
                ClassWeb = 4
            End If
            ClassFlange = ClassWeb
            Exit Sub
        End If

        ' Stress ratio across the web from axial load alone: −1 at N = 0, 1 at full squash load.
        rank = (2 * N / (MySection.Area * fy_in)) - 1 'EN 6.11.2

        ' Pure compression, or N above squash load, forces a uniformly compressed web.
        If (System.Math.Abs(M) <= 0.00001 AndAlso N > 0.00001) OrElse N > (MySection.Area * fy_in) Then
            rank = 1
        End If

        If MyAxis = 0 Then
            'Flexion bi-axiale pas prise en compte
            If System.Math.Abs(M) > 0.00001 AndAlso System.Math.Abs(N) < (MySection.Area - 2 * MySection.Bf * MySection.Tf - 0.8584073464102069 * MySection.Rc ^ 2 - 2 * MySection.Rc * MySection.Tw) * fy_in Then
                'Axe Fort
                alphap = (1 + N / (MySection.Hw * MySection.Tw * fy_in)) / 2 'EN 6.11.2(3)
            ElseIf N >= 0 Then
                alphap = 1
            Else
                alphap = 0
            End If


            ' alphap of 0 means tension without moment, handled in the Else branch with a class 1
            ' web.
            If alphap > 0 Then
                'Compression

                'ClassFlange
                If MySection.c_tf <= 9 * lambdap Then
                    ClassFlange = 1
                ElseIf MySection.c_tf <= 10 * lambdap Then
                    ClassFlange = 2
                ElseIf MySection.c_tf <= 14 * lambdap Then
                    ClassFlange = 3
                Else : ClassFlange = 4
                End If

                'ClassWeb
                If (alphap > 0.5 And MySection.c_tw <= 396 * lambdap / (13 * alphap - 1)) Or (alphap <= 0.5 And MySection.c_tw <= 36 * lambdap / alphap) Then
                    ClassWeb = 1
                ElseIf (alphap > 0.5 And MySection.c_tw <= 456 * lambdap / (13 * alphap - 1)) Or (alphap <= 0.5 And MySection.c_tw <= 41.5 * lambdap / alphap) Then
                    ClassWeb = 2
                ElseIf (rank > -1 And MySection.c_tw <= 42 * lambdap / (0.67 + 0.33 * rank)) OrElse (rank <= -1 And MySection.c_tw <= 62 * lambdap * (1 - rank) * System.Math.Sqrt(-rank)) Then
                    ClassWeb = 3
                Else : ClassWeb = 4
                End If
            Else
                'classWeb
                ClassWeb = 1

                'ClassFlange
                If (System.Math.Abs(M) <= 0.00001 AndAlso N < -0.00001) OrElse N < -(MySection.Area - 2 * MySection.Bf * MySection.Tf) * fy_in Then
                    ClassFlange = 1
                Else
                    If MySection.c_tf <= 9 * lambdap Then
                        ClassFlange = 1
                    ElseIf MySection.c_tf <= 10 * lambdap Then
                        ClassFlange = 2
                    ElseIf MySection.c_tf <= 14 * lambdap Then
                        ClassFlange = 3
                    Else : ClassFlange = 4
                    End If
                End If
            End If
        ElseIf MyAxis = 1 Then
            'Distribution plastique des pression

            'ClassWeb
            ClassWeb = 1
            If (System.Math.Abs(M) <= 0.00001 AndAlso N > 0.00001) OrElse N > MySection.Ht * MySection.Tw * fy_in Then
                If MySection.c_tw <= 33 * lambdap Then
                    ClassWeb = 1
                ElseIf MySection.c_tw <= 38 * lambdap Then
                    ClassWeb = 2
                ElseIf MySection.c_tw <= 42 * lambdap Then
                    ClassWeb = 3
                Else
                    ClassWeb = 4
                End If
            End If

            ' Tension without moment leaves the flanges uncompressed.
            If N < -0.00001 AndAlso System.Math.Abs(M) <= 0.00001 Then
                ClassFlange = 1
            Else
                'Semelle comprimée
                If (System.Math.Abs(M) <= 0.00001 AndAlso N > 0.00001) OrElse N >= (2 * (MySection.Bf - MySection.Tw - 2 * MySection.Rc) * MySection.Tf - MySection.Area) * fy_in Then
                    alphap = 1
                Else
                    ' Compressed fraction of the flange outstands, derived from plastic
                    ' equilibrium with N; a smaller alphap relaxes the 9 and 10 limits.
                    alphap = (N + MySection.Area * fy_in) / (2 * (MySection.Bf - MySection.Tw - 2 * MySection.Rc) * MySection.Tf * fy_in)
                End If

                If MySection.c_tf <= 9 * lambdap / alphap Then
                    ClassFlange = 1
                ElseIf MySection.c_tf <= 10 * lambdap / alphap Then
                    ClassFlange = 2
                Else
                    'Semelle soumise à la flexion
                    rank = (N / MySection.Area / fy_in) + ((MySection.Tw / 2 + MySection.Rc) / (MySection.Bf / 2)) * (1 - N / MySection.Area / fy_in)
                    kF2 = 0.57 - 0.21 * rank + 0.07 * rank ^ 2
                    If MySection.c_tf <= 21 * lambdap * System.Math.Sqrt(kF2) Then
                        ClassFlange = 3
                    Else : ClassFlange = 4
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Standard fire resistance classes valued in minutes, so that "R" and the value give R30.
    ''' </summary>
    Public Enum enu_Fireclass
        r0 = 0
        r15 = 15
        r30 = 30
        r60 = 60
        r90 = 90
        r120 = 120
        r180 = 180
        r240 = 240
    End Enum

    ''' <summary>
    ''' Maps a duration in minutes to the next lower standard rating, for example 45 gives r30. The
    ''' tolerances let values such as 14.999995 count as 15. Above 240.00001 the function falls
    ''' through and returns the Integer default 0.
    ''' </summary>
    Public Function StandardfireClass(ByVal val1 As Double) As Integer
        If val1 >= 0 And val1 < 14.99999 Then 'EN 1.5.2.8
            Return enu_Fireclass.r0
        ElseIf val1 < 29.99999 Then
            Return enu_Fireclass.r15
        ElseIf val1 < 59.99999 Then
            Return enu_Fireclass.r30
        ElseIf val1 < 89.99999 Then
            Return enu_Fireclass.r60
        ElseIf val1 < 119.99999 Then
            Return enu_Fireclass.r90
        ElseIf val1 < 179.99999 Then
            Return enu_Fireclass.r120
        ElseIf val1 < 239.99999 Then
            Return enu_Fireclass.r180
        ElseIf val1 <= 240.00001 Then
            Return enu_Fireclass.r240
        End If
    End Function

#End Region

End Module
