Option Strict Off
Option Explicit On

Imports Elnevik_Analys2D_A3C
Imports ELNEVIK_LTBN_A3C
Imports System.Math

Partial Module Mod_Calculation

#Region "Attributes"

#End Region

#Region "fonctions"

    ''' <summary>
    ''' Judges the encased section against two sets of thresholds and writes the results to the
    ''' calculation note (AddTitre, AddLigneNDC, SauteLigne) and to the LinesA3CR summary list. An
    ''' option passes only when all six of its criteria pass. FireSatisfied is set before any
    ''' output, so the caller gets the verdict even when nothing is printed.
    ''' </summary>
    Public Sub FLSfullencaseChecking(ByVal MyMember As cls_Member, ByVal MyFire As cls_Fire, ByVal period As Integer, ByVal hbc_min1 As Double, ByVal encase_min1 As Double, ByVal us_min1 As Double, _
                                     ByVal hbc_min2 As Double, ByVal encase_min2 As Double, _
                                     ByVal us_min2 As Double, ByRef FireSatisfied As Boolean, ByVal NiveauNDC As Enum_NiveauDetailNDC)

        Dim CheckOption1 As Boolean
        Dim CheckOption2 As Boolean

        Dim hcOK_1 As Boolean
        Dim bcOK_1 As Boolean
        Dim EncaseYOK_1 As Boolean
        Dim EncaseZOK_1 As Boolean
        Dim UsyOK_1 As Boolean
        Dim UszOK_1 As Boolean

        Dim hcOK_2 As Boolean
        Dim bcOK_2 As Boolean
        Dim EncaseYOK_2 As Boolean
        Dim EncaseZOK_2 As Boolean
        Dim UsyOK_2 As Boolean
        Dim UszOK_2 As Boolean

        With MyMember.CompositeSection

            Dim ds As Double
            Dim dl As Double
            Dim Usy As Double
            Dim Usz As Double

            ' Depth and width are both compared with the single threshold hbc_min1. A section of
            ' 0.30 by 0.25 with hbc_min1 = 0.30 fails only on bc.
            hcOK_1 = IsGreaterOrEqual(.hc, hbc_min1)
            bcOK_1 = IsGreaterOrEqual(.bc, hbc_min1)
            EncaseYOK_1 = IsGreaterOrEqual(.cay, encase_min1)
            EncaseZOK_1 = IsGreaterOrEqual(.caz, encase_min1)

            ' Bar diameters are looked up by the index stored on the section, not stored directly.
            ' Usy and Usz below depend on both lookups.
            dl = LongDiameters(.ind_dLongBars)
            ds = TransDiameters(.ind_dTransBars)

            ' Axis distance is csy plus the transverse diameter plus half the longitudinal
            ' diameter. With csy = 0.030, ds = 0.008 and dl = 0.020 this gives 0.030 + 0.008 +
            ' 0.010 = 0.048, printed as 48 mm.
            Usy = .csy + ds + 0.5 * dl
            Usz = .csz + ds + 0.5 * dl
            UsyOK_1 = IsGreaterOrEqual(Usy, us_min1)
            UszOK_1 = IsGreaterOrEqual(Usz, us_min1)

            ' Every individual flag is kept, not just the combined result, because the failing
            ' branch below prints only the criteria whose own flag is False.
            CheckOption1 = hcOK_1 And bcOK_1 And EncaseYOK_1 And EncaseZOK_1 And UsyOK_1 And UszOK_1

            ' Option 2 reuses the same section values, Usy and Usz. Only the thresholds change, so
            ' the two options can differ solely through the *_min2 arguments.
            hcOK_2 = IsGreaterOrEqual(.hc, hbc_min2)
            bcOK_2 = IsGreaterOrEqual(.bc, hbc_min2)
            EncaseYOK_2 = IsGreaterOrEqual(.cay, encase_min2)
            EncaseZOK_2 = IsGreaterOrEqual(.caz, encase_min2)

            UsyOK_2 = IsGreaterOrEqual(Usy, us_min2)
            UszOK_2 = IsGreaterOrEqual(Usz, us_min2)

            CheckOption2 = hcOK_2 And bcOK_2 And EncaseYOK_2 And EncaseZOK_2 And UsyOK_2 And UszOK_2

            'Résultat global de durée au feu
            FireSatisfied = CheckOption1 Or CheckOption2
            '--------------------------------------------------------------------------------------

            '----------------------
            'Calcul niveau de détail
            '-------------------------
            Dim reqRes As Boolean
            Dim ThickIncrease As Boolean

            ' Both flags compare the same Options value with different members, so at most one of
            ' them is True. Any other design option leaves both False.
            reqRes = (MyFire.Options = Enum_FireDesignOptions.Resistance)
            ThickIncrease = (MyFire.Options = Enum_FireDesignOptions.Thickness_Dimensions_Load)


            ' At level None nothing is written to either output, but FireSatisfied has already
            ' been set.
            If NiveauNDC <> Enum_NiveauDetailNDC.None Then 'Au minimum, on imprime le tableau récapitulatif des résultats
                ' At the Perso level the synthesis title depends on lFIRE_Synthesis. That flag
                ' gates only this title, not the verdict and criteria lines written below.
                If Not NiveauNDC = Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Synthesis Then
                    ' The title is written when the check passes, in required-resistance mode, or
                    ' in thickness mode at period 30. These are the same cases in which the
                    ' failing branch below writes its details.
                    If FireSatisfied Or reqRes Or (ThickIncrease And period = 30) Then
                        AddTitre(2, Bloc.Item("SYNTHESIS"))
                        LinesA3CR.Add("FLS VERIFICATIONS")
                    End If
                End If

                ' A passing check writes a verdict plus a criteria listing. The listing's layout
                ' depends on reqRes and on whether period lies strictly between 30 and 240.
                If FireSatisfied Then

                    ' In required-resistance mode the verdict names no R class, and the criteria
                    ' follow directly without threshold header lines.
                    If reqRes Then

                        ' Periods of 30 or less, or 240 or more (for example 30 or 240, but not
                        ' 60), are reported as identical options, and only the option-1 thresholds
                        ' are listed.
                        If Not (period > 30 And period < 240) Then

                            AddLigneNDC("\TW2\G" & Bloc.Item("FIRECLASSOK") & "\g")
                            LinesA3CR.Add("  REQUIRED FIRE RESISTANCE CLASS IS VERIFIED")
                            AddLigneNDC("\TW2\G" & Bloc.Item("IDENTICALOPTIONS") & "\g")
                            LinesA3CR.Add("  OPTIONS 1 AND 2 ARE IDENTICAL")

                            ' Each criterion line combines a label from Bloc, a formatted symbol,
                            ' and CritMinFireInNDC. That call receives the section value, its
                            ' format, the minimum, its format, the factor 1000 and the " mm"
                            ' suffix, so inputs in metres appear in millimetres.
                            AddLigneNDC(TABW2 & Bloc.Item("DEPTH") & "\T60\Ih\i\-c\=\T68" & CritMinFireInNDC(.hc, "0.0", hbc_min1, "0.0", 1000, " mm"))
                            AddLigneNDC(TABW2 & Bloc.Item("WIDTH") & "\T60\Ib\i\-c\=\T68" & CritMinFireInNDC(.bc, "0.0", hbc_min1, "0.0", 1000, " mm"))

                            AddLigneNDC(TABW2 & Bloc.Item("ENCASEY") & "\T60\Ic\i\-y\=\T68" & CritMinFireInNDC(.cay, "0.0", encase_min1, "0.0", 1000, " mm"))
                            AddLigneNDC(TABW2 & Bloc.Item("ENCASEZ") & "\T60\Ic\i\-z\=\T68" & CritMinFireInNDC(.caz, "0.0", encase_min1, "0.0", 1000, " mm"))

                            AddLigneNDC(TABW2 & Bloc.Item("AXISY") & "\T60\Iu\i\-sy\=\T68" & CritMinFireInNDC(Usy, "0.0", us_min1, "0.0", 1000, " mm"))
                            AddLigneNDC(TABW2 & Bloc.Item("AXISZ") & "\T60\Iu\i\-sz\=\T68" & CritMinFireInNDC(Usz, "0.0", us_min1, "0.0", 1000, " mm"))

                        ElseIf CheckOption1 And CheckOption2 Then

                            ' Both options pass, so the note gets one full six-criterion table for
                            ' option A (the *_min1 thresholds) and one for option B (the *_min2
                            ' thresholds).
                            AddLigneNDC(TABW2 & Bloc.Item("FIRECLASSOK") & "\G " & Bloc.Item("OPTIONSABOK") & "\g")
                            LinesA3CR.Add("  REQUIRED FIRE RESISTANCE CLASS IS VERIFIED")
                            LinesA3CR.Add("  ACCORDING TO BOTH OPTIONS")

                            AddTitre(3, Bloc.Item("OPTIONA"))

                            AddLigneNDC(TABW2 & Bloc.Item("DEPTH") & "\T60\Ih\i\-c\=\T68" & CritMinFireInNDC(.hc, "0.0", hbc_min1, "0.0", 1000, " mm"))
                            AddLigneNDC(TABW2 & Bloc.Item("WIDTH") & "\T60\Ib\i\-c\=\T68" & CritMinFireInNDC(.bc, "0.0", hbc_min1, "0.0", 1000, " mm"))

                            AddLigneNDC(TABW2 & Bloc.Item("ENCASEY") & "\T60\Ic\i\-y\=\T68" & CritMinFireInNDC(.cay, "0.0", encase_min1, "0.0", 1000, " mm"))
                            AddLigneNDC(TABW2 & Bloc.Item("ENCASEZ") & "\T60\Ic\i\-z\=\T68" & CritMinFireInNDC(.caz, "0.0", encase_min1, "0.0", 1000, " mm"))

                            AddLigneNDC(TABW2 & Bloc.Item("AXISY") & "\T60\Iu\i\-sy\=\T68" & CritMinFireInNDC(Usy, "0.0", us_min1, "0.0", 1000, " mm"))
                            AddLigneNDC(TABW2 & Bloc.Item("AXISZ") & "\T60\Iu\i\-sz\=\T68" & CritMinFireInNDC(Usz, "0.0", us_min1, "0.0", 1000, " mm"))

                            AddTitre(3, Bloc.Item("OPTIONB"))

                            AddLigneNDC(TABW2 & Bloc.Item("DEPTH") & "\T60\Ih\i\-c\=\T68" & CritMinFireInNDC(.hc, "0.0", hbc_min2, "0.0", 1000, " mm"))
                            AddLigneNDC(TABW2 & Bloc.Item("WIDTH") & "\T60\Ib\i\-c\=\T68" & CritMinFireInNDC(.bc, "0.0", hbc_min2, "0.0", 1000, " mm"))

                            AddLigneNDC(TABW2 & Bloc.Item("ENCASEY") & "\T60\Ic\i\-y\=\T68" & CritMinFireInNDC(.cay, "0.0", encase_min2, "0.0", 1000, " mm"))
                            AddLigneNDC(TABW2 & Bloc.Item("ENCASEZ") & "\T60\Ic\i\-z\=\T68" & CritMinFireInNDC(.caz, "0.0", encase_min2, "0.0", 1000, " mm"))

                            AddLigneNDC(TABW2 & Bloc.Item("AXISY") & "\T60\Iu\i\-sy\=\T68" & CritMinFireInNDC(Usy, "0.0", us_min2, "0.0", 1000, " mm"))
                            AddLigneNDC(TABW2 & Bloc.Item("AXISZ") & "\T60\Iu\i\-sz\=\T68" & CritMinFireInNDC(Usz, "0.0", us_min2, "0.0", 1000, " mm"))

                        ElseIf Not CheckOption2 Then 'Option 1 only is verified

                            ' Reached when FireSatisfied is True, the options are not identical,
                            ' and option 2 failed. Only the option-1 table is written, because the
                            ' passing option is the one shown.
                            AddLigneNDC(TABW2 & Bloc.Item("FIRECLASSOK") & "\G " & Bloc.Item("OPTIONAOK") & "\g")
                            LinesA3CR.Add("  REQUIRED FIRE RESISTANCE CLASS IS VERIFIED")
                            LinesA3CR.Add("  ACCORDING TO OPTION 1")

                            AddLigneNDC(TABW2 & Bloc.Item("DEPTH") & "\T60\Ih\i\-c\=\T68" & CritMinFireInNDC(.hc, "0.0", hbc_min1, "0.0", 1000, " mm"))
                            AddLigneNDC(TABW2 & Bloc.Item("WIDTH") & "\T60\Ib\i\-c\=\T68" & CritMinFireInNDC(.bc, "0.0", hbc_min1, "0.0", 1000, " mm"))

                            AddLigneNDC(TABW2 & Bloc.Item("ENCASEY") & "\T60\Ic\i\-y\=\T68" & CritMinFireInNDC(.cay, "0.0", encase_min1, "0.0", 1000, " mm"))
                            AddLigneNDC(TABW2 & Bloc.Item("ENCASEZ") & "\T60\Ic\i\-z\=\T68" & CritMinFireInNDC(.caz, "0.0", encase_min1, "0.0", 1000, " mm"))

                            AddLigneNDC(TABW2 & Bloc.Item("AXISY") & "\T60\Iu\i\-sy\=\T68" & CritMinFireInNDC(Usy, "0.0", us_min1, "0.0", 1000, " mm"))
                            AddLigneNDC(TABW2 & Bloc.Item("AXISZ") & "\T60\Iu\i\-sz\=\T68" & CritMinFireInNDC(Usz, "0.0", us_min1, "0.0", 1000, " mm"))

                        ElseIf Not CheckOption1 Then 'Option 2 only is verified

                            ' By this point FireSatisfied guarantees that option 2 passed. This
                            ' branch is the remaining case of option 1 failing, and only the
                            ' option-2 table is written.
                            AddLigneNDC(TABW2 & Bloc.Item("FIRECLASSOK") & "\G " & Bloc.Item("OPTIONBOK") & "\g")
                            LinesA3CR.Add("  REQUIRED FIRE RESISTANCE CLASS IS VERIFIED")
                            LinesA3CR.Add("  ACCORDING TO OPTION 2")

                            AddLigneNDC(TABW2 & Bloc.Item("DEPTH") & "\T60\Ih\i\-c\=\T68" & CritMinFireInNDC(.hc, "0.0", hbc_min2, "0.0", 1000, " mm"))
                            AddLigneNDC(TABW2 & Bloc.Item("WIDTH") & "\T60\Ib\i\-c\=\T68" & CritMinFireInNDC(.bc, "0.0", hbc_min2, "0.0", 1000, " mm"))

                            AddLigneNDC(TABW2 & Bloc.Item("ENCASEY") & "\T60\Ic\i\-y\=\T68" & CritMinFireInNDC(.cay, "0.0", encase_min2, "0.0", 1000, " mm"))
                            AddLigneNDC(TABW2 & Bloc.Item("ENCASEZ") & "\T60\Ic\i\-z\=\T68" & CritMinFireInNDC(.caz, "0.0", encase_min2, "0.0", 1000, " mm"))

                            AddLigneNDC(TABW2 & Bloc.Item("AXISY") & "\T60\Iu\i\-sy\=\T68" & CritMinFireInNDC(Usy, "0.0", us_min2, "0.0", 1000, " mm"))
                            AddLigneNDC(TABW2 & Bloc.Item("AXISZ") & "\T60\Iu\i\-sz\=\T68" & CritMinFireInNDC(Usz, "0.0", us_min2, "0.0", 1000, " mm"))

                        End If

                    Else    'Résultats de durée de feu

                        ' Used for every mode other than required resistance, including thickness
                        ' mode. The verdict states the checked class built from period, so period
                        ' 90 yields "R90" in both outputs.
                        If Not (period > 30 And period < 240) Then

                            AddLigneNDC(TABW2 & Bloc.Item("FIRERESISTANCE") & "\G R" & period & "\g " & Bloc.Item("ISVERIFIEDM"))
                            LinesA3CR.Add("  FIRE RESISTANCE CLASS R" & period & " IS VERIFIED")
                            AddLigneNDC("\TW2\G" & Bloc.Item("IDENTICALOPTIONS") & "\g")
                            LinesA3CR.Add("  OPTIONS 1 AND 2 ARE IDENTICAL")

                        ElseIf CheckOption1 And CheckOption2 Then

                            ' Same verdict as the identical-options case, extended with the label
                            ' naming which option or options passed. Unlike required-resistance
                            ' mode, the criteria are written once further below rather than per
                            ' branch.
                            AddLigneNDC(TABW2 & Bloc.Item("FIRERESISTANCE") & "\G R" & period & "\g " & Bloc.Item("ISVERIFIEDM") & "\G " & Bloc.Item("OPTIONSABOK") & "\g")
                            LinesA3CR.Add("  FIRE RESISTANCE CLASS R" & period & " IS VERIFIED")
                            LinesA3CR.Add("  ACCORDING TO BOTH OPTIONS")

                        ElseIf Not CheckOption2 Then    'Option 1 only is verified

                            AddLigneNDC(TABW2 & Bloc.Item("FIRERESISTANCE") & "\G R" & period & "\g " & Bloc.Item("ISVERIFIEDM") & "\G " & Bloc.Item("OPTIONAOK") & "\g")
                            LinesA3CR.Add("  FIRE RESISTANCE CLASS R" & period & " IS VERIFIED")
                            LinesA3CR.Add("  ACCORDING TO OPTION 1")

                        ElseIf Not CheckOption1 Then    'Option 2 only is verified

                            AddLigneNDC(TABW2 & Bloc.Item("FIRERESISTANCE") & "\G R" & period & "\g " & Bloc.Item("ISVERIFIEDM") & "\G " & Bloc.Item("OPTIONBOK") & "\g")
                            LinesA3CR.Add("  FIRE RESISTANCE CLASS R" & period & " IS VERIFIED")
                            LinesA3CR.Add("  ACCORDING TO OPTION 2")
                        End If

                        ' The option A title only makes sense when a second option B block
                        ' follows, which happens only for periods strictly between 30 and 240.
                        If (period > 30 And period < 240) Then
                            AddTitre(3, Bloc.Item("OPTIONA"))
                        End If

                        ' Each criterion group opens with its threshold, printed as a rounded
                        ' millimetre integer (0.3 becomes 300 mm), followed by the section's
                        ' actual values.
                        AddLigneNDC(TABW2 & Bloc.Item("MINIHCBC") & "\T60\Ih\i\-c\= " & Bloc.Item("AND") & "\I b\i\-c\=\T68>= " & Format(hbc_min1 * 1000, "0") & " mm")

                        AddLigneNDC(TABW2 & Bloc.Item("DEPTH") & "\T60\Ih\i\-c\=\T68" & CritMinFireInNDC(.hc, "0.0", hbc_min1, "0.0", 1000, " mm"))
                        AddLigneNDC(TABW2 & Bloc.Item("WIDTH") & "\T60\Ib\i\-c\=\T68" & CritMinFireInNDC(.bc, "0.0", hbc_min1, "0.0", 1000, " mm"))

                        ' Blank lines separate the size, encasement and axis-distance groups.
                        SauteLigne()

                        AddLigneNDC(TABW2 & Bloc.Item("MINIENCASE") & "\T60\Ic\i\=\T68>= " & Format(encase_min1 * 1000, "0") & " mm")

                        AddLigneNDC(TABW2 & Bloc.Item("ENCASEY") & "\T60\Ic\i\-y\=\T68" & CritMinFireInNDC(.cay, "0.0", encase_min1, "0.0", 1000, " mm"))
                        AddLigneNDC(TABW2 & Bloc.Item("ENCASEZ") & "\T60\Ic\i\-z\=\T68" & CritMinFireInNDC(.caz, "0.0", encase_min1, "0.0", 1000, " mm"))

                        SauteLigne()
                        AddLigneNDC(TABW2 & Bloc.Item("MINIUS") & "\T60\Iu\i\-s\=\T68>= " & Format(us_min1 * 1000, "0") & " mm")

                        AddLigneNDC(TABW2 & Bloc.Item("AXISY") & "\T60\Iu\i\-sy\=\T68" & CritMinFireInNDC(Usy, "0.0", us_min1, "0.0", 1000, " mm"))
                        AddLigneNDC(TABW2 & Bloc.Item("AXISZ") & "\T60\Iu\i\-sz\=\T68" & CritMinFireInNDC(Usz, "0.0", us_min1, "0.0", 1000, " mm"))

                        ' Option B is listed in full even if it failed, because in this mode the
                        ' note shows every criterion for both options. With identical options only
                        ' the option-1 groups above appear.
                        If (period > 30 And period < 240) Then
                            AddTitre(3, Bloc.Item("OPTIONB"))

                            AddLigneNDC(TABW2 & Bloc.Item("MINIHCBC") & "\T60\Ih\i\-c\= " & Bloc.Item("AND") & "\I b\i\-c\=\T68>= " & Format(hbc_min2 * 1000, "0") & " mm")

                            AddLigneNDC(TABW2 & Bloc.Item("DEPTH") & "\T60\Ih\i\-c\=\T68" & CritMinFireInNDC(.hc, "0.0", hbc_min2, "0.0", 1000, " mm"))
                            AddLigneNDC(TABW2 & Bloc.Item("WIDTH") & "\T60\Ib\i\-c\=\T68" & CritMinFireInNDC(.bc, "0.0", hbc_min2, "0.0", 1000, " mm"))

                            SauteLigne()
                            AddLigneNDC(TABW2 & Bloc.Item("MINIENCASE") & "\T60\Ic\i\=\T68>= " & Format(encase_min2 * 1000, "0") & " mm")

                            AddLigneNDC(TABW2 & Bloc.Item("ENCASEY") & "\T60\Ic\i\-y\=\T68" & CritMinFireInNDC(.cay, "0.0", encase_min2, "0.0", 1000, " mm"))
                            AddLigneNDC(TABW2 & Bloc.Item("ENCASEZ") & "\T60\Ic\i\-z\=\T68" & CritMinFireInNDC(.caz, "0.0", encase_min2, "0.0", 1000, " mm"))

                            SauteLigne()
                            AddLigneNDC(TABW2 & Bloc.Item("MINIUS") & "\T60\Iu\i\-s\=\T68>= " & Format(us_min2 * 1000, "0") & " mm")

                            AddLigneNDC(TABW2 & Bloc.Item("AXISY") & "\T60\Iu\i\-sy\=\T68" & CritMinFireInNDC(Usy, "0.0", us_min2, "0.0", 1000, " mm"))
                            AddLigneNDC(TABW2 & Bloc.Item("AXISZ") & "\T60\Iu\i\-sz\=\T68" & CritMinFireInNDC(Usz, "0.0", us_min2, "0.0", 1000, " mm"))
                        End If

                    End If

                Else 'Not FireSatisfied

                    ' Both options failed here, because FireSatisfied is CheckOption1 Or
                    ' CheckOption2.
                    If reqRes Then

                        ' Inside the two-option period range, the verdict adds the label saying
                        ' neither option passes. Otherwise it is the single highlighted line.
                        If (period > 30 And period < 240) Then
                            AddLigneNDC(TABW2 & Bloc.Item("FIREREQUIRED") & " " & Bloc.Item("ISNOVERIFIEDM") & "\G " & Bloc.Item("OPTIONSABNOTOK") & "\g")
                        Else
                            AddLigneNDC("\TW2\G" & Bloc.Item("FIREREQUIRED") & " " & Bloc.Item("ISNOTVERIFIEDM") & "\g")
                        End If

                        LinesA3CR.Add("  REQUIRED FIRE RESISTANCE CLASS IS NOT VERIFIED")

                    ElseIf period = 30 Then
                        ' Outside required-resistance mode a failure produces a verdict only at
                        ' period 30. At other periods, for example thickness mode at 60, neither
                        ' output receives any failure text.
                        AddLigneNDC("\TW2\G" & Bloc.Item("NOFIRECLASS") & " " & Bloc.Item("ISNOVERIFIEDM") & "\g")
                        LinesA3CR.Add("  NO FIRE RESISTANCE CLASS IS NOT VERIFIED")
                    End If


                    ' The failing criteria are detailed under the same condition that printed the
                    ' synthesis title, so a titled block always has content.
                    If reqRes Or (ThickIncrease And period = 30) Then

                        ' Both options failed, so this test is always True here. It stays paired
                        ' with the CheckOption2 test below.
                        If Not CheckOption1 Then

                            ' With two distinct options the failing list is headed option A.
                            ' Otherwise a single "identical options" line stands for both.
                            If (period > 30 And period < 240) Then
                                AddTitre(3, Bloc.Item("OPTIONA"))
                                LinesA3CR.Add("  ACCORDING TO OPTION 1")
                            Else
                                AddLigneNDC("\TW2\G" & Bloc.Item("IDENTICALOPTIONS") & "\g")
                                LinesA3CR.Add("  OPTIONS 1 AND 2 ARE IDENTICAL")
                            End If

                            ' Only failed criteria are printed. With hc = 0.25 and hbc_min1 = 0.30
                            ' the depth line shows 250 mm against 300 mm, while a passing width is
                            ' left out.
                            If Not hcOK_1 Then
                                AddLigneNDC(TABW2 & Bloc.Item("DEPTH") & "\T60\Ih\i\-c\=\T68" & CritMinFireInNDC(.hc, "0.0", hbc_min1, "0.0", 1000, " mm"))
                            End If
                            If Not bcOK_1 Then
                                AddLigneNDC(TABW2 & Bloc.Item("WIDTH") & "\T60\Ib\i\-c\=\T68" & CritMinFireInNDC(.bc, "0.0", hbc_min1, "0.0", 1000, " mm"))
                            End If
                            If Not EncaseYOK_1 Then
                                AddLigneNDC(TABW2 & Bloc.Item("ENCASEY") & "\T60\Ic\i\-y\=\T68" & CritMinFireInNDC(.cay, "0.0", encase_min1, "0.0", 1000, " mm"))
                            End If
                            If Not EncaseZOK_1 Then
                                AddLigneNDC(TABW2 & Bloc.Item("ENCASEZ") & "\T60\Ic\i\-z\=\T68" & CritMinFireInNDC(.caz, "0.0", encase_min1, "0.0", 1000, " mm"))
                            End If
                            If Not UsyOK_1 Then
                                AddLigneNDC(TABW2 & Bloc.Item("AXISY") & "\T60\Iu\i\-sy\=\T68" & CritMinFireInNDC(Usy, "0.0", us_min1, "0.0", 1000, " mm"))
                            End If
                            If Not UszOK_1 Then
                                AddLigneNDC(TABW2 & Bloc.Item("AXISZ") & "\T60\Iu\i\-sz\=\T68" & CritMinFireInNDC(Usz, "0.0", us_min1, "0.0", 1000, " mm"))
                            End If

                        End If


                        ' Option 2 failures are listed only when the options differ. At other
                        ' periods the option-1 list above already covers both.
                        If (period > 30 And period < 240) Then

                            ' Always True at this point. The criteria below use the *_min2
                            ' thresholds and the same Usy and Usz values as option 1.
                            If Not CheckOption2 Then
                                AddTitre(3, Bloc.Item("OPTIONB"))
                                LinesA3CR.Add("  ACCORDING TO OPTION 2")
                                If Not hcOK_2 Then
                                    AddLigneNDC(TABW2 & Bloc.Item("DEPTH") & "\T60\Ih\i\-c\=\T68" & CritMinFireInNDC(.hc, "0.0", hbc_min2, "0.0", 1000, " mm"))
                                End If
                                If Not bcOK_2 Then
                                    AddLigneNDC(TABW2 & Bloc.Item("WIDTH") & "\T60\Ib\i\-c\=\T68" & CritMinFireInNDC(.bc, "0.0", hbc_min2, "0.0", 1000, " mm"))
                                End If
                                If Not EncaseYOK_2 Then
                                    AddLigneNDC(TABW2 & Bloc.Item("ENCASEY") & "\T60\Ic\i\-y\=\T68" & CritMinFireInNDC(.cay, "0.0", encase_min2, "0.0", 1000, " mm"))
                                End If
                                If Not EncaseZOK_2 Then
                                    AddLigneNDC(TABW2 & Bloc.Item("ENCASEZ") & "\T60\Ic\i\-z\=\T68" & CritMinFireInNDC(.caz, "0.0", encase_min2, "0.0", 1000, " mm"))
                                End If
                                If Not UsyOK_2 Then
                                    AddLigneNDC(TABW2 & Bloc.Item("AXISY") & "\T60\Iu\i\-sy\=\T68" & CritMinFireInNDC(Usy, "0.0", us_min2, "0.0", 1000, " mm"))
                                End If
                                If Not UszOK_2 Then
                                    AddLigneNDC(TABW2 & Bloc.Item("AXISZ") & "\T60\Iu\i\-sz\=\T68" & CritMinFireInNDC(Usz, "0.0", us_min2, "0.0", 1000, " mm"))
                                End If
                            End If
                        End If

                    End If

                End If

            End If
        End With

    End Sub

#End Region


End Module
