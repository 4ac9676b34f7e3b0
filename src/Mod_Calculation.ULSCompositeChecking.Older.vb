' Runs the ultimate limit state checks of a composite column and writes the results into the
' calculation report through the shared report helpers. Before the combination loop it prints a
' notation block driven by the flags the caller passed in. For each checked ULS combination it
' then rebuilds a load case, computes forces at each section and forms ratios for axial force,
' shear and M-N-V interaction. It also computes slenderness, χ and the buckling ratios, optionally
' runs four exact second-order analyses with ±e0 imperfections, and forms the
' buckling-with-bending ratios when everything upstream passes. Each combination's maxima are
' merged into the member-wide ByRef arrays, while several flags latch across combinations and
' steer both later combinations and the final summary. Detailed per-section tables are paged
' against the shared nbLignes counter and a 54-line page, and the summary appears only at the
' synthesis level.
Imports System.Math
Imports A3C.Mod_Declarations

Partial Module Mod_Calculation

#Region "Vérifications ELU"
    ''' <summary>
    ''' Runs the ultimate limit state checks of a composite column over every checked ULS
    ''' combination and writes the matching report. GammaULS, indCombULS, xSection and
    ''' ImperfectionULS return the member-wide governing ratio, the zero-based combination index,
    ''' the section position and the imperfection sign for each of the 11 criteria. IsSatisfied
    ''' returns False as soon as any criterion of any combination exceeds 1. The l... flags are read
    ''' on entry to choose the notation lines, then updated by the loop.
    ''' </summary>
    Public Sub ULSChecking_CompositeSection(ByVal MyMember As cls_Member, _
                                            ByVal NiveauNDC As Enum_NiveauDetailNDC, _
                                            ByRef GammaULS() As Double, _
                                            ByRef indCombULS() As Integer, _
                                            ByRef xSection() As Double, _
                                            ByRef ImperfectionULS() As Short, _
                                            ByRef IsSatisfied As Boolean, _
                                            ByRef lLimiteLambda As Boolean, _
                                            ByRef lGammaNVzVySatistifed As Boolean, _
                                            ByRef lVy As Boolean, _
                                            ByRef lVz As Boolean, _
                                            ByRef lMy As Boolean, _
                                            ByRef lMz As Boolean, _
                                            ByRef lConverge As Boolean, _
                                            ByRef lRotationExcessive As Boolean)

        ' IsSatisfied is set before the scan for checked combinations, so a member with no checked
        ' combination comes back satisfied with nothing printed.
        IsSatisfied = True
        ' Only the presence of a checked combination matters here, not how many there are, so the
        ' scan below can stop at the first one.
        Dim lCombChecked As Boolean = False

        ' Nothing is computed or printed unless at least one ULS combination is checked. In that
        ' case every ByRef output, including the GammaULS array, keeps the value the caller passed
        ' in.
        For i As Integer = 0 To MyMember.CombinaisonsELU.Count - 1
            ' Unchecked combinations are skipped here and again in the main loop, so they never
            ' touch any ratio, flag or report line.
            If MyMember.CombinaisonsELU(i).IsChecked Then
                lCombChecked = True
                Exit For
            End If
        Next

        If lCombChecked Then

            ' The labels that Bloc returns below come from the "#NDCULS" section of the language
            ' file.
            Dim LinesOfFile As New cls_LinesOfFile(GetLanguageNDCFileName(), "#NDCULS")
            ' Bloc is handed to CreationBloc before any label is looked up through it, so every
            ' Bloc call below depends on this call running first.
            LinesOfFile.CreationBloc(Bloc)

            ' Only the synthesis level starts a new page and a level-1 title. The other levels
            ' continue the current page.
            If NiveauNDC = Enum_NiveauDetailNDC.Synthese Then
                ' SautePage runs before the level-1 title, so the synthesis always starts on a
                ' fresh page.
                SautePage()
                AddTitre(1, Bloc("ULTIMATE"))

            End If

            'Calcul d'un second-ordre

            Dim lAu2ndOrdre As Boolean = False
            ' The imperfection factors of buckling curves b (y) and c (z), as printed in the
            ' notation.
            Dim alpha_y As Double = 0.34
            ' Both constants also enter φ in the reduction factors further down. Changing one
            ' changes the printed notation and the χ values together.
            Dim alpha_z As Double = 0.49
            ' 1 means no reduction. chi is reset to 1 for each combination and is replaced only
            ' when the slenderness exceeds 0.2.
            Dim chi_y As Double = 1
            ' Because chi is declared outside the loop, it keeps its value between combinations
            ' unless the in-scope branch resets it. The out-of-scope print never shows χ.
            Dim chi_z As Double = 1

            ' Index layout, as filled from GammaComb: 0 N, 1 Vz, 2 Vy, 3 My-N, 4 Mz-N, 5 My-Mz-N,
            ' 6 buckling y, 7 buckling z, 8 buckling with My, 9 buckling with Mz, 10 buckling with
            ' My and Mz. The starting value -1 is lower than any real ratio, so the first
            ' evaluated combination always replaces it.
            ReDim GammaULS(10)
            For i As Integer = 0 To 10
                GammaULS(i) = -1
            Next
            ' NbCriteres is the upper bound (10), not the count. Every per-criterion array is
            ' therefore dimensioned 0 to 10.
            Dim NbCriteres As Integer = GammaULS.GetUpperBound(0)
            ' The ReDims replace the caller's arrays with zeros. A criterion whose ratio never
            ' rises above -1 keeps index 0 and position 0, which the summary prints as combination
            ' 01.
            ReDim indCombULS(NbCriteres)
            ReDim xSection(NbCriteres)
            ' GammaComb and xSectionComb hold one combination's maxima. They are reset to -1 at
            ' the start of each combination and then merged into GammaULS, indCombULS and
            ' xSection.
            Dim GammaComb(NbCriteres) As Double
            Dim xSectionComb(NbCriteres) As Double
            ' Records which imperfection sign governs criteria 8, 9 and 10. For 8 and 9, 0 means
            ' +e0 and 1 means -e0. For 10, the values 0 to 3 mean (+,+), (+,-), (-,+) and (-,-)
            ' for the (y, z) pair, matching the report texts further down.
            Dim ImperfectionComb(2) As Short
            ' Reallocated to three zeros, so a buckling-with-bending criterion that is never
            ' merged reports +e0, or (+,+) for the combined case.
            ReDim ImperfectionULS(2)

            ' The per-section ratio arrays start as Nothing and are sized inside the loop once the
            ' current combination's section count is known.
            Dim GammaN() As Double = Nothing
            Dim GammaVz() As Double = Nothing
            Dim GammaVy() As Double = Nothing
            Dim GammaMyN() As Double = Nothing
            Dim GammaMzN() As Double = Nothing
            Dim GammaMyMzN() As Double = Nothing
            ' GammaBy and GammaBz are plain scalars because the member buckling ratio does not
            ' depend on the section.
            Dim GammaBy As Double = -1
            Dim GammaBz As Double = -1
            Dim GammaBMyN_Plus() As Double = Nothing
            Dim GammaBMzN_Plus() As Double = Nothing
            Dim GammaBMyN_Minus() As Double = Nothing
            Dim GammaBMzN_Minus() As Double = Nothing
            Dim GammaBMyMzN_PP() As Double = Nothing
            Dim GammaBMyMzN_PM() As Double = Nothing
            Dim GammaBMyMzN_MP() As Double = Nothing
            Dim GammaBMyMzN_MM() As Double = Nothing
            ' Au2ndOrdre is rebuilt from each combination's load case. The four perturbed load
            ' cases are created from it only in exact second-order mode when the N and shear
            ' checks pass.
            Dim Au2ndOrdre As cls_LoadCase = Nothing
            Dim Au2ndOrdre_yPlus As cls_LoadCase = Nothing
            Dim Au2ndOrdre_yMinus As cls_LoadCase = Nothing
            Dim Au2ndOrdre_zPlus As cls_LoadCase = Nothing
            Dim Au2ndOrdre_zMinus As cls_LoadCase = Nothing
            ' NbComb is incremented once for each checked combination that enters the loop.
            Dim NbComb As Integer = 0

            ' The per-section work arrays are reallocated for each combination with that
            ' combination's section count. Index i always refers to the same section as
            ' Au2ndOrdre.xSections(i).
            Dim zANP_y() As Double
            Dim yANP_z() As Double
            Dim MyNVRd() As Double
            Dim MzNVRd() As Double
            ' The "_b_" arrays hold the γM1 neutral axis positions and resistances of the
            ' buckling-with-bending check. They are kept apart from the γM0 section-check arrays
            ' so that both table sets can print their own values.
            Dim zANP_b_y() As Double
            Dim yANP_b_z() As Double
            Dim MybNVRd() As Double
            Dim MzbNVRd() As Double
            ' These moments are filled only in the buckling-with-bending loop. Elsewhere they keep
            ' the zeros left by ReDim.
            Dim MyEd_II_Plus() As Double
            Dim MyEd_II_Minus() As Double
            Dim MzEd_II_Plus() As Double
            Dim MzEd_II_Minus() As Double

            ' β, k, MEnd and ψ are set only in approached second-order mode. They are printed only
            ' under that same mode test, so exact mode never shows them.
            Dim Beta_y As Double
            Dim Beta_z As Double
            Dim K_y As Double
            Dim K_z As Double
            Dim MEnd_y As Double
            Dim MEnd_z As Double
            Dim Psi_y As Double
            Dim Psi_z As Double
            ' Nb,y,Rd and Nb,z,Rd are computed only when both slendernesses are within 2. They are
            ' printed only in that case too.
            Dim NbyRd As Double
            Dim NbzRd As Double
            ' The second-order Euler loads are computed only when the buckling-with-bending check
            ' is reached, from the 0.9/0.5 stiffness rather than the 1/0.6 one.
            Dim NcrY_II As Double
            Dim NcrZ_II As Double

            ' N_Ed is read once per combination and reused by the section ratios, the k factors,
            ' the amplified moments and the choice of buckling print.
            Dim N_Ed As Double
            Dim MEd As Double
            Dim VEd As Double
            Dim MEd_zz As Double
            Dim VEd_zz As Double
            ' The four maxima are signed values compared by magnitude. They decide which force
            ' components count as present in this combination.
            Dim Vy_max As Double
            Dim Vz_max As Double
            Dim My_max As Double
            Dim Mz_max As Double
            ' NbColonnes is reassigned before each table, because the tables have different column
            ' counts.
            Dim NbColonnes As Integer

            ' lLambdaOK, lGammaNVzVy and lStable are per-combination gates. They are set inside
            ' the loop for each checked combination before they are read.
            Dim lLambdaOK As Boolean
            Dim lGammaNVzVy As Boolean
            Dim lStable As Boolean

            ' Member imperfection amplitudes e0 as printed in the report: L/200 about y and L/150
            ' about z. Example: a length of 6.0 gives 0.030 and 0.040.
            Dim XLimit_y As Double = MyMember.Length / 200
            Dim XLimit_z As Double = MyMember.Length / 150

            ' The yield strength is taken for the thicker of flange and web.
            Dim t_flange As Double = Max(MyMember.CompositeSection.Section.Tf, MyMember.CompositeSection.Section.Tw)
            Dim LimiteFy As Double = MyMember.CompositeSection.Section.LimiteFy(MyMember.ECFactors.SteelStandard, t_flange)
            ' Avz is taken from the section with the member's Eta factor. Avy is read directly
            ' from the section in the shear resistances below.
            Dim Avz As Double = MyMember.CompositeSection.Section.Avz(MyMember.ECFactors.Eta)

            ' Plastic shear resistance Av·fy / (√3·γM). Example: Av·fy = 1000 with γM0 = 1.0 gives
            ' 577.4. The γM0 pair serves the section checks and the γM1 pair the buckling tables.
            Dim Vd_yp_GammaM0 As Double = MyMember.CompositeSection.Section.Avy * LimiteFy / Sqrt(3) / MyMember.Gamma.GammaM0

            ' The z resistance uses Avz and the y resistance uses Avy. Both are divided by γM0 for
            ' the section checks.
            Dim Vd_zp_GammaM0 As Double = Avz * LimiteFy / Sqrt(3) / MyMember.Gamma.GammaM0

            ' The γM1 shear resistances appear only in the printed output: in the buckling
            ' notation and in the ρ columns of the buckling-with-bending tables.
            Dim Vd_yp_Gammam1 As Double = MyMember.CompositeSection.Section.Avy * LimiteFy / Sqrt(3) / MyMember.Gamma.GammaM1

            Dim Vd_Zp_GammaM1 As Double = Avz * LimiteFy / Sqrt(3) / MyMember.Gamma.GammaM1

            ' NplRk is the characteristic resistance, so no γM is applied. It feeds the
            ' slenderness λ and is printed in the notation.
            Dim NplRk As Double = MyMember.CompositeSection.NplRk(MyMember)

            ' NplRd with γM0 is used for the section axial check, and with γM1 as the base of the
            ' buckling resistances Nb,Rd.
            Dim NplRd_GammaM0 As Double = MyMember.CompositeSection.NplRd(MyMember, MyMember.Gamma.GammaM0)
            ' The same routine gives both design values, so they differ only through the γM factor
            ' passed in.
            Dim NplRd_GammaM1 As Double = MyMember.CompositeSection.NplRd(MyMember, MyMember.Gamma.GammaM1)
            ' These flags are set per combination when a force component is non-zero and are never
            ' reset inside the loop. A combination with no My still gets y-axis
            ' buckling-with-bending runs and tables if an earlier combination had My.
            Dim lMy_UnstablePlus As Boolean = False
            Dim lVz_UnstablePlus As Boolean = False
            Dim lMz_UnstablePlus As Boolean = False
            Dim lVy_UnstablePlus As Boolean = False
            ' lRotation is overwritten by each second-order run. It therefore describes only the
            ' most recent run, while lRotationExcessive keeps any rotation seen.
            Dim lRotation As Boolean = False

            '---------------------------------------------
            '---------------------------------------------
            '           Valeur de lambda limite
            '---------------------------------------------
            '---------------------------------------------

            If NiveauNDC <> Enum_NiveauDetailNDC.None Then
                ' The notation block is printed only at the Intermediaire and Detaillee levels. It
                ' runs before the combination loop, so lLimiteLambda, lVy, lVz, lMy, lMz and
                ' lGammaNVzVySatistifed still hold the values the caller passed in, not values
                ' from this run.
                If NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then

                    ' The notation block opens with a level-2 title on the current page, because
                    ' only the synthesis level forces a new page.
                    AddTitre(2, Bloc("NOTATIONS"))

                    ' When lLimiteLambda arrives False, only the buckling notation of the Else
                    ' branch is printed. The axial, shear and interaction notation is omitted.
                    If lLimiteLambda Then
                        AddTitre(3, Bloc("AXIAL"))

                        ' The axial notation prints the γM0 design resistance, the one that
                        ' divides N_Ed in the section axial ratio.
                        AddLigneNDC(TABW2 & Bloc("NPLRD") & " :" & "\T60N\-pl,Rd\=" & "\T68= " & _
                          GetStringInUnit(NplRd_GammaM0, Enum_TypeOfVariable.Force, True))
                        SauteLigne()

                        ' The shear heading appears only if at least one plane is flagged, and
                        ' each plane then gets its own line.
                        If lVy OrElse lVz Then
                            AddTitre(3, Bloc("SHEAR"))
                            AddLigneNDC(TABW2 & Bloc("VPLRD") & " :")

                            If lVy = True Then
                                AddLigneNDC("\T20- " & Bloc("ALONGYY") & " :" & "\T60V\-pl,y,Rd\=" & "\T68= " & _
                                  GetStringInUnit(Vd_yp_GammaM0, Enum_TypeOfVariable.Force, True))
                            End If

                            If lVz = True Then
                                AddLigneNDC("\T20- " & Bloc("ALONGZZ") & " :" & "\T60V\-pl,z,Rd\=" & "\T68= " & _
                                        GetStringInUnit(Vd_zp_GammaM0, Enum_TypeOfVariable.Force, True))
                            End If

                            SauteLigne()
                        End If

                        ' The interaction notation needs both a passing N/V state and a moment
                        ' flag. These are the same two gates used for the per-combination
                        ' interaction details.
                        If lGammaNVzVySatistifed Then
                            If lMy OrElse lMz Then
                                AddTitre(3, Bloc("INTERACTIONMNV"))
                                AddLigneNDC(TABW2 & Bloc("SHEARREDUCTION") & " :")

                                If lMy = True Then
                                    AddLigneNDC("\T20- " & Bloc("YYAXIS") & " :" & "\T60\Sr\s\-z\=")
                                End If

                                If lMz = True Then
                                    AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " :" & "\T60\Sr\s\-y\=")
                                End If
                                SauteLigne()

                                AddLigneNDC(TABW2 & Bloc("REDUCEDYIELD") & " :")

                                If lMy = True Then
                                    AddLigneNDC("\T20- " & Bloc("YYAXIS") & " :" & "\T60(1-\Sr\s\-z\=)f\-y\=")
                                End If

                                If lMz = True Then
                                    AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " :" & "\T60(1-\Sr\s\-y\=)f\-y\=")
                                End If

                                SauteLigne()
                                AddLigneNDC(TABW2 & Bloc("ANP") & " :")

                                If lMy = True Then
                                    AddLigneNDC("\T20- " & Bloc("YYAXIS") & " :" & "\T60z\-ANP\=")
                                End If

                                If lMz = True Then
                                    AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " :" & "\T60y\-ANP\=")
                                End If

                                SauteLigne()
                                AddLigneNDC(TABW2 & Bloc("PLASTICMOMENT") & " :")

                                If lMy = True Then
                                    AddLigneNDC("\T20- " & Bloc("YYAXIS") & " :" & "\T60M\-y,NV,Rd\=")
                                End If

                                If lMz = True Then
                                    AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " :" & "\T60M\-z,NV,Rd\=")
                                End If

                                SauteLigne()
                                AddLigneNDC(TABW2 & Bloc("CRITERION") & " :")

                                If lMy = True Then
                                    AddLigneNDC("\T20- " & Bloc("YYAXIS") & " :" & "\T60\SG\s\-My,N\= = M\-y,Ed\= / (\Sa\s\-M\=.M\-y,NV,Rd\=)")
                                End If

                                If lMz = True Then
                                    AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " :" & "\T60\SG\s\-Mz,N\= = M\-z,Ed\= / (\Sa\s\-M\=.M\-z,NV,Rd\=)")
                                End If

                                ' The combined criterion and αM appear only when both axes carry
                                ' moment. This matches the per-combination print, which shows the
                                ' combined ratio only in that case.
                                If lMy = True Then
                                    If lMz = True Then
                                        AddLigneNDC("\T20- " & Bloc("INTERACTION") & " :" & "\T60\SG\s\-Mz,My,N\= = M\-z,Ed\= / M\-z,NV,Rd\= + M\-y,Ed\= / M\-y,NV,Rd\=")
                                        AddLigneNDC("\T20- " & Bloc("WHERE") & " :" & "\T60\Sa\s\-M\= = " & Format(MyMember.CompositeSection.Section.AlphaM, "0.0"))
                                    End If
                                End If

                                SauteLigne()

                            End If

                        End If
                        ' The buckling notation is printed whenever lLimiteLambda is True,
                        ' whatever the moment and shear flags.
                        AddTitre(3, Bloc("BUCKLING"))

                        AddLigneNDC(TABW2 & Bloc("CREEPCOEF") & " :" & "\T60\Sf\s\-t\= = " & GetStringInUnit(MyMember.CompositeSection.phi0, Enum_TypeOfVariable.None, False))
                        SauteLigne()
                        AddLigneNDC(TABW2 & Bloc("EIEFF") & " :")

                        AddLigneNDC("\T20- " & Bloc("YYAXIS") & " :" & "\T60(EI\-y\=)\-eff\= = E\-a\=I\-y,a\= + E\-s\=I\-y,s\= + K\-e\=E\-c,eff\=I\-y,c\=")
                        AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " :" & "\T60(EI\-z\=)\-eff\= = E\-a\=I\-z,a\= + E\-s\=I\-z,s\= + K\-e\=E\-c,eff\=I\-z,c\=")

                        ' The printed 0.6 matches the second factor passed to EIyeff and EIzeff
                        ' for the stiffness that feeds Ncr and the slenderness.
                        AddLigneNDC("\T20" & Bloc("WHERE") & " : K\-e\= = " & Format(0.6, "0.0") & " - " & Bloc("CORRECTIONFACTOR"))
                        SauteLigne()

                        AddLigneNDC(TABW2 & Bloc("NPLRK") & " :" & "\T60N\-pl,Rk\= = " & GetStringInUnit(NplRk, Enum_TypeOfVariable.Force, True))
                        SauteLigne()

                        AddLigneNDC(TABW2 & Bloc("CURVEBY") & " :" & "\T60b")
                        AddLigneNDC(TABW2 & Bloc("CURVEBZ") & " :" & "\T60c")
                        SauteLigne()

                        AddLigneNDC(TABW2 & Bloc("IMPERFECTION") & " :")

                        AddLigneNDC("\T20- " & Bloc("YYAXIS") & " :" & "\T60\Sa\s\-y\= = " & GetStringInUnit(alpha_y, Enum_TypeOfVariable.None, False))
                        AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " :" & "\T60\Sa\s\-z\= = " & GetStringInUnit(alpha_z, Enum_TypeOfVariable.None, False))
                        SauteLigne()

                        ' This γM1 plastic resistance is the value multiplied by χ in the buckling
                        ' resistances.
                        AddLigneNDC(TABW2 & Bloc("NPLRD") & " :" & "\T60N\-b,pl,Rd\= = " & GetStringInUnit(NplRd_GammaM1, Enum_TypeOfVariable.Force, True))
                        SauteLigne()

                        If lGammaNVzVySatistifed Then
                            If lMy OrElse lMz Then
                                ' The buckling-with-bending notation uses the same two gates as
                                ' the interaction notation above. Without a moment flag it is left
                                ' out entirely.
                                AddTitre(3, Bloc("BUCKLINGMNV"))

                                AddLigneNDC(TABW2 & Bloc("VPLRD") & " " & Bloc("GAMMAM1") & " : " & _
                                            "\Sg\s\-M1\= :")

                                ' Bending about z interacts with shear along y, so the z moment
                                ' flag gates the y shear resistance and the y moment flag gates
                                ' the z one.
                                If lMz Then
                                    AddLigneNDC("\T20- " & Bloc("ALONGYY") & " :" & "\T60V\-pl,b,y,Rd\=" & "\T68= " & _
                                          GetStringInUnit(Vd_yp_Gammam1, Enum_TypeOfVariable.Force, True))
                                End If

                                If lMy Then
                                    AddLigneNDC("\T20- " & Bloc("ALONGZZ") & " :" & "\T60V\-pl,b,z,Rd\=" & "\T68= " & _
                                          GetStringInUnit(Vd_Zp_GammaM1, Enum_TypeOfVariable.Force, True))
                                End If
                                SauteLigne()

                                AddLigneNDC(TABW2 & Bloc("EIEFF") & " :")
                                If lMy Then
                                    AddLigneNDC("\T20- " & Bloc("YYAXIS") & " :" & "\T60(EI\-y\=)\-eff,II\= = K\-0\=" & _
                                                "(E\-a\=I\-y,a\= + E\-s\=I\-y,s\= + K\-e,II\=E\-c,eff\=I\-y,c\=)")
                                End If
                                If lMz Then
                                    AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " :" & "\T60(EI\-z\=)\-eff,II\= = K\-0\=" & _
                                                "(E\-a\=I\-z,a\= + E\-s\=I\-z,s\= + K\-e,II\=E\-c,eff\=I\-z,c\=)")

                                End If

                                AddLigneNDC("\T20" & Bloc("WHERE") & " :" & "\T60K\-e,II\= = " & Format(0.6, "0.0") & " - " & Bloc("CORRECTIONFACTOR"))
                                ' These printed factors accompany the (EI)eff,II formulas and are
                                ' display text only. The stiffness actually used is computed later
                                ' with its own arguments.
                                AddLigneNDC("\T60K\-0\= = " & Format(0.9, "0.0") & " - " & Bloc("CALIBRATION"))

                                SauteLigne()
                                AddLigneNDC(TABW2 & Bloc("IMPERFECTIONELEMENT") & " :")

                                If lMy Then
                                    ' kLengthUnits(1) scales the amplitude before formatting with
                                    ' one decimal, followed by a fixed "cm" label.
                                    AddLigneNDC("\T20- " & Bloc("FORBUCKLINGYY") & " :" & "\T60e\-0,y\=" & " = L/200 = " & Format(XLimit_y * kLengthUnits(1), "0.0") & " cm")
                                End If
                                If lMz Then
                                    AddLigneNDC("\T20- " & Bloc("FORBUCKLINGZZ") & " :" & "\T60e\-0,z\=" & " = L/150 = " & Format(XLimit_z * kLengthUnits(1), "0.0") & " cm")
                                End If

                                SauteLigne()
                                AddLigneNDC(TABW2 & Bloc("AMPLIFIEDMOMENTPOS") & " (+e0) :")
                                ' In exact mode only the moment symbols are printed, because those
                                ' moments come straight from the perturbed analyses. In approached
                                ' mode the k-factor formula is shown, matching the two branches of
                                ' the buckling-with-bending loop.
                                If MyMember.ECFactors.SecondOrder = Enum_SecondOrder.Exact Then
                                    If lMy = True Then
                                        AddLigneNDC("\T20- " & Bloc("YYAXIS") & " :" & "\T60M\-y,b,Ed\=\+(+)\=")
                                    End If
                                    If lMz = True Then
                                        AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " :" & "\T60M\-z,b,Ed\=\+(+)\=")
                                    End If
                                Else
                                    If lMy Then
                                        AddLigneNDC("\T20- " & Bloc("YYAXIS") & " :" & "\T60M\-y,b,Ed\=\+(+)\= = k\-y\=(M\-y,Ed\=\+(I)\= + N\-Ed\=.e\-0,y\=sin(\Sp\sx/L))")
                                    End If
                                    If lMz Then
                                        AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " :" & "\T60M\-z,b,Ed\=\+(+)\= = k\-z\=(M\-z,Ed\=\+(I)\= + N\-Ed\=.e\-0,z\=sin(\Sp\sx/L))")
                                    End If
                                End If

                                SauteLigne()
                                AddLigneNDC(TABW2 & Bloc("AMPLIFIEDMOMENTNEG") & " (-e0) :")
                                ' The -e0 notation follows the same exact/approached split as the
                                ' +e0 notation, with the imperfection term subtracted.
                                If MyMember.ECFactors.SecondOrder = Enum_SecondOrder.Exact Then
                                    If lMy = True Then
                                        AddLigneNDC("\T20- " & Bloc("YYAXIS") & " :" & "\T60M\-y,b,Ed\=\+(-)\=")
                                    End If
                                    If lMz = True Then
                                        AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " :" & "\T60M\-z,b,Ed\=\+(-)\=")
                                    End If
                                Else
                                    If lMy Then
                                        AddLigneNDC("\T20- " & Bloc("YYAXIS") & " :" & "\T60M\-y,b,Ed\=\+(-)\= = k\-y\=(M\-y,Ed\=\+(I)\= - N\-Ed\=.e\-0,y\=sin(\Sp\sx/L))")
                                    End If
                                    If lMz Then
                                        AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " :" & "\T60M\-z,b,Ed\=\+(-)\= = k\-z\=(M\-z,Ed\=\+(I)\= - N\-Ed\=.e\-0,z\=sin(\Sp\sx/L))")
                                    End If
                                End If

                                SauteLigne()
                                ' The resistance heading refers to γM1, matching the γM1 call of
                                ' the section resistance routines in the buckling-with-bending
                                ' loop.
                                AddLigneNDC(TABW2 & Bloc("PLASTICMOMENT") & " " & Bloc("GAMMAM1") & " ." & _
                                            "\Sg\s\-M1\= :")
                                If lMy Then
                                    AddLigneNDC("\T20- " & Bloc("YYAXIS") & " :" & "\T60M\-y,b,NV,Rd\=")
                                End If

                                If lMz Then
                                    AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " :" & "\T60M\-z,b,NV,Rd\=")
                                End If
                                SauteLigne()
                                AddLigneNDC(TABW2 & Bloc("CRITERION") & " :")
                                If lMy Then
                                    AddLigneNDC("\T20- " & Bloc("YYAXIS") & " (+e\-0,y\=):" & "\T60\SG\s\-b,My,N\=\+(+)\= = M\-y,b,Ed\=\+(+)\= / (\Sa\s\-M\=.M\-y,b,NV,Rd\=)")
                                End If

                                If lMy Then
                                    AddLigneNDC("\T20- " & Bloc("YYAXIS") & " (-e\-0,y\=):" & "\T60\SG\s\-b,My,N\=\+(-)\= = M\-y,b,Ed\=\+(-)\= / (\Sa\s\-M\=.M\-y,b,NV,Rd\=)")
                                End If

                                If lMz Then
                                    AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " (+e\-0,z\=):" & "\T60\SG\s\-b,Mz,N\=\+(+)\= = M\-z,b,Ed\=\+(+)\= / (\Sa\s\-M\=.M\-z,b,NV,Rd\=)")
                                End If

                                If lMz Then
                                    AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " (-e\-0,z\=):" & "\T60\SG\s\-b,Mz,N\=\+(-)\= = M\-z,b,Ed\=\+(-)\= / (\Sa\s\-M\=.M\-z,b,NV,Rd\=)")
                                End If

                                ' All four sign pairings are listed because the loop checks each
                                ' pairing at every section.
                                If lMy Then
                                    If lMz Then
                                        AddLigneNDC("\T20- " & Bloc("INTERACTION") & " (+e\-0,y\=; +e\-0,z\=):" & "\T60\SG\s\-b,Mz,My,N\=\+(+,+)\= = \SG\s\-b,My,N\=\+(+)\= + \SG\s\-b,Mz,N\=\+(+)\=")
                                        AddLigneNDC("\T20- " & Bloc("INTERACTION") & " (+e\-0,y\=; -e\-0,z\=):" & "\T60\SG\s\-b,Mz,My,N\=\+(+,-)\= = \SG\s\-b,My,N\=\+(+)\= + \SG\s\-b,Mz,N\=\+(-)\=")
                                        AddLigneNDC("\T20- " & Bloc("INTERACTION") & " (-e\-0,y\=; +e\-0,z\=):" & "\T60\SG\s\-b,Mz,My,N\=\+(-,+)\= = \SG\s\-b,My,N\=\+(-)\= + \SG\s\-b,Mz,N\=\+(+)\=")
                                        AddLigneNDC("\T20- " & Bloc("INTERACTION") & " (-e\-0,y\=; -e\-0,z\=):" & "\T60\SG\s\-b,Mz,My,N\=\+(-,-)\= = \SG\s\-b,My,N\=\+(-)\= + \SG\s\-b,Mz,N\=\+(-)\=")

                                        AddLigneNDC("\T20" & Bloc("WHERE") & " : \Sa\s\-M\= = " & Format(MyMember.CompositeSection.Section.AlphaM, "0.0"))

                                    End If
                                End If

                                SauteLigne()


                            End If

                        End If

                    Else
                        ' When lLimiteLambda arrives False, only the stiffness and Npl,Rk part of
                        ' the buckling notation is printed. N_b,pl,Rd and the
                        ' buckling-with-bending notation are left out.
                        AddTitre(3, Bloc("BUCKLING"))

                        AddLigneNDC(TABW2 & Bloc("CREEPCOEF") & " :" & "\T60\Sf\s\-t\= = " & GetStringInUnit(MyMember.CompositeSection.phi0, Enum_TypeOfVariable.None, False))
                        SauteLigne()
                        AddLigneNDC(TABW2 & Bloc("EIEFF") & " :")

                        AddLigneNDC("\T20- " & Bloc("YYAXIS") & " :" & "\T60(EI\-y\=)\-eff\= = E\-a\=I\-y,a\= + E\-s\=I\-y,s\= + K\-e\=E\-c,eff\=I\-y,c\=")
                        AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " :" & "\T60(EI\-z\=)\-eff\= = E\-a\=I\-z,a\= + E\-s\=I\-z,s\= + K\-e\=E\-c,eff\=I\-z,c\=")

                        AddLigneNDC("\T20" & Bloc("WHERE") & " : K\-e\= = " & Format(0.6, "0.0") & " - " & Bloc("CORRECTIONFACTOR"))
                        SauteLigne()
                        AddLigneNDC(TABW2 & Bloc("NPLRK") & " :" & "\T60N\-pl,Rk\= = " & GetStringInUnit(NplRk, Enum_TypeOfVariable.Force, True))
                        SauteLigne()

                    End If

                    ' The verification heading closes the notation and comes before the
                    ' per-combination blocks. Like the notation, it is skipped at the synthesis
                    ' level.
                    AddTitre(2, Bloc("ULSVERIFICATIONS"))

                End If 'NiveauNDCResultats<>NivesNDC.Synthese

            End If

            ' lConverge is set True at every level of second-order mode. Only an unstable run in
            ' exact mode can clear it.
            lConverge = True
            ' These flags are reset only here, after the notation block has used their incoming
            ' values. lConverge and lRotationExcessive then latch: one unstable second-order run
            ' in any combination sets them for the whole member.
            lGammaNVzVySatistifed = False
            ' lRotationExcessive is reset together with lGammaNVzVySatistifed, so both describe
            ' only this call's combinations.
            lRotationExcessive = False

            For iDesignComb As Integer = 0 To MyMember.CombinaisonsELU.Count - 1
                If MyMember.CombinaisonsELU(iDesignComb).IsChecked Then
                    ' lLambdaOK starts True for each combination. Only the out-of-scope branch
                    ' lowers it.
                    lLambdaOK = True
                    ' SectionsDefinition must run before xSections.Count is read, so NmaxSections
                    ' matches the sections actually defined. The internal forces are then computed
                    ' on those same sections for both bending planes.
                    Au2ndOrdre = New cls_LoadCase(MyMember.CombinaisonsELU(iDesignComb).LoadCase)
                    Au2ndOrdre.SectionsDefinition(MyMember)
                    Dim NmaxSections As Integer = Au2ndOrdre.xSections.Count - 1
                    ' Both force sets are computed before the section loop reads MEd, VEd, MEd_zz
                    ' and VEd_zz for every section.
                    Au2ndOrdre.InternalForces(MyMember)
                    Au2ndOrdre.InternalForces_zz(MyMember)
                    ' NbComb is counted after the load case is set up, one step per checked
                    ' combination.
                    NbComb += 1

                    '---------------------------------------------
                    '---------------------------------------------
                    '           Combinaisons à l'ELU
                    '---------------------------------------------
                    '---------------------------------------------

                    ReDim zANP_y(NmaxSections)
                    ' Reallocating for each combination discards the previous combination's
                    ' section values, so the detailed tables always show the current one.
                    ReDim yANP_z(NmaxSections)
                    ReDim MyNVRd(NmaxSections)
                    ReDim MzNVRd(NmaxSections)
                    ReDim GammaN(NmaxSections)
                    ReDim GammaVz(NmaxSections)
                    ReDim GammaVy(NmaxSections)
                    ReDim GammaMyN(NmaxSections)
                    ReDim GammaMzN(NmaxSections)
                    ReDim GammaMyMzN(NmaxSections)
                    ReDim zANP_b_y(NmaxSections)
                    ReDim yANP_b_z(NmaxSections)
                    ReDim MybNVRd(NmaxSections)
                    ReDim MzbNVRd(NmaxSections)
                    ' The second-order moment arrays are cleared here too. A plane not evaluated
                    ' in this combination therefore shows 0 in its table columns.
                    ReDim MyEd_II_Plus(NmaxSections)
                    ReDim MzEd_II_Plus(NmaxSections)
                    ReDim MyEd_II_Minus(NmaxSections)
                    ReDim MzEd_II_Minus(NmaxSections)

                    ' The section-check ratios start at -1, not 0. A criterion whose guard below
                    ' is not met keeps -1: it then passes the ≤ 1 test and loses every max
                    ' comparison. The buckling arrays sized further down keep the 0 left by ReDim
                    ' instead.
                    For i As Integer = 0 To NmaxSections
                        GammaN(i) = -1
                        GammaVz(i) = -1
                        GammaVy(i) = -1
                        GammaMyN(i) = -1
                        GammaMzN(i) = -1
                        GammaMyMzN(i) = -1
                    Next

                    ' GammaBy and GammaBz stay -1 when a slenderness exceeds 2. GammaComb(6) and
                    ' GammaComb(7) then stay -1 as well.
                    GammaBy = -1
                    GammaBz = -1

                    ' These arrays are not preset, so they start at 0 from ReDim. When only one
                    ' axis carries moment, the ratios of the other axis and the four combined
                    ' ratios stay 0 and pass the all-≤ 1 test in the section loop below.
                    ReDim GammaBMyN_Plus(NmaxSections)
                    ' A fresh set for each combination means that ratios from an earlier
                    ' combination cannot survive into this combination's all-≤ 1 test.
                    ReDim GammaBMzN_Plus(NmaxSections)
                    ReDim GammaBMyN_Minus(NmaxSections)
                    ReDim GammaBMzN_Minus(NmaxSections)
                    ReDim GammaBMyMzN_PP(NmaxSections)
                    ReDim GammaBMyMzN_PM(NmaxSections)
                    ReDim GammaBMyMzN_MP(NmaxSections)
                    ReDim GammaBMyMzN_MM(NmaxSections)

                    For i As Integer = 0 To NbCriteres
                        ' Every criterion's per-combination maximum restarts at -1, so the first
                        ' section compared with >= always takes over.
                        GammaComb(i) = -1
                        ' Criteria 0 to 5 always get a real position, because their >= test
                        ' against -1 passes at the first section. Criteria 6 and 7 keep -1, and
                        ' criteria 8 to 10 keep it when the buckling-with-bending loop does not
                        ' run.
                        xSectionComb(i) = -1
                    Next

                    ' The axial force is taken once per combination and used at every section.
                    ' GammaN is therefore the same all along the member.
                    N_Ed = Au2ndOrdre.AxialForce

                    If NiveauNDC = Enum_NiveauDetailNDC.Intermediaire OrElse _
                        NiveauNDC = Enum_NiveauDetailNDC.Detaillee Then
                        'Case de combinaison
                        Dim Comb As String = MyMember.CombinaisonsELU(iDesignComb).Name & " = "
                        ' Combination label built as "Name = [coef]G + [coef]Q...". A coefficient
                        ' within 1e-6 of 1 is omitted and zero coefficients are skipped. The basic
                        ' live load is listed first, then the other loads in index order. Example:
                        ' coefficients {1.35, 1.50, 0}, BasicLiveLoad 1 and notation "Q" give
                        ' "1.35G+1.50Q".
                        If Math.Abs(MyMember.CombinaisonsELU(iDesignComb).Coefficients(0) - 1) > 0.000001 Then
                            Comb &= Format(MyMember.CombinaisonsELU(iDesignComb).Coefficients(0), "0.00")
                        End If
                        Comb &= "G"
                        ' An upper bound of 0 means only the permanent coefficient exists, so the
                        ' label is just "G" with its factor, for example "Name = 1.35G".
                        If MyMember.CombinaisonsELU(iDesignComb).Coefficients.GetUpperBound(0) > 0 Then
                            ' When more than one coefficient exists, BasicLiveLoad must be a valid
                            ' index both into Coefficients and into LoadCases.
                            If Math.Abs(MyMember.CombinaisonsELU(iDesignComb).Coefficients(MyMember.CombinaisonsELU(iDesignComb).BasicLiveLoad)) > 0 Then
                                Comb &= "+"
                                If Math.Abs(MyMember.CombinaisonsELU(iDesignComb).Coefficients(MyMember.CombinaisonsELU(iDesignComb).BasicLiveLoad) - 1) > 0.000001 Then
                                    Comb &= Format(MyMember.CombinaisonsELU(iDesignComb).Coefficients(MyMember.CombinaisonsELU(iDesignComb).BasicLiveLoad), "0.00")
                                End If
                                Comb &= MyMember.LoadCases(MyMember.CombinaisonsELU(iDesignComb).BasicLiveLoad).Notation
                            End If
                            ' The loop starts at 1 so the G term is not repeated. The And here is
                            ' not short-circuiting, so both conditions are evaluated for every
                            ' index.
                            For i As Integer = 1 To MyMember.CombinaisonsELU(iDesignComb).Coefficients.GetUpperBound(0)
                                If i <> MyMember.CombinaisonsELU(iDesignComb).BasicLiveLoad _
                                    And Math.Abs(MyMember.CombinaisonsELU(iDesignComb).Coefficients(i)) > 0 Then
                                    Comb &= "+"
                                    If Math.Abs(MyMember.CombinaisonsELU(iDesignComb).Coefficients(i) - 1) > 0.000001 Then
                                        Comb &= Format(MyMember.CombinaisonsELU(iDesignComb).Coefficients(i), "0.00")
                                    End If
                                    Comb &= MyMember.LoadCases(i).Notation
                                End If
                            Next
                        End If
                        ' The combination heading is written only at the intermediate and detailed
                        ' levels, before any of this combination's results.
                        AddTitre(3, Bloc("COMBINATION").ToUpper & ": " & Comb)
                    End If

                    ' The maxima restart at 0 for each combination. A component that is zero at
                    ' every section leaves its maximum at 0, which is exactly what the presence
                    ' flags below test.
                    Vy_max = 0
                    Vz_max = 0
                    My_max = 0
                    Mz_max = 0

                    For i As Integer = 0 To NmaxSections
                        ' MEd keeps its sign for the maximum tracking. The moment ratios take its
                        ' magnitude.
                        MEd = Au2ndOrdre.MEd(i)
                        ' Two shear values are stored per section. The larger magnitude governs
                        ' the check.
                        VEd = Math.Max(Math.Abs(Au2ndOrdre.VEd(i, 0)), Math.Abs(Au2ndOrdre.VEd(i, 1)))
                        MEd_zz = Au2ndOrdre.MEd_zz(i)
                        VEd_zz = Math.Max(Math.Abs(Au2ndOrdre.VEd_zz(i, 0)), Math.Abs(Au2ndOrdre.VEd_zz(i, 1)))

                        ' Example: N_Ed = 1500 and NplRd = 3000 give 0.5 at every section. A
                        ' negative N_Ed gives a negative ratio, which passes the ≤ 1 test.
                        GammaN(i) = N_Ed / NplRd_GammaM0
                        ' The strong-axis forces (VEd, MEd) pair with the shear resistance along
                        ' z. The "_zz" forces pair with the shear resistance along y. GammaMyN
                        ' uses GammaVz and GammaMzN uses GammaVy for that reason.
                        GammaVz(i) = VEd / Vd_zp_GammaM0
                        ' Example: VEd_zz = 100 and a y resistance of 577.4 give 0.173.
                        GammaVy(i) = VEd_zz / Vd_yp_GammaM0

                        ' The M-N-V resistance of a plane is computed only when N and the shear in
                        ' that plane are each within capacity. Otherwise the resistance stays 0
                        ' from ReDim and the moment ratio of that plane stays -1.
                        If MyMember.ElementType = Enum_ElementTypes.FullyEncased Then
                            If GammaN(i) <= 1 AndAlso GammaVz(i) <= 1 Then
                                ' The last two arguments are the per-section slots for the neutral
                                ' axis position and the resistance that the detailed tables print
                                ' later.
                                FullyEncasedSection_MyNVRd(MyMember, MyMember.Gamma.GammaM0, N_Ed, VEd, zANP_y(i), MyNVRd(i))
                            End If
                            If GammaN(i) <= 1 AndAlso GammaVy(i) <= 1 Then
                                FullyEncasedSection_MzNVRd(MyMember, MyMember.Gamma.GammaM0, N_Ed, VEd_zz, yANP_z(i), MzNVRd(i))
                            End If
                        ElseIf MyMember.ElementType = Enum_ElementTypes.PartiallyEncased Then
                            If GammaN(i) <= 1 AndAlso GammaVz(i) <= 1 Then
                                ' The partially encased routines receive the same arguments as the
                                ' fully encased ones, so both types fill the same per-section
                                ' slots.
                                PartiallyEncasedSection_MyNVRd(MyMember, MyMember.Gamma.GammaM0, N_Ed, VEd, zANP_y(i), MyNVRd(i))
                            End If
                            If GammaN(i) <= 1 AndAlso GammaVy(i) <= 1 Then
                                PartiallyEncasedSection_MzNVRd(MyMember, MyMember.Gamma.GammaM0, N_Ed, VEd_zz, yANP_z(i), MzNVRd(i))
                            End If
                        End If

                        ' This uses the same guard as the resistance calls above, so the moment
                        ' ratio is formed only where a resistance was requested. Example: |MEd| =
                        ' 200, MyNVRd = 400, AlphaM = 0.9 gives 200 / 360 = 0.556.
                        If GammaN(i) <= 1 AndAlso GammaVz(i) <= 1 Then
                            GammaMyN(i) = Abs(MEd) / (MyNVRd(i) * MyMember.CompositeSection.Section.AlphaM)
                        End If

                        If GammaN(i) <= 1 AndAlso GammaVy(i) <= 1 Then
                            ' Example: |MEd_zz| = 50, MzNVRd = 200 and αM = 0.9 give 50 / 180 =
                            ' 0.278.
                            GammaMzN(i) = Abs(MEd_zz) / (MzNVRd(i) * MyMember.CompositeSection.Section.AlphaM)
                        End If

                        If GammaN(i) <= 1 AndAlso GammaVz(i) <= 1 AndAlso GammaVy(i) <= 1 Then
                            ' Each single-axis ratio was already divided by AlphaM, so multiplying
                            ' the sum back by AlphaM gives My/MyNVRd + Mz/MzNVRd, as in the
                            ' notation. Example: 0.50 + 0.40 with AlphaM 0.9 gives 0.81. The guard
                            ' needs both shear ratios, so neither term is the -1 placeholder.
                            GammaMyMzN(i) = (GammaMyN(i) + GammaMzN(i)) * MyMember.CompositeSection.Section.AlphaM
                        End If

                        ' IsSatisfied can only be lowered. Once one section of one combination
                        ' fails, it stays False for the rest of the member. Ratios still at -1
                        ' because their guard was not met pass the ≤ 1 test here. They are skipped
                        ' only when N or a shear ratio has already exceeded 1, and that failure
                        ' alone lowers the flag.
                        If IsSatisfied = True _
                            AndAlso GammaN(i) <= 1 _
                            AndAlso GammaVz(i) <= 1 _
                            AndAlso GammaVy(i) <= 1 _
                            AndAlso GammaMyN(i) <= 1 _
                            AndAlso GammaMzN(i) <= 1 _
                            AndAlso GammaMyMzN(i) <= 1 Then
                            IsSatisfied = True
                        Else
                            IsSatisfied = False
                        End If

                        ' With >= a tie moves the recorded position to the later section. For
                        ' GammaN, which is equal at every section, xSectionComb(0) always ends at
                        ' the last section.
                        If GammaN(i) >= GammaComb(0) Then
                            GammaComb(0) = GammaN(i)
                            xSectionComb(0) = Au2ndOrdre.xSections(i)
                        End If

                        ' GammaComb(1) tracks shear along z and GammaComb(2) shear along y. The
                        ' report prints them in the order y then z.
                        If GammaVz(i) >= GammaComb(1) Then
                            GammaComb(1) = GammaVz(i)
                            xSectionComb(1) = Au2ndOrdre.xSections(i)
                        End If

                        If GammaVy(i) >= GammaComb(2) Then
                            GammaComb(2) = GammaVy(i)
                            xSectionComb(2) = Au2ndOrdre.xSections(i)
                        End If

                        If GammaMyN(i) >= GammaComb(3) Then
                            GammaComb(3) = GammaMyN(i)
                            xSectionComb(3) = Au2ndOrdre.xSections(i)
                        End If

                        ' The z-moment maximum and its position feed the Mz,N line of the
                        ' interaction details.
                        If GammaMzN(i) >= GammaComb(4) Then
                            GammaComb(4) = GammaMzN(i)
                            xSectionComb(4) = Au2ndOrdre.xSections(i)
                        End If

                        If GammaMyMzN(i) >= GammaComb(5) Then
                            GammaComb(5) = GammaMyMzN(i)
                            xSectionComb(5) = Au2ndOrdre.xSections(i)
                        End If

                        ' The maxima compare magnitudes but keep the sign of the governing value.
                        ' With >= a tie takes the later section.
                        If Math.Abs(VEd_zz) >= Math.Abs(Vy_max) Then
                            ' VEd_zz and VEd are already non-negative magnitudes, so only the
                            ' moment maxima can actually keep a negative sign.
                            Vy_max = VEd_zz
                        End If

                        If Math.Abs(VEd) >= Math.Abs(Vz_max) Then
                            Vz_max = VEd
                        End If

                        If Math.Abs(MEd) >= Math.Abs(My_max) Then
                            My_max = MEd
                        End If

                        If Math.Abs(MEd_zz) >= Math.Abs(Mz_max) Then
                            Mz_max = MEd_zz
                        End If

                    Next

                    ' lGammaNVzVy is this combination's gate for every bending check that follows.
                    ' lGammaNVzVySatistifed becomes True if any combination passes and is used by
                    ' the summary.
                    lGammaNVzVy = GammaComb(0) <= 1 AndAlso GammaComb(1) <= 1 AndAlso GammaComb(2) <= 1
                    If lGammaNVzVy Then
                        ' Once True, lGammaNVzVySatistifed stays True, so a single passing
                        ' combination lets the summary list the interaction results.
                        lGammaNVzVySatistifed = True
                    End If

                    ' Ec,eff depends on the combination, so both stiffnesses are recomputed here.
                    ' The factors 0.9 and 0.5 give the second-order stiffness used by the
                    ' second-order analyses and NcrY_II / NcrZ_II.
                    Dim EC_eff As Double = MyMember.CompositeSection.Eceff(MyMember, iDesignComb)
                    ' These second-order stiffnesses are also printed as (EI)eff,II in the
                    ' buckling-with-bending details.
                    Dim EI_y_eff As Double = MyMember.CompositeSection.EIyeff(0.9, 0.5, EC_eff)
                    Dim EI_z_eff As Double = MyMember.CompositeSection.EIzeff(0.9, 0.5, EC_eff)

                    If Math.Abs(Vz_max) > 0 Then
                        lVz_UnstablePlus = True
                    End If
                    If Math.Abs(Vy_max) > 0 Then
                        lVy_UnstablePlus = True
                    End If
                    If Math.Abs(My_max) > 0 Then
                        lMy_UnstablePlus = True
                    End If
                    If Math.Abs(Mz_max) > 0 Then
                        lMz_UnstablePlus = True
                    End If

                    ' The ByRef axis flags can only be raised here. A value the caller passed as
                    ' True stays True even when no combination has that component.
                    If lVy_UnstablePlus Then
                        lVy = True
                    End If

                    If lVz_UnstablePlus Then
                        lVz = True
                    End If

                    If lMy_UnstablePlus Then
                        lMy = True
                    End If

                    If lMz_UnstablePlus Then
                        lMz = True
                    End If

                    ' lStable and lRotation are reset per combination. They remain True and False
                    ' when no second-order analysis runs, so the later checks are not blocked.
                    lStable = True

                    lRotation = False

                    'Analyse au 2ndOrdre
                    If MyMember.ECFactors.SecondOrder = Enum_SecondOrder.Exact Then
                        ' Perturbed analyses run only when N and both shear ratios are within
                        ' capacity. Otherwise lStable stays True and no run is made.
                        If lGammaNVzVy Then
                            ' Each run gets its own load case built from Au2ndOrdre, so the four
                            ' results can be read separately in the buckling-with-bending loop.
                            Au2ndOrdre_yPlus = New cls_LoadCase(Au2ndOrdre)
                            Au2ndOrdre_yMinus = New cls_LoadCase(Au2ndOrdre)

                            Au2ndOrdre_zPlus = New cls_LoadCase(Au2ndOrdre)
                            Au2ndOrdre_zMinus = New cls_LoadCase(Au2ndOrdre)

                            ' lStable and lRotation are read back after each run. The -e0 run is
                            ' skipped once the +e0 run is unstable. lRotationExcessive is tested
                            ' after every run, so a rotation reported by any of them latches for
                            ' the member.
                            If lMy_UnstablePlus = True Then
                                ' The +e0 run passes the positive amplitude and the -e0 run passes
                                ' its negation, into separate load cases.
                                CalculAu2ndOrdre_yy(MyMember, EI_y_eff, XLimit_y, Au2ndOrdre_yPlus, lStable, lRotation)
                                If lRotation Then
                                    lRotationExcessive = True
                                End If
                                If lStable = True Then
                                    ' If the +e0 run was unstable, Au2ndOrdre_yMinus is never
                                    ' analysed. The buckling-with-bending loop is then not
                                    ' entered, because lStable is False.
                                    CalculAu2ndOrdre_yy(MyMember, EI_y_eff, -XLimit_y, Au2ndOrdre_yMinus, lStable, lRotation)
                                End If
                                If lRotation Then
                                    lRotationExcessive = True
                                End If
                            End If

                            ' The z-plane runs also start only while lStable is still True. An
                            ' instability found in the y plane therefore skips both z analyses.
                            If lMz_UnstablePlus Then
                                If lStable = True Then
                                    CalculAu2ndOrdre_zz(MyMember, EI_z_eff, XLimit_z, Au2ndOrdre_zPlus, lStable, lRotation)
                                End If
                                If lRotation Then
                                    lRotationExcessive = True
                                End If
                                If lStable = True Then
                                    CalculAu2ndOrdre_zz(MyMember, EI_z_eff, -XLimit_z, Au2ndOrdre_zMinus, lStable, lRotation)
                                End If
                                If lRotation Then
                                    lRotationExcessive = True
                                End If
                            End If

                            ' One unstable run in any combination clears lConverge for the whole
                            ' member. The summary then prints "unstable" instead of criteria 8 to
                            ' 10.
                            If Not lStable Then
                                lConverge = False
                            End If

                        End If
                    End If

                    '--------------------------------------------------
                    '          Flambement suivant axe fort y
                    '--------------------------------------------------

                    Dim EI_y_eff0 As Double = MyMember.CompositeSection.EIyeff(1, 0.6, EC_eff)
                    ' The factors 1 and 0.6 give the stiffness for the buckling-curve check, which
                    ' is separate from the 0.9/0.5 second-order stiffness. Each is printed in its
                    ' own block.
                    Dim EI_z_eff0 As Double = MyMember.CompositeSection.EIzeff(1, 0.6, EC_eff)

                    ' Euler load with the buckling length equal to the member length. Example: EI
                    ' = 20000 and L = 6 give 9.8696 × 20000 / 36 = 5483.1.
                    Dim Ncr_y As Double = PI ^ 2 * EI_y_eff0 / MyMember.Length ^ 2
                    ' Both axes use the member length, so the two Euler loads differ only through
                    ' their stiffness.
                    Dim Ncr_z As Double = PI ^ 2 * EI_z_eff0 / MyMember.Length ^ 2

                    ' Relative slenderness from the characteristic plastic resistance. Example:
                    ' NplRk = 4000, Ncr = 10000 give sqrt(0.4) = 0.632.
                    Dim lambda_y As Double = Sqrt(NplRk / Ncr_y)
                    ' Example: λ exactly 2.0 still passes the ≤ 2 scope test below, while 2.01
                    ' does not.
                    Dim lambda_z As Double = Sqrt(NplRk / Ncr_z)

                    ' Both slendernesses must be ≤ 2. Otherwise this combination is out of scope:
                    ' the buckling criteria are not evaluated and IsSatisfied is lowered.
                    ' lLimiteLambda is only ever set False here, so the caller must pass True for
                    ' the buckling criteria to be collected.
                    If lambda_y <= 2 AndAlso lambda_z <= 2 Then
                        '------------------------------------------------------
                        '    Calcul des coefficients de réduction chi_z chi_y
                        '------------------------------------------------------

                        ' Calcul chi_y
                        chi_y = 1
                        chi_z = 1
                        If lambda_y > 0.2 Then
                            ' Example: λ = 0.632 and α = 0.34 give φ = 0.5 × (1 + 0.34 × 0.432 +
                            ' 0.399) = 0.773 and χ = 1 / (0.773 + sqrt(0.598 - 0.399)) = 0.821.
                            ' Min caps χ at 1.
                            Dim phi_y As Double = 0.5 * (1 + alpha_y * (lambda_y - 0.2) + lambda_y ^ 2)
                            chi_y = Min(1 / (phi_y + Sqrt(phi_y ^ 2 - lambda_y ^ 2)), 1)
                        End If

                        ' Calcul chi_z
                        If lambda_z > 0.2 Then
                            Dim phi_z As Double = 0.5 * (1 + alpha_z * (lambda_z - 0.2) + lambda_z ^ 2)
                            ' Example: λ = 1.0 and α = 0.49 give φ = 0.5 × (1 + 0.392 + 1) = 1.196
                            ' and χ = 1 / (1.196 + sqrt(1.430 - 1)) = 0.540.
                            chi_z = Min(1 / (phi_z + Sqrt(phi_z ^ 2 - lambda_z ^ 2)), 1)
                        End If

                        'Colonne BUCKLINGY, BUCKLINGZ
                        NbyRd = chi_y * NplRd_GammaM1
                        ' Example: χ = 0.821 and NplRd = 3000 give Nb,Rd = 2463.
                        NbzRd = chi_z * NplRd_GammaM1

                        ' The buckling ratios have no section position, so xSectionComb(6) and
                        ' xSectionComb(7) stay -1. The summary prints no x for them. A negative
                        ' axial force gives a negative ratio, which passes the ≤ 1 test.
                        GammaBy = Au2ndOrdre.AxialForce / NbyRd
                        GammaBz = Au2ndOrdre.AxialForce / NbzRd

                        ' The per-combination buckling maxima are simply the ratios, because there
                        ' is no section loop for these two criteria.
                        GammaComb(6) = GammaBy
                        GammaComb(7) = GammaBz

                        ' Like the section check, this can only keep or lower IsSatisfied.
                        If IsSatisfied = True AndAlso GammaBy <= 1 AndAlso GammaBz <= 1 Then
                            IsSatisfied = True
                        Else
                            IsSatisfied = False
                        End If
                    Else
                        lLimiteLambda = False
                        ' lLambdaOK False also blocks the buckling-with-bending loop and all
                        ' per-combination detail printing apart from the out-of-scope blocks.
                        lLambdaOK = False
                        IsSatisfied = False
                    End If

                    '---------------------------------------------------------
                    '           Vérification du flambement latéral
                    '---------------------------------------------------------

                    If Math.Abs(My_max) <> 0 OrElse lMz_UnstablePlus = True Then
                        ' Buckling with bending requires some bending (My in this combination, or
                        ' Mz in any combination so far), a stable second-order state, passing N
                        ' and shear, and slenderness within scope.
                        If lStable = True Then
                            If lGammaNVzVy Then
                                If lLambdaOK Then
                                    ' lAu2ndOrdre is set once any combination reaches the
                                    ' buckling-with-bending check. The summary shows the
                                    ' buckling-with-bending results only when it is set.
                                    lAu2ndOrdre = True

                                    '----------------------------------------------------------------------
                                    '    Calcul de NcrY_II et NcrZ_II pour déterminer phy_x dans la courbe de flambement
                                    '    NcrY_II et NcrZ_II sont calculés avec les propriétés des sections fictives
                                    '    issues du calcul au second ordre
                                    '----------------------------------------------------------------------

                                    NcrY_II = PI ^ 2 * EI_y_eff / MyMember.Length ^ 2
                                    ' Example: EI = 18000 and L = 6 give 9.8696 × 18000 / 36 =
                                    ' 4934.8. These loads feed the k factors and are printed in
                                    ' approached mode.
                                    NcrZ_II = PI ^ 2 * EI_z_eff / MyMember.Length ^ 2

                                    ' Approached mode replaces the perturbed analyses with β and k
                                    ' factors computed once per combination.
                                    If MyMember.ECFactors.SecondOrder = Enum_SecondOrder.Approached Then
                                        ' MEnd_y and Psi_y are read right after PsiForLinearM,
                                        ' which is their only source in this code.
                                        Dim q_y As Double = EquivalentUniformLoad(Au2ndOrdre, 0, NmaxSections)
                                        PsiForLinearM(0, NmaxSections, Au2ndOrdre.MEd, MEnd_y, Psi_y)
                                        ' β = max(0.66 + 0.44ψ, 0.44) is used only when the moment
                                        ' is essentially linear: no equivalent uniform load, or a
                                        ' span moment qL²/8 negligible next to the end moment.
                                        ' Otherwise β = 1. Examples: ψ = 1 gives 1.10, ψ = -1
                                        ' gives 0.22, raised to 0.44. With q = 10, L = 6 and MEnd
                                        ' = 100, qL²/8 / MEnd = 0.45, so β = 1. The y test uses <=
                                        ' and the z test uses <.
                                        If (Math.Abs(MEnd_y) > 0.000001 AndAlso Math.Abs(q_y) * MyMember.Length ^ 2 / 8 / Math.Abs(MEnd_y) <= 0.000001) OrElse Math.Abs(q_y) <= 0.000001 Then
                                            Beta_y = Math.Max(0.66 + 0.44 * Psi_y, 0.44)
                                        Else
                                            Beta_y = 1
                                        End If
                                        Dim q_z As Double = EquivalentUniformLoad_zz(Au2ndOrdre)
                                        ' The z plane uses its own equivalent load routine and the
                                        ' MEd_zz moments, but the same section range.
                                        PsiForLinearM(0, NmaxSections, Au2ndOrdre.MEd_zz, MEnd_z, Psi_z)
                                        If (Math.Abs(MEnd_z) > 0.000001 AndAlso Math.Abs(q_z) * MyMember.Length ^ 2 / 8 / Math.Abs(MEnd_z) < 0.000001) OrElse Math.Abs(q_z) <= 0.000001 Then
                                            Beta_z = Math.Max(0.66 + 0.44 * Psi_z, 0.44)
                                        Else
                                            Beta_z = 1
                                        End If

                                        ' Amplification factor, never below 1. Example: β = 1 and
                                        ' N/Ncr = 0.2 give 1 / 0.8 = 1.25.
                                        K_y = Max(Beta_y / (1 - N_Ed / NcrY_II), 1)
                                        ' Example: β = 0.88 and N/Ncr = 0.3 give 0.88 / 0.7 =
                                        ' 1.257. β = 0.6 with N/Ncr = 0.2 gives 0.75, which is
                                        ' raised to 1.
                                        K_z = Max(Beta_z / (1 - N_Ed / NcrZ_II), 1)

                                    End If

                                    For i As Integer = 0 To NmaxSections

                                        ' The shear variables still hold the last section's values
                                        ' from the section loop, so they are taken again for each
                                        ' section here.
                                        VEd = Math.Max(Math.Abs(Au2ndOrdre.VEd(i, 0)), Math.Abs(Au2ndOrdre.VEd(i, 1)))
                                        VEd_zz = Math.Max(Math.Abs(Au2ndOrdre.VEd_zz(i, 0)), Math.Abs(Au2ndOrdre.VEd_zz(i, 1)))

                                        If MyMember.ECFactors.SecondOrder = Enum_SecondOrder.Approached Then
                                            If lMy_UnstablePlus Then
                                                ' Amplified moment with a half-sine imperfection of
                                                ' amplitude e0, added (+e0) or subtracted (-e0).
                                                ' Example: k = 1.25, M = 100, N = 1000, e0 = 0.03 at
                                                ' midspan (sin = 1) give 1.25 × 130 = 162.5 and 1.25
                                                ' × 70 = 87.5.
                                                MyEd_II_Plus(i) = K_y * (Au2ndOrdre.MEd(i) + N_Ed * XLimit_y * Sin(PI * Au2ndOrdre.xSections(i) / MyMember.Length))
                                                ' At the member ends sin(πx/L) is 0, so both moments
                                                ' equal k × MEd(i) there.
                                                MyEd_II_Minus(i) = K_y * (Au2ndOrdre.MEd(i) - N_Ed * XLimit_y * Sin(PI * Au2ndOrdre.xSections(i) / MyMember.Length))
                                            End If
                                            If lMz_UnstablePlus Then
                                                MzEd_II_Plus(i) = K_z * (Au2ndOrdre.MEd_zz(i) + N_Ed * XLimit_z * Sin(PI * Au2ndOrdre.xSections(i) / MyMember.Length))
                                                ' The z moments use e0 = L/150 instead of L/200, so
                                                ' they get a larger imperfection term than the y
                                                ' moments for the same N.
                                                MzEd_II_Minus(i) = K_z * (Au2ndOrdre.MEd_zz(i) - N_Ed * XLimit_z * Sin(PI * Au2ndOrdre.xSections(i) / MyMember.Length))
                                            End If
                                        Else

                                            ' In exact mode the second-order moments are read
                                            ' directly from the four perturbed analyses, with no k
                                            ' factor. The y pair is used only when the y flag is
                                            ' set, matching the runs made above.
                                            If lMy_UnstablePlus Then
                                                MyEd_II_Plus(i) = Au2ndOrdre_yPlus.MEd(i)
                                                MyEd_II_Minus(i) = Au2ndOrdre_yMinus.MEd(i)
                                            End If

                                            If lMz_UnstablePlus Then
                                                MzEd_II_Plus(i) = Au2ndOrdre_zPlus.MEd_zz(i)
                                                MzEd_II_Minus(i) = Au2ndOrdre_zMinus.MEd_zz(i)
                                            End If
                                        End If

                                        If MyMember.ElementType = Enum_ElementTypes.FullyEncased Then
                                            ' The resistance is recomputed at every section with
                                            ' γM1, without the per-section N and V guard used for
                                            ' the section check. This branch is reached only when
                                            ' the whole combination passed those checks.
                                            FullyEncasedSection_MyNVRd(MyMember, MyMember.Gamma.GammaM1, N_Ed, VEd, zANP_b_y(i), MybNVRd(i))
                                            FullyEncasedSection_MzNVRd(MyMember, MyMember.Gamma.GammaM1, N_Ed, VEd_zz, yANP_b_z(i), MzbNVRd(i))
                                        ElseIf MyMember.ElementType = Enum_ElementTypes.PartiallyEncased Then
                                            PartiallyEncasedSection_MyNVRd(MyMember, MyMember.Gamma.GammaM1, N_Ed, VEd, zANP_b_y(i), MybNVRd(i))
                                            PartiallyEncasedSection_MzNVRd(MyMember, MyMember.Gamma.GammaM1, N_Ed, VEd_zz, yANP_b_z(i), MzbNVRd(i))
                                        End If

                                        If lMy_UnstablePlus Then
                                            ' Example: MyEd = 162.5, MybNVRd = 400 and αM = 0.9
                                            ' give 162.5 / 360 = 0.451.
                                            GammaBMyN_Plus(i) = Abs(MyEd_II_Plus(i)) / (MybNVRd(i) * MyMember.CompositeSection.Section.AlphaM)
                                            GammaBMyN_Minus(i) = Abs(MyEd_II_Minus(i)) / (MybNVRd(i) * MyMember.CompositeSection.Section.AlphaM)
                                        End If

                                        If lMz_UnstablePlus Then
                                            GammaBMzN_Plus(i) = Abs(MzEd_II_Plus(i)) / (MzbNVRd(i) * MyMember.CompositeSection.Section.AlphaM)
                                            GammaBMzN_Minus(i) = Abs(MzEd_II_Minus(i)) / (MzbNVRd(i) * MyMember.CompositeSection.Section.AlphaM)
                                        End If

                                        If lMy_UnstablePlus Then
                                            If lMz_UnstablePlus Then
                                                ' All four sign pairings of the y and z
                                                ' imperfections are checked, because the governing
                                                ' pairing is not known in advance.
                                                GammaBMyMzN_PP(i) = (GammaBMyN_Plus(i) + GammaBMzN_Plus(i)) * MyMember.CompositeSection.Section.AlphaM
                                                ' Example: 0.45 + 0.30 with αM = 0.9 gives 0.675.
                                                GammaBMyMzN_PM(i) = (GammaBMyN_Plus(i) + GammaBMzN_Minus(i)) * MyMember.CompositeSection.Section.AlphaM
                                                GammaBMyMzN_MP(i) = (GammaBMyN_Minus(i) + GammaBMzN_Plus(i)) * MyMember.CompositeSection.Section.AlphaM
                                                GammaBMyMzN_MM(i) = (GammaBMyN_Minus(i) + GammaBMzN_Minus(i)) * MyMember.CompositeSection.Section.AlphaM
                                            End If
                                        End If


                                        ' These arrays start at 0, not -1, so every term here is
                                        ' either a computed ratio or 0 for an axis without moment.
                                        If IsSatisfied = True _
                                            AndAlso GammaBMyN_Plus(i) <= 1 _
                                            AndAlso GammaBMyN_Minus(i) <= 1 _
                                            AndAlso GammaBMzN_Plus(i) <= 1 _
                                            AndAlso GammaBMzN_Minus(i) <= 1 _
                                            AndAlso GammaBMyMzN_PP(i) <= 1 _
                                            AndAlso GammaBMyMzN_PM(i) <= 1 _
                                            AndAlso GammaBMyMzN_MP(i) <= 1 _
                                            AndAlso GammaBMyMzN_MM(i) <= 1 Then
                                            IsSatisfied = True
                                        Else
                                            IsSatisfied = False
                                        End If

                                        If lMy_UnstablePlus Then
                                            ' The -e0 comparison follows the +e0 one and also uses
                                            ' >=, so on equal ratios the -e0 case and the later
                                            ' section are recorded.
                                            If GammaBMyN_Plus(i) >= GammaComb(8) Then
                                                ' The code 0 in ImperfectionComb(0) marks +e0 and is
                                                ' read by the per-combination print and by the
                                                ' member merge.
                                                GammaComb(8) = GammaBMyN_Plus(i)
                                                xSectionComb(8) = Au2ndOrdre.xSections(i)
                                                ImperfectionComb(0) = 0
                                            End If
                                            If GammaBMyN_Minus(i) >= GammaComb(8) Then
                                                GammaComb(8) = GammaBMyN_Minus(i)
                                                xSectionComb(8) = Au2ndOrdre.xSections(i)
                                                ImperfectionComb(0) = 1
                                            End If
                                        End If


                                        If lMz_UnstablePlus Then
                                            ' The z plane uses ImperfectionComb(1) with the same
                                            ' 0/1 coding and the same tie rule as the y plane.
                                            If GammaBMzN_Plus(i) >= GammaComb(9) Then
                                                GammaComb(9) = GammaBMzN_Plus(i)
                                                xSectionComb(9) = Au2ndOrdre.xSections(i)
                                                ImperfectionComb(1) = 0
                                            End If
                                            If GammaBMzN_Minus(i) >= GammaComb(9) Then
                                                GammaComb(9) = GammaBMzN_Minus(i)
                                                xSectionComb(9) = Au2ndOrdre.xSections(i)
                                                ImperfectionComb(1) = 1
                                            End If
                                        End If

                                        If lMy_UnstablePlus Then
                                            If lMz_UnstablePlus Then
                                                ' The four >= tests run in sequence, so on equal
                                                ' ratios the last tied pairing in the order PP, PM,
                                                ' MP, MM is recorded.
                                                If GammaBMyMzN_PP(i) >= GammaComb(10) Then
                                                    GammaComb(10) = GammaBMyMzN_PP(i)
                                                    xSectionComb(10) = Au2ndOrdre.xSections(i)
                                                    ImperfectionComb(2) = 0
                                                End If
                                                If GammaBMyMzN_PM(i) >= GammaComb(10) Then
                                                    GammaComb(10) = GammaBMyMzN_PM(i)
                                                    xSectionComb(10) = Au2ndOrdre.xSections(i)
                                                    ImperfectionComb(2) = 1
                                                End If
                                                If GammaBMyMzN_MP(i) >= GammaComb(10) Then
                                                    GammaComb(10) = GammaBMyMzN_MP(i)
                                                    xSectionComb(10) = Au2ndOrdre.xSections(i)
                                                    ImperfectionComb(2) = 2
                                                End If
                                                If GammaBMyMzN_MM(i) >= GammaComb(10) Then
                                                    GammaComb(10) = GammaBMyMzN_MM(i)
                                                    xSectionComb(10) = Au2ndOrdre.xSections(i)
                                                    ImperfectionComb(2) = 3
                                                End If
                                            End If
                                        End If
                                    Next

                                End If

                            End If
                        End If
                    End If

                    ' Per-combination maxima of criteria 0 to 5 are merged into the member result
                    ' with >. On equal ratios the earlier combination is kept. indCombULS is
                    ' zero-based and printed +1 in the summary.
                    For iCriteria As Integer = Enum_Criteres.N To 5
                        If GammaComb(iCriteria) > GammaULS(iCriteria) Then
                            ' The merge copies the ratio, combination index and position together,
                            ' so the three outputs always describe the same combination.
                            GammaULS(iCriteria) = GammaComb(iCriteria)
                            indCombULS(iCriteria) = iDesignComb
                            xSection(iCriteria) = xSectionComb(iCriteria)
                        End If
                    Next

                    ' Once any combination has been out of slenderness scope, criteria 6 to 10 are
                    ' forced back to -1. This repeats for every later combination, because
                    ' lLimiteLambda never returns to True.
                    If lLimiteLambda = False Then
                        For iCriteria As Integer = Enum_Criteres.by To 10
                            GammaULS(iCriteria) = -1
                        Next
                    Else
                        For iCriteria As Integer = Enum_Criteres.by To 10
                            ' Criteria 8 to 10 can only be merged from combinations where the
                            ' buckling-with-bending loop ran. Elsewhere their per-combination
                            ' value is -1.
                            If GammaComb(iCriteria) > GammaULS(iCriteria) Then
                                GammaULS(iCriteria) = GammaComb(iCriteria)
                                indCombULS(iCriteria) = iDesignComb
                                xSection(iCriteria) = xSectionComb(iCriteria)
                                ' The imperfection sign is copied only together with its ratio, so
                                ' ImperfectionULS always describes the combination recorded in
                                ' indCombULS.
                                Select Case iCriteria
                                    ' Criteria without an imperfection case leave ImperfectionULS
                                    ' untouched.
                                    Case Enum_Criteres.bMyN
                                        ImperfectionULS(0) = ImperfectionComb(0)
                                    Case Enum_Criteres.bMzN
                                        ImperfectionULS(1) = ImperfectionComb(1)
                                    Case Enum_Criteres.bMyMzN
                                        ImperfectionULS(2) = ImperfectionComb(2)
                                End Select
                            End If
                        Next
                    End If

                    If NiveauNDC = Enum_NiveauDetailNDC.Intermediaire OrElse _
                        NiveauNDC = Enum_NiveauDetailNDC.Detaillee Then

                        ' The per-combination details are printed only when both slendernesses are
                        ' within scope. Otherwise only the out-of-scope messages below are
                        ' written.
                        If lLambdaOK Then
                            ' Only this combination's values are printed here: GammaComb and
                            ' xSectionComb, not the member-wide results.
                            AddTitre(3, Bloc("AXIAL"))

                            ' The printed axial force is read again from the load case and is the
                            ' same value as N_Ed.
                            AddLigneNDC(TABW2 & Bloc("AXIALFORCE") & " :" & "\T60N\-Ed\=" & "\T68= " & _
                                  GetStringInUnit(Au2ndOrdre.AxialForce, Enum_TypeOfVariable.Force, True))
                            SauteLigne()

                            AddLigneNDC(TABW2 & Bloc("CRITERION") & " :" & "\T60\SG\s\-N\=" & "\T68" & CriteriaInNDC(GammaComb(0)))

                            AddTitre(3, Bloc("SHEAR"))

                            ' The latched flags decide which shear lines appear. A plane that had
                            ' shear in an earlier combination is listed even if this combination
                            ' has none there.
                            If lVy_UnstablePlus OrElse lVz_UnstablePlus Then
                                AddLigneNDC(TABW2 & Bloc("CRITERION") & " :")

                                If lVy_UnstablePlus Then
                                    ' The y line prints criterion 2 and the z line criterion 1,
                                    ' following the index layout of GammaComb.
                                    AddLigneNDC("\T20- " & Bloc("ALONGYY") & " (" & Bloc("AT") & " x = " & GetStringInUnit(xSectionComb(2), Enum_TypeOfVariable.Length, True) & ") :" & "\T60\SG\s\-Vy,max\=" & "\T68" & CriteriaInNDC(GammaComb(2)))
                                End If

                                If lVz_UnstablePlus Then
                                    AddLigneNDC("\T20- " & Bloc("ALONGZZ") & " (" & Bloc("AT") & " x = " & GetStringInUnit(xSectionComb(1), Enum_TypeOfVariable.Length, True) & ") :" & "\T60\SG\s\-Vz,max\=" & "\T68" & CriteriaInNDC(GammaComb(1)))
                                End If
                            Else
                                AddLigneNDC("\T20" & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & " : V\-y,Ed\= = V\-z,Ed\= = 0")
                            End If

                            ' The interaction details need this combination's N/V gate, while the
                            ' moment flags may come from any combination so far.
                            If lGammaNVzVy AndAlso (lMy_UnstablePlus OrElse lMz_UnstablePlus) Then
                                AddTitre(3, Bloc("INTERACTIONMNV"))

                                AddLigneNDC(TABW2 & Bloc("CRITERION") & " max :")

                                If lMy_UnstablePlus Then
                                    AddLigneNDC("\T20- " & Bloc("YYAXIS") & " (" & Bloc("AT") & " x = " & GetStringInUnit(xSectionComb(3), Enum_TypeOfVariable.Length, True) & ") :" & "\T60\SG\s\-My,N,max\= " & "\T68" & CriteriaInNDC(GammaComb(3)))
                                End If

                                If lMz_UnstablePlus Then
                                    AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " (" & Bloc("AT") & " x = " & GetStringInUnit(xSectionComb(4), Enum_TypeOfVariable.Length, True) & ") :" & "\T60\SG\s\-Mz,N,max\= " & "\T68" & CriteriaInNDC(GammaComb(4)))
                                End If

                                If lMy_UnstablePlus Then
                                    If lMz_UnstablePlus Then
                                        AddLigneNDC("\T20- " & Bloc("INTERACTION") & " (" & Bloc("AT") & " x = " & GetStringInUnit(xSectionComb(5), Enum_TypeOfVariable.Length, True) & ") :" & "\T60\SG\s\-My,Mz,N,max\= " & "\T68" & CriteriaInNDC(GammaComb(5)))
                                    End If
                                End If

                                SauteLigne()

                                'ANNEXE TABLEAU
                                If NiveauNDC = Enum_NiveauDetailNDC.Detaillee Then
                                    ' Table columns are centred on position 50. Example: these
                                    ' widths sum to 94, so the table starts at 50 - 47 = 03.
                                    Dim ColTab1() As Integer = {6, 8, 10, 8, 10, 8, 10, 14, 12, 8}

                                    ' This gives 10 columns for the y-plane interaction table.
                                    NbColonnes = ColTab1.GetUpperBound(0) + 1
                                    Dim Largeur As Integer = 0
                                    For i As Integer = 0 To ColTab1.GetUpperBound(0)
                                        Largeur += ColTab1(i)
                                    Next

                                    If lMy_UnstablePlus Then
                                        ' A page holds 54 lines. A new page is started when fewer
                                        ' than 4 lines remain for the legend and header. Inside
                                        ' the rows, an overflowing table is closed and its header
                                        ' repeated, but not after the last row, so no empty table
                                        ' is left.
                                        If nbLignes + 4 > 54 Then
                                            SautePage()
                                        End If

                                        ' The last argument is False for the first legend and True
                                        ' when the legend is repeated after a page break.
                                        AddLegendeTableau(50, Bloc("INTERACTIONMN") & " (" & Bloc("YYAXIS") & ").", False)

                                        ' The table opens with a \TABLEAU directive whose
                                        ' two-digit start column comes from the total width.
                                        AddLigneNDC("\TABLEAU " & Format(50 - CInt(Largeur / 2), "00"))

                                        ' Header rows are started with 1.8 and data rows with 1.4.
                                        ' Every cell of this table passes 15 as its second
                                        ' argument.
                                        InitialiseLigne(NbColonnes, 1.8F)
                                        AddCelluleFond(ColTab1(0), 15, PositionTexteInCell.Centre, Bloc("SECTIONNO"))
                                        AddCelluleFond(ColTab1(1), 15, PositionTexteInCell.Centre, "x (m)")
                                        AddCelluleFond(ColTab1(2), 15, PositionTexteInCell.Centre, "V\-z,Ed\=" & " (kN)")
                                        AddCelluleFond(ColTab1(3), 15, PositionTexteInCell.Centre, "\SG\s\-Vz\=")
                                        AddCelluleFond(ColTab1(4), 15, PositionTexteInCell.Centre, "\SG\s\-Vz\= > " & Format(0.5, "0.0"))
                                        AddCelluleFond(ColTab1(5), 15, PositionTexteInCell.Centre, "\Sr\s\-z\=")
                                        AddCelluleFond(ColTab1(6), 15, PositionTexteInCell.Centre, "z\-ANP\= (mm)")
                                        AddCelluleFond(ColTab1(7), 15, PositionTexteInCell.Centre, "M\-y,NV,Rd\= (kN.m)")
                                        AddCelluleFond(ColTab1(8), 15, PositionTexteInCell.Centre, "M\-y,Ed\= (kN.m)")
                                        AddCelluleFond(ColTab1(9), 15, PositionTexteInCell.Centre, "\SG\s " & "\-My,N\=")

                                        For i As Integer = 0 To NmaxSections
                                            ' MEd and VEd are taken again from the load case for
                                            ' each row, because the variables hold other values
                                            ' after the earlier loops.
                                            MEd = Au2ndOrdre.MEd(i)
                                            VEd = Math.Max(Math.Abs(Au2ndOrdre.VEd(i, 0)), Math.Abs(Au2ndOrdre.VEd(i, 1)))

                                            InitialiseLigne(NbColonnes, 1.4!)

                                            AddCellule(ColTab1(0), 15, PositionTexteInCell.Centre, CStr(i + 1))
                                            AddCellule(ColTab1(1), 15, PositionTexteInCell.Centre, GetStringInUnit(Au2ndOrdre.xSections(i), Enum_TypeOfVariable.Length, False))
                                            AddCellule(ColTab1(2), 15, PositionTexteInCell.Centre, Format(VEd, "0.000"))
                                            ' The displayed shear ratio is recomputed from the
                                            ' shown VEd, so it matches GammaVz at the same
                                            ' section.
                                            AddCellule(ColTab1(3), 15, PositionTexteInCell.Centre, Format(VEd / Vd_zp_GammaM0, "0.000"))

                                            ' ρ = (2·V/Vpl - 1)² applies only when V exceeds half
                                            ' the plastic shear resistance. Example: a ratio of
                                            ' 0.75 gives (1.5 - 1)² = 0.25. The value is worked
                                            ' out here for display only.
                                            If VEd / Vd_zp_GammaM0 > 0.5 Then
                                                AddCellule(ColTab1(4), 15, PositionTexteInCell.Centre, Bloc("YES"))
                                                AddCellule(ColTab1(5), 15, PositionTexteInCell.Centre, Format((2 * VEd / Vd_zp_GammaM0 - 1) ^ 2, "0.000"))
                                            Else
                                                AddCellule(ColTab1(4), 15, PositionTexteInCell.Centre, Bloc("NO"))
                                                ' No reduction applies at or below half the
                                                ' resistance, so ρ is shown as 0.0.
                                                AddCellule(ColTab1(5), 15, PositionTexteInCell.Centre, Format(0, "0.0"))
                                            End If

                                            ' The neutral axis position is printed multiplied by
                                            ' 1000 under a "mm" heading.
                                            AddCellule(ColTab1(6), 15, PositionTexteInCell.Centre, Format(zANP_y(i) * 1000, "0.0"))
                                            AddCellule(ColTab1(7), 15, PositionTexteInCell.Centre, Format(MyNVRd(i), "0.00"))
                                            AddCellule(ColTab1(8), 15, PositionTexteInCell.Centre, Format(MEd, "0.00"))
                                            ' A section whose N or z-shear ratio exceeded 1 shows
                                            ' -1.000 here and 0.00 in the resistance column, the
                                            ' placeholders left by the section loop.
                                            AddCellule(ColTab1(9), 15, PositionTexteInCell.Centre, Format(GammaMyN(i), "0.000"))

                                            If nbLignes > 54 AndAlso i < NmaxSections Then
                                                FinTableau()
                                                SautePage()

                                                If nbLignes + 4 > 54 Then
                                                    SautePage()
                                                End If

                                                AddLegendeTableau(50, Bloc("INTERACTIONMN") & " (" & Bloc("YYAXIS") & ").", True)

                                                AddLigneNDC("\TABLEAU " & Format(50 - CInt(Largeur / 2), "00"))

                                                InitialiseLigne(NbColonnes, 1.8F)
                                                AddCelluleFond(ColTab1(0), 15, PositionTexteInCell.Centre, Bloc("SECTIONNO"))
                                                AddCelluleFond(ColTab1(1), 15, PositionTexteInCell.Centre, "x (m)")
                                                AddCelluleFond(ColTab1(2), 15, PositionTexteInCell.Centre, "V\-z,Ed\=" & " (kN)")
                                                AddCelluleFond(ColTab1(3), 15, PositionTexteInCell.Centre, "\SG\s\-Vz\=")
                                                AddCelluleFond(ColTab1(4), 15, PositionTexteInCell.Centre, "\SG\s\-Vz\= > " & Format(0.5, "0.0"))
                                                AddCelluleFond(ColTab1(5), 15, PositionTexteInCell.Centre, "\Sr\s\-z\=")
                                                AddCelluleFond(ColTab1(6), 15, PositionTexteInCell.Centre, "z\-ANP\= (mm)")
                                                AddCelluleFond(ColTab1(7), 15, PositionTexteInCell.Centre, "M\-y,NV,Rd\= (kN.m)")
                                                AddCelluleFond(ColTab1(8), 15, PositionTexteInCell.Centre, "M\-y,Ed\= (kN.m)")
                                                AddCelluleFond(ColTab1(9), 15, PositionTexteInCell.Centre, "\SG\s " & "\-My,N\=")
                                            End If
                                        Next

                                        FinTableau()
                                        SauteLigne()

                                    End If

                                    ' The last column (combined ratio) is kept only when both
                                    ' planes carry moment. Example: 9 columns sum to 86 and start
                                    ' at 07; all 10 sum to 94 and start at 03.
                                    Dim ColTab2() As Integer = {6, 10, 8, 10, 8, 10, 14, 12, 8, 8}

                                    If lMy_UnstablePlus AndAlso lMz_UnstablePlus Then
                                        NbColonnes = ColTab2.GetUpperBound(0) + 1
                                    Else
                                        ' Without both moment flags, GetUpperBound alone leaves 9
                                        ' columns and drops the combined-ratio column.
                                        NbColonnes = ColTab2.GetUpperBound(0)
                                    End If


                                    Largeur = 0
                                    For i As Integer = 0 To NbColonnes - 1
                                        Largeur += ColTab2(i)
                                    Next


                                    ' The z table is printed only when some combination so far had
                                    ' Mz. It uses the widths chosen above.
                                    If lMz_UnstablePlus Then
                                        If nbLignes + 4 > 54 Then
                                            SautePage()
                                        End If

                                        AddLegendeTableau(50, Bloc("INTERACTIONMN") & " (" & Bloc("ZZAXIS") & ").", False)

                                        AddLigneNDC("\TABLEAU " & Format(50 - CInt(Largeur / 2), "00"))

                                        InitialiseLigne(NbColonnes, 1.8F)

                                        AddCelluleFond(ColTab2(0), 15, PositionTexteInCell.Centre, Bloc("SECTIONNO"))
                                        ' The z-plane table has no x column, so its column indices
                                        ' are shifted by one compared with the y-plane table.
                                        AddCelluleFond(ColTab2(1), 15, PositionTexteInCell.Centre, "V\-y,Ed\=" & " (kN)")
                                        AddCelluleFond(ColTab2(2), 15, PositionTexteInCell.Centre, "\SG\s\-Vy\=")

                                        AddCelluleFond(ColTab2(3), 15, PositionTexteInCell.Centre, "\SG\s\-Vy\= > " & Format(0.5, "0.0"))
                                        AddCelluleFond(ColTab2(4), 15, PositionTexteInCell.Centre, "\Sr\s\-y\=")
                                        AddCelluleFond(ColTab2(5), 15, PositionTexteInCell.Centre, "y\-ANP\= (mm)")
                                        AddCelluleFond(ColTab2(6), 15, PositionTexteInCell.Centre, "M\-z,NV,Rd\= (kN.m)")
                                        AddCelluleFond(ColTab2(7), 15, PositionTexteInCell.Centre, "M\-z,Ed\= (kN.m)")
                                        AddCelluleFond(ColTab2(8), 15, PositionTexteInCell.Centre, "\SG\s " & "\-Mz,N\=")
                                        If lMy_UnstablePlus Then
                                            AddCelluleFond(ColTab2(9), 15, PositionTexteInCell.Centre, "\SG\s " & "\-My,Mz,N\=")
                                        End If

                                        For i As Integer = 0 To NmaxSections
                                            MEd_zz = Au2ndOrdre.MEd_zz(i)
                                            VEd_zz = Math.Max(Math.Abs(Au2ndOrdre.VEd_zz(i, 0)), Math.Abs(Au2ndOrdre.VEd_zz(i, 1)))

                                            InitialiseLigne(NbColonnes, 1.4!)

                                            AddCellule(ColTab2(0), 15, PositionTexteInCell.Centre, CStr(i + 1))
                                            AddCellule(ColTab2(1), 15, PositionTexteInCell.Centre, Format(VEd_zz, "0.000"))
                                            AddCellule(ColTab2(2), 15, PositionTexteInCell.Centre, Format(VEd_zz / Vd_yp_GammaM0, "0.000"))

                                            If VEd_zz / Vd_yp_GammaM0 > 0.5 Then
                                                AddCellule(ColTab2(3), 15, PositionTexteInCell.Centre, Bloc("YES"))
                                                AddCellule(ColTab2(4), 15, PositionTexteInCell.Centre, Format((2 * VEd_zz / Vd_yp_GammaM0 - 1) ^ 2, "0.000"))
                                            Else
                                                AddCellule(ColTab2(3), 15, PositionTexteInCell.Centre, Bloc("NO"))
                                                AddCellule(ColTab2(4), 15, PositionTexteInCell.Centre, Format(0, "0.0"))
                                            End If

                                            AddCellule(ColTab2(5), 15, PositionTexteInCell.Centre, Format(yANP_z(i) * 1000, "0.0"))
                                            AddCellule(ColTab2(6), 15, PositionTexteInCell.Centre, Format(MzNVRd(i), "0.00"))
                                            AddCellule(ColTab2(7), 15, PositionTexteInCell.Centre, Format(MEd_zz, "0.00"))
                                            AddCellule(ColTab2(8), 15, PositionTexteInCell.Centre, Format(GammaMzN(i), "0.000"))
                                            ' The combined ratio cell is added only with My,
                                            ' matching the extra header cell and the column count.
                                            If lMy_UnstablePlus Then
                                                AddCellule(ColTab2(9), 15, PositionTexteInCell.Centre, Format(GammaMyMzN(i), "0.000"))
                                            End If

                                            If nbLignes > 54 AndAlso i < NmaxSections Then
                                                FinTableau()
                                                SautePage()

                                                If nbLignes + 4 > 54 Then
                                                    SautePage()
                                                End If

                                                AddLegendeTableau(50, Bloc("INTERACTIONMN") & " (" & Bloc("ZZAXIS") & ").", True)

                                                AddLigneNDC("\TABLEAU " & Format(50 - CInt(Largeur / 2), "00"))

                                                InitialiseLigne(NbColonnes, 1.8F)
                                                AddCelluleFond(ColTab2(0), 15, PositionTexteInCell.Centre, Bloc("SECTIONNO"))
                                                AddCelluleFond(ColTab2(1), 15, PositionTexteInCell.Centre, "V\-y,Ed\=" & " (kN)")
                                                AddCelluleFond(ColTab2(2), 15, PositionTexteInCell.Centre, "\SG\s\-Vy\=")

                                                AddCelluleFond(ColTab2(3), 15, PositionTexteInCell.Centre, "\SG\s\-Vy\= > " & Format(0.5, "0.0"))
                                                AddCelluleFond(ColTab2(4), 15, PositionTexteInCell.Centre, "\Sr\s\-y\=")
                                                AddCelluleFond(ColTab2(5), 15, PositionTexteInCell.Centre, "y\-ANP\= (mm)")
                                                AddCelluleFond(ColTab2(6), 15, PositionTexteInCell.Centre, "M\-z,NV,Rd\= (kN.m)")
                                                AddCelluleFond(ColTab2(7), 15, PositionTexteInCell.Centre, "M\-z,Ed\= (kN.m)")
                                                AddCelluleFond(ColTab2(8), 15, PositionTexteInCell.Centre, "\SG\s " & "\-Mz,N\=")
                                                If lMy_UnstablePlus Then
                                                    AddCelluleFond(ColTab2(9), 15, PositionTexteInCell.Centre, "\SG\s " & "\-My,Mz,N\=")
                                                End If
                                            End If
                                        Next

                                        FinTableau()
                                        SauteLigne()

                                    End If
                                End If

                            ElseIf lGammaNVzVy = False Then
                                ' This branch is reached only when at least one of the N, Vz or Vy
                                ' ratios exceeds 1.
                                AddTitre(3, Bloc("INTERACTIONMNV"))

                                Dim Msg As String = Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & " : "
                                If GammaComb(0) > 1 Then
                                    Msg = Msg & " \SG\s\-N\= > 1,"
                                End If
                                If GammaComb(1) > 1 Then
                                    Msg = Msg & " \SG\s\-Vz\= > 1,"
                                End If
                                If GammaComb(2) > 1 Then
                                    Msg = Msg & " \SG\s\-Vy\= > 1,"
                                End If
                                ' Because this branch requires one of the three ratios to exceed
                                ' 1, the message ends with a comma, which Remove drops. Example:
                                ' only N failing gives "... : \SG\s\-N\= > 1".
                                Msg = Msg.Remove(Msg.Length - 1, 1)
                                AddLigneNDC("\T20" & Msg)
                            Else

                                ' This branch means N and shear passed but no moment flag is set,
                                ' so there is nothing to interact with.
                                AddTitre(3, Bloc("INTERACTIONMNV"))
                                AddLigneNDC("\T20" & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & " : M\-y,Ed\= = M\-z,Ed\= = 0")
                            End If

                            ' The buckling ratios are computed whatever the sign of N_Ed, but
                            ' their details are printed only for positive N_Ed. For zero or
                            ' negative N_Ed exactly one of the two messages below applies.
                            If N_Ed > 0 Then

                                ' Both buckling blocks print the same E_c,eff and the 1/0.6
                                ' stiffness used for Ncr, followed by λ, χ, Nb,Rd and the ratio.
                                AddTitre(3, Bloc("BUCKLINGY"))

                                ' Ec,eff is divided by 1000 and given a fixed "MPa" label,
                                ' independent of the unit handling used for forces.
                                AddLigneNDC(TABW2 & Bloc("ECEFF") & " :" & "\T68E\-c,eff\= = " & _
                                            GetStringInUnit(EC_eff / 1000, Enum_TypeOfVariable.None, False) & " MPa")
                                SauteLigne()
                                AddLigneNDC(TABW2 & Bloc("EIEFF") & " :" & "\T68(EI\-y\=)\-eff\= = " & _
                                            GetStringInUnit(EI_y_eff0, Enum_TypeOfVariable.None, False) & " kN.m\+2\=")
                                SauteLigne()
                                AddLigneNDC(TABW2 & Bloc("NCRY") & " :" & "\T68N\-cr,y\= = " & GetStringInUnit(Ncr_y, Enum_TypeOfVariable.Force, True))
                                SauteLigne()
                                ' A slenderness within 1e-6 of 2 is printed without the "< 2.0"
                                ' suffix. Values above 2 never reach this branch.
                                If Math.Abs(lambda_y - 2) <= 0.000001 Then
                                    AddLigneNDC(TABW2 & Bloc("SLENDERNESS") & " :" & "\T68\Sl\s\-y\= = " & GetStringInUnit(lambda_y, Enum_TypeOfVariable.None, False))
                                ElseIf lambda_y < 2 Then
                                    AddLigneNDC(TABW2 & Bloc("SLENDERNESS") & " :" & "\T68\Sl\s\-y\= = " & GetStringInUnit(lambda_y, Enum_TypeOfVariable.None, False) & " < " & Format(2, "0.0"))

                                End If
                                SauteLigne()
                                AddLigneNDC(TABW2 & Bloc("REDUCTIONFACTOR") & " :" & "\T68\Sc\s\-y\= = " & GetStringInUnit(chi_y, Enum_TypeOfVariable.None, False))
                                SauteLigne()
                                AddLigneNDC(TABW2 & Bloc("NBYRD") & " :" & "\T68N\-b,y,Rd\= = " & GetStringInUnit(NbyRd, Enum_TypeOfVariable.Force, True))
                                SauteLigne()
                                ' GammaBy is the ratio already stored as this combination's
                                ' criterion 6.
                                AddLigneNDC(TABW2 & Bloc("CRITERION") & " :" & "\T68\SG\s\-by\=" & CriteriaInNDC(GammaBy))

                                AddTitre(3, Bloc("BUCKLINGZ"))
                                AddLigneNDC(TABW2 & Bloc("ECEFF") & " :" & "\T68E\-c,eff\= = " & GetStringInUnit(EC_eff / 1000, Enum_TypeOfVariable.None, False) & " MPa")
                                SauteLigne()
                                AddLigneNDC(TABW2 & Bloc("EIEFF") & " :" & "\T68(EI\-z\=)\-eff\= = " & GetStringInUnit(EI_z_eff0, Enum_TypeOfVariable.None, False) & " kN.m\+2\=")
                                SauteLigne()
                                AddLigneNDC(TABW2 & Bloc("NCRZ") & " :" & "\T68N\-cr,z\= = " & GetStringInUnit(Ncr_z, Enum_TypeOfVariable.Force, True))
                                SauteLigne()
                                If Math.Abs(lambda_z - 2) <= 0.000001 Then
                                    AddLigneNDC(TABW2 & Bloc("SLENDERNESS") & " :" & "\T68\Sl\s\-z\= = " & GetStringInUnit(lambda_z, Enum_TypeOfVariable.None, False))
                                ElseIf lambda_z < 2 Then
                                    AddLigneNDC(TABW2 & Bloc("SLENDERNESS") & " :" & "\T68\Sl\s\-z\= = " & GetStringInUnit(lambda_z, Enum_TypeOfVariable.None, False) & " < " & Format(2, "0.0"))
                                End If

                                SauteLigne()
                                AddLigneNDC(TABW2 & Bloc("REDUCTIONFACTOR") & " :" & "\T68\Sc\s\-z\= = " & GetStringInUnit(chi_z, Enum_TypeOfVariable.None, False))
                                SauteLigne()
                                AddLigneNDC(TABW2 & Bloc("NBZRD") & " :" & "\T68N\-b,z,Rd\= = " & GetStringInUnit(NbzRd, Enum_TypeOfVariable.Force, True))
                                SauteLigne()
                                AddLigneNDC(TABW2 & Bloc("CRITERION") & " :" & "\T68\SG\s\-bz\=" & CriteriaInNDC(GammaBz))
                            Else
                                ' For N_Ed ≤ 0 only the reason is printed. The ratios computed
                                ' earlier still enter the member maxima.
                                AddTitre(3, Bloc("BUCKLINGY"))
                                Dim Msg As String = Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & " : "
                                If N_Ed = 0 Then
                                    Msg = Msg & "N\-Ed\= = 0"
                                End If
                                If N_Ed < 0 Then
                                    Msg = Msg & "N\-Ed\= < 0"
                                End If
                                AddLigneNDC("\T20" & Msg)
                                SauteLigne()

                                AddTitre(3, Bloc("BUCKLINGZ"))
                                Msg = Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & " : "
                                If N_Ed = 0 Then
                                    Msg = Msg & "N\-Ed\= = 0"
                                End If
                                If N_Ed < 0 Then
                                    Msg = Msg & "N\-Ed\= < 0"
                                End If
                                AddLigneNDC("\T20" & Msg)
                            End If

                            ' The buckling-with-bending heading is printed for every in-scope
                            ' combination. One of the branches below then always adds content or a
                            ' reason.
                            AddTitre(3, Bloc("BUCKLINGMNV"))


                            ' lStable is this combination's result. lRotation tells whether the
                            ' run that failed reported an excessive rotation.
                            If lStable = False Then
                                ' lRotation still holds the value left by the run that reported
                                ' the instability, because no later run started after lStable
                                ' became False.
                                If lRotation = True Then
                                    AddLigneNDC(TABW2 & Bloc("UNSTABLE") & " (" & Bloc("ROTATION") & ")")
                                Else
                                    AddLigneNDC(TABW2 & Bloc("UNSTABLE"))
                                End If
                            ElseIf Math.Abs(My_max) <> 0 OrElse lMz_UnstablePlus = True Then
                                If lGammaNVzVy Then
                                    AddLigneNDC(TABW2 & Bloc("EIEFF") & " :")
                                    If lMy_UnstablePlus Then
                                        AddLigneNDC("\T20- " & Bloc("YYAXIS") & " :" & "\T60(EI\-y\=)\-eff,II\= = " & GetStringInUnit(EI_y_eff, Enum_TypeOfVariable.None, False) & " kN.m\+2\=")
                                    End If
                                    If lMz_UnstablePlus Then
                                        AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " :" & "\T60(EI\-z\=)\-eff,II\= = " & GetStringInUnit(EI_z_eff, Enum_TypeOfVariable.None, False) & " kN.m\+2\=")
                                    End If
                                    SauteLigne()

                                    ' β, Ncr,II and k exist only in approached mode, so they are
                                    ' printed only then.
                                    If MyMember.ECFactors.SecondOrder = Enum_SecondOrder.Approached Then
                                        AddLigneNDC(TABW2 & Bloc("FACTORBETA") & " :")
                                        If lMy_UnstablePlus Then
                                            AddLigneNDC("\T20- " & Bloc("YYAXIS") & " :" & "\T60\Sb\s\-y\= = " & GetStringInUnit(Beta_y, Enum_TypeOfVariable.None, False))
                                        End If
                                        If lMz_UnstablePlus Then
                                            AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " :" & "\T60\Sb\s\-z\= = " & GetStringInUnit(Beta_z, Enum_TypeOfVariable.None, False))
                                        End If
                                        SauteLigne()

                                        If lMy_UnstablePlus Then
                                            AddLigneNDC(TABW2 & Bloc("NCRY") & " :" & "\T68N\-cr,y,II\= = " & _
                                                        GetStringInUnit(NcrY_II, Enum_TypeOfVariable.Force, True))
                                        End If
                                        If lMz_UnstablePlus Then
                                            AddLigneNDC(TABW2 & Bloc("NCRZ") & " :" & "\T68N\-cr,z,II\= = " & _
                                                        GetStringInUnit(NcrZ_II, Enum_TypeOfVariable.Force, True))
                                        End If
                                        SauteLigne()

                                        AddLigneNDC(TABW2 & Bloc("FACTORK") & " :")
                                        If lMy_UnstablePlus Then
                                            AddLigneNDC("\T20- " & Bloc("YYAXIS") & " :" & "\T60k\-y\= = " & GetStringInUnit(K_y, Enum_TypeOfVariable.None, False))
                                        End If
                                        If lMz_UnstablePlus Then
                                            AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " :" & "\T60k\-z\= = " & GetStringInUnit(K_z, Enum_TypeOfVariable.None, False))
                                        End If
                                        SauteLigne()
                                    End If

                                    ' The maxima and imperfection signs printed here come from
                                    ' this combination alone, not from the member-wide arrays.
                                    AddLigneNDC(TABW2 & Bloc("CRITERION") & " max :")

                                    If lMy_UnstablePlus Then
                                        ' ImperfectionComb holds this combination's governing
                                        ' sign, set in the buckling-with-bending loop: 0 means +e0
                                        ' and any other value means -e0.
                                        If ImperfectionComb(0) = 0 Then
                                            AddLigneNDC("\T20- " & Bloc("YYAXIS") & " (" & Bloc("AT") & " x = " & GetStringInUnit(xSectionComb(8), Enum_TypeOfVariable.Length, True) & "; +e\-0,y\=) :" & "\T60\SG\s\-b,My,N,max\= " & "\T68" & CriteriaInNDC(GammaComb(8)))
                                        Else
                                            AddLigneNDC("\T20- " & Bloc("YYAXIS") & " (" & Bloc("AT") & " x = " & GetStringInUnit(xSectionComb(8), Enum_TypeOfVariable.Length, True) & "; -e\-0,y\=) :" & "\T60\SG\s\-b,My,N,max\= " & "\T68" & CriteriaInNDC(GammaComb(8)))
                                        End If
                                        SauteLigne()
                                    End If

                                    If lMz_UnstablePlus Then
                                        If ImperfectionComb(1) = 0 Then
                                            AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " (" & Bloc("AT") & " x = " & GetStringInUnit(xSectionComb(9), Enum_TypeOfVariable.Length, True) & "; +e\-0,z\=) :" & "\T60\SG\s\-b,Mz,N,max\= " & "\T68" & CriteriaInNDC(GammaComb(9)))
                                        Else
                                            AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " (" & Bloc("AT") & " x = " & GetStringInUnit(xSectionComb(9), Enum_TypeOfVariable.Length, True) & "; -e\-0,z\=) :" & "\T60\SG\s\-b,Mz,N,max\= " & "\T68" & CriteriaInNDC(GammaComb(9)))
                                        End If
                                        SauteLigne()
                                    End If

                                    If lMy_UnstablePlus Then
                                        If lMz_UnstablePlus Then
                                            ' The cases follow the pairing codes 0 to 3 assigned
                                            ' in the combined-ratio comparison.
                                            Select Case ImperfectionComb(2)
                                                Case 0
                                                    AddLigneNDC("\T20- " & Bloc("INTERACTION") & " (" & Bloc("AT") & " x = " & GetStringInUnit(xSectionComb(10), Enum_TypeOfVariable.Length, True) & "; +e\-0,y\=; +e\-0,z\=) :" & "\T60\SG\s\-b,My,Mz,N,max\= " & "\T68" & CriteriaInNDC(GammaComb(10)))
                                                Case 1
                                                    AddLigneNDC("\T20- " & Bloc("INTERACTION") & " (" & Bloc("AT") & " x = " & GetStringInUnit(xSectionComb(10), Enum_TypeOfVariable.Length, True) & "; +e\-0,y\=; -e\-0,z\=) :" & "\T60\SG\s\-b,My,Mz,N,max\= " & "\T68" & CriteriaInNDC(GammaComb(10)))
                                                Case 2
                                                    AddLigneNDC("\T20- " & Bloc("INTERACTION") & " (" & Bloc("AT") & " x = " & GetStringInUnit(xSectionComb(10), Enum_TypeOfVariable.Length, True) & "; -e\-0,y\=; +e\-0,z\=) :" & "\T60\SG\s\-b,My,Mz,N,max\= " & "\T68" & CriteriaInNDC(GammaComb(10)))
                                                Case 3
                                                    AddLigneNDC("\T20- " & Bloc("INTERACTION") & " (" & Bloc("AT") & " x = " & GetStringInUnit(xSectionComb(10), Enum_TypeOfVariable.Length, True) & "; -e\-0,y\=; -e\-0,z\=) :" & "\T60\SG\s\-b,My,Mz,N,max\= " & "\T68" & CriteriaInNDC(GammaComb(10)))
                                            End Select
                                            SauteLigne()
                                        End If
                                    End If

                                    If NiveauNDC = Enum_NiveauDetailNDC.Detaillee Then
                                        ' Eleven columns summing to 94, so the table starts at 03.
                                        ' Each table has two header rows: the symbols first, then
                                        ' the units.
                                        Dim ColTab1() As Integer = {6, 8, 8, 16, 6, 8, 10, 8, 8, 8, 8}

                                        ' This gives 11 columns, and both buckling-with-bending
                                        ' plane tables reuse the same widths.
                                        NbColonnes = ColTab1.GetUpperBound(0) + 1
                                        Dim Largeur As Integer = 0
                                        For i As Integer = 0 To ColTab1.GetUpperBound(0)
                                            Largeur += ColTab1(i)
                                        Next

                                        If lMy_UnstablePlus Then
                                            If nbLignes + 4 > 54 Then
                                                SautePage()
                                            End If

                                            AddLegendeTableau(50, Bloc("BUCKLINGMNV") & " (" & Bloc("YYAXIS") & ").", False)

                                            AddLigneNDC("\TABLEAU " & Format(50 - CInt(Largeur / 2), "00"))

                                            InitialiseLigne(NbColonnes, 1.8F)
                                            ' The two header rows pass 7 and 13 as their second
                                            ' argument, while the data cells pass 15.
                                            AddCelluleFond(ColTab1(0), 7, PositionTexteInCell.Centre, Bloc("SECTIONNO"))
                                            AddCelluleFond(ColTab1(1), 7, PositionTexteInCell.Centre, "x")
                                            AddCelluleFond(ColTab1(2), 7, PositionTexteInCell.Centre, "V\-z,Ed\=")
                                            AddCelluleFond(ColTab1(3), 7, PositionTexteInCell.Centre, "V\-z,Ed\=" & " > " & Format(0.5, "0.0") & "V\-pl,b,z,Rd\=")
                                            AddCelluleFond(ColTab1(4), 7, PositionTexteInCell.Centre, "\Sr\s\-z\=")
                                            AddCelluleFond(ColTab1(5), 7, PositionTexteInCell.Centre, "z\-ANP\=")
                                            AddCelluleFond(ColTab1(6), 7, PositionTexteInCell.Centre, "M\-y,b,NV,Rd\=")
                                            AddCelluleFond(ColTab1(7), 7, PositionTexteInCell.Centre, "M\-y,b,Ed\=\+(+)\=")
                                            AddCelluleFond(ColTab1(8), 7, PositionTexteInCell.Centre, "\SG\s " & "\-b,My,N\=\+(+)\=")
                                            AddCelluleFond(ColTab1(9), 7, PositionTexteInCell.Centre, "M\-y,b,Ed\=\+(-)\=")
                                            AddCelluleFond(ColTab1(10), 7, PositionTexteInCell.Centre, "\SG\s " & "\-b,My,N\=\+(-)\=")

                                            InitialiseLigne(NbColonnes, 1.8F)
                                            AddCelluleFond(ColTab1(0), 13, PositionTexteInCell.Centre, "")
                                            AddCelluleFond(ColTab1(1), 13, PositionTexteInCell.Centre, "(m)")
                                            AddCelluleFond(ColTab1(2), 13, PositionTexteInCell.Centre, "(kN)")
                                            AddCelluleFond(ColTab1(3), 13, PositionTexteInCell.Centre, "")
                                            AddCelluleFond(ColTab1(4), 13, PositionTexteInCell.Centre, "")
                                            AddCelluleFond(ColTab1(5), 13, PositionTexteInCell.Centre, "(mm)")
                                            AddCelluleFond(ColTab1(6), 13, PositionTexteInCell.Centre, "(kN.m)")
                                            AddCelluleFond(ColTab1(7), 13, PositionTexteInCell.Centre, "(kN.m)")
                                            AddCelluleFond(ColTab1(8), 13, PositionTexteInCell.Centre, "")
                                            AddCelluleFond(ColTab1(9), 13, PositionTexteInCell.Centre, "(kN.m)")
                                            AddCelluleFond(ColTab1(10), 13, PositionTexteInCell.Centre, "")

                                            For i As Integer = 0 To NmaxSections
                                                ' Only VEd is needed again here, for the shear and ρ
                                                ' cells. The moments and ratios are read from the
                                                ' arrays filled in the buckling-with-bending loop.
                                                VEd = Math.Max(Math.Abs(Au2ndOrdre.VEd(i, 0)), Math.Abs(Au2ndOrdre.VEd(i, 1)))

                                                InitialiseLigne(NbColonnes, 1.4!)

                                                AddCellule(ColTab1(0), 15, PositionTexteInCell.Centre, CStr(i + 1))
                                                AddCellule(ColTab1(1), 15, PositionTexteInCell.Centre, GetStringInUnit(Au2ndOrdre.xSections(i), Enum_TypeOfVariable.Length, False))
                                                AddCellule(ColTab1(2), 15, PositionTexteInCell.Centre, Format(VEd, "0.000"))

                                                ' The buckling tables compare shear with the γM1
                                                ' resistance, unlike the section tables, which use
                                                ' γM0.
                                                If VEd / Vd_Zp_GammaM1 > 0.5 Then
                                                    AddCellule(ColTab1(3), 15, PositionTexteInCell.Centre, Bloc("YES"))
                                                    AddCellule(ColTab1(4), 15, PositionTexteInCell.Centre, Format((2 * VEd / Vd_Zp_GammaM1 - 1) ^ 2, "0.000"))
                                                Else
                                                    AddCellule(ColTab1(3), 15, PositionTexteInCell.Centre, Bloc("NO"))
                                                    AddCellule(ColTab1(4), 15, PositionTexteInCell.Centre, Format(0, "0.0"))
                                                End If

                                                AddCellule(ColTab1(5), 15, PositionTexteInCell.Centre, Format(zANP_b_y(i) * 1000, "0.0"))
                                                AddCellule(ColTab1(6), 15, PositionTexteInCell.Centre, Format(MybNVRd(i), "0.00"))
                                                ' In exact mode these moments come from the
                                                ' perturbed analyses. In approached mode they are
                                                ' the k-amplified values.
                                                AddCellule(ColTab1(7), 15, PositionTexteInCell.Centre, Format(MyEd_II_Plus(i), "0.00"))
                                                AddCellule(ColTab1(8), 15, PositionTexteInCell.Centre, Format(GammaBMyN_Plus(i), "0.000"))
                                                AddCellule(ColTab1(9), 15, PositionTexteInCell.Centre, Format(MyEd_II_Minus(i), "0.00"))
                                                AddCellule(ColTab1(10), 15, PositionTexteInCell.Centre, Format(GammaBMyN_Minus(i), "0.000"))


                                                If nbLignes > 54 AndAlso i < NmaxSections Then
                                                    FinTableau()
                                                    SautePage()

                                                    If nbLignes + 4 > 54 Then
                                                        SautePage()
                                                    End If

                                                    AddLegendeTableau(50, Bloc("BUCKLINGMNV") & " (" & Bloc("YYAXIS") & ").", True)

                                                    AddLigneNDC("\TABLEAU " & Format(50 - CInt(Largeur / 2), "00"))

                                                    InitialiseLigne(NbColonnes, 1.8F)
                                                    AddCelluleFond(ColTab1(0), 7, PositionTexteInCell.Centre, Bloc("SECTIONNO"))
                                                    AddCelluleFond(ColTab1(1), 7, PositionTexteInCell.Centre, "x")
                                                    AddCelluleFond(ColTab1(2), 7, PositionTexteInCell.Centre, "V\-z,Ed\=")
                                                    AddCelluleFond(ColTab1(3), 7, PositionTexteInCell.Centre, "V\-z,Ed\=" & " > " & Format(0.5, "0.0") & "V\-pl,b,z,Rd\=")
                                                    AddCelluleFond(ColTab1(4), 7, PositionTexteInCell.Centre, "\Sr\s\-z\=")
                                                    AddCelluleFond(ColTab1(5), 7, PositionTexteInCell.Centre, "z\-ANP\=")
                                                    AddCelluleFond(ColTab1(6), 7, PositionTexteInCell.Centre, "M\-y,b,NV,Rd\=")
                                                    AddCelluleFond(ColTab1(7), 7, PositionTexteInCell.Centre, "M\-y,b,Ed\=\+(+)\=")
                                                    AddCelluleFond(ColTab1(8), 7, PositionTexteInCell.Centre, "\SG\s " & "\-b,My,N\=\+(+)\=")
                                                    AddCelluleFond(ColTab1(9), 7, PositionTexteInCell.Centre, "M\-y,b,Ed\=\+(-)\=")
                                                    AddCelluleFond(ColTab1(10), 7, PositionTexteInCell.Centre, "\SG\s " & "\-b,My,N\=\+(-)\=")

                                                    InitialiseLigne(NbColonnes, 1.8F)
                                                    AddCelluleFond(ColTab1(0), 13, PositionTexteInCell.Centre, "")
                                                    AddCelluleFond(ColTab1(1), 13, PositionTexteInCell.Centre, "(m)")
                                                    AddCelluleFond(ColTab1(2), 13, PositionTexteInCell.Centre, "(kN)")
                                                    AddCelluleFond(ColTab1(3), 13, PositionTexteInCell.Centre, "")
                                                    AddCelluleFond(ColTab1(4), 13, PositionTexteInCell.Centre, "")
                                                    AddCelluleFond(ColTab1(5), 13, PositionTexteInCell.Centre, "(mm)")
                                                    AddCelluleFond(ColTab1(6), 13, PositionTexteInCell.Centre, "(kN.m)")
                                                    AddCelluleFond(ColTab1(7), 13, PositionTexteInCell.Centre, "(kN.m)")
                                                    AddCelluleFond(ColTab1(8), 13, PositionTexteInCell.Centre, "")
                                                    AddCelluleFond(ColTab1(9), 13, PositionTexteInCell.Centre, "(kN.m)")
                                                    AddCelluleFond(ColTab1(10), 13, PositionTexteInCell.Centre, "")
                                                End If

                                            Next

                                            FinTableau()
                                            SauteLigne()

                                        End If

                                        ' The z table uses the same widths and start column as the
                                        ' y table, with the _zz shear and the z arrays.
                                        If lMz_UnstablePlus Then
                                            If nbLignes + 4 > 54 Then
                                                SautePage()
                                            End If

                                            AddLegendeTableau(50, Bloc("BUCKLINGMNV") & " (" & Bloc("ZZAXIS") & ").", False)

                                            AddLigneNDC("\TABLEAU " & Format(50 - CInt(Largeur / 2), "00"))

                                            InitialiseLigne(NbColonnes, 1.8F)
                                            AddCelluleFond(ColTab1(0), 7, PositionTexteInCell.Centre, Bloc("SECTIONNO"))
                                            AddCelluleFond(ColTab1(1), 7, PositionTexteInCell.Centre, "x")
                                            AddCelluleFond(ColTab1(2), 7, PositionTexteInCell.Centre, "V\-y,Ed\=")
                                            AddCelluleFond(ColTab1(3), 7, PositionTexteInCell.Centre, "V\-y,Ed\=" & " > " & Format(0.5, "0.0") & "V\-pl,b,y,Rd\=")
                                            AddCelluleFond(ColTab1(4), 7, PositionTexteInCell.Centre, "\Sr\s\-y\=")
                                            AddCelluleFond(ColTab1(5), 7, PositionTexteInCell.Centre, "y\-ANP\=")
                                            AddCelluleFond(ColTab1(6), 7, PositionTexteInCell.Centre, "M\-z,b,NV,Rd\=")
                                            AddCelluleFond(ColTab1(7), 7, PositionTexteInCell.Centre, "M\-z,b,Ed\=\+(+)\=")
                                            AddCelluleFond(ColTab1(8), 7, PositionTexteInCell.Centre, "\SG\s " & "\-b,Mz,N\=\+(+)\=")
                                            AddCelluleFond(ColTab1(9), 7, PositionTexteInCell.Centre, "M\-z,b,Ed\=\+(-)\=")
                                            AddCelluleFond(ColTab1(10), 7, PositionTexteInCell.Centre, "\SG\s " & "\-b,Mz,N\=\+(-)\=")

                                            InitialiseLigne(NbColonnes, 1.8F)
                                            AddCelluleFond(ColTab1(0), 13, PositionTexteInCell.Centre, "")
                                            AddCelluleFond(ColTab1(1), 13, PositionTexteInCell.Centre, "(m)")
                                            AddCelluleFond(ColTab1(2), 13, PositionTexteInCell.Centre, "(kN)")
                                            AddCelluleFond(ColTab1(3), 13, PositionTexteInCell.Centre, "")
                                            AddCelluleFond(ColTab1(4), 13, PositionTexteInCell.Centre, "")
                                            AddCelluleFond(ColTab1(5), 13, PositionTexteInCell.Centre, "(mm)")
                                            AddCelluleFond(ColTab1(6), 13, PositionTexteInCell.Centre, "(kN.m)")
                                            AddCelluleFond(ColTab1(7), 13, PositionTexteInCell.Centre, "(kN.m)")
                                            AddCelluleFond(ColTab1(8), 13, PositionTexteInCell.Centre, "")
                                            AddCelluleFond(ColTab1(9), 13, PositionTexteInCell.Centre, "(kN.m)")
                                            AddCelluleFond(ColTab1(10), 13, PositionTexteInCell.Centre, "")

                                            For i As Integer = 0 To NmaxSections
                                                VEd_zz = Math.Max(Math.Abs(Au2ndOrdre.VEd_zz(i, 0)), Math.Abs(Au2ndOrdre.VEd_zz(i, 1)))

                                                InitialiseLigne(NbColonnes, 1.4!)

                                                AddCellule(ColTab1(0), 15, PositionTexteInCell.Centre, CStr(i + 1))
                                                AddCellule(ColTab1(1), 15, PositionTexteInCell.Centre, GetStringInUnit(Au2ndOrdre.xSections(i), Enum_TypeOfVariable.Length, False))
                                                AddCellule(ColTab1(2), 15, PositionTexteInCell.Centre, Format(VEd_zz, "0.000"))

                                                ' As in the y table, the ratio shown is against the
                                                ' γM1 shear resistance.
                                                If VEd_zz / Vd_yp_Gammam1 > 0.5 Then
                                                    AddCellule(ColTab1(3), 15, PositionTexteInCell.Centre, Bloc("YES"))
                                                    AddCellule(ColTab1(4), 15, PositionTexteInCell.Centre, Format((2 * VEd_zz / Vd_yp_Gammam1 - 1) ^ 2, "0.000"))
                                                Else
                                                    AddCellule(ColTab1(3), 15, PositionTexteInCell.Centre, Bloc("NO"))
                                                    AddCellule(ColTab1(4), 15, PositionTexteInCell.Centre, Format(0, "0.0"))
                                                End If

                                                AddCellule(ColTab1(5), 15, PositionTexteInCell.Centre, Format(yANP_b_z(i) * 1000, "0.0"))
                                                AddCellule(ColTab1(6), 15, PositionTexteInCell.Centre, Format(MzbNVRd(i), "0.00"))
                                                AddCellule(ColTab1(7), 15, PositionTexteInCell.Centre, Format(MzEd_II_Plus(i), "0.00"))
                                                AddCellule(ColTab1(8), 15, PositionTexteInCell.Centre, Format(GammaBMzN_Plus(i), "0.000"))
                                                AddCellule(ColTab1(9), 15, PositionTexteInCell.Centre, Format(MzEd_II_Minus(i), "0.00"))
                                                AddCellule(ColTab1(10), 15, PositionTexteInCell.Centre, Format(GammaBMzN_Minus(i), "0.000"))

                                                If nbLignes > 54 AndAlso i < NmaxSections Then
                                                    FinTableau()
                                                    SautePage()

                                                    If nbLignes + 4 > 54 Then
                                                        SautePage()
                                                    End If

                                                    AddLegendeTableau(50, Bloc("BUCKLINGMNV") & " (" & Bloc("ZZAXIS") & ").", True)

                                                    AddLigneNDC("\TABLEAU " & Format(50 - CInt(Largeur / 2), "00"))

                                                    InitialiseLigne(NbColonnes, 1.8F)
                                                    AddCelluleFond(ColTab1(0), 7, PositionTexteInCell.Centre, Bloc("SECTIONNO"))
                                                    AddCelluleFond(ColTab1(1), 7, PositionTexteInCell.Centre, "x")
                                                    AddCelluleFond(ColTab1(2), 7, PositionTexteInCell.Centre, "V\-y,Ed\=")
                                                    AddCelluleFond(ColTab1(3), 7, PositionTexteInCell.Centre, "V\-y,Ed\=" & " > " & Format(0.5, "0.0") & "V\-pl,b,y,Rd\=")
                                                    AddCelluleFond(ColTab1(4), 7, PositionTexteInCell.Centre, "\Sr\s\-y\=")
                                                    AddCelluleFond(ColTab1(5), 7, PositionTexteInCell.Centre, "y\-ANP\=")
                                                    AddCelluleFond(ColTab1(6), 7, PositionTexteInCell.Centre, "M\-z,b,NV,Rd\=")
                                                    AddCelluleFond(ColTab1(7), 7, PositionTexteInCell.Centre, "M\-z,b,Ed\=\+(+)\=")
                                                    AddCelluleFond(ColTab1(8), 7, PositionTexteInCell.Centre, "\SG\s " & "\-b,Mz,N\=\+(+)\=")
                                                    AddCelluleFond(ColTab1(9), 7, PositionTexteInCell.Centre, "M\-z,b,Ed\=\+(-)\=")
                                                    AddCelluleFond(ColTab1(10), 7, PositionTexteInCell.Centre, "\SG\s " & "\-b,Mz,N\=\+(-)\=")

                                                    InitialiseLigne(NbColonnes, 1.8F)
                                                    AddCelluleFond(ColTab1(0), 13, PositionTexteInCell.Centre, "")
                                                    AddCelluleFond(ColTab1(1), 13, PositionTexteInCell.Centre, "(m)")
                                                    AddCelluleFond(ColTab1(2), 13, PositionTexteInCell.Centre, "(kN)")
                                                    AddCelluleFond(ColTab1(3), 13, PositionTexteInCell.Centre, "")
                                                    AddCelluleFond(ColTab1(4), 13, PositionTexteInCell.Centre, "")
                                                    AddCelluleFond(ColTab1(5), 13, PositionTexteInCell.Centre, "(mm)")
                                                    AddCelluleFond(ColTab1(6), 13, PositionTexteInCell.Centre, "(kN.m)")
                                                    AddCelluleFond(ColTab1(7), 13, PositionTexteInCell.Centre, "(kN.m)")
                                                    AddCelluleFond(ColTab1(8), 13, PositionTexteInCell.Centre, "")
                                                    AddCelluleFond(ColTab1(9), 13, PositionTexteInCell.Centre, "(kN.m)")
                                                    AddCelluleFond(ColTab1(10), 13, PositionTexteInCell.Centre, "")
                                                End If


                                            Next

                                            FinTableau()
                                            SauteLigne()

                                        End If

                                        ' The interaction table exists only when both planes carry
                                        ' moment, the same condition under which the four combined
                                        ' ratios are computed.
                                        If lMy_UnstablePlus Then
                                            If lMz_UnstablePlus Then

                                                ' Six columns summing to 62, so the interaction
                                                ' table starts at 50 - 31 = 19.
                                                Dim ColTab2() As Integer = {6, 8, 12, 12, 12, 12}
                                                ' This gives 6 columns, and Largeur is recomputed so
                                                ' that the start column follows the narrower table.
                                                NbColonnes = ColTab2.GetUpperBound(0) + 1
                                                Largeur = 0
                                                For i As Integer = 0 To ColTab2.GetUpperBound(0)
                                                    Largeur += ColTab2(i)
                                                Next

                                                If nbLignes + 4 > 54 Then
                                                    SautePage()
                                                End If

                                                AddLegendeTableau(50, Bloc("BUCKLINGMNV") & " (" & Bloc("INTERACTION") & ").", False)

                                                AddLigneNDC("\TABLEAU " & Format(50 - CInt(Largeur / 2), "00"))

                                                InitialiseLigne(NbColonnes, 1.8F)
                                                AddCelluleFond(ColTab2(0), 7, PositionTexteInCell.Centre, Bloc("SECTIONNO"))
                                                AddCelluleFond(ColTab2(1), 7, PositionTexteInCell.Centre, "x")
                                                AddCelluleFond(ColTab2(2), 7, PositionTexteInCell.Centre, "\SG\s " & "\-b,My,Mz,N\=\+(+,+)\=")
                                                AddCelluleFond(ColTab2(3), 7, PositionTexteInCell.Centre, "\SG\s " & "\-b,My,Mz,N\=\+(+,-)\=")
                                                AddCelluleFond(ColTab2(4), 7, PositionTexteInCell.Centre, "\SG\s " & "\-b,My,Mz,N\=\+(-,+)\=")
                                                AddCelluleFond(ColTab2(5), 7, PositionTexteInCell.Centre, "\SG\s " & "\-b,My,Mz,N\=\+(-,-)\=")

                                                InitialiseLigne(NbColonnes, 1.8F)
                                                AddCelluleFond(ColTab2(0), 13, PositionTexteInCell.Centre, "")
                                                AddCelluleFond(ColTab2(1), 13, PositionTexteInCell.Centre, "(m)")
                                                AddCelluleFond(ColTab2(2), 13, PositionTexteInCell.Centre, "")
                                                AddCelluleFond(ColTab2(3), 13, PositionTexteInCell.Centre, "")
                                                AddCelluleFond(ColTab2(4), 13, PositionTexteInCell.Centre, "")
                                                AddCelluleFond(ColTab2(5), 13, PositionTexteInCell.Centre, "")
                                                For i As Integer = 0 To NmaxSections

                                                    VEd_zz = Math.Max(Math.Abs(Au2ndOrdre.VEd_zz(i, 0)), Math.Abs(Au2ndOrdre.VEd_zz(i, 1)))

                                                    InitialiseLigne(NbColonnes, 1.4!)

                                                    AddCellule(ColTab2(0), 15, PositionTexteInCell.Centre, CStr(i + 1))
                                                    AddCellule(ColTab2(1), 15, PositionTexteInCell.Centre, GetStringInUnit(Au2ndOrdre.xSections(i), Enum_TypeOfVariable.Length, False))
                                                    ' Each row shows the four pairings side by side, so
                                                    ' the governing pairing at a section can be read
                                                    ' directly.
                                                    AddCellule(ColTab2(2), 15, PositionTexteInCell.Centre, Format(GammaBMyMzN_PP(i), "0.000"))
                                                    AddCellule(ColTab2(3), 15, PositionTexteInCell.Centre, Format(GammaBMyMzN_PM(i), "0.000"))
                                                    AddCellule(ColTab2(4), 15, PositionTexteInCell.Centre, Format(GammaBMyMzN_MP(i), "0.000"))
                                                    AddCellule(ColTab2(5), 15, PositionTexteInCell.Centre, Format(GammaBMyMzN_MM(i), "0.000"))

                                                    If nbLignes > 54 AndAlso i < NmaxSections Then
                                                        FinTableau()
                                                        SautePage()

                                                        If nbLignes + 4 > 54 Then
                                                            SautePage()
                                                        End If

                                                        AddLegendeTableau(50, Bloc("BUCKLINGMNV") & " (" & Bloc("INTERACTION") & ").", True)

                                                        AddLigneNDC("\TABLEAU " & Format(50 - CInt(Largeur / 2), "00"))

                                                        InitialiseLigne(NbColonnes, 1.8F)
                                                        AddCelluleFond(ColTab2(0), 7, PositionTexteInCell.Centre, Bloc("SECTIONNO"))
                                                        AddCelluleFond(ColTab2(1), 7, PositionTexteInCell.Centre, "x")
                                                        AddCelluleFond(ColTab2(2), 7, PositionTexteInCell.Centre, "\SG\s " & "\-b,My,Mz,N\=\+(+,+)\=")
                                                        AddCelluleFond(ColTab2(3), 7, PositionTexteInCell.Centre, "\SG\s " & "\-b,My,Mz,N\=\+(+,-)\=")
                                                        AddCelluleFond(ColTab2(4), 7, PositionTexteInCell.Centre, "\SG\s " & "\-b,My,Mz,N\=\+(-,+)\=")
                                                        AddCelluleFond(ColTab2(5), 7, PositionTexteInCell.Centre, "\SG\s " & "\-b,My,Mz,N\=\+(-,-)\=")

                                                        InitialiseLigne(NbColonnes, 1.8F)
                                                        AddCelluleFond(ColTab2(0), 13, PositionTexteInCell.Centre, "")
                                                        AddCelluleFond(ColTab2(1), 13, PositionTexteInCell.Centre, "(m)")
                                                        AddCelluleFond(ColTab2(2), 13, PositionTexteInCell.Centre, "")
                                                        AddCelluleFond(ColTab2(3), 13, PositionTexteInCell.Centre, "")
                                                        AddCelluleFond(ColTab2(4), 13, PositionTexteInCell.Centre, "")
                                                        AddCelluleFond(ColTab2(5), 13, PositionTexteInCell.Centre, "")

                                                    End If
                                                Next

                                                FinTableau()
                                                SauteLigne()

                                            End If

                                        End If
                                    End If
                                Else

                                    ' This branch means this combination failed N or shear, and at
                                    ' least one of the three ratios exceeds 1, so the message ends
                                    ' with a comma for Remove to drop.
                                    Dim Msg As String = Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & " : "
                                    If GammaComb(0) > 1 Then
                                        Msg = Msg & " \SG\s\-N\= > 1,"
                                    End If
                                    If GammaComb(1) > 1 Then
                                        Msg = Msg & " \SG\s\-Vz\= > 1,"
                                    End If
                                    If GammaComb(2) > 1 Then
                                        Msg = Msg & " \SG\s\-Vy\= > 1,"
                                    End If
                                    Msg = Msg.Remove(Msg.Length - 1, 1)
                                    AddLigneNDC("\T20" & Msg)
                                End If
                            Else
                                ' Reached when neither this combination's My nor any latched Mz is
                                ' present, so no buckling-with-bending check applies.
                                AddLigneNDC("\T20" & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & " : M\-y,Ed\= = M\-z,Ed\= = 0")

                            End If
                        Else
                            ' Each axis whose slenderness exceeds 2 gets its own out-of-scope
                            ' block. A slenderness of exactly 2 is within scope.
                            If lambda_y > 2 Then
                                ' The out-of-scope block repeats the stiffness, Euler load and
                                ' slenderness, so the reader can see why λ exceeds 2.
                                AddTitre(3, Bloc("BUCKLINGY"))

                                AddLigneNDC(TABW2 & Bloc("ECEFF") & " :" & "\T68E\-c,eff\= = " & _
                                  GetStringInUnit(EC_eff / 1000, Enum_TypeOfVariable.None, False) & " MPa")
                                SauteLigne()
                                AddLigneNDC(TABW2 & Bloc("EIEFF") & " :" & "\T68(EI\-y\=)\-eff\= = " & _
                                  GetStringInUnit(EI_y_eff0, Enum_TypeOfVariable.None, False) & " kN.m\+2\=")
                                SauteLigne()
                                AddLigneNDC(TABW2 & Bloc("NCRY") & " :" & "\T68N\-cr,y\= = " & GetStringInUnit(Ncr_y, Enum_TypeOfVariable.Force, True))
                                SauteLigne()
                                AddLigneNDC(TABW2 & Bloc("SLENDERNESS") & " :" & "\T68\Sl\s\-y\= = " & GetStringInUnit(lambda_y, Enum_TypeOfVariable.None, False))
                                SauteLigne()
                                ' The limit is printed as the fixed text "2,0" with a comma, not
                                ' passed through Format.
                                AddLigneNDC(TABW2 & Bloc("OUTOFSCOPE") & " " & Bloc("BECAUSE") & " :" & "\T68\Sl\s\-y\= > 2,0")
                            End If
                            ' The z test is separate from the y test, so a member out of scope on
                            ' both axes gets two blocks.
                            If lambda_z > 2 Then
                                AddTitre(3, Bloc("BUCKLINGZ"))
                                AddLigneNDC(TABW2 & Bloc("ECEFF") & " :" & "\T68E\-c,eff\= = " & _
                                      GetStringInUnit(EC_eff / 1000, Enum_TypeOfVariable.None, False) & " MPa")
                                SauteLigne()
                                AddLigneNDC(TABW2 & Bloc("EIEFF") & " :" & "\T68(EI\-z\=)\-eff\= = " & _
                                      GetStringInUnit(EI_z_eff0, Enum_TypeOfVariable.None, False) & " kN.m\+2\=")
                                SauteLigne()
                                AddLigneNDC(TABW2 & Bloc("NCRZ") & " :" & "\T68N\-cr,z\= = " & GetStringInUnit(Ncr_z, Enum_TypeOfVariable.Force, True))
                                SauteLigne()
                                AddLigneNDC(TABW2 & Bloc("SLENDERNESS") & " :" & "\T68\Sl\s\-z\= = " & GetStringInUnit(lambda_z, Enum_TypeOfVariable.None, False))
                                SauteLigne()
                                AddLigneNDC(TABW2 & Bloc("OUTOFSCOPE") & " " & Bloc("BECAUSE") & " :" & "\T68\Sl\s\-z\= > 2,0")
                            End If

                        End If

                    End If

                End If
            Next

            ' The summary uses the member-wide maxima and the latched flags. A line appears when
            ' any combination had that force component. Combination numbers are printed one-based
            ' with two digits: index 0 prints "01".
            If NiveauNDC = Enum_NiveauDetailNDC.Synthese Then
                AddTitre(2, Bloc("SYNTHESIS"))
                ' This is lLimiteLambda after the loop. A single out-of-scope combination replaces
                ' the whole summary with one message.
                If lLimiteLambda Then
                    AddLigneNDC(TABW2 & Bloc("AXIAL") & " " & "(" & Bloc("COMBINATION") & " " & Bloc("ULS") & Format(indCombULS(0) + 1, "00") & ", " & Bloc("AT") & " x = " & GetStringInUnit(xSection(0), Enum_TypeOfVariable.Length, True) & ") :")
                    AddLigneNDC("\T60\SG\s\-N,max\=" & "\T68" & CriteriaInNDC(GammaULS(0)))
                    SauteLigne()

                    AddLigneNDC(TABW2 & Bloc("SHEAR") & " :")
                    ' The summary uses the latched presence flags, so a shear plane appears if any
                    ' checked combination had shear there.
                    If lVy_UnstablePlus OrElse lVz_UnstablePlus Then

                        If lVz_UnstablePlus Then
                            ' The z line uses criterion 1 and the y line criterion 2, each with
                            ' its own governing combination and position.
                            AddLigneNDC("\T20- " & Bloc("ALONGZZ") & " (" & Bloc("COMBINATION") & " " & Bloc("ULS") & Format(indCombULS(1) + 1, "00") & ", " & Bloc("AT") & " x = " & GetStringInUnit(xSection(1), Enum_TypeOfVariable.Length, True) & ") : ")
                            AddLigneNDC("\T60\SG\s\-Vz,max\=" & "\T68" & CriteriaInNDC(GammaULS(1)))
                        End If

                        If lVy_UnstablePlus Then
                            AddLigneNDC("\T20- " & Bloc("ALONGYY") & " (" & Bloc("COMBINATION") & " " & Bloc("ULS") & Format(indCombULS(2) + 1, "00") & ", " & Bloc("AT") & " x = " & GetStringInUnit(xSection(2), Enum_TypeOfVariable.Length, True) & ") : ")
                            AddLigneNDC("\T60\SG\s\-Vy,max\=" & "\T68" & CriteriaInNDC(GammaULS(2)))
                        End If

                    Else
                        AddLigneNDC("\T20" & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & " : V\-y,Ed\= = V\-z,Ed\= = 0")

                    End If

                    SauteLigne()
                    AddLigneNDC(TABW2 & Bloc("INTERACTIONMNV") & " :")
                    ' The section interaction results are summarised only when some combination
                    ' carries a moment. Otherwise the "M = 0" message is printed.
                    If lMy_UnstablePlus OrElse lMz_UnstablePlus Then
                        ' A single combination that passed N and shear is enough to list the
                        ' member-wide interaction maxima.
                        If lGammaNVzVySatistifed Then

                            If lMy_UnstablePlus Then
                                AddLigneNDC("\T20- " & Bloc("YYAXIS") & " (" & Bloc("COMBINATION") & " " & Bloc("ULS") & Format(indCombULS(3) + 1, "00") & ", " & Bloc("AT") & " x = " & GetStringInUnit(xSection(3), Enum_TypeOfVariable.Length, True) & ") : ")
                                AddLigneNDC("\T60\SG\s\-My,N,max\=" & "\T68" & CriteriaInNDC(GammaULS(3)))
                            End If

                            If lMz_UnstablePlus Then
                                AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " (" & Bloc("COMBINATION") & " " & Bloc("ULS") & Format(indCombULS(4) + 1, "00") & ", " & Bloc("AT") & " x = " & GetStringInUnit(xSection(4), Enum_TypeOfVariable.Length, True) & ") : ")
                                AddLigneNDC("\T60\SG\s\-Mz,N,max\=" & "\T68" & CriteriaInNDC(GammaULS(4)))
                            End If

                            If lMy_UnstablePlus Then
                                If lMz_UnstablePlus Then
                                    AddLigneNDC("\T20- " & Bloc("INTERACTION") & " (" & Bloc("COMBINATION") & " " & Bloc("ULS") & Format(indCombULS(5) + 1, "00") & ", " & Bloc("AT") & " x = " & GetStringInUnit(xSection(5), Enum_TypeOfVariable.Length, True) & ") : ")
                                    AddLigneNDC("\T60\SG\s\-My,Mz,N,max\=" & "\T68" & CriteriaInNDC(GammaULS(5)))
                                End If
                            End If

                        Else
                            ' The reasons are taken from the member-wide maxima, not from any
                            ' single combination.
                            Dim Msg As String = Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & " : "
                            If GammaULS(0) > 1 Then
                                Msg = Msg & " \SG\s\-N,max\= > 1,"
                            End If
                            If GammaULS(1) > 1 Then
                                Msg = Msg & " \SG\s\-Vz,max\= > 1,"
                            End If
                            If GammaULS(2) > 1 Then
                                Msg = Msg & " \SG\s\-Vy,max\= > 1,"
                            End If
                            ' No combination passed N and shear here, and every merged maximum is
                            ' at least that combination's ratio, so one of the three exceeds 1 and
                            ' a trailing comma exists for Remove.
                            Msg = Msg.Remove(Msg.Length - 1, 1)
                            AddLigneNDC("\T20" & Msg)
                        End If
                    Else
                        AddLigneNDC("\T20" & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & " : M\-y,Ed\= = M\-z,Ed\= = 0")
                    End If

                    SauteLigne()
                    ' Criteria 6 and 7 carry no section position, so only the combination number
                    ' is printed.
                    AddLigneNDC(TABW2 & Bloc("BUCKLINGY") & " (" & Bloc("COMBINATION") & " " & Bloc("ULS") & Format((indCombULS(6) + 1), "00") & ") :")
                    AddLigneNDC("\T60\SG\s\-by,max\=" & "\T68" & CriteriaInNDC(GammaULS(6)))
                    SauteLigne()
                    AddLigneNDC(TABW2 & Bloc("BUCKLINGZ") & " (" & Bloc("COMBINATION") & " " & Bloc("ULS") & Format((indCombULS(7) + 1), "00") & ") :")
                    AddLigneNDC("\T60\SG\s\-bz,max\=" & "\T68" & CriteriaInNDC(GammaULS(7)))
                    SauteLigne()
                    AddLigneNDC(TABW2 & Bloc("BUCKLINGMNV"))

                    ' A single unstable second-order run in any combination replaces criteria 8 to
                    ' 10 with the unstable message.
                    If lConverge = False Then
                        If lRotationExcessive Then
                            AddLigneNDC("\T20 " & Bloc("UNSTABLE") & " (" & Bloc("ROTATION") & ")")
                        Else
                            AddLigneNDC("\T20 " & Bloc("UNSTABLE"))
                        End If
                    ElseIf lAu2ndOrdre OrElse Not lGammaNVzVySatistifed Then

                        If lGammaNVzVySatistifed Then
                            If lMy_UnstablePlus Then
                                ' Criteria 8 to 10 are merged only while lLimiteLambda holds, and
                                ' this summary is printed only in that case, so the values shown
                                ' are real maxima or the -1 start.
                                AddLigneNDC("\T20- " & Bloc("YYAXIS") & " (" & Bloc("COMBINATION") & " " & Bloc("ULS") & Format((indCombULS(8) + 1), "00") & ", " & Bloc("AT") & " x = " & GetStringInUnit(xSection(8), Enum_TypeOfVariable.Length, True) & ") : ")
                                AddLigneNDC("\T60\SG\s\-b,My,N,max\=" & "\T68" & CriteriaInNDC(GammaULS(8)))
                            End If

                            If lMz_UnstablePlus Then
                                AddLigneNDC("\T20- " & Bloc("ZZAXIS") & " (" & Bloc("COMBINATION") & " " & Bloc("ULS") & Format((indCombULS(9) + 1), "00") & ", " & Bloc("AT") & " x = " & GetStringInUnit(xSection(9), Enum_TypeOfVariable.Length, True) & ") : ")
                                AddLigneNDC("\T60\SG\s\-b,Mz,N,max\=" & "\T68" & CriteriaInNDC(GammaULS(9)))
                            End If

                            If lMy_UnstablePlus Then
                                If lMz_UnstablePlus Then
                                    AddLigneNDC("\T20- " & Bloc("INTERACTION") & " (" & Bloc("COMBINATION") & " " & Bloc("ULS") & Format((indCombULS(10) + 1), "00") & ", " & Bloc("AT") & " x = " & GetStringInUnit(xSection(10), Enum_TypeOfVariable.Length, True) & ") : ")
                                    AddLigneNDC("\T60\SG\s\-b,My,Mz,N,max\=" & "\T68" & CriteriaInNDC(GammaULS(10)))
                                End If

                            End If
                        Else
                            Dim Msg As String = Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & " : "
                            If GammaULS(0) > 1 Then
                                Msg = Msg & " \SG\s\-N,max\= > 1,"
                            End If
                            If GammaULS(1) > 1 Then
                                Msg = Msg & " \SG\s\-Vz,max\= > 1,"
                            End If
                            If GammaULS(2) > 1 Then
                                Msg = Msg & " \SG\s\-Vy,max\= > 1,"
                            End If
                            ' As in the interaction summary, no combination passed N and shear
                            ' here, so at least one member-wide ratio exceeds 1 and a comma is
                            ' there to remove.
                            Msg = Msg.Remove(Msg.Length - 1, 1)
                            AddLigneNDC("\T20" & Msg)
                        End If
                    Else
                        AddLigneNDC("\T20" & Bloc("NOVERIFICATION") & " " & Bloc("BECAUSE") & " : M\-y,Ed\= = M\-z,Ed\= = 0")
                    End If
                Else
                    ' Reached when any combination had a slenderness above 2. Then none of the
                    ' criteria is summarised.
                    AddLigneNDC(TABW2 & Bloc("OUTOFSCOPE") & " " & Bloc("BECAUSE") & " :" & "\T60\Sl\s > 2,0")
                End If

            End If

        End If

    End Sub

#End Region


End Module
