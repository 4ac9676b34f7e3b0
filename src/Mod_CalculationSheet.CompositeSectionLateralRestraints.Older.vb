' Writes two sections of a calculation note for a member: the composite cross-section (geometry,
' steel and concrete data, cover checks, bar position tables, reinforcement ratio and contribution
' ratio), and the lateral restraints. Each method first loads localized labels from a block of the
' language file into a dictionary, then emits its content in order through AddTitre, AddLigneNDC,
' SauteLigne and the table helpers. Both methods share the page line counter nbLignes and treat 54
' lines as a full page. Each table follows the same sequence: a "\TABLEAU" line with its left
' offset, a header row, body rows, then FinTableau. When a page fills before the last row, the
' table is closed, a new page is started and the header is written again.
Option Strict Off
Option Explicit On

Imports A3C.Mod_Declarations
Imports A3C.Mod_Tools


Partial Module Mod_CalculationSheet


#Region "Private constants"

#End Region

#Region "Private shared variables"


#End Region

#Region "Public constants"

    ''' <summary>
    ''' Row height for table body rows. Header rows use HLIGNEENTETE instead.
    ''' </summary>
    Public Const HLIGNE As Single = 1.4

#End Region

    ''' <summary>
    ''' Writes the composite section part of the note. All lengths are scaled by kLengthUnits(2) and
    ''' printed with a literal "mm". Several checks print a line only when the value meets its
    ''' limit, so a failing value leaves no line.
    ''' </summary>
    Private Sub EditionCompositeSection(ByVal MyMember As cls_Member)

        ' Labels come from the "#NDCSECTION" block. Every myLabels.Item lookup below throws
        ' KeyNotFoundException if that block lacks the key.
        Dim myLabels As Dictionary(Of String, String) = New Dictionary(Of String, String)
        With New cls_LinesOfFile(GetLanguageNDCFileName, "#NDCSECTION")
            .CreationBloc(myLabels)
        End With

        AddTitre(2, myLabels.Item("SECTION"))
        AddImageNdC("COMPOSITE", 40, 25, True, myLabels.Item("SECTION"), String.Empty)

        ' Format "0" rounds the scaled height to a whole number of millimetres.
        AddLigneNDC(TABW2 & myLabels.Item("HEIGHT") & " :\T40h = " & Format(MyMember.CompositeSection.h * kLengthUnits(2), "0") & " mm")
        AddLigneNDC(TABW2 & myLabels.Item("WIDTH") & " :\T40b = " & Format(MyMember.CompositeSection.b * kLengthUnits(2), "0") & " mm")
        SauteLigne()

        AddLigneNDC(TABW2 & myLabels.Item("PROFILE") & " :\T40" & MyMember.CompositeSection.Section.Etiquette)
        SauteLigne()

        ' HiStar sections get a " HISTAR©" suffix after the steel grade name.
        If MyMember.CompositeSection.Section.IsHiStar Then
            AddLigneNDC(TABW2 & myLabels.Item("STEEL") & " :\T40" & ListeNuance(MyMember.CompositeSection.Section.indNuance) & _
                        " HISTAR©")
        Else
            AddLigneNDC(TABW2 & myLabels.Item("STEEL") & " :\T40" & ListeNuance(MyMember.CompositeSection.Section.indNuance))
        End If

        SauteLigne()

        AddLigneNDC(TABW2 & myLabels.Item("PROPERTIES") & " :")

        ' Saves the current unit index and forces 1 for the property lines below. Their unit text
        ' (cm², cm³, cm⁴) is written literally, not taken from the setting.
        OldindDimensionUnit = indDimensionUnit
        indDimensionUnit = 1
        ' Mass per metre is RHOACIER times the section area, printed with three decimals.
        AddLigneNDC("\T20 A\T25 = " & GetStringInUnit(MyMember.CompositeSection.Section.Area, Enum_TypeOfVariable.Surface, False) & " cm\+2\=\T60 m\T65 = " & Format(RHOACIER * MyMember.CompositeSection.Section.Area, "0.000") & " kg/m")
        ' The shear area Avz depends on the member's Eta factor, so it is computed per member
        ' rather than read as a plain property.
        AddLigneNDC("\T20 A\-v,y\=\T25 = " & GetStringInUnit(MyMember.CompositeSection.Section.Avy, Enum_TypeOfVariable.Surface, False) & " cm\+2\=\T60 A\-v,z\=\T65 = " & GetStringInUnit(MyMember.CompositeSection.Section.Avz(MyMember.ECFactors.Eta), Enum_TypeOfVariable.Surface, False) & " cm\+2\=")
        AddLigneNDC("\T20 I\-y\=\T25 = " & GetStringInUnit(MyMember.CompositeSection.Section.Iyy, Enum_TypeOfVariable.InertiaCM4, False) & " cm\+4\=\T60 I\-z\=\T65 = " & GetStringInUnit(MyMember.CompositeSection.Section.Izz, Enum_TypeOfVariable.InertiaCM4, False) & " cm\+4\=")
        AddLigneNDC("\T20 W\-el,y\=\T25 = " & GetStringInUnit(MyMember.CompositeSection.Section.Wely, Enum_TypeOfVariable.InertiaModulusCM3, False) & " cm\+3\=\T60 W\-el,z\=\T65 = " & GetStringInUnit(MyMember.CompositeSection.Section.Welz, Enum_TypeOfVariable.InertiaModulusCM3, False) & " cm\+3\=")
        AddLigneNDC("\T20 W\-pl,y\=\T25 = " & GetStringInUnit(MyMember.CompositeSection.Section.Wply, Enum_TypeOfVariable.InertiaModulusCM3, False) & " cm\+3\=\T60 W\-pl,z\=\T65 = " & GetStringInUnit(MyMember.CompositeSection.Section.Wplz, Enum_TypeOfVariable.InertiaModulusCM3, False) & " cm\+3\=")

        If MyMember.ElementType = Enum_ElementTypes.PartiallyEncased Then
            ' Yield strength is looked up for the thicker of flange and web, then divided by 1000
            ' to give MPa, and eps = sqrt(235/fy). For example, fy = 355 gives eps ≈ 0.814, so the
            ' flange limit 44·eps is about 35.8.
            Dim Eps As Double = Math.Sqrt(235 / (MyMember.CompositeSection.Section.LimiteFy(MyMember.ECFactors.SteelStandard, Math.Max(MyMember.CompositeSection.Section.Tf, MyMember.CompositeSection.Section.Tw)) / 1000))

            ' check class 3
            If Math.Abs(MyMember.CompositeSection.Section.Bf / MyMember.CompositeSection.Section.Tf - 44 * Eps) <= 0.000001 Then
                ' A b/t within 1e-6 of 44·eps prints as equal to the limit. A b/t above the limit
                ' prints nothing.
                AddLigneNDC("\T20b/t\-\f= = " & Format(MyMember.CompositeSection.Section.Bf / MyMember.CompositeSection.Section.Tf, "0.00") & " = 44\Se\s (EN 1994-1-1 " & myLabels.Item("TABLE") & " 6.3)")
            ElseIf MyMember.CompositeSection.Section.Bf / MyMember.CompositeSection.Section.Tf < 44 * Eps Then
                AddLigneNDC("\T20b/t\-\f= = " & Format(MyMember.CompositeSection.Section.Bf / MyMember.CompositeSection.Section.Tf, "0.00") & " < 44\Se\s = " & Format(44 * Eps, "0.00") & " (EN 1994-1-1 " & myLabels.Item("TABLE") & " 6.3)")
            End If
        End If

        SauteLigne()

        AddLigneNDC(TABW2 & myLabels.Item("MECHANICAL") & " :")
        ' E is fixed at 210000 MPa. G is GSHEAR divided by 1000.
        AddLigneNDC("\T20 E\T25 = " & Format(210000, "0") & " MPa\T60 G\T25 = " & Format(GSHEAR / 1000, "0") & " MPa")
        AddLigneNDC("\T20  \Sr\s\T25 = " & Format(RHOACIER, "0") & " kg/m\+3\=\T60 f\-y\=\T25 = " & Format(MyMember.CompositeSection.Section.LimiteFy(MyMember.ECFactors.SteelStandard, Math.Max( _
              MyMember.CompositeSection.Section.Tf, MyMember.CompositeSection.Section.Tw)) / 1000, "0") & " MPa")

        SauteLigne()

        AddLigneNDC(TABW2 & myLabels.Item("STRUCTURALCLASS") & " :\T40" & str_StructuralClass(MyMember.CompositeSection.StructuralClass))
        SauteLigne()

        AddLigneNDC(TABW2 & myLabels.Item("EXPOSURECLASS") & " :\T40" & str_ExposureClass(MyMember.CompositeSection.ExposureClass))
        SauteLigne()

        ' Nominal cover depends on the structural class, the exposure class and the longitudinal
        ' bar diameter index.
        Dim Cnom As Double = Mod_Tools.Cnom(MyMember.CompositeSection.StructuralClass, MyMember.CompositeSection.ExposureClass, MyMember.CompositeSection.ind_dLongBars)

        AddLigneNDC(TABW2 & myLabels.Item("CNOM") & " :")
        AddLigneNDC("\T40c\-nom\= = c\-min\= + \SD\sc\-dev\= = " & Format(Cnom * kLengthUnits(2), "0") & " mm")
        SauteLigne()

        ' c_min,dur is printed as the nominal cover minus the 10 mm deviation. For example, a
        ' c_nom of 35 mm prints c_min,dur = 25 mm.
        AddLigneNDC(TABW2 & myLabels.Item("WHERE") & " : \T20" & myLabels.Item("CMIN") & " :\T55c\-min,dur\= = " & Format(Cnom * kLengthUnits(2) - 10, "0") & " mm (EN 1992-1-1 " & myLabels.Item("TABLE") & " 4.4)")
        AddLigneNDC("\T20 " & myLabels.Item("CDEV") & " :\T55 \SD\sc\-dev\= = 10mm (EN 1992-1-1 4.4.1.3 (3))")

        SauteLigne()

        AddLigneNDC(TABW2 & myLabels.Item("CSY") & " :")

        ' The tolerance is applied after scaling to display units. A csy below c_nom produces no
        ' line.
        If Math.Abs(MyMember.CompositeSection.csy - Cnom) * kLengthUnits(2) <= 0.000001 Then
            AddLigneNDC("\T40c\-s,y\= = " & Format(MyMember.CompositeSection.csy * kLengthUnits(2), "0") & " mm = c\-nom\=")
        ElseIf MyMember.CompositeSection.csy > Cnom Then
            AddLigneNDC("\T40c\-s,y\= = " & Format(MyMember.CompositeSection.csy * kLengthUnits(2), "0") & " mm > c\-nom\= = " & Format(Cnom * kLengthUnits(2), "0") & " mm")
        End If

        ' The cover along z is reported only for fully encased members.
        If MyMember.ElementType = Enum_ElementTypes.FullyEncased Then
            If Math.Abs(MyMember.CompositeSection.csz - Cnom) * kLengthUnits(2) <= 0.000001 Then
                AddLigneNDC("\T40c\-s,z\= = " & Format(MyMember.CompositeSection.csz * kLengthUnits(2), "0") & " mm = C\-nom\=")
            ElseIf MyMember.CompositeSection.csz > Cnom Then
                AddLigneNDC("\T40c\-s,z\= = " & Format(MyMember.CompositeSection.csz * kLengthUnits(2), "0") & " mm > C\-nom\= = " & Format(Cnom * kLengthUnits(2), "0") & " mm")
            End If
        End If

        ' Partially encased members report ef instead of the concrete covers.
        If MyMember.ElementType = Enum_ElementTypes.PartiallyEncased Then
            SauteLigne()
            AddLigneNDC(TABW2 & myLabels.Item("EF") & " :")
            AddLigneNDC("\T55e\-f\= = " & Format(MyMember.CompositeSection.ef * kLengthUnits(2), "0") & " mm")
        End If

        If MyMember.ElementType = Enum_ElementTypes.FullyEncased Then
            SauteLigne()
            AddLigneNDC(TABW2 & myLabels.Item("CAY") & " (EN 1994-1-1 6.7.5.1) :")

            ' C = max(40 mm, b/6), computed in display units. For example, Bf = 300 mm gives 50
            ' mm, and Bf = 200 mm gives 33.3, so C = 40 mm. Both cay and caz are checked against
            ' this same C.
            Dim C As Double = Math.Max(40.0#, MyMember.CompositeSection.Section.Bf * kLengthUnits(2) / 6)

            If Math.Abs(MyMember.CompositeSection.cay * kLengthUnits(2) - C) <= 0.000001 Then
                AddLigneNDC("\T40c\-a,y\= = " & Format(MyMember.CompositeSection.cay * kLengthUnits(2), "0") & " mm = max(40mm; b/6)")
            ElseIf MyMember.CompositeSection.cay * kLengthUnits(2) > C Then
                AddLigneNDC("\T40c\-a,y\= = " & Format(MyMember.CompositeSection.cay * kLengthUnits(2), "0") & " mm > max(40mm; b/6) = " & Format(C, "0.0") & " mm")
            End If

            If Math.Abs(MyMember.CompositeSection.caz * kLengthUnits(2) - C) <= 0.000001 Then
                AddLigneNDC("\T40c\-a,z\= = " & Format(MyMember.CompositeSection.caz * kLengthUnits(2), "0") & " mm = max(40mm; b/6)")
            ElseIf MyMember.CompositeSection.caz * kLengthUnits(2) > C Then
                AddLigneNDC("\T40c\-a,z\= = " & Format(MyMember.CompositeSection.caz * kLengthUnits(2), "0") & " mm > max(40mm; b/6) = " & Format(C, "0.0") & " mm ")
            End If
        End If

        SauteLigne()
        ' Diameters are looked up in the LongDiameters and TransDiameters tables by the section's
        ' stored indices.
        AddLigneNDC(TABW2 & myLabels.Item("LONGDIAMETER") & " :\T55\Sf\s\-s\= = " & Format(LongDiameters(MyMember.CompositeSection.ind_dLongBars) * kLengthUnits(2), "0") & " mm")
        SauteLigne()
        AddLigneNDC(TABW2 & myLabels.Item("TRANSDIAMETER") & " :\T55\Sf\s\-e\= = " & Format(TransDiameters(MyMember.CompositeSection.ind_dTransBars) * kLengthUnits(2), "0") & " mm")

        SauteLigne()
        AddLigneNDC(TABW2 & myLabels.Item("NBLAYERS") & " :\T55" & MyMember.CompositeSection.nbLayers)

        SauteLigne()
        AddLigneNDC(TABW2 & myLabels.Item("BARSSTEELGRADE") & " :\T55" & str_BarsSteelGrade(MyMember.CompositeSection.BarsSteelGrade))
        AddLigneNDC("\T55f\-sk\= = " & Format(MyMember.CompositeSection.fsk / 1000, "0.0") & " MPa")

        SauteLigne()

        ' Ecrit les tableaux
        Dim tabWidth() As Integer = {12, 12, 20}
        ' Total table width is the sum of the column widths, here 12 + 12 + 20 = 44.
        Dim LargeurTableau As Integer = 0

        Dim J As Integer
        For J = 0 To tabWidth.GetUpperBound(0)
            LargeurTableau = LargeurTableau + tabWidth(J)
        Next J

        ' Starts a new page if the caption, table opening and header would push the count past 54
        ' lines, so the table does not begin with only its heading on the current page.
        If nbLignes + 4 > 54 Then
            SautePage()
        End If

        If MyMember.ElementType = Enum_ElementTypes.PartiallyEncased Then
            ' The caption text depends on the element type. False marks the first occurrence, and
            ' True is passed on continuation pages.
            AddLegendeTableau(50, myLabels.Item("ZIPARTIALLY") & ".", False)
        ElseIf MyMember.ElementType = Enum_ElementTypes.FullyEncased Then
            AddLegendeTableau(50, myLabels.Item("ZIFULLY") & ".", False)
        End If
        ' Left offset centres the table on 50. With width 44 this gives 50 − 22 = 28, written as
        ' "28".
        AddLigneNDC("\TABLEAU " & Format(50 - CInt(LargeurTableau / 2), "00"))
        InitialiseLigne(3, HLIGNEENTETE)
        AddCelluleFond(tabWidth(0), 15, PositionTexteInCell.Centre, myLabels.Item("NO"))
        AddCelluleFond(tabWidth(1), 15, PositionTexteInCell.Centre, myLabels.Item("NOTATION"))
        AddCelluleFond(tabWidth(2), 15, PositionTexteInCell.Centre, myLabels.Item("POSITION") & " (" & tabLengthUnits(2) & ")")

        Dim I As Integer
        ' One row per layer, reading z0(0) to z0(nbLayers − 1). With nbLayers = 0 the table has
        ' only its header.
        For I = 0 To MyMember.CompositeSection.nbLayers - 1
            InitialiseLigne(3, HLIGNE)
            AddCellule(tabWidth(0), 15, PositionTexteInCell.Centre, I + 1)
            AddCellule(tabWidth(1), 15, PositionTexteInCell.Centre, "z\-" & I + 1 & "\=")
            AddCellule(tabWidth(2), 15, PositionTexteInCell.Centre, Format(MyMember.CompositeSection.z0(I) * kLengthUnits(2), "0.0"))

            ' A mid-table break happens only while another row remains, so a full page after the
            ' last row does not produce an empty continued table.
            If nbLignes > 54 AndAlso I < MyMember.CompositeSection.nbLayers - 1 Then
                FinTableau()
                SautePage()
                ' The same room check is applied again right after the page break, before the
                ' caption and header are repeated.
                If nbLignes + 4 > 54 Then
                    SautePage()
                End If
                If MyMember.ElementType = Enum_ElementTypes.PartiallyEncased Then
                    AddLegendeTableau(50, myLabels.Item("ZIPARTIALLY") & ".", True)
                ElseIf MyMember.ElementType = Enum_ElementTypes.FullyEncased Then
                    AddLegendeTableau(50, myLabels.Item("ZIFULLY") & ".", True)
                End If

                AddLigneNDC("\TABLEAU " & Format(50 - CInt(LargeurTableau / 2), "00"))
                InitialiseLigne(3, HLIGNEENTETE)
                AddCelluleFond(tabWidth(0), 15, PositionTexteInCell.Centre, myLabels.Item("NO"))
                AddCelluleFond(tabWidth(1), 15, PositionTexteInCell.Centre, myLabels.Item("NOTATION"))
                AddCelluleFond(tabWidth(2), 15, PositionTexteInCell.Centre, myLabels.Item("POSITION") & " (" & tabLengthUnits(2) & ")")
            End If
        Next I

        FinTableau()

        SauteLigne()
        ' The bar count also bounds the y0 table below.
        AddLigneNDC(TABW2 & myLabels.Item("NBBARS") & " :\T55" & MyMember.CompositeSection.nbBars)

        SauteLigne()

        ' Same page-room check as for the first table.
        If nbLignes + 4 > 54 Then
            SautePage()
        End If

        AddLegendeTableau(50, myLabels.Item("YI") & ".", False)
        AddLigneNDC("\TABLEAU " & Format(50 - CInt(LargeurTableau / 2), "00"))
        InitialiseLigne(3, HLIGNEENTETE)
        AddCelluleFond(tabWidth(0), 15, PositionTexteInCell.Centre, myLabels.Item("NO"))
        AddCelluleFond(tabWidth(1), 15, PositionTexteInCell.Centre, myLabels.Item("NOTATION"))
        AddCelluleFond(tabWidth(2), 15, PositionTexteInCell.Centre, myLabels.Item("POSITION") & " (" & tabLengthUnits(2) & ")")

        ' One row per bar, reading y0(0) to y0(nbBars − 1), with the same break-and-repeat-header
        ' rule as the layer table.
        For I = 0 To MyMember.CompositeSection.nbBars - 1
            InitialiseLigne(3, HLIGNE)
            AddCellule(tabWidth(0), 15, PositionTexteInCell.Centre, I + 1)
            AddCellule(tabWidth(1), 15, PositionTexteInCell.Centre, "y\-" & I + 1 & "\=")
            AddCellule(tabWidth(2), 15, PositionTexteInCell.Centre, Format(MyMember.CompositeSection.y0(I) * kLengthUnits(2), "0.0"))

            If nbLignes > 54 AndAlso I < MyMember.CompositeSection.nbBars - 1 Then
                FinTableau()
                SautePage()
                If nbLignes + 4 > 54 Then
                    SautePage()
                End If
                AddLegendeTableau(50, myLabels.Item("YI") & ".", True)

                AddLigneNDC("\TABLEAU " & Format(50 - CInt(LargeurTableau / 2), "00"))
                InitialiseLigne(3, HLIGNEENTETE)
                AddCelluleFond(tabWidth(0), 15, PositionTexteInCell.Centre, myLabels.Item("NO"))
                AddCelluleFond(tabWidth(1), 15, PositionTexteInCell.Centre, myLabels.Item("NOTATION"))
                AddCelluleFond(tabWidth(2), 15, PositionTexteInCell.Centre, myLabels.Item("POSITION") & " (" & tabLengthUnits(2) & ")")
            End If
        Next I

        FinTableau()
        SauteLigne()

        ' As/Ac times 100 gives a percentage, checked against 0.3 % and 6 %. For example, a ratio
        ' of 0.025 gives 2.5 %, which reaches the final branch and prints "0.3% < … < 6.0%".
        Dim Pc As Double = MyMember.CompositeSection.As_Ac() * 100

        AddLigneNDC(TABW2 & myLabels.Item("PERCENTAGE") & " (EN1994-1-1 6.7.3.1(3) & 6.7.5.2(1)) :")

        ' Values within 1e-6 of a bound print without a comparison sign. The branch order means
        ' the equality tests run before the matching strict comparisons.
        If Math.Abs(Pc - 0.3) <= 0.000001 Then
            AddLigneNDC("\T40A\-s\= / A\-c\= = " & Format(Pc, "0.00") & "%")
        ElseIf Pc < 0.3 Then
            AddLigneNDC("\T40A\-s\= / A\-c\= = " & Format(Pc, "0.00") & "% < " & Format(0.3, "0.0") & "%")
        ElseIf Math.Abs(Pc - 6) <= 0.000001 Then
            AddLigneNDC("\T40A\-s\= / A\-c\= = " & Format(Pc, "0.00") & "%")
        ElseIf Pc > 6 Then
            AddLigneNDC("\T40A\-s\= / A\-c\= = " & Format(Pc, "0.00") & "% > " & Format(6, "0.0") & "%")
        Else
            AddLigneNDC(TAB01 & Format(0.3, "0.0") & "% < A\-s\= / A\-c\= = " & Format(Pc, "0.00") & "% < " & Format(6, "0.0") & "%")
        End If

        SauteLigne()

        ' Delta is computed by the section from the whole member and compared as returned with the
        ' bounds 0.2 and 0.9. For example, 0.45 reaches the final branch.
        Dim Delta As Double = MyMember.CompositeSection.Delta(MyMember)

        AddLigneNDC(TABW2 & myLabels.Item("CONTRIBUTION") & " (EN1994-1-1 6.7.1(4)) :")

        If Math.Abs(Delta - 0.2) <= 0.000001 Then
            AddLigneNDC("\T40\Sd\s = " & Format(Delta, "0.00") & "%")
        ElseIf Delta < 0.2 Then
            AddLigneNDC("\T40\Sd\s = " & Format(Delta, "0.00") & "% < " & Format(0.2, "0.0") & "%")
        ElseIf Math.Abs(Delta - 0.9) <= 0.000001 Then
            AddLigneNDC("\T40\Sd\s = " & Format(Delta, "0.00") & "%")
        ElseIf Delta > 0.9 Then
            AddLigneNDC("\T40\Sd\s = " & Format(Delta, "0.00") & "% > " & Format(0.9, "0.0") & "%")
        Else
            AddLigneNDC(TAB01 & Format(0.2, "0.0") & "% < \Sd\s = " & Format(Delta, "0.00") & "% < " & Format(0.9, "0.0") & "%")
        End If

        SauteLigne()
        AddLigneNDC(TABW2 & myLabels.Item("CONCRETECLASS") & " :\T55" & str_ConcreteClass(MyMember.CompositeSection.ConcreteClass))
        ' Concrete moduli and strengths are divided by 1000 for display in MPa, with one decimal.
        AddLigneNDC("\T55E\-cm\= = " & Format(MyMember.CompositeSection.Ecm / 1000, "0.0") & " MPa")
        AddLigneNDC("\T55f\-ck\= = " & Format(MyMember.CompositeSection.fck / 1000, "0.0") & " MPa")
        AddLigneNDC("\T55f\-cm\= = " & Format(MyMember.CompositeSection.fcm / 1000, "0.0") & " MPa")

        SauteLigne()

    End Sub

    ''' <summary>
    ''' Writes the lateral restraints part of the note. It prints either a single line for
    ''' continuous restraint or a table of discrete restraint positions.
    ''' </summary>
    Private Sub EditionLateralRestraints(ByVal MyMember As cls_Member)

        Dim myLabels As Dictionary(Of String, String) = New Dictionary(Of String, String)
        ' Labels come from the "#NDCLATERALRESTRAINTS" block of the language file.
        With New cls_LinesOfFile(GetLanguageNDCFileName, "#NDCLATERALRESTRAINTS")
            .CreationBloc(myLabels)
        End With

        AddTitre(2, myLabels.Item("LATERALRESTRAINTS"))

        ' For continuous restraint only one line is written, and no table is built.
        If MyMember.LateralRestraints.IsContinue Then
            AddLigneNDC(TABW2 & myLabels.Item("CONTINUOUS") & ".")
        Else
            AddLigneNDC(TABW2 & myLabels.Item("DISCRET") & " :")
            SauteLigne()

            ' Ecrit les tableaux
            Dim tabWidth() As Integer = {15, 40}
            ' Widths 15 + 40 give 55. CInt(27.5) rounds to the even value 28, so the offset is 50
            ' − 28 = 22.
            Dim LargeurTableau As Integer = 0

            Dim J As Integer
            For J = 0 To tabWidth.GetUpperBound(0)
                LargeurTableau = LargeurTableau + tabWidth(J)
            Next J

            ' Starts a new page if the table opening and header would push the count past 54
            ' lines.
            If nbLignes + 4 > 54 Then
                SautePage()
            End If

            AddLigneNDC("\TABLEAU " & Format(50 - CInt(LargeurTableau / 2), "00"))
            InitialiseLigne(2, HLIGNEENTETE)
            AddCelluleFond(tabWidth(0), 15, PositionTexteInCell.Centre, myLabels.Item("RESTRAINT") & " No.")
            AddCelluleFond(tabWidth(1), 15, PositionTexteInCell.Centre, myLabels.Item("POSITION") & " (m)")

            Dim I As Integer
            ' One row per entry of xSections, numbered from 1. Each position goes through
            ' GetStringInUnit as a length, while the header unit stays the literal "(m)".
            For I = 0 To MyMember.LateralRestraints.xSections.Count - 1
                InitialiseLigne(2, HLIGNE)
                AddCellule(tabWidth(0), 15, PositionTexteInCell.Centre, I + 1)
                AddCellule(tabWidth(1), 15, PositionTexteInCell.Centre, GetStringInUnit(MyMember.LateralRestraints.xSections.Item(I), Enum_TypeOfVariable.Length, False))

                ' The break rule matches the composite tables, but only the header is repeated
                ' here: no caption and no second room check.
                If nbLignes > 54 AndAlso I < MyMember.LateralRestraints.xSections.Count - 1 Then
                    FinTableau()
                    SautePage()
                    AddLigneNDC("\TABLEAU " & Format(50 - CInt(LargeurTableau / 2), "00"))
                    InitialiseLigne(2, HLIGNEENTETE)
                    AddCelluleFond(tabWidth(0), 15, PositionTexteInCell.Centre, myLabels.Item("RESTRAINT") & " No.")
                    AddCelluleFond(tabWidth(1), 15, PositionTexteInCell.Centre, myLabels.Item("POSITION") & " (m)")
                End If
            Next I

            FinTableau()

        End If

        ' The labels are cleared once the section is written, since the dictionary is only used
        ' inside this method.
        myLabels.Clear()

    End Sub

End Module
