' Checks whether a member's partially encased composite section lies inside the geometric range
' where tabulated fire resistance applies, and writes the limits and any breaches to the
' verification sheet. The result is returned through Section_verif, built as a running And of base
' limits (effective length, depth, width, reinforcement ratio, period up to 120) and stricter
' limits that depend on the period. Limit lines are written only for the first combination (I =
' i_comb1), a detailed sheet level and the resistance option. Breach lines follow when the flag
' ends False. Lengths are in metres and shown in mm on the sheet.
Imports System.Math
Partial Module Mod_Calculation


 

    ''' <summary>
    ''' Section_verif is overwritten, not combined with the caller's value, so its incoming state
    ''' has no effect on the result.
    ''' </summary>
    Public Sub FLSPartEncField(ByVal MyMember As cls_Member, ByVal Myfire As cls_Fire, ByVal I As Integer, ByVal i_comb1 As Integer, _
                    ByVal j_comb As Integer, ByVal period As Integer, ByRef Section_verif As Boolean, _
                    ByVal NiveauNDC As Enum_NiveauDetailNDC)


        ' Ht and Bf are read from the inner section, while the reinforcement ratio As_Ac is read
        ' from the composite section.
        Dim MySection As cls_CompositeSection = MyMember.CompositeSection
        Dim MyCompSet As cls_Section = MySection.Section
        '____________________________________________________________________________________________________
        'SECTION verification
        'EC2-1-2 §4.3.1
        'Tableau 4.1

        'condition on length
        Dim buckling_length As Double = 13.5 * MyCompSet.Bf
        ' The effective length is the member length times the fire buckling coefficient, compared
        ' with 13.5 Bf; for Bf = 0.3 m the limit is 4.05 m.
        Dim Verif_length As Boolean = (MyMember.Length * Myfire.BucklingLengthCoef) <= buckling_length


        'EC2-1-2 §4.3.1(1)
        'condition on depth ht
        Dim minidepth As Double = 230 / 1000
        Dim maxidepth As Double = 1.1
        ' Both bounds are inclusive, so Ht = 0.23 m and Ht = 1.1 m both pass.
        Dim verif_hb As Boolean = (MyCompSet.Ht >= minidepth And MyCompSet.Ht <= maxidepth)

        'condition on width bf
        Dim miniwidth90 As Double = 230 / 1000
        Dim maxiwidth As Double = 500 / 1000
        ' The width must lie between 230 and 500 mm inclusive.
        Dim verif_bf As Boolean = (MyCompSet.Bf >= miniwidth90 And MyCompSet.Bf <= maxiwidth)

        'condition on ratio As/Ac
        Dim minipercA As Double = 0.01
        Dim maxipercA As Double = 0.06
        ' As_Ac is a fraction, so the 1 % to 6 % range is written as 0.01 to 0.06.
        Dim verif_rebar As Boolean = (MySection.As_Ac >= minipercA And MySection.As_Ac <= maxipercA)

        'condition on global section
        Section_verif = Verif_length And verif_hb And verif_bf And verif_rebar

        '____________________________________________________________________________________________________
        'Vérification pour seuil 90

        Dim rapH_L_light As Boolean = True

        ' Any period above 120 fails here, whatever the geometry.
        Section_verif = Section_verif And period <= 120

        ' These flags start as True so that periods without the extra checks leave Section_verif
        ' unchanged.
        Dim verif_dim_min_90 As Boolean = True
        'pas de vérification sur l'élancement pour seuil 30, élancement limité à 3 pour seuil 60
        'partie verif NDC
        Dim verif_min_L As Boolean = True
        Dim minhb_90 As Double
        Dim buckling_length_90 As Double


        ' rapH_L_light stays True for periods 30 and 60 until the period 60 block below resets it.
        ' This matters because the sheet and breach logic read it afterwards.
        If period = 90 Or period = 120 Then 'pas de condition d'élance pour un seuil 30, 60
            minhb_90 = 300 / 1000
            ' For 90 and 120 the minimum for both depth and width rises from 230 to 300 mm.
            verif_dim_min_90 = (MyCompSet.Ht >= minhb_90 And MyCompSet.Bf >= minhb_90)
            Section_verif = Section_verif And verif_dim_min_90

            'EC2-1-2 §4.3.1(3) section simple
            'c'est un critere pour lequel Ht<0.3m
            rapH_L_light = (MyCompSet.Ht / MyCompSet.Bf) > 3
            'si lancement Section trop elevé alors limitation de la longueur à 10Bf
            If rapH_L_light = True Then
                ' When Ht/Bf exceeds 3, the limit tightens from 13.5 Bf to 10 Bf; for Bf = 0.3 m
                ' it drops from 4.05 m to 3.0 m.
                buckling_length_90 = 10 * MyCompSet.Bf
                verif_min_L = (MyMember.Length * Myfire.BucklingLengthCoef) <= buckling_length_90
                Section_verif = Section_verif And verif_min_L
            End If
        End If

        '____________________________________________________________________________________________________
        If period = 60 Then
            Dim miniwidth60 As Double = 230 / 1000
            Dim minidepthwidth As Double = 300 / 1000
            ' The upper bound is exclusive, so a width of exactly 300 mm does not trigger the
            ' shorter limit.
            Dim verif_dim_min_60 = (MyCompSet.Bf >= miniwidth60 And MyCompSet.Bf < minidepthwidth)

            'EC2-1-2 §4.3.1(3) section simple
            'c'est un critere pour lequel Ht<0.3m
            Dim rapH_L_exceeded As Boolean = (MyCompSet.Ht / MyCompSet.Bf) > 3
            ' For period 60 the 10 Bf limit applies to narrow sections or slender ones. For
            ' example, Bf = 0.25 m and Ht = 0.5 m give a ratio of 2, but the width is below 300
            ' mm, so the limit is 2.5 m.
            rapH_L_light = verif_dim_min_60 Or rapH_L_exceeded
            'si lancement Section trop elevé alors limitation de la longueur à 10Bf
            If rapH_L_light = True Then
                buckling_length_90 = 10 * MyCompSet.Bf
                verif_min_L = (MyMember.Length * Myfire.BucklingLengthCoef) <= buckling_length_90
                Section_verif = Section_verif And verif_min_L
            End If
        End If

        '____________________________________________________________________________________________________
        'VERIFICATION SHEET
        '___________________________________
        If NiveauNDC <> Enum_NiveauDetailNDC.None AndAlso NiveauNDC <> Enum_NiveauDetailNDC.Synthese _
            AndAlso Myfire.Options = Enum_FireDesignOptions.Resistance AndAlso I = i_comb1 Then
            ' AndAlso binds tighter than OrElse. Period 30 therefore always shows the 13.5 Bf
            ' limit, while 60, 90 and 120 show it only when the 10 Bf rule is not active.
            If period = 30 OrElse (period = 60 Or period = 90 Or period = 120) AndAlso rapH_L_light = False Then
                'buckling length
                AddLigneNDC(TABW2 & Bloc("MAXILENGTH") & TAB01 & "\Il\i\-\Sq\s\=\T68<= " & Format(buckling_length, "0.000") & " m")
            ElseIf period >= 60 Then
                ' buckling_length_90 was set only when rapH_L_light was True, which this test
                ' guarantees.
                If rapH_L_light Then
                    'buckling length
                    AddLigneNDC(TABW2 & Bloc("MAXILENGTH") & TAB01 & "\Il\i\-\Sq\s\=\T68<= " & Format(buckling_length_90, "0.0") & " m")
                End If
            End If
            ' Periods 90 and 120 show the 300 mm minimum; the other periods show 230 mm.
            If Not (period = 90 Or period = 120) Then
                AddLigneNDC(TABW2 & Bloc("MINIDEPTH") & TAB01 & "\Ih\i\=\T68>= " & Format(minidepth * 1000, "0.0") & " mm")
            Else
                AddLigneNDC(TABW2 & Bloc("MINIDEPTH") & TAB01 & "\Ih\i\=\T68>= " & Format(minhb_90 * 1000, "0.0") & " mm")
            End If
            'Depth condition
            AddLigneNDC(TABW2 & Bloc("MAXIDEPTH") & TAB01 & "\Ih\i\=\T68<= " & Format(maxidepth * 1000, "0.0") & " mm")
            If period = 30 Or period = 60 Then
                AddLigneNDC(TABW2 & Bloc("MINIWIDTH") & TAB01 & "\Ib\i\=\T68>= " & Format(miniwidth90 * 1000, "0.0") & " mm")
            Else
                AddLigneNDC(TABW2 & Bloc("MINIWIDTH") & TAB01 & "\Ib\i\=\T68>= " & Format(minhb_90 * 1000, "0.0") & " mm")
            End If
            AddLigneNDC(TABW2 & Bloc("MAXIWIDTH") & TAB01 & "\Ib\i\=\T68<= " & Format(maxiwidth * 1000, "0.0") & " mm")
            ' The ratio is displayed as a percentage, so 0.01 prints as 1.0 %.
            AddLigneNDC(TABW2 & Bloc("MINIPERC") & TAB01 & "\IA\i\-s\=/(\IA\i\-s\=+\IA\i\-c\=)\T68>= " & Format(minipercA * 100, "0.0") & " %")
            AddLigneNDC(TABW2 & Bloc("MAXIPERC") & TAB01 & "\IA\i\-s\=/(\IA\i\-s\=+\IA\i\-c\=)\T68<= " & Format(maxipercA * 100, "0.0") & " %")
        End If

        'Si critere section pas validé
        If Section_verif = False AndAlso I = i_comb1 _
                AndAlso Not (NiveauNDC = Enum_NiveauDetailNDC.None) And Not (NiveauNDC = Enum_NiveauDetailNDC.Synthese) Then

            If Myfire.Options = Enum_FireDesignOptions.Resistance Then
                ' The OUTOFRANGE header is written only under the resistance option, but the
                ' breach lines below are written regardless of the option.
                SauteLigne()
                'add section verification
                AddLigneNDC(TABW2 & "\G" & Bloc("OUTOFRANGE") & "\g\=")
            End If


            ' Enters when the 13.5 Bf limit fails, or when the 10 Bf limit is active and fails.
            If Verif_length = False Or (period >= 60 AndAlso rapH_L_light AndAlso Not verif_min_L) Then
                ' For period 30, rapH_L_light is still True, so the test relies on the leading
                ' period = 30 term.
                If period = 30 Or (period > 30 AndAlso Not Verif_length AndAlso Not rapH_L_light) Then
                    'buckling length
                    AddLigneNDC(TABW2 & Bloc("BUCKLINGLENGTH") & TAB01 & "\Il\i\-\Sq\s\=\T68" & _
                                CritMaxFireInNDC((MyMember.Length * Myfire.BucklingLengthCoef), "0.00", buckling_length, "0.00", " m"))
                ElseIf period >= 60 Then
                    If rapH_L_light AndAlso Not verif_min_L Then
                        'buckling length
                        AddLigneNDC(TABW2 & Bloc("BUCKLINGLENGTH") & TAB01 & "\Il\i\-\Sq\s\=\T68" & _
                                CritMaxFireInNDC((MyMember.Length * Myfire.BucklingLengthCoef), "0.00", buckling_length_90, "0.00", " m"))

                    End If
                End If
            End If
            'Depth condition
            If verif_hb = False OrElse (period >= 90 AndAlso MyCompSet.Ht < minhb_90) Then
                ' The depth minimum reported depends on the period: 230 mm up to 60, and 300 mm
                ' from 90.
                If period <= 60 Then
                    If MyCompSet.Ht < minidepth Then
                        AddLigneNDC(TABW2 & Bloc("DEPTH") & TAB01 & "\Ih\i\=\T68" & _
                                    CritMinFireInNDC(MyCompSet.Ht * 1000, "0.0", minidepth * 1000, "0.0", " mm"))
                    End If
                ElseIf period >= 90 AndAlso MyCompSet.Ht < minhb_90 Then
                    AddLigneNDC(TABW2 & Bloc("DEPTH") & TAB01 & "\Ih\i\=\T68" & _
                                CritMinFireInNDC(MyCompSet.Ht * 1000, "0.0", minhb_90 * 1000, "0.0", " mm"))
                End If
                ' The maximum is checked separately, so a section can report at most one minimum
                ' line and one maximum line.
                If MyCompSet.Ht > maxidepth Then
                    AddLigneNDC(TABW2 & Bloc("DEPTH") & TAB01 & "\Ih\i\=\T68" & _
                                    CritMaxFireInNDC(MyCompSet.Ht * 1000, "0.0", maxidepth * 1000, "0.0", " mm"))
                End If

            End If
            ' A width between 230 and 300 mm passes verif_bf but still reaches this block for
            ' periods of 90 and above.
            If verif_bf = False Or (period >= 90 AndAlso MyCompSet.Bf < minhb_90) Then
                If period <= 60 Then
                    If MyCompSet.Bf < miniwidth90 Then
                        AddLigneNDC(TABW2 & Bloc("WIDTH") & TAB01 & "\Ib\i\=\T68" & _
                                CritMinFireInNDC(MyCompSet.Bf * 1000, "0.0", miniwidth90 * 1000, "0.0", " mm"))
                    End If
                ElseIf period >= 90 AndAlso MyCompSet.Bf < minhb_90 Then
                    AddLigneNDC(TABW2 & Bloc("WIDTH") & TAB01 & "\Ib\i\=\T68" & _
                                    CritMinFireInNDC(MyCompSet.Bf * 1000, "0.0", minhb_90 * 1000, "0.0", " mm"))
                End If
                If MyCompSet.Bf > maxiwidth Then
                    AddLigneNDC(TABW2 & Bloc("WIDTH") & TAB01 & "\Ib\i\=\T68" & _
                                    CritMaxFireInNDC(MyCompSet.Bf * 1000, "0.0", maxiwidth * 1000, "0.0", " mm"))
                End If

            End If
            If verif_rebar = False Then
                ' verif_rebar is False only when the ratio is outside the range, so if it is not
                ' below the minimum it must be above the maximum.
                If MySection.As_Ac < minipercA Then
                    AddLigneNDC(TABW2 & Bloc("REBARPERC") & TAB01 & "\IA\i\-s\=/(\IA\i\-s\=+\IA\i\-c\=)\T68" & _
                                    CritMinFireInNDC(MySection.As_Ac * 100, "0.0", minipercA * 100, "0.0", " %"))
                Else
                    AddLigneNDC(TABW2 & Bloc("REBARPERC") & TAB01 & "\IA\i\-s\=/(\IA\i\-s\=+\IA\i\-c\=)\T68" & _
                                    CritMaxFireInNDC(MySection.As_Ac * 100, "0.0", maxipercA * 100, "0.0", " %"))
                End If

            End If
            'fire exposure outside of the range 15-120min
            If period > 120 OrElse period < 15 Then
                ' The period is printed in minutes next to the 120 min ceiling.
                AddLigneNDC(TABW2 & Bloc("CLASSNOSATIS") & TAB01 & period & " min > 120 min")
            End If


            Exit Sub
        End If


    End Sub


End Module
