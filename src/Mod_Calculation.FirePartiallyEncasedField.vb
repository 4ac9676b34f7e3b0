Option Strict Off
Option Explicit On

Imports Elnevik_LTBN_A3C
Imports A3C.Mod_Tools
Imports A3C.Mod_Declarations
Imports A3C.Mod_CalculationSheet
Partial Module Mod_Calculation

    '#########################################################################################
    'SUBROUTINE FLSPartEncField[v.3.0.0]
    '
    '   Date de création              : 06/10/2014
    '   Date de dernière modification : 02/03/2015
    '   
    '   Subroutine de vérification des Paroi simple en Flambement selon EF EN 1993-1-2 - Article 4.2.3.2
    '
    '   Paramètres d'entrée  : MyMember     :   membre à vérifier
    '                          Myfire       :   objet cls_Fire
    '                          i            :   indice du pas de chrgt en cours
    '                          i_comb1      :   indice du premier pas de charge de la combinaison
    '                          j_comb       :   indice de la combinaison en cours
    '                          Paux         :   période
    'Modif2_060315 - Ajout  parametre NiveauNDC
    '                         NiveauNDC     :   niveau de la note de calcul    
    '                         
    '   Paramètres de sortie : Section_verif   :   (Boolean) (Vrai / Faux) réussite des tests
    '
    '   Version              : 3.0.0
    '#########################################################################################
