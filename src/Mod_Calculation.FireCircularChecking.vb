Option Strict Off
Option Explicit On

Imports Elnevik_Analys2D_A3C
Imports Elnevik_LTBN_A3C

Partial Module Mod_Calculation
#Region "NDF Feu"
    '----------------------------------------------------------------------
    ' Nom de la sub : FLS_Circular_I_Checking
    ' Type          : Sub
    ' Objet         : Calcule lES ndc cIRCULAIRE pour une combinaison donnée
    ' Inputs        : I -> Num combinaison, period -> periode feu
    ' Outputs       : GammaFLS () -> tableau des gamma maxi, CombSatisfied -> vrai si ok 
    '----------------------------------------------------------------------
    ' Maintenance   : 26.03.14 Creation
    ' Observations  : Traitement de la compression, du flambement et de la flexion
    '-----------------------------------------------------------------------
    Public Sub FLS_Circular_I_Checking(ByVal I As Integer, ByVal i_option As Integer, ByVal MyMember As cls_Member, ByVal period As Integer,
                         ByVal TempF As Double, ByVal TempS As Double, ByRef CombFireSatisfied As Boolean,
                         ByVal NiveauNDC As Enum_NiveauDetailNDC, ByRef FireSatisfied As Boolean,
                         ByRef GammaFLS() As Double, ByVal i_comb1 As Integer, ByVal j_comb As Integer, ByRef TempA() As Double, ByRef indcombFLS() As Integer)

        '--------------------------------------------------------------------
        Dim myCompositeSection As cls_CompositeSection
        Dim Myfire As cls_Fire
        Dim Mycase As cls_LoadCase
        Dim MySection As cls_Section
        Dim i_Annexe As Integer
        Dim OptionResistance As Boolean, OptionClasse As Boolean
        Dim txtfeu As String
        '--------------------------------------------------------------------
        'Acier
        Dim Gamma_a As Double, fyk As Double, Ea As Double, Ea_teta As Double, fa_teta As Double
        Dim k_y_teta As Double, k_E_teta As Double, k_p_teta As Double
        Dim Aa As Double, Iya As Double, Iza As Double, EIa_y As Double, EIa_z As Double
        Dim teta_a As Double
        'Beton
        Dim Gamma_c As Double, fck As Double, fc_teta As Double, k_c_teta As Double, EpsilonC As Double
        Dim Ecm_teta As Double, ep_neglige As Double, Rayon_c2 As Double
        Dim Ac As Double, Iyc As Double, Izc As Double, EIc_y As Double, EIc_z As Double
        'Armatures
        Dim Gamma_s As Double, fsk As Double, Es As Double, Es_teta As Double, fs_teta As Double
        Dim k_s_teta As Double, k_Es_teta As Double, k_ps_teta As Double
        Dim Ar As Double, Iys As Double, Izs As Double, EIs_y As Double, EIs_z As Double
        Dim teta_s As Double, distance_armatures As Double
        '--------------------------------------------------------------------
        'Resistances plastiques
        Dim NRd_fi_pl As Double, NRd_fi_pl_a As Double, NRd_fi_pl_c As Double, NRd_fi_pl_s As Double
        Dim NplRk_fi As Double, N_pl_c As Double
        Dim NEd_fi As Double
        'Flambement
        Dim K_o As Double, K_e_II As Double
        Dim EI_eff_y As Double, EI_eff_z As Double
        Dim L_fi_y As Double, L_fi_z As Double
        Dim N_fi_cr_y As Double, N_fi_cr_z As Double
        Dim lambda_rel_y As Double, lambda_rel_z As Double 'Elancement
        Dim Courbe_y As String, Courbe_z As String
        Dim Alpha_y As Double, Alpha_z As Double
        Dim Phi_y As Double, Phi_z As Double
        Dim Chi_y As Double, Chi_z As Double
        Dim NRd_fi_y As Double, NRd_fi_z As Double
        'Flexion composee
        Dim M_y_Ed As Double, M_z_Ed As Double
        Dim e0 As Double, e_y As Double, e_z As Double, e_tot_y As Double, e_tot_z As Double
        Dim Alpha_M As Double
        Dim r_y As Double, r_z As Double, beta_y As Double, beta_z As Double
        Dim k_y As Double, k_z As Double
        Dim mu_dy As Double, mu_dz As Double
        Dim N_cr_y_L As Double, N_cr_z_L As Double
        Dim M_fi_y_pl_Rd As Double, M_fi_z_pl_Rd As Double
        Dim M_fi_y_N_Rd As Double, M_fi_z_N_Rd As Double
        Dim NRd_fi_y_ecc As Double, NRd_fi_z_ecc As Double
        Dim MRd_temp As Double, M_Ed_temp As Double
        Dim N_inf As Double, N_sup As Double
        Dim NRd_out_y As Double, NRd_out_z As Double
        Dim Decalage As Double
        '--------------------------------------------------------------------
        'Criteres
        Dim Gamma_temp() As Double
        Dim Gamma_N As Double, Gamma_b_y As Double, Gamma_b_z As Double
        Dim Gamma_b_y_MN As Double, Gamma_b_z_MN As Double
        Dim Gamma_y_MN As Double, Gamma_z_MN As Double
        Dim i_Tableau As Integer, i_Gamma As Integer
        '--------------------------------------------------------------------
        'ZONE DE VARIABLE POUR GESTION AFFICHAGE DES EQUATIONS
        Dim txt_crit_y As String, txt_crit_z As String
        Dim txtLigne As String
        Dim Longueur_max As Integer
        '--------------------------------------------------------------------

        If MyMember.ECFactors.RecommendedValues = Enum_RecommendesValues.Eurocodes Then
            ' i_Annexe is passed to every FacteurReductionTemp call below. It is 0 when the member
            ' uses the Eurocode recommended values and 1 for any other setting, so the same
            ' temperature can give different reduction factors.
            i_Annexe = 0
        Else
            i_Annexe = 1
        End If
        myCompositeSection = New cls_CompositeSection(MyMember.CompositeSection)
        txtfeu = ""
        fsk = 0
        k_s_teta = 0
        k_ps_teta = 0
        fs_teta = 0
        NRd_fi_pl_s = 0
        Es = 0
        k_Es_teta = 0
        Es_teta = 0
        EIs_y = 0
        EIs_z = 0
        Iys = 0
        Izs = 0
        teta_s = 0
        Ar = 0
        ' These factors weight the steel and concrete stiffnesses in EI_eff_y and EI_eff_z. With
        ' these values EI_eff = 0.9 × (EIa + 1 × EIc), plus 0.9 × EIs when rebars are present.
        K_o = 0.9
        K_e_II = 1
        e0 = 0
        e_y = 0
        e_tot_y = 0
        e_z = 0
        e_tot_z = 0
        Mycase = Nothing
        Myfire = MyMember.Fire
        ' -1 marks a ratio that was not computed. When the combination has no bending moment, the
        ' interaction ratios keep -1. They then pass every "<= 1" test and never raise a recorded
        ' maximum.
        ReDim Gamma_temp(4)
        For i_Tableau = 0 To 4
            Gamma_temp(i_Tableau) = -1
        Next
        Gamma_N = -1
        Gamma_b_y = -1
        Gamma_b_z = -1
        Gamma_b_y_MN = -1
        Gamma_b_z_MN = -1
        Gamma_y_MN = -1
        Gamma_z_MN = -1
        ' Preserve keeps slots 0 to 4 and grows the array to seven entries (0 to 6). This matches
        ' the seven ratios stored at the end and the seven slots of GammaFLS and indcombFLS.
        ReDim Preserve Gamma_temp(6)
        Gamma_temp(5) = -1
        Gamma_temp(6) = -1

        ' Nothing is computed or printed for an unchecked combination or one without forces. That
        ' includes the final summary, so the summary is only written when combination j_comb
        ' itself passes this test.
        If MyMember.CombinaisonsELF(I).IsChecked AndAlso Not MyMember.CombinaisonsELF(I).CheckIfNoForces() Then
            ' The two flags are always opposite. OptionResistance verifies a required fire period.
            ' OptionClasse looks for the fire class, and each period's sheet title is suffixed
            ' with Bloc("FOR") and " R" plus the period, for example " R60".
            OptionResistance = (Myfire.Options = Enum_FireDesignOptions.Resistance)
            OptionClasse = Not (Myfire.Options = Enum_FireDesignOptions.Resistance)
            If OptionClasse Then
                txtfeu = " " & Bloc("FOR") & " R" & CStr(period)
            End If
            ' This start value is always replaced by the seven-ratio test after the resistances
            ' are computed.
            CombFireSatisfied = True
            Mycase = MyMember.CombinaisonsELF(I).LoadCase
            ' The section definition and both internal-force passes must run before AxialForce,
            ' Mmax/Mmin and Mmax_zz/Mmin_zz are read further down. Otherwise those properties
            ' would hold results left by an earlier use of the case.
            Mycase.SectionsDefinition(MyMember)
            Mycase.InternalForces(MyMember)
            Mycase.InternalForces_zz(MyMember)
            myCompositeSection = MyMember.CompositeSection
            MySection = myCompositeSection.Section
            Gamma_a = MyMember.Gamma.GammaMfi_steel
            Gamma_c = MyMember.Gamma.GammaMfi_concrete
            Gamma_s = MyMember.Gamma.GammaMfi_reinforcingbars

            'Acier
            teta_a = TempF
            ' The sheet prints stresses as value × 0.000001 in MPa and forces as value × 0.001, so
            ' strengths are kept here in Pa-consistent units. The factor 1000 brings LimiteFy to
            ' that scale, and Ea is written directly in that unit.
            fyk = 1000 * MySection.LimiteFy()
            Ea = 210000000000.0
            k_y_teta = FacteurReductionTemp(1, teta_a, i_Annexe)
            k_E_teta = FacteurReductionTemp(2, teta_a, i_Annexe)
            k_p_teta = FacteurReductionTemp(8, teta_a, i_Annexe)
            ' The design steel stress is the mean of the two reduction factors times fyk, divided
            ' by Gamma_a. Example: k_p = 0.4, k_y = 0.8, fyk = 355e6, Gamma_a = 1 gives 0.5 × 1.2
            ' × 355e6 = 213e6, printed as 213 MPa.
            fa_teta = 0.5 * (k_p_teta + k_y_teta) * fyk / Gamma_a
            Ea_teta = Ea * k_E_teta
            Aa = MySection.Area()
            Iya = MySection.Iyy()
            Iza = MySection.Izz()
            EIa_y = Ea_teta * Iya
            EIa_z = Ea_teta * Iza

            'Beton
            fck = 1000 * myCompositeSection.fck()
            ' The concrete factors are read at teta_a, the steel temperature, and the sheet prints
            ' teta_a as the concrete temperature too. Selector 5 gives k_c_teta and selector 6
            ' gives EpsilonC, which together set Ecm_teta.
            k_c_teta = FacteurReductionTemp(5, teta_a, i_Annexe)
            EpsilonC = FacteurReductionTemp(6, teta_a, i_Annexe)
            fc_teta = 0.85 * k_c_teta * fck / Gamma_c
            ' The secant modulus is built from the factored concrete strength k_c_teta × fck /
            ' Gamma_c, the constant 0.85 and EpsilonC. fc_teta above carries the same 0.85 in
            ' front of that strength.
            Ecm_teta = Calcul_Ecm_CHS_I(k_c_teta * fck / Gamma_c, 0.85, EpsilonC)
            ' ep_neglige is an outer layer of concrete, depending on the member and the fire
            ' period, that is removed from the core. The effective radius shrinks to Rayon_c −
            ' ep_neglige, so the area and the inertias below shrink with it.
            ep_neglige = Calcul_ep_neglige(MyMember, period)
            Rayon_c2 = Rayon_c - ep_neglige
            ' The annulus between Rayon_c and Rayon_c2 is removed from the concrete area. Example:
            ' Rayon_c = 0.15 and ep_neglige = 0.01 give Rayon_c2 = 0.14, and π × (0.0225 − 0.0196)
            ' ≈ 0.00911 is subtracted.
            Ac = myCompositeSection.Ac() - Math.PI * (Rayon_c ^ 2 - Rayon_c2 ^ 2)
            ' The concrete inertia is that of a full disc of diameter 2 × Rayon_c2, minus the
            ' steel section's own inertia. With Rayon_c2 = 0.14 the disc term is π × 0.28^4 / 64 ≈
            ' 3.02e-4 before the subtraction.
            Iyc = Math.PI * (2 * Rayon_c2) ^ 4 / 64 - MySection.Iyy()
            Izc = Math.PI * (2 * Rayon_c2) ^ 4 / 64 - MySection.Izz()
            If MyMember.ElementType = Enum_ElementTypes.Circular_I Then
                Ar = myCompositeSection.Areas()
                Iys = myCompositeSection.Iys()
                Izs = myCompositeSection.Izs()
                ' distance_armatures is the sum of csc, the transverse bar diameter and half the
                ' longitudinal bar diameter. The rebar inertias are taken out of the concrete
                ' inertia only when this sum reaches at least ep_neglige, so bars lying inside the
                ' removed layer are not deducted twice.
                distance_armatures = MyMember.CompositeSection.csc + Mod_Declarations.TransDiameters(MyMember.CompositeSection.ind_dTransBars) + 0.5 * Mod_Declarations.LongDiameters(MyMember.CompositeSection.ind_dLongBars)
                If Mod_Tools.IsGreaterOrEqual(distance_armatures, ep_neglige) Then
                    Iyc -= Iys
                    Izc -= Izs
                End If
            End If
            EIc_y = Ecm_teta * Iyc
            EIc_z = Ecm_teta * Izc

            'Armatures
            If MyMember.ElementType = Enum_ElementTypes.Circular_I Then
                ' Rebar properties only exist for Circular_I. For the other type they keep the
                ' zeros set at the start, so the rebar terms add nothing to the resistance or the
                ' stiffness.
                fsk = 1000 * myCompositeSection.fsk()
                Es = 210000000000.0
                teta_s = TempS
                ' Rebars use their own temperature TempS. Selectors 7, 10 and 9 give the strength,
                ' modulus and second strength factor. The design stress is the mean of k_s_teta
                ' and k_ps_teta times fsk / Gamma_s, the same pattern as the steel.
                k_s_teta = FacteurReductionTemp(7, teta_s, i_Annexe)
                k_Es_teta = FacteurReductionTemp(10, teta_s, i_Annexe)
                k_ps_teta = FacteurReductionTemp(9, teta_s, i_Annexe)
                fs_teta = 0.5 * (k_s_teta + k_ps_teta) * fsk / Gamma_s
                Es_teta = Es * k_Es_teta
                EIs_y = Es_teta * Iys
                EIs_z = Es_teta * Izs
            End If

            'Resistance plastique
            NRd_fi_pl_a = Aa * fa_teta / Gamma_a
            ' Each material's plastic resistance is its area times its design stress, divided by
            ' its own partial factor. The sum is the squash load that Gamma_N, the buckling
            ' resistances and the upper end of the interaction search all use.
            NRd_fi_pl_c = Ac * fc_teta / Gamma_c
            NRd_fi_pl = NRd_fi_pl_a + NRd_fi_pl_c
            If MyMember.ElementType = Enum_ElementTypes.Circular_I Then
                NRd_fi_pl_s = Ar * fs_teta / Gamma_s
                NRd_fi_pl += NRd_fi_pl_s
            End If
            NEd_fi = 1000 * Mycase.AxialForce
            ' Gamma_N is the simple axial ratio. Example: NEd_fi = 1.0e6 against NRd_fi_pl = 2.5e6
            ' gives 0.40.
            Gamma_N = NEd_fi / NRd_fi_pl

            'Flambement
            EI_eff_y = K_o * (EIa_y + K_e_II * EIc_y)
            ' Both axes use the same K_o and K_e_II weighting. Only the inertias differ, so for a
            ' symmetric circular section EI_eff_y and EI_eff_z are normally equal.
            EI_eff_z = K_o * (EIa_z + K_e_II * EIc_z)
            If MyMember.ElementType = Enum_ElementTypes.Circular_I Then
                EI_eff_y += K_o * EIs_y
                EI_eff_z += K_o * EIs_z
            End If
            ' A simply supported member uses the fire buckling coefficient set by the user; any
            ' other support uses twice the length. Example: a 4 m member with another support type
            ' gets L_fi = 8 m. Both axes then share this length.
            If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
                L_fi_y = CDbl(MyMember.Length * Myfire.BucklingLengthCoef)
            Else
                L_fi_y = MyMember.Length * 2
            End If
            L_fi_z = L_fi_y
            ' Euler load π²EI/L². Example: EI_eff = 2e6 and L = 4 give 9.8696 × 2e6 / 16 ≈
            ' 1.234e6.
            N_fi_cr_y = Math.PI ^ 2 * EI_eff_y / L_fi_y ^ 2
            N_fi_cr_z = Math.PI ^ 2 * EI_eff_z / L_fi_z ^ 2
            ' The slenderness uses a characteristic squash load. When all partial factors are 1 it
            ' equals NRd_fi_pl. Otherwise it is recomputed from the design stresses without the
            ' extra division by the factors.
            If MyMember.ElementType = Enum_ElementTypes.CHS_I Then
                If Gamma_a = 1 AndAlso Gamma_c = 1 Then
                    NplRk_fi = NRd_fi_pl
                Else
                    NplRk_fi = Aa * fa_teta + Ac * fc_teta
                End If
            ElseIf MyMember.ElementType = Enum_ElementTypes.Circular_I Then
                If Gamma_a = 1 AndAlso Gamma_c = 1 AndAlso Gamma_s = 1 Then
                    NplRk_fi = NRd_fi_pl
                Else
                    NplRk_fi = Aa * fa_teta + Ac * fc_teta + Ar * fs_teta
                End If
            End If
            ' Relative slenderness is √(NplRk_fi / N_fi_cr). For example, NplRk_fi equal to
            ' N_fi_cr gives 1.0.
            lambda_rel_y = Math.Sqrt(NplRk_fi / N_fi_cr_y)
            lambda_rel_z = Math.Sqrt(NplRk_fi / N_fi_cr_z)
            ' Buckling curve b is used for both axes whatever the section. The label and the
            ' factor are kept together for the sheet.
            Courbe_y = "b"
            Courbe_z = "b"
            Alpha_y = ImperfectionFactor(Enum_BucklingCurves.b)
            Alpha_z = ImperfectionFactor(Enum_BucklingCurves.b)
            ' Reduction factor from Phi = 0.5 × (1 + α(λ − 0.2) + λ²). If ImperfectionFactor gave
            ' 0.34 and λ = 1.0, then Phi = 1.136 and Chi = 1 / (1.136 + √(1.2905 − 1)) ≈ 0.597.
            Phi_y = 0.5 * (1 + Alpha_y * (lambda_rel_y - 0.2) + lambda_rel_y ^ 2)
            Phi_z = 0.5 * (1 + Alpha_z * (lambda_rel_z - 0.2) + lambda_rel_z ^ 2)
            ' The Min caps Chi at 1. For λ below 0.2 the formula alone gives more than 1; at λ = 0
            ' it gives 1 / (1 − 0.2α).
            Chi_y = Math.Min(1 / (Phi_y + (Phi_y ^ 2 - lambda_rel_y ^ 2) ^ 0.5), 1.0)
            Chi_z = Math.Min(1 / (Phi_z + (Phi_z ^ 2 - lambda_rel_z ^ 2) ^ 0.5), 1.0)
            ' The buckling resistance applies Chi to the design squash load, not to NplRk_fi. The
            ' ratios Gamma_b_y and Gamma_b_z compare the same NEd_fi with it.
            NRd_fi_y = Chi_y * NRd_fi_pl
            NRd_fi_z = Chi_z * NRd_fi_pl
            Gamma_b_y = NEd_fi / NRd_fi_y
            Gamma_b_z = NEd_fi / NRd_fi_z

            'Flexion composee
            M_y_Ed = Math.Max(Math.Abs(Mycase.Mmax), Math.Abs(Mycase.Mmin))
            ' The governing moment is the larger absolute value of the case's extreme moments,
            ' whatever its sign, scaled by 1000 like the forces. Example: Mmax = 12 and Mmin = −20
            ' give 20, stored as 20000.
            M_y_Ed = 1000 * M_y_Ed
            M_z_Ed = Math.Max(Math.Abs(Mycase.Mmax_zz), Math.Abs(Mycase.Mmin_zz))
            M_z_Ed = 1000 * M_z_Ed
            N_inf = 0
            NRd_out_z = 0
            NRd_out_y = 0
            ' Alpha_M is 0.9 for steel grades up to S355 and 0.8 above. It scales the section's
            ' moment resistance during the eccentric-load search and is shown as the limit on the
            ' interaction lines of the sheet.
            If IsNuanceLessOrEqual(MySection, "S355") Then
                Alpha_M = 0.9
            Else
                Alpha_M = 0.8
            End If
            ' A member imperfection of length / 500 is added to each load eccentricity. Example: L
            ' = 4 gives e0 = 0.008. With M_y_Ed = 20000 and NEd_fi = 1e6, e_y = 0.02 and e_tot_y =
            ' 0.028.
            e0 = MyMember.Length / 500
            e_y = M_y_Ed / NEd_fi
            e_tot_y = e_y + e0
            e_z = M_z_Ed / NEd_fi
            e_tot_z = e_z + e0
            ' The concrete's design squash part. Half of it is the first trial axial load for both
            ' axes' searches below.
            N_pl_c = Ac * fc_teta
            M_fi_y_pl_Rd = 0
            M_fi_z_pl_Rd = 0
            N_cr_y_L = 0
            N_cr_z_L = 0
            M_fi_y_N_Rd = 0
            M_fi_z_N_Rd = 0
            ' The interaction check runs when either moment is non-zero. Otherwise the moment
            ' resistances stay at zero and the four interaction ratios keep -1.
            If Math.Abs(M_y_Ed) > 0 Or Math.Abs(M_z_Ed) > 0 Then
                'Axe y
                N_cr_y_L = Math.PI ^ 2 * EI_eff_y / MyMember.Length ^ 2
                ' N_cr_y_L uses the member length itself, not the fire buckling length L_fi_y. It
                ' only enters the amplification factor k_y.
                NRd_fi_y_ecc = N_pl_c / 2
                If MyMember.ElementType = Enum_ElementTypes.CHS_I Then
                    ' The first call, with zero axial load, gives the plastic moment M_fi_y_pl_Rd.
                    ' The second gives the section's moment resistance MRd_temp at the trial load.
                    ' The CHS_I routine takes extra arguments, including Decalage, that the rebar
                    ' routine does not.
                    CircularSection_MyNVfiRd_sansCHS(MyMember, period, teta_a, ep_neglige, Decalage, 0, 0, 1, 0, NRd_out_y, M_fi_y_pl_Rd)
                    CircularSection_MyNVfiRd_sansCHS(MyMember, period, teta_a, ep_neglige, Decalage, NRd_fi_y_ecc, 0, 1, 0, NRd_out_y, MRd_temp)
                ElseIf MyMember.ElementType = Enum_ElementTypes.Circular_I Then
                    CircularSection_MyNVfiRd_Circulaire(MyMember, period, teta_a, teta_s, ep_neglige, 0, 0, NRd_out_y, M_fi_y_pl_Rd)
                    CircularSection_MyNVfiRd_Circulaire(MyMember, period, teta_a, teta_s, ep_neglige, NRd_fi_y_ecc, 0, NRd_out_y, MRd_temp)
                End If
                ' A real load eccentricity gives r_y = 1 and beta_y = 0.66 + 0.44 = 1.10. A
                ' negligible one (1e-5 or less) gives beta_y = 1, which the sheet labels as member
                ' imperfection.
                If e_y > 0.00001 Then
                    r_y = 1
                    beta_y = 0.66 + 0.44 * r_y
                Else
                    beta_y = 1
                End If
                ' k_y amplifies the first-order moment and never drops below 1. Example: beta_y =
                ' 1.1 and N / N_cr = 0.2 give 1.1 / 0.8 = 1.375. The factor is recomputed for
                ' every trial load.
                k_y = Math.Max(1.0, beta_y / (1 - NRd_fi_y_ecc / N_cr_y_L))
                M_Ed_temp = k_y * e_tot_y * NRd_fi_y_ecc
                ' The search is skipped when the demand k × e_tot × N already matches Alpha_M ×
                ' MRd at the start load. Otherwise the first comparison picks the bracket: [0,
                ' start] if the demand is too high, [start, NRd_fi_pl] if there is spare capacity.
                If Not Mod_Tools.IsEqual(M_Ed_temp / (Alpha_M * MRd_temp), 1) Then
                    If Mod_Tools.IsGreater(M_Ed_temp / (Alpha_M * MRd_temp), 1) Then
                        N_inf = 0
                        N_sup = NRd_fi_y_ecc
                    Else
                        N_inf = NRd_fi_y_ecc
                        N_sup = NRd_fi_pl
                    End If
                    ' Bisection for the largest axial load whose amplified eccentric moment equals
                    ' Alpha_M times the section moment at that load. Each pass halves the bracket.
                    ' Example: [0, 500e3] tries 250e3; if that load still fails, the bracket
                    ' becomes [0, 250e3] and the next try is 125e3.
                    Do
                        NRd_fi_y_ecc = 0.5 * (N_inf + N_sup)
                        k_y = Math.Max(1.0, beta_y / (1 - NRd_fi_y_ecc / N_cr_y_L))
                        If MyMember.ElementType = Enum_ElementTypes.CHS_I Then
                            CircularSection_MyNVfiRd_sansCHS(MyMember, period, teta_a, ep_neglige, Decalage, NRd_fi_y_ecc, 0, 1, 0, NRd_out_y, MRd_temp)
                        ElseIf MyMember.ElementType = Enum_ElementTypes.Circular_I Then
                            CircularSection_MyNVfiRd_Circulaire(MyMember, period, teta_a, teta_s, ep_neglige, NRd_fi_y_ecc, 0, NRd_out_y, MRd_temp)
                        End If
                        M_Ed_temp = k_y * e_tot_y * NRd_fi_y_ecc
                        ' The search stops when the moment ratio reaches 1 within IsEqual's
                        ' tolerance, or when the bracket has closed so that N_inf / N_sup is about
                        ' 1. The last trial load is then kept as the eccentric buckling
                        ' resistance.
                        If Mod_Tools.IsEqual(M_Ed_temp / (Alpha_M * MRd_temp), 1) OrElse Mod_Tools.IsEqual(N_inf / N_sup, 1) Then
                            mu_dy = MRd_temp / M_fi_y_pl_Rd
                            Exit Do
                        End If
                        ' A section moment below the amplified demand means the trial load is too
                        ' high, so it becomes the upper bound. Otherwise it becomes the lower
                        ' bound.
                        If Mod_Tools.IsSmaller(Alpha_M * MRd_temp / M_Ed_temp, 1) Then
                            N_sup = NRd_fi_y_ecc
                        Else
                            N_inf = NRd_fi_y_ecc
                        End If
                    Loop
                End If
                ' The eccentric resistance is capped by the pure flexural buckling resistance, so
                ' bending can only lower it.
                NRd_fi_y_ecc = Math.Min(NRd_fi_y_ecc, NRd_fi_y)
                Gamma_b_y_MN = NEd_fi / NRd_fi_y_ecc
                ' From here the checks use the actual load NEd_fi: k_y is recomputed with it, and
                ' the section moment resistance is taken at that load.
                k_y = Math.Max(1.0, beta_y / (1 - NEd_fi / N_cr_y_L))
                If MyMember.ElementType = Enum_ElementTypes.CHS_I Then
                    CircularSection_MyNVfiRd_sansCHS(MyMember, period, teta_a, ep_neglige, Decalage, NEd_fi, 0, 1, 0, NRd_out_y, M_fi_y_N_Rd)
                ElseIf MyMember.ElementType = Enum_ElementTypes.Circular_I Then
                    CircularSection_MyNVfiRd_Circulaire(MyMember, period, teta_a, teta_s, ep_neglige, NEd_fi, 0, NRd_out_y, M_fi_y_N_Rd)
                End If
                ' This mu_dy, the reduced moment over the plastic moment at NEd_fi, is the value
                ' printed. It replaces the value set when the search loop ended.
                mu_dy = M_fi_y_N_Rd / M_fi_y_pl_Rd
                ' Bending ratio with the imperfection moment added. Example: k_y = 1.375, M_y_Ed =
                ' 20000, NEd_fi = 1e6 and e0 = 0.008 give 1.375 × 28000 = 38500. Against
                ' M_fi_y_N_Rd = 50000 the ratio is 0.77.
                Gamma_y_MN = k_y * (M_y_Ed + NEd_fi * e0) / M_fi_y_N_Rd

                'Axe z
                N_cr_z_L = Math.PI ^ 2 * EI_eff_z / MyMember.Length ^ 2
                NRd_fi_z_ecc = N_pl_c / 2
                If MyMember.ElementType = Enum_ElementTypes.CHS_I Then
                    CircularSection_MzNVfiRd_sansCHS(MyMember, period, teta_a, ep_neglige, Decalage, 0, 0, 1, 0, NRd_out_z, M_fi_z_pl_Rd)
                    CircularSection_MzNVfiRd_sansCHS(MyMember, period, teta_a, ep_neglige, Decalage, NRd_fi_z_ecc, 0, 1, 0, NRd_out_z, MRd_temp)
                ElseIf MyMember.ElementType = Enum_ElementTypes.Circular_I Then
                    CircularSection_MzNVfiRd_Circulaire(MyMember, period, teta_a, teta_s, ep_neglige, 0, 0, NRd_out_z, M_fi_z_pl_Rd)
                    CircularSection_MzNVfiRd_Circulaire(MyMember, period, teta_a, teta_s, ep_neglige, NRd_fi_z_ecc, 0, NRd_out_z, MRd_temp)
                End If
                ' Unlike the y branch, a negligible z eccentricity also resets r_z to 0 before
                ' beta_z is set to 1.
                If e_z > 0.00001 Then
                    r_z = 1
                    beta_z = 0.66 + 0.44 * r_z
                Else
                    r_z = 0
                    beta_z = 1
                End If
                ' Same start test and bracket choice as for y, comparing k_z × e_tot_z × N with
                ' Alpha_M × MRd_temp at half the concrete squash load.
                k_z = Math.Max(1.0, beta_z / (1 - NRd_fi_z_ecc / N_cr_z_L))
                M_Ed_temp = k_z * e_tot_z * NRd_fi_z_ecc
                If Not Mod_Tools.IsEqual(M_Ed_temp / (Alpha_M * MRd_temp), 1) Then
                    If Mod_Tools.IsGreater(M_Ed_temp / (Alpha_M * MRd_temp), 1) Then
                        N_inf = 0
                        N_sup = NRd_fi_z_ecc
                    Else
                        N_inf = NRd_fi_z_ecc
                        N_sup = NRd_fi_pl
                    End If
                    Do
                        NRd_fi_z_ecc = 0.5 * (N_inf + N_sup)
                        k_z = Math.Max(1.0, beta_z / (1 - NRd_fi_z_ecc / N_cr_z_L))
                        If MyMember.ElementType = Enum_ElementTypes.CHS_I Then
                            CircularSection_MzNVfiRd_sansCHS(MyMember, period, teta_a, ep_neglige, Decalage, NRd_fi_z_ecc, 0, 1, 0, NRd_out_z, MRd_temp)
                        ElseIf MyMember.ElementType = Enum_ElementTypes.Circular_I Then
                            CircularSection_MzNVfiRd_Circulaire(MyMember, period, teta_a, teta_s, ep_neglige, NRd_fi_z_ecc, 0, NRd_out_z, MRd_temp)
                        End If
                        M_Ed_temp = k_z * e_tot_z * NRd_fi_z_ecc
                        If Mod_Tools.IsEqual(M_Ed_temp / (Alpha_M * MRd_temp), 1) OrElse Mod_Tools.IsEqual(N_inf / N_sup, 1) Then
                            mu_dz = MRd_temp / M_fi_z_pl_Rd
                            Exit Do
                        End If
                        If Mod_Tools.IsSmaller(Alpha_M * MRd_temp / M_Ed_temp, 1) Then
                            N_sup = NRd_fi_z_ecc
                        Else
                            N_inf = NRd_fi_z_ecc
                        End If
                    Loop
                End If
                ' Capped by the z buckling resistance, as on the y axis. Gamma_b_z_MN then
                ' compares NEd_fi with the capped value.
                NRd_fi_z_ecc = Math.Min(NRd_fi_z_ecc, NRd_fi_z)
                Gamma_b_z_MN = NEd_fi / NRd_fi_z_ecc
                k_z = Math.Max(1.0, beta_z / (1 - NEd_fi / N_cr_z_L))
                If MyMember.ElementType = Enum_ElementTypes.CHS_I Then
                    CircularSection_MzNVfiRd_sansCHS(MyMember, period, teta_a, ep_neglige, Decalage, NEd_fi, 0, 1, 0, NRd_out_z, M_fi_z_N_Rd)
                ElseIf MyMember.ElementType = Enum_ElementTypes.Circular_I Then
                    CircularSection_MzNVfiRd_Circulaire(MyMember, period, teta_a, teta_s, ep_neglige, NEd_fi, 0, NRd_out_z, M_fi_z_N_Rd)
                End If
                mu_dz = M_fi_z_N_Rd / M_fi_z_pl_Rd
                ' Same form as Gamma_y_MN. The z moment plus NEd_fi × e0 is amplified by k_z and
                ' compared with the z moment resistance at NEd_fi.
                Gamma_z_MN = k_z * (M_z_Ed + NEd_fi * e0) / M_fi_z_N_Rd
            End If

            ' Gamma_temp is local to this call. Its slots are all rewritten just below whenever
            ' the ratios are recorded.
            If Gamma_N > Gamma_temp(0) Then
                Gamma_temp(0) = Gamma_N
            End If
            ' The combination passes only when all seven ratios are 1 or less. Ratios left at -1
            ' because there is no moment count as passing.
            If Gamma_N <= 1 AndAlso Gamma_b_y <= 1 AndAlso Gamma_b_y_MN <= 1 AndAlso Gamma_b_z <= 1 AndAlso Gamma_b_z_MN <= 1 AndAlso Gamma_y_MN <= 1 AndAlso Gamma_z_MN <= 1 Then
                CombFireSatisfied = True
            Else
                CombFireSatisfied = False
            End If
            ' Ratios feed the running maxima when the combination passes, when a fire period is
            ' being verified, or at R30 in class mode. In class mode a failing combination at a
            ' longer period leaves GammaFLS untouched.
            If CombFireSatisfied OrElse OptionResistance OrElse (OptionClasse AndAlso period = 30) Then
                Gamma_temp(0) = Gamma_N
                Gamma_temp(1) = Gamma_b_y
                Gamma_temp(2) = Gamma_b_y_MN
                Gamma_temp(3) = Gamma_b_z
                Gamma_temp(4) = Gamma_b_z_MN
                Gamma_temp(5) = Gamma_y_MN
                Gamma_temp(6) = Gamma_z_MN
                For i_Gamma = 0 To 6
                    If Gamma_temp(i_Gamma) > GammaFLS(i_Gamma) Then
                        GammaFLS(i_Gamma) = Gamma_temp(i_Gamma)
                        indcombFLS(i_Gamma) = I
                    End If
                Next
            End If

            '---------------------------------------------------------
            'NOTE DE CALCUL
            '---------------------------------------------------------
            If NiveauNDC <> Enum_NiveauDetailNDC.None Then
                ' The same three-way condition gates the detailed sheet, so a failing combination
                ' in class mode above R30 prints nothing here.
                If CombFireSatisfied OrElse OptionResistance OrElse (OptionClasse AndAlso period = 30) Then
                    ' Synthese skips all detail and the per-combination conclusion but still
                    ' reaches the summary. Perso prints detail only if fire details are enabled
                    ' and this combination is selected. Intermediaire prints the results but skips
                    ' the temperature, factor and modulus lines.
                    If NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                        If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse (MyMember.NDCperso.lFIRE_Details AndAlso MyMember.CombinaisonsELF(I).IsSelected) Then
                            ' In class mode the material and buckling details are written only
                            ' once, at R30. Longer periods get only the conclusion line.
                            If OptionResistance OrElse period = 30 Then
                                'Acier
                                Mod_CalculationSheet.AddTitre(3, Bloc("STEELPARAMETERS") & txtfeu)
                                If NiveauNDC <> Enum_NiveauDetailNDC.Intermediaire Then
                                    ' The temperature is formatted with "00", so it shows at least
                                    ' two digits without decimals. The factor lines use
                                    ' GetStringInUnit with no unit.
                                    Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("EQUIVALENTTEMP") & "\T60\I\Sq\s\i\-a,t\=\T68 = " & Format(teta_a, "00") & " °C")
                                    Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("COEFFICIENTS") & "\T60\Ik\i\-y,\Sq\s\=\T68 = " & Mod_Tools.GetStringInUnit(k_y_teta, Enum_TypeOfVariable.None, False))
                                    Mod_CalculationSheet.AddLigneNDC("\TW2\T60\Ik\i\-p,\Sq\s\=\T68 = " & Mod_Tools.GetStringInUnit(k_p_teta, Enum_TypeOfVariable.None, False))
                                    Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("STRESSLEVEL") & "\T60\I\Ss\s\i\-a,\Sq\s\=\T68 = " & Mod_Tools.GetStringInUnit(fa_teta * 0.000001, Enum_TypeOfVariable.None, False) & " MPa")
                                    Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("YOUNGFACT") & "\T60\Ik\i\-E,\Sq\s\=\T68 = " & Mod_Tools.GetStringInUnit(k_E_teta, Enum_TypeOfVariable.None, False))
                                    Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("YOUNG") & "\T60\IE\i\-a,\Sq\s\=\T68 = " & Mod_Tools.GetStringInUnit(Ea_teta * 0.000001, Enum_TypeOfVariable.None, False) & " MPa")
                                End If
                                ' Forces and stiffnesses are divided by 1000 for printing, so EI
                                ' appears in kN m².
                                Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("AXIALSTRENGTH") & "\T60\IN\i\-fi,pl,Rd,a\=\T68 = " & Mod_Tools.GetStringInUnit(NRd_fi_pl_a * 0.001, Enum_TypeOfVariable.Force, True))
                                Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("EFFSTIFFNESS") & "\T60\IEI\i\-fi,a,y\=\T68 = " & Mod_Tools.GetStringInUnit(EIa_y * 0.001, Enum_TypeOfVariable.None, False) & " kN m\+2\=")
                                Mod_CalculationSheet.AddLigneNDC("\TW2\T60\IEI\i\-fi,a,z\=\T68 = " & Mod_Tools.GetStringInUnit(EIa_z * 0.001, Enum_TypeOfVariable.None, False) & " kN m\+2\=")

                                'Beton
                                Mod_CalculationSheet.AddTitre(3, Bloc("CONCRETEPARAMETERS") & txtfeu)
                                If NiveauNDC <> Enum_NiveauDetailNDC.Intermediaire Then
                                    ' The concrete block prints teta_a as its temperature, the
                                    ' same steel temperature its reduction factors were read at.
                                    Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("EQUIVALENTTEMP") & "\T60\I\Sq\s\i\-c,t\=\T68 = " & Format(teta_a, "00") & " °C")
                                    Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("BREDUCTION") & "\T60\Ie\i\-c,fi\=\T68 = " & Mod_Tools.GetStringInUnit(ep_neglige, Enum_TypeOfVariable.Dimension, True))
                                    Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("REDUCTIONFACTOR") & "\T60\Ik\i\-c,\Sq\s\=\T68 = " & Mod_Tools.GetStringInUnit(k_c_teta, Enum_TypeOfVariable.None, False))
                                    Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("STRESSLEVEL") & "\T60\I\Ss\s\i\-c,\Sq\s\=\T68 = " & Mod_Tools.GetStringInUnit(fc_teta * 0.000001, Enum_TypeOfVariable.None, False) & " MPa")
                                    ' The secant modulus and the rebar modulus are formatted with
                                    ' three decimals directly, not through GetStringInUnit like
                                    ' the other values.
                                    Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("SECANTYOUNG") & "\T60\IE\i\-cm,\Sq\s\=\T68 = " & Format(Ecm_teta * 0.000001, "0.000") & " MPa")
                                End If
                                Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("AXIALSTRENGTH") & "\T60\IN\i\-fi,pl,Rd,c\=\T68 = " & Mod_Tools.GetStringInUnit(NRd_fi_pl_c * 0.001, Enum_TypeOfVariable.Force, True))
                                Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("EFFSTIFFNESS") & "\T60\IEI\i\-fi,c,y\=\T68 = " & Mod_Tools.GetStringInUnit(EIc_y * 0.001, Enum_TypeOfVariable.None, False) & " kN m\+2\=")
                                Mod_CalculationSheet.AddLigneNDC("\TW2\T60\IEI\i\-fi,c,z\=\T68 = " & Mod_Tools.GetStringInUnit(EIc_z * 0.001, Enum_TypeOfVariable.None, False) & " kN m\+2\=")

                                'Armatures
                                If MyMember.ElementType = Enum_ElementTypes.Circular_I Then
                                    ' The rebar block appears only for Circular_I, matching the
                                    ' only case where the rebar values were computed.
                                    Mod_CalculationSheet.AddTitre(3, Bloc("REBARSPARAMETERS") & txtfeu)
                                    If NiveauNDC <> Enum_NiveauDetailNDC.Intermediaire Then
                                        Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("EQUIVALENTTEMP") & "\T60\I\Sq\s\i\-s,t\=\T68 = " & Format(teta_s, "00") & " °C")
                                        Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("COEFFICIENTS") & "\T60\Ik\i\-s,\Sq\s\=\T68 = " & Mod_Tools.GetStringInUnit(k_s_teta, Enum_TypeOfVariable.None, False))
                                        Mod_CalculationSheet.AddLigneNDC("\TW2\T60\Ik\i\-ps,\Sq\s\=\T68 = " & Mod_Tools.GetStringInUnit(k_ps_teta, Enum_TypeOfVariable.None, False))
                                        Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("STRESSLEVEL") & "\T60\I\Ss\s\i\-s,\Sq\s\=\T68 = " & Mod_Tools.GetStringInUnit(fs_teta * 0.000001, Enum_TypeOfVariable.None, False) & " MPa")
                                        Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("YOUNGFACT") & "\T60\Ik\i\-Es,\Sq\s\=\T68 = " & Mod_Tools.GetStringInUnit(k_Es_teta, Enum_TypeOfVariable.None, False))
                                        Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("YOUNG") & "\T60\IE\i\-s,\Sq\s\=\T68 = " & Format(Es_teta * 0.000001, "0.000") & " MPa")
                                    End If
                                    Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("AXIALSTRENGTH") & "\T60\IN\i\-fi,pl,Rd,s\=\T68 = " & Mod_Tools.GetStringInUnit(NRd_fi_pl_s * 0.001, Enum_TypeOfVariable.Force, True))
                                    Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("EFFSTIFFNESS") & "\T60\IEI\i\-fi,s,y\=\T68 = " & Mod_Tools.GetStringInUnit(EIs_y * 0.001, Enum_TypeOfVariable.None, False) & " kN m\+2\=")
                                    Mod_CalculationSheet.AddLigneNDC("\TW2\T60\IEI\i\-fi,s,z\=\T68 = " & Mod_Tools.GetStringInUnit(EIs_z * 0.001, Enum_TypeOfVariable.None, False) & " kN m\+2\=")
                                End If

                                'Somme
                                Mod_CalculationSheet.AddTitre(3, Bloc("SUMMATION") & txtfeu)
                                ' The summed squash load is followed by its criterion.
                                ' CriteriaInNDC turns Gamma_N into the comparison text.
                                Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("AXIALSTRENGTH") & "\T60\IN\i\-fi,pl,Rd\=\T68 = " & Mod_Tools.GetStringInUnit(NRd_fi_pl * 0.001, Enum_TypeOfVariable.Force, True))
                                Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("CRITERION") & "\T60\SG\s\-fi,N\=\T68" & CriteriaInNDC(Gamma_N))

                                'Flambement y
                                Mod_CalculationSheet.AddTitre(3, Bloc("BUCKLINGY") & txtfeu)
                                ' The y-buckling block lists each step in order, from the
                                ' stiffness factors through the Euler load, curve, slenderness and
                                ' Chi to the buckling ratio.
                                Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("FACTORS") & "\T60\IK\i\-o\=\T68 = " & Mod_Tools.GetStringInUnit(K_o, Enum_TypeOfVariable.None, False))
                                Mod_CalculationSheet.AddLigneNDC("\TW2\T60\IK\i\-e,II\=\T68 = " & Mod_Tools.GetStringInUnit(K_e_II, Enum_TypeOfVariable.None, False))
                                Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("EFFSTIFFNESS") & "\T60\IEI\i\-fi,eff,y\=\T68 = " & Mod_Tools.GetStringInUnit(EI_eff_y * 0.001, Enum_TypeOfVariable.None, False) & " kN m\+2\=")
                                Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("BUCKLINGLENGTH") & "\T60\Il\i\-\Sq\s,y\=\T68 = " & Mod_Tools.GetStringInUnit(L_fi_y, Enum_TypeOfVariable.Length, True))
                                Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("EULERLOAD") & "\T60\IN\i\-fi,cr,y\=\T68 = " & Mod_Tools.GetStringInUnit(N_fi_cr_y * 0.001, Enum_TypeOfVariable.Force, True))
                                Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("CURVEBY") & TAB01 & Courbe_y)
                                Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("IMPERFECTION") & "\T60\I\Sa\s\i\-y\=\T68 = " & Mod_Tools.GetStringInUnit(Alpha_y, Enum_TypeOfVariable.None, False))
                                Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("SLENDERNESS") & "\T60\I\Sl\s\i\-\Sq\s,y\=\T68 = " & Mod_Tools.GetStringInUnit(lambda_rel_y, Enum_TypeOfVariable.None, False))
                                Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("BUCKLINGFACT") & "\T60\I\Sc\s\i\-fi,y\=\T68 = " & Mod_Tools.GetStringInUnit(Chi_y, Enum_TypeOfVariable.None, False))
                                Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("BUCKLINGSTRENGTH") & "\T60\IN\i\-fi,y,Rd\=\T68 = " & Mod_Tools.GetStringInUnit(NRd_fi_y * 0.001, Enum_TypeOfVariable.Force, True))
                                Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("CRITERION") & "\T60\SG\s\-fi,b,y\=\T68" & CriteriaInNDC(Gamma_b_y))
                                ' The interaction lines are printed only when a moment exceeds
                                ' 1e-5 in magnitude. The computation ran for any non-zero moment,
                                ' so tinier moments are checked but not shown.
                                If Math.Abs(M_y_Ed) > 0.00001 Or Math.Abs(M_z_Ed) > 0.00001 Then
                                    If e_y > 0.00001 Then
                                        Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("MNFACTORS") & "\T60\Ir\i\-y\=\T68 = " & Mod_Tools.GetStringInUnit(r_y, Enum_TypeOfVariable.None, False))
                                        Mod_CalculationSheet.AddLigneNDC("\TW2\T60\I\Sb\s\i\-y\=\T68 = " & Mod_Tools.GetStringInUnit(beta_y, Enum_TypeOfVariable.None, False))
                                    Else
                                        ' With a negligible eccentricity, r_y is omitted and
                                        ' beta_y is printed under the member-imperfection label.
                                        Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("MNFACTORS") & " (" & Bloc("MEMBERIMPERFECTION").ToLower & ") \T60\I\Sb\s\i\-y\=\T68 = " & Mod_Tools.GetStringInUnit(beta_y, Enum_TypeOfVariable.None, False))
                                    End If
                                    Mod_CalculationSheet.AddLigneNDC("\TW2\T60\Ik\i\-y\=\T68 = " & Mod_Tools.GetStringInUnit(k_y, Enum_TypeOfVariable.None, False))
                                    Mod_CalculationSheet.AddLigneNDC("\TW2\T60\I\Sm\s\i\-dy\=\T68 = " & Mod_Tools.GetStringInUnit(mu_dy, Enum_TypeOfVariable.None, False))
                                    Mod_CalculationSheet.AddLigneNDC("\TW2\T60\I\Sa\s\i\-M\=\T68 = " & Mod_Tools.GetStringInUnit(Alpha_M, Enum_TypeOfVariable.None, False))
                                    Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("PLASTICMOMENT") & "\T60\IM\i\-fi,y,pl,Rd\=\T68 = " & Mod_Tools.GetStringInUnit(M_fi_y_pl_Rd * 0.001, Enum_TypeOfVariable.Moment, True))
                                    Mod_CalculationSheet.AddLigneNDC("\TW2\T60\IM\i\-fi,y,N,Rd\=\T68 = " & Mod_Tools.GetStringInUnit(M_fi_y_N_Rd * 0.001, Enum_TypeOfVariable.Moment, True))
                                    ' The wording is picked by comparing Gamma_y_MN with 1, and
                                    ' that limit is the value printed beside it. The failing case is
                                    ' wrapped in the \G and \g markers, like other highlighted
                                    ' results.
                                    txt_crit_y = " = " & Mod_Tools.GetStringInUnit(Gamma_y_MN, Enum_TypeOfVariable.None, False)
                                    If Gamma_y_MN < 1 Then
                                        txt_crit_y = txt_crit_y & " < " & Mod_Tools.GetStringInUnit(1.0, Enum_TypeOfVariable.None, False) & "  => \I" & Bloc("SATISFIED") & "\i"
                                    ElseIf Gamma_y_MN = 1 Then
                                        txt_crit_y = txt_crit_y & " = " & Mod_Tools.GetStringInUnit(1.0, Enum_TypeOfVariable.None, False) & "  => \I" & Bloc("SATISFIED") & "\i"
                                    Else
                                        txt_crit_y = "\G" & txt_crit_y & "\g > " & Mod_Tools.GetStringInUnit(1.0, Enum_TypeOfVariable.None, False) & "  => \I" & Bloc("NOSATISFIED") & "\i"
                                    End If
                                    Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("CRITERION") & "\T60\SG\s\-fi,y,MN\=\T68" & txt_crit_y)
                                    ' NRd_fi_y_ecc is printed after the cap by the pure buckling
                                    ' resistance.
                                    Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("BUCKLINGECC") & "\T60\IN\i\-fi,y,Rd,\Sd\s\=\T68 = " & Mod_Tools.GetStringInUnit(NRd_fi_y_ecc * 0.001, Enum_TypeOfVariable.Force, True))
                                    Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("CRITERION") & "\T60\SG\s\-fi,b,y,MN\=\T68" & CriteriaInNDC(Gamma_b_y_MN))
                                    Mod_CalculationSheet.SauteLigne()
                                    ' The interaction diagram image is inserted between blank
                                    ' lines after the y-axis results.
                                    Mod_CalculationSheet.AddImageNdC("COMPOSITE_MY_N_fi", 80, 25, True, Bloc("INTERACTIONMYN"), "")
                                    Mod_CalculationSheet.SauteLigne()
                                End If

                                'Flambement z
                                Mod_CalculationSheet.AddTitre(3, Bloc("BUCKLINGZ") & txtfeu)
                                ' The z block mirrors the y block line for line, using the z-axis
                                ' variables and the z interaction image.
                                Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("FACTORS") & "\T60\IK\i\-o\=\T68 = " & Mod_Tools.GetStringInUnit(K_o, Enum_TypeOfVariable.None, False))
                                Mod_CalculationSheet.AddLigneNDC("\TW2\T60\IK\i\-e,II\=\T68 = " & Mod_Tools.GetStringInUnit(K_e_II, Enum_TypeOfVariable.None, False))
                                Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("EFFSTIFFNESS") & "\T60\IEI\i\-fi,eff,z\=\T68 = " & Mod_Tools.GetStringInUnit(EI_eff_z * 0.001, Enum_TypeOfVariable.None, False) & " kN m\+2\=")
                                Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("BUCKLINGLENGTH") & "\T60\Il\i\-\Sq\s,z\=\T68 = " & Mod_Tools.GetStringInUnit(L_fi_z, Enum_TypeOfVariable.Length, True))
                                Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("EULERLOAD") & "\T60\IN\i\-fi,cr,z\=\T68 = " & Mod_Tools.GetStringInUnit(N_fi_cr_z * 0.001, Enum_TypeOfVariable.Force, True))
                                Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("CURVEBZ") & TAB01 & Courbe_z)
                                Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("IMPERFECTION") & "\T60\I\Sa\s\i\-z\=\T68 = " & Mod_Tools.GetStringInUnit(Alpha_z, Enum_TypeOfVariable.None, False))
                                Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("SLENDERNESS") & "\T60\I\Sl\s\i\-\Sq\s,z\=\T68 = " & Mod_Tools.GetStringInUnit(lambda_rel_z, Enum_TypeOfVariable.None, False))
                                Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("BUCKLINGFACT") & "\T60\I\Sc\s\i\-fi,z\=\T68 = " & Mod_Tools.GetStringInUnit(Chi_z, Enum_TypeOfVariable.None, False))
                                Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("BUCKLINGSTRENGTH") & "\T60\IN\i\-fi,z,Rd\=\T68 = " & Mod_Tools.GetStringInUnit(NRd_fi_z * 0.001, Enum_TypeOfVariable.Force, True))
                                Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("CRITERION") & "\T60\SG\s\-fi,b,z\=\T68" & CriteriaInNDC(Gamma_b_z))
                                If Math.Abs(M_y_Ed) > 0.00001 Or Math.Abs(M_z_Ed) > 0.00001 Then
                                    If e_z > 0.00001 Then
                                        Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("MNFACTORS") & "\T60\Ir\i\-z\=\T68 = " & Mod_Tools.GetStringInUnit(r_z, Enum_TypeOfVariable.None, False))
                                        Mod_CalculationSheet.AddLigneNDC("\TW2\T60\I\Sb\s\i\-z\=\T68 = " & Mod_Tools.GetStringInUnit(beta_z, Enum_TypeOfVariable.None, False))
                                    Else
                                        Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("MNFACTORS") & " (" & Bloc("MEMBERIMPERFECTION").ToLower & ") \T60\I\Sb\s\i\-z\=\T68 = " & Mod_Tools.GetStringInUnit(beta_z, Enum_TypeOfVariable.None, False))
                                    End If
                                    Mod_CalculationSheet.AddLigneNDC("\TW2\T60\Ik\i\-z\=\T68 = " & Mod_Tools.GetStringInUnit(k_z, Enum_TypeOfVariable.None, False))
                                    Mod_CalculationSheet.AddLigneNDC("\TW2\T60\I\Sm\s\i\-dz\=\T68 = " & Mod_Tools.GetStringInUnit(mu_dz, Enum_TypeOfVariable.None, False))
                                    Mod_CalculationSheet.AddLigneNDC("\TW2\T60\I\Sa\s\i\-M\=\T68 = " & Mod_Tools.GetStringInUnit(Alpha_M, Enum_TypeOfVariable.None, False))
                                    Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("PLASTICMOMENT") & "\T60\IM\i\-fi,z,pl,Rd\=\T68 = " & Mod_Tools.GetStringInUnit(M_fi_z_pl_Rd * 0.001, Enum_TypeOfVariable.Moment, True))
                                    Mod_CalculationSheet.AddLigneNDC("\TW2\T60\IM\i\-fi,z,N,Rd\=\T68 = " & Mod_Tools.GetStringInUnit(M_fi_z_N_Rd * 0.001, Enum_TypeOfVariable.Moment, True))
                                    ' Same wording rule as for y: the comparison with 1 chooses
                                    ' the text, and 1 is the value printed.
                                    txt_crit_z = " = " & Mod_Tools.GetStringInUnit(Gamma_z_MN, Enum_TypeOfVariable.None, False)
                                    If Gamma_z_MN < 1 Then
                                        txt_crit_z = txt_crit_z & " < " & Mod_Tools.GetStringInUnit(1.0, Enum_TypeOfVariable.None, False) & "  => \I" & Bloc("SATISFIED") & "\i"
                                    ElseIf Gamma_z_MN = 1 Then
                                        txt_crit_z = txt_crit_z & " = " & Mod_Tools.GetStringInUnit(1.0, Enum_TypeOfVariable.None, False) & "  => \I" & Bloc("SATISFIED") & "\i"
                                    Else
                                        txt_crit_z = "\G" & txt_crit_z & "\g > " & Mod_Tools.GetStringInUnit(1.0, Enum_TypeOfVariable.None, False) & "  => \I" & Bloc("NOSATISFIED") & "\i"
                                    End If
                                    Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("CRITERION") & "\T60\SG\s\-fi,z,MN\=\T68" & txt_crit_z)
                                    Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("BUCKLINGECC") & "\T60\IN\i\-fi,z,Rd,\Sd\s\=\T68 = " & Mod_Tools.GetStringInUnit(NRd_fi_z_ecc * 0.001, Enum_TypeOfVariable.Force, True))
                                    Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("CRITERION") & "\T60\SG\s\-fi,b,z,MN\=\T68" & CriteriaInNDC(Gamma_b_z_MN))
                                    Mod_CalculationSheet.SauteLigne()
                                    Mod_CalculationSheet.AddImageNdC("COMPOSITE_MZ_N_fi", 80, 25, True, Bloc("INTERACTIONMZN"), "")
                                    Mod_CalculationSheet.SauteLigne()
                                End If
                                ' A blank line closes the detailed block before the combination's
                                ' conclusion.
                                Mod_CalculationSheet.SauteLigne()
                            End If
                        End If
                    End If

                    'Conclusion de la combinaison
                    If NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                        ' The conclusion follows the same level and Perso gates as the detail. It
                        ' appears at any period that passes the recording condition, not only at
                        ' R30.
                        If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse (MyMember.NDCperso.lFIRE_Details AndAlso MyMember.CombinaisonsELF(I).IsSelected) Then
                            If CombFireSatisfied OrElse OptionResistance OrElse (OptionClasse AndAlso period = 30) Then
                                Mod_CalculationSheet.SauteLigne()
                                ' Resistance mode reports success or failure for the required
                                ' period. Class mode reports the period reached, or at R30 that no
                                ' fire class is achieved. A failing class-mode combination above
                                ' R30 never reaches this point.
                                If CombFireSatisfied Then
                                    If OptionResistance Then
                                        Mod_CalculationSheet.AddLigneNDC("\TW2\G" & Bloc("FIRECLASSOK") & "\g")
                                    Else
                                        Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("FIRERESISTANCE") & "\G R" & CStr(period) & "\g " & Bloc("ISVERIFIEDM"))
                                    End If
                                ElseIf OptionResistance Then
                                    Mod_CalculationSheet.AddLigneNDC("\TW2\G" & Bloc("FIREREQUIRED") & " " & Bloc("ISNOTVERIFIEDM") & "\g")
                                ElseIf period = 30 Then
                                    Mod_CalculationSheet.AddLigneNDC("\TW2\G" & Bloc("NOFIRECLASS") & "\g")
                                End If
                            End If
                        End If
                    End If

                    'Synthese
                    If I = j_comb Then
                        ' The summary is written only while this call handles combination j_comb.
                        ' It reads the maxima gathered in GammaFLS by every earlier call, so the
                        ' caller must pass j_comb last.
                        Mod_CalculationSheet.AddTitre(2, Bloc("SYNTHESIS"))
                        If OptionResistance Then
                            Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("FIRECLASS") & "\T60\GR" & CStr(period) & "\g")
                        End If
                        txtLigne = String.Empty
                        ' Labels longer than 60 characters put the criterion on a second line at
                        ' the same tab stop, so long combination names don't push the value out of
                        ' alignment.
                        Longueur_max = 60
                        ' The combination name comes from the index recorded with the maximum,
                        ' which may differ from the current combination I.
                        txtLigne = Bloc("AXIALSTRENGTH") & " (Comb. " & MyMember.CombinaisonsELF(indcombFLS(0)).Name & ") "
                        If txtLigne.Length <= Longueur_max Then
                            Mod_CalculationSheet.AddLigneNDC(TABW2 & txtLigne & "\T60\SG\s\-fi,N\=\T68" & CriteriaInNDC(GammaFLS(0)))
                        Else
                            Mod_CalculationSheet.AddLigneNDC(TABW2 & txtLigne)
                            Mod_CalculationSheet.AddLigneNDC("\TW2\T60\SG\s\-fi,N\=\T68" & CriteriaInNDC(GammaFLS(0)))
                        End If
                        ' Only the larger of the y and z buckling maxima is listed. If they are
                        ' equal, the z value and its combination are shown.
                        If GammaFLS(1) > GammaFLS(3) Then
                            txtLigne = Bloc("BUCKLING") & " (Comb. " & MyMember.CombinaisonsELF(indcombFLS(1)).Name & ") "
                            If txtLigne.Length <= Longueur_max Then
                                Mod_CalculationSheet.AddLigneNDC(TABW2 & txtLigne & "\T60\SG\s\-fi,by\=\T68" & CriteriaInNDC(GammaFLS(1)))
                            Else
                                Mod_CalculationSheet.AddLigneNDC(TABW2 & txtLigne)
                                Mod_CalculationSheet.AddLigneNDC("\TW2\T60\SG\s\-fi,by\=\T68" & CriteriaInNDC(GammaFLS(1)))
                            End If
                        Else
                            txtLigne = Bloc("BUCKLING") & " (Comb. " & MyMember.CombinaisonsELF(indcombFLS(3)).Name & ") "
                            If txtLigne.Length <= Longueur_max Then
                                Mod_CalculationSheet.AddLigneNDC(TABW2 & txtLigne & "\T60\SG\s\-fi,bz\=\T68" & CriteriaInNDC(GammaFLS(3)))
                            Else
                                Mod_CalculationSheet.AddLigneNDC(TABW2 & txtLigne)
                                Mod_CalculationSheet.AddLigneNDC("\TW2\T60\SG\s\-fi,bz\=\T68" & CriteriaInNDC(GammaFLS(3)))
                            End If
                        End If
                        ' Whether the interaction lines are listed depends on the moments of this
                        ' last combination only. If it has none, interaction is reported as
                        ' neglected even if earlier combinations recorded interaction ratios.
                        If M_y_Ed > 0.00001 Or M_z_Ed > 0.00001 Then
                            txtLigne = Bloc("MNBUCKLING") & " : " & Bloc("YYBENDING").ToLower & " (Comb. " & MyMember.CombinaisonsELF(indcombFLS(5)).Name & ") "
                            If txtLigne.Length <= Longueur_max Then
                                Mod_CalculationSheet.AddLigneNDC(TABW2 & txtLigne & "\T60\SG\s\-fi,y,MN\=\T68" & CriteriaInNDC(GammaFLS(5)))
                            Else
                                Mod_CalculationSheet.AddLigneNDC(TABW2 & txtLigne)
                                Mod_CalculationSheet.AddLigneNDC("\TW2\T60\SG\s\-fi,y,MN\=\T68" & CriteriaInNDC(GammaFLS(5)))
                            End If
                            txtLigne = Bloc("MNBUCKLING") & " : " & Bloc("ZZBENDING").ToLower & " (Comb. " & MyMember.CombinaisonsELF(indcombFLS(6)).Name & ") "
                            If txtLigne.Length <= Longueur_max Then
                                Mod_CalculationSheet.AddLigneNDC(TABW2 & txtLigne & "\T60\SG\s\-fi,z,MN\=\T68" & CriteriaInNDC(GammaFLS(6)))
                            Else
                                Mod_CalculationSheet.AddLigneNDC(TABW2 & txtLigne)
                                Mod_CalculationSheet.AddLigneNDC("\TW2\T60\SG\s\-fi,z,MN\=\T68" & CriteriaInNDC(GammaFLS(6)))
                            End If
                            ' As for plain buckling, only the larger eccentric-buckling maximum is
                            ' listed, and a tie selects the z axis.
                            If GammaFLS(2) > GammaFLS(4) Then
                                txtLigne = Bloc("MNBUCKLING") & " : " & Bloc("BUCKLING").ToLower & " (Comb. " & MyMember.CombinaisonsELF(indcombFLS(2)).Name & ") "
                                If txtLigne.Length <= Longueur_max Then
                                    Mod_CalculationSheet.AddLigneNDC(TABW2 & txtLigne & "\T60\SG\s\-fi,b,y,MN\=\T68" & CriteriaInNDC(GammaFLS(2)))
                                Else
                                    Mod_CalculationSheet.AddLigneNDC(TABW2 & txtLigne)
                                    Mod_CalculationSheet.AddLigneNDC("\TW2\T60\SG\s\-fi,b,y,MN\=\T68" & CriteriaInNDC(GammaFLS(2)))
                                End If
                            Else
                                txtLigne = Bloc("MNBUCKLING") & " : " & Bloc("BUCKLING").ToLower & " (Comb. " & MyMember.CombinaisonsELF(indcombFLS(4)).Name & ") "
                                If txtLigne.Length <= Longueur_max Then
                                    Mod_CalculationSheet.AddLigneNDC(TABW2 & txtLigne & "\T60\SG\s\-fi,b,z,MN\=\T68" & CriteriaInNDC(GammaFLS(4)))
                                Else
                                    Mod_CalculationSheet.AddLigneNDC(TABW2 & txtLigne)
                                    Mod_CalculationSheet.AddLigneNDC("\TW2\T60\SG\s\-fi,b,z,MN\=\T68" & CriteriaInNDC(GammaFLS(4)))
                                End If
                            End If
                        Else
                            ' This line replaces all interaction entries of the summary when the
                            ' last combination carries no moment above 1e-5.
                            Mod_CalculationSheet.AddLigneNDC(TABW2 & Bloc("MNBUCKLING") & TAB01 & Bloc("NEGLECTED"))
                        End If
                    End If
                End If
            End If
        End If

    End Sub
#End Region

End Module
