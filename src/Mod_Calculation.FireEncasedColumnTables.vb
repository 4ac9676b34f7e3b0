Imports System.Math

Partial Module Mod_Calculation

    ''' <summary>
    ''' Comparaison de deux Valeurs dans critère de sollicitation Maxi pour NDC
    ''' </summary>
    ''' <param name="Value1">Valeur 1</param>
    ''' <param name="Format1">Format du Résultat 1</param>
    ''' <param name="Value2">Valeur 2</param>
    ''' <param name="Format2">Format du Résultat 2</param>
    ''' <param name="kUnit">Facteur à appliquer sur Valeur 1 et eventuellement 2</param>
    ''' <param name="Unite">Unite à afficher en fin de ligne</param>
    ''' <returns>Résultat</returns>
    ''' <remarks>Attention variables en Global</remarks>
    Public Function CritMaxFireInNDC(ByVal Value1 As Double, ByVal Format1 As String, ByVal Value2 As Double, ByVal Format2 As String, ByVal kUnit As Double, ByVal Unite As String) As String
        ' Builds one report line for an upper-limit check, where Value1 is the computed value and
        ' Value2 the limit it must not exceed. The line is built in two steps: first the computed
        ' value, then the relation sign, the limit and the verdict. The verdict comes from
        ' comparing the raw values, and kUnit only rescales both numbers for display. Example:
        ' Value1 0.8, Value2 1, kUnit 1000, both formats "0", Unite " kN" gives "= 800 kN < 1000
        ' kN => \I " plus Bloc("SATISFIED") plus "\i".
        Dim S As String

        ' When the value exceeds the limit, the value itself is wrapped between the \G and \g
        ' markers so the failing number stands apart in the report. A value at or below the limit
        ' gets the plain "= " prefix.
        If IsSmallerOrEqual(Value1, Value2) Then
            S = "= " & Format(Value1 * kUnit, Format1) & Unite
        Else
            S = "=\G " & Format(Value1 * kUnit, Format1) & Unite & "\g"
        End If

        ' Only the last branch gives NOSATISFIED. Equality counts as satisfied, which matches the
        ' plain prefix chosen above for values at or below the limit. The sign written into the
        ' line (<, = or >) is the one for the branch taken.
        If IsSmaller(Value1, Value2) Then
            S = S & " < " & Format(Value2 * kUnit, Format2) & Unite & " => \I " & Bloc("SATISFIED") & "\i"

        ElseIf IsEqual(Value1, Value2) Then
            S = S & " = " & Format(Value2 * kUnit, Format2) & Unite & " => \I " & Bloc("SATISFIED") & "\i"

        Else
            S = S & " > " & Format(Value2 * kUnit, Format2) & Unite & " => \I " & Bloc("NOSATISFIED") & "\i"
        End If

        Return S
    End Function

    ''' <summary>
    ''' Comparaison de deux Valeurs dans critère de Capacité Minimum pour NDC
    ''' </summary>
    ''' <param name="Value1">Valeur 1</param>
    ''' <param name="Format1">Format du Résultat 1</param>
    ''' <param name="Value2">Valeur 2</param>
    ''' <param name="Format2">Format du Résultat 2</param>
    ''' <param name="kUnit">Facteur à appliquer sur Valeur 1 et eventuellement 2</param>
    ''' <param name="Unite">Unite à afficher en fin de ligne</param>
    ''' <returns>Résultat</returns>
    ''' <remarks>Attention variables en Global</remarks>
    Public Function CritMinFireInNDC(ByVal Value1 As Double, ByVal Format1 As String, ByVal Value2 As Double, ByVal Format2 As String, ByVal kUnit As Double, ByVal Unite As String) As String
        ' Mirror of CritMaxFireInNDC for a lower-limit check, where Value1 must reach at least
        ' Value2. It uses the same two-step assembly, and kUnit scales only the displayed numbers.
        ' Example: Value1 0.15, Value2 0.18, kUnit 1000, both formats "0", Unite " mm": 0.15 is
        ' below 0.18, so the line reads "=\G 150 mm\g < 180 mm => \I " plus Bloc("NOSATISFIED")
        ' plus "\i".
        Dim S As String

        ' Only a value below the minimum is marked between \G and \g. A value at or above it gets
        ' the plain prefix.
        If IsGreaterOrEqual(Value1, Value2) Then
            S = "= " & Format(Value1 * kUnit, Format1) & Unite
        Else
            S = "=\G " & Format(Value1 * kUnit, Format1) & Unite & "\g"
        End If

        ' Greater and equal both pass. Only the last branch, a value under the minimum, yields
        ' NOSATISFIED.
        If IsGreater(Value1, Value2) Then
            S = S & " > " & Format(Value2 * kUnit, Format2) & Unite & " => \I " & Bloc("SATISFIED") & "\i"

        ElseIf IsEqual(Value1, Value2) Then
            S = S & " = " & Format(Value2 * kUnit, Format2) & Unite & " => \I " & Bloc("SATISFIED") & "\i"

        Else
            S = S & " < " & Format(Value2 * kUnit, Format2) & Unite & " => \I " & Bloc("NOSATISFIED") & "\i"
        End If

        Return S
    End Function

    ''' <summary>
    ''' Dimension minimum pour poteau entourés
    ''' </summary>
    ''' <param name="Resistance">30 60 90 120</param>
    ''' <param name="I_dim">1 = Bf , 2 = Ht , 3 = Enrobage</param>
    ''' <param name="I_option">1 = 4 Faces , 2 = 3 Faces , 3 = Bf ou 1 + 2 faces</param>
    ''' <returns>Dimension min en m</returns>
    ''' <remarks></remarks>
    Private Function Dim_min_full(ByVal Resistance As Integer, ByVal I_dim As Integer, ByVal I_option As Integer) As Double

        ' Dim_min starts at 0 and is set only by a matching leaf of the nested Select. Any
        ' Resistance, I_dim or I_option combination that assigns nothing therefore returns 0
        ' rather than raising an error.
        Dim Dim_min As Double

        ' The lookup goes by duration first, then by the dimension index, then by the exposure
        ' option, and the values are in metres. Example: Resistance 90, I_dim 1, I_option 2 goes
        ' through Case 90, Case 1 and Case 2 and returns 0.25.
        Select Case Resistance
            Case 30
                Select Case I_dim
                    Case 1
                        Select Case I_option
                            Case 1
                                Dim_min = 0.15
                            Case 2
                                Dim_min = 0.15
                            Case 3

                        End Select
                    Case 2
                        Select Case I_option
                            Case 1
                                Dim_min = 0.04
                            Case 2
                                Dim_min = 0.04
                            Case 3

                        End Select
                    Case 3
                        Select Case I_option
                            Case 1
                                Dim_min = 0.02
                            Case 2
                                Dim_min = 0.02
                            Case 3

                        End Select
                End Select
            Case 60
                Select Case I_dim
                    Case 1
                        Select Case I_option
                            Case 1
                                Dim_min = 0.18
                            Case 2
                                Dim_min = 0.2
                            Case 3

                        End Select
                    Case 2
                        Select Case I_option
                            Case 1
                                Dim_min = 0.05
                            Case 2
                                Dim_min = 0.04
                            Case 3

                        End Select
                    Case 3
                        Select Case I_option
                            Case 1
                                Dim_min = 0.03
                            Case 2
                                Dim_min = 0.02
                            Case 3

                        End Select
                End Select
            Case 90
                Select Case I_dim
                    Case 1
                        Select Case I_option
                            Case 1
                                Dim_min = 0.22
                            Case 2
                                Dim_min = 0.25
                            Case 3

                        End Select
                    Case 2
                        Select Case I_option
                            Case 1
                                Dim_min = 0.05
                            Case 2
                                Dim_min = 0.04
                            Case 3

                        End Select
                    Case 3
                        Select Case I_option
                            Case 1
                                Dim_min = 0.03
                            Case 2
                                Dim_min = 0.02
                            Case 3

                        End Select
                End Select
            Case 120
                Select Case I_dim
                    Case 1
                        Select Case I_option
                            Case 1
                                Dim_min = 0.3
                            Case 2
                                Dim_min = 0.35
                            Case 3

                        End Select
                    Case 2
                        Select Case I_option
                            Case 1
                                Dim_min = 0.075
                            Case 2
                                Dim_min = 0.05
                            Case 3

                        End Select
                    Case 3
                        Select Case I_option
                            Case 1
                                Dim_min = 0.04
                            Case 2
                                Dim_min = 0.03
                            Case 3

                        End Select
                End Select
            ' The table also covers 180 and 240 minutes, although the parameter summary lists
            ' durations only up to 120.
            Case 180
                Select Case I_dim
                    Case 1
                        Select Case I_option
                            Case 1
                                Dim_min = 0.35
                            Case 2
                                Dim_min = 0.4
                            Case 3

                        End Select
                    Case 2
                        Select Case I_option
                            Case 1
                                Dim_min = 0.075
                            Case 2
                                Dim_min = 0.06
                            Case 3

                        End Select
                    Case 3
                        Select Case I_option
                            Case 1
                                Dim_min = 0.05
                            Case 2
                                Dim_min = 0.04
                            Case 3

                        End Select
                End Select
            ' For 240 minutes, options 1 and 2 give the same value for every dimension index.
            Case 240
                Select Case I_dim
                    Case 1
                        Select Case I_option
                            Case 1
                                Dim_min = 0.4
                            Case 2
                                Dim_min = 0.4
                            Case 3

                        End Select
                    Case 2
                        Select Case I_option
                            Case 1
                                Dim_min = 0.075
                            Case 2
                                Dim_min = 0.075
                            Case 3

                        End Select
                    Case 3
                        Select Case I_option
                            Case 1
                                Dim_min = 0.05
                            Case 2
                                Dim_min = 0.05
                            Case 3

                        End Select
                End Select
            ' Any other duration leaves Dim_min at its default 0.
            Case Else

        End Select

        Dim_min_full = Dim_min
    End Function

    ''' <summary>
    ''' Dimension minimum pour poteau entourés
    ''' </summary>
    ''' <param name="Resistance">30 60 90 120</param>
    ''' <param name="I_dim">1 = Bf , 2 = Ht , 3 = Enrobage</param>
    ''' <param name="I_option">1 = 1 Faces , 1.5 = 1.5 Faces , 2 = 2 Faces , 3 = L Faces</param>
    ''' <returns>Dimension min en m</returns>
    ''' <remarks></remarks>
    Private Function Dim_min_part(ByVal Resistance As Integer, ByVal I_dim As Integer, ByVal I_option As Double) As Double

        ' This has the same zero default as Dim_min_full. I_option is a Double here, so Case 1.5
        ' matches only the exact value 1.5, and Case 1 matches 1.0.
        Dim Dim_min As Double

        ' Example: Resistance 60, I_dim 1, I_option 3 returns 0.4. Resistance 30, I_dim 2,
        ' I_option 1 returns a tabulated 0, so a returned 0 may be either a table entry or an
        ' unmatched combination.
        Select Case Resistance
            Case 30
                Select Case I_dim
                    Case 1
                        Select Case I_option
                            Case 1
                                Dim_min = 0.16
                            Case 2
                                Dim_min = 0.16
                            Case 3
                                Dim_min = 0.16
                        End Select
                    Case 2
                        Select Case I_option
                            Case 1
                                Dim_min = 0
                            Case 2
                                Dim_min = 0
                            Case 3
                                Dim_min = 0.04
                        End Select
                    Case 3
                        Select Case I_option
                            Case 1
                                Dim_min = 0
                            Case 2
                                Dim_min = 0
                            Case 3
                                Dim_min = 0.01
                        End Select
                End Select
            Case 60
                Select Case I_dim
                    Case 1
                        Select Case I_option
                            Case 1
                                Dim_min = 0.2
                            Case 2
                                Dim_min = 0.3
                            Case 3
                                Dim_min = 0.4
                        End Select
                    Case 2
                        Select Case I_option
                            Case 1
                                Dim_min = 0.05
                            Case 2
                                Dim_min = 0.05
                            Case 3
                                Dim_min = 0.07
                        End Select
                    Case 3
                        Select Case I_option
                            Case 1
                                Dim_min = 0.04
                            Case 2
                                Dim_min = 0.04
                            Case 3
                                Dim_min = 0.04
                        End Select
                End Select
            Case 90
                Select Case I_dim
                    Case 1
                        Select Case I_option
                            Case 1
                                Dim_min = 0.3
                            Case 1.5

                            Case 2
                                Dim_min = 0.4
                        End Select
                    Case 2
                        Select Case I_option
                            Case 1
                                Dim_min = 0.05
                            Case 1.5

                            Case 2
                                Dim_min = 0.07
                        End Select
                    Case 3
                        Select Case I_option
                            Case 1
                                Dim_min = 0.03
                            Case 1.5

                            Case 2
                                Dim_min = 0.04
                        End Select
                End Select
            Case 120
                Select Case I_dim
                    Case 1
                        ' For 120 minutes the value depends only on I_dim, and I_option is not
                        ' read.
                        Dim_min = 0.4
                    Case 2
                        Dim_min = 0.07
                    Case 3
                        Dim_min = 0.04
                End Select
            ' 180 and 240 minutes, like any other unlisted duration, leave Dim_min at 0.
            Case 180
            Case 240
            Case Else

        End Select

        Dim_min_part = Dim_min

    End Function

    ''' <summary>
    ''' Donne le taux de part d'enroblement d'une section
    ''' </summary>
    ''' <param name="MySection">Section</param>
    ''' <returns>Résultat</returns>
    ''' <remarks>Article V-2</remarks>
    Private Function MassivetePartEncase(ByVal MySection As cls_Section) As Double
        ' Ratio of the perimeter of the Bf by Ht rectangle to its area. Example: Bf 0.3 and Ht 0.3
        ' give a perimeter of 1.2 and an area of 0.09, so the ratio is 13.33. BcReduction feeds
        ' this ratio into its 90 and 120 minute formulas.
        Dim l_Perimetre As Double

        l_Perimetre = 2 * (MySection.Bf + MySection.Ht)

        ' If Bf or Ht is 0, the Double division yields Infinity, or NaN when both are 0, and
        ' raises no exception.
        Return l_Perimetre / (MySection.Bf * MySection.Ht)
    End Function

    ''' <summary>
    ''' Donne θ0 ou Kt
    ''' </summary>
    ''' <param name="Resistance">30 60 90 120</param>
    ''' <param name="I_para">θ0 = 0 Kt = 1</param>
    ''' <returns>Résultat</returns>
    ''' <remarks>Article A-2</remarks>
    Private Function Theta0tKt(ByVal Resistance As Integer, ByVal I_para As Integer) As Double
        ' Returns one of two parameters per duration from a fixed table: I_para 0 gives θ0 and
        ' I_para 1 gives Kt. Example: Resistance 60 returns 680 for I_para 0 and 9.55 for I_para
        ' 1. Any other I_para or duration leaves Res at its default 0.
        Dim Res As Double

        Select Case Resistance
            Case 30
                Select Case I_para
                    Case 0 'Θ0
                        Res = 550
                    Case 1 'Kt
                        Res = 9.65
                    Case Else

                End Select
            Case 60
                Select Case I_para
                    Case 0 'Θ0
                        Res = 680
                    Case 1 'Kt
                        Res = 9.55
                    Case Else

                End Select
            Case 90
                Select Case I_para
                    Case 0 'Θ0
                        Res = 805
                    Case 1 'Kt
                        Res = 6.15
                    Case Else

                End Select
            Case 120
                Select Case I_para
                    Case 0 'Θ0
                        Res = 900
                    Case 1 'Kt
                        Res = 4.65
                    Case Else

                End Select
            Case Else

        End Select

        Return Res
    End Function


    ''' <summary>
    ''' Réduction d'hauteur d'une section
    ''' </summary>
    ''' <param name="Resistance">Durée 30 60 90 120</param>
    ''' <returns>Réduction en mm</returns>
    ''' <remarks>Tableau 3</remarks>
    Private Function HwReduction(ByVal Resistance As Integer) As Double
        ' Returns one tabulated value per duration, independent of the section; for example, 90
        ' returns 1.1. Durations other than 30, 60, 90 and 120 have no Case and return 0.
        Dim Res As Double

        Select Case Resistance
            Case 30
                Res = 0.35
            Case 60
                Res = 0.77
            Case 90
                Res = 1.1
            Case 120
                Res = 1.25
        End Select

        Return Res
    End Function

    ''' <summary>
    ''' Réduction de base d'une section
    ''' </summary>
    ''' <param name="Resistance">Durée 30 60 90 120</param>
    ''' <param name="MySection">Section</param>
    ''' <returns>Réduction en mm</returns>
    ''' <remarks>Article V-2</remarks>
    Private Function BcReduction(ByVal Resistance As Integer, ByVal MySection As cls_Section) As Double
        ' For 30 and 60 minutes the reduction is a constant. For 90 and 120 minutes it grows
        ' linearly with the ratio from MassivetePartEncase, so MySection is read only for those
        ' two durations. Other durations return 0.
        Dim Res As Double

        Select Case Resistance
            Case 30
                Res = 0.004
            Case 60
                Res = 0.015
            Case 90
                ' Example: a 0.3 by 0.3 section has a ratio of 13.33, so 90 minutes gives (0.5 ×
                ' 13.33 + 22.5) × 0.001 = 0.0292. This is on the same scale as the constants 0.004
                ' and 0.015.
                Res = (0.5 * MassivetePartEncase(MySection) + 22.5) * 0.001
            Case 120
                ' The same section at 120 minutes gives (1.25 × 13.33 + 24.0) × 0.001 = 0.0407.
                Res = (1.25 * MassivetePartEncase(MySection) + 24.0) * 0.001
        End Select

        Return Res
    End Function

    ''' <summary>
    ''' Taux de travail béton calculé sur une position de la barre
    ''' </summary>
    ''' <param name="Resistance">Durée 30 60 90 120</param>
    ''' <param name="AmV">Enrobage moyen corrigé en mm</param>
    ''' <returns>Taux de travail en MPa</returns>
    ''' <remarks>Tableau 2</remarks>
    Private Function ConcreteTemp(ByVal Resistance As Integer, ByVal AmV As Double) As Double
        ' Builds the table for the requested duration from a sparse three-index array and hands it
        ' to InterpolateTabc, with AmV as the lookup key. In that table the first column holds the
        ' key values and the second holds the tabulated results.
        Dim I_Res As Integer
        Dim i As Integer
        ' The array is indexed by the duration itself (0 to 240), then by column (0 for the key, 1
        ' for the value), then by row. Only indices 30, 60, 90 and 120 are filled. Resistance must
        ' lie between 0 and 240, or the reads below throw IndexOutOfRangeException.
        Dim l_Epaisseur(240, 1, 6) As Double
        Dim l_Tab(6, 1) As Double

        ' Within each duration the key column rises from row to row. Each duration has its own row
        ' count: 3 rows for 30, 4 for 60, 5 for 90 and 7 for 120.
        l_Epaisseur(30, 0, 0) = 4 : l_Epaisseur(30, 1, 0) = 136
        l_Epaisseur(30, 0, 1) = 23 : l_Epaisseur(30, 1, 1) = 300
        l_Epaisseur(30, 0, 2) = 46 : l_Epaisseur(30, 1, 2) = 400

        l_Epaisseur(60, 0, 0) = 4 : l_Epaisseur(60, 1, 0) = 214
        l_Epaisseur(60, 0, 1) = 9 : l_Epaisseur(60, 1, 1) = 300
        l_Epaisseur(60, 0, 2) = 21 : l_Epaisseur(60, 1, 2) = 400
        l_Epaisseur(60, 0, 3) = 50 : l_Epaisseur(60, 1, 3) = 600

        l_Epaisseur(90, 0, 0) = 4 : l_Epaisseur(90, 1, 0) = 256
        l_Epaisseur(90, 0, 1) = 6 : l_Epaisseur(90, 1, 1) = 300
        l_Epaisseur(90, 0, 2) = 13 : l_Epaisseur(90, 1, 2) = 400
        l_Epaisseur(90, 0, 3) = 33 : l_Epaisseur(90, 1, 3) = 600
        l_Epaisseur(90, 0, 4) = 54 : l_Epaisseur(90, 1, 4) = 800

        l_Epaisseur(120, 0, 0) = 4 : l_Epaisseur(120, 1, 0) = 265
        l_Epaisseur(120, 0, 1) = 5 : l_Epaisseur(120, 1, 1) = 300
        l_Epaisseur(120, 0, 2) = 9 : l_Epaisseur(120, 1, 2) = 400
        l_Epaisseur(120, 0, 3) = 23 : l_Epaisseur(120, 1, 3) = 600
        l_Epaisseur(120, 0, 4) = 38 : l_Epaisseur(120, 1, 4) = 800
        l_Epaisseur(120, 0, 5) = 41 : l_Epaisseur(120, 1, 5) = 900
        l_Epaisseur(120, 0, 6) = 43 : l_Epaisseur(120, 1, 6) = 1000

        ' I_Res is the index of the last filled row for the duration. For any other duration it
        ' stays 0, and the loop copies only row 0.
        Select Case Resistance
            Case 30
                I_Res = 2
            Case 60
                I_Res = 3
            Case 90
                I_Res = 4
            Case 120
                I_Res = 6
        End Select

        ' Copies rows 0 to I_Res into l_Tab. Example: Resistance 60 gives I_Res 3, so l_Tab
        ' receives the pairs (4, 214), (9, 300), (21, 400) and (50, 600).
        For i = 0 To I_Res
            l_Tab(i, 0) = l_Epaisseur(Resistance, 0, i)
            l_Tab(i, 1) = l_Epaisseur(Resistance, 1, i)
        Next

        ' The result depends on InterpolateTabc reading l_Tab with keys in column 0 and results in
        ' column 1, as laid out above.
        Return InterpolateTabc(l_Tab, AmV)
    End Function


    ''' <summary>
    ''' Coefficient de réduction de la passe de calcul
    ''' </summary>
    ''' <param name="Resistance">Durée 30 60 90 120</param>
    ''' <param name="Coef">Coef 0 ou 1</param>
    ''' <param name="moyennegeo">Moyenne géométrique</param>
    ''' <returns>Réduction</returns>
    ''' <remarks>Tableau 1</remarks>
    Private Function FacteurReductionBar(ByVal Resistance As Integer, ByVal Coef As Integer, ByVal moyennegeo As Double) As Double
        ' Reads a reduction table keyed by moyennegeo on a fixed grid of 40, 45, 50, 55 and 60.
        ' Coef chooses which of the two columns to use for the given duration, and InterpolateTabc
        ' interpolates that column at moyennegeo.
        Dim i As Integer
        Dim l_Tab(5, 1) As Double
        Dim MG(5) As Double
        Dim l_Epaisseur(240, 1, 5) As Double

        ' This grid of key values is shared by all durations, and row i of each duration's data
        ' belongs to MG(i).
        MG(0) = 40
        MG(1) = 45
        MG(2) = 50
        MG(3) = 55
        MG(4) = 60

        ' Caps the key at 60, the last grid point, so larger values read the last row. The
        ' parameter is ByVal, so the caller's value is unchanged. No lower bound is applied here.
        moyennegeo = System.Math.Min(moyennegeo, MG(4))

        ' The array is indexed by duration, then Coef (0 or 1), then grid row. A Coef outside 0 to
        ' 1, or a duration above 240, throws IndexOutOfRangeException on read, and unfilled
        ' durations read zeros. For 30 minutes, column 0 is 1 at every grid point.
        l_Epaisseur(30, 0, 0) = 1 : l_Epaisseur(30, 1, 0) = 0.83
        l_Epaisseur(30, 0, 1) = 1 : l_Epaisseur(30, 1, 1) = 0.865
        l_Epaisseur(30, 0, 2) = 1 : l_Epaisseur(30, 1, 2) = 0.888
        l_Epaisseur(30, 0, 3) = 1 : l_Epaisseur(30, 1, 3) = 0.914
        l_Epaisseur(30, 0, 4) = 1 : l_Epaisseur(30, 1, 4) = 0.935

        l_Epaisseur(60, 0, 0) = 0.789 : l_Epaisseur(60, 1, 0) = 0.604
        l_Epaisseur(60, 0, 1) = 0.883 : l_Epaisseur(60, 1, 1) = 0.647
        l_Epaisseur(60, 0, 2) = 0.976 : l_Epaisseur(60, 1, 2) = 0.689
        l_Epaisseur(60, 0, 3) = 1 : l_Epaisseur(60, 1, 3) = 0.729
        l_Epaisseur(60, 0, 4) = 1 : l_Epaisseur(60, 1, 4) = 0.763

        l_Epaisseur(90, 0, 0) = 0.314 : l_Epaisseur(90, 1, 0) = 0.193
        l_Epaisseur(90, 0, 1) = 0.434 : l_Epaisseur(90, 1, 1) = 0.283
        l_Epaisseur(90, 0, 2) = 0.572 : l_Epaisseur(90, 1, 2) = 0.406
        l_Epaisseur(90, 0, 3) = 0.696 : l_Epaisseur(90, 1, 3) = 0.522
        l_Epaisseur(90, 0, 4) = 0.822 : l_Epaisseur(90, 1, 4) = 0.619

        l_Epaisseur(120, 0, 0) = 0.17 : l_Epaisseur(120, 1, 0) = 0.11
        l_Epaisseur(120, 0, 1) = 0.223 : l_Epaisseur(120, 1, 1) = 0.128
        l_Epaisseur(120, 0, 2) = 0.288 : l_Epaisseur(120, 1, 2) = 0.173
        l_Epaisseur(120, 0, 3) = 0.367 : l_Epaisseur(120, 1, 3) = 0.233
        l_Epaisseur(120, 0, 4) = 0.436 : l_Epaisseur(120, 1, 4) = 0.285

        ' Example: Resistance 90 with Coef 1 fills l_Tab with (40, 0.193), (45, 0.283), (50,
        ' 0.406), (55, 0.522) and (60, 0.619). A moyennegeo of 75 has already been capped to 60,
        ' the key of the last pair.
        For i = 0 To 4
            l_Tab(i, 0) = MG(i)
            l_Tab(i, 1) = l_Epaisseur(Resistance, Coef, i)
        Next

        Return InterpolateTabc(l_Tab, moyennegeo)
    End Function


    ''' <summary>
    ''' Donne le coefficient de réduction de la réduction de la raideur pour le poteau
    ''' </summary>
    ''' <param name="Resistance">Durée 30 60 90 120</param>
    ''' <param name="Coef">Coef N0 à N3</param>
    ''' <returns>Résultat</returns>
    ''' <remarks>Tableau 5</remarks>
    Private Function CoefReducStif(ByVal Resistance As Integer, ByVal Coef As Integer)
        ' Plain lookup of four coefficients per duration, selected by Coef from 0 to 3. Example:
        ' Resistance 60 returns 0.9 for Coef 0 and 0.8 for Coef 2. Coef 2 gives 0.8 for every
        ' listed duration, and any other duration or Coef returns 0.
        Dim Res As Double

        Select Case Resistance
            Case 30
                Select Case Coef
                    Case 0
                        Res = 1
                    Case 1
                        Res = 1
                    Case 2
                        Res = 0.8
                    Case 3
                        Res = 1
                End Select
            Case 60
                Select Case Coef
                    Case 0
                        Res = 0.9
                    Case 1
                        Res = 1
                    Case 2
                        Res = 0.8
                    Case 3
                        Res = 0.9
                End Select
            Case 90
                Select Case Coef
                    Case 0
                        Res = 0.8
                    Case 1
                        Res = 1
                    Case 2
                        Res = 0.8
                    Case 3
                        Res = 0.8
                End Select
            Case 120
                Select Case Coef
                    Case 0
                        Res = 1
                    Case 1
                        Res = 1
                    Case 2
                        Res = 0.8
                    Case 3
                        Res = 1
                End Select

        End Select

        Return Res
    End Function

End Module