Public Sub FLSPartEncField(MyMember As cls_Member, Myfire As cls_Fire, ByVal I As Integer, ByVal i_comb1 As Integer, ByVal j_comb As Integer, ByVal period As Integer, ByRef Section_verif As Boolean, NiveauNDC As Enum_NiveauDetailNDC)

    ' These depth and width bounds are in metres. The report multiplies them by 1000 to print
    ' millimetres.
    Dim HtB01 As Double, HtB02 As Double, BfB01 As Double, BfB02 As Double

    ' These are the reinforcement bounds as fractions of the gross area: 0.01 prints as 1.0 %.
    Dim AsAcB03 As Double, AsAcB04 As Double

    Dim IhB01 As Boolean, IhTB01 As Boolean, IhB02 As Boolean, IbB01 As Boolean
    Dim AsaB01 As Boolean
    ' IhGh2 marks an elongated or narrow profile that gets the extra 10·Bf length check. GhTesth
    ' is the 0.3 m minimum for 90 and 120 minutes and is only set for those periods.
    Dim IhGh2 As Boolean, GhTesth As Double, IhTesth As Boolean
    ' At 60 minutes, Bf in [Ib1, Ia2) counts as narrow even when Ht/Bf is 3 or less.
    Dim Ib1 As Double
    Dim Ia2 As Double

    '//Récupération des paramètres nécessaires au calcul
    Dim Bound_L_F As Double
    Dim Section_Calcul As cls_Section
    Dim CS As cls_CompositeSection
    ' LLBowBoolean is true when the buckling length (member length times the fire buckling
    ' coefficient) is within 13.5·Bf.
    Dim LLBowBoolean As Boolean
    ' Bowed holds the stricter 10·Bf length limit. It is only computed when IhGh2 is true.
    Dim Bowed As Double
    Dim NoBowed As Boolean

    'Récupération de l'objet cls_CompositeSection attaché au membre MyMember
    CS = MyMember.CompositeSection
    'Récupération de l'objet cls_Section attaché à l'objet cls_CompositeSection
    Section_Calcul = CS.Section

    '//Détermination de la longueur limite du terme d'élancement de flexion
    Bound_L_F = 13.5 * Section_Calcul.Bf

    ' //Teste Global
    LLBowBoolean = IsSmallerOrEqual(MyMember.Length * Myfire.BucklingLengthCoef, Bound_L_F)
    ' //Tests

    ' //Pour les sections avec la hauteur du profil Ih comprise entre 230 et 1100 mm
    HtB01 = 0.23
    HtB02 = 1.1
    IhB01 = (IsGreaterOrEqual(Section_Calcul.Ht, HtB01) AndAlso IsSmallerOrEqual(Section_Calcul.Ht, HtB02))

    '//Pour les sections avec une largeur du profil Ib comprise entre 230 et 500 mm
    BfB01 = 0.23
    BfB02 = 0.5
    IbB01 = (IsGreaterOrEqual(Section_Calcul.Bf, BfB01) AndAlso IsSmallerOrEqual(Section_Calcul.Bf, BfB02))

    '//Pour les sections avec l'aire de l'acier appliqué au calcul de la résistance en flexion
    'comprise entre 1% et 6% de l'aire brute de la section 
    'MODIF1_250915 - Zone exposée uniquement !
    '
    AsAcB03 = 0.01
    AsAcB04 = 0.06
    AsaB01 = (IsGreaterOrEqual(CS.As_Ac, AsAcB03) AndAlso IsSmallerOrEqual(CS.As_Ac, AsAcB04))

    ' All four flags are computed before this point. For example, Bf = 0.30 m gives a limit of
    ' 4.05 m, so a 5 m member with coefficient 0.7 (3.5 m) passes the length test.
    Section_verif = LLBowBoolean And IhB01 And IbB01 And AsaB01

    'Modif1_050515 - IMP01
    Section_verif = Section_verif And period <= 120

    'Initialisation booleens
    IhGh2 = True
    ' These defaults keep later report branches quiet for checks that never ran. NoBowed stays
    ' True unless an elongated-section length test actually failed.
    IhTesth = True
    NoBowed = True

    ' For 90 and 120 minutes both Ht and Bf must reach 0.3 m. For example, Ht 0.90 with Bf 0.28
    ' fails here, and since 0.90/0.28 ≈ 3.21 > 3 it is also treated as elongated.
    If period = 90 Or period = 120 Then
        GhTesth = 0.3
        IhTesth = (IsGreaterOrEqual(Section_Calcul.Ht, GhTesth) AndAlso IsGreaterOrEqual(Section_Calcul.Bf, GhTesth))
        Section_verif = Section_verif And IhTesth
        'Modif4.2.3.1_190217 - Cas de profile allongé
        IhGh2 = IsGreater(Section_Calcul.Ht / Section_Calcul.Bf, 3)
        ' An elongated section must also satisfy a length of at most 10·Bf, on top of 13.5·Bf.
        ' With Bf 0.28 m the limit becomes 2.8 m.
        If IhGh2 = True Then
            Bowed = 10 * Section_Calcul.Bf
            NoBowed = IsSmallerOrEqual(MyMember.Length * Myfire.BucklingLengthCoef, Bowed)
            Section_verif = Section_verif And NoBowed
        End If
    End If

    'Modif4.2.3.1_190217 - Ajout de la période 60 à la clause précédente.
    'Au sein de la clause, Ajout de conditions sur la hauteur et la largeur
    If period = 60 Then
        'Modif1_090515 - IhTB01 séparé

        Ib1 = 0.23
        Ia2 = 0.3
        ' The upper bound is strict, so Bf = 0.30 m is not narrow. Bf = 0.25 m is narrow and gets
        ' a 2.5 m length limit.
        IhTB01 = (IsGreaterOrEqual(Section_Calcul.Bf, Ib1) AndAlso IsSmaller(Section_Calcul.Bf, Ia2))
        IhB02 = IsGreater(Section_Calcul.Ht / Section_Calcul.Bf, 3)
        ' Either condition alone triggers the 10·Bf length check at 60 minutes.
        IhGh2 = IhTB01 Or IhB02

        'Modif4.2.3.1_190217 - Cas de profile allongé
        If IhGh2 = True Then
            Bowed = 10 * Section_Calcul.Bf
            NoBowed = IsSmallerOrEqual(MyMember.Length * Myfire.BucklingLengthCoef, Bowed)
            Section_verif = Section_verif And NoBowed

        End If


    End If

    'MODIF1_250915 - arrondi du pourcentage
    'MODIF1_211215 - Affichage Message résultat hors plage! 
    'Modif2_060315 - Generation de la note de calcul dans le cas de Resistance sans verifier que c'est le premier pas de charge
    If NiveauNDC <> Enum_NiveauDetailNDC.None AndAlso NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then 'Modif2_130315 - retrait NDCperso
        ' At the Perso level the limits are only written when the member's fire-detail flag is
        ' set.
        If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Details Then
            ' The limits are written once per combination, at its first load step, and only for
            ' the Resistance option.
            If Myfire.Options = Enum_FireDesignOptions.Resistance AndAlso I = i_comb1 Then

                ' Period 30, periods above 120 and non-elongated sections at 60–120 minutes print the
                ' 13.5·Bf limit. Elongated sections at 60 to 120 minutes print 10·Bf instead.
                If period = 30 OrElse period > 120 OrElse ((period = 60 Or period = 90 Or period = 120) AndAlso IhGh2 = False) Then 'Modif4.2.3.1_190217 - Ajout de condition dans le cas de profil allongé
                    'Modif2_070115 - Ajout de la largeur extènal par rapport à la section constante identifiée plus haut
                    AddLigneNDC(TABW2 & Bloc("MAXILENGTH") & TAB01 & "\Il\i\-\Sq\s\=\T68<= " & Format(Bound_L_F, "0.000") & " m")
                    'Modif4.2.3.1_190217 - Cas de profile allongé, la grandeur de calcul rentre 10 x Ibr
                ElseIf period >= 60 Then
                    If IhGh2 = True Then
                        AddLigneNDC(TABW2 & Bloc("MAXILENGTH") & TAB01 & "\Il\i\-\Sq\s\=\T68<= " & Format(Bowed, "0.0") & " m")
                    End If
                End If
                ' Below 90 minutes the 230 mm minimum applies. For 90 and 120 minutes the 300 mm
                ' minimum set above is printed.
                If period < 90 OrElse period > 120 Then
                    AddLigneNDC(TABW2 & Bloc("MINIDEPTH") & TAB01 & "\Ih\i\=\T68>= " & Format(HtB01 * 1000, "0.0") & " mm")
                Else
                    AddLigneNDC(TABW2 & Bloc("MINIDEPTH") & TAB01 & "\Ih\i\=\T68>= " & Format(GhTesth * 1000, "0.0") & " mm")
                End If
                'Modif4.2.3.1_190217 - Modifications sur l'ordre des clauses        
                AddLigneNDC(TABW2 & Bloc("MAXIDEPTH") & TAB01 & "\Ih\i\=\T68<= " & Format(HtB02 * 1000, "0.0") & " mm")
                'MODIF4_280915 - Opérateur arrondi of format "0.0 mm"
                If period < 90 OrElse period > 120 Then
                    AddLigneNDC(TABW2 & Bloc("MINIWIDTH") & TAB01 & "\Ib\i\=\T68>= " & Format(BfB01 * 1000, "0.0") & " mm")
                Else
                    AddLigneNDC(TABW2 & Bloc("MINIWIDTH") & TAB01 & "\Ib\i\=\T68>= " & Format(GhTesth * 1000, "0.0") & " mm")
                End If
                AddLigneNDC(TABW2 & Bloc("MAXIWIDTH") & TAB01 & "\Ib\i\=\T68<= " & Format(BfB02 * 1000, "0.0") & " mm")


                ' As_Ac is a fraction, so the bounds are scaled by 100 to print 1.0 % and 6.0 %.
                AddLigneNDC(TABW2 & Bloc("MINIPERC") & TAB01 & "\IA\i\-s\=/(\IA\i\-s\=+\IA\i\-c\=)\T68>= " & Format(AsAcB03 * 100, "0.0") & " %")
                AddLigneNDC(TABW2 & Bloc("MAXIPERC") & TAB01 & "\IA\i\-s\=/(\IA\i\-s\=+\IA\i\-c\=)\T68<= " & Format(AsAcB04 * 100, "0.0") & " %")
            End If
        End If
    End If

    ' Unlike the limits block, failure details are not filtered by the Perso flag or by the
    ' Resistance option. Only the heading at 179 depends on the option.
    If Section_verif = False Then
        'Modif2_060315 - Suppression des exceptions None et Synthèse sur le niveau de la note de calcul
        'Modif2_060315 - Ajout de la condition sur le nombre de pas et sur le niveau de la note de calcul
        'Modif2_090516 - Ajout d'un passage à la ligne avant la section "Résistance au feu"
        If I = i_comb1 AndAlso Not (NiveauNDC = Enum_NiveauDetailNDC.None) And Not (NiveauNDC = Enum_NiveauDetailNDC.Synthese) Then
            'Modif2_161114 - Modifications des niveaux de détail
            If Myfire.Options = Enum_FireDesignOptions.Resistance Then
                ' The out-of-range heading is preceded by a blank line and appears only for the
                ' Resistance option.
                SauteLigne()
                AddLigneNDC(TABW2 & "\G" & Bloc("OUTOFRANGE") & "\g\=")
            End If

            ' A buckling-length line is written when the 13.5·Bf test failed, or when an elongated
            ' section at 60 minutes or more failed the 10·Bf test.
            If (Not LLBowBoolean) Or (period >= 60 AndAlso IhGh2 = True AndAlso NoBowed = False) Then 'Modif4.2.3.1_190217 - Ajout de condition dans le cas de profil allongé
                ' Period 30 and non-elongated sections are reported against 13.5·Bf. For example,
                ' 3.5 m against a limit of 4.05 m would pass, while 4.5 m fails.
                If period = 30 Or (period > 30 AndAlso LLBowBoolean = False AndAlso IhGh2 = False) Then 'Modif4.2.3.1_190217 - Ajout de condition dans le cas de profil allongé
                    'MODIF1_250915 - Arrondi de la valeur de pourcentage
                    'Modif2_161114 - Modifications des niveaux de détail
                    AddLigneNDC(TABW2 & Bloc("BUCKLINGLENGTH") & TAB01 & "\Il\i\-\Sq\s\=\T68" & CritMaxFireInNDC(MyMember.Length * Myfire.BucklingLengthCoef, "0.00", Bound_L_F, "0.00", 1, " m"))
                    'Modif4.2.3.1_190217 - Cas de profile allongé, la grandeur de calcul rentre 10 x Ibr
                ElseIf period >= 60 Then
                    ' For example, a 3.5 m buckling length with Bf 0.28 is reported against the
                    ' 2.80 m limit.
                    If IhGh2 = True AndAlso NoBowed = False Then
                        AddLigneNDC(TABW2 & Bloc("BUCKLINGLENGTH") & TAB01 & "\Il\i\-\Sq\s\=\T68" & CritMaxFireInNDC(MyMember.Length * Myfire.BucklingLengthCoef, "0.00", Bowed, "0.00", 1, " m"))
                    End If
                End If
            End If

            'Modif_041114

            'Modif4.2.3.1_190217 - Ajout de condition en cohérence avec la nouvelle formule
            'Modif2_161114 - Modifications des niveaux de détail
            If IhB01 = False OrElse (period >= 90 AndAlso IsSmaller(Section_Calcul.Ht, GhTesth)) Then
                ' The minimum depends on the period: 230 mm up to 60 minutes, 300 mm from 90
                ' minutes. The outer test also fires when only the 1100 mm maximum is exceeded, so
                ' each minimum line checks its own bound.
                If period <= 60 Then
                    If IsSmaller(Section_Calcul.Ht, HtB01) Then AddLigneNDC(TABW2 & Bloc("DEPTH") & TAB01 & "\Ih\i\=\T68" & CritMinFireInNDC(Section_Calcul.Ht, "0.0", HtB01, "0.0", 1000, " mm"))
                ElseIf period >= 90 AndAlso IsSmaller(Section_Calcul.Ht, GhTesth) Then
                    ' A depth under 230 mm at 90 minutes is reported once, against the 300 mm
                    ' minimum.
                    AddLigneNDC(TABW2 & Bloc("DEPTH") & TAB01 & "\Ih\i\=\T68" & CritMinFireInNDC(Section_Calcul.Ht, "0.0", GhTesth, "0.0", 1000, " mm"))
                End If

                ' The 1100 mm maximum applies at every period. The value is passed with 1000 and
                ' mm, the same scaling the limit lines apply by hand.
                If IsGreater(Section_Calcul.Ht, HtB02) Then AddLigneNDC(TABW2 & Bloc("DEPTH") & TAB01 & "\Ih\i\=\T68" & CritMaxFireInNDC(Section_Calcul.Ht, "0.0", HtB02, "0.0", 1000, " mm"))
            End If

            'Modif4.2.3.1_190217 - Ajout de condition en cohérence avec la nouvelle formule
            'Modif2_161114 - Modifications des niveaux de détail
            If IbB01 = False Or (period >= 90 AndAlso IsSmaller(Section_Calcul.Bf, GhTesth)) Then
                ' The width checks use the same split as the depth checks: 230 mm up to 60 minutes
                ' and 300 mm from 90 minutes, with 500 mm as the maximum.
                If period <= 60 Then
                    If IsSmaller(Section_Calcul.Bf, BfB01) Then AddLigneNDC(TABW2 & Bloc("WIDTH") & TAB01 & "\Ib\i\=\T68" & CritMinFireInNDC(Section_Calcul.Bf, "0.0", BfB01, "0.0", 1000, " mm"))
                ElseIf period >= 90 AndAlso IsSmaller(Section_Calcul.Bf, GhTesth) Then
                    AddLigneNDC(TABW2 & Bloc("WIDTH") & TAB01 & "\Ib\i\=\T68" & CritMinFireInNDC(Section_Calcul.Bf, "0.0", GhTesth, "0.0", 1000, " mm"))
                End If

                'Modif2_161114 - Modifications des niveaux de détail
                If IsGreater(Section_Calcul.Bf, BfB02) Then AddLigneNDC(TABW2 & Bloc("WIDTH") & TAB01 & "\Ib\i\=\T68" & CritMaxFireInNDC(Section_Calcul.Bf, "0.0", BfB02, "0.0", 1000, " mm"))
            End If

            'MODIF1_250915 - Arrondi de la valeur de pourcentage
            'Modif2_161114 - Modifications des niveaux de détail
            If AsaB01 = False Then
                ' Out of range and not below 1 % means above 6 %. For example, 0.07 is printed as
                ' 7.00 % against 6.0 %.
                If IsSmaller(CS.As_Ac, AsAcB03) Then
                    AddLigneNDC(TABW2 & Bloc("REBARPERC") & TAB01 & "\IA\i\-s\=/(\IA\i\-s\=+\IA\i\-c\=)\T68" & CritMinFireInNDC(CS.As_Ac, "0.00", AsAcB03, "0.0", 100, " %"))
                Else
                    AddLigneNDC(TABW2 & Bloc("REBARPERC") & TAB01 & "\IA\i\-s\=/(\IA\i\-s\=+\IA\i\-c\=)\T68" & CritMaxFireInNDC(CS.As_Ac, "0.00", AsAcB04, "0.0", 100, " %"))
                End If
            End If

            ' This line reports a fire period outside 15 to 120 minutes. Periods above 120 already
            ' failed the period test.
            If period > 120 Or period < 15 Then AddLigneNDC(TABW2 & Bloc("CLASSNOSATIS") & TAB01 & period & " min > 120 min")

        End If
    End If
End Sub

    End Module
