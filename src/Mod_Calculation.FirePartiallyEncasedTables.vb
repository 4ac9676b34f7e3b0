Imports System.Math

Partial Module Mod_Calculation

#Region "Variables privées"

#End Region

    ''' <summary>
    ''' Vérification FLS
    ''' </summary>
    Public Sub FLSpartencaseTabChecking(ByVal I As Integer,
                                        ByVal MyMember As cls_Member,
                                        ByVal MyFire As cls_Fire,
                                        ByVal period As Integer,
                                        ByVal strcomb As String,
                                        ByVal i_comb1 As Integer,
                                        ByRef Tab_min(,) As Double,
                                        ByVal j_comb As Integer,
                                        ByRef CombFireSatisfied As Boolean,
                                        ByVal NiveauNDC As Enum_NiveauDetailNDC,
                                        ByVal loutOfRange As Boolean,
                                        ByRef Firesatisfied As Boolean,
                                        ByVal i_period As Integer,
                                        ByRef ind_Tab As Integer,
                                        ByRef GammaR_Tab As Double,
                                        ByRef lambdalim As Boolean)

        Dim Comp_section As cls_CompositeSection = MyMember.CompositeSection
        Dim Section As cls_Section = Comp_section.Section

        Dim Loadcase As cls_LoadCase
        Dim Nbre_ELF As Integer

        Dim Facto As Object

        Dim a As Double

        Dim buckbase_Fire As Double

        Dim Is_Axisy_Sat As Boolean
        Dim Is_Axisz_Sat As Boolean
        Dim Is_width_Sat As Boolean
        Dim Is_height_Sat As Boolean
        Dim Is_perc_Sat As Boolean

        Dim Category As Integer

        Dim tot2 As Double
        Dim j_cr As Integer

        ' Exactly one of the two flags is True: lFOR_bool in Resistance mode, lTAB_bool in every
        ' other mode. Most output below branches on them.
        Dim lFOR_bool = (MyFire.Options = Enum_FireDesignOptions.Resistance)
        Dim lTAB_bool = Not (MyFire.Options = Enum_FireDesignOptions.Resistance)

        ' In tabulated mode the label texts carry a suffix with the period, built from the FOR
        ' label followed by " R" and the period, so every line names the period being tried.
        Dim lFor_TxT As String
        lFor_TxT = ""
        If lTAB_bool Then
            lFor_TxT = " " & Bloc.Item("FOR") & " R" & period
        End If

        ' A simply supported member uses the member's fire buckling coefficient. Any other support
        ' type takes twice the length, so a 3.0 m member gets 6.0 m.
        If MyMember.TypeOfSupport = Enum_TypeOfSupport.SimplySupported Then
            buckbase_Fire = MyMember.Length * MyFire.BucklingLengthCoef
        Else
            buckbase_Fire = MyMember.Length * 2
        End If

        Dim AxialForce As Double

        Loadcase = Nothing
        Nbre_ELF = 0

        ' Only a ticked combination that has forces is processed. Otherwise the sub does nothing,
        ' and every ByRef output keeps the value the caller passed in.
        If MyMember.CombinaisonsELF(I).IsChecked AndAlso Not MyMember.CombinaisonsELF(I).CheckIfNoForces Then
            CombFireSatisfied = True

            Loadcase = MyMember.CombinaisonsELF(I).LoadCase
            Nbre_ELF += 1

            ' CombFireSatisfied was set to True just above, so in tabulated mode the inner test
            ' always passes. The combination title then depends only on the detail level and, for
            ' the Perso level, on the member's detail flag and the combination's selection.
            If NiveauNDC = Enum_NiveauDetailNDC.Intermediaire OrElse
               NiveauNDC = Enum_NiveauDetailNDC.Detaillee OrElse
                   (NiveauNDC = Enum_NiveauDetailNDC.Perso AndAlso MyMember.NDCperso.lFIRE_Details AndAlso MyMember.CombinaisonsELF(I).IsSelected) Then
                If lFOR_bool OrElse
                   (lTAB_bool AndAlso (CombFireSatisfied OrElse
                    period = 120)) OrElse
                loutOfRange Then
                    AddTitre(3, Bloc("COMBINATION").ToUpper & ": " & strcomb)
                End If
            End If

            AxialForce = Loadcase.AxialForce

            Dim load(10) As Double
            Dim index(10) As Integer

            Dim Ltot(10) As Double
            Dim Dirbar(10) As Short

            Dim tot As Double

            Dim dtrans As Double
            Dim dlong As Double

            Dim Csy As Double
            Dim ef As Double

            Dim incT As Double

            If NiveauNDC <> Enum_NiveauDetailNDC.None Then
                ' The "tabulated" heading is written only for out-of-range calls at a detail level
                ' other than Synthese. A blank line precedes it when i_comb1 is greater than I.
                If loutOfRange AndAlso Not NiveauNDC = Enum_NiveauDetailNDC.Synthese Then
                    If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse (MyMember.NDCperso.lFIRE_Details AndAlso MyMember.CombinaisonsELF(I).IsSelected) Then

                        If i_comb1 > I Then
                            SauteLigne()
                        End If
                        AddLigneNDC(TABW2 & "\G\U" & Bloc.Item("TABULATED") & "\u\g")
                        SauteLigne()
                    End If
                End If
            End If

            ' The load-level routine that follows receives twice buckbase_Fire and fills load,
            ' index and Ltot for up to 11 entries. It also sets lambdalim, which tells whether the
            ' slenderness is within the limit.
            tot = 0

            ''Get the load level
            FireLoadLevel_CompositeSection(MyMember, Loadcase, I, 2.0 * buckbase_Fire,
                                           load, index, Ltot, lambdalim)

            ' If the slenderness limit is not met, the combination fails at once. No Tab_min row
            ' is written and no later output is produced for it.
            If Not lambdalim Then
                CombFireSatisfied = False
                Exit Sub
            End If

            ' The load level is the largest of the 11 load entries. Because tot starts at 0, a set
            ' of entries that are all negative gives a level of 0.
            For l As Integer = 0 To 10
                tot = Max(tot, load(l))
            Next

            Tab_min(I, 0) = tot

            Tab_min(I, 3) = period

            Tab_min(I, 4) = 0.5

            ''*Check the reinforcement*
            dlong = LongDiameters(Comp_section.ind_dLongBars)
            dtrans = TransDiameters(Comp_section.ind_dTransBars)
            ' Axis distances are measured to the centre of the longitudinal bar: cover, plus the
            ' stirrup diameter, plus half the bar diameter. For example, cover 0.030, stirrup
            ' 0.008 and bar 0.020 give 0.030 + 0.008 + 0.010 = 0.048, which prints as 48 mm.
            Csy = Comp_section.csy + dtrans + 0.5 * dlong
            ef = Comp_section.ef + dtrans + 0.5 * dlong

            CombFireSatisfied = Is_height_Sat AndAlso Is_width_Sat AndAlso Is_Axisy_Sat AndAlso Is_Axisz_Sat AndAlso Is_perc_Sat

            ''***************************************************
            ''TAB

            Dim critSyStrp As Double

            ' The allowed load level falls as the period grows: 0.66 below 90, 0.47 at exactly 90,
            ' and 0.28 above 90.
            If period < 90 Then
                incT = 0.66
            ElseIf period = 90 Then
                incT = 0.47
            Else
                incT = 0.28
            End If

            Tab_min(I, 1) = incT

            ' The category uses the same three bounds. A level above 0.66 leaves Category at 0.
            ' For example, 0.50 gives category 3 and 0.20 gives category 1.
            If tot <= 0.28 Then
                Category = 1
            ElseIf tot <= 0.47 Then
                Category = 2
            ElseIf tot <= 0.66 Then
                Category = 3
            End If

            Tab_min(I, 2) = Category

            ' This first builds the failure test and then negates it. The load level fails when
            ' the category is 0, when period 90 meets category 3, when period 120 meets category 2
            ' or 3, or when the level exceeds the period's limit. For example, period 90 with a
            ' level of 0.40 gives category 2 and 0.40 <= 0.47, so the level is accepted.
            Dim IsTabLoadLevelOk As Boolean = ((Category = 0) Or
                                               ((period = 90) AndAlso (Category = 3)) OrElse
                                               ((period = 120) AndAlso (Category > 1)) Or
                                               (tot > incT))
            IsTabLoadLevelOk = Not IsTabLoadLevelOk

            If Not IsTabLoadLevelOk Then
                If Not NiveauNDC = Enum_NiveauDetailNDC.None _
                    And Not NiveauNDC = Enum_NiveauDetailNDC.Synthese Then
                    If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse (MyMember.NDCperso.lFIRE_Details AndAlso MyMember.CombinaisonsELF(I).IsSelected) Then
                        If lFOR_bool Then : SauteLigne() : End If
                        AddLigneNDC(TABW2 & "\G" & Bloc.Item("NOLOADLEVEL") & lFor_TxT & "\g")

                        ' When the level fails, the limit and the actual level are both printed,
                        ' so the reader sees which one was exceeded.
                        AddLigneNDC(TABW2 & Bloc.Item("MAXILOADLEVEL") & "\T60\I\Sh\s\i\-fi,t\=\T68<= " & Format(incT, "0.00"))
                        AddLigneNDC(TABW2 & Bloc.Item("LOADLEVEL") & "\T60\I\Sh\s\i\-fi,t\=\T68" & CritMaxFireInNDC(tot, "0.000", incT, "0.00", 1, ""))
                        If lTAB_bool Then : SauteLigne() : End If
                    End If
                End If

                ' In a failed case, Firesatisfied is cleared only in Resistance mode or at period
                ' 30. At other tabulated periods it keeps its value.
                CombFireSatisfied = False

                If lFOR_bool OrElse CombFireSatisfied OrElse period = 30 Then
                    Firesatisfied = Firesatisfied AndAlso CombFireSatisfied
                End If


            Else

                If tot <= incT Then

                    'Minimum dimensions
                    Facto = Dim_min_part(period, 1, Category)
                    ' Dim_min_part is read at the same period and category for three columns.
                    ' Column 1 gives the minimum height and width, column 2 the minimum axis
                    ' distance and column 3 the minimum reinforcement ratio.
                    critSyStrp = Dim_min_part(period, 2, Category)
                    a = Dim_min_part(period, 3, Category)

                    ' Both the height and the width are compared with the single minimum dimension
                    ' from column 1.
                    Is_height_Sat = IsGreaterOrEqual(Section.Ht, Facto)
                    Is_width_Sat = IsGreaterOrEqual(Section.Bf, Facto)

                    Is_Axisy_Sat = IsGreaterOrEqual(Csy, critSyStrp)
                    Is_Axisz_Sat = IsGreaterOrEqual(ef, critSyStrp)

                    Is_perc_Sat = IsGreaterOrEqual(Comp_section.As_Ac, a)

                    ' The combination passes only if all five checks hold: height, width, both
                    ' axis distances and the reinforcement ratio.
                    CombFireSatisfied = Is_height_Sat AndAlso Is_width_Sat AndAlso Is_Axisy_Sat AndAlso Is_Axisz_Sat AndAlso Is_perc_Sat

                    '03/07/2019
                    Tab_min(I, 5) = Facto
                    Tab_min(I, 6) = critSyStrp
                    Tab_min(I, 7) = a

                    lFOR_bool = (MyFire.Options = Enum_FireDesignOptions.Resistance)
                    lTAB_bool = Not (MyFire.Options = Enum_FireDesignOptions.Resistance)

                    If Not NiveauNDC = Enum_NiveauDetailNDC.None _
                    AndAlso Not NiveauNDC = Enum_NiveauDetailNDC.Synthese Then
                        If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse (MyMember.NDCperso.lFIRE_Details AndAlso MyMember.CombinaisonsELF(I).IsSelected) Then
                            If lFOR_bool OrElse
                               (lTAB_bool AndAlso
                           (CombFireSatisfied OrElse period = 30)) Then

                                If IsTabLoadLevelOk Then

                                    If lFOR_bool Then
                                        AddLigneNDC(TABW2 & Bloc.Item("LOADLEVEL") & "\T60\I\Sh\s\i\-fi,t\=\T68= " & Format(tot, "0.000"))
                                    Else
                                        AddLigneNDC(TABW2 & Bloc.Item("LOADLEVEL") & lFor_TxT & "\T60\I\Sh\s\i\-fi,t\=\T68= " & Format(tot, "0.000"))
                                    End If
                                End If

                                ' The full table of minimum values is printed in Resistance mode,
                                ' or for the first combination, or when i_period differs from
                                ' period. In other cases a single "same dimensions" line is
                                ' written.
                                If lFOR_bool OrElse I = i_comb1 OrElse i_period <> period Then
                                    AddTitre(3, Bloc.Item("MINISIZE") & lFor_TxT)
                                    ' The minimum web-to-flange thickness ratio is fixed at 0.5,
                                    ' the same value stored in Tab_min column 4.
                                    AddLigneNDC(TABW2 & Bloc.Item("MINITWTF") & "\T60\It\i\-w\=/\It\i\-f\=\T68>= " & Format(0.5, "0.0"))
                                    AddLigneNDC(TABW2 & Bloc.Item("MINIHCBC") & "\T60\Ih\i\= " _
                                                & Bloc.Item("AND") & "\I b\i\=\T68>= " + Format(Facto * 1000, 0.ToString) & " mm")
                                    AddLigneNDC(TABW2 & Bloc.Item("MINIUS") & "\T60\Iu\i\-s\=\T68>= " & Format(critSyStrp * 1000, 0.ToString) & " mm")
                                    AddLigneNDC(TABW2 & Bloc.Item("MINIPERC") & "\T60\IA\i\-s\=/(\IA\i\-c\=+\IA\i\-s\=)\T68>= " & Format(a * 100, 0.ToString) & " %")
                                Else
                                    SauteLigne()
                                    AddLigneNDC(TABW2 & Bloc.Item("SAMEDIMENSIONS"))
                                End If
                                SauteLigne()
                            End If
                        End If
                    End If

                    If lFOR_bool OrElse
                       lTAB_bool AndAlso
                       (CombFireSatisfied OrElse period = 30) Then

                        ' And is used here, so once Firesatisfied is False it stays False for the
                        ' remaining combinations. It is updated only under the same mode and
                        ' period condition used for the detailed output.
                        Firesatisfied = Firesatisfied And CombFireSatisfied

                        If Not NiveauNDC = Enum_NiveauDetailNDC.None _
                            AndAlso Not NiveauNDC = Enum_NiveauDetailNDC.Synthese Then
                            If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse (MyMember.NDCperso.lFIRE_Details AndAlso MyMember.CombinaisonsELF(I).IsSelected) Then
                                If CombFireSatisfied Then
                                    If lFOR_bool Then : AddLigneNDC("\TW2\G" & Bloc.Item("FIRECLASSOK") & "\g")
                                    Else : AddLigneNDC(TABW2 & Bloc.Item("FIRERESISTANCE") & "\G R" & period & "\g " & Bloc.Item("ISVERIFIEDM"))
                                        AddLigneNDC(TABW2 & Bloc.Item("MINITWTF") & "\T60\It\i\-w\= / \It\i\-f\=\T68>= " & Format(0.5, "0.0"))
                                    End If

                                    ' The web-to-flange thickness ratio tw/tf is shown against 0.5
                                    ' with a scale factor of 1. The size and axis-distance lines
                                    ' use 1000 to print in mm, and the ratio line uses 100 to
                                    ' print in %.
                                    AddLigneNDC(TABW2 & Bloc.Item("THICKNESSRATIO") & "\T60\It\i\-w\= / \It\i\-f\=\T68" & CritMinFireInNDC(Section.Tw / Section.Tf, "0.00", 0.5, "0.0", 1, ""))

                                    If lTAB_bool Then
                                        SauteLigne()
                                        AddLigneNDC(TABW2 & Bloc.Item("MINIHCBC") & "\T60\Ih\i\= " & Bloc.Item("AND") & "\I b\i\=\T68>= " + Format(Facto * 1000, 0.ToString) & " mm")
                                    End If
                                    AddLigneNDC(TABW2 & Bloc.Item("DEPTH") & "\T60\Ih\i\=\T68" & CritMinFireInNDC(Section.Ht, "0.0", Facto, "0.0", 1000, " mm"))
                                    AddLigneNDC(TABW2 & Bloc.Item("WIDTH") & "\T60\Ib\i\=\T68" & CritMinFireInNDC(Section.Bf, "0.0", Facto, "0.0", 1000, " mm"))

                                    If lTAB_bool Then
                                        SauteLigne()
                                        AddLigneNDC(TABW2 & Bloc.Item("MINIUS") & "\T60\Iu\i\-s\=\T68>= " & Format(critSyStrp * 1000, 0.ToString) & " mm")
                                    End If
                                    AddLigneNDC(TABW2 & Bloc.Item("AXISY") & "\T60\Iu\i\-sy\=\T68" & CritMinFireInNDC(Csy, "0.0", critSyStrp, "0.0", 1000, " mm"))
                                    AddLigneNDC(TABW2 & Bloc.Item("AXISZ") & "\T60\Iu\i\-sz\=\T68" & CritMinFireInNDC(ef, "0.0", critSyStrp, "0.0", 1000, " mm"))
                                    If lTAB_bool Then
                                        SauteLigne()
                                        AddLigneNDC(TABW2 & Bloc.Item("MINIPERC") & "\T60\IA\i\-s\=/(\IA\i\-c\=+\IA\i\-s\=)\T68>= " & Format(a * 100, 0.ToString) & " %")
                                    End If
                                    AddLigneNDC(TABW2 & Bloc.Item("REBARPERC") & "\T60\IA\i\-s\=/(\IA\i\-c\=+\IA\i\-s\=)\T68" & CritMinFireInNDC(Comp_section.As_Ac, "0.0", a, "0.0", 100, " %"))
                                Else
                                    ' A failing combination prints its header only in Resistance
                                    ' mode or at period 30. Only those cases list each failed
                                    ' criterion below, with its actual value against the required
                                    ' one.
                                    If lFOR_bool Then
                                        AddLigneNDC("\TW2\G" & Bloc.Item("FIREREQUIRED") & " " & Bloc.Item("ISNOTVERIFIEDM") & "\g")
                                    ElseIf period = 30 Then
                                        AddLigneNDC("\TW2\G" & Bloc.Item("NOFIRECLASS") & "\g")
                                    End If
                                    If lFOR_bool OrElse
                                       (lTAB_bool And period = 30) Then
                                        If Not Is_height_Sat Then : AddLigneNDC(TABW2 & Bloc.Item("DEPTH") & lFor_TxT & "\T60\Ih\i\=\T68" & CritMinFireInNDC(Section.Ht, "0.0", Facto, "0.0", 1000, " mm"))
                                        End If
                                        If Not Is_width_Sat Then : AddLigneNDC(TABW2 & Bloc.Item("WIDTH") & lFor_TxT & "\T60\Ib\i\=\T68" & CritMinFireInNDC(Section.Bf, "0.0", Facto, "0.0", 1000, " mm"))
                                        End If
                                        If Not Is_Axisy_Sat Then : AddLigneNDC(TABW2 & Bloc.Item("AXISY") & lFor_TxT & "\T60\Iu\i\-sy\=\T68" & CritMinFireInNDC(Csy, "0.0", critSyStrp, "0.0", 1000, " mm"))
                                        End If
                                        If Not Is_Axisz_Sat Then : AddLigneNDC(TABW2 & Bloc.Item("AXISZ") & lFor_TxT & "\T60\Iu\i\-sz\=\T68" & CritMinFireInNDC(ef, "0.0", critSyStrp, "0.0", 1000, " mm"))
                                        End If
                                        If Not Is_perc_Sat Then : AddLigneNDC(TABW2 & Bloc.Item("PERC") & lFor_TxT & "\T60\IA\i\-s\=/(\IA\i\-c\=+\IA\i\-s\=)\T68" & CritMinFireInNDC(Comp_section.As_Ac, "0.0", a, "0.0", 100, " %"))
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                End If
            End If

            ' Once the last combination (I = j_comb) has been processed, the stored rows are
            ' scanned to find the governing combination.
            If I = j_comb Then
                If CombFireSatisfied OrElse lFOR_bool OrElse (lTAB_bool AndAlso period = 30) Then

                    'Check the maximum load level
                    j_cr = 0
                    tot2 = 0

                    ' The scan keeps the active combination with the largest load level in column
                    ' 0. A strict greater-than keeps the first of equal levels. If no level is
                    ' above 0, j_cr stays 0 and tot2 stays 0.
                    For j As Integer = i_comb1 To j_comb
                        If MyMember.CombinaisonsELF(j).IsChecked AndAlso Not MyMember.CombinaisonsELF(j).CheckIfNoForces Then
                            If Tab_min(j, 0) > tot2 Then
                                j_cr = j
                                tot2 = Tab_min(j, 0)
                            End If
                        End If
                    Next

                    ' For out-of-range calls, the governing combination index and its load level
                    ' are returned to the caller instead of being printed.
                    If loutOfRange Then
                        ind_Tab = j_cr
                        GammaR_Tab = tot2
                    End If
                End If
            End If

            If Not NiveauNDC = Enum_NiveauDetailNDC.None Then
                If NiveauNDC <> Enum_NiveauDetailNDC.Perso OrElse MyMember.NDCperso.lFIRE_Synthesis Then

                    ' The synthesis is written once, at the last combination. It appears only for
                    ' calls that are not out of range, and only in Resistance mode, when the
                    ' combination passed, or at period 30.
                    If I = j_comb AndAlso (CombFireSatisfied Or lFOR_bool Or (lTAB_bool And period = 30)) _
                    AndAlso Not loutOfRange Then

                        AddTitre(2, Bloc.Item("SYNTHESIS"))

                        ' LinesA3CR gets plain-text result lines in parallel with the formatted
                        ' lines written to the calculation sheet.
                        LinesA3CR.Add("FLS VERIFICATIONS")

                        ' The synthesis compares the governing combination's load level with the
                        ' limit stored in its own row, column 1, rather than with the current
                        ' incT.
                        AddLigneNDC( _
                        TABW2 & Bloc.Item("LOADLEVEL") & " (" & _
                        Bloc.Item("COMBINATION") & " " & _
                        MyMember.CombinaisonsELF(j_cr).Name & ")" & _
                        "\T60\I\Sh\s\i\-fi,t\=\T68" & _
                        CritMaxFireInNDC(tot2, "0.000", Tab_min(j_cr, 1), "0.00", 1, ""))
                        LinesA3CR.Add("  LOAD LEVEL        = " & GetStringInUnit(tot2, Enum_TypeOfVariable.None, False))

                        ' Size and reinforcement lines are added only when the governing load
                        ' level is within its stored limit.
                        If Tab_min(j_cr, 0) <= Tab_min(j_cr, 1) Then '03/07/2019 - Else wasn't correct

                            AddLigneNDC( _
                                       TABW2 & Bloc.Item("THICKNESSRATIO") & "\T60\It\i\-w\= / \It\i\-f\=\T68" & _
                                       CritMinFireInNDC(Section.Tw / Section.Tf, "0.0", Tab_min(j_cr, 4), "0.0", 1, ""))

                            If Tab_min(j_cr, 4) >= 0.5 Then

                                ' Each minimum is read from the governing row j_cr. Csy, ef and
                                ' the section values are those of the current call.
                                AddLigneNDC(
                                   TABW2 & Bloc.Item("DEPTH") & "\T60\Ih\i\=\T68" & _
                                   CritMinFireInNDC(Section.Ht, "0.0", Tab_min(j_cr, 5), "0.0", 1000, " mm"))
                                AddLigneNDC(
                                   TABW2 & Bloc.Item("WIDTH") & "\T60\Ib\i\=\T68" & _
                                   CritMinFireInNDC(Section.Bf, "0.0", Tab_min(j_cr, 5), "0.0", 1000, " mm"))

                                AddLigneNDC( _
                                   TABW2 & Bloc.Item("AXISY") & "\T60\Iu\i\-sy\=\T68" & _
                                   CritMinFireInNDC(Csy, "0.0", Tab_min(j_cr, 6), "0.0", 1000, " mm"))
                                AddLigneNDC( _
                                   TABW2 & Bloc.Item("AXISZ") & "\T60\Iu\i\-sz\=\T68" & _
                                   CritMinFireInNDC(ef, "0.0", Tab_min(j_cr, 6), "0.0", 1000, " mm"))

                                AddLigneNDC( _
                                   TABW2 & Bloc.Item("REBARPERC") & "\T60\IA\i\-s\=/(\IA\i\-c\=+\IA\i\-s\=)\T68" & _
                                   CritMinFireInNDC(Comp_section.As_Ac, "0.0", Tab_min(j_cr, 7), "0.0", 100, " %"))
                            End If
                        End If
                    End If

                End If
            End If

        End If

    End Sub
End Module
