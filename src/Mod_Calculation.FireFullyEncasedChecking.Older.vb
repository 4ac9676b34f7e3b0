' Checks whether a rectangular, fully encased composite section meets a fire class. It compares
' the section's depth, width, concrete encasement along y and z, and the axis distances of its
' longitudinal bars against two sets of minimums, Option A (the *1 arguments) and Option B (the *2
' arguments). The section passes when all six criteria of either option hold, and that result is
' returned through FireSatisfied whatever the report level. Lines are written to the calculation
' note only above the None level, and their layout depends on the fire design option and on
' whether the period lies strictly between 30 and 240 minutes. Metre values are printed in
' millimetres by multiplying them by 1000.
Imports A3C.Mod_Declarations
Imports A3C.Structures
Imports System.Math
Imports A3C.Mod_CalculationSheet
Imports A3C.Mod_Language
Imports A3C.Enum_Tabulations_Strength

Partial Module Mod_Calculation

#Region "Local constants"

#End Region

#Region "Local variables"

#End Region

#Region "Functions"

    ''' <summary>Check full encasement after safety factor</summary>
    ''' <param name="MyMember">Member to check</param>
    ''' <param name="MyFire">Fire properties</param>
    ''' <param name="period">Requested period of fire (in minutes)</param>
    ''' <param name="hbc_min1">Min value of width or depth (in m) for Option A</param>
    ''' <param name="encase_min1">Min value of full encasement (in m) for Option A</param>
    ''' <param name="us_min1">Min value of reinforcement underside (in m) for Option A</param>
    ''' <param name="hbc_min2">Min value of width or depth (in m) for Option B</param>
    ''' <param name="encase_min2">Min value of full encasement (in m) for Option B</param>
    ''' <param name="us_min2">Min value of reinforcement underside (in m) for Option B</param>
    ''' <remarks>
    ''' This routine is called only if MyMember.CompositeSection.is_Circular(n) = False
    ''' </remarks>
    Public Sub FLSfullencaseChecking(ByVal MyMember As cls_Member, ByVal MyFire As cls_Fire, ByVal period As Integer, _
                                     ByVal hbc_min1 As Double, ByVal encase_min1 As Double, ByVal us_min1 As Double, _
                                     ByVal hbc_min2 As Double, ByVal encase_min2 As Double, ByVal us_min2 As Double, _
                                     ByRef FireSatisfied As Boolean, ByVal NiveauNDC As Enum_NiveauDetailNDC)

        ' Each flag records one criterion of one option. The flags are kept separately so that the
        ' report can later print only the criteria that failed. The letter or number in each name
        ' says whether the flag belongs to Option A or Option B, not which axis it tests.
        Dim HC_minA As Boolean
        Dim BC_minA As Boolean
        Dim ENCASEY_min1 As Boolean
        Dim ENCASEZ_min1 As Boolean
        Dim US_minA As Boolean
        Dim USY_min1 As Boolean
        Dim HC_minB As Boolean
        Dim BC_minB As Boolean
        Dim ENCASEY_min2 As Boolean
        Dim ENCASEZ_min2 As Boolean
        Dim US_minB As Boolean
        Dim USZ_min2 As Boolean
        Dim OptionA_OK As Boolean
        Dim OptionB_OK As Boolean
        Dim fire_resistanceOK As Boolean
        Dim options_OK As Boolean

        ' Every criterion is an inclusive >= test, so a value exactly equal to its minimum passes.
        ' For example, hc = 0.30 with hbc_min1 = 0.30 sets HC_minA to True.
        With MyMember.CompositeSection

            ' minimum cover according to Small Span
            HC_minA = (.hc >= hbc_min1)
            ' Option A applies the same minimum hbc_min1 to both the depth hc and the width bc, so
            ' the smaller of the two dimensions decides the result.
            BC_minA = (.bc >= hbc_min1)

            ' full encasement
            ENCASEY_min1 = (.cay() >= encase_min1)
            ' The encasement values come from the cay() and caz() methods of the section and are
            ' computed on every call. The same calls are repeated in each report line below,
            ' rather than being stored once.
            ENCASEZ_min1 = (.caz() >= encase_min1)

            ' minimum distance between rebar and outfaces
            Dim Db As Double = LongDiameters(.ind_dLongBars)
            Dim Dt As Double = TransDiameters(.ind_dTransBars)
            ' The axis distance is the stored csy or csz offset, plus one transverse bar diameter,
            ' plus half a longitudinal bar diameter. For example, 0.030 + 0.008 + 0.020 / 2 =
            ' 0.048, which is reported as 48.0 mm. These local csy and csz values are the ones
            ' compared and printed everywhere below, not the raw section fields.
            Dim csy As Double = .csy + Dt + Db / 2
            Dim csz As Double = .csz + Dt + Db / 2

            ' US_minA tests the y-side axis distance and USY_min1 tests the z-side distance. Their
            ' names stay as written, and the later report lines pair them with AXISY and AXISZ in
            ' that order.
            US_minA = (csy >= us_min1)
            USY_min1 = (csz >= us_min1)

            ' Global criteria without any safety factor
            OptionA_OK = (HC_minA And BC_minA And ENCASEY_min1 And ENCASEZ_min1 And US_minA And USY_min1)

            ' minimum cover according to Big Span
            HC_minB = (.hc >= hbc_min2)
            BC_minB = (.bc >= hbc_min2)

            ' full encasement
            ENCASEY_min2 = (.cay() >= encase_min2)
            ENCASEZ_min2 = (.caz() >= encase_min2)

            ' minimum distance between rebar and outfaces
            US_minB = (csy >= us_min2)
            USZ_min2 = (csz >= us_min2)

            ' Global criteria without any safety factor
            OptionB_OK = (HC_minB And BC_minB And ENCASEY_min2 And ENCASEZ_min2 And US_minB And USZ_min2)

            ' total criteria in case of fire resistance
            ' According comment of pb file 20110329_FEU_ENCastrement, in revision A3C 2013.2.42, due to some users do not know how to define 
            ' the fire class for the fire according P1-850-027 ,only fire resistance for the wall heating should be used to define fire class 
            ' But for the 30 first minutes, if fire resistance is adopted,  only one kind of 30 minute class can be defined.
            ' for thickness, dimensions,load of fire class, if there is 30minutes kind of fire, both Option A and Option B should check;
            ' if there is other kind of fire, only one of them should be checked. 
            FireSatisfied = (HC_minA And BC_minA And ENCASEY_min1 And ENCASEZ_min1 And US_minA And USY_min1) Or (HC_minB _
                            And BC_minB And ENCASEY_min2 And ENCASEZ_min2 And US_minB And USZ_min2)

            ' Only two design options are tested here. Any other value of MyFire.options leaves
            ' both flags False, which limits the report to the outcome lines and suppresses the
            ' detail lists and the synthesis when the section fails.
            fire_resistanceOK = MyFire.options = Enum_FireDesignOptions.Resistance
            ' options_OK is used only together with period = 30. It enables the failure details
            ' and the synthesis for the Thickness_Dimensions_Load option at exactly 30 minutes.
            options_OK = (MyFire.options = Enum_FireDesignOptions.Thickness_Dimensions_Load)

            ' At the None level and at the Synthese level, this whole detailed block is skipped.
            ' At those levels only FireSatisfied and, for Synthese, the synthesis further down are
            ' produced.
            If NiveauNDC <> Enum_NiveauDetailNDC.None And NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then

                ' FireSatisfied is the Or of the two option flags. Inside this branch at least one
                ' option holds, and outside it both have failed.
                If FireSatisfied Then

                    ' With the Resistance option, a period outside the open range from 30 to 240
                    ' minutes prints the two options as identical, using the Option A limits only.
                    ' For example, period = 30 and period = 240 both take the identical branch,
                    ' while period = 60 takes the per-option branch.
                    If fire_resistanceOK Then 'parameter for fire resistance, if period<=30,show Option A and Option B is the same,no detail of two options
                        ' And is evaluated without short-circuit here, which makes no difference
                        ' for these two comparisons. The same range test is repeated throughout
                        ' the routine, so a change to the range has to be made everywhere it
                        ' appears.
                        If Not (period > 30 And period < 240) Then
                            AddLigneNDC(TABW2 + "\G" + Bloc("FIRECLASSOK") + "\g\=")
                            AddLigneNDC(TABW2 + "\G" + Bloc("IDENTICALOPTIONS") + "\g\=")
                            AddLigneNDC(TABW2 + Bloc("DEPTH") + "\T60\Ih\i\-c\=\T68" + CritMinFireInNDC(.hc * 1000, "0.0", hbc_min1 * 1000, "0.0", " mm"))
                            AddLigneNDC(TABW2 + Bloc("WIDTH") + "\T60\Ib\i\-c\=\T68" + CritMinFireInNDC(.bc * 1000, "0.0", hbc_min1 * 1000, "0.0", " mm"))
                            AddLigneNDC(TABW2 + Bloc("ENCASEY") + "\T60\Ic\i\-y\=\T68" + CritMinFireInNDC(.cay() * 1000, "0.0", encase_min1 * 1000, "0.0", " mm"))
                            AddLigneNDC(TABW2 + Bloc("ENCASEZ") + "\T60\Ic\i\-z\=\T68" + CritMinFireInNDC(.caz() * 1000, "0.0", encase_min1 * 1000, "0.0", " mm"))
                            AddLigneNDC(TABW2 + Bloc("AXISY") + "\T60\Iu\i\-sy\=\T68" + CritMinFireInNDC(csy * 1000, "0.0", us_min1 * 1000, "0.0", " mm"))
                            AddLigneNDC(TABW2 + Bloc("AXISZ") + "\T60\Iu\i\-sz\=\T68" + CritMinFireInNDC(csz * 1000, "0.0", us_min1 * 1000, "0.0", " mm"))
                        Else
                            ' Because FireSatisfied is True, exactly one of these three branches
                            ' runs. Both options pass, or only A passes, or only B passes. The
                            ' full six-line list is printed for each option that passed.
                            If OptionA_OK And OptionB_OK Then
                                AddLigneNDC(TABW2 + Bloc("FIRECLASSOK") + "\G " + Bloc("OPTIONSABOK") + "\g\=")

                                AddTitre(3, Bloc("OPTIONA"))

                                AddLigneNDC(TABW2 + Bloc("DEPTH") + "\T60\Ih\i\-c\=\T68" + CritMinFireInNDC(.hc * 1000, "0.0", hbc_min1 * 1000, "0.0", " mm"))
                                AddLigneNDC(TABW2 + Bloc("WIDTH") + "\T60\Ib\i\-c\=\T68" + CritMinFireInNDC(.bc * 1000, "0.0", hbc_min1 * 1000, "0.0", " mm"))
                                AddLigneNDC(TABW2 + Bloc("ENCASEY") + "\T60\Ic\i\-y\=\T68" + CritMinFireInNDC(.cay() * 1000, "0.0", encase_min1 * 1000, "0.0", " mm"))
                                AddLigneNDC(TABW2 + Bloc("ENCASEZ") + "\T60\Ic\i\-z\=\T68" + CritMinFireInNDC(.caz() * 1000, "0.0", encase_min1 * 1000, "0.0", " mm"))
                                AddLigneNDC(TABW2 + Bloc("AXISY") + "\T60\Iu\i\-sy\=\T68" + CritMinFireInNDC(csy * 1000, "0.0", us_min1 * 1000, "0.0", " mm"))
                                AddLigneNDC(TABW2 + Bloc("AXISZ") + "\T60\Iu\i\-sz\=\T68" + CritMinFireInNDC(csz * 1000, "0.0", us_min1 * 1000, "0.0", " mm"))

                                AddTitre(3, Bloc("OPTIONB"))
                                AddLigneNDC(TABW2 + Bloc("DEPTH") + "\T60\Ih\i\-c\=\T68" + CritMinFireInNDC(.hc * 1000, "0.0", hbc_min2 * 1000, "0.0", " mm"))
                                AddLigneNDC(TABW2 + Bloc("WIDTH") + "\T60\Ib\i\-c\=\T68" + CritMinFireInNDC(.bc * 1000, "0.0", hbc_min2 * 1000, "0.0", " mm"))
                                AddLigneNDC(TABW2 + Bloc("ENCASEY") + "\T60\Ic\i\-y\=\T68" + CritMinFireInNDC(.cay() * 1000, "0.0", encase_min2 * 1000, "0.0", " mm"))
                                AddLigneNDC(TABW2 + Bloc("ENCASEZ") + "\T60\Ic\i\-z\=\T68" + CritMinFireInNDC(.caz() * 1000, "0.0", encase_min2 * 1000, "0.0", " mm"))
                                AddLigneNDC(TABW2 + Bloc("AXISY") + "\T60\Iu\i\-sy\=\T68" + CritMinFireInNDC(csy * 1000, "0.0", us_min2 * 1000, "0.0", " mm"))
                                AddLigneNDC(TABW2 + Bloc("AXISZ") + "\T60\Iu\i\-sz\=\T68" + CritMinFireInNDC(csz * 1000, "0.0", us_min2 * 1000, "0.0", " mm"))
                            ElseIf Not OptionB_OK Then
                                ' Reaching this branch means Option A passed and Option B failed,
                                ' so only the Option A limits are listed.
                                AddLigneNDC(TABW2 + Bloc("FIRECLASSOK") + "\G " + Bloc("OPTIONAOK") + "\g\=")
                                AddLigneNDC(TABW2 + Bloc("DEPTH") + "\T60\Ih\i\-c\=\T68" + CritMinFireInNDC(.hc * 1000, "0.0", hbc_min1 * 1000, "0.0", " mm"))
                                AddLigneNDC(TABW2 + Bloc("WIDTH") + "\T60\Ib\i\-c\=\T68" + CritMinFireInNDC(.bc * 1000, "0.0", hbc_min1 * 1000, "0.0", " mm"))
                                AddLigneNDC(TABW2 + Bloc("ENCASEY") + "\T60\Ic\i\-y\=\T68" + CritMinFireInNDC(.cay() * 1000, "0.0", encase_min1 * 1000, "0.0", " mm"))
                                AddLigneNDC(TABW2 + Bloc("ENCASEZ") + "\T60\Ic\i\-z\=\T68" + CritMinFireInNDC(.caz() * 1000, "0.0", encase_min1 * 1000, "0.0", " mm"))
                                AddLigneNDC(TABW2 + Bloc("AXISY") + "\T60\Iu\i\-sy\=\T68" + CritMinFireInNDC(csy * 1000, "0.0", us_min1 * 1000, "0.0", " mm"))
                                AddLigneNDC(TABW2 + Bloc("AXISZ") + "\T60\Iu\i\-sz\=\T68" + CritMinFireInNDC(csz * 1000, "0.0", us_min1 * 1000, "0.0", " mm"))
                            ElseIf Not OptionA_OK Then
                                ' Reaching this branch means Option B passed and Option A failed,
                                ' so only the Option B limits are listed.
                                AddLigneNDC(TABW2 + Bloc("FIRECLASSOK") + "\G " + Bloc("OPTIONBOK") + "\g\=")
                                AddLigneNDC(TABW2 + Bloc("DEPTH") + "\T60\Ih\i\-c\=\T68" + CritMinFireInNDC(.hc * 1000, "0.0", hbc_min2 * 1000, "0.0", " mm"))
                                AddLigneNDC(TABW2 + Bloc("WIDTH") + "\T60\Ib\i\-c\=\T68" + CritMinFireInNDC(.bc * 1000, "0.0", hbc_min2 * 1000, "0.0", " mm"))
                                AddLigneNDC(TABW2 + Bloc("ENCASEY") + "\T60\Ic\i\-y\=\T68" + CritMinFireInNDC(.cay() * 1000, "0.0", encase_min2 * 1000, "0.0", " mm"))
                                AddLigneNDC(TABW2 + Bloc("ENCASEZ") + "\T60\Ic\i\-z\=\T68" + CritMinFireInNDC(.caz() * 1000, "0.0", encase_min2 * 1000, "0.0", " mm"))
                                AddLigneNDC(TABW2 + Bloc("AXISY") + "\T60\Iu\i\-sy\=\T68" + CritMinFireInNDC(csy * 1000, "0.0", us_min2 * 1000, "0.0", " mm"))
                                AddLigneNDC(TABW2 + Bloc("AXISZ") + "\T60\Iu\i\-sz\=\T68" + CritMinFireInNDC(csz * 1000, "0.0", us_min2 * 1000, "0.0", " mm"))
                            End If
                        End If
                    Else
                        ' For options other than Resistance, the headline names the class as R
                        ' followed by the period, such as R90. The suffix that follows says which
                        ' options passed, using the same three-way choice as above.
                        If Not (period > 30 And period < 240) Then
                            AddLigneNDC(TABW2 + Bloc("FIRERESISTANCE") + "\G R" & period & "\g\= " + Bloc("ISVERIFIEDM"))
                            AddLigneNDC(("\TW2\G" + Bloc("IDENTICALOPTIONS") + "\g\="))
                        ElseIf OptionA_OK And OptionB_OK Then
                            AddLigneNDC(TABW2 + Bloc("FIRERESISTANCE") + "\G R" & period & "\g\= " + Bloc("ISVERIFIEDM") + "\G " _
                                + Bloc("OPTIONSABOK") + "\g\=")
                        ElseIf Not OptionB_OK Then
                            AddLigneNDC(TABW2 + Bloc("FIRERESISTANCE") + "\G R" & period & "\g\= " + Bloc("ISVERIFIEDM") + _
                                "\G " + Bloc("OPTIONAOK") + "\g\=")
                        ElseIf Not OptionA_OK Then
                            AddLigneNDC(TABW2 + Bloc("FIRERESISTANCE") + "\G R" & period & "\g\= " + Bloc("ISVERIFIEDM") + _
                                "\G " + Bloc("OPTIONBOK") + "\g\=")
                        End If

                        ' The Option A title is printed only when the two options are shown
                        ' separately. Otherwise the Option A list that follows stands for both
                        ' options.
                        If period > 30 And period < 240 Then AddTitre(3, Bloc("OPTIONA"))

                        ' Each group starts with the required minimum, rounded to whole
                        ' millimetres with "0", and is followed by the measured values against
                        ' that minimum with one decimal place.
                        AddLigneNDC(TABW2 + Bloc("MINIHCBC") + "\T60\Ih\i\-c\= " + Bloc("AND") + "\I b\i\-c\=\T68" + ">= " + Format(hbc_min1 * 1000, "0") + " mm")
                        AddLigneNDC(TABW2 + Bloc("DEPTH") + "\T60\Ih\i\-c\=\T68" + CritMinFireInNDC(.hc * 1000, "0.0", hbc_min1 * 1000, "0.0", " mm"))
                        AddLigneNDC(TABW2 + Bloc("WIDTH") + "\T60\Ib\i\-c\=\T68" + CritMinFireInNDC(.bc * 1000, "0.0", hbc_min1 * 1000, "0.0", " mm"))

                        ' The blank lines separate the dimension, encasement and axis-distance
                        ' groups of each option.
                        SauteLigne()

                        AddLigneNDC(TABW2 + Bloc("MINIENCASE") + "\T60\Ic\i\=\T68" + ">= " + Format(encase_min1 * 1000, "0") + " mm")
                        AddLigneNDC(TABW2 + Bloc("ENCASEY") + "\T60\Ic\i\-y\=\T68" + CritMinFireInNDC(.cay() * 1000, "0.0", encase_min1 * 1000, "0.0", " mm"))
                        AddLigneNDC(TABW2 + Bloc("ENCASEZ") + "\T60\Ic\i\-z\=\T68" + CritMinFireInNDC(.caz() * 1000, "0.0", encase_min1 * 1000, "0.0", " mm"))

                        SauteLigne()

                        AddLigneNDC(TABW2 + Bloc("MINIUS") + "\T60\Iu\i\-s\=\T68" + ">= " + Format(us_min1 * 1000, "0") + " mm")
                        AddLigneNDC(TABW2 + Bloc("AXISY") + "\T60\Iu\i\-sy\=\T68" + CritMinFireInNDC(csy * 1000, "0.0", us_min1 * 1000, "0.0", " mm"))
                        AddLigneNDC(TABW2 + Bloc("AXISZ") + "\T60\Iu\i\-sz\=\T68" + CritMinFireInNDC(csz * 1000, "0.0", us_min1 * 1000, "0.0", " mm"))

                        ' Option B is listed only within the range where the options differ. For a
                        ' period of 30 or 240 minutes and above, only the Option A limits appear
                        ' in this branch.
                        If period > 30 And period < 240 Then
                            AddTitre(3, Bloc("OPTIONB"))
                            AddLigneNDC(TABW2 + Bloc("MINIHCBC") + "\T60\Ih\i\-c\= " + Bloc("AND") + "\I b\i\-c\=\T68" + ">= " + Format(hbc_min2 * 1000, "0") + " mm")
                            AddLigneNDC(TABW2 + Bloc("DEPTH") + "\T60\Ih\i\-c\=\T68" + CritMinFireInNDC(.hc * 1000, "0.0", hbc_min2 * 1000, "0.0", " mm"))
                            AddLigneNDC(TABW2 + Bloc("WIDTH") + "\T60\Ib\i\-c\=\T68" + CritMinFireInNDC(.bc * 1000, "0.0", hbc_min2 * 1000, "0.0", " mm"))

                            SauteLigne()

                            AddLigneNDC(TABW2 + Bloc("MINIENCASE") + "\T60\Ic\i\=\T68" + ">= " + Format(encase_min2 * 1000, "0") + " mm")
                            AddLigneNDC(TABW2 + Bloc("ENCASEY") + "\T60\Ic\i\-y\=\T68" + CritMinFireInNDC(.cay() * 1000, "0.0", encase_min2 * 1000, "0.0", " mm"))
                            AddLigneNDC(TABW2 + Bloc("ENCASEZ") + "\T60\Ic\i\-z\=\T68" + CritMinFireInNDC(.caz() * 1000, "0.0", encase_min2 * 1000, "0.0", " mm"))

                            SauteLigne()

                            AddLigneNDC(TABW2 + Bloc("MINIUS") + "\T60\Iu\i\-s\=\T68" + ">= " + Format(us_min2 * 1000, "0") + " mm")
                            AddLigneNDC(TABW2 + Bloc("AXISY") + "\T60\Iu\i\-sy\=\T68" + CritMinFireInNDC(csy * 1000, "0.0", us_min2 * 1000, "0.0", " mm"))
                            AddLigneNDC(TABW2 + Bloc("AXISZ") + "\T60\Iu\i\-sz\=\T68" + CritMinFireInNDC(csz * 1000, "0.0", us_min2 * 1000, "0.0", " mm"))
                        End If
                    End If

                Else 'Not FireSatisfied

                    ' minimum condition for fire depending on options
                    If fire_resistanceOK Then
                        ' Inside the failure branch both options have failed, so with the
                        ' Resistance option the headline states that both options fail within the
                        ' range, or simply that the requirement is not met outside it.
                        If period > 30 And period < 240 Then
                            AddLigneNDC(TABW2 + Bloc("FIREREQUIRED") + " " + Bloc("ISNOVERIFIEDM") + "\G " + Bloc("OPTIONSABNOTOK") + "\g\=")
                        Else
                            AddLigneNDC("\TW2\G" + Bloc("FIREREQUIRED") + " " + Bloc("ISNOTVERIFIEDM") + "\g\=")
                        End If

                    ElseIf period = 30 Then
                        ' For any non-Resistance option, a failure is announced only when the
                        ' period is exactly 30 minutes. At other periods nothing is written here.
                        AddLigneNDC("\TW2\G" + Bloc("NOFIRECLASS") + " " + Bloc("ISNOVERIFIEDM") + "\g\=")
                    End If

                    ' The failing criteria are listed only for the Resistance option, or for the
                    ' Thickness_Dimensions_Load option at 30 minutes. This is the same condition
                    ' that later enables the synthesis when the section fails.
                    If fire_resistanceOK Or (options_OK And period = 30) Then

                        ' FireSatisfied is False here, so Option A has always failed and this
                        ' block always runs. The title depends on the period, in the same way as
                        ' in the passing branch.
                        If Not OptionA_OK Then

                            If period > 30 And period < 240 Then
                                AddTitre(3, Bloc("OPTIONA"))
                            Else
                                AddLigneNDC("\TW2\G" + Bloc("IDENTICALOPTIONS") + "\g\=")
                            End If

                            ' Only the criteria that failed are printed, each against its Option A
                            ' minimum. This points the reader straight to the dimensions that need
                            ' to grow.
                            If Not HC_minA Then _
                                AddLigneNDC(TABW2 & Bloc("DEPTH") + "\T60\Ih\i\-c\=\T68" + CritMinFireInNDC(.hc * 1000, "0.0", hbc_min1 * 1000, "0.0", " mm"))

                            If Not BC_minA Then _
                                AddLigneNDC(TABW2 & Bloc("WIDTH") + "\T60\Ib\i\-c\=\T68" + CritMinFireInNDC(.bc * 1000, "0.0", hbc_min1 * 1000, "0.0", " mm"))

                            If Not ENCASEY_min1 Then _
                                AddLigneNDC(TABW2 & Bloc("ENCASEY") + "\T60\Ic\i\-y\=\T68" + CritMinFireInNDC(.cay() * 1000, "0.0", encase_min1 * 1000, "0.0", " mm"))

                            If Not ENCASEZ_min1 Then _
                                AddLigneNDC(TABW2 & Bloc("ENCASEZ") + "\T60\Ic\i\-z\=\T68" + CritMinFireInNDC(.caz() * 1000, "0.0", encase_min1 * 1000, "0.0", " mm"))

                            If Not US_minA Then _
                                AddLigneNDC(TABW2 & Bloc("AXISY") + "\T60\Iu\i\-sy\=\T68" + CritMinFireInNDC(csy * 1000, "0.0", us_min1 * 1000, "0.0", " mm"))

                            If Not USY_min1 Then _
                                AddLigneNDC(TABW2 & Bloc("AXISZ") + "\T60\Iu\i\-sz\=\T68" + CritMinFireInNDC(csz * 1000, "0.0", us_min1 * 1000, "0.0", " mm"))

                        End If

                        ' Option B has also always failed here, so its failing criteria are added
                        ' whenever the period lies strictly between 30 and 240 minutes.
                        If period > 30 And period < 240 And Not OptionB_OK Then

                            AddTitre(3, Bloc("OPTIONB"))

                            If Not HC_minB Then _
                                AddLigneNDC(TABW2 & Bloc("DEPTH") + "\T60\Ih\i\-c\=\T68" + CritMinFireInNDC(.hc * 1000, "0.0", hbc_min2 * 1000, "0.0", " mm"))

                            If Not BC_minB Then _
                                AddLigneNDC(TABW2 & Bloc("WIDTH") + "\T60\Ib\i\-c\=\T68" + CritMinFireInNDC(.bc * 1000, "0.0", hbc_min2 * 1000, "0.0", " mm"))

                            If Not ENCASEY_min2 Then _
                                AddLigneNDC(TABW2 & Bloc("ENCASEY") + "\T60\Ic\i\-y\=\T68" + CritMinFireInNDC(.cay() * 1000, "0.0", encase_min2 * 1000, "0.0", " mm"))

                            If Not ENCASEZ_min2 Then _
                                AddLigneNDC(TABW2 & Bloc("ENCASEZ") + "\T60\Ic\i\-z\=\T68" + CritMinFireInNDC(.caz() * 1000, "0.0", encase_min2 * 1000, "0.0", " mm"))


                            If Not US_minB Then _
                                AddLigneNDC(TABW2 & Bloc("AXISY") + "\T60\Iu\i\-sy\=\T68" + CritMinFireInNDC(csy * 1000, "0.0", us_min2 * 1000, "0.0", " mm"))

                            If Not USZ_min2 Then _
                                AddLigneNDC(TABW2 & Bloc("AXISZ") + "\T60\Iu\i\-sz\=\T68" + CritMinFireInNDC(csz * 1000, "0.0", us_min2 * 1000, "0.0", " mm"))

                        End If
                    End If
                End If

            End If

            ' Synthesis
            If NiveauNDC <> Enum_NiveauDetailNDC.None And (FireSatisfied Or fire_resistanceOK Or _
                (options_OK And period = 30)) Then

                ' The synthesis is written for any level except None, when the section passes, or
                ' for a failure under the Resistance option or under the Thickness option at 30
                ' minutes. A page break comes first only at the detailed levels, where the detail
                ' lists above have already filled the current page.
                If NiveauNDC <> Enum_NiveauDetailNDC.Synthese Then SautePage()
                AddTitre(2, Bloc("SYNTHESIS"))
                ' The class is written as R followed by the requested period, whether or not the
                ' check passed.
                AddLigneNDC(TABW2 & Bloc("FIRECLASS") + "\T60R" & period)
                SauteLigne()

                ' Within the range, all six criteria are listed against the Option A limits,
                ' followed by the Option B label. Outside the range, the identical-options label
                ' is used instead. In both cases, the shared lines after this If supply the
                ' remaining list.
                If period > 30 And period < 240 Then

                    AddLigneNDC(("\TW2\I" + Bloc("OPTIONA") + "\i\="))
                    AddLigneNDC(TABW2 & Bloc("DEPTH") + "\T60\Ih\i\-c\= \T68" + CritMinFireInNDC(.hc * 1000, "0.0", hbc_min1 * 1000, "0.0", " mm"))
                    AddLigneNDC(TABW2 & Bloc("WIDTH") + "\T60\Ib\i\-c\=\T68" + CritMinFireInNDC(.bc * 1000, "0.0", hbc_min1 * 1000, "0.0", " mm"))
                    AddLigneNDC(TABW2 & Bloc("ENCASEY") + "\T60\Ic\i\-y\=\T68" + CritMinFireInNDC(.cay() * 1000, "0.0", encase_min1 * 1000, "0.0", " mm"))
                    AddLigneNDC(TABW2 & Bloc("ENCASEZ") + "\T60\Ic\i\-z\=\T68" + CritMinFireInNDC(.caz() * 1000, "0.0", encase_min1 * 1000, "0.0", " mm"))
                    AddLigneNDC(TABW2 & Bloc("AXISY") + "\T60\Iu\i\-sy\=\T68" + CritMinFireInNDC(csy * 1000, "0.0", us_min1 * 1000, "0.0", " mm"))
                    AddLigneNDC(TABW2 & Bloc("AXISZ") + "\T60\Iu\i\-sz\=\T68" + CritMinFireInNDC(csz * 1000, "0.0", us_min1 * 1000, "0.0", " mm"))

                    SauteLigne()
                    AddLigneNDC(("\TW2\I" + Bloc("OPTIONB") + "\i\="))
                Else
                    AddLigneNDC(("\TW2\I" + Bloc("IDENTICALOPTIONS") + "\i\="))
                End If

                ' These six lines always use the Option B limits, so outside the range the list
                ' shown under the identical-options label compares against the *2 minimums. The
                ' caller is expected to pass limits that match for such periods.
                AddLigneNDC(TABW2 & Bloc("DEPTH") + "\T60\Ih\i\-c\=\T68" + CritMinFireInNDC(.hc * 1000, "0.0", hbc_min2 * 1000, "0.0", " mm"))
                AddLigneNDC(TABW2 & Bloc("WIDTH") + "\T60\Ib\i\-c\=\T68" + CritMinFireInNDC(.bc * 1000, "0.0", hbc_min2 * 1000, "0.0", " mm"))
                AddLigneNDC(TABW2 & Bloc("ENCASEY") + "\T60\Ic\i\-y\=\T68" + CritMinFireInNDC(.cay() * 1000, "0.0", encase_min2 * 1000, "0.0", " mm"))
                AddLigneNDC(TABW2 & Bloc("ENCASEZ") + "\T60\Ic\i\-z\=\T68" + CritMinFireInNDC(.caz() * 1000, "0.0", encase_min2 * 1000, "0.0", " mm"))
                AddLigneNDC(TABW2 & Bloc("AXISY") + "\T60\Iu\i\-sy\=\T68" + CritMinFireInNDC(csy * 1000, "0.0", us_min2 * 1000, "0.0", " mm"))
                AddLigneNDC(TABW2 & Bloc("AXISZ") + "\T60\Iu\i\-sz\=\T68" + CritMinFireInNDC(csz * 1000, "0.0", us_min2 * 1000, "0.0", " mm"))

            End If

        End With

    End Sub

#End Region

End Module
