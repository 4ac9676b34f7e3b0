Imports Cti.Analyse2D

Partial Module Mod_CalculationSheet

    ''' <summary>
    ''' Ajoute l'édition de la section
    ''' </summary>
    ''' <param name="MyMember"></param>
    ''' <remarks></remarks>
    Private Sub EditionCompositeSection(ByVal MyMember As cls_Member)

        Dim Dico As New Dictionary(Of String, String)

        'Ouverture du fichier
        Dim m_file As New cls_LinesOfFile(GetLanguageNDCFileName(), "#NDCSECTION")

        'Création du dictionnaire
        m_file.CreationBloc(Dico)

        'Ajout du titre
        AddTitre(2, Dico("SECTION"))

        'Section
        AddImageNdC("COMPOSITE", 40, 25, True, Dico("SECTION"), "")

        'Géométrie principale
        '-------------------------

        Select Case MyMember.CompositeSection.ElementType

            Case Enum_ElementTypes.FullyEncased, Enum_ElementTypes.PartiallyEncased

                ' For fully and partially encased sections, the height h and width b are
                ' multiplied by kLengthUnits(2) and printed with no decimals next to the
                ' hard-coded mm label. Circular_I and CHS_I sections print a single outside
                ' diameter instead. Any other element type prints no geometry line, but the blank
                ' line after the Select still follows.
                AddLigneNDC(TABW2 + Dico("HEIGHT") + " :" + BSL + "T40" + "h = " + Format(MyMember.CompositeSection.h() * kLengthUnits(2), "0") + " mm")
                AddLigneNDC(TABW2 + Dico("WIDTH") + " :" + BSL + "T40" + "b = " + Format(MyMember.CompositeSection.b() * kLengthUnits(2), "0") + " mm")
            Case Enum_ElementTypes.Circular_I, Enum_ElementTypes.CHS_I
                ' Both circular types use the same Dext() value. Only CHS_I goes on to print the
                ' tube label, the confinement choice and the tube's own property block below.
                AddLigneNDC(TABW2 + Dico("EXTDIAMETER") + " :" + BSL + "T40" + "D" + BSL + "-ext" + BSL + "= = " + Format(MyMember.CompositeSection.Dext() * kLengthUnits(2), "0") + " mm")

        End Select
        ' The blank line is written whatever the element type, so the layout stays the same even
        ' when no geometry line was printed.
        SauteLigne()

        'Informations sur les CHS
        If MyMember.CompositeSection.ElementType = Enum_ElementTypes.CHS_I Then

            ' The two branches differ only in the dictionary word appended after the tube's range
            ' and label. IsColdFormedHS chooses COLDFORMED or HOTFINISHED.
            If MyMember.CompositeSection.CHS_Exterior.IsColdFormedHS Then
                AddLigneNDC(TABW2 + Dico("EXTCHS") + " :" + BSL + "T40" + MyMember.CompositeSection.CHS_Exterior.Gamme + " " + MyMember.CompositeSection.CHS_Exterior.Etiquette + " (" + Dico("COLDFORMED") + ")")
            Else
                AddLigneNDC(TABW2 + Dico("EXTCHS") + " :" + BSL + "T40" + MyMember.CompositeSection.CHS_Exterior.Gamme + " " + MyMember.CompositeSection.CHS_Exterior.Etiquette + " (" + Dico("HOTFINISHED") + ")")
            End If

            ' This spacing is only written for CHS_I, because the tube line above exists only for
            ' that type.
            SauteLigne()

        End If

        'Profilé
        AddLigneNDC(TABW2 + Dico("PROFILE") + " :" + BSL + "T40" + MyMember.CompositeSection.Section.Etiquette)

        ' The confinement answer is printed only for CHS_I. It reads lConfinementCHS and maps True
        ' to the YES entry and False to the NON entry of the dictionary block.
        If MyMember.CompositeSection.ElementType = Enum_ElementTypes.CHS_I Then
            SauteLigne()
            If MyMember.CompositeSection.lConfinementCHS Then
                AddLigneNDC(TABW2 + Dico("CONFINEMENTTAKEN") + " :" + BSL + "T55" + Dico("YES"))
            Else
                AddLigneNDC(TABW2 + Dico("CONFINEMENTTAKEN") + " :" + BSL + "T55" + Dico("NON"))
            End If
        End If

        'Propriétés du CHS
        If MyMember.CompositeSection.ElementType = Enum_ElementTypes.CHS_I Then

            ' This block describes the outer tube (CHS_Exterior). The general PROPERTIES block
            ' further down always describes the inner profile (Section), so a CHS_I member gets
            ' both.
            AddTitre(3, Dico("CHSPROPERTIES") + " :")

            'Propriétés communes à tous les profilés (Manuel 8.2)
            OldindDimensionUnit = indDimensionUnit
            ' The previous unit index is stored in OldindDimensionUnit, then indDimensionUnit is
            ' forced to 1 before the GetStringInUnit calls. The cm, cm² and cm⁴ labels in these
            ' lines are hard-coded text written next to values formatted under that setting.
            indDimensionUnit = 1
            ' The area column reads CHS_Exterior.Area. The mass per metre on the same line is
            ' RHOACIER multiplied by CHS_Exterior.Area, formatted to three decimals.
            AddLigneNDC(BSL + "T20" + " A" + BSL + "T25 = " & GetStringInUnit(MyMember.CompositeSection.CHS_Exterior.Area, Enum_TypeOfVariable.Surface, False) & " cm" & BSL + "+2" & BSL + "=" & BSL + "T60 m" & BSL + "T65 = " & Format(RHOACIER * MyMember.CompositeSection.CHS_Exterior.Area, "0.000") & " kg/m")
            ' For a circular tube the y and z values are equal, so one y-axis figure is printed
            ' for both axes. The same holds for the inertia and section moduli lines that follow.
            AddLigneNDC(BSL + "T20" + " A" + BSL + "-v,y" + BSL + "= = A" & BSL & "-v,z" & BSL & "=" & BSL & "T25 = " & GetStringInUnit(MyMember.CompositeSection.CHS_Exterior.Avy, Enum_TypeOfVariable.Surface, False) & " cm" & BSL & "+2" & BSL & "=")
            AddLigneNDC(BSL + "T20" + " I" + BSL + "-y" & BSL & "= = I" & BSL & "-z" & BSL & "=" & BSL & "T25 = " & GetStringInUnit(MyMember.CompositeSection.CHS_Exterior.Iyy, Enum_TypeOfVariable.InertiaCM4, False) & " cm" & BSL & "+4" & BSL & "=")
            AddLigneNDC(BSL + "T20" + " W" + BSL + "-el,y" & BSL & "= = W" & BSL & "-el,z" & BSL & "=" & BSL & "T25 = " & GetStringInUnit(MyMember.CompositeSection.CHS_Exterior.Wely, Enum_TypeOfVariable.InertiaModulusCM3, False) & " cm" & BSL & "+3" & BSL & "=")
            AddLigneNDC(BSL + "T20" + " W" + BSL + "-pl,y" & BSL & "= = W" & BSL & "-pl,z" & BSL & "=" & BSL & "T25 = " & GetStringInUnit(MyMember.CompositeSection.CHS_Exterior.Wply, Enum_TypeOfVariable.InertiaModulusCM3, False) & " cm" & BSL & "+3" & BSL & "=")

            ' The mechanical lines that follow read the steel of the outer tube through the local
            ' alias p.
            AddTitre(3, Dico("CHSMECHANICAL") + " :")

            ' p only shortens the repeated CHS_Exterior references. It is cleared again once the
            ' tube's mechanical lines are written.
            Dim p As cls_Section = MyMember.CompositeSection.CHS_Exterior
            '----------------------------------

            'Nuance d'acier à utiliser
            AddLigneNDC(TABW2 + Dico("GRADE") + " :" + BSL + "T40" + p.AcierNew.Nuance & " - " & p.AcierNew.Qualite)

            'Norme d'acier à utiliser
            AddLigneNDC(TABW2 + Dico("NORM") + " :" + BSL + "T40" + HSSteelBase.NormeStd(p.AcierNew.iStandard - 1))

            'Limite élastique de l'acier
            AddLigneNDC(BSL + "T40" + "f" & BSL & "-y" & BSL & "= = " & Format(p.LimiteFy / 1000, "0") & " MPa")

            'Contrainte de référence pour le voilement local
            Dim m_Se As Double = Math.Sqrt(235000 / MyMember.CompositeSection.CHS_Exterior.LimiteFy())
            ' Se is the square root of 235000 divided by the tube's LimiteFy. LimiteFy is printed
            ' divided by 1000 as MPa, so 235000 is 235 MPa on the same scale. For example, fy =
            ' 355000 gives sqrt(0.662) = 0.81. The grade standard above indexes
            ' HSSteelBase.NormeStd with iStandard - 1, so iStandard is treated as 1-based.
            AddLigneNDC(BSL + "T40" + BSL + "Se" & BSL & "s = " & Format(m_Se, "0.00"))

            ' Setting p to Nothing only drops this local reference. The CompositeSection still
            ' holds the tube object.
            p = Nothing

        End If

        'Propriétés générales
        '-------------------
        AddTitre(3, Dico("PROPERTIES") + " :")

        'Propriétés communes à tous les profilés (Manuel 8.2)
        OldindDimensionUnit = indDimensionUnit
        ' indDimensionUnit is forced to 1 again here because the general block runs for every
        ' element type, including those that skipped the CHS block. The earlier value is copied
        ' into OldindDimensionUnit first.
        indDimensionUnit = 1
        ' The area and the mass per metre come from the inner profile, Section. The mass is
        ' RHOACIER times Section.Area, formatted to three decimals.
        AddLigneNDC(BSL + "T20" + " A" + BSL + "T25 = " & GetStringInUnit(MyMember.CompositeSection.Section.Area, Enum_TypeOfVariable.Surface, False) & " cm" & BSL + "+2" & BSL + "=" & BSL + "T60 m" & BSL + "T65 = " & Format(RHOACIER * MyMember.CompositeSection.Section.Area, "0.000") & " kg/m")
        ' Avy is read as a property, but Avz takes MyMember.ECFactors.Eta as an argument. The z
        ' shear area therefore depends on the member's factors, not only on the profile.
        AddLigneNDC(BSL + "T20" + " A" + BSL + "-v,y" + BSL + "=" & BSL + "T25 = " & GetStringInUnit(MyMember.CompositeSection.Section.Avy, Enum_TypeOfVariable.Surface, False) & " cm" & BSL + "+2" & BSL + "=" & BSL + "T60 A" & BSL & "-v,z" & BSL & "=" & BSL & "T65 = " & GetStringInUnit(MyMember.CompositeSection.Section.Avz(MyMember.ECFactors.Eta), Enum_TypeOfVariable.Surface, False) & " cm" & BSL & "+2" & BSL & "=")
        ' Unlike the tube block, each line here prints separate y and z values, in two columns of
        ' the same line.
        AddLigneNDC(BSL + "T20" + " I" + BSL + "-y" & BSL & "=" & BSL & "T25 = " & GetStringInUnit(MyMember.CompositeSection.Section.Iyy, Enum_TypeOfVariable.InertiaCM4, False) & " cm" & BSL + "+4" & BSL + "=" & BSL + "T60 I" & BSL & "-z" & BSL & "=" & BSL & "T65 = " & GetStringInUnit(MyMember.CompositeSection.Section.Izz, Enum_TypeOfVariable.InertiaCM4, False) & " cm" & BSL & "+4" & BSL & "=")
        AddLigneNDC(BSL + "T20" + " W" + BSL + "-el,y" & BSL & "=" & BSL & "T25 = " & GetStringInUnit(MyMember.CompositeSection.Section.Wely, Enum_TypeOfVariable.InertiaModulusCM3, False) & " cm" & BSL + "+3" & BSL + "=" & BSL + "T60 W" & BSL & "-el,z" & BSL & "=" & BSL & "T65 = " & GetStringInUnit(MyMember.CompositeSection.Section.Welz, Enum_TypeOfVariable.InertiaModulusCM3, False) & " cm" & BSL & "+3" & BSL & "=")
        AddLigneNDC(BSL + "T20" + " W" + BSL + "-pl,y" & BSL & "=" & BSL & "T25 = " & GetStringInUnit(MyMember.CompositeSection.Section.Wply, Enum_TypeOfVariable.InertiaModulusCM3, False) & " cm" & BSL + "+3" & BSL + "=" & BSL + "T60 W" & BSL & "-pl,z" & BSL & "=" & BSL & "T65 = " & GetStringInUnit(MyMember.CompositeSection.Section.Wplz, Enum_TypeOfVariable.InertiaModulusCM3, False) & " cm" & BSL & "+3" & BSL & "=")

        'Valeur de Se
        Dim Se As Double = Math.Sqrt(235000 / MyMember.CompositeSection.Section.LimiteFy)

        'Avertissement rendu obsolete avec le EC4 1-1 2004
        If MyMember.ElementType = Enum_ElementTypes.PartiallyEncased Then
            ' This applies only when MyMember.ElementType is PartiallyEncased. The flange ratio
            ' Bf/Tf is compared with 44·Se within 0.00001, and a match prints the equality form.
            ' For example, Se = 0.81 gives a limit of 35.6, so Bf = 300 with Tf = 19 gives 15.79.
            ' That ratio fails the equality test and prints the "<" form with the limit.
            If Math.Abs(MyMember.CompositeSection.Section.Bf / MyMember.CompositeSection.Section.Tf - 44 * Se) <= 0.00001 Then 'Egalite
                AddLigneNDC(BSL + "T20b/t" & BSL & "-f" & BSL & "= = " & Format(MyMember.CompositeSection.Section.Bf / MyMember.CompositeSection.Section.Tf, "0.00") & " = 44" & BSL & "Se" & BSL & "s (EN 1994-1-1 " & Dico("TABLE") & " 6.3)")
            ElseIf MyMember.CompositeSection.Section.Bf / MyMember.CompositeSection.Section.Tf < 44 * Se Then
                ' When the ratio exceeds 44·Se, neither branch runs and no flange line is written.
                AddLigneNDC(BSL + "T20b/t" & BSL & "-f" & BSL & "= = " & Format(MyMember.CompositeSection.Section.Bf / MyMember.CompositeSection.Section.Tf, "0.00") & " < 44" & BSL & "Se" & BSL & "s = " & Format(44 * Se, "0.00") & " (EN 1994-1-1 " & Dico("TABLE") & " 6.3)")
            End If
        End If

        ' The blank line closes the geometric properties block for all element types.
        SauteLigne()

        'Propriétés mécaniques
        '-----------------------------

        AddTitre(3, Dico("MECHANICAL") + " :")

        ' q only shortens the repeated Section references, in the same way p did for the tube.
        Dim q As cls_Section = MyMember.CompositeSection.Section
        'Nuance d'acier à utiliser
        AddLigneNDC(TABW2 + Dico("GRADE") + " :" + BSL + "T40" + q.AcierNew.Nuance & " - " & q.AcierNew.Qualite)

        'Norme d'acier à utiliser
        Dim m_Version As Double = VersionMEMBER.Principal + VersionMEMBER.Secondaire / 10 + VersionMEMBER.Revision / 100
        ' m_Version is Principal + Secondaire/10 + Revision/100; for example, 2, 1 and 5 give
        ' 2.15. When that value reaches VERSIONS(43) and the grade's iStandard is 20, the last
        ' entry of NewSteelBase.NormeStd is printed instead of entry 19.
        If m_Version >= VERSIONS(43) AndAlso q.AcierNew.iStandard = 20 Then
            AddLigneNDC(TABW2 + Dico("NORM") + " :" + BSL + "T40" + NewSteelBase.NormeStd(NewSteelBase.NormeStd.Count - 1))
        Else
            ' In every other case, iStandard is used as a 1-based index, so 1 prints NormeStd(0).
            AddLigneNDC(TABW2 + Dico("NORM") + " :" + BSL + "T40" + NewSteelBase.NormeStd(q.AcierNew.iStandard - 1))
        End If

        'Limite élastique de l'acier

        'Semelle
        AddLigneNDC(TABW2 + Dico("FLANGE") + " :" + BSL + "T40" + "f" & BSL & "-y" & BSL & "= = " & Format(q.AcierNew.LimiteFy(q.Tf) / 1000, "0") & " MPa")

        'Ame
        AddLigneNDC(TABW2 + Dico("WEB") + " :" + BSL + "T40" + "f" & BSL & "-y" & BSL & "= = " & Format(q.AcierNew.LimiteFy(q.Tw) / 1000, "0") & " MPa")

        'Générale
        AddLigneNDC(TABW2 + Dico("SECTION") + " :" + BSL + "T40" + "f" & BSL & "-y" & BSL & "= = " & Format(q.LimiteFy / 1000, "0") & " MPa")

        'Contrainte de référence pour le voilement local
        AddLigneNDC(BSL + "T40" + BSL + "Se" & BSL & "s = " & Format(Se, "0.00"))

        ' After this point, the flange, web and section yield strengths have been printed. The
        ' flange and web values come from LimiteFy called with Tf and Tw, so they can differ when
        ' the grade's strength depends on thickness.
        q = Nothing

        'Bétons
        '-----------------------------
        AddTitre(3, Dico("CONCRETE"))

        'Classe de béton
        '--------------------

        If MyMember.CompositeSection.ElementType <> Enum_ElementTypes.CHS_I Then

            'Classe structurale
            AddLigneNDC(TABW2 + Dico("STRUCTURALCLASS") + " :" + BSL + "T40" + str_StructuralClass(MyMember.CompositeSection.StructuralClass))
            ' The concrete cover, bar, table and steel-percentage parts run only when the element
            ' type is not CHS_I. The contribution ratio and the concrete class further down run
            ' for every type.
            SauteLigne()
            'Classe d'exposition
            AddLigneNDC(TABW2 + Dico("EXPOSURECLASS") + " :" + BSL + "T40" + str_ExposureClass(MyMember.CompositeSection.ExposureClass))
            ' The structural class and the exposure class set here are the same two values passed,
            ' with ind_dLongBars, to Cnom just below.
            SauteLigne()

            'Enrobage nominal
            '-------------------
            Dim m_Cnom As Double = Cnom(MyMember.CompositeSection.StructuralClass, MyMember.CompositeSection.ExposureClass, MyMember.CompositeSection.ind_dLongBars)

            'Valeur
            AddLigneNDC(TABW2 + Dico("CNOM") + " :")
            ' The printed formula states cnom = cmin + Δcdev. Only the total from Cnom is shown
            ' here, scaled by kLengthUnits(2) and rounded to whole millimetres.
            AddLigneNDC(BSL + "T40" + "c" & BSL & "-nom" & BSL & "= = c" & BSL & "-min" & BSL & "= + " & BSL & "SD" & BSL & "sc" & BSL & "-dev" & BSL & "= = " & Format(m_Cnom * kLengthUnits(2), "0") & " mm")
            ' The detail line that follows does not read a stored minimum cover. It prints
            ' c_min,dur as the displayed cnom minus 10. For example, cnom = 35 mm prints c_min,dur
            ' = 25 mm, which stays consistent with the fixed 10 mm Δcdev line after it.
            SauteLigne()

            'Détails
            AddLigneNDC(TABW2 + Dico("WHERE") + " : " + BSL + "T20" + Dico("CMIN") + " :" + BSL + "T55" + "c" & BSL & "-min,dur" & BSL & "= = " & Format(m_Cnom * kLengthUnits(2) - 10, "0") & " mm (EN 1992-1-1 " & Dico("TABLE") & " 4.4)")
            ' The 10 mm tolerance is literal text in this line, not a variable.
            AddLigneNDC(BSL + "T20" + " " + Dico("CDEV") + " :" + BSL + "T55 " + BSL + "SD" & BSL & "sc" & BSL & "-dev" & BSL & "= = 10mm (EN 1992-1-1 4.4.1.3 (3))")
            SauteLigne()

            ' Each cover check below prints a line only when the actual value equals or exceeds
            ' the limit. A smaller value leaves the line out entirely.
            Select Case MyMember.CompositeSection.ElementType

                Case Enum_ElementTypes.FullyEncased, Enum_ElementTypes.PartiallyEncased

                    'Valeur de C s,y
                    AddLigneNDC(TABW2 + Dico("CSY") + " :")
                    ' The difference is scaled by kLengthUnits(2) before the 0.00001 tolerance
                    ' test, so equality is judged in display units. A match prints "= cnom";
                    ' otherwise IsGreater decides whether the ">" form with the cnom value is
                    ' printed.
                    If Math.Abs(MyMember.CompositeSection.csy - m_Cnom) * kLengthUnits(2) <= 0.00001 Then
                        AddLigneNDC(BSL + "T40" + "c" & BSL & "-s,y" & BSL & "= = " & Format(MyMember.CompositeSection.csy * kLengthUnits(2), "0") & " mm = c" & BSL & "-nom" & BSL & "=")
                    ElseIf IsGreater(MyMember.CompositeSection.csy, m_Cnom) Then
                        AddLigneNDC(BSL + "T40" + "c" & BSL & "-s,y" & BSL & "= = " & Format(MyMember.CompositeSection.csy * kLengthUnits(2), "0") & " mm > c" & BSL & "-nom" & BSL & "= = " & Format(m_Cnom * kLengthUnits(2), "0") & " mm")
                    End If

                    'Valeur de C s,z
                    If MyMember.ElementType = Enum_ElementTypes.FullyEncased Then
                        ' The z-direction cover csz is checked only when MyMember.ElementType is
                        ' FullyEncased. The partially encased case prints ef instead.
                        If Math.Abs(MyMember.CompositeSection.csz - m_Cnom) * kLengthUnits(2) <= 0.00001 Then
                            AddLigneNDC(BSL + "T40" + "c" & BSL & "-s,z" & BSL & "= = " & Format(MyMember.CompositeSection.csz * kLengthUnits(2), "0") & " mm = C" & BSL & "-nom" & BSL & "=")
                        ElseIf IsGreater(MyMember.CompositeSection.csz, m_Cnom) Then
                            AddLigneNDC(BSL + "T40" + "c" & BSL & "-s,z" & BSL & "= = " & Format(MyMember.CompositeSection.csz * kLengthUnits(2), "0") & " mm > C" & BSL & "-nom" & BSL & "= = " & Format(m_Cnom * kLengthUnits(2), "0") & " mm")
                        End If
                    End If

                    'Valeur de e f 
                    If MyMember.ElementType = Enum_ElementTypes.PartiallyEncased Then
                        SauteLigne()
                        AddLigneNDC(TABW2 + Dico("EF") + " :")
                        ' ef is scaled like the other lengths and printed without a comparison.
                        AddLigneNDC(BSL + "T55e" & BSL & "-f" & BSL & "= = " & Format(MyMember.CompositeSection.ef * kLengthUnits(2), "0") & " mm")
                    End If

                    ' The concrete cover to the steel profile applies only to fully encased
                    ' sections. Its limit is built in display units, not in model units.
                    If MyMember.ElementType = Enum_ElementTypes.FullyEncased Then

                        SauteLigne()
                        'Valeur de c a,y et c a,z
                        AddLigneNDC(TABW2 + Dico("CAY") + " (EN 1994-1-1 6.7.5.1) :")
                        'Profondeur minimale
                        Dim m_cay As Double = Math.Max(40, MyMember.CompositeSection.Section.Bf * kLengthUnits(2) / 6)

                        ' m_cay is max(40, Bf·kLengthUnits(2)/6). For example, a scaled flange
                        ' width of 300 gives max(40, 50) = 50. cay() is scaled before the equality
                        ' test and before IsGreater against m_cay.
                        If Math.Abs(MyMember.CompositeSection.cay() * kLengthUnits(2) - m_cay) <= 0.00001 Then
                            AddLigneNDC(BSL + "T40" + "c" & BSL & "-a,y" & BSL & "= = " & Format(MyMember.CompositeSection.cay() * kLengthUnits(2), "0") & " mm = max(40mm; b/6)")
                        ElseIf IsGreater(MyMember.CompositeSection.cay() * kLengthUnits(2), m_cay) Then
                            AddLigneNDC(BSL + "T40" + "c" & BSL & "-a,y" & BSL & "= = " & Format(MyMember.CompositeSection.cay() * kLengthUnits(2), "0") & " mm > max(40mm; b/6) = " & Format(m_cay, "0.0") & " mm")
                        End If

                        ' caz is checked against the same m_cay limit, which is derived from the
                        ' flange width Bf, not from a separate z-direction value.
                        If Math.Abs(MyMember.CompositeSection.caz() * kLengthUnits(2) - m_cay) <= 0.00001 Then
                            AddLigneNDC(BSL + "T40" + "c" & BSL & "-a,z" & BSL & "= = " & Format(MyMember.CompositeSection.caz() * kLengthUnits(2), "0") & " mm = max(40mm; b/6)")
                        ElseIf IsGreater(MyMember.CompositeSection.caz() * kLengthUnits(2), m_cay) Then
                            AddLigneNDC(BSL + "T40" + "c" & BSL & "-a,z" & BSL & "= = " & Format(MyMember.CompositeSection.caz() * kLengthUnits(2), "0") & " mm > max(40mm; b/6) = " & Format(m_cay, "0.0") & " mm ")
                        End If

                    End If
                ' This case applies to Circular_I only. CHS_I never reaches this Select because
                ' the whole concrete block is skipped for it.
                Case Enum_ElementTypes.Circular_I

                    'Valeur de C s pour le CHS
                    AddLigneNDC(TABW2 + Dico("CSY") + " :")
                    ' The circular cover csc follows the same rule as csy: equal within tolerance
                    ' after scaling prints "= cnom", greater prints both values, and smaller
                    ' prints nothing.
                    If Math.Abs(MyMember.CompositeSection.csc - m_Cnom) * kLengthUnits(2) <= 0.00001 Then
                        AddLigneNDC(BSL + "T40" + "c" & BSL & "-s" & BSL & "= = " & Format(MyMember.CompositeSection.csc * kLengthUnits(2), "0") & " mm = c" & BSL & "-nom" & BSL & "=")
                    ElseIf IsGreater(MyMember.CompositeSection.csc, m_Cnom) Then
                        AddLigneNDC(BSL + "T40" + "c" & BSL & "-s" & BSL & "= = " & Format(MyMember.CompositeSection.csc * kLengthUnits(2), "0") & " mm > c" & BSL & "-nom" & BSL & "= = " & Format(m_Cnom * kLengthUnits(2), "0") & " mm")
                    End If

            End Select
            ' After the cover checks, the common bar data follows for all three non-CHS types.
            SauteLigne()

            'Diamètre longitudinal
            AddLigneNDC(TABW2 + Dico("LONGDIAMETER") + " :" + BSL + "T55" + BSL + "Sf" + BSL + "s" + BSL + "-s" & BSL & "= = " & Format(LongDiameters(MyMember.CompositeSection.ind_dLongBars) * kLengthUnits(2), "0") & " mm")
            ' The longitudinal diameter above is looked up in LongDiameters with ind_dLongBars.
            ' That is the same index passed to Cnom, so the cover and the printed bar size come
            ' from one setting.
            SauteLigne()

            'Diamètre transversal
            AddLigneNDC(TABW2 + Dico("TRANSDIAMETER") + " :" + BSL + "T55" + BSL + "Sf" + BSL + "s" + BSL + "-e" & BSL & "= = " & Format(TransDiameters(MyMember.CompositeSection.ind_dTransBars) * kLengthUnits(2), "0") & " mm")
            ' The transverse diameter uses its own index, ind_dTransBars, into TransDiameters.
            SauteLigne()

            'Nombre de nappes
            Select Case MyMember.CompositeSection.ElementType
                ' Encased sections report a number of layers (nbLayers). Circular_I reports a
                ' count of bars placed around the circle (nbBarsCirculaire).
                Case Enum_ElementTypes.FullyEncased, Enum_ElementTypes.PartiallyEncased
                    AddLigneNDC(TABW2 + Dico("NBLAYERS") + " :" + BSL + "T55" + CStr(MyMember.CompositeSection.nbLayers))
                Case Enum_ElementTypes.Circular_I
                    ' Circular_I gets no position tables below. Only the encased types print z and
                    ' y tables.
                    AddLigneNDC(TABW2 + Dico("NBBARSCIR") + " :" + BSL + "T55" + CStr(MyMember.CompositeSection.nbBarsCirculaire))
            End Select
            ' The grade string and the fsk value that follow both come from the CompositeSection.
            ' fsk() is divided by 1000 and printed as MPa, like the steel yield strengths.
            SauteLigne()

            'Nuance d'acier
            AddLigneNDC(TABW2 + Dico("BARSSTEELGRADE") + " :" + BSL + "T55" + str_BarsSteelGrade(MyMember.CompositeSection.BarsSteelGrade))

            'Limite d'écoulement

            AddLigneNDC(BSL + "T55" + "f" + BSL + "-sk" + BSL + "= = " & Format(MyMember.CompositeSection.fsk() / 1000, "0.0") & " MPa")
            ' The blank line separates the bar material lines from the position tables or the
            ' steel percentage.
            SauteLigne()

            'Tableaux des positions des barres
            Select Case MyMember.CompositeSection.ElementType
                ' Two tables are built with the same three column widths. The z table has one row
                ' per layer and the y table has one row per bar.
                Case Enum_ElementTypes.FullyEncased, Enum_ElementTypes.PartiallyEncased
                    'Z
                    Dim m_LargeursTableau As Integer() = {12, 12, 20}
                    ' The widths sum to 44. The TABLEAU offset is then 50 - CInt(44/2) = 28,
                    ' formatted as "28", which places the table around position 50, the same value
                    ' passed to AddLegendeTableau.
                    Dim LargeurTotale As Integer = 0
                    For iCol = 0 To m_LargeursTableau.GetUpperBound(0)
                        LargeurTotale += m_LargeursTableau(iCol)
                    Next
                    ' A new page starts when the legend, the header and at least one row would not
                    ' fit under the 52-line limit held in nbLignes.
                    If nbLignes + 4 > MAXLIGNEPPAG Then
                        SautePage()
                    End If
                    ' The legend text depends on MyMember.ElementType. The False argument is used
                    ' on the first table page.
                    If MyMember.ElementType = Enum_ElementTypes.PartiallyEncased Then
                        AddLegendeTableau(50, Dico("ZIPARTIALLY") + ".", False)

                    ElseIf MyMember.ElementType = Enum_ElementTypes.FullyEncased Then
                        AddLegendeTableau(50, Dico("ZIFULLY") + ".", False)

                    End If

                    ' The TABLEAU line is written before InitialiseLigne and the header cells, so
                    ' the header must always follow it directly.
                    AddLigneNDC(BSL + "TABLEAU " + Format(50 - CInt(LargeurTotale / 2), "00"))
                    ' The header row uses HLIGNEENTETE and AddCelluleFond. Data rows below use
                    ' HLIGNE and AddCellule.
                    InitialiseLigne(3, HLIGNEENTETE)
                    AddCelluleFond(m_LargeursTableau(0), 15, PositionTexteInCell.Centre, Dico("NO"))
                    AddCelluleFond(m_LargeursTableau(1), 15, PositionTexteInCell.Centre, Dico("NOTATION"))
                    AddCelluleFond(m_LargeursTableau(2), 15, PositionTexteInCell.Centre, Dico("POSITION") + " (" + tabLengthUnits(2) + ")")
                    For I = 0 To MyMember.CompositeSection.nbLayers - 1
                        InitialiseLigne(3, HLIGNE)
                        AddCellule(m_LargeursTableau(0), 15, PositionTexteInCell.Centre, CStr(I + 1))
                        AddCellule(m_LargeursTableau(1), 15, PositionTexteInCell.Centre, "z" & BSL & "-" & CStr(I + 1) & BSL & "=")
                        AddCellule(m_LargeursTableau(2), 15, PositionTexteInCell.Centre, Format(MyMember.CompositeSection.z0(I) * kLengthUnits(2), "0.0"))

                        'Saut de page
                        If nbLignes > MAXLIGNEPPAG AndAlso I < MyMember.CompositeSection.nbLayers - 1 Then
                            ' When the page passes 52 lines and rows remain, the table is closed,
                            ' a page is broken, and the legend and header are repeated. The I <
                            ' nbLayers - 1 test keeps an empty continuation table from opening
                            ' after the last row.
                            FinTableau()
                            SautePage()
                            ' The check is repeated on the new page in the same way as before the
                            ' first table.
                            If nbLignes + 4 > MAXLIGNEPPAG Then
                                SautePage()
                            End If
                            ' Continuation legends pass True to AddLegendeTableau, while the first
                            ' one passed False.
                            If MyMember.ElementType = Enum_ElementTypes.PartiallyEncased Then
                                AddLegendeTableau(50, Dico("ZIPARTIALLY") + ".", True)

                            ElseIf MyMember.ElementType = Enum_ElementTypes.FullyEncased Then
                                AddLegendeTableau(50, Dico("ZIFULLY") + ".", True)

                            End If

                            ' The repeated header must match the first one cell by cell, because
                            ' the same widths array drives both.
                            AddLigneNDC(BSL + "TABLEAU " + Format(50 - CInt(LargeurTotale / 2), "00"))
                            InitialiseLigne(3, HLIGNEENTETE)
                            AddCelluleFond(m_LargeursTableau(0), 15, PositionTexteInCell.Centre, Dico("NO"))
                            AddCelluleFond(m_LargeursTableau(1), 15, PositionTexteInCell.Centre, Dico("NOTATION"))
                            AddCelluleFond(m_LargeursTableau(2), 15, PositionTexteInCell.Centre, Dico("POSITION") + " (" + tabLengthUnits(2) + ")")

                        End If

                    Next
                    ' FinTableau closes the last open table, whether or not page breaks occurred.
                    FinTableau()

                    SauteLigne()
                    ' nbBars, printed between the two tables, is also the row count of the y
                    ' table. It can differ from nbLayers.
                    AddLigneNDC(TABW2 + Dico("NBBARS") + " :" + BSL + "T55" + CStr(MyMember.CompositeSection.nbBars))
                    SauteLigne()

                    'Y
                    If nbLignes + 4 > MAXLIGNEPPAG Then
                        ' The y table gets its own fit check, because the z table may have left
                        ' the page nearly full.
                        SautePage()
                    End If

                    ' The y table's legend does not depend on the element type.
                    AddLegendeTableau(50, Dico("YI") + ".", False)
                    AddLigneNDC(BSL + "TABLEAU " + Format(50 - CInt(LargeurTotale / 2), "00"))
                    InitialiseLigne(3, HLIGNEENTETE)
                    AddCelluleFond(m_LargeursTableau(0), 15, PositionTexteInCell.Centre, Dico("NO"))
                    AddCelluleFond(m_LargeursTableau(1), 15, PositionTexteInCell.Centre, Dico("NOTATION"))
                    AddCelluleFond(m_LargeursTableau(2), 15, PositionTexteInCell.Centre, Dico("POSITION") + " (" + tabLengthUnits(2) + ")")
                    ' y0 is read for indices 0 to nbBars - 1, one row per bar, with the same
                    ' formatting as the z table.
                    For I = 0 To MyMember.CompositeSection.nbBars - 1
                        InitialiseLigne(3, HLIGNE)
                        AddCellule(m_LargeursTableau(0), 15, PositionTexteInCell.Centre, CStr(I + 1))
                        AddCellule(m_LargeursTableau(1), 15, PositionTexteInCell.Centre, "y" & BSL & "-" & CStr(I + 1) & BSL & "=")
                        AddCellule(m_LargeursTableau(2), 15, PositionTexteInCell.Centre, Format(MyMember.CompositeSection.y0(I) * kLengthUnits(2), "0.0"))

                        'Saut de page
                        If nbLignes > MAXLIGNEPPAG AndAlso I < MyMember.CompositeSection.nbBars - 1 Then
                            ' The same overflow rule as the z table applies. Here the continuation
                            ' legend passes True.
                            FinTableau()
                            SautePage()
                            If nbLignes + 4 > MAXLIGNEPPAG Then
                                SautePage()
                            End If
                            AddLegendeTableau(50, Dico("YI") + ".", True)
                            AddLigneNDC(BSL + "TABLEAU " + Format(50 - CInt(LargeurTotale / 2), "00"))
                            InitialiseLigne(3, HLIGNEENTETE)
                            AddCelluleFond(m_LargeursTableau(0), 15, PositionTexteInCell.Centre, Dico("NO"))
                            AddCelluleFond(m_LargeursTableau(1), 15, PositionTexteInCell.Centre, Dico("NOTATION"))
                            AddCelluleFond(m_LargeursTableau(2), 15, PositionTexteInCell.Centre, Dico("POSITION") + " (" + tabLengthUnits(2) + ")")
                        End If
                    Next
                    ' This closes the y table.
                    FinTableau()

                    ' Only the encased types reach these tables, so this blank line is written
                    ' only for them.
                    SauteLigne()

            End Select

            'Pourcentage d'acier
            '-------------------------------------

            Dim m_PercentSteel As Double = MyMember.CompositeSection.As_Ac() * 100
            ' As_Ac() is a ratio, multiplied by 100 to give a percentage; for example, 0.012
            ' becomes 1.2%. It is checked against the 0.3% and 6% bounds.
            AddLigneNDC(TABW2 + Dico("PERCENTAGE") + " (EN1994-1-1 6.7.3.1(3) & 6.7.5.2(1)) :")
            ' The equality tests come before the strict comparisons, so a value within 0.00001 of
            ' a bound prints only its value, not an inequality. For example, 1.2% falls through to
            ' the last branch and prints "0.3% < 1.20% < 6.0%".
            If Math.Abs(m_PercentSteel - 0.3) <= 0.00001 Then
                AddLigneNDC(BSL + "T40" + "A" & BSL & "-s" & BSL & "= / A" & BSL & "-c" & BSL & "= = " & Format(m_PercentSteel, "0.00") & "%")
            ElseIf m_PercentSteel < 0.3 Then
                AddLigneNDC(BSL + "T40" + "A" & BSL & "-s" & BSL & "= / A" & BSL & "-c" & BSL & "= = " & Format(m_PercentSteel, "0.00") & "% < " & Format(0.3, "0.0") & "%")
            ElseIf Math.Abs(m_PercentSteel - 6) <= 0.00001 Then
                AddLigneNDC(BSL + "T40" + "A" & BSL & "-s" & BSL & "= / A" & BSL & "-c" & BSL & "= = " & Format(m_PercentSteel, "0.00") & "%")
            ElseIf m_PercentSteel > 6 Then
                AddLigneNDC(BSL + "T40" + "A" & BSL & "-s" & BSL & "= / A" & BSL & "-c" & BSL & "= = " & Format(m_PercentSteel, "0.00") & "% > " & Format(6, "0.0") & "%")
            Else
                AddLigneNDC(TAB01 + Format(0.3, "0.0") & "% < A" & BSL & "-s" & BSL & "= / A" & BSL & "-c" & BSL & "= = " & Format(m_PercentSteel, "0.00") & "% < " & Format(6, "0.0") & "%")
            End If
            ' This is the last line of the part that is skipped for CHS_I.
            SauteLigne()
        End If

        'Beta
        '---------------------------
        Dim m_Beta As Double = MyMember.CompositeSection.delta(MyMember)
        ' The contribution value comes from CompositeSection.delta, which takes the whole member.
        ' It is printed with a "%" suffix and compared with 0.2 and 0.9 in the same order as the
        ' steel percentage: equality first, then below, then above. For example, 0.45 prints "0.2%
        ' < 0.45% < 0.9%".
        AddLigneNDC(TABW2 + Dico("CONTRIBUTION") + " (EN1994-1-1 6.7.1(4)) :")
        If Math.Abs(m_Beta - 0.2) <= 0.00001 Then
            AddLigneNDC(BSL + "T40" + BSL + "Sd" & BSL & "s = " & Format(m_Beta, "0.00") & "%")
        ElseIf m_Beta < 0.2 Then
            AddLigneNDC(BSL + "T40" + BSL + "Sd" & BSL & "s = " & Format(m_Beta, "0.00") & "% < " & Format(0.2, "0.0") & "%")
        ElseIf Math.Abs(m_Beta - 0.9) <= 0.00001 Then
            AddLigneNDC(BSL + "T40" + BSL + "Sd" & BSL & "s = " & Format(m_Beta, "0.00") & "%")
        ElseIf m_Beta > 0.9 Then
            AddLigneNDC(BSL + "T40" + BSL + "Sd" & BSL & "s = " & Format(m_Beta, "0.00") & "% > " & Format(0.9, "0.0") & "%")
        Else
            AddLigneNDC(TAB01 + Format(0.2, "0.0") & "% < " & BSL + "Sd" & BSL & "s = " & Format(m_Beta, "0.00") & "% < " & Format(0.9, "0.0") & "%")
        End If

        ' From here on, every element type, CHS_I included, prints the concrete class and its
        ' properties.
        SauteLigne()

        'Classe de béton
        AddLigneNDC(TABW2 + Dico("CONCRETECLASS") + " :" + BSL + "T55" + str_ConcreteClass(MyMember.CompositeSection.ConcreteClass))
        'Module d'élasticité
        AddLigneNDC(BSL + "T55" + "E" & BSL & "-cm" & BSL & "= = " & Format(MyMember.CompositeSection.Ecm() / 1000, "0.0") & " MPa")
        'Résistance caractéristique du béton
        AddLigneNDC(BSL + "T55" + "f" & BSL & "-ck" & BSL & "= = " & Format(MyMember.CompositeSection.fck() / 1000, "0.0") & " MPa")
        'Résistance moyenne du béton
        AddLigneNDC(BSL + "T55" + "f" & BSL & "-cm" & BSL & "= = " & Format(MyMember.CompositeSection.fcm() / 1000, "0.0") & " MPa")
        ' Ecm, fck and fcm are each divided by 1000 and printed as MPa with one decimal. The final
        ' blank line ends the section page.
        SauteLigne()


    End Sub

End Module
