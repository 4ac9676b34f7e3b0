Imports A3C.Mod_Declarations

Partial Module Mod_Calculation

    Public Sub FLSpartencaseTabChecking(I As Integer, MyMember As cls_Member, MyFire As cls_Fire, period As Integer, strcomb As String, i_comb1 As Integer, ByRef Tab_min(,) As Double, j_comb As Integer, ByRef CombFireSatisfied As Boolean, NiveauNDC As Enum_NiveauDetailNDC, ByRef Firesatisfied As Boolean)
        Dim MyLoadCase As cls_LoadCase
        Dim MyCompoSection As cls_CompositeSection = MyMember.CompositeSection
        Dim MySection As cls_Section = MyCompoSection.Section
        Dim Tab_Kf_kE(10) As Double
        Dim Tab_kv(10) As Double
        Dim Tab_State(10) As Integer
        Dim CountComb As Integer
        Dim csy As Double, csz As Double
        Dim firereq As Double, Etat As Integer, Tf As Object
        Dim NEd As Double, MaxFire As Double
        Dim HCBC_sat, B_sat, Ash_sat, Asb_sat, As_sat As Boolean
        Dim As_Ac, tfa As Double
        Dim By, Bz, hhi As Double
        ' Fire and NDCtransi are always opposites. Fire selects the resistance-check wording, and
        ' NDCtransi selects the period-labelled wording, which adds SuiteNDC to several lines.
        Dim Fire As Boolean = (MyFire.Options = Enum_FireDesignOptions.Resistance)
        Dim NDCtransi As Boolean = Not (MyFire.Options = Enum_FireDesignOptions.Resistance)
        Dim SuiteNDC As String = ""
        ' SuiteNDC becomes a suffix such as " <FOR text> R90", which tags lines with the period
        ' when several periods are reported one after another.
        If NDCtransi Then SuiteNDC = " " & Bloc("FOR") & " R" & period
        ' hhi is a buckling length. For a simply supported member of length 3 with coefficient
        ' 0.7, hhi is 2.1, and 4.2 is then passed on below. Any other support type uses twice the
        ' length.
        If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
            hhi = MyMember.Length * MyFire.BucklingLengthCoef
        Else
            hhi = MyMember.Length * 2
        End If
        MyLoadCase = Nothing
        CountComb = 0
        Dim Synthese_Ok As Boolean
        With MyMember
            ' Unchecked combinations produce nothing: no Tab_min row, no note lines, and no change
            ' to either flag.
            If .CombinaisonsELF(I).IsChecked Then
                CombFireSatisfied = True
                MyLoadCase = .CombinaisonsELF(I).LoadCase  'Il ne peut y avoir qu'un cas de charge par combinaison (contrairement à ECCS)
                CountComb = CountComb + 1
                'Titre sur la combinaison
                If (NiveauNDC = Enum_NiveauDetailNDC.Intermediaire Or NiveauNDC = Enum_NiveauDetailNDC.Detaillee) AndAlso _
                   (Fire Or NDCtransi And period = 120) Then
                    AddTitre(3, Bloc("COMBINATION").ToUpper & ": " & strcomb)
                End If
                NEd = MyLoadCase.AxialForce
                'calcul de kE, kV et kF
                FireLoadLevel_CompositeSection(MyMember, MyLoadCase, I, 2 * hhi, Tab_Kf_kE, Tab_State, Tab_kv)
                ' The maximum starts at 0, so if every point is negative the level is 0, which
                ' later gives state 1.
                MaxFire = 0
                For iPoint As Integer = 0 To 10
                    MaxFire = System.Math.Max(MaxFire, Tab_Kf_kE(iPoint))
                Next
                Tab_min(I, 0) = MaxFire
                Tab_min(I, 3) = period
                Tab_min(I, 4) = 0.5

                By = LongDiameters(MyCompoSection.ind_dLongBars)
                Bz = TransDiameters(MyCompoSection.ind_dTransBars)
                ' These are the axis distances of the longitudinal bars in metres. Each is the
                ' cover plus one transverse bar diameter plus half a longitudinal diameter. csz
                ' also includes the flange thickness and ef.
                csy = MyCompoSection.csy + Bz + 0.5 * By
                csz = MySection.Tf + MyCompoSection.ef + Bz + 0.5 * By
                ' This value is always replaced in the branches below before it is reported.
                CombFireSatisfied = HCBC_sat And B_sat And Ash_sat And Asb_sat And As_sat
                ' The allowed load level falls as the period rises: below 90 gives 0.66, exactly
                ' 90 gives 0.47, and anything above 90 gives 0.28.
                If period < 90 Then
                    firereq = 0.66
                Else
                    If period = 90 Then
                        firereq = 0.47
                    Else
                        firereq = 0.28
                    End If
                End If
                Tab_min(I, 1) = firereq ' Niveau de charge
                ' The state class is 1 up to 0.28, 2 up to 0.47 and 3 up to 0.66. Above 0.66 Etat
                ' keeps its default of 0, which marks a level outside the tables.
                If MaxFire <= 0.28 Then
                    Etat = 1
                Else
                    If MaxFire <= 0.47 Then
                        Etat = 2
                    Else
                        If MaxFire <= 0.66 Then Etat = 3
                    End If
                End If
                Tab_min(I, 2) = Etat ' Etat
                ' Le profil ne convient pas (le profil est trop peu rempli ou le rapport G/Q est trop élevé
                ' ou le coefficient d'exposition est trop important)
                Synthese_Ok = ((Etat = 0 Or (period = 90 AndAlso Etat = 3)) OrElse _
                    (period = 120 AndAlso Etat > 1)) Or _
                    MaxFire > firereq
                Synthese_Ok = Not Synthese_Ok
                ' On failure no minimum sizes are looked up, so columns 5 to 7 of this row are not
                ' written.
                If Not Synthese_Ok Then
                    ' Affichage des valeurs de vérification 
                    If NiveauNDC <> Enum_NiveauDetailNDC.None And NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                        If Fire Then SauteLigne()
                        AddLigneNDC("\TW2\G" & Bloc("NOLOADLEVEL") & SuiteNDC & "\g\=")
                        AddLigneNDC(TABW2 & Bloc("MAXILOADLEVEL") & "\T60\I\Sh\s\i\-fi,t\=\T68<= " & Format(firereq, "0.00"))
                        AddLigneNDC(TABW2 & Bloc("LOADLEVEL") & "\T60\I\Sh\s\i\-fi,t\=\T68" & CritMaxFireInNDC(MaxFire, "0.000", firereq, "0.00", ""))
                        If NDCtransi Then SauteLigne()
                    End If
                    CombFireSatisfied = False
                    Firesatisfied = Firesatisfied AndAlso CombFireSatisfied
                Else
                    ' Reaching this branch already implies the level is within the allowed value.
                    If MaxFire <= firereq Then
                        ' Le profil convient
                        Tf = Dim_min_part(period, 1, Etat)
                        tfa = Dim_min_part(period, 2, Etat)
                        As_Ac = Dim_min_part(period, 3, Etat)

                        ' The section passes only if all five minima hold: depth and width against
                        ' Tf, both axis distances against tfa, and the section's rebar ratio
                        ' against As_Ac.
                        HCBC_sat = (MySection.Ht >= Tf) ' Test de la section mixte
                        B_sat = (MySection.Bf >= Tf) ' Test de la section mixte
                        Ash_sat = (csy >= tfa)  ' Test pour les ames pleines
                        Asb_sat = (csz >= tfa)  ' Test pour les ames pleines
                        As_sat = (MyCompoSection.As_Ac >= As_Ac)  ' Test pour les ames pleines

                        CombFireSatisfied = HCBC_sat AndAlso B_sat AndAlso Ash_sat AndAlso Asb_sat AndAlso As_sat

                        Tab_min(I, 5) = Tf
                        Tab_min(I, 6) = tfa
                        Tab_min(I, 7) = As_Ac

                        Fire = (MyFire.Options = Enum_FireDesignOptions.Resistance)
                        NDCtransi = Not (MyFire.Options = Enum_FireDesignOptions.Resistance)
                        If NiveauNDC <> Enum_NiveauDetailNDC.None AndAlso NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                            ' AndAlso binds tighter than OrElse. In the period-labelled mode, the
                            ' minimum-size block is printed only for a passing combination or at
                            ' R30.
                            If Fire OrElse NDCtransi AndAlso (CombFireSatisfied OrElse period = 30) Then
                                If Synthese_Ok Then
                                    If Fire Then
                                        AddLigneNDC(TABW2 & Bloc("LOADLEVEL") & "\T60\I\Sh\s\i\-fi,t\=\T68= " & Format(MaxFire, "0.000"))
                                    Else
                                        AddLigneNDC(TABW2 & Bloc("LOADLEVEL") & SuiteNDC & "\T60\I\Sh\s\i\-fi,t\=\T68= " & Format(MaxFire, "0.000"))
                                    End If
                                End If
                                AddTitre(3, Bloc("MINISIZE") & SuiteNDC)
                                AddLigneNDC(TABW2 & Bloc("MINITWTF") & "\T60\It\i\-w\=/\It\i\-f\=\T68>= " & Format(0.5, "0.0"))
                                AddLigneNDC(TABW2 & Bloc("MINIHCBC") & "\T60\Ih\i\= " & Bloc("AND") & "\I b\i\=\T68>= " & Format(Tf * 1000, CStr(0)) & " mm")
                                AddLigneNDC(TABW2 & Bloc("MINIUS") & "\T60\Iu\i\-s\=\T68>= " & Format(tfa * 1000, CStr(0)) & " mm")
                                AddLigneNDC(TABW2 & Bloc("MINIPERC") & "\T60\IA\i\-s\=/(\IA\i\-c\=+\IA\i\-s\=)\T68>= " & Format(As_Ac * 100, CStr(0)) & " %")

                                SauteLigne()
                            End If
                        End If
                        ' The same condition decides whether this combination counts towards
                        ' Firesatisfied. In the period-labelled mode, a failing combination at a
                        ' period other than 30 leaves the overall flag unchanged.
                        If Fire Or NDCtransi And (CombFireSatisfied Or period = 30) Then
                            Firesatisfied = Firesatisfied And CombFireSatisfied
                            If NiveauNDC <> Enum_NiveauDetailNDC.None AndAlso NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then
                                If CombFireSatisfied Then ' Le profil convient
                                    If Fire Then
                                        AddLigneNDC("\TW2\G" & Bloc("FIRECLASSOK") & "\g\=")
                                    Else
                                        AddLigneNDC(TABW2 & Bloc("FIRERESISTANCE") & "\G R" & period & "\g\= " & Bloc("ISVERIFIEDM"))
                                        AddLigneNDC(TABW2 & Bloc("MINITWTF") & "\T60\It\i\-w\= / \It\i\-f\=\T68>= " & Format(0.5, "0.0"))
                                    End If
                                    ' The web/flange thickness ratio is reported against the 0.5
                                    ' minimum but takes no part in CombFireSatisfied.
                                    AddLigneNDC(TABW2 & Bloc("THICKNESSRATIO") & "\T60\It\i\-w\= / \It\i\-f\=\T68" & CritMinFireInNDC(MySection.Tw / MySection.Tf, "0.00", 0.5, "0.0", ""))
                                    If NDCtransi Then
                                        SauteLigne()
                                        AddLigneNDC(TABW2 & Bloc("MINIHCBC") & "\T60\Ih\i\= " & Bloc("AND") & "\I b\i\=\T68>= " & Format(Tf * 1000, CStr(0)) & " mm")
                                    End If
                                    AddLigneNDC(TABW2 & Bloc("DEPTH") & "\T60\Ih\i\=\T68" & CritMinFireInNDC(MySection.Ht * 1000, "0.0", Tf * 1000, "0.0", " mm"))
                                    AddLigneNDC(TABW2 & Bloc("WIDTH") & "\T60\Ib\i\=\T68" & CritMinFireInNDC(MySection.Bf * 1000, "0.0", Tf * 1000, "0.0", " mm"))
                                    If NDCtransi Then
                                        SauteLigne()
                                        AddLigneNDC(TABW2 & Bloc("MINIUS") & "\T60\Iu\i\-s\=\T68>= " & Format(tfa * 1000, CStr(0)) & " mm")
                                    End If
                                    AddLigneNDC(TABW2 & Bloc("AXISY") & "\T60\Iu\i\-sy\=\T68" & CritMinFireInNDC(csy * 1000, "0.0", tfa * 1000, "0.0", " mm"))
                                    AddLigneNDC(TABW2 & Bloc("AXISZ") & "\T60\Iu\i\-sz\=\T68" & CritMinFireInNDC(csz * 1000, "0.0", tfa * 1000, "0.0", " mm"))
                                    If NDCtransi Then
                                        SauteLigne()
                                        AddLigneNDC(TABW2 & Bloc("MINIPERC") & "\T60\IA\i\-s\=/(\IA\i\-c\=+\IA\i\-s\=)\T68>= " & Format(As_Ac * 100, CStr(0)) & " %")
                                    End If
                                    AddLigneNDC(TABW2 & Bloc("REBARPERC") & "\T60\IA\i\-s\=/(\IA\i\-c\=+\IA\i\-s\=)\T68" & CritMinFireInNDC(MyCompoSection.As_Ac * 100, "0.0", As_Ac * 100, "0.0", " %"))
                                Else
                                    If Fire Then
                                        AddLigneNDC("\TW2\G" & Bloc("FIREREQUIRED") & " " & Bloc("ISNOTVERIFIEDM") & "\g\=")
                                    Else
                                        ' In the period-labelled mode, a failure is stated only at
                                        ' R30. At longer periods it is left unreported.
                                        If period = 30 Then AddLigneNDC("\TW2\G" & Bloc("NOFIRECLASS") & "\g\=")
                                    End If
                                    ' Only the criteria that failed are listed, each tagged with
                                    ' the period suffix when applicable.
                                    If Fire OrElse NDCtransi And period = 30 Then
                                        If Not HCBC_sat Then AddLigneNDC(TABW2 & Bloc("DEPTH") & SuiteNDC & "\T60\Ih\i\=\T68" & CritMinFireInNDC(MySection.Ht * 1000, "0.0", Tf * 1000, "0.0", " mm"))
                                        If Not B_sat Then AddLigneNDC(TABW2 & Bloc("WIDTH") & SuiteNDC & "\T60\Ib\i\=\T68" & CritMinFireInNDC(MySection.Bf * 1000, "0.0", Tf * 1000, "0.0", " mm"))
                                        If Not Ash_sat Then AddLigneNDC(TABW2 & Bloc("AXISY") & SuiteNDC & "\T60\Iu\i\-sy\=\T68" & CritMinFireInNDC(csy * 1000, "0.0", tfa * 1000, "0.0", " mm"))
                                        If Not Asb_sat Then AddLigneNDC(TABW2 & Bloc("AXISZ") & SuiteNDC & "\T60\Iu\i\-sz\=\T68" & CritMinFireInNDC(csz * 1000, "0.0", tfa * 1000, "0.0", " mm"))
                                        If Not As_sat Then AddLigneNDC(TABW2 & Bloc("PERC") & SuiteNDC & "\T60\IA\i\-s\=/(\IA\i\-c\=+\IA\i\-s\=)\T68" & CritMinFireInNDC(MyCompoSection.As_Ac * 100, "0.0", As_Ac * 100, "0.0", " %"))
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                'Synthese pour les ateliers, dans le compte rendu des combinaisons à l'ELF (FLS)
                If NiveauNDC <> Enum_NiveauDetailNDC.None And I = j_comb And (CombFireSatisfied Or Fire Or NDCtransi And period = 30) Then
                    AddTitre(2, Bloc("SYNTHESIS"))
                    Dim k_critique As Integer = 0
                    Dim MaxNiveauFeu As Double = 0
                    ' The critical combination is the checked one with the highest load level. If
                    ' no stored level exceeds 0, k_critique stays 0 and row 0 is reported.
                    For k As Integer = i_comb1 To j_comb
                        If .CombinaisonsELF(k).IsChecked Then
                            If Tab_min(k, 0) > MaxNiveauFeu Then
                                k_critique = k
                                MaxNiveauFeu = Tab_min(k, 0)
                            End If
                        End If
                    Next
                    AddLigneNDC(TABW2 & Bloc("FIRECLASS") & "\T60R" & Tab_min(k_critique, 3))
                    SauteLigne()

                    AddLigneNDC(TABW2 & Bloc("LOADLEVEL") & " (" & Bloc("COMBINATION") & " " & .CombinaisonsELF(k_critique).Name & ")\T60\I\Sh\s\i\-fi,t\=\T68" & CritMaxFireInNDC(MaxNiveauFeu, "0.000", Tab_min(k_critique, 1), "0.00", ""))
                    ' The sizes are listed only when the critical level was within its allowed
                    ' level, which matches the rows where the lookup branch ran.
                    If Tab_min(k_critique, 0) <= Tab_min(k_critique, 1) Then
                        AddLigneNDC(TABW2 & Bloc("THICKNESSRATIO") & "\T60\It\i\-w\= / \It\i\-f\=\T68" & CritMinFireInNDC(MySection.Tw / MySection.Tf, "0.0", Tab_min(k_critique, 4), "0.0", ""))
                        ' Columns 5 to 7 hold the minimum sizes once the level is accepted, so
                        ' the synthesis lists them for every period.
                        If Tab_min(k_critique, 5) > 0 Then
                            AddLigneNDC(TABW2 & Bloc("DEPTH") & "\T60\Ih\i\=\T68" & CritMinFireInNDC(MySection.Ht * 1000, "0.0", Tab_min(k_critique, 5) * 1000, "0.0", " mm"))
                            AddLigneNDC(TABW2 & Bloc("WIDTH") & "\T60\Ib\i\=\T68" & CritMinFireInNDC(MySection.Bf * 1000, "0.0", Tab_min(k_critique, 5) * 1000, "0.0", " mm"))
                            AddLigneNDC(TABW2 & Bloc("AXISY") & "\T60\Iu\i\-sy\=\T68" & CritMinFireInNDC(csy * 1000, "0.0", Tab_min(k_critique, 6) * 1000, "0.0", " mm"))
                            AddLigneNDC(TABW2 & Bloc("AXISZ") & "\T60\Iu\i\-sz\=\T68" & CritMinFireInNDC(csz * 1000, "0.0", Tab_min(k_critique, 6) * 1000, "0.0", " mm"))
                            AddLigneNDC(TABW2 & Bloc("REBARPERC") & "\T60\IA\i\-s\=/(\IA\i\-c\=+\IA\i\-s\=)\T68" & CritMinFireInNDC(MyCompoSection.As_Ac * 100, "0.0", Tab_min(k_critique, 7) * 100, "0.0", " %"))
                        End If
                    End If
                End If
            End If
        End With
    End Sub

End Module
