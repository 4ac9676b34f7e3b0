' Turns pairs of values into report text that says whether a limit check passed, and supplies
' coefficient tables keyed by a fire resistance value of 30, 60, 90 or 120, with 180 and 240 also
' in Dim_min_full. Both check functions follow one pattern: format the checked value, wrap it in
' markup when it breaks the limit, then append the comparison sign, the limit and a verdict text
' taken from Bloc. The table functions use nested Select Case or arrays built afresh on each call,
' so they share no state and need no call order. ConcreteTemp and FacteurReductionBar hand point
' tables to InterpolateTabc, and BcReduction calls MassivetePartEncase.
Partial Module Mod_Calculation
    'DECLARATIONS----------------------------------------------------------------------------------------

    'METHODES---------------------------------------------------------------------------------------------
    Public Function CritMaxFireInNDC(ByVal Value1 As Double, ByVal Format1 As String, _
                                     ByVal Value2 As Double, ByVal Format2 As String, ByVal Unite As String) As String
        ' Value1 is the value being checked and Value2 its upper limit. Unite is appended straight
        ' after each formatted number, with no separator added. When Value1 exceeds the limit, its
        ' text is wrapped in the \G and \g\= markup rather than preceded by a plain "= ". Equality
        ' counts as passing here.
        If Value1 <= Value2 Then
            CritMaxFireInNDC = "= " & Format(Value1, Format1) & Unite
        Else
            CritMaxFireInNDC = "=\G " & Format(Value1, Format1) & Unite & "\g\="
        End If

        ' The second test picks the comparison sign and the verdict, and only Value1 above Value2
        ' gives NOSATISFIED. Example: Value1 120, Value2 150, both formats "0" and Unite " mm"
        ' give "= 120 mm < 150 mm => \I " followed by the SATISFIED text from Bloc and "\i". If
        ' either value is NaN, every comparison is False, so the result gets the markup and falls
        ' to the " > " NOSATISFIED branch.
        If Value1 < Value2 Then
            CritMaxFireInNDC = CritMaxFireInNDC & " < " & Format(Value2, Format2) & Unite & " => \I " & Bloc("SATISFIED") & "\i"
        ElseIf Value1 = Value2 Then
            ' Equality is tested exactly on Doubles, so two values that differ only in digits
            ' hidden by Format still take the < or > branch.
            CritMaxFireInNDC = CritMaxFireInNDC & " = " & Format(Value2, Format2) & Unite & " => \I " & Bloc("SATISFIED") & "\i"
        Else
            CritMaxFireInNDC = CritMaxFireInNDC & " > " & Format(Value2, Format2) & Unite & " => \I " & Bloc("NOSATISFIED") & "\i"
        End If
    End Function
    Public Function CritMinFireInNDC(ByVal Value1 As Double, ByVal Format1 As String, _
                                     ByVal Value2 As Double, ByVal Format2 As String, ByVal Unite As String) As String
        ' Mirrors CritMaxFireInNDC for a lower limit. Value1 passes when it is at least Value2,
        ' and the markup wraps Value1 only when it falls below the limit.
        If Value1 >= Value2 Then
            CritMinFireInNDC = "= " & Format(Value1, Format1) & Unite
        Else
            CritMinFireInNDC = "=\G " & Format(Value1, Format1) & Unite & "\g\="
        End If

        ' Example: Value1 200, Value2 250, format "0" and Unite " mm" give "=\G 200 mm\g\= < 250
        ' mm => \I " plus the NOSATISFIED text and "\i". A NaN in either argument also ends in the
        ' " < " NOSATISFIED branch, because every comparison is False.
        If Value1 > Value2 Then
            CritMinFireInNDC = CritMinFireInNDC & " > " & Format(Value2, Format2) & Unite & " => \I " & Bloc("SATISFIED") & "\i"
        ElseIf Value1 = Value2 Then
            CritMinFireInNDC = CritMinFireInNDC & " = " & Format(Value2, Format2) & Unite & " => \I " & Bloc("SATISFIED") & "\i"
        Else
            CritMinFireInNDC = CritMinFireInNDC & " < " & Format(Value2, Format2) & Unite & " => \I " & Bloc("NOSATISFIED") & "\i"
        End If
    End Function

    'METHODES sur les millieux epais-----------------------------------------------------------------------------------
    Private Function Dim_min_full(ByVal Resistance As Integer, ByVal I_dim As Integer, ByVal I_option As Integer) As Double
        ' Pure lookup on Resistance (30, 60, 90, 120, 180 or 240), I_dim (1 to 3) and I_option (1
        ' or 2). Any other combination leaves the result at its Double default of 0, and since no
        ' listed entry is 0, a 0 result means the keys matched nothing. Example: Resistance 90,
        ' I_dim 1, I_option 2 returns 0.25. For a fixed I_dim and I_option, entries never fall as
        ' Resistance rises.
        Select Case Resistance
            Case 30
                Select Case I_dim
                    Case 1
                        Select Case I_option
                            Case 1
                                Dim_min_full = 0.15
                            Case 2
                                Dim_min_full = 0.15
                        End Select
                    Case 2
                        Select Case I_option
                            Case 1
                                Dim_min_full = 0.04
                            Case 2
                                Dim_min_full = 0.04
                        End Select
                    Case 3
                        Select Case I_option
                            Case 1
                                Dim_min_full = 0.02
                            Case 2
                                Dim_min_full = 0.02
                        End Select
                End Select
            ' At 30 and 240 both options share the same values. From 60 to 180, option 2 gives a
            ' larger I_dim 1 entry but a smaller I_dim 2 and 3 entry than option 1.
            Case 60
                Select Case I_dim
                    Case 1
                        Select Case I_option
                            Case 1
                                Dim_min_full = 0.18
                            Case 2
                                Dim_min_full = 0.2
                        End Select
                    Case 2
                        Select Case I_option
                            Case 1
                                Dim_min_full = 0.05
                            Case 2
                                Dim_min_full = 0.04
                        End Select
                    Case 3
                        Select Case I_option
                            Case 1
                                Dim_min_full = 0.03
                            Case 2
                                Dim_min_full = 0.02
                        End Select
                End Select
            Case 90
                Select Case I_dim
                    Case 1
                        Select Case I_option
                            Case 1
                                Dim_min_full = 0.22
                            Case 2
                                Dim_min_full = 0.25
                        End Select
                    Case 2
                        Select Case I_option
                            Case 1
                                Dim_min_full = 0.05
                            Case 2
                                Dim_min_full = 0.04
                        End Select
                    Case 3
                        Select Case I_option
                            Case 1
                                Dim_min_full = 0.03
                            Case 2
                                Dim_min_full = 0.02
                        End Select
                End Select
            Case 120
                Select Case I_dim
                    Case 1
                        Select Case I_option
                            Case 1
                                Dim_min_full = 0.3
                            Case 2
                                Dim_min_full = 0.35
                        End Select
                    Case 2
                        Select Case I_option
                            Case 1
                                Dim_min_full = 0.075
                            Case 2
                                Dim_min_full = 0.05
                        End Select
                    Case 3
                        Select Case I_option
                            Case 1
                                Dim_min_full = 0.04
                            Case 2
                                Dim_min_full = 0.03
                        End Select
                End Select
            Case 180
                Select Case I_dim
                    Case 1
                        Select Case I_option
                            Case 1
                                Dim_min_full = 0.35
                            Case 2
                                Dim_min_full = 0.4
                        End Select
                    Case 2
                        Select Case I_option
                            Case 1
                                Dim_min_full = 0.075
                            Case 2
                                Dim_min_full = 0.06
                        End Select
                    Case 3
                        Select Case I_option
                            Case 1
                                Dim_min_full = 0.05
                            Case 2
                                Dim_min_full = 0.04
                        End Select
                End Select
            Case 240
                Select Case I_dim
                    Case 1
                        Select Case I_option
                            Case 1
                                Dim_min_full = 0.4
                            Case 2
                                Dim_min_full = 0.4
                        End Select
                    Case 2
                        Select Case I_option
                            Case 1
                                Dim_min_full = 0.075
                            Case 2
                                Dim_min_full = 0.075
                        End Select
                    Case 3
                        Select Case I_option
                            Case 1
                                Dim_min_full = 0.05
                            Case 2
                                Dim_min_full = 0.05
                        End Select
                End Select
        End Select
    End Function
    'METHODES sur les millieux mixts-----------------------------------------------------------------------------------
    Private Function Dim_min_part(ByVal Resistance As Integer, ByVal I_dim As Integer, ByVal I_option As Double) As Double
        ' Lookup like Dim_min_full, but I_option is a Double and up to three options exist. Select
        ' Case matches the Double only when it equals 1, 2 or 3 exactly, so 2.5 matches nothing
        ' and returns the default 0. Resistance 180 or 240 also returns 0.
        Select Case Resistance
            Case 30
                Select Case I_dim
                    Case 1
                        Select Case I_option
                            Case 1
                                Dim_min_part = 0.16
                            Case 2
                                Dim_min_part = 0.16
                            Case 3
                                Dim_min_part = 0.16
                        End Select
                    Case 2
                        Select Case I_option
                            Case 1
                                ' These listed 0 entries come back the same way as an unmatched
                                ' key, so a caller reading 0 cannot tell which case it got.
                                Dim_min_part = 0
                            Case 2
                                Dim_min_part = 0
                            Case 3
                                Dim_min_part = 0.04
                        End Select
                    Case 3
                        Select Case I_option
                            Case 1
                                Dim_min_part = 0
                            Case 2
                                Dim_min_part = 0
                            Case 3
                                Dim_min_part = 0.01
                        End Select
                End Select

            Case 60
                Select Case I_dim
                    Case 1
                        Select Case I_option
                            Case 1
                                Dim_min_part = 0.2
                            Case 2
                                Dim_min_part = 0.3
                            Case 3
                                Dim_min_part = 0.4
                        End Select
                    Case 2
                        Select Case I_option
                            Case 1
                                Dim_min_part = 0.05
                            Case 2
                                Dim_min_part = 0.05
                            Case 3
                                Dim_min_part = 0.07
                        End Select
                    Case 3
                        Select Case I_option
                            Case 1
                                Dim_min_part = 0.04
                            Case 2
                                Dim_min_part = 0.04
                            Case 3
                                Dim_min_part = 0.04
                        End Select
                End Select

            ' Only options 1 and 2 are listed at 90, so option 3 returns 0 here even though it has
            ' values at 30 and 60.
            Case 90
                Select Case I_dim
                    Case 1
                        Select Case I_option
                            Case 1
                                Dim_min_part = 0.3
                            Case 2
                                Dim_min_part = 0.4
                        End Select
                    Case 2
                        Select Case I_option
                            Case 1
                                Dim_min_part = 0.05
                            Case 2
                                Dim_min_part = 0.07
                        End Select
                    Case 3
                        Select Case I_option
                            Case 1
                                Dim_min_part = 0.03
                            Case 2
                                Dim_min_part = 0.04
                        End Select
                End Select

            ' At 120 I_option is not consulted, so every option value, including ones unmatched
            ' elsewhere, yields the entry for I_dim.
            Case 120
                Select Case I_dim
                    Case 1
                        Dim_min_part = 0.4
                    Case 2
                        Dim_min_part = 0.07
                    Case 3
                        Dim_min_part = 0.04
                End Select
        End Select
    End Function
    'METHODES de calcul des contraintes---------------------------------------------------------------------------------------
    Private Function MassivetePartEncase(ByVal MySection As cls_Section) As Double
        ' Perimeter over area of a Bf by Ht rectangle, 2 * (Bf + Ht) / (Bf * Ht). Example: Bf 0.3
        ' and Ht 0.3 give 1.2 / 0.09 = 13.33. A zero side makes the Double division give Infinity,
        ' or NaN when both sides are zero, rather than raising an exception.
        Dim Avm As Double
        Avm = 2 * (MySection.Bf + MySection.Ht)
        MassivetePartEncase = Avm / (MySection.Bf * MySection.Ht)
    End Function
    ''' <summary>
    ''' Returns one of two parameters per Resistance. I_para 0 gives the first, which rises from 550
    ''' to 900 with Resistance, and I_para 1 gives the second, which falls from 9.65 to 4.65. Any
    ''' other I_para, or a Resistance outside 30, 60, 90 and 120, yields 0.
    ''' </summary>
    Private Function Theta0tKt(ByVal Resistance As Integer, ByVal I_para As Integer) As Double
        Select Case Resistance
            Case 30
                Select Case I_para
                    Case 0
                        Theta0tKt = 550
                    Case 1
                        Theta0tKt = 9.65
                End Select
            Case 60
                Select Case I_para
                    Case 0
                        Theta0tKt = 680
                    Case 1
                        Theta0tKt = 9.55
                End Select
            Case 90
                Select Case I_para
                    Case 0
                        Theta0tKt = 805
                    Case 1
                        Theta0tKt = 6.15
                End Select
            Case 120
                Select Case I_para
                    Case 0
                        Theta0tKt = 900
                    Case 1
                        Theta0tKt = 4.65
                End Select
        End Select
    End Function
    ''' <summary>
    ''' Single-key lookup that rises from 0.35 at 30 to 1.25 at 120; any other Resistance gives 0.
    ''' </summary>
    Private Function HwReduction(ByVal Resistance As Integer) As Double
        Select Case Resistance
            Case 30
                HwReduction = 0.35
            Case 60
                HwReduction = 0.77
            Case 90
                HwReduction = 1.1
            Case 120
                HwReduction = 1.25
        End Select
    End Function
    ''' <summary>
    ''' At 30 and 60 the result is fixed, while at 90 and 120 it scales with the section's
    ''' perimeter-over-area ratio. Example: a ratio of 13.33 gives (0.5 * 13.33 + 22.5) * 0.001 =
    ''' 0.02917 at 90 and (1.25 * 13.33 + 24) * 0.001 = 0.04067 at 120. Any other Resistance gives 0
    ''' without calling MassivetePartEncase.
    ''' </summary>
    Private Function BcReduction(ByVal Resistance As Integer, ByVal MySection As cls_Section) As Double
        Select Case Resistance
            Case 30
                BcReduction = 0.004
            Case 60
                BcReduction = 0.015
            Case 90
                BcReduction = (0.5 * MassivetePartEncase(MySection) + 22.5) * 0.001
            Case 120
                BcReduction = (1.25 * MassivetePartEncase(MySection) + 24) * 0.001
        End Select
    End Function
    Private Function ConcreteTemp(ByVal Resistance As Integer, ByVal AmV As Double) As Double
        ' The first index is the Resistance value itself, so most of the 241 rows stay zero. The
        ' second index selects the AmV breakpoint (0) or its value (1), and the third is the point
        ' number. The table is rebuilt on every call.
        Dim TableauC(240, 1, 6) As Double
        Dim TabC(6, 1) As Double
        ' Within each Resistance both the breakpoints and the values rise point by point; at 30
        ' they run from (4, 136) to (46, 400).
        TableauC(30, 0, 0) = 4
        TableauC(30, 1, 0) = 136
        TableauC(30, 0, 1) = 23
        TableauC(30, 1, 1) = 300
        TableauC(30, 0, 2) = 46
        TableauC(30, 1, 2) = 400

        TableauC(60, 0, 0) = 4
        TableauC(60, 1, 0) = 214
        TableauC(60, 0, 1) = 9
        TableauC(60, 1, 1) = 300
        TableauC(60, 0, 2) = 21
        TableauC(60, 1, 2) = 400
        TableauC(60, 0, 3) = 50
        TableauC(60, 1, 3) = 600

        TableauC(90, 0, 0) = 4
        TableauC(90, 1, 0) = 256
        TableauC(90, 0, 1) = 6
        TableauC(90, 1, 1) = 300
        TableauC(90, 0, 2) = 13
        TableauC(90, 1, 2) = 400
        TableauC(90, 0, 3) = 33
        TableauC(90, 1, 3) = 600
        TableauC(90, 0, 4) = 54
        TableauC(90, 1, 4) = 800

        TableauC(120, 0, 0) = 4
        TableauC(120, 1, 0) = 265
        TableauC(120, 0, 1) = 5
        TableauC(120, 1, 1) = 300
        TableauC(120, 0, 2) = 9
        TableauC(120, 1, 2) = 400
        TableauC(120, 0, 3) = 23
        TableauC(120, 1, 3) = 600
        TableauC(120, 0, 4) = 38
        TableauC(120, 1, 4) = 800
        TableauC(120, 0, 5) = 41
        TableauC(120, 1, 5) = 900
        TableauC(120, 0, 6) = 43
        TableauC(120, 1, 6) = 1000
        ' Seg_imax is the index of the last point filled for that Resistance, so the copy below
        ' takes 3, 5, 5 or 7 points for 30, 60, 90 or 120. Any other Resistance leaves Seg_imax at
        ' 0 and copies only point 0, which is zero for untouched rows up to 240. A Resistance
        ' above 240 or below 0 throws IndexOutOfRangeException in the loop.
        Dim Seg_imax As Integer
        Select Case Resistance
            Case 30
                Seg_imax = 2
            Case 60
                Seg_imax = 3
            Case 90
                Seg_imax = 4
            Case 120
                Seg_imax = 6
        End Select
        Dim i As Integer
        ' TabC rows past Seg_imax stay at 0, so InterpolateTabc receives a seven-row table whose
        ' tail may be empty. Example: Resistance 60 fills rows 0 to 3 with (4, 214), (9, 300),
        ' (21, 400) and (50, 600), and an AmV of 15 lies between the second and third of these
        ' points.
        For i = 0 To Seg_imax
            TabC(i, 0) = TableauC(Resistance, 0, i)
            TabC(i, 1) = TableauC(Resistance, 1, i)
        Next
        ConcreteTemp = InterpolateTabc(TabC, AmV)
    End Function
    Private Function FacteurReductionBar(ByVal Resistance As Integer, ByVal Coef As Integer, ByVal moyennegeo As Double) As Double
        ' tabAm has six slots, but only indices 0 to 4 are set, giving breakpoints from 40 to 60
        ' in steps of 5.
        Dim tabAm(5) As Double
        tabAm(0) = 40
        tabAm(1) = 45
        tabAm(2) = 50
        tabAm(3) = 55
        tabAm(4) = 60
        'methode 1
        moyennegeo = Math.Min(moyennegeo, tabAm(4))
        ' moyennegeo has just been capped at 60, the top breakpoint. Because it is passed ByVal,
        ' only this local copy changes, and values below 40 are not raised. The table is indexed
        ' by Resistance, then Coef (0 or 1), then breakpoint. A Coef other than 0 or 1 throws
        ' IndexOutOfRangeException when the loop below reads it.
        Dim TabKy(240, 1, 5) As Double
        ' For each listed Resistance, the Coef 1 row is lower than the Coef 0 row at every
        ' breakpoint, and neither row falls as the breakpoint rises.
        TabKy(30, 0, 0) = 1
        TabKy(30, 1, 0) = 0.83
        TabKy(30, 0, 1) = 1
        TabKy(30, 1, 1) = 0.865
        TabKy(30, 0, 2) = 1
        TabKy(30, 1, 2) = 0.888
        TabKy(30, 0, 3) = 1
        TabKy(30, 1, 3) = 0.914
        TabKy(30, 0, 4) = 1
        TabKy(30, 1, 4) = 0.935


        TabKy(60, 0, 0) = 0.789
        TabKy(60, 1, 0) = 0.604
        TabKy(60, 0, 1) = 0.883
        TabKy(60, 1, 1) = 0.647
        TabKy(60, 0, 2) = 0.976
        TabKy(60, 1, 2) = 0.689
        TabKy(60, 0, 3) = 1
        TabKy(60, 1, 3) = 0.729
        TabKy(60, 0, 4) = 1
        TabKy(60, 1, 4) = 0.763


        TabKy(90, 0, 0) = 0.314
        TabKy(90, 1, 0) = 0.193
        TabKy(90, 0, 1) = 0.434
        TabKy(90, 1, 1) = 0.283
        TabKy(90, 0, 2) = 0.572
        TabKy(90, 1, 2) = 0.406
        TabKy(90, 0, 3) = 0.696
        TabKy(90, 1, 3) = 0.522
        TabKy(90, 0, 4) = 0.822
        TabKy(90, 1, 4) = 0.619

        TabKy(120, 0, 0) = 0.17
        TabKy(120, 1, 0) = 0.11
        TabKy(120, 0, 1) = 0.223
        TabKy(120, 1, 1) = 0.128
        TabKy(120, 0, 2) = 0.288
        TabKy(120, 1, 2) = 0.173
        TabKy(120, 0, 3) = 0.367
        TabKy(120, 1, 3) = 0.233
        TabKy(120, 0, 4) = 0.436
        TabKy(120, 1, 4) = 0.285


        ' TabAT has six rows, but the loop fills only rows 0 to 4, so row 5 reaches
        ' InterpolateTabc as (0, 0). Example: Resistance 60, Coef 0 and moyennegeo 70 are capped
        ' to 60, which matches the row 4 point (60, 1). A Resistance with no table, such as 180,
        ' yields the 40 to 60 breakpoints with every value 0.
        Dim TabAT(5, 1) As Double
        Dim i As Integer
        For i = 0 To 4
            TabAT(i, 0) = tabAm(i)
            TabAT(i, 1) = TabKy(Resistance, Coef, i)
        Next
        FacteurReductionBar = InterpolateTabc(TabAT, moyennegeo)
    End Function
    ''' <summary>
    ''' With no As clause, the function returns Object: whole-number entries come back as a boxed
    ''' Integer, fractional ones as a boxed Double, and an unmatched Resistance or Coef returns
    ''' Nothing, which a numeric conversion turns into 0. At every listed Resistance, Coef 1 gives
    ''' 1, Coef 2 gives 0.8, and Coef 0 and 3 give equal values.
    ''' </summary>
    Private Function CoefReducStif(ByVal Resistance As Integer, ByVal Coef As Integer)
        Select Case Resistance
            Case 30
                Select Case Coef
                    Case 0
                        CoefReducStif = 1
                    Case 1
                        CoefReducStif = 1
                    Case 2
                        CoefReducStif = 0.8
                    Case 3
                        CoefReducStif = 1
                End Select
            Case 60
                Select Case Coef
                    Case 0
                        CoefReducStif = 0.9
                    Case 1
                        CoefReducStif = 1
                    Case 2
                        CoefReducStif = 0.8
                    Case 3
                        CoefReducStif = 0.9
                End Select
            Case 90
                Select Case Coef
                    Case 0
                        CoefReducStif = 0.8
                    Case 1
                        CoefReducStif = 1
                    Case 2
                        CoefReducStif = 0.8
                    Case 3
                        CoefReducStif = 0.8
                End Select
            Case 120
                Select Case Coef
                    Case 0
                        CoefReducStif = 1
                    Case 1
                        CoefReducStif = 1
                    Case 2
                        CoefReducStif = 0.8
                    Case 3
                        CoefReducStif = 1
                End Select
        End Select
    End Function
End Module
