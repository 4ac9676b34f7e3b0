Option Strict Off
Option Explicit On

Imports Elnevik_Analys2D_A3C

Partial Module Mod_Calculation
    'ANALYSE ULS
    '************
    Public Sub ULSChecking_CompositeSection(ByVal MyMember As cls_Member _
                                            , ByVal NiveauNDC As Enum_NiveauDetailNDC _
                                            , ByVal lTableA3C As Boolean _
                                            , ByRef GammaULS() As Double _
                                            , ByRef indCombULS() As Integer _
                                            , ByRef xSection() As Double _
                                            , ByRef ImperfectionULS() As Short _
                                            , ByRef IsSatisfied As Boolean _
                                            , ByRef lLimiteLambda As Boolean _
                                            , ByRef lGammaNVzVySatistifed As Boolean _
                                            , ByRef lVy As Boolean _
                                            , ByRef lVz As Boolean _
                                            , ByRef lMy As Boolean _
                                            , ByRef lMz As Boolean _
                                            , ByRef lConverge As Boolean _
                                            , ByRef lRotationExcessive As Boolean _
                                            )

        ' BetaY/BetaZ and the k1/k2 factors belong to the approximate second-order method. They
        ' are assigned per combination only when that method is selected. k1 then scales the
        ' governing end moment, and k2 scales the rest of the first-order moment and the
        ' imperfection moment.
        Dim BetaY As Double, BetaZ As Double
        ' The confinement coefficients come in two sets. The plain set is computed once per
        ' combination with zero moment and shear, and feeds the plastic and buckling axial
        ' resistances. The _x set is recomputed section by section with the local moment and
        ' shear, and only for CHS_I members, just before their resistant moment is formed.
        Dim coef_Asy As Double, coef_Acy As Double, coef_Asz As Double, coef_Acz As Double
        Dim coef_Asy_x As Double, coef_Acy_x As Double, coef_Asz_x As Double, coef_Acz_x As Double
        Dim k1y As Double, k2y As Double, k1z As Double, k2z As Double
        ' These flags mark the axis with the smaller second-order stiffness; when both stiffnesses
        ' are equal, both flags are true. Together with the non-zero moment flags they decide
        ' which axes go through the imperfection analysis, so a weak axis is checked even when no
        ' moment acts about it.
        Dim lBucklingYY As Boolean, lBucklingZZ As Boolean
        Dim MEndY As Double, MEndZ As Double
        ' NbyRd and NbzRd are buckling resistances: chi times the plastic resistance taken with
        ' GammaM1. NplyRd and NplzRd use GammaM0 and serve the section axial check. The Rk values
        ' carry no partial factor and only feed the slenderness.
        Dim NbyRd As Double, NbzRd As Double, NplyRd_M1 As Double, NplzRd_M1 As Double
        Dim NplyRd As Double, NplzRd As Double, NplyRk As Double, NplzRk As Double
        ' lULS_Calcul_done means at least one ticked combination carries forces, so the check and
        ' its report run at all. lULS_Details_loop means one of those is also selected, which the
        ' personal report level requires before it writes the verification heading.
        Dim lULS_Details_loop As Boolean, lULS_Calcul_done As Boolean
        Dim i As Integer, iCombi As Integer, iCol As Integer, icharge As Integer
        Dim alphaY As Double, alphaZ As Double
        Dim kappaY As Double, kappaZ As Double
        ' PCRy and PCRz hold the relative slenderness sqrt(Npl,Rk / Ncr), not a critical load.
        ' PhiY and PhiZ are the intermediate values of the buckling curve. PsiY and PsiZ are the
        ' signed ratios of the smaller to the larger end moment.
        Dim PCRy As Double, PCRz As Double, PhiY As Double, PhiZ As Double, PsiY As Double, PsiZ As Double
        Dim lCalcul As cls_LinesOfFile
        ' These two values are the bow imperfection amplitudes: e0,z for buckling about y and e0,y
        ' for buckling about z. They are added with both signs to the moments in the imperfection
        ' check.
        Dim MinElementDimension As Double, MaxElementDimension As Double
        ' EceffValue is the effective concrete modulus for the combination. The _eff stiffnesses
        ' use the factors 1.0 and 0.6 and serve buckling. The _effII stiffnesses use 0.9 and 0.5
        ' and serve the second-order moments.
        Dim EceffValue As Double, EIy_eff As Double, EIz_eff As Double, EIy_effII As Double, EIz_effII As Double
        Dim Fyk As Double
        ' These hold the per-section ratios of the imperfection check. Suffix p means +e0, m means
        ' −e0, and no suffix means no imperfection. The four MyMzN arrays pair one axis without
        ' imperfection with the other axis at +e0 or −e0.
        Dim GammabMyN(), GammabMyNp(), GammabMyNm() As Double
        Dim GammabMzN(), GammabMzNp(), GammabMzNm() As Double
        Dim GammabMyMzN_pey(), GammabMyMzN_mey(), GammabMyMzN_pez(), GammabMyMzN_mez() As Double
        Dim GammaBY As Double, GammaBZ As Double
        ' These hold the per-section first-order ratios of one combination. Each is preset to −1,
        ' so a check skipped for a section neither raises the running maximum nor fails the pass
        ' test.
        Dim ArrayGammaN(), ArrayGammaVz(), ArrayGammaVy(), ArrayGammaMyN(), ArrayGammaMzN(), ArrayGammaMyMzN() As Double
        ' MyN_ULS holds the eleven maxima of the combination being analysed, indexed like
        ' GammaULS. xSectionCombi holds the abscissa where each maximum occurred. Both are reset
        ' to −1 at the start of every combination.
        Dim MyN_ULS() As Double, xSectionCombi() As Double
        ' Records which imperfection sign governed. For each single axis, 0 is +e0 and 1 is −e0.
        ' For the biaxial interaction, 0 to 3 stand for +ey, −ey, +ez and −ez, in that order.
        Dim ImperfectionULS_Tempo() As Short
        ' lConvergeLoop1 reports whether the exact second-order runs of the combination converged.
        ' lGammaNVzVyCombi is true when the combination's axial maximum and both shear maxima are
        ' at most 1, which is the precondition of every bending-interaction and imperfection
        ' check.
        Dim lConvergeLoop1, lGammaNVzVyCombi, lBucklingPossible, lBucklingMNVDone As Boolean
        ' The non-zero flags become true as soon as one combination shows a non-zero moment or
        ' shear, and nothing inside the combination loop clears them. They therefore describe all
        ' combinations processed so far, not only the current one.
        Dim lMyNonZero, lMzNonZero, lRotationLoop, lVyNonZero, lVzNonZero As Boolean
        ' Buckled design moments and their matching resistances per section, kept in three
        ' variants for each axis: no imperfection, +e0 and −e0.
        Dim MEd_bY(), MEd_bYp(), MEd_bYm(), MyNVRd_b(), MyNVRd_bp(), MyNVRd_bm() As Double
        Dim MEd_bZ(), MEd_bZp(), MEd_bZm(), MzNVRd_b(), MzNVRd_bp(), MzNVRd_bm() As Double
        ' zANP and yANP are the plastic neutral-axis positions returned by the section routines
        ' together with the resistant moments. The report multiplies them by 1000 and labels them
        ' mm.
        Dim zANP(), yANP(), MyNVRd(), MzNVRd() As Double
        Dim zANP_b(), zANP_bp(), zANP_bm(), yANP_b(), yANP_bp(), yANP_bm() As Double
        ' Each shear array has two columns per section. In the approximate method, column 0 is
        ' filled only for sections after the first and column 1 only for sections before the last.
        ' The unused slots keep 0 from the ReDim, which cannot win the maximum taken over both
        ' columns.
        Dim VEd_bY(,), VEd_bYp(,), VEd_bYm(,), VEd_bZ(,), VEd_bZp(,), VEd_bZm(,) As Double
        Dim CalculationsVariables As cls_LoadCase
        ' Load cases for the exact second-order runs. Each axis gets three: one without
        ' imperfection and one each with +e0 and −e0. All six are built from the first-order load
        ' case of the combination.
        Dim LoadCase2nd_y, LoadCase2nd_yPlus, LoadCase2nd_yMinus As cls_LoadCase
        Dim LoadCase2nd_z, LoadCase2nd_zPlus, LoadCase2nd_zMinus As cls_LoadCase
        Dim MEdy As Double, MEdz As Double, VEdy As Double, VEdz As Double
        ' These keep the signed value of largest magnitude over the sections. Only whether each
        ' one is non-zero is used afterwards.
        Dim MEdyMax As Double, MEdzMax As Double, VEdyMax As Double, VEdzMax As Double
        ' indiceN is the index of the last section, so every per-section array has indiceN + 1
        ' slots. nbCombiVar is the upper bound of GammaULS and sizes the per-criterion arrays.
        Dim indiceN As Integer, indiceY As Integer, nbCombiVar As Integer, nbCombiChecked As Integer
        ' coef_Ely2nd and coef_Elz2nd are Euler critical loads, pi² EI / L², computed with the
        ' buckling stiffness. The _Ap2e versions use the second-order stiffness and drive the
        ' amplification factors of the approximate method.
        Dim coef_Ely2nd As Double, coef_Elz2nd As Double, coef_Ely2nd_Ap2eY As Double, coef_Elz2nd_Ap2eZ As Double
        Dim AxialForce As Double, xCurrent As Double, coef_temp As Double, NMax As Double
        Dim combination As String, message As String
        ' Shear resistances Av fy / sqrt(3). The AvyRd_My and AvzRd_Mz pair is divided by GammaM0
        ' and serves the section check and the rho columns of the tables. The vRd pair is divided
        ' by GammaM1 and is only printed in the buckling notations.
        Dim AvzRd_Mz As Double, AvyRd_My As Double, vRd_Mz As Double, vRd_My As Double
        Dim criterion As Enum_Criteres
        Dim nbColonnes As Integer, LargeurTotale As Integer
        ' Column widths of the four report tables. Each table is offset by 50 minus half its total
        ' width, which centres it on column 50.
        Dim colWidthsY(), colWidthsZ(), colWidthsB(), colWidthsI() As Integer

        ' The outcome starts as satisfied, converged and without excessive rotation. Every failing
        ' ratio, every slenderness above 2 and every non-converged second-order run can switch
        ' these off, and nothing below switches them back on.
        IsSatisfied = True
        lConverge = True
        lRotationExcessive = False

        ' GammaULS gets eleven slots, one per criterion, each preset to −1. A computed ratio
        ' replaces a slot only when it is larger, so a slot still at −1 at the end marks a
        ' criterion that no combination evaluated.
        ReDim GammaULS(10)                       'Initialisation
        For i = 0 To 10
            GammaULS(i) = -1
        Next i
        ' Both flags are decided by the pre-scan that follows, before any report text is written.
        lULS_Calcul_done = False
        lULS_Details_loop = False

        ' The pre-scan only decides whether anything needs checking. Combinations that are not
        ' ticked, or that carry no forces, are skipped here and again in the main loop. Leaving at
        ' the first selected one is enough, because the calculation flag is already set at that
        ' point.
        For iCombi = 0 To MyMember.CombinaisonsELU.Count - 1
            If MyMember.CombinaisonsELU(iCombi).IsChecked AndAlso Not MyMember.CombinaisonsELU(iCombi).CheckIfNoForces Then
                lULS_Calcul_done = True
                If MyMember.CombinaisonsELU(iCombi).IsSelected Then
                    lULS_Details_loop = True
                    Exit For
                End If
            End If
        Next iCombi

        ' When no ticked combination carries forces, nothing is computed or written. The ByRef
        ' outputs then keep only the resets made above, and the index and position arrays are not
        ' re-dimensioned.
        If lULS_Calcul_done Then
            With MyMember
                ' The labels fetched through Bloc in the rest of this routine come from the
                ' #NDCULS section of the language file. They are set up here, before the first
                ' Bloc call.
                lCalcul = New cls_LinesOfFile(GetLanguageNDCFileName(), "#NDCULS")
                lCalcul.CreationBloc(Bloc)

                ' Report levels work the same way throughout this routine. None writes nothing.
                ' Perso writes a part only when that part's own flag in NDCperso is on. Every
                ' other level writes it.
                If NiveauNDC <> Enum_NiveauDetailNDC.None Then
                    If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse .NDCperso.lULS Then
                        SautePage()
                        AddTitre(1, Bloc("ULTIMATE"))
                    End If
                End If

                ' lBucklingMNVDone becomes true once any combination reaches the imperfection
                ' interaction check; the synthesis relies on it.
                lBucklingMNVDone = False
                ' Facteurs d'imperfection
                alphaY = 0.34
                ' alphaY is 0.34 and alphaZ is 0.49, the imperfection factors of buckling curves b
                ' and c. CHS_I members use curve b about both axes. These are the same curves the
                ' notations print.
                If .ElementType = Enum_ElementTypes.CHS_I Then
                    alphaZ = 0.34
                Else
                    alphaZ = 0.49
                End If
                ' Chi starts at 1.0 and is only recomputed for a slenderness above 0.2, so stocky
                ' members keep the full plastic resistance.
                kappaY = 1.0
                kappaZ = 1.0

                ' GammaULS was just dimensioned to 10, so nbCombiVar is 10. The index, position
                ' and per-combination maxima arrays are sized to match the eleven criteria.
                nbCombiVar = GammaULS.GetUpperBound(0)
                ReDim indCombULS(nbCombiVar)
                ReDim xSection(nbCombiVar)
                ReDim MyN_ULS(nbCombiVar)
                ReDim xSectionCombi(nbCombiVar)
                ' One imperfection sign per check family: slot 0 for bending about y, slot 1 for
                ' bending about z, slot 2 for the biaxial interaction.
                ReDim ImperfectionULS_Tempo(2)
                ReDim ImperfectionULS(2)

                ' Per-combination arrays and load cases start empty. Each analysed combination
                ' re-dimensions or rebuilds them before use.
                ArrayGammaN = Nothing
                ArrayGammaVz = Nothing
                ArrayGammaVy = Nothing
                ArrayGammaMyN = Nothing
                ArrayGammaMzN = Nothing
                ArrayGammaMyMzN = Nothing
                GammaBY = -1.0
                GammaBZ = -1.0
                GammabMyN = Nothing
                GammabMzN = Nothing
                GammabMyNp = Nothing
                GammabMzNp = Nothing
                GammabMyNm = Nothing
                GammabMzNm = Nothing
                GammabMyMzN_pey = Nothing
                GammabMyMzN_mey = Nothing
                GammabMyMzN_pez = Nothing
                GammabMyMzN_mez = Nothing
                CalculationsVariables = Nothing
                LoadCase2nd_y = Nothing
                LoadCase2nd_yPlus = Nothing
                LoadCase2nd_yMinus = Nothing
                LoadCase2nd_z = Nothing
                LoadCase2nd_zPlus = Nothing
                LoadCase2nd_zMinus = Nothing
                ' Counts the combinations analysed in the main loop.
                nbCombiChecked = 0

                ' Imperfections de l'élément
                MinElementDimension = .Length / 200.0
                ' Bow imperfections: e0,z = L/200 for buckling about y, and e0,y = L/150 for
                ' buckling about z, tightened to L/200 for CHS_I. For L = 4 m this gives 0.020 m
                ' and 0.0267 m, or 0.020 m for both axes with CHS_I.
                MaxElementDimension = .Length / 150.0
                If .ElementType = Enum_ElementTypes.CHS_I Then
                    MaxElementDimension = .Length / 200.0
                End If

                ' Détermination des résistances des sections à l'effort tranchant
                Fyk = .CompositeSection.Section.LimiteFy
                ' Plastic shear resistance is Av fy / sqrt(3) / gamma. For Av·fy = 710 and GammaM0
                ' = 1.0 it is 710 / 1.732 = 410 in the same force unit. Avz depends on the Eta
                ' factor of ECFactors; Avy does not.
                AvzRd_Mz = .CompositeSection.Section.Avz(.ECFactors.Eta) * Fyk / Math.Sqrt(3.0) / .Gamma.GammaM0
                AvyRd_My = .CompositeSection.Section.Avy * Fyk / Math.Sqrt(3.0) / .Gamma.GammaM0
                vRd_Mz = .CompositeSection.Section.Avz(.ECFactors.Eta) * Fyk / Math.Sqrt(3.0) / .Gamma.GammaM1
                vRd_My = .CompositeSection.Section.Avy * Fyk / Math.Sqrt(3.0) / .Gamma.GammaM1

                ' The non-zero flags are reset once per call, not once per combination, which is
                ' why they accumulate over the combination loop.
                lMyNonZero = False
                lVzNonZero = False
                lMzNonZero = False
                lVyNonZero = False
                lRotationLoop = False

                ' Notations are written for every level except None and Synthese, and under Perso
                ' only with lULS_Notations. The flags tested inside (lLimiteLambda, lVy, lVz,
                ' lGammaNVzVySatistifed, lMy, lMz) still hold the values the caller passed in.
                ' This routine only recomputes them later, in the combination loop.
                If NiveauNDC <> Enum_NiveauDetailNDC.None AndAlso NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                    If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse .NDCperso.lULS_Notations Then
                        ' Ecriture de la section sur les notations des coefficients de la vérification
                        '*****************************************************************************
                        AddTitre(2, Bloc("NOTATIONS"))
                        ' With lLimiteLambda true, the full notation set is written: shear
                        ' resistances, the M-N-V terms, the buckling inputs, and the second-order
                        ' terms when a combination passed the section checks. Otherwise only the
                        ' creep coefficient and the effective stiffness are listed.
                        If lLimiteLambda Then
                            If lVy OrElse lVz Then
                                ' Indication de la résistance de la section à l'effort tranchant
                                '***************************************************************
                                AddTitre(3, Bloc("SHEAR"))
                                ' The shear resistances printed here are the GammaM0 values, the
                                ' same ones the section shear ratios divide by.
                                AddLigneNDC(TABW2 & Bloc("VPLRD") & " :")
                                AddLigneNDC("\T20- " & Bloc("ALONGYY") & " :\T60V\-pl,y,Rd\=\T68= " & GetStringInUnit(AvyRd_My, Enum_TypeOfVariable.Force, True))
                                AddLigneNDC("\T20- " & Bloc("ALONGZZ") & " :\T60V\-pl,z,Rd\=\T68= " & GetStringInUnit(AvzRd_Mz, Enum_TypeOfVariable.Force, True))
                                SauteLigne()
                            End If

                            If lGammaNVzVySatistifed Then
                                ' Written only when some combination passed the N and V checks and
                                ' a bending moment exists. It names the shear reduction rho, the
                                ' reduced yield strength (1 − rho) fy, the neutral axis, the
                                ' resistant moments and the criteria with the section's AlphaM.
                                If lMy OrElse lMz Then
                                    ' Indication des différents éléments pour calcul du moment de flexion en tenant compte du cisaillement
                                    AddTitre(3, Bloc("INTERACTIONMNV"))
                                    AddLigneNDC(TABW2 & Bloc("SHEARREDUCTION") & " :")
                                    AddLigneNDC("\T20- " & Bloc("YYAXIS") & " :\T60\Sr\s\-z\=")
                                    AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " :\T60\Sr\s\-y\=")
                                    SauteLigne()
                                    AddLigneNDC(TABW2 & Bloc("REDUCEDYIELD") & " :")
                                    AddLigneNDC("\T20- " & Bloc("YYAXIS") & " :\T60(1-\Sr\s\-z\=)f\-y\=")
                                    AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " :\T60(1-\Sr\s\-y\=)f\-y\=")
                                    SauteLigne()
                                    AddLigneNDC(TABW2 & Bloc("ANP") & " :")
                                    AddLigneNDC("\T20- " & Bloc("YYAXIS") & " :\T60z\-ANP\=")
                                    AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " :\T60y\-ANP\=")
                                    SauteLigne()
                                    AddLigneNDC(TABW2 & Bloc("PLASTICMOMENT") & " :")
                                    AddLigneNDC("\T20- " & Bloc("YYAXIS") & " :\T60M\-y,NV,Rd\=")
                                    AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " :\T60M\-z,NV,Rd\=")
                                    SauteLigne()
                                    AddLigneNDC(TABW2 & Bloc("CRITERION") & " :")
                                    AddLigneNDC("\T20- " & Bloc("YYAXIS") & " :\T60\SG\s\-My,N\= = M\-y,Ed\= / (\Sa\s\-M\=.M\-y,NV,Rd\=)")
                                    AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " :\T60\SG\s\-Mz,N\= = M\-z,Ed\= / (\Sa\s\-M\=.M\-z,NV,Rd\=)")
                                    AddLigneNDC("\T20- " & Bloc("INTERACTION") & " :\T60\SG\s\-Mz,My,N\= = M\-z,Ed\= / M\-z,NV,Rd\= + M\-y,Ed\= / M\-y,NV,Rd\=")
                                    AddLigneNDC("\T20- " & Bloc("WHERE") & " :\T60\Sa\s\-M\= = " & Format(.CompositeSection.Section.AlphaM, "0.0"))
                                    SauteLigne()
                                End If
                            End If

                            ' Indication des différents éléments pour calcul du flambement
                            AddTitre(3, Bloc("BUCKLING"))
                            ' Creep coefficient of the composite section, shown ahead of the
                            ' stiffness formulas that depend on it through the effective concrete
                            ' modulus.
                            AddLigneNDC(TABW2 & Bloc("CREEPCOEF") & " :\T60\Sf\s\-t\= = " & GetStringInUnit(.CompositeSection.phi0, Enum_TypeOfVariable.None))
                            SauteLigne()
                            AddLigneNDC(TABW2 & Bloc("EIEFF") & " :")
                            AddLigneNDC("\T20- " & Bloc("YYAXIS") & " :\T60(EI\-y\=)\-eff\= = E\-a\=I\-y,a\= + E\-s\=I\-y,s\= + K\-e\=E\-c,eff\=I\-y,c\=")
                            AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " :\T60(EI\-z\=)\-eff\= = E\-a\=I\-z,a\= + E\-s\=I\-z,s\= + K\-e\=E\-c,eff\=I\-z,c\=")
                            ' The Ke of 0.6 printed here is the same factor passed to EIyeff and
                            ' EIzeff for the buckling stiffness in the combination loop.
                            AddLigneNDC("\T20" & Bloc("WHERE") & " : K\-e\= = " & Format(0.6, "0.0") & " - " & Bloc("CORRECTIONFACTOR"))
                            SauteLigne()
                            AddLigneNDC(TABW2 & Bloc("CURVEBY") & " :\T60b")
                            ' The curve printed about z follows the same CHS_I test that set
                            ' alphaZ, so the text and the factor used cannot disagree.
                            If .ElementType = Enum_ElementTypes.CHS_I Then
                                AddLigneNDC(TABW2 & Bloc("CURVEBZ") & " :\T60b")
                            Else
                                AddLigneNDC(TABW2 & Bloc("CURVEBZ") & " :\T60c")
                            End If
                            SauteLigne()
                            AddLigneNDC(TABW2 & Bloc("IMPERFECTION") & " :")
                            AddLigneNDC("\T20- " & Bloc("YYAXIS") & " :\T60\Sa\s\-y\= = " & GetStringInUnit(alphaY, Enum_TypeOfVariable.None))
                            AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " :\T60\Sa\s\-z\= = " & GetStringInUnit(alphaZ, Enum_TypeOfVariable.None))
                            SauteLigne()
                            ' The second-order notations are useful only when some combination
                            ' passed the section checks, because the imperfection analysis is
                            ' skipped otherwise.
                            If lGammaNVzVySatistifed Then
                                AddTitre(3, Bloc("BUCKLINGMNV"))
                                ' vRd_My and vRd_Mz are divided by GammaM1, the factor used for
                                ' the resistances of the imperfection check.
                                AddLigneNDC(TABW2 & Bloc("VPLRD") & " " & Bloc("GAMMAM1") & " : \Sg\s\-M1\= :")
                                AddLigneNDC("\T20- " & Bloc("ALONGYY") & " :\T60V\-pl,b,y,Rd\=\T68= " & GetStringInUnit(vRd_My, Enum_TypeOfVariable.Force, True))
                                AddLigneNDC("\T20- " & Bloc("ALONGZZ") & " :\T60V\-pl,b,z,Rd\=\T68= " & GetStringInUnit(vRd_Mz, Enum_TypeOfVariable.Force, True))
                                SauteLigne()
                                AddLigneNDC(TABW2 & Bloc("EIEFF") & " :")
                                AddLigneNDC("\T20- " & Bloc("YYAXIS") & " :\T60(EI\-y\=)\-eff,II\= = K\-0\=(E\-a\=I\-y,a\= + E\-s\=I\-y,s\= + K\-e,II\=E\-c,eff\=I\-y,c\=)")
                                AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " :\T60(EI\-z\=)\-eff,II\= = K\-0\=(E\-a\=I\-z,a\= + E\-s\=I\-z,s\= + K\-e,II\=E\-c,eff\=I\-z,c\=)")
                                AddLigneNDC("\T20" & Bloc("WHERE") & " :\T60K\-e,II\= = " & Format(0.5, "0.0") & " - " & Bloc("CORRECTIONFACTOR"))
                                AddLigneNDC("\T60K\-0\= = " & Format(0.9, "0.0") & " - " & Bloc("CALIBRATION"))
                                SauteLigne()
                                AddLigneNDC(TABW2 & Bloc("IMPERFECTIONELEMENT") & " :")
                                ' The imperfection amplitudes are printed in cm after scaling by
                                ' kLengthUnits(1). The label text shows L/200 or L/150 using the
                                ' same CHS_I test that set the amplitudes.
                                AddLigneNDC("\T20- " & Bloc("FORBUCKLINGYY") & " :\T60e\-0,z\= = L/200 = " & Format(MinElementDimension * kLengthUnits(1), "0.0") & " cm")
                                If .ElementType = Enum_ElementTypes.CHS_I Then
                                    AddLigneNDC("\T20- " & Bloc("FORBUCKLINGZZ") & " :\T60e\-0,y\= = L/200 = " & Format(MaxElementDimension * kLengthUnits(1), "0.0") & " cm")
                                Else
                                    AddLigneNDC("\T20- " & Bloc("FORBUCKLINGZZ") & " :\T60e\-0,y\= = L/150 = " & Format(MaxElementDimension * kLengthUnits(1), "0.0") & " cm")
                                End If
                                SauteLigne()
                                AddLigneNDC(TABW2 & Bloc("AMPLIFIEDMOMENTPOS") & " (+e0) :")
                                ' With the exact method, the amplified moments come from the
                                ' iterative second-order runs and have no closed form, so only
                                ' their symbols are printed. The approximate method prints the
                                ' k1/k2 formula.
                                If .ECFactors.SecondOrder = Enum_SecondOrder.Exact Then
                                    AddLigneNDC("\T20- " & Bloc("YYAXIS") & " :\T60M\-y,b,Ed\=\+(+)\=")
                                    AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " :\T60M\-z,b,Ed\=\+(+)\=")
                                Else
                                    AddLigneNDC("\T20- " & Bloc("YYAXIS") & " :\T60M\-y,b,Ed\=\+(+)\= = k\-1,y\=.M\-y,Ed\=\+(I)\= + k\-2,y\=.N\-Ed\=.e\-0,z\=sin(\Sp\sx/L)")
                                    AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " :\T60M\-z,b,Ed\=\+(+)\= = k\-1,z\=.M\-z,Ed\=\+(I)\= + k\-2,z\=.N\-Ed\=.e\-0,y\=sin(\Sp\sx/L)")
                                End If
                                SauteLigne()
                                AddLigneNDC(TABW2 & Bloc("AMPLIFIEDMOMENTNEG") & " (-e0) :")
                                If .ECFactors.SecondOrder = Enum_SecondOrder.Exact Then
                                    AddLigneNDC("\T20- " & Bloc("YYAXIS") & " :\T60M\-y,b,Ed\=\+(-)\=")
                                    AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " :\T60M\-z,b,Ed\=\+(-)\=")
                                Else
                                    AddLigneNDC("\T20- " & Bloc("YYAXIS") & " :\T60M\-y,b,Ed\=\+(-)\= = k\-y\=(M\-y,Ed\=\+(I)\= - N\-Ed\=.e\-0,z\=sin(\Sp\sx/L))")
                                    AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " :\T60M\-z,b,Ed\=\+(-)\= = k\-z\=(M\-z,Ed\=\+(I)\= - N\-Ed\=.e\-0,y\=sin(\Sp\sx/L))")
                                End If
                                SauteLigne()
                                AddLigneNDC(TABW2 & Bloc("PLASTICMOMENT") & " " & Bloc("GAMMAM1") & " .\Sg\s\-M1\= :")
                                AddLigneNDC("\T20- " & Bloc("YYAXIS") & " :\T60M\-y,b,NV,Rd\=")
                                AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " :\T60M\-z,b,NV,Rd\=")
                                SauteLigne()
                                AddLigneNDC(TABW2 & Bloc("CRITERION") & " :")
                                AddLigneNDC("\T20- " & Bloc("YYAXIS") & " (+e\-0,z\=):\T60\SG\s\-b,My,N\=\+(+)\= = M\-y,b,Ed\=\+(+)\= / (\Sa\s\-M\=.M\-y,b,NV,Rd\=)")
                                AddLigneNDC("\T20- " & Bloc("YYAXIS") & " (-e\-0,z\=):\T60\SG\s\-b,My,N\=\+(-)\= = M\-y,b,Ed\=\+(-)\= / (\Sa\s\-M\=.M\-y,b,NV,Rd\=)")
                                AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " (+e\-0,y\=):\T60\SG\s\-b,Mz,N\=\+(+)\= = M\-z,b,Ed\=\+(+)\= / (\Sa\s\-M\=.M\-z,b,NV,Rd\=)")
                                AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " (-e\-0,y\=):\T60\SG\s\-b,Mz,N\=\+(-)\= = M\-z,b,Ed\=\+(-)\= / (\Sa\s\-M\=.M\-z,b,NV,Rd\=)")
                                AddLigneNDC("\T20- " & Bloc("INTERACTION") & " (+e\-0,y\=):\T60\SG\s\-b,Mz,My,N\=\+(+ey)\= = \SG\s\-b,My,N\= + \SG\s\-b,Mz,N\=\+(+)\=")
                                AddLigneNDC("\T20- " & Bloc("INTERACTION") & " (-e\-0,y\=):\T60\SG\s\-b,Mz,My,N\=\+(-ey)\= = \SG\s\-b,My,N\= + \SG\s\-b,Mz,N\=\+(-)\=")
                                AddLigneNDC("\T20- " & Bloc("INTERACTION") & " (+e\-0,z\=):\T60\SG\s\-b,Mz,My,N\=\+(+ez)\= = \SG\s\-b,My,N\=\+(+)\= + \SG\s\-b,Mz,N\=")
                                AddLigneNDC("\T20- " & Bloc("INTERACTION") & " (-e\-0,z\=):\T60\SG\s\-b,Mz,My,N\=\+(-ez)\= = \SG\s\-b,My,N\=\+(-)\= + \SG\s\-b,Mz,N\=")
                                AddLigneNDC("\T20" & Bloc("WHERE") & " : \Sa\s\-M\= = " & Format(.CompositeSection.Section.AlphaM, "0.0"))
                                SauteLigne()
                            End If
                        Else    ' Si l'on n'a pas de combinaison normale sous charge normale
                            ' Reached when lLimiteLambda is false. Only the creep and stiffness
                            ' notations are meaningful then, because the slenderness puts the
                            ' member out of scope.
                            AddTitre(3, Bloc("BUCKLING"))
                            AddLigneNDC(TABW2 & Bloc("CREEPCOEF") & " :\T60\Sf\s\-t\= = " & GetStringInUnit(.CompositeSection.phi0, Enum_TypeOfVariable.None))
                            SauteLigne()
                            AddLigneNDC(TABW2 & Bloc("EIEFF") & " :")
                            AddLigneNDC("\T20- " & Bloc("YYAXIS") & " :\T60(EI\-y\=)\-eff\= = E\-a\=I\-y,a\= + E\-s\=I\-y,s\= + K\-e\=E\-c,eff\=I\-y,c\=")
                            AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " :\T60(EI\-z\=)\-eff\= = E\-a\=I\-z,a\= + E\-s\=I\-z,s\= + K\-e\=E\-c,eff\=I\-z,c\=")
                            AddLigneNDC("\T20" & Bloc("WHERE") & " : K\-e\= = " & Format(0.6, "0.0") & " - " & Bloc("CORRECTIONFACTOR"))
                            SauteLigne()
                        End If
                    End If
                End If

                ' Written for the intermediate and detailed levels. Under Perso it also needs
                ' lULS_Details and a selected combination among the ticked ones.
                If NiveauNDC <> Enum_NiveauDetailNDC.None AndAlso NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                    If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse (.NDCperso.lULS_Details AndAlso lULS_Details_loop) Then
                        ' Ecriture de la section sur la vérification des combinaisons
                        '************************************************************
                        AddTitre(2, Bloc("ULSVERIFICATIONS"))
                    End If
                End If

                '   Boucle par combinaison ELU
                lConverge = True
                ' From here the result flags are recomputed. Each one becomes true as soon as one
                ' combination shows its condition, so together they summarise every combination
                ' analysed.
                lGammaNVzVySatistifed = False
                lMy = False
                lMz = False
                lVy = False
                lVz = False
                lRotationExcessive = False
                ' Main loop. Each ticked combination with forces is analysed on its own: section
                ' checks, buckling, second-order imperfection checks. Its maxima are then merged
                ' into GammaULS, and its report section is written before moving on.
                For iCombi = 0 To .CombinaisonsELU.Count - 1       ' Début boucle des combinaisons
                    If .CombinaisonsELU(iCombi).IsChecked AndAlso Not .CombinaisonsELU(iCombi).CheckIfNoForces Then
                        lBucklingPossible = True
                        ' Calcul des sollicitations
                        CalculationsVariables = New cls_LoadCase(.CombinaisonsELU(iCombi).LoadCase)
                        ' SectionsDefinition runs before xSections.Count is read, because the
                        ' section count sizes every per-section array. InternalForces and
                        ' InternalForces_zz then supply the moments and shears about y and about
                        ' z.
                        CalculationsVariables.SectionsDefinition(MyMember)
                        indiceN = CalculationsVariables.xSections.Count - 1
                        indiceY = indiceN - 1
                        CalculationsVariables.InternalForces(MyMember)
                        CalculationsVariables.InternalForces_zz(MyMember)
                        nbCombiChecked += 1

                        ' Initialisation des variables
                        '*****************************
                        ReDim zANP(indiceN)
                        ' Every per-section array gets indiceN + 1 entries. A numeric ReDim resets
                        ' them to 0. The buckled ratio and shear arrays depend on this: entries
                        ' for an axis that is not analysed keep 0 and pass every test against 1.
                        ReDim yANP(indiceN)
                        ReDim MyNVRd(indiceN)
                        ReDim MzNVRd(indiceN)
                        ReDim ArrayGammaN(indiceN)
                        ReDim ArrayGammaVz(indiceN)
                        ReDim ArrayGammaVy(indiceN)
                        ReDim ArrayGammaMyN(indiceN)
                        ReDim ArrayGammaMzN(indiceN)
                        ReDim ArrayGammaMyMzN(indiceN)
                        ReDim zANP_b(indiceN)
                        ReDim yANP_b(indiceN)
                        ReDim MyNVRd_b(indiceN)
                        ReDim MzNVRd_b(indiceN)
                        ReDim MEd_bY(indiceN)
                        ReDim MEd_bZ(indiceN)
                        ReDim VEd_bZ(indiceN, 1)
                        ReDim VEd_bY(indiceN, 1)
                        ReDim zANP_bp(indiceN)
                        ReDim zANP_bm(indiceN)
                        ReDim MyNVRd_bp(indiceN)
                        ReDim MyNVRd_bm(indiceN)
                        ReDim MEd_bYp(indiceN)
                        ReDim MEd_bYm(indiceN)
                        ReDim VEd_bYp(indiceN, 1)
                        ReDim VEd_bYm(indiceN, 1)
                        ReDim yANP_bp(indiceN)
                        ReDim yANP_bm(indiceN)
                        ReDim MzNVRd_bp(indiceN)
                        ReDim MzNVRd_bm(indiceN)
                        ReDim MEd_bZp(indiceN)
                        ReDim MEd_bZm(indiceN)
                        ReDim VEd_bZp(indiceN, 1)
                        ReDim VEd_bZm(indiceN, 1)
                        ' The first-order ratios start at −1. A check skipped for a section
                        ' therefore leaves a value below any real ratio and still passes the test
                        ' against 1.
                        For i = 0 To indiceN
                            ArrayGammaN(i) = -1
                            ArrayGammaVz(i) = -1
                            ArrayGammaVy(i) = -1
                            ArrayGammaMyN(i) = -1
                            ArrayGammaMzN(i) = -1
                            ArrayGammaMyMzN(i) = -1
                        Next i
                        ' The buckling ratios revert to −1 for each combination and stay there
                        ' when the slenderness is out of range.
                        GammaBY = -1.0
                        GammaBZ = -1.0
                        ReDim GammabMyN(indiceN)
                        ReDim GammabMzN(indiceN)
                        ReDim GammabMyNp(indiceN)
                        ReDim GammabMzNp(indiceN)
                        ReDim GammabMyNm(indiceN)
                        ReDim GammabMzNm(indiceN)
                        ReDim GammabMyMzN_pey(indiceN)
                        ReDim GammabMyMzN_mey(indiceN)
                        ReDim GammabMyMzN_pez(indiceN)
                        ReDim GammabMyMzN_mez(indiceN)
                        ' The combination maxima restart at −1, so the first section's ratio
                        ' always wins its first >= comparison.
                        For i = 0 To nbCombiVar
                            MyN_ULS(i) = -1
                            xSectionCombi(i) = -1
                        Next i

                        ' Détermination de l'effort de compression
                        AxialForce = CalculationsVariables.AxialForce

                        ' For the intermediate and detailed levels, or Perso with details on a
                        ' selected combination, the heading spells out the combination. The
                        ' permanent load comes first, then the basic live load, then the other
                        ' loads. A coefficient of exactly 1 is printed without a number. With
                        ' 1.35, 1.5 and 1.05 on G and loads noted Q1 and Q2, the text reads
                        ' 1.35G+1.50Q1+1.05Q2.
                        If NiveauNDC = Enum_NiveauDetailNDC.Intermediaire OrElse NiveauNDC = Enum_NiveauDetailNDC.Detaillee OrElse
                               (NiveauNDC = Enum_NiveauDetailNDC.Perso AndAlso .NDCperso.lULS_Details AndAlso .CombinaisonsELU(iCombi).IsSelected) Then
                            ' Indication de la combinaison en cours de vérification
                            combination = String.Empty
                            ' Coefficient index 0 is the permanent term. It is written as G, and
                            ' only when its coefficient is positive.
                            coef_temp = coefELU(MyMember, MyMember.CombinaisonsELU(iCombi), 0)
                            If coef_temp > 0 Then
                                If coef_temp <> 1 Then combination &= Format(coef_temp, "0.00")
                                combination &= "G"
                            End If
                            With .CombinaisonsELU(iCombi)
                                ' Variable loads exist only when Coefficients has an upper bound
                                ' above 0. The basic live load is written first and skipped in the
                                ' loop below, so it appears only once. Terms below 0.00001 in
                                ' magnitude are dropped.
                                If .Coefficients.GetUpperBound(0) > 0 Then
                                    coef_temp = coefELU(MyMember, MyMember.CombinaisonsELU(iCombi), .BasicLiveLoad)
                                    If Math.Abs(coef_temp) > 0.00001 Then
                                        If combination <> String.Empty Then combination &= "+"
                                        If coef_temp <> 1 Then combination &= Format(coef_temp, "0.00")
                                        combination &= MyMember.LoadCases(.BasicLiveLoad).Notation
                                    End If
                                    For icharge = 1 To .Coefficients.GetUpperBound(0)
                                        coef_temp = coefELU(MyMember, MyMember.CombinaisonsELU(iCombi), icharge)
                                        If icharge <> .BasicLiveLoad AndAlso Math.Abs(coef_temp) > 0.00001 Then
                                            If combination <> String.Empty Then combination &= "+"
                                            If coef_temp <> 1 Then combination &= Format(coef_temp, "0.00")
                                            combination &= MyMember.LoadCases(icharge).Notation
                                        End If
                                    Next icharge
                                End If
                            End With
                            ' The combination name is prefixed only after the terms are joined, so
                            ' the first term never gets a leading "+".
                            combination = MyMember.CombinaisonsELU(iCombi).Name & " = " & combination
                            AddTitre(3, Bloc("COMBINATION").ToUpper & ": " & combination)
                        End If

                        ' Détermination des rigidités de flexion efficaces
                        EceffValue = .CompositeSection.Eceff(MyMember, iCombi)
                        ' Buckling stiffness uses the factors 1.0 and 0.6, then Ncr = pi² EI / L²,
                        ' where 9.869604401089358 is pi². For EI = 8000 and L = 4, Ncr = 9.87 ×
                        ' 8000 / 16 = 4935.
                        EIy_eff = .CompositeSection.EIyeff(1.0, 0.6, EceffValue)
                        EIz_eff = .CompositeSection.EIzeff(1.0, 0.6, EceffValue)
                        coef_Ely2nd = 9.869604401089358 * EIy_eff / .Length ^ 2
                        coef_Elz2nd = 9.869604401089358 * EIz_eff / .Length ^ 2

                        ' Détermination des coefficients de confinement et des élancements
                        .CompositeSection.CalculerCoefConfinement_y(0.0, 0.0, AxialForce, coef_Ely2nd, coef_Asy, coef_Acy)
                        ' Confinement is first taken with zero moment and shear, and feeds the
                        ' design and characteristic plastic resistances about y. The slenderness
                        ' is sqrt(Npl,Rk / Ncr); for Npl,Rk = 3000 and Ncr = 4935 it is
                        ' sqrt(0.608) = 0.78.
                        NplyRd = .CompositeSection.NplRd(MyMember, .Gamma.GammaM0, 0.0, coef_Asy, coef_Acy)
                        NplyRk = .CompositeSection.NplRk(MyMember, 0.0, coef_Asy, coef_Acy)
                        PCRy = Math.Sqrt(NplyRk / coef_Ely2nd)
                        ' Same steps about z. The smaller of NplyRd and NplzRd becomes the section
                        ' axial resistance used for the axial ratio and in the report.
                        .CompositeSection.CalculerCoefConfinement_z(0.0, 0.0, AxialForce, coef_Elz2nd, coef_Asz, coef_Acz)
                        NplzRd = .CompositeSection.NplRd(MyMember, .Gamma.GammaM0, 0.0, coef_Asz, coef_Acz)
                        NplzRk = .CompositeSection.NplRk(MyMember, 0.0, coef_Asz, coef_Acz)
                        PCRz = Math.Sqrt(NplzRk / coef_Elz2nd)

                        ' The largest magnitudes are reset for each combination; they only serve
                        ' to detect non-zero actions.
                        VEdyMax = 0.0
                        VEdzMax = 0.0
                        MEdyMax = 0.0
                        MEdzMax = 0.0

                        ' Vérification des sections (N, V, M+N+V)
                        For i = 0 To indiceN
                            ' At each section, the shear used is the larger magnitude of its two
                            ' stored values. Where the shear jumps at a section, the worse side
                            ' counts.
                            MEdy = CalculationsVariables.MEd(i)
                            VEdz = Math.Max(Math.Abs(CalculationsVariables.VEd(i, 0)), Math.Abs(CalculationsVariables.VEd(i, 1)))
                            MEdz = CalculationsVariables.MEd_zz(i)
                            VEdy = Math.Max(Math.Abs(CalculationsVariables.VEd_zz(i, 0)), Math.Abs(CalculationsVariables.VEd_zz(i, 1)))
                            ' The axial force is the same at every section of the combination, so
                            ' the axial ratio is identical along the member. It is negative when
                            ' AxialForce is negative. For N = 1500 and resistances of 2600 and
                            ' 2500, the ratio is 1500 / 2500 = 0.60.
                            ArrayGammaN(i) = AxialForce / Math.Min(NplyRd, NplzRd)
                            ' The shear ratios divide absolute shear by the GammaM0 resistance.
                            ' For 205 against 410 the ratio is 0.50.
                            ArrayGammaVz(i) = VEdz / AvzRd_Mz
                            ArrayGammaVy(i) = VEdy / AvyRd_My

                            ' The resistant moment with shear interaction depends on the section
                            ' family. It is computed only when the axial ratio and the shear ratio
                            ' of that bending axis are at most 1. Otherwise MyNVRd or MzNVRd keeps
                            ' 0, and the matching ratio below is not formed, so that zero is never
                            ' a divisor.
                            Select Case .ElementType
                                Case Enum_ElementTypes.FullyEncased
                                    If ArrayGammaN(i) <= 1.0 AndAlso ArrayGammaVz(i) <= 1.0 Then
                                        FullyEncasedSection_MyNVRd(MyMember, .Gamma.GammaM0, AxialForce, VEdz, zANP(i), MyNVRd(i))
                                    End If
                                    If ArrayGammaN(i) <= 1.0 AndAlso ArrayGammaVy(i) <= 1.0 Then
                                        FullyEncasedSection_MzNVRd(MyMember, .Gamma.GammaM0, AxialForce, VEdy, yANP(i), MzNVRd(i))
                                    End If
                                Case Enum_ElementTypes.PartiallyEncased
                                    If ArrayGammaN(i) <= 1.0 AndAlso ArrayGammaVz(i) <= 1.0 Then
                                        PartiallyEncasedSection_MyNVRd(MyMember, .Gamma.GammaM0, AxialForce, VEdz, zANP(i), MyNVRd(i))
                                    End If
                                    If ArrayGammaN(i) <= 1.0 AndAlso ArrayGammaVy(i) <= 1.0 Then
                                        PartiallyEncasedSection_MzNVRd(MyMember, .Gamma.GammaM0, AxialForce, VEdy, yANP(i), MzNVRd(i))
                                    End If
                                Case Enum_ElementTypes.CHS_I
                                    If ArrayGammaN(i) <= 1.0 AndAlso ArrayGammaVz(i) <= 1.0 Then
                                        ' For CHS_I, confinement is recomputed with this section's
                                        ' moment and shear before the resistant moment, so it
                                        ' varies along the member. The critical load passed is
                                        ' still the first-order buckling one.
                                        .CompositeSection.CalculerCoefConfinement_y(MEdy, VEdz, AxialForce, coef_Ely2nd, coef_Asy_x, coef_Acy_x)
                                        CircularSection_MyNVRd_CHS(MyMember, .Gamma.GammaM0, AxialForce, VEdz, coef_Asy_x, coef_Acy_x, zANP(i), MyNVRd(i))
                                    End If
                                    If ArrayGammaN(i) <= 1.0 AndAlso ArrayGammaVy(i) <= 1.0 Then
                                        .CompositeSection.CalculerCoefConfinement_z(MEdz, VEdy, AxialForce, coef_Elz2nd, coef_Asz_x, coef_Acz_x)
                                        CircularSection_MzNVRd_CHS(MyMember, .Gamma.GammaM0, AxialForce, VEdy, coef_Asz_x, coef_Acz_x, yANP(i), MzNVRd(i))
                                    End If
                                Case Enum_ElementTypes.Circular_I
                                    If ArrayGammaN(i) <= 1.0 AndAlso ArrayGammaVz(i) <= 1.0 Then
                                        CircularSection_MyNVRd_Circulaire(MyMember, .Gamma.GammaM0, AxialForce, VEdz, zANP(i), MyNVRd(i))
                                    End If
                                    If ArrayGammaN(i) <= 1.0 AndAlso ArrayGammaVy(i) <= 1.0 Then
                                        CircularSection_MzNVRd_Circulaire(MyMember, .Gamma.GammaM0, AxialForce, VEdy, yANP(i), MzNVRd(i))
                                    End If
                            End Select

                            ' The bending ratio is |MEd| / (AlphaM · M_NV,Rd). For MEd = 180,
                            ' M_NV,Rd = 250 and AlphaM = 0.9, it is 180 / 225 = 0.80. The guard
                            ' matches the one above, so the resistant moment is always computed
                            ' before it is divided by.
                            If ArrayGammaN(i) <= 1.0 AndAlso ArrayGammaVz(i) <= 1.0 Then
                                ArrayGammaMyN(i) = Math.Abs(MEdy) / (MyNVRd(i) * .CompositeSection.Section.AlphaM)
                            End If
                            If ArrayGammaN(i) <= 1.0 AndAlso ArrayGammaVy(i) <= 1.0 Then
                                ArrayGammaMzN(i) = Math.Abs(MEdz) / (MzNVRd(i) * .CompositeSection.Section.AlphaM)
                            End If
                            ' The biaxial ratio multiplies back by AlphaM, so it equals
                            ' My/M_y,NV,Rd + Mz/M_z,NV,Rd. With bending ratios of 0.80 and 0.30
                            ' and AlphaM = 0.9, it is 1.10 × 0.9 = 0.99. Both shear ratios must be
                            ' in range, because it uses both bending ratios.
                            If ArrayGammaN(i) <= 1.0 AndAlso ArrayGammaVz(i) <= 1.0 AndAlso ArrayGammaVy(i) <= 1.0 Then
                                ArrayGammaMyMzN(i) = (ArrayGammaMyN(i) + ArrayGammaMzN(i)) * .CompositeSection.Section.AlphaM
                            End If
                            ' IsSatisfied is accumulated with AndAlso, so one failing section in
                            ' any combination fails the member. Ratios still at −1 because their
                            ' check was skipped pass this test.
                            IsSatisfied = IsSatisfied AndAlso ArrayGammaN(i) <= 1.0 AndAlso ArrayGammaVz(i) <= 1.0 AndAlso ArrayGammaVy(i) <= 1.0 AndAlso
                                          ArrayGammaMyN(i) <= 1.0 AndAlso ArrayGammaMzN(i) <= 1.0 AndAlso ArrayGammaMyMzN(i) <= 1.0

                            ' Recherche du Gamma Max (donc le + critique)
                            '********************************************
                            If ArrayGammaN(i) >= MyN_ULS(0) Then
                                ' Maxima along the member use >=, so a later section with an equal
                                ' ratio replaces the earlier one. Slots 0 to 5 hold axial, shear
                                ' z, shear y, bending y, bending z and biaxial.
                                MyN_ULS(0) = ArrayGammaN(i)
                                xSectionCombi(0) = CalculationsVariables.xSections(i)
                            End If
                            If ArrayGammaVz(i) >= MyN_ULS(1) Then
                                MyN_ULS(1) = ArrayGammaVz(i)
                                xSectionCombi(1) = CalculationsVariables.xSections(i)
                            End If
                            If ArrayGammaVy(i) >= MyN_ULS(2) Then
                                MyN_ULS(2) = ArrayGammaVy(i)
                                xSectionCombi(2) = CalculationsVariables.xSections(i)
                            End If
                            If ArrayGammaMyN(i) >= MyN_ULS(3) Then
                                MyN_ULS(3) = ArrayGammaMyN(i)
                                xSectionCombi(3) = CalculationsVariables.xSections(i)
                            End If
                            If ArrayGammaMzN(i) >= MyN_ULS(4) Then
                                MyN_ULS(4) = ArrayGammaMzN(i)
                                xSectionCombi(4) = CalculationsVariables.xSections(i)
                            End If
                            If ArrayGammaMyMzN(i) >= MyN_ULS(5) Then
                                MyN_ULS(5) = ArrayGammaMyMzN(i)
                                xSectionCombi(5) = CalculationsVariables.xSections(i)
                            End If

                            ' The largest-magnitude actions keep their sign; ties go to the later
                            ' section.
                            If Math.Abs(VEdy) >= Math.Abs(VEdyMax) Then
                                VEdyMax = VEdy
                            End If
                            If Math.Abs(VEdz) >= Math.Abs(VEdzMax) Then
                                VEdzMax = VEdz
                            End If
                            If Math.Abs(MEdy) >= Math.Abs(MEdyMax) Then
                                MEdyMax = MEdy
                            End If
                            If Math.Abs(MEdz) >= Math.Abs(MEdzMax) Then
                                MEdzMax = MEdz
                            End If
                        Next i

                        ' A combination whose axial or either shear maximum exceeds 1 gets no
                        ' second-order run, no imperfection check and no interaction report.
                        ' lGammaNVzVySatistifed records whether at least one combination passed.
                        lGammaNVzVyCombi = MyN_ULS(0) <= 1.0 AndAlso MyN_ULS(1) <= 1.0 AndAlso MyN_ULS(2) <= 1.0
                        If lGammaNVzVyCombi Then
                            lGammaNVzVySatistifed = True
                        End If

                        ' Calcul des rigidités de flexion du 2ème ordre (0.9 / 0.5)
                        '***********************************************************
                        EIy_effII = .CompositeSection.EIyeff(0.9, 0.5, EceffValue)
                        ' Second-order stiffness uses K0 = 0.9 and Ke,II = 0.5, the values printed
                        ' in the notations. Its critical loads decide whether, and by how much,
                        ' the approximate method amplifies moments.
                        EIz_effII = .CompositeSection.EIzeff(0.9, 0.5, EceffValue)
                        coef_Ely2nd_Ap2eY = 9.869604401089358 * EIy_effII / .Length ^ 2
                        coef_Elz2nd_Ap2eZ = 9.869604401089358 * EIz_effII / .Length ^ 2

                        ' Non-zero actions of this combination raise both the local flags and the
                        ' ByRef result flags. Neither set is cleared for later combinations.
                        If Math.Abs(VEdzMax) > 0 Then
                            lVzNonZero = True
                        End If
                        If Math.Abs(VEdyMax) > 0 Then
                            lVyNonZero = True
                        End If
                        If Math.Abs(MEdyMax) > 0 Then
                            lMyNonZero = True
                        End If
                        If Math.Abs(MEdzMax) > 0 Then
                            lMzNonZero = True
                        End If
                        If lVyNonZero Then
                            lVy = True
                        End If
                        If lVzNonZero Then
                            lVz = True
                        End If
                        If lMyNonZero Then
                            lMy = True
                        End If
                        If lMzNonZero Then
                            lMz = True
                        End If
                        ' The axis with the smaller second-order stiffness is analysed for
                        ' imperfections even without a moment about it. The imperfection term N e0
                        ' sin(pi x / L) alone then creates bending. With equal stiffnesses both
                        ' axes are analysed.
                        lBucklingYY = IsSmallerOrEqual(EIy_effII, EIz_effII)
                        lBucklingZZ = IsSmallerOrEqual(EIz_effII, EIy_effII)

                        ' Calcul au 2ème ordre "exact"
                        '******************************
                        lConvergeLoop1 = True
                        lRotationLoop = False
                        ' Exact method, only for combinations that passed N and V. Six load cases
                        ' are built from the first-order one. Each axis in use is solved three
                        ' times (no imperfection, +e0, −e0) with the second-order stiffness, and
                        ' the imperfection amplitude is passed with its sign.
                        If .ECFactors.SecondOrder = Enum_SecondOrder.Exact Then
                            If lGammaNVzVyCombi Then
                                LoadCase2nd_y = New cls_LoadCase(CalculationsVariables)
                                LoadCase2nd_yPlus = New cls_LoadCase(CalculationsVariables)
                                LoadCase2nd_yMinus = New cls_LoadCase(CalculationsVariables)
                                LoadCase2nd_z = New cls_LoadCase(CalculationsVariables)
                                LoadCase2nd_zPlus = New cls_LoadCase(CalculationsVariables)
                                LoadCase2nd_zMinus = New cls_LoadCase(CalculationsVariables)
                                If lMyNonZero OrElse lBucklingYY Then
                                    ' The y runs with no imperfection and with +e0 are both
                                    ' called. After that, each further run happens only while
                                    ' every previous run converged. A rotation report from any run
                                    ' marks the whole member through lRotationExcessive.
                                    CalculAu2ndOrdre_yy(MyMember, EIy_effII, 0.0, LoadCase2nd_y, lConvergeLoop1, lRotationLoop)
                                    CalculAu2ndOrdre_yy(MyMember, EIy_effII, MinElementDimension, LoadCase2nd_yPlus, lConvergeLoop1, lRotationLoop)
                                    If lRotationLoop Then
                                        lRotationExcessive = True
                                    End If
                                    If lConvergeLoop1 Then
                                        CalculAu2ndOrdre_yy(MyMember, EIy_effII, -MinElementDimension, LoadCase2nd_yMinus, lConvergeLoop1, lRotationLoop)
                                    End If
                                    If lRotationLoop Then
                                        lRotationExcessive = True
                                    End If
                                End If
                                If lMzNonZero OrElse lBucklingZZ Then
                                    If lConvergeLoop1 Then
                                        ' The z runs use e0,y and are skipped entirely once any
                                        ' earlier run, about y included, failed to converge.
                                        CalculAu2ndOrdre_zz(MyMember, EIz_effII, 0.0, LoadCase2nd_z, lConvergeLoop1, lRotationLoop)
                                    End If
                                    If lRotationLoop Then
                                        lRotationExcessive = True
                                    End If
                                    If lConvergeLoop1 Then
                                        CalculAu2ndOrdre_zz(MyMember, EIz_effII, MaxElementDimension, LoadCase2nd_zPlus, lConvergeLoop1, lRotationLoop)
                                    End If
                                    If lRotationLoop Then
                                        lRotationExcessive = True
                                    End If
                                    If lConvergeLoop1 Then
                                        CalculAu2ndOrdre_zz(MyMember, EIz_effII, -MaxElementDimension, LoadCase2nd_zMinus, lConvergeLoop1, lRotationLoop)
                                    End If
                                    If lRotationLoop Then
                                        lRotationExcessive = True
                                    End If
                                End If
                                ' One non-converged combination clears lConverge for the whole
                                ' member. That combination then skips the imperfection check, and
                                ' its report states instability instead.
                                If Not lConvergeLoop1 Then
                                    lConverge = False
                                End If
                            End If
                        End If

                        ' Vérification du flambement
                        '***************************
                        If PCRy <= 2.0 AndAlso PCRz <= 2.0 Then
                            ' Buckling curve: Phi = 0.5(1 + alpha(lambda − 0.2) + lambda²) and chi
                            ' = 1/(Phi + sqrt(Phi² − lambda²)), capped at 1. For lambda = 1.0 and
                            ' alpha = 0.34, Phi = 1.136 and chi = 1/(1.136 + 0.539) = 0.597. This
                            ' branch runs only when both slendernesses are at most 2.
                            kappaY = 1.0
                            If PCRy > 0.2 Then
                                PhiY = 0.5 * (1.0 + alphaY * (PCRy - 0.2) + PCRy ^ 2)
                                kappaY = Math.Min(1.0 / (PhiY + Math.Sqrt(PhiY ^ 2 - PCRy ^ 2)), 1.0)
                            End If
                            ' The buckling resistance is chi times the plastic resistance with
                            ' GammaM1 and the same confinement coefficients: 0.597 × 2500 = 1493.
                            ' Its ratio is N / Nb,Rd, so 1000 gives 0.67.
                            NplyRd_M1 = .CompositeSection.NplRd(MyMember, .Gamma.GammaM1, 0.0, coef_Asy, coef_Acy)
                            NbyRd = kappaY * NplyRd_M1
                            kappaZ = 1.0
                            If PCRz > 0.2 Then
                                PhiZ = 0.5 * (1.0 + alphaZ * (PCRz - 0.2) + PCRz ^ 2)
                                ' About z the same curve formula uses alphaZ, which for non-CHS_I
                                ' members gives a lower chi at equal slenderness: lambda = 1.0
                                ' with alpha = 0.49 gives Phi = 1.196 and chi = 0.54.
                                kappaZ = Math.Min(1.0 / (PhiZ + Math.Sqrt(PhiZ ^ 2 - PCRz ^ 2)), 1.0)
                            End If
                            NplzRd_M1 = .CompositeSection.NplRd(MyMember, .Gamma.GammaM1, 0.0, coef_Asz, coef_Acz)
                            NbzRd = kappaZ * NplzRd_M1
                            GammaBY = CalculationsVariables.AxialForce / NbyRd
                            GammaBZ = CalculationsVariables.AxialForce / NbzRd
                            ' Slots 6 and 7 carry the two buckling ratios of the combination.
                            MyN_ULS(6) = GammaBY
                            MyN_ULS(7) = GammaBZ
                            IsSatisfied = IsSatisfied AndAlso GammaBY <= 1.0 AndAlso GammaBZ <= 1.0
                        Else
                            ' A slenderness above 2 about either axis puts the member out of
                            ' scope. lLimiteLambda is cleared for the whole call, this combination
                            ' gets no imperfection check, and the result fails.
                            lLimiteLambda = False
                            lBucklingPossible = False
                            IsSatisfied = False
                        End If

                        ' Vérification de l'interaction M, N et V avec imperfections
                        '************************************************************
                        If lConvergeLoop1 Then
                            ' The imperfection check needs three things: converged second-order
                            ' runs (always true with the approximate method), section checks
                            ' within limits, and both slendernesses at most 2.
                            If lGammaNVzVyCombi Then
                                If lBucklingPossible Then
                                    lBucklingMNVDone = True
                                    If .ECFactors.SecondOrder = Enum_SecondOrder.Approached Then
                                        ' Calcul des facteurs Beta, k1 et k2
                                        If IsSmaller(coef_Ely2nd_Ap2eY, 10.0 * AxialForce) Then
                                            ' Psi is the smaller end moment over the larger, with
                                            ' sign, and MEndY keeps the larger. With end moments
                                            ' of 100 and −50, Psi = −0.5. When both end moments
                                            ' are zero, Psi is 1.
                                            If Not IsEqual(CalculationsVariables.MEd(0), 0.0) OrElse Not IsEqual(CalculationsVariables.MEd(indiceN), 0.0) Then
                                                If IsGreater(Math.Abs(CalculationsVariables.MEd(0)), Math.Abs(CalculationsVariables.MEd(indiceN))) Then
                                                    PsiY = CalculationsVariables.MEd(indiceN) / CalculationsVariables.MEd(0)
                                                    MEndY = CalculationsVariables.MEd(0)
                                                Else
                                                    PsiY = CalculationsVariables.MEd(0) / CalculationsVariables.MEd(indiceN)
                                                    MEndY = CalculationsVariables.MEd(indiceN)
                                                End If
                                            Else
                                                PsiY = 1.0
                                                MEndY = 0.0
                                            End If
                                            ' beta = max(0.66 + 0.44 psi, 0.44), k1 = beta / (1 −
                                            ' N/Ncr,II) and k2 = max(1/(1 − N/Ncr,II), 1). For psi
                                            ' = 0.5 and N/Ncr,II = 0.2: beta = 0.88, k1 = 1.10 and
                                            ' k2 = 1.25. For psi = −1, beta is floored at 0.44.
                                            BetaY = Math.Max(0.66 + 0.44 * PsiY, 0.44)
                                            k1y = BetaY / (1.0 - AxialForce / coef_Ely2nd_Ap2eY)
                                            ' The amplification applies only when the second-order
                                            ' critical load is below 10 times N: N = 500 with
                                            ' Ncr,II = 4000 amplifies, because 4000 < 5000.
                                            ' Otherwise k1 = k2 = 1. This keeps the divisor 1 −
                                            ' N/Ncr,II above 0.9.
                                            k2y = Math.Max(1.0 / (1.0 - AxialForce / coef_Ely2nd_Ap2eY), 1.0)
                                        Else
                                            k1y = 1.0
                                            k2y = 1.0
                                        End If
                                        ' Same factors about z, from the end values of MEd_zz and
                                        ' the z second-order critical load.
                                        If IsSmaller(coef_Elz2nd_Ap2eZ, 10.0 * AxialForce) Then
                                            If Not IsEqual(CalculationsVariables.MEd_zz(0), 0.0) OrElse Not IsEqual(CalculationsVariables.MEd_zz(indiceN), 0.0) Then
                                                If IsGreater(Math.Abs(CalculationsVariables.MEd_zz(0)), Math.Abs(CalculationsVariables.MEd_zz(indiceN))) Then
                                                    PsiZ = CalculationsVariables.MEd_zz(indiceN) / CalculationsVariables.MEd_zz(0)
                                                    MEndZ = CalculationsVariables.MEd_zz(0)
                                                Else
                                                    PsiZ = CalculationsVariables.MEd_zz(0) / CalculationsVariables.MEd_zz(indiceN)
                                                    MEndZ = CalculationsVariables.MEd_zz(indiceN)
                                                End If
                                            Else
                                                PsiZ = 1.0
                                                MEndZ = 0.0
                                            End If
                                            BetaZ = Math.Max(0.66 + 0.44 * PsiZ, 0.44)
                                            k1z = BetaZ / (1.0 - AxialForce / coef_Elz2nd_Ap2eZ)
                                            k2z = Math.Max(1.0 / (1.0 - AxialForce / coef_Elz2nd_Ap2eZ), 1.0)
                                        Else
                                            k1z = 1.0
                                            k2z = 1.0
                                        End If
                                    End If

                                    ' Second pass over the sections. It builds the buckled moments
                                    ' and shears for each axis in use, then their resistances with
                                    ' GammaM1, then the ratios and their maxima.
                                    For i = 0 To indiceN
                                        If .ECFactors.SecondOrder = Enum_SecondOrder.Approached Then
                                            xCurrent = CalculationsVariables.xSections(i)
                                            If lMyNonZero OrElse lBucklingYY Then
                                                If IsSmaller(coef_Ely2nd_Ap2eY, 10.0 * AxialForce) Then
                                                    ' With amplification, k1 scales the governing end
                                                    ' moment and k2 scales MEd_NoEnd plus the sine
                                                    ' imperfection N e0 sin(pi x / L). For N = 1000 and
                                                    ' e0 = 0.02 at x = L/2, the bracket gains ±20 before
                                                    ' k2 multiplies it.
                                                    MEd_bY(i) = k1y * MEndY + k2y * CalculationsVariables.MEd_NoEnd(i)
                                                    MEd_bYp(i) = k1y * MEndY + k2y * (CalculationsVariables.MEd_NoEnd(i) + AxialForce * MinElementDimension * Math.Sin(Math.PI * CalculationsVariables.xSections(i) / .Length))
                                                    MEd_bYm(i) = k1y * MEndY + k2y * (CalculationsVariables.MEd_NoEnd(i) - AxialForce * MinElementDimension * Math.Sin(Math.PI * CalculationsVariables.xSections(i) / .Length))
                                                    If i > 0 Then
                                                        VEd_bY(i, 0) = k1y * CalculationsVariables.VEd(i, 0) + k2y * CalculationsVariables.VEd_NoEnd(i, 0)
                                                        ' Shears follow the derivative of the imperfection
                                                        ' moment, pi N e0 / L cos(pi x / L). For N = 1000,
                                                        ' e0 = 0.02 and L = 4 this is ±15.7 at the ends and
                                                        ' zero at mid-length. Column 0 is skipped at the
                                                        ' first section and column 1 at the last.
                                                        VEd_bYp(i, 0) = k1y * CalculationsVariables.VEd(i, 0) + k2y * (CalculationsVariables.VEd_NoEnd(i, 0) + Math.PI * AxialForce * MinElementDimension / .Length * Math.Cos(Math.PI * CalculationsVariables.xSections(i) / .Length))
                                                        VEd_bYm(i, 0) = k1y * CalculationsVariables.VEd(i, 0) + k2y * (CalculationsVariables.VEd_NoEnd(i, 0) - Math.PI * AxialForce * MinElementDimension / .Length * Math.Cos(Math.PI * CalculationsVariables.xSections(i) / .Length))
                                                    End If
                                                    If i < indiceN Then
                                                        VEd_bY(i, 1) = k1y * CalculationsVariables.VEd(i, 1) + k2y * CalculationsVariables.VEd_NoEnd(i, 1)
                                                        VEd_bYp(i, 1) = k1y * CalculationsVariables.VEd(i, 1) + k2y * (CalculationsVariables.VEd_NoEnd(i, 1) + Math.PI * AxialForce * MinElementDimension / .Length * Math.Cos(Math.PI * CalculationsVariables.xSections(i) / .Length))
                                                        VEd_bYm(i, 1) = k1y * CalculationsVariables.VEd(i, 1) + k2y * (CalculationsVariables.VEd_NoEnd(i, 1) - Math.PI * AxialForce * MinElementDimension / .Length * Math.Cos(Math.PI * CalculationsVariables.xSections(i) / .Length))
                                                    End If
                                                Else
                                                    ' Without amplification, the first-order moment and
                                                    ' shear are used as they are, and only the plain
                                                    ' imperfection terms are added or subtracted.
                                                    MEd_bY(i) = CalculationsVariables.MEd(i)
                                                    MEd_bYp(i) = CalculationsVariables.MEd(i) + AxialForce * MinElementDimension * Math.Sin(Math.PI * CalculationsVariables.xSections(i) / .Length)
                                                    MEd_bYm(i) = CalculationsVariables.MEd(i) - AxialForce * MinElementDimension * Math.Sin(Math.PI * CalculationsVariables.xSections(i) / .Length)
                                                    If i > 0 Then
                                                        VEd_bY(i, 0) = CalculationsVariables.VEd(i, 0)
                                                        VEd_bYp(i, 0) = CalculationsVariables.VEd(i, 0) + Math.PI * AxialForce * MinElementDimension / .Length * Math.Cos(Math.PI * CalculationsVariables.xSections(i) / .Length)
                                                        VEd_bYm(i, 0) = CalculationsVariables.VEd(i, 0) - Math.PI * AxialForce * MinElementDimension / .Length * Math.Cos(Math.PI * CalculationsVariables.xSections(i) / .Length)
                                                    End If
                                                    If i < indiceN Then
                                                        VEd_bY(i, 1) = CalculationsVariables.VEd(i, 1)
                                                        VEd_bYp(i, 1) = CalculationsVariables.VEd(i, 1) + Math.PI * AxialForce * MinElementDimension / .Length * Math.Cos(Math.PI * CalculationsVariables.xSections(i) / .Length)
                                                        VEd_bYm(i, 1) = CalculationsVariables.VEd(i, 1) - Math.PI * AxialForce * MinElementDimension / .Length * Math.Cos(Math.PI * CalculationsVariables.xSections(i) / .Length)
                                                    End If
                                                End If
                                            End If
                                            If lMzNonZero OrElse lBucklingZZ Then
                                                If IsSmaller(coef_Elz2nd_Ap2eZ, 10.0 * AxialForce) Then
                                                    ' About z the amplitude is e0,y, and the moments and
                                                    ' shears come from the _zz series and the z factors.
                                                    MEd_bZ(i) = k1z * MEndZ + k2z * CalculationsVariables.MEd_zz_NoEnd(i)
                                                    MEd_bZp(i) = k1z * MEndZ + k2z * (CalculationsVariables.MEd_zz_NoEnd(i) + AxialForce * MaxElementDimension * Math.Sin(Math.PI * CalculationsVariables.xSections(i) / .Length))
                                                    MEd_bZm(i) = k1z * MEndZ + k2z * (CalculationsVariables.MEd_zz_NoEnd(i) - AxialForce * MaxElementDimension * Math.Sin(Math.PI * CalculationsVariables.xSections(i) / .Length))
                                                    If i > 0 Then
                                                        VEd_bZ(i, 0) = k1z * CalculationsVariables.VEd_zz(i, 0) + k2z * CalculationsVariables.VEd_zz_NoEnd(i, 0)
                                                        VEd_bZp(i, 0) = k1z * CalculationsVariables.VEd_zz(i, 0) + k2z * (CalculationsVariables.VEd_zz_NoEnd(i, 0) + Math.PI * AxialForce * MaxElementDimension / .Length * Math.Cos(Math.PI * CalculationsVariables.xSections(i) / .Length))
                                                        VEd_bZm(i, 0) = k1z * CalculationsVariables.VEd_zz(i, 0) + k2z * (CalculationsVariables.VEd_zz_NoEnd(i, 0) - Math.PI * AxialForce * MaxElementDimension / .Length * Math.Cos(Math.PI * CalculationsVariables.xSections(i) / .Length))
                                                    End If
                                                    If i < indiceN Then
                                                        VEd_bZ(i, 1) = k1z * CalculationsVariables.VEd_zz(i, 1) + k2z * CalculationsVariables.VEd_zz_NoEnd(i, 1)
                                                        VEd_bZp(i, 1) = k1z * CalculationsVariables.VEd_zz(i, 1) + k2z * (CalculationsVariables.VEd_zz_NoEnd(i, 1) + Math.PI * AxialForce * MaxElementDimension / .Length * Math.Cos(Math.PI * CalculationsVariables.xSections(i) / .Length))
                                                        VEd_bZm(i, 1) = k1z * CalculationsVariables.VEd_zz(i, 1) + k2z * (CalculationsVariables.VEd_zz_NoEnd(i, 1) - Math.PI * AxialForce * MaxElementDimension / .Length * Math.Cos(Math.PI * CalculationsVariables.xSections(i) / .Length))
                                                    End If
                                                Else
                                                    MEd_bZ(i) = CalculationsVariables.MEd_zz(i)
                                                    MEd_bZp(i) = CalculationsVariables.MEd_zz(i) + AxialForce * MaxElementDimension * Math.Sin(Math.PI * CalculationsVariables.xSections(i) / .Length)
                                                    MEd_bZm(i) = CalculationsVariables.MEd_zz(i) - AxialForce * MaxElementDimension * Math.Sin(Math.PI * CalculationsVariables.xSections(i) / .Length)
                                                    If i > 0 Then
                                                        VEd_bZ(i, 0) = CalculationsVariables.VEd_zz(i, 0)
                                                        VEd_bZp(i, 0) = CalculationsVariables.VEd_zz(i, 0) + Math.PI * AxialForce * MaxElementDimension / .Length * Math.Cos(Math.PI * CalculationsVariables.xSections(i) / .Length)
                                                        VEd_bZm(i, 0) = CalculationsVariables.VEd_zz(i, 0) - Math.PI * AxialForce * MaxElementDimension / .Length * Math.Cos(Math.PI * CalculationsVariables.xSections(i) / .Length)
                                                    End If
                                                    If i < indiceN Then
                                                        VEd_bZ(i, 1) = CalculationsVariables.VEd_zz(i, 1)
                                                        VEd_bZp(i, 1) = CalculationsVariables.VEd_zz(i, 1) + Math.PI * AxialForce * MaxElementDimension / .Length * Math.Cos(Math.PI * CalculationsVariables.xSections(i) / .Length)
                                                        VEd_bZm(i, 1) = CalculationsVariables.VEd_zz(i, 1) - Math.PI * AxialForce * MaxElementDimension / .Length * Math.Cos(Math.PI * CalculationsVariables.xSections(i) / .Length)
                                                    End If
                                                End If
                                            End If
                                        Else
                                            ' Exact method: moments and shears are read directly
                                            ' from the three second-order load cases of each axis,
                                            ' both shear columns included.
                                            If lMyNonZero OrElse lBucklingYY Then
                                                MEd_bY(i) = LoadCase2nd_y.MEd(i)
                                                MEd_bYp(i) = LoadCase2nd_yPlus.MEd(i)
                                                MEd_bYm(i) = LoadCase2nd_yMinus.MEd(i)
                                                VEd_bY(i, 0) = LoadCase2nd_y.VEd(i, 0)
                                                VEd_bYp(i, 0) = LoadCase2nd_yPlus.VEd(i, 0)
                                                VEd_bYm(i, 0) = LoadCase2nd_yMinus.VEd(i, 0)
                                                VEd_bY(i, 1) = LoadCase2nd_y.VEd(i, 1)
                                                VEd_bYp(i, 1) = LoadCase2nd_yPlus.VEd(i, 1)
                                                VEd_bYm(i, 1) = LoadCase2nd_yMinus.VEd(i, 1)
                                            End If
                                            If lMzNonZero OrElse lBucklingZZ Then
                                                MEd_bZ(i) = LoadCase2nd_z.MEd_zz(i)
                                                MEd_bZp(i) = LoadCase2nd_zPlus.MEd_zz(i)
                                                MEd_bZm(i) = LoadCase2nd_zMinus.MEd_zz(i)
                                                VEd_bZ(i, 0) = LoadCase2nd_z.VEd_zz(i, 0)
                                                VEd_bZp(i, 0) = LoadCase2nd_zPlus.VEd_zz(i, 0)
                                                VEd_bZm(i, 0) = LoadCase2nd_zMinus.VEd_zz(i, 0)
                                                VEd_bZ(i, 1) = LoadCase2nd_z.VEd_zz(i, 1)
                                                VEd_bZp(i, 1) = LoadCase2nd_zPlus.VEd_zz(i, 1)
                                                VEd_bZm(i, 1) = LoadCase2nd_zMinus.VEd_zz(i, 1)
                                            End If
                                        End If

                                        ' The resistant moment of each variant uses the larger
                                        ' shear magnitude at its section and GammaM1, with the
                                        ' combination's axial force. The three calls per axis
                                        ' write separate neutral-axis and moment arrays, so the
                                        ' variants never overwrite each other.
                                        Select Case .ElementType
                                            Case Enum_ElementTypes.FullyEncased
                                                If lMyNonZero OrElse lBucklingYY Then
                                                    VEdz = Math.Max(Math.Abs(VEd_bY(i, 0)), Math.Abs(VEd_bY(i, 1)))
                                                    FullyEncasedSection_MyNVRd(MyMember, .Gamma.GammaM1, AxialForce, VEdz, zANP_b(i), MyNVRd_b(i))
                                                    VEdz = Math.Max(Math.Abs(VEd_bYp(i, 0)), Math.Abs(VEd_bYp(i, 1)))
                                                    FullyEncasedSection_MyNVRd(MyMember, .Gamma.GammaM1, AxialForce, VEdz, zANP_bp(i), MyNVRd_bp(i))
                                                    VEdz = Math.Max(Math.Abs(VEd_bYm(i, 0)), Math.Abs(VEd_bYm(i, 1)))
                                                    FullyEncasedSection_MyNVRd(MyMember, .Gamma.GammaM1, AxialForce, VEdz, zANP_bm(i), MyNVRd_bm(i))
                                                End If
                                                If lMzNonZero OrElse lBucklingZZ Then
                                                    VEdy = Math.Max(Math.Abs(VEd_bZ(i, 0)), Math.Abs(VEd_bZ(i, 1)))
                                                    FullyEncasedSection_MzNVRd(MyMember, .Gamma.GammaM1, AxialForce, VEdy, yANP_b(i), MzNVRd_b(i))
                                                    VEdy = Math.Max(Math.Abs(VEd_bZp(i, 0)), Math.Abs(VEd_bZp(i, 1)))
                                                    FullyEncasedSection_MzNVRd(MyMember, .Gamma.GammaM1, AxialForce, VEdy, yANP_bp(i), MzNVRd_bp(i))
                                                    VEdy = Math.Max(Math.Abs(VEd_bZm(i, 0)), Math.Abs(VEd_bZm(i, 1)))
                                                    FullyEncasedSection_MzNVRd(MyMember, .Gamma.GammaM1, AxialForce, VEdy, yANP_bm(i), MzNVRd_bm(i))
                                                End If
                                            Case Enum_ElementTypes.PartiallyEncased
                                                If lMyNonZero OrElse lBucklingYY Then
                                                    VEdz = Math.Max(Math.Abs(VEd_bY(i, 0)), Math.Abs(VEd_bY(i, 1)))
                                                    PartiallyEncasedSection_MyNVRd(MyMember, .Gamma.GammaM1, AxialForce, VEdz, zANP_b(i), MyNVRd_b(i))
                                                    VEdz = Math.Max(Math.Abs(VEd_bYp(i, 0)), Math.Abs(VEd_bYp(i, 1)))
                                                    PartiallyEncasedSection_MyNVRd(MyMember, .Gamma.GammaM1, AxialForce, VEdz, zANP_bp(i), MyNVRd_bp(i))
                                                    VEdz = Math.Max(Math.Abs(VEd_bYm(i, 0)), Math.Abs(VEd_bYm(i, 1)))
                                                    PartiallyEncasedSection_MyNVRd(MyMember, .Gamma.GammaM1, AxialForce, VEdz, zANP_bm(i), MyNVRd_bm(i))
                                                End If
                                                If lMzNonZero OrElse lBucklingZZ Then
                                                    VEdy = Math.Max(Math.Abs(VEd_bZ(i, 0)), Math.Abs(VEd_bZ(i, 1)))
                                                    PartiallyEncasedSection_MzNVRd(MyMember, .Gamma.GammaM1, AxialForce, VEdy, yANP_b(i), MzNVRd_b(i))
                                                    VEdy = Math.Max(Math.Abs(VEd_bZp(i, 0)), Math.Abs(VEd_bZp(i, 1)))
                                                    PartiallyEncasedSection_MzNVRd(MyMember, .Gamma.GammaM1, AxialForce, VEdy, yANP_bp(i), MzNVRd_bp(i))
                                                    VEdy = Math.Max(Math.Abs(VEd_bZm(i, 0)), Math.Abs(VEd_bZm(i, 1)))
                                                    PartiallyEncasedSection_MzNVRd(MyMember, .Gamma.GammaM1, AxialForce, VEdy, yANP_bm(i), MzNVRd_bm(i))
                                                End If
                                            Case Enum_ElementTypes.CHS_I
                                                If lMyNonZero OrElse lBucklingYY Then
                                                    VEdz = Math.Max(Math.Abs(VEd_bY(i, 0)), Math.Abs(VEd_bY(i, 1)))
                                                    .CompositeSection.CalculerCoefConfinement_y(CalculationsVariables.MEd(i), VEdz, AxialForce, coef_Ely2nd, coef_Asy_x, coef_Acy_x)
                                                    ' For CHS_I, confinement is recomputed for each
                                                    ' variant with the first-order moment at the section
                                                    ' and that variant's buckled shear. It uses the
                                                    ' first-order buckling critical load, as in the
                                                    ' section check.
                                                    CircularSection_MyNVRd_CHS(MyMember, .Gamma.GammaM1, AxialForce, VEdz, coef_Asy_x, coef_Acy_x, zANP_b(i), MyNVRd_b(i))
                                                    VEdz = Math.Max(Math.Abs(VEd_bYp(i, 0)), Math.Abs(VEd_bYp(i, 1)))
                                                    .CompositeSection.CalculerCoefConfinement_y(CalculationsVariables.MEd(i), VEdz, AxialForce, coef_Ely2nd, coef_Asy_x, coef_Acy_x)
                                                    CircularSection_MyNVRd_CHS(MyMember, .Gamma.GammaM1, AxialForce, VEdz, coef_Asy_x, coef_Acy_x, zANP_bp(i), MyNVRd_bp(i))
                                                    VEdz = Math.Max(Math.Abs(VEd_bYm(i, 0)), Math.Abs(VEd_bYm(i, 1)))
                                                    .CompositeSection.CalculerCoefConfinement_y(CalculationsVariables.MEd(i), VEdz, AxialForce, coef_Ely2nd, coef_Asy_x, coef_Acy_x)
                                                    CircularSection_MyNVRd_CHS(MyMember, .Gamma.GammaM1, AxialForce, VEdz, coef_Asy_x, coef_Acy_x, zANP_bm(i), MyNVRd_bm(i))
                                                End If
                                                If lMzNonZero OrElse lBucklingZZ Then
                                                    VEdy = Math.Max(Math.Abs(VEd_bZ(i, 0)), Math.Abs(VEd_bZ(i, 1)))
                                                    .CompositeSection.CalculerCoefConfinement_z(CalculationsVariables.MEd_zz(i), VEdy, AxialForce, coef_Elz2nd, coef_Asz_x, coef_Acz_x)
                                                    CircularSection_MzNVRd_CHS(MyMember, .Gamma.GammaM1, AxialForce, VEdy, coef_Asz_x, coef_Acz_x, yANP_b(i), MzNVRd_b(i))
                                                    VEdy = Math.Max(Math.Abs(VEd_bZp(i, 0)), Math.Abs(VEd_bZp(i, 1)))
                                                    .CompositeSection.CalculerCoefConfinement_z(CalculationsVariables.MEd_zz(i), VEdy, AxialForce, coef_Elz2nd, coef_Asz_x, coef_Acz_x)
                                                    CircularSection_MzNVRd_CHS(MyMember, .Gamma.GammaM1, AxialForce, VEdy, coef_Asz_x, coef_Acz_x, yANP_bp(i), MzNVRd_bp(i))
                                                    VEdy = Math.Max(Math.Abs(VEd_bZm(i, 0)), Math.Abs(VEd_bZm(i, 1)))
                                                    .CompositeSection.CalculerCoefConfinement_z(CalculationsVariables.MEd_zz(i), VEdy, AxialForce, coef_Elz2nd, coef_Asz_x, coef_Acz_x)
                                                    CircularSection_MzNVRd_CHS(MyMember, .Gamma.GammaM1, AxialForce, VEdy, coef_Asz_x, coef_Acz_x, yANP_bm(i), MzNVRd_bm(i))
                                                End If
                                            Case Enum_ElementTypes.Circular_I
                                                If lMyNonZero OrElse lBucklingYY Then
                                                    VEdz = Math.Max(Math.Abs(VEd_bY(i, 0)), Math.Abs(VEd_bY(i, 1)))
                                                    CircularSection_MyNVRd_Circulaire(MyMember, .Gamma.GammaM1, AxialForce, VEdz, zANP_b(i), MyNVRd_b(i))
                                                    VEdz = Math.Max(Math.Abs(VEd_bYp(i, 0)), Math.Abs(VEd_bYp(i, 1)))
                                                    CircularSection_MyNVRd_Circulaire(MyMember, .Gamma.GammaM1, AxialForce, VEdz, zANP_bp(i), MyNVRd_bp(i))
                                                    VEdz = Math.Max(Math.Abs(VEd_bYm(i, 0)), Math.Abs(VEd_bYm(i, 1)))
                                                    CircularSection_MyNVRd_Circulaire(MyMember, .Gamma.GammaM1, AxialForce, VEdz, zANP_bm(i), MyNVRd_bm(i))
                                                End If
                                                If lMzNonZero OrElse lBucklingZZ Then
                                                    VEdy = Math.Max(Math.Abs(VEd_bZ(i, 0)), Math.Abs(VEd_bZ(i, 1)))
                                                    CircularSection_MzNVRd_Circulaire(MyMember, .Gamma.GammaM1, AxialForce, VEdy, yANP_b(i), MzNVRd_b(i))
                                                    VEdy = Math.Max(Math.Abs(VEd_bZp(i, 0)), Math.Abs(VEd_bZp(i, 1)))
                                                    CircularSection_MzNVRd_Circulaire(MyMember, .Gamma.GammaM1, AxialForce, VEdy, yANP_bp(i), MzNVRd_bp(i))
                                                    VEdy = Math.Max(Math.Abs(VEd_bZm(i, 0)), Math.Abs(VEd_bZm(i, 1)))
                                                    CircularSection_MzNVRd_Circulaire(MyMember, .Gamma.GammaM1, AxialForce, VEdy, yANP_bm(i), MzNVRd_bm(i))
                                                End If
                                        End Select

                                        If lMyNonZero OrElse lBucklingYY Then
                                            ' Ratios divide by AlphaM · M_NV,Rd, as in the section
                                            ' check. They are computed only for axes in use; the
                                            ' others stay 0.
                                            GammabMyN(i) = Math.Abs(MEd_bY(i)) / (MyNVRd_b(i) * .CompositeSection.Section.AlphaM)
                                            GammabMyNp(i) = Math.Abs(MEd_bYp(i)) / (MyNVRd_bp(i) * .CompositeSection.Section.AlphaM)
                                            GammabMyNm(i) = Math.Abs(MEd_bYm(i)) / (MyNVRd_bm(i) * .CompositeSection.Section.AlphaM)
                                        End If
                                        If lMzNonZero OrElse lBucklingZZ Then
                                            GammabMzN(i) = Math.Abs(MEd_bZ(i)) / (MzNVRd_b(i) * .CompositeSection.Section.AlphaM)
                                            GammabMzNp(i) = Math.Abs(MEd_bZp(i)) / (MzNVRd_bp(i) * .CompositeSection.Section.AlphaM)
                                            GammabMzNm(i) = Math.Abs(MEd_bZm(i)) / (MzNVRd_bm(i) * .CompositeSection.Section.AlphaM)
                                        End If
                                        If lMyNonZero OrElse lBucklingYY Then
                                            If lMzNonZero OrElse lBucklingZZ Then
                                                ' The interaction puts the imperfection on one axis
                                                ' at a time. pey and mey use +e0 or −e0 about z with
                                                ' the y moment free of imperfection; pez and mez do
                                                ' the reverse. With 0.5 and 0.4 and AlphaM = 0.9 the
                                                ' result is 0.81. It exists only when both axes are
                                                ' analysed.
                                                GammabMyMzN_pey(i) = (GammabMyN(i) + GammabMzNp(i)) * .CompositeSection.Section.AlphaM
                                                GammabMyMzN_mey(i) = (GammabMyN(i) + GammabMzNm(i)) * .CompositeSection.Section.AlphaM
                                                GammabMyMzN_pez(i) = (GammabMyNp(i) + GammabMzN(i)) * .CompositeSection.Section.AlphaM
                                                GammabMyMzN_mez(i) = (GammabMyNm(i) + GammabMzN(i)) * .CompositeSection.Section.AlphaM
                                            End If
                                        End If
                                        ' The pass test covers the ± imperfection ratios and the
                                        ' four interaction sums. The no-imperfection ratios count
                                        ' only through those sums. Entries for an axis that is not
                                        ' analysed remain 0 and pass.
                                        IsSatisfied = IsSatisfied AndAlso GammabMyNp(i) <= 1.0 AndAlso GammabMyNm(i) <= 1.0 AndAlso GammabMzNp(i) <= 1.0 AndAlso GammabMzNm(i) <= 1.0 AndAlso
                                                      GammabMyMzN_pey(i) <= 1.0 AndAlso GammabMyMzN_mey(i) <= 1.0 AndAlso GammabMyMzN_pez(i) <= 1.0 AndAlso GammabMyMzN_mez(i) <= 1.0

                                        ' Recherche du Gamma Max et de l'imperfection correspondante
                                        If lMyNonZero OrElse lBucklingYY Then
                                            ' Within each criterion, +e0 is tested before −e0,
                                            ' both with >=, so on equal ratios the −e0 sign is
                                            ' recorded. The recorded code tells the report which
                                            ' sign governed.
                                            If GammabMyNp(i) >= MyN_ULS(8) Then
                                                MyN_ULS(8) = GammabMyNp(i)
                                                xSectionCombi(8) = CalculationsVariables.xSections(i)
                                                ImperfectionULS_Tempo(0) = 0
                                            End If
                                            If GammabMyNm(i) >= MyN_ULS(8) Then
                                                MyN_ULS(8) = GammabMyNm(i)
                                                xSectionCombi(8) = CalculationsVariables.xSections(i)
                                                ImperfectionULS_Tempo(0) = 1
                                            End If
                                        End If
                                        If lMzNonZero OrElse lBucklingZZ Then
                                            ' Same search about z: 0 for +e0,y and 1 for −e0,y.
                                            If GammabMzNp(i) >= MyN_ULS(9) Then
                                                MyN_ULS(9) = GammabMzNp(i)
                                                xSectionCombi(9) = CalculationsVariables.xSections(i)
                                                ImperfectionULS_Tempo(1) = 0
                                            End If
                                            If GammabMzNm(i) >= MyN_ULS(9) Then
                                                MyN_ULS(9) = GammabMzNm(i)
                                                xSectionCombi(9) = CalculationsVariables.xSections(i)
                                                ImperfectionULS_Tempo(1) = 1
                                            End If
                                        End If
                                        If lMyNonZero OrElse lBucklingYY Then
                                            If lMzNonZero OrElse lBucklingZZ Then
                                                ' Interaction codes 0 to 3 are tested in order +ey,
                                                ' −ey, +ez, −ez. With >=, the last of several equal
                                                ' values sets the code.
                                                If GammabMyMzN_pey(i) >= MyN_ULS(10) Then
                                                    MyN_ULS(10) = GammabMyMzN_pey(i)
                                                    xSectionCombi(10) = CalculationsVariables.xSections(i)
                                                    ImperfectionULS_Tempo(2) = 0
                                                End If
                                                If GammabMyMzN_mey(i) >= MyN_ULS(10) Then
                                                    MyN_ULS(10) = GammabMyMzN_mey(i)
                                                    xSectionCombi(10) = CalculationsVariables.xSections(i)
                                                    ImperfectionULS_Tempo(2) = 1
                                                End If
                                                If GammabMyMzN_pez(i) >= MyN_ULS(10) Then
                                                    MyN_ULS(10) = GammabMyMzN_pez(i)
                                                    xSectionCombi(10) = CalculationsVariables.xSections(i)
                                                    ImperfectionULS_Tempo(2) = 2
                                                End If
                                                If GammabMyMzN_mez(i) >= MyN_ULS(10) Then
                                                    MyN_ULS(10) = GammabMyMzN_mez(i)
                                                    xSectionCombi(10) = CalculationsVariables.xSections(i)
                                                    ImperfectionULS_Tempo(2) = 3
                                                End If
                                            End If
                                        End If
                                    Next i
                                End If
                            End If
                        End If

                        ' Enregistrement des critères maximaux
                        For criterion = Enum_Criteres.N To Enum_Criteres.by - 1
                            ' Member maxima. For the criteria before by, a combination replaces
                            ' the stored value only with a strictly larger ratio, so on ties the
                            ' earliest combination is kept. indCombULS stores its index and
                            ' xSection its position.
                            If MyN_ULS(criterion) > GammaULS(criterion) Then
                                GammaULS(criterion) = MyN_ULS(criterion)
                                indCombULS(criterion) = iCombi
                                xSection(criterion) = xSectionCombi(criterion)
                            End If
                        Next criterion
                        ' When a slenderness above 2 has occurred, or the caller passed
                        ' lLimiteLambda false, the criteria from by to bMyMzN are forced back to
                        ' −1. That discards values stored by earlier combinations too.
                        If Not lLimiteLambda Then
                            For criterion = Enum_Criteres.by To Enum_Criteres.bMyMzN
                                GammaULS(criterion) = -1
                            Next criterion
                        Else
                            ' Otherwise the buckling maxima are merged the same way. For the three
                            ' imperfection criteria, the governing sign of the winning combination
                            ' is also copied to the ByRef ImperfectionULS.
                            For criterion = Enum_Criteres.by To Enum_Criteres.bMyMzN
                                If MyN_ULS(criterion) > GammaULS(criterion) Then
                                    GammaULS(criterion) = MyN_ULS(criterion)
                                    indCombULS(criterion) = iCombi
                                    xSection(criterion) = xSectionCombi(criterion)
                                    Select Case criterion
                                        Case Enum_Criteres.bMyN
                                            ImperfectionULS(0) = ImperfectionULS_Tempo(0)
                                        Case Enum_Criteres.bMzN
                                            ImperfectionULS(1) = ImperfectionULS_Tempo(1)
                                        Case Enum_Criteres.bMyMzN
                                            ImperfectionULS(2) = ImperfectionULS_Tempo(2)
                                    End Select
                                End If
                            Next criterion
                        End If

                        ' Ecriture des détails de la combinaison
                        '****************************************
                        If NiveauNDC = Enum_NiveauDetailNDC.Intermediaire OrElse NiveauNDC = Enum_NiveauDetailNDC.Detaillee OrElse
                               (NiveauNDC = Enum_NiveauDetailNDC.Perso AndAlso .NDCperso.lULS_Details AndAlso .CombinaisonsELU(iCombi).IsSelected) Then
                            ' The combination details use the same level test as its heading. With
                            ' both slendernesses at most 2 the full report is written; otherwise
                            ' only the axes beyond the limit are shown.
                            If lBucklingPossible Then
                                AddTitre(3, Bloc("AXIAL"))
                                ' The plastic resistance shown is the smaller of the two axis
                                ' values, the one the axial ratio divides by.
                                AddLigneNDC(TABW2 & Bloc("NPLRD") & " :\T60N\-pl,Rd\=\T68= " & GetStringInUnit(Math.Min(NplyRd, NplzRd), Enum_TypeOfVariable.Force, True))
                                AddLigneNDC(TABW2 & Bloc("AXIALFORCE") & " :\T60N\-Ed\=\T68= " & GetStringInUnit(CalculationsVariables.AxialForce, Enum_TypeOfVariable.Force, True))
                                SauteLigne()
                                AddLigneNDC(TABW2 & Bloc("CRITERION") & " :\T60\SG\s\-N\=\T68" & CriteriaInNDC(MyN_ULS(0)))
                                AddTitre(3, Bloc("SHEAR"))
                                ' Shear lines appear only for directions where some combination so
                                ' far had non-zero shear, because the flags accumulate.
                                If lVyNonZero OrElse lVzNonZero Then
                                    AddLigneNDC(TABW2 & Bloc("CRITERION") & " :")
                                    If lVyNonZero Then
                                        AddLigneNDC("\T20- " & Bloc("ALONGYY") & " (" & Bloc("AT") & " x = " & GetStringInUnit(xSectionCombi(2), Enum_TypeOfVariable.Length, True) & ") :\T60\SG\s\-Vy,max\=\T68" & CriteriaInNDC(MyN_ULS(2)))
                                    End If
                                    If lVzNonZero Then
                                        AddLigneNDC("\T20- " & Bloc("ALONGZZ") & " (" & Bloc("AT") & " x = " & GetStringInUnit(xSectionCombi(1), Enum_TypeOfVariable.Length, True) & ") :\T60\SG\s\-Vz,max\=\T68" & CriteriaInNDC(MyN_ULS(1)))
                                    End If
                                Else
                                    ' Printed only when neither shear direction has been non-zero
                                    ' in any combination so far.
                                    AddLigneNDC("\T20" & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & " : V\-y,Ed\= = V\-z,Ed\= = 0")
                                End If

                                ' The interaction results appear only when this combination passed
                                ' N and V, which is also the only case where its bending ratios
                                ' were computed.
                                If lGammaNVzVyCombi Then
                                    If lMyNonZero OrElse lMzNonZero Then
                                        AddTitre(3, Bloc("INTERACTIONMNV"))
                                        AddLigneNDC(TABW2 & Bloc("CRITERION") & " max :")
                                        If lMyNonZero Then
                                            AddLigneNDC("\T20- " & Bloc("YYAXIS") & " (" & Bloc("AT") & " x = " & GetStringInUnit(xSectionCombi(3), Enum_TypeOfVariable.Length, True) & ") :\T60\SG\s\-My,N,max\= \T68" & CriteriaInNDC(MyN_ULS(3)))
                                        End If
                                        If lMzNonZero Then
                                            AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " (" & Bloc("AT") & " x = " & GetStringInUnit(xSectionCombi(4), Enum_TypeOfVariable.Length, True) & ") :\T60\SG\s\-Mz,N,max\= \T68" & CriteriaInNDC(MyN_ULS(4)))
                                        End If
                                        ' The biaxial maximum is printed only when both moment
                                        ' flags are set, since the biaxial ratio is meaningful
                                        ' only with bending about both axes.
                                        If lMyNonZero Then
                                            If lMzNonZero Then
                                                AddLigneNDC("\T20- " & Bloc("INTERACTION") & " (" & Bloc("AT") & " x = " & GetStringInUnit(xSectionCombi(5), Enum_TypeOfVariable.Length, True) & ") :\T60\SG\s\-My,Mz,N,max\= \T68" & CriteriaInNDC(MyN_ULS(5)))
                                            End If
                                        End If
                                        SauteLigne()
                                        ' The per-section tables appear only for the detailed
                                        ' level, or for Perso with lULS_Details.
                                        If NiveauNDC = Enum_NiveauDetailNDC.Detaillee OrElse (NiveauNDC = Enum_NiveauDetailNDC.Perso AndAlso .NDCperso.lULS_Details) Then
                                            SauteLigne()
                                            ' Ten columns summing to 94 give an offset of 50 − 47
                                            ' = 03 after the \TABLEAU marker, centring the table
                                            ' on column 50.
                                            colWidthsY = New Integer() {6, 8, 10, 8, 10, 8, 10, 14, 12, 8}
                                            nbColonnes = colWidthsY.GetUpperBound(0) + 1
                                            LargeurTotale = 0
                                            For iCol = 0 To colWidthsY.GetUpperBound(0)
                                                LargeurTotale += colWidthsY(iCol)
                                            Next iCol
                                            If lMyNonZero Then
                                                ' The interaction diagram is tagged with the
                                                ' combination index, so each combination gets its
                                                ' own image.
                                                AddImageNdC("COMPOSITE_MY_N", 80.0, 25.0, True, Bloc("INTERACTIONMYN"), CStr(iCombi))
                                                SauteLigne()
                                                ' A new page is started when fewer than four lines
                                                ' remain before the 52-line limit, so the legend and
                                                ' header row stay with the first data rows.
                                                If nbLignes + 4 > MAXLIGNEPPAG Then
                                                    SautePage()
                                                End If
                                                AddLegendeTableau(50, Bloc("INTERACTIONMN") & " (" & Bloc("YYAXIS") & ").", False)
                                                AddLigneNDC("\TABLEAU " & Format(50 - CInt(LargeurTotale / 2), "00"))
                                                InitialiseLigne(nbColonnes, HLIGNEENTETE)
                                                AddCelluleFond(colWidthsY(0), 15, PositionTexteInCell.Centre, Bloc("SECTIONNO"))
                                                AddCelluleFond(colWidthsY(1), 15, PositionTexteInCell.Centre, "x (m)")
                                                AddCelluleFond(colWidthsY(2), 15, PositionTexteInCell.Centre, "V\-z,Ed\= (kN)")
                                                AddCelluleFond(colWidthsY(3), 15, PositionTexteInCell.Centre, "\SG\s\-Vz\=")
                                                AddCelluleFond(colWidthsY(4), 15, PositionTexteInCell.Centre, "\SG\s\-Vz\= > " & Format(0.5, "0.0"))
                                                AddCelluleFond(colWidthsY(5), 15, PositionTexteInCell.Centre, "\Sr\s\-z\=")
                                                AddCelluleFond(colWidthsY(6), 15, PositionTexteInCell.Centre, "z\-ANP\= (mm)")
                                                AddCelluleFond(colWidthsY(7), 15, PositionTexteInCell.Centre, "M\-y,NV,Rd\= (kN.m)")
                                                AddCelluleFond(colWidthsY(8), 15, PositionTexteInCell.Centre, "M\-y,Ed\= (kN.m)")
                                                AddCelluleFond(colWidthsY(9), 15, PositionTexteInCell.Centre, "\SG\s \-My,N\=")
                                                For i = 0 To indiceN
                                                    MEdy = CalculationsVariables.MEd(i)
                                                    ' The table shows the signed shear of larger
                                                    ' magnitude, preferring column 0 on ties. Its ratio
                                                    ' column is signed, while the check used absolute
                                                    ' values.
                                                    If IsGreaterOrEqual(Math.Abs(CalculationsVariables.VEd(i, 0)), Math.Abs(CalculationsVariables.VEd(i, 1))) Then
                                                        VEdz = CalculationsVariables.VEd(i, 0)
                                                    Else
                                                        VEdz = CalculationsVariables.VEd(i, 1)
                                                    End If
                                                    InitialiseLigne(nbColonnes, HLIGNE)
                                                    AddCellule(colWidthsY(0), 15, PositionTexteInCell.Centre, CStr(i + 1))
                                                    AddCellule(colWidthsY(1), 15, PositionTexteInCell.Centre, GetStringInUnit(CalculationsVariables.xSections(i), Enum_TypeOfVariable.Length))
                                                    AddCellule(colWidthsY(2), 15, PositionTexteInCell.Centre, Format(VEdz, "0.000"))
                                                    AddCellule(colWidthsY(3), 15, PositionTexteInCell.Centre, Format(VEdz / AvzRd_Mz, "0.000"))
                                                    ' The shear reduction rho = (2|V|/Vpl,Rd − 1)² is
                                                    ' shown only above half the resistance. |V|/Vpl,Rd =
                                                    ' 0.7 gives (1.4 − 1)² = 0.16; at or below 0.5 it
                                                    ' prints 0.
                                                    If Math.Abs(VEdz) / AvzRd_Mz > 0.5 Then
                                                        AddCellule(colWidthsY(4), 15, PositionTexteInCell.Centre, Bloc("YES"))
                                                        AddCellule(colWidthsY(5), 15, PositionTexteInCell.Centre, Format((2.0 * Math.Abs(VEdz) / AvzRd_Mz - 1.0) ^ 2, "0.000"))
                                                    Else
                                                        AddCellule(colWidthsY(4), 15, PositionTexteInCell.Centre, Bloc("NO"))
                                                        AddCellule(colWidthsY(5), 15, PositionTexteInCell.Centre, Format(0, "0.0"))
                                                    End If
                                                    ' zANP is multiplied by 1000 for the mm column. The
                                                    ' bending ratio column shows −1 where the check was
                                                    ' skipped for that section.
                                                    AddCellule(colWidthsY(6), 15, PositionTexteInCell.Centre, Format(zANP(i) * 1000.0, "0.0"))
                                                    AddCellule(colWidthsY(7), 15, PositionTexteInCell.Centre, Format(MyNVRd(i), "0.00"))
                                                    AddCellule(colWidthsY(8), 15, PositionTexteInCell.Centre, Format(MEdy, "0.00"))
                                                    AddCellule(colWidthsY(9), 15, PositionTexteInCell.Centre, Format(ArrayGammaMyN(i), "0.000"))
                                                    ' When a row pushes the page past 52 lines and rows
                                                    ' remain, the table is closed, a page is added, and
                                                    ' the legend (flagged as continued) and header row
                                                    ' are repeated.
                                                    If nbLignes > MAXLIGNEPPAG AndAlso i < indiceN Then
                                                        FinTableau()
                                                        SautePage()
                                                        If nbLignes + 4 > MAXLIGNEPPAG Then
                                                            SautePage()
                                                        End If
                                                        AddLegendeTableau(50, Bloc("INTERACTIONMN") & " (" & Bloc("YYAXIS") & ").", True)
                                                        AddLigneNDC("\TABLEAU " & Format(50 - CInt(LargeurTotale / 2), "00"))
                                                        InitialiseLigne(nbColonnes, HLIGNEENTETE)
                                                        AddCelluleFond(colWidthsY(0), 15, PositionTexteInCell.Centre, Bloc("SECTIONNO"))
                                                        AddCelluleFond(colWidthsY(1), 15, PositionTexteInCell.Centre, "x (m)")
                                                        AddCelluleFond(colWidthsY(2), 15, PositionTexteInCell.Centre, "V\-z,Ed\= (kN)")
                                                        AddCelluleFond(colWidthsY(3), 15, PositionTexteInCell.Centre, "\SG\s\-Vz\=")
                                                        AddCelluleFond(colWidthsY(4), 15, PositionTexteInCell.Centre, "\SG\s\-Vz\= > " & Format(0.5, "0.0"))
                                                        AddCelluleFond(colWidthsY(5), 15, PositionTexteInCell.Centre, "\Sr\s\-z\=")
                                                        AddCelluleFond(colWidthsY(6), 15, PositionTexteInCell.Centre, "z\-ANP\= (mm)")
                                                        AddCelluleFond(colWidthsY(7), 15, PositionTexteInCell.Centre, "M\-y,NV,Rd\= (kN.m)")
                                                        AddCelluleFond(colWidthsY(8), 15, PositionTexteInCell.Centre, "M\-y,Ed\= (kN.m)")
                                                        AddCelluleFond(colWidthsY(9), 15, PositionTexteInCell.Centre, "\SG\s \-My,N\=")
                                                    End If
                                                Next i
                                                FinTableau()
                                                SauteLigne()
                                            End If

                                            ' The z table drops its last column, the biaxial
                                            ' ratio, when there is no moment about y. Nine columns
                                            ' then sum to 86 and the offset becomes 50 − 43 = 07
                                            ' instead of 03.
                                            colWidthsZ = New Integer() {6, 10, 8, 10, 8, 10, 14, 12, 8, 8}
                                            If lMyNonZero AndAlso lMzNonZero Then
                                                nbColonnes = colWidthsZ.GetUpperBound(0) + 1
                                            Else
                                                nbColonnes = colWidthsZ.GetUpperBound(0)
                                            End If
                                            LargeurTotale = 0
                                            For iCol = 0 To nbColonnes - 1
                                                LargeurTotale += colWidthsZ(iCol)
                                            Next iCol
                                            If lMzNonZero Then
                                                ' This diagram and table appear only when a moment
                                                ' about z exists.
                                                AddImageNdC("COMPOSITE_MZ_N", 80.0, 25.0, True, Bloc("INTERACTIONMZN"), CStr(iCombi))
                                                SauteLigne()
                                                If nbLignes + 4 > MAXLIGNEPPAG Then
                                                    SautePage()
                                                End If
                                                AddLegendeTableau(50, Bloc("INTERACTIONMN") & " (" & Bloc("ZZAXIS") & ").", False)
                                                AddLigneNDC("\TABLEAU " & Format(50 - CInt(LargeurTotale / 2), "00"))
                                                InitialiseLigne(nbColonnes, HLIGNEENTETE)
                                                AddCelluleFond(colWidthsZ(0), 15, PositionTexteInCell.Centre, Bloc("SECTIONNO"))
                                                AddCelluleFond(colWidthsZ(1), 15, PositionTexteInCell.Centre, "V\-y,Ed\= (kN)")
                                                AddCelluleFond(colWidthsZ(2), 15, PositionTexteInCell.Centre, "\SG\s\-Vy\=")
                                                AddCelluleFond(colWidthsZ(3), 15, PositionTexteInCell.Centre, "\SG\s\-Vy\= > " & Format(0.5, "0.0"))
                                                AddCelluleFond(colWidthsZ(4), 15, PositionTexteInCell.Centre, "\Sr\s\-y\=")
                                                AddCelluleFond(colWidthsZ(5), 15, PositionTexteInCell.Centre, "y\-ANP\= (mm)")
                                                AddCelluleFond(colWidthsZ(6), 15, PositionTexteInCell.Centre, "M\-z,NV,Rd\= (kN.m)")
                                                AddCelluleFond(colWidthsZ(7), 15, PositionTexteInCell.Centre, "M\-z,Ed\= (kN.m)")
                                                AddCelluleFond(colWidthsZ(8), 15, PositionTexteInCell.Centre, "\SG\s \-Mz,N\=")
                                                If lMyNonZero Then
                                                    AddCelluleFond(colWidthsZ(9), 15, PositionTexteInCell.Centre, "\SG\s \-My,Mz,N\=")
                                                End If
                                                For i = 0 To indiceN
                                                    MEdz = CalculationsVariables.MEd_zz(i)
                                                    If IsGreaterOrEqual(Math.Abs(CalculationsVariables.VEd_zz(i, 0)), Math.Abs(CalculationsVariables.VEd_zz(i, 1))) Then
                                                        VEdy = CalculationsVariables.VEd_zz(i, 0)
                                                    Else
                                                        VEdy = CalculationsVariables.VEd_zz(i, 1)
                                                    End If
                                                    InitialiseLigne(nbColonnes, HLIGNE)
                                                    AddCellule(colWidthsZ(0), 15, PositionTexteInCell.Centre, CStr(i + 1))
                                                    AddCellule(colWidthsZ(1), 15, PositionTexteInCell.Centre, Format(VEdy, "0.000"))
                                                    AddCellule(colWidthsZ(2), 15, PositionTexteInCell.Centre, Format(VEdy / AvyRd_My, "0.000"))
                                                    ' Same rho rule about z, against the y-direction
                                                    ' shear resistance.
                                                    If Math.Abs(VEdy) / AvyRd_My > 0.5 Then
                                                        AddCellule(colWidthsZ(3), 15, PositionTexteInCell.Centre, Bloc("YES"))
                                                        AddCellule(colWidthsZ(4), 15, PositionTexteInCell.Centre, Format((2.0 * Math.Abs(VEdy) / AvyRd_My - 1.0) ^ 2, "0.000"))
                                                    Else
                                                        AddCellule(colWidthsZ(3), 15, PositionTexteInCell.Centre, Bloc("NO"))
                                                        AddCellule(colWidthsZ(4), 15, PositionTexteInCell.Centre, Format(0, "0.0"))
                                                    End If
                                                    AddCellule(colWidthsZ(5), 15, PositionTexteInCell.Centre, Format(yANP(i) * 1000.0, "0.0"))
                                                    AddCellule(colWidthsZ(6), 15, PositionTexteInCell.Centre, Format(MzNVRd(i), "0.00"))
                                                    AddCellule(colWidthsZ(7), 15, PositionTexteInCell.Centre, Format(MEdz, "0.00"))
                                                    AddCellule(colWidthsZ(8), 15, PositionTexteInCell.Centre, Format(ArrayGammaMzN(i), "0.000"))
                                                    ' The biaxial column is filled only when the header
                                                    ' created it, keeping the cell count equal to
                                                    ' nbColonnes.
                                                    If lMyNonZero Then
                                                        AddCellule(colWidthsZ(9), 15, PositionTexteInCell.Centre, Format(ArrayGammaMyMzN(i), "0.000"))
                                                    End If
                                                    If nbLignes > MAXLIGNEPPAG AndAlso i < indiceN Then
                                                        FinTableau()
                                                        SautePage()
                                                        If nbLignes + 4 > MAXLIGNEPPAG Then
                                                            SautePage()
                                                        End If
                                                        AddLegendeTableau(50, Bloc("INTERACTIONMN") & " (" & Bloc("ZZAXIS") & ").", True)
                                                        AddLigneNDC("\TABLEAU " & Format(50 - CInt(LargeurTotale / 2), "00"))
                                                        InitialiseLigne(nbColonnes, HLIGNEENTETE)
                                                        AddCelluleFond(colWidthsZ(0), 15, PositionTexteInCell.Centre, Bloc("SECTIONNO"))
                                                        AddCelluleFond(colWidthsZ(1), 15, PositionTexteInCell.Centre, "V\-y,Ed\= (kN)")
                                                        AddCelluleFond(colWidthsZ(2), 15, PositionTexteInCell.Centre, "\SG\s\-Vy\=")
                                                        AddCelluleFond(colWidthsZ(3), 15, PositionTexteInCell.Centre, "\SG\s\-Vy\= > " & Format(0.5, "0.0"))
                                                        AddCelluleFond(colWidthsZ(4), 15, PositionTexteInCell.Centre, "\Sr\s\-y\=")
                                                        AddCelluleFond(colWidthsZ(5), 15, PositionTexteInCell.Centre, "y\-ANP\= (mm)")
                                                        AddCelluleFond(colWidthsZ(6), 15, PositionTexteInCell.Centre, "M\-z,NV,Rd\= (kN.m)")
                                                        AddCelluleFond(colWidthsZ(7), 15, PositionTexteInCell.Centre, "M\-z,Ed\= (kN.m)")
                                                        AddCelluleFond(colWidthsZ(8), 15, PositionTexteInCell.Centre, "\SG\s \-Mz,N\=")
                                                        If lMyNonZero Then
                                                            AddCelluleFond(colWidthsZ(9), 15, PositionTexteInCell.Centre, "\SG\s \-My,Mz,N\=")
                                                        End If
                                                    End If
                                                Next i
                                                FinTableau()
                                                SauteLigne()
                                            End If
                                        End If
                                    Else
                                        ' Reached when the combination passed N and V but no
                                        ' moment about either axis has appeared.
                                        AddTitre(3, Bloc("INTERACTIONMNV"))
                                        AddLigneNDC("\T20" & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & " : M\-y,Ed\= = M\-z,Ed\= = 0")
                                    End If
                                Else
                                    ' The combination failed N or V, so every ratio above 1 is
                                    ' listed. At least one is above 1 here, so the character
                                    ' removed is always the trailing comma.
                                    AddTitre(3, Bloc("INTERACTIONMNV"))
                                    message = Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & " : "
                                    If MyN_ULS(0) > 1.0 Then
                                        message &= " \SG\s\-N\= > 1,"
                                    End If
                                    If MyN_ULS(1) > 1.0 Then
                                        message &= " \SG\s\-Vz\= > 1,"
                                    End If
                                    If MyN_ULS(2) > 1.0 Then
                                        message &= " \SG\s\-Vy\= > 1,"
                                    End If
                                    message = message.Remove(message.Length - 1, 1)
                                    AddLigneNDC("\T20" & message)
                                End If

                                ' Vérification du flambement suivant les axes Y et Z
                                '***************************************************
                                If AxialForce > 0 Then
                                    ' Buckling details are printed only for positive axial force.
                                    ' For zero or negative N the report states that no check is
                                    ' made, although the ratios were still computed and merged.
                                    AddTitre(3, Bloc("BUCKLINGY"))
                                    AddLigneNDC(TABW2 & Bloc("ECEFF") & " :\T68E\-c,eff\= = " & GetStringInUnit(EceffValue / 1000.0, Enum_TypeOfVariable.None) & " MPa")
                                    SauteLigne()
                                    AddLigneNDC(TABW2 & Bloc("EIEFF") & " :\T68(EI\-y\=)\-eff\= = " & GetStringInUnit(EIy_eff, Enum_TypeOfVariable.None) & " kN.m\+2\=")
                                    SauteLigne()
                                    AddLigneNDC(TABW2 & Bloc("NCRY") & " :\T68N\-cr,y\= = " & GetStringInUnit(coef_Ely2nd, Enum_TypeOfVariable.Force, True))
                                    SauteLigne()
                                    ' A slenderness within 0.00001 of 2 is printed without a
                                    ' comparison, and one below 2 with "< 2.0". Values above 2 do
                                    ' not reach this branch.
                                    If Math.Abs(PCRy - 2.0) <= 0.00001 Then
                                        AddLigneNDC(TABW2 & Bloc("SLENDERNESS") & " :\T68\Sl\s\-y\= = " & GetStringInUnit(PCRy, Enum_TypeOfVariable.None))
                                    ElseIf PCRy < 2.0 Then
                                        AddLigneNDC(TABW2 & Bloc("SLENDERNESS") & " :\T68\Sl\s\-y\= = " & GetStringInUnit(PCRy, Enum_TypeOfVariable.None) & " < " & Format(2, "0.0"))
                                    End If
                                    SauteLigne()
                                    ' The confinement coefficients are shown only for CHS_I
                                    ' sections with lConfinementCHS.
                                    If .ElementType = Enum_ElementTypes.CHS_I AndAlso .CompositeSection.lConfinementCHS Then
                                        AddLigneNDC(TABW2 & Bloc("CONFINEMENT") & " :\T68\Sh\s\-a,y\= = " & GetStringInUnit(coef_Asy, Enum_TypeOfVariable.None))
                                        AddLigneNDC("\T68\Sh\s\-c,y\= = " & GetStringInUnit(coef_Acy, Enum_TypeOfVariable.None))
                                    End If
                                    ' The plastic resistance shown here is the GammaM1 value that
                                    ' chi multiplies, not the GammaM0 one of the axial section
                                    ' check.
                                    AddLigneNDC(TABW2 & Bloc("NPLRD") & " :\T68N\-pl,y,Rd\= = " & GetStringInUnit(NplyRd_M1, Enum_TypeOfVariable.Force, True))
                                    SauteLigne()
                                    AddLigneNDC(TABW2 & Bloc("REDUCTIONFACTOR") & " :\T68\Sc\s\-y\= = " & GetStringInUnit(kappaY, Enum_TypeOfVariable.None))
                                    SauteLigne()
                                    AddLigneNDC(TABW2 & Bloc("NBYRD") & " :\T68N\-b,y,Rd\= = " & GetStringInUnit(NbyRd, Enum_TypeOfVariable.Force, True))
                                    SauteLigne()
                                    AddLigneNDC(TABW2 & Bloc("CRITERION") & " :\T68\SG\s\-by\=" & CriteriaInNDC(GammaBY))

                                    AddTitre(3, Bloc("BUCKLINGZ"))
                                    AddLigneNDC(TABW2 & Bloc("ECEFF") & " :\T68E\-c,eff\= = " & GetStringInUnit(EceffValue / 1000.0, Enum_TypeOfVariable.None) & " MPa")
                                    SauteLigne()
                                    AddLigneNDC(TABW2 & Bloc("EIEFF") & " :\T68(EI\-z\=)\-eff\= = " & GetStringInUnit(EIz_eff, Enum_TypeOfVariable.None) & " kN.m\+2\=")
                                    SauteLigne()
                                    AddLigneNDC(TABW2 & Bloc("NCRZ") & " :\T68N\-cr,z\= = " & GetStringInUnit(coef_Elz2nd, Enum_TypeOfVariable.Force, True))
                                    SauteLigne()
                                    If Math.Abs(PCRz - 2.0) <= 0.00001 Then
                                        AddLigneNDC(TABW2 & Bloc("SLENDERNESS") & " :\T68\Sl\s\-z\= = " & GetStringInUnit(PCRz, Enum_TypeOfVariable.None))
                                    ElseIf PCRz < 2.0 Then
                                        AddLigneNDC(TABW2 & Bloc("SLENDERNESS") & " :\T68\Sl\s\-z\= = " & GetStringInUnit(PCRz, Enum_TypeOfVariable.None) & " < " & Format(2, "0.0"))
                                    End If
                                    SauteLigne()
                                    If .ElementType = Enum_ElementTypes.CHS_I AndAlso .CompositeSection.lConfinementCHS Then
                                        AddLigneNDC(TABW2 & Bloc("CONFINEMENT") & " :\T68\Sh\s\-a,z\= = " & GetStringInUnit(coef_Asz, Enum_TypeOfVariable.None))
                                        AddLigneNDC("\T68\Sh\s\-c,z\= = " & GetStringInUnit(coef_Acz, Enum_TypeOfVariable.None))
                                    End If
                                    AddLigneNDC(TABW2 & Bloc("NPLRD") & " :\T68N\-pl,z,Rd\= = " & GetStringInUnit(NplzRd_M1, Enum_TypeOfVariable.Force, True))
                                    SauteLigne()
                                    AddLigneNDC(TABW2 & Bloc("REDUCTIONFACTOR") & " :\T68\Sc\s\-z\= = " & GetStringInUnit(kappaZ, Enum_TypeOfVariable.None))
                                    SauteLigne()
                                    AddLigneNDC(TABW2 & Bloc("NBZRD") & " :\T68N\-b,z,Rd\= = " & GetStringInUnit(NbzRd, Enum_TypeOfVariable.Force, True))
                                    SauteLigne()
                                    AddLigneNDC(TABW2 & Bloc("CRITERION") & " :\T68\SG\s\-bz\=" & CriteriaInNDC(GammaBZ))
                                Else
                                    AddTitre(3, Bloc("BUCKLINGY"))
                                    message = Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & " : "
                                    ' Exactly one of the two texts applies, since positive N took
                                    ' the other branch.
                                    If AxialForce = 0 Then
                                        message &= "N\-Ed\= = 0"
                                    End If
                                    If AxialForce < 0 Then
                                        message &= "N\-Ed\= < 0"
                                    End If
                                    AddLigneNDC("\T20" & message)
                                    SauteLigne()
                                    AddTitre(3, Bloc("BUCKLINGZ"))
                                    message = Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & " : "
                                    If AxialForce = 0 Then
                                        message &= "N\-Ed\= = 0"
                                    End If
                                    If AxialForce < 0 Then
                                        message &= "N\-Ed\= < 0"
                                    End If
                                    AddLigneNDC("\T20" & message)
                                End If

                                ' Vérification de l'interaction M, N et V avec imperfections
                                '************************************************************
                                AddTitre(3, Bloc("BUCKLINGMNV"))
                                ' The section header is always written. A non-converged
                                ' combination reports instability, with a rotation note when the
                                ' last run reported excessive rotation.
                                If Not lConvergeLoop1 Then
                                    If lRotationLoop Then
                                        AddLigneNDC(TABW2 & Bloc("UNSTABLE") & " (" & Bloc("ROTATION") & ")")
                                    Else
                                        AddLigneNDC(TABW2 & Bloc("UNSTABLE"))
                                    End If
                                ElseIf lGammaNVzVyCombi Then
                                    ' Stiffness and factor lines appear only for the axes that
                                    ' went through the imperfection analysis.
                                    AddLigneNDC(TABW2 & Bloc("EIEFF") & " :")
                                    If lMyNonZero OrElse lBucklingYY Then
                                        AddLigneNDC("\T20- " & Bloc("YYAXIS") & " :\T60(EI\-y\=)\-eff,II\= = " & GetStringInUnit(EIy_effII, Enum_TypeOfVariable.None) & " kN.m\+2\=")
                                    End If
                                    If lMzNonZero OrElse lBucklingZZ Then
                                        AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " :\T60(EI\-z\=)\-eff,II\= = " & GetStringInUnit(EIz_effII, Enum_TypeOfVariable.None) & " kN.m\+2\=")
                                    End If
                                    SauteLigne()
                                    ' The beta and k factors exist only for the approximate
                                    ' method, so they are printed only then.
                                    If .ECFactors.SecondOrder = Enum_SecondOrder.Approached Then
                                        AddLigneNDC(TABW2 & Bloc("FACTORBETA") & " :")
                                        If lMyNonZero OrElse lBucklingYY Then
                                            AddLigneNDC("\T20- " & Bloc("YYAXIS") & " :\T60\Sb\s\-y\= = " & GetStringInUnit(BetaY, Enum_TypeOfVariable.None))
                                        End If
                                        If lMzNonZero OrElse lBucklingZZ Then
                                            AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " :\T60\Sb\s\-z\= = " & GetStringInUnit(BetaZ, Enum_TypeOfVariable.None))
                                        End If
                                        SauteLigne()
                                        If lMyNonZero OrElse lBucklingYY Then
                                            AddLigneNDC(TABW2 & Bloc("NCRY") & " :\T68N\-cr,y,II\= = " & GetStringInUnit(coef_Ely2nd_Ap2eY, Enum_TypeOfVariable.Force, True))
                                        End If
                                        If lMzNonZero OrElse lBucklingZZ Then
                                            AddLigneNDC(TABW2 & Bloc("NCRZ") & " :\T68N\-cr,z,II\= = " & GetStringInUnit(coef_Elz2nd_Ap2eZ, Enum_TypeOfVariable.Force, True))
                                        End If
                                        SauteLigne()
                                        AddLigneNDC(TABW2 & Bloc("FACTORK") & " (" & Bloc("ENDMOMENTS") & ") :")
                                        If lMyNonZero OrElse lBucklingYY Then
                                            AddLigneNDC("\T20- " & Bloc("YYAXIS") & " :\T60k\-1,y\= = " & GetStringInUnit(k1y, Enum_TypeOfVariable.None))
                                        End If
                                        If lMzNonZero OrElse lBucklingZZ Then
                                            AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " :\T60k\-1,z\= = " & GetStringInUnit(k1z, Enum_TypeOfVariable.None))
                                        End If
                                        SauteLigne()
                                        AddLigneNDC(TABW2 & Bloc("FACTORK") & " (" & Bloc("OTHERMOMENTS") & ") :")
                                        If lMyNonZero OrElse lBucklingYY Then
                                            AddLigneNDC("\T20- " & Bloc("YYAXIS") & " :\T60k\-2,y\= = " & GetStringInUnit(k2y, Enum_TypeOfVariable.None))
                                        End If
                                        If lMzNonZero OrElse lBucklingZZ Then
                                            AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " :\T60k\-2,z\= = " & GetStringInUnit(k2z, Enum_TypeOfVariable.None))
                                        End If
                                        SauteLigne()
                                    End If
                                    ' Each governing value is followed by the imperfection sign
                                    ' recorded during the maximum search.
                                    AddLigneNDC(TABW2 & Bloc("CRITERION") & " max :")
                                    If lMyNonZero OrElse lBucklingYY Then
                                        If ImperfectionULS_Tempo(0) = 0 Then
                                            AddLigneNDC("\T20- " & Bloc("YYAXIS") & " (" & Bloc("AT") & " x = " & GetStringInUnit(xSectionCombi(8), Enum_TypeOfVariable.Length, True) & "; +e\-0,z\=) :\T60\SG\s\-b,My,N,max\= \T68" & CriteriaInNDC(MyN_ULS(8)))
                                        Else
                                            AddLigneNDC("\T20- " & Bloc("YYAXIS") & " (" & Bloc("AT") & " x = " & GetStringInUnit(xSectionCombi(8), Enum_TypeOfVariable.Length, True) & "; -e\-0,z\=) :\T60\SG\s\-b,My,N,max\= \T68" & CriteriaInNDC(MyN_ULS(8)))
                                        End If
                                        SauteLigne()
                                    End If
                                    If lMzNonZero OrElse lBucklingZZ Then
                                        If ImperfectionULS_Tempo(1) = 0 Then
                                            AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " (" & Bloc("AT") & " x = " & GetStringInUnit(xSectionCombi(9), Enum_TypeOfVariable.Length, True) & "; +e\-0,y\=) :\T60\SG\s\-b,Mz,N,max\= \T68" & CriteriaInNDC(MyN_ULS(9)))
                                        Else
                                            AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " (" & Bloc("AT") & " x = " & GetStringInUnit(xSectionCombi(9), Enum_TypeOfVariable.Length, True) & "; -e\-0,y\=) :\T60\SG\s\-b,Mz,N,max\= \T68" & CriteriaInNDC(MyN_ULS(9)))
                                        End If
                                        SauteLigne()
                                    End If
                                    If lMyNonZero OrElse lBucklingYY Then
                                        If lMzNonZero OrElse lBucklingZZ Then
                                            ' Codes 0 to 3 map to +e0,y, −e0,y, +e0,z and −e0,z,
                                            ' matching the order of the interaction search.
                                            Select Case ImperfectionULS_Tempo(2)
                                                Case 0
                                                    AddLigneNDC("\T20- " & Bloc("INTERACTION") & " (" & Bloc("AT") & " x = " & GetStringInUnit(xSectionCombi(10), Enum_TypeOfVariable.Length, True) & "; +e\-0,y\=) :\T60\SG\s\-b,My,Mz,N,max\= \T68" & CriteriaInNDC(MyN_ULS(10)))
                                                Case 1
                                                    AddLigneNDC("\T20- " & Bloc("INTERACTION") & " (" & Bloc("AT") & " x = " & GetStringInUnit(xSectionCombi(10), Enum_TypeOfVariable.Length, True) & "; -e\-0,y\=) :\T60\SG\s\-b,My,Mz,N,max\= \T68" & CriteriaInNDC(MyN_ULS(10)))
                                                Case 2
                                                    AddLigneNDC("\T20- " & Bloc("INTERACTION") & " (" & Bloc("AT") & " x = " & GetStringInUnit(xSectionCombi(10), Enum_TypeOfVariable.Length, True) & "; +e\-0,z\=) :\T60\SG\s\-b,My,Mz,N,max\= \T68" & CriteriaInNDC(MyN_ULS(10)))
                                                Case 3
                                                    AddLigneNDC("\T20- " & Bloc("INTERACTION") & " (" & Bloc("AT") & " x = " & GetStringInUnit(xSectionCombi(10), Enum_TypeOfVariable.Length, True) & "; -e\-0,z\=) :\T60\SG\s\-b,My,Mz,N,max\= \T68" & CriteriaInNDC(MyN_ULS(10)))
                                            End Select
                                            SauteLigne()
                                        End If
                                    End If

                                    ' Imperfection tables use eight columns summing to 64, giving
                                    ' an offset of 18. Their header spans two rows, symbols then
                                    ' units, and both rows are repeated on every continuation
                                    ' page.
                                    If NiveauNDC = Enum_NiveauDetailNDC.Detaillee OrElse (NiveauNDC = Enum_NiveauDetailNDC.Perso AndAlso .NDCperso.lULS_Details) Then
                                        colWidthsB = New Integer() {6, 8, 8, 8, 8, 10, 8, 8}
                                        nbColonnes = colWidthsB.GetUpperBound(0) + 1
                                        LargeurTotale = 0
                                        For iCol = 0 To colWidthsB.GetUpperBound(0)
                                            LargeurTotale += colWidthsB(iCol)
                                        Next iCol
                                        If lMyNonZero OrElse lBucklingYY Then
                                            ' Tableau imperfection +e0,z
                                            If nbLignes + 4 > MAXLIGNEPPAG Then
                                                SautePage()
                                            End If
                                            ' Table for bending about y with +e0,z. The rows show
                                            ' the buckled shear, the resulting rho, the neutral
                                            ' axis and the resistant and design moments of the +e0
                                            ' variant.
                                            AddLegendeTableau(50, Bloc("BUCKLINGMNV") & " (" & Bloc("IMPERFECTIONYPOS") & ").", False)
                                            AddLigneNDC("\TABLEAU " & Format(50 - CInt(LargeurTotale / 2), "00"))
                                            InitialiseLigne(nbColonnes, HLIGNEENTETE)
                                            AddCelluleFond(colWidthsB(0), 7, PositionTexteInCell.Centre, Bloc("SECTIONNO"))
                                            AddCelluleFond(colWidthsB(1), 7, PositionTexteInCell.Centre, "x")
                                            AddCelluleFond(colWidthsB(2), 7, PositionTexteInCell.Centre, "V\-z,Ed\=")
                                            AddCelluleFond(colWidthsB(3), 7, PositionTexteInCell.Centre, "\Sr\s\-z\=")
                                            AddCelluleFond(colWidthsB(4), 7, PositionTexteInCell.Centre, "z\-ANP\=")
                                            AddCelluleFond(colWidthsB(5), 7, PositionTexteInCell.Centre, "M\-y,b,NV,Rd\=")
                                            AddCelluleFond(colWidthsB(6), 7, PositionTexteInCell.Centre, "M\-y,b,Ed\=")
                                            AddCelluleFond(colWidthsB(7), 7, PositionTexteInCell.Centre, "\SG\s \-b,My,N\=")
                                            InitialiseLigne(nbColonnes, HLIGNEENTETE)
                                            AddCelluleFond(colWidthsB(0), 13, PositionTexteInCell.Centre, String.Empty)
                                            AddCelluleFond(colWidthsB(1), 13, PositionTexteInCell.Centre, "(m)")
                                            AddCelluleFond(colWidthsB(2), 13, PositionTexteInCell.Centre, "(kN)")
                                            AddCelluleFond(colWidthsB(3), 13, PositionTexteInCell.Centre, String.Empty)
                                            AddCelluleFond(colWidthsB(4), 13, PositionTexteInCell.Centre, "(mm)")
                                            AddCelluleFond(colWidthsB(5), 13, PositionTexteInCell.Centre, "(kN.m)")
                                            AddCelluleFond(colWidthsB(6), 13, PositionTexteInCell.Centre, "(kN.m)")
                                            AddCelluleFond(colWidthsB(7), 13, PositionTexteInCell.Centre, String.Empty)
                                            For i = 0 To indiceN
                                                InitialiseLigne(nbColonnes, HLIGNE)
                                                AddCellule(colWidthsB(0), 15, PositionTexteInCell.Centre, CStr(i + 1))
                                                AddCellule(colWidthsB(1), 15, PositionTexteInCell.Centre, GetStringInUnit(CalculationsVariables.xSections(i), Enum_TypeOfVariable.Length))
                                                ' The signed buckled shear of larger magnitude is
                                                ' shown. Its rho is computed against the GammaM0
                                                ' resistance AvzRd_Mz, the same divisor as the
                                                ' section tables.
                                                If IsGreaterOrEqual(Math.Abs(VEd_bYp(i, 0)), Math.Abs(VEd_bYp(i, 1))) Then
                                                    VEdz = VEd_bYp(i, 0)
                                                Else
                                                    VEdz = VEd_bYp(i, 1)
                                                End If
                                                AddCellule(colWidthsB(2), 15, PositionTexteInCell.Centre, Format(VEdz, "0.000"))
                                                If Math.Abs(VEdz) / AvzRd_Mz > 0.5 Then
                                                    AddCellule(colWidthsB(3), 15, PositionTexteInCell.Centre, Format((2.0 * Math.Abs(VEdz) / AvzRd_Mz - 1.0) ^ 2, "0.000"))
                                                Else
                                                    AddCellule(colWidthsB(3), 15, PositionTexteInCell.Centre, Format(0, "0.0"))
                                                End If
                                                ' These columns read the +e0 arrays filled in the
                                                ' imperfection pass. For an axis not analysed the
                                                ' table is not written, so the zero entries never
                                                ' appear.
                                                AddCellule(colWidthsB(4), 15, PositionTexteInCell.Centre, Format(zANP_bp(i) * 1000.0, "0.0"))
                                                AddCellule(colWidthsB(5), 15, PositionTexteInCell.Centre, Format(MyNVRd_bp(i), "0.00"))
                                                AddCellule(colWidthsB(6), 15, PositionTexteInCell.Centre, Format(MEd_bYp(i), "0.00"))
                                                AddCellule(colWidthsB(7), 15, PositionTexteInCell.Centre, Format(GammabMyNp(i), "0.000"))
                                                ' Same page-break rule as the other tables: close,
                                                ' new page, repeat the legend flagged as continued,
                                                ' then both header rows.
                                                If nbLignes > MAXLIGNEPPAG AndAlso i < indiceN Then
                                                    FinTableau()
                                                    SautePage()
                                                    If nbLignes + 4 > MAXLIGNEPPAG Then
                                                        SautePage()
                                                    End If
                                                    AddLegendeTableau(50, Bloc("BUCKLINGMNV") & " (" & Bloc("IMPERFECTIONYPOS") & ").", True)
                                                    AddLigneNDC("\TABLEAU " & Format(50 - CInt(LargeurTotale / 2), "00"))
                                                    InitialiseLigne(nbColonnes, HLIGNEENTETE)
                                                    AddCelluleFond(colWidthsB(0), 7, PositionTexteInCell.Centre, Bloc("SECTIONNO"))
                                                    AddCelluleFond(colWidthsB(1), 7, PositionTexteInCell.Centre, "x")
                                                    AddCelluleFond(colWidthsB(2), 7, PositionTexteInCell.Centre, "V\-z,Ed\=")
                                                    AddCelluleFond(colWidthsB(3), 7, PositionTexteInCell.Centre, "\Sr\s\-z\=")
                                                    AddCelluleFond(colWidthsB(4), 7, PositionTexteInCell.Centre, "z\-ANP\=")
                                                    AddCelluleFond(colWidthsB(5), 7, PositionTexteInCell.Centre, "M\-y,b,NV,Rd\=")
                                                    AddCelluleFond(colWidthsB(6), 7, PositionTexteInCell.Centre, "M\-y,b,Ed\=")
                                                    AddCelluleFond(colWidthsB(7), 7, PositionTexteInCell.Centre, "\SG\s \-b,My,N\=")
                                                    InitialiseLigne(nbColonnes, HLIGNEENTETE)
                                                    AddCelluleFond(colWidthsB(0), 13, PositionTexteInCell.Centre, String.Empty)
                                                    AddCelluleFond(colWidthsB(1), 13, PositionTexteInCell.Centre, "(m)")
                                                    AddCelluleFond(colWidthsB(2), 13, PositionTexteInCell.Centre, "(kN)")
                                                    AddCelluleFond(colWidthsB(3), 13, PositionTexteInCell.Centre, String.Empty)
                                                    AddCelluleFond(colWidthsB(4), 13, PositionTexteInCell.Centre, "(mm)")
                                                    AddCelluleFond(colWidthsB(5), 13, PositionTexteInCell.Centre, "(kN.m)")
                                                    AddCelluleFond(colWidthsB(6), 13, PositionTexteInCell.Centre, "(kN.m)")
                                                    AddCelluleFond(colWidthsB(7), 13, PositionTexteInCell.Centre, String.Empty)
                                                End If
                                            Next i
                                            FinTableau()
                                            SauteLigne()

                                            ' Tableau imperfection -e0,z
                                            If nbLignes + 4 > MAXLIGNEPPAG Then
                                                SautePage()
                                            End If
                                            ' Table for bending about y with −e0,z, built from the
                                            ' m arrays.
                                            AddLegendeTableau(50, Bloc("BUCKLINGMNV") & " (" & Bloc("IMPERFECTIONYNEG") & ").", False)
                                            AddLigneNDC("\TABLEAU " & Format(50 - CInt(LargeurTotale / 2), "00"))
                                            InitialiseLigne(nbColonnes, HLIGNEENTETE)
                                            AddCelluleFond(colWidthsB(0), 7, PositionTexteInCell.Centre, Bloc("SECTIONNO"))
                                            AddCelluleFond(colWidthsB(1), 7, PositionTexteInCell.Centre, "x")
                                            AddCelluleFond(colWidthsB(2), 7, PositionTexteInCell.Centre, "V\-z,Ed\=")
                                            AddCelluleFond(colWidthsB(3), 7, PositionTexteInCell.Centre, "\Sr\s\-z\=")
                                            AddCelluleFond(colWidthsB(4), 7, PositionTexteInCell.Centre, "z\-ANP\=")
                                            AddCelluleFond(colWidthsB(5), 7, PositionTexteInCell.Centre, "M\-y,b,NV,Rd\=")
                                            AddCelluleFond(colWidthsB(6), 7, PositionTexteInCell.Centre, "M\-y,b,Ed\=")
                                            AddCelluleFond(colWidthsB(7), 7, PositionTexteInCell.Centre, "\SG\s \-b,My,N\=")
                                            InitialiseLigne(nbColonnes, HLIGNEENTETE)
                                            AddCelluleFond(colWidthsB(0), 13, PositionTexteInCell.Centre, String.Empty)
                                            AddCelluleFond(colWidthsB(1), 13, PositionTexteInCell.Centre, "(m)")
                                            AddCelluleFond(colWidthsB(2), 13, PositionTexteInCell.Centre, "(kN)")
                                            AddCelluleFond(colWidthsB(3), 13, PositionTexteInCell.Centre, String.Empty)
                                            AddCelluleFond(colWidthsB(4), 13, PositionTexteInCell.Centre, "(mm)")
                                            AddCelluleFond(colWidthsB(5), 13, PositionTexteInCell.Centre, "(kN.m)")
                                            AddCelluleFond(colWidthsB(6), 13, PositionTexteInCell.Centre, "(kN.m)")
                                            AddCelluleFond(colWidthsB(7), 13, PositionTexteInCell.Centre, String.Empty)
                                            For i = 0 To indiceN
                                                InitialiseLigne(nbColonnes, HLIGNE)
                                                AddCellule(colWidthsB(0), 15, PositionTexteInCell.Centre, CStr(i + 1))
                                                AddCellule(colWidthsB(1), 15, PositionTexteInCell.Centre, GetStringInUnit(CalculationsVariables.xSections(i), Enum_TypeOfVariable.Length))
                                                If IsGreaterOrEqual(Math.Abs(VEd_bYm(i, 0)), Math.Abs(VEd_bYm(i, 1))) Then
                                                    VEdz = VEd_bYm(i, 0)
                                                Else
                                                    VEdz = VEd_bYm(i, 1)
                                                End If
                                                AddCellule(colWidthsB(2), 15, PositionTexteInCell.Centre, Format(VEdz, "0.000"))
                                                If Math.Abs(VEdz) / AvzRd_Mz > 0.5 Then
                                                    AddCellule(colWidthsB(3), 15, PositionTexteInCell.Centre, Format((2.0 * Math.Abs(VEdz) / AvzRd_Mz - 1.0) ^ 2, "0.000"))
                                                Else
                                                    AddCellule(colWidthsB(3), 15, PositionTexteInCell.Centre, Format(0, "0.0"))
                                                End If
                                                AddCellule(colWidthsB(4), 15, PositionTexteInCell.Centre, Format(zANP_bm(i) * 1000.0, "0.0"))
                                                AddCellule(colWidthsB(5), 15, PositionTexteInCell.Centre, Format(MyNVRd_bm(i), "0.00"))
                                                AddCellule(colWidthsB(6), 15, PositionTexteInCell.Centre, Format(MEd_bYm(i), "0.00"))
                                                AddCellule(colWidthsB(7), 15, PositionTexteInCell.Centre, Format(GammabMyNm(i), "0.000"))
                                                If nbLignes > MAXLIGNEPPAG AndAlso i < indiceN Then
                                                    FinTableau()
                                                    SautePage()
                                                    If nbLignes + 4 > MAXLIGNEPPAG Then
                                                        SautePage()
                                                    End If
                                                    AddLegendeTableau(50, Bloc("BUCKLINGMNV") & " (" & Bloc("IMPERFECTIONYNEG") & ").", True)
                                                    AddLigneNDC("\TABLEAU " & Format(50 - CInt(LargeurTotale / 2), "00"))
                                                    InitialiseLigne(nbColonnes, HLIGNEENTETE)
                                                    AddCelluleFond(colWidthsB(0), 7, PositionTexteInCell.Centre, Bloc("SECTIONNO"))
                                                    AddCelluleFond(colWidthsB(1), 7, PositionTexteInCell.Centre, "x")
                                                    AddCelluleFond(colWidthsB(2), 7, PositionTexteInCell.Centre, "V\-z,Ed\=")
                                                    AddCelluleFond(colWidthsB(3), 7, PositionTexteInCell.Centre, "\Sr\s\-z\=")
                                                    AddCelluleFond(colWidthsB(4), 7, PositionTexteInCell.Centre, "z\-ANP\=")
                                                    AddCelluleFond(colWidthsB(5), 7, PositionTexteInCell.Centre, "M\-y,b,NV,Rd\=")
                                                    AddCelluleFond(colWidthsB(6), 7, PositionTexteInCell.Centre, "M\-y,b,Ed\=")
                                                    AddCelluleFond(colWidthsB(7), 7, PositionTexteInCell.Centre, "\SG\s \-b,My,N\=")
                                                    InitialiseLigne(nbColonnes, HLIGNEENTETE)
                                                    AddCelluleFond(colWidthsB(0), 13, PositionTexteInCell.Centre, String.Empty)
                                                    AddCelluleFond(colWidthsB(1), 13, PositionTexteInCell.Centre, "(m)")
                                                    AddCelluleFond(colWidthsB(2), 13, PositionTexteInCell.Centre, "(kN)")
                                                    AddCelluleFond(colWidthsB(3), 13, PositionTexteInCell.Centre, String.Empty)
                                                    AddCelluleFond(colWidthsB(4), 13, PositionTexteInCell.Centre, "(mm)")
                                                    AddCelluleFond(colWidthsB(5), 13, PositionTexteInCell.Centre, "(kN.m)")
                                                    AddCelluleFond(colWidthsB(6), 13, PositionTexteInCell.Centre, "(kN.m)")
                                                    AddCelluleFond(colWidthsB(7), 13, PositionTexteInCell.Centre, String.Empty)
                                                End If
                                            Next i
                                            FinTableau()
                                            SauteLigne()
                                        End If
                                        If lMzNonZero OrElse lBucklingZZ Then
                                            ' Tableau imperfection +e0,y
                                            If nbLignes + 4 > MAXLIGNEPPAG Then
                                                SautePage()
                                            End If
                                            ' Tables for bending about z with ±e0,y follow the
                                            ' same layout, with the y-direction shear and the z
                                            ' resistances.
                                            AddLegendeTableau(50, Bloc("BUCKLINGMNV") & " (" & Bloc("IMPERFECTIONZPOS") & ").", False)
                                            AddLigneNDC("\TABLEAU " & Format(50 - CInt(LargeurTotale / 2), "00"))
                                            InitialiseLigne(nbColonnes, HLIGNEENTETE)
                                            AddCelluleFond(colWidthsB(0), 7, PositionTexteInCell.Centre, Bloc("SECTIONNO"))
                                            AddCelluleFond(colWidthsB(1), 7, PositionTexteInCell.Centre, "x")
                                            AddCelluleFond(colWidthsB(2), 7, PositionTexteInCell.Centre, "V\-y,Ed\=")
                                            AddCelluleFond(colWidthsB(3), 7, PositionTexteInCell.Centre, "\Sr\s\-y\=")
                                            AddCelluleFond(colWidthsB(4), 7, PositionTexteInCell.Centre, "y\-ANP\=")
                                            AddCelluleFond(colWidthsB(5), 7, PositionTexteInCell.Centre, "M\-z,b,NV,Rd\=")
                                            AddCelluleFond(colWidthsB(6), 7, PositionTexteInCell.Centre, "M\-z,b,Ed\=")
                                            AddCelluleFond(colWidthsB(7), 7, PositionTexteInCell.Centre, "\SG\s \-b,Mz,N\=")
                                            InitialiseLigne(nbColonnes, HLIGNEENTETE)
                                            AddCelluleFond(colWidthsB(0), 13, PositionTexteInCell.Centre, String.Empty)
                                            AddCelluleFond(colWidthsB(1), 13, PositionTexteInCell.Centre, "(m)")
                                            AddCelluleFond(colWidthsB(2), 13, PositionTexteInCell.Centre, "(kN)")
                                            AddCelluleFond(colWidthsB(3), 13, PositionTexteInCell.Centre, String.Empty)
                                            AddCelluleFond(colWidthsB(4), 13, PositionTexteInCell.Centre, "(mm)")
                                            AddCelluleFond(colWidthsB(5), 13, PositionTexteInCell.Centre, "(kN.m)")
                                            AddCelluleFond(colWidthsB(6), 13, PositionTexteInCell.Centre, "(kN.m)")
                                            AddCelluleFond(colWidthsB(7), 13, PositionTexteInCell.Centre, String.Empty)
                                            For i = 0 To indiceN
                                                InitialiseLigne(nbColonnes, HLIGNE)
                                                AddCellule(colWidthsB(0), 15, PositionTexteInCell.Centre, CStr(i + 1))
                                                AddCellule(colWidthsB(1), 15, PositionTexteInCell.Centre, GetStringInUnit(CalculationsVariables.xSections(i), Enum_TypeOfVariable.Length))
                                                If IsGreaterOrEqual(Math.Abs(VEd_bZp(i, 0)), Math.Abs(VEd_bZp(i, 1))) Then
                                                    VEdy = VEd_bZp(i, 0)
                                                Else
                                                    VEdy = VEd_bZp(i, 1)
                                                End If
                                                AddCellule(colWidthsB(2), 15, PositionTexteInCell.Centre, Format(VEdy, "0.000"))
                                                ' rho about z uses AvyRd_My, the shear resistance
                                                ' along y.
                                                If Math.Abs(VEdy) / AvyRd_My > 0.5 Then
                                                    AddCellule(colWidthsB(3), 15, PositionTexteInCell.Centre, Format((2.0 * Math.Abs(VEdy) / AvyRd_My - 1.0) ^ 2, "0.000"))
                                                Else
                                                    AddCellule(colWidthsB(3), 15, PositionTexteInCell.Centre, Format(0, "0.0"))
                                                End If
                                                AddCellule(colWidthsB(4), 15, PositionTexteInCell.Centre, Format(yANP_bp(i) * 1000.0, "0.0"))
                                                AddCellule(colWidthsB(5), 15, PositionTexteInCell.Centre, Format(MzNVRd_bp(i), "0.00"))
                                                AddCellule(colWidthsB(6), 15, PositionTexteInCell.Centre, Format(MEd_bZp(i), "0.00"))
                                                AddCellule(colWidthsB(7), 15, PositionTexteInCell.Centre, Format(GammabMzNp(i), "0.000"))
                                                If nbLignes > MAXLIGNEPPAG AndAlso i < indiceN Then
                                                    FinTableau()
                                                    SautePage()
                                                    If nbLignes + 4 > MAXLIGNEPPAG Then
                                                        SautePage()
                                                    End If
                                                    AddLegendeTableau(50, Bloc("BUCKLINGMNV") & " (" & Bloc("IMPERFECTIONZPOS") & ").", True)
                                                    AddLigneNDC("\TABLEAU " & Format(50 - CInt(LargeurTotale / 2), "00"))
                                                    InitialiseLigne(nbColonnes, HLIGNEENTETE)
                                                    AddCelluleFond(colWidthsB(0), 7, PositionTexteInCell.Centre, Bloc("SECTIONNO"))
                                                    AddCelluleFond(colWidthsB(1), 7, PositionTexteInCell.Centre, "x")
                                                    AddCelluleFond(colWidthsB(2), 7, PositionTexteInCell.Centre, "V\-y,Ed\=")
                                                    AddCelluleFond(colWidthsB(3), 7, PositionTexteInCell.Centre, "\Sr\s\-y\=")
                                                    AddCelluleFond(colWidthsB(4), 7, PositionTexteInCell.Centre, "y\-ANP\=")
                                                    AddCelluleFond(colWidthsB(5), 7, PositionTexteInCell.Centre, "M\-z,b,NV,Rd\=")
                                                    AddCelluleFond(colWidthsB(6), 7, PositionTexteInCell.Centre, "M\-z,b,Ed\=")
                                                    AddCelluleFond(colWidthsB(7), 7, PositionTexteInCell.Centre, "\SG\s \-b,Mz,N\=")
                                                    InitialiseLigne(nbColonnes, HLIGNEENTETE)
                                                    AddCelluleFond(colWidthsB(0), 13, PositionTexteInCell.Centre, String.Empty)
                                                    AddCelluleFond(colWidthsB(1), 13, PositionTexteInCell.Centre, "(m)")
                                                    AddCelluleFond(colWidthsB(2), 13, PositionTexteInCell.Centre, "(kN)")
                                                    AddCelluleFond(colWidthsB(3), 13, PositionTexteInCell.Centre, String.Empty)
                                                    AddCelluleFond(colWidthsB(4), 13, PositionTexteInCell.Centre, "(mm)")
                                                    AddCelluleFond(colWidthsB(5), 13, PositionTexteInCell.Centre, "(kN.m)")
                                                    AddCelluleFond(colWidthsB(6), 13, PositionTexteInCell.Centre, "(kN.m)")
                                                    AddCelluleFond(colWidthsB(7), 13, PositionTexteInCell.Centre, String.Empty)
                                                End If
                                            Next i
                                            FinTableau()
                                            SauteLigne()

                                            ' Tableau imperfection -e0,y
                                            If nbLignes + 4 > MAXLIGNEPPAG Then
                                                SautePage()
                                            End If
                                            AddLegendeTableau(50, Bloc("BUCKLINGMNV") & " (" & Bloc("IMPERFECTIONZNEG") & ").", False)
                                            AddLigneNDC("\TABLEAU " & Format(50 - CInt(LargeurTotale / 2), "00"))
                                            InitialiseLigne(nbColonnes, HLIGNEENTETE)
                                            AddCelluleFond(colWidthsB(0), 7, PositionTexteInCell.Centre, Bloc("SECTIONNO"))
                                            AddCelluleFond(colWidthsB(1), 7, PositionTexteInCell.Centre, "x")
                                            AddCelluleFond(colWidthsB(2), 7, PositionTexteInCell.Centre, "V\-y,Ed\=")
                                            AddCelluleFond(colWidthsB(3), 7, PositionTexteInCell.Centre, "\Sr\s\-y\=")
                                            AddCelluleFond(colWidthsB(4), 7, PositionTexteInCell.Centre, "y\-ANP\=")
                                            AddCelluleFond(colWidthsB(5), 7, PositionTexteInCell.Centre, "M\-z,b,NV,Rd\=")
                                            AddCelluleFond(colWidthsB(6), 7, PositionTexteInCell.Centre, "M\-z,b,Ed\=")
                                            AddCelluleFond(colWidthsB(7), 7, PositionTexteInCell.Centre, "\SG\s \-b,Mz,N\=")
                                            InitialiseLigne(nbColonnes, HLIGNEENTETE)
                                            AddCelluleFond(colWidthsB(0), 13, PositionTexteInCell.Centre, String.Empty)
                                            AddCelluleFond(colWidthsB(1), 13, PositionTexteInCell.Centre, "(m)")
                                            AddCelluleFond(colWidthsB(2), 13, PositionTexteInCell.Centre, "(kN)")
                                            AddCelluleFond(colWidthsB(3), 13, PositionTexteInCell.Centre, String.Empty)
                                            AddCelluleFond(colWidthsB(4), 13, PositionTexteInCell.Centre, "(mm)")
                                            AddCelluleFond(colWidthsB(5), 13, PositionTexteInCell.Centre, "(kN.m)")
                                            AddCelluleFond(colWidthsB(6), 13, PositionTexteInCell.Centre, "(kN.m)")
                                            AddCelluleFond(colWidthsB(7), 13, PositionTexteInCell.Centre, String.Empty)
                                            For i = 0 To indiceN
                                                InitialiseLigne(nbColonnes, HLIGNE)
                                                AddCellule(colWidthsB(0), 15, PositionTexteInCell.Centre, CStr(i + 1))
                                                AddCellule(colWidthsB(1), 15, PositionTexteInCell.Centre, GetStringInUnit(CalculationsVariables.xSections(i), Enum_TypeOfVariable.Length))
                                                If IsGreaterOrEqual(Math.Abs(VEd_bZm(i, 0)), Math.Abs(VEd_bZm(i, 1))) Then
                                                    VEdy = VEd_bZm(i, 0)
                                                Else
                                                    VEdy = VEd_bZm(i, 1)
                                                End If
                                                AddCellule(colWidthsB(2), 15, PositionTexteInCell.Centre, Format(VEdy, "0.000"))
                                                If Math.Abs(VEdy) / AvyRd_My > 0.5 Then
                                                    AddCellule(colWidthsB(3), 15, PositionTexteInCell.Centre, Format((2.0 * Math.Abs(VEdy) / AvyRd_My - 1.0) ^ 2, "0.000"))
                                                Else
                                                    AddCellule(colWidthsB(3), 15, PositionTexteInCell.Centre, Format(0, "0.0"))
                                                End If
                                                AddCellule(colWidthsB(4), 15, PositionTexteInCell.Centre, Format(yANP_bm(i) * 1000.0, "0.0"))
                                                AddCellule(colWidthsB(5), 15, PositionTexteInCell.Centre, Format(MzNVRd_bm(i), "0.00"))
                                                AddCellule(colWidthsB(6), 15, PositionTexteInCell.Centre, Format(MEd_bZm(i), "0.00"))
                                                AddCellule(colWidthsB(7), 15, PositionTexteInCell.Centre, Format(GammabMzNm(i), "0.000"))
                                                If nbLignes > MAXLIGNEPPAG AndAlso i < indiceN Then
                                                    FinTableau()
                                                    SautePage()
                                                    If nbLignes + 4 > MAXLIGNEPPAG Then
                                                        SautePage()
                                                    End If
                                                    AddLegendeTableau(50, Bloc("BUCKLINGMNV") & " (" & Bloc("IMPERFECTIONZNEG") & ").", True)
                                                    AddLigneNDC("\TABLEAU " & Format(50 - CInt(LargeurTotale / 2), "00"))
                                                    InitialiseLigne(nbColonnes, HLIGNEENTETE)
                                                    AddCelluleFond(colWidthsB(0), 7, PositionTexteInCell.Centre, Bloc("SECTIONNO"))
                                                    AddCelluleFond(colWidthsB(1), 7, PositionTexteInCell.Centre, "x")
                                                    AddCelluleFond(colWidthsB(2), 7, PositionTexteInCell.Centre, "V\-y,Ed\=")
                                                    AddCelluleFond(colWidthsB(3), 7, PositionTexteInCell.Centre, "\Sr\s\-y\=")
                                                    AddCelluleFond(colWidthsB(4), 7, PositionTexteInCell.Centre, "y\-ANP\=")
                                                    AddCelluleFond(colWidthsB(5), 7, PositionTexteInCell.Centre, "M\-z,b,NV,Rd\=")
                                                    AddCelluleFond(colWidthsB(6), 7, PositionTexteInCell.Centre, "M\-z,b,Ed\=")
                                                    AddCelluleFond(colWidthsB(7), 7, PositionTexteInCell.Centre, "\SG\s \-b,Mz,N\=")
                                                    InitialiseLigne(nbColonnes, HLIGNEENTETE)
                                                    AddCelluleFond(colWidthsB(0), 13, PositionTexteInCell.Centre, String.Empty)
                                                    AddCelluleFond(colWidthsB(1), 13, PositionTexteInCell.Centre, "(m)")
                                                    AddCelluleFond(colWidthsB(2), 13, PositionTexteInCell.Centre, "(kN)")
                                                    AddCelluleFond(colWidthsB(3), 13, PositionTexteInCell.Centre, String.Empty)
                                                    AddCelluleFond(colWidthsB(4), 13, PositionTexteInCell.Centre, "(mm)")
                                                    AddCelluleFond(colWidthsB(5), 13, PositionTexteInCell.Centre, "(kN.m)")
                                                    AddCelluleFond(colWidthsB(6), 13, PositionTexteInCell.Centre, "(kN.m)")
                                                    AddCelluleFond(colWidthsB(7), 13, PositionTexteInCell.Centre, String.Empty)
                                                End If
                                            Next i
                                            FinTableau()
                                            SauteLigne()
                                        End If
                                        If lMyNonZero OrElse lBucklingYY Then
                                            If lMzNonZero OrElse lBucklingZZ Then
                                                ' Tableau d'interaction
                                                colWidthsI = New Integer() {6, 8, 12, 12, 12, 12}
                                                ' The interaction table has six columns summing to
                                                ' 62, giving an offset of 19. It appears only when
                                                ' both axes were analysed, since the four sums exist
                                                ' only then.
                                                nbColonnes = colWidthsI.GetUpperBound(0) + 1
                                                LargeurTotale = 0
                                                For iCol = 0 To colWidthsI.GetUpperBound(0)
                                                    LargeurTotale += colWidthsI(iCol)
                                                Next iCol
                                                If nbLignes + 4 > MAXLIGNEPPAG Then
                                                    SautePage()
                                                End If
                                                AddLegendeTableau(50, Bloc("BUCKLINGMNV") & " (" & Bloc("INTERACTION") & ").", False)
                                                AddLigneNDC("\TABLEAU " & Format(50 - CInt(LargeurTotale / 2), "00"))
                                                InitialiseLigne(nbColonnes, HLIGNEENTETE)
                                                AddCelluleFond(colWidthsI(0), 7, PositionTexteInCell.Centre, Bloc("SECTIONNO"))
                                                AddCelluleFond(colWidthsI(1), 7, PositionTexteInCell.Centre, "x")
                                                AddCelluleFond(colWidthsI(2), 7, PositionTexteInCell.Centre, "\SG\s \-b,My,Mz,N\=\+(+ey)\=")
                                                AddCelluleFond(colWidthsI(3), 7, PositionTexteInCell.Centre, "\SG\s \-b,My,Mz,N\=\+(-ey)\=")
                                                AddCelluleFond(colWidthsI(4), 7, PositionTexteInCell.Centre, "\SG\s \-b,My,Mz,N\=\+(+ez)\=")
                                                AddCelluleFond(colWidthsI(5), 7, PositionTexteInCell.Centre, "\SG\s \-b,My,Mz,N\=\+(-ez)\=")
                                                InitialiseLigne(nbColonnes, HLIGNEENTETE)
                                                AddCelluleFond(colWidthsI(0), 13, PositionTexteInCell.Centre, String.Empty)
                                                AddCelluleFond(colWidthsI(1), 13, PositionTexteInCell.Centre, "(m)")
                                                AddCelluleFond(colWidthsI(2), 13, PositionTexteInCell.Centre, String.Empty)
                                                AddCelluleFond(colWidthsI(3), 13, PositionTexteInCell.Centre, String.Empty)
                                                AddCelluleFond(colWidthsI(4), 13, PositionTexteInCell.Centre, String.Empty)
                                                AddCelluleFond(colWidthsI(5), 13, PositionTexteInCell.Centre, String.Empty)
                                                For i = 0 To indiceN
                                                    InitialiseLigne(nbColonnes, HLIGNE)
                                                    AddCellule(colWidthsI(0), 15, PositionTexteInCell.Centre, CStr(i + 1))
                                                    AddCellule(colWidthsI(1), 15, PositionTexteInCell.Centre, GetStringInUnit(CalculationsVariables.xSections(i), Enum_TypeOfVariable.Length))
                                                    ' The four columns follow the same order as the
                                                    ' codes 0 to 3 used to report the governing
                                                    ' interaction.
                                                    AddCellule(colWidthsI(2), 15, PositionTexteInCell.Centre, Format(GammabMyMzN_pey(i), "0.000"))
                                                    AddCellule(colWidthsI(3), 15, PositionTexteInCell.Centre, Format(GammabMyMzN_mey(i), "0.000"))
                                                    AddCellule(colWidthsI(4), 15, PositionTexteInCell.Centre, Format(GammabMyMzN_pez(i), "0.000"))
                                                    AddCellule(colWidthsI(5), 15, PositionTexteInCell.Centre, Format(GammabMyMzN_mez(i), "0.000"))
                                                    If nbLignes > MAXLIGNEPPAG AndAlso i < indiceN Then
                                                        FinTableau()
                                                        SautePage()
                                                        If nbLignes + 4 > MAXLIGNEPPAG Then
                                                            SautePage()
                                                        End If
                                                        AddLegendeTableau(50, Bloc("BUCKLINGMNV") & " (" & Bloc("INTERACTION") & ").", True)
                                                        AddLigneNDC("\TABLEAU " & Format(50 - CInt(LargeurTotale / 2), "00"))
                                                        InitialiseLigne(nbColonnes, HLIGNEENTETE)
                                                        AddCelluleFond(colWidthsI(0), 7, PositionTexteInCell.Centre, Bloc("SECTIONNO"))
                                                        AddCelluleFond(colWidthsI(1), 7, PositionTexteInCell.Centre, "x")
                                                        AddCelluleFond(colWidthsI(2), 7, PositionTexteInCell.Centre, "\SG\s \-b,My,Mz,N\=\+(+ey)\=")
                                                        AddCelluleFond(colWidthsI(3), 7, PositionTexteInCell.Centre, "\SG\s \-b,My,Mz,N\=\+(-ey)\=")
                                                        AddCelluleFond(colWidthsI(4), 7, PositionTexteInCell.Centre, "\SG\s \-b,My,Mz,N\=\+(+ez)\=")
                                                        AddCelluleFond(colWidthsI(5), 7, PositionTexteInCell.Centre, "\SG\s \-b,My,Mz,N\=\+(-ez)\=")
                                                        InitialiseLigne(nbColonnes, HLIGNEENTETE)
                                                        AddCelluleFond(colWidthsI(0), 13, PositionTexteInCell.Centre, String.Empty)
                                                        AddCelluleFond(colWidthsI(1), 13, PositionTexteInCell.Centre, "(m)")
                                                        AddCelluleFond(colWidthsI(2), 13, PositionTexteInCell.Centre, String.Empty)
                                                        AddCelluleFond(colWidthsI(3), 13, PositionTexteInCell.Centre, String.Empty)
                                                        AddCelluleFond(colWidthsI(4), 13, PositionTexteInCell.Centre, String.Empty)
                                                        AddCelluleFond(colWidthsI(5), 13, PositionTexteInCell.Centre, String.Empty)
                                                    End If
                                                Next i
                                                FinTableau()
                                                SauteLigne()
                                            End If
                                        End If
                                    End If
                                Else
                                    ' Converged, but the combination failed N or V. The message
                                    ' lists the failing ratios, and the trailing comma is removed.
                                    message = Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & " : "
                                    If MyN_ULS(0) > 1.0 Then
                                        message &= " \SG\s\-N\= > 1,"
                                    End If
                                    If MyN_ULS(1) > 1.0 Then
                                        message &= " \SG\s\-Vz\= > 1,"
                                    End If
                                    If MyN_ULS(2) > 1.0 Then
                                        message &= " \SG\s\-Vy\= > 1,"
                                    End If
                                    message = message.Remove(message.Length - 1, 1)
                                    AddLigneNDC("\T20" & message)
                                End If
                            Else
                                ' Elancement hors du domaine d'application
                                If PCRy > 2.0 Then
                                    ' The slenderness exceeded 2. Each axis beyond the limit gets
                                    ' its stiffness, critical load and slenderness, followed by
                                    ' the out-of-scope note. An axis at or below the limit is not
                                    ' printed.
                                    AddTitre(3, Bloc("BUCKLINGY"))
                                    AddLigneNDC(TABW2 & Bloc("ECEFF") & " :\T68E\-c,eff\= = " & GetStringInUnit(EceffValue / 1000.0, Enum_TypeOfVariable.None) & " MPa")
                                    SauteLigne()
                                    AddLigneNDC(TABW2 & Bloc("EIEFF") & " :\T68(EI\-y\=)\-eff\= = " & GetStringInUnit(EIy_eff, Enum_TypeOfVariable.None) & " kN.m\+2\=")
                                    SauteLigne()
                                    AddLigneNDC(TABW2 & Bloc("NCRY") & " :\T68N\-cr,y\= = " & GetStringInUnit(coef_Ely2nd, Enum_TypeOfVariable.Force, True))
                                    SauteLigne()
                                    AddLigneNDC(TABW2 & Bloc("SLENDERNESS") & " :\T68\Sl\s\-y\= = " & GetStringInUnit(PCRy, Enum_TypeOfVariable.None))
                                    SauteLigne()
                                    AddLigneNDC(TABW2 & Bloc("OUTOFSCOPE") & " " & Bloc("BECAUSE") & " :\T68\Sl\s\-y\= > 2,0")
                                End If
                                If PCRz > 2.0 Then
                                    AddTitre(3, Bloc("BUCKLINGZ"))
                                    AddLigneNDC(TABW2 & Bloc("ECEFF") & " :\T68E\-c,eff\= = " & GetStringInUnit(EceffValue / 1000.0, Enum_TypeOfVariable.None) & " MPa")
                                    SauteLigne()
                                    AddLigneNDC(TABW2 & Bloc("EIEFF") & " :\T68(EI\-z\=)\-eff\= = " & GetStringInUnit(EIz_eff, Enum_TypeOfVariable.None) & " kN.m\+2\=")
                                    SauteLigne()
                                    AddLigneNDC(TABW2 & Bloc("NCRZ") & " :\T68N\-cr,z\= = " & GetStringInUnit(coef_Elz2nd, Enum_TypeOfVariable.Force, True))
                                    SauteLigne()
                                    AddLigneNDC(TABW2 & Bloc("SLENDERNESS") & " :\T68\Sl\s\-z\= = " & GetStringInUnit(PCRz, Enum_TypeOfVariable.None))
                                    SauteLigne()
                                    AddLigneNDC(TABW2 & Bloc("OUTOFSCOPE") & " " & Bloc("BECAUSE") & " :\T68\Sl\s\-z\= > 2,0")
                                End If
                            End If
                        End If
                    End If
                Next iCombi

                ' Résultats pour le tableau A3C
                '******************************
                If lTableA3C Then
                    ' NMax is the smallest of the section resistance and, where the buckling
                    ' criteria were evaluated, the two buckling resistances. These variables hold
                    ' the values of the last combination analysed. With 2500, 2100 and 1900, NMax
                    ' = 1900 and the criterion code is 3.
                    NMax = Math.Min(NplyRd, NplzRd)
                    If GammaULS(6) > -1.0 Then
                        NMax = Math.Min(NMax, NbyRd)
                    End If
                    If GammaULS(7) > -1.0 Then
                        NMax = Math.Min(NMax, NbzRd)
                    End If
                    If lLimiteLambda Then
                        ' Error code 0 comes with NMAX and a criterion code: 1 for the section, 2
                        ' for buckling about y, and 3 otherwise. A slenderness above 2 writes only
                        ' error code 102.
                        LinesA3CR.Add("ERRORCODE    = " & CStr(0))
                        LinesA3CR.Add("NMAX         = " & Format(NMax, "0.00"))
                        ' The codes are chosen by comparing NMax with each resistance within
                        ' 0.00001, so when the section resistance ties with a buckling one, code 1
                        ' wins.
                        If Math.Abs(NMax - Math.Min(NplyRd, NplzRd)) <= 0.00001 Then
                            LinesA3CR.Add("CRITERION    = " & CStr(1))
                        ElseIf GammaULS(6) > -1.0 AndAlso Math.Abs(NMax - NbyRd) <= 0.00001 Then
                            LinesA3CR.Add("CRITERION    = " & CStr(2))
                        ElseIf GammaULS(7) > -1.0 Then
                            LinesA3CR.Add("CRITERION    = " & CStr(3))
                        End If
                    Else
                        LinesA3CR.Add("ERRORCODE    = " & CStr(102))
                    End If
                End If

                ' Synthèse des vérifications ELU
                '*******************************
                If NiveauNDC <> Enum_NiveauDetailNDC.None Then
                    ' Synthesis. Each criterion is written both to the report and to LinesA3CR.
                    ' The combination number is the stored index + 1 on two digits, so index 0
                    ' reads ULS01, followed by the abscissa in metres.
                    If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse .NDCperso.lULS_Synthesis Then
                        AddTitre(2, Bloc("SYNTHESIS"))
                        LinesA3CR.Add("ULS VERIFICATIONS")
                        ' The whole synthesis depends on lLimiteLambda. A slenderness above 2 in
                        ' any combination replaces it with one out-of-scope line.
                        If lLimiteLambda Then
                            AddLigneNDC(TABW2 & Bloc("AXIAL") & " (" & Bloc("COMBINATION") & " " & Bloc("ULS") & Format(indCombULS(0) + 1, "00") & ", " & Bloc("AT") & " x = " & GetStringInUnit(xSection(0), Enum_TypeOfVariable.Length, True) & ") :")
                            AddLigneNDC("\T60\SG\s\-N,max\=\T68" & CriteriaInNDC(GammaULS(0)))
                            LinesA3CR.Add("  GAMMAN             = " & GetStringInUnit(GammaULS(0), Enum_TypeOfVariable.None) & " (x = " & GetStringInUnit(xSection(0), Enum_TypeOfVariable.None) & " m, ULS" & Format(indCombULS(0) + 1, "00") & ")")
                            SauteLigne()
                            AddLigneNDC(TABW2 & Bloc("SHEAR") & " :")
                            ' The shear lines follow the cumulative flags. Zero shear everywhere
                            ' gives a single no-verification line, labelled GAMMAVY in LinesA3CR.
                            If lVyNonZero OrElse lVzNonZero Then
                                If lVzNonZero Then
                                    AddLigneNDC("\T20- " & Bloc("ALONGZZ") & " (" & Bloc("COMBINATION") & " " & Bloc("ULS") & Format(indCombULS(1) + 1, "00") & ", " & Bloc("AT") & " x = " & GetStringInUnit(xSection(1), Enum_TypeOfVariable.Length, True) & ") : ")
                                    AddLigneNDC("\T60\SG\s\-Vz,max\=\T68" & CriteriaInNDC(GammaULS(1)))
                                    LinesA3CR.Add("  GAMMAVZ            = " & GetStringInUnit(GammaULS(1), Enum_TypeOfVariable.None) & " (x = " & GetStringInUnit(xSection(1), Enum_TypeOfVariable.None) & " m, ULS" & Format(indCombULS(1) + 1, "00") & ")")
                                End If
                                If lVyNonZero Then
                                    AddLigneNDC("\T20- " & Bloc("ALONGYY") & " (" & Bloc("COMBINATION") & " " & Bloc("ULS") & Format(indCombULS(2) + 1, "00") & ", " & Bloc("AT") & " x = " & GetStringInUnit(xSection(2), Enum_TypeOfVariable.Length, True) & ") : ")
                                    AddLigneNDC("\T60\SG\s\-Vy,max\=\T68" & CriteriaInNDC(GammaULS(2)))
                                    LinesA3CR.Add("  GAMMAVY            = " & GetStringInUnit(GammaULS(2), Enum_TypeOfVariable.None) & " (x = " & GetStringInUnit(xSection(2), Enum_TypeOfVariable.None) & " m, ULS" & Format(indCombULS(2) + 1, "00") & ")")
                                End If
                            Else
                                AddLigneNDC("\T20" & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & " : V\-y,Ed\= = V\-z,Ed\= = 0")
                                LinesA3CR.Add("  GAMMAVY            = NO VERIFICATION")
                            End If
                            SauteLigne()
                            AddLigneNDC(TABW2 & Bloc("INTERACTIONMNV") & " :")
                            If lMyNonZero OrElse lMzNonZero Then
                                ' lGammaNVzVySatistifed is true when at least one combination
                                ' passed N and V. Otherwise every combination failed one of them,
                                ' so at least one of the three member maxima is above 1 and the
                                ' message ends with a comma to remove.
                                If lGammaNVzVySatistifed Then
                                    If lMyNonZero Then
                                        AddLigneNDC("\T20- " & Bloc("YYAXIS") & " (" & Bloc("COMBINATION") & " " & Bloc("ULS") & Format(indCombULS(3) + 1, "00") & ", " & Bloc("AT") & " x = " & GetStringInUnit(xSection(3), Enum_TypeOfVariable.Length, True) & ") : ")
                                        AddLigneNDC("\T60\SG\s\-My,N,max\=\T68" & CriteriaInNDC(GammaULS(3)))
                                        LinesA3CR.Add("  GAMMAMYN           = " & GetStringInUnit(GammaULS(3), Enum_TypeOfVariable.None) & " (x = " & GetStringInUnit(xSection(3), Enum_TypeOfVariable.None) & " m, ULS" & Format(indCombULS(3) + 1, "00") & ")")
                                    End If
                                    If lMzNonZero Then
                                        AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " (" & Bloc("COMBINATION") & " " & Bloc("ULS") & Format(indCombULS(4) + 1, "00") & ", " & Bloc("AT") & " x = " & GetStringInUnit(xSection(4), Enum_TypeOfVariable.Length, True) & ") : ")
                                        AddLigneNDC("\T60\SG\s\-Mz,N,max\=\T68" & CriteriaInNDC(GammaULS(4)))
                                        LinesA3CR.Add("  GAMMAMZN           = " & GetStringInUnit(GammaULS(4), Enum_TypeOfVariable.None) & " (x = " & GetStringInUnit(xSection(4), Enum_TypeOfVariable.None) & " m, ULS" & Format(indCombULS(4) + 1, "00") & ")")
                                    End If
                                    If lMyNonZero Then
                                        If lMzNonZero Then
                                            AddLigneNDC("\T20- " & Bloc("INTERACTION") & " (" & Bloc("COMBINATION") & " " & Bloc("ULS") & Format(indCombULS(5) + 1, "00") & ", " & Bloc("AT") & " x = " & GetStringInUnit(xSection(5), Enum_TypeOfVariable.Length, True) & ") : ")
                                            AddLigneNDC("\T60\SG\s\-My,Mz,N,max\=\T68" & CriteriaInNDC(GammaULS(5)))
                                            LinesA3CR.Add("  GAMMAMYMZN         = " & GetStringInUnit(GammaULS(5), Enum_TypeOfVariable.None) & " (x = " & GetStringInUnit(xSection(5), Enum_TypeOfVariable.None) & " m, ULS" & Format(indCombULS(5) + 1, "00") & ")")
                                        End If
                                    End If
                                Else
                                    message = Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & " : "
                                    If GammaULS(0) > 1.0 Then
                                        message &= " \SG\s\-N,max\= > 1,"
                                    End If
                                    If GammaULS(1) > 1.0 Then
                                        message &= " \SG\s\-Vz,max\= > 1,"
                                    End If
                                    If GammaULS(2) > 1.0 Then
                                        message &= " \SG\s\-Vy,max\= > 1,"
                                    End If
                                    message = message.Remove(message.Length - 1, 1)
                                    AddLigneNDC("\T20" & message)
                                    LinesA3CR.Add("  GAMMAMN            = NO VERIFICATION")
                                End If
                            Else
                                AddLigneNDC("\T20" & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & " : M\-y,Ed\= = M\-z,Ed\= = 0")
                                LinesA3CR.Add("  GAMMAMN            = NO VERIFICATION")
                            End If
                            SauteLigne()
                            ' The buckling maxima are always printed. A value of −1 means no
                            ' combination evaluated that criterion.
                            AddLigneNDC(TABW2 & Bloc("BUCKLINGY") & " (" & Bloc("COMBINATION") & " " & Bloc("ULS") & Format(indCombULS(6) + 1, "00") & ") :")
                            AddLigneNDC("\T60\SG\s\-by,max\=\T68" & CriteriaInNDC(GammaULS(6)))
                            LinesA3CR.Add("  GAMMABY            = " & GetStringInUnit(GammaULS(6), Enum_TypeOfVariable.None) & " (ULS" & Format(indCombULS(6) + 1, "00") & ")")
                            SauteLigne()
                            AddLigneNDC(TABW2 & Bloc("BUCKLINGZ") & " (" & Bloc("COMBINATION") & " " & Bloc("ULS") & Format(indCombULS(7) + 1, "00") & ") :")
                            AddLigneNDC("\T60\SG\s\-bz,max\=\T68" & CriteriaInNDC(GammaULS(7)))
                            LinesA3CR.Add("  GAMMABZ            = " & GetStringInUnit(GammaULS(7), Enum_TypeOfVariable.None) & " (ULS" & Format(indCombULS(7) + 1, "00") & ")")
                            SauteLigne()
                            AddLigneNDC(TABW2 & Bloc("BUCKLINGMNV"))
                            ' Convergence is checked first: one non-converged combination makes
                            ' the summary report instability, whatever the other ratios are.
                            If Not lConverge Then
                                If lRotationExcessive Then
                                    AddLigneNDC("\T20 " & Bloc("UNSTABLE") & " (" & Bloc("ROTATION") & ")")
                                Else
                                    AddLigneNDC("\T20 " & Bloc("UNSTABLE"))
                                End If
                                LinesA3CR.Add("  GAMMABMN           = UNSTABLE")
                            ElseIf lBucklingMNVDone OrElse Not lGammaNVzVySatistifed Then
                                If lGammaNVzVySatistifed Then
                                    If lMyNonZero OrElse lBucklingYY Then
                                        AddLigneNDC("\T20- " & Bloc("YYAXIS") & " (" & Bloc("COMBINATION") & " " & Bloc("ULS") & Format(indCombULS(8) + 1, "00") & ", " & Bloc("AT") & " x = " & GetStringInUnit(xSection(8), Enum_TypeOfVariable.Length, True) & ") : ")
                                        AddLigneNDC("\T60\SG\s\-b,My,N,max\=\T68" & CriteriaInNDC(GammaULS(8)))
                                        LinesA3CR.Add("  GAMMABMYN          = " & GetStringInUnit(GammaULS(8), Enum_TypeOfVariable.None) & " (x = " & GetStringInUnit(xSection(8), Enum_TypeOfVariable.None) & " m, ULS" & Format(indCombULS(8) + 1, "00") & ")")
                                    End If
                                    If lMzNonZero OrElse lBucklingZZ Then
                                        AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " (" & Bloc("COMBINATION") & " " & Bloc("ULS") & Format(indCombULS(9) + 1, "00") & ", " & Bloc("AT") & " x = " & GetStringInUnit(xSection(9), Enum_TypeOfVariable.Length, True) & ") : ")
                                        AddLigneNDC("\T60\SG\s\-b,Mz,N,max\=\T68" & CriteriaInNDC(GammaULS(9)))
                                        LinesA3CR.Add("  GAMMABMZN          = " & GetStringInUnit(GammaULS(9), Enum_TypeOfVariable.None) & " (x = " & GetStringInUnit(xSection(9), Enum_TypeOfVariable.None) & " m, ULS" & Format(indCombULS(9) + 1, "00") & ")")
                                    End If
                                    ' The biaxial line needs both axes analysed, the same
                                    ' condition under which the interaction ratios were formed.
                                    If (lMyNonZero OrElse lBucklingYY) AndAlso (lMzNonZero OrElse lBucklingZZ) Then
                                        AddLigneNDC("\T20- " & Bloc("INTERACTION") & " (" & Bloc("COMBINATION") & " " & Bloc("ULS") & Format(indCombULS(10) + 1, "00") & ", " & Bloc("AT") & " x = " & GetStringInUnit(xSection(10), Enum_TypeOfVariable.Length, True) & ") : ")
                                        AddLigneNDC("\T60\SG\s\-b,My,Mz,N,max\=\T68" & CriteriaInNDC(GammaULS(10)))
                                        LinesA3CR.Add("  GAMMABMYMZN        = " & GetStringInUnit(GammaULS(10), Enum_TypeOfVariable.None) & " (x = " & GetStringInUnit(xSection(10), Enum_TypeOfVariable.None) & " m, ULS" & Format(indCombULS(10) + 1, "00") & ")")
                                    End If
                                Else
                                    message = Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & " : "
                                    If GammaULS(0) > 1.0 Then
                                        message &= " \SG\s\-N,max\= > 1,"
                                    End If
                                    If GammaULS(1) > 1.0 Then
                                        message &= " \SG\s\-Vz,max\= > 1,"
                                    End If
                                    If GammaULS(2) > 1.0 Then
                                        message &= " \SG\s\-Vy,max\= > 1,"
                                    End If
                                    message = message.Remove(message.Length - 1, 1)
                                    AddLigneNDC("\T20" & message)
                                    LinesA3CR.Add("  GAMMABMN           = NO VERIFICATION")
                                End If
                            Else
                                ' Reached when no combination reached the imperfection check.
                                AddLigneNDC("\T20" & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & " : M\-y,Ed\= = M\-z,Ed\= = 0")
                                LinesA3CR.Add("  GAMMABMN           = NO VERIFICATION")
                            End If
                        Else
                            ' Printed when lLimiteLambda is false, the same condition that also
                            ' produced error code 102 above.
                            AddLigneNDC(TABW2 & Bloc("OUTOFSCOPE") & " " & Bloc("BECAUSE") & " :\T60\Sl\s > 2,0")
                            LinesA3CR.Add("  OUT OF SCOPE")
                        End If
                    End If
                End If
            End With
        End If

    End Sub


End Module
