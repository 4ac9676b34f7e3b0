Partial Module Mod_CalculationSheet

    '************************************************************************************************
    '* NOM DE LA PROCEDURE : SLSChecking
    '* DATE DE CREATION : 27/10/2011
    '* Fonction et Mots clefs :
    ' -ELS, flèche
    ' -ELS, fréquence
    '* OBJET :
    ' -vérifications aux ELS, flèche et vibration
    '************************************************************************************************
    Public Sub SLSChecking(ByVal MyMember As cls_Member, ByVal MySection As cls_Section,
                           ByRef IsSatisfied As Boolean, ByVal NiveauNDC As Enum_NiveauDetailNDC)

        ' Indices into CombinaisonsELS of the combination that produced each running maximum. The
        ' plain and _zz ones come from the full combination, and the _R ones from the pass without
        ' G. All start at 0. After the vibration search, lc_Max is reused to hold an index into
        ' LoadCases instead, so its deflection value is lost by then.
        Dim lc_Max, lc_Max_zz, lc_Max_R, lc_Max_R_zz As Integer
        ' Running maxima of deflection magnitude over the evaluated combinations. The report
        ' multiplies them by 1000 and prints them as mm. They start at 0, so a combination
        ' replaces a maximum only when its value is at least as large.
        Dim W_MaxAbsolu, W_MaxAbsolu_zz, W_MaxAbsoluR, W_MaxAbsoluR_zz As Double
        ' Abscissa x along the member at which each running maximum occurs. Each one is always
        ' copied together with its matching maximum, so the value, the position and the
        ' combination index stay in step.
        Dim W_Max_x, W_Max_zz_x, W_Max_R_x, W_Max_R_zz_x As Double
        Dim I, j As Integer
        ' Holds the language file section whose lines fill Bloc, the table of localized labels
        ' used for every title and verdict word below.
        Dim Tableau As cls_LinesOfFile

        ' Per-load-case arrays for the vibration check: the peak deflection magnitude and the
        ' frequency derived from it. They are sized with ReDim only once the load case count is
        ' known.
        Dim W_Somme(), FreqMin_Combi() As Double
        ' FreqMin_LC keeps the lowest frequency found and stays 0 when none is computed. VarInit
        ' and VarFin accumulate the two sums of the weighted-deflection frequency formula, and
        ' VarSection is the weight given to one section.
        Dim FreqMin_LC, EIy, VarInit, VarFin, VarSection As Double
        ' Working load case for the vibration check. It is rebuilt for every combination, so
        ' nothing carries over from one iteration to the next.
        Dim KW2 As cls_LoadCase

        ' The flag starts true. Leaving early because no check is requested, or because no ticked
        ' combination carries forces, therefore reports the member as passing.
        IsSatisfied = True

        'On vérifie qu'au moins une combinaison à l'ELS a été vérifiée
        If Not (MyMember.ECFactors.DeflectionsCheck OrElse MyMember.ECFactors.VibrationsCheck) Then
            'Pas de vérifications à faire du tout
            Exit Sub
        Else
            ' The custom report level runs this section only if the member's custom settings ask
            ' for displacements or frequencies. Every other level always continues. Note that this
            ' test reads the global InformationMEMBER.NiveauNDC, while the report output below is
            ' driven by the NiveauNDC parameter.
            If InformationMEMBER.NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lSLS_Displacements OrElse MyMember.NDCperso.lSLS_Frequencies Then
                ' Becomes True as soon as one ticked combination carries forces. While it stays
                ' False, nothing below runs: no report text is written and IsSatisfied stays True.
                Dim NoVerification As Boolean = False
                ' Stops at the first ticked combination with forces. Only the existence of one
                ' matters here; the actual counting is done in the deflection loop.
                For I = 0 To MyMember.CombinaisonsELS.Count - 1
                    If MyMember.CombinaisonsELS(I).IsChecked Then
                        If Not MyMember.CombinaisonsELS(I).CheckIfNoForces Then
                            NoVerification = True
                            Exit For
                        End If
                    End If
                Next

                If NoVerification Then
                    'Mise à jour du tableau des informations nécessaires pour le récapitulatif NDC
                    '===================================================================================
                    Tableau = New cls_LinesOfFile(GetLanguageNDCFileName(), "#NDCSLS")
                    Tableau.CreationBloc(Bloc)

                    ' At level None the report gets no page break and no title. The checks below
                    ' still run and still set IsSatisfied; only the report writing is suppressed.
                    If NiveauNDC <> Enum_NiveauDetailNDC.None Then
                        SautePage()
                        AddTitre(1, Bloc("SERVICE"))
                    End If

                    'VERIFICATION DE LA FLECHE
                    '-------------------------
                    If MyMember.ECFactors.DeflectionsCheck Then
                        ' Same custom-level gating as above, restricted to displacements. Members
                        ' with VibrationsCheck only skip straight to the vibration block.
                        If InformationMEMBER.NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lSLS_Displacements Then

                            ' One slot per SLS combination, indexed like CombinaisonsELS. Slots of
                            ' combinations that are unticked or carry no forces stay 0 and are
                            ' never printed. The ZZ arrays hold z-z results for BiAxial members
                            ' and the main results for members bent about zz.
                            Dim W_SommeComb(MyMember.CombinaisonsELS.Count - 1), W_SommeCombZZ(MyMember.CombinaisonsELS.Count - 1), W_SommeR(MyMember.CombinaisonsELS.Count - 1), W_SommeR_ZZ(MyMember.CombinaisonsELS.Count - 1) As Double
                            ' Positions matching the values in the arrays above, one per
                            ' combination, filled with the abscissa of whichever peak, Wmax or
                            ' Wmin, was kept.
                            Dim W_Max_x_Combi(MyMember.CombinaisonsELS.Count - 1), W_Max_zz_x_Combi(MyMember.CombinaisonsELS.Count - 1), W_Max_R_x_Combi(MyMember.CombinaisonsELS.Count - 1), W_Max_R_zz_x_Combi(MyMember.CombinaisonsELS.Count - 1) As Double

                            ' Counts the combinations actually evaluated. Zero means nothing is
                            ' printed; more than one adds the per-combination summary tables.
                            Dim NbCombELS_Flèche As Integer = 0
                            ' Reused for both passes of every combination. Each New discards the
                            ' previous results, so values must be read out before the object is
                            ' rebuilt.
                            Dim CDefl As cls_LoadCase = Nothing

                            'On recherche la valeur maximale de la flèche Wmax et W3max sur toutes les combinaisons
                            For I = 0 To MyMember.CombinaisonsELS.Count - 1
                                ' Same filter as the NoVerification loop, so at least one
                                ' combination is evaluated whenever this block is reached.
                                If MyMember.CombinaisonsELS(I).IsChecked AndAlso Not MyMember.CombinaisonsELS(I).CheckIfNoForces Then

                                    NbCombELS_Flèche += 1
                                    ' The full combination is evaluated first. Its peaks must be
                                    ' stored before CDefl is rebuilt further down for the pass
                                    ' without G.
                                    CDefl = New cls_LoadCase(MyMember.CombinaisonsELS(I).LoadCase)
                                    ' Section positions are set on CDefl before any deflection is
                                    ' computed on it, since every later call reads from this
                                    ' object.
                                    CDefl.SectionsDefinition(MyMember)

                                    'Ajout de la condition suivante pour traiter tout type de poutre en flexion y-y
                                    '=====================================================================================
                                    If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                        ' The stiffness argument is the constant 2.1E8 times the
                                        ' section's second moment of area. The same constant is
                                        ' used for every deflection and vibration computation in
                                        ' this routine.
                                        CDefl.Deflections(MyMember, EYOUNG * MySection.Iyy)

                                        ' Only BiAxial members get a second, z-z deflection. It is
                                        ' computed from the y-y internal forces, as the existing
                                        ' note says.
                                        If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then
                                            'les flèches suivant z-z sont calculées à partir des efforts internes suivant y-y (pas d'efforts induits)
                                            If MyMember.LateralRestraints.xSections.Count > 2 Then
                                                ' With more than two lateral restraint sections, the
                                                ' z-z deflections come from the 2D analysis routine.
                                                ' That routine receives CDefl and the analysis tag
                                                ' control of the main form.
                                                Call ElasticAnalysis2D_zz(MyMember, MySection, CDefl, frm_MAIN.txt_TagAnalyse2D)
                                            Else
                                                'Ajout de la sauvegarde et de la restauration du mode d'appui de la poutre
                                                '==============================================================================
                                                Dim inTof As Enum_TypeOfSupport = MyMember.TypeOfSupport
                                                ' The member is temporarily set to simply supported
                                                ' so Deflections_zz works on that support type. The
                                                ' saved value is restored right after, so the checks
                                                ' and reports that follow see the member's own
                                                ' support type.
                                                MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported
                                                CDefl.Deflections_zz(MyMember, EYOUNG * MySection.Izz)
                                                MyMember.TypeOfSupport = inTof
                                            End If
                                        End If

                                    Else
                                        ' Members bent about zz use Izz and produce only the
                                        ' single set of Wmax/Wmin results, which are stored in the
                                        ' zz arrays below.
                                        CDefl.Deflections(MyMember, EYOUNG * MySection.Izz)
                                    End If


                                    If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                        'Wmax -> premier pic
                                        If Math.Abs(CDefl.Wmax) >= Math.Abs(CDefl.Wmin) Then
                                            W_SommeComb(I) = Math.Abs(CDefl.Wmax)
                                            W_Max_x_Combi(I) = CDefl.xWmax
                                        Else
                                            W_SommeComb(I) = Math.Abs(CDefl.Wmin)
                                            W_Max_x_Combi(I) = CDefl.xWmin
                                        End If

                                        ' Because the test is >=, a later combination with an
                                        ' equal value takes over, so ties are reported against the
                                        ' last such combination.
                                        If W_SommeComb(I) >= W_MaxAbsolu Then
                                            W_MaxAbsolu = W_SommeComb(I)
                                            W_Max_x = W_Max_x_Combi(I)
                                            lc_Max = I
                                        End If

                                        If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then
                                            ' The BiAxial z-z peak is chosen the same way from
                                            ' Wmax_zz and Wmin_zz and tracked in its own running
                                            ' maximum and index.
                                            If Math.Abs(CDefl.Wmax_zz) >= Math.Abs(CDefl.Wmin_zz) Then
                                                W_SommeCombZZ(I) = Math.Abs(CDefl.Wmax_zz)
                                                W_Max_zz_x_Combi(I) = CDefl.xWmax_zz
                                            Else
                                                W_SommeCombZZ(I) = Math.Abs(CDefl.Wmin_zz)
                                                W_Max_zz_x_Combi(I) = CDefl.xWmin_zz
                                            End If
                                            If W_SommeCombZZ(I) >= W_MaxAbsolu_zz Then
                                                W_MaxAbsolu_zz = W_SommeCombZZ(I)
                                                W_Max_zz_x = W_Max_zz_x_Combi(I)
                                                lc_Max_zz = I
                                            End If
                                        End If

                                    Else
                                        'Wmax -> premier pic
                                        If Math.Abs(CDefl.Wmax) >= Math.Abs(CDefl.Wmin) Then
                                            ' For members bent about zz the single-axis result
                                            ' goes into the zz arrays. The yy arrays stay 0, and
                                            ' only the w_y lines and table are printed for them.
                                            W_SommeCombZZ(I) = Math.Abs(CDefl.Wmax)
                                            W_Max_zz_x_Combi(I) = CDefl.xWmax
                                        Else
                                            W_SommeCombZZ(I) = Math.Abs(CDefl.Wmin)
                                            W_Max_zz_x_Combi(I) = CDefl.xWmin
                                        End If

                                        If W_SommeCombZZ(I) >= W_MaxAbsolu_zz Then
                                            W_MaxAbsolu_zz = W_SommeCombZZ(I)
                                            W_Max_zz_x = W_Max_zz_x_Combi(I)
                                            lc_Max_zz = I
                                        End If
                                    End If


                                    'W3max -> 2ème pic ou moitié de la flèche en porte à faux (4 pics)
                                    'On passe la combinaison ne tenant pas compte de G
                                    CDefl = New cls_LoadCase(MyMember.CombinaisonsELS(I).LoadCaseWithoutG)
                                    ' The pass on LoadCaseWithoutG repeats exactly the same
                                    ' deflection sequence. Its peaks fill the _R arrays and
                                    ' maxima, which are reported as w3 and checked against W3Lim.
                                    CDefl.SectionsDefinition(MyMember)

                                    'Ajout de la condition suivante pour traiter tout type de poutre en flexion y-y
                                    '=====================================================================================
                                    If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                        ' The stiffness choice and the BiAxial z-z handling mirror
                                        ' the first pass, including the temporary simple support.
                                        CDefl.Deflections(MyMember, EYOUNG * MySection.Iyy)

                                        If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then
                                            'les flèches suivant z-z sont calculées à partir des efforts internes suivant y-y (pas d'efforts induits)
                                            If MyMember.LateralRestraints.xSections.Count > 2 Then
                                                Call ElasticAnalysis2D_zz(MyMember, MySection, CDefl, frm_MAIN.txt_TagAnalyse2D)
                                            Else
                                                'Ajout de la sauvegarde et de la restauration du mode d'appui de la poutre
                                                '==============================================================================
                                                Dim inTof As Enum_TypeOfSupport = MyMember.TypeOfSupport
                                                MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported
                                                CDefl.Deflections_zz(MyMember, EYOUNG * MySection.Izz)
                                                MyMember.TypeOfSupport = inTof
                                            End If
                                        End If

                                    Else
                                        CDefl.Deflections(MyMember, EYOUNG * MySection.Izz)
                                    End If

                                    ' Peak and running-maximum selection as in the first pass,
                                    ' written into W_SommeR and W_SommeR_ZZ with their own
                                    ' positions and indices.
                                    If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                        If Math.Abs(CDefl.Wmax) >= Math.Abs(CDefl.Wmin) Then
                                            W_SommeR(I) = Math.Abs(CDefl.Wmax)
                                            W_Max_R_x_Combi(I) = CDefl.xWmax
                                        Else
                                            W_SommeR(I) = Math.Abs(CDefl.Wmin)
                                            W_Max_R_x_Combi(I) = CDefl.xWmin
                                        End If
                                        If W_SommeR(I) >= W_MaxAbsoluR Then
                                            W_MaxAbsoluR = W_SommeR(I)
                                            W_Max_R_x = W_Max_R_x_Combi(I)
                                            lc_Max_R = I
                                        End If

                                        If MyMember.BendingAxis = Enum_BendingAxis.BiAxial Then
                                            If Math.Abs(CDefl.Wmax_zz) >= Math.Abs(CDefl.Wmin_zz) Then
                                                W_SommeR_ZZ(I) = Math.Abs(CDefl.Wmax_zz)
                                                W_Max_R_zz_x_Combi(I) = CDefl.xWmax_zz
                                            Else
                                                W_SommeR_ZZ(I) = Math.Abs(CDefl.Wmin_zz)
                                                W_Max_R_zz_x_Combi(I) = CDefl.xWmin_zz
                                            End If
                                            If W_SommeR_ZZ(I) >= W_MaxAbsoluR_zz Then
                                                W_MaxAbsoluR_zz = W_SommeR_ZZ(I)
                                                W_Max_R_zz_x = W_Max_R_zz_x_Combi(I)
                                                lc_Max_R_zz = I
                                            End If
                                        End If

                                    Else
                                        ' For zz bending the w3 result is kept in the ZZ arrays,
                                        ' matching where the first pass stored w_max.
                                        If Math.Abs(CDefl.Wmax) >= Math.Abs(CDefl.Wmin) Then
                                            W_SommeR_ZZ(I) = Math.Abs(CDefl.Wmax)
                                            W_Max_R_zz_x_Combi(I) = CDefl.xWmax
                                        Else
                                            W_SommeR_ZZ(I) = Math.Abs(CDefl.Wmin)
                                            W_Max_R_zz_x_Combi(I) = CDefl.xWmin
                                        End If
                                        If W_SommeR_ZZ(I) >= W_MaxAbsoluR_zz Then
                                            W_MaxAbsoluR_zz = W_SommeR_ZZ(I)
                                            W_Max_R_zz_x = W_Max_R_zz_x_Combi(I)
                                            lc_Max_R_zz = I
                                        End If
                                    End If
                                End If
                            Next

                            ' Reset before the deflection verdict. The final lines of this block
                            ' AND each limit into it, so any exceeded limit makes it false.
                            IsSatisfied = True
                            'S'il y a au moins 1 combinaison ELS vérifiée
                            If NbCombELS_Flèche > 0 Then
                                ' Report text only; the verdict computed further down does not
                                ' depend on this branch.
                                If NiveauNDC <> Enum_NiveauDetailNDC.None Then
                                    AddTitre(2, Bloc("DEFLECTIONS"))
                                    'GENERATION DES LIGNES POUR LE RECAPITULATIF NDC
                                    '===============================================
                                    LinesA3CR.Add("SLS VERIFICATIONS")
                                    ' LinesA3CR collects plain-text summary lines alongside the
                                    ' formatted report lines written by AddLigneNDC.
                                    LinesA3CR.Add(" DEFLECTIONS")
                                    'Ajout du titre du tableau au récapitulatif NDC
                                    '====================================================
                                    AddLigneNDC("\TW2\G" & Bloc("MAXIMALDEFLECTION") & "\g :")
                                    'Ajout de la véritable valeur de la flèche maximale
                                    '========================================================
                                    If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                        ' Printed in mm by multiplying by 1000 with one decimal,
                                        ' so a stored 0.0185 reads "18.5 mm". The position and the
                                        ' combination name come from the same combination, lc_Max.
                                        AddLigneNDC("\T40w\-z,max\= = " & Format(W_MaxAbsolu * 1000, "0.0") & " mm " & Bloc("AT") & " x = " & GetStringInUnit(W_Max_x, Enum_TypeOfVariable.Length, True) & _
                                        " (" & Bloc("COMBINATION") & " " & MyMember.CombinaisonsELS(lc_Max).Name & ")")
                                        ' Summary variant: the position is printed as a bare
                                        ' number followed by " m", and only the combination name
                                        ' is given.
                                        LinesA3CR.Add("  WZMAX              = " & Format(W_MaxAbsolu * 1000, "0.0") & " mm (x = " & GetStringInUnit(W_Max_x, Enum_TypeOfVariable.None, False) & " m, " & _
                                            MyMember.CombinaisonsELS(lc_Max).Name & ")")

                                        ' The w3 line reports the maximum from the pass without G,
                                        ' with its own position and combination lc_Max_R.
                                        AddLigneNDC("\T40w\-z,3,max\= = " & Format(W_MaxAbsoluR * 1000, "0.0") & " mm " & Bloc("AT") & " x = " & GetStringInUnit(W_Max_R_x, Enum_TypeOfVariable.Length, True) & _
                                       " (" & Bloc("COMBINATION") & " " & MyMember.CombinaisonsELS(lc_Max_R).Name & ")")
                                        LinesA3CR.Add("  WZ3MAX             = " & Format(W_MaxAbsoluR * 1000, "0.0") & " mm (x = " & GetStringInUnit(W_Max_R_x, Enum_TypeOfVariable.None, False) & " m, " & _
                                           MyMember.CombinaisonsELS(lc_Max_R).Name & ")")
                                    End If

                                    ' The test <> yy selects zz and BiAxial members, so BiAxial
                                    ' members get both the z block above and this y block.
                                    If MyMember.BendingAxis <> Enum_BendingAxis.yy Then
                                        AddLigneNDC("\T40w\-y,max\= = " & Format(W_MaxAbsolu_zz * 1000, "0.0") & " mm " & Bloc("AT") & " x = " & GetStringInUnit(W_Max_zz_x, Enum_TypeOfVariable.Length, True) & _
                                       " (" & Bloc("COMBINATION") & " " & MyMember.CombinaisonsELS(lc_Max_zz).Name & ")")
                                        LinesA3CR.Add("  WYMAX              = " & Format(W_MaxAbsolu_zz * 1000, "0.0") & " mm (x = " & GetStringInUnit(W_Max_zz_x, Enum_TypeOfVariable.None, False) & " m, " & _
                                           MyMember.CombinaisonsELS(lc_Max_zz).Name & ")")

                                        AddLigneNDC("\T40w\-y,3,max\= = " & Format(W_MaxAbsoluR_zz * 1000, "0.0") & " mm " & Bloc("AT") & " x = " & GetStringInUnit(W_Max_R_zz_x, Enum_TypeOfVariable.Length, True) & _
                                        " (" & Bloc("COMBINATION") & " " & MyMember.CombinaisonsELS(lc_Max_R_zz).Name & ")")
                                        LinesA3CR.Add("  WY3MAX             = " & Format(W_MaxAbsoluR_zz * 1000, "0.0") & " mm (x = " & GetStringInUnit(W_Max_R_zz_x, Enum_TypeOfVariable.None, False) & " m, " & _
                                            MyMember.CombinaisonsELS(lc_Max_R_zz).Name & ")")
                                    End If

                                    ' Blank line, then the verification heading, before the
                                    ' comparison lines against the span limits.
                                    SauteLigne()
                                    AddLigneNDC("\TW2\G" & Bloc("VERIFICATION") & "\g :")
                                    If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                        ' The limit is Length / WmaxLim. For Length 6 and WmaxLim
                                        ' 300 it is 0.02, printed "20.0 mm". Within 0.0001 of the
                                        ' limit the line shows "=" and SATISFIED; below it, "<";
                                        ' otherwise ">" and NOSATISFIED.
                                        If Math.Abs(W_MaxAbsolu - MyMember.Length / MyMember.ECFactors.WmaxLim) <= 0.0001 Then
                                            AddLigneNDC("\T40w\-z,max\= = " & Format(W_MaxAbsolu * 1000, "0.0") & " mm" & " = L/" & Format(MyMember.ECFactors.WmaxLim, "0") & " = " & _
                                                Format(MyMember.Length / MyMember.ECFactors.WmaxLim * 1000, "0.0") & " mm => \I" & Bloc("SATISFIED") & "\i")
                                        ElseIf W_MaxAbsolu < MyMember.Length / MyMember.ECFactors.WmaxLim Then
                                            AddLigneNDC("\T40w\-z,max\= = " & Format(W_MaxAbsolu * 1000, "0.0") & " mm" & " < L/" & Format(MyMember.ECFactors.WmaxLim, "0") & " = " & _
                                                Format(MyMember.Length / MyMember.ECFactors.WmaxLim * 1000, "0.0") & " mm => \I" & Bloc("SATISFIED") & "\i")
                                        Else
                                            AddLigneNDC("\T40w\-z,max\= = " & Format(W_MaxAbsolu * 1000, "0.0") & " mm" & " > L/" & Format(MyMember.ECFactors.WmaxLim, "0") & " = " & _
                                                Format(MyMember.Length / MyMember.ECFactors.WmaxLim * 1000, "0.0") & " mm => \I" & Bloc("NOSATISFIED") & "\i")
                                        End If

                                        ' Same three-way comparison for w3 against Length / W3Lim.
                                        ' For Length 6 and W3Lim 350 the printed limit is 17.1 mm.
                                        If Math.Abs(W_MaxAbsoluR - MyMember.Length / MyMember.ECFactors.W3Lim) <= 0.0001 Then
                                            AddLigneNDC("\T40w\-z,3,max\= = " & Format(W_MaxAbsoluR * 1000, "0.0") & " mm" & " = L/" & Format(MyMember.ECFactors.W3Lim, "0") & " = " & _
                                                Format(MyMember.Length / MyMember.ECFactors.W3Lim * 1000, "0.0") & " mm => \I" & Bloc("SATISFIED") & "\i")
                                        ElseIf W_MaxAbsoluR < MyMember.Length / MyMember.ECFactors.W3Lim Then
                                            AddLigneNDC("\T40w\-z,3,max\= = " & Format(W_MaxAbsoluR * 1000, "0.0") & " mm" & " < L/" & Format(MyMember.ECFactors.W3Lim, "0") & " = " & _
                                                Format(MyMember.Length / MyMember.ECFactors.W3Lim * 1000, "0.0") & " mm => \I" & Bloc("SATISFIED") & "\i")
                                        Else
                                            AddLigneNDC("\T40w\-z,3,max\= = " & Format(W_MaxAbsoluR * 1000, "0.0") & " mm" & " > L/" & Format(MyMember.ECFactors.W3Lim, "0") & " = " & _
                                                Format(MyMember.Length / MyMember.ECFactors.W3Lim * 1000, "0.0") & " mm => \I" & Bloc("NOSATISFIED") & "\i")
                                        End If
                                    End If

                                    If MyMember.BendingAxis <> Enum_BendingAxis.yy Then
                                        ' The y-direction maxima are compared against the same
                                        ' WmaxLim and W3Lim ratios as the z direction; there are
                                        ' no separate limits per axis.
                                        If Math.Abs(W_MaxAbsolu_zz - MyMember.Length / MyMember.ECFactors.WmaxLim) <= 0.0001 Then
                                            AddLigneNDC("\T40w\-y,max\= = " & Format(W_MaxAbsolu_zz * 1000, "0.0") & " mm" & " = L/" & Format(MyMember.ECFactors.WmaxLim, "0") & " = " & _
                                                Format(MyMember.Length / MyMember.ECFactors.WmaxLim * 1000, "0.0") & " mm => \I" & Bloc("SATISFIED") & "\i")
                                        ElseIf W_MaxAbsolu_zz < MyMember.Length / MyMember.ECFactors.WmaxLim Then
                                            AddLigneNDC("\T40w\-y,max\= = " & Format(W_MaxAbsolu_zz * 1000, "0.0") & " mm" & " < L/" & Format(MyMember.ECFactors.WmaxLim, "0") & " = " & _
                                                Format(MyMember.Length / MyMember.ECFactors.WmaxLim * 1000, "0.0") & " mm => \I" & Bloc("SATISFIED") & "\i")
                                        Else
                                            AddLigneNDC("\T40w\-y,max\= = " & Format(W_MaxAbsolu_zz * 1000, "0.0") & " mm > L/" & Format(MyMember.ECFactors.WmaxLim, "0") & " = " & _
                                                Format(MyMember.Length / MyMember.ECFactors.WmaxLim * 1000, "0.0") & " mm => \I" & Bloc("NOSATISFIED") & "\i")
                                        End If

                                        If Math.Abs(W_MaxAbsoluR_zz - MyMember.Length / MyMember.ECFactors.W3Lim) <= 0.0001 Then
                                            AddLigneNDC("\T40w\-y,3,max\= = " & Format(W_MaxAbsoluR_zz * 1000, "0.0") & " mm" & " = L/" & Format(MyMember.ECFactors.W3Lim, "0") & " = " & _
                                                Format(MyMember.Length / MyMember.ECFactors.W3Lim * 1000, "0.0") & " mm => \I" & Bloc("SATISFIED") & "\i")
                                        ElseIf W_MaxAbsoluR_zz < MyMember.Length / MyMember.ECFactors.W3Lim Then
                                            AddLigneNDC("\T40w\-y,3,max\= = " & Format(W_MaxAbsoluR_zz * 1000, "0.0") & " mm" & " < L/" & Format(MyMember.ECFactors.W3Lim, "0") & " = " & _
                                                Format(MyMember.Length / MyMember.ECFactors.W3Lim * 1000, "0.0") & " mm => \I" & Bloc("SATISFIED") & "\i")
                                        Else
                                            AddLigneNDC("\T40w\-y,3,max\= = " & Format(W_MaxAbsoluR_zz * 1000, "0.0") & " mm" & " > L/" & Format(MyMember.ECFactors.W3Lim, "0") & " = " & _
                                                Format(MyMember.Length / MyMember.ECFactors.W3Lim * 1000, "0.0") & " mm => \I" & Bloc("NOSATISFIED") & "\i")
                                        End If
                                    End If

                                End If


                                '****************************************************************************
                                '* CONTENU DU TABLEAU RECAPITULATIF DES FLECHES POUR TOUTES LES COMBINAISONS
                                '****************************************************************************
                                If NiveauNDC = Enum_NiveauDetailNDC.Intermediaire OrElse NiveauNDC = Enum_NiveauDetailNDC.Detaillee OrElse (NiveauNDC = Enum_NiveauDetailNDC.Perso AndAlso MyMember.NDCperso.lSLS_Displacements) Then

                                    ' The table is drawn only when more than one combination was
                                    ' evaluated. With a single one, the lines above already give
                                    ' all its values.
                                    If NbCombELS_Flèche > 1 Then
                                        'Récapitulatif de la flèche pour toutes les combinaisons ELS de charges
                                        SauteLigne()

                                        ' Column widths: name, combination formula, then three
                                        ' columns each for w_max and w3_max (value, position, pass
                                        ' flag). They add up to 88.
                                        Dim Largeur(7) As Integer, LgTot As Integer = 0

                                        Largeur(0) = 15
                                        Largeur(1) = 25
                                        Largeur(2) = 8
                                        Largeur(3) = 8
                                        Largeur(4) = 8
                                        Largeur(5) = 8
                                        Largeur(6) = 8
                                        Largeur(7) = 8

                                        ' LgTot is used only to centre the table on the page.
                                        For I = 0 To Largeur.GetUpperBound(0)
                                            LgTot += Largeur(I)
                                        Next

                                        If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                            ' Starts a new page when the header rows would not fit
                                            ' under 52 lines. For example, at nbLignes 49 the sum
                                            ' 49 + 4 = 53 forces a break first.
                                            If nbLignes + 4 > MAXLIGNEPPAG Then SautePage()

                                            ' The indent centres 88 columns in 100: 50 - CInt(44)
                                            ' = 6, written as "\TABLEAU 06".
                                            AddLigneNDC("\TABLEAU " & Format(50 - CInt(LgTot / 2), "00"))

                                            'Mise à jour du surlignage de l'entête
                                            '===========================================
                                            InitialiseLigne(4, HLIGNEENTETE)
                                            ' First header row of four cells: name, combination,
                                            ' and two grouped headers each spanning three columns
                                            ' (8 + 8 + 8 = 24).
                                            AddCelluleFond(Largeur(0), 7, PositionTexteInCell.Centre, Bloc("NAME"))
                                            AddCelluleFond(Largeur(1), 7, PositionTexteInCell.Centre, Bloc("COMBINATION"))
                                            AddCelluleFond(Largeur(2) + Largeur(3) + Largeur(4), 15, PositionTexteInCell.Centre, "w\-z,max\= (mm)")
                                            AddCelluleFond(Largeur(5) + Largeur(6) + Largeur(7), 15, PositionTexteInCell.Centre, "w\-z,3,max\= (mm)")

                                            ' Second header row of eight cells: two blanks under
                                            ' name and combination, then the sub-headers. The pass
                                            ' columns show the limit as "<= L/" followed by the
                                            ' ratio.
                                            InitialiseLigne(8, HLIGNEENTETE)

                                            AddCelluleFond(Largeur(0), 13, PositionTexteInCell.Centre, "")
                                            AddCelluleFond(Largeur(1), 13, PositionTexteInCell.Centre, "")
                                            AddCelluleFond(Largeur(2), 15, PositionTexteInCell.Centre, "w\-z,max\=")
                                            AddCelluleFond(Largeur(3), 15, PositionTexteInCell.Centre, "x (" & tabLengthUnits(indLengthUnit) & ")")
                                            AddCelluleFond(Largeur(4), 15, PositionTexteInCell.Centre, "<= L/" & MyMember.ECFactors.WmaxLim)
                                            AddCelluleFond(Largeur(5), 15, PositionTexteInCell.Centre, "w\-z,3,max\=")
                                            AddCelluleFond(Largeur(6), 15, PositionTexteInCell.Centre, "x (" & tabLengthUnits(indLengthUnit) & ")")
                                            AddCelluleFond(Largeur(7), 15, PositionTexteInCell.Centre, "<= L/" & MyMember.ECFactors.W3Lim)

                                            'Mise à jour du surlignage des lignes de valeurs
                                            '=====================================================
                                            Dim nbLignesEcrites As Integer = 0
                                            For I = 0 To MyMember.CombinaisonsELS.Count - 1
                                                ' Same filter as the search loop, so the rows match
                                                ' exactly the combinations whose slots were filled.
                                                If MyMember.CombinaisonsELS(I).IsChecked AndAlso Not MyMember.CombinaisonsELS(I).CheckIfNoForces Then
                                                    InitialiseLigne(8, HLIGNE)
                                                    nbLignesEcrites += 1
                                                    AddCellule(Largeur(0), 15, PositionTexteInCell.Centre, MyMember.CombinaisonsELS(I).Name)

                                                    ' Builds the combination formula text. G appears
                                                    ' only with a positive coefficient, prefixed by the
                                                    ' factor unless it is 1: 1.35 gives "1.35G", while 1
                                                    ' gives "G".
                                                    Dim Co As String = String.Empty
                                                    Dim Coefficient As Double = coefELS(MyMember, MyMember.CombinaisonsELS(I), Enum_TypeOfAction.G)
                                                    If Coefficient > 0 Then
                                                        If Coefficient <> 1 Then Co += Format(Coefficient, "0.00")
                                                        Co += ("G")
                                                    End If

                                                    ' Variable actions are added only when there is more
                                                    ' than one coefficient. BasicLiveLoad comes first,
                                                    ' then the others from index 1 upward, skipping
                                                    ' BasicLiveLoad so it is not written twice.
                                                    If MyMember.CombinaisonsELS(I).Coefficients.GetUpperBound(0) > 0 Then
                                                        Coefficient = coefELS(MyMember, MyMember.CombinaisonsELS(I), MyMember.CombinaisonsELS(I).BasicLiveLoad)
                                                        ' Coefficients within 0.00001 of zero are left out,
                                                        ' and each term after the first is joined with "+".
                                                        ' For example, G at 1 and a basic live load noted Q
                                                        ' at 0.5 give "G+0.50Q".
                                                        If Math.Abs(Coefficient) > 0.00001 Then
                                                            If Co <> String.Empty Then Co += "+"
                                                            If Coefficient <> 1 Then Co += Format(Coefficient, "0.00")
                                                            Co += (MyMember.LoadCases(MyMember.CombinaisonsELS(I).BasicLiveLoad).Notation)
                                                        End If

                                                        ' Index 0 is never visited by this loop; only G,
                                                        ' handled above, and indices 1 upward enter the
                                                        ' text.
                                                        For J = 1 To MyMember.CombinaisonsELS(I).Coefficients.GetUpperBound(0)
                                                            Coefficient = coefELS(MyMember, MyMember.CombinaisonsELS(I), J)
                                                            If J <> MyMember.CombinaisonsELS(I).BasicLiveLoad AndAlso Math.Abs(Coefficient) > 0.00001 Then
                                                                If Co <> String.Empty Then Co += "+"
                                                                If Coefficient <> 1 Then Co += Format(Coefficient, "0.00")
                                                                Co += (MyMember.LoadCases(J).Notation)
                                                            End If
                                                        Next
                                                    End If
                                                    AddCellule(Largeur(1), 15, PositionTexteInCell.Gauche, Co)

                                                    ' The value and position come from the stored
                                                    ' per-combination arrays, so this table needs no
                                                    ' recomputation.
                                                    AddCellule(Largeur(2), 15, PositionTexteInCell.Centre, Format(W_SommeComb(I) * 1000, "0.0"))

                                                    AddCellule(Largeur(3), 15, PositionTexteInCell.Centre, GetStringInUnit(W_Max_x_Combi(I), Enum_TypeOfVariable.Length, False))

                                                    ' The row flag uses <= on the raw values without the
                                                    ' 0.0001 tolerance used in the verification lines.
                                                    If W_SommeComb(I) <= MyMember.Length / MyMember.ECFactors.WmaxLim Then
                                                        AddCellule(Largeur(4), 15, PositionTexteInCell.Centre, Bloc("YES"))
                                                    Else
                                                        AddCellule(Largeur(4), 15, PositionTexteInCell.Centre, Bloc("NO"))
                                                    End If

                                                    AddCellule(Largeur(5), 15, PositionTexteInCell.Centre, Format(W_SommeR(I) * 1000, "0.0"))

                                                    AddCellule(Largeur(6), 15, PositionTexteInCell.Centre, GetStringInUnit(W_Max_R_x_Combi(I), Enum_TypeOfVariable.Length, False))

                                                    If W_SommeR(I) <= MyMember.Length / MyMember.ECFactors.W3Lim Then
                                                        AddCellule(Largeur(7), 15, PositionTexteInCell.Centre, Bloc("YES"))
                                                    Else
                                                        AddCellule(Largeur(7), 15, PositionTexteInCell.Centre, Bloc("NO"))
                                                    End If

                                                    'Paginer si le nombre maximum de lignes est dépassé
                                                    '========================================================
                                                    If nbLignes > MAXLIGNEPPAG AndAlso nbLignesEcrites < NbCombELS_Flèche Then
                                                        ' Past 52 lines the table is closed, a page is
                                                        ' started and both header rows are repeated, so
                                                        ' every page of the table has its own headings.
                                                        FinTableau()
                                                        SautePage()

                                                        'Réafficher les entêtes de colonnes
                                                        AddLigneNDC("\TABLEAU " & Format(50 - CInt(LgTot / 2), "00"))

                                                        InitialiseLigne(4, HLIGNEENTETE)

                                                        AddCelluleFond(Largeur(0), 7, PositionTexteInCell.Centre, Bloc("NAME"))
                                                        AddCelluleFond(Largeur(1), 7, PositionTexteInCell.Centre, Bloc("COMBINATION"))
                                                        AddCelluleFond(Largeur(2) + Largeur(3) + Largeur(4), 15, PositionTexteInCell.Centre, "w\-z,max\= (mm)")
                                                        AddCelluleFond(Largeur(5) + Largeur(6) + Largeur(7), 15, PositionTexteInCell.Centre, "w\-z,3,max\= (mm)")

                                                        InitialiseLigne(8, HLIGNEENTETE)

                                                        AddCelluleFond(Largeur(0), 13, PositionTexteInCell.Centre, "")
                                                        AddCelluleFond(Largeur(1), 13, PositionTexteInCell.Centre, "")
                                                        AddCelluleFond(Largeur(2), 15, PositionTexteInCell.Centre, "w\-z,max\=")
                                                        AddCelluleFond(Largeur(3), 15, PositionTexteInCell.Centre, "x (" & tabLengthUnits(indLengthUnit) & ")")
                                                        AddCelluleFond(Largeur(4), 15, PositionTexteInCell.Centre, "<= L/" & MyMember.ECFactors.WmaxLim)
                                                        AddCelluleFond(Largeur(5), 15, PositionTexteInCell.Centre, "w\-z,3,max\=")
                                                        AddCelluleFond(Largeur(6), 15, PositionTexteInCell.Centre, "x (" & tabLengthUnits(indLengthUnit) & ")")
                                                        AddCelluleFond(Largeur(7), 15, PositionTexteInCell.Centre, "<= L/" & MyMember.ECFactors.W3Lim)

                                                    End If

                                                End If
                                            Next

                                            ' Closes the z table before the y table, if any, opens
                                            ' its own.
                                            FinTableau()

                                        End If

                                        ' The y table repeats the same layout with the ZZ arrays
                                        ' and w_y headers. It is printed for zz and BiAxial
                                        ' members.
                                        If MyMember.BendingAxis <> Enum_BendingAxis.yy Then
                                            ' Same page-fit test as for the z table, so the two
                                            ' tables may land on different pages.
                                            If nbLignes + 4 > MAXLIGNEPPAG Then SautePage()

                                            AddLigneNDC("\TABLEAU " & Format(50 - CInt(LgTot / 2), "00"))

                                            'Mise à jour du surlignage de l'entête
                                            '===========================================
                                            InitialiseLigne(4, HLIGNEENTETE)

                                            AddCelluleFond(Largeur(0), 7, PositionTexteInCell.Centre, Bloc("NAME"))
                                            AddCelluleFond(Largeur(1), 7, PositionTexteInCell.Centre, Bloc("COMBINATION"))
                                            AddCelluleFond(Largeur(2) + Largeur(3) + Largeur(4), 15, PositionTexteInCell.Centre, "w\-y,max\= (mm)")
                                            AddCelluleFond(Largeur(5) + Largeur(6) + Largeur(7), 15, PositionTexteInCell.Centre, "w\-y,3,max\= (mm)")


                                            InitialiseLigne(8, HLIGNEENTETE)

                                            AddCelluleFond(Largeur(0), 13, PositionTexteInCell.Centre, "")
                                            AddCelluleFond(Largeur(1), 13, PositionTexteInCell.Centre, "")
                                            AddCelluleFond(Largeur(2), 15, PositionTexteInCell.Centre, "w\-y,max\=")
                                            AddCelluleFond(Largeur(3), 15, PositionTexteInCell.Centre, "x (" & tabLengthUnits(indLengthUnit) & ")")
                                            AddCelluleFond(Largeur(4), 15, PositionTexteInCell.Centre, "<= L/" & MyMember.ECFactors.WmaxLim)
                                            AddCelluleFond(Largeur(5), 15, PositionTexteInCell.Centre, "w\-y,3,max\=")
                                            AddCelluleFond(Largeur(6), 15, PositionTexteInCell.Centre, "x (" & tabLengthUnits(indLengthUnit) & ")")
                                            AddCelluleFond(Largeur(7), 15, PositionTexteInCell.Centre, "<= L/" & MyMember.ECFactors.W3Lim)

                                            'Mise à jour du surlignage des lignes de valeurs
                                            '=====================================================
                                            Dim nbLignesEcrites As Integer = 0
                                            For I = 0 To MyMember.CombinaisonsELS.Count - 1
                                                ' Rows are filtered and the combination text is
                                                ' built as in the z table; only the value arrays
                                                ' differ.
                                                If MyMember.CombinaisonsELS(I).IsChecked AndAlso Not MyMember.CombinaisonsELS(I).CheckIfNoForces Then

                                                    InitialiseLigne(8, HLIGNE)
                                                    nbLignesEcrites += 1
                                                    AddCellule(Largeur(0), 15, PositionTexteInCell.Centre, MyMember.CombinaisonsELS(I).Name)

                                                    Dim Co As String = String.Empty
                                                    Dim Coefficient As Double = coefELS(MyMember, MyMember.CombinaisonsELS(I), Enum_TypeOfAction.G)
                                                    If Coefficient > 0 Then
                                                        If Coefficient <> 1 Then Co += Format(Coefficient, "0.00")
                                                        Co += ("G")
                                                    End If

                                                    If MyMember.CombinaisonsELS(I).Coefficients.GetUpperBound(0) > 0 Then
                                                        Coefficient = coefELS(MyMember, MyMember.CombinaisonsELS(I), MyMember.CombinaisonsELS(I).BasicLiveLoad)
                                                        If Math.Abs(Coefficient) > 0.00001 Then
                                                            If Co <> String.Empty Then Co += "+"
                                                            If Coefficient <> 1 Then Co += Format(Coefficient, "0.00")
                                                            Co += (MyMember.LoadCases(MyMember.CombinaisonsELS(I).BasicLiveLoad).Notation)
                                                        End If

                                                        For J = 1 To MyMember.CombinaisonsELS(I).Coefficients.GetUpperBound(0)
                                                            Coefficient = coefELS(MyMember, MyMember.CombinaisonsELS(I), J)
                                                            If J <> MyMember.CombinaisonsELS(I).BasicLiveLoad AndAlso Math.Abs(Coefficient) > 0.00001 Then
                                                                If Co <> String.Empty Then Co += "+"
                                                                If Coefficient <> 1 Then Co += Format(Coefficient, "0.00")
                                                                Co += (MyMember.LoadCases(J).Notation)
                                                            End If
                                                        Next
                                                    End If
                                                    AddCellule(Largeur(1), 15, PositionTexteInCell.Gauche, Co)

                                                    ' The y value and position come from the ZZ arrays
                                                    ' filled in the first pass.
                                                    AddCellule(Largeur(2), 15, PositionTexteInCell.Centre, Format(W_SommeCombZZ(I) * 1000, "0.0"))

                                                    AddCellule(Largeur(3), 15, PositionTexteInCell.Centre, GetStringInUnit(W_Max_zz_x_Combi(I), Enum_TypeOfVariable.Length, False))

                                                    ' The row flags for the y direction use the same
                                                    ' WmaxLim and W3Lim ratios, with <= and no
                                                    ' tolerance.
                                                    If W_SommeCombZZ(I) <= MyMember.Length / MyMember.ECFactors.WmaxLim Then
                                                        AddCellule(Largeur(4), 15, PositionTexteInCell.Centre, Bloc("YES"))
                                                    Else
                                                        AddCellule(Largeur(4), 15, PositionTexteInCell.Centre, Bloc("NO"))
                                                    End If

                                                    AddCellule(Largeur(5), 15, PositionTexteInCell.Centre, Format(W_SommeR_ZZ(I) * 1000, "0.0"))

                                                    AddCellule(Largeur(6), 15, PositionTexteInCell.Centre, GetStringInUnit(W_Max_R_zz_x_Combi(I), Enum_TypeOfVariable.Length, False))

                                                    If W_SommeR_ZZ(I) <= MyMember.Length / MyMember.ECFactors.W3Lim Then
                                                        AddCellule(Largeur(7), 15, PositionTexteInCell.Centre, Bloc("YES"))
                                                    Else
                                                        AddCellule(Largeur(7), 15, PositionTexteInCell.Centre, Bloc("NO"))
                                                    End If

                                                    'Paginer si le nombre maximum de lignes est dépassé
                                                    '========================================================
                                                    If nbLignes > MAXLIGNEPPAG AndAlso nbLignesEcrites < NbCombELS_Flèche Then
                                                        FinTableau()
                                                        SautePage()

                                                        'Réafficher les entêtes de colonnes
                                                        AddLigneNDC("\TABLEAU " & Format(50 - CInt(LgTot / 2), "00"))

                                                        InitialiseLigne(4, HLIGNEENTETE)

                                                        AddCelluleFond(Largeur(0), 7, PositionTexteInCell.Centre, Bloc("NAME"))
                                                        AddCelluleFond(Largeur(1), 7, PositionTexteInCell.Centre, Bloc("COMBINATION"))
                                                        AddCelluleFond(Largeur(2) + Largeur(3) + Largeur(4), 15, PositionTexteInCell.Centre, "w\-y,max\= (mm)")
                                                        AddCelluleFond(Largeur(5) + Largeur(6) + Largeur(7), 15, PositionTexteInCell.Centre, "w\-y,3,max\= (mm)")


                                                        InitialiseLigne(8, HLIGNEENTETE)

                                                        AddCelluleFond(Largeur(0), 13, PositionTexteInCell.Centre, "")
                                                        AddCelluleFond(Largeur(1), 13, PositionTexteInCell.Centre, "")
                                                        AddCelluleFond(Largeur(2), 15, PositionTexteInCell.Centre, "w\-y,max\=")
                                                        AddCelluleFond(Largeur(3), 15, PositionTexteInCell.Centre, "x (" & tabLengthUnits(indLengthUnit) & ")")
                                                        AddCelluleFond(Largeur(4), 15, PositionTexteInCell.Centre, "<= L/" & MyMember.ECFactors.WmaxLim)
                                                        AddCelluleFond(Largeur(5), 15, PositionTexteInCell.Centre, "w\-y,3,max\=")
                                                        AddCelluleFond(Largeur(6), 15, PositionTexteInCell.Centre, "x (" & tabLengthUnits(indLengthUnit) & ")")
                                                        AddCelluleFond(Largeur(7), 15, PositionTexteInCell.Centre, "<= L/" & MyMember.ECFactors.W3Lim)
                                                    End If

                                                End If
                                            Next
                                            ' Closes the y table; nothing else is written for
                                            ' deflections after this.
                                            FinTableau()
                                        End If
                                    End If
                                End If
                            End If

                            ' Final deflection verdict for yy and BiAxial members: both w_max and
                            ' w3 must be within their limits. It uses <= on raw values and does
                            ' not depend on whether the report was written.
                            If MyMember.BendingAxis <> Enum_BendingAxis.zz Then IsSatisfied = IsSatisfied AndAlso W_MaxAbsolu <= MyMember.Length / MyMember.ECFactors.WmaxLim AndAlso W_MaxAbsoluR <= MyMember.Length / MyMember.ECFactors.W3Lim
                            ' For zz and BiAxial members the y maxima must also pass. A BiAxial
                            ' member therefore needs all four values within their limits.
                            If MyMember.BendingAxis <> Enum_BendingAxis.yy Then IsSatisfied = IsSatisfied AndAlso W_MaxAbsolu_zz <= MyMember.Length / MyMember.ECFactors.WmaxLim AndAlso W_MaxAbsoluR_zz <= MyMember.Length / MyMember.ECFactors.W3Lim
                        End If
                    End If


                    'VERIFICATION DES VIBRATIONS
                    '---------------------------
                    If Not (MyMember.ECFactors.VibrationsCheck AndAlso MyMember.Orientation = Enum_Orientation.Horizontal) Then
                        'Pas de vérifications des vibrations à faire
                    Else

                        ' Custom-level gating for frequencies. When it is off, no frequency is
                        ' computed, FreqMin_LC stays 0 and the verdict below leaves IsSatisfied
                        ' unchanged.
                        If InformationMEMBER.NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lSLS_Frequencies Then
                            ' Sized by the number of load cases. Index 0 is used only when the
                            ' member has a single load case; indices 1 upward hold the
                            ' combinations with case 0.
                            ReDim W_Somme(MyMember.LoadCases.Count - 1)
                            ReDim FreqMin_Combi(MyMember.LoadCases.Count - 1)
                            ' KW2 is rebuilt for every combination, so its results are read within
                            ' the same iteration.
                            KW2 = Nothing

                            ' With several load cases, each case from index 1 is combined by
                            ' LoadsCombinationForVibrationsCheck. With a single case, that case is
                            ' used alone in the branch below.
                            If MyMember.LoadCases.Count > 1 Then
                                For I = 1 To MyMember.LoadCases.Count - 1

                                    KW2 = New cls_LoadCase(LoadsCombinationForVibrationsCheck(MyMember, I))

                                    ' Combinations without vertical force are skipped. Their slots
                                    ' stay 0 and show "-" in the summary table.
                                    If Not KW2.CheckIfNoVerticalForces Then
                                        ' The order matters. Sections come first, then internal
                                        ' forces, which give the VEd values read by the weighting
                                        ' loop, then deflections, which supply Wmax, Wmin and w
                                        ' per section.
                                        KW2.SectionsDefinition(MyMember)
                                        KW2.InternalForces(MyMember)

                                        ' Same stiffness choice as in the deflection check: Iyy
                                        ' unless the member is bent about zz, using the same 2.1E8
                                        ' constant.
                                        If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                            EIy = EYOUNG * MySection.Iyy
                                            KW2.Deflections(MyMember, EIy)
                                        Else
                                            EIy = EYOUNG * MySection.Izz
                                            KW2.Deflections(MyMember, EIy)
                                        End If

                                        ' Peak deflection magnitude regardless of sign; it feeds
                                        ' both the closed-form frequencies and the table.
                                        W_Somme(I) = Math.Max(Math.Abs(KW2.Wmax), Math.Abs(KW2.Wmin))


                                        'Ini pour les charges non modifiées par l'enveloppe habitation
                                        KW2.VEd(0, 0) = KW2.VEd(0, 1)
                                        ' The first section's left value is set equal to its right
                                        ' value, and the last section's right value to its left.
                                        ' The jump terms at both ends are therefore 0 in the loop
                                        ' below.
                                        KW2.VEd(KW2.xSections.Count - 1, 1) = KW2.VEd(KW2.xSections.Count - 1, 0)

                                        VarInit = 0
                                        VarFin = 0
                                        ' Each section's weight is the jump VEd(J,1) - VEd(J,0)
                                        ' plus half the change of VEd to each neighbour. VarInit
                                        ' sums weight times |w|, and VarFin sums weight times w
                                        ' squared.
                                        For J = 0 To KW2.xSections.Count - 1
                                            VarSection = (KW2.VEd(J, 1) - KW2.VEd(J, 0))

                                            ' The half-difference terms are added only where a
                                            ' neighbour exists, so the end sections get one term
                                            ' and interior sections two.
                                            If J > 0 Then VarSection = VarSection + (KW2.VEd(J, 0) - KW2.VEd(J - 1, 0)) / 2
                                            If J < KW2.xSections.Count - 1 Then VarSection = VarSection + (KW2.VEd(J + 1, 1) - KW2.VEd(J, 1)) / 2

                                            ' Example: with equal weights P and w = 0.01
                                            ' everywhere, VarInit / VarFin = (P × 0.01) / (P ×
                                            ' 0.0001) = 100.
                                            VarInit = VarInit + (VarSection * Math.Abs(KW2.w(J)))
                                            VarFin = VarFin + (VarSection * Math.Pow(KW2.w(J), 2))
                                        Next


                                        ' A frequency is computed only for a nonzero peak. At or
                                        ' below 0.00001 the slot stays 0, which keeps both the
                                        ' square roots and the VarFin division away from a
                                        ' near-zero deflection.
                                        If W_Somme(I) > 0.00001 Then
                                            ' MethodeFrequencePropre selects a closed form in the
                                            ' peak deflection for its particular cases. Otherwise
                                            ' the weighted sums give f = sqrt(GRAVITY × VarInit /
                                            ' VarFin) / (2π).
                                            Select Case MethodeFrequencePropre(MyMember, KW2)
                                                Case enu_FrequencePropre.CasParticulier1
                                                    ' Example: W_Somme = 0.01 gives a square root of
                                                    ' 0.1, and 1 / (1.781 × 0.1) ≈ 5.61 Hz. The other
                                                    ' cases differ only in the constant.
                                                    FreqMin_Combi(I) = 1 / (1.781 * Math.Sqrt(W_Somme(I)))
                                                Case enu_FrequencePropre.CasParticulier2
                                                    FreqMin_Combi(I) = 1 / (1.614 * Math.Sqrt(W_Somme(I)))
                                                Case enu_FrequencePropre.CasParticulier3, enu_FrequencePropre.CasParticulier4
                                                    FreqMin_Combi(I) = 1 / (2 * Math.Sqrt(W_Somme(I)))
                                                Case Else
                                                    FreqMin_Combi(I) = ((GRAVITY * VarInit / VarFin) ^ 0.5) / 2 / Math.PI
                                            End Select


                                            ' Keeps the lowest frequency and its load case index
                                            ' in lc_Max. The first frequency found is taken
                                            ' unconditionally; later combinations replace it only
                                            ' if strictly lower.
                                            If FreqMin_LC <= 0 OrElse FreqMin_Combi(I) < FreqMin_LC Then
                                                FreqMin_LC = FreqMin_Combi(I)
                                                lc_Max = I
                                            End If

                                        End If
                                    End If
                                Next

                            Else
                                'cas des neiges
                                KW2 = New cls_LoadCase(MyMember.LoadCases(0))
                                ' Single load case: the case itself is checked, with the same call
                                ' order as in the loop.
                                If Not KW2.CheckIfNoVerticalForces Then
                                    KW2.SectionsDefinition(MyMember)
                                    KW2.InternalForces(MyMember)

                                    If MyMember.BendingAxis <> Enum_BendingAxis.zz Then
                                        EIy = EYOUNG * MySection.Iyy
                                        KW2.Deflections(MyMember, EIy)
                                    Else
                                        EIy = EYOUNG * MySection.Izz
                                        KW2.Deflections(MyMember, EIy)
                                    End If
                                    W_Somme(0) = Math.Max(Math.Abs(KW2.Wmax), Math.Abs(KW2.Wmin))

                                    VarInit = 0
                                    VarFin = 0
                                    ' Same weighting as above, except that the end sections use
                                    ' their one-sided value VEd(0,1) or VEd(last,0) as the jump
                                    ' instead of having it zeroed.
                                    For J = 0 To KW2.xSections.Count - 1
                                        If J = 0 Then
                                            VarSection = KW2.VEd(J, 1)
                                        ElseIf J = KW2.xSections.Count - 1 Then
                                            VarSection = KW2.VEd(J, 0)
                                        Else
                                            VarSection = KW2.VEd(J, 1) - KW2.VEd(J, 0)
                                        End If
                                        If J > 0 Then VarSection = VarSection + (KW2.VEd(J, 0) - KW2.VEd(J - 1, 0)) / 2
                                        If J < KW2.xSections.Count - 1 Then VarSection = VarSection + (KW2.VEd(J + 1, 1) - KW2.VEd(J, 1)) / 2

                                        VarInit = VarInit + (VarSection * Math.Abs(KW2.w(J)))
                                        VarFin = VarFin + (VarSection * Math.Pow(KW2.w(J), 2))
                                    Next

                                    ' Same near-zero guard and frequency formulas as in the loop,
                                    ' writing into slot 0.
                                    If W_Somme(0) > 0.00001 Then
                                        Select Case MethodeFrequencePropre(MyMember, KW2)
                                            Case enu_FrequencePropre.CasParticulier1
                                                FreqMin_Combi(0) = 1 / (1.781 * Math.Sqrt(W_Somme(0)))
                                            Case enu_FrequencePropre.CasParticulier2
                                                FreqMin_Combi(0) = 1 / (1.614 * Math.Sqrt(W_Somme(0)))
                                            Case enu_FrequencePropre.CasParticulier3, enu_FrequencePropre.CasParticulier4
                                                FreqMin_Combi(0) = 1 / (2 * Math.Sqrt(W_Somme(0)))
                                            Case Else
                                                FreqMin_Combi(0) = ((GRAVITY * VarInit / VarFin) ^ 0.5) / 2 / Math.PI
                                        End Select

                                        FreqMin_LC = FreqMin_Combi(0)
                                        ' For a single load case the labels below name
                                        ' LoadCases(0) directly, so this lc_Max value is not read.
                                        lc_Max = 1
                                    End If
                                End If
                            End If


                            ' As for deflections, level None writes nothing, while the verdict at
                            ' the end still applies.
                            If NiveauNDC <> Enum_NiveauDetailNDC.None Then
                                AddTitre(2, Bloc("VIBRATIONS"))
                                LinesA3CR.Add(" VIBRATION")
                                ' At or below 0.00001 Hz no frequency was found, and the report
                                ' says NOVERIFICATION instead of a value.
                                If FreqMin_LC > 0.00001 Then
                                    AddLigneNDC("\TW2\G" & Bloc("MINIMALFREQUENCY") & "\g :")

                                    ' The label is the single case's notation, or case 0 plus
                                    ' LiveLoadsPercent/100 times the governing case. For example,
                                    ' 20 percent prints "0.2" directly before that case's
                                    ' notation.
                                    If MyMember.LoadCases.Count = 1 Then
                                        AddLigneNDC("\T40f\-min\= = " & Format(FreqMin_LC, "0.00") & " Hz (" & Bloc("LOADCASE") & " " & MyMember.LoadCases(0).Notation & ")")
                                        LinesA3CR.Add("  FMIN               = " & Format(FreqMin_LC, "0.00") & " Hz (LOAD CASE " & MyMember.LoadCases(0).Notation & ")")
                                    Else
                                        AddLigneNDC("\T40f\-min\= = " & Format(FreqMin_LC, "0.00") & " Hz (" & Bloc("COMBINATION") & " " & MyMember.LoadCases(0).Notation & "+" & MyMember.ECFactors.LiveLoadsPercent / 100 & MyMember.LoadCases(lc_Max).Notation & ")")
                                        LinesA3CR.Add("  FMIN               = " & Format(FreqMin_LC, "0.00") & " Hz (" & MyMember.LoadCases(0).Notation & "+" & MyMember.ECFactors.LiveLoadsPercent / 100 & MyMember.LoadCases(lc_Max).Notation & ")")
                                    End If


                                    SauteLigne()
                                    AddLigneNDC("\TW2\G" & Bloc("VERIFICATION") & "\g :")

                                    If FreqMin_LC > 0 Then
                                        ' Within 0.00001 Hz of FLim counts as equal and satisfied.
                                        ' Otherwise a higher frequency is satisfied and a lower
                                        ' one is not.
                                        If Math.Abs(FreqMin_LC - MyMember.ECFactors.FLim) <= 0.00001 Then
                                            AddLigneNDC("\T40f\-min\= = " & Format(FreqMin_LC, "0.00") & " Hz = " & MyMember.ECFactors.FLim & " Hz" & " => \I" & Bloc("SATISFIED") & "\i")
                                        ElseIf FreqMin_LC > MyMember.ECFactors.FLim Then
                                            AddLigneNDC("\T40f\-min\= = " & Format(FreqMin_LC, "0.00") & " Hz" & " > " & MyMember.ECFactors.FLim & " Hz => \I" & Bloc("SATISFIED") & "\i")

                                        Else
                                            AddLigneNDC("\T40f\-min\= = " & Format(FreqMin_LC, "0.00") & " Hz" & " < " & MyMember.ECFactors.FLim & " Hz => \I" & Bloc("NOSATISFIED") & "\i")
                                        End If
                                    End If

                                Else
                                    AddLigneNDC(TABW2 & Bloc("NOVERIFICATION"))
                                    LinesA3CR.Add("  NO VERIFICATION")
                                End If
                            End If

                            '*****************************************************************************
                            '* CONTENU DU TABLEAU RECAPITULATIF DES FREQUENCES POUR TOUTES LES COMBINAISONS
                            '*****************************************************************************
                            If NiveauNDC = Enum_NiveauDetailNDC.Intermediaire OrElse NiveauNDC = Enum_NiveauDetailNDC.Detaillee OrElse (NiveauNDC = Enum_NiveauDetailNDC.Perso AndAlso MyMember.NDCperso.lSLS_Frequencies) Then

                                ' The table is drawn only with more than two load cases, that is,
                                ' at least two combinations to compare.
                                If MyMember.LoadCases.Count > 2 Then
                                    'Récapitulatif de la flèche et de la fréquence propre pour toutes les combinaisons ELS vibratoire
                                    SauteLigne()

                                    ' Widths 20 + 15 + 15 + 15 = 65: combination, deflection,
                                    ' frequency and pass flag.
                                    Dim Largeur(3) As Integer, LgTot As Integer = 0

                                    Largeur(0) = 20
                                    Largeur(1) = 15
                                    Largeur(2) = 15
                                    Largeur(3) = 15

                                    For W As Integer = 0 To Largeur.GetUpperBound(0)
                                        LgTot += Largeur(W)
                                    Next
                                    ' BiAxial members get z-labelled headers, while yy and zz
                                    ' members share plain labels. Any other BendingAxis value
                                    ' draws no table.
                                    Select Case MyMember.BendingAxis
                                        Case Enum_BendingAxis.BiAxial
                                            ' The indent is 50 - CInt(32.5). CInt rounds half to
                                            ' even, giving 32, so the indent is 18, written here
                                            ' without zero padding.
                                            AddLigneNDC("\TABLEAU " & (50 - CInt(LgTot / 2)))

                                            'Mise à jour du surlignage de l'entête
                                            '===========================================
                                            InitialiseLigne(4, HLIGNEENTETE)
                                            AddCelluleFond(Largeur(0), 15, PositionTexteInCell.Centre, Bloc("COMBINATION"))
                                            AddCelluleFond(Largeur(1), 15, PositionTexteInCell.Centre, "w\-z,max\= (mm)")
                                            AddCelluleFond(Largeur(2), 15, PositionTexteInCell.Centre, "f\-z,min\= (Hz)")
                                            AddCelluleFond(Largeur(3), 15, PositionTexteInCell.Centre, "f\-z,min\= >= f\-lim\=")

                                            'Mise à jour du surlignage des lignes de valeurs
                                            '=====================================================
                                            For I = 1 To MyMember.LoadCases.Count - 1
                                                InitialiseLigne(4, HLIGNE)
                                                ' The row label is built like the heading label but
                                                ' with " + " spaced, for example "G + 0.2Q".
                                                Dim Combi As String = MyMember.LoadCases(0).Notation & " + " & MyMember.ECFactors.LiveLoadsPercent / 100 & MyMember.LoadCases(I).Notation
                                                AddCellule(Largeur(0), 15, PositionTexteInCell.Gauche, Combi)
                                                ' The deflection is printed in mm with two decimals
                                                ' here, against one decimal in the deflection
                                                ' tables.
                                                AddCellule(Largeur(1), 15, PositionTexteInCell.Centre, Format(W_Somme(I) * 1000, "0.00"))
                                                ' Rows without a computed frequency show "-" in both
                                                ' the frequency and the flag column.
                                                If W_Somme(I) > 0.00001 Then
                                                    AddCellule(Largeur(2), 15, PositionTexteInCell.Centre, Format(FreqMin_Combi(I), "0.00"))
                                                    ' The table flag uses >= on raw values, without the
                                                    ' 0.00001 tolerance of the verification line.
                                                    If FreqMin_Combi(I) >= MyMember.ECFactors.FLim Then
                                                        AddCellule(Largeur(3), 15, PositionTexteInCell.Centre, Bloc("YES"))
                                                    Else
                                                        AddCellule(Largeur(3), 15, PositionTexteInCell.Centre, Bloc("NO"))
                                                    End If
                                                Else
                                                    AddCellule(Largeur(2), 15, PositionTexteInCell.Centre, "-")
                                                    AddCellule(Largeur(3), 15, PositionTexteInCell.Centre, "-")
                                                End If
                                                ' A page break happens only when more rows follow,
                                                ' and only the single header row is repeated.
                                                If nbLignes > MAXLIGNEPPAG And I < MyMember.LoadCases.Count - 1 Then
                                                    FinTableau()
                                                    SautePage()
                                                    AddLigneNDC("\TABLEAU " & (50 - CInt(LgTot / 2)))

                                                    'Mise à jour du surlignage de l'entête
                                                    '===========================================
                                                    InitialiseLigne(4, HLIGNEENTETE)
                                                    AddCelluleFond(Largeur(0), 15, PositionTexteInCell.Centre, Bloc("COMBINATION"))
                                                    AddCelluleFond(Largeur(1), 15, PositionTexteInCell.Centre, "w\-z,max\= (mm)")
                                                    AddCelluleFond(Largeur(2), 15, PositionTexteInCell.Centre, "f\-z,min\= (Hz)")
                                                    AddCelluleFond(Largeur(3), 15, PositionTexteInCell.Centre, "f\-z,min\= >= f\-lim\=")

                                                End If
                                            Next

                                            FinTableau()

                                        ' The yy table has the same content with labels without
                                        ' the axis subscript.
                                        Case Enum_BendingAxis.yy
                                            AddLigneNDC("\TABLEAU " & (50 - CInt(LgTot / 2)))

                                            'Mise à jour du surlignage de l'entête
                                            '===========================================
                                            InitialiseLigne(4, HLIGNEENTETE)
                                            AddCelluleFond(Largeur(0), 15, PositionTexteInCell.Centre, Bloc("COMBINATION"))
                                            AddCelluleFond(Largeur(1), 15, PositionTexteInCell.Centre, "w\-max\= (mm)")
                                            AddCelluleFond(Largeur(2), 15, PositionTexteInCell.Centre, "f\-min\= (Hz)")
                                            AddCelluleFond(Largeur(3), 15, PositionTexteInCell.Centre, "f\-min\= >= f\-lim\=")

                                            'Mise à jour du surlignage des lignes de valeurs
                                            '=====================================================
                                            For I = 1 To MyMember.LoadCases.Count - 1
                                                InitialiseLigne(4, HLIGNE)
                                                Dim Combi As String = MyMember.LoadCases(0).Notation & " + " & MyMember.ECFactors.LiveLoadsPercent / 100 & MyMember.LoadCases(I).Notation
                                                AddCellule(Largeur(0), 15, PositionTexteInCell.Gauche, Combi)
                                                AddCellule(Largeur(1), 15, PositionTexteInCell.Centre, Format(W_Somme(I) * 1000, "0.00"))
                                                If W_Somme(I) > 0.00001 Then
                                                    AddCellule(Largeur(2), 15, PositionTexteInCell.Centre, Format(FreqMin_Combi(I), "0.00"))
                                                    If FreqMin_Combi(I) >= MyMember.ECFactors.FLim Then
                                                        AddCellule(Largeur(3), 15, PositionTexteInCell.Centre, Bloc("YES"))
                                                    Else
                                                        AddCellule(Largeur(3), 15, PositionTexteInCell.Centre, Bloc("NO"))
                                                    End If
                                                Else
                                                    AddCellule(Largeur(2), 15, PositionTexteInCell.Centre, "-")
                                                    AddCellule(Largeur(3), 15, PositionTexteInCell.Centre, "-")
                                                End If
                                                If nbLignes > MAXLIGNEPPAG And I < MyMember.LoadCases.Count - 1 Then
                                                    FinTableau()
                                                    SautePage()
                                                    AddLigneNDC("\TABLEAU " & (50 - CInt(LgTot / 2)))

                                                    'Mise à jour du surlignage de l'entête
                                                    '===========================================
                                                    InitialiseLigne(4, HLIGNEENTETE)
                                                    AddCelluleFond(Largeur(0), 15, PositionTexteInCell.Centre, Bloc("COMBINATION"))
                                                    AddCelluleFond(Largeur(1), 15, PositionTexteInCell.Centre, "w\-max\= (mm)")
                                                    AddCelluleFond(Largeur(2), 15, PositionTexteInCell.Centre, "f\-min\= (Hz)")
                                                    AddCelluleFond(Largeur(3), 15, PositionTexteInCell.Centre, "f\-min\= >= f\-lim\=")

                                                End If
                                            Next

                                            FinTableau()

                                        ' The zz table is identical to the yy one; the values
                                        ' already came from Izz in the computation above.
                                        Case Enum_BendingAxis.zz
                                            AddLigneNDC("\TABLEAU " & (50 - CInt(LgTot / 2)))

                                            'Mise à jour du surlignage de l'entête
                                            '===========================================
                                            InitialiseLigne(4, HLIGNEENTETE)
                                            AddCelluleFond(Largeur(0), 15, PositionTexteInCell.Centre, Bloc("COMBINATION"))
                                            AddCelluleFond(Largeur(1), 15, PositionTexteInCell.Centre, "w\-max\= (mm)")
                                            AddCelluleFond(Largeur(2), 15, PositionTexteInCell.Centre, "f\-min\= (Hz)")
                                            AddCelluleFond(Largeur(3), 15, PositionTexteInCell.Centre, "f\-min\= >= f\-lim\=")

                                            'Mise à jour du surlignage des lignes de valeurs
                                            '=====================================================
                                            For I = 1 To MyMember.LoadCases.Count - 1
                                                InitialiseLigne(4, HLIGNE)
                                                Dim Combi As String = MyMember.LoadCases(0).Notation & " + " & MyMember.ECFactors.LiveLoadsPercent / 100 & MyMember.LoadCases(I).Notation
                                                AddCellule(Largeur(0), 15, PositionTexteInCell.Gauche, Combi)
                                                AddCellule(Largeur(1), 15, PositionTexteInCell.Centre, Format(W_Somme(I) * 1000, "0.00"))
                                                If W_Somme(I) > 0.00001 Then
                                                    AddCellule(Largeur(2), 15, PositionTexteInCell.Centre, Format(FreqMin_Combi(I), "0.00"))
                                                    If FreqMin_Combi(I) >= MyMember.ECFactors.FLim Then
                                                        AddCellule(Largeur(3), 15, PositionTexteInCell.Centre, Bloc("YES"))
                                                    Else
                                                        AddCellule(Largeur(3), 15, PositionTexteInCell.Centre, Bloc("NO"))
                                                    End If
                                                Else
                                                    AddCellule(Largeur(2), 15, PositionTexteInCell.Centre, "-")
                                                    AddCellule(Largeur(3), 15, PositionTexteInCell.Centre, "-")
                                                End If
                                                If nbLignes > MAXLIGNEPPAG And I < MyMember.LoadCases.Count - 1 Then
                                                    FinTableau()
                                                    SautePage()
                                                    AddLigneNDC("\TABLEAU " & (50 - CInt(LgTot / 2)))

                                                    'Mise à jour du surlignage de l'entête
                                                    '===========================================
                                                    InitialiseLigne(4, HLIGNEENTETE)
                                                    AddCelluleFond(Largeur(0), 15, PositionTexteInCell.Centre, Bloc("COMBINATION"))
                                                    AddCelluleFond(Largeur(1), 15, PositionTexteInCell.Centre, "w\-max\= (mm)")
                                                    AddCelluleFond(Largeur(2), 15, PositionTexteInCell.Centre, "f\-min\= (Hz)")
                                                    AddCelluleFond(Largeur(3), 15, PositionTexteInCell.Centre, "f\-min\= >= f\-lim\=")

                                                End If
                                            Next

                                            FinTableau()
                                    End Select

                                End If
                            End If

                        End If

                        ' The vibration verdict applies only when a frequency was found. Otherwise
                        ' IsSatisfied keeps the deflection result unchanged.
                        If FreqMin_LC > 0.00001 Then
                            ' AND-ed with the deflection result, so the member passes only if both
                            ' the span limits and the frequency minimum hold.
                            IsSatisfied = IsSatisfied AndAlso FreqMin_LC >= MyMember.ECFactors.FLim
                        End If
                    End If

                End If
            End If
        End If
    End Sub
End Module
